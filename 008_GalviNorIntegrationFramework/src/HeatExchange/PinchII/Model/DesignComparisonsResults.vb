' Holds the figures that come out of comparing a heat-exchanger network design: areas, costs, hot
' and cold utility loads with their savings and percentages, cross-pinch load, match penalty,
' payback and unit counts. It has no logic of its own; each value starts at a marker value rather
' than zero.
Imports GalviNor.Units

Namespace HeatExchange.PinchII.Model
    Public Class DesignComparisonsResults
        Public Property AdditionnalArea As Surface = Surface.Null()
        ''' <summary>
        ''' Decimal figures default to Decimal.MaxValue, so an unfilled value is told apart from a
        ''' computed zero; adding two unfilled costs, for example MaxValue plus MaxValue, would
        ''' throw an OverflowException.
        ''' </summary>
        Public Property UtilityCost As Decimal = Decimal.MaxValue
        Public Property CapitalCost As Decimal = Decimal.MaxValue
        Public Property ColdCostSavings As Decimal = Decimal.MaxValue
        Public Property ColdEnergyUnit As HeatLoad = HeatLoad.Null()
        Public Property ColdPercentageBaseConsumption As Decimal = Decimal.MaxValue
        Public Property ColdPercentageScope As Decimal = Decimal.MaxValue
        Public Property ColdUtility As HeatLoad = HeatLoad.Null()
        Public Property CrossPinch As HeatLoad = HeatLoad.Null()
        Public Property HotUtility As HeatLoad = HeatLoad.Null()
        Public Property HotCostSavings As Decimal = Decimal.MaxValue
        Public Property HotEnergyUnit As HeatLoad = HeatLoad.Null()
        Public Property HotPercentageBaseConsumption As Decimal = Decimal.MaxValue
        Public Property HotPercentageScope As Decimal = Decimal.MaxValue
        Public Property MatchPenalty As HeatLoad = HeatLoad.Null()
        ''' <summary>
        ''' Counts start at zero, unlike the decimal figures.
        ''' </summary>
        Public Property NumberOfModifiedUnits As Integer = 0
        Public Property NumberOfNewUnits As Integer = 0
        Public Property PaybackPeriod As Decimal = Decimal.MaxValue
        Public Property TotalAnnualCost As Decimal = Decimal.MaxValue
        Public Property TotalArea As Surface = Surface.Null()
        Public Property Units As Integer = 0
    End Class
End Namespace
