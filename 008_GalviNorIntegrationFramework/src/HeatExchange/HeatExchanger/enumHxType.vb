' Exchanger geometry kinds: None = 0, then four types numbered 1 to 4.
Namespace HeatExchange.HeatExchanger
    <CLSCompliant(True)>
    Public Enum enumHxType
        None
        ConcentricTube
        ShellAndTube
        CrossFlow
        Plate
    End Enum
End Namespace
