' WPF multi-binding converter that shows a stream's element only when the design network finds no
' stream following it. It picks the stream, network and requested visibility out of the bound
' values by type, in the same way as the split-ratio converter. Its results are Hidden or Visible,
' or the requested value passed through.
Imports System.Globalization
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports System.Windows
Imports System.Windows.Data

Namespace HeatExchange.PinchII.NetworkForm
    Public Class StreamToutVisibilityConverter
        Implements IMultiValueConverter

        Private Const Hidden As Visibility = Visibility.Hidden
        Private Const Visible As Visibility = Visibility.Visible

        ''' <summary>
        ''' The requested visibility is checked before the null checks, so a non-Visible request
        ''' wins even with missing inputs.
        ''' </summary>
        Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
            Dim streamItem As Model.Stream = Nothing
            Dim designNetwork As ADesignNetwork = Nothing
            Dim requestedVisibility As Visibility = Visibility.Visible
            ' Values are matched by type, not position. A later value of the same type replaces an
            ' earlier one, and values of any other type are ignored.
            For Each newValue As Object In values
                If TypeOf newValue Is Model.Stream Then
                    streamItem = newValue
                ElseIf TypeOf newValue Is ADesignNetwork Then
                    designNetwork = newValue
                ElseIf TypeOf newValue Is Visibility Then
                    requestedVisibility = newValue
                End If
            Next

            ' Hidden rather than Collapsed keeps the element's layout space.
            If requestedVisibility <> Visibility.Visible Then
                Return requestedVisibility
            ElseIf streamItem Is Nothing Or designNetwork Is Nothing Then
                Return Hidden
            ElseIf designNetwork.FindNextStreams(streamItem).Count() = 0 Then
                Return Visible
            Else
                Return Hidden
            End If

        End Function

        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
            Return Nothing
        End Function
    End Class
End Namespace
