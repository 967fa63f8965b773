''' <summary>
''' Holds the language and the default unit for each quantity. Each default is a unit object
''' with a magnitude of 0 and a chosen unit. The copy constructor and Clone build new unit
''' objects for every field, so a copy can be edited without touching the source fields.
''' </summary>
Public Class OptionSettings
    Implements ICloneable


#Region "Members"

    ''' <summary>
    ''' English is the language until a caller sets another.
    ''' </summary>
    Private menumLanguage As Units.LanguageSelection = Units.LanguageSelection.EN
    ''' <summary>
    ''' Defaults to False, so a new instance, and any copy made from a new instance, reports False
    ''' until the property is set.
    ''' </summary>
    Private mboolAttributeHRAExtension As Boolean = False
    ''' <summary>
    ''' Field initializers run before any constructor body, so both constructors start from these
    ''' values; the copy constructor then replaces each unit field with a new object built from the
    ''' source's field.
    ''' </summary>
    Private mobjDefaultUnitTemperature As Units.Temperature = New Units.Temperature(0, Units.Temperature.Unit.Celsius)
    ''' <summary>
    ''' Delta temperature has its own type and unit enum, apart from Temperature, so changing the
    ''' default temperature unit leaves this one as it is.
    ''' </summary>
    Private mobjDefaultUnitDeltaTemperature As Units.DeltaTemperature = New Units.DeltaTemperature(0, Units.DeltaTemperature.Unit.Celsius)
    ''' <summary>
    ''' Pressure and pressure drop both start in kilopascal, but they are separate fields holding
    ''' separate objects, so a caller can set them to different units.
    ''' </summary>
    Private mobjDefaultUnitPressure As Units.Pressure = New Units.Pressure(0, Units.Pressure.Unit.KiloPascal)
    Private mobjDefaultUnitPressureDrop As Units.PressureDrop = New Units.PressureDrop(0, Units.PressureDrop.Unit.KiloPascal)
    ''' <summary>
    ''' Density and steam production are the two defaults whose unit is named BaseUnit rather than a
    ''' specific unit member.
    ''' </summary>
    Private mobjDefaultUnitDensity As Units.Density = New Units.Density(0, Units.Density.Unit.BaseUnit)
    Private mobjDefaultUnitElectricPower As Units.ElectricPower = New Units.ElectricPower(0, Units.ElectricPower.Unit.KiloWatt)
    ''' <summary>
    ''' Cooling load starts in its TonRefrigeration member while heat load starts in kilowatt, so
    ''' these two related quantities do not share a default unit.
    ''' </summary>
    Private mobjDefaultUnitCoolingLoad As Units.CoolingLoad = New Units.CoolingLoad(0, Units.CoolingLoad.Unit.TonRefrigeration)
    Private mobjDefaultUnitMassFlow As Units.MassFlow = New Units.MassFlow(0, Units.MassFlow.Unit.KiloPerMinute)
    Private mobjDefaultUnitMolecularWeight As Units.MolecularWeight = New Units.MolecularWeight(0, Units.MolecularWeight.Unit.GramPerMol)
    Private mobjDefaultUnitHeatLoad As Units.HeatLoad = New Units.HeatLoad(0, Units.HeatLoad.Unit.KiloWatt)
    Private mobjDefaultUnitSpecificHeat As Units.SpecificHeat = New Units.SpecificHeat(0, Units.SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
    Private mobjDefaultUnitSpecificConsumptionCompressedAir As Units.SpecificConsumptionCompressedAir = New Units.SpecificConsumptionCompressedAir(0, Units.SpecificConsumptionCompressedAir.Unit.HpPer100ACFM)
    ''' <summary>
    ''' This constructor takes an extra number, 2257, between the magnitude and the unit. The copy
    ''' constructor does not pass that number again; it rebuilds from whatever SteamProduction
    ''' object is stored in the source.
    ''' </summary>
    Private mobjDefaultUnitSteamProduction As Units.SteamProduction = New Units.SteamProduction(0, 2257, Units.SteamProduction.Unit.BaseUnit)
    Private mobjDefaultUnitSpecificConsumptionRefrigeration As Units.SpecificConsumptionRefrigeration = New Units.SpecificConsumptionRefrigeration(0, Units.SpecificConsumptionRefrigeration.Unit.KWPerTR)
    ''' <summary>
    ''' The liquid flow gets its own Density built with one argument of 0. That object is separate
    ''' from mobjDefaultUnitDensity, so setting DefaultUnitDensity does not change the density
    ''' carried inside this flow.
    ''' </summary>
    Private mobjDefaultUnitVolumeFlowLiquid As Units.VolumeFlowLiquid = New Units.VolumeFlowLiquid(0, New Units.Density(0), Units.AbstractVolumeFlow.Unit.LitrePerMinute)
    ''' <summary>
    ''' The gas flow gets its own zero Density, a MolecularWeight of Decimal.MaxValue and a further
    ''' Decimal.MaxValue argument. None of these are the density or molecular weight default fields.
    ''' Its unit comes from the same Units.AbstractVolumeFlow.Unit enum as the liquid flow.
    ''' </summary>
    Private mobjDefaultUnitVolumeFlowGas As Units.VolumeFlowGas = New Units.VolumeFlowGas(0, New Units.Density(0), New Units.MolecularWeight(Decimal.MaxValue), Decimal.MaxValue, Units.AbstractVolumeFlow.Unit.CubicMetrePerHour)
    Private mobjDefaultUnitMassCost As Units.MassCost = New Units.MassCost(0, Units.MassCost.Unit.DollarPerKilo)
    ''' <summary>
    ''' Mass cost per time starts in its TonPerYear member, while mass cost starts in dollar per
    ''' kilo.
    ''' </summary>
    Private mobjDefaultUnitMassCostTime As Units.MassCostTime = New Units.MassCostTime(0, Units.MassCostTime.Unit.TonPerYear)

