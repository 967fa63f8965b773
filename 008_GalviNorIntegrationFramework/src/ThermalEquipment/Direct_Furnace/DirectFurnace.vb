' Holds the input data that describes a direct-fired furnace as properties over m-prefixed backing
' fields. The data covers air and O2 injection, burners, electric, steam and other energy inputs,
' flue gas state and composition, the processed material and its reactions, and by-products. Each
' settable property stores its value without range checks and then raises NotifyPropertyChanged
' under its own name. Read-only flags such as the IsUsing properties, HasGasInjection and
' IsByProductFusing are worked out from the current fields on every read and raise no
' notifications of their own. The Constants region holds count caps and message templates that
' spell out the expected bounds.
Imports System.Xml.Serialization
Imports AirSteam.Units
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Units


Namespace ThermalEquipment.Direct_Furnace

<System.Serializable()> _
<System.CLSCompliant(True)> _
Partial Public Class DirectFurnace
    Inherits BaseEquipment
    Implements IDirectFurnace


#Region "Constants"
    ''' <summary>
    ''' Public Const values are compiled into the assemblies that use them, so a change here reaches
    ''' other assemblies only after they are rebuilt.
    ''' </summary>
    Public Const MAX_COOLINGCIRCUITS As Integer = 10
    Public Const MAX_OPENINGS As Integer = 10
    ''' <summary>
    ''' The setters in this class enforce none of these caps; Burners, for example, stores whatever
    ''' list it is given, of any length.
    ''' </summary>
    Public Const MAX_FUELS As Integer = 3
    Public Const MAX_ADDITIONAL_MATERIAL As Integer = 5

    ''' <summary>
    ''' Templates ending in _INVALID are complete sentences with no placeholders. The _BETWEEN,
    ''' _GREATER_THAN and _HIGHER_THAN templates are String.Format patterns that take the bound or
    ''' bounds and then a trailing suffix argument.
    ''' </summary>
    Private Const STR_BYPRODUCT_TEMPERATURE_INVALID As String = "By products temperature is invalid"
    ''' <summary>
    ''' {2} follows {1} with no space, so any spacing must be part of the suffix argument. For
    ''' example, bounds 0 and 100 with "%" format as "between 0 and 100%".
    ''' </summary>
    Private Const STR_BYPRODUCT_TEMPERATURE_BETWEEN As String = "By products temperature must be between {0} and {1}{2}"

    Private Const STR_BYPRODUCT_SPECIFICHEAT_INVALID As String = "By products specific heat is invalid"
    Private Const STR_BYPRODUCT_SPECIFICHEAT_GREATER_THAN As String = "By products specific heat must be greater than {0}{1}"

    Private Const STR_BYPRODUCT_FLOWRATE_INVALID As String = "By products flow rate is invalid"
    Private Const STR_BYPRODUCT_FLOWRATE_GREATER_THAN As String = "By products flow rate must be greater than {0}{1}"

    Private Const STR_BYPRODUCT_FUSION_LATENTHEAT_INVALID As String = "By products fusion latent heat is invalid"
    Private Const STR_BYPRODUCT_FUSION_LATENTHEAT_GREATER_THAN As String = "By products fusion latent heat must be greater than {0}{1}"
    Private Const STR_BYPRODUCT_FUSION_MELTINGPOINT_INVALID As String = "By products fusion melting point is invalid"
    Private Const STR_BYPRODUCT_FUSION_MELTINGPOINT_BETWEEN As String = "By products fusion melting point must be between {0} and {1}{2}"
    Private Const STR_BYPRODUCT_FUSION_SPECIFICHEAT_INVALID As String = "By products fusion specific heat is invalid"
    Private Const STR_BYPRODUCT_FUSION_SPECIFICHEAT_GREATER_THAN As String = "By products fusion specific heat must be greater than {0}{1}"

    ''' <summary>
    ''' Unlike the by-product templates, this one puts a space before {2}. Spacing varies from
    ''' template to template, so check the exact pattern before choosing the suffix to pass.
    ''' </summary>
    Private Const STR_FURNANCETEMPERATURE_BETWEEN As String = "Furnace temperature must be between {0} and {1} {2}"
    Private Const STR_FURNANCETEMPERATURE_INVALID As String = "Furnace temperature is invalid"
    Private Const STR_FURNANCEPRESSURE_INVALID As String = "Furnace pressure is invalid"
    Private Const STR_FURNANCEPRESSURE_BETWEEN As String = "Furnace pressure must be between {0} and {1} {2}"
    ''' <summary>
    ''' This template has only two placeholders: operating hours are a plain Decimal, so no suffix
    ''' argument is formatted in.
    ''' </summary>
    Private Const STR_OPERATING_HOURS_BETWEEN As String = "Furnace operating hours must be between {0} and {1}"
    Private Const STR_OPERATING_HOURS_INVALID As String = "Furnace operating hours are invalid."

    Private Const STR_AIR_INJECTION_TEMPERATURE_INVALID As String = "Air injection temperature is invalid"
    Private Const STR_AIR_INJECTION_TEMPERATURE_BETWEEN As String = "Air injection temperature must be between {0} and {1} {2}"

    Private Const STR_AIR_INJECTION_HUMIDITY_INVALID As String = "Air injection humidity is invalid"
    Private Const STR_AIR_INJECTION_HUMIDITY_BETWEEN As String = "Air injection humidity must be between {0} and {1} {2}"

    Private Const STR_AIR_INJECTION_FLOWRATE_INVALID As String = "Air injection flow rate is invalid"
    ''' <summary>
    ''' Flow-rate templates take the lower bound as {0} and the suffix as {1}. String.Format ignores
    ''' extra arguments, but passing only one argument throws a FormatException because {1} has
    ''' nothing to fill it.
    ''' </summary>
    Private Const STR_AIR_INJECTION_FLOWRATE_HIGHER_THAN As String = "Air injection flow rate must be higher than {0}{1}"

    Private Const STR_O2_INJECTION_PURITY_INVALID As String = "O2 injection purity is invalid"
    Private Const STR_O2_INJECTION_PURITY_BETWEEN As String = "O2 injection purity must be between {0} and {1} {2}"

    Private Const STR_O2_INJECTION_TEMPERATURE_INVALID As String = "O2 injection temperature is invalid"
    Private Const STR_O2_INJECTION_TEMPERATURE_BETWEEN As String = "O2 injection temperature must be between {0} and {1} {2}"

    Private Const STR_O2_INJECTION_FLOWRATE_INVALID As String = "O2 injection flow rate is invalid"
    Private Const STR_O2_INJECTION_FLOWRATE_HIGHER_THAN As String = "O2 injection flow rate must be higher than {0}{1}"

    Private Const STR_ELECTRIC_RATED_POWER_HIGHER_THAN As String = "Electric rated power must be higher than {0} {1}"
    Private Const STR_ELECTRIC_RATED_POWER_INVALID As String = "Electric rated power is invalid"
    ''' <summary>
    ''' The percent sign is literal text here, so only the two bounds are passed. For example, 0 and
    ''' 100 give "...between 0 and 100%".
    ''' </summary>
    Private Const STR_ELECTRIC_RATED_POWER_PERCENTAGE_BETWEEN As String = "Electric rated power percentage must be between {0} and {1}%"
    Private Const STR_ELECTRIC_RATED_POWER_PERCENTAGE_INVALID As String = "Electric rated power percentage is invalid"

    Private Const STR_STEAM_FLOWRATE_HIGHER_THAN As String = "Steam flow rate must be higher than {0}{1}"
    Private Const STR_STEAM_FLOWRATE_INVALID As String = "Steam flow rate is invalid"
    Private Const STR_STEAM_PRESSURE_HIGHER_THAN As String = "Steam pressure must be higher than {0}{1}"
    Private Const STR_STEAM_PRESSURE_INVALID As String = "Steam pressure is invalid"
    Private Const STR_STEAM_SUPERHEAT_HIGHER_THAN As String = "Steam superheat must be higher than {0}{1}"
    Private Const STR_STEAM_SUPERHEAT_INVALID As String = "Steam superheat is invalid"
    ''' <summary>
    ''' Steam efficiency uses the same fixed-% pattern as the electric percentage templates and
    ''' takes two arguments only.
    ''' </summary>
    Private Const STR_STEAM_EFFICIENCY_BETWEEN As String = "Steam efficiency must be between {0} and {1}%"
    Private Const STR_STEAM_EFFICIENCY_INVALID As String = "Steam efficiency is invalid"

    Private Const STR_OTHER_ENERGY_SOURCE_HIGHER_THAN As String = "Other energy source must be higher than {0}{1}"
    Private Const STR_OTHER_ENERGY_SOURCE_INVALID As String = "Other energy source is invalid"

    Private Const STR_FLUEGAS_TEMPERATURE_INVALID As String = "Fluegas temperature is invalid"
    Private Const STR_FLUEGAS_TEMPERATURE_BETWEEN As String = "Fluegas temperature must be between {0} and {1} {2}"

    Private Const STR_FLUEGAS_FLUEGAS_PERCENTAGE_O2_INVALID As String = "Fluegas O2 percentage is invalid"
    ''' <summary>
    ''' The five flue-gas component templates share one shape with a literal %, and each is paired
    ''' with an _INVALID sentence for its component.
    ''' </summary>
    Private Const STR_FLUEGAS_FLUEGAS_PERCENTAGE_O2_BETWEEN As String = "Fluegas percentage O2 must be between {0} and {1}%"
    Private Const STR_FLUEGAS_FLUEGAS_PERCENTAGE_CO_INVALID As String = "Fluegas CO percentage is invalid"
    Private Const STR_FLUEGAS_FLUEGAS_PERCENTAGE_CO_BETWEEN As String = "Fluegas percentage CO must be between {0} and {1}%"
    Private Const STR_FLUEGAS_FLUEGAS_PERCENTAGE_H2_INVALID As String = "Fluegas H2 percentage is invalid"
    Private Const STR_FLUEGAS_FLUEGAS_PERCENTAGE_H2_BETWEEN As String = "Fluegas percentage H2 must be between {0} and {1}%"
    Private Const STR_FLUEGAS_FLUEGAS_PERCENTAGE_CO2_INVALID As String = "Fluegas CO2 percentage is invalid"
    Private Const STR_FLUEGAS_FLUEGAS_PERCENTAGE_CO2_BETWEEN As String = "Fluegas percentage CO2 must be between {0} and {1}%"
    Private Const STR_FLUEGAS_FLUEGAS_PERCENTAGE_H2O_INVALID As String = "Fluegas H2O percentage is invalid"
    Private Const STR_FLUEGAS_FLUEGAS_PERCENTAGE_H2O_BETWEEN As String = "Fluegas percentage H2O must be between {0} and {1}%"

    Private Const STR_FUSING_LATENT_HEAT_INVALID As String = "Material fusing latent heat is invalid"
    Private Const STR_FUSING_LATENT_HEAT_HIGHER_THAN As String = "Material fusing latent heat must be higher than {0}{1}"
    Private Const STR_FUSING_TEMPERATURE_INVALID As String = "Material fusing temperature is invalid"
    Private Const STR_FUSING_TEMPERATURE_BETWEEN As String = "Material fusing temperature must be between {0} and {1} {2}"

    Private Const STR_FLOW_LOAD_IN_INVALID As String = "Material flow load in is invalid"
    Private Const STR_FLOW_LOAD_IN_HIGHER_THAN As String = "Material flow load in must be higher than {0} {1}"

    Private Const STR_FLOW_LOAD_OUT_INVALID As String = "Material flow load out is invalid"
    Private Const STR_FLOW_LOAD_OUT_HIGHER_THAN As String = "Material flow load out must be higher than {0} {1}"

    Private Const STR_TEMPERATURE_IN_INVALID As String = "Material temperature in is invalid"
    Private Const STR_TEMPERATURE_IN_HIGHER_THAN As String = "Material temperature in must be higher than {0} {1}"

    Private Const STR_TEMPERATURE_OUT_INVALID As String = "Material temperature out is invalid"
    Private Const STR_TEMPERATURE_OUT_BETWEEN As String = "Material temperature out must be between {0} and {1} {2}"

    Private Const STR_HUMIDITY_IN_INVALID As String = "Humidity in is invalid"
    Private Const STR_HUMIDITY_IN_BETWEEN As String = "Humidity in must be between {0} and {1} {2}"

    Private Const STR_HUMIDITY_OUT_INVALID As String = "Humidity out is invalid"
    Private Const STR_HUMIDITY_OUT_BETWEEN As String = "Humidity out must be between {0} and {1} {2}"
    ''' <summary>
    ''' The message text requires humidity in to be larger than humidity out. It takes no format
    ''' arguments, so it can be shown exactly as written.
    ''' </summary>
    Private Const STR_HUMIDITY_OUT_GREATER_THAN_IN As String = "Humidity in should be larger than humidity out"

    Private Const STR_CP_IN_INVALID As String = "Cp in is invalid"
    Private Const STR_CP_IN_HIGHER_THAN As String = "Cp in must be higher than {0} {1}"

    Private Const STR_CP_OUT_INVALID As String = "Cp out is invalid"
    Private Const STR_CP_OUT_HIGHER_THAN As String = "Cp out must be higher than {0} {1}"

    Private Const STR_MATERIAL_REACTING_PERCENTAGE_INVALID As String = "Material reacting percentage is invalid"
    Private Const STR_MATERIAL_REACTING_PERCENTAGE_BETWEEN As String = "Material reacting percentage must be between {0} and {1}%"
    ''' <summary>
    ''' The reaction templates from here to STR_O2_INVALID exist only in _INVALID form, so no bound
    ''' is ever formatted for released energy, CO, CO2 or O2.
    ''' </summary>
    Private Const STR_MATERIAL_ENERGY_RELEASED_INVALID As String = "Material reacting energy released is invalid"
    Private Const STR_CO_INVALID As String = "Material CO released is invalid"
    Private Const STR_CO2_INVALID As String = "Material CO2 released is invalid"
    Private Const STR_O2_INVALID As String = "Material O2 released/absorbed is invalid"

    Private Const STR_WALLS_SURFACE_INVALID As String = "Furnace wall surface is invalid"
    ''' <summary>
    ''' The wall surface and temperature templates put the suffix directly after {0}. The emissivity
    ''' and convection templates below format two bounds with no suffix at all.
    ''' </summary>
    Private Const STR_WALLS_SURFACE_HIGHER_THAN As String = "Furnace wall surface should be greater than {0}{1}"
    Private Const STR_WALLS_AVERAGE_TEMPERATURE_SURFACE_INVALID As String = "Furnace wall average temperature is invalid"
    Private Const STR_WALLS_AVERAGE_TEMPERATURE_SURFACE_GREATER_THAN As String = "Furnace wall average temperature should be greater than {0}{1}"
    Private Const STR_WALLS_AMBIENT_TEMPERATURE_INVALID As String = "Furnace wall ambient temperature is invalid"
    Private Const STR_WALLS_AMBIENT_TEMPERATURE_GREATER_THAN As String = "Furnace wall ambient temperature should ge greater than {0}{1}"
    Private Const STR_WALLS_EMISSIVITY_INVALID As String = "Furnace wall emissivity is invalid"
    Private Const STR_WALLS_EMISSIVITY_BETWEEN As String = "Furnace wall emissivite should be between {0} and {1}"
    Private Const STR_WALLS_CONVECTION_COEFFICIENT_INVALID As String = "Furnace wall convection coefficient is invalid"
    Private Const STR_WALLS_CONVECTION_COEFFICIENT_BETWEEN As String = "Furnace wall convection coefficient should be between {0} and {1}"

