' Keeps the segments of each stream group consistent after edits to the network. It copies group
' MCp and DTMin onto segments, derives absolute split ratios through splits and merges, propagates
' temperatures along the stream chain and solves merge temperatures by an energy balance, then
' refreshes environment-connected effluent streams. Collection-change events are routed to
' handlers that run these per-group steps unless _IsAlreadyBalancing is set. BeginCaching makes
' each per-group step only record its group in _StreamGroupsCaching. After EndCaching,
' BalanceNetwork runs the steps for the recorded groups, or for every group when none were
' recorded, and then empties the record.
Imports GalviNor.Units
#Region "Imports"

#End Region

Namespace HeatExchange.PinchII.Model

    Public Class NetworkBalancingTool
        Inherits NetworkTool


#Region "Fields"

        Private _BindTemperatureChanged As Boolean = False
        ''' <summary>
        ''' Set by BalanceNetwork around its loop. While it is set, BalanceNetwork returns at once
        ''' and the handlers skip their own per-group recalculations, so edits made by the balance
        ''' itself do not start nested rebalancing of the same groups.
        ''' </summary>
        Private _IsAlreadyBalancing As Boolean = False
        ''' <summary>
        ''' While True, UpdateStreamsMCp, UpdateStreamsDTMin, CalculateAbsoluteSplitRatio,
        ''' UpdateStreamsTemperatures and UpdateEnvironmentsProperties only add their group to
        ''' _StreamGroupsCaching and return; BeginCaching and EndCaching toggle it.
        ''' </summary>
        Private _IsCaching As Boolean = False
        ''' <summary>
        ''' True while HandleStreamPropertyChanged runs its main path. A property notification
        ''' arriving in that window takes the short branch at the top of that method, which only
        ''' pushes a unit-connected stream's temperature to its single neighbour.
        ''' </summary>
        Private _StreamPropertyChanged As Boolean = False
        ''' <summary>
        ''' Groups recorded while caching, each at most once. BalanceNetwork works on this list when
        ''' it is not empty and clears it afterwards; Dispose clears it and sets it to Nothing.
        ''' </summary>
        Private _StreamGroupsCaching As IList(Of StreamGroup) = New List(Of StreamGroup)
        ''' <summary>
        ''' Guards UpdateEnvironmentsProperties: while it rewrites effluent temperatures, any nested
        ''' call to that method returns at once.
        ''' </summary>
        Private _UpdatingEffluentTemperature As Boolean = False

        ''' <summary>
        ''' Property names matched against the name carried by a Reset collection event, which
        ''' OnNetworkItemsCollectionChanged passes to HandleStreamPropertyChanged.
        ''' </summary>
        Private Const PROPERTY_INITIAL_TEMPERATURE As String = "InitialTemperature"
        Private Const PROPERTY_FINAL_TEMPERATURE As String = "FinalTemperature"
        Private Const PROPERTY_MCP As String = "MCp"
        Private Const PROPERTY_RELATIVE_SPLIT_RATIO As String = "RelativeSplitRatio"
        Private Const PROPERTY_IS_BRANCH As String = "IsBranch"
        Private Const PROPERTY_FROM_CONNECTOR As String = "FromConnector"
        Private Const PROPERTY_TO_CONNECTOR As String = "ToConnector"
        Private Const PROPERTY_TEMPERATURE_FLEXIBILITY As String = "TemperatureFlexibility"

        ''' <summary>
        ''' Read by Dispose to decide whether the base disposal and cache clearing still run.
        ''' </summary>
        Private disposedValue As Boolean

        ''' <summary>
        ''' Result of GetPathInfo. Distance counts the streams visited, including the ending one.
        ''' The two counters count splitting and merging connectors met at the From side of the
        ''' streams walked before the ending stream. IExchangerId is filled in by the caller with
        ''' the unit whose stream started the walk.
        ''' </summary>
        Private Class PathInfo
            Public Property Distance As Integer
            Public Property EndingStream As Stream
            Public Property EndingStreamFound As Boolean
            Public Property IExchangerId As Guid
            Public Property MergingPointEncountered As Integer
            Public Property SplittingPointEncountered As Integer
            Public Property StartingStream As Stream

        End Class

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Hands the network to the base tool, then registers handlers.
        ''' </summary>
        Public Sub New(ByVal network As ADesignNetwork)
            MyBase.New(network)

            AddEventHandlers()
        End Sub

        ''' <summary>
        ''' Copy constructor used by Clone; the base receives the existing tool.
        ''' </summary>
        Private Sub New(ByVal networkBalancingTool As NetworkBalancingTool)
            MyBase.New(networkBalancingTool)

            AddEventHandlers()
        End Sub

#End Region

