' Models one fuel-fired combustion case. It turns fuel, combustion air temperature and humidity,
' CO level, excess air or flue-gas O2, flue gas temperatures and up to three air preheating stages
' into flue gas mass-flow ratios, heat losses, credits and an efficiency result. Most input
' setters raise the _HasChanged flag. Reading Efficiency or Fluegas while the flag is raised runs
' CalculateFuelPropertiesRatios, which rebuilds molar ratios, solves excess air, then recomputes
' flue gas properties, losses and credits in a fixed order, and only then clears the flag. Several
' helpers return cached fields whenever the flag is clear, so they produce fresh values only
' inside that pipeline. Air passes the preheaters in the order other heat recovery, steam,
' economizer, and each stage's inlet is the outlet of the stage before it.
Imports GalviNor.Units
Imports GalviNor.Combustion.Fuel

<Serializable()> _
Public Class Combustion
    Implements ICombustion

#Region " Constructor "
#Region " Shared "
    ''' <summary>
    ''' Property calculators shared by every instance. The air enthalpy, Cp and humidity values and
    ''' the steam Cp, enthalpy, volume and saturation values used in the calculations are looked up
    ''' through these two objects.
    ''' </summary>
    Private Shared AirProp As New AirSteam.AirProperties
    Private Shared SteamProp As New AirSteam.SteamProperties

    Private Const STR_FLUE_GAS_TEMP_OUTSIDE_EXPECTED_RANGE As Integer = 1009
    Private Const STR_FLUE_GAS_TEMP_INVALID As Integer = 1010
    Private Const STR_EXCESS_AIR_PERCENT_0_TO_100 As Integer = 1015
    Private Const STR_EXCESS_AIR_INVALID As Integer = 1016
    Private Const STR_FLUE_GAS_TEMP_AFTER_ECONOMIZER_OUTSIDE_EXPECTED_RANGE As Integer = 1017
    Private Const STR_FLUE_GAS_TEMP_AFTER_ECONOMIZER_BELOW_ACID_DEW_POINT As Integer = 1018
    Private Const STR_FLUE_GAS_COMBUSTION_TEMP_AFTER_ECONOMIZER_INVALID As Integer = 1019
    Private Const STR_COMBUSTION_AIR_INIT_TEMP_LOWER_THAN As Integer = 1105
    Private Const STR_COMBUSTION_AIR_INIT_TEMP_INVALID As Integer = 1106
    Private Const STR_COMBUSTION_AIR_FINAL_TEMP_LOWER_THAN As Integer = 1107
    Private Const STR_COMBUSTION_AIR_FINAL_TEMP_INVALID As Integer = 1108
    Private Const STR_COMBUSTION_AIR_RELATIVE_HUMIDITY_OUT_OF_RANGE As Integer = 1109
    Private Const STR_COMBUSTION_AIR_RELATIVE_HUMIDITY_INVALID As Integer = 1110
    Private Const STR_COMBUSTION_AIR_INIT_TEMP_HIGHER_THAN_FINAL_TEMP As Integer = 1111
    Private Const STR_COMBUSTION_AIR_INIT_TEMP_HIGHER_THAN_ As Integer = 1145
    Private Const STR_COMBUSTION_AIR_FINAL_TEMP_HIGHER_THAN_ As Integer = 1146

    ''' <summary>
    ''' Read only by CalculateRatioLossesCarbonMonoxide, where the product of CO moles, this
    ''' molecular weight and this calorific value is divided by the fuel HHV.
    ''' </summary>
    Private Const CARBON_MONOXIDE_CALORIFIC_VALUE As Decimal = 10111D
    Private Const CARBON_MONOXIDE_MOLECULAR_WEIGHT As Decimal = 28.01D
    ''' <summary>
    ''' Pressure passed to the steam property calls in CalculateCpWetFluegas when the gas is above
    ''' 100 °C. At or below 100 °C a saturation pressure is used instead.
    ''' </summary>
    Private Const PRESSION_ATMOSPHERIQUE_NORMALE As Decimal = 1.01325D
#End Region

    ''' <summary>
    ''' Builds a usable default case: natural gas, 25 °C air at 50 % relative humidity, CO 100, 3.1
    ''' % O2 with 17.4 % excess air in wet-O2 mode, and flue gas at 228 °C before the feedwater
    ''' economizer, 200 °C before the air heater and 160 °C final. All preheaters and the load
    ''' preheater start off, and cached results are reset. Because the flag starts False, reading
    ''' Efficiency returns the reset results until an input setter raises the flag.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        _COLevel = 100
        _FlueGasO2Percentage = 3.1
        _ExcessAir = 17.4
        _COLevelType = CombustionAirCO.COInFlueGasWet
        _ExcessAirCalculation = GalviNor.Combustion.ExcessAirCalculation.O2InFlueGasWet
        _Fuel = Nothing
        _InitialTemperature = New Temperature(25, Temperature.Unit.Celsius)
        ' The humidity is anchored to _InitialTemperature. The InitialTemperature setter moves
        ' this anchor whenever the air temperature changes.
        _Humidity = New AirSteam.Units.Humidity(50, AirSteam.Units.Humidity.Unit.RelativeHumidity, _InitialTemperature)
        _AshesTemperature = New Temperature(25, Temperature.Unit.Celsius)
        _FlueGasTemperatureBeforeAirHeater = New Temperature(200, Temperature.Unit.Celsius)
        _FlueGasFinalTemperature = New Temperature(160, Temperature.Unit.Celsius)
        _FlueGasTemperatureBeforeFeedwaterEconomizer = New Temperature(228, Temperature.Unit.Celsius)
        _EconomizerFlueGasTemperature = Nothing
        _SourceName = ""
        _Efficiency = FuelEfficiencyResults.Reset()
        _MolarRatios = MolarRatios.Reset()
        _OxygenRequirements = OxygenRequirements.Reset()
        _Fluegas = FlueGasMassFlowRatio.Reset()
        _MolarExcessAirFlow = Nothing
        _RatioExcessAirMassFlow = Nothing
        _RatioTotalMassAirFlow = Nothing
        _MolTotalFluegasDry = Nothing
        _Nitrogen = Nothing
        _AirAbsoluteHumidity = Nothing
        _WaterFromExcessAir = Nothing
        _CpWetFluegas = Nothing
        _CpDryFlueGas = Nothing
        _LossesResidue = Nothing
        _LossesCarbonMonoxide = Nothing
        _AirFinalTemperature = Nothing
        _RatioLossesDryGas = Nothing
        _AbsoluteHumidityFluegas = Nothing
        _RatioLossesLatentHeat = Nothing
        _RatioLossesCarbonMonoxide = Nothing
        _IsUsingOtherHeatRecovery = False
        _OtherHeatRecoveryFinalTemperature = New Temperature(0, Temperature.Unit.Celsius)
        _IsUsingSteamPreheating = False
        _SteamPreheatingFinalTemperature = New Temperature(0, Temperature.Unit.Celsius)
        _SteamPreheatingFlowrate = New SteamProduction(0, 2257, SteamProduction.Unit.KiloPerSecond)
        _EconomizerAirPreheatingFinalTemperatureSelected = EconomizerAirPreheatingFinalTemperatureSelection.FluegasTemperature
        _EconomizerAirPreheatingAirFinalTemperature = New Temperature(0, Temperature.Unit.Celsius)
        _EconomizerAirPreheatingFluegasTemperature = New Temperature(0, Temperature.Unit.Celsius)
        _IsUsingLoadPreheater = False
        _AtomizationRatioPerKgOfFuel = Nothing
        _RatioRayonnement = Nothing
        _HasChanged = False
        _IsUsingEconomizerFlueGasTemperature = False
        Name = ""
        ID = Guid.NewGuid
        IsValid = True
        _Fuel = Fuels.NaturalGas
        _IsFlueGasAdjusted = False
    End Sub

    Public Sub New(ByVal name As String)
        Me.New()
        Me.Name = name
    End Sub

    ''' <summary>
    ''' Copies another case. Inputs come through the ICombustion interface and temperature objects
    ''' are taken through Clone. When the source is also a Combustion, the private preheater
    ''' temperatures, cached intermediate results and its dirty flag are copied as well, so an
    ''' up-to-date source gives an up-to-date copy. For any other ICombustion the flag stays True
    ''' and the copy recalculates on first read.
    ''' </summary>
    Protected Sub New(ByVal value As ICombustion)
        Me.New(value.Name)

        ID = value.ID
        IsValid = value.IsValid

        _HasChanged = True
        If Not value.Fuel Is Nothing Then
            _Fuel = value.Fuel.Clone
        End If
        _COLevel = value.COLevel
        _FlueGasO2Percentage = value.FlueGasO2Percentage
        _ExcessAir = value.ExcessAir
        _COLevelType = value.COLevelType
        _ExcessAirCalculation = value.ExcessAirCalculation

        'Preheating
        _HeatSource = value.HeatSource
        _IsUsingEconomizerAirPreheating = value.IsUsingEconomizerAirPreheating
        _EconomizerAirPreheatingFinalTemperatureSelected = value.EconomizerAirPreheatingFinalTemperatureSelected
        'Boiler
        _IsUsingLoadPreheater = value.IsUsingLoadPreheater
        _AtomizationRatioPerKgOfFuel = value.AtomizationRatioPerKgOfFuel
        _RatioRayonnement = value.RatioRayonnement

        _Efficiency = value.Efficiency.Clone
        _Fluegas = value.Fluegas.Clone

        _SourceName = value.SourceName

        _AirAbsoluteHumidity = value.AirAbsoluteHumidity
        _IsUsingEconomizerFlueGasTemperature = value.IsUsingEconomizerFlueGasTemperature


        ' Clone Temperatures
        If Not value.Fuel Is Nothing Then
            _Fuel = value.Fuel.Clone
        End If
        If Not value.InitialTemperature Is Nothing Then
            _InitialTemperature = value.InitialTemperature.Clone
        End If
        If Not value.Humidity Is Nothing Then
            _Humidity = value.Humidity.Clone
        End If
        If Not value.AshesTemperature Is Nothing Then
            _AshesTemperature = value.AshesTemperature.Clone
        End If
        If Not value.FlueGasTemperatureBeforeAirHeater Is Nothing Then
            _FlueGasTemperatureBeforeAirHeater = value.FlueGasTemperatureBeforeAirHeater.Clone
        End If
        If Not value.FluegasFinalTemperature Is Nothing Then
            _FlueGasFinalTemperature = value.FluegasFinalTemperature.Clone
        End If
        If Not value.EconomizerAirPreheatingFluegasTemperature Is Nothing Then
            _EconomizerAirPreheatingFluegasTemperature = value.EconomizerAirPreheatingFluegasTemperature.Clone
        End If
        ' Both flags are set here so that a source that is not a Combustion leaves the copy marked
        ' for recalculation. The Combustion branch below overwrites both.
        _IsFlueGasAdjusted = False
        _HasChanged = True
        If TypeOf value Is Combustion Then
            ' The cast reaches private fields that ICombustion does not expose.
            Dim val As Combustion = value
            If Not val._FlueGasTemperatureBeforeFeedwaterEconomizer Is Nothing Then
                _FlueGasTemperatureBeforeFeedwaterEconomizer = val._FlueGasTemperatureBeforeFeedwaterEconomizer.Clone
            End If
            If Not val._EconomizerFlueGasTemperature Is Nothing Then
                _EconomizerFlueGasTemperature = val._EconomizerFlueGasTemperature.Clone
            End If
            If Not val._OtherHeatRecoveryFinalTemperature Is Nothing Then
                _OtherHeatRecoveryFinalTemperature = val._OtherHeatRecoveryFinalTemperature.Clone
            End If
            If Not val._SteamPreheatingFinalTemperature Is Nothing Then
                _SteamPreheatingFinalTemperature = val._SteamPreheatingFinalTemperature.Clone
            End If
            If Not val._SteamPreheatingFlowrate Is Nothing Then
                _SteamPreheatingFlowrate = val._SteamPreheatingFlowrate.Clone
            End If
            If Not val._EconomizerAirPreheatingAirFinalTemperature Is Nothing Then
                _EconomizerAirPreheatingAirFinalTemperature = val._EconomizerAirPreheatingAirFinalTemperature.Clone
            End If

            _IsFlueGasAdjusted = val._IsFlueGasAdjusted
            _IsFuelPropertiesCalculated = val._IsFuelPropertiesCalculated

            _MolarRatios = val._MolarRatios.Clone
            _OxygenRequirements = val._OxygenRequirements
            _MolarExcessAirFlow = val._MolarExcessAirFlow
            _RatioExcessAirMassFlow = val._RatioExcessAirMassFlow
            _RatioTotalMassAirFlow = val._RatioTotalMassAirFlow
            _MolTotalFluegasDry = val._MolTotalFluegasDry
            _Nitrogen = val._Nitrogen
            _WaterFromExcessAir = val._WaterFromExcessAir
            _CpWetFluegas = val._CpWetFluegas
            _CpDryFlueGas = val._CpDryFlueGas
            _LossesResidue = val._LossesResidue
            _LossesCarbonMonoxide = val._LossesCarbonMonoxide
            _AirFinalTemperature = val._AirFinalTemperature
            _RatioLossesDryGas = val._RatioLossesDryGas
            _AbsoluteHumidityFluegas = val._AbsoluteHumidityFluegas
            _RatioLossesLatentHeat = val._RatioLossesLatentHeat
            _RatioLossesCarbonMonoxide = val._RatioLossesCarbonMonoxide
            _IsUsingOtherHeatRecovery = val._IsUsingOtherHeatRecovery
            _IsUsingSteamPreheating = val._IsUsingSteamPreheating

            ' Taken last so the copy's dirty state matches the source's. The cached results copied
            ' above are reused only when the source had no pending change.
            _HasChanged = val.HasChanged
        End If
    End Sub

