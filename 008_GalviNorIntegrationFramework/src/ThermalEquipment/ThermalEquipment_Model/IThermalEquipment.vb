Namespace ThermalEquipment.Direct_Dryer

    ''' <summary>
    ''' A direct dryer (a placeholder equipment: it holds no data yet).
    ''' </summary>
    Public Interface IDirectDryer
    End Interface

End Namespace

Namespace ThermalEquipment.Indirect_Dryer

    ''' <summary>
    ''' An indirect dryer (a placeholder equipment: it holds no data yet).
    ''' </summary>
    Public Interface IIndirectDryer
    End Interface

End Namespace

Namespace ThermalEquipment.Indirect_Furnace

    ''' <summary>
    ''' An indirect furnace (a placeholder equipment: it holds no data yet).
    ''' </summary>
    Public Interface IIndirectFurnace
    End Interface

End Namespace

Namespace ThermalEquipment.Direct_Furnace

    ''' <summary>
    ''' A part of the direct furnace form editing one item of type T for both cases.
    ''' </summary>
    Public Interface IDForm(Of T)
        Property Base As T
        Property Proposed As T
    End Interface

End Namespace
