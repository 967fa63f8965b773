' Stream grid fields: 3 is unused, FlowRate is 4, and the rest follow up to HotUtilityAnnualCost =
' 13.
Namespace HeatExchange.Stream
    Public Enum enumStream
        None
        StreamName
        Temperature
        FlowRate = 4
        FluidType
        Fluid
        SpecificHeat
        SteamPressure
        Duty
        TotalHeatRecovery
        HeatRecoveryFromCondensate
        HotUtility
        HotUtilityAnnualCost
    End Enum
End Namespace
