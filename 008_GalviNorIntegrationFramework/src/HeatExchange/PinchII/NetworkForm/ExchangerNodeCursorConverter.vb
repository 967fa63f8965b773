' Picks the cursor shown over an exchanger node while equipment is being added to the network. The
' bound values are sorted by type into an enabled flag, the selected addition type, the network
' and the connector. The connector's GUID then finds its stream, and the stream's group id finds
' the stream group in the network's items. The group's hot or cold state, any exchanger already on
' the connector, and environment or bypass placement decide between a type-specific cross cursor
' and the unavailable one. Any missing input falls back to the arrow.
Imports System.Globalization
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports System.Windows.Input
Imports System.Windows
Imports System.Windows.Resources

Namespace HeatExchange.PinchII.NetworkForm
    ''' <summary>
    ''' Returns the correct cursor for an ExchangerNode when a stream is connected or not.
    ''' </summary>
    Public Class ExchangerNodeCursorConverter
        Implements IMultiValueConverter

        Public Function Convert(values() As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
            Dim isEnabled As Boolean
            Dim currentAdditionType As AdditionType
            Dim network As ADesignNetwork = Nothing
            Dim connector As ExchangerConnector = Nothing
            Dim currentStream As Model.Stream
            Dim currentGroup As StreamGroup
            Dim cursorUri As Uri

            ' Values are matched by type, not by position, so the MultiBinding order does not
            ' matter. If two values share a type, the later one wins, and a missing Boolean leaves
            ' isEnabled False.
            For Each value In values
                If TypeOf value Is Boolean Then
                    isEnabled = value
                ElseIf TypeOf value Is AdditionType Then
                    currentAdditionType = value
                ElseIf TypeOf value Is ANetwork Then
                    network = value
                ElseIf TypeOf value Is ExchangerConnector Then
                    connector = value
                End If
            Next
            If Not isEnabled Then Return Cursors.Arrow
            ' Both the connector and the network are needed for the lookups below; without either
            ' one the node shows the plain arrow.
            If connector Is Nothing Or network Is Nothing Then Return Cursors.Arrow

            ' The connector's GUID finds the stream attached to this node's label connector, or
            ' Nothing when the node is not connected.
            currentStream = network.FindStreamByStreamLabelConnector(connector.GUID)

            'Return adapted cursor for the additionType if the ExchangerNode is connected to a stream
            currentGroup = Nothing
            If currentStream IsNot Nothing Then
                network.NetworkItems.TryGetValue(currentStream.StreamGroupId, currentGroup)
            End If
            ' An unconnected node, or a stream whose group id is not in NetworkItems, ends here
            ' with the arrow, so the code below can rely on both currentStream and currentGroup.
            If currentGroup Is Nothing Then
                Return Cursors.Arrow
            End If
            ' A bypass stream, or one for which ContainsEnvironmentBefore is true, rejects every
            ' addition type, so this check comes before the type switch.
            If (currentStream IsNot Nothing) AndAlso (network.ContainsEnvironmentBefore(currentStream) OrElse currentStream.TrunkBranchOrBypass = TrunkBranchOrBypass.Bypass) Then
                cursorUri = New Uri("pack://application:,,,/GalviNor.Integration.Framework;component/Cursors/Cross-Unavailable.cur")
            Else
                Select Case currentAdditionType
                    Case AdditionType.ProcessExchanger
                        cursorUri = New Uri("pack://application:,,,/GalviNor.Integration.Framework;component/Cursors/Cross-ProcessExchanger.cur")
                    Case AdditionType.Cooler
                        ' A cooler is allowed only on a hot group whose connector has no exchanger
                        ' yet; for example, a cold group or an occupied connector gives the
                        ' unavailable cursor. The CType requires the group to be a PinchStream,
                        ' otherwise it throws.
                        If network.FindExchangerByExchangerConnector(connector.GUID) IsNot Nothing OrElse CType(currentGroup, PinchStream).IsHotColdOrUndefined <> HeatExchange.Stream.HotColdOrUndefined.Hot Then
                            cursorUri = New Uri("pack://application:,,,/GalviNor.Integration.Framework;component/Cursors/Cross-Unavailable.cur")
                        Else
                            cursorUri = New Uri("pack://application:,,,/GalviNor.Integration.Framework;component/Cursors/Cross-Cooler.cur")
                        End If
                    Case AdditionType.Heater
                        ' Heaters mirror the cooler rule but need a cold group.
                        If network.FindExchangerByExchangerConnector(connector.GUID) IsNot Nothing OrElse CType(currentGroup, PinchStream).IsHotColdOrUndefined <> HeatExchange.Stream.HotColdOrUndefined.Cold Then
                            cursorUri = New Uri("pack://application:,,,/GalviNor.Integration.Framework;component/Cursors/Cross-Unavailable.cur")
                        Else
                            cursorUri = New Uri("pack://application:,,,/GalviNor.Integration.Framework;component/Cursors/Cross-Heater.cur")
                        End If
                    Case AdditionType.EnergyGain
                        ' Energy gain follows the heater rule: a free connector on a cold group.
                        If network.FindExchangerByExchangerConnector(connector.GUID) IsNot Nothing OrElse CType(currentGroup, PinchStream).IsHotColdOrUndefined <> HeatExchange.Stream.HotColdOrUndefined.Cold Then
                            cursorUri = New Uri("pack://application:,,,/GalviNor.Integration.Framework;component/Cursors/Cross-Unavailable.cur")
                        Else
                            cursorUri = New Uri("pack://application:,,,/GalviNor.Integration.Framework;component/Cursors/Cross-EnergyGain.cur")
                        End If
                    Case AdditionType.EnergyLoss
                        ' Energy loss follows the cooler rule: a free connector on a hot group.
                        If network.FindExchangerByExchangerConnector(connector.GUID) IsNot Nothing OrElse CType(currentGroup, PinchStream).IsHotColdOrUndefined <> HeatExchange.Stream.HotColdOrUndefined.Hot Then
                            cursorUri = New Uri("pack://application:,,,/GalviNor.Integration.Framework;component/Cursors/Cross-Unavailable.cur")
                        Else
                            cursorUri = New Uri("pack://application:,,,/GalviNor.Integration.Framework;component/Cursors/Cross-EnergyLoss.cur")
                        End If
                    ' Any other addition type shows the arrow, and no cursor file is loaded.
                    Case Else
                        Return Cursors.Arrow
                End Select
            End If
            ' The .cur file is loaded from the assembly's pack resources once and then reused.
            Return StreamLinkCursorConverter.LoadCursor(cursorUri)
        End Function

        ''' <summary>
        ''' Returns True only when the stream has exactly one following stream and that stream's
        ''' label connector is an EnvironmentConnector; null arguments, no follower or several
        ''' followers give False.
        ''' </summary>
        Private Function IsNextStreamConnectedToEnvironment(currentStream As Model.Stream, network As ADesignNetwork) As Boolean
            If currentStream Is Nothing Then Return False
            If network Is Nothing Then Return False
            Dim nextStreams As IEnumerable(Of Model.Stream) = network.FindNextStreams(currentStream)
            If nextStreams.Count <> 1 Then Return False
            Dim nextStreamLabel As IStreamLabelConnector = network.FindStreamLabelConnectorByStream(nextStreams.ElementAtOrDefault(0).GUID)
            If TypeOf nextStreamLabel Is EnvironmentConnector Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Same test as IsNextStreamConnectedToEnvironment, applied to the preceding streams from
        ''' FindPreviousStreams.
        ''' </summary>
        Private Function IsPreviousStreamConnectedToEnvironment(currentStream As Model.Stream, network As ADesignNetwork) As Boolean
            If currentStream Is Nothing Then Return False
            If network Is Nothing Then Return False
            Dim nextStreams As IEnumerable(Of Model.Stream) = network.FindPreviousStreams(currentStream)
            If nextStreams.Count <> 1 Then Return False
            Dim nextStreamLabel As IStreamLabelConnector = network.FindStreamLabelConnectorByStream(nextStreams.ElementAtOrDefault(0).GUID)
            If TypeOf nextStreamLabel Is EnvironmentConnector Then Return True
            Return False
        End Function

        ''' <summary>
        ''' The conversion runs one way only; nothing is converted back.
        ''' </summary>
        Public Function ConvertBack(value As Object, targetTypes() As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
            Return Nothing
        End Function

    End Class

End Namespace
