' Reads the compressor inputs typed on the diagram viewer into either the base or the proposed
' equipment object, and wires the form's UI events. ValidateEquipment parses each text box with
' Decimal.TryParse and pairs the number with the unit picked in the matching unit combo box, or
' with a default unit. Any field that does not parse is stored as -1. The compressor capacity is
' built last among the flow-related inputs, because its air density and mole count depend on the
' temperature, pressure, filter drop and molar mass set before it. The event handlers send edits
' through SomethingChanged, keep the base/proposed radio buttons in step with the showBase flag
' and refresh the displayed equipment, and open an editor dialog whose result goes back through
' the compression controller.
Imports GalviNor.Integration.Framework.Compression

Partial Class frmDiagramViewerComp
    Inherits Form
    Implements BaseFramework.View.IForm, BaseFramework.View.IMultiLangualForm

    ''' <summary>
    ''' IsProposed picks the target: False writes mobjBaseEquip and True writes mobjProposedEquip.
    ''' Both branches read the shared fields from the same tbBase* text boxes. The returned flag
    ''' starts True and no branch here sets it to False, so a bad input shows up only as a -1 value
    ''' in the equipment field.
    ''' </summary>
    Public Function ValidateEquipment(ByVal IsProposed As Boolean) As Boolean
        Dim blnOK As Boolean = True
        ' Scratch value reused for every parsed number, not only the molecular weight. On a failed
        ' parse, Decimal.TryParse sets it to 0, but every failure branch ignores it and stores -1
        ' instead.
        Dim dblValMolecularWeight As Decimal = -1

        ' Captures the unit picked in each unit combo box. SelectedItem is Nothing when nothing is
        ' picked, and CType passes Nothing through, which the fallbacks below handle.
        Dim objUnitTemperatrureA As Units.AUnit = CType(UcCoolAmbientAirTemperature.ComboBox1.SelectedItem, Units.AUnit)
        Dim objUnitTemperatrureB As Units.AUnit = CType(UcCoolCompressorDischargeTemperature.ComboBox1.SelectedItem, Units.AUnit)
        Dim objUnitTemperatrureC As Units.AUnit = CType(UcCoolOilReturnTemperature.ComboBox1.SelectedItem, Units.AUnit)
        Dim objUnitTemperatrureD As Units.AUnit = CType(UcCoolTemperatureAfterIntercoolers.ComboBox1.SelectedItem, Units.AUnit)
        Dim objUnitTemperatrureE As Units.AUnit = CType(UcCoolTemperatureAfterAftercooler.ComboBox1.SelectedItem, Units.AUnit)
        Dim objUnitPowerA As Units.AUnit = CType(UcCoolMotorSize.ComboBox1.SelectedItem, Units.AUnit)
        Dim objUnitPressureA As Units.AUnit = CType(UcCoolInitialPressure.ComboBox1.SelectedItem, Units.AUnit)
        Dim objUnitPressureB As Units.AUnit = CType(UcCoolDischargePressure.ComboBox1.SelectedItem, Units.AUnit)
        Dim objUnitPressureDropA As Units.AUnit = CType(UcCoolPressureDropInIntercooler.ComboBox1.SelectedItem, Units.AUnit)
        Dim objUnitPressureDropB As Units.AUnit = CType(UcCoolPressureDropInletFilter.ComboBox1.SelectedItem, Units.AUnit)
        ' Unlike the units above it, the flow unit gets no fallback below, so it reaches the
        ' VolumeFlowGas constructor exactly as selected.
        Dim objUnitFlowA As Units.AUnit = CType(UcCoolCompressorCapacity.ComboBox1.SelectedItem, Units.AUnit)

        ' Defaults when no unit is picked: Celsius for temperatures, horsepower for motor size,
        ' psiG for the two pressures and psi for the two pressure drops. For example, ambient text
        ' "20" with no unit selected becomes 20 °C.
        If objUnitTemperatrureA Is Nothing Then objUnitTemperatrureA = Units.Temperature.Unit.Celsius
        If objUnitTemperatrureB Is Nothing Then objUnitTemperatrureB = Units.Temperature.Unit.Celsius
        If objUnitTemperatrureC Is Nothing Then objUnitTemperatrureC = Units.Temperature.Unit.Celsius
        If objUnitTemperatrureD Is Nothing Then objUnitTemperatrureD = Units.Temperature.Unit.Celsius
        If objUnitTemperatrureE Is Nothing Then objUnitTemperatrureE = Units.Temperature.Unit.Celsius
        If objUnitPowerA Is Nothing Then objUnitPowerA = Units.ElectricPower.Unit.HorsePower
        If objUnitPressureA Is Nothing Then objUnitPressureA = Units.Pressure.Unit.psiG
        If objUnitPressureB Is Nothing Then objUnitPressureB = Units.Pressure.Unit.psiG
        If objUnitPressureDropA Is Nothing Then objUnitPressureDropA = Units.PressureDrop.Unit.psi
        If objUnitPressureDropB Is Nothing Then objUnitPressureDropB = Units.PressureDrop.Unit.psi

        ' Molecular weight has no unit selector and is always read as grams per mole.
        Dim objUnitMolecularWeightA As Units.AUnit = Units.MolecularWeight.Unit.GramPerMol

        If IsProposed = False Then
            ' Base
            If Decimal.TryParse(tbBaseMolecularWeight.Text, dblValMolecularWeight) = True Then
                ' MolarMass is set first because the capacity step further down reads it back in
                ' g/mol.
                mobjBaseEquip.MolarMass = New Units.MolecularWeight(dblValMolecularWeight, objUnitMolecularWeightA)
            Else
                ' -1 is the "not entered" marker, built with the single-argument constructor so no
                ' unit from the form is attached.
                mobjBaseEquip.MolarMass = New Units.MolecularWeight(-1)
            End If
            ' VB passes a property to a ByRef argument by copy-in/copy-out, so on a failed parse
            ' the setter first receives TryParse's 0 and is then overwritten with -1.
            If Decimal.TryParse(tbBaseSpecificHeatRatio.Text, mobjBaseEquip.SpecificHeatRatio) = False Then mobjBaseEquip.SpecificHeatRatio = -1

            ' InitialPressure and, further down, AmbientAirTemperature and PressureDropInletFilter
            ' must be stored before the capacity block, which feeds all three into the room's air
            ' density.
            If Decimal.TryParse(tbBaseInitialPressure.Text, dblValMolecularWeight) = True Then
                mobjBaseEquip.InitialPressure = New Units.Pressure(dblValMolecularWeight, objUnitPressureA)
            Else
                mobjBaseEquip.InitialPressure = New Units.Pressure(-1)
            End If
            If Decimal.TryParse(tbBaseDischargePressure.Text, dblValMolecularWeight) = True Then
                mobjBaseEquip.DischargePressure = New Units.Pressure(dblValMolecularWeight, objUnitPressureB)
            Else
                mobjBaseEquip.DischargePressure = New Units.Pressure(-1)
            End If
            If Decimal.TryParse(tbBaseMotorSize.Text, dblValMolecularWeight) = True Then
                mobjBaseEquip.MotorSize = New Units.ElectricPower(dblValMolecularWeight, objUnitPowerA)
            Else
                mobjBaseEquip.MotorSize = New Units.ElectricPower(-1)
            End If
            If Decimal.TryParse(tbBaseMotorEfficiency.Text, mobjBaseEquip.MotorEfficiency) = False Then mobjBaseEquip.MotorEfficiency = -1
            If Decimal.TryParse(tbBasePercentageTimeStop.Text, mobjBaseEquip.PercentageTimeStop) = False Then mobjBaseEquip.PercentageTimeStop = -1
            If Decimal.TryParse(tbBaseAverageLoad.Text, mobjBaseEquip.AverageLoad) = False Then mobjBaseEquip.AverageLoad = -1
            If Decimal.TryParse(tbBasePolytropicEfficiency.Text, mobjBaseEquip.PolytropicEfficiency) = False Then mobjBaseEquip.PolytropicEfficiency = -1
            If Decimal.TryParse(tbBaseAmbiantAirTemperature.Text, dblValMolecularWeight) = True Then
                mobjBaseEquip.AmbientAirTemperature = New Units.Temperature(dblValMolecularWeight, objUnitTemperatrureA)
            Else
                mobjBaseEquip.AmbientAirTemperature = New Units.Temperature(-1)
            End If
            If Decimal.TryParse(tbBasePressureDropInIntercooler.Text, dblValMolecularWeight) = True Then
                mobjBaseEquip.PressureDropInIntercooler = New Units.PressureDrop(dblValMolecularWeight, objUnitPressureDropA)
            Else
                mobjBaseEquip.PressureDropInIntercooler = New Units.PressureDrop(-1)
            End If
            If Decimal.TryParse(tbBaseTemperatureAfterIntercoolers.Text, dblValMolecularWeight) = True Then
                mobjBaseEquip.TemperatureAfterIntercoolers = New Units.Temperature(dblValMolecularWeight, objUnitTemperatrureD)
            Else
                mobjBaseEquip.TemperatureAfterIntercoolers = New Units.Temperature(-1)
            End If
            If Decimal.TryParse(tbBaseTemperatureAfterAftercooler.Text, dblValMolecularWeight) = True Then
                mobjBaseEquip.TemperatureAfterAftercooler = New Units.Temperature(dblValMolecularWeight, objUnitTemperatrureE)
            Else
                mobjBaseEquip.TemperatureAfterAftercooler = New Units.Temperature(-1)
            End If
            If Decimal.TryParse(tbBaseMechanicalLosses.Text, mobjBaseEquip.MechanicalLosses) = False Then mobjBaseEquip.MechanicalLosses = -1
            If Decimal.TryParse(tbBaseCompressorDischargeTemperature.Text, dblValMolecularWeight) = True Then
                mobjBaseEquip.CompressorDischargeTemperature = New Units.Temperature(dblValMolecularWeight, objUnitTemperatrureB)
            Else
                mobjBaseEquip.CompressorDischargeTemperature = New Units.Temperature(-1)
            End If
            If Decimal.TryParse(tbBaseOilReturnTemperature.Text, dblValMolecularWeight) = True Then
                mobjBaseEquip.OilReturnTemperature = New Units.Temperature(dblValMolecularWeight, objUnitTemperatrureC)
            Else
                mobjBaseEquip.OilReturnTemperature = New Units.Temperature(-1)
            End If
            If Decimal.TryParse(tbBaseCompressibilityFactor.Text, mobjBaseEquip.CompressibilityFactor) = False Then mobjBaseEquip.CompressibilityFactor = -1
            If Decimal.TryParse(tbBaseAverageAirLeakPerc.Text, mobjBaseEquip.AverageAirLeak) = False Then mobjBaseEquip.AverageAirLeak = -1
            If Decimal.TryParse(tbBasePressureDropInletFilter.Text, dblValMolecularWeight) = True Then
                mobjBaseEquip.PressureDropInletFilter = New Units.PressureDrop(dblValMolecularWeight, objUnitPressureDropB)
            Else
                mobjBaseEquip.PressureDropInletFilter = New Units.PressureDrop(-1)
            End If
            ' The capacity depends on the fields above. The room computes an air density for this
            ' equipment from its ambient temperature, initial pressure and inlet filter drop. The
            ' mole count is derived from that density in kg/m³, the typed capacity and the molar
            ' mass in g/mol. If any of those inputs failed to parse, its -1 value flows into these
            ' calls.
            If Decimal.TryParse(tbBaseCompressorCapacity.Text, dblValMolecularWeight) = True Then
                ' The model's Room is cast to CompressionRoom. CType throws InvalidCastException
                ' if the room is some other type. The inlet filter drop is re-expressed as a
                ' Pressure in psi so it can be passed where a pressure is expected.
                Dim objDensity As Units.Density = CType(mobjModelBase.Room, CompressionRoom).AirDensity(mobjBaseEquip.Name,
                        mobjBaseEquip.AmbientAirTemperature,
                        mobjBaseEquip.InitialPressure,
                        New Units.Pressure(mobjBaseEquip.PressureDropInletFilter.Value(Units.PressureDrop.Unit.psi), Units.Pressure.Unit.psi))
                ' dblValMolecularWeight holds the typed capacity here, in whatever flow unit is
                ' selected. It is not converted before being passed on.
                Dim dblNbMol As Decimal = CompressionRoom.CalculateNumberOfMol(objDensity.Value(Units.Density.Unit.KiloPerCubicMeter),
                                                                               dblValMolecularWeight, mobjBaseEquip.MolarMass.Value(Units.MolecularWeight.Unit.GramPerMol))
                mobjBaseEquip.CompressorCapacity = New Units.VolumeFlowGas(dblValMolecularWeight, objDensity, mobjBaseEquip.MolarMass, dblNbMol, objUnitFlowA)
            Else
                ' On a failed parse, every part of the flow value (amount, density, molar mass and
                ' mole count) is set to -1.
                mobjBaseEquip.CompressorCapacity = New Units.VolumeFlowGas(-1, New Units.Density(-1), New Units.MolecularWeight(-1), -1)
            End If
            If Decimal.TryParse(tbBaseOperatingHours.Text, mobjBaseEquip.OperatingHours) = False Then mobjBaseEquip.OperatingHours = -1

            ' Trigger refresh on AirDensity in room from lower stages changed
            If mobjBaseEquip.CompressorStage.ContainsKey(-1) Then
                ' Reading the entry under key -1 and assigning the same object back runs the
                ' indexer's setter, so whatever that setter does on assignment runs again now that
                ' the lower-stage inputs have changed. The ContainsKey check keeps the read from
                ' running when there is no such entry.
                Dim obj As CompressorStage = mobjBaseEquip.CompressorStage(-1)
                mobjBaseEquip.CompressorStage(-1) = obj
            End If

        Else
            ' New
            If Decimal.TryParse(tbBaseMolecularWeight.Text, dblValMolecularWeight) = True Then
                ' The proposed branch mirrors the base branch field for field from the same
                ' tbBase* boxes. It adds the reduction and unregulated-usage inputs, which only
                ' the proposed equipment carries.
                mobjProposedEquip.MolarMass = New Units.MolecularWeight(dblValMolecularWeight, objUnitMolecularWeightA)
            Else
                mobjProposedEquip.MolarMass = New Units.MolecularWeight(-1)
            End If
            If Decimal.TryParse(tbBaseSpecificHeatRatio.Text, mobjProposedEquip.SpecificHeatRatio) = False Then mobjProposedEquip.SpecificHeatRatio = -1

            If Decimal.TryParse(tbBaseInitialPressure.Text, dblValMolecularWeight) = True Then
                mobjProposedEquip.InitialPressure = New Units.Pressure(dblValMolecularWeight, objUnitPressureA)
            Else
                mobjProposedEquip.InitialPressure = New Units.Pressure(-1)
            End If
            If Decimal.TryParse(tbBaseDischargePressure.Text, dblValMolecularWeight) = True Then
                mobjProposedEquip.DischargePressure = New Units.Pressure(dblValMolecularWeight, objUnitPressureB)
            Else
                mobjProposedEquip.DischargePressure = New Units.Pressure(-1)
            End If
            If Decimal.TryParse(tbBaseMotorSize.Text, dblValMolecularWeight) = True Then
                mobjProposedEquip.MotorSize = New Units.ElectricPower(dblValMolecularWeight, objUnitPowerA)
            Else
                mobjProposedEquip.MotorSize = New Units.ElectricPower(-1)
            End If

            ' The reduction values are stored as plain decimals with no unit object, using the
            ' same -1 marker on a failed parse.
            If Decimal.TryParse(tbProposedUnregulatedGasUsageReduction.Text, dblValMolecularWeight) = True Then
                mobjProposedEquip.UnregulatedAirGasUsageReduction = dblValMolecularWeight
            Else
                mobjProposedEquip.UnregulatedAirGasUsageReduction = -1
            End If

            If Decimal.TryParse(tbProposedRegulatedGasUsageReduction.Text, dblValMolecularWeight) = True Then
                mobjProposedEquip.AirUsageReduction = dblValMolecularWeight
            Else
                mobjProposedEquip.AirUsageReduction = -1
            End If

            If Decimal.TryParse(tbProposedAirLeakReduction.Text, dblValMolecularWeight) = True Then
                mobjProposedEquip.AirLeakReduction = dblValMolecularWeight
            Else
                mobjProposedEquip.AirLeakReduction = -1
            End If

            ' UnregulatedAirUsage is parsed straight into the property, the same way as the other
            ' plain decimal fields.
            If Decimal.TryParse(tbProposedUnregulatedGasUsage.Text, mobjProposedEquip.UnregulatedAirUsage) = False Then mobjProposedEquip.UnregulatedAirUsage = -1
            If Decimal.TryParse(tbBaseMotorEfficiency.Text, mobjProposedEquip.MotorEfficiency) = False Then mobjProposedEquip.MotorEfficiency = -1
            If Decimal.TryParse(tbBasePercentageTimeStop.Text, mobjProposedEquip.PercentageTimeStop) = False Then mobjProposedEquip.PercentageTimeStop = -1
            If Decimal.TryParse(tbBaseAverageLoad.Text, mobjProposedEquip.AverageLoad) = False Then mobjProposedEquip.AverageLoad = -1
            If Decimal.TryParse(tbBasePolytropicEfficiency.Text, mobjProposedEquip.PolytropicEfficiency) = False Then mobjProposedEquip.PolytropicEfficiency = -1
            If Decimal.TryParse(tbBaseAmbiantAirTemperature.Text, dblValMolecularWeight) = True Then
                mobjProposedEquip.AmbientAirTemperature = New Units.Temperature(dblValMolecularWeight, objUnitTemperatrureA)
            Else
                mobjProposedEquip.AmbientAirTemperature = New Units.Temperature(-1)
            End If
            If Decimal.TryParse(tbBasePressureDropInIntercooler.Text, dblValMolecularWeight) = True Then
                mobjProposedEquip.PressureDropInIntercooler = New Units.PressureDrop(dblValMolecularWeight, objUnitPressureDropA)
            Else
                mobjProposedEquip.PressureDropInIntercooler = New Units.PressureDrop(-1)
            End If
            If Decimal.TryParse(tbBaseTemperatureAfterIntercoolers.Text, dblValMolecularWeight) = True Then
                mobjProposedEquip.TemperatureAfterIntercoolers = New Units.Temperature(dblValMolecularWeight, objUnitTemperatrureD)
            Else
                mobjProposedEquip.TemperatureAfterIntercoolers = New Units.Temperature(-1)
            End If
            If Decimal.TryParse(tbBaseTemperatureAfterAftercooler.Text, dblValMolecularWeight) = True Then
                mobjProposedEquip.TemperatureAfterAftercooler = New Units.Temperature(dblValMolecularWeight, objUnitTemperatrureE)
            Else
                mobjProposedEquip.TemperatureAfterAftercooler = New Units.Temperature(-1)
            End If

            If Decimal.TryParse(tbBaseMechanicalLosses.Text, mobjProposedEquip.MechanicalLosses) = False Then mobjProposedEquip.MechanicalLosses = -1
            If Decimal.TryParse(tbBaseCompressorDischargeTemperature.Text, dblValMolecularWeight) = True Then
                mobjProposedEquip.CompressorDischargeTemperature = New Units.Temperature(dblValMolecularWeight, objUnitTemperatrureB)
            Else
                mobjProposedEquip.CompressorDischargeTemperature = New Units.Temperature(-1)
            End If
            If Decimal.TryParse(tbBaseOilReturnTemperature.Text, dblValMolecularWeight) = True Then
                mobjProposedEquip.OilReturnTemperature = New Units.Temperature(dblValMolecularWeight, objUnitTemperatrureC)
            Else
                mobjProposedEquip.OilReturnTemperature = New Units.Temperature(-1)
            End If
            If Decimal.TryParse(tbBaseCompressibilityFactor.Text, mobjProposedEquip.CompressibilityFactor) = False Then mobjProposedEquip.CompressibilityFactor = -1
            If Decimal.TryParse(tbBaseAverageAirLeakPerc.Text, mobjProposedEquip.AverageAirLeak) = False Then mobjProposedEquip.AverageAirLeak = -1
            If Decimal.TryParse(tbBasePressureDropInletFilter.Text, dblValMolecularWeight) = True Then
                mobjProposedEquip.PressureDropInletFilter = New Units.PressureDrop(dblValMolecularWeight, objUnitPressureDropB)
            Else
                mobjProposedEquip.PressureDropInletFilter = New Units.PressureDrop(-1)
            End If
            If Decimal.TryParse(tbBaseCompressorCapacity.Text, dblValMolecularWeight) = True Then
                ' Same density and mole-count sequence as the base branch, but evaluated against
                ' the proposed model's room and the proposed equipment's own temperature, pressure
                ' and filter drop.
                Dim objDensity As Units.Density = CType(mobjModelProposed.Room, CompressionRoom).AirDensity(mobjProposedEquip.Name,
                       mobjProposedEquip.AmbientAirTemperature,
                       mobjProposedEquip.InitialPressure,
                       New Units.Pressure(mobjProposedEquip.PressureDropInletFilter.Value(Units.PressureDrop.Unit.psi), Units.Pressure.Unit.psi))
                Dim dblNbMol As Decimal = CompressionRoom.CalculateNumberOfMol(objDensity.Value(Units.Density.Unit.KiloPerCubicMeter),
                                                                               dblValMolecularWeight, mobjProposedEquip.MolarMass.Value(Units.MolecularWeight.Unit.GramPerMol))
                mobjProposedEquip.CompressorCapacity = New Units.VolumeFlowGas(dblValMolecularWeight, objDensity, mobjProposedEquip.MolarMass, dblNbMol, objUnitFlowA)
            Else
                mobjProposedEquip.CompressorCapacity = New Units.VolumeFlowGas(-1, New Units.Density(-1), New Units.MolecularWeight(-1), -1)
            End If
            If Decimal.TryParse(tbBaseOperatingHours.Text, mobjProposedEquip.OperatingHours) = False Then mobjProposedEquip.OperatingHours = -1

            ' Trigger refresh on AirDensity in room from lower stages changed
            If mobjProposedEquip.CompressorStage.ContainsKey(-1) Then
                ' The same self-assignment as in the base branch, run on the proposed equipment's
                ' stage collection.
                Dim obj As CompressorStage = mobjProposedEquip.CompressorStage(-1)
                mobjProposedEquip.CompressorStage(-1) = obj
            End If

        End If

        ' The caller always gets True back; the parsed values are already written into the chosen
        ' equipment object.
        Return blnOK
    End Function

    ''' <summary>
    ''' Acts only on cmdBaseEdit. showBase decides whether the dialog edits the base or the proposed
    ''' equipment, and the matching True/False flag is passed to both the dialog and
    ''' UpdateEquipment. ShowDialog blocks, so the controller update runs only after the dialog
    ''' closes. It sends a new Compressor wrapping the possibly edited equipment. A form shown with
    ''' ShowDialog is not disposed on close, hence the explicit Dispose.
    ''' </summary>
    Private Sub EditTemperature(ByVal sender As Object, ByVal e As EventArgs)
        If sender.Equals(cmdBaseEdit) And showBase = True Then
            Dim objEdit As New frmEditTemperature(mobjBaseEquip, mintStageIndex, mobjCompressionController, False)
            objEdit.ShowDialog()
            mobjCompressionController.UpdateEquipment(New Compressor(mobjBaseEquip, True), False, False)
            objEdit.Dispose()
        ElseIf sender.Equals(cmdBaseEdit) And showBase = False Then
            Dim objEdit As New frmEditTemperature(mobjProposedEquip, mintStageIndex, mobjCompressionController, True)
            objEdit.ShowDialog()
            mobjCompressionController.UpdateEquipment(New Compressor(mobjProposedEquip, True), True, False)
            objEdit.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Opens the equipment named in the cooling-system combo box through the controller. Empty text
    ''' exits early, so no lookup is made with a blank name.
    ''' </summary>
    Private Sub HyperLinkClick(ByVal sender As Object, ByVal e As EventArgs)
        If sender.Equals(cmdBaseShowCoolingSystem) Then
            If Util.IsNullOrEmptyString(cboBaseCoolingSystem.Text) Then Exit Sub
            mobjCompressionController.ShowEquipment(cboBaseCoolingSystem.Text)
        End If
    End Sub

#Region "IMultiLanguage"
    ''' <summary>
    ''' Result refresh is handed entirely to mobjFormCompressor; this form does no recalculation of
    ''' its own here.
    ''' </summary>
    Public Sub RefreshResults()
        mobjFormCompressor.RefreshResults()
    End Sub
#End Region

    ''' <summary>
    ''' The form's own back and fore colours are set first, then each bar and collapsible panel is
    ''' themed. RefreshControlBackColor then runs over the whole form to recolour the remaining
    ''' child controls.
    ''' </summary>
    Public Overloads Sub ChangeRender(ByVal Theme As Util.Form.ColorThemeType)

        Me.BackColor = Util.Form.ColorTheme.WindowColor(Theme)
        Me.ForeColor = Util.Form.ColorTheme.ForeColor(Theme)

        Util.Form.ColorTheme.ApplyThemeTo(UcEquipmentBar1, Theme)
        Util.Form.ColorTheme.ApplyThemeTo(UcCollapsiblePanelInput, Theme)
        Util.Form.ColorTheme.ApplyThemeTo(UcCollapsiblePanelCoolingType, Theme)
        Util.Form.ColorTheme.ApplyThemeTo(UcCollapsiblePanelOutput, Theme)
        Util.Form.ColorTheme.ApplyThemeTo(UcCollapsiblePanelGeneralDescription, Theme)
        Util.Form.ColorTheme.ApplyThemeTo(UcCollapsiblePanelCondition, Theme)
        Util.Form.ColorTheme.ApplyThemeTo(UcCollapsiblePanelReduction, Theme)

        Util.Form.ColorTheme.RefreshControlBackColor(Me, Theme)

    End Sub

