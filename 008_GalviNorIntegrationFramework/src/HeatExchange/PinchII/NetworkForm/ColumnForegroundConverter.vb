' Turns a Boolean flag into a text brush. True gives a dark grey brush built from RGB 75,75,75,
' and False gives the stock black brush. Converting back is not supported.
Imports System.Globalization
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm
Public Class ColumnForegroundConverter
    Implements System.Windows.Data.IValueConverter

    Public Function Convert(ByVal value As Object,
                               ByVal targetType As Type,
                               ByVal parameter As Object,
                               ByVal culture As CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert

        ' CType throws if the value cannot be converted to Boolean. A Nothing value converts to
        ' False, which gives black.
        Dim invalid As Boolean = CType(value, Boolean)
        If invalid Then
            Return New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(75, 75, 75))
        Else
            Return System.Windows.Media.Brushes.Black
        End If
    End Function

    Public Function ConvertBack(ByVal value As Object,
                               ByVal targetType As System.Type,
                               ByVal parameter As Object,
                               ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Throw New NotSupportedException()
    End Function
End Class
End Namespace
