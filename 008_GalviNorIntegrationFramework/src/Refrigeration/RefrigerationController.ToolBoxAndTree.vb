' Builds and keeps up to date the refrigeration controller's toolbox and tree view. Toolbox items
' are found by their localized resource text, and that same text is what the click handler matches
' to create equipment, add a stream or show the results summary. Most toolbox items are enabled
' only while at least one compressor exists. The tree is rebuilt as a new control with its event
' handlers and a 16x16 image list keyed by equipment type. Repopulating the tree records which
' nodes were expanded before it clears them, then re-expands the matching nodes.
Imports GalviNor.Combustion
Imports GalviNor.Integration.Framework.BaseFramework.CogenerationSettings
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.BaseEquipment
Imports GalviNor.Integration.Framework.BaseFramework.BaseStream
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Util
Imports GalviNor.Util.Form
Imports GalviNor.Util.Collections
Imports GalviNor.Units

Namespace Refrigeration
    Partial Public Class RefrigerationController
        Inherits AComplexUtilityController
        Implements IRefrigerationResultsBuilderToControllerTunnel


#Region "Toolbox"
        ''' <summary>
        ''' Refresh the controller tool box
        ''' </summary>
        Public Overrides Sub RefreshControllerToolBox()
            ' The toolbox is built on the first refresh; after that, only the Enabled state of
            ' items already in it is updated.
            If mobjControllerToolBox Is Nothing Then
                CreateControllerToolBox(False)
            Else
                ' Computed once so that every dependent item below is gated on the same answer.
                Dim blnContainsCompressor As Boolean = ContainAtLeastOneCompressor()
                ' Items are keyed by localized text, so the lookup uses the current resource
                ' string, and ContainsKey skips items the toolbox lacks instead of failing. The
                ' compressor item is always enabled because it is the entry point.
                If mobjControllerToolBox.Items.ContainsKey(ResourcesUtil.GetString(STR_COMPRESSOR)) Then mobjControllerToolBox.Items(ResourcesUtil.GetString(STR_COMPRESSOR)).Enabled = True
                ' These items depend on a compressor: with no compressor only the compressor item
                ' is enabled, and once one compressor is added all of these become enabled.
                If mobjControllerToolBox.Items.ContainsKey(ResourcesUtil.GetString(STR_DESUPERHEATER)) Then mobjControllerToolBox.Items(ResourcesUtil.GetString(STR_DESUPERHEATER)).Enabled = blnContainsCompressor
                If mobjControllerToolBox.Items.ContainsKey(ResourcesUtil.GetString(STR_OIL_COOLER)) Then mobjControllerToolBox.Items(ResourcesUtil.GetString(STR_OIL_COOLER)).Enabled = blnContainsCompressor
                If mobjControllerToolBox.Items.ContainsKey(ResourcesUtil.GetString(STR_SUBCOOLER)) Then mobjControllerToolBox.Items(ResourcesUtil.GetString(STR_SUBCOOLER)).Enabled = blnContainsCompressor
                If mobjControllerToolBox.Items.ContainsKey(ResourcesUtil.GetString(STR_SUPERCHARGER)) Then mobjControllerToolBox.Items(ResourcesUtil.GetString(STR_SUPERCHARGER)).Enabled = blnContainsCompressor
                If mobjControllerToolBox.Items.ContainsKey(ResourcesUtil.GetString(STR_HEAT_RECOVERY_SMALL)) Then mobjControllerToolBox.Items(ResourcesUtil.GetString(STR_HEAT_RECOVERY_SMALL)).Enabled = blnContainsCompressor
                ' The results summary is gated the same way as the equipment items.
                If mobjControllerToolBox.Items.ContainsKey(ResourcesUtil.GetString(STR_RESULTS_SUMMARY)) Then mobjControllerToolBox.Items(ResourcesUtil.GetString(STR_RESULTS_SUMMARY)).Enabled = blnContainsCompressor
                ' Redraws the toolbox so the changed Enabled states become visible.
                mobjControllerToolBox.Refresh()
            End If
        End Sub

        ''' <summary>
        ''' Handles the click event of the controller toolbox items
        ''' </summary>
        Public Overrides Sub ToolBoxItem_Click(ByVal ItemName As String)

            ' ItemName is compared with the same localized strings used to key the toolbox, so
            ' both must come from the same resource lookup. A name that matches no case does
            ' nothing.
            Select Case ItemName
                Case ResourcesUtil.GetString(STR_COMPRESSOR)
                    NewEquipment(BaseEquipmentType.COMPRESSORREFRIGERATION, True)
                Case ResourcesUtil.GetString(STR_DESUPERHEATER)
                    NewEquipment(BaseEquipmentType.DESUPERHEATER, True)
                Case ResourcesUtil.GetString(STR_OIL_COOLER)
                    NewEquipment(BaseEquipmentType.OILCOOLERREFRIGERATION, True)
                Case ResourcesUtil.GetString(STR_SUBCOOLER)
                    NewEquipment(BaseEquipmentType.SUBCOOLER, True)
                Case ResourcesUtil.GetString(STR_SUPERCHARGER)
                    NewEquipment(BaseEquipmentType.SUPERCHARGER, True)
                Case ResourcesUtil.GetString(STR_HEAT_RECOVERY_SMALL)
                    ' The heat recovery item adds a stream instead of an equipment item.
                    NewStream()
                Case ResourcesUtil.GetString(STR_RESULTS_SUMMARY)
                    Call ShowGlobalResults(False)
            End Select

        End Sub