#Region "helper"
    ''' <summary>
    ''' Enter acts as a commit. Marking it handled stops the text box from processing it further.
    ''' SomethingChanged then runs, and focus moves to the next tab stop, wrapping at the end. Any
    ''' other key that Util.IsValidDigit rejects is swallowed, so it never reaches the text box.
    ''' </summary>
    Private Sub OnKeyPressed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(Keys.Return) Then
            e.Handled = True
            SomethingChanged(sender, e)
            If TypeOf sender Is Control Then
                Dim oCtrl As Control = CType(sender, Control)
                Me.SelectNextControl(oCtrl, True, True, True, True)
            End If
        ElseIf Not Util.IsValidDigit(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Raised by the base model when its equipment changes; the form redraws the base values from
    ''' the model.
    ''' </summary>
    Private Sub OnBaseEquipmentChanged(ByVal sender As Object, ByVal e As BaseFramework.Model.EquipmentChangedEventArgs)
        RefreshBaseEquipment()
    End Sub
    ''' <summary>
    ''' Proposed counterpart of the handler above.
    ''' </summary>
    Private Sub OnProposedEquipmentChanged(ByVal sender As Object, ByVal e As BaseFramework.Model.EquipmentChangedEventArgs)
        RefreshProposedEquipment()
    End Sub

