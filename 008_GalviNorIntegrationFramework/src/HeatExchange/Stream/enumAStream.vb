' Stream fields from None = 0 to SteamPressure = 7, numbered like enumHeatRecoveryStream's first
' block.
Namespace HeatExchange.Stream
    Public Enum enumAStream
        None
        FinalTemperature
        InitialTemperature
        FlowRate
        Substance
        StreamType
        Cp
        SteamPressure
    End Enum
End Namespace
