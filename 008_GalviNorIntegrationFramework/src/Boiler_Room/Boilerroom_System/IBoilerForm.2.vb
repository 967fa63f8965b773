Namespace Boiler_Room.Boilerroom_System
''' <summary>
''' Typed variant whose ValueUpdated event carries an UpdateEquipmentArg of the same T.
''' </summary>
Public Interface IBoilerForm(Of T)
    Inherits IBoilerForm
    Event ValueUpdated As EventHandler(Of UpdateEquipmentArg(Of T))
End Interface

End Namespace
