''' <summary>
''' Numbering starts at 1, so an unset field (0) matches no conversion.
''' </summary>
<Serializable()>
Public Enum COinFlueGas As Integer
    'Convert CO from percent to ppm (wet)
    PercentCOtoPPMWet = 1
    'Convert CO from percent to ppm (dry)
    PercentCOtoPPMDry = 2
    'Convert CO from ppm (wet) to percent
    PPMWettoPercentCO = 3
    'Convert CO from ppm (dry) to percent
    PPMDrytoPercentCO = 4
    'Convert CO from ppm (dry) to ppm (wet)
    PPMDrytoPPMWet = 5
    'Convert CO from ppm (wet) to ppm (dry)
    PPMWettoPPMDry = 6
End Enum
