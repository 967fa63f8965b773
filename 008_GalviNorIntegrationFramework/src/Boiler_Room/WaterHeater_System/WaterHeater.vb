' Models a water or thermal-oil heater as a piece of equipment that gets its heat from a
' BoilerCombustion object it owns and keeps partly in step with. Setters for combustion-air
' humidity, combustion-air temperature and flue-gas final temperature push new values into that
' combustion object. The other properties only hold the heater's own flow, temperature, radiation
' and schedule data. ValidateEquipment checks those values, records each problem on a stack and
' sets the base IsValid flag. The three Calculate methods return neutral results while IsValid is
' false, so validation is expected to run first; CalculateFuelPropertyRatios passes the radiation
' loss percentage to the combustion object before asking it to compute its ratios.
Imports GalviNor.Util.UtilModule
Imports GalviNor.Integration.Framework.Boiler_Room.WaterHeater_System
Imports GalviNor.Integration.Framework.Boiler_Room.BoilerCombustion_System
Imports GalviNor.Combustion.Fuel
Imports AirSteam.Units
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.BaseFramework

Namespace Boiler_Room.WaterHeater_System

#Region "Waterheater Base"

    ''' <summary>
    ''' Equipment implementing IWaterHeater on top of BaseEquipment; each instance holds its own
    ''' combustion object, and Clone goes through the copy constructor, which gives the new heater a
    ''' clone of the source's combustion object.
    ''' </summary>
    <Serializable>
    Public Class WaterHeater
        Inherits Framework.BaseFramework.BaseEquipment
        Implements IWaterHeater

#Region "Private variables"

        Private mboolDirect As Boolean ' Si c'est a contact directe avec le liquide a chauffer
        ''' <summary>
        ''' Only the constructors set this flag, and IsUsingCombustion exposes it read-only; the
        ''' named constructor always sets it to True, and the copy constructor takes the source's
        ''' value.
        ''' </summary>
        Private mboolIsUsingCombustion As Boolean
#End Region

