' Finds and compares retrofit opportunities in a heat-exchanger design network. ChangeDetector is
' the base for detectors that turn a network and a set of pinched exchanger GUIDs into
' RetrofitOption results. It supplies shared tests on network topology: whether another exchanger
' links the same hot and cold stream groups in the same order, whether an exchanger can be added
' without looping back onto a cold stream, and whether two stream groups can match at all under
' the match constraints and DTmin. It also clones networks for retrofitting and removes duplicate
' options. RetrofitOptionEqualityComparer wraps RetrofitOptionComparer, which decides equality
' from the retrofitted exchanger's neighbours and caches lookups for one network at a time.
Imports GalviNor.Units

Namespace HeatExchange.PinchII.Model
    ''' <summary>
    ''' Base class for classes capable of detecting opportunities to retrofit to improve matching.
    ''' </summary>
    ''' <remarks></remarks>
    Public MustInherit Class ChangeDetector

        ''' <summary>
        ''' Detects change opportunities.
        ''' </summary>
        ''' <param name="network"></param>
        ''' <param name="pinchingExchangers">Exchangers that are pinched.</param>
        ''' <remarks>Exchangers that don't have any linked pinches are not considered.</remarks>
        Public MustOverride Function DetectsChanges(
                    ByVal network As ADesignNetwork,
                    ByVal pinchingExchangers As IEnumerable(Of Guid)) As IEnumerable(Of RetrofitOption)

        ''' <summary>
        ''' Tests wether the exchanger matches the necessary cross exchanger criterium for changes.
        ''' </summary>
        ''' <param name="exchanger"></param>
        ''' <param name="network"></param>
        ''' <returns></returns>
        ''' <remarks>
        ''' An exchanger is a possible cross exchanger if there is another exchanger that has its hot stream on the same stream group of that has its coldstreams on the same group and the 
        ''' been or cold side is not is neither side of the given exchanger.
        ''' </remarks>
        Protected Function IsCrossExchanger(ByVal exchanger As Exchanger, ByVal network As ADesignNetwork) As Boolean
            ' A missing exchanger or network gives False instead of an exception, so callers can
            ' pass lookups that may fail.
            If IsNothing(exchanger) OrElse IsNothing(network) Then Return False
            ' The stream on the exchanger's From connector is treated as the hot side and the
            ' stream on its To connector as the cold side. The same convention is used for every
            ' other exchanger below.
            Dim hotStream As Stream = network.FindStreamByStreamLabelConnector(exchanger.From)
            Dim coldStream As Stream = network.FindStreamByStreamLabelConnector(exchanger.To)
            ' Both connector GUIDs must be keys of NetworkItems that name ExchangerConnector
            ' items, because CType raises an exception for any other item type. The connectors are
            ' read before the null check on the streams.
            Dim fromConnectorOriginal As ExchangerConnector = CType(network.NetworkItems(exchanger.From), ExchangerConnector)
            Dim toConnectorOriginal As ExchangerConnector = CType(network.NetworkItems(exchanger.To), ExchangerConnector)


            If (IsNothing(hotStream) OrElse IsNothing(coldStream)) Then Return False
            Dim otherExchanger As Exchanger = Nothing
            Dim otherHotStream As Stream = Nothing
            Dim otherColdStream As Stream = Nothing
            Dim otherFromConnectorOriginal As ExchangerConnector = Nothing
            Dim otherToConnectorOriginal As ExchangerConnector = Nothing

            ' Every exchanger in the network except the given one is checked, and the first
            ' qualifying partner ends the search. Items that are not exchangers, or whose streams
            ' cannot be resolved, are skipped.
            For Each networkItem As INetworkItem In network.NetworkItems.Values
                If networkItem.GUID = exchanger.GUID Then Continue For
                otherExchanger = TryCast(networkItem, Exchanger)
                If otherExchanger Is Nothing Then
                    Continue For
                End If
                otherHotStream = network.FindStreamByStreamLabelConnector(otherExchanger.From)
                otherColdStream = network.FindStreamByStreamLabelConnector(otherExchanger.To)
                If otherHotStream Is Nothing OrElse otherColdStream Is Nothing Then Continue For

                ' The candidate qualifies only when it links the same hot stream group and the
                ' same cold stream group as the given exchanger. Two exchangers on different
                ' streams of the same groups therefore still count.
                If otherHotStream.StreamGroupId = hotStream.StreamGroupId AndAlso otherColdStream.StreamGroupId = coldStream.StreamGroupId Then
                    otherFromConnectorOriginal = CType(network.NetworkItems(otherExchanger.From), ExchangerConnector)
                    otherToConnectorOriginal = CType(network.NetworkItems(otherExchanger.To), ExchangerConnector)
                    ' Or evaluates both calls. If either the hot pair or the cold pair sits on
                    ' parallel branches of one split, the two exchangers have no upstream or
                    ' downstream order on that side, so the candidate is skipped.
                    If AreOnSameSplitLevelButDifferentBranch(hotStream, otherHotStream, network) _
                            Or AreOnSameSplitLevelButDifferentBranch(coldStream, otherColdStream, network) Then
                        Continue For
                    ElseIf Me.IsExchangerLocatedBefore(fromConnectorOriginal, otherFromConnectorOriginal, network) = Me.IsExchangerLocatedBefore(toConnectorOriginal,
                                                                                                                                                   otherToConnectorOriginal,
                                                                                                                                                   network) Then
                        Return True
                    End If
                End If
            Next
            ' Reached when no exchanger on the same pair of groups passed the order test,
            ' including when the network holds no other exchanger.
            Return False
        End Function

        ''' <summary>
        ''' Returns True only when both streams are branches and walking upstream from each one ends
        ''' at the same first non-branch stream, without either walk passing through the other
        ''' stream. For example, with trunk T split into branches B1 and B2, both walks end at T, so
        ''' the result is True. Two sub-branches B2a and B2b of a further split of B2 give False,
        ''' because the second walk meets B2, which the first walk recorded.
        ''' </summary>
        Private Function AreOnSameSplitLevelButDifferentBranch(stream1 As Stream, stream2 As Stream, network As ADesignNetwork) As Boolean
            If stream1 Is Nothing OrElse stream2 Is Nothing Then Return False

            ' A trunk or bypass stream is never treated as a parallel branch, so any non-branch
            ' input returns False immediately.
            If stream1.TrunkBranchOrBypass <> TrunkBranchOrBypass.Branch OrElse Not stream2.TrunkBranchOrBypass = TrunkBranchOrBypass.Branch Then
                Return False
            Else
                ' Despite its name, stream2Understream starts at stream1 and climbs its ancestors.
                ' Only the first previous stream is followed at each step.
                Dim stream2Understream As Stream = stream1
                Dim stream1UpperStreams As List(Of Stream) = Nothing
                Dim stream1UpperStreamsGuids As List(Of Guid) = New List(Of Guid)()
                While stream2Understream.TrunkBranchOrBypass = TrunkBranchOrBypass.Branch
                    stream1UpperStreams = network.FindPreviousStreams(stream2Understream)
                    If stream1UpperStreams.Count = 0 Then Exit While
                    stream2Understream = stream1UpperStreams(0)
                    ' Records each branch ancestor of stream1, but not stream1 itself, so the
                    ' second walk can detect a shared branch ancestor. Contains keeps a GUID from
                    ' being added twice.
                    If stream2Understream.TrunkBranchOrBypass = TrunkBranchOrBypass.Branch AndAlso stream1UpperStreamsGuids.Contains(stream2Understream.GUID) = False Then
                        stream1UpperStreamsGuids.Add(stream2Understream.GUID)
                    End If

                    ' If stream2 is an ancestor of stream1, they lie on one path rather than on
                    ' parallel branches.
                    If stream2Understream.GUID = stream2.GUID Then
                        Return False
                    End If
                End While

                Dim value As List(Of Stream) = Nothing

                ' stream1Understream starts at stream2 and climbs its ancestors in the same way,
                ' stopping at the first non-branch stream or at a stream with no previous stream.
                Dim stream1Understream As Stream = stream2
                While stream1Understream.TrunkBranchOrBypass = TrunkBranchOrBypass.Branch
                    value = network.FindPreviousStreams(stream1Understream)
                    If value.Count = 0 Then Exit While
                    stream1Understream = value(0)
                    ' Meeting a branch ancestor already seen from stream1 means both streams hang
                    ' below a common branch, so this returns False.
                    If stream1Understream.TrunkBranchOrBypass = TrunkBranchOrBypass.Branch AndAlso stream1UpperStreamsGuids.Contains(stream1Understream.GUID) Then
                        Return False
                    End If

                    If stream1Understream.GUID = stream1.GUID Then
                        Return False
                    End If
                End While

                ' Both walks stopped at the same stream, which is normally the trunk the split
                ' leaves from. Stopping at different streams means the two streams are not under
                ' the same split.
                If stream2Understream.GUID = stream1Understream.GUID Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Function

        ''' <summary>
        ''' Finds the stream attached to exchangerConn2 and the exchanger owning exchangerConn1,
        ''' then searches upstream of that stream for that exchanger. Any lookup that fails gives
        ''' False.
        ''' </summary>
        Private Function IsExchangerLocatedBefore(ByVal exchangerConn1 As ExchangerConnector, ByVal exchangerConn2 As ExchangerConnector, ByVal network As ADesignNetwork) As Boolean
            If exchangerConn1 Is Nothing OrElse exchangerConn2 Is Nothing Then Return False
            Dim exchanger2Stream As Stream = network.FindStreamByStreamLabelConnector(exchangerConn2.GUID)
            If exchanger2Stream Is Nothing Then Return False
            Dim exchangerToTest As Exchanger = network.FindExchangerByExchangerConnector(exchangerConn1.GUID)
            If exchangerToTest Is Nothing Then Return False
            Return Me.IsPrecedesByExchanger(exchanger2Stream, network, exchangerToTest)
        End Function

        ''' <summary>
        ''' Depth-first search over all upstream paths. The stream itself is checked first, then
        ''' each previous stream recursively, and the first hit returns True. A stream with no
        ''' previous streams whose connector does not belong to the exchanger gives False.
        ''' </summary>
        Private Function IsPrecedesByExchanger(ByVal stream As Stream, ByVal network As ADesignNetwork, ByVal exchanger As Exchanger) As Boolean
            If stream Is Nothing OrElse network Is Nothing OrElse exchanger Is Nothing Then Return False
            ' The connector that FindStreamLabelConnectorByStream gives for the stream is matched
            ' against the exchanger. Connectors that are not exchanger connectors only pass the
            ' search on upstream.
            Dim fromConnector As IStreamLabelConnector = network.FindStreamLabelConnectorByStream(stream.GUID)
            If TypeOf fromConnector Is ExchangerConnector Then
                Dim exchangerFound As Exchanger = network.FindExchangerByExchangerConnector(CType(fromConnector, ExchangerConnector).GUID)
                If Not exchangerFound Is Nothing Then
                    If exchangerFound.GUID = exchanger.GUID Then Return True
                End If
            End If

            Dim previousStreams As List(Of Stream) = network.FindPreviousStreams(stream)
            For Each previousStream As Stream In previousStreams
                If IsPrecedesByExchanger(previousStream, network, exchanger) Then
                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' Filters retrofit options list by removing duplicate retrofit options.
        ''' Two retrofit options are considered equals if they have equal retrofitted networks.
        ''' </summary>
        ''' <param name="retrofitOptions">The list of retrofit options to be filtered.</param>
        ''' <remarks></remarks>
        Protected Overridable Sub FilterRetrofitOptions(ByRef retrofitOptions As List(Of RetrofitOption), ByVal equalityComparer As RetrofitOptionEqualityComparer)

            ' The options are copied first because the source list is cleared before Distinct is
            ' enumerated. Distinct reads from the copy, and the caller's same list object then
            ' receives the result.
            Dim retrofitOptionsTmp As New List(Of RetrofitOption)
            retrofitOptionsTmp.AddRange(retrofitOptions)
            retrofitOptions.Clear()
            ' Distinct keeps the first option of each equal group, in the original order. Because
            ' the comparer's GetHashCode always returns 0, each option is checked with Equals
            ' against every option kept so far.
            retrofitOptions.AddRange(retrofitOptionsTmp.Distinct(equalityComparer).ToList)
        End Sub

        ''' <summary>
        ''' Clones the original network and turn off its updating mode.
        ''' </summary>
        ''' <param name="originalNetwork"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Function CloneNetwork(ByVal originalNetwork As ADesignNetwork) As RetrofitNetwork
            ' A null network gives Nothing rather than a clone.
            If originalNetwork Is Nothing Then Return Nothing
            Dim retrofitNetwork As ADesignNetwork = New RetrofitNetwork(originalNetwork)
            ' A fresh GUID keeps the clone apart from the original and from other clones. Retrofit
            ' dictionaries and RetrofitOptionComparer's caches are keyed by network GUID.
            retrofitNetwork.GUID = Guid.NewGuid
            retrofitNetwork.GridDiagramModel = Nothing
            ' The clone is returned with updating still suspended. Edits made by a detector are
            ' therefore not processed as they are applied.
            retrofitNetwork.SuspendUpdating()
            Return CType(retrofitNetwork, RetrofitNetwork)
        End Function

        ''' <summary>
        ''' Tests weither an exchanger an be added in a network without making an impossible match.
        ''' </summary>
        ''' <param name="exchanger"></param>
        ''' <param name="network"></param>
        ''' <returns></returns>
        ''' <remarks>
        ''' If the hot stream of the given exchanger is only split once if and only if all match of the possible exchanger that has this split as a hot stream matches the cold stream of of the given
        ''' exchanger. This last test does not apply for exchanger that are on the same split level than the possible exchanger.
        ''' </remarks>
        Protected Function CanAddExchanger(ByVal exchanger As Exchanger, ByRef network As ADesignNetwork) As Boolean
            ' Returns False for a missing network or exchanger. Otherwise it returns False only
            ' when the given exchanger takes part in a pair that loops from one exchanger's hot
            ' side, through the next exchanger, back onto the first exchanger's cold stream.
            If IsNothing(network) Then Return False
            If exchanger Is Nothing Then Return False
            Dim nextStreams As List(Of Stream) = Nothing
            Dim hotStream As Stream
            Dim coldStream As Stream
            ' Each exchanger in the network is tried as the first exchanger of a pair, and its hot
            ' and cold streams are resolved from its From and To connectors.
            For Each networkItem In network.NetworkItems.Values
                Dim possibleExchanger As Exchanger = TryCast(networkItem, Exchanger)
                If possibleExchanger Is Nothing Then
                    Continue For
                End If
                hotStream = network.FindStreamByStreamLabelConnector(possibleExchanger.From)
                coldStream = network.FindStreamByStreamLabelConnector(possibleExchanger.To)

                ' Moves two stream segments downstream on the hot side, requiring exactly one next
                ' stream at each step. Any split or end of stream along the way skips this
                ' exchanger.
                nextStreams = network.FindNextStreams(hotStream)
                If nextStreams.Count <> 1 Then Continue For
                nextStreams = network.FindNextStreams(nextStreams(0))
                If nextStreams.Count <> 1 Then Continue For
                ' The connector found for the stream two segments downstream must belong to an
                ' exchanger, which becomes the second exchanger of the pair.
                Dim nextExchangerConnector As ExchangerConnector = TryCast(network.FindStreamLabelConnectorByStream(nextStreams(0).GUID), ExchangerConnector)

                If nextExchangerConnector Is Nothing Then Continue For
                Dim nextExchanger As Exchanger = network.FindExchangerByExchangerConnector(nextExchangerConnector.GUID)
                If nextExchanger Is Nothing Then Continue For
                ' Only pairs in which the given exchanger is either the first or the second
                ' exchanger matter. And evaluates both comparisons, and other pairs are skipped.
                If possibleExchanger.GUID <> exchanger.GUID And nextExchanger.GUID <> exchanger.GUID Then
                    Continue For
                End If

                Dim nextStreamFromNextExchanger As Stream = network.FindStreamByStreamLabelConnector(nextExchanger.From)
                Dim nextStreamToNextExchanger As Stream = network.FindStreamByStreamLabelConnector(nextExchanger.To)
                ' From the second exchanger's cold-side stream, moves two single segments
                ' downstream. Landing on the first exchanger's cold stream means the two
                ' exchangers would close a loop, so this returns False. For example, with E1
                ' hot-side-to E2 and E2's cold side leading two segments on to E1's cold stream,
                ' the result is False whenever the given exchanger is E1 or E2.
                nextStreams = network.FindNextStreams(nextStreamToNextExchanger)
                If nextStreams.Count <> 1 Then Continue For
                nextStreams = network.FindNextStreams(nextStreams(0))
                If nextStreams.Count <> 1 Then Continue For
                If nextStreams(0).GUID = coldStream.GUID Then
                    Return False
                End If
            Next
            ' No pair involving the given exchanger closed a loop, which also covers networks with
            ' no exchangers.
            Return True
        End Function

        Protected Enum EnumStreamGroupType
            Hot
            Cold
        End Enum

        ''' <summary>
        ''' Tests wether two stream groups are matching independently of a network.
        ''' </summary>
        ''' <param name="hotStreamGroup"></param>
        ''' <param name="coldStreamGroup"></param>
        ''' <param name="network"></param>
        ''' <returns></returns>
        ''' <remarks>
        ''' Calculations are based on the network DTmin parameter so if the given network is nothing they are both considered not being matching.
        ''' </remarks>
        Protected Shared Function IsPossibleMatch(ByVal hotStreamGroup As StreamGroup, ByVal coldStreamGroup As StreamGroup, ByVal network As ADesignNetwork) As Boolean
            ' A missing group or network means no match. The constraint and DTmin tables are
            ' indexed by cold group first, then hot group.
            If hotStreamGroup Is Nothing OrElse coldStreamGroup Is Nothing Then Return False
            If network Is Nothing Then Return False
            ' The pair must be present in MatchConstraints and marked as allowed. An absent entry
            ' counts the same as a forbidden one.
            If Not network.MatchConstraints.ContainsKey(coldStreamGroup.GUID) Then Return False
            If Not network.MatchConstraints(coldStreamGroup.GUID).ContainsKey(hotStreamGroup.GUID) Then Return False
            If Not network.MatchConstraints(coldStreamGroup.GUID).Item(hotStreamGroup.GUID) Then Return False
            Dim dTMin As DeltaTemperature = DeltaTemperature.Null
            ' A pair with no DTmin entry is treated as not matchable.
            If Not network.DTMinMatrix.ContainsKey(coldStreamGroup.GUID) Then Return False
            If Not network.DTMinMatrix(coldStreamGroup.GUID).ContainsKey(hotStreamGroup.GUID) Then Return False
            dTMin = CType(network.DTMinMatrix(coldStreamGroup.GUID).Item(hotStreamGroup.GUID).Clone(), DeltaTemperature)
            ' Invalid temperatures or DTmin also reject the match, so the comparison below only
            ' runs on valid numbers.
            If Not UnitUtil.AreValidNumbers(hotStreamGroup.InitialTemperature, coldStreamGroup.InitialTemperature, dTMin) Then Return False
            ' Compares in Celsius, and the inequality is strict. With hot 150 °C, cold 100 °C and
            ' DTmin 10 K, 150 > 110 gives True. A hot group at exactly 110 °C gives False.
            If hotStreamGroup.InitialTemperature.Value(Temperature.Unit.Celsius) > coldStreamGroup.InitialTemperature.Value(Temperature.Unit.Celsius) + dTMin.Value(DeltaTemperature.Unit.Celsius) Then
                Return True
            End If
            Return False
        End Function
    End Class

    ''' <summary>
    ''' Comparer of retrofit option used to test equality of retrofit options.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class RetrofitOptionComparer
        Implements IComparer(Of RetrofitOption)

        ''' <summary>
        ''' Dictionnary use to retreive the retrofitted exchanger guid of a retrofit network.
        ''' </summary>
        ''' <remarks>
        ''' The key is the retrofit network GUID, the value is the retrofitted exchanger GUID.
        ''' </remarks>
        Private _retrofitedDictionnary As Dictionary(Of Guid, Guid)
        ''' <summary>
        ''' These caches are keyed by stream GUID and hold the results of one retrofit network at
        ''' a time; they are cleared whenever another network is looked at.
        ''' </summary>
        Private _cachedNetworkGuid As Guid = Guid.Empty
        ''' <summary>
        ''' Values may be Nothing, which records that a search found no exchanger. A cache hit then
        ''' returns Nothing without walking the network again.
        ''' </summary>
        Private _nextExchangerDictionnary As Dictionary(Of Guid, Exchanger)
        Private _previousExchangerDictionnary As Dictionary(Of Guid, Exchanger)
        Private _streamToConnectorDictionnary As Dictionary(Of Guid, Guid)
        Private _streamFromConnectorDictionnary As Dictionary(Of Guid, Guid)

        ''' <summary>
        ''' The dictionary is stored by reference, so entries the caller adds later are seen by
        ''' Compare.
        ''' </summary>
        Public Sub New(ByVal retrofitedDictionnary As Dictionary(Of Guid, Guid))
            _retrofitedDictionnary = retrofitedDictionnary
            _nextExchangerDictionnary = New Dictionary(Of Guid, Exchanger)()
            _previousExchangerDictionnary = New Dictionary(Of Guid, Exchanger)()
            _streamToConnectorDictionnary = New Dictionary(Of Guid, Guid)()
            _streamFromConnectorDictionnary = New Dictionary(Of Guid, Guid)()
        End Sub

        ''' <summary>
        ''' The caches are keyed only by stream GUID, so they are cleared whenever another network
        ''' is used. This way an answer computed for one network is never returned for another.
        ''' Compare alternates between two networks, so the caches mainly help across repeated calls
        ''' on the same network.
        ''' </summary>
        Private Sub UseCachesOf(ByVal network As ADesignNetwork)
            If network.GUID = _cachedNetworkGuid Then Return
            _cachedNetworkGuid = network.GUID
            _nextExchangerDictionnary.Clear()
            _previousExchangerDictionnary.Clear()
            _streamToConnectorDictionnary.Clear()
            _streamFromConnectorDictionnary.Clear()
        End Sub

        ''' <summary>
        ''' Returns only 0 (equal) or -1 (different) and never a positive value, so it serves as an
        ''' equality test rather than an ordering. Two options are equal when their retrofitted
        ''' exchangers have the same neighbouring exchangers and outer connectors on both the hot
        ''' and cold streams. GUIDs from the two networks are compared directly, so equal results
        ''' need the same GUIDs in both.
        ''' </summary>
        Public Function Compare(x As RetrofitOption, y As RetrofitOption) As Integer Implements IComparer(Of RetrofitOption).Compare
            Dim xCrossExchanger As Exchanger = Nothing
            Dim xHotStream As Stream = Nothing
            Dim xColdStream As Stream = Nothing
            Dim xColdStreamPreviousExchanger As Exchanger = Nothing
            Dim xColdStreamNextExchanger As Exchanger = Nothing
            Dim xHotStreamPreviousExchanger As Exchanger = Nothing
            Dim xHotStreamNextExchanger As Exchanger = Nothing
            Dim xHotStreamFromConnectorOriginal As Guid = Nothing
            Dim xHotStreamToConnectorOriginal As Guid = Nothing
            Dim xColdStreamFromConnectorOriginal As Guid = Nothing
            Dim xColdStreamToConnectorOriginal As Guid = Nothing

            Dim yCrossExchanger As Exchanger = Nothing
            Dim yHotStream As Stream = Nothing
            Dim yColdStream As Stream = Nothing
            Dim yColdStreamPreviousExchanger As Exchanger = Nothing
            Dim yColdStreamNextExchanger As Exchanger = Nothing
            Dim yHotStreamPreviousExchanger As Exchanger = Nothing
            Dim yHotStreamNextExchanger As Exchanger = Nothing
            Dim yHotStreamFromConnectorOriginal As Guid = Nothing
            Dim yHotStreamToConnectorOriginal As Guid = Nothing
            Dim yColdStreamFromConnectorOriginal As Guid = Nothing
            Dim yColdStreamToConnectorOriginal As Guid = Nothing

            'Get the cross exchanger of the first retrofit option.
            If _retrofitedDictionnary.ContainsKey(x.RetrofitNetwork.GUID) Then
                ' The retrofitted exchanger is found through the network-GUID-to-exchanger-GUID
                ' dictionary. If either network is not registered there, or its exchanger is
                ' absent, the pair is reported as different.
                x.RetrofitNetwork.NetworkItems.TryGetValue(_retrofitedDictionnary(x.RetrofitNetwork.GUID), xCrossExchanger)
            End If
            'Get the cross exchanger of the second retrofit option.
            If _retrofitedDictionnary.ContainsKey(y.RetrofitNetwork.GUID) Then
                y.RetrofitNetwork.NetworkItems.TryGetValue(_retrofitedDictionnary(y.RetrofitNetwork.GUID), yCrossExchanger)
            End If

            'If a retrofitted exchanger is missing the options are different.
            If xCrossExchanger Is Nothing OrElse yCrossExchanger Is Nothing Then Return -1
            'Test weither matches didn't change.
            xHotStream = x.RetrofitNetwork.FindStreamByStreamLabelConnector(xCrossExchanger.From)
            xColdStream = x.RetrofitNetwork.FindStreamByStreamLabelConnector(xCrossExchanger.To)
            ' The option counts as different from all others unless its retrofitted exchanger
            ' joins a hot and cold stream group pair whose match constraint is True.
            If Not x.RetrofitNetwork.MatchConstraints(xColdStream.StreamGroupId)(xHotStream.StreamGroupId) Then Return -1
            'Test retrofit exchangers is null
            If xCrossExchanger Is Nothing Then Return -1
            'Second compare exchanger location
            '- Compare exchangers location on the hot streams.
            'First comapre next exchanger, if the next exchangers are not the same their location regarding the cross point are different.
            xHotStream = x.RetrofitNetwork.FindStreamByStreamLabelConnector(xCrossExchanger.From)

            ' The nearest exchangers before and after the retrofitted exchanger on its hot stream.
            ' When none exists, a placeholder exchanger with GUID Empty is used, so two options
            ' that both lack a neighbour compare as equal.
            xHotStreamNextExchanger = Me.GetNextNoRetrofitedExchanger(x.RetrofitNetwork, xHotStream)

            If xHotStreamNextExchanger Is Nothing Then
                xHotStreamNextExchanger = New Exchanger()
                xHotStreamNextExchanger.GUID = Guid.Empty
            End If

            xHotStreamPreviousExchanger = Me.GetPreviousNoRetrofitedExchanger(x.RetrofitNetwork, xHotStream)
            If xHotStreamPreviousExchanger Is Nothing Then
                xHotStreamPreviousExchanger = New Exchanger()
                xHotStreamPreviousExchanger.GUID = Guid.Empty
            End If

            xColdStream = x.RetrofitNetwork.FindStreamByStreamLabelConnector(xCrossExchanger.To)

            xColdStreamNextExchanger = Me.GetNextNoRetrofitedExchanger(x.RetrofitNetwork, xColdStream)

            If xColdStreamNextExchanger Is Nothing Then
                xColdStreamNextExchanger = New Exchanger()
                xColdStreamNextExchanger.GUID = Guid.Empty
            End If

            xColdStreamPreviousExchanger = Me.GetPreviousNoRetrofitedExchanger(x.RetrofitNetwork, xColdStream)
            If xColdStreamPreviousExchanger Is Nothing Then
                xColdStreamPreviousExchanger = New Exchanger()
                xColdStreamPreviousExchanger.GUID = Guid.Empty
            End If


            ' The outer connectors of the hot and cold streams, looked at one segment beyond each
            ' stream, make the last four items compared.
            xHotStreamFromConnectorOriginal = Me.GetStreamFromConnector(x.RetrofitNetwork, xHotStream)
            xHotStreamToConnectorOriginal = Me.GetStreamToConnector(x.RetrofitNetwork, xHotStream)
            xColdStreamFromConnectorOriginal = Me.GetStreamFromConnector(x.RetrofitNetwork, xColdStream)
            xColdStreamToConnectorOriginal = Me.GetStreamToConnector(x.RetrofitNetwork, xColdStream)

            ' The same eight values are collected for the second option, with the same Empty
            ' placeholders.
            yHotStream = y.RetrofitNetwork.FindStreamByStreamLabelConnector(yCrossExchanger.From)

            yHotStreamNextExchanger = Me.GetNextNoRetrofitedExchanger(y.RetrofitNetwork, yHotStream)

            If yHotStreamNextExchanger Is Nothing Then
                yHotStreamNextExchanger = New Exchanger()
                yHotStreamNextExchanger.GUID = Guid.Empty
            End If

            yHotStreamPreviousExchanger = Me.GetPreviousNoRetrofitedExchanger(y.RetrofitNetwork, yHotStream)
            If yHotStreamPreviousExchanger Is Nothing Then
                yHotStreamPreviousExchanger = New Exchanger()
                yHotStreamPreviousExchanger.GUID = Guid.Empty
            End If

            yColdStream = y.RetrofitNetwork.FindStreamByStreamLabelConnector(yCrossExchanger.To)

            yColdStreamNextExchanger = Me.GetNextNoRetrofitedExchanger(y.RetrofitNetwork, yColdStream)

            If yColdStreamNextExchanger Is Nothing Then
                yColdStreamNextExchanger = New Exchanger()
                yColdStreamNextExchanger.GUID = Guid.Empty
            End If

            yColdStreamPreviousExchanger = Me.GetPreviousNoRetrofitedExchanger(y.RetrofitNetwork, yColdStream)
            If yColdStreamPreviousExchanger Is Nothing Then
                yColdStreamPreviousExchanger = New Exchanger()
                yColdStreamPreviousExchanger.GUID = Guid.Empty
            End If

            yHotStreamFromConnectorOriginal = Me.GetStreamFromConnector(y.RetrofitNetwork, yHotStream)
            yHotStreamToConnectorOriginal = Me.GetStreamToConnector(y.RetrofitNetwork, yHotStream)
            yColdStreamFromConnectorOriginal = Me.GetStreamFromConnector(y.RetrofitNetwork, yColdStream)
            yColdStreamToConnectorOriginal = Me.GetStreamToConnector(y.RetrofitNetwork, yColdStream)

            ' All four neighbouring exchanger GUIDs must match, then all four connector GUIDs,
            ' before the options count as equal. The first mismatch returns -1.
            If xHotStreamNextExchanger.GUID = yHotStreamNextExchanger.GUID Then
                If xHotStreamPreviousExchanger.GUID = yHotStreamPreviousExchanger.GUID Then
                    If xColdStreamNextExchanger.GUID = yColdStreamNextExchanger.GUID Then
                        If xColdStreamPreviousExchanger.GUID = yColdStreamPreviousExchanger.GUID Then

                            If xHotStreamFromConnectorOriginal <> yHotStreamFromConnectorOriginal Then
                                'Hot stream from not equal.
                                Return -1
                            End If

                            If xHotStreamToConnectorOriginal <> yHotStreamToConnectorOriginal Then
                                'Hot stream to not equal.
                                Return -1
                            End If

                            If xColdStreamFromConnectorOriginal <> yColdStreamFromConnectorOriginal Then
                                'Cold stream from not equal.
                                Return -1
                            End If

                            If xColdStreamToConnectorOriginal <> yColdStreamToConnectorOriginal Then
                                Return -1
                            End If
                        Else
                            Return -1
                        End If
                    Else
                        Return -1
                    End If
                Else
                    Return -1
                End If
            Else
                Return -1
            End If

            Return 0
        End Function

        ''' <summary>
        ''' Follows the stream downstream until a stream whose connector belongs to an exchanger is
        ''' found. The walk stops with Nothing at any split or mixing point, that is, any step
        ''' without exactly one next stream or with a new stream that has more than one previous
        ''' stream. When the starting stream itself lacks exactly one next stream, Nothing is
        ''' returned without caching.
        ''' </summary>
        Protected Function GetNextNoRetrofitedExchanger(ByRef network As ADesignNetwork, ByVal stream As Stream) As Exchanger
            Me.UseCachesOf(network)
            If _nextExchangerDictionnary.ContainsKey(stream.GUID) Then
                Return _nextExchangerDictionnary.Item(stream.GUID)
            Else
                Dim nextExchanger As Exchanger = Nothing
                Dim nextStreams As New List(Of Stream)
                Dim previousStreams As New List(Of Stream)

                nextStreams = network.FindNextStreams(stream)
                If nextStreams.Count <> 1 Then
                    Return Nothing
                End If

                Do While True

                    Dim connector As IStreamLabelConnector = network.FindStreamLabelConnectorByStream(nextStreams(0).GUID)

                    ' nextExchanger stays Nothing until an exchanger connector is found, so
                    ' reaching the Else branch always means the current stream's connector was not
                    ' an exchanger connector.
                    If TypeOf connector Is ExchangerConnector Then
                        nextExchanger = network.FindExchangerByExchangerConnector(CType(connector, ExchangerConnector).GUID)
                    End If

                    If nextExchanger IsNot Nothing Then
                        ' The result is cached under the starting stream's GUID. Add is reached
                        ' only after the cache missed, so no key is added twice for one network.
                        _nextExchangerDictionnary.Add(stream.GUID, nextExchanger)
                        Return nextExchanger
                    Else
                        nextStreams = network.FindNextStreams(nextStreams(0))
                        If nextStreams.Count <> 1 Then
                            _nextExchangerDictionnary.Add(stream.GUID, Nothing)
                            Return Nothing
                        End If

                        previousStreams = network.FindPreviousStreams(nextStreams(0))
                        If previousStreams.Count <> 1 Then
                            _nextExchangerDictionnary.Add(stream.GUID, Nothing)
                            Return Nothing
                        End If
                    End If
                Loop
            End If
        End Function

        ''' <summary>
        ''' Mirror of GetNextNoRetrofitedExchanger walking upstream. Each step needs exactly one
        ''' previous stream, and the reached stream must have exactly one next stream. An uncached
        ''' Nothing is returned when the starting stream lacks a single previous stream.
        ''' </summary>
        Protected Function GetPreviousNoRetrofitedExchanger(ByRef network As ADesignNetwork, ByVal stream As Stream) As Exchanger
            Me.UseCachesOf(network)
            If _previousExchangerDictionnary.ContainsKey(stream.GUID) Then
                Return _previousExchangerDictionnary.Item(stream.GUID)
            Else
                Dim previousExchanger As Exchanger = Nothing
                Dim nextStreams As New List(Of Stream)
                Dim previousStreams As New List(Of Stream)

                previousStreams = network.FindPreviousStreams(stream)
                If previousStreams.Count <> 1 Then
                    Return Nothing
                End If

                Do While True

                    Dim connector As IStreamLabelConnector = network.FindStreamLabelConnectorByStream(previousStreams(0).GUID)

                    If TypeOf connector Is ExchangerConnector Then
                        previousExchanger = network.FindExchangerByExchangerConnector(CType(connector, ExchangerConnector).GUID)
                    End If

                    If previousExchanger IsNot Nothing Then
                        _previousExchangerDictionnary.Add(stream.GUID, previousExchanger)
                        Return previousExchanger
                    Else
                        previousStreams = network.FindPreviousStreams(previousStreams(0))
                        If previousStreams.Count <> 1 Then
                            _previousExchangerDictionnary.Add(stream.GUID, Nothing)
                            Return Nothing
                        End If

                        nextStreams = network.FindNextStreams(previousStreams(0))
                        If nextStreams.Count <> 1 Then
                            _previousExchangerDictionnary.Add(stream.GUID, Nothing)
                            Return Nothing
                        End If
                    End If
                Loop
            End If
        End Function

        ''' <summary>
        ''' Looks one segment downstream. With exactly one next stream, that stream's To connector
        ''' is returned; otherwise the stream's own To is returned. For example, S going A to B and
        ''' followed only by S2 going B to C gives C, but S with zero or two next streams gives B.
        ''' </summary>
        Protected Function GetStreamToConnector(ByRef network As ADesignNetwork, ByVal stream As Stream) As Guid
            Me.UseCachesOf(network)
            If _streamToConnectorDictionnary.ContainsKey(stream.GUID) Then
                Return _streamToConnectorDictionnary.Item(stream.GUID)
            Else
                Dim exchanger As Exchanger = Nothing
                Dim nextStreams As List(Of Stream) = New List(Of Stream)()
                nextStreams = network.FindNextStreams(stream)

                If nextStreams.Count <> 1 Then
                    _streamToConnectorDictionnary.Add(stream.GUID, stream.To)
                    Return stream.To
                Else
                    _streamToConnectorDictionnary.Add(stream.GUID, nextStreams.Item(0).To)
                    Return nextStreams.Item(0).To
                End If
            End If
        End Function

        ''' <summary>
        ''' Mirror of GetStreamToConnector upstream. A single previous stream gives that stream's
        ''' From, otherwise the stream's own From. The result is cached per stream GUID for the
        ''' current network.
        ''' </summary>
        Protected Function GetStreamFromConnector(ByRef network As ADesignNetwork, ByVal stream As Stream) As Guid
            Me.UseCachesOf(network)
            If _streamFromConnectorDictionnary.ContainsKey(stream.GUID) Then
                Return _streamFromConnectorDictionnary.Item(stream.GUID)
            Else
                Dim exchanger As Exchanger = Nothing
                Dim previousStreams As List(Of Stream) = New List(Of Stream)()
                previousStreams = network.FindPreviousStreams(stream)

                If previousStreams.Count <> 1 Then
                    _streamFromConnectorDictionnary.Add(stream.GUID, stream.From)
                    Return stream.From
                Else
                    _streamFromConnectorDictionnary.Add(stream.GUID, previousStreams.Item(0).From)
                    Return previousStreams.Item(0).From
                End If
            End If
        End Function
    End Class

    ''' <summary>
    ''' Lets LINQ and other hash-based callers treat two retrofit options as duplicates when
    ''' RetrofitOptionComparer.Compare returns 0.
    ''' </summary>
    Public Class RetrofitOptionEqualityComparer
        Implements IEqualityComparer(Of RetrofitOption)
        ''' <summary>
        ''' One comparer serves all Equals calls, so its caches are shared by all of them.
        ''' </summary>
        Private _comparer As RetrofitOptionComparer

        ''' <summary>
        ''' The retrofit dictionary is shared with the wrapped comparer, not copied.
        ''' </summary>
        Public Sub New(retrofitedDictionnary As Dictionary(Of Guid, Guid))
            _comparer = New RetrofitOptionComparer(retrofitedDictionnary)
        End Sub

        Public Overloads Function Equals(x As RetrofitOption, y As RetrofitOption) As Boolean Implements IEqualityComparer(Of RetrofitOption).Equals
            ' Two null options are equal, and a null option never equals a non-null one. Compare
            ' is therefore never called with Nothing.
            If x Is Nothing AndAlso y Is Nothing Then Return True
            If x Is Nothing OrElse y Is Nothing Then Return False
            If Me._comparer.Compare(x, y) = 0 Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overloads Function GetHashCode(obj As RetrofitOption) As Integer Implements IEqualityComparer(Of RetrofitOption).GetHashCode
            ' A constant hash puts every option in one bucket, so hash-based callers always fall
            ' back to Equals. Equality can thus depend only on Compare's topology checks, at the
            ' cost of a comparison against each stored option.
            Return 0
        End Function
    End Class

End Namespace
