' Proposes split-stream retrofit options for a heat exchanger network, starting from a set of
' pinching exchanger GUIDs. GetSuccessivePinchingExchangers walks each stream group touched by a
' pinching exchanger and uses GetNextExchanger to find the exchanger met at each stream; from this
' it collects runs of two or more pinching exchangers met one after another. DetectsChanges treats
' the first exchanger of each run as the parent and takes the source and sink streams from the
' run's first and last entries. It starts one task for each remaining exchanger in the run. Each
' task runs CreateRetrofitOption, which rewires that exchanger onto a new merged stream inside its
' own clone of the network and returns Nothing when any lookup or check fails. DetectsChanges then
' waits for all tasks and keeps only the options that are not Nothing.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor
Imports GalviNor.Util
Imports GalviNor.Units

Namespace HeatExchange.PinchII.Model
    Partial Public Class SplitStreamDetector
        Inherits ChangeDetector
        Private Shared _Instance As SplitStreamDetector
        Private Sub New()
        End Sub

        ''' <summary>
        ''' The params array must hold, in this order, the network, the source stream, the sink
        ''' stream, the ExchangerInfos and the parent GUID. Any missing entry or wrong type gives
        ''' Nothing, and DetectsChanges drops a Nothing result.
        ''' </summary>
        Private Function CreateRetrofitOption(ByVal params As Object) As RetrofitOption
            If params Is Nothing OrElse params(0) Is Nothing OrElse params(1) Is Nothing OrElse params(2) Is Nothing OrElse params(3) Is Nothing OrElse params(4) Is Nothing Then
                Return Nothing
            ElseIf TypeOf params(0) IsNot ADesignNetwork Then
                Return Nothing
            ElseIf TypeOf params(1) IsNot Stream Then
                Return Nothing
            ElseIf TypeOf params(2) IsNot Stream Then
                Return Nothing
            ElseIf TypeOf params(3) IsNot ExchangerInfos Then
                Return Nothing
            ElseIf TypeOf params(4) IsNot Guid Then
                Return Nothing
            Else
                Dim network As ADesignNetwork = CType(params(0), ADesignNetwork)
                Dim originalSplittableSourceStream As Stream = CType(params(1), Stream)
                Dim newSplittableSinkStream As Stream = CType(params(2), Stream)
                Dim exchangerInfo As ExchangerInfos = CType(params(3), ExchangerInfos)
                Dim parentExchangerGUID As Guid = CType(params(4), Guid)

                ' Every edit below is made on this clone, so the input network, which all the
                ' tasks read, is left as it was.
                Dim net As ADesignNetwork = CloneNetwork(network)
                Dim clonedParentExchanger As Exchanger = Nothing
                ' The exchanger looked up here, and later rewired, is the one named in
                ' exchangerInfo and not the parent.
                net.NetworkItems.TryGetValue(exchangerInfo.exchangerGUID, clonedParentExchanger)
                If clonedParentExchanger Is Nothing Then
                    Return Nothing
                End If
                clonedParentExchanger.WasModified = False
                Dim clonedSourceHotStream As Stream = Nothing
                Dim clonedSourceColdStream As Stream = Nothing
                Dim sourceFrom As ExchangerConnector = Nothing
                Dim sourceTo As ExchangerConnector = Nothing

                ' The exchanger keeps the stream it already has on one side: its From stream when
                ' it is on the cold side, or its To stream when it is on the hot side.
                If exchangerInfo.isOnColdStream Then
                    clonedSourceColdStream = net.FindStreamByStreamLabelConnector(clonedParentExchanger.From)
                    If clonedSourceColdStream Is Nothing Then
                        Return Nothing
                    End If
                ElseIf exchangerInfo.isOnHotStream Then
                    clonedSourceHotStream = net.FindStreamByStreamLabelConnector(clonedParentExchanger.To)
                    If clonedSourceHotStream Is Nothing Then
                        Return Nothing
                    End If
                End If
                'Creation du nouveau ruisseau 
                Dim mergedStream As New Stream
                ' The merged stream starts where the run's source stream starts and ends where the
                ' sink stream ends. It takes its group, name and MCp from the source stream.
                mergedStream.StreamGroupId = originalSplittableSourceStream.StreamGroupId
                mergedStream.From = originalSplittableSourceStream.From
                mergedStream.To = newSplittableSinkStream.To
                mergedStream.Name = originalSplittableSourceStream.Name
                mergedStream.WasAdded = True
                mergedStream.MCp = originalSplittableSourceStream.MCp.Clone()
                'Ajout du ruisseau dans la configuration modifiée 
                net.NetworkItems.Add(mergedStream)
                ' The exchanger is taken out of the item collection while its connectors are
                ' reassigned, and it is added back once both ends are set.
                net.NetworkItems.Remove(clonedParentExchanger.GUID)
                ' Cold side: To moves to the merged stream's connector and From goes back to the
                ' kept cold stream. Hot side: the same swap, mirrored. If either connector cannot
                ' be found, no option is built.
                If exchangerInfo.isOnColdStream Then
                    sourceTo = net.FindStreamLabelConnectorByStream(mergedStream.GUID)
                    If sourceTo Is Nothing Then
                        Return Nothing
                    End If
                    clonedParentExchanger.To = sourceTo.GUID

                    sourceFrom = net.FindStreamLabelConnectorByStream(clonedSourceColdStream.GUID)
                    If sourceFrom Is Nothing Then
                        Return Nothing
                    End If
                    clonedParentExchanger.From = sourceFrom.GUID
                ElseIf exchangerInfo.isOnHotStream Then
                    sourceFrom = net.FindStreamLabelConnectorByStream(mergedStream.GUID)
                    If sourceFrom Is Nothing Then
                        Return Nothing
                    End If
                    clonedParentExchanger.From = sourceFrom.GUID

                    sourceTo = net.FindStreamLabelConnectorByStream(clonedSourceHotStream.GUID)
                    If sourceTo Is Nothing Then
                        Return Nothing
                    End If
                    clonedParentExchanger.To = sourceTo.GUID
                End If
                net.NetworkItems.Add(clonedParentExchanger)
                Dim clonedRespectiveExchanger As Exchanger = Nothing
                ' The parent exchanger is looked up in the clone as well and flagged as modified,
                ' while the moved exchanger keeps WasModified False.
                net.NetworkItems.TryGetValue(parentExchangerGUID, clonedRespectiveExchanger)
                If clonedRespectiveExchanger Is Nothing Then
                    Return Nothing
                End If
                'Ces valeurs sont par defaut 
                clonedRespectiveExchanger.WasModified = True

                Dim clonedSplittableSinkStream As Stream = Nothing
                Dim clonedNextStreams As New List(Of Stream)
                Dim clonedPreviousStreams As New List(Of Stream)
                ' The sink stream is the parent's To stream on the cold side or its From stream on
                ' the hot side. If exchangerInfo has neither flag set, it stays Nothing and the
                ' candidate is dropped.
                If exchangerInfo.isOnColdStream Then
                    clonedSplittableSinkStream = net.FindStreamByStreamLabelConnector(clonedRespectiveExchanger.To)
                ElseIf exchangerInfo.isOnHotStream Then
                    clonedSplittableSinkStream = net.FindStreamByStreamLabelConnector(clonedRespectiveExchanger.From)
                End If
                If clonedSplittableSinkStream Is Nothing Then
                    Return Nothing
                End If
                clonedSplittableSinkStream.WasAdded = True
                ' The sink stream needs exactly one successor and exactly one predecessor; any
                ' other count rejects the candidate. The sink and both of its neighbours are
                ' flagged WasAdded.
                clonedNextStreams = CType(net.FindNextStreams(clonedSplittableSinkStream), List(Of Stream))
                If clonedNextStreams.Count <> 1 Then
                    Return Nothing
                End If
                clonedNextStreams(0).WasAdded = True
                clonedPreviousStreams = CType(net.FindPreviousStreams(clonedSplittableSinkStream), List(Of Stream))
                If clonedPreviousStreams.Count <> 1 Then
                    Return Nothing
                End If
                clonedPreviousStreams(0).WasAdded = True
                ' The candidate is rejected if the rewired exchanger is reported as a cross
                ' exchanger, or if it may not be added.
                If IsCrossExchanger(clonedParentExchanger, net) Then
                    Return Nothing
                End If
                If Not CanAddExchanger(clonedParentExchanger, net) Then
                    Return Nothing
                End If
                ' The option is keyed by the GUID of the moved exchanger, not the parent's.
                Return New RetrofitOption(net, RetrofitChanges.SplitStream, clonedParentExchanger.GUID)

            End If
        End Function
        Public Overrides Function DetectsChanges(ByVal network As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.ADesignNetwork, ByVal pinchingExchangers As IEnumerable(Of System.Guid)) As IEnumerable(Of GalviNor.Integration.Framework.HeatExchange.PinchII.Model.RetrofitOption)
            Dim retrofitOptions As New List(Of RetrofitOption)
            ' A null network or list gives an empty list, and so do fewer than two pinching
            ' exchangers, because a run needs at least two of them.
            If Not network Is Nothing And Not pinchingExchangers Is Nothing Then
                If pinchingExchangers.Count < 2 Then
                    Return retrofitOptions
                Else
                    Dim sucessivePinchingExchangers As IEnumerable(Of IEnumerable(Of ExchangerInfos)) = GetSuccessivePinchingExchangers(network, pinchingExchangers)
                    ' StartNew gets CreateRetrofitOption as a function of Object, and the
                    ' five-item array is passed as its state argument.
                    Dim factory As TaskFactory(Of RetrofitOption) = Task(Of RetrofitOption).Factory
                    Dim tasks As New List(Of Task(Of RetrofitOption))
                    'Faire la liste des exchangers avec tout les nouveaux configurations possibles avec l'option 
                    Dim pinchingPath As List(Of ExchangerInfos)
                    ' The runs come from GetSuccessivePinchingExchangers as List instances, which
                    ' lets each one be indexed here.
                    For Each pinchingPath In sucessivePinchingExchangers
                        Dim splittableSourceStream As Stream = Nothing
                        Dim splittableSinkStream As Stream = Nothing
                        Dim parentExchangerGUID As New Guid
                        ' The source stream is the stream where the run's first exchanger was
                        ' found, and the sink is the stream of its last entry. A run whose stream
                        ' is missing is skipped.
                        network.NetworkItems.TryGetValue(pinchingPath(0).splittableStreamGUID, splittableSourceStream)

                        If splittableSourceStream Is Nothing Then
                            Continue For
                        Else
                            network.NetworkItems.TryGetValue(pinchingPath(pinchingPath.Count - 1).splittableStreamGUID, splittableSinkStream)

                            If splittableSinkStream Is Nothing Then
                                Continue For
                            End If
                            ' Example: for the run [E1, E2, E3], E1 is the parent, tasks start for
                            ' E2 and E3, and both use E1's stream as the source and E3's stream as
                            ' the sink.
                            If pinchingPath.Count > 1 Then
                                parentExchangerGUID = pinchingPath(0).exchangerGUID
                            End If
                            For Each exchangerInfo In pinchingPath
                                If exchangerInfo.exchangerGUID = parentExchangerGUID Then
                                    Continue For
                                Else
                                    tasks.Add(factory.StartNew(AddressOf CreateRetrofitOption, {network, splittableSourceStream, splittableSinkStream, exchangerInfo, parentExchangerGUID}))
                                End If
                            Next
                        End If
                    Next
                    ' If a task throws, the exception is raised here inside an AggregateException
                    ' before any result is read.
                    Task.WaitAll(tasks.ToArray)
                    For Each optionTask In tasks
                        ' A Nothing result is a candidate that failed one of the lookups or checks
                        ' in CreateRetrofitOption.
                        If Not optionTask.Result Is Nothing Then
                            retrofitOptions.Add(optionTask.Result)
                        End If
                    Next
                    Return retrofitOptions
                End If
            Else
                Return retrofitOptions
            End If
        End Function
        Public Enum ExchangerSide
            HotStream = 1
            ColdStream = 2
        End Enum
        ''' <summary>
        ''' Creates the only instance lazily on the first call and returns it afterwards; the
        ''' private constructor blocks any other construction.
        ''' </summary>
        Public Shared Function GetInstance() As SplitStreamDetector
            If _Instance Is Nothing Then
                _Instance = New SplitStreamDetector
            End If
            Return _Instance
        End Function
        ''' <summary>
        ''' Returns the exchanger attached to startStream, or, when that stream has no exchanger
        ''' connector, to its single successor. When nothing is found within three passes, or a
        ''' stream has more or fewer than one successor or predecessor, it returns the default
        ''' ExchangerInfos.
        ''' </summary>
        Private Function GetNextExchanger(ByRef network As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.ADesignNetwork, ByVal startStream As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Stream) As ExchangerInfos
            Dim nextExchanger As Exchanger = Nothing
            Dim nextStreams As New List(Of Stream)
            Dim previousStreams As New List(Of Stream)
            nextStreams.Add(startStream)
            Dim i As Integer = 0
            ' There are at most three passes (i = 0, 1, 2) before giving up.
            Do While i <= 2
                Dim connector As IStreamLabelConnector = network.FindStreamLabelConnectorByStream(nextStreams(0).GUID)
                If TypeOf connector Is ExchangerConnector Then
                    nextExchanger = network.FindExchangerByExchangerConnector(CType(connector, ExchangerConnector).GUID)
                End If
                If Not nextExchanger Is Nothing Then
                    Dim info As New ExchangerInfos
                    Dim calculator As ExchangerEditorCalculator = CType(network.FindUnknownsCalculatorByIUnitId(nextExchanger.GUID), ExchangerEditorCalculator)
                    info.exchangerGUID = nextExchanger.GUID
                    ' The side comes from the stream's hot/cold flag, so the stream must be a
                    ' PinchStream; an undefined stream gets both flags False.
                    info.isOnColdStream = CType(nextStreams.Item(0), PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold
                    info.isOnHotStream = CType(nextStreams.Item(0), PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot
                    info.splittableStreamGUID = nextStreams.Item(0).GUID
                    ' Only one pair of temperatures is filled. A stream that is not cold,
                    ' including an undefined one, takes the hot inlet and outlet from the
                    ' calculator.
                    If info.isOnColdStream Then
                        info.coldTIn = calculator.ColdTin
                        info.coldTOut = calculator.ColdTout
                    Else
                        info.hotTIn = calculator.HotTin
                        info.hotTOut = calculator.HotTout
                    End If
                    Return info
                Else
                    ' Successors are always looked up from startStream, so a later pass examines
                    ' startStream's single successor again.
                    nextStreams = CType(network.FindNextStreams(startStream), List(Of Stream))
                    If nextStreams.Count <> 1 Then
                        Return Nothing
                    End If
                End If
                previousStreams = CType(network.FindPreviousStreams(nextStreams(0)), List(Of Stream))
                If previousStreams.Count <> 1 Then
                    Return Nothing
                End If
                i += 1
            Loop
            ' Returning Nothing from a structure function gives the default value: an empty GUID,
            ' both flags False and all temperatures Nothing.
            Return Nothing
        End Function

        ''' <summary>
        ''' Walks each stream group at most once, depth first from its first stream, and splits the
        ''' exchangers it meets into runs. A pinching exchanger extends the current run. A
        ''' non-pinching exchanger, a stream with no exchanger, or the end of a walk closes the run,
        ''' which is kept only if it has two or more entries. Example: the walk meets E1 and E2,
        ''' both pinching, then a non-pinching E3, so the run [E1, E2] is stored. A lone pinching
        ''' exchanger followed by a break is dropped.
        ''' </summary>
        Private Function GetSuccessivePinchingExchangers(ByVal network As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.ADesignNetwork, ByVal pinchingExchangers As IEnumerable(Of System.Guid)) As IEnumerable(Of IEnumerable(Of ExchangerInfos))
            Dim successiveExchangers As New List(Of List(Of ExchangerInfos))
            If Not network Is Nothing And Not pinchingExchangers Is Nothing Then
                If pinchingExchangers.Count < 2 Then
                    Return successiveExchangers
                Else
                    Dim netComponent As Integration.Framework.HeatExchange.PinchII.Model.INetworkItem = Nothing
                    Dim sourcePinchingExhanger As Exchanger = Nothing
                    Dim succesiveExchangerInfos As ExchangerInfos = Nothing
                    Dim sourceReader As Stream = Nothing
                    Dim sinkReader As Stream = Nothing
                    Dim nextReader As Stream = Nothing
                    Dim currentColdTIn As New Temperature
                    Dim currentHotTIn As New Temperature
                    Dim readers As New Stack(Of Stream)
                    ' Stream groups already walked, shared across all exchangers and both sides,
                    ' so each group is walked only once.
                    Dim leftStreamGroupIdStack As New List(Of Guid)
                    ' Streams already visited; this list is kept across every walk, so a stream
                    ' seen in one walk is skipped in all later ones.
                    Dim readerGUIDExchangerPathStack As New List(Of Guid) 'Les dernieres elements du reader et le li a l'elements 
                    Dim successiveExchangerPath As New List(Of ExchangerInfos)
                    Dim nextStreams As New List(Of Stream)
                    For Each pinchingExchanger In pinchingExchangers
                        network.NetworkItems.TryGetValue(pinchingExchanger, netComponent)
                        sourcePinchingExhanger = TryCast(netComponent, Exchanger)
                        If sourcePinchingExhanger Is Nothing Then
                            Continue For
                        Else
                            ' Pass 1 starts from the group of the exchanger's From stream and pass
                            ' 2 from the group of its To stream.
                            For i = 1 To 2
                                Select Case i
                                    Case 1
                                        sourceReader = network.FindStreamByStreamLabelConnector(sourcePinchingExhanger.From)
                                        If Not leftStreamGroupIdStack.Contains(sourceReader.StreamGroupId) Then
                                            leftStreamGroupIdStack.Add(sourceReader.StreamGroupId)
                                            nextReader = network.FindFirstStream(sourceReader.StreamGroupId)
                                        Else
                                            nextReader = Nothing
                                        End If
                                    Case 2
                                        sinkReader = network.FindStreamByStreamLabelConnector(sourcePinchingExhanger.To)
                                        If Not leftStreamGroupIdStack.Contains(sinkReader.StreamGroupId) Then
                                            leftStreamGroupIdStack.Add(sinkReader.StreamGroupId)
                                            nextReader = network.FindFirstStream(sinkReader.StreamGroupId)
                                        Else
                                            nextReader = Nothing
                                        End If
                                End Select
                                ' Depth-first walk: each stream's successors are pushed onto the
                                ' readers stack, and the next unvisited stream is popped from it.
                                While Not nextReader Is Nothing
                                    succesiveExchangerInfos = GetNextExchanger(network, nextReader)
                                    ' Both inlet temperatures Nothing means GetNextExchanger found
                                    ' no exchanger, and that closes the current run.
                                    If succesiveExchangerInfos.hotTIn Is Nothing And succesiveExchangerInfos.coldTIn Is Nothing Then
                                        If successiveExchangerPath.Count > 1 Then
                                            Dim pinchingPath As New List(Of ExchangerInfos)(successiveExchangerPath)
                                            successiveExchangers.Add(pinchingPath)
                                        End If
                                        successiveExchangerPath.Clear()
                                    Else
                                        If pinchingExchangers.Contains(succesiveExchangerInfos.exchangerGUID) Then
                                            ' Contains compares the structures field by field, so
                                            ' an entry equal to one already in the run is not
                                            ' added again.
                                            If Not successiveExchangerPath.Contains(succesiveExchangerInfos) Then
                                                If successiveExchangerPath.Count = 0 Then
                                                    If succesiveExchangerInfos.isOnColdStream Then
                                                        'Le source of the first exchanger of a path is the splittable stream
                                                        currentColdTIn = succesiveExchangerInfos.coldTIn
                                                    ElseIf succesiveExchangerInfos.isOnHotStream Then
                                                        'Le source of the first exchanger of a path is the splittable stream
                                                        currentHotTIn = succesiveExchangerInfos.hotTIn
                                                    End If
                                                End If
                                                If succesiveExchangerInfos.isOnColdStream Then
                                                    currentHotTIn = succesiveExchangerInfos.coldTOut
                                                ElseIf succesiveExchangerInfos.isOnHotStream Then
                                                    currentColdTIn = succesiveExchangerInfos.hotTOut
                                                End If
                                                successiveExchangerPath.Add(succesiveExchangerInfos)
                                            End If
                                        Else
                                            ' A non-pinching exchanger breaks the run: the run is
                                            ' stored if it has more than one entry, and then the
                                            ' path is cleared.
                                            If successiveExchangerPath.Count > 1 Then
                                                Dim pinchingPath As New List(Of ExchangerInfos)(successiveExchangerPath)
                                                successiveExchangers.Add(pinchingPath)
                                            End If
                                            successiveExchangerPath.Clear()
                                        End If
                                    End If
                                    readerGUIDExchangerPathStack.Add(nextReader.GUID) 'On les ajouts tous 
                                    nextStreams = CType(network.FindNextStreams(nextReader), List(Of Stream))
                                    For Each nextStream In nextStreams
                                        readers.Push(nextStream)
                                    Next
                                    ' Pops until it finds a stream not yet visited; an empty stack
                                    ' ends the walk by setting nextReader to Nothing.
                                    Do
                                        If readers.Count = 0 Then
                                            nextReader = Nothing
                                            Exit Do
                                        End If
                                        nextReader = readers.Pop
                                    Loop Until Not readerGUIDExchangerPathStack.Contains(nextReader.GUID)



                                End While
                                ' Any run still open when the walk ends is stored under the same
                                ' two-or-more rule, so runs never carry over to the next side or
                                ' exchanger.
                                If successiveExchangerPath.Count > 1 Then
                                    Dim pinchingPath As New List(Of ExchangerInfos)(successiveExchangerPath)
                                    successiveExchangers.Add(pinchingPath)
                                End If
                                successiveExchangerPath.Clear()
                            Next
                        End If
                    Next
                    Return successiveExchangers
                End If
            Else
                Return successiveExchangers
            End If
        End Function
        ''' <summary>
        ''' Describes one exchanger found on a stream: the exchanger, the stream it was found from,
        ''' and the exchanger's side. Only the temperature pair for that side is set. Its default
        ''' value, with both inlet temperatures Nothing, is read as "no exchanger".
        ''' </summary>
        Private Structure ExchangerInfos
            Dim exchangerGUID As Guid
            Dim splittableStreamGUID As Guid
            Dim isOnColdStream As Boolean
            Dim isOnHotStream As Boolean
            Dim coldTIn As Temperature
            Dim coldTOut As Temperature
            Dim hotTIn As Temperature
            Dim hotTOut As Temperature
        End Structure


    End Class
End Namespace
