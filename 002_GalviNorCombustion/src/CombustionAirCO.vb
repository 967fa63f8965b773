Option Strict On
''' <summary>
''' Combustion air CO
''' </summary>
<Serializable()>
Public Enum CombustionAirCO As Integer
    ''' <summary>
    ''' Carbon monoxide in flue gas at dry basis(ppm Dry)
    ''' </summary>
    COInFlueGasDry = 1
    ''' <summary>
    ''' Carbon monoxide in flue gas at wet basis(ppm Wet)
    ''' </summary>
    COInFlueGasWet = 2
End Enum
