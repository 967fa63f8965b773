' Answers topology questions about stream connectors, such as where streams merge or split,
' whether a stream needs a connector before or after it, and whether it is attached to a unit. It
' also turns saved XML elements into diagram nodes and links, reads the network's own XML, and
' rebuilds the grid diagram model from the network items. ReadXml raises _IsDeserializing for the
' whole read and walks the child elements with a dontRead flag that decides whether the loop
' advances the reader itself. It stops at the closing root element or at the first unknown
' element, then marks the network valid and attaches event handlers. RebuiltGridDiagramModel
' creates nodes before the links and labels that refer to them.
Option Strict On
Option Explicit On 
Option Infer Off

Imports System.IO
Imports System.Xml.Serialization
Imports System.Xml
Imports System.Windows.Media.Media3D
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam
Imports GalviNor.Util
Imports GalviNor.Util.Collections
Imports GalviNor.Units
Imports GalviNor.Util.UtilModule


Namespace HeatExchange.PinchII.Model

    Partial Public MustInherit Class ADesignNetwork : Inherits ANetwork

#Region " Functions "

#Region " Public  "

        ''' <summary>
        ''' The answer rests only on the count of streams whose To is this connector. No streams or
        ''' one stream gives False.
        ''' </summary>
        Public Function IsMergingPoint(ByVal streamConnectorId As Guid) As Boolean

            'If consumer > 1 then Merging point (heat transfert is possible)
            'If producer > 1 then Splitting point (no heat transfert)

            ' heat transfert is possible on merging point
            If Me.FindStreamsByToConnector(streamConnectorId).Count > 1 Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' This is independent of IsMergingPoint, so a connector with two incoming and two outgoing
        ''' streams is both a merging and a splitting point.
        ''' </summary>
        Public Function IsSplittingPoint(ByVal streamConnectorId As Guid) As Boolean

            'If consumer > 1 then Merging point (heat transfert is possible)
            'If producer > 1 then Splitting point (no heat transfert)

            ' no heat transfert can be done on splitting points
            If Me.FindStreamsByFromConnector(streamConnectorId).Count > 1 Then
                Return True
            End If

            Return False

        End Function

        ''' <summary>
        ''' Energy, utility-exchanger and environment label connectors count at once. An exchanger
        ''' connector counts only when an exchanger is found for it. Any other connector, or none,
        ''' gives False.
        ''' </summary>
        Public Function IsStreamConnectedToIUnit(ByVal stream As Stream) As Boolean

            If stream Is Nothing Then
                Return False
            End If

            ' When no label connector is found, DirectCast of Nothing stays Nothing and every
            ' TypeOf test below is False, so the method returns False.
            Dim connector As INetworkItem = DirectCast(Me.FindStreamLabelConnectorByStream(stream.GUID), INetworkItem)

            'If temperature stream connected to an environment stream or direct stream
            If TypeOf connector Is EnergyConnector _
            OrElse TypeOf connector Is UtilityExchangerConnector _
            OrElse TypeOf connector Is EnvironmentConnector Then
                Return True
            End If

            'If temperature stream connected to an exchanger stream connector 
            If TypeOf connector Is ExchangerConnector Then
                ' An exchanger connector that FindExchangerByExchangerConnector cannot resolve
                ' falls through to False.
                If Me.FindExchangerByExchangerConnector(connector.GUID) IsNot Nothing Then
                    Return True
                End If
            End If

            Return False
        End Function

#End Region

#Region " Private "

        ''' <summary>
        ''' Only the stream-link and exchanger-link categories produce a link. Node categories and
        ''' unknown categories return Nothing. A missing category attribute fails on .Value, and a
        ''' missing From/To attribute makes the explicit XAttribute-to-Guid conversion throw.
        ''' </summary>
        Private Shared Function LinkAllocator(ByVal Element As XElement) As Link

            Dim link As Link = Nothing

            ' The node categories are listed but leave link as Nothing, exactly like Case Else.
            Select Case Element.Attribute(STR_CATEGORY).Value
                Case STR_STREAMLINK
                    link = New StreamLink()
                    link.From = CType(Element.Attribute(STR_FROM), Guid)
                    link.To = CType(Element.Attribute(STR_TO), Guid)
                    ' Only stream links read a LabelNode attribute. Exchanger links set From and
                    ' To alone.
                    link.LabelNode = CType(Element.Attribute(STR_LABELNODE), Guid)
                Case STR_EXCHANGERLINK
                    link = New ExchangerLink()
                    link.From = CType(Element.Attribute(STR_FROM), Guid)
                    link.To = CType(Element.Attribute(STR_TO), Guid)
                Case STR_STREAMNODE
                Case STR_STREAMGROUPNODE
                Case STR_EXCHANGERNODE
                Case STR_HEATERNODE
                Case STR_COOLERNODE
                Case STR_ENVIRONMENTNODE
                Case STR_ENERGYLOSSNODE
                Case STR_ENERGYGAINNODE
                Case Else
            End Select

            Return link

        End Function

        ''' <summary>
        ''' There are two routes to True. The first is the splitter case, checked first: more than
        ''' two streams end at stream.To while at most two leave stream.From. Example: three streams
        ''' end at To and one leaves From, giving True. Otherwise the streams leaving stream.To
        ''' decide, as traced in the Select below.
        ''' </summary>
        Private Function NeedToAddStreamAfter(ByVal stream As Stream) As Boolean
            If stream Is Nothing Then
                Return False
            End If

            Dim streams As List(Of Stream) = Nothing
            'Splitter 
            If Me.FindStreamsByToConnector(stream.To).Count > 2 _
                AndAlso Me.FindStreamsByFromConnector(stream.From).Count <= 2 Then
                Return True
            End If

            'Add stream connector , if there is no stream connector
            streams = DirectCast(Me.FindStreamsByFromConnector(stream.To), List(Of Stream))
            ' No outgoing stream (end of a chain) or several (a split) needs a connector. Exactly
            ' one needs one only when that next stream is tied to a unit.
            Select Case streams.Count
                Case 0
                    Return True
                Case Is > 1
                    Return True
                Case 1
                    If Me.IsStreamConnectedToIUnit(streams.Item(0)) Then
                        Return True
                    End If
            End Select

            Return False
        End Function

        ''' <summary>
        ''' Mirrors NeedToAddStreamAfter on the upstream side, looking at streams that end at
        ''' stream.From, but with no splitter shortcut.
        ''' </summary>
        Private Function NeedToAddStreamBefore(ByVal stream As Stream) As Boolean
            If stream Is Nothing Then
                Return False
            End If

            Dim streams As List(Of Stream) = Nothing

            'Add stream connector , if there is no stream connector
            streams = DirectCast(Me.FindStreamsByToConnector(stream.From), List(Of Stream))
            Select Case streams.Count
                Case 0
                    Return True
                Case Is > 1
                    Return True
                Case 1
                    If Me.IsStreamConnectedToIUnit(streams.Item(0)) Then
                        Return True
                    End If
            End Select

            Return False
        End Function

