Namespace HeatExchange.Stream

    ''' <summary>
    ''' An element of a heat-recovery stream: a stream, an exchanger or a list of exchangers.
    ''' </summary>
    Public Interface IStreamElement
    End Interface

End Namespace
