''' <summary>
''' ExcessAir is 0, so it is the value of an unset field.
''' </summary>
<Serializable()>
Public Enum ExcessAirCalculation As Integer
    'Excess air
    ExcessAir = 0
    'O₂ in flue gas (dry)
    O2InFlueGasDry = 1
    'O₂ in flue gas (wet)
    O2InFlueGasWet = 2
End Enum
