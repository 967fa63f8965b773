' Callback signatures for pinch networks: a name check returning Object, locking and unlocking a
' design network, adding a network, and finding the original root network of a retrofit network.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII
    Public Module PinchIIDelegates
        Public Delegate Function NameAlreadyExistsDelegate(Name As String) As Object
        Public Delegate Sub LockNetworkDelegate(network As ADesignNetwork)
        Public Delegate Sub UnlockNetworkDelegate(network As ADesignNetwork)
        Public Delegate Sub AddNewNetworkDelegate(network As Model.ANetwork)
        Public Delegate Function GetRootNetworkDelegate(retrofitNetwork As ANetwork) As OriginalNetwork
    End Module
End Namespace
