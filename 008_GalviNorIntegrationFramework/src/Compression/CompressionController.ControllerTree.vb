' Builds the navigation tree for the compression controller and routes item requests to the
' matching view. InitializeControllerTree creates the TreeView, wires its expand, collapse and
' double-click handlers, and attaches an image list keyed by equipment type.
' PopulateControllerTree reuses that control, or recreates it if it is missing or disposed. It
' saves which nodes are expanded, clears the tree, refills it from PopulateControllerNodes, and
' restores the expansion. The Tag strings set on the nodes are the item types that
' ShowControllerTreeItem switches on, and node image keys only resolve because the same keys are
' added to the image list.
#Region "Imports"

Imports GalviNor.Util
Imports GalviNor.Util.Form
Imports GalviNor.CustomControls
Imports GalviNor.Util.Collections
Imports GalviNor.Units
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Utility
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Physics.Thermodynamics
Imports GalviNor.Integration.Framework.Compression.Compressor
Imports GalviNor.Integration.Framework.Compression.HeatExchangerRefrigerationCycle
Imports GalviNor.Integration.Framework.BaseFramework.FlowStreams


#End Region

Namespace Compression

#Region "Compression Controller"

Partial Public Class CompressionController
    Inherits AComplexUtilityController
    Implements ICompressionResultsBuilderToControllerTunnel

#Region "Fields"
#Region "STRING CONSTANTS"

#End Region
#End Region

#Region "Events"

    ''' <summary>
    ''' Parameterless delegate types, so handlers of these signatures receive no data and must read
    ''' any state they need from the controller.
    ''' </summary>
    Public Delegate Sub CopyBaseToProposedOccurEventHandler()
    Public Delegate Sub CopyProposedToBaseOccurEventHandler()

#End Region

#Region "METHODS"


