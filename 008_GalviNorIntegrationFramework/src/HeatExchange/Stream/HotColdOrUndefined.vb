' Hot is 0, so an unassigned value reads as Hot, not Undefined.
Namespace HeatExchange.Stream
    <CLSCompliant(True)>
    Public Enum HotColdOrUndefined
        Hot
        Cold
        Undefined
    End Enum

End Namespace
