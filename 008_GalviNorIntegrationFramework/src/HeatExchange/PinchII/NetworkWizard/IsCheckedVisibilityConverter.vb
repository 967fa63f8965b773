' Hides an element while a retrofit option has no changes and shows it otherwise.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data

Namespace HeatExchange.PinchII.NetworkWizard
    Public Class IsCheckedVisibilityConverter
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            ' DirectCast needs a boxed RetrofitChanges; any other type throws.
            Dim changes As HeatExchange.PinchII.Model.RetrofitChanges = DirectCast(value, HeatExchange.PinchII.Model.RetrofitChanges)
            If changes = HeatExchange.PinchII.Model.RetrofitChanges.None Then
                ' Hidden, not Collapsed, so the element keeps its layout space and rows stay
                ' aligned.
                Return Visibility.Hidden
            End If

            Return Visibility.Visible
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Return DependencyProperty.UnsetValue
        End Function
    End Class
End Namespace
