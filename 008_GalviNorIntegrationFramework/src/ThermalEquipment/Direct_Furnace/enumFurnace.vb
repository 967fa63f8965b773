' Holds the small choice lists a direct furnace uses: emissivity material, fusion type, load
' state, load preheating source and oxidizer.
Namespace ThermalEquipment.Direct_Furnace
    <CLSCompliant(True)> Public Enum enumEmissivity
        Material1 = 0
        Material2 = 1
        Material3 = 2
    End Enum

    <CLSCompliant(True)> Public Enum enumFurnaceMaterialFusionType
        SolidLiquid = 0
        Fusion = 1
    End Enum

    <CLSCompliant(True)> Public Enum enumFurnaceMaterialType
        Solid = 0
        Liquid = 1
    End Enum

    <CLSCompliant(True)> Public Enum enumFurnacePreheating
        NoPreheating = 0
        Material = 1
        Fluegas = 2
        Other = 3
    End Enum

    <CLSCompliant(True)> Public Enum enumOxidizer
        ''' <summary>
        ''' Values do not follow name order: Oxidizer2 is 1 and Oxidizer1 is 2.
        ''' </summary>
        None = 0
        Oxidizer2 = 1
        Oxidizer1 = 2
    End Enum
End Namespace
