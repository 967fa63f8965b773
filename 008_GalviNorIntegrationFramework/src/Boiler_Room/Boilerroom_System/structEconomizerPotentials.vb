' Value type holding four Decimal economizer figures side by side.
Namespace Boiler_Room.Boilerroom_System
<CLSCompliant(True)>
Public Structure structEconomizerPotentials
    Public FlueGasFlow As Decimal
    Public Dewpoint As Decimal
    Public EnergyAboveDewPoint As Decimal
    Public TotalEnergy As Decimal
End Structure
End Namespace
