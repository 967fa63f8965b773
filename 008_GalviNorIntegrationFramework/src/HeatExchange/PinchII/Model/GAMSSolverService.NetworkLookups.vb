' Turns the results of a GAMS pinch solve into exchangers of the current network, and computes
' minimum approach temperatures for diagnostics. GetPinchingExchangers chooses the model file and
' the job text by whether the network has segmentation. It runs the job against a database it
' creates and then reads eight result variables. Each record with a non-zero level carries four
' labels, which one of the GetCorresponding*Exchanger functions resolves back to an exchanger by
' stream group or first branch stream plus node positions. Those positions come from walkers that
' follow _CurrentNetwork's next and previous stream links, and the GAMS objects sit in class
' fields set during one call and cleared in its Finally, so calls must not overlap.
Imports GalviNor.Units
Imports GAMS

Namespace HeatExchange.PinchII.Model

    Partial Public Class GAMSSolverService

#Region " Constants "

        ''' <summary>
        ''' Path used to load the GAMS model
        ''' </summary>
        ''' <remarks></remarks>
        Private Const PATH_WITHSEGMENTATION As String = "\GAMS\ModelWithSegmentation.g00"
        ''' <summary>
        ''' Model file used when the network has no segmentation; like the other path, it is
        ''' appended to the application directory, which is why it starts with a backslash.
        ''' </summary>
        Private Const PATH_WITHOUTSEGMENTATION As String = "\GAMS\ModelWithoutSegmentation.g00"
        ''' <summary>
        ''' Name the chosen model file is copied to; it is appended directly to the workingDirectory
        ''' string passed to GetPinchingExchangers.
        ''' </summary>
        Private Const PROPERTY_MODEL_FILENAME As String = "\Model.g00"

#End Region

#Region " Class Scope Constants "

#End Region

#Region "Class Scope Constants"

#End Region

