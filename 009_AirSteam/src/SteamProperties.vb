Imports System.Console
Imports GalviNor.Units

Partial Public Class SteamProperties
    ' Tableau de constantes d'equation
    Private A(), B(), B2(,), BB(,), Z(,), X(,) As Decimal

    ' Tableau d'incrementation
    Private n(), l() As Integer

    ''' <summary>
    ''' Enthalpie de l'eau liquide saturee
    ''' </summary>
    ''' <param name="Temperature">Temperature de l'eau en celsius(°C)</param>
    ''' <returns>Enthalpie (KJ/Kg) en cas de succes, Decimal.MaxValue en cas d'erreur</returns>
    Public Function EnthalpyLiquidSaturated(ByVal Temperature As Decimal) As Decimal
        Dim Enthalpie As Decimal = 0
        Dim i As Integer
        Dim Theta, BetaK, Y, YP, Z As Decimal
        Dim somme As Decimal = 0
        ' Checked before the Try, so an invalid input returns Decimal.MaxValue without logging an
        ' exception.
        If Not Utils.IsValidNumber(Temperature) Then
            Return Decimal.MaxValue
        End If

        Try
            Temperature = ConvertirCelsiusEnKelvin(Temperature)
            'Calcul de Theta, betak et y
            Theta = CalculerTeta(Temperature)
            BetaK = CalculerBetaK(Theta)
            Y = CalculerY(Theta)
            Z = CalculerZ(Theta, BetaK)
            YP = CalculerYP(Theta)
            'Calcul de la somme
            For i = 1 To 10
                ' VB's ^ works in Double, so each power is evaluated in Double and converted back
                ' to Decimal. A NaN or out-of-range result throws OverflowException on conversion,
                ' which the Catch turns into Decimal.MaxValue. The (i - 2) factor drops the i = 2
                ' term and gives -A(1) for i = 1.
                somme += (i - 2) * A(i) * Theta ^ (i - 1)
            Next
            Enthalpie += A(0) * Theta
            Enthalpie -= somme
            ' The exponent is -5/17, so Z must be positive; otherwise the power is NaN and the
            ' conversion throws.
            Enthalpie += A(11) * (Z * (17 * (Z / 29 - Y / 12) + 5 * Theta * YP / 12) + B(4) * Theta - (B(3) - 1) * Theta * Y * YP) * Z ^ (-0.29411764705882354)
            Enthalpie += (A(12) - A(14) * Theta ^ 2 + A(15) * (9 * Theta + B(6)) * (B(6) - Theta) ^ 9 + A(16) * (B(7) + 20 * Theta ^ 19) * (B(7) + Theta ^ 19) ^ (-2)) * BetaK
            Enthalpie -= (12 * Theta ^ 11 + B(8)) * (B(8) + Theta ^ 11) ^ (-2) * (A(17) * BetaK + A(18) * BetaK ^ 2 + A(19) * BetaK ^ 3)
            Enthalpie += A(20) * Theta ^ 18 * (17 * B(9) + 19 * Theta ^ 2) * (((B(10) + BetaK) ^ (-3.0)) + B(11) * BetaK)
            Enthalpie += A(21) * B(12) * (BetaK) ^ 3 + 21 * A(22) * Theta ^ (-20.0) * BetaK ^ 4
            ' Scales the reduced value to kJ/kg; a reduced value of 1 gives 1 × 22120000 × 0.00317
            ' / 1000 = 70.1204.
            Return Enthalpie * 22120000 * 0.00317D / 1000
        Catch ex As Exception
            Utils.ExceptionAppend(ex)
            ' Enthalpie holds whatever had been accumulated before the failing step, not a
            ' finished result.
            Console.Out.WriteLine("Steam properties error. Important values. H=" & Enthalpie)
            Return Decimal.MaxValue
        End Try
    End Function
    'Calcul le volume de l'eau en phase Gazeuse
    Private Function VolumeGasSaturated(ByVal Temperature As Decimal) As Decimal

        Dim Volume As Decimal
        Dim i As Integer
        Dim I2 As Integer
        Dim sum As Decimal = 0

        ' This function has no Try, so a zero BetaK or BetaL (DivideByZeroException) or an
        ' overflowing power propagates to the caller.
        Temperature = ConvertirCelsiusEnKelvin(Temperature)

        Dim Theta As Decimal = CalculerTeta(Temperature)
        Dim BetaK As Decimal = CalculerBetaK(Theta)
        Dim BetaL As Decimal = CalculerBetaL(Theta)
        'Calcul du volume
        Dim XX As Decimal = CalculerXX(Theta)
        Volume = 4.260321148D * Theta / BetaK
        For i = 1 To 5
            Dim SumBeta As Decimal = 0
            For I2 = 1 To n(i)
                SumBeta += B2(i, I2) * XX ^ Z(i, I2)
            Next
            sum += i * BetaK ^ (i - 1) * SumBeta
        Next
        Volume -= sum

        'calcul deuxieme somme
        sum = 0.0
        For i = 6 To 8
            Dim SumBeta1 As Decimal = 0
            Dim SumBeta2 As Decimal = 0
            For I2 = 1 To n(i)
                SumBeta1 += B2(i, I2) * XX ^ Z(i, I2)
            Next
            For I2 = 1 To l(i)
                SumBeta2 += BB(i, I2) * XX ^ X(i, I2)
            Next
            ' For i = 6 to 8 the exponents 1 - i and 2 - i are negative. For example, i = 6 gives
            ' BetaK^-5 over (BetaK^-4 + SumBeta2)^2, so BetaK must not be zero.
            sum += (i - 2) * BetaK ^ (1 - i) * SumBeta1 / ((BetaK ^ (2 - i) + SumBeta2) ^ 2)
        Next
        Volume -= sum
        'calcul derniere somme
        sum = 0.0
        ' Row 9 of B2 holds seven coefficients at indices 0 to 6. Rows 1 to 8 use indices from 1
        ' up to n(i), and for BB and X up to l(i).
        For i = 0 To 6
            sum += B2(9, i) * XX ^ i
        Next
        Volume += 11 * (BetaK / BetaL) ^ 10 * sum

        Volume *= 0.00317D
        Return Volume
    End Function

    ''' <summary>
    ''' Calcul de l'entropie de l'eau saturée de vapeur
    ''' </summary>
    ''' <param name="Temperature">Temperature C</param>
    ''' <returns>Entropie (kJ/Kg C)</returns>
    Public Function EntropyGasSaturated(ByVal Temperature As Decimal) As Decimal
        Dim i As Integer
        Dim I2 As Integer
        Dim sum1 As Decimal = 0
        Temperature = ConvertirCelsiusEnKelvin(Temperature)
        Dim Theta As Decimal = CalculerTeta(Temperature)
        Dim BetaK As Decimal = CalculerBetaK(Theta)
        Dim BetaL As Decimal = CalculerBetaL(Theta)
        Dim BetaPL As Decimal = CalculerBetaPL(Theta)
        Dim XX As Decimal = CalculerXX(Theta)
        ' Math.Log needs BetaK > 0. Zero gives -Infinity and a negative value gives NaN, and both
        ' throw when converted to Decimal.
        Dim ENT As Decimal = -4.260321148 * Math.Log(BetaK)
        'calcul premiere somme
        ENT = ENT + B2(0, 0) * Math.Log(Theta)
        For i = 1 To 5
            sum1 = sum1 + (i - 1) * B2(0, i) * Theta ^ (i - 2)
        Next
        ENT = ENT - sum1
        'calcul deuxieme somme
        sum1 = 0.0
        For i = 1 To 5
            Dim sum2 As Decimal = 0
            For I2 = 1 To n(i)
                sum2 = sum2 + Z(i, I2) * B2(i, I2) * XX ^ Z(i, I2)
            Next
            sum1 = sum1 + BetaK ^ i * sum2
        Next
        ENT = ENT + (-0.7633333333D) * sum1
        'calcul troisieme somme
        sum1 = 0.0
        For i = 6 To 8
            Dim sum2 As Decimal = 0
            Dim sum3 As Decimal
            Dim sum4 As Decimal
            For I2 = 1 To n(i)
                sum3 = 0.0
                sum4 = 0.0
                For l2 As Integer = 1 To l(i)
                    sum3 = sum3 + X(i, l2) * BB(i, l2) * XX ^ X(i, l2)
                    sum4 = sum4 + BB(i, l2) * XX ^ X(i, l2)
                Next
                sum2 = sum2 + B2(i, I2) * XX ^ Z(i, I2) * (Z(i, I2) - sum3 / (BetaK ^ (2 - i) + sum4))
            Next
            Dim somme As Decimal = 0
            For I2 = 1 To l(i)
                somme += BB(i, I2) * XX ^ X(i, I2)
            Next
            sum1 = sum1 + sum2 / (BetaK ^ (2 - i) + somme)
        Next
        ENT = ENT + (-0.7633333333D) * sum1

        'calcul derniere somme
        sum1 = 0.0
        For i = 0 To 6
            sum1 = sum1 + ((10 * BetaPL / BetaL) + i * 0.7633333333D) * B2(9, i) * XX ^ i
        Next
        ENT = ENT + BetaK * (BetaK / BetaL) ^ 10 * sum1
        ' Same scaling as the enthalpies, further divided by 647.3; a reduced value of 1 gives
        ' 70.1204 / 647.3 ≈ 0.10833.
        Return ENT * 22120000 * 0.00317D / 647.3D / 1000
    End Function

    ''' <summary>
    ''' Calcul de l'enthalpie de l'eau en phase gazeuse
    ''' </summary>
    Public Function EnthalpyGasSaturated(ByVal Temperature As Decimal) As Decimal
        Dim i As Integer
        Dim I2 As Integer
        Dim sum1 As Decimal = 0
        Dim sum2, sum3, sum4 As Decimal
        ' Only an upper limit is checked here. There is no lower bound and no Try, so exceptions
        ' from the steps below reach the caller.
        If Temperature > 800 Then
            Return Decimal.MaxValue
        End If

        Temperature = ConvertirCelsiusEnKelvin(Temperature)
        Dim Theta As Decimal = CalculerTeta(Temperature)
        Dim BetaK As Decimal = CalculerBetaK(Theta)
        Dim BetaL As Decimal = CalculerBetaL(Theta)
        Dim BetaPL As Decimal = CalculerBetaPL(Theta)
        Dim XX As Decimal = CalculerXX(Theta)

        Dim ENT As Decimal = B2(0, 0) * Theta

        'calcul premiere somme
        For i = 1 To 5
            sum1 += (i - 2) * B2(0, i) * Theta ^ (i - 1)
        Next
        ENT -= sum1
        'calcul deuxieme somme
        sum1 = 0.0
        For i = 1 To 5
            sum2 = 0.0
            For I2 = 1 To n(i)
                sum2 += B2(i, I2) * (1 + Z(i, I2) * 0.7633333333D * Theta) * XX ^ Z(i, I2)
            Next
            sum1 += BetaK ^ i * sum2
        Next
        ENT -= sum1
        'calcul troisieme somme
        sum1 = 0.0
        For i = 6 To 8
            sum2 = 0.0
            For I2 = 1 To n(i)
                sum3 = 0.0
                sum4 = 0.0
                For l2 As Integer = 1 To l(i)
                    sum3 += X(i, l2) * BB(i, l2) * XX ^ X(i, l2)
                    sum4 += BB(i, l2) * XX ^ X(i, l2)
                Next
                sum2 += B2(i, I2) * XX ^ Z(i, I2) * (1 + Z(i, I2) * 0.7633333333D * Theta - 0.7633333333D * Theta * sum3 / (BetaK ^ (2 - i) + sum4))
            Next
            ' sum4 is the value left by the inner loop for this i, so it holds this row's BB sum
            ' only when n(i) is at least 1.
            sum1 += sum2 / (BetaK ^ (2 - i) + sum4)
        Next
        ENT -= sum1
        'calcul derniere somme
        sum1 = 0.0
        For i = 0 To 6
            sum1 += (1 + Theta * ((10 * BetaPL / BetaL) + i * 0.7633333333D)) * B2(9, i) * XX ^ i
        Next
        If BetaL = 0 Then
            Return Decimal.MaxValue
        End If
        ENT += BetaK * (BetaK / BetaL) ^ 10 * sum1
        Return ENT * 22120000 * 0.00317D / 1000
    End Function

    'Etant donné la temperature et la pression, cette fonction retourne la region ou se situe l'eau.
    'Les regions existent, car chacunes des régions à ses caractéristiques bien à elle, en effet, 
    'chaque region à son propre système d'équation pour le calcul de la vapeur.
    Private Function Region(ByVal Temperature As Decimal, ByVal Pression As Decimal) As Decimal
        Dim Theta As Decimal
        Dim ThetaLiquid As Decimal
        Dim ThetaGas As Decimal
        Dim Theta2 As Decimal
        Dim Theta23 As Decimal
        Dim Theta32 As Decimal
        Dim Beta As Decimal
        Dim BetaGas As Decimal
        Dim BetaLiquid As Decimal

        Temperature = ConvertirCelsiusEnKelvin(Temperature)
        Theta = CalculerTeta(Temperature)

        ' These bounds are in Kelvin: 273.16 K is 0.01 °C, 623.15 K is 350 °C, 863.15 K is 590 °C
        ' and 1073.15 K is 800 °C, the same ceiling EnthalpyGasSaturated checks in Celsius.
        ThetaLiquid = CalculerTeta(273.16D)
        Theta2 = CalculerTeta(623.15D)
        Theta23 = CalculerTeta(863.15D)
        Theta32 = CalculerTeta(1073.15D)
        Beta = CalculerBeta(Pression)

        BetaLiquid = CalculerBetaK(Theta)
        BetaGas = CalculerBetaL(Theta)
        If (ThetaLiquid <= Theta) And (Theta <= Theta2) Then
            If ((0 <= Beta) And (Beta < BetaLiquid)) Then
                Return 2
            ElseIf (Beta = BetaLiquid) Then
                ' Codes 5 and 6 need Beta exactly equal to BetaLiquid as a Decimal; the public
                ' methods map both to Decimal.MaxValue.
                Return 6
            ElseIf (BetaLiquid < Beta) And (Beta <= 100D / 22.12D) Then
                Return 1
            End If
        ElseIf (Theta2 < Theta) And (Theta < 1) Then
            If ((0 <= Beta) And (Beta <= BetaGas)) Then
                Return 2
            ElseIf (BetaGas < Beta) And (Beta < BetaLiquid) Then
                Return 3
            ElseIf (Beta = BetaLiquid) Then
                Return 5
            ElseIf (BetaLiquid < Beta) And (Beta <= 100D / 22.12D) Then
                Return 4
            End If
        ElseIf (1 <= Theta) And (Theta < Theta23) Then
            If ((0 <= Beta) And (Beta <= BetaGas)) Then
                Return 2
            ElseIf (BetaGas < Beta) And (Beta <= 100D / 22.12D) Then
                Return 3
            End If
        ElseIf (Theta23 <= Theta) And (Theta <= Theta32) Then
            If ((0 <= Beta) And (Beta <= 100D / 22.12D)) Then
                Return 2
            End If
        End If
        ' Any pair not matched above lands here as code 0, and callers get Decimal.MaxValue: a
        ' temperature above 1073.15 K, a negative Beta, or Beta above 100/22.12 (about 4.5209). Below
        ' 273.16 K the region-1 equations are extended, as for air injected into a furnace at -20 °C.
        If Theta < ThetaLiquid Then Return 1
        Return 0
    End Function

#Region "Public Methods"

    ''' <summary>
    ''' Calcul du volume specifique de la vapeur
    ''' </summary>
    ''' <param name="Temperature">Temperature en celcius de l'eau(°C)</param>
    ''' <param name="Pression">Pression de l'eau(MPa)</param>
    ''' <returns>Retourne le Volume (m^3/Kg) en cas de succes, retourne Decimal.MaxValue si erreur</returns>
    Public Function Volume(ByVal Temperature As Decimal, ByVal Pression As Decimal) As Decimal
        ' Region returns a Decimal code; only 1 to 4 have a volume function, and every other code
        ' gives Decimal.MaxValue.
        Dim R As Decimal = Region(Temperature, Pression)
        If R = 1 Then
            Return Volume1(Temperature, Pression)
        ElseIf R = 2 Then
            Return Volume2(Temperature, Pression)
        ElseIf R = 3 Then
            Return Volume3(Temperature, Pression)
        ElseIf R = 4 Then
            Return Volume4(Temperature, Pression)
        Else
            Return Decimal.MaxValue
        End If
    End Function

    ''' <summary>
    ''' Calcul de l'enthalpie totale de la vapeur
    ''' </summary>
    ''' <param name="Temperature">Temperature(Celsius) de l'eau</param>
    ''' <param name="Pression">Pression(MPa) de l'eau</param>
    ''' <param name="Volume">Volume (m^3/Kg) de la vapeur</param>
    ''' <returns>Retourne l'enthalpie (kJ/Kg) en cas de succes, retourne Decimal.MaxValue en cas d'echec</returns>
    Public Function Enthalpy(ByVal Temperature As Decimal, ByVal Pression As Decimal, ByVal Volume As Decimal) As Decimal
        Dim R As Decimal = Region(Temperature, Pression)
        If R = 1 Then
            Return Enthalpy1(Temperature, Pression)
        ElseIf R = 2 Then
            Return Enthalpy2(Temperature, Pression)
        ElseIf R = 3 Then
            ' Regions 3 and 4 take specific volume instead of pressure, so the Volume argument
            ' must belong to the same Temperature and Pression for the result to describe that
            ' state.
            Return Enthalpy3(Temperature, Volume)
        ElseIf R = 4 Then
            Return Enthalpy4(Temperature, Volume)
        Else
            Return Decimal.MaxValue
        End If
    End Function

    ''' <summary>
    ''' Calcul de l'enthalpie de la vapeur (non recommandé)
    ''' </summary>
    ''' <param name="Temperature">Temperature (Celsius °C)</param>
    ''' <param name="Pression">Pression (MPa)</param>
    ''' <returns>Retourne l'enthalpie (kJ/Kg) en cas de succes, retourne Decimal.MaxValue en cas d'echec</returns>
    Public Function Enthalpy(ByVal Temperature As Decimal, ByVal Pression As Decimal) As Decimal
        ' Volume and Enthalpy call Region with the same arguments, so a Decimal.MaxValue volume
        ' only arises for codes that Enthalpy also rejects.
        Return Enthalpy(Temperature, Pression, Volume(Temperature, Pression))
    End Function

    ''' <summary>
    ''' Calcul de l'entropie de la vapeur
    ''' </summary>
    ''' <param name="Temperature">Temperature (Celsius °C)</param>
    ''' <param name="Pression">Pression (MPa)</param>
    ''' <param name="Volume">Volume specifique (m^3/Kg)</param>
    '''<returns>Retourne l'entropie (kJ/Kg °C) en cas de succes, retourne Decimal.MaxValue en cas d'echec</returns>
    Public Function Entropy(ByVal Temperature As Decimal, ByVal Pression As Decimal, ByVal Volume As Decimal) As Decimal
        Dim R As Decimal = Region(Temperature, Pression)
        If R = 1 Then
            Return Entropy1(Temperature, Pression)
        ElseIf R = 2 Then
            Return Entropy2(Temperature, Pression)
        ElseIf R = 3 Then
            Return Entropy3(Temperature, Volume)
        ElseIf R = 4 Then
            Return Entropy4(Temperature, Volume)
        Else
            Return Decimal.MaxValue
        End If
    End Function

    ''' <summary>
    ''' Calcul de l'entropie de la vapeur (non recommandé)
    ''' </summary>
    ''' <param name="Temperature">Temperature (Celsius °C)</param>
    ''' <param name="Pression">Pression (MPa)</param>
    ''' <returns>Retourne l'entropie (kJ/Kg °C) en cas de succès, retourne Decimal.MaxValue en cas d'échec</returns>
    Public Function Entropy(ByVal Temperature As Decimal, ByVal Pression As Decimal) As Decimal
        ' As with the Enthalpy overload, the volume passed on is only read for regions 3 and 4.
        Return Entropy(Temperature, Pression, Volume(Temperature, Pression))
    End Function
#End Region

#Region "Region1"
    'les fonctions suivantes servent a calculer le volume specifique d'une pression et d'une temperature
    'donnee, dans la zone 1.

    ''' <summary>
    ''' Calcul du volume en fonction de la pression et de la temperature (m^3/Kg)
    ''' </summary>
    ''' <param name="Temperature">Temperature (Celsius °C)</param>
    ''' <param name="Pression">Pression (MPa)</param>
    ''' <returns>Retourne le volume (m^3/Kg)</returns>
    Private Function Volume1(ByVal Temperature As Decimal, ByVal Pression As Decimal) As Decimal
        Dim vol As Decimal
        Dim Theta As Decimal
        Dim Beta As Decimal
        Dim Y As Decimal
        Dim Z As Decimal

        Temperature = ConvertirCelsiusEnKelvin(Temperature)
        'Calcul de Theta, Beta, Y et Z
        Theta = CalculerTeta(Temperature)
        Beta = CalculerBeta(Pression)
        Y = CalculerY(Theta)
        Z = CalculerZ(Theta, Beta)
        ' Each term goes through CDec separately, so a NaN or overflow in any one power throws
        ' OverflowException; Z must be positive for the -5/17 power.
        vol = CDec(A(11) * B(5) * Z ^ (-0.29411764705882354)) + CDec(A(12) + A(13) * Theta + A(14) * Theta ^ 2 + A(15) * (B(6) - Theta) ^ 10 + A(16) * (B(7) + Theta ^ 19) ^ (-1)) _
            - CDec((B(8) + Theta ^ 11) ^ (-1) * (A(17) + 2 * A(18) * Beta + 3 * A(19) * Beta ^ 2)) + CDec((-A(20)) * Theta ^ 18 * (B(9) + Theta ^ 2) * ((-3) * (B(10) + Beta) ^ (-4) + B(11))) _
            + CDec(3 * A(21) * (B(12) - Theta) * Beta ^ 2) + CDec(4 * A(22) * Theta ^ (-20) * Beta ^ 3)
        Return vol * 0.00317D
    End Function

    ''' <summary>
    ''' Calcul de l'entropie de l'eau en fonction de la pression et de la temperature (dans la zone 1)
    ''' </summary>
    ''' <param name="Temperature">Temperature (celsius °C)</param>
    ''' <param name="Pression">Pression (Mpa)</param>
    ''' <returns>Retourne l'entropie (kJ/Kg°C)</returns>
    Private Function Entropy1(ByVal Temperature As Decimal, ByVal Pression As Decimal) As Decimal
        Dim Theta As Decimal
        Dim Beta As Decimal
        Dim Y As Decimal
        Dim Z As Decimal
        Dim YP As Decimal
        Dim ENT As Decimal
        Dim i As Integer
        Dim somme As Decimal

        somme = 0.0

        Temperature = ConvertirCelsiusEnKelvin(Temperature)
        Theta = CalculerTeta(Temperature)
        Beta = CalculerBeta(Pression)
        Y = CalculerY(Theta)
        Z = CalculerZ(Theta, Beta)
        YP = CalculerYP(Theta)
        ' Theta must be positive for Math.Log, or the Decimal conversion throws.
        ENT = A(0) * Math.Log(Theta)
        ' Starting at 2 leaves A(1) out; the (i - 1) factor pairs with Theta ^ (i - 2).
        For i = 2 To 10
            somme = somme + (i - 1) * A(i) * Theta ^ (i - 2)
        Next
        ENT = ENT - somme
        ENT = ENT + A(11) * ((0.4166666666666667 * Z - (B(3) - 1) * Y) * YP + B(4)) * Z ^ (-0.29411764705882354)
        ENT = ENT + (-A(13) - 2 * A(14) * Theta + 10 * A(15) * (B(6) - Theta) ^ 9 + 19 * A(16) * (B(7) + Theta ^ 19) ^ (-2) * Theta ^ 18) * Beta
        ENT = ENT + (-11) * (B(8) + Theta ^ 11) ^ (-2) * (A(17) * Beta + A(18) * Beta ^ 2 + A(19) * Beta ^ 3) * Theta ^ 10
        ENT = ENT + A(20) * Theta ^ 17 * (18 * B(9) + 20 * Theta ^ 2) * ((B(10) + Beta) ^ (-3) + B(11) * Beta)
        ENT = ENT + A(21) * Beta ^ 3 + 20 * A(22) * Theta ^ (-21) * Beta ^ 4
        ' Same scaling as EntropyGasSaturated: a reduced value of 1 gives about 0.10833 kJ/kg °C.
        Return ENT * 22120000 * 0.00317D / 647.3D / 1000
    End Function

#End Region

End Class
