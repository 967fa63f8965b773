' Attaches and detaches this viewer's event handlers as a matched pair. The handlers cover four
' kinds of source: update events from the base and proposed models, the automatic calculation
' button, the unit selector of each unit field, and the viewer's inputs and help icons through the
' shared DiagramViewerInputs helper. AddEventHandlers always detaches everything first, so it can
' be called again without doubling any subscription. RemoveEventHandlers must name the same
' sources and targets for detaching to succeed.
Partial Public Class frmDiagramViewerRef

    'The unit manager keys of the compressor are its enumCompressor values
    Private Const COMPRESSOR_ENUM_INDEX As Integer = 0

    ''' <summary>
    ''' Every source attached here has a matching RemoveHandler in RemoveEventHandlers. A new
    ''' handler needs a line in both lists, or it stays attached after removal.
    ''' </summary>
    Public Sub AddEventHandlers() Implements BaseFramework.View.IForm.AddEventHandlers
        ' Detaching first makes a repeated call leave each handler attached once rather than
        ' twice. Removing a handler that was never added does nothing, so the first call is
        ' unaffected.
        RemoveEventHandlers()
        ' Passing True attaches the shared input, key, help and cursor callbacks to the controls
        ' under this form.
        JoinInputs(Me, True)
        ' Each model is cast to IEquipmentsModel to reach its EquipmentUpdated event. A model that
        ' does not implement it throws here, and a Nothing model throws when the handler is added.
        ' Base and proposed updates go to separate handlers.
        AddHandler CType(mobjModelBase, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnBaseEquipmentChanged
        AddHandler CType(mobjModelProposed, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnProposedEquipmentChanged
        ' This button is the only one given a click handler in this list.
        AddHandler cmdBaseCalculAuto.Click, AddressOf AutoCalculateIsentropicEff_Click
        ' Each unit selector gets its own handler, even where two fields share a unit family.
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

    ''' <summary>
    ''' RemoveHandler matches on the AddressOf target, so each line here must name the same method
    ''' as its AddHandler line.
    ''' </summary>
    Public Sub RemoveEventHandlers() Implements BaseFramework.View.IForm.RemoveEventHandlers
        ' Passing False makes the shared helper detach the callbacks attached by JoinInputs(Me,
        ' True).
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
    ''' Joins (or leaves) this viewer's inputs and help icons to its own handlers.
    ''' </summary>
    Private Sub JoinInputs(ByVal Parent As Control, ByVal Join As Boolean)
        ' The same five method targets are passed when joining and when leaving, so the delegates
        ' given for removal match the ones that were added. Both calls above pass the form itself
        ' as Parent.
        BaseFramework.View.DiagramViewerInputs.JoinInputs(Parent, Join, AddressOf SomethingChanged, AddressOf OnKeyPressed, AddressOf ShowHelp, AddressOf ShowHandCursor, AddressOf ShowDefaultCursor)
    End Sub

End Class
