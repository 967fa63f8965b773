' Exposes a StreamGroupId Guid for items tied to a stream group.
Imports System

Namespace HeatExchange.PinchII.Model
    Public Interface IStreamGroupItem

        Property StreamGroupId As Guid

    End Interface
End Namespace
