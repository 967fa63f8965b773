' Picks the brush for a stream line from the group the stream belongs to: green for effluent
' groups, blue for cold, red for hot and black otherwise. The stream and network come from the
' bound values by type, and the stream's group id is looked up in the network's NetworkItems.
Imports System.Globalization
Imports System.Windows.Data
Imports System.Windows.Media
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm
    ''' <summary>
    ''' Change the stream's color from the stream's StreamGroup
    ''' </summary>
    Public Class StreamColorConverter
        Implements IMultiValueConverter

#Region " IValueConverter implementation. "

        Public Function Convert(values() As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
            Dim currentStream As Model.Stream = Nothing
            Dim network As ANetwork = Nothing

            For Each value In values
                If TypeOf value Is Model.Stream Then
                    currentStream = value
                ElseIf TypeOf value Is ANetwork Then
                    network = value
                End If
            Next
            ' Black is also the fallback when the stream or network is missing or the group id is
            ' unknown.
            If currentStream Is Nothing Or network Is Nothing Then Return Brushes.Black

            Dim currentGroup As StreamGroup = Nothing
            network.NetworkItems.TryGetValue(currentStream.StreamGroupId, currentGroup)
            If currentGroup Is Nothing Then Return Brushes.Black

            ' The effluent test runs first; every other group reaches the CType and must be a
            ' PinchStream, or the cast throws. For example, a hot group gives red, and an
            ' undefined one falls through to black.
            If TypeOf currentGroup Is EffluentStreamGroup Then
                Return Brushes.Green
            ElseIf CType(currentGroup, PinchStream).IsHotColdOrUndefined = GalviNor.Integration.Framework.HeatExchange.Stream.HotColdOrUndefined.Cold Then
                Return Brushes.Blue
            ElseIf CType(currentGroup, PinchStream).IsHotColdOrUndefined = GalviNor.Integration.Framework.HeatExchange.Stream.HotColdOrUndefined.Hot Then
                Return Brushes.Red
            End If
            Return Brushes.Black
        End Function

        Public Function ConvertBack(value As Object, targetTypes() As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
            Return Nothing
        End Function

#End Region

    End Class

End Namespace
