' Liquid is 0, so an unassigned value reads as Liquid.
Namespace HeatExchange.Stream.Substance
    <CLSCompliant(True)>
    Public Enum enumSubstanceState
        Liquid
        Gas
        Solid
    End Enum
End Namespace
