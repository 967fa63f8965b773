' Fills the losses section of the direct furnace form from two results structures, one for the
' base furnace and one for the proposed furnace. Flue-gas totals and the CO and H2 losses go into
' text boxes, converted to the unit picked in each unit combo box. Wall, cooling-system and
' opening losses become three MeasureLineNode trees. The cooling-system and opening trees get one
' child per circuit or opening. The base pass must run first because it creates the children, and
' the proposed pass then fills them by index or appends new ones.
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl

Namespace ThermalEquipment.Direct_Furnace
Partial Public Class frmDirectFurnace
    Inherits System.Windows.Forms.Form
    Implements Global.GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System.IBoilerForm(Of DirectFurnace), IForm, IMultiLangualForm, IHelpForm

#Region "Constants"

#End Region

#Region "Variables"

#End Region

#Region "Controls"

#End Region

#Region "Private methods"
    ''' <summary>
    ''' Both reports are always passed in, but each side is only read when its furnace object is
    ''' set. A side whose furnace is absent has its text boxes blanked and Decimal.MaxValue placed
    ''' on its node values.
    ''' </summary>
    Private Sub GenerateLossesReport(ByVal BaseReport As structDirectFurnaceLossesResults, ByVal ProposedReport As structDirectFurnaceLossesResults)

        'get unit
        Dim TotalLossesUnit As Units.HeatLoad.Unit = Me.UcCoolFluegasesTotalLosses.ComboBox1.SelectedItem
        ' With no unit selected in the combo box, the base heat-load unit is used so the Value
        ' conversion below always has a unit. The same fallback applies to the three lines that
        ' follow.
        If TotalLossesUnit Is Nothing Then TotalLossesUnit = Units.HeatLoad.Unit.BaseUnit
        Dim CoLossesUnit As Units.HeatLoad.Unit = Me.UcCoolFluegasesCOLosses.ComboBox1.SelectedItem
        If CoLossesUnit Is Nothing Then CoLossesUnit = Units.HeatLoad.Unit.BaseUnit
        Dim H2LossesUnit As Units.HeatLoad.Unit = Me.UcCoolFluegasesH2Losses.ComboBox1.SelectedItem
        If H2LossesUnit Is Nothing Then H2LossesUnit = Units.HeatLoad.Unit.BaseUnit
        Dim TotalLossesFromFlueGasesUnit As Units.HeatLoad.Unit = Me.ucCoolFluegasesHeatLosses.ComboBox1.SelectedItem
        If TotalLossesFromFlueGasesUnit Is Nothing Then TotalLossesFromFlueGasesUnit = Units.HeatLoad.Unit.BaseUnit

        'Create Measure LineNode to Show result
        Dim objRadiationLossesNode As New MeasureLineNode("Heat load")
        ' New nodes are built on every call, so children from a previous run never carry over into
        ' this report.
        Dim objCoolingCircuitLossesNode As New MeasureLineNode("Heat load")
        Dim objOpeningLossesNode As New MeasureLineNode("Heat load")


        ' These hold the child node currently being built or reused inside the loops. Both sides
        ' share them.
        Dim objCoolingSystemNode As MeasureLineNode = Nothing
        Dim objOpeningNode As MeasureLineNode = Nothing

        'Insert title
        objRadiationLossesNode.Topic = ResourcesUtil.GetString(STR_TOPIC_WALLS_LOSSES)
        ' The display unit comes from the unit manager, looked up by equipment type and a numeric
        ' key. The list of selectable units is the heat-load group from the base unit.
        objRadiationLossesNode.Unit = Me.mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 128)
        objRadiationLossesNode.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(1)

        objCoolingCircuitLossesNode.Topic = ResourcesUtil.GetString(STR_TOPIC_COOLING_SYSTEM_LOSSES)
        ' Key 127 is also used for every cooling circuit child node, so parent and children start
        ' in the same unit.
        objCoolingCircuitLossesNode.Unit = Me.mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 127)
        objCoolingCircuitLossesNode.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(1)

        objOpeningLossesNode.Topic = ResourcesUtil.GetString(STR_TOPIC_OPENINGS_LOSSES)
        ' Key 124 is also used for every opening child node.
        objOpeningLossesNode.Unit = Me.mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 124)
        objOpeningLossesNode.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(1)

        'Base
        If Me.mobjBaseDirectFurnace Is Nothing Then

            'Reset all value in case of recheck
            Me.txtBaseFluegasTotalLosses.Text = ""
            Me.txtBaseFluegasCOLosses.Text = ""
            Me.txtBaseFluegasH2Losses.Text = ""
            Me.txtBaseFluegasesHeatLosses.Text = ""
            ' Without a base furnace, the three totals get Decimal.MaxValue on the base side. The
            ' text boxes are cleared so values from an earlier calculation do not remain.
            objRadiationLossesNode.Base = New HeatLoad(Decimal.MaxValue)
            objCoolingCircuitLossesNode.Base = New HeatLoad(Decimal.MaxValue)
            objOpeningLossesNode.Base = New HeatLoad(Decimal.MaxValue)
        Else

            'Get Total losses
            Me.txtBaseFluegasTotalLosses.Text = UtilModule.FormatNumber(BaseReport.TotalLosses.Value(TotalLossesUnit), 1)

            'Get CO losses
            Me.txtBaseFluegasCOLosses.Text = UtilModule.FormatNumber(BaseReport.LossesFromCO.Value(CoLossesUnit), 1)


            'Get H2 losses
            Me.txtBaseFluegasH2Losses.Text = UtilModule.FormatNumber(BaseReport.LossesFromH2.Value(H2LossesUnit), 1)

            'Get Total losses from flue gases
            Me.txtBaseFluegasesHeatLosses.Text = UtilModule.FormatNumber(BaseReport.TotalLossesFromFlueGases.Value(TotalLossesFromFlueGasesUnit), 1)

            'Display Radiation losses (wall loosses)
            objRadiationLossesNode.Base = New HeatLoad(BaseReport.TotalRadiationLosses)

            ' The totals are wrapped as HeatLoad values taken straight from the report fields,
            ' with no unit conversion here.
            objCoolingCircuitLossesNode.Base = New HeatLoad(BaseReport.TotalCoolingCircuitLosses)

            objOpeningLossesNode.Base = New HeatLoad(BaseReport.TotalLossesOpenings)
            'Display Cooling system loses by cooling circuit
            Dim i As Integer
            ' One child is added per base cooling circuit, in report order, so child index i
            ' matches circuit index i. The proposed pass depends on this.
            For i = 0 To BaseReport.LossesCoolingCircuits.Count - 1
                objCoolingSystemNode = New MeasureLineNode("Heat load")
                objCoolingSystemNode.Topic = ResourcesUtil.GetString(STR_COOLING_SYSTEM_TITLE) _
                                            & " " & UtilModule.FormatNumber(New Decimal(i + 1), 0)
                objCoolingSystemNode.Unit = Me.mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 127)
                objCoolingSystemNode.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(1)
                objCoolingSystemNode.Base = New HeatLoad(BaseReport.LossesCoolingCircuits(i))
                ' The proposed side is preset to Decimal.MaxValue. If the proposed report has
                ' fewer circuits, the remaining children keep this value; otherwise the proposed
                ' loop below overwrites it.
                objCoolingSystemNode.Proposed = New HeatLoad(Decimal.MaxValue)
                objCoolingCircuitLossesNode.Nodes.Add(objCoolingSystemNode)
            Next
            'Display openings
            For i = 0 To BaseReport.LosseOpening.Count - 1
                objOpeningNode = New MeasureLineNode("Heat load")
                objOpeningNode.Topic = ResourcesUtil.GetString(STR_OPENING_TITLE) _
                                            & UtilModule.FormatNumber(New Decimal(i + 1), 0)
                objOpeningNode.Unit = Me.mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 124)
                objOpeningNode.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(1)
                objOpeningNode.Base = New HeatLoad(BaseReport.LosseOpening(i))
                objOpeningNode.Proposed = New HeatLoad(Decimal.MaxValue)
                objOpeningLossesNode.Nodes.Add(objOpeningNode)
            Next
        End If
        'Proposed
        If Me.mobjProposedDirectFurnace Is Nothing Then

            'Reset value in case
            Me.txtProposedFluegasTotalLosses.Text = ""
            Me.txtProposedFluegasCOLosses.Text = ""
            Me.txtProposedFluegasH2Losses.Text = ""
            Me.txtProposedFluegasesHeatLosses.Text = ""
            objRadiationLossesNode.Proposed = New HeatLoad(Decimal.MaxValue)
            objCoolingCircuitLossesNode.Proposed = New HeatLoad(Decimal.MaxValue)
            objOpeningLossesNode.Proposed = New HeatLoad(Decimal.MaxValue)
        Else

            'Get Total losses
            Me.txtProposedFluegasTotalLosses.Text = UtilModule.FormatNumber(ProposedReport.TotalLosses.Value(TotalLossesUnit), 1)

            'Get CO losses
            Me.txtProposedFluegasCOLosses.Text = UtilModule.FormatNumber(ProposedReport.LossesFromCO.Value(CoLossesUnit), 1)


            'Get H2 losses
            Me.txtProposedFluegasH2Losses.Text = UtilModule.FormatNumber(ProposedReport.LossesFromH2.Value(H2LossesUnit), 1)

            'Get Total losses from flue gases
            Me.txtProposedFluegasesHeatLosses.Text = UtilModule.FormatNumber(ProposedReport.TotalLossesFromFlueGases.Value(TotalLossesFromFlueGasesUnit), 1)

            'Display Radiation losses (wall loosses)
            objRadiationLossesNode.Proposed = New HeatLoad(ProposedReport.TotalRadiationLosses)
            'Display four total cooling losses
            objCoolingCircuitLossesNode.Proposed = New HeatLoad(ProposedReport.TotalCoolingCircuitLosses)

            objOpeningLossesNode.Proposed = New HeatLoad(ProposedReport.TotalLossesOpenings)
            'Display cooling circuit losses
            Dim i As Integer
            For i = 0 To ProposedReport.LossesCoolingCircuits.Count - 1
                ' An existing child is reused when the base pass created one at this index. For
                ' example, with 2 base circuits and 3 proposed ones, indexes 0 and 1 are reused
                ' and index 2 is appended with Decimal.MaxValue as its base value.
                If Me.mobjBaseDirectFurnace IsNot Nothing And BaseReport.LossesCoolingCircuits.Count > i Then
                    objCoolingSystemNode = DirectCast(objCoolingCircuitLossesNode.Nodes(i), MeasureLineNode)
                Else
                    objCoolingSystemNode = New MeasureLineNode("Heat load")
                    objCoolingSystemNode.Topic = ResourcesUtil.GetString(STR_COOLING_SYSTEM_TITLE) _
                                               & " " & UtilModule.FormatNumber(New Decimal(i + 1), 0)
                    objCoolingSystemNode.Unit = Me.mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 127)
                    ' The appended child has no base counterpart, so its base side gets the same
                    ' Decimal.MaxValue used elsewhere for a missing side.
                    objCoolingSystemNode.Base = New HeatLoad(Decimal.MaxValue)
                    objCoolingSystemNode.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(1)
                    objCoolingCircuitLossesNode.Nodes.Add(objCoolingSystemNode)
                End If
                ' This runs for both reused and new children, so every proposed circuit value
                ' lands on the child at its own index.
                objCoolingSystemNode.Proposed = New HeatLoad(ProposedReport.LossesCoolingCircuits(i))
            Next
            For i = 0 To ProposedReport.LosseOpening.Count - 1
                ' The same index-matching rule as for cooling circuits applies to openings.
                If Me.mobjBaseDirectFurnace IsNot Nothing And BaseReport.LosseOpening.Count > i Then
                    objOpeningNode = DirectCast(objOpeningLossesNode.Nodes(i), MeasureLineNode)
                Else
                    objOpeningNode = New MeasureLineNode("Heat load")
                    objOpeningNode.Topic = ResourcesUtil.GetString(STR_OPENING_TITLE) _
                                               & UtilModule.FormatNumber(New Decimal(i + 1), 0)
                    objOpeningNode.Unit = Me.mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 124)
                    objOpeningNode.Base = New HeatLoad(Decimal.MaxValue)
                    objOpeningNode.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(1)
                    objOpeningLossesNode.Nodes.Add(objOpeningNode)
                End If

                ' The proposed opening value is set on whichever child was picked above.
                objOpeningNode.Proposed = New HeatLoad(ProposedReport.LosseOpening(i))
            Next
        End If

        'Assign Nodes
        Me.ucLineWallLosses.Node = objRadiationLossesNode
        ' The finished trees are handed to the line controls and replace any node they showed
        ' before.
        Me.ucLineCoolingSystemLosses.Node = objCoolingCircuitLossesNode
        Me.ucLineOpeningLosses.Node = objOpeningLossesNode

    End Sub

#End Region

    ''' <summary>
    ''' Required by IForm; the body performs no action.
    ''' </summary>
    Public Sub RemoveEventHandlers() Implements IForm.RemoveEventHandlers
    End Sub

    ''' <summary>
    ''' Required by IHelpForm; the body performs no action.
    ''' </summary>
    Public Sub UpdateHelpInfo() Implements IHelpForm.UpdateHelpInfo
    End Sub
End Class
End Namespace
