Option Explicit On
Option Strict On


Namespace Gas
    ''' <summary>
    ''' Zero is not a member, so a zero value is never a valid pair.
    ''' </summary>
    Public Enum KnownProperties
        P_Sg = 1
        P_Hg = 2
        PSatg = 3
        TSatg = 4
        P_T = 5
    End Enum
End Namespace
