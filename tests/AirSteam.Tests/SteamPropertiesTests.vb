Imports AirSteam

''' <summary>
''' Water and steam against published steam-table values (pressure in bar absolute, temperature in °C,
''' enthalpy in kJ/kg, volume in m³/kg). Tolerances cover the 1967 formulation's spread from the tables.
''' </summary>
Public Class SteamPropertiesTests

    Private ReadOnly Steam As New SteamProperties()

    <Fact>
    Public Sub SaturationTemperatureAndPressure()
        ' 1.01325 bar boils at 100 °C; 180 °C saturates at 10.03 bar
        Assert.InRange(Steam.SaturationTemperature(1.01325D), 99.95D, 100.05D)
        Assert.InRange(Steam.SaturationPressure(180D), 10.01D, 10.04D)
    End Sub

    <Fact>
    Public Sub SaturationEnthalpiesAt100C()
        ' hf = 419.1 kJ/kg, hg = 2675.6 kJ/kg
        Assert.InRange(Steam.EnthalpyLiquidSaturated(100D), 418.6D, 419.6D)
        Assert.InRange(Steam.EnthalpyGasSaturated(100D), 2674.1D, 2677.1D)
    End Sub

    <Fact>
    Public Sub SuperheatedSteamAt10Bar250C()
        ' h = 2943.2 kJ/kg, v = 0.2327 m³/kg
        Assert.InRange(Steam.Enthalpy(250D, 10D), 2941.2D, 2945.2D)
        Assert.InRange(Steam.Volume(250D, 10D), 0.2322D, 0.2332D)
    End Sub

    <Fact>
    Public Sub TemperatureFromEnthalpyOfSuperheatedSteam()
        Assert.InRange(Steam.TemperatureFromEnthalpy(2943.2D, 10D), 249.5D, 250.5D)
    End Sub

    <Fact>
    Public Sub FlashOfCondensateFrom10BarToAtmosphere()
        ' 1000 kg of condensate saturated at 10 bar (hf = 762.7) flashed to 1.01325 bar
        ' (hf = 419.1, hfg = 2256.5): 1000 × 343.6 / 2256.5 = 152.3 kg of steam
        Dim Results As structFlashResults = Steam.Flash(1000D, 10D, 1.01325D)
        Assert.InRange(Results.FlashSteam, 151.3D, 153.3D)
    End Sub

    <Fact>
    Public Sub InvalidInputsGiveTheMarker()
        Assert.Equal(Decimal.MaxValue, Steam.Flash(Decimal.MaxValue, 10D, 1.01325D).FlashSteam)
        ' No saturation above the critical pressure (221.2 bar)
        Assert.Equal(Decimal.MaxValue, Steam.SaturationTemperature(250D))
    End Sub

    <Fact>
    Public Sub SteamOutsideTheFormulationGivesTheMarker()
        ' 900 °C is above the formulation's 800 °C: the marker, not a liquid-region figure
        Assert.Equal(Decimal.MaxValue, Steam.Enthalpy(900D, 1D))
        ' Air injected into a furnace at -10 °C: its water keeps the extended liquid figure
        Assert.InRange(Steam.Enthalpy(-10D, 1.01325D), -43D, -41D)
    End Sub

End Class
