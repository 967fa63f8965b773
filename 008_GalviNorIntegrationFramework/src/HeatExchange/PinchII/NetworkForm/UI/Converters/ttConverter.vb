' Multi-value converter whose Convert and ConvertBack both return Nothing for any input. A binding
' that uses it therefore receives Nothing from Convert.
Imports System.Globalization
Imports System.Windows.Data

Namespace HeatExchange.PinchII.NetworkForm.UI.Converters
    Public Class ttConverter
        Implements IMultiValueConverter

        Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
            Return Nothing
        End Function

        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Return Nothing
        End Function
    End Class
End Namespace
