' Holds one shared measure per quantity, each set to zero in the unit the library starts with, so
' other code can read the chosen unit from it or replace the field to change the default. The
' fields are public and mutable, and they are created when the module is first touched, in
' declaration order. Pressure and PressureDrop start in kilopascals, the base unit of both.
Namespace Setting
Public Module DefaultUnits
    ''' <summary>
    ''' Temperature uses Celsius for both the level and the difference measure.
    ''' </summary>
    Public TemperatureUnit As Temperature = New Temperature(0D, Temperature.Unit.Celsius)
    Public DeltaTemperatureUnit As DeltaTemperature = New DeltaTemperature(0D, DeltaTemperature.Unit.Celsius)
    Public PressureUnit As Pressure = New Pressure(0D, Pressure.Unit.KiloPascal)
    Public PressureDropUnit As PressureDrop = New PressureDrop(0D, PressureDrop.Unit.KiloPascal)
    Public DensityUnit As Density = New Density(0D, Density.Unit.BaseUnit)
    Public SurfaceUnit As Surface = New Surface(0D, Surface.Unit.SquareMetre)
    Public SurfaceCostUnit As SurfaceCost = New SurfaceCost(0D, SurfaceCost.Unit.DollarPerSquareMetre)
    Public ElectricPowerUnit As ElectricPower = New ElectricPower(0D, ElectricPower.Unit.KiloWatt)
    Public EnergyCostUnit As EnergyCost = New EnergyCost(0D, EnergyCost.EnergyUnit.DollarPerGigaJoule)
    Public CoolingLoadUnit As CoolingLoad = New CoolingLoad(0D, CoolingLoad.Unit.TonRefrigeration)
    Public MassUnit As Mass = New Mass(0D, Mass.Unit.Kilogram)
    Public MassFlowUnit As MassFlow = New MassFlow(0D, MassFlow.Unit.KiloPerMinute)
    ''' <summary>
    ''' Grams per mol is also MolecularWeight's BaseUnit.
    ''' </summary>
    Public MolecularWeightUnit As MolecularWeight = New MolecularWeight(0D, MolecularWeight.Unit.GramPerMol)
    Public HeatLoadUnit As HeatLoad = New HeatLoad(0D, HeatLoad.Unit.KiloWatt)
    Public HeatTransferCoefficientUnit As HeatTransferCoefficient = New HeatTransferCoefficient(0D, HeatTransferCoefficient.Unit.KiloJouleHourSquareMetreCelsius)
    Public SpecificHeatUnit As SpecificHeat = New SpecificHeat(0D, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
    Public SteamProductionUnit As SteamProduction = New SteamProduction(0D, 2257D, SteamProduction.Unit.BaseUnit)
    Public SpecificConsumptionCompressedAirUnit As SpecificConsumptionCompressedAir = New SpecificConsumptionCompressedAir(0D, SpecificConsumptionCompressedAir.Unit.HpPer100ACFM)
    Public SpecificConsumptionRefrigerationUnit As SpecificConsumptionRefrigeration = New SpecificConsumptionRefrigeration(0D, SpecificConsumptionRefrigeration.Unit.KWPerTR)
    ''' <summary>
    ''' The liquid flow carries a fresh zero Density alongside its unit.
    ''' </summary>
    Public VolumeFlowLiquidUnit As VolumeFlowLiquid = New VolumeFlowLiquid(0D, New Density(0D), AbstractVolumeFlow.Unit.LitrePerMinute)
    ''' <summary>
    ''' Decimal.MaxValue is the same value that MolecularWeight's double Convert reports as NaN;
    ''' here it fills both the molecular weight and the next argument.
    ''' </summary>
    Public VolumeFlowGasUnit As VolumeFlowGas = New VolumeFlowGas(0D, New Density(0D), New MolecularWeight(Decimal.MaxValue), Decimal.MaxValue, AbstractVolumeFlow.Unit.CubicMetrePerHour)
    Public MassCostUnit As MassCost = New MassCost(0D, MassCost.Unit.DollarPerMetricTon)
    Public MassCostTimeUnit As MassCostTime = New MassCostTime(0D, MassCostTime.Unit.TonPerYear)
    Public FuelConsumptionUnit As FuelConsumption = New FuelConsumption(0D, FuelConsumption.Unit.Gigajoule)
    Public LatentHeatUnit As LatentHeat = New LatentHeat(0D, LatentHeat.Unit.KiloJouleKilo)
    ''' <summary>
    ''' The field shares its name with the Length type, so the type is fully qualified in the New
    ''' expression.
    ''' </summary>
    Public Length As Length = New Length(0D, GalviNor.Units.Length.Unit.Millimetre)
    Public DryWetUnit As DryWet = New DryWet(0D, DryWet.Unit.Dry)
    Public HeatLoadPerMassUnit As HeatLoadPerMass = New HeatLoadPerMass(0D, HeatLoadPerMass.Unit.GJPerton)
    Public HeatCapacityFlowRateUnit As HeatCapacityFlowRate = New HeatCapacityFlowRate(0D, HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
End Module
End Namespace
