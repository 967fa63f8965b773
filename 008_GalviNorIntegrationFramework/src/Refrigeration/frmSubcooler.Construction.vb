' Builds the subcooler form from one base and one proposed equipment, each turned into a Subcooler
' when it is not Nothing. It then attaches the compressor lists, stream links, heat-exchanger
' button, unit selectors and toolbar to handlers, and detaches them again on removal. The
' constructor creates the controls before the Subcooler fields, and applies the theme before Init,
' InitializeCboUnits and ShowEquipments, so those calls see controls and equipment already in
' place. Two unit selectors are combo boxes hooked on SelectedIndexChanged, and fourteen are lines
' hooked on UnitChanged. Each subscription made in AddEventHandlers has its exact counterpart in
' RemoveEventHandlers.
Namespace Refrigeration
Partial Class frmSubcooler

#Region "Resources - Translator String Constant Mapping"
    ''' <summary>
    ''' These are integer string keys. Many share their values with the oil-cooler and supercharger
    ''' forms, so changing a value here changes only this form's text.
    ''' </summary>
    Private Const STR_BASE As Integer = 1230
    Private Const STR_BASE_CASE As Integer = 1202
    Private Const STR_BASE_SMALL As Integer = 3101
    Private Const STR_CONNECTION As Integer = 1225
    Private Const STR_DEFINE_HX_TO_BE_REUSE As Integer = 1310
    Private Const STR_DELETE As Integer = 557
    Private Const STR_DIFFERENCE As Integer = 1232
    Private Const STR_HEAT_RECOVERY As Integer = 1093
    Private Const STR_HEAT_RECOVERY_INFORMATION As Integer = 1602
    Private Const STR_HEAT_RECOVERY_POTENTIAL As Integer = 1315
    Private Const STR_HELP_DEFINE_HX_TO_BE_REUSE As Integer = 20045
    Private Const STR_HELP_STREAM_NAME As Integer = 20044
    Private Const STR_HX_TYPE As Integer = 1311
    Private Const STR_PROPOSED As Integer = 1231
    Private Const STR_PROPOSED_CASE As Integer = 1203
    Private Const STR_PROPOSED_SMALL As Integer = 3102
    Private Const STR_RENAME As Integer = 563
    Private Const STR_STREAM_NAME As Integer = 1324
    Private Const STR_SUBCOOLER As Integer = 2063
    Private Const STR_UNIT As Integer = 1201
    'No number for these strings stands anywhere in the code: 0 (no text) until the resource list gives theirs
    Private Const STR_ASSUMED_FINAL_REFRIGERANT_TEMP As Integer = 0
    Private Const STR_COMPRESSOR_ASSOCIATED_TO_THIS_SUBCOOLER As Integer = 0
    Private Const STR_HELP_ASSUMED_FINAL_REFRIGERANT_TEMP As Integer = 0
    Private Const STR_HELP_COMPRESSOR_ASSOCIATED_TO_THIS_SUBCOOLER As Integer = 0
    Private Const STR_HELP_MINIMUM_TEMP_APPROCH_IN_SUBCOOLER_TMIN As Integer = 0
    Private Const STR_HELP_REFRIGERANT As Integer = 0
    Private Const STR_HELP_SUBCOOLER_HEAT_RECOVERY As Integer = 0
    Private Const STR_HELP_SUBCOOLER_HEAT_RECOVERY_POTENTIAL As Integer = 0
    Private Const STR_MINIMUM_TEMP_APPROCH_IN_SUBCOOLER_TMIN As Integer = 0
    Private Const STR_REFRIGERANT As Integer = 0
    Private Const STR_SUBCOOLER_INFORMATION As Integer = 0
