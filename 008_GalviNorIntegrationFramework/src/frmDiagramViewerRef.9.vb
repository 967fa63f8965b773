Partial Public Class frmDiagramViewerRef

    'The unit manager keys of the compressor are its enumCompressor values
    Private Const COMPRESSOR_ENUM_INDEX As Integer = 0

    Public Sub AddEventHandlers() Implements BaseFramework.View.IForm.AddEventHandlers
        RemoveEventHandlers()
        JoinInputs(Me, True)
        AddHandler CType(mobjModelBase, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnBaseEquipmentChanged
        AddHandler CType(mobjModelProposed, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnProposedEquipmentChanged
        AddHandler cmdBaseCalculAuto.Click, AddressOf AutoCalculateIsentropicEff_Click
        AddHandler UcCoolCompressorCapacity.ComboBox1.SelectedIndexChanged, AddressOf CompressorCapacityUnitChanged
        AddHandler UcCoolRefrigerationLoadReduction.ComboBox1.SelectedIndexChanged, AddressOf RefrigerationLoadReductionUnitChanged
        AddHandler UcCoolCondenserPressure.ComboBox1.SelectedIndexChanged, AddressOf CondenserPressureUnitChanged
        AddHandler UcCoolSaturatedEvaporatorTemperature.ComboBox1.SelectedIndexChanged, AddressOf SaturatedEvaporatorTemperatureUnitChanged
        AddHandler UcCoolSuctionPressure.ComboBox1.SelectedIndexChanged, AddressOf SuctionPressureUnitChanged
        AddHandler UcCoolTemperatureAtCompressorInlet.ComboBox1.SelectedIndexChanged, AddressOf TemperatureCompressorInletUnitChanged
        AddHandler UcCoolSpecificConsumption.ComboBox1.SelectedIndexChanged, AddressOf SpecificConsumptionUnitChanged
        AddHandler UcCoolHeatIngress.ComboBox1.SelectedIndexChanged, AddressOf HeatIngressUnitChanged
        AddHandler UcCoolEvaporatorSuperheat.ComboBox1.SelectedIndexChanged, AddressOf EvaporatorSuperheatUnitChanged
        AddHandler UcCoolCondenserSubcooling.ComboBox1.SelectedIndexChanged, AddressOf CondenserSubcoolingUnitChanged
        AddHandler UcCoolDischargeTemperature.ComboBox1.SelectedIndexChanged, AddressOf DischargeTemperatureUnitChanged
        AddHandler UcCoolPressureDropInSuctionLine.ComboBox1.SelectedIndexChanged, AddressOf PressureDropInSuctionLineUnitChanged
        AddHandler UcCoolPressureDropInDischargeLine.ComboBox1.SelectedIndexChanged, AddressOf PressureDropInDischargeLineUnitChanged
        AddHandler UcCoolOilReturnTemperature.ComboBox1.SelectedIndexChanged, AddressOf OilReturnTemperatureUnitChanged
        AddHandler UcCoolMotorSize.ComboBox1.SelectedIndexChanged, AddressOf MotorSizeUnitChanged
        AddHandler UcCoolEvaporatorPressure.ComboBox1.SelectedIndexChanged, AddressOf EvaporatorPressureUnitChanged
        AddHandler UcCoolCondensingTemperature.ComboBox1.SelectedIndexChanged, AddressOf CondensingTemperatureUnitChanged
        AddHandler UcCoolDischargePressure.ComboBox1.SelectedIndexChanged, AddressOf DischargePressureUnitChanged
    End Sub

    Public Sub RemoveEventHandlers() Implements BaseFramework.View.IForm.RemoveEventHandlers
        JoinInputs(Me, False)
        RemoveHandler CType(mobjModelBase, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnBaseEquipmentChanged
        RemoveHandler CType(mobjModelProposed, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnProposedEquipmentChanged
        RemoveHandler cmdBaseCalculAuto.Click, AddressOf AutoCalculateIsentropicEff_Click
        RemoveHandler UcCoolCompressorCapacity.ComboBox1.SelectedIndexChanged, AddressOf CompressorCapacityUnitChanged
        RemoveHandler UcCoolRefrigerationLoadReduction.ComboBox1.SelectedIndexChanged, AddressOf RefrigerationLoadReductionUnitChanged
        RemoveHandler UcCoolCondenserPressure.ComboBox1.SelectedIndexChanged, AddressOf CondenserPressureUnitChanged
        RemoveHandler UcCoolSaturatedEvaporatorTemperature.ComboBox1.SelectedIndexChanged, AddressOf SaturatedEvaporatorTemperatureUnitChanged
        RemoveHandler UcCoolSuctionPressure.ComboBox1.SelectedIndexChanged, AddressOf SuctionPressureUnitChanged
        RemoveHandler UcCoolTemperatureAtCompressorInlet.ComboBox1.SelectedIndexChanged, AddressOf TemperatureCompressorInletUnitChanged
        RemoveHandler UcCoolSpecificConsumption.ComboBox1.SelectedIndexChanged, AddressOf SpecificConsumptionUnitChanged
        RemoveHandler UcCoolHeatIngress.ComboBox1.SelectedIndexChanged, AddressOf HeatIngressUnitChanged
        RemoveHandler UcCoolEvaporatorSuperheat.ComboBox1.SelectedIndexChanged, AddressOf EvaporatorSuperheatUnitChanged
        RemoveHandler UcCoolCondenserSubcooling.ComboBox1.SelectedIndexChanged, AddressOf CondenserSubcoolingUnitChanged
        RemoveHandler UcCoolDischargeTemperature.ComboBox1.SelectedIndexChanged, AddressOf DischargeTemperatureUnitChanged
        RemoveHandler UcCoolPressureDropInSuctionLine.ComboBox1.SelectedIndexChanged, AddressOf PressureDropInSuctionLineUnitChanged
        RemoveHandler UcCoolPressureDropInDischargeLine.ComboBox1.SelectedIndexChanged, AddressOf PressureDropInDischargeLineUnitChanged
        RemoveHandler UcCoolOilReturnTemperature.ComboBox1.SelectedIndexChanged, AddressOf OilReturnTemperatureUnitChanged
        RemoveHandler UcCoolMotorSize.ComboBox1.SelectedIndexChanged, AddressOf MotorSizeUnitChanged
        RemoveHandler UcCoolEvaporatorPressure.ComboBox1.SelectedIndexChanged, AddressOf EvaporatorPressureUnitChanged
        RemoveHandler UcCoolCondensingTemperature.ComboBox1.SelectedIndexChanged, AddressOf CondensingTemperatureUnitChanged
        RemoveHandler UcCoolDischargePressure.ComboBox1.SelectedIndexChanged, AddressOf DischargePressureUnitChanged
    End Sub

    ''' <summary>
    ''' Joins (or leaves) the inputs under Parent to SomethingChanged (text boxes when the user leaves
    ''' them, combo boxes, numeric and check boxes; not the unit lists) and the help icons to the help.
    ''' </summary>
    Private Sub JoinInputs(ByVal Parent As Control, ByVal Join As Boolean)
        For Each ctl As Control In Parent.Controls
            If TypeOf ctl Is TextBox AndAlso Not ctl.Name.StartsWith("Label") Then
                If Join Then
                    AddHandler ctl.Validated, AddressOf SomethingChanged
                    AddHandler ctl.KeyPress, AddressOf OnKeyPressed
                Else
                    RemoveHandler ctl.Validated, AddressOf SomethingChanged
                    RemoveHandler ctl.KeyPress, AddressOf OnKeyPressed
                End If
            ElseIf TypeOf ctl Is ComboBox Then
                If Join Then AddHandler CType(ctl, ComboBox).SelectedIndexChanged, AddressOf SomethingChanged Else RemoveHandler CType(ctl, ComboBox).SelectedIndexChanged, AddressOf SomethingChanged
            ElseIf TypeOf ctl Is NumericUpDown Then
                If Join Then AddHandler CType(ctl, NumericUpDown).ValueChanged, AddressOf SomethingChanged Else RemoveHandler CType(ctl, NumericUpDown).ValueChanged, AddressOf SomethingChanged
            ElseIf TypeOf ctl Is CheckBox Then
                If Join Then AddHandler CType(ctl, CheckBox).CheckedChanged, AddressOf SomethingChanged Else RemoveHandler CType(ctl, CheckBox).CheckedChanged, AddressOf SomethingChanged
            ElseIf TypeOf ctl Is PictureBox AndAlso ctl.Name.StartsWith("cmdHelp") Then
                If Join Then
                    AddHandler ctl.Click, AddressOf ShowHelp
                    AddHandler ctl.MouseEnter, AddressOf ShowHandCursor
                    AddHandler ctl.MouseLeave, AddressOf ShowDefaultCursor
                Else
                    RemoveHandler ctl.Click, AddressOf ShowHelp
                    RemoveHandler ctl.MouseEnter, AddressOf ShowHandCursor
                    RemoveHandler ctl.MouseLeave, AddressOf ShowDefaultCursor
                End If
            End If
            If Not TypeOf ctl Is BaseFramework.CustomControl.ucCoolCombobox Then JoinInputs(ctl, Join)
        Next
    End Sub

End Class
