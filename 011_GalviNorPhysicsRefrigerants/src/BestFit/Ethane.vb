' Supplies ethane's fitted properties to the refrigerant calculators through the
' ARefrigerantBestFit overrides: limits, search-width tables, a saturation curve and one
' polynomial per property and phase. Calculate hands out one shared instance whose members keep no
' state, so the same P and T always give the same answer. Gas functions try their pressure bands
' in order and use the first that holds P. Liquid functions test one range.
' ACalculator.CalculateDelta reads the delta tables to size a temperature search. Option Strict On
' forbids implicit narrowing, which is why each Double polynomial is wrapped in CDec.
Option Strict On

Namespace BestFit
    ''' <summary>
    ''' Ethane (R-170) properties as polynomials in P (kPa) and T (K). Gas properties take one of
    ''' three pressure bands, liquid properties one band. Enthalpy in kJ/kg and entropy in kJ/(kg K)
    ''' with h = 0 and s = 0 for saturated liquid at the normal boiling point; density kg/m³,
    ''' viscosity µPa s, conductivity W/(m K). Decimal.MaxValue marks an invalid input or a P
    ''' outside the ranges. The fits come from published data: critical point, acentric factor,
    ''' ideal-gas heat capacity, saturation pressures, boiling-point density and latent heat
    ''' (Peng-Robinson equation of state calibrated on them), Chung and Jossi-Stiel-Thodos for gas
    ''' transport, Andrade and Sato-Riedel for the liquid.
    ''' </summary>
    Public Class Ethane
        Inherits ARefrigerantBestFit

        ''' <summary>
        ''' Shared, so one instance serves the whole process. It stays Nothing until the first call
        ''' to Calculate.
        ''' </summary>
        Private Shared mobjInstance As Ethane

        ''' <summary>
        ''' Private, so Calculate is the only way to obtain an instance.
        ''' </summary>
        Private Sub New()
            ' Runs ARefrigerantBestFit's parameterless constructor. Nothing ethane-specific is
            ' initialised here, because all the data lives in the property and function bodies.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates the single instance on first call and returns that same instance afterwards.
        ''' </summary>
        Public Shared Function Calculate() As Ethane
            ' The first call pays for the constructor; later calls only compare the field with
            ' Nothing. No member of this class other than Calculate assigns a field, so sharing
            ' one object gives every caller identical results.
            If mobjInstance Is Nothing Then mobjInstance = New Ethane()
            Return mobjInstance
        End Function