#End Region

#Region "Class Variables"

    'Variables de la class 
#Region "Equipement variables"

    '20090425 Gestion du checkbox on/off
#End Region

#Region "Electric"
#End Region

#Region "Steam"
#End Region

#Region "Other Energy Source"
#End Region

#Region "Gas / O2 injection "

#End Region

    'Fluegas condition
#Region "Flue gas"

#End Region

    'Flue gas Composition
#Region "Flue gas composition"
#End Region

    'Furnace Characteristics 
#Region "Fusing Material"

    'Temp at wich material is fusing and the fusing energy

#End Region

#Region "By products"

    'Solid or liquid outlet


#End Region

    'Additional Material 
#Region "Additional Material"
#End Region


#Region "By Products"

#End Region

#Region "Additional Material Information"
#End Region

#Region "Walls and Openings"

#End Region

#Region "Heat Recovery and Preheating"
#End Region


#End Region

#Region "Class Property"

#Region "Equipement Property"

    ''' <summary>
    ''' The Obsolete attribute makes any use raise a compiler warning. The getter always returns
    ''' Nothing and the setter discards its value, so callers must cope with a Nothing Pressure.
    ''' </summary>
    <Obsolete("Air Injection Pressure n'est plus disponible dans DirectFurnace")> _
    Public Property AirInjectionPressure() As Pressure Implements IDirectFurnace.AirInjectionPressure
        Get
            Return Nothing
        End Get
        Set(ByVal value As Pressure)
        End Set
    End Property

    ''' <summary>
    ''' This follows the same inert pattern as AirInjectionPressure and exists because it implements
    ''' IDirectFurnace.O2InjectionPressure. It returns Nothing and ignores every assignment.
    ''' </summary>
    <Obsolete("O2 injection pressure n'est plus disponible dans DirectFurnace")> _
    Public Property O2InjectionPressure() As Pressure Implements IDirectFurnace.O2InjectionPressure
        Get
            Return Nothing
        End Get
        Set(ByVal value As Pressure)
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Like every settable property in this class, the setter stores the value unchecked and then
    ''' raises NotifyPropertyChanged. The string passed is the property's own name, and nothing ties
    ''' the two together at compile time, so keep them in step by hand when renaming.
    ''' </summary>
    Public Property Description() As String Implements IDirectFurnace.Description
        Get
            Return mstrDescription
        End Get
        Set(ByVal value As String)
            mstrDescription = value
            ' The notification is raised even when the new value equals the old one, because no
            ' comparison is made first.
            NotifyPropertyChanged("Description")
        End Set
    End Property

#Region "Air and O2 Injection"


    ''' <summary>
    ''' Injection values are stored whether or not IsInjectingAir is set; that flag does not clear
    ''' or gate these fields.
    ''' </summary>
    Public Property AirInjectionFlowrate() As MassFlow Implements IDirectFurnace.AirInjectionFlowrate
        Get
            Return mobjAirInjectionFlowrate
        End Get
        Set(ByVal value As MassFlow)
            mobjAirInjectionFlowrate = value
            NotifyPropertyChanged("AirInjectionFlowrate")
        End Set
    End Property


    ''' <summary>
    ''' Absolute humidity uses the Humidity unit type, while the material's HumidityIn and
    ''' HumidityOut use DryWet.
    ''' </summary>
    Public Property AirInjectionAbsoluteHumidity() As Humidity Implements IDirectFurnace.AirInjectionAbsoluteHumidity
        Get
            Return mobjAirInjectionAbsoluteHumidity
        End Get
        Set(ByVal value As Humidity)
            mobjAirInjectionAbsoluteHumidity = value
            NotifyPropertyChanged("AirInjectionAbsoluteHumidity")
        End Set
    End Property

    Public Property AirInjectionTemperature() As Temperature Implements IDirectFurnace.AirInjectionTemperature
        Get
            Return mobjAirInjectionTemperature
        End Get
        Set(ByVal value As Temperature)
            mobjAirInjectionTemperature = value
            NotifyPropertyChanged("AirInjectionTemperature")
        End Set
    End Property
#End Region

#Region "Electric Rated power"

    ''' <summary>
    ''' IsUsingElectricity reads this value together with ElectricRatedPowerPercentage. Both must be
    ''' valid and positive before the furnace counts as using electricity.
    ''' </summary>
    Public Property ElectricRatedPower() As HeatLoad Implements IDirectFurnace.ElectricRatedPower
        Get
            Return mobjElectricRatedPower
        End Get
        Set(ByVal value As HeatLoad)
            mobjElectricRatedPower = value
            NotifyPropertyChanged("ElectricRatedPower")
        End Set
    End Property

    ''' <summary>
    ''' This is a plain Decimal with no unit object; the matching templates hard-code a % sign after
    ''' the bounds.
    ''' </summary>
    Public Property ElectricRatedPowerPercentage() As Decimal Implements IDirectFurnace.ElectricRatedPowerPercentage
        Get
            Return mdecElectricRatedPowerPercentage
        End Get
        Set(ByVal value As Decimal)
            mdecElectricRatedPowerPercentage = value
            NotifyPropertyChanged("ElectricRatedPowerPercentage")
        End Set
    End Property
#End Region

#Region "Fluegas Composition"

    ''' <summary>
    ''' Each flue-gas component is a DryWet value. The five setters notify only under their own
    ''' names and do not check that the components fit together.
    ''' </summary>
    Public Property FluegasPercentageCO2() As DryWet Implements IDirectFurnace.FluegasPercentageCO2
        Get
            Return mobjFluegasPercentageCO2
        End Get
        Set(ByVal value As DryWet)
            mobjFluegasPercentageCO2 = value
            NotifyPropertyChanged("FluegasPercentageCO2")
        End Set
    End Property


    Public Property FluegasPercentageH2O() As DryWet Implements IDirectFurnace.FluegasPercentageH2O
        Get
            Return mobjFluegasPercentageH2O
        End Get
        Set(ByVal value As DryWet)
            mobjFluegasPercentageH2O = value
            NotifyPropertyChanged("FluegasPercentageH2O")
        End Set
    End Property


    Public Property FluegasPercentageCO() As DryWet Implements IDirectFurnace.FluegasPercentageCO
        Get
            Return mobjFluegasPercentageCO
        End Get
        Set(ByVal value As DryWet)
            mobjFluegasPercentageCO = value
            NotifyPropertyChanged("FluegasPercentageCO")
        End Set
    End Property

    Public Property FluegasPercentageH2() As DryWet Implements IDirectFurnace.FluegasPercentageH2
        Get
            Return mobjFluegasPercentageH2
        End Get
        Set(ByVal Value As DryWet)
            mobjFluegasPercentageH2 = Value
            NotifyPropertyChanged("FluegasPercentageH2")
        End Set
    End Property

    Public Property FluegasPercentageO2() As DryWet Implements IDirectFurnace.FluegasPercentageO2
        Get
            Return mobjFluegasPercentageO2
        End Get
        Set(ByVal value As DryWet)
            mobjFluegasPercentageO2 = value
            NotifyPropertyChanged("FluegasPercentageO2")
        End Set
    End Property

#End Region

#Region "Flue Gas"

    ''' <summary>
    ''' None of the constants holds a message template for flue gas pressure, unlike flue gas
    ''' temperature.
    ''' </summary>
    Public Property FluegasPressure() As Pressure Implements IDirectFurnace.FluegasPressure
        Get
            Return mobjFluegasPressure
        End Get
        Set(ByVal value As Pressure)
            mobjFluegasPressure = value
            NotifyPropertyChanged("FluegasPressure")
        End Set
    End Property

    Public Property FluegasTemperature() As Temperature Implements IDirectFurnace.FluegasTemperature
        Get
            Return mobjFluegasTemperature
        End Get
        Set(ByVal value As Temperature)
            mobjFluegasTemperature = value
            NotifyPropertyChanged("FluegasTemperature")
        End Set
    End Property

#End Region

#Region "Fusing Material"


#Region "Burners"

    ''' <summary>
    ''' The getter returns the stored list itself, so Add or Remove on it changes this furnace's
    ''' burners without raising a Burners notification. Only assigning a new list raises one.
    ''' </summary>
    Public Property Burners() As List(Of BurnerInformation) Implements IDirectFurnace.Burners
        Get
            Return marrBurners
        End Get
        Set(ByVal value As List(Of BurnerInformation))
            ' Nothing is accepted here; IsUsingFossilFuels treats a Nothing list the same as an
            ' empty one.
            marrBurners = value
            NotifyPropertyChanged("Burners")
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Fusing data are kept regardless of IsFusing; changing that flag does not reset them.
    ''' </summary>
    Public Property FusingLatentHeat() As LatentHeat Implements IDirectFurnace.FusingLatentHeat
        Get
            Return mobjFusingLatentHeat
        End Get
        Set(ByVal value As LatentHeat)
            mobjFusingLatentHeat = value
            NotifyPropertyChanged("FusingLatentHeat")
        End Set
    End Property

    Public Property FusingTemperature() As Temperature Implements IDirectFurnace.FusingTemperature
        Get
            Return mobjFusingTemperature
        End Get
        Set(ByVal value As Temperature)
            mobjFusingTemperature = value
            NotifyPropertyChanged("FusingTemperature")
        End Set
    End Property

    Public Property IsFusing() As Boolean Implements IDirectFurnace.IsFusing
        Get
            Return mboolIsFusing
        End Get
        Set(ByVal value As Boolean)
            mboolIsFusing = value
            NotifyPropertyChanged("IsFusing")
        End Set
    End Property

    ''' <summary>
    ''' The value is worked out from the by-product category on each read. For example, the Fusion
    ''' category gives True and any other enum value gives False. It raises no notification itself,
    ''' so listeners must react to the ByProductCategory change instead.
    ''' </summary>
    Public ReadOnly Property IsByProductFusing() As Boolean Implements IDirectFurnace.IsByProductFusing
        Get
            Return Me.menumByProductCategory = enumFurnaceMaterialFusionType.Fusion
        End Get
    End Property

#Region "Rated Power"

    Public Property IsInjectingAir() As Boolean Implements IDirectFurnace.IsInjectingAir
        Get
            Return mboolIsInjectingAir
        End Get
        Set(ByVal value As Boolean)
            mboolIsInjectingAir = value
            NotifyPropertyChanged("IsInjectingAir")
        End Set
    End Property

    Public Property IsInjectingO2() As Boolean Implements IDirectFurnace.IsInjectingO2
        Get
            Return mboolIsInjectingO2
        End Get
        Set(ByVal value As Boolean)
            mboolIsInjectingO2 = value
            NotifyPropertyChanged("IsInjectingO2")
        End Set
    End Property

    ''' <summary>
    ''' True when either injection flag is set: air only, O2 only or both give True, and neither
    ''' gives False. Setting IsInjectingAir or IsInjectingO2 notifies only under that flag's name,
    ''' not HasGasInjection.
    ''' </summary>
    Public ReadOnly Property HasGasInjection() As Boolean Implements IDirectFurnace.HasGasInjection
        Get
            Return Me.mboolIsInjectingAir Or Me.mboolIsInjectingO2
        End Get
    End Property


    ''' <summary>
    '''  REMOVED
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Obsolete> _
    Public Property IsUsingAdditionalMaterial() As Boolean Implements IDirectFurnace.IsUsingAdditionalMaterial
        Get
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Read Only
    ''' Verifies is the ElectricRated device is used.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property IsUsingElectricity() As Boolean Implements IDirectFurnace.IsUsingElectricity
        Get
            ' Validity is tested first and OrElse stops at the first failure, so Value is called
            ' only on a power object that passed UnitUtil.IsValidNumber.
            If (Not Util.IsValidNumber(Me.mdecElectricRatedPowerPercentage) _
                OrElse Not UnitUtil.IsValidNumber(Me.mobjElectricRatedPower)) Then
                Return False
            Else
                ' Both values must be strictly positive, with power read in kilowatts. For
                ' example, 50% with 0 kW gives False, 50% with 200 kW gives True, and 0% with any
                ' power gives False.
                Return (Decimal.Compare(Me.mdecElectricRatedPowerPercentage, Decimal.Zero) > 0 _
                    AndAlso Decimal.Compare(Me.mobjElectricRatedPower.Value(HeatLoad.Unit.KiloWatt), Decimal.Zero) > 0)
            End If
        End Get

    End Property

    ''' <summary>
    ''' Verifies if Fossil fuels are used
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property IsUsingFossilFuels() As Boolean Implements IDirectFurnace.IsUsingFossilFuels
        Get
            ' A Nothing list and an empty list both mean no fossil fuels. The burners' contents
            ' are not inspected, so a single entry of any kind makes this True.
            If Me.marrBurners Is Nothing Then
                Return False
            Else
                Return (Me.marrBurners.Count > 0)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Verifies if Other Energy sources are used.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property IsUsingOtherEnergySources() As Boolean Implements IDirectFurnace.IsUsingOtherEnergySources
        Get
            ' Anything UnitUtil.IsValidNumber rejects counts as no other energy source. Otherwise
            ' the load must exceed zero kilowatts, so 0 kW gives False and 15 kW gives True.
            If (Not UnitUtil.IsValidNumber(Me.mobjOtherEnergySources)) Then
                Return False
            Else
                Return (Decimal.Compare(Me.mobjOtherEnergySources.Value(HeatLoad.Unit.KiloWatt), Decimal.Zero) > 0)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Verifies if steam is used
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property IsUsingSteam() As Boolean Implements IDirectFurnace.IsUsingSteam
        Get
            ' All four steam inputs must pass the validity checks, including superheat, even
            ' though superheat is not compared with zero afterwards.
            If (Not Util.IsValidNumber(Me.mdecSteamEfficiency) _
                OrElse Not UnitUtil.AreValidNumbers(Me.mobjSteamFlowRate, Me.mobjSteamPressure, Me.mobjSteamSuperheat)) Then
                Return False
            Else
                ' Only efficiency, flow rate (read in kg/s) and pressure (read in kPa) must be
                ' strictly positive; superheat may be zero. For example, 80% efficiency, 1.5 kg/s,
                ' 400 kPa and zero superheat give True, while the same values with 0 kPa give
                ' False.
                Return (Decimal.Compare(Me.mdecSteamEfficiency, Decimal.Zero) > 0 _
                    AndAlso Decimal.Compare(Me.mobjSteamFlowRate.Value(MassFlow.Unit.KiloPerSecond), Decimal.Zero) > 0 _
                    AndAlso Decimal.Compare(Me.mobjSteamPressure.Value(Pressure.Unit.KiloPascal), Decimal.Zero) > 0)
            End If
        End Get
    End Property

#Region "Furnace Condition"

    ''' <summary>
    ''' Furnace temperature and pressure are unit objects, and their BETWEEN templates expect both
    ''' bounds plus a suffix after a space.
    ''' </summary>
    Public Property FurnaceTemperature() As Temperature Implements IDirectFurnace.FurnaceTemperature
        Get
            Return mobjFurnaceTemperature
        End Get
        Set(ByVal value As Temperature)
            mobjFurnaceTemperature = value
            NotifyPropertyChanged("FurnaceTemperature")
        End Set
    End Property

    Public Property FurnacePressure() As Pressure Implements IDirectFurnace.FurnacePressure
        Get
            Return mobjFurnacePressure
        End Get
        Set(ByVal value As Pressure)
            mobjFurnacePressure = value
            NotifyPropertyChanged("FurnacePressure")
        End Set
    End Property

    ''' <summary>
    ''' Operating hours are a bare Decimal; the matching template formats only the two bounds.
    ''' </summary>
    Public Property OperatingHours() As Decimal Implements IDirectFurnace.OperatingHours
        Get
            Return mdecOperatingHours
        End Get
        Set(ByVal value As Decimal)
            mdecOperatingHours = value
            NotifyPropertyChanged("OperatingHours")
        End Set
    End Property

