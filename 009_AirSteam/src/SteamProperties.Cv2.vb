' Computes the value the code calls Cv from a temperature and a pressure under the IFC-67
' industrial formulation. The temperature is converted, both inputs become the reduced variables
' Theta and Beta, and three closed-form partial derivatives of L2 are combined and scaled. The
' derivatives read values from B2 and BB, and CalculerXX runs on Theta before any of them is
' evaluated. Option Strict Off lets the types mix: Exp and the ^ operator return Double, so each
' expression is computed in Double and implicitly narrowed into its Decimal variable, which caps
' precision at Double and turns a NaN or infinite intermediate into an OverflowException.
Option Strict Off
Option Explicit On

Imports System.Math

Partial Public Class SteamProperties

#Region "IFC-67 Formulation for Industrial Use"

    ''' <summary>
    ''' Builds the result from the three quantities the code names d2L2_dPdT, dL2_dP and d2L2_dP2,
    ''' each written out term by term rather than found numerically. Values read as B2(i, j) for i
    ''' from 0 to 9 multiply the terms, while BB(i, j) for i from 6 to 8 appears only inside
    ''' denominators of the form 1 + Exp(...) × Beta^n × BB(...). Apart from the B2(0, ·) polynomial
    ''' in Theta, temperature enters as Exp(k × 0.7633333333 × (1 − Theta)) with integer k, so at
    ''' Theta = 1 every such factor is 1. Many leading numbers are chain-rule products, e.g. 13 ×
    ''' 0.7633333333 = 9.9233333329 beside the k = 13 exponent.
    ''' </summary>
    Private Function Cv2(ByVal Temperature As Decimal, ByVal Pression As Decimal) As Decimal

        ' The ByVal parameter is overwritten, so the caller's variable keeps its value. From here
        ' on Temperature holds the result of ConvertirCelsiusEnKelvin, and only that converted
        ' value reaches CalculerTeta. Pression gets no such step and goes to CalculerBeta exactly
        ' as passed, so each argument must already be in the units its helper expects; a mismatch
        ' would not fail here but would silently shift Theta or Beta and every term built on them.
        Temperature = ConvertirCelsiusEnKelvin(Temperature)

        'Conversion de la temperature en variable reduite
        Dim Theta As Decimal = CalculerTeta(Temperature)
        'Conversion de la pression en variable reduite
        Dim Beta As Decimal = CalculerBeta(Pression)

        ' BetaL depends only on Theta and appears only as a divisor, raised to the 10th, 11th or
        ' 12th power, in the terms built on the B2(9, ·) sum alongside Beta^9 to Beta^11. Because
        ' ^ yields Double, a zero BetaL gives an infinite or NaN Double rather than an exception
        ' at the division itself. The failure shows up later, as an OverflowException when that
        ' Double is narrowed into a Decimal variable.
        Dim BetaL As Decimal = CalculerBetaL(Theta)
        ' BetaPL also depends only on Theta and enters only the B2(9, ·) terms. In d2L2_dPdT it is
        ' squared over BetaL^12 and also multiplied by 20 × Beta^11 over BetaL^11. In dL2_dP it is
        ' multiplied by 110 × Beta^10 over BetaL^11. The expression for d2L2_dP2 does not use it,
        ' so a change to BetaPL alters the result only through the first two values.
        Dim BetaPL As Decimal = CalculerBetaPL(Theta)
        ' The call is a bare statement, so nothing it returns is used here. Any bearing it has on
        ' the result must come through state it changes. That is why it sits after Theta is known
        ' and before the three expressions below are evaluated; moving it below them would leave
        ' them reading whatever that state held from an earlier call.
        CalculerXX(Theta)

        'Calcul de la derivee partielle seconde de L2
        Dim d2L2_dPdT As Decimal = _
        -B2(0, 0) / Theta + 2 * B2(0, 3) + 6 * Theta * B2(0, 4) _
         + 12 * Theta ^ 2 * B2(0, 5) _
         - Beta * (98.47254443584423 * Exp(13 * 0.7633333333D * (1 - Theta)) * B2(1, 1) _
         + 5.244099999542 * Exp(3 * 0.7633333333D * (1 - Theta)) * B2(1, 2)) _
         - Beta ^ 2 * (188.787599983512 * Exp(18 * 0.7633333333D * (1 - Theta)) * B2(2, 1) _
         + 2.3307111109075556 * Exp(2 * 0.7633333333D * (1 - Theta)) * B2(2, 2) _
         + 0.7633333333 ^ 2 * Exp(0.7633333333D * (1 - Theta)) * B2(2, 3)) _
         - Beta ^ 3 * (188.787599983512 * Exp(18 * 0.7633333333D * (1 - Theta)) * B2(3, 1) _
         + 58.26777777268889 * Exp(10 * 0.7633333333D * (1 - Theta)) * B2(3, 2)) _
         - Beta ^ 4 * (364.17361107930554 * Exp(25 * 0.7633333333D * (1 - Theta)) * B2(4, 1) _
         + 114.20484443447022 * Exp(14 * 0.7633333333D * (1 - Theta)) * B2(4, 2)) _
         - Beta ^ 5 * (596.6620443923342 * Exp(32 * 0.7633333333D * (1 - Theta)) * B2(5, 1) _
         + 456.81937773788087 * Exp(28 * 0.7633333333D * (1 - Theta)) * B2(5, 2) _
         + 335.622399970688 * Exp(24 * 0.7633333333D * (1 - Theta)) * B2(5, 3)) _
         + Beta ^ 11 * (110 * BetaPL ^ 2 / BetaL ^ 12 - 386.2761414 / BetaL ^ 11) _
         * (B2(9, 0) + Exp(0.7633333333D * (1 - Theta)) * B2(9, 1) _
         + Exp(2 * 0.7633333333D * (1 - Theta)) * B2(9, 2) _
         + Exp(3 * 0.7633333333D * (1 - Theta)) * B2(9, 3) _
         + Exp(4 * 0.7633333333D * (1 - Theta)) * B2(9, 4) _
         + Exp(5 * 0.7633333333D * (1 - Theta)) * B2(9, 5) _
         + Exp(6 * 0.7633333333D * (1 - Theta)) * B2(9, 6)) _
         - 1 / BetaL ^ 11 * (20 * Beta ^ 11 * BetaPL _
         * (-0.7633333333 * Exp(0.7633333333D * (1 - Theta)) * B2(9, 1) _
         - 1.5266666666 * Exp(2 * 0.7633333333D * (1 - Theta)) * B2(9, 2) _
         - 2.2899999999 * Exp(3 * 0.7633333333D * (1 - Theta)) * B2(9, 3) _
         - 3.0533333332 * Exp(4 * 0.7633333333D * (1 - Theta)) * B2(9, 4) _
         - 3.8166666665 * Exp(5 * 0.7633333333D * (1 - Theta)) * B2(9, 5) _
         - 4.5799999998 * Exp(6 * 0.7633333333D * (1 - Theta)) * B2(9, 6))) _
         + Beta ^ 11 * (0.7633333333 ^ 2 * Exp(0.7633333333D * (1 - Theta)) * B2(9, 1) _
         + 2.3307111109075556 * Exp(2 * 0.7633333333D * (1 - Theta)) * B2(9, 2) _
         + 5.244099999542 * Exp(3 * 0.7633333333D * (1 - Theta)) * B2(9, 3) _
         + 9.322844443630222 * Exp(4 * 0.7633333333D * (1 - Theta)) * B2(9, 4) _
         + 14.566944443172222 * Exp(5 * 0.7633333333D * (1 - Theta)) * B2(9, 5) _
         + 20.976399998168 * Exp(6 * 0.7633333333D * (1 - Theta)) * B2(9, 6)) _
         / BetaL ^ 10 _
         - Beta ^ 4 * (21.3733333324 * Exp(14 * 0.7633333333D * (1 - Theta)) * Beta ^ 4 _
         * (-9.1599999996 * Exp(12 * 0.7633333333D * (1 - Theta)) * B2(6, 1) _
         - 8.3966666663 * Exp(11 * 0.7633333333D * (1 - Theta)) * B2(6, 2)) * BB(6, 1) _
         / (1 + Exp(14 * 0.7633333333D * (1 - Theta)) * Beta ^ 4 * BB(6, 1)) ^ 2 _
         + (83.905599992672 * Exp(12 * 0.7633333333D * (1 - Theta)) * B2(6, 1) _
         + 70.50401110495356 * Exp(11 * 0.7633333333D * (1 - Theta)) * B2(6, 2)) _
         / (1 + Exp(14 * 0.7633333333D * (1 - Theta)) * Beta ^ 4 * BB(6, 1)) _
         + (Exp(12 * 0.7633333333D * (1 - Theta)) * B2(6, 1) + Exp(11 * 0.7633333333D * (1 - Theta)) * B2(6, 2)) _
         * (228.40968886894044 * Exp(28 * 0.7633333333D * (1 - Theta)) * Beta ^ 8 _
         * BB(6, 1) ^ 2 / (1 + Exp(14 * 0.7633333333D * (1 - Theta)) * Beta ^ 4 * BB(6, 1)) ^ 3 _
         - 114.20484443447022 * Exp(14 * 0.7633333333D * (1 - Theta)) * Beta ^ 4 * BB(6, 1) _
         / (1 + Exp(14 * 0.7633333333D * (1 - Theta)) * Beta ^ 4 * BB(6, 1)) ^ 2)) _
         - Beta ^ 5 * (29.0066666654 * Exp(19 * 0.7633333333D * (1 - Theta)) * Beta ^ 5 _
         * (-18.3199999992 * Exp(24 * 0.7633333333D * (1 - Theta)) * B2(7, 1) _
         - 13.7399999994 * Exp(18 * 0.7633333333D * (1 - Theta)) * B2(7, 2)) * BB(7, 1) _
         / (1 + Exp(19 * 0.7633333333D * (1 - Theta)) * Beta ^ 5 * BB(7, 1)) ^ 2 _
         + (335.622399970688 * Exp(24 * 0.7633333333D * (1 - Theta)) * B2(7, 1) _
         + 188.787599983512 * Exp(18 * 0.7633333333D * (1 - Theta)) * B2(7, 2)) _
         / (1 + Exp(19 * 0.7633333333D * (1 - Theta)) * Beta ^ 5 * BB(7, 1)) _
         + (Exp(24 * 0.7633333333D * (1 - Theta)) * B2(7, 1) + Exp(18 * 0.7633333333D * (1 - Theta)) * B2(7, 2)) _
         * (420.6933555188138 * Exp(38 * 0.7633333333D * (1 - Theta)) * Beta ^ 10 * BB(7, 1) ^ 2 _
         / (1 + Exp(19 * 0.7633333333D * (1 - Theta)) * Beta ^ 5 * BB(7, 1)) ^ 3 _
         - 210.3466777594069 * Exp(19 * 0.7633333333D * (1 - Theta)) * Beta ^ 5 * BB(7, 1) _
         / (1 + Exp(19 * 0.7633333333D * (1 - Theta)) * Beta ^ 5 * BB(7, 1)) ^ 2)) _
         - Beta ^ 6 * (-(2 * Beta ^ 6 * (-18.3199999992 * Exp(24 * 0.7633333333D * (1 - Theta)) * B2(8, 1) _
         - 10.6866666662 * Exp(14 * 0.7633333333D * (1 - Theta)) * B2(8, 2)) _
         * (-41.2199999982 * Exp(54 * 0.7633333333D * (1 - Theta)) * BB(8, 1) _
         - 20.6099999991 * Exp(27 * 0.7633333333D * (1 - Theta)) * BB(8, 2)) _
         / (1 + Beta ^ 6 * (Exp(54 * 0.7633333333D * (1 - Theta)) * BB(8, 1) _
         + Exp(27 * 0.7633333333D * (1 - Theta)) * BB(8, 2))) ^ 2) _
         + (335.622399970688 * Exp(24 * 0.7633333333D * (1 - Theta)) * B2(8, 1) _
         + 114.20484443447022 * Exp(14 * 0.7633333333D * (1 - Theta)) * B2(8, 2)) _
         / (1 + Beta ^ 6 * (Exp(54 * 0.7633333333D * (1 - Theta)) * BB(8, 1) _
         + Exp(27 * 0.7633333333D * (1 - Theta)) * BB(8, 2))) _
         + (Exp(24 * 0.7633333333D * (1 - Theta)) * B2(8, 1) _
         + Exp(14 * 0.7633333333D * (1 - Theta)) * B2(8, 2)) _
         * (2 * Beta ^ 12 * (-41.2199999982 * Exp(54 * 0.7633333333D * (1 - Theta)) * BB(8, 1) _
         - 20.6099999991 * Exp(27 * 0.7633333333D * (1 - Theta)) * BB(8, 2)) ^ 2 _
         / (1 + Beta ^ 6 * (Exp(54 * 0.7633333333D * (1 - Theta)) * BB(8, 1) _
         + Exp(27 * 0.7633333333D * (1 - Theta)) * BB(8, 2))) ^ 3 _
         - Beta ^ 6 * (1699.088399851608 * Exp(54 * 0.7633333333D * (1 - Theta)) * BB(8, 1) _
         + 424.772099962902 * Exp(27 * 0.7633333333D * (1 - Theta)) * BB(8, 2)) _
         / (1 + Beta ^ 6 * (Exp(54 * 0.7633333333D * (1 - Theta)) * BB(8, 1) _
         + Exp(27 * 0.7633333333D * (1 - Theta)) * BB(8, 2))) ^ 2))

        'Calcul de la derivee partielle de L2
        Dim dL2_dP As Decimal = _
        -0.034646148D / Beta _
         + 9.9233333329 * Exp(13 * 0.7633333333D * (1 - Theta)) * B2(1, 1) _
         + 2.2899999999 * Exp(3 * 0.7633333333D * (1 - Theta)) * B2(1, 2) _
         - 2 * Beta * (-13.7399999994 * Exp(18 * 0.7633333333D * (1 - Theta)) * B2(2, 1) _
         - 1.5266666666 * Exp(2 * 0.7633333333D * (1 - Theta)) * B2(2, 2) _
         - 0.7633333333 * Exp(0.7633333333D * (1 - Theta)) * B2(2, 3)) _
         - 3 * Beta ^ 2 * (-13.7399999994 * Exp(18 * 0.7633333333D * (1 - Theta)) * B2(3, 1) _
         - 7.633333333 * Exp(10 * 0.7633333333D * (1 - Theta)) * B2(3, 2)) _
         - 4 * Beta ^ 3 * (-19.0833333325 * Exp(25 * 0.7633333333D * (1 - Theta)) * B2(4, 1) _
         - 10.6866666662 * Exp(14 * 0.7633333333D * (1 - Theta)) * B2(4, 2)) _
         - 5 * Beta ^ 4 * (-24.4266666656 * Exp(32 * 0.7633333333D * (1 - Theta)) * B2(5, 1) _
         - 21.3733333324 * Exp(28 * 0.7633333333D * (1 - Theta)) * B2(5, 2) _
         - 18.3199999992 * Exp(24 * 0.7633333333D * (1 - Theta)) * B2(5, 3)) _
         - 110 * Beta ^ 10 * BetaPL * (B2(9, 0) + Exp(0.7633333333D * (1 - Theta)) * B2(9, 1) _
         + Exp(2 * 0.7633333333D * (1 - Theta)) * B2(9, 2) _
         + Exp(3 * 0.7633333333D * (1 - Theta)) * B2(9, 3) _
         + Exp(4 * 0.7633333333D * (1 - Theta)) * B2(9, 4) _
         + Exp(5 * 0.7633333333D * (1 - Theta)) * B2(9, 5) _
         + Exp(6 * 0.7633333333D * (1 - Theta)) * B2(9, 6)) / BetaL ^ 11 _
         + 11 * Beta ^ 10 * (-0.7633333333 * Exp(0.7633333333D * (1 - Theta)) * B2(9, 1) _
         - 1.5266666666 * Exp(2 * 0.7633333333D * (1 - Theta)) * B2(9, 2) _
         - 2.2899999999 * Exp(3 * 0.7633333333D * (1 - Theta)) * B2(9, 3) _
         - 3.0533333332 * Exp(4 * 0.7633333333D * (1 - Theta)) * B2(9, 4) _
         - 3.8166666665 * Exp(5 * 0.7633333333D * (1 - Theta)) * B2(9, 5) _
         - 4.5799999998 * Exp(6 * 0.7633333333D * (1 - Theta)) * B2(9, 6)) / BetaL ^ 10 _
         + 85.4933333296 * Exp(28 * 0.7633333333D * (1 - Theta)) * Beta ^ 11 _
         * (Exp(12 * 0.7633333333D * (1 - Theta)) * B2(6, 1) _
         + Exp(11 * 0.7633333333D * (1 - Theta)) * B2(6, 2)) * BB(6, 1) ^ 2 _
         / (1 + Exp(14 * 0.7633333333D * (1 - Theta)) * Beta ^ 4 * BB(6, 1)) ^ 3 _
         - 85.4933333296 * Exp(14 * 0.7633333333D * (1 - Theta)) * Beta ^ 7 _
         * (Exp(12 * 0.7633333333D * (1 - Theta)) * B2(6, 1) _
         + Exp(11 * 0.7633333333D * (1 - Theta)) * B2(6, 2)) * BB(6, 1) _
         / (1 + Exp(14 * 0.7633333333D * (1 - Theta)) * Beta ^ 4 * BB(6, 1)) ^ 2 _
         + 4 * Exp(14 * 0.7633333333D * (1 - Theta)) * Beta ^ 7 _
         * (-9.1599999996 * Exp(12 * 0.7633333333D * (1 - Theta)) * B2(6, 1) _
         - 8.3966666663 * Exp(11 * 0.7633333333D * (1 - Theta)) * B2(6, 2)) * BB(6, 1) _
         / (1 + Exp(14 * 0.7633333333D * (1 - Theta)) * Beta ^ 4 * BB(6, 1)) ^ 2 _
         - 4 * Beta ^ 3 * (-9.1599999996 * Exp(12 * 0.7633333333D * (1 - Theta)) * B2(6, 1) _
         - 8.3966666663 * Exp(11 * 0.7633333333D * (1 - Theta)) * B2(6, 2)) _
         / (1 + Exp(14 * 0.7633333333D * (1 - Theta)) * Beta ^ 4 * BB(6, 1)) _
         + 145.033333327 * Exp(38 * 0.7633333333D * (1 - Theta)) * Beta ^ 14 _
         * (Exp(24 * 0.7633333333D * (1 - Theta)) * B2(7, 1) _
         + Exp(18 * 0.7633333333D * (1 - Theta)) * B2(7, 2)) * BB(7, 1) ^ 2 _
         / (1 + Exp(19 * 0.7633333333D * (1 - Theta)) * Beta ^ 5 * BB(7, 1)) ^ 3 _
         - 145.033333327 * Exp(19 * 0.7633333333D * (1 - Theta)) * Beta ^ 9 _
         * (Exp(24 * 0.7633333333D * (1 - Theta)) * B2(7, 1) _
         + Exp(18 * 0.7633333333D * (1 - Theta)) * B2(7, 2)) * BB(7, 1) _
         / (1 + Exp(19 * 0.7633333333D * (1 - Theta)) * Beta ^ 5 * BB(7, 1)) ^ 2 _
         + 5 * Exp(19 * 0.7633333333D * (1 - Theta)) * Beta ^ 9 _
         * (-18.3199999992 * Exp(24 * 0.7633333333D * (1 - Theta)) * B2(7, 1) _
         - 13.7399999994 * Exp(18 * 0.7633333333D * (1 - Theta)) * B2(7, 2)) * BB(7, 1) _
         / (1 + Exp(19 * 0.7633333333D * (1 - Theta)) * Beta ^ 5 * BB(7, 1)) ^ 2 _
         - 5 * Beta ^ 4 * (-18.3199999992 * Exp(24 * 0.7633333333D * (1 - Theta)) * B2(7, 1) _
         - 13.7399999994 * Exp(18 * 0.7633333333D * (1 - Theta)) * B2(7, 2)) _
         / (1 + Exp(19 * 0.7633333333D * (1 - Theta)) * Beta ^ 5 * BB(7, 1)) _
         - 12 * Beta ^ 17 * (Exp(24 * 0.7633333333D * (1 - Theta)) * B2(8, 1) _
         + Exp(14 * 0.7633333333D * (1 - Theta)) * B2(8, 2)) _
         * (Exp(54 * 0.7633333333D * (1 - Theta)) * BB(8, 1) _
         + Exp(27 * 0.7633333333D * (1 - Theta)) * BB(8, 2)) _
         * (-41.2199999982 * Exp(54 * 0.7633333333D * (1 - Theta)) * BB(8, 1) _
         - 20.6099999991 * Exp(27 * 0.7633333333D * (1 - Theta)) * BB(8, 2)) _
         / (1 + Beta ^ 6 * (Exp(54 * 0.7633333333D * (1 - Theta)) * BB(8, 1) _
         + Exp(27 * 0.7633333333D * (1 - Theta)) * BB(8, 2))) ^ 3 _
         + 6 * Beta ^ 11 * (-18.3199999992 * Exp(24 * 0.7633333333D * (1 - Theta)) * B2(8, 1) _
         - 10.6866666662 * Exp(14 * 0.7633333333D * (1 - Theta)) * B2(8, 2)) _
         * (Exp(54 * 0.7633333333D * (1 - Theta)) * BB(8, 1) _
         + Exp(27 * 0.7633333333D * (1 - Theta)) * BB(8, 2)) _
         / (1 + Beta ^ 6 * (Exp(54 * 0.7633333333D * (1 - Theta)) * BB(8, 1) _
         + Exp(27 * 0.7633333333D * (1 - Theta)) * BB(8, 2))) ^ 2 _
         + 12 * Beta ^ 11 * (Exp(24 * 0.7633333333D * (1 - Theta)) * B2(8, 1) _
         + Exp(14 * 0.7633333333D * (1 - Theta)) * B2(8, 2)) _
         * (-41.2199999982 * Exp(54 * 0.7633333333D * (1 - Theta)) * BB(8, 1) _
         - 20.6099999991 * Exp(27 * 0.7633333333D * (1 - Theta)) * BB(8, 2)) _
         / (1 + Beta ^ 6 * (Exp(54 * 0.7633333333D * (1 - Theta)) * BB(8, 1) _
         + Exp(27 * 0.7633333333D * (1 - Theta)) * BB(8, 2))) ^ 2 _
         - 6 * Beta ^ 5 * (-18.3199999992 * Exp(24 * 0.7633333333D * (1 - Theta)) * B2(8, 1) _
         - 10.6866666662 * Exp(14 * 0.7633333333D * (1 - Theta)) * B2(8, 2)) _
         / (1 + Beta ^ 6 * (Exp(54 * 0.7633333333D * (1 - Theta)) * BB(8, 1) _
         + Exp(27 * 0.7633333333D * (1 - Theta)) * BB(8, 2)))

        'Calcul de la derivee partielle seconde de L2 par rapport a la pression
        Dim d2L2_dP2 As Decimal = _
        -(-0.034646148D * Theta / Beta ^ 2) _
         - 2 * (Exp(18 * 0.7633333333D * (1 - Theta)) * B2(2, 1) _
         + Exp(2 * 0.7633333333D * (1 - Theta)) * B2(2, 2) _
         + Exp(0.7633333333D * (1 - Theta)) * B2(2, 3)) _
         - 6 * Beta * (Exp(18 * 0.7633333333D * (1 - Theta)) * B2(3, 1) _
         + Exp(10 * 0.7633333333D * (1 - Theta)) * B2(3, 2)) _
         - 12 * Beta ^ 2 * (Exp(25 * 0.7633333333D * (1 - Theta)) * B2(4, 1) _
         + Exp(14 * 0.7633333333D * (1 - Theta)) * B2(4, 2)) _
         - 20 * Beta ^ 3 * (Exp(32 * 0.7633333333D * (1 - Theta)) * B2(5, 1) _
         + Exp(28 * 0.7633333333D * (1 - Theta)) * B2(5, 2) _
         + Exp(24 * 0.7633333333D * (1 - Theta)) * B2(5, 3)) _
         + 110 * Beta ^ 9 * (B2(9, 0) + Exp(0.7633333333D * (1 - Theta)) * B2(9, 1) _
         + Exp(2 * 0.7633333333D * (1 - Theta)) * B2(9, 2) _
         + Exp(3 * 0.7633333333D * (1 - Theta)) * B2(9, 3) _
         + Exp(4 * 0.7633333333D * (1 - Theta)) * B2(9, 4) _
         + Exp(5 * 0.7633333333D * (1 - Theta)) * B2(9, 5) _
         + Exp(6 * 0.7633333333D * (1 - Theta)) * B2(9, 6)) / BetaL ^ 10 _
         + 32 * Exp(14 * 0.7633333333D * (1 - Theta)) * Beta ^ 6 _
         * (Exp(12 * 0.7633333333D * (1 - Theta)) * B2(6, 1) _
         + Exp(11 * 0.7633333333D * (1 - Theta)) * B2(6, 2)) * BB(6, 1) _
         / (1 + Exp(14 * 0.7633333333D * (1 - Theta)) * Beta ^ 4 * BB(6, 1)) ^ 2 _
         - 12 * Beta ^ 2 * (Exp(12 * 0.7633333333D * (1 - Theta)) * B2(6, 1) _
         + Exp(11 * 0.7633333333D * (1 - Theta)) * B2(6, 2)) _
         / (1 + Exp(14 * 0.7633333333D * (1 - Theta)) * Beta ^ 4 * BB(6, 1)) _
         - Beta ^ 4 * (Exp(12 * 0.7633333333D * (1 - Theta)) * B2(6, 1) _
         + Exp(11 * 0.7633333333D * (1 - Theta)) * B2(6, 2)) _
         * (32 * Exp(28 * 0.7633333333D * (1 - Theta)) * Beta ^ 6 * BB(6, 1) ^ 2 _
         / (1 + Exp(14 * 0.7633333333D * (1 - Theta)) * Beta ^ 4 * BB(6, 1)) ^ 3 _
         - 12 * Exp(14 * 0.7633333333D * (1 - Theta)) * Beta ^ 2 * BB(6, 1) _
         / (1 + Exp(14 * 0.7633333333D * (1 - Theta)) * Beta ^ 4 * BB(6, 1)) ^ 2) _
         + 50 * Exp(19 * 0.7633333333D * (1 - Theta)) * Beta ^ 8 _
         * (Exp(24 * 0.7633333333D * (1 - Theta)) * B2(7, 1) _
         + Exp(18 * 0.7633333333D * (1 - Theta)) * B2(7, 2)) * BB(7, 1) _
         / (1 + Exp(19 * 0.7633333333D * (1 - Theta)) * Beta ^ 5 * BB(7, 1)) ^ 2 _
         - 20 * Beta ^ 3 * (Exp(24 * 0.7633333333D * (1 - Theta)) * B2(7, 1) _
         + Exp(18 * 0.7633333333D * (1 - Theta)) * B2(7, 2)) _
         / (1 + Exp(19 * 0.7633333333D * (1 - Theta)) * Beta ^ 5 * BB(7, 1)) _
         - Beta ^ 5 * (Exp(24 * 0.7633333333D * (1 - Theta)) * B2(7, 1) _
         + Exp(18 * 0.7633333333D * (1 - Theta)) * B2(7, 2)) _
         * (50 * Exp(38 * 0.7633333333D * (1 - Theta)) * Beta ^ 8 * BB(7, 1) ^ 2 _
         / (1 + Exp(19 * 0.7633333333D * (1 - Theta)) * Beta ^ 5 * BB(7, 1)) ^ 3 _
         - 20 * Exp(19 * 0.7633333333D * (1 - Theta)) * Beta ^ 3 * BB(7, 1) _
         / (1 + Exp(19 * 0.7633333333D * (1 - Theta)) * Beta ^ 5 * BB(7, 1)) ^ 2) _
         + 72 * Beta ^ 10 * (Exp(24 * 0.7633333333D * (1 - Theta)) * B2(8, 1) _
         + Exp(14 * 0.7633333333D * (1 - Theta)) * B2(8, 2)) _
         * (Exp(54 * 0.7633333333D * (1 - Theta)) * BB(8, 1) _
         + Exp(27 * 0.7633333333D * (1 - Theta)) * BB(8, 2)) _
         / (1 + Beta ^ 6 * (Exp(54 * 0.7633333333D * (1 - Theta)) * BB(8, 1) _
         + Exp(27 * 0.7633333333D * (1 - Theta)) * BB(8, 2))) ^ 2 _
         - 30 * Beta ^ 4 * (Exp(24 * 0.7633333333D * (1 - Theta)) * B2(8, 1) _
         + Exp(14 * 0.7633333333D * (1 - Theta)) * B2(8, 2)) _
         / (1 + Beta ^ 6 * (Exp(54 * 0.7633333333D * (1 - Theta)) * BB(8, 1) _
         + Exp(27 * 0.7633333333D * (1 - Theta)) * BB(8, 2))) _
         - Beta ^ 6 * (Exp(24 * 0.7633333333D * (1 - Theta)) * B2(8, 1) _
         + Exp(14 * 0.7633333333D * (1 - Theta)) * B2(8, 2)) _
         * (72 * Beta ^ 10 * (Exp(54 * 0.7633333333D * (1 - Theta)) * BB(8, 1) _
         + Exp(27 * 0.7633333333D * (1 - Theta)) * BB(8, 2)) ^ 2 _
         / (1 + Beta ^ 6 * (Exp(54 * 0.7633333333D * (1 - Theta)) * BB(8, 1) _
         + Exp(27 * 0.7633333333D * (1 - Theta)) * BB(8, 2))) ^ 3 _
         - 30 * Beta ^ 4 * (Exp(54 * 0.7633333333D * (1 - Theta)) * BB(8, 1) _
         + Exp(27 * 0.7633333333D * (1 - Theta)) * BB(8, 2)) _
         / (1 + Beta ^ 6 * (Exp(54 * 0.7633333333D * (1 - Theta)) * BB(8, 1) _
         + Exp(27 * 0.7633333333D * (1 - Theta)) * BB(8, 2))) ^ 2)

        'Calcul de Cv a partir des derivees partielles de L2
        Dim CapaciteCv As Decimal
        ' Combines the three values as Theta × (dL2_dP² / d2L2_dP2 − d2L2_dPdT), then scales by
        ' 22120000.0 × 0.00317 / 647.3 / 1000. That factor works out to 70120.4 / 647.3 / 1000 ≈
        ' 0.10833, so a bracket value of 10 gives about 1.0833. The division by d2L2_dP2 runs in
        ' Double because the squared term is Double, so a zero there yields an infinite or NaN
        ' value, and the assignment then throws OverflowException rather than
        ' DivideByZeroException. A zero Beta stops the method earlier, in dL2_dP, whose first term
        ' is a pure Decimal division that throws DivideByZeroException.
        CapaciteCv = (-Theta * d2L2_dPdT + Theta * dL2_dP ^ 2 / d2L2_dP2) * 22120000.0 _
        * 0.00317 / 647.3 / 1000

        ' Every value used here is local, and the method stores nothing in a field. Each call
        ' therefore redoes the whole evaluation from its two arguments, and repeated calls with
        ' the same inputs cost the same each time. Being Private, it is reached only from within
        ' SteamProperties.
        Return CapaciteCv

    End Function
#End Region

End Class
