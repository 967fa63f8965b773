#Region "Imports"

Imports GalviNor.Combustion.Fuel, GalviNor.Units
Imports System.Xml.Serialization

#End Region

#Region "Base Class"

#Region "Enum"

''' <summary>
''' Define tickoff combustion air
''' </summary>
<Serializable()>
Public Enum TickOff
    ''' <summary>
    ''' No is 0, the default of an unassigned TickOff field.
    ''' </summary>
    No = 0
    YesSource = 1
    YesDemand = 2
End Enum

#End Region

#Region "Interface Class"

''' <summary>
''' Define the combustion parameters and results.
''' </summary>
Public Interface ICombustion
    Inherits INameID, ICloneable, IEquatable(Of ICombustion)

#Region "Properties"

    Property AshesTemperature As Temperature
    Property AtomizationRatioPerKgOfFuel As Decimal
    Property COLevelType As CombustionAirCO
    Property COLevel As Decimal
    Property EconomizerAirPreheatingAirTemperature As Temperature
    Property EconomizerAirPreheatingFinalTemperatureSelected As EconomizerAirPreheatingFinalTemperatureSelection
    Property EconomizerAirPreheatingFluegasTemperature As Temperature
    Property ExcessAir As Decimal
    Property ExcessAirCalculation As ExcessAirCalculation
    Property FlueGasO2Percentage As Decimal
    Property FlueGasTemperatureBeforeAirHeater As Temperature
    Property FlueGasTemperatureBeforeLoadPreheater As Temperature
    Property Fuel As AFuel
    Property HeatSource As HeatSource
    Property Humidity As AirSteam.Units.Humidity
    Property InitialTemperature As Temperature
    Property IsUsingEconomizerAirPreheating As Boolean
    Property IsUsingLoadPreheater As Boolean
    Property IsUsingOtherHeatRecoveryAirPreheating As Boolean
    Property IsUsingSteamAirPreheating As Boolean
    Property IsValid As Boolean
    Property OtherHeatRecoveryAirPreheatingFinalTemperature As Temperature
    Property RatioRayonnement As Decimal
    Property SourceName As String
    Property SteamAirPreheatingFinalTemperature As Temperature
    Property IsUsingEconomizerFlueGasTemperature As Boolean
    ''' <summary>
    ''' The read-only members below are results of the settable inputs above and have no setter.
    ''' </summary>
    ReadOnly Property AirAbsoluteHumidity As Decimal
    ReadOnly Property EconomizerAirPreheatingInitialTemperature As Temperature
    ReadOnly Property Efficiency As FuelEfficiencyResults
    ReadOnly Property Fluegas As FlueGasMassFlowRatio
    ReadOnly Property FluegasFinalTemperature As Temperature
    ReadOnly Property HasNoPreheating As Boolean
    ''' <summary>
    ''' Reports whether the final flue gas temperature may be edited; changes still go through
    ''' the set methods, never a property setter.
    ''' </summary>
    ReadOnly Property IsFluegasFinalTemperatureReadOnly As Boolean
    ReadOnly Property IsFuelPropertiesCalculated As Boolean
    ReadOnly Property IsUsingPreheating As Boolean
    ReadOnly Property OtherHeatRecoveryAirPreheatingInitialTemperature As Temperature
    ReadOnly Property SteamAirPreheatingInitialTemperature As Temperature
    ReadOnly Property SteamAirPreheatingFlowrate As SteamProduction

#End Region

#Region "Methods"

    Function CalculateAirHeaterExchanger() As HeatExchangerCalculationResults
    Sub CalculateFuelPropertiesRatios()
    Sub SetEconomizerFluegasFinalTemperature(ByVal temperatureEconomizer As Temperature)
    ''' <summary>
    ''' FluegasFinalTemperature has no setter, so the final flue gas temperature can only be
    ''' changed through this method or the economizer variant.
    ''' </summary>
    Sub SetFluegasFinalTemperature(ByVal value As Temperature)

#End Region

End Interface

#End Region

#End Region

Namespace Fuel
#Region "Base Class"

#Region "Enum"

    ''' <summary>
    ''' Define if the fuel must be calculated on a dry or wet base or is not used for the fuel calculation
    ''' </summary>
    Public Enum WetDryOrNone
        ''' <summary>
        ''' None is 0, the default of any unassigned WetDryOrNone field, so a fuel whose basis was
        ''' never set counts as not used for the fuel calculation.
        ''' </summary>
        None = 0
        Dry = 1
        Wet = 2
    End Enum

#End Region

#Region "Interface Class"

#Region "Fuel"
    ''' <summary>
    ''' Interface INameID with Name and ID
    ''' </summary>
    <XmlInclude(GetType(Fuel.GasFuel))> _
    <XmlInclude(GetType(Fuel.SolidFuel))> _
    <XmlInclude(GetType(Fuel.ElectricFuel))> _
    Public Interface INameID
        ''' <summary>
        ''' INameID is the root shared by fuels and combustion setups, so it lists the concrete fuel
        ''' classes for XmlSerializer too.
        ''' </summary>
        Property Name() As String
        Property ID() As Guid
    End Interface


    ''' <summary>
    ''' Interface declaration for the solid fuels.
    ''' </summary>
    <XmlInclude(GetType(Fuel.SolidFuel))> _
    Public Interface ISolidFuel
        Inherits IFuel

#Region "Properties"

        Property IsDryBase() As Boolean

#End Region

    End Interface

    ''' <summary>
    ''' Define the base object to be used for the fuels.
    ''' </summary>
    <XmlInclude(GetType(Fuel.GasFuel))> _
    <XmlInclude(GetType(Fuel.SolidFuel))> _
    <XmlInclude(GetType(Fuel.ElectricFuel))> _
    <XmlInclude(GetType(Fuel.MixedFuelFlow))> _
    <XmlInclude(GetType(Fuel.MixedFuelPercentage))> _
    Public Interface IFuel
        Inherits INameID, ICloneable