#End Region
#Region "TreeView"
        ''' <summary>
        ''' Initializes the controller treeview
        ''' </summary>
        ''' <returns>Returns a treeview containing all of the items maintained by this controller</returns>
        Public Overrides Function InitializeControllerTree() As Control
            'initialize the treeview
            If mobjControllerTree IsNot Nothing Then
                ' Handlers are removed from the old tree before it is replaced, so the discarded
                ' control no longer calls into this controller.
                RemoveHandler mobjControllerTree.DoubleClick, AddressOf ShowControllerTreeItem
                RemoveHandler mobjControllerTree.AfterExpand, AddressOf TreeViewHelper.UpdateExpandedNodesIcon
                RemoveHandler mobjControllerTree.AfterExpand, AddressOf RefreshExpandedTreeNodesList
                RemoveHandler mobjControllerTree.AfterCollapse, AddressOf TreeViewHelper.UpdateExpandedNodesIcon
            End If
            ' Each call creates a new TreeView, and mobjControllerTree is pointed at it.
            mobjControllerTree = New System.Windows.Forms.TreeView
            mobjControllerTree.BorderStyle = Windows.Forms.BorderStyle.None
            ' The text colour follows the main controller's colour theme.
            mobjControllerTree.ForeColor = GalviNor.Util.Form.ColorTheme.TreeView_ForeColor(_MainController.ColorTheme)
            AddHandler mobjControllerTree.DoubleClick, AddressOf ShowControllerTreeItem
            AddHandler mobjControllerTree.AfterExpand, AddressOf TreeViewHelper.UpdateExpandedNodesIcon
            ' AfterExpand carries two handlers: one updates node icons and one refreshes the list
            ' of expanded nodes.
            AddHandler mobjControllerTree.AfterExpand, AddressOf RefreshExpandedTreeNodesList
            AddHandler mobjControllerTree.AfterCollapse, AddressOf TreeViewHelper.UpdateExpandedNodesIcon

            'initialize the image list
            Dim objImageList As New System.Windows.Forms.ImageList
            ' 16x16 pixels at 32-bit depth, matching the _16x16pixel images added below.
            objImageList.ImageSize = New System.Drawing.Size(16, 16)
            objImageList.ColorDepth = Windows.Forms.ColorDepth.Depth32Bit

            ' Add relevant images to handle refrigeration equipment.
            objImageList.Images.Add(BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.COMPRESSORREFRIGERATION, enumImageSize._16x16pixel), BaseMainController.EquipmentTypetoImage(BaseEquipmentType.COMPRESSORREFRIGERATION, enumImageSize._16x16pixel))
            objImageList.Images.Add(BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.DESUPERHEATER, enumImageSize._16x16pixel), BaseMainController.EquipmentTypetoImage(BaseEquipmentType.DESUPERHEATER, enumImageSize._16x16pixel))
            objImageList.Images.Add(BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.OILCOOLERREFRIGERATION, enumImageSize._16x16pixel), BaseMainController.EquipmentTypetoImage(BaseEquipmentType.OILCOOLERREFRIGERATION, enumImageSize._16x16pixel))
            objImageList.Images.Add(BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.SUBCOOLER, enumImageSize._16x16pixel), BaseMainController.EquipmentTypetoImage(BaseEquipmentType.SUBCOOLER, enumImageSize._16x16pixel))
            objImageList.Images.Add(BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.SUPERCHARGER, enumImageSize._16x16pixel), BaseMainController.EquipmentTypetoImage(BaseEquipmentType.SUPERCHARGER, enumImageSize._16x16pixel))
            objImageList.Images.Add(BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.STREAM, enumImageSize._16x16pixel), BaseMainController.EquipmentTypetoImage(BaseEquipmentType.STREAM, enumImageSize._16x16pixel))

            ' Images are stored under the key from EquipmentTypetoImageKey, so nodes can refer to
            ' them by key and not by position. The folder images supply the closed and open icons.
            objImageList.Images.Add(BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.RESULTS_SUMMARY, enumImageSize._16x16pixel), BaseMainController.EquipmentTypetoImage(BaseEquipmentType.RESULTS_SUMMARY, enumImageSize._16x16pixel))
            objImageList.Images.Add(BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel), BaseMainController.EquipmentTypetoImage(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel))
            objImageList.Images.Add(BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_OPEN, enumImageSize._16x16pixel), BaseMainController.EquipmentTypetoImage(BaseEquipmentType.FOLDER_OPEN, enumImageSize._16x16pixel))

            ' The image list is attached to the tree before any nodes are added.
            mobjControllerTree.ImageList = objImageList

            ExpandTreeNodes()
            Return mobjControllerTree
        End Function
        ''' <summary>
        ''' Populates the controller tree
        ''' </summary>
        ''' <remarks></remarks>
        Public Function PopulateControllerTree() As TreeView

            ' Creates the tree if none exists yet.
            If mobjControllerTree Is Nothing Then
                InitializeControllerTree()
            End If
            ' A disposed control cannot be reused, so a disposed tree is replaced with a new one.
            If mobjControllerTree.IsDisposed Then
                InitializeControllerTree()
            End If

            'Gets the expanded nodes before first, to be used after repopulation
            Dim lstExpandedNodes As List(Of String) = TreeViewHelper.ListExpandedNodes(mobjControllerTree)

            ' Because of the two checks above, the tree is not Nothing at this point.
            If Not mobjControllerTree Is Nothing Then
                ' RemoveHandler of treenodes context menustrip before clearing
                For Each objControllerTreeNode As TreeNode In mobjControllerTree.Nodes
                    ' Only top-level nodes are visited here. Their context menu handlers are
                    ' detached before the nodes are cleared.
                    RemoveAllHandlers(objControllerTreeNode.ContextMenuStrip)
                    RemoveAllHandlers(objControllerTreeNode.ContextMenuStrip)
                Next
            End If

            ' The expanded node list was captured before this Clear, because clearing discards all
            ' expansion state.
            mobjControllerTree.Nodes.Clear()
            ' PopulateControllerNodes supplies the new node set, which is added to the same tree
            ' instance.
            TreeViewHelper.AddRangeTo(mobjControllerTree, PopulateControllerNodes(True))

            'Expand the previously expanded nodes (if any nodes match)
            TreeViewHelper.ExpandNodes(mobjControllerTree, lstExpandedNodes)

            ' Applied after the previously expanded nodes are restored. Nodes are re-expanded only
            ' where their recorded names still match nodes in the new set.
            ExpandTreeNodes()
            ' Returns the same instance held in mobjControllerTree, which may be a newly created
            ' tree if the old one was missing or disposed.
            Return mobjControllerTree
        End Function
#End Region
    End Class
End Namespace
