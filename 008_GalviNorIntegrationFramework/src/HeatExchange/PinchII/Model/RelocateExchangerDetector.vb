#Region "Imports"
Imports System.Threading.Tasks
Imports GalviNor.Integration.Framework.HeatExchange.PinchII
#End Region ' Imports

Namespace HeatExchange.PinchII.Model

    ''' <summary>
    ''' Represents a retrofit simulation that detects the possibility to relocate exchangers cold out or relocate the cold in
    ''' to match same streams
    ''' </summary>
    ''' <remarks></remarks>
    Public Class RelocateExchangerDetector
        Inherits ChangeDetector

#Region "Members"
        ''' <summary>
        ''' The unique instance of the current class (Singleton)
        ''' </summary>
        ''' <remarks></remarks>
        Private Shared _Instance As RelocateExchangerDetector

        ' The list of retrofitOptions
        ''' <summary>
        ''' This list contains all the possible RetrofitOptions with their Modifications but is not unique as it also contains all the
        ''' non pinching exchangers designs, the filter places will be applied on this list
        ''' </summary>
        ''' <remarks></remarks>
        Private Shared _NoFilteredRetrofitedOptionsDico As Dictionary(Of Guid, Guid)

#End Region 'Members

#Region "Constructor"

        ''' <summary>
        ''' Prevents a default instance of the <see cref="RelocateExchangerDetector"/> class from being created.
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub New()
        End Sub

#End Region 'Constructor

