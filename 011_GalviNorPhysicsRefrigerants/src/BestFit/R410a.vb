' Supplies one refrigerant's fixed fitted data as overrides of ARefrigerantBestFit: a molar mass,
' gas and liquid temperature limits, pressure bounds built as ZBrentBounds, two 60-entry lookup
' tables and a saturation-pressure polynomial. Callers get a single shared instance through
' Calculate, because the constructor is private, and that instance is created lazily on the first
' call. Every member returns constants or values derived from them, so nothing changes after
' creation. Pressure bounds and the saturation result pass through Util.PsiTokPa before they are
' returned.
Namespace BestFit

Partial Public Class R410a
    Inherits ARefrigerantBestFit

    ''' <summary>
    ''' Holds the one instance that Calculate hands out; it stays Nothing until the first call.
    ''' </summary>
    Private Shared mobjInstance As R410a

#Region "Variables du fluide"

    Public Overrides ReadOnly Property MolarMass As Decimal
        Get
            Return 72.58573379D
        End Get
    End Property

    ''' <summary>
    ''' GasTMin and GasTMax bound the gas band at 192.32 to 341.01; nothing in this class checks a
    ''' temperature against them, PSatGas included.
    ''' </summary>
    Public Overrides ReadOnly Property GasTMax As Decimal
        Get
            Return 341.01D
        End Get
    End Property

    Public Overrides ReadOnly Property GasTMin As Decimal
        Get
            Return 192.32D
        End Get
    End Property

    ''' <summary>
    ''' Each getter builds a new ZBrentBounds on every read, with both limits run through
    ''' Util.PsiTokPa; this first gas range ends at 390, where the second begins.
    ''' </summary>
    Public Overrides ReadOnly Property GasValidityRange1 As ZBrentBounds
        Get
            Return New ZBrentBounds(Util.PsiTokPa(2.5D), Util.PsiTokPa(390))
        End Get
    End Property

    Public Overrides ReadOnly Property GasValidityRange2 As ZBrentBounds
        Get
            Return New ZBrentBounds(Util.PsiTokPa(390), Util.PsiTokPa(620))
        End Get
    End Property

    Public Overrides ReadOnly Property GasValidityRange3 As ZBrentBounds
        Get
            Return New ZBrentBounds(Util.PsiTokPa(390), Util.PsiTokPa(620))
        End Get
    End Property

    ''' <summary>
    ''' The integer literals 375 and 185 widen to Decimal, so the liquid band of 185 to 375 reaches
    ''' below and above the gas band.
    ''' </summary>
    Public Overrides ReadOnly Property LiquidTMax As Decimal
        Get
            Return 375
        End Get
    End Property

    Public Overrides ReadOnly Property LiquidTMin As Decimal
        Get
            Return 185
        End Get
    End Property


    Public Overrides ReadOnly Property LiquidValidityRange As ZBrentBounds
        Get
            Return New ZBrentBounds(Util.PsiTokPa(2.5D), Util.PsiTokPa(650))
        End Get
    End Property


#End Region

    ''' <summary>
    ''' Private, so instances come only from Calculate.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Creates the instance on the first call and returns that same object on every later call.
    ''' </summary>
    Public Shared Function Calculate() As R410a
        If mobjInstance Is Nothing Then
            mobjInstance = New R410a()
        End If
        Return mobjInstance
    End Function


    ''' <summary>
    ''' Returns a fresh 60-entry array on each call, strictly increasing from 2.5 to 580. The step
    ''' widens as values grow: 2.5 up to 20 at index 7, 5 up to 160 at index 35, 10 up to 220, 15 up
    ''' to 310 and 20 up to 510, then 30 and 40.
    ''' </summary>
    Public Overrides Function GetDeltaP_Gas() As Decimal()
        Dim deltaP(59) As Decimal
        deltaP(0) = 2.5D
        deltaP(1) = 5
        deltaP(2) = 7.5D
        deltaP(3) = 10
        deltaP(4) = 12.5D
        deltaP(5) = 15
        deltaP(6) = 17.5D
        deltaP(7) = 20
        deltaP(8) = 25
        deltaP(9) = 30
        deltaP(10) = 35
        deltaP(11) = 40
        deltaP(12) = 45
        deltaP(13) = 50
        deltaP(14) = 55
        deltaP(15) = 60
        deltaP(16) = 65
        deltaP(17) = 70
        deltaP(18) = 75
        deltaP(19) = 80
        deltaP(20) = 85
        deltaP(21) = 90
        deltaP(22) = 95
        deltaP(23) = 100
        deltaP(24) = 105
        deltaP(25) = 110
        deltaP(26) = 115
        deltaP(27) = 120
        deltaP(28) = 125
        deltaP(29) = 130
        deltaP(30) = 135
        deltaP(31) = 140
        deltaP(32) = 145
        deltaP(33) = 150
        deltaP(34) = 155
        deltaP(35) = 160
        deltaP(36) = 170
        deltaP(37) = 180
        deltaP(38) = 190
        deltaP(39) = 200
        deltaP(40) = 210
        deltaP(41) = 220
        deltaP(42) = 235
        deltaP(43) = 250
        deltaP(44) = 265
        deltaP(45) = 280
        deltaP(46) = 295
        deltaP(47) = 310
        deltaP(48) = 330
        deltaP(49) = 350
        deltaP(50) = 370
        deltaP(51) = 390
        deltaP(52) = 410
        deltaP(53) = 430
        deltaP(54) = 450
        deltaP(55) = 470
        deltaP(56) = 490
        deltaP(57) = 510
        deltaP(58) = 540
        deltaP(59) = 580

        Return deltaP
    End Function


    ''' <summary>
    ''' Returns a fresh array of the same 60-entry length as GetDeltaP_Gas, so any index valid in
    ''' one is valid in the other. Its values never decrease: they are 130 at indices 0 to 11 and
    ''' 315 from index 44 onward.
    ''' </summary>
    Public Overrides Function GetDeltaT_Gas() As Decimal()
        Dim deltaT(59) As Decimal
        deltaT(0) = 130
        deltaT(1) = 130
        deltaT(2) = 130
        deltaT(3) = 130
        deltaT(4) = 130
        deltaT(5) = 130
        deltaT(6) = 130
        deltaT(7) = 130
        deltaT(8) = 130
        deltaT(9) = 130
        deltaT(10) = 130
        deltaT(11) = 130
        deltaT(12) = 140
        deltaT(13) = 140
        deltaT(14) = 140
        deltaT(15) = 140
        deltaT(16) = 165
        deltaT(17) = 165
        deltaT(18) = 165
        deltaT(19) = 165
        deltaT(20) = 165
        deltaT(21) = 180
        deltaT(22) = 200
        deltaT(23) = 235
        deltaT(24) = 235
        deltaT(25) = 235
        deltaT(26) = 235
        deltaT(27) = 235
        deltaT(28) = 235
        deltaT(29) = 235
        deltaT(30) = 235
        deltaT(31) = 275
        deltaT(32) = 275
        deltaT(33) = 275
        deltaT(34) = 275
        deltaT(35) = 285
        deltaT(36) = 285
        deltaT(37) = 285
        deltaT(38) = 285
        deltaT(39) = 285
        deltaT(40) = 285
        deltaT(41) = 285
        deltaT(42) = 294
        deltaT(43) = 308
        deltaT(44) = 315
        deltaT(45) = 315
        deltaT(46) = 315
        deltaT(47) = 315
        deltaT(48) = 315
        deltaT(49) = 315
        deltaT(50) = 315
        deltaT(51) = 315
        deltaT(52) = 315
        deltaT(53) = 315
        deltaT(54) = 315
        deltaT(55) = 315
        deltaT(56) = 315
        deltaT(57) = 315
        deltaT(58) = 315
        deltaT(59) = 315

        Return deltaT
    End Function

    ''' <summary>
    ''' Evaluates a degree-10 polynomial in T using Double arithmetic, converts the sum back to
    ''' Decimal and passes it through Util.PsiTokPa. Convert.ToDecimal throws OverflowException if
    ''' the Double sum falls outside the Decimal range.
    ''' </summary>
    Public Overrides Function PSatGas(ByVal T As Decimal) As Decimal
        If Util.IsValidNumber(T) Then
            ' Each power of T is computed separately with Math.Pow, and the coefficients alternate
            ' in sign from the constant term onward.
            Dim PSat As Decimal = Convert.ToDecimal(434552.757558972 - 17302.3559815161 * Convert.ToDouble(T) + 309.055043040932 * Math.Pow(Convert.ToDouble(T), 2) - 3.26132968232053 * Math.Pow(Convert.ToDouble(T), 3) + 0.0225167502829493 * Math.Pow(Convert.ToDouble(T), 4) - 0.000106279209674769 * Math.Pow(Convert.ToDouble(T), 5) + 3.4731441208018095E-07 * Math.Pow(Convert.ToDouble(T), 6) - 7.759835576332551E-10 * Math.Pow(Convert.ToDouble(T), 7) + 1.13449704903794E-12 * Math.Pow(Convert.ToDouble(T), 8) - 9.802032000228999E-16 * Math.Pow(Convert.ToDouble(T), 9) + 3.8011506449811396E-19 * Math.Pow(Convert.ToDouble(T), 10))

            Return Util.PsiTokPa(PSat)
        Else
            ' When Util.IsValidNumber rejects T, the method returns Decimal.MaxValue instead of
            ' throwing, so callers must test for that value.
            Return Decimal.MaxValue
        End If
    End Function

End Class

End Namespace
