' Lays out a heat-exchange diagram as a layered digraph: stream connectors are vertices, stream
' links chain them into streams, and exchanger links join the label nodes of two stream links.
' Layer assignment and layout are left to the GoXam base class. The private helpers scan the
' model's LinksSource to walk a stream's chain forward (FindNextLink) and back to its head
' (FindPreviousLink, FindFirstLink), and map connector keys to vertices in Network.Vertexes.
' VerifierExchanger and SwaperDirectionCold then rewrite vertex Layer values: the first aligns the
' two streams meeting at each exchanger, the second mirrors cold streams. LongueurStreamLink and
' VerifierConnector derive a link length from _LinkWidth.
#Region " imports "

Imports GalviNor.Integration.Framework.HeatExchange.PinchII
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports Northwoods.GoXam
Imports Northwoods.GoXam.Layout

#End Region

Namespace HeatExchange.PinchII.GoXam

    ''' <summary>
    ''' Extends GoXam's layered-digraph layout; the overrides defer to the base, and the private
    ''' helpers change LayeredDigraphVertex.Layer values directly.
    ''' </summary>
    Public Class CustomTreeLayout
        Inherits LayeredDigraphLayout

        ''' <summary>
        ''' Gate for VerifierExchanger: the exchanger pass runs only while this is True, and that
        ''' method sets it back to False on every call.
        ''' </summary>
        Private _ExchangerAdded As Boolean = False
        ''' <summary>
        ''' Base length returned by LongueurStreamLink and VerifierConnector, and the value scaled
        ''' by an X-coordinate ratio in VerifierConnector.
        ''' </summary>
        Private _LinkWidth As Decimal = 40

        ''' <summary>
        ''' Defers entirely to the base layering; the Layer values it assigns are the ones the
        ''' private helpers read and shift.
        ''' </summary>
        Protected Overrides Sub AssignLayers()
            MyBase.AssignLayers()
        End Sub

        ''' <summary>
        ''' Passes the same node and link sets to the base layout unchanged.
        ''' </summary>
        Public Overrides Sub DoLayout(ByVal nodes As System.Collections.Generic.IEnumerable(Of Northwoods.GoXam.Node), _
                                      ByVal links As System.Collections.Generic.IEnumerable(Of Northwoods.GoXam.Link))

            MyBase.DoLayout(nodes, links)
        End Sub

        ''' <summary>
        ''' For each exchanger, puts the two stream links that meet at it into the same pair of
        ''' layers, then shifts the rest of the adjusted stream so its earlier vertices stay clear
        ''' of the moved pair.
        ''' </summary>
        Private Sub VerifierExchanger()

            ' Four slots, indexes 0 to 3, filled from the helper on each pass of the loop.
            Dim vertexArray(3) As LayeredDigraphVertex

            Dim tempModel As CustomModel = TryCast(Diagram.Model, CustomModel)

            If _ExchangerAdded = True Then

                ' Each exchanger link yields both of its ends, so only the From end of each pair
                ' is taken and every exchanger is handled once.
                Dim tempExchangerGuids As List(Of Guid) = FindAllExchangerConnectorsGuids()
                For i As Integer = 0 To tempExchangerGuids.Count - 1 Step 2
                    Dim tempGuid As Guid = tempExchangerGuids(i)

                    ' The vertices come from the stream link labelled by this exchanger connector
                    ' and from the stream link labelled by the connector at the exchanger link's
                    ' other end.
                    vertexArray = FindAllVertexesAttachedToExchangerConnector(tempGuid)

                    ' Index 0/1 are the From/To vertices of the stream on this connector, and 2/3
                    ' are those of the stream at the exchanger's other end. The stream whose From
                    ' sits in the lower layer is raised to match the other one. Its earlier
                    ' vertices are then pushed down, and its first vertex, unless it is the raised
                    ' one, goes past the deepest layer.
                    If vertexArray(0).Layer > vertexArray(2).Layer Then 'hot stream

                        ' Example: layers 0=5, 1=6, 2=3, 3=4 give 2=5 and 3=6, so both stream
                        ' links now share layers 5 and 6.
                        vertexArray(2).Layer = vertexArray(0).Layer
                        vertexArray(3).Layer = vertexArray(1).Layer

                        ' Adds 2 to the layers of the vertices ahead of the moved From vertex in
                        ' its chain; the moved vertex itself is not shifted.
                        MoveVertexBefore(vertexArray(2))

                        Dim tempFirstHot As LayeredDigraphVertex = FindFirstVertex(vertexArray(2), vertexArray(3))
                        ' The maximum is read after MoveVertexBefore has shifted the chain, so the
                        ' +1 is taken over the already-raised layers.
                        If tempFirstHot IsNot vertexArray(2) Then tempFirstHot.Layer = FindMaxNumberOfLayers() + 1


                    Else  'cold stream

                        ' Equal layers also land in this branch: the copy changes nothing, but
                        ' MoveVertexBefore and the first-vertex move still run on this stream.
                        vertexArray(0).Layer = vertexArray(2).Layer
                        vertexArray(1).Layer = vertexArray(3).Layer

                        MoveVertexBefore(vertexArray(0))

                        Dim tempFirstCold As LayeredDigraphVertex = FindFirstVertex(vertexArray(0), vertexArray(1))
                        If tempFirstCold IsNot vertexArray(0) Then tempFirstCold.Layer = FindMaxNumberOfLayers() + 1


                    End If
                Next
            End If

            ' Reset runs whether or not the pass ran.
            _ExchangerAdded = False

        End Sub

        ''' <summary>
        ''' For each stream group whose chain belongs to a cold group, collects the chain's vertices
        ''' in order, mirrors their layers end to end, swaps From and To on every link of the chain,
        ''' and finally calls UpdateLayout.
        ''' </summary>
        Private Overloads Sub SwaperDirectionCold()

            Dim tempStreamLink As StreamLink = Nothing
            Dim tempListVertex As New List(Of LayeredDigraphVertex)
            Dim tempVertexArray() As LayeredDigraphVertex
            Dim tempVertexLayer As Integer = 0
            Dim switcher As Guid = Nothing
            Dim tempListStreamLink As New List(Of StreamLink)

            Dim tempStreamLinkArray() As StreamLink


            'permuter les layer pour que ce soit inverse
            For Each tempGuid As Guid In GetAllStreamsGroups()

                ' Any connector of the group yields any link touching it, and FindFirstLink
                ' rewinds from there to the head of the chain, so the walk below covers the whole
                ' stream.
                tempStreamLink = FindFirstLink(FindAnyStreamLinkFromConnector(FindConnectorFromStreamGroup(tempGuid)))

                If VerifierSiColdStream(tempStreamLink) = True Then

                    ' The head link adds both of its ends and each later link only its To, so the
                    ' list holds the chain's vertices in order without repeats; links A→B, B→C
                    ' give A, B, C.
                    tempListVertex.Add(FindVertexWithConnectorGuid(tempStreamLink.From))
                    tempListVertex.Add(FindVertexWithConnectorGuid(tempStreamLink.To))
                    tempListStreamLink.Add(tempStreamLink)

                    'get all vertexes corresponding to the stream group
                    Do Until tempStreamLink Is Nothing
                        tempStreamLink = FindNextLink(tempStreamLink)
                        If tempStreamLink Is Nothing Then Exit Do
                        tempListVertex.Add(FindVertexWithConnectorGuid(tempStreamLink.To))
                        tempListStreamLink.Add(tempStreamLink)

                    Loop
                    'permuter les layer pour que ce soit inverse
                    tempVertexArray = tempListVertex.ToArray

                    'inverser le layer
                    For i As Integer = 0 To tempListVertex.Count - 1


                        ' Stops once the indexes cross. With 4 vertices: i=0 swaps 0 and 3, i=1
                        ' swaps 1 and 2, i=2 exits. With 5, i=2 swaps the middle vertex with
                        ' itself and i=3 exits.
                        If i > (tempListVertex.Count - 1 - i) Then Exit For

                        tempVertexLayer = tempVertexArray(i).Layer

                        tempVertexArray(i).Layer = tempVertexArray(tempListVertex.Count - 1 - i).Layer

                        tempVertexArray(tempListVertex.Count - 1 - i).Layer = tempVertexLayer

                    Next

                    tempVertexArray = Nothing

                    ' The lists are declared outside the group loop, so they are emptied here
                    ' before the next cold group is gathered.
                    tempListVertex.Clear()

                    'inverser les fleches
                    tempStreamLinkArray = tempListStreamLink.ToArray

                    ' Swaps the ends on the StreamLink objects taken from LinksSource, reversing
                    ' the direction of every link in the chain.
                    For i As Integer = 0 To tempListStreamLink.Count - 1
                        switcher = tempStreamLinkArray(i).From
                        tempStreamLinkArray(i).From = tempStreamLinkArray(i).To
                        tempStreamLinkArray(i).To = switcher

                    Next
                    tempStreamLinkArray = Nothing
                    tempListStreamLink.Clear()

                End If


            Next
            ' Runs once, after every cold group has been processed.
            UpdateLayout()

        End Sub

        ''' <summary>
        ''' Finds the StreamGroupNode in NodesSource whose StreamGroup GUID equals the link's
        ''' Stream.StreamGroupId and returns True only if that group is Cold; with no matching group
        ''' it returns False.
        ''' </summary>
        Private Function VerifierSiColdStream(ByVal pLink As StreamLink) As Boolean
            Dim tempModel As CustomModel = TryCast(Diagram.Model, CustomModel)
            Dim result As Boolean = False
            Dim tempStreamGroupNode As StreamGroupNode(Of Model.StreamGroup) = Nothing

            For Each tempNode As Node In tempModel.NodesSource

                tempStreamGroupNode = TryCast(tempNode, StreamGroupNode(Of Model.StreamGroup))
                If tempStreamGroupNode IsNot Nothing Then
                    If TryCast(tempStreamGroupNode.Data, Model.StreamGroup).GUID = TryCast(pLink.Data, Model.Stream).StreamGroupId Then
                        result = TryCast(tempStreamGroupNode.Data, Model.StreamGroup).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold
                        Exit For
                    End If
                End If
            Next

            Return result
        End Function


        ''' <summary>
        ''' Finds the first stream link starting at the vertex, rewinds to the chain head, and walks
        ''' forward adding 2 to both ends of each link until a link starts at the vertex. For chain
        ''' A→B→C→V this gives A +2, B +4, C +4, because an inner vertex is raised once as a To and
        ''' once as a From; V is unchanged.
        ''' </summary>
        Private Sub MoveVertexBefore(ByVal vertex As Northwoods.GoXam.Layout.LayeredDigraphVertex)

            Dim tempModel As CustomModel = TryCast(Diagram.Model, CustomModel)

            Dim tempStreamLink As StreamLink = Nothing
            Dim tempLink As StreamLink = Nothing


            For Each pLink As Link In tempModel.LinksSource


                tempStreamLink = TryCast(pLink, StreamLink)


                If tempStreamLink IsNot Nothing Then
                    If tempStreamLink.From = TryCast(vertex.Node.Data, StreamNode).Key Then

                        tempLink = FindFirstLink(tempStreamLink)
                        Exit For

                    End If
                End If
            Next

            ' Also ends when the chain runs out before reaching the vertex.
            Do While tempLink.From <> TryCast(vertex.Node.Data, StreamNode).Key
                If tempLink.From <> TryCast(vertex.Node.Data, StreamNode).Key Then
                    FindVertexWithConnectorGuid(tempLink.From).Layer += 2
                End If

                If tempLink.To <> TryCast(vertex.Node.Data, StreamNode).Key Then
                    FindVertexWithConnectorGuid(tempLink.To).Layer += 2
                End If


                tempLink = FindNextLink(tempLink)
                If tempLink Is Nothing Then Exit Do

            Loop
        End Sub

        ''' <summary>
        ''' Returns the first stream link whose From equals the given link's To, or Nothing at the
        ''' end of the chain; each call scans all of LinksSource.
        ''' </summary>
        Private Function FindNextLink(ByVal pLink As Link) As Link
            Dim tempModel As CustomModel = TryCast(MyBase.Diagram.Model, CustomModel)
            Dim tempStreamLink As StreamLink = Nothing

            For Each tempLink As Link In tempModel.LinksSource

                tempStreamLink = TryCast(tempLink, StreamLink)
                If tempStreamLink IsNot Nothing Then
                    If tempStreamLink.From = pLink.To Then
                        Return tempStreamLink
                    End If
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Looks for a stream link joining the two vertices in either direction, rewinds to the
        ''' first link of its chain, and returns the vertex whose key is that link's From; Nothing
        ''' if no joining link or matching vertex is found.
        ''' </summary>
        Private Function FindFirstVertex(ByVal Vertex1 As LayeredDigraphVertex, ByVal Vertex2 As LayeredDigraphVertex) As LayeredDigraphVertex
            Dim tempStreamNode1 As StreamNode = Nothing
            Dim tempStreamNode2 As StreamNode = Nothing
            Dim tempStreamLink As StreamLink = Nothing
            Dim tempModel As CustomModel = TryCast(MyBase.Diagram.Model, CustomModel)
            Dim tempStreamLink1 As StreamLink = Nothing
            Dim firstLink As StreamLink = Nothing
            Dim tempStreamNode4 As StreamNode = Nothing

            ' Implicit conversion: both vertices' node data must be StreamNode instances.
            tempStreamNode1 = Vertex1.Node.Data
            tempStreamNode2 = Vertex2.Node.Data

            For Each tempLink As Link In tempModel.LinksSource

                tempStreamLink = TryCast(tempLink, StreamLink)

                If tempStreamLink IsNot Nothing Then
                    If (tempStreamLink.From = tempStreamNode1.Key Or tempStreamLink.From = tempStreamNode2.Key) And (tempStreamLink.To = tempStreamNode1.Key Or tempStreamLink.To = tempStreamNode2.Key) Then

                        firstLink = FindFirstLink(tempStreamLink)

                        If firstLink IsNot Nothing Then

                            For Each tempVertex As LayeredDigraphVertex In MyBase.Network.Vertexes
                                tempStreamNode4 = TryCast(tempVertex.Node.Data, StreamNode)
                                If tempStreamNode4 IsNot Nothing Then
                                    If tempStreamNode4.Key = firstLink.From Then Return tempVertex
                                End If

                            Next


                        End If
                    End If
                End If


            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Walks backward one link per recursion until no link ends at the current From. From B→C
        ''' in chain A→B→C: the link before B is A→B, none comes before A, so A→B is returned.
        ''' </summary>
        Private Function FindFirstLink(ByVal streamLink As Link) As Link

            Dim tempLink As Link = Nothing

            tempLink = FindPreviousLink(streamLink.From)

            If tempLink Is Nothing Then
                Return streamLink
            Else
                Return FindFirstLink(tempLink)
            End If
        End Function

        ''' <summary>
        ''' Returns the first stream link with the connector at either end, or Nothing.
        ''' </summary>
        Private Function FindAnyStreamLinkFromConnector(ByVal connector As Connector) As StreamLink

            Dim tempModel As CustomModel = TryCast(Diagram.Model, CustomModel)
            Dim tempStreamLink As StreamLink = Nothing

            For Each tempLink As Link In tempModel.LinksSource

                tempStreamLink = TryCast(tempLink, StreamLink)
                If tempStreamLink IsNot Nothing Then
                    If tempStreamLink.From = connector.GUID Or tempStreamLink.To = connector.GUID Then
                        Return tempStreamLink
                    End If
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Returns the connector of the first vertex, in Network.Vertexes order, whose
        ''' StreamConnector belongs to the group; Nothing if none does.
        ''' </summary>
        Private Function FindConnectorFromStreamGroup(ByVal streamGroupGuid As Guid) As Model.Connector

            Dim tempStreamNode As StreamNode = Nothing
            Dim tempStreamConnector As StreamConnector = Nothing

            For Each vertex As LayeredDigraphVertex In MyBase.Network.Vertexes

                tempStreamNode = TryCast(vertex.Node.Data, StreamNode)
                If tempStreamNode IsNot Nothing Then
                    tempStreamConnector = TryCast(tempStreamNode.Data, StreamConnector)

                    If tempStreamConnector IsNot Nothing Then
                        If tempStreamConnector.StreamGroupId = streamGroupGuid Then
                            Return tempStreamConnector
                        End If
                    End If
                End If
            Next
            Return Nothing

        End Function

        ''' <summary>
        ''' Takes the first link of any type touching the connector, rewinds to its chain head, and
        ''' returns the node keyed by that head's From; Nothing when the model is not a CustomModel
        ''' or no link touches the connector.
        ''' </summary>
        Private Function FindFirstNodeFromConnector(ByVal connector As StreamConnector) As Node
            Dim tempModel As CustomModel = TryCast(Diagram.Model, CustomModel)

            If tempModel IsNot Nothing Then
                'get first link
                For Each tempLink As Link In tempModel.LinksSource
                    If tempLink.From = connector.GUID Or tempLink.To = connector.GUID Then
                        Return tempModel.FindNodeByKey(FindFirstLink(tempLink).From)
                    End If
                Next
            End If

            Return Nothing
        End Function

        ''' <summary>
        ''' Matches link ends against the GUID of the node's StreamConnector data rather than the
        ''' key passed in, and accepts links of any type, not only stream links.
        ''' </summary>
        Private Function FindPreviousLink(ByVal nodeGuid As Guid) As Link

            Dim tempModel As CustomModel = TryCast(Diagram.Model, CustomModel)
            Dim tempConnector As StreamConnector = TryCast(tempModel.FindNodeByKey(nodeGuid).Data, StreamConnector)

            For Each tempLink As Link In tempModel.LinksSource

                If tempLink.To = tempConnector.GUID Then Return tempLink

            Next

            Return Nothing

        End Function

        ''' <summary>
        ''' Highest Layer over all vertices with 0 as the floor, so an empty network gives 0 and
        ''' callers placing a vertex at max + 1 get layer 1.
        ''' </summary>
        Private Function FindMaxNumberOfLayers()
            Dim tempMax As Integer = 0
            Dim tempLayer As Integer = 0

            For Each tempVertex As LayeredDigraphVertex In MyBase.Network.Vertexes
                tempLayer = tempVertex.Layer
                If tempLayer > tempMax Then tempMax = tempLayer
            Next
            Return tempMax
        End Function

        ''' <summary>
        ''' Counts the vertices whose StreamConnector belongs to the group; each such vertex adds
        ''' one whatever its Layer value.
        ''' </summary>
        Private Function FindNumberOfLayers(ByVal streamgroupId As Guid) As Integer
            Dim tempStreamConnector As StreamConnector = Nothing
            Dim tempStreamNode As StreamNode = Nothing
            Dim tempNbLayers As Integer = 0

            For Each tempVertex As LayeredDigraphVertex In MyBase.Network.Vertexes

                tempStreamNode = TryCast(tempVertex.Node.Data, StreamNode)
                If tempStreamNode IsNot Nothing Then
                    tempStreamConnector = TryCast(tempStreamNode.Data, StreamConnector)
                    If tempStreamConnector IsNot Nothing Then
                        If tempStreamConnector.StreamGroupId = streamgroupId Then
                            tempNbLayers += 1
                        End If

                    End If
                End If
            Next
            Return tempNbLayers

        End Function

        Private Function GetAllStreamsGroups() As List(Of System.Guid)

            ' The outer loop returns on its first pass, so the list is built once from all
            ' vertices. With no vertices the function returns an empty list. Each group GUID appears
            ' once, in the order its first vertex is met.
            For Each tempVertex As LayeredDigraphVertex In MyBase.Network.Vertexes

                Dim tempGuid As New Guid
                Dim tempStreamNode As StreamNode = Nothing

                Dim tempListReturn As New List(Of Guid)
                For Each vertex As LayeredDigraphVertex In MyBase.Network.Vertexes

                    tempStreamNode = TryCast(vertex.Node.Data, StreamNode)

                    If tempStreamNode IsNot Nothing Then

                        ' CType conversions require each StreamNode's Data to be a
                        ' StreamConnector; any other type raises InvalidCastException here instead
                        ' of being skipped.
                        tempGuid = CType(CType(vertex.Node.Data, StreamNode).Data, StreamConnector).StreamGroupId

                        If Not tempListReturn.Contains(tempGuid) Then tempListReturn.Add(tempGuid)

                    End If
                Next
                Return tempListReturn
            Next
            Return New List(Of Guid)


        End Function

        ''' <summary>
        ''' Returns, in order, the From and To vertices of the stream link labelled by the given
        ''' connector, then those of the stream link labelled by the exchanger link's opposite end.
        ''' </summary>
        Private Function FindAllVertexesAttachedToExchangerConnector(ByVal exchangerConnectorId As System.Guid) As LayeredDigraphVertex()
            Dim tempModel As CustomModel = TryCast(Diagram.Model, CustomModel)
            Dim tempLink As Link = Nothing
            Dim tempLink2 As Link = Nothing
            Dim tempStreamLink As StreamLink = Nothing
            Dim tempExchangerLink As ExchangerLink = Nothing

            Dim tempArray(3) As LayeredDigraphVertex

            For Each pLink As Link In tempModel.LinksSource
                tempStreamLink = TryCast(pLink, StreamLink)

                If tempStreamLink IsNot Nothing Then
                    If tempStreamLink.LabelNode = exchangerConnectorId Then
                        tempLink = tempStreamLink

                        Exit For
                    End If

                End If
            Next

            For Each nLink As Link In tempModel.LinksSource
                tempExchangerLink = TryCast(nLink, ExchangerLink)

                If tempExchangerLink IsNot Nothing Then
                    ' The loop does not exit on a match, so when several exchanger links touch
                    ' this label, the last one found decides tempLink2.
                    If tempExchangerLink.From = tempLink.LabelNode Then
                        tempLink2 = FindStreamLinkInLinksSourceWithLabelNode(tempExchangerLink.To)
                    ElseIf tempExchangerLink.To = tempLink.LabelNode Then
                        tempLink2 = FindStreamLinkInLinksSourceWithLabelNode(tempExchangerLink.From)

                    End If
                End If
            Next

            tempArray(0) = FindVertexWithConnectorGuid(tempLink.From)
            tempArray(1) = FindVertexWithConnectorGuid(tempLink.To)
            tempArray(2) = FindVertexWithConnectorGuid(tempLink2.From)
            tempArray(3) = FindVertexWithConnectorGuid(tempLink2.To)


            Return tempArray

        End Function

        ''' <summary>
        ''' Matches on StreamNode.Key; returns the first such vertex or Nothing.
        ''' </summary>
        Private Function FindVertexWithConnectorGuid(ByVal pGuid As Guid) As LayeredDigraphVertex

            Dim tempStreamnode As StreamNode = Nothing

            For Each vertex As LayeredDigraphVertex In MyBase.Network.Vertexes

                tempStreamnode = TryCast(vertex.Node.Data, StreamNode)
                If tempStreamnode IsNot Nothing Then
                    If tempStreamnode.Key = pGuid Then
                        Return vertex
                    End If
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Returns the first stream link whose LabelNode equals the GUID, or Nothing.
        ''' </summary>
        Private Function FindStreamLinkInLinksSourceWithLabelNode(ByVal pGuid As System.Guid) As Link
            Dim tempModel As CustomModel = TryCast(Diagram.Model, CustomModel)
            Dim tempStreamLink As StreamLink = Nothing

            For Each tempLink As Link In tempModel.LinksSource
                tempStreamLink = TryCast(tempLink, StreamLink)
                If tempStreamLink IsNot Nothing Then
                    If tempStreamLink.LabelNode = pGuid Then
                        Return tempStreamLink
                    End If
                End If
            Next

            Return Nothing
        End Function

        ''' <summary>
        ''' From and To of each exchanger link are appended together, so even indexes hold From ends
        ''' and the next index holds the matching To; the Step 2 loop in VerifierExchanger depends
        ''' on this pairing.
        ''' </summary>
        Private Function FindAllExchangerConnectorsGuids() As List(Of Guid)

            Dim tempListGuid As New List(Of System.Guid)

            Dim tempModel As CustomModel = TryCast(Diagram.Model, CustomModel)
            Dim tempExchangerLink As ExchangerLink = Nothing

            For Each tempLink As Link In tempModel.LinksSource
                tempExchangerLink = TryCast(tempLink, ExchangerLink)

                If tempExchangerLink IsNot Nothing Then
                    tempListGuid.Add(tempExchangerLink.From)
                    tempListGuid.Add(tempExchangerLink.To)
                End If
            Next
            Return tempListGuid

        End Function

        ''' <summary>
        ''' Chooses the stream link at one side of the vertex: with topLeft, the link leaving v for
        ''' a cold group or entering v for a hot group; without it, the reverse. The first match
        ''' gets its length from VerifierConnector; undefined groups never match, giving _LinkWidth.
        ''' </summary>
        Private Overloads Function LongueurStreamLink(ByVal v As Northwoods.GoXam.Layout.LayeredDigraphVertex, ByVal topLeft As Boolean) As Double

            Dim tempModel As CustomModel = Diagram.Model
            Dim tempStreamNode As StreamNode = Nothing
            Dim tempExchangerConnector As ExchangerConnector = Nothing
            Dim tempStreamGroup As Model.StreamGroup = Nothing


            For Each tempLink As Link In tempModel.LinksSource
                If TypeOf (tempLink.Data) Is Model.Stream Then
                    ' Requires the node keyed by the stream's group id to carry StreamGroup data.
                    tempStreamGroup = CType(tempModel.FindNodeByKey(TryCast(tempLink.Data, Model.Stream).StreamGroupId).Data, Model.StreamGroup)
                    If topLeft = True Then
                        If tempStreamGroup.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold Then
                            If tempLink.From = v.Node.Data.key Then
                                Return VerifierConnector(tempModel, tempLink, tempExchangerConnector, TryCast(v.Node.Data, StreamNode))
                            End If
                        ElseIf tempStreamGroup.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then
                            If tempLink.To = v.Node.Data.key Then
                                Return VerifierConnector(tempModel, tempLink, tempExchangerConnector, TryCast(v.Node.Data, StreamNode))
                            End If
                        End If
                    Else
                        If tempStreamGroup.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold Then
                            If tempLink.To = v.Node.Data.key Then
                                Return VerifierConnector(tempModel, tempLink, tempExchangerConnector, TryCast(v.Node.Data, StreamNode))
                            End If
                        ElseIf tempStreamGroup.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then
                            If tempLink.From = v.Node.Data.key Then
                                Return VerifierConnector(tempModel, tempLink, tempExchangerConnector, TryCast(v.Node.Data, StreamNode))
                            End If
                        End If
                    End If
                End If

            Next

            Return _LinkWidth
        End Function


        ''' <summary>
        ''' Only a link labelled by an ExchangerNode can get a length other than _LinkWidth. The
        ''' first exchanger link touching that exchanger's connector decides: if it starts there,
        ''' the stream link labelled by its To end is checked, and when that link's To node lies
        ''' right of the given stream node the width is scaled by their X ratio.
        ''' </summary>
        Private Function VerifierConnector(ByVal tempModel As CustomModel, ByVal i As Link, ByVal tempExchangerConnector As ExchangerConnector, ByVal tempStreamConnector As StreamNode) As Double
            'Si c'est un échangeur
            If TypeOf (tempModel.FindNodeByKey(i.LabelNode)) Is ExchangerNode Then
                tempExchangerConnector = CType(TryCast(tempModel.FindNodeByKey(i.LabelNode), ExchangerNode).Data, ExchangerConnector)

                'si le link courant part del'échangeur vers le courant

                For Each pLink As Link In tempModel.LinksSource
                    If TypeOf (pLink) Is ExchangerLink Then

                        If pLink.From = tempExchangerConnector.GUID Then

                            'gauche à droite
                            For Each nLink As Link In tempModel.LinksSource
                                If nLink.LabelNode = pLink.To Then
                                    If TryCast(tempModel.FindNodeByKey(nLink.To), StreamNode).Location.X > tempStreamConnector.Location.X Then
                                        Try
                                            ' Example: X values 300 and 150 give coefficient 2 and
                                            ' a length of 80. A stream node at X 0 makes the
                                            ' Double division Infinity, CDec then throws
                                            ' OverflowException, and the catch returns 40.
                                            Dim _coefficient As Decimal = CDec(TryCast(tempModel.FindNodeByKey(nLink.To), StreamNode).Location.X / tempStreamConnector.Location.X)

                                            Return _LinkWidth * _coefficient
                                        Catch ex As Exception
                                            Return _LinkWidth

                                        End Try
                                    End If

                                End If
                            Next

                            ' No labelled link lay to the right, so the base width is returned;
                            ' this exchanger link ends the search either way.
                            Return _LinkWidth


                            'S'il va de droite à gauche 
                        ElseIf pLink.To = tempExchangerConnector.GUID Then

                            Return _LinkWidth

                        End If
                    End If
                Next

            End If
            ' Reached when the label is not an exchanger or no exchanger link starts or ends at
            ' its connector.
            Return _LinkWidth

        End Function

    End Class

End Namespace
