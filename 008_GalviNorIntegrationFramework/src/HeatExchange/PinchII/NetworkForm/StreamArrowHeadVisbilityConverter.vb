' Decides whether the arrow head at the end of a stream is drawn. The stream and the design
' network are found by type among the bound values, and the stream's group id finds its group in
' NetworkItems; only hot or cold groups qualify. The head is visible when no other stream starts
' at this stream's To connector, so only the last stream of a chain shows it.
Imports System.Globalization
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports System.Windows

Namespace HeatExchange.PinchII.NetworkForm
    ''' <summary>
    ''' Shows the arrow head of a hot or cold stream when no other stream follows it
    ''' </summary>
    Public Class StreamArrowHeadVisbilityConverter
        Implements IMultiValueConverter

#Region " IValueConverter implementation. "

        Public Function Convert(values() As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
            Dim currentStream As Model.Stream = Nothing
            Dim network As ADesignNetwork = Nothing

            For Each value In values
                If TypeOf value Is Model.Stream Then
                    currentStream = value
                ElseIf TypeOf value Is ADesignNetwork Then
                    network = value
                End If
            Next

            ' Without a stream or a network the head stays collapsed.
            If currentStream Is Nothing Or network Is Nothing Then Return Visibility.Collapsed
            Dim currentGroup As StreamGroup = Nothing
            network.NetworkItems.TryGetValue(currentStream.StreamGroupId, currentGroup)
            If currentGroup Is Nothing Then Return Visibility.Collapsed
            ' Not binds to the first comparison only, so this collapses groups that are neither
            ' cold nor hot, such as undefined ones. The CType needs the group to be a PinchStream.
            If Not CType(currentGroup, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold And CType(currentGroup, PinchStream).IsHotColdOrUndefined <> HeatExchange.Stream.HotColdOrUndefined.Hot Then Return Visibility.Collapsed
            'If stream is block B don't display snakes with arrows
            Dim nextStreams As List(Of Model.Stream) = network.FindStreamsByFromConnector(currentStream.To)
            If nextStreams.Count = 0 Then
                Return Visibility.Visible
            End If

            Return Visibility.Collapsed
        End Function

        Public Function ConvertBack(value As Object, targetTypes() As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
            Return Nothing
        End Function

#End Region

    End Class

End Namespace
