' Supplies methane property values to the ARefrigerantBestFit machinery by overriding its members
' with fixed limits and curve fits. Each gas property validates P and T, picks one of three
' pressure bands from GasValidityRange1 to GasValidityRange3, and evaluates that band's full
' two-variable polynomial of total degree six in P and T. Each liquid property checks one band and
' evaluates one such polynomial. The temperature limits and the paired pressure and
' temperature-width tables describe where the fits hold, and PSatGas, reused by PSatLiquid, gives
' the saturation curve. Calculate creates one instance on first use and reuses it, and apart from
' that shared reference no field holds state between calls.
Option Strict On

Namespace BestFit
    ''' <summary>
    ''' Methane (R-50) properties as polynomials in P (kPa) and T (K). Gas properties take one of
    ''' three pressure bands, liquid properties one band. Enthalpy in kJ/kg and entropy in kJ/(kg K)
    ''' with h = 0 and s = 0 for saturated liquid at the normal boiling point; density kg/m³,
    ''' viscosity µPa s, conductivity W/(m K). Decimal.MaxValue marks an invalid input or a P
    ''' outside the ranges. The fits come from published data: critical point, acentric factor,
    ''' ideal-gas heat capacity, saturation pressures, boiling-point density and latent heat
    ''' (Peng-Robinson equation of state calibrated on them), Chung and Jossi-Stiel-Thodos for gas
    ''' transport, Andrade and Sato-Riedel for the liquid.
    ''' </summary>
    Public Class Methane
        Inherits ARefrigerantBestFit

        ''' <summary>
        ''' Holds the one instance handed out by Calculate. It stays Nothing until the first call,
        ''' and because it is Shared, every caller sees the same reference.
        ''' </summary>
        Private Shared mobjInstance As Methane

        ''' <summary>
        ''' Private, so Calculate is the only way to obtain an instance.
        ''' </summary>
        Private Sub New()
            ' Only the base constructor runs. The class declares no instance fields, so every
            ' value it reports comes from the overridden members below.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates the single instance on first call and returns that same instance afterwards.
        ''' </summary>
        Public Shared Function Calculate() As Methane
            ' On the first call the field is Nothing and the object is built. Later calls skip the
            ' New and get the stored reference, so two calls return the same object and an Is
            ' comparison between them is True.
            If mobjInstance Is Nothing Then mobjInstance = New Methane()
            Return mobjInstance
        End Function

