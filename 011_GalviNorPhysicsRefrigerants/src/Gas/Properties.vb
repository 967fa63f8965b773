' Property indexes for gas; Kfactor and PressureKpa share 1, so they compare equal.
Namespace Gas
    Public Enum Properties
        Conductivity = 7
        Density = 5
        Enthalpy = 4
        Entropy = 3
        Kfactor = 1
        PressurePsi = 0
        PressureKpa = 1
        Viscocity = 6
        Temperature = 2
    End Enum
End Namespace
