''' <summary>
''' Serializable two-way choice; an unset value defaults to AirTemperature, which is 0.
''' </summary>
<Serializable()>
Public Enum EconomizerAirPreheatingFinalTemperatureSelection
    AirTemperature
    FluegasTemperature
End Enum
