Partial Public Class frmDiagramViewerComp

    Public Sub AddEventHandlers() Implements BaseFramework.View.IForm.AddEventHandlers
        RemoveEventHandlers()
        JoinInputs(Me, True)
        AddHandler CType(mobjModelBase, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnBaseEquipmentChanged
        AddHandler CType(mobjModelProposed, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnProposedEquipmentChanged
        AddHandler cmdBaseEdit.Click, AddressOf EditTemperature
        AddHandler cmdBaseShowCoolingSystem.Click, AddressOf HyperLinkClick
        AddHandler UcCoolAmbientAirTemperature.ComboBox1.SelectedIndexChanged, AddressOf AmbientAirTemperatureUnitChanged
        AddHandler UcCoolCompressorDischargeTemperature.ComboBox1.SelectedIndexChanged, AddressOf CompressorDischargeTemperatureUnitChanged
        AddHandler UcCoolOilReturnTemperature.ComboBox1.SelectedIndexChanged, AddressOf OilReturnTemperatureUnitChanged
        AddHandler UcCoolTemperatureAfterIntercoolers.ComboBox1.SelectedIndexChanged, AddressOf TemperatureAfterIntercoolersUnitChanged
        AddHandler UcCoolTemperatureAfterAftercooler.ComboBox1.SelectedIndexChanged, AddressOf TemperatureAfterAftercoolerUnitChanged
        AddHandler UcCoolMotorSize.ComboBox1.SelectedIndexChanged, AddressOf MotorSizeUnitChanged
        AddHandler UcCoolInitialPressure.ComboBox1.SelectedIndexChanged, AddressOf InitialPressureUnitChanged
        AddHandler UcCoolDischargePressure.ComboBox1.SelectedIndexChanged, AddressOf DischargePressureChanged
        AddHandler UcCoolPressureDropInIntercooler.ComboBox1.SelectedIndexChanged, AddressOf PressureDropInIntercoolerChanged
        AddHandler UcCoolPressureDropInletFilter.ComboBox1.SelectedIndexChanged, AddressOf PressureDropInletFilterChanged
        AddHandler UcCoolCompressorCapacity.ComboBox1.SelectedIndexChanged, AddressOf CompressorCapacityUnitChanged
        AddHandler UcCoolMolarWeight.ComboBox1.SelectedIndexChanged, AddressOf MolecularWeightUnitChanged
    End Sub

    Public Sub RemoveEventHandlers() Implements BaseFramework.View.IForm.RemoveEventHandlers
        JoinInputs(Me, False)
        RemoveHandler CType(mobjModelBase, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnBaseEquipmentChanged
        RemoveHandler CType(mobjModelProposed, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnProposedEquipmentChanged
        RemoveHandler cmdBaseEdit.Click, AddressOf EditTemperature
        RemoveHandler cmdBaseShowCoolingSystem.Click, AddressOf HyperLinkClick
        RemoveHandler UcCoolAmbientAirTemperature.ComboBox1.SelectedIndexChanged, AddressOf AmbientAirTemperatureUnitChanged
        RemoveHandler UcCoolCompressorDischargeTemperature.ComboBox1.SelectedIndexChanged, AddressOf CompressorDischargeTemperatureUnitChanged
        RemoveHandler UcCoolOilReturnTemperature.ComboBox1.SelectedIndexChanged, AddressOf OilReturnTemperatureUnitChanged
        RemoveHandler UcCoolTemperatureAfterIntercoolers.ComboBox1.SelectedIndexChanged, AddressOf TemperatureAfterIntercoolersUnitChanged
        RemoveHandler UcCoolTemperatureAfterAftercooler.ComboBox1.SelectedIndexChanged, AddressOf TemperatureAfterAftercoolerUnitChanged
        RemoveHandler UcCoolMotorSize.ComboBox1.SelectedIndexChanged, AddressOf MotorSizeUnitChanged
        RemoveHandler UcCoolInitialPressure.ComboBox1.SelectedIndexChanged, AddressOf InitialPressureUnitChanged
        RemoveHandler UcCoolDischargePressure.ComboBox1.SelectedIndexChanged, AddressOf DischargePressureChanged
        RemoveHandler UcCoolPressureDropInIntercooler.ComboBox1.SelectedIndexChanged, AddressOf PressureDropInIntercoolerChanged
        RemoveHandler UcCoolPressureDropInletFilter.ComboBox1.SelectedIndexChanged, AddressOf PressureDropInletFilterChanged
        RemoveHandler UcCoolCompressorCapacity.ComboBox1.SelectedIndexChanged, AddressOf CompressorCapacityUnitChanged
        RemoveHandler UcCoolMolarWeight.ComboBox1.SelectedIndexChanged, AddressOf MolecularWeightUnitChanged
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