#End Region

#Region "Constructors"

#End Region

#Region "Properties"

    ''' <summary>
    ''' All setters below store the reference they are given, with no null check and no copy.
    ''' Caller and settings share that object until the copy constructor or Clone is used.
    ''' </summary>
    Public Property Language() As Units.LanguageSelection
        Get
            Return menumLanguage
        End Get
        Set(ByVal value As Units.LanguageSelection)
            ' Any enum value is stored without a check, including a numeric value cast to
            ' LanguageSelection that names no member.
            menumLanguage = value
        End Set
    End Property

    ''' <summary>
    ''' ToolsOptionsController always sets this to False, both when seeding and when applying.
    ''' </summary>
    Public Property AttributeHraExentension() As Boolean
        Get
            Return mboolAttributeHRAExtension
        End Get
        Set(ByVal value As Boolean)
            mboolAttributeHRAExtension = value
        End Set
    End Property

    Public Property DefaultUnitTemperature() As Units.Temperature
        Get
            ' Returns the stored object itself. A caller that changes the returned unit object
            ' changes this settings instance, so take a copy through the copy constructor or Clone
            ' when a scratch value is needed.
            Return mobjDefaultUnitTemperature
        End Get
        Set(ByVal value As Units.Temperature)
            mobjDefaultUnitTemperature = value
        End Set
    End Property

    Public Property DefaultUnitDeltaTemperature() As Units.DeltaTemperature
        Get
            Return mobjDefaultUnitDeltaTemperature
        End Get
        Set(ByVal value As Units.DeltaTemperature)
            mobjDefaultUnitDeltaTemperature = value
        End Set
    End Property

    Public Property DefaultUnitPressure() As Units.Pressure
        Get
            Return mobjDefaultUnitPressure
        End Get
        Set(ByVal value As Units.Pressure)
            mobjDefaultUnitPressure = value
        End Set
    End Property

    Public Property DefaultUnitPressureDrop() As Units.PressureDrop
        Get
            Return mobjDefaultUnitPressureDrop
        End Get
        Set(ByVal value As Units.PressureDrop)
            mobjDefaultUnitPressureDrop = value
        End Set
    End Property

    Public Property DefaultUnitDensity() As Units.Density
        Get
            Return mobjDefaultUnitDensity
        End Get
        Set(ByVal value As Units.Density)
            mobjDefaultUnitDensity = value
        End Set
    End Property

    Public Property DefaultUnitElectricPower() As Units.ElectricPower
        Get
            Return mobjDefaultUnitElectricPower
        End Get
        Set(ByVal value As Units.ElectricPower)
            mobjDefaultUnitElectricPower = value
        End Set
    End Property

    Public Property DefaultUnitCoolingLoad() As Units.CoolingLoad
        Get
            Return mobjDefaultUnitCoolingLoad
        End Get
        Set(ByVal value As Units.CoolingLoad)
            mobjDefaultUnitCoolingLoad = value
        End Set
    End Property

    Public Property DefaultUnitMassFlow() As Units.MassFlow
        Get
            Return mobjDefaultUnitMassFlow
        End Get
        Set(ByVal value As Units.MassFlow)
            mobjDefaultUnitMassFlow = value
        End Set
    End Property

    Public Property DefaultUnitMolecularWeight() As Units.MolecularWeight
        Get
            Return mobjDefaultUnitMolecularWeight
        End Get
        Set(ByVal value As Units.MolecularWeight)
            mobjDefaultUnitMolecularWeight = value
        End Set
    End Property

    Public Property DefaultUnitHeatLoad() As Units.HeatLoad
        Get
            Return mobjDefaultUnitHeatLoad
        End Get
        Set(ByVal value As Units.HeatLoad)
            mobjDefaultUnitHeatLoad = value
        End Set
    End Property

    Public Property DefaultUnitSpecificHeat() As Units.SpecificHeat
        Get
            Return mobjDefaultUnitSpecificHeat
        End Get
        Set(ByVal value As Units.SpecificHeat)
            mobjDefaultUnitSpecificHeat = value
        End Set
    End Property

    Public Property DefaultUnitSpecificConsumptionCompressedAir() As Units.SpecificConsumptionCompressedAir
        Get
            Return mobjDefaultUnitSpecificConsumptionCompressedAir
        End Get
        Set(ByVal value As Units.SpecificConsumptionCompressedAir)
            mobjDefaultUnitSpecificConsumptionCompressedAir = value
        End Set
    End Property

    Public Property DefaultUnitSteamProduction() As Units.SteamProduction
        Get
            Return mobjDefaultUnitSteamProduction
        End Get
        Set(ByVal value As Units.SteamProduction)
            mobjDefaultUnitSteamProduction = value
        End Set
    End Property

    Public Property DefaultUnitSpecificConsumptionRefrigeration() As Units.SpecificConsumptionRefrigeration
        Get
            Return mobjDefaultUnitSpecificConsumptionRefrigeration
        End Get
        Set(ByVal value As Units.SpecificConsumptionRefrigeration)
            mobjDefaultUnitSpecificConsumptionRefrigeration = value
        End Set
    End Property

    Public Property DefaultUnitVolumeFlowLiquid() As Units.VolumeFlowLiquid
        Get
            Return mobjDefaultUnitVolumeFlowLiquid
        End Get
        Set(ByVal value As Units.VolumeFlowLiquid)
            mobjDefaultUnitVolumeFlowLiquid = value
        End Set
    End Property

    ''' <summary>
    ''' Like the liquid flow, the gas flow carries its own density and molecular weight objects.
    ''' Replacing DefaultUnitDensity or DefaultUnitMolecularWeight through their setters does not
    ''' touch them.
    ''' </summary>
    Public Property DefaultUnitVolumeFlowGas() As Units.VolumeFlowGas
        Get
            Return mobjDefaultUnitVolumeFlowGas
        End Get
        Set(ByVal value As Units.VolumeFlowGas)
            mobjDefaultUnitVolumeFlowGas = value
        End Set
    End Property

    Public Property DefaultUnitMassCost() As Units.MassCost
        Get
            Return mobjDefaultUnitMassCost
        End Get
        Set(ByVal value As Units.MassCost)
            mobjDefaultUnitMassCost = value
        End Set
    End Property

    Public Property DefaultUnitMassCostTime() As Units.MassCostTime
        Get
            Return mobjDefaultUnitMassCostTime
        End Get
        Set(ByVal value As Units.MassCostTime)
            mobjDefaultUnitMassCostTime = value
        End Set
    End Property
