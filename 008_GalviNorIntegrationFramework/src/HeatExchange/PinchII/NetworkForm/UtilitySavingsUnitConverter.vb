' Produces the unit label shown beside a utility-savings figure. The label depends on the chosen
' UtilitySavings kind and on the unit manager in the same multi-binding. Cost savings use a
' localized resource string, energy uses the default heat load unit symbol in brackets, and both
' percentage kinds give "(%)".
Imports System.Globalization
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units

Namespace HeatExchange.PinchII.NetworkForm
Public Class UtilitySavingsUnitConverter : Implements IMultiValueConverter

#Region "Member variables"
    ''' <summary>
    ''' This is a resource identifier passed to ResourcesUtil.GetString; it is an Integer despite
    ''' its STR_ prefix.
    ''' </summary>
    Private Const STR_DOLLAR_PER_YEAR As Integer = 109


#End Region 'Member variables

    Public Function Convert(values() As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
        'Coming in order of unit manager, savings
        Dim unitManager As PinchIIUnitManager = Nothing
        Dim savings As UtilitySavings
        ' Inputs are matched by type, so the binding order is not enforced.
        For Each item In values
            If TypeOf item Is PinchIIUnitManager Then
                unitManager = DirectCast(item, PinchIIUnitManager)
            ElseIf TypeOf item Is UtilitySavings Then
                savings = CType(item, UtilitySavings)
            End If
        Next
        ' Without a unit manager the label is empty, even for kinds that do not use it.
        If unitManager Is Nothing Then Return ""
        Select Case savings
            Case UtilitySavings.CostSavings
                Return ResourcesUtil.GetString(STR_DOLLAR_PER_YEAR, LanguageSelection.Default)
            Case UtilitySavings.EnergyUnit
                ' For example, a default heat load unit with symbol kW gives "(kW)".
                Return String.Format("({0})", unitManager.DefaultHeatLoadUnit.Symbol)
            Case UtilitySavings.PercentageOfBaseCaseConsumption
                Return "(%)"
            Case UtilitySavings.PercentageOfScope
                Return "(%)"
            Case Else
                Return ""
        End Select

    End Function

    Public Function ConvertBack(value As Object, targetTypes() As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
        Throw New NotImplementedException
    End Function

End Class
End Namespace
