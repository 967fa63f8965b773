' Holds, for each physical quantity in the unit library, a zero-valued measure tagged with the
' imperial or US-customary unit to use for it, such as °F, psig, lb/ft³, hp, klb/h and US gal/min.
' Readers take only the unit from these instances, since the value is always 0. The fields are
' public and not ReadOnly, so assigning one changes the unit choice for every reader. SIUnits
' covers the same quantities, but two names differ: here Surface and Length lack the Unit suffix,
' and SIUnits names its surface field SurfaceUnit.
Namespace Setting
    Public Module ImperialUnits
        Public TemperatureUnit As Temperature = New Temperature(0, Temperature.Unit.Fahrenheit)
        Public DeltaTemperatureUnit As DeltaTemperature = New DeltaTemperature(0, DeltaTemperature.Unit.Fahrenheit)
        ''' <summary>
        ''' Pressure is in gauge psi (psiG), while PressureDropUnit uses plain psi; SIUnits uses kPa
        ''' for both.
        ''' </summary>
        Public PressureUnit As Pressure = New Pressure(0, Pressure.Unit.psiG)
        Public PressureDropUnit As PressureDrop = New PressureDrop(0, PressureDrop.Unit.psi)
        Public DensityUnit As Density = New Density(0, Density.Unit.PoundsPerCubicFoot)
        Public ElectricPowerUnit As ElectricPower = New ElectricPower(0, ElectricPower.Unit.HorsePower)
        Public EnergyCostUnit As EnergyCost = New EnergyCost(0, EnergyCost.EnergyUnit.DollarPerMMBtu)
        Public CoolingLoadUnit As CoolingLoad = New CoolingLoad(0, CoolingLoad.Unit.TonRefrigeration)
        Public MassUnit As Mass = New Mass(0, Mass.Unit.Pounds)
        Public MassFlowUnit As MassFlow = New MassFlow(0, MassFlow.Unit.KiloPoundsPerHour)
        Public MolecularWeightUnit As MolecularWeight = New MolecularWeight(0, MolecularWeight.Unit.PoundPerPoundMol)
        Public HeatLoadUnit As HeatLoad = New HeatLoad(0, HeatLoad.Unit.MMBTUPerHour)
        Public HeatTransferCoefficientUnit As HeatTransferCoefficient = New HeatTransferCoefficient(0, HeatTransferCoefficient.Unit.BtuPerHourSquareFeetFahrenheit)
        Public SpecificHeatUnit As SpecificHeat = New SpecificHeat(0, SpecificHeat.Unit.BTUPerPoundsFahrenheit)
        ''' <summary>
        ''' The same 2257 is passed in SIUnits, so the two SteamProduction settings differ only in
        ''' their unit.
        ''' </summary>
        Public SteamProductionUnit As SteamProduction = New SteamProduction(0, 2257, SteamProduction.Unit.MMBtuPerHours)
        Public SpecificConsumptionCompressedAirUnit As SpecificConsumptionCompressedAir = New SpecificConsumptionCompressedAir(0, SpecificConsumptionCompressedAir.Unit.HpPer100ACFM)
        Public SpecificConsumptionRefrigerationUnit As SpecificConsumptionRefrigeration = New SpecificConsumptionRefrigeration(0, SpecificConsumptionRefrigeration.Unit.BhpPerTR)
        Public VolumeFlowLiquidUnit As VolumeFlowLiquid = New VolumeFlowLiquid(0, New Density(0), AbstractVolumeFlow.Unit.USGallonPerMinute)
        ''' <summary>
        ''' The gas flow measure takes a density, a molecular weight and one more decimal; here the
        ''' density is zero and the other two are Decimal.MaxValue, the value SpecificHeat.Null uses
        ''' to mean no value.
        ''' </summary>
        Public VolumeFlowGasUnit As VolumeFlowGas = New VolumeFlowGas(0, New Density(0), New MolecularWeight(Decimal.MaxValue), Decimal.MaxValue, AbstractVolumeFlow.Unit.cfm)
        Public MassCostUnit As MassCost = New MassCost(0, MassCost.Unit.DollarPerKiloPound)
        Public MassCostTimeUnit As MassCostTime = New MassCostTime(0, MassCostTime.Unit.KiloPoundPerYear)
        ''' <summary>
        ''' The field is named Surface, which hides the Surface type inside this module, so the unit
        ''' has to be reached through the full GalviNor.Units.Surface path.
        ''' </summary>
        Public Surface As New Surface(0, GalviNor.Units.Surface.Unit.SquareFeet)
        Public SurfaceCostUnit As New SurfaceCost(0, SurfaceCost.Unit.DollarPerSquareFeet)
        Public FuelConsumptionUnit As FuelConsumption = New FuelConsumption(0, FuelConsumption.Unit.MMBTU)
        Public LatentHeatUnit As LatentHeat = New LatentHeat(0, LatentHeat.Unit.BTUPounds)
        ''' <summary>
        ''' Lengths are in inches here and in millimetres in SIUnits; both modules name the field
        ''' Length, so callers use the same name in either system.
        ''' </summary>
        Public Length As New Length(0, GalviNor.Units.Length.Unit.Inch)
        Public DryWetUnit As New DryWet(0, DryWet.Unit.Dry)
        Public HeatLoadPerMassUnit As New HeatLoadPerMass(0, HeatLoadPerMass.Unit.MMBtuPerton)
        Public HeatCapacityFlowRateUnit As New HeatCapacityFlowRate(0, HeatCapacityFlowRate.Unit.BtuPerFarenheitHour)
    End Module
End Namespace
