' Combustion-air options numbered 0 to 3, with No as 0.
Namespace Boiler_Room.Boilerroom_System
<CLSCompliant(True)>
Public Enum enumCombustionAir
    No
    Steam
    AirCompressor
    Other
End Enum
End Namespace
