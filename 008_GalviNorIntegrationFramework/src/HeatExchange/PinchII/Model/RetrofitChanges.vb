' Flag values combine with Or, so AddExchanger Or SplitStream gives 10; bit value 1 is unused.
Namespace HeatExchange.PinchII.Model
    <FlagsAttribute()> _
    Public Enum RetrofitChanges
        None = 0    '00000000
        AddExchanger = 2   '00000010
        RelocateExchanger = 4 '00000100
        SplitStream = 8   '00001000
        LoadRedistribution = 16  '00010000
    End Enum
End Namespace
