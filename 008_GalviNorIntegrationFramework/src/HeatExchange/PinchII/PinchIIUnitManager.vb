' Holds the PinchII module's default units for area, heat load, temperature, temperature
' difference, energy cost, heat transfer coefficient, heat capacity flow rate and surface cost,
' and raises PropertyChanged when one of them changes. Each unit kind has an XmlIgnore'd property
' of the unit type backed by a private field. Six kinds also have a quantity-typed twin that wraps
' a zero value in that unit and sends its setter back through the unit property by symbol. Area
' and surface cost set each other, as do temperature and temperature difference. InitializeUnits
' copies the main controller's defaults into the fields, and Dispose drops subscribers and the
' controller reference.
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Units
Imports GalviNor.Units.THermoFluid
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace HeatExchange.PinchII
    ''' <summary>
    ''' Component describing the standard unit for PinchII.
    ''' Unit manager loads the default unit that were established in the unit manager of the term and saves it to the save the context.
    ''' </summary>
    Public Class PinchIIUnitManager
        Inherits AUnitManager
        Implements INotifyPropertyChanged

#Region "Fields"

        ''' <summary>
        ''' Subscribers are cleared in Dispose through the event's backing delegate,
        ''' PropertyChangedEvent, so the manager no longer keeps references to bound views.
        ''' </summary>
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' These strings are the PropertyName values raised below, and each matches the name of the
        ''' unit-typed property it reports, so name-based binding resolves them.
        ''' </summary>
        Public Const PROPERTY_DEFAULT_AREA_UNIT_PROPERTY As String = "DefaultAreaUnit"
        Public Const PROPERTY_DEFAULT_HEATLOAD_UNIT_PROPERTY As String = "DefaultHeatLoadUnit"
        Public Const PROPERTY_DEFAULT_TEMPERATURE_UNIT_PROPERTY As String = "DefaultTemperatureUnit"
        Public Const PROPERTY_DEFAULT_DELTATEMPERATURE_UNIT_PROPERTY As String = "DefaultDeltaTemperatureUnit"
        Public Const PROPERTY_DEFAULT_ENERGY_COST_PROPERTY As String = "DefaultEnergyCostUnit"
        Public Const PROPERTY_DEFAULT_HTC_UNIT_PROPERTY As String = "DefaultHeatTransferCoefficientUnit"
        Public Const PROPERTY_DEFAULT_MCP_UNIT_PROPERTY As String = "DefaultHeatCapacityFlowrateUnit"
        Public Const PROPERTY_DEFAULT_SURFACE_COST_UNIT_PROPERTY As String = "DefaultSurfaceCostUnit"

#End Region

        Public Sub New()
            ' With no controller, InitializeANetworkFieldsUnit skips its body, so the fields keep
            ' their initializer values.
            MyBase.New(Nothing)
        End Sub

        Public Sub New(ByRef MainController As BaseMainController)
            ' The controller is only forwarded to the base class, which stores it in
            ' mobjMainController; the getters read the controller's defaults through that field.
            MyBase.New(MainController)
        End Sub

