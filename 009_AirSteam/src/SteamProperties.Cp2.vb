' Computes a heat-capacity value for steam from a Celsius temperature and a pressure. It converts
' the temperature to Kelvin, then builds the reduced terms Teta, beta, betaL and BetaPL with the
' class's helper functions. It then evaluates one long closed-form sum over the coefficient tables
' B2 and BB, built from Math.Exp(k × 0.7633333333 × (1 − Teta)) factors for whole numbers k.
' Because Math.Exp and the ^ operator return Double, the sum is computed in Double and converted
' to Decimal when it is assigned. The result is scaled by −Teta × 22120000 × 0.00317 / 647.3 /
' 1000, the same scaling that Cv3 and Cv4 apply. Here those numbers are written as literals rather
' than the constants Pc, Vc and TemperatureCritique, so changing the constants does not change
' this method.
Partial Public Class SteamProperties

    ''' <summary>
    ''' Temperature arrives in Celsius and is converted to Kelvin on entry. Pression is passed
    ''' unchanged to CalculerBeta.
    ''' </summary>
    Private Function Cp2(Temperature As Decimal, Pression As Decimal) As Decimal
        'Cp Region 2 (D-9) , ((Temperature = Kelvin, Pression= bar, CP = kJ/kg/K)

        Temperature = ConvertirCelsiusEnKelvin(Temperature)
        ' Teta is computed from the Kelvin value, so the conversion above must stay first.
        Dim Teta As Decimal = CalculerTeta(Temperature)
        ' beta depends only on Pression. It appears in the sum below as powers up to beta ^ 12.
        Dim beta As Decimal = CalculerBeta(Pression)
        ' betaL and BetaPL are derived from Teta, so they must follow it. The sum divides by
        ' betaL raised to powers 10 through 12.
        Dim betaL As Decimal = CalculerBetaL(Teta)
        ' BetaPL enters the sum in two places: squared in the 110 × BetaPL² / betaL¹² term, and to
        ' the first power in the 20 × beta¹¹ × BetaPL term. Both terms also divide by powers of
        ' betaL. Since ^ yields Double, a betaL of zero gives an infinity or NaN rather than a
        ' Decimal division error, and converting that Double to Decimal then throws an
        ' OverflowException.
        Dim BetaPL As Decimal = CalculerBetaPL(Teta)
        CalculerXX(Teta)

        ' The literals in this sum are precomputed from the factor 0.7633333333. For example,
        ' 98.47254443584423 is 13² × 0.7633333333², 5.244099999542 is 3² × 0.7633333333², and
        ' -9.1599999996 is -12 × 0.7633333333. Changing that factor means recomputing every
        ' literal that goes with it. At Teta = 1, every Math.Exp term equals 1.
        Dim dérivé_partielle_de_B2_par_rapport_à_Teta As Decimal = _
                    -B2(0, 0) / Teta _
                    + 2 * B2(0, 3) _
                    + 6 * Teta * B2(0, 4) _
                    + 12 * (Teta ^ 2) * B2(0, 5) _
                    - beta * ( _
                        98.47254443584423 * Math.Exp(13 * 0.7633333333D * (1 - Teta)) * B2(1, 1) _
                                + 5.244099999542 * Math.Exp(3 * 0.7633333333D * (1 - Teta)) * B2(1, 2)) _
                    - (beta ^ 2) * ( _
                        188.787599983512 * Math.Exp(18 * 0.7633333333D * (1 - Teta)) * B2(2, 1) _
                                + 2.3307111109075556 * Math.Exp(2 * 0.7633333333D * (1 - Teta)) * B2(2, 2) _
                                + (0.7633333333 ^ 2) * Math.Exp(0.7633333333D * (1 - Teta)) * B2(2, 3)) _
                    - (beta ^ 3) * ( _
                        188.787599983512 * Math.Exp(18 * 0.7633333333D * (1 - Teta)) * B2(3, 1) _
                                + 58.26777777268889 * Math.Exp(10 * 0.7633333333D * (1 - Teta)) * B2(3, 2)) _
                    - (beta ^ 4) * ( _
                        364.17361107930554 * Math.Exp(25 * 0.7633333333D * (1 - Teta)) * B2(4, 1) _
                                + 114.20484443447022 * Math.Exp(14 * 0.7633333333D * (1 - Teta)) * B2(4, 2)) _
                    - (beta ^ 5) * ( _
                        596.6620443923342 * Math.Exp(32 * 0.7633333333D * (1 - Teta)) * B2(5, 1) _
                                + 456.81937773788087 * Math.Exp(28 * 0.7633333333D * (1 - Teta)) * B2(5, 2) _
                                + 335.622399970688 * Math.Exp(24 * 0.7633333333D * (1 - Teta)) * B2(5, 3)) _
                    + (beta ^ 11) * ( _
                        ((110 * (BetaPL ^ 2)) / (betaL ^ 12)) _
                                - (386.2761414 / betaL ^ 11)) * ( _
                                    B2(9, 0) _
                                    + (Math.Exp(0.7633333333D * (1 - Teta)) * B2(9, 1)) _
                                    + (Math.Exp(2 * 0.7633333333D * (1 - Teta)) * B2(9, 2)) _
                                    + (Math.Exp(3 * 0.7633333333D * (1 - Teta)) * B2(9, 3)) _
                                    + (Math.Exp(4 * 0.7633333333D * (1 - Teta)) * B2(9, 4)) _
                                    + (Math.Exp(5 * 0.7633333333D * (1 - Teta)) * B2(9, 5)) _
                                    + (Math.Exp(6 * 0.7633333333D * (1 - Teta)) * B2(9, 6))) _
                    - (1 / (betaL ^ 11)) * (20 * (beta ^ 11) * BetaPL * ( _
                        (-0.7633333333 * Math.Exp(0.7633333333D * (1 - Teta)) * B2(9, 1)) _
                                - (1.5266666666 * Math.Exp(2 * 0.7633333333D * (1 - Teta)) * B2(9, 2)) _
                                - (2.2899999999 * Math.Exp(3 * 0.7633333333D * (1 - Teta)) * B2(9, 3)) _
                                - (3.0533333332 * Math.Exp(4 * 0.7633333333D * (1 - Teta)) * B2(9, 4)) _
                                - (3.8166666665 * Math.Exp(5 * 0.7633333333D * (1 - Teta)) * B2(9, 5)) _
                                - (4.5799999998 * Math.Exp(6 * 0.7633333333D * (1 - Teta)) * B2(9, 6)))) _
                    + (beta ^ 11) * ( _
                        ((0.7633333333 ^ 2) * Math.Exp(0.7633333333D * (1 - Teta)) * B2(9, 1)) _
                                + (2.3307111109075556 * Math.Exp(2 * 0.7633333333D * (1 - Teta)) * B2(9, 2)) _
                                + (5.244099999542 * Math.Exp(3 * 0.7633333333D * (1 - Teta)) * B2(9, 3)) _
                                + (9.322844443630222 * Math.Exp(4 * 0.7633333333D * (1 - Teta)) * B2(9, 4)) _
                                + (14.566944443172222 * Math.Exp(5 * 0.7633333333D * (1 - Teta)) * B2(9, 5)) _
                                + (20.976399998168 * Math.Exp(6 * 0.7633333333D * (1 - Teta)) * B2(9, 6))) _
                        / (betaL ^ 10) _
                    - (beta ^ 4) * ( _
                        21.3733333324 * Math.Exp(14 * 0.7633333333D * (1 - Teta)) * (beta ^ 4) * ( _
                            -9.1599999996 * Math.Exp(12 * 0.7633333333D * (1 - Teta)) * B2(6, 1) _
                                    - 8.3966666663 * Math.Exp(11 * 0.7633333333D * (1 - Teta)) * B2(6, 2)) _
                                * BB(6, 1) _
                        / ((1 + Math.Exp(14 * 0.7633333333D * (1 - Teta)) * (beta ^ 4) * BB(6, 1)) ^ 2) _
                        + ( _
                            83.905599992672 * Math.Exp(12 * 0.7633333333D * (1 - Teta)) * B2(6, 1) _
                                    + 70.50401110495356 * Math.Exp(11 * 0.7633333333D * (1 - Teta)) * B2(6, 2)) _
                                / (1 + Math.Exp(14 * 0.7633333333D * (1 - Teta)) * (beta ^ 4) * BB(6, 1)) _
                        + (Math.Exp(12 * 0.7633333333D * (1 - Teta)) * B2(6, 1) _
                                    + Math.Exp(11 * 0.7633333333D * (1 - Teta)) * B2(6, 2)) _
                                * ( _
                                    228.40968886894044 * Math.Exp(28 * 0.7633333333D * (1 - Teta)) * (beta ^ 8) * (BB(6, 1) ^ 2) _
                                            / ((1 + Math.Exp(14 * 0.7633333333D * (1 - Teta)) * (beta ^ 4) * BB(6, 1)) ^ 3) _
                            - 114.20484443447022 * Math.Exp(14 * 0.7633333333D * (1 - Teta)) * (beta ^ 4) * BB(6, 1) _
                                    / ((1 + Math.Exp(14 * 0.7633333333D * (1 - Teta)) * (beta ^ 4) * BB(6, 1)) ^ 2) _
                        )) _
                    - (beta ^ 5) * ( _
                        29.0066666654 * Math.Exp(19 * 0.7633333333D * (1 - Teta)) * (beta ^ 5) * ( _
                            -18.3199999992 * Math.Exp(24 * 0.7633333333D * (1 - Teta)) * B2(7, 1) _
                                    - 13.7399999994 * Math.Exp(18 * 0.7633333333D * (1 - Teta)) * B2(7, 2)) _
                                * BB(7, 1) _
                        / ((1 + Math.Exp(19 * 0.7633333333D * (1 - Teta)) * (beta ^ 5) * BB(7, 1)) ^ 2) _
                        + ( _
                            335.622399970688 * Math.Exp(24 * 0.7633333333D * (1 - Teta)) * B2(7, 1) _
                                    + 188.787599983512 * Math.Exp(18 * 0.7633333333D * (1 - Teta)) * B2(7, 2)) _
                                / (1 + Math.Exp(19 * 0.7633333333D * (1 - Teta)) * (beta ^ 5) * BB(7, 1)) _
                        + (Math.Exp(24 * 0.7633333333D * (1 - Teta)) * B2(7, 1) _
                                    + Math.Exp(18 * 0.7633333333D * (1 - Teta)) * B2(7, 2)) _
                                * ( _
                                    420.6933555188138 * Math.Exp(38 * 0.7633333333D * (1 - Teta)) * (beta ^ 10) * (BB(7, 1) ^ 2) _
                                            / ((1 + Math.Exp(19 * 0.7633333333D * (1 - Teta)) * (beta ^ 5) * BB(7, 1)) ^ 3) _
                            - 210.3466777594069 * Math.Exp(19 * 0.7633333333D * (1 - Teta)) * (beta ^ 5) * BB(7, 1) _
                                    / ((1 + Math.Exp(19 * 0.7633333333D * (1 - Teta)) * (beta ^ 5) * BB(7, 1)) ^ 2) _
                        )) _
                    - (beta ^ 6) * ( _
                        -(2 * (beta ^ 6) * ( _
                            -18.3199999992 * Math.Exp(24 * 0.7633333333D * (1 - Teta)) * B2(8, 1) _
                                    - 10.6866666662 * Math.Exp(14 * 0.7633333333D * (1 - Teta)) * B2(8, 2)) _
                                * ( _
                                    -41.2199999982 * Math.Exp(54 * 0.7633333333D * (1 - Teta)) * BB(8, 1) _
                                            - 20.6099999991 * Math.Exp(27 * 0.7633333333D * (1 - Teta)) * BB(8, 2)) _
                            / ((1 + (beta ^ 6) * ( _
                                Math.Exp(54 * 0.7633333333D * (1 - Teta)) * BB(8, 1) _
                                        + Math.Exp(27 * 0.7633333333D * (1 - Teta)) * BB(8, 2))) _
                                    ^ 2)) _
                        + ( _
                            335.622399970688 * Math.Exp(24 * 0.7633333333D * (1 - Teta)) * B2(8, 1) _
                                    + 114.20484443447022 * Math.Exp(14 * 0.7633333333D * (1 - Teta)) * B2(8, 2)) _
                                / (1 + (beta ^ 6) * ( _
                                        Math.Exp(54 * 0.7633333333D * (1 - Teta)) * BB(8, 1) _
                                                + Math.Exp(27 * 0.7633333333D * (1 - Teta)) * BB(8, 2))) _
                        + (Math.Exp(24 * 0.7633333333D * (1 - Teta)) * B2(8, 1) _
                                    + Math.Exp(14 * 0.7633333333D * (1 - Teta)) * B2(8, 2)) _
                                * ( _
                                    2 * (beta ^ 12) * (-41.2199999982 * Math.Exp(54 * 0.7633333333D * (1 - Teta)) * BB(8, 1) - 20.6099999991 * Math.Exp(27 * 0.7633333333D * (1 - Teta)) * BB(8, 2)) ^ 2 _
                                            / ((1 + (beta ^ 6) * ( _
                                                Math.Exp(54 * 0.7633333333D * (1 - Teta)) * BB(8, 1) _
                                                        + Math.Exp(27 * 0.7633333333D * (1 - Teta)) * BB(8, 2))) ^ 3) _
                                    - (beta ^ 6) * ( _
                                        1699.088399851608 * Math.Exp(54 * 0.7633333333D * (1 - Teta)) * BB(8, 1) _
                                                + 424.772099962902 * Math.Exp(27 * 0.7633333333D * (1 - Teta)) * BB(8, 2)) _
                                            / ((1 + (beta ^ 6) * ( _
                                                Math.Exp(54 * 0.7633333333D * (1 - Teta)) * BB(8, 1) _
                                                        + Math.Exp(27 * 0.7633333333D * (1 - Teta)) * BB(8, 2))) ^ 2) _
                                ))

        ' The product is evaluated left to right in Decimal, and its constant part alone is about
        ' 0.1083275. For example, a derivative of -10 at Teta = 1 returns about 1.083.
        Return -Teta * dérivé_partielle_de_B2_par_rapport_à_Teta * 22120000 * 0.00317D / 647.3D / 1000
    End Function

End Class
