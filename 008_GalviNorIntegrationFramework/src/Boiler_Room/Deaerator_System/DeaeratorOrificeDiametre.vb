' Orifice sizes numbered 1 to 16 in declared order, with None as 0.
Namespace Boiler_Room.Deaerator_System
<CLSCompliant(True)>
Public Enum DeaeratorOrificeDiametre
    None = 0
    UnQuart
    TroisHuit
    UnDemi
    TroisQuart
    Un
    UnEtQuart
    UnEtDemi
    Deux
    DeuxEtDemi
    Trois
    TroisEtDemi
    Quatre
    Cinq
    Six
    Huit
    Dix
End Enum
End Namespace
