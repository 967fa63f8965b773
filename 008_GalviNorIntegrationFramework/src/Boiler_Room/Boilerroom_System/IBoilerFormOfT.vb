Namespace Boiler_Room.Boilerroom_System
''' <summary>
''' Typed variant: its base and proposed equipment, and its ValueUpdated event carrying an
''' UpdateEquipmentArg of the same T.
''' </summary>
Public Interface IBoilerForm(Of T)
    Inherits IBoilerForm
    Event ValueUpdated As EventHandler(Of UpdateEquipmentArg(Of T))
    Property Base As T
    Property Proposed As T
End Interface

End Namespace
