Namespace HeatExchange.HeatRecovery
    ''' <summary>
    ''' The heat-recovery unit manager's fields the reports read their units from: the stream
    ''' temperatures, the flow rate and the specific heat.
    ''' </summary>
    Public Enum enumUnitType_HR
        _Temperature = Stream.enumAStream.InitialTemperature
        _MassFlow = Stream.enumAStream.FlowRate
        _SpecificEnergy = Stream.enumAStream.Cp
    End Enum
End Namespace
