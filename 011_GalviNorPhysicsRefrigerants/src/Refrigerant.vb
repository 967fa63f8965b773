Option Explicit On
Option Strict On


''' <summary>
''' Refrigerants with a best fit run contiguously from 0 to 22. None is -1, outside that range, so
''' zero remains a real refrigerant.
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

    ' Other names the program uses for the members above.
    Unknown = None
    Invalid = None
    NoneRefrigerant = None
    Ammonia = R717
    NH3 = R717
    CO2 = R744
    R290 = Propane
    R600 = Butane
    R600a = IsoButane
    R601 = Pentane
    R601a = Isopentane
    R1270 = Propylene

    ' Refrigerants the program lists that have no best fit here: GetRefrigerantBestFit returns
    ' Nothing for them, so their properties come back as Decimal.MaxValue.
    R11 = 23
    R12 = 24
    R40 = 25
    R1234yf = 26
    R124 = 27
    R125 = 28
    R152a = 29
    R401A = 30
    R401B = 31
    R401C = 32
    R402A = 33
    R402B = 34
    R403A = 35
    R508B = 36
    R5116 = 37
    R611 = 38
    R718 = 39
    R723 = 40
    R764 = 41
    R764a = 42
    ISC504 = 43
    ISC506 = 44
    ISC55 = 45
End Enum
