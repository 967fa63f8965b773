' Maps a utility stream to a Visibility for one-way bindings: Visible for a real utility stream,
' and Collapsed for Nothing, for values that are not a UtilityStream and for DummyUtilityStream
' instances.
Imports System.Windows

Namespace HeatExchange.PinchII.UtilityExchangerEditor
    Public Class UtilityTemperatureVisiblityConverter
        Implements System.Windows.Data.IValueConverter


        Public Function Convert(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
            Dim utility As Model.UtilityStream = TryCast(value, Model.UtilityStream)
            If utility Is Nothing Then Return Visibility.Collapsed
            If TypeOf utility Is DummyUtilityStream Then
                Return Visibility.Collapsed
            End If
            Return Visibility.Visible
        End Function

        Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
            ' Returning UnsetValue means the binding cannot write back.
            Return System.Windows.DependencyProperty.UnsetValue
        End Function
    End Class

    ''' <summary>
    ''' Declares no members; the converter above checks for this type to collapse the bound element.
    ''' </summary>
    Public NotInheritable Class DummyUtilityStream
        Inherits Framework.HeatExchange.PinchII.Model.UtilityStream
    End Class
End Namespace
