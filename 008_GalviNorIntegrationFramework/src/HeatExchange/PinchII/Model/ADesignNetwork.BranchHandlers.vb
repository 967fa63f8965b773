' Keeps a heat-exchange stream network consistent when a branch stream is added or removed, by
' inserting or deleting stream segments and connectors around it. HandleBranchAdded acts only on
' streams marked Branch and runs in stages. It re-anchors a branch drawn between successive
' points, gives the branch start and end segments or new connectors, and places it in sequence on
' a shared path or nested loop. It then relabels the streams at its split and merge connectors and
' finally notifies NetworkBalancingTool. HandleBranchRemoved gathers the branch with its
' same-branch neighbours and removes them. Where one parallel stream is left at the split and one
' at the merge, it joins them to the streams outside and restores the Trunk marking. Structural
' changes go through AddOrUpdateNetworkItem or NetworkItems.Remove, and _GridDiagramModel is
' updated alongside only when it is set.
Imports GalviNor.Integration.Framework.Util
Imports GalviNor.Integration.Framework.Util.Collections
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam
Imports System.Collections.Specialized
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model.ExchangerNetwork
Imports GalviNor.Units

Namespace HeatExchange.PinchII.Model

    Partial Public MustInherit Class ADesignNetwork
        Inherits ANetwork

#Region "Fields"
#End Region

#Region "Properties"


#End Region

