' Keeps a compressor form's proposed case in step with its base case, and converts stored
' quantities when the user picks a new display unit. When the proposed equipment is set to be
' calculated from the base case, a change on one of the listed base controls copies the gas
' properties and calculation method across. It then updates the shared gas text boxes and radio
' buttons and resubmits the proposed equipment to the compression controller. Each unit handler
' records the chosen unit in the controller's unit manager, re-expresses the matching quantity on
' the base and proposed equipment in that unit, resubmits each one, and ends with RefreshForm. The
' class-wide flags mboolIsDisplayingInBase and mboolIsDisplayingInProposed make the unit handlers
' ignore combo changes raised while the form is displaying values itself.
Partial Public Class frmDiagramViewerComp
    Inherits System.Windows.Forms.Form
    Implements Framework.BaseFramework.View.IForm
    Implements Framework.BaseFramework.View.IMultiLangualForm

#Region "Members"

    'Model

    'Base Equipment

    'Proposed Equipment

#End Region

#Region "Private Methods"
#Region "Source reduction Combo change"
    ''' <summary>
    ''' Takes the control that changed. A Nothing sender returns before any flag is touched, and a
    ''' sender outside the list below leaves the proposed equipment unchanged.
    ''' </summary>
    Private Sub UpdateProposedCaseBasedOnBaseCase(ByVal Sender As Object)
        If Sender Is Nothing Then Exit Sub

        ' Raised for the whole call and lowered at the end whichever branch runs, so it is only up
        ' while this method is executing.
        mboolSomethingChangingInProposed = True
        ' Only these base-case controls trigger the copy. Any other sender just raises and lowers
        ' the flag.
        If Sender.Equals(rbBaseAir) Or Sender.Equals(rbBaseOtherGas) Or Sender.Equals(tbBaseMolecularWeight) Or Sender.Equals(tbBaseSpecificHeatRatio) _
            Or Sender.Equals(tbBaseCompressibilityFactor) Or Sender.Equals(cbProposedBasedOnBaseCase) _
            Or Sender.Equals(tbBaseAverageLoad) Or Sender.Equals(tbBaseAverageAirLeakPerc) Or Sender.Equals(tbBaseCompressorCapacity) _
            Or Sender.Equals(tbBaseAverageAirLeakPerc) Or Sender.Equals(cboBaseCalculationMethod) Then

            ' Both equipments must exist. The non-short-circuiting And evaluates both tests, which
            ' does no harm here because neither test dereferences anything.
            If Not mobjProposedEquip Is Nothing And Not mobjBaseEquip Is Nothing Then
                ' Copying only happens when the proposed case is marked as calculated from the
                ' base case. Otherwise the proposed values are left as they are.
                If mobjProposedEquip.IsCalculBasedOnBaseCase Then
                    ' Raised before any control is written, so handlers that check it, such as the
                    ' unit handlers in this file, return early while the copy runs.
                    mboolIsDisplayingInProposed = True

                    ' Gas type, molar mass and calculation method are copied first. The molecular
                    ' weight box is then formatted with the precision that Compressor reports for
                    ' MolecularWeight.
                    mobjProposedEquip.GasType = mobjBaseEquip.GasType
                    mobjProposedEquip.MolarMass = mobjBaseEquip.MolarMass
                    mobjProposedEquip.CalculationMethod = mobjBaseEquip.CalculationMethod
                    'Display the results on the text boxes directly
                    tbBaseMolecularWeight.Text = GalviNor.Units.UnitUtil.FormatNumber(mobjProposedEquip.MolarMass, Compression.Compressor.GetDecimalPrecision(Compression.enumCompressor.MolecularWeight))
                    mobjProposedEquip.SpecificHeatRatio = mobjBaseEquip.SpecificHeatRatio
                    tbBaseSpecificHeatRatio.Text = GalviNor.Util.UtilModule.FormatNumber(mobjProposedEquip.SpecificHeatRatio, Compression.Compressor.GetDecimalPrecision(Compression.enumCompressor.SpecificHeatRatio))
                    mobjProposedEquip.CompressibilityFactor = mobjBaseEquip.CompressibilityFactor
                    tbBaseCompressibilityFactor.Text = GalviNor.Util.UtilModule.FormatNumber(mobjProposedEquip.CompressibilityFactor, Compression.Compressor.GetDecimalPrecision(Compression.enumCompressor.CompressibilityFactor))
                    ' Both radio buttons are set explicitly to mirror the copied gas type, rather
                    ' than relying on one to clear the other.
                    If mobjProposedEquip.GasType = BaseFramework.Parser.EnumGasType.Air Then
                        rbBaseAir.Checked = True
                        rbBaseOtherGas.Checked = False
                    Else
                        rbBaseAir.Checked = False
                        rbBaseOtherGas.Checked = True

                        'Reset the values
                        mobjProposedEquip.UnregulatedAirGasUsageReduction = 0
                        ' Together with the line above, this means that for any gas other than
                        ' air, the controller recalculates with the proposed unregulated air usage
                        ' and its reduction both at zero.
                        mobjProposedEquip.UnregulatedAirUsage = 0
                    End If


                    ' The proposed setup goes to the controller once, as a new Compressor built
                    ' from mobjProposedEquip. The third argument is False only when the sender is
                    ' the average load box or the air leak box.
                    If Sender.Equals(tbBaseAverageLoad) Or Sender.Equals(tbBaseAverageAirLeakPerc) Then
                        ' A new Compressor is built from the proposed equipment for each call, so
                        ' the controller receives that new object rather than the
                        ' mobjProposedEquip field itself. For example, editing the base average
                        ' load sends False here, while editing the molecular weight goes to the
                        ' True branch.
                        mobjCompressionController.UpdateEquipment(New Compression.Compressor(mobjProposedEquip, True), mobjModelProposed, False)
                    Else
                        mobjCompressionController.UpdateEquipment(New Compression.Compressor(mobjProposedEquip, True), mobjModelProposed, True)
                    End If

                    ' Cleared only after the update has run, so events raised during the
                    ' recalculation are still suppressed.
                    mboolIsDisplayingInProposed = False
                End If

            End If
        End If
        mboolSomethingChangingInProposed = False
    End Sub


