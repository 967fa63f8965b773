' Gives R410a its vapor viscosity and its experimental liquid pressure and temperature deltas, and
' makes liquid saturation pressure the same as gas saturation pressure. ViscosityGas checks both
' inputs, picks one of two pressure bands in kPa, converts the pressure to psi and evaluates that
' band's polynomial in psi and °C. If the input is invalid or the pressure is outside both bands,
' it returns Decimal.MaxValue. The two delta getters each build a new 61-element table, so the
' same index is valid in both.
Imports System.Math

Namespace BestFit

    Partial Public Class R410a
        Inherits ARefrigerantBestFit

        ''' <summary>
        ''' Get the viscosity of the vapor
        ''' </summary>
        ''' <param name="P">Pressure [kPa]</param>
        ''' <param name="T">Temperature [°C]</param>
        ''' <returns>Viscosity [Pa.s]</returns>
        ''' <remarks>vRef.lib</remarks>
        Public Overrides Function ViscosityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal

            ' Both checks must pass before any band is tried; otherwise control drops straight to
            ' the Decimal.MaxValue sentinel. Because And does not short-circuit, IsValidNumber is
            ' called for T even when P has already failed.
            If Util.IsValidNumber(P) And Util.IsValidNumber(T) Then

                ' Band bounds are compared while P is still in kPa. Band 1 is tested first, so if
                ' the two bands overlap, a pressure in the overlap always uses the band 1
                ' polynomial.
                If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then

                    ' P is overwritten with its psi value, and this block always returns. That is
                    ' why the band 2 test below still sees kPa. If the Return were removed, band 2
                    ' would compare psi against kPa bounds.
                    P = Util.kPaToPsi(P)

                    ' Polynomial of total degree 13 in P (psi) and T (°C), with T used as given
                    ' and not converted. Because ^ always yields Double, the whole sum is
                    ' evaluated in Double and only narrowed to Decimal on return. So the result
                    ' carries Double precision, not Decimal precision.
                    Return -77085.99157034692 - 749.8566429806874 * P - 3.2633240615583783 * P ^ 2 - 0.0062977832160077294 * P ^ 3 + 4.226712834642558E-05 * P ^ 4 + 3.7204853686576623E-07 * P ^ 5 + 1.1914746327823287E-09 * P ^ 6 + 1.1346122334138682E-12 * P ^ 7 - 2.676144102794045E-15 * P ^ 8 - 9.926570840176732E-18 * P ^ 9 + 1.1468920970883744E-20 * P ^ 10 - 7.549768018359236E-25 * P ^ 11 + 6.901250524944911E-27 * P ^ 12 - 5.832495599172942E-30 * P ^ 13 + 3042.4365161322994 * T + 26.69865467769034 * P * T + 0.09303360943036348 * P ^ 2 * T + 6.4895480245065155E-06 * P ^ 3 * T - 2.0706187168384278E-06 * P ^ 4 * T - 1.084588694461723E-08 * P ^ 5 * T - 2.2646362309287847E-11 * P ^ 6 * T - 1.3418492816734211E-15 * P ^ 7 * T + 7.450697345030871E-17 * P ^ 8 * T + 4.169266491665162E-20 * P ^ 9 * T - 9.451577133949749E-23 * P ^ 10 * T - 3.0994352367386995E-26 * P ^ 11 * T + 2.154612087399866E-29 * P ^ 12 * T - 54.505196815242066 * T ^ 2 - 0.42059852402382353 * P * T ^ 2 - 0.0010504504411484596 * P ^ 2 * T ^ 2 + 2.7761253158157957E-06 * P ^ 3 * T ^ 2 + 3.5235914730415705E-08 * P ^ 4 * T ^ 2 + 1.2280294875123256E-10 * P ^ 5 * T ^ 2 + 1.4789964590972403E-13 * P ^ 6 * T ^ 2 - 1.6087207269079418E-16 * P ^ 7 * T ^ 2 - 4.451371910804219E-19 * P ^ 8 * T ^ 2 + 1.1367080839675748E-22 * P ^ 9 * T ^ 2 + 3.2881665739323686E-25 * P ^ 10 * T ^ 2 - 3.548185227307676E-29 * P ^ 11 * T ^ 2 + 0.5861239495241932 * T ^ 3 + 0.0038548859155946268 * P * T ^ 3 + 5.384341104204083E-06 * P ^ 2 * T ^ 3 - 4.6339546646474475E-08 * P ^ 3 * T ^ 3 - 3.037889801752048E-10 * P ^ 4 * T ^ 3 - 7.031028870648041E-13 * P ^ 5 * T ^ 3 - 3.1229879273301954E-16 * P ^ 6 * T ^ 3 + 1.152165455200235E-18 * P ^ 7 * T ^ 3 + 8.361311582287441E-22 * P ^ 8 * T ^ 3 - 7.991111761760843E-25 * P ^ 9 * T ^ 3 - 1.9420800272796046E-28 * P ^ 10 * T ^ 3 - 0.004214583056868672 * T ^ 4 - 2.2691134774113138E-05 * P * T ^ 4 - 3.757612286887671E-09 * P ^ 2 * T ^ 4 + 3.633218338428829E-10 * P ^ 3 * T ^ 4 + 1.5096327830040277E-12 * P ^ 4 * T ^ 4 + 2.1599177051909712E-15 * P ^ 5 * T ^ 4 - 4.986416893789028E-19 * P ^ 6 * T ^ 4 - 2.902569596787707E-21 * P ^ 7 * T ^ 4 + 4.668193145660178E-26 * P ^ 8 * T ^ 4 + 7.539406028527366E-28 * P ^ 9 * T ^ 4 + 2.1360547032667115E-05 * T ^ 5 + 8.903528649303851E-08 * P * T ^ 5 - 1.1188511671812234E-10 * P ^ 2 * T ^ 5 - 1.6645908374641543E-12 * P ^ 3 * T ^ 5 - 4.514522479275272E-15 * P ^ 4 * T ^ 5 - 3.349098863155324E-18 * P ^ 5 * T ^ 5 + 3.042959522415956E-21 * P ^ 6 * T ^ 5 + 2.603424240179691E-24 * P ^ 7 * T ^ 5 - 7.95050995039136E-28 * P ^ 8 * T ^ 5 - 7.833592570889226E-08 * T ^ 6 - 2.3219848687944987E-10 * P * T ^ 6 + 7.0731970593207E-13 * P ^ 2 * T ^ 6 + 4.742935031743402E-15 * P ^ 3 * T ^ 6 + 8.05827708281883E-18 * P ^ 4 * T ^ 6 + 1.7857273269884677E-21 * P ^ 5 * T ^ 6 - 4.056024507416522E-24 * P ^ 6 * T ^ 6 - 3.9113365842170556E-28 * P ^ 7 * T ^ 6 + 2.0992928737493194E-10 * T ^ 7 + 3.8039397973586405E-13 * P * T ^ 7 - 2.2085971856641335E-15 * P ^ 2 * T ^ 7 - 8.442849158548619E-18 * P ^ 3 * T ^ 7 - 8.07413462032167E-21 * P ^ 4 * T ^ 7 + 9.972338893434488E-25 * P ^ 5 * T ^ 7 + 1.5483165501378343E-27 * P ^ 6 * T ^ 7 - 4.0982050652243167E-13 * T ^ 8 - 3.1161267523359533E-16 * P * T ^ 8 + 4.086631645404842E-18 * P ^ 2 * T ^ 8 + 9.017215567247284E-21 * P ^ 3 * T ^ 8 + 3.8846915975831204E-24 * P ^ 4 * T ^ 8 - 9.907949050213127E-28 * P ^ 5 * T ^ 8 + 5.734357153976308E-16 * T ^ 9 - 7.478448016834491E-20 * P * T ^ 9 - 4.5117269788512135E-21 * P ^ 2 * T ^ 9 - 5.191539384965588E-24 * P ^ 3 * T ^ 9 - 5.690119031628428E-28 * P ^ 4 * T ^ 9 - 5.564356572636503E-19 * T ^ 10 + 4.353708611863935E-22 * P * T ^ 10 + 2.730455666438546E-24 * P ^ 2 * T ^ 10 + 1.2073339868075557E-27 * P ^ 3 * T ^ 10 + 3.526143090743099E-22 * T ^ 11 - 3.845656908000655E-25 * P * T ^ 11 - 6.911459088580719E-28 * P ^ 2 * T ^ 11 - 1.2992963721772879E-25 * T ^ 12 + 1.1761264729618765E-28 * P * T ^ 12 + 2.0868432592670268E-29 * T ^ 13

                End If

                ' Reached only when band 1 did not match, so P here is still the caller's kPa
                ' value.
                If P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then

                    ' Same kPa to psi conversion as band 1, done after the bounds test for the
                    ' same reason.
                    P = Util.kPaToPsi(P)

                    ' Second fit, of total degree 11 in P (psi) and T (°C). As with band 1, it is
                    ' evaluated in Double through ^ and then narrowed to Decimal.
                    Return 49481.78488452221 + 614.3146191227744 * P + 2.1170683204708 * P ^ 2 + 0.003754713653916281 * P ^ 3 + 4.164166502486613E-06 * P ^ 4 + 2.792592071752281E-09 * P ^ 5 + 2.0176915992578495E-12 * P ^ 6 + 1.370747193543009E-15 * P ^ 7 - 2.018222738346284E-18 * P ^ 8 + 3.727174863300002E-21 * P ^ 9 - 2.549979525192531E-24 * P ^ 10 + 8.507317853334021E-28 * P ^ 11 - 1781.351605539402 * T - 17.52575156120863 * P * T - 0.05223307529223707 * P ^ 2 * T - 8.112976713000817E-05 * P ^ 3 * T - 7.526002937399935E-08 * P ^ 4 * T - 5.0104426627757296E-11 * P ^ 5 * T - 2.709116074490629E-14 * P ^ 6 * T - 5.3339711820819005E-20 * P ^ 7 * T - 1.7861857894567817E-20 * P ^ 8 * T + 8.839225919287871E-24 * P ^ 9 * T - 3.9633722690517535E-27 * P ^ 10 * T + 27.80390708109959 * T ^ 2 + 0.2215710457126408 * P * T ^ 2 + 0.0005679508737460682 * P ^ 2 * T ^ 2 + 7.531816856301957E-07 * P ^ 3 * T ^ 2 + 6.040613705572021E-10 * P ^ 4 * T ^ 2 + 3.4453555038617164E-13 * P ^ 5 * T ^ 2 + 1.1622571835528985E-16 * P ^ 6 * T ^ 2 + 7.170707456066096E-20 * P ^ 7 * T ^ 2 - 2.6142126912222954E-24 * P ^ 8 * T ^ 2 + 1.090345392327874E-26 * P ^ 9 * T ^ 2 - 0.25131899398748625 * T ^ 3 - 0.0016378520328695855 * P * T ^ 3 - 3.5615385746437498E-06 * P ^ 2 * T ^ 3 - 3.980204824807482E-09 * P ^ 3 * T ^ 3 - 2.688970252366793E-12 * P ^ 4 * T ^ 3 - 1.1951473611943924E-15 * P ^ 5 * T ^ 3 - 4.125372551573922E-19 * P ^ 6 * T ^ 3 - 9.242812639681291E-23 * P ^ 7 * T ^ 3 - 3.1151459219204555E-26 * P ^ 8 * T ^ 3 + 0.0014727357781212018 * T ^ 4 + 7.842819494348653E-06 * P * T ^ 4 + 1.4219125270949918E-08 * P ^ 2 * T ^ 4 + 1.309462823041913E-11 * P ^ 3 * T ^ 4 + 7.096831342524075E-15 * P ^ 4 * T ^ 4 + 2.4829708830045157E-18 * P ^ 5 * T ^ 4 + 5.901187972204894E-22 * P ^ 6 * T ^ 4 + 1.0957328918472474E-25 * P ^ 7 * T ^ 4 - 5.9026087640769056E-06 * T ^ 5 - 2.544017606007267E-08 * P * T ^ 5 - 3.7525511096713226E-11 * P ^ 2 * T ^ 5 - 2.7416245850172452E-14 * P ^ 3 * T ^ 5 - 1.1283012486245218E-17 * P ^ 4 * T ^ 5 - 2.7542494919676104E-21 * P ^ 5 * T ^ 5 - 3.9405899662138157E-25 * P ^ 6 * T ^ 5 + 1.656454016500593E-08 * T ^ 6 + 5.666109126297833E-11 * P * T ^ 6 + 6.55001195098345E-14 * P ^ 2 * T ^ 6 + 3.574216085034155E-17 * P ^ 3 * T ^ 6 + 1.0000807751182643E-20 * P ^ 4 * T ^ 6 + 1.3277073437786383E-24 * P ^ 5 * T ^ 6 - 3.262771959304527E-11 * T ^ 7 - 8.562647571994722E-14 * P * T ^ 7 - 7.297739782725483E-17 * P ^ 2 * T ^ 7 - 2.6565608773028233E-20 * P ^ 3 * T ^ 7 - 3.846411583013952E-24 * P ^ 4 * T ^ 7 + 4.4290372317440344E-14 * T ^ 8 + 8.40911521369805E-17 * P * T ^ 8 + 4.7139082883608735E-20 * P ^ 2 * T ^ 8 + 8.644581156532179E-24 * P ^ 3 * T ^ 8 - 3.9520274083084554E-17 * T ^ 9 - 4.850007956631504E-20 * P * T ^ 9 - 1.3468078442652114E-23 * P ^ 2 * T ^ 9 + 2.0889164656978687E-20 * T ^ 10 + 1.248604131185433E-23 * P * T ^ 10 - 4.9606287180261325E-24 * T ^ 11

                End If

            End If

            ' Sentinel for an invalid P or T, or for a pressure outside both bands. Callers must
            ' test for Decimal.MaxValue rather than use it as a viscosity.
            Return Decimal.MaxValue

        End Function

        ''' <summary>
        ''' Get delta P obtained experimentally
        ''' </summary>
        ''' <returns>Delta P [kPa]</returns>
        Public Overrides Function GetDeltaP_Liquid() As Decimal()

            ' In VB, New Decimal(60) sets the upper bound, so the array holds 61 entries, indices
            ' 0 to 60, matching GetDeltaT_Liquid. A new array is built on every call, so a caller
            ' that edits the result does not change later calls.
            Dim DeltaP As Decimal() = New Decimal(60) {}
            ' Values rise strictly across the table, in 2.5 kPa steps from 2.5 up to 20.
            DeltaP(0) = 2.5D
            DeltaP(1) = 5
            DeltaP(2) = 7.5D
            DeltaP(3) = 10
            DeltaP(4) = 12.5D
            DeltaP(5) = 15
            DeltaP(6) = 17.5D
            DeltaP(7) = 20
            ' From here the step widens to 5 kPa, for example 20 to 25 at indices 7 and 8, and
            ' stays 5 up to 160.
            DeltaP(8) = 25
            DeltaP(9) = 30
            DeltaP(10) = 35
            DeltaP(11) = 40
            DeltaP(12) = 45
            DeltaP(13) = 50
            DeltaP(14) = 55
            DeltaP(15) = 60
            DeltaP(16) = 65
            DeltaP(17) = 70
            DeltaP(18) = 75
            DeltaP(19) = 80
            DeltaP(20) = 85
            DeltaP(21) = 90
            DeltaP(22) = 95
            DeltaP(23) = 100
            DeltaP(24) = 105
            DeltaP(25) = 110
            DeltaP(26) = 115
            DeltaP(27) = 120
            DeltaP(28) = 125
            DeltaP(29) = 130
            DeltaP(30) = 135
            DeltaP(31) = 140
            DeltaP(32) = 145
            DeltaP(33) = 150
            DeltaP(34) = 155
            DeltaP(35) = 160
            ' Step becomes 10 kPa, from 160 to 220.
            DeltaP(36) = 170
            DeltaP(37) = 180
            DeltaP(38) = 190
            DeltaP(39) = 200
            DeltaP(40) = 210
            DeltaP(41) = 220
            ' Step becomes 15 kPa, from 220 to 310.
            DeltaP(42) = 235
            DeltaP(43) = 250
            DeltaP(44) = 265
            DeltaP(45) = 280
            DeltaP(46) = 295
            DeltaP(47) = 310
            ' Step becomes 20 kPa, from 310 to 510.
            DeltaP(48) = 330
            DeltaP(49) = 350
            DeltaP(50) = 370
            DeltaP(51) = 390
            DeltaP(52) = 410
            DeltaP(53) = 430
            DeltaP(54) = 450
            DeltaP(55) = 470
            DeltaP(56) = 490
            DeltaP(57) = 510
            ' The last three entries jump by 40 and then by 50, ending at 650 kPa at index 60.
            DeltaP(58) = 550
            DeltaP(59) = 600
            DeltaP(60) = 650

            ' Returns the freshly filled array; every index from 0 to 60 has been set.
            Return DeltaP

        End Function

        ''' <summary>
        ''' Get delta T obtained experimentally
        ''' </summary>
        ''' <returns>Delta T [°C]</returns>
        Public Overrides Function GetDeltaT_Liquid() As Decimal()

            ' Same 61-entry size as the pressure table. The values never decrease but often
            ' repeat; for example indices 8 and 9 are both 52, and indices 22 to 24 are all 88.
            ' Any search over this table by value must therefore allow ties and cannot assume
            ' strict ordering.
            Dim DeltaT As Decimal() = New Decimal(60) {}
            DeltaT(0) = 12
            DeltaT(1) = 22
            DeltaT(2) = 30
            DeltaT(3) = 34
            DeltaT(4) = 38
            DeltaT(5) = 42
            DeltaT(6) = 44
            DeltaT(7) = 48
            DeltaT(8) = 52
            DeltaT(9) = 52
            ' Jump from 52 to 60 between indices 9 and 10, while the pressure table moves only
            ' from 30 to 35 there.
            DeltaT(10) = 60
            DeltaT(11) = 63
            DeltaT(12) = 66
            DeltaT(13) = 69
            DeltaT(14) = 72
            DeltaT(15) = 75
            DeltaT(16) = 75
            DeltaT(17) = 76
            DeltaT(18) = 80
            DeltaT(19) = 80
            DeltaT(20) = 84
            DeltaT(21) = 84
            DeltaT(22) = 88
            DeltaT(23) = 88
            DeltaT(24) = 88
            DeltaT(25) = 92
            DeltaT(26) = 92
            DeltaT(27) = 92
            DeltaT(28) = 96
            DeltaT(29) = 96
            DeltaT(30) = 96
            DeltaT(31) = 100
            DeltaT(32) = 100
            DeltaT(33) = 100
            DeltaT(34) = 104
            DeltaT(35) = 104
            DeltaT(36) = 104
            DeltaT(37) = 108
            DeltaT(38) = 108
            DeltaT(39) = 112
            DeltaT(40) = 112
            DeltaT(41) = 116
            DeltaT(42) = 116
            DeltaT(43) = 120
            DeltaT(44) = 120
            DeltaT(45) = 124
            DeltaT(46) = 124
            DeltaT(47) = 128
            DeltaT(48) = 128
            DeltaT(49) = 132
            DeltaT(50) = 136
            DeltaT(51) = 136
            DeltaT(52) = 140
            DeltaT(53) = 140
            DeltaT(54) = 144
            DeltaT(55) = 144
            DeltaT(56) = 148
            DeltaT(57) = 148
            ' The table ends at 168 °C at index 60, after steps of 8 instead of the usual 4.
            DeltaT(58) = 152
            DeltaT(59) = 160
            DeltaT(60) = 168

            ' Returns a new array each call, like GetDeltaP_Liquid.
            Return DeltaT

        End Function

        ''' <summary>
        ''' Calculates the saturation pressure from the saturation temperature
        ''' </summary>
        ''' <param name="T">Inputs, saturation temperature [°C]</param>
        ''' <returns>Saturation pressure [kPa]</returns>
        Public Overrides Function PSatLiquid(ByVal T As Decimal) As Decimal
            ' For this refrigerant, liquid saturation pressure is whatever PSatGas returns at the
            ' same temperature. Any change to PSatGas also changes this result, including how it
            ' handles invalid input.
            Return PSatGas(T)
        End Function

    End Class

End Namespace
