Namespace HeatExchange.PinchII.Model
    ''' <summary>
    ''' Contains the minimum info a Stream must implement 
    ''' to be displayed in the 'Hot Streams' and 'Cold Streams' lists 
    ''' of the window Multipass Streams Actions (Streams.StreamsActions  view)
    ''' </summary>
    ''' <remarks></remarks>
    Public Interface IMinimumStreamInfo
        ''' <summary>
        ''' All values are bare Decimals with no unit type, so every implementer must use the same
        ''' units.
        ''' </summary>
        Property Name As String
        Property InitialTemperature As Decimal
        Property FinalTemperature As Decimal
        Property HeatRate As Decimal
        Property HeatLoad As Decimal
    End Interface
End Namespace