#Region "ComponentModel default property"

        ''' <summary>
        ''' Set at the end of Dispose so that later calls skip the cleanup.
        ''' </summary>
        Private disposedValue As Boolean

        ''' <summary>
        ''' Starts at the surface base unit, so the controller fallback in the getter applies only
        ''' after this field is set to Nothing.
        ''' </summary>
        Private _AreaUnit As GalviNor.Units.Surface.Unit = Units.Surface.Unit.Baseunit

        <XmlIgnore()>
        Public Property DefaultAreaUnit() As GalviNor.Units.Surface.Unit
            Get
                Return If(_AreaUnit Is Nothing,
                          UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitSurface.CurrentUnitSymbol, Units.Surface.Unit.Baseunit),
                          _AreaUnit)
            End Get
            Set(value As GalviNor.Units.Surface.Unit)
                ' A Nothing value is ignored, and an equal value returns before the surface cost
                ' unit is touched or any event is raised.
                If value Is Nothing Then Return
                If value.Equals(_AreaUnit) Then Return
                _AreaUnit = value
                ' The surface cost unit is derived from the new area unit, so the two stay paired;
                ' both change events are raised because both fields moved.
                _SurfaceCostUnit = Units.Surface.ToSurfaceCostUnit(_AreaUnit)
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PROPERTY_DEFAULT_AREA_UNIT_PROPERTY))
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PROPERTY_DEFAULT_SURFACE_COST_UNIT_PROPERTY))
            End Set
        End Property

        ''' <summary>
        ''' The getter always returns a zero amount; only its unit matters, as a carrier for the
        ''' default unit.
        ''' </summary>
        Public Property DefaultUnitArea As Units.Surface
            Get
                Return New Units.Surface(0, DefaultAreaUnit)
            End Get
            Set(value As Units.Surface)
                ' Only the symbol of the incoming quantity is used and its magnitude is dropped.
                ' Assigning through DefaultAreaUnit rather than the field means the null and
                ' equality checks, the surface cost update and the events all apply.
                DefaultAreaUnit = UnitUtil.SymbolToUnit(value.CurrentUnitSymbol, Units.Surface.Unit.Baseunit)
            End Set
        End Property

        ''' <summary>
        ''' Starts at the heat load base unit; unlike area, a heat load change is not linked to
        ''' another unit.
        ''' </summary>
        Private _HeatloadUnit As Units.HeatLoad.Unit = Units.HeatLoad.Unit.BaseUnit

        <XmlIgnore()>
        Public Property DefaultHeatLoadUnit As Units.HeatLoad.Unit
            Get
                Return If(_HeatloadUnit Is Nothing,
                          UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHeatLoad.CurrentUnitSymbol, Units.HeatLoad.Unit.BaseUnit),
                          _HeatloadUnit)
            End Get
            Set(value As Units.HeatLoad.Unit)
                If value Is Nothing Then Return
                If value.Equals(_HeatloadUnit) Then Return
                _HeatloadUnit = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PROPERTY_DEFAULT_HEATLOAD_UNIT_PROPERTY))
            End Set
        End Property

        Public Property DefaultUnitHeatLoad As Units.HeatLoad
            Get
                Return New Units.HeatLoad(0, DefaultHeatLoadUnit)
            End Get
            Set(value As Units.HeatLoad)
                ' Same symbol-based route as DefaultUnitArea, so the amount in value is dropped.
                DefaultHeatLoadUnit = UnitUtil.SymbolToUnit(value.CurrentUnitSymbol, Units.HeatLoad.Unit.BaseUnit)
            End Set
        End Property

        Private _TemperatureUnit As Units.Temperature.Unit = Units.Temperature.Unit.BaseUnit

        <XmlIgnore()>
        Public Property DefaultTemperatureUnit As Units.Temperature.Unit
            Get
                Return If(_TemperatureUnit Is Nothing,
                          UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitTemperature.CurrentUnitSymbol, Units.Temperature.Unit.BaseUnit),
                          _TemperatureUnit)
            End Get
            Set(value As Units.Temperature.Unit)
                If value Is Nothing Then Return
                If value.Equals(_TemperatureUnit) Then Return
                _TemperatureUnit = value
                ' The delta unit is looked up by the temperature unit's symbol. Writing the field
                ' directly, not DefaultDeltaTemperatureUnit, keeps the two setters from calling
                ' each other; both events are then raised here by hand.
                _DeltaTemperatureUnit = GalviNor.Units.UnitUtil.SymbolToUnit(value.Symbol, GalviNor.Units.DeltaTemperature.Unit.BaseUnit)
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PROPERTY_DEFAULT_TEMPERATURE_UNIT_PROPERTY))
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PROPERTY_DEFAULT_DELTATEMPERATURE_UNIT_PROPERTY))
            End Set
        End Property

        Public Property DefaultUnitTemperature As Units.Temperature
            Get
                ' A zero temperature in the default unit; callers read only its unit.
                Return New Units.Temperature(0, DefaultTemperatureUnit)
            End Get
            Set(value As Units.Temperature)
                DefaultTemperatureUnit = UnitUtil.SymbolToUnit(value.CurrentUnitSymbol, Units.Temperature.Unit.BaseUnit)
            End Set
        End Property

        Private _DeltaTemperatureUnit As Units.DeltaTemperature.Unit = Units.DeltaTemperature.Unit.BaseUnit

        <XmlIgnore()>
        Public Property DefaultDeltaTemperatureUnit As Units.DeltaTemperature.Unit
            Get
                Return If(_DeltaTemperatureUnit Is Nothing,
                          UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitTemperature.CurrentUnitSymbol, Units.DeltaTemperature.Unit.BaseUnit),
                          _DeltaTemperatureUnit)
            End Get
            Set(value As Units.DeltaTemperature.Unit)
                If value Is Nothing Then Return
                If value.Equals(_DeltaTemperatureUnit) Then Return
                _DeltaTemperatureUnit = value
                ' Mirror of the temperature setter: the temperature unit follows the delta unit's
                ' symbol and both events fire.
                _TemperatureUnit = GalviNor.Units.UnitUtil.SymbolToUnit(value.Symbol, GalviNor.Units.Temperature.Unit.BaseUnit)
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PROPERTY_DEFAULT_TEMPERATURE_UNIT_PROPERTY))
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PROPERTY_DEFAULT_DELTATEMPERATURE_UNIT_PROPERTY))
            End Set
        End Property

        ''' <summary>
        ''' Backs DefaultHeatCapacityFlowrateUnit below; it starts at kilowatt per degree Celsius
        ''' rather than a base unit.
        ''' </summary>
        Private _MCpUnit As Units.HeatCapacityFlowRate.Unit = Units.HeatCapacityFlowRate.Unit.KiloWattPerCelsius

        ''' <summary>
        ''' Starts at dollars per gigajoule. Energy cost units are resolved by
        ''' EnergyCost.SymbolToUnit, which takes only the symbol, not UnitUtil with a base unit
        ''' argument.
        ''' </summary>
        Private _EnergyCost As Units.EnergyCost.EnergyUnit = Units.EnergyCost.EnergyUnit.DollarPerGigaJoule

        <XmlIgnore()>
        Public Property DefaultEnergyCostUnit As Units.EnergyCost.EnergyUnit
            Get
                ' Falls back to the controller's default energy cost only when the field is
                ' Nothing.
                Return If(_EnergyCost Is Nothing,
                       GalviNor.Units.EnergyCost.SymbolToUnit(mobjMainController.DefaultUnitEnergyCost.CurrentUnitSymbol),
                       _EnergyCost)
            End Get
            Set(value As Units.EnergyCost.EnergyUnit)
                If value Is Nothing Then Return
                If value.Equals(_EnergyCost) Then Return
                _EnergyCost = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PROPERTY_DEFAULT_ENERGY_COST_PROPERTY))
            End Set
        End Property

        Public Property DefaultUnitEnergyCost As Units.EnergyCost
            Get
                Return New Units.EnergyCost(0, DefaultEnergyCostUnit)
            End Get
            Set(value As Units.EnergyCost)
                ' Goes through DefaultEnergyCostUnit, so an unchanged unit raises no event.
                DefaultEnergyCostUnit = GalviNor.Units.EnergyCost.SymbolToUnit(value.CurrentUnitSymbol)
            End Set
        End Property

        ''' <summary>
        ''' Starts at the kilowatt per square metre degree Celsius unit; InitializeUnits replaces it
        ''' with the controller's default.
        ''' </summary>
        Private _HeatTransferCoefficientUnit As Units.HeatTransferCoefficient.Unit = Units.HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius

        <XmlIgnore()>
        Public Property DefaultHeatTransferCoefficientUnit As Units.HeatTransferCoefficient.Unit
            Get
                Return If(_HeatTransferCoefficientUnit Is Nothing,
                          UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHeatTransferCoefficient.CurrentUnitSymbol, Units.HeatTransferCoefficient.Unit.BaseUnit), _HeatTransferCoefficientUnit)
            End Get
            Set(value As Units.HeatTransferCoefficient.Unit)
                If value Is Nothing Then Return
                If value.Equals(_HeatTransferCoefficientUnit) Then Return
                _HeatTransferCoefficientUnit = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PROPERTY_DEFAULT_HTC_UNIT_PROPERTY))
            End Set
        End Property

        Public Property DefaultUnitHeatTransferCoefficient As Units.HeatTransferCoefficient
            Get
                Return New Units.HeatTransferCoefficient(0, DefaultHeatTransferCoefficientUnit)
            End Get
            Set(value As Units.HeatTransferCoefficient)
                DefaultHeatTransferCoefficientUnit = UnitUtil.SymbolToUnit(value.CurrentUnitSymbol, Units.HeatTransferCoefficient.Unit.BaseUnit)
            End Set
        End Property

        <XmlIgnore()>
        Public Property DefaultHeatCapacityFlowrateUnit As Units.HeatCapacityFlowRate.Unit
            Get
                ' Reads the controller's heat capacity flow rate default only if _MCpUnit is
                ' Nothing.
                Return If(_MCpUnit Is Nothing,
                      UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHeatCapacityFlowRate.CurrentUnitSymbol,
                      Units.HeatCapacityFlowRate.Unit.BaseUnit), _MCpUnit)
            End Get
            Set(value As Units.HeatCapacityFlowRate.Unit)
                If value Is Nothing Then Return
                If value.Equals(_MCpUnit) Then Return
                _MCpUnit = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PROPERTY_DEFAULT_MCP_UNIT_PROPERTY))
            End Set
        End Property

        Public Property DefaultUnitHeatCapacityFlowrate As Units.HeatCapacityFlowRate
            Get
                Return New Units.HeatCapacityFlowRate(0, DefaultHeatCapacityFlowrateUnit)
            End Get
            Set(value As Units.HeatCapacityFlowRate)
                ' The flow rate amount in value is dropped; the unit is rebuilt from its symbol.
                DefaultHeatCapacityFlowrateUnit = UnitUtil.SymbolToUnit(value.CurrentUnitSymbol, Units.HeatCapacityFlowRate.Unit.BaseUnit)
            End Set
        End Property

        ''' <summary>
        ''' Starts at dollars per square metre independently of _AreaUnit; the two fields are only
        ''' tied once one of the paired setters runs.
        ''' </summary>
        Private _SurfaceCostUnit As Units.SurfaceCost.Unit = Units.SurfaceCost.Unit.DollarPerSquareMetre

        <XmlIgnore()>
        Public Property DefaultSurfaceCostUnit As Units.SurfaceCost.Unit
            Get
                Return If(_SurfaceCostUnit Is Nothing,
                          UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitSurfaceCost.CurrentUnitSymbol,
                          Units.SurfaceCost.Unit.Baseunit),
                          _SurfaceCostUnit)
            End Get
            Set(value As Units.SurfaceCost.Unit)
                If value Is Nothing Then Return
                If value.Equals(_SurfaceCostUnit) Then Return
                _SurfaceCostUnit = value
                ' The area unit is derived back from the surface cost unit, then both events are
                ' raised, in the reverse order of the area setter.
                _AreaUnit = GalviNor.Units.SurfaceCost.ToSurfaceUnit(_SurfaceCostUnit)
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PROPERTY_DEFAULT_SURFACE_COST_UNIT_PROPERTY))
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PROPERTY_DEFAULT_AREA_UNIT_PROPERTY))
            End Set
        End Property

