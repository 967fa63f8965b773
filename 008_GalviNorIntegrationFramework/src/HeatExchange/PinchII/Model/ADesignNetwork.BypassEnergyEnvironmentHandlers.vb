' Rewires the design network's streams and connectors whenever a bypass, an energy gain or loss
' item, or an environment item is added or removed, and keeps the optional grid diagram model in
' step. Adding a bypass splits each neighbouring stream that reaches a unit into two pieces joined
' by a new stream connector, then notifies the network balancing tool about split ratios; removing
' a bypass merges such pieces back together. Adding energy or an environment to a stream cuts it
' into before, middle and after pieces joined by two new connectors, puts the new item in place of
' the stream's exchanger connector and registers an unknowns calculator; removal reverses these
' steps and attaches a fresh exchanger connector. HandleBypassAdded skips its work while
' _IsUpdatingBranches is set, and HandleBypassRemoved returns while _IsRemovingBranches is set;
' the other handlers set these flags around their own edits.
#Region " Imports "
Imports System.ComponentModel
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util.Collections
#End Region

Namespace HeatExchange.PinchII.Model
    Partial Public MustInherit Class ADesignNetwork
        Inherits ANetwork

#Region " Constants "
#End Region

#Region " Members "

#Region " Let go dependencies "
        ' This member is to be removed once the code smell "Let Go Dependencies" is corrected 
#End Region

#Region " Network Balancing Tool "
#End Region

#End Region


