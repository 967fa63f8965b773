' Wraps a Cooler model object as a diagram node in the "CoolerNode" category, creating a new
' Cooler when none is passed in; Clone copies through the protected constructor.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.GoXam
Public Class CoolerNode
    Inherits UtilityExchangerNode

    Public Sub New()
        MyBase.New(New Cooler())
        MyBase.Category = "CoolerNode"
    End Sub

    Public Sub New(data As Cooler)
        MyBase.New(data)
        MyBase.Category = "CoolerNode"
    End Sub

    Protected Sub New(copy As CoolerNode)
        MyBase.New(copy)

    End Sub

    Public Overrides Function Clone() As Object
        Return New CoolerNode(Me)
    End Function
End Class
End Namespace