#Region "Properties"
        Public Overrides ReadOnly Property MolarMass As Decimal
            Get
                ' Methane's molar mass, 16.043 g/mol, returned as a constant. None of the fits in
                ' this class read it.
                Return 16.043D
            End Get
        End Property
        Public Overrides ReadOnly Property GasTMax As Decimal
            Get
                ' Upper temperature limit in kelvin, the same value as LiquidTMax. The property
                ' functions below do not compare T with it, so they evaluate any valid T.
                Return 186.7D
            End Get
        End Property
        Public Overrides ReadOnly Property GasTMin As Decimal
            Get
                ' The gas minimum of 99.4 K sits above the 91.7 K liquid minimum. Between those
                ' two temperatures only the liquid side has a stated range.
                Return 99.4D
            End Get
        End Property
        ''' <summary>
        ''' Bounds are written in psi and converted to kPa.
        ''' </summary>
        Public Overrides ReadOnly Property GasValidityRange1 As ZBrentBounds
            Get
                ' Band 1 runs from 5 to 60 psi, which is roughly 34.5 to 413.7 kPa at the standard
                ' 6.895 kPa per psi. Its upper end equals band 2's lower end. The property
                ' functions test band 1 first, so a P of exactly 60 psi is evaluated with the
                ' band-1 polynomial.
                Return New ZBrentBounds(Util.PsiTokPa(5D), Util.PsiTokPa(60D))
            End Get
        End Property
        Public Overrides ReadOnly Property GasValidityRange2 As ZBrentBounds
            Get
                ' Band 2 runs from 60 to 250 psi, roughly 413.7 to 1723.7 kPa, and shares both
                ' ends with its neighbours. Because the bands are tested in order, an exact 250
                ' psi matches here before band 3 is checked. Each read of this property builds a
                ' new ZBrentBounds and repeats the conversion.
                Return New ZBrentBounds(Util.PsiTokPa(60D), Util.PsiTokPa(250D))
            End Get
        End Property
        Public Overrides ReadOnly Property GasValidityRange3 As ZBrentBounds
            Get
                ' Band 3 runs from 250 to 580 psi, roughly 1723.7 to 4000 kPa. Above 580 psi, or
                ' below band 1's 5 psi, no gas branch matches and the property functions fall
                ' through to Decimal.MaxValue.
                Return New ZBrentBounds(Util.PsiTokPa(250D), Util.PsiTokPa(580D))
            End Get
        End Property
        Public Overrides ReadOnly Property LiquidTMax As Decimal
            Get
                ' The liquid ceiling is the same 186.7 K as GasTMax, so both phases stop at one
                ' temperature.
                Return 186.7D
            End Get
        End Property
        Public Overrides ReadOnly Property LiquidTMin As Decimal
            Get
                ' Liquid fits start at 91.7 K, which is 7.7 K below GasTMin.
                Return 91.7D
            End Get
        End Property
        Public Overrides ReadOnly Property LiquidValidityRange As ZBrentBounds
            Get
                ' This single band covers the same 5 to 580 psi span that the three gas bands
                ' cover together. Any P accepted by a gas function is therefore also accepted by
                ' the liquid functions, and the reverse is also true.
                Return New ZBrentBounds(Util.PsiTokPa(5D), Util.PsiTokPa(580D))
            End Get
        End Property
#End Region

#Region "Gas"
        ''' <summary>
        ''' Pressures in psi, paired by index with GetDeltaT_Gas.
        ''' </summary>
        Public Overrides Function GetDeltaP_Gas() As Decimal()
            ' There are 24 pressures, rising from 5 to 580 psi, which are the same ends as the gas
            ' bands. Each value is about 1.2 to 1.27 times the one before, so the points are
            ' roughly evenly spaced on a log scale: the gap is 1 psi at the bottom and 108.5 psi
            ' at the top. The band edges of 60 and 250 psi are not in the list. The literal builds
            ' a fresh array on each call, and it must keep the same length as GetDeltaT_Gas.
            Return {5D, 6D, 7.5D, 9.5D, 11.5D, 14D, 17.5D, 21D, 26D, 32D, 39.5D, 48.5D, _
                   59.5D, 73.5D, 90.5D, 111D, 136.5D, 168D, 206.5D, 253.5D, 312D, 383.5D, 471.5D, 580D}
        End Function

        ''' <summary>
        ''' Width (K) of the temperature search above saturation at the pressure of the same index.
        ''' </summary>
        Public Overrides Function GetDeltaT_Gas() As Decimal()
            ' All 24 entries are 120 K, so the gas window above saturation has the same width at
            ' every pressure in GetDeltaP_Gas. Changing one pressure's width means editing the
            ' entry at that pressure's index, keeping both arrays at 24 entries.
            Return {120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, _
                   120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D}
        End Function

        ''' <summary>
        ''' Saturation pressure (kPa) at T (K); the fit takes degrees Celsius.
        ''' </summary>
        Public Overrides Function PSatGas(ByVal T As Decimal) As Decimal
            ' Only validity is checked here. T is not compared with GasTMin or GasTMax, so a
            ' temperature outside them still yields a polynomial value.
            If Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' The fit's variable is degrees Celsius. If the conversion subtracts 273.15, the gas
            ' range of 99.4 to 186.7 K becomes about -173.8 to -86.5 °C. T is then negative
            ' throughout, so the odd powers change sign.
            T = Util.KelvinToCelcius(T)
            ' Eighth-degree polynomial in °C. The literals are Double and VB's ^ returns Double,
            ' so the sum is computed in Double and CDec converts it at the end. If the result
            ' exceeds the Decimal range, CDec throws OverflowException rather than returning
            ' MaxValue. The constant 28004.49 is the value at 0 °C, far above the roughly 4000 kPa
            ' top of the tables.
            Return CDec(28004.485878468564 + 409.4840437010328 * T - 0.10395531338027336 * T ^ 2 _
                        - 0.04992288011032924 * T ^ 3 - 0.0006053329501571328 * T ^ 4 - 3.964239467658127E-06 * T ^ 5 _
                        - 1.5458361161307397E-08 * T ^ 6 - 3.315851132753837E-11 * T ^ 7 - 2.9862983447954E-14 * T ^ 8)
        End Function

        ''' <summary>
        ''' Gas thermal conductivity (W/(m K)), P in kPa and T in K. Decimal.MaxValue when an input is
        ''' invalid or P is outside the gas ranges.
        ''' </summary>
        Public Overrides Function ConductivityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' VB's Or does not short-circuit, so both validity checks always run. If either one
            ' fails, the function returns the sentinel before any band is tested.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' Bands are tried in the order 1, 2, 3 with inclusive ends, so the first match wins at
            ' a shared boundary. And also evaluates both sides, so one call can read up to six
            ' GasValidityRange properties, each building its own ZBrentBounds.
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                ' The polynomial has 28 terms: every P^i T^j with i + j ≤ 6, grouped by power of
                ' T. There are seven pure-P terms including the constant, six carrying T, five
                ' carrying T², and so on down to T⁶ alone. P is in kPa, so near the band-1 top of
                ' about 414 kPa, P^6 is about 5e15, which is why the high-order coefficients are
                ' tiny.
                Return CDec(0.0013180360983529777 + 1.1987020227025093E-05 * P + 1.297638598840346E-08 * P ^ 2 _
                            + 5.387086719616294E-12 * P ^ 3 + 8.98495275168882E-16 * P ^ 4 + 5.511038618077989E-19 * P ^ 5 _
                            - 1.6549611193861952E-22 * P ^ 6 + 3.5709256049554165E-05 * T - 2.2078383195727942E-07 * P * T _
                            - 2.551017489219997E-10 * P ^ 2 * T - 8.586514621337527E-14 * P ^ 3 * T - 1.3117758281036161E-17 * P ^ 4 * T _
                            - 1.9706154119958594E-21 * P ^ 5 * T + 3.2523274865558796E-07 * T ^ 2 + 2.0900778239996537E-09 * P * T ^ 2 _
                            + 1.9622394092894156E-12 * P ^ 2 * T ^ 2 + 4.692143942205289E-16 * P ^ 3 * T ^ 2 + 4.243619382391703E-20 * P ^ 4 * T ^ 2 _
                            + 3.8853212924529977E-10 * T ^ 3 - 1.0792785045049089E-11 * P * T ^ 3 - 6.88225950287104E-15 * P ^ 2 * T ^ 3 _
                            - 8.719301577428832E-19 * P ^ 3 * T ^ 3 - 4.9685875559024E-12 * T ^ 4 + 2.8962132459213166E-14 * P * T ^ 4 _
                            + 9.205522076133024E-18 * P ^ 2 * T ^ 4 + 1.2161491859894523E-14 * T ^ 5 - 3.167450519781696E-17 * P * T ^ 5 _
                            - 9.489118987249357E-18 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                ' Band 2 uses the same 28-term layout with its own coefficients. Nothing in the
                ' code ties this fit to band 1's value at 60 psi, and an exact 60 psi never
                ' reaches this branch.
                Return CDec(0.00984954020301037 + 3.493033206209174E-05 * P + 2.700615641155267E-08 * P ^ 2 _
                            + 7.237720755030329E-12 * P ^ 3 + 8.103798617456688E-16 * P ^ 4 + 4.8355227434248776E-20 * P ^ 5 _
                            + 1.2627773522116073E-24 * P ^ 6 - 0.00031080731593109896 * T - 9.22310955254313E-07 * P * T _
                            - 5.70596997417434E-10 * P ^ 2 * T - 1.1323482384287325E-13 * P ^ 3 * T - 8.695788185972536E-18 * P ^ 4 * T _
                            - 2.723279381996686E-22 * P ^ 5 * T + 6.018453023938865E-06 * T ^ 2 + 1.048270736295835E-08 * P * T ^ 2 _
                            + 4.577589442060225E-12 * P ^ 2 * T ^ 2 + 5.942823363404886E-16 * P ^ 3 * T ^ 2 + 2.349914267180754E-20 * P ^ 4 * T ^ 2 _
                            - 4.814855250209278E-08 * T ^ 3 - 5.997769984627622E-11 * P * T ^ 3 - 1.6367891686115586E-14 * P ^ 2 * T ^ 3 _
                            - 1.0445798517392512E-18 * P ^ 3 * T ^ 3 + 2.219604918083403E-10 * T ^ 4 + 1.704136731783606E-13 * P * T ^ 4 _
                            + 2.1923557647071376E-17 * P ^ 2 * T ^ 4 - 5.406288730109046E-13 * T ^ 5 - 1.9166127327440553E-16 * P * T ^ 5 _
                            + 5.397085998761042E-16 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                ' Band 3 results are small remainders of large terms. At T = 150 K the pure-T
                ' terms alone are about +0.53, -2.99, +6.95, -8.39, +5.59, -1.95 and +0.28,
                ' summing to about 0.014. At P near 4000 kPa, P^6 is about 4.1e21, so even the
                ' 2.35e-23 coefficient adds roughly 0.1 W/(m K).
                Return CDec(0.5304573315951455 + 0.0005859275743024256 * P + 2.240947359873826E-07 * P ^ 2 _
                            + 3.4890009125541894E-11 * P ^ 3 + 3.6026624384088885E-15 * P ^ 4 + 2.8018553101356985E-20 * P ^ 5 _
                            + 2.3547862441711898E-23 * P ^ 6 - 0.0199644383379388 * T - 1.7379532137174268E-05 * P * T _
                            - 4.965387830059807E-09 * P ^ 2 * T - 6.050241297219129E-13 * P ^ 3 * T - 3.241055203520259E-17 * P ^ 4 * T _
                            - 1.7631038323331934E-21 * P ^ 5 * T + 0.000309063027979303 * T ^ 2 + 2.023654398869163E-07 * P * T ^ 2 _
                            + 4.15261522361039E-11 * P ^ 2 * T ^ 2 + 3.279396627573038E-15 * P ^ 3 * T ^ 2 + 1.1869305541022888E-19 * P ^ 4 * T ^ 2 _
                            - 2.4873415638485313E-06 * T ^ 3 - 1.1599392841288856E-09 * P * T ^ 3 - 1.5259761569792178E-13 * P ^ 2 * T ^ 3 _
                            - 6.347522270692959E-18 * P ^ 3 * T ^ 3 + 1.1044114622733957E-08 * T ^ 4 + 3.273275845478271E-12 * P * T ^ 4 _
                            + 2.1169697107478539E-16 * P ^ 2 * T ^ 4 - 2.5664985210855567E-11 * T ^ 5 - 3.656328298018346E-15 * P * T ^ 5 _
                            + 2.4438039436499582E-14 * T ^ 6)
            End If
            ' This line is reached only when P is below 5 psi or above 580 psi. The sentinel is an
            ' ordinary Decimal, so a caller can recognise it only by comparing with
            ' Decimal.MaxValue.
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Gas density (kg/m³), P in kPa and T in K. Decimal.MaxValue when an input is invalid or P
        ''' is outside the gas ranges.
        ''' </summary>
        Public Overrides Function DensityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Same guard as ConductivityGas: both checks run, and failing either one returns the
            ' sentinel. T is not bounded here.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' Band selection matches ConductivityGas exactly, so a given P uses the same band
            ' number in every gas property. Any change to the band edges shifts all six functions
            ' together.
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                Return CDec(0.8691231355335778 + 0.08221244237297703 * P + 8.148908735556953E-05 * P ^ 2 _
                            + 2.9517805963152394E-08 * P ^ 3 + 7.636108564850672E-12 * P ^ 4 + 1.1417181044167258E-15 * P ^ 5 _
                            + 6.295094576366055E-21 * P ^ 6 - 0.035169554016662885 * T - 0.0014153662173801151 * P * T _
                            - 1.5491675091226223E-06 * P ^ 2 * T - 4.702318730149987E-10 * P ^ 3 * T - 8.86477667635821E-14 * P ^ 4 * T _
                            - 7.049966599896175E-18 * P ^ 5 * T + 0.0005801167810144367 * T ^ 2 + 1.2647963641195854E-05 * P * T ^ 2 _
                            + 1.1508974924342416E-08 * P ^ 2 * T ^ 2 + 2.542368637916731E-12 * P ^ 3 * T ^ 2 + 2.589926096120578E-16 * P ^ 4 * T ^ 2 _
                            - 5.000066745960676E-06 * T ^ 3 - 6.207785072918677E-08 * P * T ^ 3 - 3.8996481319324686E-11 * P ^ 2 * T ^ 3 _
                            - 4.64388052388797E-15 * P ^ 3 * T ^ 3 + 2.3787852274599843E-08 * T ^ 4 + 1.591329281797819E-10 * P * T ^ 4 _
                            + 5.041292795988481E-14 * P ^ 2 * T ^ 4 - 5.932169398156716E-11 * T ^ 5 - 1.6687723978615926E-13 * P * T ^ 5 _
                            + 6.067317050405712E-14 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                ' The band-2 density terms grow quickly with T; the linear coefficient alone is
                ' -0.84 per kelvin. The sum is formed in Double, and CDec converts the total once.
                Return CDec(17.825624902470874 + 0.17977610347343376 * P + 0.00013754827023572676 * P ^ 2 _
                            + 3.357671404243416E-08 * P ^ 3 + 3.469321205771999E-12 * P ^ 4 + 2.0441895887374234E-16 * P ^ 5 _
                            + 5.141256230874124E-21 * P ^ 6 - 0.8423721903213778 * T - 0.004315644102332165 * P * T _
                            - 2.7491781773861613E-06 * P ^ 2 * T - 5.049685987691835E-10 * P ^ 3 * T - 3.633145460838741E-14 * P ^ 4 * T _
                            - 1.115935959421016E-18 * P ^ 5 * T + 0.015135454596223707 * T ^ 2 + 4.630193476828189E-05 * P * T ^ 2 _
                            + 2.097301336742415E-08 * P ^ 2 * T ^ 2 + 2.553766235557647E-12 * P ^ 3 * T ^ 2 + 9.558798121835468E-17 * P ^ 4 * T ^ 2 _
                            - 0.00013619649904467616 * T ^ 3 - 2.5316818178888774E-07 * P * T ^ 3 - 7.164835225867458E-11 * P ^ 2 * T ^ 3 _
                            - 4.333545054800288E-15 * P ^ 3 * T ^ 3 + 6.575787188064108E-07 * T ^ 4 + 6.914696591410404E-10 * P * T ^ 4 _
                            + 9.204296523446983E-14 * P ^ 2 * T ^ 4 - 1.6311635117248417E-09 * T ^ 5 - 7.502860625634309E-13 * P * T ^ 5 _
                            + 1.6351365998377194E-12 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                ' Band 3 has the largest coefficients in the gas set. At T = 150 K the pure-T
                ' terms are about 1022, -6681, +16808, -21303, +14532, -5102 and +725, which sum
                ' to roughly 0.9 before the P terms are added. A small relative change in one
                ' coefficient can therefore move the density a lot.
                Return CDec(1022.2057640298531 + 1.9820810680490386 * P + 0.0007996211245144463 * P ^ 2 _
                            + 1.1846617177341531E-07 * P ^ 3 + 7.942800880159871E-12 * P ^ 4 + 2.9378629777421063E-16 * P ^ 5 _
                            + 6.030197967730429E-21 * P ^ 6 - 44.53865595739057 * T - 0.05726463926698637 * P * T _
                            - 1.696156342477095E-05 * P ^ 2 * T - 1.808783716721805E-09 * P ^ 3 * T - 8.200749150828E-14 * P ^ 4 * T _
                            - 1.624711883666576E-18 * P ^ 5 * T + 0.7470184608498031 * T ^ 2 + 0.0006503724777165034 * P * T ^ 2 _
                            + 1.3349702164638198E-07 * P ^ 2 * T ^ 2 + 9.196910735727168E-12 * P ^ 3 * T ^ 2 + 2.13369334102733E-16 * P ^ 4 * T ^ 2 _
                            - 0.006312016722356501 * T ^ 3 - 3.612314518634565E-06 * P * T ^ 3 - 4.6227339073993514E-10 * P ^ 2 * T ^ 3 _
                            - 1.5588042164067265E-14 * P ^ 3 * T ^ 3 + 2.870492590167915E-05 * T ^ 4 + 9.829809342030183E-09 * P * T ^ 4 _
                            + 5.950381315647863E-13 * P ^ 2 * T ^ 4 - 6.71824219431E-08 * T ^ 5 - 1.0510712236436805E-11 * P * T ^ 5 _
                            + 6.360651752591458E-11 * T ^ 6)
            End If
            ' When P lies outside all three bands, the function returns the sentinel instead of
            ' extrapolating a density.
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Gas enthalpy (kJ/kg), P in kPa and T in K. Decimal.MaxValue when an input is invalid or P
        ''' is outside the gas ranges.
        ''' </summary>
        Public Overrides Function EnthalpyGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Same two-check guard as the other gas properties. This function does no range test
            ' on T.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' The enthalpy band is chosen by the same first-match test, so 60 psi and 250 psi go
            ' to bands 1 and 2 respectively.
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                Return CDec(354.9756436208207 - 0.2645027093309378 * P - 0.00021836187272321748 * P ^ 2 _
                            - 7.124833430118894E-08 * P ^ 3 - 1.704185836461548E-11 * P ^ 4 - 3.4627181044372703E-15 * P ^ 5 _
                            + 4.069944414791946E-19 * P ^ 6 + 1.4510176840083104 * T + 0.004941951777699078 * P * T _
                            + 4.302443460680925E-06 * P ^ 2 * T + 1.168099871438401E-09 * P ^ 3 * T + 2.1012402207097685E-13 * P ^ 4 * T _
                            + 1.7695099952535174E-17 * P ^ 5 * T - 0.0025047314210284543 * T ^ 2 - 4.5475857541355215E-05 * P * T ^ 2 _
                            - 3.2829869821706296E-08 * P ^ 2 * T ^ 2 - 6.503750512105453E-12 * P ^ 3 * T ^ 2 - 6.372995965374325E-16 * P ^ 4 * T ^ 2 _
                            + 3.577940049762866E-05 * T ^ 3 + 2.2795632070914385E-07 * P * T ^ 3 + 1.1385534640735061E-10 * P ^ 2 * T ^ 3 _
                            + 1.2234187160111563E-14 * P ^ 3 * T ^ 3 - 1.6909442430929257E-07 * T ^ 4 - 5.949487101794202E-10 * P * T ^ 4 _
                            - 1.5046364738820997E-13 * P ^ 2 * T ^ 4 + 4.212515519838131E-10 * T ^ 5 + 6.343044102846503E-13 * P * T ^ 5 _
                            - 4.310689229446965E-13 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                ' Band 2 enthalpy, with the same 28 terms ordered by power of T. The T coefficient
                ' of 7.36 is about five times band 1's 1.45.
                Return CDec(203.4802307222022 - 0.6114318405669492 * P - 0.0003668258477063769 * P ^ 2 _
                            - 7.806142972362089E-08 * P ^ 3 - 7.50408258017044E-12 * P ^ 4 - 4.128126703391459E-16 * P ^ 5 _
                            - 9.000904165845025E-21 * P ^ 6 + 7.363249248961547 * T + 0.015050873561816698 * P * T _
                            + 7.4659895159505365E-06 * P ^ 2 * T + 1.1974285307926917E-09 * P ^ 3 * T + 7.998678015352186E-14 * P ^ 4 * T _
                            + 2.2753575806698905E-18 * P ^ 5 * T - 0.09586754508797635 * T ^ 2 - 0.00016096702554458102 * P * T ^ 2 _
                            - 5.766177767154864E-08 * P ^ 2 * T ^ 2 - 6.162986613959446E-12 * P ^ 3 * T ^ 2 - 2.1388033379694792E-16 * P ^ 4 * T ^ 2 _
                            + 0.0008014488104882094 * T ^ 3 + 8.757731780030572E-07 * P * T ^ 3 + 1.989946957830665E-10 * P ^ 2 * T ^ 3 _
                            + 1.0627670690724942E-14 * P ^ 3 * T ^ 3 - 3.616938952494245E-06 * T ^ 4 - 2.3821126736010248E-09 * P * T ^ 4 _
                            - 2.580302209193736E-13 * P ^ 2 * T ^ 4 + 8.522624599981811E-09 * T ^ 5 + 2.5772774306468662E-12 * P * T ^ 5 _
                            - 8.207357287508978E-12 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                ' Band 3 enthalpy has the heaviest cancellation in the file. At T = 150 K the
                ' pure-T terms reach about 89,000 in size: -6013, +34865, -76923, +89189, -56998,
                ' +19070 and -2614. Together they sum to only about 577 before the P terms are
                ' added. Double's precision keeps that remainder meaningful.
                Return CDec(-6013.255629256462 - 6.257662892737165 * P - 0.002018852374192148 * P ^ 2 _
                            - 2.7339004275709963E-07 * P ^ 3 - 1.851961023602993E-11 * P ^ 4 - 7.09960646779593E-16 * P ^ 5 _
                            - 2.72510495729801E-20 * P ^ 6 + 232.4331002852666 * T + 0.17548201118708334 * P * T _
                            + 4.302322161952057E-05 * P ^ 2 * T + 4.279540950919936E-09 * P ^ 3 * T + 1.973448369537189E-13 * P ^ 4 * T _
                            + 4.879621311168323E-18 * P ^ 5 * T - 3.4187903793253835 * T ^ 2 - 0.0019495238555717596 * P * T ^ 2 _
                            - 3.412801436087586E-07 * P ^ 2 * T ^ 2 - 2.2326121610064535E-11 * P ^ 3 * T ^ 2 - 5.521974468542196E-16 * P ^ 4 * T ^ 2 _
                            + 0.026426316321647894 * T ^ 3 + 1.0673359998079955E-05 * P * T ^ 3 + 1.1947001494116668E-09 * P ^ 2 * T ^ 3 _
                            + 3.916298729538574E-14 * P ^ 3 * T ^ 3 - 0.00011258808676398967 * T ^ 4 - 2.8804589231431563E-08 * P * T ^ 4 _
                            - 1.5609726852863012E-12 * P ^ 2 * T ^ 4 + 2.511322754832682E-07 * T ^ 5 + 3.0703212041114897E-11 * P * T ^ 5 _
                            - 2.2946261737060897E-10 * T ^ 6)
            End If
            ' The out-of-band sentinel, as in the other gas functions.
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Gas entropy (kJ/(kg K)), P in kPa and T in K. Decimal.MaxValue when an input is invalid or
        ''' P is outside the gas ranges.
        ''' </summary>
        Public Overrides Function EntropyGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Both inputs are validated together because Or does not short-circuit. The entropy
            ' fits then use the same band order.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                ' In band 1 the pure-P coefficients alternate in sign (-0.028, +2.2e-4, -1.2e-6,
                ' …). Within the low band-1 pressures, the P terms mostly trim a value set by the
                ' T terms.
                Return CDec(2.9230031917648476 - 0.02799841824443655 * P + 0.00021723763937443196 * P ^ 2 _
                            - 1.1987044629625235E-06 * P ^ 3 + 3.7501734625263066E-09 * P ^ 4 - 6.1264691597858905E-12 * P ^ 5 _
                            + 4.03727293518437E-15 * P ^ 6 + 0.048352917142568626 * T + 6.657591674326641E-05 * P * T _
                            - 2.1469654879162738E-09 * P ^ 2 * T + 1.2023116104303177E-10 * P ^ 3 * T - 2.3707408466919216E-13 * P ^ 4 * T _
                            + 2.3747215962217743E-16 * P ^ 5 * T - 0.00035189426237879914 * T ^ 2 - 6.061038181728236E-07 * P * T ^ 2 _
                            - 1.2734974936756467E-10 * P ^ 2 * T ^ 2 - 1.3820017415360817E-13 * P ^ 3 * T ^ 2 - 8.522800495441672E-17 * P ^ 4 * T ^ 2 _
                            + 1.9402407551928933E-06 * T ^ 3 + 2.9265399218391333E-09 * P * T ^ 3 + 5.246731160919547E-13 * P ^ 2 * T ^ 3 _
                            + 4.0316471891574477E-16 * P ^ 3 * T ^ 3 - 6.700043057484853E-09 * T ^ 4 - 7.248979058096479E-12 * P * T ^ 4 _
                            - 9.651869212732163E-16 * P ^ 2 * T ^ 4 + 1.3027738474378682E-11 * T ^ 5 + 7.383643354492848E-15 * P * T ^ 5 _
                            - 1.089624343453353E-14 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                ' Band 2 entropy, with the same 28-term basis. Its constant of 0.537 replaces band
                ' 1's 2.923, and the T coefficients differ too.
                Return CDec(0.5370280264610234 - 0.008771113288393627 * P + 2.5552604329534194E-06 * P ^ 2 _
                            - 5.320561988482707E-09 * P ^ 3 + 2.769269757621672E-12 * P ^ 4 - 8.966314521094585E-16 * P ^ 5 _
                            + 1.1926073267628722E-19 * P ^ 6 + 0.0993857668841651 * T + 0.00012696457572373252 * P * T _
                            + 5.100443893119205E-08 * P ^ 2 * T + 7.324414407130537E-12 * P ^ 3 * T + 4.1790223801092843E-16 * P ^ 4 * T _
                            + 2.071310713641821E-20 * P ^ 5 * T - 0.0011299550089041007 * T ^ 2 - 1.315715829841172E-06 * P * T ^ 2 _
                            - 3.9047813691632513E-10 * P ^ 2 * T ^ 2 - 3.723551797402619E-14 * P ^ 3 * T ^ 2 - 1.2327924415356243E-18 * P ^ 4 * T ^ 2 _
                            + 8.134895404521226E-06 * T ^ 3 + 6.9273118028461985E-09 * P * T ^ 3 + 1.3326938240083355E-12 * P ^ 2 * T ^ 3 _
                            + 6.414833836944038E-17 * P ^ 3 * T ^ 3 - 3.389211429026929E-08 * T ^ 4 - 1.8301630245125024E-11 * P * T ^ 4 _
                            - 1.7096066144150194E-15 * P ^ 2 * T ^ 4 + 7.551820464605092E-11 * T ^ 5 + 1.9310274006626857E-14 * P * T ^ 5 _
                            - 6.971105239645179E-14 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                ' Band 3 entropy starts from a constant of -37.95 and a T coefficient of 1.45. At
                ' high T, the result again depends on large pure-T terms cancelling.
                Return CDec(-37.952429997722945 - 0.03889135609830407 * P - 1.075645564150529E-05 * P ^ 2 _
                            - 1.6231881744758323E-09 * P ^ 3 - 5.838153838164687E-14 * P ^ 4 - 7.829486975478749E-18 * P ^ 5 _
                            + 6.687699852082387E-23 * P ^ 6 + 1.453396925255582 * T + 0.0010381338266041147 * P * T _
                            + 2.3811409224723214E-07 * P ^ 2 * T + 2.2492886272898616E-11 * P ^ 3 * T + 1.013082150976535E-15 * P ^ 4 * T _
                            + 2.492980497106929E-20 * P ^ 5 * T - 0.02085761129373076 * T ^ 2 - 1.1332891731050288E-05 * P * T ^ 2 _
                            - 1.869307945584309E-09 * P ^ 2 * T ^ 2 - 1.169013050318748E-13 * P ^ 3 * T ^ 2 - 2.833375835405193E-18 * P ^ 4 * T ^ 2 _
                            + 0.00015832905961904545 * T ^ 3 + 6.11206171848048E-08 * P * T ^ 3 + 6.485268331660263E-12 * P ^ 2 * T ^ 3 _
                            + 2.0436136219619104E-16 * P ^ 3 * T ^ 3 - 6.64889096734906E-07 * T ^ 4 - 1.6283944443263205E-10 * P * T ^ 4 _
                            - 8.407642571992092E-15 * P ^ 2 * T ^ 4 + 1.4644676858196966E-09 * T ^ 5 + 1.7165033702420674E-13 * P * T ^ 5 _
                            - 1.3230971752892336E-12 * T ^ 6)
            End If
            ' Sentinel for a P outside the gas bands.
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Ratio of specific heats Cp/Cv of the gas, P in kPa and T in K. Decimal.MaxValue when an
        ''' input is invalid or P is outside the gas ranges.
        ''' </summary>
        Public Overrides Function KFactorGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Same guard as the other gas properties. The ratio is never checked for being above 1
            ' or positive; the polynomial value is returned as is.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                ' Band 1 ratio polynomial. Its constant of 2.13 is offset mainly by the T terms,
                ' which start at -0.018 per kelvin.
                Return CDec(2.127496581489792 + 0.008196918574467933 * P + 9.666689901140924E-06 * P ^ 2 _
                            + 3.8225125006308235E-09 * P ^ 3 + 9.858386445931022E-13 * P ^ 4 + 2.0201282776725593E-16 * P ^ 5 _
                            - 7.855106229510729E-21 * P ^ 6 - 0.01826526153373811 * T - 0.00019833332278629596 * P * T _
                            - 2.0097884860770203E-07 * P ^ 2 * T - 6.378710806506177E-11 * P ^ 3 * T - 1.2167692452180844E-14 * P ^ 4 * T _
                            - 1.1024899350461575E-18 * P ^ 5 * T + 0.0002548823728438043 * T ^ 2 + 2.047089663651168E-06 * P * T ^ 2 _
                            + 1.5949131242182417E-09 * P ^ 2 * T ^ 2 + 3.5978076887450466E-13 * P ^ 3 * T ^ 2 + 3.7015637982346096E-17 * P ^ 4 * T ^ 2 _
                            - 2.1035438147254017E-06 * T ^ 3 - 1.0909653085785892E-08 * P * T ^ 3 - 5.696680489238925E-12 * P ^ 2 * T ^ 3 _
                            - 6.830641387378367E-16 * P ^ 3 * T ^ 3 + 9.83284004541485E-09 * T ^ 4 + 2.955971628026946E-11 * P * T ^ 4 _
                            + 7.702035248067942E-15 * P ^ 2 * T ^ 4 - 2.4286509824871104E-11 * T ^ 5 - 3.231457089211254E-14 * P * T ^ 5 _
                            + 2.4688299547383483E-14 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                ' Band 2 ratio polynomial, with a constant of 13.29 and a T coefficient of -0.444.
                ' The 28 terms are in the same order as the other gas fits.
                Return CDec(13.287719652700847 + 0.0310733530260013 * P + 2.0639995684037657E-05 * P ^ 2 _
                            + 5.015353958762258E-09 * P ^ 3 + 5.654093507770543E-13 * P ^ 4 + 3.409582227156382E-17 * P ^ 5 _
                            + 1.2403180662602383E-21 * P ^ 6 - 0.4440522633417489 * T - 0.0008685074492255408 * P * T _
                            - 4.4073951135628476E-07 * P ^ 2 * T - 7.924175676457984E-11 * P ^ 3 * T - 6.087407790282171E-15 * P ^ 4 * T _
                            - 2.0061089771933288E-19 * P ^ 5 * T + 0.006868094893178361 * T ^ 2 + 9.758070739179924E-06 * P * T ^ 2 _
                            + 3.5293595225857726E-09 * P ^ 2 * T ^ 2 + 4.180873531538932E-13 * P ^ 3 * T ^ 2 + 1.6551109688686326E-17 * P ^ 4 * T ^ 2 _
                            - 5.569818706081696E-05 * T ^ 3 - 5.4527737938378975E-08 * P * T ^ 3 - 1.253336939854494E-11 * P ^ 2 * T ^ 3 _
                            - 7.368792790323619E-16 * P ^ 3 * T ^ 3 + 2.491977491861101E-07 * T ^ 4 + 1.5103058948300285E-10 * P * T ^ 4 _
                            + 1.6639997233817514E-14 * P ^ 2 * T ^ 4 - 5.837136527646867E-10 * T ^ 5 - 1.657338662087265E-13 * P * T ^ 5 _
                            + 5.599890522455139E-13 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                ' Band 3 shows the same cancellation. At T = 150 K the pure-T terms are about
                ' 768.9, -4077.5, +8893.6, -10191.3, +6472.2, -2160.9 and +296.5, summing to about
                ' 1.5 before the P terms are added.
                Return CDec(768.9103110488151 + 0.6596293432635804 * P + 0.0002091469244518201 * P ^ 2 _
                            + 3.1150802017796E-08 * P ^ 3 + 2.4761638841225473E-12 * P ^ 4 + 1.1256968834218576E-16 * P ^ 5 _
                            + 3.2055041505141896E-21 * P ^ 6 - 27.183588353861413 * T - 0.018771462985880217 * P * T _
                            - 4.600047082857563E-06 * P ^ 2 * T - 5.065021579114859E-10 * P ^ 3 * T - 2.7289845388631062E-14 * P ^ 4 * T _
                            - 6.926433110659757E-19 * P ^ 5 * T + 0.3952706937983757 * T ^ 2 + 0.00021076062203158593 * P * T ^ 2 _
                            + 3.758701310093506E-08 * P ^ 2 * T ^ 2 + 2.737115116036103E-12 * P ^ 3 * T ^ 2 + 7.653934242026924E-17 * P ^ 4 * T ^ 2 _
                            - 0.0030196364629228277 * T ^ 3 - 1.1674637720031613E-06 * P * T ^ 3 - 1.3535819263562394E-10 * P ^ 2 * T ^ 3 _
                            - 4.934977829167168E-15 * P ^ 3 * T ^ 3 + 1.2784648800481954E-05 * T ^ 4 + 3.193186953891717E-09 * P * T ^ 4 _
                            + 1.8156306022491234E-13 * P ^ 2 * T ^ 4 - 2.8456642275834952E-08 * T ^ 5 - 3.4539293701495163E-12 * P * T ^ 5 _
                            + 2.6033648673043947E-11 * T ^ 6)
            End If
            ' Reached only for P outside every gas band.
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Gas viscosity (µPa s), P in kPa and T in K. Decimal.MaxValue when an input is invalid or P
        ''' is outside the gas ranges.
        ''' </summary>
        Public Overrides Function ViscosityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Viscosity is validated like the other gas properties, with both checks evaluated and
            ' no T limit applied.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                ' Band 1 viscosity: a constant of 0.74 plus a T coefficient of 0.0206. At low
                ' pressure the T terms carry most of the value.
                Return CDec(0.7428599802968238 + 0.0012032864032086405 * P + 1.784285891305549E-06 * P ^ 2 _
                            + 1.0077323856440136E-09 * P ^ 3 + 8.707581461154998E-14 * P ^ 4 + 1.818174191148717E-16 * P ^ 5 _
                            - 6.381774656167236E-20 * P ^ 6 + 0.02059887093430892 * T - 2.297760355624697E-05 * P * T _
                            - 3.450054924890823E-08 * P ^ 2 * T - 1.547942109859283E-11 * P ^ 3 * T - 1.9619687097929316E-15 * P ^ 4 * T _
                            - 5.551624292470277E-19 * P ^ 5 * T + 0.00017066269260354627 * T ^ 2 + 2.2298309032543992E-07 * P * T ^ 2 _
                            + 2.6530420076573655E-10 * P ^ 2 * T ^ 2 + 8.242756778471057E-14 * P ^ 3 * T ^ 2 + 7.022207088456034E-18 * P ^ 4 * T ^ 2 _
                            - 6.249521968584973E-07 * T ^ 3 - 1.172996032713985E-09 * P * T ^ 3 - 9.35334902511513E-13 * P ^ 2 * T ^ 3 _
                            - 1.5023312769656013E-16 * P ^ 3 * T ^ 3 + 4.009352429290877E-10 * T ^ 4 + 3.1947694763284386E-12 * P * T ^ 4 _
                            + 1.259906310385329E-15 * P ^ 2 * T ^ 4 + 1.9156363151090335E-12 * T ^ 5 - 3.5381508856772276E-15 * P * T ^ 5 _
                            - 3.043576914350066E-15 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                ' Band 2 viscosity, built on the same basis. Its coefficients are unrelated to
                ' band 1's, so the band-1 value at 60 psi is the only one used at that boundary.
                Return CDec(2.4803207958620197 + 0.005566596994527827 * P + 5.089981619610656E-06 * P ^ 2 _
                            + 1.6292407547209368E-09 * P ^ 3 + 2.1213260892301569E-13 * P ^ 4 + 1.4057087830909944E-17 * P ^ 5 _
                            + 4.071578532017073E-22 * P ^ 6 - 0.04915648853337783 * T - 0.00015985381156995694 * P * T _
                            - 1.1092826509192297E-07 * P ^ 2 * T - 2.5888374944483992E-11 * P ^ 3 * T - 2.2876168221314107E-15 * P ^ 4 * T _
                            - 7.952887080368257E-20 * P ^ 5 * T + 0.001311670999319722 * T ^ 2 + 1.9010860696107212E-06 * P * T ^ 2 _
                            + 9.167975482741899E-10 * P ^ 2 * T ^ 2 + 1.379927848369162E-13 * P ^ 3 * T ^ 2 + 6.220485549590278E-18 * P ^ 4 * T ^ 2 _
                            - 1.035778077427706E-05 * T ^ 3 - 1.123888978349471E-08 * P * T ^ 3 - 3.365863460299909E-12 * P ^ 2 * T ^ 3 _
                            - 2.461712067832785E-16 * P ^ 3 * T ^ 3 + 4.608342791530529E-08 * T ^ 4 + 3.2788177841556344E-11 * P * T ^ 4 _
                            + 4.614264014584173E-15 * P ^ 2 * T ^ 4 - 1.1004805549326994E-10 * T ^ 5 - 3.771621625765027E-14 * P * T ^ 5 _
                            + 1.0903450173012523E-13 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                ' Band 3 viscosity starts from a constant of 162.4 and a T coefficient of -6.0.
                ' Like the other band-3 fits, it is a difference of large terms evaluated in
                ' Double.
                Return CDec(162.43396376103675 + 0.1654212417499446 * P + 6.414940266145001E-05 * P ^ 2 _
                            + 1.1453480415005774E-08 * P ^ 3 + 1.028965333245688E-12 * P ^ 4 + 4.7706333542528926E-17 * P ^ 5 _
                            + 1.7885379407625865E-21 * P ^ 6 - 6.0079322229082415 * T - 0.0049713115217128075 * P * T _
                            - 1.4747808614168344E-06 * P ^ 2 * T - 1.9162881179608581E-10 * P ^ 3 * T - 1.1415708736134984E-14 * P ^ 4 * T _
                            - 3.2482852883269155E-19 * P ^ 5 * T + 0.09246266636994888 * T ^ 2 + 5.8793635228866244E-05 * P * T ^ 2 _
                            + 1.2557671252647785E-08 * P ^ 2 * T ^ 2 + 1.0613707159138374E-12 * P ^ 3 * T ^ 2 + 3.309189260523748E-17 * P ^ 4 * T ^ 2 _
                            - 0.0007422824519500031 * T ^ 3 - 3.418180065318498E-07 * P * T ^ 3 - 4.6943160344042166E-11 * P ^ 2 * T ^ 3 _
                            - 1.967549498026714E-15 * P ^ 3 * T ^ 3 + 3.297847504172327E-06 * T ^ 4 + 9.77598672125778E-10 * P * T ^ 4 _
                            + 6.521276201980526E-14 * P ^ 2 * T ^ 4 - 7.687998450946488E-09 * T ^ 5 - 1.1020454021853763E-12 * P * T ^ 5 _
                            + 7.349230206243408E-12 * T ^ 6)
            End If
            ' Sentinel when no band contains P.
            Return Decimal.MaxValue
        End Function

#End Region

#Region "Liquid"
        ''' <summary>
        ''' Pressures in psi, paired by index with GetDeltaT_Liquid.
        ''' </summary>
        Public Overrides Function GetDeltaP_Liquid() As Decimal()
            ' Same 24 pressures as GetDeltaP_Gas, so the gas and liquid tables share their points.
            ' This is also a fresh array on each call, and it must stay the same length as
            ' GetDeltaT_Liquid.
            Return {5D, 6D, 7.5D, 9.5D, 11.5D, 14D, 17.5D, 21D, 26D, 32D, 39.5D, 48.5D, _
                   59.5D, 73.5D, 90.5D, 111D, 136.5D, 168D, 206.5D, 253.5D, 312D, 383.5D, 471.5D, 580D}
        End Function

        ''' <summary>
        ''' Width (K) of the temperature search below saturation at the pressure of the same index.
        ''' </summary>
        Public Overrides Function GetDeltaT_Liquid() As Decimal()
            ' Widths rise from 8 K at 5 psi through 10, 12, 14, 17 and 19 K, reach 20 K at 17.5
            ' psi, and stay at 20 K up to 580 psi. They are much narrower than the gas side's
            ' uniform 120 K.
            Return {8D, 10D, 12D, 14D, 17D, 19D, 20D, 20D, 20D, 20D, 20D, 20D, _
                   20D, 20D, 20D, 20D, 20D, 20D, 20D, 20D, 20D, 20D, 20D, 20D}
        End Function

        ''' <summary>
        ''' Treated as a single fluid: the liquid and gas saturation pressures are the same.
        ''' </summary>
        Public Overrides Function PSatLiquid(ByVal T As Decimal) As Decimal
            ' One saturation curve serves both phases. Any edit to PSatGas changes this result
            ' too, including its validity-only check on T.
            Return PSatGas(T)
        End Function

        ''' <summary>
        ''' Liquid thermal conductivity (W/(m K)), P in kPa and T in K. Decimal.MaxValue when an input
        ''' is invalid or P is outside the liquid range.
        ''' </summary>
        Public Overrides Function ConductivityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Same paired validity test as the gas functions. Both checks always run.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' With strict < and >, both ends are inclusive, so exactly 5 or 580 psi is accepted.
            ' There is no band choice: one polynomial covers the whole span.
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            ' Liquid conductivity uses the same 28-term total-degree-six basis as the gas fits,
            ' with one coefficient set for all pressures. It is computed in Double and converted
            ' by CDec.
            Return CDec(0.14377782306848536 - 0.0014891564713695575 * P - 1.2959706593801316E-06 * P ^ 2 _
                        - 1.9322394768222154E-10 * P ^ 3 - 1.5852768641998096E-14 * P ^ 4 - 1.9281474582339894E-18 * P ^ 5 _
                        - 6.889794507776484E-23 * P ^ 6 + 0.0102666578750942 * T + 6.087527430203734E-05 * P * T _
                        + 3.841068380431605E-08 * P ^ 2 * T + 4.608219789010394E-12 * P ^ 3 * T + 3.5268383338418646E-16 * P ^ 4 * T _
                        + 1.9001324964406846E-20 * P ^ 5 * T - 0.000322338999819273 * T ^ 2 - 1.0077700952069237E-06 * P * T ^ 2 _
                        - 4.405710900052682E-10 * P ^ 2 * T ^ 2 - 3.987981571046874E-14 * P ^ 3 * T ^ 2 - 1.871087530377973E-18 * P ^ 4 * T ^ 2 _
                        + 4.819715017407902E-06 * T ^ 3 + 8.541312644195333E-09 * P * T ^ 3 + 2.3498847583921742E-12 * P ^ 2 * T ^ 3 _
                        + 1.2256098775547976E-16 * P ^ 3 * T ^ 3 - 4.006027237617536E-08 * T ^ 4 - 3.738127720702642E-11 * P * T ^ 4 _
                        - 4.9497673098023474E-15 * P ^ 2 * T ^ 4 + 1.753570593628216E-10 * T ^ 5 + 6.778703456010028E-14 * P * T ^ 5 _
                        - 3.166575386700391E-13 * T ^ 6)
        End Function

        ''' <summary>
        ''' Liquid density (kg/m³), P in kPa and T in K. Decimal.MaxValue when an input is invalid or
        ''' P is outside the liquid range.
        ''' </summary>
        Public Overrides Function DensityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Validation is identical to the other liquid properties. T is not compared with
            ' LiquidTMin or LiquidTMax.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' Same inclusive single-range test as ConductivityLiquid.
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            ' At T = 120 K the pure-T terms are about -423, +7480, -24303, +41031, -38754, +19408
            ' and -4028, which sum to roughly 410 kg/m³ before the P terms are added. That shows
            ' how much cancellation the liquid density depends on.
            Return CDec(-423.11139280115844 - 3.9656561540937587 * P - 0.003240512687465804 * P ^ 2 _
                        - 4.3833164084145465E-07 * P ^ 3 - 4.2587275319364536E-11 * P ^ 4 - 6.391674501161153E-15 * P ^ 5 _
                        - 2.3464123601625127E-19 * P ^ 6 + 62.33091575496081 * T + 0.1688314887886727 * P * T _
                        + 9.905783277828996E-05 * P ^ 2 * T + 1.1547040280990548E-08 * P ^ 3 * T + 1.0691231171028178E-12 * P ^ 4 * T _
                        + 6.378804639979706E-17 * P ^ 5 * T - 1.6877114777780868 * T ^ 2 - 0.0029283565210330006 * P * T ^ 2 _
                        - 1.1877033212990841E-06 * P ^ 2 * T ^ 2 - 1.1040166172859251E-10 * P ^ 3 * T ^ 2 - 5.998116099409141E-15 * P ^ 4 * T ^ 2 _
                        + 0.02374447181921698 * T ^ 3 + 2.6067992095031733E-05 * P * T ^ 3 + 6.680097556844944E-09 * P ^ 2 * T ^ 3 _
                        + 3.6686498954378044E-13 * P ^ 3 * T ^ 3 - 0.0001868909067397194 * T ^ 4 - 1.1948727215092046E-07 * P * T ^ 4 _
                        - 1.4839773086189036E-11 * P ^ 2 * T ^ 4 + 7.799520775795893E-07 * T ^ 5 + 2.251362551868592E-10 * P * T ^ 5 _
                        - 1.348898394685177E-09 * T ^ 6)
        End Function

        ''' <summary>
        ''' Liquid enthalpy (kJ/kg), P in kPa and T in K. Decimal.MaxValue when an input is invalid or
        ''' P is outside the liquid range.
        ''' </summary>
        Public Overrides Function EnthalpyLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Both inputs are validated before the range test, and an invalid input returns the
            ' sentinel.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' The inclusive 5 to 580 psi range check is the same as for every liquid property.
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            ' Liquid enthalpy constant of 3908.6 with a T coefficient of -247.9. The result is a
            ' difference of large terms, measured on the same reference as the gas enthalpy.
            Return CDec(3908.550155574339 + 16.139379645036048 * P + 0.013370246042181736 * P ^ 2 _
                        + 2.6210407034183525E-06 * P ^ 3 + 2.6440436849276734E-10 * P ^ 4 + 2.105014744332972E-14 * P ^ 5 _
                        + 6.026123100379739E-19 * P ^ 6 - 247.8539620788676 * T - 0.694126582261224 * P * T _
                        - 0.00042302427021027964 * P ^ 2 * T - 6.425694552875423E-08 * P ^ 3 * T - 4.898650589822083E-12 * P ^ 4 * T _
                        - 1.896640977952579E-16 * P ^ 5 * T + 6.184666696501499 * T ^ 2 + 0.011980779097752227 * P * T ^ 2 _
                        + 5.107907632410238E-06 * P ^ 2 * T ^ 2 + 5.428110674706333E-10 * P ^ 3 * T ^ 2 + 2.256147779731012E-14 * P ^ 4 * T ^ 2 _
                        - 0.08120677446877839 * T ^ 3 - 0.00010417234761471882 * P * T ^ 3 - 2.8006100487945858E-08 * P ^ 2 * T ^ 3 _
                        - 1.568742138174552E-12 * P ^ 3 * T ^ 3 + 0.0005986812548867855 * T ^ 4 + 4.5774040422073007E-07 * P * T ^ 4 _
                        + 5.890585246738932E-11 * P ^ 2 * T ^ 4 - 2.3508069100124314E-06 * T ^ 5 - 8.144676380613035E-10 * P * T ^ 5 _
                        + 3.8437222744609826E-09 * T ^ 6)
        End Function

        ''' <summary>
        ''' Liquid viscosity (µPa s), P in kPa and T in K. Decimal.MaxValue when an input is invalid
        ''' or P is outside the liquid range.
        ''' </summary>
        Public Overrides Function ViscosityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Same guard as the other liquid functions.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' Same inclusive single range: no pressure band switching.
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            ' The liquid viscosity fit has the largest constant in the file, 25959, with a T
            ' coefficient of -1196.5 and T² of 23.7. The final value in µPa s is what remains
            ' after these large terms nearly cancel.
            Return CDec(25959.36258181126 + 9.304921237329655 * P + 0.0023816832287126694 * P ^ 2 _
                        + 4.802689061154628E-07 * P ^ 3 + 6.472894203176919E-11 * P ^ 4 + 4.536142216821041E-15 * P ^ 5 _
                        + 1.2377181386068754E-19 * P ^ 6 - 1196.5129610988865 * T - 0.4168321856937834 * P * T _
                        - 9.225741184453887E-05 * P ^ 2 * T - 1.4055814329971401E-08 * P ^ 3 * T - 1.2133399772323159E-12 * P ^ 4 * T _
                        - 4.092313837782969E-17 * P ^ 5 * T + 23.732116482337474 * T ^ 2 + 0.007448076084922036 * P * T ^ 2 _
                        + 1.3114831744313437E-06 * P ^ 2 * T ^ 2 + 1.3339775658218067E-10 * P ^ 3 * T ^ 2 + 5.576438276958748E-15 * P ^ 4 * T ^ 2 _
                        - 0.25606143621328603 * T ^ 3 - 6.632239731627686E-05 * P * T ^ 3 - 8.14327741904787E-09 * P ^ 2 * T ^ 3 _
                        - 4.1324817777188555E-13 * P ^ 3 * T ^ 3 + 0.0015751855186339943 * T ^ 4 + 2.9421003482473835E-07 * P * T ^ 4 _
                        + 1.8690695682852478E-11 * P ^ 2 * T ^ 4 - 5.2175748580253135E-06 * T ^ 5 - 5.200227285919847E-10 * P * T ^ 5 _
                        + 7.250569709034893E-09 * T ^ 6)
        End Function

        ''' <summary>
        ''' Liquid entropy (kJ/(kg K)), P in kPa and T in K. Decimal.MaxValue when an input is invalid
        ''' or P is outside the liquid range.
        ''' </summary>
        Public Overrides Function EntropyLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' The last liquid property uses the same two guards in the same order.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' Out-of-range P returns the sentinel before the polynomial is evaluated.
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            ' Liquid entropy: a constant of 15.38 and a T coefficient of -1.157, on the same
            ' 28-term basis and in the same term order as the other fits.
            Return CDec(15.377276878588589 + 0.08541266888048053 * P + 7.133407370791426E-05 * P ^ 2 _
                        + 1.407134995945121E-08 * P ^ 3 + 1.4170255852301077E-12 * P ^ 4 + 1.1138165187063323E-16 * P ^ 5 _
                        + 3.1623232615167478E-21 * P ^ 6 - 1.1574916316807682 * T - 0.0036703706241823235 * P * T _
                        - 2.2552371497796235E-06 * P ^ 2 * T - 3.4406539530560797E-10 * P ^ 3 * T - 2.610455794058571E-14 * P ^ 4 * T _
                        - 1.0003143170973394E-18 * P ^ 5 * T + 0.030440625203816955 * T ^ 2 + 6.327336337626361E-05 * P * T ^ 2 _
                        + 2.7195688554759E-08 * P ^ 2 * T ^ 2 + 2.8968748495710583E-12 * P ^ 3 * T ^ 2 + 1.196769279391039E-16 * P ^ 4 * T ^ 2 _
                        - 0.0004077165474102459 * T ^ 3 - 5.493573232917211E-07 * P * T ^ 3 - 1.4883710737077651E-10 * P ^ 2 * T ^ 3 _
                        - 8.342268088738514E-15 * P ^ 3 * T ^ 3 + 3.036361000689158E-06 * T ^ 4 + 2.4099804371251585E-09 * P * T ^ 4 _
                        + 3.123522094984098E-13 * P ^ 2 * T ^ 4 - 1.1996532545228085E-08 * T ^ 5 - 4.280844830148306E-12 * P * T ^ 5 _
                        + 1.9697668707321074E-11 * T ^ 6)
        End Function

#End Region

    End Class
End Namespace
