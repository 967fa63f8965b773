' Computes water and steam properties with the IAPWS-97 style equations named in the file's
' comments. Enthalpy3 and Enthalpy4 turn a Celsius temperature and a specific volume into an
' enthalpy. Volume4 searches for a specific volume that matches a temperature and a pressure. Each
' method converts the temperature with ConvertirCelsiusEnKelvin, gets Tau from CalculerTeta, works
' on the volume as a multiple of 0.00317, and sums series built from entries of C and D. Volume4
' multiplies its result by the same 0.00317 that the enthalpy methods divide by, so its output is
' on the scale they take as input. Option Strict Off is relied on, since ^ and System.Math.Log
' yield Double values that are narrowed back to Decimal implicitly.
Option Strict Off
Option Explicit On

Partial Public Class SteamProperties

#Region "IAPWS-97 Formulation "

    ''' <summary>
    ''' Gamma1 is built as a polynomial in Tau − 1: a base term, then groups multiplied by (Tau −
    ''' 1), (Tau − 1)^2 and (Tau − 1)^3, then Tau^-22, Tau^-23, Volume^6 and C(7, i) terms. Volume
    ''' must be positive, because Log of zero or of a negative number gives infinity or NaN, and
    ''' converting that to Decimal throws OverflowException.
    ''' </summary>
    Private Function Enthalpy3(ByVal Temperature As Decimal, ByVal Volume As Decimal) As Decimal
        '==========================================================================================================================================
        ' The common region 3 to the fundamental equation for specific Gybbs Free enegy of water and steam as reported in the The international
        ' Association for the Properties of Water and Steam as reported in IAPWS-97 and the explicit equation for specific enthalpy

        Dim Tau, Temperatur, Gamma1, Gamma2, Gamma3 As Decimal
        Dim i As Integer
        ' Rho is the divisor that puts the incoming volume on the scale the series use; the same
        ' 0.00317 appears again in the final scaling.
        Const Rho As Decimal = 0.00317D
        Gamma2 = 0

        ' Temperature is ByVal, so converting it to Kelvin in place leaves the caller's value
        ' unchanged; Tau is derived from the Kelvin value.
        Temperature = ConvertirCelsiusEnKelvin(Temperature)

        Tau = CalculerTeta(Temperature)
        ' From here Volume is a multiple of Rho: an input of 0.00634 becomes 2.
        Volume = Volume / Rho

        Dim Sum1 As Decimal
        Sum1 = 0
        ' The index starts at 2 so Volume ^ (1 − i) gives negative powers: for i = 2 the term is 2
        ' × C(0, 2) / Volume.
        For i = 2 To 11
            Sum1 = Sum1 + i * C(0, i) * Volume ^ (1 - i)
        Next

        Dim Sum2 As Decimal
        Sum2 = 0
        For i = 2 To 6
            Sum2 = Sum2 + C(1, i) * Volume ^ (1 - i)
        Next

        ' Base term with no Tau dependence: constants, a linear Volume term, the two sums and a
        ' Log(Volume) term.
        Gamma1 = C(0, 0) - C(0, 12) - C(5, 0) - C(1, 1) * Volume + Sum1 - Sum2 + (C(0, 12) - C(1, 7)) * System.Math.Log(Volume)

        Sum1 = 0
        For i = 2 To 6
            Sum1 = Sum1 + (i - 1) * C(1, i) * Volume ^ (1 - i)
        Next

        Sum2 = 0
        For i = 2 To 7
            Sum2 = Sum2 + C(2, i) * Volume ^ (1 - i)
        Next

        Gamma1 = Gamma1 + (-C(1, 7) - C(5, 0) - (C(1, 1) + 2 * C(2, 1)) * Volume + Sum1 - 2 * Sum2 - 2 * C(2, 8) * System.Math.Log(Volume)) * (Tau - 1)


        Sum1 = 0
        For i = 2 To 7
            Sum1 = Sum1 + (i - 2) * C(2, i) * Volume ^ (1 - i)
        Next
        Sum2 = 0
        For i = 2 To 9
            Sum2 = Sum2 + (C(3, i)) * Volume ^ (1 - i)
        Next

        Gamma1 = Gamma1 + (-C(2, 8) - (2 * C(2, 1) + 3 * C(3, 1)) * Volume + Sum1 - 3 * Sum2 - (C(2, 8) + 3 * C(3, 10)) * System.Math.Log(Volume)) * (Tau - 1) ^ 2

        ' Gamma2 is used here only as an accumulator. The weight (i − 3) makes the i = 3 term
        ' vanish and the i = 2 term negative.
        Gamma2 = 0
        For i = 2 To 9
            Gamma2 = Gamma2 + (i - 3) * C(3, i) * Volume ^ (1 - i)
        Next


        Gamma1 = Gamma1 + (-C(3, 10) - 3 * C(3, 1) * Volume + Gamma2 - 2 * C(3, 10) * System.Math.Log(Volume)) * (Tau - 1) ^ 3

        Sum1 = 0
        For i = 0 To 4
            ' Powers run from Tau^-2 to Tau^-6, and the weight (i − 3) zeroes the i = 3 term.
            Sum1 = Sum1 + (i - 3) * C(6, i) * Tau ^ (-2 - i)
        Next
        Sum2 = 0
        For i = 0 To 8
            ' For i = 0 the term is just C(7, 0), since both 1 + 0 × Tau and (Tau − 1)^0 equal 1,
            ' even when Tau is exactly 1.
            Sum2 = Sum2 + C(7, i) * (1 + i * Tau) * (Tau - 1) ^ i
        Next

        Gamma1 = Gamma1 + (23 * C(4, 0) + 28 * C(4, 1) * Volume ^ (-5)) * Tau ^ (-22) - (24 * C(4, 0) + 29 * C(4, 1) * Volume ^ (-5)) * Tau ^ (-23) + Volume ^ 6 * Sum1 - Sum2

        ' The scale factor is 22120000 × 0.00317 / 1000 = 70.1204.
        Enthalpy3 = Gamma1 * 22120000 * 0.00317D / 1000
    End Function
    ''' <summary>
    ''' Finds the scaled volume at which F1 reaches Beta from CalculerBeta(Pression). It uses a
    ''' coarse forward march, then halving steps, and returns the volume times 0.00317. Both loops
    ''' recompute F1 identically from the current Volume, Tau and F2.
    ''' </summary>
    Private Function Volume4(ByVal Temperature As Decimal, ByVal Pression As Decimal) As Decimal

        '==========================================================================================================================================
        ' The common region 4 to the fundamental equation for specific Gybbs Free enegy of water and steam as reported in the The international
        ' Association for the Properties of Water and Steam as reported in IAPWS-97 and the explicit equationfor specific volume

        Dim Constant As Decimal
        Dim i, j As Integer

        Dim Volume, F1, F2 As Decimal
        Temperature = ConvertirCelsiusEnKelvin(Temperature)

        If Temperature <= 647.3D And Pression * 100000 < 22120000 Then SaturationTemperature((Pression))

        ' The march starts from 0.4 with a step of 0.01. The first value evaluated is 0.41,
        ' because the step is added before F1 is computed.
        Volume = 0.4D
        Dim DeltaVolume As Decimal = 0.01D
        Dim Tau, TauStar, Beta, Fi, FiStar As Decimal

        Tau = CalculerTeta(Temperature)

        ' TauStar comes from a fixed 623.15 K. F2 = (1 − Tau)/(1 − TauStar) weights the D terms
        ' and appears as F2 ^ 32.
        TauStar = CalculerTeta(623.15D)    '623.15 K

        Beta = CalculerBeta(Pression)

        Fi = 1 - Tau
        FiStar = 1 - TauStar

        F2 = Fi / FiStar
        Dim Sum1, Sum2 As Decimal
        Dim VolumeCounter As Integer
        Dim DensiteCounter As Integer
        VolumeCounter = 0
        ' The loop stops at the first step where F1 no longer exceeds Beta. For example, if that
        ' happens on the third pass, Volume is 0.43.
        Do
            VolumeCounter = VolumeCounter + 1
            Volume = Volume + DeltaVolume
            Sum1 = 0
            For i = 2 To 11               '////////////////////////////////////Partie 1 de Phi Gamma
                Sum1 = Sum1 + C(0, i) * (1 - i) * (Volume ^ -i)
            Next
            F1 = -(C(0, 1) + Sum1 + C(0, 12) * (Volume ^ -1))
            Sum1 = 0
            For i = 2 To 6                '////////////////////////////////////Partie 1 de Phi Beta
                Sum1 = Sum1 + C(1, i) * (1 - i) * (Volume ^ -i)
            Next
            F1 = F1 - (C(1, 1) + Sum1 + C(1, 7) * (Volume ^ -1)) * (Tau - 1)
            Sum1 = 0
            For i = 2 To 7             '///////////////////////////////////Partie 2 de Phi Beta
                Sum1 = Sum1 + C(2, i) * (1 - i) * (Volume ^ -i)
            Next
            F1 = F1 - (C(2, 1) + Sum1 + C(2, 8) * (Volume ^ -1)) * (Tau - 1) ^ 2
            Sum1 = 0
            For i = 2 To 9             '///////////////////////////////////Partie 3 de Phi Beta
                Sum1 = Sum1 + C(3, i) * (1 - i) * (Volume ^ -i)
            Next
            F1 = F1 - (C(3, 1) + Sum1 + C(3, 10) * (Volume ^ -1)) * (Tau - 1) ^ 3

            F1 = F1 + 5 * C(4, 1) * (Volume ^ -6) * (Tau ^ -23) * (Tau - 1)
            Sum1 = 0
            For i = 0 To 4          '///////////////////////////////////Partie 1 de Phi Tau
                Sum1 = Sum1 + C(6, i) * (Tau ^ (-2 - i))
            Next
            F1 = F1 - 6 * (Volume ^ 5) * Sum1
            Sum1 = 0
            For i = 0 To 4          '///////////////////////////////////Partie 1 de Psi
                Sum2 = 0
                For j = 0 To 4
                    Sum2 = Sum2 + j * D(i, j) * (F2 ^ i) * (Volume ^ (-j - 1))
                Next
                Sum1 = Sum1 + Sum2
            Next
            F1 = F1 + Sum1
            Sum1 = 0
            For i = 0 To 2        '///////////////////////////////////Partie 2 de Psi
                Sum1 = Sum1 + i * D(5, i) * (Volume ^ (i - 1))
            Next
            F1 = F1 - (F2 ^ 32) * Sum1

        Loop While (Beta - F1) < 0
        ' Backing off half a step starts the refinement at the midpoint of the last interval,
        ' 0.425 in that example, so the crossing lies within ±0.005 of it.
        Volume = Volume - DeltaVolume / 2
        VolumeCounter = 0
        ' Each pass moves Volume by 0.01 / 2^n: 0.005, then 0.0025, and so on. When Beta − F1 is
        ' positive the volume goes down; otherwise it goes up.
        Do
            VolumeCounter = VolumeCounter + 1
            Sum1 = 0
            For i = 2 To 11               '////////////////////////////////////Partie 1 de Phi Gamma
                Sum1 = Sum1 + C(0, i) * (1 - i) * (Volume ^ -i)
            Next
            F1 = -(C(0, 1) + Sum1 + C(0, 12) * (Volume ^ -1))
            Sum1 = 0
            For i = 2 To 6                '////////////////////////////////////Partie 1 de Phi Beta
                Sum1 = Sum1 + C(1, i) * (1 - i) * (Volume ^ -i)
            Next
            F1 = F1 - (C(1, 1) + Sum1 + C(1, 7) * (Volume ^ -1)) * (Tau - 1)
            Sum1 = 0
            For i = 2 To 7            '///////////////////////////////////Partie 2 de Phi Beta
                Sum1 = Sum1 + C(2, i) * (1 - i) * (Volume ^ -i)
            Next
            F1 = F1 - (C(2, 1) + Sum1 + C(2, 8) * (Volume ^ -1)) * (Tau - 1) ^ 2
            Sum1 = 0
            For i = 2 To 9             '///////////////////////////////////Partie 3 de Phi Beta
                Sum1 = Sum1 + C(3, i) * (1 - i) * (Volume ^ -i)
            Next
            F1 = F1 - (C(3, 1) + Sum1 + C(3, 10) * (Volume ^ -1)) * (Tau - 1) ^ 3

            F1 = F1 + 5 * C(4, 1) * (Volume ^ -6) * (Tau ^ -23) * (Tau - 1)
            Sum1 = 0
            For i = 0 To 4          '///////////////////////////////////Partie 1 de Phi Tau
                Sum1 = Sum1 + C(6, i) * (Tau ^ (-2 - i))
            Next
            F1 = F1 - 6 * (Volume ^ 5) * Sum1

            Sum1 = 0
            For i = 0 To 4          '///////////////////////////////////Partie 1 de Psi
                Sum2 = 0
                For j = 0 To 4
                    Sum2 = Sum2 + j * D(i, j) * (F2 ^ i) * (Volume ^ (-j - 1))
                Next
                Sum1 = Sum1 + Sum2
            Next
            F1 = F1 + Sum1
            Sum1 = 0

            For i = 0 To 2        '///////////////////////////////////Partie 2 de Psi
                Sum1 = Sum1 + i * D(5, i) * (Volume ^ (i - 1))
            Next
            F1 = F1 - (F2 ^ 32) * Sum1

            ' Exits only when F1 is below Beta by less than 1E-5 relative. For example, Beta = 2
            ' and F1 = 1.99999 gives 0.000005, which is accepted; an F1 slightly above Beta never
            ' satisfies this test.
            If Beta > F1 And (Beta - F1) / Beta < 0.00001 Then Exit Do
            ' 2 ^ VolumeCounter is a Double. Once the quotient drops below Decimal's smallest
            ' nonzero value, 1E-28, it converts to 0. That happens after about 87 halvings, and
            ' the next line then ends the loop even if the tolerance was never met.
            Constant = DeltaVolume / (2 ^ VolumeCounter)
            If Constant = 0 Then Exit Do
            If (Beta - F1) > 0 Then
                Volume = Volume - Constant
            Else
                Volume = Volume + Constant
            End If
        Loop
        ' Scales the result back by the same 0.00317 the enthalpy methods divide by.
        Volume4 = Volume * 0.00317D
    End Function

    '==========================================================================================================================================
    ' The common region 4 to the fundamental equation for specific Gybbs Free enegy of water and steam as reported in the The international
    ' Association for the Properties of Water and Steam as reported in IAPWS-97 and the explicit equation for specific enthalpy
    Private Function Enthalpy4(ByVal Temperature As Decimal, ByVal Volume As Decimal) As Decimal

        ' Gamma collects the same Tau-polynomial terms as Enthalpy3, then adds two groups built
        ' from D and Beta.
        Dim Gamma As Decimal
        Dim i, j As Integer
        Dim Sum1, Sum2 As Decimal

        Temperature = ConvertirCelsiusEnKelvin(Temperature)

        Dim Tau, TauStar, Beta, Fi, FiStar As Decimal

        Tau = CalculerTeta(Temperature)

        TauStar = CalculerTeta(623.15D)    '623.15 K

        Fi = 1 - Tau
        FiStar = 1 - TauStar
        ' Beta here holds (1 − Tau)/(1 − TauStar), the quantity Volume4 calls F2, not a value from
        ' CalculerBeta.
        Beta = Fi / FiStar
        ' Puts the volume on the same 0.00317 scale as Enthalpy3; a zero or negative volume makes
        ' the later Log calls fail as described there.
        Volume = Volume / 0.00317D

        Sum1 = 0
        For i = 2 To 11               '////////////////////////////////////Partie 1 de Phi Gamma
            Sum1 = Sum1 + C(0, i) * i * (Volume ^ (1 - i))
        Next
        Sum2 = 0
        For i = 2 To 6                '////////////////////////////////////Partie 1 de Phi Beta
            Sum2 = Sum2 + C(1, i) * (Volume ^ (1 - i))
        Next
        Gamma = C(0, 0) - C(0, 12) - C(5, 0) - C(1, 1) * Volume + Sum1 - Sum2 + (C(0, 12) - C(1, 7)) * System.Math.Log(Volume)

        Sum1 = 0
        For i = 2 To 6
            Sum1 = Sum1 + (i - 1) * C(1, i) * Volume ^ (1 - i)
        Next

        Sum2 = 0
        For i = 2 To 7
            Sum2 = Sum2 + C(2, i) * Volume ^ (1 - i)
        Next

        Gamma = Gamma + (-C(1, 7) - C(5, 0) - (C(1, 1) + 2 * C(2, 1)) * Volume + Sum1 - 2 * Sum2 - 2 * C(2, 8) * System.Math.Log(Volume)) * (Tau - 1)

        Sum1 = 0
        For i = 2 To 7
            Sum1 = Sum1 + (i - 2) * C(2, i) * Volume ^ (1 - i)
        Next
        Sum2 = 0
        For i = 2 To 9
            Sum2 = Sum2 + (C(3, i)) * Volume ^ (1 - i)
        Next

        Gamma = Gamma + (-C(2, 8) - (2 * C(2, 1) + 3 * C(3, 1)) * Volume + Sum1 - 3 * Sum2 - (C(2, 8) + 3 * C(3, 10)) * System.Math.Log(Volume)) * (Tau - 1) ^ 2

        Sum1 = 0
        For i = 2 To 9
            Sum1 = Sum1 + (i - 3) * C(3, i) * Volume ^ (1 - i)
        Next

        Gamma = Gamma + (-C(3, 10) - 3 * C(3, 1) * Volume + Sum1 - 2 * C(3, 10) * System.Math.Log(Volume)) * (Tau - 1) ^ 3

        Sum1 = 0
        For i = 0 To 4
            Sum1 = Sum1 + (i - 3) * C(6, i) * Tau ^ (-2 - i)
        Next

        Sum2 = 0
        For i = 0 To 8
            Sum2 = Sum2 + C(7, i) * (1 + i * Tau) * (Tau - 1) ^ i
        Next

        Gamma = Gamma + (23 * C(4, 0) + 28 * C(4, 1) * Volume ^ (-5)) * Tau ^ (-22) - (24 * C(4, 0) + 29 * C(4, 1) * Volume ^ (-5)) * Tau ^ (-23) + Volume ^ 6 * Sum1 - Sum2

        '///////////////////////////////////Partie 2 de Phi Beta
        Sum1 = 0
        ' Only rows 3 and 4 of D are used here. Each term's factor is ((1 − i + j) × Beta + i/(1 −
        ' TauStar)) × Beta^(i − 1) × Volume^-j; for i = 3 and j = 4 this is (2 × Beta + 3/(1 −
        ' TauStar)) × Beta^2 / Volume^4.
        For i = 3 To 4
            Sum2 = 0
            For j = 0 To 4
                Sum2 = Sum2 + D(i, j) * (((1 - i + j) * Beta) + (i / (1 - TauStar))) * (Beta ^ (i - 1)) * (Volume ^ -j)
            Next
            Sum1 = Sum1 + Sum2
        Next
        Gamma = Gamma + Sum1

        Sum1 = 0
        ' D(5, j) terms grow as Volume^j and are multiplied by Beta^31 afterwards. For j = 0 the
        ' factor is 31 × Beta − 32/(1 − TauStar).
        For j = 0 To 2
            Sum1 = Sum1 + D(5, j) * ((31 + j) * Beta - (32 / (1 - TauStar))) * Volume ^ j
        Next
        Gamma = Gamma - Beta ^ 31 * Sum1

        ' Same 70.1204 scale factor as Enthalpy3, so the two enthalpies come out in the same
        ' units.
        Enthalpy4 = Gamma * 22120000 * 0.00317D / 1000

    End Function


#End Region

End Class
