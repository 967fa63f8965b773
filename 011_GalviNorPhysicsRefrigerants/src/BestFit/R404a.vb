' Supplies R-404A properties as polynomial fits in pressure and temperature, exposed as overrides
' of ARefrigerantBestFit through one shared instance that Calculate creates on first use. Each
' two-argument gas function tests the three gas pressure bands in order and evaluates the 28-term
' polynomial, all products P^i·T^j with i + j up to six, of the first band whose inclusive bounds
' hold P. Each liquid function checks one pressure band and evaluates one polynomial of the same
' layout. Inputs and results are Decimal, but every sum is formed in Double, because the ^
' operator and the literals are Double, and Option Strict On then demands the explicit CDec back
' to Decimal. Decimal.MaxValue is the single failure value, for invalid input and out-of-band
' pressure alike.
Option Strict On

Namespace BestFit
    ''' <summary>
    ''' R-404A (R-125/R-143a/R-134a 44/52/4 by mass) properties as polynomials in P (kPa) and T (K),
    ''' the blend taken as one fluid (its glide is under 1 K). Gas properties take one of three
    ''' pressure bands, liquid properties one band. Enthalpy in kJ/kg and entropy in kJ/(kg K) with
    ''' h = 200 and s = 1 for saturated liquid at 0 °C (IIR); density kg/m³, viscosity µPa s,
    ''' conductivity W/(m K). Decimal.MaxValue marks an invalid input or a P outside the ranges. The
    ''' fits come from published data: critical point, acentric factor, saturation pressures, liquid
    ''' density, the components' ideal-gas heat capacities (Peng-Robinson equation of state
    ''' calibrated on them), Chung and Jossi-Stiel-Thodos for gas transport, Andrade and Sato-Riedel
    ''' for the liquid.
    ''' </summary>
    Public Class R404a
        Inherits ARefrigerantBestFit

        ''' <summary>
        ''' Holds the one instance handed out by Calculate. It stays Nothing until the first call
        ''' and nothing in this class resets it, so every later call returns the same object.
        ''' </summary>
        Private Shared mobjInstance As R404a

        ''' <summary>
        ''' Private, so Calculate is the only way to obtain an instance.
        ''' </summary>
        Private Sub New()
            ' Runs the base constructor. This class adds no instance state of its own: every value
            ' it returns is either a constant or computed from the arguments.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates the single instance on first call and returns that same instance afterwards.
        ''' </summary>
        Public Shared Function Calculate() As R404a
            ' Creation is lazy. The constructor runs only on the call that finds the field still
            ' Nothing.
            If mobjInstance Is Nothing Then mobjInstance = New R404a()
            Return mobjInstance
        End Function

#Region "Properties"
        ''' <summary>
        ''' A fixed constant. No method in this class reads it, so changing it affects only code
        ''' that reads the property.
        ''' </summary>
        Public Overrides ReadOnly Property MolarMass As Decimal
            Get
                Return 97.604D
            End Get
        End Property
        ''' <summary>
        ''' 337 K is 63.85 °C. The gas functions below compare only P with their bands and never
        ''' check T against this limit or GasTMin, so any temperature window must be enforced by
        ''' whoever reads these properties.
        ''' </summary>
        Public Overrides ReadOnly Property GasTMax As Decimal
            Get
                Return 337D
            End Get
        End Property
        ''' <summary>
        ''' 195.1 K is -78.05 °C. The liquid minimum is 173 K, so a T between the two is inside the
        ''' liquid window but below the gas one.
        ''' </summary>
        Public Overrides ReadOnly Property GasTMin As Decimal
            Get
                Return 195.1D
            End Get
        End Property
        ''' <summary>
        ''' Bounds are written in psi and converted to kPa.
        ''' </summary>
        Public Overrides ReadOnly Property GasValidityRange1 As ZBrentBounds
            Get
                ' The bands chain end to end. Each upper bound is built from the same psi value as
                ' the next band's lower bound (60 and 200 psi), so together they cover 2.5 to 450
                ' psi without a gap. The getter builds a fresh ZBrentBounds and repeats both
                ' conversions on every access.
                Return New ZBrentBounds(Util.PsiTokPa(2.5D), Util.PsiTokPa(60D))
            End Get
        End Property
        Public Overrides ReadOnly Property GasValidityRange2 As ZBrentBounds
            Get
                ' Shares the 60 psi edge with band 1. A P exactly at that edge passes both
                ' inclusive tests, but the gas functions test band 1 first, so band 1's polynomial
                ' is used there.
                Return New ZBrentBounds(Util.PsiTokPa(60D), Util.PsiTokPa(200D))
            End Get
        End Property
        Public Overrides ReadOnly Property GasValidityRange3 As ZBrentBounds
            Get
                ' The top band. A P of exactly 200 psi goes to band 2 for the same first-match
                ' reason. Above 450 psi no band matches and the gas functions return
                ' Decimal.MaxValue.
                Return New ZBrentBounds(Util.PsiTokPa(200D), Util.PsiTokPa(450D))
            End Get
        End Property
        ''' <summary>
        ''' Same upper temperature as the gas side. No liquid function here compares T with it.
        ''' </summary>
        Public Overrides ReadOnly Property LiquidTMax As Decimal
            Get
                Return 337D
            End Get
        End Property
        ''' <summary>
        ''' 173 K is -100.15 °C, about 22 K below GasTMin.
        ''' </summary>
        Public Overrides ReadOnly Property LiquidTMin As Decimal
            Get
                Return 173D
            End Get
        End Property
        Public Overrides ReadOnly Property LiquidValidityRange As ZBrentBounds
            Get
                ' One band spanning the same 2.5 to 450 psi as the three gas bands together. The
                ' liquid functions therefore accept exactly the pressures the gas functions
                ' accept, although the gas side splits them across three fits.
                Return New ZBrentBounds(Util.PsiTokPa(2.5D), Util.PsiTokPa(450D))
            End Get
        End Property
#End Region

#Region "Gas"
        ''' <summary>
        ''' Pressures in psi, paired by index with GetDeltaT_Gas.
        ''' </summary>
        Public Overrides Function GetDeltaP_Gas() As Decimal()
            ' 24 points, mostly rising by a ratio of about 1.25 (for example 359 to 450), from the
            ' lowest to the highest gas bound. The band edges at 60 and 200 psi are not in the
            ' list: 59 falls in band 1 and 74 in band 2, while 182.5 falls in band 2 and 228.5 in
            ' band 3. The array literal builds a new array on each call, so a caller that edits it
            ' does not change later results.
            Return {2.5D, 3D, 4D, 5D, 6D, 7.5D, 9.5D, 12D, 15D, 19D, 24D, 30D, _
                   37.5D, 47D, 59D, 74D, 92.5D, 116D, 145.5D, 182.5D, 228.5D, 286.5D, 359D, 450D}
        End Function

        ''' <summary>
        ''' Width (K) of the temperature search above saturation at the pressure of the same index.
        ''' </summary>
        Public Overrides Function GetDeltaT_Gas() As Decimal()
            ' Also 24 entries, which index pairing with GetDeltaP_Gas requires. Every entry is 120
            ' K, so the search width does not vary with pressure. Adding a pressure to
            ' GetDeltaP_Gas needs a width added here at the same position.
            Return {120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, _
                   120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D}
        End Function

        ''' <summary>
        ''' Saturation pressure (kPa) at T (K); the fit takes degrees Celsius.
        ''' </summary>
        Public Overrides Function PSatGas(ByVal T As Decimal) As Decimal
            ' Validity is checked on the Kelvin input before any conversion. An invalid T returns
            ' the sentinel instead of a pressure.
            If Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' From here on T holds the Celsius value the fit expects. The parameter is ByVal, so
            ' the caller's variable keeps its Kelvin value.
            T = Util.KelvinToCelcius(T)
            ' Eighth-degree polynomial in the Celsius value t. At t = 0 every power vanishes and
            ' the result is the constant, about 599.4 kPa. At t = -40 the terms sum to about 132.7
            ' kPa, with the t, t² and t³ terms (-764.2, +371.8, -80.6) doing most of the work.
            Return CDec(599.412017864417 + 19.10446826438442 * T + 0.23236778015573012 * T ^ 2 _
                        + 0.0012591026532991327 * T ^ 3 + 2.4715294869646888E-06 * T ^ 4 + 2.3367601491774745E-09 * T ^ 5 _
                        + 3.57546522340889E-11 * T ^ 6 + 6.912706406692742E-14 * T ^ 7 - 3.0732238093360066E-16 * T ^ 8)
        End Function

        ''' <summary>
        ''' Gas thermal conductivity (W/(m K)), P in kPa and T in K. Decimal.MaxValue when an input is
        ''' invalid or P is outside the gas ranges.
        ''' </summary>
        Public Overrides Function ConductivityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Or does not short-circuit, so both checks always run. Either one failing returns the
            ' sentinel before any band is examined.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' And also evaluates both comparisons, so this test calls the band 1 getter twice. A P
            ' in band 3, or outside every band, goes through six getter calls before a result.
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                ' Band 1 conductivity: all 28 terms P^i·T^j with i + j up to 6, with P in kPa and
                ' T in K used as received, with no offset or scaling.
                Return CDec(0.00040352797352176433 + 8.356372965961743E-06 * P + 1.589578255480296E-08 * P ^ 2 _
                            + 9.665354921858961E-12 * P ^ 3 + 2.504770774113976E-15 * P ^ 4 + 2.517394361379107E-19 * P ^ 5 _
                            + 1.561391006046421E-23 * P ^ 6 + 1.1625741606068206E-05 * T - 1.007675579928536E-07 * P * T _
                            - 1.926193267947525E-10 * P ^ 2 * T - 9.289126168370252E-14 * P ^ 3 * T - 1.664294599698295E-17 * P ^ 4 * T _
                            - 8.751447528351545E-22 * P ^ 5 * T + 7.316618988726994E-08 * T ^ 2 + 6.128222285636104E-10 * P * T ^ 2 _
                            + 9.116696897096447E-13 * P ^ 2 * T ^ 2 + 3.0216079422897324E-16 * P ^ 3 * T ^ 2 + 2.7829753582590924E-20 * P ^ 4 * T ^ 2 _
                            + 3.505173313294618E-10 * T ^ 3 - 2.0150589385735176E-12 * P * T ^ 3 - 1.9673447349223967E-15 * P ^ 2 * T ^ 3 _
                            - 3.3150427049593066E-19 * P ^ 3 * T ^ 3 - 9.411823486710703E-13 * T ^ 4 + 3.429660168731893E-15 * P * T ^ 4 _
                            + 1.6191107440358106E-18 * P ^ 2 * T ^ 4 + 9.39506996726253E-16 * T ^ 5 - 2.375389956931737E-18 * P * T ^ 5 _
                            - 2.863277621652135E-19 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                ' Band 2 has its own 28 coefficients, and nothing joins the bands. The band 1 and
                ' band 2 values at the 60 psi edge need not agree, so a caller stepping P across
                ' it can see a jump.
                Return CDec(0.021863004270462418 + 6.334499568917747E-05 * P + 5.806999563798174E-08 * P ^ 2 _
                            + 1.9878368238887216E-11 * P ^ 3 + 2.7682553076892093E-15 * P ^ 4 + 1.7701015848697654E-19 * P ^ 5 _
                            + 4.178186323444497E-24 * P ^ 6 - 0.0004783638822207579 * T - 1.0934256417199856E-06 * P * T _
                            - 7.659730241105303E-10 * P ^ 2 * T - 1.9054524363713262E-13 * P ^ 3 * T - 1.7660746709210507E-17 * P ^ 4 * T _
                            - 5.696776647336824E-22 * P ^ 5 * T + 4.677190269209128E-06 * T ^ 2 + 7.693263948485835E-09 * P * T ^ 2 _
                            + 3.808195317312987E-12 * P ^ 2 * T ^ 2 + 6.11152462584532E-16 * P ^ 3 * T ^ 2 + 2.8259354992157516E-20 * P ^ 4 * T ^ 2 _
                            - 2.243929948387732E-08 * T ^ 3 - 2.697944240271324E-11 * P * T ^ 3 - 8.417649922134794E-15 * P ^ 2 * T ^ 3 _
                            - 6.550137628771377E-19 * P ^ 3 * T ^ 3 + 6.175707692307271E-11 * T ^ 4 + 4.697530910818433E-14 * P * T ^ 4 _
                            + 6.965749739384631E-18 * P ^ 2 * T ^ 4 - 8.999933054101753E-14 * T ^ 5 - 3.2462448337064206E-17 * P * T ^ 5 _
                            + 5.406912991315102E-17 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                ' Band 3 depends on heavy cancellation. At T = 300 the T-only terms range from
                ' about -63.6 to +48.4 yet sum to about 0.014 before the P terms are added, so
                ' rounding any coefficient here shifts the result by far more than its own size.
                Return CDec(2.927830081033369 + 0.0026842006564621775 * P + 9.630241908429176E-07 * P ^ 2 _
                            + 1.627834845804216E-10 * P ^ 3 + 1.357495380724273E-14 * P ^ 4 + 5.745747539884924E-19 * P ^ 5 _
                            + 1.2702458440052787E-23 * P ^ 6 - 0.06055189542453193 * T - 4.5479360512810844E-05 * P * T _
                            - 1.2681455990992563E-08 * P ^ 2 * T - 1.5668249418077292E-12 * P ^ 3 * T - 8.660069136850364E-17 * P ^ 4 * T _
                            - 1.9316186111199485E-21 * P ^ 5 * T + 0.0005190657347442469 * T ^ 2 + 3.0589466870950544E-07 * P * T ^ 2 _
                            + 6.22171128868726E-11 * P ^ 2 * T ^ 2 + 5.014517866085764E-15 * P ^ 3 * T ^ 2 + 1.392705743870684E-19 * P ^ 4 * T ^ 2 _
                            - 2.356328253882413E-06 * T ^ 3 - 1.0206419675390297E-09 * P * T ^ 3 - 1.3484973275555595E-13 * P ^ 2 * T ^ 3 _
                            - 5.345804505889482E-18 * P ^ 3 * T ^ 3 + 5.97750824072883E-09 * T ^ 4 + 1.6897726892499542E-12 * P * T ^ 4 _
                            + 1.0903791021644629E-16 * P ^ 2 * T ^ 4 - 8.030897975333521E-12 * T ^ 5 - 1.1110319825264963E-15 * P * T ^ 5 _
                            + 4.46403023190137E-15 * T ^ 6)
            End If
            ' Reached only when P lies below band 1 or above band 3, since the bands leave no gap
            ' between them.
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Gas density (kg/m³), P in kPa and T in K. Decimal.MaxValue when an input is invalid or P
        ''' is outside the gas ranges.
        ''' </summary>
        Public Overrides Function DensityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Same screening as the other gas functions. Callers must test for Decimal.MaxValue
            ' rather than treat it as a density.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' Inclusive bounds on both sides. The first band that contains P decides which
            ' polynomial runs.
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                ' Band 1 density. T is not range-checked, so a T outside GasTMin to GasTMax still
                ' produces a number from the same polynomial.
                Return CDec(1.7517618209838817 + 0.30676564897923125 * P + 0.0005588871705632868 * P ^ 2 _
                            + 3.224693511648066E-07 * P ^ 3 + 7.877675048363942E-11 * P ^ 4 + 7.535542094962121E-15 * P ^ 5 _
                            - 3.8861476654902237E-19 * P ^ 6 - 0.043180059639103624 * T - 0.0032474811656631247 * P * T _
                            - 6.4777067923789286E-06 * P ^ 2 * T - 3.008390946644834E-09 * P ^ 3 * T - 5.105727973220964E-13 * P ^ 4 * T _
                            - 2.277769071684545E-17 * P ^ 5 * T + 0.0004367796491656484 * T ^ 2 + 1.7915055791267314E-05 * P * T ^ 2 _
                            + 2.9346527415836634E-08 * P ^ 2 * T ^ 2 + 9.489950873830098E-12 * P ^ 3 * T ^ 2 + 8.286073868164998E-16 * P ^ 4 * T ^ 2 _
                            - 2.3240610555746964E-06 * T ^ 3 - 5.4516284234569735E-08 * P * T ^ 3 - 6.071493570140213E-11 * P ^ 2 * T ^ 3 _
                            - 1.0089387417641338E-14 * P ^ 3 * T ^ 3 + 6.869252295888403E-09 * T ^ 4 + 8.700776563860455E-11 * P * T ^ 4 _
                            + 4.798205888319386E-14 * P ^ 2 * T ^ 4 - 1.0705510047107969E-11 * T ^ 5 - 5.702439969917667E-14 * P * T ^ 5 _
                            + 6.8795472422645144E-15 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                ' A band's 28 coefficients belong together. Swapping or rounding a single one
                ' changes every result in that band.
                Return CDec(315.87230203520244 + 1.7705456722962436 * P + 0.0018153662583611846 * P ^ 2 _
                            + 6.106656166720783E-07 * P ^ 3 + 8.087824515529487E-11 * P ^ 4 + 5.075138513055691E-15 * P ^ 5 _
                            + 1.145201349196107E-19 * P ^ 6 - 8.031521567251156 * T - 0.029693217860700498 * P * T _
                            - 2.3270247725099934E-05 * P ^ 2 * T - 5.717566065773895E-09 * P ^ 3 * T - 5.084543419717741E-13 * P ^ 4 * T _
                            - 1.6076150291561078E-17 * P ^ 5 * T + 0.08154327663563304 * T ^ 2 + 0.00020608349722404349 * P * T ^ 2 _
                            + 1.1279827549130336E-07 * P ^ 2 * T ^ 2 + 1.7942297377625355E-11 * P ^ 3 * T ^ 2 + 8.014988234244545E-16 * P ^ 4 * T ^ 2 _
                            - 0.0004271860916401031 * T ^ 3 - 7.147943026692392E-07 * P * T ^ 3 - 2.436857532240835E-10 * P ^ 2 * T ^ 3 _
                            - 1.8841515551624986E-14 * P ^ 3 * T ^ 3 + 1.2255331042258613E-06 * T ^ 4 + 1.2313971059094854E-09 * P * T ^ 4 _
                            + 1.9745469384842262E-13 * P ^ 2 * T ^ 4 - 1.8336400748526445E-09 * T ^ 5 - 8.418458636715917E-13 * P * T ^ 5 _
                            + 1.1215411832888073E-12 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                ' Band 3 density is the most extreme case of cancellation. At T = 300 the T term
                ' alone is about -257,400 and the T² term about +701,500, so the result comes out
                ' of near-total cancellation within the roughly 15 to 16 significant digits that
                ' Double carries.
                Return CDec(38447.16243817683 + 52.51062916486884 * P + 0.021443670729036742 * P ^ 2 _
                            + 3.5981796706529937E-06 * P ^ 3 + 2.7646447403998594E-10 * P ^ 4 + 1.0571327500811602E-14 * P ^ 5 _
                            + 1.7994630099425514E-19 * P ^ 6 - 857.9897482432144 * T - 0.8974673149442864 * P * T _
                            - 0.00027698286988478405 * P ^ 2 * T - 3.359645600149372E-08 * P ^ 3 * T - 1.7092723278173887E-12 * P ^ 4 * T _
                            - 3.3302625459593E-17 * P ^ 5 * T + 7.7944666513588166 * T ^ 2 + 0.006057165850671116 * P * T ^ 2 _
                            + 1.3313456129870036E-06 * P ^ 2 * T ^ 2 + 1.043565922093997E-10 * P ^ 3 * T ^ 2 + 2.6472954139353867E-15 * P ^ 4 * T ^ 2 _
                            - 0.03700444980253281 * T ^ 3 - 2.0185151095867887E-05 * P * T ^ 3 - 2.8242780618049637E-09 * P ^ 2 * T ^ 3 _
                            - 1.0788359167577858E-13 * P ^ 3 * T ^ 3 + 9.705614757222466E-05 * T ^ 4 + 3.325009838540412E-08 * P * T ^ 4 _
                            + 2.23295284846439E-12 * P ^ 2 * T ^ 4 - 1.3360339092492763E-07 * T ^ 5 - 2.1684521579093684E-11 * P * T ^ 5 _
                            + 7.553619085144045E-11 * T ^ 6)
            End If
            ' Out-of-band P gets the same sentinel as invalid input, so a caller cannot tell the
            ' two apart from the return value alone.
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Gas enthalpy (kJ/kg), P in kPa and T in K. Decimal.MaxValue when an input is invalid or P
        ''' is outside the gas ranges.
        ''' </summary>
        Public Overrides Function EnthalpyGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Invalid P or T is caught here, before any band bound is read.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' The band choice matches ConductivityGas and DensityGas exactly, so every gas
            ' property at one P comes from the same band.
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                ' Band 1 enthalpy, on the saturated-liquid reference given in the class summary.
                ' The constant is about 221.1 and the linear T coefficient about +0.290, but only
                ' the full sum is meaningful.
                Return CDec(221.14179120870693 - 0.10491282501818756 * P - 0.00017710184636365173 * P ^ 2 _
                            - 9.895483831319683E-08 * P ^ 3 - 6.5087557501818434E-12 * P ^ 4 - 3.1809666025035384E-15 * P ^ 5 _
                            - 5.438217354247988E-19 * P ^ 6 + 0.28971582512657074 * T + 0.0009027652859636795 * P * T _
                            + 2.0290565100925534E-06 * P ^ 2 * T + 8.813053433188759E-10 * P ^ 3 * T + 4.389065595370996E-14 * P ^ 4 * T _
                            + 1.2530354508962243E-17 * P ^ 5 * T + 0.0014852266966868307 * T ^ 2 - 3.8108315483147054E-06 * P * T ^ 2 _
                            - 8.997116345047755E-09 * P ^ 2 * T ^ 2 - 2.6277422944040484E-12 * P ^ 3 * T ^ 2 - 7.947886970114476E-17 * P ^ 4 * T ^ 2 _
                            - 3.2437227294990732E-06 * T ^ 3 + 8.97801551993989E-09 * P * T ^ 3 + 1.809952804312724E-11 * P ^ 2 * T ^ 3 _
                            + 2.624888260851467E-15 * P ^ 3 * T ^ 3 + 9.48807727374315E-09 * T ^ 4 - 1.1360637027261885E-11 * P * T ^ 4 _
                            - 1.383161719232226E-14 * P ^ 2 * T ^ 4 - 1.4581943710539115E-11 * T ^ 5 + 6.09242676502179E-15 * P * T ^ 5 _
                            + 9.213467114762369E-15 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                ' Band 2's linear T coefficient is about -1.067 where band 1's is positive. The
                ' sign of one coefficient says nothing by itself about how h varies with T.
                Return CDec(371.22960097293986 - 0.9022237466844226 * P - 0.0007276193981634399 * P ^ 2 _
                            - 1.967689989321971E-07 * P ^ 3 - 2.3757807536074085E-11 * P ^ 4 - 1.2925456927829923E-15 * P ^ 5 _
                            - 3.3083094363315075E-20 * P ^ 6 - 1.0670531861311845 * T + 0.014962804128428929 * P * T _
                            + 9.264145486563243E-06 * P ^ 2 * T + 1.8559947722250437E-09 * P ^ 3 * T + 1.4933195627580393E-13 * P ^ 4 * T _
                            + 4.2103905714984994E-18 * P ^ 5 * T - 0.0005222246273946256 * T ^ 2 - 0.00010165681223644033 * P * T ^ 2 _
                            - 4.452395811416405E-08 * P ^ 2 * T ^ 2 - 5.85414201270567E-12 * P ^ 3 * T ^ 2 - 2.358822332515953E-16 * P ^ 4 * T ^ 2 _
                            + 6.210167648949735E-05 * T ^ 3 + 3.45532078499562E-07 * P * T ^ 3 + 9.538047051950562E-11 * P ^ 2 * T ^ 3 _
                            + 6.1705975204908925E-15 * P ^ 3 * T ^ 3 - 2.8600705870154956E-07 * T ^ 4 - 5.844163792991272E-10 * P * T ^ 4 _
                            - 7.669156746272512E-14 * P ^ 2 * T ^ 4 + 5.415510629026575E-10 * T ^ 5 + 3.930043581672602E-13 * P * T ^ 5 _
                            - 3.8117492340594263E-13 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                ' At T = 300 the band 3 T-only terms, up to about 551,600 in size, sum to about
                ' 403 before the P terms are added. Every digit of each coefficient matters here.
                Return CDec(-27816.841331546362 - 21.94663716418404 * P - 0.007129972550424793 * P ^ 2 _
                            - 1.0710277673412586E-06 * P ^ 3 - 7.790136030904254E-11 * P ^ 4 - 2.9521374324500875E-15 * P ^ 5 _
                            - 5.754423354980752E-20 * P ^ 6 + 560.2137257254744 * T + 0.362426134181547 * P * T _
                            + 9.135989479328133E-05 * P ^ 2 * T + 1.003125842577278E-08 * P ^ 3 * T + 4.868744555848576E-13 * P ^ 4 * T _
                            + 9.656083750426062E-18 * P ^ 5 * T - 4.640702687601259 * T ^ 2 - 0.0023779197610681825 * P * T ^ 2 _
                            - 4.364919877916869E-07 * P ^ 2 * T ^ 2 - 3.128664939236083E-11 * P ^ 3 * T ^ 2 - 7.655250189607969E-16 * P ^ 4 * T ^ 2 _
                            + 0.020430599394699184 * T ^ 3 + 7.743244543283598E-06 * P * T ^ 3 + 9.220771685806218E-10 * P ^ 2 * T ^ 3 _
                            + 3.2527805657396893E-14 * P ^ 3 * T ^ 3 - 5.0323283368667926E-05 * T ^ 4 - 1.2516371974644307E-08 * P * T ^ 4 _
                            - 7.272111030950171E-13 * P ^ 2 * T ^ 4 + 6.573866833599014E-08 * T ^ 5 + 8.038066746436476E-12 * P * T ^ 5 _
                            - 3.557395682246116E-11 * T ^ 6)
            End If
            ' Sentinel for a P outside every gas band.
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Gas entropy (kJ/(kg K)), P in kPa and T in K. Decimal.MaxValue when an input is invalid or
        ''' P is outside the gas ranges.
        ''' </summary>
        Public Overrides Function EntropyGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Same input screening as EnthalpyGas.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                ' Entropy uses the same band switch as enthalpy, so h and s at one state always
                ' come from the same band's fits.
                Return CDec(5.968089171917673 + 0.002222701518334608 * P + 8.679247599473423E-05 * P ^ 2 _
                            - 3.882594917902185E-07 * P ^ 3 + 1.4217386425703443E-09 * P ^ 4 - 2.4494834938569446E-12 * P ^ 5 _
                            + 1.665506002306745E-15 * P ^ 6 - 0.11081508738045766 * T - 0.00018026224857019596 * P * T _
                            - 3.7905161933935855E-07 * P ^ 2 * T - 1.3990292690458918E-10 * P ^ 3 * T - 3.4781382046131965E-13 * P ^ 4 * T _
                            + 3.287109611193671E-16 * P ^ 5 * T + 0.001103856288517787 * T ^ 2 + 1.5578165353048917E-06 * P * T ^ 2 _
                            + 2.1373248872253056E-09 * P ^ 2 * T ^ 2 + 9.140021322070322E-13 * P ^ 3 * T ^ 2 - 1.7711537650732016E-17 * P ^ 4 * T ^ 2 _
                            - 5.623704011213154E-06 * T ^ 3 - 6.488301501536262E-09 * P * T ^ 3 - 5.509322931624096E-12 * P ^ 2 * T ^ 3 _
                            - 9.87932314305207E-16 * P ^ 3 * T ^ 3 + 1.597333335845193E-08 * T ^ 4 + 1.3195471034611919E-11 * P * T ^ 4 _
                            + 5.18109073605198E-15 * P ^ 2 * T ^ 4 - 2.4059708565909705E-11 * T ^ 5 - 1.0510537222736003E-14 * P * T ^ 5 _
                            + 1.502546569418685E-14 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                ' P must arrive in kPa. A value in psi is not detected; its number simply selects
                ' whichever band it falls in.
                Return CDec(0.5374342787369984 - 0.004510808388776611 * P - 1.6265366225795153E-06 * P ^ 2 _
                            - 1.8382232681894342E-09 * P ^ 3 + 7.148959895287851E-13 * P ^ 4 - 2.9899569517455477E-16 * P ^ 5 _
                            + 4.642923702333933E-20 * P ^ 6 + 0.013965267995793238 * T + 6.235650082532628E-05 * P * T _
                            + 3.397281452420124E-08 * P ^ 2 * T + 6.270686336548744E-12 * P ^ 3 * T + 4.659621868211043E-16 * P ^ 4 * T _
                            + 1.5417896202261594E-20 * P ^ 5 * T - 0.00011474163034111834 * T ^ 2 - 4.127840781156006E-07 * P * T ^ 2 _
                            - 1.6169285504613172E-10 * P ^ 2 * T ^ 2 - 1.9640461153279165E-14 * P ^ 3 * T ^ 2 - 7.521117937931433E-19 * P ^ 4 * T ^ 2 _
                            + 6.419264028507467E-07 * T ^ 3 + 1.3716371123438427E-09 * P * T ^ 3 + 3.429538356192655E-13 * P ^ 2 * T ^ 3 _
                            + 2.0617678916371777E-17 * P ^ 3 * T ^ 3 - 1.953237235882011E-09 * T ^ 4 - 2.2758197723845944E-12 * P * T ^ 4 _
                            - 2.7318576792099385E-16 * P ^ 2 * T ^ 4 + 3.044464867139683E-12 * T ^ 5 + 1.5054813711578308E-15 * P * T ^ 5 _
                            - 1.9122145994717487E-15 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                ' The band 3 constant is about -88.0, against about 0.54 for band 2. As elsewhere,
                ' only the full sum carries meaning.
                Return CDec(-88.03671464975085 - 0.07000464086076061 * P - 2.1842361888015335E-05 * P ^ 2 _
                            - 3.244514156667471E-09 * P ^ 3 - 2.1006873638448733E-13 * P ^ 4 - 1.0762899321655366E-17 * P ^ 5 _
                            - 1.9312903120649624E-23 * P ^ 6 + 1.7747138373768463 * T + 0.0011434510850560086 * P * T _
                            + 2.7978310718290753E-07 * P ^ 2 * T + 2.970502377478974E-11 * P ^ 3 * T + 1.4094633178225359E-15 * P ^ 4 * T _
                            + 2.762740492022545E-20 * P ^ 5 * T - 0.014646071206801208 * T ^ 2 - 7.449366222485583E-06 * P * T ^ 2 _
                            - 1.3283518559334032E-09 * P ^ 2 * T ^ 2 - 9.232621110282393E-14 * P ^ 3 * T ^ 2 - 2.2126019234950382E-18 * P ^ 4 * T ^ 2 _
                            + 6.42690038974594E-05 * T ^ 3 + 2.4098866935131964E-08 * P * T ^ 3 + 2.790320113658285E-12 * P ^ 2 * T ^ 3 _
                            + 9.56828700514267E-17 * P ^ 3 * T ^ 3 - 1.5777938445426376E-07 * T ^ 4 - 3.871845459227674E-11 * P * T ^ 4 _
                            - 2.1894667569278903E-15 * P ^ 2 * T ^ 4 + 2.053776230798765E-10 * T ^ 5 + 2.4725856806827396E-14 * P * T ^ 5 _
                            - 1.1072352941431646E-13 * T ^ 6)
            End If
            ' Sentinel for a P outside every gas band.
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Ratio of specific heats Cp/Cv of the gas, P in kPa and T in K. Decimal.MaxValue when an
        ''' input is invalid or P is outside the gas ranges.
        ''' </summary>
        Public Overrides Function KFactorGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Invalid input returns Decimal.MaxValue rather than a ratio, so a caller must not use
            ' the result directly as a divisor or exponent without testing it.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                ' Cp/Cv has no unit, but the inputs must still be in kPa and K for the
                ' coefficients to apply. The band 1 constant is about 1.458.
                Return CDec(1.4584292193330448 + 0.005051403878304911 * P + 1.030417859706035E-05 * P ^ 2 _
                            + 6.320384956137723E-09 * P ^ 3 + 1.5901419041738251E-12 * P ^ 4 + 8.399809484478224E-17 * P ^ 5 _
                            + 3.8390227493114745E-20 * P ^ 6 - 0.005132372550726836 * T - 7.277615081276216E-05 * P * T _
                            - 1.291829539178044E-07 * P ^ 2 * T - 6.132600032335467E-11 * P ^ 3 * T - 1.0292937903731715E-14 * P ^ 4 * T _
                            - 4.06557382733628E-19 * P ^ 5 * T + 3.9912250152184476E-05 * T ^ 2 + 4.486781694824023E-07 * P * T ^ 2 _
                            + 6.190246445540475E-10 * P ^ 2 * T ^ 2 + 1.9964777598966788E-13 * P ^ 3 * T ^ 2 + 1.6882954333846255E-17 * P ^ 4 * T ^ 2 _
                            - 1.8666978222077188E-07 * T ^ 3 - 1.4392236569782702E-09 * P * T ^ 3 - 1.3363796707218837E-12 * P ^ 2 * T ^ 3 _
                            - 2.178445819363277E-16 * P ^ 3 * T ^ 3 + 5.080361823761982E-10 * T ^ 4 + 2.3667293637171902E-12 * P * T ^ 4 _
                            + 1.0925818767354206E-15 * P ^ 2 * T ^ 4 - 7.449813154152535E-13 * T ^ 5 - 1.5825323054750641E-15 * P * T ^ 5 _
                            + 4.561507115908513E-16 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                ' At T = 300 the band 2 T-only terms, as large as about 693 in magnitude, sum to
                ' about 1.1 before the P terms are added.
                Return CDec(27.01190356090441 + 0.06700329799834433 * P + 4.879547804214412E-05 * P ^ 2 _
                            + 1.4619944141802944E-08 * P ^ 3 + 1.9544966146224185E-12 * P ^ 4 + 1.5725984569263096E-16 * P ^ 5 _
                            - 1.883434220764525E-21 * P ^ 6 - 0.5777495884624989 * T - 0.0011504656577196203 * P * T _
                            - 6.431446718385849E-07 * P ^ 2 * T - 1.4085361690711715E-10 * P ^ 3 * T - 1.2908747561240754E-14 * P ^ 4 * T _
                            - 4.230147944203474E-19 * P ^ 5 * T + 0.0053055133999084 * T ^ 2 + 7.88404818863414E-06 * P * T ^ 2 _
                            + 3.1755821866486115E-09 * P ^ 2 * T ^ 2 + 4.545433509197399E-13 * P ^ 3 * T ^ 2 + 2.076053857100805E-17 * P ^ 4 * T ^ 2 _
                            - 2.566024013155967E-05 * T ^ 3 - 2.68833387455105E-08 * P * T ^ 3 - 6.958566961169082E-12 * P ^ 2 * T ^ 3 _
                            - 4.891079197690916E-16 * P ^ 3 * T ^ 3 + 6.897268358171218E-08 * T ^ 4 + 4.5578488778124006E-11 * P * T ^ 4 _
                            + 5.706478213349751E-15 * P ^ 2 * T ^ 4 - 9.778013304725011E-11 * T ^ 5 - 3.073496794872383E-14 * P * T ^ 5 _
                            + 5.716932927275222E-14 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                ' Band 3 repeats the same cancellation on a larger scale, starting from a constant
                ' of about 4366.
                Return CDec(4366.148692831149 + 3.3722640876026593 * P + 0.0010588436980143124 * P ^ 2 _
                            + 1.654983931001327E-07 * P ^ 3 + 1.369991460005465E-11 * P ^ 4 + 6.150707522779129E-16 * P ^ 5 _
                            + 1.5466175383842328E-20 * P ^ 6 - 87.22704286894079 * T - 0.05570628813786692 * P * T _
                            - 1.3766337768676096E-05 * P ^ 2 * T - 1.5934586277569867E-09 * P ^ 3 * T - 8.83437732521468E-14 * P ^ 4 * T _
                            - 2.120164654686396E-18 * P ^ 5 * T + 0.7233028543082711 * T ^ 2 + 0.0003660308199587655 * P * T ^ 2 _
                            + 6.680274798613032E-08 * P ^ 2 * T ^ 2 + 5.107429518595912E-12 * P ^ 3 * T ^ 2 + 1.4393636503809633E-16 * P ^ 4 * T ^ 2 _
                            - 0.0031845678792383754 * T ^ 3 - 1.1959226897475374E-06 * P * T ^ 3 - 1.434784654305729E-10 * P ^ 2 * T ^ 3 _
                            - 5.460989719079665E-15 * P ^ 3 * T ^ 3 + 7.84976125012623E-06 * T ^ 4 + 1.9433559602605E-09 * P * T ^ 4 _
                            + 1.1517908584697267E-13 * P ^ 2 * T ^ 4 - 1.0269541212166994E-08 * T ^ 5 - 1.2569186749084785E-12 * P * T ^ 5 _
                            + 5.570677402358077E-12 * T ^ 6)
            End If
            ' Sentinel for a P outside every gas band.
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Gas viscosity (µPa s), P in kPa and T in K. Decimal.MaxValue when an input is invalid or P
        ''' is outside the gas ranges.
        ''' </summary>
        Public Overrides Function ViscosityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Same input screening as the other gas functions.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' Band selection is identical to the other gas properties, with band 1 taking P
            ' exactly at 60 psi.
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                ' The result is in µPa s, as the summary states. Dividing by one million gives Pa
                ' s.
                Return CDec(1.394204764588233 + 0.003334358049934729 * P + 8.222373713920692E-06 * P ^ 2 _
                            + 6.098809526063483E-09 * P ^ 3 + 1.7026372277539108E-12 * P ^ 4 + 2.823206864050799E-16 * P ^ 5 _
                            - 1.7235004587780668E-20 * P ^ 6 + 0.02532273773962848 * T - 4.1711937411242726E-05 * P * T _
                            - 9.918287699458707E-08 * P ^ 2 * T - 5.8098587097415403E-11 * P ^ 3 * T - 1.149334253685123E-14 * P ^ 4 * T _
                            - 8.446451930811516E-19 * P ^ 5 * T + 8.53344043634191E-05 * T ^ 2 + 2.607448116980325E-07 * P * T ^ 2 _
                            + 4.72276926651349E-10 * P ^ 2 * T ^ 2 + 1.88231136532178E-13 * P ^ 3 * T ^ 2 + 1.9385915337574463E-17 * P ^ 4 * T ^ 2 _
                            - 1.2300627794121526E-07 * T ^ 3 - 8.766923061432431E-10 * P * T ^ 3 - 1.0284759703139994E-12 * P ^ 2 * T ^ 3 _
                            - 2.0628822572775016E-16 * P ^ 3 * T ^ 3 - 1.4255900964947863E-10 * T ^ 4 + 1.5206865900308115E-12 * P * T ^ 4 _
                            + 8.548506112579827E-16 * P ^ 2 * T ^ 4 + 4.66253786950684E-13 * T ^ 5 - 1.0708910283525393E-15 * P * T ^ 5 _
                            - 3.0148666305674076E-16 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                ' Used for P from just above 60 psi up to and including exactly 200 psi.
                Return CDec(18.344312571178918 + 0.042991542539848764 * P + 4.154895900444224E-05 * P ^ 2 _
                            + 1.6020001249583685E-08 * P ^ 3 + 2.5385743780851412E-12 * P ^ 4 + 1.7968341773543694E-16 * P ^ 5 _
                            + 4.839673617244545E-21 * P ^ 6 - 0.35623086783514557 * T - 0.0007668018903166482 * P * T _
                            - 5.609447187436434E-07 * P ^ 2 * T - 1.5581558513235768E-10 * P ^ 3 * T - 1.630346661421431E-14 * P ^ 4 * T _
                            - 5.832338681017978E-19 * P ^ 5 * T + 0.003636909218847452 * T ^ 2 + 5.500150730940825E-06 * P * T ^ 2 _
                            + 2.84828026660464E-09 * P ^ 2 * T ^ 2 + 5.068548090307103E-13 * P ^ 3 * T ^ 2 + 2.6284875191210617E-17 * P ^ 4 * T ^ 2 _
                            - 1.7605473533289916E-05 * T ^ 3 - 1.9590729987181854E-08 * P * T ^ 3 - 6.414726910977876E-12 * P ^ 2 * T ^ 3 _
                            - 5.505380460561655E-16 * P ^ 3 * T ^ 3 + 4.7830041931854034E-08 * T ^ 4 + 3.45846280973625E-11 * P * T ^ 4 _
                            + 5.397857332408614E-15 * P ^ 2 * T ^ 4 - 6.909410679321091E-11 * T ^ 5 - 2.420537351301099E-14 * P * T ^ 5 _
                            + 4.133668907653662E-14 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                ' At T = 300 the band 3 T-only terms, up to about 71,600 in size, sum to about 13
                ' before the P terms are added.
                Return CDec(3368.5042594446645 + 2.9281525303102987 * P + 0.0010513844525768667 * P ^ 2 _
                            + 1.8725033452278342E-07 * P ^ 3 + 1.6877175541782103E-11 * P ^ 4 + 7.708419387635768E-16 * P ^ 5 _
                            + 1.769580543075225E-20 * P ^ 6 - 68.98407284733372 * T - 0.04975503868339982 * P * T _
                            - 1.4015001364865801E-05 * P ^ 2 * T - 1.8284684455946634E-09 * P ^ 3 * T - 1.0894942042020888E-13 * P ^ 4 * T _
                            - 2.6024531686889945E-18 * P ^ 5 * T + 0.5872958972621589 * T ^ 2 + 0.00033600237021534033 * P * T ^ 2 _
                            + 6.958376291500597E-08 * P ^ 2 * T ^ 2 + 5.9315508734436486E-12 * P ^ 3 * T ^ 2 + 1.7708871045302817E-16 * P ^ 4 * T ^ 2 _
                            - 0.0026535705718706117 * T ^ 3 - 1.1268797921707626E-06 * P * T ^ 3 - 1.5257647105877022E-10 * P ^ 2 * T ^ 3 _
                            - 6.404098136494044E-15 * P ^ 3 * T ^ 3 + 6.711405288214041E-06 * T ^ 4 + 1.8769219058195233E-09 * P * T ^ 4 _
                            + 1.247705727161034E-13 * P ^ 2 * T ^ 4 - 9.005120394744917E-09 * T ^ 5 - 1.2423351147436353E-12 * P * T ^ 5 _
                            + 5.006321494887692E-12 * T ^ 6)
            End If
            ' Sentinel for a P outside every gas band.
            Return Decimal.MaxValue
        End Function

#End Region

#Region "Liquid"
        ''' <summary>
        ''' Pressures in psi, paired by index with GetDeltaT_Liquid.
        ''' </summary>
        Public Overrides Function GetDeltaP_Liquid() As Decimal()
            ' The same 24 values as GetDeltaP_Gas, entry for entry. The liquid and gas search
            ' tables share pressures but not widths.
            Return {2.5D, 3D, 4D, 5D, 6D, 7.5D, 9.5D, 12D, 15D, 19D, 24D, 30D, _
                   37.5D, 47D, 59D, 74D, 92.5D, 116D, 145.5D, 182.5D, 228.5D, 286.5D, 359D, 450D}
        End Function

        ''' <summary>
        ''' Width (K) of the temperature search below saturation at the pressure of the same index.
        ''' </summary>
        Public Overrides Function GetDeltaT_Liquid() As Decimal()
            ' Widths grow from 22 K at 2.5 psi to 50 K at 12 psi, then stay at 50 K for the
            ' remaining 17 pressures. The liquid search below saturation is therefore narrowest at
            ' the lowest pressures. The length of 24 matches GetDeltaP_Liquid.
            Return {22D, 25D, 30D, 33D, 36D, 41D, 45D, 50D, 50D, 50D, 50D, 50D, _
                   50D, 50D, 50D, 50D, 50D, 50D, 50D, 50D, 50D, 50D, 50D, 50D}
        End Function

        ''' <summary>
        ''' Treated as a single fluid: the liquid and gas saturation pressures are the same.
        ''' </summary>
        Public Overrides Function PSatLiquid(ByVal T As Decimal) As Decimal
            ' Delegates to PSatGas, so the T check and the Kelvin-to-Celsius step happen there,
            ' and any change to that curve changes this one too.
            Return PSatGas(T)
        End Function

        ''' <summary>
        ''' Liquid thermal conductivity (W/(m K)), P in kPa and T in K. Decimal.MaxValue when an input
        ''' is invalid or P is outside the liquid range.
        ''' </summary>
        Public Overrides Function ConductivityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Inputs are checked before the range, so invalid input returns the sentinel without
            ' reading LiquidValidityRange.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' Rejection uses strict < and >, so a P exactly at 2.5 or 450 psi is accepted. Because
            ' Or does not short-circuit, the getter runs twice here.
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            ' A single fit over the whole liquid range, with the same 28-term layout as the gas
            ' bands. Nothing here compares T with LiquidTMin or LiquidTMax, or checks that T is
            ' below saturation for P, so a gas-side state still yields a number.
            Return CDec(1.1626035346082484 - 0.0002198549948900144 * P - 6.750347802677251E-07 * P ^ 2 _
                        - 8.099824980071318E-11 * P ^ 3 + 6.336742348293071E-15 * P ^ 4 + 7.55842244902743E-19 * P ^ 5 _
                        + 2.835957940681887E-23 * P ^ 6 - 0.029285270429593096 * T + 1.3951122119266629E-06 * P * T _
                        + 8.825890758198174E-09 * P ^ 2 * T + 5.064058291720859E-13 * P ^ 3 * T - 7.795319110152003E-17 * P ^ 4 * T _
                        - 3.828590909125926E-21 * P ^ 5 * T + 0.000351016431676671 * T ^ 2 + 2.242557988486294E-08 * P * T ^ 2 _
                        - 3.839582669848518E-11 * P ^ 2 * T ^ 2 - 4.154645786321306E-17 * P ^ 3 * T ^ 2 + 2.149565923065368E-19 * P ^ 4 * T ^ 2 _
                        - 2.2618690518610856E-06 * T ^ 3 - 2.6703407260528546E-10 * P * T ^ 3 + 5.645089153779011E-14 * P ^ 2 * T ^ 3 _
                        - 2.753999630649302E-18 * P ^ 3 * T ^ 3 + 8.168099799457606E-09 * T ^ 4 + 9.82987998890787E-13 * P * T ^ 4 _
                        - 3.560385372585455E-18 * P ^ 2 * T ^ 4 - 1.567332654968672E-11 * T ^ 5 - 1.2265421468894067E-15 * P * T ^ 5 _
                        + 1.2468539685304041E-14 * T ^ 6)
        End Function

        ''' <summary>
        ''' Liquid density (kg/m³), P in kPa and T in K. Decimal.MaxValue when an input is invalid or
        ''' P is outside the liquid range.
        ''' </summary>
        Public Overrides Function DensityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Same screening as ConductivityLiquid.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' The inclusive range means both end pressures return a computed density rather than
            ' the sentinel.
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            ' At T = 250 the T-only terms, up to about 603,400 in size, sum to about 1,237 before
            ' the P terms are added. The coefficients must be kept to all their digits.
            Return CDec(18791.06601863847 - 7.096800108538532 * P - 0.0146576989757257 * P ^ 2 _
                        - 1.9676310050791935E-06 * P ^ 3 + 7.399508257721812E-11 * P ^ 4 + 1.1218684148056186E-14 * P ^ 5 _
                        + 5.046972408162023E-19 * P ^ 6 - 495.2900744168537 * T + 0.09656374827390528 * P * T _
                        + 0.000201266552173001 * P ^ 2 * T + 1.534677979811556E-08 * P ^ 3 * T - 1.059281736189429E-12 * P ^ 4 * T _
                        - 6.012434563992334E-17 * P ^ 5 * T + 5.981080245449829 * T ^ 2 - 0.00023978165869617657 * P * T ^ 2 _
                        - 9.583600161529945E-07 * P ^ 2 * T ^ 2 - 2.6233222597256887E-11 * P ^ 3 * T ^ 2 + 3.147498040993998E-15 * P ^ 4 * T ^ 2 _
                        - 0.03861612481665206 * T ^ 3 - 1.9390021919857464E-06 * P * T ^ 3 + 1.7609151782727567E-09 * P ^ 2 * T ^ 3 _
                        - 1.4779893046693837E-14 * P ^ 3 * T ^ 3 + 0.0001398021911656898 * T ^ 4 + 1.1364431904756214E-08 * P * T ^ 4 _
                        - 8.392564324014658E-13 * P ^ 2 * T ^ 4 - 2.6897129023884283E-07 * T ^ 5 - 1.6538582425316888E-11 * P * T ^ 5 _
                        + 2.1460246588801621E-10 * T ^ 6)
        End Function

        ''' <summary>
        ''' Liquid enthalpy (kJ/kg), P in kPa and T in K. Decimal.MaxValue when an input is invalid or
        ''' P is outside the liquid range.
        ''' </summary>
        Public Overrides Function EnthalpyLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Invalid P or T returns the sentinel before the range test.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' A P outside 2.5 to 450 psi returns the sentinel.
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            ' At T = 250 the T-only terms, each as large as about 194,500, sum to about 169 before
            ' the P terms are added. That value lies below the reference value of 200 set in the
            ' class summary for saturated liquid at 0 °C.
            Return CDec(-5504.518642927676 + 1.526496604118848 * P + 0.004841171048012724 * P ^ 2 _
                        + 8.401733757602443E-07 * P ^ 3 + 2.6579707495829453E-12 * P ^ 4 - 3.0871000383522167E-15 * P ^ 5 _
                        - 1.8297791407787137E-19 * P ^ 6 + 159.43508555737128 * T - 0.016258047304091784 * P * T _
                        - 6.811672199541053E-05 * P ^ 2 * T - 7.508467501795242E-09 * P ^ 3 * T + 1.5275779975518522E-13 * P ^ 4 * T _
                        + 1.85803123447034E-17 * P ^ 5 * T - 1.9259805503558365 * T ^ 2 - 3.7096044580187075E-05 * P * T ^ 2 _
                        + 3.3565482582337886E-07 * P ^ 2 * T ^ 2 + 1.8689841938547187E-11 * P ^ 3 * T ^ 2 - 6.998131663080044E-16 * P ^ 4 * T ^ 2 _
                        + 0.012448057157277415 * T ^ 3 + 1.0619352942116999E-06 * P * T ^ 3 - 6.539727713476519E-10 * P ^ 2 * T ^ 3 _
                        - 8.298051675990085E-15 * P ^ 3 * T ^ 3 - 4.511669715950872E-05 * T ^ 4 - 4.502648622120179E-09 * P * T ^ 4 _
                        + 3.656713635787926E-13 * P ^ 2 * T ^ 4 + 8.693001901749118E-08 * T ^ 5 + 5.992163301152287E-12 * P * T ^ 5 _
                        - 6.949928089418537E-11 * T ^ 6)
        End Function

        ''' <summary>
        ''' Liquid viscosity (µPa s), P in kPa and T in K. Decimal.MaxValue when an input is invalid
        ''' or P is outside the liquid range.
        ''' </summary>
        Public Overrides Function ViscosityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Same input screening as the other liquid functions.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' The same liquid range as the other liquid properties, so all of them fail or succeed
            ' together for a given P.
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            ' The cancellation is largest here. At T = 250 the T-only terms, up to about 9.8
            ' million in size, sum to about 226 µPa s before the P terms are added.
            Return CDec(427964.5940076548 + 179.4044212285163 * P + 0.05034724274148228 * P ^ 2 _
                        + 9.742030816191175E-06 * P ^ 3 + 1.1394612642697805E-09 * P ^ 4 + 6.238148307237445E-14 * P ^ 5 _
                        + 1.333409157974901E-18 * P ^ 6 - 10602.641097310052 * T - 4.074986979582162 * P * T _
                        - 0.0009474250587527308 * P ^ 2 * T - 1.3662451554676526E-07 * P ^ 3 * T - 1.0235081679162735E-11 * P ^ 4 * T _
                        - 2.738406119862645E-16 * P ^ 5 * T + 111.05463937819822 * T ^ 2 + 0.03691585428745906 * P * T ^ 2 _
                        + 6.615116035648695E-06 * P ^ 2 * T ^ 2 + 6.297055920676858E-10 * P ^ 3 * T ^ 2 + 2.2794622845638472E-14 * P ^ 4 * T ^ 2 _
                        - 0.6265662130392478 * T ^ 3 - 0.00016668114008213048 * P * T ^ 3 - 2.0330237503020856E-08 * P ^ 2 * T ^ 3 _
                        - 9.560171158657956E-13 * P ^ 3 * T ^ 3 + 0.0020024944398124773 * T ^ 4 + 3.750161329472107E-07 * P * T ^ 4 _
                        + 2.322351437362573E-11 * P ^ 2 * T ^ 4 - 3.4304770700296017E-06 * T ^ 5 - 3.3629206723390276E-10 * P * T ^ 5 _
                        + 2.4573349931064565E-09 * T ^ 6)
        End Function

        ''' <summary>
        ''' Liquid entropy (kJ/(kg K)), P in kPa and T in K. Decimal.MaxValue when an input is invalid
        ''' or P is outside the liquid range.
        ''' </summary>
        Public Overrides Function EntropyLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Same input screening as the other liquid functions.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' A P outside the one liquid band returns the sentinel.
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            ' At T = 250 the T-only terms, up to about 580 in size, sum to about 0.884 before the
            ' P terms are added. That value lies below the reference value of 1 set in the class
            ' summary for saturated liquid at 0 °C.
            Return CDec(-17.429204206427755 + 0.004147126624057072 * P + 1.4021062802992031E-05 * P ^ 2 _
                        + 2.440756693717885E-09 * P ^ 3 + 6.6289591138284734E-15 * P ^ 4 - 9.175156750162784E-18 * P ^ 5 _
                        - 5.398270373383682E-22 * P ^ 6 + 0.48923145065543816 * T - 4.0417205165607576E-05 * P * T _
                        - 1.96831770107623E-07 * P ^ 2 * T - 2.1733292752374323E-11 * P ^ 3 * T + 4.606143693876131E-16 * P ^ 4 * T _
                        + 5.507249645037058E-20 * P ^ 5 * T - 0.005792817251205753 * T ^ 2 - 1.7282329973724605E-07 * P * T ^ 2 _
                        + 9.660587222644358E-10 * P ^ 2 * T ^ 2 + 5.359577666648712E-14 * P ^ 3 * T ^ 2 - 2.0851751591873337E-18 * P ^ 4 * T ^ 2 _
                        + 3.7144950095443924E-05 * T ^ 3 + 3.3950486697987617E-09 * P * T ^ 3 - 1.8668330857483863E-12 * P ^ 2 * T ^ 3 _
                        - 2.257023204467187E-17 * P ^ 3 * T ^ 3 - 1.3409066662871967E-07 * T ^ 4 - 1.3817987780567584E-11 * P * T ^ 4 _
                        + 1.0186028666320488E-15 * P ^ 2 * T ^ 4 + 2.5771408291042497E-10 * T ^ 5 + 1.8107283992046207E-14 * P * T ^ 5 _
                        - 2.0568214607494064E-13 * T ^ 6)
        End Function

#End Region

    End Class
End Namespace
