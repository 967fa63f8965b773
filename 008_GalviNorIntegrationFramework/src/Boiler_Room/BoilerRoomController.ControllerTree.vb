' Builds and drives the boiler-room navigation tree on the dashboard. InitializeControllerTree
' creates an empty, themed TreeView with its icons and event hooks. PopulateControllerTree then
' refills it with category folders from PopulateControllerNodes, which reads the base and proposed
' boiler rooms in mobjBoilerRoomProject. Every top-level node built there is also appended to
' marrRefTreeNodes, and the expanded state is saved before the rebuild and restored after it.
' ShowControllerTreeItem turns a chosen node's name and type string into the matching equipment
' form, heat-recovery view or results view. A shared image list supplies the equipment icons to
' callers that have no controller instance.
Imports GalviNor.Integration.Framework.BaseFramework.BaseMainController
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util.Form
Imports GalviNor.Util.UtilModule
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Namespace Boiler_Room
Partial Public Class BoilerRoomController
    Inherits AUtilityController
    Implements IHRToBoilerTunnel, IDeaeratorFormController, IEconomizerFormController, IBoilerFormController, IWaterheaterFormController, IFlashCondenserFormController

#Region "Dashboard functionality"
    ''' <summary>
    ''' Replaces any existing tree with a new, empty TreeView, so every node is lost;
    ''' PopulateControllerTree must run afterwards to refill it.
    ''' </summary>
    Overrides Function InitializeControllerTree() As Control
        If mobjControllerTree IsNot Nothing Then mobjControllerTree.Dispose()

        mobjControllerTree = New TreeView
        mobjControllerTree.BorderStyle = BorderStyle.None
        ' The text colour comes from the main controller's current colour theme, so a theme change
        ' only shows after the tree is rebuilt here.
        mobjControllerTree.ForeColor = Util.Form.ColorTheme.TreeView_ForeColor(_MainController.ColorTheme)
        ' A DoubleClick handler must match the event-handler signature, so this binds to another
        ' ShowControllerTreeItem overload, not the three-string version below.
        AddHandler mobjControllerTree.DoubleClick, AddressOf ShowControllerTreeItem
        ' Expanding updates the folder icons and also refreshes the controller's list of expanded
        ' nodes; collapsing only updates the icons.
        AddHandler mobjControllerTree.AfterExpand, AddressOf TreeViewHelper.UpdateExpandedNodesIcon
        AddHandler mobjControllerTree.AfterExpand, AddressOf Me.RefreshExpandedTreeNodesList
        AddHandler mobjControllerTree.AfterCollapse, AddressOf TreeViewHelper.UpdateExpandedNodesIcon

        ' Icons are stored under keys from EquipmentTypetoImageKey, the same function that sets
        ' each node's ImageKey, so a node finds its icon only if its key was added here.
        Dim trvImageList As New ImageList
        trvImageList.ImageSize = New Size(16, 16)
        ' 32-bit colour depth keeps the icons' transparency.
        trvImageList.ColorDepth = ColorDepth.Depth32Bit
        trvImageList.Images.Add(EquipmentTypetoImageKey(BaseEquipmentType.BOILER, enumImageSize._16x16pixel), EquipmentTypetoImage(BaseEquipmentType.BOILER, enumImageSize._16x16pixel))
        trvImageList.Images.Add(EquipmentTypetoImageKey(BaseEquipmentType.DEAERATOR, enumImageSize._16x16pixel), EquipmentTypetoImage(BaseEquipmentType.DEAERATOR, enumImageSize._16x16pixel))
        trvImageList.Images.Add(EquipmentTypetoImageKey(BaseEquipmentType.FEEDWATER, enumImageSize._16x16pixel), EquipmentTypetoImage(BaseEquipmentType.FEEDWATER, enumImageSize._16x16pixel))
        trvImageList.Images.Add(EquipmentTypetoImageKey(BaseEquipmentType.BLOWDOWN, enumImageSize._16x16pixel), EquipmentTypetoImage(BaseEquipmentType.BLOWDOWN, enumImageSize._16x16pixel))
        trvImageList.Images.Add(EquipmentTypetoImageKey(BaseEquipmentType.ECONOMIZER, enumImageSize._16x16pixel), EquipmentTypetoImage(BaseEquipmentType.ECONOMIZER, enumImageSize._16x16pixel))
        trvImageList.Images.Add(EquipmentTypetoImageKey(BaseEquipmentType.FLASHCONDENSER, enumImageSize._16x16pixel), EquipmentTypetoImage(BaseEquipmentType.FLASHCONDENSER, enumImageSize._16x16pixel))
        trvImageList.Images.Add(EquipmentTypetoImageKey(BaseEquipmentType.WATERHEATER, enumImageSize._16x16pixel), EquipmentTypetoImage(BaseEquipmentType.WATERHEATER, enumImageSize._16x16pixel))
        trvImageList.Images.Add(EquipmentTypetoImageKey(BaseEquipmentType.STREAM, enumImageSize._16x16pixel), EquipmentTypetoImage(BaseEquipmentType.STREAM, enumImageSize._16x16pixel))
        trvImageList.Images.Add(EquipmentTypetoImageKey(BaseEquipmentType.RESULTS_SUMMARY, enumImageSize._16x16pixel), EquipmentTypetoImage(BaseEquipmentType.RESULTS_SUMMARY, enumImageSize._16x16pixel))
        ' The two folder icons are used by the category nodes built in PopulateControllerNodes;
        ' the equipment icons serve their child nodes.
        trvImageList.Images.Add(EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel), EquipmentTypetoImage(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel))
        trvImageList.Images.Add(EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_OPEN, enumImageSize._16x16pixel), EquipmentTypetoImage(BaseEquipmentType.FOLDER_OPEN, enumImageSize._16x16pixel))
        mobjControllerTree.ImageList = trvImageList

        Return mobjControllerTree
    End Function

    ''' <summary>
    ''' Rebuilds the whole tree from the current project data and keeps the user's expanded branches
    ''' where their nodes still exist.
    ''' </summary>
    Overloads Function PopulateControllerTree() As TreeView
        ' These checks are separate lines because IsDisposed cannot be read on Nothing; either
        ' case yields a fresh tree from InitializeControllerTree.
        If mobjControllerTree Is Nothing Then InitializeControllerTree()
        If mobjControllerTree.IsDisposed Then InitializeControllerTree()

        Dim VisbleNodes As List(Of String) = TreeViewHelper.ListExpandedNodes(mobjControllerTree)

        If mobjControllerTree IsNot Nothing Then
            ' Only top-level nodes are visited, so only the category folders' context menus have
            ' their handlers removed before the nodes are discarded.
            For Each TN As TreeNode In mobjControllerTree.Nodes
                RemoveAllHandlers(TN.ContextMenuStrip)
                RemoveAllHandlers(TN.ContextMenuStrip)
            Next
        End If

        mobjControllerTree.Nodes.Clear()

        ' Adds the freshly built top-level nodes in the order PopulateControllerNodes returns
        ' them.
        TreeViewHelper.AddRangeTo(mobjControllerTree, PopulateControllerNodes(True))
        TreeViewHelper.ExpandNodes(mobjControllerTree, VisbleNodes)
        ' Runs after the saved expansion is restored, so any expanding it does is layered on top
        ' of the user's previous state.
        ExpandTreeNodes()
        Return mobjControllerTree
    End Function

    ''' <summary>
    ''' Returns the top-level nodes in a fixed order: steam boilers, water heaters and oil heaters
    ''' always; blowdown, condensing economizer and flash recovery only when either room has such
    ''' equipment; then the optional utility heat-recovery node, and the results summary last.
    ''' </summary>
    Function PopulateControllerNodes(Optional DisplayUtilityHeatRecovery As Boolean = True) As List(Of TreeNode)
        Dim NodeList As New List(Of TreeNode)
        ' In VB "As New" applies to each name in the list, so each variable starts as its own new
        ' node; most are reassigned below anyway.
        Dim BoilersNode, Waterheaters_Node, OilHeaters_Node, BlowdownNode, EconomizerNode, FlashCondNode As New TreeNode

        '-----BOILERS-----'
        NodeList.Add(BoilersNode)
        ' Every top-level node created in this method is also recorded in marrRefTreeNodes.
        marrRefTreeNodes.Add(BoilersNode)
        BoilersNode.Text = GetString(STR_STEAM_BOILER)
        ' Name is a fixed, unlocalised string, while Text comes from the language resources and
        ' changes with the interface language.
        BoilersNode.Name = "nodeBoilers"
        BoilersNode.ImageKey = EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel)
        BoilersNode.SelectedImageKey = EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel)
        ' The first argument picks the equipment kind of the collection menu; every category here
        ' passes BOILER as the second.
        BoilersNode.ContextMenuStrip = _MainController.GenerateContextMenu_LevelCollection(BaseEquipmentType.BOILER, BaseEquipmentType.BOILER)
        ' The Tag is what tells this menu apart from the water-heater and oil-heater menus, which
        ' are built with identical arguments.
        BoilersNode.ContextMenuStrip.Tag = "Steam"

        ' Base boilers need only the base room; the proposed boilers on the next line need both
        ' rooms because that call takes both name lists.
        If mobjBoilerRoomProject.BaseBoilerroom IsNot Nothing Then AddEquipmentNodes(BoilersNode, mobjBoilerRoomProject.BaseBoilerroom.Boilers.NameList, BaseEquipmentType.BOILER)
        ' VB's And evaluates both operands; that is harmless here because neither operand
        ' dereferences anything.
        If mobjBoilerRoomProject.BaseBoilerroom IsNot Nothing And mobjBoilerRoomProject.ProposedBoilerroom IsNot Nothing Then AddProposedEquipmentNodes(BoilersNode, mobjBoilerRoomProject.BaseBoilerroom.Boilers.NameList, mobjBoilerRoomProject.ProposedBoilerroom.Boilers.NameList, BaseEquipmentType.BOILER)

        '-----waterheaters-----'
        Waterheaters_Node = New TreeNode
        NodeList.Add(Waterheaters_Node)
        marrRefTreeNodes.Add(Waterheaters_Node)
        Waterheaters_Node.Text = GetString(1904)
        Waterheaters_Node.Name = "nodeWater heater"
        Waterheaters_Node.ImageKey = EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel)
        ' Unlike the steam boiler folder, this folder switches to the open-folder icon when
        ' selected.
        Waterheaters_Node.SelectedImageKey = EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_OPEN, enumImageSize._16x16pixel)
        Waterheaters_Node.ContextMenuStrip = _MainController.GenerateContextMenu_LevelCollection(BaseEquipmentType.WATERHEATER, BaseEquipmentType.BOILER)
        Waterheaters_Node.ContextMenuStrip.Tag = "WaterHeater"
        If mobjBoilerRoomProject.BaseBoilerroom IsNot Nothing And mobjBoilerRoomProject.ProposedBoilerroom IsNot Nothing Then
            ' Both rooms are known to be non-null from the line above, so both ContainsWaterHeater
            ' calls are safe even though Or does not short-circuit.
            If mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters.ContainsWaterHeater Or mobjBoilerRoomProject.ProposedBoilerroom.WaterHeaters.ContainsWaterHeater Then
                ' Base nodes come from the base list alone, while proposed nodes are given both
                ' the base and proposed lists.
                AddEquipmentNodes(Waterheaters_Node, mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters.WaterHeaterNameList, BaseEquipmentType.WATERHEATER)
                AddProposedEquipmentNodes(Waterheaters_Node, mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters.WaterHeaterNameList, mobjBoilerRoomProject.ProposedBoilerroom.WaterHeaters.WaterHeaterNameList, BaseEquipmentType.WATERHEATER)
            End If
        End If

        '-----Oil heaters-----'
        OilHeaters_Node = New TreeNode
        NodeList.Add(OilHeaters_Node)
        marrRefTreeNodes.Add(OilHeaters_Node)
        OilHeaters_Node.Text = GetString(1952)
        OilHeaters_Node.Name = "nodeOil heater"
        OilHeaters_Node.ImageKey = EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel)
        OilHeaters_Node.SelectedImageKey = EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_OPEN, enumImageSize._16x16pixel)
        OilHeaters_Node.ContextMenuStrip = _MainController.GenerateContextMenu_LevelCollection(BaseEquipmentType.WATERHEATER, BaseEquipmentType.BOILER)
        OilHeaters_Node.ContextMenuStrip.Tag = "OilHeater"
        If mobjBoilerRoomProject.BaseBoilerroom IsNot Nothing And mobjBoilerRoomProject.ProposedBoilerroom IsNot Nothing Then
            ' Oil heaters live in the same WaterHeaters collection and are split out by
            ' ContainsOilHeater and OilHeaterNameList, yet they still use the WATERHEATER
            ' equipment type.
            If mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters.ContainsOilHeater Or mobjBoilerRoomProject.ProposedBoilerroom.WaterHeaters.ContainsOilHeater Then
                AddEquipmentNodes(OilHeaters_Node, mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters.OilHeaterNameList, BaseEquipmentType.WATERHEATER)
                AddProposedEquipmentNodes(OilHeaters_Node, mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters.OilHeaterNameList, mobjBoilerRoomProject.ProposedBoilerroom.WaterHeaters.OilHeaterNameList, BaseEquipmentType.WATERHEATER)
            End If
        End If
        '-----Blowdown-----'
        If mobjBoilerRoomProject.BaseBoilerroom IsNot Nothing And mobjBoilerRoomProject.ProposedBoilerroom IsNot Nothing Then
            ' Unlike the first three folders, this folder exists only if either room has blowdown
            ' equipment; for example, base count 0 and proposed count 1 still creates it.
            If mobjBoilerRoomProject.BaseBoilerroom.Blowdowns.Count > 0 Or mobjBoilerRoomProject.ProposedBoilerroom.Blowdowns.Count > 0 Then
                BlowdownNode = New TreeNode
                NodeList.Add(BlowdownNode)
                marrRefTreeNodes.Add(BlowdownNode)
                BlowdownNode.Text = GetString(STR_BLOWDOWN_RECOVERY)
                BlowdownNode.Name = "nodeBlowdown Recovery"
                BlowdownNode.ImageKey = EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel)
                BlowdownNode.SelectedImageKey = EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel)
                ' No Tag is set on this menu, unlike the boiler, water-heater and oil-heater
                ' menus.
                BlowdownNode.ContextMenuStrip = _MainController.GenerateContextMenu_LevelCollection(BaseEquipmentType.BLOWDOWN, BaseEquipmentType.BOILER)
                AddEquipmentNodes(BlowdownNode, mobjBoilerRoomProject.BaseBoilerroom.Blowdowns.NameList, BaseEquipmentType.BLOWDOWN)
                AddProposedEquipmentNodes(BlowdownNode, mobjBoilerRoomProject.BaseBoilerroom.Blowdowns.NameList, mobjBoilerRoomProject.ProposedBoilerroom.Blowdowns.NameList, BaseEquipmentType.BLOWDOWN)
            End If
        End If
        '-----Condensing economizer-----'
        If mobjBoilerRoomProject.BaseBoilerroom IsNot Nothing And mobjBoilerRoomProject.ProposedBoilerroom IsNot Nothing Then
            ' Same rule as blowdown: the economizer folder appears when at least one room holds an
            ' economizer.
            If mobjBoilerRoomProject.BaseBoilerroom.Economizers.Count > 0 Or mobjBoilerRoomProject.ProposedBoilerroom.Economizers.Count > 0 Then
                EconomizerNode = New TreeNode
                NodeList.Add(EconomizerNode)
                marrRefTreeNodes.Add(EconomizerNode)
                EconomizerNode.Text = GetString(STR_CONDENSING_ECONOMIZERS)
                EconomizerNode.Name = "nodeCondensing Economizers"
                EconomizerNode.ImageKey = EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel)
                EconomizerNode.SelectedImageKey = EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel)
                EconomizerNode.ContextMenuStrip = _MainController.GenerateContextMenu_LevelCollection(BaseEquipmentType.ECONOMIZER, BaseEquipmentType.BOILER)
                AddEquipmentNodes(EconomizerNode, mobjBoilerRoomProject.BaseBoilerroom.Economizers.NameList, BaseEquipmentType.ECONOMIZER)
                AddProposedEquipmentNodes(EconomizerNode, mobjBoilerRoomProject.BaseBoilerroom.Economizers.NameList, mobjBoilerRoomProject.ProposedBoilerroom.Economizers.NameList, BaseEquipmentType.ECONOMIZER)
            End If
        End If
        '-----Flash condenser recovery-----'
        If mobjBoilerRoomProject.BaseBoilerroom IsNot Nothing And mobjBoilerRoomProject.ProposedBoilerroom IsNot Nothing Then
            ' Same rule again: at least one flash condenser in the base or proposed room is needed
            ' for this folder.
            If mobjBoilerRoomProject.BaseBoilerroom.FlashCondensers.Count > 0 Or mobjBoilerRoomProject.ProposedBoilerroom.FlashCondensers.Count > 0 Then
                FlashCondNode = New TreeNode
                NodeList.Add(FlashCondNode)
                marrRefTreeNodes.Add(FlashCondNode)
                FlashCondNode.Text = GetString(STR_FLASH_RECOVERY)
                FlashCondNode.Name = "nodeFlash Recovery"
                FlashCondNode.ImageKey = EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel)
                FlashCondNode.SelectedImageKey = EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel)
                FlashCondNode.ContextMenuStrip = _MainController.GenerateContextMenu_LevelCollection(BaseEquipmentType.FLASHCONDENSER, BaseEquipmentType.BOILER)
                AddEquipmentNodes(FlashCondNode, mobjBoilerRoomProject.BaseBoilerroom.FlashCondensers.NameList, BaseEquipmentType.FLASHCONDENSER)
                AddProposedEquipmentNodes(FlashCondNode, mobjBoilerRoomProject.BaseBoilerroom.FlashCondensers.NameList, mobjBoilerRoomProject.ProposedBoilerroom.FlashCondensers.NameList, BaseEquipmentType.FLASHCONDENSER)
            End If
        End If

        ' The colon puts both statements under the If, so the node is recorded only when it is
        ' added; NodeList(NodeList.Count - 1) is the node just appended.
        If DisplayUtilityHeatRecovery Then NodeList.Add(_MainController.GetUtilityHeatRecoveryNode) : marrRefTreeNodes.Add(NodeList(NodeList.Count - 1))

        ' The steam boiler folder is always added first, so the list is non-empty and the results
        ' summary node always ends the list.
        If NodeList.Count > 0 Then
            Dim mobjResultNode As New TreeNode
            NodeList.Add(mobjResultNode)
            marrRefTreeNodes.Add(mobjResultNode)
            mobjResultNode.Text = GetString(STR_RESULTS_SUMMARY)
            mobjResultNode.Name = "nodeResultsSummary"
            ' This Tag string matches the "nodeResultsSummary_Boiler" case in
            ' ShowControllerTreeItem, which opens the boiler results.
            mobjResultNode.Tag = "nodeResultsSummary_Boiler"
            mobjResultNode.ImageKey = EquipmentTypetoImageKey(BaseEquipmentType.RESULTS_SUMMARY, enumImageSize._16x16pixel)
            mobjResultNode.SelectedImageKey = EquipmentTypetoImageKey(BaseEquipmentType.RESULTS_SUMMARY, enumImageSize._16x16pixel)
        End If

        Return NodeList
    End Function

    ''' <summary>
    ''' Chooses the view from the node's type string; a name match on the localised resource string
    ''' takes priority over any type, and unknown types do nothing.
    ''' </summary>
    Overloads Overrides Sub ShowControllerTreeItem(ItemName As String, ItemType As String, OpenBeside As Boolean)
        ' GetString returns the text in the current language, so this match only works against
        ' node text built with the same resource.
        If ItemName = GetString(1033) Then
            AddBoilerResults(OpenBeside)
        Else
            Select Case ItemType
                ' Boiler nodes and other equipment nodes load in the same way; the trailing True
                ' is passed the same for both.
                Case "boilersEquipmentNode"
                    LoadEquipment(ItemName, OpenBeside, True)
                Case "equipmentNode"
                    LoadEquipment(ItemName, OpenBeside, True)
                Case "streamNode"
                    ShowHeatRecovery(ItemName, OpenBeside)
                Case "heatRecoveryStreamNode"
                    ' A heat-recovery stream opens without the OpenBeside choice, unlike every
                    ' other branch.
                    ShowHeatRecoveryStream(ItemName)
                Case "nodeResultsSummary_Boiler"
                    AddBoilerResults(OpenBeside)
            End Select
        End If
    End Sub

#End Region
    ''' <summary>
    ''' For use in MainController
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>use of the other method would required pre-load of all boiler room code</remarks>
    Shared Function ControllerTreeImageList() As ImageList
        ' Sets no image size or colour depth, so the ImageList defaults apply, and only the seven
        ' equipment icons are added, without the stream, results or folder icons.
        Dim trvImageList As New ImageList

        trvImageList.Images.Add(EquipmentTypetoImageKey(BaseEquipmentType.BOILER, enumImageSize._16x16pixel), EquipmentTypetoImage(BaseEquipmentType.BOILER, enumImageSize._16x16pixel))
        trvImageList.Images.Add(EquipmentTypetoImageKey(BaseEquipmentType.DEAERATOR, enumImageSize._16x16pixel), EquipmentTypetoImage(BaseEquipmentType.DEAERATOR, enumImageSize._16x16pixel))
        trvImageList.Images.Add(EquipmentTypetoImageKey(BaseEquipmentType.FEEDWATER, enumImageSize._16x16pixel), EquipmentTypetoImage(BaseEquipmentType.FEEDWATER, enumImageSize._16x16pixel))
        trvImageList.Images.Add(EquipmentTypetoImageKey(BaseEquipmentType.BLOWDOWN, enumImageSize._16x16pixel), EquipmentTypetoImage(BaseEquipmentType.BLOWDOWN, enumImageSize._16x16pixel))
        trvImageList.Images.Add(EquipmentTypetoImageKey(BaseEquipmentType.ECONOMIZER, enumImageSize._16x16pixel), EquipmentTypetoImage(BaseEquipmentType.ECONOMIZER, enumImageSize._16x16pixel))
        trvImageList.Images.Add(EquipmentTypetoImageKey(BaseEquipmentType.FLASHCONDENSER, enumImageSize._16x16pixel), EquipmentTypetoImage(BaseEquipmentType.FLASHCONDENSER, enumImageSize._16x16pixel))
        trvImageList.Images.Add(EquipmentTypetoImageKey(BaseEquipmentType.WATERHEATER, enumImageSize._16x16pixel), EquipmentTypetoImage(BaseEquipmentType.WATERHEATER, enumImageSize._16x16pixel))

        Return trvImageList
    End Function

End Class
End Namespace
