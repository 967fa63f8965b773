Option Explicit On
Option Strict On


''' <summary>
''' Refrigerant values run contiguously from 0 to 22. None is -1, outside that range, so zero
''' remains a real refrigerant.
''' </summary>
<CLSCompliant(True)>
Public Enum Refrigerant
    None = -1

    ' ASHRAE Refrigerant
    R717 = 0
    R22 = 1
    R744 = 2
    R410a = 3
    R507 = 4
    R422d = 5
    R123 = 6

    IsoButane = 7
    Ethane = 8
    Ethylene = 9
    Methane = 10
    Propane = 11
    Propylene = 12
    R134a = 13
    R404a = 14
    R407c = 15
    R422a = 16
    R422b = 17
    R422c = 18
    Butane = 19
    Isopentane = 20
    Pentane = 21
    R245fa = 22
End Enum
