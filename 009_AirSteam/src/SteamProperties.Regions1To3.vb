' Computes enthalpy, entropy and specific volume for three regions, which the comments call Région
' 1 to 3, from coefficient sums: Enthalpy1 for region 1, Volume2, Entropy2 and Enthalpy2 for
' region 2, and Volume3 and Entropy3 for region 3. Each function passes its temperature through
' ConvertirCelsiusEnKelvin, forms the reduced variables Teta and Beta (and, for region 2, BetaL,
' BetaPL and XX) with the Calculer helpers, sums coefficient tables, and scales the reduced result
' by constant factors. Volume3 cannot compute volume directly, so it searches for the reduced
' volume whose computed reduced pressure matches Beta. Entropy3 divides its volume argument by
' 0.00317, undoing Volume3's final multiply, so Volume3's result can be passed straight to it.
' Both region-3 functions read the shared array C, which must be filled before either is called.
Option Explicit On

Partial Public Class SteamProperties

    'Variables pour la region
    Dim C(,) As Decimal
#Region "Partie 1"
    '********************************************
    '   Région 1 : D = 273.15K à 623.15K
    '********************************************

    Private Function Enthalpy1(ByVal Temperature As Decimal, ByVal Pression As Decimal) As Decimal
        'Déclaration des variables locales
        Dim Teta, Beta, Y, Z As Decimal
        Dim yP, Sum As Decimal
        Dim i As Integer

        'Initialisation de la fonction
        Sum = 0.0

        ' La formulation est basée sur la température en Kelvin ( T/K )
        Temperature = ConvertirCelsiusEnKelvin(Temperature)

        ' Calcul des paramètres adimensionels
        Teta = CalculerTeta(Temperature)
        Beta = CalculerBeta(Pression)

        ' Calcul de Y, Z et de YP
        Y = CalculerY(Teta)
        Z = CalculerZ(Teta, Beta)
        yP = CalculerYP(Teta)

        '*************************************************
        '           DEBUT DU CALCUL DE GA
        '*************************************************

        ' Calcul du paramètre le plus important de l'aire spécifique Enthalpy
        Enthalpy1 = A(0) * Teta

        ' Première Sommation : Première Partie de l'Aire Spécifique
        For i = 1 To 10
            ' The weight (i - 2) changes sign along the series: i = 1 subtracts -A(1), so it adds
            ' A(1); i = 2 gives zero, so A(2) never contributes; i = 3 adds A(3)·Teta² to Sum,
            ' which is then subtracted.
            Sum = Sum + CDec((i - 2) * A(i) * (Teta ^ (i - 1)))
        Next
        Enthalpy1 = Enthalpy1 - Sum


        ' Deuxième Sommation : Deuxième Partie de l'Aire Spécific

        Enthalpy1 = Enthalpy1 + CDec(A(11) * (Z * (17 * (Z / 29 - Y / 12) + 5 * Teta * yP / 12) + B(4) * Teta - (B(3) - 1) * Teta * Y * yP) * (Z ^ (-5 / 17)))


        ' Troiseme Somme
        Enthalpy1 = Enthalpy1 + CDec((A(12) - A(14) * (Teta ^ 2) + A(15) * (9 * Teta + B(6)) * (B(6) - Teta) ^ 9 + A(16) * (B(7) + 20 * (Teta ^ 19)) * ((B(7) + Teta ^ 19) ^ (-2))) * Beta)

        ' Quatrieme Somme
        Enthalpy1 = Enthalpy1 + CDec(-(12 * Teta ^ 11 + B(8)) * (B(8) + Teta ^ 11) ^ (-2) * (A(17) * Beta + A(18) * (Beta ^ 2) + A(19) * (Beta ^ 3)))


        ' Cinquieme Somme
        Enthalpy1 = Enthalpy1 + CDec(A(20) * (Teta ^ 18) * (17 * B(9) + 19 * (Teta ^ 2)) * ((B(10) + Beta) ^ (-3) + B(11) * Beta))


        ' Dernier Somme
        Enthalpy1 = Enthalpy1 + CDec(A(21) * B(12) * (Beta ^ 3) + 21 * A(22) * (Teta ^ (-20)) * (Beta ^ 4))

        ' Convertir l'Enthalpy de J/kg en kJ/kg
        Enthalpy1 = Enthalpy1 * 22120000 * 0.00317D / 1000
        '******************************************
        '      FIN DU CALCUL DE GA
        '******************************************

        Return Enthalpy1
    End Function

    ''' <summary>
    ''' Accumulates a reduced volume in gt, starting from the ideal term 4.260321148·Teta/Beta and
    ''' adjusting it by three correction groups, then scales it by 0.00317. The inner loops run to
    ''' n(i) and l(i), so those tables set how many terms each row contributes.
    ''' </summary>
    Private Function Volume2(ByVal Temperature As Decimal, ByVal Pression As Decimal) As Decimal
        Dim i, j As Integer
        Dim Teta, Beta, BetaL, XX As Decimal
        Dim Sum, Sum1, Sum2 As Decimal
        Dim gt As Decimal

        Sum = 0.0
        ' La formulation est basée sur la température en Kelvin ( T/K )
        Temperature = ConvertirCelsiusEnKelvin(Temperature)

        ' Calcul des paramètres adimensionels
        Teta = CalculerTeta(Temperature)
        Beta = CalculerBeta(Pression)
        BetaL = CalculerBetaL(Teta)
        XX = CalculerXX(Teta)


        'Cacul de la derivee gp

        gt = 4.260321148D * Teta / Beta
        For i = 1 To 5

            Sum1 = 0.0

            For j = 1 To n(i)

                Sum1 = Sum1 + CDec(B2(i, j) * XX ^ Z(i, j))

            Next

            ' Row i adds i·Beta^(i-1)·Sum1, the Beta-derivative of a Beta^i term; for example, i =
            ' 3 adds 3·Beta²·Sum1.
            Sum = Sum + CDec(i * Beta ^ (i - 1) * Sum1)

        Next

        gt = gt - Sum

        Sum = 0.0

        For i = 6 To 8

            Sum1 = 0.0
            Sum2 = 0.0

            For j = 1 To n(i)

                Sum1 = Sum1 + CDec(B2(i, j) * XX ^ Z(i, j))

            Next

            For j = 1 To l(i)

                Sum2 = Sum2 + CDec(BB(i, j) * XX ^ X(i, j))

            Next

            ' Rows 6 to 8 use a rational factor. For i = 6 the term is 4·Beta^-5·Sum1/(Beta^-4 +
            ' Sum2)², so Beta must not be zero.
            Sum = Sum + CDec((i - 2) * Beta ^ (1 - i) * Sum1 / (Beta ^ (2 - i) + Sum2) ^ 2)

        Next

        gt = gt - Sum

        Sum = 0.0

        For i = 0 To 6

            ' Row 9 of B2 is indexed from 0 to 6, unlike rows 1 to 8, which start at 1.
            Sum = Sum + CDec(B2(9, i) * XX ^ i)

        Next

        ' The factor 11 is the Beta-derivative of the Beta·(Beta/BetaL)^10 group that Entropy2 and
        ' Enthalpy2 use.
        gt = gt + CDec(11 * ((Beta / BetaL) ^ 10) * Sum)

        Volume2 = gt * 0.00317D
    End Function

    ''' <summary>
    ''' Returns region-2 entropy. It uses the same term groups as Volume2, but each XX^Z term is
    ''' weighted by its exponent Z, and logarithms of Beta and Teta enter directly. The result is
    ''' scaled by 22120000·0.00317/647.3/1000.
    ''' </summary>
    Private Function Entropy2(ByVal Temperature As Decimal, ByVal Pression As Decimal) As Decimal
        Dim i, j, k As Integer
        Dim Teta, Beta, BetaL, XX, BetaPL As Decimal
        Dim Sum, Sum1, Sum2, Sum3 As Decimal
        Dim gt As Decimal

        ' La formulation est basée sur la température en Kelvin ( T/K )
        Temperature = ConvertirCelsiusEnKelvin(Temperature)

        ' Calcul des paramètres adimensionels
        Teta = CalculerTeta(Temperature)
        Beta = CalculerBeta(Pression)
        BetaL = CalculerBetaL(Teta)
        BetaPL = CalculerBetaPL(Teta)
        XX = CalculerXX(Teta)

        'Cacul de la derivee gt

        gt = -4.260321148 * Math.Log(Beta)
        gt = gt + CDec(B2(0, 0) * Math.Log(Teta))

        Sum = 0.0

        For i = 1 To 5

            ' The weight (i - 1) drops B2(0,1) entirely, and i = 2 adds B2(0,2) with Teta^0 = 1.
            Sum = Sum + CDec((i - 1) * B2(0, i) * (Teta ^ (i - 2)))

        Next


        gt = gt - Sum

        Sum = 0.0

        For i = 1 To 5

            Sum1 = 0.0

            For j = 1 To n(i)

                Sum1 = Sum1 + CDec(Z(i, j) * B2(i, j) * XX ^ Z(i, j))

            Next


            Sum = Sum + CDec(Beta ^ i * Sum1)

        Next

        ' The constant 0.7633333333 multiplies every exponent-weighted sum here and in Enthalpy2,
        ' so it must stay the same in both functions.
        gt = gt - 0.7633333333D * Sum

        Sum = 0.0

        For i = 6 To 8

            Sum1 = 0.0

            For j = 1 To n(i)

                Sum2 = 0.0
                Sum3 = 0.0

                For k = 1 To l(i)

                    Sum2 = Sum2 + CDec(X(i, k) * BB(i, k) * XX ^ X(i, k))
                    Sum3 = Sum3 + CDec(BB(i, k) * XX ^ X(i, k))

                Next

                ' Sum2 and Sum3 do not depend on j, yet they are rebuilt for every j. Each term is
                ' its Z exponent minus the weighted ratio from the rational factor.
                Sum1 = Sum1 + CDec(B2(i, j) * XX ^ Z(i, j) * (Z(i, j) - Sum2 / (Beta ^ (2 - i) + Sum3)))

            Next


            ' The denominator sum is rebuilt here because Sum2 was overwritten inside the j loop.
            Sum2 = 0.0

            For j = 1 To l(i)

                Sum2 = Sum2 + CDec(BB(i, j) * XX ^ X(i, j))

            Next

            Sum = Sum + CDec(Sum1 / (Beta ^ (2 - i) + Sum2))

        Next

        gt = gt - 0.7633333333D * Sum

        Sum = 0.0

        For i = 0 To 6

            ' Each row-9 term is weighted by 10·BetaPL/BetaL plus its index times 0.7633333333;
            ' for example, i = 0 keeps only the BetaPL/BetaL part.
            Sum = Sum + CDec((10 * BetaPL / BetaL + i * 0.7633333333D) * B2(9, i) * XX ^ i)

        Next

        gt = gt + CDec(Beta * ((Beta / BetaL) ^ 10) * Sum)

        Entropy2 = gt * 22120000 * 0.00317D / 647.3D / 1000
    End Function
    ''' <summary>
    ''' Has the same structure as Entropy2, but each term is weighted by (1 + Z·0.7633333333·Teta)
    ''' instead of Z, and there are no log terms. The result is scaled without the 647.3 divisor
    ''' that Entropy2 applies.
    ''' </summary>
    Private Function Enthalpy2(ByVal Temperature As Decimal, ByVal Pression As Decimal) As Decimal
        Dim i, j, k As Integer
        Dim Teta, Beta, BetaL, XX, BetaPL As Decimal
        Dim Sum, Sum1, Sum2, Sum3 As Decimal
        Dim gt As Decimal


        ' La formulation est basée sur la température en Kelvin ( T/K )
        Temperature = ConvertirCelsiusEnKelvin(Temperature)

        ' Calcul des paramètres adimensionels
        Teta = CalculerTeta(Temperature)
        Beta = CalculerBeta(Pression)
        BetaL = CalculerBetaL(Teta)
        BetaPL = CalculerBetaPL(Teta)
        XX = CalculerXX(Teta)

        'Cacul de la derivee gt
        gt = B2(0, 0) * Teta

        Sum = 0.0

        For i = 1 To 5

            ' With weight (i - 2), i = 2 vanishes, and i = 1 adds -B2(0,1), which is then
            ' subtracted, so B2(0,1) enters with a positive sign.
            Sum = Sum + CDec((i - 2) * B2(0, i) * (Teta ^ (i - 1)))

        Next


        gt = gt - Sum

        Sum = 0.0

        For i = 1 To 5

            Sum1 = 0.0

            For j = 1 To n(i)

                Sum1 = Sum1 + CDec(B2(i, j) * (1 + Z(i, j) * 0.7633333333D * Teta) * XX ^ Z(i, j))

            Next


            Sum = Sum + CDec(Beta ^ (i) * Sum1)

        Next

        gt = gt - Sum

        Sum = 0.0

        For i = 6 To 8

            Sum1 = 0.0

            For j = 1 To n(i)

                Sum2 = 0.0
                Sum3 = 0.0

                For k = 1 To l(i)

                    Sum2 = Sum2 + CDec(X(i, k) * BB(i, k) * XX ^ X(i, k))
                    Sum3 = Sum3 + CDec(BB(i, k) * XX ^ X(i, k))

                Next

                Sum1 = Sum1 + CDec(B2(i, j) * XX ^ Z(i, j) * (1 + Z(i, j) * 0.7633333333D * Teta - 0.7633333333D * Teta * Sum2 / (Beta ^ (2 - i) + Sum3)))

            Next

            ' Sum3 still holds the value from the last j iteration; it does not depend on j, so it
            ' is the same denominator for every term of row i.
            Sum = Sum + CDec(Sum1 / (Beta ^ (2 - i) + Sum3))

        Next

        gt = gt - Sum

        Sum = 0.0

        For i = 0 To 6

            Sum = Sum + CDec((1 + Teta * (10 * BetaPL / BetaL + i * 0.7633333333D)) * B2(9, i) * XX ^ i)

        Next

        gt = gt + CDec(Beta * ((Beta / BetaL) ^ 10) * Sum)

        Enthalpy2 = gt * 22120000 * 0.00317D / 1000
    End Function
    ''' <summary>
    ''' Finds the reduced volume Xgq in two phases. First it steps upward by DEp until the computed
    ''' reduced pressure Errr drops to Beta or below. Then it bisects with halving steps until Errr
    ''' lies just under Beta. The result is scaled by 0.00317.
    ''' </summary>
    Private Function Volume3(ByVal Temperature As Decimal, ByVal Pression As Decimal) As Decimal

        Dim i, Iter As Integer
        Dim Teta, Beta, Xgq, DerO, Errr, DEp As Decimal

        ' La formulation est basée sur la température en Kelvin ( T/K )
        Temperature = ConvertirCelsiusEnKelvin(Temperature)

        ' This tests the temperature after conversion and picks the start value and step for each
        ' case. For the first case the first trial is 1.185 + 0.01 = 1.195; the exact-equality
        ' case starts at 0.35, and the other cases start at 0.4.
        If Temperature <= 647.3D And Pression * 100000 < 22120000 Then
            SaturationTemperature(Pression)
            Xgq = 1.185D
            DEp = 0.01D
        ElseIf Temperature = 647.3D And Pression * 100000 = 22120000 Then
            Xgq = 0
            DEp = 0.35D
        Else
            Xgq = 0
            DEp = 0.4D
        End If

        Teta = CalculerTeta(Temperature)
        Beta = CalculerBeta(Pression)

        Iter = 0
        Do
            Iter = Iter + 1
            ' Xgq is incremented before it is evaluated, so a start value of 0 is never passed to
            ' the Xgq^(-i) terms.
            Xgq = Xgq + DEp

            'calcul de la va
            DerO = 0.0
            For i = 2 To 11

                DerO = DerO + CDec((1 - i) * C(0, i) * (Xgq ^ (-i)))

            Next

            ' Errr accumulates the reduced pressure implied by the trial Xgq at the current Teta;
            ' the later groups add corrections in powers of (Teta - 1).
            Errr = -(C(0, 1) + DerO + C(0, 12) * Xgq ^ (-1))

            'Calcul de grr
            DerO = 0.0
            For i = 2 To 6

                DerO = DerO + CDec((1 - i) * C(1, i) * (Xgq ^ (-i)))

            Next

            Errr = Errr - CDec((C(1, 1) + DerO + C(1, 7) * Xgq ^ (-1)) * (Teta - 1))

            'Calcul de gpp
            DerO = 0.0
            For i = 2 To 7

                DerO = DerO + CDec((1 - i) * C(2, i) * (Xgq ^ (-i)))

            Next

            Errr = Errr - CDec((C(2, 1) + DerO + C(2, 8) * Xgq ^ (-1)) * ((Teta - 1) ^ 2))

            'Calcul de gI
            DerO = 0.0
            For i = 2 To 9

                DerO = DerO + CDec((1 - i) * C(3, i) * (Xgq ^ (-i)))

            Next

            Errr = Errr - CDec((C(3, 1) + DerO + C(3, 10) * Xgq ^ (-1)) * ((Teta - 1) ^ 3))

            'Calcul de gJ
            Errr = Errr + CDec(5 * C(4, 1) * (Xgq ^ (-6)) * (Teta ^ (-23)) * (Teta - 1))

            'Calcul de gk
            DerO = 0.0
            For i = 0 To 4

                DerO = DerO + CDec(C(6, i) * (Teta ^ (-2 - i)))

            Next

            Errr = Errr - CDec(6 * (Xgq ^ 5) * DerO)

            ' Leaves at the first trial where Errr is no longer above Beta, so the match lies
            ' within one step below the current Xgq.
            If (Beta - Errr >= 0) Then

                Exit Do

            End If

        Loop
        ' Moves back to the middle of the last step; for example, with DEp = 0.01, a stop at 1.255
        ' resumes at 1.25.
        Xgq = Xgq - DEp / 2

        'On recommence la boucle

        'initilisation du compteur
        Iter = 0
        Do

            Iter = Iter + 1
            DerO = 0.0

            For i = 2 To 11

                DerO = DerO + CDec((1 - i) * C(0, i) * (Xgq ^ (-i)))

            Next

            Errr = -(C(0, 1) + DerO + C(0, 12) * Xgq ^ (-1))
            DerO = 0.0

            For i = 2 To 6

                DerO = DerO + CDec((1 - i) * C(1, i) * (Xgq ^ (-i)))

            Next

            Errr = Errr - CDec((C(1, 1) + DerO + C(1, 7) * Xgq ^ (-1)) * (Teta - 1))
            DerO = 0.0

            For i = 2 To 7

                DerO = DerO + CDec((1 - i) * C(2, i) * (Xgq ^ (-i)))

            Next

            Errr = Errr - CDec((C(2, 1) + DerO + C(2, 8) * Xgq ^ (-1)) * ((Teta - 1) ^ 2))
            DerO = 0.0

            For i = 2 To 9

                DerO = DerO + CDec((1 - i) * C(3, i) * (Xgq ^ (-i)))

            Next

            Errr = Errr - CDec((C(3, 1) + DerO + C(3, 10) * Xgq ^ (-1)) * ((Teta - 1) ^ 3))
            Errr = Errr + CDec(5 * C(4, 1) * (Xgq ^ (-6)) * (Teta ^ (-23)) * (Teta - 1))
            DerO = 0.0

            For i = 0 To 4

                DerO = DerO + CDec(C(6, i) * (Teta ^ (-2 - i)))

            Next

            Errr = Errr - CDec(6 * (Xgq ^ 5) * DerO)

            ' Accepts a value only from the side where Beta exceeds Errr, and only when the
            ' relative gap is under 1e-5.
            If (Beta > Errr) And (((Beta - Errr) / Beta) < 0.00001) Then

                Exit Do

            Else

                ' The step halves on each pass: with DEp = 0.01 it is 0.005, then 0.0025, then
                ' 0.00125, and so on.
                DerO = DEp / (2 ^ Iter)

                ' Once the halved step is too small for Decimal, it becomes zero, which ends the
                ' search with the current Xgq.
                If DerO = 0 Then
                    Exit Do
                Else
                    ' A positive gap moves Xgq down and a negative one moves it up, the reverse of
                    ' the first loop, which raised Xgq while Errr was above Beta.
                    If (Beta - Errr) > 0 Then
                        Xgq = Xgq - DerO
                    Else

                        Xgq = Xgq + DerO
                    End If
                End If
            End If
        Loop

        Volume3 = Xgq * 0.00317D
    End Function

    ''' <summary>
    ''' Computes region-3 entropy directly from temperature and volume, without iteration. Volume
    ''' must be in the units Volume3 returns.
    ''' </summary>
    Private Function Entropy3(ByVal Temperature As Decimal, ByVal Volume As Decimal) As Decimal
        Dim i As Integer
        Dim Teta, Errr, Sum As Decimal


        ' La formulation est basée sur la température en Kelvin ( T/K )
        Temperature = ConvertirCelsiusEnKelvin(Temperature)

        ' Calcul des paramètres adimensionels
        Teta = CalculerTeta(Temperature)
        ' Dividing by 0.00317 reverses Volume3's final scaling. The reduced volume must be
        ' positive because Math.Log of it enters three groups.
        Volume = Volume / 0.00317D

        'Calcul de phia
        Sum = 0.0
        For i = 2 To 6

            Sum = Sum + CDec(C(1, i) * (Volume ^ (1 - i)))

        Next

        Errr = -(C(1, 1) * Volume + Sum + C(1, 7) * Math.Log(Volume) + C(5, 0))

        'Calcul de phir
        Sum = 0.0

        For i = 2 To 7

            Sum = Sum + CDec(C(2, i) * (Volume ^ (1 - i)))

        Next

        Errr = Errr - CDec(2 * (C(2, 1) * Volume + Sum + C(2, 8) * Math.Log(Volume)) * (Teta - 1))

        'Calcul de phipp
        Sum = 0.0

        For i = 2 To 9

            Sum = Sum + CDec(C(3, i) * (Volume ^ (1 - i)))

        Next

        ' The multipliers 1, 2 and 3 on the phia, phir and phipp groups match their (Teta - 1)
        ' powers of 0, 1 and 2.
        Errr = Errr - CDec(3 * (C(3, 1) * Volume + Sum + C(3, 10) * Math.Log(Volume)) * ((Teta - 1) ^ 2))

        'Calcul de phi adimmensionel
        Errr = Errr + CDec((C(4, 0) + C(4, 1) * (Volume ^ (-5))) * (22 * Teta ^ (-23) - 23 * Teta ^ (-24)) - C(5, 0) * Math.Log(Teta))

        'Calcul de  phis/phix/bg
        Sum = 0.0

        For i = 0 To 4

            Sum = Sum + CDec((i + 2) * C(6, i) * (Teta ^ (-3 - i)))

        Next

        ' These terms grow as Volume^6 with weights (i + 2) on Teta^(-3-i); for example, i = 0
        ' adds 2·C(6,0)·Teta^-3.
        Errr = Errr + CDec((Volume ^ 6) * Sum)

        'Calcul de phik
        Sum = 0

        For i = 0 To 8

            ' At Teta = 1 only the i = 0 term survives, so this group reduces to C(7,0).
            Sum = Sum + CDec((i + 1) * C(7, i) * ((Teta - 1) ^ i))

        Next

        Errr = Errr - Sum

        ' Uses the same scaling as Entropy2, including the 647.3 divisor, so both regions return
        ' entropy in the same units.
        Entropy3 = Errr * 22120000 * 0.00317D / 647.3D / 1000
    End Function
#End Region
End Class
