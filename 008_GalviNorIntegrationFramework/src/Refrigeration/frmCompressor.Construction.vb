' Builds the compressor editing form from a controller, two models and up to two pieces of
' equipment, and manages its event subscriptions. The constructor wraps each supplied equipment in
' a Compressor, applies the controller's colour theme, fills the setting lists and unit boxes,
' then shows both sides. AddEventHandlers and RemoveEventHandlers are a matched pair: each
' subscription added to the models, the input unit boxes, the result lines and the toolbar is
' removed again in the same grouping. The renaming flag is shared with the Rename override, which
' sets it only while the base rename runs.
Namespace Refrigeration
Partial Class frmCompressor

    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' The answers of the controller's warning boxes (Show...WarningBoxForCompressor): 0 keeps the
    ''' value the user changed back, 1 takes the change the box proposes.
    ''' </summary>
    Private Enum noptions
        Cancel = 0
        Confirm = 1
    End Enum

    Private mobjRefrigerationController As RefrigerationController
    ''' <summary>
    ''' Set to the same controller as mobjRefrigerationController in the constructor, so both names
    ''' reach one object.
    ''' </summary>
    Private dg As RefrigerationController
    ''' <summary>
    ''' Stays Nothing when the constructor got no base equipment, so any code using it, such as
    ''' ShowDiagram, may receive Nothing.
    ''' </summary>
    Private mobjBaseEquip As Compressor
    Private mobjProposedEquip As Compressor
    'Display flags: set while the form writes its own controls, so their change events are not taken as user edits
    Private mboolIsDisplayingInBase As Boolean = False
    Private mboolIsDisplayingInProposed As Boolean = False
    Private mboolSomethingChangingInBase As Boolean = False
    Private mboolSomethingChangingInProposed As Boolean = False
    ''' <summary>
    ''' True only while MyBase.Rename runs inside the Rename override, which clears it before
    ''' refreshing the form.
    ''' </summary>
    Private mboolIsRenaming As Boolean = False

    ''' <summary>
    ''' Constructor, as the controller builds it: the base and the proposed compressor of one name
    ''' (either may be Nothing).
    ''' </summary>
    Public Sub New(ByRef Controller As RefrigerationController, ByRef ModelBase As BaseFramework.Model.AUtilityModel, ByRef ModelProposed As BaseFramework.Model.AUtilityModel, ByVal EquipBase As BaseFramework.BaseEquipment, ByVal EquipProposed As BaseFramework.BaseEquipment)
        ' VB requires the explicit base constructor call to come first; InitializeComponent then
        ' creates the controls that ChangeRender, Init and ShowEquipments write to.
        MyBase.New(Controller, ModelBase, ModelProposed)
        InitializeComponent()
        ' Stored before ChangeRender, which reads the colour theme through this field.
        mobjRefrigerationController = Controller
        dg = Controller

        ' Each side is optional. For example, equipment present only in the proposed model leaves
        ' mobjBaseEquip as Nothing while mobjProposedEquip is built.
        If EquipBase IsNot Nothing Then mobjBaseEquip = New Compressor(EquipBase, True)
        If EquipProposed IsNot Nothing Then mobjProposedEquip = New Compressor(EquipProposed, True)

        ' Theme, lists and units are set before ShowEquipments so values land in controls that are
        ' already styled and filled; ShowEquipments receives the raw BaseEquipment arguments, not
        ' the Compressor wrappers.
        ChangeRender(mobjRefrigerationController.ColorTheme())
        Init()
        InitializeCboUnits()

        ShowEquipments(EquipBase, EquipProposed)
    End Sub

