' GlobalContribution is 0 and the default; IndividualContribution is 1.
Namespace HeatExchange.PinchII.Model
    Public Enum DTMinType
        GlobalContribution
        IndividualContribution
    End Enum
End Namespace
