' Savings measures: CostSavings is 0 and the default, followed by energy units and two
' percentages.
Namespace HeatExchange.PinchII.Model
    Public Enum UtilitySavings
        CostSavings
        EnergyUnit
        PercentageOfBaseCaseConsumption
        PercentageOfScope
    End Enum
End Namespace
