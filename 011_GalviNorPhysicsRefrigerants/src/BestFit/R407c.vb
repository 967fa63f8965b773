' Supplies one refrigerant's property fits through a single lazily created instance. Fixed limits
' and a molar mass are returned as Decimal constants. Pressure bands are built as ZBrentBounds
' from numbers passed through Util.PsiTokPa, and four step arrays are returned as fresh copies.
' Each two-input fit runs P and T through Util.IsValidNumber, picks a polynomial by testing which
' band holds P, converts the Decimal inputs to Double, sums the terms and returns the Double
' result as Decimal. The two saturation fits take only T and first pass it through
' Util.KelvinToCelcius. A rejected input, or a P outside every band, yields -1.
Imports GalviNor.Physics.Numerical

Namespace BestFit

#Region " Class R407c "

    ''' <summary>
    ''' Apart from Calculate setting mobjInstance, no member writes a field; every value comes from
    ''' literals or from the range properties. So the one object that Calculate hands out behaves
    ''' the same for every caller and every call. To change where a gas polynomial applies, edit the
    ''' numbers passed to Util.PsiTokPa in the range properties. Each gas fit rereads those
    ''' properties on every call instead of holding copies, so the change takes effect for all
    ''' properties at once.
    ''' </summary>
    Public Class R407c
        Inherits ARefrigerantBestFit

#Region " Members "

        ''' <summary>
        ''' Holds the instance that Calculate returns. It is Nothing until the first call to
        ''' Calculate, is assigned there only while it is Nothing, and is never cleared anywhere in
        ''' this class, so later calls get the same reference. Being Shared, it is a single slot for
        ''' the whole program rather than one per object.
        ''' </summary>
        Private Shared mobjInstance As R407c

#End Region

#Region " Overridable Interface "

#Region " Properties "

        ''' <summary>
        ''' Returns the same fixed Decimal on every read, with no computation. The D suffix makes
        ''' the literal a Decimal, so all eight digits after the point are kept exactly, where a
        ''' Double literal would hold only the nearest binary fraction.
        ''' </summary>
        Public Overrides ReadOnly Property MolarMass() As Decimal
            Get
                Return 86.20362778D
            End Get
        End Property

        ''' <summary>
        ''' Upper gas temperature limit, returned as a bare constant. The gas fits below gate only
        ''' on P, so this limit takes effect only where a caller reads it before calling a fit. The
        ''' polynomials themselves accept whatever T they are given once Util.IsValidNumber passes
        ''' it.
        ''' </summary>
        Public Overrides ReadOnly Property GasTMax() As Decimal
            Get
                Return 342.006D
            End Get
        End Property

        ''' <summary>
        ''' Lower gas temperature limit. With GasTMax it gives a span of 342.006 - 205.93 = 136.076
        ''' on the same scale. It sits above LiquidTMin (197.319), and GasTMax sits above LiquidTMax
        ''' (336.257), so the gas window is shifted upward relative to the liquid one rather than
        ''' nested inside it.
        ''' </summary>
        Public Overrides ReadOnly Property GasTMin() As Decimal
            Get
                Return 205.93D
            End Get
        End Property

        ''' <summary>
        ''' First gas pressure band, from what Util.PsiTokPa returns for 2.5 to what it returns for
        ''' 60. A new ZBrentBounds is built on every read, and every gas fit reads this property
        ''' once per bound in its first test. Editing either number therefore moves where the band-1
        ''' polynomial of every gas property applies. Its upper end comes from the same 60 as
        ''' GasValidityRange2's lower end, so the two bands meet with no gap.
        ''' </summary>
        Public Overrides ReadOnly Property GasValidityRange1() As ZBrentBounds
            Get
                ' Both ends go through Util.PsiTokPa here, so the 2.5 and 60 written in this line
                ' are on the scale PsiTokPa converts from, while the P compared against the result
                ' is on the scale it returns.
                Return (New ZBrentBounds(Util.PsiTokPa(2.5D), Util.PsiTokPa(60D)))
            End Get
        End Property

        ''' <summary>
        ''' Middle gas band, from the Util.PsiTokPa values of 60 and 310. A P exactly at its lower
        ''' end also lies inside GasValidityRange1. Every gas fit tests band 1 first, so that P gets
        ''' the band-1 polynomial. Likewise a P exactly at its upper end gets this band's
        ''' polynomial, not band 3's. Moving a shared endpoint means editing both properties that
        ''' use it, so the bands keep meeting.
        ''' </summary>
        Public Overrides ReadOnly Property GasValidityRange2() As ZBrentBounds
            Get
                Return (New ZBrentBounds(Util.PsiTokPa(60D), Util.PsiTokPa(310D)))
            End Get
        End Property

        ''' <summary>
        ''' Top gas band, from the Util.PsiTokPa values of 310 and 450. Its upper end is the highest
        ''' P that any gas fit accepts. Above it, and below band 1's lower end, every gas fit falls
        ''' through to -1. The same 450 is the last entry of GetDeltaP_Gas and of GetDeltaP_Liquid,
        ''' and the upper number of LiquidValidityRange.
        ''' </summary>
        Public Overrides ReadOnly Property GasValidityRange3() As ZBrentBounds
            Get
                Return (New ZBrentBounds(Util.PsiTokPa(310D), Util.PsiTokPa(450D)))
            End Get
        End Property

        ''' <summary>
        ''' Upper liquid temperature limit, a bare constant like the gas limits. The liquid fits
        ''' gate only on P through LiquidValidityRange, so T reaches their polynomials with no check
        ''' other than Util.IsValidNumber.
        ''' </summary>
        Public Overrides ReadOnly Property LiquidTMax() As Decimal
            Get
                Return 336.257D
            End Get
        End Property

        ''' <summary>
        ''' Lower liquid temperature limit. With LiquidTMax it gives a span of 336.257 - 197.319 =
        ''' 138.938, slightly wider than the 136.076 gas span.
        ''' </summary>
        Public Overrides ReadOnly Property LiquidTMin() As Decimal
            Get
                Return 197.319D
            End Get
        End Property

        ''' <summary>
        ''' Single pressure band for every liquid fit, from the Util.PsiTokPa values of 2.5 and 450.
        ''' It covers the same outer span as the three gas bands together. Each liquid property,
        ''' however, uses one polynomial across all of it, so there is no band order to keep. As
        ''' with the gas bands, a fresh ZBrentBounds is built on each read.
        ''' </summary>
        Public Overrides ReadOnly Property LiquidValidityRange() As ZBrentBounds
            Get
                Return (New ZBrentBounds(Util.PsiTokPa(2.5D), Util.PsiTokPa(450D)))
            End Get
        End Property
#End Region

#End Region

