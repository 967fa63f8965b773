' Holds a zero humidity in PoundsPerPoundsDry at 25 °C; a zero value skips any unit conversion.
Imports GalviNor.Units
Imports AirSteam.Units
Namespace Units.Setting

    Public Module ImperialUnits

        Public HumidityUnit As Humidity = New Humidity(0, Humidity.Unit.PoundsPerPoundsDry, New Temperature(25, Temperature.Unit.Celsius))

    End Module

End Namespace