#End Region

#Region " Properties "
    Private _ID As Guid
    Private _Name As String
    Private _IsValid As Boolean

    ''' <summary>
    ''' CO reading. CalculateRatioLossesCarbonMonoxide converts it with the dry-ppm-to-percent
    ''' conversion before using it.
    ''' </summary>
    Private _COLevel As Decimal

    ''' <summary>
    ''' Only one of these two values is the real input, as chosen by _ExcessAirCalculation. In the
    ''' two O2 modes CalculateExcessAir overwrites _ExcessAir from the O2 value.
    ''' ChangeExcessAirCalculation computes the other value when the mode is switched.
    ''' </summary>
    Private _FlueGasO2Percentage As Decimal
    Private _ExcessAir As Decimal
    Private _COLevelType As CombustionAirCO

    ' Initial Conditions
    Private _ExcessAirCalculation As ExcessAirCalculation
    ''' <summary>
    ''' Read through Properties and HHV by every calculation step, so the pipeline needs a fuel to
    ''' be set.
    ''' </summary>
    Private _Fuel As IFuel
    Private _HeatSource As HeatSource
    Private _InitialTemperature As Temperature
    Private _Humidity As AirSteam.Units.Humidity
    Private _AshesTemperature As Temperature

    ' Temperature
    Private _FlueGasTemperatureBeforeAirHeater As Temperature
    Private _FlueGasFinalTemperature As Temperature
    ''' <summary>
    ''' Flue gas temperature ahead of the feedwater economizer, set through
    ''' FlueGasTemperatureBeforeLoadPreheater. FlueGasTemperatureBeforeAirHeater returns it when
    ''' economizer air preheating is on without the load preheater.
    ''' </summary>
    Private _FlueGasTemperatureBeforeFeedwaterEconomizer As Temperature
    ''' <summary>
    ''' Override value set by SetEconomizerFluegasFinalTemperature. While
    ''' _IsUsingEconomizerFlueGasTemperature is True, FluegasFinalTemperature returns it ahead of
    ''' every other source.
    ''' </summary>
    Private _EconomizerFlueGasTemperature As Temperature
    Private _IsUsingEconomizerFlueGasTemperature As Boolean

    Private _SourceName As String

    ' Efficiency
    Private _Efficiency As FuelEfficiencyResults
    Private _MolarRatios As MolarRatios
    Private _OxygenRequirements As OxygenRequirements

    ' Fluegas
    Private _Fluegas As FlueGasMassFlowRatio
    Private _IsFlueGasAdjusted As Boolean

    ''' <summary>
    ''' Set True at the end of CalculateFuelPropertiesRatios and cleared by the fuel and excess-air
    ''' input setters. When it is False, CalculateEconomizerAirPreheaterFluegasFinalTemperature
    ''' rebuilds the flue gas mass flow first.
    ''' </summary>
    Private _IsFuelPropertiesCalculated As Boolean = False

    ' Other Heat Recovery
    Private _OtherHeatRecoveryFinalTemperature As Temperature

    ' Steam preheating
    Private _SteamPreheatingFinalTemperature As Temperature
    Private _SteamPreheatingFlowrate As SteamProduction

    ' Economizer preheating
    Private _IsUsingEconomizerAirPreheating As Boolean
    ''' <summary>
    ''' Selects which of the two economizer temperatures below is the input. The other is derived
    ''' from an air-to-flue-gas heat balance.
    ''' </summary>
    Private _EconomizerAirPreheatingFinalTemperatureSelected As EconomizerAirPreheatingFinalTemperatureSelection
    Private _EconomizerAirPreheatingAirFinalTemperature As Temperature
    Private _EconomizerAirPreheatingFluegasTemperature As Temperature

    ' Boiler
    Private _IsUsingLoadPreheater As Boolean
    Private _AtomizationRatioPerKgOfFuel As Decimal
    Private _RatioRayonnement As Decimal

    ''' <summary>
    ''' Dirty flag for all cached results. Input setters raise it, and only the end of
    ''' CalculateFuelPropertiesRatios clears it. Helpers that test it return their cached field when
    ''' it is False.
    ''' </summary>
    Private _HasChanged As Boolean

    Public Property ID() As Guid Implements INameID.ID
        Get
            Return _ID
        End Get
        Set(ByVal value As Guid)
            _ID = value
        End Set
    End Property

    Public Property Name() As String Implements INameID.Name
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    Public Property IsValid() As Boolean Implements ICombustion.IsValid
        Get
            Return _IsValid
        End Get
        Set(ByVal value As Boolean)
            _IsValid = value
        End Set
    End Property

    Private Property HasChanged() As Boolean
        Get
            Return _HasChanged
        End Get
        Set(ByVal value As Boolean)
            _HasChanged = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing, or a value equal to the current one, is ignored without raising the flag. A clone
    ''' is stored so that later edits to the caller's object cannot change this case behind the
    ''' flag. The humidity object's temperature is moved as well, because AirAbsoluteHumidity is
    ''' read from that object.
    ''' </summary>
    Public Property InitialTemperature() As Temperature Implements ICombustion.InitialTemperature
        Get
            Return _InitialTemperature
        End Get
        Set(ByVal value As Temperature)
            If value IsNot Nothing AndAlso Not value.Equals(_InitialTemperature) Then
                _InitialTemperature = value.Clone
                If _Humidity IsNot Nothing Then
                    _Humidity.Temperature = value.Clone
                End If
                HasChanged = True
            End If
        End Set
    End Property

    Public Property Humidity() As AirSteam.Units.Humidity Implements ICombustion.Humidity
        Get
            Return _Humidity
        End Get
        Set(ByVal value As AirSteam.Units.Humidity)
            ' The object is stored as given, not cloned. _AirAbsoluteHumidity is refreshed
            ' immediately in gram-per-gram-dry units.
            If value IsNot Nothing AndAlso Not value.Equals(_Humidity) Then
                _Humidity = value
                _AirAbsoluteHumidity = _Humidity.Value(AirSteam.Units.Humidity.Unit.GramPerGramDry)
                HasChanged = True
            End If
        End Set
    End Property

    Public Property HeatSource() As HeatSource Implements ICombustion.HeatSource
        Get
            Return _HeatSource
        End Get
        Set(ByVal value As HeatSource)
            If value <> _HeatSource Then
                _HeatSource = value
                HasChanged = True
            End If
        End Set
    End Property

    Public Property SourceName() As String Implements ICombustion.SourceName
        Get
            Return _SourceName
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing AndAlso Not value.Equals(_SourceName) Then
                _SourceName = value
                HasChanged = True
            End If
        End Set
    End Property

    Public Property AshesTemperature() As Temperature Implements ICombustion.AshesTemperature
        Get
            Return _AshesTemperature
        End Get
        Set(ByVal value As Temperature)
            If value IsNot Nothing AndAlso Not value.Equals(_AshesTemperature) Then
                _AshesTemperature = value.Clone
                HasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The exact complement of IsUsingPreheating.
    ''' </summary>
    Public ReadOnly Property HasNoPreheating() As Boolean Implements ICombustion.HasNoPreheating
        Get
            Return Not (_IsUsingOtherHeatRecovery Or _IsUsingSteamPreheating Or _IsUsingEconomizerAirPreheating)
        End Get
    End Property

    Public Property COLevelType() As CombustionAirCO Implements ICombustion.COLevelType
        Get
            Return _COLevelType
        End Get
        Set(ByVal value As CombustionAirCO)
            If value <> _COLevelType Then
                _COLevelType = value
                HasChanged = True
            End If
        End Set
    End Property

    Public Property COLevel() As Decimal Implements ICombustion.COLevel
        Get
            Return _COLevel
        End Get
        Set(ByVal value As Decimal)
            If value <> _COLevel Then
                _COLevel = value
                HasChanged = True
            End If
        End Set
    End Property

    Public Property FlueGasO2Percentage() As Decimal Implements ICombustion.FlueGasO2Percentage
        Get
            Return _FlueGasO2Percentage
        End Get
        Set(ByVal value As Decimal)
            If value <> _FlueGasO2Percentage Then
                _FlueGasO2Percentage = value
                ' The O2, excess air and mode setters also clear _IsFuelPropertiesCalculated,
                ' because each one changes the excess air that every flow ratio depends on.
                _IsFuelPropertiesCalculated = False
                HasChanged = True
            End If
        End Set
    End Property

    Public Property ExcessAir() As Decimal Implements ICombustion.ExcessAir
        Get
            Return _ExcessAir
        End Get
        Set(ByVal value As Decimal)
            If value <> _ExcessAir Then
                _ExcessAir = value
                _IsFuelPropertiesCalculated = False
                HasChanged = True
            End If
        End Set
    End Property

    Public Property ExcessAirCalculation() As ExcessAirCalculation Implements ICombustion.ExcessAirCalculation
        Get
            Return _ExcessAirCalculation
        End Get
        Set(ByVal value As ExcessAirCalculation)
            If value <> _ExcessAirCalculation Then
                _ExcessAirCalculation = value
                _IsFuelPropertiesCalculated = False
                HasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Left out of XML serialization; the value is rebuilt from the inputs on read.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public ReadOnly Property Efficiency() As FuelEfficiencyResults Implements ICombustion.Efficiency
        Get
            ' Recalculates first when the inputs are dirty. The fuel's HHV is then copied onto the
            ' result unless it reads 0 kJ/kg, in which case the HHV already held is kept. With no
            ' fuel, the HHV is set to 0.
            If _HasChanged Then
                CalculateFuelPropertiesRatios()
            End If
            If Me.Fuel IsNot Nothing Then
                If Me.Fuel.HHV.Value(LatentHeat.Unit.KiloJouleKilo) <> 0 Then
                    _Efficiency.HHV = Me.Fuel.HHV.Clone
                End If
            Else
                _Efficiency.HHV = New LatentHeat(0, LatentHeat.Unit.KiloJouleKilo)
            End If
            Return _Efficiency
        End Get
    End Property

    Public ReadOnly Property IsFuelPropertiesCalculated() As Boolean Implements ICombustion.IsFuelPropertiesCalculated
        Get
            Return _IsFuelPropertiesCalculated
        End Get
    End Property

    Public Property Fuel() As AFuel Implements ICombustion.Fuel
        Get
            Return CType(_Fuel, AFuel)
        End Get
        Set(ByVal value As AFuel)
            If value IsNot Nothing AndAlso Not value.Equals(_Fuel) Then
                ' Moving from an electric fuel to a non-electric one resets the efficiency results
                ' through InitializeCombustionValues before the new fuel is stored.
                If Fuels.IsFuelElectric(_Fuel) And Not Fuels.IsFuelElectric(value) Then
                    InitializeCombustionValues()
                End If
                _Fuel = value
                _IsFuelPropertiesCalculated = False
                HasChanged = True
            End If
        End Set
    End Property

    Public Property FlueGasTemperatureBeforeAirHeater() As Temperature Implements ICombustion.FlueGasTemperatureBeforeAirHeater
        Get
            ' Picks which stored temperature feeds the air heater. With the load preheater on, it
            ' returns its own field. Otherwise, with economizer air preheating on, it returns the
            ' temperature before the feedwater economizer. With neither on, it returns the final
            ' temperature, so the air heater drop is zero. The setter always writes
            ' _FlueGasTemperatureBeforeAirHeater, so a value set while the load preheater is off
            ' is seen only after the preheater is turned on.
            If Not _IsUsingLoadPreheater Then
                If Not _IsUsingEconomizerAirPreheating Then
                    Return _FlueGasFinalTemperature
                Else
                    Return _FlueGasTemperatureBeforeFeedwaterEconomizer
                End If
            Else
                Return _FlueGasTemperatureBeforeAirHeater
            End If
        End Get
        Set(ByVal value As Temperature)
            If value IsNot Nothing AndAlso Not value.Equals(_FlueGasTemperatureBeforeAirHeater) Then
                _FlueGasTemperatureBeforeAirHeater = value
                HasChanged = True
            End If
        End Set
    End Property

    Public Property FlueGasTemperatureBeforeLoadPreheater() As Temperature Implements ICombustion.FlueGasTemperatureBeforeLoadPreheater
        Get
            ' Returns the final temperature only when both the load preheater and economizer air
            ' preheating are off. The setter writes the before-feedwater-economizer field, which
            ' FlueGasTemperatureBeforeAirHeater and IsUsingLoadPreheater also read.
            If Not _IsUsingLoadPreheater And Not _IsUsingEconomizerAirPreheating Then
                Return _FlueGasFinalTemperature
            Else
                Return _FlueGasTemperatureBeforeFeedwaterEconomizer
            End If
        End Get
        Set(ByVal value As Temperature)
            If value IsNot Nothing AndAlso Not value.Equals(_FlueGasTemperatureBeforeFeedwaterEconomizer) Then
                _FlueGasTemperatureBeforeFeedwaterEconomizer = value
                HasChanged = True
            End If
        End Set
    End Property

    Public ReadOnly Property FluegasFinalTemperature() As Temperature Implements ICombustion.FluegasFinalTemperature
        Get
            ' Priority order: the economizer override first, then economizer air preheating, then
            ' the load preheater (whose before-air-heater field is reported as final), then the
            ' stored final temperature. In air-temperature mode the getter computes the flue gas
            ' outlet from the heat balance and caches it in
            ' _EconomizerAirPreheatingFluegasTemperature. A Null result makes it fall back to the
            ' stored final temperature.
            If _IsUsingEconomizerFlueGasTemperature Then
                Return _EconomizerFlueGasTemperature
            ElseIf _IsUsingEconomizerAirPreheating Then
                If _EconomizerAirPreheatingFinalTemperatureSelected = EconomizerAirPreheatingFinalTemperatureSelection.AirTemperature Then
                    _EconomizerAirPreheatingFluegasTemperature = CalculateEconomizerAirPreheaterFluegasFinalTemperature()
                    If Not UnitUtil.IsValidNumber(_EconomizerAirPreheatingFluegasTemperature) Then
                        Return _FlueGasFinalTemperature
                    End If
                End If
                Return _EconomizerAirPreheatingFluegasTemperature
            ElseIf _IsUsingLoadPreheater Then
                Return _FlueGasTemperatureBeforeAirHeater
            Else
                Return _FlueGasFinalTemperature
            End If
        End Get
    End Property

    Public ReadOnly Property Fluegas() As FlueGasMassFlowRatio Implements ICombustion.Fluegas
        Get
            ' Same lazy recalculation as Efficiency. Callers always see flow ratios for the
            ' current inputs.
            If _HasChanged Then
                CalculateFuelPropertiesRatios()
            End If
            Return _Fluegas
        End Get
    End Property

    Public Property IsUsingOtherHeatRecoveryAirPreheating() As Boolean Implements ICombustion.IsUsingOtherHeatRecoveryAirPreheating
        Get
            Return _IsUsingOtherHeatRecovery
        End Get
        Set(ByVal value As Boolean)
            If value <> _IsUsingOtherHeatRecovery Then
                _IsUsingOtherHeatRecovery = value
                HasChanged = True
            End If
        End Set
    End Property

    Public Property OtherHeatRecoveryAirPreheatingFinalTemperature() As Temperature Implements ICombustion.OtherHeatRecoveryAirPreheatingFinalTemperature
        Get
            ' A disabled stage reports its inlet as its outlet, so the next stage's inlet is
            ' unaffected. The steam stage below follows the same pattern.
            If _IsUsingOtherHeatRecovery Then
                Return _OtherHeatRecoveryFinalTemperature
            Else
                Return OtherHeatRecoveryAirPreheatingInitialTemperature
            End If
        End Get
        Set(ByVal value As Temperature)
            If value IsNot Nothing AndAlso Not value.Equals(_OtherHeatRecoveryFinalTemperature) Then
                _OtherHeatRecoveryFinalTemperature = value
                HasChanged = True
            End If
        End Set
    End Property

    Public Property IsUsingSteamAirPreheating() As Boolean Implements ICombustion.IsUsingSteamAirPreheating
        Get
            Return _IsUsingSteamPreheating
        End Get
        Set(ByVal value As Boolean)
            If value <> _IsUsingSteamPreheating Then
                _IsUsingSteamPreheating = value
                HasChanged = True
            End If
        End Set
    End Property

    Public Property SteamAirPreheatingFinalTemperature() As Temperature Implements ICombustion.SteamAirPreheatingFinalTemperature
        Get
            If _IsUsingSteamPreheating Then
                Return _SteamPreheatingFinalTemperature
            Else
                Return SteamAirPreheatingInitialTemperature
            End If
        End Get
        Set(ByVal value As Temperature)
            If value IsNot Nothing AndAlso Not value.Equals(_SteamPreheatingFinalTemperature) Then
                _SteamPreheatingFinalTemperature = value
                HasChanged = True
            End If
        End Set
    End Property

    Public ReadOnly Property SteamAirPreheatingFlowrate() As SteamProduction Implements ICombustion.SteamAirPreheatingFlowrate
        Get
            Return _SteamPreheatingFlowrate
        End Get
    End Property

    Public Property IsUsingEconomizerAirPreheating() As Boolean Implements ICombustion.IsUsingEconomizerAirPreheating
        Get
            Return _IsUsingEconomizerAirPreheating
        End Get
        Set(ByVal value As Boolean)
            If value <> _IsUsingEconomizerAirPreheating Then
                _IsUsingEconomizerAirPreheating = value
                HasChanged = True
            End If
        End Set
    End Property

    Public Property EconomizerAirPreheatingFinalTemperatureSelected() As EconomizerAirPreheatingFinalTemperatureSelection Implements ICombustion.EconomizerAirPreheatingFinalTemperatureSelected
        Get
            Return _EconomizerAirPreheatingFinalTemperatureSelected
        End Get
        Set(ByVal value As EconomizerAirPreheatingFinalTemperatureSelection)
            If value <> _EconomizerAirPreheatingFinalTemperatureSelected Then
                _EconomizerAirPreheatingFinalTemperatureSelected = value
                HasChanged = True
            End If
        End Set
    End Property

    Public Property EconomizerAirPreheatingAirTemperature() As Temperature Implements ICombustion.EconomizerAirPreheatingAirTemperature
        Get
            ' In air-temperature mode this returns the stored input. In flue-gas mode the air
            ' outlet is derived from the flue gas temperature drop, and the result is
            ' Temperature.Null when any needed quantity is invalid.
            If _EconomizerAirPreheatingFinalTemperatureSelected = EconomizerAirPreheatingFinalTemperatureSelection.AirTemperature Then
                Return _EconomizerAirPreheatingAirFinalTemperature
            Else
                Return CalculateEconomizerAirPreheaterAirFinalTemperature()
            End If
        End Get
        Set(ByVal value As Temperature)
            If value IsNot Nothing AndAlso Not value.Equals(_EconomizerAirPreheatingAirFinalTemperature) Then
                _EconomizerAirPreheatingAirFinalTemperature = value
                HasChanged = True
            End If
        End Set
    End Property

    Public Property EconomizerAirPreheatingFluegasTemperature() As Temperature Implements ICombustion.EconomizerAirPreheatingFluegasTemperature
        Get
            If _EconomizerAirPreheatingFinalTemperatureSelected = EconomizerAirPreheatingFinalTemperatureSelection.FluegasTemperature Then
                Return _EconomizerAirPreheatingFluegasTemperature
            Else
                ' In air-temperature mode the getter first rebuilds _Fluegas from the current
                ' fuel, excess air, humidity and atomization ratio. This replaces whatever the
                ' last calculation left in that object. It then derives the flue gas outlet from
                ' the air temperature rise.
                _Fluegas = New FlueGasMassFlowRatio(Me.Fuel, _ExcessAir, Me.AirAbsoluteHumidity, Me.AtomizationRatioPerKgOfFuel)
                Return CalculateEconomizerAirPreheaterFluegasFinalTemperature()
            End If
        End Get
        Set(ByVal value As Temperature)
            If value IsNot Nothing AndAlso Not value.Equals(_EconomizerAirPreheatingFluegasTemperature) Then
                _EconomizerAirPreheatingFluegasTemperature = value
                HasChanged = True
            End If
        End Set
    End Property

    Public ReadOnly Property OtherHeatRecoveryAirPreheatingInitialTemperature() As Temperature Implements ICombustion.OtherHeatRecoveryAirPreheatingInitialTemperature
        Get
            Return _InitialTemperature
        End Get
    End Property

    ''' <summary>
    ''' The steam stage inlet is the other-heat-recovery outlet when that stage is on, otherwise
    ''' ambient air.
    ''' </summary>
    Public ReadOnly Property SteamAirPreheatingInitialTemperature() As Temperature Implements ICombustion.SteamAirPreheatingInitialTemperature
        Get
            If _IsUsingOtherHeatRecovery Then
                Return _OtherHeatRecoveryFinalTemperature
            Else
                Return OtherHeatRecoveryAirPreheatingInitialTemperature
            End If
        End Get
    End Property

    ''' <summary>
    ''' The economizer inlet is the steam outlet when steam preheating is on, otherwise the steam
    ''' inlet, which itself falls back to ambient. With other heat recovery on at 60 °C and steam
    ''' off, the economizer sees 60 °C.
    ''' </summary>
    Public ReadOnly Property EconomizerAirPreheatingInitialTemperature() As Temperature Implements ICombustion.EconomizerAirPreheatingInitialTemperature
        Get
            If _IsUsingSteamPreheating Then
                Return _SteamPreheatingFinalTemperature
            Else
                Return SteamAirPreheatingInitialTemperature
            End If
        End Get
    End Property

    Public ReadOnly Property IsUsingPreheating() As Boolean Implements ICombustion.IsUsingPreheating
        Get
            Return _IsUsingOtherHeatRecovery Or _IsUsingSteamPreheating Or _IsUsingEconomizerAirPreheating
        End Get
    End Property

    ''' <summary>
    ''' True when FluegasFinalTemperature is taken from the load preheater or economizer fields
    ''' rather than from the stored final temperature.
    ''' </summary>
    Public ReadOnly Property IsFluegasFinalTemperatureReadOnly() As Boolean Implements ICombustion.IsFluegasFinalTemperatureReadOnly
        Get
            Return _IsUsingLoadPreheater Or IsUsingEconomizerAirPreheating
        End Get
    End Property

    Public Property IsUsingLoadPreheater() As Boolean Implements ICombustion.IsUsingLoadPreheater
        Get
            Return _IsUsingLoadPreheater
        End Get
        Set(ByVal value As Boolean)
            If value <> _IsUsingLoadPreheater Then
                _IsUsingLoadPreheater = value
                HasChanged = True
            End If
            ' Runs on every assignment of False, even when the preheater was already off. The
            ' final temperature is reset to the before-feedwater-economizer temperature, so with
            ' both preheaters off the final temperature and FlueGasTemperatureBeforeLoadPreheater
            ' agree. This copy does not raise the flag by itself.
            If Not value Then
                _FlueGasFinalTemperature = _FlueGasTemperatureBeforeFeedwaterEconomizer.Clone
            End If
        End Set
    End Property

    Public Property RatioRayonnement() As Decimal Implements ICombustion.RatioRayonnement
        Get
            Return _RatioRayonnement
        End Get
        Set(ByVal value As Decimal)
            If value <> _RatioRayonnement Then
                _RatioRayonnement = value
                HasChanged = True
            End If
        End Set
    End Property

    Public Property AtomizationRatioPerKgOfFuel() As Decimal Implements ICombustion.AtomizationRatioPerKgOfFuel
        Get
            Return _AtomizationRatioPerKgOfFuel
        End Get
        Set(ByVal value As Decimal)
            If value <> _AtomizationRatioPerKgOfFuel Then
                _AtomizationRatioPerKgOfFuel = value
                HasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Re-read from the humidity object on every call and cached. With no humidity it is 0, which
    ''' removes water from the excess air and from the air enthalpy terms.
    ''' </summary>
    Public ReadOnly Property AirAbsoluteHumidity() As Decimal Implements ICombustion.AirAbsoluteHumidity
        Get
            If _Humidity Is Nothing Then
                Return 0
            Else
                _AirAbsoluteHumidity = _Humidity.Value(AirSteam.Units.Humidity.Unit.GramPerGramDry)
                Return _AirAbsoluteHumidity
            End If
        End Get
    End Property

    Public Property IsUsingEconomizerFlueGasTemperature() As Boolean Implements ICombustion.IsUsingEconomizerFlueGasTemperature
        Get
            Return _IsUsingEconomizerFlueGasTemperature
        End Get
        Set(ByVal value As Boolean)
            ' Unlike the other setters, this one raises the flag even when the value is unchanged.
            _IsUsingEconomizerFlueGasTemperature = value
            _HasChanged = True
        End Set
    End Property


#Region " ICombustion Members "

    ''' <summary>
    ''' Stores the value even when it equals the current one, but raises the flag only when it
    ''' differs. Whether this value is reported depends on FluegasFinalTemperature's priority order:
    ''' with the load preheater, economizer preheating or the economizer override active, another
    ''' field wins.
    ''' </summary>
    Public Sub SetFluegasFinalTemperature(ByVal value As Temperature) Implements ICombustion.SetFluegasFinalTemperature
        If value IsNot Nothing Then
            If Not value.Equals(_FlueGasFinalTemperature) Then
                HasChanged = True
            End If
            _FlueGasFinalTemperature = value
        End If
    End Sub

    ''' <summary>
    ''' Nothing switches the override off and snapshots the final temperature that the remaining
    ''' settings produce. Turning the override back on through IsUsingEconomizerFlueGasTemperature
    ''' would then show that snapshot. The flag is raised on both paths.
    ''' </summary>
    Public Sub SetEconomizerFluegasFinalTemperature(ByVal temperatureEconomizer As Temperature) Implements ICombustion.SetEconomizerFluegasFinalTemperature
        If temperatureEconomizer Is Nothing Then
            _IsUsingEconomizerFlueGasTemperature = False
            _EconomizerFlueGasTemperature = FluegasFinalTemperature.Clone
        Else
            If Not temperatureEconomizer.Equals(_EconomizerFlueGasTemperature) Then
                HasChanged = True
            End If
            _IsUsingEconomizerFlueGasTemperature = True
            _EconomizerFlueGasTemperature = temperatureEconomizer
        End If
        HasChanged = True
    End Sub

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If obj Is Nothing Then
            Return False
        ElseIf TypeOf obj Is ICombustion Then
            Return Equals(DirectCast(obj, ICombustion))
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Compares inputs only, never cached results. Only the active excess-air input counts. In
    ''' excess-air mode both values are rounded to 2 decimals first, so 17.404 and 17.396 both
    ''' become 17.40 and match. In the O2 modes the O2 percentages must match exactly. Flue gas and
    ''' preheating temperatures are compared through their getters, so values hidden by the current
    ''' preheater settings are ignored. Only the economizer temperature selected as input is
    ''' compared.
    ''' </summary>
    Public Overloads Function Equals(ByVal other As ICombustion) As Boolean Implements IEquatable(Of ICombustion).Equals
        If other Is Nothing Then Return False
        If Not _InitialTemperature.Equals(other.InitialTemperature) Then Return False
        If Not _AshesTemperature.Equals(other.AshesTemperature) Then Return False
        If Not _COLevel.Equals(other.COLevel) Then Return False
        If Not _COLevelType.Equals(other.COLevelType) Then Return False
        If Not _Humidity.Equals(other.Humidity) Then Return False
        If Not _SourceName.Equals(other.SourceName) Then Return False
        If Not _HeatSource.Equals(other.HeatSource) Then Return False
        If Not _ExcessAirCalculation.Equals(other.ExcessAirCalculation) Then Return False
        If _ExcessAirCalculation = GalviNor.Combustion.ExcessAirCalculation.ExcessAir Then
            If Not Math.Round(_ExcessAir, 2).Equals(Math.Round(other.ExcessAir, 2)) Then Return False
        Else
            If Not _FlueGasO2Percentage.Equals(other.FlueGasO2Percentage) Then Return False
        End If
        If Not _Fuel.Equals(other.Fuel) Then Return False
        If Not FlueGasTemperatureBeforeAirHeater.Equals(other.FlueGasTemperatureBeforeAirHeater) Then Return False
        If Not OtherHeatRecoveryAirPreheatingFinalTemperature.Equals(other.OtherHeatRecoveryAirPreheatingFinalTemperature) Then Return False
        If Not SteamAirPreheatingFinalTemperature.Equals(other.SteamAirPreheatingFinalTemperature) Then Return False
        If _EconomizerAirPreheatingFinalTemperatureSelected = EconomizerAirPreheatingFinalTemperatureSelection.AirTemperature Then
            If Not EconomizerAirPreheatingAirTemperature.Equals(other.EconomizerAirPreheatingAirTemperature) Then Return False
        Else
            If Not EconomizerAirPreheatingFluegasTemperature.Equals(other.EconomizerAirPreheatingFluegasTemperature) Then Return False
        End If
        If Not _IsUsingOtherHeatRecovery.Equals(other.IsUsingOtherHeatRecoveryAirPreheating) Then Return False
        If Not _IsUsingSteamPreheating.Equals(other.IsUsingSteamAirPreheating) Then Return False
        If Not _IsUsingEconomizerAirPreheating.Equals(other.IsUsingEconomizerAirPreheating) Then Return False
        If Not _EconomizerAirPreheatingFinalTemperatureSelected.Equals(other.EconomizerAirPreheatingFinalTemperatureSelected) Then Return False
        If Not IsValid.Equals(other.IsValid) Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Marks everything for recalculation and clears the efficiency results. The Fuel setter calls
    ''' it when moving off an electric fuel.
    ''' </summary>
    Public Overridable Sub InitializeCombustionValues()
        _HasChanged = True
        _IsFuelPropertiesCalculated = False
        _Efficiency = FuelEfficiencyResults.Reset()
    End Sub

    ''' <summary>
    ''' XOR-combines largely the same inputs as Equals, but it reads the stored temperature fields
    ''' directly rather than through the getters. Numeric temperatures are rounded to whole numbers
    ''' by Convert.ToInt64: 25 °C gives 17 Xor 25 = 8. Each Boolean's hash is shifted by its own
    ''' constant before the XOR; in Visual Basic, CInt of a Boolean gives -1 for True and 0 for
    ''' False. The ash temperature contributes only above 0 °C.
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer
        Dim hash As Integer = 17
        hash = CInt(hash Xor Convert.ToInt64(_InitialTemperature.Value(Temperature.Unit.Celsius) Mod Integer.MaxValue))
        hash = hash Xor _Fuel.ID.GetHashCode
        hash = hash Xor _Humidity.GetHashCode
        hash = hash Xor CInt(_COLevelType)
        hash = CInt(hash Xor Convert.ToInt64(_COLevel Mod Integer.MaxValue))
        hash = hash Xor _SourceName.GetHashCode
        hash = hash Xor _HeatSource.GetHashCode
        If _ExcessAirCalculation = GalviNor.Combustion.ExcessAirCalculation.ExcessAir Then
            hash = hash Xor Math.Round(_ExcessAir, 2).GetHashCode
        Else
            hash = hash Xor _FlueGasO2Percentage.GetHashCode
        End If
        hash = hash Xor _ExcessAirCalculation.GetHashCode
        hash = hash Xor _FlueGasTemperatureBeforeAirHeater.GetHashCode
        hash = hash Xor _FlueGasFinalTemperature.GetHashCode
        hash = hash Xor _FlueGasTemperatureBeforeFeedwaterEconomizer.GetHashCode
        hash = hash Xor _EconomizerAirPreheatingFinalTemperatureSelected.GetHashCode
        hash = hash Xor (_IsUsingOtherHeatRecovery.GetHashCode + 47129)
        hash = hash Xor _OtherHeatRecoveryFinalTemperature.GetHashCode
        hash = hash Xor (_IsUsingSteamPreheating.GetHashCode + 17333)
        hash = hash Xor _SteamPreheatingFinalTemperature.GetHashCode
        hash = hash Xor (CInt(_IsUsingEconomizerAirPreheating) + 51031)
        If _EconomizerAirPreheatingFinalTemperatureSelected = EconomizerAirPreheatingFinalTemperatureSelection.AirTemperature Then
            hash = hash Xor _EconomizerAirPreheatingAirFinalTemperature.GetHashCode
        Else
            hash = hash Xor _EconomizerAirPreheatingFluegasTemperature.GetHashCode
        End If
        hash = hash Xor (_IsUsingLoadPreheater.GetHashCode + 2316961)
        If _AshesTemperature.Value(Temperature.Unit.Celsius) > 0 Then
            hash = hash Xor _AshesTemperature.GetHashCode
        End If
        Return hash
    End Function

    ''' <summary>
    ''' Goes through the copy constructor. The method is Overridable, so a derived class can return
    ''' its own type.
    ''' </summary>
    Public Overridable Function Clone() As Object Implements ICloneable.Clone
        Return New Combustion(Me)
    End Function

    ''' <summary>
    ''' Switches the excess-air input mode while keeping the same operating point, by computing the
    ''' new input from the current one before the mode changes. Going from excess air to dry or wet
    ''' O2 computes the O2 percentage rounded to 2 decimals, then recalculates excess air from it.
    ''' Going from O2 to excess air converts the O2 percentage and rounds it to 1 decimal. Dry and
    ''' wet O2 are exchanged by passing through excess air. Nothing happens when the requested mode
    ''' is already active.
    ''' </summary>
    Public Sub ChangeExcessAirCalculation(ByVal newCalculation As ExcessAirCalculation)
        Dim FO2 As Decimal = Nothing
        Dim N2 As Decimal = Nothing
        If Not Me.ExcessAirCalculation.Equals(newCalculation) Then
            ' Molar ratios and oxygen requirements must exist before any conversion. On an
            ' instance that has never been calculated, they are loaded from the fuel here.
            If _MolarRatios.IsEmpty Then InitializeFuelProperties()
            Select Case Me.ExcessAirCalculation
                Case GalviNor.Combustion.ExcessAirCalculation.ExcessAir
                    If newCalculation = GalviNor.Combustion.ExcessAirCalculation.O2InFlueGasDry Then
                        If CombustionUtil.IsValidNumber(_ExcessAir) Then
                            FO2 = (_OxygenRequirements.MolarAirFlowStoichio * _ExcessAir) / 100
                            _Fluegas = New FlueGasMassFlowRatio(Me.Fuel, _ExcessAir, Me.AirAbsoluteHumidity, Me.AtomizationRatioPerKgOfFuel)

                            ' Dry flue gas moles at the current excess air: fuel carbon and
                            ' nitrogen, air nitrogen, plus the term TotalStochio × excess air /
                            ' 79.05 × 20.95 / 100. With TotalStochio 2 and 17.4 %, that term is
                            ' 34.8 / 79.05 × 20.95 / 100 ≈ 0.0922.
                            _MolTotalFluegasDry = _MolarRatios.MolCarbon + _OxygenRequirements.NitrogenFromAir + _MolarRatios.MolNitrogen + (((((_OxygenRequirements.TotalStochio * _ExcessAir) / 79.05D) * 20.95D) / 100))
                            If _MolTotalFluegasDry = 0 Then
                                N2 = 0
                            Else
                                ' Nitrogen share of the dry flue gas in percent, which
                                ' ExcessO2Conversion needs. A zero total gives 0 instead of a
                                ' division by zero.
                                N2 = (((_OxygenRequirements.NitrogenFromAir + _MolarRatios.MolNitrogen) / _MolTotalFluegasDry) * 100)
                            End If
                            FO2 = CombustionUtil.ExcessO2Conversion(N2, _Fluegas.FlueGasAbsoluteHumidity, _ExcessAir, ExcessO2ConverstionType.ExcessAirToO2Dry)


                        End If
                        ' If excess air was not a valid number, FO2 is still 0 here, so the O2
                        ' input becomes 0. The mode is changed through the property, which raises
                        ' the flag and clears _IsFuelPropertiesCalculated. CalculateExcessAir then
                        ' re-derives excess air from the rounded O2.
                        _FlueGasO2Percentage = Math.Round(FO2, 2)
                        Me.ExcessAirCalculation = newCalculation
                        CalculateExcessAir()

                    Else
                        If CombustionUtil.IsValidNumber(_ExcessAir) Then
                            FO2 = (_OxygenRequirements.MolarAirFlowStoichio * _ExcessAir) / 100
                            _Fluegas = New FlueGasMassFlowRatio(Me.Fuel, _ExcessAir, Me.AirAbsoluteHumidity, Me.AtomizationRatioPerKgOfFuel)

                            _MolTotalFluegasDry = _MolarRatios.MolCarbon + _OxygenRequirements.NitrogenFromAir + _MolarRatios.MolNitrogen + (((((_OxygenRequirements.TotalStochio * _ExcessAir) / 79.05D) * 20.95D) / 100))
                            If _MolTotalFluegasDry = 0 Then
                                N2 = 0
                            Else
                                N2 = (((_OxygenRequirements.NitrogenFromAir + _MolarRatios.MolNitrogen) / _MolTotalFluegasDry) * 100)
                            End If
                            ' Same as the dry path, but it converts to wet O2 using the humidity
                            ' of the _Fluegas object just rebuilt.
                            FO2 = CombustionUtil.ExcessO2Conversion(N2, _Fluegas.FlueGasAbsoluteHumidity, _ExcessAir, ExcessO2ConverstionType.ExcessAirToO2Wet)


                        End If
                        _FlueGasO2Percentage = Math.Round(FO2, 2)
                        Me.ExcessAirCalculation = newCalculation
                        CalculateExcessAir()
                    End If
                Case GalviNor.Combustion.ExcessAirCalculation.O2InFlueGasDry
                    If newCalculation = GalviNor.Combustion.ExcessAirCalculation.O2InFlueGasWet Then
                        ' Dry to wet: convert to excess air, refresh the state derived from excess
                        ' air, then convert to wet. The first call ends in excess-air mode, so the
                        ' second call takes the excess-air branch above.
                        ChangeExcessAirCalculation(GalviNor.Combustion.ExcessAirCalculation.ExcessAir)
                        CalculateExcessAir()
                        ChangeExcessAirCalculation(GalviNor.Combustion.ExcessAirCalculation.O2InFlueGasWet)
                    Else
                        If CombustionUtil.IsValidNumber(_ExcessAir) Then
                            _MolTotalFluegasDry = _MolarRatios.MolCarbon + _OxygenRequirements.NitrogenFromAir + _MolarRatios.MolNitrogen + (((((_OxygenRequirements.TotalStochio * _ExcessAir) / 79.05D) * 20.95D) / 100))
                            If _MolTotalFluegasDry = 0 Then
                                N2 = 0
                            Else
                                N2 = (((_OxygenRequirements.NitrogenFromAir + _MolarRatios.MolNitrogen) / _MolTotalFluegasDry) * 100)
                            End If
                            ' Converts the current dry O2 back to excess air, using the nitrogen
                            ' share at the previous excess air and the humidity of the existing
                            ' _Fluegas. _Fluegas is rebuilt only after this conversion.
                            FO2 = CombustionUtil.ExcessO2Conversion(N2, _Fluegas.FlueGasAbsoluteHumidity, FlueGasO2Percentage, ExcessO2ConverstionType.O2DryToExcessAir)
                            _Fluegas = New FlueGasMassFlowRatio(Me.Fuel, _ExcessAir, Me.AirAbsoluteHumidity, Me.AtomizationRatioPerKgOfFuel)
                        End If
                        Me.ExcessAirCalculation = newCalculation
                        ' Written to the field, so the ExcessAir setter's checks are bypassed. The
                        ' mode change above has already raised the flag.
                        _ExcessAir = Math.Round(FO2, 1)
                    End If
                Case GalviNor.Combustion.ExcessAirCalculation.O2InFlueGasWet
                    If newCalculation = GalviNor.Combustion.ExcessAirCalculation.O2InFlueGasDry Then
                        ChangeExcessAirCalculation(GalviNor.Combustion.ExcessAirCalculation.ExcessAir)
                        CalculateExcessAir()
                        ChangeExcessAirCalculation(GalviNor.Combustion.ExcessAirCalculation.O2InFlueGasDry)
                    Else
                        If CombustionUtil.IsValidNumber(_ExcessAir) Then
                            _MolTotalFluegasDry = _MolarRatios.MolCarbon + _OxygenRequirements.NitrogenFromAir + _MolarRatios.MolNitrogen + (((((_OxygenRequirements.TotalStochio * _ExcessAir) / 79.05D) * 20.95D) / 100))
                            If _MolTotalFluegasDry = 0 Then
                                N2 = 0
                            Else
                                N2 = (((_OxygenRequirements.NitrogenFromAir + _MolarRatios.MolNitrogen) / _MolTotalFluegasDry) * 100)
                            End If
                            ' Wet counterpart of the dry-to-excess-air conversion, with the same
                            ' order: convert first, rebuild _Fluegas afterwards.
                            FO2 = CombustionUtil.ExcessO2Conversion(N2, _Fluegas.FlueGasAbsoluteHumidity, FlueGasO2Percentage, ExcessO2ConverstionType.O2WetToExcessAir)
                            _Fluegas = New FlueGasMassFlowRatio(Me.Fuel, _ExcessAir, Me.AirAbsoluteHumidity, Me.AtomizationRatioPerKgOfFuel)
                        End If
                        Me.ExcessAirCalculation = newCalculation
                        _ExcessAir = Math.Round(FO2, 1)
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Runs the full calculation when the inputs are dirty. Order matters because each step reads
    ''' fields written by earlier ones: excess air and molar state, then flue gas flows and heat
    ''' capacities, then losses, then credits, and SetResults last to combine them. _HasChanged is
    ''' cleared only at the end, because CalculateCpWetFluegas, CalculateFlueGasMassFlow and
    ''' CalculateAirHeaterEconomizerAirFinalTemperature return cached fields once it is False.
    ''' _IsFuelPropertiesCalculated is set even when nothing ran.
    ''' </summary>
    Public Sub CalculateFuelPropertiesRatios() Implements ICombustion.CalculateFuelPropertiesRatios
        If HasChanged Then
            InitializeFuelProperties()
            ' InitializeFuelProperties ends by building a new FlueGasMassFlowRatio. Excess air is
            ' solved again here so its results are written onto that new object.
            EstimateExcessAir()
            CalculateFlueGasProperties()
            CalculateLossesBoiler()
            CalculateAirCredit()
            AtomizationCredits()
            SetResults()
            _HasChanged = False
        End If
        _IsFuelPropertiesCalculated = True
    End Sub

    ''' <summary>
    ''' Recomputes only while the inputs are dirty; otherwise it returns the flow ratios from the
    ''' last run. Total flue gas per unit of fuel is the sum of CO2, combustion water, SO2, both
    ''' nitrogen terms, the excess air mass and the water that excess air carries. The total is also
    ''' copied to the efficiency results.
    ''' </summary>
    Private Function CalculateFlueGasMassFlow() As FlueGasMassFlowRatio
        If HasChanged Then
            InitializeFuelProperties()
            CalculateExcessAir()
            _Fluegas = New FlueGasMassFlowRatio(Me.Fuel, _ExcessAir, Me.AirAbsoluteHumidity, Me.AtomizationRatioPerKgOfFuel)
            _WaterFromExcessAir = WaterFromExcessAir()
            _Fluegas.RatioTotalFlueGasMassFlow = _Fluegas.CO2MassFlow + _Fluegas.H2OMassFlowCombustion + _Fluegas.SO2MassFlow + _Fluegas.N2MassFlow + _Fluegas.N2AirMassFlow + _RatioExcessAirMassFlow + _WaterFromExcessAir
            _Efficiency.RatioTotalFlueGasMassFlow = _Fluegas.RatioTotalFlueGasMassFlow
        End If
        Return _Fluegas
    End Function

    Private Function CalculateCpWetFluegas() As Decimal
        Return CalculateCpWetFluegas(Nothing)
    End Function

    ''' <summary>
    ''' Mass-weighted heat capacity of the wet flue gas at the given temperature, divided by the dry
    ''' flue gas ratio. When the flag is clear, the cached value is returned whatever temperature is
    ''' passed. An unset temperature means the current final flue gas temperature, and an invalid
    ''' one is replaced by 150 °C.
    ''' </summary>
    Private Function CalculateCpWetFluegas(ByVal fluegasTemperature As Temperature) As Decimal
        If Not HasChanged Then
            Return _CpWetFluegas
        End If

        If fluegasTemperature = Nothing Then fluegasTemperature = Me.FluegasFinalTemperature
        If Not UnitUtil.IsValidNumber(fluegasTemperature) Then
            fluegasTemperature = New Temperature(150, Temperature.Unit.Celsius)
        End If

        Dim cpCarbonDioxide As Decimal = CpCO2(fluegasTemperature.Value(Temperature.Unit.Celsius))
        Dim cpNitrogen As Decimal = CpN2(fluegasTemperature.Value(Temperature.Unit.Celsius))
        Dim cpEau As Decimal
        Dim temp As Decimal = fluegasTemperature.Value(Temperature.Unit.Celsius)

        Dim eauVapeur As Decimal = 0
        ' Below the dew point, the water vapour is limited to AirProp's absolute humidity at that
        ' temperature (second argument 1) times the dry gas ratio. At or above the dew point, all
        ' combustion water counts as vapour.
        If (temp < _Fluegas.Dewpoint) Then 'Dew point
            eauVapeur = AirProp.ConvertToAbsoluteHumidity(temp, 1) * _Fluegas.RatioDryflueGasFlow
        Else
            eauVapeur = _Fluegas.H2OMassFlowCombustion
        End If

        ' Steam Cp is clamped at 799 °C. From 100 to 799 °C it is taken at the class's atmospheric
        ' pressure. At or below 100 °C it is taken at the saturation pressure of a temperature
        ' 0.0001 °C lower, which puts the point just on the vapour side of saturation.
        If (temp > 799) Then
            cpEau = SteamProp.Cp(799, PRESSION_ATMOSPHERIQUE_NORMALE, SteamProp.Volume(799, PRESSION_ATMOSPHERIQUE_NORMALE))
        ElseIf temp > 100 Then
            cpEau = SteamProp.Cp(temp, PRESSION_ATMOSPHERIQUE_NORMALE, SteamProp.Volume(temp, PRESSION_ATMOSPHERIQUE_NORMALE))
        Else
            Dim pression As Decimal = SteamProp.SaturationPressure(temp - 0.0001D)
            cpEau = SteamProp.Cp(temp, pression, SteamProp.Volume(temp, pression))
        End If

        ' A zero sum of the dry components gives 0 rather than a division by the dry ratio. The
        ' factors 0.918 and 0.622 are the fixed multipliers applied to excess O2 and to SO2.
        If _Fluegas.CO2MassFlow + _Fluegas.O2ExcessAirMassFlow + _Fluegas.N2ExcessAirMassFlow + _Fluegas.N2AirMassFlow + _Fluegas.SO2MassFlow = 0 Then
            _CpWetFluegas = 0
        Else
            _CpWetFluegas = ((_Fluegas.CO2MassFlow * cpCarbonDioxide) + (_Fluegas.O2ExcessAirMassFlow * 0.918D) + ((_Fluegas.N2MassFlow + _Fluegas.N2ExcessAirMassFlow + _Fluegas.N2AirMassFlow) * cpNitrogen) + (_Fluegas.SO2MassFlow * 0.622D) + (eauVapeur * cpEau)) / _Fluegas.RatioDryflueGasFlow
        End If

        Return _CpWetFluegas
    End Function

    ''' <summary>
    ''' With economizer air preheating on, this builds the hot stream from the before-air-heater
    ''' temperature down to the final flue gas temperature. It builds the cold stream from the
    ''' economizer inlet air temperature, then lets CalculateAirHeater.CalculHeatExchanger solve the
    ''' exchange with zero DeltaTemperature arguments. Hot mCpΔT is the total flue gas ratio × wet
    ''' Cp at the inlet × the temperature drop. The cold duty is the dry air ratio × the humid-air
    ''' enthalpy rise up to the nominal 700 °C outlet.
    ''' </summary>
    Public Function CalculateAirHeaterExchanger() As HeatExchangerCalculationResults Implements ICombustion.CalculateAirHeaterExchanger
        Dim heatExchange As New HeatExchangerCalculationResults()
        If _IsUsingEconomizerAirPreheating Then
            Dim hotTemperatureIn As Temperature = Me.FlueGasTemperatureBeforeAirHeater.Clone
            Dim coldTemperatureIn As Temperature = Me.EconomizerAirPreheatingInitialTemperature.Clone
            Dim hotTemperatureOut As Temperature = Me.FluegasFinalTemperature
            Dim coldTemperatureOut As New Temperature(700, Temperature.Unit.Celsius) 'Really does not matter.

            'Ok here we need to convert the hot stream in kg/s of water to be consistent with mCpT needed for the heat exchange calculation
            Dim mCpTHot As New HeatLoad( _
                Me.Fluegas.RatioTotalFlueGasMassFlow * Me.CalculateCpWetFluegas(hotTemperatureIn) * _
                            (hotTemperatureIn - hotTemperatureOut).Value(Temperature.Unit.Celsius), HeatLoad.Unit.KiloWatt)
            'Ok here we need to convert the hot stream in kg/s of air to be consistent with mCpT needed for the heat exchange calculation
            Dim mCpTCold As New HeatLoad(Me.Fluegas.RatioDryAirMassFlow * (AirProp.EnthalpyAbsoluteHumidity(coldTemperatureOut.Value(Temperature.Unit.Celsius), Me.AirAbsoluteHumidity) _
                - AirProp.EnthalpyAbsoluteHumidity(coldTemperatureIn.Value(Temperature.Unit.Celsius), Me.AirAbsoluteHumidity)), HeatLoad.Unit.KiloWatt)
            heatExchange = CalculateAirHeater.CalculHeatExchanger( _
                                            hotTemperatureIn, hotTemperatureOut, mCpTHot, New DeltaTemperature(0, DeltaTemperature.Unit.Celsius), _
                                            coldTemperatureIn, coldTemperatureOut, mCpTCold, New DeltaTemperature(0, DeltaTemperature.Unit.Celsius))
        Else
            ' With the economizer off, the result echoes both inlet temperatures as supply and
            ' target and reports zero energy exchanged.
            heatExchange.CalculatedTargetTemperatureColdStream =
                Me.EconomizerAirPreheatingInitialTemperature.Value(Temperature.Unit.Celsius)
            heatExchange.SupplyTemperatureColdStream = heatExchange.CalculatedTargetTemperatureColdStream
            heatExchange.CalculatedTargetTemperatureHotStream =
                Me.FlueGasTemperatureBeforeAirHeater.Value(Temperature.Unit.Celsius)
            heatExchange.SupplyTemperatureHotStream = heatExchange.CalculatedTargetTemperatureHotStream
            heatExchange.EnergyExchanged = New HeatLoad(0)
        End If
        Return heatExchange
    End Function