#End Region

#Region "Unit Change"
    ''' <summary>
    ''' Handles a new pick in the ambient temperature unit combo. While either display flag is up,
    ''' it returns without converting anything, so combo changes made by the form while filling its
    ''' controls do not rewrite the equipment.
    ''' </summary>
    Private Sub AmbientAirTemperatureUnitChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mboolIsDisplayingInBase Then Return
        If mboolIsDisplayingInProposed Then Return
        ' An empty selection yields Nothing here and falls back to the temperature base unit
        ' below.
        Dim objNewUnit As GalviNor.Units.AUnit = CType(UcCoolAmbientAirTemperature.ComboBox1.SelectedItem, GalviNor.Units.AUnit)

        'handle base equipment
        If objNewUnit Is Nothing Then objNewUnit = GalviNor.Units.Temperature.Unit.BaseUnit
        ' The choice is stored in the controller's unit manager, under the compressed-air
        ' compressor type and this property, before either equipment is touched. It is stored even
        ' when both equipments are Nothing.
        mobjCompressionController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, Framework.Compression.enumCompressor.AmbiantAirGasTemperature, objNewUnit)

        ' The stored temperature is rebuilt from its own value read in the new unit, paired with
        ' that unit. The physical temperature stays the same and only its unit changes: for
        ' instance, 20 in Celsius read in Fahrenheit becomes 68 with Fahrenheit attached.
        If Not mobjBaseEquip Is Nothing Then
            'Set new unit to equipement
            mobjBaseEquip.AmbientAirTemperature = New GalviNor.Units.Temperature(mobjBaseEquip.AmbientAirTemperature.Value(objNewUnit), CType(objNewUnit, GalviNor.Units.Temperature.Unit))
            ' This handler, like the intercooler and aftercooler handlers, passes True and writes
            ' its text box itself. The discharge, oil return and motor size handlers pass False
            ' and write no text box.
            mobjCompressionController.UpdateEquipment(New Compression.Compressor(mobjBaseEquip, True), mobjModelBase, True)
            tbBaseAmbiantAirTemperature.Text = GalviNor.Util.UtilModule.FormatNumber(mobjBaseEquip.AmbientAirTemperature.Value(objNewUnit), Compression.Compressor.GetDecimalPrecision(Framework.Compression.enumCompressor.AmbiantAirGasTemperature))
        End If

        'handle proposed equipment
        If Not mobjProposedEquip Is Nothing Then
            mobjProposedEquip.AmbientAirTemperature = New GalviNor.Units.Temperature(mobjProposedEquip.AmbientAirTemperature.Value(objNewUnit), CType(objNewUnit, GalviNor.Units.Temperature.Unit))
            mobjCompressionController.UpdateEquipment(New Compression.Compressor(mobjProposedEquip, True), mobjModelProposed, True)
            ' Writes the same base text box as the base branch above, so when both equipments
            ' exist the box ends up showing the proposed value.
            tbBaseAmbiantAirTemperature.Text = GalviNor.Util.UtilModule.FormatNumber(mobjProposedEquip.AmbientAirTemperature.Value(objNewUnit), Compression.Compressor.GetDecimalPrecision(Framework.Compression.enumCompressor.AmbiantAirGasTemperature))
        End If

        ' Runs whether or not either equipment exists, after all conversions and updates.
        RefreshForm()
    End Sub

    ''' <summary>
    ''' Same guard, fallback and unit registration as the ambient handler, applied to the compressor
    ''' discharge temperature. Both updates pass False, and no text box is written here.
    ''' </summary>
    Private Sub CompressorDischargeTemperatureUnitChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mboolIsDisplayingInBase Then Return
        If mboolIsDisplayingInProposed Then Return
        Dim objNewUnit As GalviNor.Units.AUnit = CType(UcCoolCompressorDischargeTemperature.ComboBox1.SelectedItem, GalviNor.Units.AUnit)

        'handle base equipment
        If objNewUnit Is Nothing Then objNewUnit = GalviNor.Units.Temperature.Unit.BaseUnit
        mobjCompressionController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, Framework.Compression.enumCompressor.CompressorDischargeTemp, objNewUnit)

        If Not mobjBaseEquip Is Nothing Then
            'Set new unit to equipement
            mobjBaseEquip.CompressorDischargeTemperature = New GalviNor.Units.Temperature(mobjBaseEquip.CompressorDischargeTemperature.Value(objNewUnit), CType(objNewUnit, GalviNor.Units.Temperature.Unit))
            ' The base equipment is converted and resubmitted before the proposed one, matching
            ' the order used in every handler in this file.
            mobjCompressionController.UpdateEquipment(New Compression.Compressor(mobjBaseEquip, True), mobjModelBase, False)
        End If

        'handle proposed equipment
        If Not mobjProposedEquip Is Nothing Then
            mobjProposedEquip.CompressorDischargeTemperature = New GalviNor.Units.Temperature(mobjProposedEquip.CompressorDischargeTemperature.Value(objNewUnit), CType(objNewUnit, GalviNor.Units.Temperature.Unit))
            mobjCompressionController.UpdateEquipment(New Compression.Compressor(mobjProposedEquip, True), mobjModelProposed, False)
        End If
        

        RefreshForm()
    End Sub

    ''' <summary>
    ''' Handles the oil return temperature the same way as the discharge temperature: it converts it
    ''' on both equipments, passes False and writes no text box.
    ''' </summary>
    Private Sub OilReturnTemperatureUnitChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mboolIsDisplayingInBase Then Return
        If mboolIsDisplayingInProposed Then Return
        Dim objNewUnit As GalviNor.Units.AUnit = CType(UcCoolOilReturnTemperature.ComboBox1.SelectedItem, GalviNor.Units.AUnit)

        'handle base equipment
        If objNewUnit Is Nothing Then objNewUnit = GalviNor.Units.Temperature.Unit.BaseUnit
        mobjCompressionController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, Framework.Compression.enumCompressor.OilReturnTemperature, objNewUnit)

        If Not mobjBaseEquip Is Nothing Then
            'Set new unit to equipement
            mobjBaseEquip.OilReturnTemperature = New GalviNor.Units.Temperature(mobjBaseEquip.OilReturnTemperature.Value(objNewUnit), CType(objNewUnit, GalviNor.Units.Temperature.Unit))
            mobjCompressionController.UpdateEquipment(New Compression.Compressor(mobjBaseEquip, True), mobjModelBase, False)
        End If

        'handle proposed equipment
        If Not mobjProposedEquip Is Nothing Then
            mobjProposedEquip.OilReturnTemperature = New GalviNor.Units.Temperature(mobjProposedEquip.OilReturnTemperature.Value(objNewUnit), CType(objNewUnit, GalviNor.Units.Temperature.Unit))
            mobjCompressionController.UpdateEquipment(New Compression.Compressor(mobjProposedEquip, True), mobjModelProposed, False)
        End If
        

        RefreshForm()
    End Sub

    ''' <summary>
    ''' Follows the ambient handler's shape for the temperature after intercoolers. It passes True
    ''' and writes tbBaseTemperatureAfterIntercoolers first from the base value, then from the
    ''' proposed value, so the proposed value remains when both equipments exist.
    ''' </summary>
    Private Sub TemperatureAfterIntercoolersUnitChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mboolIsDisplayingInBase Then Return
        If mboolIsDisplayingInProposed Then Return
        Dim objNewUnit As GalviNor.Units.AUnit = CType(UcCoolTemperatureAfterIntercoolers.ComboBox1.SelectedItem, GalviNor.Units.AUnit)

        'handle base equipment
        If objNewUnit Is Nothing Then objNewUnit = GalviNor.Units.Temperature.Unit.BaseUnit
        mobjCompressionController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, Framework.Compression.enumCompressor.TemperatureAfterIntercoolers, objNewUnit)

        If Not mobjBaseEquip Is Nothing Then
            'Set new unit to equipement
            mobjBaseEquip.TemperatureAfterIntercoolers = New GalviNor.Units.Temperature(mobjBaseEquip.TemperatureAfterIntercoolers.Value(objNewUnit), CType(objNewUnit, GalviNor.Units.Temperature.Unit))
            mobjCompressionController.UpdateEquipment(New Compression.Compressor(mobjBaseEquip, True), mobjModelBase, True)
            tbBaseTemperatureAfterIntercoolers.Text = GalviNor.Util.UtilModule.FormatNumber(mobjBaseEquip.TemperatureAfterIntercoolers.Value(objNewUnit), Compression.Compressor.GetDecimalPrecision(Framework.Compression.enumCompressor.TemperatureAfterIntercoolers))
        End If

        'handle proposed equipment
        If Not mobjProposedEquip Is Nothing Then
            mobjProposedEquip.TemperatureAfterIntercoolers = New GalviNor.Units.Temperature(mobjProposedEquip.TemperatureAfterIntercoolers.Value(objNewUnit), CType(objNewUnit, GalviNor.Units.Temperature.Unit))
            mobjCompressionController.UpdateEquipment(New Compression.Compressor(mobjProposedEquip, True), mobjModelProposed, True)
            tbBaseTemperatureAfterIntercoolers.Text = GalviNor.Util.UtilModule.FormatNumber(mobjProposedEquip.TemperatureAfterIntercoolers.Value(objNewUnit), Compression.Compressor.GetDecimalPrecision(Framework.Compression.enumCompressor.TemperatureAfterIntercoolers))
        End If
        

        RefreshForm()
    End Sub

    ''' <summary>
    ''' Same shape as the intercooler handler, applied to the temperature after the aftercooler. It
    ''' passes True and writes tbBaseTemperatureAfterAftercooler from base and then from proposed.
    ''' </summary>
    Private Sub TemperatureAfterAftercoolerUnitChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mboolIsDisplayingInBase Then Return
        If mboolIsDisplayingInProposed Then Return
        Dim objNewUnit As GalviNor.Units.AUnit = CType(UcCoolTemperatureAfterAftercooler.ComboBox1.SelectedItem, GalviNor.Units.AUnit)

        'handle base equipment
        If objNewUnit Is Nothing Then objNewUnit = GalviNor.Units.Temperature.Unit.BaseUnit
        mobjCompressionController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, Framework.Compression.enumCompressor.TemperatureAfterAftercooler, objNewUnit)

        If Not mobjBaseEquip Is Nothing Then
            'Set new unit to equipement
            mobjBaseEquip.TemperatureAfterAftercooler = New GalviNor.Units.Temperature(mobjBaseEquip.TemperatureAfterAftercooler.Value(objNewUnit), CType(objNewUnit, GalviNor.Units.Temperature.Unit))
            mobjCompressionController.UpdateEquipment(New Compression.Compressor(mobjBaseEquip, True), mobjModelBase, True)
            tbBaseTemperatureAfterAftercooler.Text = GalviNor.Util.UtilModule.FormatNumber(mobjBaseEquip.TemperatureAfterAftercooler.Value(objNewUnit), Compression.Compressor.GetDecimalPrecision(Framework.Compression.enumCompressor.TemperatureAfterIntercoolers))
        End If

        'handle proposed equipment
        If Not mobjProposedEquip Is Nothing Then
            mobjProposedEquip.TemperatureAfterAftercooler = New GalviNor.Units.Temperature(mobjProposedEquip.TemperatureAfterAftercooler.Value(objNewUnit), CType(objNewUnit, GalviNor.Units.Temperature.Unit))
            mobjCompressionController.UpdateEquipment(New Compression.Compressor(mobjProposedEquip, True), mobjModelProposed, True)
            tbBaseTemperatureAfterAftercooler.Text = GalviNor.Util.UtilModule.FormatNumber(mobjProposedEquip.TemperatureAfterAftercooler.Value(objNewUnit), Compression.Compressor.GetDecimalPrecision(Framework.Compression.enumCompressor.TemperatureAfterIntercoolers))
        End If

        RefreshForm()
    End Sub

    ''' <summary>
    ''' Same flow for motor size, which is an electric power quantity. An empty selection falls back
    ''' to the electric power base unit, the converted value is wrapped in ElectricPower instead of
    ''' Temperature, and both updates pass False with no text box written.
    ''' </summary>
    Private Sub MotorSizeUnitChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mboolIsDisplayingInBase Then Return
        If mboolIsDisplayingInProposed Then Return
        Dim objNewUnit As GalviNor.Units.AUnit = CType(UcCoolMotorSize.ComboBox1.SelectedItem, GalviNor.Units.AUnit)

        'handle base equipment
        If objNewUnit Is Nothing Then objNewUnit = GalviNor.Units.ElectricPower.Unit.BaseUnit
        mobjCompressionController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, Framework.Compression.enumCompressor.MotorSize, objNewUnit)

        If Not mobjBaseEquip Is Nothing Then
            'Set new unit to equipement
            mobjBaseEquip.MotorSize = New GalviNor.Units.ElectricPower(mobjBaseEquip.MotorSize.Value(objNewUnit), CType(objNewUnit, GalviNor.Units.ElectricPower.Unit))
            mobjCompressionController.UpdateEquipment(New Compression.Compressor(mobjBaseEquip, True), mobjModelBase, False)
        End If

        'handle proposed equipment
        If Not mobjProposedEquip Is Nothing Then
            mobjProposedEquip.MotorSize = New GalviNor.Units.ElectricPower(mobjProposedEquip.MotorSize.Value(objNewUnit), CType(objNewUnit, GalviNor.Units.ElectricPower.Unit))
            mobjCompressionController.UpdateEquipment(New Compression.Compressor(mobjProposedEquip, True), mobjModelProposed, False)
        End If

        ' Called last so the form redraws from the equipment after any conversions have been
        ' submitted.
        RefreshForm()
    End Sub

#End Region

#End Region
End Class
