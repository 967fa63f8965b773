' Keeps a design network's dependent state consistent and writes it to XML. SuspendUpdating and
' RestartUpdating run the base behaviour and then stop or restart every temperatures binder.
' SynchronizeGridDiagramModel and UpdateStreamInGridDiagramModel copy network items and stream
' endpoints into the GoXam grid diagram model, matching items to diagram parts by GUID. The DTMin
' matrix is rebuilt from the hot and cold streams. Match constraints are pruned when a stream goes
' away, and exchangers are re-oriented from their streams' groups. WriteXml appends the matrices,
' constraints, calculators, links, economics tool and binders after the base content.
#Region " Imports "

Imports System.Collections.Generic
Imports System.Xml
Imports System.Xml.Serialization
Imports GalviNor.Util.Collections
Imports GalviNor.Units

Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam
Imports GalviNor.Integration.Framework.HeatExchange

#End Region

Namespace HeatExchange.PinchII.Model

    Partial Public MustInherit Class ADesignNetwork
        Inherits ANetwork

#Region " Fields "

#End Region

#Region " Constants "

#End Region

#Region " Event Handlers "

        ''' <summary>
        ''' Remove all references to handlers of events.
        ''' </summary>
        Protected Overrides Sub RemoveEventHandlers()
            ' Base handlers are detached first. The own PropertyChanged handler is removed without
            ' a check, while each other source is checked for Nothing because it may never have
            ' been assigned.
            MyBase.RemoveEventHandlers()
            RemoveHandler PropertyChanged, AddressOf HandlePropertyChanged
            If Not NetworkItems Is Nothing Then RemoveHandler NetworkItems.CollectionChanged, AddressOf HandleNetworksItemCollectionChanged
            If Not _CoolerHeaterInsallationConstraints Is Nothing Then RemoveHandler _CoolerHeaterInsallationConstraints.CollectionChanged, AddressOf HandleCoolerHeaterInstallationConstraintsCollectionChanged
            If Not _EconomicsTool Is Nothing Then RemoveHandler _EconomicsTool.PropertyChanged, AddressOf HandleEconomicsToolPropertyChanged
            If Not _NetworkBalancingTool Is Nothing Then RemoveHandler _NetworkBalancingTool.PropertyChanged, AddressOf HandleNetworkBalancingToolPropertyChanged
            If Not _TemperaturesBinders Is Nothing Then RemoveHandler _TemperaturesBinders.CollectionChanged, AddressOf HandleTemperaturesBindersCollectionChanged
            If Not _UnknownsCalculators Is Nothing Then RemoveHandler _UnknownsCalculators.CollectionChanged, AddressOf HandleUnknownCalculatorsCollectionChanged
            ' Both validation tools share one handler, so the same method is detached from each.
            If Not _StreamsValidationTool Is Nothing Then RemoveHandler _StreamsValidationTool.PropertyChanged, AddressOf HandleValidationToolPropertyChanged
            If Not _GridValidationTool Is Nothing Then RemoveHandler _GridValidationTool.PropertyChanged, AddressOf HandleValidationToolPropertyChanged
        End Sub

#End Region

#Region " Methods "

        ''' <summary>
        ''' Remove a stream from the match constraints matrix.
        ''' </summary>
        ''' <param name="stream">The stream.</param>
        Private Sub RemoveFromMatchConstraints(stream As PinchStream)
            ' A Nothing stream leaves the constraints untouched.
            If stream Is Nothing Then Exit Sub
            ' The outer entries are walked from the last index down, so a removal cannot shift the
            ' positions of entries not yet visited. The stream is dropped both as a row key and as
            ' a column key inside every remaining row.
            For i As Integer = _MatchConstraints.Count - 1 To 0 Step -1
                If _MatchConstraints.ElementAt(i).Key = stream.GUID Then
                    ' When the stream is the row itself, its whole row goes, and its inner entries
                    ' need no separate pass.
                    _MatchConstraints.Remove(stream.GUID)
                Else
                    ' The inner row is also walked backwards, for the same reason as the outer
                    ' loop.
                    For j As Integer = _MatchConstraints.ElementAt(i).Value.Count - 1 To 0 Step -1
                        If _MatchConstraints.ElementAt(i).Value.ElementAt(j).Key = stream.GUID Then _MatchConstraints.ElementAt(i).Value.Remove(stream.GUID)
                    Next
                End If
            Next
        End Sub

        ''' <summary>
        ''' Restart the temperatures binders.
        ''' </summary>
        Private Sub RestartTemperaturesBinders()
            ' Every binder is restarted, whether or not it was stopped before.
            For Each binder As TemperaturesBinder In TemperaturesBinders
                binder.RestartBinding()
            Next
        End Sub

        ''' <summary>
        ''' See base class.
        ''' </summary>
        Public Overrides Sub RestartUpdating()
            ' The base class resumes its own updating before the binders rebind, and
            ' SuspendUpdating uses the same base-then-binders order.
            MyBase.RestartUpdating()
            RestartTemperaturesBinders()
        End Sub

        ''' <summary>
        ''' Copies a stream group's new name onto every Stream item whose StreamGroupId equals the
        ''' group's id. Items that are not Stream instances, and streams of other groups, are left
        ''' unchanged.
        ''' </summary>
        Private Sub StreamGroupNameChanged(newName As String, streamGroupId As Guid)
            Dim memberStream As Stream = Nothing
            For Each item As INetworkItem In NetworkItems.Values
                memberStream = TryCast(item, Stream)
                If memberStream Is Nothing Then Continue For
                If memberStream.StreamGroupId = streamGroupId Then memberStream.Name = newName
            Next
        End Sub

        ''' <summary>
        ''' Suspend the binding of the temperatures binders.
        ''' </summary>
        Private Sub SuspendTemperaturesBinders()
            ' Each binder is stopped so temperatures are not pushed between streams while updating
            ' is suspended.
            For Each binder As TemperaturesBinder In TemperaturesBinders
                binder.StopBinding()
            Next
        End Sub

        ''' <summary>
        ''' See base class.
        ''' </summary>
        Public Overrides Sub SuspendUpdating()
            MyBase.SuspendUpdating()
            SuspendTemperaturesBinders()
        End Sub

        ''' <summary>
        ''' Synchronize <see cref="GridDiagramModel"/> with the network items.
        ''' </summary>
        Public Sub SynchronizeGridDiagramModel()
            ' The flag is held True for the whole loop and reset to False after it.
            _IsSynchronizingGridDiagramModel = True
            ' Only the first matching TypeOf branch runs for each item. Streams and exchangers get
            ' a new link when none exists under their GUID, while the node kinds are only
            ' refreshed if a node with that key is already in the model and are never created
            ' here.
            For Each networkItem As INetworkItem In NetworkItems.Values
                If TypeOf (networkItem) Is Stream Then
                    Dim existingStreamLink As StreamLink = _GridDiagramModel.FindLinkByKey(networkItem.GUID)
                    If Not existingStreamLink Is Nothing Then existingStreamLink.Data = networkItem Else _GridDiagramModel.AddOrUpdateLink(New StreamLink(networkItem))
                ElseIf TypeOf (networkItem) Is Exchanger Then
                    Dim existingExchangerLink As ExchangerLink = _GridDiagramModel.FindLinkByKey(networkItem.GUID)
                    If Not existingExchangerLink Is Nothing Then existingExchangerLink.Data = networkItem Else _GridDiagramModel.AddOrUpdateLink(New ExchangerLink(networkItem))
                ElseIf TypeOf (networkItem) Is ProcessStreamGroup Then
                    Dim srcNode As Node = _GridDiagramModel.FindNodeByKey(networkItem.GUID)
                    If Not srcNode Is Nothing Then srcNode.Data = networkItem
                ElseIf TypeOf (networkItem) Is EffluentStreamGroup Then
                    Dim snkNode As Node = _GridDiagramModel.FindNodeByKey(networkItem.GUID)
                    If Not snkNode Is Nothing Then snkNode.Data = networkItem
                ElseIf TypeOf (networkItem) Is ExchangerConnector Then
                    Dim existingExchangerNode As ExchangerNode = _GridDiagramModel.FindNodeByKey(networkItem.GUID)
                    If Not existingExchangerNode Is Nothing Then existingExchangerNode.Data = networkItem
                ElseIf TypeOf (networkItem) Is UtilityExchangerConnector Then
                    Dim existingUtilityNode As UtilityExchangerNode = _GridDiagramModel.FindNodeByKey(networkItem.GUID)
                    If Not existingUtilityNode Is Nothing Then existingUtilityNode.Data = networkItem
                ElseIf TypeOf (networkItem) Is EnergyLossConnector Then
                    Dim existingLossNode As EnergyLossNode = _GridDiagramModel.FindNodeByKey(networkItem.GUID)
                    If Not existingLossNode Is Nothing Then existingLossNode.Data = networkItem
                ElseIf TypeOf (networkItem) Is EnergyGainConnector Then
                    Dim existingGainNode As EnergyGainNode = _GridDiagramModel.FindNodeByKey(networkItem.GUID)
                    If Not existingGainNode Is Nothing Then existingGainNode.Data = networkItem
                ElseIf TypeOf (networkItem) Is EnvironmentConnector Then
                    Dim existingEnvironmentNode As EnvironmentNode = _GridDiagramModel.FindNodeByKey(networkItem.GUID)
                    If Not existingEnvironmentNode Is Nothing Then existingEnvironmentNode.Data = networkItem
                ElseIf TypeOf (networkItem) Is StreamConnector Then
                    Dim existingStreamNode As StreamNode = _GridDiagramModel.FindNodeByKey(networkItem.GUID)
                    If Not existingStreamNode Is Nothing Then existingStreamNode.Data = networkItem
                End If
            Next
            _IsSynchronizingGridDiagramModel = False
        End Sub

        ''' <summary>
        ''' Update the exchanger From and To property.
        ''' </summary>
        ''' <param name="exchanger">The exchanger.</param>
        Private Sub UpdateExchangerFromAndToProperty(exchanger As Exchanger)
            ' Nothing is changed unless both endpoint streams and both of their stream groups can
            ' be found.
            If exchanger Is Nothing Then Exit Sub
            Dim fromStream As Stream = FindStreamByStreamLabelConnector(exchanger.From)
            Dim toStream As Stream = FindStreamByStreamLabelConnector(exchanger.To)
            ' `Or` evaluates both sides, which is harmless here because both operands are plain
            ' Nothing tests.
            If fromStream Is Nothing Or toStream Is Nothing Then Exit Sub
            Dim fromSg As StreamGroup = Nothing
            Dim toSg As StreamGroup = Nothing
            NetworkItems.TryGetValue(fromStream.StreamGroupId, fromSg)
            NetworkItems.TryGetValue(toStream.StreamGroupId, toSg)
            If fromSg Is Nothing Or toSg Is Nothing Then Exit Sub
            ' From and To are swapped only when the From group is not hot and the To group is not
            ' cold. For example, a cold From with a hot To is swapped, while a hot From with a hot
            ' To keeps its order.
            If Not fromSg.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot And Not toSg.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold Then
                Dim tempGuid As Guid = exchanger.From
                exchanger.From = exchanger.To
                exchanger.To = tempGuid
            End If
        End Sub

        ''' <summary>
        ''' Update the DTMin matrix.
        ''' </summary>
        Private Sub UpdateDTMinMatrix()
            Try
                ' The matrix is rebuilt from scratch on every call, so entries for removed streams
                ' disappear. Rows are keyed by cold stream GUID and columns by hot stream GUID.
                Me._DTMinMatrix = New SerializableDictionnaryList(Of Guid, SerializableDictionnaryList(Of Guid, DeltaTemperature))
                For Each pinchNetworkItem As INetworkItem In Me.NetworkItems.Values
                    ' Only stream groups and utility streams take part, and each is cast to
                    ' PinchStream for its hot/cold state and DTMin.
                    If Not (TypeOf (pinchNetworkItem) Is StreamGroup) And Not (TypeOf (pinchNetworkItem) Is UtilityStream) Then Continue For
                    Dim coldStream As PinchStream = DirectCast(pinchNetworkItem, PinchStream)
                    ' Streams that are hot or undefined get no row. Undefined streams are likewise
                    ' never added as columns.
                    If Not coldStream.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold Then Continue For

                    Me._DTMinMatrix.Add(coldStream.GUID, New SerializableDictionnaryList(Of Guid, DeltaTemperature))
                    For Each otherPinchNetworkItem As INetworkItem In Me.NetworkItems.Values
                        If Not (TypeOf (otherPinchNetworkItem) Is StreamGroup) And Not (TypeOf (otherPinchNetworkItem) Is UtilityStream) Then Continue For
                        Dim otherStream As PinchStream = DirectCast(otherPinchNetworkItem, PinchStream)
                        If Not otherStream.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then Continue For

                        ' Decimal.MaxValue stays as the value when the DTMin type matches neither
                        ' case, or when either individual DTMin is not a valid number.
                        Dim dTMinValue As Decimal = Decimal.MaxValue
                        Select Case Me.DTMinType
                            Case DTMinType.GlobalContribution
                                dTMinValue = Me.GlobalDt.Value(DeltaTemperature.Unit.Celsius)
                            Case DTMinType.IndividualContribution
                                ' The individual contributions of the two streams are added in
                                ' Celsius. For example, a cold stream with 5 and a hot stream with
                                ' 10 give 15 °C for that pair.
                                If UnitUtil.AreValidNumbers(New AMeasure() {coldStream.DTMin, otherStream.DTMin}) Then dTMinValue = coldStream.DTMin.Value(DeltaTemperature.Unit.Celsius) + otherStream.DTMin.Value(DeltaTemperature.Unit.Celsius)
                        End Select

                        ' Each value is stored as a new DeltaTemperature in Celsius, whatever
                        ' units the source measures used.
                        Me._DTMinMatrix(coldStream.GUID).Add(otherStream.GUID, New DeltaTemperature(dTMinValue, DeltaTemperature.Unit.Celsius))
                    Next
                Next
            Catch ex As Exception
                Throw
            End Try
        End Sub

        Private Sub UpdateStreamInGridDiagramModel(stream As Stream)
            ' Without a diagram model, a stream, or an existing link for its GUID, the call does
            ' nothing.
            If Me._GridDiagramModel Is Nothing Then Exit Sub
            If stream Is Nothing Then Exit Sub
            Dim link As StreamLink = _GridDiagramModel.FindLinkByKey(stream.GUID)
            If link Is Nothing Then Exit Sub
            ' The label node is looked up before the ports change so that it can be added back and
            ' re-attached to the link afterwards.
            Dim labelNode As Node = _GridDiagramModel.FindNodeByKey(link.LabelNode)
            ' The link is pointed at the stream's current From and To nodes with an empty port
            ' name for each end.
            _GridDiagramModel.SetLinkFromPort(link, stream.From, "")
            _GridDiagramModel.SetLinkToPort(link, stream.To, "")
            If Not labelNode Is Nothing Then
                _GridDiagramModel.AddOrUpdateNode(labelNode)
                _GridDiagramModel.SetLinkLabelKey(link, labelNode.Key)
            End If
        End Sub

        Protected Overrides Sub WriteXml(writer As XmlWriter)
            ' The base network content is written first, and each part below then follows inside
            ' its own named element.
            MyBase.WriteXml(writer)

            writer.WriteStartElement(PROPERTY_DTMINMATRIX)
            ' A serializer is built for the exact generic type of each value, so the declared type
            ' must match the field's runtime shape.
            Dim serializer As New XmlSerializer(GetType(SerializableDictionnaryList(Of Guid, SerializableDictionnaryList(Of Guid, DeltaTemperature))))
            serializer.Serialize(writer, _DTMinMatrix)
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_MATCHCONSTRAINTS)
            serializer = New XmlSerializer(GetType(SerializableDictionnaryList(Of Guid, SerializableDictionnaryList(Of Guid, Boolean))))
            serializer.Serialize(writer, Me._MatchConstraints)
            writer.WriteEndElement()
            ' Installation constraints map one GUID to another, so they use a flat dictionary
            ' serializer.
            writer.WriteStartElement(PROPERTY_COOLERHEATER_INSTALLATION_CONSTRAINTS)
            serializer = New XmlSerializer(GetType(SerializableDictionnaryList(Of Guid, Guid)))
            serializer.Serialize(writer, _CoolerHeaterInsallationConstraints)
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_OPTIMIZATIONMODE)
            ' The optimization mode is stored as the enum's name text, not its numeric value.
            writer.WriteValue(Me._OptimizationMode.ToString)
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_UNKNOWNSCALCULATORS)
            serializer = New XmlSerializer(GetType(CustomObservableCollection(Of NetworkUnknownCalculator)))
            serializer.Serialize(writer, UnknownsCalculators)
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_STREAMSTEMPERATURELINK)
            serializer = New XmlSerializer(GetType(CustomObservableCollection(Of StreamsTemperatureLink)))
            serializer.Serialize(writer, StreamsTemperatureLinks)
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_ECONOMICSTOOL)
            ' The economics tool writes its own content inside the wrapper element rather than
            ' going through XmlSerializer.
            _EconomicsTool.WriteXml(writer)
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_TEMPERATURES_BINDERS)
            serializer = New XmlSerializer(GetType(CustomObservableCollection(Of TemperaturesBinder)))
            serializer.Serialize(writer, TemperaturesBinders)

            writer.WriteEndElement()

            ' Buffered output is flushed once, after every element has been closed.
            writer.Flush()
        End Sub
#End Region

    End Class

End Namespace
