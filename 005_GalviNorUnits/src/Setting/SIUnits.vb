' Holds the metric counterpart of ImperialUnits: one zero-valued measure per quantity, tagged with
' the SI or metric unit chosen for it, such as °C, kPa, kW, kg/min and L/min. Only the unit of
' each instance matters. Density and steam production name their type's BaseUnit instead of a
' concrete unit, so they follow whatever unit that type declares as its base. The fields are
' public and writable, so reassigning one changes the choice for all readers.
Namespace Setting
    Public Module SIUnits
        Public TemperatureUnit As Temperature = New Temperature(0, Temperature.Unit.Celsius)
        Public DeltaTemperatureUnit As DeltaTemperature = New DeltaTemperature(0, DeltaTemperature.Unit.Celsius)
        Public PressureUnit As Pressure = New Pressure(0, Pressure.Unit.KiloPascal)
        Public PressureDropUnit As PressureDrop = New PressureDrop(0, PressureDrop.Unit.KiloPascal)
        Public DensityUnit As Density = New Density(0, Density.Unit.BaseUnit)
        Public ElectricPowerUnit As ElectricPower = New ElectricPower(0, ElectricPower.Unit.KiloWatt)
        Public EnergyCostUnit As EnergyCost = New EnergyCost(0, EnergyCost.EnergyUnit.DollarPerGigaJoule)
        Public CoolingLoadUnit As CoolingLoad = New CoolingLoad(0, CoolingLoad.Unit.KiloWatt)
        Public MassUnit As Mass = New Mass(0, Mass.Unit.Kilogram)
        ''' <summary>
        ''' Mass flow is per minute here, while ImperialUnits uses thousands of pounds per hour.
        ''' </summary>
        Public MassFlowUnit As MassFlow = New MassFlow(0, MassFlow.Unit.KiloPerMinute)
        Public MolecularWeightUnit As MolecularWeight = New MolecularWeight(0, MolecularWeight.Unit.GramPerMol)
        Public HeatLoadUnit As HeatLoad = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
        ''' <summary>
        ''' The coefficient is per hour, not per second: kJ/(h·m²·°C).
        ''' </summary>
        Public HeatTransferCoefficientUnit As HeatTransferCoefficient = New HeatTransferCoefficient(0, HeatTransferCoefficient.Unit.KiloJouleHourSquareMetreCelsius)
        Public SpecificHeatUnit As SpecificHeat = New SpecificHeat(0, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
        Public SteamProductionUnit As SteamProduction = New SteamProduction(0, 2257, SteamProduction.Unit.BaseUnit)
        ''' <summary>
        ''' Compressed air uses kW per standard m³/s. That type's base unit is kW per 100 ACFM, so
        ''' reading a value in this unit divides it by about 0.0472.
        ''' </summary>
        Public SpecificConsumptionCompressedAirUnit As SpecificConsumptionCompressedAir = New SpecificConsumptionCompressedAir(0, SpecificConsumptionCompressedAir.Unit.KWPerSm3PerSec)
        Public SurfaceUnit As New Surface(0, GalviNor.Units.Surface.Unit.SquareMetre)
        Public SurfaceCostUnit As New SurfaceCost(0, SurfaceCost.Unit.DollarPerSquareMetre)
        ''' <summary>
        ''' SI refrigeration is still per ton of refrigeration (kW/TR), not the kW/kW unit the type
        ''' also offers.
        ''' </summary>
        Public SpecificConsumptionRefrigerationUnit As SpecificConsumptionRefrigeration = New SpecificConsumptionRefrigeration(0, SpecificConsumptionRefrigeration.Unit.KWPerTR)
        Public VolumeFlowLiquidUnit As VolumeFlowLiquid = New VolumeFlowLiquid(0, New Density(0), AbstractVolumeFlow.Unit.LitrePerMinute)
        ''' <summary>
        ''' Takes the same zero density and Decimal.MaxValue arguments as the imperial gas flow
        ''' setting; only the unit, m³/h, differs.
        ''' </summary>
        Public VolumeFlowGasUnit As VolumeFlowGas = New VolumeFlowGas(0, New Density(0), New MolecularWeight(Decimal.MaxValue), Decimal.MaxValue, AbstractVolumeFlow.Unit.CubicMetrePerHour)
        Public MassCostUnit As MassCost = New MassCost(0, MassCost.Unit.DollarPerMetricTon)
        Public MassCostTimeUnit As MassCostTime = New MassCostTime(0, MassCostTime.Unit.TonPerYear)
        Public FuelConsumptionUnit As FuelConsumption = New FuelConsumption(0, FuelConsumption.Unit.Gigajoule)
        Public LatentHeatUnit As LatentHeat = New LatentHeat(0, LatentHeat.Unit.KiloJouleKilo)
        ''' <summary>
        ''' The field named Length hides the Length type inside this module, so the unit is reached
        ''' through GalviNor.Units.Length.
        ''' </summary>
        Public Length As New Length(0, GalviNor.Units.Length.Unit.Millimetre)
        Public DryWetUnit As New DryWet(0, DryWet.Unit.Dry)
        Public HeatLoadPerMassUnit As New HeatLoadPerMass(0, HeatLoadPerMass.Unit.GJPerton)
        Public HeatCapacityFlowRateUnit As New HeatCapacityFlowRate(0, HeatCapacityFlowRate.Unit.KiloJoulePerCelsiusHour)
    End Module
End Namespace
