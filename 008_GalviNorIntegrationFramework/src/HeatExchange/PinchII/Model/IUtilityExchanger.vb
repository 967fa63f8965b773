Namespace HeatExchange.PinchII.Model
    ''' <summary>
    ''' Adds only the DutyImproved flag to IExchanger.
    ''' </summary>
    Public Interface IUtilityExchanger
        Inherits IExchanger

        ''' <summary>
        ''' Indicates whether the energy required by the cooler/heater has been modified (increased or decresed) when the retrofit solution is applied
        ''' </summary>
        Property DutyImproved As Boolean

    End Interface
End Namespace