#Region "methods"

        ''' <summary>
        ''' Creates a retrofitOption from the parameters
        ''' </summary>
        ''' <param name="params">The parameters.</param>
        ''' <returns>RetrofitOption.</returns>
        ''' <remarks></remarks>
        Private Function CreateRetrofitOption(ByVal params As Object) As RetrofitOption
            ' The arguments arrive as one Object because this runs as a Task state. The expected
            ' order is network, stream to connect, exchanger to move, and a Boolean for the side.
            ' Any missing or mistyped entry returns Nothing, and the caller then skips that task
            ' result.
            If params Is Nothing OrElse
               params(0) Is Nothing OrElse
               params(1) Is Nothing OrElse
               params(2) Is Nothing OrElse
                params(3) Is Nothing Then
                Return Nothing
            ElseIf Not TypeOf params(0) Is ADesignNetwork Then
                Return Nothing
            ElseIf Not TypeOf params(1) Is Stream Then
                Return Nothing
            ElseIf Not TypeOf params(2) Is Exchanger Then
                Return Nothing
            ElseIf Not TypeOf params(3) Is Boolean Then
                Return Nothing
            Else
                Dim network As ADesignNetwork = params(0)
                Dim newStream As Stream = params(1)
                Dim pinchExchanger As Exchanger = params(2)

                ' True moves the hot side (From) of the exchanger onto the new stream, False moves
                ' the cold side (To).
                Dim doesRelocateHotSide As Boolean = params(3)
                ' Find the old cold stream connected to the exchanger
                ' Duplicate the model to avoid altering the original
                Dim previousStreams As List(Of Stream) = network.FindPreviousStreams(newStream)
                Dim currentStream As Stream
                Dim originalOldStream As Stream
                Dim oldExchChar As ExchangerConnector
                Dim newExchChar As ExchangerConnector
                Dim retrofitNetwork As RetrofitOption
                Dim originalIUnit As IUnit

                ' The upstream check runs only when the new stream has exactly one previous
                ' stream. With none, or with several, the option is still built.
                If (previousStreams.Count = 1) Then
                    originalIUnit = network.GetIUnitByStream(previousStreams(0)) 'find an IUnit from the stream which is connected to an exchanger
                    ' for the same exchanger TO skip
                    If pinchExchanger.Equals(originalIUnit) Then
                        'do not remove the TO since the exchanger TO shall stay the same
                        Return Nothing
                    End If
                    'if the TO stream is connected to Utility, the non pinching exchanger MVR shall not be detected (since a process simulations, combustion chambers changes
                    'shall be made
                    If TypeOf originalIUnit Is UtilityExchangerConnector OrElse
                            TypeOf originalIUnit Is EnvironmentConnector Then
                        Return Nothing
                    End If
                End If

                ' This mirrors the upstream check on the downstream side. If the new stream
                ' already leads into the same exchanger, there is no new match to make.
                Dim streams As List(Of Stream) = network.FindNextStreams(newStream)
                If streams.Count = 1 Then ' if the stream to move goes to exchanger
                    If (pinchExchanger.Equals(network.GetIUnitByStream(streams(0)))) Then
                        ' for the same exchanger TO skip
                        'do not remove the TO since the exchanger TO shall stay the same
                        Return Nothing
                    End If
                End If

                currentStream = newStream
                ' All edits are made on the clone. The original network is read by every parallel
                ' task at once, so it must stay unchanged.
                Dim clonedNetwork = CloneNetwork(network)
                Dim modifiedExch As Exchanger = Nothing
                'retrieve the modified exchanger from the clone of the network
                clonedNetwork.NetworkItems.TryGetValue(pinchExchanger.GUID, modifiedExch)
                If modifiedExch Is Nothing Then
                    Return Nothing
                End If
                modifiedExch.WasModified = True

                ' This is the stream the exchanger leaves: the From side for a hot relocation, the
                ' To side for a cold one.
                If (doesRelocateHotSide = True) Then
                    originalOldStream = clonedNetwork.FindStreamByStreamLabelConnector(modifiedExch.From)
                Else
                    originalOldStream = clonedNetwork.FindStreamByStreamLabelConnector(modifiedExch.To)
                End If

                If originalOldStream Is Nothing Then
                    Return Nothing
                End If

                ' The exchanger is added back only after both ends are rewired. An early return in
                ' between leaves it out of the clone, and the clone is then discarded.
                clonedNetwork.NetworkItems.Remove(modifiedExch.GUID)

                ' If the new stream's connector is not an ExchangerConnector, no option is built.
                oldExchChar = TryCast(clonedNetwork.FindStreamLabelConnectorByStream(currentStream.GUID), ExchangerConnector)
                If oldExchChar Is Nothing Then
                    Return Nothing
                Else
                    ' For the hot side, the new stream's connector becomes To. For the cold side
                    ' it becomes From.
                    If (doesRelocateHotSide = True) Then
                        modifiedExch.To = oldExchChar.GUID
                    Else
                        modifiedExch.From = oldExchChar.GUID
                    End If
                End If

                newExchChar = CType(clonedNetwork.FindStreamLabelConnectorByStream(originalOldStream.GUID), ExchangerConnector)

                If newExchChar Is Nothing Then
                    Return Nothing
                Else
                    If (doesRelocateHotSide = True) Then
                        modifiedExch.From = newExchChar.GUID
                    Else
                        modifiedExch.To = newExchChar.GUID
                    End If
                End If

                clonedNetwork.NetworkItems.Add(modifiedExch)

                ' Both checks run against the clone with the exchanger already re-added, so they
                ' see the final wiring.
                If (IsCrossExchanger(modifiedExch, clonedNetwork)) Then
                    Return Nothing
                End If

                If (Not CanAddExchanger(modifiedExch, clonedNetwork)) Then
                    Return Nothing
                End If

                retrofitNetwork = New RetrofitOption(clonedNetwork, RetrofitChanges.RelocateExchanger, modifiedExch.GUID)
                ' Parallel tasks write to this shared dictionary, so access is locked. Each entry
                ' maps a clone network GUID to the GUID of its moved exchanger, and the equality
                ' comparer later reads these entries.
                SyncLock _NoFilteredRetrofitedOptionsDico
                    _NoFilteredRetrofitedOptionsDico.Add(retrofitNetwork.RetrofitNetwork.GUID, modifiedExch.GUID)
                End SyncLock
                Return retrofitNetwork
            End If
        End Function

        ''' <summary>
        ''' Detects the non pinching exchangers to be moved such as to create a new match between streams.
        ''' </summary>
        ''' <param name="network">The original network.</param>
        ''' <param name="pinchingExchangers">The pinching exchangers.</param>
        ''' <returns>IEnumerable(Of RetrofitOption).</returns>
        ''' <remarks></remarks>
        Public Overrides Function DetectsChanges(network As ADesignNetwork, pinchingExchangers As IEnumerable(Of Guid)) As IEnumerable(Of RetrofitOption)
            Dim retrofits As New List(Of RetrofitOption)

            ' The map is reset on each call, so the comparer only sees options built in this run.
            _NoFilteredRetrofitedOptionsDico = New Dictionary(Of Guid, Guid)

            'find the upstream possible match to be added at exchanger tho

            If (pinchingExchangers Is Nothing) Then
                ' A Nothing argument gives an empty list.
                Return retrofits
            End If

            For Each exchId As Guid In pinchingExchangers
                Dim exch As Exchanger = Nothing
                ' An unknown id leaves exch as Nothing. Both detectors then return empty lists
                ' rather than failing.
                network.NetworkItems.TryGetValue(exchId, exch)

                'Find down stream and add all other upstream to upstream streams of cold stream
                For Each retrofit In DetectsSameHotStreamExchangers(network, exch)
                    retrofits.Add(retrofit)
                Next
                For Each retrofit In DetectsSameColdStreamExchangers(network, exch)
                    retrofits.Add(retrofit)
                Next
            Next


            ' Duplicate designs are dropped here, with the moved-exchanger map used to tell them
            ' apart.
            Dim comparer As New RetrofitOptionEqualityComparer(_NoFilteredRetrofitedOptionsDico)
            Me.FilterRetrofitOptions(retrofits, comparer)

            Return retrofits
        End Function


        ''' <summary>
        ''' Detects the exchanger (or combination of exchangers) to relocate the cold out stream to create a new match in the cold branch
        ''' </summary>
        ''' <param name="network">The original network.</param>
        ''' <param name="pinchingExchanger">The pinching exchanger.</param>
        ''' <returns>IEnumerable(Of RetrofitOption).</returns>
        ''' <remarks></remarks>
        Private Function DetectsSameColdStreamExchangers(ByVal network As ADesignNetwork, ByVal pinchingExchanger As Exchanger) As IEnumerable(Of RetrofitOption)
            Dim retrofits As New List(Of RetrofitOption)
            If (network Is Nothing OrElse pinchingExchanger Is Nothing) Then
                Return retrofits
            End If

            Dim pinchingExchangers As New List(Of Exchanger)
            ' The group of the pinching exchanger's From stream decides which exchangers are
            ' walked.
            Dim groupStream As Stream = network.FindStreamByStreamLabelConnector(pinchingExchanger.From) 'pinching hot in stream
            If (groupStream Is Nothing) Then
                Return retrofits
            End If
            Dim group As StreamGroup = Nothing
            network.NetworkItems.TryGetValue(groupStream.StreamGroupId, group) ''find the OT group of the stream
            If (group Is Nothing) Then
                Return retrofits
            End If

            ' gets the exchangers above the pinching exchanger up to the first exchanger of the group
            groupStream = network.FindFirstStream(group.GUID) 'OT hot stream
            'find all the exchangers before the first stream
            pinchingExchangers.AddRange(GetExchangersFromBeginningToPinchingEx(network, pinchingExchanger, groupStream))
            Dim factory = Task(Of RetrofitOption).Factory
            Dim tasksList = New List(Of Task(Of RetrofitOption))

            For Each exch In pinchingExchangers
                ' For each upstream exchanger, the group on its To side is the one a candidate hot
                ' stream must match.
                Dim hotInStream = network.FindStreamByStreamLabelConnector(exch.To)
                Dim hotInStreamGroup As StreamGroup = Nothing
                network.NetworkItems.TryGetValue(hotInStream.StreamGroupId, hotInStreamGroup)
                For Each item In network.NetworkItems.Values
                    'if the stream is of same temperature level
                    'if the stream is not a pinch stream
                    'if the stream is not already a process stream connected to a process exchanger
                    Dim currentStream As Stream = TryCast(item, Stream)
                    If currentStream Is Nothing Then Continue For
                    Dim currentStreamGroup As StreamGroup = Nothing
                    network.NetworkItems.TryGetValue(currentStream.StreamGroupId, currentStreamGroup)
                    If currentStreamGroup Is Nothing Then Continue For
                    ' Only hot streams are considered. IsPossibleMatch takes the hot group first
                    ' and the cold group second.
                    If Not (CType(currentStreamGroup, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot) Then Continue For
                    If Not IsPossibleMatch(currentStreamGroup, hotInStreamGroup, network) Then Continue For
                    ' Streams already attached to a unit are skipped, so only free streams become
                    ' candidates.
                    If network.IsStreamConnectedToIUnit(currentStream) Then Continue For

                    ' One task is started per candidate. False selects the cold side.
                    tasksList.Add(factory.StartNew(AddressOf CreateRetrofitOption, New Object() {network, currentStream, exch, False}))
                Next 'STREAMS
            Next 'TOP EXCHANGER

            ' WaitAll rethrows any task failure. Results are read in the order the tasks were
            ' created, so the output order does not depend on which task finishes first.
            Task.WaitAll(tasksList.ToArray())
            For Each retrofitTask In tasksList
                If retrofitTask.Result IsNot Nothing Then
                    retrofits.Add(retrofitTask.Result)
                End If
            Next
            Return retrofits
        End Function


        ''' <summary>
        ''' Detects the exchanger (or combination of exchangers) to relocate the hot in stream to create a new match in the hot branch
        ''' </summary>
        ''' <param name="network">The original network.</param>
        ''' <param name="pinchingExchanger">The pinching exchanger.</param>
        ''' <returns>IEnumerable(Of RetrofitOption).</returns>
        ''' <remarks></remarks>
        Private Function DetectsSameHotStreamExchangers(ByVal network As ADesignNetwork, ByVal pinchingExchanger As Exchanger) As IEnumerable(Of RetrofitOption)
            Dim retrofits As New List(Of RetrofitOption)
            If (network Is Nothing OrElse pinchingExchanger Is Nothing) Then
                Return retrofits
            End If

            Dim pinchingExchangers As New List(Of Exchanger)
            ' This mirrors the cold-side detector, starting from the pinching exchanger's To
            ' stream.
            Dim groupStream As Stream = network.FindStreamByStreamLabelConnector(pinchingExchanger.To) ''pinching cold out stream
            If (groupStream Is Nothing) Then
                Return retrofits
            End If
            Dim group As StreamGroup = Nothing
            network.NetworkItems.TryGetValue(groupStream.StreamGroupId, group) ''find the OT group of the stream
            If (group Is Nothing) Then
                Return retrofits
            End If

            ' gets the exchangers above the pinching exchanger up to the first exchanger of the group
            groupStream = network.FindFirstStream(group.GUID) 'OT hot stream
            'find all the exchangers before the first stream
            pinchingExchangers.AddRange(GetExchangersFromBeginningToPinchingEx(network, pinchingExchanger, groupStream))

            Dim factory = Task(Of RetrofitOption).Factory
            Dim tasksList = New List(Of Task(Of RetrofitOption))

            For Each exch In pinchingExchangers
                Dim otColdOutStream = network.FindStreamByStreamLabelConnector(exch.From) 'pinching cold out stream
                Dim otColdOutGroup As StreamGroup = Nothing
                network.NetworkItems.TryGetValue(otColdOutStream.StreamGroupId, otColdOutGroup)
                For Each item In network.NetworkItems.Values
                    'if the streams are of same temperature level
                    'if the stream is not a pinch stream 
                    'if the stream is not already a process stream connected to a process exchanger
                    Dim currentStream As Stream = TryCast(item, Stream)
                    If currentStream Is Nothing Then Continue For
                    Dim currentStreamGroup As StreamGroup = Nothing
                    network.NetworkItems.TryGetValue(currentStream.StreamGroupId, currentStreamGroup)
                    If currentStreamGroup Is Nothing Then Continue For
                    ' Only cold streams are considered. The exchanger's From group is passed as
                    ' the hot side of the match.
                    If Not CType(currentStreamGroup, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold Then Continue For
                    If Not IsPossibleMatch(otColdOutGroup, currentStreamGroup, network) Then Continue For
                    If network.IsStreamConnectedToIUnit(currentStream) Then Continue For

                    ' True selects the hot side.
                    tasksList.Add(factory.StartNew(AddressOf CreateRetrofitOption, New Object() {network, currentStream, exch, True}))

                Next 'STREAMS
            Next 'TOP EXCHANGER

            Task.WaitAll(tasksList.ToArray())
            For Each retrofitTask In tasksList
                If retrofitTask.Result IsNot Nothing Then
                    retrofits.Add(retrofitTask.Result)
                End If
            Next
            Return retrofits
        End Function


#End Region 'Publics methods 


#Region "Shared methods"

        ''' <summary>
        ''' Gets the unique instance of the <see cref="RelocateExchangerDetector"/> class (Singleton)
        ''' </summary>
        ''' <returns>RelocateExchangerDetector.</returns>
        ''' <remarks></remarks>
        Public Shared Function GetInstance() As RelocateExchangerDetector
            ' The instance is created on first request. The constructor is private, so this is the
            ' only way to get one.
            If (_Instance Is Nothing) Then
                _Instance = New RelocateExchangerDetector()
            End If
            Return _Instance
        End Function

        ''' <summary>
        ''' Gets the exchangers from beginning to pinching exchanger.
        ''' </summary>
        ''' <param name="network">The network.</param>
        ''' <param name="pinchingExchanger">The pinching exchanger.</param>
        ''' <param name="firstStream">The first stream.</param>
        ''' <returns>List(Of Exchanger).</returns>
        ''' <remarks></remarks>
        Private Function GetExchangersFromBeginningToPinchingEx(ByVal network As ADesignNetwork, ByVal pinchingExchanger As Exchanger, ByVal firstStream As Stream) As List(Of Exchanger)
            Dim exchangers As New List(Of Exchanger)
            Dim streams As New Stack(Of Stream)
            Dim visitedStreams As New List(Of Guid)
            Dim currentStream As Stream = Nothing
            Dim currentExchanger As Exchanger = Nothing
            Dim previousStreams As New List(Of Stream)

            ' The walk starts on whichever side of the pinching exchanger lies in firstStream's
            ' group: From if the group ids match, otherwise To.
            currentStream = network.FindStreamByStreamLabelConnector(pinchingExchanger.From)
            If currentStream.StreamGroupId <> firstStream.StreamGroupId Then ' if c's don't match
                currentStream = network.FindStreamByStreamLabelConnector(pinchingExchanger.To) ' then the current stream is hot out
            End If

            ' This is a depth-first walk upstream. Previous streams are pushed onto a stack, so
            ' the last one pushed is visited first.
            While (currentStream IsNot Nothing)
                currentExchanger = TryCast(network.GetIUnitByStream(currentStream), Exchanger)
                If (currentExchanger IsNot Nothing) Then
                    ' The pinching exchanger itself is left out. The result holds only the other
                    ' exchangers found upstream.
                    If Not currentExchanger.Equals(pinchingExchanger) Then
                        exchangers.Add(currentExchanger)
                    End If
                End If

                ' Recording visited streams stops the walk from revisiting streams where branches
                ' merge or loop.
                visitedStreams.Add(currentStream.GUID)
                previousStreams = network.FindPreviousStreams(currentStream)
                For Each prevStream In previousStreams
                    streams.Push(prevStream)
                Next

                ' Streams are popped until an unvisited one is found. An empty stack ends the
                ' walk.
                Do
                    If (streams.Count = 0) Then
                        currentStream = Nothing
                        Exit Do
                    Else
                        currentStream = streams.Pop
                    End If
                Loop While (visitedStreams.Contains(currentStream.GUID))
            End While

            Return exchangers
        End Function

#End Region 'Shared Methods


    End Class

End Namespace
