' Numbers the gas properties a calculation can return or solve: 1 to 8, then Kg, Zg and Sg at 50
' to 52 (Sg written in hex), and Other at 9999. Every alias reuses one of these values, so
' comparisons cannot tell an alias from its base member.
Option Explicit On
Option Strict On


Namespace Gas
    Public Enum ThermoDynamicProperty
        P = 1
        T = 2
        Hg = 3
        Dg = 4
        Cg = 5
        Vg = 6
        PSatg = 7
        TSatg = 8

        Kg = 50
        Zg = 51
        Sg = &H34

        Other = 9999

        ' Other names the calculator and the program use for the properties above. 0 is none.
        None = 0
        Pressure = P
        Pressure_kPa = P
        Temperature = T
        Temperature_C = T
        SuperheatTemperature = T
        H = Hg
        Enthalpy = Hg
        Rho = Dg
        k = Cg
        Mu = Vg
        SaturationPressure_kPa = PSatg
        SaturationTemperature = TSatg
        SaturationTemperature_C = TSatg
        PolytropicFactor = Kg
        Z = Zg
        S = Sg
        Entropy = Sg
    End Enum
End Namespace
