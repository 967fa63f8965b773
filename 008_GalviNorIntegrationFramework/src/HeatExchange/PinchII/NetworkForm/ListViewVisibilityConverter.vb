' Decides whether the hot or the cold stream list is shown for a stream type. The converter
' parameter names the list.
Imports System.Windows
Imports GalviNor.Integration.Framework.HeatExchange.Stream

Namespace HeatExchange.PinchII.NetworkForm
Public Class ListViewVisibilityConverter
    Implements System.Windows.Data.IValueConverter


    Private Const PARAMETER_HOT As String = "Hot"
    Private Const PARAMETER_COLD As String = "Cold"

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements Windows.Data.IValueConverter.Convert
        ' A value that is not HotColdOrUndefined collapses the list.
        If Not TypeOf value Is HotColdOrUndefined Then Return Visibility.Collapsed
        Dim streamType = CType(value, HotColdOrUndefined)
        ' The parameter text must be exactly "Hot" or "Cold"; any other text collapses the list.
        Select Case parameter.ToString
            Case PARAMETER_HOT
                ' Undefined streams appear in both lists. For example, Undefined with "Cold" gives
                ' Visible, while Hot with "Cold" gives Collapsed.
                If streamType = HotColdOrUndefined.Hot Or streamType = HotColdOrUndefined.Undefined Then Return Visibility.Visible
            Case PARAMETER_COLD
                If streamType = HotColdOrUndefined.Cold Or streamType = HotColdOrUndefined.Undefined Then Return Visibility.Visible
            Case Else
        End Select
        Return Visibility.Collapsed
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements Windows.Data.IValueConverter.ConvertBack
        Throw New NotSupportedException
    End Function
End Class
End Namespace