#End Region
#Region "Event handlers"

    ''' <summary>
    ''' Handlers are attached before UpdateControlsStatus runs, so control changes made while
    ''' setting the status can already reach them.
    ''' </summary>
    Private Sub frmDiagramViewer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddEventHandlers()
        UpdateControlsStatus()
    End Sub
    ''' <summary>
    ''' Handles both gas radio buttons. CheckedChanged fires on the button being unchecked as well
    ''' as the one being checked, so one click can run this twice. When Air is selected, the
    ''' molecular weight (28.84), specific heat ratio (1.4) and compressibility factor (1) are
    ''' filled in, each formatted with the compressor's precision for that field.
    ''' </summary>
    Private Sub GasTypeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbBaseOtherGas.CheckedChanged, rbBaseAir.CheckedChanged
        If TypeOf sender Is Control Then
            If rbBaseAir.Checked Then
                tbBaseMolecularWeight.Text = Util.FormatNumber(28.84D, Compressor.GetDecimalPrecision(Compression.enumCompressor.MolecularWeight), Nothing)
                tbBaseSpecificHeatRatio.Text = Util.FormatNumber(1.4D, Compressor.GetDecimalPrecision(Compression.enumCompressor.SpecificHeatRatio), Nothing)
                tbBaseCompressibilityFactor.Text = Util.FormatNumber(1D, Compressor.GetDecimalPrecision(Compression.enumCompressor.CompressibilityFactor), Nothing)
            End If
        End If

        ' While either equipment is being displayed, the flags are set and programmatic changes
        ' are not reported as edits. This stops filling the form from looping back into
        ' SomethingChanged.
        If mboolIsDisplayingInBase = False And mboolIsDisplayingInProposed = False Then
            SomethingChanged(sender, e)
        End If
    End Sub
    ''' <summary>
    ''' Keeps the two radio buttons opposite each other. Setting rbShowProposed.Checked to a new
    ''' value raises its CheckedChanged, which runs ShowProposedRbChanged with a consistent
    ''' showBase. Each handler then refreshes both equipments, so one click can refresh them more
    ''' than once.
    ''' </summary>
    Private Sub ShowBaseRbChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbShowBase.CheckedChanged
        showBase = rbShowBase.Checked
        rbShowProposed.Checked = Not showBase
        If mobjBaseEquip IsNot Nothing Then RefreshBaseEquipment()
        If mobjProposedEquip IsNot Nothing Then RefreshProposedEquipment()
    End Sub
    ''' <summary>
    ''' Mirror of ShowBaseRbChanged. Assigning rbShowBase.Checked its current value raises no event,
    ''' so the pair settles after one round.
    ''' </summary>
    Private Sub ShowProposedRbChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbShowProposed.CheckedChanged
        showBase = Not rbShowProposed.Checked
        rbShowBase.Checked = showBase
        If mobjBaseEquip IsNot Nothing Then RefreshBaseEquipment()
        If mobjProposedEquip IsNot Nothing Then RefreshProposedEquipment()
    End Sub

    ''' <summary>
    ''' The context-menu Copy item delegates to CopyImageToClipboard.
    ''' </summary>
    Private Sub MenuItem_Copy(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CopyImageToClipboard()
    End Sub


#End Region

End Class