#Region "Methods"
        ''' <summary>
        ''' Streams not marked Branch are ignored. A call made while _IsUpdatingBranches is set
        ''' returns at once, so the rewiring below is not started again from inside itself.
        ''' </summary>
        Private Sub HandleBranchAdded(newBranch As Stream, streamGroup As StreamGroup)
            If newBranch Is Nothing Then Throw New ArgumentNullException("newStream parameter is null")
            If newBranch.TrunkBranchOrBypass <> Model.TrunkBranchOrBypass.Branch Then Return
            If _IsUpdatingBranches Then Return
            ' The flag is set before the Try and cleared in the Finally, so an exception part-way
            ' through does not leave later branch additions permanently ignored.
            _IsUpdatingBranches = True
            Try
            ' A branch drawn between successive points is made parallel to linkedStream, the first
            ' other stream leaving its From connector. Splitter and mixer segments give the pair
            ' connectors of their own.
            If AreSuccesssivePoints(newBranch.From, newBranch.To) Then
                Dim linkedStream As Stream = Nothing
                For Each s As Stream In FindStreamsByFromConnector(newBranch.From)
                    If s.GUID = newBranch.GUID Then Continue For
                    linkedStream = s
                    Exit For
                Next
                If Not linkedStream Is Nothing Then
                    ' Both decisions are made before any rewiring, while newBranch still has its
                    ' original ends.
                    Dim addStreamBefore As Boolean = NeedToAddStreamBefore(newBranch)
                    Dim addStreamAfter As Boolean = NeedToAddStreamAfter(newBranch)
                    Dim splitterStream As Stream = Nothing, splitterOutputConnector As StreamConnector = Nothing
                    If addStreamBefore Then
                        ' The splitter segment is a copy of newBranch with a new GUID and
                        ' linkedStream's marking, so it continues the line linkedStream belonged
                        ' to.
                        splitterStream = New Stream(newBranch) With
                            {
                                .GUID = Guid.NewGuid(),
                                .StreamGroupId = newBranch.StreamGroupId,
                                .TrunkBranchOrBypass = linkedStream.TrunkBranchOrBypass
                            }
                        splitterOutputConnector = New StreamConnector With {.StreamGroupId = newBranch.StreamGroupId}
                        Me.AddOrUpdateNetworkItem(splitterOutputConnector)
                    End If
                    Dim mixerStream As Stream = Nothing, mixerInputConnector As StreamConnector = Nothing
                    If addStreamAfter Then
                        mixerStream = New Stream(newBranch) With
                            {
                                .GUID = Guid.NewGuid(),
                                .StreamGroupId = newBranch.StreamGroupId,
                                .TrunkBranchOrBypass = linkedStream.TrunkBranchOrBypass
                            }
                        mixerInputConnector = New StreamConnector With {.StreamGroupId = newBranch.StreamGroupId}
                        Me.AddOrUpdateNetworkItem(mixerInputConnector)
                    End If
                    ' Chains the old start to the new connector and then to linkedStream. Example:
                    ' linkedStream A->B becomes splitter A->C plus linkedStream C->B.
                    If addStreamBefore Then 'Etablishment of the relationship of splitter
                        splitterStream.From = linkedStream.From
                        splitterStream.To = splitterOutputConnector.GUID
                        linkedStream.From = splitterOutputConnector.GUID
                        Me.AddOrUpdateNetworkItem(splitterStream)
                    End If
                    ' Mirror of the splitter step on the output side. Example: linkedStream C->B
                    ' becomes linkedStream C->M plus mixer M->B.
                    If addStreamAfter Then 'Etablishment of the relationship of mixer
                        mixerStream.From = mixerInputConnector.GUID
                        mixerStream.To = linkedStream.To
                        linkedStream.To = mixerInputConnector.GUID
                        Me.AddOrUpdateNetworkItem(mixerStream)
                    End If
                    ' newBranch now spans exactly linkedStream's current ends. With both segments
                    ' added, both streams run C->M in the example, forming a split at C and a
                    ' merge at M.
                    newBranch.From = linkedStream.From
                    newBranch.To = linkedStream.To
                    UpdateStreamInGridDiagramModel(linkedStream)
                End If
            End If

            ' The neighbours are read only after the step above, because newBranch's ends may have
            ' moved.
            Dim previousStreams As List(Of Stream) = FindPreviousStreams(newBranch)
            Dim nextStream As List(Of Stream) = FindNextStreams(newBranch)

            ' With no stream before the branch, a start segment is created with no From connector,
            ' ending at newBranch.From. It carries the group's MCp and initial temperature, and
            ' the marking of the first other stream leaving that point, or Branch if there is
            ' none.
            If previousStreams.Count = 0 Then
                Dim listOfStreamsWithSameSourcePoint As List(Of Stream) = FindStreamsByFromConnector(newBranch.From)
                Dim branchType As TrunkBranchOrBypass = TrunkBranchOrBypass.Branch
                For Each s As Stream In listOfStreamsWithSameSourcePoint
                    If s.GUID = newBranch.GUID Then Continue For
                    branchType = s.TrunkBranchOrBypass
                    Exit For
                Next
                Dim s1 As New Stream(newBranch) With {
                .GUID = Guid.NewGuid,
                .MCp = streamGroup.MCp.Clone,
                .From = Guid.Empty,
                .To = Guid.Empty,
                .TrunkBranchOrBypass = branchType}
                Dim s2 As Stream = s1
                s2.To = newBranch.From
                s2.InitialTemperature = streamGroup.InitialTemperature.Clone
                Me.AddOrUpdateNetworkItem(s2)
            Else
                ' A new connector is put in front of the branch only when several streams arrive
                ' at its start or the single predecessor is attached to an exchanger unit. A
                ' single plain predecessor needs no change.
                If previousStreams.Count > 1 OrElse IsStreamConnectedToIUnit(previousStreams(0)) Then
                    Dim s1 As New Stream(newBranch) With {
                    .GUID = Guid.NewGuid, .StreamGroupId = newBranch.StreamGroupId, .TrunkBranchOrBypass = previousStreams(0).TrunkBranchOrBypass}
                    Dim c1 As New StreamConnector With {.StreamGroupId = newBranch.StreamGroupId}
                    AddOrUpdateNetworkItem(c1)
                    ' s1 runs from the predecessor's end to c1, and every stream that left
                    ' newBranch.From is moved to leave c1. Example: the predecessor ends at X,
                    ' streams X->... become c1->..., and s1 runs X->c1.
                    s1.From = previousStreams(0).To
                    s1.To = c1.GUID
                    For Each s As Stream In FindStreamsByFromConnector(newBranch.From)
                        s.From = c1.GUID
                        UpdateStreamInGridDiagramModel(s)
                    Next
                    newBranch.From = c1.GUID
                    ' The diagram link is moved by hand so that its source port matches the
                    ' branch's new From connector.
                    If Not _GridDiagramModel Is Nothing Then _GridDiagramModel.SetLinkFromPort(_GridDiagramModel.FindLinkByKey(newBranch.GUID), c1.GUID, "")
                    AddOrUpdateNetworkItem(s1)
                    s1.TrunkBranchOrBypass = previousStreams(0).TrunkBranchOrBypass
                End If
            End If

            ' Mirror of the start side. With no stream after the branch, an end segment with no To
            ' connector starts at newBranch.To and takes the group's final temperature.
            If nextStream.Count = 0 Then
                Dim listOfStreamsWithSameTargetPoint As List(Of Stream) = FindStreamsByToConnector(newBranch.To)
                Dim branchType As TrunkBranchOrBypass = TrunkBranchOrBypass.Branch
                For Each s As Stream In listOfStreamsWithSameTargetPoint
                    If s.GUID = newBranch.GUID Then Continue For
                    branchType = s.TrunkBranchOrBypass
                    Exit For
                Next
                Dim s1 As New Stream(newBranch) With {
                .GUID = Guid.NewGuid,
                .MCp = streamGroup.MCp.Clone,
                .From = Guid.Empty,
                .To = Guid.Empty,
                .TrunkBranchOrBypass = branchType}
                Dim s2 As Stream = s1
                s2.From = newBranch.To
                s2.FinalTemperature = streamGroup.FinalTemperature.Clone
                Me.AddOrUpdateNetworkItem(s2)
            Else
                ' A new connector is added after the branch when several streams follow it or the
                ' single follower is on an exchanger unit. Every stream that ended at newBranch.To
                ' now ends at c1, and s1 runs from c1 to the follower's start.
                If nextStream.Count > 1 OrElse IsStreamConnectedToIUnit(nextStream(0)) Then
                    Dim s1 As New Stream(newBranch) With {
                       .GUID = Guid.NewGuid, .StreamGroupId = newBranch.StreamGroupId, .TrunkBranchOrBypass = nextStream(0).TrunkBranchOrBypass}
                    Dim c1 As New StreamConnector With {.StreamGroupId = newBranch.StreamGroupId}
                    Me.AddOrUpdateNetworkItem(c1)
                    s1.To = nextStream(0).From
                    s1.From = c1.GUID
                    For Each s As Stream In FindStreamsByToConnector(newBranch.To)
                        s.To = c1.GUID
                        UpdateStreamInGridDiagramModel(s)
                    Next
                    newBranch.To = c1.GUID
                    If Not _GridDiagramModel Is Nothing Then _GridDiagramModel.SetLinkToPort(_GridDiagramModel.FindLinkByKey(newBranch.GUID), c1.GUID, "")
                    Me.AddOrUpdateNetworkItem(s1)
                    s1.TrunkBranchOrBypass = nextStream(0).TrunkBranchOrBypass
                Else
                    'target point of the stream has more than  target point. Both streams come from the same source and goes to the same merging point.
                    'the current stream has to be added in the same sequence as the previous stream.
                    If nextStream.Count = 1 AndAlso FindStreamsByToConnector(newBranch.To).Count > 2 AndAlso FindStreamsByFromConnector(newBranch.To).Count = 1 AndAlso FindStreamsByFromConnector(newBranch.From).Count = 2 Then
                        ' lastStream starts as the one sibling leaving the same source, which the
                        ' condition above guarantees is present. Its path is then followed towards
                        ' newBranch.To.
                        Dim lastStream As Stream = Nothing, nextLastStreams As List(Of Stream) = Nothing
                        Dim numberOfSplitPoint As Integer = 0, numberOfMergingPoint As Integer = 0
                        For Each s As Stream In FindStreamsByFromConnector(newBranch.From)
                            If s.GUID = newBranch.GUID Then Continue For
                            lastStream = s 'the previous stream of the same branch of the stream that is going to be added. It has the same source point. 
                            Exit For
                        Next
                        'searching for the same branch of stream by checking the multiple source and target point
                        If IsSplittingPoint(lastStream.From) Then numberOfSplitPoint += 1
                        If IsMergingPoint(lastStream.To) Then numberOfMergingPoint += 1
                        ' Only the first next stream is followed at each step. The walk ends on
                        ' the segment that reaches newBranch.To, or sets lastStream to Nothing
                        ' when the path runs out before that.
                        Do Until lastStream.To = newBranch.To
                            nextLastStreams = FindNextStreams(lastStream) 'the next streams of the  branch of the stream that is going to be added. 
                            If nextLastStreams.Count = 0 Then
                                lastStream = Nothing
                                Exit Do
                            Else
                                lastStream = nextLastStreams(0)
                            End If
                            If IsSplittingPoint(lastStream.From) Then numberOfSplitPoint += 1
                            If IsMergingPoint(lastStream.To) Then numberOfMergingPoint += 1
                        Loop
                        'end of searching for the same branch of stream
                        If lastStream Is Nothing = False Then
                            ' When the split points and merge points met along the path are equal
                            ' in number, the path's inner loops are all closed. newBranch is then
                            ' ended at the start of the last segment rather than at the shared
                            ' merge point. Example: one split and one merge on the way gives 1 =
                            ' 1.
                            If numberOfSplitPoint = numberOfMergingPoint Then
                                newBranch.To = lastStream.From 'adding the stream in sequence before the next stream.
                            End If
                            ' If the new end still collects more than two streams, the last stream
                            ' leaving it is pushed behind a new connector oc1. Example: X->Y
                            ' becomes copy X->oc1 plus lastStream oc1->Y, and newBranch ends at
                            ' oc1, so the branch merges with that path alone.
                            If FindStreamsByToConnector(newBranch.To).Count > 2 Then 'move the new stream in sequence
                                For Each s As Stream In FindStreamsByFromConnector(newBranch.To)
                                    lastStream = s
                                Next
                                Dim moveStreamAfterNewStream As New Stream(lastStream) With {
                                     .GUID = Guid.NewGuid,
                                    .TrunkBranchOrBypass = lastStream.TrunkBranchOrBypass,
                                    .StreamGroupId = newBranch.StreamGroupId}
                                Dim oc1 As New StreamConnector With {.StreamGroupId = newBranch.StreamGroupId}
                                AddOrUpdateNetworkItem(oc1)
                                moveStreamAfterNewStream.From = newBranch.To
                                moveStreamAfterNewStream.To = oc1.GUID
                                lastStream.From = oc1.GUID
                                newBranch.To = oc1.GUID
                                AddOrUpdateNetworkItem(moveStreamAfterNewStream)
                                UpdateStreamInGridDiagramModel(lastStream)
                            End If
                        End If
                    End If
                End If
            End If
            ' Taken after all rewiring, these lists hold the streams at the branch's final split
            ' and merge connectors and drive every step below.
            Dim sfs1 As IEnumerable(Of Stream) = FindStreamsByFromConnector(newBranch.From) 'sfs = streams from same from connector
            Dim stc1 As IEnumerable(Of Stream) = FindStreamsByToConnector(newBranch.To) 'stc = stream that have the same toconnector
            ' For a simple two-way split and merge, the sibling path from the split is marked
            ' Branch segment by segment. Each step follows the first next stream, and the loop
            ' stops at the segment ending at newBranch.To or when no next stream exists.
            If sfs1.Count = 2 AndAlso stc1.Count = 2 Then
                Dim oldMergingBranch As Stream = Nothing
                If sfs1(0).GUID = newBranch.GUID Then
                    oldMergingBranch = sfs1(1)
                Else
                    oldMergingBranch = sfs1(0)
                End If
                Dim listOfStreams As New List(Of Stream)
                listOfStreams.Add(oldMergingBranch)
                Do
                    If listOfStreams.Count = 0 Then Exit Do
                    oldMergingBranch = listOfStreams(0)
                    If listOfStreams.Count = 0 Then Exit Do
                    oldMergingBranch.TrunkBranchOrBypass = TrunkBranchOrBypass.Branch
                    listOfStreams = FindNextStreams(oldMergingBranch)
                Loop Until oldMergingBranch.To = newBranch.To
            ElseIf sfs1.Count > 2 And stc1.Count > 2 Then
                Dim previousMergingStream As Stream = Nothing
                For Each s As Stream In sfs1 'sfs = streams from same from connector
                    If s.GUID = newBranch.GUID Then Continue For
                    previousMergingStream = s
                    Exit For
                Next
                If Not previousMergingStream Is Nothing Then
                    Dim correspondingMergingPointId As Guid = FindCorrespondingMergingPointId(newBranch.From, previousMergingStream)
                    If Not newBranch.To = correspondingMergingPointId Then
                        'the stream will be added in the middle of the network. It is not going to the merging point. It could be a nested loop.
                        Dim firstBranchStream As New Stream(newBranch) With {.GUID = Guid.NewGuid}
                        Dim secondtBranchStream As New Stream(newBranch) With {.GUID = Guid.NewGuid}
                        Dim connectorbefore As New StreamConnector With {.StreamGroupId = newBranch.StreamGroupId}
                        Dim connectorafter As New StreamConnector With {.StreamGroupId = newBranch.StreamGroupId}
                        AddOrUpdateNetworkItem(connectorbefore)
                        AddOrUpdateNetworkItem(connectorafter)
                        Dim streamBeforeNewBranch As Stream = Nothing, streamAfterNewBranch As Stream = Nothing
                        ' The steps above may have added a feed or outlet segment or moved the branch ends onto
                        ' new connectors, so the neighbours are looked up again.
                        previousStreams = FindPreviousStreams(newBranch)
                        nextStream = FindNextStreams(newBranch)
                        If previousStreams.Count = 1 Then streamBeforeNewBranch = previousStreams(0)
                        If nextStream.Count = 1 Then streamAfterNewBranch = nextStream(0)
                        ' Example: P ends at S, N starts at E, and newBranch runs S->E. Afterwards
                        ' P ends at cb, and cb splits to cb->S and newBranch cb->ce. The path
                        ' comes back E->ce, ce merges with newBranch, and N starts at ce, so the
                        ' branch bypasses the section from S to E.
                        If Not streamBeforeNewBranch Is Nothing Then streamBeforeNewBranch.To = connectorbefore.GUID
                        If Not streamAfterNewBranch Is Nothing Then streamAfterNewBranch.From = connectorafter.GUID
                        firstBranchStream.From = connectorbefore.GUID
                        firstBranchStream.To = newBranch.From
                        secondtBranchStream.From = newBranch.To
                        secondtBranchStream.To = connectorafter.GUID
                        newBranch.From = connectorbefore.GUID
                        newBranch.To = connectorafter.GUID
                        AddOrUpdateNetworkItem(secondtBranchStream)
                        AddOrUpdateNetworkItem(firstBranchStream)
                        If Not streamBeforeNewBranch Is Nothing Then UpdateStreamInGridDiagramModel(streamBeforeNewBranch)
                        If Not streamAfterNewBranch Is Nothing Then UpdateStreamInGridDiagramModel(streamAfterNewBranch)
                    End If
                End If
            End If
            ' Every stream at the split connector is marked Branch. One attached to an exchanger
            ' unit gets a plain splitter segment in front of it, so the exchanger no longer sits
            ' directly on the split connector.
            For Each s As Stream In sfs1
                s.TrunkBranchOrBypass = TrunkBranchOrBypass.Branch
                If IsStreamConnectedToIUnit(s) Then
                    Dim splitterBranchStream As New Stream(s) With {.TrunkBranchOrBypass = TrunkBranchOrBypass.Branch, .GUID = Guid.NewGuid}
                    Dim splitterOutputConnector As New StreamConnector With {.StreamGroupId = s.StreamGroupId}
                    AddOrUpdateNetworkItem(splitterOutputConnector)
                    splitterBranchStream.From = s.From
                    splitterBranchStream.To = splitterOutputConnector.GUID
                    s.From = splitterOutputConnector.GUID
                    ' The stream's diagram link, its label node and the exchanger owning that node
                    ' are found before UpdateStreamInGridDiagramModel refreshes the link.
                    Dim sl As GoXam.StreamLink = Nothing
                    Dim n As Node = Nothing
                    If Not _GridDiagramModel Is Nothing Then
                        sl = _GridDiagramModel.FindLinkByKey(s.GUID)
                        n = _GridDiagramModel.FindNodeByKey(sl.LabelNode)
                    End If
                    Dim foundExchanger As Exchanger = Nothing
                    If Not n Is Nothing Then foundExchanger = FindExchangerByExchangerConnector(n.Key)
                    Dim exl As GoXam.ExchangerLink = Nothing
                    If Not foundExchanger Is Nothing Then
                        If Not _GridDiagramModel Is Nothing Then exl = _GridDiagramModel.FindLinkByKey(foundExchanger.GUID)
                    End If
                    UpdateStreamInGridDiagramModel(s)

                    If Not exl Is Nothing Then
                        If Not _GridDiagramModel Is Nothing Then
                        End If
                        Dim exchangerConnectorguid As Guid
                        ' Takes the exchanger's connector at the end opposite the node found
                        ' above. The diagram link of the stream that connector belongs to then
                        ' gets that connector as its label again.
                        If n.Key = foundExchanger.From Then
                            exchangerConnectorguid = foundExchanger.To
                        Else
                            exchangerConnectorguid = foundExchanger.From
                        End If
                        Dim ec As ExchangerConnector = Nothing
                        NetworkItems.TryGetValue(exchangerConnectorguid, ec)
                        If Not ec Is Nothing Then
                            Dim sconnected As Stream = Nothing
                            NetworkItems.TryGetValue(ec.StreamId, sconnected)
                            If Not sconnected Is Nothing Then
                                If Not _GridDiagramModel Is Nothing Then
                                    Dim en As GoXam.ExchangerNode = _GridDiagramModel.FindNodeByKey(ec.GUID)
                                    Dim sl1 As GoXam.StreamLink = _GridDiagramModel.FindLinkByKey(sconnected.GUID)
                                    _GridDiagramModel.SetLinkLabelKey(sl1, ec.GUID)
                                End If
                            End If
                        End If
                    End If
                    ' The splitter segment is added only after s has been moved to the new
                    ' connector, so both exist when the item is added.
                    AddOrUpdateNetworkItem(splitterBranchStream)
                    splitterBranchStream.TrunkBranchOrBypass = TrunkBranchOrBypass.Branch
                End If
            Next
            ' Mirror of the split side at the merge connector: a stream attached to an exchanger
            ' unit is ended at a new connector, and a plain segment runs from it to the old merge
            ' point.
            For Each s As Stream In stc1
                s.TrunkBranchOrBypass = TrunkBranchOrBypass.Branch
                If IsStreamConnectedToIUnit(s) Then
                    Dim mergerBranchStream As New Stream(s) With {.TrunkBranchOrBypass = TrunkBranchOrBypass.Branch, .GUID = Guid.NewGuid}
                    Dim mergerOutputConnector As New StreamConnector With {.StreamGroupId = s.StreamGroupId}
                    AddOrUpdateNetworkItem(mergerOutputConnector)
                    mergerBranchStream.To = s.To
                    mergerBranchStream.From = mergerOutputConnector.GUID
                    s.To = mergerOutputConnector.GUID
                    UpdateStreamInGridDiagramModel(s)
                    AddOrUpdateNetworkItem(mergerBranchStream)
                    mergerBranchStream.TrunkBranchOrBypass = TrunkBranchOrBypass.Branch
                End If
            Next
            ' NetworkBalancingTool gets one Reset notification for RelativeSplitRatio, carrying
            ' the first sibling other than newBranch. A branch with no sibling at its split sends
            ' none.
            For Each s As Stream In sfs1
                If s.GUID = newBranch.GUID Then Continue For
                Me.NetworkBalancingTool.OnNetworkItemsCollectionChanged(Me, New CustomNotifyCollectionChangedEventArgs(NotifyCollectionChangedAction.Reset, s, "RelativeSplitRatio"))
                Exit For
            Next

            Finally
                _IsUpdatingBranches = False
            End Try

        End Sub

        ''' <summary>
        ''' A Nothing branch, or a call made while this method is removing streams itself, returns
        ''' at once. The branch is grouped with its same-branch previous or next streams when no
        ''' stream is found leaving its From or reaching its To.
        ''' </summary>
        Private Sub HandleBranchRemoved(branch As Stream)
            If branch Is Nothing Then Return
            If _IsRemovingBranches Then Return
            Dim branchAndParentsList As New List(Of Stream)
            branchAndParentsList.Add(branch)
            If FindStreamsByFromConnector(branch.From).Count = 0 Then branchAndParentsList.AddRange(FindSameBranchPreviousStreams(branch))
            If FindStreamsByToConnector(branch.To).Count = 0 Then branchAndParentsList.AddRange(FindSameBranchNextStreams(branch))

            Dim streamsContaningTheSameSourcePointAsBranch As New List(Of Stream)
            Dim streamsContaningTheSameTargetPointAsBranch As New List(Of Stream)
            Dim removingNextStreamWithTheSameSourcePoint As Boolean = False
            Dim removingPreviousStreamWithTheSameTargetPoint As Boolean = False
            ' Scans the grouped streams for the first whose source or target is shared with a
            ' stream outside the group. The streams found there are the surviving siblings at the
            ' split and at the merge. Each search stops at its first hit, and the loop ends once
            ' both are found.
            For Each s As Stream In branchAndParentsList
                If Not removingNextStreamWithTheSameSourcePoint Then
                    streamsContaningTheSameSourcePointAsBranch = FindStreamsByFromConnector(s.From) 'searching for the other upstream of the same source point
                    For Each n As Stream In streamsContaningTheSameSourcePointAsBranch
                        If Not branchAndParentsList.Contains(n) Then
                            'Stream before the multiple branch is found
                            'Only one stream can contains the trunk branch
                            'By changing that upstream that stream from the trunk line will be converted tin a single branch 
                            removingNextStreamWithTheSameSourcePoint = True
                            Exit For
                        End If
                    Next
                End If
                If Not removingPreviousStreamWithTheSameTargetPoint Then
                    streamsContaningTheSameTargetPointAsBranch = FindStreamsByToConnector(s.To)
                    For Each n As Stream In streamsContaningTheSameTargetPointAsBranch
                        If Not branchAndParentsList.Contains(n) Then
                            'Stream before the multiple branch is found
                            'Only one stream can contains the trunk branch
                            'By changing that upstream that stream from the trunk line will be converted tin a single branch 
                            removingPreviousStreamWithTheSameTargetPoint = True
                            Exit For
                        End If
                    Next
                End If
                If removingNextStreamWithTheSameSourcePoint And removingPreviousStreamWithTheSameTargetPoint Then Exit For
            Next
            ' Every grouped stream except branch itself is removed while _IsRemovingBranches is
            ' set, and each removed stream is dropped from the sibling lists so that only
            ' survivors remain there.
            _IsRemovingBranches = True
            For Each s As Stream In branchAndParentsList
                If s.GUID = branch.GUID Then Continue For
                Me.NetworkItems.Remove(s.GUID)
                If streamsContaningTheSameSourcePointAsBranch.Contains(s) Then streamsContaningTheSameSourcePointAsBranch.Remove(s)
                If streamsContaningTheSameTargetPointAsBranch.Contains(s) Then streamsContaningTheSameTargetPointAsBranch.Remove(s)
            Next
            _IsRemovingBranches = False
            ' Exactly one survivor on each side means the split and merge no longer divide the
            ' flow. The survivors are therefore joined to the stream before the split and the
            ' stream after the merge.
            If streamsContaningTheSameSourcePointAsBranch.Count = 1 And streamsContaningTheSameTargetPointAsBranch.Count = 1 Then
                Dim previousStreams As IEnumerable(Of Stream) = FindPreviousStreams(streamsContaningTheSameSourcePointAsBranch(0))
                Dim nextStreams As IEnumerable(Of Stream) = FindNextStreams(streamsContaningTheSameTargetPointAsBranch(0))
                ' The Trunk marking is restored only when the stream before the split is itself
                ' Trunk.
                If Not previousStreams Is Nothing AndAlso previousStreams.Count > 0 AndAlso previousStreams(0).TrunkBranchOrBypass = TrunkBranchOrBypass.Trunk Then
                    streamsContaningTheSameSourcePointAsBranch(0).TrunkBranchOrBypass = TrunkBranchOrBypass.Trunk
                    Dim currentStreamBeforeNewBranch As Stream = streamsContaningTheSameTargetPointAsBranch(0)
                    ' Walks back from the merge-side survivor to the split-side one through the
                    ' first stream ending at each segment's start. Segments not starting at a
                    ' splitting point become Trunk with RelativeSplitRatio Decimal.MaxValue. The
                    ' walk stops when no predecessor is found or the lookup returns the same
                    ' stream.
                    While Not streamsContaningTheSameSourcePointAsBranch(0).Equals(currentStreamBeforeNewBranch)
                        Dim previousStreamsContainingTheSameSourcePointAsBranch As List(Of Stream) = FindPreviousStreams(currentStreamBeforeNewBranch)
                        If previousStreamsContainingTheSameSourcePointAsBranch Is Nothing OrElse
                            (previousStreamsContainingTheSameSourcePointAsBranch.Count > 0 AndAlso Not IsSplittingPoint(currentStreamBeforeNewBranch.From)) Then
                            currentStreamBeforeNewBranch.TrunkBranchOrBypass = TrunkBranchOrBypass.Trunk
                            currentStreamBeforeNewBranch.RelativeSplitRatio = Decimal.MaxValue
                        End If
                        Dim nextStreamsContainingTheSameTargetPointAsBranch As List(Of Stream) = FindStreamsByToConnector(currentStreamBeforeNewBranch.From)
                        If nextStreamsContainingTheSameTargetPointAsBranch Is Nothing OrElse nextStreamsContainingTheSameTargetPointAsBranch.Count = 0 Then Exit While
                        If currentStreamBeforeNewBranch.GUID = nextStreamsContainingTheSameTargetPointAsBranch(0).GUID Then Exit While
                        currentStreamBeforeNewBranch = nextStreamsContainingTheSameTargetPointAsBranch(0)
                    End While
                End If
                ' The outer neighbours are removed under the guard, and the survivors then take
                ' over their outer ends. Example: P runs A->S and the survivor S->T becomes A->T.
                _IsRemovingBranches = True
                If Not previousStreams Is Nothing AndAlso previousStreams.Count > 0 Then Me.NetworkItems.Remove(previousStreams(0).GUID)
                If Not nextStreams Is Nothing AndAlso nextStreams.Count > 0 Then Me.NetworkItems.Remove(nextStreams(0).GUID)
                _IsRemovingBranches = False
                If Not previousStreams Is Nothing AndAlso previousStreams.Count > 0 Then streamsContaningTheSameSourcePointAsBranch(0).From = previousStreams(0).From
                If Not nextStreams Is Nothing AndAlso nextStreams.Count > 0 Then streamsContaningTheSameTargetPointAsBranch(0).To = nextStreams(0).To
                ' The survivors' diagram links are moved to their new ports, and any exchanger
                ' label node is re-added and attached again. The merge-side link is handled
                ' separately only when it is a different stream.
                If Not _GridDiagramModel Is Nothing Then
                    Dim sl As GoXam.StreamLink = _GridDiagramModel.FindLinkByKey(streamsContaningTheSameSourcePointAsBranch(0).GUID)
                    Dim en As GoXam.ExchangerNode = Nothing
                    If Not sl Is Nothing Then
                        en = _GridDiagramModel.FindNodeByKey(sl.LabelNode)
                        _GridDiagramModel.SetLinkFromPort(sl, streamsContaningTheSameSourcePointAsBranch(0).From, "")
                        _GridDiagramModel.SetLinkToPort(sl, streamsContaningTheSameSourcePointAsBranch(0).To, "")
                    End If
                    If Not en Is Nothing Then
                        'When the Node if deleted by dragging a link or scheme box into the GoDiagram.
                        'the GoDiagram Node needs to be added manually
                        _GridDiagramModel.AddOrUpdateNode(en)
                        _GridDiagramModel.SetLinkLabelKey(sl, en.Key)
                    End If
                    If Not streamsContaningTheSameSourcePointAsBranch(0).GUID = streamsContaningTheSameTargetPointAsBranch(0).GUID Then
                        Dim sl1 As GoXam.StreamLink = _GridDiagramModel.FindLinkByKey(streamsContaningTheSameTargetPointAsBranch(0).GUID)
                        Dim en1 As GoXam.ExchangerNode = Nothing
                        If Not sl1 Is Nothing Then
                            en1 = _GridDiagramModel.FindNodeByKey(sl1.LabelNode)
                            _GridDiagramModel.SetLinkFromPort(sl1, streamsContaningTheSameTargetPointAsBranch(0).From, "")
                            _GridDiagramModel.SetLinkToPort(sl1, streamsContaningTheSameTargetPointAsBranch(0).To, "")
                            If Not en1 Is Nothing Then
                                _GridDiagramModel.AddOrUpdateNode(en1)
                                _GridDiagramModel.SetLinkLabelKey(sl1, en1.Key)
                            End If
                        End If
                    End If
                End If
                ' The connectors the removed neighbours pointed to, the old split and merge
                ' points, are removed from NetworkItems.
                If Not previousStreams Is Nothing AndAlso previousStreams.Count > 0 Then Me.NetworkItems.Remove(previousStreams(0).To)
                If Not nextStreams Is Nothing AndAlso nextStreams.Count > 0 Then Me.NetworkItems.Remove(nextStreams(0).From)
            End If

            ' Any connector of a grouped stream that no stream leaves, or that no stream reaches,
            ' is removed from NetworkItems.
            For Each s As Stream In branchAndParentsList
                If FindStreamsByFromConnector(s.From).Count = 0 Then Me.NetworkItems.Remove(s.From)
                If FindStreamsByToConnector(s.To).Count = 0 Then Me.NetworkItems.Remove(s.To)
            Next
        End Sub
#End Region

    End Class

End Namespace
