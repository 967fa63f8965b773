' Shows one base and one proposed cooling system side by side on a form that implements
' ICompressionForm. The constructor wraps each supplied equipment in a CoolingSystem, applies the
' controller's colour theme, initialises controls and unit lists, and then displays both
' equipments. AddEventHandlers and RemoveEventHandlers are a matched pair. They connect and
' disconnect the model update events, the six compressor lists, the stream and equipment links,
' the unit selectors and the toolbar, so any event added to one must be mirrored in the other.
Namespace Compression
Partial Class frmCoolingSystem
    Implements ICompressionForm

    Private Const STR_DELETE As Integer = 557
    Private Const STR_RENAME As Integer = 563
    Private Const STR_COOLING_SYSTEM_SMALL As Integer = 3074 '= {cooling system}
    Private Const STR_BASE_SMALL As Integer = 3101
    Private Const STR_PROPOSED_SMALL As Integer = 3102
    Private Const STR_TOUT As Integer = 4100

    ''' <summary>
    ''' Container for the designer-created components of the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Kept so the form can reach the controller after construction; the constructor reads its
    ''' ColorTheme from it.
    ''' </summary>
    Private mobjCompressionController As CompressionController
    ''' <summary>
    ''' Stays Nothing when no base equipment was supplied, so code using it must allow for a missing
    ''' side.
    ''' </summary>
    Private mobjBaseEquip As CoolingSystem
    ''' <summary>
    ''' Stays Nothing when no proposed equipment was supplied, the same as the base wrapper.
    ''' </summary>
    Private mobjProposedEquip As CoolingSystem
    'Display flags: set while the form writes its own controls, so their change events are not taken as user edits
    Private mboolIsDisplayingInBase As Boolean = False
    Private mboolIsDisplayingInProposed As Boolean = False
    ''' <summary>
    ''' Per-side change flags, both starting False; they are separate from the display flags above
    ''' so each side can be tracked on its own.
    ''' </summary>
    Private mboolSomethingChangingInBase As Boolean = False
    Private mboolSomethingChangingInProposed As Boolean = False
    ''' <summary>
    ''' Starts False, like the other flags.
    ''' </summary>
    Private mboolListIsHaveBeenChanged As Boolean = False

    ''' <summary>
    ''' Constructor, as the controller builds it: the base and the proposed cooling system of one
    ''' name (either may be Nothing).
    ''' </summary>
    Public Sub New(ByRef Controller As CompressionController, ByRef ModelBase As BaseFramework.Model.AUtilityModel, ByRef ModelProposed As BaseFramework.Model.AUtilityModel, ByVal EquipBase As BaseFramework.BaseEquipment, ByVal EquipProposed As BaseFramework.BaseEquipment)
        ' The base form receives the controller and both models before any control exists.
        MyBase.New(Controller, ModelBase, ModelProposed)
        InitializeComponent()
        mobjCompressionController = Controller

        ' Each wrapper is built only for a side that was supplied; the other field keeps its
        ' default of Nothing.
        If EquipBase IsNot Nothing Then mobjBaseEquip = New CoolingSystem(EquipBase, True)
        If EquipProposed IsNot Nothing Then mobjProposedEquip = New CoolingSystem(EquipProposed, True)

        ' The theme is applied before the values are shown.
        ChangeRender(mobjCompressionController.ColorTheme())
        Init()
        ' The unit lists are filled before ShowEquipments runs, so they already hold their items
        ' when values are written.
        InitializeCboUnits()

        ' Receives the raw BaseEquipment arguments rather than the CoolingSystem wrappers built
        ' above.
        ShowEquipments(EquipBase, EquipProposed)
    End Sub