#End Region

#End Region

#Region " Methods "


        ''' <summary>
        ''' Unlike LinkAllocator, unknown categories still give an object, a bare Node with no key.
        ''' The two link categories give Nothing. Each node reads its Key. Stream nodes also read
        ''' SubGraphKey, group nodes read IsSubGraph, and the label-type nodes read IsLinkLabel.
        ''' </summary>
        Private Shared Function NodeAllocator(ByVal Element As XElement) As Node

            Dim node As Node = Nothing
            Select Case Element.Attribute(STR_CATEGORY).Value
                Case STR_STREAMLINK
                Case STR_EXCHANGERLINK
                Case STR_STREAMNODE
                    node = New StreamNode()
                    node.Key = CType(Element.Attribute(STR_KEY), Guid)
                    ' The cast is needed because node is typed as Node and SubGraphKey exists only
                    ' on StreamNode.
                    CType(node, StreamNode).SubGraphKey = CType(Element.Attribute(STR_SUBGRAPHKEY), Guid)
                Case STR_STREAMGROUPNODE
                    ' The group node is built without a StreamGroup. Only its key and sub-graph
                    ' flag come from the XML.
                    node = New StreamGroupNode(Of StreamGroup)(Nothing)
                    node.Key = CType(Element.Attribute(STR_KEY), Guid)
                    node.IsSubGraph = (CType(Element.Attribute(STR_ISSUBGRAPH), Boolean))
                Case STR_EXCHANGERNODE
                    node = New ExchangerNode()
                    node.Key = CType(Element.Attribute(STR_KEY), Guid)
                    node.IsLinkLabel = CType(Element.Attribute(STR_ISLINKLABEL), Boolean)
                Case STR_HEATERNODE
                    node = New HeaterNode()
                    node.Key = CType(Element.Attribute(STR_KEY), Guid)
                    node.IsLinkLabel = CType(Element.Attribute(STR_ISLINKLABEL), Boolean)
                Case STR_COOLERNODE
                    node = New CoolerNode()
                    node.Key = CType(Element.Attribute(STR_KEY), Guid)
                    node.IsLinkLabel = CType(Element.Attribute(STR_ISLINKLABEL), Boolean)
                Case STR_ENVIRONMENTNODE
                    node = New EnvironmentNode()
                    node.Key = CType(Element.Attribute(STR_KEY), Guid)
                    node.IsLinkLabel = CType(Element.Attribute(STR_ISLINKLABEL), Boolean)
                Case STR_ENERGYLOSSNODE
                    node = New EnergyLossNode()
                    node.Key = CType(Element.Attribute(STR_KEY), Guid)
                    node.IsLinkLabel = CType(Element.Attribute(STR_ISLINKLABEL), Boolean)
                Case STR_ENERGYGAINNODE
                    node = New EnergyGainNode()
                    node.Key = CType(Element.Attribute(STR_KEY), Guid)
                    node.IsLinkLabel = CType(Element.Attribute(STR_ISLINKLABEL), Boolean)
                ' A category not listed above still yields a Node, but with no attributes read.
                Case Else
                    node = New Node()

            End Select

            Return node
        End Function

#End Region

#Region " Functions "

        ''' <summary>
        ''' Returns True only when the stream has exactly one next stream and that next stream's To
        ''' connector is a merging point. Two next streams give False even if they merge later.
        ''' </summary>
        Public Function PrecedesMergingPoint(ByVal stream As Stream) As Boolean

            If stream Is Nothing Then
                Return False
            End If

            ' A Nothing result from FindNextStreams stays Nothing through DirectCast and is
            ' handled just below.
            Dim nextStreams As List(Of Stream) = DirectCast(Me.FindNextStreams(stream), List(Of Stream))

            If nextStreams Is Nothing Then
                Return False
            End If

            If nextStreams.Count <> 1 Then
                Return False
            End If

            If Me.IsMergingPoint(nextStreams.Item(0).To) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Read the XML file of the network
        ''' </summary>
        Protected Overrides Sub ReadXml(reader As XmlReader, nameHeader As String)

            'This flag is usefull to know that during the deserialization of the network, a value was set, so on network changed
            'shoulndt fire, this flag will be false.

            _IsDeserializing = True

            ' xs is recreated in each branch for the concrete collection type that branch
            ' deserializes.
            Dim xs As XmlSerializer
            Dim networkName As String = ""
            Dim networkType As String = ""

            ' When the reader sits on the start tag of one of the four network types, its name is
            ' kept in networkType so the loop can stop on the matching closing tag. Otherwise
            ' networkType stays empty and only EOF or an unknown element ends the loop.
            If reader.Name = GetType(ADesignNetwork).Name Or reader.Name = GetType(RetrofitNetwork).Name Or
               reader.Name = GetType(OriginalNetwork).Name Or reader.Name = GetType(TargetingNetwork).Name Then

                networkType = reader.Name
                ' An empty root element ends reading here, after the same final steps as at the
                ' end of this method: IsValid, AddEventHandlers and the deserializing flag.
                If reader.IsEmptyElement Then
                    Me.IsValid = True
                    Me.AddEventHandlers()
                    Me._IsDeserializing = False
                    Return
                End If
                ' Steps off the root start tag onto its first child node.
                reader.Read()
            End If

            Dim nbLoop As Integer = 0
            ' When dontRead is True, the loop calls reader.Read() once after the branch. Branches
            ' that hand the reader to another ReadXml set it False so the loop does not advance a
            ' second time. It is reset to True after every pass, so whitespace and end tags are
            ' skipped with one Read.
            Dim dontRead As Boolean = True
            While Not (reader.EOF)

                ' Only element nodes are dispatched. Every other node type falls through to the
                ' Read at the bottom.
                Select Case reader.NodeType()
                    Case XmlNodeType.Element
                        Select Case reader.Name

