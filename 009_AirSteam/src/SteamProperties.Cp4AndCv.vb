' Computes water's heat capacities. Cp4 gives the isobaric value for region 4, and Cv picks a
' region-specific routine for the isochoric value. Cp4 converts the temperature to Kelvin, reduces
' it through CalculerTeta, and divides the volume by 0.00317. It then evaluates three long sums
' built from the class's C and D coefficient tables and combines them into one result in
' kJ/(kg.K). Cv asks Region for a region number from temperature and pressure and forwards to Cv1,
' Cv2, Cv3 or Cv4. Option Strict Off lets the Decimal inputs mix with the Double results of ^ and
' Math.Log, and each sum is brought back to Decimal with CDec.
Option Strict Off
Option Explicit On
Imports GalviNor.Units
Imports System.Math
Imports System.Decimal
Imports System.Convert
Imports System.String
Imports GalviNor

Partial Public Class SteamProperties

#Region "Variables Privées"

#End Region

#Region "Fonctions Privées"

    ''' <summary>
    ''' Définit la fonction Cp pour la région 4.
    ''' </summary>
    ''' <param name="Temperature">
    ''' La température de l'eau, en Celsius
    ''' </param>
    ''' <param name="Pression">
    ''' La pression du point, en MPa
    ''' </param>
    ''' <param name="Volume">
    ''' Le volume massique de l'eau. en m3/kg
    ''' </param>
    ''' <returns>
    ''' La chaleur massique de l'eau à la pression et à la température demandée, soit un Decimal, en kJ/(kg.K)
    ''' </returns>
    ''' <remarks></remarks>
    Private Function Cp4(ByVal Temperature As Decimal, ByVal Pression As Decimal, ByVal Volume As Decimal) As Decimal
        ' Temperature is ByVal, so converting it to Kelvin here leaves the caller's Celsius value
        ' unchanged. Every later step works in Kelvin.
        Temperature = Me.ConvertirCelsiusEnKelvin(Temperature)
        ' These three sums are evaluated independently and are only combined at the end. Fpi0T is
        ' weighted by -Teta, and FpiT is squared and divided by FpiTpi.
        Dim Fpi0T, FpiT, FpiTpi As Decimal

        ' Teta is the reduced temperature that every term below is built on. Any term divided by a
        ' power of Teta, such as the Teta ^ 25 in the C(4, ·) part, fails if Teta is zero.
        Dim Teta As Decimal = Me.CalculerTeta(Temperature)
        ' Pi0 is 623.15 / 647.3, about 0.96269, so 1 - Pi0 is about 0.03731. Every D term divides
        ' by a power of this small gap, up to (1 - Pi0) ^ 32, which makes the D(5, ·) terms very
        ' sensitive to Teta.
        Dim Pi0 As Decimal = 623.15D / 647.3D
        ' The sums below spell out (1 - Teta) / (1 - Pi0) explicitly, so they never read this
        ' variable.
        Dim Pi As Decimal = (1 - Teta) / (1 - Pi0)

        'J'exprime le volume en volume réduit
        Volume = Volume / 0.00317D

        'Calcul de Fpi0T
        With Me
            ' Each D(3, k) and D(4, k) term is divided by Volume ^ k for k = 0 to 4, while the
            ' D(5, ·) terms form a quadratic in Volume. The C(2, ·) and C(3, ·) groups include
            ' Math.Log(Volume), so the reduced volume must be strictly positive. A zero or
            ' negative volume yields a non-finite Double that CDec cannot convert, and the call
            ' fails instead of returning a value. For example, a specific volume of 0.00634 m3/kg
            ' arrives here as 2, and the D(3, 2) term is then divided by 4 times (1 - Pi0) ^ 3.
            Fpi0T = CDec(6 * (1 - Teta) * D(3, 0) / (1 - Pi0) ^ 3 + _
                    6 * (1 - Teta) * D(3, 1) / ((1 - Pi0) ^ 3 * Volume) + _
                    6 * (1 - Teta) * D(3, 2) / ((1 - Pi0) ^ 3 * Volume ^ 2) + _
                    6 * (1 - Teta) * D(3, 3) / ((1 - Pi0) ^ 3 * Volume ^ 3) + _
                    6 * (1 - Teta) * D(3, 4) / ((1 - Pi0) ^ 3 * Volume ^ 4) + _
                    12 * (1 - Teta) ^ 2 * D(4, 0) / (1 - Pi0) ^ 4 + _
                    12 * (1 - Teta) ^ 2 * D(4, 1) / ((1 - Pi0) ^ 4 * Volume) + _
                    12 * (1 - Teta) ^ 2 * D(4, 2) / ((1 - Pi0) ^ 4 * Volume ^ 2) + _
                    12 * (1 - Teta) ^ 2 * D(4, 3) / ((1 - Pi0) ^ 4 * Volume ^ 3) + _
                    12 * (1 - Teta) ^ 2 * D(4, 4) / ((1 - Pi0) ^ 4 * Volume ^ 4) + _
                    992 * (1 - Teta) ^ 30 * (D(5, 0) + Volume * D(5, 1) + Volume ^ 2 * D(5, 2)) / (1 - Pi0) ^ 32 + _
                    ((552 * (-1 + Teta) / Teta ^ 25 - 46 / Teta ^ 24) * (C(4, 0) + C(4, 1) / Volume ^ 5) + _
                    C(5, 0) / Teta + _
                    Volume ^ 6 * (6 * C(6, 0) / Teta ^ 4 + 12 * C(6, 1) / Teta ^ 5 + 20 * C(6, 2) / Teta ^ 6 + 30 * C(6, 3) / Teta ^ 7 + 42 * C(6, 4) / Teta ^ 8) + _
                    2 * C(7, 1) + _
                    6 * (-1 + Teta) * C(7, 2) + _
                    12 * (-1 + Teta) ^ 2 * C(7, 3) + _
                    20 * (-1 + Teta) ^ 3 * C(7, 4) + _
                    30 * (-1 + Teta) ^ 4 * C(7, 5) + _
                    42 * (-1 + Teta) ^ 5 * C(7, 6) + _
                    56 * (-1 + Teta) ^ 6 * C(7, 7) + _
                    72 * (-1 + Teta) ^ 7 * C(7, 8) + _
                    2 * (Volume * C(2, 1) + _
                         C(2, 2) / Volume + _
                         C(2, 3) / Volume ^ 2 + _
                         C(2, 4) / Volume ^ 3 + _
                         C(2, 5) / Volume ^ 4 + _
                         C(2, 6) / Volume ^ 5 + _
                         C(2, 7) / Volume ^ 6 + _
                         C(2, 8) * Math.Log(Volume)) + _
                    6 * (-1 + Teta) * (Volume * C(3, 1) + _
                         C(3, 2) / Volume + _
                         C(3, 3) / Volume ^ 2 + _
                         C(3, 4) / Volume ^ 3 + _
                         C(3, 5) / Volume ^ 4 + _
                         C(3, 6) / Volume ^ 5 + _
                         C(3, 7) / Volume ^ 6 + _
                         C(3, 8) / Volume ^ 7 + _
                         C(3, 9) / Volume ^ 8 + _
                         C(3, 10) * Math.Log(Volume))))

            'Calcul de Fpi'dT
            FpiT = CDec(3 * (1 - Teta) ^ 2 * D(3, 1) / ((1 - Pi0) ^ 3 * Volume ^ 2) + _
                   6 * (1 - Teta) ^ 2 * D(3, 2) / ((1 - Pi0) ^ 3 * Volume ^ 3) + _
                   9 * (1 - Teta) ^ 2 * D(3, 3) / ((1 - Pi0) ^ 3 * Volume ^ 4) + _
                   12 * (1 - Teta) ^ 2 * D(3, 4) / ((1 - Pi0) ^ 3 * Volume ^ 5) + _
                   4 * (1 - Teta) ^ 3 * D(4, 1) / ((1 - Pi0) ^ 4 * Volume ^ 2) + _
                   8 * (1 - Teta) ^ 3 * D(4, 2) / ((1 - Pi0) ^ 4 * Volume ^ 3) + _
                   12 * (1 - Teta) ^ 3 * D(4, 3) / ((1 - Pi0) ^ 4 * Volume ^ 4) + _
                   16 * (1 - Teta) ^ 3 * D(4, 4) / ((1 - Pi0) ^ 4 * Volume ^ 5) - _
                   32 * (1 - Teta) ^ 31 * (D(5, 1) + 2 * Volume * D(5, 2)) / (1 - Pi0) ^ 32 + _
                   (C(1, 1) - C(1, 2) / Volume ^ 2 - 2 * C(1, 3) / Volume ^ 3 - 3 * C(1, 4) / Volume ^ 4 - 4 * _
                   C(1, 5) / Volume ^ 5 - 5 * C(1, 6) / Volume ^ 6 + C(1, 7) / Volume + _
                   2 * (-1 + Teta) * (C(2, 1) - C(2, 2) / Volume ^ 2 - 2 * C(2, 3) / Volume ^ 3 - 3 * C(2, 4) / Volume ^ 4 - _
                   4 * C(2, 5) / Volume ^ 5 - 5 * C(2, 6) / Volume ^ 6 - 6 * C(2, 7) / Volume ^ 7 + C(2, 8) / Volume) + _
                   3 * (-1 + Teta) ^ 2 * (C(3, 1) - C(3, 2) / Volume ^ 2 - 2 * C(3, 3) / Volume ^ 3 - 3 * C(3, 4) / Volume ^ 4 - _
                   4 * C(3, 5) / Volume ^ 5 - 5 * C(3, 6) / Volume ^ 6 - 6 * C(3, 7) / Volume ^ 7 - 7 * C(3, 8) / Volume ^ 8 - _
                   8 * C(3, 9) / Volume ^ 9 + C(3, 10) / Volume) + _
                   115 * (-1 + Teta) * C(4, 1) / (Volume ^ 6 * Teta ^ 24) - 5 * C(4, 1) / (Volume ^ 6 * Teta ^ 23) + _
                   6 * Volume ^ 5 * (-(2 * C(6, 0) / Teta ^ 3) - 3 * C(6, 1) / Teta ^ 4 - 4 * C(6, 2) / Teta ^ 5 - _
                   5 * C(6, 3) / Teta ^ 6 - 6 * C(6, 4) / Teta ^ 7)))

            'Calcul de Fpi'2T
            FpiTpi = CDec(2 * (1 - Teta) ^ 3 * D(3, 1) / ((1 - Pi0) ^ 3 * Volume ^ 3) + _
                     6 * (1 - Teta) ^ 3 * D(3, 2) / ((1 - Pi0) ^ 3 * Volume ^ 4) + _
                     12 * (1 - Teta) ^ 3 * D(3, 3) / ((1 - Pi0) ^ 3 * Volume ^ 5) + _
                     20 * (1 - Teta) ^ 3 * D(3, 4) / ((1 - Pi0) ^ 3 * Volume ^ 6) + _
                     2 * (1 - Teta) ^ 4 * D(4, 1) / ((1 - Pi0) ^ 4 * Volume ^ 3) + _
                     6 * (1 - Teta) ^ 4 * D(4, 2) / ((1 - Pi0) ^ 4 * Volume ^ 4) + _
                     12 * (1 - Teta) ^ 4 * D(4, 3) / ((1 - Pi0) ^ 4 * Volume ^ 5) + _
                     20 * (1 - Teta) ^ 4 * D(4, 4) / ((1 - Pi0) ^ 4 * Volume ^ 6) + _
                     2 * (1 - Teta) ^ 32 * D(5, 2) / (1 - Pi0) ^ 32 + _
                     (2 * C(0, 2) / Volume ^ 3 + 6 * C(0, 3) / Volume ^ 4 + _
                                12 * C(0, 4) / Volume ^ 5 + _
                                20 * C(0, 5) / Volume ^ 6 + _
                                30 * C(0, 6) / Volume ^ 7 + _
                                42 * C(0, 7) / Volume ^ 8 + _
                                56 * C(0, 8) / Volume ^ 9 + _
                                72 * C(0, 9) / Volume ^ 10 + 90 * C(0, 10) / Volume ^ 11 + _
                                110 * C(0, 11) / Volume ^ 12 - C(0, 12) / Volume ^ 2 + _
                                (-1 + Teta) * (2 * C(1, 2) / Volume ^ 3 + _
                                6 * C(1, 3) / Volume ^ 4 + _
                                12 * C(1, 4) / Volume ^ 5 + _
                                20 * C(1, 5) / Volume ^ 6 + _
                                30 * C(1, 6) / Volume ^ 7 - _
                                C(1, 7) / Volume ^ 2) + _
                                (-1 + Teta) ^ 2 * (2 * C(2, 2) / Volume ^ 3 + _
                                6 * C(2, 3) / Volume ^ 4 + _
                                12 * C(2, 4) / Volume ^ 5 + _
                                20 * C(2, 5) / Volume ^ 6 + _
                                30 * C(2, 6) / Volume ^ 7 + _
                                42 * C(2, 7) / Volume ^ 8 - _
                                C(2, 8) / Volume ^ 2) + _
                                (-1 + Teta) ^ 3 * (2 * C(3, 2) / Volume ^ 3 + _
                                6 * C(3, 3) / Volume ^ 4 + _
                                12 * C(3, 4) / Volume ^ 5 + _
                                20 * C(3, 5) / Volume ^ 6 + _
                                30 * C(3, 6) / Volume ^ 7 + _
                                42 * C(3, 7) / Volume ^ 8 + _
                                56 * C(3, 8) / Volume ^ 9 + _
                                72 * C(3, 9) / Volume ^ 10 - C(3, 10) / Volume ^ 2) + _
                                30 * (-1 + Teta) * C(4, 1) / (Volume ^ 7 * Teta ^ 23) + _
                                30 * Volume ^ 4 * (C(6, 0) / Teta ^ 2 + _
                                C(6, 1) / Teta ^ 3 + _
                                C(6, 2) / Teta ^ 4 + _
                                C(6, 3) / Teta ^ 5 + _
                                C(6, 4) / Teta ^ 6)))

        End With

        ' The reduced combination is scaled by 22120000 * 0.00317 / 647.3 / 1000, about 0.10833.
        ' For example, a bracket value of 50 gives roughly 5.42 kJ/(kg.K). If FpiTpi is zero, the
        ' division has no finite result and CDec fails.
        Cp4 = CDec((-Teta * Fpi0T + Teta * FpiT ^ 2 / FpiTpi) * 22120000.0 * 0.00317 / 647.3 / 1000)

        ' The function name was assigned just above, so this returns the same value. The Pression
        ' argument does not enter the calculation.
        Return Cp4

    End Function

    ''' <summary>
    ''' Définit la fonction Cv selon la région.
    ''' </summary>
    ''' <param name="Temperature">
    ''' La température de l'eau, en Celsius.
    ''' </param>
    ''' <param name="Pression">
    ''' La pression du point en MPa.
    ''' </param>
    ''' <param name="Volume">
    ''' Le volume massique de l'eau, en m3/kg.
    ''' </param>
    ''' <returns>
    ''' Le Cv de l'eau aux conditions demandées, soit un Decimal, en kJ(kg.K).
    ''' </returns>
    ''' <remarks>
    ''' La détermination de la région passe par le calcul de ce volume dans le SteamProperties.
    ''' </remarks>
    Public Function Cv(ByVal Temperature As Decimal, ByVal Pression As Decimal, ByVal Volume As Decimal) As Decimal

        ' Region is computed from temperature and pressure only, so the Volume argument has no
        ' effect on which branch is taken.
        Dim Region As Decimal = Me.Region(Temperature, Pression)

        ' The regions are tested in order 1 to 4, and only the first match is used. Region is held
        ' as a Decimal, so these comparisons are exact numeric equality.
        If Region = 1 Then
            ' Cv1 takes only temperature and pressure, so the Volume argument is ignored in region
            ' 1.
            Cv = CDec(Cv1(Temperature, Pression))
        ElseIf Region = 2 Then
            ' As in region 1, Cv2 is called without the Volume argument.
            Cv = CDec(Cv2(Temperature, Pression))
        ElseIf Region = 3 Then
            ' Region 3 needs the caller's specific volume in m3/kg, because Cv3 receives it
            ' alongside temperature and pressure.
            Cv = CDec(Cv3(Temperature, Pression, Volume))
        ElseIf Region = 4 Then
            ' Cv4 also receives the caller's volume, in line with Cp4, which divides it by 0.00317
            ' before use.
            Cv = CDec(Cv4(Temperature, Pression, Volume))
        Else
            ' Any region number other than 1 to 4 returns Decimal.MaxValue instead of raising an
            ' error. Callers must test for this value before using the result.
            Cv = Decimal.MaxValue
        End If

        ' Every branch above assigns Cv, so the returned value always comes from one of the four
        ' routines or from the MaxValue fallback.
        Return Cv

    End Function

#End Region

End Class
