' Holds one indirect furnace field, Name = 1; the default 0 names no member.
Namespace ThermalEquipment.Indirect_Furnace
    <CLSCompliant(True)> Public Enum enumIndirectFurnace
        Name = 1
    End Enum
End Namespace
