' Turns the results of a pinch network's design-comparisons tool into display text for one column
' of a WPF multi-binding grid. Convert picks the network, unit manager and results-summary
' settings out of the bound values by type, recalculates the comparison results, and formats the
' field chosen by the Column property. NoRounding switches every fixed-precision column to 13
' decimal places. Quantities with units are converted to the unit manager's default area or
' heat-load unit when a manager is bound; otherwise they go to UnitUtil.FormatNumber unconverted.
' ConvertBack does not map text back to values.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Units
Imports GalviNor.Util
Imports System.Globalization
Imports System.Windows.Data
Imports GalviNor.Util.UtilModule

Namespace HeatExchange.PinchII.NetworkForm
    ''' <summary>
    ''' One instance serves one column, so each column of a grid needs its own instance with Column
    ''' set to one of the names below.
    ''' </summary>
    Public Class DesignComparisonsColumnConverter
        Implements IMultiValueConverter

        ''' <summary>
        ''' Each constant is a value that Column can take, and each is matched in Convert's Select
        ''' Case. A Column value that matches none of them makes Convert return an empty string.
        ''' </summary>
        Private Const COLUMN_ADDITIONNAL_AREA As String = "Additionnal Area"
        Private Const COLUMN_UNITS As String = "Units"
        Private Const COLUMN_TOTAL_ANNUAL_COST As String = "Total Annual Cost"
        Private Const COLUMN_CAPITAL_COST As String = "Capital Cost"
        Private Const COLUMN_UTILITY_COST As String = "Utility Cost"
        Private Const COLUMN_TOTAL_AREA As String = "Total Area"
        Private Const COLUMN_HOT_UTILITY As String = "Hot Utility"
        Private Const COLUMN_COLD_UTILITY As String = "Cold Utility"
        Private Const COLUMN_CROSS_PINCH As String = "Cross Pinch"
        Private Const COLUMN_MATCH_PENALTY As String = "Match Penalty"
        Private Const COLUMN_PAYBACK_PERIOD As String = "Payback Period"
        Private Const COLUMN_HOT_UTILITY_SAVINGS As String = "Hot Utility Savings"
        Private Const COLUMN_COLD_UTILITY_SAVINGS As String = "Cold Utility Savings"
        Private Const COLUMN_NUMBER_OF_MODIFIED_UNITS As String = "Number of Modified Units"
        Private Const COLUMN_NUMBER_OF_NEW_UNITS As String = "Number of New Units"

        ''' <summary>
        ''' NoRounding starts False, so rounded output is the default unless a binding sets it.
        ''' </summary>
        Public Sub New()
            NoRounding = False
        End Sub

        ''' <summary>
        ''' This is compared against the COLUMN_ constants, so the text set here must equal one of
        ''' them exactly to produce output.
        ''' </summary>
        Public Property [Column] As String
        ''' <summary>
        ''' When True, costs, areas, loads, payback and savings use 13 decimal places instead of 0
        ''' (costs) or 2 (the rest).
        ''' </summary>
        Public Property NoRounding As Boolean

        ''' <summary>
        ''' The order of values does not matter because each one is recognised by its type. If two
        ''' values share a type, the later one wins. Values of any other type are ignored. The
        ''' parameter and culture arguments are not used.
        ''' </summary>
        Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
            Dim network As ANetwork = Nothing
            Dim unitMgr As PinchIIUnitManager = Nothing
            Dim settings As Model.ResultsSummarySettings = Nothing
            ' Entries of unknown type, including Nothing, match none of the TypeOf tests and are
            ' skipped.
            For Each o In values
                If TypeOf o Is ANetwork Then
                    network = DirectCast(o, ANetwork)
                ElseIf TypeOf o Is PinchIIUnitManager Then
                    unitMgr = DirectCast(o, PinchIIUnitManager)
                ElseIf TypeOf o Is ResultsSummarySettings Then
                    settings = DirectCast(o, Model.ResultsSummarySettings)
                End If
            Next
            ' Without a network there is nothing to compute, so the cell stays blank rather than
            ' raising an error.
            If network Is Nothing Then Return ""
            ' The results are recomputed on every call. Several columns bound to the same network
            ' each trigger their own calculation.
            Dim designCompareResults As DesignComparisonsResults = network.DesignComparisonsTool.CalculateResults

            ' A branch that returns nothing falls through to the blank return at the end of the
            ' function.
            Select Case [Column]
                Case COLUMN_UNITS
                    Return FormatNumber(designCompareResults.Units)
                Case COLUMN_TOTAL_ANNUAL_COST
                    ' Costs round to whole numbers in the normal view but keep 13 decimals when
                    ' NoRounding is set.
                    If NoRounding Then
                        Return FormatNumber(designCompareResults.TotalAnnualCost, 13)
                    End If
                    Return FormatNumber(designCompareResults.TotalAnnualCost, 0)
                Case COLUMN_CAPITAL_COST
                    If NoRounding Then
                        Return FormatNumber(designCompareResults.CapitalCost, 13)
                    End If
                    Return FormatNumber(designCompareResults.CapitalCost, 0)
                Case COLUMN_UTILITY_COST
                    If NoRounding Then
                        Return FormatNumber(designCompareResults.UtilityCost, 13)
                    End If
                    Return FormatNumber(designCompareResults.UtilityCost, 0)
                Case COLUMN_TOTAL_AREA
                    If NoRounding Then
                        ' With no unit manager bound, the area quantity is handed to
                        ' UnitUtil.FormatNumber as-is and is not converted to a default unit.
                        If unitMgr Is Nothing Then
                            Return UnitUtil.FormatNumber(designCompareResults.TotalArea, 13)
                        End If
                        ' Value(unit) extracts the number in the manager's default area unit. For
                        ' example, a manager set to a different area unit changes the number
                        ' shown, but not the stored quantity.
                        Return FormatNumber(designCompareResults.TotalArea.Value(unitMgr.DefaultAreaUnit), 13)
                    End If
                    If unitMgr Is Nothing Then
                        Return UnitUtil.FormatNumber(designCompareResults.TotalArea, 2)
                    End If
                    Return FormatNumber(designCompareResults.TotalArea.Value(unitMgr.DefaultAreaUnit), 2)
                ' The heat-load columns (hot and cold utility, cross pinch, match penalty) follow
                ' the same pattern as the area column, using DefaultHeatLoadUnit instead.
                Case COLUMN_HOT_UTILITY
                    If NoRounding Then
                        If unitMgr Is Nothing Then
                            Return UnitUtil.FormatNumber(designCompareResults.HotUtility, 13)
                        End If
                        Return FormatNumber(designCompareResults.HotUtility.Value(unitMgr.DefaultHeatLoadUnit), 13)
                    End If
                    If unitMgr Is Nothing Then
                        Return UnitUtil.FormatNumber(designCompareResults.HotUtility, 2)
                    End If
                    Return FormatNumber(designCompareResults.HotUtility.Value(unitMgr.DefaultHeatLoadUnit), 2)
                Case COLUMN_COLD_UTILITY
                    If NoRounding Then
                        If unitMgr Is Nothing Then
                            Return UnitUtil.FormatNumber(designCompareResults.ColdUtility, 13)
                        End If
                        Return FormatNumber(designCompareResults.ColdUtility.Value(unitMgr.DefaultHeatLoadUnit), 13)
                    End If
                    If unitMgr Is Nothing Then
                        Return UnitUtil.FormatNumber(designCompareResults.ColdUtility, 2)
                    End If
                    Return FormatNumber(designCompareResults.ColdUtility.Value(unitMgr.DefaultHeatLoadUnit), 2)
                Case COLUMN_CROSS_PINCH
                    If NoRounding Then
                        If unitMgr Is Nothing Then
                            Return UnitUtil.FormatNumber(designCompareResults.CrossPinch, 13)
                        End If
                        Return FormatNumber(designCompareResults.CrossPinch.Value(unitMgr.DefaultHeatLoadUnit), 13)
                    End If
                    If unitMgr Is Nothing Then
                        Return UnitUtil.FormatNumber(designCompareResults.CrossPinch, 2)
                    End If
                    Return FormatNumber(designCompareResults.CrossPinch.Value(unitMgr.DefaultHeatLoadUnit), 2)
                Case COLUMN_MATCH_PENALTY
                    If NoRounding Then
                        If unitMgr Is Nothing Then
                            Return UnitUtil.FormatNumber(designCompareResults.MatchPenalty, 13)
                        End If
                        Return FormatNumber(designCompareResults.MatchPenalty.Value(unitMgr.DefaultHeatLoadUnit), 13)
                    End If
                    If unitMgr Is Nothing Then
                        Return UnitUtil.FormatNumber(designCompareResults.MatchPenalty, 2)
                    End If
                    Return FormatNumber(designCompareResults.MatchPenalty.Value(unitMgr.DefaultHeatLoadUnit), 2)
                ' Payback period is a plain number with no unit conversion, so the unit manager
                ' plays no part here.
                Case COLUMN_PAYBACK_PERIOD
                    If NoRounding Then
                        Return FormatNumber(designCompareResults.PaybackPeriod, 13)
                    End If
                    Return FormatNumber(designCompareResults.PaybackPeriod, 2)
                ' This branch has the same behaviour as Total Area, written with Else instead of
                ' an early return.
                Case COLUMN_ADDITIONNAL_AREA
                    If NoRounding Then
                        If unitMgr Is Nothing Then
                            Return UnitUtil.FormatNumber(designCompareResults.AdditionnalArea, 13)
                        End If
                        Return FormatNumber(designCompareResults.AdditionnalArea.Value(unitMgr.DefaultAreaUnit), 13)
                    Else
                        If unitMgr Is Nothing Then
                            Return UnitUtil.FormatNumber(designCompareResults.AdditionnalArea, 2)
                        End If
                        Return FormatNumber(designCompareResults.AdditionnalArea.Value(unitMgr.DefaultAreaUnit), 2)
                    End If

                ' The value shown depends on the settings' HotUtilitySavings mode: cost, energy,
                ' percentage of base-case consumption, or percentage of scope.
                Case COLUMN_HOT_UTILITY_SAVINGS
                    ' Without settings the mode is unknown, so Decimal.MaxValue is formatted to
                    ' one decimal place and shown in place of a result.
                    If settings Is Nothing Then Return FormatNumber(Decimal.MaxValue, 1)
                    If NoRounding Then
                        ' A HotUtilitySavings value outside the four listed cases returns nothing
                        ' here and ends in the blank return at the end.
                        Select Case settings.HotUtilitySavings
                            Case UtilitySavings.CostSavings
                                Return FormatNumber(designCompareResults.HotCostSavings, 13)
                            Case UtilitySavings.EnergyUnit
                                ' Without a unit manager the quantity goes to UnitUtil.FormatNumber
                                ' unconverted, as in the other load columns.
                                If unitMgr Is Nothing Then Return UnitUtil.FormatNumber(designCompareResults.HotEnergyUnit, 13)
                                Return FormatNumber(designCompareResults.HotEnergyUnit.Value(unitMgr.DefaultHeatLoadUnit), 13)
                            Case UtilitySavings.PercentageOfBaseCaseConsumption
                                Return FormatNumber(designCompareResults.HotPercentageBaseConsumption, 13)
                            Case UtilitySavings.PercentageOfScope
                                Return FormatNumber(designCompareResults.HotPercentageScope, 13)
                        End Select
                    Else
                        Select Case settings.HotUtilitySavings
                            Case UtilitySavings.CostSavings
                                Return FormatNumber(designCompareResults.HotCostSavings, 2)
                            Case UtilitySavings.EnergyUnit
                                If unitMgr Is Nothing Then Return UnitUtil.FormatNumber(designCompareResults.HotEnergyUnit, 2)
                                Return FormatNumber(designCompareResults.HotEnergyUnit.Value(unitMgr.DefaultHeatLoadUnit), 2)
                            Case UtilitySavings.PercentageOfBaseCaseConsumption
                                Return FormatNumber(designCompareResults.HotPercentageBaseConsumption, 2)
                            Case UtilitySavings.PercentageOfScope
                                Return FormatNumber(designCompareResults.HotPercentageScope, 2)
                        End Select
                    End If
                ' Unlike the hot column, this one needs both settings and a unit manager before it
                ' shows a real value.
                Case COLUMN_COLD_UTILITY_SAVINGS
                    ' The placeholder value is used whenever either object is missing, even in
                    ' modes such as cost savings that never read the unit manager.
                    If settings Is Nothing OrElse unitMgr Is Nothing Then Return FormatNumber(Decimal.MaxValue, 1)
                    If NoRounding Then
                        Select Case settings.ColdUtilitySavings
                            Case UtilitySavings.CostSavings
                                Return FormatNumber(designCompareResults.ColdCostSavings, 13)
                            Case UtilitySavings.EnergyUnit
                                ' The cold energy figure is always converted to
                                ' DefaultHeatLoadUnit, because the guard above ensures a unit
                                ' manager is present.
                                Return FormatNumber(designCompareResults.ColdEnergyUnit.Value(unitMgr.DefaultHeatLoadUnit), 13)
                            Case UtilitySavings.PercentageOfBaseCaseConsumption
                                Return FormatNumber(designCompareResults.ColdPercentageBaseConsumption, 13)
                            Case UtilitySavings.PercentageOfScope
                                Return FormatNumber(designCompareResults.ColdPercentageScope, 13)
                        End Select
                    Else
                        ' A mode value not listed here falls through to the blank return at the
                        ' end.
                        Select Case settings.ColdUtilitySavings
                            Case UtilitySavings.CostSavings
                                Return FormatNumber(designCompareResults.ColdCostSavings, 2)
                            Case UtilitySavings.EnergyUnit
                                Return FormatNumber(designCompareResults.ColdEnergyUnit.Value(unitMgr.DefaultHeatLoadUnit), 2)
                            Case UtilitySavings.PercentageOfBaseCaseConsumption
                                Return FormatNumber(designCompareResults.ColdPercentageBaseConsumption, 2)
                            Case UtilitySavings.PercentageOfScope
                                Return FormatNumber(designCompareResults.ColdPercentageScope, 2)
                        End Select
                    End If
                ' Unit counts are formatted without a digit count, so the default precision of
                ' FormatNumber applies.
                Case COLUMN_NUMBER_OF_NEW_UNITS
                    Return FormatNumber(designCompareResults.NumberOfNewUnits)
                Case COLUMN_NUMBER_OF_MODIFIED_UNITS
                    Return FormatNumber(designCompareResults.NumberOfModifiedUnits)
            End Select

            ' This is reached for an unrecognised Column value and for savings modes that no case
            ' handles.
            Return ""
        End Function

        ''' <summary>
        ''' The converter is one-way. Returning Nothing means edited text is never pushed back into
        ''' the network, unit manager or settings.
        ''' </summary>
        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Return Nothing
        End Function
    End Class
End Namespace
