' Contact kinds numbered 1 and 2, so 0 has no name.
Namespace Boiler_Room.Economizer_System
<CLSCompliant(True)>
Public Enum enumEconomizerType
    DirectContact = 1
    IndirectContact
End Enum
End Namespace
