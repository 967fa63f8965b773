' Computes property values for one refrigerant blend from fitted polynomials, for gas and liquid
' states, plus two saturation pressures that depend on temperature alone. Callers get the single
' shared object through Calculate and then call the property functions, none of which writes any
' state. Each P–T function except EntropyLiquid checks P and T with Util.IsValidNumber. It then
' picks a polynomial by testing P against the validity-range properties, three contiguous gas
' bands or one liquid band, and evaluates that polynomial in Double before narrowing the sum to
' Decimal. Decimal.MaxValue marks rejected input. The saturation functions first pass T through
' Util.KelvinToCelcius, while the P–T functions use T exactly as passed, and the DeltaP and DeltaT
' methods return fixed grids whose entries pair by index.
Imports GalviNor.Physics.Utility

Namespace BestFit
''' <summary>
''' Fitted-polynomial properties of one refrigerant blend, served through a single shared instance.
''' Each P–T property function returns Decimal.MaxValue when Util.IsValidNumber rejects P or T, or
''' when P lies outside every band it supports.
''' </summary>
Public Class R422a
    Inherits ARefrigerantBestFit

#Region " Singleton "
    ''' <summary>
    ''' Holds the one shared instance. It stays Nothing until the first call to Calculate.
    ''' </summary>
    Private Shared mobjInstance As R422a
#End Region

