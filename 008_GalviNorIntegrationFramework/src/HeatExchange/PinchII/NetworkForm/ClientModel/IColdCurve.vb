Namespace HeatExchange.PinchII.NetworkForm.ClientModel
    ''' <summary>
    ''' A curve of the cold side; the calculator services route cold points to it.
    ''' </summary>
    Public Interface IColdCurve
        Inherits ICurve
    End Interface
End Namespace
