' Keeps the display unit chosen for each input and result field of the furnace economizer, the
' direct furnace and the thermal equipment results, and hands those units out or replaces them by
' equipment type and integer field code. Each unit is held as a zero-amount measure in a sorted
' list keyed by the field's enum. Reading turns that measure's CurrentUnitSymbol back into a unit
' object, and writing wraps the given unit in a new zero-amount measure of the matching quantity
' type. The lists are filled from the inherited controller's default units, either all at once
' through InitializeUnits or lazily on the first get or set for one equipment type. Without a
' controller the initializers build nothing, so lookups on lists that were never assigned return
' Nothing.
#Region "Imports"

Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Util.Collections
Imports GalviNor.Units

#End Region

Namespace ThermalEquipment

    ''' <summary>
    ''' Thermal Equipment Unit Manager
    ''' </summary>
    <Serializable()> _
    Public Class ThermalEquipmentUnitManager : Inherits AUnitManager

#Region "Attributes"

        'Economizer
        Private marrFurnaceEconomizerUnit As SerializableSortedList(Of Economizer.enumEconomizer, AMeasure)

        'Direct Furnace
        Private marrDirectFurnaceFieldsUnit As SerializableSortedList(Of Direct_Furnace.enumDirectFurnace, AMeasure)
        ''' <summary>
        ''' Typed as AirSteam.Units.Humidity instead of AMeasure, so it cannot share the fields
        ''' list. InitializeDirectFurnaceUnits fills only the FuelHumidity and
        ''' AirInjectionAbsoluteHumidity keys, and SetDirectFurnaceUnit routes a unit here only when
        ''' that unit is a Humidity unit.
        ''' </summary>
        Private marrDirectFurnaceHumidityUnit As SerializableSortedList(Of Direct_Furnace.enumDirectFurnace, AirSteam.Units.Humidity)

        'Thermal Equipment Results
        Private marrThermalEquipmentResultsUnit As SerializableSortedList(Of Direct_Furnace.enumThermalEquipmentResults, AMeasure)

#End Region

#Region "Properties"

        ''' <summary>
        ''' Gets or sets the Direct Furnace fields unit
        ''' </summary>
        Public Property DirectFurnaceFieldsUnit() As SerializableSortedList(Of Direct_Furnace.enumDirectFurnace, AMeasure)
            Get
                ' Returns the list as stored. It is Nothing until InitializeDirectFurnaceUnits,
                ' this setter or the copy constructor assigns it.
                Return marrDirectFurnaceFieldsUnit
            End Get
            Set(ByVal Value As SerializableSortedList(Of Direct_Furnace.enumDirectFurnace, AMeasure))
                ' A list supplied here takes the place of the controller defaults. Any key it
                ' lacks makes GetDirectFurnaceUnit return Nothing for that field. A Nothing list
                ' is rebuilt from the defaults on the next get or set for the direct furnace.
                marrDirectFurnaceFieldsUnit = Value
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the Direct Furnace Humidity unit
        ''' </summary>
        Public Property DirectFurnaceHumidityUnit() As SerializableSortedList(Of Direct_Furnace.enumDirectFurnace, AirSteam.Units.Humidity)
            Get
                ' Supplies the units read for FuelHumidity and AirInjectionAbsoluteHumidity only.
                Return marrDirectFurnaceHumidityUnit
            End Get
            Set(ByVal Value As SerializableSortedList(Of Direct_Furnace.enumDirectFurnace, AirSteam.Units.Humidity))
                ' The lazy rebuild in GetDirectFurnaceUnit and SetDirectFurnaceUnit tests only the
                ' fields list, not this one. Replacing this list therefore does not cause the
                ' fields list to be rebuilt.
                marrDirectFurnaceHumidityUnit = Value
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the Thermal Equipment Results unit
        ''' </summary>
        Public Property ThermalEquipmentResultsUnit() As SerializableSortedList(Of Direct_Furnace.enumThermalEquipmentResults, AMeasure)
            Get
                ' Returns the list of result units as stored, or Nothing when it has not been
                ' built or assigned yet.
                Return marrThermalEquipmentResultsUnit
            End Get
            Set(ByVal Value As SerializableSortedList(Of Direct_Furnace.enumThermalEquipmentResults, AMeasure))
                ' A Nothing value set here is rebuilt from the controller defaults on the next
                ' GetThermalEquipmentUnit or SetThermalEquipmentResultsUnits call.
                marrThermalEquipmentResultsUnit = Value
            End Set
        End Property

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Initializes a new instance of the ThermalEquipmentUnitManager class
        ''' </summary>
        Public Sub New()

            ' Passes Nothing as the controller to AUnitManager and builds no lists here. Any later
            ' initialization depends on the inherited mobjMainController being set, because every
            ' initializer exits without it.
            MyBase.New(Nothing)

        End Sub

        ''' <summary>
        ''' Initializes a new instance of the ThermalEquipmentUnitManager class
        ''' </summary>
        ''' <param name="MainController">[BaseMainController]</param>
        Public Sub New(ByVal MainController As BaseMainController)

            ' No lists are built here either. They are filled from this controller's defaults when
            ' InitializeUnits runs, or lazily on the first get or set for each equipment type.
            MyBase.New(MainController)

        End Sub

        ''' <summary>
        ''' Initializes a new instance of the ThermalEquipmentUnitManager class
        ''' </summary>
        ''' <param name="Value">[ThermalEquipmentUnitManager]</param>
        ''' <param name="MainController">[BaseMainController]</param>
        Public Sub New(ByVal Value As ThermalEquipmentUnitManager, ByVal MainController As BaseMainController)


            ' The base is set up with the new controller first. After that, Value's four list
            ' fields are taken over as they are instead of being built again. InitializeUnits is
            ' not run, so the units Value held, including any set through SetUnitFor, stay in
            ' force. Value must not be Nothing, because its fields are read directly.
            MyBase.New(MainController)

            marrFurnaceEconomizerUnit = Value.marrFurnaceEconomizerUnit

            marrDirectFurnaceFieldsUnit = Value.marrDirectFurnaceFieldsUnit
            marrDirectFurnaceHumidityUnit = Value.marrDirectFurnaceHumidityUnit

            marrThermalEquipmentResultsUnit = Value.marrThermalEquipmentResultsUnit

        End Sub

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Gets the unit of the specified data in the manager
        ''' </summary>
        ''' <param name="EquipmentType">[in] Type data is needed</param>
        ''' <param name="Field">[in] Specified field of the type of data is needed</param>
        Public Overrides Function GetUnitFor(ByVal EquipmentType As BaseEquipmentType, ByVal Field As Integer) As AUnit

            ' Field arrives as an Integer and is handed to helpers that take the equipment's own
            ' enum. Its number must therefore be a member of Economizer.enumEconomizer for
            ' FURNACEECONOMIZER, of Direct_Furnace.enumDirectFurnace for DIRECTFURNANCE, and of
            ' Direct_Furnace.enumThermalEquipmentResults for THERMAL_EQUIPMENT.
            Select Case EquipmentType

                Case BaseEquipmentType.FURNACEECONOMIZER
                    Return GetFurnaceEconomizerUnit(Field)

                Case BaseEquipmentType.DIRECTFURNANCE
                    Return GetDirectFurnaceUnit(Field)

                Case BaseEquipmentType.THERMAL_EQUIPMENT
                    Return GetThermalEquipmentUnit(Field)

            End Select

            ' Equipment types other than the three handled above fall through to here and get no
            ' unit.
            Return Nothing

        End Function

        ''' <summary>
        ''' Initializes units
        ''' </summary>
        Public Overrides Sub InitializeUnits()

            ' Each initializer replaces its whole list with a fresh one, so calling this discards
            ' every unit set earlier through SetUnitFor or the list properties. The three calls
            ' touch separate lists, so their order does not matter. Each one exits without change
            ' when there is no controller.
            InitializeFurnaceEconomizerUnits()

            InitializeDirectFurnaceUnits()

            InitializeThermalEquipmentResultsUnits()

        End Sub

        ''' <summary>
        ''' Sets the units for the specified data type and field
        ''' </summary>
        ''' <param name="EquipmentType">[in] Type data is needed</param>
        ''' <param name="Field">[in] Specified field of the type of data is needed</param>
        ''' <param name="Value">[in] Unit to be set</param>
        Public Overrides Sub SetUnitFor(ByVal EquipmentType As BaseEquipmentType, ByVal Field As Integer, ByVal Value As AUnit)

            ' Nothing is returned, so an unhandled equipment type, or a field that no case in the
            ' chosen helper lists, is ignored without any error.
            Select Case EquipmentType

                Case BaseEquipmentType.FURNACEECONOMIZER
                    SetFurnaceEconomizerUnit(Field, Value)

                Case BaseEquipmentType.DIRECTFURNANCE
                    SetDirectFurnaceUnit(Field, Value)

                Case BaseEquipmentType.THERMAL_EQUIPMENT
                    SetThermalEquipmentResultsUnits(Field, Value)

            End Select
        End Sub

