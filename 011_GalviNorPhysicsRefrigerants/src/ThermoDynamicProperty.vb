''' <summary>
''' Assembly-internal property numbers, 1 to 9, plus Other at 9999.
''' </summary>
Friend Enum ThermoDynamicProperty
    P = 1
    T = 2
    H = 3
    D = 4
    C = 5
    V = 6
    PSat = 7
    TSat = 8
    Sl = 9

    Other = 9999
End Enum