#Region "Event handlers"

    ''' <summary>
    ''' Attaches every handler the form needs. Each AddHandler here has a matching RemoveHandler
    ''' below, so both lists must change together.
    ''' </summary>
    Protected Overrides Sub AddEventHandlers()
        ' The base class attaches its own handlers first.
        MyBase.AddEventHandlers()
        ' True attaches the form's input handlers; RemoveEventHandlers passes False to detach the
        ' same set.
        JoinInputHandlers(Me, True)
        ' The model is cast to IEquipmentsModel to reach EquipmentUpdated. The cast throws if the
        ' model does not implement that interface, and AddHandler fails if the model is Nothing.
        AddHandler CType(mobjModelBase, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnBaseEquipmentChanged
        ' Proposed model updates go to a separate handler, so each side is refreshed
        ' independently.
        AddHandler CType(mobjModelProposed, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnProposedEquipmentChanged

        'Compressor stages linked to this cooling system
        AddHandler ucBaseAftercoolerCompList.ItemCheckChanged, AddressOf BaseAftercooler_CompressorCheckedChanged
        ' Each of the six lists (aftercooler, oilcooler and intercooler, for each side) has its
        ' own check-changed handler.
        AddHandler ucProposedAftercoolerCompList.ItemCheckChanged, AddressOf ProposedAftercooler_CompressorCheckedChanged
        AddHandler ucBaseOilcoolerCompList.ItemCheckChanged, AddressOf BaseOilcooler_CompressorCheckedChanged
        AddHandler ucProposedOilcoolerCompList.ItemCheckChanged, AddressOf ProposedOilcooler_CompressorCheckedChanged
        AddHandler ucBaseIntercoolerCompList.ItemCheckChanged, AddressOf BaseIntercooler_CompressorCheckedChanged
        AddHandler ucProposedIntercoolerCompList.ItemCheckChanged, AddressOf ProposedIntercooler_CompressorCheckedChanged
        ' The array literal lets all six lists share one TemperatureOutValidating handler and one
        ' LinkClicked handler.
        For Each lst As BaseFramework.CustomControl.CheckedCompressedAirList In {ucBaseAftercoolerCompList, ucProposedAftercoolerCompList, ucBaseOilcoolerCompList, ucProposedOilcoolerCompList, ucBaseIntercoolerCompList, ucProposedIntercoolerCompList}
            AddHandler lst.TemperatureOutValidating, AddressOf TemperatureOutValidating
            AddHandler lst.LinkClicked, AddressOf Equipment_HyperLinkClick
        Next
        ' Both stream-link controls and LineStream all route to the same Stream_HyperLinkClick
        ' handler.
        AddHandler UcBaseStreamLink.ShowStreamClicked, AddressOf Stream_HyperLinkClick
        AddHandler UcProposedStreamLink.ShowStreamClicked, AddressOf Stream_HyperLinkClick
        AddHandler LineStream.LinkClicked, AddressOf Stream_HyperLinkClick
        ' The heat-exchanger definition button opens the HX definition through ShowHxDefinition.
        AddHandler cmdHxDefinition.Click, AddressOf ShowHxDefinition

        'Units
        AddHandler UcCoolCoolingWaterAirTemperature.ComboBox1.SelectedIndexChanged, AddressOf CoolingWaterAirTemperatureUnitChanged
        AddHandler UcCoolDeltaTHX.ComboBox1.SelectedIndexChanged, AddressOf DeltaTHXUnitChanged
        AddHandler UcCoolIntercoolerAssociated.ComboBox1.SelectedIndexChanged, AddressOf IntercoolerAssociatedUnitChanged
        AddHandler UcCoolAftercoolerAssociated.ComboBox1.SelectedIndexChanged, AddressOf AftercoolerAssociatedUnitChanged
        AddHandler UcCoolOilcoolerAssociated.ComboBox1.SelectedIndexChanged, AddressOf OilcoolerAssociatedUnitChanged
        AddHandler LineEnergyAvailable.UnitChanged, AddressOf EnergyAvailableUnitChanged
        AddHandler LineInitialCompressedAirTemperature.UnitChanged, AddressOf InitialCompressedAirTemperatureUnitChanged
        AddHandler LineFinalCompressedAirTemperature.UnitChanged, AddressOf FinalCompressedAirTemperatureUnitChanged
        AddHandler LineInitialCoolingWaterAirTemperatureWithoutHR.UnitChanged, AddressOf InitialCoolingWaterAirTemperatureUnitChanged
        AddHandler LineAirFlowRate.UnitChanged, AddressOf AirFlowRateUnitChanged
        AddHandler LineInitialOilTemperature.UnitChanged, AddressOf InitialOilTemperatureUnitChanged
        AddHandler LineOilReturnTemperature.UnitChanged, AddressOf OilReturnTemperatureUnitChanged
        AddHandler LineOilFlowRate.UnitChanged, AddressOf OilFlowRateUnitChanged
        AddHandler LineHeatRecovered.UnitChanged, AddressOf HeatRecoveredUnitChanged
        AddHandler LineRemainingEnergyAvailable.UnitChanged, AddressOf RemainingEnergyAvailableUnitChanged
        AddHandler LineInletCoolingWaterAirTemperature.UnitChanged, AddressOf InletCoolingWaterAirTemperatureUnitChanged
        AddHandler LineOutletCoolingWaterAirTemperature.UnitChanged, AddressOf OutletCoolingWaterAirTemperatureUnitChanged
        AddHandler LineCoolingWaterAirFlowRate.UnitChanged, AddressOf CoolingWaterAirFlowRateUnitChanged
        AddHandler LineLMTDInHeatExchanger.UnitChanged, AddressOf LMTDInHeatExchangerUnitChanged
        AddHandler LineBypassFlowRate.UnitChanged, AddressOf ByPassFlowRateUnitChanged
        AddHandler LineEquipmentNotRequired.UnitChanged, AddressOf EquipmentNotRequiredUnitChanged

        'Toolbar
        AddHandler UcEquipmentBar1.CopyBaseToProposed, AddressOf CopyBaseToProposed_Click
        AddHandler UcEquipmentBar1.CopyProposedToBase, AddressOf CopyProposedToBase_Click
        AddHandler UcEquipmentBar1.Delete, AddressOf Delete
        AddHandler UcEquipmentBar1.Print, AddressOf PrintReport
        AddHandler UcEquipmentBar1.ShowPdfReport, AddressOf ShowPdfReport
    End Sub

    ''' <summary>
    ''' Detaches what AddEventHandlers attached, starting with the base class. RemoveHandler with a
    ''' fresh AddressOf matches the earlier delegate, and removing one that was never added does
    ''' nothing.
    ''' </summary>
    Protected Overrides Sub RemoveEventHandlers()
        MyBase.RemoveEventHandlers()
        ' The Nothing checks let removal run even when a model is absent.
        If mobjModelBase IsNot Nothing Then RemoveHandler CType(mobjModelBase, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnBaseEquipmentChanged
        If mobjModelProposed IsNot Nothing Then RemoveHandler CType(mobjModelProposed, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnProposedEquipmentChanged
        ' Exits here when the toolbar control does not exist. This comes after the model handlers
        ' are removed, so model events are still detached when the controls are gone.
        If UcEquipmentBar1 Is Nothing Then Exit Sub
        ' False detaches the input handlers attached with True in AddEventHandlers.
        JoinInputHandlers(Me, False)

        RemoveHandler ucBaseAftercoolerCompList.ItemCheckChanged, AddressOf BaseAftercooler_CompressorCheckedChanged
        RemoveHandler ucProposedAftercoolerCompList.ItemCheckChanged, AddressOf ProposedAftercooler_CompressorCheckedChanged
        RemoveHandler ucBaseOilcoolerCompList.ItemCheckChanged, AddressOf BaseOilcooler_CompressorCheckedChanged
        RemoveHandler ucProposedOilcoolerCompList.ItemCheckChanged, AddressOf ProposedOilcooler_CompressorCheckedChanged
        RemoveHandler ucBaseIntercoolerCompList.ItemCheckChanged, AddressOf BaseIntercooler_CompressorCheckedChanged
        RemoveHandler ucProposedIntercoolerCompList.ItemCheckChanged, AddressOf ProposedIntercooler_CompressorCheckedChanged
        ' Uses the same six-list array as AddEventHandlers, so each list loses both shared
        ' handlers.
        For Each lst As BaseFramework.CustomControl.CheckedCompressedAirList In {ucBaseAftercoolerCompList, ucProposedAftercoolerCompList, ucBaseOilcoolerCompList, ucProposedOilcoolerCompList, ucBaseIntercoolerCompList, ucProposedIntercoolerCompList}
            RemoveHandler lst.TemperatureOutValidating, AddressOf TemperatureOutValidating
            RemoveHandler lst.LinkClicked, AddressOf Equipment_HyperLinkClick
        Next
        RemoveHandler UcBaseStreamLink.ShowStreamClicked, AddressOf Stream_HyperLinkClick
        RemoveHandler UcProposedStreamLink.ShowStreamClicked, AddressOf Stream_HyperLinkClick
        RemoveHandler LineStream.LinkClicked, AddressOf Stream_HyperLinkClick
        RemoveHandler cmdHxDefinition.Click, AddressOf ShowHxDefinition

        ' The unit handlers are removed in the same order and from the same controls they were
        ' added to.
        RemoveHandler UcCoolCoolingWaterAirTemperature.ComboBox1.SelectedIndexChanged, AddressOf CoolingWaterAirTemperatureUnitChanged
        RemoveHandler UcCoolDeltaTHX.ComboBox1.SelectedIndexChanged, AddressOf DeltaTHXUnitChanged
        RemoveHandler UcCoolIntercoolerAssociated.ComboBox1.SelectedIndexChanged, AddressOf IntercoolerAssociatedUnitChanged
        RemoveHandler UcCoolAftercoolerAssociated.ComboBox1.SelectedIndexChanged, AddressOf AftercoolerAssociatedUnitChanged
        RemoveHandler UcCoolOilcoolerAssociated.ComboBox1.SelectedIndexChanged, AddressOf OilcoolerAssociatedUnitChanged
        RemoveHandler LineEnergyAvailable.UnitChanged, AddressOf EnergyAvailableUnitChanged
        RemoveHandler LineInitialCompressedAirTemperature.UnitChanged, AddressOf InitialCompressedAirTemperatureUnitChanged
        RemoveHandler LineFinalCompressedAirTemperature.UnitChanged, AddressOf FinalCompressedAirTemperatureUnitChanged
        RemoveHandler LineInitialCoolingWaterAirTemperatureWithoutHR.UnitChanged, AddressOf InitialCoolingWaterAirTemperatureUnitChanged
        RemoveHandler LineAirFlowRate.UnitChanged, AddressOf AirFlowRateUnitChanged
        RemoveHandler LineInitialOilTemperature.UnitChanged, AddressOf InitialOilTemperatureUnitChanged
        RemoveHandler LineOilReturnTemperature.UnitChanged, AddressOf OilReturnTemperatureUnitChanged
        RemoveHandler LineOilFlowRate.UnitChanged, AddressOf OilFlowRateUnitChanged
        RemoveHandler LineHeatRecovered.UnitChanged, AddressOf HeatRecoveredUnitChanged
        RemoveHandler LineRemainingEnergyAvailable.UnitChanged, AddressOf RemainingEnergyAvailableUnitChanged
        RemoveHandler LineInletCoolingWaterAirTemperature.UnitChanged, AddressOf InletCoolingWaterAirTemperatureUnitChanged
        RemoveHandler LineOutletCoolingWaterAirTemperature.UnitChanged, AddressOf OutletCoolingWaterAirTemperatureUnitChanged
        RemoveHandler LineCoolingWaterAirFlowRate.UnitChanged, AddressOf CoolingWaterAirFlowRateUnitChanged
        RemoveHandler LineLMTDInHeatExchanger.UnitChanged, AddressOf LMTDInHeatExchangerUnitChanged
        RemoveHandler LineBypassFlowRate.UnitChanged, AddressOf ByPassFlowRateUnitChanged
        RemoveHandler LineEquipmentNotRequired.UnitChanged, AddressOf EquipmentNotRequiredUnitChanged

        ' The toolbar handlers are removed last, mirroring the end of AddEventHandlers.
        RemoveHandler UcEquipmentBar1.CopyBaseToProposed, AddressOf CopyBaseToProposed_Click
        RemoveHandler UcEquipmentBar1.CopyProposedToBase, AddressOf CopyProposedToBase_Click
        RemoveHandler UcEquipmentBar1.Delete, AddressOf Delete
        RemoveHandler UcEquipmentBar1.Print, AddressOf PrintReport
        RemoveHandler UcEquipmentBar1.ShowPdfReport, AddressOf ShowPdfReport
    End Sub

#End Region

End Class
End Namespace