#End Region

#End Region

#Region "Gas / O2 injection "
    ''' <summary>
    ''' O2 injection values are kept even while IsInjectingO2 is False; HasGasInjection depends on
    ''' the flags, not on these values.
    ''' </summary>
    Public Property O2InjectionFlowrate() As MassFlow Implements IDirectFurnace.O2InjectionFlowrate
        Get
            Return mobjO2InjectionFlowrate
        End Get
        Set(ByVal value As MassFlow)
            mobjO2InjectionFlowrate = value
            NotifyPropertyChanged("O2InjectionFlowrate")
        End Set
    End Property
    ''' <summary>
    ''' Purity is a plain Decimal, yet its BETWEEN template still takes a third suffix argument,
    ''' placed after a space following the upper bound.
    ''' </summary>
    Public Property O2InjectionPurity() As Decimal Implements IDirectFurnace.O2InjectionPurity
        Get
            Return mdecO2InjectionPurity
        End Get
        Set(ByVal value As Decimal)
            mdecO2InjectionPurity = value
            NotifyPropertyChanged("O2InjectionPurity")
        End Set
    End Property
    Public Property O2InjectionTemperature() As Temperature Implements IDirectFurnace.O2InjectionTemperature
        Get
            Return mobjO2InjectionTemperature
        End Get
        Set(ByVal value As Temperature)
            mobjO2InjectionTemperature = value
            NotifyPropertyChanged("O2InjectionTemperature")
        End Set
    End Property
