' Helpers for WinForms TreeViews that add node ranges, save and restore which nodes are expanded,
' and swap folder icons between open and closed. ListExpandedNodes collects node Names depth-first
' and descends only into expanded nodes. ExpandNodes walks every node and expands those whose Name
' is in the list, so a list taken before rebuilding a tree can restore its expansion afterwards.
' The two icon keys are computed once when the module initializes.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.GraphicObjects

Namespace BaseFramework
Public Module TreeViewHelper
    ''' <summary>
    ''' Looked up once from BaseMainController; UpdateExpandedNodesIcon only ever switches nodes
    ''' between these two keys.
    ''' </summary>
    Private FOLDER_CLOSED As String = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel)
    Private FOLDER_OPEN As String = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_OPEN, enumImageSize._16x16pixel)

#Region "Control Wrapper"

    ''' <summary>
    ''' Children are appended in list order after any existing children. A Nothing node or list
    ''' makes this a no-op.
    ''' </summary>
    Public Sub AddRangeTo(ByRef Node As TreeNode, Nodes As List(Of TreeNode))
        If Node Is Nothing Then Exit Sub
        If Nodes Is Nothing Then Exit Sub

        For Each childNode As TreeNode In Nodes
            Node.Nodes.Add(childNode)
        Next
    End Sub

    Public Sub AddRangeTo(ByRef Tree As TreeView, Nodes As List(Of TreeNode))
        If Tree Is Nothing Then Exit Sub
        If Nodes Is Nothing Then Exit Sub

        For Each node As TreeNode In Nodes
            If (node IsNot Nothing) Then
                Tree.Nodes.Add(node)
            End If
        Next
    End Sub

    Public Sub ExpandNodes(ByRef TreeView As TreeView, ExpandedNodes As List(Of String))
        If TreeView Is Nothing Then Exit Sub
        If ExpandedNodes Is Nothing Then Exit Sub

        For Each node As TreeNode In TreeView.Nodes
            ExpandNodes(node, ExpandedNodes)
        Next
    End Sub

    Private Sub ExpandNodes(ByRef Node As TreeNode, ExpandedNodes As List(Of String))
        If ExpandedNodes Is Nothing Then Exit Sub
        If Node Is Nothing Then Exit Sub

        ' Matching is by Name, so nodes sharing a name are all expanded by one entry. Recursion
        ' continues into every child whether or not this node matched.
        If ExpandedNodes.Contains(Node.Name) Then
            Node.Expand()
        End If

        For Each childNode As TreeNode In Node.Nodes
            ExpandNodes(childNode, ExpandedNodes)
        Next
    End Sub

    Public Function ListExpandedNodes(ByRef TreeView As TreeView) As List(Of String)
        Dim ExpandedNodes As New List(Of String)
        If TreeView Is Nothing Then Return ExpandedNodes

        For Each node As TreeNode In TreeView.Nodes
            ExpandedNodes.AddRange(ListExpandedNodes(node))
        Next

        Return ExpandedNodes
    End Function

    Private Function ListExpandedNodes(Node As TreeNode) As List(Of String)
        Dim ExpandedNodes As New List(Of String)
        If Node Is Nothing Then Return ExpandedNodes

        ' Children of a collapsed node are skipped even if they are expanded themselves. Example:
        ' A expanded with child B expanded and child C collapsed gives ["A", "B"]. With A
        ' collapsed, it gives [].
        If Node.IsExpanded Then
            ExpandedNodes.Add(Node.Name)
            For Each element As TreeNode In Node.Nodes
                ExpandedNodes.AddRange(ListExpandedNodes(element))
            Next
        End If

        Return ExpandedNodes
    End Function

#End Region

#Region "Update Folder Icon"

    ''' <summary>
    ''' Has an event-handler signature so it can be attached to a TreeView event. A sender that is
    ''' not a TreeView is ignored.
    ''' </summary>
    Public Sub UpdateExpandedNodesIcon(sender As Object, e As EventArgs)
        If Not (TypeOf (sender) Is TreeView) Then Exit Sub

        Dim Tree As TreeView = CType(sender, TreeView)
        UpdateExpandedNodesIcon(Tree)
    End Sub

    Public Sub UpdateExpandedNodesIcon(ByRef Tree As TreeView)
        If Tree Is Nothing Then Exit Sub

        For Each node As TreeNode In Tree.Nodes
            UpdateExpandedNodesIcon(node)
        Next
    End Sub

    Private Sub UpdateExpandedNodesIcon(ByRef Node As TreeNode)
        If Node Is Nothing Then Exit Sub

        ' Expanded nodes always get the open key whatever icon they had. Collapsed nodes change
        ' only if they currently show the open key, so other icons are kept. Descendants of a
        ' collapsed node are not visited.
        If Node.IsExpanded Then
            Node.ImageKey = FOLDER_OPEN
            For Each innerNode As TreeNode In Node.Nodes
                UpdateExpandedNodesIcon(innerNode)
            Next
        Else
            If Node.ImageKey = FOLDER_OPEN Then
                Node.ImageKey = FOLDER_CLOSED
            End If
        End If
    End Sub

#End Region

End Module
End Namespace