#Region "Properties"
        ''' <summary>
        ''' Molar mass in g/mol, the well-known value for ethane.
        ''' </summary>
        Public Overrides ReadOnly Property MolarMass As Decimal
            Get
                Return 30.069D
            End Get
        End Property
        ''' <summary>
        ''' Upper temperature (K) for the gas fits. The liquid limit uses the same 298.4 K.
        ''' </summary>
        Public Overrides ReadOnly Property GasTMax As Decimal
            Get
                Return 298.4D
            End Get
        End Property
        ''' <summary>
        ''' Lower gas temperature (K). It lies above the liquid minimum of 127 K, so between 127 K
        ''' and 156.5 K only the liquid limits admit a temperature.
        ''' </summary>
        Public Overrides ReadOnly Property GasTMin As Decimal
            Get
                Return 156.5D
            End Get
        End Property
        ''' <summary>
        ''' Bounds are written in psi and converted to kPa.
        ''' </summary>
        Public Overrides ReadOnly Property GasValidityRange1 As ZBrentBounds
            Get
                ' Band 1 runs from 2.5 psi to 60 psi. Each read of this property builds a new
                ' ZBrentBounds object rather than returning a cached one.
                Return New ZBrentBounds(Util.PsiTokPa(2.5D), Util.PsiTokPa(60D))
            End Get
        End Property
        Public Overrides ReadOnly Property GasValidityRange2 As ZBrentBounds
            Get
                ' Band 2 starts at the pressure where band 1 ends. A P equal to PsiTokPa(60D)
                ' passes both bands' tests, and the gas functions test band 1 first. That exact
                ' pressure is therefore evaluated with the band 1 polynomial.
                Return New ZBrentBounds(Util.PsiTokPa(60D), Util.PsiTokPa(250D))
            End Get
        End Property
        Public Overrides ReadOnly Property GasValidityRange3 As ZBrentBounds
            Get
                ' Band 3 starts at 250 psi, which band 2 also includes, so 250 psi itself uses the
                ' band 2 fit. Its upper end of 600 psi is the highest pressure any gas function
                ' accepts.
                Return New ZBrentBounds(Util.PsiTokPa(250D), Util.PsiTokPa(600D))
            End Get
        End Property
        Public Overrides ReadOnly Property LiquidTMax As Decimal
            Get
                ' Same upper temperature as the gas. The property functions check only P, so this
                ' limit takes effect only where a caller applies it.
                Return 298.4D
            End Get
        End Property
        Public Overrides ReadOnly Property LiquidTMin As Decimal
            Get
                ' 127 K is the lowest temperature in either phase's limits.
                Return 127D
            End Get
        End Property
        Public Overrides ReadOnly Property LiquidValidityRange As ZBrentBounds
            Get
                ' One range serves all liquid functions. It spans 2.5 psi to 600 psi, the same
                ' span as the three gas bands together.
                Return New ZBrentBounds(Util.PsiTokPa(2.5D), Util.PsiTokPa(600D))
            End Get
        End Property
#End Region

#Region "Gas"
        ''' <summary>
        ''' Pressures in psi, paired by index with GetDeltaT_Gas.
        ''' </summary>
        Public Overrides Function GetDeltaP_Gas() As Decimal()
            ' Twenty-four pressures in rising order. CalculateDelta returns the delta at the first
            ' entry not below the pressure in psi, so the order must stay ascending. Otherwise an
            ' earlier, higher entry would hide a later, lower one.
            Return {2.5D, 3D, 4D, 5D, 6.5D, 8D, 10.5D, 13.5D, 17D, 21.5D, 27D, 34.5D, _
                   43.5D, 55.5D, 70.5D, 89D, 113D, 143.5D, 182.5D, 231.5D, 293.5D, 372.5D, 473D, 600D}
        End Function

        ''' <summary>
        ''' Width (K) of the temperature search above saturation at the pressure of the same index.
        ''' </summary>
        Public Overrides Function GetDeltaT_Gas() As Decimal()
            ' Every entry is 120 K, so the gas search width does not depend on pressure. Through
            ' CalculateDelta, 1 psi stops at index 0 and 100 psi stops at the 113 psi entry. 1000
            ' psi passes every entry and falls through to the last one. All three give 120 K.
            Return {120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, _
                   120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D}
        End Function

        ''' <summary>
        ''' Saturation pressure (kPa) at T (K); the fit takes degrees Celsius.
        ''' </summary>
        Public Overrides Function PSatGas(ByVal T As Decimal) As Decimal
            ' Checked before the Celsius conversion, so an invalid T returns the sentinel instead
            ' of reaching the arithmetic.
            If Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' T is passed ByVal, so reusing it for the Celsius value leaves the caller's argument
            ' unchanged.
            T = Util.KelvinToCelcius(T)
            ' Polynomial of degree eight in Celsius, evaluated in Double because ^ always yields
            ' Double, then narrowed by CDec. At 0 °C every term except the constant vanishes,
            ' giving about 2385.9 kPa. T is not range-checked; far from the fitted range the T^8
            ' term dominates. A sum beyond Decimal's range makes CDec throw OverflowException
            ' instead of returning the sentinel.
            Return CDec(2385.9066395325804 + 57.53346576879237 * T + 0.49981956080605927 * T ^ 2 _
                        + 0.0017536825589417652 * T ^ 3 + 2.1832891850645926E-06 * T ^ 4 + 5.285180079369999E-09 * T ^ 5 _
                        - 2.805878988425559E-11 * T ^ 6 - 5.140148440289817E-13 * T ^ 7 - 1.3468287006952851E-15 * T ^ 8)
        End Function

        ''' <summary>
        ''' Gas thermal conductivity (W/(m K)), P in kPa and T in K. Decimal.MaxValue when an input is
        ''' invalid or P is outside the gas ranges.
        ''' </summary>
        Public Overrides Function ConductivityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Or evaluates both validity checks even when the first already fails, unlike OrElse.
            ' The result is the same either way.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' Bands are tested in the order 1, 2, 3, and the first closed interval that holds P
            ' wins. And evaluates both bound reads of each band, so a P in band 3 reads six bound
            ' properties, two per band, and builds six ZBrentBounds. A P below 2.5 psi or above
            ' 600 psi fails all three tests and reaches the sentinel.
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                ' Each band's fit is a complete polynomial of total degree six in P and T. It
                ' contains every term P^i T^j with i + j at most 6, which makes 28 coefficients.
                ' The mixed Decimal and Double arithmetic widens to Double, so precision is that
                ' of Double until CDec converts back.
                Return CDec(0.0017225262744059667 + 9.554280109133724E-06 * P + 1.329627108781126E-08 * P ^ 2 _
                            + 6.224056805494564E-12 * P ^ 3 + 1.5947616010520184E-15 * P ^ 4 - 1.0546868693250075E-20 * P ^ 5 _
                            + 6.789466142309773E-23 * P ^ 6 - 3.364071500603166E-06 * T - 1.2284662451712402E-07 * P * T _
                            - 1.822595740938534E-10 * P ^ 2 * T - 6.927799912679568E-14 * P ^ 3 * T - 1.1868555162926947E-17 * P ^ 4 * T _
                            - 2.6344686374807135E-22 * P ^ 5 * T + 1.215246253046377E-07 * T ^ 2 + 8.174730974107547E-10 * P * T ^ 2 _
                            + 9.802869177405946E-13 * P ^ 2 * T ^ 2 + 2.613279352102666E-16 * P ^ 3 * T ^ 2 + 2.2659188067905702E-20 * P ^ 4 * T ^ 2 _
                            + 9.914375307568638E-10 * T ^ 3 - 2.9852794916757387E-12 * P * T ^ 3 - 2.41051822632043E-15 * P ^ 2 * T ^ 3 _
                            - 3.328041539919333E-19 * P ^ 3 * T ^ 3 - 3.1112829156475455E-12 * T ^ 4 + 5.6951512042423914E-15 * P * T ^ 4 _
                            + 2.265152859261528E-18 * P ^ 2 * T ^ 4 + 3.776352642629818E-15 * T ^ 5 - 4.447963834838968E-18 * P * T ^ 5 _
                            - 1.6407843959940622E-18 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                ' Band 2 uses its own 28 coefficients in the same term layout. Nothing in the code
                ' makes this fit agree with band 1 at 60 psi, so a property can change stepwise as
                ' P crosses that boundary.
                Return CDec(0.01708525148432072 + 4.628824787041416E-05 * P + 3.6888000524604336E-08 * P ^ 2 _
                            + 1.0782737861370597E-11 * P ^ 3 + 1.3087877897212816E-15 * P ^ 4 + 7.549781303083856E-20 * P ^ 5 _
                            + 1.583192440667876E-24 * P ^ 6 - 0.0004137126705461062 * T - 8.879852907703568E-07 * P * T _
                            - 5.510375151487063E-10 * P ^ 2 * T - 1.1807185659121153E-13 * P ^ 3 * T - 9.607666570889462E-18 * P ^ 4 * T _
                            - 2.796708643656708E-22 * P ^ 5 * T + 4.61576438141591E-06 * T ^ 2 + 7.105681135594791E-09 * P * T ^ 2 _
                            + 3.1190389303972717E-12 * P ^ 2 * T ^ 2 + 4.3359430376914425E-16 * P ^ 3 * T ^ 2 + 1.7703291656466114E-20 * P ^ 4 * T ^ 2 _
                            - 2.4858837907870952E-08 * T ^ 3 - 2.8496755357319383E-11 * P * T ^ 3 - 7.870629725519555E-15 * P ^ 2 * T ^ 3 _
                            - 5.328899605601068E-19 * P ^ 3 * T ^ 3 + 7.930624232718706E-11 * T ^ 4 + 5.68378379305451E-14 * P * T ^ 4 _
                            + 7.44704549030226E-18 * P ^ 2 * T ^ 4 - 1.344345793122186E-13 * T ^ 5 - 4.501515788868619E-17 * P * T ^ 5 _
                            + 9.368030096437103E-17 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                ' Terms are added left to right as written. Regrouping or reordering them changes
                ' the Double rounding and can alter the last digits of the result.
                Return CDec(2.420422542391618 + 0.001962534466969726 * P + 6.135173160063191E-07 * P ^ 2 _
                            + 9.026100514999234E-11 * P ^ 3 + 6.830508498013373E-15 * P ^ 4 + 2.372193372267196E-19 * P ^ 5 _
                            + 8.840499694728146E-24 * P ^ 6 - 0.05801135183846905 * T - 3.83437254094605E-05 * P * T _
                            - 9.292178283490666E-09 * P ^ 2 * T - 1.0055507492924858E-12 * P ^ 3 * T - 4.9380087383427414E-17 * P ^ 4 * T _
                            - 1.1304794517714066E-21 * P ^ 5 * T + 0.0005752628292643649 * T ^ 2 + 2.9701867369549457E-07 * P * T ^ 2 _
                            + 5.246473096753253E-11 * P ^ 2 * T ^ 2 + 3.706254037738291E-15 * P ^ 3 * T ^ 2 + 9.456685989725593E-20 * P ^ 4 * T ^ 2 _
                            - 3.014684668073632E-06 * T ^ 3 - 1.1400087798522474E-09 * P * T ^ 3 - 1.307617429802559E-13 * P ^ 2 * T ^ 3 _
                            - 4.581387091405385E-18 * P ^ 3 * T ^ 3 + 8.813976153515885E-09 * T ^ 4 + 2.168619039197508E-12 * P * T ^ 4 _
                            + 1.2169451082196337E-16 * P ^ 2 * T ^ 4 - 1.3624477960512515E-11 * T ^ 5 - 1.6371830561386321E-15 * P * T ^ 5 _
                            + 8.70006903913885E-15 * T ^ 6)
            End If
            ' Reached only when both inputs are valid but P lies outside all three bands.
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Gas density (kg/m³), P in kPa and T in K. Decimal.MaxValue when an input is invalid or P
        ''' is outside the gas ranges.
        ''' </summary>
        Public Overrides Function DensityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' Same band order as the conductivity function, so for any P all gas properties come
            ' from polynomials of the same band.
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                Return CDec(0.5300878882955727 + 0.10465932356867028 * P + 0.0001342115965547146 * P ^ 2 _
                            + 5.934042297703632E-08 * P ^ 3 + 1.3682922323892539E-11 * P ^ 4 + 3.841061261028241E-16 * P ^ 5 _
                            - 1.5947960923599746E-19 * P ^ 6 - 0.014906246333656862 * T - 0.0012371323034630558 * P * T _
                            - 1.777108989026321E-06 * P ^ 2 * T - 6.420389523155787E-10 * P ^ 3 * T - 1.0071422943225196E-13 * P ^ 4 * T _
                            - 7.54190691496511E-19 * P ^ 5 * T + 0.0001721559128840695 * T ^ 2 + 7.662055372152287E-06 * P * T ^ 2 _
                            + 9.221037217429747E-09 * P ^ 2 * T ^ 2 + 2.3506523308514147E-12 * P ^ 3 * T ^ 2 + 1.8478845786043003E-16 * P ^ 4 * T ^ 2 _
                            - 1.0462866215200747E-06 * T ^ 3 - 2.6272974471168305E-08 * P * T ^ 3 - 2.1871181071493247E-11 * P ^ 2 * T ^ 3 _
                            - 2.8989913954088713E-15 * P ^ 3 * T ^ 3 + 3.5326610910936595E-09 * T ^ 4 + 4.7369748669508857E-11 * P * T ^ 4 _
                            + 1.9823475323160997E-14 * P ^ 2 * T ^ 4 - 6.288637649207944E-12 * T ^ 5 - 3.5134673486486326E-14 * P * T ^ 5 _
                            + 4.615124247240328E-15 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                Return CDec(58.72367757790347 + 0.3596297086847656 * P + 0.00030969631259482745 * P ^ 2 _
                            + 8.75895205284459E-08 * P ^ 3 + 1.0100786382717965E-11 * P ^ 4 + 5.722213580676932E-16 * P ^ 5 _
                            + 1.1467821672037844E-20 * P ^ 6 - 1.7433757769116354 * T - 0.006510057052536112 * P * T _
                            - 4.4525192230954954E-06 * P ^ 2 * T - 9.32061362515086E-10 * P ^ 3 * T - 7.279299399949007E-14 * P ^ 4 * T _
                            - 2.078839439536122E-18 * P ^ 5 * T + 0.020543386236803192 * T ^ 2 + 5.0571407863506045E-05 * P * T ^ 2 _
                            + 2.4368619257793924E-08 * P ^ 2 * T ^ 2 + 3.3329481072318773E-12 * P ^ 3 * T ^ 2 + 1.3163291703465386E-16 * P ^ 4 * T ^ 2 _
                            - 0.00012440706461819124 * T ^ 3 - 1.983391242514488E-07 * P * T ^ 3 - 5.966846459205722E-11 * P ^ 2 * T ^ 3 _
                            - 3.995545815999686E-15 * P ^ 3 * T ^ 3 + 4.1136886080585063E-07 * T ^ 4 + 3.879351370036594E-10 * P * T ^ 4 _
                            + 5.4931657017000045E-14 * P ^ 2 * T ^ 4 - 7.078439455402626E-10 * T ^ 5 - 3.0169315379972715E-13 * P * T ^ 5 _
                            + 4.970535484901082E-13 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                Return CDec(7986.05805202746 + 9.925815908749962 * P + 0.0035344835602009474 * P ^ 2 _
                            + 5.163426961412634E-07 * P ^ 3 + 3.4835240442615684E-11 * P ^ 4 + 1.1745993049754752E-15 * P ^ 5 _
                            + 1.768272099461793E-20 * P ^ 6 - 209.11857389222428 * T - 0.19521272912027005 * P * T _
                            - 5.230137174651979E-05 * P ^ 2 * T - 5.512473174646031E-09 * P ^ 3 * T - 2.461505682000028E-13 * P ^ 4 * T _
                            - 4.236755534936506E-18 * P ^ 5 * T + 2.2127127078441746 * T ^ 2 + 0.00151392710454526 * P * T ^ 2 _
                            + 2.8766765565674625E-07 * P ^ 2 * T ^ 2 + 1.9568978528071484E-11 * P ^ 3 * T ^ 2 + 4.3584514218471247E-16 * P ^ 4 * T ^ 2 _
                            - 0.012167208774633757 * T ^ 3 - 5.785021726659576E-06 * P * T ^ 3 - 6.975272290639053E-10 * P ^ 2 * T ^ 3 _
                            - 2.31122778210298E-14 * P ^ 3 * T ^ 3 + 3.680014749247181E-05 * T ^ 4 + 1.0905921922452852E-08 * P * T ^ 4 _
                            + 6.297466483165638E-13 * P ^ 2 * T ^ 4 - 5.82100552577959E-08 * T ^ 5 - 8.126224942362844E-12 * P * T ^ 5 _
                            + 3.770830854175055E-11 * T ^ 6)
            End If
            ' Same sentinel as the other gas functions, so a caller can test any gas property
            ' result the same way.
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Gas enthalpy (kJ/kg), P in kPa and T in K. Decimal.MaxValue when an input is invalid or P
        ''' is outside the gas ranges.
        ''' </summary>
        Public Overrides Function EnthalpyGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' Two states on either side of a band boundary come from different polynomials. For
            ' example, an enthalpy change between 59 psi and 61 psi mixes the band 1 and band 2
            ' fits.
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                Return CDec(358.47293913070155 - 0.29501317619396716 * P - 0.00030108221959609954 * P ^ 2 _
                            - 1.1217653646238108E-07 * P ^ 3 - 3.788542271971328E-11 * P ^ 4 + 2.3375016989795614E-15 * P ^ 5 _
                            + 8.822473151815864E-19 * P ^ 6 + 0.35725463195455814 * T + 0.003965517477142807 * P * T _
                            + 4.140308699502385E-06 * P ^ 2 * T + 1.2920958075797788E-09 * P ^ 3 * T + 2.7725402384186354E-13 * P ^ 4 * T _
                            - 1.4035898983084912E-17 * P ^ 5 * T + 0.000910756125462286 * T ^ 2 - 2.5937636900887254E-05 * P * T ^ 2 _
                            - 2.2123742608451037E-08 * P ^ 2 * T ^ 2 - 5.019039817268402E-12 * P ^ 3 * T ^ 2 - 4.941833706747346E-16 * P ^ 4 * T ^ 2 _
                            + 1.1703779502769158E-05 * T ^ 3 + 9.217925150775253E-08 * P * T ^ 3 + 5.390171956468091E-11 * P ^ 2 * T ^ 3 _
                            + 6.5277894078599636E-15 * P ^ 3 * T ^ 3 - 4.2054530697156824E-08 * T ^ 4 - 1.706143945556306E-10 * P * T ^ 4 _
                            - 5.017723350927555E-14 * P ^ 2 * T ^ 4 + 7.498540487033013E-11 * T ^ 5 + 1.2916307254252742E-13 * P * T ^ 5 _
                            - 5.500452383169634E-14 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                Return CDec(-195.5485849335611 - 0.927695265223063 * P - 0.0005991000501317677 * P ^ 2 _
                            - 1.5054941567261465E-07 * P ^ 3 - 1.5497973238718726E-11 * P ^ 4 - 8.671529821825765E-16 * P ^ 5 _
                            - 1.0360084114024393E-20 * P ^ 6 + 13.494549346447215 * T + 0.016630163969870517 * P * T _
                            + 8.668782283604171E-06 * P ^ 2 * T + 1.6095988692379522E-09 * P ^ 3 * T + 1.1338967451311981E-13 * P ^ 4 * T _
                            + 3.0497977866205557E-18 * P ^ 5 * T - 0.12850390899274802 * T ^ 2 - 0.00012633909363346816 * P * T ^ 2 _
                            - 4.75612278125504E-08 * P ^ 2 * T ^ 2 - 5.7799641388999595E-12 * P ^ 3 * T ^ 2 - 2.0683222762045844E-16 * P ^ 4 * T ^ 2 _
                            + 0.0006891884570588096 * T ^ 3 + 4.862093485881693E-07 * P * T ^ 3 + 1.1658788185139146E-10 * P ^ 2 * T ^ 3 _
                            + 6.954261520837507E-15 * P ^ 3 * T ^ 3 - 2.0287054229903756E-06 * T ^ 4 - 9.36368822069455E-10 * P * T ^ 4 _
                            - 1.0740279266409723E-13 * P ^ 2 * T ^ 4 + 3.1675062060329032E-09 * T ^ 5 + 7.189563118614887E-13 * P * T ^ 5 _
                            - 2.050740463620398E-12 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                Return CDec(-30699.75569174608 - 24.324938877594132 * P - 0.0068229176902255915 * P ^ 2 _
                            - 8.704999133610903E-07 * P ^ 3 - 5.519026733906184E-11 * P ^ 4 - 1.837780448035487E-15 * P ^ 5 _
                            - 3.1969419964060885E-20 * P ^ 6 + 736.8692754135802 * T + 0.46073519013122055 * P * T _
                            + 9.974995874617403E-05 * P ^ 2 * T + 9.325253418717036E-09 * P ^ 3 * T + 3.9487620924007375E-13 * P ^ 4 * T _
                            + 6.933061856525731E-18 * P ^ 5 * T - 7.189038676074822 * T ^ 2 - 0.0034623366431507504 * P * T ^ 2 _
                            - 5.436556483987346E-07 * P ^ 2 * T ^ 2 - 3.325943002378224E-11 * P ^ 3 * T ^ 2 - 7.120295086256384E-16 * P ^ 4 * T ^ 2 _
                            + 0.037012966957749624 * T ^ 3 + 1.2891865471303184E-05 * P * T ^ 3 + 1.3097374488868549E-09 * P ^ 2 * T ^ 3 _
                            + 3.954985539567413E-14 * P ^ 3 * T ^ 3 - 0.00010596717152810243 * T ^ 4 - 2.3793399337495637E-08 * P * T ^ 4 _
                            - 1.1777711769390232E-12 * P ^ 2 * T ^ 4 + 1.6010512506556185E-07 * T ^ 5 + 1.7425689819212373E-11 * P * T ^ 5 _
                            - 9.980033626049943E-11 * T ^ 6)
            End If
            ' Reached for a valid P outside 2.5 psi to 600 psi.
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Gas entropy (kJ/(kg K)), P in kPa and T in K. Decimal.MaxValue when an input is invalid or
        ''' P is outside the gas ranges.
        ''' </summary>
        Public Overrides Function EntropyGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' A pressure in band 3 is tested against bands 1 and 2 first, so each call
            ' re-evaluates all the earlier bounds before the band 3 test.
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                Return CDec(8.141280742822335 - 0.010065971194939316 * P + 0.00023578594120961428 * P ^ 2 _
                            - 1.2836141285432536E-06 * P ^ 3 + 4.54415732876018E-09 * P ^ 4 - 7.93253320341079E-12 * P ^ 5 _
                            + 5.45493910375927E-15 * P ^ 6 - 0.15585756569182346 * T - 0.00024105855013440832 * P * T _
                            - 6.208572021831371E-07 * P ^ 2 * T - 2.7811874273209266E-11 * P ^ 3 * T - 8.677313023668892E-13 * P ^ 4 * T _
                            + 9.288017362249309E-16 * P ^ 5 * T + 0.0018326827373618612 * T ^ 2 + 2.54709737643511E-06 * P * T ^ 2 _
                            + 3.885238551890788E-09 * P ^ 2 * T ^ 2 + 1.3834683357469012E-12 * P ^ 3 * T ^ 2 - 2.809024116879538E-16 * P ^ 4 * T ^ 2 _
                            - 1.092904451461647E-05 * T ^ 3 - 1.2668455299756636E-08 * P * T ^ 3 - 1.1475313061810944E-11 * P ^ 2 * T ^ 3 _
                            - 1.4392769857748317E-15 * P ^ 3 * T ^ 3 + 3.636836060441325E-08 * T ^ 4 + 3.0449650337866316E-11 * P * T ^ 4 _
                            + 1.221532501185063E-14 * P ^ 2 * T ^ 4 - 6.41411375095528E-11 * T ^ 5 - 2.8424800727747795E-14 * P * T ^ 5 _
                            + 4.683876123283872E-14 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                Return CDec(-1.2390833928094793 - 0.006890552293730173 * P + 1.1176240503799045E-08 * P ^ 2 _
                            - 3.1934747321850314E-09 * P ^ 3 + 1.4463682356696024E-12 * P ^ 4 - 4.805150884110717E-16 * P ^ 5 _
                            + 6.349110158174081E-20 * P ^ 6 + 0.07155214950668237 * T + 8.771665635392698E-05 * P * T _
                            + 3.868779417750928E-08 * P ^ 2 * T + 6.4409506438366905E-12 * P ^ 3 * T + 3.8731899697211606E-16 * P ^ 4 * T _
                            + 1.749319318157105E-20 * P ^ 5 * T - 0.00063066363021614 * T ^ 2 - 6.461239367223384E-07 * P * T ^ 2 _
                            - 2.0974952191290131E-10 * P ^ 2 * T ^ 2 - 2.2790552723686967E-14 * P ^ 3 * T ^ 2 - 7.6963279707320995E-19 * P ^ 4 * T ^ 2 _
                            + 3.27194833858913E-06 * T ^ 3 + 2.41398039340285E-09 * P * T ^ 3 + 5.072066506396827E-13 * P ^ 2 * T ^ 3 _
                            + 2.7314093577551253E-17 * P ^ 3 * T ^ 3 - 9.56034121297782E-09 * T ^ 4 - 4.52927214375161E-12 * P * T ^ 4 _
                            - 4.612912034316509E-16 * P ^ 2 * T ^ 4 + 1.4840308908393358E-11 * T ^ 5 + 3.3997186626161237E-15 * P * T ^ 5 _
                            - 9.550404959134014E-15 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                Return CDec(-112.51401533274691 - 0.08892723453905481 * P - 2.362207290453098E-05 * P ^ 2 _
                            - 3.022017833594441E-09 * P ^ 3 - 1.6253637827776503E-13 * P ^ 4 - 7.964848909016077E-18 * P ^ 5 _
                            - 4.8395350502420526E-24 * P ^ 6 + 2.689608467348825 * T + 0.0016567860302281051 * P * T _
                            + 3.4660831916043164E-07 * P ^ 2 * T + 3.124837654100765E-11 * P ^ 3 * T + 1.2900645462061875E-15 * P ^ 4 * T _
                            + 2.2340425463052016E-20 * P ^ 5 * T - 0.02604451632353848 * T ^ 2 - 1.2339388243722658E-05 * P * T ^ 2 _
                            - 1.875046628471185E-09 * P ^ 2 * T ^ 2 - 1.1096324171070139E-13 * P ^ 3 * T ^ 2 - 2.321157416379799E-18 * P ^ 4 * T ^ 2 _
                            + 0.00013326561222830788 * T ^ 3 + 4.55728990574897E-08 * P * T ^ 3 + 4.487109094542878E-12 * P ^ 2 * T ^ 3 _
                            + 1.3142161520121263E-16 * P ^ 3 * T ^ 3 - 3.7935122237941587E-07 * T ^ 4 - 8.348920167110855E-11 * P * T ^ 4 _
                            - 4.0107547989823906E-15 * P ^ 2 * T ^ 4 + 5.699222537004861E-10 * T ^ 5 + 6.073227199551781E-14 * P * T ^ 5 _
                            - 3.532916056351587E-13 * T ^ 6)
            End If
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Ratio of specific heats Cp/Cv of the gas, P in kPa and T in K. Decimal.MaxValue when an
        ''' input is invalid or P is outside the gas ranges.
        ''' </summary>
        Public Overrides Function KFactorGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Cp/Cv is dimensionless. This class has no liquid counterpart, so only gas states
            ' have a K factor here.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' Band 1 also governs pressures exactly at 60 psi, as in the other gas functions.
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                Return CDec(3.4104260354867124 + 0.010997929691292705 * P + 1.2401407206108666E-05 * P ^ 2 _
                            + 4.957427915482373E-09 * P ^ 3 + 1.1288426256605964E-12 * P ^ 4 + 3.600955715612491E-16 * P ^ 5 _
                            - 1.8899665497974155E-19 * P ^ 6 - 0.03957457312843634 * T - 0.00019170844705153952 * P * T _
                            - 1.815058653781011E-07 * P ^ 2 * T - 5.6711102237193304E-11 * P ^ 3 * T - 9.774504565321828E-15 * P ^ 4 * T _
                            - 5.125328705822425E-19 * P ^ 5 * T + 0.00033946918455511843 * T ^ 2 + 1.3991539746955004E-06 * P * T ^ 2 _
                            + 1.0123011586623585E-09 * P ^ 2 * T ^ 2 + 2.1950607785774213E-13 * P ^ 3 * T ^ 2 + 1.9372579414179444E-17 * P ^ 4 * T ^ 2 _
                            - 1.6864787580732424E-06 * T ^ 3 - 5.241335496063367E-09 * P * T ^ 3 - 2.539576916271902E-12 * P ^ 2 * T ^ 3 _
                            - 2.854170474374176E-16 * P ^ 3 * T ^ 3 + 4.908541344524705E-09 * T ^ 4 + 9.97489785249336E-12 * P * T ^ 4 _
                            + 2.4111899348635756E-15 * P ^ 2 * T ^ 4 - 7.790191866845141E-12 * T ^ 5 - 7.669720210484795E-15 * P * T ^ 5 _
                            + 5.215986232628882E-15 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                Return CDec(25.879988567767757 + 0.04535071754085028 * P + 2.9113078936034186E-05 * P ^ 2 _
                            + 7.385460539962525E-09 * P ^ 3 + 8.424296886847398E-13 * P ^ 4 + 4.636818140670165E-17 * P ^ 5 _
                            + 1.419851761382123E-21 * P ^ 6 - 0.597941549491271 * T - 0.0008801079865433302 * P * T _
                            - 4.353367835419313E-07 * P ^ 2 * T - 8.115127565889497E-11 * P ^ 3 * T - 6.184765907984376E-15 * P ^ 4 * T _
                            - 1.7984622798286924E-19 * P ^ 5 * T + 0.006069375981580152 * T ^ 2 + 6.858089620766232E-06 * P * T ^ 2 _
                            + 2.4435603718439456E-09 * P ^ 2 * T ^ 2 + 2.9779885665109566E-13 * P ^ 3 * T ^ 2 + 1.1432085755327914E-17 * P ^ 4 * T ^ 2 _
                            - 3.2761092963338986E-05 * T ^ 3 - 2.6665968142905356E-08 * P * T ^ 3 - 6.091641538365853E-12 * P ^ 2 * T ^ 3 _
                            - 3.6494775094967484E-16 * P ^ 3 * T ^ 3 + 9.883926216593824E-08 * T ^ 4 + 5.1615551645969874E-11 * P * T ^ 4 _
                            + 5.686409032966623E-15 * P ^ 2 * T ^ 4 - 1.5785557725869403E-10 * T ^ 5 - 3.9753094315800596E-14 * P * T ^ 5 _
                            + 1.0423398579636224E-13 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                Return CDec(3357.0428023460036 + 2.2294216560704716 * P + 0.0005857357663335119 * P ^ 2 _
                            + 7.742498831670787E-08 * P ^ 3 + 5.547805633013868E-12 * P ^ 4 + 2.1334741140238153E-16 * P ^ 5 _
                            + 4.898805690938899E-21 * P ^ 6 - 76.97555025754045 * T - 0.04199841498397993 * P * T _
                            - 8.692822157012232E-06 * P ^ 2 * T - 8.539687887740816E-10 * P ^ 3 * T - 4.088944547633425E-14 * P ^ 4 * T _
                            - 8.600218027561485E-19 * P ^ 5 * T + 0.7312013907544722 * T ^ 2 + 0.0003145323277421385 * P * T ^ 2 _
                            + 4.815018113208562E-08 * P ^ 2 * T ^ 2 + 3.1324132896998524E-12 * P ^ 3 * T ^ 2 + 7.65694505084071E-17 * P ^ 4 * T ^ 2 _
                            - 0.003681325058047004 * T ^ 3 - 1.1707209841548115E-06 * P * T ^ 3 - 1.1801791981659042E-10 * P ^ 2 * T ^ 3 _
                            - 3.8347985553171885E-15 * P ^ 3 * T ^ 3 + 1.0360130500293788E-05 * T ^ 4 + 2.1662170511123212E-09 * P * T ^ 4 _
                            + 1.0811034291609227E-13 * P ^ 2 * T ^ 4 - 1.5453339784468118E-08 * T ^ 5 - 1.594732520529123E-12 * P * T ^ 5 _
                            + 9.546253146976709E-12 * T ^ 6)
            End If
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Gas viscosity (µPa s), P in kPa and T in K. Decimal.MaxValue when an input is invalid or P
        ''' is outside the gas ranges.
        ''' </summary>
        Public Overrides Function ViscosityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Inputs are checked before any band test, so an invalid P or T returns the sentinel
            ' without reading the band properties.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                ' The result is in µPa s; dividing by 1,000,000 gives Pa s, so 9.5 µPa s is
                ' 0.0000095 Pa s.
                Return CDec(0.8046828912117414 + 0.0014506649225855186 * P + 2.7513974405650125E-06 * P ^ 2 _
                            + 1.6368644673366552E-09 * P ^ 3 + 3.60571514962466E-13 * P ^ 4 + 8.331681118149829E-17 * P ^ 5 _
                            - 1.6805848153793522E-20 * P ^ 6 + 0.02028535519082046 * T - 1.822571362930118E-05 * P * T _
                            - 3.6650642149714443E-08 * P ^ 2 * T - 1.764425290797059E-11 * P ^ 3 * T - 2.904580704820269E-15 * P ^ 4 * T _
                            - 2.36662274822018E-19 * P ^ 5 * T + 4.5256970108876106E-05 * T ^ 2 + 1.1919503439849255E-07 * P * T ^ 2 _
                            + 1.9439972807409426E-10 * P ^ 2 * T ^ 2 + 6.496184101652391E-14 * P ^ 3 * T ^ 2 + 5.740631737113343E-18 * P ^ 4 * T ^ 2 _
                            + 2.4775561966368155E-08 * T ^ 3 - 4.2947946777492636E-10 * P * T ^ 3 - 4.739075444986728E-13 * P ^ 2 * T ^ 3 _
                            - 8.113319978827757E-17 * P ^ 3 * T ^ 3 - 5.903413594853245E-10 * T ^ 4 + 8.106564942036248E-13 * P * T ^ 4 _
                            + 4.4244800220478496E-16 * P ^ 2 * T ^ 4 + 1.3020294355971414E-12 * T ^ 5 - 6.2769698003091E-16 * P * T ^ 5 _
                            - 9.33747914414518E-16 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                Return CDec(6.347264875258679 + 0.013185944529540618 * P + 1.1278087145558623E-05 * P ^ 2 _
                            + 3.730916294118154E-09 * P ^ 3 + 5.137254208284011E-13 * P ^ 4 + 3.272009734178944E-17 * P ^ 5 _
                            + 7.821358976867493E-22 * P ^ 6 - 0.12492169568256445 * T - 0.0002659826177118424 * P * T _
                            - 1.726755711114501E-07 * P ^ 2 * T - 4.1429186324544224E-11 * P ^ 3 * T - 3.794612753432969E-15 * P ^ 4 * T _
                            - 1.2222592984753621E-19 * P ^ 5 * T + 0.0016141872682414362 * T ^ 2 + 2.1833390708070568E-06 * P * T ^ 2 _
                            + 9.996409051868809E-10 * P ^ 2 * T ^ 2 + 1.5425527188307025E-13 * P ^ 3 * T ^ 2 + 7.043031938658654E-18 * P ^ 4 * T ^ 2 _
                            - 8.918585218392707E-06 * T ^ 3 - 8.918881074030154E-09 * P * T ^ 3 - 2.572827307715868E-12 * P ^ 2 * T ^ 3 _
                            - 1.9209476698896172E-16 * P ^ 3 * T ^ 3 + 2.77677318170442E-08 * T ^ 4 + 1.8061865527271884E-11 * P * T ^ 4 _
                            + 2.477154622508056E-15 * P ^ 2 * T ^ 4 - 4.6122681438141325E-11 * T ^ 5 - 1.449717880387372E-14 * P * T ^ 5 _
                            + 3.1752744462216104E-14 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                Return CDec(1258.476172028057 + 0.9486642666655454 * P + 0.00029321577269815155 * P ^ 2 _
                            + 4.516849502373726E-08 * P ^ 3 + 3.55518718622225E-12 * P ^ 4 + 1.4227370666055713E-16 * P ^ 5 _
                            + 2.8646634822318534E-21 * P ^ 6 - 29.719393462114223 * T - 0.018551206627749985 * P * T _
                            - 4.4947089628567065E-06 * P ^ 2 * T - 5.069894005831576E-10 * P ^ 3 * T - 2.6361473072923716E-14 * P ^ 4 * T _
                            - 5.540354665672711E-19 * P ^ 5 * T + 0.29163521963882766 * T ^ 2 + 0.00014402463563270316 * P * T ^ 2 _
                            + 2.5634736679646402E-08 * P ^ 2 * T ^ 2 + 1.888813875377942E-12 * P ^ 3 * T ^ 2 + 4.927938189123331E-17 * P ^ 4 * T ^ 2 _
                            - 0.0015161406821823258 * T ^ 3 - 5.546253042704214E-07 * P * T ^ 3 - 6.449761467628975E-11 * P ^ 2 * T ^ 3 _
                            - 2.3412818652519863E-15 * P ^ 3 * T ^ 3 + 4.406011226525781E-06 * T ^ 4 + 1.059391884200117E-09 * P * T ^ 4 _
                            + 6.0466624302353E-14 * P ^ 2 * T ^ 4 - 6.7832296190171724E-09 * T ^ 5 - 8.032146495474981E-13 * P * T ^ 5 _
                            + 4.3209592536749354E-12 * T ^ 6)
            End If
            ' Reached for a valid P outside every gas band.
            Return Decimal.MaxValue
        End Function

#End Region

#Region "Liquid"
        ''' <summary>
        ''' Pressures in psi, paired by index with GetDeltaT_Liquid.
        ''' </summary>
        Public Overrides Function GetDeltaP_Liquid() As Decimal()
            ' The liquid table repeats the gas pressures entry for entry, so the same index picks
            ' the same pressure in both. Only the widths differ.
            Return {2.5D, 3D, 4D, 5D, 6.5D, 8D, 10.5D, 13.5D, 17D, 21.5D, 27D, 34.5D, _
                   43.5D, 55.5D, 70.5D, 89D, 113D, 143.5D, 182.5D, 231.5D, 293.5D, 372.5D, 473D, 600D}
        End Function

        ''' <summary>
        ''' Width (K) of the temperature search below saturation at the pressure of the same index.
        ''' </summary>
        Public Overrides Function GetDeltaT_Liquid() As Decimal()
            ' Widths rise from 30 K at 2.5 psi to 50 K from 10.5 psi upward. Through
            ' CalculateDelta, 4.5 psi stops at the 5 psi entry (index 3) and gives 39 K. 10.5 psi
            ' matches index 6 exactly and gives 50 K. 700 psi passes every entry and takes the
            ' last, 50 K. This array must stay at least as long as the pressure table, because
            ' both are indexed with the same i.
            Return {30D, 32D, 36D, 39D, 43D, 46D, 50D, 50D, 50D, 50D, 50D, 50D, _
                   50D, 50D, 50D, 50D, 50D, 50D, 50D, 50D, 50D, 50D, 50D, 50D}
        End Function

        ''' <summary>
        ''' Treated as a single fluid: the liquid and gas saturation pressures are the same.
        ''' </summary>
        Public Overrides Function PSatLiquid(ByVal T As Decimal) As Decimal
            ' Because the gas curve is reused, any change to PSatGas also moves the liquid
            ' saturation pressure. Both also reject an invalid T the same way.
            Return PSatGas(T)
        End Function

        ''' <summary>
        ''' Liquid thermal conductivity (W/(m K)), P in kPa and T in K. Decimal.MaxValue when an input
        ''' is invalid or P is outside the liquid range.
        ''' </summary>
        Public Overrides Function ConductivityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' A single closed range replaces the gas bands. P exactly at 2.5 psi or 600 psi
            ' passes; anything outside returns the sentinel before the polynomial runs.
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            ' Same 28-term layout as the gas fits, with coefficients for the liquid phase. T is
            ' not checked against LiquidTMin or LiquidTMax.
            Return CDec(0.6114438070567839 - 0.00045134729373046 * P - 5.720083663805435E-07 * P ^ 2 _
                        - 8.152501279373397E-11 * P ^ 3 - 1.5389106584663622E-16 * P ^ 4 + 1.8305611724155245E-19 * P ^ 5 _
                        + 7.816833206587051E-24 * P ^ 6 - 0.012816713879925997 * T + 9.970285518574752E-06 * P * T _
                        + 9.790643064625994E-09 * P ^ 2 * T + 8.609770200183359E-13 * P ^ 3 * T - 1.40706192924878E-17 * P ^ 4 * T _
                        - 1.2543918842962861E-21 * P ^ 5 * T + 0.00018888754855214232 * T ^ 2 - 7.791952156814434E-08 * P * T ^ 2 _
                        - 5.917320302167637E-11 * P ^ 2 * T ^ 2 - 2.5598863010926356E-15 * P ^ 3 * T ^ 2 + 7.289540939198164E-20 * P ^ 4 * T ^ 2 _
                        - 1.5483248341630635E-06 * T ^ 3 + 2.3618871870661613E-10 * P * T ^ 3 + 1.4496354523031104E-13 * P ^ 2 * T ^ 3 _
                        + 1.4830735128477316E-18 * P ^ 3 * T ^ 3 + 7.08416028272598E-09 * T ^ 4 - 9.789128491110982E-14 * P * T ^ 4 _
                        - 1.1173317811954174E-16 * P ^ 2 * T ^ 4 - 1.7169128218037185E-11 * T ^ 5 - 4.968160169973843E-16 * P * T ^ 5 _
                        + 1.7165229990594302E-14 * T ^ 6)
        End Function

        ''' <summary>
        ''' Liquid density (kg/m³), P in kPa and T in K. Decimal.MaxValue when an input is invalid or
        ''' P is outside the liquid range.
        ''' </summary>
        Public Overrides Function DensityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' The same range test appears in every liquid function, so all of them accept and
            ' reject exactly the same pressures.
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            ' A T far outside the fitted range is not stopped here. The polynomial still produces
            ' a number, valid as a Decimal but extrapolated.
            Return CDec(1876.2947614302943 - 2.269225361078313 * P - 0.0026668795152525724 * P ^ 2 _
                        - 4.0103920834044793E-07 * P ^ 3 - 6.5274865525381485E-12 * P ^ 4 + 3.443831671959725E-16 * P ^ 5 _
                        + 2.6122904196352778E-20 * P ^ 6 - 43.35163894462773 * T + 0.0532404616129157 * P * T _
                        + 4.702904653787048E-05 * P ^ 2 * T + 4.572628916296747E-09 * P ^ 3 * T + 9.228798445160266E-15 * P ^ 4 * T _
                        - 3.0788393225202275E-18 * P ^ 5 * T + 0.6554501964429182 * T ^ 2 - 0.0004635647239581053 * P * T ^ 2 _
                        - 2.9777725833491626E-07 * P ^ 2 * T ^ 2 - 1.599887237865879E-11 * P ^ 3 * T ^ 2 + 1.1313304162310138E-16 * P ^ 4 * T ^ 2 _
                        - 0.005387155883726968 * T ^ 3 + 1.7987024606889756E-06 * P * T ^ 3 + 7.907684446580958E-10 * P ^ 2 * T ^ 3 _
                        + 1.585896860237654E-14 * P ^ 3 * T ^ 3 + 2.475097081405693E-05 * T ^ 4 - 2.7712410789701356E-09 * P * T ^ 4 _
                        - 7.208188792564558E-13 * P ^ 2 * T ^ 4 - 6.023146207147493E-08 * T ^ 5 + 6.480580020882047E-13 * P * T ^ 5 _
                        + 6.046535023708128E-11 * T ^ 6)
        End Function

        ''' <summary>
        ''' Liquid enthalpy (kJ/kg), P in kPa and T in K. Decimal.MaxValue when an input is invalid or
        ''' P is outside the liquid range.
        ''' </summary>
        Public Overrides Function EnthalpyLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' The range test comes after the validity test, so an invalid P returns the sentinel
            ' without reading LiquidValidityRange.
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            ' Liquid and gas enthalpy share one reference state. At the same saturation pressure
            ' and temperature, the gas value minus the liquid value gives the latent heat.
            Return CDec(-2274.2790026317907 + 3.091046287483854 * P + 0.004460921210000021 * P ^ 2 _
                        + 7.976626377795383E-07 * P ^ 3 + 2.8212442395973517E-11 * P ^ 4 - 8.617953964993543E-17 * P ^ 5 _
                        - 4.887490087968364E-20 * P ^ 6 + 73.31666638331916 * T - 0.07221929914412326 * P * T _
                        - 8.016518534742219E-05 * P ^ 2 * T - 9.62258947040978E-09 * P ^ 3 * T - 1.6883005098976444E-13 * P ^ 4 * T _
                        + 3.6377502322403475E-18 * P ^ 5 * T - 1.1035995220463504 * T ^ 2 + 0.0006193759317990136 * P * T ^ 2 _
                        + 5.191490608366551E-07 * P ^ 2 * T ^ 2 + 3.656103395612645E-11 * P ^ 3 * T ^ 2 + 1.3278894794192392E-16 * P ^ 4 * T ^ 2 _
                        + 0.0090388526147546 * T ^ 3 - 2.3036253505638615E-06 * P * T ^ 3 - 1.4183445882017016E-09 * P ^ 2 * T ^ 3 _
                        - 4.201925999412888E-14 * P ^ 3 * T ^ 3 - 4.13972473424295E-05 * T ^ 4 + 3.069234586419097E-09 * P * T ^ 4 _
                        + 1.3452753275850962E-12 * P ^ 2 * T ^ 4 + 1.0053151389959111E-07 * T ^ 5 + 3.0437482605483865E-13 * P * T ^ 5 _
                        - 1.0085266314246697E-10 * T ^ 6)
        End Function

        ''' <summary>
        ''' Liquid viscosity (µPa s), P in kPa and T in K. Decimal.MaxValue when an input is invalid
        ''' or P is outside the liquid range.
        ''' </summary>
        Public Overrides Function ViscosityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            ' The result is in µPa s, like the gas viscosity, so the two phases can be compared
            ' directly at saturation.
            Return CDec(76061.01839523265 + 32.2954027088513 * P + 0.009025901282493904 * P ^ 2 _
                        + 1.7019813618038624E-06 * P ^ 3 + 1.9265547152384639E-10 * P ^ 4 + 1.0439128315329276E-14 * P ^ 5 _
                        + 2.1063433812839577E-19 * P ^ 6 - 2301.299627974012 * T - 0.9113562990078001 * P * T _
                        - 0.00021136001378229037 * P ^ 2 * T - 2.9637862822847946E-08 * P ^ 3 * T - 2.1431305915888995E-12 * P ^ 4 * T _
                        - 5.600918186013634E-17 * P ^ 5 * T + 29.65408943212407 * T ^ 2 + 0.01023681809549155 * P * T ^ 2 _
                        + 1.8288889791031401E-06 * P ^ 2 * T ^ 2 + 1.6885035410759614E-10 * P ^ 3 * T ^ 2 + 5.881053945773619E-15 * P ^ 4 * T ^ 2 _
                        - 0.20644970818422217 * T ^ 3 - 5.719263791346509E-05 * P * T ^ 3 - 6.941370793671979E-09 * P ^ 2 * T ^ 3 _
                        - 3.156734384694875E-13 * P ^ 3 * T ^ 3 + 0.0008150661053195733 * T ^ 4 + 1.58894787367345E-07 * P * T ^ 4 _
                        + 9.762550009732173E-12 * P ^ 2 * T ^ 4 - 1.7248972051400992E-06 * T ^ 5 - 1.7558701530600428E-10 * P * T ^ 5 _
                        + 1.525437671975664E-09 * T ^ 6)
        End Function

        ''' <summary>
        ''' Liquid entropy (kJ/(kg K)), P in kPa and T in K. Decimal.MaxValue when an input is invalid
        ''' or P is outside the liquid range.
        ''' </summary>
        Public Overrides Function EntropyLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            ' Liquid entropy in kJ/(kg K), on the same reference as EntropyGas. The entropy of
            ' vaporisation at saturation is the gas value minus this one.
            Return CDec(-11.045928433817691 + 0.009765930787761416 * P + 1.4580911452068067E-05 * P ^ 2 _
                        + 2.6138326986284658E-09 * P ^ 3 + 9.115354961414132E-14 * P ^ 4 - 4.852915709787735E-19 * P ^ 5 _
                        - 1.6767219160496536E-22 * P ^ 6 + 0.3025475616524974 * T - 0.00022598091855956131 * P * T _
                        - 2.61323307924243E-07 * P ^ 2 * T - 3.140179548381378E-11 * P ^ 3 * T - 5.290005233098565E-16 * P ^ 4 * T _
                        + 1.325864043756363E-20 * P ^ 5 * T - 0.004181421630167229 * T ^ 2 + 1.9024550033768544E-06 * P * T ^ 2 _
                        + 1.685302751727417E-09 * P ^ 2 * T ^ 2 + 1.1841772421063335E-13 * P ^ 3 * T ^ 2 + 3.4408266814384745E-19 * P ^ 4 * T ^ 2 _
                        + 3.2988234382268514E-05 * T ^ 3 - 6.794518982939129E-09 * P * T ^ 3 - 4.572885087870556E-12 * P ^ 2 * T ^ 3 _
                        - 1.340082741859547E-16 * P ^ 3 * T ^ 3 - 1.4808019323448214E-07 * T ^ 4 + 7.831041436939633E-12 * P * T ^ 4 _
                        + 4.2833135762745514E-15 * P ^ 2 * T ^ 4 + 3.5496905304820876E-10 * T ^ 5 + 3.611242053956026E-15 * P * T ^ 5 _
                        - 3.5292217403402235E-13 * T ^ 6)
        End Function

#End Region

    End Class
End Namespace