#End Region

#Region "Other Energy Source"

    ''' <summary>
    ''' IsUsingOtherEnergySources reads this value in kilowatts, and any positive load turns that
    ''' flag on.
    ''' </summary>
    Public Property OtherEnergySources() As HeatLoad Implements IDirectFurnace.OtherEnergySources
        Get
            Return mobjOtherEnergySources
        End Get
        Set(ByVal value As HeatLoad)
            mobjOtherEnergySources = value
            NotifyPropertyChanged("OtherEnergySources")
        End Set
    End Property

#End Region

#Region "Steam"

    ''' <summary>
    ''' IsUsingSteam checks the steam flow rate, pressure and superheat for validity, reading flow
    ''' in kg/s and pressure in kPa.
    ''' </summary>
    Public Property SteamFlowRate() As MassFlow Implements IDirectFurnace.SteamFlowRate
        Get
            Return mobjSteamFlowRate
        End Get
        Set(ByVal value As MassFlow)
            mobjSteamFlowRate = value
            NotifyPropertyChanged("SteamFlowRate")
        End Set
    End Property

    Public Property SteamPressure() As Pressure Implements IDirectFurnace.SteamPressure
        Get
            Return mobjSteamPressure
        End Get
        Set(ByVal value As Pressure)
            mobjSteamPressure = value
            NotifyPropertyChanged("SteamPressure")
        End Set
    End Property

    ''' <summary>
    ''' Superheat is held as a DeltaTemperature rather than a Temperature, which marks it as a
    ''' temperature difference, not an absolute level.
    ''' </summary>
    Public Property SteamSuperheat() As DeltaTemperature Implements IDirectFurnace.SteamSuperheat
        Get
            Return mobjSteamSuperheat
        End Get
        Set(ByVal value As DeltaTemperature)
            mobjSteamSuperheat = value
            NotifyPropertyChanged("SteamSuperheat")
        End Set
    End Property

