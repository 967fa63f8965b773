' Names the economizer result items: flue gas data, energy above and below the dewpoint, process
' stream data, and loop and usage settings.
Namespace Boiler_Room.Economizer_System
''' <summary>
''' Values run from 0 (FluegasInletTemperature) to 16 (UsagePercentage) in declaration order.
''' </summary>
<CLSCompliant(True)>
Public Enum enumEconomizer
    FluegasInletTemperature
    FluegasFlowrate
    FluegasWaterDewpoint
    EnergyAvailableAboveDewpoint
    EnergyAvailableBelowDewpoint
    TotalEnergyAvailableInFluegas
    HeatRecoveredAboveDewpoint
    HeatRecoveredBelowDewpoint
    FluegasOutletTemperature
    RemainingEnergyAvailable
    ProcessStreamInitialTemperature
    ProcessStreamFinalTemperature
    ProcessStreamFlowrate
    ''' <summary>
    ''' Value 13 by declaration order; HasLoop is 15.
    ''' </summary>
    ApproachTemperature
    DeltaExchanger
    HasLoop
    UsagePercentage
End Enum
End Namespace
