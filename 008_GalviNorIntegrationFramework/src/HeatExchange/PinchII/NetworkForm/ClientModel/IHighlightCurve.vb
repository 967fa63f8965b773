' A curve that also records whether it is hot.
Namespace HeatExchange.PinchII.NetworkForm.ClientModel
    Public Interface IHighlightCurve
        Inherits ICurve
        Property IsHot As Boolean
    End Interface
End Namespace
