' Decides whether a link the user draws between two diagram nodes is accepted. IsValidLink first
' rejects self-links and nodes whose data types differ. It then applies rules by node type: two
' exchanger nodes must sit on streams of different groups whose IsHotColdOrUndefined values
' differ, and two stream nodes must share a group, must not bypass an environment node, and a link
' leaving a splitting point must end at the merging point that closes it. IsValidFrom and
' IsValidTo refuse to start or end a link at nodes whose incoming streams touch an environment
' node. Every rule reads the diagram's model as a CustomModel, and a link that passes them all
' still goes through the base LinkingTool checks.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports Northwoods.GoXam
Imports Northwoods.GoXam.Tool
Namespace HeatExchange.PinchII.GoXam
    Public Class CustomLinkingTool
        Inherits LinkingTool

#Region "Delegates/Events"
#End Region

#Region "Variables"
#End Region

#Region "Properties"

#End Region

#Region "Methods"
        ''' <summary>
        ''' Returns True when any link entering tonode is labelled by an EnvironmentNode, or when
        ''' any link preceding such an incoming link is. Null nodes or a model that is not a
        ''' CustomModel give False, so the caller lets the link through on this rule.
        ''' </summary>
        Private Function BypassesAnEnvironment(fromnode As StreamNode, tonode As StreamNode) As Boolean
            If fromnode Is Nothing OrElse tonode Is Nothing Then Return False
            Dim model As CustomModel = TryCast(Diagram.Model, CustomModel)
            If model Is Nothing Then Return False

            Dim fromLinks As List(Of StreamLink) = model.FindStreamLinksByFromNode(fromnode.Key)
            Dim toLinks As List(Of StreamLink) = model.FindStreamLinksByToNode(tonode.Key)
            For Each toLink As StreamLink In toLinks
                ' The label node of a stream link is the node placed on it, so an environment
                ' label means the incoming stream already ends at an environment.
                If TypeOf model.FindNodeByKey(toLink.LabelNode) Is EnvironmentNode Then Return True 'Check destination is not an env. node
                Dim prevLinks = model.FindPreviousLinks(toLink)
                For Each prevLink As Link In prevLinks
                    Dim prevStreamLink As StreamLink = TryCast(prevLink, StreamLink)
                    If prevStreamLink Is Nothing Then Continue For
                    If TypeOf model.FindNodeByKey(prevStreamLink.LabelNode) Is EnvironmentNode Then Return True 'Check source was not an env. node
                Next
            Next
            Return False
        End Function

        ''' <summary>
        ''' Follows the exchanger's data as an IStreamLabelConnector to its StreamId, then looks up
        ''' that stream link and returns its stream's StreamGroupId. Any missing step gives
        ''' Guid.Empty, so two exchangers that both fail to resolve compare equal and IsValidLink
        ''' rejects them.
        ''' </summary>
        Private Function FindExchangerNodeGroupKey(node As ExchangerNode) As Guid
            If node Is Nothing Then Return Guid.Empty
            Dim connector As Model.IStreamLabelConnector = TryCast(node.Data, Model.IStreamLabelConnector)
            If connector Is Nothing Then Return Guid.Empty
            ' This requires the diagram model to be a CustomModel and the found link, if any, to
            ' be a StreamLink, because DirectCast fails otherwise.
            Dim link As StreamLink = DirectCast(DirectCast(Diagram.Model, CustomModel).FindLinkByKey(connector.StreamId), StreamLink)
            If link Is Nothing Then Return Guid.Empty
            Dim stream As Model.Stream = TryCast(link.Data, Model.Stream)
            If stream Is Nothing Then Return Guid.Empty
            Return stream.StreamGroupId
        End Function

        ''' <summary>
        ''' Returns the runtime type of the node's data, or Nothing when the node or its data is
        ''' missing. IsValidLink compares these values directly, so two missing values count as the
        ''' same type.
        ''' </summary>
        Friend Shared Function GetNodeDataType(Node As Northwoods.GoXam.Node) As Type
            If Node Is Nothing Then Return Nothing
            If Node.Data Is Nothing Then Return Nothing
            Return Node.Data.GetType
        End Function
