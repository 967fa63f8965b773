' Handles unit changes and cooler-type validation for the compressed-air compressor screen, which
' shows a base and a proposed equipment side by side. Each unit handler records the chosen unit in
' the controller's unit manager. It then re-expresses each present equipment's stored quantity in
' that unit, passes a new Compressor built from it to UpdateEquipment with the matching model,
' rewrites the text box and calls RefreshForm. The flags mboolIsDisplayingInBase and
' mboolIsDisplayingInProposed are shared guards: while either is True, every handler exits at
' once. ValidateChangedItem sets the first flag for its whole run.
Imports GalviNor.Integration.Framework.BaseFramework.Model.Parameters
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.Compression.General
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Menu
Imports GalviNor.Integration.Framework.Compression
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.BaseFramework.Diagram
Imports GalviNor.Integration.Framework.BaseFramework.Model.Json

Partial Public Class frmDiagramViewerComp
    Inherits System.Windows.Forms.Form
    Implements IForm, IMultiLangualForm

#Region "Change events compressor components"

    ''' <summary>
    ''' Unit-change handler for the initial pressure combo. The two guard checks come first, so
    ''' changes made while the form is filling its fields, or during ValidateChangedItem, alter
    ''' neither the unit manager nor the equipment.
    ''' </summary>
    Private Sub InitialPressureUnitChanged(sender As Object, e As EventArgs)
        If mboolIsDisplayingInBase = True Then
            Exit Sub
        End If
        If mboolIsDisplayingInProposed = True Then
            Exit Sub
        End If
        ' SelectedItem is Object and is narrowed to AUnit here. Nothing is selected when the combo
        ' has just been cleared or filled.
        Dim selUnit As AUnit = UcCoolInitialPressure.ComboBox1.SelectedItem
        ' With no selection, the handler falls back to the pressure base unit, so the steps below
        ' always get a unit.
        If selUnit Is Nothing Then selUnit = Pressure.Unit.Baseunit
        ' Stores the unit under the equipment type and field key, apparently as the display unit
        ' for this field, before any value is converted.
        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.InitialPressure, selUnit)

        If Not mobjBaseEquip Is Nothing Then
            ' Rebuilds the quantity in the new unit without changing the physical amount.
            ' Value(selUnit) converts the stored pressure, and the new Pressure carries that
            ' number with selUnit. For example, if kPa were chosen, 7 bar would become 700 kPa.
            mobjBaseEquip.InitialPressure = New Pressure(mobjBaseEquip.InitialPressure.Value(selUnit), selUnit)
            ' The change is pushed through the controller on a new Compressor made from the edited
            ' equipment, with mobjModelBase as the target model. The base side must not be written
            ' into the proposed model.
            mobjCompressionController.UpdateEquipment(New Compressor(mobjBaseEquip, True), mobjModelBase, True)
            ' The text is formatted with the per-field precision from
            ' Compressor.GetDecimalPrecision, so every pressure field rounds the same way.
            tbBaseInitialPressure.Text = FormatNumber(mobjBaseEquip.InitialPressure.Value(selUnit), Compressor.GetDecimalPrecision(enumCompressor.InitialPressure))
        End If
        ' The proposed side gets the same conversion and update against mobjModelProposed. Either
        ' side may be Nothing, and each is handled on its own.
        If Not mobjProposedEquip Is Nothing Then
            mobjProposedEquip.InitialPressure = New Pressure(mobjProposedEquip.InitialPressure.Value(selUnit), selUnit)
            mobjCompressionController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, True)
            tbBaseInitialPressure.Text = FormatNumber(mobjProposedEquip.InitialPressure.Value(selUnit), Compressor.GetDecimalPrecision(enumCompressor.InitialPressure))
        End If
        ' Redraws the form once, after both sides are updated.
        RefreshForm()
    End Sub

    ''' <summary>
    ''' Same sequence as the initial pressure handler, keyed to the discharge pressure field and its
    ''' combo.
    ''' </summary>
    Private Sub DischargePressureChanged(sender As Object, e As EventArgs)
        If mboolIsDisplayingInBase = True Then
            Exit Sub
        End If
        If mboolIsDisplayingInProposed = True Then
            Exit Sub
        End If
        Dim selUnit As AUnit = UcCoolDischargePressure.ComboBox1.SelectedItem
        If selUnit Is Nothing Then selUnit = Pressure.Unit.Baseunit
        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.CompressorDischargePressure, selUnit)

        If Not mobjBaseEquip Is Nothing Then
            mobjBaseEquip.DischargePressure = New Pressure(mobjBaseEquip.DischargePressure.Value(selUnit), selUnit)
            mobjCompressionController.UpdateEquipment(New Compressor(mobjBaseEquip, True), mobjModelBase, True)
            tbBaseDischargePressure.Text = FormatNumber(mobjBaseEquip.DischargePressure.Value(selUnit), Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargePressure))
        End If
        If Not mobjProposedEquip Is Nothing Then
            mobjProposedEquip.DischargePressure = New Pressure(mobjProposedEquip.DischargePressure.Value(selUnit), selUnit)
            mobjCompressionController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, True)
            tbBaseDischargePressure.Text = FormatNumber(mobjProposedEquip.DischargePressure.Value(selUnit), Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargePressure))
        End If
        RefreshForm()
    End Sub

    ''' <summary>
    ''' Handles the intercooler pressure drop. It uses the PressureDrop type and its base unit
    ''' rather than Pressure, so the fallback unit and the conversion follow the pressure-drop
    ''' units.
    ''' </summary>
    Private Sub PressureDropInIntercoolerChanged(sender As Object, e As EventArgs)
        If mboolIsDisplayingInBase = True Then
            Exit Sub
        End If
        If mboolIsDisplayingInProposed = True Then
            Exit Sub
        End If
        Dim selUnit As AUnit = UcCoolPressureDropInIntercooler.ComboBox1.SelectedItem
        ' The fallback uses PressureDrop's base unit, not Pressure's, to match the quantity type
        ' built below.
        If selUnit Is Nothing Then selUnit = PressureDrop.Unit.Baseunit
        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.PressureDropInIntercooler, selUnit)

        If Not mobjBaseEquip Is Nothing Then
            mobjBaseEquip.PressureDropInIntercooler = New PressureDrop(mobjBaseEquip.PressureDropInIntercooler.Value(selUnit), selUnit)
            mobjCompressionController.UpdateEquipment(New Compressor(mobjBaseEquip, True), mobjModelBase, True)
            tbBasePressureDropInIntercooler.Text = FormatNumber(mobjBaseEquip.PressureDropInIntercooler.Value(selUnit), Compressor.GetDecimalPrecision(enumCompressor.PressureDropInIntercooler))
        End If
        If Not mobjProposedEquip Is Nothing Then
            mobjProposedEquip.PressureDropInIntercooler = New PressureDrop(mobjProposedEquip.PressureDropInIntercooler.Value(selUnit), selUnit)
            mobjCompressionController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, True)
            tbBasePressureDropInIntercooler.Text = FormatNumber(mobjProposedEquip.PressureDropInIntercooler.Value(selUnit), Compressor.GetDecimalPrecision(enumCompressor.PressureDropInIntercooler))
        End If
        RefreshForm()
    End Sub

    ''' <summary>
    ''' Same pattern as the intercooler drop handler, for the inlet filter pressure drop.
    ''' </summary>
    Private Sub PressureDropInletFilterChanged(sender As Object, e As EventArgs)
        If mboolIsDisplayingInBase = True Then
            Exit Sub
        End If
        If mboolIsDisplayingInProposed = True Then
            Exit Sub
        End If
        Dim selUnit As AUnit = UcCoolPressureDropInletFilter.ComboBox1.SelectedItem
        If selUnit Is Nothing Then selUnit = PressureDrop.Unit.Baseunit
        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.PressureDropInletFilter, selUnit)

        If Not mobjBaseEquip Is Nothing Then
            mobjBaseEquip.PressureDropInletFilter = New PressureDrop(mobjBaseEquip.PressureDropInletFilter.Value(selUnit), selUnit)
            mobjCompressionController.UpdateEquipment(New Compressor(mobjBaseEquip, True), mobjModelBase, True)
            tbBasePressureDropInletFilter.Text = FormatNumber(mobjBaseEquip.PressureDropInletFilter.Value(selUnit), Compressor.GetDecimalPrecision(enumCompressor.PressureDropInletFilter))
        End If
        If Not mobjProposedEquip Is Nothing Then
            mobjProposedEquip.PressureDropInletFilter = New PressureDrop(mobjProposedEquip.PressureDropInletFilter.Value(selUnit), selUnit)
            mobjCompressionController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, True)
            tbBasePressureDropInletFilter.Text = FormatNumber(mobjProposedEquip.PressureDropInletFilter.Value(selUnit), Compressor.GetDecimalPrecision(enumCompressor.PressureDropInletFilter))
        End If
        RefreshForm()
    End Sub

    ''' <summary>
    ''' Unlike the pressure handlers, this one only changes what is displayed. The equipment's
    ''' capacity keeps its current unit, and UpdateEquipment is not called.
    ''' </summary>
    Private Sub CompressorCapacityUnitChanged(sender As Object, e As EventArgs)
        If mboolIsDisplayingInBase = True Then
            Exit Sub
        End If
        If mboolIsDisplayingInProposed = True Then
            Exit Sub
        End If
        Dim selUnit As AUnit = UcCoolCompressorCapacity.ComboBox1.SelectedItem
        ' The fallback is the gas volume-flow base unit.
        If selUnit Is Nothing Then selUnit = VolumeFlowGas.Unit.BaseUnit
        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.CompressorCapacity, selUnit)

        If Not mobjBaseEquip Is Nothing Then
            ' The selected unit is cast to AMeasure.Unit for the Value call. This requires the
            ' combo to hold units of that kind.
            tbBaseCompressorCapacity.Text = FormatNumber(mobjBaseEquip.CompressorCapacity.Value(CType(selUnit, GalviNor.Units.AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.CompressorCapacity))
        End If
        If Not mobjProposedEquip Is Nothing Then
            tbBaseCompressorCapacity.Text = FormatNumber(mobjProposedEquip.CompressorCapacity.Value(CType(selUnit, GalviNor.Units.AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.CompressorCapacity))
        End If
        RefreshForm()
    End Sub

    ''' <summary>
    ''' Converts the molar mass of each side to the chosen molecular weight unit and updates the
    ''' base and proposed models.
    ''' </summary>
    Private Sub MolecularWeightUnitChanged(sender As Object, e As EventArgs)
        If mboolIsDisplayingInBase = True Then
            Exit Sub
        End If
        If mboolIsDisplayingInProposed = True Then
            Exit Sub
        End If
        Dim selUnit As AUnit = UcCoolMolarWeight.ComboBox1.SelectedItem
        If selUnit Is Nothing Then selUnit = MolecularWeight.Unit.BaseUnit
        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.MolecularWeight, selUnit)
        If Not mobjBaseEquip Is Nothing Then
            mobjBaseEquip.MolarMass = New MolecularWeight(mobjBaseEquip.MolarMass.Value(selUnit), selUnit)
            mobjCompressionController.UpdateEquipment(New Compressor(mobjBaseEquip, True), mobjModelBase, True)
            tbBaseMolecularWeight.Text = FormatNumber(mobjBaseEquip.MolarMass.Value(selUnit), Compressor.GetDecimalPrecision(enumCompressor.MolecularWeight))
        End If
        ' The proposed molar mass is converted and saved to mobjModelProposed. In this branch only
        ' the model changes, and no text box is written.
        If Not mobjProposedEquip Is Nothing Then
            mobjProposedEquip.MolarMass = New MolecularWeight(mobjProposedEquip.MolarMass.Value(selUnit), selUnit)
            mobjCompressionController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, True)
        End If
        RefreshForm()
    End Sub

#End Region

#Region "Validate Changes"

    ''' <summary>
    ''' Checks the cooling type in an edited cooler combo against the base or proposed compressor,
    ''' selected by IsProposed, and hands the combo back to the controller when the check fails.
    ''' Only ComboBox senders are looked at, and any other sender does nothing.
    ''' </summary>
    Private Sub ValidateChangedItem(ByVal sender As Object, ByVal IsProposed As Boolean)
        ' Raising this guard makes every unit handler in this class exit while validation runs,
        ' including any handler fired by combo changes the controller makes.
        mboolIsDisplayingInBase = True
        If IsProposed = False Then
            If TypeOf (sender) Is ComboBox Then
                Dim myCombo As ComboBox = CType(sender, ComboBox)
                ' Intercooler combos are matched with Contains because their names carry a numeric
                ' suffix after the prefix, one per intercooler.
                If myCombo.Name.Contains("cboBaseIntercooler") Then
                    Dim lngID As Integer
                    ' The prefix is removed and the rest is parsed as the intercooler index. For
                    ' example, cboBaseIntercooler2 gives 2. If the rest is not an integer,
                    ' TryParse leaves lngID at 0.
                    Integer.TryParse(myCombo.Name.Replace("cboBaseIntercooler", ""), lngID)
                    ' The last argument False marks the base side. The combo text is passed as the
                    ' cooling type to check.
                    If Not mobjCompressionController.IsIntercoolerCoolingTypeValid(mobjBaseEquip, lngID, myCombo.Text, False) Then
                        mobjCompressionController.ShowIntercoolerCoolingTypeForCompressor(mobjBaseEquip, lngID, myCombo)
                    End If
                ElseIf myCombo.Name.Equals("cboBaseAftercooler") Then
                    If Not mobjCompressionController.IsAftercoolerCoolingTypeValid(mobjBaseEquip, myCombo.Text, False) Then
                        mobjCompressionController.ShowAftercoolerCoolingTypeForCompressor(mobjBaseEquip, myCombo, False)
                    End If
                ElseIf myCombo.Name.Equals("cboBaseOilcooler") Then
                    If Not mobjCompressionController.IsOilcoolerCoolingTypeValid(mobjBaseEquip, myCombo.Text, False) Then
                        mobjCompressionController.ShowOilcoolerCoolingTypeForCompressor(mobjBaseEquip, myCombo, False)
                    End If
                End If
            End If
        Else
            ' Same checks for the proposed side. Here mobjProposedEquip and True are passed, and
            ' the combo names are tested against the same prefixes.
            If TypeOf (sender) Is ComboBox Then
                Dim myCombo As ComboBox = CType(sender, ComboBox)
                If myCombo.Name.Contains("cboBaseIntercooler") Then
                    Dim lngID As Integer
                    Integer.TryParse(myCombo.Name.Replace("cboBaseIntercooler", ""), lngID)
                    If Not mobjCompressionController.IsIntercoolerCoolingTypeValid(mobjProposedEquip, lngID, myCombo.Text, True) Then
                        mobjCompressionController.ShowIntercoolerCoolingTypeForCompressor(mobjProposedEquip, lngID, myCombo)
                    End If
                ElseIf myCombo.Name.Equals("cboBaseAftercooler") Then
                    If Not mobjCompressionController.IsAftercoolerCoolingTypeValid(mobjProposedEquip, myCombo.Text, True) Then
                        mobjCompressionController.ShowAftercoolerCoolingTypeForCompressor(mobjProposedEquip, myCombo, True)
                    End If
                ElseIf myCombo.Name.Equals("cboBaseOilcooler") Then
                    If Not mobjCompressionController.IsOilcoolerCoolingTypeValid(mobjProposedEquip, myCombo.Text, True) Then
                        mobjCompressionController.ShowOilcoolerCoolingTypeForCompressor(mobjProposedEquip, myCombo, True)
                    End If
                End If
            End If
        End If
        ' Clears the guard so the unit handlers respond to the user again.
        mboolIsDisplayingInBase = False
    End Sub

#End Region

End Class
