' Computes R507 properties from fixed polynomial fits in pressure P and temperature T, as
' overrides of ARefrigerantBestFit: a gas set and a liquid set of thermal property functions, plus
' a one-variable saturation-pressure curve for each phase. Calculate hands out one shared
' instance, and apart from that reference the class keeps no state; every other member returns
' constants or evaluates a formula over its arguments. Gas functions choose one of three pressure
' bands, GasValidityRange1 to 3, tested in that order, and evaluate that band's own polynomial.
' The liquid conductivity, density, enthalpy and viscosity functions test a single
' LiquidValidityRange band. Invalid input or a P outside every band returns Decimal.MaxValue
' rather than throwing, so results need checking against that sentinel.
Option Explicit On

Namespace BestFit
    ''' <summary>
    ''' Declares no instance fields. The only shared state is mobjInstance, so the single object
    ''' from Calculate can serve any number of callers without one call affecting the next.
    ''' </summary>
    Public Class R507
        Inherits ARefrigerantBestFit
        ' Fit datas
        Public Overrides ReadOnly Property MolarMass() As Decimal
            Get
                ' Returned unchanged on every read. No method in this class reads MolarMass; it is
                ' exposed only as a fixed override value.
                Return 98.85916794D
            End Get
        End Property
        ' Applicability domain for gas
        Public Overrides ReadOnly Property GasTMax() As Decimal
            Get
                ' Upper gas temperature limit. No gas property function below compares T with
                ' GasTMax or GasTMin, because they branch on P alone. A T outside this span is
                ' therefore still run through the polynomials here.
                Return 331.226D
            End Get
        End Property
        Public Overrides ReadOnly Property GasTMin() As Decimal
            Get
                ' Lower gas temperature limit. It must stay below GasTMax, here 195.51 against
                ' 331.226, for the span to be non-empty.
                Return 195.51D
            End Get
        End Property
        Public Overrides ReadOnly Property GasValidityRange1() As ZBrentBounds
            Get
                ' The lowest gas band is built from psi figures passed through Util.PsiTokPa. The
                ' bounds, and so any P compared with them, are on that function's output scale,
                ' not in raw psi. A new ZBrentBounds is built on every read. Each band test reads
                ' the property twice, once per bound.
                Return New ZBrentBounds(Util.PsiTokPa(2.5D), Util.PsiTokPa(60D))
            End Get
        End Property
        Public Overrides ReadOnly Property GasValidityRange2() As ZBrentBounds
            Get
                ' Band 2's lower bound is the same PsiTokPa(60D) value as band 1's upper bound.
                ' Every gas function tests band 1 first, and both tests are inclusive. So a P
                ' exactly equal to that shared value is evaluated with the band-1 formula, never
                ' with this band's.
                Return New ZBrentBounds(Util.PsiTokPa(60D), Util.PsiTokPa(295D))
            End Get
        End Property
        Public Overrides ReadOnly Property GasValidityRange3() As ZBrentBounds
            Get
                ' Band 3 starts where band 2 ends, and a P equal to PsiTokPa(295D) goes to band 2
                ' because that test runs first. The three bands join end to end from
                ' PsiTokPa(2.5D) to PsiTokPa(410D), leaving no gap between them. Only a P below
                ' the first bound or above the last falls through to a Decimal.MaxValue branch.
                Return New ZBrentBounds(Util.PsiTokPa(295D), Util.PsiTokPa(410D))
            End Get
        End Property

        ' Applicability domain for liquid
        Public Overrides ReadOnly Property LiquidTMax() As Decimal
            Get
                ' Liquid temperature limits are constants separate from the gas ones. Like those,
                ' they are not tested inside the liquid property functions, which branch on P
                ' only.
                Return 331.195D
            End Get
        End Property
        Public Overrides ReadOnly Property LiquidTMin() As Decimal
            Get
                ' Lower liquid limit. It must stay below LiquidTMax, here 195.495 against 331.195,
                ' for a non-empty span.
                Return 195.495D
            End Get
        End Property
        Public Overrides ReadOnly Property LiquidValidityRange() As ZBrentBounds
            Get
                ' One band covers the same overall span as the three gas bands together. Each
                ' liquid property therefore uses a single polynomial from PsiTokPa(2.5D) to
                ' PsiTokPa(410D), with no change of formula at the 60 or 295 seams the gas side
                ' uses.
                Return New ZBrentBounds(Util.PsiTokPa(2.5D), Util.PsiTokPa(410D))
            End Get
        End Property

        ''' <summary>
        ''' The shared instance handed out by Calculate. It is Nothing until the first call, and
        ''' nothing in this class resets it afterwards.
        ''' </summary>
        Private Shared mobjInstance As R507

        ''' <summary>
        ''' The constructor is Private, so code outside the class can obtain an R507 only through
        ''' Calculate.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Returns the shared R507 rather than computing anything. The first call creates it; every
        ''' later call returns that same object.
        ''' </summary>
        Public Shared Function Calculate() As R507
            ' The Nothing test makes creation lazy: the object is built on the first call, not
            ' when the class is loaded.
            If mobjInstance Is Nothing Then mobjInstance = New R507
            Return mobjInstance
        End Function

        ' ************************* GET BEST FIT POINTS ****************************
        Public Overrides Function GetDeltaP_Gas() As Decimal()
            ' Builds a new array on every call, so a caller that changes its copy does not alter
            ' later results. The 60 values rise strictly from 2.5 to 410, the same figures passed
            ' to Util.PsiTokPa for the gas band bounds. The list includes the seam values 60 and
            ' 295.
            Return New Decimal() {
                2.5D, 3D, 3.5D, 4D, 4.5D, 5D, 6D, 6.5D, 7.5D, 8.75D, 10D, 12.5D,
                15D, 17.5D, 20D, 25D, 30D, 35D, 40D, 45D, 50D, 55D, 60D, 65D, 70D, 75D, 80D, 85D,
                90D, 95D, 100D, 105D, 110D, 115D, 120D, 125D, 130D, 135D, 140D, 145D, 150D, 155D,
                160D, 170D, 180D, 190D, 200D, 210D, 220D, 235D, 250D, 265D, 280D, 295D, 310D,
                330D, 350D, 370D, 390D, 410D
            }
        End Function
        Public Overrides Function GetDeltaT_Gas() As Decimal()
            ' Holds 60 entries, the same length as GetDeltaP_Gas, so entry i here sits beside
            ' entry i of the pressure list. The values never decrease, running from 130 up to 315
            ' for the last nine. For example, index 22 pairs pressure 60 with 140. Indices 0 to 18
            ' are 130 and 19 to 22 are 140.
            Return New Decimal() {
                130D, 130D, 130D, 130D, 130D, 130D, 130D, 130D, 130D, 130D,
                130D, 130D, 130D, 130D, 130D, 130D, 130D, 130D, 130D,
                140D, 140D, 140D, 140D,
                165D, 165D, 165D, 165D, 165D,
                180D, 200D,
                235D, 235D, 235D, 235D, 235D, 235D, 235D, 235D,
                275D, 275D, 275D, 275D,
                285D, 285D, 285D, 285D, 285D, 285D, 285D,
                294D, 308D,
                315D, 315D, 315D, 315D, 315D, 315D, 315D, 315D, 315D
            }
        End Function

        ' *************************** GET COEFFICIENTS *****************************
        ' R-507 static pressure as a function of temperature
        ' 7th order polynomial
        Public Overrides Function PSatGas(ByVal T As Decimal) As Decimal
            ' The validity test comes first, so an unusable T returns the sentinel before any
            ' arithmetic. No range test follows. Any valid T, even outside GasTMin to GasTMax,
            ' goes into the polynomial.
            If Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' Reassigning the ByVal parameter leaves the caller's value unchanged. The
            ' coefficients below apply to T after Util.KelvinToCelcius, whereas the two-variable
            ' gas functions use T exactly as received.
            T = Util.KelvinToCelcius(T)
            ' The Double coefficients and the ^ operator make the whole sum a Double, which is
            ' converted to Decimal on return. A result beyond Decimal's range raises
            ' OverflowException at that conversion. Worked case: a converted T of 0 leaves only
            ' the constant term, so the result is 623.9529796145114.
            Return 623.9529796145114 + 19.683577385993146 * T + 0.2333375665833922 * T ^ 2 _
              + 0.001191243429363272 * T ^ 3 + 2.0921091681379034E-06 * T ^ 4 _
              + 9.068990733894465E-09 * T ^ 5 _
              + 1.6078723961703086E-10 * T ^ 6 + 7.76030639160231E-13 * T ^ 7
        End Function
        ' ----------------------------------------------------------------------
        '   Set of 2D polynomial function for subcooled gas refrigerant R507
        ' ----------------------------------------------------------------------
        ' Subcooled gas thermal conductivity [W/(m.K)]
        Public Overrides Function ConductivityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Or evaluates both IsValidNumber calls. If either fails, the sentinel is returned
            ' before any band is examined. The band tests that follow look at P alone, in the
            ' order 1, 2, 3.
            If Not Util.IsValidNumber(P) _
              Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue

            ' Conductivity, low pressure  2.5 to 60 psia
            If P >= Me.GasValidityRange1.LowerBounds And P <= Me.GasValidityRange1.UpperBounds Then
                ' Band 1 is a full quadratic in P and T with six terms. T enters unconverted,
                ' unlike in PSatGas.
                Return _
                   -0.002064685065006381 + 1.111246464693131E-06 * P + 4.704589422322644E-10 * P ^ 2 + _
                   2.554122247164281E-05 * T - 2.936476152913851E-09 * P * T + _
                   1.0079311630885647E-07 * T ^ 2
            Else
                ' Conductivity, high pressure  60 to 295 psia
                If P >= Me.GasValidityRange2.LowerBounds And P <= Me.GasValidityRange2.UpperBounds Then
                    ' Band 2 has terms P^i*T^j up to total degree 7, 36 in all, each present.
                    ' Every ^ yields a Double, so the sum is computed in Double and narrowed to
                    ' Decimal on return. The result carries Double precision, not Decimal's.
                    Return _
                     0.43293817092820536 + 0.0007341837185502513 * P + 4.91213871557702E-07 * P ^ 2 + _
                     1.4649618169452671E-10 * P ^ 3 + 2.3108087068620002E-14 * P ^ 4 + _
                     3.7095335599839295E-19 * P ^ 5 + 2.6183038650854117E-22 * P ^ 6 - _
                     2.440140807504098E-27 * P ^ 7 - 0.00911040305682283 * T - _
                     1.2851466555874173E-05 * P * T - 6.863887366651744E-09 * P ^ 2 * T - _
                     1.6165173369224199E-12 * P ^ 3 * T - 1.6835656765665098E-16 * P ^ 4 * T - _
                     6.1546648591243174E-21 * P ^ 5 * T - 6.774819580597739E-25 * P ^ 6 * T + _
                     8.130792332696115E-05 * T ^ 2 + 9.256320458204604E-08 * P * T ^ 2 + _
                     3.814619468431551E-11 * P ^ 2 * T ^ 2 + 6.5325974783426065E-15 * P ^ 3 * T ^ 2 + _
                     4.351434198443265E-19 * P ^ 4 * T ^ 2 + _
                     1.3983671499556157E-23 * P ^ 5 * T ^ 2 - 3.9601916183777863E-07 * T ^ 3 - _
                     3.512782355099387E-10 * P * T ^ 3 - _
                     1.0496067706126544E-13 * P ^ 2 * T ^ 3 - 1.1596211992337911E-17 * P ^ 3 * T ^ 3 - _
                     4.051641677708571E-22 * P ^ 4 * T ^ 3 + 1.144431664256194E-09 * T ^ 4 + _
                     7.408882978276022E-13 * P * T ^ 4 + 1.428484259452208E-16 * P ^ 2 * T ^ 4 + _
                     7.736283537385174E-21 * P ^ 3 * T ^ 4 - 1.959925888230849E-12 * T ^ 5 - _
                     8.234413181803338E-16 * P * T ^ 5 - 7.708418546567667E-20 * P ^ 2 * T ^ 5 + _
                     1.8418898871544754E-15 * T ^ 6 + 3.769770964527331E-19 * P * T ^ 6 - _
                     7.329744995444553E-19 * T ^ 7
                Else
                    ' Conductivity, high pressure  295 to 410 psia
                    If P >= Me.GasValidityRange3.LowerBounds And P <= Me.GasValidityRange3.UpperBounds Then
                        ' Band 3 has terms P^i*T^j up to total degree 11. Nothing in the code
                        ' makes this formula agree with band 2's at PsiTokPa(295D). Values just
                        ' below and just above that bound come from two separate fits. For a P in
                        ' this band, the three preceding tests read the band properties six times,
                        ' building six ZBrentBounds, because And evaluates both bounds of each
                        ' test.
                        Return 329.48764537418765 + 0.5562207164322663 * P + _
                        0.00030748262130339684 * P ^ 2 + 1.0453434388109433E-07 * P ^ 3 + _
                        2.4194038450095493E-11 * P ^ 4 + 3.236926930178874E-15 * P ^ 5 + _
                        1.295084483140283E-19 * P ^ 6 - 9.262510200857013E-23 * P ^ 7 + _
                        1.602072580175013E-26 * P ^ 8 + 7.11832252282318E-30 * P ^ 9 - _
                        4.967572304949929E-34 * P ^ 10 - 1.5958160066045336E-37 * P ^ 11 - _
                        10.739523443960678 * T - 0.015091184993930591 * P * T - _
                        7.505480251519561E-06 * P ^ 2 * T - 2.279659633010332E-09 * P ^ 3 * T - _
                        4.4524988557442636E-13 * P ^ 4 * T - 4.3118373494608576E-17 * P ^ 5 * T + _
                        2.0159499720458787E-21 * P ^ 6 * T + 7.208091755869754E-26 * P ^ 7 * T - _
                        5.062855693496248E-28 * P ^ 8 * T + 2.4882969818529954E-32 * P ^ 9 * T + _
                        7.10821874711855E-36 * P ^ 10 * T + 0.15449679212139295 * T ^ 2 + _
                        0.0001831805403649703 * P * T ^ 2 + 8.112586173845094E-08 * P ^ 2 * T ^ 2 + _
                        2.1478892323968405E-11 * P ^ 3 * T ^ 2 + 3.359834570123963E-15 * P ^ 4 * T ^ 2 + _
                        1.8325082192647984E-19 * P ^ 5 * T ^ 2 - _
                        8.666129064333429E-24 * P ^ 6 * T ^ 2 + 1.1819044048223868E-26 * P ^ 7 * T ^ 2 - _
                        4.784511566225881E-32 * P ^ 8 * T ^ 2 - 1.5972433122632084E-34 * P ^ 9 * T ^ 2 - _
                        0.001304160293433248 * T ^ 3 - 1.3106831736611453E-06 * P * T ^ 3 - _
                        5.086635233539302E-10 * P ^ 2 * T ^ 3 - 1.1320731337962302E-13 * P ^ 3 * T ^ 3 - _
                        1.3166203237746542E-17 * P ^ 4 * T ^ 3 - _
                        3.9422090430217946E-22 * P ^ 5 * T ^ 3 - 1.452198756135628E-25 * P ^ 6 * T ^ 3 - _
                        1.0705990810475038E-29 * P ^ 7 * T ^ 3 + 2.0934339983839673E-33 * P ^ 8 * T ^ 3 + _
                        7.211823871806577E-06 * T ^ 4 + 6.122511929997264E-09 * P * T ^ 4 + _
                        2.030511311071151E-12 * P ^ 2 * T ^ 4 + 3.6197620786994407E-16 * P ^ 3 * T ^ 4 + _
                        2.947072149126532E-20 * P ^ 4 * T ^ 4 + _
                        1.8453230571249136E-24 * P ^ 5 * T ^ 4 + 2.2416822779084286E-28 * P ^ 6 * T ^ 4 - _
                        1.4406779528218988E-32 * P ^ 7 * T ^ 4 - _
                        2.7522134166899014E-08 * T ^ 5 - 1.9489514373712074E-11 * P * T ^ 5 - _
                        5.3269112425428815E-15 * P ^ 2 * T ^ 5 - _
                        7.1775640772321815E-19 * P ^ 3 * T ^ 5 - 4.595910310463291E-23 * P ^ 4 * T ^ 5 - _
                        2.854884197740915E-27 * P ^ 5 * T ^ 5 + 9.061776432754471E-33 * P ^ 6 * T ^ 5 + _
                        7.411594033771049E-11 * T ^ 6 + _
                        4.2737299938434205E-14 * P * T ^ 6 + 9.151513728338291E-18 * P ^ 2 * T ^ 6 + _
                        8.92021935377101E-22 * P ^ 3 * T ^ 6 + 4.335363033222948E-26 * P ^ 4 * T ^ 6 + _
                        9.235097207810716E-31 * P ^ 5 * T ^ 6 - 1.409915710622193E-13 * T ^ 7 - _
                        6.360792652975065E-17 * P * T ^ 7 - 9.974847773157093E-21 * P ^ 2 * T ^ 7 - _
                        6.447353739240828E-25 * P ^ 3 * T ^ 7 - 1.5893984925520704E-29 * P ^ 4 * T ^ 7 + _
                        1.857284949997978E-16 * T ^ 8 + 6.146008350087407E-20 * P * T ^ 8 + _
                        6.2971786126525654E-24 * P ^ 2 * T ^ 8 + 2.031690322930297E-28 * P ^ 3 * T ^ 8 - _
                        1.613704387928918E-19 * T ^ 9 - 3.484132441339662E-23 * P * T ^ 9 - _
                        1.7555713211138345E-27 * P ^ 2 * T ^ 9 + 8.325035748270616E-23 * T ^ 10 + _
                        8.806622331171868E-27 * P * T ^ 10 - 1.9326433064025056E-26 * T ^ 11
                    Else
                        ' Conductivity out of the validity range of the polynomial functions
                        Return Decimal.MaxValue
                    End If
                End If
            End If
        End Function
        ' Subcooled gas density [kg/m^3]
        Public Overrides Function DensityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Uses the same guard as ConductivityGas: an invalid P or T returns Decimal.MaxValue.
            ' Band order 1, 2, 3 again decides which formula a P on a shared bound uses.
            If Not Util.IsValidNumber(P) _
              Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue

            ' Density, low pressure  2.5 to 60 psia
            If P >= Me.GasValidityRange1.LowerBounds And P <= Me.GasValidityRange1.UpperBounds Then
                ' Band 1 has terms P^i*T^j up to total degree 5, 21 in all. Example of band
                ' choice: P = Util.PsiTokPa(60D) passes this test's inclusive upper bound, so this
                ' fifth-degree formula applies rather than band 2's.
                Return _
                   26.331553629820952 + 0.43471340703570077 * P + 0.0005773159201037689 * P ^ 2 + _
                   1.7418585611560952E-07 * P ^ 3 + 4.1132191705230534E-11 * P ^ 4 - _
                   2.7354905275562226E-15 * P ^ 5 - 0.5190752189783924 * T - _
                   0.004670826484915582 * P * T - 5.2809651298437845E-06 * P ^ 2 * T - _
                   1.1796858369992761E-09 * P ^ 3 * T - 1.2133739887539424E-13 * P ^ 4 * T + _
                   0.004032589776439841 * T ^ 2 + 2.2080582873897015E-05 * P * T ^ 2 + _
                   1.6546197190382693E-08 * P ^ 2 * T ^ 2 + 1.990998169712791E-12 * P ^ 3 * T ^ 2 - _
                   1.5453042094628336E-05 * T ^ 3 - 4.8584877769268154E-08 * P * T ^ 3 - _
                   1.7611778211247304E-11 * P ^ 2 * T ^ 3 + _
                   2.9245163075616554E-08 * T ^ 4 + 4.0826606083848444E-11 * P * T ^ 4 - _
                   2.1891894844926993E-11 * T ^ 5
            Else
                ' Density,  60 to 295 psia
                If P >= Me.GasValidityRange2.LowerBounds And P <= Me.GasValidityRange2.UpperBounds Then
                    ' Band 2 has terms P^i*T^j up to total degree 8. It is computed in Double
                    ' through ^ and narrowed to Decimal when returned, like the other bands.
                    Return _
                    7914.0459066379735 + 15.436706456568567 * P + 0.011610394994524589 * P ^ 2 + _
                    4.0168265080785465E-06 * P ^ 3 + 7.158262313857052E-10 * P ^ 4 + _
                    7.601642454080765E-14 * P ^ 5 - 6.2530059512254674E-18 * P ^ 6 + _
                    1.605904202736228E-21 * P ^ 7 - 4.660218875462433E-26 * P ^ 8 - _
                    189.6570637955579 * T - 0.31021581711485385 * P * T - 0.0001926756268720897 * P ^ 2 * T - _
                    5.4454603193047454E-08 * P ^ 3 * T - 7.76483388186066E-12 * P ^ 4 * T - _
                    4.308248805766381E-16 * P ^ 5 * T - 1.9718752164822133E-21 * P ^ 6 * T - _
                    3.046876157516504E-24 * P ^ 7 * T + 1.9634434167053276 * T ^ 2 + _
                    0.0026578242281505037 * P * T ^ 2 + 1.3268075516754416E-06 * P ^ 2 * T ^ 2 + _
                    2.9425026973195476E-10 * P ^ 3 * T ^ 2 + _
                    3.0112334792715065E-14 * P ^ 4 * T ^ 2 + 1.0142098719592222E-18 * P ^ 5 * T ^ 2 + _
                    3.5581874045804647E-23 * P ^ 6 * T ^ 2 - _
                    0.011472643838624839 * T ^ 3 - 1.2533269749699262E-05 * P * T ^ 3 - _
                    4.844821796851876E-09 * P ^ 2 * T ^ 3 - 7.86662709716656E-13 * P ^ 3 * T ^ 3 - _
                    5.107404118157704E-17 * P ^ 4 * T ^ 3 - 9.912256546945178E-22 * P ^ 5 * T ^ 3 + _
                    4.139757818938039E-05 * T ^ 4 + 3.511319651874348E-08 * P * T ^ 4 + _
                    9.876002920380083E-12 * P ^ 2 * T ^ 4 + 1.0391806708022658E-15 * P ^ 3 * T ^ 4 + _
                    3.2743932623009126E-20 * P ^ 4 * T ^ 4 - _
                    9.449617219399755E-08 * T ^ 5 - 5.843713996658371E-11 * P * T ^ 5 - _
                    1.0641894080141767E-14 * P ^ 2 * T ^ 5 - _
                    5.439371888767099E-19 * P ^ 3 * T ^ 5 + 1.3330054494609255E-10 * T ^ 6 + _
                    5.3487621934623045E-14 * P * T ^ 6 + 4.733283378913676E-18 * P ^ 2 * T ^ 6 - _
                    1.0627688081813025E-13 * T ^ 7 - 2.0770114435691843E-17 * P * T ^ 7 + _
                    3.667417397534659E-17 * T ^ 8
                Else
                    ' Density,  295 to 410 psia
                    If P >= Me.GasValidityRange3.LowerBounds And P <= Me.GasValidityRange3.UpperBounds Then
                        ' Band 3 has terms P^i*T^j up to total degree 10. In practice it covers P
                        ' above PsiTokPa(295D), that exact value having been taken by band 2, up
                        ' to PsiTokPa(410D) inclusive.
                        Return 515147.0054741729 + 771.3946053462209 * P + 0.4153143183678512 * P ^ 2 + _
                        0.00012815390010198353 * P ^ 3 + 2.4006948038892217E-08 * P ^ 4 + 1.9590518522349056E-12 * P ^ 5 - _
                        9.222115666715451E-17 * P ^ 6 + 6.495605551701462E-20 * P ^ 7 + _
                        3.784485973424164E-23 * P ^ 8 - 1.340763028029623E-26 * P ^ 9 + _
                        1.293922502892613E-30 * P ^ 10 - 14990.99528952989 * T - _
                        19.06608662473602 * P * T - 0.008982922295895248 * P ^ 2 * T - _
                        2.389440679821579E-06 * P ^ 3 * T - 3.548940725500807E-10 * P ^ 4 * T - _
                        1.6749947047618826E-14 * P ^ 5 * T - 1.4693775469585112E-18 * P ^ 6 * T - _
                        2.1181488611373073E-21 * P ^ 7 * T + 4.9819792826825975E-25 * P ^ 8 * T - _
                        4.1353040108463526E-29 * P ^ 9 * T + 192.4379265646204 * T ^ 2 + _
                        0.20742200866337585 * P * T ^ 2 + 8.432715858791932E-05 * P ^ 2 * T ^ 2 + _
                        1.869087032861336E-08 * P ^ 3 * T ^ 2 + 2.063859997780412E-12 * P ^ 4 * T ^ 2 + _
                        8.639374385757405E-17 * P ^ 5 * T ^ 2 + _
                        4.495242824034699E-20 * P ^ 6 * T ^ 2 - 6.191779333709033E-24 * P ^ 7 * T ^ 2 + _
                        4.598178927292704E-28 * P ^ 8 * T ^ 2 - 1.438675267106742 * T ^ 3 - _
                        0.0013041845617948746 * P * T ^ 3 - 4.472965910038705E-07 * P ^ 2 * T ^ 3 - _
                        7.896720303601296E-11 * P ^ 3 * T ^ 3 - 6.376523276268177E-15 * P ^ 4 * T ^ 3 - _
                        6.480492612179331E-19 * P ^ 5 * T ^ 3 + 1.281764882640218E-23 * P ^ 6 * T ^ 3 - _
                        2.0221368815888614E-27 * P ^ 7 * T ^ 3 + 0.0069507322316856 * T ^ 4 + _
                        5.220920923058051E-06 * P * T ^ 4 + 1.460632775295865E-09 * P ^ 2 * T ^ 4 + _
                        1.9547783067810404E-13 * P ^ 3 * T ^ 4 + 1.3916738278219774E-17 * P ^ 4 * T ^ 4 + _
                        5.719238050459522E-22 * P ^ 5 * T ^ 4 + 1.0966156907039182E-26 * P ^ 6 * T ^ 4 - _
                        2.2707875745297953E-05 * T ^ 5 - 1.3783961938053578E-08 * P * T ^ 5 - _
                        3.000817090393314E-12 * P ^ 2 * T ^ 5 - 2.966696554754237E-16 * P ^ 3 * T ^ 5 - _
                        1.4249334868532644E-20 * P ^ 4 * T ^ 5 - 2.9848749519007554E-25 * P ^ 5 * T ^ 5 + _
                        5.084404016042866E-08 * T ^ 6 + 2.396835823974269E-11 * P * T ^ 6 + _
                        3.817070358895175E-15 * P ^ 2 * T ^ 6 + 2.490206633097441E-19 * P ^ 3 * T ^ 6 + _
                        6.05689581046402E-24 * P ^ 4 * T ^ 6 - 7.706564793730463E-11 * T ^ 7 - _
                        2.6485832327178608E-14 * P * T ^ 7 - 2.7510416208108806E-18 * P ^ 2 * T ^ 7 - _
                        8.918472203174797E-23 * P ^ 3 * T ^ 7 + 7.570689255855373E-14 * T ^ 8 + _
                        1.6888751740011945E-17 * P * T ^ 8 + _
                        8.607517543588094E-22 * P ^ 2 * T ^ 8 - 4.3546379592515605E-17 * T ^ 9 - _
                        4.737916181832521E-21 * P * T ^ 9 + 1.1142677560202585E-20 * T ^ 10
                    Else
                        ' Density out of the validity range of the polynomial functions
                        Return Decimal.MaxValue
                    End If
                End If
            End If
        End Function
        ' Subcooled gas enthalpy [J/kg]
        Public Overrides Function EnthalpyGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' The guard and band order match ConductivityGas and DensityGas. Bands 1 and 2 are
            ' inline polynomials, while band 3 hands off to an external routine.
            If Not Util.IsValidNumber(P) _
              Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue

            ' enthalpy, low pressure  2.5 to 60 psia
            If P >= Me.GasValidityRange1.LowerBounds And P <= Me.GasValidityRange1.UpperBounds Then
                ' Band 1 has terms P^i*T^j up to total degree 5, with T used as received.
                Return _
                   184.276090298 - 0.800272010923 * P - 0.00016987952401 * P ^ 2 - 2.1481445246100002E-07 * P ^ 3 + _
                   8.1400000209E-11 * P ^ 4 - 3.80420599853E-14 * P ^ 5 + _
                   1.00641723333 * T + 0.00863705875442 * P * T + _
                   1.80725412981E-06 * P ^ 2 * T + 1.1130128634600001E-09 * P ^ 3 * T - _
                   1.13329759474E-13 * P ^ 4 * T - 0.00419999690502 * T ^ 2 - _
                   3.65180196847E-05 * P * T ^ 2 - 6.25455742467E-09 * P ^ 2 * T ^ 2 - _
                   1.56150889687E-12 * P ^ 3 * T ^ 2 + 1.8196742055E-05 * T ^ 3 + _
                   7.04658153488E-08 * P * T ^ 3 + 7.13356318265E-12 * P ^ 2 * T ^ 3 - _
                   3.14381412729E-08 * T ^ 4 - 5.19936446492E-11 * P * T ^ 4 + _
                   2.1160137728E-11 * T ^ 5
            Else
                ' The band-2 test comes before its descriptive comment here. The polynomial it
                ' selects has terms P^i*T^j up to total degree 10.
                If P >= Me.GasValidityRange2.LowerBounds And P <= Me.GasValidityRange2.UpperBounds Then
                    ' enthalpy,  60 to 295 psia
                    Return _
                    -29773.7573869 - 60.1131621114 * P - 0.0480478235995 * P ^ 2 - _
                    1.9979032714E-05 * P ^ 3 - 4.1469456536199995E-09 * P ^ 4 - 6.07396772185E-13 * P ^ 5 + _
                    1.88644534207E-17 * P ^ 6 - 2.84183833926E-20 * P ^ 7 + _
                    4.8878594968599995E-24 * P ^ 8 - 4.6104571026899994E-29 * P ^ 9 + _
                    1.42227194012E-32 * P ^ 10 + 866.470292497 * T + 1.51635568472 * P * T + _
                    0.001056610593 * P ^ 2 * T + 3.71887929749E-07 * P ^ 3 * T + _
                    6.65988275901E-11 * P ^ 4 * T + 6.955589082100001E-15 * P ^ 5 * T + _
                    3.5575693200199997E-19 * P ^ 6 * T + 1.02843917198E-22 * P ^ 7 * T - _
                    2.55653177738E-26 * P ^ 8 * T - 4.60141969624E-31 * P ^ 9 * T - _
                    11.1580582962 * T ^ 2 - 0.0169223133501 * P * T ^ 2 - 1.00876752897E-05 * P ^ 2 * T ^ 2 - _
                    2.9569530025100005E-09 * P ^ 3 * T ^ 2 - 4.3665556041100004E-13 * P ^ 4 * T ^ 2 - _
                    3.5861160813000005E-17 * P ^ 5 * T ^ 2 - 2.31313794997E-21 * P ^ 6 * T ^ 2 + _
                    6.54302323231E-26 * P ^ 7 * T ^ 2 + 4.31123913411E-29 * P ^ 8 * T ^ 2 + _
                    0.0844676043787 * T ^ 3 + 0.000109447186416 * P * T ^ 3 + _
                    5.4616196650499996E-08 * P ^ 2 * T ^ 3 + 1.2992817035099998E-11 * P ^ 3 * T ^ 3 + _
                    1.51865553272E-15 * P ^ 4 * T ^ 3 + 9.737484394769999E-20 * P ^ 5 * T ^ 3 + _
                    3.13575422875E-24 * P ^ 6 * T ^ 3 - 4.54342752387E-28 * P ^ 7 * T ^ 3 - _
                    0.000416028831677 * T ^ 4 - 4.51710932969E-07 * P * T ^ 4 - _
                    1.8341247859800003E-10 * P ^ 2 * T ^ 4 - _
                    3.40711213799E-14 * P ^ 3 * T ^ 4 - 2.97353011842E-18 * P ^ 4 * T ^ 4 - _
                    1.2681736306300002E-22 * P ^ 5 * T ^ 4 + 8.60676042715E-28 * P ^ 6 * T ^ 4 + _
                    1.3931908674199999E-06 * T ^ 5 + 1.23324002637E-09 * P * T ^ 5 + _
                    3.9126603526600003E-13 * P ^ 2 * T ^ 5 + 5.3359908505200003E-17 * P ^ 3 * T ^ 5 + _
                    3.09165873378E-21 * P ^ 4 * T ^ 5 + 5.43507122909E-26 * P ^ 5 * T ^ 5 - _
                    3.2126534288200002E-09 * T ^ 6 - 2.2269034862899997E-12 * P * T ^ 6 - _
                    5.17945169157E-16 * P ^ 2 * T ^ 6 - 4.62121964794E-20 * P ^ 3 * T ^ 6 - _
                    1.3029824393E-24 * P ^ 4 * T ^ 6 + 5.0375319677399995E-12 * T ^ 7 + _
                    2.56470755383E-15 * P * T ^ 7 + 3.89115030918E-19 * P ^ 2 * T ^ 7 + _
                    1.70184636131E-23 * P ^ 3 * T ^ 7 - 5.1409414190400005E-15 * T ^ 8 - _
                    1.70968216121E-18 * P * T ^ 8 - 1.26994896202E-22 * P ^ 2 * T ^ 8 + _
                    3.0837848707100003E-18 * T ^ 9 + _
                    5.02670979401E-22 * P * T ^ 9 - 8.257794377310001E-22 * T ^ 10
                Else
                    ' Band 3 converts P and T with CDbl and passes them to
                    ' AlgorithmsWrapper.R507_Hg3. Whatever it returns becomes this function's
                    ' Decimal result, so this branch's values and any errors come from that
                    ' routine rather than from coefficients in this class.
                    If P >= Me.GasValidityRange3.LowerBounds And P <= Me.GasValidityRange3.UpperBounds Then
                        ' enthalpy 295 to 410 psia
                        Return _
                          AlgorithmsWrapper.R507_Hg3(CDbl(P), CDbl(T))

                    Else
                        ' A P below PsiTokPa(2.5D) or above PsiTokPa(410D) gets the same
                        ' Decimal.MaxValue as invalid input, so the returned value alone does not
                        ' show which case occurred.
                        Return Decimal.MaxValue
                    End If
                End If
            End If
        End Function
        ' Subcooled gas entropy [J/(kg.K)]
        Public Overrides Function EntropyGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Same guard and band order as the other gas functions: invalid P or T, or a P outside
            ' all three bands, yields Decimal.MaxValue.
            If Not Util.IsValidNumber(P) _
              Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue

            ' Entropy, low pressure  2.5 to 60 psia
            If P >= Me.GasValidityRange1.LowerBounds And P <= Me.GasValidityRange1.UpperBounds Then
                ' Band 1 has terms P^i*T^j up to total degree 10, far higher than the degree-5
                ' band 1 used for density and enthalpy. Evaluation is in Double and narrowed to
                ' Decimal on return.
                Return _
                   727.960895119 + 3.60270131058 * P + 0.00980756219087 * P ^ 2 + _
                   7.4165276742399994E-06 * P ^ 3 + 5.1733616841699997E-08 * P ^ 4 - _
                   2.34864706442E-10 * P ^ 5 + 1.0867198099599999E-12 * P ^ 6 - _
                   3.14509544369E-15 * P ^ 7 + 5.734542515600001E-18 * P ^ 8 - _
                   5.910639225279999E-21 * P ^ 9 + 2.6321249580999997E-24 * P ^ 10 - _
                   27.7842540602 * T - 0.125775836804 * P * T - 0.000288032694306 * P ^ 2 * T - _
                   3.06280633198E-07 * P ^ 3 * T - 3.51230975937E-10 * P ^ 4 * T - _
                   1.2637730782E-13 * P ^ 5 * T - 1.99932814133E-16 * P ^ 6 * T + _
                   2.8351188723199997E-19 * P ^ 7 * T - 5.66060453714E-22 * P ^ 8 * T + _
                   3.60213572901E-25 * P ^ 9 * T + 0.476219812523 * T ^ 2 + _
                   0.00193181444779 * P * T ^ 2 + 3.7863624499899997E-06 * P ^ 2 * T ^ 2 + _
                   3.6239013061000003E-09 * P ^ 3 * T ^ 2 + 3.1966358190499998E-12 * P ^ 4 * T ^ 2 + _
                   1.2453777396300001E-15 * P ^ 5 * T ^ 2 + _
                   4.23475935401E-19 * P ^ 6 * T ^ 2 + 5.57158880379E-22 * P ^ 7 * T ^ 2 - _
                   2.10688251988E-25 * P ^ 8 * T ^ 2 - 0.0048174278234 * T ^ 3 - _
                   1.71974527502E-05 * P * T ^ 3 - 2.84146231786E-08 * P ^ 2 * T ^ 3 - _
                   2.34766147826E-11 * P ^ 3 * T ^ 3 - 1.57935976917E-14 * P ^ 4 * T ^ 3 - _
                   4.8827446411500005E-18 * P ^ 5 * T ^ 3 - 1.8329468310399996E-21 * P ^ 6 * T ^ 3 - _
                   2.0853697082900003E-25 * P ^ 7 * T ^ 3 + 3.18561996832E-05 * T ^ 4 + _
                   9.7855131914E-08 * P * T ^ 4 + 1.33048228284E-10 * P ^ 2 * T ^ 4 + _
                   9.032517800300001E-14 * P ^ 3 * T ^ 4 + 4.4052490611600006E-17 * P ^ 4 * T ^ 4 + _
                   1.0195476377499999E-20 * P ^ 5 * T ^ 4 + 1.76764858942E-24 * P ^ 6 * T ^ 4 - _
                   1.43886914051E-07 * T ^ 5 - 3.69253645752E-10 * P * T ^ 5 - _
                   3.97863256439E-13 * P ^ 2 * T ^ 5 - 2.0684794685600001E-16 * P ^ 3 * T ^ 5 - _
                   6.60974472305E-20 * P ^ 4 * T ^ 5 - 8.324786213299999E-24 * P ^ 5 * T ^ 5 + _
                   4.4956956210400005E-10 * T ^ 6 + 9.24370751534E-13 * P * T ^ 6 + _
                   7.418191904380001E-16 * P ^ 2 * T ^ 6 + 2.61608122715E-19 * P ^ 3 * T ^ 6 + _
                   4.15633261336E-23 * P ^ 4 * T ^ 6 - 9.59481181787E-13 * T ^ 7 - _
                   1.4807551794600002E-15 * P * T ^ 7 - 7.88374239808E-19 * P ^ 2 * T ^ 7 - _
                   1.4116097172E-22 * P ^ 3 * T ^ 7 + 1.33869310019E-15 * T ^ 8 + _
                   1.3776875551400002E-18 * P * T ^ 8 + 3.6563143826300004E-22 * P ^ 2 * T ^ 8 - _
                   1.10264869609E-18 * T ^ 9 - 5.67349447824E-22 * P * T ^ 9 + _
                   4.07178898858E-22 * T ^ 10
            Else
                ' Entropy, high pressure  60 to 295 psia
                If P >= Me.GasValidityRange2.LowerBounds And P <= Me.GasValidityRange2.UpperBounds Then
                    ' Band 2 has terms P^i*T^j up to total degree 9. A P exactly at PsiTokPa(60D)
                    ' never reaches it, because band 1 claims that value first.
                    Return _
                    -40.4396747498 - 0.0798918490457 * P - 5.06914790732E-05 * P ^ 2 - _
                    1.9877639000700002E-08 * P ^ 3 + 3.02751558088E-13 * P ^ 4 - 2.52103536024E-15 * P ^ 5 + _
                    1.13004035485E-18 * P ^ 6 - 3.7853482529700003E-22 * P ^ 7 + _
                    7.353971675780001E-26 * P ^ 8 - 6.076610910110001E-30 * P ^ 9 + _
                    1.06886022974 * T + 0.00172502021525 * P * T + 9.85686798597E-07 * P ^ 2 * T + _
                    2.68809006625E-10 * P ^ 3 * T + 3.49975715157E-14 * P ^ 4 * T + _
                    2.86557458098E-18 * P ^ 5 * T + 1.8226706101800001E-22 * P ^ 6 * T - _
                    4.2652392405299997E-26 * P ^ 7 * T - 2.86670133963E-30 * P ^ 8 * T - _
                    0.0120784234692 * T ^ 2 - 1.64463044242E-05 * P * T ^ 2 - _
                    7.893226256520001E-09 * P ^ 2 * T ^ 2 - 1.74664803857E-12 * P ^ 3 * T ^ 2 - _
                    1.83034991044E-16 * P ^ 4 * T ^ 2 - 1.17139754216E-20 * P ^ 5 * T ^ 2 + _
                    3.0974232146400003E-26 * P ^ 6 * T ^ 2 + 9.993347859519999E-29 * P ^ 7 * T ^ 2 + _
                    7.91922296338E-05 * T ^ 3 + 8.92099914215E-08 * P * T ^ 3 + _
                    3.48759800938E-11 * P ^ 2 * T ^ 3 + 6.03103869226E-15 * P ^ 3 * T ^ 3 + _
                    4.7903498888899995E-19 * P ^ 4 * T ^ 3 + 1.79747337859E-23 * P ^ 5 * T ^ 3 - _
                    8.4511377837E-28 * P ^ 6 * T ^ 3 - 3.30839165056E-07 * T ^ 4 - _
                    3.00624816105E-10 * P * T ^ 4 - 9.18269212706E-14 * P ^ 2 * T ^ 4 - _
                    1.1677084727800001E-17 * P ^ 3 * T ^ 4 - _
                    6.15014406433E-22 * P ^ 4 * T ^ 4 - 6.06553219934E-27 * P ^ 5 * T ^ 4 + _
                    9.13039252702E-10 * T ^ 5 + 6.439060471170001E-13 * P * T ^ 5 + _
                    1.44104338912E-16 * P ^ 2 * T ^ 5 + 1.1996660186600001E-20 * P ^ 3 * T ^ 5 + _
                    2.9664076904100004E-25 * P ^ 4 * T ^ 5 - 1.6645481343699998E-12 * T ^ 6 - _
                    8.55713061498E-16 * P * T ^ 6 - 1.2480443459399999E-19 * P ^ 2 * T ^ 6 - _
                    5.0719008286199995E-24 * P ^ 3 * T ^ 6 + 1.9332228349300002E-15 * T ^ 7 + _
                    6.4498601874099995E-19 * P * T ^ 7 + 4.5972322531799993E-23 * P ^ 2 * T ^ 7 - _
                    1.2981148556400001E-18 * T ^ 8 - 2.1106749098800002E-22 * P * T ^ 8 + _
                    3.8402525680500003E-22 * T ^ 9
                Else
                    ' Entropy, high pressure  295 to 410 psia
                    If P >= Me.GasValidityRange3.LowerBounds And P <= Me.GasValidityRange3.UpperBounds Then
                        ' Band 3 has terms P^i*T^j up to total degree 13, the highest of the
                        ' entropy bands. Powers such as P^13 are Double values from ^, and the
                        ' whole sum stays Double until the implicit conversion to Decimal on
                        ' return.
                        Return _
                        -3883.36318011 - 5.42621908301 * P - 0.003089921785 * P ^ 2 - _
                        1.05002342198E-06 * P ^ 3 - 2.8896496324799997E-10 * P ^ 4 - _
                        3.66076004075E-14 * P ^ 5 - 3.2347895950300003E-18 * P ^ 6 + _
                        7.83963661726E-22 * P ^ 7 - 1.30707783792E-25 * P ^ 8 - _
                        1.1759563804699999E-28 * P ^ 9 - 4.14356698438E-32 * P ^ 10 - _
                        3.1377257224799995E-36 * P ^ 11 + 8.9773843814E-39 * P ^ 12 - _
                        9.52615093931E-42 * P ^ 13 + 120.907678871 * T + 0.149511705217 * P * T + _
                        7.51668226034E-05 * P ^ 2 * T + 2.45723727832E-08 * P ^ 3 * T + _
                        5.52858861354E-12 * P ^ 4 * T + 7.23266095864E-16 * P ^ 5 * T + _
                        1.2836615002699999E-20 * P ^ 6 * T - 8.4742450477E-24 * P ^ 7 * T + _
                        7.21007805758E-27 * P ^ 8 * T + 3.7401089009400004E-30 * P ^ 9 * T + _
                        8.923954153480001E-35 * P ^ 10 * T - 3.2532682883600002E-37 * P ^ 11 * T + _
                        6.019890137299999E-40 * P ^ 12 * T - 1.68661896219 * T ^ 2 - _
                        0.00180015216945 * P * T ^ 2 - 8.24554095053E-07 * P ^ 2 * T ^ 2 - _
                        2.43572901418E-10 * P ^ 3 * T ^ 2 - 4.7911331852799995E-14 * P ^ 4 * T ^ 2 - _
                        5.17673900382E-18 * P ^ 5 * T ^ 2 - 6.38699201632E-23 * P ^ 6 * T ^ 2 - _
                        9.0512140865E-26 * P ^ 7 * T ^ 2 - 9.60910550481E-29 * P ^ 8 * T ^ 2 - _
                        1.5216529293700002E-32 * P ^ 9 * T ^ 2 + 3.1846179955599995E-36 * P ^ 10 * T ^ 2 - _
                        1.7612773066E-38 * P ^ 11 * T ^ 2 + 0.0137009247128 * T ^ 3 + _
                        1.26178768416E-05 * P * T ^ 3 + 5.185953234940001E-09 * P ^ 2 * T ^ 3 + _
                        1.37627070498E-12 * P ^ 3 * T ^ 3 + 2.37636260958E-16 * P ^ 4 * T ^ 3 + _
                        2.21384884413E-20 * P ^ 5 * T ^ 3 + 1.44473387282E-24 * P ^ 6 * T ^ 3 + _
                        1.2394963319200002E-27 * P ^ 7 * T ^ 3 + 4.374699942590001E-31 * P ^ 8 * T ^ 3 + _
                        6.71756213052E-35 * P ^ 9 * T ^ 3 + 3.1861840076700003E-37 * P ^ 10 * T ^ 3 - _
                        7.14867838975E-05 * T ^ 4 - 5.59715499181E-08 * P * T ^ 4 - _
                        2.0472328011899996E-11 * P ^ 2 * T ^ 4 - 4.87166871021E-15 * P ^ 3 * T ^ 4 - _
                        7.536126398939999E-19 * P ^ 4 * T ^ 4 - 7.089241401379999E-23 * P ^ 5 * T ^ 4 - _
                        1.14601094652E-26 * P ^ 6 * T ^ 4 - 5.636488152E-30 * P ^ 7 * T ^ 4 - _
                        2.5223991683600004E-33 * P ^ 8 * T ^ 4 - 3.98429274038E-36 * P ^ 9 * T ^ 4 + _
                        2.45484979121E-07 * T ^ 5 + 1.5859598899100002E-10 * P * T ^ 5 + _
                        5.1362092347999997E-14 * P ^ 2 * T ^ 5 + 1.1219088226400002E-17 * P ^ 3 * T ^ 5 + _
                        1.66680077875E-21 * P ^ 4 * T ^ 5 + _
                        1.77914624449E-25 * P ^ 5 * T ^ 5 + 4.40618952283E-29 * P ^ 6 * T ^ 5 + _
                        3.5745524527300003E-32 * P ^ 7 * T ^ 5 + 3.6700449887E-35 * P ^ 8 * T ^ 5 - _
                        5.289625223590001E-10 * T ^ 6 - _
                        2.6069863500100004E-13 * P * T ^ 6 - 7.65116769026E-17 * P ^ 2 * T ^ 6 - _
                        1.71416874197E-20 * P ^ 3 * T ^ 6 - 2.66544240413E-24 * P ^ 4 * T ^ 6 - _
                        3.4162102387600003E-28 * P ^ 5 * T ^ 6 - 2.98137857594E-31 * P ^ 6 * T ^ 6 - _
                        2.5676271079999997E-34 * P ^ 7 * T ^ 6 + 5.298408108660001E-13 * T ^ 7 + _
                        1.12118750439E-16 * P * T ^ 7 + 4.6579484025999997E-20 * P ^ 2 * T ^ 7 + _
                        1.7507327004999998E-23 * P ^ 3 * T ^ 7 + 3.01835712248E-27 * P ^ 4 * T ^ 7 + _
                        1.6958377408500003E-30 * P ^ 5 * T ^ 7 + 1.37567732828E-33 * P ^ 6 * T ^ 7 + _
                        5.82456708803E-16 * T ^ 8 + 5.2322994266E-19 * P * T ^ 8 + _
                        4.4972993310499994E-23 * P ^ 2 * T ^ 8 - 1.16837843811E-26 * P ^ 3 * T ^ 8 - _
                        7.22265991977E-30 * P ^ 4 * T ^ 8 - 5.6194657670800005E-33 * P ^ 5 * T ^ 8 - _
                        3.0607360985000002E-18 * T ^ 9 - 1.33130675669E-21 * P * T ^ 9 - _
                        1.12584983646E-25 * P ^ 2 * T ^ 9 + 1.78740044199E-29 * P ^ 3 * T ^ 9 + _
                        1.72760474101E-32 * P ^ 4 * T ^ 9 + 5.30857262666E-21 * T ^ 10 + _
                        1.5226050142499999E-24 * P * T ^ 10 + 6.567814303529999E-29 * P ^ 2 * T ^ 10 - _
                        3.7260776175800006E-32 * P ^ 3 * T ^ 10 - 5.10318575404E-24 * T ^ 11 - _
                        8.84169571315E-28 * P * T ^ 11 + 2.84689687841E-32 * P ^ 2 * T ^ 11 + _
                        2.69632834844E-27 * T ^ 12 + 1.78173448088E-31 * P * T ^ 12 - _
                        6.010571157730001E-31 * T ^ 13
                    Else
                        ' Out-of-band pressure returns the same sentinel as invalid input.
                        Return Decimal.MaxValue
                    End If
                End If
            End If
        End Function
        ' Subcooled gas K factor
        Public Overrides Function KFactorGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Same guard and band order as the other gas functions. A P on a shared bound is
            ' evaluated by the lower-numbered band.
            If Not Util.IsValidNumber(P) _
              Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue

            ' K factor, low pressure  2.5 to 60 psia
            If P >= Me.GasValidityRange1.LowerBounds And P <= Me.GasValidityRange1.UpperBounds Then
                ' Band 1 is a cubic with terms P^i*T^j up to total degree 3, ten terms in all. It
                ' is the lowest-order K factor fit.
                Return _
                   1.7309335786750326 + 0.0022497005952381854 * P + 5.3507325091556E-07 * P ^ 2 + _
                   1.1588872159327908E-10 * P ^ 3 - 0.00580453471956122 * T - _
                   1.3170285890097377E-05 * P * T - 1.8585115259692939E-09 * P ^ 2 * T + _
                   1.869259331061732E-05 * T ^ 2 + 1.989140618393632E-08 * P * T ^ 2 - _
                   2.0875986356300138E-08 * T ^ 3
            Else
                ' K factor,  60 to 295 psia
                If P >= Me.GasValidityRange2.LowerBounds And P <= Me.GasValidityRange2.UpperBounds Then
                    ' Band 2 has terms P^i*T^j up to total degree 10, computed in Double and
                    ' converted to Decimal on return.
                    Return _
                    3031.6044583501343 + 5.9790064047729095 * P + _
                    0.004981467320575614 * P ^ 2 + 2.2029438764934844E-06 * P ^ 3 + _
                    5.299085054628133E-10 * P ^ 4 + 9.458768599836899E-14 * P ^ 5 + _
                    2.9623875182510956E-18 * P ^ 6 + 3.2452640450425137E-21 * P ^ 7 - _
                    4.0988823806776964E-25 * P ^ 8 - 2.3566894670418195E-29 * P ^ 9 + _
                    1.9576541292506216E-33 * P ^ 10 - 88.42220276657108 * T - _
                    0.15433090079929374 * P * T - 0.00011199657975329063 * P ^ 2 * T - _
                    4.223187432300917E-08 * P ^ 3 * T - 8.824701003009581E-12 * P ^ 4 * T - _
                    1.1859791906309948E-15 * P ^ 5 * T - 9.094039224558702E-20 * P ^ 6 * T - _
                    1.5002923624971106E-23 * P ^ 7 * T + 2.9466944360409723E-27 * P ^ 8 * T + _
                    1.2859715366182793E-32 * P ^ 9 * T + 1.1513922992305148 * T ^ 2 + _
                    0.0017565391680225662 * P * T ^ 2 + 1.092556295804673E-06 * P ^ 2 * T ^ 2 + _
                    3.459680213279372E-10 * P ^ 3 * T ^ 2 + 6.018407412246139E-14 * P ^ 4 * T ^ 2 + _
                    6.407909453764123E-18 * P ^ 5 * T ^ 2 + 4.787341424023468E-22 * P ^ 6 * T ^ 2 - _
                    9.982515513730271E-29 * P ^ 7 * T ^ 2 - 4.384046615098203E-30 * P ^ 8 * T ^ 2 - _
                    0.008811168135595399 * T ^ 3 - 1.1567221514156616E-05 * P * T ^ 3 - _
                    6.043927629180066E-09 * P ^ 2 * T ^ 3 - 1.567151654018564E-12 * P ^ 3 * T ^ 3 - _
                    2.1776571711038724E-16 * P ^ 4 * T ^ 3 - 1.7857807658237974E-20 * P ^ 5 * T ^ 3 - _
                    7.485409518845451E-25 * P ^ 6 * T ^ 3 + 4.163540414646456E-29 * P ^ 7 * T ^ 3 + _
                    4.388403735940992E-05 * T ^ 4 + 4.856841305624584E-08 * P * T ^ 4 + _
                    2.074410298911408E-11 * P ^ 2 * T ^ 4 + 4.239111370058928E-15 * P ^ 3 * T ^ 4 + _
                    4.430546333698907E-19 * P ^ 4 * T ^ 4 + 2.4120564761967707E-23 * P ^ 5 * T ^ 4 + _
                    1.849623321286832E-28 * P ^ 6 * T ^ 4 - 1.486388688252268E-07 * T ^ 5 - _
                    1.3485520383514418E-10 * P * T ^ 5 - 4.5249884330263823E-14 * P ^ 2 * T ^ 5 - _
                    6.8518599741170685E-18 * P ^ 3 * T ^ 5 - 4.78309467488806E-22 * P ^ 4 * T ^ 5 - _
                    1.1700747976150794E-26 * P ^ 5 * T ^ 5 + 3.467655687347077E-10 * T ^ 6 + _
                    2.4765460089632016E-13 * P * T ^ 6 + 6.128757213099193E-17 * P ^ 2 * T ^ 6 + _
                    6.1265342795351365E-21 * P ^ 3 * T ^ 6 + 2.106487401541818E-25 * P ^ 4 * T ^ 6 - _
                    5.502616605839574E-13 * T ^ 7 - 2.90136106973025E-16 * P * T ^ 7 - _
                    4.7140482743065356E-20 * P ^ 2 * T ^ 7 - 2.3312631456631754E-24 * P ^ 3 * T ^ 7 + _
                    5.684874838340118E-16 * T ^ 8 + 1.9681487226945174E-19 * P * T ^ 8 + _
                    1.5762710239997887E-23 * P ^ 2 * T ^ 8 - 3.4534650408278306E-19 * T ^ 9 - _
                    5.89127244563479E-23 * P * T ^ 9 + 9.369382686600554E-23 * T ^ 10
                Else
                    If P >= Me.GasValidityRange3.LowerBounds And P <= Me.GasValidityRange3.UpperBounds Then    ' K factor 295 to 410 psia
                        ' Band 3 has terms P^i*T^j up to total degree 15, the highest order in the
                        ' class. Terms up to P^15 and T^15 are formed as Double by ^ before the
                        ' sum is converted to Decimal. A result too large for Decimal would raise
                        ' OverflowException at that conversion.
                        Return _
                        993561.279550335 - 4043.222632263814 * P + _
                        5.609119470243524 * P ^ 2 - 0.003786619284846205 * P ^ 3 + _
                        1.1926426865828689E-06 * P ^ 4 + 9.94087227731565E-11 * P ^ 5 - _
                        1.2378323341752794E-13 * P ^ 6 + 2.511015566515176E-18 * P ^ 7 + _
                        1.5694916055313376E-20 * P ^ 8 - 6.390550945097424E-26 * P ^ 9 - _
                        1.8981944430720212E-27 * P ^ 10 + 5.86566432815658E-32 * P ^ 11 + _
                        2.0077688267955698E-34 * P ^ 12 - 8.013614382605352E-38 * P ^ 13 + _
                        2.0098999386771044E-41 * P ^ 14 - 2.184355455856247E-45 * P ^ 15 + _
                        4678.027448461741 * T + 3.073655518248829 * P * T - _
                        0.005451055445829979 * P ^ 2 * T + 4.709643647940841E-07 * P ^ 3 * T - _
                        1.0435775457640049E-09 * P ^ 4 * T - 7.086444240239901E-13 * P ^ 5 * T - _
                        1.5474834620945415E-16 * P ^ 6 * T - 2.6241566618726722E-20 * P ^ 7 * T - _
                        1.560852609132461E-23 * P ^ 8 * T - _
                        2.7004804988353623E-27 * P ^ 9 * T + 4.170210379311053E-30 * P ^ 10 * T + _
                        2.244337190939681E-33 * P ^ 11 * T - _
                        2.603400378071561E-37 * P ^ 12 * T - 3.937822554707345E-40 * P ^ 13 * T + _
                        6.96624824840495E-44 * P ^ 14 * T - 67.52600360217606 * T ^ 2 + _
                        0.0025108370824648107 * P * T ^ 2 + 2.6840759239276477E-05 * P ^ 2 * T ^ 2 + _
                        1.726669772332984E-08 * P ^ 3 * T ^ 2 + 1.2127321728439055E-11 * P ^ 4 * T ^ 2 + _
                        5.70812975860433E-15 * P ^ 5 * T ^ 2 + 1.9213219581420604E-18 * P ^ 6 * T ^ 2 + _
                        4.6568431219055595E-22 * P ^ 7 * T ^ 2 + _
                        1.3494129085883167E-26 * P ^ 8 * T ^ 2 - 7.342838573333444E-29 * P ^ 9 * T ^ 2 - _
                        4.0841773043033006E-32 * P ^ 10 * T ^ 2 - _
                        1.4074512547244877E-36 * P ^ 11 * T ^ 2 + 9.071272903871655E-39 * P ^ 12 * T ^ 2 - _
                        1.3328734635363558E-42 * P ^ 13 * T ^ 2 + _
                        0.47074324317550287 * T ^ 3 - 7.306953898892596E-05 * P * T ^ 3 - _
                        1.9200689912617343E-07 * P ^ 2 * T ^ 3 - 1.5554991623824844E-10 * P ^ 3 * T ^ 3 - _
                        8.421567728003827E-14 * P ^ 4 * T ^ 3 - _
                        3.6021237506317115E-17 * P ^ 5 * T ^ 3 - 1.0900882961590769E-20 * P ^ 6 * T ^ 3 - _
                        1.2272759360944767E-24 * P ^ 7 * T ^ 3 + _
                        8.437390917084725E-28 * P ^ 8 * T ^ 3 + 5.2249554040431695E-31 * P ^ 9 * T ^ 3 + _
                        3.8469358210567804E-35 * P ^ 10 * T ^ 3 - _
                        1.0007391492765081E-37 * P ^ 11 * T ^ 3 + 1.205273490988433E-41 * P ^ 12 * T ^ 3 - _
                        0.002016862796276617 * T ^ 4 + _
                        5.587815714050939E-07 * P * T ^ 4 + 1.056456429676618E-09 * P ^ 2 * T ^ 4 + _
                        7.532988205747624E-13 * P ^ 3 * T ^ 4 + 3.7586915179076E-16 * P ^ 4 * T ^ 4 + _
                        1.3378489050843025E-19 * P ^ 5 * T ^ 4 + _
                        2.627078157372001E-23 * P ^ 6 * T ^ 4 - 3.3327465319758985E-27 * P ^ 7 * T ^ 4 - _
                        3.9208248406323385E-30 * P ^ 8 * T ^ 4 - _
                        4.033707529003262E-34 * P ^ 9 * T ^ 4 + 5.844124312243307E-37 * P ^ 10 * T ^ 4 - _
                        4.1316334304346016E-41 * P ^ 11 * T ^ 4 + _
                        5.2275821565277166E-06 * T ^ 5 - 2.7026063810665477E-09 * P * T ^ 5 - _
                        3.644321405953766E-12 * P ^ 2 * T ^ 5 - 2.2668738886865022E-15 * P ^ 3 * T ^ 5 - _
                        9.465239205476647E-19 * P ^ 4 * T ^ 5 - 2.397783777906386E-22 * P ^ 5 * T ^ 5 - _
                        1.7608510860190426E-26 * P ^ 6 * T ^ 5 + _
                        9.517416416906891E-30 * P ^ 7 * T ^ 5 + 1.7509614088780222E-33 * P ^ 8 * T ^ 5 - _
                        1.1428009313047515E-36 * P ^ 9 * T ^ 5 - _
                        1.8621429587647955E-40 * P ^ 10 * T ^ 5 - 6.129149293905192E-09 * T ^ 6 + _
                        7.561619249451061E-12 * P * T ^ 6 + 6.9555444392343476E-15 * P ^ 2 * T ^ 6 + _
                        3.3132338128287135E-18 * P ^ 3 * T ^ 6 + _
                        8.955933926854048E-22 * P ^ 4 * T ^ 6 + 1.8833502258548873E-25 * P ^ 5 * T ^ 6 + _
                        5.912888019172619E-29 * P ^ 6 * T ^ 6 + _
                        1.3067905292405548E-32 * P ^ 7 * T ^ 6 - 6.367912891551107E-36 * P ^ 8 * T ^ 6 + _
                        2.3765957669695918E-39 * P ^ 9 * T ^ 6 - _
                        5.982839969558505E-12 * T ^ 7 - 7.882979480900944E-15 * P * T ^ 7 - _
                        1.2113881022477217E-18 * P ^ 2 * T ^ 7 + 1.6267251817374038E-21 * P ^ 3 * T ^ 7 + _
                        2.865898952242162E-25 * P ^ 4 * T ^ 7 - _
                        3.6513550965788357E-28 * P ^ 5 * T ^ 7 - 1.5366206231558722E-31 * P ^ 6 * T ^ 7 + _
                        2.753139653091214E-35 * P ^ 7 * T ^ 7 - _
                        7.345188743647181E-39 * P ^ 8 * T ^ 7 + 2.7656535485515717E-14 * T ^ 8 - _
                        2.0234929294061297E-17 * P * T ^ 8 - _
                        2.5859644842406858E-20 * P ^ 2 * T ^ 8 - 8.944118047124316E-24 * P ^ 3 * T ^ 8 - _
                        5.663241984790607E-28 * P ^ 4 * T ^ 8 + _
                        3.1492718591521845E-32 * P ^ 5 * T ^ 8 + 1.2812799626140494E-34 * P ^ 6 * T ^ 8 - _
                        8.452320002190494E-39 * P ^ 7 * T ^ 8 - _
                        7.018351447937885E-18 * T ^ 9 + 7.312061380997577E-20 * P * T ^ 9 + _
                        3.0421813728010665E-23 * P ^ 2 * T ^ 9 + 3.8301350232482215E-27 * P ^ 3 * T ^ 9 + _
                        5.1015155132212284E-30 * P ^ 4 * T ^ 9 - _
                        7.086635960190847E-34 * P ^ 5 * T ^ 9 + 1.0834427310960337E-37 * P ^ 6 * T ^ 9 - _
                        9.040175908856399E-20 * T ^ 10 + _
                        3.4015292336546574E-24 * P * T ^ 10 + 5.476864189464209E-26 * P ^ 2 * T ^ 10 - _
                        1.2899370791494068E-29 * P ^ 3 * T ^ 10 - _
                        2.0629656351052508E-33 * P ^ 4 * T ^ 10 - 4.0118197724872885E-37 * P ^ 5 * T ^ 10 + _
                        8.623968085738347E-23 * T ^ 11 - _
                        3.5095900651193734E-25 * P * T ^ 11 - 1.0479302851032895E-28 * P ^ 2 * T ^ 11 + _
                        1.0486150714744419E-32 * P ^ 3 * T ^ 11 + _
                        2.1055837270740886E-36 * P ^ 4 * T ^ 11 + 2.5112771126347153E-25 * T ^ 12 + _
                        6.00973980582979E-28 * P * T ^ 12 + 6.803840953339997E-32 * P ^ 2 * T ^ 12 - _
                        6.696938356500578E-36 * P ^ 3 * T ^ 12 - _
                        6.032019993843553E-28 * T ^ 13 - 4.246720834820258E-31 * P * T ^ 13 - _
                        1.1320375567512655E-35 * P ^ 2 * T ^ 13 + 4.916128104221053E-31 * T ^ 14 + _
                        1.1051085374471606E-34 * P * T ^ 14 - 1.4446234270990932E-34 * T ^ 15
                    Else
                        ' Out-of-band pressure returns the shared Decimal.MaxValue sentinel.
                        Return Decimal.MaxValue
                    End If
                End If
            End If
        End Function
        ' Subcooled gas viscosity [Pa.s]
        Public Overrides Function ViscosityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Same guard as the other gas functions: Or checks both P and T before any band is
            ' tried.
            If Not Util.IsValidNumber(P) _
              Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue

            ' Viscosity, low pressure  2.5 to 60 psia
            If P >= Me.GasValidityRange1.LowerBounds And P <= Me.GasValidityRange1.UpperBounds Then
                ' Band 1 is a quadratic with six terms, the simplest of the gas fits.
                Return _
                   -0.9036624 - 0.0004288655 * P + 5.343661E-08 * P ^ 2 + _
                   0.04736853 * T + 1.4940709999999999E-06 * P * T - 1.260741E-05 * T ^ 2
            Else
                ' Viscosity.  60 to 295 psia
                If P >= Me.GasValidityRange2.LowerBounds And P <= Me.GasValidityRange2.UpperBounds Then
                    ' Band 2 has terms P^i*T^j up to total degree 4, 15 terms, each present.
                    Return _
                    0.197163 - 0.002735114 * P + _
                    2.1398049999999998E-06 * P ^ 2 + 4.5598580000000005E-10 * P ^ 3 - _
                    4.813693E-15 * P ^ 4 + 0.03404014 * T + 5.942828E-06 * P * T - _
                    1.237932E-08 * P ^ 2 * T - 1.025406E-12 * P ^ 3 * T + 5.83229E-05 * T ^ 2 + _
                    2.508211E-08 * P * T ^ 2 + 1.742581E-11 * P ^ 2 * T ^ 2 - _
                    1.707087E-07 * T ^ 3 - 5.219522999999999E-11 * P * T ^ 3 + 1.459703E-10 * T ^ 4
                Else
                    ' Viscosity.  295 to 410 psia
                    If P >= Me.GasValidityRange3.LowerBounds And P <= Me.GasValidityRange3.UpperBounds Then
                        ' Band 3 has terms P^i*T^j up to total degree 7, 36 terms, each present.
                        ' As elsewhere, P equal to PsiTokPa(295D) is handled by band 2, not here.
                        Return _
                          270.5699 + 0.4018095 * P + 0.0002092136 * P ^ 2 + _
                          4.9444480000000003E-08 * P ^ 3 + 5.3013039999999995E-12 * P ^ 4 + _
                          2.328105E-16 * P ^ 5 + 6.116693999999999E-20 * P ^ 6 - 1.688548E-24 * P ^ 7 - _
                          6.118179 * T - 0.00718238 * P * T - 2.916164E-06 * P ^ 2 * T - _
                          5.09908E-10 * P ^ 3 * T - 3.990483E-14 * P ^ 4 * T - _
                          2.593724E-18 * P ^ 5 * T - 7.863519E-23 * P ^ 6 * T + _
                          0.05743715 * T ^ 2 + 5.203395E-05 * P * T ^ 2 + _
                          1.579526E-08 * P ^ 2 * T ^ 2 + 1.9594670000000002E-12 * P ^ 3 * T ^ 2 + _
                          1.135993E-16 * P ^ 4 * T ^ 2 + 3.762402999999999E-21 * P ^ 5 * T ^ 2 - _
                          0.0002875391 * T ^ 3 - 1.9544889999999997E-07 * P * T ^ 3 - _
                          4.186435E-11 * P ^ 2 * T ^ 3 - 3.3894590000000002E-15 * P ^ 3 * T ^ 3 - _
                          1.066796E-19 * P ^ 4 * T ^ 3 + 8.382003999999999E-07 * T ^ 4 + _
                          4.025131E-10 * P * T ^ 4 + 5.470452E-14 * P ^ 2 * T ^ 4 + _
                          2.2149770000000002E-18 * P ^ 3 * T ^ 4 - 1.4267730000000002E-09 * T ^ 5 - _
                          4.324319E-13 * P * T ^ 5 - 2.831262E-17 * P ^ 2 * T ^ 5 + _
                          1.3161240000000001E-12 * T ^ 6 + 1.899587E-16 * P * T ^ 6 - _
                          5.086934000000001E-16 * T ^ 7
                    Else
                        ' Viscosity out of the validity range of the polynomial functions
                        Return Decimal.MaxValue
                    End If
                End If
            End If
        End Function
        ' ----------------------------------------------------------------------
        '   Set of 2D polynomial function for liquid refrigerant R507
        ' ----------------------------------------------------------------------
        ' Get bestfit blocks points and temperature
        Public Overrides Function GetDeltaP_Liquid() As Decimal()
            ' Builds a fresh array of 62 liquid fit pressures, rising strictly from 2.5 to 410,
            ' the figures used for LiquidValidityRange. Unlike the gas list, it includes 5.5 and
            ' 7.
            Return New Decimal() {
                2.5D, 3D, 3.5D, 4D, 4.5D, 5D, 5.5D, 6D, 6.5D, 7D, 7.5D, 8.75D,
                10D, 12.5D, 15D, 17.5D, 20D, 25D, 30D, 35D, 40D, 45D, 50D, 55D, 60D,
                65D, 70D, 75D, 80D, 85D, 90D, 95D, 100D, 105D, 110D, 115D, 120D, 125D, 130D, 135D,
                140D, 145D, 150D, 155D, 160D, 170D, 180D, 190D, 200D, 210D, 220D, 235D, 250D, 265D,
                280D,
                295D, 310D, 330D, 350D, 370D, 390D, 410D
            }
        End Function
        Public Overrides Function GetDeltaT_Liquid() As Decimal()
            ' Holds 62 entries, equal in length to GetDeltaP_Liquid, so each index pairs one
            ' pressure with one value here. The values never decrease, running from 12 up to 140.
            ' For example, index 12 pairs pressure 10 with 34.
            Return New Decimal() {
                12D, 12D, 12D, 12D, 22D, 22D,
                22D,
                22D, 22D, 22D, 30D, 30D, 34D,
                38D,
                42D, 44D, 48D, 52D, 52D, 60D,
                63D, 66D, 69D, 72D, 75D,
                75D,
                76D, 80D, 80D, 84D, 84D, 88D,
                88D, 88D, 92D, 92D, 92D, 96D,
                96D, 96D, 100D, 100D, 100D, 104D,
                104D, 104D, 108D, 108D, 112D, 112D,
                116D, 116D, 120D, 120D, 124D, 124D,
                128D, 128D, 132D, 136D, 136D, 140D
            }
        End Function

        ' R-507 static pressure as a function of temperature
        ' 8th order polynomial
        Public Overrides Function PSatLiquid(ByVal T As Decimal) As Decimal
            ' Same guard as PSatGas, with no range test on T. The liquid curve has its own
            ' coefficients and one extra power.
            If Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' Converts T with Util.KelvinToCelcius, as PSatGas does, before the polynomial. The
            ' two-variable liquid functions below use T unconverted.
            T = Util.KelvinToCelcius(T)
            ' Computed in Double and converted to Decimal on return. At a converted T of 0, only
            ' the constant 623.9815626 remains. That is close to, but not equal to, PSatGas's
            ' 623.9529796145114, so the two curves differ slightly even at that point.
            Return 623.9815626 + 19.69324101 * T + 0.2335912274 * T ^ 2 _
              + 0.001198349425 * T ^ 3 + 2.084413481E-06 * T ^ 4 _
              + 3.5452646250000005E-09 * T ^ 5 _
              + 1.176318336E-10 * T ^ 6 + 1.74780711E-12 * T ^ 7 _
              + 1.0013323510000001E-14 * T ^ 8
        End Function
        ' Saturated refrigerant thermal conductivity [W/(m.K)]
        Public Overrides Function ConductivityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Or evaluates both checks, and either an invalid P or an invalid T returns the
            ' sentinel.
            If Not Util.IsValidNumber(P) _
              Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue

            ' A single inclusive test against LiquidValidityRange, which reads the property twice
            ' and builds two ZBrentBounds. Both ends, PsiTokPa(2.5D) and PsiTokPa(410D), count as
            ' inside.
            If P >= Me.LiquidValidityRange.LowerBounds And P <= Me.LiquidValidityRange.UpperBounds Then
                ' Terms P^i*T^j up to total degree 4, with T used as received.
                Return _
                   0.172587 - 7.012823E-06 * P - _
                   3.395828E-10 * P ^ 2 + 6.779614E-15 * P ^ 3 - _
                   2.8898350000000003E-19 * P ^ 4 + 0.00032628 * T + _
                   1.017829E-07 * P * T + 2.951833E-12 * P ^ 2 * T - _
                   1.53731E-17 * P ^ 3 * T - 7.464411E-06 * T ^ 2 - _
                   4.750670000000001E-10 * P * T ^ 2 - 6.6352640000000005E-15 * P ^ 2 * T ^ 2 + _
                   2.707332E-08 * T ^ 3 + 7.604943E-13 * P * T ^ 3 - _
                   3.3295799999999996E-11 * T ^ 4
            Else
                ' A P outside the liquid band gets the same sentinel as invalid input.
                Return Decimal.MaxValue
            End If
        End Function
        ' Saturated refrigerant density [kg/m^3]
        Public Overrides Function DensityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Same two-part guard as ConductivityLiquid, evaluated before the band test.
            If Not Util.IsValidNumber(P) _
              Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue

            ' The same single band as every liquid property, so there is no seam at 60 or 295
            ' here.
            If P >= Me.LiquidValidityRange.LowerBounds And P <= Me.LiquidValidityRange.UpperBounds Then
                ' Terms P^i*T^j up to total degree 6, 28 terms, each present. Computed in Double
                ' and narrowed to Decimal on return.
                Return _
                   -37196.02 - 3.382156 * P - 0.0004078406 * P ^ 2 _
                   + 9.809575000000002E-09 * P ^ 3 - _
                   1.753065E-12 * P ^ 4 + 3.4855520000000005E-18 * P ^ 5 - _
                   1.8619259999999998E-21 * P ^ 6 + 1022.607 * T + 0.07783089 * P * T + _
                   6.885374999999999E-06 * P ^ 2 * T - _
                   7.195479E-11 * P ^ 3 * T + 1.521098E-14 * P ^ 4 * T + _
                   1.1004259999999998E-19 * P ^ 5 * T - 11.14219 * T ^ 2 - _
                   0.0007110656 * P * T ^ 2 - 4.3851000000000007E-08 * P ^ 2 * T ^ 2 + _
                   5.936358E-14 * P ^ 3 * T ^ 2 - _
                   3.521089E-17 * P ^ 4 * T ^ 2 + 0.06432552 * T ^ 3 + _
                   3.227259E-06 * P * T ^ 3 + 1.251346E-10 * P ^ 2 * T ^ 3 + _
                   3.067372E-16 * P ^ 3 * T ^ 3 - _
                   0.0002081769 * T ^ 4 - 7.28208E-09 * P * T ^ 4 - _
                   1.3529130000000002E-13 * P ^ 2 * T ^ 4 + 3.5829059999999997E-07 * T ^ 5 + _
                   6.543702999999999E-12 * P * T ^ 5 - 2.564834E-10 * T ^ 6
            Else
                ' Out-of-band pressure returns the shared Decimal.MaxValue sentinel.
                Return Decimal.MaxValue
            End If
        End Function
        ' Saturated refrigerant enthalpy [J/kg]
        Public Overrides Function EnthalpyLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Same two-part guard as the other liquid functions.
            If Not Util.IsValidNumber(P) _
              Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue

            ' The inclusive LiquidValidityRange test decides between the polynomial and the
            ' sentinel.
            If P >= Me.LiquidValidityRange.LowerBounds And P <= Me.LiquidValidityRange.UpperBounds Then
                ' Terms P^i*T^j up to total degree 6, 28 terms, each present. T is used as
                ' received, without the conversion PSatLiquid applies.
                Return _
                   3310.612998 + 0.306697165 * P + 3.821535538E-05 * P ^ 2 - _
                   9.589816308E-10 * P ^ 3 + 1.667005751E-13 * P ^ 4 - _
                   5.538227012E-20 * P ^ 5 + 1.671093036E-22 * P ^ 6 - _
                   89.67516729 * T - 0.007070461911 * P * T - _
                   6.443517013E-07 * P ^ 2 * T + 7.190666838E-12 * P ^ 3 * T - _
                   1.4544747140000002E-15 * P ^ 4 * T - 1.1302862479999999E-20 * P ^ 5 * T + _
                   0.9946254428 * T ^ 2 + 6.478298468E-05 * P * T ^ 2 + _
                   4.09874536E-09 * P ^ 2 * T ^ 2 - 7.0970428460000004E-15 * P ^ 3 * T ^ 2 + _
                   3.3781133090000005E-18 * P ^ 4 * T ^ 2 - 0.0057807581 * T ^ 3 - _
                   2.947023002E-07 * P * T ^ 3 - _
                   1.168418951E-11 * P ^ 2 * T ^ 3 - 2.7254572000000004E-17 * P ^ 3 * T ^ 3 + _
                   1.881525715E-05 * T ^ 4 + 6.662557991E-10 * P * T ^ 4 + _
                   1.2622725349999999E-14 * P ^ 2 * T ^ 4 - _
                   3.253077657E-08 * T ^ 5 - 5.99696669E-13 * P * T ^ 5 + _
                   2.3375866379999997E-11 * T ^ 6
            Else
                ' Out-of-band pressure returns the same sentinel as invalid input.
                Return Decimal.MaxValue
            End If
        End Function
        ' Saturated refrigerant viscosity [Pa.s]
        Public Overrides Function ViscosityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Same two-part guard as the other liquid functions.
            If Not Util.IsValidNumber(P) _
              Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue

            ' The inclusive band test covers PsiTokPa(2.5D) to PsiTokPa(410D).
            If P >= Me.LiquidValidityRange.LowerBounds And P <= Me.LiquidValidityRange.UpperBounds Then
                ' Terms P^i*T^j up to total degree 7, 36 terms, each present. The large constant
                ' and T coefficients are summed in Double before the conversion to Decimal.
                Return _
                    201804.80385585508 + 1.895934115837651 * P - _
                    0.00027284138836863674 * P ^ 2 + 3.537746014822515E-09 * P ^ 3 + _
                    1.3336492278179315E-12 * P ^ 4 - 7.181715689783521E-16 * P ^ 5 + _
                    4.707428918068725E-20 * P ^ 6 - 4.14864623570724E-24 * P ^ 7 - _
                    5140.898524490819 * T - 0.04144631152850658 * P * T + _
                    5.78942574686561E-06 * P ^ 2 * T - 6.767459073134093E-11 * P ^ 3 * T + _
                    4.8671223384315225E-15 * P ^ 4 * T + _
                    4.6640946684634735E-18 * P ^ 5 * T - _
                    1.0908558122207916E-23 * P ^ 6 * T + _
                    56.998880234431965 * T ^ 2 + 0.0003769279426062708 * P * T ^ 2 - _
                    4.894363968759513E-08 * P ^ 2 * T ^ 2 + 2.190217699584576E-13 * P ^ 3 * T ^ 2 - _
                    9.835406405731935E-17 * P ^ 4 * T ^ 2 - _
                    1.025503077390114E-20 * P ^ 5 * T ^ 2 - _
                    0.3541564998232071 * T ^ 3 - 1.8106016998796954E-06 * P * T ^ 3 + _
                    2.0755170410036978E-10 * P ^ 2 * T ^ 3 + 6.514033786022751E-16 * P ^ 3 * T ^ 3 + _
                    2.5839122463497025E-19 * P ^ 4 * T ^ 3 + _
                    0.00132728568743439 * T ^ 4 + 4.809866411920227E-09 * P * T ^ 4 - _
                    4.446011901336083E-13 * P ^ 2 * T ^ 4 - 2.82679807591025E-18 * P ^ 3 * T ^ 4 - _
                    2.994309145595352E-06 * T ^ 5 - 6.63336104880823E-12 * P * T ^ 5 + _
                    3.8763265564397577E-16 * P ^ 2 * T ^ 5 + 3.760081025589409E-09 * T ^ 6 + _
                    3.650781821912595E-15 * P * T ^ 6 - 2.0257542735281278E-12 * T ^ 7
            Else
                ' A P outside the liquid band returns Decimal.MaxValue, the same value an invalid
                ' input produces.
                Return Decimal.MaxValue
            End If
        End Function
        ' Saturated refrigerant entropy [J/(kg.K)]
        Public Overrides Function EntropyLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Entropy data have not been computed
            Return Decimal.MaxValue
        End Function

    End Class
End Namespace