#End Region

    ' Molar
    Private _MolarExcessAirFlow As Decimal
    ''' <summary>
    ''' Excess air mass and total air mass per unit fuel, written by CalculateExcessAir and copied
    ''' onto _Fluegas as RatioExcessAirMassFlow and RatioDryAirMassFlow.
    ''' </summary>
    Private _RatioExcessAirMassFlow As Decimal
    Private _RatioTotalMassAirFlow As Decimal
    ''' <summary>
    ''' Dry flue gas moles. They are also the basis of the CO loss.
    ''' </summary>
    Private _MolTotalFluegasDry As Decimal
    ''' <summary>
    ''' Nitrogen share of the dry flue gas in percent. CalculateExcessAir iterates on this value in
    ''' the O2 modes.
    ''' </summary>
    Private _Nitrogen As Decimal


    Private _AirAbsoluteHumidity As Decimal

    ' Results
    ' Unit kg/s kg
    Private _WaterFromExcessAir As Decimal
    ' Unit KJ / kg °K
    Private _CpWetFluegas As Decimal
    Private _CpDryFlueGas As Decimal

    Private _LossesResidue As Decimal


    ' Unit  kg/s
    Private _LossesCarbonMonoxide As Decimal
    ''' <summary>
    ''' Economizer air outlet in °C, cached by CalculateAirHeaterEconomizerAirFinalTemperature and
    ''' returned while the flag is clear.
    ''' </summary>
    Private _AirFinalTemperature As Decimal

    ' Losses
    Private _RatioLossesDryGas As Decimal
    Private _AbsoluteHumidityFluegas As Decimal
    Private _RatioLossesLatentHeat As Decimal
    Private _RatioLossesCarbonMonoxide As Decimal
    Private _IsUsingOtherHeatRecovery As Boolean
    Private _IsUsingSteamPreheating As Boolean

#Region " General "
    ''' <summary>
    ''' Evaluates dry gas Cp at half the stored final temperature, for example 80 °C for 160 °C. If
    ''' the effective final temperature is invalid, the stored final temperature is overwritten with
    ''' 150 °C, and that value persists after the calculation.
    ''' </summary>
    Private Function CalculateCpDryFluegas() As Decimal
        If Not UnitUtil.IsValidNumber(Me.FluegasFinalTemperature) Then
            _FlueGasFinalTemperature = New Temperature(150, Temperature.Unit.Celsius)
        End If
        Dim BoundaryTemp As Decimal = Me._FlueGasFinalTemperature.Value(Temperature.Unit.Celsius) / 2
        _CpDryFlueGas = CalculateCpDryFluegas(BoundaryTemp)

        Return _CpDryFlueGas
    End Function

    ''' <summary>
    ''' Same weighting as the wet Cp, without the water term. Returns 0 when the temperature is
    ''' invalid, and also when the dry ratio cannot be used as a divisor or any Cp or mass flow is
    ''' invalid.
    ''' </summary>
    Private Function CalculateCpDryFluegas(ByVal EvaluationTemperature As Decimal) As Decimal
        If Not CombustionUtil.IsValidNumber(EvaluationTemperature) Then Return Nothing

        Dim temp As Decimal = EvaluationTemperature


        Dim cpCarbonDioxide As Decimal = CpCO2(temp)
        Dim cpNitrogen As Decimal = CpN2(temp)
        Dim Result As Decimal = Nothing
        If CombustionUtil.IsValidDenominator(_Fluegas.RatioDryflueGasFlow) And CombustionUtil.AreValidNumbers(New Decimal() {cpCarbonDioxide, cpNitrogen}) _
            And CombustionUtil.AreValidNumbers(New Decimal() {_Fluegas.CO2MassFlow, _Fluegas.O2ExcessAirMassFlow, _Fluegas.N2MassFlow, _
           _Fluegas.N2ExcessAirMassFlow, _Fluegas.N2AirMassFlow, _Fluegas.SO2MassFlow}) Then
            Result = ((_Fluegas.CO2MassFlow * cpCarbonDioxide) + (_Fluegas.O2ExcessAirMassFlow * 0.918D) + ((_Fluegas.N2MassFlow + _Fluegas.N2ExcessAirMassFlow _
           + _Fluegas.N2AirMassFlow) * cpNitrogen) + (_Fluegas.SO2MassFlow * 0.622D)) / _Fluegas.RatioDryflueGasFlow
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Residue loss in % of HHV, from the ash fraction and a cubic in the ash temperature in °F,
    ''' scaled by 100 × 2.326 / HHV. At 77 °F the cubic is 12.32 + 0.6463 − 0.0130 − 12.95 ≈ 0.0033,
    ''' so the residue loss is close to zero at ambient ash temperature. At 3000 °F or above, or
    ''' with an invalid temperature, the result is Decimal.MaxValue. With an unusable HHV it is 0.
    ''' </summary>
    Private Sub CalculateRatioLossesResidue()
        Dim AshTempF As Decimal = _AshesTemperature.Value(Temperature.Unit.Fahrenheit)
        If (CombustionUtil.IsValidNumber(AshTempF)) AndAlso AshTempF < 3000 Then
            _LossesResidue = 0
            If CombustionUtil.IsValidDenominator(Me.Fuel.HHV.Value(LatentHeat.Unit.KiloJouleKilo)) Then _LossesResidue = (Me.Fuel.Properties.Ash / 100) * _
            ((0.16D * AshTempF) + (0.000109 * Math.Pow(AshTempF, 2)) - (2.843 * (10 ^ -8) * Math.Pow(AshTempF, 3)) - (12.95)) * 100 * 2.326 / Me.Fuel.HHV.Value(LatentHeat.Unit.KiloJouleKilo)
            _Efficiency.RatioLossesResidue = _LossesResidue
        Else
            _Efficiency.RatioLossesResidue = Decimal.MaxValue
        End If
    End Sub

    ''' <summary>
    ''' Latent and sensible water loss in % of HHV, as three terms. The first is combustion water
    ''' from liquid at 0 °C. The second is the remaining water from saturated vapour at 0 °C. The
    ''' third is atomization steam from liquid at 106 °C. All are taken to vapour at the final
    ''' temperature. The result is 0 when HHV is invalid or zero or the final temperature is 1500
    ''' °C or more.
    ''' </summary>
    Private Sub CalculateRatioLossesLatentHeatBoiler()

        If (UnitUtil.IsValidNumber(Me.Fuel.HHV)) And CombustionUtil.IsValidDenominator(Me.Fuel.HHV.Value(LatentHeat.Unit.KiloJouleKilo)) And Me.FluegasFinalTemperature.Value(Temperature.Unit.Celsius) < 1500 Then
            Dim RatioH2OCondensedInOutput As Decimal = 1
            Dim FinalFluegasTemp As Decimal = Me.FluegasFinalTemperature.Value(Temperature.Unit.Celsius)
            ' When the flue gas leaves below its dew point, the ratio of AirProp's humidity at the
            ' final temperature to the flue gas humidity scales the first term. The combustion
            ' water times that ratio is written to RatioWaterCondensed.
            If FinalFluegasTemp < _Fluegas.Dewpoint Then
                RatioH2OCondensedInOutput = AirProp.ConvertToAbsoluteHumidity(FinalFluegasTemp, 1) / _Fluegas.FlueGasAbsoluteHumidity
                _Efficiency.RatioWaterCondensed = _Fluegas.H2OMassFlowCombustion * RatioH2OCondensedInOutput
            End If

            _RatioLossesLatentHeat = _
            (((_Fluegas.H2OMassFlowCombustion * (SteamProp.Enthalpy(FinalFluegasTemp, 0.0689474482549400846674664571D, SteamProp.Volume(FinalFluegasTemp, 0.0689474482549400846674664571D)) - SteamProp.EnthalpyLiquidSaturated(0))) * 100) / Me.Fuel.HHV.Value(LatentHeat.Unit.KiloJouleKilo)) _
                * (RatioH2OCondensedInOutput)
            ' The second term covers the remaining water: total flue gas water less combustion
            ' water and less the atomization ratio.
            _RatioLossesLatentHeat += (((_Fluegas.H2OFluegasFlow - _Fluegas.H2OMassFlowCombustion - Me.AtomizationRatioPerKgOfFuel) * (SteamProp.Enthalpy(FinalFluegasTemp, 0.0689474482549400846674664571D, SteamProp.Volume(FinalFluegasTemp, 0.0689474482549400846674664571D)) - SteamProp.EnthalpyGasSaturated(0)) * 100) / Me.Fuel.HHV.Value(LatentHeat.Unit.KiloJouleKilo))
            _RatioLossesLatentHeat += (((Me.AtomizationRatioPerKgOfFuel) * ((SteamProp.Enthalpy(FinalFluegasTemp, 0.0689474482549400846674664571D, SteamProp.Volume(FinalFluegasTemp, 0.0689474482549400846674664571D)) - SteamProp.EnthalpyLiquidSaturated(106))) * 100) / Me.Fuel.HHV.Value(LatentHeat.Unit.KiloJouleKilo))
        Else
            _RatioLossesLatentHeat = 0
        End If
        _Efficiency.RatioLossesLatentHeat = _RatioLossesLatentHeat
    End Sub

    ''' <summary>
    ''' CO loss: the CO percentage / 100 × dry flue gas moles × molecular weight × calorific value,
    ''' over HHV. A level of 0.01 % with 5 mol of dry gas gives 0.0001 × 5 × 28.01 × 10111 ≈ 141.6
    ''' before the division. It stays 0 when HHV cannot be used as a divisor.
    ''' </summary>
    Private Sub CalculateRatioLossesCarbonMonoxide()
        _RatioLossesCarbonMonoxide = 0
        Dim FlueGasCurrentLevel As Decimal
        FlueGasCurrentLevel = CombustionUtil.COConversion(Me._AbsoluteHumidityFluegas, Me._COLevel, COinFlueGas.PPMDrytoPercentCO)
        If CombustionUtil.IsValidDenominator(Me.Fuel.HHV.Value(LatentHeat.Unit.KiloJouleKilo)) Then _RatioLossesCarbonMonoxide = (((FlueGasCurrentLevel / 100) * _MolTotalFluegasDry * CARBON_MONOXIDE_MOLECULAR_WEIGHT * CARBON_MONOXIDE_CALORIFIC_VALUE) / Me.Fuel.HHV.Value(LatentHeat.Unit.KiloJouleKilo))
        _Efficiency.RatioLossesCarbonMonoxide = _RatioLossesCarbonMonoxide
    End Sub

    ''' <summary>
    ''' Credit for the enthalpy the dry air carries into the economizer preheater, measured from 0
    ''' °C to match the 0 °C reference of the dry-gas loss. An unset air temperature or humidity
    ''' gives no credit.
    ''' </summary>
    Private Sub CalculateAirCredit()
        ' The enthalpy is measured from the economizer inlet temperature. That inlet falls back to
        ' the steam or other-recovery outlet, or to ambient, so both branches use the same
        ' formula: dry air ratio × enthalpy rise from 0 °C, over HHV, times 100.
        Dim DryAirMassFlow As Decimal = _Fluegas.RatioDryAirMassFlow
        Dim RatioAirCredit As Decimal = 0
        If _IsUsingEconomizerAirPreheating Then
            ' Ratio Air credit corresponding to preheated air with the economizer
            If CombustionUtil.IsValidDenominator(Me.Fuel.HHV.Value(LatentHeat.Unit.KiloJouleKilo)) And UnitUtil.IsValidNumber(EconomizerAirPreheatingInitialTemperature) And CombustionUtil.IsValidNumber(Me.AirAbsoluteHumidity) Then RatioAirCredit = ((DryAirMassFlow * (AirProp.EnthalpyAbsoluteHumidity(Me.EconomizerAirPreheatingInitialTemperature.Value(Temperature.Unit.Celsius), Me.AirAbsoluteHumidity) - AirProp.EnthalpyAbsoluteHumidity(0, Me.AirAbsoluteHumidity))) / Me.Fuel.HHV.Value(LatentHeat.Unit.KiloJouleKilo)) * 100
        Else
            If CombustionUtil.IsValidDenominator(Me.Fuel.HHV.Value(LatentHeat.Unit.KiloJouleKilo)) And UnitUtil.IsValidNumber(EconomizerAirPreheatingInitialTemperature) And CombustionUtil.IsValidNumber(Me.AirAbsoluteHumidity) Then RatioAirCredit = ((DryAirMassFlow * (AirProp.EnthalpyAbsoluteHumidity(Me.EconomizerAirPreheatingInitialTemperature.Value(Temperature.Unit.Celsius), Me.AirAbsoluteHumidity) - AirProp.EnthalpyAbsoluteHumidity(0, Me.AirAbsoluteHumidity))) / Me.Fuel.HHV.Value(LatentHeat.Unit.KiloJouleKilo)) * 100
        End If

        _Efficiency.AirCredit = RatioAirCredit
    End Sub

    ''' <summary>
    ''' Atomization credit in % of HHV: atomization ratio × 2352.6107912879302849773909912 / HHV ×
    ''' 100. For 0.1 kg per kg and an HHV of 40000 kJ/kg, 0.1 × 2352.61 / 40000 × 100 ≈ 0.59 %. It
    ''' is 0 with an unusable HHV.
    ''' </summary>
    Private Sub AtomizationCredits()
        Dim RatioAtomizationCredit As Decimal = 0
        If CombustionUtil.IsValidDenominator(Me.Fuel.HHV.Value(LatentHeat.Unit.KiloJouleKilo)) Then RatioAtomizationCredit = Me.AtomizationRatioPerKgOfFuel * 2352.6107912879302849773909912D / Me.Fuel.HHV.Value(LatentHeat.Unit.KiloJouleKilo) * 100
        _Efficiency.AtomizationCredit = RatioAtomizationCredit
    End Sub

    ''' <summary>
    ''' Must run after every loss and credit has been written into _Efficiency. It adds the
    ''' radiation ratio and HHV, then asks the results object to compute the efficiency.
    ''' </summary>
    Private Sub SetResults()
        _Efficiency.RatioRayonnement = Me.RatioRayonnement
        _Efficiency.HHV = Me.Fuel.HHV.Clone()

        Call _Efficiency.CalculateEfficiency()
    End Sub


    Private Sub EstimateExcessAir()
        CalculateExcessAir()
    End Sub


    ''' <summary>
    ''' Order within this step: flows first, then wet Cp (which the air outlet balance reads through
    ''' _CpWetFluegas), then dry Cp and water from excess air, then the economizer air outlet, and
    ''' finally the flue gas humidity that the CO loss reads.
    ''' </summary>
    Private Sub CalculateFlueGasProperties()
        CalculateFlueGasMassFlow()
        _CpWetFluegas = Me.CalculateCpWetFluegas()
        _CpDryFlueGas = Me.CalculateCpDryFluegas()
        _WaterFromExcessAir = WaterFromExcessAir()
        CalculateAirHeaterEconomizerAirFinalTemperature()
        AbsoluteHumidityFluegas()
    End Sub

    ''' <summary>
    ''' None of these losses reads another's result, but all of them need the flue gas state from
    ''' CalculateFlueGasProperties. The CO loss relies on _AbsoluteHumidityFluegas and
    ''' _MolTotalFluegasDry.
    ''' </summary>
    Private Sub CalculateLossesBoiler()

        CalculateRatioLossesDryGas()
        CalculateRatioLossesLatentHeatBoiler()
        CalculateRatioLossesCarbonMonoxide()
        CalculateRatioLossesResidue()
    End Sub

#End Region

#Region " Fluegas properties "

    ''' <summary>
    ''' Quadratic fit in °C, scaled by 1e-8. At 150 °C: −61.54 × 22500 + 98209 × 150 + 82152100 =
    ''' 95498800, giving about 0.955. An invalid input or a failed conversion gives
    ''' Decimal.MaxValue.
    ''' </summary>
    Private Shared Function CpCO2(ByVal TemperatureCelcius As Decimal) As Decimal
        If Not CombustionUtil.IsValidNumber(TemperatureCelcius) Then Return Decimal.MaxValue
        Dim result As Decimal
        Try
            result = Convert.ToDecimal(((-61.54 * (Math.Pow(TemperatureCelcius, 2))) + (98209 * TemperatureCelcius) + 82152100.0) / 100000000)
        Catch ex As Exception
            result = Decimal.MaxValue
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Same form for nitrogen. At 150 °C: 36.267 × 22500 − 922.76 × 150 + 103943000 ≈ 104620594,
    ''' giving about 1.046. An invalid input or a failed conversion gives Decimal.MaxValue.
    ''' </summary>
    Private Shared Function CpN2(ByVal TemperatureCelcius As Decimal) As Decimal
        If Not CombustionUtil.IsValidNumber(TemperatureCelcius) Then Return Decimal.MaxValue
        Dim result As Decimal
        Try
            result = Convert.ToDecimal((36.267 * (Math.Pow(TemperatureCelcius, 2)) - (922.76D * TemperatureCelcius) + 103943000) / 100000000)
        Catch ex As Exception
            result = Decimal.MaxValue
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Economizer air outlet temperature, cached while the flag is clear. It is the stored input in
    ''' air-temperature mode and the heat-balance result in flue-gas mode. When the economizer is
    ''' off it is the economizer inlet, so a disabled economizer adds no temperature rise.
    ''' </summary>
    Public Function CalculateAirHeaterEconomizerAirFinalTemperature() As Temperature
        If Not HasChanged Then Return New Temperature(_AirFinalTemperature, Temperature.Unit.Celsius)

        Dim FinalTemperature As Temperature
        If _IsUsingEconomizerAirPreheating Then
            If _EconomizerAirPreheatingFinalTemperatureSelected = EconomizerAirPreheatingFinalTemperatureSelection.AirTemperature Then
                FinalTemperature = _EconomizerAirPreheatingAirFinalTemperature.Clone
            Else
                FinalTemperature = CalculateEconomizerAirPreheaterAirFinalTemperature()
            End If
        Else
            FinalTemperature = Me.EconomizerAirPreheatingInitialTemperature.Clone
        End If
        _AirFinalTemperature = FinalTemperature.Value(Temperature.Unit.Celsius)

        Return FinalTemperature
    End Function


    ''' <summary>
    ''' Air outlet = air inlet + flue gas drop / factor, where factor = (wet gas ratio / total air
    ''' ratio) / wet Cp × humid-air Cp at the inlet. With ratios 18 and 17, wet Cp 1.1 and air Cp
    ''' 1.0, the factor is 0.9626. A drop from 228 to 160 °C then raises 25 °C air to 25 + 68 /
    ''' 0.9626 ≈ 95.6 °C. Any invalid divisor or temperature gives Temperature.Null.
    ''' </summary>
    Private Function CalculateEconomizerAirPreheaterAirFinalTemperature() As Temperature
        Dim AirInitialTemperature As Temperature = Me.EconomizerAirPreheatingInitialTemperature.Clone
        If UnitUtil.IsValidNumber(AirInitialTemperature) Then
            If _EconomizerAirPreheatingFinalTemperatureSelected = EconomizerAirPreheatingFinalTemperatureSelection.AirTemperature Then
                Return _EconomizerAirPreheatingAirFinalTemperature.Clone
            Else
                ' Cp humide air dans le capteur
                If CombustionUtil.IsValidDenominator(_RatioTotalMassAirFlow) And CombustionUtil.IsValidDenominator(_CpWetFluegas) Then
                    Dim Denominator As Decimal
                    Denominator = ((_Fluegas.RatioWetFlueGasFlow / _RatioTotalMassAirFlow) / _CpWetFluegas) * _
                                  AirProp.CpAbsoluteHumidity(AirInitialTemperature.Value(Temperature.Unit.Celsius), Me.AirAbsoluteHumidity)
                    If CombustionUtil.IsValidDenominator(Denominator) And UnitUtil.AreValidNumbers(New AMeasure() {Me.FlueGasTemperatureBeforeAirHeater, Me.FluegasFinalTemperature}) And CombustionUtil.IsValidNumber(_CpWetFluegas) Then
                        Dim Numerator As Decimal = ((Me.FlueGasTemperatureBeforeAirHeater - Me.FluegasFinalTemperature).Value(Temperature.Unit.Celsius) / Denominator) + AirInitialTemperature.Value(Temperature.Unit.Celsius)
                        Return New Temperature(Numerator, Temperature.Unit.Celsius)
                    End If
                End If
            End If
        End If
        Return Temperature.Null
    End Function

    ''' <summary>
    ''' Heat picked up by the air in the other-heat-recovery stage, from ambient up to that stage's
    ''' stored outlet, as dry air ratio × humid-air enthalpy rise. It reads the stored outlet even
    ''' when the stage is off. It returns 0 when the outlet is not above ambient or equals
    ''' Decimal.MaxValue.
    ''' </summary>
    Public Function CalculateEnergyOtherHeatRecoveyRatio() As HeatLoad
        Dim EnergyRecovery As Decimal = Nothing
        Dim SourceAirTemperature As Decimal = _InitialTemperature.Value(Temperature.Unit.Celsius)
        Dim AirTemperature As Decimal = _OtherHeatRecoveryFinalTemperature.Value(Temperature.Unit.Celsius)
        If SourceAirTemperature >= AirTemperature Or AirTemperature = Decimal.MaxValue Then
            Return New HeatLoad(0, HeatLoad.Unit.KiloWatt)
        Else
            EnergyRecovery = Me.Fluegas.RatioDryAirMassFlow * ( _
                AirProp.EnthalpyAbsoluteHumidity(AirTemperature, Me.AirAbsoluteHumidity) - _
                AirProp.EnthalpyAbsoluteHumidity(SourceAirTemperature, Me.AirAbsoluteHumidity))

            Return New HeatLoad(EnergyRecovery, HeatLoad.Unit.KiloWatt)
        End If

    End Function

    ''' <summary>
    ''' Heat from the air heater is the dry air ratio times the enthalpy rise from the economizer
    ''' air inlet temperature to the economizer air final temperature. It is zero when there is no
    ''' rise.
    ''' </summary>
    Public Function CalculateEnergyAirHeaterHeatRecoveyRatio() As HeatLoad
        Dim EnergyRecovery As Decimal = Nothing
        Dim SourceAirTemperature As Decimal = Me.EconomizerAirPreheatingInitialTemperature.Value(Temperature.Unit.Celsius)
        ' The outlet comes through CalculateAirHeaterEconomizerAirFinalTemperature, so while the
        ' flag is clear it is the value cached by the last run.
        Dim AirTemperature As Decimal = CalculateAirHeaterEconomizerAirFinalTemperature.Value(Temperature.Unit.Celsius)
        If SourceAirTemperature >= AirTemperature Then
            Return New HeatLoad(0, HeatLoad.Unit.KiloWatt)
        Else
            EnergyRecovery = Me.Fluegas.RatioDryAirMassFlow * ( _
                AirProp.EnthalpyAbsoluteHumidity(AirTemperature, Me.AirAbsoluteHumidity) - _
                AirProp.EnthalpyAbsoluteHumidity(SourceAirTemperature, Me.AirAbsoluteHumidity))

            Return New HeatLoad(EnergyRecovery, HeatLoad.Unit.KiloWatt)
        End If
    End Function

    ''' <summary>
    ''' Inverse of the air outlet balance: flue gas outlet = temperature before the air heater − air
    ''' rise × the same factor. With factor 0.9626, an air rise from 25 to 95.6 °C gives 228 − 68 =
    ''' 160 °C. Here wet Cp is evaluated at the before-air-heater temperature, and flows are
    ''' recomputed first when they have not been calculated. Invalid inputs give Temperature.Null.
    ''' </summary>
    Private Function CalculateEconomizerAirPreheaterFluegasFinalTemperature() As Temperature
        Dim AirInitialTemperature As Temperature = Me.EconomizerAirPreheatingInitialTemperature.Clone
        Dim TempCpWetFluegas As Decimal = _CpWetFluegas
        If Not _IsFuelPropertiesCalculated Or _Fluegas.RatioWetFlueGasFlow = 0 Then CalculateFlueGasMassFlow()
        If UnitUtil.IsValidNumber(AirInitialTemperature) Then
            If _EconomizerAirPreheatingFinalTemperatureSelected = EconomizerAirPreheatingFinalTemperatureSelection.FluegasTemperature Then
                Return _EconomizerAirPreheatingFluegasTemperature.Clone
            Else
                TempCpWetFluegas = CalculateCpWetFluegas(Me.FlueGasTemperatureBeforeAirHeater)
                If CombustionUtil.IsValidDenominator(_RatioTotalMassAirFlow) And CombustionUtil.IsValidDenominator(TempCpWetFluegas) Then
                    Dim Denominator As Decimal
                    Denominator = ((_Fluegas.RatioWetFlueGasFlow / _RatioTotalMassAirFlow) / TempCpWetFluegas) _
                            * AirProp.CpAbsoluteHumidity(AirInitialTemperature.Value(Temperature.Unit.Celsius), Me.AirAbsoluteHumidity)
                    If CombustionUtil.IsValidDenominator(Denominator) Then
                        ' After taking the reciprocal, the division below multiplies the air rise
                        ' by the original factor. A factor that cannot be used as a divisor
                        ' becomes 0, which blocks the calculation.
                        Denominator = 1 / Denominator
                    Else
                        Denominator = Nothing
                    End If
                    If CombustionUtil.IsValidDenominator(Denominator) And UnitUtil.AreValidNumbers(New AMeasure() {Me._FlueGasTemperatureBeforeAirHeater, Me._FlueGasFinalTemperature, Me._EconomizerAirPreheatingAirFinalTemperature, Me.EconomizerAirPreheatingInitialTemperature}) Then
                        Dim Numerator As Decimal
                        Numerator = Me.FlueGasTemperatureBeforeAirHeater.Value(Temperature.Unit.Celsius) - ((_EconomizerAirPreheatingAirFinalTemperature - EconomizerAirPreheatingInitialTemperature).Value(DeltaTemperature.Unit.Celsius) / Denominator)
                        Return New Temperature(Numerator, Temperature.Unit.Celsius)
                    End If
                End If
            End If
        End If
        Return Temperature.Null
    End Function


