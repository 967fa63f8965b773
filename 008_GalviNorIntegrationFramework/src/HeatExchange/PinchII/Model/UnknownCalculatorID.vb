Namespace HeatExchange.PinchII.Model

    ''' <summary>
    ''' The value the user has just given a stream (MCp or duty), as the flag of the value its
    ''' calculator then derives: a given MCp makes the duty the unknown, a given duty the MCp (as
    ''' the stream editor sets them).
    ''' </summary>
    Public Enum UnknownCalculatorID As Short
        MCp = StreamUnknown.UnknownFlags.Duty
        Duty = StreamUnknown.UnknownFlags.MCp
    End Enum

End Namespace