#Region "Constants"
    ''' <summary>
    ''' Molar mass in g mol-1
    ''' </summary>
    Public Overrides ReadOnly Property MolarMass() As Decimal
        Get
            ' None of the polynomials in this class read MolarMass, so changing it leaves every
            ' computed property unchanged.
            Return 113.6042164D
        End Get
    End Property

    ''' <summary>
    ''' The highest valid T for gas function (not saturated T) [K]
    ''' </summary>
    Public Overrides ReadOnly Property GasTMax() As Decimal
        Get
            ' The gas P–T functions in this class never read GasTMin or GasTMax. They check P
            ' alone, so these limits only take effect where a caller applies them.
            Return 330.034D
        End Get
    End Property

    ''' <summary>
    ''' The lowest valid T for gas function (not saturated T) [K]
    ''' </summary>
    Public Overrides ReadOnly Property GasTMin() As Decimal
        Get
            ' With GasTMax at 330.034, the gas temperature window is 131.124 wide. Both gas limits
            ' sit above the liquid limits of 195.733 and 329.242, so a T between 195.733 and
            ' 198.91 is inside the liquid limits but below the gas limit. That difference matters
            ' only to callers that enforce these properties, because no function in this class
            ' reads them.
            Return 198.91D
        End Get
    End Property

    ''' <summary>
    ''' First of three contiguous gas pressure bands, from 2.5 to 60 psi converted through
    ''' Util.PsiTokPa. P passed to the gas functions must be in the same unit that Util.PsiTokPa
    ''' returns. Each read builds a new ZBrentBounds.
    ''' </summary>
    Public Overrides ReadOnly Property GasValidityRange1() As ZBrentBounds
        Get
            ' Both ends are rebuilt from psi figures on every read, so the bounds follow whatever
            ' Util.PsiTokPa returns. The figures 2.5 and 60 are the first entry and the entry at
            ' index 22 of GetDeltaP_Gas. The gas functions compare with >= and <=, so a P equal to
            ' either end selects this band.
            Return New ZBrentBounds(Util.PsiTokPa(2.5D), Util.PsiTokPa(60D))
        End Get
    End Property

    ''' <summary>
    ''' Middle gas band, 60 to 295 psi. Its lower end equals range 1's upper end, and P exactly
    ''' there is handled by range 1 because the gas functions test range 1 first.
    ''' </summary>
    Public Overrides ReadOnly Property GasValidityRange2() As ZBrentBounds
        Get
            ' Range 1 claims the 60 psi point first, so in practice range 2 covers P strictly
            ' above Util.PsiTokPa(60D) up to and including Util.PsiTokPa(295D). In GetDeltaP_Gas
            ' the 31 entries from 65 to 295, indices 23 to 53, fall in this span.
            Return New ZBrentBounds(Util.PsiTokPa(60D), Util.PsiTokPa(295D))
        End Get
    End Property

    ''' <summary>
    ''' Top gas band, 295 to 390 psi. P above its upper bound is outside every gas fit, and each gas
    ''' P–T function returns Decimal.MaxValue for it.
    ''' </summary>
    Public Overrides ReadOnly Property GasValidityRange3() As ZBrentBounds
        Get
            ' Range 2 takes the shared point, so in practice range 3 starts just above
            ' Util.PsiTokPa(295D). Its top figure, 390, is also the top figure of
            ' LiquidValidityRange and the last entry of both grid arrays, so the gas and liquid
            ' fits stop at the same pressure.
            Return New ZBrentBounds(Util.PsiTokPa(295D), Util.PsiTokPa(390D))
        End Get
    End Property

    ''' <summary>
    ''' The highest valid T for liquid function (not saturated T) [K]
    ''' </summary>
    Public Overrides ReadOnly Property LiquidTMax() As Decimal
        Get
            ' As with the gas limits, the liquid functions here check P alone and never read
            ' LiquidTMin or LiquidTMax.
            Return 329.242D
        End Get
    End Property

    ''' <summary>
    ''' The lowest valid T for liquid function (not saturated T) [K]
    ''' </summary>
    Public Overrides ReadOnly Property LiquidTMin() As Decimal
        Get
            ' Together with LiquidTMax this gives a span of 133.509 (329.242 − 195.733). That is
            ' slightly wider than the 131.124 of the gas limits and lower at both ends.
            Return 195.733D
        End Get
    End Property

    ''' <summary>
    ''' One band covers the whole liquid span, 2.5 to 390 psi, which matches the outer ends of gas
    ''' ranges 1 and 3 combined. The liquid functions therefore need no band selection. Each read
    ''' builds a new ZBrentBounds.
    ''' </summary>
    Public Overrides ReadOnly Property LiquidValidityRange() As ZBrentBounds
        Get
            ' Its ends come from the same two Util.PsiTokPa calls, with 2.5 and 390, that give
            ' GasValidityRange1's lower end and GasValidityRange3's upper end. A P equal to either
            ' of these end values therefore passes both the liquid check and the gas dispatch.
            Return New ZBrentBounds(Util.PsiTokPa(2.5D), Util.PsiTokPa(390D))
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Private, so instances come only from Calculate.
    ''' </summary>
    Private Sub New()
        'Singleton
    End Sub

    ''' <summary>
    ''' R422a instance
    ''' </summary>
    Public Shared Function Calculate() As R422a
        ' The instance is created on the first call only. Every later call returns that same
        ' object.
        If mobjInstance Is Nothing Then
            ' Only here does the private New run, and it does nothing. This class declares no
            ' instance fields, so every result comes from the arguments and the constants written
            ' in the methods.
            mobjInstance = New R422a
        End If
        ' Nothing in this class ever resets mobjInstance. A stored reference and a fresh call such
        ' as R422a.Calculate().DensityGas(P, T) therefore reach the same object.
        Return mobjInstance
    End Function

    ''' <summary>
    ''' Returns a new array on each call, so a caller that changes it does not affect later calls.
    ''' The 59 values are psi figures left unconverted, running from 2.5 to 390 like the figures
    ''' given to Util.PsiTokPa for the gas bands. They include the band breaks at 60 and 295.
    ''' </summary>
    Public Overrides Function GetDeltaP_Gas() As Decimal()
        ' Entry i of this array pairs with entry i of GetDeltaT_Gas. For example, index 22 is 60
        ' with 140, index 23 is 65 with 165, and index 58 is 390 with 315. Steps between
        ' neighbours range from 0.5 at the low end, as in 2.5 to 3, up to 20 near the top, as in
        ' 330 to 350.
        Return New Decimal() {2.5D, 3D, 3.5D, 4D, 4.5D, 5D, 6D, 6.5D, 7.5D, 8.75D, _
                                10D, 12.5D, 15D, 17.5D, 20D, 25D, 30D, 35D, _
                                40D, 45D, 50D, 55D, 60D, 65D, 70D, 75D, _
                                80D, 85D, 90D, 95D, 100D, 105D, 110D, 115D, _
                                120D, 125D, 130D, 135D, 140D, 145D, 150D, 155D, _
                                160D, 170D, 180D, 190D, 200D, 210D, 220D, 235D, _
                                250D, 265D, 280D, 295D, 310D, 330D, 350D, 370D, 390D}
    End Function

    ''' <summary>
    ''' Holds 59 entries, one per entry of GetDeltaP_Gas, so keep the two lengths equal when editing
    ''' either array. Values never decrease along the array, from 130 at the low-pressure end to 315
    ''' at the high end.
    ''' </summary>
    Public Overrides Function GetDeltaT_Gas() As Decimal()
        ' Traced by index against GetDeltaP_Gas, pressures 2.5 through 40 (indices 0 to 18) pair
        ' with 130, 45 to 60 with 140, 65 to 85 with 165, 90 with 180 and 95 with 200. Pressures
        ' 100 to 135 pair with 235, 140 to 155 with 275, 160 to 220 with 285, 235 with 294, 250
        ' with 308, and 265 to 390 with 315.
        Return New Decimal() {130D, 130D, 130D, 130D, 130D, _
                              130D, 130D, 130D, 130D, _
                              130D, 130D, 130D, 130D, _
                              130D, 130D, 130D, 130D, _
                              130D, 130D, 140D, 140D, _
                              140D, 140D, 165D, 165D, _
                              165D, 165D, 165D, 180D, _
                              200D, 235D, _
                              235D, 235D, 235D, 235D, _
                              235D, 235D, 235D, _
                              275D, 275D, 275D, 275D, _
                              285D, 285D, 285D, 285D, _
                              285D, 285D, 285D, _
                              294D, 308D, 315D, 315D, _
                              315D, 315D, 315D, 315D, _
                              315D, 315D}
    End Function

    ''' <summary>
    ''' T is the only input and is not checked against GasTMin or GasTMax. Any value
    ''' Util.IsValidNumber accepts is evaluated by the degree-7 polynomial.
    ''' </summary>
    Public Overrides Function PSatGas(ByVal T As Decimal) As Decimal
        ' No range test follows this check, so any T that Util.IsValidNumber accepts goes on to
        ' the conversion. As a trace, a converted T of 10 gives 587.4750 + 191.1302 + 23.2867 +
        ' 1.2125 + 0.0220 + 0.0011 + 0.0002, about 803.1277. A converted T of −10 flips the signs
        ' of the odd-power terms and gives about 418.4401.
        Dim bobT As Boolean = Util.IsValidNumber(T)
        ' A rejected T returns before the conversion, so Util.KelvinToCelcius never sees it. On
        ' the accepted path the Double sum is narrowed to Decimal on return, and a large T can
        ' exceed the Decimal range there. At a converted T of 1,000,000 the T^7 term alone is
        ' about 6.09E+29, above Decimal.MaxValue, so the narrowing throws OverflowException rather
        ' than returning the sentinel.
        If (Not bobT) Then Return Decimal.MaxValue
        ' T is ByVal, so reassigning it here leaves the caller's variable unchanged. From this
        ' step on, the polynomial runs on the value returned by Util.KelvinToCelcius. The P–T
        ' functions in this class skip this step and use T as passed.
        T = Util.KelvinToCelcius(T)
        ' At a converted T of 0, only the constant survives, giving 587.475047334329. PSatLiquid
        ' gives 620.0772891 at the same point, so the two saturation fits are not interchangeable.
        Return 587.475047334329 + _
               19.113022791798294 * Convert.ToDouble(T) + _
               0.23286653155330755 * Math.Pow(Convert.ToDouble(T), 2) + _
               0.0012125078336688584 * Math.Pow(Convert.ToDouble(T), 3) + _
               2.2010571162537824E-06 * Math.Pow(Convert.ToDouble(T), 4) + _
               1.057431173303838E-08 * Math.Pow(Convert.ToDouble(T), 5) + _
               1.549188136834029E-10 * Math.Pow(Convert.ToDouble(T), 6) + _
               6.092083317712078E-13 * Math.Pow(Convert.ToDouble(T), 7)
    End Function

    ''' <summary>
    ''' Only P is checked against a band. T is never compared with GasTMin or GasTMax, so a T
    ''' outside them is still evaluated by extrapolation, and callers must keep it within those
    ''' limits.
    ''' </summary>
    Public Overrides Function ConductivityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
        ' Or does not short-circuit, so both Util.IsValidNumber calls always run. Likewise each
        ' And below reads its range property twice, building two new ZBrentBounds objects per
        ' test.
        Dim bobT As Boolean = Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T)
        ' Returning here skips all three band tests, so the caller receives the same
        ' Decimal.MaxValue whether P, T or both were rejected. The caller cannot tell which input
        ' failed.
        If bobT Then Return Decimal.MaxValue
        ' The three gas bands are tested in order 1, 2, 3, and neighbouring bands share an end
        ' point. The upper bound of range 1 and the lower bound of range 2 both come from
        ' Util.PsiTokPa(60D), and the same holds for 295 between ranges 2 and 3. A P exactly at a
        ' shared bound passes both tests, so the earlier band always wins. Reordering these blocks
        ' would move those two points to the other polynomial.
        bobT = (P >= GasValidityRange1.LowerBounds) And (P <= GasValidityRange1.UpperBounds)
        ' A false test falls through to the range 2 test, and only a P inside one band's inclusive
        ' ends reaches a polynomial. When P lies in range 3, this function reads a range property
        ' six times across the three tests. That builds six ZBrentBounds and makes twelve
        ' Util.PsiTokPa calls before any arithmetic.
        If bobT Then
            ' Band 1 is a full quadratic in P and T: every P^i·T^j with i + j ≤ 2 appears once,
            ' six terms in all. With P = 200 and T = 300, if that P lies in range 1, the terms are
            ' about −0.005088 + 0.000033 + 0.000015 + 0.015300 + 0.000005 + 0.004088, near
            ' 0.01435. The T and T² terms carry almost the whole value.
            Return (-0.005088310640898198 + _
                   1.6728005033142202E-07 * Convert.ToDouble(P) + _
                   3.6963438450628173E-10 * Math.Pow(Convert.ToDouble(P), 2) + _
                   5.099875318523561E-05 * Convert.ToDouble(T) + _
                   7.964886663520405E-11 * Convert.ToDouble(P) * Convert.ToDouble(T) + _
                   4.5419074774186296E-08 * Math.Pow(Convert.ToDouble(T), 2))
        End If
        ' Each band has its own separately fitted polynomial, and nothing here forces two
        ' neighbouring polynomials to agree at their shared bound. A step in the result can
        ' therefore appear where P crosses Util.PsiTokPa(60D).
        bobT = (P >= GasValidityRange2.LowerBounds) And (P <= GasValidityRange2.UpperBounds)
        ' This test is reached only after the range 1 test fails, so a P equal to
        ' Util.PsiTokPa(60D) never gets here. Each band's polynomial is separate, so editing one
        ' band's coefficients changes results only for P inside that band.
        If bobT Then
            ' This is a full polynomial of total degree 7 in P and T: each P^i·T^j with i + j ≤ 7
            ' appears exactly once, 36 terms in all. The terms are grouped by rising power of T
            ' and, within a group, by rising power of P. Each sign sits in the operator before its
            ' term, so a coefficient's sign is changed by switching that + or −, not by editing
            ' the literal.
            Return (0.3494706642234923 + _
                   0.0005685790295398405 * Convert.ToDouble(P) + _
                   3.917547877907252E-07 * Math.Pow(Convert.ToDouble(P), 2) + _
                   1.2398618044722282E-10 * Math.Pow(Convert.ToDouble(P), 3) + _
                   1.9333207607496616E-14 * Math.Pow(Convert.ToDouble(P), 4) + _
                   4.929134739967272E-19 * Math.Pow(Convert.ToDouble(P), 5) + _
                   2.4398806234332834E-22 * Math.Pow(Convert.ToDouble(P), 6) - _
                   7.042424047320689E-27 * Math.Pow(Convert.ToDouble(P), 7) - _
                   0.007309342173432527 * Convert.ToDouble(T) - _
                   1.0001115235107826E-05 * Convert.ToDouble(P) * Convert.ToDouble(T) - _
                   5.507850493121474E-09 * Math.Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) - _
                   1.360292763682617E-12 * Math.Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) - _
                   1.4322146757769715E-16 * Math.Pow(Convert.ToDouble(P), 4) * Convert.ToDouble(T) - _
                   6.427992534311642E-21 * Math.Pow(Convert.ToDouble(P), 5) * Convert.ToDouble(T) - _
                   5.262576144054853E-25 * Math.Pow(Convert.ToDouble(P), 6) * Convert.ToDouble(T) + _
                   6.488851316316838E-05 * Math.Pow(Convert.ToDouble(T), 2) + _
                   7.233203839513492E-08 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 2) + _
                   3.0750970967721767E-11 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 2) + _
                   5.486455047616335E-15 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 2) + _
                   3.7805385543355693E-19 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 2) + _
                   1.2868200668560257E-23 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 2) - _
                   3.1409472411198756E-07 * Math.Pow(Convert.ToDouble(T), 3) - _
                   2.755145181871449E-10 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 3) - _
                   8.492253113277083E-14 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 3) - _
                   9.75498795356657E-18 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 3) - _
                   3.550168215460782E-22 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 3) + _
                   9.032025198184377E-10 * Math.Pow(Convert.ToDouble(T), 4) + _
                   5.830765843276727E-13 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 4) + _
                   1.159702271899403E-16 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 4) + _
                   6.52962660742225E-21 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 4) - _
                   1.5414954265904381E-12 * Math.Pow(Convert.ToDouble(T), 5) - _
                   6.501345271958337E-16 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 5) - _
                   6.28009896681726E-20 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 5) + _
                   1.4455766143229098E-15 * Math.Pow(Convert.ToDouble(T), 6) + _
                   2.98574363278221E-19 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 6) - _
                   5.746368380403811E-19 * Math.Pow(Convert.ToDouble(T), 7))
        End If
        ' This test is reached only when P failed both earlier tests. If P fails here too, control
        ' goes to the final Return, and P is never clamped to the nearest band end.
        bobT = (P >= GasValidityRange3.LowerBounds) And (P <= GasValidityRange3.UpperBounds)
        ' Band 3 is a full polynomial of total degree 10: all 66 terms P^i·T^j with i + j ≤ 10
        ' appear, in the same T-then-P order as band 2. With that complete layout, each T group
        ' shrinks by one term per step, from 11 terms down to 1, so counting the groups shows
        ' whether a term is missing or duplicated.
        If bobT Then
            ' Terms run to P^10 and T^10. A coefficient change is amplified by those powers, so
            ' copy every coefficient with all its digits.
            Return (68.55943705442452 + _
                   0.06487056859214489 * Convert.ToDouble(P) + _
                   5.449086927410262E-05 * Math.Pow(Convert.ToDouble(P), 2) + _
                   2.2732005606091464E-08 * Math.Pow(Convert.ToDouble(P), 3) + _
                   5.0116186811730264E-12 * Math.Pow(Convert.ToDouble(P), 4) - _
                   7.307023304981585E-17 * Math.Pow(Convert.ToDouble(P), 5) - _
                   4.585164212984635E-19 * Math.Pow(Convert.ToDouble(P), 6) - _
                   1.014629303799167E-22 * Math.Pow(Convert.ToDouble(P), 7) + _
                   5.206744116045285E-26 * Math.Pow(Convert.ToDouble(P), 8) + _
                   3.7887386701535426E-29 * Math.Pow(Convert.ToDouble(P), 9) - _
                   1.0277362689162673E-32 * Math.Pow(Convert.ToDouble(P), 10) - _
                   1.7437373935457765 * Convert.ToDouble(T) - _
                   0.001837003575996033 * Convert.ToDouble(P) * Convert.ToDouble(T) - _
                   1.247713710702329E-06 * Math.Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) - _
                   4.305251829872903E-10 * Math.Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) - _
                   6.315624180831551E-14 * Math.Pow(Convert.ToDouble(P), 4) * Convert.ToDouble(T) + _
                   1.3492810784823508E-17 * Math.Pow(Convert.ToDouble(P), 5) * Convert.ToDouble(T) + _
                   7.432463667646396E-21 * Math.Pow(Convert.ToDouble(P), 6) * Convert.ToDouble(T) - _
                   1.3087176260230648E-24 * Math.Pow(Convert.ToDouble(P), 7) * Convert.ToDouble(T) - _
                   1.9161138302676266E-27 * Math.Pow(Convert.ToDouble(P), 8) * Convert.ToDouble(T) + _
                   4.264610406002008E-31 * Math.Pow(Convert.ToDouble(P), 9) * Convert.ToDouble(T) + _
                   0.02093208052686018 * Math.Pow(Convert.ToDouble(T), 2) + _
                   2.2109010209599812E-05 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 2) + _
                   1.2242019476400255E-08 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 2) + _
                   3.313034698371611E-12 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 2) + _
                   1.8364112519620026E-16 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 2) - _
                   1.6231149619642678E-19 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 2) - _
                   2.864478213229958E-24 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 2) + _
                   4.0209054324109684E-26 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 2) - _
                   7.33507216215356E-30 * Math.Pow(Convert.ToDouble(P), 8) * Math.Pow(Convert.ToDouble(T), 2) - _
                   0.00015328867864333005 * Math.Pow(Convert.ToDouble(T), 3) - _
                   1.5013226305876046E-07 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 3) - _
                   6.680149410574799E-11 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 3) - _
                   1.2750094216714747E-14 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 3) + _
                   7.247329896693804E-19 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 3) + _
                   3.7485015489579807E-22 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 3) - _
                   4.472307521116241E-25 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 3) + _
                   6.626947131981036E-29 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 3) + _
                   7.459196173901078E-07 * Math.Pow(Convert.ToDouble(T), 4) + _
                   6.370866681714016E-10 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 4) + _
                   2.1857498477737646E-13 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 4) + _
                   2.3383536630737148E-17 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 4) - _
                   3.296460789135199E-21 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 4) + _
                   2.7979935439603877E-24 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 4) - _
                   3.219864269953705E-28 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 4) - _
                   2.4896539939030763E-09 * Math.Pow(Convert.ToDouble(T), 5) - _
                   1.7512911009543519E-12 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 5) - _
                   4.2787890895849353E-16 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 5) - _
                   1.7212430976066502E-20 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 5) - _
                   1.050544211325582E-23 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 5) + _
                   6.817754287092433E-28 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 5) + _
                   5.72268678867144E-12 * Math.Pow(Convert.ToDouble(T), 6) + _
                   3.1005853186370797E-15 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 6) + _
                   4.81988253569853E-19 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 6) + _
                   4.510319172525146E-23 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 6) + _
                   8.940634525121229E-28 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 6) - _
                   8.883588245298428E-15 * Math.Pow(Convert.ToDouble(T), 7) - _
                   3.3900460122587343E-18 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 7) - _
                   3.7354383041480044E-22 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 7) - _
                   1.5585121427769067E-26 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 7) + _
                   8.864400747208649E-18 * Math.Pow(Convert.ToDouble(T), 8) + _
                   2.174717912715649E-21 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 8) + _
                   1.2254519894487577E-25 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 8) - _
                   5.1672748714508446E-21 * Math.Pow(Convert.ToDouble(T), 9) - _
                   6.189919690096444E-25 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 9) + _
                   1.3401466743249135E-24 * Math.Pow(Convert.ToDouble(T), 10))
        End If
        ' Reached only when P is below range 1's lower bound or above range 3's upper bound. This
        ' is the same value returned for an input Util.IsValidNumber rejects, so a caller testing
        ' for either case compares against Decimal.MaxValue.
        Return Decimal.MaxValue
    End Function

    ''' <summary>
    ''' Same dispatch as ConductivityGas: P picks one of three band polynomials, tested in order 1,
    ''' 2, 3. Invalid input or a P outside all bands gives Decimal.MaxValue, and T is used
    ''' unchecked.
    ''' </summary>
    Public Overrides Function DensityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
        ' The validation, the band order and the out-of-band result are identical to
        ' ConductivityGas, and only the coefficients and polynomial degrees differ. The dispatch
        ' logic is written out separately in each gas function, so a change to it has to be
        ' repeated in every one.
        Dim bobT As Boolean = Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T)
        ' Returning before the band tests means the range properties are never read for rejected
        ' input, so no ZBrentBounds is built on this path.
        If bobT Then Return Decimal.MaxValue
        ' The test is inclusive at both ends, so a P exactly equal to Util.PsiTokPa(2.5D) or to
        ' Util.PsiTokPa(60D) takes band 1 here, as in the other gas functions.
        bobT = (P >= GasValidityRange1.LowerBounds) And (P <= GasValidityRange1.UpperBounds)
        ' Band 1 of density is a full degree-5 polynomial: 21 terms P^i·T^j with i + j ≤ 5,
        ' grouped by power of T into groups of 6, 5, 4, 3, 2 and 1 terms.
        If bobT Then
            ' The terms without P already nearly cancel. At T = 300 they are 26.68 − 155.83 +
            ' 358.88 − 407.95 + 229.12 − 50.92, which sums to about −0.0016, so even a small edit
            ' to one of these coefficients shifts the result by a large fraction.
            Return (26.68453506282755 + _
                   0.4563609158666238 * Convert.ToDouble(P) + _
                   0.0005829356167181581 * Math.Pow(Convert.ToDouble(P), 2) + _
                   1.7793291817305336E-07 * Math.Pow(Convert.ToDouble(P), 3) + _
                   3.7627312388022673E-11 * Math.Pow(Convert.ToDouble(P), 4) - _
                   1.869731590155836E-15 * Math.Pow(Convert.ToDouble(P), 5) - _
                   0.5194185891525268 * Convert.ToDouble(T) - _
                   0.004735718719090531 * Convert.ToDouble(P) * Convert.ToDouble(T) - _
                   5.2666397727544755E-06 * Math.Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) - _
                   1.1787934457376629E-09 * Math.Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) - _
                   1.1241788523732999E-13 * Math.Pow(Convert.ToDouble(P), 4) * Convert.ToDouble(T) + _
                   0.003987605922195251 * Math.Pow(Convert.ToDouble(T), 2) + _
                   2.1928413879292204E-05 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 2) + _
                   1.6305996513752888E-08 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 2) + _
                   1.9539820936690897E-12 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 2) - _
                   1.5109169323089206E-05 * Math.Pow(Convert.ToDouble(T), 3) - _
                   4.7519172095929954E-08 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 3) - _
                   1.7155671058727126E-11 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 3) + _
                   2.8286230098427958E-08 * Math.Pow(Convert.ToDouble(T), 4) + _
                   3.9426442718063955E-11 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 4) - _
                   2.0953100022626287E-11 * Math.Pow(Convert.ToDouble(T), 5))
        End If
        ' This test is reached only after the range 1 test fails, so a P equal to
        ' Util.PsiTokPa(60D) has already returned from band 1 and never uses this polynomial.
        bobT = (P >= GasValidityRange2.LowerBounds) And (P <= GasValidityRange2.UpperBounds)
        ' Band 2 of density is a full degree-8 polynomial of 45 terms, with T groups of 9, 8 and
        ' so on down to 1. At T = 300, the terms without P range from about +348,000 to about
        ' −322,000 and net to about −1000, before any P term is added.
        If bobT Then
            ' The constant 8286.79 is offset by T terms with coefficients in the hundreds, so this
            ' fit depends on every coefficient keeping its full digits.
            Return (8286.792217635324 + _
                   16.197488000172413 * Convert.ToDouble(P) + _
                   0.01237625620074897 * Math.Pow(Convert.ToDouble(P), 2) + _
                   4.355911882177774E-06 * Math.Pow(Convert.ToDouble(P), 3) + _
                   7.874309350478983E-10 * Math.Pow(Convert.ToDouble(P), 4) + _
                   7.79637298624947E-14 * Math.Pow(Convert.ToDouble(P), 5) - _
                   5.290762455756989E-18 * Math.Pow(Convert.ToDouble(P), 6) + _
                   1.5102554252011708E-21 * Math.Pow(Convert.ToDouble(P), 7) - _
                   1.0503027581611994E-26 * Math.Pow(Convert.ToDouble(P), 8) - _
                   198.07483258664809 * Convert.ToDouble(T) - _
                   0.32516670615190707 * Convert.ToDouble(P) * Convert.ToDouble(T) - _
                   0.00020514719065669224 * Math.Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) - _
                   5.8939415884629225E-08 * Math.Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) - _
                   8.441894535706988E-12 * Math.Pow(Convert.ToDouble(P), 4) * Convert.ToDouble(T) - _
                   4.569012761484279E-16 * Math.Pow(Convert.ToDouble(P), 5) * Convert.ToDouble(T) - _
                   5.0526233765635005E-21 * Math.Pow(Convert.ToDouble(P), 6) * Convert.ToDouble(T) - _
                   3.7694552017546024E-24 * Math.Pow(Convert.ToDouble(P), 7) * Convert.ToDouble(T) + _
                   2.04608168949585 * Math.Pow(Convert.ToDouble(T), 2) + _
                   0.0027842437059026398 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 2) + _
                   1.4111505518855471E-06 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 2) + _
                   3.175241751403941E-10 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 2) + _
                   3.2554626985358304E-14 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 2) + _
                   1.0973740929552122E-18 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 2) + _
                   4.8010602718953374E-23 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 2) - _
                   0.011932818120411975 * Math.Pow(Convert.ToDouble(T), 3) - _
                   1.3121784087681798E-05 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 3) - _
                   5.146299128200453E-09 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 3) - _
                   8.46111539555179E-13 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 3) - _
                   5.505053651397572E-17 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 3) - _
                   1.1322411991688596E-21 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 3) + _
                   4.298599079813037E-05 * Math.Pow(Convert.ToDouble(T), 4) + _
                   3.673746942575742E-08 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 4) + _
                   1.0474884936343555E-11 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 4) + _
                   1.1142219958247724E-15 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 4) + _
                   3.544262348055322E-20 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 4) - _
                   9.797333447690429E-08 * Math.Pow(Convert.ToDouble(T), 5) - _
                   6.109129639434993E-11 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 5) - _
                   1.1268153507511997E-14 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 5) - _
                   5.8209676122644095E-19 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 5) + _
                   1.3801035754975772E-10 * Math.Pow(Convert.ToDouble(T), 6) + _
                   5.5863468991883405E-14 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 6) + _
                   5.003545690701667E-18 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 6) - _
                   1.0988248315533725E-13 * Math.Pow(Convert.ToDouble(T), 7) - _
                   2.1669336749349177E-17 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 7) + _
                   3.7867854337654823E-17 * Math.Pow(Convert.ToDouble(T), 8))
        End If
        ' This test is reached only after both earlier tests fail, so a P equal to
        ' Util.PsiTokPa(295D) takes band 2 and never this polynomial.
        bobT = (P >= GasValidityRange3.LowerBounds) And (P <= GasValidityRange3.UpperBounds)
        ' Band 3 is a full degree-9 polynomial of 55 terms, in T groups of 10 down to 1. The last
        ' lines of the sum are therefore the high-T terms T^8, P·T^8 and T^9, and a dropped line
        ' in the middle would leave one group a term short.
        If bobT Then
            ' Terms run to P^9 and T^9. The constant alone is 224536.06, so the result depends on
            ' large terms offsetting each other, and digits must not be trimmed.
            Return (224536.05774174945 + _
                   94.34217971004584 * Convert.ToDouble(P) + _
                   0.11762426429770667 * Math.Pow(Convert.ToDouble(P), 2) + _
                   4.692222417102953E-05 * Math.Pow(Convert.ToDouble(P), 3) + _
                   5.893054015616641E-09 * Math.Pow(Convert.ToDouble(P), 4) - _
                   2.6694984235515152E-12 * Math.Pow(Convert.ToDouble(P), 5) - _
                   1.1862766571232314E-15 * Math.Pow(Convert.ToDouble(P), 6) + _
                   2.333000598203546E-19 * Math.Pow(Convert.ToDouble(P), 7) + _
                   3.127934535930375E-22 * Math.Pow(Convert.ToDouble(P), 8) - _
                   7.454107931213905E-26 * Math.Pow(Convert.ToDouble(P), 9) - _
                   4659.049334641167 * Convert.ToDouble(T) - _
                   2.898709957564809 * Convert.ToDouble(P) * Convert.ToDouble(T) - _
                   0.002366759401019682 * Math.Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) - _
                   6.945510572375005E-07 * Math.Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) - _
                   2.8389021015152967E-12 * Math.Pow(Convert.ToDouble(P), 4) * Convert.ToDouble(T) + _
                   5.5249115894045005E-14 * Math.Pow(Convert.ToDouble(P), 5) * Convert.ToDouble(T) + _
                   6.072953082404556E-20 * Math.Pow(Convert.ToDouble(P), 6) * Convert.ToDouble(T) - _
                   1.30578528749997E-20 * Math.Pow(Convert.ToDouble(P), 7) * Convert.ToDouble(T) + _
                   2.5909946094693154E-24 * Math.Pow(Convert.ToDouble(P), 8) * Convert.ToDouble(T) + _
                   46.016538411202745 * Math.Pow(Convert.ToDouble(T), 2) + _
                   0.0337737851029458 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 2) + _
                   1.9478671349523905E-05 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 2) + _
                   3.637749406218088E-09 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 2) - _
                   6.048441994678027E-13 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 2) - _
                   1.7398098877495432E-16 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 2) + _
                   2.1637708329941968E-19 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 2) - _
                   3.5961831245198396E-23 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 2) - _
                   0.27971129855226273 * Math.Pow(Convert.ToDouble(T), 3) - _
                   0.00020652954578599732 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 3) - _
                   8.34344760094949E-08 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 3) - _
                   6.4653136585577704E-12 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 3) + _
                   2.5216917329877995E-15 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 3) - _
                   1.78373586592613E-18 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 3) + _
                   2.4873820778491846E-22 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 3) + _
                   0.001127175471637157 * Math.Pow(Convert.ToDouble(T), 4) + _
                   7.393435286062614E-07 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 4) + _
                   1.932966497149291E-10 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 4) - _
                   9.565737773268511E-16 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 4) + _
                   7.808437110460163E-18 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 4) - _
                   8.480467471804012E-22 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 4) - _
                   3.0552922513964116E-06 * Math.Pow(Convert.ToDouble(T), 5) - _
                   1.5895340408783519E-09 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 5) - _
                   2.3584823446915166E-13 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 5) - _
                   2.8743279785284684E-17 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 5) + _
                   8.350910384070483E-22 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 5) + _
                   5.472435345471418E-09 * Math.Pow(Convert.ToDouble(T), 6) + _
                   2.003069549546868E-12 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 6) + _
                   2.28114940092822E-16 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 6) + _
                   7.084374839348679E-21 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 6) - _
                   6.1695110795932405E-12 * Math.Pow(Convert.ToDouble(T), 7) - _
                   1.4728527977703852E-15 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 7) - _
                   8.019143680231557E-20 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 7) + _
                   4.0106009150819634E-15 * Math.Pow(Convert.ToDouble(T), 8) + _
                   4.662590770170787E-19 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 8) - _
                   1.144395287990987E-18 * Math.Pow(Convert.ToDouble(T), 9))
        End If
        ' Control reaches this line only when every band test failed for a valid P. No
        ' extrapolation beyond the gas bands is attempted.
        Return Decimal.MaxValue
    End Function

    ''' <summary>
    ''' Same band dispatch as the other gas functions. Band 3 here reaches P^15 and T^15, the
    ''' highest powers in this class.
    ''' </summary>
    Public Overrides Function EnthalpyGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
        ' Validation and band order match ConductivityGas. Band 3 of this function is one of the
        ' two largest sums in this class, with 136 terms; KFactorGas band 3 is the other. A call
        ' with P in range 3 therefore spends most of its time in that one expression.
        Dim bobT As Boolean = Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T)
        ' This path returns the Decimal sentinel directly and does no polynomial arithmetic,
        ' unlike the band paths below, whose Double sums are narrowed on return.
        If bobT Then Return Decimal.MaxValue
        ' The test is inclusive, so a P equal to Util.PsiTokPa(60D) takes the quartic band 1 fit
        ' rather than the degree-10 band 2 fit.
        bobT = (P >= GasValidityRange1.LowerBounds) And (P <= GasValidityRange1.UpperBounds)
        ' Band 1 is a full degree-4 polynomial of 15 terms, in T groups of 5, 4, 3, 2 and 1.
        If bobT Then
            ' Band 1 uses at most fourth powers, while bands 2 and 3 go far higher. The bands do
            ' not share a common term layout, so coefficients cannot be moved between them.
            Return (196.832442839 - _
                   0.266422298584 * Convert.ToDouble(P) - _
                   6.11834466907E-05 * Math.Pow(Convert.ToDouble(P), 2) - _
                   1.63517400283E-08 * Math.Pow(Convert.ToDouble(P), 3) + _
                   2.8599466320800002E-12 * Math.Pow(Convert.ToDouble(P), 4) + _
                   0.532960490612 * Convert.ToDouble(T) + _
                   0.00209439184381 * Convert.ToDouble(P) * Convert.ToDouble(T) + _
                   3.7884780468699995E-07 * Math.Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) + _
                   4.25493403122E-11 * Math.Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) - _
                   0.000508915548707 * Math.Pow(Convert.ToDouble(T), 2) - _
                   5.83028533084E-06 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 2) - _
                   5.91314688535E-10 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 2) + _
                   3.5831700316499996E-06 * Math.Pow(Convert.ToDouble(T), 3) + _
                   5.593364654870001E-09 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 3) - _
                   3.42546301802E-09 * Math.Pow(Convert.ToDouble(T), 4))
        End If
        ' This test is tried only after range 1 fails, so this degree-10 fit covers P above the 60
        ' psi point up to and including the 295 psi point.
        bobT = (P >= GasValidityRange2.LowerBounds) And (P <= GasValidityRange2.UpperBounds)
        ' Band 2 is a full degree-10 polynomial of 66 terms, with T groups shrinking from 11 terms
        ' to 1.
        If bobT Then
            ' At T = 300 the constant −18643.40 sits beside a linear T term of 541.879 × 300 ≈
            ' 162,563.69 and a T² term of −6.968 × 90,000 ≈ −627,158.8. The result is therefore a
            ' small difference of large numbers and depends on every digit of the coefficients.
            Return (-18643.3993742 - _
                   36.0366294495 * Convert.ToDouble(P) - _
                   0.0323210562883 * Math.Pow(Convert.ToDouble(P), 2) - _
                   1.59182725459E-05 * Math.Pow(Convert.ToDouble(P), 3) - _
                   3.8236344968E-09 * Math.Pow(Convert.ToDouble(P), 4) - _
                   4.92373882569E-13 * Math.Pow(Convert.ToDouble(P), 5) + _
                   2.13249249963E-18 * Math.Pow(Convert.ToDouble(P), 6) - _
                   1.3513500128399999E-20 * Math.Pow(Convert.ToDouble(P), 7) - _
                   3.74875367783E-25 * Math.Pow(Convert.ToDouble(P), 8) + _
                   8.99139333185E-28 * Math.Pow(Convert.ToDouble(P), 9) - _
                   7.934213584390001E-32 * Math.Pow(Convert.ToDouble(P), 10) + _
                   541.878974721 * Convert.ToDouble(T) + _
                   0.927612141904 * Convert.ToDouble(P) * Convert.ToDouble(T) + _
                   0.000729224227728 * Math.Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) + _
                   3.0103935555899997E-07 * Math.Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) + _
                   6.050771241769999E-11 * Math.Pow(Convert.ToDouble(P), 4) * Convert.ToDouble(T) + _
                   5.80233333578E-15 * Math.Pow(Convert.ToDouble(P), 5) * Convert.ToDouble(T) + _
                   2.36296136227E-19 * Math.Pow(Convert.ToDouble(P), 6) * Convert.ToDouble(T) + _
                   1.1138878136100002E-22 * Math.Pow(Convert.ToDouble(P), 7) * Convert.ToDouble(T) - _
                   2.40427686062E-26 * Math.Pow(Convert.ToDouble(P), 8) * Convert.ToDouble(T) + _
                   1.00032595881E-31 * Math.Pow(Convert.ToDouble(P), 9) * Convert.ToDouble(T) - _
                   6.96843131356 * Math.Pow(Convert.ToDouble(T), 2) - _
                   0.0105775378843 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 2) - _
                   7.12936542252E-06 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 2) - _
                   2.42351677161E-09 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 2) - _
                   3.9277138839000004E-13 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 2) - _
                   2.9262757881E-17 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 2) - _
                   1.9634049367299997E-21 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 2) + _
                   2.4281226010900002E-26 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 2) + _
                   3.1952101716199995E-29 * Math.Pow(Convert.ToDouble(P), 8) * Math.Pow(Convert.ToDouble(T), 2) + _
                   0.0528832796322 * Math.Pow(Convert.ToDouble(T), 3) + _
                   6.99150509193E-05 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 3) + _
                   3.94418895075E-08 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 3) + _
                   1.0751719639999998E-11 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 3) + _
                   1.3500760478200002E-15 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 3) + _
                   7.952538746279999E-20 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 3) + _
                   2.869580376E-24 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 3) - _
                   3.1686685975E-28 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 3) - _
                   0.00026188228227 * Math.Pow(Convert.ToDouble(T), 4) - _
                   2.9476516915499997E-07 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 4) - _
                   1.3504098229E-10 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 4) - _
                   2.8388888195000002E-14 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 4) - _
                   2.61350101824E-18 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 4) - _
                   1.04475355668E-22 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 4) + _
                   2.22836157972E-28 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 4) + _
                   8.83837518779E-07 * Math.Pow(Convert.ToDouble(T), 5) + _
                   8.213879656310001E-10 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 5) + _
                   2.93036553915E-13 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 5) + _
                   4.4663159743499996E-17 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 5) + _
                   2.6913017521E-21 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 5) + _
                   4.6348182370600004E-26 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 5) - _
                   2.05768854911E-09 * Math.Pow(Convert.ToDouble(T), 6) - _
                   1.5121987926E-12 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 6) - _
                   3.93718186314E-16 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 6) - _
                   3.8784626342499995E-20 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 6) - _
                   1.12935053543E-24 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 6) + _
                   3.26165543808E-12 * Math.Pow(Convert.ToDouble(T), 7) + _
                   1.77337841383E-15 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 7) + _
                   2.99586973751E-19 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 7) + _
                   1.43068853749E-23 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 7) - _
                   3.3676254431700004E-15 * Math.Pow(Convert.ToDouble(T), 8) - _
                   1.2021056532600002E-18 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 8) - _
                   9.88422994914E-23 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 8) + _
                   2.04464889977E-18 * Math.Pow(Convert.ToDouble(T), 9) + _
                   3.58890371718E-22 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 9) - _
                   5.54254875732E-22 * Math.Pow(Convert.ToDouble(T), 10))
        End If
        ' This test is tried only after ranges 1 and 2 fail, so a P equal to Util.PsiTokPa(295D)
        ' never reaches this degree-15 fit.
        bobT = (P >= GasValidityRange3.LowerBounds) And (P <= GasValidityRange3.UpperBounds)
        ' Band 3 is a full degree-15 polynomial of 136 terms, in T groups of 16, 15 and so on down
        ' to 1. Counting the terms in each T group is the quickest way to confirm that an edit
        ' kept this layout.
        If bobT Then
            ' If the Double sum falls outside the Decimal range, or is NaN or infinite, the
            ' narrowing on return throws OverflowException instead of yielding Decimal.MaxValue. T
            ' is never range-checked, and this band reaches T^15. For example, at T = 100000 the
            ' T^15 term alone is 2.489756594902292E-34 × 1E+75, about 2.5E+41, far above
            ' Decimal.MaxValue (about 7.9E+28).
            Return (961282.1859636885 - _
                   1072.5853974290835 * Convert.ToDouble(P) - _
                   0.4678902960503603 * Math.Pow(Convert.ToDouble(P), 2) + _
                   0.0001298439048694787 * Math.Pow(Convert.ToDouble(P), 3) - _
                   1.715645455130457E-08 * Math.Pow(Convert.ToDouble(P), 4) - _
                   2.9755080712292236E-11 * Math.Pow(Convert.ToDouble(P), 5) - _
                   2.460810138525803E-14 * Math.Pow(Convert.ToDouble(P), 6) - _
                   8.836438612524268E-18 * Math.Pow(Convert.ToDouble(P), 7) - _
                   2.0815087231045817E-21 * Math.Pow(Convert.ToDouble(P), 8) + _
                   1.8414170963069846E-25 * Math.Pow(Convert.ToDouble(P), 9) + _
                   2.4324062266147743E-29 * Math.Pow(Convert.ToDouble(P), 10) - _
                   1.6317834289537065E-31 * Math.Pow(Convert.ToDouble(P), 11) - _
                   5.566318109023706E-35 * Math.Pow(Convert.ToDouble(P), 12) + _
                   3.47471418489082E-38 * Math.Pow(Convert.ToDouble(P), 13) + _
                   2.686562039493981E-41 * Math.Pow(Convert.ToDouble(P), 14) - _
                   8.084698257955004E-45 * Math.Pow(Convert.ToDouble(P), 15) - _
                   16399.497778217097 * Convert.ToDouble(T) + _
                   24.52613834927692 * Convert.ToDouble(P) * Convert.ToDouble(T) + _
                   0.005057852483273296 * Math.Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) - _
                   4.3467482381014015E-07 * Math.Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) + _
                   7.581691604033053E-10 * Math.Pow(Convert.ToDouble(P), 4) * Convert.ToDouble(T) + _
                   1.0221209562929682E-12 * Math.Pow(Convert.ToDouble(P), 5) * Convert.ToDouble(T) + _
                   5.343798195274978E-16 * Math.Pow(Convert.ToDouble(P), 6) * Convert.ToDouble(T) + _
                   1.6100615078889365E-19 * Math.Pow(Convert.ToDouble(P), 7) * Convert.ToDouble(T) + _
                   3.0895486291470573E-23 * Math.Pow(Convert.ToDouble(P), 8) * Convert.ToDouble(T) + _
                   7.665673309846105E-27 * Math.Pow(Convert.ToDouble(P), 9) * Convert.ToDouble(T) + _
                   5.1212582570891655E-30 * Math.Pow(Convert.ToDouble(P), 10) * Convert.ToDouble(T) + _
                   1.707064851032703E-33 * Math.Pow(Convert.ToDouble(P), 11) * Convert.ToDouble(T) - _
                   1.1956830699821429E-36 * Math.Pow(Convert.ToDouble(P), 12) * Convert.ToDouble(T) - _
                   1.4105694010289768E-39 * Math.Pow(Convert.ToDouble(P), 13) * Convert.ToDouble(T) + _
                   3.928990558953753E-43 * Math.Pow(Convert.ToDouble(P), 14) * Convert.ToDouble(T) + _
                   102.48694401940722 * Math.Pow(Convert.ToDouble(T), 2) - _
                   0.2061293596024199 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 2) - _
                   3.447442624491617E-05 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 2) - _
                   1.1569229515619305E-08 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 2) - _
                   1.6066519495677487E-11 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 2) - _
                   1.1396634646942466E-14 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 2) - _
                   4.947108860316137E-18 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 2) - _
                   1.533109096186784E-21 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 2) - _
                   4.202122159112822E-25 * Math.Pow(Convert.ToDouble(P), 8) * Math.Pow(Convert.ToDouble(T), 2) - _
                   1.3390341543458923E-28 * Math.Pow(Convert.ToDouble(P), 9) * Math.Pow(Convert.ToDouble(T), 2) - _
                   2.4497720224499042E-32 * Math.Pow(Convert.ToDouble(P), 10) * Math.Pow(Convert.ToDouble(T), 2) + _
                   2.9489400800154E-35 * Math.Pow(Convert.ToDouble(P), 11) * Math.Pow(Convert.ToDouble(T), 2) + _
                   2.887174010753229E-38 * Math.Pow(Convert.ToDouble(P), 12) * Math.Pow(Convert.ToDouble(T), 2) - _
                   7.978483694997559E-42 * Math.Pow(Convert.ToDouble(P), 13) * Math.Pow(Convert.ToDouble(T), 2) - _
                   0.2774821039086218 * Math.Pow(Convert.ToDouble(T), 3) + _
                   0.0008713820322911887 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 3) + _
                   2.3929870746600174E-07 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 3) + _
                   1.6736243848144528E-10 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 3) + _
                   1.3108739322612324E-13 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 3) + _
                   7.113668838954056E-17 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 3) + _
                   2.9232999310308925E-20 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 3) + _
                   1.0033823420574699E-23 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 3) + _
                   2.8233024483026814E-27 * Math.Pow(Convert.ToDouble(P), 8) * Math.Pow(Convert.ToDouble(T), 3) + _
                   2.6584803867943434E-31 * Math.Pow(Convert.ToDouble(P), 9) * Math.Pow(Convert.ToDouble(T), 3) - _
                   4.523719611160084E-34 * Math.Pow(Convert.ToDouble(P), 10) * Math.Pow(Convert.ToDouble(T), 3) - _
                   3.294660801920587E-37 * Math.Pow(Convert.ToDouble(P), 11) * Math.Pow(Convert.ToDouble(T), 3) + _
                   8.930086187293375E-41 * Math.Pow(Convert.ToDouble(P), 12) * Math.Pow(Convert.ToDouble(T), 3) + _
                   0.0002860998044224846 * Math.Pow(Convert.ToDouble(T), 4) - _
                   2.0978821060875137E-06 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 4) - _
                   1.3718018114440923E-09 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 4) - _
                   9.925724476238555E-13 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 4) - _
                   5.942737308841699E-16 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 4) - _
                   2.9450310834414614E-19 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 4) - _
                   1.2193183230436358E-22 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 4) - _
                   3.752140018485361E-26 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 4) - _
                   4.020790821433273E-30 * Math.Pow(Convert.ToDouble(P), 8) * Math.Pow(Convert.ToDouble(T), 4) + _
                   3.9253420960224794E-33 * Math.Pow(Convert.ToDouble(P), 9) * Math.Pow(Convert.ToDouble(T), 4) + _
                   2.31253726889829E-36 * Math.Pow(Convert.ToDouble(P), 10) * Math.Pow(Convert.ToDouble(T), 4) - _
                   5.756166092356467E-40 * Math.Pow(Convert.ToDouble(P), 11) * Math.Pow(Convert.ToDouble(T), 4) - _
                   5.25138163442945E-07 * Math.Pow(Convert.ToDouble(T), 5) + _
                   3.5146355341625452E-09 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 5) + _
                   4.89279509797431E-12 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 5) + _
                   3.177712593161936E-15 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 5) + _
                   1.7365415466996736E-18 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 5) + _
                   8.149947880470577E-22 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 5) + _
                   2.787613419344678E-25 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 5) + _
                   4.327560015232372E-29 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 5) - _
                   1.4775973395635324E-32 * Math.Pow(Convert.ToDouble(P), 8) * Math.Pow(Convert.ToDouble(T), 5) - _
                   9.037573017797605E-36 * Math.Pow(Convert.ToDouble(P), 9) * Math.Pow(Convert.ToDouble(T), 5) + _
                   1.7323672614993264E-39 * Math.Pow(Convert.ToDouble(P), 10) * Math.Pow(Convert.ToDouble(T), 5) + _
                   3.4500176426730865E-09 * Math.Pow(Convert.ToDouble(T), 6) - _
                   6.0184514621718336E-12 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 6) - _
                   8.855622315424573E-15 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 6) - _
                   5.792840140120834E-18 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 6) - _
                   2.8402858754373158E-21 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 6) - _
                   9.378709063268044E-25 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 6) - _
                   1.8468251566099967E-28 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 6) - _
                   1.7997892901518432E-32 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 6) - _
                   3.850880884166849E-37 * Math.Pow(Convert.ToDouble(P), 8) * Math.Pow(Convert.ToDouble(T), 6) + _
                   2.487804829100463E-39 * Math.Pow(Convert.ToDouble(P), 9) * Math.Pow(Convert.ToDouble(T), 6) - _
                   5.475185277015668E-12 * Math.Pow(Convert.ToDouble(T), 7) + _
                   6.157978375875964E-15 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 7) + _
                   2.8584324365798866E-18 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 7) + _
                   1.5661788065794805E-21 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 7) - _
                   9.78110767948913E-25 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 7) - _
                   4.720887371282127E-28 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 7) + _
                   2.275257169826964E-31 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 7) + _
                   2.0476411374901296E-34 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 7) - _
                   3.5715187500591764E-38 * Math.Pow(Convert.ToDouble(P), 8) * Math.Pow(Convert.ToDouble(T), 7) - _
                   1.0266552737764189E-14 * Math.Pow(Convert.ToDouble(T), 8) + _
                   1.5268773609677378E-17 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 8) + _
                   2.7639916948509793E-20 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 8) + _
                   2.3088342809097595E-23 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 8) + _
                   7.217014678464282E-27 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 8) + _
                   5.747789540989671E-31 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 8) - _
                   6.841819222025532E-34 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 8) + _
                   3.8924888235653445E-38 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 8) + _
                   3.192480874206825E-17 * Math.Pow(Convert.ToDouble(T), 9) - _
                   6.769145787037849E-20 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 9) - _
                   7.079509241281741E-23 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 9) - _
                   2.3496646470877806E-26 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 9) - _
                   3.2043338964887034E-30 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 9) - _
                   2.6556853816785266E-33 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 9) + _
                   4.8865251413723426E-37 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 9) + _
                   2.2615469541464897E-20 * Math.Pow(Convert.ToDouble(T), 10) + _
                   5.74979357359258E-23 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 10) - _
                   5.446315760972564E-26 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 10) - _
                   3.8997802662145214E-29 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 10) + _
                   2.1260294616666183E-32 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 10) - _
                   1.3612714953686262E-36 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 10) - _
                   1.4558671090397136E-22 * Math.Pow(Convert.ToDouble(T), 11) + _
                   3.5666738957105443E-25 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 11) + _
                   3.738788577745784E-28 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 11) - _
                   1.4088671088808756E-32 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 11) - _
                   3.0320873119390446E-36 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 11) - _
                   2.8640122113477034E-26 * Math.Pow(Convert.ToDouble(T), 12) - _
                   1.0712464273841318E-27 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 12) - _
                   2.768177391399665E-31 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 12) + _
                   8.372443149757924E-36 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 12) + _
                   5.994091954310795E-28 * Math.Pow(Convert.ToDouble(T), 13) + _
                   9.392585883400916E-31 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 13) + _
                   6.842351607850482E-35 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 13) - _
                   6.981164723560951E-31 * Math.Pow(Convert.ToDouble(T), 14) - _
                   2.83231645235564E-34 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 14) + _
                   2.489756594902292E-34 * Math.Pow(Convert.ToDouble(T), 15))
        End If
        ' Control reaches this line only for a valid P outside all three gas bands. This path does
        ' no arithmetic, so unlike the band 3 sum it cannot overflow for large T.
        Return Decimal.MaxValue
    End Function

    ''' <summary>
    ''' Same band dispatch as the other gas functions. Bands 1 and 2 reach tenth and ninth powers,
    ''' and band 3 reaches thirteenth powers.
    ''' </summary>
    Public Overrides Function EntropyGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
        ' Unlike most gas properties, entropy already uses a high-order fit in band 1, degree 10.
        ' Even a low-pressure call in range 1 therefore evaluates 66 terms.
        Dim bobT As Boolean = Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T)
        ' Rejected input ends here. The sentinel is a Decimal value and needs no narrowing from
        ' Double.
        If bobT Then Return Decimal.MaxValue
        ' A P equal to Util.PsiTokPa(2.5D) or Util.PsiTokPa(60D) passes this inclusive test and
        ' uses band 1.
        bobT = (P >= GasValidityRange1.LowerBounds) And (P <= GasValidityRange1.UpperBounds)
        ' Band 1 is a full degree-10 polynomial of 66 terms, in T groups of 11 down to 1.
        If bobT Then
            ' At T = 300 the terms without P range up to about ±325,000 in size, such as −325,463
            ' for the T^5 term and +301,532 for the T^6 term. Together with the constant 718.49
            ' they net to roughly 2.
            Return (718.485289744 + _
                   3.54687877144 * Convert.ToDouble(P) + _
                   0.00959785379772 * Math.Pow(Convert.ToDouble(P), 2) + _
                   7.90263095046E-06 * Math.Pow(Convert.ToDouble(P), 3) + _
                   4.41129765181E-08 * Math.Pow(Convert.ToDouble(P), 4) - _
                   2.03848400469E-10 * Math.Pow(Convert.ToDouble(P), 5) + _
                   9.43908035702E-13 * Math.Pow(Convert.ToDouble(P), 6) - _
                   2.73517096838E-15 * Math.Pow(Convert.ToDouble(P), 7) + _
                   4.989705542390001E-18 * Math.Pow(Convert.ToDouble(P), 8) - _
                   5.1460918468499994E-21 * Math.Pow(Convert.ToDouble(P), 9) + _
                   2.29270311484E-24 * Math.Pow(Convert.ToDouble(P), 10) - _
                   27.1030520574 * Convert.ToDouble(T) - _
                   0.122208354912 * Convert.ToDouble(P) * Convert.ToDouble(T) - _
                   0.000278843955533 * Math.Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) - _
                   2.93649249191E-07 * Math.Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) - _
                   2.86533824589E-10 * Math.Pow(Convert.ToDouble(P), 4) * Convert.ToDouble(T) - _
                   1.10862258194E-13 * Math.Pow(Convert.ToDouble(P), 5) * Convert.ToDouble(T) - _
                   1.57262957993E-16 * Math.Pow(Convert.ToDouble(P), 6) * Convert.ToDouble(T) + _
                   2.32096158235E-19 * Math.Pow(Convert.ToDouble(P), 7) * Convert.ToDouble(T) - _
                   4.70049933732E-22 * Math.Pow(Convert.ToDouble(P), 8) * Convert.ToDouble(T) + _
                   3.04108401349E-25 * Math.Pow(Convert.ToDouble(P), 9) * Convert.ToDouble(T) + _
                   0.459109565805 * Math.Pow(Convert.ToDouble(T), 2) + _
                   0.00185329543293 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 2) + _
                   3.60966440267E-06 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 2) + _
                   3.35237898279E-09 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 2) + _
                   2.60047836161E-12 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 2) + _
                   1.04587211371E-15 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 2) + _
                   3.13974564404E-19 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 2) + _
                   4.6769311089E-22 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 2) - _
                   1.89238056581E-25 * Math.Pow(Convert.ToDouble(P), 8) * Math.Pow(Convert.ToDouble(T), 2) - _
                   0.00459023239146 * Math.Pow(Convert.ToDouble(T), 3) - _
                   1.62883410191E-05 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 3) - _
                   2.6643813444000004E-08 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 3) - _
                   2.10909840029E-11 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 3) - _
                   1.27843761176E-14 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 3) - _
                   4.00366855948E-18 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 3) - _
                   1.4330476987499999E-21 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 3) - _
                   1.49939086404E-25 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 3) + _
                   3.00010747617E-05 * Math.Pow(Convert.ToDouble(T), 4) + _
                   9.148613263390001E-08 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 4) + _
                   1.22634898649E-10 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 4) + _
                   7.91595767699E-14 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 4) + _
                   3.5423378463500005E-17 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 4) + _
                   8.20974659362E-21 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 4) + _
                   1.3539085809199999E-24 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 4) - _
                   1.33935338193E-07 * Math.Pow(Convert.ToDouble(T), 5) - _
                   3.4070566262000004E-10 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 5) - _
                   3.60418894655E-13 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 5) - _
                   1.77419194219E-16 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 5) - _
                   5.2739172382499996E-20 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 5) - _
                   6.586366502419999E-24 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 5) + _
                   4.1362465084600006E-10 * Math.Pow(Convert.ToDouble(T), 6) + _
                   8.416289610990001E-13 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 6) + _
                   6.60510824575E-16 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 6) + _
                   2.20141007226E-19 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 6) + _
                   3.28699377247E-23 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 6) - _
                   8.725392444140001E-13 * Math.Pow(Convert.ToDouble(T), 7) - _
                   1.3302511640200001E-15 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 7) - _
                   6.90144169362E-19 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 7) - _
                   1.16745670351E-22 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 7) + _
                   1.2032947436700002E-15 * Math.Pow(Convert.ToDouble(T), 8) + _
                   1.2211056219800002E-18 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 8) + _
                   3.1480422876400004E-22 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 8) - _
                   9.79659675637E-19 * Math.Pow(Convert.ToDouble(T), 9) - _
                   4.96135662658E-22 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 9) + _
                   3.57582846619E-22 * Math.Pow(Convert.ToDouble(T), 10))
        End If
        ' This test is tried only after range 1 fails. A P equal to Util.PsiTokPa(60D) therefore
        ' stays with band 1's degree-10 fit, even though band 2 also covers that point.
        bobT = (P >= GasValidityRange2.LowerBounds) And (P <= GasValidityRange2.UpperBounds)
        ' Band 2 is a full degree-9 polynomial of 55 terms, in T groups of 10 down to 1, which is
        ' one degree lower than band 1 of the same property.
        If bobT Then
            ' At T = 300 the terms without P run from about +1413 for the T³ term to about −1784
            ' for the T^4 term. With the constant −26.18 they net to about 1.86 before any P term
            ' is added.
            Return (-26.1818872699 - _
                   0.0528041230728 * Convert.ToDouble(P) - _
                   3.70944791564E-05 * Math.Pow(Convert.ToDouble(P), 2) - _
                   1.66907324574E-08 * Math.Pow(Convert.ToDouble(P), 3) + _
                   7.20476257122E-14 * Math.Pow(Convert.ToDouble(P), 4) - _
                   2.1536487604300002E-15 * Math.Pow(Convert.ToDouble(P), 5) + _
                   9.75919527501E-19 * Math.Pow(Convert.ToDouble(P), 6) - _
                   3.23906467313E-22 * Math.Pow(Convert.ToDouble(P), 7) + _
                   6.24354170874E-26 * Math.Pow(Convert.ToDouble(P), 8) - _
                   5.2233240151600006E-30 * Math.Pow(Convert.ToDouble(P), 9) + _
                   0.700691047112 * Convert.ToDouble(T) + _
                   0.00115335260453 * Convert.ToDouble(P) * Convert.ToDouble(T) + _
                   7.36642806982E-07 * Math.Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) + _
                   2.26821531008E-10 * Math.Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) + _
                   3.21999397408E-14 * Math.Pow(Convert.ToDouble(P), 4) * Convert.ToDouble(T) + _
                   2.1920015080900005E-18 * Math.Pow(Convert.ToDouble(P), 5) * Convert.ToDouble(T) + _
                   1.0393619026000002E-22 * Math.Pow(Convert.ToDouble(P), 6) * Convert.ToDouble(T) - _
                   2.6921129060100004E-26 * Math.Pow(Convert.ToDouble(P), 7) * Convert.ToDouble(T) - _
                   1.0670057119000001E-32 * Math.Pow(Convert.ToDouble(P), 8) * Convert.ToDouble(T) - _
                   0.00793386245435 * Math.Pow(Convert.ToDouble(T), 2) - _
                   1.11726423991E-05 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 2) - _
                   5.98496219572E-09 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 2) - _
                   1.48465290713E-12 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 2) - _
                   1.6518219680999998E-16 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 2) - _
                   8.537323779189999E-21 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 2) + _
                   4.97327575668E-26 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 2) + _
                   3.9389144938699997E-29 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 2) + _
                   5.23223178357E-05 * Math.Pow(Convert.ToDouble(T), 3) + _
                   6.15866358303E-08 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 3) + _
                   2.6804885196799997E-11 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 3) + _
                   5.14941627477E-15 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 3) + _
                   4.2181655417700004E-19 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 3) + _
                   1.27684007761E-23 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 3) - _
                   3.8458068669599996E-28 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 3) - _
                   2.2024806242500001E-07 * Math.Pow(Convert.ToDouble(T), 4) - _
                   2.1082602733900002E-10 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 4) - _
                   7.14463788931E-14 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 4) - _
                   9.98144235131E-18 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 4) - _
                   5.289880763510001E-22 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 4) - _
                   5.233187508880001E-27 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 4) + _
                   6.13193683143E-10 * Math.Pow(Convert.ToDouble(T), 5) + _
                   4.584081443659999E-13 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 5) + _
                   1.13320650792E-16 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 5) + _
                   1.0235456839499998E-20 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 5) + _
                   2.5463922165600005E-25 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 5) - _
                   1.12867001557E-12 * Math.Pow(Convert.ToDouble(T), 6) - _
                   6.17864700775E-16 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 6) - _
                   9.901080116159998E-20 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 6) - _
                   4.31887519835E-24 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 6) + _
                   1.32409805712E-15 * Math.Pow(Convert.ToDouble(T), 7) + _
                   4.7182047608999995E-19 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 7) + _
                   3.6732498835199997E-23 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 7) - _
                   8.982562517679999E-19 * Math.Pow(Convert.ToDouble(T), 8) - _
                   1.56238723728E-22 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 8) + _
                   2.6845526073200004E-22 * Math.Pow(Convert.ToDouble(T), 9))
        End If
        ' This test is tried only after ranges 1 and 2 fail, so a P equal to Util.PsiTokPa(295D)
        ' stays with band 2.
        bobT = (P >= GasValidityRange3.LowerBounds) And (P <= GasValidityRange3.UpperBounds)
        ' Band 3 is a full degree-13 polynomial of 105 terms, in T groups of 14 down to 1.
        If bobT Then
            ' This band reaches P^13 and T^13, so coefficient digits matter as much here as in the
            ' other high-order fits. Truncating one shifts the result by that error times a
            ' thirteenth power.
            Return (-3209.9237397030265 - _
                    2.7752981217588073 * Convert.ToDouble(P) - _
                    0.0017014702427686984 * Math.Pow(Convert.ToDouble(P), 2) - _
                    6.923692880496555E-07 * Math.Pow(Convert.ToDouble(P), 3) - _
                    2.7684793772988703E-10 * Math.Pow(Convert.ToDouble(P), 4) - _
                    5.4427405793121526E-14 * Math.Pow(Convert.ToDouble(P), 5) - _
                    8.465213902073389E-18 * Math.Pow(Convert.ToDouble(P), 6) + _
                    5.2193942945866315E-21 * Math.Pow(Convert.ToDouble(P), 7) + _
                    1.5127000239632139E-24 * Math.Pow(Convert.ToDouble(P), 8) + _
                    6.306032167868483E-28 * Math.Pow(Convert.ToDouble(P), 9) - _
                    1.1655997103480624E-31 * Math.Pow(Convert.ToDouble(P), 10) - _
                    1.2465708977461571E-34 * Math.Pow(Convert.ToDouble(P), 11) - _
                    5.618415022083533E-38 * Math.Pow(Convert.ToDouble(P), 12) - _
                    8.241283699134937E-42 * Math.Pow(Convert.ToDouble(P), 13) + _
                    92.07407273184718 * Convert.ToDouble(T) + _
                    0.07488873168865676 * Convert.ToDouble(P) * Convert.ToDouble(T) + _
                    4.3493580548594195E-05 * Math.Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) + _
                    1.795139796280084E-08 * Math.Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) + _
                    5.403591802056032E-12 * Math.Pow(Convert.ToDouble(P), 4) * Convert.ToDouble(T) + _
                    1.00566389508947E-15 * Math.Pow(Convert.ToDouble(P), 5) * Convert.ToDouble(T) - _
                    1.330460014529591E-20 * Math.Pow(Convert.ToDouble(P), 6) * Convert.ToDouble(T) - _
                    1.0066950735124787E-22 * Math.Pow(Convert.ToDouble(P), 7) * Convert.ToDouble(T) - _
                    3.515185344743652E-26 * Math.Pow(Convert.ToDouble(P), 8) * Convert.ToDouble(T) - _
                    8.152334801748139E-31 * Math.Pow(Convert.ToDouble(P), 9) * Convert.ToDouble(T) + _
                    6.456545974928421E-33 * Math.Pow(Convert.ToDouble(P), 10) * Convert.ToDouble(T) + _
                    3.89268179929589E-36 * Math.Pow(Convert.ToDouble(P), 11) * Convert.ToDouble(T) + _
                    7.658439289276669E-40 * Math.Pow(Convert.ToDouble(P), 12) * Convert.ToDouble(T) - _
                    1.1724766849545645 * Math.Pow(Convert.ToDouble(T), 2) - _
                    0.0009295227564103164 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 2) - _
                    4.969196773860452E-07 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 2) - _
                    1.869010460443637E-10 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 2) - _
                    4.881907910356433E-14 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 2) - _
                    6.4196875164259874E-18 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 2) + _
                    1.3158916603878028E-21 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 2) + _
                    9.753219151079554E-25 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 2) + _
                    1.2407871063915933E-28 * Math.Pow(Convert.ToDouble(P), 8) * Math.Pow(Convert.ToDouble(T), 2) - _
                    1.4043013638329636E-31 * Math.Pow(Convert.ToDouble(P), 9) * Math.Pow(Convert.ToDouble(T), 2) - _
                    1.1059523547171452E-34 * Math.Pow(Convert.ToDouble(P), 10) * Math.Pow(Convert.ToDouble(T), 2) - _
                    3.083106574875078E-38 * Math.Pow(Convert.ToDouble(P), 11) * Math.Pow(Convert.ToDouble(T), 2) + _
                    0.00888684729504356 * Math.Pow(Convert.ToDouble(T), 3) + _
                    6.7404628510440035E-06 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 3) + _
                    3.2680483696700187E-09 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 3) + _
                    1.0975883234367553E-12 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 3) + _
                    2.400135712382701E-16 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 3) + _
                    1.537260595074093E-20 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 3) - _
                    1.1067663334630128E-23 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 3) - _
                    3.074389857529245E-27 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 3) + _
                    1.6819512226120786E-30 * Math.Pow(Convert.ToDouble(P), 8) * Math.Pow(Convert.ToDouble(T), 3) + _
                    1.83699776754505E-33 * Math.Pow(Convert.ToDouble(P), 9) * Math.Pow(Convert.ToDouble(T), 3) + _
                    6.965157714321503E-37 * Math.Pow(Convert.ToDouble(P), 10) * Math.Pow(Convert.ToDouble(T), 3) - _
                    4.4084917626052184E-05 * Math.Pow(Convert.ToDouble(T), 4) - _
                    3.1072909177422304E-08 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 4) - _
                    1.3453403504772916E-11 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 4) - _
                    3.9496910834931056E-15 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 4) - _
                    6.8556177759682825E-19 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 4) + _
                    4.0822458214280234E-24 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 4) + _
                    2.7529024862955334E-26 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 4) - _
                    1.282545878485524E-29 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 4) - _
                    1.9817671232985272E-32 * Math.Pow(Convert.ToDouble(P), 8) * Math.Pow(Convert.ToDouble(T), 4) - _
                    1.013387148208291E-35 * Math.Pow(Convert.ToDouble(P), 9) * Math.Pow(Convert.ToDouble(T), 4) + _
                    1.4629000269684818E-07 * Math.Pow(Convert.ToDouble(T), 5) + _
                    9.201903928286681E-11 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 5) + _
                    3.482050501818971E-14 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 5) + _
                    8.787801884080464E-18 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 5) + _
                    1.2263494450641048E-21 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 5) + _
                    2.612035506535038E-26 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 5) + _
                    9.319497980856393E-29 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 5) + _
                    1.4836757355932206E-31 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 5) + _
                    1.0156779768742913E-34 * Math.Pow(Convert.ToDouble(P), 8) * Math.Pow(Convert.ToDouble(T), 5) - _
                    3.086901171514227E-10 * Math.Pow(Convert.ToDouble(T), 6) - _
                    1.6013502989109563E-13 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 6) - _
                    5.139510827520517E-17 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 6) - _
                    1.1989223711226032E-20 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 6) - _
                    2.314973613461652E-24 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 6) - _
                    8.957305892982795E-28 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 6) - _
                    8.35814171449586E-31 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 6) - _
                    7.28149026862755E-34 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 6) + _
                    3.055051317276919E-13 * Math.Pow(Convert.ToDouble(T), 7) + _
                    8.269922411963976E-17 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 7) + _
                    2.3639117137531355E-20 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 7) + _
                    1.336601864219585E-23 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 7) + _
                    7.075004349072886E-27 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 7) + _
                    3.959746806513268E-30 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 7) + _
                    3.824517655130291E-33 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 7) + _
                    3.415623752973961E-16 * Math.Pow(Convert.ToDouble(T), 8) + _
                    3.114861480378006E-19 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 8) + _
                    4.3840250143668013E-23 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 8) - _
                    2.6433137843592066E-26 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 8) - _
                    1.6485078327733418E-29 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 8) - _
                    1.4971636809195592E-32 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 8) - _
                    1.795488369674318E-18 * Math.Pow(Convert.ToDouble(T), 9) - _
                    8.387899690769333E-22 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 9) - _
                    5.220537279424179E-26 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 9) + _
                    4.877341865995145E-29 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 9) + _
                    4.4083555179781037E-32 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 9) + _
                    3.141034815708862E-21 * Math.Pow(Convert.ToDouble(T), 10) + _
                    9.384421596001017E-25 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 10) - _
                    2.4568549170134165E-29 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 10) - _
                    9.507121795767081E-32 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 10) - _
                    3.0276103231936226E-24 * Math.Pow(Convert.ToDouble(T), 11) - _
                    4.856899113611168E-28 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 11) + _
                    1.2425326174328425E-31 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 11) + _
                    1.5780130794090029E-27 * Math.Pow(Convert.ToDouble(T), 12) + _
                    1.4110321518144944E-32 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 12) - _
                    3.1829593862731227E-31 * Math.Pow(Convert.ToDouble(T), 13))
        End If
        ' A valid P outside every gas band ends here. Entropy, like the other gas properties, has
        ' no fallback fit beyond the three bands.
        Return Decimal.MaxValue
    End Function

    ''' <summary>
    ''' Same band dispatch as the other gas functions. Band 1 is cubic, while band 3 runs to P^15
    ''' and T^15.
    ''' </summary>
    Public Overrides Function KFactorGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
        ' Validation and band order match the other gas functions. Band 1 here is a full cubic of
        ' 10 terms, in T groups of 4, 3, 2 and 1, while bands 2 and 3 are of degree 9 and degree
        ' 15.
        Dim bobT As Boolean = Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T)
        ' The sentinel is returned whichever input failed, so a caller that needs to know which
        ' one failed has to call Util.IsValidNumber itself.
        If bobT Then Return Decimal.MaxValue
        ' The test is inclusive, so the 2.5 and 60 psi end points both select the cubic band 1
        ' fit.
        bobT = (P >= GasValidityRange1.LowerBounds) And (P <= GasValidityRange1.UpperBounds)
        ' A true test returns the cubic below. A false test moves on to the range 2 test, so no
        ' cubic result is produced for P above the 60 psi point.
        If bobT Then
            ' With P = 200 and T = 300, if that P lies in range 1, the terms are about 1.5783 +
            ' 0.3621 + 0.0183 + 0.0007 − 1.3217 − 0.6287 − 0.0184 + 1.2596 + 0.2818 − 0.4188, near
            ' 1.1131. Terms above 1 in size cancel down to that value.
            Return (1.5782964185719526 + _
                   0.001810366290256309 * Convert.ToDouble(P) + _
                   4.572289901706357E-07 * Math.Pow(Convert.ToDouble(P), 2) + _
                   8.237755606699892E-11 * Math.Pow(Convert.ToDouble(P), 3) - _
                   0.004405734074785554 * Convert.ToDouble(T) - _
                   1.0479158245375687E-05 * Convert.ToDouble(P) * Convert.ToDouble(T) - _
                   1.5310224830166314E-09 * Math.Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) + _
                   1.399539978633778E-05 * Math.Pow(Convert.ToDouble(T), 2) + _
                   1.5655881088812053E-08 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 2) - _
                   1.551083266643159E-08 * Math.Pow(Convert.ToDouble(T), 3))
        End If
        ' This test is tried only after range 1 fails, so this degree-9 fit applies above the 60
        ' psi point up to and including the 295 psi point.
        bobT = (P >= GasValidityRange2.LowerBounds) And (P <= GasValidityRange2.UpperBounds)
        ' Band 2 is a full degree-9 polynomial of 55 terms, in T groups of 10 down to 1.
        If bobT Then
            ' At T = 300 the constant 771.99 sits beside a linear T term of −20.372 × 300 ≈
            ' −6111.70 and a T² term of 0.23719 × 90,000 ≈ 21,346.80. The value is therefore a
            ' small remainder of much larger terms.
            Return (771.987949454989 + _
                   1.4627394563493867 * Convert.ToDouble(P) + _
                   0.0011638529275944322 * Math.Pow(Convert.ToDouble(P), 2) + _
                   4.699060737011765E-07 * Math.Pow(Convert.ToDouble(P), 3) + _
                   9.902155821119633E-11 * Math.Pow(Convert.ToDouble(P), 4) + _
                   1.5475133443879365E-14 * Math.Pow(Convert.ToDouble(P), 5) - _
                   3.5664541744792367E-19 * Math.Pow(Convert.ToDouble(P), 6) + _
                   6.314032751486507E-22 * Math.Pow(Convert.ToDouble(P), 7) - _
                   1.6528031566400064E-25 * Math.Pow(Convert.ToDouble(P), 8) + _
                   1.7686804909078353E-29 * Math.Pow(Convert.ToDouble(P), 9) - _
                   20.37234353445621 * Convert.ToDouble(T) - _
                   0.03373327044287101 * Convert.ToDouble(P) * Convert.ToDouble(T) - _
                   2.28895046374886E-05 * Math.Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) - _
                   7.70336022450857E-09 * Math.Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) - _
                   1.3817068555195078E-12 * Math.Pow(Convert.ToDouble(P), 4) * Convert.ToDouble(T) - _
                   1.4234938660881047E-16 * Math.Pow(Convert.ToDouble(P), 5) * Convert.ToDouble(T) - _
                   9.693816341203497E-21 * Math.Pow(Convert.ToDouble(P), 6) * Convert.ToDouble(T) + _
                   8.176018960090611E-25 * Math.Pow(Convert.ToDouble(P), 7) * Convert.ToDouble(T) - _
                   6.829619204799018E-29 * Math.Pow(Convert.ToDouble(P), 8) * Convert.ToDouble(T) + _
                   0.23718666206576147 * Math.Pow(Convert.ToDouble(T), 2) + _
                   0.00033738044122630156 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 2) + _
                   1.9127585742510824E-07 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 2) + _
                   5.25244974308352E-11 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 2) + _
                   7.476408470270626E-15 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 2) + _
                   5.8580418397877825E-19 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 2) + _
                   1.4269212343539546E-23 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 2) - _
                   3.3048128009989095E-28 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 2) - _
                   0.001596372138196773 * Math.Pow(Convert.ToDouble(T), 3) - _
                   1.9105240773945693E-06 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 3) - _
                   8.810318042456418E-10 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 3) - _
                   1.898935782747983E-13 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 3) - _
                   2.015692253577759E-17 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 3) - _
                   9.932080150787678E-22 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 3) - _
                   7.14290252845486E-27 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 3) + _
                   6.844127989239565E-06 * Math.Pow(Convert.ToDouble(T), 4) + _
                   6.6999553353552986E-09 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 4) + _
                   2.416057546636645E-12 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 4) + _
                   3.839790724640498E-16 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 4) + _
                   2.6808316261208985E-20 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 4) + _
                   5.971027679921005E-25 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 4) - _
                   1.9383345308694712E-08 * Math.Pow(Convert.ToDouble(T), 5) - _
                   1.4901693673591047E-11 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 5) - _
                   3.945375957178627E-15 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 5) - _
                   4.1120475586499384E-19 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 5) - _
                   1.3970323720112956E-23 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 5) + _
                   3.6265212228097946E-11 * Math.Pow(Convert.ToDouble(T), 6) + _
                   2.0532145600897428E-14 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 6) + _
                   3.552265694153681E-18 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 6) + _
                   1.8175643559917571E-22 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 6) - _
                   4.3227257525364864E-14 * Math.Pow(Convert.ToDouble(T), 7) - _
                   1.602659699113112E-17 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 7) - _
                   1.3597824796722115E-21 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 7) + _
                   2.9791963639604645E-17 * Math.Pow(Convert.ToDouble(T), 8) + _
                   5.426545876531734E-21 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 8) - _
                   9.046556138914702E-21 * Math.Pow(Convert.ToDouble(T), 9))
        End If
        ' This test is tried only after ranges 1 and 2 fail, so a P equal to Util.PsiTokPa(295D)
        ' stays with band 2's degree-9 fit.
        bobT = (P >= GasValidityRange3.LowerBounds) And (P <= GasValidityRange3.UpperBounds)
        ' Band 3 is a full degree-15 polynomial of 136 terms, in T groups of 16 down to 1, the
        ' same size as EnthalpyGas band 3.
        If bobT Then
            ' This band reaches P^15 and T^15. Keep every digit of each coefficient, because an
            ' error in a high-order coefficient is multiplied by a fifteenth power of P or T.
            Return (-104287.18991503018 + _
                   151.66466307325345 * Convert.ToDouble(P) - _
                   0.11686274102046836 * Math.Pow(Convert.ToDouble(P), 2) + _
                   0.00021606703423659597 * Math.Pow(Convert.ToDouble(P), 3) - _
                   4.7032041193587074E-08 * Math.Pow(Convert.ToDouble(P), 4) - _
                   3.5258732047453085E-11 * Math.Pow(Convert.ToDouble(P), 5) + _
                   1.3925763855636093E-14 * Math.Pow(Convert.ToDouble(P), 6) + _
                   1.0776793086982564E-17 * Math.Pow(Convert.ToDouble(P), 7) - _
                   1.6051934933020887E-22 * Math.Pow(Convert.ToDouble(P), 8) - _
                   1.67676638345286E-24 * Math.Pow(Convert.ToDouble(P), 9) - _
                   1.1347208611659673E-28 * Math.Pow(Convert.ToDouble(P), 10) + _
                   3.2141296853922835E-31 * Math.Pow(Convert.ToDouble(P), 11) + _
                   4.943180820936788E-35 * Math.Pow(Convert.ToDouble(P), 12) - _
                   6.84547341295045E-38 * Math.Pow(Convert.ToDouble(P), 13) + _
                   8.945295885342606E-42 * Math.Pow(Convert.ToDouble(P), 14) + _
                   5.9210655693772195E-46 * Math.Pow(Convert.ToDouble(P), 15) + _
                   1613.8221715659786 * Convert.ToDouble(T) - _
                   0.24449474976041646 * Convert.ToDouble(P) * Convert.ToDouble(T) - _
                   0.004464678870223887 * Math.Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) + _
                   9.481690693775612E-07 * Math.Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) + _
                   2.4701798761662975E-10 * Math.Pow(Convert.ToDouble(P), 4) * Convert.ToDouble(T) - _
                   3.5564129693754865E-13 * Math.Pow(Convert.ToDouble(P), 5) * Convert.ToDouble(T) - _
                   1.9022390935027658E-16 * Math.Pow(Convert.ToDouble(P), 6) * Convert.ToDouble(T) - _
                   2.3253682137747398E-20 * Math.Pow(Convert.ToDouble(P), 7) * Convert.ToDouble(T) + _
                   6.5642681147799795E-24 * Math.Pow(Convert.ToDouble(P), 8) * Convert.ToDouble(T) - _
                   2.0060601920812165E-27 * Math.Pow(Convert.ToDouble(P), 9) * Convert.ToDouble(T) - _
                   3.5880993644132204E-30 * Math.Pow(Convert.ToDouble(P), 10) * Convert.ToDouble(T) - _
                   5.43790317842078E-34 * Math.Pow(Convert.ToDouble(P), 11) * Convert.ToDouble(T) + _
                   7.009450140128314E-37 * Math.Pow(Convert.ToDouble(P), 12) * Convert.ToDouble(T) + _
                   1.996648737000582E-40 * Math.Pow(Convert.ToDouble(P), 13) * Convert.ToDouble(T) - _
                   7.7184163675393845E-44 * Math.Pow(Convert.ToDouble(P), 14) * Convert.ToDouble(T) - _
                   21.731489030854338 * Math.Pow(Convert.ToDouble(T), 2) + _
                   0.03504465427737872 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 2) + _
                   8.285503050782404E-06 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 2) + _
                   9.385452146517792E-10 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 2) + _
                   3.555869248056742E-12 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 2) + _
                   2.6846686236348188E-15 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 2) + _
                   1.0729335386917445E-18 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 2) + _
                   3.1571685843113187E-22 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 2) + _
                   9.945660958560042E-26 * Math.Pow(Convert.ToDouble(P), 8) * Math.Pow(Convert.ToDouble(T), 2) + _
                   3.680522624388144E-29 * Math.Pow(Convert.ToDouble(P), 9) * Math.Pow(Convert.ToDouble(T), 2) + _
                   6.309163262162517E-33 * Math.Pow(Convert.ToDouble(P), 10) * Math.Pow(Convert.ToDouble(T), 2) - _
                   6.928674423887804E-36 * Math.Pow(Convert.ToDouble(P), 11) * Math.Pow(Convert.ToDouble(T), 2) - _
                   6.225199787553798E-39 * Math.Pow(Convert.ToDouble(P), 12) * Math.Pow(Convert.ToDouble(T), 2) + _
                   1.7340828078432712E-42 * Math.Pow(Convert.ToDouble(P), 13) * Math.Pow(Convert.ToDouble(T), 2) + _
                   0.07841097359484799 * Math.Pow(Convert.ToDouble(T), 3) - _
                   0.00016455883150595047 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 3) - _
                   3.1670519879662207E-08 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 3) - _
                   4.1048144984889806E-11 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 3) - _
                   2.848948790537401E-14 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 3) - _
                   1.4939993087656065E-17 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 3) - _
                   6.6149571904610985E-21 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 3) - _
                   2.3866856904744532E-24 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 3) - _
                   6.434891100277252E-28 * Math.Pow(Convert.ToDouble(P), 8) * Math.Pow(Convert.ToDouble(T), 3) - _
                   6.182162091200404E-32 * Math.Pow(Convert.ToDouble(P), 9) * Math.Pow(Convert.ToDouble(T), 3) + _
                   8.92530419547476E-35 * Math.Pow(Convert.ToDouble(P), 10) * Math.Pow(Convert.ToDouble(T), 3) + _
                   7.352999550421293E-38 * Math.Pow(Convert.ToDouble(P), 11) * Math.Pow(Convert.ToDouble(T), 3) - _
                   1.953910826988205E-41 * Math.Pow(Convert.ToDouble(P), 12) * Math.Pow(Convert.ToDouble(T), 3) - _
                   0.0001527502460335585 * Math.Pow(Convert.ToDouble(T), 4) + _
                   3.5334890528774357E-07 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 4) + _
                   2.89177273798133E-10 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 4) + _
                   2.0619145773592376E-13 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 4) + _
                   1.3237135355179187E-16 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 4) + _
                   6.632329428649535E-20 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 4) + _
                   2.7153348052207993E-23 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 4) + _
                   8.608234692379981E-27 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 4) + _
                   1.1029615842620092E-30 * Math.Pow(Convert.ToDouble(P), 8) * Math.Pow(Convert.ToDouble(T), 4) - _
                   8.382787167041636E-34 * Math.Pow(Convert.ToDouble(P), 9) * Math.Pow(Convert.ToDouble(T), 4) - _
                   4.988797137765782E-37 * Math.Pow(Convert.ToDouble(P), 10) * Math.Pow(Convert.ToDouble(T), 4) + _
                   1.2482567280714678E-40 * Math.Pow(Convert.ToDouble(P), 11) * Math.Pow(Convert.ToDouble(T), 4) + _
                   3.868101421140196E-07 * Math.Pow(Convert.ToDouble(T), 5) - _
                   6.685154351046238E-10 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 5) - _
                   1.0276036217699912E-12 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 5) - _
                   6.997914884164122E-16 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 5) - _
                   3.8471182803035296E-19 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 5) - _
                   1.8365952056738245E-22 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 5) - _
                   6.372386543267898E-26 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 5) - _
                   1.0284481996086808E-29 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 5) + _
                   2.8748468448145137E-33 * Math.Pow(Convert.ToDouble(P), 8) * Math.Pow(Convert.ToDouble(T), 5) + _
                   1.920024984848849E-36 * Math.Pow(Convert.ToDouble(P), 9) * Math.Pow(Convert.ToDouble(T), 5) - _
                   3.780853848438919E-40 * Math.Pow(Convert.ToDouble(P), 10) * Math.Pow(Convert.ToDouble(T), 5) - _
                   1.0194906858901785E-09 * Math.Pow(Convert.ToDouble(T), 6) + _
                   1.37949572988077E-12 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 6) + _
                   1.9514589916900656E-15 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 6) + _
                   1.288493120509205E-18 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 6) + _
                   6.389929843726647E-22 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 6) + _
                   2.129215659378129E-25 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 6) + _
                   4.3952075783692944E-29 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 6) + _
                   5.00996156300893E-33 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 6) + _
                   4.785534831032288E-37 * Math.Pow(Convert.ToDouble(P), 8) * Math.Pow(Convert.ToDouble(T), 6) - _
                   4.942490110819509E-40 * Math.Pow(Convert.ToDouble(P), 9) * Math.Pow(Convert.ToDouble(T), 6) + _
                   7.621637338594861E-13 * Math.Pow(Convert.ToDouble(T), 7) - _
                   1.6492679943245412E-15 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 7) - _
                   7.7929742710445875E-19 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 7) - _
                   3.645296267234958E-22 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 7) + _
                   2.122079960346588E-25 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 7) + _
                   1.0440189750735777E-28 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 7) - _
                   4.942773115891106E-32 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 7) - _
                   4.5381278380950276E-35 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 7) + _
                   7.380486283007291E-39 * Math.Pow(Convert.ToDouble(P), 8) * Math.Pow(Convert.ToDouble(T), 7) + _
                   3.4148545474330484E-15 * Math.Pow(Convert.ToDouble(T), 8) - _
                   3.1996917755306783E-18 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 8) - _
                   6.014317776458598E-21 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 8) - _
                   5.1224732223747994E-24 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 8) - _
                   1.6479950683353217E-27 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 8) - _
                   1.4823862260179666E-31 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 8) + _
                   1.438529022395179E-34 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 8) - _
                   7.499745939770638E-39 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 8) - _
                   6.669652289896013E-18 * Math.Pow(Convert.ToDouble(T), 9) + _
                   1.5613026590757586E-20 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 9) + _
                   1.6016794298955768E-23 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 9) + _
                   5.310609936749683E-27 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 9) + _
                   7.866654463563552E-31 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 9) + _
                   6.116331708244387E-34 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 9) - _
                   1.0165972411523281E-37 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 9) - _
                   8.475544517846161E-21 * Math.Pow(Convert.ToDouble(T), 10) - _
                   1.3760086043283194E-23 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 10) + _
                   1.1492699028910683E-26 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 10) + _
                   8.771374197166711E-30 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 10) - _
                   4.623281107392638E-33 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 10) + _
                   2.571478659561619E-37 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 10) + _
                   3.3615836439071436E-23 * Math.Pow(Convert.ToDouble(T), 11) - _
                   8.003840834953085E-26 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 11) - _
                   8.368078118901147E-29 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 11) + _
                   2.1188560450053566E-33 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 11) + _
                   7.317702237915838E-37 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 11) + _
                   1.5306732690930883E-26 * Math.Pow(Convert.ToDouble(T), 12) + _
                   2.4288927324716857E-28 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 12) + _
                   6.479826568648995E-32 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 12) - _
                   1.4961247466144233E-36 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 12) - _
                   1.5065676028637528E-28 * Math.Pow(Convert.ToDouble(T), 13) - _
                   2.1663753296045957E-31 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 13) - _
                   1.6952729395950622E-35 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 13) + _
                   1.7007733226859203E-31 * Math.Pow(Convert.ToDouble(T), 14) + _
                   6.679225720230714E-35 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 14) - _
                   6.052246814619227E-35 * Math.Pow(Convert.ToDouble(T), 15))
        End If
        ' A valid P outside every gas band returns the sentinel here, after each of the three
        ' range tests has built two ZBrentBounds.
        Return Decimal.MaxValue
    End Function

    ''' <summary>
    ''' Same band dispatch as the other gas functions. Band 1 here is only quadratic in P and T, and
    ''' the higher bands use more terms.
    ''' </summary>
    Public Overrides Function ViscosityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
        ' Validation and band order match the other gas functions. Taken together, ViscosityGas
        ' has the lowest-degree fits of any gas property: degree 2, 4 and 7 for bands 1, 2 and 3.
        Dim bobT As Boolean = Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T)
        ' Rejected input returns here, so the band sums below only ever run with values that
        ' Util.IsValidNumber accepted.
        If bobT Then Return Decimal.MaxValue
        ' A P exactly at Util.PsiTokPa(60D) passes this test and gets the quadratic fit, not the
        ' quartic band 2 fit.
        bobT = (P >= GasValidityRange1.LowerBounds) And (P <= GasValidityRange1.UpperBounds)
        ' Band 1 is a full quadratic of six terms: constant, P, P², T, P·T and T².
        If bobT Then
            ' With P = 200 and T = 300, if that P lies in range 1, the terms are about −0.97800 −
            ' 0.12010 + 0.00220 + 15.10512 + 0.12879 − 1.39728, near 12.7407. The linear T term
            ' dominates.
            Return (-0.9779986 - _
                   0.0006004876 * Convert.ToDouble(P) + _
                   5.4882470000000006E-08 * Math.Pow(Convert.ToDouble(P), 2) + _
                   0.0503504 * Convert.ToDouble(T) + _
                   2.146567E-06 * Convert.ToDouble(P) * Convert.ToDouble(T) - _
                   1.552529E-05 * Math.Pow(Convert.ToDouble(T), 2))
        End If
        ' This test is tried only after range 1 fails, so a P equal to Util.PsiTokPa(60D) never
        ' uses this quartic.
        bobT = (P >= GasValidityRange2.LowerBounds) And (P <= GasValidityRange2.UpperBounds)
        ' Band 2 is a full degree-4 polynomial of 15 terms, in T groups of 5, 4, 3, 2 and 1.
        If bobT Then
            ' At T = 300 the terms without P are −2.0223 + 16.0124 + 1.2380 − 3.6156 + 1.1684,
            ' about 12.78, before the P terms are added.
            Return (-2.022319 - _
                   0.0009586456 * Convert.ToDouble(P) + _
                   2.891693E-06 * Math.Pow(Convert.ToDouble(P), 2) + _
                   4.0050720000000003E-10 * Math.Pow(Convert.ToDouble(P), 3) + _
                   7.766784000000001E-15 * Math.Pow(Convert.ToDouble(P), 4) + _
                   0.05337457 * Convert.ToDouble(T) - _
                   7.973405999999999E-06 * Convert.ToDouble(P) * Convert.ToDouble(T) - _
                   1.512878E-08 * Math.Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) - _
                   1.0320899999999999E-12 * Math.Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) + _
                   1.375542E-05 * Math.Pow(Convert.ToDouble(T), 2) + _
                   6.015377E-08 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 2) + _
                   2.0348009999999998E-11 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 2) - _
                   1.339101E-07 * Math.Pow(Convert.ToDouble(T), 3) - _
                   8.148265E-11 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 3) + _
                   1.442478E-10 * Math.Pow(Convert.ToDouble(T), 4))
        End If
        ' This test is tried only after ranges 1 and 2 fail, so a P equal to Util.PsiTokPa(295D)
        ' stays with band 2's quartic.
        bobT = (P >= GasValidityRange3.LowerBounds) And (P <= GasValidityRange3.UpperBounds)
        ' Band 3 is a full degree-7 polynomial of 36 terms, in T groups of 8 down to 1.
        If bobT Then
            ' At T = 300 the terms without P reach about 7332 in size, for the T³ term, yet net
            ' with the constant 918.93 to about 76.9. The result therefore depends on every digit
            ' of these coefficients.
            Return (918.928214725 - _
                   0.673474994734 * Convert.ToDouble(P) + _
                   0.000683090159818 * Math.Pow(Convert.ToDouble(P), 2) + _
                   1.46888434127E-07 * Math.Pow(Convert.ToDouble(P), 3) - _
                   7.49765602491E-11 * Math.Pow(Convert.ToDouble(P), 4) - _
                   1.9271779119E-14 * Math.Pow(Convert.ToDouble(P), 5) + _
                   1.89397777887E-17 * Math.Pow(Convert.ToDouble(P), 6) - _
                   3.0222841766199998E-21 * Math.Pow(Convert.ToDouble(P), 7) - _
                   9.79477641308 * Convert.ToDouble(T) + _
                   0.000811819942169 * Convert.ToDouble(P) * Convert.ToDouble(T) - _
                   8.59769432619E-06 * Math.Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) + _
                   1.3881022763E-10 * Math.Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) + _
                   8.694386755160001E-13 * Math.Pow(Convert.ToDouble(P), 4) * Convert.ToDouble(T) - _
                   4.4259988136699996E-16 * Math.Pow(Convert.ToDouble(P), 5) * Convert.ToDouble(T) + _
                   6.0247379037E-20 * Math.Pow(Convert.ToDouble(P), 6) * Convert.ToDouble(T) + _
                   0.0594946344861 * Math.Pow(Convert.ToDouble(T), 2) + _
                   3.94527310443E-05 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 2) + _
                   3.2369646579E-08 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 2) - _
                   7.77036505115E-12 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 2) + _
                   3.2822380818900005E-15 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 2) - _
                   3.92840903092E-19 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 2) - _
                   0.000271546003933 * Math.Pow(Convert.ToDouble(T), 3) - _
                   2.1062249911699997E-07 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 3) - _
                   2.99071295383E-11 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 3) - _
                   1.0005747410100001E-14 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 3) + _
                   8.73076017378E-19 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 3) + _
                   8.137408695339999E-07 * Math.Pow(Convert.ToDouble(T), 4) + _
                   3.94094635471E-10 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 4) + _
                   6.54893789958E-14 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 4) + _
                   9.045859793849998E-19 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 4) - _
                   1.37442142784E-09 * Math.Pow(Convert.ToDouble(T), 5) - _
                   4.42229567481E-13 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 5) - _
                   2.87044829231E-17 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 5) + _
                   1.27611247642E-12 * Math.Pow(Convert.ToDouble(T), 6) + _
                   1.92273742549E-16 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 6) - _
                   4.94283715348E-16 * Math.Pow(Convert.ToDouble(T), 7))
        End If
        ' A valid P outside all three gas bands returns the sentinel here, the last exit among
        ' this class's gas functions.
        Return Decimal.MaxValue
    End Function

    ''' <summary>
    ''' Holds 61 entries, two more than GetDeltaP_Gas because 5.5 and 7 appear only here. The gas
    ''' and liquid grids are therefore not interchangeable. Values are psi figures, left unconverted
    ''' as in the gas grid.
    ''' </summary>
    Public Overrides Function GetDeltaP_Liquid() As Decimal()
        ' Entry i pairs with entry i of GetDeltaT_Liquid: index 0 is 2.5 with 12, index 24 is 60
        ' with 75, index 55 is 295 with 116, and index 60 is 390 with 136. From 7.5 upward the
        ' entries match the gas grid's, with each liquid index two more than the gas index for the
        ' same pressure.
        Return New Decimal() {2.5D, 3D, 3.5D, 4D, 4.5D, 5D, 5.5D, 6D, 6.5D, 7D, 7.5D, _
                            8.75D, 10D, 12.5D, 15D, 17.5D, 20D, 25D, 30D, 35D, _
                            40D, 45D, 50D, 55D, 60D, 65D, 70D, 75D, 80D, _
                            85D, 90D, 95D, 100D, 105D, 110D, 115D, _
                            120D, 125D, 130D, 135D, 140D, 145D, 150D, 155D, _
                            160D, 170D, 180D, 190D, 200D, 210D, 220D, 235D, _
                            250D, 265D, 280D, 295D, 310D, 330D, 350D, 370D, 390D}
    End Function

    ''' <summary>
    ''' Holds 61 entries, one per entry of GetDeltaP_Liquid, so keep the two lengths equal when
    ''' editing either array. Values never decrease, running from 12 to 136, well below the 130 to
    ''' 315 of the gas array.
    ''' </summary>
    Public Overrides Function GetDeltaT_Liquid() As Decimal()
        ' Traced against GetDeltaP_Liquid, pressures 2.5 to 4 pair with 12, 4.5 to 7 with 22, 7.5
        ' and 8.75 with 30, 10 with 34, 12.5 with 38, 15 with 42, 17.5 with 44, 20 with 48, and 25
        ' and 30 with 52. Further on, 60 pairs with 75, 100 with 88 and 390 with 136. The largest
        ' step between neighbours is 10, from 12 at 4 psi to 22 at 4.5 psi.
        Return New Decimal() {12D, 12D, 12D, 12D, _
                              22D, 22D, 22D, 22D, 22D, 22D, _
                              30D, 30D, 34D, 38D, 42D, 44D, _
                              48D, 52D, 52D, 60D, 63D, 66D, _
                              69D, 72D, 75D, 75D, 76D, 80D, _
                              80D, 84D, 84D, 88D, 88D, 88D, _
                              92D, 92D, 92D, 96D, 96D, 96D, _
                              100D, 100D, 100D, 104D, 104D, 104D, _
                              108D, 108D, 112D, 112D, 116D, 116D, _
                              120D, 120D, 124D, 124D, 128D, 128D, _
                              132D, 136D, 136D}
    End Function

    ''' <summary>
    ''' Same form as PSatGas: T goes through Util.KelvinToCelcius, the polynomial is degree 7, and
    ''' there is no range check. Only the coefficients differ.
    ''' </summary>
    Public Overrides Function PSatLiquid(ByVal T As Decimal) As Decimal
        ' Rejection depends on Util.IsValidNumber alone, as in PSatGas. For a converted T of 10
        ' the terms are 620.0773 + 196.1260 + 23.2692 + 1.1763 + 0.0180 + 0.0006 + 0.0001, about
        ' 840.6675, against about 803.1277 from PSatGas at the same point.
        Dim bobT As Boolean = Util.IsValidNumber(T)
        ' A rejected T returns before Util.KelvinToCelcius runs. On the accepted path, overflow
        ' behaves as in PSatGas: at a converted T of 1,000,000 the T^7 term is about 6.94E+29,
        ' beyond Decimal.MaxValue, so the narrowing on return throws.
        If (Not bobT) Then Return Decimal.MaxValue
        ' T is ByVal, so the caller's value is unchanged. The polynomial below is written in terms
        ' of this converted T.
        T = Util.KelvinToCelcius(T)
        ' At a converted T of 0, the result is the constant 620.0772891.
        Return 620.0772891 + _
               19.61259529 * Convert.ToDouble(T) + _
               0.2326919765 * Math.Pow(Convert.ToDouble(T), 2) + _
               0.001176291128 * Math.Pow(Convert.ToDouble(T), 3) + _
               1.8019251839999997E-06 * Math.Pow(Convert.ToDouble(T), 4) + _
               5.673337506000001E-09 * Math.Pow(Convert.ToDouble(T), 5) + _
               1.358347747E-10 * Math.Pow(Convert.ToDouble(T), 6) + _
               6.940367254000001E-13 * Math.Pow(Convert.ToDouble(T), 7)
    End Function

    ''' <summary>
    ''' P is checked against the single LiquidValidityRange. T is never compared with LiquidTMin or
    ''' LiquidTMax and is evaluated even outside them.
    ''' </summary>
    Public Overrides Function ConductivityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
        ' Validation matches the gas functions, but dispatch here is a single inclusive test. The
        ' liquid functions therefore have no band boundaries inside their span and no band order
        ' to preserve.
        Dim bobT As Boolean = Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T)
        ' A rejected P or T returns the sentinel before LiquidValidityRange is read, so no
        ' ZBrentBounds is built for it.
        If bobT Then Return Decimal.MaxValue
        ' Both ends are inclusive, so P equal to Util.PsiTokPa(2.5D) or to Util.PsiTokPa(390D) is
        ' accepted. There is only one band, so no boundary is shared between two polynomials.
        bobT = (P >= LiquidValidityRange.LowerBounds) And (P <= LiquidValidityRange.UpperBounds)
        ' This is the only branch that computes a value. Every other path through the function
        ' returns Decimal.MaxValue.
        If bobT Then
            ' A full degree-4 polynomial of 15 terms, in T groups of 5, 4, 3, 2 and 1. With P =
            ' 200 and T = 250, if that P lies in the liquid range, the terms total about 0.0830,
            ' after large T terms such as −0.7948 for T² and +0.5946 for T³ partly cancel.
            Return (0.1051265 - _
                   6.356219E-06 * Convert.ToDouble(P) - _
                   4.3861929999999996E-10 * Math.Pow(Convert.ToDouble(P), 2) + _
                   1.066297E-14 * Math.Pow(Convert.ToDouble(P), 3) - _
                   1.6563150000000002E-18 * Math.Pow(Convert.ToDouble(P), 4) + _
                   0.001361144 * Convert.ToDouble(T) + _
                   9.43252E-08 * Convert.ToDouble(P) * Convert.ToDouble(T) + _
                   3.7710759999999994E-12 * Math.Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) - _
                   1.2261380000000001E-18 * Math.Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) - _
                   1.271678E-05 * Math.Pow(Convert.ToDouble(T), 2) - _
                   4.465095E-10 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 2) - _
                   8.534012000000001E-15 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 2) + _
                   3.8054060000000004E-08 * Math.Pow(Convert.ToDouble(T), 3) + _
                   7.284415E-13 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 3) - _
                   4.156602E-11 * Math.Pow(Convert.ToDouble(T), 4))
        End If
        ' Reached when P lies outside Util.PsiTokPa(2.5D) to Util.PsiTokPa(390D). This is the same
        ' value returned for an input Util.IsValidNumber rejects.
        Return Decimal.MaxValue
    End Function

    ''' <summary>
    ''' Single-band fit over LiquidValidityRange, with the same invalid-input and out-of-band
    ''' behaviour as ConductivityLiquid.
    ''' </summary>
    Public Overrides Function DensityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
        ' This uses the same single-band check as ConductivityLiquid, and the density fit is a
        ' full degree-5 polynomial of 21 terms.
        Dim bobT As Boolean = Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T)
        ' The sentinel is returned here without reading LiquidValidityRange, so a rejected input
        ' costs only the two Util.IsValidNumber calls.
        If bobT Then Return Decimal.MaxValue
        ' The test is inclusive at both ends, so a P at Util.PsiTokPa(2.5D) or Util.PsiTokPa(390D)
        ' is evaluated. The range property is read twice, which builds two ZBrentBounds.
        bobT = (P >= LiquidValidityRange.LowerBounds) And (P <= LiquidValidityRange.UpperBounds)
        ' On a true test the degree-5 sum below is returned. Otherwise control goes to the final
        ' sentinel return.
        If bobT Then
            ' At T = 250 the terms without P are 12982.68 − 60265.30 + 129947.63 − 141555.98 +
            ' 77058.83 − 16826.36. Terms as large as about 141,556 net to about 1341.49 before any
            ' P term is added.
            Return (12982.68 + _
                   0.6720003 * Convert.ToDouble(P) + _
                   8.840532E-05 * Math.Pow(Convert.ToDouble(P), 2) - _
                   2.4555500000000003E-09 * Math.Pow(Convert.ToDouble(P), 3) + _
                   5.525733E-13 * Math.Pow(Convert.ToDouble(P), 4) - _
                   2.844131E-18 * Math.Pow(Convert.ToDouble(P), 5) - _
                   241.0612 * Convert.ToDouble(T) - _
                   0.01285871 * Convert.ToDouble(P) * Convert.ToDouble(T) - _
                   1.1221E-06 * Math.Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) + _
                   6.589933E-12 * Math.Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) - _
                   2.331946E-15 * Math.Pow(Convert.ToDouble(P), 4) * Convert.ToDouble(T) + _
                   2.079162 * Math.Pow(Convert.ToDouble(T), 2) + _
                   9.14332E-05 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 2) + _
                   4.838583E-09 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 2) + _
                   1.813123E-14 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 2) - _
                   0.009059583 * Math.Pow(Convert.ToDouble(T), 3) - _
                   2.865514E-07 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 3) - _
                   7.10988E-12 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 3) + _
                   1.972706E-05 * Math.Pow(Convert.ToDouble(T), 4) + _
                   3.354431E-10 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 4) - _
                   1.723019E-08 * Math.Pow(Convert.ToDouble(T), 5))
        End If
        ' A valid P outside LiquidValidityRange returns here. Apart from the rejection above, this
        ' is the only other exit that does no arithmetic.
        Return Decimal.MaxValue
    End Function

    ''' <summary>
    ''' Single-band fit over LiquidValidityRange. Invalid input or P outside the band gives
    ''' Decimal.MaxValue, and T is used unchecked.
    ''' </summary>
    Public Overrides Function EnthalpyLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
        ' This uses the same single-band check as the other liquid functions. The enthalpy fit is
        ' a full degree-6 polynomial of 28 terms, in T groups of 7 down to 1.
        Dim bobT As Boolean = Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T)
        ' Rejected input skips both the range check and the degree-6 sum.
        If bobT Then Return Decimal.MaxValue
        ' This is the same inclusive test against LiquidValidityRange as in DensityLiquid, so the
        ' two functions accept exactly the same P.
        bobT = (P >= LiquidValidityRange.LowerBounds) And (P <= LiquidValidityRange.UpperBounds)
        ' A true test returns the polynomial value, and a false one falls through to the sentinel
        ' below.
        If bobT Then
            ' At T = 250 the terms without P are 2718.95 − 18214.37 + 50344.39 − 72942.83 +
            ' 59289.91 − 25633.11 + 4611.14, about 174.09. The largest of these terms is more than
            ' 400 times the net.
            Return (2718.9543 + _
                   0.2470135671 * Convert.ToDouble(P) + _
                   3.275434311E-05 * Math.Pow(Convert.ToDouble(P), 2) - _
                   4.4810938150000006E-10 * Math.Pow(Convert.ToDouble(P), 3) + _
                   2.1524348880000003E-13 * Math.Pow(Convert.ToDouble(P), 4) + _
                   7.465974601000001E-18 * Math.Pow(Convert.ToDouble(P), 5) + _
                   1.2777744519999999E-21 * Math.Pow(Convert.ToDouble(P), 6) - _
                   72.85749561 * Convert.ToDouble(T) - _
                   0.00571622085 * Convert.ToDouble(P) * Convert.ToDouble(T) - _
                   5.611223615E-07 * Math.Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) - _
                   3.7936200050000004E-13 * Math.Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) - _
                   2.1393709980000003E-15 * Math.Pow(Convert.ToDouble(P), 4) * Convert.ToDouble(T) - _
                   8.368241477E-20 * Math.Pow(Convert.ToDouble(P), 5) * Convert.ToDouble(T) + _
                   0.8055102425 * Math.Pow(Convert.ToDouble(T), 2) + _
                   5.263248621E-05 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 2) + _
                   3.6417363630000002E-09 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 2) + _
                   3.282291246E-14 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 2) + _
                   5.968577390000001E-18 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 2) - _
                   0.004668341043 * Math.Pow(Convert.ToDouble(T), 3) - _
                   2.408361713E-07 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 3) - _
                   1.0647417549999999E-11 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 3) - _
                   1.031038295E-16 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 3) + _
                   1.517821774E-05 * Math.Pow(Convert.ToDouble(T), 4) + _
                   5.482843335000001E-10 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 4) + _
                   1.1875954150000002E-14 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 4) - _
                   2.624830647E-08 * Math.Pow(Convert.ToDouble(T), 5) - _
                   4.976480775E-13 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 5) + _
                   1.88872477E-11 * Math.Pow(Convert.ToDouble(T), 6))
        End If
        ' A valid P outside LiquidValidityRange ends here. None of the liquid functions in this
        ' class evaluates P beyond its one band.
        Return Decimal.MaxValue
    End Function

    ''' <summary>
    ''' Single-band fit over LiquidValidityRange, checked on P only, like the other liquid
    ''' functions.
    ''' </summary>
    Public Overrides Function ViscosityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
        ' This uses the same single-band check as the other liquid functions. The viscosity fit is
        ' a full degree-7 polynomial of 36 terms, in T groups of 8 down to 1.
        Dim bobT As Boolean = Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T)
        ' As in every P–T function here except EntropyLiquid, Util.IsValidNumber runs before the
        ' range check, so the range check only ever sees accepted values.
        If bobT Then Return Decimal.MaxValue
        ' The test is inclusive, so a P at either end of LiquidValidityRange is evaluated rather
        ' than rejected.
        bobT = (P >= LiquidValidityRange.LowerBounds) And (P <= LiquidValidityRange.UpperBounds)
        ' At T = 250 the terms without P are 246464.2 − 1570512.75 + 4354174.38 − 6762506.25 +
        ' 6332066.41 − 3567051.76 + 1117835.45 − 150190.92, about 278.75. Terms reaching about
        ' 6.76 million cancel down to that value.
        If bobT Then
            ' The constant 246464.2 is offset by T terms such as -6282.051·T and 69.66679·T², so
            ' the result relies on every coefficient keeping its full digits.
            Return (246464.2 + _
                   1.911019 * Convert.ToDouble(P) - _
                   0.0004678983 * Math.Pow(Convert.ToDouble(P), 2) + _
                   6.271174E-09 * Math.Pow(Convert.ToDouble(P), 3) + _
                   1.597368E-12 * Math.Pow(Convert.ToDouble(P), 4) - _
                   1.1779530000000002E-15 * Math.Pow(Convert.ToDouble(P), 5) + _
                   8.21873E-20 * Math.Pow(Convert.ToDouble(P), 6) - _
                   9.19425E-24 * Math.Pow(Convert.ToDouble(P), 7) - _
                   6282.051 * Convert.ToDouble(T) - _
                   0.03818812 * Convert.ToDouble(P) * Convert.ToDouble(T) + _
                   9.9365E-06 * Math.Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) - _
                   1.045261E-10 * Math.Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) + _
                   1.4055809999999999E-14 * Math.Pow(Convert.ToDouble(P), 4) * Convert.ToDouble(T) + _
                   7.716813E-18 * Math.Pow(Convert.ToDouble(P), 5) * Convert.ToDouble(T) + _
                   4.673554E-23 * Math.Pow(Convert.ToDouble(P), 6) * Convert.ToDouble(T) + _
                   69.66679 * Math.Pow(Convert.ToDouble(T), 2) + _
                   0.0003079935 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 2) - _
                   8.42116E-08 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 2) + _
                   2.546772E-13 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 2) - _
                   1.845999E-16 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 2) - _
                   1.828557E-20 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 2) - _
                   0.4328004 * Math.Pow(Convert.ToDouble(T), 3) - _
                   1.242728E-06 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 3) + _
                   3.58266E-10 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 3) + _
                   1.4999530000000003E-15 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 3) + _
                   4.66282E-19 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 3) + _
                   0.001621009 * Math.Pow(Convert.ToDouble(T), 4) + _
                   2.4760580000000004E-09 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 4) - _
                   7.699129000000001E-13 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 4) - _
                   5.2592220000000005E-18 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 4) - _
                   3.652661E-06 * Math.Pow(Convert.ToDouble(T), 5) - _
                   1.82815E-12 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 5) + _
                   6.730098E-16 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 5) + _
                   4.5786540000000006E-09 * Math.Pow(Convert.ToDouble(T), 6) - _
                   3.206618E-16 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 6) - _
                   2.460728E-12 * Math.Pow(Convert.ToDouble(T), 7))
        End If
        ' A valid P outside LiquidValidityRange ends here, as in the other liquid functions.
        Return Decimal.MaxValue
    End Function

    ''' <summary>
    ''' Returns Decimal.MaxValue for every P and T, without calling Util.IsValidNumber or reading
    ''' LiquidValidityRange, so callers always receive the same value they get for rejected input
    ''' elsewhere.
    ''' </summary>
    Public Overrides Function EntropyLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
        Return Decimal.MaxValue
    End Function

End Class
End Namespace
