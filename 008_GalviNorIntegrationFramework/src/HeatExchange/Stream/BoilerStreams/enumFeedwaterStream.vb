' Feedwater stream fields. Values 1 to 7 and 100 to 107 repeat the names and numbers of
' enumHeatRecoveryStream. Feedwater-only fields take 300 to 307, with 302 and 303 unused, and
' there is no 0 member.
Namespace HeatExchange.Stream.BoilerStreams
    Public Enum enumFeedwaterStream
        FinalTemperature = 1
        InitialTemperature = 2
        FlowRate = 3
        Substance = 4
        StreamType = 5
        Cp = 6
        SteamPressure = 7

        FuelType = 100
        UtilityEfficiency = 101
        TotalHeatRecovery = 102
        HeatRecoveryFromCondensate = 103
        HotUtility = 104
        HotProutAnnualCost = 105
        EnergySources = 106
        Exchangers = 107

        MakeUpFlow = 300
        CondensateReturnFlow = 301
        CondensateReturnHeatRecovered = 304
        MakeUpHeatRecovered = 305
        EnergyRequiredToReach100C = 306
        CondensateReturnPercentage = 307
    End Enum
End Namespace
