Imports GalviNor.Units
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Substance

Namespace HeatExchange.Stream

    ''' <summary>
    ''' An element of a heat-recovery stream: its substance, flow and temperatures, and whether it
    ''' is shown and may change state (condense or evaporate).
    ''' </summary>
    Public Interface IStreamElement
        Property CanBeDisplayed As Boolean
        Property CanChangeState As Boolean
        Property FinalTemperature As Temperature
        Property FlowRate As MassFlow
        Property InitialTemperature As Temperature
        Property Substance As ASubstance
    End Interface

End Namespace
