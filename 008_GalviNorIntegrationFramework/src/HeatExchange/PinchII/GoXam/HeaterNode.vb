' Wraps a Heater model object as a diagram node in the "HeaterNode" category, creating a new
' Heater when none is passed in; Clone copies through the protected constructor.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.GoXam
Public Class HeaterNode
    Inherits UtilityExchangerNode

    Public Sub New()
        MyBase.New(New Heater())
        MyBase.Category = "HeaterNode"
    End Sub

    Public Sub New(data As Heater)
        MyBase.New(data)
        MyBase.Category = "HeaterNode"
    End Sub

    Protected Sub New(copy As HeaterNode)
        MyBase.New(copy)
    End Sub

    Public Overrides Function Clone() As Object
        Return New HeaterNode(Me)
    End Function
End Class
End Namespace
