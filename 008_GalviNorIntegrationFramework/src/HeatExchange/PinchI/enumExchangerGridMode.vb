' Values start at 1, so an unassigned value, 0, matches no member.
Namespace HeatExchange.PinchI
    Public Enum enumExchangerGridMode

        Data_WithoutDTMin = 1
        Data_WithDTMin = 2
        Analysis = 3
        Extraction = 4

    End Enum
End Namespace
