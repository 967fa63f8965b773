' R22 supplies fixed best-fit data for one refrigerant to the ARefrigerantBestFit base: molar
' mass, temperature limits, gas and liquid pressure bounds, a pair of gas tables, and a
' tenth-degree polynomial for saturation pressure. Because the constructor is private, callers
' obtain the single shared instance through Calculate, which creates it on first use. Pressure
' limits are written in psi and passed through Util.PsiTokPa before being returned. GetDeltaP_Gas
' and GetDeltaT_Gas return index-aligned arrays of sixty entries each, and the pressure table
' spans the same 2.5 to 580 psi covered by the gas validity ranges.
Imports System.Math

Namespace BestFit
Partial Public Class R22
    Inherits ARefrigerantBestFit

    ''' <summary>
    ''' Shared cache behind Calculate; it stays Nothing until the first call.
    ''' </summary>
    Private Shared mobjInstance As R22

#Region " Properties "

    Public Overrides ReadOnly Property MolarMass() As Decimal
        Get
            Return 86.468D
        End Get
    End Property


    Public Overrides ReadOnly Property GasTMax() As Decimal
        Get
            Return 357.62D
        End Get
    End Property

    ''' <summary>
    ''' The gas temperature window of 200.5 to 357.62 sits inside the wider liquid window of 185 to
    ''' 375 defined below.
    ''' </summary>
    Public Overrides ReadOnly Property GasTMin() As Decimal
        Get
            Return 200.5D
        End Get
    End Property

    ''' <summary>
    ''' Range1 covers 2.5 to 295 psi and Range2 continues from 295 to 580 psi, so together they span
    ''' the whole gas table; Range3 returns the same bounds as Range2.
    ''' </summary>
    Public Overrides ReadOnly Property GasValidityRange1() As Refrigerants.ZBrentBounds
        Get
            ' A new bounds object is built on every read, with both psi limits converted to kPa.
            Return New Refrigerants.ZBrentBounds(Util.PsiTokPa(2.5D), Util.PsiTokPa(295))
        End Get
    End Property

    Public Overrides ReadOnly Property GasValidityRange2() As Refrigerants.ZBrentBounds
        Get
            Return New Refrigerants.ZBrentBounds(Util.PsiTokPa(295), Util.PsiTokPa(580))
        End Get
    End Property

    Public Overrides ReadOnly Property GasValidityRange3() As Refrigerants.ZBrentBounds
        Get
            Return New Refrigerants.ZBrentBounds(Util.PsiTokPa(295), Util.PsiTokPa(580))
        End Get
    End Property


    Public Overrides ReadOnly Property LiquidTMax() As Decimal
        Get
            Return 375
        End Get
    End Property

    Public Overrides ReadOnly Property LiquidTMin() As Decimal
        Get
            Return 185
        End Get
    End Property

    Public Overrides ReadOnly Property LiquidValidityRange() As Refrigerants.ZBrentBounds
        Get
            ' The liquid upper limit is 550 psi, below the 580 psi reached by the gas ranges.
            Return New Refrigerants.ZBrentBounds(Util.PsiTokPa(2.5D), Util.PsiTokPa(550))
        End Get
    End Property

#End Region


    ''' <summary>
    ''' Kept private so that instances can only be obtained through Calculate.
    ''' </summary>
    Private Sub New()

    End Sub


    ''' <summary>
    ''' The first call creates the instance and every later call returns that same object.
    ''' </summary>
    Public Shared Function Calculate() As R22

        If mobjInstance Is Nothing Then mobjInstance = New R22
        Return mobjInstance

    End Function

    Public Overrides Function GetDeltaP_Gas() As Decimal()

        ' An upper bound of 59 gives 60 elements. The steps are 2.5 up to 20, 5 up to 160, 10 up
        ' to 220, 15 up to 310, 20 up to 510, then 540 and 580.
        Dim darrReturnValue(59) As Decimal

        darrReturnValue(0) = 2.5D
        darrReturnValue(1) = 5
        darrReturnValue(2) = 7.5D
        darrReturnValue(3) = 10
        darrReturnValue(4) = 12.5D
        darrReturnValue(5) = 15
        darrReturnValue(6) = 17.5D
        darrReturnValue(7) = 20
        darrReturnValue(8) = 25
        darrReturnValue(9) = 30
        darrReturnValue(10) = 35
        darrReturnValue(11) = 40
        darrReturnValue(12) = 45
        darrReturnValue(13) = 50
        darrReturnValue(14) = 55
        darrReturnValue(15) = 60
        darrReturnValue(16) = 65
        darrReturnValue(17) = 70
        darrReturnValue(18) = 75
        darrReturnValue(19) = 80
        darrReturnValue(20) = 85
        darrReturnValue(21) = 90
        darrReturnValue(22) = 95
        darrReturnValue(23) = 100
        darrReturnValue(24) = 105
        darrReturnValue(25) = 110
        darrReturnValue(26) = 115
        darrReturnValue(27) = 120
        darrReturnValue(28) = 125
        darrReturnValue(29) = 130
        darrReturnValue(30) = 135
        darrReturnValue(31) = 140
        darrReturnValue(32) = 145
        darrReturnValue(33) = 150
        darrReturnValue(34) = 155
        darrReturnValue(35) = 160
        darrReturnValue(36) = 170
        darrReturnValue(37) = 180
        darrReturnValue(38) = 190
        darrReturnValue(39) = 200
        darrReturnValue(40) = 210
        darrReturnValue(41) = 220
        darrReturnValue(42) = 235
        darrReturnValue(43) = 250
        darrReturnValue(44) = 265
        darrReturnValue(45) = 280
        ' Index 46 holds 295, the boundary shared by GasValidityRange1 and GasValidityRange2.
        darrReturnValue(46) = 295
        darrReturnValue(47) = 310
        darrReturnValue(48) = 330
        darrReturnValue(49) = 350
        darrReturnValue(50) = 370
        darrReturnValue(51) = 390
        darrReturnValue(52) = 410
        darrReturnValue(53) = 430
        darrReturnValue(54) = 450
        darrReturnValue(55) = 470
        darrReturnValue(56) = 490
        darrReturnValue(57) = 510
        darrReturnValue(58) = 540
        darrReturnValue(59) = 580

        Return darrReturnValue

    End Function

    Public Overrides Function GetDeltaT_Gas() As Decimal()

        ' Each entry pairs with the same index in GetDeltaP_Gas. For example, index 23 pairs
        ' pressure 100 with 235. Values never decrease, and 315 holds from index 44 (pressure 265)
        ' to the end.
        Dim darrReturnValue(59) As Decimal

        darrReturnValue(0) = 130
        darrReturnValue(1) = 130
        darrReturnValue(2) = 130
        darrReturnValue(3) = 130
        darrReturnValue(4) = 130
        darrReturnValue(5) = 130
        darrReturnValue(6) = 130
        darrReturnValue(7) = 130
        darrReturnValue(8) = 130
        darrReturnValue(9) = 130
        darrReturnValue(10) = 130
        darrReturnValue(11) = 130
        darrReturnValue(12) = 140
        darrReturnValue(13) = 140
        darrReturnValue(14) = 140
        darrReturnValue(15) = 140
        darrReturnValue(16) = 165
        darrReturnValue(17) = 165
        darrReturnValue(18) = 165
        darrReturnValue(19) = 165
        darrReturnValue(20) = 165
        darrReturnValue(21) = 180
        darrReturnValue(22) = 200
        darrReturnValue(23) = 235
        darrReturnValue(24) = 235
        darrReturnValue(25) = 235
        darrReturnValue(26) = 235
        darrReturnValue(27) = 235
        darrReturnValue(28) = 235
        darrReturnValue(29) = 235
        darrReturnValue(30) = 235
        darrReturnValue(31) = 275
        darrReturnValue(32) = 275
        darrReturnValue(33) = 275
        darrReturnValue(34) = 275
        darrReturnValue(35) = 285
        darrReturnValue(36) = 285
        darrReturnValue(37) = 285
        darrReturnValue(38) = 285
        darrReturnValue(39) = 285
        darrReturnValue(40) = 285
        darrReturnValue(41) = 285
        darrReturnValue(42) = 294
        darrReturnValue(43) = 308
        darrReturnValue(44) = 315
        darrReturnValue(45) = 315
        darrReturnValue(46) = 315
        darrReturnValue(47) = 315
        darrReturnValue(48) = 315
        darrReturnValue(49) = 315
        darrReturnValue(50) = 315
        darrReturnValue(51) = 315
        darrReturnValue(52) = 315
        darrReturnValue(53) = 315
        darrReturnValue(54) = 315
        darrReturnValue(55) = 315
        darrReturnValue(56) = 315
        darrReturnValue(57) = 315
        darrReturnValue(58) = 315
        darrReturnValue(59) = 315

        Return darrReturnValue

    End Function

    Public Overrides Function PSatGas(ByVal T As Decimal) As Decimal

        Dim decReturnValue As Decimal

        ' Invalid input skips the polynomial and returns the sentinel below.
        If Util.IsValidNumber(T) = True Then

            ' The polynomial is evaluated in Double through Pow and converted back with CDec. A
            ' result outside Decimal's range, or NaN, makes CDec throw OverflowException instead
            ' of returning the sentinel.
            decReturnValue = CDec(348606.965865005 - 13076.4221078168 * CDbl(T) + 219.883823599409 * Pow(CDbl(T), 2) - 2.18277077623713 * Pow(CDbl(T), 3) + 0.014166267683611 * Pow(CDbl(T), 4) - 0.0000628073825834434 * Pow(CDbl(T), 5) + 0.000000192649258951812 * Pow(CDbl(T), 6) - 0.000000000403683437210838 * Pow(CDbl(T), 7) + 0.000000000000553086927940643 * Pow(CDbl(T), 8) - 0.000000000000000447472418629023 * Pow(CDbl(T), 9) + 0.000000000000000000162363688510729 * Pow(CDbl(T), 10))
            ' The polynomial yields psi, so it is converted to kPa to match the units of the
            ' validity ranges.
            decReturnValue = Util.PsiTokPa(decReturnValue)

            Return decReturnValue

        Else
            ' Callers must test for Decimal.MaxValue rather than treat it as a pressure.
            Return Decimal.MaxValue
        End If

    End Function

End Class
End Namespace