#End Region

#Region "Methods"

    ''' <summary>
    ''' The field initializers above supply every default.
    ''' </summary>
    Public Sub New()
        ' empty constructor
    End Sub

    ''' <summary>
    ''' If value is Nothing, this fails on the first line. Private fields of value can be read
    ''' directly because it is the same class. The property reads used for Temperature and
    ''' MassCostTime return those same fields. Language and the flag are value types and are
    ''' copied as they are. Every unit field is rebuilt through its own type's constructor, so a
    ''' new field added to this class must also be added here, or copies will keep its default.
    ''' </summary>
    Public Sub New(ByVal value As OptionSettings)
        menumLanguage = value.Language
        mboolAttributeHRAExtension = value.AttributeHraExentension
        ' The temperature is passed to its own type's copy constructor, so the new settings hold a
        ' different Temperature object from the one in value.
        mobjDefaultUnitTemperature = New Units.Temperature(value.DefaultUnitTemperature)
        mobjDefaultUnitDeltaTemperature = New Units.DeltaTemperature(value.mobjDefaultUnitDeltaTemperature)
        ' For example, after copy = New OptionSettings(source), copy.DefaultUnitPressure and
        ' source.DefaultUnitPressure are different references. Assigning a new Pressure to either
        ' one through its setter leaves the other unchanged.
        mobjDefaultUnitPressure = New Units.Pressure(value.mobjDefaultUnitPressure)
        mobjDefaultUnitPressureDrop = New Units.PressureDrop(value.mobjDefaultUnitPressureDrop)
        mobjDefaultUnitDensity = New Units.Density(value.mobjDefaultUnitDensity)
        mobjDefaultUnitElectricPower = New Units.ElectricPower(value.mobjDefaultUnitElectricPower)
        mobjDefaultUnitCoolingLoad = New Units.CoolingLoad(value.mobjDefaultUnitCoolingLoad)
        mobjDefaultUnitMassFlow = New Units.MassFlow(value.mobjDefaultUnitMassFlow)
        mobjDefaultUnitMolecularWeight = New Units.MolecularWeight(value.mobjDefaultUnitMolecularWeight)
        mobjDefaultUnitHeatLoad = New Units.HeatLoad(value.mobjDefaultUnitHeatLoad)
        mobjDefaultUnitSpecificHeat = New Units.SpecificHeat(value.mobjDefaultUnitSpecificHeat)
        ' Steam production is rebuilt here before compressed air, out of declaration order. Each
        ' line writes only its own field, so the order of these assignments does not affect the
        ' result.
        mobjDefaultUnitSteamProduction = New Units.SteamProduction(value.mobjDefaultUnitSteamProduction)
        mobjDefaultUnitSpecificConsumptionCompressedAir = New Units.SpecificConsumptionCompressedAir(value.mobjDefaultUnitSpecificConsumptionCompressedAir)
        mobjDefaultUnitSpecificConsumptionRefrigeration = New Units.SpecificConsumptionRefrigeration(value.mobjDefaultUnitSpecificConsumptionRefrigeration)
        ' The liquid and gas flows are rebuilt from the source's flow objects as a whole. Their
        ' inner density and molecular weight come from those flow objects, not from the density
        ' and molecular weight fields rebuilt above.
        mobjDefaultUnitVolumeFlowLiquid = New Units.VolumeFlowLiquid(value.mobjDefaultUnitVolumeFlowLiquid)
        mobjDefaultUnitVolumeFlowGas = New Units.VolumeFlowGas(value.mobjDefaultUnitVolumeFlowGas)
        mobjDefaultUnitMassCost = New Units.MassCost(value.mobjDefaultUnitMassCost)
        ' Mass cost per time is read through the property like temperature. It is the last field
        ' set, so once this line runs every unit field of the new instance holds an object built
        ' here.
        mobjDefaultUnitMassCostTime = New Units.MassCostTime(value.DefaultUnitMassCostTime)
    End Sub

    ''' <summary>
    ''' This returns Object, so callers must cast the result to OptionSettings.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        ' Clone only delegates to the copy constructor, so Clone and New OptionSettings(x) give
        ' the same result and depend on the same field list. With a settings object s,
        ' DirectCast(s.Clone(), OptionSettings).Language equals s.Language, while each unit field
        ' refers to a newly built object.
        Return New OptionSettings(Me)
    End Function

#End Region

End Class
