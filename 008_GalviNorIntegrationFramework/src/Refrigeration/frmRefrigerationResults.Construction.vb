' Builds the results form over the base and proposed models, and attaches its five project text
' boxes, result lines, help panel and print toolbar to handlers. Unlike the equipment forms, the
' constructor keeps its own typed controller, fills the form with RefreshForm and then calls
' AddEventHandlers itself. Because of that order, events raised while RefreshForm writes to the
' controls reach none of the handlers added later. RemoveEventHandlers undoes the same
' subscriptions, with guards for Nothing models and a Nothing toolbar.
Namespace Refrigeration
Partial Class frmRefrigerationResults

#Region "Resources - Translator String Constant Mapping"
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
    Private Const STR_HELP_PROJECT_NAME As Integer = 20097
    Private Const STR_HELP_PREPARED_FOR As Integer = 20098
    Private Const STR_HELP_SCENARIO As Integer = 20099
    Private Const STR_HELP_PREPARED_BY As Integer = 20100
    Private Const STR_HELP_LOCATION As Integer = 20101
    Private Const STR_HELP_RESULTS As Integer = 20141
#End Region

    ''' <summary>
    ''' This is the typed controller that ShowEquipment uses. The base form receives the same object
    ''' as its controller.
    ''' </summary>
    Private mobjRefrigerationController As RefrigerationController
    Private marrDecimalCache As New BaseFramework.CachedValue(Of Decimal)
    Private mboolIsDisplaying As Boolean = False
    Private mboolSavingPourcentageChanged As Boolean = False
    Private mboolHeatRecoveryHasBeenCalculated As Boolean = False

    Public Sub New(ByRef Controller As RefrigerationController, ByRef ModelBase As BaseFramework.Model.AUtilityModel, ByRef ModelProposed As BaseFramework.Model.AUtilityModel)
        MyBase.New(Controller, ModelBase, ModelProposed)
        InitializeComponent()
        ' This must be set before the next line reads the colour theme through it.
        mobjRefrigerationController = Controller
        ChangeRender(mobjRefrigerationController.ColorTheme())
        ' RefreshForm runs before AddEventHandlers. As a result, TextChanged and UnitChanged
        ' events raised while it fills the controls do not reach UpdateGeneralInformations or the
        ' unit handlers.
        RefreshForm()
        ' The constructor calls this directly. Calling it again without RemoveEventHandlers first
        ' would attach every handler twice.
        AddEventHandlers()
    End Sub

    ''' <summary>
    ''' The name is passed to the controller unchanged; no check for an empty or Nothing name is
    ''' made here.
    ''' </summary>
    Private Sub ShowEquipment(ByVal Name As String)
        mobjRefrigerationController.ShowEquipment(Name)
    End Sub

    Protected Overrides Sub AddEventHandlers()
        MyBase.AddEventHandlers()
        ' Both models feed the same OnEquipmentChanged, so an update on either side runs that one
        ' handler. Both models must be non-Nothing when this runs.
        AddHandler CType(mobjModelBase, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnEquipmentChanged
        AddHandler CType(mobjModelProposed, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnEquipmentChanged
        ' One UpdateGeneralInformations handler serves all five project text boxes, so it runs on
        ' every text change in any of them.
        For Each tb As TextBox In {tbProjectName, tbPreparedFor, tbScenario, tbPreparedBy, tbLocation}
            AddHandler tb.TextChanged, AddressOf UpdateGeneralInformations
        Next
        AddHandler LineCoolingLoad.UnitChanged, AddressOf CoolingLoadUnitChanged
        AddHandler LineCOP.UnitChanged, AddressOf COPUnitChanged
        AddHandler LineMainCondenser.UnitChanged, AddressOf MainCondenserLoadUnitChanged
        AddHandler LinePowerUsage.UnitChanged, AddressOf PowerUsageIncludingMotorEfficiencyUnitChanged
        AddHandler LinePowerUsageAtCompShaft.UnitChanged, AddressOf PowerUsageAtCompressorShaftUnitChanged
        AddHandler LineHeatRecovered.UnitChanged, AddressOf HeatRecoveredUnitChanged
        AddHandler LineRemainingEnergyAvailable.UnitChanged, AddressOf RemainingEnergyAvailableUnitChanged
        AddHandler LineElectricityCost.UnitChanged, AddressOf ElectricityCostUnitChanged
        ' The link loop covers nine lines: the eight with unit handlers above, plus
        ' LineElectricityCO2Emissions. All nine go to EquipmentLinkClicked.
        For Each line As BaseFramework.CustomControl.ucLineNode In {LineCoolingLoad, LineCOP, LineMainCondenser, LinePowerUsage, LinePowerUsageAtCompShaft, LineHeatRecovered, LineRemainingEnergyAvailable, LineElectricityCost, LineElectricityCO2Emissions}
            AddHandler line.LinkClicked, AddressOf EquipmentLinkClicked
        Next
        AddHandler PanelResults.Show_Help, AddressOf ShowHelp
        AddHandler UcEquipmentBar1.Print, AddressOf PrintReport
        AddHandler UcEquipmentBar1.ShowPdfReport, AddressOf ShowPdfReport
    End Sub

    Protected Overrides Sub RemoveEventHandlers()
        MyBase.RemoveEventHandlers()
        ' Nothing models are skipped here, and a Nothing UcEquipmentBar1 ends the method before
        ' any control handler is touched.
        If mobjModelBase IsNot Nothing Then RemoveHandler CType(mobjModelBase, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnEquipmentChanged
        If mobjModelProposed IsNot Nothing Then RemoveHandler CType(mobjModelProposed, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnEquipmentChanged
        If UcEquipmentBar1 Is Nothing Then Exit Sub
        ' These array literals must list the same controls as those in AddEventHandlers. Otherwise
        ' a handler stays attached after removal.
        For Each tb As TextBox In {tbProjectName, tbPreparedFor, tbScenario, tbPreparedBy, tbLocation}
            RemoveHandler tb.TextChanged, AddressOf UpdateGeneralInformations
        Next
        RemoveHandler LineCoolingLoad.UnitChanged, AddressOf CoolingLoadUnitChanged
        RemoveHandler LineCOP.UnitChanged, AddressOf COPUnitChanged
        RemoveHandler LineMainCondenser.UnitChanged, AddressOf MainCondenserLoadUnitChanged
        RemoveHandler LinePowerUsage.UnitChanged, AddressOf PowerUsageIncludingMotorEfficiencyUnitChanged
        RemoveHandler LinePowerUsageAtCompShaft.UnitChanged, AddressOf PowerUsageAtCompressorShaftUnitChanged
        RemoveHandler LineHeatRecovered.UnitChanged, AddressOf HeatRecoveredUnitChanged
        RemoveHandler LineRemainingEnergyAvailable.UnitChanged, AddressOf RemainingEnergyAvailableUnitChanged
        RemoveHandler LineElectricityCost.UnitChanged, AddressOf ElectricityCostUnitChanged
        For Each line As BaseFramework.CustomControl.ucLineNode In {LineCoolingLoad, LineCOP, LineMainCondenser, LinePowerUsage, LinePowerUsageAtCompShaft, LineHeatRecovered, LineRemainingEnergyAvailable, LineElectricityCost, LineElectricityCO2Emissions}
            RemoveHandler line.LinkClicked, AddressOf EquipmentLinkClicked
        Next
        RemoveHandler PanelResults.Show_Help, AddressOf ShowHelp
        RemoveHandler UcEquipmentBar1.Print, AddressOf PrintReport
        RemoveHandler UcEquipmentBar1.ShowPdfReport, AddressOf ShowPdfReport
    End Sub

End Class
End Namespace
