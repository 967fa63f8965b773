' Holds the heat-exchange diagram as a GoXam graph-links model keyed by Guid, with Node and Link
' data kept in observable collections that the constructor creates. Callers push data in through
' AddOrUpdateNode and AddOrUpdateLink, which either copy onto the item already holding that key or
' add a new one, and raise ProcessExchangerAdded for exchanger items. When the diagram draws a
' link, the InsertLink override builds a StreamLink or ExchangerLink between matching connector
' nodes and appends it straight to LinksSource. The Find helpers scan LinksSource linearly to walk
' streams forwards and backwards, and the branch and bypass tests classify nodes and streams by
' the Stream data's TrunkBranchOrBypass value.
Imports System.Collections.ObjectModel
Imports Northwoods.GoXam.Model
Imports GalviNor.Integration.Framework.HeatExchange.PinchII
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.GoXam
    Public Class CustomModel
        Inherits GraphLinksModel(Of Node, Guid, String, Link)
        Implements ICloneable
        Implements IDisposable


        ''' <summary>
        ''' Raised by AddOrUpdateLink and AddOrUpdateNode whenever the item passed in is an
        ''' exchanger, on both the update and the add path; Dispose detaches all handlers.
        ''' </summary>
        Public Event ProcessExchangerAdded()

        Public Property IsUpdatedFromDiagram As Boolean = True
        Public Sub New()
            'set defaults
            MyBase.Modifiable = True
            MyBase.ValidUnconnectedLinks = Northwoods.GoXam.Model.ValidUnconnectedLinks.Allowed

            ' These path strings name the Node and Link properties the base model reads for keys,
            ' grouping and endpoints, so renaming those properties requires changing the strings
            ' here.
            MyBase.NodeKeyPath = "Key"
            MyBase.NodeIsGroupPath = "IsSubGraph"
            MyBase.GroupNodePath = "SubGraphKey"
            MyBase.LinkFromPath = "From"
            MyBase.LinkToPath = "To"
            ' InsertExchanger and InsertStream cast LinksSource to ObservableCollection(Of Link)
            ' and skip the add if the cast fails, so the collection types chosen here matter.
            MyBase.NodesSource = New ObservableCollection(Of Node)()
            MyBase.LinksSource = New ObservableCollection(Of Link)()
            MyBase.ValidUnconnectedLinks = Northwoods.GoXam.Model.ValidUnconnectedLinks.Allowed
        End Sub


        Public Sub AddOrUpdateLink(link As Link)
            If link Is Nothing Then Return
            ' The lookup uses the GUID on the link's data, while FindLinkByKey compares each
            ' stored link's Key; an existing match receives the incoming link's properties and
            ' keeps its identity in the collection.
            Dim l = FindLinkByKey(link.Data.GUID)
            If l IsNot Nothing Then
                l.CopyObjectProperties(link)
            Else
                MyBase.AddLink(link)

            End If
            If TypeOf link Is ExchangerLink Then
                RaiseEvent ProcessExchangerAdded()
            End If
        End Sub

        Public Sub AddOrUpdateNode(node As Node)
            If node Is Nothing Then Return
            ' A node already holding this key is updated in place rather than added a second time,
            ' so calling this repeatedly with the same key never duplicates nodes.
            Dim nd = MyBase.FindNodeByKey(node.Key)
            If nd IsNot Nothing Then
                nd.CopyObjectProperties(node)
            Else
                MyBase.AddNode(node)
            End If
            If TypeOf node Is ExchangerNode Then
                RaiseEvent ProcessExchangerAdded()
            End If
        End Sub
        Public Overloads Function Clone() As Object Implements ICloneable.Clone
            ' Copies the model's settings into a new CustomModel, then adds a clone of every link
            ' before any node is cloned, so the new model shares no Link or Node instances with
            ' this one.
            Dim newmodel As CustomModel = TryCast(MyBase.CreateInitializedCopy(Nothing), CustomModel)
            newmodel.LinkCategoryPath = MyBase.LinkCategoryPath
            For Each ld As Link In MyBase.LinksSource
                newmodel.AddLink(ld.Clone())
            Next
            For Each nd As Node In MyBase.NodesSource
                newmodel.AddNode(nd.Clone())
            Next
            Return newmodel
        End Function

        ''' <summary>
        ''' Tells the base model that a link's source node key is simply its From value;
        ''' FindToNodeKeyForLink does the same for To.
        ''' </summary>
        Protected Overrides Function FindFromNodeKeyForLink(linkdata As Link) As Guid
            Return linkdata.From
        End Function


        ''' <summary>
        ''' Find link by specified key. Return first link if any or nothing if none found
        ''' </summary>
        ''' <param name="key">Link key</param>
        ''' <returns>Link instance or nothing if not found</returns>
        ''' <remarks></remarks>
        Public Overridable Function FindLinkByKey(key As Guid) As Link
            ' Linear scan that returns the first link whose Key matches, so with duplicate keys
            ' only the earliest one in LinksSource is found.
            For Each l As Link In MyBase.LinksSource
                If l.Key = key Then
                    Return l
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Find links connected to the To point of the link
        ''' </summary>
        ''' <param name="link"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function FindNextLinks(link As Link) As IEnumerable(Of Link)
            Dim lst As New List(Of Link)
            For Each l As Link In MyBase.LinksSource
                ' A link matches if its From or its To equals this link's To, so links meeting
                ' head-to-head are included; the passed link also matches itself because its To
                ' equals its own To.
                If link.To = l.From Or link.To = l.To Then
                    lst.Add(l)
                End If
            Next
            Return lst
        End Function

        ''' <summary>
        ''' Find stream links connected to the To point of the streamLink
        ''' </summary>
        ''' <param name="streamLink"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function FindNextStreamLinks(streamLink As StreamLink) As IEnumerable(Of StreamLink)
            Dim lst As New List(Of StreamLink)
            For Each l As Link In MyBase.LinksSource
                ' Only StreamLinks are considered, and the link passed in is skipped by key so it
                ' never appears in its own result.
                If Not TypeOf l Is StreamLink Then Continue For
                If l.Key = streamLink.Key Then Continue For
                If streamLink.To = l.From Or streamLink.To = l.To Then
                    lst.Add(TryCast(l, StreamLink))
                End If
            Next
            Return lst
        End Function


        ''' <summary>
        ''' Find links connected to the From point of the link
        ''' </summary>
        ''' <param name="link"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function FindPreviousLinks(link As Link) As IEnumerable(Of Link)
            Dim lst As New List(Of Link)
            For Each l As Link In MyBase.LinksSource
                ' Mirror of FindNextLinks on the From end; the passed link is included in the
                ' result because its From equals its own From.
                If link.From = l.To Or link.From = l.From Then
                    lst.Add(l)
                End If
            Next
            Return lst
        End Function

        ''' <summary>
        ''' Find links connected to the From point of the streamLink
        ''' </summary>
        ''' <param name="streamLink"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function FindPreviousStreamLinks(streamLink As Link) As IEnumerable(Of StreamLink)
            Dim lst As New List(Of StreamLink)
            For Each l As Link In MyBase.LinksSource
                If Not TypeOf l Is StreamLink Then Continue For
                ' As in FindNextStreamLinks, the link itself is excluded by key; the parameter is
                ' typed Link, so any link can be used as the starting point.
                If l.Key = streamLink.Key Then Continue For
                If streamLink.From = l.To Or streamLink.From = l.From Then
                    lst.Add(TryCast(l, StreamLink))
                End If
            Next
            Return lst
        End Function

        ''' <summary>
        ''' Find streams starting from a specified node
        ''' </summary>
        ''' <param name="fromNodeId"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function FindStreamLinksByFromNode(fromNodeId As Guid) As IEnumerable(Of StreamLink)
            Dim lst As New List(Of StreamLink)
            For Each l As Link In MyBase.LinksSource
                ' Only StreamLinks whose From equals the given node key are collected; an unknown
                ' key yields an empty list rather than Nothing.
                Dim st As StreamLink = TryCast(l, StreamLink)
                If st Is Nothing Then Continue For
                If st.From = fromNodeId Then
                    lst.Add(st)
                End If
            Next
            Return lst
        End Function

        ''' <summary>
        ''' Find streams ending at a specified node
        ''' </summary>
        ''' <param name="toNodeId"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function FindStreamLinksByToNode(toNodeId As Guid) As IEnumerable(Of StreamLink)
            Dim lst As New List(Of StreamLink)
            For Each l As Link In MyBase.LinksSource
                Dim st As StreamLink = TryCast(l, StreamLink)
                If st Is Nothing Then Continue For
                If st.To = toNodeId Then
                    lst.Add(st)
                End If
            Next
            Return lst
        End Function
        Public Function FindExchangerLinkByExchangerConnectorId(exchangerConnId As Guid) As ExchangerLink
            For Each l As Link In MyBase.LinksSource
                Dim ex As ExchangerLink = TryCast(l, ExchangerLink)
                If ex Is Nothing Then Continue For
                ' Returns the first exchanger link attached to the connector at either end, or
                ' Nothing when no exchanger link uses it.
                If ex.From = exchangerConnId Or ex.To = exchangerConnId Then
                    Return ex
                End If
            Next
            Return Nothing
        End Function

        Protected Overrides Function FindToNodeKeyForLink(linkdata As Link) As Guid
            Return linkdata.To
        End Function

        ''' <summary>
        ''' Get group key of the node by node key
        ''' </summary>
        ''' <param name="nodeKey">Node id</param>
        ''' <returns>Group key if any, Guid.Empty otherwise</returns>
        ''' <remarks></remarks>
        Public Function GetNodeGroupKey(nodeKey As Guid) As Guid
            ' Returns Guid.Empty both when the node key is unknown and when the node has no
            ' containing group, so callers cannot tell those two cases apart.
            Dim nd As Node = MyBase.FindNodeByKey(nodeKey)
            If nd Is Nothing Then Return Guid.Empty
            Dim gr As Node = MyBase.GetGroupForNode(nd)
            If gr Is Nothing Then Return Guid.Empty
            Return gr.Key
        End Function

        Private Function InsertExchanger(fromConnector As ExchangerConnector, toConnector As ExchangerConnector) As Link
            'create link data
            Dim linkdata As Link = New ExchangerLink(New Exchanger())
            If fromConnector IsNot Nothing Then
                ' A connector that is Nothing leaves that end of the new link unset, which the
                ' constructor allows by permitting unconnected links.
                linkdata.Data.From = fromConnector.GUID
            End If
            If toConnector IsNot Nothing Then
                linkdata.Data.To = toConnector.GUID
            End If

            'add link data to model
            Dim links As ObservableCollection(Of Link) = TryCast(MyBase.LinksSource, ObservableCollection(Of Link))
            If links IsNot Nothing Then
                links.Add(linkdata)
            End If
            Return linkdata
        End Function

        ''' <summary>
        ''' Called when the diagram creates a link between two nodes; it builds a link only if both
        ''' endpoints are stream nodes or both are exchanger nodes, and returns Nothing for a mixed
        ''' pair such as a stream node with an exchanger node.
        ''' </summary>
        Protected Overrides Function InsertLink(fromdata As Node, fromparam As String, todata As Node, toparam As String) As Link
            Try
                ' TypeOf on Nothing evaluates to False, so a missing endpoint on either side falls
                ' through to the final Return Nothing.
                If TypeOf fromdata Is StreamNode And TypeOf todata Is StreamNode Then
                    Dim fromConnnetorData As StreamConnector = Nothing
                    Dim toConnnetorData As StreamConnector = Nothing
                    If fromdata IsNot Nothing Then
                        ' If a node's data is not the expected connector type, TryCast gives
                        ' Nothing and that end of the new link is left unset by InsertStream or
                        ' InsertExchanger.
                        fromConnnetorData = TryCast(fromdata.Data, StreamConnector)
                    End If
                    If todata IsNot Nothing Then
                        toConnnetorData = TryCast(todata.Data, StreamConnector)
                    End If
                    Return InsertStream(fromConnnetorData, toConnnetorData)
                ElseIf TypeOf fromdata Is ExchangerNode And TypeOf todata Is ExchangerNode Then
                    Dim fromConnnetorData As ExchangerConnector = Nothing
                    Dim toConnnetorData As ExchangerConnector = Nothing
                    If fromdata IsNot Nothing Then
                        fromConnnetorData = TryCast(fromdata.Data, ExchangerConnector)
                    End If
                    If todata IsNot Nothing Then
                        toConnnetorData = TryCast(todata.Data, ExchangerConnector)
                    End If
                    Return InsertExchanger(fromConnnetorData, toConnnetorData)
                End If
                Return Nothing
            Catch ex As Exception
                Throw
            End Try
        End Function

        Protected Overrides Sub InsertNode(nodedata As Node)
            MyBase.InsertNode(nodedata)
        End Sub

        Private Function InsertStream(fromConnector As StreamConnector, toConnector As StreamConnector) As Link
            'create link data
            Dim linkdata As Link = New StreamLink(New Model.Stream())
            If fromConnector IsNot Nothing Then
                linkdata.Data.From = fromConnector.GUID
            End If
            If toConnector IsNot Nothing Then
                linkdata.Data.To = toConnector.GUID
            End If

            'add link data to model
            Dim links As ObservableCollection(Of Link) = TryCast(MyBase.LinksSource, ObservableCollection(Of Link))
            If links IsNot Nothing Then
                links.Add(linkdata)
            End If
            Return linkdata
        End Function

        Public Function IsBranchMerginPoint(node As StreamNode) As Boolean
            ' Nothing converts to False for a Boolean return, so a missing node is reported as not
            ' a merging point.
            If node Is Nothing Then Return Nothing
            ' FindStreamLinksByToNode builds a List(Of StreamLink), so this cast succeeds and the
            ' loop sees every stream ending at the node.
            Dim ls As List(Of StreamLink) = TryCast(FindStreamLinksByToNode(node.Key), List(Of StreamLink))
            Dim st As Model.Stream = Nothing
            For Each l As StreamLink In ls
                st = TryCast(l.Data, Model.Stream)
                If st Is Nothing Then Continue For
                ' Any incoming stream that is not a Branch makes the node a non-merging point;
                ' links whose data is not a Stream are skipped here but still counted in ls.Count
                ' below.
                If Not st.TrunkBranchOrBypass = TrunkBranchOrBypass.Branch Then
                    Return False
                End If
            Next
            ' For example, two incoming Branch streams give True, a single incoming Branch gives
            ' False, and two incoming streams including a Trunk give False from the loop above.
            If ls.Count > 1 Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Same rule as IsBranchMerginPoint, applied to streams leaving the node: at least two
        ''' outgoing streams, none of which is a non-Branch Stream.
        ''' </summary>
        Public Function IsBranchSplittingPoint(node As StreamNode) As Boolean
            If node Is Nothing Then Return Nothing
            Dim ls As List(Of StreamLink) = TryCast(FindStreamLinksByFromNode(node.Key), List(Of StreamLink))
            Dim st As Model.Stream = Nothing
            For Each l As StreamLink In ls
                st = TryCast(l.Data, Model.Stream)
                If st Is Nothing Then Continue For
                If Not st.TrunkBranchOrBypass = TrunkBranchOrBypass.Branch Then
                    Return False
                End If
            Next
            If ls.Count > 1 Then
                Return True
            Else
                Return False
            End If
        End Function


        Public Function IsBypassStream(streamLink As StreamLink) As Boolean
            ' A missing link or data that is not a Stream both yield False.
            If streamLink Is Nothing Then Return Nothing
            Dim streamMdl As Model.Stream = Nothing
            streamMdl = TryCast(streamLink.Data, Model.Stream)
            If streamMdl Is Nothing Then Return False
            Return streamMdl.TrunkBranchOrBypass = TrunkBranchOrBypass.Bypass
        End Function

        Protected Overrides Function MakeNodeKeyUnique(nodedata As Node) As Boolean
            If nodedata Is Nothing Then Return False
            ' The base model calls this to resolve a key clash; a fresh GUID is written into the
            ' node's data and True tells it the key is now unique.
            nodedata.Data.GUID = Guid.NewGuid()
            Return True
        End Function

        Protected Overrides Sub ModifyGroupNodeKey(nodedata As Node, groupkey As Guid)
            If nodedata IsNot Nothing Then
                'prevent the group key from being modified
                nodedata.SubGraphKey = Guid.Empty
            End If
            MyBase.ModifyGroupNodeKey(nodedata, groupkey)
        End Sub

        Protected Overrides Sub ModifyLinkFromPort(linkdata As Link, nodekey As Guid, portparam As String)
            If linkdata Is Nothing Then Return

            ' The new endpoint is written into the link's data and the base is not called, so
            ' portparam is ignored and link endpoints always come from Data.From and Data.To.
            linkdata.Data.From = nodekey
        End Sub

        Protected Overrides Sub ModifyLinkLabelKey(linkdata As Link, linklabelkey As Guid)
            If linkdata IsNot Nothing Then
                'prevent the label key from being modified
                linkdata.LabelNode = Guid.Empty
            End If
            MyBase.ModifyLinkLabelKey(linkdata, linklabelkey)
        End Sub

        Protected Overrides Sub ModifyLinkToPort(linkdata As Link, nodekey As Guid, portparam As String)
            If linkdata Is Nothing Then Return

            linkdata.Data.To = nodekey

        End Sub

        Public Sub RemoveLinkByKey(linkKey As Guid)
            ' Unknown keys are ignored, so removing a key that is not present is harmless.
            Dim lk As Link = FindLinkByKey(linkKey)
            If lk Is Nothing Then Return
            MyBase.RemoveLink(lk)
        End Sub

        Public Sub RemoveNodeByKey(nodeKey As Guid)
            Dim nd As Node = MyBase.FindNodeByKey(nodeKey)
            If nd Is Nothing Then Return
            MyBase.RemoveNode(nd)
        End Sub

        Public Sub RemoveLinkOrNodeByKey(key As Guid)
            ' The same key is looked up as both a link and a node and each result is passed to the
            ' base remove, without the Nothing checks RemoveLinkByKey and RemoveNodeByKey make.
            MyBase.RemoveLink(FindLinkByKey(key))
            MyBase.RemoveNode(MyBase.FindNodeByKey(key))
        End Sub

        Protected Overrides Function FindGroupKeyForNode(nodedata As Node) As Guid
            Return MyBase.FindGroupKeyForNode(nodedata)
        End Function
        Protected Overrides Sub DeleteLink(linkdata As Link)
            Try
                MyBase.DeleteLink(linkdata)
            Catch ex As Exception
                Throw
            End Try
        End Sub
        Protected Overrides Sub DeleteLink(fromdata As Node, fromparam As String, todata As Node, toparam As String)
            MyBase.DeleteLink(fromdata, fromparam, todata, toparam)
        End Sub

        Protected Overrides Sub DeleteNode(nodedata As Node)
            Try
                MyBase.DeleteNode(nodedata)
            Catch ex As Exception
                Throw
            End Try
        End Sub
#Region "IDisposable Support"
        Private disposedValue As Boolean ' To detect redundant calls

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            ' No managed resources are released here; the only cleanup is detaching event handlers
            ' below.
            If Not Me.disposedValue Then
                If disposing Then
                End If
            End If
            ' ProcessExchangerAddedEvent is the delegate field Visual Basic generates for the
            ' event, so clearing it drops every subscriber; this runs on each Dispose call, not
            ' only the first.
            ProcessExchangerAddedEvent = Nothing
            Me.disposedValue = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
            Dispose(True)
            ' Dispose(True) has already done the cleanup, so no finalizer pass is requested for
            ' this model.
            GC.SuppressFinalize(Me)
        End Sub


#End Region
    End Class
End Namespace
