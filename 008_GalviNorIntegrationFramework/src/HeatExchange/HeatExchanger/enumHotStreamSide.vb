' Side carrying the hot stream: None = 0, Shell = 1, Tube = 2.
Namespace HeatExchange.HeatExchanger
    Public Enum enumHotStreamSide
        None
        Shell
        Tube
    End Enum
End Namespace
