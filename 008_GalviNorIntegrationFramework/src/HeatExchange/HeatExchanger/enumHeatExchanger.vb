' Exchanger field identifiers, from None = 0 to MatchPenalty = 5.
Namespace HeatExchange.HeatExchanger
    Public Enum enumHeatExchanger
        None
        HotStreamName
        ColdStreamName
        Duty
        CrossPinch
        MatchPenalty
    End Enum
End Namespace
