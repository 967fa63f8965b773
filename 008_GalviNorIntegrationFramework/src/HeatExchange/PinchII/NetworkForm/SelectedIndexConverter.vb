' Maps a Boolean to a ListBox selected index and back, so a true value selects the first item and
' false clears the selection.
Imports System.Globalization
Imports System.Windows.Data

Namespace HeatExchange.PinchII.NetworkForm

    ''' <summary>
    ''' Select ListBoxItem when boolean is true
    ''' </summary>
    Public Class SelectedIndexConverter : Implements IValueConverter

        Public Function Convert(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert

            If value = False Then Return -1
            Return 0
        End Function

        Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
            ' Any index other than -1 reads as True, so selecting the second item (index 1) also
            ' sets the source True.
            If value <> -1 Then
                Return True
            Else
                Return False
            End If

        End Function

    End Class

End Namespace
