' Holds a zero humidity in the base unit, GramPerGramDry, at 25 °C.
Imports GalviNor.Units
Imports AirSteam.Units
Namespace Units.Setting
    Public Module DefaultUnits

        Public HumidityUnit As Humidity = New Humidity(0, Humidity.Unit.BaseUnit, New Temperature(25, Temperature.Unit.Celsius))

    End Module

End Namespace
