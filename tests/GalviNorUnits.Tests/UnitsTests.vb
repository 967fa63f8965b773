' Checks the measure types of the units library: conversion between units and back, lookup of a
' unit by its symbol, number formatting with Decimal.MaxValue as no value, the SI and imperial
' presets, an XML round trip, adding steam flows, and heat load from a flow. Each measure is built
' from a value and a unit and is read in any unit of its kind through Value; most checks round, so
' they allow small conversion error.
Imports System.Globalization
Imports GalviNor.Units

Public Class UnitsTests

    <Fact>
    Public Sub ConvertsEachKindThereAndBack()
        Dim t As New Temperature(100D, Temperature.Unit.Celsius)
        ' 100 °C is 100 × 9/5 + 32 = 212 °F, and building a Fahrenheit measure from that value
        ' must give 100 °C again.
        Assert.Equal(212D, Math.Round(t.Value(Temperature.Unit.Fahrenheit), 6))
        Assert.Equal(100D, Math.Round(New Temperature(t.Value(Temperature.Unit.Fahrenheit), Temperature.Unit.Fahrenheit).Value(Temperature.Unit.Celsius), 6))

        Dim p As New Pressure(100D, Pressure.Unit.KiloPascal)
        ' Compared unrounded: 100 kPa must read exactly 14.5038 psi, and 14.5038 psi exactly 100
        ' kPa.
        Assert.Equal(14.5038D, p.Value(Pressure.Unit.psi))
        Assert.Equal(100D, New Pressure(14.5038D, Pressure.Unit.psi).Value(Pressure.Unit.KiloPascal))

        Dim m As New MassFlow(1D, MassFlow.Unit.KiloPerSecond)
        ' 1 kg/s × 3600 s/h ÷ 1000 kg/t = 3.6 t/h.
        Assert.Equal(3.6D, Math.Round(m.Value(MassFlow.Unit.MetricTonPerHour), 6))
        Assert.Equal(1D, Math.Round(New MassFlow(3.6D, MassFlow.Unit.MetricTonPerHour).Value(MassFlow.Unit.KiloPerSecond), 6))

        Dim c As New EnergyCost(10D, EnergyCost.EnergyUnit.DollarPerGigaJoule)
        Assert.Equal(10.551D, Math.Round(c.Value(EnergyCost.EnergyUnit.DollarPerMMBtu), 3))
        Assert.Equal(10D, Math.Round(New EnergyCost(c.Value(EnergyCost.EnergyUnit.DollarPerMMBtu), EnergyCost.EnergyUnit.DollarPerMMBtu).Value(EnergyCost.EnergyUnit.DollarPerGigaJoule), 6))

        ' 100 cfm is 0.0472 m³/s: 10 kW per 100 cfm is 211.7 kW per m³/s.
        Dim a As New SpecificConsumptionCompressedAir(10D, SpecificConsumptionCompressedAir.Unit.KWPer100ACFM)
        Assert.Equal(211.7D, Math.Round(a.Value(SpecificConsumptionCompressedAir.Unit.KWPerSm3PerSec), 1))
        Assert.Equal(10D, Math.Round(New SpecificConsumptionCompressedAir(211.724D, SpecificConsumptionCompressedAir.Unit.KWPerSm3PerSec).Value(SpecificConsumptionCompressedAir.Unit.KWPer100ACFM), 3))
    End Sub

    <Fact>
    Public Sub FindsUnitBySymbolAndListsUnitsOfAKind()
        ' SymbolToUnit searches only among units of the given unit's kind, so psig is found among
        ' pressures and returns that same unit instance, while °F is not a pressure and gives
        ' Nothing.
        Assert.Same(Pressure.Unit.psiG, UnitUtil.SymbolToUnit("psig", Pressure.Unit.Baseunit))
        Assert.Null(UnitUtil.SymbolToUnit("°F", Pressure.Unit.Baseunit))

        Dim temperatures = UnitUtil.GetUnitsList(Temperature.Unit.BaseUnit, 0).ToList()
        Assert.Contains(Temperature.Unit.Celsius, temperatures)
        Assert.Contains(Temperature.Unit.Fahrenheit, temperatures)
    End Sub

    <Fact>
    Public Sub FormatsAndValidatesNumbers()
        Dim t As New Temperature(12.345D, Temperature.Unit.Celsius)
        ' FormatNumber rounds to the given number of decimals in the given culture: 12.345 with
        ' one decimal becomes 12.3.
        Assert.Equal("12.3", UnitUtil.FormatNumber(t, 1, CultureInfo.InvariantCulture))
        Assert.True(UnitUtil.IsValidNumber(t))

        ' Decimal.MaxValue is the measures' "no value".
        Dim invalid As New Temperature(Decimal.MaxValue, Temperature.Unit.Fahrenheit)
        ' Whatever its unit, a measure holding Decimal.MaxValue formats as three dashes and is not
        ' a valid number; Nothing is not valid either.
        Assert.Equal("---", UnitUtil.FormatNumber(invalid, 1, CultureInfo.InvariantCulture))
        Assert.False(UnitUtil.IsValidNumber(invalid))
        Assert.False(UnitUtil.IsValidNumber(Nothing))
    End Sub

    <Fact>
    Public Sub AppliesSIAndImperialPresets()
        ' The options dialog copies each preset measure into the program's default units.
        Assert.Equal("°C", New Temperature(Setting.SIUnits.TemperatureUnit).CurrentUnitSymbol)
        Assert.Equal("kPa", New Pressure(Setting.SIUnits.PressureUnit).CurrentUnitSymbol)
        Assert.Equal("°F", New Temperature(Setting.ImperialUnits.TemperatureUnit).CurrentUnitSymbol)
        ' The imperial pressure preset is gauge psi, psig, not absolute psi.
        Assert.Equal("psig", New Pressure(Setting.ImperialUnits.PressureUnit).CurrentUnitSymbol)
        Assert.Equal("klb/h", New MassFlow(Setting.ImperialUnits.MassFlowUnit).CurrentUnitSymbol)
    End Sub

    <Fact>
    Public Sub MassFlowInKilopoundsPerHourReadsBackFromXml()
        ' The project file holds a measure as its value in the current unit and the unit's
        ' denotation; klb/h is the imperial preset's mass flow unit.
        Dim objSerializer As New Xml.Serialization.XmlSerializer(GetType(MassFlow))
        Dim objWriter As New IO.StringWriter()
        objSerializer.Serialize(objWriter, New MassFlow(2D, MassFlow.Unit.KiloPoundsPerHour))
        ' The MassFlow is rebuilt only from the written XML, so the checks below see what the XML
        ' carried.
        Dim objRead As MassFlow = CType(objSerializer.Deserialize(New IO.StringReader(objWriter.ToString())), MassFlow)

        Assert.Equal("klb/h", objRead.CurrentUnitSymbol)
        Assert.Equal(2D, Math.Round(objRead.Value(MassFlow.Unit.KiloPoundsPerHour), 4))
    End Sub

    <Fact>
    Public Sub SteamFlowsAddWithTheirFlowWeightedEnthalpy()
        Dim objA As New SteamProduction(10D, 2800D, SteamProduction.Unit.MetricTonPerHour)
        Dim objB As New SteamProduction(30D, 2600D, SteamProduction.Unit.MetricTonPerHour)

        ' The flows add to 40 t/h, and the enthalpy is weighted by flow: (10 × 2800 + 30 × 2600) /
        ' 40 = 106000 / 40 = 2650.
        Dim objTotal As SteamProduction = objA.Add(objB)

        Assert.Equal(40D, Math.Round(objTotal.Value(SteamProduction.Unit.MetricTonPerHour), 6))
        Assert.Equal(2650D, Math.Round(objTotal.Enthalpie, 6))
    End Sub

    ' A 10 K or 18 °F rise given as a Temperature is a 10 °C rise: 2 kg/s × 4.18 × 10 = 83.6 kW.
    <Fact>
    Public Sub HeatLoadFromVolumeFlowTakesTheRiseInItsOwnUnit()
        ' The volume flow is 2 kg/s at 1000 kg/m³; the 83.6 kW below needs the heat load to get
        ' the 2 kg/s back through that density.
        Dim objFlow As New VolumeFlowLiquid(New MassFlow(2D, MassFlow.Unit.KiloPerSecond), New Density(1000D, Density.Unit.KiloPerCubicMeter))
        Dim objCp As New SpecificHeat(4.18D, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)

        Assert.Equal(83.6D, Math.Round(New HeatLoad(objFlow, objCp, New Temperature(10D, Temperature.Unit.Celsius)).Value(HeatLoad.Unit.KiloWatt), 4))
        Assert.Equal(83.6D, Math.Round(New HeatLoad(objFlow, objCp, New Temperature(10D, Temperature.Unit.Kelvin)).Value(HeatLoad.Unit.KiloWatt), 4))
        ' An absolute 18 °F would be about −7.8 °C, so the check holds only if the rise is read as
        ' a difference: 18 × 5/9 = 10.
        Assert.Equal(83.6D, Math.Round(New HeatLoad(objFlow, objCp, New Temperature(18D, Temperature.Unit.Fahrenheit)).Value(HeatLoad.Unit.KiloWatt), 4))
    End Sub

End Class
