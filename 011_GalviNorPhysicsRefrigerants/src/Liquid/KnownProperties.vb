Option Explicit On
Option Strict On


Namespace Liquid
    ''' <summary>
    ''' CalculateProperty rejects 0. TSatl reads only the first known value.
    ''' </summary>
    Public Enum KnownProperties
        P_Hl = 1
        PSatl = 2
        TSatl = 3
        P_T = 4
    End Enum
End Namespace