#Region " From BaseNetwork "

        ''' <summary>
        ''' Expects the bypass to carry From and To connector GUIDs already present in NetworkItems;
        ''' streamGroup's GUID is stamped on every stream connector created here, so it must be
        ''' non-null whenever a neighbour is split.
        ''' </summary>
        Private Sub HandleBypassAdded(ByVal newBypass As Stream, ByVal streamGroup As StreamGroup)
            If newBypass Is Nothing Then
                Throw New ArgumentNullException("newBypass parameter is null")
            End If


            ' Only bypass streams are rewired; trunks and branches that arrive through the same
            ' path return here untouched.
            If newBypass.TrunkBranchOrBypass <> TrunkBranchOrBypass.Bypass Then
                Return
            End If

            'In this region, we will add connectors that will provide links between branches and trunks. Branches will be trunk branches
            If Not _IsUpdatingBranches Then
                _IsUpdatingBranches = True 'This variable is to prevent the HandleNetworkItemsCollectionChanged method to be calling recursively since the lines bellow are adding stream and triggering the method that we are currently in

                'first, look for truncks that enters or leaves the bypass, then add branches or connectors to turn these trunks into branches

                Dim connectedStreams As List(Of Stream) = Nothing
                ' otherStream is shared by the four neighbour checks below, and each search loop
                ' reassigns it when it finds a stream other than the bypass.
                Dim otherStreams As List(Of Stream) = Nothing
                Dim otherStream As Stream = Nothing


                'check if there is a stream connected to the From Connector of the BypassBranch
                otherStreams = FindStreamsByFromConnector(newBypass.From)

                ' Two streams leaving the bypass's From connector means the bypass plus one other
                ' outgoing stream; with any other count this side is left unchanged.
                If otherStreams.Count = 2 Then
                    'that means a trunk leaves from the BypassBranch From port
                    For Each stream As Stream In otherStreams
                        ' Comparing GUIDs skips the bypass itself, so otherStream becomes the
                        ' first outgoing neighbour in list order.
                        If stream.GUID = newBypass.GUID Then
                            Continue For
                        Else
                            otherStream = stream
                            Exit For
                        End If
                    Next

                    ' Only a neighbour for which IsStreamConnectedToIUnit returns true is split;
                    ' any other neighbour keeps its current wiring.
                    If IsStreamConnectedToIUnit(otherStream) Then
                        ' The copy constructor gives the branch the neighbour's properties, and
                        ' the fresh GUID lets it sit in NetworkItems beside the original.
                        Dim newBranch As Stream = New Stream(otherStream) With {.TrunkBranchOrBypass = TrunkBranchOrBypass.Branch, .GUID = Guid.NewGuid()}
                        Dim newStreamConnector As StreamConnector = New StreamConnector With {.StreamGroupId = streamGroup.GUID}

                        ' The connector is added before newBranch, so the stream that points at it
                        ' arrives after the connector is already in the network.
                        AddOrUpdateNetworkItem(newStreamConnector)

                        ' Example: neighbour N running A→B, where A is the bypass From connector,
                        ' becomes newBranch A→C plus N C→B, with C the new connector; N keeps its
                        ' GUID so its diagram link can be looked up below.
                        newBranch.From = otherStream.From
                        otherStream.From = newStreamConnector.GUID
                        newBranch.To = newStreamConnector.GUID

                        AddOrUpdateNetworkItem(newBranch)

                        ' The diagram model is optional; when present, the neighbour's link is
                        ' moved to start at the new connector, and its label node is re-added and
                        ' set again as the link's label.
                        If _GridDiagramModel IsNot Nothing Then
                            Dim link As StreamLink = CType(_GridDiagramModel.FindLinkByKey(otherStream.GUID), StreamLink)
                            ' The cast result is used directly, so the neighbour is expected to
                            ' already have a link in the diagram.
                            Dim labelNode As Node = _GridDiagramModel.FindNodeByKey(link.LabelNode)
                            _GridDiagramModel.SetLinkFromPort(link, otherStream.From, "")
                            _GridDiagramModel.AddOrUpdateNode(labelNode)
                            _GridDiagramModel.SetLinkLabelKey(link, labelNode.Key)
                        End If
                    End If
                End If


                'check if there is a stream connected to the To connector of the Bypass
                connectedStreams = FindStreamsByToConnector(newBypass.From)
                ' The incoming side is handled only when exactly one stream ends at the looked-up
                ' connector.
                If connectedStreams.Count = 1 Then
                    For Each stream As Stream In connectedStreams
                        If stream.GUID = newBypass.GUID Then
                            Continue For
                        Else
                            otherStream = stream
                            Exit For
                        End If
                    Next

                    ' This mirrors the outgoing case: the neighbour now ends at the new connector,
                    ' and newBranch runs from that connector to the neighbour's old end point.
                    If IsStreamConnectedToIUnit(otherStream) Then
                        Dim newBranch As Stream = New Stream(otherStream) With {.TrunkBranchOrBypass = TrunkBranchOrBypass.Branch, .GUID = Guid.NewGuid()}
                        Dim newStreamConnector As StreamConnector = New StreamConnector With {.StreamGroupId = streamGroup.GUID}

                        AddOrUpdateNetworkItem(newStreamConnector)

                        ' newBranch must copy the old To before it is overwritten; swapping these
                        ' lines would give newBranch the new connector as both of its ends.
                        newBranch.To = otherStream.To
                        connectedStreams.Item(0).To = newStreamConnector.GUID
                        newBranch.From = newStreamConnector.GUID
                        AddOrUpdateNetworkItem(newBranch)

                        If _GridDiagramModel IsNot Nothing Then
                            Dim link As StreamLink = CType(_GridDiagramModel.FindLinkByKey(connectedStreams(0).GUID), StreamLink)
                            Dim labelNode As Node = _GridDiagramModel.FindNodeByKey(link.LabelNode)
                            _GridDiagramModel.SetLinkToPort(link, otherStream.To, "")
                            _GridDiagramModel.AddOrUpdateNode(labelNode)
                            _GridDiagramModel.SetLinkLabelKey(link, labelNode.Key)
                        End If
                    End If
                End If

                '   Next we will verify the later integer of the From connector of the bypass
                otherStreams = FindStreamsByFromConnector(newBypass.To)
                ' Exactly one stream leaving the bypass's To connector is taken as a stream
                ' leaving the bypass end, and it is split the same way as on the From side.
                If otherStreams.Count = 1 Then

                    'that mean that a trunk leaves the bypass To connector
                    otherStream = otherStreams(0)

                    If IsStreamConnectedToIUnit(otherStream) Then

                        Dim newBranch As Stream = New Stream(otherStream) With {.TrunkBranchOrBypass = TrunkBranchOrBypass.Branch, .GUID = Guid.NewGuid()}
                        Dim newStreamConnector As StreamConnector = New StreamConnector With {.StreamGroupId = streamGroup.GUID}

                        AddOrUpdateNetworkItem(newStreamConnector)

                        ' The same ordering rule holds: the old From is copied into newBranch
                        ' before the neighbour is pointed at the new connector.
                        newBranch.From = otherStream.From
                        otherStream.From = newStreamConnector.GUID
                        newBranch.To = newStreamConnector.GUID
                        AddOrUpdateNetworkItem(newBranch)

                        If _GridDiagramModel IsNot Nothing Then
                            Dim link As StreamLink = CType(_GridDiagramModel.FindLinkByKey(otherStream.GUID), StreamLink)
                            Dim labelNode As Node = _GridDiagramModel.FindNodeByKey(link.LabelNode)
                            _GridDiagramModel.SetLinkFromPort(link, otherStream.From, "")
                            _GridDiagramModel.AddOrUpdateNode(labelNode)
                            _GridDiagramModel.SetLinkLabelKey(link, labelNode.Key)
                        End If
                    End If

                ElseIf otherStreams.Count > 1 Then
                    'Check if the previous object is a splitting point.  If it is the case, then add a StreamConnetor in the bypass and a branch.
                    If IsSplittingPoint(newBypass.To) AndAlso FindStreamsByToConnector(newBypass.To).Count = 2 Then

                        ' Of the two streams that end at the bypass To connector, s1 becomes
                        ' whichever one is not the bypass.
                        Dim s1 As Stream = Nothing
                        Dim toStreams As List(Of Stream) = FindStreamsByToConnector(newBypass.To)

                        ' This repeats the count test from the enclosing condition on a fresh
                        ' lookup, so s1 stays Nothing only if that second lookup returns a
                        ' different count.
                        If toStreams.Count = 2 Then
                            If toStreams(0).GUID = newBypass.GUID Then
                                s1 = toStreams(1)
                            Else
                                s1 = toStreams(0)
                            End If
                        End If

                        ' The merge point moves upstream: a new connector C is placed before the
                        ' old node M, both the bypass and s1 are pointed at C, and the new branch
                        ' s2 carries flow from C to M.
                        Dim newStreamConnector As New StreamConnector With {.StreamGroupId = streamGroup.GUID}
                        Dim s2 As New Stream(s1) With {.TrunkBranchOrBypass = TrunkBranchOrBypass.Branch, .GUID = Guid.NewGuid()}

                        AddOrUpdateNetworkItem(newStreamConnector)
                        ' s2 reads the bypass's current To, which is overwritten just below, so
                        ' this assignment has to come first.
                        s2.To = newBypass.To

                        s2.From = newStreamConnector.GUID
                        newBypass.To = newStreamConnector.GUID
                        s1.To = newStreamConnector.GUID

                        AddOrUpdateNetworkItem(s2)

                        ' Only s1's link is moved here, to end at the new connector.
                        If _GridDiagramModel IsNot Nothing Then
                            Dim link As StreamLink = CType(_GridDiagramModel.FindLinkByKey(s1.GUID), StreamLink)
                            Dim labelNode As Node = _GridDiagramModel.FindNodeByKey(link.LabelNode)
                            _GridDiagramModel.SetLinkToPort(link, s1.To, "")
                            _GridDiagramModel.SetLinkLabelKey(link, labelNode.Key)
                        End If
                    End If

                End If
                '---------------------------
                '   First, we will verify later integer of the To connector of the bypass
                connectedStreams = FindStreamsByToConnector(newBypass.To)
                ' This lookup uses the bypass's current To, which the splitting-point block above
                ' may already have moved to its new connector; two streams ending there means the
                ' bypass and one incoming neighbour.
                If connectedStreams.Count = 2 Then

                    'that means that a trunk aims at the To con
                    For Each stream As Stream In connectedStreams
                        If stream.GUID = newBypass.GUID Then
                            Continue For
                        Else
                            otherStream = stream
                            Exit For
                        End If
                    Next
                    If IsStreamConnectedToIUnit(otherStream) Then
                        Dim newBranch As Stream = New Stream(otherStream) With {.TrunkBranchOrBypass = TrunkBranchOrBypass.Branch, .GUID = Guid.NewGuid()}
                        Dim newStreamConnector As StreamConnector = New StreamConnector With {.StreamGroupId = streamGroup.GUID}

                        AddOrUpdateNetworkItem(newStreamConnector)

                        ' The same ordering rule holds: newBranch takes the old To before the
                        ' neighbour is redirected to the new connector.
                        newBranch.To = otherStream.To
                        otherStream.To = newStreamConnector.GUID
                        newBranch.From = newStreamConnector.GUID

                        AddOrUpdateNetworkItem(newBranch)
                        If _GridDiagramModel IsNot Nothing Then
                            Dim link As StreamLink = CType(_GridDiagramModel.FindLinkByKey(otherStream.GUID), StreamLink)
                            Dim labelNode As Node = _GridDiagramModel.FindNodeByKey(link.LabelNode)
                            _GridDiagramModel.SetLinkToPort(link, otherStream.To, "")
                            _GridDiagramModel.AddOrUpdateNode(labelNode)
                            _GridDiagramModel.SetLinkLabelKey(link, labelNode.Key)
                        End If
                    End If
                End If

                'update split ratios 
                For Each stream As Stream In FindStreamsByFromConnector(newBypass.From)
                    ' Only the first sibling that leaves the bypass's From connector is reported,
                    ' as a Reset notification naming RelativeSplitRatio sent to the balancing
                    ' tool.
                    If stream.GUID = newBypass.GUID Then
                        Continue For
                    Else
                        Me.NetworkBalancingTool.OnNetworkItemsCollectionChanged(Me, New CustomNotifyCollectionChangedEventArgs(Specialized.NotifyCollectionChangedAction.Reset, stream, "RelativeSplitRatio"))
                        Exit For
                    End If

                Next

                _IsUpdatingBranches = False 'This variable is to prevent the HandleNetworkItemsCollectionChanged method to be calling recursively
            End If
        End Sub

        ''' <summary>
        ''' Undoes the connector insertion for each end of a removed bypass; it returns without
        ''' changes on a null stream, a non-bypass stream, or while _IsRemovingBranches is set.
        ''' </summary>
        Private Sub HandleBypassRemoved(ByVal bypass As Stream)
            If bypass Is Nothing OrElse _IsRemovingBranches Then
                Return
            End If

            If bypass.TrunkBranchOrBypass <> TrunkBranchOrBypass.Bypass Then
                Return
            End If


            Dim connectedStreamsFrom As List(Of Stream) = Nothing

            Dim connectedStreamsAfter As List(Of Stream) = Nothing


            'Check the From connector of the bypass and remove it and the branch after if streams are trunk
            connectedStreamsFrom = FindStreamsByToConnector(bypass.From)
            ' A connector is collapsed only when exactly one stream ends at it and exactly one
            ' stream leaves it.
            connectedStreamsAfter = FindStreamsByFromConnector(bypass.From)
            If connectedStreamsFrom.Count = 1 And connectedStreamsAfter.Count = 1 Then 'That mean that only two streams should be connected to the From connector of the bypass to be remove

                ' Set so that the removals below, which change NetworkItems, do not run this
                ' handler again.
                _IsRemovingBranches = True

                ' Removes the connector by its key; the streams that referenced it are fixed up
                ' next.
                Me.NetworkItems.Remove(bypass.From)

                'check if the next object is also a branch connector.  if it is the case, remove it
                If connectedStreamsAfter(0).TrunkBranchOrBypass = TrunkBranchOrBypass.Branch Then
                    ' The outgoing stream is deleted only when it is a branch, but in both cases
                    ' the incoming stream is next extended to that stream's end point.
                    Me.NetworkItems.Remove(connectedStreamsAfter(0).GUID)
                End If

                ' Example: incoming X→C and outgoing branch C→Y, with C the bypass From connector,
                ' leave only X→Y.
                connectedStreamsFrom(0).To = connectedStreamsAfter(0).To

                UpdateStreamInGridDiagramModel(connectedStreamsFrom(0))

                _IsRemovingBranches = False

            End If


            'Check the To connector of the bypass and remove it and the branch after if streams are trunk
            connectedStreamsFrom = FindStreamsByToConnector(bypass.To)
            connectedStreamsAfter = FindStreamsByFromConnector(bypass.To)
            ' The same test and merge as above are applied to the bypass's To connector.
            If connectedStreamsFrom.Count = 1 And connectedStreamsAfter.Count = 1 Then 'That mean that only two streams should be connected to the To connector of the bypass to be remove

                _IsRemovingBranches = True

                Me.NetworkItems.Remove(bypass.To)

                'check if the next object is also a branch connector.  if it is the case, remove it
                If connectedStreamsAfter(0).TrunkBranchOrBypass = TrunkBranchOrBypass.Branch Then
                    Me.NetworkItems.Remove(connectedStreamsAfter(0).GUID)
                End If

                connectedStreamsFrom(0).To = connectedStreamsAfter(0).To
                UpdateStreamInGridDiagramModel(connectedStreamsFrom(0))
                _IsRemovingBranches = False

            End If
        End Sub

        ''' <summary>
        ''' Reports every change to the cooler and heater installation constraints collection,
        ''' whatever its action, as one property-changed notification.
        ''' </summary>
        Private Sub HandleCoolerHeaterInstallationConstraintsCollectionChanged(ByVal sender As Object, ByVal e As Specialized.NotifyCollectionChangedEventArgs)
            NotifyPropertyChanged(PROPERTY_COOLERHEATER_INSTALLATION_CONSTRAINTS)
        End Sub

        ''' <summary>
        ''' Passes the economics tool's property name through unchanged, so listeners on the network
        ''' receive those changes under the same name.
        ''' </summary>
        Private Sub HandleEconomicsToolPropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
            NotifyPropertyChanged(e.PropertyName)
        End Sub

        ''' <summary>
        ''' Null throws; an unknown stream, or one with an environment before it, returns early; a
        ''' stream whose exchanger connector has an exchanger attached causes the new energy item to
        ''' be removed from the network.
        ''' </summary>
        Private Sub HandleEnergyAdded(ByVal newEnergy As EnergyConnector)
            If newEnergy Is Nothing Then
                Throw New ArgumentNullException("newEnergy parameter is null")
            End If

            ' An empty name gets a default: loss connectors use the energy loss resource string,
            ' and every other connector uses the gain string.
            If newEnergy.Name = "" Then
                If TypeOf (newEnergy) Is EnergyLossConnector Then
                    newEnergy.Name = GetNetworkItemDefaultName(ResourcesUtil.GetString(STR_ENERGY_LOSS))
                Else
                    newEnergy.Name = GetNetworkItemDefaultName(ResourcesUtil.GetString(STR_ENERGY_GAIN))
                End If
            End If

            Dim stream As Stream = Nothing

            ' When the id is not found, stream stays Nothing and the method ends with the energy
            ' item still in the network.
            Me.NetworkItems.TryGetValue(newEnergy.StreamId, stream)

            If stream Is Nothing Then
                Return
            End If

            'Verify that there is not already energy in the stream
            If ContainsEnvironmentBefore(stream) Then
                Return
            End If

            Dim exchangerConnector As ExchangerConnector = Nothing

            ' Linear scan for the exchanger connector whose StreamId is this stream; resetting the
            ' variable at the end of each pass leaves it Nothing when no connector matches.
            For Each guid As Guid In Me.NetworkItems.Keys
                exchangerConnector = TryCast(Me.NetworkItems.Item(guid), ExchangerConnector)
                If exchangerConnector Is Nothing Then
                    Continue For
                End If

                If exchangerConnector.StreamId = stream.GUID Then
                    Exit For
                End If

                exchangerConnector = Nothing
            Next

            If exchangerConnector Is Nothing Then

            ElseIf Not FindExchangerByExchangerConnector(exchangerConnector.GUID) Is Nothing Then 'Check if there is already an exchanger on the stream
                'if there is already a heat exchanger, the environment is not possible
                Me.NetworkItems.Remove(newEnergy.GUID)
            Else
                Dim streamBefore As Stream = Nothing
                Dim streamAfter As Stream = Nothing
                Dim eNewEnergy1 As StreamConnector = Nothing
                Dim eNewEnergy2 As StreamConnector = Nothing

                ' The stream's kind and both split ratios are captured before the edits and
                ' written back to all three pieces after the pieces are added.
                Dim trunkBranchOrBypassStream As TrunkBranchOrBypass = stream.TrunkBranchOrBypass
                Dim relativeSplitRatioStream As Decimal = stream.RelativeSplitRatio
                Dim absoluteSplitRatiorStream As Decimal = stream.AbsoluteSplitRatio

                ' Example: stream S running A→B becomes before A→E1, S E1→E2 and after E2→B; S
                ' keeps its GUID so its exchanger connector and diagram link can still be found by
                ' it.
                streamBefore = CType(stream.Clone(), Stream)
                streamBefore.GUID = Guid.NewGuid()

                streamAfter = CType(stream.Clone(), Stream)
                streamAfter.GUID = Guid.NewGuid()

                eNewEnergy1 = New StreamConnector
                eNewEnergy2 = New StreamConnector

                streamBefore.From = stream.From
                streamAfter.To = stream.To

                streamBefore.To = eNewEnergy1.GUID
                streamAfter.From = eNewEnergy2.GUID

                stream.From = eNewEnergy1.GUID
                stream.To = eNewEnergy2.GUID

                ' The connectors go in first, then the rewired S is updated, then the two pieces
                ' are added with _IsUpdatingBranches set, so HandleBypassAdded skips them if it
                ' runs.
                Me.NetworkItems.Add(eNewEnergy1, eNewEnergy2)
                AddOrUpdateNetworkItem(stream)

                _IsUpdatingBranches = True
                Me.NetworkItems.Add(streamBefore, streamAfter)
                _IsUpdatingBranches = False

                ' Temperatures at each cut are cleared: the before piece's final, the after
                ' piece's initial, and both ends of the middle stream.
                streamBefore.FinalTemperature = Units.Temperature.Null()
                streamAfter.InitialTemperature = Units.Temperature.Null()

                stream.InitialTemperature = Units.Temperature.Null()
                stream.FinalTemperature = Units.Temperature.Null()


                stream.TrunkBranchOrBypass = trunkBranchOrBypassStream
                streamBefore.TrunkBranchOrBypass = trunkBranchOrBypassStream
                streamAfter.TrunkBranchOrBypass = trunkBranchOrBypassStream

                stream.RelativeSplitRatio = relativeSplitRatioStream
                streamBefore.RelativeSplitRatio = relativeSplitRatioStream
                streamAfter.RelativeSplitRatio = relativeSplitRatioStream

                stream.AbsoluteSplitRatio = absoluteSplitRatiorStream
                streamBefore.AbsoluteSplitRatio = absoluteSplitRatiorStream
                streamAfter.AbsoluteSplitRatio = absoluteSplitRatiorStream


                ' The diagram node type follows the energy subclass; any connector that is not a
                ' loss connector is cast to EnergyGainConnector.
                If _GridDiagramModel IsNot Nothing Then
                    If TypeOf newEnergy Is EnergyLossConnector Then
                        _GridDiagramModel.AddOrUpdateNode(New EnergyLossNode(CType(newEnergy, EnergyLossConnector)))
                    Else
                        _GridDiagramModel.AddOrUpdateNode(New EnergyGainNode(CType(newEnergy, EnergyGainConnector)))
                    End If
                End If

                ' The calculator is keyed by the energy item's GUID, which is how
                ' HandleEnergyRemoved finds it to remove it.
                Dim newEnergyCalculator As EnergyEditorCalculator = New EnergyEditorCalculator(Me, newEnergy.GUID)
                Me.UnknownsCalculators.Add(newEnergyCalculator)


                ' The stream's exchanger connector is removed now that the energy item replaces it
                ' as the link label; only the first match is removed.
                For Each guid As Guid In Me.NetworkItems.Keys
                    Dim toRemove As ExchangerConnector = TryCast(Me.NetworkItems.Item(guid), ExchangerConnector)
                    If toRemove Is Nothing Then
                        Continue For
                    End If

                    If toRemove.StreamId = stream.GUID Then
                        Me.NetworkItems.Remove(toRemove.GUID)
                        Exit For
                    End If
                Next

                If _GridDiagramModel IsNot Nothing Then
                    ' The middle stream's existing link, found by its unchanged GUID, is
                    ' relabelled with the energy item.
                    Dim streamLink As GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.StreamLink = CType(_GridDiagramModel.FindLinkByKey(stream.GUID), GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.StreamLink)
                    streamLink.LabelNode = newEnergy.GUID
                    _GridDiagramModel.AddOrUpdateLink(streamLink)
                    _GridDiagramModel.SetLinkLabelKey(streamLink, newEnergy.GUID)
                End If

            End If
        End Sub

        ''' <summary>
        ''' Reverses HandleEnergyAdded by merging the middle stream with the first previous and
        ''' first next pieces; it returns early on null, an unknown stream, or a missing neighbour
        ''' on either side.
        ''' </summary>
        Private Sub HandleEnergyRemoved(ByVal energy As EnergyConnector)
            If energy Is Nothing Then
                Return
            End If

            Dim stream As Stream = Nothing

            Me.NetworkItems.TryGetValue(energy.StreamId, stream)

            If stream Is Nothing Then
                Return
            End If

            Dim previousStreams As IEnumerable(Of Stream) = FindPreviousStreams(stream)
            Dim nextStreams As IEnumerable(Of Stream) = FindNextStreams(stream)

            If previousStreams Is Nothing OrElse previousStreams.Count = 0 Then Return
            If nextStreams Is Nothing OrElse nextStreams.Count = 0 Then Return

            ' The merged stream takes the previous piece's initial temperature and the next
            ' piece's final temperature, restoring its full span.
            stream.InitialTemperature = CType(previousStreams.ElementAtOrDefault(0).InitialTemperature.Clone, Units.Temperature)
            stream.FinalTemperature = CType(nextStreams.ElementAtOrDefault(0).FinalTemperature.Clone, Units.Temperature)

            ' Example: before A→E1, S E1→E2 and after E2→B give S A→B, after which E1, E2 and both
            ' outer pieces are removed by key.
            stream.From = previousStreams.ElementAtOrDefault(0).From
            stream.To = nextStreams.ElementAtOrDefault(0).To

            Me.NetworkItems.Remove(previousStreams.ElementAtOrDefault(0).To)
            Me.NetworkItems.Remove(nextStreams.ElementAtOrDefault(0).From)

            Me.NetworkItems.Remove(previousStreams.ElementAtOrDefault(0).GUID)
            Me.NetworkItems.Remove(nextStreams.ElementAtOrDefault(0).GUID)

            ' A new exchanger connector restores the state that existed before the energy item
            ' replaced it.
            Dim exchangerConnector As ExchangerConnector = New ExchangerConnector(stream.GUID)
            Me.NetworkItems.Add(exchangerConnector)

            Dim streamLink = New StreamLink(stream)
            streamLink.LabelNode = exchangerConnector.GUID

            ' The rebuilt link is labelled with the new exchanger connector.
            If _GridDiagramModel IsNot Nothing Then
                _GridDiagramModel.AddOrUpdateLink(streamLink)
                _GridDiagramModel.SetLinkLabelKey(streamLink, exchangerConnector.GUID)
            End If

            ' The calculator is found by the energy item's GUID, which is the key
            ' HandleEnergyAdded gave it.
            Me.UnknownsCalculators.Remove(FindUnknownsCalculatorByIUnitId(energy.GUID))
        End Sub

        ''' <summary>
        ''' Follows HandleEnergyAdded with these differences: there is no environment-before check,
        ''' a stream without an exchanger connector returns, the outer pieces keep temperatures, and
        ''' the new calculator runs at once.
        ''' </summary>
        Private Sub HandleEnvironmentAdded(ByVal newEnvironment As EnvironmentConnector)
            If newEnvironment Is Nothing Then
                Throw New ArgumentNullException("newEnvironment parameter is null")
            End If

            If newEnvironment.Name = "" Then
                newEnvironment.Name = GetNetworkItemDefaultName(ResourcesUtil.GetString(STR_ENVIRONMENT))
            End If

            Dim stream As Stream = Nothing
            Me.NetworkItems.TryGetValue(newEnvironment.StreamId, stream)
            If stream Is Nothing Then Return

            Dim exchangerConnector As ExchangerConnector = Nothing
            For Each guid As Guid In Me.NetworkItems.Keys
                exchangerConnector = TryCast(Me.NetworkItems.Item(guid), ExchangerConnector)
                If exchangerConnector Is Nothing Then Continue For

                If exchangerConnector.StreamId = stream.GUID Then Exit For

                exchangerConnector = Nothing
            Next
            If exchangerConnector Is Nothing Then
                Return
            ElseIf Not FindExchangerByExchangerConnector(exchangerConnector.GUID) Is Nothing Then 'Check if there is already an exchanger on the stream
                'if there is already a heat exchanger, the environment is not possible
                Me.NetworkItems.Remove(newEnvironment.GUID)
            Else  'split in two a splitted stream and add an environment exchanger between then
                Dim streamBefore As Stream = Nothing
                Dim streamAfter As Stream = Nothing
                Dim eNewStreamConnectorBefore As StreamConnector = Nothing
                Dim eNewStreamConnectorAfter As StreamConnector = Nothing

                Dim trunkBranchOrBypassStream As TrunkBranchOrBypass = stream.TrunkBranchOrBypass
                Dim relativeSplitRatioStream As Decimal = stream.RelativeSplitRatio

                streamBefore = CType(stream.Clone, Stream)
                streamBefore.GUID = Guid.NewGuid()

                streamAfter = CType(stream.Clone, Stream)
                streamAfter.GUID = Guid.NewGuid()

                ' The before piece ends at the stream's initial temperature and the after piece
                ' starts at its final temperature, rather than being cleared as in the energy
                ' case.
                streamBefore.FinalTemperature = CType(stream.InitialTemperature.Clone, Units.Temperature)
                streamAfter.InitialTemperature = CType(stream.FinalTemperature.Clone, Units.Temperature)

                'With the addition of the environmnent, just before the exchanger the thermal agent is returned to T0
                stream.UnknownCalculator.Unknowns.Clear()
                ' The stream's unknowns are cleared and recalculated before it is rewired between
                ' the new connectors.
                stream.UnknownCalculator.CalculateUnknowns()

                eNewStreamConnectorBefore = New StreamConnector
                eNewStreamConnectorAfter = New StreamConnector

                streamBefore.From = stream.From
                streamAfter.To = stream.To
                streamBefore.To = eNewStreamConnectorBefore.GUID
                streamAfter.From = eNewStreamConnectorAfter.GUID

                stream.From = eNewStreamConnectorBefore.GUID
                stream.To = eNewStreamConnectorAfter.GUID

                Me.NetworkItems.Add(eNewStreamConnectorBefore, eNewStreamConnectorAfter)
                AddOrUpdateNetworkItem(stream)

                ' As in the energy case, _IsUpdatingBranches is set while the two outer pieces are
                ' added.
                _IsUpdatingBranches = True
                Me.NetworkItems.Add(streamBefore, streamAfter)
                _IsUpdatingBranches = False

                ' Only the kind and the relative split ratio are written back here; the absolute
                ' split ratio is not captured.
                stream.TrunkBranchOrBypass = trunkBranchOrBypassStream
                streamBefore.TrunkBranchOrBypass = trunkBranchOrBypassStream
                streamAfter.TrunkBranchOrBypass = trunkBranchOrBypassStream

                stream.RelativeSplitRatio = relativeSplitRatioStream
                streamBefore.RelativeSplitRatio = relativeSplitRatioStream
                streamAfter.RelativeSplitRatio = relativeSplitRatioStream


                If _GridDiagramModel IsNot Nothing Then _GridDiagramModel.AddOrUpdateNode(New EnvironmentNode(newEnvironment))

                Dim newEnvironmentCalculator As EnvironmentCalculator = New EnvironmentCalculator(Me, newEnvironment.GUID)

                Me.UnknownsCalculators.Add(newEnvironmentCalculator)

                ' Unlike the energy calculator, this one computes its unknowns right after it is
                ' registered.
                newEnvironmentCalculator.CalculateUnknowns()

                ' Detaches the stream's exchanger connector; the environment item takes its place
                ' as the label.
                For Each guid As Guid In Me.NetworkItems.Keys
                    Dim toRemove As ExchangerConnector = TryCast(Me.NetworkItems.Item(guid), ExchangerConnector)
                    If toRemove Is Nothing Then
                        Continue For
                    End If

                    If toRemove.StreamId = stream.GUID Then
                        Me.NetworkItems.Remove(toRemove.GUID)
                        Exit For
                    End If
                Next

                If _GridDiagramModel IsNot Nothing Then
                    Dim streamLink As GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.StreamLink = CType(_GridDiagramModel.FindLinkByKey(stream.GUID), GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.StreamLink)
                    streamLink.LabelNode = newEnvironment.GUID
                    _GridDiagramModel.AddOrUpdateLink(streamLink)
                    _GridDiagramModel.SetLinkLabelKey(streamLink, newEnvironment.GUID)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Mirrors HandleEnergyRemoved for environments: it merges the pieces, restores an
        ''' exchanger connector and drops the environment's calculator.
        ''' </summary>
        Private Sub HandleEnvironmentRemoved(ByVal environment As EnvironmentConnector)

            If environment Is Nothing Then
                Return
            End If

            Dim stream As Stream = Nothing

            Me.NetworkItems.TryGetValue(environment.StreamId, stream)

            If stream Is Nothing Then
                Return
            End If

            Dim previousStreams As IEnumerable(Of Stream) = FindPreviousStreams(stream)
            Dim nextStreams As IEnumerable(Of Stream) = FindNextStreams(stream)

            If previousStreams Is Nothing OrElse previousStreams.Count = 0 Then Return
            If nextStreams Is Nothing OrElse nextStreams.Count = 0 Then Return

            stream.InitialTemperature = CType(previousStreams.ElementAtOrDefault(0).InitialTemperature.Clone, Units.Temperature)
            stream.FinalTemperature = CType(nextStreams.ElementAtOrDefault(0).FinalTemperature.Clone, Units.Temperature)

            stream.From = previousStreams.ElementAtOrDefault(0).From
            stream.To = nextStreams.ElementAtOrDefault(0).To

            Me.NetworkItems.Remove(previousStreams.ElementAtOrDefault(0).To)
            Me.NetworkItems.Remove(nextStreams.ElementAtOrDefault(0).From)
            Me.NetworkItems.Remove(previousStreams.ElementAtOrDefault(0).GUID)
            Me.NetworkItems.Remove(nextStreams.ElementAtOrDefault(0).GUID)

            Dim exchangerConnector As ExchangerConnector = New ExchangerConnector(stream.GUID)
            Me.NetworkItems.Add(exchangerConnector)

            If _GridDiagramModel IsNot Nothing Then
                ' Here the link is built only when a diagram model exists.
                Dim streamLink = New StreamLink(stream)
                streamLink.LabelNode = exchangerConnector.GUID
                _GridDiagramModel.AddOrUpdateLink(streamLink)
                _GridDiagramModel.SetLinkLabelKey(streamLink, exchangerConnector.GUID)
            End If

            ' The calculator is looked up by the environment's GUID, the key
            ' HandleEnvironmentAdded gave it.
            Me.UnknownsCalculators.Remove(FindUnknownsCalculatorByIUnitId(environment.GUID))
        End Sub

#End Region

    End Class
End Namespace
