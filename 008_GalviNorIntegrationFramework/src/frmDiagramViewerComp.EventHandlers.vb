' Subscribes and unsubscribes the viewer's event handlers: the base and proposed models'
' EquipmentUpdated events, the edit and cooling-system buttons, the SelectedIndexChanged event of
' twelve unit combos, and, through JoinInputs, the inputs and help icons. AddEventHandlers begins
' by calling RemoveEventHandlers, so calling it more than once leaves a single subscription per
' handler. The two lists mirror each other, so any handler added in one must also be removed in
' the other, or it stays attached after RemoveEventHandlers.
Partial Public Class frmDiagramViewerComp

    Public Sub AddEventHandlers() Implements BaseFramework.View.IForm.AddEventHandlers
        ' Removing a handler that was never added does nothing in VB, so this is harmless on the
        ' first call. Without it, a second call would subscribe again and every event would run
        ' its handler twice.
        RemoveEventHandlers()
        ' The input and help handlers are joined before the model and control events below.
        JoinInputs(Me, True)
        ' The EquipmentUpdated event is reached through the IEquipmentsModel interface. If the
        ' model object does not implement it, CType throws InvalidCastException here.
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
        ' Passing False to JoinInputs detaches the same five handlers that AddEventHandlers
        ' attached with True.
        JoinInputs(Me, False)
        ' Each AddressOf builds a new delegate, but RemoveHandler matches it by target and method,
        ' so it removes the one that AddEventHandlers added.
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
    ''' Joins (or leaves) this viewer's inputs and help icons to its own handlers.
    ''' </summary>
    Private Sub JoinInputs(ByVal Parent As Control, ByVal Join As Boolean)
        ' All five handlers go to the shared helper together, and the Join flag decides whether
        ' they are attached or detached. Both AddEventHandlers and RemoveEventHandlers therefore
        ' pass the same set.
        BaseFramework.View.DiagramViewerInputs.JoinInputs(Parent, Join, AddressOf SomethingChanged, AddressOf OnKeyPressed, AddressOf ShowHelp, AddressOf ShowHandCursor, AddressOf ShowDefaultCursor)
    End Sub

End Class
