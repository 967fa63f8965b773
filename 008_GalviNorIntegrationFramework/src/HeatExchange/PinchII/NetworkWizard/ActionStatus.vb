' Progress of a wizard action: NotDone is 0, the default, then InProgress and Done.
Namespace HeatExchange.PinchII.NetworkWizard
    Public Enum ActionStatus
        NotDone
        InProgress
        Done
    End Enum
End Namespace
