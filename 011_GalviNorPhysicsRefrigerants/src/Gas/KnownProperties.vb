' Numbers the pairs of known inputs a gas calculation can start from, 1 to 5. Every member after
' those is an alias that shares one of the five values or 0, so a test against any alias matches
' its base pair and a Select Case cannot tell aliases apart.
Option Explicit On
Option Strict On


Namespace Gas
    Public Enum KnownProperties
        P_Sg = 1
        P_Hg = 2
        PSatg = 3
        TSatg = 4
        P_T = 5

        ' Other names the calculator and the program use for the pairs above. 0 is no pair.
        None = 0
        T_Sg = TSatg
        Other = P_T
        Pressure_PropLinear = P_Sg
        PressureEntropy = P_Sg
        Entropy = P_Sg
        Pressure_PropEnthalpy = P_Hg
        PressureEnthalpy = P_Hg
        Enthalpy = P_Hg
        Temp_Entropy = PSatg
        SaturationTemperature = PSatg
        Pressure_PropSqrt = TSatg
        Pressure = TSatg
        SaturationPressure = TSatg
        PressureAndQuality = TSatg
        PT = TSatg
        TD = TSatg
        Pressure_Temp = P_T
        PressureTemperature = P_T
        Temperature = P_T
        VapourQuality = P_T
    End Enum
End Namespace