#Region " General Properties "
                            Case PROPERTY_NAME
                                MyBase.ReadXml(reader, nameHeader)
                                dontRead = False
#End Region

#Region " Dictionary "
                            ' Moves onto the child element. If that child is the dictionary, the
                            ' nested Guid-to-Guid DeltaTemperature table is deserialized and
                            ' copied in. If the child is something else, the current matrix is
                            ' left untouched.
                            Case PROPERTY_DTMINMATRIX
                                reader.Read()

                                If reader.Name = PROPERTY_DICTIONARY Then
                                    xs = New XmlSerializer(GetType(SerializableDictionnaryList(Of Guid, SerializableDictionnaryList(Of Guid, DeltaTemperature))))
                                    Dim grid As SerializableDictionnaryList(Of Guid, SerializableDictionnaryList(Of Guid, DeltaTemperature))

                                    grid = CType(xs.Deserialize(reader), SerializableDictionnaryList(Of Guid, SerializableDictionnaryList(Of Guid, DeltaTemperature)))

                                    ' Clearing first makes the read data the whole matrix. A
                                    ' Nothing result leaves the matrix empty.
                                    Me._DTMinMatrix.Clear()
                                    If (grid IsNot Nothing) Then
                                        For Each key As Guid In grid.Keys
                                            ' The matrix was just cleared, so a key already
                                            ' present can only come from a repeat inside the read
                                            ' data. The break stops an attached debugger before
                                            ' Add.
                                            If Me._DTMinMatrix.ContainsKey(key) Then
                                                Diagnostics.Debugger.Break()
                                            End If
                                            Me._DTMinMatrix.Add(key, grid.Item(key))
                                        Next
                                    End If
                                End If
                                dontRead = True

                            ' Same pattern as the DTMin matrix, but each pair of Guids maps to a
                            ' Boolean.
                            Case PROPERTY_MATCHCONSTRAINTS
                                reader.Read()

                                If reader.Name = PROPERTY_DICTIONARY Then
                                    xs = New XmlSerializer(GetType(SerializableDictionnaryList(Of Guid, SerializableDictionnaryList(Of Guid, Boolean))))
                                    Dim grid As SerializableDictionnaryList(Of Guid, SerializableDictionnaryList(Of Guid, Boolean))

                                    grid = CType(xs.Deserialize(reader), SerializableDictionnaryList(Of Guid, SerializableDictionnaryList(Of Guid, Boolean)))

                                    Me._MatchConstraints.Clear()
                                    If (grid IsNot Nothing) Then
                                        For Each key As Guid In grid.Keys
                                            If Me._MatchConstraints.ContainsKey(key) Then
                                                Diagnostics.Debugger.Break()
                                            End If
                                            Me._MatchConstraints.Add(key, grid.Item(key))
                                        Next
                                    End If
                                End If
                                dontRead = True

                            ' Same pattern again, with one Guid value per Guid key.
                            Case PROPERTY_COOLERHEATER_INSTALLATION_CONSTRAINTS
                                reader.Read()

                                If reader.Name = PROPERTY_DICTIONARY Then
                                    xs = New XmlSerializer(GetType(SerializableDictionnaryList(Of Guid, Guid)))
                                    Dim grid As SerializableDictionnaryList(Of Guid, Guid)

                                    grid = CType(xs.Deserialize(reader), SerializableDictionnaryList(Of Guid, Guid))

                                    Me._CoolerHeaterInsallationConstraints.Clear()
                                    If (grid IsNot Nothing) Then
                                        For Each key As Guid In grid.Keys
                                            If Me._CoolerHeaterInsallationConstraints.ContainsKey(key) Then
                                                Diagnostics.Debugger.Break()
                                            End If
                                            Me._CoolerHeaterInsallationConstraints.Add(key, grid.Item(key))
                                        Next
                                    End If
                                End If
                                dontRead = True
