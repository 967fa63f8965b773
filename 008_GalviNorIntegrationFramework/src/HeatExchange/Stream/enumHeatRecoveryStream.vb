' Stream fields from None = 0 to SteamPressure = 7, matching enumAStream, then heat-recovery
' fields from 100 to 107.
Namespace HeatExchange.Stream
    Public Enum enumHeatRecoveryStream
        None

        FinalTemperature
        InitialTemperature
        FlowRate
        Substance
        StreamType
        Cp
        SteamPressure

        FuelType = 100
        UtilityEfficiency = 101
        TotalHeatRecovery = 102
        HeatRecoveryFromCondensate = 103
        HotUtility = 104
        HotProutAnnualCost = 105
        EnergySources = 106
        Exchangers = 107

    End Enum
End Namespace
