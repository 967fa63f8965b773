Namespace HeatExchange.HeatExchanger.NTU
    Public Enum enumNTUCalculator
        ''' <summary>
        ''' None = 0 is the default value of an unset field of this type.
        ''' </summary>
        None = 0
        'code to avoid overlapping between NTU and Effectiveness enum
        BaseNTU = -100
    End Enum
End Namespace
