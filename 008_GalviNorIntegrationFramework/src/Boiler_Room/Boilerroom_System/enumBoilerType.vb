' WaterTube is 1 and FireTube is 2, so 0 has no name.
Namespace Boiler_Room.Boilerroom_System
<CLSCompliant(True)>
Public Enum enumBoilerType
    WaterTube = 1
    FireTube
End Enum
End Namespace