#End Region

#Region "Private Methods"

        ''' <summary>
        ''' Initializes the Furnace Economizer units
        ''' </summary>
        Private Sub InitializeFurnaceEconomizerUnits()

            ' Without a controller there are no default units to copy. In that case the list is
            ' left as it was, which is Nothing on a fresh manager.
            If mobjMainController Is Nothing Then Exit Sub

            ' A new list replaces the old one. Each of the twelve economizer keys is then added
            ' once, with the controller's default unit for its quantity: temperature, mass flow or
            ' heat load.
            marrFurnaceEconomizerUnit = New SerializableSortedList(Of Economizer.enumEconomizer, AMeasure)
            ' These keys must match the Select cases in GetFurnaceEconomizerUnit and
            ' SetFurnaceEconomizerUnit, which pick the quantity type from the key. A key added
            ' here with no case there is never read or written through GetUnitFor or SetUnitFor.
            marrFurnaceEconomizerUnit.Add(Economizer.enumEconomizer.FluegasInletTemperature, mobjMainController.DefaultUnitTemperature)
            marrFurnaceEconomizerUnit.Add(Economizer.enumEconomizer.FluegasFlowrate, mobjMainController.DefaultUnitMassFlow)
            marrFurnaceEconomizerUnit.Add(Economizer.enumEconomizer.FluegasWaterDewpoint, mobjMainController.DefaultUnitTemperature)
            marrFurnaceEconomizerUnit.Add(Economizer.enumEconomizer.EnergyAvailableAboveDewpoint, mobjMainController.DefaultUnitHeatLoad)
            marrFurnaceEconomizerUnit.Add(Economizer.enumEconomizer.EnergyAvailableBelowDewpoint, mobjMainController.DefaultUnitHeatLoad)
            marrFurnaceEconomizerUnit.Add(Economizer.enumEconomizer.ProcessStreamInitialTemperature, mobjMainController.DefaultUnitTemperature)
            marrFurnaceEconomizerUnit.Add(Economizer.enumEconomizer.ProcessStreamFinalTemperature, mobjMainController.DefaultUnitTemperature)
            marrFurnaceEconomizerUnit.Add(Economizer.enumEconomizer.ProcessStreamFlowrate, mobjMainController.DefaultUnitMassFlow)
            marrFurnaceEconomizerUnit.Add(Economizer.enumEconomizer.HeatRecoveredAboveDewpoint, mobjMainController.DefaultUnitHeatLoad)
            marrFurnaceEconomizerUnit.Add(Economizer.enumEconomizer.HeatRecoveredBelowDewpoint, mobjMainController.DefaultUnitHeatLoad)
            marrFurnaceEconomizerUnit.Add(Economizer.enumEconomizer.FluegasOutletTemperature, mobjMainController.DefaultUnitTemperature)
            marrFurnaceEconomizerUnit.Add(Economizer.enumEconomizer.RemainingEnergyAvailable, mobjMainController.DefaultUnitHeatLoad)

        End Sub

        ''' <summary>
        ''' Initializes the Direct Furnace units
        ''' </summary>
        Private Sub InitializeDirectFurnaceUnits()

            ' Neither direct furnace list is built without a controller, even though the two
            ' humidity entries use no controller default.
            If mobjMainController Is Nothing Then Exit Sub

            ' Both lists are recreated together here, which discards any units set earlier for
            ' direct furnace fields, including the humidity ones.
            marrDirectFurnaceFieldsUnit = New SerializableSortedList(Of Direct_Furnace.enumDirectFurnace, AMeasure)

            ' Both humidity entries start in the GramPerGramDry unit, and each carries a 25 °C
            ' Temperature as the Humidity constructor's third argument. Only the unit is read back
            ' by GetDirectFurnaceUnit.
            marrDirectFurnaceHumidityUnit = New SerializableSortedList(Of Direct_Furnace.enumDirectFurnace, AirSteam.Units.Humidity)

            'Burner
            marrDirectFurnaceHumidityUnit.Add(Direct_Furnace.enumDirectFurnace.FuelHumidity, New AirSteam.Units.Humidity(0, AirSteam.Units.Humidity.Unit.GramPerGramDry, New Temperature(25, Temperature.Unit.Celsius)))
            marrDirectFurnaceHumidityUnit.Add(Direct_Furnace.enumDirectFurnace.AirInjectionAbsoluteHumidity, New AirSteam.Units.Humidity(0, AirSteam.Units.Humidity.Unit.GramPerGramDry, New Temperature(25, Temperature.Unit.Celsius)))

            'Details
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.Description, Nothing)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.FurnaceTemperature, mobjMainController.DefaultUnitTemperature)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.FurnacePressure, mobjMainController.DefaultUnitPressure)
            ' Unitless fields hold Nothing so that their key still exists. These are Description
            ' and OperatingHours here, and further on AirInjectionPreheating, O2InjectionPurity,
            ' ElectricRatedPowerPercentage and SteamProductionEfficiency. GetDirectFurnaceUnit has
            ' no case for any of them and returns Nothing through its Case Else.
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.OperatingHours, Nothing)
            'Burner
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.FuelOxidizerPressure, mobjMainController.DefaultUnitPressure)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.FuelOxidizerTemperature, mobjMainController.DefaultUnitTemperature)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.FuelTemperature, mobjMainController.DefaultUnitTemperature)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.FuelPressure, mobjMainController.DefaultUnitPressure)
            ' Rated burner power starts in MMBTUPerHour whatever the controller's default
            ' heat-load unit is. The zero amount is a placeholder, because this class reads only
            ' the unit from each stored measure.
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.FuelBurnerRatedPower, New HeatLoad(0, HeatLoad.Unit.MMBTUPerHour))
            ' The O2 percentage uses the controller's dry/wet basis unit. It is read and written
            ' in the DryWet family together with the humidity-in, humidity-out and
            ' additional-material humidity fields.
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.FuelO2Percentage, mobjMainController.DefaultUnitDryWet)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.AirInjectionTemperature, mobjMainController.DefaultUnitTemperature)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.AirInjectionPreheating, Nothing)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.AirInjectionPressure, mobjMainController.DefaultUnitPressure)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.AirInjectionFlowrate, mobjMainController.DefaultUnitMassFlow)

            'O2 Injection
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.O2InjectionPurity, Nothing)
            ' The O2 injection temperature is fixed to Celsius, unlike the other temperatures,
            ' which follow the controller default. SetDirectFurnaceUnit can still change it like
            ' any other temperature key.
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.O2InjectionTemperature, New Temperature(0, Temperature.Unit.Celsius))
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.O2InjectionFlowrate, mobjMainController.DefaultUnitMassFlow)

            'Electrical Heating
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.ElectricRatedPower, mobjMainController.DefaultUnitHeatLoad)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.ElectricRatedPowerPercentage, Nothing)

            'Steam Injection
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.SteamFlowrate, New MassFlow(0, MassFlow.Unit.KiloPerHour))
            ' Steam flow rate, set just above, is fixed to KiloPerHour, while steam pressure and
            ' superheat follow the controller. Superheat is a temperature difference, so it takes
            ' the delta-temperature default, and both the get and set paths handle it as a
            ' DeltaTemperature.
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.SteamPressure, mobjMainController.DefaultUnitPressure)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.SteamSuperheat, mobjMainController.DefaultUnitDeltaTemperature)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.SteamProductionEfficiency, Nothing)

            'Other
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.OtherEnergySource, mobjMainController.DefaultUnitHeatLoad)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.FusingLatentHeat, mobjMainController.DefaultUnitLatentHeat)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.FusingTemperature, mobjMainController.DefaultUnitTemperature)
            ' Load flow rates in and out, and the by-product flow rate on the form, start in
            ' MetricTonPerHour instead of the controller's mass-flow default.
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.LoadFlowrateIn, New MassFlow(0, MassFlow.Unit.MetricTonPerHour))
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.LoadFlowrateOut, New MassFlow(0, MassFlow.Unit.MetricTonPerHour))
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.TemperatureIn, mobjMainController.DefaultUnitTemperature)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.TemperatureOut, mobjMainController.DefaultUnitTemperature)
            ' Humidity in and out start on the Wet basis of DryWet, while
            ' AdditionalMaterialHumidity below follows the controller's DryWet default.
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.HumidityIn, New DryWet(0, DryWet.Unit.Wet))
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.HumidityOut, New DryWet(0, DryWet.Unit.Wet))
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.CpIn, mobjMainController.DefaultUnitSpecificHeat)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.CpOut, mobjMainController.DefaultUnitSpecificHeat)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.MaterialEnergyReleased, mobjMainController.DefaultUnitLatentHeat)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.AdditionalMaterialFusingLatentHeat, mobjMainController.DefaultUnitLatentHeat)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.AdditionalMaterialFusingTemperature, mobjMainController.DefaultUnitTemperature)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.AdditionalMaterialFlowrate, mobjMainController.DefaultUnitMassFlow)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.AdditionalMaterialTemperature, mobjMainController.DefaultUnitTemperature)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.AdditionalMaterialCp, mobjMainController.DefaultUnitSpecificHeat)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.AdditionalMaterialEnergyReactingMaterial, mobjMainController.DefaultUnitLatentHeat)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.AdditionalMaterialHumidity, mobjMainController.DefaultUnitDryWet)

            'By product
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.ByProductFlowrate_Form, New MassFlow(0, MassFlow.Unit.MetricTonPerHour))
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.ByProductTemperature_Form, mobjMainController.DefaultUnitTemperature)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.ByProductSpecificHeatSolid, mobjMainController.DefaultUnitSpecificHeat)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.ByProductFusingLatentHeat, mobjMainController.DefaultUnitLatentHeat)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.ByProductMeltingPoint, mobjMainController.DefaultUnitTemperature)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.ByProductSpecificHeatOutlet, mobjMainController.DefaultUnitSpecificHeat)

            'Cooling Circuits
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.CoolingCircuitTemperatureIn, mobjMainController.DefaultUnitTemperature)
            ' The cooling circuit flow is a liquid volume flow, not a mass flow. When it is set,
            ' SetDirectFurnaceUnit builds the measure with a water density.
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.CoolingCircuitFlowrate, mobjMainController.DefaultUnitVolumeFlowLiquid)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.CoolingCircuitTemperatureOut, mobjMainController.DefaultUnitTemperature)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.LossesCoolingCircuits, mobjMainController.DefaultUnitHeatLoad)

            'Walls
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.WallsCoveringSurface, mobjMainController.DefaultUnitSurface)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.WallsAverageTemperatureSurface, mobjMainController.DefaultUnitTemperature)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.WallsAmbientTemperature, mobjMainController.DefaultUnitTemperature)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.TotalRadiationLosses, mobjMainController.DefaultUnitHeatLoad)

            'Opening
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.OpeningAmbientTemperature, mobjMainController.DefaultUnitTemperature)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.OpeningTemperatureInside, mobjMainController.DefaultUnitTemperature)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.OpeningSurface, mobjMainController.DefaultUnitSurface)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.TotalLossesOpenings, mobjMainController.DefaultUnitHeatLoad)

            'Results
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.OverallEnergyConsumption, mobjMainController.DefaultUnitHeatLoad)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.FossilFuelEnergyConsumption, mobjMainController.DefaultUnitHeatLoad)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.ElectricityEnergyConsumption, mobjMainController.DefaultUnitHeatLoad)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.SteamEnergyConsumption, mobjMainController.DefaultUnitHeatLoad)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.OtherFuelEnergyConsumption, mobjMainController.DefaultUnitHeatLoad)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.OverallAnnualEnergyConsumption, mobjMainController.DefaultUnitHeatLoad)
            ' The four annual consumption results use the controller's fuel consumption unit,
            ' while OverallAnnualEnergyConsumption above stays in heat load.
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.AnnualFossilFuelConsumption, mobjMainController.DefaultUnitFuelConsumption)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.AnnualElectricityConsumption, mobjMainController.DefaultUnitFuelConsumption)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.AnnualSteamConsumption, mobjMainController.DefaultUnitFuelConsumption)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.AnnualOtherFuelConsumption, mobjMainController.DefaultUnitFuelConsumption)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.EnergyAvailableInFluegas, mobjMainController.DefaultUnitHeatLoad)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.FluegasFlowrate, mobjMainController.DefaultUnitMassFlow)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.FluegasPressure_Report, mobjMainController.DefaultUnitPressure)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.FluegasTemperature_Report, mobjMainController.DefaultUnitTemperature)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.FluegasDewpoint, mobjMainController.DefaultUnitTemperature)

            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.EnergyAvailableInProduct, mobjMainController.DefaultUnitHeatLoad)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.ProductFlowrate, mobjMainController.DefaultUnitMassFlow)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.ProductTemperature, mobjMainController.DefaultUnitTemperature)

            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.EnergyAvailableInByProduct, mobjMainController.DefaultUnitHeatLoad)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.ByProductFlowrate_Report, mobjMainController.DefaultUnitMassFlow)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.ByProductTemperature_Report, mobjMainController.DefaultUnitTemperature)

            ' Operating cost per ton of product uses the controller's mass-cost unit and is
            ' handled in the MassCost family by both the get and set paths.
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.OperatingCostPerTonOfProduct, mobjMainController.DefaultUnitMassCost)

            ' Co2Emissions is grouped with the flow rates and handled as MassFlow.
            ' CO2EmissionPertonOfProduct, on the next line, is grouped with the cost per ton and
            ' handled as MassCost.
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.Co2Emissions, mobjMainController.DefaultUnitMassFlow)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.CO2EmissionPertonOfProduct, mobjMainController.DefaultUnitMassCost)
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.OpeningLosses, mobjMainController.DefaultUnitHeatLoad)

            ' The _Form and _Report variants of flue-gas temperature and pressure are separate
            ' keys with separate units, so setting one leaves the other as it was.
            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.FluegasTemperature_Form, mobjMainController.DefaultUnitTemperature)

            marrDirectFurnaceFieldsUnit.Add(Direct_Furnace.enumDirectFurnace.FluegasPressure_Form, mobjMainController.DefaultUnitPressure)

        End Sub

        ''' <summary>
        ''' Initializes the Thermal Equipment Results units
        ''' </summary>
        Private Sub InitializeThermalEquipmentResultsUnits()

            ' Same guard as the other initializers: without a controller the results list is not
            ' built and stays as it was.
            If mobjMainController Is Nothing Then Exit Sub

            marrThermalEquipmentResultsUnit = New SerializableSortedList(Of Direct_Furnace.enumThermalEquipmentResults, AMeasure)

            ' The fourteen result keys added here come mostly from the controller's heat-load
            ' default. CO2Emissions and Production are fixed to MetricTonPerHour, and
            ' SpecificEnergyConsumption uses the heat-load-per-mass default.
            marrThermalEquipmentResultsUnit.Add(Direct_Furnace.enumThermalEquipmentResults.CO2Emissions, New MassFlow(0, MassFlow.Unit.MetricTonPerHour))
            marrThermalEquipmentResultsUnit.Add(Direct_Furnace.enumThermalEquipmentResults.EnergyAvailableByProduct, mobjMainController.DefaultUnitHeatLoad)
            marrThermalEquipmentResultsUnit.Add(Direct_Furnace.enumThermalEquipmentResults.EnergyAvailableCoolingCircuit, mobjMainController.DefaultUnitHeatLoad)
            marrThermalEquipmentResultsUnit.Add(Direct_Furnace.enumThermalEquipmentResults.EnergyAvailableFlueGases, mobjMainController.DefaultUnitHeatLoad)
            marrThermalEquipmentResultsUnit.Add(Direct_Furnace.enumThermalEquipmentResults.EnergyAvailableProduct, mobjMainController.DefaultUnitHeatLoad)
            marrThermalEquipmentResultsUnit.Add(Direct_Furnace.enumThermalEquipmentResults.EnergyAvailableTotal, mobjMainController.DefaultUnitHeatLoad)
            marrThermalEquipmentResultsUnit.Add(Direct_Furnace.enumThermalEquipmentResults.EnergyConsumption, mobjMainController.DefaultUnitHeatLoad)
            marrThermalEquipmentResultsUnit.Add(Direct_Furnace.enumThermalEquipmentResults.EnergyConsumptionPerSource, mobjMainController.DefaultUnitHeatLoad)
            marrThermalEquipmentResultsUnit.Add(Direct_Furnace.enumThermalEquipmentResults.EnergyRequiredForProcessing, mobjMainController.DefaultUnitHeatLoad)
            marrThermalEquipmentResultsUnit.Add(Direct_Furnace.enumThermalEquipmentResults.HeatRecovered, mobjMainController.DefaultUnitHeatLoad)
            marrThermalEquipmentResultsUnit.Add(Direct_Furnace.enumThermalEquipmentResults.OpeningsLosses, mobjMainController.DefaultUnitHeatLoad)
            marrThermalEquipmentResultsUnit.Add(Direct_Furnace.enumThermalEquipmentResults.Production, New MassFlow(0, MassFlow.Unit.MetricTonPerHour))
            marrThermalEquipmentResultsUnit.Add(Direct_Furnace.enumThermalEquipmentResults.WallsLosses, mobjMainController.DefaultUnitHeatLoad)
            marrThermalEquipmentResultsUnit.Add(Direct_Furnace.enumThermalEquipmentResults.SpecificEnergyConsumption, mobjMainController.DefaultUnitHeatLoadPerMass)

        End Sub

        ''' <summary>
        ''' Gets the unit of Direct dryer equipment
        ''' </summary>
        ''' <param name="Field">[in] </param>
        Private Function GetDirectDryerUnit(ByVal Field As Direct_Dryer.enumDirectDryer) As AUnit


            Select Case Field

            End Select

            Return Nothing

        End Function

        ''' <summary>
        ''' Gets the unit of the Furnace Economizer
        ''' </summary>
        ''' <param name="Field">[in] Specified field of the type of data is needed</param>
        Private Function GetFurnaceEconomizerUnit(ByVal Field As Economizer.enumEconomizer) As AMeasure.Unit

            ' The list is built on first use from the controller's default units. Without a
            ' controller it stays Nothing, and no unit is given.
            If marrFurnaceEconomizerUnit Is Nothing Then InitializeFurnaceEconomizerUnits()
            If marrFurnaceEconomizerUnit Is Nothing Then Return Nothing

            ' The economizer key decides which quantity's base unit goes with the stored symbol.
            ' Five keys are temperatures, two are flow rates and five are heat loads, which covers
            ' all twelve initialized keys.
            Select Case Field

                Case Economizer.enumEconomizer.FluegasInletTemperature, _
                     Economizer.enumEconomizer.FluegasWaterDewpoint, _
                     Economizer.enumEconomizer.FluegasOutletTemperature, _
                     Economizer.enumEconomizer.ProcessStreamInitialTemperature, _
                     Economizer.enumEconomizer.ProcessStreamFinalTemperature

                    ' Example: right after the list is built, FluegasInletTemperature holds the
                    ' controller's default temperature measure. UnitUtil.SymbolToUnit is given
                    ' that measure's CurrentUnitSymbol together with Temperature.Unit.BaseUnit and
                    ' returns the matching unit. A key that is present but holds Nothing skips
                    ' this Return.
                    If marrFurnaceEconomizerUnit.ContainsKey(Field) AndAlso marrFurnaceEconomizerUnit(Field) IsNot Nothing Then Return UnitUtil.SymbolToUnit(marrFurnaceEconomizerUnit(Field).CurrentUnitSymbol, Temperature.Unit.BaseUnit)

                Case Economizer.enumEconomizer.FluegasFlowrate, Economizer.enumEconomizer.ProcessStreamFlowrate

                    If marrFurnaceEconomizerUnit.ContainsKey(Field) AndAlso marrFurnaceEconomizerUnit(Field) IsNot Nothing Then Return UnitUtil.SymbolToUnit(marrFurnaceEconomizerUnit(Field).CurrentUnitSymbol, MassFlow.Unit.BaseUnit)

                Case Economizer.enumEconomizer.EnergyAvailableAboveDewpoint, _
                     Economizer.enumEconomizer.EnergyAvailableBelowDewpoint, _
                     Economizer.enumEconomizer.HeatRecoveredAboveDewpoint, _
                     Economizer.enumEconomizer.HeatRecoveredBelowDewpoint, _
                     Economizer.enumEconomizer.RemainingEnergyAvailable

                    If marrFurnaceEconomizerUnit.ContainsKey(Field) AndAlso marrFurnaceEconomizerUnit(Field) IsNot Nothing Then Return UnitUtil.SymbolToUnit(marrFurnaceEconomizerUnit(Field).CurrentUnitSymbol, HeatLoad.Unit.BaseUnit)

            End Select

            ' Reached when the key is missing, its value is Nothing, or Field is none of the
            ' listed keys. There is no Case Else, so all three end here.
            Return Nothing

        End Function

        ''' <summary>
        ''' Gets the units of the Direct Furnace
        ''' </summary>
        ''' <param name="Field">[in] Specified field of the type of data is needed</param>
        Private Function GetDirectFurnaceUnit(ByVal Field As Direct_Furnace.enumDirectFurnace) As AMeasure.Unit

            ' Only the fields list is tested. When it is Nothing, InitializeDirectFurnaceUnits
            ' rebuilds both it and the humidity list. Without a controller it stays Nothing, and
            ' no unit is given.
            If marrDirectFurnaceFieldsUnit Is Nothing Then InitializeDirectFurnaceUnits()
            If marrDirectFurnaceFieldsUnit Is Nothing Then Return Nothing

            ' The cases here and in SetDirectFurnaceUnit list the same keys for each quantity
            ' family. A key moved between families must be moved in both places, or a unit stored
            ' as one quantity type would be read back with another family's base unit.
            Select Case Field

                Case Direct_Furnace.enumDirectFurnace.FurnaceTemperature, _
                     Direct_Furnace.enumDirectFurnace.FuelOxidizerTemperature, _
                     Direct_Furnace.enumDirectFurnace.FuelTemperature, _
                     Direct_Furnace.enumDirectFurnace.AirInjectionTemperature, _
                     Direct_Furnace.enumDirectFurnace.O2InjectionTemperature, _
                     Direct_Furnace.enumDirectFurnace.FusingTemperature, _
                     Direct_Furnace.enumDirectFurnace.TemperatureIn, Direct_Furnace.enumDirectFurnace.TemperatureOut, _
                     Direct_Furnace.enumDirectFurnace.AdditionalMaterialFusingTemperature, _
                     Direct_Furnace.enumDirectFurnace.AdditionalMaterialTemperature, _
                     Direct_Furnace.enumDirectFurnace.ByProductTemperature_Form, _
                     Direct_Furnace.enumDirectFurnace.ByProductMeltingPoint, _
                     Direct_Furnace.enumDirectFurnace.CoolingCircuitTemperatureIn, _
                     Direct_Furnace.enumDirectFurnace.CoolingCircuitTemperatureOut, _
                     Direct_Furnace.enumDirectFurnace.WallsAverageTemperatureSurface, _
                     Direct_Furnace.enumDirectFurnace.WallsAmbientTemperature, _
                     Direct_Furnace.enumDirectFurnace.OpeningTemperatureInside, _
                     Direct_Furnace.enumDirectFurnace.OpeningAmbientTemperature, _
                     Direct_Furnace.enumDirectFurnace.FluegasTemperature_Form, _
                     Direct_Furnace.enumDirectFurnace.FluegasTemperature_Report, _
                     Direct_Furnace.enumDirectFurnace.FluegasDewpoint, _
                     Direct_Furnace.enumDirectFurnace.ProductTemperature, _
                     Direct_Furnace.enumDirectFurnace.ByProductTemperature_Report

                    ' Every temperature field, on the form or in the report, is read with
                    ' Temperature.Unit.BaseUnit. This includes the fields whose default is a fixed
                    ' unit, such as O2InjectionTemperature in Celsius.
                    If marrDirectFurnaceFieldsUnit.ContainsKey(Field) AndAlso marrDirectFurnaceFieldsUnit(Field) IsNot Nothing Then Return UnitUtil.SymbolToUnit(marrDirectFurnaceFieldsUnit(Field).CurrentUnitSymbol, Temperature.Unit.BaseUnit)

                Case Direct_Furnace.enumDirectFurnace.SteamSuperheat

                    ' Superheat is the only key read as a DeltaTemperature, matching the
                    ' delta-temperature default it was given at initialization.
                    If marrDirectFurnaceFieldsUnit.ContainsKey(Field) AndAlso marrDirectFurnaceFieldsUnit(Field) IsNot Nothing Then Return UnitUtil.SymbolToUnit(marrDirectFurnaceFieldsUnit(Field).CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit)

                Case Direct_Furnace.enumDirectFurnace.FurnacePressure, _
                     Direct_Furnace.enumDirectFurnace.FuelOxidizerPressure, _
                     Direct_Furnace.enumDirectFurnace.FuelPressure, _
                     Direct_Furnace.enumDirectFurnace.AirInjectionPressure, _
                     Direct_Furnace.enumDirectFurnace.SteamPressure, _
                     Direct_Furnace.enumDirectFurnace.FluegasPressure_Form, _
                     Direct_Furnace.enumDirectFurnace.FluegasPressure_Report

                    ' All seven pressure keys, including both flue-gas pressure variants, are read
                    ' with Pressure.Unit.Baseunit.
                    If marrDirectFurnaceFieldsUnit.ContainsKey(Field) AndAlso marrDirectFurnaceFieldsUnit(Field) IsNot Nothing Then Return UnitUtil.SymbolToUnit(marrDirectFurnaceFieldsUnit(Field).CurrentUnitSymbol, Pressure.Unit.Baseunit)

                Case Direct_Furnace.enumDirectFurnace.FuelBurnerRatedPower, _
                     Direct_Furnace.enumDirectFurnace.ElectricRatedPower, _
                     Direct_Furnace.enumDirectFurnace.OtherEnergySource, _
                     Direct_Furnace.enumDirectFurnace.OverallEnergyConsumption, _
                     Direct_Furnace.enumDirectFurnace.FossilFuelEnergyConsumption, _
                     Direct_Furnace.enumDirectFurnace.ElectricityEnergyConsumption, _
                     Direct_Furnace.enumDirectFurnace.SteamEnergyConsumption, _
                     Direct_Furnace.enumDirectFurnace.OtherFuelEnergyConsumption, _
                     Direct_Furnace.enumDirectFurnace.OverallAnnualEnergyConsumption, _
                     Direct_Furnace.enumDirectFurnace.EnergyAvailableInFluegas, _
                     Direct_Furnace.enumDirectFurnace.EnergyAvailableInProduct, _
                     Direct_Furnace.enumDirectFurnace.EnergyAvailableInByProduct, _
                     Direct_Furnace.enumDirectFurnace.OpeningLosses, _
                     Direct_Furnace.enumDirectFurnace.TotalLossesOpenings, _
                     Direct_Furnace.enumDirectFurnace.TotalRadiationLosses, _
                     Direct_Furnace.enumDirectFurnace.LossesCoolingCircuits

                    ' This heat-load group includes FuelBurnerRatedPower, whose fixed MMBTUPerHour
                    ' default is read back here like any controller default.
                    If marrDirectFurnaceFieldsUnit.ContainsKey(Field) AndAlso marrDirectFurnaceFieldsUnit(Field) IsNot Nothing Then Return UnitUtil.SymbolToUnit(marrDirectFurnaceFieldsUnit(Field).CurrentUnitSymbol, HeatLoad.Unit.BaseUnit)

                Case Direct_Furnace.enumDirectFurnace.AirInjectionFlowrate, _
                     Direct_Furnace.enumDirectFurnace.O2InjectionFlowrate, _
                     Direct_Furnace.enumDirectFurnace.SteamFlowrate, _
                     Direct_Furnace.enumDirectFurnace.LoadFlowrateIn, _
                     Direct_Furnace.enumDirectFurnace.LoadFlowrateOut, _
                     Direct_Furnace.enumDirectFurnace.AdditionalMaterialFlowrate, _
                     Direct_Furnace.enumDirectFurnace.ByProductFlowrate_Form, _
                     Direct_Furnace.enumDirectFurnace.FluegasFlowrate, _
                     Direct_Furnace.enumDirectFurnace.ProductFlowrate, _
                     Direct_Furnace.enumDirectFurnace.ByProductFlowrate_Report, _
                     Direct_Furnace.enumDirectFurnace.Co2Emissions

                    ' Co2Emissions is read as a mass flow here, in line with the mass-flow default
                    ' it was given.
                    If marrDirectFurnaceFieldsUnit.ContainsKey(Field) AndAlso marrDirectFurnaceFieldsUnit(Field) IsNot Nothing Then Return UnitUtil.SymbolToUnit(marrDirectFurnaceFieldsUnit(Field).CurrentUnitSymbol, MassFlow.Unit.BaseUnit)

                Case Direct_Furnace.enumDirectFurnace.CpIn, _
                     Direct_Furnace.enumDirectFurnace.CpOut, _
                     Direct_Furnace.enumDirectFurnace.AdditionalMaterialCp, _
                     Direct_Furnace.enumDirectFurnace.ByProductSpecificHeatSolid, _
                     Direct_Furnace.enumDirectFurnace.ByProductSpecificHeatOutlet

                    If marrDirectFurnaceFieldsUnit.ContainsKey(Field) AndAlso marrDirectFurnaceFieldsUnit(Field) IsNot Nothing Then Return UnitUtil.SymbolToUnit(marrDirectFurnaceFieldsUnit(Field).CurrentUnitSymbol, SpecificHeat.Unit.BaseUnit)

                Case Direct_Furnace.enumDirectFurnace.FusingLatentHeat, _
                     Direct_Furnace.enumDirectFurnace.MaterialEnergyReleased, _
                     Direct_Furnace.enumDirectFurnace.AdditionalMaterialFusingLatentHeat, _
                     Direct_Furnace.enumDirectFurnace.AdditionalMaterialEnergyReactingMaterial, _
                     Direct_Furnace.enumDirectFurnace.ByProductFusingLatentHeat

                    If marrDirectFurnaceFieldsUnit.ContainsKey(Field) AndAlso marrDirectFurnaceFieldsUnit(Field) IsNot Nothing Then Return UnitUtil.SymbolToUnit(marrDirectFurnaceFieldsUnit(Field).CurrentUnitSymbol, LatentHeat.Unit.BaseUnit)

                Case Direct_Furnace.enumDirectFurnace.WallsCoveringSurface, _
                     Direct_Furnace.enumDirectFurnace.OpeningSurface

                    If marrDirectFurnaceFieldsUnit.ContainsKey(Field) AndAlso marrDirectFurnaceFieldsUnit(Field) IsNot Nothing Then Return UnitUtil.SymbolToUnit(marrDirectFurnaceFieldsUnit(Field).CurrentUnitSymbol, Surface.Unit.Baseunit)

                Case Direct_Furnace.enumDirectFurnace.OperatingCostPerTonOfProduct, _
                     Direct_Furnace.enumDirectFurnace.CO2EmissionPertonOfProduct

                    If marrDirectFurnaceFieldsUnit.ContainsKey(Field) AndAlso marrDirectFurnaceFieldsUnit(Field) IsNot Nothing Then Return UnitUtil.SymbolToUnit(marrDirectFurnaceFieldsUnit(Field).CurrentUnitSymbol, MassCost.Unit.BaseUnit)

                Case Direct_Furnace.enumDirectFurnace.AnnualFossilFuelConsumption, _
                     Direct_Furnace.enumDirectFurnace.AnnualElectricityConsumption, _
                     Direct_Furnace.enumDirectFurnace.AnnualSteamConsumption, _
                     Direct_Furnace.enumDirectFurnace.AnnualOtherFuelConsumption

                    If marrDirectFurnaceFieldsUnit.ContainsKey(Field) AndAlso marrDirectFurnaceFieldsUnit(Field) IsNot Nothing Then Return UnitUtil.SymbolToUnit(marrDirectFurnaceFieldsUnit(Field).CurrentUnitSymbol, FuelConsumption.Unit.BaseUnit)

                Case Direct_Furnace.enumDirectFurnace.FuelHumidity, _
                     Direct_Furnace.enumDirectFurnace.AirInjectionAbsoluteHumidity

                    ' Only these two keys read from the humidity list, with the Humidity base
                    ' unit. Every other case in this method reads the fields list.
                    If marrDirectFurnaceHumidityUnit.ContainsKey(Field) AndAlso marrDirectFurnaceHumidityUnit(Field) IsNot Nothing Then Return UnitUtil.SymbolToUnit(marrDirectFurnaceHumidityUnit(Field).CurrentUnitSymbol, AirSteam.Units.Humidity.Unit.BaseUnit)

                Case Direct_Furnace.enumDirectFurnace.FuelO2Percentage, _
                     Direct_Furnace.enumDirectFurnace.HumidityIn, _
                     Direct_Furnace.enumDirectFurnace.HumidityOut, _
                     Direct_Furnace.enumDirectFurnace.AdditionalMaterialHumidity

                    If marrDirectFurnaceFieldsUnit.ContainsKey(Field) AndAlso marrDirectFurnaceFieldsUnit(Field) IsNot Nothing Then Return UnitUtil.SymbolToUnit(marrDirectFurnaceFieldsUnit(Field).CurrentUnitSymbol, DryWet.Unit.BaseUnit)

                Case Direct_Furnace.enumDirectFurnace.CoolingCircuitFlowrate

                    ' CoolingCircuitFlowrate is the only key read as a liquid volume flow.
                    If marrDirectFurnaceFieldsUnit.ContainsKey(Field) AndAlso marrDirectFurnaceFieldsUnit(Field) IsNot Nothing Then Return UnitUtil.SymbolToUnit(marrDirectFurnaceFieldsUnit(Field).CurrentUnitSymbol, VolumeFlowLiquid.Unit.BaseUnit)

                Case Else
                    ' Unitless keys such as Description, OperatingHours,
                    ' ElectricRatedPowerPercentage and SteamProductionEfficiency end here, as does
                    ' any key not listed above.
                    Return Nothing
            End Select

            ' Reached when a listed key is missing from its list or holds Nothing.
            Return Nothing
        End Function

        ''' <summary>
        ''' Gets the unit of the Thermal Equipment Results
        ''' </summary>
        ''' <param name="Field">[in] Specified field of the type of data is needed</param>
        Private Function GetThermalEquipmentUnit(ByVal Field As Direct_Furnace.enumThermalEquipmentResults) As AUnit

            ' Unlike the economizer and direct furnace getters, this one has no early return after
            ' the lazy build. Instead, each case tests the list for Nothing itself, which gives
            ' the same Nothing result when no controller is available.
            If marrThermalEquipmentResultsUnit Is Nothing Then
                InitializeThermalEquipmentResultsUnits()
            End If

            Select Case Field

                Case Direct_Furnace.enumThermalEquipmentResults.Production, _
                     Direct_Furnace.enumThermalEquipmentResults.CO2Emissions
                    ' Production and CO2Emissions are read as mass flows, matching the
                    ' MetricTonPerHour defaults they were given.
                    If marrThermalEquipmentResultsUnit IsNot Nothing _
                        AndAlso marrThermalEquipmentResultsUnit.ContainsKey(Field) _
                        AndAlso marrThermalEquipmentResultsUnit(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit(marrThermalEquipmentResultsUnit(Field).CurrentUnitSymbol, MassFlow.Unit.BaseUnit)
                    End If

                Case Direct_Furnace.enumThermalEquipmentResults.EnergyConsumption, _
                     Direct_Furnace.enumThermalEquipmentResults.EnergyConsumptionPerSource, _
                     Direct_Furnace.enumThermalEquipmentResults.EnergyRequiredForProcessing, _
                     Direct_Furnace.enumThermalEquipmentResults.HeatRecovered, _
                     Direct_Furnace.enumThermalEquipmentResults.EnergyAvailableTotal, _
                     Direct_Furnace.enumThermalEquipmentResults.EnergyAvailableFlueGases, _
                     Direct_Furnace.enumThermalEquipmentResults.EnergyAvailableProduct, _
                     Direct_Furnace.enumThermalEquipmentResults.EnergyAvailableByProduct, _
                     Direct_Furnace.enumThermalEquipmentResults.EnergyAvailableCoolingCircuit, _
                     Direct_Furnace.enumThermalEquipmentResults.WallsLosses, _
                     Direct_Furnace.enumThermalEquipmentResults.OpeningsLosses, _
                     Direct_Furnace.enumThermalEquipmentResults.specificCO2Emissions
                    ' This group of energy results is read with HeatLoad.Unit.BaseUnit. A key
                    ' missing from the list fails the ContainsKey test and the method returns
                    ' Nothing.
                    If marrThermalEquipmentResultsUnit IsNot Nothing _
                        AndAlso marrThermalEquipmentResultsUnit.ContainsKey(Field) _
                        AndAlso marrThermalEquipmentResultsUnit(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit(marrThermalEquipmentResultsUnit(Field).CurrentUnitSymbol, HeatLoad.Unit.BaseUnit)
                    End If

                Case Direct_Furnace.enumThermalEquipmentResults.SpecificEnergyConsumption

                    If marrThermalEquipmentResultsUnit IsNot Nothing _
                        AndAlso marrThermalEquipmentResultsUnit.ContainsKey(Field) _
                        AndAlso marrThermalEquipmentResultsUnit(Field) IsNot Nothing Then
                        ' Specific energy consumption is read as heat load per mass, matching its
                        ' controller default.
                        Return UnitUtil.SymbolToUnit(marrThermalEquipmentResultsUnit(Field).CurrentUnitSymbol, HeatLoadPerMass.Unit.BaseUnit)
                    End If
                Case Else
                    ' Result keys not listed in any case get no unit.
                    Return Nothing
            End Select

            ' Reached when a listed key is missing, holds Nothing, or the list could not be built.
            Return Nothing
        End Function

        ''' <summary>
        ''' Sets the unit of Thermal Equipment Results
        ''' </summary>
        ''' <param name="Field">[in] Specified field of the type of data is needed</param>
        ''' <param name="Value">[in] Unit to be set</param>
        Private Sub SetThermalEquipmentResultsUnits(ByVal Field As Direct_Furnace.enumThermalEquipmentResults, ByVal Value As AUnit)

            ' Builds the list first when it does not exist, so a set on a fresh manager keeps the
            ' controller defaults for every other key.
            If marrThermalEquipmentResultsUnit Is Nothing Then InitializeThermalEquipmentResultsUnits()

            ' Only keys already in the list can change: those placed by
            ' InitializeThermalEquipmentResultsUnits, or those in a list supplied through the
            ' property. Any other key is ignored rather than added.
            If marrThermalEquipmentResultsUnit IsNot Nothing AndAlso marrThermalEquipmentResultsUnit.ContainsKey(Field) Then

                Select Case Field

                    Case Direct_Furnace.enumThermalEquipmentResults.Production, _
                         Direct_Furnace.enumThermalEquipmentResults.CO2Emissions

                        ' The stored value is a zero-amount measure of the field's quantity type
                        ' in the requested unit, and GetThermalEquipmentUnit later reads only its
                        ' CurrentUnitSymbol. For example, setting Production to
                        ' MassFlow.Unit.KiloPerHour stores New MassFlow(0, that unit), and the
                        ' next get parses the unit back from its symbol.
                        marrThermalEquipmentResultsUnit(Field) = New MassFlow(0, Value)

                    Case Direct_Furnace.enumThermalEquipmentResults.SpecificEnergyConsumption

                        ' Specific energy consumption is wrapped as HeatLoadPerMass, the same
                        ' family its getter uses.
                        marrThermalEquipmentResultsUnit(Field) = New HeatLoadPerMass(0, Value)

                    Case Direct_Furnace.enumThermalEquipmentResults.EnergyConsumption, _
                         Direct_Furnace.enumThermalEquipmentResults.EnergyConsumptionPerSource, _
                         Direct_Furnace.enumThermalEquipmentResults.EnergyRequiredForProcessing, _
                         Direct_Furnace.enumThermalEquipmentResults.HeatRecovered, _
                         Direct_Furnace.enumThermalEquipmentResults.EnergyAvailableTotal, _
                         Direct_Furnace.enumThermalEquipmentResults.EnergyAvailableFlueGases, _
                         Direct_Furnace.enumThermalEquipmentResults.EnergyAvailableProduct, _
                         Direct_Furnace.enumThermalEquipmentResults.EnergyAvailableByProduct, _
                         Direct_Furnace.enumThermalEquipmentResults.EnergyAvailableCoolingCircuit, _
                         Direct_Furnace.enumThermalEquipmentResults.WallsLosses, _
                         Direct_Furnace.enumThermalEquipmentResults.OpeningsLosses, _
                         Direct_Furnace.enumThermalEquipmentResults.specificCO2Emissions

                        ' These energy results are all wrapped as HeatLoad, matching the group in
                        ' GetThermalEquipmentUnit.
                        marrThermalEquipmentResultsUnit(Field) = New HeatLoad(0, Value)

                End Select
            End If
        End Sub

        ''' <summary>
        ''' Sets the units of the Furnace Economizer
        ''' </summary>
        ''' <param name="Field">[in] Specified field of the type of data is needed</param>
        ''' <param name="Value">[in] Unit to be set</param>
        Private Sub SetFurnaceEconomizerUnit(ByVal Field As Economizer.enumEconomizer, ByVal Value As AUnit)

            ' Builds the list first when it does not exist yet, so the other eleven keys keep
            ' their controller defaults after the first set on a fresh manager.
            If marrFurnaceEconomizerUnit Is Nothing Then InitializeFurnaceEconomizerUnits()

            ' The assignments below use the list's indexer without a ContainsKey test, unlike
            ' SetThermalEquipmentResultsUnits. Keys outside the three groups are ignored.
            Select Case Field

                Case Economizer.enumEconomizer.FluegasInletTemperature, _
                     Economizer.enumEconomizer.FluegasWaterDewpoint, _
                     Economizer.enumEconomizer.FluegasOutletTemperature, _
                     Economizer.enumEconomizer.ProcessStreamInitialTemperature, _
                     Economizer.enumEconomizer.ProcessStreamFinalTemperature

                    ' The measure type must match the group GetFurnaceEconomizerUnit uses for
                    ' these keys. That getter reads the symbol with Temperature.Unit.BaseUnit, so
                    ' these keys are stored as Temperature.
                    marrFurnaceEconomizerUnit(Field) = New Temperature(0, Value)

                Case Economizer.enumEconomizer.FluegasFlowrate, Economizer.enumEconomizer.ProcessStreamFlowrate

                    ' Both flow rate keys are stored as MassFlow, the family their getter reads.
                    marrFurnaceEconomizerUnit(Field) = New MassFlow(0, Value)

                Case Economizer.enumEconomizer.EnergyAvailableAboveDewpoint, _
                     Economizer.enumEconomizer.EnergyAvailableBelowDewpoint, _
                     Economizer.enumEconomizer.HeatRecoveredAboveDewpoint, _
                     Economizer.enumEconomizer.HeatRecoveredBelowDewpoint, _
                     Economizer.enumEconomizer.RemainingEnergyAvailable

                    ' The five energy keys are stored as HeatLoad, the family their getter reads.
                    marrFurnaceEconomizerUnit(Field) = New HeatLoad(0, Value)

            End Select

        End Sub

        ''' <summary>
        ''' Sets the units of the Direct Furnace
        ''' </summary>
        ''' <param name="Field">[in] Specified field of the type of data is needed</param>
        ''' <param name="Value">[in] Unit to be set</param>
        Private Sub SetDirectFurnaceUnit(ByVal Field As Direct_Furnace.enumDirectFurnace, ByVal Value As AUnit)

            ' Uses the same lazy build as GetDirectFurnaceUnit, so both lists are replaced
            ' together when the fields list is missing.
            If marrDirectFurnaceFieldsUnit Is Nothing Then InitializeDirectFurnaceUnits()

            ' The unit's runtime type chooses the list, not the field. A Humidity unit can update
            ' only FuelHumidity or AirInjectionAbsoluteHumidity, and a Humidity unit sent for any
            ' other field does nothing. Any other unit type goes to the fields list, where the key
            ' picks which measure wraps it. A non-Humidity unit sent for a humidity field matches
            ' no case there and also does nothing.
            If TypeOf (Value) Is AirSteam.Units.Humidity.Unit Then

                If marrDirectFurnaceHumidityUnit.ContainsKey(Field) Then

                    Select Case Field

                        Case Direct_Furnace.enumDirectFurnace.FuelHumidity, Direct_Furnace.enumDirectFurnace.AirInjectionAbsoluteHumidity

                            ' The new Humidity is built with a 0 °C Temperature as its third
                            ' argument. GetDirectFurnaceUnit reads back only its unit symbol.
                            marrDirectFurnaceHumidityUnit(Field) = New AirSteam.Units.Humidity(0, Value, New Temperature(0, Temperature.Unit.Celsius))

                    End Select

                End If

            Else

                ' Each case wraps Value in a zero-amount measure of the quantity type that
                ' GetDirectFurnaceUnit pairs with the same key. A set followed by a get therefore
                ' returns the unit whose symbol that measure reports.
                Select Case Field

                    Case Direct_Furnace.enumDirectFurnace.FuelBurnerRatedPower, _
                         Direct_Furnace.enumDirectFurnace.ElectricRatedPower, _
                         Direct_Furnace.enumDirectFurnace.OtherEnergySource, _
                         Direct_Furnace.enumDirectFurnace.OverallEnergyConsumption, _
                         Direct_Furnace.enumDirectFurnace.FossilFuelEnergyConsumption, _
                         Direct_Furnace.enumDirectFurnace.ElectricityEnergyConsumption, _
                         Direct_Furnace.enumDirectFurnace.SteamEnergyConsumption, _
                         Direct_Furnace.enumDirectFurnace.OtherFuelEnergyConsumption, _
                         Direct_Furnace.enumDirectFurnace.OverallAnnualEnergyConsumption, _
                         Direct_Furnace.enumDirectFurnace.EnergyAvailableInFluegas, _
                         Direct_Furnace.enumDirectFurnace.EnergyAvailableInProduct, _
                         Direct_Furnace.enumDirectFurnace.EnergyAvailableInByProduct, _
                         Direct_Furnace.enumDirectFurnace.OpeningLosses, _
                         Direct_Furnace.enumDirectFurnace.TotalLossesOpenings, _
                         Direct_Furnace.enumDirectFurnace.TotalRadiationLosses, _
                         Direct_Furnace.enumDirectFurnace.LossesCoolingCircuits

                        ' FuelBurnerRatedPower's fixed MMBTUPerHour default is replaced here like
                        ' any other heat-load unit.
                        marrDirectFurnaceFieldsUnit(Field) = New HeatLoad(0, Value)

                    Case Direct_Furnace.enumDirectFurnace.FurnacePressure, _
                         Direct_Furnace.enumDirectFurnace.FuelOxidizerPressure, _
                         Direct_Furnace.enumDirectFurnace.FuelPressure, _
                         Direct_Furnace.enumDirectFurnace.AirInjectionPressure, _
                         Direct_Furnace.enumDirectFurnace.SteamPressure, _
                         Direct_Furnace.enumDirectFurnace.FluegasPressure_Form, _
                         Direct_Furnace.enumDirectFurnace.FluegasPressure_Report

                        ' Both flue-gas pressure variants are listed, but each is written only
                        ' under its own key.
                        marrDirectFurnaceFieldsUnit(Field) = New Pressure(0, Value)

                    Case Direct_Furnace.enumDirectFurnace.FurnaceTemperature, _
                         Direct_Furnace.enumDirectFurnace.FuelOxidizerTemperature, _
                         Direct_Furnace.enumDirectFurnace.FuelTemperature, _
                         Direct_Furnace.enumDirectFurnace.AirInjectionTemperature, _
                         Direct_Furnace.enumDirectFurnace.O2InjectionTemperature, _
                         Direct_Furnace.enumDirectFurnace.FusingTemperature, _
                         Direct_Furnace.enumDirectFurnace.TemperatureIn, _
                         Direct_Furnace.enumDirectFurnace.TemperatureOut, _
                         Direct_Furnace.enumDirectFurnace.AdditionalMaterialFusingTemperature, _
                         Direct_Furnace.enumDirectFurnace.AdditionalMaterialTemperature, _
                         Direct_Furnace.enumDirectFurnace.ByProductTemperature_Form, _
                         Direct_Furnace.enumDirectFurnace.ByProductMeltingPoint, _
                         Direct_Furnace.enumDirectFurnace.CoolingCircuitTemperatureIn, _
                         Direct_Furnace.enumDirectFurnace.CoolingCircuitTemperatureOut, _
                         Direct_Furnace.enumDirectFurnace.WallsAverageTemperatureSurface, _
                         Direct_Furnace.enumDirectFurnace.WallsAmbientTemperature, _
                         Direct_Furnace.enumDirectFurnace.OpeningTemperatureInside, _
                         Direct_Furnace.enumDirectFurnace.OpeningAmbientTemperature, _
                         Direct_Furnace.enumDirectFurnace.FluegasTemperature_Form, _
                         Direct_Furnace.enumDirectFurnace.FluegasTemperature_Report, _
                         Direct_Furnace.enumDirectFurnace.FluegasDewpoint, _
                         Direct_Furnace.enumDirectFurnace.ProductTemperature, _
                         Direct_Furnace.enumDirectFurnace.ByProductTemperature_Report

                        ' Every temperature key, including O2InjectionTemperature with its Celsius
                        ' default, is stored as a Temperature in the requested unit.
                        marrDirectFurnaceFieldsUnit(Field) = New Temperature(0, Value)

                    Case Direct_Furnace.enumDirectFurnace.SteamSuperheat

                        ' Superheat is stored as a DeltaTemperature, the only key in that family.
                        marrDirectFurnaceFieldsUnit(Field) = New DeltaTemperature(0, Value)

                    Case Direct_Furnace.enumDirectFurnace.AirInjectionFlowrate, _
                         Direct_Furnace.enumDirectFurnace.O2InjectionFlowrate, _
                         Direct_Furnace.enumDirectFurnace.SteamFlowrate, _
                         Direct_Furnace.enumDirectFurnace.LoadFlowrateIn, _
                         Direct_Furnace.enumDirectFurnace.LoadFlowrateOut, _
                         Direct_Furnace.enumDirectFurnace.AdditionalMaterialFlowrate, _
                         Direct_Furnace.enumDirectFurnace.ByProductFlowrate_Form, _
                         Direct_Furnace.enumDirectFurnace.FluegasFlowrate, _
                         Direct_Furnace.enumDirectFurnace.ProductFlowrate, _
                         Direct_Furnace.enumDirectFurnace.ByProductFlowrate_Report, _
                         Direct_Furnace.enumDirectFurnace.Co2Emissions

                        ' Co2Emissions is stored as a MassFlow, the same family it is read with.
                        marrDirectFurnaceFieldsUnit(Field) = New MassFlow(0, Value)

                    Case Direct_Furnace.enumDirectFurnace.CpIn, _
                         Direct_Furnace.enumDirectFurnace.CpOut, _
                         Direct_Furnace.enumDirectFurnace.AdditionalMaterialCp, _
                         Direct_Furnace.enumDirectFurnace.ByProductSpecificHeatSolid, _
                         Direct_Furnace.enumDirectFurnace.ByProductSpecificHeatOutlet
                        ' The five specific heat keys are stored as SpecificHeat.
                        marrDirectFurnaceFieldsUnit(Field) = New SpecificHeat(0, Value)

                    Case Direct_Furnace.enumDirectFurnace.FusingLatentHeat, _
                         Direct_Furnace.enumDirectFurnace.MaterialEnergyReleased, _
                         Direct_Furnace.enumDirectFurnace.AdditionalMaterialFusingLatentHeat, _
                         Direct_Furnace.enumDirectFurnace.AdditionalMaterialEnergyReactingMaterial, _
                         Direct_Furnace.enumDirectFurnace.ByProductFusingLatentHeat

                        ' The latent heat and reaction energy keys are stored as LatentHeat,
                        ' matching the getter's group.
                        marrDirectFurnaceFieldsUnit(Field) = New LatentHeat(0, Value)

                    Case Direct_Furnace.enumDirectFurnace.WallsCoveringSurface, _
                         Direct_Furnace.enumDirectFurnace.OpeningSurface

                        ' Wall and opening surfaces are stored as Surface.
                        marrDirectFurnaceFieldsUnit(Field) = New Surface(0, Value)

                    Case Direct_Furnace.enumDirectFurnace.OperatingCostPerTonOfProduct, _
                         Direct_Furnace.enumDirectFurnace.CO2EmissionPertonOfProduct

                        ' The two per-ton results are stored as MassCost, the family their default
                        ' came from.
                        marrDirectFurnaceFieldsUnit(Field) = New MassCost(0, Value)

                    Case Direct_Furnace.enumDirectFurnace.AnnualFossilFuelConsumption, _
                         Direct_Furnace.enumDirectFurnace.AnnualElectricityConsumption, _
                         Direct_Furnace.enumDirectFurnace.AnnualSteamConsumption, _
                         Direct_Furnace.enumDirectFurnace.AnnualOtherFuelConsumption

                        ' The four annual consumption keys are stored as FuelConsumption.
                        marrDirectFurnaceFieldsUnit(Field) = New FuelConsumption(0, Value)

                    Case Direct_Furnace.enumDirectFurnace.FuelO2Percentage, _
                         Direct_Furnace.enumDirectFurnace.HumidityIn, _
                         Direct_Furnace.enumDirectFurnace.HumidityOut, _
                         Direct_Furnace.enumDirectFurnace.AdditionalMaterialHumidity

                        ' FuelO2Percentage shares the DryWet type with the humidity fields,
                        ' matching the DefaultUnitDryWet unit it was given at initialization.
                        marrDirectFurnaceFieldsUnit(Field) = New DryWet(0, Value)

                    Case Direct_Furnace.enumDirectFurnace.CoolingCircuitFlowrate

                        ' VolumeFlowLiquid needs a density as well as the unit. The density of
                        ' water at 25 °C from Density.GenerateWaterDensity is passed here, and the
                        ' amount is zero, as in every other case.
                        marrDirectFurnaceFieldsUnit(Field) = New VolumeFlowLiquid(0, Density.GenerateWaterDensity(New Temperature(25, Temperature.Unit.Celsius)), Value)

                End Select

            End If

        End Sub

#End Region

    End Class

End Namespace
