' Holds one direct dryer field, Name = 1; the default 0 names no member.
Namespace ThermalEquipment.Direct_Dryer
    <CLSCompliant(True)> Public Enum enumDirectDryer
        Name = 1
    End Enum
End Namespace
