' Abstract base for unit managers, which map equipment fields to measurement units and look up
' each measure type's default unit from the main controller's settings. Construction first calls
' the overridable InitializeUnits and then, when a controller is given, stores it and subscribes
' to its SettingOptionsChanged event, which is passed on to listeners as UnitManagerChanged. The
' controller reference is shared state: GetDefaultUnit returns Nothing without it. The write-only
' MainController property can replace it without subscribing, so AddEventHandlers must follow such
' a change. Dispose unsubscribes, drops listeners and releases the controller.
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.Compression
Imports GalviNor.Integration.Framework.Boiler_Room
Imports GalviNor.Integration.Framework.Refrigeration
Imports GalviNor.Integration.Framework.HeatExchange.PinchII
Imports GalviNor.Integration.Framework.ThermalEquipment
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery
Imports System.Xml.Serialization

Namespace BaseFramework.Controller
    ''' <summary>
    ''' Base class for all UnitManager classes.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable(), XmlInclude(GetType(BoilerUnitManager)), XmlInclude(GetType(RefrigerationUnitManager)), XmlInclude(GetType(CompressionUnitManager)), XmlInclude(GetType(HeatRecoveryUnitManager)), XmlInclude(GetType(PinchIIUnitManager)), XmlInclude(GetType(ThermalEquipmentUnitManager)), CLSCompliant(True)> Public MustInherit Class AUnitManager
        Implements IUnitManager, IDisposable

#Region "Class variables"
        ''' <summary>
        ''' Source of the default-unit settings and of the settings-change event; every use checks
        ''' it for Nothing, and Dispose resets it to Nothing.
        ''' </summary>
        <CLSCompliant(False)>
        Protected mobjMainController As BaseMainController
#End Region

#Region "Class Properties"
        ''' <summary>
        ''' Only assigns the field; the SettingOptionsChanged subscription moves to the new
        ''' controller only when RemoveEventHandlers and AddEventHandlers run around this
        ''' assignment.
        ''' </summary>
        <XmlIgnore(), CLSCompliant(False)> Public WriteOnly Property MainController As BaseMainController
            Set(value As BaseMainController)
                mobjMainController = value
            End Set
        End Property
#End Region

#Region "Class Events"
        ''' <summary>
        ''' Raised each time the controller reports changed setting options, so listeners can
        ''' re-read the units they display.
        ''' </summary>
        Public Event UnitManagerChanged()
#End Region

#Region "Class Delegates"
        Delegate Function GetUnitForDelegate(ByVal EquipmentType As BaseEquipmentType, ByVal Field As Integer) As GalviNor.Units.AUnit
        Delegate Sub SetUnitForDelegate(ByVal EquipmentType As BaseEquipmentType, ByVal Field As Integer, ByVal Value As GalviNor.Units.AUnit)
#End Region

#Region "Class constructors"
        ''' <summary>
        ''' InitializeUnits runs here, from the base constructor, so a derived override runs before
        ''' the derived class's own field initializers and constructor body, and while the
        ''' controller field is still Nothing.
        ''' </summary>
        Protected Sub New()
            'Assign the equipment default unit
            InitializeUnits()
        End Sub

        <CLSCompliant(False)>
        Protected Sub New(ByVal MainController As BaseMainController)
            ' Chaining runs InitializeUnits before the controller is stored, so GetDefaultUnit
            ' calls made from InitializeUnits return Nothing even on this path.
            Me.New()
            mobjMainController = MainController
            'Add the event handlers
            AddEventHandlers()
        End Sub

        Public Sub AddEventHandlers()
            ' Unsubscribing first means repeated calls leave one subscription instead of stacking
            ' handlers that would raise UnitManagerChanged several times per settings change.
            RemoveEventHandlers()
            If mobjMainController IsNot Nothing Then
                AddHandler mobjMainController.SettingOptionsChanged, AddressOf HandleSettingOptionsChanged
            End If
        End Sub

        Public Sub RemoveEventHandlers()
            If mobjMainController IsNot Nothing Then
                RemoveHandler mobjMainController.SettingOptionsChanged, AddressOf HandleSettingOptionsChanged
            End If
        End Sub

#End Region

