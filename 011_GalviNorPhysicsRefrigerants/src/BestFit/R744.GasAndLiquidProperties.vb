' Evaluates R744 gas and liquid properties from pressure and temperature, choosing a formula by
' the pressure band the input falls in. Each P,T method checks both inputs first. It then tests P,
' still in kPa, against the validity ranges in a fixed order and converts P to psi only inside the
' matched branch. That branch either evaluates a 28-term polynomial in P and T or calls
' InterpolationHelper with a selector argument. Invalid input and a pressure outside every band
' both return Decimal.MaxValue, so callers must test for that sentinel and cannot tell the two
' cases apart. EnthalpyGasUsingEntropy mirrors the call in EntropyGasUsingEnthalpy and skips both
' validation and range checks.
Imports GalviNor.Physics.Refrigerants.Interpolation

Namespace BestFit
    Partial Public Class R744
        Inherits ARefrigerantBestFit

        ''' <summary>
        ''' Gas density (kg/m³), P in kPa and T in K. Decimal.MaxValue when an input is invalid or P
        ''' is outside the gas ranges.
        ''' </summary>
        Public Overrides Function DensityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' VB's Or does not short-circuit, so both IsValidNumber calls run. Failing either one
            ' returns the sentinel before any range test, so a bad T is rejected even when P lies
            ' inside a band.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' Bounds are compared in kPa, before any conversion. Branches are tried top to bottom,
            ' so where ranges overlap the first match wins. A P lying between bands matches none
            ' of them and ends at the final return.
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                ' P is passed ByVal, so replacing it with the psi value affects only this call;
                ' the caller's variable keeps its kPa value.
                P = Util.kPaToPsi(P)
                ' This is a full polynomial of total degree 6 in P (psi) and T, with T used as
                ' passed. For T powers 0 through 6, the P powers run up to 6 minus the T power,
                ' giving 7+6+5+4+3+2+1 = 28 coefficients. Decimal P times a Double coefficient,
                ' and the ^ operator, both yield Double. The sum is therefore computed in Double,
                ' and CDec converts the result back.
                Return CDec(1040.7180457478532 + 11.46735814485367 * P + 0.02631798532283703 * P ^ 2 _
                            + 2.0862919528219963E-05 * P ^ 3 + 7.039707590729423E-09 * P ^ 4 + 1.2459775538643593E-12 * P ^ 5 _
                            + 9.597184989076401E-17 * P ^ 6 - 25.475254976471472 * T - 0.20433961671125794 * P * T _
                            - 0.00035687076570261515 * P ^ 2 * T - 2.0689542102353771E-07 * P ^ 3 * T - 4.737519104685544E-11 * P ^ 4 * T _
                            - 4.322262227731634E-15 * P ^ 5 * T + 0.2540007951032837 * T ^ 2 + 0.0014709373646336018 * P * T ^ 2 _
                            + 1.8163297018630058E-06 * P ^ 2 * T ^ 2 + 6.863395315392056E-10 * P ^ 3 * T ^ 2 + 8.002566108895644E-14 * P ^ 4 * T ^ 2 _
                            - 0.0013231777963858549 * T ^ 3 - 5.258638819426145E-06 * P * T ^ 3 - 4.101257766545549E-09 * P ^ 2 * T ^ 3 _
                            - 7.610268523017927E-13 * P ^ 3 * T ^ 3 + 3.8054856801126376E-06 * T ^ 4 + 9.313826421041614E-09 * P * T ^ 4 _
                            + 3.4633589593390485E-12 * P ^ 2 * T ^ 4 - 5.738881255995672E-09 * T ^ 5 - 6.537703775458846E-12 * P * T ^ 5 _
                            + 3.550864430216697E-12 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                ' This condition runs from the lower bound of range 2 to the upper bound of range
                ' 3, so a single polynomial serves both ranges. Any pressure between them is also
                ' accepted here.
                P = Util.kPaToPsi(P)
                ' Same 28-term layout as the first branch, with separate coefficients. A P equal
                ' to the range-1 upper bound uses the first formula, because that branch is tested
                ' first.
                Return CDec(165173.8516322682 - 100.85725342692652 * P + 1.8127160692605095 * P ^ 2 _
                            - 0.0024363097216880715 * P ^ 3 + 2.699946133317024E-06 * P ^ 4 - 1.462195450233648E-09 * P ^ 5 _
                            + 3.593433517319652E-13 * P ^ 6 - 2375.3444210307753 * T - 7.543717415618832 * P * T _
                            - 0.0011185764209592605 * P ^ 2 * T - 7.3717473542177E-06 * P ^ 3 * T + 3.869375233687823E-09 * P ^ 4 * T _
                            - 1.5046238766026692E-12 * P ^ 5 * T + 24.90961970148661 * T ^ 2 + 0.042270102225813636 * P * T ^ 2 _
                            + 3.155870320870653E-05 * P ^ 2 * T ^ 2 + 1.5219615718557813E-10 * P ^ 3 * T ^ 2 + 4.262872371590661E-12 * P ^ 4 * T ^ 2 _
                            - 0.12173294742037993 * T ^ 3 - 0.00016196960076410923 * P * T ^ 3 - 5.503710563689304E-08 * P ^ 2 * T ^ 3 _
                            - 1.415206880043061E-11 * P ^ 3 * T ^ 3 + 0.00033787072793117106 * T ^ 4 + 2.7789654395751153E-07 * P * T ^ 4 _
                            + 6.166786926625615E-11 * P ^ 2 * T ^ 4 - 4.876955036984538E-07 * T ^ 5 - 2.0415406612528001E-10 * P * T ^ 5 _
                            + 2.9366536586172513E-10 * T ^ 6)
            ElseIf P >= SuperCriticalRange.LowerBounds And P <= SuperCriticalRange.UpperBounds Then
                ' Supercritical pressures reach this branch only after failing both gas bands
                ' above.
                P = Util.kPaToPsi(P)
                ' An interpolation lookup replaces the polynomial here. The final argument selects
                ' what the helper returns, and DensityLiquid passes the same 5 in its
                ' supercritical branch. P and T are narrowed to Double with CDbl before the call.
                Return CDec(InterpolationHelper.InterpolateR744SuperCricital(CDbl(P), CDbl(T), 5))
            End If
            ' Reached when both inputs are valid but P matched no band, for example a P greater
            ' than every tested upper bound.
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Gas enthalpy (kJ/kg), P in kPa and T in K. Decimal.MaxValue when an input is invalid or P
        ''' is outside the gas ranges.
        ''' </summary>
        Public Overrides Function EnthalpyGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Same validation gate as DensityGas. The branches below follow that method band for
            ' band; only the coefficients and the helper selector differ.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                P = Util.kPaToPsi(P)
                ' Same 28-term form as the density branch, evaluated in Double and then converted
                ' with CDec.
                Return CDec(-4723.631276051324 - 20.393480130166367 * P - 0.02891429591782648 * P ^ 2 _
                            - 1.664369978762929E-05 * P ^ 3 - 4.7548952176844266E-09 * P ^ 4 - 7.652337931020542E-13 * P ^ 5 _
                            - 4.783386918407425E-17 * P ^ 6 + 112.59740550656885 * T + 0.35987787409019373 * P * T _
                            + 0.00039241907310626515 * P ^ 2 * T + 1.6757355093698305E-07 * P ^ 3 * T + 3.261378474652598E-11 * P ^ 4 * T _
                            + 2.6393480258622172E-15 * P ^ 5 * T - 1.0288143860243126 * T ^ 2 - 0.0025361454699761215 * P * T ^ 2 _
                            - 1.994260252345141E-06 * P ^ 2 * T ^ 2 - 5.635505724423023E-10 * P ^ 3 * T ^ 2 - 5.586545395316743E-14 * P ^ 4 * T ^ 2 _
                            + 0.004983789440367063 * T ^ 3 + 8.875225679585632E-06 * P * T ^ 3 + 4.494509260938949E-09 * P ^ 2 * T ^ 3 _
                            + 6.324612547638944E-13 * P ^ 3 * T ^ 3 - 1.3424824705480738E-05 * T ^ 4 - 1.541048995217355E-08 * P * T ^ 4 _
                            - 3.789235541995471E-12 * P ^ 2 * T ^ 4 + 1.9090877354236454E-08 * T ^ 5 + 1.062341763581542E-11 * P * T ^ 5 _
                            - 1.1203693080335266E-11 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                ' Conversion happens after the range test, which is why the bounds above stay in
                ' kPa.
                P = Util.kPaToPsi(P)
                Return CDec(-387296.5532301791 + 2034.4854806491023 * P - 6.610456833307784 * P ^ 2 _
                            + 0.010079491138715849 * P ^ 3 - 9.154244941910109E-06 * P ^ 4 + 4.444039210928284E-09 * P ^ 5 _
                            - 9.330736347456078E-13 * P ^ 6 + 1050.1450089295017 * T + 6.294281059986895 * P * T _
                            - 0.0061131049967628375 * P ^ 2 * T + 1.223375393765019E-05 * P ^ 3 * T - 7.616814710002541E-09 * P ^ 4 * T _
                            + 2.3917219878286607E-12 * P ^ 5 * T - 14.82044230635531 * T ^ 2 - 0.017883054171225782 * P * T ^ 2 _
                            - 2.1806560479959462E-05 * P ^ 2 * T ^ 2 + 6.013117135117198E-09 * P ^ 3 * T ^ 2 - 5.0209367499361685E-12 * P ^ 4 * T ^ 2 _
                            + 0.06700470151661063 * T ^ 3 + 8.327759165666452E-05 * P * T ^ 3 + 2.3103254053817426E-08 * P ^ 2 * T ^ 3 _
                            + 1.1534546334795054E-11 * P ^ 3 * T ^ 3 - 0.00018396290935583656 * T ^ 4 - 1.3778758265161653E-07 * P * T ^ 4 _
                            - 3.6681999446918964E-11 * P ^ 2 * T ^ 4 + 2.611878208584013E-07 * T ^ 5 + 1.0832225859405596E-10 * P * T ^ 5 _
                            - 1.5827909574508906E-10 * T ^ 6)
            ElseIf P >= SuperCriticalRange.LowerBounds And P <= SuperCriticalRange.UpperBounds Then
                P = Util.kPaToPsi(P)
                ' Selector 4 is also what EnthalpyLiquid passes. When both methods reach their
                ' supercritical branch with the same P and T, they make the identical call and so
                ' return the same value.
                Return CDec(InterpolationHelper.InterpolateR744SuperCricital(CDbl(P), CDbl(T), 4))
            End If
            ' The sentinel returned here is the same one used for invalid input.
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Gas viscosity (µPa s), P in kPa and T in K. Decimal.MaxValue when an input is invalid or P
        ''' is outside the gas ranges.
        ''' </summary>
        Public Overrides Function ViscosityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Validation matches the other P,T methods: one invalid input makes the result
            ' Decimal.MaxValue.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                P = Util.kPaToPsi(P)
                ' Viscosity polynomial for the first gas band, again 28 terms up to total degree
                ' 6.
                Return CDec(346.7695189511679 + 1.4314107036660144 * P + 0.0021734689365753065 * P ^ 2 _
                            + 1.5966203706709323E-06 * P ^ 3 + 5.944360582206878E-10 * P ^ 4 + 1.1593812363426772E-13 * P ^ 5 _
                            + 1.0285866528893379E-17 * P ^ 6 - 7.744384472901074 * T - 0.02614373522206896 * P * T _
                            - 3.1050977209924324E-05 * P ^ 2 * T - 1.6803373095988084E-08 * P ^ 3 * T - 4.190003122047369E-12 * P ^ 4 * T _
                            - 4.223558998386378E-16 * P ^ 5 * T + 0.07234815490859658 * T ^ 2 + 0.00018972518914832164 * P * T ^ 2 _
                            + 1.6552807931992069E-07 * P ^ 2 * T ^ 2 + 5.888848252495077E-11 * P ^ 3 * T ^ 2 + 7.414004996977022E-15 * P ^ 4 * T ^ 2 _
                            - 0.00035495288203867947 * T ^ 3 - 6.830758634733549E-07 * P * T ^ 3 - 3.9003698862360864E-10 * P ^ 2 * T ^ 3 _
                            - 6.873547950647896E-14 * P ^ 3 * T ^ 3 + 9.711021999810805E-07 * T ^ 4 + 1.2201812556728475E-09 * P * T ^ 4 _
                            + 3.428478722538963E-13 * P ^ 2 * T ^ 4 - 1.4051562012632884E-09 * T ^ 5 - 8.65402875475127E-13 * P * T ^ 5 _
                            + 8.402265064853E-13 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                ' As in the other gas methods, this branch covers everything from range 2's lower
                ' bound to range 3's upper bound.
                P = Util.kPaToPsi(P)
                Return CDec(44126.290238761714 - 247.59114551216965 * P + 0.8011695124523258 * P ^ 2 _
                            - 0.0012103969989360043 * P ^ 3 + 1.1052743753444086E-06 * P ^ 4 - 5.3566238512945E-10 * P ^ 5 _
                            + 1.1343055883134485E-13 * P ^ 6 - 78.96943892643196 * T - 0.7572105733023313 * P * T _
                            + 0.0006677522339023384 * P ^ 2 * T - 1.5433510026280896E-06 * P ^ 3 * T + 9.158438262730816E-10 * P ^ 4 * T _
                            - 3.045899508579993E-13 * P ^ 5 * T + 1.4770391477331954 * T ^ 2 + 0.002332030921392839 * P * T ^ 2 _
                            + 3.1676331267514606E-06 * P ^ 2 * T ^ 2 - 5.337850372396715E-10 * P ^ 3 * T ^ 2 + 7.11123029172369E-13 * P ^ 4 * T ^ 2 _
                            - 0.007164284994567868 * T ^ 3 - 1.1439188143941812E-05 * P * T ^ 3 - 4.215664544275256E-09 * P ^ 2 * T ^ 3 _
                            - 1.9104303182287247E-12 * P ^ 3 * T ^ 3 + 2.1323011002112936E-05 * T ^ 4 + 2.0286141289058443E-08 * P * T ^ 4 _
                            + 6.333135624447256E-12 * P ^ 2 * T ^ 4 - 3.25164914519916E-08 * T ^ 5 - 1.6906760501611003E-11 * P * T ^ 5 _
                            + 2.1166534639175884E-11 * T ^ 6)
            ElseIf P >= SuperCriticalRange.LowerBounds And P <= SuperCriticalRange.UpperBounds Then
                P = Util.kPaToPsi(P)
                ' Selector 6 appears only in this method among those here, so viscosity has its
                ' own slot in the helper's lookup.
                Return CDec(InterpolationHelper.InterpolateR744SuperCricital(CDbl(P), CDbl(T), 6))
            End If
            ' A P that misses all three tests lands here.
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Ratio of specific heats Cp/Cv of the gas, P in kPa and T in K. Decimal.MaxValue when an
        ''' input is invalid or P is outside the gas ranges.
        ''' </summary>
        Public Overrides Function KFactorGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Invalid P or T is rejected before any polynomial is evaluated.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                P = Util.kPaToPsi(P)
                ' First-band Cp/Cv polynomial, in the same 28-term layout as the other gas
                ' properties.
                Return CDec(656.9051528409315 + 2.5684244001896723 * P + 0.0033329943502296406 * P ^ 2 _
                            + 2.016217358497188E-06 * P ^ 3 + 6.683855134287301E-10 * P ^ 4 + 1.2651926120567108E-13 * P ^ 5 _
                            + 8.539482652928589E-18 * P ^ 6 - 14.512024065322159 * T - 0.04553477929088249 * P * T _
                            - 4.619982313641451E-05 * P ^ 2 * T - 2.0920317532663442E-08 * P ^ 3 * T - 4.7054360146919825E-12 * P ^ 4 * T _
                            - 4.399314268177859E-16 * P ^ 5 * T + 0.132481224419333 * T ^ 2 + 0.00032071413111817143 * P * T ^ 2 _
                            + 2.3935177074038477E-07 * P ^ 2 * T ^ 2 + 7.233633125458996E-11 * P ^ 3 * T ^ 2 + 8.242207957916154E-15 * P ^ 4 * T ^ 2 _
                            - 0.0006386179909019423 * T ^ 3 - 1.121804052406116E-06 * P * T ^ 3 - 5.493474555159159E-10 * P ^ 2 * T ^ 3 _
                            - 8.32753685937173E-14 * P ^ 3 * T ^ 3 + 1.715060179106634E-06 * T ^ 4 + 1.94929317375276E-09 * P * T ^ 4 _
                            + 4.713250691272417E-13 * P ^ 2 * T ^ 4 - 2.4341648885664367E-09 * T ^ 5 - 1.346664356825905E-12 * P * T ^ 5 _
                            + 1.4271154566079292E-12 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                P = Util.kPaToPsi(P)
                ' Second polynomial, shared by ranges 2 and 3 through the combined condition
                ' above.
                Return CDec(7964.041789692605 + 16.770327723791514 * P + 0.08434815891808027 * P ^ 2 _
                            - 8.546965831503686E-05 * P ^ 3 + 9.583532029525355E-08 * P ^ 4 - 3.7098757598843815E-11 * P ^ 5 _
                            + 9.886603762683847E-15 * P ^ 6 - 171.0890692725073 * T - 0.6426149730033882 * P * T _
                            - 0.00025120894434115535 * P ^ 2 * T - 2.8653634280283126E-07 * P ^ 3 * T - 4.0619366981888416E-11 * P ^ 4 * T _
                            - 5.079074941319329E-14 * P ^ 5 * T + 1.9475493348645792 * T ^ 2 + 0.004012726793286403 * P * T ^ 2 _
                            + 2.082914946827325E-06 * P ^ 2 * T ^ 2 + 9.648881413914065E-10 * P ^ 3 * T ^ 2 + 3.6766719390258865E-13 * P ^ 4 * T ^ 2 _
                            - 0.010220852237006946 * T ^ 3 - 1.4021415026402907E-05 * P * T ^ 3 - 6.094726830219626E-09 * P ^ 2 * T ^ 3 _
                            - 2.055520711517921E-12 * P ^ 3 * T ^ 3 + 2.8937574562039748E-05 * T ^ 4 + 2.6004945378629805E-08 * P * T ^ 4 _
                            + 7.81544478282639E-12 * P ^ 2 * T ^ 4 - 4.3307854463466895E-08 * T ^ 5 - 2.134178747646822E-11 * P * T ^ 5 _
                            + 2.7665789114326686E-11 * T ^ 6)
            ElseIf P >= SuperCriticalRange.LowerBounds And P <= SuperCriticalRange.UpperBounds Then
                P = Util.kPaToPsi(P)
                ' Unlike the other gas properties, the supercritical band here uses a third
                ' 28-term polynomial rather than InterpolationHelper. As a result, KFactorGas
                ' makes no helper call at all.
                Return CDec(14966.39188082448 - 13.273165592612886 * P + 0.010789829645507064 * P ^ 2 _
                            - 6.934442888426551E-06 * P ^ 3 + 2.744760774250103E-09 * P ^ 4 - 7.679131521029583E-13 * P ^ 5 _
                            + 9.799514239060546E-17 * P ^ 6 - 204.77064773083987 * T + 0.11211374738808137 * P * T _
                            - 4.271749331576514E-05 * P ^ 2 * T + 1.729467581255776E-08 * P ^ 3 * T - 3.391428883203127E-13 * P ^ 4 * T _
                            - 2.35344346837542E-16 * P ^ 5 * T + 1.2028862441455803 * T ^ 2 - 0.0004983812459949091 * P * T ^ 2 _
                            + 7.11924375540363E-08 * P ^ 2 * T ^ 2 - 4.838664303827788E-11 * P ^ 3 * T ^ 2 + 3.25150430529955E-15 * P ^ 4 * T ^ 2 _
                            - 0.003661079546002421 * T ^ 3 + 1.3261482663851491E-06 * P * T ^ 3 + 8.13059087348819E-11 * P ^ 2 * T ^ 3 _
                            + 2.7453745138384094E-14 * P ^ 3 * T ^ 3 + 5.736461539023624E-06 * T ^ 4 - 2.2154125138480687E-09 * P * T ^ 4 _
                            - 1.51603670558581E-13 * P ^ 2 * T ^ 4 - 3.660735307071758E-09 * T ^ 5 + 1.5997365443811938E-12 * P * T ^ 5 _
                            + 6.632542200239721E-14 * T ^ 6)
            End If
            ' Valid inputs whose P lies outside all three tested spans return the sentinel.
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Liquid density (kg/m³), P in kPa and T in K. Decimal.MaxValue when an input is invalid or
        ''' P is outside the liquid ranges.
        ''' </summary>
        Public Overrides Function DensityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Same input gate as the gas methods.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' There is only one sub-critical liquid band. A P that fails it goes straight to the
            ' supercritical test, and if the two ranges overlap, this liquid polynomial takes
            ' precedence.
            If P >= LiquidValidityRange.LowerBounds And P <= LiquidValidityRange.UpperBounds Then
                P = Util.kPaToPsi(P)
                ' Liquid density polynomial: 28 terms in psi P and T, evaluated in Double.
                Return CDec(-36570.68750832637 - 1.553522947059662 * P - 0.00044857598010438035 * P ^ 2 _
                            + 2.804751124849472E-07 * P ^ 3 - 4.992597136843534E-11 * P ^ 4 - 2.913813764406524E-14 * P ^ 5 _
                            + 2.4061392913795908E-17 * P ^ 6 + 994.752841273724 * T + 0.034108457645683855 * P * T _
                            + 6.590347458803131E-06 * P ^ 2 * T - 3.3898063572332374E-09 * P ^ 3 * T + 6.064788213991255E-13 * P ^ 4 * T _
                            - 4.8381455719067127E-17 * P ^ 5 * T - 10.82385105824146 * T ^ 2 - 0.0002977527445517898 * P * T ^ 2 _
                            - 3.554196057309218E-08 * P ^ 2 * T ^ 2 + 1.3158524044873922E-11 * P ^ 3 * T ^ 2 - 1.1817215479592067E-15 * P ^ 4 * T ^ 2 _
                            + 0.06274610972851662 * T ^ 3 + 1.29226728618434E-06 * P * T ^ 3 + 8.329870277557011E-11 * P ^ 2 * T ^ 3 _
                            - 1.6946969961423527E-14 * P ^ 3 * T ^ 3 - 0.00020499438246985907 * T ^ 4 - 2.789353708993295E-09 * P * T ^ 4 _
                            - 7.104909558365568E-14 * P ^ 2 * T ^ 4 + 3.579674098442421E-07 * T ^ 5 + 2.396205762348849E-12 * P * T ^ 5 _
                            - 2.6137351675358427E-10 * T ^ 6)
            ElseIf P >= SuperCriticalRange.LowerBounds And P <= SuperCriticalRange.UpperBounds Then
                P = Util.kPaToPsi(P)
                ' Same call and selector as the supercritical branch of DensityGas, so the gas and
                ' liquid results agree for identical P and T.
                Return CDec(InterpolationHelper.InterpolateR744SuperCricital(CDbl(P), CDbl(T), 5))
            End If
            ' Returned when P lies outside both the liquid band and the supercritical band.
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Liquid enthalpy (kJ/kg), P in kPa and T in K. Decimal.MaxValue when an input is invalid or
        ''' P is outside the liquid ranges.
        ''' </summary>
        Public Overrides Function EnthalpyLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Rejects invalid input with the sentinel before any range test.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P >= LiquidValidityRange.LowerBounds And P <= LiquidValidityRange.UpperBounds Then
                P = Util.kPaToPsi(P)
                ' Liquid enthalpy polynomial, with the same term structure as the gas formulas but
                ' its own coefficients.
                Return CDec(45931.868880687995 + 15.82452248393948 * P + 0.0020605147386815814 * P ^ 2 _
                            - 3.8485587581042336E-08 * P ^ 3 + 1.3755839394464176E-11 * P ^ 4 + 2.3418430878265413E-14 * P ^ 5 _
                            - 1.5381125247042128E-17 * P ^ 6 - 1206.0013729063542 * T - 0.3507630700998746 * P * T _
                            - 3.622714676755651E-05 * P ^ 2 * T + 3.8178076309076426E-10 * P ^ 3 * T - 2.5855333728613453E-13 * P ^ 4 * T _
                            + 9.21419901667881E-18 * P ^ 5 * T + 13.214416810929812 * T ^ 2 + 0.0031129432205084773 * P * T ^ 2 _
                            + 2.393760011386388E-07 * P ^ 2 * T ^ 2 - 7.986604064208174E-13 * P ^ 3 * T ^ 2 + 5.433021895213734E-16 * P ^ 4 * T ^ 2 _
                            - 0.07735924877879738 * T ^ 3 - 1.3826464592966762E-05 * P * T ^ 3 - 7.05122526551171E-10 * P ^ 2 * T ^ 3 _
                            - 1.1377570466895152E-16 * P ^ 3 * T ^ 3 + 0.0002552778561844305 * T ^ 4 + 3.0744760037341465E-08 * P * T ^ 4 _
                            + 7.816397365578687E-13 * P ^ 2 * T ^ 4 - 4.500624024049988E-07 * T ^ 5 - 2.7396035667711428E-11 * P * T ^ 5 _
                            + 3.313091116979294E-10 * T ^ 6)
            ElseIf P >= SuperCriticalRange.LowerBounds And P <= SuperCriticalRange.UpperBounds Then
                P = Util.kPaToPsi(P)
                ' Same lookup as the supercritical branch of EnthalpyGas, with selector 4.
                Return CDec(InterpolationHelper.InterpolateR744SuperCricital(CDbl(P), CDbl(T), 4))
            End If
            ' The sentinel marks a valid P outside both the liquid and supercritical bands.
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Enthalpy (kJ/kg) of supercritical R744 from P (kPa) and entropy Sg (kJ/(kg K)), read from
        ''' the supercritical table as EntropyGasUsingEnthalpy reads the entropy.
        ''' </summary>
        Public Function EnthalpyGasUsingEntropy(P As Decimal, Sg As Decimal) As Decimal
            ' No IsValidNumber or range check precedes the conversion. Every input therefore goes
            ' straight to the helper, and the Decimal.MaxValue sentinel is never produced here.
            P = Util.kPaToPsi(P)
            ' Mirrors EntropyGasUsingEnthalpy: same helper and leading 0, but with the last two
            ' arguments swapped (3, 4 here against 4, 3 there), so Sg plays the role Hg has in
            ' that call. Sg is passed unconverted. A NaN or infinite result surfaces as an
            ' OverflowException from CDec rather than as a sentinel.
            Return CDec(InterpolationHelper.InterpolateR744SuperCricitalGeneric(Convert.ToDouble(P), Convert.ToDouble(Sg), 0, 3, 4))
        End Function

    End Class
End Namespace
