' Turns a Boolean flag into a width: 110 when true and 0 when false.
Imports System.Globalization
Imports System.Windows.Data

Namespace HeatExchange.PinchII.NetworkForm
Public Class VisibilityToWidthConverter : Implements IValueConverter


    Public Function Convert(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        ' The binding must supply a Boolean, because the value is cast directly; the result is a
        ' boxed Integer.
        Dim visible As Boolean = CType(value, Boolean)
        If visible Then Return 110
        Return 0
    End Function

    Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotSupportedException
    End Function
End Class
End Namespace
