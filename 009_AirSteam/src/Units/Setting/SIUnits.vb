' Holds a zero humidity in GramPerKilogramDry at 25 °C, so only its unit differs from the default
' setting.
Imports GalviNor.Units
Imports AirSteam.Units

Namespace Units.Setting

    Public Module SIUnits

        Public HumidityUnit As Humidity = New Humidity(0, Humidity.Unit.GramPerKilogramDry, New Temperature(25, Temperature.Unit.Celsius))

    End Module

End Namespace
