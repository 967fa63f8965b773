''' <summary>
''' Numbering starts at 1, so a default of 0 names no conversion.
''' </summary>
<Serializable()>
Public Enum ExcessO2ConverstionType As Integer
    'Excess air to O₂ in flue gas (wet)
    ExcessAirToO2Wet = 1
    'Excess air to O₂ in flue gas (dry)
    ExcessAirToO2Dry = 2
    'O₂ in flue gas (wet) to Excess air
    O2WetToExcessAir = 3
    'O₂ in flue gas (dry) to Excess air
    O2DryToExcessAir = 4
    'O₂ in flue gas dry to O₂ in flue gas wet
    O2DryToO2Wet = 5
    'O₂ in flue gas wet to O₂ in flue gas dry
    O2WetToO2Dry = 6
End Enum
