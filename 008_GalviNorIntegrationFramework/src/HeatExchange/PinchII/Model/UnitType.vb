' Undefined is -1 and 3 is unused; an unassigned value, 0, reads as ProcessExchanger.
Namespace HeatExchange.PinchII.Model
    Public Enum UnitType
        Undefined = -1
        ProcessExchanger = 0
        Cooler = 1
        Heater = 2
        Environment = 4
        EnergyLoss = 5
        EnergyGain = 6
    End Enum
End Namespace
