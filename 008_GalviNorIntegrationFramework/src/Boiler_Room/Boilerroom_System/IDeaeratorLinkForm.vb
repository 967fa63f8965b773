' One event through which a form reports deaerator link updates.
Namespace Boiler_Room.Boilerroom_System
<CLSCompliant(True)>
Public Interface IDeaeratorLinkForm
    Event UpdateDeaeratorLink As EventHandler(Of LinkUpdatedArg)
End Interface
End Namespace
