' Numbers the known-input pairs for a liquid calculation, 1 to 4; aliases share those values.
' There is no 0 member, and the calculator rejects 0.
Option Explicit On
Option Strict On


Namespace Liquid
    Public Enum KnownProperties
        P_Hl = 1
        PSatl = 2
        TSatl = 3
        P_T = 4

        ' Other names the program uses for the pairs above.
        Pressure_PropEnthalpy = P_Hl
        PH = P_Hl
        Pressure_PropSqrt = PSatl
        Pressure = PSatl
        PT = PSatl
        Density = PSatl
        Temp_Entropy = TSatl
        Pressure_Temp = P_T
        PressureTemperature = P_T
        Temperature = P_T
        PX = P_T
    End Enum
End Namespace
