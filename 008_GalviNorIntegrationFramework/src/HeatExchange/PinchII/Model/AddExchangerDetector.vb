' Proposes retrofit options that each add one new heat exchanger to a design network, working from
' a set of pinching exchangers. DetectsChanges runs a same-hot-side pass and a same-cold-side pass
' for each pinching exchanger. It then runs one pass that pairs stream groups reached through
' environment or non-heater utility connectors with heater stream groups, and finally filters all
' the options together. Each pass fills the shared _NewExchangers list from parallel tasks.
' CreateRetrofitOptions then clones the network once per candidate and keeps each candidate that
' is not a cross exchanger and may be added. The shared name, candidate list and
' network-to-exchanger map are reset around every DetectsChanges call, so the passes depend on
' running one after another.
#Region "Imports"

Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.LanguageResources

#End Region

Namespace HeatExchange.PinchII.Model
  ''' <summary>
  ''' Class used to detect pinch cross exchangers lost on the pinch point
  ''' </summary>
  Public Class AddExchangerDetector

    Inherits ChangeDetector

#Region "Fields"
    ''' <summary>
    ''' Resource id passed to ResourcesUtil.GetString to get the base text used when naming added
    ''' exchangers.
    ''' </summary>
    Private Const STR_NEW_HX As Integer = 13300

    'Attributes
    ''' <summary>
    ''' Unique instance of the class
    ''' </summary>
    Private Shared _Instance As AddExchangerDetector

    ''' <summary>
    ''' Name given to every candidate created during one DetectsChanges call. It is filled from the
    ''' network's default-name lookup on the first candidate and reset to empty when the call ends,
    ''' so five candidates in one call all carry the same name.
    ''' </summary>
    Private Shared _NewExchangerName As String = String.Empty
    ''' <summary>
    ''' Candidates of the current pass, written by parallel tasks under SyncLock. Each pass assigns
    ''' a fresh list before filling it, and CreateRetrofitOptions pairs its i-th entry with the i-th
    ''' cloned network.
    ''' </summary>
    Private Shared _NewExchangers As List(Of Exchanger)

    ''' <summary>
    ''' Maps each kept option's RetrofitNetwork GUID to the GUID of the exchanger added to it. It is
    ''' rebuilt at the start of DetectsChanges and handed to the comparer used for filtering.
    ''' </summary>
    Private Shared _NoFilteredRetrofitedOptionsDico As Dictionary(Of Guid, Guid)

#End Region 'Fields

#Region "Properties"

#End Region 'Properties

#Region "Events"

#End Region 'Events