#End Region

#Region " Optimization Mode "

                            ' An empty element leaves the current mode unchanged. Otherwise the
                            ' first Read reaches the text and Enum.Parse converts the name,
                            ' throwing ArgumentException for an unknown name. The second Read
                            ' moves onto the end tag, which the loop's own Read then passes.
                            Case PROPERTY_OPTIMIZATIONMODE
                                If Not reader.IsEmptyElement Then
                                    reader.Read()
                                    If (reader.HasValue) Then
                                        Me._OptimizationMode = CType(System.Enum.Parse(GetType(OptimizationMode.enumOptimizationMode), reader.Value), OptimizationMode.enumOptimizationMode)
                                    End If
                                    reader.Read()
                                End If
                                dontRead = True
#End Region

#Region " Economics Tool "

                            ' The economics tool consumes its own element, so the loop must not
                            ' read again.
                            Case PROPERTY_ECONOMICSTOOL
                                Me._EconomicsTool.ReadXml(reader)
                                dontRead = False
#End Region

#Region " Unknowns Calculators "

                            ' The collection is replaced wholesale. Each calculator gets this
                            ' network as its Network, and unit calculators whose Unit is Nothing
                            ' are dropped.
                            Case PROPERTY_UNKNOWNSCALCULATORS
                                reader.Read()
                                xs = New XmlSerializer(GetType(CustomObservableCollection(Of NetworkUnknownCalculator)))
                                Me._UnknownsCalculators = DirectCast(xs.Deserialize(reader), CustomObservableCollection(Of NetworkUnknownCalculator))

                                Dim indexToRemove As Integer

                                ' The loop walks backwards so RemoveAt never shifts an index not
                                ' yet visited. With three items, removing index 1 leaves index 0
                                ' pointing at the same item.
                                For indexToRemove = Me._UnknownsCalculators.Count - 1 To 0 Step -1
                                    Me._UnknownsCalculators.Item(indexToRemove).Network = Me
                                    If TypeOf Me._UnknownsCalculators.Item(indexToRemove) Is UnitUnknownCalculator Then
                                        If CType(Me.UnknownsCalculators.Item(indexToRemove), UnitUnknownCalculator).Unit Is Nothing Then
                                            Me._UnknownsCalculators.RemoveAt(indexToRemove)
                                        Else

                                        End If
                                    Else

                                    End If
                                Next
                                dontRead = True

