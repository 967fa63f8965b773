' Builds the compressed-air results form. The constructor hands both utility models to the base
' form, creates the designer controls, applies the controller's colour theme, fills the form once,
' and only then wires events. AddEventHandlers and RemoveEventHandlers are a matched pair over the
' same events and methods, so any subscription added in one must be removed in the other with the
' same AddressOf target.
Namespace Compression
Partial Class frmCompressionResults

    Private Const STR_UNIT As Integer = 1201
    Private Const STR_RESULTS As Integer = 1229
    Private Const STR_BASE As Integer = 1230
    Private Const STR_PROPOSED As Integer = 1231
    Private Const STR_DIFFERENCE As Integer = 1232
    Private Const STR_PROJECT_INFORMATIONS As Integer = 1400
    Private Const STR_PROJECT_NAME As Integer = 1401
    Private Const STR_PREPARED_FOR As Integer = 1402
    Private Const STR_SCENARIO As Integer = 1403
    Private Const STR_PREPARED_BY As Integer = 1404
    Private Const STR_LOCATION As Integer = 1405
    Private Const STR_HELP_COMPRESSED_AIR_RESULTS As Integer = 20140

    Private mobjCompressionController As CompressionController
    Private mboolIsDisplaying As Boolean = False

    Public Sub New(ByRef Controller As CompressionController, ByRef ModelBase As BaseFramework.Model.AUtilityModel, ByRef ModelProposed As BaseFramework.Model.AUtilityModel)
        MyBase.New(Controller, ModelBase, ModelProposed)
        InitializeComponent()
        mobjCompressionController = Controller
        ' InitializeComponent must have run first, since the theme and the refresh both work on
        ' the controls it creates.
        ChangeRender(mobjCompressionController.ColorTheme())
        RefreshForm()
        ' Events are wired after RefreshForm, so values written during the first fill raise no
        ' handler registered here.
        AddEventHandlers()
    End Sub

    Protected Overrides Sub AddEventHandlers()
        MyBase.AddEventHandlers()
        ' CType fails with an InvalidCastException if a model does not implement IEquipmentsModel.
        ' Both models feed the same OnEquipmentChanged handler.
        AddHandler CType(mobjModelBase, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnEquipmentChanged
        AddHandler CType(mobjModelProposed, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnEquipmentChanged
        ' Validated fires after focus leaves a box and validation passes, so general information
        ' is updated once per edit rather than on every keystroke.
        For Each tb As TextBox In {tbProjectName, tbPreparedFor, tbScenario, tbPreparedBy, tbLocation}
            AddHandler tb.Validated, AddressOf UpdateGeneralInformations
        Next
        AddHandler LineAirDeliveryCFM.UnitChanged, AddressOf AirDeliveryCFMUnitChanged
        AddHandler LineAveragePowerUsage.UnitChanged, AddressOf AveragePowerUsageUnitChanged
        AddHandler LineEnergyAvailableInAir.UnitChanged, AddressOf EnergyAvailableInAirUnitChanged
        AddHandler LineEnergyAvailableInOil.UnitChanged, AddressOf EnergyAvailableInOilUnitChanged
        AddHandler LineHeatRecovered.UnitChanged, AddressOf HeatRecoveredUnitChanged
        AddHandler LineRemainingEnergyAvailable.UnitChanged, AddressOf RemainingEnergyAvailableUnitChanged
        AddHandler LineElectricityCost.UnitChanged, AddressOf ElectricityCostUnitChanged
        ' All eight lines share one link handler. LineElectricityCO2emissions is the only one of
        ' them without a UnitChanged handler.
        For Each line As BaseFramework.CustomControl.ucLineNode In {LineAirDeliveryCFM, LineAveragePowerUsage, LineEnergyAvailableInAir, LineEnergyAvailableInOil, LineHeatRecovered, LineRemainingEnergyAvailable, LineElectricityCost, LineElectricityCO2emissions}
            AddHandler line.LinkClicked, AddressOf EquipmentLinkClicked
        Next
        AddHandler PanelResults.Show_Help, AddressOf ShowHelp
        AddHandler UcEquipmentBar1.Print, AddressOf PrintReport
        AddHandler UcEquipmentBar1.ShowPdfReport, AddressOf ShowPdfReport
    End Sub

    Protected Overrides Sub RemoveEventHandlers()
        MyBase.RemoveEventHandlers()
        ' The Nothing checks let this run when a model field is empty. RemoveHandler on a delegate
        ' that was never added does nothing.
        If mobjModelBase IsNot Nothing Then RemoveHandler CType(mobjModelBase, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnEquipmentChanged
        If mobjModelProposed IsNot Nothing Then RemoveHandler CType(mobjModelProposed, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnEquipmentChanged
        ' A missing UcEquipmentBar1 is taken to mean the designer controls are absent, so every
        ' control handler below is skipped together.
        If UcEquipmentBar1 Is Nothing Then Exit Sub
        For Each tb As TextBox In {tbProjectName, tbPreparedFor, tbScenario, tbPreparedBy, tbLocation}
            RemoveHandler tb.Validated, AddressOf UpdateGeneralInformations
        Next
        RemoveHandler LineAirDeliveryCFM.UnitChanged, AddressOf AirDeliveryCFMUnitChanged
        RemoveHandler LineAveragePowerUsage.UnitChanged, AddressOf AveragePowerUsageUnitChanged
        RemoveHandler LineEnergyAvailableInAir.UnitChanged, AddressOf EnergyAvailableInAirUnitChanged
        RemoveHandler LineEnergyAvailableInOil.UnitChanged, AddressOf EnergyAvailableInOilUnitChanged
        RemoveHandler LineHeatRecovered.UnitChanged, AddressOf HeatRecoveredUnitChanged
        RemoveHandler LineRemainingEnergyAvailable.UnitChanged, AddressOf RemainingEnergyAvailableUnitChanged
        RemoveHandler LineElectricityCost.UnitChanged, AddressOf ElectricityCostUnitChanged
        For Each line As BaseFramework.CustomControl.ucLineNode In {LineAirDeliveryCFM, LineAveragePowerUsage, LineEnergyAvailableInAir, LineEnergyAvailableInOil, LineHeatRecovered, LineRemainingEnergyAvailable, LineElectricityCost, LineElectricityCO2emissions}
            RemoveHandler line.LinkClicked, AddressOf EquipmentLinkClicked
        Next
        RemoveHandler PanelResults.Show_Help, AddressOf ShowHelp
        RemoveHandler UcEquipmentBar1.Print, AddressOf PrintReport
        RemoveHandler UcEquipmentBar1.ShowPdfReport, AddressOf ShowPdfReport
    End Sub

End Class
End Namespace
