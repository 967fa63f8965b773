' Shows a base and a proposed compressor side by side in one form and keeps each side in step with
' its model. The constructor wraps each equipment it is given in a Compressor and names the form
' after the equipment, preferring the base. It then resets and disables any side that has no
' equipment, enables the others, and refreshes both sides. AddEventHandlers wires the inputs, the
' models' EquipmentUpdated events, the unit selectors of inputs and results, and the toolbar.
' RemoveEventHandlers detaches the same delegates, so the two lists must be edited together.
Namespace Compression
Partial Public Class frmCompressor
    Implements ICompressionForm

    ''' <summary>
    ''' Container for designer-created components, following the Windows Forms designer convention.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    'Display flags: set while the form writes its own controls, so their change events are not taken as user edits
    Private mboolIsDisplayingInBase As Boolean = False
    Private mboolIsDisplayingInProposed As Boolean = False
    Private mboolSomethingChangingInBase As Boolean = False
    Private mboolSomethingChangingInProposed As Boolean = False

    ''' <summary>
    ''' Constructor, as the controller builds it: the base and the proposed compressor of one name
    ''' (either may be Nothing).
    ''' </summary>
    Public Sub New(ByRef Controller As CompressionController, ByRef ModelBase As BaseFramework.Model.AUtilityModel, ByRef ModelProposed As BaseFramework.Model.AUtilityModel, ByVal EquipBase As BaseFramework.BaseEquipment, ByVal EquipProposed As BaseFramework.BaseEquipment)
        MyBase.New(Controller, ModelBase, ModelProposed)
        InitializeComponent()
        ' The controller and models are kept in this form's fields. Line order matters here:
        ' ChangeRender below reads mobjCompressionController, so this assignment must come before
        ' it.
        mobjCompressionController = Controller
        dg = Controller
        mobjModelBase = ModelBase
        mobjModelProposed = ModelProposed
        mobjHighlightManager = New Util.Form.HighlightManager()

        ' A side gets a Compressor only when its equipment was passed in. A side left Nothing is
        ' treated as empty by the enable logic below.
        If EquipBase IsNot Nothing Then mobjBaseEquip = New Compressor(EquipBase, True)
        If EquipProposed IsNot Nothing Then mobjProposedEquip = New Compressor(EquipProposed, True)

        ChangeRender(mobjCompressionController.ColorTheme())
        Init()
        InitializeCboUnits()

        'The form's name is the equipment's name: the refreshes look the equipment up by it
        If EquipBase IsNot Nothing Then
            Me.Name = EquipBase.Name
        ElseIf EquipProposed IsNot Nothing Then
            Me.Name = EquipProposed.Name
        End If

        ' Each side is handled on its own: an empty side is reset with InitializeControls and
        ' disabled, while a filled side is enabled. In every call here the last boolean is False
        ' for base and True for proposed. So a form with only a proposed compressor has its base
        ' column reset and disabled.
        If mobjBaseEquip Is Nothing Then
            InitializeControls(False)
            SetControlsEnableStatus(False, False)
        Else
            SetControlsEnableStatus(True, False)
        End If
        If mobjProposedEquip Is Nothing Then
            InitializeControls(True)
            SetControlsEnableStatus(False, True)
        Else
            SetControlsEnableStatus(True, True)
        End If

        ' Both refreshes run even for a side whose equipment field is Nothing, and they run after
        ' the enable state is set.
        RefreshBaseEquipment()
        RefreshProposedEquipment()
    End Sub

