' Copies the walls, opening and flue gas entries from the form's text boxes into the base and
' proposed DirectFurnace objects, then recomputes and shows the comparison results. Each Validate
' method parses one text box per quantity, pairs the number with the unit picked in a unit combo,
' and writes a new unit value onto mobjBaseDirectFurnace or mobjProposedDirectFurnace. Base and
' proposed variants differ only in which text boxes, check box and object they touch; both read
' the same unit combos. CalculateActualResults reads both objects, so it reflects only values the
' Validate methods have already written, and it redraws the result lines only when the computed
' nodes differ from those last shown.
Imports GalviNor.Integration.Framework.DefaultLogic
Imports GalviNor.Integration.Framework.Utility.DefaultsTable
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.ThermalEquipment.ThermalEquipment_Room
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.HelpSystem
Imports GalviNor.Integration.Framework.Boiler_Room

Namespace ThermalEquipment.Direct_Furnace

Partial Public Class frmDirectFurnace
    Inherits System.Windows.Forms.Form
    Implements IBoilerForm(Of DirectFurnace)

#Region " IBoilerForm  "

    ''' <summary>
    ''' Writes the base furnace's walls flag, covering surface, average surface temperature and
    ''' ambient temperature from the base text boxes, resetting wall values when walls are newly
    ''' switched on.
    ''' </summary>
    Private Sub ValidateBaseWallsInformation()

        ' With no base furnace loaded there is nothing to write, so every field and the reset are
        ' skipped.
        If mobjBaseDirectFurnace Is Nothing Then Exit Sub

        ' The unit combos are shared with the proposed side, so both sides always store values in
        ' the same units; an empty selection falls back to the base unit rather than passing
        ' Nothing into the unit constructors.
        Dim objCurrentUnit As Units.Surface.Unit = UcCoolWallsTotalAverageSurfaceUnit.ComboBox1.SelectedItem
        If objCurrentUnit Is Nothing Then objCurrentUnit = Units.Surface.Unit.Baseunit
        Dim objCurrentSurfaceEnergyUnit As Units.Temperature.Unit = UcCoolWallsAverageTemperatureSurfaceUnit.ComboBox1.SelectedItem
        If objCurrentSurfaceEnergyUnit Is Nothing Then objCurrentSurfaceEnergyUnit = Units.Temperature.Unit.BaseUnit
        Dim objCurrentEnergyUnit As Units.Temperature.Unit = UcCoolWallsAmbientTemperatureUnit.ComboBox1.SelectedItem
        If objCurrentEnergyUnit Is Nothing Then objCurrentEnergyUnit = Units.Temperature.Unit.BaseUnit
        ' Reused as the TryParse output for all three fields; each field is assigned in either
        ' branch, so a leftover value never carries over to the next field.
        Dim decDummy As Decimal = 0.0

        Dim HasChanged As Boolean = False

        ' Must be checked before HasWalls is overwritten below; it is True only for the off-to-on
        ' transition, so unchecking walls or leaving the flag unchanged never triggers the reset.
        If mobjBaseDirectFurnace.HasWalls = False And chkBaseHasWalls.Checked = True Then HasChanged = True

        mobjBaseDirectFurnace.HasWalls = chkBaseHasWalls.Checked

        ' TryParse uses the current culture; text such as "12.5" stores 12.5 in the selected
        ' surface unit, while empty or non-numeric text stores Decimal.MaxValue instead of keeping
        ' the previous value.
        If Decimal.TryParse(txtBaseWallsCoveringSurface.Text, decDummy) Then
            mobjBaseDirectFurnace.WallsCoveringSurface = New Units.Surface(decDummy, objCurrentUnit)
        Else
            mobjBaseDirectFurnace.WallsCoveringSurface = New Units.Surface(Decimal.MaxValue, objCurrentUnit)
        End If

        If Decimal.TryParse(txtBaseWallsAverageTemperatureSurface.Text, decDummy) Then
            mobjBaseDirectFurnace.WallsAverageTemperatureSurface = New Units.Temperature(decDummy, objCurrentSurfaceEnergyUnit)
        Else
            mobjBaseDirectFurnace.WallsAverageTemperatureSurface = New Units.Temperature(Decimal.MaxValue, objCurrentSurfaceEnergyUnit)
        End If

        If Decimal.TryParse(txtBaseWallsAmbientTemperature.Text, decDummy) Then
            mobjBaseDirectFurnace.WallsAmbientTemperature = New Units.Temperature(decDummy, objCurrentEnergyUnit)
        Else
            mobjBaseDirectFurnace.WallsAmbientTemperature = New Units.Temperature(Decimal.MaxValue, objCurrentEnergyUnit)
        End If

        ' The reset runs after all three values are assigned, so whatever ResetWallsValues does to
        ' them happens last.
        If HasChanged Then
            mobjBaseDirectFurnace.ResetWallsValues()
        End If

    End Sub

    ''' <summary>
    ''' Same steps as the base walls method, but reading the proposed check box and text boxes and
    ''' writing to the proposed furnace with the same shared unit combos.
    ''' </summary>
    Private Sub ValidateProposedWallsInformation()

        If mobjProposedDirectFurnace Is Nothing Then Exit Sub

        Dim objCurrentUnit As Units.Surface.Unit = UcCoolWallsTotalAverageSurfaceUnit.ComboBox1.SelectedItem
        If objCurrentUnit Is Nothing Then objCurrentUnit = Units.Surface.Unit.Baseunit
        Dim objCurrentSurfaceEnergyUnit As Units.Temperature.Unit = UcCoolWallsAverageTemperatureSurfaceUnit.ComboBox1.SelectedItem
        If objCurrentSurfaceEnergyUnit Is Nothing Then objCurrentSurfaceEnergyUnit = Units.Temperature.Unit.BaseUnit
        Dim objCurrentEnergyUnit As Units.Temperature.Unit = UcCoolWallsAmbientTemperatureUnit.ComboBox1.SelectedItem
        If objCurrentEnergyUnit Is Nothing Then objCurrentEnergyUnit = Units.Temperature.Unit.BaseUnit
        Dim decDummy As Decimal = 0.0

        Dim HasChanged As Boolean = False

        ' Read before HasWalls is overwritten; only an off-to-on change of the proposed check box
        ' leads to ResetWallsValues.
        If mobjProposedDirectFurnace.HasWalls = False And chkProposedHasWalls.Checked = True Then HasChanged = True

        mobjProposedDirectFurnace.HasWalls = chkProposedHasWalls.Checked

        ' Failed or empty input becomes Decimal.MaxValue in the selected unit, as on the base
        ' side.
        If Decimal.TryParse(txtProposedWallsCoveringSurface.Text, decDummy) Then
            mobjProposedDirectFurnace.WallsCoveringSurface = New Units.Surface(decDummy, objCurrentUnit)
        Else
            mobjProposedDirectFurnace.WallsCoveringSurface = New Units.Surface(Decimal.MaxValue, objCurrentUnit)
        End If

        If Decimal.TryParse(txtProposedWallsAverageTemperatureSurface.Text, decDummy) Then
            mobjProposedDirectFurnace.WallsAverageTemperatureSurface = New Units.Temperature(decDummy, objCurrentSurfaceEnergyUnit)
        Else
            mobjProposedDirectFurnace.WallsAverageTemperatureSurface = New Units.Temperature(Decimal.MaxValue, objCurrentSurfaceEnergyUnit)
        End If

        If Decimal.TryParse(txtProposedWallsAmbientTemperature.Text, decDummy) Then
            mobjProposedDirectFurnace.WallsAmbientTemperature = New Units.Temperature(decDummy, objCurrentEnergyUnit)
        Else
            mobjProposedDirectFurnace.WallsAmbientTemperature = New Units.Temperature(Decimal.MaxValue, objCurrentEnergyUnit)
        End If

        ' Reset follows the assignments, so it sees the newly written proposed values.
        If HasChanged Then
            mobjProposedDirectFurnace.ResetWallsValues()
        End If

    End Sub

    ''' <summary>
    ''' Asks one opening control per existing base opening to write its base values, in order; with
    ''' Openings.Count = 3, UcOpening1 to UcOpening3 run and UcOpening4 to UcOpening10 are skipped.
    ''' </summary>
    Private Sub ValidateBaseRadiationInformation()

        If mobjBaseDirectFurnace Is Nothing Then Exit Sub

        ' Each test compares against the control's zero-based position, so control k runs only
        ' when Count is greater than k - 1; at most ten controls exist to call.
        If mobjBaseDirectFurnace.Openings.Count > 0 Then UcOpening1.ValidateBase()
        If mobjBaseDirectFurnace.Openings.Count > 1 Then UcOpening2.ValidateBase()
        If mobjBaseDirectFurnace.Openings.Count > 2 Then UcOpening3.ValidateBase()
        If mobjBaseDirectFurnace.Openings.Count > 3 Then UcOpening4.ValidateBase()
        If mobjBaseDirectFurnace.Openings.Count > 4 Then UcOpening5.ValidateBase()
        If mobjBaseDirectFurnace.Openings.Count > 5 Then UcOpening6.ValidateBase()
        If mobjBaseDirectFurnace.Openings.Count > 6 Then UcOpening7.ValidateBase()
        If mobjBaseDirectFurnace.Openings.Count > 7 Then UcOpening8.ValidateBase()
        If mobjBaseDirectFurnace.Openings.Count > 8 Then UcOpening9.ValidateBase()
        If mobjBaseDirectFurnace.Openings.Count > 9 Then UcOpening10.ValidateBase()

    End Sub

    ''' <summary>
    ''' Proposed counterpart of the radiation step: the count of the proposed furnace's openings
    ''' decides how many of the ten opening controls run ValidateProposed, starting from UcOpening1.
    ''' </summary>
    Private Sub ValidateProposedRadiationInformation()

        If mobjProposedDirectFurnace Is Nothing Then Exit Sub

        If mobjProposedDirectFurnace.Openings.Count > 0 Then UcOpening1.ValidateProposed()
        If mobjProposedDirectFurnace.Openings.Count > 1 Then UcOpening2.ValidateProposed()
        If mobjProposedDirectFurnace.Openings.Count > 2 Then UcOpening3.ValidateProposed()
        If mobjProposedDirectFurnace.Openings.Count > 3 Then UcOpening4.ValidateProposed()
        If mobjProposedDirectFurnace.Openings.Count > 4 Then UcOpening5.ValidateProposed()
        If mobjProposedDirectFurnace.Openings.Count > 5 Then UcOpening6.ValidateProposed()
        If mobjProposedDirectFurnace.Openings.Count > 6 Then UcOpening7.ValidateProposed()
        If mobjProposedDirectFurnace.Openings.Count > 7 Then UcOpening8.ValidateProposed()
        If mobjProposedDirectFurnace.Openings.Count > 8 Then UcOpening9.ValidateProposed()
        If mobjProposedDirectFurnace.Openings.Count > 9 Then UcOpening10.ValidateProposed()

    End Sub

    ''' <summary>
    ''' Writes the base flue gas temperature and the O2, CO and H2 percentages from the base text
    ''' boxes, each paired with the unit chosen in its own unit combo.
    ''' </summary>
    Private Sub ValidateBaseFluegasInformation()

        If mobjBaseDirectFurnace Is Nothing Then Exit Sub

        ' Each unit combo falls back to its base unit when nothing is selected, so the unit value
        ' constructors always receive a unit.
        Dim objCurrentUnit As Units.Temperature.Unit = UcCoolFluegasTemperature.ComboBox1.SelectedItem
        If objCurrentUnit Is Nothing Then objCurrentUnit = Units.Temperature.Unit.BaseUnit
        Dim objCurrentO2Unit As Units.DryWet.Unit = UcCoolFluegasO2.ComboBox1.SelectedItem
        If objCurrentO2Unit Is Nothing Then objCurrentO2Unit = Units.DryWet.Unit.BaseUnit
        Dim objCurrentCOUnit As Units.DryWet.Unit = UcCoolFluegasCO.ComboBox1.SelectedItem
        If objCurrentCOUnit Is Nothing Then objCurrentCOUnit = Units.DryWet.Unit.BaseUnit
        Dim objCurrentH2Unit As Units.DryWet.Unit = UcCoolFluegasH2.ComboBox1.SelectedItem
        If objCurrentH2Unit Is Nothing Then objCurrentH2Unit = Units.DryWet.Unit.BaseUnit
        Dim objCurrentCO2Unit As Units.DryWet.Unit = UcCoolFluegasCO2.ComboBox1.SelectedItem
        If objCurrentCO2Unit Is Nothing Then objCurrentCO2Unit = Units.DryWet.Unit.BaseUnit
        Dim objCurrentH2OUnit As Units.DryWet.Unit = UcCoolFluegasH2O.ComboBox1.SelectedItem
        If objCurrentH2OUnit Is Nothing Then objCurrentH2OUnit = Units.DryWet.Unit.BaseUnit

        Dim decDummy As Decimal = 0.0

        ' A parse failure, including empty text, stores Decimal.MaxValue in the selected unit;
        ' valid text replaces the previous value outright.
        If Decimal.TryParse(txtBaseFluegasTemperature.Text, decDummy) Then
            mobjBaseDirectFurnace.FluegasTemperature = New Units.Temperature(decDummy, objCurrentUnit)
        Else
            mobjBaseDirectFurnace.FluegasTemperature = New Units.Temperature(Decimal.MaxValue, objCurrentUnit)
        End If

        ' O2, CO and H2 are stored as DryWet values, so the combo's choice travels with the number
        ' rather than being converted here.
        If Decimal.TryParse(txtBaseFluegasO2.Text, decDummy) Then
            mobjBaseDirectFurnace.FluegasPercentageO2 = New Units.DryWet(decDummy, objCurrentO2Unit)
        Else
            mobjBaseDirectFurnace.FluegasPercentageO2 = New Units.DryWet(Decimal.MaxValue, objCurrentO2Unit)
        End If

        If Decimal.TryParse(txtBaseFluegasCO.Text, decDummy) Then
            mobjBaseDirectFurnace.FluegasPercentageCO = New Units.DryWet(decDummy, objCurrentCOUnit)
        Else
            mobjBaseDirectFurnace.FluegasPercentageCO = New Units.DryWet(Decimal.MaxValue, objCurrentCOUnit)
        End If

        If Decimal.TryParse(txtBaseFluegasH2.Text, decDummy) Then
            mobjBaseDirectFurnace.FluegasPercentageH2 = New Units.DryWet(decDummy, objCurrentH2Unit)
        Else
            mobjBaseDirectFurnace.FluegasPercentageH2 = New Units.DryWet(Decimal.MaxValue, objCurrentH2Unit)
        End If


    End Sub

    ''' <summary>
    ''' Proposed counterpart of the base flue gas step, reading the proposed text boxes but the same
    ''' unit combos, so base and proposed values always share units.
    ''' </summary>
    Private Sub ValidateProposedFluegasInformation()

        If mobjProposedDirectFurnace Is Nothing Then Exit Sub

        Dim objCurrentUnit As Units.Temperature.Unit = UcCoolFluegasTemperature.ComboBox1.SelectedItem
        If objCurrentUnit Is Nothing Then objCurrentUnit = Units.Temperature.Unit.BaseUnit
        Dim objCurrentO2Unit As Units.DryWet.Unit = UcCoolFluegasO2.ComboBox1.SelectedItem
        If objCurrentO2Unit Is Nothing Then objCurrentO2Unit = Units.DryWet.Unit.BaseUnit
        Dim objCurrentCOUnit As Units.DryWet.Unit = UcCoolFluegasCO.ComboBox1.SelectedItem
        If objCurrentCOUnit Is Nothing Then objCurrentCOUnit = Units.DryWet.Unit.BaseUnit
        Dim objCurrentH2Unit As Units.DryWet.Unit = UcCoolFluegasH2.ComboBox1.SelectedItem
        If objCurrentH2Unit Is Nothing Then objCurrentH2Unit = Units.DryWet.Unit.BaseUnit
        Dim objCurrentCO2Unit As Units.DryWet.Unit = UcCoolFluegasCO2.ComboBox1.SelectedItem
        If objCurrentCO2Unit Is Nothing Then objCurrentCO2Unit = Units.DryWet.Unit.BaseUnit
        Dim objCurrentH2OUnit As Units.DryWet.Unit = UcCoolFluegasH2O.ComboBox1.SelectedItem
        If objCurrentH2OUnit Is Nothing Then objCurrentH2OUnit = Units.DryWet.Unit.BaseUnit

        Dim decDummy As Decimal = 0.0

        ' Unparseable or empty proposed text becomes Decimal.MaxValue, matching the base side's
        ' handling.
        If Decimal.TryParse(txtProposedFluegasTemperature.Text, decDummy) Then
            mobjProposedDirectFurnace.FluegasTemperature = New Units.Temperature(decDummy, objCurrentUnit)
        Else
            mobjProposedDirectFurnace.FluegasTemperature = New Units.Temperature(Decimal.MaxValue, objCurrentUnit)
        End If

        If Decimal.TryParse(txtProposedFluegasO2.Text, decDummy) Then
            mobjProposedDirectFurnace.FluegasPercentageO2 = New Units.DryWet(decDummy, objCurrentO2Unit)
        Else
            mobjProposedDirectFurnace.FluegasPercentageO2 = New Units.DryWet(Decimal.MaxValue, objCurrentO2Unit)
        End If

        If Decimal.TryParse(txtProposedFluegasCO.Text, decDummy) Then
            mobjProposedDirectFurnace.FluegasPercentageCO = New Units.DryWet(decDummy, objCurrentCOUnit)
        Else
            mobjProposedDirectFurnace.FluegasPercentageCO = New Units.DryWet(Decimal.MaxValue, objCurrentCOUnit)
        End If

        If Decimal.TryParse(txtProposedFluegasH2.Text, decDummy) Then
            mobjProposedDirectFurnace.FluegasPercentageH2 = New Units.DryWet(decDummy, objCurrentH2Unit)
        Else
            mobjProposedDirectFurnace.FluegasPercentageH2 = New Units.DryWet(Decimal.MaxValue, objCurrentH2Unit)
        End If


    End Sub

    ''' <summary>
    ''' Computes actual and losses results for both furnaces, turns them into report nodes, and
    ''' updates the result lines only when the report would change.
    ''' </summary>
    Private Sub CalculateActualResults()

        ' Losses need the room of each model, base and proposed, while actual results below are
        ' computed through a call on the room type itself without a room instance.
        Dim objBaseThermalEquipmentRoom As ThermalEquipmentRoom = mobjController.ModelBase.Room
        Dim objProposedThermalEquipmentRoom As ThermalEquipmentRoom = mobjController.ModelProposed.Room

        Dim sBaseResults As structDirectFurnaceActualResults = ThermalEquipmentRoom.DirectFurnaceCalculateActualResults(mobjBaseDirectFurnace)
        Dim sProposedResults As structDirectFurnaceActualResults = ThermalEquipmentRoom.DirectFurnaceCalculateActualResults(mobjProposedDirectFurnace)

        Dim sBaseLossesResults As structDirectFurnaceLossesResults = objBaseThermalEquipmentRoom.DirectFurnaceCalculateLossesResults(mobjBaseDirectFurnace)
        Dim sProposedLossesResults As structDirectFurnaceLossesResults = objProposedThermalEquipmentRoom.DirectFurnaceCalculateLossesResults(mobjProposedDirectFurnace)

        ' The line node struct pairs base and proposed results and takes the unit manager, so
        ' display units come from the controller rather than from this form's combos.
        Dim objLineNodes As New structDirectFurnaceLineNodes(sBaseResults, sProposedResults, mobjController.UnitManager)
        Dim objLineFluegasLossesNodes As New structDirectFurnaceFluegasesLineNodes(sBaseLossesResults, sProposedLossesResults, mobjController)

        ' Skips all layout work when both the main nodes and the flue gas losses nodes equal those
        ' last shown; a change in either one redraws everything.
        If mobjCurrentReportShown.Equals(objLineNodes) = True And mobjCurrentLossesReportShown.Equals(objLineFluegasLossesNodes) = True Then Exit Sub

        ' Suspending layout batches the node assignments below so each line lays out once on
        ' resume instead of after every change.
        LineEfficiency.SuspendLayout()
        LineEnergyConsumption.SuspendLayout()
        LineAnnualFuelConsumption.SuspendLayout()
        LineFluegasEnergy.SuspendLayout()
        LineEnergyProduct.SuspendLayout()
        LineByProductEnergy.SuspendLayout()
        LineOperationCost.SuspendLayout()
        LineCO2Emissions.SuspendLayout()
        LineLosses.SuspendLayout()

        ' Each Line control receives the node holding its base and proposed figures; assigning
        ' Node is what updates the displayed values.
        LineEfficiency.Node = objLineNodes.OverallEfficiency
        LineEnergyLosses.Node = objLineNodes.EnergyLosses
        LineEnergyConsumption.Node = objLineNodes.EnergyConsumption
        ' The annual fuel consumption and losses lines are hidden on every refresh rather than
        ' given a node, so their content is never updated here.
        LineAnnualFuelConsumption.Visible = False
        LineFluegasEnergy.Node = objLineNodes.EnergyAvailableInFluegas
        LineEnergyProduct.Node = objLineNodes.EnergyAvailableInProduct
        LineByProductEnergy.Node = objLineNodes.EnergyAvailableInByProduct
        LineOperationCost.Node = objLineNodes.OperatingCost
        LineCO2Emissions.Node = objLineNodes.CO2Emission
        LineLosses.Visible = False

        ' Builds the losses report from the raw losses structs before the new nodes are
        ' remembered, so the next call compares against what was just drawn.
        GenerateLossesReport(sBaseLossesResults, sProposedLossesResults)
        mobjCurrentReportShown = objLineNodes
        mobjCurrentLossesReportShown = objLineFluegasLossesNodes

        ' ResumeLayout(True) forces the pending layout to run at once, applying all node changes
        ' in one pass per line.
        LineEfficiency.ResumeLayout(True)
        LineEnergyConsumption.ResumeLayout(True)
        LineAnnualFuelConsumption.ResumeLayout(True)
        LineFluegasEnergy.ResumeLayout(True)
        LineEnergyProduct.ResumeLayout(True)
        LineByProductEnergy.ResumeLayout(True)
        LineOperationCost.ResumeLayout(True)
        LineCO2Emissions.ResumeLayout(True)
        LineLosses.ResumeLayout(True)

    End Sub

#End Region

End Class

End Namespace
