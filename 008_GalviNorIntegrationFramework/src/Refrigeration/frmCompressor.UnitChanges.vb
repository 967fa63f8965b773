' Event handlers that run when the user picks a new unit for a compressor field, and the click
' handler for the automatic isentropic efficiency buttons. Each combo-box handler first checks
' that the form is not being filled from the base or proposed compressor. It then takes the
' selected unit, or the quantity's base unit when nothing is selected, and records it in the
' controller's unit manager under the compressor equipment type and the field's enum key. After
' that it either only reformats the base and proposed text boxes in the new unit, or rebuilds the
' stored quantity in that unit on each compressor, sends the compressor to the controller for its
' model and then calls RefreshForm. The handlers that take a (Unit, Tag) pair only record the
' unit.
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.CompilerServices
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Combustion.Energy
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.Refrigeration.Model
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.Framework.BaseFramework

Namespace Refrigeration
''' <summary>
''' Form that allows to add/update a compressor.
''' </summary>
Partial Public Class frmCompressor
    Implements IRefrigerationForm
#Region "Unit Changed events"

    ''' <summary>
    ''' Display-only handler: the base and proposed compressors keep their stored discharge
    ''' pressures untouched and RefreshForm is not called, so only the two text boxes change to show
    ''' the value in the chosen unit.
    ''' </summary>
    Private Sub DischargePressureUnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' These flags are set while the form fills its controls from the base or proposed
        ' compressor. Without this early exit, selecting a combo item during that fill would write
        ' the unit manager and overwrite text boxes partway through loading.
        If mboolIsDisplayingInBase OrElse mboolIsDisplayingInProposed Then
            Exit Sub
        End If

        ' CType gives Nothing when the combo has no selection; the next line then substitutes the
        ' pressure base unit, so this handler never passes Nothing to SetUnitFor.
        Dim SelectedUnit As Units.AUnit = CType(Me.UcCoolDischargePressure.ComboBox1.SelectedItem, Units.AUnit)
        If SelectedUnit Is Nothing Then SelectedUnit = Units.Pressure.Unit.BaseUnit
        'update unit manager
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, enumCompressor.CompressorDischargePressure, SelectedUnit)

        'Update text Edit
        Dim decPrecision As Integer = Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargePressure)
        If mobjBaseEquip IsNot Nothing Then
            ' Value(unit) returns the stored pressure expressed in the requested unit. For
            ' example, a pressure held as 2 in one unit and read in a unit ten times smaller gives
            ' 20, which FormatNumber then renders with decPrecision decimals.
            tbBaseDischargePressure.Text = Util.FormatNumber(mobjBaseEquip.CompressorDischargePressure().Value(UcCoolDischargePressure.ComboBox1.SelectedItem), decPrecision, Nothing)
        End If
        ' Base and proposed are checked separately: when only one scenario has a compressor, the
        ' other text box is left as it is and no null reference is raised.
        If mobjProposedEquip IsNot Nothing Then
            tbProposedDischargePressure.Text = Util.FormatNumber(mobjProposedEquip.CompressorDischargePressure().Value(UcCoolDischargePressure.ComboBox1.SelectedItem), decPrecision, Nothing)
        End If

    End Sub
    ''' <summary>
    ''' Unlike the pressure handlers, this one rewrites the stored discharge temperature in the new
    ''' unit on each compressor and pushes the change to the controller before refreshing the form.
    ''' </summary>
    Private Sub DischargeTemperatureUnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsDisplayingInBase OrElse mboolIsDisplayingInProposed Then
            Exit Sub
        End If
        Dim SelectedUnit As Units.AUnit = CType(Me.UcCoolDischargeTemperature.ComboBox1.SelectedItem, Units.AUnit)
        If SelectedUnit Is Nothing Then SelectedUnit = Units.Temperature.Unit.BaseUnit
        'update unit manager
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, enumCompressor.DischargeTemperature, SelectedUnit)

        'Update text Edit
        If mobjBaseEquip IsNot Nothing Then
            ' The old value is read in the selected unit and a new Temperature is built from that
            ' number tagged with the same unit, so the physical temperature stays the same and
            ' only its holding unit changes.
            mobjBaseEquip.DischargeTemperature = New Units.Temperature(mobjBaseEquip.DischargeTemperature.Value(SelectedUnit), SelectedUnit)
            ' A new Compressor is built from the edited object with True and handed to the
            ' controller together with the base model, so the change is applied to the base
            ' scenario's model and not only to the form's field.
            mobjRefrigerationController.UpdateEquipment(New Compressor(mobjBaseEquip, True), mobjModelBase, True)
        End If

        ' The proposed compressor gets the same treatment against the proposed model; each
        ' scenario is updated only if it exists.
        If mobjProposedEquip IsNot Nothing Then
            mobjProposedEquip.DischargeTemperature = New Units.Temperature(mobjProposedEquip.DischargeTemperature.Value(SelectedUnit), SelectedUnit)
            mobjRefrigerationController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, True)
        End If
        ' RefreshForm runs once, after both scenarios have been updated, so a single refresh
        ' covers both changes.
        RefreshForm()
    End Sub
    ''' <summary>
    ''' Display-only like the discharge pressure handler: it reformats the two evaporator pressure
    ''' text boxes and neither edits the compressors nor calls RefreshForm.
    ''' </summary>
    Private Sub EvaporatorPressureUnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsDisplayingInBase OrElse mboolIsDisplayingInProposed Then
            Exit Sub
        End If
        ' Falls back to the pressure base unit when no item is selected.
        Dim SelectedUnit As Units.AUnit = CType(Me.UcCoolEvaporatorPressure.ComboBox1.SelectedItem, Units.AUnit)
        If SelectedUnit Is Nothing Then SelectedUnit = Units.Pressure.Unit.BaseUnit

        'update unit manager
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, enumCompressor.EvaporatorPressure, SelectedUnit)

        'Update text Edit
        Dim decPrecision As Integer = Compressor.GetDecimalPrecision(enumCompressor.EvaporatorPressure)
        If mobjBaseEquip IsNot Nothing Then
            tbBaseEvaporatorPressure.Text = Util.FormatNumber(mobjBaseEquip.EvaporatorPressure.Value(UcCoolEvaporatorPressure.ComboBox1.SelectedItem), decPrecision, Nothing)
        End If
        If mobjProposedEquip IsNot Nothing Then
            tbProposedEvaporatorPressure.Text = Util.FormatNumber(mobjProposedEquip.EvaporatorPressure.Value(UcCoolEvaporatorPressure.ComboBox1.SelectedItem), decPrecision, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Superheat is held as a DeltaTemperature, so both the fallback unit and the rebuilt value use
    ''' that type rather than Temperature.
    ''' </summary>
    Private Sub EvaporatorSuperheatUnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsDisplayingInBase OrElse mboolIsDisplayingInProposed Then
            Exit Sub
        End If
        Dim SelectedUnit As Units.AUnit = CType(Me.UcCoolEvaporatorSuperheat.ComboBox1.SelectedItem, Units.AUnit)
        If SelectedUnit Is Nothing Then SelectedUnit = Units.DeltaTemperature.Unit.BaseUnit

        'update unit manager
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, enumCompressor.EvaporatorSuperHeat, SelectedUnit)

        'Update value in compressor
        If mobjBaseEquip IsNot Nothing Then
            ' Rebuilds the superheat from its value in the selected unit, keeping the quantity and
            ' changing only its unit, then sends the base compressor to the controller.
            mobjBaseEquip.EvaporatorSuperheat = New Units.DeltaTemperature(mobjBaseEquip.EvaporatorSuperheat.Value(SelectedUnit), SelectedUnit)
            mobjRefrigerationController.UpdateEquipment(New Compressor(mobjBaseEquip, True), mobjModelBase, True)
        End If
        If mobjProposedEquip IsNot Nothing Then
            mobjProposedEquip.EvaporatorSuperheat = New Units.DeltaTemperature(mobjProposedEquip.EvaporatorSuperheat.Value(SelectedUnit), SelectedUnit)
            mobjRefrigerationController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, True)
        End If
        ' One refresh after both the base and proposed superheat values are rewritten.
        RefreshForm()
    End Sub
    ''' <summary>
    ''' Heat ingress follows the rebuild pattern. Its fallback unit and its rebuilt value both use
    ''' DeltaTemperature, matching the type the handler assigns to HeatIngress.
    ''' </summary>
    Private Sub HeatIngressUnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsDisplayingInBase OrElse mboolIsDisplayingInProposed Then
            Exit Sub
        End If
        Dim SelectedUnit As Units.AUnit = CType(Me.UcCoolHeatIngress.ComboBox1.SelectedItem, Units.AUnit)
        If SelectedUnit Is Nothing Then SelectedUnit = Units.DeltaTemperature.Unit.BaseUnit

        'update unit manager
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, enumCompressor.HeatIngress, SelectedUnit)

        'Update value in compressor
        If mobjBaseEquip IsNot Nothing Then
            ' The new DeltaTemperature carries the same amount as before, now expressed in
            ' SelectedUnit, before the base compressor is pushed to the controller.
            mobjBaseEquip.HeatIngress = New Units.DeltaTemperature(mobjBaseEquip.HeatIngress.Value(SelectedUnit), SelectedUnit)
            mobjRefrigerationController.UpdateEquipment(New Compressor(mobjBaseEquip, True), mobjModelBase, True)
        End If
        If mobjProposedEquip IsNot Nothing Then
            mobjProposedEquip.HeatIngress = New Units.DeltaTemperature(mobjProposedEquip.HeatIngress.Value(SelectedUnit), SelectedUnit)
            mobjRefrigerationController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, True)
        End If
        RefreshForm()
    End Sub
    ''' <summary>
    ''' Motor size is an ElectricPower; the handler converts the stored size to the selected unit on
    ''' each existing compressor, updates the controller and refreshes.
    ''' </summary>
    Private Sub MotorSizeUnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsDisplayingInBase OrElse mboolIsDisplayingInProposed Then
            Exit Sub
        End If
        Dim SelectedUnit As Units.AUnit = CType(Me.UcCoolMotorSize.ComboBox1.SelectedItem, Units.AUnit)
        If SelectedUnit Is Nothing Then SelectedUnit = Units.ElectricPower.Unit.BaseUnit

        'update unit manager
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, enumCompressor.MotorSize, SelectedUnit)

        'Update value in compressor
        If mobjBaseEquip IsNot Nothing Then
            ' Reading in SelectedUnit and rebuilding with it keeps the power unchanged, so later
            ' reads of MotorSize come back in the newly chosen unit.
            mobjBaseEquip.MotorSize = New Units.ElectricPower(mobjBaseEquip.MotorSize.Value(SelectedUnit), SelectedUnit)
            mobjRefrigerationController.UpdateEquipment(New Compressor(mobjBaseEquip, True), mobjModelBase, True)
        End If
        If mobjProposedEquip IsNot Nothing Then
            mobjProposedEquip.MotorSize = New Units.ElectricPower(mobjProposedEquip.MotorSize.Value(SelectedUnit), SelectedUnit)
            mobjRefrigerationController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, True)
        End If
        RefreshForm()
    End Sub
    ''' <summary>
    ''' Oil return temperature is rewritten in the new unit on both compressors, the same way as the
    ''' discharge temperature.
    ''' </summary>
    Private Sub OilReturnTemperatureUnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsDisplayingInBase OrElse mboolIsDisplayingInProposed Then
            Exit Sub
        End If
        Dim SelectedUnit As Units.AUnit = CType(Me.UcCoolOilReturnTemperature.ComboBox1.SelectedItem, Units.AUnit)
        If SelectedUnit Is Nothing Then SelectedUnit = Units.Temperature.Unit.BaseUnit

        'update unit manager
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, enumCompressor.OilReturnTemperature, SelectedUnit)

        'Update value in compressor
        If mobjBaseEquip IsNot Nothing Then
            ' The value is converted before the model update so that the compressor sent to the
            ' controller already holds the new unit.
            mobjBaseEquip.OilReturnTemperature = New Units.Temperature(mobjBaseEquip.OilReturnTemperature.Value(SelectedUnit), SelectedUnit)

            mobjRefrigerationController.UpdateEquipment(New Compressor(mobjBaseEquip, True), mobjModelBase, True)
        End If
        If mobjProposedEquip IsNot Nothing Then
            mobjProposedEquip.OilReturnTemperature = New Units.Temperature(mobjProposedEquip.OilReturnTemperature.Value(SelectedUnit), SelectedUnit)
            mobjRefrigerationController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, True)
        End If
        'Refresh form
        RefreshForm()
    End Sub
    ''' <summary>
    ''' The unit is recorded under the PaDiscLosses key, while the compressor property rewritten
    ''' below is PaDischLosses; both are PressureDrop values.
    ''' </summary>
    Private Sub PressureDropInDischargeLineUnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsDisplayingInBase OrElse mboolIsDisplayingInProposed Then
            Exit Sub
        End If
        Dim SelectedUnit As Units.AUnit = CType(Me.UcCoolPressureDropInDischargeLine.ComboBox1.SelectedItem, Units.AUnit)
        If SelectedUnit Is Nothing Then SelectedUnit = Units.PressureDrop.Unit.Baseunit

        'update unit manager
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, enumCompressor.PaDiscLosses, SelectedUnit)

        'Update value in compressor
        If mobjBaseEquip IsNot Nothing Then
            ' The base compressor's discharge-line loss is rebuilt in the selected unit and sent
            ' to the controller with the base model.
            mobjBaseEquip.PaDischLosses = New Units.PressureDrop(mobjBaseEquip.PaDischLosses.Value(SelectedUnit), SelectedUnit)
            mobjRefrigerationController.UpdateEquipment(New Compressor(mobjBaseEquip, True), mobjModelBase, True)
        End If
        If mobjProposedEquip IsNot Nothing Then
            mobjProposedEquip.PaDischLosses = New Units.PressureDrop(mobjProposedEquip.PaDischLosses.Value(SelectedUnit), SelectedUnit)
            mobjRefrigerationController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, True)
        End If
        RefreshForm()
    End Sub
    ''' <summary>
    ''' Suction-line pressure drop uses the same PressureDrop rebuild and controller update as the
    ''' discharge-line handler, under the PaSuctionLosses key.
    ''' </summary>
    Private Sub PressureDropInSuctionLineUnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsDisplayingInBase OrElse mboolIsDisplayingInProposed Then
            Exit Sub
        End If
        Dim SelectedUnit As Units.AUnit = CType(Me.UcCoolPressureDropInSuctionLine.ComboBox1.SelectedItem, Units.AUnit)
        If SelectedUnit Is Nothing Then SelectedUnit = Units.PressureDrop.Unit.Baseunit

        'update unit manager
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, enumCompressor.PaSuctionLosses, SelectedUnit)

        'Update value in compressor
        If mobjBaseEquip IsNot Nothing Then
            ' The suction loss is converted before UpdateEquipment so that the base model receives
            ' the new unit.
            mobjBaseEquip.PaSuctionLosses = New Units.PressureDrop(mobjBaseEquip.PaSuctionLosses.Value(SelectedUnit), SelectedUnit)
            mobjRefrigerationController.UpdateEquipment(New Compressor(mobjBaseEquip, True), mobjModelBase, True)
        End If
        If mobjProposedEquip IsNot Nothing Then
            mobjProposedEquip.PaSuctionLosses = New Units.PressureDrop(mobjProposedEquip.PaSuctionLosses.Value(SelectedUnit), SelectedUnit)
            mobjRefrigerationController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, True)
        End If
        RefreshForm()

    End Sub
    ''' <summary>
    ''' The stored Tsat_evaporator values are not rewritten; only the two text boxes are reformatted
    ''' in the chosen unit. Unlike the other display-only handlers, this one then also calls
    ''' RefreshForm.
    ''' </summary>
    Private Sub SaturatedEvaporatorTemperatureUnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsDisplayingInBase OrElse mboolIsDisplayingInProposed Then
            Exit Sub
        End If
        Dim SelectedUnit As Units.AUnit = CType(Me.UcCoolSaturatedEvaporatorTemperature.ComboBox1.SelectedItem, Units.AUnit)
        If SelectedUnit Is Nothing Then SelectedUnit = Units.Temperature.Unit.BaseUnit

        'update unit manager
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, enumCompressor.SaturatedEvaporatorTemperature, SelectedUnit)

        'Update text Edit
        Dim decPrecision As Integer = Compressor.GetDecimalPrecision(enumCompressor.SaturatedEvaporatorTemperature)
        If mobjBaseEquip IsNot Nothing Then
            ' Tsat_evaporator is read in the combo's selected unit and formatted with the
            ' precision of the SaturatedEvaporatorTemperature field.
            txtBaseSaturatedEvaporatorTemp.Text = Util.FormatNumber(mobjBaseEquip.Tsat_evaporator.Value(UcCoolSaturatedEvaporatorTemperature.ComboBox1.SelectedItem), decPrecision, Nothing)
        End If
        If mobjProposedEquip IsNot Nothing Then
            txtProposedSaturatedEvaporatorTemp.Text = Util.FormatNumber(mobjProposedEquip.Tsat_evaporator.Value(UcCoolSaturatedEvaporatorTemperature.ComboBox1.SelectedItem), decPrecision, Nothing)
        End If
        'Refresh form
        RefreshForm()
    End Sub

    ''' <summary>
    ''' Suction pressure is rebuilt in the new unit on both compressors and pushed to the
    ''' controller. The pressure handlers for discharge and evaporator pressure only change the
    ''' display.
    ''' </summary>
    Private Sub SuctionPressureUnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsDisplayingInBase OrElse mboolIsDisplayingInProposed Then
            Exit Sub
        End If
        Dim SelectedUnit As Units.AUnit = CType(Me.UcCoolSuctionPressure.ComboBox1.SelectedItem, Units.AUnit)
        If SelectedUnit Is Nothing Then SelectedUnit = Units.Pressure.Unit.Baseunit

        'update unit manager
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, enumCompressor.SuctionPressure, SelectedUnit)

        'Update value in compressor
        If mobjBaseEquip IsNot Nothing Then
            ' The base compressor's suction pressure is converted and stored in the new unit, then
            ' the base model is updated.
            mobjBaseEquip.SuctionPressure = New Units.Pressure(mobjBaseEquip.SuctionPressure.Value(SelectedUnit), SelectedUnit)
            mobjRefrigerationController.UpdateEquipment(New Compressor(mobjBaseEquip, True), mobjModelBase, True)
        End If
        If mobjProposedEquip IsNot Nothing Then
            mobjProposedEquip.SuctionPressure = New Units.Pressure(mobjProposedEquip.SuctionPressure.Value(SelectedUnit), SelectedUnit)
            mobjRefrigerationController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, True)
        End If
        RefreshForm()
    End Sub
    ''' <summary>
    ''' Display-only handler with no RefreshForm. The unit is stored under the T1_gas key, while
    ''' decimal precision comes from the TemperatureAtCompressorInlet entry. The text boxes show
    ''' T1_Gas in the chosen unit.
    ''' </summary>
    Private Sub TemperatureCompressorInletUnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsDisplayingInBase OrElse mboolIsDisplayingInProposed Then
            Exit Sub
        End If
        Dim SelectedUnit As Units.AUnit = CType(Me.UcCoolTemperatureAtCompressorInlet.ComboBox1.SelectedItem, Units.AUnit)
        If SelectedUnit Is Nothing Then SelectedUnit = Units.Temperature.Unit.BaseUnit

        'update unit manager
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, enumCompressor.T1_gas, SelectedUnit)

        'Update text Edit
        Dim decPrecision As Integer = Compressor.GetDecimalPrecision(enumCompressor.TemperatureAtCompressorInlet)
        If mobjBaseEquip IsNot Nothing Then
            tbBaseTemperatureCompressorInlet.Text = Util.FormatNumber(mobjBaseEquip.T1_Gas.Value(UcCoolTemperatureAtCompressorInlet.ComboBox1.SelectedItem), decPrecision, Nothing)
        End If
        If mobjProposedEquip IsNot Nothing Then
            tbProposedTemperatureCompressorInlet.Text = Util.FormatNumber(mobjProposedEquip.T1_Gas.Value(UcCoolTemperatureAtCompressorInlet.ComboBox1.SelectedItem), decPrecision, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Specific consumption is converted only on compressors whose efficiency calculation method is
    ''' SpecificConsumption, but every existing compressor is still sent to the controller and the
    ''' form is refreshed.
    ''' </summary>
    Private Sub SpecificConsumptionUnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsDisplayingInBase OrElse mboolIsDisplayingInProposed Then
            Exit Sub
        End If
        Dim SelectedUnit As Units.AUnit = CType(Me.UcCoolSpecificConsumption.ComboBox1.SelectedItem, Units.AUnit)
        If SelectedUnit Is Nothing Then SelectedUnit = Units.SpecificConsumptionRefrigeration.Unit.BaseUnit

        'update unit manager
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, enumCompressor.SpecificConsumption, SelectedUnit)

        'Update value in compressor
        If mobjBaseEquip IsNot Nothing Then
            ' Eff_Load is only treated as a SpecificConsumptionRefrigeration when this method is
            ' selected. Under any other method it is left untouched, so a value of another kind is
            ' not rebuilt as a specific consumption.
            If mobjBaseEquip.CalculationMethod = CompressorEfficiencyCalculation.SpecificConsumption Then
                mobjBaseEquip.Eff_Load = New Units.SpecificConsumptionRefrigeration(mobjBaseEquip.Eff_Load.Value(SelectedUnit), SelectedUnit)
            End If
            ' UpdateEquipment runs whatever the calculation method is, so the base model is
            ' updated even when Eff_Load was not converted.
            mobjRefrigerationController.UpdateEquipment(New Compressor(mobjBaseEquip, True), mobjModelBase, True)
        End If
        If mobjProposedEquip IsNot Nothing Then
            ' The proposed compressor is checked against its own calculation method, which may
            ' differ from the base compressor's.
            If mobjProposedEquip.CalculationMethod = CompressorEfficiencyCalculation.SpecificConsumption Then
                mobjProposedEquip.Eff_Load = New Units.SpecificConsumptionRefrigeration(mobjProposedEquip.Eff_Load.Value(SelectedUnit), SelectedUnit)
            End If
            mobjRefrigerationController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, True)
        End If

        RefreshForm()
    End Sub


    ''' <summary>
    ''' The (Unit, Tag) handlers from here on only record the chosen unit in the unit manager. Tag
    ''' is not used, no displaying-flag check is made, and no compressor value, text box or refresh
    ''' is touched.
    ''' </summary>
    Private Sub COPUnitChanged(ByVal Unit As Units.AUnit, ByVal Tag As Integer)
        'update unit manager
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, enumCompressor.COP, Unit)
    End Sub
    ''' <summary>
    ''' Records the unit under the compPwr key.
    ''' </summary>
    Private Sub CompressorPowerUsageUnitChanged(ByVal Unit As Units.AUnit, ByVal Tag As Integer)
        'update unit manager
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, enumCompressor.compPwr, Unit)
    End Sub

    ''' <summary>
    ''' Records the unit under the motorPwr key.
    ''' </summary>
    Private Sub MotorPowerUsageUnitChanged(ByVal Unit As Units.AUnit, ByVal Tag As Integer)
        'update unit manager
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, enumCompressor.motorPwr, Unit)
    End Sub
    ''' <summary>
    ''' Records the unit under the _Th key.
    ''' </summary>
    Private Sub CompressorDischargeTemperatureUnitChanged(ByVal Unit As Units.AUnit, ByVal Tag As Integer)
        'update unit manager
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, enumCompressor._Th, Unit)
    End Sub

    ''' <summary>
    ''' Records the unit under the Q_Sh_evap key.
    ''' </summary>
    Private Sub EnergyAvailableSuperheatUnitChanged(ByVal Unit As Units.AUnit, ByVal Tag As Integer)
        'update unit manager
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, enumCompressor.Q_Sh_evap, Unit)
    End Sub
    ''' <summary>
    ''' Records the unit under the Tsat_discharge key.
    ''' </summary>
    Private Sub CondensingTemperatureAtCompressorDischargeUnitChanged(ByVal Unit As Units.AUnit, ByVal Tag As Integer)
        'update unit manager
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, enumCompressor.Tsat_discharge, Unit)
    End Sub
    ''' <summary>
    ''' Records the unit under the Q_Sh_cond key.
    ''' </summary>
    Private Sub EnergyAvailableSuperheatCondensationUnitChanged(ByVal Unit As Units.AUnit, ByVal Tag As Integer)
        'update unit manager
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, enumCompressor.Q_Sh_cond, Unit)
    End Sub
    ''' <summary>
    ''' Records the unit under the Th_oil key.
    ''' </summary>
    Private Sub OilTemperatureUnitChanged(ByVal Unit As Units.AUnit, ByVal Tag As Integer)
        'update unit manager
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, enumCompressor.Th_oil, Unit)
    End Sub
    ''' <summary>
    ''' Records the unit under the Q_oil key.
    ''' </summary>
    Private Sub EnergyAvailableCoolingOilUnitChanged(ByVal Unit As Units.AUnit, ByVal Tag As Integer)
        'update unit manager
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, enumCompressor.Q_oil, Unit)
    End Sub
    ''' <summary>
    ''' Records the unit under the FlowRefrigerant key.
    ''' </summary>
    Private Sub RefrigerantFlowRateUnitChanged(ByVal Unit As Units.AUnit, ByVal Tag As Integer)
        'update unit manager
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, enumCompressor.FlowRefrigerant, Unit)
    End Sub
    ''' <summary>
    ''' Records the unit under the ElectricityCost key.
    ''' </summary>
    Private Sub ElectricityCostUnitChanged(ByVal Unit As Units.AUnit, ByVal Tag As Integer)
        'update unit manager
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, enumCompressor.ElectricityCost, Unit)
    End Sub

    ''' <summary>
    ''' Records the unit under the ElectricityCO2Emission key.
    ''' </summary>
    Private Sub ElectricityCO2EmissionsUnitChanged(ByVal Unit As Units.AUnit, ByVal Tag As Integer)
        'update unit manager
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, enumCompressor.ElectricityCO2Emission, Unit)
    End Sub


