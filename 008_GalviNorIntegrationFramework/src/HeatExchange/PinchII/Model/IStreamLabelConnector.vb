' Exposes the Guid of the stream a label connector refers to.
Imports System

Namespace HeatExchange.PinchII.Model
    Public Interface IStreamLabelConnector

        Property StreamId As Guid

    End Interface
End Namespace