#Region " Singleton Pattern "

        ''' <summary>
        ''' Private, so code outside the class cannot create a second object with New, and the only
        ''' route to an instance is Calculate. The body is empty because everything the class
        ''' exposes comes from literals.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Returns the shared instance, creating it on first use. Until something calls this, no
        ''' R407c object exists. After that, every call skips construction and hands back the stored
        ''' reference, so callers may hold the result or call again with the same effect.
        ''' </summary>
        Public Shared Function Calculate() As R407c

            ' Nothing here means no earlier call has created the instance. Once the field is set
            ' this branch is not taken again, because nothing in the class resets it.
            If (mobjInstance Is Nothing) Then
                ' Calls the private constructor, which only code inside the class can reach.
                mobjInstance = New R407c
            End If

            ' The same reference is returned on every call after the first, so two results
            ' compared with Is give True.
            Return mobjInstance

        End Function

#End Region

#Region " Overridable Methods "

        ''' <summary>
        ''' Returns a new array of 62 Decimal step values in strictly ascending order, from 2.5 to
        ''' 450. The array is allocated afresh on each call, so a caller that changes entries
        ''' affects only its own copy, and later calls still see the literals below. It has the same
        ''' length as the array from GetDeltaT_Gas. Its first and last values equal the numbers that
        ''' GasValidityRange1 and GasValidityRange3 pass to Util.PsiTokPa.
        ''' </summary>
        Public Overrides Function GetDeltaP_Gas() As Decimal()

            ' In VB the number in parentheses is the upper index, not the count, so this declares
            ' 62 slots, indices 0 through 61. Adding a value means raising this bound and writing
            ' the new slot. A slot left unwritten keeps the Decimal default of 0, which would
            ' break the ascending order at that index.
            Dim liResults(61) As Decimal

            ' Starts at 2.5, the same number used for the low end of GasValidityRange1, then
            ' climbs in steps of 0.5.
            liResults(0) = 2.5D : liResults(1) = 3.0D
            liResults(2) = 3.5D : liResults(3) = 4.0D
            liResults(4) = 4.5D : liResults(5) = 5.0D
            ' Index 6 holds 6.0 right after 5.0, so 5.5 is not in the gas list, although
            ' GetDeltaP_Liquid includes it.
            liResults(6) = 6.0D : liResults(7) = 6.5D
            ' 7.0 is also skipped between 6.5 and 7.5. From 7.5 the step widens to 1.25, reaching
            ' 8.75 and then 10.0.
            liResults(8) = 7.5D : liResults(9) = 8.75D
            ' From 10 the step is 2.5 up to 20, then 5 from 20 through 160.
            liResults(10) = 10.0D : liResults(11) = 12.5D
            liResults(12) = 15.0D : liResults(13) = 17.5D
            liResults(14) = 20.0D : liResults(15) = 25.0D
            liResults(16) = 30.0D : liResults(17) = 35.0D
            liResults(18) = 40.0D : liResults(19) = 45.0D
            liResults(20) = 50.0D : liResults(21) = 55.0D
            ' Index 22 holds 60, the number shared by the ends of GasValidityRange1 and
            ' GasValidityRange2. GetDeltaT_Gas holds 140 at the same index.
            liResults(22) = 60.0D : liResults(23) = 65.0D
            liResults(24) = 70.0D : liResults(25) = 75.0D
            liResults(26) = 80.0D : liResults(27) = 85.0D
            liResults(28) = 90.0D : liResults(29) = 95.0D
            liResults(30) = 100.0D : liResults(31) = 105.0D
            liResults(32) = 110.0D : liResults(33) = 115.0D
            liResults(34) = 120.0D : liResults(35) = 125.0D
            liResults(36) = 130.0D : liResults(37) = 135.0D
            liResults(38) = 140.0D : liResults(39) = 145.0D
            liResults(40) = 150.0D : liResults(41) = 155.0D
            ' Past 160 the step widens to 10, running up to 220.
            liResults(42) = 160.0D : liResults(43) = 170.0D
            liResults(44) = 180.0D : liResults(45) = 190.0D
            liResults(46) = 200.0D : liResults(47) = 210.0D
            ' Past 220 the step is 15, reaching 310 at index 54.
            liResults(48) = 220.0D : liResults(49) = 235.0D
            liResults(50) = 250.0D : liResults(51) = 265.0D
            liResults(52) = 280.0D : liResults(53) = 295.0D
            ' Index 54 holds 310, the number shared by the ends of GasValidityRange2 and
            ' GasValidityRange3. From here the step is 20 up to 450.
            liResults(54) = 310.0D : liResults(55) = 330.0D
            liResults(56) = 350.0D : liResults(57) = 370.0D
            liResults(58) = 390.0D : liResults(59) = 410.0D
            ' Index 61 holds 450, the last value and the upper number of GasValidityRange3.
            ' GetDeltaT_Gas holds 357 at the same index.
            liResults(60) = 430.0D : liResults(61) = 450.0D

            ' Returns the array just built; nothing is cached between calls.
            Return liResults

        End Function

        ''' <summary>
        ''' Returns a new array of 62 Decimal values, non-decreasing from 130 to 357, the same
        ''' length as GetDeltaP_Gas. The values rise in plateaus: long runs repeat one number, then
        ''' step up. Read at matching indices with GetDeltaP_Gas, index 0 gives 2.5 with 130 and
        ''' index 61 gives 450 with 357. An edit that changes this array's length leaves it a
        ''' different size from GetDeltaP_Gas unless both are changed together.
        ''' </summary>
        Public Overrides Function GetDeltaT_Gas() As Decimal()

            ' Upper index 61, so 62 slots, matching the bound in GetDeltaP_Gas.
            Dim liResults(61) As Decimal

            ' Indices 0 through 18 all hold 130; at the same indices GetDeltaP_Gas runs from 2.5
            ' to 40.
            liResults(0) = 130.0D : liResults(1) = 130.0D
            liResults(2) = 130.0D : liResults(3) = 130.0D
            liResults(4) = 130.0D : liResults(5) = 130.0D
            liResults(6) = 130.0D : liResults(7) = 130.0D
            liResults(8) = 130.0D : liResults(9) = 130.0D
            liResults(10) = 130.0D : liResults(11) = 130.0D
            liResults(12) = 130.0D : liResults(13) = 130.0D
            liResults(14) = 130.0D : liResults(15) = 130.0D
            liResults(16) = 130.0D : liResults(17) = 130.0D
            ' Index 19 is the first rise, to 140, where GetDeltaP_Gas holds 45. The value 140
            ' holds through index 22, where the P list reaches 60.
            liResults(18) = 130.0D : liResults(19) = 140.0D
            liResults(20) = 140.0D : liResults(21) = 140.0D
            ' Index 23 jumps to 165, where GetDeltaP_Gas holds 65, and 165 holds through index 27.
            liResults(22) = 140.0D : liResults(23) = 165.0D
            liResults(24) = 165.0D : liResults(25) = 165.0D
            liResults(26) = 165.0D : liResults(27) = 165.0D
            ' Indices 28, 29 and 30 step through 180, 200 and 235, alongside P values 90, 95 and
            ' 100. The value 235 then repeats up to index 37.
            liResults(28) = 180.0D : liResults(29) = 200.0D
            liResults(30) = 235.0D : liResults(31) = 235.0D
            liResults(32) = 235.0D : liResults(33) = 235.0D
            liResults(34) = 235.0D : liResults(35) = 235.0D
            liResults(36) = 235.0D : liResults(37) = 235.0D
            ' Index 38 rises to 275, where GetDeltaP_Gas holds 140, and stays there through index
            ' 41.
            liResults(38) = 275.0D : liResults(39) = 275.0D
            liResults(40) = 275.0D : liResults(41) = 275.0D
            ' From index 42, where the P list holds 160, the value is 285 through index 48.
            liResults(42) = 285.0D : liResults(43) = 285.0D
            liResults(44) = 285.0D : liResults(45) = 285.0D
            liResults(46) = 285.0D : liResults(47) = 285.0D
            ' Indices 49, 50 and 51 climb through 294, 308 and 315, with P values 235, 250 and
            ' 265. The value 315 then holds through index 59.
            liResults(48) = 285.0D : liResults(49) = 294.0D
            liResults(50) = 308.0D : liResults(51) = 315.0D
            liResults(52) = 315.0D : liResults(53) = 315.0D
            liResults(54) = 315.0D : liResults(55) = 315.0D
            liResults(56) = 315.0D : liResults(57) = 315.0D
            liResults(58) = 315.0D : liResults(59) = 315.0D
            ' The last two entries, 336 and 357, are the only rises past 315, at P values 430 and
            ' 450.
            liResults(60) = 336.0D : liResults(61) = 357.0D

            ' A new array each call, as in GetDeltaP_Gas, so callers may modify it without
            ' affecting other callers.
            Return liResults

        End Function

        ''' <summary>
        ''' Evaluates a degree-9 polynomial in one variable, T after Util.KelvinToCelcius. Unlike
        ''' the P,T fits it tests no band, so an extreme T still gets a value. The only -1 comes
        ''' from Util.IsValidNumber rejecting T. The ten terms run from the constant up to T to the
        ''' ninth, and every coefficient is positive and added. For any converted T above 0 each
        ''' term therefore adds to the result, and the result grows as T grows.
        ''' </summary>
        Public Overrides Function PSatGas(ByVal T As Decimal) As Decimal

            ' Rejection is checked on the raw T, before the conversion below, so a rejected input
            ' never reaches Util.KelvinToCelcius.
            If (Not Util.IsValidNumber(T)) Then
                ' -1 here signals rejected input; it is not produced by the polynomial.
                Return -1
            End If

            ' T is ByVal, so reassigning it changes only the local copy, never the caller's
            ' variable. From here on T is on the scale Util.KelvinToCelcius returns, and the
            ' coefficients below are fitted to that scale; removing this line would shift every
            ' result. Only the two saturation fits convert T; the P,T fits use it as given.
            T = Util.KelvinToCelcius(T)

            ' Each Decimal T is converted to Double for Math.Pow, and the Double sum is narrowed
            ' to Decimal on return. A NaN or out-of-range sum would raise OverflowException at
            ' that step instead of returning -1. When the converted T is 0, only the constant
            ' survives: 460.6795941254231. At -10 the odd powers subtract: 460.680 - 161.242 +
            ' 21.602 - 1.291 + 0.027 and terms below 0.0001 give about 319.775.
            Return (460.6795941254231 + _
                    (16.124181181395866 * System.Convert.ToDouble(T)) + _
                    (0.21601537899787654 * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                    (0.0012907193788379988 * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                    (2.6683738692165792E-06 * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                    (5.490057972199457E-10 * System.Math.Pow(System.Convert.ToDouble(T), 5)) + _
                    (7.651875898047806E-11 * System.Math.Pow(System.Convert.ToDouble(T), 6)) + _
                    (1.2652163481899491E-12 * System.Math.Pow(System.Convert.ToDouble(T), 7)) + _
                    (1.0061118116120183E-14 * System.Math.Pow(System.Convert.ToDouble(T), 8)) + _
                    (2.6732683357496876E-17 * System.Math.Pow(System.Convert.ToDouble(T), 9)))

        End Function

        ''' <summary>
        ''' Picks one of three polynomials in P and T by testing GasValidityRange1, then 2, then 3,
        ''' and returns the value of the first match. The three fits have total degree 2, 6 and 9,
        ''' with 6, 28 and 55 terms, so cost grows sharply from band to band. P and T are used as
        ''' given, with no unit conversion. A P outside every band gives -1.
        ''' </summary>
        Public Overrides Function ConductivityGas _
        (ByVal P As Decimal, ByVal T As Decimal) As Decimal

            ' Both checks run even when the first already fails, because VB's Or does not
            ' short-circuit. Not binds tighter than Or, so this reads as either input rejected.
            If (Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T)) Then
                ' -1 for rejected input is the same value the final Else returns for P outside the
                ' bands, so a caller cannot tell the two cases apart from the result alone.
                Return -1
            End If

            ' Both ends are inclusive. Each side of the And rereads GasValidityRange1, and And
            ' evaluates both sides, so this one test builds two ZBrentBounds values. A P equal to
            ' band 1's upper end also meets band 2's lower end, but this test runs first and
            ' claims it.
            If (P >= Me.GasValidityRange1.LowerBounds And P <= Me.GasValidityRange1.UpperBounds) Then

                ' Six terms: constant, P, P squared, T, P times T, and T squared. For P of 100 and
                ' T of 300, if that P lies in band 1, the terms are -0.001045 + 0.000128 +
                ' 0.000004 + 0.006329 - 0.000104 + 0.008492, about 0.0138. Each coefficient is
                ' written positive and its sign is the operator before it, so flipping an operator
                ' flips that term.
                Return (-0.0010447798196406004 + _
                        (1.2763471122242456E-06 * System.Convert.ToDouble(P)) + _
                        (4.473191142483648E-10 * System.Math.Pow(System.Convert.ToDouble(P), 2)) + _
                        (2.1096860399657265E-05 * System.Convert.ToDouble(T)) - _
                        (3.479478316211448E-09 * System.Convert.ToDouble(P) * System.Convert.ToDouble(T)) + _
                        (9.435183374413336E-08 * System.Math.Pow(System.Convert.ToDouble(T), 2)))

            ElseIf _
            (P >= Me.GasValidityRange2.LowerBounds And P <= Me.GasValidityRange2.UpperBounds) Then

                ' A complete polynomial of total degree 6, 28 terms, grouped by power of T. First
                ' come the constant and P up to P to the sixth alone, then T times P powers up to
                ' the fifth, and so on, ending with T to the sixth alone. Within each group the P
                ' power rises by one per term, the pattern to check when confirming that no term
                ' is missing.
                Return (0.13132908439181637 + _
                        (0.0001882912611006223 * System.Convert.ToDouble(P)) + _
                        (9.831295837488901E-08 * System.Math.Pow(System.Convert.ToDouble(P), 2)) + _
                        (1.9286497839117875E-11 * System.Math.Pow(System.Convert.ToDouble(P), 3)) + _
                        (1.5678716243411914E-15 * System.Math.Pow(System.Convert.ToDouble(P), 4)) + _
                        (3.301109778149381E-20 * System.Math.Pow(System.Convert.ToDouble(P), 5)) + _
                        (9.6157448437677E-24 * System.Math.Pow(System.Convert.ToDouble(P), 6)) - _
                        (0.0022932145688704143 * System.Convert.ToDouble(T)) - _
                        (2.6099119079977822E-06 * System.Convert.ToDouble(P) * System.Convert.ToDouble(T)) - _
                        (1.0246315161123609E-09 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Convert.ToDouble(T)) - _
                        (1.4750098069924278E-13 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Convert.ToDouble(T)) - _
                        (7.647679719897308E-18 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Convert.ToDouble(T)) - _
                        (2.8514464775503374E-22 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Convert.ToDouble(T)) + _
                        (1.667594737675826E-05 * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (1.4303145118397733E-08 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (3.993168813082717E-12 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (3.7246870452585895E-16 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (1.1025984418165854E-20 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (6.234722082199406E-08 * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (3.8701560931165405E-11 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (6.871751146429815E-15 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (3.1810876053874237E-19 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (1.2983668490393234E-10 * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (5.1698165216403364E-14 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (4.4146399413882904E-18 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (1.420821775080322E-13 * System.Math.Pow(System.Convert.ToDouble(T), 5)) - _
                        (2.7296093019716493E-17 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 5)) + _
                        (6.38733313771127E-17 * System.Math.Pow(System.Convert.ToDouble(T), 6)))

            ElseIf _
            (P >= Me.GasValidityRange3.LowerBounds And P <= Me.GasValidityRange3.UpperBounds) Then

                ' Band 3, complete to total degree 9 with 55 terms, grouped the same way, from P
                ' to the ninth alone down to T to the ninth alone. Its constant, 22.92, is far
                ' above band 1's, and the low T terms are large too: at T of 300 the T term is
                ' about -148.56 and the T squared term about +439.21. The result is thus a
                ' difference of partial sums much larger than band 1's output.
                Return (22.918829055663632 + _
                        (0.013969615994669303 * System.Convert.ToDouble(P)) + _
                        (8.59627014845142E-06 * System.Math.Pow(System.Convert.ToDouble(P), 2)) + _
                        (5.814270990421283E-09 * System.Math.Pow(System.Convert.ToDouble(P), 3)) + _
                        (4.0424136686280524E-13 * System.Math.Pow(System.Convert.ToDouble(P), 4)) - _
                        (3.97784332485361E-16 * System.Math.Pow(System.Convert.ToDouble(P), 5)) - _
                        (1.7304572404937436E-21 * System.Math.Pow(System.Convert.ToDouble(P), 6)) + _
                        (5.321381659660486E-23 * System.Math.Pow(System.Convert.ToDouble(P), 7)) - _
                        (1.3153574411070752E-26 * System.Math.Pow(System.Convert.ToDouble(P), 8)) + _
                        (1.0111629216086138E-30 * System.Math.Pow(System.Convert.ToDouble(P), 9)) - _
                        (0.49519880080362416 * System.Convert.ToDouble(T)) - _
                        (0.0003223956616347848 * System.Convert.ToDouble(P) * System.Convert.ToDouble(T)) - _
                        (2.0664607606556447E-07 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Convert.ToDouble(T)) - _
                        (8.662546358267211E-11 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Convert.ToDouble(T)) + _
                        (7.115749843404268E-15 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Convert.ToDouble(T)) + _
                        (4.0116940931802446E-18 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Convert.ToDouble(T)) - _
                        (2.287877952106974E-21 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Convert.ToDouble(T)) + _
                        (3.9772064151038753E-25 * System.Math.Pow(System.Convert.ToDouble(P), 7) * System.Convert.ToDouble(T)) - _
                        (2.525653358074656E-29 * System.Math.Pow(System.Convert.ToDouble(P), 8) * System.Convert.ToDouble(T)) + _
                        (0.004880066969117591 * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (3.3651273122361678E-06 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (1.9440279048320886E-09 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (3.91104492211593E-13 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (9.337835207140234E-17 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (2.6746553748651833E-20 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (3.062521927875493E-24 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (1.506133813020511E-28 * System.Math.Pow(System.Convert.ToDouble(P), 7) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (2.8893172299287908E-05 * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (2.0352867538516497E-08 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (8.723671494205989E-12 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (3.9220075046248993E-16 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (4.5246287924252843E-20 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (3.886848566051273E-24 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (2.103346226745597E-28 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (1.1363392467988569E-07 * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (7.413987239110898E-11 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (1.9274239571520717E-14 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (8.132366609342728E-19 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (7.105447260713996E-23 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (3.410420837932353E-28 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (3.044378625991111E-10 * System.Math.Pow(System.Convert.ToDouble(T), 5)) - _
                        (1.594417540553574E-13 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 5)) - _
                        (2.583381194368487E-17 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 5)) - _
                        (9.347450225579857E-22 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 5)) - _
                        (3.038986772274989E-26 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 5)) + _
                        (5.420759245581028E-13 * System.Math.Pow(System.Convert.ToDouble(T), 6)) + _
                        (2.0414419934042912E-16 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 6)) + _
                        (1.9615622372883634E-20 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 6)) + _
                        (4.1134381031865765E-25 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 6)) - _
                        (6.113873025160572E-16 * System.Math.Pow(System.Convert.ToDouble(T), 7)) - _
                        (1.4490671958237124E-19 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 7)) - _
                        (6.459577244738803E-24 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 7)) + _
                        (3.9485843231758737E-19 * System.Math.Pow(System.Convert.ToDouble(T), 8)) + _
                        (4.4082330546629214E-23 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 8)) - _
                        (1.112357201921296E-22 * System.Math.Pow(System.Convert.ToDouble(T), 9)))

            Else

                ' Reached only when P lies below band 1's lower end or above band 3's upper end,
                ' since the bands meet at their shared endpoints. No extrapolation is attempted.
                Return -1

            End If

        End Function

        ''' <summary>
        ''' Uses the same band selection as ConductivityGas, with fits of total degree 5, 7 and 8
        ''' and 21, 36 and 45 terms. The bands are tested in order, so a P on a shared endpoint uses
        ''' the lower band's fit. Terms are grouped by power of T, each group listing P powers in
        ''' ascending order. That layout lets a coefficient be matched to its term by position when
        ''' editing.
        ''' </summary>
        Public Overrides Function DensityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal

            ' Util.IsValidNumber is applied to P and T separately. If either fails, -1 is returned
            ' at once, before any band property is read or any Math.Pow call is made.
            If (Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T)) Then
                ' Same sentinel as the out-of-band case at the end of this method.
                Return -1
            End If

            ' Band 1 test. Reading each bound rereads the property, so two fresh ZBrentBounds
            ' values are built for this comparison alone.
            If (P >= Me.GasValidityRange1.LowerBounds And P <= Me.GasValidityRange1.UpperBounds) Then

                ' Total degree 5, 21 terms: six pure-P terms from the constant to P to the fifth,
                ' then five with T, four with T squared, three with T cubed, two with T to the
                ' fourth, and T to the fifth alone. At T of 300 the T term is about -141.19,
                ' offset by a T squared term of about +315.47.
                Return (24.936930753549316 + _
                        (0.3703342980091436 * System.Convert.ToDouble(P)) + _
                        (0.00045550891448739854 * System.Math.Pow(System.Convert.ToDouble(P), 2)) + _
                        (1.2214954206712463E-07 * System.Math.Pow(System.Convert.ToDouble(P), 3)) + _
                        (2.6511120162894883E-11 * System.Math.Pow(System.Convert.ToDouble(P), 4)) - _
                        (2.286390601961235E-15 * System.Math.Pow(System.Convert.ToDouble(P), 5)) - _
                        (0.47061857116058803 * System.Convert.ToDouble(T)) - _
                        (0.003854529574285785 * System.Convert.ToDouble(P) * System.Convert.ToDouble(T)) - _
                        (4.0405252627463005E-06 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Convert.ToDouble(T)) - _
                        (8.019760470338722E-10 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Convert.ToDouble(T)) - _
                        (7.42791192886227E-14 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Convert.ToDouble(T)) + _
                        (0.003505171053195243 * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (1.7615487728077655E-05 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (1.2250472444039857E-08 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (1.3102624891259658E-12 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (1.2892531318767296E-05 * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (3.7439658175903676E-08 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (1.2600476617142153E-11 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (2.3442551634368077E-08 * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (3.037560982868106E-11 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (1.6874019282088137E-11 * System.Math.Pow(System.Convert.ToDouble(T), 5)))

            ElseIf _
            (P >= Me.GasValidityRange2.LowerBounds And P <= Me.GasValidityRange2.UpperBounds) Then

                ' Band 2, complete to total degree 7 with 36 terms. The constant, 2203.83, is
                ' about 90 times band 1's. At T of 300 the T term is about -13,397.1 and the T
                ' squared term about +34,363.6, so edits to the low-order coefficients move the
                ' result far more than edits to the tiny high-order ones.
                Return (2203.8303487540943 + _
                        (3.8780283599967293 * System.Convert.ToDouble(P)) + _
                        (0.0022531277693463507 * System.Math.Pow(System.Convert.ToDouble(P), 2)) + _
                        (5.221177822652959E-07 * System.Math.Pow(System.Convert.ToDouble(P), 3)) + _
                        (5.821106396450928E-11 * System.Math.Pow(System.Convert.ToDouble(P), 4)) - _
                        (8.93217782038186E-16 * System.Math.Pow(System.Convert.ToDouble(P), 5)) + _
                        (4.2859297405620946E-19 * System.Math.Pow(System.Convert.ToDouble(P), 6)) + _
                        (2.925730052285379E-23 * System.Math.Pow(System.Convert.ToDouble(P), 7)) - _
                        (44.656919792062446 * System.Convert.ToDouble(T)) - _
                        (0.062264608824136994 * System.Convert.ToDouble(P) * System.Convert.ToDouble(T)) - _
                        (2.8975320206673093E-05 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Convert.ToDouble(T)) - _
                        (5.3179005608597215E-09 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Convert.ToDouble(T)) - _
                        (3.8204550389058186E-13 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Convert.ToDouble(T)) - _
                        (2.9379203303794455E-18 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Convert.ToDouble(T)) - _
                        (1.8376000364642294E-21 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Convert.ToDouble(T)) + _
                        (0.38181726276553196 * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (0.0004189372529834527 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (1.4914496750008821E-07 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (1.989065559365576E-11 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (8.745922684019156E-16 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (2.1206354450509315E-20 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (0.0017869215411300751 * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (1.493203776206841E-06 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (3.81765973202016E-10 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (3.260649077372443E-14 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (7.565821282291716E-19 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (4.94735256276031E-06 * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (2.9655509229850404E-09 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (4.845250738697121E-13 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (2.006560722989618E-17 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (8.10797931974E-09 * System.Math.Pow(System.Convert.ToDouble(T), 5)) - _
                        (3.1083030053979195E-12 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 5)) - _
                        (2.4402405814980813E-16 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 5)) + _
                        (7.286225065978189E-12 * System.Math.Pow(System.Convert.ToDouble(T), 6)) + _
                        (1.3429960446099923E-15 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 6)) - _
                        (2.770940728915429E-15 * System.Math.Pow(System.Convert.ToDouble(T), 7)))

            ElseIf _
            (P >= Me.GasValidityRange3.LowerBounds And P <= Me.GasValidityRange3.UpperBounds) Then

                ' Band 3, complete to total degree 8 with 45 terms. At T of 300 the pure-T terms
                ' from T to T cubed are about -239,391, +566,811 and -869,328, against a constant
                ' of 51,717.18. The result is therefore a difference of partial sums near a
                ' million, and leading coefficients must keep every digit.
                Return (51717.18086828797 - _
                        (10.289943129251498 * System.Convert.ToDouble(P)) + _
                        (0.04032389922750286 * System.Math.Pow(System.Convert.ToDouble(P), 2)) - _
                        (7.642191877008173E-07 * System.Math.Pow(System.Convert.ToDouble(P), 3)) - _
                        (6.544670503151612E-10 * System.Math.Pow(System.Convert.ToDouble(P), 4)) + _
                        (4.2807902682964917E-13 * System.Math.Pow(System.Convert.ToDouble(P), 5)) - _
                        (5.337268158425559E-17 * System.Math.Pow(System.Convert.ToDouble(P), 6)) + _
                        (9.851896548936693E-22 * System.Math.Pow(System.Convert.ToDouble(P), 7)) + _
                        (2.1718798915780714E-25 * System.Math.Pow(System.Convert.ToDouble(P), 8)) - _
                        (797.9698274834881 * System.Convert.ToDouble(T)) - _
                        (0.24634568928437756 * System.Convert.ToDouble(P) * System.Convert.ToDouble(T)) - _
                        (0.0004952446239507896 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Convert.ToDouble(T)) + _
                        (2.3958448740163322E-08 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Convert.ToDouble(T)) - _
                        (5.599141099300625E-12 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Convert.ToDouble(T)) - _
                        (1.1254173811974795E-15 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Convert.ToDouble(T)) + _
                        (2.1245101293348275E-19 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Convert.ToDouble(T)) - _
                        (1.3041578777171165E-23 * System.Math.Pow(System.Convert.ToDouble(P), 7) * System.Convert.ToDouble(T)) + _
                        (6.297897616036532 * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (0.004003180567964345 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (2.3672459487144797E-06 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (4.9567251964383354E-11 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (3.2884557425487806E-14 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (1.1200765101562614E-18 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (2.5194272993276678E-23 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (0.03219732775902714 * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (2.1581234448371072E-05 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (6.157818455311583E-09 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (1.1562478559573804E-13 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (3.5193796735806916E-17 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (5.121611248811644E-22 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (0.00010826709238388316 * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (5.9223805080522296E-08 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (9.72439618965254E-12 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (2.8973522553759423E-16 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (1.445564655884264E-20 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (2.3329179517351988E-07 * System.Math.Pow(System.Convert.ToDouble(T), 5)) - _
                        (9.094550983323664E-11 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 5)) - _
                        (8.628173755419889E-15 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 5)) - _
                        (1.722281374866305E-19 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 5)) + _
                        (3.0871328416973376E-10 * System.Math.Pow(System.Convert.ToDouble(T), 6)) + _
                        (7.483471241578088E-14 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 6)) + _
                        (3.2745784447164567E-18 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 6)) - _
                        (2.2831929556008643E-13 * System.Math.Pow(System.Convert.ToDouble(T), 7)) - _
                        (2.5812405974358354E-17 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 7)) + _
                        (7.228596460058089E-17 * System.Math.Pow(System.Convert.ToDouble(T), 8)))

            Else

                ' -1 for P outside the three gas bands, the same value returned for rejected
                ' input.
                Return -1

            End If

        End Function

        ''' <summary>
        ''' Three band fits again, of total degree 5, 9 and 12; the last is the largest expression
        ''' in the class, with 91 terms. Selection is by P alone, in band order, with inclusive
        ''' ends. T passes through without conversion or range check.
        ''' </summary>
        Public Overrides Function EnthalpyGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal

            ' A rejected P or T returns -1 before any band is read.
            If (Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T)) Then
                Return -1
            End If

            ' Band 1 test. Because it comes first, a P exactly at the endpoint built from 60 is
            ' handled here rather than in band 2.
            If (P >= Me.GasValidityRange1.LowerBounds And P <= Me.GasValidityRange1.UpperBounds) Then

                ' Total degree 5, 21 terms, the same shape as DensityGas's band-1 fit but with
                ' different coefficients. At T of 300 the T term contributes about +749.64 and the
                ' T squared term about -1,291.69.
                Return (148.139208254 - _
                        (1.32149110145 * System.Convert.ToDouble(P)) - _
                        (0.000577015805149 * System.Math.Pow(System.Convert.ToDouble(P), 2)) - _
                        (1.41618014328E-07 * System.Math.Pow(System.Convert.ToDouble(P), 3)) + _
                        (3.00671931115E-11 * System.Math.Pow(System.Convert.ToDouble(P), 4)) - _
                        (1.4608732662699998E-14 * System.Math.Pow(System.Convert.ToDouble(P), 5)) + _
                        (2.49881320358 * System.Convert.ToDouble(T)) + _
                        (0.0150209425142 * System.Convert.ToDouble(P) * System.Convert.ToDouble(T)) + _
                        (5.3022886428599995E-06 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Convert.ToDouble(T)) + _
                        (7.92645232166E-10 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Convert.ToDouble(T)) - _
                        (4.19395040997E-14 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Convert.ToDouble(T)) - _
                        (0.0143520765034 * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (6.60988074264E-05 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (1.6312298640200002E-08 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (1.16060768552E-12 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (5.24324698469E-05 * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (1.3155357379599998E-07 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (1.6793302923999997E-11 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (8.963156043870001E-08 * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (9.92893498742E-11 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (6.0720901832E-11 * System.Math.Pow(System.Convert.ToDouble(T), 5)))

            ElseIf _
            (P >= Me.GasValidityRange2.LowerBounds And P <= Me.GasValidityRange2.UpperBounds) Then

                ' Band 2, complete to total degree 9 with 55 terms, starting from a constant of
                ' -17,037.57. The pure-P part runs to P to the ninth, and each higher T group
                ' drops one P power, down to T to the ninth alone. At T of 300 the T term is about
                ' +126,287 and the T squared term about -404,630.
                Return (-17037.5702659 - _
                        (27.2858225262 * System.Convert.ToDouble(P)) - _
                        (0.0136976040109 * System.Math.Pow(System.Convert.ToDouble(P), 2)) - _
                        (3.44893657262E-06 * System.Math.Pow(System.Convert.ToDouble(P), 3)) - _
                        (3.52472166844E-10 * System.Math.Pow(System.Convert.ToDouble(P), 4)) - _
                        (4.76682193437E-14 * System.Math.Pow(System.Convert.ToDouble(P), 5)) - _
                        (3.2311429733299997E-19 * System.Math.Pow(System.Convert.ToDouble(P), 6)) - _
                        (6.082024041090001E-22 * System.Math.Pow(System.Convert.ToDouble(P), 7)) + _
                        (2.90686232791E-25 * System.Math.Pow(System.Convert.ToDouble(P), 8)) - _
                        (1.34103403772E-29 * System.Math.Pow(System.Convert.ToDouble(P), 9)) + _
                        (420.957564965 * System.Convert.ToDouble(T)) + _
                        (0.557886504265 * System.Convert.ToDouble(P) * System.Convert.ToDouble(T)) + _
                        (0.000242329746973 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Convert.ToDouble(T)) + _
                        (5.0673172062100004E-08 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Convert.ToDouble(T)) + _
                        (4.60821772337E-12 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Convert.ToDouble(T)) + _
                        (4.58485512055E-16 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Convert.ToDouble(T)) + _
                        (1.38718860649E-20 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Convert.ToDouble(T)) - _
                        (4.3426171205899995E-24 * System.Math.Pow(System.Convert.ToDouble(P), 7) * System.Convert.ToDouble(T)) - _
                        (4.213735256359999E-28 * System.Math.Pow(System.Convert.ToDouble(P), 8) * System.Convert.ToDouble(T)) - _
                        (4.49588521859 * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (0.00498545501704 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (1.82764609205E-06 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (3.10225515548E-10 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (2.39211862131E-14 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (1.7293330726900002E-18 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (1.63427162451E-23 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (1.1912560511400002E-26 * System.Math.Pow(System.Convert.ToDouble(P), 7) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (0.0277706387256 * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (2.53667354114E-05 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (7.61523075239E-09 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (1.0132732154199999E-12 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (6.18987691141E-17 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (2.5556071564099994E-21 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (1.1092548282500002E-25 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (0.000109238085881 * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (8.028028275549999E-08 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (1.89344685041E-11 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (1.86305817567E-15 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (7.84437985093E-20 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (8.98322731293E-25 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (2.83937939209E-07 * System.Math.Pow(System.Convert.ToDouble(T), 5)) + _
                        (1.61719982545E-10 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 5)) + _
                        (2.81032313612E-14 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 5)) + _
                        (1.8254099169400003E-18 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 5)) + _
                        (3.73699388471E-23 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 5)) - _
                        (4.87843808065E-10 * System.Math.Pow(System.Convert.ToDouble(T), 6)) - _
                        (2.02443769887E-13 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 6)) - _
                        (2.3061405697000002E-17 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 6)) - _
                        (7.398943981490001E-22 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 6)) + _
                        (5.344257466500001E-13 * System.Math.Pow(System.Convert.ToDouble(T), 7)) + _
                        (1.43970912299E-16 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 7)) + _
                        (8.067742182839999E-21 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 7)) - _
                        (3.38826518577E-16 * System.Math.Pow(System.Convert.ToDouble(T), 8)) - _
                        (4.4531495491299997E-20 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 8)) + _
                        (9.47492891847E-20 * System.Math.Pow(System.Convert.ToDouble(T), 9)))

            ElseIf _
            (P >= Me.GasValidityRange3.LowerBounds And P <= Me.GasValidityRange3.UpperBounds) Then

                ' Band 3, complete to total degree 12: 13 pure-P terms up to P to the twelfth,
                ' then groups of 12, 11 and so on, ending with T to the twelfth alone, 91 in all.
                ' The constant is about -2,879,718 and the T term about +22,362,880 at T of 300.
                ' Even a change of 0.001 in that T coefficient shifts the result by 0.3 at that T.
                Return (-2879718.4330499996 - _
                        (602.402047606 * System.Convert.ToDouble(P)) - _
                        (0.771742248654 * System.Math.Pow(System.Convert.ToDouble(P), 2)) - _
                        (0.000227357911377 * System.Math.Pow(System.Convert.ToDouble(P), 3)) - _
                        (8.230708558030001E-08 * System.Math.Pow(System.Convert.ToDouble(P), 4)) - _
                        (1.61118347078E-11 * System.Math.Pow(System.Convert.ToDouble(P), 5)) - _
                        (3.5260536598600004E-15 * System.Math.Pow(System.Convert.ToDouble(P), 6)) - _
                        (5.295008469709999E-19 * System.Math.Pow(System.Convert.ToDouble(P), 7)) + _
                        (5.22380199938E-22 * System.Math.Pow(System.Convert.ToDouble(P), 8)) + _
                        (5.4790790288000005E-25 * System.Math.Pow(System.Convert.ToDouble(P), 9)) - _
                        (5.4567007126E-29 * System.Math.Pow(System.Convert.ToDouble(P), 10)) - _
                        (6.740260269610001E-32 * System.Math.Pow(System.Convert.ToDouble(P), 11)) + _
                        (1.18838240479E-35 * System.Math.Pow(System.Convert.ToDouble(P), 12)) + _
                        (74542.933426 * System.Convert.ToDouble(T)) + _
                        (21.908228308 * System.Convert.ToDouble(P) * System.Convert.ToDouble(T)) + _
                        (0.0196143808574 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Convert.ToDouble(T)) + _
                        (5.96100317663E-06 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Convert.ToDouble(T)) + _
                        (1.5870600186E-09 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Convert.ToDouble(T)) + _
                        (5.09401951925E-13 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Convert.ToDouble(T)) + _
                        (6.40826071895E-17 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Convert.ToDouble(T)) - _
                        (4.3438433693E-20 * System.Math.Pow(System.Convert.ToDouble(P), 7) * System.Convert.ToDouble(T)) - _
                        (2.4339915582099998E-23 * System.Math.Pow(System.Convert.ToDouble(P), 8) * System.Convert.ToDouble(T)) - _
                        (5.24637688724E-28 * System.Math.Pow(System.Convert.ToDouble(P), 9) * System.Convert.ToDouble(T)) + _
                        (4.132043382060001E-30 * System.Math.Pow(System.Convert.ToDouble(P), 10) * System.Convert.ToDouble(T)) - _
                        (6.289110962109999E-34 * System.Math.Pow(System.Convert.ToDouble(P), 11) * System.Convert.ToDouble(T)) - _
                        (892.4327661 * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (0.348428910318 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (0.000213191038337 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (6.921600770010001E-08 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (1.9616849093899998E-11 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (3.930464834280001E-15 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (6.00370773531E-19 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (6.93753703663E-22 * System.Math.Pow(System.Convert.ToDouble(P), 7) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (7.735438135490001E-26 * System.Math.Pow(System.Convert.ToDouble(P), 8) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (1.0857483277399998E-28 * System.Math.Pow(System.Convert.ToDouble(P), 9) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (1.44165238718E-32 * System.Math.Pow(System.Convert.ToDouble(P), 10) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (6.67154259292 * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (0.00296361322346 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (1.4603903824999998E-06 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (4.93090526412E-10 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (1.20524244874E-13 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (4.4917569601800006E-18 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (1.06526941347E-20 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (2.23310826924E-24 * System.Math.Pow(System.Convert.ToDouble(P), 7) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (1.59757553611E-27 * System.Math.Pow(System.Convert.ToDouble(P), 8) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (1.8244063285800002E-31 * System.Math.Pow(System.Convert.ToDouble(P), 9) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (0.0344250202185 * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (1.60800248466E-05 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (6.98665880461E-09 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (2.25578514417E-12 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (3.3116747941E-16 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (8.45181004964E-20 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (3.42993506087E-23 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (1.44453905892E-26 * System.Math.Pow(System.Convert.ToDouble(P), 7) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (1.36893187881E-30 * System.Math.Pow(System.Convert.ToDouble(P), 8) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (0.000128549053543 * System.Math.Pow(System.Convert.ToDouble(T), 5)) + _
                        (6.04932094898E-08 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 5)) + _
                        (2.4052218204199998E-11 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 5)) + _
                        (6.180721759380001E-15 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 5)) + _
                        (2.87766761213E-20 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 5)) - _
                        (3.10971413016E-22 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 5)) + _
                        (7.87466703143E-26 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Math.Pow(System.Convert.ToDouble(T), 5)) - _
                        (5.7723590966300004E-30 * System.Math.Pow(System.Convert.ToDouble(P), 7) * System.Math.Pow(System.Convert.ToDouble(T), 5)) - _
                        (3.55602166338E-07 * System.Math.Pow(System.Convert.ToDouble(T), 6)) - _
                        (1.64432842565E-10 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 6)) - _
                        (5.71082914284E-14 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 6)) - _
                        (8.46983725875E-18 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 6)) + _
                        (1.3496643213299998E-21 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 6)) - _
                        (2.07903805368E-25 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 6)) + _
                        (9.187663598320001E-30 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Math.Pow(System.Convert.ToDouble(T), 6)) + _
                        (7.355711277170001E-10 * System.Math.Pow(System.Convert.ToDouble(T), 7)) + _
                        (3.22522534828E-13 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 7)) + _
                        (8.5156023043E-17 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 7)) + _
                        (3.2612490978699996E-21 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 7)) + _
                        (1.4201077837500001E-27 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 7)) + _
                        (1.8494578728999999E-29 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 7)) - _
                        (1.13107888586E-12 * System.Math.Pow(System.Convert.ToDouble(T), 8)) - _
                        (4.3565326198000004E-16 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 8)) - _
                        (7.07184589959E-20 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 8)) - _
                        (1.62909778692E-24 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 8)) - _
                        (6.08283214194E-29 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 8)) + _
                        (1.2552077088400001E-15 * System.Math.Pow(System.Convert.ToDouble(T), 9)) + _
                        (3.72880746574E-19 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 9)) + _
                        (3.43117484852E-23 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 9)) + _
                        (4.99847343397E-28 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 9)) - _
                        (9.42492134634E-19 * System.Math.Pow(System.Convert.ToDouble(T), 10)) - _
                        (1.8444659292300002E-22 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 10)) - _
                        (7.61539590715E-27 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 10)) + _
                        (4.264040168710001E-22 * System.Math.Pow(System.Convert.ToDouble(T), 11)) + _
                        (4.047589762320001E-26 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 11)) - _
                        (8.75695934148E-26 * System.Math.Pow(System.Convert.ToDouble(T), 12)))

            Else

                ' -1 when no gas band holds P.
                Return -1

            End If

        End Function

        ''' <summary>
        ''' Three band fits of total degree 10, 8 and 12. Unlike the other gas properties, band 1
        ''' here is not the smallest fit: its 66 terms outnumber band 2's 45. Band order, inclusive
        ''' ends and the -1 fallback follow the same rules as the other gas fits.
        ''' </summary>
        Public Overrides Function EntropyGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal

            ' Either input failing Util.IsValidNumber gives -1 before any band test.
            If (Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T)) Then
                ' Same -1 as the out-of-band result at the end of this method.
                Return -1
            End If

            ' First band test. It builds two ZBrentBounds values from the property, one per bound.
            If (P >= Me.GasValidityRange1.LowerBounds And P <= Me.GasValidityRange1.UpperBounds) Then

                ' Band 1, complete to total degree 10 with 66 terms: 11 pure-P terms up to P to
                ' the tenth, then groups shrinking by one per T power, down to T to the tenth
                ' alone. With a constant of 1177.85 and a T coefficient of 43.247, at T of 300 the
                ' T term is about -12,974.2 and the T squared term about +64,178.8.
                Return (1177.85143316 + _
                        (4.92524294975 * System.Convert.ToDouble(P)) + _
                        (0.0126620664213 * System.Math.Pow(System.Convert.ToDouble(P), 2)) + _
                        (1.22795357725E-05 * System.Math.Pow(System.Convert.ToDouble(P), 3)) + _
                        (6.1642846673E-08 * System.Math.Pow(System.Convert.ToDouble(P), 4)) - _
                        (2.6804320716999997E-10 * System.Math.Pow(System.Convert.ToDouble(P), 5)) + _
                        (1.24571520338E-12 * System.Math.Pow(System.Convert.ToDouble(P), 6)) - _
                        (3.60790382029E-15 * System.Math.Pow(System.Convert.ToDouble(P), 7)) + _
                        (6.58054859239E-18 * System.Math.Pow(System.Convert.ToDouble(P), 8)) - _
                        (6.78241794688E-21 * System.Math.Pow(System.Convert.ToDouble(P), 9)) + _
                        (3.0192166121699998E-24 * System.Math.Pow(System.Convert.ToDouble(P), 10)) - _
                        (43.2474284625 * System.Convert.ToDouble(T)) - _
                        (0.168450931654 * System.Convert.ToDouble(P) * System.Convert.ToDouble(T)) - _
                        (0.000369288504995 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Convert.ToDouble(T)) - _
                        (4.3211936316299995E-07 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Convert.ToDouble(T)) - _
                        (4.39115165304E-10 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Convert.ToDouble(T)) - _
                        (1.5892309343E-13 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Convert.ToDouble(T)) - _
                        (2.1150756848299997E-16 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Convert.ToDouble(T)) + _
                        (3.04920840346E-19 * System.Math.Pow(System.Convert.ToDouble(P), 7) * System.Convert.ToDouble(T)) - _
                        (6.305600604050001E-22 * System.Math.Pow(System.Convert.ToDouble(P), 8) * System.Convert.ToDouble(T)) + _
                        (4.08536809471E-25 * System.Math.Pow(System.Convert.ToDouble(P), 9) * System.Convert.ToDouble(T)) + _
                        (0.7130979275 * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (0.00252967756515 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (4.7774066232599995E-06 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (4.8556343617800005E-09 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (3.8637212125E-12 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (1.4392033892800001E-15 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (4.2921391505599997E-19 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (6.328837616230001E-22 * System.Math.Pow(System.Convert.ToDouble(P), 7) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (2.49860541946E-25 * System.Math.Pow(System.Convert.ToDouble(P), 8) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (0.00694282635616 * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (2.19723200006E-05 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (3.51057572591E-08 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (2.99813978398E-11 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (1.8390061605700002E-14 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (5.37461241486E-18 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (1.9028826102899997E-21 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (2.09161139217E-25 * System.Math.Pow(System.Convert.ToDouble(P), 7) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (4.42028361853E-05 * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (1.217649243E-07 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (1.60336785014E-10 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (1.10194571356E-13 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (4.9364918626E-17 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (1.0740796087399998E-20 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (1.7665632478699997E-24 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (1.9228678454699997E-07 * System.Math.Pow(System.Convert.ToDouble(T), 5)) - _
                        (4.46806766839E-10 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 5)) - _
                        (4.66286807601E-13 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 5)) - _
                        (2.4146151063899997E-16 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 5)) - _
                        (7.121953093809999E-20 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 5)) - _
                        (8.410451772689999E-24 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 5)) + _
                        (5.787865895710001E-10 * System.Math.Pow(System.Convert.ToDouble(T), 6)) + _
                        (1.08624642119E-12 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 6)) + _
                        (8.435673721400001E-16 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 6)) + _
                        (2.92546923104E-19 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 6)) + _
                        (4.303947542959999E-23 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 6)) - _
                        (1.19030935551E-12 * System.Math.Pow(System.Convert.ToDouble(T), 7)) - _
                        (1.6879966016400002E-15 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 7)) - _
                        (8.68347682637E-19 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 7)) - _
                        (1.5134737242600002E-22 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 7)) + _
                        (1.60067655617E-15 * System.Math.Pow(System.Convert.ToDouble(T), 8)) + _
                        (1.5220881730600002E-18 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 8)) + _
                        (3.89545176211E-22 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 8)) - _
                        (1.2710037695700002E-18 * System.Math.Pow(System.Convert.ToDouble(T), 9)) - _
                        (6.070153499630001E-22 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 9)) + _
                        (4.52545147571E-22 * System.Math.Pow(System.Convert.ToDouble(T), 10)))

            ElseIf _
            (P >= Me.GasValidityRange2.LowerBounds And P <= Me.GasValidityRange2.UpperBounds) Then

                ' Band 2, complete to total degree 8 with 45 terms and a small constant, -23.45.
                ' At T of 300 the T term is about +158.05 and the T squared term about -433.23,
                ' the smallest such magnitudes among the three entropy fits.
                Return (-23.4455714541 - _
                        (0.0355142565173 * System.Convert.ToDouble(P)) - _
                        (1.22438550588E-05 * System.Math.Pow(System.Convert.ToDouble(P), 2)) - _
                        (4.43393497747E-09 * System.Math.Pow(System.Convert.ToDouble(P), 3)) + _
                        (1.41209648875E-12 * System.Math.Pow(System.Convert.ToDouble(P), 4)) - _
                        (9.17387422098E-16 * System.Math.Pow(System.Convert.ToDouble(P), 5)) + _
                        (3.1230453322899997E-19 * System.Math.Pow(System.Convert.ToDouble(P), 6)) - _
                        (6.15580520279E-23 * System.Math.Pow(System.Convert.ToDouble(P), 7)) + _
                        (5.37250824756E-27 * System.Math.Pow(System.Convert.ToDouble(P), 8)) + _
                        (0.526817959737 * System.Convert.ToDouble(T)) + _
                        (0.00060320198048 * System.Convert.ToDouble(P) * System.Convert.ToDouble(T)) + _
                        (2.0330083246899997E-07 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Convert.ToDouble(T)) + _
                        (3.1296776049699995E-11 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Convert.ToDouble(T)) + _
                        (1.7178143211500003E-15 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Convert.ToDouble(T)) + _
                        (3.054736021E-19 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Convert.ToDouble(T)) - _
                        (4.1435500988499996E-23 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Convert.ToDouble(T)) + _
                        (6.0207917603899995E-28 * System.Math.Pow(System.Convert.ToDouble(P), 7) * System.Convert.ToDouble(T)) - _
                        (0.00481367166089 * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (4.50527566585E-06 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (1.2538009311E-09 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (1.49702977453E-13 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (7.90564100764E-18 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (3.45347325372E-22 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (4.72419332137E-26 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (2.50710800051E-05 * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (1.8671857056100002E-08 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (4.09971012864E-12 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (3.6251260441199996E-16 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (1.3439696391999999E-20 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (4.92659889709E-26 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (8.092218797919999E-08 * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (4.62768410273E-11 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (7.504696032140001E-15 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (4.38746338131E-19 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (7.17527885237E-24 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (1.65708365129E-10 * System.Math.Pow(System.Convert.ToDouble(T), 5)) + _
                        (6.851258579749999E-14 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 5)) + _
                        (7.292214981050001E-18 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 5)) + _
                        (2.08934560911E-22 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 5)) - _
                        (2.1026293677200001E-13 * System.Math.Pow(System.Convert.ToDouble(T), 6)) - _
                        (5.60677481088E-17 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 6)) - _
                        (2.9338499269199996E-21 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 6)) + _
                        (1.5118278008099998E-16 * System.Math.Pow(System.Convert.ToDouble(T), 7)) + _
                        (1.95547215798E-20 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 7)) - _
                        (4.7171336230999996E-20 * System.Math.Pow(System.Convert.ToDouble(T), 8)))

            ElseIf _
            (P >= Me.GasValidityRange3.LowerBounds And P <= Me.GasValidityRange3.UpperBounds) Then

                ' Band 3, complete to total degree 12 with 91 terms. Its constant is about
                ' -9,237.54 and the T term about +72,017.5 at T of 300. The shape matches
                ' EnthalpyGas's band-3 fit term for term, so the two can be checked against each
                ' other by position for a missing or misplaced term.
                Return (-9237.53662968 - _
                        (2.04946388045 * System.Convert.ToDouble(P)) - _
                        (0.00231878613597 * System.Math.Pow(System.Convert.ToDouble(P), 2)) - _
                        (6.784208680109999E-07 * System.Math.Pow(System.Convert.ToDouble(P), 3)) - _
                        (2.58402496632E-10 * System.Math.Pow(System.Convert.ToDouble(P), 4)) - _
                        (4.81881876116E-14 * System.Math.Pow(System.Convert.ToDouble(P), 5)) - _
                        (9.473935947470001E-18 * System.Math.Pow(System.Convert.ToDouble(P), 6)) - _
                        (1.6575871773599999E-21 * System.Math.Pow(System.Convert.ToDouble(P), 7)) + _
                        (1.6430462304599999E-24 * System.Math.Pow(System.Convert.ToDouble(P), 8)) + _
                        (1.67288149237E-27 * System.Math.Pow(System.Convert.ToDouble(P), 9)) - _
                        (1.78453268052E-31 * System.Math.Pow(System.Convert.ToDouble(P), 10)) - _
                        (2.0407400170299998E-34 * System.Math.Pow(System.Convert.ToDouble(P), 11)) + _
                        (3.63462878968E-38 * System.Math.Pow(System.Convert.ToDouble(P), 12)) + _
                        (240.058382787 * System.Convert.ToDouble(T)) + _
                        (0.070342689827 * System.Convert.ToDouble(P) * System.Convert.ToDouble(T)) + _
                        (5.92551754042E-05 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Convert.ToDouble(T)) + _
                        (1.80657880891E-08 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Convert.ToDouble(T)) + _
                        (4.84248740378E-12 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Convert.ToDouble(T)) + _
                        (1.53485504657E-15 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Convert.ToDouble(T)) + _
                        (1.78595914873E-19 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Convert.ToDouble(T)) - _
                        (1.3610637147000002E-22 * System.Math.Pow(System.Convert.ToDouble(P), 7) * System.Convert.ToDouble(T)) - _
                        (7.39528648685E-26 * System.Math.Pow(System.Convert.ToDouble(P), 8) * System.Convert.ToDouble(T)) - _
                        (1.1617234639600001E-30 * System.Math.Pow(System.Convert.ToDouble(P), 9) * System.Convert.ToDouble(T)) + _
                        (1.26003067577E-32 * System.Math.Pow(System.Convert.ToDouble(P), 10) * System.Convert.ToDouble(T)) - _
                        (1.93107194026E-36 * System.Math.Pow(System.Convert.ToDouble(P), 11) * System.Convert.ToDouble(T)) - _
                        (2.87528852858 * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (0.00109043533238 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (6.459315706229999E-07 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (2.10016432991E-10 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (5.94011717212E-14 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (1.1631073959900002E-17 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (1.97052950581E-21 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (2.1260849557299998E-24 * System.Math.Pow(System.Convert.ToDouble(P), 7) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (2.2691946695E-28 * System.Math.Pow(System.Convert.ToDouble(P), 8) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (3.3277645153900005E-31 * System.Math.Pow(System.Convert.ToDouble(P), 9) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (4.4428569913100005E-35 * System.Math.Pow(System.Convert.ToDouble(P), 10) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (0.021437016128 * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (9.168103052919999E-06 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (4.4340234234200005E-09 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (1.4936192889299998E-12 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (3.6210251167699995E-16 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (1.12684739361E-20 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (3.29769692144E-23 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (6.73812984953E-27 * System.Math.Pow(System.Convert.ToDouble(P), 7) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (4.9193612627600005E-30 * System.Math.Pow(System.Convert.ToDouble(P), 8) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (5.642139520739999E-34 * System.Math.Pow(System.Convert.ToDouble(P), 9) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (0.000110095892662 * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (4.9439225645000004E-08 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (2.12191803385E-11 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (6.811004650150001E-15 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (9.80082499438E-19 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (2.6588559958600005E-22 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (1.04947339358E-25 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (4.4677287385899997E-29 * System.Math.Pow(System.Convert.ToDouble(P), 7) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (4.24798145855E-33 * System.Math.Pow(System.Convert.ToDouble(P), 8) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (4.0876247462700004E-07 * System.Math.Pow(System.Convert.ToDouble(T), 5)) + _
                        (1.8527308385100003E-10 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 5)) + _
                        (7.29468583919E-14 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 5)) + _
                        (1.85686786014E-17 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 5)) - _
                        (1.0211981071000001E-25 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 5)) - _
                        (9.61099077307E-25 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 5)) + _
                        (2.44586093911E-28 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Math.Pow(System.Convert.ToDouble(T), 5)) - _
                        (1.79782038401E-32 * System.Math.Pow(System.Convert.ToDouble(P), 7) * System.Math.Pow(System.Convert.ToDouble(T), 5)) - _
                        (1.1237908372800001E-09 * System.Math.Pow(System.Convert.ToDouble(T), 6)) - _
                        (5.02080259285E-13 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 6)) - _
                        (1.7274438442E-16 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 6)) - _
                        (2.5136059983E-20 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 6)) + _
                        (4.259511236089999E-24 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 6)) - _
                        (6.48798925819E-28 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 6)) + _
                        (2.88323984686E-32 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Math.Pow(System.Convert.ToDouble(T), 6)) + _
                        (2.30994677467E-12 * System.Math.Pow(System.Convert.ToDouble(T), 7)) + _
                        (9.81981822448E-16 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 7)) + _
                        (2.5649185300299996E-19 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 7)) + _
                        (8.91505922444E-24 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 7)) - _
                        (2.24160778263E-29 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 7)) + _
                        (5.698306424880001E-32 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 7)) - _
                        (3.5297110899100006E-15 * System.Math.Pow(System.Convert.ToDouble(T), 8)) - _
                        (1.3224335285200001E-18 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 8)) - _
                        (2.1122484862700001E-22 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 8)) - _
                        (4.382211212E-27 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 8)) - _
                        (1.8082082654100002E-31 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 8)) + _
                        (3.89349718318E-18 * System.Math.Pow(System.Convert.ToDouble(T), 9)) + _
                        (1.1276744813799997E-21 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 9)) + _
                        (1.0164707959299999E-25 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 9)) + _
                        (1.3839931592400003E-30 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 9)) - _
                        (2.9070725204999994E-21 * System.Math.Pow(System.Convert.ToDouble(T), 10)) - _
                        (5.55528187704E-25 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 10)) - _
                        (2.24111617883E-29 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 10)) + _
                        (1.30838923107E-24 * System.Math.Pow(System.Convert.ToDouble(T), 11)) + _
                        (1.21403010068E-28 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 11)) - _
                        (2.6740857871100002E-28 * System.Math.Pow(System.Convert.ToDouble(T), 12)))

            Else

                ' -1 when P falls outside every gas band.
                Return -1

            End If

        End Function

        ''' <summary>
        ''' Three band fits of total degree 3, 8 and 12, chosen by P as in the other gas properties.
        ''' Band 1 is small enough to check by hand. Bands 2 and 3 are complete polynomials of their
        ''' degree, with 45 and 91 terms.
        ''' </summary>
        Public Overrides Function KFactorGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal

            ' Input check first; a failure here means no band is consulted.
            If (Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T)) Then
                Return -1
            End If

            ' Band 1 test, inclusive at both ends; it wins any P shared with band 2.
            If (P >= Me.GasValidityRange1.LowerBounds And P <= Me.GasValidityRange1.UpperBounds) Then

                ' Ten terms, complete to total degree 3. With P of 100 and T of 300, if that P
                ' lies in band 1: 1.8046 + 0.2468 + 0.0053 + 0.0001 - 1.8300 - 0.4206 - 0.0053 +
                ' 1.7206 + 0.1846 - 0.5628, which gives about 1.143.
                Return (1.8045991495064395 + _
                        (0.002467958497800593 * System.Convert.ToDouble(P)) + _
                        (5.30801565202799E-07 * System.Math.Pow(System.Convert.ToDouble(P), 2)) + _
                        (1.0246086335662304E-10 * System.Math.Pow(System.Convert.ToDouble(P), 3)) - _
                        (0.006099941593672828 * System.Convert.ToDouble(T)) - _
                        (1.4020320996001055E-05 * System.Convert.ToDouble(P) * System.Convert.ToDouble(T)) - _
                        (1.7805030339979234E-09 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Convert.ToDouble(T)) + _
                        (1.9118272557932955E-05 * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (2.0509504011028624E-08 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (2.0845014962493855E-08 * System.Math.Pow(System.Convert.ToDouble(T), 3)))

            ElseIf _
            (P >= Me.GasValidityRange2.LowerBounds And P <= Me.GasValidityRange2.UpperBounds) Then

                ' Band 2, complete to total degree 8 with 45 terms and a constant of 294.34. At T
                ' of 300 the T term is about -1,957.1 and the T squared term about +5,655.5.
                Return (294.3389839673287 + _
                        (0.4509596368319464 * System.Convert.ToDouble(P)) + _
                        (0.00024556189598420576 * System.Math.Pow(System.Convert.ToDouble(P), 2)) + _
                        (6.41331792303554E-08 * System.Math.Pow(System.Convert.ToDouble(P), 3)) + _
                        (7.646854725782681E-12 * System.Math.Pow(System.Convert.ToDouble(P), 4)) + _
                        (1.0247195142923023E-15 * System.Math.Pow(System.Convert.ToDouble(P), 5)) - _
                        (9.079931467336406E-20 * System.Math.Pow(System.Convert.ToDouble(P), 6)) + _
                        (6.979924430200483E-24 * System.Math.Pow(System.Convert.ToDouble(P), 7)) + _
                        (1.1798917916890275E-28 * System.Math.Pow(System.Convert.ToDouble(P), 8)) - _
                        (6.523673958473213 * System.Convert.ToDouble(T)) - _
                        (0.008431825883077598 * System.Convert.ToDouble(P) * System.Convert.ToDouble(T)) - _
                        (3.853464377029533E-06 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Convert.ToDouble(T)) - _
                        (8.161647410409837E-10 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Convert.ToDouble(T)) - _
                        (8.401415473376126E-14 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Convert.ToDouble(T)) - _
                        (5.651547468903741E-18 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Convert.ToDouble(T)) + _
                        (3.089158804373799E-22 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Convert.ToDouble(T)) - _
                        (1.817632596039612E-26 * System.Math.Pow(System.Convert.ToDouble(P), 7) * System.Convert.ToDouble(T)) + _
                        (0.06283915804322035 * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (6.718399644056424E-05 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (2.5024356700478325E-08 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (4.1642356210131404E-12 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (3.2628636336211343E-16 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (1.0235725865346687E-20 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (2.206877606859394E-25 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (0.0003423323526973872 * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (2.953867563126987E-07 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (8.612223120060779E-11 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (1.058370800482717E-14 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (5.394925881151541E-19 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (6.05709982415646E-24 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (1.1539284359229269E-06 * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (7.735892371769477E-10 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (1.6564810421003278E-13 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (1.333878331197324E-17 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (3.222639706917627E-22 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (2.4652238219400913E-09 * System.Math.Pow(System.Convert.ToDouble(T), 5)) - _
                        (1.2064983446516077E-12 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 5)) - _
                        (1.6873952574180384E-16 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 5)) - _
                        (6.6427900024898224E-21 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 5)) + _
                        (3.260699564557218E-12 * System.Math.Pow(System.Convert.ToDouble(T), 6)) + _
                        (1.0374121113680884E-15 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 6)) + _
                        (7.105134450917481E-20 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 6)) - _
                        (2.441989928522707E-15 * System.Math.Pow(System.Convert.ToDouble(T), 7)) - _
                        (3.793073904584221E-19 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 7)) + _
                        (7.929962630992981E-19 * System.Math.Pow(System.Convert.ToDouble(T), 8)))

            ElseIf _
            (P >= Me.GasValidityRange3.LowerBounds And P <= Me.GasValidityRange3.UpperBounds) Then

                ' Band 3, complete to total degree 12 with 91 terms and a constant of about
                ' 324,826.44. At T of 300 the T term is about -2,525,048 and the T squared term
                ' about +9,144,720. The result is a difference of partial sums in the millions, so
                ' the leading coefficients must be kept to every digit.
                Return (324826.44266850624 + _
                        (68.01041254703271 * System.Convert.ToDouble(P)) + _
                        (0.10324013529460964 * System.Math.Pow(System.Convert.ToDouble(P), 2)) + _
                        (3.263331931668322E-05 * System.Math.Pow(System.Convert.ToDouble(P), 3)) + _
                        (1.1244997702549093E-08 * System.Math.Pow(System.Convert.ToDouble(P), 4)) + _
                        (2.6596252845067724E-12 * System.Math.Pow(System.Convert.ToDouble(P), 5)) + _
                        (6.689516540132314E-16 * System.Math.Pow(System.Convert.ToDouble(P), 6)) + _
                        (4.663158706490951E-20 * System.Math.Pow(System.Convert.ToDouble(P), 7)) - _
                        (6.438564676568001E-23 * System.Math.Pow(System.Convert.ToDouble(P), 8)) - _
                        (7.338248217826618E-26 * System.Math.Pow(System.Convert.ToDouble(P), 9)) + _
                        (6.382141417347117E-30 * System.Math.Pow(System.Convert.ToDouble(P), 10)) + _
                        (9.157949770952E-33 * System.Math.Pow(System.Convert.ToDouble(P), 11)) - _
                        (1.584271743778933E-36 * System.Math.Pow(System.Convert.ToDouble(P), 12)) - _
                        (8416.827862759568 * System.Convert.ToDouble(T)) - _
                        (2.7245942411033734 * System.Convert.ToDouble(P) * System.Convert.ToDouble(T)) - _
                        (0.0026596374568669118 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Convert.ToDouble(T)) - _
                        (8.456635578651102E-07 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Convert.ToDouble(T)) - _
                        (2.3832838086349996E-10 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Convert.ToDouble(T)) - _
                        (7.745999757845031E-14 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Convert.ToDouble(T)) - _
                        (1.0965552747098162E-17 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Convert.ToDouble(T)) + _
                        (5.668452861353825E-21 * System.Math.Pow(System.Convert.ToDouble(P), 7) * System.Convert.ToDouble(T)) + _
                        (3.319773002502844E-24 * System.Math.Pow(System.Convert.ToDouble(P), 8) * System.Convert.ToDouble(T)) + _
                        (1.0224078932606208E-28 * System.Math.Pow(System.Convert.ToDouble(P), 9) * System.Convert.ToDouble(T)) - _
                        (5.562146811163738E-31 * System.Math.Pow(System.Convert.ToDouble(P), 10) * System.Convert.ToDouble(T)) + _
                        (8.345858377399834E-35 * System.Math.Pow(System.Convert.ToDouble(P), 11) * System.Convert.ToDouble(T)) + _
                        (101.60799639296279 * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (0.045301781545251885 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (2.9402295467734373E-05 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (9.966136428202485E-09 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (2.9438814038242807E-12 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (6.214106552795667E-16 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (6.439913574093021E-20 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (9.383490311850547E-23 * System.Math.Pow(System.Convert.ToDouble(P), 7) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (1.1328952901707574E-26 * System.Math.Pow(System.Convert.ToDouble(P), 8) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (1.4557578041299235E-29 * System.Math.Pow(System.Convert.ToDouble(P), 9) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (1.9050763752291997E-33 * System.Math.Pow(System.Convert.ToDouble(P), 10) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (0.7722263266397794 * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (0.00039566077460837185 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (2.0498279164500163E-07 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (7.17871632031739E-11 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (1.8322568644757992E-14 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (1.1015563590637955E-18 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (1.3945890455936202E-21 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (3.155130615031715E-25 * System.Math.Pow(System.Convert.ToDouble(P), 7) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (2.1302697044517418E-28 * System.Math.Pow(System.Convert.ToDouble(P), 8) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (2.3965331867313113E-32 * System.Math.Pow(System.Convert.ToDouble(P), 9) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (0.004072626150170674 * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (2.1918138089913848E-06 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (9.962606273752148E-10 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (3.320146584237805E-13 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (5.3352176336578745E-17 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (1.0037456490985032E-20 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (4.705125022918639E-24 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (1.9089338939419886E-27 * System.Math.Pow(System.Convert.ToDouble(P), 7) * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (1.7819801377093752E-31 * System.Math.Pow(System.Convert.ToDouble(P), 8) * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (1.5591359460481482E-05 * System.Math.Pow(System.Convert.ToDouble(T), 5)) - _
                        (8.39627250247441E-09 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 5)) - _
                        (3.4754792578899746E-12 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 5)) - _
                        (9.285352415091672E-16 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 5)) - _
                        (2.5446112443002965E-20 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 5)) + _
                        (4.083946706596631E-23 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 5)) - _
                        (1.0268513976913658E-26 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Math.Pow(System.Convert.ToDouble(T), 5)) + _
                        (7.397960549743672E-31 * System.Math.Pow(System.Convert.ToDouble(P), 7) * System.Math.Pow(System.Convert.ToDouble(T), 5)) + _
                        (4.428534003693593E-08 * System.Math.Pow(System.Convert.ToDouble(T), 6)) + _
                        (2.3194224689439985E-11 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 6)) + _
                        (8.366111540890423E-15 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 6)) + _
                        (1.3491398724248235E-18 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 6)) - _
                        (1.5543978840635591E-22 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 6)) + _
                        (2.691896451912938E-26 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 6)) - _
                        (1.1183149511002769E-30 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Math.Pow(System.Convert.ToDouble(T), 6)) - _
                        (9.411235907295335E-11 * System.Math.Pow(System.Convert.ToDouble(T), 7)) - _
                        (4.6168251332114316E-14 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 7)) - _
                        (1.2746571659133031E-17 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 7)) - _
                        (7.0024309005386155E-22 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 7)) - _
                        (1.1232875971176519E-26 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 7)) - _
                        (2.7163776235009062E-30 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 7)) + _
                        (1.4862729816511373E-13 * System.Math.Pow(System.Convert.ToDouble(T), 8)) + _
                        (6.3323276660385E-17 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 8)) + _
                        (1.1023883151958924E-20 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 8)) + _
                        (3.7993150068048293E-25 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 8)) + _
                        (1.1677958991380261E-29 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 8)) - _
                        (1.6919932090964248E-16 * System.Math.Pow(System.Convert.ToDouble(T), 9)) - _
                        (5.523175876771832E-20 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 9)) - _
                        (5.5776018912734744E-24 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 9)) - _
                        (1.1109282752583664E-28 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 9)) + _
                        (1.3014191305054416E-19 * System.Math.Pow(System.Convert.ToDouble(T), 10)) + _
                        (2.7907762912978205E-23 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 10)) + _
                        (1.2863414112479687E-27 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 10)) - _
                        (6.023894028587535E-23 * System.Math.Pow(System.Convert.ToDouble(T), 11)) - _
                        (6.2640852807474074E-27 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 11)) + _
                        (1.2644913048414768E-26 * System.Math.Pow(System.Convert.ToDouble(T), 12)))

            Else

                ' -1 for P outside every gas band.
                Return -1

            End If

        End Function

        ''' <summary>
        ''' Three band fits of total degree 2, 3 and 5, with 6, 10 and 21 terms, the lightest of the
        ''' gas properties. Most coefficients carry about seven significant digits rather than the
        ''' fifteen or so of most other fits. Selection, inclusive ends and the -1 fallback follow
        ''' the same order as the other gas fits.
        ''' </summary>
        Public Overrides Function ViscosityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal

            ' Either input rejected gives -1 at once.
            If (Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T)) Then
                Return -1
            End If

            ' Band 1 test, read fresh from GasValidityRange1 for each bound.
            If (P >= Me.GasValidityRange1.LowerBounds And P <= Me.GasValidityRange1.UpperBounds) Then

                ' Six terms, total degree 2. For P of 100 and T of 300, if that P lies in band 1:
                ' -0.18581 - 0.03357 + 0.00031 + 12.95513 + 0.03417 - 0.41919, about 12.351. The T
                ' term is by far the largest.
                Return (-0.1858124 - _
                        (0.0003357083 * System.Convert.ToDouble(P)) + _
                        (3.111798E-08 * System.Math.Pow(System.Convert.ToDouble(P), 2)) + _
                        (0.04318378 * System.Convert.ToDouble(T)) + _
                        (1.139035E-06 * System.Convert.ToDouble(P) * System.Convert.ToDouble(T)) - _
                        (4.657659E-06 * System.Math.Pow(System.Convert.ToDouble(T), 2)))

            ElseIf _
            (P >= Me.GasValidityRange2.LowerBounds And P <= Me.GasValidityRange2.UpperBounds) Then

                ' Band 2, ten terms, complete to total degree 3: four pure-P terms, three with T,
                ' two with T squared, and T cubed alone.
                Return (-1.552797 - _
                        (0.0007412005 * System.Convert.ToDouble(P)) + _
                        (4.82187E-07 * System.Math.Pow(System.Convert.ToDouble(P), 2)) + _
                        (3.864555E-11 * System.Math.Pow(System.Convert.ToDouble(P), 3)) + _
                        (0.05174281 * System.Convert.ToDouble(T)) + _
                        (1.4679729999999999E-06 * System.Convert.ToDouble(P) * System.Convert.ToDouble(T)) - _
                        (1.254336E-09 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Convert.ToDouble(T)) - _
                        (1.8633E-05 * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (2.078254E-09 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (2.6918510000000003E-09 * System.Math.Pow(System.Convert.ToDouble(T), 3)))

            ElseIf _
            (P >= Me.GasValidityRange3.LowerBounds And P <= Me.GasValidityRange3.UpperBounds) Then

                ' Band 3, 21 terms, complete to total degree 5, with a constant of 18.50 and a T
                ' coefficient of 0.1564. At T of 300 the T term is about -46.92 and the T squared
                ' term about +132.22.
                Return (18.50231 - _
                        (0.0007045763 * System.Convert.ToDouble(P)) + _
                        (2.492544E-05 * System.Math.Pow(System.Convert.ToDouble(P), 2)) - _
                        (4.610118E-09 * System.Math.Pow(System.Convert.ToDouble(P), 3)) + _
                        (9.231167E-13 * System.Math.Pow(System.Convert.ToDouble(P), 4)) - _
                        (5.771834000000001E-17 * System.Math.Pow(System.Convert.ToDouble(P), 5)) - _
                        (0.1564165 * System.Convert.ToDouble(T)) - _
                        (0.0002471681 * System.Convert.ToDouble(P) * System.Convert.ToDouble(T)) - _
                        (7.720542E-08 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Convert.ToDouble(T)) - _
                        (3.101573E-13 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Convert.ToDouble(T)) - _
                        (3.653108E-16 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Convert.ToDouble(T)) + _
                        (0.001469086 * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (1.126646E-06 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (1.512381E-10 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (3.8964500000000004E-15 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (4.877638E-06 * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (1.9737620000000002E-09 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (1.154439E-13 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (7.279355E-09 * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (1.237829E-12 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (4.0512249999999994E-12 * System.Math.Pow(System.Convert.ToDouble(T), 5)))

            Else

                ' -1 when P lies outside every gas band.
                Return -1

            End If

        End Function

        ''' <summary>
        ''' Returns a new 64-entry ascending Decimal array from 2.5 to 450. It matches GetDeltaP_Gas
        ''' value for value except for two extra low entries, 5.5 and 7.0. From 7.5 upward each
        ''' value therefore sits two indices later than in the gas list: 7.5 is at index 8 there and
        ''' at index 10 here.
        ''' </summary>
        Public Overrides Function GetDeltaP_Liquid() As Decimal()

            ' Upper index 63, so 64 slots. GetDeltaT_Liquid uses the same bound, so the two liquid
            ' arrays have equal length.
            Dim liResults(63) As Decimal

            liResults(0) = 2.5D : liResults(1) = 3.0D
            liResults(2) = 3.5D : liResults(3) = 4.0D
            liResults(4) = 4.5D : liResults(5) = 5.0D
            ' 5.5 at index 6 is one of the two entries absent from the gas list.
            liResults(6) = 5.5D : liResults(7) = 6.0D
            ' 7.0 at index 9 is the other. After 7.5 the sequence matches the gas list, shifted by
            ' two indices.
            liResults(8) = 6.5D : liResults(9) = 7.0D
            liResults(10) = 7.5D : liResults(11) = 8.75D
            liResults(12) = 10.0D : liResults(13) = 12.5D
            liResults(14) = 15.0D : liResults(15) = 17.5D
            liResults(16) = 20.0D : liResults(17) = 25.0D
            liResults(18) = 30.0D : liResults(19) = 35.0D
            liResults(20) = 40.0D : liResults(21) = 45.0D
            liResults(22) = 50.0D : liResults(23) = 55.0D
            ' 60 sits at index 24 here, against index 22 in the gas list.
            liResults(24) = 60.0D : liResults(25) = 65.0D
            liResults(26) = 70.0D : liResults(27) = 75.0D
            liResults(28) = 80.0D : liResults(29) = 85.0D
            liResults(30) = 90.0D : liResults(31) = 95.0D
            liResults(32) = 100.0D : liResults(33) = 105.0D
            liResults(34) = 110.0D : liResults(35) = 115.0D
            liResults(36) = 120.0D : liResults(37) = 125.0D
            liResults(38) = 130.0D : liResults(39) = 135.0D
            liResults(40) = 140.0D : liResults(41) = 145.0D
            liResults(42) = 150.0D : liResults(43) = 155.0D
            liResults(44) = 160.0D : liResults(45) = 170.0D
            liResults(46) = 180.0D : liResults(47) = 190.0D
            liResults(48) = 200.0D : liResults(49) = 210.0D
            liResults(50) = 220.0D : liResults(51) = 235.0D
            liResults(52) = 250.0D : liResults(53) = 265.0D
            liResults(54) = 280.0D : liResults(55) = 295.0D
            ' 310 sits at index 56 here, against index 54 in the gas list.
            liResults(56) = 310.0D : liResults(57) = 330.0D
            liResults(58) = 350.0D : liResults(59) = 370.0D
            liResults(60) = 390.0D : liResults(61) = 410.0D
            ' 450 at index 63 equals the upper number of LiquidValidityRange.
            liResults(62) = 430.0D : liResults(63) = 450.0D

            ' Fresh array each call; callers may modify it without affecting other callers.
            Return liResults

        End Function

        ''' <summary>
        ''' Returns a new 64-entry array, non-decreasing from 12 to 144, the same length as
        ''' GetDeltaP_Liquid. Its values sit far below the gas list's 130 to 357, and it rises in
        ''' small frequent steps instead of long plateaus. Read at matching indices with
        ''' GetDeltaP_Liquid, index 0 gives 2.5 with 12 and index 63 gives 450 with 144.
        ''' </summary>
        Public Overrides Function GetDeltaT_Liquid() As Decimal()

            ' Upper index 63, matching GetDeltaP_Liquid.
            Dim liResults(63) As Decimal

            ' Indices 0 through 3 hold 12, alongside P values 2.5 to 4.0. Index 4 jumps to 22,
            ' which holds through index 9.
            liResults(0) = 12.0D : liResults(1) = 12.0D
            liResults(2) = 12.0D : liResults(3) = 12.0D
            liResults(4) = 22.0D : liResults(5) = 22.0D
            liResults(6) = 22.0D : liResults(7) = 22.0D
            liResults(8) = 22.0D : liResults(9) = 22.0D
            ' 30 at indices 10 and 11, where the P list holds 7.5 and 8.75.
            liResults(10) = 30.0D : liResults(11) = 30.0D
            ' From index 12 the values change at almost every entry: 34, 38, 42, 44, 48 and 52,
            ' with 52 repeated at index 18.
            liResults(12) = 34.0D : liResults(13) = 38.0D
            liResults(14) = 42.0D : liResults(15) = 44.0D
            liResults(16) = 48.0D : liResults(17) = 52.0D
            ' Index 19 reaches 60, at P of 35. Steps of 3 follow, up to 75 at index 24, where P is
            ' 60.
            liResults(18) = 52.0D : liResults(19) = 60.0D
            liResults(20) = 63.0D : liResults(21) = 66.0D
            liResults(22) = 69.0D : liResults(23) = 72.0D
            ' 75 repeats at index 25. The next value, 76 at index 26, is the only step of 1 in the
            ' list.
            liResults(24) = 75.0D : liResults(25) = 75.0D
            liResults(26) = 76.0D : liResults(27) = 80.0D
            ' From 80 onward every step is 4, and each value holds for one to three entries.
            liResults(28) = 80.0D : liResults(29) = 84.0D
            liResults(30) = 84.0D : liResults(31) = 88.0D
            liResults(32) = 88.0D : liResults(33) = 88.0D
            liResults(34) = 92.0D : liResults(35) = 92.0D
            liResults(36) = 92.0D : liResults(37) = 96.0D
            liResults(38) = 96.0D : liResults(39) = 96.0D
            liResults(40) = 100.0D : liResults(41) = 100.0D
            liResults(42) = 100.0D : liResults(43) = 104.0D
            liResults(44) = 104.0D : liResults(45) = 104.0D
            liResults(46) = 108.0D : liResults(47) = 108.0D
            liResults(48) = 112.0D : liResults(49) = 112.0D
            liResults(50) = 116.0D : liResults(51) = 116.0D
            liResults(52) = 120.0D : liResults(53) = 120.0D
            liResults(54) = 124.0D : liResults(55) = 124.0D
            liResults(56) = 128.0D : liResults(57) = 128.0D
            ' From 80 onward, 132 at index 58 (P of 350) and the final 144 are the only values
            ' that appear once.
            liResults(58) = 132.0D : liResults(59) = 136.0D
            liResults(60) = 136.0D : liResults(61) = 140.0D
            ' 144 at index 63, alongside P of 450.
            liResults(62) = 140.0D : liResults(63) = 144.0D

            ' New array per call, as for the other step lists.
            Return liResults

        End Function

        ''' <summary>
        ''' Degree-7 polynomial in T after Util.KelvinToCelcius, with eight terms and no pressure
        ''' band. Every coefficient is added except the fifth-power one, which is subtracted. At the
        ''' same converted T, the liquid constant, 600.27, exceeds PSatGas's 460.68.
        ''' </summary>
        Public Overrides Function PSatLiquid(ByVal T As Decimal) As Decimal

            ' Only T is checked; an invalid T gives -1 before any conversion.
            If (Not Util.IsValidNumber(T)) Then
                ' -1 here is the only non-polynomial result this method can return.
                Return -1
            End If

            ' Same conversion as PSatGas, so the two saturation fits can be compared at equal T.
            ' ByVal keeps the caller's T unchanged.
            T = Util.KelvinToCelcius(T)

            ' At converted T of 0 only the constant 600.2716911 remains. At -10: 600.272 - 193.980
            ' + 23.598 - 1.219 + 0.016, plus terms below 0.0002, give about 428.687, against about
            ' 319.775 from PSatGas at the same T.
            Return (600.2716911 + _
                    (19.39795126 * System.Convert.ToDouble(T)) + _
                    (0.2359765882 * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                    (0.001219227585 * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                    (1.603473182E-06 * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                    (1.066798033E-09 * System.Math.Pow(System.Convert.ToDouble(T), 5)) + _
                    (5.750764877E-11 * System.Math.Pow(System.Convert.ToDouble(T), 6)) + _
                    (2.79828521E-13 * System.Math.Pow(System.Convert.ToDouble(T), 7)))

        End Function

        ''' <summary>
        ''' Single polynomial in P and T, used only when P lies inside LiquidValidityRange;
        ''' otherwise the result is -1. It is complete to total degree 4, with 15 terms and
        ''' coefficients of about seven significant digits. P and T are used without conversion.
        ''' </summary>
        Public Overrides Function ConductivityLiquid _
        (ByVal P As Decimal, ByVal T As Decimal) As Decimal

            ' Either input rejected returns -1 without reading LiquidValidityRange.
            If (Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T)) Then
                ' Same -1 as the out-of-range case below.
                Return -1
            End If

            ' One band, inclusive at both ends, with no order to maintain. The property is read
            ' twice, once per bound.
            If (P >= Me.LiquidValidityRange.LowerBounds And P <= Me.LiquidValidityRange.UpperBounds) Then

                ' For P of 100 and T of 250, if that P is in range: 0.15042 - 0.00050 + 0.28172 +
                ' 0.00179 - 0.72236 - 0.00204 + 0.53828 + 0.00082 - 0.14531, plus negligible
                ' terms, give about 0.1028. The pure-T terms are the large ones here; the P terms
                ' shift the result only in the third decimal place.
                Return (0.1504164 - _
                        (5.0044089999999995E-06 * System.Convert.ToDouble(P)) - _
                        (2.3056250000000002E-10 * System.Math.Pow(System.Convert.ToDouble(P), 2)) + _
                        (3.3392900000000003E-15 * System.Math.Pow(System.Convert.ToDouble(P), 3)) - _
                        (2.588922E-19 * System.Math.Pow(System.Convert.ToDouble(P), 4)) + _
                        (0.001126882 * System.Convert.ToDouble(T)) + _
                        (7.156524E-08 * System.Convert.ToDouble(P) * System.Convert.ToDouble(T)) + _
                        (1.998376E-12 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Convert.ToDouble(T)) - _
                        (3.1915110000000003E-18 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Convert.ToDouble(T)) - _
                        (1.155779E-05 * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (3.2647970000000005E-10 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (4.511928E-15 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (3.444977E-08 * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (5.219669E-13 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (3.719901E-11 * System.Math.Pow(System.Convert.ToDouble(T), 4)))

            Else

                ' -1 for P outside LiquidValidityRange.
                Return -1

            End If

        End Function

        ''' <summary>
        ''' Single-band liquid fit, complete to total degree 5 with 21 terms, gated by
        ''' LiquidValidityRange. It has the same shape as DensityGas's band-1 fit, so the two can be
        ''' compared term by term. The constants differ by a factor of about 379: 9444.20 here
        ''' against 24.94.
        ''' </summary>
        Public Overrides Function DensityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal

            ' Either input failing Util.IsValidNumber returns -1 before the range test.
            If (Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T)) Then
                Return -1
            End If

            ' Inclusive range test on P only; T is not range-checked.
            If (P >= Me.LiquidValidityRange.LowerBounds And P <= Me.LiquidValidityRange.UpperBounds) Then

                ' The constant and pure-T terms cancel heavily. At T of 250 they are 9,444.20 -
                ' 40,550.35 + 85,838.69 - 92,369.30 + 49,720.59 - 10,752.91, which sum to about
                ' 1,330.9 before any P term is added.
                Return (9444.198 + _
                        (0.387257 * System.Convert.ToDouble(P)) + _
                        (4.471236E-05 * System.Math.Pow(System.Convert.ToDouble(P), 2)) - _
                        (1.196381E-09 * System.Math.Pow(System.Convert.ToDouble(P), 3)) + _
                        (1.8607340000000003E-13 * System.Math.Pow(System.Convert.ToDouble(P), 4)) - _
                        (5.350107000000001E-18 * System.Math.Pow(System.Convert.ToDouble(P), 5)) - _
                        (162.2014 * System.Convert.ToDouble(T)) - _
                        (0.00736945 * System.Convert.ToDouble(P) * System.Convert.ToDouble(T)) - _
                        (5.592098E-07 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Convert.ToDouble(T)) + _
                        (4.493227E-12 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Convert.ToDouble(T)) - _
                        (6.217385E-16 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Convert.ToDouble(T)) + _
                        (1.373419 * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (5.207245E-05 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (2.369592E-09 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (1.057122E-15 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (0.005911635 * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (1.619416E-07 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (3.403202E-12 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (1.272847E-05 * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (1.880058E-10 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (1.1010979999999999E-08 * System.Math.Pow(System.Convert.ToDouble(T), 5)))

            Else

                ' -1 for P outside LiquidValidityRange.
                Return -1

            End If

        End Function

        ''' <summary>
        ''' Single-band liquid fit, complete to total degree 9 with 55 terms, the largest of the
        ''' liquid fits. It shares its shape with EnthalpyGas's band-2 fit. A P outside
        ''' LiquidValidityRange, or a rejected input, gives -1.
        ''' </summary>
        Public Overrides Function EnthalpyLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal

            ' Checks both inputs; a failure skips the range test and the polynomial.
            If (Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T)) Then
                Return -1
            End If

            ' Inclusive range test on P only.
            If (P >= Me.LiquidValidityRange.LowerBounds And P <= Me.LiquidValidityRange.UpperBounds) Then

                ' The constant is -109,519.09. At T of 250 the T term is about +1,039,299.8 and
                ' the T squared term about -4,375,165.6. As in the large gas fits, the result is a
                ' difference of sums in the millions, so the coefficients must keep their full
                ' digits.
                Return (-109519.0864 - _
                        (13.21075322 * System.Convert.ToDouble(P)) - _
                        (0.001488918681 * System.Math.Pow(System.Convert.ToDouble(P), 2)) + _
                        (1.130100286E-08 * System.Math.Pow(System.Convert.ToDouble(P), 3)) + _
                        (3.156393851E-13 * System.Math.Pow(System.Convert.ToDouble(P), 4)) + _
                        (1.0063862139999999E-16 * System.Math.Pow(System.Convert.ToDouble(P), 5)) + _
                        (8.317055398E-20 * System.Math.Pow(System.Convert.ToDouble(P), 6)) - _
                        (1.4657655719999998E-24 * System.Math.Pow(System.Convert.ToDouble(P), 7)) + _
                        (1.379311683E-27 * System.Math.Pow(System.Convert.ToDouble(P), 8)) + _
                        (1.031894413E-31 * System.Math.Pow(System.Convert.ToDouble(P), 9)) + _
                        (4157.199337 * System.Convert.ToDouble(T)) + _
                        (0.4596261041 * System.Convert.ToDouble(P) * System.Convert.ToDouble(T)) + _
                        (4.327040699E-05 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Convert.ToDouble(T)) - _
                        (2.793332239E-10 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Convert.ToDouble(T)) - _
                        (1.6959197930000002E-14 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Convert.ToDouble(T)) - _
                        (5.530476461E-18 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Convert.ToDouble(T)) - _
                        (1.1087855189999998E-21 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Convert.ToDouble(T)) - _
                        (7.746464254000001E-26 * System.Math.Pow(System.Convert.ToDouble(P), 7) * System.Convert.ToDouble(T)) - _
                        (1.238501247E-29 * System.Math.Pow(System.Convert.ToDouble(P), 8) * System.Convert.ToDouble(T)) - _
                        (70.00264995 * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (0.006962067522 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (5.365882769999999E-07 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (3.086760116E-12 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (3.053643607E-16 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (6.349232030999999E-20 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (7.306304075999999E-24 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (5.3000301179999995E-28 * System.Math.Pow(System.Convert.ToDouble(P), 7) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (0.6859863875 * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (5.996853351E-05 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (3.6787393260000004E-09 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (2.0161640630000002E-14 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (2.3704084250000003E-18 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (3.043661006E-22 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (1.99636642E-26 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (0.004309716512 * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (3.212699893E-07 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (1.5045316669999998E-11 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (8.224725565000001E-17 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (8.559914247999999E-21 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (5.607276248E-25 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (1.800095231E-05 * System.Math.Pow(System.Convert.ToDouble(T), 5)) + _
                        (1.09612841E-09 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 5)) + _
                        (3.665471712E-14 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 5)) - _
                        (1.939497483E-19 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 5)) - _
                        (1.2028062559999999E-23 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 5)) - _
                        (4.998652262E-08 * System.Math.Pow(System.Convert.ToDouble(T), 6)) - _
                        (2.3257695370000002E-12 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 6)) - _
                        (4.914519929E-17 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 6)) + _
                        (2.0044146600000001E-22 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 6)) + _
                        (8.898825897999999E-11 * System.Math.Pow(System.Convert.ToDouble(T), 7)) + _
                        (2.8055366220000003E-15 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 7)) + _
                        (2.787208289E-20 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 7)) - _
                        (9.216146808E-14 * System.Math.Pow(System.Convert.ToDouble(T), 8)) - _
                        (1.472799662E-18 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 8)) + _
                        (4.230815149E-17 * System.Math.Pow(System.Convert.ToDouble(T), 9)))

            Else

                ' -1 for P outside LiquidValidityRange.
                Return -1

            End If

        End Function

        ''' <summary>
        ''' Single-band liquid fit, complete to total degree 7 with 36 terms. Its constant is the
        ''' largest of any liquid fit. A rejected input or a P outside LiquidValidityRange gives -1.
        ''' </summary>
        Public Overrides Function ViscosityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal

            ' Input check; either rejection yields -1 at once.
            If (Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T)) Then
                Return -1
            End If

            ' Inclusive range test on P only.
            If (P >= Me.LiquidValidityRange.LowerBounds And P <= Me.LiquidValidityRange.UpperBounds) Then

                ' At T of 250 the T term is about -1,415,280.3 and the T squared term about
                ' +3,853,585.3, against a constant of 225,838.35. The pure-P terms alternate in
                ' sign after P squared, so the pure-P part is not all added.
                Return (225838.3474961225 + _
                        (0.8105656091149639 * System.Convert.ToDouble(P)) - _
                        (0.0004826499902074418 * System.Math.Pow(System.Convert.ToDouble(P), 2)) - _
                        (4.4304190070803893E-10 * System.Math.Pow(System.Convert.ToDouble(P), 3)) + _
                        (1.1230656714436817E-12 * System.Math.Pow(System.Convert.ToDouble(P), 4)) - _
                        (5.523732638920659E-16 * System.Math.Pow(System.Convert.ToDouble(P), 5)) + _
                        (3.2403293533105087E-20 * System.Math.Pow(System.Convert.ToDouble(P), 6)) - _
                        (2.249544478110146E-24 * System.Math.Pow(System.Convert.ToDouble(P), 7)) - _
                        (5661.121110896718 * System.Convert.ToDouble(T)) - _
                        (0.009834796286393832 * System.Convert.ToDouble(P) * System.Convert.ToDouble(T)) + _
                        (1.0230011732479544E-05 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Convert.ToDouble(T)) + _
                        (6.2198858964639694E-12 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Convert.ToDouble(T)) + _
                        (3.7855306171091984E-15 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Convert.ToDouble(T)) + _
                        (3.529953520614237E-18 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Convert.ToDouble(T)) - _
                        (2.3842191139072784E-23 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Convert.ToDouble(T)) + _
                        (61.65736543809158 * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (1.8247964363681064E-06 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (8.642993903985387E-08 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (2.567783951247636E-13 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (7.74871625060927E-17 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (7.282658875769334E-21 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (0.3756426442980458 * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (5.201466197798587E-07 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (3.6520488589459023E-10 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (1.8768626220739538E-15 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (1.9697383125444666E-19 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (0.0013776620849001932 * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (3.2123707800725598E-09 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (7.743825673067527E-13 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (3.784700238091569E-18 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (3.03480952845468E-06 * System.Math.Pow(System.Convert.ToDouble(T), 5)) + _
                        (7.898854643990587E-12 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 5)) + _
                        (6.613722680791111E-16 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 5)) + _
                        (3.7123850169523953E-09 * System.Math.Pow(System.Convert.ToDouble(T), 6)) - _
                        (7.189725770558991E-15 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 6)) - _
                        (1.943184900917093E-12 * System.Math.Pow(System.Convert.ToDouble(T), 7)))

            Else

                ' -1 for P outside LiquidValidityRange.
                Return -1

            End If

        End Function

        ''' <summary>
        ''' Single-band liquid fit with the same degree-7, 36-term shape as ViscosityLiquid, so
        ''' terms can be matched by position between the two. A rejected input or a P outside
        ''' LiquidValidityRange gives -1.
        ''' </summary>
        Public Overrides Function EntropyLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal

            ' Either input failing Util.IsValidNumber returns -1 before the range is read.
            If (Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T)) Then
                Return -1
            End If

            ' Inclusive range test on P only; T enters the polynomial as given.
            If (P >= Me.LiquidValidityRange.LowerBounds And P <= Me.LiquidValidityRange.UpperBounds) Then

                ' The constant is -28.44. At T of 250 the T term is about +201.04 and the T
                ' squared term about -617.89, so even this small fit depends on cancellation
                ' between terms several times larger than the constant.
                Return (-28.43923506471032 - _
                        (0.0021115744902259308 * System.Convert.ToDouble(P)) - _
                        (2.3440618027567583E-07 * System.Math.Pow(System.Convert.ToDouble(P), 2)) + _
                        (3.5677303650967958E-12 * System.Math.Pow(System.Convert.ToDouble(P), 3)) - _
                        (4.672600885727662E-16 * System.Math.Pow(System.Convert.ToDouble(P), 4)) - _
                        (2.6186961356523535E-20 * System.Math.Pow(System.Convert.ToDouble(P), 5)) + _
                        (3.352235536860575E-24 * System.Math.Pow(System.Convert.ToDouble(P), 6)) - _
                        (1.4294660252068933E-28 * System.Math.Pow(System.Convert.ToDouble(P), 7)) + _
                        (0.8041748153203437 * System.Convert.ToDouble(T)) + _
                        (5.66428606614062E-05 * System.Convert.ToDouble(P) * System.Convert.ToDouble(T)) + _
                        (4.8975555479243954E-09 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Convert.ToDouble(T)) - _
                        (4.202281246157703E-14 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Convert.ToDouble(T)) + _
                        (6.5657357615737754E-18 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Convert.ToDouble(T)) + _
                        (1.047637824260425E-22 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Convert.ToDouble(T)) - _
                        (7.93415861680574E-27 * System.Math.Pow(System.Convert.ToDouble(P), 6) * System.Convert.ToDouble(T)) - _
                        (0.009886268981596644 * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (6.294218061287198E-07 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (4.091388225342642E-11 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (1.400786027157406E-16 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (2.848880474305332E-20 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 2)) - _
                        (8.470738873109734E-26 * System.Math.Pow(System.Convert.ToDouble(P), 5) * System.Math.Pow(System.Convert.ToDouble(T), 2)) + _
                        (6.849168589133229E-05 * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (3.7079785102886153E-09 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (1.709576636646569E-13 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (3.3439308246921113E-20 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 3)) + _
                        (3.9451379913823777E-23 * System.Math.Pow(System.Convert.ToDouble(P), 4) * System.Math.Pow(System.Convert.ToDouble(T), 3)) - _
                        (2.85551370958805E-07 * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (1.221865416026468E-11 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (3.5745599870746765E-16 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 4)) - _
                        (3.326212542072088E-22 * System.Math.Pow(System.Convert.ToDouble(P), 3) * System.Math.Pow(System.Convert.ToDouble(T), 4)) + _
                        (7.147444239919256E-10 * System.Math.Pow(System.Convert.ToDouble(T), 5)) + _
                        (2.1361924514662038E-14 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 5)) + _
                        (2.992556320856928E-19 * System.Math.Pow(System.Convert.ToDouble(P), 2) * System.Math.Pow(System.Convert.ToDouble(T), 5)) - _
                        (9.936612922271665E-13 * System.Math.Pow(System.Convert.ToDouble(T), 6)) - _
                        (1.548909382366736E-17 * System.Convert.ToDouble(P) * System.Math.Pow(System.Convert.ToDouble(T), 6)) + _
                        (5.918241242345074E-16 * System.Math.Pow(System.Convert.ToDouble(T), 7)))

            Else

                ' -1 for P outside LiquidValidityRange, matching the other liquid fits.
                Return -1

            End If

        End Function

#End Region

    End Class

#End Region

End Namespace
