' No is 0, the default; YesSource and YesDemand are 1 and 2.
Namespace HeatExchange.PinchI
    <CLSCompliant(True)>
    Public Enum enumTickOff
        No
        YesSource
        YesDemand
    End Enum
End Namespace
