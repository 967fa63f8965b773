Namespace HeatExchange.PinchII.NetworkForm.ClientModel
    ''' <summary>
    ''' A curve of the hot side; the calculator services route hot points to it.
    ''' </summary>
    Public Interface IHotCurve
        Inherits ICurve
    End Interface
End Namespace
