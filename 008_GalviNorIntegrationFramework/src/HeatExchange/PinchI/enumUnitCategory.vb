Namespace HeatExchange.PinchI
    ''' <summary>
    ''' Which units of a measure the results lines offer (the index UnitUtil.GetUnitsList takes).
    ''' </summary>
    Public Enum enumUnitCategory
        ''' <summary>Every unit of the measure (metric and imperial): grouping index 0.</summary>
        Both = 0
    End Enum
End Namespace
