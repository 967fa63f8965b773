' Decides whether a cost-set choice is enabled, from the current selection and a candidate
' selection. Any input that matches neither disabling rule, including a wrong number of values,
' leaves the choice enabled.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm
Public Class IsHXCostSetEnabledConverter : Implements IMultiValueConverter

    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        'expects values(0) = Current value of cost set selected
        'values(1) = Possible value of cost set selected
        If values.Count <> 2 Then Return True
        ' The choice is disabled when both values are UtilityStream instances.
        If TypeOf values(0) Is UtilityStream AndAlso TypeOf values(1) Is UtilityStream Then Return False
        ' It is also disabled when both bindings are unresolved; one unset value with one set
        ' value stays enabled.
        If (DependencyProperty.UnsetValue.Equals(values(0)) AndAlso DependencyProperty.UnsetValue.Equals(values(1))) Then Return False
        Return True
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
        Return CType(DependencyProperty.UnsetValue, Object())

    End Function
End Class
End Namespace
