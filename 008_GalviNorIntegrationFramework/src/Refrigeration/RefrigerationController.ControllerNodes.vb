' Builds the refrigeration branch of the controller tree and routes clicks on it back to the
' matching views. PopulateControllerNodes returns the top-level nodes in display order. A
' compressor folder always comes first. Folders for desuperheaters, oil coolers, subcoolers and
' superchargers follow, each only when the base or proposed model has that equipment. An optional
' utility heat recovery node and a results summary node come last. The Tag strings set on the
' nodes are the item types that ShowControllerTreeItem later switches on. The node image keys come
' from the same EquipmentTypetoImageKey calls that ControllerTreeImageList uses to register its
' images.
Imports System.Windows.Forms
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller

Namespace Refrigeration
    Partial Public Class RefrigerationController
        Inherits AComplexUtilityController
        Implements IRefrigerationResultsBuilderToControllerTunnel

#Region " Strings "

#End Region

#Region "IControllerTunnel"


        ''' <summary>
        ''' Merges the equipment names of the base and proposed models into one child list per type.
        ''' Base names come first, then proposed-only names. For example, base compressors {A, B}
        ''' and proposed compressors {B, C} give the children A, B, C. The returned list order is
        ''' compressors, then the desuperheater, oil cooler, subcooler and supercharger folders that
        ''' exist, then heat recovery when requested, then the results summary.
        ''' </summary>
        Public Function PopulateControllerNodes(Optional DisplayUtilityHeatRecovery As Boolean = True) As List(Of TreeNode)

            ' The order in which nodes are added to this list is the order the caller receives
            ' them.
            Dim lstNodes As New List(Of TreeNode)

            ' The compressor folder is created unconditionally. If neither model has compressors,
            ' it still appears, with no children but with its collection-level context menu.
            Dim nodeCompressor As New TreeNode
            ' The folder is added to the list before it is filled. TreeNode is a reference type,
            ' so the children added later are part of the node that was returned.
            lstNodes.Add(nodeCompressor)

            ' The folder label is looked up in the default language selection, not in a language
            ' chosen per call.
            nodeCompressor.Text = LanguageResources.ResourcesUtil.GetString(STR_COMPRESSORS, LanguageResources.LanguageSelection.Default)
            nodeCompressor.Name = "nodeCompressors"

            ' Folders use the closed-folder key for both the normal and selected images, so the
            ' icon does not change when the folder is selected.
            nodeCompressor.ImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel)
            nodeCompressor.SelectedImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel)


            ' The collection-level menu is built for the compressor type, with refrigeration
            ' passed as the parent type.
            nodeCompressor.ContextMenuStrip = _MainController.GenerateContextMenu_LevelCollection(BaseEquipmentType.COMPRESSORREFRIGERATION, BaseEquipmentType.REFRIGERATION)

            ' The base model is walked first, so its equipment always precedes proposed-only
            ' equipment under the folder.
            For Each strEquipmentName In Me.mobjModelBase.Room.GetEquipmentNames(BaseEquipmentType.COMPRESSORREFRIGERATION)
                Dim equipmentNode As New TreeNode
                equipmentNode.Text = strEquipmentName
                ' The node Name is the prefix "node" plus the equipment name, so equipment "Comp1"
                ' gets the Name "nodeComp1". The visible Text stays the bare equipment name.
                equipmentNode.Name = "node" + strEquipmentName
                ' "equipmentNode" is the item type that ShowControllerTreeItem maps to
                ' ShowEquipment.
                equipmentNode.Tag = "equipmentNode"

                equipmentNode.ImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.COMPRESSORREFRIGERATION, enumImageSize._16x16pixel)
                equipmentNode.SelectedImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.COMPRESSORREFRIGERATION, enumImageSize._16x16pixel)


                ' Each equipment node gets its own context menu, built from its name and type.
                equipmentNode.ContextMenuStrip = _MainController.GenerateContextMenu_LevelEquipment(strEquipmentName, BaseEquipmentType.COMPRESSORREFRIGERATION, True)

                nodeCompressor.Nodes.Add(equipmentNode)
            Next

            '' Dev1160-Add equipement in controller when user add equipment from proposed model 
            For Each strEquipmentName In Me.mobjModelProposed.Room.GetEquipmentNames(BaseEquipmentType.COMPRESSORREFRIGERATION)
                ' Skips names the base loop already added, so equipment present in both models
                ' appears once. The base name list is fetched again for every proposed name.
                ' Duplicates inside the proposed list itself are not filtered.
                If Me.mobjModelBase.Room.GetEquipmentNames(BaseEquipmentType.COMPRESSORREFRIGERATION).Contains(strEquipmentName) = False Then
                    Dim equipmentNode As New TreeNode
                    equipmentNode.Text = strEquipmentName
                    equipmentNode.Name = "node" + strEquipmentName
                    equipmentNode.Tag = "equipmentNode"

                    equipmentNode.ImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.COMPRESSORREFRIGERATION, enumImageSize._16x16pixel)
                    equipmentNode.SelectedImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.COMPRESSORREFRIGERATION, enumImageSize._16x16pixel)


                    equipmentNode.ContextMenuStrip = _MainController.GenerateContextMenu_LevelEquipment(strEquipmentName, BaseEquipmentType.COMPRESSORREFRIGERATION, True)

                    nodeCompressor.Nodes.Add(equipmentNode)
                End If
            Next


            ' The desuperheater folder exists only if either model has at least one desuperheater.
            ' VB's Or does not short-circuit, so both counts are always evaluated.
            If Me.mobjModelBase.Room.GetEquipmentNames(BaseEquipmentType.DESUPERHEATER).Count > 0 Or Me.mobjModelProposed.Room.GetEquipmentNames(BaseEquipmentType.DESUPERHEATER).Count > 0 Then

                ' Like the compressor folder, this node is added to the list first and filled
                ' afterwards.
                Dim nodeDesuperheaters As New TreeNode
                lstNodes.Add(nodeDesuperheaters)

                nodeDesuperheaters.Text = LanguageResources.ResourcesUtil.GetString(STR_DESUPERHEATERS, LanguageResources.LanguageSelection.Default)
                nodeDesuperheaters.Name = "nodeDesuperheaters"

                nodeDesuperheaters.ImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel)
                nodeDesuperheaters.SelectedImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel)


                ' Same collection-level menu pattern, here for the desuperheater type.
                nodeDesuperheaters.ContextMenuStrip = _MainController.GenerateContextMenu_LevelCollection(BaseEquipmentType.DESUPERHEATER, BaseEquipmentType.REFRIGERATION)

                ' Base desuperheaters come first, using the same Name and Tag scheme as the
                ' compressor children.
                For Each strEquipmentName In Me.mobjModelBase.Room.GetEquipmentNames(BaseEquipmentType.DESUPERHEATER)
                    Dim equipmentNode As New TreeNode
                    equipmentNode.Text = strEquipmentName
                    equipmentNode.Name = "node" + strEquipmentName
                    equipmentNode.Tag = "equipmentNode"

                    equipmentNode.ImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.DESUPERHEATER, enumImageSize._16x16pixel)
                    equipmentNode.SelectedImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.DESUPERHEATER, enumImageSize._16x16pixel)

                    equipmentNode.ContextMenuStrip = _MainController.GenerateContextMenu_LevelEquipment(strEquipmentName, BaseEquipmentType.DESUPERHEATER, True)

                    nodeDesuperheaters.Nodes.Add(equipmentNode)
                Next

                ''Dev1160- Add equipment in controller when user add new equipment from proposed model
                For Each strEquipmentName In Me.mobjModelProposed.Room.GetEquipmentNames(BaseEquipmentType.DESUPERHEATER)
                    ' Adds proposed-only desuperheaters. With base {D1} and proposed {D1, D2},
                    ' only D2 is added here.
                    If Me.mobjModelBase.Room.GetEquipmentNames(BaseEquipmentType.DESUPERHEATER).Contains(strEquipmentName) = False Then
                        Dim equipmentNode As New TreeNode
                        equipmentNode.Text = strEquipmentName
                        equipmentNode.Name = "node" + strEquipmentName
                        equipmentNode.Tag = "equipmentNode"

                        equipmentNode.ImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.DESUPERHEATER, enumImageSize._16x16pixel)
                        equipmentNode.SelectedImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.DESUPERHEATER, enumImageSize._16x16pixel)

                        equipmentNode.ContextMenuStrip = _MainController.GenerateContextMenu_LevelEquipment(strEquipmentName, BaseEquipmentType.DESUPERHEATER, True)

                        nodeDesuperheaters.Nodes.Add(equipmentNode)
                    End If
                Next

            End If

            ' The oil cooler folder follows the same rule: it is created only when the base or
            ' proposed room lists any oil cooler.
            If Me.mobjModelBase.Room.GetEquipmentNames(BaseEquipmentType.OILCOOLERREFRIGERATION).Count > 0 Or Me.mobjModelProposed.Room.GetEquipmentNames(BaseEquipmentType.OILCOOLERREFRIGERATION).Count > 0 Then

                Dim nodeOilcoolers As New TreeNode
                lstNodes.Add(nodeOilcoolers)

                nodeOilcoolers.Text = LanguageResources.ResourcesUtil.GetString(STR_OIL_COOLERS, LanguageResources.LanguageSelection.Default)
                nodeOilcoolers.Name = "nodeOilcoolers"

                nodeOilcoolers.ImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel)
                nodeOilcoolers.SelectedImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel)


                ' Collection-level menu for the oil cooler type, with refrigeration as the parent
                ' type.
                nodeOilcoolers.ContextMenuStrip = _MainController.GenerateContextMenu_LevelCollection(BaseEquipmentType.OILCOOLERREFRIGERATION, BaseEquipmentType.REFRIGERATION)

                ' Base oil coolers come first.
                For Each strEquipmentName In Me.mobjModelBase.Room.GetEquipmentNames(BaseEquipmentType.OILCOOLERREFRIGERATION)
                    Dim equipmentNode As New TreeNode
                    equipmentNode.Text = strEquipmentName
                    equipmentNode.Name = "node" + strEquipmentName
                    equipmentNode.Tag = "equipmentNode"

                    equipmentNode.ImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.OILCOOLERREFRIGERATION, enumImageSize._16x16pixel)
                    equipmentNode.SelectedImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.OILCOOLERREFRIGERATION, enumImageSize._16x16pixel)

                    equipmentNode.ContextMenuStrip = _MainController.GenerateContextMenu_LevelEquipment(strEquipmentName, BaseEquipmentType.OILCOOLERREFRIGERATION, True)

                    nodeOilcoolers.Nodes.Add(equipmentNode)
                Next


                ''Dev1160- Add equipment in controller when user add new equipment from proposed model 
                For Each strEquipmentName In Me.mobjModelProposed.Room.GetEquipmentNames(BaseEquipmentType.OILCOOLERREFRIGERATION)
                    ' A proposed oil cooler is added only if the base list does not already
                    ' contain its name.
                    If Me.mobjModelBase.Room.GetEquipmentNames(BaseEquipmentType.OILCOOLERREFRIGERATION).Contains(strEquipmentName) = False Then
                        Dim equipmentNode As New TreeNode
                        equipmentNode.Text = strEquipmentName
                        equipmentNode.Name = "node" + strEquipmentName
                        equipmentNode.Tag = "equipmentNode"

                        equipmentNode.ImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.OILCOOLERREFRIGERATION, enumImageSize._16x16pixel)
                        equipmentNode.SelectedImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.OILCOOLERREFRIGERATION, enumImageSize._16x16pixel)

                        equipmentNode.ContextMenuStrip = _MainController.GenerateContextMenu_LevelEquipment(strEquipmentName, BaseEquipmentType.OILCOOLERREFRIGERATION, True)

                        nodeOilcoolers.Nodes.Add(equipmentNode)
                    End If
                Next

            End If

            ' The subcooler folder is created only when either model has subcoolers. An empty type
            ' produces no folder, unlike compressors.
            If Me.mobjModelBase.Room.GetEquipmentNames(BaseEquipmentType.SUBCOOLER).Count > 0 Or Me.mobjModelProposed.Room.GetEquipmentNames(BaseEquipmentType.SUBCOOLER).Count > 0 Then

                Dim nodeSubcoolers As New TreeNode
                lstNodes.Add(nodeSubcoolers)

                nodeSubcoolers.Text = LanguageResources.ResourcesUtil.GetString(STR_SUBCOOLERS, LanguageResources.LanguageSelection.Default)
                nodeSubcoolers.Name = "nodeSubcoolers"

                nodeSubcoolers.ImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel)
                nodeSubcoolers.SelectedImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel)


                ' Collection-level menu for the subcooler type.
                nodeSubcoolers.ContextMenuStrip = _MainController.GenerateContextMenu_LevelCollection(BaseEquipmentType.SUBCOOLER, BaseEquipmentType.REFRIGERATION)

                ' Base subcoolers come first, each tagged as an equipment node.
                For Each strEquipmentName In Me.mobjModelBase.Room.GetEquipmentNames(BaseEquipmentType.SUBCOOLER)
                    Dim equipmentNode As New TreeNode
                    equipmentNode.Text = strEquipmentName
                    equipmentNode.Name = "node" + strEquipmentName
                    equipmentNode.Tag = "equipmentNode"

                    equipmentNode.ImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.SUBCOOLER, enumImageSize._16x16pixel)
                    equipmentNode.SelectedImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.SUBCOOLER, enumImageSize._16x16pixel)

                    equipmentNode.ContextMenuStrip = _MainController.GenerateContextMenu_LevelEquipment(strEquipmentName, BaseEquipmentType.SUBCOOLER, True)

                    nodeSubcoolers.Nodes.Add(equipmentNode)
                Next

                ''Dev1160- Add equipment in controller when user add new equipment from proposed model 
                For Each strEquipmentName In Me.mobjModelProposed.Room.GetEquipmentNames(BaseEquipmentType.SUBCOOLER)
                    ' Skips subcoolers already listed from the base model.
                    If Me.mobjModelBase.Room.GetEquipmentNames(BaseEquipmentType.SUBCOOLER).Contains(strEquipmentName) = False Then
                        Dim equipmentNode As New TreeNode
                        equipmentNode.Text = strEquipmentName
                        equipmentNode.Name = "node" + strEquipmentName
                        equipmentNode.Tag = "equipmentNode"

                        equipmentNode.ImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.SUBCOOLER, enumImageSize._16x16pixel)
                        equipmentNode.SelectedImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.SUBCOOLER, enumImageSize._16x16pixel)

                        equipmentNode.ContextMenuStrip = _MainController.GenerateContextMenu_LevelEquipment(strEquipmentName, BaseEquipmentType.SUBCOOLER, True)

                        nodeSubcoolers.Nodes.Add(equipmentNode)
                    End If
                Next

            End If

            ' The supercharger folder is the last equipment folder, again created only when either
            ' model has at least one supercharger.
            If Me.mobjModelBase.Room.GetEquipmentNames(BaseEquipmentType.SUPERCHARGER).Count > 0 Or Me.mobjModelProposed.Room.GetEquipmentNames(BaseEquipmentType.SUPERCHARGER).Count > 0 Then

                Dim nodeSuperchargers As New TreeNode
                lstNodes.Add(nodeSuperchargers)

                nodeSuperchargers.Text = LanguageResources.ResourcesUtil.GetString(STR_SUPERCHARGERS, LanguageResources.LanguageSelection.Default)
                nodeSuperchargers.Name = "nodeSuperchargers"

                nodeSuperchargers.ImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel)
                nodeSuperchargers.SelectedImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel)


                ' Collection-level menu for the supercharger type.
                nodeSuperchargers.ContextMenuStrip = _MainController.GenerateContextMenu_LevelCollection(BaseEquipmentType.SUPERCHARGER, BaseEquipmentType.REFRIGERATION)

                ' Base superchargers come first.
                For Each strEquipmentName In Me.mobjModelBase.Room.GetEquipmentNames(BaseEquipmentType.SUPERCHARGER)
                    Dim equipmentNode As New TreeNode
                    equipmentNode.Text = strEquipmentName
                    equipmentNode.Name = "node" + strEquipmentName
                    equipmentNode.Tag = "equipmentNode"

                    equipmentNode.ImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.SUPERCHARGER, enumImageSize._16x16pixel)
                    equipmentNode.SelectedImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.SUPERCHARGER, enumImageSize._16x16pixel)

                    equipmentNode.ContextMenuStrip = _MainController.GenerateContextMenu_LevelEquipment(strEquipmentName, BaseEquipmentType.SUPERCHARGER, True)

                    nodeSuperchargers.Nodes.Add(equipmentNode)
                Next

                ''Dev1160- Add equipment in controller when user add new equipment from proposed model 
                For Each strEquipmentName In Me.mobjModelProposed.Room.GetEquipmentNames(BaseEquipmentType.SUPERCHARGER)
                    ' Adds only superchargers that exist in the proposed model alone.
                    If Me.mobjModelBase.Room.GetEquipmentNames(BaseEquipmentType.SUPERCHARGER).Contains(strEquipmentName) = False Then
                        Dim equipmentNode As New TreeNode
                        equipmentNode.Text = strEquipmentName
                        equipmentNode.Name = "node" + strEquipmentName
                        equipmentNode.Tag = "equipmentNode"

                        equipmentNode.ImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.SUPERCHARGER, enumImageSize._16x16pixel)
                        equipmentNode.SelectedImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.SUPERCHARGER, enumImageSize._16x16pixel)

                        equipmentNode.ContextMenuStrip = _MainController.GenerateContextMenu_LevelEquipment(strEquipmentName, BaseEquipmentType.SUPERCHARGER, True)

                        nodeSuperchargers.Nodes.Add(equipmentNode)
                    End If
                Next

            End If

            ' The heat recovery node is supplied by the main controller and is included by
            ' default. It sits after every equipment folder and before the results summary.
            If DisplayUtilityHeatRecovery Then
                lstNodes.Add(_MainController.GetUtilityHeatRecoveryNode())
            End If

            ' The results summary node is always the last node in the returned list.
            Dim nodeResultsSummary As New TreeNode
            lstNodes.Add(nodeResultsSummary)

            nodeResultsSummary.Text = LanguageResources.ResourcesUtil.GetString(STR_RESULTS_SUMMARY, LanguageResources.LanguageSelection.Default)
            nodeResultsSummary.Name = "nodeResultsSummary"
            ' The Tag is "nodeResultsSummary_Refrigeration" rather than the node Name.
            ' ShowControllerTreeItem matches this Tag value to open the global results.
            nodeResultsSummary.Tag = "nodeResultsSummary_Refrigeration"
            ' This node uses the results summary icon key instead of the folder key.
            nodeResultsSummary.ImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.RESULTS_SUMMARY, enumImageSize._16x16pixel)
            nodeResultsSummary.SelectedImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.RESULTS_SUMMARY, enumImageSize._16x16pixel)

            Return lstNodes

        End Function

        ''' <summary>
        ''' Dispatches a tree selection to a view. First, an item whose name equals the localized
        ''' refrigeration results string always opens the global results, whatever its type.
        ''' Otherwise the item type picks the view. Folder nodes carry no Tag, and any unlisted type
        ''' matches no case, so nothing happens for them. PopulateControllerNodes sets neither
        ''' "streamNode" nor "heatRecoveryStreamNode".
        ''' </summary>
        Public Overrides Sub ShowControllerTreeItem(ItemName As String, ItemType As String, OpenBeside As Boolean)
            ' The name check uses the default language selection. An item name in another language
            ' will not match here and falls through to the type switch.
            If ItemName = LanguageResources.ResourcesUtil.GetString(STR_REFRIGERATION_RESULTS, LanguageResources.LanguageSelection.Default) Then
                Me.ShowGlobalResults(OpenBeside)
            Else
                Select Case ItemType
                    Case "equipmentNode"
                        Me.ShowEquipment(ItemName, OpenBeside)
                    Case "streamNode"
                        Me.ShowStream(ItemName, OpenBeside)
                    ' Heat recovery streams open through ShowStreamNEW, a separate method from the
                    ' plain stream view.
                    Case "heatRecoveryStreamNode"
                        Me.ShowStreamNEW(ItemName, OpenBeside)
                    ' This case is reached by the Tag set on the results summary node above.
                    ' OpenBeside is passed through unchanged to every target view.
                    Case "nodeResultsSummary_Refrigeration"
                        Me.ShowGlobalResults(OpenBeside)
                End Select
            End If

        End Sub

        ''' <summary>
        ''' A shared method that builds a new ImageList on each call. Each image is stored under the
        ''' key that EquipmentTypetoImageKey gives for its type, so nodes using those keys resolve
        ''' their icons in this list. Only the five equipment types are registered here. The folder
        ''' and results summary keys set on nodes are not added by this method.
        ''' </summary>
        Shared Function ControllerTreeImageList() As ImageList
            Dim list As New ImageList

            ' The key and the image are requested with the same type and size, which keeps the
            ' lookup key and the stored bitmap paired.
            list.Images.Add(BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.COMPRESSORREFRIGERATION, enumImageSize._16x16pixel), BaseMainController.EquipmentTypetoImage(BaseEquipmentType.COMPRESSORREFRIGERATION, enumImageSize._16x16pixel))
            list.Images.Add(BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.DESUPERHEATER, enumImageSize._16x16pixel), BaseMainController.EquipmentTypetoImage(BaseEquipmentType.DESUPERHEATER, enumImageSize._16x16pixel))
            list.Images.Add(BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.OILCOOLERREFRIGERATION, enumImageSize._16x16pixel), BaseMainController.EquipmentTypetoImage(BaseEquipmentType.OILCOOLERREFRIGERATION, enumImageSize._16x16pixel))
            list.Images.Add(BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.SUBCOOLER, enumImageSize._16x16pixel), BaseMainController.EquipmentTypetoImage(BaseEquipmentType.SUBCOOLER, enumImageSize._16x16pixel))
            list.Images.Add(BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.SUPERCHARGER, enumImageSize._16x16pixel), BaseMainController.EquipmentTypetoImage(BaseEquipmentType.SUPERCHARGER, enumImageSize._16x16pixel))
            ' The caller receives a fresh list, with ImageList's default image size, from every
            ' call.
            Return list

        End Function

#End Region

    End Class

End Namespace
