Imports System.Windows
Imports System.Windows.Data
Imports System.Globalization

Namespace HeatExchange.PinchII.NetworkForm
''' <summary>
'''   // ensure any child of outer is even further indented than it
'''   // that is why we multiply by the Level
''' </summary>
''' <remarks></remarks>
Public Class LevelToIndentConverter
    Implements IValueConverter

    Private Const IndentSize As Double = 5.0

    Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' Sets the left margin only. For example, level 3 gives 15 (3 × 5). CInt rounds a
        ' fractional level first and throws on a value it cannot convert.
        Return New Thickness(CInt(value) * IndentSize, 0, 0, 0)
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        ' One-way converter: binding back throws NotSupportedException.
        Throw New NotSupportedException()
    End Function
End Class
End Namespace
