' Water is 0 and Oil is 1.
Namespace Boiler_Room.WaterHeater_System
<CLSCompliant(True)>
Public Enum enumWaterHeaterContentType
    Water = 0
    Oil
End Enum
End Namespace
