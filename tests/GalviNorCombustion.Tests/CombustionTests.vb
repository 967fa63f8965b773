' Checks the combustion library. It covers a natural-gas boiler's efficiency and losses, excess
' air solved from a dry or a wet O2 reading, and air-heater recovery. It also covers the flue-gas
' dew point, a two-stream heat exchanger, and the fuel library's lookup, custom and mixed fuels,
' XML round trip and flow mixes. Most boiler tests recompute the expected figure from the object's
' own flue-gas ratios and the fuel's molar ratios rather than from fixed numbers. As a result they
' check the formulas, not one result. Tests that add fuels to the static Fuels list remove them
' again before they end.
Imports System.IO
Imports System.Xml.Serialization
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Units

''' <summary>
''' One test per job of the combustion part. The fuel library is shared state, so all tests stay
''' in this one class and run one after the other.
''' </summary>
Public Class CombustionTests

    ''' <summary>Dry flue-gas Cp as Combustion writes it: CO2 and N2 polynomials, fixed O2 and SO2.</summary>
    Private Shared Function CpDry(fg As GalviNor.Combustion.FlueGasMassFlowRatio, t As Double) As Double
        ' At t = 180 the two polynomials give cpCO2 = 97835824 / 1e8 ≈ 0.978 and cpN2 ≈ 1.050. At
        ' t = 0 they give 0.822 and 1.039.
        Dim cpCO2 As Double = (-61.54 * t * t + 98209 * t + 82152100.0) / 100000000.0
        Dim cpN2 As Double = (36.267 * t * t - 922.76 * t + 103943000.0) / 100000000.0
        ' The nitrogen term counts fuel nitrogen, excess-air nitrogen and combustion-air nitrogen.
        ' Dividing the mass-weighted sum by the dry flue-gas ratio gives the mixture's Cp per unit
        ' of dry gas.
        Return (fg.CO2MassFlow * cpCO2 + fg.O2ExcessAirMassFlow * 0.918 +
                (fg.N2MassFlow + fg.N2ExcessAirMassFlow + fg.N2AirMassFlow) * cpN2 + fg.SO2MassFlow * 0.622) / fg.RatioDryflueGasFlow
    End Function

    ''' <summary>
    ''' Selects O2InFlueGasDry, so the boiler solves its excess air from the dry O2 percentage set
    ''' just below.
    ''' </summary>
    Private Shared Function NaturalGasBoiler(o2Dry As Decimal) As Combustion.Combustion
        Dim boiler As New Combustion.Combustion("Boiler")
        boiler.ExcessAirCalculation = Combustion.ExcessAirCalculation.O2InFlueGasDry
        boiler.FlueGasO2Percentage = o2Dry
        Return boiler
    End Function

    <Fact>
    Public Sub BoilerOnNaturalGas_EfficiencyAndLossesMatchHandCalculation()
        Dim boiler = NaturalGasBoiler(3D)
        ' With no CO in the flue gas, the carbon-monoxide loss is exactly zero, which the later
        ' assert checks.
        boiler.COLevel = 0
        boiler.SetFluegasFinalTemperature(New Temperature(180, Temperature.Unit.Celsius))

        Dim eff = boiler.Efficiency
        Dim fg = boiler.Fluegas
        Dim hhv As Double = boiler.Fuel.HHV.Value(LatentHeat.Unit.KiloJouleKilo)

        ' Dry-gas loss: dry flue gas per kg of fuel x mean Cp (0..180 °C) x 180 K, in % of HHV.
        Dim dryLoss As Double = fg.RatioDryflueGasFlow * (CpDry(fg, 180) + CpDry(fg, 0)) / 2 * 180 * 100 / hhv
        ' Compared to three decimals. The check takes the mean Cp as the average of its values at
        ' 0 and 180 °C, so the span is the full 180 K.
        Assert.Equal(dryLoss, CDbl(eff.RatioLossesDryGas), 3)
        Assert.Equal(0D, eff.RatioLossesCarbonMonoxide)
        ' Efficiency = 100 - losses + credits.
        Assert.Equal(100 - eff.RatioLossesDryGas - eff.RatioLossesLatentHeat + eff.AirCredit, eff.FuelToSteamEfficiency)
        ' A plausibility band for a gas boiler at 3 % dry O2 and a 180 °C stack.
        Assert.InRange(eff.FuelToSteamEfficiency, 80D, 87D)
    End Sub

    <Fact>
    Public Sub ExcessAir_FromDryO2Reading()
        Dim boiler = NaturalGasBoiler(3D)
        ' ExcessAir is read only after this recalculation of the fuel ratios.
        boiler.CalculateFuelPropertiesRatios()
        Dim excessAir As Decimal = boiler.ExcessAir

        ' Nitrogen share of the dry flue gas at that excess air, then EA = 100 O2 / (0.2682 N2 - O2).
        Dim m = boiler.Fuel.Properties.CalculateMolarRatios()
        Dim o = m.OxygenRequirements
        Dim dry As Decimal = m.MolCarbon + o.NitrogenFromAir + m.MolNitrogen + o.TotalStochio * excessAir / 79.05D * 20.95D / 100
        Dim n2 As Decimal = (o.NitrogenFromAir + m.MolNitrogen) / dry * 100
        ' Compared to two decimals. For example, if the nitrogen share were 80 %, EA = 300 /
        ' (21.456 − 3) ≈ 16.3 %, which lies inside the 12–18 band below.
        Assert.Equal(100 * 3D / (0.2682D * n2 - 3D), excessAir, 2)
        Assert.InRange(excessAir, 12D, 18D)
    End Sub

    <Fact>
    Public Sub ExcessAir_FromWetO2Reading()
        Dim boiler As New Combustion.Combustion("Boiler")
        ' Same 3 % reading as the dry test, but taken as wet.
        boiler.ExcessAirCalculation = Combustion.ExcessAirCalculation.O2InFlueGasWet
        boiler.FlueGasO2Percentage = 3D
        boiler.CalculateFuelPropertiesRatios()
        Dim excessAir As Decimal = boiler.ExcessAir

        ' The solved excess air must give back the wet reading with the flue-gas water at that
        ' excess air: O2 dry = 0.2682 N2 EA / (100 + EA), O2 wet = O2 dry / (1 + humidity).
        Dim m = boiler.Fuel.Properties.CalculateMolarRatios()
        Dim o = m.OxygenRequirements
        Dim dry As Decimal = m.MolCarbon + o.NitrogenFromAir + m.MolNitrogen + o.TotalStochio * excessAir / 79.05D * 20.95D / 100
        Dim n2 As Decimal = (o.NitrogenFromAir + m.MolNitrogen) / dry * 100
        ' FlueGasAbsoluteHumidity is read at the solved excess air, so the expected value and the
        ' solver use the same water content.
        Dim o2Wet As Decimal = 0.2682D * n2 * excessAir / (100 + excessAir) / (1 + boiler.Fluegas.FlueGasAbsoluteHumidity)
        ' Recovering 3 % to two decimals shows the wet solve inverts this relation.
        Assert.Equal(3D, o2Wet, 2)
    End Sub

    <Fact>
    Public Sub AirHeaterRecovery_FromAirInletTemperature()
        ' Economizer air preheating to 100 °C, no steam preheating: the air enters at its initial
        ' temperature (25 °C).
        Dim boiler As New Combustion.Combustion("Boiler")
        ' Enables economizer air preheating and makes the air outlet temperature, rather than
        ' another quantity, the chosen target.
        boiler.IsUsingEconomizerAirPreheating = True
        boiler.EconomizerAirPreheatingFinalTemperatureSelected = Combustion.EconomizerAirPreheatingFinalTemperatureSelection.AirTemperature
        boiler.EconomizerAirPreheatingAirTemperature = New Temperature(100, Temperature.Unit.Celsius)

        Dim air As New AirSteam.AirProperties
        Dim h As Decimal = boiler.AirAbsoluteHumidity
        ' Expected recovery is dry air per fuel times the humid-air enthalpy rise from the initial
        ' temperature to 100 °C. The humidity is the same at both ends because preheating adds no
        ' water.
        Dim expected As Decimal = boiler.Fluegas.RatioDryAirMassFlow * (air.EnthalpyAbsoluteHumidity(100, h) - air.EnthalpyAbsoluteHumidity(boiler.InitialTemperature.Value(Temperature.Unit.Celsius), h))
        ' Read in kW and compared to six decimals. The method name's spelling is used as it
        ' stands.
        Assert.Equal(expected, boiler.CalculateEnergyAirHeaterHeatRecoveyRatio().Value(HeatLoad.Unit.KiloWatt), 6)
    End Sub

    <Fact>
    Public Sub FlueGasDewPoint()
        ' 0.1 kg water / kg dry gas: vapour pressure 0.1 / (0.622 + 0.1) x 101.325 = 14.03 kPa.
        Dim gas As New Combustion.FlueGasProperties(New Temperature(180, Temperature.Unit.Celsius), 0.1D, New MassFlow(1, MassFlow.Unit.KiloPerSecond))
        ' The band brackets the water saturation temperature at the 14.03 kPa partial pressure
        ' worked above.
        Assert.InRange(gas.CalculateDewPoint().Value(Temperature.Unit.Celsius), 52.3D, 53.0D)
    End Sub

    <Fact>
    Public Sub AirHeaterExchange_LimitedByColdStreamLoad()
        ' Hot 150 -> 60 °C at 900 kW and cold 50 -> 130 °C at 800 kW (10 kW/K each), approach 5 + 5.
        Dim c = Temperature.Unit.Celsius
        ' Both streams carry 10 kW/K (900 kW over 90 K, 800 kW over 80 K). The exchange is capped
        ' at the smaller load, 800 kW, so the hot stream drops 80 K to 70 °C while the cold one
        ' reaches its 130 °C target. Both end differences are 20 K (150 − 130 and 70 − 50), so the
        ' LMTD is 20, well above the 10 K total approach.
        Dim r = Combustion.CalculateAirHeater.CalculHeatExchanger(
            New Temperature(150, c), New Temperature(60, c), New HeatLoad(900, HeatLoad.Unit.KiloWatt), New DeltaTemperature(5, DeltaTemperature.Unit.Celsius),
            New Temperature(50, c), New Temperature(130, c), New HeatLoad(800, HeatLoad.Unit.KiloWatt), New DeltaTemperature(5, DeltaTemperature.Unit.Celsius))
        Assert.Equal(800D, r.EnergyExchanged.Value(HeatLoad.Unit.KiloWatt))
        Assert.Equal(70D, r.CalculatedTargetTemperatureHotStream)
        Assert.Equal(130D, r.CalculatedTargetTemperatureColdStream)
        Assert.Equal(20D, r.LMTD)
        Assert.Equal(Combustion.TickOff.YesDemand, r.PotentialTickOff)
    End Sub

    <Fact>
    Public Sub SearchFuel_FindsBuiltInFuel()
        ' One call both finds a built-in fuel by this string key and returns the same instance
        ' when searched by its ID or its name. An unknown name gives Nothing.
        Dim maple = Fuels.SearchFuel("STR_12003")
        Assert.IsType(Of SolidFuel)(maple)
        Assert.Same(maple, Fuels.SearchFuel(maple.ID))
        Assert.Same(Fuels.NaturalGas, Fuels.SearchFuel(Fuels.NaturalGas.Name))
        Assert.Null(Fuels.SearchFuel("no such fuel"))
    End Sub

    <Fact>
    Public Sub CustomAndMixedFuels_RoundTripThroughXml()
        ' The copy of Oil2 gets a fresh Guid, so it cannot collide with another fuel in the shared
        ' list.
        Dim custom As New SolidFuel(Fuels.Oil2, "Custom oil") With {.ID = Guid.NewGuid()}
        custom.HasCustomHHV = True
        custom.HHV = New LatentHeat(40000, LatentHeat.Unit.KiloJouleKilo)
        Fuels.AddUpdateCustom(custom)
        Dim mix As New MixedFuelPercentage("Gas and oil") With {.ID = Guid.NewGuid()}
        mix.AddUpdateFuel(Fuels.NaturalGas, 60)
        mix.AddUpdateFuel(custom, 40)
        Fuels.AddUpdateCustom(mix)
        ' A mass-percentage mix: 0.6 × the gas HHV + 0.4 × 40000 = 16000 kJ/kg from the oil, plus
        ' the gas share.
        Dim mixHHV As Decimal = 0.6D * Fuels.NaturalGas.HHV.Value(LatentHeat.Unit.KiloJouleKilo) + 0.4D * 40000
        Assert.Equal(mixHHV, mix.HHV.Value(LatentHeat.Unit.KiloJouleKilo), 3)

        Dim serializer As New XmlSerializer(GetType(List(Of AFuel)))
        Dim xml As New StringWriter()
        ' The serialization list at this point holds the two fuels just added.
        serializer.Serialize(xml, New List(Of AFuel)(Fuels.GenerateSerializationFuelList()))
        ' Both fuels are removed before reading back, so whatever the search finds afterwards
        ' comes from the XML.
        Fuels.RemoveCustomFuel(custom.ID)
        Fuels.RemoveCustomFuel(mix.ID)
        Assert.Null(Fuels.SearchFuel("Gas and oil"))

        Fuels.DeserializeFuelList(CType(serializer.Deserialize(New StringReader(xml.ToString())), List(Of AFuel)))
        Dim oilBack = Fuels.SearchFuel(custom.ID)
        Dim mixBack = TryCast(Fuels.SearchFuel("Gas and oil"), MixedFuelPercentage)
        Assert.Equal("Custom oil", oilBack.Name)
        Assert.Equal(40000D, oilBack.HHV.Value(LatentHeat.Unit.KiloJouleKilo))
        Assert.Equal(2, mixBack.MixList.Count)
        Assert.Equal(mixHHV, mixBack.HHV.Value(LatentHeat.Unit.KiloJouleKilo), 3)
        ' Removing the fuels again leaves the shared fuel list as it was before the test.
        Fuels.RemoveCustomFuel(custom.ID)
        Fuels.RemoveCustomFuel(mix.ID)
    End Sub

    <Fact>
    Public Sub FlowMix_RemovedFuelLeavesTheComposition()
        Dim mix As New MixedFuelFlow("Gas and oil flows")
        ' One kg/s of each fuel, with each volume flow built on that fuel's own density.
        mix.AddUpdateFuel(Fuels.NaturalGas, New VolumeFlowLiquid(1, Fuels.NaturalGas.Density, AbstractVolumeFlow.Unit.KiloPerSecond))
        mix.AddUpdateFuel(Fuels.Oil2, New VolumeFlowLiquid(1, Fuels.Oil2.Density, AbstractVolumeFlow.Unit.KiloPerSecond))
        ' A zero flow removes the oil, so the mix is natural gas alone.
        mix.AddUpdateFuel(Fuels.Oil2, New VolumeFlowLiquid(0, Fuels.Oil2.Density, AbstractVolumeFlow.Unit.KiloPerSecond))
        ' The oil's entry is gone rather than left at zero, and the mixed composition equals
        ' natural gas's.
        Assert.Equal(1, mix.MixList.Count)
        Assert.Equal(Fuels.NaturalGas.Properties.Carbon, mix.Properties.Carbon)
        Assert.Equal(Fuels.NaturalGas.Properties.Hydrogen, mix.Properties.Hydrogen)
    End Sub

End Class