#End Region

#Region "Aditional Material"
    ''' <summary>
    ''' CO2Released, COReleased and O2Released are bare Decimals with no unit object, and their
    ''' templates only report that the value is invalid.
    ''' </summary>
    Public Property CO2Released() As Decimal Implements IDirectFurnace.CO2Released
        Get
            Return mdecCO2Released
        End Get
        Set(ByVal value As Decimal)
            mdecCO2Released = value
            NotifyPropertyChanged("CO2Released")
        End Set
    End Property
    Public Property COReleased() As Decimal Implements IDirectFurnace.COReleased
        Get
            Return mdecCOReleased
        End Get
        Set(ByVal value As Decimal)
            mdecCOReleased = value
            NotifyPropertyChanged("COReleased")
        End Set
    End Property


    ''' <summary>
    ''' En KJ/(Kg*K)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CpIn() As SpecificHeat Implements IDirectFurnace.CpIn
        Get
            Return mobjCpIn
        End Get
        Set(ByVal value As SpecificHeat)
            mobjCpIn = value
            NotifyPropertyChanged("CpIn")
        End Set
    End Property
    ''' <summary>
    ''' En KJ/(kg * K)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CpOut() As SpecificHeat Implements IDirectFurnace.CpOut
        Get
            Return mobjCpOut
        End Get
        Set(ByVal value As SpecificHeat)
            mobjCpOut = value
            NotifyPropertyChanged("CpOut")
        End Set
    End Property
    ''' <summary>
    ''' In Kg/s
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property FlowLoadIn() As MassFlow Implements IDirectFurnace.FlowLoadIn
        Get
            Return mobjFlowLoadIn
        End Get
        Set(ByVal value As MassFlow)
            mobjFlowLoadIn = value
            NotifyPropertyChanged("FlowLoadIn")
        End Set
    End Property
    ''' <summary>
    ''' En kg/s
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property FlowLoadOut() As MassFlow Implements IDirectFurnace.FlowLoadOut
        Get
            Return mobjFlowLoadOut
        End Get
        Set(ByVal value As MassFlow)
            mobjFlowLoadOut = value
            NotifyPropertyChanged("FlowLoadOut")
        End Set
    End Property

    ''' <summary>
    ''' HumidityIn and HumidityOut are set independently. The rule that humidity in exceeds humidity
    ''' out exists only as a message template and is not enforced by these setters.
    ''' </summary>
    Public Property HumidityIn() As DryWet Implements IDirectFurnace.HumidityIn
        Get
            Return mobjHumidityIn
        End Get
        Set(ByVal value As DryWet)
            mobjHumidityIn = value
            NotifyPropertyChanged("HumidityIn")
        End Set
    End Property

    Public Property HumidityOut() As DryWet Implements IDirectFurnace.HumidityOut
        Get
            Return mobjHumidityOut
        End Get
        Set(ByVal value As DryWet)
            mobjHumidityOut = value
            NotifyPropertyChanged("HumidityOut")
        End Set
    End Property
    Public Property MaterialDescription() As String Implements IDirectFurnace.MaterialDescription
        Get
            Return mstrMaterialDescription
        End Get
        Set(ByVal value As String)
            mstrMaterialDescription = value
            NotifyPropertyChanged("MaterialDescription")
        End Set
    End Property

    ''' <summary>
    ''' This uses the LatentHeat type, the same as FusingLatentHeat, to hold energy released by the
    ''' reacting part of the material.
    ''' </summary>
    Public Property MaterialEnergyReleased() As LatentHeat Implements IDirectFurnace.MaterialEnergyReleased
        Get
            Return mobjMaterialEnergyReleased
        End Get
        Set(ByVal value As LatentHeat)
            mobjMaterialEnergyReleased = value
            NotifyPropertyChanged("MaterialEnergyReleased")
        End Set
    End Property

    ''' <summary>
    ''' The share of material that reacts is a bare Decimal; its BETWEEN template carries a literal
    ''' % and takes two arguments.
    ''' </summary>
    Public Property MaterialPercentageReacting() As Decimal Implements IDirectFurnace.MaterialPercentageReacting
        Get
            Return mdecMaterialPercentageReacting
        End Get
        Set(ByVal value As Decimal)
            mdecMaterialPercentageReacting = value
            NotifyPropertyChanged("MaterialPercentageReacting")
        End Set
    End Property

    ''' <summary>
    ''' Material type and by-product category are enums, and changing either raises only its own
    ''' notification.
    ''' </summary>
    Public Property MaterialType() As enumFurnaceMaterialType Implements IDirectFurnace.MaterialType
        Get
            Return menumMaterialType
        End Get
        Set(ByVal value As enumFurnaceMaterialType)
            menumMaterialType = value
            NotifyPropertyChanged("MaterialType")
        End Set
    End Property

    Public Property O2Released() As Decimal Implements IDirectFurnace.O2Released
        Get
            Return mdecO2Released
        End Get
        Set(ByVal value As Decimal)
            mdecO2Released = value
            NotifyPropertyChanged("O2Released")
        End Set
    End Property
