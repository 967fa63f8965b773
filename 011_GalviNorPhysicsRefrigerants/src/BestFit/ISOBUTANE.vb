' Supplies isobutane property correlations through one shared object derived from
' ARefrigerantBestFit: fixed constants for molar mass and temperature limits, pressure validity
' bands, paired tables of pressure and temperature steps, and curve-fit polynomials for saturation
' pressure and for conductivity, density, enthalpy, entropy, K-factor and viscosity of gas and
' liquid. Callers reach the object through Calculate, because the constructor is private. Each
' two-argument property function checks P and T with Util.IsValidNumber, then picks a fit by
' testing P against the validity bands in a fixed order. It evaluates that fit in Double
' arithmetic, or for gas enthalpy in the third band calls AlgorithmsWrapper, and returns the
' result as Decimal. Decimal.MaxValue is the common answer for invalid input and for a pressure
' outside every band.
Imports GalviNor.Physics.Refrigerants.BestFit
Imports System.Math

Namespace BestFit

    ''' <summary>
    ''' Overrides each member it declares with isobutane-specific constants or fits; apart from the
    ''' shared instance nothing here keeps state between calls, so every result depends only on the
    ''' arguments passed in.
    ''' </summary>
    Public Class IsoButane
        Inherits ARefrigerantBestFit
#Region "Variables"

        ''' <summary>
        ''' Holds the single object handed out by Calculate; it stays Nothing until the first call,
        ''' and being Shared it belongs to the type rather than to any instance.
        ''' </summary>
        Private Shared mobjInstance As IsoButane


#End Region

#Region "Properties"
        ''' <summary>
        ''' Fixed per-substance constant; the literal is a Double converted to the Decimal return
        ''' type, and none of the calculations in this class read it.
        ''' </summary>
        Public Overrides ReadOnly Property MolarMass As Decimal
            Get
                Return 58.1222
            End Get
        End Property

        ''' <summary>
        ''' Upper temperature limit for the gas fits, equal to LiquidTMax. None of the gas functions
        ''' compare T against it, so a temperature above it still yields a polynomial value.
        ''' </summary>
        Public Overrides ReadOnly Property GasTMax As Decimal
            Get
                Return 386.991
            End Get
        End Property

        ''' <summary>
        ''' Lower gas temperature limit; it sits 0.003 below LiquidTMin, so the two phases do not
        ''' share exactly the same lower edge.
        ''' </summary>
        Public Overrides ReadOnly Property GasTMin As Decimal
            Get
                Return 223.6
            End Get
        End Property

        ''' <summary>
        ''' First gas pressure band, from the converted value of 2.5 psi to that of 60 psi. A new
        ''' ZBrentBounds is built on every read, so each band test in the gas functions calls
        ''' Util.PsiTokPa twice more. Its upper edge equals the lower edge of band 2, and because
        ''' band 1 is tested first, a pressure exactly at the 60 psi edge is handled by the band-1
        ''' fits.
        ''' </summary>
        Public Overrides ReadOnly Property GasValidityRange1 As ZBrentBounds
            Get
                Return New ZBrentBounds(Util.PsiTokPa(2.5D), Util.PsiTokPa(60D))
            End Get
        End Property

        ''' <summary>
        ''' Second gas band, 60 to 280 psi after conversion. Both of its edges are shared: band 1
        ''' claims the 60 psi edge because it is tested earlier, while this band claims the 280 psi
        ''' edge because it is tested before band 3, so in practice it serves pressures above 60 psi
        ''' up to and including 280 psi.
        ''' </summary>
        Public Overrides ReadOnly Property GasValidityRange2 As ZBrentBounds
            Get
                Return New ZBrentBounds(Util.PsiTokPa(60D), Util.PsiTokPa(280D))
            End Get
        End Property

        ''' <summary>
        ''' Third gas band, 280 to 370 psi after conversion; since band 2 takes the shared 280 psi
        ''' edge, the band-3 fits are reached only for pressures above it, up to and including 370
        ''' psi, which is also the last entry of GetDeltaP_Gas.
        ''' </summary>
        Public Overrides ReadOnly Property GasValidityRange3 As ZBrentBounds
            Get
                Return New ZBrentBounds(Util.PsiTokPa(280D), Util.PsiTokPa(370D))
            End Get
        End Property

        ''' <summary>
        ''' Same upper temperature as GasTMax; the liquid functions never compare T with it either.
        ''' </summary>
        Public Overrides ReadOnly Property LiquidTMax As Decimal
            Get
                Return 386.991
            End Get
        End Property

        ''' <summary>
        ''' Lower liquid temperature limit, 0.003 above GasTMin; no method in this class reads it.
        ''' </summary>
        Public Overrides ReadOnly Property LiquidTMin As Decimal
            Get
                Return 223.603
            End Get
        End Property

        ''' <summary>
        ''' The liquid fits use one band spanning the whole 2.5 to 370 psi interval that the three
        ''' gas bands cover together, so a liquid function accepts every pressure a gas function
        ''' accepts, with no band switching. Like the gas bands it is rebuilt from Util.PsiTokPa on
        ''' each read.
        ''' </summary>
        Public Overrides ReadOnly Property LiquidValidityRange As ZBrentBounds
            Get
                Return New ZBrentBounds(Util.PsiTokPa(2.5D), Util.PsiTokPa(370D))
            End Get
        End Property
#End Region

#Region "Constructors"
        ''' <summary>
        ''' Private so that outside code cannot create a second object; the only place that creates
        ''' one is Calculate. It has nothing to set up because all data lives in constants and
        ''' literal tables.
        ''' </summary>
        Private Sub New()

        End Sub
#End Region