#Region "IWaterHeater"
#Region "Private variables"

        ''' <summary>
        ''' Every constructor replaces the object created here: the named constructor builds a named
        ''' one and the copy constructor clones the source's.
        ''' </summary>
        Private mobjCombustion As New BoilerCombustion_System.BoilerCombustion
        Private menumContentType As enumWaterHeaterContentType = enumWaterHeaterContentType.Water
        Private mboolLoopWithExchanger As Boolean = False
        ''' <summary>
        ''' Share of the flow that comes back as return, expected between 0 and 100.
        ''' ValidateEquipment range-checks it only for direct water heaters, but the flue-gas lower
        ''' bound uses it whenever it is a number.
        ''' </summary>
        Private mdecReturnPercentage As Decimal = 0
        ''' <summary>
        ''' Local copy of the flue-gas final temperature. FlueGasFinalTemperature reads the
        ''' combustion object's value instead whenever that object exists, so this field is what
        ''' validation, hashing and equality see.
        ''' </summary>
        Private mdecflueGasFinalTemperature As New Temperature(150, Temperature.Unit.Celsius)
        ''' <summary>
        ''' Defaults to 50 % relative humidity at 25 °C. The reference temperature is later
        ''' overwritten by the CombustionairTemperature setter.
        ''' </summary>
        Private mobjCombustionAirHumidity As New Humidity(50, Humidity.Unit.RelativeHumidity, New Temperature(25, Temperature.Unit.Celsius))
        ''' <summary>
        ''' Radiation surface, radiation temperature and emissivity take part in validation and in
        ''' CalculateRadiationLosses only when IsUsingOptionalRadiationInformation is True.
        ''' </summary>
        Private mdecRadiationSurface As New Surface(10, Surface.Unit.SquareMetre)
        Private mdecRadiationTemperature As New Temperature(40, Temperature.Unit.Celsius)
        ''' <summary>
        ''' Ambient temperature is used only as the surrounding temperature in the radiation loss
        ''' formula; no check in ValidateEquipment covers it.
        ''' </summary>
        Private mdecAmbiantTemperature As New Temperature(25, Temperature.Unit.Celsius)
        Private mdecCombustionAirTemperature As New Temperature(25, Temperature.Unit.Celsius)
        Private mstrEconomizerName As String = ""
        Private mdecEmissivityFactor As Decimal = 0.8D
        ''' <summary>
        ''' 8760 equals 365 days times 24 hours, which is also the upper bound ValidateEquipment
        ''' accepts for operating hours.
        ''' </summary>
        Private mdecOperatingHours As Decimal = 8760
        ''' <summary>
        ''' Days and weeks are stored and copied but take no part in validation, equality, hashing
        ''' or any calculation here.
        ''' </summary>
        Private mdecOperatingDays As Decimal = 0
        Private mdecOperatingWeeks As Decimal = 0
        ''' <summary>
        ''' Makeup water temperature is read only when ValidateEquipment builds the lower bound for
        ''' the flue-gas final temperature.
        ''' </summary>
        Private mdecMakeupWaterTemperature As New Temperature(20, Temperature.Unit.Celsius)
        ''' <summary>
        ''' Return temperature, exposed as FlowTemperatureReturn; validation rejects it when it is
        ''' higher than the outlet temperature.
        ''' </summary>
        Private mdecFlowTemperatureIn As New Temperature(50, Temperature.Unit.Celsius)
        Private mdecFlowTemperatureOut As New Temperature(90, Temperature.Unit.Celsius)
        ''' <summary>
        ''' Both specific heats default to water's; they only change results for oil content, in
        ''' CalculateAverageTemperature and CalculateRadiationLosses.
        ''' </summary>
        Private mdecFlowCpIn As SpecificHeat = SpecificHeat.GenerateWaterCP
        Private mdecFlowCpOut As SpecificHeat = SpecificHeat.GenerateWaterCP
        ''' <summary>
        ''' While False, the radiation inputs are neither validated nor used, and
        ''' CalculateRadiationLosses returns 0.
        ''' </summary>
        Private mboolIsUsingOptionalRadiationInformation As Boolean = False
        ''' <summary>
        ''' The named constructor overwrites this 1 kg/s initial value with 100 kg/min, which is
        ''' about 1.667 kg/s.
        ''' </summary>
        Private mdecFlow As New MassFlow(1, GalviNor.Units.MassFlow.Unit.KiloPerSecond)

        ''' <summary>
        ''' Resource identifiers passed to ResourcesUtil.GetString for validation messages. The
        ''' _BETWEEN texts receive the bounds as format arguments, plus the unit symbol when the
        ''' value is a measure.
        ''' </summary>
        Private Const STR_INVALID_RETURN_PERCENTAGE_TEMPERATURE_BETWEEN As Integer = 1907
        Private Const STR_INVALID_RETURN_PERCENTAGE As Integer = 1908
        Private Const STR_INVALID_AIRABSOLUTEHUMIDITY_BETWEEN As Integer = 1909
        Private Const STR_INVALID_AIRABSOLUTEHUMIDITY As Integer = 1910
        Private Const STR_INVALID_FLOWTEMPERATUREGREATERTHAN As Integer = 1911
        Private Const STR_INVALID_FLOWTEMPERATUREIN_BETWEEN As Integer = 1912
        Private Const STR_INVALID_FLOWTEMPERATUREIN As Integer = 1913
        Private Const STR_INVALID_FLOWTEMPERATUREOUT_BETWEEN As Integer = 1914
        Private Const STR_INVALID_FLOWTEMPERATUREOUT As Integer = 1915
        Private Const STR_INVALID_FLOWCPIN_BETWEEN As Integer = 1916
        Private Const STR_INVALID_FLOWCPIN As Integer = 1917
        Private Const STR_INVALID_FLOW_BETWEEN As Integer = 1918
        Private Const STR_INVALID_FLOW As Integer = 1919
        Private Const STR_INVALID_FLOWCPOUT_BETWEEN As Integer = 1920
        Private Const STR_INVALID_FLOWCPOUT As Integer = 1921
        Private Const STR_INVALID_FLOWOUT_GREATERTHAN_IN As Integer = 1922
        Private Const STR_INVALID_FLUEGASFINALTEMPERATURE_BETWEEN As Integer = 1923
        Private Const STR_INVALID_FLUEGASFINALTEMPERATURE As Integer = 1924
        Private Const STR_INVALID_FLUEGAS_GREATERTHAN_TEMPERATUREIN As Integer = 1925
        Private Const STR_INVALID_RADIATIONSURFACE_BETWEEN As Integer = 1926
        Private Const STR_INVALID_RADIATIONSURFACE As Integer = 1927
        Private Const STR_INVALID_RADIATIONTEMPERATURE_BETWEEN As Integer = 1928
        Private Const STR_INVALID_RADIATIONTEMPERATURE As Integer = 1929
        Private Const STR_INVALID_RADIATIONEMISSIVITYFACTOR_BETWEEN As Integer = 1930
        Private Const STR_INVALID_RADIATIONEMISSIVITYFACTOR As Integer = 1931
        Private Const STR_INVALIDOPERATINGHOURS_BETWEEN As Integer = 1932
        Private Const STR_INVALIDOPERATINGHOURS As Integer = 1933
#End Region

#Region "Properties"

        ''' <summary>
        ''' The setter keeps the caller's instance itself but gives the combustion object a separate
        ''' Humidity built from it.
        ''' </summary>
        Public Property CombustionAirHumidity() As Humidity Implements IWaterHeater.CombustionAirHumidity
            Get
                Return Me.mobjCombustionAirHumidity
            End Get
            Set(ByVal value As Humidity)
                Me.mobjCombustionAirHumidity = value
                Me.mobjCombustion.Humidity = New Humidity(value)
            End Set
        End Property

        ''' <summary>
        ''' Replacing the combustion object does not re-send humidity, air temperature or flue-gas
        ''' temperature to it; those only reach it when their own setters run.
        ''' </summary>
        Public Property Combustion() As BoilerCombustion Implements IWaterHeater.Combustion
            Get
                Return Me.mobjCombustion
            End Get
            Set(ByVal value As BoilerCombustion)
                Me.mobjCombustion = value
            End Set
        End Property

        Public Property ContentType() As enumWaterHeaterContentType Implements IWaterHeater.ContentType
            Get
                Return menumContentType
            End Get
            Set(ByVal value As enumWaterHeaterContentType)
                menumContentType = value
            End Set
        End Property

        ''' <summary>
        ''' When Direct is True and ContentType is Water, ValidateEquipment also checks the return
        ''' percentage.
        ''' </summary>
        Public Property Direct() As Boolean Implements IWaterHeater.Direct
            Get
                Return Me.mboolDirect
            End Get
            Set(ByVal value As Boolean)
                Me.mboolDirect = value
            End Set
        End Property

        Public Property EconomizerName() As String Implements IWaterHeater.EconomizerName
            Get
                Return mstrEconomizerName
            End Get
            Set(ByVal value As String)
                ' Nothing is stored as an empty string, so the getter never returns Nothing.
                If value Is Nothing Then
                    value = ""
                End If

                mstrEconomizerName = value
            End Set
        End Property

        Public Property EmissivityFactor() As Decimal Implements IWaterHeater.EmissivityFactor
            Get
                Return mdecEmissivityFactor
            End Get
            Set(ByVal value As Decimal)
                mdecEmissivityFactor = value
            End Set
        End Property

        ''' <summary>
        ''' The value read comes from the combustion object whenever one exists, so it can differ
        ''' from the last value set when the combustion object's flue-gas temperature is read-only.
        ''' </summary>
        Public Property FlueGasFinalTemperature() As Temperature Implements IWaterHeater.FlueGasFinalTemperature
            Get
                If Me.mobjCombustion IsNot Nothing Then
                    Return Me.mobjCombustion.FlueGasFinalTemperature
                Else
                    Return Me.mdecflueGasFinalTemperature
                End If
            End Get
            Set(ByVal value As Temperature)
                ' The combustion object is written only when it exists and its flue-gas
                ' temperature is not read-only; the local field is written in every case.
                If Me.mobjCombustion IsNot Nothing AndAlso Not Me.mobjCombustion.IsFluegasFinalTemperatureReadOnly Then
                    Me.mobjCombustion.SetFluegasFinalTemperature(value)
                    Me.mdecflueGasFinalTemperature = value
                Else
                    Me.mdecflueGasFinalTemperature = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' XML serialization ignores this property. The fuel lives on the combustion object and is
        ''' reached without a Nothing check, so Combustion must be set before this property is read
        ''' or written.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()>
        Public Property Fuel() As IFuel Implements IWaterHeater.Fuel
            Get
                Return Me.mobjCombustion.Fuel
            End Get
            Set(ByVal value As IFuel)
                Me.mobjCombustion.Fuel = value
            End Set
        End Property

        ''' <summary>
        ''' There is no setter; only the constructors decide whether combustion is used.
        ''' </summary>
        Public ReadOnly Property IsUsingCombustion() As Boolean Implements IWaterHeater.IsUsingCombustion
            Get
                Return Me.mboolIsUsingCombustion
            End Get
        End Property

        Public Property LoopWithExchanger() As Boolean Implements IWaterHeater.LoopWithExchanger
            Get
                Return Me.mboolLoopWithExchanger
            End Get
            Set(ByVal value As Boolean)
                Me.mboolLoopWithExchanger = value
            End Set
        End Property

        Public Property MakeupWaterTemperature() As Temperature Implements IWaterHeater.MakeupWaterTemperature
            Get
                Return Me.mdecMakeupWaterTemperature
            End Get
            Set(ByVal value As Temperature)
                Me.mdecMakeupWaterTemperature = value
            End Set
        End Property

        Public Property OperatingDays() As Decimal Implements IWaterHeater.OperatingDays
            Get
                Return mdecOperatingDays
            End Get
            Set(ByVal value As Decimal)
                mdecOperatingDays = value
            End Set
        End Property

        Public Property OperatingHours() As Decimal Implements IWaterHeater.OperatingHours
            Get
                Return mdecOperatingHours
            End Get
            Set(ByVal value As Decimal)
                mdecOperatingHours = value
            End Set
        End Property

        Public Property OperatingWeeks() As Decimal Implements IWaterHeater.OperatingWeeks
            Get
                Return mdecOperatingWeeks
            End Get
            Set(ByVal value As Decimal)
                mdecOperatingWeeks = value
            End Set
        End Property

        Public Property RadiationSurface() As Surface Implements IWaterHeater.RadiationSurface
            Get
                Return Me.mdecRadiationSurface
            End Get
            Set(ByVal value As Surface)
                Me.mdecRadiationSurface = value
            End Set
        End Property

        Public Property RadiationTemperature() As Temperature Implements IWaterHeater.RadiationTemperature
            Get
                Return Me.mdecRadiationTemperature
            End Get
            Set(ByVal value As Temperature)
                Me.mdecRadiationTemperature = value
            End Set
        End Property

        ''' <summary>
        ''' No range is enforced on assignment; only ValidateEquipment checks the 0 to 100 range,
        ''' and only for direct water heaters.
        ''' </summary>
        Public Property ReturnPercentage() As Decimal Implements IWaterHeater.ReturnPercentage
            Get
                Return Me.mdecReturnPercentage
            End Get
            Set(ByVal value As Decimal)
                mdecReturnPercentage = value
            End Set
        End Property