#End Region
#Region " Streams, Temperature link "
                            ' The links are replaced wholesale. Unlike calculators and binders, no
                            ' back-reference to the network is set here.
                            Case PROPERTY_STREAMSTEMPERATURELINK
                                reader.Read()
                                xs = New XmlSerializer(GetType(CustomObservableCollection(Of StreamsTemperatureLink)))
                                Me._StreamsTemperatureLinks = DirectCast(xs.Deserialize(reader), CustomObservableCollection(Of StreamsTemperatureLink))
                                dontRead = True
#End Region

#Region " Temperatures Binders "
                            ' The binders are replaced, then each is pointed back at this network.
                            Case PROPERTY_TEMPERATURES_BINDERS
                                reader.Read()
                                xs = New XmlSerializer(GetType(CustomObservableCollection(Of TemperaturesBinder)))
                                Me._TemperaturesBinders = DirectCast(xs.Deserialize(reader), CustomObservableCollection(Of TemperaturesBinder))
                                dontRead = True

                                For Each item As TemperaturesBinder In Me._TemperaturesBinders
                                    item.Network = Me
                                Next

#End Region
                            ' An unrecognised element ends the read at once and leaves the reader
                            ' on it. The closing steps below still run.
                            Case Else
                                Exit While

                        End Select
                End Select

                If dontRead Then
                    reader.Read()
                End If

                If Not dontRead Then dontRead = True

                ' When a root name was recorded, reaching an element of the same name means the
                ' closing root tag. It is stepped over so the caller continues after this network.
                If Not UtilModule.IsNullOrEmptyString(networkType) And
                    reader.Name.Equals(networkType) Then
                    reader.Read()
                    Exit While
                End If

            End While

            ' These closing steps match the empty-root path. The flag is cleared only after the
            ' handlers are attached, so anything raised while attaching them still sees
            ' deserialization in progress.
            Me.IsValid = True

            ' Add the handlers 
            Me.AddEventHandlers()

            Me._IsDeserializing = False
        End Sub

        ''' <summary>
        ''' Rebuilt the grid diagram model
        ''' </summary>
        Public Sub RebuiltGridDiagramModel()
            ' The old model is disposed before a fresh one replaces it.
            If Me._GridDiagramModel IsNot Nothing Then
                Me._GridDiagramModel.Dispose()
            End If
            Me._GridDiagramModel = New Integration.Framework.HeatExchange.PinchII.GoXam.CustomModel()

            Dim streamConnectors As New List(Of StreamConnector)
            Dim streams As New List(Of Stream)
            Dim iLabelConnectors As New List(Of IStreamLabelConnector)
            Dim Exchangers As New List(Of Exchanger)

            Dim streamGroup As StreamGroup

            ' Stream groups become group nodes at once. Every other item is sorted by type, and
            ' because the tests are separate Ifs, one item can land in several lists.
            For Each networkItem As INetworkItem In Me.NetworkItems.Values
                streamGroup = TryCast(networkItem, StreamGroup)
                If streamGroup Is Nothing Then
                    If TypeOf networkItem Is StreamConnector Then
                        streamConnectors.Add(DirectCast(networkItem, StreamConnector))
                    End If
                    If TypeOf networkItem Is Stream Then
                        streams.Add(DirectCast(networkItem, Stream))
                    End If
                    If TypeOf networkItem Is IStreamLabelConnector Then
                        iLabelConnectors.Add(DirectCast(networkItem, IStreamLabelConnector))
                    End If
                    If TypeOf networkItem Is Exchanger Then
                        Exchangers.Add(DirectCast(networkItem, Exchanger))
                    End If
                Else
                    Me._GridDiagramModel.AddOrUpdateNode(New StreamGroupNode(Of StreamGroup)(DirectCast(networkItem, StreamGroup)))
                End If
            Next

            ' Environment, utility-exchanger and energy connectors get no StreamNode. They appear,
            ' if at all, as label nodes in the pass below.
            For Each streamConnector As StreamConnector In streamConnectors
                If TypeOf streamConnector Is EnvironmentConnector Then
                    Continue For
                ElseIf TypeOf streamConnector Is UtilityExchangerConnector Then
                    Continue For
                ElseIf TypeOf streamConnector Is EnergyConnector Then
                    Continue For
                End If
                Me._GridDiagramModel.AddOrUpdateNode(New StreamNode(streamConnector))
            Next

            ' Stream links must exist before the label pass, which finds each stream's link by key
            ' through FindLinkByKey.
            For Each Stream As Stream In streams
                Me._GridDiagramModel.AddOrUpdateLink(New StreamLink(Stream))
            Next

            Dim labelLink As StreamLink
            For Each streamLabel As IStreamLabelConnector In iLabelConnectors
                ' The label connector's StreamId is used as the link key, matching the stream
                ' links added above.
                labelLink = CType(Me._GridDiagramModel.FindLinkByKey(streamLabel.StreamId), StreamLink)
                If TypeOf streamLabel Is ExchangerConnector Then
                    Me._GridDiagramModel.AddOrUpdateNode(New ExchangerNode(DirectCast(streamLabel, ExchangerConnector)))
                ElseIf TypeOf streamLabel Is EnergyLossConnector Then
                    Me._GridDiagramModel.AddOrUpdateNode(New EnergyLossNode(DirectCast(streamLabel, EnergyLossConnector)))
                ElseIf TypeOf streamLabel Is EnergyGainConnector Then
                    Me._GridDiagramModel.AddOrUpdateNode(New EnergyGainNode(DirectCast(streamLabel, EnergyGainConnector)))
                ElseIf TypeOf streamLabel Is Cooler Then
                    Me._GridDiagramModel.AddOrUpdateNode(New CoolerNode(DirectCast(streamLabel, Cooler)))
                ElseIf TypeOf streamLabel Is Heater Then
                    Me._GridDiagramModel.AddOrUpdateNode(New HeaterNode(DirectCast(streamLabel, Heater)))
                ElseIf TypeOf streamLabel Is EnvironmentConnector Then
                    Me._GridDiagramModel.AddOrUpdateNode(New EnvironmentNode(DirectCast(streamLabel, EnvironmentConnector)))
                End If
                ' A label connector that matches none of the types above gets no node, yet its
                ' GUID is still set as the link's label key.
                Me._GridDiagramModel.SetLinkLabelKey(labelLink, DirectCast(streamLabel, INetworkItem).GUID)
            Next

            ' Exchanger links are added last, after the label pass has created the exchanger
            ' nodes.
            For Each exch As Exchanger In Exchangers
                Me._GridDiagramModel.AddOrUpdateLink(New ExchangerLink(exch))
            Next
        End Sub

#End Region

#Region " Private "

        ''' <summary>
        ''' A stream with no constraint entry is a no-op.
        ''' </summary>
        Private Sub RemoveCoolerHeaterInstallationConstraints(ByVal streamId As Guid)
            If (Me._CoolerHeaterInsallationConstraints.ContainsKey(streamId)) Then
                Me._CoolerHeaterInsallationConstraints.Remove(streamId)
            End If
        End Sub

        ''' <summary>
        ''' Only the first outer entry of MatchConstraints is inspected, because of the Exit For.
        ''' The result is True when the stream's GUID is one of that entry's inner keys, whatever
        ''' its Boolean value. Example: {A: {X: True, Y: False}, B: {Z: True}} gives True for X and
        ''' Y, but False for Z and for A. An empty MatchConstraints gives False.
        ''' </summary>
        Private Function IsHotMatchConstrainStream(ByVal stream As PinchStream) As Boolean

            If stream Is Nothing Then
                Return False
            End If
            For Each item As KeyValuePair(Of Guid, SerializableDictionnaryList(Of Guid, Boolean)) In Me.MatchConstraints
                For Each subItem As KeyValuePair(Of Guid, Boolean) In item.Value
                    If subItem.Key = stream.GUID Then
                        Return True
                    End If
                Next
                Exit For
            Next

            Return False
        End Function

#End Region

    End Class

End Namespace