#Region "Interface"
    'Shared Functions
    ''' <summary>
    ''' Creates the controller tree of this controller and its image list
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function InitializeControllerTree() As Control
        ' Detach this controller's handlers from the previous tree before replacing it, so the old
        ' control can no longer call back into the controller.
        If Not mobjControllerTree Is Nothing Then
            RemoveHandler mobjControllerTree.DoubleClick, AddressOf ShowControllerTreeItem
            RemoveHandler mobjControllerTree.AfterExpand, AddressOf UpdateExpandedNodesIcon
            RemoveHandler mobjControllerTree.AfterExpand, AddressOf RefreshExpandedTreeNodesList
            RemoveHandler mobjControllerTree.AfterCollapse, AddressOf UpdateExpandedNodesIcon
        End If
        ' A new TreeView is made on every call and stored in mobjControllerTree, so callers must
        ' use the returned control rather than one obtained earlier.
        mobjControllerTree = New TreeView
        mobjControllerTree.BorderStyle = BorderStyle.None
        mobjControllerTree.ForeColor = GalviNor.Util.Form.ColorTheme.TreeView_ForeColor(_MainController.ColorTheme)
        AddHandler mobjControllerTree.DoubleClick, AddressOf ShowControllerTreeItem
        ' AfterExpand runs two handlers in the order they are added: first the icon update, then
        ' the expanded-node list refresh. AfterCollapse only gets the icon update.
        AddHandler mobjControllerTree.AfterExpand, AddressOf UpdateExpandedNodesIcon
        AddHandler mobjControllerTree.AfterExpand, AddressOf RefreshExpandedTreeNodesList
        AddHandler mobjControllerTree.AfterCollapse, AddressOf UpdateExpandedNodesIcon
        ' Images are 16x16 at 32-bit depth, and every key is produced by EquipmentTypetoImageKey
        ' at the same size, so it matches the keys assigned to nodes in PopulateControllerNodes.
        Dim objImageList As New ImageList
        objImageList.ImageSize = New Size(16, 16)
        objImageList.ColorDepth = ColorDepth.Depth32Bit
        objImageList.Images.Add(BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumImageSize._16x16pixel), BaseMainController.EquipmentTypetoImage(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumImageSize._16x16pixel)) 'controller tree images
        objImageList.Images.Add(BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.COOLINGSYSTEM, enumImageSize._16x16pixel), BaseMainController.EquipmentTypetoImage(BaseEquipmentType.COOLINGSYSTEM, enumImageSize._16x16pixel)) 'controller tree images
        objImageList.Images.Add(BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.STREAM, enumImageSize._16x16pixel), BaseMainController.EquipmentTypetoImage(BaseEquipmentType.STREAM, enumImageSize._16x16pixel)) 'controller tree images
        objImageList.Images.Add(BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.RESULTS_SUMMARY, enumImageSize._16x16pixel), BaseMainController.EquipmentTypetoImage(BaseEquipmentType.RESULTS_SUMMARY, enumImageSize._16x16pixel))
        ' Both closed and open folder images are registered, so a folder node's key can point at
        ' either one.
        objImageList.Images.Add(BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel), BaseMainController.EquipmentTypetoImage(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel))
        objImageList.Images.Add(BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_OPEN, enumImageSize._16x16pixel), BaseMainController.EquipmentTypetoImage(BaseEquipmentType.FOLDER_OPEN, enumImageSize._16x16pixel))

        mobjControllerTree.ImageList = objImageList

        Return mobjControllerTree
    End Function


    ''' <summary>
    ''' Returns the controller tree containing all the equipments made in controller for a model type
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function PopulateControllerTree() As TreeView
        ' Recreate the tree when it was never built or its control has been disposed, for example
        ' after the hosting form closed; otherwise the existing control is refilled in place.
        If mobjControllerTree Is Nothing Then InitializeControllerTree()
        If mobjControllerTree.IsDisposed Then InitializeControllerTree()
        Dim objExpandedNodesList As List(Of String)
        ' The expanded node names must be captured before Nodes.Clear, because clearing discards
        ' the nodes together with their expansion state.
        objExpandedNodesList = ListExpandedNodes(mobjControllerTree)
        If Not (mobjControllerTree Is Nothing) Then
            ' OP385
            For Each objtn As TreeNode In mobjControllerTree.Nodes
                ' Only the top-level nodes' context menus are processed here; menus on child
                ' equipment nodes are not passed to RemoveAllHandlers.
                RemoveAllHandlers(objtn.ContextMenuStrip)
                RemoveAllHandlers(objtn.ContextMenuStrip)
            Next
        End If
        mobjControllerTree.Nodes.Clear()
        ' The node list is built fresh each time from the current base and proposed models, so any
        ' equipment change shows after the next call.
        AddRangeTo(mobjControllerTree, PopulateControllerNodes)

        ' Re-expansion must follow AddRangeTo, since the saved names can only be matched against
        ' nodes that are already in the tree; ExpandTreeNodes then runs on the filled tree.
        ExpandNodes(mobjControllerTree, objExpandedNodesList)

        ExpandTreeNodes()

        Return mobjControllerTree
    End Function


    ''' <summary>
    ''' Returns the controller tree nodes: compressors, cooling systems, utility heat recovery and results summary.
    ''' Proposed equipments are added only when their name is not in the base model.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function PopulateControllerNodes(Optional ByVal DisplayUtilityHeatRecovery As Boolean = True) As List(Of TreeNode)
        ' Top-level nodes are returned in display order: compressors, cooling systems (optional),
        ' utility heat recovery (optional), then results summary.
        Dim objParentNodes As New List(Of TreeNode)
        Dim objParentNode As New TreeNode
        Dim objNodetoAdd As System.Windows.Forms.TreeNode

        ' Compressors folder
        objParentNodes.Add(objParentNode)
        ' The compressors folder is always added, even when neither model has any compressor.
        objParentNode.Text = ResourcesUtil.GetString(STR_COMPRESSORS)
        objParentNode.Name = "nodeCompressors"
        objParentNode.ImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel)
        objParentNode.SelectedImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel)
        ' The folder carries a collection-level context menu, while each equipment node below gets
        ' an equipment-level one.
        objParentNode.ContextMenuStrip = _MainController.GenerateContextMenu_LevelCollection(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, BaseEquipmentType.COMPRESSEDAIR)

        ' Base names come first, then proposed names not found in the base. Example: base {A, B}
        ' and proposed {B, C} give children A, B, C. Duplicates within one model are not filtered.
        For Each strName As String In mobjModelBase.Room.GetEquipmentNames(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR)
            objNodetoAdd = New TreeNode()
            objNodetoAdd.Text = strName
            ' Node Name is "node" plus the equipment name, which gives each node a stable
            ' identifier that the saved expansion list can match across refreshes.
            objNodetoAdd.Name = "node" & strName
            ' This Tag is the item type that ShowControllerTreeItem maps to ShowEquipment.
            objNodetoAdd.Tag = "equipmentNode"
            objNodetoAdd.ImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumImageSize._16x16pixel)
            objNodetoAdd.SelectedImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumImageSize._16x16pixel)
            objNodetoAdd.ContextMenuStrip = _MainController.GenerateContextMenu_LevelEquipment(strName, BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, True)
            objParentNode.Nodes.Add(objNodetoAdd)
        Next
        For Each strName As String In mobjModelProposed.Room.GetEquipmentNames(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR)
            ' The base name list is fetched again for each proposed name, so the membership check
            ' always uses the base model's current contents.
            If Not mobjModelBase.Room.GetEquipmentNames(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR).Contains(strName) Then
                objNodetoAdd = New TreeNode()
                objNodetoAdd.Text = strName
                objNodetoAdd.Name = "node" & strName
                objNodetoAdd.Tag = "equipmentNode"
                objNodetoAdd.ImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumImageSize._16x16pixel)
                objNodetoAdd.SelectedImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumImageSize._16x16pixel)
                objNodetoAdd.ContextMenuStrip = _MainController.GenerateContextMenu_LevelEquipment(strName, BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, True)
                objParentNode.Nodes.Add(objNodetoAdd)
            End If
        Next

        ' Cooling system folder
        If mobjModelBase.Room.GetEquipmentNames(BaseEquipmentType.COOLINGSYSTEM).Count > 0 Or mobjModelProposed.Room.GetEquipmentNames(BaseEquipmentType.COOLINGSYSTEM).Count > 0 Then
            objParentNode = New TreeNode
            objParentNodes.Add(objParentNode)
            objParentNode.Text = ResourcesUtil.GetString(STR_COOLING_SYSTEM)
            objParentNode.Name = "nodeCoolingSystems"
            objParentNode.ImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel)
            objParentNode.SelectedImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel)
            ' Like the compressors folder, this menu is generated with COMPRESSEDAIR as the second
            ' argument.
            objParentNode.ContextMenuStrip = _MainController.GenerateContextMenu_LevelCollection(BaseEquipmentType.COOLINGSYSTEM, BaseEquipmentType.COMPRESSEDAIR)

            'Start populating the list
            For Each strName As String In mobjModelBase.Room.GetEquipmentNames(BaseEquipmentType.COOLINGSYSTEM)
                objNodetoAdd = New TreeNode()
                objNodetoAdd.Text = strName
                objNodetoAdd.Name = "node" & strName
                objNodetoAdd.Tag = "equipmentNode"
                objNodetoAdd.ImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.COOLINGSYSTEM, enumImageSize._16x16pixel)
                objNodetoAdd.SelectedImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.COOLINGSYSTEM, enumImageSize._16x16pixel)
                objNodetoAdd.ContextMenuStrip = _MainController.GenerateContextMenu_LevelEquipment(strName, BaseEquipmentType.COOLINGSYSTEM, True)
                objParentNode.Nodes.Add(objNodetoAdd)
            Next

            ' Same base-then-proposed-only merge as for compressors, keyed on cooling-system
            ' names.
            For Each strName As String In mobjModelProposed.Room.GetEquipmentNames(BaseEquipmentType.COOLINGSYSTEM)
                If Not mobjModelBase.Room.GetEquipmentNames(BaseEquipmentType.COOLINGSYSTEM).Contains(strName) Then
                    objNodetoAdd = New TreeNode()
                    objNodetoAdd.Text = strName
                    objNodetoAdd.Name = "node" & strName
                    objNodetoAdd.Tag = "equipmentNode"
                    objNodetoAdd.ImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.COOLINGSYSTEM, enumImageSize._16x16pixel)
                    objNodetoAdd.SelectedImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.COOLINGSYSTEM, enumImageSize._16x16pixel)
                    objNodetoAdd.ContextMenuStrip = _MainController.GenerateContextMenu_LevelEquipment(strName, BaseEquipmentType.COOLINGSYSTEM, True)
                    objParentNode.Nodes.Add(objNodetoAdd)
                End If
            Next
        End If


        ' The heat recovery node comes from the main controller and sits between the equipment
        ' folders and the results summary. It is left out entirely when the argument is False.
        If DisplayUtilityHeatRecovery Then objParentNodes.Add(_MainController.GetUtilityHeatRecoveryNode())

        ' Results summary
        objParentNode = New TreeNode
        objParentNodes.Add(objParentNode)
        objParentNode.Text = ResourcesUtil.GetString(STR_RESULTS_SUMMARY)
        objParentNode.Name = "nodeResultsSummary"
        ' Tag differs from Name here: the Tag is the item type that ShowControllerTreeItem matches
        ' to open the global results.
        objParentNode.Tag = "nodeResultsSummary_CompressedAir"
        objParentNode.ImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.RESULTS_SUMMARY, enumImageSize._16x16pixel)
        objParentNode.SelectedImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.RESULTS_SUMMARY, enumImageSize._16x16pixel)

        Return objParentNodes
    End Function

    ''' <summary>
    ''' An item whose name equals the localized compressed-air results string opens the global
    ''' results whatever its type. Otherwise the type picks the view, and an unrecognised type does
    ''' nothing.
    ''' </summary>
    Public Overrides Sub ShowControllerTreeItem(ByVal ItemName As String, ByVal ItemType As String, ByVal OpenBeside As Boolean)
        If ItemName = ResourcesUtil.GetString(STR_COMPRESSED_AIR_RESULTS) Then
            ShowGlobalResults(OpenBeside)
        Else
            Select Case ItemType
                Case "equipmentNode"
                    ShowEquipment(ItemName, OpenBeside)

                Case "streamNode"
                    ShowStream(ItemName, OpenBeside)

                Case "heatRecoveryStreamNode"
                    ' Heat-recovery streams go to ShowStreamNEW rather than ShowStream.
                    ShowStreamNEW(ItemName, OpenBeside)

                Case "nodeResultsSummary_CompressedAir"
                    ShowGlobalResults(OpenBeside)

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Shared list holding only the compressor and cooling-system images. It sets neither ImageSize
    ''' nor ColorDepth, so it keeps ImageList defaults, unlike the list built in
    ''' InitializeControllerTree.
    ''' </summary>
    Public Shared Function ControllerTreeImageList() As ImageList
        Dim objImageList As New ImageList
        objImageList.Images.Add(BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumImageSize._16x16pixel), BaseMainController.EquipmentTypetoImage(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumImageSize._16x16pixel)) 'controller tree images
        objImageList.Images.Add(BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.COOLINGSYSTEM, enumImageSize._16x16pixel), BaseMainController.EquipmentTypetoImage(BaseEquipmentType.COOLINGSYSTEM, enumImageSize._16x16pixel)) 'controller tree images
        Return objImageList
    End Function

#End Region
#End Region
End Class

#End Region

End Namespace