#Region "QuerySeries"

        ''' <summary>
        ''' Finds the I Unit on the trunk given a stream group and the node position on that stream group.
        ''' </summary>
        ''' <param name="streamGroupId"></param>
        ''' <param name="nodePosition"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function FindIUnitByNodePositionOnTrunk(streamGroupId As Guid, nodePosition As Integer) As IUnit
            Dim streamGroup As StreamGroup = Nothing
            ' If the id is absent, streamGroup stays Nothing and the check below ends the search.
            _CurrentNetwork.NetworkItems.TryGetValue(streamGroupId, streamGroup)

            'Stream group not found then return nothing
            If streamGroup Is Nothing Then
                Return Nothing
            End If

            ' Positions are 1-based: the first counted node on the trunk is position 1, matching
            ' the numbering produced by GetIUnitNodePositionOnTrunk.
            Dim currentNodePosition As Integer = 1
            ' Only element 0 of this list is ever followed, so after a split the walk takes
            ' whichever outgoing stream FindNextStreams lists first.
            Dim currentStreams As New List(Of Stream)
            currentStreams.Add(_CurrentNetwork.FindFirstStream(streamGroup.GUID))

            ' The loop ends when a stream has no successors, which means the end of the group's
            ' path was reached without finding the position.
            While currentStreams.Count > 0
                ' Branch streams never count as nodes; both trunk and bypass streams go through
                ' the counting below.
                If (currentStreams(0).TrunkBranchOrBypass <> TrunkBranchOrBypass.Branch) Then
                    'Stream is on the trunk
                    If _CurrentNetwork.IsStreamConnectedToIUnit(currentStreams(0)) Then
                        ' The position is tested before it is advanced, so the unit on the N-th
                        ' counted node is returned when the counter equals N.
                        If currentNodePosition = nodePosition Then
                            Return FindIUnitByStream(currentStreams(0))
                        End If
                        ' Each trunk stream connected to a unit takes up one position, whether or
                        ' not it was the one requested.
                        currentNodePosition += 1
                        currentStreams = _CurrentNetwork.FindNextStreams(currentStreams(0))
                    Else
                        ' A trunk stream that ends at a splitting point also takes up a position,
                        ' but no unit is returned for it. Example: trunk stream to exchanger E1,
                        ' then a stream into a split, then a stream to cooler C gives E1 = 1,
                        ' split = 2, C = 3; asking for 2 walks on and ends with Nothing.
                        If _CurrentNetwork.IsSplittingPoint(currentStreams(0).To) Then
                            currentNodePosition += 1
                            currentStreams = _CurrentNetwork.FindNextStreams(currentStreams(0))
                        Else
                            ' Plain trunk stream with neither a unit nor a split: move on without
                            ' counting.
                            currentStreams = _CurrentNetwork.FindNextStreams(currentStreams(0))
                        End If
                    End If
                Else
                    'Stream is not on the trunk
                    currentStreams = _CurrentNetwork.FindNextStreams(currentStreams(0))
                End If
            End While

            ' The node position is greater than the last streamGroup node position.
            Return Nothing
        End Function

        ''' <summary>
        ''' Returns the I Unit associated to the stream given
        ''' </summary>
        ''' <param name="stream"></param>
        ''' <result>Null if the IUnit is not found</result>
        ''' <remarks></remarks>
        Private Function FindIUnitByStream(stream As Stream) As IUnit
            ' Nothing input gives Nothing, so callers can pass a stream lookup result straight in.
            If stream Is Nothing Then
                Return Nothing
            End If

            ' The connector attached to the stream decides which unit it belongs to.
            Dim connector As IStreamLabelConnector = _CurrentNetwork.FindStreamLabelConnectorByStream(stream.GUID)

            ' No StreamLabelConnector found
            If connector Is Nothing Then
                ' A stream without a connector belongs to no unit.
                Return Nothing
            End If

            ' Exchanger
            If TypeOf connector Is ExchangerConnector Then
                ' An exchanger connector is not the unit itself; the owning exchanger is looked up
                ' through the connector's GUID. Every other connector is cast directly to IUnit
                ' below.
                Return _CurrentNetwork.FindExchangerByExchangerConnector(CType(connector, ExchangerConnector).GUID)
            End If

            ' Other unit node
            Return CType(connector, IUnit)

        End Function


        ''' <summary>
        ''' Follows branch stream path to reach the branch stream belonging to the last exchanger.
        ''' If the given branch stream is a trunk stream, nothing is returned.
        ''' </summary>
        ''' <param name="branch">A branch stream.</param>
        ''' <returns>Nothing if the branch parameter is a trunk stream. Else returns a branch stream.</returns>
        Private Function FindLastBranchStream(branch As Stream) As Stream

            ' Unlike the other walkers here, a Nothing argument raises ArgumentNullException
            ' instead of returning Nothing.
            If branch Is Nothing Then
                Throw New ArgumentNullException
            End If

            ' Only trunk streams are rejected here; bypass streams go on to the walk.
            If branch.TrunkBranchOrBypass = TrunkBranchOrBypass.Trunk Then
                Return Nothing
            End If

            ' currentBranch is the last branch stream reached so far, and futureStreams holds its
            ' successors.
            Dim currentBranch As Stream = branch
            Dim futureStreams As List(Of Stream) = _CurrentNetwork.FindNextStreams(branch)

            ' Each pass moves one stream downstream along the branch. The loop exits only through
            ' a Return.
            While True
                'No next future streams. 
                If futureStreams.Count() = 0 Then
                    ' A dead end (no successors) gives Nothing rather than the stream reached so
                    ' far.
                    Return Nothing
                End If

                'Special case found. A splitting point having a branch + bypass after the branch received 
                'as a parameter. Therefore, there's no exchanger between the branch parameter and the 
                'next splitting point.
                If IsMergingPointWithoutBypass(currentBranch.To) OrElse
                    IsSplittingPointWithoutBypass(currentBranch.To) Then
                    Return currentBranch
                End If

                'Select the valid future stream.
                'Else: one of the future stream was found to be the bypass stream, but we want the branch stream instead.
                If futureStreams(0).TrunkBranchOrBypass = TrunkBranchOrBypass.Branch Then
                    ' Element 0 is preferred when it is a branch. Element 1 is used only when
                    ' element 0 is not a branch, for example when element 0 is the bypass out of a
                    ' split.
                    currentBranch = futureStreams(0)
                ElseIf futureStreams.Count() >= 2 AndAlso futureStreams(1).TrunkBranchOrBypass = TrunkBranchOrBypass.Branch Then
                    currentBranch = futureStreams(1)
                Else
                    ' The next stream is trunk or bypass with no branch alternative, so
                    ' currentBranch is the last branch stream. Example: B1 → B2 → trunk T returns
                    ' B2.
                    Return currentBranch
                End If

                ' Successors are fetched for the stream just chosen, and the loop repeats.
                futureStreams = _CurrentNetwork.FindNextStreams(currentBranch)
            End While
        End Function

        ''' <summary>
        ''' Find the next valid branches from the given branch parameter.
        ''' </summary>
        ''' <param name="currentBranch"></param>
        ''' <returns>A list of next branches</returns>
        Private Function FindNextBranches(currentBranch As Stream) As List(Of Stream)
            ' The result is never Nothing; every early exit returns an empty list.
            Dim nextStreams As New List(Of Stream)
            ' A Nothing stream gives an empty list.
            If currentBranch Is Nothing Then Return nextStreams
            ' Only branch and bypass streams are walked; a trunk stream gives an empty list.
            If (currentBranch.TrunkBranchOrBypass <> TrunkBranchOrBypass.Branch) And
               (currentBranch.TrunkBranchOrBypass <> TrunkBranchOrBypass.Bypass) Then
                Return nextStreams
            End If

            'find all next streams
            nextStreams = _CurrentNetwork.FindNextStreams(currentBranch)

            ' Chains with exactly one successor are followed until a split, a dead end, the trunk
            ' or a merging point is reached.
            While True
                'Check if the next from branch stream node is a splitting point
                If nextStreams.Count() > 1 Then
                    ' More than one successor means a splitting point, and all outgoing streams
                    ' are returned.
                    Return nextStreams
                End If

                'Check if  the next from branch stream node is an user or a utility 
                If nextStreams.Count() = 0 Then
                    ' No successor: the branch ends at a user or a utility, and the empty list is
                    ' returned.
                    Return nextStreams
                End If

                'Check if the branch comes back to the trunk
                If nextStreams(0).TrunkBranchOrBypass = TrunkBranchOrBypass.Trunk Then
                    ' Reaching the trunk also gives an empty list, so callers cannot tell this
                    ' case from a dead end.
                    Return New List(Of Stream)()
                End If
                'check if the first next stream branch goes to the merging point
                If (_CurrentNetwork.IsMergingPoint(nextStreams(0).From)) Then
                    ' The single next stream starts at a merging point, so it is returned as a
                    ' one-element list.
                    Return nextStreams
                Else
                    ' Otherwise move to that single next stream and repeat.
                    nextStreams = _CurrentNetwork.FindNextStreams(nextStreams(0))
                End If
            End While
        End Function

        ''' <summary>
        ''' Returns the node position on trunk: The position of the first node meeting the
        ''' branch on the trunk
        ''' returns -1 if the branch or the stream group is not given
        ''' </summary>
        ''' <param name="branch"></param>
        ''' <param name="streamGroup"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetBranchNodePositionOnTrunk(branch As Stream, streamGroup As StreamGroup) As Integer
            ' A Nothing branch gives -1. A non-empty walk gives 0 or more, so -1 only marks
            ' missing input.
            If branch Is Nothing Then Return -1
            ' streamGroup is only checked for Nothing; the walk itself follows previous-stream
            ' links from the branch and never consults the group.
            If streamGroup Is Nothing Then Return -1

            ' Used as a cursor
            Dim nodePosition As Integer = 0
            ' The walk goes upstream. Only element 0 of each previous-stream list is followed, so
            ' at a merge it takes the first incoming stream listed.
            Dim tempStreams As New List(Of Stream)
            ' The starting stream counts too. When the start is a trunk stream connected to a
            ' unit, its own node is included, so the result equals the downstream numbering used
            ' by FindIUnitByNodePositionOnTrunk.
            tempStreams.Add(branch)

            ' The loop stops at the first stream of the path, which has no predecessors.
            While (tempStreams.Count > 0)
                ' Branch and bypass streams are passed without counting. For a branch stream this
                ' means the result is the position of the trunk splitting point the branch leaves
                ' from.
                If tempStreams.Item(0).TrunkBranchOrBypass = TrunkBranchOrBypass.Trunk Then
                    'Stream is on the trunk
                    If (_CurrentNetwork.IsStreamConnectedToIUnit(tempStreams.Item(0))) Then
                        ' A trunk stream connected to a unit adds one position.
                        nodePosition += 1
                        tempStreams = _CurrentNetwork.FindPreviousStreams(tempStreams.Item(0))
                    Else
                        ' A trunk stream ending at a splitting point adds one position. Example:
                        ' trunk to heater H, trunk into split S, branch b to exchanger; starting
                        ' from b gives S = 1 + H = 1, so 2.
                        If _CurrentNetwork.IsSplittingPoint(tempStreams(0).To) Then
                            nodePosition += 1
                            tempStreams = _CurrentNetwork.FindPreviousStreams(tempStreams.Item(0))
                        Else
                            tempStreams = _CurrentNetwork.FindPreviousStreams(tempStreams.Item(0))
                        End If

                    End If
                Else
                    'Stream is not on the trunk
                    tempStreams = _CurrentNetwork.FindPreviousStreams(tempStreams.Item(0))
                End If
            End While

            ' 0 means no counted node lies upstream of the starting stream.
            Return nodePosition
        End Function

#End Region


#Region "QueryParallel"

        ''' <summary>
        ''' Resolves a record of p1 or p2: i and j are GUID strings of the hot and cold stream
        ''' groups, and k and L are their trunk positions. New Guid and CInt throw on labels that
        ''' are not a GUID or an integer. The first exchanger in NetworkItems order that matches all
        ''' four is returned.
        ''' </summary>
        Private Function GetCorrespondingMExchanger(ByVal i As String, ByVal j As String, ByVal k As String, ByVal L As String) As Exchanger
            ' Compared with GetBranchNodePositionOnTrunk, so an exchanger on a branch matches the
            ' position of the split its branch leaves from.
            Dim nodePositionOne As Integer = CInt(k)
            Dim nodePositionTwo As Integer = CInt(L)

            ' Both lookups must yield stream groups; an id that is absent leaves the variable
            ' Nothing and ends the search.
            Dim hotStream As StreamGroup = Nothing
            Dim coldStream As StreamGroup = Nothing

            ' Find the stream groups 
            _CurrentNetwork.NetworkItems.TryGetValue(New Guid(i), hotStream)
            _CurrentNetwork.NetworkItems.TryGetValue(New Guid(j), coldStream)

            ' stream groups not found then return nothing
            If hotStream Is Nothing OrElse coldStream Is Nothing Then
                ' One unknown group is enough to return Nothing.
                Return Nothing
            End If

            ' Linear scan over every network item, with two upstream walks per exchanger that
            ' survives the cheap checks, so cost grows with network size.
            For Each unit As INetworkItem In _CurrentNetwork.NetworkItems.Values
                ' Non-exchanger items such as coolers and heaters are skipped.
                Dim exchanger As Exchanger = TryCast(unit, Exchanger)
                If exchanger Is Nothing Then Continue For
                ' The From connector is treated as the hot side and To as the cold side, matched
                ' against i and j respectively.
                Dim hot As Stream = _CurrentNetwork.FindStreamByStreamLabelConnector(exchanger.From)
                Dim cold As Stream = _CurrentNetwork.FindStreamByStreamLabelConnector(exchanger.To)

                ' continue if no matching streams
                If hot Is Nothing OrElse cold Is Nothing Then
                    ' An exchanger with an unconnected side cannot match.
                    Continue For
                End If

                ' continue if the stream groups don't match
                If hot.StreamGroupId <> hotStream.GUID OrElse
                  cold.StreamGroupId <> coldStream.GUID Then
                    ' The group check runs before the position walks so that those walks happen
                    ' only for candidate exchangers.
                    Continue For
                End If

                ' continue if the node positions don't match
                If GetBranchNodePositionOnTrunk(hot, hotStream) <> nodePositionOne Then
                    ' The hot side must sit at position k on its trunk.
                    Continue For
                End If

                ' The cold side must sit at position L on its trunk.
                If GetBranchNodePositionOnTrunk(cold, coldStream) <> nodePositionTwo Then
                    Continue For
                End If

                ' The first exchanger passing all four checks wins.
                Return exchanger
            Next

            ' No exchanger matched all four labels.
            Return Nothing
        End Function
        ''' <summary>
        ''' Resolves a record of p1sa or p2sa: r is the GUID of the first stream of a hot branch, j
        ''' a cold stream group GUID, kk the exchanger's position along that hot branch and L the
        ''' cold side's trunk position.
        ''' </summary>
        Private Function GetCorrespondingMshpExchanger(ByVal r As String, ByVal j As String, ByVal kk As String, ByVal L As String) As Exchanger
            ' kk is compared with GetIUnitNodePositionOnBranch, which counts along the branch
            ' rather than the trunk.
            Dim nodePositionOne As Integer = CInt(kk)
            Dim nodePositionTwo As Integer = CInt(L)

            Dim hotBranchStream As Stream = Nothing
            Dim coldStream As StreamGroup = Nothing

            ' Find the stream groups 
            _CurrentNetwork.NetworkItems.TryGetValue(New Guid(r), hotBranchStream)
            ' r is looked up as a Stream, not a stream group.
            _CurrentNetwork.NetworkItems.TryGetValue(New Guid(j), coldStream)

            ' stream groups not found then return nothing
            If hotBranchStream Is Nothing OrElse coldStream Is Nothing Then
                ' Either id unknown gives Nothing.
                Return Nothing
            End If

            ' Same linear scan as GetCorrespondingMExchanger, with a branch identity check in
            ' place of the hot group check.
            For Each unit As INetworkItem In _CurrentNetwork.NetworkItems.Values
                Dim exchanger As Exchanger = TryCast(unit, Exchanger)
                If exchanger Is Nothing Then
                    Continue For
                End If

                ' The From side is the hot stream and is checked against the branch r; the To side
                ' is checked against group j.
                Dim hotStream As Stream = _CurrentNetwork.FindStreamByStreamLabelConnector(exchanger.From)
                Dim coldStream2 As Stream = _CurrentNetwork.FindStreamByStreamLabelConnector(exchanger.To)

                If hotStream Is Nothing OrElse coldStream2 Is Nothing Then
                    Continue For
                End If


                ' The hot side's branch is identified by the stream where it leaves a splitting or
                ' merging point.
                Dim tempHotbranch As Stream = GetFirstBranchStream(hotStream)

                'tempHotbranch not found
                If tempHotbranch Is Nothing Then
                    ' A hot stream that cannot be traced back to such a point cannot match.
                    Continue For
                End If

                ' Both identity checks are done by GUID before the position walks run.
                If tempHotbranch.GUID = hotBranchStream.GUID AndAlso coldStream2.StreamGroupId = coldStream.GUID Then

                    ' GetIUnitNodePositionOnBranch gives -1 for a stream that is not a branch, so
                    ' a hot trunk stream never matches a non-negative kk.
                    If GetIUnitNodePositionOnBranch(exchanger, hotStream) <> nodePositionOne Then
                        Continue For
                    End If

                    ' The cold side is located on its trunk, as in GetCorrespondingMExchanger.
                    If GetBranchNodePositionOnTrunk(coldStream2, coldStream) <> nodePositionTwo Then
                        Continue For
                    End If
                    ' First exchanger matching all four labels.
                    Return exchanger
                Else
                    Continue For
                End If

            Next

            ' Nothing matched.
            Return Nothing
        End Function

        ''' <summary>
        ''' Mirror of GetCorrespondingMshpExchanger for p1sb and p2sb: i is a hot stream group with
        ''' trunk position k, and s is the first stream of a cold branch with branch position ll.
        ''' </summary>
        Private Function GetCorrespondingMscpExchanger(ByVal i As String, ByVal s As String, ByVal k As String, ByVal ll As String) As Exchanger
            Dim nodePositionOne As Integer = CInt(k)
            Dim nodePositionTwo As Integer = CInt(ll)

            Dim hotStream As StreamGroup = Nothing
            Dim coldBranchStream As Stream = Nothing

            ' Find the stream groups 
            _CurrentNetwork.NetworkItems.TryGetValue(New Guid(i), hotStream)
            _CurrentNetwork.NetworkItems.TryGetValue(New Guid(s), coldBranchStream)

            ' stream groups not found then return nothing
            If hotStream Is Nothing OrElse coldBranchStream Is Nothing Then
                Return Nothing
            End If

            For Each unit As INetworkItem In _CurrentNetwork.NetworkItems.Values
                Dim exchanger As Exchanger = TryCast(unit, Exchanger)
                If exchanger Is Nothing Then
                    Continue For
                End If
                Dim hotStream2 As Stream = _CurrentNetwork.FindStreamByStreamLabelConnector(exchanger.From)
                Dim coldStream As Stream = _CurrentNetwork.FindStreamByStreamLabelConnector(exchanger.To)

                If hotStream2 Is Nothing OrElse coldStream Is Nothing Then
                    Continue For
                End If

                ' The cold side's branch is identified by the stream where it leaves a splitting
                ' or merging point.
                Dim tempColdbranch As Stream = GetFirstBranchStream(coldStream)

                'tempColdbranch not found
                If tempColdbranch Is Nothing Then
                    Continue For
                End If
                ' continue if the stream groups don't match
                If hotStream2.StreamGroupId = hotStream.GUID AndAlso
                   tempColdbranch.GUID = coldBranchStream.GUID Then

                    ' The hot side's position is counted on the trunk.
                    If GetBranchNodePositionOnTrunk(hotStream2, hotStream) <> nodePositionOne Then
                        Continue For
                    End If
                    ' The cold side's position is counted along its branch, giving -1 for a
                    ' non-branch stream.
                    If GetIUnitNodePositionOnBranch(exchanger, coldStream) <> nodePositionTwo Then
                        Continue For
                    End If
                    ' First exchanger matching all four labels.
                    Return exchanger
                Else
                    Continue For

                End If


            Next

            Return Nothing
        End Function

        ''' <summary>
        ''' Resolves p1sc and p2sc records, where both sides are branches: r and s are the first
        ''' streams of the hot and cold branches, and kk and ll are the positions along each.
        ''' </summary>
        Private Function GetCorrespondingMshcExchanger(ByVal r As String, ByVal s As String, ByVal kk As String, ByVal ll As String) As Exchanger
            Dim nodePositionOne As Integer = CInt(kk)
            Dim nodePositionTwo As Integer = CInt(ll)

            Dim hotBranchStream As Stream = Nothing
            Dim coldBranchStream As Stream = Nothing

            ' Find the stream groups 
            _CurrentNetwork.NetworkItems.TryGetValue(New Guid(r), hotBranchStream)
            _CurrentNetwork.NetworkItems.TryGetValue(New Guid(s), coldBranchStream)

            ' stream groups not found then return nothing
            If hotBranchStream Is Nothing OrElse coldBranchStream Is Nothing Then
                Return Nothing
            End If

            For Each unit As INetworkItem In _CurrentNetwork.NetworkItems.Values
                Dim exchanger As Exchanger = TryCast(unit, Exchanger)
                If exchanger Is Nothing Then
                    Continue For
                End If
                Dim hotStream As Stream = _CurrentNetwork.FindStreamByStreamLabelConnector(exchanger.From)
                Dim coldStream As Stream = _CurrentNetwork.FindStreamByStreamLabelConnector(exchanger.To)

                If hotStream Is Nothing OrElse coldStream Is Nothing Then
                    Continue For
                End If

                ' Both branch starts are computed before either is tested, so both upstream walks
                ' always run for any exchanger whose sides are connected.
                Dim tempColdbranch As Stream = GetFirstBranchStream(coldStream)
                ' Same upstream walk for the hot side.
                Dim tempHotbranch As Stream = GetFirstBranchStream(hotStream)

                'tempColdbranch not found
                If tempColdbranch Is Nothing Then
                    Continue For
                End If

                'tempHotbranch not found
                If tempHotbranch Is Nothing Then
                    Continue For
                End If
                ' continue if the stream groups don't match
                If tempHotbranch.GUID = hotBranchStream.GUID AndAlso
                   tempColdbranch.GUID = coldBranchStream.GUID Then
                    ' continue if the node positions don't match
                    If GetIUnitNodePositionOnBranch(exchanger, hotStream) <> nodePositionOne Then
                        ' Hot side position along its branch.
                        Continue For
                    End If
                    ' Cold side position along its branch.
                    If GetIUnitNodePositionOnBranch(exchanger, coldStream) <> nodePositionTwo Then
                        Continue For
                    End If
                    ' First exchanger matching all four labels.
                    Return exchanger
                Else
                    Continue For
                End If
            Next

            Return Nothing
        End Function
        ''' <summary>
        ''' Returns the node position on trunk: The position of the first node meeting the
        ''' unit on the trunk
        ''' returns -1 if the unit is not found on the trunk
        ''' </summary>
        ''' <param name="unit"></param>
        ''' <param name="streamGroup"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetIUnitNodePositionOnTrunk(unit As IUnit, streamGroup As StreamGroup) As Integer
            ' A Nothing unit or group gives -1, the same value as a unit that is not found.
            If unit Is Nothing Then Return -1
            If streamGroup Is Nothing Then Return -1

            ' Used as a cursor
            Dim nodePosition As Integer = 0
            ' The walk starts from the group's first stream and goes downstream, following element
            ' 0 only, as FindIUnitByNodePositionOnTrunk does.
            Dim tempStreams As New List(Of Stream)
            ' This is the inverse of FindIUnitByNodePositionOnTrunk: a unit found here at position
            ' N is the one that function returns for N.
            tempStreams.Add(_CurrentNetwork.FindFirstStream(streamGroup.GUID))

            ' Holds the unit behind the current trunk stream, if any.
            Dim testunit As IUnit = Nothing

            ' Ends when the path runs out, which leads to -1.
            While (tempStreams.Count > 0)
                ' Only trunk streams can add to or match the position; branch and bypass streams
                ' are passed over.
                If tempStreams.Item(0).TrunkBranchOrBypass = TrunkBranchOrBypass.Trunk Then
                    'Stream is on the trunk
                    If (_CurrentNetwork.IsStreamConnectedToIUnit(tempStreams.Item(0))) Then
                        ' The counter starts at 0 and is incremented before the test, so the first
                        ' counted node is 1.
                        nodePosition += 1
                        ' A stream whose connector resolves to no unit still takes up its position
                        ' but cannot match.
                        testunit = FindIUnitByStream(tempStreams.Item(0))
                        If testunit IsNot Nothing Then
                            ' Units are compared by GUID, not by reference.
                            If unit.GUID = testunit.GUID Then
                                Return nodePosition
                            End If
                        End If
                        ' Not the unit sought; continue downstream.
                        tempStreams = _CurrentNetwork.FindNextStreams(tempStreams.Item(0))

                    Else
                        If _CurrentNetwork.IsSplittingPoint(tempStreams(0).To) Then
                            ' A splitting point takes up a position but never matches a unit.
                            nodePosition += 1
                            tempStreams = _CurrentNetwork.FindNextStreams(tempStreams.Item(0))

                        Else
                            ' Trunk stream with neither unit nor split: no position.
                            tempStreams = _CurrentNetwork.FindNextStreams(tempStreams.Item(0))
                        End If

                    End If
                Else
                    'Stream is not on the trunk and has no node
                    tempStreams = _CurrentNetwork.FindNextStreams(tempStreams.Item(0))
                End If
            End While

            ' The unit is not on this group's trunk, for instance because it sits on a branch.
            Return -1
        End Function


        ''' <summary>
        ''' Returns the node position on the branch of the given unit.
        ''' </summary>
        ''' <param name="iExchanger">An exchanger.</param>
        ''' <param name="currentStream">A stream.</param>
        ''' <returns>The node position if found else returns -1</returns>
        Private Function GetIUnitNodePositionOnBranch(iExchanger As IUnit, currentStream As Stream) As Integer
            ' iExchanger is only checked for Nothing; the count depends only on currentStream,
            ' which must be a branch stream.
            If (iExchanger Is Nothing) OrElse (currentStream Is Nothing) OrElse
              (currentStream.TrunkBranchOrBypass <> TrunkBranchOrBypass.Branch) Then
                ' -1 marks invalid input.
                Return -1
            End If

            ' The starting stream counts as position 1.
            Dim result As Integer = 1
            ' The walk goes upstream, checking each predecessor before deciding whether to count
            ' it.
            Dim previous As List(Of Stream) = _CurrentNetwork.FindPreviousStreams(currentStream)
            ' The loop ends only through the Return below.
            While True
                ' The walk stops at a merge or the path start (count not 1), at a stream leaving a
                ' splitting point, or at the trunk. Example: split → b1 → b2 → current, b2
                ' connected to a unit: start 1, b2 makes 2, and b1 stops the walk because it
                ' leaves the split, so 2 is returned whether or not b1 is connected.
                If (previous.Count <> 1) _
                 OrElse
                 _CurrentNetwork.IsSplittingPoint(previous(0).From) OrElse
                 (previous(0).TrunkBranchOrBypass = TrunkBranchOrBypass.Trunk) Then
                    ' result is at least 1 for any valid input.
                    Return result
                Else
                    ' Only predecessors connected to a unit add to the position; plain segments
                    ' are passed through.
                    If _CurrentNetwork.IsStreamConnectedToIUnit(previous(0)) Then
                        result += 1
                    End If
                    ' Continue with the single predecessor.
                    previous = _CurrentNetwork.FindPreviousStreams(previous(0))
                End If
            End While
        End Function

        ''' <summary>
        ''' Walks upstream from currentStream, always following the first predecessor, and returns
        ''' the first stream whose From is a splitting or merging point; that stream identifies the
        ''' branch in GetCorresponding*Exchanger. It returns Nothing for Nothing input or when the
        ''' path start is reached first.
        ''' </summary>
        Private Function GetFirstBranchStream(currentStream As Stream) As Stream
            If currentStream Is Nothing Then
                Return Nothing
            End If

            ' Predecessors of the stream under test; their count is checked before the stream's
            ' own From.
            Dim previousStreams As List(Of Stream) = _CurrentNetwork.FindPreviousStreams(currentStream)
            ' The input itself is returned when it already starts at a splitting or merging point
            ' and has a predecessor.
            Dim tempStream As Stream = currentStream

            While True
                ' No predecessor means the path start was reached without meeting a split or
                ' merge, and the result is Nothing.
                If previousStreams.Count = 0 Then
                    ' Leaves the loop to the final Nothing.
                    Exit While

                ElseIf _CurrentNetwork.IsSplittingPoint(tempStream.From) Then
                    ' meeting point with trunk
                    Return tempStream

                ElseIf _CurrentNetwork.IsMergingPoint(tempStream.From) Then
                    ' meeting point with trunk
                    Return tempStream
                Else
                    ' Step one stream upstream along the first predecessor.
                    tempStream = previousStreams(0)
                    previousStreams = _CurrentNetwork.FindPreviousStreams(tempStream)
                End If
            End While
            ' Reached only from the path-start case.
            Return Nothing
        End Function

        ''' <summary>
        ''' Minimum approach temperature in kelvin between a hot and a cold stream group: the
        ''' DTMinMatrix entry, lowered to the smallest existing temperature difference of any
        ''' exchanger already joining the two groups. Example: matrix value 10 K and one exchanger
        ''' with differences of 8 K and 12 K gives 8 K.
        ''' </summary>
        Private Function GetIJDtMin(hotStream As StreamGroup, coldStream As StreamGroup) As Decimal
            ' A Nothing group gives 0 instead of a lookup.
            If hotStream Is Nothing OrElse coldStream Is Nothing Then
                Return 0
            End If
            ' The matrix is indexed cold group first, then hot group. It is indexed directly with
            ' no ContainsKey guard, unlike GetUIDtMin and GetUJDtMin.
            Dim dtMin As Decimal = _CurrentNetwork.DTMinMatrix(coldStream.GUID)(hotStream.GUID).Value(DeltaTemperature.Unit.Kelvin)

            ' Every exchanger in the network is checked, so several matches can each lower the
            ' result.
            For Each unit As INetworkItem In _CurrentNetwork.NetworkItems.Values
                Dim exchanger As Exchanger = TryCast(unit, Exchanger)
                If exchanger Is Nothing Then
                    Continue For
                End If
                ' From is matched against the hot group and To against the cold group, as in
                ' GetCorrespondingMExchanger.
                Dim currenthotStream As Stream = _CurrentNetwork.FindStreamByStreamLabelConnector(exchanger.From)
                Dim currentColdStream As Stream = _CurrentNetwork.FindStreamByStreamLabelConnector(exchanger.To)

                ' Only exchangers with both sides connected and in the given groups take part.
                If currenthotStream IsNot Nothing AndAlso currentColdStream IsNot Nothing AndAlso
                    hotStream.GUID = currenthotStream.StreamGroupId AndAlso
                    coldStream.GUID = currentColdStream.StreamGroupId Then

                    ' The calculator registered for the exchanger provides its existing
                    ' temperature differences.
                    Dim calculator As ExchangerEditorCalculator = TryCast(_CurrentNetwork.FindUnknownsCalculatorByIUnitId(exchanger.GUID), ExchangerEditorCalculator)
                    ' Unknowns are recalculated first so ExistingDT1 and ExistingDT2 reflect the
                    ' current network state.
                    calculator.CalculateUnknowns()
                    ' Both end differences are considered, because either end can be the tighter
                    ' one.
                    dtMin = Math.Min(dtMin, calculator.ExistingDT1.Value(DeltaTemperature.Unit.Kelvin))
                    dtMin = Math.Min(dtMin, calculator.ExistingDT2.Value(DeltaTemperature.Unit.Kelvin))
                End If
            Next

            ' Never above the matrix value.
            Return dtMin
        End Function

#End Region

#Region "GetAllPinchingExchangers"
        ''' <summary>
        '''   This finds the pinching exchangers for the given work in GAMS
        ''' </summary>
        ''' <param name="workingDirectory"> path to the "designs" folder for a HENS unit</param>
        ''' <remarks></remarks>
        Public Function GetPinchingExchangers(workingDirectory As String) As IEnumerable(Of Exchanger)
            ' Exchangers are collected in the order first found across the eight variables; the
            ' Contains checks below keep each exchanger once.
            Dim queryResults As New List(Of Exchanger)

            ' Every exception is rethrown unchanged, and the Finally below releases the GAMS
            ' objects either way.
            Try
                ' One flag chooses both the model file and the job text, so the two always match.
                Dim status As Boolean = _CurrentNetwork.ContainsSegmentation()
                'read the gams model from a file
                Dim path As String = My.Application.Info.DirectoryPath
                ' Absolute path of the chosen model file in the application folder.
                Dim gamsModelPath As String
                ' Segmented networks use the segmentation model file.
                If status Then
                    gamsModelPath = path & PATH_WITHSEGMENTATION
                Else
                    gamsModelPath = path & PATH_WITHOUTSEGMENTATION
                End If
                ' A missing model file means no solve can run: it reaches the caller, and the
                ' retrofit page shows it through its own error path.
                If Not IO.File.Exists(gamsModelPath) Then
                    ' The model file is then copied into workingDirectory without overwrite, so a
                    ' Model.g00 already in that folder makes File.Copy throw IOException.
                    Throw New IO.FileNotFoundException("The GAMS model file " & gamsModelPath & " is missing.", gamsModelPath)
                End If
                'check that the path to GAMS has been set
                VerifyGAMSPath()

                'copy the gamsModel to the gamsDir
                IO.File.Copy(gamsModelPath, workingDirectory & PROPERTY_MODEL_FILENAME)
                'set up GAMS workspace
                _WorkSpace = New GAMSWorkspace(workingDirectory)
                ' The workspace is rooted in the same folder the model was copied into; this
                ' database's Name is passed to the job through the gdxincname define below.
                _DB = _WorkSpace.AddDatabase
                ' Called after _DB exists and before the checkpoint and job are created.
                SetModelData(PinchGAMSModel.GetPinchingExchangers)
                'create a checkpoint in GAMS
                _CpBase = _WorkSpace.AddCheckpoint("Model")

                ' The job is added with the checkpoint _CpBase, using job text built by the loader
                ' that matches the model file.
                If status Then
                    _GamsJob = _WorkSpace.AddJobFromString(LoadModelWithSegmentationData(), _CpBase)
                Else
                    _GamsJob = _WorkSpace.AddJobFromString(LoadModelWithoutSegmentationData(), _CpBase)
                End If

                'set some options
                _Opt = _WorkSpace.AddOptions()
                ' Gives the job text the database name under gdxincname, and Run below receives
                ' the same database.
                _Opt.Defines.Add("gdxincname", _DB.Name)
                ' The cbc solver is used for every model type.
                _Opt.AllModelTypes = "cbc"
                ' The licence option points to a file in the user's temp folder.
                _Opt.License = IO.Path.GetTempPath() & "INTDEP.dll"
                ' Runs the job synchronously; a failure surfaces as GAMSException and reaches the
                ' caller.
                _GamsJob.Run(_Opt, _DB)
                'Here's where we obtain the results by querying the job results for the P variables
                Dim varE As GAMSSymbolEnumerator
                ' Each result variable is read the same way: records with level 0 are skipped, and
                ' the four keys of the rest go to the lookup matching that variable's kind of
                ' match.
                varE = CType(_GamsJob.OutDB.GetVariable("p1"), GAMSSymbol).GetEnumerator
                ' MoveNext returns False once every record of the variable has been read.
                While (varE.MoveNext)
                    Dim currentvar As GAMSVariableRecord = CType(varE.Current, GAMSVariableRecord)
                    ' Only records with a non-zero level name a pinching exchanger.
                    If (currentvar.Level = 0) Then
                        Continue While
                    End If
                    ' p1 and p2 name trunk-to-trunk matches: hot group, cold group, hot position,
                    ' cold position.
                    Dim ex As Exchanger = GetCorrespondingMExchanger(currentvar.Keys(0).ToString, currentvar.Keys(1).ToString, currentvar.Keys(2).ToString, currentvar.Keys(3).ToString)

                    If ex Is Nothing Then
                        Continue While
                    End If
                    ' An exchanger already added from an earlier record or variable is not added
                    ' again.
                    If Not queryResults.Contains(ex) Then
                        queryResults.Add(ex)
                    End If
                End While

                ' p2 is read exactly as p1 and feeds the same result list.
                varE = CType(_GamsJob.OutDB.GetVariable("p2"), GAMSSymbol).GetEnumerator
                While (varE.MoveNext)
                    Dim currentvar As GAMSVariableRecord = CType(varE.Current, GAMSVariableRecord)
                    If (currentvar.Level = 0) Then
                        Continue While
                    End If
                    Dim ex As Exchanger = GetCorrespondingMExchanger(currentvar.Keys(0).ToString, currentvar.Keys(1).ToString, currentvar.Keys(2).ToString, currentvar.Keys(3).ToString)
                    If ex Is Nothing Then
                        Continue While
                    End If
                    If Not queryResults.Contains(ex) Then
                        queryResults.Add(ex)
                    End If
                End While

                ' p1sa and p2sa name matches whose hot side is on a branch, so their first key is
                ' a branch stream id.
                varE = CType(_GamsJob.OutDB.GetVariable("p1sa"), GAMSSymbol).GetEnumerator
                While (varE.MoveNext)
                    Dim currentvar As GAMSVariableRecord = CType(varE.Current, GAMSVariableRecord)
                    If (currentvar.Level = 0) Then
                        Continue While
                    End If
                    ' Keys are passed in order: hot branch, cold group, branch position, trunk
                    ' position.
                    Dim ex As Exchanger = GetCorrespondingMshpExchanger(currentvar.Keys(0).ToString, currentvar.Keys(1).ToString, currentvar.Keys(2).ToString, currentvar.Keys(3).ToString)

                    If ex Is Nothing Then
                        Continue While
                    End If
                    If Not queryResults.Contains(ex) Then
                        queryResults.Add(ex)
                    End If
                End While
                ' p2sa is handled exactly as p1sa.
                varE = CType(_GamsJob.OutDB.GetVariable("p2sa"), GAMSSymbol).GetEnumerator
                While (varE.MoveNext)
                    Dim currentvar As GAMSVariableRecord = CType(varE.Current, GAMSVariableRecord)
                    If (currentvar.Level = 0) Then
                        Continue While
                    End If
                    Dim ex As Exchanger = GetCorrespondingMshpExchanger(currentvar.Keys(0).ToString, currentvar.Keys(1).ToString, currentvar.Keys(2).ToString, currentvar.Keys(3).ToString)
                    If ex Is Nothing Then
                        Continue While
                    End If
                    If Not queryResults.Contains(ex) Then
                        queryResults.Add(ex)
                    End If
                End While
                ' p1sb and p2sb name matches whose cold side is on a branch.
                varE = CType(_GamsJob.OutDB.GetVariable("p1sb"), GAMSSymbol).GetEnumerator
                While (varE.MoveNext)
                    Dim currentvar As GAMSVariableRecord = CType(varE.Current, GAMSVariableRecord)
                    If (currentvar.Level = 0) Then
                        Continue While
                    End If
                    ' Keys are passed in order: hot group, cold branch, trunk position, branch
                    ' position.
                    Dim ex As Exchanger = GetCorrespondingMscpExchanger(currentvar.Keys(0).ToString, currentvar.Keys(1).ToString, currentvar.Keys(2).ToString, currentvar.Keys(3).ToString)
                    If ex Is Nothing Then
                        Continue While
                    End If
                    If Not queryResults.Contains(ex) Then
                        queryResults.Add(ex)
                    End If
                End While

                ' p2sb is handled exactly as p1sb.
                varE = CType(_GamsJob.OutDB.GetVariable("p2sb"), GAMSSymbol).GetEnumerator
                While (varE.MoveNext)
                    Dim currentvar As GAMSVariableRecord = CType(varE.Current, GAMSVariableRecord)
                    If (currentvar.Level = 0) Then
                        Continue While
                    End If
                    Dim ex As Exchanger = GetCorrespondingMscpExchanger(currentvar.Keys(0).ToString, currentvar.Keys(1).ToString, currentvar.Keys(2).ToString, currentvar.Keys(3).ToString)
                    If ex Is Nothing Then
                        Continue While
                    End If
                    If Not queryResults.Contains(ex) Then
                        queryResults.Add(ex)
                    End If
                End While

                ' p1sc and p2sc name matches with both sides on branches.
                varE = CType(_GamsJob.OutDB.GetVariable("p1sc"), GAMSSymbol).GetEnumerator
                While (varE.MoveNext)
                    Dim currentvar As GAMSVariableRecord = CType(varE.Current, GAMSVariableRecord)
                    If (currentvar.Level = 0) Then
                        Continue While
                    End If
                    ' Keys are passed in order: hot branch, cold branch, and the two branch
                    ' positions.
                    Dim ex As Exchanger = GetCorrespondingMshcExchanger(currentvar.Keys(0).ToString, currentvar.Keys(1).ToString, currentvar.Keys(2).ToString, currentvar.Keys(3).ToString)
                    If ex Is Nothing Then
                        Continue While
                    End If
                    If Not queryResults.Contains(ex) Then
                        queryResults.Add(ex)
                    End If
                End While

                ' p2sc is handled exactly as p1sc.
                varE = CType(_GamsJob.OutDB.GetVariable("p2sc"), GAMSSymbol).GetEnumerator
                While (varE.MoveNext)
                    Dim currentvar As GAMSVariableRecord = CType(varE.Current, GAMSVariableRecord)
                    If (currentvar.Level = 0) Then
                        Continue While
                    End If
                    Dim ex As Exchanger = GetCorrespondingMshcExchanger(currentvar.Keys(0).ToString, currentvar.Keys(1).ToString, currentvar.Keys(2).ToString, currentvar.Keys(3).ToString)
                    If ex Is Nothing Then
                        Continue While
                    End If
                    If Not queryResults.Contains(ex) Then
                        queryResults.Add(ex)
                    End If
                End While

            Catch ex As IO.FileNotFoundException
                ' Throw without an argument keeps the original stack trace; the Finally still
                ' runs.
                Throw
            Catch ex As GAMSException
                ' GAMS could not run the job (no GAMS system, licence, model): the retrofit page
                ' shows the message through its own error path.
                Throw
            Catch ex As Exception
                ' Any other failure, including IOException from the copy, is rethrown as is.
                Throw
            Finally
                ' All GAMS state is dropped so the next call builds its own workspace; only the
                ' database and options are disposed here.
                _WorkSpace = Nothing
                ' _DB can be Nothing if the failure came before AddDatabase.
                If _DB IsNot Nothing Then
                    _DB.Dispose()
                End If
                _DB = Nothing
                _CpBase = Nothing
                _GamsJob = Nothing
                ' _Opt is Nothing when the failure came before AddOptions.
                If _Opt IsNot Nothing Then
                    _Opt.Dispose()
                End If
                _Opt = Nothing
            End Try

            ' Reached only without an exception; the list may be empty when no record had a
            ' non-zero level or none resolved to an exchanger.
            Return queryResults
        End Function

