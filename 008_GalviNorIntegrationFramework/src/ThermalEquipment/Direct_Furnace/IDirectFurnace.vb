' Describes a direct-fired furnace as one editable record: its energy sources, burners, gas
' injection, load material, additional materials, by-product, cooling circuits, walls, openings,
' fluegas state and fluegas heat recovery. Boolean Is and Has properties sit beside the groups of
' inputs they name; some can be set and others are read-only. The Reset methods are named after
' those same groups. Temperatures, pressures, flows and heats use GalviNor.Units types, while
' efficiencies, coefficients and hours are plain Decimals.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Units
Imports System.Xml.Serialization

Namespace ThermalEquipment.Direct_Furnace
    ''' <summary>
    ''' XmlInclude lets XmlSerializer handle DirectFurnace where this interface is the declared
    ''' type.
    ''' </summary>
    <CLSCompliant(True)>
    <XmlInclude(GetType(DirectFurnace))>
    Public Interface IDirectFurnace
        Inherits IEquipment, IValidateEquipment, ICloneable

        ''' <summary>
        ''' These four flags are read-only, so the implementing class decides them and callers
        ''' cannot set them through this interface.
        ''' </summary>
        ReadOnly Property IsUsingFossilFuels() As Boolean
        ReadOnly Property IsUsingElectricity() As Boolean
        ReadOnly Property IsUsingSteam() As Boolean
        ReadOnly Property IsUsingOtherEnergySources() As Boolean

        ''' <summary>
        ''' Marked Obsolete, so each use of it compiles with a warning.
        ''' </summary>
        <Obsolete> Property IsUsingAdditionalMaterial() As Boolean


        ''' <summary>
        ''' Typed as a list of the concrete BurnerInformation class rather than IBurnerInformation,
        ''' so only that class, or one derived from it, can be stored.
        ''' </summary>
        Property Burners() As List(Of BurnerInformation)


        Property ElectricRatedPower() As HeatLoad

        Property ElectricRatedPowerPercentage() As Decimal

        Property Description() As String

        Property SteamFlowRate() As MassFlow

        Property SteamPressure() As Pressure

        Property SteamSuperheat() As DeltaTemperature

        Property SteamEfficiency() As Decimal
        Property OtherEnergySources() As HeatLoad

        Property IsInjectingAir() As Boolean
        Property IsInjectingO2() As Boolean
        ReadOnly Property HasGasInjection() As Boolean

        Property AirInjectionTemperature() As Temperature
        Property AirInjectionPressure() As Pressure
        Property O2InjectionPressure() As Pressure
        Property AirInjectionAbsoluteHumidity As AirSteam.Units.Humidity
        Property AirInjectionFlowrate() As MassFlow
        Property O2InjectionPurity() As Decimal
        Property O2InjectionTemperature() As Temperature
        Property O2InjectionFlowrate() As MassFlow

        Property FluegasTemperature() As Temperature
        Property FluegasPressure() As Pressure
        Property FluegasPercentageO2() As DryWet
        Property FluegasPercentageCO() As DryWet
        Property FluegasPercentageH2() As DryWet
        Property FluegasPercentageCO2() As DryWet
        Property FluegasPercentageH2O() As DryWet

        ''' <summary>
        ''' IsFusing can be set but IsByProductFusing is read-only; by-product fusion has its own
        ''' latent heat and fusion temperature further down.
        ''' </summary>
        Property IsFusing() As Boolean
        ReadOnly Property IsByProductFusing() As Boolean

        Property FusingLatentHeat() As LatentHeat
        Property FusingTemperature() As Temperature
        Property FlowLoadIn() As MassFlow
        Property FlowLoadOut() As MassFlow
        Property TemperatureIn() As Temperature
        Property Preheating() As enumFurnacePreheating
        Property TemperatureOut() As Temperature
        Property HumidityIn() As DryWet
        Property HumidityOut() As DryWet
        Property CpIn() As SpecificHeat
        Property CpOut() As SpecificHeat
        Property MaterialDescription() As String
        Property MaterialPercentageReacting() As Decimal
        Property MaterialEnergyReleased() As LatentHeat
        Property MaterialType() As enumFurnaceMaterialType
        Property COReleased As Decimal
        Property CO2Released As Decimal
        Property O2Released As Decimal

        Property FurnaceTemperature() As Temperature
        Property FurnacePressure() As Pressure

        Property OperatingHours() As Decimal

        ''' <summary>
        ''' Additional materials, cooling circuits and openings are held as lists of concrete
        ''' classes, which the matching interfaces in this folder register through XmlInclude.
        ''' </summary>
        Property AdditionalMaterialInformations() As List(Of DirectFurnaceAdditionalMaterialInformation)

        Property ByProductDescription() As String
        Property ByProductCategory() As enumFurnaceMaterialFusionType
        Property ByProductTemperature() As Temperature
        Property ByProductHeatCapacitySolid() As SpecificHeat
        Property ByProductFlowrate() As MassFlow
        Property ByProductFusingLatentHeat() As LatentHeat
        Property ByProductFusionTemperature() As Temperature
        Property ByProductHeatCapacityOutlet() As SpecificHeat

        Property IsUsingCoolingCircuit() As Boolean
        Property CoolingCircuits() As List(Of DirectFurnaceCoolingCircuit)

        Property WallsCoveringSurface() As Surface

        Property WallsAverageTemperatureSurface() As Temperature

        Property WallsAmbientTemperature() As Temperature
        Property WallsEmissivity() As Decimal

        Property WallsMaterialEmissivity() As enumEmissivity
        Property WallsConvectionCoefficient() As Decimal

        Property IsUsingOpening() As Boolean

        Property Openings() As List(Of DirectFurnaceOpening)

        ''' <summary>
        ''' HasByProduct and HasWalls can be set, while HasOpenings, HasCoolingSystems and
        ''' HasAdditionalMaterials below are read-only, so only the first two can be switched
        ''' through this interface.
        ''' </summary>
        Property HasByProduct() As Boolean

        Property HasWalls() As Boolean

        ReadOnly Property HasOpenings() As Boolean

        ReadOnly Property HasCoolingSystems() As Boolean

        ReadOnly Property HasAdditionalMaterials() As Boolean

        Property IsFluegasPreheatingCharge() As Boolean

        Property FluegasTemperatureAfterPreheatingCharge() As Temperature

        Property FluegasTemperatureAfterPreheatingCombustionAir() As Temperature

        Property FluegasHeatRecovered_ToPreheatCombustionAir() As HeatLoad

        Property FluegasHeatRecovered_ToPreheatFurnaceCharge() As HeatLoad

        Property FluegasHeatRecovered_IntoFurnace() As HeatLoad

        ''' <summary>
        ''' Interfaces carry no bodies, so what each Reset member clears is left to the implementing
        ''' class; each is named after one group of the properties above.
        ''' </summary>
        Sub ResetFusingValues()

        Sub ResetInjectingAirValues()

        Sub ResetInjectingO2Values()

        Sub ResetByProductsValues()

        Sub ResetByProductsFusingValues()

        Sub ResetWallsValues()

        Sub ResetSteamValues()
        Sub ResetOtherEnergySourceValues()

        Property AutoCalculatePowerRating As Boolean
        Property EconomizerName() As String
        ''' <summary>
        ''' These three stream names are read-only, unlike EconomizerName, so callers can read but
        ''' not assign them through this interface.
        ''' </summary>
        ReadOnly Property LoadPreheatingStreamName As String
        ReadOnly Property OtherAirPreheatingStreamName As String
        ReadOnly Property CombustionAirPreheatingStreamName As String

    End Interface
End Namespace
