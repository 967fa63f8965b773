' Supplies this refrigerant's fixed liquid lookup tables and its liquid saturation pressure to the
' shared best-fit base type through overrides. Each table method builds and returns a new 54-entry
' Decimal array on every call, so a caller can change its copy without affecting later calls. The
' two tables have the same length, so entries can be read side by side by index. Liquid saturation
' pressure has no fit of its own here and is taken from the gas curve.
Namespace BestFit
Partial Public Class R744
    Inherits ARefrigerantBestFit

#Region "Recommended Values"
    ''' <summary>
    ''' Values rise from 75 to 1040 with uneven steps: 5 up to 160, then 10, 15, 20, and mostly 40
    ''' toward the top.
    ''' </summary>
    Public Overrides Function GetDeltaP_Liquid() As Decimal()
        ' A bound of 53 gives indices 0 through 53, which is 54 elements, the same count as
        ' GetDeltaT_Liquid.
        Dim dRetVal(53) As Decimal
        dRetVal(0) = 75
        dRetVal(1) = 80
        dRetVal(2) = 85
        dRetVal(3) = 90
        dRetVal(4) = 95
        dRetVal(5) = 100
        dRetVal(6) = 105
        dRetVal(7) = 110
        dRetVal(8) = 115
        dRetVal(9) = 120
        dRetVal(10) = 125
        dRetVal(11) = 130
        dRetVal(12) = 135
        dRetVal(13) = 140
        dRetVal(14) = 145
        dRetVal(15) = 150
        dRetVal(16) = 155
        dRetVal(17) = 160
        dRetVal(18) = 170
        dRetVal(19) = 180
        dRetVal(20) = 190
        dRetVal(21) = 200
        dRetVal(22) = 210
        dRetVal(23) = 220
        dRetVal(24) = 235
        dRetVal(25) = 250
        dRetVal(26) = 265
        dRetVal(27) = 280
        dRetVal(28) = 295
        dRetVal(29) = 310
        dRetVal(30) = 330
        dRetVal(31) = 350
        dRetVal(32) = 370
        dRetVal(33) = 390
        dRetVal(34) = 410
        dRetVal(35) = 430
        dRetVal(36) = 450
        dRetVal(37) = 470
        dRetVal(38) = 490
        dRetVal(39) = 510
        dRetVal(40) = 540
        dRetVal(41) = 580
        dRetVal(42) = 620
        dRetVal(43) = 640
        dRetVal(44) = 680
        dRetVal(45) = 720
        dRetVal(46) = 760
        dRetVal(47) = 800
        dRetVal(48) = 840
        dRetVal(49) = 880
        dRetVal(50) = 920
        dRetVal(51) = 960
        dRetVal(52) = 1000
        dRetVal(53) = 1040
        Return dRetVal
    End Function
    ''' <summary>
    ''' Index i here lines up with index i of GetDeltaP_Liquid. For example, index 21 holds 200
    ''' there and 24 here, and index 53 holds 1040 there and 82 here.
    ''' </summary>
    Public Overrides Function GetDeltaT_Liquid() As Decimal()
        Dim dRetVal(53) As Decimal
        dRetVal(0) = 0
        dRetVal(1) = 0
        dRetVal(2) = 2
        dRetVal(3) = 4
        dRetVal(4) = 6
        dRetVal(5) = 6
        dRetVal(6) = 4
        dRetVal(7) = 8
        dRetVal(8) = 10
        dRetVal(9) = 10
        dRetVal(10) = 12
        dRetVal(11) = 12
        dRetVal(12) = 14
        dRetVal(13) = 14
        dRetVal(14) = 16
        dRetVal(15) = 16
        dRetVal(16) = 18
        dRetVal(17) = 18
        dRetVal(18) = 20
        dRetVal(19) = 22
        dRetVal(20) = 22
        dRetVal(21) = 24
        dRetVal(22) = 26
        dRetVal(23) = 28
        dRetVal(24) = 30
        dRetVal(25) = 32
        dRetVal(26) = 32
        dRetVal(27) = 34
        dRetVal(28) = 36
        dRetVal(29) = 38
        dRetVal(30) = 40
        dRetVal(31) = 42
        dRetVal(32) = 44
        dRetVal(33) = 46
        dRetVal(34) = 48
        dRetVal(35) = 50
        dRetVal(36) = 50
        dRetVal(37) = 52
        dRetVal(38) = 54
        dRetVal(39) = 56
        dRetVal(40) = 58
        dRetVal(41) = 60
        dRetVal(42) = 62
        dRetVal(43) = 64
        dRetVal(44) = 66
        dRetVal(45) = 68
        dRetVal(46) = 70
        dRetVal(47) = 72
        dRetVal(48) = 68
        dRetVal(49) = 76
        dRetVal(50) = 74
        dRetVal(51) = 76
        dRetVal(52) = 80
        dRetVal(53) = 82
        Return dRetVal
    End Function
    ''' <summary>
    ''' Returns the gas saturation pressure at the same T, so any change to PSatGas also changes
    ''' this result.
    ''' </summary>
    Public Overrides Function PSatLiquid(ByVal T As Decimal) As Decimal
        Return PSatGas(T)
    End Function
#End Region


End Class
End Namespace