#Region "Event handlers"

    ''' <summary>
    ''' The base class handlers are attached first. Both models must be non-Nothing and must
    ''' implement IEquipmentsModel, since each is cast and subscribed with no check. A model that
    ''' does not implement it makes CType throw InvalidCastException.
    ''' </summary>
    Protected Overrides Sub AddEventHandlers()
        MyBase.AddEventHandlers()
        ' The flag is True here and False in RemoveEventHandlers with the same GasTypeChanged
        ' handler, so the two calls mirror each other.
        JoinInputHandlers(Me, True, AddressOf GasTypeChanged)
        ' Model updates reach the form per side: the base model's EquipmentUpdated goes to
        ' OnBaseEquipmentChanged, and the proposed model's goes to OnProposedEquipmentChanged.
        AddHandler CType(mobjModelBase, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnBaseEquipmentChanged
        AddHandler CType(mobjModelProposed, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnProposedEquipmentChanged
        AddHandler flpAllStage.SizeChanged, AddressOf Resize_CompressorCoolingPanel

        'Unit of the inputs
        AddHandler UcCoolAmbientAirTemperature.ComboBox1.SelectedIndexChanged, AddressOf AmbientAirTemperatureUnitChanged
        AddHandler UcCoolCompressorDischargeTemperature.ComboBox1.SelectedIndexChanged, AddressOf CompressorDischargeTemperatureUnitChanged
        AddHandler UcCoolOilReturnTemperature.ComboBox1.SelectedIndexChanged, AddressOf OilReturnTemperatureUnitChanged
        AddHandler UcCoolTemperatureAfterIntercoolers.ComboBox1.SelectedIndexChanged, AddressOf TemperatureAfterIntercoolersUnitChanged
        AddHandler UcCoolTemperatureAfterAftercooler.ComboBox1.SelectedIndexChanged, AddressOf TemperatureAfterAftercoolerUnitChanged
        AddHandler UcCoolMotorSize.ComboBox1.SelectedIndexChanged, AddressOf MotorSizeUnitChanged
        AddHandler UcCoolInitialPressure.ComboBox1.SelectedIndexChanged, AddressOf InitialPressureUnitChanged
        ' Some handlers, such as DischargePressureChanged, lack the Unit suffix but are still
        ' bound to a unit combo box. The exact same method must be named in the matching
        ' RemoveHandler, or the subscription stays attached.
        AddHandler UcCoolDischargePressure.ComboBox1.SelectedIndexChanged, AddressOf DischargePressureChanged
        AddHandler UcCoolPressureDropInIntercooler.ComboBox1.SelectedIndexChanged, AddressOf PressureDropInIntercoolerChanged
        AddHandler UcCoolPressureDropInletFilter.ComboBox1.SelectedIndexChanged, AddressOf PressureDropInletFilterChanged
        AddHandler UcCoolAverageAirIntake.ComboBox1.SelectedIndexChanged, AddressOf AverageAirIntakeUnitChanged
        AddHandler UcCoolAverageAirGasLeakACFM.ComboBox1.SelectedIndexChanged, AddressOf AverageAirGasLeakACFMUnitChanged
        AddHandler UcCoolRegulatedAirGasUsageReduction.ComboBox1.SelectedIndexChanged, AddressOf RegulatedAirGasUsageReductionUnitChanged
        AddHandler UcCoolUnregulatedAirGasUsageReduction.ComboBox1.SelectedIndexChanged, AddressOf UnregulatedAirGasUsageReductionUnitChanged
        AddHandler UcCoolAirLeakReduction.ComboBox1.SelectedIndexChanged, AddressOf AirGasLeakReductionUnitChanged
        AddHandler UcCoolCompressorCapacity.ComboBox1.SelectedIndexChanged, AddressOf CompressorCapacityUnitChanged
        AddHandler UcCoolMolarWeight.ComboBox1.SelectedIndexChanged, AddressOf MolecularWeightUnitChanged

        'Unit of the results
        AddHandler LineAirDelivery.UnitChanged, AddressOf AirDeliveryUnitChanged
        AddHandler LineFullLoadAirDelivery.UnitChanged, AddressOf FullLoadAirDeliveryUnitChanged
        AddHandler LineDischargeTemperature.UnitChanged, AddressOf DischargeTemperatureUnitChanged
        AddHandler LinePowerUsage.UnitChanged, AddressOf PowerUsageUnitChanged
        AddHandler LineSpecificPowerUsage.UnitChanged, AddressOf SpecificPowerUsageUnitChanged
        AddHandler LineEnergyAvailableInOil.UnitChanged, AddressOf EnergyAvailableInOilUnitChanged
        AddHandler LineOilFlowRate.UnitChanged, AddressOf OilFlowRateUnitChanged
        AddHandler LineEnergyAvailableInAir.UnitChanged, AddressOf EnergyAvailableInAirUnitChanged
        AddHandler LineCoolingWaterAirFlowRate.UnitChanged, AddressOf CoolingWaterAirFlowRateUnitChanged
        AddHandler LineElectricityCost.UnitChanged, AddressOf ElectricityCostUnitChanged

        'Toolbar
        AddHandler UcEquipmentBar1.CopyBaseToProposed, AddressOf CopyBaseToProposed_Click
        AddHandler UcEquipmentBar1.CopyProposedToBase, AddressOf CopyProposedToBase_Click
        AddHandler UcEquipmentBar1.Delete, AddressOf Delete
        AddHandler UcEquipmentBar1.Print, AddressOf PrintReport
        AddHandler UcEquipmentBar1.ShowPdfReport, AddressOf ShowPdfReport
        AddHandler UcEquipmentBar1.ShowDiagram, AddressOf ShowDiagram
    End Sub

    ''' <summary>
    ''' Detaches in the same grouping as AddEventHandlers. RemoveHandler with AddressOf the same
    ''' method on the same instance builds an equal delegate, so each call undoes its AddHandler.
    ''' For ordinary events, removing a handler that is not attached has no effect.
    ''' </summary>
    Protected Overrides Sub RemoveEventHandlers()
        MyBase.RemoveEventHandlers()
        JoinInputHandlers(Me, False, AddressOf GasTypeChanged)
        ' The models are checked for Nothing here, unlike in AddEventHandlers, so detaching goes
        ' ahead for a form whose model field is unset.
        If mobjModelBase IsNot Nothing Then RemoveHandler CType(mobjModelBase, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnBaseEquipmentChanged
        If mobjModelProposed IsNot Nothing Then RemoveHandler CType(mobjModelProposed, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnProposedEquipmentChanged
        ' If flpAllStage is already Nothing, the method stops here. None of the panel, unit or
        ' toolbar handlers below are detached, but the base class, input and model handlers above
        ' have already been removed.
        If flpAllStage Is Nothing Then Exit Sub
        RemoveHandler flpAllStage.SizeChanged, AddressOf Resize_CompressorCoolingPanel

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
        RemoveHandler UcCoolAverageAirIntake.ComboBox1.SelectedIndexChanged, AddressOf AverageAirIntakeUnitChanged
        RemoveHandler UcCoolAverageAirGasLeakACFM.ComboBox1.SelectedIndexChanged, AddressOf AverageAirGasLeakACFMUnitChanged
        RemoveHandler UcCoolRegulatedAirGasUsageReduction.ComboBox1.SelectedIndexChanged, AddressOf RegulatedAirGasUsageReductionUnitChanged
        RemoveHandler UcCoolUnregulatedAirGasUsageReduction.ComboBox1.SelectedIndexChanged, AddressOf UnregulatedAirGasUsageReductionUnitChanged
        RemoveHandler UcCoolAirLeakReduction.ComboBox1.SelectedIndexChanged, AddressOf AirGasLeakReductionUnitChanged
        RemoveHandler UcCoolCompressorCapacity.ComboBox1.SelectedIndexChanged, AddressOf CompressorCapacityUnitChanged
        RemoveHandler UcCoolMolarWeight.ComboBox1.SelectedIndexChanged, AddressOf MolecularWeightUnitChanged

        RemoveHandler LineAirDelivery.UnitChanged, AddressOf AirDeliveryUnitChanged
        RemoveHandler LineFullLoadAirDelivery.UnitChanged, AddressOf FullLoadAirDeliveryUnitChanged
        RemoveHandler LineDischargeTemperature.UnitChanged, AddressOf DischargeTemperatureUnitChanged
        RemoveHandler LinePowerUsage.UnitChanged, AddressOf PowerUsageUnitChanged
        RemoveHandler LineSpecificPowerUsage.UnitChanged, AddressOf SpecificPowerUsageUnitChanged
        RemoveHandler LineEnergyAvailableInOil.UnitChanged, AddressOf EnergyAvailableInOilUnitChanged
        RemoveHandler LineOilFlowRate.UnitChanged, AddressOf OilFlowRateUnitChanged
        RemoveHandler LineEnergyAvailableInAir.UnitChanged, AddressOf EnergyAvailableInAirUnitChanged
        RemoveHandler LineCoolingWaterAirFlowRate.UnitChanged, AddressOf CoolingWaterAirFlowRateUnitChanged
        RemoveHandler LineElectricityCost.UnitChanged, AddressOf ElectricityCostUnitChanged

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
