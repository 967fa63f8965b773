' Deaerator field keys numbered 0 to 12 in declared order; inserting a member shifts every later
' value.
Namespace Boiler_Room.Deaerator_System
<CLSCompliant(True)>
Public Enum enumDeaerator
    OperatingTemperature
    OperatingPressure
    TotalSteamUsed
    UtilitySteam
    SteamRecovered
    DeaeratorInletTemperature
    DeaeratorOutletFlow
    VentDiametre
    VentLength
    OrificeDiametre
    SpecificValue
    VentFlowEstimation
    SteamToAtmosphere
End Enum
End Namespace