#Region "Shared Methods"


        ''' <summary>
        ''' Despite its name it computes nothing: the first call stores a new IsoButane in
        ''' mobjInstance and every later call returns that same reference, so callers all share one
        ''' object.
        ''' </summary>
        Public Shared Function Calculate() As IsoButane
            ' The Nothing test makes the creation lazy; without it each call would return a fresh
            ' object and callers would no longer share one instance.
            If mobjInstance Is Nothing Then
                mobjInstance = New IsoButane
            End If
            Return mobjInstance
        End Function

#End Region

#Region "Gas Overrides"

        ''' <summary>
        ''' Builds a fresh array of pressures in ascending order from 2.5 to 370 on every call, so a
        ''' caller that edits the returned array does not change later results. The figures are the
        ''' raw psi-scale numbers used for the band edges (2.5, 60, 280 and 370 all appear) and no
        ''' Util.PsiTokPa conversion is applied to them here.
        ''' </summary>
        Public Overrides Function GetDeltaP_Gas() As Decimal()
            ' New Decimal(57) gives the upper index, not the length, so the array has 58 slots,
            ' indices 0 through 57; every slot is filled below, so none is left at the default
            ' zero.
            Dim p As Decimal() = New Decimal(57) {}

            ' Spacing widens with pressure: steps of 0.5 to 1 below 8, 1.25 around 10, 2.5 up to
            ' 20, 5 up to 160, 10 up to 220, 15 up to 310 and 20 to the top. The gas list skips
            ' 5.5 and 7.0, which the liquid list includes.
            p(0) = 2.5
            p(1) = 3.0
            p(2) = 3.5
            p(3) = 4.0
            p(4) = 4.5
            p(5) = 5.0
            p(6) = 6.0
            p(7) = 6.5
            p(8) = 7.5
            p(9) = 8.75
            p(10) = 10.0
            p(11) = 12.5
            p(12) = 15.0
            p(13) = 17.5
            p(14) = 20.0
            p(15) = 25.0
            p(16) = 30.0
            p(17) = 35.0
            p(18) = 40.0
            p(19) = 45.0
            p(20) = 50.0
            p(21) = 55.0
            ' Index 22 holds the 60 edge between gas bands 1 and 2, and index 52 holds the 280
            ' edge between bands 2 and 3; inserting entries earlier shifts both positions and
            ' breaks the pairing with the same indices of GetDeltaT_Gas.
            p(22) = 60.0
            p(23) = 65.0
            p(24) = 70.0
            p(25) = 75.0
            p(26) = 80.0
            p(27) = 85.0
            p(28) = 90.0
            p(29) = 95.0
            p(30) = 100.0
            p(31) = 105.0
            p(32) = 110.0
            p(33) = 115.0
            p(34) = 120.0
            p(35) = 125.0
            p(36) = 130.0
            p(37) = 135.0
            p(38) = 140.0
            p(39) = 145.0
            p(40) = 150.0
            p(41) = 155.0
            p(42) = 160.0
            p(43) = 170.0
            p(44) = 180.0
            p(45) = 190.0
            p(46) = 200.0
            p(47) = 210.0
            p(48) = 220.0
            p(49) = 235.0
            p(50) = 250.0
            p(51) = 265.0
            p(52) = 280.0
            p(53) = 295.0
            p(54) = 310.0
            p(55) = 330.0
            p(56) = 350.0
            ' The last entry matches the 370 psi top of GasValidityRange3 and of
            ' LiquidValidityRange.
            p(57) = 370.0

            Return p

        End Function

        ''' <summary>
        ''' Returns a new array with the same 58 slots as GetDeltaP_Gas, so entry i here lines up
        ''' with pressure i there. The values never decrease as the index grows: 130 through index
        ''' 18, then 140, 165, 180, 200, 235, 275, 285, 294 and 308, ending at 315 for the top seven
        ''' pressures. Editing either table without the other breaks that index alignment.
        ''' </summary>
        Public Overrides Function GetDeltaT_Gas() As Decimal()
            Dim p As Decimal() = New Decimal(57) {}

            ' Example pairings: index 0 (pressure 2.5) gets 130, index 22 (pressure 60) gets 140,
            ' index 30 (pressure 100) gets 235 and index 52 (pressure 280) gets 315.
            p(0) = 130.0
            p(1) = 130.0
            p(2) = 130.0
            p(3) = 130.0
            p(4) = 130.0
            p(5) = 130.0
            p(6) = 130.0
            p(7) = 130.0
            p(8) = 130.0
            p(9) = 130.0
            p(10) = 130.0
            p(11) = 130.0
            p(12) = 130.0
            p(13) = 130.0
            p(14) = 130.0
            p(15) = 130.0
            p(16) = 130.0
            p(17) = 130.0
            p(18) = 130.0
            ' The first rise, from 130 to 140, comes at index 19 (pressure 45), three entries
            ' before the band-1/band-2 edge at index 22.
            p(19) = 140.0
            p(20) = 140.0
            p(21) = 140.0
            p(22) = 140.0
            ' Index 23 (pressure 65) is the first entry past the 60 edge, and the value jumps from
            ' 140 to 165 there.
            p(23) = 165.0
            p(24) = 165.0
            p(25) = 165.0
            p(26) = 165.0
            p(27) = 165.0
            p(28) = 180.0
            p(29) = 200.0
            p(30) = 235.0
            p(31) = 235.0
            p(32) = 235.0
            p(33) = 235.0
            p(34) = 235.0
            p(35) = 235.0
            p(36) = 235.0
            p(37) = 235.0
            ' At index 38 (pressure 140) the value rises from 235 to 275, the second-largest jump
            ' in the table after 200 to 235 at index 30.
            p(38) = 275.0
            p(39) = 275.0
            p(40) = 275.0
            p(41) = 275.0
            p(42) = 285.0
            p(43) = 285.0
            p(44) = 285.0
            p(45) = 285.0
            p(46) = 285.0
            p(47) = 285.0
            p(48) = 285.0
            ' Indices 49 to 51 (pressures 235, 250 and 265) climb through 294, 308 and 315, so the
            ' table reaches its ceiling one entry before the 280 edge at index 52 and stays there
            ' to the end.
            p(49) = 294.0
            p(50) = 308.0
            p(51) = 315.0
            p(52) = 315.0
            p(53) = 315.0
            p(54) = 315.0
            p(55) = 315.0
            p(56) = 315.0
            p(57) = 315.0


            Return p

        End Function

        ''' <summary>
        ''' Evaluates a seventh-degree polynomial in the temperature after Util.KelvinToCelcius has
        ''' converted it, so T must arrive in Kelvin while the coefficients work on the converted
        ''' value. No pressure band is involved and T is not compared with GasTMin or GasTMax, so
        ''' any valid temperature produces a polynomial value.
        ''' </summary>
        Public Overrides Function PSatGas(T As Decimal) As Decimal

            ' Invalid input returns Decimal.MaxValue before any conversion, so the sentinel never
            ' passes through the polynomial.
            If Not Util.IsValidNumber(T) Then Return Decimal.MaxValue

            ' T is reused to hold the converted value; it is a ByVal parameter, so the caller's
            ' variable keeps its Kelvin value.
            T = Util.KelvinToCelcius(T)

            ' Each power is computed in Double by Math.Pow and the Double sum is converted to the
            ' Decimal return type, so the result carries no more precision than the Double
            ' evaluation, and a sum outside Decimal's range would throw OverflowException instead
            ' of yielding the sentinel. Worked case: when the converted T is 0, every power term
            ' vanishes and the result is the constant 156.98105329769308.
            Return 156.98105329769308 _
            + 5.56391789701543 * Convert.ToDouble(T) _
            + 0.07559872767484276 * Pow(Convert.ToDouble(T), 2) _
            + 0.000450911668288508 * Pow(Convert.ToDouble(T), 3) _
            + 8.025770822873246E-07 * Pow(Convert.ToDouble(T), 4) _
            - 2.01755729027156E-09 * Pow(Convert.ToDouble(T), 5) _
            - 1.0285222117151642E-11 * Pow(Convert.ToDouble(T), 6) _
            + 1.6409457678376077E-13 * Pow(Convert.ToDouble(T), 7)


        End Function

        ''' <summary>
        ''' Selects one of three polynomial surfaces in P and T by testing P against gas bands 1, 2
        ''' and 3 in that order; T only feeds the formulas and is never range-checked. The fits
        ''' deepen with the band: total degree 2 in band 1, 5 in band 2 and 8 in band 3, each a sum
        ''' of terms P^i times T^j with i + j at most that degree. P must be in whatever unit
        ''' Util.PsiTokPa produces for the bounds.
        ''' </summary>
        Public Overrides Function ConductivityGas(P As Decimal, T As Decimal) As Decimal

            ' Not binds tighter than Or, so this reads (Not valid P) Or (Not valid T); Or does not
            ' short-circuit, so both checks always run. Either failure returns Decimal.MaxValue,
            ' the same value as the out-of-band branch, so a caller cannot tell the two causes
            ' apart from the result.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue

            ' Each band test reads the band property twice, building two ZBrentBounds objects, and
            ' And does not short-circuit, so both comparisons run even when the first is False.
            ' The comparisons are inclusive at both edges, which is why a P equal to the converted
            ' 60 psi matches here and never reaches band 2.
            If P >= Me.GasValidityRange1.LowerBounds And P <= Me.GasValidityRange1.UpperBounds Then
                ' Band 1 is a full quadratic of six terms: constant, P, P squared, T, P times T
                ' and T squared. At a fixed P the result is a parabola in T whose curvature comes
                ' only from the T squared coefficient 1.2776739378946084E-07.
                Return -0.0026503122254166608 _
                - 2.9824456292353403E-06 * Convert.ToDouble(P) _
                + 6.861323152518894E-10 * Pow(Convert.ToDouble(P), 2) _
                + 2.7628732896416574E-05 * Convert.ToDouble(T) _
                + 8.080012237978043E-09 * Convert.ToDouble(P) * Convert.ToDouble(T) _
                + 1.2776739378946084E-07 * Pow(Convert.ToDouble(T), 2)

            ElseIf P >= Me.GasValidityRange2.LowerBounds And P <= Me.GasValidityRange2.UpperBounds Then

                ' Band 2 covers pressures above the 60 psi edge through 280 psi with 21 terms, the
                ' full count for degree 5 since (5+1)(5+2)/2 = 21. Terms are grouped by rising
                ' power of T and, within each group, by rising power of P; when editing, keep each
                ' coefficient paired with exactly the P and T powers written beside it.
                Return 0.04056690295686144 _
                + 7.163910728325034E-05 * Convert.ToDouble(P) _
                + 4.890592378008828E-08 * Pow(Convert.ToDouble(P), 2) _
                + 1.0312521462087464E-11 * Pow(Convert.ToDouble(P), 3) _
                + 8.98035801539406E-16 * Pow(Convert.ToDouble(P), 4) _
                - 1.1080177048543835E-20 * Pow(Convert.ToDouble(P), 5) _
                - 0.0005945932938237315 * Convert.ToDouble(T) _
                - 8.116200982248074E-07 * Convert.ToDouble(P) * Convert.ToDouble(T) _
                - 3.618626540285957E-10 * Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) _
                - 5.115918936632867E-14 * Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) _
                - 1.7484385427379477E-18 * Pow(Convert.ToDouble(P), 4) * Convert.ToDouble(T) _
                + 3.623641822154849E-06 * Pow(Convert.ToDouble(T), 2) _
                + 3.3012524798865524E-09 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 2) _
                + 8.99704134139005E-13 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 2) _
                + 6.091791575261645E-17 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 2) _
                - 9.60889791532126E-09 * Pow(Convert.ToDouble(T), 3) _
                - 5.790677206026509E-12 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 3) _
                - 7.416232879757769E-16 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 3) _
                + 1.2952742017086733E-11 * Pow(Convert.ToDouble(T), 4) _
                + 3.736691867652483E-15 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 4) _
                - 6.861155677783779E-15 * Pow(Convert.ToDouble(T), 5)

            ElseIf P >= Me.GasValidityRange3.LowerBounds And P <= Me.GasValidityRange3.UpperBounds Then

                ' Band 3 (above 280 psi through 370 psi) uses all 45 terms of a degree-8 surface,
                ' (8+1)(8+2)/2 = 45. Coefficients shrink to around 1E-27 to offset the large
                ' powers of P and T, so the sum is a balance of large terms; keep every
                ' coefficient at its full printed precision, because a rounded one can shift the
                ' result far more than its size suggests.
                Return 8.264661572194832 _
                + 0.014092876875689178 * Convert.ToDouble(P) _
                + 7.169622029457083E-06 * Pow(Convert.ToDouble(P), 2) _
                + 2.1700956695005634E-09 * Pow(Convert.ToDouble(P), 3) _
                + 3.422789722933779E-13 * Pow(Convert.ToDouble(P), 4) _
                - 1.5458962278979535E-17 * Pow(Convert.ToDouble(P), 5) _
                - 8.95795794560254E-21 * Pow(Convert.ToDouble(P), 6) _
                + 8.716773804698897E-24 * Pow(Convert.ToDouble(P), 7) _
                - 1.2940039215981607E-27 * Pow(Convert.ToDouble(P), 8) _
                - 0.18336509007253923 * Convert.ToDouble(T) _
                - 0.0002448707924934369 * Convert.ToDouble(P) * Convert.ToDouble(T) _
                - 1.0747420980776125E-07 * Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) _
                - 2.6007964637278514E-11 * Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) _
                - 2.202354656315113E-15 * Pow(Convert.ToDouble(P), 4) * Convert.ToDouble(T) _
                + 3.3781079912554047E-19 * Pow(Convert.ToDouble(P), 5) * Convert.ToDouble(T) _
                - 2.3417423787631607E-22 * Pow(Convert.ToDouble(P), 6) * Convert.ToDouble(T) _
                + 2.868386915225047E-26 * Pow(Convert.ToDouble(P), 7) * Convert.ToDouble(T) _
                + 0.00171155763441083 * Pow(Convert.ToDouble(T), 2) _
                + 1.817398047881948E-06 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 2) _
                + 6.612015129463709E-10 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 2) _
                + 1.1473845022693704E-13 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 2) _
                + 2.2711387698109414E-18 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 2) _
                + 2.3847272854345335E-21 * Pow(Convert.ToDouble(P), 5) * Pow(Convert.ToDouble(T), 2) _
                - 2.1048440412682514E-25 * Pow(Convert.ToDouble(P), 6) * Pow(Convert.ToDouble(T), 2) _
                - 8.885313392452641E-06 * Pow(Convert.ToDouble(T), 3) _
                - 7.444194587194934E-09 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 3) _
                - 2.1020496202787444E-12 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 3) _
                - 2.223668449112433E-16 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 3) _
                - 1.9296414657424872E-20 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 3) _
                + 2.9036941862092456E-25 * Pow(Convert.ToDouble(P), 5) * Pow(Convert.ToDouble(T), 3) _
                + 2.8248585482727382E-08 * Pow(Convert.ToDouble(T), 4) _
                + 1.805704686264629E-11 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 4) _
                + 3.574900182341905E-15 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 4) _
                + 2.816194807485854E-19 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 4) _
                + 7.31796551522675E-24 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 4) _
                - 5.64413917444374E-11 * Pow(Convert.ToDouble(T), 5) _
                - 2.5710028674910253E-14 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 5) _
                - 3.2932342660660072E-18 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 5) _
                - 1.2589101428876465E-22 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 5) _
                + 6.915799299278968E-14 * Pow(Convert.ToDouble(T), 6) _
                + 2.007209806083418E-17 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 6) _
                + 1.2481375165730141E-21 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 6) _
                - 4.759549003082157E-17 * Pow(Convert.ToDouble(T), 7) _
                - 6.629763352781828E-21 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 7) _
                + 1.4104088587176385E-20 * Pow(Convert.ToDouble(T), 8)

            Else

                ' Reached when P lies below the converted 2.5 psi or above the converted 370 psi,
                ' since the three inclusive bands leave no gap between those edges.
                Return Decimal.MaxValue

            End If

        End Function

        ''' <summary>
        ''' Follows the same validate, band-select and sentinel steps as ConductivityGas, with
        ''' surfaces of total degree 4, 7 and 8 in bands 1 to 3. Only P is bounded; T enters the
        ''' polynomial unchecked.
        ''' </summary>
        Public Overrides Function DensityGas(P As Decimal, T As Decimal) As Decimal

            ' Either argument failing Util.IsValidNumber ends the call before any band property is
            ' read, so no Util.PsiTokPa call happens for rejected input.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue

            If P >= Me.GasValidityRange1.LowerBounds And P <= Me.GasValidityRange1.UpperBounds Then
                ' Band 1, degree 4, 15 terms: P powers one to four are each paired with T powers
                ' so the total never exceeds four, ending in the lone T^4 term.
                Return 5.701017879998491 _
                + 0.12512500511157368 * Convert.ToDouble(P) _
                + 9.260825399676365E-05 * Pow(Convert.ToDouble(P), 2) _
                + 1.8916492152911357E-08 * Pow(Convert.ToDouble(P), 3) _
                + 1.7888477321073031E-12 * Pow(Convert.ToDouble(P), 4) _
                - 0.0796464736834613 * Convert.ToDouble(T) _
                - 0.0007639769144692769 * Convert.ToDouble(P) * Convert.ToDouble(T) _
                - 4.865768414393132E-07 * Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) _
                - 5.5725080173698327E-11 * Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) _
                + 0.0004111389096537404 * Pow(Convert.ToDouble(T), 2) _
                + 1.956090014628235E-06 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 2) _
                + 6.626464916333131E-10 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 2) _
                - 9.30738694702395E-07 * Pow(Convert.ToDouble(T), 3) _
                - 1.8057778716696055E-09 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 3) _
                + 7.807285689778425E-10 * Pow(Convert.ToDouble(T), 4)

            ElseIf P >= Me.GasValidityRange2.LowerBounds And P <= Me.GasValidityRange2.UpperBounds Then
                ' Band 2, degree 7, 36 terms: the P-only terms run to P^7 and the T-only terms to
                ' T^7, with mixed terms filling every i + j up to 7.
                Return 1535.2487104479392 _
                + 3.1489126489196164 * Convert.ToDouble(P) _
                + 0.002319600226661128 * Pow(Convert.ToDouble(P), 2) _
                + 7.473941038293372E-07 * Pow(Convert.ToDouble(P), 3) _
                + 1.1747415668166967E-10 * Pow(Convert.ToDouble(P), 4) _
                + 4.566975734494675E-15 * Pow(Convert.ToDouble(P), 5) _
                + 1.3092061580988631E-18 * Pow(Convert.ToDouble(P), 6) _
                - 3.890268854306066E-23 * Pow(Convert.ToDouble(P), 7) _
                - 29.258771841796126 * Convert.ToDouble(T) _
                - 0.048369783051850676 * Convert.ToDouble(P) * Convert.ToDouble(T) _
                - 2.861847398292897E-05 * Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) _
                - 7.2290154890396225E-09 * Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) _
                - 7.863816440858922E-13 * Pow(Convert.ToDouble(P), 4) * Convert.ToDouble(T) _
                - 3.827787403896126E-17 * Pow(Convert.ToDouble(P), 5) * Convert.ToDouble(T) _
                - 2.3968850129718487E-21 * Pow(Convert.ToDouble(P), 6) * Convert.ToDouble(T) _
                + 0.2357779603273699 * Pow(Convert.ToDouble(T), 2) _
                + 0.00031034816439356197 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 2) _
                + 1.410627469776706E-07 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 2) _
                + 2.5872126674545165E-11 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 2) _
                + 1.8529691540343108E-15 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 2) _
                + 6.026086378137262E-20 * Pow(Convert.ToDouble(P), 5) * Pow(Convert.ToDouble(T), 2) _
                - 0.0010419177041888863 * Pow(Convert.ToDouble(T), 3) _
                - 1.0542288885676014E-06 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 3) _
                - 3.455929535795936E-10 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 3) _
                - 4.0966647927354896E-14 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 3) _
                - 1.5225861499434137E-18 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 3) _
                + 2.7282364381026013E-06 * Pow(Convert.ToDouble(T), 4) _
                + 1.9955764124485214E-09 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 4) _
                + 4.20317196047504E-13 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 4) _
                + 2.440619834510641E-17 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 4) _
                - 4.234728709448236E-09 * Pow(Convert.ToDouble(T), 5) _
                - 1.994731207386991E-12 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 5) _
                - 2.0324637683637418E-16 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 5) _
                + 3.609107490325506E-12 * Pow(Convert.ToDouble(T), 6) _
                + 8.227903144628226E-16 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 6) _
                - 1.3034276407564026E-15 * Pow(Convert.ToDouble(T), 7)

            ElseIf P >= Me.GasValidityRange3.LowerBounds And P <= Me.GasValidityRange3.UpperBounds Then
                ' Band 3, degree 8, 45 terms. The T-only terms alone show the cancellation
                ' involved: at T = 300, -483.5483227565819·T is about -145064.5,
                ' 4.526073519984381·T² about +407346.6 and -0.023410101440443167·T³ about
                ' -632072.7, all far larger than the constant 21481.015536033538, so the result is
                ' a small difference of large Double values.
                Return 21481.015536033538 _
                + 39.15464880934156 * Convert.ToDouble(P) _
                + 0.01833250608587094 * Pow(Convert.ToDouble(P), 2) _
                + 5.303222634812225E-06 * Pow(Convert.ToDouble(P), 3) _
                + 8.64188260176423E-10 * Pow(Convert.ToDouble(P), 4) _
                - 6.933083840568464E-15 * Pow(Convert.ToDouble(P), 5) _
                - 2.189347471905023E-17 * Pow(Convert.ToDouble(P), 6) _
                + 1.2459475451260304E-20 * Pow(Convert.ToDouble(P), 7) _
                - 1.4397347449870335E-24 * Pow(Convert.ToDouble(P), 8) _
                - 483.5483227565819 * Convert.ToDouble(T) _
                - 0.6627252905740346 * Convert.ToDouble(P) * Convert.ToDouble(T) _
                - 0.00026964585435812076 * Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) _
                - 6.352979958014991E-08 * Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) _
                - 6.2977908824674025E-12 * Pow(Convert.ToDouble(P), 4) * Convert.ToDouble(T) _
                + 6.041925811316376E-16 * Pow(Convert.ToDouble(P), 5) * Convert.ToDouble(T) _
                - 2.854845231946151E-19 * Pow(Convert.ToDouble(P), 6) * Convert.ToDouble(T) _
                + 2.5104173807407307E-23 * Pow(Convert.ToDouble(P), 7) * Convert.ToDouble(T) _
                + 4.526073519984381 * Pow(Convert.ToDouble(T), 2) _
                + 0.004805042251292582 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 2) _
                + 1.6372195955746824E-06 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 2) _
                + 2.865676596348567E-10 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 2) _
                + 1.1063855667164331E-14 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 2) _
                + 2.4321550406916203E-18 * Pow(Convert.ToDouble(P), 5) * Pow(Convert.ToDouble(T), 2) _
                - 9.999386187939016E-23 * Pow(Convert.ToDouble(P), 6) * Pow(Convert.ToDouble(T), 2) _
                - 0.023410101440443167 * Pow(Convert.ToDouble(T), 3) _
                - 1.928394280437575E-05 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 3) _
                - 5.1868402557346835E-09 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 3) _
                - 5.858384020789004E-13 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 3) _
                - 3.0033602002649894E-17 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 3) _
                - 6.706796792890359E-22 * Pow(Convert.ToDouble(P), 5) * Pow(Convert.ToDouble(T), 3) _
                + 7.385861593596016E-05 * Pow(Convert.ToDouble(T), 4) _
                + 4.6047215383675155E-08 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 4) _
                + 8.902089210156517E-12 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 4) _
                + 6.557596609195615E-16 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 4) _
                + 1.706813706270436E-20 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 4) _
                - 1.4621840406041103E-07 * Pow(Convert.ToDouble(T), 5) _
                - 6.497249253171806E-11 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 5) _
                - 8.065540227769919E-15 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 5) _
                - 2.9264598354120127E-19 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 5) _
                + 1.7762268694206102E-10 * Pow(Convert.ToDouble(T), 6) _
                + 5.0218510686554225E-14 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 6) _
                + 3.017691122669374E-18 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 6) _
                - 1.2120910390719225E-13 * Pow(Convert.ToDouble(T), 7) _
                - 1.6421895538383493E-17 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 7) _
                + 3.5617941095049E-17 * Pow(Convert.ToDouble(T), 8)

            Else

                ' Out-of-band pressures end here, exactly as in the other gas functions.
                Return Decimal.MaxValue

            End If

        End Function

        ''' <summary>
        ''' Bands 1 and 2 are inline polynomials of total degree 4 and 8, while band 3 is handed to
        ''' AlgorithmsWrapper.IsoButane_Hg3. All three branches sit behind the same validity check
        ''' and band order, so the wrapper is reached only for valid P above the 280 psi edge
        ''' through 370 psi.
        ''' </summary>
        Public Overrides Function EnthalpyGas(P As Decimal, T As Decimal) As Decimal

            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue

            If P >= Me.GasValidityRange1.LowerBounds And P <= Me.GasValidityRange1.UpperBounds Then
                ' Band 1, degree 4, 15 terms, with coefficients printed to about 12 significant
                ' figures rather than the 17 used in most other fits; keep them exactly as
                ' written, since retyping them changes the Double values.
                Return 235.929463528 _
                - 0.474797466886 * Convert.ToDouble(P) _
                - 0.000187383807271 * Pow(Convert.ToDouble(P), 2) _
                - 3.03099614323E-08 * Pow(Convert.ToDouble(P), 3) _
                + 1.4841981572E-12 * Pow(Convert.ToDouble(P), 4) _
                + 1.24254308671 * Convert.ToDouble(T) _
                + 0.00332035309739 * Convert.ToDouble(P) * Convert.ToDouble(T) _
                + 9.979494082729999E-07 * Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) _
                + 7.940318454489999E-11 * Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) _
                - 0.00219709150974 * Pow(Convert.ToDouble(T), 2) _
                - 8.37126180063E-06 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 2) _
                - 1.34993475961E-09 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 2) _
                + 9.30630416935E-06 * Pow(Convert.ToDouble(T), 3) _
                + 7.32047298743E-09 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 3) _
                - 7.094323579910001E-09 * Pow(Convert.ToDouble(T), 4)

            ElseIf P >= Me.GasValidityRange2.LowerBounds And P <= Me.GasValidityRange2.UpperBounds Then
                ' Band 2, degree 8, 45 terms; its P-only series runs to P^8 with coefficient
                ' 6.5494290119E-27 and its T-only series to T^8 with -1.2447674928300001E-17.
                Return -6814.27186927 _
                - 14.4149022972 * Convert.ToDouble(P) _
                - 0.0105171701035 * Pow(Convert.ToDouble(P), 2) _
                - 3.77487765439E-06 * Pow(Convert.ToDouble(P), 3) _
                - 7.4289521831E-10 * Pow(Convert.ToDouble(P), 4) _
                - 5.76095698588E-14 * Pow(Convert.ToDouble(P), 5) _
                + 8.93490221419E-19 * Pow(Convert.ToDouble(P), 6) _
                - 5.75858858966E-22 * Pow(Convert.ToDouble(P), 7) _
                + 6.5494290119E-27 * Pow(Convert.ToDouble(P), 8) _
                + 149.267714529 * Convert.ToDouble(T) _
                + 0.251274172161 * Convert.ToDouble(P) * Convert.ToDouble(T) _
                + 0.000154874568219 * Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) _
                + 4.592702836E-08 * Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) _
                + 6.88072574408E-12 * Pow(Convert.ToDouble(P), 4) * Convert.ToDouble(T) _
                + 3.4545324883E-16 * Pow(Convert.ToDouble(P), 5) * Convert.ToDouble(T) _
                + 5.442448282089999E-21 * Pow(Convert.ToDouble(P), 6) * Convert.ToDouble(T) _
                + 1.30299963684E-24 * Pow(Convert.ToDouble(P), 7) * Convert.ToDouble(T) _
                - 1.3492759961 * Pow(Convert.ToDouble(T), 2) _
                - 0.00188395960194 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 2) _
                - 9.497802707749999E-07 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 2) _
                - 2.21422711496E-10 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 2) _
                - 2.34432866578E-14 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 2) _
                - 7.46659753203E-19 * Pow(Convert.ToDouble(P), 5) * Pow(Convert.ToDouble(T), 2) _
                - 1.82290903389E-23 * Pow(Convert.ToDouble(P), 6) * Pow(Convert.ToDouble(T), 2) _
                + 0.00695203807991 * Pow(Convert.ToDouble(T), 3) _
                + 7.832194722129999E-06 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 3) _
                + 3.0952769643100004E-09 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 3) _
                + 5.27696770707E-13 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 3) _
                + 3.51325877464E-17 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 3) _
                + 6.02355862379E-22 * Pow(Convert.ToDouble(P), 5) * Pow(Convert.ToDouble(T), 3) _
                - 2.21801437835E-05 * Pow(Convert.ToDouble(T), 4) _
                - 1.94526099193E-08 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 4) _
                - 5.6403875830899994E-12 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 4) _
                - 6.21518433085E-16 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 4) _
                - 1.97747124122E-20 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 4) _
                + 4.4948659503100005E-08 * Pow(Convert.ToDouble(T), 5) _
                + 2.88223981004E-11 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 5) _
                + 5.440151645E-15 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 5) _
                + 2.89891261186E-19 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 5) _
                - 5.6494690554E-11 * Pow(Convert.ToDouble(T), 6) _
                - 2.3564852080900002E-14 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 6) _
                - 2.16782688331E-18 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 6) _
                + 4.0255011757699996E-14 * Pow(Convert.ToDouble(T), 7) _
                + 8.194995819240001E-18 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 7) _
                - 1.2447674928300001E-17 * Pow(Convert.ToDouble(T), 8)

            ElseIf P >= Me.GasValidityRange3.LowerBounds And P <= Me.GasValidityRange3.UpperBounds Then

                ' Band 3 passes P and T to AlgorithmsWrapper.IsoButane_Hg3 as Double and converts
                ' its Double answer to the Decimal return type; nothing here checks that answer,
                ' so it is returned as the wrapper gives it.
                Return AlgorithmsWrapper.IsoButane_Hg3(Convert.ToDouble(P), Convert.ToDouble(T))
            Else

                ' Reached for pressures outside all three gas bands; the wrapper is never called
                ' in that case.
                Return Decimal.MaxValue

            End If


        End Function

        ''' <summary>
        ''' Holds the deepest fits in the file after the band-3 K-factor: total degree 11 in bands 1
        ''' and 3, and 8 in band 2. The band order and sentinel handling match the other gas
        ''' functions.
        ''' </summary>
        Public Overrides Function EntropyGas(P As Decimal, T As Decimal) As Decimal

            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue

            If P >= Me.GasValidityRange1.LowerBounds And P <= Me.GasValidityRange1.UpperBounds Then
                ' Band 1 has all 78 terms of a degree-11 surface, (11+1)(11+2)/2 = 78, even though
                ' it covers the lowest pressures. High powers dominate quickly: at T = 300 the
                ' lone T^11 term alone is about -9.988945753205624E-25 × 1.77147E27, roughly
                ' -1769.5, so one misplaced coefficient or power at this depth can swamp the
                ' result.
                Return 2019.7482195439356 _
                - 19.510004609206188 * Convert.ToDouble(P) _
                - 0.08797589916967313 * Pow(Convert.ToDouble(P), 2) _
                - 0.0001734833433255449 * Pow(Convert.ToDouble(P), 3) _
                + 2.5631711911608087E-08 * Pow(Convert.ToDouble(P), 4) _
                - 8.755598970604034E-10 * Pow(Convert.ToDouble(P), 5) _
                + 5.323762985445102E-12 * Pow(Convert.ToDouble(P), 6) _
                - 1.9716277607846523E-14 * Pow(Convert.ToDouble(P), 7) _
                + 5.075853925243218E-17 * Pow(Convert.ToDouble(P), 8) _
                - 8.28380325846666E-20 * Pow(Convert.ToDouble(P), 9) _
                + 7.766163388723465E-23 * Pow(Convert.ToDouble(P), 10) _
                - 3.193417938920778E-26 * Pow(Convert.ToDouble(P), 11) _
                - 72.84945696209525 * Convert.ToDouble(T) _
                + 0.6000257306072919 * Convert.ToDouble(P) * Convert.ToDouble(T) _
                + 0.0024452689615414055 * Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) _
                + 3.826150253316824E-06 * Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) _
                + 1.365703525450221E-09 * Pow(Convert.ToDouble(P), 4) * Convert.ToDouble(T) _
                - 1.28808468305732E-12 * Pow(Convert.ToDouble(P), 5) * Convert.ToDouble(T) _
                - 3.585553246448706E-15 * Pow(Convert.ToDouble(P), 6) * Convert.ToDouble(T) _
                + 1.7020114119350235E-18 * Pow(Convert.ToDouble(P), 7) * Convert.ToDouble(T) _
                - 6.834987745250075E-21 * Pow(Convert.ToDouble(P), 8) * Convert.ToDouble(T) _
                + 1.0102126781325976E-23 * Pow(Convert.ToDouble(P), 9) * Convert.ToDouble(T) _
                - 5.017393238776041E-27 * Pow(Convert.ToDouble(P), 10) * Convert.ToDouble(T) _
                + 1.1961410266204988 * Pow(Convert.ToDouble(T), 2) _
                - 0.008234177955818484 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 2) _
                - 2.9704136824212488E-05 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 2) _
                - 3.815803458520053E-08 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 2) _
                - 7.74139261200971E-12 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 2) _
                + 1.6730929321708542E-14 * Pow(Convert.ToDouble(P), 5) * Pow(Convert.ToDouble(T), 2) _
                + 1.864178772340079E-17 * Pow(Convert.ToDouble(P), 6) * Pow(Convert.ToDouble(T), 2) _
                + 6.88042146244692E-21 * Pow(Convert.ToDouble(P), 7) * Pow(Convert.ToDouble(T), 2) _
                - 6.670973916891214E-24 * Pow(Convert.ToDouble(P), 8) * Pow(Convert.ToDouble(T), 2) _
                + 6.9136140656971815E-28 * Pow(Convert.ToDouble(P), 9) * Pow(Convert.ToDouble(T), 2) _
                - 0.01179277789160238 * Pow(Convert.ToDouble(T), 3) _
                + 6.623982823538112E-05 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 3) _
                + 2.078142556422687E-07 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 3) _
                + 2.1197007026068816E-10 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 3) _
                + 9.32828986400941E-15 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 3) _
                - 9.225449541230178E-17 * Pow(Convert.ToDouble(P), 5) * Pow(Convert.ToDouble(T), 3) _
                - 6.367563543313265E-20 * Pow(Convert.ToDouble(P), 6) * Pow(Convert.ToDouble(T), 3) _
                - 1.885144902086353E-24 * Pow(Convert.ToDouble(P), 7) * Pow(Convert.ToDouble(T), 3) _
                + 5.200682047708991E-27 * Pow(Convert.ToDouble(P), 8) * Pow(Convert.ToDouble(T), 3) _
                + 7.757847743630942E-05 * Pow(Convert.ToDouble(T), 4) _
                - 3.4529899697089337E-07 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 4) _
                - 9.209152148272987E-10 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 4) _
                - 7.101931417928556E-13 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 4) _
                + 7.773399340995372E-17 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 4) _
                + 2.682601733634157E-19 * Pow(Convert.ToDouble(P), 5) * Pow(Convert.ToDouble(T), 4) _
                + 9.377473983734647E-23 * Pow(Convert.ToDouble(P), 6) * Pow(Convert.ToDouble(T), 4) _
                - 5.484321270754199E-27 * Pow(Convert.ToDouble(P), 7) * Pow(Convert.ToDouble(T), 4) _
                - 3.5755698591515976E-07 * Pow(Convert.ToDouble(T), 5) _
                + 1.2158326481668759E-09 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 5) _
                + 2.6729781648114717E-12 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 5) _
                + 1.4454916423464646E-15 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 5) _
                - 3.612514078860904E-19 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 5) _
                - 3.8934089469592834E-22 * Pow(Convert.ToDouble(P), 5) * Pow(Convert.ToDouble(T), 5) _
                - 4.90554299139884E-26 * Pow(Convert.ToDouble(P), 6) * Pow(Convert.ToDouble(T), 5) _
                + 1.1781001343076988E-09 * Pow(Convert.ToDouble(T), 6) _
                - 2.9186689035135647E-12 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 6) _
                - 5.060585097560766E-15 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 6) _
                - 1.6897650731895591E-18 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 6) _
                + 6.0833505030354135E-22 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 6) _
                + 2.2195071549574504E-25 * Pow(Convert.ToDouble(P), 5) * Pow(Convert.ToDouble(T), 6) _
                - 2.774709672585763E-12 * Pow(Convert.ToDouble(T), 7) _
                + 4.6934675431235695E-15 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 7) _
                + 5.988630735490192E-18 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 7) _
                + 9.581148386977662E-22 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 7) _
                - 3.7389567255089787E-25 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 7) _
                + 4.5775199972619966E-15 * Pow(Convert.ToDouble(T), 8) _
                - 4.801909514935228E-18 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 8) _
                - 3.9795820155140555E-21 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 8) _
                - 1.4559299915292677E-25 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 8) _
                - 5.037009814555747E-18 * Pow(Convert.ToDouble(T), 9) _
                + 2.7867175743035382E-21 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 9) _
                + 1.1118035017741827E-24 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 9) _
                + 3.326745560026164E-21 * Pow(Convert.ToDouble(T), 10) _
                - 6.801819992771304E-25 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 10) _
                - 9.988945753205624E-25 * Pow(Convert.ToDouble(T), 11)

            ElseIf P >= Me.GasValidityRange2.LowerBounds And P <= Me.GasValidityRange2.UpperBounds Then
                ' Band 2, degree 8, 45 terms, with coefficients printed to about 12 figures like
                ' the band-2 enthalpy fit, unlike bands 1 and 3 of this method.
                Return -23.4561024275 _
                - 0.0481993742907 * Convert.ToDouble(P) _
                - 2.89514383029E-05 * Pow(Convert.ToDouble(P), 2) _
                - 1.35737308517E-08 * Pow(Convert.ToDouble(P), 3) _
                + 1.03483705746E-12 * Pow(Convert.ToDouble(P), 4) _
                - 1.9411917147E-15 * Pow(Convert.ToDouble(P), 5) _
                + 6.92415352752E-19 * Pow(Convert.ToDouble(P), 6) _
                - 1.5141062026700002E-22 * Pow(Convert.ToDouble(P), 7) _
                + 1.4240375425000002E-26 * Pow(Convert.ToDouble(P), 8) _
                + 0.504975340892 * Convert.ToDouble(T) _
                + 0.000802660819388 * Convert.ToDouble(P) * Convert.ToDouble(T) _
                + 4.5469456121699997E-07 * Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) _
                + 1.2516787696700002E-10 * Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) _
                + 1.75886883905E-14 * Pow(Convert.ToDouble(P), 4) * Convert.ToDouble(T) _
                + 9.08351242718E-19 * Pow(Convert.ToDouble(P), 5) * Convert.ToDouble(T) _
                - 2.2487244154599997E-23 * Pow(Convert.ToDouble(P), 6) * Convert.ToDouble(T) _
                + 5.6998488753100004E-27 * Pow(Convert.ToDouble(P), 7) * Convert.ToDouble(T) _
                - 0.00445058692728 * Pow(Convert.ToDouble(T), 2) _
                - 5.9064063060999996E-06 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 2) _
                - 2.75237564553E-09 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 2) _
                - 5.97799487331E-13 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 2) _
                - 6.001375969440001E-17 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 2) _
                - 1.6847946052199999E-21 * Pow(Convert.ToDouble(P), 5) * Pow(Convert.ToDouble(T), 2) _
                - 2.81570530821E-26 * Pow(Convert.ToDouble(P), 6) * Pow(Convert.ToDouble(T), 2) _
                + 2.25312956689E-05 * Pow(Convert.ToDouble(T), 3) _
                + 2.41334431184E-08 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 3) _
                + 8.85845643506E-12 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 3) _
                + 1.4135943693E-15 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 3) _
                + 8.891043094549999E-20 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 3) _
                + 1.2807089015399998E-24 * Pow(Convert.ToDouble(P), 5) * Pow(Convert.ToDouble(T), 3) _
                - 7.082795498680001E-08 * Pow(Convert.ToDouble(T), 4) _
                - 5.89922027737E-11 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 4) _
                - 1.59555712886E-14 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 4) _
                - 1.65144007946E-18 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 4) _
                - 4.92008277707E-23 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 4) _
                + 1.41516701035E-10 * Pow(Convert.ToDouble(T), 5) _
                + 8.61338375268E-14 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 5) _
                + 1.52224533681E-17 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 5) _
                + 7.632181977870001E-22 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 5) _
                - 1.75476054313E-13 * Pow(Convert.ToDouble(T), 6) _
                - 6.947415405540001E-17 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 6) _
                - 6.0031209046199995E-21 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 6) _
                + 1.23432833126E-16 * Pow(Convert.ToDouble(T), 7) _
                + 2.3858386677799997E-20 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 7) _
                - 3.77029853396E-20 * Pow(Convert.ToDouble(T), 8)

            ElseIf P >= Me.GasValidityRange3.LowerBounds And P <= Me.GasValidityRange3.UpperBounds Then
                ' Band 3 repeats the 78-term degree-11 layout of band 1 with its own coefficients;
                ' its P-only series ends in -8.308744022468753E-35 times P^11 and its T-only
                ' series in 4.8638307209906764E-26 times T^11.
                Return -1541.044061632115 _
                - 4.93427463254616 * Convert.ToDouble(P) _
                - 0.003724806576413945 * Pow(Convert.ToDouble(P), 2) _
                - 1.1173585672960931E-06 * Pow(Convert.ToDouble(P), 3) _
                - 3.8259306844310034E-10 * Pow(Convert.ToDouble(P), 4) _
                - 7.593815342057642E-14 * Pow(Convert.ToDouble(P), 5) _
                + 3.067483184085191E-17 * Pow(Convert.ToDouble(P), 6) _
                + 3.256014274219392E-21 * Pow(Convert.ToDouble(P), 7) _
                - 2.832493475526347E-24 * Pow(Convert.ToDouble(P), 8) _
                - 1.2778120353674091E-27 * Pow(Convert.ToDouble(P), 9) _
                + 6.985817574816218E-31 * Pow(Convert.ToDouble(P), 10) _
                - 8.308744022468753E-35 * Pow(Convert.ToDouble(P), 11) _
                + 52.29556197125654 * Convert.ToDouble(T) _
                + 0.12636452583725205 * Convert.ToDouble(P) * Convert.ToDouble(T) _
                + 7.506578580037917E-05 * Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) _
                + 2.5063539299461346E-08 * Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) _
                + 5.93932228254426E-12 * Pow(Convert.ToDouble(P), 4) * Convert.ToDouble(T) _
                + 1.8186863221098743E-16 * Pow(Convert.ToDouble(P), 5) * Convert.ToDouble(T) _
                - 3.4734626885144057E-19 * Pow(Convert.ToDouble(P), 6) * Convert.ToDouble(T) _
                + 4.5104674247317654E-23 * Pow(Convert.ToDouble(P), 7) * Convert.ToDouble(T) _
                + 7.21350405825012E-26 * Pow(Convert.ToDouble(P), 8) * Convert.ToDouble(T) _
                - 2.5937289012202814E-29 * Pow(Convert.ToDouble(P), 9) * Convert.ToDouble(T) _
                + 2.6388486783627286E-33 * Pow(Convert.ToDouble(P), 10) * Convert.ToDouble(T) _
                - 0.7576045827383007 * Pow(Convert.ToDouble(T), 2) _
                - 0.0013910597503763087 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 2) _
                - 7.167731613612276E-07 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 2) _
                - 2.1939439617999136E-10 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 2) _
                - 3.309917655972202E-14 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 2) _
                + 3.05349777259258E-18 * Pow(Convert.ToDouble(P), 5) * Pow(Convert.ToDouble(T), 2) _
                + 6.639443304853686E-22 * Pow(Convert.ToDouble(P), 6) * Pow(Convert.ToDouble(T), 2) _
                - 1.331292815269508E-24 * Pow(Convert.ToDouble(P), 7) * Pow(Convert.ToDouble(T), 2) _
                + 3.546155487086393E-28 * Pow(Convert.ToDouble(P), 8) * Pow(Convert.ToDouble(T), 2) _
                - 3.1244132161807396E-32 * Pow(Convert.ToDouble(P), 9) * Pow(Convert.ToDouble(T), 2) _
                + 0.006219906286397157 * Pow(Convert.ToDouble(T), 3) _
                + 8.970489868147635E-06 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 3) _
                + 4.045793234917823E-09 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 3) _
                + 1.0108303350215448E-12 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 3) _
                + 7.725255542797488E-17 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 3) _
                - 1.1657332305620207E-20 * Pow(Convert.ToDouble(P), 5) * Pow(Convert.ToDouble(T), 3) _
                + 1.1445592727010913E-23 * Pow(Convert.ToDouble(P), 6) * Pow(Convert.ToDouble(T), 3) _
                - 2.267821456481938E-27 * Pow(Convert.ToDouble(P), 7) * Pow(Convert.ToDouble(T), 3) _
                + 1.7054084587150694E-31 * Pow(Convert.ToDouble(P), 8) * Pow(Convert.ToDouble(T), 3) _
                - 3.2706836028716425E-05 * Pow(Convert.ToDouble(T), 4) _
                - 3.7807536229410054E-08 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 4) _
                - 1.4486218013997453E-11 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 4) _
                - 2.6666698423561812E-15 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 4) _
                - 8.358489820241131E-20 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 4) _
                - 5.500624434332366E-23 * Pow(Convert.ToDouble(P), 5) * Pow(Convert.ToDouble(T), 4) _
                + 5.873640132627949E-27 * Pow(Convert.ToDouble(P), 6) * Pow(Convert.ToDouble(T), 4) _
                - 3.6702936241998902E-31 * Pow(Convert.ToDouble(P), 7) * Pow(Convert.ToDouble(T), 4) _
                + 1.170731484292365E-07 * Pow(Convert.ToDouble(T), 5) _
                + 1.0862568540305744E-10 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 5) _
                + 3.354022616864202E-14 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 5) _
                + 4.223611402830514E-18 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 5) _
                + 3.202895727122793E-22 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 5) _
                + 1.1491427216226E-26 * Pow(Convert.ToDouble(P), 5) * Pow(Convert.ToDouble(T), 5) _
                - 4.467595531572926E-32 * Pow(Convert.ToDouble(P), 6) * Pow(Convert.ToDouble(T), 5) _
                - 2.93090662254385E-10 * Pow(Convert.ToDouble(T), 6) _
                - 2.1424031940172036E-13 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 6) _
                - 5.0057463752328934E-17 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 6) _
                - 4.770010952974678E-21 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 6) _
                - 2.359906723129212E-25 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 6) _
                - 3.326508193744022E-30 * Pow(Convert.ToDouble(P), 5) * Pow(Convert.ToDouble(T), 6) _
                + 5.146888813388513E-13 * Pow(Convert.ToDouble(T), 7) _
                + 2.8511427616542685E-16 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 7) _
                + 4.7884483832782355E-20 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 7) _
                + 3.053188696121657E-24 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 7) _
                + 7.149073569888056E-29 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 7) _
                - 6.21882349520547E-16 * Pow(Convert.ToDouble(T), 8) _
                - 2.4577565224261204E-19 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 8) _
                - 2.6617745750072956E-23 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 8) _
                - 8.430250843022683E-28 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 8) _
                + 4.930617379255929E-19 * Pow(Convert.ToDouble(T), 9) _
                + 1.241765815861147E-22 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 9) _
                + 6.539277827856031E-27 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 9) _
                - 2.312033129921587E-22 * Pow(Convert.ToDouble(T), 10) _
                - 2.7957574358915733E-26 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 10) _
                + 4.8638307209906764E-26 * Pow(Convert.ToDouble(T), 11)
            Else
                ' Sentinel for a pressure outside every gas band.
                Return Decimal.MaxValue
            End If

        End Function

        ''' <summary>
        ''' Has the widest spread of fit depth in the file: degree 3 in band 1, 7 in band 2 and 12
        ''' in band 3. Dispatch and sentinel rules are the same as in the other gas functions.
        ''' </summary>
        Public Overrides Function KFactorGas(P As Decimal, T As Decimal) As Decimal

            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue

            If P >= Me.GasValidityRange1.LowerBounds And P <= Me.GasValidityRange1.UpperBounds Then
                ' Band 1 is a full cubic: ten terms covering every P^i T^j with i + j at most 3,
                ' starting from the constant 1.4887637239518074.
                Return 1.4887637239518074 _
                + 0.0015336527844227246 * Convert.ToDouble(P) _
                + 4.865394096138066E-07 * Pow(Convert.ToDouble(P), 2) _
                + 7.184061652364823E-11 * Pow(Convert.ToDouble(P), 3) _
                - 0.0031055700167681908 * Convert.ToDouble(T) _
                - 7.973208805731728E-06 * Convert.ToDouble(P) * Convert.ToDouble(T) _
                - 1.4100790789569912E-09 * Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) _
                + 8.412811268777032E-06 * Pow(Convert.ToDouble(T), 2) _
                + 1.0723325400201078E-08 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 2) _
                - 8.192576087714917E-09 * Pow(Convert.ToDouble(T), 3)

            ElseIf P >= Me.GasValidityRange2.LowerBounds And P <= Me.GasValidityRange2.UpperBounds Then
                ' Band 2 has 36 terms, the full count for degree 7 since (7+1)(7+2)/2 = 36.
                Return 89.4875756040906 _
                + 0.1577437827284142 * Convert.ToDouble(P) _
                + 0.00010151957399955802 * Pow(Convert.ToDouble(P), 2) _
                + 3.130987840960655E-08 * Pow(Convert.ToDouble(P), 3) _
                + 5.2331149285994434E-12 * Pow(Convert.ToDouble(P), 4) _
                + 2.4044594174816387E-16 * Pow(Convert.ToDouble(P), 5) _
                + 6.867792348779487E-20 * Pow(Convert.ToDouble(P), 6) _
                - 2.332639793063502E-24 * Pow(Convert.ToDouble(P), 7) _
                - 1.6414500470848656 * Convert.ToDouble(T) _
                - 0.0024139669108606673 * Convert.ToDouble(P) * Convert.ToDouble(T) _
                - 1.267117291907361E-06 * Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) _
                - 3.100455453126869E-10 * Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) _
                - 3.5867989919568094E-14 * Pow(Convert.ToDouble(P), 4) * Convert.ToDouble(T) _
                - 2.0324780921243326E-18 * Pow(Convert.ToDouble(P), 5) * Convert.ToDouble(T) _
                - 1.1835847585324982E-22 * Pow(Convert.ToDouble(P), 6) * Convert.ToDouble(T) _
                + 0.012933928169538629 * Pow(Convert.ToDouble(T), 2) _
                + 1.531535457623534E-05 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 2) _
                + 6.301743193781248E-09 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 2) _
                + 1.1330411585024942E-12 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 2) _
                + 8.710145409411251E-17 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 2) _
                + 3.1331329369420313E-21 * Pow(Convert.ToDouble(P), 5) * Pow(Convert.ToDouble(T), 2) _
                - 5.604929595683762E-05 * Pow(Convert.ToDouble(T), 3) _
                - 5.150119312863435E-08 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 3) _
                - 1.5565789586537788E-11 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 3) _
                - 1.8315590809476605E-15 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 3) _
                - 7.338381054784576E-20 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 3) _
                + 1.4428381667258883E-07 * Pow(Convert.ToDouble(T), 4) _
                + 9.672403253476132E-11 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 4) _
                + 1.909233177077821E-14 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 4) _
                + 1.113733282833682E-18 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 4) _
                - 2.206847253787562E-10 * Pow(Convert.ToDouble(T), 5) _
                - 9.615093654789579E-14 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 5) _
                - 9.316978830446147E-18 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 5) _
                + 1.8574389125942718E-13 * Pow(Convert.ToDouble(T), 6) _
                + 3.952890579560173E-17 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 6) _
                - 6.638544998326722E-17 * Pow(Convert.ToDouble(T), 7)

            ElseIf P >= Me.GasValidityRange3.LowerBounds And P <= Me.GasValidityRange3.UpperBounds Then
                Return 88045.41596722807 _
                + 9.09468433840567 * Convert.ToDouble(P) _
                + 0.04502989495786916 * Pow(Convert.ToDouble(P), 2) _
                + 4.456560292571549E-05 * Pow(Convert.ToDouble(P), 3) _
                + 2.3492956858676226E-09 * Pow(Convert.ToDouble(P), 4) _
                - 3.6934583026456065E-12 * Pow(Convert.ToDouble(P), 5) _
                + 5.285084446678711E-16 * Pow(Convert.ToDouble(P), 6) _
                + 1.0463881280725971E-18 * Pow(Convert.ToDouble(P), 7) _
                + 3.150614604417686E-22 * Pow(Convert.ToDouble(P), 8) _
                - 2.19632996940963E-26 * Pow(Convert.ToDouble(P), 9) _
                + 3.6646949043979786E-29 * Pow(Convert.ToDouble(P), 10) _
                + 5.381232385435243E-32 * Pow(Convert.ToDouble(P), 11) _
                - 1.9820570226216074E-35 * Pow(Convert.ToDouble(P), 12) _
                - 1771.7808603130754 * Convert.ToDouble(T) _
                - 0.44972503419933146 * Convert.ToDouble(P) * Convert.ToDouble(T) _
                - 0.0013410032110644946 * Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) _
                - 5.399869383179746E-07 * Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) _
                - 6.0900088177838035E-12 * Pow(Convert.ToDouble(P), 4) * Convert.ToDouble(T) _
                + 1.7040187803485708E-14 * Pow(Convert.ToDouble(P), 5) * Convert.ToDouble(T) _
                - 2.5258947472510266E-17 * Pow(Convert.ToDouble(P), 6) * Convert.ToDouble(T) _
                - 1.867719898021232E-20 * Pow(Convert.ToDouble(P), 7) * Convert.ToDouble(T) _
                - 3.895726522529587E-24 * Pow(Convert.ToDouble(P), 8) * Convert.ToDouble(T) _
                - 1.3761644809515015E-27 * Pow(Convert.ToDouble(P), 9) * Convert.ToDouble(T) _
                - 2.542768111709204E-30 * Pow(Convert.ToDouble(P), 10) * Convert.ToDouble(T) _
                + 9.050547346034362E-34 * Pow(Convert.ToDouble(P), 11) * Convert.ToDouble(T) _
                + 16.063243823373732 * Pow(Convert.ToDouble(T), 2) _
                + 0.008899785219191134 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 2) _
                + 1.188059799517679E-05 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 2) _
                + 3.0660351387417137E-09 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 2) _
                + 1.2585347501669411E-13 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 2) _
                + 2.4168589680799764E-16 * Pow(Convert.ToDouble(P), 5) * Pow(Convert.ToDouble(T), 2) _
                + 3.2896049111977374E-19 * Pow(Convert.ToDouble(P), 6) * Pow(Convert.ToDouble(T), 2) _
                + 1.4519793968557673E-22 * Pow(Convert.ToDouble(P), 7) * Pow(Convert.ToDouble(T), 2) _
                + 5.367943633479184E-26 * Pow(Convert.ToDouble(P), 8) * Pow(Convert.ToDouble(T), 2) _
                + 5.110558725271627E-29 * Pow(Convert.ToDouble(P), 9) * Pow(Convert.ToDouble(T), 2) _
                - 1.8361232090764315E-32 * Pow(Convert.ToDouble(P), 10) * Pow(Convert.ToDouble(T), 2) _
                - 0.09038900025164089 * Pow(Convert.ToDouble(T), 3) _
                - 7.041525654261439E-05 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 3) _
                - 5.244005575498524E-08 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 3) _
                - 1.148858149808186E-11 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 3) _
                - 3.0382325592533672E-15 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 3) _
                - 3.1857342220294064E-18 * Pow(Convert.ToDouble(P), 5) * Pow(Convert.ToDouble(T), 3) _
                - 2.0727588825555315E-21 * Pow(Convert.ToDouble(P), 6) * Pow(Convert.ToDouble(T), 3) _
                - 1.1288273527076499E-24 * Pow(Convert.ToDouble(P), 7) * Pow(Convert.ToDouble(T), 3) _
                - 6.491088127715596E-28 * Pow(Convert.ToDouble(P), 8) * Pow(Convert.ToDouble(T), 3) _
                + 2.224148575702542E-31 * Pow(Convert.ToDouble(P), 9) * Pow(Convert.ToDouble(T), 3) _
                + 0.000342403388982855 * Pow(Convert.ToDouble(T), 4) _
                + 2.8340393462862824E-07 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 4) _
                + 1.3263745138419614E-10 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 4) _
                + 4.1868251790129515E-14 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 4) _
                + 2.391707163298493E-17 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 4) _
                + 1.716772328531999E-20 * Pow(Convert.ToDouble(P), 5) * Pow(Convert.ToDouble(T), 4) _
                + 1.2957580240926895E-23 * Pow(Convert.ToDouble(P), 6) * Pow(Convert.ToDouble(T), 4) _
                + 6.115784958123886E-27 * Pow(Convert.ToDouble(P), 7) * Pow(Convert.ToDouble(T), 4) _
                - 1.7789842746310687E-30 * Pow(Convert.ToDouble(P), 8) * Pow(Convert.ToDouble(T), 4) _
                - 8.406240885266629E-07 * Pow(Convert.ToDouble(T), 5) _
                - 5.990287982081498E-10 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 5) _
                - 2.2485015621946372E-13 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 5) _
                - 1.5270897875116508E-16 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 5) _
                - 9.981411558485287E-20 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 5) _
                - 9.142232673350564E-23 * Pow(Convert.ToDouble(P), 5) * Pow(Convert.ToDouble(T), 5) _
                - 4.4137633874710494E-26 * Pow(Convert.ToDouble(P), 6) * Pow(Convert.ToDouble(T), 5) _
                + 9.582210427924628E-30 * Pow(Convert.ToDouble(P), 7) * Pow(Convert.ToDouble(T), 5) _
                + 1.0610016164332968E-09 * Pow(Convert.ToDouble(T), 6) _
                + 5.019140269592685E-13 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 6) _
                + 3.8031978421601384E-16 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 6) _
                + 4.389192496984445E-19 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 6) _
                + 4.290617356564451E-22 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 6) _
                + 2.3828348257162066E-25 * Pow(Convert.ToDouble(P), 5) * Pow(Convert.ToDouble(T), 6) _
                - 3.292438477711238E-29 * Pow(Convert.ToDouble(P), 6) * Pow(Convert.ToDouble(T), 6) _
                + 4.68299711956845E-13 * Pow(Convert.ToDouble(T), 7) _
                + 4.513817120768649E-16 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 7) _
                - 8.32851356494182E-19 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 7) _
                - 1.3913565548387043E-21 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 7) _
                - 9.342193775166118E-25 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 7) _
                + 5.4355548782809E-29 * Pow(Convert.ToDouble(P), 5) * Pow(Convert.ToDouble(T), 7) _
                - 4.4511471575290875E-15 * Pow(Convert.ToDouble(T), 8) _
                - 1.3658077820693436E-18 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 8) _
                + 2.5349805336063484E-21 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 8) _
                + 2.582517314617542E-24 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 8) _
                + 7.496468357223387E-29 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 8) _
                + 8.133973854594955E-18 * Pow(Convert.ToDouble(T), 9) _
                - 1.9409019400131126E-22 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 9) _
                - 4.509642953166973E-24 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 9) _
                - 6.666678166604329E-28 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 9) _
                - 7.068686963603173E-21 * Pow(Convert.ToDouble(T), 10) _
                + 3.2386406474595065E-24 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 10) _
                + 1.6354347921647762E-27 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 10) _
                + 2.2377440336875734E-24 * Pow(Convert.ToDouble(T), 11) _
                - 1.655300789558112E-27 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 11) _
                + 2.1872251659928174E-29 * Pow(Convert.ToDouble(T), 12)

            Else

                ' Out-of-band pressures get Decimal.MaxValue here, as in every gas fit.
                Return Decimal.MaxValue

            End If

        End Function

        ''' <summary>
        ''' Uses fits of degree 2, 4 and 6 in bands 1 to 3 with coefficients printed to about seven
        ''' figures; otherwise it follows the same validate, band-select and sentinel steps as the
        ''' other gas functions.
        ''' </summary>
        Public Overrides Function ViscosityGas(P As Decimal, T As Decimal) As Decimal

            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue

            If P >= Me.GasValidityRange1.LowerBounds And P <= Me.GasValidityRange1.UpperBounds Then
                ' Band 1 is a six-term quadratic with the same layout as band 1 of
                ' ConductivityGas. Worked T-only part at T = 300: 0.02836384·300 −
                ' 6.68034E-06·90000 = 8.509 − 0.601 = 7.908, before the constant -0.3463179 and
                ' the P terms are added.
                Return -0.3463179 _
                - 0.0005830487 * Convert.ToDouble(P) _
                + 3.8681199999999996E-07 * Pow(Convert.ToDouble(P), 2) _
                + 0.02836384 * Convert.ToDouble(T) _
                + 1.291274E-06 * Convert.ToDouble(P) * Convert.ToDouble(T) _
                - 6.68034E-06 * Pow(Convert.ToDouble(T), 2)

            ElseIf P >= Me.GasValidityRange2.LowerBounds And P <= Me.GasValidityRange2.UpperBounds Then
                ' Band 2, degree 4, 15 terms: P-only terms to P^4, then mixed terms down to the
                ' lone T^4 term.
                Return 3.737303 _
                + 0.006818035 * Convert.ToDouble(P) _
                + 3.655751E-06 * Pow(Convert.ToDouble(P), 2) _
                + 4.417504E-10 * Pow(Convert.ToDouble(P), 3) _
                + 3.4882960000000002E-15 * Pow(Convert.ToDouble(P), 4) _
                - 0.02100142 * Convert.ToDouble(T) _
                - 5.570718E-05 * Convert.ToDouble(P) * Convert.ToDouble(T) _
                - 1.676941E-08 * Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) _
                - 9.346882E-13 * Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) _
                + 0.0002054746 * Pow(Convert.ToDouble(T), 2) _
                + 1.471705E-07 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 2) _
                + 1.949279E-11 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 2) _
                - 3.9110719999999997E-07 * Pow(Convert.ToDouble(T), 3) _
                - 1.25259E-10 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 3) _
                + 2.632865E-10 * Pow(Convert.ToDouble(T), 4)

            ElseIf P >= Me.GasValidityRange3.LowerBounds And P <= Me.GasValidityRange3.UpperBounds Then
                ' Band 3, degree 6, 28 terms, (6+1)(6+2)/2 = 28, ending in the lone T^6
                ' coefficient 3.95515E-14.
                Return 149.7815 _
                + 0.1968606 * Convert.ToDouble(P) _
                + 7.571754E-05 * Pow(Convert.ToDouble(P), 2) _
                + 1.4552099999999999E-08 * Pow(Convert.ToDouble(P), 3) _
                + 6.134248000000001E-13 * Pow(Convert.ToDouble(P), 4) _
                + 1.174225E-16 * Pow(Convert.ToDouble(P), 5) _
                - 2.291821E-21 * Pow(Convert.ToDouble(P), 6) _
                - 2.432172 * Convert.ToDouble(T) _
                - 0.002410553 * Convert.ToDouble(P) * Convert.ToDouble(T) _
                - 7.249399E-07 * Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) _
                - 8.905293E-11 * Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) _
                - 4.658218E-15 * Pow(Convert.ToDouble(P), 4) * Convert.ToDouble(T) _
                - 1.555789E-19 * Pow(Convert.ToDouble(P), 5) * Convert.ToDouble(T) _
                + 0.01615307 * Pow(Convert.ToDouble(T), 2) _
                + 1.169319E-05 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 2) _
                + 2.5000230000000004E-09 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 2) _
                + 1.980181E-13 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 2) _
                + 5.7714130000000006E-18 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 2) _
                - 5.499077E-05 * Pow(Convert.ToDouble(T), 3) _
                - 2.782661E-08 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 3) _
                - 3.782234E-12 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 3) _
                - 1.487697E-16 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 3) _
                + 1.02594E-07 * Pow(Convert.ToDouble(T), 4) _
                + 3.2522609999999996E-11 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 4) _
                + 2.1275940000000004E-15 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 4) _
                - 9.973140000000001E-11 * Pow(Convert.ToDouble(T), 5) _
                - 1.496425E-14 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 5) _
                + 3.95515E-14 * Pow(Convert.ToDouble(T), 6)

            Else

                ' Pressures outside the three gas bands fall through to the sentinel.
                Return Decimal.MaxValue

            End If

        End Function

#End Region

#Region "Liquid Overrides"

        ''' <summary>
        ''' Liquid counterpart of GetDeltaP_Gas: a new array of ascending pressures from 2.5 to 370,
        ''' rebuilt on every call. It has two more entries than the gas list because it also lists
        ''' 5.5 and 7.0.
        ''' </summary>
        Public Overrides Function GetDeltaP_Liquid() As Decimal()

            ' Upper index 59 gives 60 slots, the same size GetDeltaT_Liquid builds, so the two
            ' tables pair entry for entry.
            Dim p As Decimal() = New Decimal(59) {}

            p(0) = 2.5
            p(1) = 3.0
            p(2) = 3.5
            p(3) = 4.0
            p(4) = 4.5
            p(5) = 5.0
            ' 5.5 here and 7.0 at index 9 are the two entries missing from the gas list, so every
            ' later pressure sits two indices higher than in GetDeltaP_Gas: 60 is at index 24 here
            ' against 22 there.
            p(6) = 5.5
            p(7) = 6.0
            p(8) = 6.5
            p(9) = 7.0
            p(10) = 7.5
            p(11) = 8.75
            p(12) = 10.0
            p(13) = 12.5
            p(14) = 15.0
            p(15) = 17.5
            p(16) = 20.0
            p(17) = 25.0
            p(18) = 30.0
            p(19) = 35.0
            p(20) = 40.0
            p(21) = 45.0
            p(22) = 50.0
            p(23) = 55.0
            p(24) = 60.0
            p(25) = 65.0
            p(26) = 70.0
            p(27) = 75.0
            p(28) = 80.0
            p(29) = 85.0
            p(30) = 90.0
            p(31) = 95.0
            p(32) = 100.0
            p(33) = 105.0
            p(34) = 110.0
            p(35) = 115.0
            p(36) = 120.0
            p(37) = 125.0
            p(38) = 130.0
            p(39) = 135.0
            p(40) = 140.0
            p(41) = 145.0
            p(42) = 150.0
            p(43) = 155.0
            p(44) = 160.0
            p(45) = 170.0
            p(46) = 180.0
            p(47) = 190.0
            p(48) = 200.0
            p(49) = 210.0
            p(50) = 220.0
            p(51) = 235.0
            p(52) = 250.0
            p(53) = 265.0
            p(54) = 280.0
            p(55) = 295.0
            p(56) = 310.0
            p(57) = 330.0
            p(58) = 350.0
            ' The last entry, 370, is the top of LiquidValidityRange.
            p(59) = 370.0


            Return p

        End Function

        ''' <summary>
        ''' Sixty values paired by index with GetDeltaP_Liquid; they never decrease, running from 12
        ''' to 136, well below the gas table's 130 to 315. After the first dozen entries they mostly
        ''' rise in steps of 4, each value repeating two or three times.
        ''' </summary>
        Public Overrides Function GetDeltaT_Liquid() As Decimal()
            Dim p As Decimal() = New Decimal(59) {}

            ' Example pairings: pressure 2.5 (index 0) gets 12, pressure 60 (index 24) gets 75,
            ' pressure 100 (index 32) gets 88 and pressure 370 (index 59) gets 136.
            p(0) = 12.0
            p(1) = 12.0
            p(2) = 12.0
            p(3) = 12.0
            p(4) = 22.0
            p(5) = 22.0
            p(6) = 22.0
            p(7) = 22.0
            p(8) = 22.0
            p(9) = 22.0
            p(10) = 30.0
            p(11) = 30.0
            p(12) = 34.0
            p(13) = 38.0
            p(14) = 42.0
            p(15) = 44.0
            p(16) = 48.0
            p(17) = 52.0
            p(18) = 52.0
            ' Index 19 (pressure 35) jumps by 8, from 52 to 60, the largest step after index 10;
            ' later increments drop to 3 for a few entries and then settle mostly at 4.
            p(19) = 60.0
            p(20) = 63.0
            p(21) = 66.0
            p(22) = 69.0
            p(23) = 72.0
            p(24) = 75.0
            p(25) = 75.0
            p(26) = 76.0
            p(27) = 80.0
            p(28) = 80.0
            p(29) = 84.0
            p(30) = 84.0
            p(31) = 88.0
            p(32) = 88.0
            p(33) = 88.0
            p(34) = 92.0
            p(35) = 92.0
            p(36) = 92.0
            p(37) = 96.0
            p(38) = 96.0
            p(39) = 96.0
            p(40) = 100.0
            p(41) = 100.0
            p(42) = 100.0
            p(43) = 104.0
            p(44) = 104.0
            p(45) = 104.0
            p(46) = 108.0
            p(47) = 108.0
            p(48) = 112.0
            p(49) = 112.0
            p(50) = 116.0
            p(51) = 116.0
            p(52) = 120.0
            p(53) = 120.0
            p(54) = 124.0
            p(55) = 124.0
            p(56) = 128.0
            p(57) = 128.0
            p(58) = 132.0
            p(59) = 136.0

            Return p

        End Function

        ''' <summary>
        ''' Liquid saturation curve: again a seventh-degree polynomial in the converted value of a
        ''' Kelvin T, with no band or temperature-limit test. Its coefficients are close to those of
        ''' PSatGas but not equal, so the two curves give slightly different values at the same
        ''' temperature, for example 156.8520749 against 156.98105329769308 when the converted T is
        ''' 0.
        ''' </summary>
        Public Overrides Function PSatLiquid(T As Decimal) As Decimal

            If Not Util.IsValidNumber(T) Then Return Decimal.MaxValue

            ' The conversion runs only after the validity check, so a rejected T never reaches
            ' Util.KelvinToCelcius.
            T = Util.KelvinToCelcius(T)

            ' Worked case: for a converted T of 10, the linear term adds 5.560638585·10 = 55.606
            ' and the square term 0.07562568764·100 = 7.563, so with the constant the first three
            ' terms give about 220.02, and the cube term adds about 0.451 more before the small
            ' higher powers.
            Return 156.8520749 _
             + 5.560638585 * Convert.ToDouble(T) _
             + 0.07562568764 * Pow(Convert.ToDouble(T), 2) _
             + 0.0004513270493 * Pow(Convert.ToDouble(T), 3) _
             + 7.640436452E-07 * Pow(Convert.ToDouble(T), 4) _
             - 2.0446088290000003E-09 * Pow(Convert.ToDouble(T), 5) _
             - 2.0216213719999997E-12 * Pow(Convert.ToDouble(T), 6) _
             + 1.1353969129999999E-13 * Pow(Convert.ToDouble(T), 7)
        End Function

        ''' <summary>
        ''' Single-band liquid fit: P is accepted anywhere in LiquidValidityRange, so there is no
        ''' band order to keep, and anything outside returns Decimal.MaxValue. T is used as passed,
        ''' with no check against the liquid temperature limits.
        ''' </summary>
        Public Overrides Function ConductivityLiquid(P As Decimal, T As Decimal) As Decimal

            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue

            ' One band test reads LiquidValidityRange twice and, with the non-short-circuit And,
            ' makes four Util.PsiTokPa calls per evaluation.
            If P >= Me.LiquidValidityRange.LowerBounds And P <= Me.LiquidValidityRange.UpperBounds Then
                ' Ten terms, a full cubic: every P^i T^j with i + j at most 3, ending in the T
                ' cubed coefficient 1.8094070000000001E-10.
                Return 0.2356721 _
                + 2.107956E-06 * Convert.ToDouble(P) _
                + 8.862109999999999E-11 * Pow(Convert.ToDouble(P), 2) _
                - 3.1191840000000004E-15 * Pow(Convert.ToDouble(P), 3) _
                - 0.0005983888 * Convert.ToDouble(T) _
                - 1.4878270000000001E-08 * Convert.ToDouble(P) * Convert.ToDouble(T) _
                - 3.253312E-13 * Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) _
                + 3.033276E-07 * Pow(Convert.ToDouble(T), 2) _
                + 3.516607E-11 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 2) _
                + 1.8094070000000001E-10 * Pow(Convert.ToDouble(T), 3)

            Else

                ' Pressures outside the liquid band give the sentinel.
                Return Decimal.MaxValue

            End If
        End Function

        ''' <summary>
        ''' Same single-band check, then a degree-5 surface written on one line; its 21 terms follow
        ''' the ordering of the multi-line fits, grouped by power of T with P powers rising inside
        ''' each group.
        ''' </summary>
        Public Overrides Function DensityLiquid(P As Decimal, T As Decimal) As Decimal

            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue

            If P >= Me.LiquidValidityRange.LowerBounds And P <= Me.LiquidValidityRange.UpperBounds Then
                ' Worked T-only part at T = 300: 4744.538 − 22392.141 + 50039.379 − 56493.261 +
                ' 31841.108 − 7192.161 comes to about 547.46 before the P terms are added, so
                ' large opposing terms cancel to a modest result and every coefficient must stay
                ' at full precision.
                Return 4744.538 + 0.5029199 * Convert.ToDouble(P) + 7.857648E-05 * Pow(Convert.ToDouble(P), 2) + 3.481705E-09 * Pow(Convert.ToDouble(P), 3) + 4.781467E-14 * Pow(Convert.ToDouble(P), 4) + 8.562523000000002E-18 * Pow(Convert.ToDouble(P), 5) - 74.64047 * Convert.ToDouble(T) - 0.008031332 * Convert.ToDouble(P) * Convert.ToDouble(T) - 8.946412E-07 * Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) - 2.575435E-11 * Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) - 4.254435E-16 * Pow(Convert.ToDouble(P), 4) * Convert.ToDouble(T) + 0.5559931 * Pow(Convert.ToDouble(T), 2) + 4.776424E-05 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 2) + 3.3750890000000003E-09 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 2) + 5.0325300000000005E-14 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 2) - 0.002092343 * Pow(Convert.ToDouble(T), 3) - 1.253328E-07 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 3) - 4.2359429999999995E-12 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 3) + 3.931001E-06 * Pow(Convert.ToDouble(T), 4) + 1.2271740000000002E-10 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 4) - 2.9597370000000002E-09 * Pow(Convert.ToDouble(T), 5)

            Else

                ' Sentinel for a pressure outside LiquidValidityRange.
                Return Decimal.MaxValue

            End If
        End Function

        ''' <summary>
        ''' Single band, degree 6, 28 terms, with the same validity and sentinel behaviour as the
        ''' other liquid functions.
        ''' </summary>
        Public Overrides Function EnthalpyLiquid(P As Decimal, T As Decimal) As Decimal

            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue

            If P >= Me.LiquidValidityRange.LowerBounds And P <= Me.LiquidValidityRange.UpperBounds Then
                ' The T terms dominate: at T = 300 the linear term −117.0432081·T is about
                ' −35112.96 and the square term 1.116121886·T² about +100450.97, against a
                ' constant of 4939.715866.
                Return 4939.715866 _
                + 0.8612455276 * Convert.ToDouble(P) _
                + 0.0001825016884 * Pow(Convert.ToDouble(P), 2) _
                + 1.5765221080000002E-08 * Pow(Convert.ToDouble(P), 3) _
                + 5.992341748000001E-13 * Pow(Convert.ToDouble(P), 4) _
                + 8.785842524E-17 * Pow(Convert.ToDouble(P), 5) _
                + 4.262630281E-22 * Pow(Convert.ToDouble(P), 6) _
                - 117.0432081 * Convert.ToDouble(T) _
                - 0.01734012284 * Convert.ToDouble(P) * Convert.ToDouble(T) _
                - 2.8216036039999997E-06 * Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) _
                - 1.798734828E-10 * Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) _
                - 6.599323637000001E-15 * Pow(Convert.ToDouble(P), 4) * Convert.ToDouble(T) _
                - 3.3227906859999995E-19 * Pow(Convert.ToDouble(P), 5) * Convert.ToDouble(T) _
                + 1.116121886 * Pow(Convert.ToDouble(T), 2) _
                + 0.0001384954351 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 2) _
                + 1.6277429800000002E-08 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 2) _
                + 7.026442149000001E-13 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 2) _
                + 1.618733544E-17 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 2) _
                - 0.005581230369 * Pow(Convert.ToDouble(T), 3) _
                - 5.483646939E-07 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 3) _
                - 4.1635093239999995E-11 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 3) _
                - 9.350146045E-16 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 3) _
                + 1.567850415E-05 * Pow(Convert.ToDouble(T), 4) _
                + 1.0774962050000002E-09 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 4) _
                + 3.992951854E-14 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 4) _
                - 2.343378102E-08 * Pow(Convert.ToDouble(T), 5) _
                - 8.416824525999999E-13 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 5) _
                + 1.457754674E-11 * Pow(Convert.ToDouble(T), 6)

            Else

                ' Reached only for a pressure outside the single liquid band.
                Return Decimal.MaxValue

            End If
        End Function

        ''' <summary>
        ''' Degree-6 surface over the single liquid band, 28 terms, with coefficients printed at
        ''' full Double precision.
        ''' </summary>
        Public Overrides Function EntropyLiquid(P As Decimal, T As Decimal) As Decimal

            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue

            If P >= Me.LiquidValidityRange.LowerBounds And P <= Me.LiquidValidityRange.UpperBounds Then
                ' Worked T-only start at T = 300: the constant 10.00620161986954 less
                ' 0.26574208282315565·300 (about 79.72) gives about −69.72, and the T squared term
                ' 0.0026775833420390302·90000, about +240.98, then outweighs both before the
                ' higher powers and P terms are added.
                Return 10.00620161986954 _
                + 0.0022291475955719315 * Convert.ToDouble(P) _
                + 4.592534029013207E-07 * Pow(Convert.ToDouble(P), 2) _
                + 3.9046788507180995E-11 * Pow(Convert.ToDouble(P), 3) _
                + 1.3511527765025629E-15 * Pow(Convert.ToDouble(P), 4) _
                + 2.0543466230455594E-19 * Pow(Convert.ToDouble(P), 5) _
                - 2.663759628746647E-26 * Pow(Convert.ToDouble(P), 6) _
                - 0.26574208282315565 * Convert.ToDouble(T) _
                - 4.481125977250897E-05 * Convert.ToDouble(P) * Convert.ToDouble(T) _
                - 7.091558044263523E-09 * Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) _
                - 4.4303222779057443E-13 * Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) _
                - 1.5091873022697884E-17 * Pow(Convert.ToDouble(P), 4) * Convert.ToDouble(T) _
                - 7.488926972441207E-22 * Pow(Convert.ToDouble(P), 5) * Convert.ToDouble(T) _
                + 0.0026775833420390302 * Pow(Convert.ToDouble(T), 2) _
                + 3.567943894785984E-07 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 2) _
                + 4.0850751092145995E-11 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 2) _
                + 1.7198233740009678E-15 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 2) _
                + 3.698783429543185E-20 * Pow(Convert.ToDouble(P), 4) * Pow(Convert.ToDouble(T), 2) _
                - 1.366664520497446E-05 * Pow(Convert.ToDouble(T), 3) _
                - 1.4089977032697646E-09 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 3) _
                - 1.0430662051731596E-13 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 3) _
                - 2.272662076228195E-18 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 3) _
                + 3.878226638259198E-08 * Pow(Convert.ToDouble(T), 4) _
                + 2.762154717090912E-12 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 4) _
                + 9.982241376907574E-17 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 4) _
                - 5.833121889608893E-11 * Pow(Convert.ToDouble(T), 5) _
                - 2.1532687145230683E-15 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 5) _
                + 3.64387006193837E-14 * Pow(Convert.ToDouble(T), 6)
            Else

                ' Same out-of-band sentinel as the other liquid properties.
                Return Decimal.MaxValue

            End If
        End Function

        ''' <summary>
        ''' Degree-5 surface, 21 terms, over the single liquid band; as in every liquid function,
        ''' only P is bounded and T is used as passed.
        ''' </summary>
        Public Overrides Function ViscosityLiquid(P As Decimal, T As Decimal) As Decimal

            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue

            If P >= Me.LiquidValidityRange.LowerBounds And P <= Me.LiquidValidityRange.UpperBounds Then

                ' The constant 16544.28967971256 is offset by −238.06518884649435·T, about
                ' −71419.56 at T = 300, and by +1.4316578779872648·T², about +128849.21 at the
                ' same T, so this fit is again a sum of large opposing terms evaluated in Double.
                Return 16544.28967971256 _
                + 0.5373816793011201 * Convert.ToDouble(P) _
                + 1.6801411219323398E-05 * Pow(Convert.ToDouble(P), 2) _
                - 7.488014335588385E-10 * Pow(Convert.ToDouble(P), 3) _
                + 3.3313223789288317E-13 * Pow(Convert.ToDouble(P), 4) _
                - 1.0896210808534526E-17 * Pow(Convert.ToDouble(P), 5) _
                - 238.06518884649435 * Convert.ToDouble(T) _
                - 0.007270373206377444 * Convert.ToDouble(P) * Convert.ToDouble(T) _
                - 1.4810127326762133E-07 * Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) _
                - 8.117147693736873E-13 * Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) _
                - 8.967671667636134E-16 * Pow(Convert.ToDouble(P), 4) * Convert.ToDouble(T) _
                + 1.4316578779872648 * Pow(Convert.ToDouble(T), 2) _
                + 3.7003230956974334E-05 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 2) _
                + 4.5628169395235017E-10 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 2) _
                + 9.589654178541862E-15 * Pow(Convert.ToDouble(P), 3) * Pow(Convert.ToDouble(T), 2) _
                - 0.004416022510731262 * Pow(Convert.ToDouble(T), 3) _
                - 8.355232458019906E-08 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 3) _
                - 4.957789628515948E-13 * Pow(Convert.ToDouble(P), 2) * Pow(Convert.ToDouble(T), 3) _
                + 6.9241714724846845E-06 * Pow(Convert.ToDouble(T), 4) _
                + 7.062872682480555E-11 * Convert.ToDouble(P) * Pow(Convert.ToDouble(T), 4) _
                - 4.395019522749876E-09 * Pow(Convert.ToDouble(T), 5)
            Else

                ' Last sentinel branch in the class: a pressure outside LiquidValidityRange yields
                ' Decimal.MaxValue.
                Return Decimal.MaxValue

            End If

        End Function

#End Region

    End Class

End Namespace