#Region "Properties"

        ''' <summary>
        ''' Name index to reconginse the fuelName.
        ''' </summary>
        Property NameIndex As Integer

        Property Category As String

        ''' <summary>
        ''' Define if the fuel was customize or not.
        ''' 0 = Fuel Prototypes (Library)
        ''' 1 = Fuel Customized (When the prototype has been modified)
        ''' </summary>
        Property CategoryIndex As Integer

        ''' <summary>
        ''' Define an ID to a Fuel Prototype.
        ''' This ID will stay the same when the fuel will be customize.
        ''' </summary>
        Property PrototypeID() As Guid

        ''' <summary>
        ''' Define if the fuel is selected or not when calculate the properties of the mix fuel.
        ''' </summary>
        Property Selected As Boolean

        ''' <summary>
        ''' Define the Fuel Cost
        ''' </summary>
        Property Cost As EnergyCost
        ''' <summary>
        ''' Define the Fuel Density
        ''' </summary>
        Property Density As Density

        ''' <summary>
        ''' Define if the HHV is from a custom data or calculated
        ''' </summary>
        Property HasCustomHHV As Boolean

        ''' <summary>
        ''' Define if the LHV is from a custom data or calculated
        ''' </summary>
        Property HasCustomLHV As Boolean

        ''' <summary>
        ''' Define the HHV (Higher Heat Value) per LhtUnit
        ''' </summary>
        Property HHV As LatentHeat
        ''' <summary>
        ''' Define the LHV (Lower Heat Value) per LhtUnit
        ''' </summary>
        Property LHV As LatentHeat

        ''' <summary>
        ''' calculate the HHV
        ''' </summary>
        Function CalculateHHV() As LatentHeat

        ''' <summary>
        ''' calculate the LHV
        ''' </summary>
        Function CalculateLHV() As LatentHeat

        ''' <summary>
        ''' Pairs with CO2 the way HasCustomHHV pairs with HHV: true means CO2 holds user data
        ''' instead of the result of CalculateCO2Emissions.
        ''' </summary>
        Property HasCustomCO2 As Boolean

        Property CO2 As Co2Ratio

        Function CalculateCO2Emissions() As Co2Ratio
        Function CalculateDensity() As Density

        ''' <summary>
        ''' Define if the propeties have been updated or set by the user
        ''' </summary>
        Property IsCustom As Boolean

        ''' <summary>
        ''' Define the common fuelProperties for every type of fuels
        ''' </summary>
        Property Properties As FuelProperties

#End Region

    End Interface

    ''' <summary>
    ''' XmlInclude registers the concrete class for XmlSerializer; a new gas fuel class needs its
    ''' own entry here as well as on IFuel and INameID.
    ''' </summary>
    <XmlInclude(GetType(Fuel.GasFuel))>
    Public Interface IGasFuel
        Inherits IFuel

        Property GasProperties As FuelGasProperties
        ''' <summary>
        ''' Pairs with Density: true means Density holds user data instead of the result of
        ''' CalculateDensity.
        ''' </summary>
        Property HasCustomDensity As Boolean
    End Interface

    ''' <summary>
    ''' Define the boject to be used for the mixed fuel
    ''' </summary>
    Public Interface IMixFuel
        Inherits IFuel

#Region "Methods"
        Function Contains(ByVal name As String) As Boolean
#End Region

#Region "Properties"
        ''' <summary>
        ''' Pairs with Cost: true means Cost holds user data instead of the result of CalculateCost.
        ''' </summary>
        Property HasCustomCost As Boolean

        Property HasCustomDensity As Boolean
        Function CalculateCost() As EnergyCost
        ReadOnly Property MIN_TOTAL() As Decimal
        ReadOnly Property MAX_TOTAL() As Decimal
#End Region
    End Interface

    Public Interface IMixedFuelFlow
        Inherits IMixFuel

#Region "Methods"
        ''' <summary>
        ''' The flow is optional and defaults to Nothing, so implementations receive Nothing
        ''' whenever a caller adds or updates a fuel without stating its flow.
        ''' </summary>
        Sub AddUpdateFuel(ByVal fuel As IFuel, Optional ByVal flow As AbstractVolumeFlow = Nothing)
#End Region

#Region "Properties"
        ReadOnly Property MixList() As FuelMixFlowList
#End Region
    End Interface

    Public Interface IMixedFuelPercentage
        Inherits IMixFuel

#Region "Methods"
        ''' <summary>
        ''' An omitted percentage arrives as -1D rather than 0D, so an explicit zero share stays
        ''' distinguishable from a share that was not given.
        ''' </summary>
        Sub AddUpdateFuel(ByVal fuel As IFuel, Optional ByVal percentage As Decimal = -1D)
#End Region

#Region "Properties"
        ReadOnly Property MixList() As FuelMixPercentList
#End Region

    End Interface

#End Region

#End Region

#End Region
End Namespace
