' Maps a tab name and a TabControl to the matching TabItem for a WPF multi-binding, and maps a
' selected TabItem back to its header. Convert scans the bound values for the name and the
' control, then compares tab headers. ConvertBack sends only the header back, to the first binding
' source.
Imports System.Windows.Data
Imports System.Windows.Controls
Imports GalviNor.Integration.Framework.HeatExchange.Stream.FurnaceStreams

Namespace HeatExchange.HeatRecovery.Converter
    Public Class SelectedTabConverter
        Implements System.Windows.Data.IMultiValueConverter
        'Convert a String and the tabcontrol selected Item to a Selected tab
        Public Function Convert(values() As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
            Dim TabName As String = ""
            Dim MainTabControl As TabControl = Nothing
            'Get the two objects
            For Each value In values
                If TypeOf value Is String Then
                    TabName = value
                ElseIf TypeOf value Is TabControl Then
                    MainTabControl = value
                End If
            Next
            If MainTabControl Is Nothing Then Return Nothing
            'Select wanted tab
            For Each tab As TabItem In MainTabControl.Items
                ' Header.Equals compares against the string, so a header that is not a string
                ' never matches. When no tab matches, the current selection is returned unchanged
                ' rather than cleared.
                If tab.Header IsNot Nothing AndAlso tab.Header.Equals(TabName) Then
                    Return tab
                End If
            Next
            Return MainTabControl.SelectedItem
        End Function

        Public Function ConvertBack(value As Object, targetTypes As System.Type(), parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
            ' The array has two slots but only the first, the tab name source, is filled. A value
            ' that is not a TabItem sends back an empty name.
            Dim convertedBack(1) As Object
            If (Not TypeOf value Is TabItem) Then
                convertedBack(0) = ""
                Return convertedBack
            End If
            convertedBack(0) = CType(value, TabItem).Header
            Return convertedBack
        End Function
    End Class
End Namespace