#End Region

#Region " Losses "

    ''' <summary>
    ''' Dry gas loss: dry gas ratio × mean Cp × final temperature above 0 °C × 100 / HHV, where the
    ''' mean is taken between Cp at the final temperature and Cp at 0 °C. With ratio 17, mean Cp
    ''' 1.0, 160 °C and an HHV of 50000, the loss is 17 × 160 × 100 / 50000 = 5.44 %. Electric fuels
    ''' and an unusable HHV give 0.
    ''' </summary>
    Private Sub CalculateRatioLossesDryGas()
        Dim CpBoundary As Decimal = (CalculateCpDryFluegas(Me.FluegasFinalTemperature.Value(Temperature.Unit.Celsius)) + CalculateCpDryFluegas(0)) / 2
        If CombustionUtil.IsValidDenominator(Me.Fuel.HHV.Value(LatentHeat.Unit.KiloJouleKilo)) And Me.FluegasFinalTemperature IsNot Nothing _
                                    And Not GalviNor.Combustion.Fuel.Fuels.IsFuelElectric(Me.Fuel) Then

            _RatioLossesDryGas = ((_Fluegas.RatioDryflueGasFlow * CpBoundary) * (Me.FluegasFinalTemperature.Value(Temperature.Unit.Celsius) - 0) * 100) / Me.Fuel.HHV.Value(LatentHeat.Unit.KiloJouleKilo)
        Else
            _RatioLossesDryGas = Nothing
        End If
        _Efficiency.RatioLossesDryGas = _RatioLossesDryGas
    End Sub

    ''' <summary>
    ''' Takes the flue gas humidity from _Fluegas only when total flue gas less its water can be
    ''' used as a divisor; otherwise the humidity is 0.
    ''' </summary>
    Public Function AbsoluteHumidityFluegas() As Decimal
        If CombustionUtil.IsValidDenominator(_Fluegas.RatioTotalFlueGasMassFlow - _Fluegas.H2OFluegasFlow) Then
            _AbsoluteHumidityFluegas = _Fluegas.FlueGasAbsoluteHumidity
        Else
            _AbsoluteHumidityFluegas = Nothing
        End If
        Return _AbsoluteHumidityFluegas
    End Function

    ' Unit kg/s kg
    Private Function WaterFromExcessAir() As Decimal
        Dim EauAir As Decimal = Nothing

        Dim AbsoluteHumidity As Decimal = Me.AirAbsoluteHumidity
        If CombustionUtil.IsValidNumber(AbsoluteHumidity) Then EauAir = _RatioExcessAirMassFlow * AbsoluteHumidity

        Return EauAir

    End Function

    ''' <summary>
    ''' Loads molar ratios and oxygen requirements from the fuel, then solves excess air against the
    ''' flue gas object currently held. In the O2 modes, that object's humidity is the starting
    ''' guess. It then replaces _Fluegas with one built for the solved excess air. A fuel with
    ''' properties and a humidity object must be set.
    ''' </summary>
    Private Sub InitializeFuelProperties()
        _MolarRatios = Me.Fuel.Properties.CalculateMolarRatios()
        _OxygenRequirements = _MolarRatios.OxygenRequirements

        CalculateExcessAir()
        If CombustionUtil.IsValidNumber(_ExcessAir) Then
            _MolTotalFluegasDry = _MolarRatios.MolCarbon + _OxygenRequirements.NitrogenFromAir + _MolarRatios.MolNitrogen + (((((_OxygenRequirements.TotalStochio * _ExcessAir) / 79.05D) * 20.95D) / 100))

        Else
            ' Unite moles par 100 kg de combustible
            _MolarExcessAirFlow = Nothing
            _MolTotalFluegasDry = Nothing
        End If

        _Fluegas = New FlueGasMassFlowRatio(Me.Fuel, ExcessAir, Me.Humidity.Value(AirSteam.Units.Humidity.Unit.GramPerGramDry), Me.AtomizationRatioPerKgOfFuel)
        _Efficiency.HHV = Me.Fuel.HHV.Clone()
    End Sub

    ''' <summary>
    ''' Turns the active input into excess air and its derived air and flue gas quantities. In
    ''' excess-air mode this is a direct calculation. In the O2 modes the conversion needs the
    ''' nitrogen share of the dry flue gas, which itself depends on excess air, so the code starts
    ''' from the share with no excess air and iterates. An invalid result exits early and leaves
    ''' _Fluegas's air fields untouched.
    ''' </summary>
    Private Sub CalculateExcessAir()

        If ExcessAirCalculation <> GalviNor.Combustion.ExcessAirCalculation.ExcessAir Then
            Dim FExcessO2WetConversion As Decimal = Nothing
            Dim ExcessO2WetConversionLast As Decimal = 1


            ' Starting nitrogen share with no excess air. With 7.52 mol of air nitrogen, no fuel
            ' nitrogen and 1 mol of carbon, the share is 7.52 / 8.52 × 100 ≈ 88.26 %.
            If (_MolarRatios.MolCarbon + _OxygenRequirements.NitrogenFromAir + _MolarRatios.MolNitrogen) = 0 Then
                _Nitrogen = Nothing
            Else
                _Nitrogen = ((_OxygenRequirements.NitrogenFromAir + _MolarRatios.MolNitrogen) / (_MolarRatios.MolCarbon + _OxygenRequirements.NitrogenFromAir + _MolarRatios.MolNitrogen)) * 100
            End If
            If ExcessAirCalculation = GalviNor.Combustion.ExcessAirCalculation.O2InFlueGasDry Then
                If CombustionUtil.IsValidNumber(_Fluegas.FlueGasAbsoluteHumidity) Then
                    _ExcessAir = CombustionUtil.ExcessO2Conversion(_Nitrogen, _Fluegas.FlueGasAbsoluteHumidity, _FlueGasO2Percentage, ExcessO2ConverstionType.O2DryToExcessAir)
                Else
                    _ExcessAir = CombustionUtil.ExcessO2Conversion(_Nitrogen, _Fluegas.FlueGasAbsoluteHumidity, _FlueGasO2Percentage, ExcessO2ConverstionType.O2DryToExcessAir)
                End If

                If CombustionUtil.IsValidNumber(_ExcessAir) Then
                    Dim ExcessO2DryConversionLast As Decimal = Nothing
                    Dim loopCount As Integer = 0

                    ' Dry O2 loop: each pass rebuilds air and flue gas moles from the latest
                    ' excess air, recomputes the nitrogen share and converts the O2 again. It
                    ' stops when the share matches the previous pass to 15 decimals, or after 20
                    ' passes. _Fluegas is updated once, after the loop.
                    Do
                        ExcessO2DryConversionLast = _Nitrogen
                        ' Unite moles par 100 kg de combustible
                        _MolarExcessAirFlow = (_OxygenRequirements.MolarAirFlowStoichio * _ExcessAir) / 100
                        ' kg par 100 kg de combustible
                        _RatioExcessAirMassFlow = (_MolarExcessAirFlow * 28.9625D) / 100
                        ' With 10 mol of stoichiometric air and 17.4 % excess, the excess air is
                        ' 1.74 mol, and 1.74 × 28.9625 / 100 ≈ 0.504 in mass. The total air mass
                        ' adds the stoichiometric mass to this.
                        _RatioTotalMassAirFlow = _OxygenRequirements.MassAirFlowStoichio + _RatioExcessAirMassFlow
                        _MolTotalFluegasDry = _MolarRatios.MolCarbon + _OxygenRequirements.NitrogenFromAir + _MolarRatios.MolNitrogen + (((((_OxygenRequirements.TotalStochio * _ExcessAir) / 79.05D) * 20.95D) / 100))
                        If _MolTotalFluegasDry = 0 Then
                            _Nitrogen = Nothing
                        Else
                            _Nitrogen = (((_OxygenRequirements.NitrogenFromAir + _MolarRatios.MolNitrogen) / _MolTotalFluegasDry) * 100)
                        End If
                        _MolarExcessAirFlow = (_OxygenRequirements.MolarAirFlowStoichio * _ExcessAir) / 100

                        _ExcessAir = CombustionUtil.ExcessO2Conversion(_Nitrogen, _Fluegas.FlueGasAbsoluteHumidity, _FlueGasO2Percentage, ExcessO2ConverstionType.O2DryToExcessAir)
                        loopCount += 1
                    Loop Until Math.Round(_Nitrogen, 15) = Math.Round(ExcessO2DryConversionLast, 15) Or loopCount = 20

                    _Fluegas.Calculate(_ExcessAir, Me.AirAbsoluteHumidity, Me.AtomizationRatioPerKgOfFuel)
                End If
            Else

                ' Wet O2 loop: the wet conversion also depends on flue gas humidity, which moves
                ' with excess air. Each pass therefore recalculates _Fluegas before converting
                ' again. It stops when excess air repeats to 10 decimals, or after 10 passes.
                If CombustionUtil.IsValidNumber(_Fluegas.FlueGasAbsoluteHumidity) And _Fluegas.FlueGasAbsoluteHumidity > 0 Then
                    FExcessO2WetConversion = CombustionUtil.ExcessO2Conversion(_Nitrogen, _Fluegas.FlueGasAbsoluteHumidity, _FlueGasO2Percentage, ExcessO2ConverstionType.O2WetToExcessAir)
                Else
                    FExcessO2WetConversion = CombustionUtil.ExcessO2Conversion(_Nitrogen, _Fluegas.FlueGasAbsoluteHumidity, _FlueGasO2Percentage, ExcessO2ConverstionType.O2WetToExcessAir)
                End If

                If CombustionUtil.IsValidNumber(FExcessO2WetConversion) Then
                    Dim loopCount As Integer = 0
                    Do

                        ' Unite moles par 100 kg de combustible
                        _MolarExcessAirFlow = (_OxygenRequirements.MolarAirFlowStoichio * FExcessO2WetConversion) / 100
                        ' kg par 100 kg de combustible
                        _RatioExcessAirMassFlow = (_MolarExcessAirFlow * 28.9625D) / 100
                        _RatioTotalMassAirFlow = _OxygenRequirements.MassAirFlowStoichio + _RatioExcessAirMassFlow

                        _MolTotalFluegasDry = _MolarRatios.MolCarbon + _OxygenRequirements.NitrogenFromAir + _MolarRatios.MolNitrogen + (((((_OxygenRequirements.TotalStochio * FExcessO2WetConversion) / 79.05D) * 20.95D) / 100))
                        If _MolTotalFluegasDry = 0 Then
                            _Nitrogen = Nothing
                        Else
                            _Nitrogen = (((_OxygenRequirements.NitrogenFromAir + _MolarRatios.MolNitrogen) / _MolTotalFluegasDry) * 100)

                        End If
                        ' Unite moles par 100 kg de combustible
                        _MolarExcessAirFlow = (_OxygenRequirements.MolarAirFlowStoichio * FExcessO2WetConversion) / 100



                        _Fluegas.Calculate(FExcessO2WetConversion, Me.AirAbsoluteHumidity, Me.AtomizationRatioPerKgOfFuel)

                        ' Initialiser la condition de sortie de boucle
                        ExcessO2WetConversionLast = FExcessO2WetConversion

                        ' Recalculer l'équation suivante
                        FExcessO2WetConversion = CombustionUtil.ExcessO2Conversion(_Nitrogen, _Fluegas.FlueGasAbsoluteHumidity, _FlueGasO2Percentage, ExcessO2ConverstionType.O2WetToExcessAir)
                        loopCount += 1
                    Loop Until (Math.Round(ExcessO2WetConversionLast, 10) = Math.Round(FExcessO2WetConversion, 10) _
                    Or loopCount = 10)

                    ' Only the final value of the loop is written back. If the first conversion is
                    ' invalid, the method exits and the previous excess air is kept.
                    _ExcessAir = FExcessO2WetConversion
                Else
                    Exit Sub
                End If
            End If

        Else
            ' Excess-air mode: there is no iteration, because the input directly fixes the air and
            ' flue gas quantities.
            If CombustionUtil.IsValidNumber(_ExcessAir) Then
                ' Unite moles par 100 kg de combustible
                _MolarExcessAirFlow = (_OxygenRequirements.MolarAirFlowStoichio * _ExcessAir) / 100
                ' kg par 100 kg de combustible
                _RatioExcessAirMassFlow = (_MolarExcessAirFlow * 28.9625D) / 100
                _RatioTotalMassAirFlow = _OxygenRequirements.MassAirFlowStoichio + _RatioExcessAirMassFlow
                _MolTotalFluegasDry = _MolarRatios.MolCarbon + _OxygenRequirements.NitrogenFromAir + _MolarRatios.MolNitrogen + (((((_OxygenRequirements.TotalStochio * _ExcessAir) / 79.05D) * 20.95D) / 100))
                If _MolTotalFluegasDry = 0 Then
                    _Nitrogen = Nothing
                Else
                    _Nitrogen = (((_OxygenRequirements.NitrogenFromAir + _MolarRatios.MolNitrogen) / _MolTotalFluegasDry) * 100)
                End If

                ' Unite moles par 100 kg de combustible
                _MolarExcessAirFlow = (_OxygenRequirements.MolarAirFlowStoichio * _ExcessAir) / 100
                _Fluegas.Calculate(_ExcessAir, Me.AirAbsoluteHumidity, Me.AtomizationRatioPerKgOfFuel)

            Else
                Exit Sub
            End If
        End If
        ' Results reach the flue gas object only on the paths that did not exit early. Water from
        ' excess air is refreshed here from the new excess air mass.
        _Fluegas.N2MassFlow = _Nitrogen
        _Fluegas.RatioExcessAirMassFlow = _RatioExcessAirMassFlow
        _Fluegas.RatioDryAirMassFlow = _RatioTotalMassAirFlow
        _WaterFromExcessAir = WaterFromExcessAir()

    End Sub

#End Region

#End Region

End Class
