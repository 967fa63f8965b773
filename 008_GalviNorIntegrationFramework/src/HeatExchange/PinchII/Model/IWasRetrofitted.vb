Namespace HeatExchange.PinchII.Model
    ''' <summary>
    ''' WasRetrofitted has no setter. Set AreaImproved, WasAdded or WasModified instead.
    ''' </summary>
    Public Interface IWasRetrofitted

        ''' <summary>
        ''' Was area increased ( OR decreased)?  area must be bigger / smaller than and original area of the exchanger
        ''' </summary>
        Property AreaImproved As Boolean

        ''' <summary>
        ''' Was the exchanger added (was not present in the original network)
        ''' </summary>
        Property WasAdded As Boolean

        ''' <summary>
        ''' has the unit received a modification (area change or load change)
        ''' </summary>
        Property WasModified As Boolean


        ''' <summary>
        ''' Works on the unit itself, so the flags above are reset together with its settings.
        ''' </summary>
        Sub ResetToOriginalNetworkSettings()

        ReadOnly Property WasRetrofitted As Boolean
    End Interface
End Namespace