#End Region

#Region "By-products"

    ''' <summary>
    ''' The preheating choice is an enum stored in its own field and has no effect on any by-product
    ''' field.
    ''' </summary>
    Public Property Preheating() As enumFurnacePreheating Implements IDirectFurnace.Preheating
        Get
            Return menumFurnacePreheating
        End Get
        Set(ByVal value As enumFurnacePreheating)
            menumFurnacePreheating = value
            NotifyPropertyChanged("Preheating")
        End Set
    End Property

    Public Property TemperatureIn() As Temperature Implements IDirectFurnace.TemperatureIn
        Get
            Return mobjTemperatureIn
        End Get
        Set(ByVal value As Temperature)
            mobjTemperatureIn = value
            NotifyPropertyChanged("TemperatureIn")
        End Set
    End Property

    Public Property TemperatureOut() As Temperature Implements IDirectFurnace.TemperatureOut
        Get
            Return mobjTemperatureOut
        End Get
        Set(ByVal value As Temperature)
            mobjTemperatureOut = value
            NotifyPropertyChanged("TemperatureOut")
        End Set
    End Property

#Region "By Products"

    ''' <summary>
    ''' The by-product flow rate is stored for every category, and its template reports a lower
    ''' bound with the suffix placed right after it.
    ''' </summary>
    Public Property ByProductFlowrate() As MassFlow Implements IDirectFurnace.ByProductFlowrate
        Get
            Return mobjByProductFlowrate
        End Get
        Set(ByVal Value As MassFlow)
            mobjByProductFlowrate = Value
            NotifyPropertyChanged("ByProductFlowrate")
        End Set
    End Property

    ''' <summary>
    ''' This is stored for every category; nothing here clears it when the category is not Fusion.
    ''' </summary>
    Public Property ByProductFusionTemperature() As Temperature Implements IDirectFurnace.ByProductFusionTemperature
        Get
            Return mobjByProductFusionTemperature
        End Get
        Set(ByVal value As Temperature)
            mobjByProductFusionTemperature = value
            NotifyPropertyChanged("ByProductFusionTemperature")
        End Set
    End Property

    ''' <summary>
    ''' IsByProductFusing reads this field directly, so assigning a new category changes that flag's
    ''' result at once.
    ''' </summary>
    Public Property ByProductCategory() As enumFurnaceMaterialFusionType Implements IDirectFurnace.ByProductCategory
        Get
            Return menumByProductCategory
        End Get
        Set(ByVal value As enumFurnaceMaterialFusionType)
            menumByProductCategory = value
            NotifyPropertyChanged("ByProductCategory")
        End Set
    End Property

    Public Property ByProductFusingLatentHeat() As LatentHeat Implements IDirectFurnace.ByProductFusingLatentHeat
        Get
            Return mobjByProductFusingLatentHeat
        End Get
        Set(ByVal value As LatentHeat)
            mobjByProductFusingLatentHeat = value
            NotifyPropertyChanged("ByProductFusingLatentHeat")
        End Set
    End Property

    ''' <summary>
    ''' This property is declared Private but implements IDirectFurnace.ByProductHeatCapacitySolid,
    ''' so outside code can reach it only through an IDirectFurnace reference, not through a
    ''' DirectFurnace variable.
    ''' </summary>
    Private Property ByProductHeatCapacitySolid() As SpecificHeat Implements IDirectFurnace.ByProductHeatCapacitySolid
        Get
            Return Me.mobjByProductHeatCapacitySolid
        End Get
        Set(ByVal value As SpecificHeat)
            mobjByProductHeatCapacitySolid = value
            NotifyPropertyChanged("ByProductHeatCapacitySolid")
        End Set
    End Property

    ''' <summary>
    ''' The outlet heat capacity is public, unlike the solid one above, and uses the same
    ''' SpecificHeat type with the same unchecked store-then-notify setter.
    ''' </summary>
    Public Property ByProductHeatCapacityOutlet() As SpecificHeat Implements IDirectFurnace.ByProductHeatCapacityOutlet
        Get
            Return mobjByProductHeatCapacityOutlet
        End Get
        Set(ByVal value As SpecificHeat)
            mobjByProductHeatCapacityOutlet = value
            NotifyPropertyChanged("ByProductHeatCapacityOutlet")
        End Set
    End Property

#End Region

#End Region

#End Region

#End Region

End Class

End Namespace