#End Region

    ''' <summary>
    ''' One click handler serves both the base and proposed auto-calculate buttons; the sender
    ''' decides which compressor's AutoCalculateIsentropicEff flag is flipped. A sender that matches
    ''' neither button flips nothing, but SomethingChanged and the colour refresh still run.
    ''' </summary>
    Private Sub AutoCalculateIsentropicEff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Compared with Equals against the button fields, so only these two exact controls select
        ' a scenario.
        If sender.Equals(cmdBaseCalculAuto) Then
            ' Returning here also skips SomethingChanged and the colour refresh, so clicking a
            ' scenario's button with no compressor has no effect at all.
            If mobjBaseEquip Is Nothing Then Return
            ' The flag is toggled, not set, so each click switches automatic calculation on or off
            ' for the base compressor.
            mobjBaseEquip.AutoCalculateIsentropicEff = Not mobjBaseEquip.AutoCalculateIsentropicEff
        ElseIf sender.Equals(cmdProposedCalculAuto) Then
            If mobjProposedEquip Is Nothing Then Return
            ' Toggles the proposed compressor's flag, independently of the base compressor's.
            mobjProposedEquip.AutoCalculateIsentropicEff = Not mobjProposedEquip.AutoCalculateIsentropicEff
        End If
        ' SomethingChanged gets the original sender and event args, as if the button itself had
        ' changed a value. The theme back-colour refresh then runs after it.
        SomethingChanged(sender, e)
        'update user color
        Util.Form.ColorTheme.RefreshControlBackColor(Me, mobjRefrigerationController.MainController.ColorTheme)
    End Sub

End Class
End Namespace
