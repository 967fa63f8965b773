' Computes steam quantities from reduced-variable series and inverts them with one shared search
' pattern. Entropy4 sums a series in a reduced volume and two temperature ratios, using C(row, k)
' terms and the D table. Vfsat5 and Vgsat5 find the reduced volume where a similar series PhiI
' meets BetaK. Temp, Pis and TemperatureFromEntropy invert Entropy, Enthalpy and the saturated-gas
' functions for a target value. Each search marches upward by a fixed step until the error changes
' sign, then steps back half a step. It then halves the step on each pass until a relative
' tolerance is met, the step converts to zero as a Decimal, or a pass cap is reached.
Imports Units

Partial Public Class SteamProperties

    ''' <summary>
    ''' Entropy4 reads this two-dimensional table from rows 3 to 5 and Vfsat5 from rows 0 to 5, with
    ''' columns up to 4. It must hold entries up to D(5, 4) before either function runs, or the
    ''' reads fail.
    ''' </summary>
    Dim D(,) As Decimal

    ''' <summary>
    ''' Volume is divided by 0.00317 to give a reduced value, and the series is scaled by a fixed
    ''' factor at the end. Volume must be positive, because the code takes Math.Log(Volume) and
    ''' negative powers of it, and Teta0 must be positive for Math.Log(Teta0).
    ''' </summary>
    Private Function Entropy4(ByVal Temperature As Decimal, ByVal Volume As Decimal) As Decimal

        Temperature = ConvertirCelsiusEnKelvin(Temperature)

        Dim J, K As Integer
        Dim Phi0d, Phisr1, Phisr As Decimal
        Dim Teta0 = CalculerTeta(Temperature)
        Dim Teta0C = CalculerTeta(623.15D)
        ' Tau0 is 0 when Teta0 is 1 and 1 when the converted Temperature is 623.15. Teta0C must
        ' differ from 1, since it is the denominator.
        Dim Tau0 = (1 - Teta0) / (1 - Teta0C)

        ' Vfsat5 and Vgsat5 return their reduced volumes multiplied by the same 0.00317, so a
        ' volume from them maps back to the same reduced value here.
        Volume = Volume / 0.00317D

        ' Phisr1 is scratch space reused for every partial sum, so each group must reset it first,
        ' or one group's terms leak into the next.
        Phisr1 = 0
        For K = 2 To 6
            Phisr1 += CDec(C(1, K) * Volume ^ (1 - K))
        Next K
        Phi0d = -(C(1, 1) * Volume + Phisr1 + C(1, 7) * Math.Log(Volume) + C(5, 0))

        Phisr1 = 0
        For K = 2 To 7
            Phisr1 += CDec(C(2, K) * Volume ^ (1 - K))
        Next K
        ' Each C row r adds its volume group times -r(Teta0 - 1)^(r-1), so row 1 has no Teta0
        ' factor, row 2 has (Teta0 - 1) and row 3 has (Teta0 - 1)^2.
        Phi0d += CDec(-2 * (C(2, 1) * Volume + Phisr1 + C(2, 8) * Math.Log(Volume)) * (Teta0 - 1))

        Phisr1 = 0
        For K = 2 To 9
            Phisr1 += CDec(C(3, K) * Volume ^ (1 - K))
        Next K
        Phi0d += CDec(-3 * (C(3, 1) * Volume + Phisr1 + C(3, 10) * Math.Log(Volume)) * (Teta0 - 1) ^ 2)

        ' C(5, 0) enters twice: once as a constant inside the row 1 group, and once times
        ' Math.Log(Teta0) in this line.
        Phi0d += CDec((C(4, 0) + C(4, 1) * Volume ^ -5) * (22 * Teta0 ^ -23 - 23 * Teta0 ^ -24) - C(5, 0) * Math.Log(Teta0))

        Phisr1 = 0
        For K = 0 To 4
            Phisr1 += CDec((K + 2) * C(6, K) * Teta0 ^ (-3 - K))
        Next K
        Phi0d += CDec(Volume ^ 6 * Phisr1)

        Phisr1 = 0
        For K = 0 To 8
            Phisr1 += CDec((K + 1) * C(7, K) * (Teta0 - 1) ^ K)
        Next K
        Phi0d += -Phisr1


        ' For K = 3 and 4, each D(K, J) is weighted by K Tau0^(K-1) Volume^(-J), so column J = 0
        ' gives a term free of Volume.
        Phisr1 = 0
        For K = 3 To 4
            Dim Somme As Decimal
            Somme = 0
            For J = 0 To 4
                Somme += CDec(K * D(K, J) * Tau0 ^ (K - 1) * Volume ^ (-J))
            Next J
            Phisr1 += Somme
        Next K
        Dim Phis1, Phis2 As Decimal
        Phis1 = Phisr1


        Phisr1 = 0
        For K = 0 To 2
            Phisr1 += CDec(D(5, K) * Volume ^ K)
        Next K
        Phis2 = 32 * Tau0 ^ 31 * Phisr1
        ' Both Tau0 groups are divided by (1 - Teta0C), the same denominator used to build Tau0.
        Phisr = (Phis1 + Phis2) / (1 - Teta0C)

        Phi0d += Phisr
        ' The fixed factor is 22120000 * 0.00317 / 647.3 / 1000, about 0.1083, so a sum Phi0d of 1
        ' returns about 0.1083.
        Entropy4 = Phi0d * 22120000D * 0.00317D / 647.3D / 1000D

        Return Entropy4

    End Function


