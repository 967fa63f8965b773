Imports AirSteam
Imports AirSteam.Units
Imports GalviNor.Units

''' <summary>
''' Ideal-gas Cp of a flue-gas mix and humid-air properties against published values.
''' </summary>
Public Class GasAndAirPropertiesTests

    <Fact>
    Public Sub CpOfDryFlueGasMix()
        ' 75 % N2, 15 % CO2, 10 % O2 by mass at 500 K: 0.75 × 1.056 + 0.15 × 1.014 + 0.10 × 0.972
        ' = 1.041 kJ/(kg·K); the result is in J/(kg·K)
        Dim Cp As Decimal = ThermodynamicProperties.Cp_Fluegas_Dry(0.75D, 0.15D, 0D, 0.1D, 0D, 500D)
        Assert.InRange(Cp, 1025D, 1057D)
    End Sub

    <Fact>
    Public Sub HumidAirEnthalpyAndDewPoint()
        ' Air at 25 °C and 50 % relative humidity: W = 0.00988 kg/kg, h = 50.3 kJ/kg dry air,
        ' dew point 13.9 °C
        Dim Air As New AirProperties()
        Dim W As Decimal = Air.ConvertToAbsoluteHumidity(25D, 0.5D)
        Assert.InRange(W, 0.0097D, 0.01D)
        Assert.InRange(Air.EnthalpyRelativeHumidity(25D, 0.5D), 49.8D, 50.8D)
        Assert.InRange(Air.DewPoint(W), 13.7D, 14.1D)
    End Sub

    <Fact>
    Public Sub HumidityMeasureBetweenRelativeAndAbsolute()
        ' 50 % rel. at 25 °C is 9.88 g/kg dry air, and reads back as 50 % rel.
        Dim Measure As New Humidity(50D, Humidity.Unit.RelativeHumidity, New Temperature(25D, Temperature.Unit.Celsius))
        Assert.InRange(Measure.Value(Humidity.Unit.GramPerKilogramDry), 9.7D, 10D)
        Assert.InRange(Measure.Value(Humidity.Unit.RelativeHumidity), 49.99D, 50.01D)
    End Sub

End Class
