' Names the blowdown fields as integer keys, counted from 0 upward.
Namespace Boiler_Room.Blowdown_System
<CLSCompliant(True)>
Public Enum enumBlowdown
    TemperatureBeforeHeatRecovery
    InitialTemperature
    Flowrate
    BlowdownFlowrate
    EnergyAvailableFlashSteam
    EnergyAvailableAfterFlash
    HeatRecoveredFlash
    RemainingEnergyAvailableFlash
    HeatRecoveredWater
    BlowdownFinalTemperature
    RemainingEnergyAvailableWater
    ''' <summary>
    ''' LMTD is pinned to 12, so 11 has no name and the three process-stream members after it take
    ''' 13, 14 and 15.
    ''' </summary>
    LMTD = 12
    ProcessStreamInitialTemperature
    ProcessStreamFinalTemperature
    ProcessStreamFlowrate

End Enum
End Namespace
