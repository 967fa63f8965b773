' Diagram node for an EnvironmentConnector used as a link label. It keeps StreamGroupId on the
' data and SubGraphKey on the node equal, copying whichever side is being refreshed onto the
' other.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.GoXam
Public Class EnvironmentNode
    Inherits Node
    Public Sub New()
        MyBase.New(New EnvironmentConnector())
        MyBase.Category = "EnvironmentNode"
        MyBase.IsLinkLabel = True
    End Sub

    Public Sub New(data As EnvironmentConnector)
        MyBase.New(data)
        MyBase.Category = "EnvironmentNode"
        MyBase.IsLinkLabel = True
    End Sub

    Protected Sub New(copy As EnvironmentNode)
        MyBase.New(copy)
    End Sub

    Public Overrides Function Clone() As Object
        Return New EnvironmentNode(Me)
    End Function

    ''' <summary>
    ''' Guards against re-entry, so a value written during one refresh is not copied straight back
    ''' by the opposite refresh.
    ''' </summary>
    Private _IsUpdating As Boolean = False

    ''' <summary>
    ''' Node to data: writes SubGraphKey into the connector only on a mismatch.
    ''' </summary>
    Protected Overrides Sub UpdateDataProperties()
        MyBase.UpdateDataProperties()
        Dim connector As EnvironmentConnector = TryCast(Data, EnvironmentConnector)
        If connector IsNot Nothing Then
            If _IsUpdating Then
                Return
            End If
            _IsUpdating = True
            If connector.StreamGroupId <> Me.SubGraphKey Then
                connector.StreamGroupId = Me.SubGraphKey
            End If
            _IsUpdating = False
        End If
    End Sub

    ''' <summary>
    ''' Data to node: writes StreamGroupId into SubGraphKey only on a mismatch, so the connector
    ''' decides the group here.
    ''' </summary>
    Protected Overrides Sub UpdateNodeProperties()
        MyBase.UpdateNodeProperties()
        Dim connector As EnvironmentConnector = TryCast(Data, EnvironmentConnector)
        If connector IsNot Nothing Then
            If _IsUpdating Then
                Return
            End If
            _IsUpdating = True
            If connector.StreamGroupId <> Me.SubGraphKey Then
                Me.SubGraphKey = connector.StreamGroupId
            End If
            _IsUpdating = False
        End If
    End Sub
End Class
End Namespace
