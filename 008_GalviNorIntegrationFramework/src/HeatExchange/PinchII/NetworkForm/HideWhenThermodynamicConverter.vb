' Maps an optimization mode to a visibility: bound elements are collapsed when the mode is
' Thermodynamic and visible for every other mode. The conversion is one-way, so the source mode is
' never written back.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model.OptimizationMode
Imports System.Windows
Imports System.Windows.Data
Imports System.Globalization

Namespace HeatExchange.PinchII.NetworkForm
Public Class HideWhenThermodynamicConverter : Implements IValueConverter

    Public Function Convert(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        ' Any value that is not an enumOptimizationMode, including Nothing, also collapses the
        ' element.
        If Not TypeOf (value) Is enumOptimizationMode Then Return Visibility.Collapsed
        Dim mode As enumOptimizationMode = CType(value, enumOptimizationMode)
        If mode = enumOptimizationMode.Thermodynamic Then
            Return Visibility.Collapsed
        Else
            Return Visibility.Visible
        End If
    End Function

    Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        ' Returning UnsetValue tells WPF that there is no value to write back, so the bound mode
        ' stays unchanged.
        Return DependencyProperty.UnsetValue
    End Function

End Class
End Namespace