#End Region

        ''' <summary>
        ''' Walks forward from fromNode, taking the first non-bypass outgoing link at each step,
        ''' until a link reaches toNode. It counts splitting and merging points on the way. It
        ''' returns False on a dead end, on a step where every next link is a bypass, on a repeated
        ''' link, or once merges outnumber splits.
        ''' </summary>
        Private Function AreOnSamePath(fromNode As StreamNode, toNode As StreamNode) As Boolean
            Dim model As CustomModel = DirectCast(Diagram.Model, CustomModel)
            Dim nb_splits As Integer = 0
            Dim nb_merge As Integer = 0
            ' Holds the keys of links already taken. Meeting one again means the walk is in a
            ' cycle.
            Dim all_streams As New List(Of Guid)            'List of pass-by stream to prevent infinite loop
            Dim links As List(Of StreamLink) = model.FindStreamLinksByFromNode(fromNode.Key)
            If links.Count = 0 Then Return False
            Dim first_branch_link As StreamLink = links(0)
            If model.IsBranchSplittingPoint(model.FindNodeByKey(first_branch_link.From)) Then nb_splits += 1
            If model.IsBranchMerginPoint(model.FindNodeByKey(first_branch_link.To)) Then nb_merge += 1

            While (first_branch_link.To <> toNode.Key)
                ' For example, a walk that starts inside a branch with no split counted has
                ' nb_merge 1 > nb_splits 0 after its first merge, so it has left that branch.
                If nb_merge > nb_splits Then Return False

                links = model.FindNextStreamLinks(first_branch_link)
                If links.Count = 0 Then Return False
                first_branch_link = Nothing
                For Each link In links
                    Dim stream As Model.Stream = TryCast(link.Data, Model.Stream)
                    If stream.TrunkBranchOrBypass = TrunkBranchOrBypass.Bypass Then
                        Continue For
                    Else                'Move first_branch_link to the first neighbor found
                        first_branch_link = link
                        Exit For
                    End If
                Next
                If first_branch_link Is Nothing Then Return False
                If all_streams.Contains(first_branch_link.Key) Then Return False
                all_streams.Add(first_branch_link.Key)
                If model.IsBranchSplittingPoint(model.FindNodeByKey(first_branch_link.From)) Then nb_splits += 1
                If model.IsBranchMerginPoint(model.FindNodeByKey(first_branch_link.To)) Then nb_merge += 1
            End While
            ' When the counts end unbalanced, the path is accepted only if toNode itself is a
            ' merging point.
            If (nb_merge <> nb_splits And Not model.IsBranchMerginPoint(toNode)) Then Return False 'This handle split/merge of the same branch

            Return True
        End Function

        ''' <summary>
        ''' Follows the first outgoing link from splittingPoint node by node until a link ends at
        ''' mergingPoint. It counts splits and merges among the nodes in between and accepts only
        ''' equal counts, meaning each nested split was closed before reaching mergingPoint.
        ''' Example: S→A(split)→B(merge)→M gives 1 and 1, so M closes S. S→A(merge)→M gives 0 and 1,
        ''' so M belongs to an outer branch.
        ''' </summary>
        Private Function IsCorrespondingMergingPoint(splittingPoint As StreamNode, mergingPoint As StreamNode) As Boolean
            If splittingPoint Is Nothing OrElse mergingPoint Is Nothing Then Return False
            Dim model As CustomModel = DirectCast(Diagram.Model, CustomModel)
            Dim branchLinks = model.FindStreamLinksByFromNode(splittingPoint.Key)

            If branchLinks.Count = 0 Then Return False
            Dim nb_splits As Integer = 0, nb_merge As Integer = 0
            Dim visited_links As New List(Of Guid)            'List of pass-by links to prevent infinite loop
            While branchLinks(0).To <> mergingPoint.Key
                ' A link seen twice means a cycle that never reaches mergingPoint.
                If visited_links.Contains(branchLinks(0).Key) Then Return False
                visited_links.Add(branchLinks(0).Key)
                If model.IsBranchSplittingPoint(model.FindNodeByKey(branchLinks(0).To)) Then nb_splits += 1
                If model.IsBranchMerginPoint(model.FindNodeByKey(branchLinks(0).To)) Then nb_merge += 1
                ' Only index 0 is followed, so the walk traces a single branch out of each split.
                branchLinks = model.FindStreamLinksByFromNode(branchLinks(0).To)
                If branchLinks.Count = 0 Then Return False
            End While
            If nb_splits <> nb_merge Then Return False

            Return True
        End Function

        ''' <summary>
        ''' Makes sure the link being made is allowed.
        ''' </summary>
        Public Overrides Function IsValidLink(ByVal fromnode As Northwoods.GoXam.Node, ByVal fromport As System.Windows.FrameworkElement, ByVal tonode As Northwoods.GoXam.Node, ByVal toport As System.Windows.FrameworkElement) As Boolean
            'Prevent link to the same node
            If fromnode IsNot Nothing And tonode IsNot Nothing Then
                ' This check only runs when both nodes exist. A missing node falls through to the
                ' type check.
                If fromnode.Equals(tonode) Then Return False
            End If

            'Verify types
            If (GetNodeDataType(fromnode)) <> (GetNodeDataType(tonode)) Then Return False

            ' Comparing against GetType(ExchangerNode) means the data itself is an ExchangerNode,
            ' which makes the DirectCast of Data below valid.
            If (GetNodeDataType(fromnode) = GetType(ExchangerNode)) And (GetNodeDataType(tonode) = GetType(ExchangerNode)) Then
                'Verify stream group
                '! two streams of different groups must be linked by exchanger node(s)
                Dim fromGrp As Guid = FindExchangerNodeGroupKey(DirectCast(fromnode.Data, ExchangerNode))
                Dim toGrp As Guid = FindExchangerNodeGroupKey(DirectCast(tonode.Data, ExchangerNode))
                If fromGrp = toGrp Then Return False

                ' A Guid.Empty or unknown key finds no group node, which skips the hot/cold
                ' comparison but keeps the group-inequality result above.
                Dim fromGrpNode As StreamGroupNode(Of StreamGroup) = DirectCast(Diagram.Model.FindNodeByKey(fromGrp), StreamGroupNode(Of StreamGroup))
                Dim toGrpNode As StreamGroupNode(Of StreamGroup) = DirectCast(Diagram.Model.FindNodeByKey(toGrp), StreamGroupNode(Of StreamGroup))
                If fromGrpNode IsNot Nothing AndAlso toGrpNode IsNot Nothing Then
                    Dim fromGrpData As StreamGroup = TryCast(fromGrpNode.Data, StreamGroup)
                    Dim toGrpData As StreamGroup = TryCast(toGrpNode.Data, StreamGroup)
                    If fromGrpData IsNot Nothing AndAlso toGrpData IsNot Nothing Then
                        'Prevent link between stream groups defined as same hotColdProfile
                        If fromGrpData.IsHotColdOrUndefined = toGrpData.IsHotColdOrUndefined Then Return False
                    End If
                End If
            End If

            ' If either stream node's data is not a StreamConnector, every stream rule below is
            ' skipped and only the base checks apply.
            If (GetNodeDataType(fromnode) = GetType(StreamNode)) And (GetNodeDataType(tonode) = GetType(StreamNode)) Then
                'Verify stream group
                '! two streams of different groups must be linked by exchanger node(s)
                Dim fromStreamNode As StreamNode = TryCast(fromnode.Data, StreamNode)
                Dim toStreamNode As StreamNode = TryCast(tonode.Data, StreamNode)
                Dim fromGrp As Model.StreamConnector = TryCast(fromStreamNode.Data, Model.StreamConnector)
                Dim toGrp As Model.StreamConnector = TryCast(toStreamNode.Data, Model.StreamConnector)
                If fromGrp IsNot Nothing AndAlso toGrp IsNot Nothing Then
                    If fromGrp.StreamGroupId <> toGrp.StreamGroupId Then Return False
                    ' This uses the same environment-node rule as IsValidFrom and IsValidTo,
                    ' applied here to the target's incoming links.
                    If BypassesAnEnvironment(fromStreamNode, toStreamNode) Then Return False 'Prevent link bypassing an env. node

                    Dim model As CustomModel = DirectCast(Diagram.Model, CustomModel)
                    Dim isFromSplit As Boolean = model.IsBranchSplittingPoint(fromStreamNode)
                    Dim isToMerge As Boolean = model.IsBranchMerginPoint(toStreamNode)
                    Console.WriteLine(String.Format("IsSplit={0}  IsMerge={1}", isFromSplit.ToString, isToMerge.ToString))
                    ' A link out of a splitting point must land on a merging point, and the next
                    ' check requires it to be the merging point that closes this split.
                    If model.IsBranchSplittingPoint(fromStreamNode) And Not model.IsBranchMerginPoint(toStreamNode) Then Return False
                    If model.IsBranchSplittingPoint(fromStreamNode) And model.IsBranchMerginPoint(toStreamNode) Then
                        If Not IsCorrespondingMergingPoint(fromStreamNode, toStreamNode) Then Return False
                    ElseIf model.IsBranchMerginPoint(fromStreamNode) And Not model.IsBranchMerginPoint(toStreamNode) And Not model.IsBranchSplittingPoint(toStreamNode) Then
                        'ANY STREAM CAN ENTER A MERGE POINT
                    End If
                End If
            End If

            ' The base tool's own connection rules still apply once every custom rule passes.
            Return MyBase.IsValidLink(fromnode, fromport, tonode, toport)
        End Function
        ''' <summary>
        ''' A link may not start at a stream node that has an incoming link labelled by an
        ''' EnvironmentNode or preceded by one. It also may not start at an exchanger whose labelled
        ''' stream link is preceded by an environment-labelled link.
        ''' </summary>
        Public Overrides Function IsValidFrom(fromnode As Northwoods.GoXam.Node, fromport As System.Windows.FrameworkElement) As Boolean

            Dim model As CustomModel = TryCast(Diagram.Model, CustomModel)
            Dim fromStreamNode As StreamNode = TryCast(DirectCast(fromnode, Part).Data, StreamNode)

            If fromStreamNode IsNot Nothing Then
                For Each toLink As StreamLink In model.FindStreamLinksByToNode(fromStreamNode.Key)

                    If TypeOf model.FindNodeByKey(toLink.LabelNode) Is EnvironmentNode Then Return False 'Check destination is not an env. node

                    Dim prevLinks = model.FindPreviousLinks(toLink)
                    For Each prevLink As Link In prevLinks
                        Dim prevStreamLink As StreamLink = TryCast(prevLink, StreamLink)
                        If prevStreamLink Is Nothing Then Continue For
                        If TypeOf model.FindNodeByKey(prevStreamLink.LabelNode) Is EnvironmentNode Then Return False 'Check source was not an env. node
                    Next
                Next
            End If

            Dim fromExchangerNode As ExchangerNode = TryCast(DirectCast(fromnode, Part).Data, ExchangerNode)

            If fromExchangerNode IsNot Nothing Then
                ' The exchanger is checked through the stream link the model returns for it. If no
                ' StreamLink is found, only the base check applies.
                Dim link As StreamLink = TryCast(model.GetLabeledLinkForNode(fromExchangerNode), StreamLink)
                If link IsNot Nothing Then
                    Dim prevLinks = model.FindPreviousLinks(link)
                    For Each prevLink As Link In prevLinks
                        Dim prevStreamLink As StreamLink = TryCast(prevLink, StreamLink)
                        If prevStreamLink Is Nothing Then Continue For
                        If TypeOf model.FindNodeByKey(prevStreamLink.LabelNode) Is EnvironmentNode Then Return False 'Check source was not an env. node
                    Next
                End If
            End If

            Return MyBase.IsValidFrom(fromnode, fromport)
        End Function
        ''' <summary>
        ''' Applies the same environment rules as IsValidFrom to the node where the link would end,
        ''' so a link cannot be dropped onto a stream continuing from an environment node.
        ''' </summary>
        Public Overrides Function IsValidTo(tonode As Northwoods.GoXam.Node, toport As System.Windows.FrameworkElement) As Boolean

            Dim streamNode As StreamNode = TryCast(DirectCast(tonode, Part).Data, StreamNode)
            Dim model As CustomModel = TryCast(Diagram.Model, CustomModel)

            If streamNode IsNot Nothing Then
                For Each toLink As StreamLink In model.FindStreamLinksByToNode(streamNode.Key)

                    If TypeOf model.FindNodeByKey(toLink.LabelNode) Is EnvironmentNode Then Return False 'Check destination is not an env. node

                    Dim prevLinks = model.FindPreviousLinks(toLink)
                    For Each prevLink As Link In prevLinks
                        Dim prevStreamLink As StreamLink = TryCast(prevLink, StreamLink)
                        If prevStreamLink Is Nothing Then Continue For
                        If TypeOf model.FindNodeByKey(prevStreamLink.LabelNode) Is EnvironmentNode Then Return False 'Check source was not an env. node
                    Next
                Next
            End If

            Dim toExchangerNode As ExchangerNode = TryCast(DirectCast(tonode, Part).Data, ExchangerNode)

            If toExchangerNode IsNot Nothing Then
                Dim link As StreamLink = TryCast(model.GetLabeledLinkForNode(toExchangerNode), StreamLink)
                If link IsNot Nothing Then
                    Dim prevLinks = model.FindPreviousLinks(link)
                    For Each prevLink As Link In prevLinks
                        Dim prevStreamLink As StreamLink = TryCast(prevLink, StreamLink)
                        If prevStreamLink Is Nothing Then Continue For
                        If TypeOf model.FindNodeByKey(prevStreamLink.LabelNode) Is EnvironmentNode Then Return False 'Check source was not an env. node
                    Next
                End If
            End If

            Return MyBase.IsValidTo(tonode, toport)
        End Function

    End Class

End Namespace
