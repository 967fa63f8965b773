' Handles unit changes for the compressor refrigeration fields on the diagram viewer form. Each
' handler reads the unit from its field's combo box and falls back to the quantity's base unit
' when nothing is selected. It then records that unit in the refrigeration controller's unit
' manager under the compressor equipment type and a field index. The first group re-expresses the
' stored quantity of the base and proposed compressors in that unit, passes a new compressor built
' from each to the controller with its model, and refreshes the form. The pressure group copies
' the selection to the companion compressor form and rewrites one text box directly.
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework.View.ControlExtension
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Model


Partial Public Class frmDiagramViewerRef

#Region "EVENTS"
#Region "ElectricPowerEvent"

    ''' <summary>
    ''' Keeps heat ingress stored in the unit the user picked, so later reads of the quantity come
    ''' back in the displayed unit.
    ''' </summary>
    Private Sub HeatIngressUnitChanged(sender As Object, e As EventArgs)

        ' While this flag is set, the handler exits before touching the unit manager or either
        ' compressor, so combo changes made in that state leave stored units and equipment as they
        ' were.
        If mboolIsDisplayingInBase Then Return
        ' Despite its name, objOldUnit holds the newly selected unit. If the selected item is not
        ' an AUnit, the CType throws.
        Dim objOldUnit As AUnit = CType(UcCoolHeatIngress.ComboBox1.SelectedItem, AUnit)
        ' With no selection, the delta temperature base unit is used, so the steps below still
        ' receive a unit.
        If objOldUnit Is Nothing Then objOldUnit = Units.DeltaTemperature.Unit.BaseUnit


        ' The unit manager records the choice keyed by the compressor refrigeration equipment type
        ' and a field index, here 12. Each handler in this class passes a different index.
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 12, objOldUnit)


        If mobjBaseEquip IsNot Nothing Then
            ' Value(objOldUnit) gives the magnitude in the selected unit, and the new
            ' DeltaTemperature is tagged with that same unit. The physical quantity is unchanged
            ' while its stored unit follows the display. For example, a 5 K difference read as
            ' Fahrenheit degrees becomes 9.
            mobjBaseEquip.HeatIngress = New DeltaTemperature(mobjBaseEquip.HeatIngress.Value(objOldUnit), objOldUnit)
            ' The controller receives a fresh Compressor built from the edited equipment with
            ' True, along with the base model. Every update in this class passes False as the last
            ' argument.
            mobjRefrigerationController.UpdateEquipment(New Refrigeration.Compressor(mobjBaseEquip, True), mobjModelBase, False)

        End If
        ' The proposed compressor is handled the same way against mobjModelProposed. Either
        ' compressor may be missing, and each null check skips only its own update.
        If mobjProposedEquip IsNot Nothing Then
            mobjProposedEquip.HeatIngress = New DeltaTemperature(mobjProposedEquip.HeatIngress.Value(objOldUnit), objOldUnit)
            mobjRefrigerationController.UpdateEquipment(New Refrigeration.Compressor(mobjProposedEquip, True), mobjModelProposed, False)
        End If

        ' RefreshForm runs even when neither compressor exists, so the display is redrawn after
        ' the unit manager change alone.
        RefreshForm()

    End Sub

    ''' <summary>
    ''' Same sequence as the heat ingress handler, applied to evaporator superheat, a delta
    ''' temperature, under field index 10.
    ''' </summary>
    Private Sub EvaporatorSuperheatUnitChanged(sender As Object, e As EventArgs)

        If mboolIsDisplayingInBase Then Return
        Dim objOldUnit As AUnit = CType(UcCoolEvaporatorSuperheat.ComboBox1.SelectedItem, AUnit)
        If objOldUnit Is Nothing Then objOldUnit = Units.DeltaTemperature.Unit.BaseUnit


        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 10, objOldUnit)


        If mobjBaseEquip IsNot Nothing Then
            mobjBaseEquip.EvaporatorSuperheat = New DeltaTemperature(mobjBaseEquip.EvaporatorSuperheat.Value(objOldUnit), objOldUnit)
            mobjRefrigerationController.UpdateEquipment(New Refrigeration.Compressor(mobjBaseEquip, True), mobjModelBase, False)

        End If
        If mobjProposedEquip IsNot Nothing Then
            mobjProposedEquip.EvaporatorSuperheat = New DeltaTemperature(mobjProposedEquip.EvaporatorSuperheat.Value(objOldUnit), objOldUnit)
            mobjRefrigerationController.UpdateEquipment(New Refrigeration.Compressor(mobjProposedEquip, True), mobjModelProposed, False)
        End If

        RefreshForm()

    End Sub

    ''' <summary>
    ''' Same sequence for condenser subcooling, also a delta temperature, under field index 16.
    ''' </summary>
    Private Sub CondenserSubcoolingUnitChanged(sender As Object, e As EventArgs)


        If mboolIsDisplayingInBase Then Return
        Dim objOldUnit As AUnit = CType(UcCoolCondenserSubcooling.ComboBox1.SelectedItem, AUnit)
        If objOldUnit Is Nothing Then objOldUnit = Units.DeltaTemperature.Unit.BaseUnit


        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 16, objOldUnit)


        If mobjBaseEquip IsNot Nothing Then
            mobjBaseEquip.CondenserSubcooling = New DeltaTemperature(mobjBaseEquip.CondenserSubcooling.Value(objOldUnit), objOldUnit)
            mobjRefrigerationController.UpdateEquipment(New Refrigeration.Compressor(mobjBaseEquip, True), mobjModelBase, False)

        End If
        If mobjProposedEquip IsNot Nothing Then
            mobjProposedEquip.CondenserSubcooling = New DeltaTemperature(mobjProposedEquip.CondenserSubcooling.Value(objOldUnit), objOldUnit)
            mobjRefrigerationController.UpdateEquipment(New Refrigeration.Compressor(mobjProposedEquip, True), mobjModelProposed, False)
        End If

        RefreshForm()

    End Sub

    ''' <summary>
    ''' Same sequence for discharge temperature, held as an absolute Temperature, under field index
    ''' 15.
    ''' </summary>
    Private Sub DischargeTemperatureUnitChanged(sender As Object, e As EventArgs)

        If mboolIsDisplayingInBase Then Return
        Dim objOldUnit As AUnit = CType(UcCoolDischargeTemperature.ComboBox1.SelectedItem, AUnit)
        ' An absolute temperature falls back to Temperature's base unit rather than the delta one,
        ' matching the Temperature object built below.
        If objOldUnit Is Nothing Then objOldUnit = Units.Temperature.Unit.BaseUnit


        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 15, objOldUnit)


        If mobjBaseEquip IsNot Nothing Then
            mobjBaseEquip.DischargeTemperature = New Temperature(mobjBaseEquip.DischargeTemperature.Value(objOldUnit), objOldUnit)
            mobjRefrigerationController.UpdateEquipment(New Refrigeration.Compressor(mobjBaseEquip, True), mobjModelBase, False)

        End If
        If mobjProposedEquip IsNot Nothing Then
            mobjProposedEquip.DischargeTemperature = New Temperature(mobjProposedEquip.DischargeTemperature.Value(objOldUnit), objOldUnit)
            mobjRefrigerationController.UpdateEquipment(New Refrigeration.Compressor(mobjProposedEquip, True), mobjModelProposed, False)
        End If

        RefreshForm()

    End Sub

    ''' <summary>
    ''' Same sequence for the suction line pressure drop, which is kept in PaSuctionLosses, under
    ''' field index 11.
    ''' </summary>
    Private Sub PressureDropInSuctionLineUnitChanged(sender As Object, e As EventArgs)

        If mboolIsDisplayingInBase Then Return
        Dim objOldUnit As AUnit = CType(UcCoolPressureDropInSuctionLine.ComboBox1.SelectedItem, AUnit)
        If objOldUnit Is Nothing Then objOldUnit = Units.PressureDrop.Unit.Baseunit


        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 11, objOldUnit)


        If mobjBaseEquip IsNot Nothing Then
            mobjBaseEquip.PaSuctionLosses = New PressureDrop(mobjBaseEquip.PaSuctionLosses.Value(objOldUnit), objOldUnit)
            mobjRefrigerationController.UpdateEquipment(New Refrigeration.Compressor(mobjBaseEquip, True), mobjModelBase, False)

        End If
        If mobjProposedEquip IsNot Nothing Then
            mobjProposedEquip.PaSuctionLosses = New PressureDrop(mobjProposedEquip.PaSuctionLosses.Value(objOldUnit), objOldUnit)
            mobjRefrigerationController.UpdateEquipment(New Refrigeration.Compressor(mobjProposedEquip, True), mobjModelProposed, False)
        End If

        RefreshForm()

    End Sub

    ''' <summary>
    ''' Same sequence for the discharge line pressure drop, kept in PaDischLosses, under field index
    ''' 14.
    ''' </summary>
    Private Sub PressureDropInDischargeLineUnitChanged(sender As Object, e As EventArgs)

        If mboolIsDisplayingInBase Then Return
        Dim objOldUnit As AUnit = CType(UcCoolPressureDropInDischargeLine.ComboBox1.SelectedItem, AUnit)
        If objOldUnit Is Nothing Then objOldUnit = Units.PressureDrop.Unit.Baseunit


        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 14, objOldUnit)


        If mobjBaseEquip IsNot Nothing Then
            mobjBaseEquip.PaDischLosses = New PressureDrop(mobjBaseEquip.PaDischLosses.Value(objOldUnit), objOldUnit)
            mobjRefrigerationController.UpdateEquipment(New Refrigeration.Compressor(mobjBaseEquip, True), mobjModelBase, False)

        End If
        If mobjProposedEquip IsNot Nothing Then
            mobjProposedEquip.PaDischLosses = New PressureDrop(mobjProposedEquip.PaDischLosses.Value(objOldUnit), objOldUnit)
            mobjRefrigerationController.UpdateEquipment(New Refrigeration.Compressor(mobjProposedEquip, True), mobjModelProposed, False)
        End If

        RefreshForm()

    End Sub

    ''' <summary>
    ''' Same sequence for oil return temperature, an absolute Temperature, under field index 17.
    ''' </summary>
    Private Sub OilReturnTemperatureUnitChanged(sender As Object, e As EventArgs)

        If mboolIsDisplayingInBase Then Return
        Dim objOldUnit As AUnit = CType(UcCoolOilReturnTemperature.ComboBox1.SelectedItem, AUnit)
        If objOldUnit Is Nothing Then objOldUnit = Units.Temperature.Unit.BaseUnit


        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 17, objOldUnit)


        If mobjBaseEquip IsNot Nothing Then
            mobjBaseEquip.OilReturnTemperature = New Temperature(mobjBaseEquip.OilReturnTemperature.Value(objOldUnit), objOldUnit)
            mobjRefrigerationController.UpdateEquipment(New Refrigeration.Compressor(mobjBaseEquip, True), mobjModelBase, False)

        End If
        If mobjProposedEquip IsNot Nothing Then
            mobjProposedEquip.OilReturnTemperature = New Temperature(mobjProposedEquip.OilReturnTemperature.Value(objOldUnit), objOldUnit)
            mobjRefrigerationController.UpdateEquipment(New Refrigeration.Compressor(mobjProposedEquip, True), mobjModelProposed, False)
        End If

        RefreshForm()

    End Sub

    ''' <summary>
    ''' Same sequence for motor size, held as ElectricPower, under field index 20.
    ''' </summary>
    Private Sub MotorSizeUnitChanged(sender As Object, e As EventArgs)

        If mboolIsDisplayingInBase Then Return
        Dim objOldUnit As AUnit = CType(UcCoolMotorSize.ComboBox1.SelectedItem, AUnit)
        If objOldUnit Is Nothing Then objOldUnit = Units.ElectricPower.Unit.BaseUnit


        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 20, objOldUnit)


        If mobjBaseEquip IsNot Nothing Then
            mobjBaseEquip.MotorSize = New ElectricPower(mobjBaseEquip.MotorSize.Value(objOldUnit), objOldUnit)
            mobjRefrigerationController.UpdateEquipment(New Refrigeration.Compressor(mobjBaseEquip, True), mobjModelBase, False)

        End If
        If mobjProposedEquip IsNot Nothing Then
            mobjProposedEquip.MotorSize = New ElectricPower(mobjProposedEquip.MotorSize.Value(objOldUnit), objOldUnit)
            mobjRefrigerationController.UpdateEquipment(New Refrigeration.Compressor(mobjProposedEquip, True), mobjModelProposed, False)
        End If

        RefreshForm()

    End Sub

#End Region
#Region "Pressure Event"
    ''' <summary>
    ''' Unlike the handlers above, the pressure group does not rebuild the stored quantity or call
    ''' UpdateEquipment or RefreshForm. It only records the unit and reformats one text box.
    ''' </summary>
    Private Sub EvaporatorPressureUnitChanged(sender As Object, e As EventArgs)

        If mboolIsDisplayingInBase Then Return
        ' Copies the selected item to the matching combo box on mobjFormCompressor before anything
        ' else, so both forms show the same unit.
        mobjFormCompressor.UcCoolEvaporatorPressure.ComboBox1.SelectedItem = UcCoolEvaporatorPressure.ComboBox1.SelectedItem()
        Dim objOldUnit As AUnit = CType(UcCoolEvaporatorPressure.ComboBox1.SelectedItem, AUnit)
        ' This fallback only affects the unit manager call. The formatting below passes the
        ' combo's selected item directly.
        If objOldUnit Is Nothing Then objOldUnit = Units.Pressure.Unit.Baseunit


        ' Field index 21 is the key under which the evaporator pressure unit is stored.
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 21, objOldUnit)


        If mobjBaseEquip IsNot Nothing Then
            ' The text is the evaporator pressure converted to the combo's selected unit, rounded
            ' to the precision the Compressor type gives for this field, with Nothing as the last
            ' format argument.
            tbBaseEvaporatorPressure.Text = Util.FormatNumber(mobjBaseEquip.EvaporatorPressure().Value(UcCoolEvaporatorPressure.ComboBox1.SelectedItem()), Refrigeration.Compressor.GetDecimalPrecision(Refrigeration.enumCompressor.EvaporatorPressure), Nothing)

        End If
        ' The proposed value is written only when showBase is false. It goes to the same text box
        ' after the base write, so it is the value left showing when both compressors exist.
        If mobjProposedEquip IsNot Nothing AndAlso Not showBase Then
            tbBaseEvaporatorPressure.Text = Util.FormatNumber(mobjProposedEquip.EvaporatorPressure().Value(UcCoolEvaporatorPressure.ComboBox1.SelectedItem()), Refrigeration.Compressor.GetDecimalPrecision(Refrigeration.enumCompressor.EvaporatorPressure), Nothing)

        End If

    End Sub

    ''' <summary>
    ''' Same pattern for the condensing temperature at the condenser, under field index 24, filling
    ''' txtBaseCondensingTemperature.
    ''' </summary>
    Private Sub CondensingTemperatureUnitChanged(sender As Object, e As EventArgs)
        If mboolIsDisplayingInBase Then Return
        ' As with evaporator pressure, the companion form's combo box is updated first, before the
        ' unit is read and recorded here.
        mobjFormCompressor.UcCoolCondensingTemperature.ComboBox1.SelectedItem = UcCoolCondensingTemperature.ComboBox1.SelectedItem()
        Dim objOldUnit As AUnit = CType(UcCoolCondensingTemperature.ComboBox1.SelectedItem, AUnit)
        If objOldUnit Is Nothing Then objOldUnit = Units.Temperature.Unit.BaseUnit


        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 24, objOldUnit)


        If mobjBaseEquip IsNot Nothing Then
            ' The temperature is formatted with the precision the Compressor type gives for the
            ' condensing temperature field.
            txtBaseCondensingTemperature.Text = Util.FormatNumber(mobjBaseEquip.CondensingTemperatureAtCondenser().Value(UcCoolCondensingTemperature.ComboBox1.SelectedItem()), Refrigeration.Compressor.GetDecimalPrecision(Refrigeration.enumCompressor.CondensingTemperature), Nothing)

        End If
        ' The proposed value again overwrites the base text when showBase is false.
        If mobjProposedEquip IsNot Nothing AndAlso Not showBase Then
            txtBaseCondensingTemperature.Text = Util.FormatNumber(mobjProposedEquip.CondensingTemperatureAtCondenser().Value(UcCoolCondensingTemperature.ComboBox1.SelectedItem()), Refrigeration.Compressor.GetDecimalPrecision(Refrigeration.enumCompressor.CondensingTemperature), Nothing)

        End If
    End Sub

    ''' <summary>
    ''' Same pattern for compressor discharge pressure, under field index 25, filling
    ''' tbBaseDischargePressure.
    ''' </summary>
    Private Sub DischargePressureUnitChanged(sender As Object, e As EventArgs)
        If mboolIsDisplayingInBase Then Return
        mobjFormCompressor.UcCoolDischargePressure.ComboBox1.SelectedItem = UcCoolDischargePressure.ComboBox1.SelectedItem()
        Dim objOldUnit As AUnit = CType(UcCoolDischargePressure.ComboBox1.SelectedItem, AUnit)
        If objOldUnit Is Nothing Then objOldUnit = Units.Pressure.Unit.Baseunit


        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 25, objOldUnit)


        If mobjBaseEquip IsNot Nothing Then
            ' Formatting uses the precision the Compressor type gives for the discharge pressure
            ' field.
            tbBaseDischargePressure.Text = Util.FormatNumber(mobjBaseEquip.CompressorDischargePressure().Value(UcCoolDischargePressure.ComboBox1.SelectedItem()), Refrigeration.Compressor.GetDecimalPrecision(Refrigeration.enumCompressor.CompressorDischargePressure), Nothing)

        End If
        ' As in the other pressure handlers, the later proposed write replaces the base text
        ' whenever showBase is false.
        If mobjProposedEquip IsNot Nothing AndAlso Not showBase Then
            tbBaseDischargePressure.Text = Util.FormatNumber(mobjProposedEquip.CompressorDischargePressure().Value(UcCoolDischargePressure.ComboBox1.SelectedItem()), Refrigeration.Compressor.GetDecimalPrecision(Refrigeration.enumCompressor.CompressorDischargePressure), Nothing)

        End If
    End Sub

#End Region

#End Region

End Class
