' Names the flash condenser items, numbered 0 (Flow) to 13 (StreamName); alongside flows,
' temperatures and energies it holds a method and two names.
Namespace Boiler_Room.FlashCondenser_System
<CLSCompliant(True)>
Public Enum enumFlashCondenser
    Flow
    LiquidTemperatureBeforeFlash
    EnergyAvailableInFlashSteam
    Steamflowrate
    HeatRecovered
    ProcessStreamInitialTemperature
    ProcessSteamFinalTemperature
    ProcessStreamFlowrate
    RemainingEnergyAvailable
    LiquidFlowRate
    CalculationMethodBasedOn
    FlashSteamHeatRecovery
    DeaeratorName
    StreamName
End Enum
End Namespace