#Region "Constructors"

    ''' <summary>
    ''' Allocates a new instance of <see cref="AddExchangerDetector"/>
    ''' </summary>
    Private Sub New()
      'Nothing to do
    End Sub


#End Region 'Constructors

#Region "Event Subscriptions"

#End Region 'Event Subscriptions

#Region "Methods"

#Region "Public"

    ''' <summary>
    ''' Gets the list of RetrofitOption obtained by adding a new exchanger
    ''' </summary>
    ''' <param name="network">The network analysed</param>
    ''' <param name="pinchingExchangers">The pinched exchangers</param>
    ''' <returns>The filtered list of RetrofitOption</returns>
    Public Overrides Function DetectsChanges(network As ADesignNetwork, pinchingExchangers As IEnumerable(Of Guid)) As IEnumerable(Of RetrofitOption)

      Dim retrofitOptions As New List(Of RetrofitOption)()
      ' Reset before any pass runs, so the map only holds options produced by this call.
      _NoFilteredRetrofitedOptionsDico = New Dictionary(Of Guid, Guid)()

      ' Returning here skips every pass and leaves _NewExchangers untouched.
      If pinchingExchangers Is Nothing Then Return retrofitOptions

      For Each pinchingExchangerId As Guid In pinchingExchangers
        Dim pinchingExchanger As Exchanger = Nothing
        ' An id that is not in the network leaves pinchingExchanger as Nothing, and both
        ' per-exchanger passes then return empty lists.
        network.NetworkItems.TryGetValue(pinchingExchangerId, pinchingExchanger)

        ' Each pass replaces _NewExchangers, so its candidates are consumed by its own
        ' CreateRetrofitOptions before the next pass starts.
        For Each hotRetrofitOption As RetrofitOption In DetectsSameHotStreamExchangers(network, pinchingExchanger)
          retrofitOptions.Add(hotRetrofitOption)
        Next

        For Each coldRetrofitOption As RetrofitOption In DetectsSameColdStreamExchangers(network, pinchingExchanger)
          retrofitOptions.Add(coldRetrofitOption)
        Next
      Next

      ' The no-pinch-match pass runs once for the whole set, after the per-exchanger passes. It
      ' always assigns _NewExchangers on this path, which is why the Clear below finds a list.
      retrofitOptions.AddRange(DetectsChangesNoPinchMatchDetector(network, pinchingExchangers))

      ' The comparer receives the network-to-exchanger map so options can be compared by the
      ' exchanger they add; FilterRetrofitOptions works on the list in place.
      Dim comparer As New RetrofitOptionEqualityComparer(_NoFilteredRetrofitedOptionsDico)
      FilterRetrofitOptions(retrofitOptions, comparer)

      ' Resetting the name makes the next call ask the network for a fresh default name.
      _NewExchangerName = String.Empty
      _NewExchangers.Clear()

      Return retrofitOptions

    End Function

#End Region 'Public

#Region "Private"
    ''' <summary>
    ''' Task body for the same-stream passes. params holds, in order, the network, a candidate
    ''' stream, the pinching exchanger and the connector that becomes the new exchanger's From end.
    ''' Any missing or mistyped entry adds nothing, and a kept candidate is appended to
    ''' _NewExchangers.
    ''' </summary>
    Private Sub CreateNewExchanger(ByVal params As Object)
      If params Is Nothing OrElse
        params(0) Is Nothing OrElse
        params(1) Is Nothing OrElse
        params(2) Is Nothing OrElse
        params(3) Is Nothing Then Return

      If Not TypeOf params(0) Is ADesignNetwork Then Return
      If Not TypeOf params(1) Is Stream Then Return
      If Not TypeOf params(2) Is Exchanger Then Return
      If Not TypeOf params(3) Is ExchangerConnector Then Return

      Dim network As ADesignNetwork = CType(params(0), ADesignNetwork)
      Dim aStream As Stream = DirectCast(params(1), Stream)
      Dim pinchingExchanger As Exchanger = DirectCast(params(2), Exchanger)
      Dim fromConnector As ExchangerConnector = DirectCast(params(3), ExchangerConnector)

      Dim previousIUnit As IUnit = network.GetPreviousIUnit(aStream)
      Dim nextIUnit As IUnit = network.GetNextIUnit(aStream)

      ' A stream fed by an environment or utility connector is skipped when its end is a merging
      ' point or when no stream follows it.
      If TypeOf previousIUnit Is EnvironmentConnector OrElse
               TypeOf previousIUnit Is UtilityExchangerConnector Then
        Dim tmpNextStreams As List(Of Stream) = network.FindNextStreams(aStream)
        If network.IsMergingPoint(aStream.[To]) OrElse
                 tmpNextStreams.Count = 0 Then Return
      End If

      ' A stream directly before or after the pinching exchanger gets no new exchanger.
      If pinchingExchanger.Equals(previousIUnit) Then Return
      If pinchingExchanger.Equals(nextIUnit) Then Return

      ' The new exchanger runs from the supplied connector to this stream's label connector. A
      ' stream whose connector is missing or not an ExchangerConnector adds no candidate.
      Dim connectorTo = TryCast(network.FindStreamLabelConnectorByStream(aStream.GUID), ExchangerConnector)
      If connectorTo Is Nothing Then Return
      Dim newExchanger As New Exchanger With {.From = fromConnector.GUID,
                .[To] = connectorTo.GUID,
                .WasAdded = True}

      ' Only the first candidate of a DetectsChanges call computes the name; later candidates, in
      ' any pass, reuse it.
      If _NewExchangerName.Equals(String.Empty) Then
        SyncLock _NewExchangerName
          _NewExchangerName = network.GetNetworkItemDefaultName(ResourcesUtil.GetString(STR_NEW_HX))
        End SyncLock
      End If

      newExchanger.Name = _NewExchangerName

      ' Several tasks append at the same time, so the shared list is locked.
      SyncLock _NewExchangers
        _NewExchangers.Add(newExchanger)
      End SyncLock

    End Sub
    ''' <summary>
    ''' Turns the current _NewExchangers into options. One clone of OriginalNetwork is started
    ''' through CloneNetwork for each candidate, all clones are awaited, and the candidates are then
    ''' tested in parallel. Kept options go into retrofitOptions and
    ''' _NoFilteredRetrofitedOptionsDico; with no candidates, nothing is added.
    ''' </summary>
    Private Sub CreateRetrofitOptions(OriginalNetwork As ADesignNetwork, retrofitOptions As List(Of RetrofitOption))

      Dim tasks As List(Of Task(Of ADesignNetwork))

      With Task(Of ADesignNetwork).Factory

        tasks = New List(Of Task(Of ADesignNetwork))()

        For Each addedExchanger In _NewExchangers
          ' Tasks are created in the order of _NewExchangers, so tasks(i) yields the clone that
          ' will receive _NewExchangers(i); three candidates give three clones.
          tasks.Add(.StartNew(AddressOf CloneNetwork, OriginalNetwork))
        Next

      End With

      ' All clones must exist before the parallel loop reads their Result.
      Task.WaitAll(tasks.ToArray())

      Parallel.For(0, tasks.Count, Sub(i)
                                     Dim network As ADesignNetwork = tasks.ElementAt(i).Result
                                     Dim newExchanger As Exchanger = _NewExchangers.ElementAt(i)


                                     ' The candidate is added to its own clone only, so each
                                     ' option's network differs from the original by one
                                     ' exchanger.
                                     network.NetworkItems.Add(newExchanger)

                                     ' A candidate that would be a cross exchanger in the clone,
                                     ' or that CanAddExchanger rejects, produces no option.
                                     If IsCrossExchanger(newExchanger, network) Then Exit Sub

                                     If CanAddExchanger(newExchanger, network) Then

                                       Dim newRetrofitOption = New RetrofitOption(network,
                                                                        RetrofitChanges.AddExchanger,
                                                                        newExchanger.GUID)


                                       If newRetrofitOption IsNot Nothing Then
                                         ' Iterations run in parallel, so both shared collections
                                         ' are locked while they are written.
                                         SyncLock retrofitOptions
                                           retrofitOptions.Add(newRetrofitOption)
                                         End SyncLock

                                         ' Dictionary.Add throws if two kept options share a
                                         ' RetrofitNetwork GUID.
                                         SyncLock _NoFilteredRetrofitedOptionsDico
                                           _NoFilteredRetrofitedOptionsDico.Add(newRetrofitOption.RetrofitNetwork.GUID, newExchanger.GUID)
                                         End SyncLock
                                       End If
                                     End If

                                   End Sub)

    End Sub
    ''' <summary>
    ''' Gets the list of RetrofitOption if this heat exchanger was to be created
    ''' </summary>
    ''' <param name="network">The network analysed</param>
    ''' <param name="pinchingExchanger">The pinched exchanger</param>
    ''' <returns>The list of RetrofitOption</returns>
    Private Function DetectsSameColdStreamExchangers(network As ADesignNetwork, pinchingExchanger As Exchanger) As IEnumerable(Of RetrofitOption)

      Dim retrofitOptions As New List(Of RetrofitOption)()

      ' Works from the pinching exchanger's To side. The stream found by its To connector must
      ' have exactly one following stream, whose label connector becomes the From end of every
      ' candidate. The To ends come from free streams of groups that may match the To-side
      ' stream's group.
      If network Is Nothing OrElse pinchingExchanger Is Nothing Then Return retrofitOptions

      ' A fresh list, so the CreateRetrofitOptions call at the end sees only this pass's
      ' candidates.
      _NewExchangers = New List(Of Exchanger)()

      Dim hotStream As Stream = Nothing

      Dim coldStream As Stream = network.FindStreamByStreamLabelConnector(pinchingExchanger.[To])
      Dim coldNextStreams As List(Of Stream) = Nothing

      If coldStream Is Nothing Then Return retrofitOptions
      coldNextStreams = network.FindNextStreams(coldStream)

      ' Zero following streams, or several (for example after a split), end the pass with no
      ' options.
      If coldNextStreams.Count <> 1 Then Return retrofitOptions
      hotStream = coldNextStreams(0)

      ' This repeats the lookup made for coldStream above, so it is not Nothing here; its group is
      ' the fixed partner in IsPossibleMatch.
      Dim pinchingHotStream As Stream =
          network.FindStreamByStreamLabelConnector(pinchingExchanger.[To])
      Dim pinchingHotStreamGroup As StreamGroup = Nothing
      network.NetworkItems.TryGetValue(pinchingHotStream.StreamGroupId, pinchingHotStreamGroup)

      ' CType throws if the connector is another type. If it is Nothing, every CreateNewExchanger
      ' call returns at its null check and the pass yields nothing.
      Dim hotExchangerConnector As ExchangerConnector =
          CType(network.FindStreamLabelConnectorByStream(hotStream.GUID), ExchangerConnector)

      ' The From-side stream is only checked for existence; the pass stops if it is missing.
      coldStream = network.FindStreamByStreamLabelConnector(pinchingExchanger.From)
      If coldStream Is Nothing Then Return retrofitOptions

      With Task.Factory

        Dim tasks = New List(Of Task)()

        For Each networkItem As INetworkItem In network.NetworkItems.Values
          Dim pinchingColdStreamGroup As StreamGroup =
              TryCast(networkItem, StreamGroup)

          If pinchingColdStreamGroup Is Nothing Then Continue For

          ' The candidate group goes first and the pinching group second, the reverse of the order
          ' used in the same-hot pass.
          If Not IsPossibleMatch(pinchingColdStreamGroup,
                                 pinchingHotStreamGroup,
                                 network) Then Continue For

          ' Groups classed Cold are skipped, leaving Hot and Undefined groups. CType throws if a
          ' StreamGroup is not a PinchStream.
          If CType(pinchingColdStreamGroup, PinchStream).IsHotColdOrUndefined =
              Framework.HeatExchange.Stream.HotColdOrUndefined.Cold Then Continue For

          For Each coldNetworkItem In network.NetworkItems.Values
            Dim aStream As Stream = TryCast(coldNetworkItem, Stream)

            If aStream Is Nothing Then Continue For
            If aStream.StreamGroupId <> pinchingColdStreamGroup.GUID Then Continue For
            ' Only streams not attached to any unit can become the To end of a new exchanger.
            If network.IsStreamConnectedToIUnit(aStream) Then Continue For

            Dim params() As Object = {network, aStream,
                                      pinchingExchanger, hotExchangerConnector}

            ' One task per candidate stream; all tasks share the same network and connector and
            ' write only to _NewExchangers.
            tasks.Add(.StartNew(AddressOf CreateNewExchanger, params))

          Next

        Next

        ' Every candidate must be in _NewExchangers before CreateRetrofitOptions reads the list.
        Task.WaitAll(tasks.ToArray())

      End With

      CreateRetrofitOptions(network, retrofitOptions)

      Return retrofitOptions

    End Function
    ''' <summary>
    ''' Gets the list of RetrofitOption if this heat exchanger was to be created
    ''' </summary>
    ''' <param name="network">The network analysed</param>
    ''' <param name="pinchingExchanger">The pinched exchanger</param>
    ''' <returns>The list of RetrofitOption</returns>
    Private Function DetectsSameHotStreamExchangers(network As ADesignNetwork, pinchingExchanger As Exchanger) As IEnumerable(Of RetrofitOption)

      Dim retrofitOptions As New List(Of RetrofitOption)()

      ' Mirror of the same-cold pass on the From side. The stream found by the exchanger's From
      ' connector must have exactly one following stream, whose connector is the From end of each
      ' candidate; the To-side stream is only checked for existence.
      If network Is Nothing OrElse pinchingExchanger Is Nothing Then Return retrofitOptions

      _NewExchangers = New List(Of Exchanger)()

      Dim hotStream As Stream = Nothing

      Dim coldStream As Stream = network.FindStreamByStreamLabelConnector(pinchingExchanger.From)
      Dim coldNextStreams As List(Of Stream) = Nothing

      If coldStream Is Nothing Then Return retrofitOptions
      coldNextStreams = network.FindNextStreams(coldStream)

      If coldNextStreams.Count <> 1 Then Return retrofitOptions
      hotStream = coldNextStreams(0)

      Dim pinchingHotStream As Stream =
          network.FindStreamByStreamLabelConnector(pinchingExchanger.From)
      Dim pinchingHotStreamGroup As StreamGroup = Nothing
      network.NetworkItems.TryGetValue(pinchingHotStream.StreamGroupId, pinchingHotStreamGroup)

      Dim hotExchangerConnector As ExchangerConnector =
          CType(network.FindStreamLabelConnectorByStream(hotStream.GUID), ExchangerConnector)

      coldStream = network.FindStreamByStreamLabelConnector(pinchingExchanger.To)
      If coldStream Is Nothing Then Return retrofitOptions

      With Task.Factory

        Dim tasks = New List(Of Task)()

        For Each networkItem As INetworkItem In network.NetworkItems.Values
          Dim pinchingColdStreamGroup As StreamGroup =
              TryCast(networkItem, StreamGroup)

          If pinchingColdStreamGroup Is Nothing Then Continue For

          ' Here the pinching group goes first and the candidate second; candidate groups classed
          ' Hot are skipped below, leaving Cold and Undefined groups.
          If Not IsPossibleMatch(pinchingHotStreamGroup,
                                 pinchingColdStreamGroup,
                                 network) Then Continue For

          If CType(pinchingColdStreamGroup, PinchStream).IsHotColdOrUndefined =
              Framework.HeatExchange.Stream.HotColdOrUndefined.Hot Then Continue For

          For Each coldNetworkItem In network.NetworkItems.Values
            Dim aStream As Stream = TryCast(coldNetworkItem, Stream)

            If aStream Is Nothing Then Continue For
            If aStream.StreamGroupId <> pinchingColdStreamGroup.GUID Then Continue For
            If network.IsStreamConnectedToIUnit(aStream) Then Continue For

            Dim params() As Object = {network, aStream,
                                      pinchingExchanger, hotExchangerConnector}

            tasks.Add(.StartNew(AddressOf CreateNewExchanger, params))

          Next

        Next

        Task.WaitAll(tasks.ToArray())

      End With

      ' Converts only this pass's candidates into options on clones of network.
      CreateRetrofitOptions(network, retrofitOptions)

      Return retrofitOptions

    End Function

#End Region 'Private

#End Region 'Methods


#Region "Detector Design Pattern Methods"

    ''' <summary>
    ''' Gets the unique instance of the <see cref="AddExchangerDetector"/>
    ''' </summary>
    Public Shared Function GetInstance() As AddExchangerDetector
      ' The instance is created on the first call and reused afterwards; the candidate state lives
      ' in Shared fields either way.
      If _Instance Is Nothing Then _Instance = New AddExchangerDetector()
      Return _Instance
    End Function

    ''' <summary>
    ''' Task body for the no-pinch-match pass. params holds the network, the pinching exchanger ids,
    ''' one environment-side stream group, the heater stream groups and the map from group GUID to
    ''' its items. Each eligible stream of the environment group is paired with each eligible stream
    ''' of each matching heater group, with the From end on the environment side and the To end on
    ''' the heater side.
    ''' </summary>
    Private Shared Sub CreateNewExchangerNoPinchMatch(params As Object)

      If params Is Nothing OrElse
         params(0) Is Nothing OrElse
         params(1) Is Nothing OrElse
         params(2) Is Nothing OrElse
         params(3) Is Nothing OrElse
         params(4) Is Nothing Then Return

      If Not TypeOf params(0) Is ADesignNetwork Then Return
      If Not TypeOf params(1) Is IEnumerable(Of Guid) Then Return
      If Not TypeOf params(2) Is StreamGroup Then Return
      If Not TypeOf params(3) Is List(Of StreamGroup) Then Return
      If Not TypeOf params(4) Is Dictionary(Of Guid, List(Of IStreamGroupItem)) Then Return

      Dim network As ADesignNetwork = CType(params(0), ADesignNetwork)
      Dim pinchingExchangers As IEnumerable(Of Guid) = CType(params(1), IEnumerable(Of Guid))
      Dim coldPinchingStreamGroup = CType(params(2), StreamGroup)
      Dim hotPinchingStreamGroups As List(Of StreamGroup) = CType(params(3), List(Of StreamGroup))
      Dim pinchingStreams As Dictionary(Of Guid, List(Of IStreamGroupItem)) = CType(params(4), Dictionary(Of Guid, List(Of IStreamGroupItem)))

      ' The indexer throws if the key is missing; DetectsChangesNoPinchMatchDetector adds a map
      ' entry for every group it puts in either list.
      Dim coldPinchStreams As List(Of IStreamGroupItem) =
          pinchingStreams(coldPinchingStreamGroup.GUID)

      For Each coldPinchStreamGroupItem As IStreamGroupItem In coldPinchStreams
        Dim coldPinchStream As Stream = TryCast(coldPinchStreamGroupItem, Stream)

        If coldPinchStream Is Nothing Then Continue For
        ' Streams attached to a unit, ended after a utility or environment connector, or placed
        ' directly after a pinching exchanger are dropped; the same filters apply to the
        ' heater-side streams below.
        If network.IsStreamConnectedToIUnit(coldPinchStream) Then Continue For
        If IsPrecededByUtilityOrEnvironment(network, coldPinchStream) Then Continue For
        If IsPrecededByPinchingExchanger(network, coldPinchStream, pinchingExchangers) Then Continue For

        For Each hotPinchStreamGroup As StreamGroup In hotPinchingStreamGroups

          Dim hotPinchStreams As List(Of IStreamGroupItem) =
              pinchingStreams(hotPinchStreamGroup.GUID)
          ' A heater group that cannot match the environment group is skipped before its streams
          ' are read.
          If Not IsPossibleMatch(coldPinchingStreamGroup,
                                   hotPinchStreamGroup,
                                   network) Then Continue For

          For Each hotPinchStreamGroupItem As IStreamGroupItem In hotPinchStreams
            Dim hotPinchStream As Stream = TryCast(hotPinchStreamGroupItem, Stream)

            If hotPinchStream Is Nothing Then Continue For
            If network.IsStreamConnectedToIUnit(hotPinchStream) Then Continue For
            If IsPrecededByUtilityOrEnvironment(network, hotPinchStream) Then Continue For
            If IsPrecededByPinchingExchanger(network, hotPinchStream, pinchingExchangers) Then Continue For

            Dim coldExchangerConnector As ExchangerConnector =
                TryCast(network.FindStreamLabelConnectorByStream(coldPinchStream.GUID), ExchangerConnector)
            Dim hotExchangerConnector As ExchangerConnector =
                TryCast(network.FindStreamLabelConnectorByStream(hotPinchStream.GUID), ExchangerConnector)

            ' Both ends must be ExchangerConnectors, otherwise the pair is skipped.
            If coldExchangerConnector Is Nothing OrElse hotExchangerConnector Is Nothing Then Continue For

            'Build new exchanger
            Dim newExchanger As New Exchanger With {.From = coldExchangerConnector.GUID,
                                                    .[To] = hotExchangerConnector.GUID,
                                                    .WasAdded = True}

            ' Shares the per-call name with the same-stream passes.
            If _NewExchangerName.Equals(String.Empty) Then
              SyncLock _NewExchangerName
                _NewExchangerName = network.GetNetworkItemDefaultName(ResourcesUtil.GetString(STR_NEW_HX))
              End SyncLock
            End If

            newExchanger.Name = _NewExchangerName

            SyncLock _NewExchangers
              _NewExchangers.Add(newExchanger)
            End SyncLock

          Next

        Next
      Next

    End Sub
    ''' <summary>
    ''' Gets the list of RetrofitOption if this heat exchanger was to be created
    ''' </summary>
    ''' <param name="network">The network analysed</param>
    ''' <param name="pinchingExchangers">The pinched exchangers</param>
    ''' <returns>The list of RetrofitOption</returns>
    Private Function DetectsChangesNoPinchMatchDetector(network As ADesignNetwork, pinchingExchangers As IEnumerable(Of Guid)) As IEnumerable(Of RetrofitOption)
      Dim retrofitOptions As New List(Of RetrofitOption)

      ' pinchingStreamAURelationships is a dictionary telling the stream group items
      ' of the stream groups connected to a utility or to the environment
      Dim pinchingStreamAURelationships As Object =
          New Dictionary(Of Guid, List(Of IStreamGroupItem))()

      ' Stream groups connected to a heater
      Dim heaterStreamGroupList As List(Of StreamGroup)
      ' Stream groups connected to the other utilities or to the environment
      Dim environmentStreamGroupList As List(Of StreamGroup)

      ' A Nothing set returns before _NewExchangers is replaced; DetectsChanges has already
      ' returned in that case.
      If pinchingExchangers Is Nothing Then Return retrofitOptions

      heaterStreamGroupList = New List(Of StreamGroup)()
      environmentStreamGroupList = New List(Of StreamGroup)()
      _NewExchangers = New List(Of Exchanger)()

      ' Sorts the stream groups reached through connectors. A group whose utility connector is a
      ' Heater goes to the heater list, while groups from other utilities and from environment
      ' connectors go to the environment list. Each group's items are stored once in the map.
      For Each networkItem In network.NetworkItems.Values
        If TypeOf networkItem Is UtilityExchangerConnector Then
          Dim utilityConnector As UtilityExchangerConnector = CType(networkItem, UtilityExchangerConnector)
          If utilityConnector Is Nothing Then
            Continue For
          End If
          Dim utilityStream As Stream = Nothing
          network.NetworkItems.TryGetValue(utilityConnector.StreamId, utilityStream)
          If utilityStream Is Nothing Then
            Continue For
          End If
          Dim utilityPinchStreamGroup As StreamGroup = Nothing
          network.NetworkItems.TryGetValue(utilityStream.StreamGroupId, utilityPinchStreamGroup)
          If utilityPinchStreamGroup Is Nothing Then
            Continue For
          End If
          If TypeOf utilityConnector Is Heater Then
            If Not heaterStreamGroupList.Contains(utilityPinchStreamGroup) Then
              heaterStreamGroupList.Add(utilityPinchStreamGroup)
            End If
          Else
            If Not environmentStreamGroupList.Contains(utilityPinchStreamGroup) Then
              environmentStreamGroupList.Add(utilityPinchStreamGroup)
            End If
          End If
          ' get all stream group items related to this stream group
          If Not pinchingStreamAURelationships.ContainsKey(utilityPinchStreamGroup.GUID) Then
            pinchingStreamAURelationships.Add(utilityPinchStreamGroup.GUID, network.GetStreamGroupItems(utilityPinchStreamGroup.GUID))
          End If
        ElseIf TypeOf networkItem Is EnvironmentConnector Then
          Dim envConnector As EnvironmentConnector = CType(networkItem, EnvironmentConnector)
          If envConnector Is Nothing Then
            Continue For
          End If
          Dim environmentStream As Stream = Nothing
          network.NetworkItems.TryGetValue(envConnector.StreamId, environmentStream)
          If environmentStream Is Nothing Then
            Continue For
          End If
          Dim environmentStreamGroup As StreamGroup = Nothing
          network.NetworkItems.TryGetValue(environmentStream.StreamGroupId, environmentStreamGroup)
          If environmentStreamGroup Is Nothing Then
            Continue For
          End If
          ' Unlike the utility branch, this adds without a Contains check, so a group reached
          ' through two environment connectors is listed, and processed, twice.
          environmentStreamGroupList.Add(environmentStreamGroup)
          ' get all stream group items related to this stream group
          If Not pinchingStreamAURelationships.ContainsKey(environmentStreamGroup.GUID) Then
            pinchingStreamAURelationships.Add(environmentStreamGroup.GUID, network.GetStreamGroupItems(environmentStreamGroup.GUID))
          End If
        End If
      Next

      ' Create the new exchangers between the streams of each stream group in the
      ' environment list and the streams of the heater stream groups

      With Task.Factory

        Dim tasks = New List(Of Task)()

        For Each environmentStreamGroup In environmentStreamGroupList
          ' One task per environment-side group, each pairing it with all heater groups; two
          ' environment groups and three heater groups start two tasks.
          tasks.Add(.StartNew(AddressOf CreateNewExchangerNoPinchMatch, New Object() {network, pinchingExchangers, environmentStreamGroup, heaterStreamGroupList, pinchingStreamAURelationships}))
        Next

        Task.WaitAll(tasks.ToArray())

      End With

      ' Builds options from this pass's candidates alone, since _NewExchangers was replaced above.
      CreateRetrofitOptions(network, retrofitOptions)


      Return retrofitOptions
    End Function


    ''' <summary>
    ''' True only when the unit right before the stream is an Exchanger whose GUID is in
    ''' pinchingExchangers; a Nothing previous unit gives False.
    ''' </summary>
    Private Shared Function IsPrecededByPinchingExchanger(network As ADesignNetwork, aStream As Stream, pinchingExchangers As IEnumerable(Of Guid)) As Boolean
      Dim previousIUnit As IUnit = network.GetPreviousIUnit(aStream)

      If TypeOf previousIUnit Is Exchanger Then
        If pinchingExchangers.Contains(previousIUnit.GUID) Then
          Return True
        End If
      End If

      Return False
    End Function

    ''' <summary>
    ''' True when the stream follows an environment, utility or energy connector and also ends at a
    ''' merging point, has no following stream, or leads into an energy connector that FindLastUnit
    ''' reports as the last unit of the stream's group. Any other previous unit gives False.
    ''' </summary>
    Private Shared Function IsPrecededByUtilityOrEnvironment(network As ADesignNetwork, aStream As Stream) As Boolean
      Dim previousIUnit As IUnit = network.GetPreviousIUnit(aStream)

      If TypeOf previousIUnit Is EnvironmentConnector OrElse
        TypeOf previousIUnit Is UtilityExchangerConnector OrElse
        TypeOf previousIUnit Is EnergyConnector Then
        Dim tmpNextStreams As List(Of Stream) = network.FindNextStreams(aStream)
        If network.IsMergingPoint(aStream.[To]) OrElse
          tmpNextStreams.Count = 0 Then
          Return True
        Else
          Dim nextIUnit As IUnit = network.GetNextIUnit(aStream)
          If TypeOf nextIUnit Is EnergyConnector Then
            If nextIUnit.GUID = network.FindLastUnit(aStream.StreamGroupId).GUID Then
              Return True
            End If
          End If
        End If
      End If

      Return False

    End Function


#End Region
  End Class
End Namespace
