' Mixed stream choice: None is 0, the default; then HotStream and ColdStream.
Namespace HeatExchange.HeatExchanger
    <CLSCompliant(True)>
    Public Enum enumMixedStream
        None
        HotStream
        ColdStream
    End Enum
End Namespace
