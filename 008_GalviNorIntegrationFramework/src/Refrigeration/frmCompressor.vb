' Supplies the compressor equipment form with its base and proposed data and prepares its unit
' selectors. Setting ModelBase or ModelProposed stores the model, calls AddEventHandlers,
' refreshes that side's equipment and then the whole form. EquipmentBase and EquipmentProposed
' hold Compressor objects built from whatever equipment is assigned. InitializeCboUnits fills each
' measured-value control's combo box with the unit family its value is expressed in.
Imports GalviNor.Integration.Framework.BaseFramework


Namespace Refrigeration
''' <summary>
''' It represent a window form (MDI) for the compressor SSUT. This class is a custom implementation
''' inherited from the parent class ''AEquipmentForm''. 
''' </summary>
''' <remarks></remarks>
Partial Public Class frmCompressor
    Inherits BaseFramework.View.AEquipmentForm
    Implements IRefrigerationForm


    ''' <summary>
    ''' It gets or sets the base model
    ''' </summary>
    ''' <remarks></remarks>
    Public Shadows Property ModelBase() As Model.AUtilityModel
        Get
            Return mobjModelBase
        End Get
        Set(ByVal value As Model.AUtilityModel)
            mobjModelBase = value
            ' Handlers are wired before the refresh calls below, and the same call runs on every
            ' assignment of either model.
            AddEventHandlers()
            ' Only the base side's equipment is refreshed here, then the whole form; the proposed
            ' setter follows the same order for its own side.
            RefreshBaseEquipment()
            RefreshForm()
        End Set
    End Property


    ''' <summary>
    ''' It gets or sets the proposed model
    ''' </summary>
    ''' <remarks></remarks>
    Public Shadows Property ModelProposed() As Model.AUtilityModel
        Get
            Return mobjModelProposed
        End Get
        Set(ByVal value As Model.AUtilityModel)
            mobjModelProposed = value
            AddEventHandlers()
            RefreshProposedEquipment()
            RefreshForm()
        End Set
    End Property

    ''' <summary>
    ''' It gets or sets the base equipment
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Property EquipmentBase() As BaseEquipment
        Get
            Return mobjBaseEquip
        End Get
        Set(ByVal value As BaseEquipment)
            ' The assigned equipment is wrapped in a new Compressor, so the getter returns that
            ' Compressor rather than the object the caller passed in.
            mobjBaseEquip = New Compressor(value)
        End Set
    End Property

    ''' <summary>
    ''' It gets or sets the proposed equipment
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Property EquipmentProposed() As BaseEquipment
        Get
            Return mobjProposedEquip
        End Get
        Set(ByVal value As BaseEquipment)
            ' Same wrapping as the base side: the stored value is a new Compressor built from the
            ' assigned equipment.
            mobjProposedEquip = New Compressor(value)
        End Set
    End Property


#Region "InitializeControl"

    Private Sub InitializeCboUnits()
        ' Capacity and load reduction both use the cooling-load unit family, with its base unit
        ' passed in.
        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolCompressorCapacity.ComboBox1, Units.CoolingLoad.Unit.BaseUnit, 4, Nothing)
        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolRefrigerationLoadReduction.ComboBox1, Units.CoolingLoad.Unit.BaseUnit, 4, Nothing)

        ' Superheat, heat ingress and subcooling are temperature differences, so they use
        ' DeltaTemperature units, while discharge and oil return temperatures use absolute
        ' Temperature units; a difference converts by scale only, without the offset an absolute
        ' temperature needs.
        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolEvaporatorSuperheat.ComboBox1, Units.DeltaTemperature.Unit.BaseUnit, 1, Nothing)
        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolHeatIngress.ComboBox1, Units.DeltaTemperature.Unit.BaseUnit, 1, Nothing)
        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolDischargeTemperature.ComboBox1, Units.Temperature.Unit.BaseUnit, 1, Nothing)
        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolCondenserSubcooling.ComboBox1, Units.DeltaTemperature.Unit.BaseUnit, 1, Nothing)
        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolOilReturnTemperature.ComboBox1, Units.Temperature.Unit.BaseUnit, 1, Nothing)
        ' Suction and condenser pressures are absolute values in the Pressure family.
        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolSuctionPressure.ComboBox1, Units.Pressure.Unit.Baseunit, 4, Nothing)
        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolCondenserPressure.ComboBox1, Units.Pressure.Unit.Baseunit, 4, Nothing)

        ' Evaporator, inlet and condensing temperatures take absolute Temperature units, the next
        ' two pressures take Pressure units and the motor size takes electric power units.
        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolSaturatedEvaporatorTemperature.ComboBox1, Units.Temperature.Unit.BaseUnit, 1, Nothing)
        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolTemperatureAtCompressorInlet.ComboBox1, Units.Temperature.Unit.BaseUnit, 1, Nothing)
        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolCondensingTemperature.ComboBox1, Units.Temperature.Unit.BaseUnit, 1, Nothing)
        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolEvaporatorPressure.ComboBox1, Units.Pressure.Unit.Baseunit, 4, Nothing)
        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolDischargePressure.ComboBox1, Units.Pressure.Unit.Baseunit, 4, Nothing)
        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolMotorSize.ComboBox1, Units.ElectricPower.Unit.BaseUnit, 2, Nothing)
        ' Line pressure drops use the PressureDrop family, separate from the Pressure family used
        ' for the suction and discharge pressures.
        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolPressureDropInDischargeLine.ComboBox1, Units.PressureDrop.Unit.Baseunit, 0, Nothing)
        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolPressureDropInSuctionLine.ComboBox1, Units.PressureDrop.Unit.Baseunit, 0, Nothing)

        ' Specific consumption has its own refrigeration-specific unit family.
        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolSpecificConsumption.ComboBox1, Units.SpecificConsumptionRefrigeration.Unit.BaseUnit, 0, Nothing)
    End Sub


#End Region


End Class
End Namespace
