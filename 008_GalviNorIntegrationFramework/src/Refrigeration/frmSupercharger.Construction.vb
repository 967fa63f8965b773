' Builds the supercharger form from one base and one proposed equipment, each wrapped in a
' Supercharger when it is not Nothing. It attaches four linked-equipment lists (compressors and
' desuperheaters on each side), stream links, the heat-exchanger button, fifteen unit handlers and
' the toolbar, then detaches them in RemoveEventHandlers. The constructor keeps the shared order:
' base form, controls, equipment wrappers, theme, then Init, InitializeCboUnits and
' ShowEquipments. The compressor list controls here are named ucBaseCompressorList and
' ucProposedCompressorList, without the "s" used in the other equipment forms. The add and remove
' lists must stay identical.
Namespace Refrigeration
Partial Class frmSupercharger

#Region "Resources - Translator String Constant Mapping"
    ''' <summary>
    ''' These are integer string keys; the ones shared with the other equipment forms carry the same
    ''' values there.
    ''' </summary>
    Private Const STR_AVERAGE_LOAD As Integer = 2208
    Private Const STR_BASE As Integer = 1230
    Private Const STR_BASE_CASE As Integer = 1202
    Private Const STR_BASE_SMALL As Integer = 3101
    Private Const STR_CALCULATION_METHOD_BASED_ON As Integer = 2204
    Private Const STR_CONNECTION As Integer = 1225
    Private Const STR_DEFINE_HX_TO_BE_REUSE As Integer = 1310
    Private Const STR_DELETE As Integer = 557
    Private Const STR_DIFFERENCE As Integer = 1232
    Private Const STR_HEAT_RECOVERY As Integer = 1093
    Private Const STR_HEAT_RECOVERY_INFORMATION As Integer = 1602
    Private Const STR_HEAT_RECOVERY_POTENTIAL As Integer = 1315
    Private Const STR_HELP_AVERAGE_LOAD As Integer = 20079
    Private Const STR_HELP_CALCULATION_METHOD_BASED_ON As Integer = 20075
    Private Const STR_HELP_DEFINE_HX_TO_BE_REUSE As Integer = 20045
    Private Const STR_HELP_MOTOR_EFFICIENCY As Integer = 20077
    Private Const STR_HELP_OPERATING_HOURS As Integer = 20082
    Private Const STR_HELP_STREAM_NAME As Integer = 20044
    Private Const STR_HX_TYPE As Integer = 1311
    Private Const STR_MOTOR_EFFICIENCY As Integer = 2206
    Private Const STR_OPERATING_HOURS As Integer = 1212
    Private Const STR_PROPOSED As Integer = 1231
    Private Const STR_PROPOSED_CASE As Integer = 1203
    Private Const STR_PROPOSED_SMALL As Integer = 3102
    Private Const STR_RENAME As Integer = 563
    Private Const STR_STREAM_NAME As Integer = 1324
    Private Const STR_SUPERCHARGER As Integer = 2064
    Private Const STR_UNIT As Integer = 1201
    'No number for these strings stands anywhere in the code: 0 (no text) until the resource list gives theirs
    Private Const STR_COMPRESSOR_ASSOCIATED_TO_THIS_SUPERCHARGER As Integer = 0
    Private Const STR_DESUPERHEATERS_ASSOCIATED_TO_THIS_SUPERCHARGER As Integer = 0
    Private Const STR_HELP_COMPRESSOR_ASSOCIATED_TO_THIS_SUPERCHARGER As Integer = 0
    Private Const STR_HELP_DESUPERHEATERS_ASSOCIATED_TO_THIS_SUPERCHARGER As Integer = 0
    Private Const STR_HELP_ISENTROPIC_EFFICIENCY_AT_FULL_LOAD As Integer = 0
    Private Const STR_HELP_MINIMUM_TEMP_APPROCH_IN_SUPERCHARGER_TMIN As Integer = 0
    Private Const STR_HELP_REFRIGERANT As Integer = 0
    Private Const STR_HELP_SATURATED_TEMP As Integer = 0
    Private Const STR_HELP_SUPERCHARGER_DISCHARGE_PRESSURE As Integer = 0
    Private Const STR_HELP_SUPERCHARGER_HEAT_RECOVERY As Integer = 0
    Private Const STR_HELP_SUPERCHARGER_HEAT_RECOVERY_POTENTIAL As Integer = 0
    Private Const STR_HELP_SUPERCHARGER_REFRIGERANT_SUBCOOLER As Integer = 0
    Private Const STR_ISENTROPIC_EFFICIENCY_AT_FULL_LOAD As Integer = 0
    Private Const STR_MINIMUM_TEMP_APPROCH_IN_SUPERCHARGER_TMIN As Integer = 0
    Private Const STR_REFRIGERANT As Integer = 0
    Private Const STR_SATURATED_TEMP As Integer = 0
    Private Const STR_SUPERCHARGER_DISCHARGE_PRESSURE As Integer = 0
    Private Const STR_SUPERCHARGER_INFORMATION As Integer = 0
    Private Const STR_SUPERCHARGER_REFRIGERANT_SUBCOOLER As Integer = 0
