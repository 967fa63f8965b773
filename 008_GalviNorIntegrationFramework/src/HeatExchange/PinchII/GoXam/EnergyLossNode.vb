' Diagram node for an EnergyLossConnector shown as a link label. It keeps the connector's
' StreamGroupId and the node's SubGraphKey in step, with each refresh direction copying its own
' side over the other.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.GoXam
Public Class EnergyLossNode
    Inherits Node
    Public Sub New()
        MyBase.New(New EnergyLossConnector())
        MyBase.Category = "EnergyLossNode"
        MyBase.IsLinkLabel = True
    End Sub

    Public Sub New(data As EnergyLossConnector)
        MyBase.New(data)
        MyBase.Category = "EnergyLossNode"
        MyBase.IsLinkLabel = True
    End Sub

    Protected Sub New(copy As EnergyLossNode)
        MyBase.New(copy)
    End Sub

    Public Overrides Function Clone() As Object
        Return New EnergyLossNode(Me)
    End Function

    ''' <summary>
    ''' Stops a write on one side from being echoed back through the other side's refresh while that
    ''' write is in progress.
    ''' </summary>
    Private _IsUpdating As Boolean = False

    ''' <summary>
    ''' Pushes the node's SubGraphKey into the connector when they differ.
    ''' </summary>
    Protected Overrides Sub UpdateDataProperties()
        MyBase.UpdateDataProperties()
        Dim connector As EnergyLossConnector = TryCast(Data, EnergyLossConnector)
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
    ''' Pulls the connector's StreamGroupId into SubGraphKey when they differ; the data side wins in
    ''' this direction.
    ''' </summary>
    Protected Overrides Sub UpdateNodeProperties()
        MyBase.UpdateNodeProperties()
        Dim connector As EnergyLossConnector = TryCast(Data, EnergyLossConnector)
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
