' Grid modes are numbered 1 to 5; an unassigned value holds 0, which names no mode.
Namespace HeatExchange.PinchI
    Public Enum enumStreamGridMode

        DataStreamMode_WithoutDTMin = 1
        DataStreamMode_WithDTMin = 2

        ViewAllStreamsMode_WithoutDTMin = 3
        ViewAllStreamsMode_WithDTMin = 4

        ExtractionMode = 5


    End Enum
End Namespace
