Namespace HeatExchange.PinchII.GoXam
    ''' <summary>
    ''' indicates which unit type must be used to create a unit in the network
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum AdditionType
        ''' <summary>
        ''' None = 0 is the default. Split has no counterpart in UnitType.
        ''' </summary>
        None
        ProcessExchanger
        Heater
        Cooler
        EnergyGain
        EnergyLoss
        Split
    End Enum
End Namespace
