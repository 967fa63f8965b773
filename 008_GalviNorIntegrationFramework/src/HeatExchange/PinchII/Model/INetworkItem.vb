Namespace HeatExchange.PinchII.Model

    ''' <summary>
    ''' An item of a network (stream, exchanger, connector), known by its GUID.
    ''' </summary>
    Public Interface INetworkItem
        Inherits BaseFramework.IEquipment, IDisposable
    End Interface

    ''' <summary>
    ''' A connector of the network diagram: the data of a diagram node. It tells its changes and
    ''' is released with the node.
    ''' </summary>
    Public Interface IConnector
        Inherits INetworkItem, BaseFramework.Model.IPropertyChanged
    End Interface

End Namespace
