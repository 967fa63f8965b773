' Diagram node for an EnergyGainConnector that serves as a link label. It keeps the connector's
' StreamGroupId and the node's SubGraphKey equal in both directions: node-side refreshes write
' into the data, and data-side refreshes write into the node.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.GoXam
    Public Class EnergyGainNode
        Inherits Node
        Public Sub New()
            MyBase.New(New EnergyGainConnector())
            MyBase.Category = "EnergyGainNode"
            MyBase.IsLinkLabel = True
        End Sub

        Public Sub New(data As EnergyGainConnector)
            MyBase.New(data)
            MyBase.Category = "EnergyGainNode"
            MyBase.IsLinkLabel = True
        End Sub

        Protected Sub New(copy As EnergyGainNode)
            MyBase.New(copy)
        End Sub

        Public Overrides Function Clone() As Object
            Return New EnergyGainNode(Me)
        End Function

        ''' <summary>
        ''' Re-entry guard: writing one side can trigger a refresh of the other, and this flag stops
        ''' that nested refresh from writing back while the first write is still running.
        ''' </summary>
        Private _IsUpdating As Boolean = False

        ''' <summary>
        ''' Node to data: copies SubGraphKey into the connector only when the two differ, which
        ''' avoids needless change notifications.
        ''' </summary>
        Protected Overrides Sub UpdateDataProperties()
            MyBase.UpdateDataProperties()
            Dim connector As EnergyGainConnector = TryCast(Data, EnergyGainConnector)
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
        ''' Data to node: here the connector's StreamGroupId wins and replaces SubGraphKey when they
        ''' differ.
        ''' </summary>
        Protected Overrides Sub UpdateNodeProperties()
            MyBase.UpdateNodeProperties()
            Dim connector As EnergyGainConnector = TryCast(Data, EnergyGainConnector)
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