#Region "Methods"

        Protected Overrides Sub AddEventHandlers()
            RemoveEventHandlers()
        End Sub

        ''' <summary>
        ''' An id with no entry in Network.NetworkItems leaves streamGroup as Nothing and is
        ''' ignored. The Contains check keeps each group at most once, so a group touched by several
        ''' per-group steps is balanced once.
        ''' </summary>
        Private Sub AddStreamGroupToCache(ByVal streamGroupId As Guid)
            Dim streamGroup As StreamGroup
            streamGroup = Nothing
            Network.NetworkItems.TryGetValue(streamGroupId, streamGroup)
            If streamGroup Is Nothing Then
                Exit Sub
            End If

            If Not _StreamGroupsCaching.Contains(streamGroup) Then
                _StreamGroupsCaching.Add(streamGroup)
            End If
        End Sub

        ''' <summary>
        ''' Runs the five per-group steps in order for the recorded groups, or for every StreamGroup
        ''' when none were recorded. Caching must already be ended: with _IsCaching still True, each
        ''' step only re-records its group and the list is then cleared, so nothing is recalculated.
        ''' </summary>
        Public Sub BalanceNetwork()

            ' A call made while a balance is in progress does nothing.
            If (_IsAlreadyBalancing = True) Then Exit Sub

            Dim streamGroups As IList(Of StreamGroup)
            ' No recorded groups: collect every StreamGroup among the network items, skipping
            ' other item types.
            If _StreamGroupsCaching.Count = 0 Then
                streamGroups = New List(Of StreamGroup)
                Dim streamGroup As StreamGroup = Nothing
                For Each networkItem As INetworkItem In Network.NetworkItems.Values
                    streamGroup = TryCast(networkItem, StreamGroup)
                    If streamGroup Is Nothing Then
                        Continue For
                    End If

                    streamGroups.Add(streamGroup)
                Next
            Else
                ' The recorded list is iterated directly. Any step that records its group here
                ' finds it already present, so the list is not changed during the loop.
                streamGroups = _StreamGroupsCaching
            End If


            ' Set before the loop so that handlers reached from writes made by the steps skip
            ' their own per-group work.
            _IsAlreadyBalancing = True

            ' Order matters. Segments receive the group MCp and DTMin first, then absolute split
            ' ratios, which CalculateMergingPointTemperature reads when UpdateStreamsTemperatures
            ' solves merges; environment streams come last.
            For Each streamGroup As StreamGroup In streamGroups
                UpdateStreamsMCp(streamGroup.GUID)
                UpdateStreamsDTMin(streamGroup.GUID)
                CalculateAbsoluteSplitRatio(streamGroup.GUID)
                UpdateStreamsTemperatures(streamGroup.GUID)
                UpdateEnvironmentsProperties(streamGroup.GUID)
            Next

            _IsAlreadyBalancing = False

            ' Emptying the record makes the next call without caching balance every group again.
            _StreamGroupsCaching.Clear()
        End Sub


        ''' <summary>
        ''' Start of a batch: from here the per-group steps only record their groups until
        ''' EndCaching.
        ''' </summary>
        Public Sub BeginCaching()
            _IsCaching = True
        End Sub


        ''' <summary>
        ''' Derives, for each non-trunk stream of the group, its share of the group flow in percent.
        ''' Streams are resolved from upstream to downstream by repeated passes; a stream is
        ''' resolved once the ratios it depends on are valid. Decimal.MaxValue is the unset marker
        ''' throughout.
        ''' </summary>
        Private Sub CalculateAbsoluteSplitRatio(ByVal streamGroupId As Guid)

            Dim network As ADesignNetwork
            network = TryCast(Me.Network, ADesignNetwork)
            If network Is Nothing Then
                Exit Sub
            End If

            If _IsCaching = True Then
                AddStreamGroupToCache(streamGroupId)
                Exit Sub
            End If

            ' Trunk streams get both ratios set to the marker. Every other stream has its absolute
            ' ratio reset and is queued, so values from an earlier run are not reused.
            Dim streams As New List(Of Stream)
            Dim stream As Stream
            For Each streamGroupItem As IStreamGroupItem In network.GetStreamGroupItems(streamGroupId)
                stream = TryCast(streamGroupItem, Stream)
                If stream Is Nothing Then
                    Continue For
                End If

                If stream.TrunkBranchOrBypass = TrunkBranchOrBypass.Trunk Then
                    stream.AbsoluteSplitRatio = Decimal.MaxValue
                    stream.RelativeSplitRatio = Decimal.MaxValue
                Else
                    stream.AbsoluteSplitRatio = Decimal.MaxValue
                    streams.Add(stream)
                End If
            Next


            Dim previousStreams As List(Of Stream) = Nothing
            Dim totalAbsoluteSplitRatio As Decimal
            Dim previousCount As Integer = 0
            ' Each pass resolves at most one stream and then leaves the For Each with Exit For,
            ' since removing from the list being enumerated would break the enumerator. The loop
            ' ends when the list empties or a pass removes nothing.
            While streams.Count > 0
                previousCount = streams.Count
                For Each stream In streams
                    previousStreams = network.FindPreviousStreams(stream)

                    ' A Nothing result leaves the stream queued for a later pass.
                    If previousStreams Is Nothing Then
                        Continue For
                    ElseIf previousStreams.Count = 0 OrElse previousStreams(0).TrunkBranchOrBypass = TrunkBranchOrBypass.Trunk Then
                        If Util.IsValidNumber(stream.RelativeSplitRatio) Then
                            stream.AbsoluteSplitRatio = 100 * stream.RelativeSplitRatio / 100
                            streams.Remove(stream)
                            Exit For
                        Else
                            Continue For
                        End If
                    ElseIf previousStreams.Count = 1 And network.FindStreamsByFromConnector(stream.From).Count = 1 Then
                        If Util.IsValidNumber(previousStreams(0).AbsoluteSplitRatio) Then
                            stream.AbsoluteSplitRatio = previousStreams(0).AbsoluteSplitRatio
                            streams.Remove(stream)
                            Exit For
                        Else
                            Continue For
                        End If

                    ElseIf previousStreams.Count > 1 And network.IsMergingPoint(stream.From) Then
                        totalAbsoluteSplitRatio = 0
                        For Each previousStream In previousStreams
                            If Not Util.IsValidNumber(previousStream.AbsoluteSplitRatio) Then
                                totalAbsoluteSplitRatio = Decimal.MaxValue
                                Exit For

                            Else
                                totalAbsoluteSplitRatio = totalAbsoluteSplitRatio + previousStream.AbsoluteSplitRatio
                            End If
                        Next


                        If Util.IsValidNumber(totalAbsoluteSplitRatio) Then
                            If network.IsSplittingPoint(stream.From) AndAlso Util.IsValidNumber(stream.RelativeSplitRatio) Then
                                stream.AbsoluteSplitRatio = totalAbsoluteSplitRatio * stream.RelativeSplitRatio / 100

                            Else
                                stream.AbsoluteSplitRatio = totalAbsoluteSplitRatio
                            End If

                            streams.Remove(stream)
                            Exit For

                        Else
                            Continue For
                        End If

                    ElseIf previousStreams.Count = 1 And network.IsSplittingPoint(stream.From) Then
                        If Util.AreValidNumbers(previousStreams(0).AbsoluteSplitRatio, stream.RelativeSplitRatio) Then
                            stream.AbsoluteSplitRatio = previousStreams(0).AbsoluteSplitRatio * stream.RelativeSplitRatio / 100
                            streams.Remove(stream)
                            Exit For
                        Else
                            Continue For
                        End If
                    End If


                Next
                ' No stream was resolved in this pass, so the remaining ones keep the marker as
                ' their absolute ratio.
                If previousCount = streams.Count Then
                    Exit While
                End If
            End While
        End Sub

        ''' <summary>
        ''' Solves the temperature at the merge connector that starts stream by an energy balance
        ''' over the group's segments, with MCp in kW/°C and temperatures in °C. It writes
        ''' stream.InitialTemperature only when a solution falls inside a segment's range. On
        ''' invalid inputs, or for a stream that is neither hot nor cold, it returns without
        ''' writing.
        ''' </summary>
        Private Sub CalculateMergingPointTemperature(ByVal stream As Stream)
            Dim network As ADesignNetwork
            network = TryCast(Me.Network, ADesignNetwork)
            If network Is Nothing Then
                Exit Sub
            End If

            If stream Is Nothing Then Exit Sub

            If Not network.IsMergingPoint(stream.From) Then Exit Sub

            Dim streamGroup As StreamGroup
            streamGroup = Nothing
            Network.NetworkItems.TryGetValue(stream.StreamGroupId, streamGroup)
            If streamGroup Is Nothing Then
                Exit Sub
            End If


            Dim previousStreams As List(Of Stream)
            previousStreams = network.FindPreviousStreams(stream)
            If previousStreams Is Nothing Then Exit Sub

            ' For each incoming branch, streamDeltaTemperatureMcp is the duty along the segments
            ' from the group start down to that branch's final temperature. previousStreamsABCP
            ' sums these duties, each weighted by the branch's absolute ratio as a fraction.
            Dim totalAbsoluteSplitRatio As Decimal
            Dim previousStreamsABCP As Decimal
            totalAbsoluteSplitRatio = 0
            previousStreamsABCP = 0
            Dim streamDeltaTemperatureMcp As Decimal
            For Each previousStream As Stream In previousStreams
                If Not UnitUtil.IsValidNumber(previousStream.FinalTemperature) Or
                    Not Util.IsValidNumber(previousStream.AbsoluteSplitRatio) Then Exit Sub


                totalAbsoluteSplitRatio = totalAbsoluteSplitRatio + previousStream.AbsoluteSplitRatio

                streamDeltaTemperatureMcp = 0
                ' Segments are walked in the order of streamGroup.Segments. Each full segment adds
                ' MCp times its whole temperature span, until the branch's final temperature lies
                ' beyond the segment's end in the stream's direction; there only the part from the
                ' segment start to that temperature is added.
                For Each currentStream As Stream In streamGroup.Segments
                    If Not UnitUtil.IsValidNumber(currentStream.InitialTemperature) OrElse
                        Not UnitUtil.IsValidNumber(currentStream.FinalTemperature) OrElse
                        Not UnitUtil.IsValidNumber(currentStream.MCp) Then
                        Exit Sub
                    End If

                    If (currentStream.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot And
                            previousStream.FinalTemperature > currentStream.FinalTemperature) OrElse
                        (currentStream.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold And
                            previousStream.FinalTemperature < currentStream.FinalTemperature) Then
                        streamDeltaTemperatureMcp += currentStream.MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius) * Math.Abs(currentStream.InitialTemperature.Value(Temperature.Unit.Celsius) - previousStream.FinalTemperature.Value(Temperature.Unit.Celsius))
                        Exit For


                    Else
                        streamDeltaTemperatureMcp += currentStream.MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius) * Math.Abs(currentStream.FinalTemperature.Value(Temperature.Unit.Celsius) - currentStream.InitialTemperature.Value(Temperature.Unit.Celsius))
                    End If

                Next
                ' Example: a hot segment from 200 to 100 °C with MCp 2, and branches ending at 150
                ' and 120 with ratios 60 and 40, give duties 100 and 160, so previousStreamsABCP =
                ' 0.6 * 100 + 0.4 * 160 = 124.
                previousStreamsABCP = previousStreamsABCP + previousStream.AbsoluteSplitRatio / 100 * streamDeltaTemperatureMcp
            Next


            ' The second walk finds the segment where the mean duty is reached. The mean duty is
            ' previousStreamsABCP divided by the total ratio as a fraction;
            ' currentDeltaHeatCapacity holds the duty of the segments already passed.
            Dim currentDeltaHeatCapacity As Decimal = 0D
            Dim mergeTemperature As Decimal = Decimal.MaxValue
            Dim currentStreamMcp As Decimal
            Dim currentStreamInitialTemperature As Decimal
            Dim currentStreamFinalTemperature As Decimal
            For Each currentStream As Stream In streamGroup.Segments
                currentStreamMcp = currentStream.MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
                currentStreamInitialTemperature = currentStream.InitialTemperature.Value(Temperature.Unit.Celsius)
                currentStreamFinalTemperature = currentStream.FinalTemperature.Value(Temperature.Unit.Celsius)

                ' A zero or invalid MCp or total ratio stops the search without writing, before
                ' the divisions below.
                If Not Util.IsValidDenominator(currentStreamMcp) Or Not Util.IsValidDenominator(totalAbsoluteSplitRatio) Then
                    Exit For
                End If

                'calculation of the merging point temperature
                If currentStream.IsHotColdOrUndefined = GalviNor.Integration.Framework.HeatExchange.Stream.HotColdOrUndefined.Hot Then
                    ' Hot: the temperature falls from the segment start by the remaining duty over
                    ' MCp. With the numbers above and a total of 100: (0 + 2 * 200 - 124 / 1) / 2
                    ' = 138 °C, which lies inside 200..100 and is written; it equals 0.6 * 150 +
                    ' 0.4 * 120.
                    mergeTemperature = (currentDeltaHeatCapacity + currentStreamMcp * currentStreamInitialTemperature - previousStreamsABCP / (totalAbsoluteSplitRatio / 100)) / currentStreamMcp
                    ' Bounds are compared after rounding to two decimals, so values at the segment
                    ' ends still fit. If the value falls outside, the next segment is tried.
                    If Math.Round(currentStreamInitialTemperature, 2) >= Math.Round(mergeTemperature, 2) And Math.Round(mergeTemperature, 2) >= Math.Round(currentStreamFinalTemperature, 2) Then
                        stream.InitialTemperature = New Temperature(mergeTemperature, Temperature.Unit.Celsius)
                        Exit Sub
                    End If

                ElseIf currentStream.IsHotColdOrUndefined = GalviNor.Integration.Framework.HeatExchange.Stream.HotColdOrUndefined.Cold Then
                    ' Cold: the temperature rises from the segment start by the remaining duty
                    ' over MCp. It is accepted if it lies between the segment's initial and final
                    ' values.
                    mergeTemperature = (previousStreamsABCP / (totalAbsoluteSplitRatio / 100) - currentDeltaHeatCapacity) / currentStreamMcp + currentStreamInitialTemperature
                    If Math.Round(currentStreamFinalTemperature, 2) >= Math.Round(mergeTemperature, 2) And Math.Round(mergeTemperature, 2) >= Math.Round(currentStreamInitialTemperature, 2) Then
                        stream.InitialTemperature = New Temperature(mergeTemperature, Temperature.Unit.Celsius)
                        Exit Sub
                    End If

                Else 'stream is neither hot nor cold so there is no calculation to be done
                    Exit Sub
                End If

                ' Adds this segment's full duty before moving to the next one.
                currentDeltaHeatCapacity = currentDeltaHeatCapacity + currentStreamMcp * Math.Abs(currentStreamInitialTemperature - currentStreamFinalTemperature)
            Next
        End Sub

        ''' <summary>
        ''' Drops binders flagged with PathIdHasChanged, walking backwards so RemoveAt does not
        ''' shift entries not yet checked.
        ''' </summary>
        Private Sub CleanUpInvalidTemperaturesBinders()
            Dim network As ADesignNetwork
            network = TryCast(Me.Network, ADesignNetwork)
            If network Is Nothing Then
                Exit Sub
            End If

            For i As Integer = network.TemperaturesBinders.Count - 1 To 0 Step -1
                If (network.TemperaturesBinders(i).PathIdHasChanged) Then
                    network.TemperaturesBinders.RemoveAt(i)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Returns a new tool built by the private copy constructor.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Return New NetworkBalancingTool(Me)
        End Function

        ''' <summary>
        ''' Ends the batch; the recorded groups are processed by the next BalanceNetwork.
        ''' </summary>
        Public Sub EndCaching()
            _IsCaching = False
        End Sub

        ''' <summary>
        ''' Walks upstream through first predecessors until it reaches a stream whose From connector
        ''' is a split or merge, and returns it as the head of the branch. Returns Nothing when the
        ''' walk reaches a stream with no predecessors, including when that stream's own From is a
        ''' split.
        ''' </summary>
        Private Shared Function FindFirstBranchStream(ByVal network As ADesignNetwork, ByVal currentStream As Stream) As Stream
            If network Is Nothing Then Return Nothing

            If currentStream Is Nothing Then Return Nothing

            Dim previousStreams As List(Of Stream)
            previousStreams = network.FindPreviousStreams(currentStream)

            Dim ptrStream As Stream
            ptrStream = currentStream
            While True
                If previousStreams.Count = 0 Then
                    Exit While
                End If

                If network.IsSplittingPoint(ptrStream.From) Then
                    Return ptrStream
                End If

                If network.IsMergingPoint(ptrStream.From) Then
                    Return ptrStream
                End If

                ptrStream = previousStreams(0)
                previousStreams = network.FindPreviousStreams(ptrStream)
            End While

            Return Nothing
        End Function

        ''' <summary>
        ''' Follows the chain downstream while each stream has exactly one successor, and returns
        ''' the first successor attached to a unit. Reaching a merge, a fork into several successors
        ''' or the end gives Nothing.
        ''' </summary>
        Private Function FindNextHxConnectedStream(ByVal currentStream As Stream) As Stream
            If currentStream Is Nothing Then
                Return Nothing
            End If

            Dim network As ADesignNetwork
            network = TryCast(Me.Network, ADesignNetwork)
            If network Is Nothing Then Return Nothing

            Dim nextStreams As List(Of Stream) = Nothing
            Dim pathHxConnectedStream As Stream = Nothing


            nextStreams = network.FindNextStreams(currentStream)
            Do While nextStreams.Count = 1
                If network.IsMergingPoint(nextStreams(0).From) Then
                    Return Nothing
                End If

                If network.IsStreamConnectedToIUnit(nextStreams(0)) Then
                    Return nextStreams(0)
                End If

                nextStreams = network.FindNextStreams(nextStreams(0))
            Loop

            Return Nothing
        End Function

        ''' <summary>
        ''' Looks for the unit-attached stream upstream of currentStream in the same group. For each
        ''' exchanger, utility exchanger or energy calculator, it walks from that unit's stream
        ''' towards currentStream with GetPathInfo. A walk that reaches currentStream after meeting
        ''' as many splits as merges is a candidate, and the shortest candidate wins.
        ''' </summary>
        Private Function FindPreviousHxConnectedStream(ByVal currentStream As Stream) As Stream
            If currentStream Is Nothing Then
                Return Nothing
            End If

            Dim network As ADesignNetwork
            network = TryCast(Me.Network, ADesignNetwork)
            If network Is Nothing Then
                Return Nothing
            End If

            Dim pathHxConnectedStreamInfo As PathInfo = Nothing
            Dim pathStreamInfos As New List(Of PathInfo)
            Dim optimalPathInfo As PathInfo
            optimalPathInfo = Nothing

            For Each unknownsCalculator In network.UnknownsCalculators
                If TypeOf (unknownsCalculator) Is ExchangerEditorCalculator Then
                    With CType(unknownsCalculator, ExchangerEditorCalculator)
                        If .HotStream.StreamGroupId = currentStream.StreamGroupId Then
                            If currentStream.GUID = .HotStreamId Then
                                ' A unit attached to currentStream itself is left out entirely.
                                Continue For
                            Else
                                pathHxConnectedStreamInfo = GetPathInfo(.HotStream, currentStream)
                                pathHxConnectedStreamInfo.IExchangerId = .UnitId
                            End If
                        End If

                        If .ColdStream.StreamGroupId = currentStream.StreamGroupId Then
                            If currentStream.GUID = .ColdStreamId Then
                                Continue For
                            Else
                                pathHxConnectedStreamInfo = GetPathInfo(.ColdStream, currentStream)
                                pathHxConnectedStreamInfo.IExchangerId = .UnitId
                            End If
                        End If
                    End With

                ElseIf TypeOf (unknownsCalculator) Is UtilityExchangerEditorCalculator Then
                    With CType(unknownsCalculator, UtilityExchangerEditorCalculator)
                        If .ProcessStream.StreamGroupId = currentStream.StreamGroupId Then
                            If currentStream.GUID = .ProcessStreamId Then
                                Continue For
                            Else
                                pathHxConnectedStreamInfo = GetPathInfo(.ProcessStream, currentStream)
                                pathHxConnectedStreamInfo.IExchangerId = .UnitId
                            End If
                        End If
                    End With

                ElseIf TypeOf (unknownsCalculator) Is EnergyEditorCalculator Then
                    With CType(unknownsCalculator, EnergyEditorCalculator)
                        If .ProcessStream.StreamGroupId = currentStream.StreamGroupId Then
                            If currentStream.GUID = .ProcessStreamId Then
                                Continue For
                            Else
                                pathHxConnectedStreamInfo = GetPathInfo(.ProcessStream, currentStream)
                                pathHxConnectedStreamInfo.IExchangerId = .UnitId
                            End If
                        End If
                    End With
                End If


                ' A path is a candidate only if it found currentStream and met equal numbers of
                ' splitting and merging connectors. On equal Distance, the earlier candidate is
                ' kept.
                If pathHxConnectedStreamInfo.SplittingPointEncountered = pathHxConnectedStreamInfo.MergingPointEncountered And pathHxConnectedStreamInfo.EndingStreamFound Then
                    If optimalPathInfo IsNot Nothing Then
                        If optimalPathInfo.Distance > pathHxConnectedStreamInfo.Distance Then
                            optimalPathInfo = pathHxConnectedStreamInfo
                        End If
                    Else

                        optimalPathInfo = pathHxConnectedStreamInfo
                    End If
                End If

                pathStreamInfos.Add(pathHxConnectedStreamInfo)

            Next

            ' The choice is rejected, giving Nothing, when another path that reached currentStream
            ' met fewer splits or fewer merges than the optimal one.
            If optimalPathInfo IsNot Nothing Then
                For Each pathStreamInfo In pathStreamInfos
                    If pathStreamInfo.IExchangerId = optimalPathInfo.IExchangerId Then
                        Continue For
                    End If

                    If pathStreamInfo.EndingStreamFound Then
                        If pathStreamInfo.SplittingPointEncountered < optimalPathInfo.SplittingPointEncountered Then
                            Return Nothing
                        ElseIf pathStreamInfo.MergingPointEncountered < optimalPathInfo.MergingPointEncountered Then
                            Return Nothing
                        End If
                    End If

                Next

                Return optimalPathInfo.StartingStream

            Else
                Return Nothing

            End If

        End Function

        ''' <summary>
        ''' Walks downstream from startingStream along the first successor at each step, until
        ''' endingStream is met or no successor remains. Example: S1, then S2 whose From is a split,
        ''' then S3 = endingStream, gives Distance 3, SplittingPointEncountered 1 (plus one if S1's
        ''' From is a split) and EndingStreamFound True. At a split only the first successor is
        ''' followed, so a stream on another branch is not found.
        ''' </summary>
        Private Function GetPathInfo(ByVal startingStream As Stream, ByVal endingStream As Stream) As PathInfo
            Dim pathInfo As New PathInfo With {
                .StartingStream = startingStream,
                .EndingStream = endingStream,
                .EndingStreamFound = False,
                .IExchangerId = Nothing,
                .MergingPointEncountered = 0,
                .SplittingPointEncountered = 0,
                .Distance = 0
            }

            ' A missing start or end returns the zero-filled record with EndingStreamFound False.
            If startingStream Is Nothing OrElse
                endingStream Is Nothing Then
                Return pathInfo
            End If

            Dim network As ADesignNetwork
            network = TryCast(Me.Network, ADesignNetwork)

            Dim currentStream As Stream = Nothing
            Dim nextStreams As List(Of Stream) = Nothing

            currentStream = startingStream
            While currentStream IsNot Nothing
                pathInfo.Distance += 1

                If currentStream.GUID = endingStream.GUID Then
                    pathInfo.EndingStreamFound = True
                    Exit While
                End If

                If network.IsSplittingPoint(currentStream.From) Then
                    pathInfo.SplittingPointEncountered += 1
                End If

                If network.IsMergingPoint(currentStream.From) Then
                    pathInfo.MergingPointEncountered += 1
                End If

                nextStreams = network.FindNextStreams(currentStream)
                If nextStreams.Count = 0 Then Exit While

                currentStream = nextStreams(0)
            End While

            Return pathInfo

        End Function


        ''' <summary>
        ''' Recomputes every calculator registered in the network, in list order.
        ''' </summary>
        Public Sub RecalculateUnknownCalculators()
            Dim network As ADesignNetwork
            network = TryCast(Me.Network, ADesignNetwork)
            If network Is Nothing Then Exit Sub

            For Each nuc As NetworkUnknownCalculator In network.UnknownsCalculators
                nuc.CalculateUnknowns()
            Next

        End Sub

        ''' <summary>
        ''' Recomputes the calculator of the unit labelled on the stream; a stream whose label
        ''' connector is not an IUnit is left alone.
        ''' </summary>
        Private Sub RecalculateUnknownCalculatorByStreamId(ByVal streamId As Guid)
            Dim network As ADesignNetwork
            network = TryCast(Me.Network, ADesignNetwork)

            Dim streamLabelConnector As Object
            Dim iUnit As IUnit
            Dim unknownCalculator As NetworkUnknownCalculator

            streamLabelConnector = network.FindStreamLabelConnectorByStream(streamId)
            If TypeOf (streamLabelConnector) Is IUnit Then
                iUnit = streamLabelConnector
                unknownCalculator = network.FindUnknownsCalculatorByIUnitId(iUnit.GUID)
                unknownCalculator.CalculateUnknowns()
            End If
        End Sub


        Protected Overrides Sub RemoveEventHandlers()

        End Sub


        ''' <summary>
        ''' Acts on an effluent group only. Each of its streams labelled by an EnvironmentConnector
        ''' takes its temperatures from the network bounds, the environment calculator is
        ''' recomputed, and the adjacent streams are made to meet it.
        ''' </summary>
        Private Sub UpdateEnvironmentsProperties(ByVal effluentGroupId As Guid)
            If _UpdatingEffluentTemperature = True Then
                Exit Sub
            End If

            If _IsCaching = True Then
                AddStreamGroupToCache(effluentGroupId)
                Exit Sub
            End If

            Dim networkItem As INetworkItem
            networkItem = Nothing
            Me.Network.NetworkItems.TryGetValue(effluentGroupId, networkItem)
            Dim effluentStreamGroup As EffluentStreamGroup
            effluentStreamGroup = TryCast(networkItem, EffluentStreamGroup)
            If effluentStreamGroup Is Nothing Then
                Exit Sub
            End If
            Dim network As ADesignNetwork
            network = TryCast(Me.Network, ADesignNetwork)
            If network Is Nothing Then
                Exit Sub
            End If

            ' Set before writing temperatures so any nested call returns at once; cleared after
            ' the loop.
            _UpdatingEffluentTemperature = True

            Dim stream As Stream
            For Each networkItem In network.NetworkItems.Values
                stream = TryCast(networkItem, Stream)
                If stream Is Nothing Then
                    Continue For
                End If

                If stream.StreamGroupId <> effluentGroupId Then
                    Continue For
                End If

                Dim connector As IStreamLabelConnector
                connector = network.FindStreamLabelConnectorByStream(stream.GUID)
                Dim envConnector As EnvironmentConnector
                envConnector = TryCast(connector, EnvironmentConnector)
                If envConnector Is Nothing Then
                    Continue For
                End If

                Dim iNetwork As ADesignNetwork
                iNetwork = TryCast(network, ADesignNetwork)
                ' The bounds come from GetStreamTinBound and GetStreamToutBound of the network.
                stream.InitialTemperature = iNetwork.GetStreamTinBound(stream.GUID)
                stream.FinalTemperature = iNetwork.GetStreamToutBound(stream.GUID)
                Dim envCalc As EnvironmentCalculator
                envCalc = network.FindUnknownsCalculatorByIUnitId(envConnector.GUID)
                If envCalc IsNot Nothing Then
                    envCalc.CalculateUnknowns()
                End If

                Dim effluentStreams As List(Of Stream)
                effluentStreams = iNetwork.FindPreviousStreams(stream)
                ' Predecessors end where this stream starts and successors start where it ends;
                ' each receives its own clone of the temperature object.
                For Each estream As Stream In effluentStreams
                    estream.FinalTemperature = stream.InitialTemperature.Clone
                Next

                effluentStreams = iNetwork.FindNextStreams(stream)
                For Each estream As Stream In effluentStreams
                    estream.InitialTemperature = stream.FinalTemperature.Clone
                Next
            Next

            _UpdatingEffluentTemperature = False
        End Sub

        Private Sub UpdateRelativeSplitRatio(ByVal branch As Stream)
            UpdateRelativeSplitRatio(Me.Network, branch)
        End Sub

        ''' <summary>
        ''' Gives every stream of a branch the relative ratio of the branch head. The head is found
        ''' with FindFirstBranchStream, and its value is copied down the single-successor chain
        ''' until a merge, a fork into several successors or the end. Trunk streams and a branch
        ''' with no head are left unchanged.
        ''' </summary>
        Public Shared Sub UpdateRelativeSplitRatio(ByVal network As ADesignNetwork, ByVal branch As Stream)
            Dim nextStreams As List(Of Stream) = Nothing
            Dim previousStreams As List(Of Stream) = Nothing

            If branch Is Nothing Then Exit Sub

            If branch.TrunkBranchOrBypass = TrunkBranchOrBypass.Trunk Then Exit Sub

            If network Is Nothing Then Exit Sub

            Dim firstBranchStream As Stream
            firstBranchStream = FindFirstBranchStream(network, branch)
            If firstBranchStream Is Nothing Then Exit Sub


            nextStreams = network.FindNextStreams(firstBranchStream)
            Dim iterStream As Stream
            Do While nextStreams.Count = 1
                iterStream = nextStreams(0)

                ' Stops before the merge, so the stream after it keeps its own ratio.
                If network.IsMergingPoint(iterStream.From) Then Exit Sub

                iterStream.RelativeSplitRatio = firstBranchStream.RelativeSplitRatio

                nextStreams = network.FindNextStreams(iterStream)
            Loop
        End Sub

        ''' <summary>
        ''' Recursively fixes the temperatures of pass-through streams, those not attached to a
        ''' unit, from this stream downward. Unit-attached streams keep their temperatures but still
        ''' pass the walk on.
        ''' </summary>
        Private Sub UpdateStreamTemperature(ByVal stream As Stream)
            If stream Is Nothing Then
                Exit Sub
            End If

            Dim network As ADesignNetwork
            network = TryCast(Me.Network, ADesignNetwork)
            If network Is Nothing Then Exit Sub

            If Not network.IsStreamConnectedToIUnit(stream) Then
                ' Across a split or into a merge the temperature does not change, so Tout is set
                ' to Tin.
                If network.IsSplittingPoint(stream.To) Then
                    stream.FinalTemperature = stream.InitialTemperature.Clone
                End If

                ' A stream leaving a split starts at the final temperature of its first
                ' predecessor.
                If network.IsSplittingPoint(stream.From) Then
                    Dim previousStreams As List(Of Stream)
                    previousStreams = network.FindPreviousStreams(stream)
                    If previousStreams IsNot Nothing Then
                        If previousStreams.Count > 0 Then
                            stream.InitialTemperature = previousStreams(0).FinalTemperature.Clone
                        End If
                    End If
                End If

                If network.IsMergingPoint(stream.To) Then
                    stream.FinalTemperature = stream.InitialTemperature.Clone
                End If
            End If

            Dim nextStreams As List(Of Stream)
            nextStreams = network.FindNextStreams(stream)
            If nextStreams Is Nothing Then
                Exit Sub
            End If

            ' Bypass successors are not followed.
            For Each nextStream As Stream In nextStreams
                If nextStream.TrunkBranchOrBypass = TrunkBranchOrBypass.Bypass Then
                    Continue For
                Else
                    UpdateStreamTemperature(nextStream)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Copies the group MCp onto each of its streams whose value differs. For each changed
        ''' stream, it recomputes the calculator of the unit labelled on it, so that unit works with
        ''' the new value.
        ''' </summary>
        Private Sub UpdateStreamsMCp(ByVal streamGroupId As Guid)
            If _IsCaching = True Then
                AddStreamGroupToCache(streamGroupId)
                Exit Sub
            End If

            Dim network As ADesignNetwork
            network = TryCast(Me.Network, ADesignNetwork)
            If network Is Nothing Then
                Exit Sub
            End If

            Dim iStreamGroup As StreamGroup
            iStreamGroup = Nothing
            Dim inetworkItem As INetworkItem
            inetworkItem = Nothing
            Network.NetworkItems.TryGetValue(streamGroupId, inetworkItem)
            iStreamGroup = inetworkItem
            If iStreamGroup Is Nothing Then
                Exit Sub
            End If

            Dim iStream As Stream

            For Each streamGroupItem In network.GetStreamGroupItems(streamGroupId)
                iStream = TryCast(streamGroupItem, Stream)
                If iStream Is Nothing Then
                    Continue For
                End If
                If Not iStream.MCp.Equals(iStreamGroup.MCp) Then
                    iStream.MCp = iStreamGroup.MCp.Clone
                    RecalculateUnknownCalculatorByStreamId(iStream.GUID)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Copies the group DTMin onto each stream whose value differs; no calculator is
        ''' recomputed.
        ''' </summary>
        Private Sub UpdateStreamsDTMin(ByVal streamGroupId As Guid)
            If _IsCaching = True Then
                AddStreamGroupToCache(streamGroupId)
                Exit Sub
            End If

            Dim network As ADesignNetwork
            network = TryCast(Me.Network, ADesignNetwork)
            If network Is Nothing Then
                Exit Sub
            End If

            Dim iStreamGroup As StreamGroup
            iStreamGroup = Nothing
            Dim inetworkItem As INetworkItem
            inetworkItem = Nothing
            Network.NetworkItems.TryGetValue(streamGroupId, inetworkItem)
            iStreamGroup = inetworkItem
            If iStreamGroup Is Nothing Then
                Exit Sub
            End If

            Dim iStream As Stream
            For Each streamGroupItem In network.GetStreamGroupItems(streamGroupId)
                iStream = TryCast(streamGroupItem, Stream)
                If iStream Is Nothing Then
                    Continue For
                End If
                If Not iStream.DTMin.Equals(iStreamGroup.DTMin) Then
                    iStream.DTMin = iStreamGroup.DTMin.Clone
                End If
            Next
        End Sub

        ''' <summary>
        ''' Rebuilds the temperatures of a whole group. It propagates from the first stream and pins
        ''' the group's supply and target temperatures on the first and last streams where no unit
        ''' is attached. It then copies neighbour temperatures into pass-through streams in
        ''' StreamComparer order, solves merge temperatures, and repeats the neighbour copy so
        ''' solved merges reach the pass-through streams.
        ''' </summary>
        Private Sub UpdateStreamsTemperatures(ByVal streamGroupId As Guid)
            Dim network As ADesignNetwork
            network = TryCast(Me.Network, ADesignNetwork)

            Dim firstStream As Stream
            Dim lastStream As Stream
            Dim iStreamGroup As StreamGroup


            If _IsCaching = True Then
                AddStreamGroupToCache(streamGroupId)
                Exit Sub
            End If

            network = TryCast(Me.Network, ADesignNetwork)
            If network Is Nothing Then
                Exit Sub
            End If

            firstStream = network.FindFirstStream(streamGroupId)

            ' Propagation starts at the first stream before the group's own temperatures are
            ' applied below.
            UpdateStreamTemperature(firstStream)

            iStreamGroup = Nothing
            Dim inetworkItem As INetworkItem
            inetworkItem = Nothing
            Network.NetworkItems.TryGetValue(streamGroupId, inetworkItem)
            iStreamGroup = inetworkItem
            ' The group supply temperature goes to the first stream and the target temperature to
            ' the last, unless a unit is attached to them.
            If iStreamGroup IsNot Nothing Then
                lastStream = network.FindLastStream(streamGroupId)

                If firstStream IsNot Nothing Then
                    If Not network.IsStreamConnectedToIUnit(firstStream) Then
                        firstStream.InitialTemperature = iStreamGroup.InitialTemperature.Clone
                    End If
                End If

                If lastStream IsNot Nothing Then
                    If Not network.IsStreamConnectedToIUnit(lastStream) Then
                        lastStream.FinalTemperature = iStreamGroup.FinalTemperature.Clone
                    End If
                End If
            End If

            Dim mergeStreams As New List(Of Stream)
            Dim streamGroupItems As List(Of IStreamGroupItem)
            streamGroupItems = network.GetStreamGroupItems(streamGroupId)
            Dim updatedStreams As New List(Of Stream)
            Dim streamComparer As New StreamComparer(network)
            ' Sorted with StreamComparer, so the neighbour copy below visits streams in the order
            ' that comparer defines.
            streamGroupItems.Sort(streamComparer)
            Dim stream As Stream
            For Each streamGroupItem In streamGroupItems
                stream = TryCast(streamGroupItem, Stream)
                If stream Is Nothing Then
                    Continue For
                End If

                If network.IsMergingPoint(stream.From) Then
                    ' Merge streams start from a null temperature, so the validity test in the
                    ' merge loop only passes once CalculateMergingPointTemperature has written a
                    ' new value.
                    stream.InitialTemperature = Temperature.Null
                    mergeStreams.Add(stream)
                End If

                If Not network.IsStreamConnectedToIUnit(stream) Then
                    updatedStreams.Add(stream)
                    Dim previousStreams = network.FindPreviousStreams(stream)
                    Dim nextStreams = network.FindNextStreams(stream)
                    ' Pass-through stream: Tin comes from a single predecessor. Tout comes from a
                    ' single successor's Tin, or equals its own Tin when it flows into a merge or
                    ' forks into several successors.
                    If previousStreams.Count = 1 Then
                        stream.InitialTemperature = previousStreams(0).FinalTemperature.Clone
                    End If
                    If nextStreams.Count = 1 Then
                        If network.IsMergingPoint(stream.To) Then
                            stream.FinalTemperature = stream.InitialTemperature.Clone
                        Else
                            stream.FinalTemperature = nextStreams(0).InitialTemperature.Clone
                        End If

                    ElseIf nextStreams.Count > 1 Then
                        stream.FinalTemperature = stream.InitialTemperature.Clone
                    End If
                End If
            Next


            Dim count As Integer = 0
            ' Same fixed-point scheme as the split ratios: one merge is solved per pass, then Exit
            ' For because the list was changed. A solved merge propagates downstream, so later
            ' merges may then become solvable; a pass that solves nothing ends the loop and leaves
            ' the rest unsolved.
            While mergeStreams.Count > 0
                count = mergeStreams.Count
                For Each mergeStream As Stream In mergeStreams
                    CalculateMergingPointTemperature(mergeStream)

                    If UnitUtil.IsValidNumber(mergeStream.InitialTemperature) Then
                        mergeStreams.Remove(mergeStream)
                        UpdateStreamTemperature(mergeStream)
                        Exit For
                    End If
                Next
                If count = mergeStreams.Count Then
                    Exit While
                End If
            End While

            ' Second neighbour copy, so pass-through streams pick up temperatures set by the merge
            ' solution.
            For Each updatedStream In updatedStreams
                If updatedStream Is Nothing Then
                    Continue For
                End If

                If Not network.IsStreamConnectedToIUnit(updatedStream) Then
                    Dim previousStreams = network.FindPreviousStreams(updatedStream)
                    Dim nextStreams = network.FindNextStreams(updatedStream)
                    If previousStreams.Count = 1 Then
                        updatedStream.InitialTemperature = previousStreams(0).FinalTemperature.Clone
                    End If
                    If nextStreams.Count = 1 Then
                        If network.IsMergingPoint(updatedStream.To) Then
                            updatedStream.FinalTemperature = updatedStream.InitialTemperature.Clone
                        Else
                            updatedStream.FinalTemperature = nextStreams(0).InitialTemperature.Clone
                        End If

                    ElseIf nextStreams.Count > 1 Then
                        updatedStream.FinalTemperature = updatedStream.InitialTemperature.Clone
                    End If
                End If
            Next

        End Sub

#Region "Handle Collection changed methods"

        ''' <summary>
        ''' When a unit is inserted on a stream, temperature binders linking the unit before it to
        ''' the units after it in that group are removed. An exchanger does this for both its From
        ''' and To connectors; an energy or utility exchanger connector does it for itself.
        ''' </summary>
        Private Sub HandleIUnitAdded(ByVal unit As IUnit)

            If unit Is Nothing Then Exit Sub

            Dim network As ADesignNetwork
            network = TryCast(Me.Network, ADesignNetwork)
            If network Is Nothing Then
                Exit Sub
            End If

            If TypeOf (unit) Is Exchanger Then
                Dim exchanger = CType(unit, Exchanger)

                Dim connector As ExchangerConnector = Nothing
                Dim previousIUnit As IUnit = Nothing
                Dim nextIUnits As IEnumerable(Of IUnit) = Nothing
                Dim temperatureBinder As TemperaturesBinder = Nothing
                Dim iStream As Stream = Nothing
                Dim networkItem As INetworkItem

                networkItem = Nothing
                network.NetworkItems.TryGetValue(exchanger.From, networkItem)
                connector = networkItem
                iStream = network.FindStreamByStreamLabelConnector(connector.GUID)
                previousIUnit = network.GetPreviousIUnit(connector)
                nextIUnits = network.GetNextIUnits(connector)


                ' Binders are kept when there is no previous unit and more than one next unit.
                If Not (previousIUnit Is Nothing And nextIUnits.Count > 1) Then
                    For Each nextIUnit In nextIUnits
                        temperatureBinder = network.FindTemperaturesBinder(previousIUnit, nextIUnit, iStream.StreamGroupId)
                        If temperatureBinder IsNot Nothing Then
                            network.TemperaturesBinders.Remove(temperatureBinder)
                        End If
                    Next
                End If

                networkItem = Nothing
                network.NetworkItems.TryGetValue(exchanger.To, networkItem)
                connector = networkItem
                iStream = network.FindStreamByStreamLabelConnector(connector.GUID)
                previousIUnit = network.GetPreviousIUnit(connector)
                nextIUnits = network.GetNextIUnits(connector)
                If Not (previousIUnit Is Nothing And nextIUnits.Count > 1) Then
                    For Each nextIUnit In nextIUnits
                        temperatureBinder = network.FindTemperaturesBinder(previousIUnit, nextIUnit, iStream.StreamGroupId)
                        If temperatureBinder IsNot Nothing Then
                            network.TemperaturesBinders.Remove(temperatureBinder)
                        End If
                    Next
                End If

            ElseIf TypeOf (unit) Is EnergyConnector OrElse TypeOf (unit) Is UtilityExchangerConnector Then
                Dim previousIUnit As IUnit
                Dim nextIUnits As IEnumerable(Of IUnit)
                Dim iStream As Stream
                previousIUnit = network.GetPreviousIUnit(TryCast(unit, IStreamLabelConnector))
                nextIUnits = network.GetNextIUnits(TryCast(unit, IStreamLabelConnector))
                iStream = network.FindStreamByStreamLabelConnector(unit.GUID)

                If Not (previousIUnit Is Nothing And nextIUnits.Count > 1) Then
                    For Each nextIUnit In nextIUnits
                        Dim temperatureBinder = network.FindTemperaturesBinder(previousIUnit, nextIUnit, iStream.StreamGroupId)
                        If temperatureBinder IsNot Nothing Then
                            network.TemperaturesBinders.Remove(temperatureBinder)
                        End If
                    Next
                End If

            End If
        End Sub

        ''' <summary>
        ''' Removing an exchanger recomputes split ratios at every splitting StreamConnector, using
        ''' a temporary SplitRatioCalculator that is disposed right after. Absolute ratios of that
        ''' connector's group are then recomputed unless a balance is running. Binders naming the
        ''' removed unit on either side are then dropped, for any unit type.
        ''' </summary>
        Private Sub HandleIUnitRemoved(ByVal unit As IUnit)
            Dim network As ADesignNetwork
            network = TryCast(Me.Network, ADesignNetwork)
            If network Is Nothing Then
                Exit Sub
            End If

            If TypeOf (unit) Is Exchanger Then
                Dim iStreamConnector As StreamConnector = Nothing

                'to recalculate the split ratios if necessary
                For Each streamConnector In Network.NetworkItems.Values
                    iStreamConnector = TryCast(streamConnector, StreamConnector)
                    If iStreamConnector Is Nothing Then
                        Continue For
                    End If

                    If network.IsSplittingPoint(iStreamConnector.GUID) Then
                        Dim splitRatioCalculator As New SplitRatioCalculator(Network, iStreamConnector.GUID)
                        splitRatioCalculator.CalculateUnknowns()
                        splitRatioCalculator.Dispose()

                        If Not _IsAlreadyBalancing Then
                            CalculateAbsoluteSplitRatio(iStreamConnector.StreamGroupId)
                        End If
                    End If
                Next

            End If

            ' remove the temperature binders
            For i As Integer = network.TemperaturesBinders.Count - 1 To 0 Step -1
                ' Backward loop, so RemoveAt does not skip entries.
                If network.TemperaturesBinders.Item(i).Unit1Id = unit.GUID OrElse network.TemperaturesBinders.Item(i).Unit2Id = unit.GUID Then
                    network.TemperaturesBinders.RemoveAt(i)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Reacts to a new stream. It syncs the group MCp and, for a non-trunk stream sharing its
        ''' From connector with others, recomputes split ratios at that connector. It then refreshes
        ''' group temperatures and environment streams and drops binders whose path changed; the
        ''' binder clean-up runs even during a balance.
        ''' </summary>
        Private Sub HandleStreamAdded(ByVal stream As Stream)
            Dim network As ADesignNetwork
            network = TryCast(Me.Network, ADesignNetwork)
            If network Is Nothing Then
                Exit Sub
            End If

            If stream Is Nothing Then
                Exit Sub
            End If

            If Not _IsAlreadyBalancing Then UpdateStreamsMCp(stream.StreamGroupId)

            If stream.TrunkBranchOrBypass <> TrunkBranchOrBypass.Trunk Then
                Dim firstStreams As New List(Of Stream)
                firstStreams = network.FindStreamsByFromConnector(stream.From)
                If firstStreams.Count > 1 Then
                    Dim splitRatioCalculator As New SplitRatioCalculator(Network, stream.From)
                    splitRatioCalculator.CalculateUnknowns()
                    splitRatioCalculator.Dispose()
                End If
            End If

            If Not _IsAlreadyBalancing Then UpdateStreamsTemperatures(stream.StreamGroupId)
            If Not _IsAlreadyBalancing Then UpdateEnvironmentsProperties(stream.StreamGroupId)

            CleanUpInvalidTemperaturesBinders()
        End Sub

        ''' <summary>
        ''' A flexibility that is invalid or zero °C removes every temperature link that starts or
        ''' ends at this group; any other value leaves the links unchanged.
        ''' </summary>
        Private Sub HandleStreamGroupTemperatureFlexibilityChanged(ByVal streamGroup As StreamGroup)
            If streamGroup Is Nothing Then
                Exit Sub
            End If

            Dim network As ADesignNetwork
            network = TryCast(Me.Network, ADesignNetwork)
            If network Is Nothing Then
                Exit Sub
            End If


            If Not UnitUtil.IsValidNumber(streamGroup.TemperatureFlexibility) OrElse streamGroup.TemperatureFlexibility.Value(DeltaTemperature.Unit.Celsius) = 0 Then
                For i As Integer = network.StreamsTemperatureLinks.Count - 1 To 0 Step -1
                    If network.StreamsTemperatureLinks.Item(i).FromId = streamGroup.GUID OrElse network.StreamsTemperatureLinks.Item(i).ToId = streamGroup.GUID Then
                        network.StreamsTemperatureLinks.RemoveAt(i)
                    End If
                Next
            End If

        End Sub

        ''' <summary>
        ''' Central reaction to a property change of a stream or group, ignoring name changes. It
        ''' finds the group and, for a stream on an exchanger connector, also the exchanger's
        ''' calculator and the group of the stream on the exchanger's other side. It applies the
        ''' change, recomputes that exchanger, then refreshes temperatures and environment streams
        ''' of the affected groups.
        ''' </summary>
        Private Sub HandleStreamPropertyChanged(ByVal pinchStream As PinchStream, ByVal propertyName As String)

            If (propertyName = "Name") Then Exit Sub

            Dim network As ADesignNetwork
            network = TryCast(Me.Network, ADesignNetwork)
            If network Is Nothing Then
                Exit Sub
            End If

            If _StreamPropertyChanged = True Then 'the handling for the stream final temperature and initial temperature changes is a special case when magnetically linked streams are moved in same direction
                Dim stream As Stream
                stream = TryCast(pinchStream, Stream)
                If stream Is Nothing Then Exit Sub

                ' In this branch, only a unit-attached stream's new Tout goes to a single
                ' successor and its new Tin to a single predecessor; every other change is dropped
                ' while the main path runs.
                If propertyName = PROPERTY_FINAL_TEMPERATURE Then
                    If network.IsStreamConnectedToIUnit(stream) Then
                        Dim nextStreams As List(Of Stream)
                        nextStreams = network.FindNextStreams(stream)

                        If nextStreams.Count = 1 Then
                            nextStreams(0).InitialTemperature = stream.FinalTemperature.Clone
                        End If
                    End If
                End If


                If propertyName = PROPERTY_INITIAL_TEMPERATURE Then
                    If network.IsStreamConnectedToIUnit(stream) Then
                        Dim previousStreams As List(Of Stream)
                        previousStreams = network.FindPreviousStreams(stream)

                        If previousStreams.Count = 1 Then
                            previousStreams(0).FinalTemperature = stream.InitialTemperature.Clone
                        End If
                    End If
                End If

                Exit Sub
            End If


            If pinchStream Is Nothing Then
                Exit Sub
            End If


            Dim effluentStreamGroupId As Guid
            effluentStreamGroupId = Guid.Empty

            Dim streamGroupId As Guid
            streamGroupId = Guid.Empty

            Dim targetExchangerCalculator As ExchangerEditorCalculator = Nothing

            If TypeOf (pinchStream) Is Stream Then
                streamGroupId = CType(pinchStream, Stream).StreamGroupId

                Dim streamLabelConnector As ExchangerConnector
                streamLabelConnector = TryCast(network.FindStreamLabelConnectorByStream(pinchStream.GUID), ExchangerConnector)


                If streamLabelConnector IsNot Nothing Then
                    Dim exchanger As Exchanger
                    exchanger = network.FindExchangerByExchangerConnector(streamLabelConnector.GUID)

                    If exchanger IsNot Nothing Then
                        targetExchangerCalculator = network.FindUnknownsCalculatorByIUnitId(exchanger.GUID)


                        'find streaming group id
                        Dim otherStream As Stream
                        otherStream = Nothing
                        ' The other side of the exchanger is the stream on whichever of its two
                        ' connectors is not this stream's label connector; that stream's group is
                        ' refreshed as well.
                        If exchanger.From = streamLabelConnector.GUID Then
                            otherStream = network.FindStreamByStreamLabelConnector(exchanger.To)
                        Else
                            otherStream = network.FindStreamByStreamLabelConnector(exchanger.From)
                        End If

                        If otherStream IsNot Nothing Then
                            effluentStreamGroupId = otherStream.StreamGroupId
                        End If
                    End If
                End If
            ElseIf TypeOf (pinchStream) Is StreamGroup Then
                streamGroupId = CType(pinchStream, StreamGroup).GUID
            End If


            ' Set before the writes below, so notifications they raise take the short branch
            ' above.
            _StreamPropertyChanged = True

            Select Case propertyName
                Case PROPERTY_INITIAL_TEMPERATURE
                    If TypeOf (pinchStream) Is Stream Then
                        ' A unit-attached stream's new Tin becomes the Tout of all its
                        ' predecessors; below, its new Tout becomes the Tin of all its successors.
                        If network.IsStreamConnectedToIUnit(pinchStream) Then
                            For Each previousStream In network.FindPreviousStreams(pinchStream)
                                previousStream.FinalTemperature = pinchStream.InitialTemperature.Clone
                            Next
                        End If
                    End If

                Case PROPERTY_FINAL_TEMPERATURE
                    If TypeOf (pinchStream) Is Stream Then
                        If network.IsStreamConnectedToIUnit(pinchStream) Then
                            For Each nextStream In network.FindNextStreams(pinchStream)
                                nextStream.InitialTemperature = pinchStream.FinalTemperature.Clone
                            Next
                        End If
                    End If

                Case PROPERTY_MCP
                    If Not _IsAlreadyBalancing Then UpdateStreamsMCp(streamGroupId)

                ' Split-related changes: the head's relative ratio is copied along the branch of
                ' this stream and of each sibling leaving the same connector, and the group's
                ' absolute ratios are recomputed.
                Case PROPERTY_RELATIVE_SPLIT_RATIO, PROPERTY_IS_BRANCH, PROPERTY_FROM_CONNECTOR, PROPERTY_TO_CONNECTOR
                    Dim stream = TryCast(pinchStream, Stream)
                    UpdateRelativeSplitRatio(stream)
                    If Not _IsAlreadyBalancing Then CalculateAbsoluteSplitRatio(stream.StreamGroupId)

                    If stream IsNot Nothing Then
                        For Each siblingStream As Stream In network.FindStreamsByFromConnector(stream.From)
                            If (siblingStream.GUID = stream.GUID) Then

                            Else
                                UpdateRelativeSplitRatio(siblingStream)
                            End If
                        Next
                        If Not _IsAlreadyBalancing Then CalculateAbsoluteSplitRatio(stream.StreamGroupId)
                    End If

                Case PROPERTY_TEMPERATURE_FLEXIBILITY
                    HandleStreamGroupTemperatureFlexibilityChanged(TryCast(pinchStream, StreamGroup))

            End Select

            ' The exchanger is recomputed before the group temperatures are rebuilt, so the
            ' rebuild sees its results.
            If targetExchangerCalculator IsNot Nothing Then
                targetExchangerCalculator.CalculateUnknowns()
            End If

            If Not _IsAlreadyBalancing Then UpdateStreamsTemperatures(streamGroupId)
            If Not _IsAlreadyBalancing Then UpdateStreamsTemperatures(streamGroupId)
            ' The other side's group is rebuilt only when an exchanger partner was found.
            If effluentStreamGroupId <> Guid.Empty AndAlso Not _IsAlreadyBalancing Then
                UpdateStreamsTemperatures(effluentStreamGroupId)
            End If

            ' Environment streams are refreshed only for temperature and connector changes.
            If (propertyName = PROPERTY_INITIAL_TEMPERATURE OrElse
                propertyName = PROPERTY_FINAL_TEMPERATURE OrElse
                propertyName = PROPERTY_FROM_CONNECTOR OrElse
                propertyName = PROPERTY_TO_CONNECTOR) Then
                If Not _IsAlreadyBalancing Then UpdateEnvironmentsProperties(streamGroupId)
                If Not _IsAlreadyBalancing Then UpdateEnvironmentsProperties(effluentStreamGroupId)
            End If

            _StreamPropertyChanged = False

        End Sub

        ''' <summary>
        ''' Reacts to a removed stream that was not a trunk. Split ratios at its From connector are
        ''' recomputed when FindStreamsByFromConnector returns more than one stream for it, followed
        ''' by the absolute ratios. Group temperatures, environment streams and binder clean-up then
        ''' follow as for an added stream.
        ''' </summary>
        Private Sub HandleStreamRemoved(ByVal stream As Stream)
            Dim network As ADesignNetwork
            network = TryCast(Me.Network, ADesignNetwork)
            If network Is Nothing Then
                Exit Sub
            End If

            If stream Is Nothing Then
                Exit Sub
            End If

            If stream.TrunkBranchOrBypass <> TrunkBranchOrBypass.Trunk Then
                Dim firstStreams As New List(Of Stream)
                firstStreams = network.FindStreamsByFromConnector(stream.From)
                If firstStreams.Count > 1 Then
                    Dim splitRatioCalculator As New SplitRatioCalculator(Network, stream.From)
                    splitRatioCalculator.CalculateUnknowns()
                    splitRatioCalculator.Dispose()
                End If

                If Not _IsAlreadyBalancing Then CalculateAbsoluteSplitRatio(stream.StreamGroupId)
            End If

            If Not _IsAlreadyBalancing Then UpdateStreamsTemperatures(stream.StreamGroupId)
            If Not _IsAlreadyBalancing Then UpdateEnvironmentsProperties(stream.StreamGroupId)

            CleanUpInvalidTemperaturesBinders()

        End Sub

        ''' <summary>
        ''' Entry point for network collection changes, ignored while the tool is not Active. Only
        ''' the first item of NewItems or OldItems is handled. A Reset carries a property change,
        ''' named by e.ItemPropertyName, for a stream or group; Remove goes to the stream or unit
        ''' handler, and Add to the stream, unit or group reaction.
        ''' </summary>
        Public Overrides Sub OnNetworkItemsCollectionChanged(ByVal sender As Object, ByVal e As CustomNotifyCollectionChangedEventArgs)

            If (Not Active) Then Exit Sub

            Select Case e.Action

                Case Collections.Specialized.NotifyCollectionChangedAction.Reset
                    If e.NewItems Is Nothing OrElse
                         e.NewItems.Count = 0 Then
                        Exit Sub
                    End If

                    Dim ps As PinchStream = TryCast(e.NewItems(0), PinchStream)
                    If ps IsNot Nothing Then
                        HandleStreamPropertyChanged(ps, e.ItemPropertyName)
                    End If

                Case Collections.Specialized.NotifyCollectionChangedAction.Remove
                    If e.OldItems Is Nothing OrElse
                         e.OldItems.Count = 0 Then
                        Exit Sub
                    End If

                    Dim stream As Stream = TryCast(e.OldItems(0), Stream)
                    If stream IsNot Nothing Then
                        HandleStreamRemoved(stream)
                    End If

                    Dim iunit As IUnit = TryCast(e.OldItems(0), IUnit)
                    If iunit IsNot Nothing Then
                        HandleIUnitRemoved(iunit)
                    End If

                Case Collections.Specialized.NotifyCollectionChangedAction.Add
                    If e.NewItems Is Nothing OrElse
                        e.NewItems.Count = 0 Then
                        Exit Sub
                    End If

                    Dim stream As Stream = TryCast(e.NewItems(0), Stream)

                    If TypeOf (e.NewItems(0)) Is Stream Then
                        HandleStreamAdded(CType(e.NewItems(0), Stream))
                    ElseIf TypeOf (e.NewItems(0)) Is IUnit Then
                        HandleIUnitAdded(CType(e.NewItems(0), IUnit))
                    ElseIf TypeOf (e.NewItems(0)) Is StreamGroup Then
                        ' A new stream group only needs its temperatures built.
                        If Not _IsAlreadyBalancing Then UpdateStreamsTemperatures(CType(e.NewItems(0), StreamGroup).GUID)
                    End If

            End Select

        End Sub

#End Region

#Region "Private methods"

        ''' <summary>
        ''' Base disposal and cache clearing run only while disposedValue is False; the cache
        ''' reference is set to Nothing on every call.
        ''' </summary>
        Protected Overrides Sub Dispose(disposing As Boolean)

            If Not disposedValue Then
                MyBase.Dispose(disposing)
                If _StreamGroupsCaching IsNot Nothing Then
                    _StreamGroupsCaching.Clear()
                End If
            End If

            _StreamGroupsCaching = Nothing
        End Sub

#End Region
#End Region

    End Class

End Namespace
