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
        ''' <summary>
        ''' &amp;H34 is 52, which follows Kg at 50 and Zg at 51.
        ''' </summary>
        Sg = &H34

        Other = 9999
    End Enum
End Namespace
