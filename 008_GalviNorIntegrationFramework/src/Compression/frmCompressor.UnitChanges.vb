' Handlers that run when the user picks a new unit for a compressor input, result or summary
' value. Each records the choice with the controller's UnitManager under the compressed-air
' equipment type and an enumCompressor key. Input handlers then rebuild the stored quantity in the
' new unit on both the base and the proposed equipment, pass a new Compressor built from it to
' UpdateEquipment with the matching model, and rewrite the textbox. Result handlers only reformat
' the textboxes, and summary handlers only record the unit. The handlers share mobjBaseEquip,
' mobjProposedEquip, the two models and the two display flags that silence the combo-box handlers.
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.BaseFramework.View

Namespace Compression
Partial Public Class frmCompressor : Inherits AEquipmentForm : Implements ICompressionForm

#Region "Event Handlers"

#Region "Form Input"

    ''' <summary>
    ''' Every combo-box input handler below follows the same order: check the guards, resolve the
    ''' unit, record it, then convert, recalculate and redisplay the base side and then the proposed
    ''' side.
    ''' </summary>
    Private Sub TemperatureAfterIntercoolersUnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' If either display flag is set, the handler returns before touching the unit manager or
        ' the equipment, so a selection that changes while the form is displaying values leaves
        ' the stored units and results as they were.
        If mboolIsDisplayingInBase Then Exit Sub
        If mboolIsDisplayingInProposed Then Exit Sub
        ' SelectedItem is Nothing when no entry is selected, and CType then yields Nothing rather
        ' than throwing.
        Dim newUnit As AUnit = CType(Me.UcCoolTemperatureAfterIntercoolers.ComboBox1.SelectedItem, AUnit)
        ' With no selection, the temperature base unit is used, so the later Value and constructor
        ' calls always receive a unit.
        If newUnit Is Nothing Then newUnit = Temperature.Unit.BaseUnit

        ' The choice is stored under this field's key before the equipment is touched, so it is
        ' recorded even when neither equipment object exists.
        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.TemperatureAfterIntercoolers, newUnit)

        ' The base and proposed sides are handled independently, and either may be Nothing. The
        ' quantity is rebuilt from its own value read in newUnit, so the amount stays the same
        ' while the unit it carries changes: a 20 °C reading re-expressed in °F is stored as 68
        ' °F. The textbox is written only after UpdateEquipment has run on the new Compressor.
        If Not mobjBaseEquip Is Nothing Then
            'change unit
            mobjBaseEquip.TemperatureAfterIntercoolers = New Temperature(mobjBaseEquip.TemperatureAfterIntercoolers.Value(newUnit), newUnit)
            'calculate
            mobjCompressionController.UpdateEquipment(New Compressor(mobjBaseEquip, True), mobjModelBase, True)

            'display 
            Me.tbBaseTemperatureAfterIntercoolers.Text = FormatNumber(mobjBaseEquip.TemperatureAfterIntercoolers.Value(newUnit), Compressor.GetDecimalPrecision(enumCompressor.TemperatureAfterIntercoolers))
        End If

        ' Mirrors the base block, but recalculates against mobjModelProposed and writes the
        ' proposed textbox.
        If Not (mobjProposedEquip Is Nothing) Then
            'change unit
            mobjProposedEquip.TemperatureAfterIntercoolers = New Temperature(mobjProposedEquip.TemperatureAfterIntercoolers.Value(newUnit), newUnit)
            'calculate
            mobjCompressionController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, True)

            'display
            Me.tbProposedTemperatureAfterIntercoolers.Text = FormatNumber(mobjProposedEquip.TemperatureAfterIntercoolers.Value(newUnit), Compressor.GetDecimalPrecision(enumCompressor.TemperatureAfterIntercoolers))
        End If
    End Sub

    ''' <summary>
    ''' Same sequence as the intercooler handler, applied to TemperatureAfterAftercooler, with the
    ''' temperature base unit as the fallback.
    ''' </summary>
    Private Sub TemperatureAfterAftercoolerUnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsDisplayingInBase Then Exit Sub
        If mboolIsDisplayingInProposed Then Exit Sub
        ' A missing selection is replaced with the temperature base unit on the next line.
        Dim newUnit As AUnit = CType(Me.UcCoolTemperatureAfterAftercooler.ComboBox1.SelectedItem, AUnit)
        If newUnit Is Nothing Then newUnit = Temperature.Unit.BaseUnit

        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.TemperatureAfterAftercooler, newUnit)

        ' Only the base equipment's aftercooler temperature is rebuilt here. The base textbox
        ' shows it in newUnit after recalculation.
        If Not mobjBaseEquip Is Nothing Then
            'change unit
            mobjBaseEquip.TemperatureAfterAftercooler = New Temperature(mobjBaseEquip.TemperatureAfterAftercooler.Value(newUnit), newUnit)
            'calculate
            mobjCompressionController.UpdateEquipment(New Compressor(mobjBaseEquip, True), mobjModelBase, True)

            'display 
            Me.tbBaseTemperatureAfterAftercooler.Text = FormatNumber(mobjBaseEquip.TemperatureAfterAftercooler.Value(newUnit), Compressor.GetDecimalPrecision(enumCompressor.TemperatureAfterIntercoolers))
        End If

        ' The proposed side repeats the conversion and recalculates with the proposed model.
        If Not (mobjProposedEquip Is Nothing) Then
            'change unit
            mobjProposedEquip.TemperatureAfterAftercooler = New Temperature(mobjProposedEquip.TemperatureAfterAftercooler.Value(newUnit), newUnit)
            'calculate
            mobjCompressionController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, True)

            'display
            Me.tbProposedTemperatureAfterAftercooler.Text = FormatNumber(mobjProposedEquip.TemperatureAfterAftercooler.Value(newUnit), Compressor.GetDecimalPrecision(enumCompressor.TemperatureAfterIntercoolers))
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other input handlers, this one writes no textbox and passes False instead of True
    ''' as the last argument of UpdateEquipment.
    ''' </summary>
    Private Sub MotorSizeUnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsDisplayingInBase Then Exit Sub
        If mboolIsDisplayingInProposed Then Exit Sub
        Dim newUnit As AUnit = CType(Me.UcCoolMotorSize.ComboBox1.SelectedItem, AUnit)
        ' Falls back to the ElectricPower base unit when nothing is selected.
        If newUnit Is Nothing Then newUnit = ElectricPower.Unit.BaseUnit

        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.MotorSize, newUnit)

        ' The motor size is re-expressed in newUnit with the same value-in-new-unit construction
        ' as the other inputs.
        If Not mobjBaseEquip Is Nothing Then
            'change unit
            mobjBaseEquip.MotorSize = New ElectricPower(mobjBaseEquip.MotorSize.Value(newUnit), newUnit)
            'calculate
            mobjCompressionController.UpdateEquipment(New Compressor(mobjBaseEquip, True), mobjModelBase, False)
        End If

        ' The proposed equipment gets the same motor size conversion and recalculation, again with
        ' False as the last argument.
        If Not (mobjProposedEquip Is Nothing) Then
            'change unit
            mobjProposedEquip.MotorSize = New ElectricPower(mobjProposedEquip.MotorSize.Value(newUnit), newUnit)
            'calculate
            mobjCompressionController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, False)
        End If
    End Sub

#Region "Air Delivery"

    ''' <summary>
    ''' Pressure input. The unit is stored under the InitialPressure key, and both sides are rebuilt
    ''' as Pressure objects.
    ''' </summary>
    Private Sub InitialPressureUnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsDisplayingInBase Then Exit Sub
        If mboolIsDisplayingInProposed Then Exit Sub
        Dim newUnit As AUnit = CType(Me.UcCoolInitialPressure.ComboBox1.SelectedItem, AUnit)
        ' Falls back to the Pressure base unit when nothing is selected.
        If newUnit Is Nothing Then newUnit = Pressure.Unit.Baseunit

        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.InitialPressure, newUnit)

        ' The base initial pressure is converted, recalculated with the base model and then shown
        ' to the precision set for InitialPressure.
        If Not mobjBaseEquip Is Nothing Then
            'change unit
            mobjBaseEquip.InitialPressure = New Pressure(mobjBaseEquip.InitialPressure.Value(newUnit), newUnit)
            'calculate
            mobjCompressionController.UpdateEquipment(New Compressor(mobjBaseEquip, True), mobjModelBase, True)

            'display 
            Me.tbBaseInitialPressure.Text = FormatNumber(mobjBaseEquip.InitialPressure.Value(newUnit), Compressor.GetDecimalPrecision(enumCompressor.InitialPressure))
        End If

        If Not (mobjProposedEquip Is Nothing) Then
            'change unit
            mobjProposedEquip.InitialPressure = New Pressure(mobjProposedEquip.InitialPressure.Value(newUnit), newUnit)
            'calculate
            mobjCompressionController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, True)

            'display
            Me.tbProposedInitialPressure.Text = FormatNumber(mobjProposedEquip.InitialPressure.Value(newUnit), Compressor.GetDecimalPrecision(enumCompressor.InitialPressure))
        End If
    End Sub

    ''' <summary>
    ''' Handles the discharge pressure unit combo. The unit is stored under the
    ''' CompressorDischargePressure key, which is also the key used for display precision.
    ''' </summary>
    Private Sub DischargePressureChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsDisplayingInBase Then Exit Sub
        If mboolIsDisplayingInProposed Then Exit Sub
        Dim newUnit As AUnit = CType(Me.UcCoolDischargePressure.ComboBox1.SelectedItem, AUnit)
        If newUnit Is Nothing Then newUnit = Pressure.Unit.Baseunit

        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.CompressorDischargePressure, newUnit)

        ' The base discharge pressure is rebuilt in newUnit before UpdateEquipment runs.
        If Not mobjBaseEquip Is Nothing Then
            'change unit
            mobjBaseEquip.DischargePressure = New Pressure(mobjBaseEquip.DischargePressure.Value(newUnit), newUnit)
            'calculate
            mobjCompressionController.UpdateEquipment(New Compressor(mobjBaseEquip, True), mobjModelBase, True)

            'display 
            Me.tbBaseDischargePressure.Text = FormatNumber(mobjBaseEquip.DischargePressure.Value(newUnit), Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargePressure))
        End If

        ' The proposed discharge pressure follows the same steps, using the proposed model.
        If Not (mobjProposedEquip Is Nothing) Then
            'change unit
            mobjProposedEquip.DischargePressure = New Pressure(mobjProposedEquip.DischargePressure.Value(newUnit), newUnit)
            'calculate
            mobjCompressionController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, True)

            'display
            Me.tbProposedDischargePressure.Text = FormatNumber(mobjProposedEquip.DischargePressure.Value(newUnit), Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargePressure))
        End If
    End Sub

    ''' <summary>
    ''' The intercooler pressure drop is held as a PressureDrop, so both the constructor and the
    ''' fallback come from that type rather than from Pressure.
    ''' </summary>
    Private Sub PressureDropInIntercoolerChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsDisplayingInBase Then Exit Sub
        If mboolIsDisplayingInProposed Then Exit Sub
        Dim newUnit As AUnit = CType(Me.UcCoolPressureDropInIntercooler.ComboBox1.SelectedItem, AUnit)
        If newUnit Is Nothing Then newUnit = PressureDrop.Unit.Baseunit

        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.PressureDropInIntercooler, newUnit)

        ' The base intercooler pressure drop is converted, recalculated and redisplayed in that
        ' order.
        If Not mobjBaseEquip Is Nothing Then
            'change unit
            mobjBaseEquip.PressureDropInIntercooler = New PressureDrop(mobjBaseEquip.PressureDropInIntercooler.Value(newUnit), newUnit)
            'calculate
            mobjCompressionController.UpdateEquipment(New Compressor(mobjBaseEquip, True), mobjModelBase, True)

            'display 
            Me.tbBasePressureDropInIntercooler.Text = FormatNumber(mobjBaseEquip.PressureDropInIntercooler.Value(newUnit), Compressor.GetDecimalPrecision(enumCompressor.PressureDropInIntercooler))
        End If

        If Not (mobjProposedEquip Is Nothing) Then
            'change unit
            mobjProposedEquip.PressureDropInIntercooler = New PressureDrop(mobjProposedEquip.PressureDropInIntercooler.Value(newUnit), newUnit)
            'calculate
            mobjCompressionController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, True)

            'display
            Me.tbProposedPressureDropInIntercooler.Text = FormatNumber(mobjProposedEquip.PressureDropInIntercooler.Value(newUnit), Compressor.GetDecimalPrecision(enumCompressor.PressureDropInIntercooler))
        End If
    End Sub

    ''' <summary>
    ''' Inlet filter pressure drop, handled the same way as the intercooler drop but under the
    ''' PressureDropInletFilter key.
    ''' </summary>
    Private Sub PressureDropInletFilterChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsDisplayingInBase Then Exit Sub
        If mboolIsDisplayingInProposed Then Exit Sub
        Dim newUnit As AUnit = CType(Me.UcCoolPressureDropInletFilter.ComboBox1.SelectedItem, AUnit)
        If newUnit Is Nothing Then newUnit = PressureDrop.Unit.Baseunit

        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.PressureDropInletFilter, newUnit)

        ' The base side is converted first and then shown to the PressureDropInletFilter
        ' precision.
        If Not mobjBaseEquip Is Nothing Then
            'change unit
            mobjBaseEquip.PressureDropInletFilter = New PressureDrop(mobjBaseEquip.PressureDropInletFilter.Value(newUnit), newUnit)
            'calculate
            mobjCompressionController.UpdateEquipment(New Compressor(mobjBaseEquip, True), mobjModelBase, True)

            'display 
            Me.tbBasePressureDropInletFilter.Text = FormatNumber(mobjBaseEquip.PressureDropInletFilter.Value(newUnit), Compressor.GetDecimalPrecision(enumCompressor.PressureDropInletFilter))
        End If

        ' The proposed side follows, recalculated against mobjModelProposed.
        If Not (mobjProposedEquip Is Nothing) Then
            'change unit
            mobjProposedEquip.PressureDropInletFilter = New PressureDrop(mobjProposedEquip.PressureDropInletFilter.Value(newUnit), newUnit)
            'calculate
            mobjCompressionController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, True)

            'display
            Me.tbProposedPressureDropInletFilter.Text = FormatNumber(mobjProposedEquip.PressureDropInletFilter.Value(newUnit), Compressor.GetDecimalPrecision(enumCompressor.PressureDropInletFilter))
        End If
    End Sub

    ''' <summary>
    ''' The air intake is a calculated result, so this handler records the unit and reformats the
    ''' textboxes but changes no equipment and runs no recalculation.
    ''' </summary>
    Private Sub AverageAirIntakeUnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsDisplayingInBase Then Exit Sub
        If mboolIsDisplayingInProposed Then Exit Sub
        Dim newUnit As AUnit = CType(Me.UcCoolAverageAirIntake.ComboBox1.SelectedItem, AUnit)
        If newUnit Is Nothing Then newUnit = Temperature.Unit.BaseUnit

        ' The unit is stored under the AverageAirGasIntake key.
        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.AverageAirGasIntake, newUnit)

        ' The converted value is read from CompressorResults, with the unit taken from the combo's
        ' current selection cast to AMeasure.Unit.
        If Not mobjBaseEquip Is Nothing Then Me.tbBaseAverageAirIntake.Text = FormatNumber(mobjBaseEquip.CompressorResults.AverageAirIntake.Value(DirectCast(Me.UcCoolAverageAirIntake.ComboBox1.SelectedItem, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.AverageAirGasIntake))
        If Not mobjProposedEquip Is Nothing Then Me.tbProposedAverageAirIntake.Text = FormatNumber(mobjProposedEquip.CompressorResults.AverageAirIntake.Value(DirectCast(Me.UcCoolAverageAirIntake.ComboBox1.SelectedItem, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.AverageAirGasIntake))
    End Sub

    ''' <summary>
    ''' The leak value is also a result, so only the unit record and the display change.
    ''' </summary>
    Private Sub AverageAirGasLeakACFMUnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsDisplayingInBase Then Exit Sub
        If mboolIsDisplayingInProposed Then Exit Sub
        Dim newUnit As AUnit = CType(Me.UcCoolAverageAirGasLeakACFM.ComboBox1.SelectedItem, AUnit)
        If newUnit Is Nothing Then newUnit = Temperature.Unit.BaseUnit

        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.AverageAirGasLeak, newUnit)

        ' The base textbox reads AverageAirLeakACFM_Base from the base equipment's results, while
        ' the proposed textbox reads AverageAirLeakACFM_Proposed from the proposed equipment. Both
        ' are formatted with the AverageAirGasLeakACFM precision, although the unit is stored
        ' under AverageAirGasLeak.
        If Not mobjBaseEquip Is Nothing Then Me.tbBaseAverageAirLeakACFM.Text = FormatNumber(mobjBaseEquip.CompressorResults.AverageAirLeakACFM_Base.Value(DirectCast(Me.UcCoolAverageAirGasLeakACFM.ComboBox1.SelectedItem, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.AverageAirGasLeakACFM))
        If Not mobjProposedEquip Is Nothing Then Me.tbProposedAverageAirLeakACFM.Text = FormatNumber(mobjProposedEquip.CompressorResults.AverageAirLeakACFM_Proposed.Value(DirectCast(Me.UcCoolAverageAirGasLeakACFM.ComboBox1.SelectedItem, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.AverageAirGasLeakACFM))
    End Sub

    ''' <summary>
    ''' Unlike the other combo handlers, this one records nothing with the UnitManager, so a change
    ''' here is not stored.
    ''' </summary>
    Private Sub RegulatedAirGasUsageReductionUnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        'no Display conversion, only displayed result is PERCENT hence only base unit
    End Sub

    ''' <summary>
    ''' Left empty like the regulated-usage handler, so the selection neither changes the display
    ''' nor is recorded.
    ''' </summary>
    Private Sub UnregulatedAirGasUsageReductionUnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        'no Display conversion, only displayed result is PERCENT hence only base unit
    End Sub

    ''' <summary>
    ''' Also empty, so the selected unit is neither stored nor applied.
    ''' </summary>
    Private Sub AirGasLeakReductionUnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        'no Display conversion, only displayed result is PERCENT hence only base unit
    End Sub

    ''' <summary>
    ''' Compressor capacity is converted for display only. The stored capacity is not rebuilt, and
    ''' UpdateEquipment is not called.
    ''' </summary>
    Private Sub CompressorCapacityUnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsDisplayingInBase Then Exit Sub
        If mboolIsDisplayingInProposed Then Exit Sub
        'only display conversion for the compressor capacity
        Dim newUnit As AUnit = CType(Me.UcCoolCompressorCapacity.ComboBox1.SelectedItem, AUnit)
        ' Falls back to the VolumeFlowGas base unit when nothing is selected.
        If newUnit Is Nothing Then newUnit = VolumeFlowGas.Unit.BaseUnit

        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.CompressorCapacity, newUnit)
        ' The capacity's Value takes an AMeasure.Unit, so the AUnit is cast before the conversion.
        If Not mobjBaseEquip Is Nothing Then Me.tbBaseCompressorCapacity.Text = FormatNumber(mobjBaseEquip.CompressorCapacity.Value(CType(newUnit, GalviNor.Units.AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.CompressorCapacity))
        If Not mobjProposedEquip Is Nothing Then Me.tbProposedCompressorCapacity.Text = FormatNumber(mobjProposedEquip.CompressorCapacity.Value(CType(newUnit, GalviNor.Units.AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.CompressorCapacity))
        ' UpdateCompressorCapacity(False) runs after both textboxes have been rewritten in the new
        ' unit.
        UpdateCompressorCapacity(False)
    End Sub

    ''' <summary>
    ''' The molecular weight unit is stored under the MolecularWeight key, while the equipment
    ''' property that gets converted is MolarMass.
    ''' </summary>
    Private Sub MolecularWeightUnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsDisplayingInBase Then Exit Sub
        If mboolIsDisplayingInProposed Then Exit Sub
        Dim newUnit As AUnit = CType(Me.UcCoolMolarWeight.ComboBox1.SelectedItem, AUnit)
        ' Falls back to the MolecularWeight base unit when nothing is selected.
        If newUnit Is Nothing Then newUnit = MolecularWeight.Unit.BaseUnit

        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.MolecularWeight, newUnit)

        ' The base MolarMass is rebuilt as a MolecularWeight in newUnit, recalculated and then
        ' shown in that unit.
        If Not mobjBaseEquip Is Nothing Then
            'change unit
            mobjBaseEquip.MolarMass = New MolecularWeight(mobjBaseEquip.MolarMass.Value(newUnit), newUnit)
            'calculate
            mobjCompressionController.UpdateEquipment(New Compressor(mobjBaseEquip, True), mobjModelBase, True)

            'display 
            Me.tbBaseMolecularWeight.Text = FormatNumber(mobjBaseEquip.MolarMass.Value(newUnit), Compressor.GetDecimalPrecision(enumCompressor.MolecularWeight))
        End If

        ' The proposed MolarMass follows the same steps with the proposed model.
        If Not (mobjProposedEquip Is Nothing) Then
            'change unit
            mobjProposedEquip.MolarMass = New MolecularWeight(mobjProposedEquip.MolarMass.Value(newUnit), newUnit)
            'calculate
            mobjCompressionController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, True)

            'display
            Me.tbProposedMolecularWeight.Text = FormatNumber(mobjProposedEquip.MolarMass.Value(newUnit), Compressor.GetDecimalPrecision(enumCompressor.MolecularWeight))
        End If
    End Sub

#End Region

#End Region

#Region "Summary Info"

    'units of delivery
    Private Sub AirDeliveryUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        ' The summary handlers take the chosen unit and a Tag directly, ignore the Tag, skip the
        ' display-flag guards and only record the unit. They do not convert or display anything.
        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.AirDelivery, Unit)
    End Sub

    Private Sub FullLoadAirDeliveryUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        ' The full-load delivery unit is stored under the FullLoadAirFlow key.
        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.FullLoadAirFlow, Unit)
    End Sub

    'temperature
    Private Sub DischargeTemperatureUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        ' The discharge temperature unit is stored under its own key.
        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.DischargeTemperature, Unit)
    End Sub

    'power usage
    Private Sub PowerUsageUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        ' A single power selector sets the same unit for five power keys, so usage, waste, idle,
        ' equivalent full-load and drive power are always recorded in one shared unit.
        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.PowerUsage, Unit)
        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.PowerWaste, Unit)
        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.MotorIdlePower, Unit)
        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.EquivalentFullLoadPowerUsage, Unit)
        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.VariableSpeedDrivePower, Unit)
    End Sub

    'specific power usage
    Private Sub SpecificPowerUsageUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        ' Specific power usage has its own key, separate from the five power keys above.
        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.SpecificPowerUsage, Unit)
    End Sub

    'Energy
    Private Sub EnergyAvailableInOilUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        ' Stored under the EnergyAvailableInOil key.
        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.EnergyAvailableInOil, Unit)
    End Sub
    Private Sub OilFlowRateUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        ' Stored under the OilFlowrate key.
        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.OilFlowrate, Unit)
    End Sub
    Private Sub EnergyAvailableInAirUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        ' The air energy selector writes to the EnergyAvailableInFlueGas key.
        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.EnergyAvailableInFlueGas, Unit)
    End Sub
    Private Sub CoolingWaterAirFlowRateUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        ' Stored under the CoolingWaterAirflowrate key.
        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.CoolingWaterAirflowrate, Unit)
    End Sub

    'Cost
    Private Sub ElectricityCostUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        ' The electricity cost unit is stored under the CostOfElectricity key.
        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.CostOfElectricity, Unit)
    End Sub
#End Region

#End Region

#Region "Functions"

    ''' <summary>
    ''' RefreshForm runs before the controller gets both models and both equipment objects, so the
    ''' diagram is drawn after the form has been refreshed.
    ''' </summary>
    Private Sub ShowDiagram()
        RefreshForm()
        ' Either equipment object may be Nothing at this point, since none of them is checked
        ' before the call.
        mobjCompressionController.ShowDiagram(Me, mobjModelBase, mobjModelProposed, mobjBaseEquip, mobjProposedEquip)
    End Sub

#End Region

End Class

End Namespace