#Region "Event handlers"

    ''' <summary>
    ''' The base subscriptions go first. JoinInputHandlers(Me, True) is undone by the False call in
    ''' RemoveEventHandlers.
    ''' </summary>
    Protected Overrides Sub AddEventHandlers()
        MyBase.AddEventHandlers()
        JoinInputHandlers(Me, True)
        ' Unlike the removal code, there is no Nothing check here, and CType throws
        ' InvalidCastException if a model does not implement IEquipmentsModel, so both models must
        ' be set and of that kind.
        AddHandler CType(mobjModelBase, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnBaseEquipmentChanged
        AddHandler CType(mobjModelProposed, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnProposedEquipmentChanged
        ' Both the base and the proposed auto-calculate buttons are routed to one handler.
        AddHandler cmdBaseCalculAuto.Click, AddressOf AutoCalculateIsentropicEff_Click
        AddHandler cmdProposedCalculAuto.Click, AddressOf AutoCalculateIsentropicEff_Click

        'Unit of the inputs
        AddHandler UcCoolCompressorCapacity.ComboBox1.SelectedIndexChanged, AddressOf CompressorCapacityUnitChanged
        ' Each input unit box has its own handler. A new input control needs a line here and a
        ' matching RemoveHandler in RemoveEventHandlers, or its handler stays attached after
        ' removal.
        AddHandler UcCoolRefrigerationLoadReduction.ComboBox1.SelectedIndexChanged, AddressOf RefrigerationLoadReductionUnitChanged
        AddHandler UcCoolCondenserPressure.ComboBox1.SelectedIndexChanged, AddressOf CondenserPressureUnitChanged
        AddHandler UcCoolCondenserSubcooling.ComboBox1.SelectedIndexChanged, AddressOf CondenserSubcoolingUnitChanged
        AddHandler UcCoolCondensingTemperature.ComboBox1.SelectedIndexChanged, AddressOf CondensingTemperatureUnitChanged
        AddHandler UcCoolDischargePressure.ComboBox1.SelectedIndexChanged, AddressOf DischargePressureUnitChanged
        AddHandler UcCoolDischargeTemperature.ComboBox1.SelectedIndexChanged, AddressOf DischargeTemperatureUnitChanged
        AddHandler UcCoolEvaporatorPressure.ComboBox1.SelectedIndexChanged, AddressOf EvaporatorPressureUnitChanged
        AddHandler UcCoolEvaporatorSuperheat.ComboBox1.SelectedIndexChanged, AddressOf EvaporatorSuperheatUnitChanged
        AddHandler UcCoolHeatIngress.ComboBox1.SelectedIndexChanged, AddressOf HeatIngressUnitChanged
        AddHandler UcCoolMotorSize.ComboBox1.SelectedIndexChanged, AddressOf MotorSizeUnitChanged
        AddHandler UcCoolOilReturnTemperature.ComboBox1.SelectedIndexChanged, AddressOf OilReturnTemperatureUnitChanged
        AddHandler UcCoolPressureDropInDischargeLine.ComboBox1.SelectedIndexChanged, AddressOf PressureDropInDischargeLineUnitChanged
        AddHandler UcCoolPressureDropInSuctionLine.ComboBox1.SelectedIndexChanged, AddressOf PressureDropInSuctionLineUnitChanged
        AddHandler UcCoolSaturatedEvaporatorTemperature.ComboBox1.SelectedIndexChanged, AddressOf SaturatedEvaporatorTemperatureUnitChanged
        AddHandler UcCoolSuctionPressure.ComboBox1.SelectedIndexChanged, AddressOf SuctionPressureUnitChanged
        AddHandler UcCoolTemperatureAtCompressorInlet.ComboBox1.SelectedIndexChanged, AddressOf TemperatureCompressorInletUnitChanged
        AddHandler UcCoolSpecificConsumption.ComboBox1.SelectedIndexChanged, AddressOf SpecificConsumptionUnitChanged

        'Unit of the results
        AddHandler LineCOP.UnitChanged, AddressOf COPUnitChanged
        ' Result lines raise their own UnitChanged event rather than exposing a combo box, so they
        ' are subscribed through that event.
        AddHandler LineCompressorPowerUsage.UnitChanged, AddressOf CompressorPowerUsageUnitChanged
        AddHandler LineMotorPowerUsage.UnitChanged, AddressOf MotorPowerUsageUnitChanged
        AddHandler LineCompressorDischargeTemperature.UnitChanged, AddressOf CompressorDischargeTemperatureUnitChanged
        AddHandler LineEnergyAvailableSuperheat.UnitChanged, AddressOf EnergyAvailableSuperheatUnitChanged
        AddHandler LineCondensingTemperatureAtCompDisch.UnitChanged, AddressOf CondensingTemperatureAtCompressorDischargeUnitChanged
        AddHandler LineEnergyAvailableSuperheatCondensation.UnitChanged, AddressOf EnergyAvailableSuperheatCondensationUnitChanged
        AddHandler LineOilTemperature.UnitChanged, AddressOf OilTemperatureUnitChanged
        AddHandler LineEnergyAvailableCoolingOil.UnitChanged, AddressOf EnergyAvailableCoolingOilUnitChanged
        AddHandler LineRefrigerantFlowRate.UnitChanged, AddressOf RefrigerantFlowRateUnitChanged
        AddHandler LineElectricityCost.UnitChanged, AddressOf ElectricityCostUnitChanged
        AddHandler LineElectricityCO2Emissions.UnitChanged, AddressOf ElectricityCO2EmissionsUnitChanged

        'Toolbar
        AddHandler UcEquipmentBar1.CopyBaseToProposed, AddressOf CopyBaseToProposed_Click
        AddHandler UcEquipmentBar1.CopyProposedToBase, AddressOf CopyProposedToBase_Click
        ' Delete is also bound to the context menu that Init builds, so the toolbar and the
        ' right-click menu reach the same method.
        AddHandler UcEquipmentBar1.Delete, AddressOf Delete
        AddHandler UcEquipmentBar1.Print, AddressOf PrintReport
        AddHandler UcEquipmentBar1.ShowPdfReport, AddressOf ShowPdfReport
        AddHandler UcEquipmentBar1.ShowDiagram, AddressOf ShowDiagram
    End Sub

    ''' <summary>
    ''' Base handlers are removed first, the reverse of the order in which they are added.
    ''' </summary>
    Protected Overrides Sub RemoveEventHandlers()
        MyBase.RemoveEventHandlers()
        ' The models are checked for Nothing here because removal may run when a model was never
        ' set.
        If mobjModelBase IsNot Nothing Then RemoveHandler CType(mobjModelBase, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnBaseEquipmentChanged
        If mobjModelProposed IsNot Nothing Then RemoveHandler CType(mobjModelProposed, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnProposedEquipmentChanged
        ' When the toolbar control is Nothing, every RemoveHandler below is skipped, including
        ' JoinInputHandlers(Me, False), since touching controls that do not exist would throw
        ' NullReferenceException.
        If UcEquipmentBar1 Is Nothing Then Exit Sub
        JoinInputHandlers(Me, False)
        ' Removing a handler that was never added to a standard event such as Click does nothing,
        ' so these lines do not fail if AddEventHandlers did not run.
        RemoveHandler cmdBaseCalculAuto.Click, AddressOf AutoCalculateIsentropicEff_Click
        RemoveHandler cmdProposedCalculAuto.Click, AddressOf AutoCalculateIsentropicEff_Click

        RemoveHandler UcCoolCompressorCapacity.ComboBox1.SelectedIndexChanged, AddressOf CompressorCapacityUnitChanged
        RemoveHandler UcCoolRefrigerationLoadReduction.ComboBox1.SelectedIndexChanged, AddressOf RefrigerationLoadReductionUnitChanged
        RemoveHandler UcCoolCondenserPressure.ComboBox1.SelectedIndexChanged, AddressOf CondenserPressureUnitChanged
        RemoveHandler UcCoolCondenserSubcooling.ComboBox1.SelectedIndexChanged, AddressOf CondenserSubcoolingUnitChanged
        RemoveHandler UcCoolCondensingTemperature.ComboBox1.SelectedIndexChanged, AddressOf CondensingTemperatureUnitChanged
        RemoveHandler UcCoolDischargePressure.ComboBox1.SelectedIndexChanged, AddressOf DischargePressureUnitChanged
        RemoveHandler UcCoolDischargeTemperature.ComboBox1.SelectedIndexChanged, AddressOf DischargeTemperatureUnitChanged
        RemoveHandler UcCoolEvaporatorPressure.ComboBox1.SelectedIndexChanged, AddressOf EvaporatorPressureUnitChanged
        RemoveHandler UcCoolEvaporatorSuperheat.ComboBox1.SelectedIndexChanged, AddressOf EvaporatorSuperheatUnitChanged
        RemoveHandler UcCoolHeatIngress.ComboBox1.SelectedIndexChanged, AddressOf HeatIngressUnitChanged
        RemoveHandler UcCoolMotorSize.ComboBox1.SelectedIndexChanged, AddressOf MotorSizeUnitChanged
        RemoveHandler UcCoolOilReturnTemperature.ComboBox1.SelectedIndexChanged, AddressOf OilReturnTemperatureUnitChanged
        RemoveHandler UcCoolPressureDropInDischargeLine.ComboBox1.SelectedIndexChanged, AddressOf PressureDropInDischargeLineUnitChanged
        RemoveHandler UcCoolPressureDropInSuctionLine.ComboBox1.SelectedIndexChanged, AddressOf PressureDropInSuctionLineUnitChanged
        RemoveHandler UcCoolSaturatedEvaporatorTemperature.ComboBox1.SelectedIndexChanged, AddressOf SaturatedEvaporatorTemperatureUnitChanged
        RemoveHandler UcCoolSuctionPressure.ComboBox1.SelectedIndexChanged, AddressOf SuctionPressureUnitChanged
        RemoveHandler UcCoolTemperatureAtCompressorInlet.ComboBox1.SelectedIndexChanged, AddressOf TemperatureCompressorInletUnitChanged
        RemoveHandler UcCoolSpecificConsumption.ComboBox1.SelectedIndexChanged, AddressOf SpecificConsumptionUnitChanged

        RemoveHandler LineCOP.UnitChanged, AddressOf COPUnitChanged
        RemoveHandler LineCompressorPowerUsage.UnitChanged, AddressOf CompressorPowerUsageUnitChanged
        RemoveHandler LineMotorPowerUsage.UnitChanged, AddressOf MotorPowerUsageUnitChanged
        RemoveHandler LineCompressorDischargeTemperature.UnitChanged, AddressOf CompressorDischargeTemperatureUnitChanged
        RemoveHandler LineEnergyAvailableSuperheat.UnitChanged, AddressOf EnergyAvailableSuperheatUnitChanged
        RemoveHandler LineCondensingTemperatureAtCompDisch.UnitChanged, AddressOf CondensingTemperatureAtCompressorDischargeUnitChanged
        RemoveHandler LineEnergyAvailableSuperheatCondensation.UnitChanged, AddressOf EnergyAvailableSuperheatCondensationUnitChanged
        RemoveHandler LineOilTemperature.UnitChanged, AddressOf OilTemperatureUnitChanged
        RemoveHandler LineEnergyAvailableCoolingOil.UnitChanged, AddressOf EnergyAvailableCoolingOilUnitChanged
        RemoveHandler LineRefrigerantFlowRate.UnitChanged, AddressOf RefrigerantFlowRateUnitChanged
        RemoveHandler LineElectricityCost.UnitChanged, AddressOf ElectricityCostUnitChanged
        RemoveHandler LineElectricityCO2Emissions.UnitChanged, AddressOf ElectricityCO2EmissionsUnitChanged

        ' The toolbar removals mirror the six toolbar subscriptions in AddEventHandlers; keep the
        ' two lists in step.
        RemoveHandler UcEquipmentBar1.CopyBaseToProposed, AddressOf CopyBaseToProposed_Click
        RemoveHandler UcEquipmentBar1.CopyProposedToBase, AddressOf CopyProposedToBase_Click
        RemoveHandler UcEquipmentBar1.Delete, AddressOf Delete
        RemoveHandler UcEquipmentBar1.Print, AddressOf PrintReport
        RemoveHandler UcEquipmentBar1.ShowPdfReport, AddressOf ShowPdfReport
        RemoveHandler UcEquipmentBar1.ShowDiagram, AddressOf ShowDiagram
    End Sub

#End Region

End Class
End Namespace
