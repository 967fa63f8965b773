' Keeps the stored inputs and results of a direct-fired furnace as one part of a partial class. It
' holds private fields with starting values, public properties that expose them through the
' IDirectFurnace interface, and the constructors. Each read-write property returns its backing
' field. When it is assigned, it stores the new value and then raises a change notification named
' after the property, so a bound view sees every assignment. Three read-only flags work out their
' answer from the openings, cooling-circuit and additional-material lists. Three read-only stream
' names are built from the equipment Name each time they are read, and no furnace calculation
' happens here.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Units
Imports System.ComponentModel
Imports GalviNor.Util
Imports AirSteam.Units
Imports GalviNor.Integration.LanguageResources

Namespace ThermalEquipment.Direct_Furnace
    Partial Public Class DirectFurnace
        Inherits GalviNor.Integration.Framework.BaseFramework.BaseEquipment
        Implements IDirectFurnace

#Region "Class variables"

        ''' <summary>
        ''' Starts as an empty string rather than Nothing, so string operations on a new furnace's
        ''' description need no null check.
        ''' </summary>
        Private mstrDescription As String = ""
        Private mboolHasByProduct As Boolean = False
        <Obsolete()>
        Private mboolIsUsingAdditionalMaterial As Boolean = False
        ''' <summary>
        ''' Quantity fields are created with an explicit unit, so value and unit are stored
        ''' together. Each default is a starting input, for example 0 kW of rated electric power and
        ''' 0 for its percentage.
        ''' </summary>
        Private mobjElectricRatedPower As New HeatLoad(0, HeatLoad.Unit.KiloWatt)
        Private mdecElectricRatedPowerPercentage As Decimal = 0
        ''' <summary>
        ''' Steam defaults are 0 kg/h of flow, 100 kPa of pressure and 10 °C of superheat. Superheat
        ''' uses the temperature-difference type rather than the absolute Temperature type used for
        ''' the other temperatures.
        ''' </summary>
        Private mobjSteamFlowRate As New MassFlow(0, MassFlow.Unit.KiloPerHour)
        Private mobjSteamPressure As New Pressure(100, Pressure.Unit.KiloPascal)
        Private mobjSteamSuperheat As New DeltaTemperature(10, DeltaTemperature.Unit.Celsius)
        ''' <summary>
        ''' Stored as a plain Decimal with no unit attached. The default of 90 is on the same scale
        ''' as the other percentage-style fields, such as the O2 purity of 100.
        ''' </summary>
        Private mdecSteamEfficiency As Decimal = 90
        Private mobjOtherEnergySources As New HeatLoad(0, HeatLoad.Unit.KiloWatt)
        ''' <summary>
        ''' Both injection switches start off. The injection temperature, humidity, flow and purity
        ''' fields below keep their own defaults whether or not a switch is on.
        ''' </summary>
        Private mboolIsInjectingAir As Boolean = False
        Private mboolIsInjectingO2 As Boolean = False
        Private mobjAirInjectionTemperature As New Temperature(25, Temperature.Unit.Celsius)
        ''' <summary>
        ''' The humidity is built with its own reference temperature of 25 °C, which matches the air
        ''' injection temperature default on the line above. The two are separate objects, so
        ''' changing one does not change the other.
        ''' </summary>
        Private mobjAirInjectionAbsoluteHumidity As New Humidity(0.02, Humidity.Unit.GramPerGramDry, New Temperature(25, Temperature.Unit.Celsius))
        ''' <summary>
        ''' Injection flows are in kg/s, while the load flows further down are in metric tons per
        ''' hour. The unit differs from field to field, so compare values only after conversion.
        ''' </summary>
        Private mobjAirInjectionFlowrate As New MassFlow(0, MassFlow.Unit.KiloPerSecond)
        Private mdecO2InjectionPurity As Decimal = 100
        Private mobjO2InjectionTemperature As New Temperature(25, Temperature.Unit.Celsius)
        Private mobjO2InjectionFlowrate As New MassFlow(0, MassFlow.Unit.KiloPerSecond)
        ''' <summary>
        ''' Flue gas starts at 800 °C and 100 kPa, the same pressure default as the steam and the
        ''' furnace.
        ''' </summary>
        Private mobjFluegasTemperature As New Temperature(800, Temperature.Unit.Celsius)
        Private mobjFluegasPressure As New Pressure(100, Pressure.Unit.KiloPascal)
        Private mboolAutoCalculatePowerRating As Boolean = False
        ''' <summary>
        ''' Flue gas composition is on a dry basis, with defaults of 3 for O2, 0 for CO, 10.1 for
        ''' CO2, 0 for H2 and 23.3 for H2O. The load humidities further down use the wet basis
        ''' instead.
        ''' </summary>
        Private mobjFluegasPercentageO2 As New Units.DryWet(3, Units.DryWet.Unit.Dry)
        Private mobjFluegasPercentageCO As New Units.DryWet(0, Units.DryWet.Unit.Dry)
        Private mobjFluegasPercentageCO2 As New Units.DryWet(10.1, Units.DryWet.Unit.Dry)
        Private mobjFluegasPercentageH2 As New Units.DryWet(0, Units.DryWet.Unit.Dry)
        Private mobjFluegasPercentageH2O As New Units.DryWet(23.3, Units.DryWet.Unit.Dry)
        ''' <summary>
        ''' Fusing of the load and of the by-product both start off. The latent heat (270 kJ/kg) and
        ''' fusing temperature (1480 °C) keep their values either way.
        ''' </summary>
        Private mboolIsFusing As Boolean = False
        Private mboolIsByProductFusing As Boolean = False
        Private mobjFusingLatentHeat As New LatentHeat(270, LatentHeat.Unit.KiloJouleKilo)
        Private mobjFusingTemperature As New Temperature(1480, Temperature.Unit.Celsius)
        ''' <summary>
        ''' Inlet and outlet load flows both start at 140 t/h, so a new furnace begins with equal
        ''' mass in and out. Nothing here keeps the two equal after either one is set.
        ''' </summary>
        Private mobjFlowLoadIn As New MassFlow(140, MassFlow.Unit.MetricTonPerHour)
        Private mobjFlowLoadOut As New MassFlow(140, MassFlow.Unit.MetricTonPerHour)
        ''' <summary>
        ''' The default temperature profile is 25 °C at the inlet, 1200 °C in the furnace and 1100
        ''' °C at the outlet.
        ''' </summary>
        Private mobjTemperatureIn As New Temperature(25, Temperature.Unit.Celsius)
        Private mobjFurnaceTemperature As New Temperature(1200, Temperature.Unit.Celsius)
        Private mobjFurnacePressure As New Pressure(100, Pressure.Unit.KiloPascal)
        ''' <summary>
        ''' A plain Decimal with no unit attached, defaulting to 8000.
        ''' </summary>
        Private mdecOperatingHours As Decimal = 8000
        Private menumFurnacePreheating As enumFurnacePreheating = enumFurnacePreheating.NoPreheating
        Private mobjTemperatureOut As New Temperature(1100, Temperature.Unit.Celsius)
        ''' <summary>
        ''' Inlet and outlet humidities start at 0 on a wet basis.
        ''' </summary>
        Private mobjHumidityIn As New DryWet(0, DryWet.Unit.Wet)
        Private mobjHumidityOut As New DryWet(0, DryWet.Unit.Wet)
        ''' <summary>
        ''' Inlet and outlet heat capacities both start at 0.49 kJ/(kg·°C), the same as the
        ''' by-product heat capacities further down. Each is a separate object.
        ''' </summary>
        Private mobjCpIn As New SpecificHeat(0.49, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
        Private mobjCpOut As New SpecificHeat(0.49, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
        ''' <summary>
        ''' The default text comes from the resource lookup when each instance is built. The
        ''' language active at that moment therefore decides the stored description, and it does not
        ''' change later if the language changes.
        ''' </summary>
        Private mstrMaterialDescription As String = ResourcesUtil.GetString("Carbon steel")
        ''' <summary>
        ''' The reacting percentage and the released CO, CO2 and O2 values are plain Decimals that
        ''' start at 0, with no unit attached.
        ''' </summary>
        Private mdecMaterialPercentageReacting As Decimal = 0
        Private menumMaterialType As enumFurnaceMaterialType = enumFurnaceMaterialType.Solid
        Private mobjMaterialEnergyReleased As New LatentHeat(0, LatentHeat.Unit.KiloJouleKilo)
        Private mdecCOReleased As Decimal = 0
        Private mdecCO2Released As Decimal = 0
        Private mdecO2Released As Decimal = 0
        Private menumByProductCategory As enumFurnaceMaterialFusionType = enumFurnaceMaterialFusionType.SolidLiquid
        Private mstrByProductDescription As String = ""
        ''' <summary>
        ''' The by-product defaults repeat the load defaults: 1100 °C, 0.49 kJ/(kg·°C), 270 kJ/kg
        ''' and 1480 °C. Its flow starts at 0 kg/s. These fields keep their values whether
        ''' HasByProduct is on or off.
        ''' </summary>
        Private mobjByProductTemperature As New Temperature(1100, Temperature.Unit.Celsius)
        Private mobjByProductHeatCapacitySolid As New SpecificHeat(0.49, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
        Private mobjByProductFlowrate As New MassFlow(0, MassFlow.Unit.KiloPerSecond)
        Private mobjByProductFusingLatentHeat As New LatentHeat(270, LatentHeat.Unit.KiloJouleKilo)
        Private mobjByProductFusionTemperature As New Temperature(1480, Temperature.Unit.Celsius)
        Private mobjByProductHeatCapacityOutlet As New SpecificHeat(0.49, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
        ''' <summary>
        ''' Each instance gets its own empty list, so HasAdditionalMaterials is False until entries
        ''' are added.
        ''' </summary>
        Private marrAdditionalMaterialInformations As New List(Of DirectFurnaceAdditionalMaterialInformation)
        Private mobjWallsAmbientTemperature As New Temperature(25, Temperature.Unit.Celsius)
        Private mobjWallsAverageTemperatureSurface As New Temperature(55, Temperature.Unit.Celsius)
        ''' <summary>
        ''' The wall area default is 8000 square feet, the only area default here given in imperial
        ''' units.
        ''' </summary>
        Private mobjWallsCoveringSurface As New Surface(8000, Surface.Unit.SquareFeet)
        Private mboolIsUsingCoolingCircuit As Boolean = False
        Private mboolIsUsingOpening As Boolean = False
        ''' <summary>
        ''' The wall emissivity starts at 0.94 and the convection coefficient at 7.44, both plain
        ''' Decimals with no unit attached. The enum on the line between them is stored separately
        ''' and does not set either number here.
        ''' </summary>
        Private mdecWallsEmissivity As Decimal = 0.94
        Private menumWallsMaterialEmissivity As enumEmissivity = enumEmissivity.Material1
        Private mdecWallsConvectionCoefficient As Decimal = 7.44
        ''' <summary>
        ''' The burner, cooling-circuit and opening lists each start empty and separate for every
        ''' instance.
        ''' </summary>
        Private marrBurners As New List(Of BurnerInformation)
        Private marrCoolingCircuits As New List(Of DirectFurnaceCoolingCircuit)
        Private marrOpenings As New List(Of DirectFurnaceOpening)
        ''' <summary>
        ''' Walls are left out by default; this flag is changed only through the HasWalls setter.
        ''' </summary>
        Private mboolHasWalls As Boolean = False
        Private mboolHasOpenings As Boolean = False
        Private mboolHasCoolingSystems As Boolean = False
        ''' <summary>
        ''' Flue gas preheating of the charge is the default choice, rather than preheating of the
        ''' combustion air.
        ''' </summary>
        Private mboolIsFluegasPreheatingCharge As Boolean = True
        ''' <summary>
        ''' Both after-preheating temperatures start at 1 °C, and the three recovered heat loads
        ''' below start at 0 kW.
        ''' </summary>
        Private mobjFluegasTemperatureAfterPreheatingCharge As New Temperature(1, Temperature.Unit.Celsius)
        Private mobjFluegasTemperatureAfterPreheatingCombustionAir As New Temperature(1, Temperature.Unit.Celsius)
        Private mobjFluegasHeatRecovered_ToPreheatCombustionAir As New HeatLoad(0, HeatLoad.Unit.KiloWatt)
        Private mobjFluegasHeatRecovered_ToPreheatFurnaceCharge As New HeatLoad(0, HeatLoad.Unit.KiloWatt)
        Private mobjFluegasHeatRecovered_IntoFurnace As New HeatLoad(0, HeatLoad.Unit.KiloWatt)
        ''' <summary>
        ''' Starts empty. Like the other string fields, it is stored as given, and no check is made
        ''' that it names an existing economizer.
        ''' </summary>
        Private mstrEconomizerName As String = ""

#End Region 'Class variables

#Region "Properties"

        ''' <summary>
        ''' Direct Furnance By Product Temperature
        ''' </summary>
        ''' <value>A Temperature element</value>
        ''' <returns>A Temperature element</returns>
        Public Property ByProductTemperature As Temperature Implements IDirectFurnace.ByProductTemperature
            Get
                ' Returns the stored field itself, so the value read is exactly what was last
                ' assigned or the 1100 °C default.
                Return mobjByProductTemperature
            End Get
            Set(Value As Temperature)
                ' The value is stored first and the notification sent afterwards, so listeners
                ' reading the property during the notification see the new value. There is no
                ' equality or null check: setting the same value notifies again, and Nothing is
                ' stored as given.
                mobjByProductTemperature = Value
                NotifyPropertyChanged("ByProductTemperature")
            End Set
        End Property

        ''' <summary>
        ''' Material mixture in the actinic reaction
        ''' </summary>
        ''' <value>An arraylist of DirectFurnaceAdditionalMaterialInformation</value>
        ''' <returns>An arraylist of DirectFurnaceAdditionalMaterialInformation</returns>
        Public Property AdditionalMaterialInformations As List(Of DirectFurnaceAdditionalMaterialInformation) Implements IDirectFurnace.AdditionalMaterialInformations
            Get
                ' List is a reference type, so this returns the furnace's own list. Add or Remove
                ' calls made through it change the furnace directly and raise no notification;
                ' only assigning a new list does.
                Return marrAdditionalMaterialInformations
            End Get
            Set(Value As List(Of DirectFurnaceAdditionalMaterialInformation))
                ' Nothing is accepted here. After that, HasAdditionalMaterials reports False
                ' instead of failing.
                marrAdditionalMaterialInformations = Value
                NotifyPropertyChanged("AdditionalMaterialInformations")
            End Set
        End Property

        ''' <summary>
        ''' The Wall Ambient Temperature
        ''' </summary>
        ''' <value>A Temperature element</value>
        ''' <returns>A Temperature element</returns>
        Public Property WallsAmbientTemperature As Temperature Implements IDirectFurnace.WallsAmbientTemperature
            Get
                Return mobjWallsAmbientTemperature
            End Get
            Set
                ' The Set block declares no parameter, so Visual Basic supplies the implicit Value
                ' of the property's type.
                mobjWallsAmbientTemperature = Value
                NotifyPropertyChanged("WallsAmbientTemperature")
            End Set
        End Property

        ''' <summary>
        ''' Wall average surface temperature
        ''' </summary>
        ''' <value>A Temperature element</value>
        ''' <returns>A Temperature element</returns>
        Public Property WallsAverageTemperatureSurface As Temperature Implements IDirectFurnace.WallsAverageTemperatureSurface
            Get
                Return mobjWallsAverageTemperatureSurface
            End Get
            Set(Value As Temperature)
                ' Stored with no check against the ambient temperature, so a surface colder than
                ' ambient is kept as given.
                mobjWallsAverageTemperatureSurface = Value
                NotifyPropertyChanged("WallsAverageTemperatureSurface")
            End Set
        End Property

        ''' <summary>
        ''' Wall covering surface
        ''' </summary>
        ''' <value>A Surface element</value>
        ''' <returns>A Surface element</returns>
        Public Property WallsCoveringSurface As Surface Implements IDirectFurnace.WallsCoveringSurface
            Get
                Return mobjWallsCoveringSurface
            End Get
            Set(value As Surface)
                ' The area keeps the unit of the object assigned; it is not converted to the
                ' square-foot unit of the default.
                mobjWallsCoveringSurface = value
                NotifyPropertyChanged("WallsCoveringSurface")
            End Set
        End Property

        ''' <summary>
        ''' Wheter cooling circuit is used or not
        ''' </summary>
        ''' <value>A Boolean element</value>
        ''' <returns>A Boolean element</returns>
        Public Property IsUsingCoolingCircuit As Boolean Implements IDirectFurnace.IsUsingCoolingCircuit
            Get
                Return mboolIsUsingCoolingCircuit
            End Get
            Set
                ' This flag is stored on its own and is separate from HasCoolingSystems, which
                ' looks only at the CoolingCircuits list. Setting it adds no circuit, and an empty
                ' list still gives HasCoolingSystems as False.
                mboolIsUsingCoolingCircuit = Value
                NotifyPropertyChanged("IsUsingCoolingCircuit")
            End Set
        End Property

        ''' <summary>
        ''' Cooling circuits
        ''' </summary>
        ''' <value>A arraylist of DirectFurnaceCoolingCircuit</value>
        ''' <returns>A arraylist of DirectFurnaceCoolingCircuit</returns>
        Public Property CoolingCircuits As List(Of DirectFurnaceCoolingCircuit) Implements IDirectFurnace.CoolingCircuits
            Get
                ' Returns the live list, so circuits added through it count toward
                ' HasCoolingSystems at once, with no notification sent.
                Return marrCoolingCircuits
            End Get
            Set
                marrCoolingCircuits = Value
                NotifyPropertyChanged("CoolingCircuits")
            End Set
        End Property

        ''' <summary>
        ''' Wheter there are openings or not
        ''' </summary>
        ''' <value>A Boolean element</value>
        ''' <returns>A Boolean element</returns>
        Public Property IsUsingOpening As Boolean Implements IDirectFurnace.IsUsingOpening
            Get
                Return mboolIsUsingOpening
            End Get
            Set(value As Boolean)
                ' Stored separately from HasOpenings, which depends only on the Openings list. A
                ' furnace can report True here while HasOpenings is False.
                mboolIsUsingOpening = value
                NotifyPropertyChanged("IsUsingOpening")
            End Set
        End Property

        ''' <summary>
        ''' Openings
        ''' </summary>
        ''' <value>An arraylist of DirectFurnaceOpening</value>
        ''' <returns>An arraylist of DirectFurnaceOpening</returns>
        Public Property Openings As List(Of DirectFurnaceOpening) Implements IDirectFurnace.Openings
            Get
                Return marrOpenings
            End Get
            Set(value As List(Of DirectFurnaceOpening))
                ' Only the name "Openings" is sent here. Listeners watching HasOpenings get no
                ' notification of their own and must react to this name instead.
                marrOpenings = value
                NotifyPropertyChanged("Openings")
            End Set
        End Property

        ''' <summary>
        ''' Direct furnace steam efficiency or percentage conversion
        ''' </summary>
        ''' <value>A decimal element</value>
        ''' <returns>A decimal element</returns>
        Public Property SteamEfficiency As Decimal Implements IDirectFurnace.SteamEfficiency
            Get
                Return mdecSteamEfficiency
            End Get
            Set(Value As Decimal)
                ' There is no range check. A value such as 0 or above 100 is stored as given.
                mdecSteamEfficiency = Value
                NotifyPropertyChanged("SteamEfficiency")
            End Set
        End Property

        ''' <summary>
        ''' By Product description
        ''' </summary>
        ''' <value>A String element</value>
        ''' <returns>A String element</returns>
        Public Property ByProductDescription As String Implements IDirectFurnace.ByProductDescription
            Get
                Return mstrByProductDescription
            End Get
            Set(Value As String)
                ' Stored as given with no length or null check. The string literal sent must stay
                ' identical to the property name, so update it when renaming the property.
                mstrByProductDescription = Value
                NotifyPropertyChanged("ByProductDescription")
            End Set
        End Property

        ''' <summary>
        ''' Whether By Product is included in the actinic reaction mixture
        ''' </summary>
        ''' <value>A Boolean element</value>
        ''' <returns>A Boolean element</returns>
        Public Property HasByProduct As Boolean Implements IDirectFurnace.HasByProduct
            Get
                Return mboolHasByProduct
            End Get
            Set(Value As Boolean)
                ' Stores only the switch. The by-product temperature, flow, heat capacities and
                ' category keep their values when it is turned off, so turning it back on restores
                ' them.
                mboolHasByProduct = Value
                NotifyPropertyChanged("HasByProduct")
            End Set
        End Property

        ''' <summary>
        ''' The Walls Emissivity
        ''' </summary>
        ''' <value>A decimal element</value>
        ''' <returns>A decimal element</returns>
        Public Property WallsEmissivity As Decimal Implements IDirectFurnace.WallsEmissivity
            Get
                Return mdecWallsEmissivity
            End Get
            Set
                ' The emissivity number and the WallsMaterialEmissivity enum are separate fields.
                ' Choosing a material here does not change the numeric value, and the number does
                ' not change the enum.
                mdecWallsEmissivity = Value
                NotifyPropertyChanged("WallsEmissivity")
            End Set
        End Property

        ''' <summary>
        ''' The Walls Material Emissivity
        ''' </summary>
        ''' <value>An enumEmissivity element</value>
        ''' <returns>An enumEmissivity element</returns>
        Public Property WallsMaterialEmissivity As enumEmissivity Implements IDirectFurnace.WallsMaterialEmissivity
            Get
                Return menumWallsMaterialEmissivity
            End Get
            Set
                menumWallsMaterialEmissivity = Value
                NotifyPropertyChanged("WallsMaterialEmissivity")
            End Set
        End Property

        ''' <summary>
        ''' The Walls Convection Coefficient
        ''' </summary>
        ''' <value>A decimal element</value>
        ''' <returns>A decimal element</returns>
        Public Property WallsConvectionCoefficient As Decimal Implements IDirectFurnace.WallsConvectionCoefficient
            Get
                Return mdecWallsConvectionCoefficient
            End Get
            Set(value As Decimal)
                ' Stored as a bare Decimal, so the caller must supply it in the unit the
                ' calculations expect. Nothing here converts it.
                mdecWallsConvectionCoefficient = value
                NotifyPropertyChanged("WallsConvectionCoefficient")
            End Set
        End Property

        ''' <summary>
        ''' Wheter The Walls are taken into account
        ''' </summary>
        ''' <value>A Boolean element</value>
        ''' <returns>A Boolean element</returns>
        Public Property HasWalls As Boolean Implements IDirectFurnace.HasWalls
            Get
                Return mboolHasWalls
            End Get
            Set(Value As Boolean)
                ' A plain switch: the wall temperature, area and coefficient fields keep their
                ' values whether it is True or False.
                mboolHasWalls = Value
                NotifyPropertyChanged("HasWalls")
            End Set
        End Property

        ''' <summary>
        ''' Wheter Openings are taken into account
        ''' </summary>
        ''' <value>A Boolean element</value>
        ''' <returns>A Boolean element</returns>
        Public ReadOnly Property HasOpenings As Boolean Implements IDirectFurnace.HasOpenings
            Get
                ' Worked out on each read rather than stored. Nothing and an empty list both give
                ' False, and a list holding two openings gives True. It has no setter and raises
                ' no notification of its own.
                If marrOpenings Is Nothing Then
                    Return False
                Else
                    Return (marrOpenings.Count > 0)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Wheter cooling systems are taken into account
        ''' </summary>
        ''' <value>A Boolean element</value>
        ''' <returns>A Boolean element</returns>
        Public ReadOnly Property HasCoolingSystems As Boolean Implements IDirectFurnace.HasCoolingSystems
            Get
                ' Uses the same rule as HasOpenings, applied to the cooling-circuit list. For
                ' example, after CoolingCircuits is set to Nothing this returns False rather than
                ' throwing.
                If marrCoolingCircuits Is Nothing Then
                    Return False
                Else
                    Return (marrCoolingCircuits.Count > 0)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Wheter there are additional materials. It checks just the amount of elements..
        ''' If one put the Additional material fraction to 0% and Additional Air or O2 is 0
        ''' </summary>
        ''' <value>A Boolean element</value>
        ''' <returns>A Boolean element</returns>
        Public ReadOnly Property HasAdditionalMaterials As Boolean Implements IDirectFurnace.HasAdditionalMaterials
            Get
                ' Only the entry count matters. An entry whose fraction is 0 still makes this
                ' True, and removing every entry through the returned list makes it False on the
                ' next read.
                If marrAdditionalMaterialInformations Is Nothing Then
                    Return False
                Else
                    Return (marrAdditionalMaterialInformations.Count > 0)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Whether the Fluegas is used to preheated Furnace Charge or the combustion air
        ''' </summary>
        ''' <value>A Boolean element</value>
        ''' <returns>A Boolean element</returns>
        Public Property IsFluegasPreheatingCharge As Boolean Implements IDirectFurnace.IsFluegasPreheatingCharge
            Get
                Return mboolIsFluegasPreheatingCharge
            End Get
            Set(value As Boolean)
                ' Only this choice changes. Both after-preheating temperatures and all three
                ' recovered heat loads keep their stored values whichever way it is set.
                mboolIsFluegasPreheatingCharge = value
                NotifyPropertyChanged("IsFluegasPreheatingCharge")
            End Set
        End Property

        ''' <summary>
        ''' The fluegas temperature after preheating charges
        ''' </summary>
        ''' <value>A Temperature element</value>
        ''' <returns>A Temperature element</returns>
        Public Property FluegasTemperatureAfterPreheatingCharge As Temperature Implements IDirectFurnace.FluegasTemperatureAfterPreheatingCharge
            Get
                Return mobjFluegasTemperatureAfterPreheatingCharge
            End Get
            Set(value As Temperature)
                ' The temperature is stored as given, with no check against the flue gas
                ' temperature, so it can sit above the 800 °C default.
                mobjFluegasTemperatureAfterPreheatingCharge = value
                NotifyPropertyChanged("FluegasTemperatureAfterPreheatingCharge")
            End Set
        End Property

        ''' <summary>
        ''' The fluegas temperature after preheating combustion air
        ''' </summary>
        ''' <value>A Temperature element</value>
        ''' <returns>A Temperature element</returns>
        Public Property FluegasTemperatureAfterPreheatingCombustionAir As Temperature Implements IDirectFurnace.FluegasTemperatureAfterPreheatingCombustionAir
            Get
                Return mobjFluegasTemperatureAfterPreheatingCombustionAir
            End Get
            Set(value As Temperature)
                mobjFluegasTemperatureAfterPreheatingCombustionAir = value
                NotifyPropertyChanged("FluegasTemperatureAfterPreheatingCombustionAir")
            End Set
        End Property

        ''' <summary>
        ''' Fluegas heat recovered for burner
        ''' </summary>
        ''' <value>A heatload element</value>
        ''' <returns>A heatload element</returns>
        Public Property FluegasHeatRecovered_ToPreheatCombustionAir As HeatLoad Implements IDirectFurnace.FluegasHeatRecovered_ToPreheatCombustionAir
            Get
                Return mobjFluegasHeatRecovered_ToPreheatCombustionAir
            End Get
            Set(value As HeatLoad)
                ' The three recovered heat loads are stored independently. None of them is summed
                ' with or checked against the others here.
                mobjFluegasHeatRecovered_ToPreheatCombustionAir = value
                NotifyPropertyChanged("FluegasHeatRecovered_ToPreheatCombustionAir")
            End Set
        End Property

        ''' <summary>
        ''' Fluegas heat recovered for load
        ''' </summary>
        ''' <value>A heatload element</value>
        ''' <returns>A heatload element</returns>
        Public Property FluegasHeatRecovered_ToPreheatFurnaceCharge As HeatLoad Implements IDirectFurnace.FluegasHeatRecovered_ToPreheatFurnaceCharge
            Get
                Return mobjFluegasHeatRecovered_ToPreheatFurnaceCharge
            End Get
            Set(value As HeatLoad)
                mobjFluegasHeatRecovered_ToPreheatFurnaceCharge = value
                NotifyPropertyChanged("FluegasHeatRecovered_ToPreheatFurnaceCharge")
            End Set
        End Property

        ''' <summary>
        ''' Energy recovered through additional air
        ''' </summary>
        ''' <value>A heatload element</value>
        ''' <returns>A heatload element</returns>
        Public Property FluegasHeatRecovered_IntoFurnace As HeatLoad Implements IDirectFurnace.FluegasHeatRecovered_IntoFurnace
            Get
                Return mobjFluegasHeatRecovered_IntoFurnace
            End Get
            Set(value As HeatLoad)
                mobjFluegasHeatRecovered_IntoFurnace = value
                NotifyPropertyChanged("FluegasHeatRecovered_IntoFurnace")
            End Set
        End Property

        ''' <summary>
        ''' The Direct Furnance economizer name
        ''' </summary>
        ''' <value>A String element</value>
        ''' <returns>A String element</returns>
        Public Property EconomizerName As String Implements IDirectFurnace.EconomizerName
            Get
                Return mstrEconomizerName
            End Get
            Set(Value As String)
                mstrEconomizerName = Value
                NotifyPropertyChanged("EconomizerName")
            End Set
        End Property

        ''' <summary>
        ''' Return true if one wants the default power ratings
        ''' To deduce the rotation load power or bring the same input as reference
        ''' </summary>
        ''' <value>A Boolean element</value>
        ''' <returns>A Boolean element</returns>
        Public Property AutoCalculatePowerRating() As Boolean Implements IDirectFurnace.AutoCalculatePowerRating
            Get
                Return mboolAutoCalculatePowerRating
            End Get
            Set(value As Boolean)
                ' Stores only the switch; the rated power fields keep their values whether it is
                ' True or False.
                mboolAutoCalculatePowerRating = value
                NotifyPropertyChanged("AutoCalculatePowerRating")
            End Set
        End Property

        ''' <summary>
        ''' Load Preheating Stream Name
        ''' </summary>
        ''' <returns>A String element</returns>
        Public ReadOnly Property LoadPreheatingStreamName As String Implements IDirectFurnace.LoadPreheatingStreamName
            Get
                ' Built on every read from the current Name followed by a localized suffix found
                ' by numeric key, so it follows a rename without its own notification. With the
                ' empty Name from the parameterless constructor, the result is the suffix alone.
                Return String.Concat(Name, ResourcesUtil.GetString(10202))
            End Get
        End Property

        ''' <summary>
        ''' AdditionalStreams Stream Name
        ''' </summary>
        ''' <returns>A String element</returns>
        Public ReadOnly Property OtherAirPreheatingStreamName As String Implements IDirectFurnace.OtherAirPreheatingStreamName
            Get
                ' Uses the same pattern as LoadPreheatingStreamName but with a different resource
                ' key, so the names of the three streams differ only in their suffix.
                Return String.Concat(Name, ResourcesUtil.GetString(102030))
            End Get
        End Property

        ''' <summary>
        ''' Combustion Air Preheating Stream Name
        ''' </summary>
        ''' <returns>A String element</returns>
        Public ReadOnly Property CombustionAirPreheatingStreamName As String Implements IDirectFurnace.CombustionAirPreheatingStreamName
            Get
                ' Uses the same construction again. The three stream names stay distinct as long
                ' as their resource suffixes differ.
                Return String.Concat(Name, ResourcesUtil.GetString(10204))
            End Get
        End Property

#End Region 'Properties

#Region "Constructors - Destructors"

        ''' <summary>
        ''' Passes an empty name to the named constructor, so every instance is built through the
        ''' same path.
        ''' </summary>
        Public Sub New()
            Me.New("")
        End Sub

        Public Sub New(ByVal Name As String)
            ' Visual Basic requires the base constructor call to come first. The field
            ' initializers above run right after it returns, so every default is in place before
            ' the equipment type is set on the next step.
            MyBase.New(Name)

            'Set the Equipment type
            Me.EquipmentType = BaseEquipmentType.DIRECTFURNANCE
        End Sub

#End Region

    End Class

End Namespace