#Region "GasSaturatedSurCritic"


    ''' <summary>
    ''' Starting at reduced volume 0.4 and stepping by P = 0.01, this finds where PhiI first drops
    ''' to BetaK or below, then returns that V times 0.00317.
    ''' </summary>
    Private Function Vfsat5(ByVal Temperature As Decimal) As Decimal

        Dim J As Integer
        Dim I As Integer
        Dim PhiI As Decimal
        Dim PhiIr As Decimal
        Dim PhiIND1 As Decimal
        Dim K As Integer
        Dim V As Decimal
        V = 0.4
        Dim P As Decimal
        P = 0.01

        Temperature = ConvertirCelsiusEnKelvin(Temperature)
        Dim Teta As Decimal
        Teta = CalculerTeta(Temperature)
        Dim TetaC As Decimal
        TetaC = CalculerTeta(623.15D)
        Dim Tau As Decimal
        Tau = (1 - Teta) / (1 - TetaC)
        Dim BetaK As Decimal
        BetaK = CalculerBetaK(Teta)

        ' V is raised before each evaluation, so the first probe is 0.41. If PhiI is already at or
        ' below BetaK there, the march stops at once.
        Do
            J += 1
            V += P

            PhiIr = 0
            For I = 2 To 11
                PhiIr += CDec((1 - I) * C(0, I) * V ^ (-I))
            Next I
            PhiI = -(C(0, 1) + PhiIr + C(0, 12) * V ^ -1)

            PhiIr = 0
            For I = 2 To 6
                PhiIr += CDec((1 - I) * C(1, I) * V ^ (-I))
            Next I
            PhiI += CDec(-(C(1, 1) + PhiIr + C(1, 7) * V ^ -1) * (Teta - 1))

            PhiIr = 0
            For I = 2 To 7
                PhiIr += CDec((1 - I) * C(2, I) * V ^ (-I))
            Next I
            PhiI += CDec(-(C(2, 1) + PhiIr + C(2, 8) * V ^ -1) * (Teta - 1) ^ 2)

            PhiIr = 0
            For I = 2 To 9
                PhiIr += CDec((1 - I) * C(3, I) * V ^ (-I))
            Next I
            PhiI += CDec(-(C(3, 1) + PhiIr + C(3, 10) * V ^ -1) * (Teta - 1) ^ 3)

            PhiI += CDec(5 * C(4, 1) * V ^ -6 * Teta ^ -23 * (Teta - 1))

            PhiIr = 0
            For I = 0 To 4
                PhiIr += CDec(C(6, I) * Teta ^ (-2 - I))
            Next I
            PhiI += CDec(-6 * V ^ 5 * PhiIr)

            ' The factor K makes every K = 0 term zero, so column 0 of D rows 0 to 4 never affects
            ' PhiI.
            PhiIr = 0
            For I = 0 To 4
                PhiIND1 = 0
                For K = 0 To 4
                    PhiIND1 += CDec(K * D(I, K) * Tau ^ I * V ^ (-K - 1))
                Next K
                PhiIr = PhiIr + PhiIND1
            Next I

            PhiI = PhiI + PhiIr

            PhiIr = 0
            ' The I = 0 term is zero here as well, so only D(5, 1) and D(5, 2) contribute.
            For I = 0 To 2
                PhiIr += CDec(I * D(5, I) * V ^ (I - 1))
            Next I

            PhiI += CDec(-Tau ^ 32 * PhiIr)

        Loop While (BetaK - PhiI) < 0

        ' Stepping back half a step puts V midway between the last probe with PhiI above BetaK and
        ' the first probe at or below it.
        V -= P / 2
        J = 0

        ' This loop repeats the march's series term by term. Any change to a term must be made in
        ' both copies, or the bracket and the refinement disagree.
        Do
            J += 1

            PhiIr = 0
            For I = 2 To 11
                PhiIr += CDec((1 - I) * C(0, I) * V ^ (-I))
            Next I
            PhiI = -(C(0, 1) + PhiIr + C(0, 12) * V ^ -1)

            PhiIr = 0
            For I = 2 To 6
                PhiIr += CDec((1 - I) * C(1, I) * V ^ (-I))
            Next I
            PhiI += CDec(-(C(1, 1) + PhiIr + C(1, 7) * V ^ -1) * (Teta - 1))

            PhiIr = 0
            For I = 2 To 7
                PhiIr += CDec((1 - I) * C(2, I) * V ^ (-I))
            Next I
            PhiI += CDec(-(C(2, 1) + PhiIr + C(2, 8) * V ^ -1) * (Teta - 1) ^ 2)

            PhiIr = 0
            For I = 2 To 9
                PhiIr += CDec((1 - I) * C(3, I) * V ^ (-I))
            Next I
            PhiI += CDec(-(C(3, 1) + PhiIr + C(3, 10) * V ^ -1) * (Teta - 1) ^ 3)

            PhiI += CDec(5 * C(4, 1) * V ^ -6 * Teta ^ -23 * (Teta - 1))

            PhiIr = 0
            For I = 0 To 4
                PhiIr += CDec(C(6, I) * Teta ^ (-2 - I))
            Next I
            PhiI += CDec(-6 * V ^ 5 * PhiIr)

            PhiIr = 0
            For I = 0 To 4
                PhiIND1 = 0
                For K = 0 To 4
                    PhiIND1 += CDec(K * D(I, K) * Tau ^ I * V ^ (-K - 1))
                Next K
                PhiIr = PhiIr + PhiIND1
            Next I

            PhiI = PhiI + PhiIr

            PhiIr = 0
            For I = 0 To 2
                PhiIr += CDec(I * D(5, I) * V ^ (I - 1))
            Next I

            PhiI += CDec(-Tau ^ 32 * PhiIr)

            ' A result is accepted only from the side where PhiI is below BetaK, and only within a
            ' relative gap of 1e-6 of BetaK.
            If BetaK > PhiI And (BetaK - PhiI) / BetaK < 10 ^ -6 Then
                Exit Do
            End If

            Dim Pas As Decimal
            ' The steps are 0.005, 0.0025, 0.00125 and so on. Once P / 2 ^ J is smaller than
            ' Decimal can hold, the conversion gives zero and the loop ends even without
            ' convergence.
            Pas = P / 2 ^ J
            If Pas.Equals(0) Then
                Exit Do
            Else

                ' A positive gap means PhiI is below BetaK, so V moves down, toward the side where
                ' the march saw PhiI above BetaK.
                If (BetaK - PhiI) > 0 Then
                    V -= Pas
                Else
                    V += Pas
                End If

            End If

        Loop

        Return V * 0.00317D

    End Function

    ''' <summary>
    ''' This uses the same march-and-halve search as Vfsat5, but the start depends on Temperature,
    ''' PhiI leaves out the D terms, and the tolerance is 1e-5. Temperature is compared with 350,
    ''' 373, 373.9 and 374.15 before ConvertirCelsiusEnKelvin is applied.
    ''' </summary>
    Private Function Vgsat5(ByVal Temperature As Decimal) As Decimal

        Dim J As Integer
        Dim I As Integer
        Dim PhiI As Decimal
        Dim PhiIr As Decimal
        Dim V As Decimal
        Dim P As Decimal = 0.01

        ' Within a relative 1e-7 of 374.15, no search runs and reduced volume 1.0 is returned,
        ' which gives 0.00317.
        If Math.Abs(Temperature - 374.15) / 374.15 < 10 ^ -7 Then
            V = 1.0
        Else
            If Temperature >= 350 And Temperature < 373 Then
                V = 1.2
            ElseIf Temperature >= 373 And Temperature < 373.9 Then
                V = 1.12
            Else
                ' For Temperature 300 the start is 1 + 0.241 times the square root of 74.15, about
                ' 3.075; for 374.0 it is about 1.093. Temperatures above 374.15 give a negative
                ' base here, so this branch needs Temperature below 374.15.
                V = 1 + 0.241 * (374.15 - Temperature) ^ 0.5
            End If
            Temperature = ConvertirCelsiusEnKelvin(Temperature)
            Dim Teta0 = CalculerTeta(Temperature)
            Dim BetaK = CalculerBetaK(Teta0)

            ' The march only raises V, so the start must lie below the crossing. If PhiI is
            ' already at or below BetaK at start + 0.01, the march stops there.
            Do
                J += 1
                V += P

                PhiIr = 0
                For I = 2 To 11
                    PhiIr += CDec((1 - I) * C(0, I) * V ^ (-I))
                Next I

                PhiI = -(C(0, 1) + PhiIr + C(0, 12) * V ^ -1)

                PhiIr = 0
                For I = 2 To 6
                    PhiIr += CDec((1 - I) * C(1, I) * V ^ (-I))
                Next I

                PhiI += CDec(-(C(1, 1) + PhiIr + C(1, 7) * V ^ -1) * (Teta0 - 1))

                PhiIr = 0
                For I = 2 To 7
                    PhiIr += CDec((1 - I) * C(2, I) * V ^ (-I))
                Next I

                PhiI += CDec(-(C(2, 1) + PhiIr + C(2, 8) * V ^ -1) * (Teta0 - 1) ^ 2)


                PhiIr = 0
                For I = 2 To 9
                    PhiIr += CDec((1 - I) * C(3, I) * V ^ (-I))
                Next I

                PhiI += CDec(-(C(3, 1) + PhiIr + C(3, 10) * V ^ -1) * (Teta0 - 1) ^ 3)

                PhiI += CDec(5 * C(4, 1) * V ^ -6 * Teta0 ^ -23 * (Teta0 - 1))

                PhiIr = 0
                For I = 0 To 4
                    PhiIr += CDec(C(6, I) * Teta0 ^ (-2 - I))
                Next I

                PhiI += CDec(-6 * V ^ 5 * PhiIr)

            Loop While (BetaK - PhiI) < 0

            V -= P / 2
            J = 0

            Do
                J += 1

                PhiIr = 0
                For I = 2 To 11
                    PhiIr += CDec((1 - I) * C(0, I) * V ^ (-I))
                Next I

                PhiI = -(C(0, 1) + PhiIr + C(0, 12) * V ^ -1)

                PhiIr = 0
                For I = 2 To 6
                    PhiIr += CDec((1 - I) * C(1, I) * V ^ (-I))
                Next I

                PhiI += CDec(-(C(1, 1) + PhiIr + C(1, 7) * V ^ -1) * (Teta0 - 1))

                PhiIr = 0
                For I = 2 To 7
                    PhiIr += CDec((1 - I) * C(2, I) * V ^ (-I))
                Next I

                PhiI += CDec(-(C(2, 1) + PhiIr + C(2, 8) * V ^ -1) * (Teta0 - 1) ^ 2)


                PhiIr = 0
                For I = 2 To 9
                    PhiIr += CDec((1 - I) * C(3, I) * V ^ (-I))
                Next I

                PhiI += CDec(-(C(3, 1) + PhiIr + C(3, 10) * V ^ -1) * (Teta0 - 1) ^ 3)

                PhiI += CDec(5 * C(4, 1) * V ^ -6 * Teta0 ^ -23 * (Teta0 - 1))

                PhiIr = 0
                For I = 0 To 4
                    PhiIr += CDec(C(6, I) * Teta0 ^ (-2 - I))
                Next I

                PhiI += CDec(-6 * V ^ 5 * PhiIr)

                ' The tolerance here is 1e-5, looser than the 1e-6 used in Vfsat5.
                If BetaK > PhiI And (BetaK - PhiI) / BetaK < 10 ^ -5 Then
                    Exit Do
                End If

                Dim Pas As Decimal
                Pas = P / 2 ^ J
                If Pas.Equals(0) Then
                    Exit Do
                Else

                    If (BetaK - PhiI) > 0 Then
                        V -= Pas
                    Else
                        V += Pas
                    End If

                End If

            Loop
        End If

        Return V * 0.00317D

    End Function

#End Region

    ''' <summary>
    ''' First finds the Eb whose entropy at Pression matches S, then moves H toward the enthalpy at
    ''' that Eb by the fraction Eta. It then searches Eb again until the enthalpy matches the new H.
    ''' S and the new H must be non-zero, because each tolerance divides by them.
    ''' </summary>
    Private Function Temp(ByVal Eta As Decimal, ByVal H As Decimal, ByVal S As Decimal, ByVal Pression As Decimal) As Decimal

        Dim Nombre As Integer = 0
        Dim Pas As Decimal = 20
        Dim Eb As Decimal
        Dim H1 As Decimal
        Dim S1 As Decimal
        Eb = 0

        ' The march starts at 0 in steps of 20, so the first probe is Eb = 20, and it stops at the
        ' first probe where S1 reaches S.
        Do
            Nombre += 1
            Eb = Eb + Pas
            S1 = Entropy(Eb, Pression, Volume(Eb, Pression))

        Loop While (S1 - S) < 0


        ' After backing off 10, the corrections are 20/2, 20/4 and so on, so the first one is 10.
        Eb = Eb - Pas / 2
        Nombre = 0

        Do
            Nombre += 1

            S1 = Entropy(Eb, Pression, Volume(Eb, Pression))

            If Math.Abs(S - S1) / S < 10 ^ -5 Then
                Exit Do
            Else
                Dim PasN As Decimal = Pas / 2 ^ Nombre
                If PasN.Equals(0) Then
                    Exit Do
                Else
                    If (S1 - S) > 0 Then
                        Eb = Eb - PasN
                    Else
                        Eb = Eb + PasN
                    End If
                End If
            End If

        Loop

        ' With H = 3000, enthalpy 2500 at Eb and Eta = 0.8, H becomes 3000 - 0.8 * 500 = 2600. Eta
        ' = 0 keeps H, and Eta = 1 gives the enthalpy at Eb.
        H = H - Eta * (H - Enthalpy(Eb, Pression, Volume(Eb, Pression)))
        Pas = 1
        Nombre = 0

        ' The second march starts from the entropy-matched Eb and only moves up in steps of 1, so
        ' a new H below the enthalpy at Eb + 1 stops it at the first probe.
        Do
            Nombre += 1
            Eb = Eb + Pas
            H1 = Enthalpy(Eb, Pression, Volume(Eb, Pression))

        Loop While (H1 - H) < 0


        Eb = Eb - Pas / 2
        Nombre = 0

        Do
            Nombre += 1

            H1 = Enthalpy(Eb, Pression, Volume(Eb, Pression))

            If Math.Abs(H - H1) / H < 10 ^ -5 Then
                Exit Do
            Else
                Dim PasN As Decimal = Pas / 2 ^ Nombre
                If PasN.Equals(0) Then
                    Exit Do
                Else
                    If (H1 - H) > 0 Then
                        Eb = Eb - PasN
                    Else
                        Eb = Eb + PasN
                    End If
                End If
            End If

        Loop

        Return Eb

    End Function

    ''' <summary>
    ''' Gives the gap relative to X, for example Proportion(2, 1.9) = 0.05. X = 0 makes the Decimal
    ''' division throw.
    ''' </summary>
    Private Function Proportion(ByVal X As Decimal, ByVal Y As Decimal) As Decimal

        Return Math.Abs(X - Y) / X

    End Function

    ''' <summary>
    ''' Finds the temperature where EntropyGasSaturatedSurCritic, fed with the volume from
    ''' VolumeGasSaturatedSurCritic, matches S, then returns SaturationPressure there. If S is
    ''' already at or above S1 at 10, the march is skipped and refinement starts at 5.
    ''' </summary>
    Private Function Pis(ByVal S As Decimal) As Decimal

        Dim Nombre As Integer = 0
        Const Pas As Decimal = 10
        Dim Temperature As Decimal = Pas
        Dim V As Decimal
        Dim S1 As Decimal

        V = VolumeGasSaturatedSurCritic(Temperature)
        S1 = EntropyGasSaturatedSurCritic(Temperature, V)

        Do While (S - S1) < 0
            Temperature += Pas
            V = VolumeGasSaturatedSurCritic(Temperature)
            S1 = EntropyGasSaturatedSurCritic(Temperature, V)
        Loop


        ' The corrections are 5, 2.5, 1.25 and so on. When S is above S1 the temperature is
        ' lowered, the reverse of Temp, matching a march that climbed while S was below S1.
        Temperature = Temperature - 5
        Nombre = 0

        Do
            Nombre += 1

            V = VolumeGasSaturatedSurCritic(Temperature)
            S1 = EntropyGasSaturatedSurCritic(Temperature, V)

            ' Proportion(S, S1) divides by S, so S must be non-zero.
            If Proportion(S, S1) < 10 ^ -5 Then
                Exit Do
            Else
                Dim PasN As Decimal = Pas / 2 ^ Nombre
                If PasN.Equals(0) Then
                    Exit Do
                Else
                    If (S - S1) > 0 Then
                        Temperature -= PasN
                    Else
                        Temperature += PasN
                    End If
                End If
            End If

        Loop

        Pis = SaturationPressure(Temperature)

    End Function


    ''' <summary>
    ''' Temperature steps up from 0 by 10. Entropy comes from Entropy at Pression, or from the
    ''' saturated-gas functions near TsP. Refinement then runs for at most 25 passes, and TsP must
    ''' be non-zero because the march divides by it.
    ''' </summary>
    Public Function TemperatureFromEntropy(ByVal Entropy As Decimal, ByVal Pression As Decimal) As Decimal
        Dim Nombre As Integer = 0
        Dim Pas As Decimal = 10
        Dim TsP As Decimal = SaturationTemperature(Pression)
        Dim Temperature As Decimal = 0
        Dim S1 As Decimal

        Do
            Nombre += 1
            Temperature += Pas
            ' The march switches branch on a relative gap of 1 percent. With TsP = 180, only
            ' probes within 1.8 of 180 use the saturated branch, and with steps of 10 from 0 that
            ' is only 180 itself.
            If Math.Abs(TsP - Temperature) / TsP > 10 ^ -2 Then
                S1 = Me.Entropy(Temperature, Pression)
            Else
                S1 = EntropyGasSaturatedSurCritic(Temperature, VolumeGasSaturatedSurCritic(Temperature))
            End If
        Loop While (S1 - Entropy) < 0
        Temperature -= (Pas / 2)
        Nombre = 0

        Do
            Nombre += 1

            ' Refinement switches on an absolute gap of 0.01 instead, so here the saturated branch
            ' is used only within 0.01 of TsP.
            If Math.Abs(TsP - Temperature) > 10 ^ -2 Then
                S1 = Me.Entropy(Temperature, Pression)
            Else
                S1 = EntropyGasSaturatedSurCritic(Temperature, VolumeGasSaturatedSurCritic(Temperature))
            End If

            If Math.Abs(Entropy - S1) / Entropy < 10 ^ -6 Then Exit Do
            ' The cap bounds the loop; the last move is made at pass 24 and is 10 / 2^24, about
            ' 6e-7.
            If Nombre >= 25 Then Exit Do
            If (S1 - Entropy) > 0 Then
                ' The first correction is 5, the same size as the back-off, so the first pass
                ' lands back on one of the last two march probes.
                Temperature -= Pas / 2.0 ^ Nombre
            Else
                Temperature += Pas / 2.0 ^ Nombre

            End If
        Loop

        Return Temperature
    End Function

End Class
