Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Util.Collections
Imports System.Windows.Markup
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam
Imports Northwoods.GoXam.Model
Imports GalviNor.Util.UtilModule

Namespace HeatExchange.PinchII.Model
Partial Public MustInherit Class ADesignNetwork
    Inherits ANetwork

#Region "Fields & Constants"


#End Region
#Region "Resource Constants"
#End Region

#Region " Event Handlers"
    ''' <summary>
    ''' Splits each of the two streams touched by the exchanger into three pieces. The original
    ''' stays in the middle between two new StreamConnectors, with an input piece before it and an
    ''' output piece after it.
    ''' </summary>
    Private Sub HandleExchangerAdded(newExchanger As Exchanger)
        If (newExchanger Is Nothing) Then Throw New ArgumentNullException("newExchanger parameter is null")

        ' set name on item if it is not created already
        If newExchanger.Name = "" Then
            newExchanger.Name = GetNetworkItemDefaultName(ResourcesUtil.GetString(STR_HX))
        End If

        UpdateExchangerFromAndToProperty(newExchanger)

        ' Search for From stream and To stream

        Dim s1, s2 As Stream
        s1 = FindStreamByStreamLabelConnector(newExchanger.From)
        s2 = FindStreamByStreamLabelConnector(newExchanger.To)

        ' Both lookups have run here. If either stream is missing, the exchanger gets no split,
        ' link or calculator.
        If s1 Is Nothing Or s2 Is Nothing Then Exit Sub

        ' Check if one of streams involved is in an environment area, in that case the exchanger cannot be created

        If ContainsEnvironmentBefore(s1) OrElse ContainsEnvironmentBefore(s2) Then
            ' The diagram link is removed, then the exchanger item itself is taken out of
            ' NetworkItems. Its ends are cleared first so the removal handling finds no split to
            ' undo, and put back after, as the tools still to hear of the add read them.
            If _GridDiagramModel IsNot Nothing Then _GridDiagramModel.RemoveLinkByKey(newExchanger.GUID)
            Dim exchangerFrom As Guid = newExchanger.From, exchangerTo As Guid = newExchanger.To
            newExchanger.From = Guid.Empty
            newExchanger.To = Guid.Empty
            NetworkItems.Remove(newExchanger.GUID)
            newExchanger.From = exchangerFrom
            newExchanger.To = exchangerTo
            Exit Sub
        End If

        ' If one of two stream is part of a branch, then branch must be interrupted
        ' Maybe these are not the only 2 streams concerned by the splitting

        Dim input_baby_stream, output_baby_stream As Stream
        Dim input_connector, output_connector As StreamConnector

        ' Role and split ratios are saved before the split because stream add handling overwrites
        ' RelativeSplitRatio and TrunkBranchOrBypass on the new pieces; the saved values are put
        ' back on all three pieces below.
        Dim trunkbranchorbypass As TrunkBranchOrBypass
        Dim splitratio As Decimal
        Dim absolutesplitratio As Decimal

        trunkbranchorbypass = s1.TrunkBranchOrBypass
        splitratio = s1.RelativeSplitRatio
        absolutesplitratio = s1.AbsoluteSplitRatio

        ' Each clone needs its own GUID, or it would share s1's key in NetworkItems.
        input_baby_stream = s1.Clone
        input_baby_stream.GUID = System.Guid.NewGuid
        output_baby_stream = s1.Clone
        output_baby_stream.GUID = System.Guid.NewGuid

        input_connector = New StreamConnector
        output_connector = New StreamConnector

        ' Resulting chain: old From -> input piece -> input_connector -> s1 -> output_connector ->
        ' output piece -> old To. s1 keeps its GUID, so its label connector and the exchanger
        ' reference stay valid.
        input_baby_stream.From = s1.From
        output_baby_stream.To = s1.To
        input_baby_stream.To = input_connector.GUID
        output_baby_stream.From = output_connector.GUID

        s1.From = input_connector.GUID
        s1.To = output_connector.GUID


        ' Connectors must be in NetworkItems before the pieces are added. HandleStreamAdded looks
        ' both ends up, and returns early without group, label or link if either is missing.
        NetworkItems.Add(input_connector, output_connector)

        AddOrUpdateNetworkItem(s1)

        ' While set, HandleStreamAdded skips the swap and branch/bypass classification, so the
        ' pieces are not reclassified from their connector layout.
        _IsUpdatingBranches = True
        NetworkItems.Add(input_baby_stream, output_baby_stream)
        _IsUpdatingBranches = False

        ' The two inner junctions get unknown temperatures to be solved by the calculators. The
        ' input piece keeps the cloned initial temperature and the output piece keeps the cloned
        ' final one.
        input_baby_stream.FinalTemperature = Temperature.Null
        output_baby_stream.InitialTemperature = Temperature.Null

        s1.InitialTemperature = Temperature.Null
        s1.FinalTemperature = Temperature.Null

        s1.TrunkBranchOrBypass = trunkbranchorbypass
        input_baby_stream.TrunkBranchOrBypass = trunkbranchorbypass
        output_baby_stream.TrunkBranchOrBypass = trunkbranchorbypass

        s1.RelativeSplitRatio = splitratio
        s1.AbsoluteSplitRatio = absolutesplitratio
        input_baby_stream.RelativeSplitRatio = splitratio
        input_baby_stream.AbsoluteSplitRatio = absolutesplitratio
        output_baby_stream.RelativeSplitRatio = splitratio
        output_baby_stream.AbsoluteSplitRatio = absolutesplitratio


        ' Same split for the second stream, reusing the variables above.
        trunkbranchorbypass = s2.TrunkBranchOrBypass
        splitratio = s2.RelativeSplitRatio
        absolutesplitratio = s2.AbsoluteSplitRatio

        input_baby_stream = s2.Clone
        input_baby_stream.GUID = System.Guid.NewGuid
        output_baby_stream = s2.Clone
        output_baby_stream.GUID = System.Guid.NewGuid

        input_connector = New StreamConnector
        output_connector = New StreamConnector

        input_baby_stream.From = s2.From
        output_baby_stream.To = s2.To
        input_baby_stream.To = input_connector.GUID
        output_baby_stream.From = output_connector.GUID

        s2.From = input_connector.GUID
        s2.To = output_connector.GUID

        NetworkItems.Add(input_connector, output_connector)

        AddOrUpdateNetworkItem(s2)

        _IsUpdatingBranches = True
        NetworkItems.Add(input_baby_stream, output_baby_stream)
        _IsUpdatingBranches = False

        input_baby_stream.FinalTemperature = Temperature.Null
        output_baby_stream.InitialTemperature = Temperature.Null

        s2.InitialTemperature = Temperature.Null
        s2.FinalTemperature = Temperature.Null

        s2.TrunkBranchOrBypass = trunkbranchorbypass
        input_baby_stream.TrunkBranchOrBypass = trunkbranchorbypass
        output_baby_stream.TrunkBranchOrBypass = trunkbranchorbypass

        s2.RelativeSplitRatio = splitratio
        s2.AbsoluteSplitRatio = absolutesplitratio
        input_baby_stream.RelativeSplitRatio = splitratio
        input_baby_stream.AbsoluteSplitRatio = absolutesplitratio
        output_baby_stream.RelativeSplitRatio = splitratio
        output_baby_stream.AbsoluteSplitRatio = absolutesplitratio


        ' The link is added after both streams are split and UpdateExchangerFromAndToProperty has
        ' set the exchanger ends.
        If _GridDiagramModel IsNot Nothing Then
            _GridDiagramModel.AddOrUpdateLink(New ExchangerLink(newExchanger))
        End If

        ' Keyed by the exchanger GUID; HandleExchangerRemoved removes the calculator by the same
        ' key.
        UnknownsCalculators.Add(New ExchangerEditorCalculator(Me, newExchanger.GUID))

    End Sub
    ''' <summary>
    ''' Handles exchanger removed event, when an exchanger has been removed NetworkItems Collection, process will check if it exists
    ''' hot or cold utility heat exchangers.  If yes then it will delete them.
    ''' </summary>
    ''' <param name="exchanger"></param>
    ''' <remarks></remarks>
    Private Sub HandleExchangerRemoved(exchanger As Exchanger)
        ' Reverses the split made by HandleExchangerAdded on each end. The middle stream takes the
        ' start of its previous piece and the end of its next piece, and its label becomes an
        ' ExchangerConnector. Only the first previous and first next stream are used.
        If exchanger Is Nothing Then Exit Sub

        Dim s As Stream = Nothing
        Dim sp As IEnumerable(Of Stream) = Nothing
        Dim sn As IEnumerable(Of Stream) = Nothing
        Dim sl As StreamLink = Nothing
        Dim exconn As ExchangerConnector = Nothing

        s = FindStreamByStreamLabelConnector(exchanger.From)

        If Not s Is Nothing Then

            sp = FindPreviousStreams(s)
            sn = FindNextStreams(s)

            ' Exit Sub leaves the whole method, so the To side and the calculator removal are
            ' skipped as well.
            If sp Is Nothing OrElse sp.Count = 0 Then Exit Sub
            If sn Is Nothing OrElse sn.Count = 0 Then Exit Sub

            ' The outer pieces hold the known end temperatures, since the middle stream's were
            ' nulled at the split. They are copied back before the pieces are removed, cloned so
            ' no Temperature instance is shared.
            s.InitialTemperature = CType(sp(0).InitialTemperature.Clone, Temperature)
            s.FinalTemperature = CType(sn(0).FinalTemperature.Clone, Temperature)

            Dim from, tto As Guid

            ' Read the outer endpoints before the pieces that hold them are removed.
            from = sp(0).From
            tto = sn(0).To

            ' Removes the label connector and the two inner connectors that were created when the
            ' exchanger split this stream.
            NetworkItems.Remove(exchanger.From)
            NetworkItems.Remove(sp(0).To)
            NetworkItems.Remove(sn(0).From)

            ' modify branches using no event because event has no meaning here as branch(0).from references a connector
            ' that cannot be selected by user and if streamlabelconnector is removed then stream itself is already removed
            ' A new from must be connected to old network

            _IsRemovingBranches = True

            s.From = from ' reconnect is done only in datamodel not in grid model because streamlabelconnector
            s.To = tto ' is not connected directly with stream label but is connected with HE using internal stream

            NetworkItems.Remove(sp(0).GUID)
            NetworkItems.Remove(sn(0).GUID)

            _IsRemovingBranches = False

            If _GridDiagramModel IsNot Nothing Then
                _GridDiagramModel.SetLinkFromPort(_GridDiagramModel.FindLinkByKey(s.GUID), from, "")
                _GridDiagramModel.SetLinkToPort(_GridDiagramModel.FindLinkByKey(s.GUID), tto, "")
            End If

            ' transform streamlabelconnector into connector
            ' This deserves explanations ...
            ' Streamlabel connectors that were extremities of external streams were removed with hot and cold utility objects
            ' Neverthless streamlabelconnectors that were extremities of internal streams were preserved because these could not
            ' be removed without fuzzing network.  A solution was to simply preserve such streamlabelconnectors to connect the internal stream
            ' with the remaining part of the network.  A frustrating consequence is that we cannot easily remove en exchanger without modifing
            ' at least one internal stream, consequently editing a hot or cold utility exchanger consist in general in first replacing hot and cold
            ' utilities with new values and then delete the exchanger (no more a hx in fact) (see OptimizationEditorKALC.vb for details)


            exconn = New ExchangerConnector(s.GUID)
            ' Replaces the removed label connector. The diagram link is removed and rebuilt below
            ' so that it points at this new label node.
            NetworkItems.Add(exconn)

            If _GridDiagramModel IsNot Nothing Then
                _GridDiagramModel.RemoveLinkByKey(s.GUID)
            End If

            sl = New StreamLink(s)
            sl.LabelNode = exconn.GUID

            If _GridDiagramModel IsNot Nothing Then
                _GridDiagramModel.AddOrUpdateLink(sl)
                _GridDiagramModel.AddOrUpdateNode(New ExchangerNode(exconn))
                _GridDiagramModel.SetLinkLabelKey(sl, exconn.GUID)
            End If

        End If

        ' Same steps for the stream on the To side.
        s = FindStreamByStreamLabelConnector(exchanger.To)

        If Not s Is Nothing Then
            ' like before

            sp = FindPreviousStreams(s)
            sn = FindNextStreams(s)

            If sp Is Nothing OrElse sp.Count = 0 Then Exit Sub
            If sn Is Nothing OrElse sn.Count = 0 Then Exit Sub

            s.InitialTemperature = CType(sp(0).InitialTemperature.Clone, Temperature)
            s.FinalTemperature = CType(sn(0).FinalTemperature.Clone, Temperature)

            Dim from, tto As Guid

            from = sp(0).From
            tto = sn(0).To

            NetworkItems.Remove(exchanger.To)
            NetworkItems.Remove(sp(0).To)
            NetworkItems.Remove(sn(0).From)

            ' modify branches using no event because event has no meaning here as branch(0).from references a connector
            ' that cannot be selected by user and if streamlabelconnectors is a stream itself is already removed

            _IsRemovingBranches = True

            s.From = from ' reconnect is done only in datamodel not in grid model because streamlabelconnector
            s.To = tto ' is not connected directly with stream label but is connected with HE using internal stream

            NetworkItems.Remove(sp(0).GUID)
            NetworkItems.Remove(sn(0).GUID)

            _IsRemovingBranches = False

            If _GridDiagramModel IsNot Nothing Then
                _GridDiagramModel.SetLinkFromPort(_GridDiagramModel.FindLinkByKey(s.GUID), from, "")
                _GridDiagramModel.SetLinkToPort(_GridDiagramModel.FindLinkByKey(s.GUID), tto, "")
            End If

            ' transform streamlabelconnector into connector
            ' This deserves explanations ...
            ' Streamlabel connectors that were extremities of external streams were removed with hot and cold utility objects
            ' Neverthless streamlabelconnectors that were extremities of internal streams were preserved because these could not
            ' be removed without fuzzing network.  A solution was to simply preserve such streamlabelconnectors to connect the internal stream
            ' with the remaining part of the network.  A frustrating consequence is that we cannot easily remove en exchanger without modifing
            ' at least one internal stream, consequently editing a hot or cold utility exchanger consist in general in first replacing hot and cold
            ' utilities with new values and then delete the exchanger (no more a hx in fact) (see OptimizationEditorKALC.vb for details)


            exconn = New ExchangerConnector(s.GUID)
            NetworkItems.Add(exconn)

            If _GridDiagramModel IsNot Nothing Then
                _GridDiagramModel.RemoveLinkByKey(s.GUID)
            End If

            sl = New StreamLink(s)
            sl.LabelNode = exconn.GUID

            If _GridDiagramModel IsNot Nothing Then
                _GridDiagramModel.AddOrUpdateLink(sl)
                _GridDiagramModel.AddOrUpdateNode(New ExchangerNode(exconn))
                _GridDiagramModel.SetLinkLabelKey(sl, exconn.GUID)
            End If

        End If

        ' Removes the calculator added for this exchanger, found by its GUID.
        UnknownsCalculators.Remove(FindUnknownsCalculatorByIUnitId(exchanger.GUID))

    End Sub

    Private Sub HandleNetworkBalancingToolPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        ' Tool properties are re-raised with a prefix, so "X" is notified as
        ' "NetworkBalancingTool.X".
        NotifyPropertyChanged(PROPERTY_NETWORK_BALANCING_TOOL_PREFIX & e.PropertyName)
    End Sub

    ''' <summary>
    ''' Nested adds raised from inside a handler see a non-empty _AddTransaction, so only the
    ''' outermost add opens a diagram transaction and clears IsUpdatedFromDiagram.
    ''' </summary>
    Protected Overridable Sub HandleNetworkItemAdded(item As INetworkItem)
        Try
            If _AddTransaction = "" Then
                If _GridDiagramModel IsNot Nothing Then _GridDiagramModel.IsUpdatedFromDiagram = False
                _AddTransaction = String.Format("Adding {0} type={1}", item.GUID, item.GetType.ToString)
                If _GridDiagramModel IsNot Nothing Then _GridDiagramModel.StartTransaction(_AddTransaction)
            End If

            If TypeOf item Is Stream Then
                HandleStreamAdded(CType(item, Stream))
            ElseIf TypeOf item Is UtilityStream Then
                HandleUtilityStreamAdded(CType(item, UtilityStream))
            ElseIf TypeOf item Is Exchanger Then
                HandleExchangerAdded(CType(item, Exchanger))
            ElseIf TypeOf item Is UtilityExchangerConnector Then
                HandleUtilityExchangerAdded(CType(item, UtilityExchangerConnector))
            ElseIf TypeOf item Is EnergyConnector Then
                HandleEnergyAdded(CType(item, EnergyConnector))
            ElseIf TypeOf item Is EnvironmentConnector Then
                HandleEnvironmentAdded(CType(item, EnvironmentConnector))
            ElseIf TypeOf item Is StreamConnector Then
                ' Add node
                If _GridDiagramModel IsNot Nothing Then _GridDiagramModel.AddOrUpdateNode(New StreamNode(CType(item, StreamConnector)))
            ElseIf TypeOf item Is ExchangerConnector Then
                ' Add node
                If _GridDiagramModel IsNot Nothing Then _GridDiagramModel.AddOrUpdateNode(New ExchangerNode(CType(item, ExchangerConnector)))
            ElseIf TypeOf item Is StreamGroup Then
                HandleStreamGroupAdded(CType(item, StreamGroup))
            End If

            ' Commits only when the key matches this item, so inner adds leave the outer
            ' transaction open. IsUpdatedFromDiagram is restored only if no remove transaction is
            ' still open.
            If _AddTransaction = String.Format("Adding {0} type={1}", item.GUID, item.GetType.ToString) Then
                If _GridDiagramModel IsNot Nothing Then _GridDiagramModel.CommitTransaction(_AddTransaction)
                _AddTransaction = ""
                If _RemoveTransaction = "" And _GridDiagramModel IsNot Nothing Then _GridDiagramModel.IsUpdatedFromDiagram = True
            End If

        Catch e As Exception
            Throw
        End Try
    End Sub

    Protected Overridable Sub HandleNetworkItemRemoved(item As INetworkItem)
        ' Same nesting rule as for adds: only the outermost removal opens and commits the
        ' transaction.
        If _RemoveTransaction = "" Then
            If _GridDiagramModel IsNot Nothing Then _GridDiagramModel.IsUpdatedFromDiagram = False
            _RemoveTransaction = String.Format("Removing {0} type={1}", item.GUID, item.GetType.ToString)
            If _GridDiagramModel IsNot Nothing Then _GridDiagramModel.StartTransaction(_RemoveTransaction)
        End If

        If TypeOf item Is Stream Then
            HandleStreamRemoved(CType(item, Stream))
        ElseIf TypeOf item Is Exchanger Then
            HandleExchangerRemoved(CType(item, Exchanger))
        ElseIf TypeOf item Is ExchangerConnector Then
            ' Remove exchanger node
            If _GridDiagramModel IsNot Nothing Then _GridDiagramModel.RemoveNode(_GridDiagramModel.FindNodeByKey(item.GUID))
            ' Removing an exchanger node also removes the first exchanger whose From or To points
            ' at it. The loop exits straight after Remove so Keys is not enumerated after the
            ' collection changed.
            For Each streamId As Guid In NetworkItems.Keys
                Dim h As Exchanger = TryCast(NetworkItems(streamId), Exchanger)
                If h Is Nothing Then
                    Continue For
                End If

                If h.To = item.GUID Or h.From = item.GUID Then
                    NetworkItems.Remove(h.GUID)
                    Exit For
                End If
            Next
        ElseIf TypeOf item Is UtilityExchangerConnector Then
            HandleUtilityExchangerRemoved(CType(item, UtilityExchangerConnector))
        ElseIf TypeOf item Is EnergyConnector Then
            HandleEnergyRemoved(CType(item, EnergyConnector))
        ElseIf TypeOf item Is EnvironmentConnector Then
            HandleEnvironmentRemoved(CType(item, EnvironmentConnector))
        ElseIf TypeOf item Is StreamConnector Then
            For Each streamId As Guid In NetworkItems.Keys
                Dim str As Stream = TryCast(NetworkItems(streamId), Stream)
                If str Is Nothing Then
                    Continue For
                End If

                ' Ends set to Guid.Empty get a fresh StreamConnector if the stream is added again,
                ' as HandleStreamAdded does for empty ends.
                If (str.From = item.GUID) Then str.From = Guid.Empty
                If str.To = item.GUID Then str.To = Guid.Empty
            Next
        ElseIf TypeOf item Is StreamGroup Then
            HandleStreamGroupRemoved(item.GUID)
        End If

        ' Removing a multi stream within a subsystem only does not remove links and nodes and causes problems
        ' add instruction below that ensure a complete removal

        If _GridDiagramModel IsNot Nothing Then
            ' Runs for every item type, after any specific handler, so a link or node left behind
            ' is still cleared.
            _GridDiagramModel.IsUpdatedFromDiagram = False
            _GridDiagramModel.RemoveLinkOrNodeByKey(item.GUID)
            _GridDiagramModel.IsUpdatedFromDiagram = True
        End If

        If _RemoveTransaction = String.Format("Removing {0} type={1}", item.GUID, item.GetType.ToString) Then
            If _GridDiagramModel IsNot Nothing Then _GridDiagramModel.CommitTransaction(_RemoveTransaction)
            _RemoveTransaction = ""
            If _AddTransaction = "" And _GridDiagramModel IsNot Nothing Then _GridDiagramModel.IsUpdatedFromDiagram = True
        End If

    End Sub

    Private Sub HandlePropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        Select Case e.PropertyName

            Case PROPERTY_GLOBALDT
                ' A change of the global minimum approach temperature rebuilds the DTmin matrix.
                UpdateDTMinMatrix()
        End Select
    End Sub
    Private Sub HandleStreamAdded(newStream As Stream)
        If newStream Is Nothing Then
            Throw New ArgumentNullException("newStream parameter is null")
        End If
        newStream.IsUnknownCalculatorActive = False

        'bonn existence de la créatin du stream connector 
        ' peut être parent d'un problème de missing references 
        Dim st As StreamConnector
        Dim sb As StreamConnector

        ' Every stream must have two endpoint connectors; a missing end gets a new one, added
        ' before the lookups below.
        If newStream.From = Guid.Empty Then
            Dim seFrom As New StreamConnector
            newStream.From = seFrom.GUID
            NetworkItems.Add(seFrom)
        End If

        If newStream.To = Guid.Empty Then
            Dim seTo As New StreamConnector
            newStream.To = seTo.GUID
            NetworkItems.Add(seTo)
        End If

        st = Nothing
        sb = Nothing
        NetworkItems.TryGetValue(newStream.From, st)
        NetworkItems.TryGetValue(newStream.To, sb)

        ' Returning here leaves the stream without group, label connector or diagram link.
        If st Is Nothing OrElse sb Is Nothing Then

            ' Arriving here is possible if streamconnector has not been handled (not been added) yet ... 
            ' but in this case we have a problem because when we return and when this stream has been added then a new stream will be added ...
            ' The fact that no streamconnector exists for this stream may come from the fact that this is the first element of a branch.
            ' Maybe can we address this middle case ...
            Return
        End If


        ' Following instructions are useful when a temperature binder has been built with information not yet available
        ' like an absent stream bound using instream or outstream with a stream splitting existing ...
        ' For exemple if input temperature is known at a crosspoint though computed then TemperatureBinder is built using incoming 
        ' FinalTemperature information.  In some case incoming At a crosspoint temperature is already added
        Dim tb As TemperaturesBinder
        tb = Nothing
        If IsMergingPoint(st.GUID) Then
            tb = CrossesTemperaturesBinderPath(st)
            If tb IsNot Nothing Then _TemperaturesBinders.Remove(tb)
        End If
        If IsMergingPoint(sb.GUID) Then
            tb = CrossesTemperaturesBinderPath(sb)
            If tb IsNot Nothing Then _TemperaturesBinders.Remove(tb)
        End If

        ' Search for stream group to which stream belongs
        ' Create new stream group if needed and set group and groupItem flag on appropriate items

        Dim sg_guid As Guid = Nothing

        ' Group priority: start connector, then end connector, then the stream's own
        ' StreamGroupId.
        If st.StreamGroupId <> Nothing Then
            sg_guid = st.StreamGroupId
        ElseIf sb.StreamGroupId <> Nothing Then
            sg_guid = sb.StreamGroupId
        ElseIf newStream.StreamGroupId <> Nothing Then
            sg_guid = newStream.StreamGroupId
        End If

        Dim sg As ProcessStreamGroup = Nothing

        ' A new group is added to NetworkItems only after the stream and both connectors carry its
        ' id, so HandleStreamGroupAdded finds them as members.
        If sg_guid = Nothing Then
            sg = New ProcessStreamGroup()
            sg_guid = sg.GUID
            ' AddOrUpdateNetworkItem called below
        End If
        ' When new group is created using drag/drop then we must search for hot or cold property from background color
        Dim tsg As StreamGroup = Nothing
        ' Finds nothing for a group created just above, since it is not in NetworkItems yet; the
        ' hot/cold flag is copied only from an existing group.
        NetworkItems.TryGetValue(sg_guid, tsg)
        If tsg IsNot Nothing Then
            CType(newStream, PinchStream).IsHotColdOrUndefined = CType(tsg, PinchStream).IsHotColdOrUndefined
        End If

        Dim s As IEnumerable(Of Stream) = FindStreamsByFromConnector(newStream.From)

        ' More than one stream leaving the same From connector means a split. An invalid ratio
        ' becomes 0, and a single outgoing stream gets Decimal.MaxValue instead of a ratio.
        If s.Count > 1 Then

            If Not IsValidNumber(newStream.RelativeSplitRatio) Then
                newStream.RelativeSplitRatio = 0
            End If
        Else
            newStream.RelativeSplitRatio = Decimal.MaxValue
        End If

        If Not _IsUpdatingBranches Then
            Dim swap As Boolean = False
            ' If To lies upstream of From on the same path, the stream was drawn backwards. The
            ' ends are swapped and it becomes a Branch; swap stops the Trunk default below from
            ' overwriting that.
            If AreOnSamePath(newStream.To, newStream.From) Then

                Dim g As Guid = newStream.To
                Dim h As Guid = newStream.From
                newStream.From = g
                newStream.To = h
                newStream.TrunkBranchOrBypass = TrunkBranchOrBypass.Branch
                swap = True

            End If

            ' Manage potential branches

            If s.Count > 1 Then
                ' s was collected before any swap, from the original From connector. With more
                ' than one outgoing stream, a stream rejoining its own path is a Branch, otherwise
                ' a Bypass.
                If AreOnSamePath(newStream.From, newStream.To) Then
                    newStream.TrunkBranchOrBypass = TrunkBranchOrBypass.Branch
                Else
                    newStream.TrunkBranchOrBypass = TrunkBranchOrBypass.Bypass
                End If

            Else
                If Not swap Then newStream.TrunkBranchOrBypass = TrunkBranchOrBypass.Trunk
            End If

        End If


        ' Group id is written to the stream and both connectors only where it differs.
        If newStream.StreamGroupId <> sg_guid Then newStream.StreamGroupId = sg_guid ' Set property and StreamGroupId property element also
        If st.StreamGroupId <> sg_guid Then st.StreamGroupId = sg_guid ' Set property and StreamGroupId property element also
        If sb.StreamGroupId <> sg_guid Then sb.StreamGroupId = sg_guid ' Set property and StreamGroupId property element also

        ' create group if required
        If sg IsNot Nothing Then NetworkItems.Add(sg)

        ' Set group on nodes representing connectors
        If _GridDiagramModel IsNot Nothing Then
            ' Moves the connector nodes into the group on the diagram.
            If _GridDiagramModel.GetNodeGroupKey(st.GUID) <> sg_guid Then
                _GridDiagramModel.SetGroupNodeKey(
                    _GridDiagramModel.FindNodeByKey(st.GUID),
                    sg_guid)
            End If
            If _GridDiagramModel.GetNodeGroupKey(sb.GUID) <> sg_guid Then
                _GridDiagramModel.SetGroupNodeKey(
                    _GridDiagramModel.FindNodeByKey(sb.GUID),
                    sg_guid)
            End If
        End If

        ' Create or retrieve a label connector linked to stream
        Dim sc As Connector
        ' An existing label connector is reused. Otherwise a new ExchangerConnector is keyed to
        ' this stream.
        sc = TryCast(FindStreamLabelConnectorByStream(newStream.GUID), Connector)
        If sc Is Nothing Then
            sc = New ExchangerConnector(newStream.GUID)
        End If

        Dim grp As StreamGroup = Nothing

        NetworkItems.TryGetValue(sg_guid, grp)

        ' Every segment carries its group's name.
        If grp IsNot Nothing AndAlso newStream.Name <> grp.Name Then
            newStream.Name = grp.Name
        End If

        Dim sl As New StreamLink(newStream)
        sl.LabelNode = sc.GUID

        ' Before attributing a new node to link information we must remove former node if it exists otherwise
        ' an error will occur

        If _GridDiagramModel IsNot Nothing Then
            Dim i As StreamLink = TryCast(_GridDiagramModel.FindLinkByKey(newStream.GUID), StreamLink)
            If i IsNot Nothing Then _GridDiagramModel.RemoveLink(i)
        End If

        ' In case of PinchStream, streamlabelconnector is simply a Connector because PinchStreamLabel is implemented in Streamnode
        ' code below is executed only for ExchangerConnectors
        If TypeOf sc Is ExchangerConnector Then
            AddOrUpdateNetworkItem(sc)
        End If

        ' handle branches    
        If newStream.TrunkBranchOrBypass = TrunkBranchOrBypass.Branch Then HandleBranchAdded(newStream, grp)
        If newStream.TrunkBranchOrBypass = TrunkBranchOrBypass.Bypass Then HandleBypassAdded(newStream, grp)

        ' The link is added last, after the old link was removed and branch/bypass handling ran,
        ' so it carries the current label node.
        If _GridDiagramModel IsNot Nothing Then
            _GridDiagramModel.AddOrUpdateLink(sl)
            _GridDiagramModel.SetLinkLabelKey(sl, sc.GUID)
        End If

    End Sub

    Private Sub HandleStreamRemoved(stream As Stream)
        If stream Is Nothing Then Exit Sub

        If _GridDiagramModel IsNot Nothing Then
            _GridDiagramModel.IsUpdatedFromDiagram = False
            ' IsUpdatedFromDiagram is lowered around the diagram change, as the other handlers in
            ' this class do.
            _GridDiagramModel.RemoveLink(_GridDiagramModel.FindLinkByKey(stream.GUID))
            _GridDiagramModel.IsUpdatedFromDiagram = True
        End If


        ' Remove label if it exists
        Dim ni As INetworkItem = CType(FindStreamLabelConnectorByStream(stream.GUID), INetworkItem)
        ' The stream's label connector goes with the stream.
        If ni IsNot Nothing Then
            NetworkItems.Remove(ni.GUID)
        End If

        If stream.TrunkBranchOrBypass = TrunkBranchOrBypass.Branch Then HandleBranchRemoved(stream)
        If stream.TrunkBranchOrBypass = TrunkBranchOrBypass.Bypass Then HandleBypassRemoved(stream)

    End Sub
    Private Sub HandleStreamGroupAdded(newStreamGroup As StreamGroup)

        If newStreamGroup Is Nothing Then Exit Sub
        AddCoolerHeaterInstallationConstraints(TryCast(newStreamGroup, ProcessStreamGroup))

        Dim ls As List(Of IStreamGroupItem) = GetStreamGroupItems(newStreamGroup.GUID)

        ' modyfy default name to avoid duplicates

        If newStreamGroup.Name = "" Then
            If TypeOf newStreamGroup Is EffluentStreamGroup Then
                newStreamGroup.Name = GetNetworkItemDefaultName(ResourcesUtil.GetString(STR_EFFLUENT))
            Else
                newStreamGroup.Name = GetNetworkItemDefaultName(ResourcesUtil.GetString(STR_STREAM_NAME))
            End If
        End If

        ' An empty group gets one stream so that it has a segment to show.
        If ls.Count = 0 Then ' In case group is empty 
            AddOrUpdateNetworkItem(New Stream(newStreamGroup.GUID)) ' a stream is added to group
        End If

        '  in case of effluent stream group, adds an environment connector after last stream if an environmentconnector
        ' has not been already added (necessary when loading stream group item from file)
        If TypeOf newStreamGroup Is EffluentStreamGroup Then
            ' An effluent group ends in an EnvironmentConnector after its last stream; one is
            ' added only if not already there, as happens when loading from file.
            If TryCast(FindLastUnit(newStreamGroup.GUID), EnvironmentConnector) Is Nothing Then
                Dim st As Stream = FindLastStream(newStreamGroup.GUID)
                Dim env As New EnvironmentConnector
                env.StreamId = st.GUID
                env.StreamGroupId = newStreamGroup.GUID
                AddOrUpdateNetworkItem(env)
            End If
        End If


        ' Segments must hold at least one entry.
        If newStreamGroup.Segments.Count = 0 Then newStreamGroup.Segments.Add(New Stream)

        If _GridDiagramModel IsNot Nothing Then _GridDiagramModel.AddOrUpdateNode(New StreamGroupNode(Of StreamGroup)(newStreamGroup))


        ' Group membership changes, so the exchanger ends are recomputed.
        For Each h As Exchanger In FindExchangersByStreamGroup(newStreamGroup.GUID)
            UpdateExchangerFromAndToProperty(h)
        Next

        For Each netitem As INetworkItem In GetStreamGroupItems(newStreamGroup.GUID)

            Dim sits As IStreamGroupItem = CType(netitem, IStreamGroupItem)

            ' Set Group property of each item to new group
            ' Set Name property of each segment to new group default name

            If sits.StreamGroupId <> newStreamGroup.GUID Then
                sits.StreamGroupId = newStreamGroup.GUID
            End If

            If TypeOf netitem Is Stream Then

                Dim s As Stream = CType(netitem, Stream)

                If s.Name <> newStreamGroup.Name Then s.Name = newStreamGroup.Name

                With newStreamGroup

                    ' Only segment values that are already set and differ from the group are
                    ' replaced, with clones so no instance is shared. Values that are Nothing stay
                    ' Nothing.
                    If s.MCp IsNot Nothing AndAlso Not s.MCp.Equals(.MCp) Then s.MCp = CType(.MCp.Clone, HeatCapacityFlowRate)
                    If s.Duty IsNot Nothing AndAlso Not s.Duty.Equals(.Duty) Then s.Duty = CType(.Duty.Clone, HeatLoad)
                    If s.FlowRate IsNot Nothing AndAlso Not s.FlowRate.Equals(.FlowRate) Then s.FlowRate = CType(.FlowRate.Clone, MassFlow)
                    If s.Htc IsNot Nothing AndAlso Not s.Htc.Equals(.Htc) Then s.Htc = CType(.Htc.Clone, HeatTransferCoefficient)

                End With


            ElseIf TypeOf netitem Is Connector Then
                If _GridDiagramModel IsNot Nothing Then _GridDiagramModel.SetGroupNodeKey(_GridDiagramModel.FindNodeByKey(netitem.GUID), newStreamGroup.GUID)
            End If

        Next

        ' update stream group initial and final temperature value from item because it has not been set from instream and outstream

        Dim i As Stream = FindFirstStream(newStreamGroup.GUID)
        Dim f As Stream = FindLastStream(newStreamGroup.GUID)

        ' Group temperatures go only to the first segment's start and the last segment's end;
        ' inner junctions are not touched.
        If i IsNot Nothing Then i.InitialTemperature = CType(newStreamGroup.InitialTemperature.Clone, Temperature)
        If f IsNot Nothing Then f.FinalTemperature = CType(newStreamGroup.FinalTemperature.Clone, Temperature)

    End Sub

    Private Sub HandleStreamGroupRemoved(streamGroupId As Guid)

        Dim streamGroupItems As List(Of IStreamGroupItem) = GetStreamGroupItems(streamGroupId)
        ' Permet ďeffacer les contraintes de refroidisseurs et réchauffeurs du flow sheet.
        RemoveCoolerHeaterInstallationConstraints(streamGroupId)

        ' Deletes following items, starting from the last one

        Dim j As Integer
        ' Items are removed from the last to the first, using the list taken before any removal.
        For j = streamGroupItems.Count - 1 To 0 Step -1
            Dim streamGroupLastItem As INetworkItem = TryCast(streamGroupItems(j), INetworkItem)

            If streamGroupLastItem IsNot Nothing Then

                NetworkItems.Remove(streamGroupLastItem.GUID)

            End If


        Next

        If _GridDiagramModel IsNot Nothing Then
            _GridDiagramModel.IsUpdatedFromDiagram = False
            ' The group node is removed after all of its items.
            _GridDiagramModel.RemoveNode(_GridDiagramModel.FindNodeByKey(streamGroupId))
            _GridDiagramModel.IsUpdatedFromDiagram = True
        End If

    End Sub
    ''' <summary>
    ''' Handle event when a temperature binder has been removed included to the temperature binder list and then disposes it
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub HandleTemperaturesBindersCollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
        If e.Action = NotifyCollectionChangedAction.Remove Then
            If e.OldItems.Count > 0 Then
                ' Disposes the removed binder, the first one in OldItems.
                Dim temperaturesBinder As TemperaturesBinder = TryCast(e.OldItems(0), TemperaturesBinder)
                If temperaturesBinder IsNot Nothing Then
                    temperaturesBinder.Dispose()
                End If
            End If
        End If
    End Sub


    Private Sub HandleUnknownCalculatorsCollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)

        If _IsDeserializing Then
            ' Defer notification until complete deserialization
            Return
        End If

        NotifyPropertyChanged(PROPERTY_UNKNOWNSCALCULATORS)
        ' Validation tools are refreshed whenever the calculator list changes.
        GridValidationTool.OnNetworkItemsCollectionChanged(sender, Nothing)
        EconomicValidationTool.OnNetworkItemsCollectionChanged(sender, Nothing)

    End Sub


#End Region

End Class
End Namespace
