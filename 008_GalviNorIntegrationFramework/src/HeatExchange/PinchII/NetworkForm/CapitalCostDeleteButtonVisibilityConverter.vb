' Shows a capital cost's delete button only when its tab is selected and the data context is a
' non-default CapitalCost; every other case gives Hidden.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm
Public Class CapitalCostDeleteButtonVisibilityConverter : Implements IMultiValueConverter

    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        'expected: values(0) = datacontext
        'values(1) = grid.tag
        If values.Count <> 2 Then Return Visibility.Hidden
        Dim cost = TryCast(values(0), CapitalCost)
        ' The second binding must deliver a Boolean, because it is cast directly.
        Dim tabIsSelected As Boolean = CType(values(1), Boolean)
        If Not tabIsSelected Then Return Visibility.Hidden
        If cost Is Nothing Then Return Visibility.Hidden
        ' Default cost entries never get a delete button, even on the selected tab.
        If cost.IsDefault Then Return Visibility.Hidden
        Return Visibility.Visible
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
        Return CType(DependencyProperty.UnsetValue, Object())

    End Function
End Class
End Namespace