#End Region

    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' This is the base-side Supercharger, or Nothing when the constructor got no base equipment;
    ''' readers must allow for Nothing.
    ''' </summary>
    Private mobjBaseEquip As Supercharger
    ''' <summary>
    ''' This is the proposed-side Supercharger, under the same Nothing rule.
    ''' </summary>
    Private mobjProposedEquip As Supercharger
    'Display flags: set while the form writes its own controls, so their change events are not taken as user edits
    Private mboolIsDisplayingInBase As Boolean = False
    Private mboolIsDisplayingInProposed As Boolean = False
    Private mboolSomethingChangingInBase As Boolean = False
    Private mboolSomethingChangingInProposed As Boolean = False

    ''' <summary>
    ''' Constructor, as the controller builds it: the base and the proposed equipment of one name
    ''' (either may be Nothing).
    ''' </summary>
    Public Sub New(ByRef Controller As RefrigerationController, ByRef ModelBase As BaseFramework.Model.AUtilityModel, ByRef ModelProposed As BaseFramework.Model.AUtilityModel, ByVal EquipBase As BaseFramework.BaseEquipment, ByVal EquipProposed As BaseFramework.BaseEquipment)
        ' The base form gets the controller and models before InitializeComponent creates the
        ' controls that the following lines use.
        MyBase.New(Controller, ModelBase, ModelProposed)
        InitializeComponent()

        ' A missing side leaves its field Nothing. For example, a supercharger found only in the
        ' base model gives a filled mobjBaseEquip and mobjProposedEquip = Nothing.
        If EquipBase IsNot Nothing Then mobjBaseEquip = New Supercharger(EquipBase, True)
        If EquipProposed IsNot Nothing Then mobjProposedEquip = New Supercharger(EquipProposed, True)

        ' The theme is applied after the controls exist, and before Init, InitializeCboUnits and
        ' ShowEquipments touch them.
        ChangeRender(Controller.ColorTheme())
        Init()
        InitializeCboUnits()

        ' ShowEquipments receives the untyped equipment arguments, so it sees both Nothing cases
        ' exactly as they were passed.
        ShowEquipments(EquipBase, EquipProposed)
    End Sub

#Region "Event handlers"

    ''' <summary>
    ''' Both models must be non-Nothing here, since AddHandler on the Nothing result of CType
    ''' throws. Running this twice without a removal in between attaches every handler twice.
    ''' </summary>
    Protected Overrides Sub AddEventHandlers()
        MyBase.AddEventHandlers()
        ' JoinInputHandlers is called with True here, matching the call with False in
        ' RemoveEventHandlers.
        JoinInputHandlers(Me, True)
        AddHandler CType(mobjModelBase, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnBaseEquipmentChanged
        AddHandler CType(mobjModelProposed, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnProposedEquipmentChanged

        'Linked equipment and streams
        AddHandler ucBaseCompressorList.ItemChecked, AddressOf BaseCompressorCheckedChanged
        AddHandler ucBaseCompressorList.LinkClicked, AddressOf ShowEquipment
        AddHandler ucProposedCompressorList.ItemChecked, AddressOf ProposedCompressorCheckedChanged
        AddHandler ucProposedCompressorList.LinkClicked, AddressOf ShowEquipment
        AddHandler ucBaseDesuperheatersList.ItemChecked, AddressOf BaseDesuperheaterCheckedChanged
        AddHandler ucBaseDesuperheatersList.LinkClicked, AddressOf ShowEquipment
        AddHandler ucProposedDesuperheatersList.ItemChecked, AddressOf ProposedDesuperheaterCheckedChanged
        AddHandler ucProposedDesuperheatersList.LinkClicked, AddressOf ShowEquipment
        ' Stream_HyperLinkClick is shared by the two side links and LineStream.
        AddHandler UcBaseStreamLink.ShowStreamClicked, AddressOf Stream_HyperLinkClick
        AddHandler UcProposedStreamLink.ShowStreamClicked, AddressOf Stream_HyperLinkClick
        AddHandler LineStream.LinkClicked, AddressOf Stream_HyperLinkClick
        AddHandler cmdHxDefinition.Click, AddressOf ShowHxDefinition

        'Units
        AddHandler UcCoolDeltaTHX.ComboBox1.SelectedIndexChanged, AddressOf DeltaTHXUnitChanged
        AddHandler UcCoolDischargePressure.ComboBox1.SelectedIndexChanged, AddressOf DischargePressureUnitChanged
        AddHandler UcCoolSaturatedTemperature.ComboBox1.SelectedIndexChanged, AddressOf SaturatedTemperatureUnitChanged
        AddHandler LineMaximumEnergyAvailable.UnitChanged, AddressOf MaximumEnergyAvailableUnitChanged
        AddHandler LineMaximumRefrigerantFlowRate.UnitChanged, AddressOf MaximumRefrigerantFlowrateUnitChanged
        AddHandler LineHeatRecovered.UnitChanged, AddressOf HeatRecoveredUnitChanged
        AddHandler LineCOP.UnitChanged, AddressOf COPUnitChanged
        AddHandler LineSuperchargerDischargePressure.UnitChanged, AddressOf SuperchargerDischargePressureUnitChanged
        AddHandler LineSuperchargerPowerUsage.UnitChanged, AddressOf SuperchargerPowerUsageUnitChanged
        AddHandler LineMotorPowerUsage.UnitChanged, AddressOf MotorPowerUsageUnitChanged
        AddHandler LineSuperchargerDischargeTemperature.UnitChanged, AddressOf SuperchargerDischargeTemperatureUnitChanged
        AddHandler LineCondensingTemperatureAtSupDisch.UnitChanged, AddressOf CondensingTemperatureAtSuperchargerDischargeUnitChanged
        AddHandler LineRefrigerantFlowRate.UnitChanged, AddressOf RefrigerantFlowRateUnitChanged
        AddHandler LineElectricityCost.UnitChanged, AddressOf ElectricityCostUnitChanged
        AddHandler LineElectricityCO2Emissions.UnitChanged, AddressOf ElectricityCO2EmissionsUnitChanged

        'Toolbar
        AddHandler UcEquipmentBar1.CopyBaseToProposed, AddressOf CopyBaseToProposed_Click
        AddHandler UcEquipmentBar1.CopyProposedToBase, AddressOf CopyProposedToBase_Click
        AddHandler UcEquipmentBar1.Delete, AddressOf Delete
        AddHandler UcEquipmentBar1.Print, AddressOf PrintReport
        AddHandler UcEquipmentBar1.ShowPdfReport, AddressOf ShowPdfReport
    End Sub

    ''' <summary>
    ''' Each model is checked for Nothing before its subscription is removed. A Nothing
    ''' UcEquipmentBar1 ends the method early, so a partly built or disposed form can call this
    ''' without RemoveHandler throwing on a Nothing control.
    ''' </summary>
    Protected Overrides Sub RemoveEventHandlers()
        MyBase.RemoveEventHandlers()
        ' RemoveHandler compares delegates by target and method, so the new AddressOf delegate
        ' matches the one added in AddEventHandlers.
        If mobjModelBase IsNot Nothing Then RemoveHandler CType(mobjModelBase, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnBaseEquipmentChanged
        If mobjModelProposed IsNot Nothing Then RemoveHandler CType(mobjModelProposed, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnProposedEquipmentChanged
        If UcEquipmentBar1 Is Nothing Then Exit Sub
        ' From here on every control named below must exist; RemoveHandler on a Nothing control
        ' throws NullReferenceException.
        JoinInputHandlers(Me, False)
        RemoveHandler ucBaseCompressorList.ItemChecked, AddressOf BaseCompressorCheckedChanged
        RemoveHandler ucBaseCompressorList.LinkClicked, AddressOf ShowEquipment
        RemoveHandler ucProposedCompressorList.ItemChecked, AddressOf ProposedCompressorCheckedChanged
        RemoveHandler ucProposedCompressorList.LinkClicked, AddressOf ShowEquipment
        ' The desuperheater lists are detached along with the compressor lists; leaving either
        ' pair attached would keep calling this form's handlers.
        RemoveHandler ucBaseDesuperheatersList.ItemChecked, AddressOf BaseDesuperheaterCheckedChanged
        RemoveHandler ucBaseDesuperheatersList.LinkClicked, AddressOf ShowEquipment
        RemoveHandler ucProposedDesuperheatersList.ItemChecked, AddressOf ProposedDesuperheaterCheckedChanged
        RemoveHandler ucProposedDesuperheatersList.LinkClicked, AddressOf ShowEquipment
        RemoveHandler UcBaseStreamLink.ShowStreamClicked, AddressOf Stream_HyperLinkClick
        RemoveHandler UcProposedStreamLink.ShowStreamClicked, AddressOf Stream_HyperLinkClick
        RemoveHandler LineStream.LinkClicked, AddressOf Stream_HyperLinkClick
        RemoveHandler cmdHxDefinition.Click, AddressOf ShowHxDefinition
        ' The three combo-box handlers come off the same inner ComboBox1 instances they were
        ' attached to.
        RemoveHandler UcCoolDeltaTHX.ComboBox1.SelectedIndexChanged, AddressOf DeltaTHXUnitChanged
        RemoveHandler UcCoolDischargePressure.ComboBox1.SelectedIndexChanged, AddressOf DischargePressureUnitChanged
        RemoveHandler UcCoolSaturatedTemperature.ComboBox1.SelectedIndexChanged, AddressOf SaturatedTemperatureUnitChanged
        RemoveHandler LineMaximumEnergyAvailable.UnitChanged, AddressOf MaximumEnergyAvailableUnitChanged
        RemoveHandler LineMaximumRefrigerantFlowRate.UnitChanged, AddressOf MaximumRefrigerantFlowrateUnitChanged
        RemoveHandler LineHeatRecovered.UnitChanged, AddressOf HeatRecoveredUnitChanged
        RemoveHandler LineCOP.UnitChanged, AddressOf COPUnitChanged
        RemoveHandler LineSuperchargerDischargePressure.UnitChanged, AddressOf SuperchargerDischargePressureUnitChanged
        RemoveHandler LineSuperchargerPowerUsage.UnitChanged, AddressOf SuperchargerPowerUsageUnitChanged
        RemoveHandler LineMotorPowerUsage.UnitChanged, AddressOf MotorPowerUsageUnitChanged
        RemoveHandler LineSuperchargerDischargeTemperature.UnitChanged, AddressOf SuperchargerDischargeTemperatureUnitChanged
        RemoveHandler LineCondensingTemperatureAtSupDisch.UnitChanged, AddressOf CondensingTemperatureAtSuperchargerDischargeUnitChanged
        RemoveHandler LineRefrigerantFlowRate.UnitChanged, AddressOf RefrigerantFlowRateUnitChanged
        RemoveHandler LineElectricityCost.UnitChanged, AddressOf ElectricityCostUnitChanged
        RemoveHandler LineElectricityCO2Emissions.UnitChanged, AddressOf ElectricityCO2EmissionsUnitChanged
        RemoveHandler UcEquipmentBar1.CopyBaseToProposed, AddressOf CopyBaseToProposed_Click
        RemoveHandler UcEquipmentBar1.CopyProposedToBase, AddressOf CopyProposedToBase_Click
        RemoveHandler UcEquipmentBar1.Delete, AddressOf Delete
        RemoveHandler UcEquipmentBar1.Print, AddressOf PrintReport
        RemoveHandler UcEquipmentBar1.ShowPdfReport, AddressOf ShowPdfReport
    End Sub

#End Region

End Class
End Namespace
