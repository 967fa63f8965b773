' Flow direction values: None = 0, ParallelFlow = 1, CounterFlow = 2.
Namespace HeatExchange.HeatExchanger
    <CLSCompliant(True)>
    Public Enum enumFlowArrangement
        None
        ParallelFlow
        CounterFlow
    End Enum
End Namespace
