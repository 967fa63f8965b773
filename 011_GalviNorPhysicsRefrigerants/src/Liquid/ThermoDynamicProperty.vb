' Numbers the liquid properties the calculator returns or solves for, 1 to 9, plus Other at 9999;
' aliases share those values, and none is 0.
Option Explicit On
Option Strict On


Namespace Liquid
    Public Enum ThermoDynamicProperty
        P = 1
        T = 2
        Hl = 3
        Dl = 4
        Cl = 5
        Vl = 6
        PSatl = 7
        TSatl = 8
        Sl = 9

        Other = 9999

        ' Other names the program uses for the properties above.
        Pressure_kPa = P
        Temperature = T
        Temperature_C = T
        H = Hl
        Enthalpy = Hl
        LiquidEnthalpy = Hl
        SaturationPressure_kPa = PSatl
        SaturationTemperature_C = TSatl
        Entropy = Sl
    End Enum
End Namespace
