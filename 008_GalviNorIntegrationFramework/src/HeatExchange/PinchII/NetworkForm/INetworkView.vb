' A disposable network view that adds and removes its own event handlers.
Imports System

Namespace HeatExchange.PinchII.NetworkForm
    Public Interface INetworkView
        Inherits IDisposable

        Sub AddEventHandlers()
        Sub RemoveEventHandlers()
    End Interface
End Namespace
