' Formats a retrofit option's hot or cold utility saving as text. The converter parameter chooses
' hot or cold, and ResultsSummarySettings chooses cost, energy, percentage of base-case use or
' percentage of scope. The bound values are scanned for the option, a PinchIIUnitManager and the
' settings. Any missing input gives FormatNumber(-1, 1) instead of a value.
Imports System.Globalization
Imports System.Windows.Data
Imports GalviNor.Util
Imports GalviNor.Units
Namespace HeatExchange.PinchII.NetworkWizard
    Public Class UtilitySavingsConverter
        Implements IMultiValueConverter

        Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
            ' A missing values array or parameter gives the -1 result at once, before any
            ' scanning.
            If values Is Nothing Then
                Return UtilModule.FormatNumber(-1, 1)
            ElseIf parameter Is Nothing Then
                Return UtilModule.FormatNumber(-1, 1)
            End If
            Dim unitManager As PinchIIUnitManager = Nothing
            Dim resultsSummarySettings As HeatExchange.PinchII.Model.ResultsSummarySettings = Nothing
            Dim retrofitOption As Model.RetrofitOption = Nothing

            ' The parameter must be a String. Only the exact, case-sensitive texts "hot" and
            ' "cold" are used.
            Dim utilityLoad As String = CType(parameter, String)

            ' The order of the bound values does not matter; each is matched by type, and a later
            ' value of the same type replaces an earlier one.
            For Each value In values
                If TypeOf value Is HeatExchange.PinchII.Model.RetrofitOption Then
                    retrofitOption = value
                ElseIf TypeOf value Is PinchIIUnitManager Then
                    unitManager = CType(value, PinchIIUnitManager)
                ElseIf TypeOf value Is HeatExchange.PinchII.Model.ResultsSummarySettings Then
                    resultsSummarySettings = value
                End If
            Next

            ' All three inputs are needed, even though the unit manager is used only for energy
            ' units.
            If resultsSummarySettings Is Nothing Then
                Return UtilModule.FormatNumber(-1, 1)
            ElseIf unitManager Is Nothing Then
                Return UtilModule.FormatNumber(-1, 1)
            ElseIf retrofitOption Is Nothing Then
                Return UtilModule.FormatNumber(-1, 1)
            End If

            ' Real savings are shown with two decimals, while the -1 result uses one decimal.
            If utilityLoad = "hot" Then
                Select Case resultsSummarySettings.HotUtilitySavings
                    Case HeatExchange.PinchII.Model.UtilitySavings.CostSavings
                        Return UtilModule.FormatNumber(retrofitOption.NetworkResults.HotCostSavings, 2)
                    Case HeatExchange.PinchII.Model.UtilitySavings.EnergyUnit
                        ' The energy saving is an AMeasure, read in the unit manager's default
                        ' heat-load unit, so the number changes with that unit setting.
                        Return UtilModule.FormatNumber(CType(retrofitOption.NetworkResults.HotEnergyUnit, AMeasure).Value(CType(unitManager.DefaultHeatLoadUnit, AMeasure.Unit)), 2)
                    Case HeatExchange.PinchII.Model.UtilitySavings.PercentageOfBaseCaseConsumption
                        Return UtilModule.FormatNumber(retrofitOption.NetworkResults.HotPercentageBaseConsumption, 2)
                    Case HeatExchange.PinchII.Model.UtilitySavings.PercentageOfScope
                        Return UtilModule.FormatNumber(retrofitOption.NetworkResults.HotPercentageScope, 2)
                End Select
            ElseIf utilityLoad = "cold" Then
                Select Case resultsSummarySettings.ColdUtilitySavings
                    Case HeatExchange.PinchII.Model.UtilitySavings.CostSavings
                        Return UtilModule.FormatNumber(retrofitOption.NetworkResults.ColdCostSavings, 2)
                    Case HeatExchange.PinchII.Model.UtilitySavings.EnergyUnit
                        Return UtilModule.FormatNumber(CType(retrofitOption.NetworkResults.ColdEnergyUnit, AMeasure).Value(CType(unitManager.DefaultHeatLoadUnit, AMeasure.Unit)), 2)
                    Case HeatExchange.PinchII.Model.UtilitySavings.PercentageOfBaseCaseConsumption
                        Return UtilModule.FormatNumber(retrofitOption.NetworkResults.ColdPercentageBaseConsumption, 2)
                    Case HeatExchange.PinchII.Model.UtilitySavings.PercentageOfScope
                        Return UtilModule.FormatNumber(retrofitOption.NetworkResults.ColdPercentageScope, 2)
                End Select
            End If

            ' Reached when the parameter is neither "hot" nor "cold", or when the savings setting
            ' matches none of the four cases.
            Return UtilModule.FormatNumber(-1, 1)
        End Function

        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            ' Returns Nothing, so edits are never written back through this binding.
            Return Nothing
        End Function
    End Class
End Namespace