#End Region

    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' This is the Subcooler for the base equipment, left Nothing when the constructor gets no base
    ''' equipment. Code reading it must check for Nothing.
    ''' </summary>
    Private mobjBaseEquip As Subcooler
    ''' <summary>
    ''' This is the proposed-side Subcooler, under the same Nothing rule as the base field.
    ''' </summary>
    Private mobjProposedEquip As Subcooler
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
        ' The base form needs the controller and both models before InitializeComponent builds the
        ' controls.
        MyBase.New(Controller, ModelBase, ModelProposed)
        InitializeComponent()

        ' Each side is wrapped only when it exists. For example, a subcooler present only in the
        ' base model leaves mobjProposedEquip Nothing.
        If EquipBase IsNot Nothing Then mobjBaseEquip = New Subcooler(EquipBase, True)
        If EquipProposed IsNot Nothing Then mobjProposedEquip = New Subcooler(EquipProposed, True)

        ChangeRender(Controller.ColorTheme())
        ' Init and InitializeCboUnits run after the theme and before ShowEquipments, which comes
        ' last so that values are shown into prepared controls.
        Init()
        InitializeCboUnits()

        ' The original BaseEquipment arguments are passed here, not the Subcooler fields.
        ShowEquipments(EquipBase, EquipProposed)
    End Sub

#Region "Event handlers"

    ''' <summary>
    ''' mobjModelBase and mobjModelProposed must both be set here, because AddHandler on the Nothing
    ''' result of CType throws. A second call with no removal in between makes every handler run
    ''' twice per event.
    ''' </summary>
    Protected Overrides Sub AddEventHandlers()
        MyBase.AddEventHandlers()
        ' JoinInputHandlers is called with True here and with False in RemoveEventHandlers; keep
        ' the pair in step.
        JoinInputHandlers(Me, True)
        AddHandler CType(mobjModelBase, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnBaseEquipmentChanged
        AddHandler CType(mobjModelProposed, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnProposedEquipmentChanged

        'Linked equipment and streams
        AddHandler ucBaseCompressorsList.ItemChecked, AddressOf BaseCompressorCheckedChanged
        AddHandler ucBaseCompressorsList.LinkClicked, AddressOf ShowEquipment
        AddHandler ucProposedCompressorsList.ItemChecked, AddressOf ProposedCompressorCheckedChanged
        AddHandler ucProposedCompressorsList.LinkClicked, AddressOf ShowEquipment
        ' Three sources share Stream_HyperLinkClick: the base link, the proposed link and
        ' LineStream.
        AddHandler UcBaseStreamLink.ShowStreamClicked, AddressOf Stream_HyperLinkClick
        AddHandler UcProposedStreamLink.ShowStreamClicked, AddressOf Stream_HyperLinkClick
        AddHandler LineStream.LinkClicked, AddressOf Stream_HyperLinkClick
        AddHandler cmdHxDefinition.Click, AddressOf ShowHxDefinition

        'Units
        AddHandler UcCoolDeltaTHX.ComboBox1.SelectedIndexChanged, AddressOf DeltaTHXUnitChanged
        AddHandler UcCoolAssumedFinalRefrigerantTemp.ComboBox1.SelectedIndexChanged, AddressOf AssumedFinalRefrigerantTempUnitChanged
        AddHandler LineRefrigerantInitialTemperature.UnitChanged, AddressOf RefrigerantInitialTemperatureUnitChanged
        AddHandler LineEnergyAvailableSubcooling.UnitChanged, AddressOf EnergyAvailableSubcoolingUnitChanged
        AddHandler LineRefrigerantFlowrateWithMaxSubcooling.UnitChanged, AddressOf RefrigerantFlowrateWithMaxSubcoolingUnitChanged
        AddHandler LineCompressorPowerUsageReduction.UnitChanged, AddressOf CompressorPowerUsageReductionUnitChanged
        AddHandler LineTmaxProcessStream.UnitChanged, AddressOf TmaxProcessStreamHRPUnitChanged
        AddHandler LineHeatRecovered.UnitChanged, AddressOf HeatRecoveredUnitChanged
        AddHandler LineCompressorPowerUsageReductionPourc.UnitChanged, AddressOf CompressorPowerUsageReductionPourcUnitChanged
        AddHandler LineCompressorPowerUsageReductionKW.UnitChanged, AddressOf CompressorPowerUsageReductionKWUnitChanged
        AddHandler LineRefrigerantInletTemperature.UnitChanged, AddressOf RefrigerantInletTemperatureUnitChanged
        AddHandler LineRefrigerantOutletTemperature.UnitChanged, AddressOf RefrigerantOutletTemperatureUnitChanged
        AddHandler LineRefrigerantFlowRate.UnitChanged, AddressOf RefrigerantFlowrateUnitChanged
        AddHandler LineFlashedRefrigerantWithoutSubcooling.UnitChanged, AddressOf FlashedRefrigerantWithoutSubcoolingUnitChanged
        AddHandler LineFlashedRefrigerantWithSubcooling.UnitChanged, AddressOf FlashedRefrigerantWithSubcoolingUnitChanged
        AddHandler LineLMTDInSubcooler.UnitChanged, AddressOf LMTDInSubcoolerUnitChanged

        'Toolbar
        AddHandler UcEquipmentBar1.CopyBaseToProposed, AddressOf CopyBaseToProposed_Click
        AddHandler UcEquipmentBar1.CopyProposedToBase, AddressOf CopyProposedToBase_Click
        AddHandler UcEquipmentBar1.Delete, AddressOf Delete
        AddHandler UcEquipmentBar1.Print, AddressOf PrintReport
        AddHandler UcEquipmentBar1.ShowPdfReport, AddressOf ShowPdfReport
    End Sub

    ''' <summary>
    ''' This works on a partly built or disposed form: the model subscriptions are removed only for
    ''' non-Nothing models, and a Nothing UcEquipmentBar1 stops the method before the control
    ''' subscriptions.
    ''' </summary>
    Protected Overrides Sub RemoveEventHandlers()
        MyBase.RemoveEventHandlers()
        ' An AddressOf delegate made here equals the one added earlier because the target and
        ' method match, so the removal takes effect.
        If mobjModelBase IsNot Nothing Then RemoveHandler CType(mobjModelBase, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnBaseEquipmentChanged
        If mobjModelProposed IsNot Nothing Then RemoveHandler CType(mobjModelProposed, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnProposedEquipmentChanged
        ' Past this point every control is assumed to exist, because RemoveHandler on a Nothing
        ' control throws NullReferenceException.
        If UcEquipmentBar1 Is Nothing Then Exit Sub
        JoinInputHandlers(Me, False)
        RemoveHandler ucBaseCompressorsList.ItemChecked, AddressOf BaseCompressorCheckedChanged
        RemoveHandler ucBaseCompressorsList.LinkClicked, AddressOf ShowEquipment
        RemoveHandler ucProposedCompressorsList.ItemChecked, AddressOf ProposedCompressorCheckedChanged
        RemoveHandler ucProposedCompressorsList.LinkClicked, AddressOf ShowEquipment
        RemoveHandler UcBaseStreamLink.ShowStreamClicked, AddressOf Stream_HyperLinkClick
        RemoveHandler UcProposedStreamLink.ShowStreamClicked, AddressOf Stream_HyperLinkClick
        RemoveHandler LineStream.LinkClicked, AddressOf Stream_HyperLinkClick
        RemoveHandler cmdHxDefinition.Click, AddressOf ShowHxDefinition
        ' The combo-box handlers are detached from the same inner ComboBox1 instances they were
        ' attached to.
        RemoveHandler UcCoolDeltaTHX.ComboBox1.SelectedIndexChanged, AddressOf DeltaTHXUnitChanged
        RemoveHandler UcCoolAssumedFinalRefrigerantTemp.ComboBox1.SelectedIndexChanged, AddressOf AssumedFinalRefrigerantTempUnitChanged
        RemoveHandler LineRefrigerantInitialTemperature.UnitChanged, AddressOf RefrigerantInitialTemperatureUnitChanged
        RemoveHandler LineEnergyAvailableSubcooling.UnitChanged, AddressOf EnergyAvailableSubcoolingUnitChanged
        RemoveHandler LineRefrigerantFlowrateWithMaxSubcooling.UnitChanged, AddressOf RefrigerantFlowrateWithMaxSubcoolingUnitChanged
        RemoveHandler LineCompressorPowerUsageReduction.UnitChanged, AddressOf CompressorPowerUsageReductionUnitChanged
        RemoveHandler LineTmaxProcessStream.UnitChanged, AddressOf TmaxProcessStreamHRPUnitChanged
        RemoveHandler LineHeatRecovered.UnitChanged, AddressOf HeatRecoveredUnitChanged
        RemoveHandler LineCompressorPowerUsageReductionPourc.UnitChanged, AddressOf CompressorPowerUsageReductionPourcUnitChanged
        RemoveHandler LineCompressorPowerUsageReductionKW.UnitChanged, AddressOf CompressorPowerUsageReductionKWUnitChanged
        RemoveHandler LineRefrigerantInletTemperature.UnitChanged, AddressOf RefrigerantInletTemperatureUnitChanged
        RemoveHandler LineRefrigerantOutletTemperature.UnitChanged, AddressOf RefrigerantOutletTemperatureUnitChanged
        RemoveHandler LineRefrigerantFlowRate.UnitChanged, AddressOf RefrigerantFlowrateUnitChanged
        RemoveHandler LineFlashedRefrigerantWithoutSubcooling.UnitChanged, AddressOf FlashedRefrigerantWithoutSubcoolingUnitChanged
        RemoveHandler LineFlashedRefrigerantWithSubcooling.UnitChanged, AddressOf FlashedRefrigerantWithSubcoolingUnitChanged
        RemoveHandler LineLMTDInSubcooler.UnitChanged, AddressOf LMTDInSubcoolerUnitChanged
        RemoveHandler UcEquipmentBar1.CopyBaseToProposed, AddressOf CopyBaseToProposed_Click
        RemoveHandler UcEquipmentBar1.CopyProposedToBase, AddressOf CopyProposedToBase_Click
        RemoveHandler UcEquipmentBar1.Delete, AddressOf Delete
        RemoveHandler UcEquipmentBar1.Print, AddressOf PrintReport
        RemoveHandler UcEquipmentBar1.ShowPdfReport, AddressOf ShowPdfReport
    End Sub

#End Region

End Class
End Namespace
