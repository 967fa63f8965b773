' Evaluates region-dependent steam properties. Gibbs, Helmholtz and Cp each ask Region for a value
' from 1 to 4 at the given temperature and pressure, then hand off to a per-region formula; any
' other region returns Decimal.MaxValue. The per-region Gibbs formulas convert Celsius to Kelvin,
' reduce temperature, pressure or volume, and sum series over the class's indexed coefficient
' tables. Each of them then applies the same final scaling. Helmholtz values subtract a
' pressure-volume term from those Gibbs results, and TemperatureFromEnthalpy inverts the enthalpy
' functions by a numeric search in temperature at fixed pressure.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Imports Microsoft.VisualBasic.MsgBoxResult
Imports Microsoft.VisualBasic.MsgBoxStyle
Imports GalviNor.Units
Imports System.Math
Partial Public Class SteamProperties
    Implements _SteamProperties



    ''' <summary>
    ''' Searches in two phases for the temperature whose computed enthalpy matches Enthalpie at
    ''' pressure Pression. A coarse scan climbs from 0 in steps of Pas until the enthalpy first
    ''' reaches or passes the target. A refinement then halves the step each pass and moves toward
    ''' the target. m is reset between phases because the refinement uses it as the halving
    ''' exponent. If no scanned temperature reaches the target, the first loop never ends.
    ''' </summary>
    Public Function TemperatureFromEnthalpy(ByVal Enthalpie As Decimal, ByVal Pression As Decimal) As Decimal Implements _SteamProperties.TemperatureFromEnthalpy
        Dim m As Integer = 0
        ' Coarse step, and also the base of every refinement step, Pas / 2 ^ m.
        Dim Pas As Decimal = 10
        Dim Temperature As Decimal = 0
        Dim Enthalpie1 As Decimal

        ' Saturation temperature at this pressure, used only to choose which enthalpy formula
        ' applies to each trial temperature.
        Dim TvapEnthalpie As Decimal = SaturationTemperature(Pression)


        Do
            m = m + 1

            Temperature = Temperature + Pas

            ' When Proportion of the saturation temperature and the trial temperature exceeds
            ' 0.01, the general enthalpy is used with the volume at that point; otherwise the
            ' saturated-gas enthalpy, which takes temperature only.
            If Proportion(TvapEnthalpie, Temperature) > 0.01 Then
                Enthalpie1 = Enthalpy(Temperature, Pression, Volume(Temperature, Pression))
            Else 'Zone de saturation
                Enthalpie1 = EnthalpyGasSaturatedSurCritic(Temperature, VolumeGasSaturatedSurCritic(Temperature))
            End If

        Loop Until Enthalpie1 - Enthalpie >= 0
        ' Backs off half a coarse step, into the last bracket. Example: if the scan first passes
        ' the target at 120, refinement starts at 115 and moves by 5, then 2.5, then 1.25 and so
        ' on.
        Temperature = Temperature - Pas / 2

        m = 0
        ' The condition 1 is always True, so only the two Exit While statements below end this
        ' loop.
        While 1
            m = m + 1

            If Proportion(TvapEnthalpie, Temperature) > 0.01 Then
                Enthalpie1 = Enthalpy(Temperature, Pression, Volume(Temperature, Pression))
            Else 'Zone de saturation
                Enthalpie1 = EnthalpyGasSaturatedSurCritic(Temperature, VolumeGasSaturatedSurCritic(Temperature))
            End If


            ' Converged once Proportion of the target and the computed enthalpy drops below 1e-7.
            If Proportion(Enthalpie, Enthalpie1) < 0.0000001 Then Exit While

            ' 2 ^ m is a Double, so the step is computed in Double and converted back to Decimal.
            ' Once it is too small for Decimal it becomes 0, and the search returns the current
            ' temperature without meeting the tolerance.
            Dim Pas1 As Decimal = Pas / 2 ^ m
            If Pas1 = 0 Then Exit While 'Résolution non atteinte
            ' Moves down when the computed enthalpy is above the target and up otherwise, which
            ' assumes enthalpy rises with temperature at fixed pressure.
            If Enthalpie1 - Enthalpie > 0 Then
                Temperature = Temperature - Pas1
            Else
                Temperature = Temperature + Pas1
            End If
        End While

        Return Temperature

    End Function

    ''' <summary>
    ''' The Volume argument reaches only regions 3 and 4; regions 1 and 2 work from temperature and
    ''' pressure alone.
    ''' </summary>
    Public Function Gibbs(ByVal Temperature As Decimal, ByVal Pression As Decimal, ByVal Volume As Decimal) As Decimal Implements _SteamProperties.Gibbs
        Dim Region As Decimal = Me.Region(Temperature, Pression)
        If Region = 1 Then Return Gibbs1(Temperature, Pression)
        If Region = 2 Then Return Gibbs2(Temperature, Pression)
        If Region = 3 Then Return Gibbs3(Temperature, Pression, Volume)
        If Region = 4 Then Return Gibbs4(Temperature, Pression, Volume)
        ' Callers must test for this marker of a region outside 1 to 4 rather than treat it as an
        ' energy.
        Return Decimal.MaxValue
    End Function

    ''' <summary>
    ''' Takes no volume: each per-region Helmholtz function computes its own from temperature and
    ''' pressure.
    ''' </summary>
    Public Function Helmholtz(ByVal Temperature As Decimal, ByVal Pression As Decimal) As Decimal Implements _SteamProperties.Helmholtz
        Dim Region As Decimal = Me.Region(Temperature, Pression)
        If Region = 1 Then Return Helmholtz1(Temperature, Pression)
        If Region = 2 Then Return Helmholtz2(Temperature, Pression)
        If Region = 3 Then Return Helmholtz3(Temperature, Pression)
        If Region = 4 Then Return Helmholtz4(Temperature, Pression)
        Return Decimal.MaxValue
    End Function

    ''' <summary>
    ''' Region 1 Gibbs energy. Temperature is overwritten with the reduced temperature, and Teta
    ''' holds the reduced pressure from CalculerBeta; every term below uses these reduced values.
    ''' </summary>
    Private Function Gibbs1(ByVal Temperature As Decimal, ByVal Pression As Decimal) As Decimal
        Temperature = CalculerTeta(ConvertirCelsiusEnKelvin(Temperature))
        Dim Teta As Decimal = CalculerBeta(Pression)

        Dim Y As Decimal = CalculerY(Temperature)
        Dim Z As Decimal = CalculerZ(Temperature, Teta)
        Dim Sum As Decimal

        ' Log and ^ work in Double, so these terms lose Decimal precision. A reduced temperature
        ' of zero or below makes Log return NaN or negative infinity, and the conversion back to
        ' Decimal then throws OverflowException.
        Gibbs1 = A(0) * Temperature * (1 - Log(Temperature))

        For i = 1 To 10
            Sum = Sum + A(i) * Temperature ^ (i - 1)
        Next
        Gibbs1 = Gibbs1 + Sum

        ' The exponent equals 12/17.
        Gibbs1 = Gibbs1 + CDec(A(11) * Z ^ 0.7058823529411765 * 17 * (Z / 29 - Y / 12))

        Gibbs1 = Gibbs1 + CDec((A(12) + A(13) * Temperature + A(14) * Temperature ^ 2 + A(15) * (B(6) - Temperature) ^ 10 + A(16) * (B(7) + Temperature ^ 19) ^ -1) * Teta)

        Gibbs1 = Gibbs1 - CDec((B(8) + Temperature ^ 11) ^ -1 * (A(17) * Teta + A(18) * Teta ^ 2 + A(19) * Teta ^ 3))

        Gibbs1 = Gibbs1 - CDec(A(20) * Temperature ^ 18 * (B(9) + Temperature ^ 2) * ((B(10) + Teta) ^ -3 + B(11) * Teta))

        Gibbs1 = Gibbs1 + CDec(A(21) * (B(12) - Temperature) * Teta ^ 3)

        Gibbs1 = Gibbs1 + CDec(A(22) * Temperature ^ -20 * Teta ^ 4)

        ' 22120000 × 0.00317 = 70120.4, and dividing by 1000 gives an overall factor of 70.1204 on
        ' the dimensionless sum; Gibbs2, Gibbs3 and Gibbs4 end with the same scaling.
        Gibbs1 = Gibbs1 * 22120000 * 0.00317D
        Gibbs1 = Gibbs1 / 1000

    End Function

    ''' <summary>
    ''' Region 2 Gibbs energy, with the same name reuse as Gibbs1. SommeX is raised to the exponents
    ''' Z(i, j) and X(i, j), and n(i) and l(i) give the number of terms in each row.
    ''' </summary>
    Private Function Gibbs2(ByVal Temperature As Decimal, ByVal Pression As Decimal) As Decimal
        Dim Sum As Decimal, reSum As Decimal, i As Integer, j As Integer


        Temperature = CalculerTeta(ConvertirCelsiusEnKelvin(Temperature))
        Dim Teta As Decimal = CalculerBeta(Pression)
        Dim ThetaL As Decimal = CalculerBetaL(Temperature)


        Dim ThetaPrim As Decimal = CalculerBetaPL(Temperature)
        Dim SommeX As Decimal = CalculerXX(Temperature)

        ' A zero reduced pressure makes Log return negative infinity, and the Decimal conversion
        ' then throws.
        Gibbs2 = 4.260321148D * Temperature * Log(Teta)


        Gibbs2 = Gibbs2 + CDec(B2(0, 0) * Temperature * (1 - Log(Temperature)))

        For i = 1 To 5
            Sum = Sum + B2(0, i) * Temperature ^ (i - 1)
        Next
        Gibbs2 = Gibbs2 + Sum

        Sum = 0

        ' Rows 1 to 5 of B2 form a polynomial in the reduced pressure, with row i multiplied by
        ' Teta ^ i.
        For i = 1 To 5
            reSum = 0
            For j = 1 To n(i)
                reSum = reSum + B2(i, j) * SommeX ^ Z(i, j)
            Next
            Sum = Sum + Teta ^ i * reSum
        Next
        Gibbs2 = Gibbs2 - Sum
        Sum = 0

        For i = 6 To 8
            reSum = 0
            Dim reSum2 As Decimal = 0
            For j = 1 To n(i)
                reSum = reSum + B2(i, j) * SommeX ^ Z(i, j)
            Next
            For j = 1 To l(i)
                reSum2 = reSum2 + BB(i, j) * SommeX ^ X(i, j)
            Next
            ' Rows 6 to 8 are rational terms: 2 - i yields Teta ^ -4, ^ -5 and ^ -6, and the
            ' divisor adds the BB series in SommeX.
            Sum = Sum + reSum / (Teta ^ (2 - i) + reSum2)
        Next
        Gibbs2 = Gibbs2 - Sum
        Sum = 0

        For i = 0 To 6
            Sum = Sum + B2(9, i) * SommeX ^ i
        Next
        ' Row 9 of B2 holds seven coefficients, indices 0 to 6, for a polynomial in SommeX scaled
        ' by Teta and by (Teta / ThetaL) ^ 10.
        Gibbs2 = Gibbs2 + CDec(Teta * (Teta / ThetaL) ^ 10 * Sum)

        Gibbs2 = Gibbs2 * 22120000 * 0.00317D
        Gibbs2 = Gibbs2 / 1000

    End Function

    ''' <summary>
    ''' Region 3 Gibbs energy from temperature and a supplied volume; here Teta is the reduced
    ''' temperature. The result has the form f − V·∂f/∂V: everything before the multiplication by
    ''' Volume collects negated volume derivatives of the Volume series added afterwards.
    ''' </summary>
    Private Function Gibbs3(ByVal Temperature As Decimal, ByVal Pression As Decimal, ByVal Volume As Decimal) As Decimal
        Dim Sum As Decimal, i As Integer
        Temperature = ConvertirCelsiusEnKelvin(Temperature)
        Dim Teta As Decimal = CalculerTeta(Temperature)
        Dim Beta As Decimal = CalculerBeta(Pression)
        ' A zero or negative reduced volume makes the ^ -i powers or Log infinite or NaN, and
        ' converting that to Decimal throws.
        Volume = Volume / 0.00317D

        Sum = 0


        For i = 2 To 11
            ' (1 - i)·V ^ -i is the derivative of V ^ (1 - i), the term added for the same
            ' coefficient after the multiplication by Volume.
            Sum = Sum + (1 - i) * C(0, i) * Volume ^ -i
        Next
        Gibbs3 = -(C(0, 1) + Sum + C(0, 12) * Volume ^ -1)

        Sum = 0

        For i = 2 To 6
            Sum = Sum + (1 - i) * C(1, i) * Volume ^ -i
        Next
        Gibbs3 = Gibbs3 - CDec((C(1, 1) + Sum + C(1, 7) * Volume ^ -1) * (Teta - 1))


        Sum = 0

        For i = 2 To 7
            Sum = Sum + (1 - i) * C(2, i) * Volume ^ -i
        Next
        Gibbs3 = Gibbs3 - CDec((C(2, 1) + Sum + C(2, 8) * Volume ^ -1) * (Teta - 1) ^ 2)


        Sum = 0

        For i = 2 To 9
            Sum = Sum + (1 - i) * C(3, i) * Volume ^ -i
        Next
        Gibbs3 = Gibbs3 - CDec((C(3, 1) + Sum + C(3, 10) * Volume ^ -1) * (Teta - 1) ^ 3)


        Gibbs3 = Gibbs3 + CDec(5 * C(4, 1) * Volume ^ -6 * Teta ^ -23 * (Teta - 1))

        Sum = 0

        For i = 0 To 4
            Sum = Sum + C(6, i) * Teta ^ (-2 - i)
        Next
        Gibbs3 = Gibbs3 - CDec(6 * Volume ^ 5 * Sum)

        ' Turns the negated derivative into −V·∂f/∂V before f itself is added.
        Gibbs3 = Gibbs3 * Volume

        ' From here on come the terms of f: series in Volume and Log(Volume) weighted by powers of
        ' (Teta - 1), then terms in Teta alone.
        Gibbs3 = Gibbs3 + (C(0, 0) + C(0, 1) * Volume)

        Sum = 0

        For i = 2 To 11
            Sum = Sum + C(0, i) * Volume ^ (1 - i)
        Next
        Gibbs3 = Gibbs3 + Sum + CDec(C(0, 12) * Log(Volume))

        Sum = 0

        For i = 2 To 6
            Sum = Sum + C(1, i) * Volume ^ (1 - i)
        Next
        Gibbs3 = Gibbs3 + CDec((C(1, 1) * Volume + Sum + C(1, 7) * Log(Volume)) * (Teta - 1))

        Sum = 0

        For i = 2 To 7
            Sum = Sum + C(2, i) * Volume ^ (1 - i)
        Next
        Gibbs3 = Gibbs3 + CDec((C(2, 1) * Volume + Sum + C(2, 8) * Log(Volume)) * (Teta - 1) ^ 2)

        Sum = 0

        For i = 2 To 9
            Sum = Sum + C(3, i) * Volume ^ (1 - i)
        Next
        Gibbs3 = Gibbs3 + CDec((C(3, 1) * Volume + Sum + C(3, 10) * Log(Volume)) * (Teta - 1) ^ 3)

        Gibbs3 = Gibbs3 + CDec((C(4, 0) + C(4, 1) * Volume ^ -5) * Teta ^ -12 * (Teta - 1))

        Gibbs3 = Gibbs3 + CDec(C(5, 0) * Teta * Log(Teta))

        Sum = 0

        For i = 0 To 4
            Sum = Sum + C(6, i) * Teta ^ (-2 - i)
        Next
        Gibbs3 = Gibbs3 + CDec(Volume ^ 6 * Sum)

        Sum = 0

        For i = 0 To 8
            Sum = Sum + C(7, i) * (Teta - 1) ^ (i + 1)
        Next
        Gibbs3 = Gibbs3 + Sum

        Gibbs3 = Gibbs3 * 22120000 * 0.00317D
        Gibbs3 = Gibbs3 / 1000

    End Function


    ''' <summary>
    ''' Region 4 Gibbs energy. It shares the region 3 series and adds D-table terms weighted by
    ''' powers of Kab. Temperature holds the reduced temperature, and Gibbs4 first collects the
    ''' negated volume-derivative part, later turned into Beta.
    ''' </summary>
    Private Function Gibbs4(ByVal Temperature As Decimal, ByVal Pression As Decimal, ByVal Volume As Decimal) As Decimal
        Dim Sum As Decimal, SumTheta As New Decimal, SumBeta As New Decimal, i As Integer, j As Integer
        Temperature = CalculerTeta(ConvertirCelsiusEnKelvin(Temperature))
        Dim Teta As Decimal = CalculerBeta(Pression)
        ' 623.15 goes straight to CalculerTeta, so it is taken as Kelvin with no Celsius
        ' conversion.
        Dim ThetaAB As Decimal = CalculerTeta(623.15D)
        Volume = Volume / 0.00317D

        Dim Alfa As Decimal, Beta As Decimal

        ' Kab is 0 when the reduced temperature is 1, and 1 when it equals ThetaAB.
        Dim Kab As Decimal = (1 - Temperature) / (1 - ThetaAB)


        Sum = 0

        For i = 2 To 11
            Sum = Sum + CDec((1 - i) * C(0, i) * Volume ^ -i)
        Next
        Gibbs4 = -(C(0, 1) + Sum + C(0, 12) * Volume ^ -1)


        Sum = 0

        For i = 2 To 6
            Sum = Sum + CDec((1 - i) * C(1, i) * Volume ^ -i)
        Next
        Gibbs4 = Gibbs4 - CDec((C(1, 1) + Sum + C(1, 7) * Volume ^ -1) * (Temperature - 1))


        Sum = 0

        For i = 2 To 7
            Sum = Sum + CDec((1 - i) * C(2, i) * Volume ^ -i)
        Next
        Gibbs4 = Gibbs4 - CDec((C(2, 1) + Sum + C(2, 8) * Volume ^ -1) * (Temperature - 1) ^ 2)


        Sum = 0

        For i = 2 To 9
            Sum = Sum + CDec((1 - i) * C(3, i) * Volume ^ -i)
        Next
        Gibbs4 = Gibbs4 - CDec((C(3, 1) + Sum + C(3, 10) * Volume ^ -1) * (Temperature - 1) ^ 3)

        Gibbs4 = Gibbs4 + CDec(5 * C(4, 1) * Volume ^ -6 * Temperature ^ -23 * (Temperature - 1))

        Sum = 0

        For i = 0 To 4
            Sum = Sum + CDec(C(6, i) * Temperature ^ (-2 - i))
        Next
        Gibbs4 = Gibbs4 - CDec(6 * Volume ^ 5 * Sum)

        Sum = 0

        ' Sum is reset for each row i and collected into SumTheta. Each j·D(i, j)·V ^ (-j - 1) is
        ' the negated volume derivative of D(i, j)·V ^ -j, so the j = 0 term is always zero.
        For i = 0 To 4
            Sum = 0
            For j = 0 To 4
                Sum = Sum + CDec(j * D(i, j) * Kab ^ i * Volume ^ (-j - 1))
            Next
            SumTheta = SumTheta + Sum
        Next
        Gibbs4 = Gibbs4 + SumTheta

        Sum = 0

        ' The derivative of D(5, j)·V ^ j is j·D(5, j)·V ^ (j - 1), matching the Kab ^ 32 series
        ' added at the end.
        For j = 0 To 2
            Sum = Sum + CDec(j * D(5, j) * Volume ^ (j - 1))
        Next
        Gibbs4 = Gibbs4 - CDec(Kab ^ 32 * Sum)


        'Partie Thêta-----------------------
        Alfa = C(0, 0) + C(0, 1) * Volume

        Sum = 0

        For i = 2 To 11
            Sum = Sum + CDec(C(0, i) * Volume ^ (1 - i))
        Next
        Alfa = Alfa + Sum + CDec(C(0, 12) * Log(Volume))


        Sum = 0

        For i = 2 To 6
            Sum = Sum + CDec(C(1, i) * Volume ^ (1 - i))
        Next
        Alfa = Alfa + CDec((C(1, 1) * Volume + Sum + C(1, 7) * Log(Volume)) * (Temperature - 1))

        Sum = 0

        For i = 2 To 7
            Sum = Sum + CDec(C(2, i) * Volume ^ (1 - i))
        Next
        Alfa = Alfa + CDec((C(2, 1) * Volume + Sum + C(2, 8) * Log(Volume)) * (Temperature - 1) ^ 2)

        Sum = 0

        For i = 2 To 9
            Sum = Sum + CDec(C(3, i) * Volume ^ (1 - i))
        Next
        Alfa = Alfa + CDec((C(3, 1) * Volume + Sum + C(3, 10) * Log(Volume)) * (Temperature - 1) ^ 3)

        Alfa = Alfa + CDec((C(4, 0) + C(4, 1) * Volume ^ -5) * Temperature ^ -12 * (Temperature - 1))

        Alfa = Alfa + CDec(C(5, 0) * Temperature * Log(Temperature))

        Sum = 0

        For i = 0 To 4
            Sum = Sum + CDec(C(6, i) * Temperature ^ (-2 - i))
        Next
        Alfa = Alfa + CDec(Volume ^ 6 * Sum)


        Sum = 0

        For i = 0 To 8
            Sum = Sum + CDec(C(7, i) * (Temperature - 1) ^ (i + 1))
        Next
        Alfa = Alfa + Sum

        ' Gibbs4 still holds only the derivative part, so Beta becomes −V·∂f/∂V in reduced volume.
        Beta = Gibbs4 * Volume

        Sum = 0

        ' Adds the D series for rows 3 and 4 as plain powers of volume, weighted by Kab ^ i.
        For i = 3 To 4
            SumBeta = 0
            For j = 0 To 4
                SumBeta = SumBeta + CDec(D(i, j) * (Kab ^ i) * Volume ^ (-j))
            Next
            Sum = Sum + SumBeta
        Next
        Gibbs4 = Alfa + Beta + Sum


        Sum = 0

        For i = 0 To 2
            Sum = Sum + CDec(D(5, i) * Volume ^ i)
        Next
        Gibbs4 = Gibbs4 + CDec(Kab ^ 32 * Sum)

        Gibbs4 = Gibbs4 * 22120000 * 0.00317D
        Gibbs4 = Gibbs4 / 1000
    End Function

    ''' <summary>
    ''' Subtracts 100 × pressure × volume from the Gibbs value, with the volume from Volume at the
    ''' same state; for example, pressure 10 and volume 0.001 subtract 1.
    ''' </summary>
    Private Function Helmholtz1(ByVal Temperature As Decimal, ByVal Pression As Decimal) As Decimal
        Return Gibbs1(Temperature, Pression) - 100 * Pression * Volume(Temperature, Pression)
    End Function

    Private Function Helmholtz2(ByVal Temperature As Decimal, ByVal Pression As Decimal) As Decimal
        Return Gibbs2(Temperature, Pression) - 100 * Pression * Volume(Temperature, Pression)
    End Function

    Private Function Helmholtz3(ByVal Temperature As Decimal, ByVal Pression As Decimal) As Decimal
        ' The same computed volume feeds both the Gibbs formula and the subtracted term, evaluated
        ' by two separate Volume calls.
        Return Gibbs3(Temperature, Pression, Volume(Temperature, Pression)) - 100 * Pression * Volume(Temperature, Pression)
    End Function

    Private Function Helmholtz4(ByVal Temperature As Decimal, ByVal Pression As Decimal) As Decimal
        Return Gibbs4(Temperature, Pression, Volume(Temperature, Pression)) - 100 * Pression * Volume(Temperature, Pression)
    End Function

    ''' <summary>
    ''' Same dispatch as Gibbs: Decimal.MaxValue for an unknown region, and the volume passed only
    ''' to regions 3 and 4.
    ''' </summary>
    Public Function Cp(ByVal Temperature As Decimal, ByVal Pression As Decimal, ByVal Volume As Decimal) As Decimal Implements _SteamProperties.Cp
        Dim Region As Decimal = Me.Region(Temperature, Pression)
        If Region = 1 Then Return Cp1(Temperature, Pression)
        If Region = 2 Then Return Cp2(Temperature, Pression)
        If Region = 3 Then Return Cp3(Temperature, Pression, Volume)
        If Region = 4 Then Return Cp4(Temperature, Pression, Volume)
        Return Decimal.MaxValue
    End Function

End Class