#End Region

#Region "Values"

#Region "Private variables"

#End Region

#Region "Constructor"

#End Region

#Region "Properties"

        ''' <summary>
        ''' Backed by mdecFlowTemperatureIn, so validation messages and calculations about the inlet
        ''' temperature refer to this same value.
        ''' </summary>
        Public Property FlowTemperatureReturn() As Temperature Implements IWaterHeater.FlowTemperatureReturn
            Get
                Return Me.mdecFlowTemperatureIn
            End Get
            Set(ByVal value As Temperature)
                Me.mdecFlowTemperatureIn = value
            End Set
        End Property

        Public Property FlowTemperatureOut() As Temperature Implements IWaterHeater.FlowTemperatureOut
            Get
                Return Me.mdecFlowTemperatureOut
            End Get
            Set(ByVal value As Temperature)
                Me.mdecFlowTemperatureOut = value
            End Set
        End Property

        Public Property FlowCpIn() As SpecificHeat Implements IWaterHeater.FlowCpIn
            Get
                Return Me.mdecFlowCpIn
            End Get
            Set(ByVal value As SpecificHeat)
                Me.mdecFlowCpIn = value
            End Set
        End Property

        Public Property FlowCpOut() As SpecificHeat Implements IWaterHeater.FlowCpOut
            Get
                Return Me.mdecFlowCpOut
            End Get
            Set(ByVal value As SpecificHeat)
                Me.mdecFlowCpOut = value
            End Set
        End Property

        ''' <summary>
        ''' Switches both the radiation checks in ValidateEquipment and the whole radiation loss
        ''' calculation.
        ''' </summary>
        Public Property IsUsingOptionalRadiationInformation() As Boolean Implements IWaterHeater.IsUsingOptionalRadiationInformation
            Get
                Return mboolIsUsingOptionalRadiationInformation
            End Get
            Set(ByVal value As Boolean)
                mboolIsUsingOptionalRadiationInformation = value
            End Set
        End Property

        ''' <summary>
        ''' Stored as a mass flow; WaterFlow and every calculation derive from this one value.
        ''' </summary>
        Public Property Flow() As MassFlow Implements IWaterHeater.Flow
            Get
                Return Me.mdecFlow
            End Get
            Set(ByVal value As MassFlow)
                Me.mdecFlow = value
            End Set
        End Property

        ''' <summary>
        ''' The getter converts the stored mass flow to a liquid volume flow using water density at
        ''' the outlet temperature. The setter keeps only the mass-flow equivalent, so the volume is
        ''' always recomputed from mass.
        ''' </summary>
        Public Property WaterFlow() As VolumeFlowLiquid Implements IWaterHeater.WaterFlow
            Get
                If UnitUtil.AreValidNumbers({Me.mdecFlow, Me.mdecFlowTemperatureOut}) Then
                    Return New VolumeFlowLiquid(Me.mdecFlow, Density.GenerateWaterDensity(Me.mdecFlowTemperatureOut))
                End If

                ' Fallback when the flow or the outlet temperature is not a valid number: the
                ' density is taken at 4 °C instead.
                Return New VolumeFlowLiquid(Me.mdecFlow, Density.GenerateWaterDensity(New Temperature(4, Temperature.Unit.Celsius)))
            End Get
            Set(ByVal value As VolumeFlowLiquid)
                Me.mdecFlow = value.ToMassFlow
            End Set
        End Property

        Public Property AmbiantTemperature() As Temperature Implements IWaterHeater.AmbiantTemperature
            Get
                Return Me.mdecAmbiantTemperature
            End Get
            Set(ByVal value As Temperature)
                Me.mdecAmbiantTemperature = value
            End Set
        End Property

        ''' <summary>
        ''' Besides storing the value, this setter hands new Temperature objects built from it to
        ''' the combustion object's InitialTemperature and to the humidity's reference temperature,
        ''' each only when that object exists.
        ''' </summary>
        Public Property CombustionairTemperature() As Temperature Implements IWaterHeater.CombustionairTemperature
            Get
                Return Me.mdecCombustionAirTemperature
            End Get
            Set(ByVal value As Temperature)
                Me.mdecCombustionAirTemperature = value
                If Me.mobjCombustion IsNot Nothing Then
                    Me.mobjCombustion.InitialTemperature = New Temperature(value)
                End If
                If Me.mobjCombustionAirHumidity IsNot Nothing Then
                    ' This changes the humidity instance held in mobjCombustionAirHumidity, which
                    ' is the same object that was passed to the CombustionAirHumidity setter.
                    Me.mobjCombustionAirHumidity.Temperature = New Temperature(value)
                End If
            End Set
        End Property

#End Region

#End Region

#Region "Methods"

        ''' <summary>
        ''' Chains to the named constructor with an empty name.
        ''' </summary>
        Public Sub New()
            MyClass.New("")
        End Sub

        ''' <summary>
        ''' Sets every heater default, replaces the combustion object with one whose name is
        ''' resource 906 followed by the heater name, and selects natural gas. The ambient,
        ''' combustion-air and makeup-water temperatures and the economizer name keep their field
        ''' initial values.
        ''' </summary>
        Public Sub New(ByVal Name As String)
            MyBase.Name = Name
            MyBase.EquipmentType = BaseEquipmentType.WATERHEATER
            ' Starts as valid, so the calculation methods give results before ValidateEquipment is
            ' first called.
            MyBase.IsValid = True
            Me.mboolIsUsingCombustion = True
            Me.mobjCombustion = New BoilerCombustion_System.BoilerCombustion(ResourcesUtil.GetString(906) & Name)

            ' The fuel is set on the new combustion object directly, because the Fuel property
            ' just forwards there.
            Me.mobjCombustion.Fuel = GalviNor.Combustion.Fuel.Fuels.NaturalGas

            Me.mboolDirect = False
            Me.menumContentType = enumWaterHeaterContentType.Water
            Me.mboolLoopWithExchanger = False
            Me.mdecReturnPercentage = 0
            Me.mobjCombustionAirHumidity = New Humidity(50, Humidity.Unit.RelativeHumidity, New Temperature(25, Temperature.Unit.Celsius))
            Me.mdecflueGasFinalTemperature = New Temperature(150, Temperature.Unit.Celsius)
            ' Calls SetFluegasFinalTemperature directly instead of the property setter and passes
            ' a separate Temperature, so the field and the combustion object hold different
            ' instances.
            Me.mobjCombustion.SetFluegasFinalTemperature(New Temperature(Me.mdecflueGasFinalTemperature))
            Me.mboolIsUsingOptionalRadiationInformation = False
            Me.mdecRadiationSurface = New Surface(10, Surface.Unit.SquareMetre)
            Me.mdecRadiationTemperature = New Temperature(40, Temperature.Unit.Celsius)
            ' Overrides the 1 kg/s initial value with 100 kg/min.
            Me.mdecFlow = New MassFlow(100, GalviNor.Units.MassFlow.Unit.KiloPerMinute)

            Me.mdecFlowTemperatureIn = New Temperature(50, Temperature.Unit.Celsius)
            Me.mdecFlowTemperatureOut = New Temperature(90, Temperature.Unit.Celsius)
            Me.mdecFlowCpIn = GalviNor.Units.SpecificHeat.GenerateWaterCP()
            Me.mdecFlowCpOut = GalviNor.Units.SpecificHeat.GenerateWaterCP()
            Me.mdecEmissivityFactor = 0.8D
            ' 365 days, 8760 hours (365 × 24) and 52 weeks describe operation all year round.
            Me.mdecOperatingDays = 365
            Me.mdecOperatingHours = 8760
            Me.mdecOperatingWeeks = 52

        End Sub

        ''' <summary>
        ''' Copies through the IWaterHeater interface, so any implementation can be the source.
        ''' Measures are rebuilt with their copy constructors, and the source's Combustion must not
        ''' be Nothing because Clone is called on it directly.
        ''' </summary>
        Public Sub New(ByVal Copie As IWaterHeater)
            MyBase.New(Copie)

            Me.mboolIsUsingCombustion = Copie.IsUsingCombustion
            Me.mobjCombustion = Copie.Combustion.Clone
            If Copie.Fuel IsNot Nothing Then
                ' Assigned after the combustion clone and through the Fuel property, so the cloned
                ' combustion object ends up holding a clone of the source fuel. When the source
                ' fuel is Nothing, the clone keeps whatever fuel it came with.
                Me.Fuel = CType(Copie.Fuel.Clone, IFuel)
            End If
            Me.mboolDirect = Copie.Direct
            Me.menumContentType = Copie.ContentType
            Me.mboolLoopWithExchanger = Copie.LoopWithExchanger
            Me.mdecReturnPercentage = Copie.ReturnPercentage
            Me.mobjCombustionAirHumidity = New Humidity(Copie.CombustionAirHumidity)
            Me.mdecflueGasFinalTemperature = New Temperature(Copie.FlueGasFinalTemperature)
            ' The value read from the source comes from its combustion object when it has one. It
            ' is written to both the field and the new combustion object, without the read-only
            ' check the property setter makes.
            Me.mobjCombustion.SetFluegasFinalTemperature(New Temperature(Copie.FlueGasFinalTemperature))
            Me.mboolIsUsingOptionalRadiationInformation = Copie.IsUsingOptionalRadiationInformation
            Me.mdecRadiationSurface = New Surface(Copie.RadiationSurface)
            Me.mdecRadiationTemperature = New Temperature(Copie.RadiationTemperature)
            Me.mdecEmissivityFactor = Copie.EmissivityFactor
            Me.mdecFlow = New MassFlow(Copie.Flow)
            Me.mdecFlowTemperatureIn = New Temperature(Copie.FlowTemperatureReturn)
            Me.mdecFlowTemperatureOut = New Temperature(Copie.FlowTemperatureOut)
            Me.mdecFlowCpIn = New SpecificHeat(Copie.FlowCpIn)
            Me.mdecFlowCpOut = New SpecificHeat(Copie.FlowCpOut)
            Me.mdecOperatingDays = Copie.OperatingDays
            Me.mdecOperatingHours = Copie.OperatingHours
            Me.mdecOperatingWeeks = Copie.OperatingWeeks
        End Sub

        ''' <summary>
        ''' Resets IsValid, then runs each check in turn; a failing check pushes a ValidationItem
        ''' tagged with the heater name plus NameSuffix and the failing field, and sets IsValid to
        ''' False. A caller can pass its own stack so that several pieces of equipment collect their
        ''' errors into one; otherwise a new stack is created and returned.
        ''' </summary>
        Public Function ValidateEquipment(ByVal NameSuffix As String, Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem) Implements IWaterHeater.ValidateEquipment
            Dim objMinimumValue As AMeasure = Nothing
            Dim objMaximumValue As AMeasure = Nothing
            Dim decMinimumNumber As Decimal = 0
            Dim decMaximumNumber As Decimal = Decimal.MaxValue
            Dim enumUnit As AMeasure.Unit = Nothing

            If ErrorStack Is Nothing Then ErrorStack = New Stack(Of ValidationItem)

            ' Reset first so that a failure from an earlier run does not linger; only this run's
            ' checks decide the final value.
            MyBase.IsValid = True

            ' The return percentage must lie within 0 to 100 inclusive, so 100 passes and 100.5
            ' fails.
            If Me.mboolDirect And Me.menumContentType = enumWaterHeaterContentType.Water Then
                If IsValidNumber(Me.mdecReturnPercentage) Then
                    decMinimumNumber = 0
                    decMaximumNumber = 100
                    If Me.ReturnPercentage < decMinimumNumber Or Me.ReturnPercentage > decMaximumNumber Then
                        ErrorStack.Push(New ValidationItem(Me.Name & NameSuffix, ResourcesUtil.GetString(STR_INVALID_RETURN_PERCENTAGE_TEMPERATURE_BETWEEN, FormatNumber(decMinimumNumber, 0), FormatNumber(decMaximumNumber, 0)), enumWaterHeater.ReturnPercentage, BaseEquipmentType.WATERHEATER))
                        MyBase.IsValid = False
                    End If
                Else
                    ErrorStack.Push(New ValidationItem(Me.Name & NameSuffix, ResourcesUtil.GetString(STR_INVALID_RETURN_PERCENTAGE), enumWaterHeater.ReturnPercentage, BaseEquipmentType.WATERHEATER))
                    MyBase.IsValid = False
                End If
            End If

            ' A value that is not a number gets the plain message. A numeric one is compared with
            ' the measure types' operators against 0 to 400 °C, and the bounds are reported in the
            ' temperature's current unit, so a Fahrenheit entry reports 32 and 752.
            If UnitUtil.IsValidNumber(Me.mdecFlowTemperatureIn) Then
                objMinimumValue = New Temperature(0, Temperature.Unit.Celsius)
                objMaximumValue = New Temperature(400, Temperature.Unit.Celsius)
                enumUnit = UnitUtil.SymbolToUnit(Me.mdecFlowTemperatureIn.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                If Me.FlowTemperatureReturn < objMinimumValue Or Me.FlowTemperatureReturn > objMaximumValue Then
                    ErrorStack.Push(New ValidationItem(Me.Name & NameSuffix, ResourcesUtil.GetString(STR_INVALID_FLOWTEMPERATUREIN_BETWEEN, FormatNumber(objMinimumValue.Value(enumUnit), 0), FormatNumber(objMaximumValue.Value(enumUnit), 0), enumUnit.Symbol), enumWaterHeater.FlowTemperatureIn, BaseEquipmentType.WATERHEATER))
                    MyBase.IsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(Me.Name & NameSuffix, ResourcesUtil.GetString(STR_INVALID_FLOWTEMPERATUREIN), enumWaterHeater.FlowTemperatureIn, BaseEquipmentType.WATERHEATER))
                MyBase.IsValid = False
            End If

            ' Relative humidity must lie between 0 and 100 % at the current combustion-air
            ' temperature.
            If HumidityLibrary.IsValidHumidity(Me.mobjCombustionAirHumidity) And UnitUtil.IsValidNumber(Me.mdecFlowTemperatureIn) Then
                Dim absoluteMin As New Humidity(0, Humidity.Unit.RelativeHumidity, Me.mdecCombustionAirTemperature)
                Dim absoluteMax = New Humidity(100, Humidity.Unit.RelativeHumidity, Me.mdecCombustionAirTemperature)
                Console.Out.WriteLine(absoluteMax.ToString)
                If Me.mobjCombustionAirHumidity < absoluteMin Or Me.mobjCombustionAirHumidity > absoluteMax Then
                    ErrorStack.Push(New ValidationItem(Me.Name & NameSuffix, ResourcesUtil.GetString(STR_INVALID_AIRABSOLUTEHUMIDITY_BETWEEN, FormatNumber(decMinimumNumber, 0), FormatNumber(decMaximumNumber, 0)), enumWaterHeater.AirRelativeHumidity, BaseEquipmentType.WATERHEATER))
                    MyBase.IsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(Me.Name & NameSuffix, ResourcesUtil.GetString(STR_INVALID_AIRABSOLUTEHUMIDITY), enumWaterHeater.AirRelativeHumidity, BaseEquipmentType.WATERHEATER))
                MyBase.IsValid = False
            End If

            ' Same 0 to 400 °C rule as the inlet temperature, with the bounds shown in the
            ' outlet's own unit.
            If UnitUtil.IsValidNumber(Me.mdecFlowTemperatureOut) Then
                objMinimumValue = New Temperature(0, Temperature.Unit.Celsius)
                objMaximumValue = New Temperature(400, Temperature.Unit.Celsius)
                enumUnit = UnitUtil.SymbolToUnit(Me.mdecFlowTemperatureOut.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                If Me.FlowTemperatureOut < objMinimumValue Or Me.FlowTemperatureOut > objMaximumValue Then
                    ErrorStack.Push(New ValidationItem(Me.Name & NameSuffix, ResourcesUtil.GetString(STR_INVALID_FLOWTEMPERATUREOUT_BETWEEN, FormatNumber(objMinimumValue.Value(enumUnit), 0), FormatNumber(objMaximumValue.Value(enumUnit), 0), enumUnit.Symbol), enumWaterHeater.FlowTemperatureOut, BaseEquipmentType.WATERHEATER))
                    MyBase.IsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(Me.Name & NameSuffix, ResourcesUtil.GetString(STR_INVALID_FLOWTEMPERATUREOUT), enumWaterHeater.FlowTemperatureOut, BaseEquipmentType.WATERHEATER))
                MyBase.IsValid = False
            End If

            ' Compared only when both temperatures are numbers, so an invalid temperature produces
            ' just its own message. The test is strict: 50 °C in and 50 °C out passes, while 60 °C
            ' in and 50 °C out fails.
            If UnitUtil.AreValidNumbers({Me.mdecFlowTemperatureIn, Me.mdecFlowTemperatureOut}) Then
                If Me.mdecFlowTemperatureIn > Me.mdecFlowTemperatureOut Then
                    ErrorStack.Push(New ValidationItem(Me.Name & NameSuffix, ResourcesUtil.GetString(STR_INVALID_FLOWTEMPERATUREGREATERTHAN), enumWaterHeater.FlowTemperatureIn, BaseEquipmentType.WATERHEATER))
                    MyBase.IsValid = False
                End If
            End If

            ' Specific heat must be within 0 to 15 kJ/(kg·°C), with the bounds reported in the
            ' value's current unit.
            If UnitUtil.IsValidNumber(Me.mdecFlowCpIn) Then
                objMinimumValue = New SpecificHeat(0, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                objMaximumValue = New SpecificHeat(15, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                enumUnit = UnitUtil.SymbolToUnit(Me.mdecFlowCpIn.CurrentUnitSymbol, SpecificHeat.Unit.BaseUnit)
                If Me.mdecFlowCpIn < objMinimumValue Or Me.mdecFlowCpIn > objMaximumValue Then
                    ErrorStack.Push(New ValidationItem(Me.Name & NameSuffix, ResourcesUtil.GetString(STR_INVALID_FLOWCPIN_BETWEEN, FormatNumber(objMinimumValue.Value(enumUnit), 0), FormatNumber(objMaximumValue.Value(enumUnit), 0), enumUnit.Symbol), enumWaterHeater.FlowCpIn, BaseEquipmentType.WATERHEATER))
                    MyBase.IsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(Me.Name & NameSuffix, ResourcesUtil.GetString(STR_INVALID_FLOWCPIN), enumWaterHeater.FlowCpIn, BaseEquipmentType.WATERHEATER))
                MyBase.IsValid = False
            End If

            ' Mass flow must be between 0 and 1000 kg/s; a flow entered in kg/min has its bounds
            ' reported as 0 and 60000.
            If UnitUtil.IsValidNumber(Me.mdecFlow) Then
                objMinimumValue = New MassFlow(0, GalviNor.Units.MassFlow.Unit.KiloPerSecond)
                objMaximumValue = New MassFlow(1000, GalviNor.Units.MassFlow.Unit.KiloPerSecond)
                enumUnit = UnitUtil.SymbolToUnit(Me.mdecFlow.CurrentUnitSymbol, MassFlow.Unit.BaseUnit)
                If Me.mdecFlow < objMinimumValue Or Me.mdecFlow > objMaximumValue Then
                    ErrorStack.Push(New ValidationItem(Me.Name & NameSuffix, ResourcesUtil.GetString(STR_INVALID_FLOW_BETWEEN, FormatNumber(objMinimumValue.Value(enumUnit), 0), FormatNumber(objMaximumValue.Value(enumUnit), 0), enumUnit.Symbol), enumWaterHeater.Flow, BaseEquipmentType.WATERHEATER))
                    MyBase.IsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(Me.Name & NameSuffix, ResourcesUtil.GetString(STR_INVALID_FLOW), enumWaterHeater.Flow, BaseEquipmentType.WATERHEATER))
                MyBase.IsValid = False
            End If

            If UnitUtil.IsValidNumber(Me.mdecFlowCpOut) Then
                objMinimumValue = New SpecificHeat(0, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                objMaximumValue = New SpecificHeat(15, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                enumUnit = UnitUtil.SymbolToUnit(Me.mdecFlowCpOut.CurrentUnitSymbol, SpecificHeat.Unit.BaseUnit)
                If Me.mdecFlowCpOut < objMinimumValue Or Me.mdecFlowCpOut > objMaximumValue Then
                    ErrorStack.Push(New ValidationItem(Me.Name & NameSuffix, ResourcesUtil.GetString(STR_INVALID_FLOWCPOUT_BETWEEN, FormatNumber(objMinimumValue.Value(enumUnit), 0), FormatNumber(objMaximumValue.Value(enumUnit), 0), enumUnit.Symbol), enumWaterHeater.FlowCpOut, BaseEquipmentType.WATERHEATER))
                    MyBase.IsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(Me.Name & NameSuffix, ResourcesUtil.GetString(STR_INVALID_FLOWCPOUT), enumWaterHeater.FlowCpOut, BaseEquipmentType.WATERHEATER))
                MyBase.IsValid = False
            End If

            ' Inlet specific heat may not exceed outlet specific heat; equal values, such as the
            ' water defaults, pass.
            If UnitUtil.AreValidNumbers({Me.mdecFlowCpIn, Me.mdecFlowCpOut}) Then
                If Me.mdecFlowCpIn > Me.mdecFlowCpOut Then
                    ErrorStack.Push(New ValidationItem(Me.Name & NameSuffix, ResourcesUtil.GetString(STR_INVALID_FLOWOUT_GREATERTHAN_IN), enumWaterHeater.FlowCpIn, BaseEquipmentType.WATERHEATER))
                    MyBase.IsValid = False
                End If
            End If

            ' All flue-gas checks are skipped for electric fuels.
            If Not Fuels.IsFuelElectric(Me.mobjCombustion.Fuel) Then
                If UnitUtil.IsValidNumber(Me.mdecflueGasFinalTemperature) Then
                    objMinimumValue = New Temperature(0, Temperature.Unit.Celsius)
                    objMaximumValue = New Temperature(400, Temperature.Unit.Celsius)
                    enumUnit = UnitUtil.SymbolToUnit(Me.mdecflueGasFinalTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                    If Me.mdecflueGasFinalTemperature < objMinimumValue Or Me.mdecflueGasFinalTemperature > objMaximumValue Then
                        ErrorStack.Push(New ValidationItem(Me.Name & NameSuffix, ResourcesUtil.GetString(STR_INVALID_FLUEGASFINALTEMPERATURE_BETWEEN, FormatNumber(objMinimumValue.Value(enumUnit), 0), FormatNumber(objMaximumValue.Value(enumUnit), 0), enumUnit.Symbol), enumWaterHeater.FluegasFinalTemperature, BaseEquipmentType.WATERHEATER))
                        MyBase.IsValid = False
                    End If
                Else
                    ErrorStack.Push(New ValidationItem(Me.Name & NameSuffix, ResourcesUtil.GetString(STR_INVALID_FLUEGASFINALTEMPERATURE), enumWaterHeater.FluegasFinalTemperature, BaseEquipmentType.WATERHEATER))
                    MyBase.IsValid = False
                End If

                If UnitUtil.AreValidNumbers({Me.mdecflueGasFinalTemperature, Me.mdecFlowTemperatureIn, Me.mdecMakeupWaterTemperature}) And IsValidNumber(Me.mdecReturnPercentage) Then
                    ' The lower bound mixes the makeup water and return temperatures, weighted by
                    ' ReturnPercentage. With makeup at 20 °C, return at 50 °C and 40 %, the bound
                    ' is 20 × 0.6 + 50 × 0.4 = 32 °C, so a flue-gas final temperature below 32 °C
                    ' fails.
                    Dim temperatureMin = New Temperature(Me.mdecMakeupWaterTemperature.Value(Temperature.Unit.Celsius) * (1 - (Me.mdecReturnPercentage / 100)) + Me.mdecFlowTemperatureIn.Value(Temperature.Unit.Celsius) * (Me.mdecReturnPercentage / 100), Temperature.Unit.Celsius)
                    If Me.mdecflueGasFinalTemperature < temperatureMin Then
                        ErrorStack.Push(New ValidationItem(Me.Name & NameSuffix, ResourcesUtil.GetString(STR_INVALID_FLUEGAS_GREATERTHAN_TEMPERATUREIN), enumWaterHeater.FluegasFinalTemperature, BaseEquipmentType.WATERHEATER))
                        MyBase.IsValid = False
                    End If

                End If

            End If
            ' Radiation inputs are checked only when the optional radiation information is in use,
            ' matching CalculateRadiationLosses, which ignores them otherwise.
            If Me.mboolIsUsingOptionalRadiationInformation Then
                If UnitUtil.IsValidNumber(Me.mdecRadiationSurface) Then
                    ' The bounds are in different units: at least 1 ft², about 0.093 m², and at
                    ' most 1000 m².
                    objMinimumValue = New Surface(1, Surface.Unit.SquareFeet)
                    objMaximumValue = New Surface(1000, Surface.Unit.SquareMetre)
                    enumUnit = UnitUtil.SymbolToUnit(Me.mdecRadiationSurface.CurrentUnitSymbol, Surface.Unit.BaseUnit)
                    If Me.mdecRadiationSurface < objMinimumValue Or Me.mdecRadiationSurface > objMaximumValue Then
                        ErrorStack.Push(New ValidationItem(Me.Name & NameSuffix, ResourcesUtil.GetString(STR_INVALID_RADIATIONSURFACE_BETWEEN, FormatNumber(objMinimumValue.Value(enumUnit), 0), FormatNumber(objMaximumValue.Value(enumUnit), 0), enumUnit.Symbol), enumWaterHeater.RadiationSurface, BaseEquipmentType.WATERHEATER))
                        MyBase.IsValid = False
                    End If
                Else
                    ErrorStack.Push(New ValidationItem(Me.Name & NameSuffix, ResourcesUtil.GetString(STR_INVALID_RADIATIONSURFACE), enumWaterHeater.RadiationSurface, BaseEquipmentType.WATERHEATER))
                    MyBase.IsValid = False
                End If

                If UnitUtil.IsValidNumber(Me.mdecRadiationTemperature) Then
                    objMinimumValue = New Temperature(0, Temperature.Unit.Celsius)
                    objMaximumValue = New Temperature(400, Temperature.Unit.Celsius)
                    enumUnit = UnitUtil.SymbolToUnit(Me.mdecRadiationTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                    If Me.mdecRadiationTemperature < objMinimumValue Or Me.mdecRadiationTemperature > objMaximumValue Then
                        ErrorStack.Push(New ValidationItem(Me.Name & NameSuffix, ResourcesUtil.GetString(STR_INVALID_RADIATIONTEMPERATURE_BETWEEN, FormatNumber(objMinimumValue.Value(enumUnit), 0), FormatNumber(objMaximumValue.Value(enumUnit), 0), enumUnit.Symbol), enumWaterHeater.RadiationTemperature, BaseEquipmentType.WATERHEATER))
                        MyBase.IsValid = False
                    End If
                Else
                    ErrorStack.Push(New ValidationItem(Me.Name & NameSuffix, ResourcesUtil.GetString(STR_INVALID_RADIATIONTEMPERATURE), enumWaterHeater.RadiationTemperature, BaseEquipmentType.WATERHEATER))
                    MyBase.IsValid = False
                End If

                ' Emissivity must be between 0.0001 and 1 inclusive, so 0 fails.
                If IsValidNumber(Me.mdecEmissivityFactor) Then
                    decMinimumNumber = 0.0001D
                    decMaximumNumber = 1
                    If Me.mdecEmissivityFactor < decMinimumNumber Or Me.mdecEmissivityFactor > decMaximumNumber Then
                        ErrorStack.Push(New ValidationItem(Me.Name & NameSuffix, ResourcesUtil.GetString(STR_INVALID_RADIATIONEMISSIVITYFACTOR_BETWEEN, FormatNumber(decMinimumNumber, 0), FormatNumber(decMaximumNumber, 0)), enumWaterHeater.EmissiviteFactor, BaseEquipmentType.WATERHEATER))
                        MyBase.IsValid = False
                    End If
                Else
                    ErrorStack.Push(New ValidationItem(Me.Name & NameSuffix, ResourcesUtil.GetString(STR_INVALID_RADIATIONEMISSIVITYFACTOR), enumWaterHeater.EmissiviteFactor, BaseEquipmentType.WATERHEATER))
                    MyBase.IsValid = False
                End If

            End If

            ' Operating hours are checked on every run, whatever the other flags, and must be from
            ' 1 to 8760 inclusive.
            If IsValidNumber(Me.mdecOperatingHours) Then
                decMinimumNumber = 1
                decMaximumNumber = 8760
                If Me.OperatingHours < decMinimumNumber Or Me.OperatingHours > decMaximumNumber Then
                    ErrorStack.Push(New ValidationItem(Me.Name & NameSuffix, ResourcesUtil.GetString(STR_INVALIDOPERATINGHOURS_BETWEEN, FormatNumber(decMinimumNumber, 0), FormatNumber(decMaximumNumber, 0)), enumWaterHeater.OperatingHours, BaseEquipmentType.WATERHEATER))
                    MyBase.IsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(Me.Name & NameSuffix, ResourcesUtil.GetString(STR_INVALIDOPERATINGHOURS), enumWaterHeater.OperatingHours, BaseEquipmentType.WATERHEATER))
                MyBase.IsValid = False
            End If

            ' Pushed on every run after all checks, whether the heater is valid or not. Because it
            ' goes on last, it is the first item popped from the returned stack; it uses the
            ' two-argument form with type NONE.
            ErrorStack.Push(New ValidationItem(Me.Name & NameSuffix, GalviNor.Integration.Framework.BaseFramework.BaseEquipmentType.NONE))

            Return ErrorStack
        End Function

        ''' <summary>
        ''' Starts from the name and equipment type and XORs in each field's hash. In VB, + binds
        ''' tighter than Xor, so each boolean gets its constant added before the XOR; a True Direct,
        ''' whose hash is 1, contributes 24. Every field used here is mutable, so a heater changed
        ''' while used as a dictionary key can no longer be found.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Dim hash = MyBase.Name.GetHashCode Xor EquipmentType.GetHashCode

            hash = hash Xor Me.mboolDirect.GetHashCode + 23
            hash = hash Xor Me.mboolIsUsingCombustion.GetHashCode + 41
            hash = hash Xor Me.mboolIsUsingOptionalRadiationInformation.GetHashCode + 7

            hash = hash Xor Me.mboolLoopWithExchanger.GetHashCode + 11
            hash = hash Xor Me.menumContentType.GetHashCode + 17
            hash = hash Xor Me.mobjCombustionAirHumidity.GetHashCode
            hash = hash Xor Me.mdecAmbiantTemperature.GetHashCode
            hash = hash Xor Me.mdecCombustionAirTemperature.GetHashCode
            hash = hash Xor Me.mdecEmissivityFactor.GetHashCode
            hash = hash Xor Me.mdecFlow.GetHashCode
            hash = hash Xor Me.mdecFlowCpIn.GetHashCode
            hash = hash Xor Me.mdecFlowCpOut.GetHashCode
            hash = hash Xor Me.mdecFlowTemperatureIn.GetHashCode
            hash = hash Xor Me.mdecFlowTemperatureOut.GetHashCode
            hash = hash Xor Me.mdecflueGasFinalTemperature.GetHashCode
            hash = hash Xor Me.mdecMakeupWaterTemperature.GetHashCode
            hash = hash Xor Me.mdecOperatingHours.GetHashCode
            hash = hash Xor Me.mdecRadiationSurface.GetHashCode
            hash = hash Xor Me.mdecRadiationTemperature.GetHashCode
            hash = hash Xor Me.mdecReturnPercentage.GetHashCode
            hash = hash Xor Me.mobjCombustion.GetHashCode
            Return hash
        End Function

        ''' <summary>
        ''' Accepts any IWaterHeater and compares content type, flags and the measured values
        ''' through the other object's properties, then defers to BaseEquipment.Equals. The
        ''' combustion object, operating days and weeks, economizer name, and ambient and
        ''' combustion-air temperatures are not compared.
        ''' </summary>
        Public Overrides Function Equals(ByVal other As Object) As Boolean

            If other Is Nothing Then
                Return False
            End If

            ' Checks against the interface rather than this class, so another IWaterHeater
            ' implementation can compare equal.
            If Not TypeOf other Is IWaterHeater Then
                Return False
            End If

            Dim otherWaterHeater As IWaterHeater
            otherWaterHeater = CType(other, IWaterHeater)

            If Not Me.menumContentType.Equals(otherWaterHeater.ContentType) Then Return False
            If Not Me.mboolDirect.Equals(otherWaterHeater.Direct) Then Return False
            If Not Me.mboolIsUsingCombustion.Equals(otherWaterHeater.IsUsingCombustion) Then Return False
            If Not Me.mboolIsUsingOptionalRadiationInformation.Equals(otherWaterHeater.IsUsingOptionalRadiationInformation) Then Return False
            If Not Me.mboolLoopWithExchanger.Equals(otherWaterHeater.LoopWithExchanger) Then Return False
            If Not Me.mobjCombustionAirHumidity.Equals(otherWaterHeater.CombustionAirHumidity) Then Return False
            If Not Me.mdecEmissivityFactor.Equals(otherWaterHeater.EmissivityFactor) Then Return False
            If Not Me.mdecFlow.Equals(otherWaterHeater.Flow) Then Return False
            If Not Me.mdecFlowCpIn.Equals(otherWaterHeater.FlowCpIn) Then Return False
            If Not Me.mdecFlowCpOut.Equals(otherWaterHeater.FlowCpOut) Then Return False
            If Not Me.mdecFlowTemperatureIn.Equals(otherWaterHeater.FlowTemperatureReturn) Then Return False
            If Not Me.mdecFlowTemperatureOut.Equals(otherWaterHeater.FlowTemperatureOut) Then Return False
            If Not Me.mdecflueGasFinalTemperature.Equals(otherWaterHeater.FlueGasFinalTemperature) Then Return False
            If Not Me.mdecMakeupWaterTemperature.Equals(otherWaterHeater.MakeupWaterTemperature) Then Return False
            If Not Me.mdecOperatingHours.Equals(otherWaterHeater.OperatingHours) Then Return False
            If Not Me.mdecRadiationSurface.Equals(otherWaterHeater.RadiationSurface) Then Return False
            If Not Me.mdecRadiationTemperature.Equals(otherWaterHeater.RadiationTemperature) Then Return False
            If Not Me.mdecReturnPercentage.Equals(otherWaterHeater.ReturnPercentage) Then Return False
            If Not MyBase.Equals(other) Then Return False
            Return True
        End Function

        ''' <summary>
        ''' Returns Decimal.MaxValue in the base unit as a marker when the heater is invalid or
        ''' either temperature is not a number, so callers must test for it. Otherwise, for water,
        ''' the result is the plain mean in kelvin: 90 °C and 50 °C give (363.15 + 323.15) / 2 =
        ''' 343.15 K, which is 70 °C.
        ''' </summary>
        Public Function CalculateAverageTemperature() As Temperature Implements IWaterHeater.CalculateAverageTemperature
            If Not IsValid Then
                Return New Temperature(Decimal.MaxValue, Temperature.Unit.BaseUnit)
            End If

            If Not UnitUtil.AreValidNumbers(Me.mdecFlowTemperatureIn, Me.mdecFlowTemperatureOut) Then
                Return New Temperature(Decimal.MaxValue, Temperature.Unit.BaseUnit)
            End If

            Dim dValueOut As Decimal = 0
            Dim dValueIn As Decimal = 0

            ' For oil with valid specific heats, each kelvin temperature is first multiplied by
            ' its specific heat in kJ/(kg·°C), and the result is returned as a kelvin value. With
            ' both specific heats at 2, the result is twice the plain mean.
            If (UnitUtil.AreValidNumbers(Me.mdecFlowCpIn, Me.mdecFlowCpOut)) And Me.menumContentType = enumWaterHeaterContentType.Oil Then
                dValueOut = Me.mdecFlowCpOut.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * Me.mdecFlowTemperatureOut.Value(Temperature.Unit.Kelvin)
                dValueIn = Me.mdecFlowCpIn.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * Me.mdecFlowTemperatureIn.Value(Temperature.Unit.Kelvin)
            Else
                dValueOut = Me.mdecFlowTemperatureOut.Value(Temperature.Unit.Kelvin)
                dValueIn = Me.mdecFlowTemperatureIn.Value(Temperature.Unit.Kelvin)
            End If
            Return New Temperature((dValueOut + dValueIn) / 2, Temperature.Unit.Kelvin)

        End Function

        ''' <summary>
        ''' Returns the radiated heat as a percentage of the heat term built from the flow. It
        ''' returns 0 when radiation information is off, when any radiation input is not a number,
        ''' or when the heater is invalid.
        ''' </summary>
        Public Function CalculateRadiationLosses() As Decimal Implements IWaterHeater.CalculateRadiationLosses
            Dim decResult As Decimal = 0
            Dim decResultPercent As Decimal = 0
            If Not Me.mboolIsUsingOptionalRadiationInformation Then
                Return decResult
            End If

            If Not UnitUtil.AreValidNumbers(Me.mdecRadiationSurface, Me.mdecRadiationTemperature) Or Not IsValidNumber(Me.mdecEmissivityFactor) Then
                Return decResult
            End If

            If Not IsValid Then
                Return decResult
            End If

            Dim dblSurface = Me.mdecRadiationSurface.Value(Surface.Unit.SquareMetre)
            ' Fourth powers of the ambient and surface temperatures in kelvin, as the
            ' Stefan–Boltzmann law needs them.
            Dim dblAintTemperature = CType(Math.Pow(Me.mdecAmbiantTemperature.Value(Temperature.Unit.Kelvin), 4), Decimal)
            Dim dblRadiationTemperature = CType(Math.Pow(Me.mdecRadiationTemperature.Value(Temperature.Unit.Kelvin), 4), Decimal)

            Dim flowCp As Decimal
            ' For water the denominator uses a fixed factor of 1.4 instead of FlowCpIn and
            ' FlowCpOut; for oil it uses the difference of Cp × T in °C. Both cases divide by
            ' 0.85. If the denominator comes out as zero, for example when outlet and return
            ' temperatures are equal, the Decimal division below throws DivideByZeroException.
            If (Me.ContentType = enumWaterHeaterContentType.Water) Then
                flowCp = Me.Flow.Value(MassFlow.Unit.KiloPerSecond) * 1.4D * (Me.FlowTemperatureOut.Value(Temperature.Unit.Celsius) - Me.FlowTemperatureReturn.Value(Temperature.Unit.Celsius)) / 0.85D
            Else
                flowCp = Me.Flow.Value(MassFlow.Unit.KiloPerSecond) * (Me.FlowTemperatureOut.Value(Temperature.Unit.Celsius) * Me.FlowCpOut.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) - Me.FlowTemperatureReturn.Value(Temperature.Unit.Celsius) * Me.FlowCpIn.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)) / 0.85D
            End If

            ' 0.000000056704 W/(m²·K⁴) is the Stefan–Boltzmann constant, and dividing by 1000
            ' gives kW. With the defaults (10 m², emissivity 0.8, 40 °C surface, 25 °C ambient)
            ' this is about 0.778. With 100 kg/min of water from 50 to 90 °C, the denominator is
            ' 1.667 × 1.4 × 40 / 0.85 ≈ 109.8, giving about 0.71 %.
            decResult = (dblSurface * Me.mdecEmissivityFactor * 0.000000056704D * (dblRadiationTemperature - dblAintTemperature)) / 1000
            decResultPercent = (decResult / flowCp) * 100

            Return decResultPercent
        End Function

        ''' <summary>
        ''' Goes through the copy constructor, so the clone gets its own combustion object, holding
        ''' a clone of the fuel.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Return New WaterHeater(Me)
        End Function

        Public Sub CalculateFuelPropertyRatios(Optional ByVal EconomizerFlueGasTemperature As Temperature = Nothing) Implements IWaterHeater.CalculateFuelPropertyRatios
            ' Does nothing when the heater is invalid, has no fuel, burns an electric fuel, or its
            ' flue gas already holds mass ratios. So the ratios are not recomputed while earlier
            ' ratios are present.
            If Not Me.IsValid Then
                Return
            End If
            Dim objFuel As IFuel = Me.Combustion.Fuel
            If objFuel Is Nothing OrElse (Fuels.IsFuelElectric(objFuel) Or (Not (Me.Combustion.Fluegas.IsEmptyFluegasMassRatio))) Then
                Return
            End If

            ' The radiation loss percentage and a zero atomization ratio are set before the
            ' combustion object's ratio calculation runs.
            Me.Combustion.RatioRayonnement = Me.CalculateRadiationLosses
            Me.Combustion.AtomizationRatioPerKgOfFuel = 0

            Me.Combustion.CalculateFuelPropertiesRatios()

        End Sub
