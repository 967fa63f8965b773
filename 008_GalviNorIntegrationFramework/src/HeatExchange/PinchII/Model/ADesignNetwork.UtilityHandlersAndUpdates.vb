' Inserts and removes utility heaters and coolers on a stream, and coordinates how the design
' network reacts to changes in its item collection. Adding an exchanger splits its stream into
' three segments joined by two new connectors and registers an editor calculator under the
' exchanger's GUID. Removing the exchanger looks that calculator up, merges the segments back and
' restores a plain exchanger connector. Collection-change events pass through
' HandleNetworksItemCollectionChanged, which tracks active events in _ActiveItemsUpdating so that
' only the outermost event prepares the tools and, once nested events are done, rebalances and
' validates. The _UpdatingNetworkTools flag marks calls made while tools are being notified, so
' events they raise take a short path instead of re-entering the full update.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Util.Collections
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units

Namespace HeatExchange.PinchII.Model
    Partial Public MustInherit Class ADesignNetwork
        Inherits ANetwork

#Region " Variables "

#End Region

#Region " Methods "

#Region " Protected Methods "
        ''' <summary>
        ''' Creates and adds a new UnknownsCalculator item when adding a new cooler/heater network design
        ''' </summary>
        ''' <param name="newUtilityExchanger">New utility exchanger item</param>
        Private Sub HandleUtilityExchangerAdded(ByVal newUtilityExchanger As UtilityExchangerConnector)
            If newUtilityExchanger Is Nothing Then
                Throw New ArgumentNullException("newExchanger parameter is null")
            End If

            ' Only an unnamed exchanger gets a default name, and the heater or cooler label is
            ' chosen by its runtime type.
            If newUtilityExchanger.Name = "" Then
                If TypeOf (newUtilityExchanger) Is Heater Then
                    newUtilityExchanger.Name = GetNetworkItemDefaultName(ResourcesUtil.GetString(14076)) ' "Heater"
                Else
                    newUtilityExchanger.Name = GetNetworkItemDefaultName(ResourcesUtil.GetString(14018)) ' "Cooler"
                End If
            End If

            Dim modifiedStream As Stream = Nothing

            ' The exchanger refers to its stream by StreamId, and when that id is not found in
            ' NetworkItems nothing is split.
            NetworkItems.TryGetValue(newUtilityExchanger.StreamId, modifiedStream)

            If modifiedStream Is Nothing Then
                Exit Sub
            End If

            ' When ContainsEnvironmentBefore is true for the stream, the stream is left unsplit;
            ' unlike the case below, the exchanger is not removed from the network, and it gets no
            ' calculator.
            If ContainsEnvironmentBefore(modifiedStream) Then
                Exit Sub
            End If

            Dim exchangerConnector As ExchangerConnector = Nothing

            ' Looks for the plain ExchangerConnector placeholder on this stream. Because the
            ' variable is reset after each connector that does not match, it ends as Nothing when
            ' none matches.
            For Each exchangerConnectorId As Guid In NetworkItems.Keys
                exchangerConnector = TryCast(NetworkItems(exchangerConnectorId), ExchangerConnector)

                If exchangerConnector Is Nothing Then Continue For

                If exchangerConnector.StreamId = modifiedStream.GUID Then
                    Exit For
                End If

                exchangerConnector = Nothing
            Next

            ' Without a free placeholder (none found, or an exchanger already attached to it), the
            ' stream cannot take the utility exchanger, so the new item is taken back out of the
            ' network.
            If exchangerConnector Is Nothing OrElse FindExchangerByExchangerConnector(exchangerConnector.GUID) IsNot Nothing Then
                NetworkItems.Remove(newUtilityExchanger.GUID)
                Exit Sub
            End If


            Dim addedStream As Stream = Nothing
            Dim addedSyntheticStream As Stream = Nothing
            Dim addedStreamExchangerConnector As StreamConnector = Nothing
            Dim addedSyntheticStreamExchangerConnector As StreamConnector = Nothing

            ' The stream's branch role and split ratios are captured before any item is added.
            ' They are written back to all three segments afterwards, so each segment carries the
            ' original stream's values whatever the add calls in between did to them.
            Dim modifiedStreamTrunkBranchOrBypass As TrunkBranchOrBypass = modifiedStream.TrunkBranchOrBypass
            Dim modifiedStreamRelativeSplitRatio As Decimal = modifiedStream.RelativeSplitRatio
            Dim modifiedStreamAbsoluteSplitRatio As Decimal = modifiedStream.AbsoluteSplitRatio


            ' Both clones start as copies of the stream and get fresh GUIDs. The original keeps
            ' its GUID, so the diagram link looked up by that GUID further down still belongs to
            ' it.
            addedStream = DirectCast(modifiedStream.Clone(), Stream)
            addedStream.GUID = Guid.NewGuid()
            addedSyntheticStream = DirectCast(modifiedStream.Clone(), Stream)
            addedSyntheticStream.GUID = Guid.NewGuid()


            addedStreamExchangerConnector = New StreamConnector
            addedSyntheticStreamExchangerConnector = New StreamConnector

            ' Rewiring, for a stream running A to B: addedStream runs A to new connector C1, the
            ' original stream runs C1 to C2, and addedSyntheticStream runs C2 to B.
            addedStream.From = modifiedStream.From
            addedSyntheticStream.To = modifiedStream.To


            addedStream.[To] = addedStreamExchangerConnector.GUID
            addedSyntheticStream.From = addedSyntheticStreamExchangerConnector.GUID

            modifiedStream.From = addedStreamExchangerConnector.GUID
            modifiedStream.[To] = addedSyntheticStreamExchangerConnector.GUID

            'Add new network items
            NetworkItems.Add(New INetworkItem() {addedStreamExchangerConnector, addedSyntheticStreamExchangerConnector})

            ' The connectors are added before the streams that point at them, and the original
            ' stream is updated in place with its new ends rather than added again.
            AddOrUpdateNetworkItem(modifiedStream)

            ' The flag is set only while the two new segments are added and is cleared right
            ' after.
            _IsUpdatingBranches = True
            NetworkItems.Add(New INetworkItem() {addedStream, addedSyntheticStream})
            _IsUpdatingBranches = False

            ' The two new inner boundaries and both ends of the middle segment are cleared to
            ' Temperature.Null. The outer ends keep the original initial and final temperatures
            ' through the clones.
            addedStream.FinalTemperature = Temperature.Null()
            addedSyntheticStream.InitialTemperature = Temperature.Null()
            modifiedStream.InitialTemperature = Temperature.Null()
            modifiedStream.FinalTemperature = Temperature.Null()

            modifiedStream.TrunkBranchOrBypass = modifiedStreamTrunkBranchOrBypass
            addedStream.TrunkBranchOrBypass = modifiedStreamTrunkBranchOrBypass
            addedSyntheticStream.TrunkBranchOrBypass = modifiedStreamTrunkBranchOrBypass

            modifiedStream.RelativeSplitRatio = modifiedStreamRelativeSplitRatio
            addedStream.RelativeSplitRatio = modifiedStreamRelativeSplitRatio
            addedSyntheticStream.RelativeSplitRatio = modifiedStreamRelativeSplitRatio


            modifiedStream.AbsoluteSplitRatio = modifiedStreamAbsoluteSplitRatio
            addedStream.AbsoluteSplitRatio = modifiedStreamAbsoluteSplitRatio
            addedSyntheticStream.AbsoluteSplitRatio = modifiedStreamAbsoluteSplitRatio

            ' The grid diagram is optional, and when it is present it gets a node of the matching
            ' kind.
            If _GridDiagramModel IsNot Nothing Then
                If TypeOf newUtilityExchanger Is Cooler Then
                    _GridDiagramModel.AddOrUpdateNode(New CoolerNode(DirectCast(newUtilityExchanger, Cooler)))
                Else
                    _GridDiagramModel.AddOrUpdateNode(New HeaterNode(DirectCast(newUtilityExchanger, Heater)))
                End If
            End If

            ' The calculator is keyed by the exchanger's GUID. HandleUtilityExchangerRemoved finds
            ' it through FindUnknownsCalculatorByIUnitId and treats its absence as an exchanger
            ' that never occupied a stream.
            UnknownsCalculators.Add(New UtilityExchangerEditorCalculator(Me, newUtilityExchanger.GUID))

            ' The placeholder connector found earlier is removed now that the exchanger occupies
            ' the stream. The loop stops at the first match, right after the removal.
            For Each exchangerConnectorId As Guid In NetworkItems.Keys
                exchangerConnector = TryCast(NetworkItems(exchangerConnectorId), ExchangerConnector)

                If exchangerConnector Is Nothing Then Continue For

                If exchangerConnector.StreamId = modifiedStream.GUID Then
                    NetworkItems.Remove(exchangerConnector.GUID)
                    Exit For
                End If
            Next

            If _GridDiagramModel IsNot Nothing Then
                ' The existing link of the original, now middle, segment is relabelled with the
                ' exchanger's GUID.
                Dim streamLink As StreamLink = DirectCast(_GridDiagramModel.FindLinkByKey(modifiedStream.GUID), StreamLink)

                streamLink.LabelNode = newUtilityExchanger.GUID
                _GridDiagramModel.AddOrUpdateLink(streamLink)
                _GridDiagramModel.SetLinkLabelKey(streamLink, newUtilityExchanger.GUID)
            End If
        End Sub

        ''' <summary>
        ''' Reverses HandleUtilityExchangerAdded: it merges the three segments of the exchanger's
        ''' stream back into one, drops the inner connectors and side segments, restores a plain
        ''' placeholder connector and discards the exchanger's calculator. A null exchanger is
        ''' ignored.
        ''' </summary>
        Private Sub HandleUtilityExchangerRemoved(utilityExchanger As UtilityExchangerConnector)
            If utilityExchanger Is Nothing Then
                Exit Sub
            End If

            ' The calculator added with the exchanger is registered under the exchanger's GUID.
            ' An exchanger that never occupied its stream has none, and the stream is left as is.
            Dim utilityExchangerCalculator As UnknownsCalculator = FindUnknownsCalculatorByIUnitId(utilityExchanger.GUID)

            If utilityExchangerCalculator Is Nothing Then
                Exit Sub
            End If

            Dim streamExchangerConnector As Stream = Nothing

            NetworkItems.TryGetValue(utilityExchanger.StreamId, streamExchangerConnector)

            If streamExchangerConnector Is Nothing Then
                Exit Sub
            End If

            ' Only the first upstream and first downstream segment are used. If either side is
            ' missing, the stream stays split and the calculator is kept.
            Dim previousStreams As IEnumerable(Of Stream) = FindPreviousStreams(streamExchangerConnector)
            Dim nextStreams As IEnumerable(Of Stream) = FindNextStreams(streamExchangerConnector)

            If previousStreams Is Nothing OrElse previousStreams.Count = 0 Then Exit Sub
            If nextStreams Is Nothing OrElse nextStreams.Count = 0 Then Exit Sub


            ' The merged stream takes cloned temperatures and outer ends from the side segments.
            ' For example, segments A to C1, C1 to C2 and C2 to B become one stream from A to B.
            streamExchangerConnector.InitialTemperature = DirectCast(previousStreams(0).InitialTemperature.Clone(), Temperature)
            streamExchangerConnector.FinalTemperature = DirectCast(nextStreams(0).FinalTemperature.Clone(), Temperature)

            streamExchangerConnector.From = previousStreams(0).From
            streamExchangerConnector.[To] = nextStreams(0).[To]

            ' The inner connectors C1 and C2 and both side segments are disposed, then removed.
            ' The merged stream keeps the middle segment's GUID.
            NetworkItems(previousStreams(0).[To]).Dispose()
            NetworkItems(nextStreams(0).From).Dispose()
            NetworkItems(previousStreams(0).GUID).Dispose()
            NetworkItems(nextStreams(0).GUID).Dispose()

            NetworkItems.Remove(previousStreams(0).[To])
            NetworkItems.Remove(nextStreams(0).From)
            NetworkItems.Remove(previousStreams(0).GUID)
            NetworkItems.Remove(nextStreams(0).GUID)

            ' The new placeholder is tied to the merged stream's GUID, which is what
            ' HandleUtilityExchangerAdded searches for when another exchanger is placed.
            Dim newUtilityExchangerConnector As New ExchangerConnector(streamExchangerConnector.GUID)

            NetworkItems.Add(newUtilityExchangerConnector)

            If _GridDiagramModel IsNot Nothing Then
                ' A fresh StreamLink is built from the merged stream here, rather than looking up
                ' the existing one, and it is labelled with the placeholder.
                Dim streamLink As New StreamLink(streamExchangerConnector)

                streamLink.LabelNode = newUtilityExchangerConnector.GUID
                _GridDiagramModel.AddOrUpdateLink(streamLink)
                _GridDiagramModel.SetLinkLabelKey(streamLink, newUtilityExchangerConnector.GUID)
            End If


            ' The calculator is taken out of UnknownsCalculators before it is disposed.
            UnknownsCalculators.Remove(utilityExchangerCalculator)
            utilityExchangerCalculator.Dispose()
        End Sub

        ''' <summary>
        ''' Gives an unnamed utility stream a default name; nothing else is done on add.
        ''' </summary>
        Private Sub HandleUtilityStreamAdded(ByVal newUtilityStream As UtilityStream)
            If newUtilityStream.Name = "" Then
                newUtilityStream.Name = GetNetworkItemDefaultName(ResourcesUtil.GetString(14140)) ' "UtilityStream"
            End If
        End Sub

        Private Sub HandleValidationToolPropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)

        End Sub

        ''' <summary>
        ''' Each event registers a key in _ActiveItemsUpdating for as long as it runs, so the count
        ''' shows whether it is the outermost event or one raised during another's processing. The
        ''' Finally block removes the key on every exit, including the early Exit Sub paths and
        ''' exceptions.
        ''' </summary>
        Protected Overridable Sub HandleNetworksItemCollectionChanged(ByVal sender As Object, ByVal e As CustomNotifyCollectionChangedEventArgs)
            If e Is Nothing Then Exit Sub

            ' Changes raised while the grid diagram model is being synchronised are ignored, as
            ' are StreamGroupId property changes.
            If _IsSynchronizingGridDiagramModel Then Exit Sub

            If e.ItemPropertyName = "StreamGroupId" Then
                Exit Sub
            End If

            Dim id As Guid = Guid.NewGuid()

            Dim itemId As String = String.Empty
            Try
                itemId = GetUpdateId(e)
                _ActiveItemsUpdating.Add(itemId)
                If NameAsChanged(e.ItemPropertyName) Then
                    UpdateWhenNameAsChanged(sender, e)
                    Exit Sub
                End If

                ' While tools are being notified and CanUpdate holds, an event raised back into
                ' here goes to the balancing tool only when it adds a PinchStream; any other such
                ' event is dropped.
                If _UpdatingNetworkTools And CanUpdate Then
                    If ((Not e.NewItems Is Nothing) AndAlso e.NewItems.Count > 0) AndAlso TypeOf e.NewItems(0) Is PinchStream Then
                        NetworkBalancingTool.OnNetworkItemsCollectionChanged(sender, e)
                    End If
                    Exit Sub
                End If


                ' Only the sole active event puts the validation tools into updating mode and
                ' starts balancing-tool caching.
                If IsUpdatingForTheFirstTime() Then
                    PrepareForFirstUpdate(id)
                End If

                UpdateForAnyCall(sender, e)

                ' This is checked after UpdateForAnyCall, when nested events it triggered have
                ' already removed their keys. The count is back to one only for the outermost
                ' event, which then closes what PrepareForFirstUpdate opened.
                If IsTheFirstCall(id) Then
                    RebalanceAndValidateNetwork(sender, e)
                End If
            Catch ex As Exception
                Throw
            Finally
                If _ActiveItemsUpdating.Contains(itemId) Then
                    _ActiveItemsUpdating.Remove(itemId)
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Builds a key for the event, such as "&lt;guid&gt; Added" or "&lt;guid&gt;
        ''' PropertyChanged &lt;property&gt;", where a Reset carrying one new item is how a property
        ''' change arrives. Any other action, or an event with several items, throws
        ''' InvalidOperationException.
        ''' </summary>
        Private Function GetUpdateId(e As CustomNotifyCollectionChangedEventArgs) As String
            If e.Action = Specialized.NotifyCollectionChangedAction.Reset AndAlso e.NewItems.Count = 1 Then
                Return String.Concat(DirectCast(e.NewItems(0), INetworkItem).GUID.ToString(), " PropertyChanged ", e.ItemPropertyName)
            ElseIf e.Action = Specialized.NotifyCollectionChangedAction.Add AndAlso e.NewItems.Count = 1 Then
                Return String.Concat(DirectCast(e.NewItems(0), INetworkItem).GUID.ToString(), " Added")
            ElseIf e.Action = Specialized.NotifyCollectionChangedAction.Remove AndAlso e.OldItems.Count = 1 Then
                Return String.Concat(DirectCast(e.OldItems(0), INetworkItem).GUID.ToString(), " Removed")
            Else
                Throw New InvalidOperationException()
            End If
        End Function

        ''' <summary>
        ''' Opens an update round. RebalanceAndValidateNetwork is its counterpart, which resets the
        ''' NetworkIsUpdating flags, ends caching and clears _NetworkItemsCollectionChangedId.
        ''' </summary>
        Private Sub PrepareForFirstUpdate(ByVal callId As Guid)
            _NetworkItemsCollectionChangedId = callId

            StreamsValidationTool.NetworkIsUpdating = True
            GridValidationTool.NetworkIsUpdating = True
            EconomicValidationTool.NetworkIsUpdating = True

            NetworkBalancingTool.BeginCaching()

            OnBeginCalculating(EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' Applies only the first item of the event. Match constraints are updated through TryCast,
        ''' so non-PinchStream items pass Nothing. A Reset only refreshes match constraints.
        ''' </summary>
        Private Sub UpdateForAnyCall(ByVal sender As Object, ByVal e As CustomNotifyCollectionChangedEventArgs)
            Select Case e.Action
                Case Specialized.NotifyCollectionChangedAction.Add
                    If Not e.NewItems Is Nothing Then
                        HandleNetworkItemAdded(DirectCast(e.NewItems(0), INetworkItem))
                    End If

                    If Not e.NewItems Is Nothing Then AddOrUpdateToMatchConstraints(TryCast(e.NewItems(0), PinchStream))

                Case Specialized.NotifyCollectionChangedAction.Replace
                    ' Not Implemented or used
                Case Specialized.NotifyCollectionChangedAction.Remove
                    ' An empty removal returns before any tool is notified.
                    If e.OldItems Is Nothing OrElse e.OldItems.Count = 0 Then Exit Sub

                    If Not e.OldItems Is Nothing Then
                        HandleNetworkItemRemoved(DirectCast(e.OldItems(0), INetworkItem))
                    End If

                    If Not e.OldItems Is Nothing Then RemoveFromMatchConstraints(TryCast(e.OldItems(0), PinchStream))
                Case Specialized.NotifyCollectionChangedAction.Reset
                    If Not e.NewItems Is Nothing Then AddOrUpdateToMatchConstraints(TryCast(e.NewItems(0), PinchStream))
            End Select

            ' When CanUpdate is false, only the targeting tool hears about the change.
            If Not CanUpdate Then
                TargetingTool.OnNetworkItemsCollectionChanged(sender, e)
                Exit Sub
            Else
                NotifyToolsThatChangeOccurred(sender, e)
            End If
        End Sub

        ''' <summary>
        ''' The flag brackets the tool calls so any collection events they raise take the short path
        ''' in HandleNetworksItemCollectionChanged.
        ''' </summary>
        Private Sub NotifyToolsThatChangeOccurred(ByVal sender As Object, ByVal e As CustomNotifyCollectionChangedEventArgs)
            _UpdatingNetworkTools = True
            NetworkBalancingTool.OnNetworkItemsCollectionChanged(sender, e)
            DesignComparisonsTool.OnNetworkItemsCollectionChanged(sender, e)
            TargetingTool.OnNetworkItemsCollectionChanged(sender, e)
            EconomicsTool.OnNetworkItemsCollectionChanged(sender, e)
            _UpdatingNetworkTools = False
        End Sub

        ''' <summary>
        ''' The DTMin matrix is rebuilt and caching ended before the validation tools leave updating
        ''' mode. Stream validation runs first, because balancing, grid and economic validation and
        ''' the targeting refresh happen only when it reports the network balanced. The NetworkItems
        ''' notification and OnEndCalculating are raised either way.
        ''' </summary>
        Private Sub RebalanceAndValidateNetwork(ByVal sender As Object, ByVal e As CustomNotifyCollectionChangedEventArgs)
            UpdateDTMinMatrix()
            NetworkBalancingTool.EndCaching()

            StreamsValidationTool.NetworkIsUpdating = False
            GridValidationTool.NetworkIsUpdating = False
            EconomicValidationTool.NetworkIsUpdating = False

            _UpdatingNetworkTools = True
            StreamsValidationTool.OnNetworkItemsCollectionChanged(sender, e)
            _UpdatingNetworkTools = False

            If StreamsValidationTool.Balanced = True Then
                NetworkBalancingTool.RecalculateUnknownCalculators()
                _UpdatingNetworkTools = True
                NetworkBalancingTool.BalanceNetwork()
                GridValidationTool.OnNetworkItemsCollectionChanged(sender, e)
                EconomicValidationTool.OnNetworkItemsCollectionChanged(sender, e)
                UpdateTargetingToolIfNeeded()
                _UpdatingNetworkTools = False
            End If

            NotifyPropertyChanged("NetworkItems")
            OnEndCalculating(EventArgs.Empty)

            _NetworkItemsCollectionChangedId = Guid.Empty
        End Sub

        ''' <summary>
        ''' True when this event is the only one in _ActiveItemsUpdating and CanUpdate holds.
        ''' IsTheFirstCall tests the same condition at the end of the round.
        ''' </summary>
        Private Function IsUpdatingForTheFirstTime() As Boolean
            If _ActiveItemsUpdating.Count = 1 And CanUpdate Then
                Return True
            Else
                Return False
            End If
        End Function

        Private Function IsTheFirstCall(ByVal callId As Guid) As Boolean
            If _ActiveItemsUpdating.Count = 1 And CanUpdate Then
                Return True
            Else
                Return False
            End If
        End Function

        Private Function NameAsChanged(ByVal propertyName As String) As Boolean
            If propertyName = PROPERTY_NAME Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' A rename skips balancing. A stream group's new name is passed on through
        ''' StreamGroupNameChanged, and for stream groups and units the three validation tools are
        ''' re-run.
        ''' </summary>
        Private Sub UpdateWhenNameAsChanged(ByVal sender As Object, ByVal e As CustomNotifyCollectionChangedEventArgs)
            If e.ItemPropertyName <> PROPERTY_NAME Then Exit Sub

            If TypeOf e.NewItems(0) Is StreamGroup Then
                Dim changedStreamGroup As StreamGroup = DirectCast(e.NewItems(0), StreamGroup)
                StreamGroupNameChanged(changedStreamGroup.Name, changedStreamGroup.GUID)
            End If

            If TypeOf e.NewItems(0) Is StreamGroup OrElse TypeOf e.NewItems(0) Is IUnit Then
                _UpdatingNetworkTools = True
                DirectCast(StreamsValidationTool, ValidationTool).OnNetworkItemsCollectionChanged(sender, e)
                DirectCast(GridValidationTool, ValidationTool).OnNetworkItemsCollectionChanged(sender, e)
                DirectCast(EconomicValidationTool, ValidationTool).OnNetworkItemsCollectionChanged(sender, e)
                _UpdatingNetworkTools = False
            End If
        End Sub

        ''' <summary>
        ''' Diagnosis is recalculated only outside cloning and only when neither stream nor grid
        ''' validation has logged an error.
        ''' </summary>
        Private Sub UpdateTargetingToolIfNeeded()
            If _IsCloning Then Exit Sub
            If StreamsValidationTool.ErrorLog.Count > 0 Then Exit Sub
            If GridValidationTool.ErrorLog.Count > 0 Then Exit Sub

            TargetingTool.RecalculateDiagnosis()
        End Sub

        ''' <summary>
        ''' Event handlers are removed first, then the base class is disposed. After that, each
        ''' owned collection has its items disposed before it is cleared and its field set to
        ''' Nothing.
        ''' </summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            RemoveEventHandlers()
            MyBase.Dispose(disposing)

            If TemperaturesBinders IsNot Nothing Then
                For Each temperatureBinder As TemperaturesBinder In TemperaturesBinders
                    temperatureBinder.Dispose()
                Next
                TemperaturesBinders.Clear()
                _TemperaturesBinders = Nothing
            End If

            If Not _UnknownsCalculators Is Nothing Then
                For Each unknownsCalculator As UnknownsCalculator In _UnknownsCalculators
                    unknownsCalculator.Dispose()
                Next
                _UnknownsCalculators.Clear()
                _UnknownsCalculators = Nothing
            End If

            If Not _CoolerHeaterInsallationConstraints Is Nothing Then
                _CoolerHeaterInsallationConstraints.Clear()
                _CoolerHeaterInsallationConstraints = Nothing
            End If

            If _GridDiagramModel IsNot Nothing Then
                _GridDiagramModel.Dispose()
                _GridDiagramModel = Nothing
            End If

            If _StreamsTemperatureLinks IsNot Nothing Then
                _StreamsTemperatureLinks.Dispose()
                _StreamsTemperatureLinks.Clear()
                _StreamsTemperatureLinks = Nothing
            End If


            ' The DTMin matrix is a dictionary of dictionaries, and every DeltaTemperature in each
            ' inner one is disposed before the outer one is cleared.
            If _DTMinMatrix IsNot Nothing AndAlso _DTMinMatrix.Any Then
                For Each deltaTemperatureItems As SerializableDictionnaryList(Of Guid, DeltaTemperature) In _DTMinMatrix.Values
                    For Each deltaTemperature As DeltaTemperature In deltaTemperatureItems.Values
                        deltaTemperature.Dispose()
                        deltaTemperature = Nothing
                    Next
                Next
                _DTMinMatrix.Clear()

                _DTMinMatrix = Nothing
            End If

            ' Each tool is disposed if present, and its field is set to Nothing either way.
            If _EconomicsTool IsNot Nothing Then
                _EconomicsTool.Dispose()
            End If
            _EconomicsTool = Nothing

            If _EconomicValidationTool IsNot Nothing Then
                _EconomicValidationTool.Dispose()
            End If
            _EconomicValidationTool = Nothing

            If _GridValidationTool IsNot Nothing Then
                _GridValidationTool.Dispose()
            End If
            _GridValidationTool = Nothing

            If _NetworkBalancingTool IsNot Nothing Then
                _NetworkBalancingTool.Dispose()
            End If
            _NetworkBalancingTool = Nothing

            If _StreamsValidationTool IsNot Nothing Then
                _StreamsValidationTool.Dispose()
            End If
            _StreamsValidationTool = Nothing

            If _MatchConstraints IsNot Nothing Then
                _MatchConstraints.Clear()
            End If
            _MatchConstraints = Nothing
        End Sub
#End Region

#End Region

    End Class
End Namespace
