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

        Private Shared mobjInstance As Ethane

        ''' <summary>
        ''' Private, so Calculate is the only way to obtain an instance.
        ''' </summary>
        Private Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates the single instance on first call and returns that same instance afterwards.
        ''' </summary>
        Public Shared Function Calculate() As Ethane
            If mobjInstance Is Nothing Then mobjInstance = New Ethane()
            Return mobjInstance
        End Function

#Region "Properties"
        Public Overrides ReadOnly Property MolarMass As Decimal
            Get
                Return 30.069D
            End Get
        End Property
        Public Overrides ReadOnly Property GasTMax As Decimal
            Get
                Return 298.4D
            End Get
        End Property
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
                Return New ZBrentBounds(Util.PsiTokPa(2.5D), Util.PsiTokPa(60D))
            End Get
        End Property
        Public Overrides ReadOnly Property GasValidityRange2 As ZBrentBounds
            Get
                Return New ZBrentBounds(Util.PsiTokPa(60D), Util.PsiTokPa(250D))
            End Get
        End Property
        Public Overrides ReadOnly Property GasValidityRange3 As ZBrentBounds
            Get
                Return New ZBrentBounds(Util.PsiTokPa(250D), Util.PsiTokPa(600D))
            End Get
        End Property
        Public Overrides ReadOnly Property LiquidTMax As Decimal
            Get
                Return 298.4D
            End Get
        End Property
        Public Overrides ReadOnly Property LiquidTMin As Decimal
            Get
                Return 127D
            End Get
        End Property
        Public Overrides ReadOnly Property LiquidValidityRange As ZBrentBounds
            Get
                Return New ZBrentBounds(Util.PsiTokPa(2.5D), Util.PsiTokPa(600D))
            End Get
        End Property
#End Region

