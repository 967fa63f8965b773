' Returns the visibility for a stream in the network drawing. A Hidden or Collapsed value supplied
' in the multi-binding overrides everything. Otherwise the stream's place in the design network
' decides, through the network's neighbour, splitting-point and unit-connection queries. The
' stream, the network and that visibility are taken from the binding values by type.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm
    Public Class StreamTinVisibilityConverter : Implements System.Windows.Data.IMultiValueConverter

#Region "Fields"

        Private Const Hidden As System.Windows.Visibility = Windows.Visibility.Hidden
        Private Const Visible As System.Windows.Visibility = Windows.Visibility.Visible

#End Region ''Fields

#Region "Methods"

        Public Function Convert(ByVal values() As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
            Dim currentStream As Model.Stream = Nothing
            Dim network As ADesignNetwork = Nothing
            Dim requestedVisibility As Windows.Visibility = Windows.Visibility.Visible
            For Each value As Object In values
                If TypeOf value Is Model.Stream Then
                    currentStream = CType(value, Model.Stream)
                ElseIf TypeOf value Is ADesignNetwork Then
                    network = CType(value, ADesignNetwork)
                ElseIf TypeOf value Is Visibility Then
                    requestedVisibility = DirectCast(value, Visibility)
                End If
            Next

            ' Visibility.Visible is zero, so this test passes only for a supplied Hidden or
            ' Collapsed, which is returned as is; without a supplied value, the Visible default
            ' falls through.
            If requestedVisibility Then Return requestedVisibility
            If currentStream Is Nothing Or network Is Nothing Then Return Windows.Visibility.Hidden

            Dim prevStreams As List(Of Model.Stream) = New List(Of Model.Stream)()
            Dim nextStreams As List(Of Model.Stream) = New List(Of Model.Stream)()
            ' Fills the two lists with the streams found before and after this one.
            network.FindPreviousAndNextStreams(currentStream, prevStreams, nextStreams)

            ' A stream with no predecessor is shown, and one with predecessors but no successor is
            ' hidden.
            If prevStreams.Count = 0 Then Return Windows.Visibility.Visible
            If prevStreams.Count = 0 And nextStreams.Count = 0 Then Return Windows.Visibility.Visible
            If nextStreams.Count = 0 Then Return Windows.Visibility.Hidden

            ' A stream that starts at a splitting point is hidden.
            If network.IsSplittingPoint(currentStream.From) Then Return Windows.Visibility.Hidden


            ' Initial and final temperatures are compared in °C rounded to three decimals, so
            ' 80.0004 and 80.0001 both give 80.000 and count as equal. Any larger change in
            ' temperature hides the stream, and so does a connection to a unit.
            If Not Math.Round(currentStream.InitialTemperature.Value(Temperature.Unit.Celsius), 3).Equals(Math.Round(currentStream.FinalTemperature.Value(Temperature.Unit.Celsius), 3)) Then Return Windows.Visibility.Hidden
            If network.IsStreamConnectedToIUnit(currentStream) Then Return Windows.Visibility.Hidden
            Return Windows.Visibility.Visible
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
            Return Nothing
        End Function

#End Region ''Methods

    End Class
End Namespace