#End Region

#Region "Shared Methods"

        ''' <summary>
        ''' Water maps to resource 1956, and every other value, Oil included, maps to 1957.
        ''' </summary>
        Public Shared Function ContentToString(ByVal Value As enumWaterHeaterContentType) As String
            Select Case Value
                Case GalviNor.Integration.Framework.Boiler_Room.WaterHeater_System.enumWaterHeaterContentType.Water
                    Return ResourcesUtil.GetString(1956)
                Case Else
                    Return ResourcesUtil.GetString(1957)
            End Select
        End Function

        ''' <summary>
        ''' Matches the text against the localized names from ContentToString, so it reverses that
        ''' method's output for Water and Oil; any other text yields Water.
        ''' </summary>
        Public Shared Function ParseContent(ByVal Value As String) As enumWaterHeaterContentType
            Select Case Value
                Case ContentToString(enumWaterHeaterContentType.Water)
                    Return enumWaterHeaterContentType.Water
                Case ContentToString(enumWaterHeaterContentType.Oil)
                    Return enumWaterHeaterContentType.Oil
                Case Else
                    Return enumWaterHeaterContentType.Water
            End Select
        End Function

        ''' <summary>
        ''' Indirect and any value not listed share resource 1959, so the text cannot tell them
        ''' apart.
        ''' </summary>
        Public Overloads Shared Function HeatingTypeToString(ByVal Value As enumWaterheaterHeatingType) As String
            Select Case Value
                Case enumWaterheaterHeatingType.DirectContactLoop
                    Return ResourcesUtil.GetString(1944)
                Case enumWaterheaterHeatingType.DirectContactNoLoop
                    Return ResourcesUtil.GetString(1945)
                Case enumWaterheaterHeatingType.Indirect
                    Return ResourcesUtil.GetString(1959)
                Case Else
                    Return ResourcesUtil.GetString(1959)
            End Select
        End Function

        ''' <summary>
        ''' Reverses HeatingTypeToString by comparing against its localized output; any text that
        ''' matches none of them falls back to Indirect.
        ''' </summary>
        Public Overloads Shared Function ParseHeatingType(ByVal Value As String) As enumWaterheaterHeatingType
            Select Case Value
                Case HeatingTypeToString(enumWaterheaterHeatingType.DirectContactLoop)
                    Return enumWaterheaterHeatingType.DirectContactLoop
                Case HeatingTypeToString(enumWaterheaterHeatingType.DirectContactNoLoop)
                    Return enumWaterheaterHeatingType.DirectContactNoLoop
                Case HeatingTypeToString(enumWaterheaterHeatingType.Indirect)
                    Return enumWaterheaterHeatingType.Indirect
                Case Else
                    Return enumWaterheaterHeatingType.Indirect
            End Select
        End Function
#End Region

#Region "Private Methods"

#End Region
#End Region

    End Class

#End Region

End Namespace