#End Region


        ''' <summary>
        ''' Load sub modules units where they can be defined
        ''' </summary>
        Public Overrides Sub InitializeUnits()
            ' Base-class hook that loads this module's defaults from the main controller.
            InitializeANetworkFieldsUnit()
        End Sub

        ''' <summary>
        ''' Writes the fields directly, so no PropertyChanged is raised and the paired updates in
        ''' the setters do not run. Each field takes its own controller default, so temperature and
        ''' delta temperature come from separate controller settings here.
        ''' </summary>
        Private Sub InitializeANetworkFieldsUnit()
            ' Without a controller, as after the parameterless constructor, the fields keep their
            ' current values.
            If Not mobjMainController Is Nothing Then
                _AreaUnit = UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitSurface.CurrentUnitSymbol, Units.Surface.Unit.Baseunit)
                _HeatloadUnit = UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHeatLoad.CurrentUnitSymbol, Units.HeatLoad.Unit.BaseUnit)
                _TemperatureUnit = UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitTemperature.CurrentUnitSymbol, Units.Temperature.Unit.BaseUnit)
                _DeltaTemperatureUnit = UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitDeltaTemperature.CurrentUnitSymbol, Units.DeltaTemperature.Unit.BaseUnit)
                _MCpUnit = UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHeatCapacityFlowRate.CurrentUnitSymbol, Units.HeatCapacityFlowRate.Unit.BaseUnit)
                _EnergyCost = GalviNor.Units.EnergyCost.SymbolToUnit(mobjMainController.DefaultUnitEnergyCost.CurrentUnitSymbol)
                _HeatTransferCoefficientUnit = GalviNor.Units.UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHeatTransferCoefficient.CurrentUnitSymbol, GalviNor.Units.HeatTransferCoefficient.Unit.BaseUnit)
                _SurfaceCostUnit = GalviNor.Units.UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitSurfaceCost.CurrentUnitSymbol, GalviNor.Units.SurfaceCost.Unit.Baseunit)
            End If
        End Sub

        ''' <summary>
        ''' Set the unit fow a specific equipement type and field
        ''' </summary>
        ''' <param name="EquipmentType">Type of equipement</param>
        ''' <param name="Field">Field</param>
        ''' <param name="Value">the unit</param>
        ''' <exception cref="InvalidOperationException"></exception>
        <Obsolete>
        Public Overrides Sub SetUnitFor(EquipmentType As Integration.Framework.BaseFramework.BaseEquipmentType, Field As Integer, Value As Units.AUnit)
            ' Per-equipment units are not supported by this manager; any call fails at once with
            ' InvalidOperationException.
            Throw New InvalidOperationException("PinchIIUnitManager.SetUnitFor called")
        End Sub

        ''' <summary>
        ''' Obtain a unit for a specific field of an equiment type
        ''' </summary>
        ''' <param name="EquipmentType">Equipement type</param>
        ''' <param name="Field">Field</param>
        ''' <returns>The unit that is link to the field</returns>
        ''' <exception cref="InvalidOperationException"></exception>
        <Obsolete>
        Public Overrides Function GetUnitFor(EquipmentType As Integration.Framework.BaseFramework.BaseEquipmentType, Field As Integer) As Units.AUnit
            ' Always throws, like SetUnitFor; callers must use the default unit properties
            ' instead.
            Throw New InvalidOperationException("PinchIIUnitManager.GetUnitFor called")
        End Function

        ''' <summary>
        ''' Dispose the pinchii unit manager
        ''' </summary>
        Protected Overrides Sub Dispose(disposing As Boolean)
            ' The guard makes a second Dispose call a no-op apart from resetting the flag.
            If Not disposedValue Then
                ' Base cleanup runs first, whether disposing is True or False.
                MyBase.Dispose(disposing)
                If disposing Then
                    ' Handler removal runs only on an explicit Dispose, where other managed
                    ' objects are still valid.
                    RemoveEventHandlers()
                End If
                ' Clearing the event's backing delegate releases every PropertyChanged subscriber
                ' in one step.
                Me.PropertyChangedEvent = Nothing
                ' After this, any getter whose field is Nothing can no longer fall back to the
                ' controller defaults.
                Me.mobjMainController = Nothing
            End If
            disposedValue = True
        End Sub

    End Class
End Namespace