#Region "Class functions"
        ''' <summary>
        ''' Cases match on the simple Type.Name only. For example, GetType(Pressure) reads the
        ''' symbol of the controller's DefaultUnitPressure and turns it into a Pressure unit via
        ''' SymbolToUnit, with the measure's base unit as the second argument.
        ''' </summary>
        Public Function GetDefaultUnit(ByVal MeasureType As Type) As AMeasure.Unit
            ' Checked before MeasureType is touched, so a missing controller returns Nothing even
            ' when MeasureType is Nothing; with a controller present, a Nothing type fails at
            ' .Name.
            If mobjMainController Is Nothing Then Return Nothing
            Select Case MeasureType.Name
                Case GetType(CoolingLoad).Name
                    Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitCoolingLoad.CurrentUnitSymbol, CoolingLoad.Unit.BaseUnit)
                Case GetType(DeltaTemperature).Name
                    Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitDeltaTemperature.CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit)
                Case GetType(Density).Name
                    Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitDensity.CurrentUnitSymbol, Density.Unit.BaseUnit)
                Case GetType(DryWet).Name
                    Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitDryWet.CurrentUnitSymbol, DryWet.Unit.BaseUnit)
                Case GetType(ElectricPower).Name
                    Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitElectricPower.CurrentUnitSymbol, ElectricPower.Unit.BaseUnit)
                Case GetType(FuelConsumption).Name
                    Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitFuelConsumption.CurrentUnitSymbol, FuelConsumption.Unit.BaseUnit)
                Case GetType(HeatLoad).Name
                    Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHeatLoad.CurrentUnitSymbol, HeatLoad.Unit.BaseUnit)
                Case GetType(HeatLoadPerMass).Name
                    Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHeatLoadPerMass.CurrentUnitSymbol, HeatLoadPerMass.Unit.BaseUnit)
                Case GetType(AirSteam.Units.Humidity).Name
                    Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHumidity.CurrentUnitSymbol, AirSteam.Units.Humidity.Unit.BaseUnit)
                Case GetType(MassCost).Name
                    Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitMassCost.CurrentUnitSymbol, MassCost.Unit.BaseUnit)
                Case GetType(GalviNor.Units.Mass).Name
                    Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitMass.CurrentUnitSymbol, GalviNor.Units.Mass.Unit.BaseUnit)
                Case GetType(MassCostTime).Name
                    Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitMassCostTime.CurrentUnitSymbol, MassCostTime.Unit.BaseUnit)
                Case GetType(MassFlow).Name
                    Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitMassFlow.CurrentUnitSymbol, MassFlow.Unit.BaseUnit)
                Case GetType(MolecularWeight).Name
                    Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitMolecularWeight.CurrentUnitSymbol, MolecularWeight.Unit.BaseUnit)
                Case GetType(Pressure).Name
                    Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitPressure.CurrentUnitSymbol, Pressure.Unit.Baseunit)
                Case GetType(PressureDrop).Name
                    Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitPressureDrop.CurrentUnitSymbol, PressureDrop.Unit.Baseunit)
                Case GetType(SpecificConsumptionCompressedAir).Name
                    Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitSpecificConsumptionCompressedAir.CurrentUnitSymbol, SpecificConsumptionCompressedAir.Unit.BaseUnit)
                Case GetType(SpecificConsumptionRefrigeration).Name
                    Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitSpecificConsumptionRefrigeration.CurrentUnitSymbol, SpecificConsumptionRefrigeration.Unit.BaseUnit)
                Case GetType(SpecificHeat).Name
                    Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitSpecificHeat.CurrentUnitSymbol, SpecificHeat.Unit.BaseUnit)
                Case GetType(SteamProduction).Name
                    Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitSteamProduction.CurrentUnitSymbol, SteamProduction.Unit.BaseUnit)
                Case GetType(Surface).Name
                    Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitSurface.CurrentUnitSymbol, Surface.Unit.Baseunit)
                Case GetType(Temperature).Name
                    Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                Case GetType(VolumeFlowGas).Name
                    Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitVolumeFlowGas.CurrentUnitSymbol, VolumeFlowGas.Unit.BaseUnit)
                Case GetType(VolumeFlowLiquid).Name
                    Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitVolumeFlowLiquid.CurrentUnitSymbol, VolumeFlowLiquid.Unit.BaseUnit)
                ' Unlisted measure types give the same Nothing as a missing controller, so callers
                ' cannot tell the two cases apart.
                Case Else
                    Return Nothing
            End Select
        End Function

#End Region

#Region "Class private functions"
        ''' <summary>
        ''' Overrides that do not call the base version stop UnitManagerChanged from reaching
        ''' listeners.
        ''' </summary>
        Protected Overridable Sub HandleSettingOptionsChanged()
            RaiseEvent UnitManagerChanged()
        End Sub
#End Region

#Region "Class MustOverride functions"
        ''' <summary>
        ''' Field is an integer whose meaning per equipment type is defined only by each subclass.
        ''' </summary>
        Public MustOverride Function GetUnitFor(ByVal EquipmentType As BaseFramework.BaseEquipmentType, ByVal Field As Integer) As AUnit Implements IUnitManager.GetUnitFor
        Public MustOverride Sub SetUnitFor(ByVal EquipmentType As BaseFramework.BaseEquipmentType, ByVal Field As Integer, ByVal Value As AUnit) Implements IUnitManager.SetUnitFor
        ''' <summary>
        ''' Called from the base constructor, so implementations must not rely on state set later in
        ''' derived constructors.
        ''' </summary>
        Public MustOverride Sub InitializeUnits()
#End Region

#Region "IDisposable Implementation "

        ''' <summary>
        ''' Makes the cleanup run once; later Dispose calls change nothing.
        ''' </summary>
        Private disposedValue As Boolean
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                    ' Runs only on explicit disposal, and it must come before the controller is
                    ' cleared, because unsubscribing needs that reference.
                    RemoveEventHandlers()
                End If
                ' Clearing the event's delegate field releases every subscribed listener held by
                ' this object.
                UnitManagerChangedEvent = Nothing
                mobjMainController = Nothing
            End If
            Me.disposedValue = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
            Dispose(True)
            ' Marks the instance as already cleaned up, so finalization is not needed for it.
            GC.SuppressFinalize(Me)
        End Sub
#End Region
    End Class
End Namespace