#Region "Gas"
        ''' <summary>
        ''' Pressures in psi, paired by index with GetDeltaT_Gas.
        ''' </summary>
        Public Overrides Function GetDeltaP_Gas() As Decimal()
            Return {2.5D, 3D, 4D, 5D, 6.5D, 8D, 10.5D, 13.5D, 17D, 21.5D, 27D, 34.5D, _
                   43.5D, 55.5D, 70.5D, 89D, 113D, 143.5D, 182.5D, 231.5D, 293.5D, 372.5D, 473D, 600D}
        End Function

        ''' <summary>
        ''' Width (K) of the temperature search above saturation at the pressure of the same index.
        ''' </summary>
        Public Overrides Function GetDeltaT_Gas() As Decimal()
            Return {120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, _
                   120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D}
        End Function

        ''' <summary>
        ''' Saturation pressure (kPa) at T (K); the fit takes degrees Celsius.
        ''' </summary>
        Public Overrides Function PSatGas(ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            T = Util.KelvinToCelcius(T)
            Return CDec(2385.9066395325804 + 57.53346576879237 * T + 0.49981956080605927 * T ^ 2 _
                        + 0.0017536825589417652 * T ^ 3 + 2.1832891850645926E-06 * T ^ 4 + 5.285180079369999E-09 * T ^ 5 _
                        - 2.805878988425559E-11 * T ^ 6 - 5.140148440289817E-13 * T ^ 7 - 1.3468287006952851E-15 * T ^ 8)
        End Function

        ''' <summary>
        ''' Gas thermal conductivity (W/(m K)). P in kPa, T in K; Decimal.MaxValue when an input is invalid or P is
        ''' outside the gas ranges.
        ''' </summary>
        Public Overrides Function ConductivityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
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
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Gas density (kg/m³). P in kPa, T in K; Decimal.MaxValue when an input is invalid or P is
        ''' outside the gas ranges.
        ''' </summary>
        Public Overrides Function DensityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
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
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Gas enthalpy (kJ/kg). P in kPa, T in K; Decimal.MaxValue when an input is invalid or P is
        ''' outside the gas ranges.
        ''' </summary>
        Public Overrides Function EnthalpyGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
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
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Gas entropy (kJ/(kg K)). P in kPa, T in K; Decimal.MaxValue when an input is invalid or P is
        ''' outside the gas ranges.
        ''' </summary>
        Public Overrides Function EntropyGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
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
        ''' Ratio of specific heats Cp/Cv of the gas. P in kPa, T in K; Decimal.MaxValue when an input is invalid or P is
        ''' outside the gas ranges.
        ''' </summary>
        Public Overrides Function KFactorGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                Return CDec(3.428598993314589 + 0.011147069710326312 * P + 1.2704659450790552E-05 * P ^ 2 _
                            + 5.163270756516882E-09 * P ^ 3 + 1.1940825313734875E-12 * P ^ 4 + 3.7228722680766765E-16 * P ^ 5 _
                            - 1.934767801244507E-19 * P ^ 6 - 0.040092274926543846 * T - 0.00019504907114534405 * P * T _
                            - 1.8666839549870202E-07 * P ^ 2 * T - 5.931391207083889E-11 * P ^ 3 * T - 1.0346745981634151E-14 * P ^ 4 * T _
                            - 5.388476368718993E-19 * P ^ 5 * T + 0.0003455393457147712 * T ^ 2 + 1.4287604402248812E-06 * P * T ^ 2 _
                            + 1.045093365530243E-09 * P ^ 2 * T ^ 2 + 2.3049714403728617E-13 * P ^ 3 * T ^ 2 + 2.0568795829110258E-17 * P ^ 4 * T ^ 2 _
                            - 1.7239896566238022E-06 * T ^ 3 - 5.371235904645892E-09 * P * T ^ 3 - 2.631781112935292E-12 * P ^ 2 * T ^ 3 _
                            - 3.0085535661735287E-16 * P ^ 3 * T ^ 3 + 5.037449435599436E-09 * T ^ 4 + 1.025733071148173E-11 * P * T ^ 4 _
                            + 2.5080716102034522E-15 * P ^ 2 * T ^ 4 - 8.023903134613447E-12 * T ^ 5 - 7.913372550799786E-15 * P * T ^ 5 _
                            + 5.390728241967878E-15 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                Return CDec(26.85591311208745 + 0.047680173458596244 * P + 3.0712232359727006E-05 * P ^ 2 _
                            + 7.88565935620587E-09 * P ^ 3 + 9.196994523009223E-13 * P ^ 4 + 6.072205062850746E-17 * P ^ 5 _
                            + 4.869459988210649E-22 * P ^ 6 - 0.6254756855306024 * T - 0.0009299817291458603 * P * T _
                            - 4.616968832837083E-07 * P ^ 2 * T - 8.716426618337844E-11 * P ^ 3 * T - 6.931727767133182E-15 * P ^ 4 * T _
                            - 2.094347405271545E-19 * P ^ 5 * T + 0.006383164247996438 * T ^ 2 + 7.2792211403631795E-06 * P * T ^ 2 _
                            + 2.604768284419676E-09 * P ^ 2 * T ^ 2 + 3.225677884589366E-13 * P ^ 3 * T ^ 2 + 1.2913070370091767E-17 * P ^ 4 * T ^ 2 _
                            - 3.462105058985638E-05 * T ^ 3 - 2.8421084163529075E-08 * P * T ^ 3 - 6.528085098316801E-12 * P ^ 2 * T ^ 3 _
                            - 3.9856501159091496E-16 * P ^ 3 * T ^ 3 + 1.0491154264135818E-07 * T ^ 4 + 5.523318242106468E-11 * P * T ^ 4 _
                            + 6.12730489761418E-15 * P ^ 2 * T ^ 4 - 1.68240735145542E-10 * T ^ 5 - 4.270749653839993E-14 * P * T ^ 5 _
                            + 1.1152076806811276E-13 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                Return CDec(4924.917268031874 + 3.1910795709810835 * P + 0.0008383368341693282 * P ^ 2 _
                            + 1.1477097897054365E-07 * P ^ 3 + 8.979184652437396E-12 * P ^ 4 + 4.044147195188484E-16 * P ^ 5 _
                            + 1.3349517668292714E-20 * P ^ 6 - 112.90509073264646 * T - 0.06044481611203628 * P * T _
                            - 1.2607484160560947E-05 * P ^ 2 * T - 1.2973326548933103E-09 * P ^ 3 * T - 6.895902157395952E-14 * P ^ 4 * T _
                            - 1.8303101534656344E-18 * P ^ 5 * T + 1.0732835534759266 * T ^ 2 + 0.0004557861184635256 * P * T ^ 2 _
                            + 7.090810387159949E-08 * P ^ 2 * T ^ 2 + 4.893625059090264E-12 * P ^ 3 * T ^ 2 + 1.3727681343654867E-16 * P ^ 4 * T ^ 2 _
                            - 0.005413558326706827 * T ^ 3 - 1.7106917645419543E-06 * P * T ^ 3 - 1.7688796636653474E-10 * P ^ 2 * T ^ 3 _
                            - 6.20560202436525E-15 * P ^ 3 * T ^ 3 + 1.528139416164298E-05 * T ^ 4 + 3.1971934548751627E-09 * P * T ^ 4 _
                            + 1.654767035220045E-13 * P ^ 2 * T ^ 4 - 2.2892497962123304E-08 * T ^ 5 - 2.3821522708038553E-12 * P * T ^ 5 _
                            + 1.4222729742395143E-11 * T ^ 6)
            End If
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Gas viscosity (µPa s). P in kPa, T in K; Decimal.MaxValue when an input is invalid or P is
        ''' outside the gas ranges.
        ''' </summary>
        Public Overrides Function ViscosityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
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
            Return Decimal.MaxValue
        End Function

#End Region

#Region "Liquid"
        ''' <summary>
        ''' Pressures in psi, paired by index with GetDeltaT_Liquid.
        ''' </summary>
        Public Overrides Function GetDeltaP_Liquid() As Decimal()
            Return {2.5D, 3D, 4D, 5D, 6.5D, 8D, 10.5D, 13.5D, 17D, 21.5D, 27D, 34.5D, _
                   43.5D, 55.5D, 70.5D, 89D, 113D, 143.5D, 182.5D, 231.5D, 293.5D, 372.5D, 473D, 600D}
        End Function

        ''' <summary>
        ''' Width (K) of the temperature search below saturation at the pressure of the same index.
        ''' </summary>
        Public Overrides Function GetDeltaT_Liquid() As Decimal()
            Return {30D, 32D, 36D, 39D, 43D, 46D, 50D, 50D, 50D, 50D, 50D, 50D, _
                   50D, 50D, 50D, 50D, 50D, 50D, 50D, 50D, 50D, 50D, 50D, 50D}
        End Function

        ''' <summary>
        ''' Treated as a single fluid: the liquid and gas saturation pressures are the same.
        ''' </summary>
        Public Overrides Function PSatLiquid(ByVal T As Decimal) As Decimal
            Return PSatGas(T)
        End Function

        ''' <summary>
        ''' Liquid thermal conductivity (W/(m K)). P in kPa, T in K; Decimal.MaxValue when an input is invalid or P is
        ''' outside the liquid range.
        ''' </summary>
        Public Overrides Function ConductivityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            Return CDec(0.30951948863754064 + 9.545090016285471E-05 * P + 5.475258957999376E-09 * P ^ 2 _
                        + 8.633446274830326E-14 * P ^ 3 + 3.049348190730964E-17 * P ^ 4 - 0.0012018896398929956 * T _
                        - 1.3720928042341262E-06 * P * T - 5.624055707428167E-11 * P ^ 2 * T - 1.7596119612074617E-15 * P ^ 3 * T _
                        + 5.1218661125886395E-06 * T ^ 2 + 6.574730731003043E-09 * P * T ^ 2 + 1.588299799045611E-13 * P ^ 2 * T ^ 2 _
                        - 1.88712451141882E-08 * T ^ 3 - 1.0577727989823012E-11 * P * T ^ 3 + 2.0741744890494793E-11 * T ^ 4)
        End Function

        ''' <summary>
        ''' Liquid density (kg/m³). P in kPa, T in K; Decimal.MaxValue when an input is invalid or P is
        ''' outside the liquid range.
        ''' </summary>
        Public Overrides Function DensityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            Return CDec(651.625954235444 + 0.10355804104393583 * P - 1.2786891993912484E-05 * P ^ 2 _
                        - 1.2997040625334053E-09 * P ^ 3 + 5.677346533306228E-14 * P ^ 4 - 1.0917114619272315 * T _
                        - 0.001471037173047244 * P * T + 1.032421890915471E-07 * P ^ 2 * T + 2.1668580374898452E-12 * P ^ 3 * T _
                        + 0.006100810008149666 * T ^ 2 + 7.100482043961709E-06 * P * T ^ 2 - 1.5661509383594028E-10 * P ^ 2 * T ^ 2 _
                        - 2.290193258031007E-05 * T ^ 3 - 1.1826692075603722E-08 * P * T ^ 3 + 2.579990614452164E-08 * T ^ 4)
        End Function

        ''' <summary>
        ''' Liquid enthalpy (kJ/kg). P in kPa, T in K; Decimal.MaxValue when an input is invalid or P is
        ''' outside the liquid range.
        ''' </summary>
        Public Overrides Function EnthalpyLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            Return CDec(-469.5569216635416 - 0.367891761178186 * P - 3.076654771235922E-05 * P ^ 2 _
                        - 1.3661730810837008E-09 * P ^ 3 - 1.799314172181437E-13 * P ^ 4 + 4.799552697910071 * T _
                        + 0.005676869911986309 * P * T + 3.6339625820963384E-07 * P ^ 2 * T + 1.4413897045200245E-11 * P ^ 3 * T _
                        - 0.0276918593309144 * T ^ 2 - 2.9216184222443625E-05 * P * T ^ 2 - 1.108258088552455E-09 * P ^ 2 * T ^ 2 _
                        + 0.0001097433576215562 * T ^ 3 + 5.0468126400208065E-08 * P * T ^ 3 - 1.4065109945125484E-07 * T ^ 4)
        End Function

        ''' <summary>
        ''' Liquid viscosity (µPa s). P in kPa, T in K; Decimal.MaxValue when an input is invalid or P is
        ''' outside the liquid range.
        ''' </summary>
        Public Overrides Function ViscosityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            Return CDec(15827.273260117625 + 4.715192990969395 * P + 0.0007411953702281813 * P ^ 2 _
                        + 5.157578229312586E-08 * P ^ 3 + 1.3223349927284904E-12 * P ^ 4 - 300.8339286977448 * T _
                        - 0.07366681227724547 * P * T - 7.674238947841195E-06 * P ^ 2 * T - 2.6510360773817677E-10 * P ^ 3 * T _
                        + 2.204794974716255 * T ^ 2 + 0.00038178449899019517 * P * T ^ 2 + 1.977252374164801E-08 * P ^ 2 * T ^ 2 _
                        - 0.0072831019271822044 * T ^ 3 - 6.564820773726308E-07 * P * T ^ 3 + 9.091701710488737E-06 * T ^ 4)
        End Function

        ''' <summary>
        ''' Liquid entropy (kJ/(kg K)). P in kPa, T in K; Decimal.MaxValue when an input is invalid or P is
        ''' outside the liquid range.
        ''' </summary>
        Public Overrides Function EntropyLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            Return CDec(-4.311100364126098 - 0.0014140292942764175 * P - 1.4280725951766318E-07 * P ^ 2 _
                        - 8.274241836337644E-12 * P ^ 3 - 7.120966734786911E-16 * P ^ 4 + 0.05005647579347279 * T _
                        + 2.199069647206218E-05 * P * T + 1.6574937753083376E-09 * P ^ 2 * T + 6.798799959964365E-14 * P ^ 3 * T _
                        - 0.0002632261214601041 * T ^ 2 - 1.144999536358587E-07 * P * T ^ 2 - 4.915493357965414E-12 * P ^ 2 * T ^ 2 _
                        + 8.27444250859643E-07 * T ^ 3 + 1.995747922352026E-10 * P * T ^ 3 - 1.0025040294013094E-09 * T ^ 4)
        End Function

#End Region

    End Class
End Namespace
