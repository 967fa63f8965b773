' Builds the thermal equipment section of the project tree and the production results table,
' comparing a base model with a proposed model. PopulateControllerTree saves which nodes are
' expanded, rebuilds the nodes through PopulateControllerNodes, and then restores the expansion
' state. PopulateControllerNodes fills a furnace folder and an economizer folder through
' AddEquipmentNodes and AddProposedEquipmentNodes, so equipment found in both models appears only
' once. GenerateProductionResults builds a root mass flow line with room totals and one child line
' per direct furnace. Each child line pairs base and proposed flow by furnace name, and a side
' missing a furnace or its charge shows zero.
Imports GalviNor.Integration.Framework.ThermalEquipment.Dryer
Imports GalviNor.Integration.Framework.BaseFramework.Equipment
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace
Imports GalviNor.Integration.Framework.ThermalEquipment.ThermalEquipment_Room
Imports GalviNor.Integration.Framework.BaseFramework

Namespace ThermalEquipment
    Partial Public Class ThermalEquipmentController
        Inherits BaseFramework.Controller.AComplexUtilityController



        ''' <summary>
        ''' Returns True as soon as either the base or the proposed model holds any equipment of any
        ''' kind, and False only when both are empty.
        ''' </summary>
        Private Function ContainsAtLeastOneEquipment() As Boolean

            If mobjModelBase.Equipments.Count > 0 Then Return True
            If mobjModelProposed.Equipments.Count > 0 Then Return True
            Return False
        End Function

        ''' <summary>
        ''' When Menu is Nothing, a new empty strip is returned and no items are added; otherwise
        ''' the two items are appended to the caller's strip and that same instance is returned.
        ''' </summary>
        Public Function GenerateContextMenu_LevelRoom(ByRef Menu As GalviNor.Util.Form.CustomContextMenuStrip) As GalviNor.Util.Form.CustomContextMenuStrip
            If Menu Is Nothing Then Return New Util.Form.CustomContextMenuStrip

            Dim mnuThermalEquipment As ToolStripMenuItem

            Dim ContainAtLeastOneEquipment As Boolean = ContainAtLeastOneThermalEquipment()
            'Thermal Equipment  

            mnuThermalEquipment = New ToolStripMenuItem(ResourcesUtil.GetString(STR_NEW_OVEN_DOTS, LanguageSelection.Current))
            ' The same local variable is reused for the second item, so each item gets its own
            ' handler and image before it is reassigned.
            AddHandler mnuThermalEquipment.Click, AddressOf AddNewThermalEquipment
            mnuThermalEquipment.Image = BaseMainController.EquipmentTypetoImage(BaseEquipmentType.DIRECTFURNANCE, enumImageSize._16x16pixel)

            Menu.Items.Add(mnuThermalEquipment)

            mnuThermalEquipment = New ToolStripMenuItem(ResourcesUtil.GetString(STR_NEW_ECONOMIZER_DOTS, LanguageSelection.Current))
            AddHandler mnuThermalEquipment.Click, AddressOf AddNewEconomizer
            mnuThermalEquipment.Image = BaseMainController.EquipmentTypetoImage(BaseEquipmentType.FURNACEECONOMIZER, enumImageSize._16x16pixel)
            Menu.Items.Add(mnuThermalEquipment)

            Return Menu
        End Function

        ''' <summary>
        ''' Returns top-level nodes in a fixed order: the furnace folder, the economizer folder, the
        ''' optional utility heat recovery node, and the result summary node last.
        ''' </summary>
        Public Function PopulateControllerNodes(Optional ByVal DisplayUtilityHeatRecovery As Boolean = True) As List(Of TreeNode)
            Dim lstControllerNodes As New List(Of TreeNode)
            Dim oNode As New TreeNode

            ' The node is put in the list before its properties are set; the list holds the
            ' reference, so later changes still show.
            lstControllerNodes.Add(oNode)
            oNode.Text = ResourcesUtil.GetString(STR_FURNACES, LanguageSelection.Current)
            oNode.Name = "nodeFurnaces"
            oNode.ImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel)
            oNode.SelectedImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_OPEN, enumImageSize._16x16pixel)
            oNode.ContextMenuStrip = _MainController.GenerateContextMenu_LevelCollection(BaseEquipmentType.DIRECTFURNANCE, BaseEquipmentType.THERMAL_EQUIPMENT)
            ' The guard checks the model's whole equipment count, not only furnaces, so an empty
            ' name list can still reach AddEquipmentNodes and it then adds nothing.
            If mobjModelBase.Equipments.Count > 0 Then
                AddEquipmentNodes(oNode, mobjModelBase.Room.GetEquipmentNames(BaseEquipmentType.DIRECTFURNANCE), BaseEquipmentType.DIRECTFURNANCE)
            End If
            If mobjModelProposed.Equipments.Count > 0 Then
                ' The base names are passed along with the proposed names so that furnaces already
                ' added from the base model are skipped, and each name appears only once under the
                ' folder.
                AddProposedEquipmentNodes(oNode, mobjModelBase.Room.GetEquipmentNames(BaseEquipmentType.DIRECTFURNANCE), mobjModelProposed.Room.GetEquipmentNames(BaseEquipmentType.DIRECTFURNANCE), BaseEquipmentType.DIRECTFURNANCE)
            End If

            oNode = New TreeNode
            ' This folder title is looked up by a numeric resource id instead of a named constant.
            oNode.Text = ResourcesUtil.GetString(1078, LanguageSelection.Current)
            oNode.Name = "nodeEconomizers"
            oNode.ImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel)
            oNode.SelectedImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_OPEN, enumImageSize._16x16pixel)
            oNode.ContextMenuStrip = _MainController.GenerateContextMenu_LevelCollection(BaseEquipmentType.FURNACEECONOMIZER, BaseEquipmentType.THERMAL_EQUIPMENT)
            If mobjModelBase.Equipments.Count > 0 Then
                AddEquipmentNodes(oNode, mobjModelBase.Room.GetEquipmentNames(BaseEquipmentType.FURNACEECONOMIZER), BaseEquipmentType.FURNACEECONOMIZER)
            End If
            If mobjModelProposed.Equipments.Count > 0 Then
                AddProposedEquipmentNodes(oNode, mobjModelBase.Room.GetEquipmentNames(BaseEquipmentType.FURNACEECONOMIZER), mobjModelProposed.Room.GetEquipmentNames(BaseEquipmentType.FURNACEECONOMIZER), BaseEquipmentType.FURNACEECONOMIZER)
            End If
            ' Unlike the furnace folder, this node is added to the list only after it is fully set
            ' up; the resulting order is the same.
            lstControllerNodes.Add(oNode)


            If DisplayUtilityHeatRecovery Then
                lstControllerNodes.Add(_MainController.GetUtilityHeatRecoveryNode())
            End If

            ' By this point the list already holds the two folder nodes, so this block appends the
            ' result summary node on every call.
            If lstControllerNodes.Count > 0 Then
                oNode = New TreeNode
                lstControllerNodes.Add(oNode)
                oNode.Text = ResourcesUtil.GetString(STR_RESULT_SUMMARY, LanguageSelection.Current)
                oNode.Name = "nodeResultsSummary"
                ' The Tag is built from a resource string without a language argument, while the
                ' Text uses the current language.
                oNode.Tag = "node" & ResourcesUtil.GetString(STR_RESULT_SUMMARY_NODE_PREFIX)
                oNode.ImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.RESULTS_SUMMARY, enumImageSize._16x16pixel)
                oNode.SelectedImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.RESULTS_SUMMARY, enumImageSize._16x16pixel)
            End If

            Return lstControllerNodes
        End Function

        ''' <summary>
        ''' Adds one child per name, in list order, under Node. Each child's Name is "node" plus the
        ''' equipment name, and its Tag is "equipmentNode". Duplicate names in the list would give
        ''' duplicate children.
        ''' </summary>
        Private Sub AddEquipmentNodes(ByVal Node As TreeNode, ByVal Names As List(Of String), ByVal EquipmentType As BaseEquipmentType)
            Dim oNode As TreeNode = Nothing

            For Each oName As String In Names
                oNode = New TreeNode
                oNode.Text = oName
                oNode.Name = "node" & oName
                oNode.Tag = "equipmentNode"
                oNode.ImageKey = BaseMainController.EquipmentTypetoImageKey(EquipmentType, enumImageSize._16x16pixel)
                oNode.SelectedImageKey = BaseMainController.EquipmentTypetoImageKey(EquipmentType, enumImageSize._16x16pixel)
                ' The per-equipment context menu is asked for with the generic EQUIPMENT type,
                ' whatever the EquipmentType that sets the icon.
                oNode.ContextMenuStrip = _MainController.GenerateContextMenu_LevelEquipment(oName, BaseEquipmentType.EQUIPMENT, True)
                Node.Nodes.Add(oNode)
            Next
        End Sub

        ''' <summary>
        ''' Each image is stored under the same key that nodes put in ImageKey, so a tree using this
        ''' list can resolve node icons by key.
        ''' </summary>
        Public Shared Function ControllerTreeImageList() As System.Windows.Forms.ImageList
            Dim lstImageListImageCollection As New System.Windows.Forms.ImageList

            lstImageListImageCollection.Images.Add(BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.DIRECTFURNANCE, enumImageSize._16x16pixel), BaseMainController.EquipmentTypetoImage(BaseEquipmentType.DIRECTFURNANCE, enumImageSize._16x16pixel))
            lstImageListImageCollection.Images.Add(BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.DIRECTDRYER, enumImageSize._16x16pixel), BaseMainController.EquipmentTypetoImage(BaseEquipmentType.DIRECTDRYER, enumImageSize._16x16pixel))
            lstImageListImageCollection.Images.Add(BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.INDIRECTFURNACE, enumImageSize._16x16pixel), BaseMainController.EquipmentTypetoImage(BaseEquipmentType.DIRECTFURNANCE, enumImageSize._16x16pixel))
            lstImageListImageCollection.Images.Add(BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.INDIRECTDRYER, enumImageSize._16x16pixel), BaseMainController.EquipmentTypetoImage(BaseEquipmentType.DIRECTDRYER, enumImageSize._16x16pixel))
            lstImageListImageCollection.Images.Add(BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.THERMAL_EQUIPMENT, enumImageSize._16x16pixel), BaseMainController.EquipmentTypetoImage(BaseEquipmentType.THERMAL_EQUIPMENT, enumImageSize._16x16pixel))

            Return lstImageListImageCollection
        End Function

        ''' <summary>
        ''' A missing or disposed tree is rebuilt first, so the caller always gets a usable TreeView
        ''' with the same identity across refreshes.
        ''' </summary>
        Public Function PopulateControllerTree() As TreeView
            Dim lstExpandedNodes As List(Of String)

            If mobjControllerTree Is Nothing Then InitializeControllerTree()
            If mobjControllerTree.IsDisposed Then InitializeControllerTree()

            ' The expanded node list must be captured before Nodes.Clear, or the expansion state
            ' would be lost when the nodes are rebuilt.
            lstExpandedNodes = BaseFramework.TreeViewHelper.ListExpandedNodes(mobjControllerTree)
            mobjControllerTree.Nodes.Clear()
            BaseFramework.TreeViewHelper.AddRangeTo(mobjControllerTree, PopulateControllerNodes)
            ' Expansion is restored only for rebuilt nodes that match the saved list, and
            ' ExpandTreeNodes then applies the controller's own expansion on top.
            BaseFramework.TreeViewHelper.ExpandNodes(mobjControllerTree, lstExpandedNodes)
            Me.ExpandTreeNodes()

            Return mobjControllerTree
        End Function

        ''' <summary>
        ''' Adds only the proposed names that are not in BaseNames. For example, with base {F1, F2}
        ''' and proposed {F2, F3}, only F3 is added here, because F1 and F2 came from
        ''' AddEquipmentNodes.
        ''' </summary>
        Private Sub AddProposedEquipmentNodes(ByVal Node As TreeNode, ByVal BaseNames As List(Of String), ByVal ProposedNames As List(Of String), ByVal EquipmentType As BaseEquipmentType)
            Dim oNode As TreeNode = Nothing
            For Each oName As String In ProposedNames
                If Not BaseNames.Contains(oName) Then
                    oNode = New TreeNode
                    oNode.Text = oName
                    oNode.Name = "node" & oName
                    oNode.Tag = "equipmentNode"
                    oNode.ImageKey = BaseMainController.EquipmentTypetoImageKey(EquipmentType, enumImageSize._16x16pixel)
                    oNode.SelectedImageKey = BaseMainController.EquipmentTypetoImageKey(EquipmentType, enumImageSize._16x16pixel)
                    oNode.ContextMenuStrip = _MainController.GenerateContextMenu_LevelEquipment(oName, BaseEquipmentType.EQUIPMENT, True)
                    Node.Nodes.Add(oNode)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Both hashtables are keyed by furnace name, and each value is passed to
        ''' CalculateDirectFurnaceProductFlowrate. The root line holds the room totals, and its
        ''' children hold the per-furnace figures.
        ''' </summary>
        Public Function GenerateProductionResults(ByVal HashTableChargeBase As Hashtable, ByVal HashTableChargeProposed As Hashtable) As AbstractLineNode
            Dim DecimalPrecision As Integer = 1
            Dim oLine As MeasureLineNode
            Dim oRootLine As New MeasureLineNode("Mass flow")
            Dim oProposedFurnace As IDirectFurnace = Nothing
            Dim oProductMassflowrateBase As New MassFlow(Decimal.MaxValue)
            Dim oProductMassflowrateProposed As New MassFlow(Decimal.MaxValue)
            Dim oBaseThermalEquipmentRoom As ThermalEquipmentRoom = mobjModelBase.Room
            Dim oProposedThermalEquipmentRoom As ThermalEquipmentRoom = mobjModelProposed.Room

            oRootLine.Topic = ResourcesUtil.GetString(STR_PRODUCTION_RESULTS, LanguageSelection.Current)
            oRootLine.Unit = GetThermalEquipmentResultsUnits(enumThermalEquipmentResults.Production)
            oRootLine.UnitsList = MassFlow.Unit.BaseUnit.Grouping(2)
            oRootLine.Tag = 0
            ' These room totals replace the placeholder values set above and become the root
            ' line's base and proposed figures.
            oProductMassflowrateBase = oBaseThermalEquipmentRoom.CalculateTotalProduction(HashTableChargeBase)
            oProductMassflowrateProposed = oProposedThermalEquipmentRoom.CalculateTotalProduction(HashTableChargeProposed)
            oRootLine.Base = oProductMassflowrateBase
            oRootLine.Proposed = oProductMassflowrateProposed

            ' The first pass covers every base direct furnace, so furnaces present in both models
            ' get one line that carries both figures.
            For Each oBaseFurnace As IDirectFurnace In oBaseThermalEquipmentRoom.Equipments.Filter(AddressOf DirectFurnace.IsFilter)
                oLine = New MeasureLineNode("Mass flow")
                oRootLine.Nodes.Add(oLine)
                oLine.Topic = oBaseFurnace.Name
                oLine.TopicLinked = True
                oLine.Unit = GetThermalEquipmentResultsUnits(enumThermalEquipmentResults.Production)
                oLine.UnitsList = MassFlow.Unit.BaseUnit.Grouping(2)
                oLine.Tag = 0
                ' A furnace with no charge entry shows zero metric tons per hour instead of
                ' failing. For example, if F1 is missing from HashTableChargeBase, its base value
                ' is 0 t/h.
                If HashTableChargeBase.ContainsKey(oBaseFurnace.Name) Then
                    oProductMassflowrateBase = ThermalEquipmentRoom.CalculateDirectFurnaceProductFlowrate(HashTableChargeBase(oBaseFurnace.Name))
                Else
                    oProductMassflowrateBase = New MassFlow(0, GalviNor.Units.MassFlow.Unit.MetricTonPerHour)
                End If
                oLine.Base = oProductMassflowrateBase
                oLine.DecimalPrecision = DecimalPrecision

                ' The proposed figure is matched by name. If the proposed room has no furnace with
                ' that name, the proposed value is 0 t/h even when the proposed hashtable has an
                ' entry for it.
                oProposedFurnace = oProposedThermalEquipmentRoom.Equipments.Find(oBaseFurnace.Name)
                If oProposedFurnace Is Nothing Then
                    oProductMassflowrateProposed = New MassFlow(0, GalviNor.Units.MassFlow.Unit.MetricTonPerHour)
                Else
                    If HashTableChargeProposed.ContainsKey(oBaseFurnace.Name) Then
                        oProductMassflowrateProposed = ThermalEquipmentRoom.CalculateDirectFurnaceProductFlowrate(HashTableChargeProposed(oBaseFurnace.Name))
                    Else
                        oProductMassflowrateProposed = New MassFlow(0, GalviNor.Units.MassFlow.Unit.MetricTonPerHour)
                    End If
                End If
                oLine.Proposed = oProductMassflowrateProposed
            Next

            ' The second pass adds lines only for furnaces found just in the proposed room, with a
            ' base value of zero. For example, with base {F1} and proposed {F1, F3}, only F3 gets
            ' a new line here.
            For Each oNewProposedFurnace As IDirectFurnace In oProposedThermalEquipmentRoom.Equipments.Filter(AddressOf DirectFurnace.IsFilter)
                ' This membership check uses mobjModelBase.Room directly, which is the same room
                ' held in oBaseThermalEquipmentRoom.
                If Not mobjModelBase.Room.Equipments.Contains(oNewProposedFurnace.Name) Then
                    oLine = New MeasureLineNode("Mass flow")
                    oRootLine.Nodes.Add(oLine)
                    oLine.Topic = oNewProposedFurnace.Name
                    oLine.TopicLinked = True
                    oLine.Unit = GetThermalEquipmentResultsUnits(enumThermalEquipmentResults.Production)
                    oLine.UnitsList = MassFlow.Unit.BaseUnit.Grouping(2)
                    oLine.Tag = 0
                    oLine.Base = New MassFlow(0, GalviNor.Units.MassFlow.Unit.MetricTonPerHour)
                    oLine.DecimalPrecision = DecimalPrecision
                    ' As in the first pass, a proposed-only furnace with no charge entry shows 0
                    ' t/h.
                    If HashTableChargeProposed.ContainsKey(oNewProposedFurnace.Name) Then
                        oProductMassflowrateProposed = ThermalEquipmentRoom.CalculateDirectFurnaceProductFlowrate(HashTableChargeProposed(oNewProposedFurnace.Name))
                    Else
                        oProductMassflowrateProposed = New MassFlow(0, GalviNor.Units.MassFlow.Unit.MetricTonPerHour)
                    End If
                    oLine.Proposed = oProductMassflowrateProposed
                End If
            Next

            Return oRootLine
        End Function

    End Class

End Namespace
