' Three heating arrangements with explicit values 0, 1 and 2.
Namespace Boiler_Room.WaterHeater_System
<CLSCompliant(True)>
Public Enum enumWaterheaterHeatingType
    DirectContactNoLoop = 0
    DirectContactLoop = 1
    Indirect = 2
End Enum
End Namespace