#End Region

#Region "Diagnostics Methods"

        ''' <summary>
        ''' Minimum approach temperature in kelvin between a hot stream group and a cold utility:
        ''' the DTMinMatrix entry, lowered by each cooler that joins the two. Only ExistingDT2 of
        ''' each cooler is considered.
        ''' </summary>
        Private Function GetUIDtMin(hotStream As StreamGroup, coldUtility As UtilityStream) As Decimal
            ' A Nothing argument gives 0.
            If coldUtility Is Nothing OrElse hotStream Is Nothing Then
                Return 0
            End If

            ' A missing matrix row for the utility raises NullReferenceException before any
            ' lookup.
            If _CurrentNetwork.DTMinMatrix.ContainsKey(coldUtility.GUID) = False Then
                Throw New NullReferenceException
            End If
            ' A missing column for the hot group raises the same exception.
            If _CurrentNetwork.DTMinMatrix(coldUtility.GUID).ContainsKey(hotStream.GUID) = False Then
                Throw New NullReferenceException
            End If

            ' The matrix is indexed with the cold side (the utility) first, as in GetIJDtMin.
            Dim dtMin As Decimal = _CurrentNetwork.DTMinMatrix(coldUtility.GUID)(hotStream.GUID).Value(DeltaTemperature.Unit.Kelvin)

            ' Every cooler in the network is checked.
            For Each unit As INetworkItem In _CurrentNetwork.NetworkItems.Values
                Dim cooler As Cooler = TryCast(unit, Cooler)
                If cooler Is Nothing Then
                    Continue For
                End If
                Dim currenthotStream As Stream = Nothing
                ' The cooler's process stream is fetched by StreamId.
                _CurrentNetwork.NetworkItems.TryGetValue(cooler.StreamId, currenthotStream)

                ' And evaluates both comparisons, so the cooler's stream is read even when the
                ' utility does not match.
                If coldUtility.GUID = cooler.UtilityStreamId And
                    hotStream.GUID = currenthotStream.StreamGroupId Then
                    ' The utility exchanger calculator registered for this cooler supplies its
                    ' temperature differences.
                    Dim calculator As UtilityExchangerEditorCalculator = TryCast(_CurrentNetwork.FindUnknownsCalculatorByIUnitId(cooler.GUID), UtilityExchangerEditorCalculator)
                    ' Recalculated first so ExistingDT2 is current.
                    calculator.CalculateUnknowns()
                    ' Only the DT2 end of a cooler lowers the minimum.
                    dtMin = Math.Min(dtMin, calculator.ExistingDT2.Value(DeltaTemperature.Unit.Kelvin))
                End If
            Next

            ' Never above the matrix value.
            Return dtMin
        End Function

        ''' <summary>
        ''' Mirror of GetUIDtMin for a hot utility and a cold stream group, using heaters and their
        ''' ExistingDT1.
        ''' </summary>
        Private Function GetUJDtMin(hotUtility As UtilityStream, coldStream As StreamGroup) As Decimal
            ' A Nothing argument gives 0.
            If hotUtility Is Nothing OrElse coldStream Is Nothing Then
                Return 0
            End If
            ' Here the cold stream group is the row key and the utility the column key; a missing
            ' entry raises NullReferenceException.
            If _CurrentNetwork.DTMinMatrix.ContainsKey(coldStream.GUID) = False Then
                Throw New NullReferenceException
            End If
            If _CurrentNetwork.DTMinMatrix(coldStream.GUID).ContainsKey(hotUtility.GUID) = False Then
                Throw New NullReferenceException
            End If

            ' Starting value before heaters lower it.
            Dim dtMin As Decimal = _CurrentNetwork.DTMinMatrix(coldStream.GUID)(hotUtility.GUID).Value(DeltaTemperature.Unit.Kelvin)

            For Each unit As INetworkItem In _CurrentNetwork.NetworkItems.Values
                Dim heater As Heater = TryCast(unit, Heater)
                If heater Is Nothing Then
                    Continue For
                End If

                Dim currentColdStream As Stream = Nothing
                ' The heater's process stream is fetched by StreamId.
                _CurrentNetwork.NetworkItems.TryGetValue(heater.StreamId, currentColdStream)

                ' Both conditions are always evaluated because And does not short-circuit.
                If hotUtility.GUID = heater.UtilityStreamId And
                    coldStream.GUID = currentColdStream.StreamGroupId Then
                    ' The utility exchanger calculator registered for this heater supplies its
                    ' temperature differences.
                    Dim calculator As UtilityExchangerEditorCalculator = TryCast(_CurrentNetwork.FindUnknownsCalculatorByIUnitId(heater.GUID), UtilityExchangerEditorCalculator)
                    calculator.CalculateUnknowns()
                    ' Only the DT1 end of a heater lowers the minimum.
                    dtMin = Math.Min(dtMin, calculator.ExistingDT1.Value(DeltaTemperature.Unit.Kelvin))
                End If
            Next

            ' Never above the matrix value.
            Return dtMin
        End Function

#End Region

    End Class
End Namespace
