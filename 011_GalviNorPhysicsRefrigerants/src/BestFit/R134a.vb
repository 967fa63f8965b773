' Evaluates R-134a gas and liquid properties from fitted polynomials, through one shared instance
' that Calculate creates on its first call. Each gas property method first checks P and T. It then
' tests P against GasValidityRange1, 2 and 3 in that order and uses the polynomial of the first
' band that contains P. The liquid methods test only LiquidValidityRange and then evaluate one
' polynomial. Saturation pressure takes T in kelvin and converts it before evaluating; the liquid
' saturation pressure reuses the gas one. Every fit is computed in Double and converted back to
' Decimal with CDec.
Option Strict On

Namespace BestFit
    ''' <summary>
    ''' R-134a (1,1,1,2-tetrafluoroethane) properties as polynomials in P (kPa) and T (K). Gas
    ''' properties take one of three pressure bands, liquid properties one band. Enthalpy in kJ/kg and
    ''' entropy in kJ/(kg K) with h = 200 and s = 1 for saturated liquid at 0 °C (IIR); density kg/m³,
    ''' viscosity µPa s, conductivity W/(m K). Decimal.MaxValue marks an invalid input or a P outside
    ''' the ranges. The fits come from published data: critical point, acentric factor, saturation
    ''' pressures, saturated densities and enthalpies (Peng-Robinson equation of state calibrated on
    ''' them), Chung and Jossi-Stiel-Thodos for gas transport, Andrade and Sato-Riedel for the liquid.
    ''' </summary>
    Public Class R134a
        Inherits ARefrigerantBestFit

        ''' <summary>
        ''' Holds the shared instance. It is Nothing until Calculate first runs, and afterwards it
        ''' is reused for the life of the process, so every caller gets the same object.
        ''' </summary>
        Private Shared mobjInstance As R134a

        ''' <summary>
        ''' Private, so Calculate is the only way to obtain an instance.
        ''' </summary>
        Private Sub New()
            ' No state of its own is set up here; all values come from the overridden properties
            ' and methods below.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates the single instance on first call and returns that same instance afterwards.
        ''' </summary>
        Public Shared Function Calculate() As R134a
            ' The instance is created only while the field is still Nothing. A second call finds
            ' the field set and skips construction.
            If mobjInstance Is Nothing Then mobjInstance = New R134a()
            ' The same reference is returned on each call, so two calls to Calculate give objects
            ' that compare equal with Is.
            Return mobjInstance
        End Function

#Region "Properties"
        ''' <summary>
        ''' Returned as a fixed constant; nothing in this class uses it directly.
        ''' </summary>
        Public Overrides ReadOnly Property MolarMass As Decimal
            Get
                Return 102.032D
            End Get
        End Property
        ''' <summary>
        ''' Upper temperature limit (K) for gas evaluation. No gas method here compares T against
        ''' it, so callers that need the limit enforced must check it themselves.
        ''' </summary>
        Public Overrides ReadOnly Property GasTMax As Decimal
            Get
                Return 361.4D
            End Get
        End Property
        ''' <summary>
        ''' Lower gas temperature limit (K). It is higher than LiquidTMin, so the liquid side is
        ''' described down to a lower temperature than the gas side.
        ''' </summary>
        Public Overrides ReadOnly Property GasTMin As Decimal
            Get
                Return 213.9D
            End Get
        End Property
        ''' <summary>
        ''' Bounds are written in psi and converted to kPa.
        ''' </summary>
        Public Overrides ReadOnly Property GasValidityRange1 As ZBrentBounds
            Get
                ' A new ZBrentBounds is built on every read. Each band test in the gas methods
                ' reads LowerBounds and UpperBounds through two separate property calls. If
                ' PsiTokPa applies the standard factor of about 6.895, this band covers roughly
                ' 17.24 to 413.7 kPa.
                Return New ZBrentBounds(Util.PsiTokPa(2.5D), Util.PsiTokPa(60D))
            End Get
        End Property
        ''' <summary>
        ''' Shares its lower bound with GasValidityRange1's upper bound. Because the gas methods
        ''' test the bands in order with inclusive comparisons, a P exactly at that boundary is
        ''' served by band 1, not band 2.
        ''' </summary>
        Public Overrides ReadOnly Property GasValidityRange2 As ZBrentBounds
            Get
                ' With the standard psi factor this band spans roughly 413.7 to 1379 kPa. For
                ' example, P = 500 kPa fails the band 1 test and passes this one.
                Return New ZBrentBounds(Util.PsiTokPa(60D), Util.PsiTokPa(200D))
            End Get
        End Property
        ''' <summary>
        ''' Its lower bound equals GasValidityRange2's upper bound, so a P exactly on that boundary
        ''' goes to band 2. P above this band's upper bound leaves every gas method with
        ''' Decimal.MaxValue.
        ''' </summary>
        Public Overrides ReadOnly Property GasValidityRange3 As ZBrentBounds
            Get
                ' With the standard psi factor this band spans roughly 1379 to 3102.6 kPa. The 450
                ' psi top also matches the last entry of the gas and liquid pressure arrays.
                Return New ZBrentBounds(Util.PsiTokPa(200D), Util.PsiTokPa(450D))
            End Get
        End Property
        ''' <summary>
        ''' Same value as GasTMax, so gas and liquid share one upper temperature limit.
        ''' </summary>
        Public Overrides ReadOnly Property LiquidTMax As Decimal
            Get
                ' The liquid methods below read no temperature bound. Only P is range-checked
                ' there.
                Return 361.4D
            End Get
        End Property
        ''' <summary>
        ''' Lower liquid temperature limit (K). It sits below GasTMin, so low temperatures are
        ''' described only on the liquid side.
        ''' </summary>
        Public Overrides ReadOnly Property LiquidTMin As Decimal
            Get
                ' Like the other bounds, this is exposed for the base class or callers rather than
                ' checked in this class.
                Return 184D
            End Get
        End Property
        Public Overrides ReadOnly Property LiquidValidityRange As ZBrentBounds
            Get
                ' One band covers the same overall span as the three gas bands together, from 2.5
                ' to 450 psi (roughly 17.24 to 3102.6 kPa with the standard factor). The liquid
                ' methods therefore never select between polynomials.
                Return New ZBrentBounds(Util.PsiTokPa(2.5D), Util.PsiTokPa(450D))
            End Get
        End Property
#End Region

#Region "Gas"
        ''' <summary>
        ''' Pressures in psi, paired by index with GetDeltaT_Gas.
        ''' </summary>
        Public Overrides Function GetDeltaP_Gas() As Decimal()
            ' Holds 24 entries in rising order, running from the gas range's lowest bound to its
            ' highest. GetDeltaT_Gas must keep the same count so that each index has a partner.
            Return {2.5D, 3D, 4D, 5D, 6D, 7.5D, 9.5D, 12D, 15D, 19D, 24D, 30D, _
                   37.5D, 47D, 59D, 74D, 92.5D, 116D, 145.5D, 182.5D, 228.5D, 286.5D, 359D, 450D}
        End Function

        ''' <summary>
        ''' Width (K) of the temperature search above saturation at the pressure of the same index.
        ''' </summary>
        Public Overrides Function GetDeltaT_Gas() As Decimal()
            ' All 24 widths are the same 120 K, so the search window above saturation does not
            ' vary with pressure. Adding a pressure to GetDeltaP_Gas requires adding a width here.
            Return {120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, _
                   120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D}
        End Function

        ''' <summary>
        ''' Saturation pressure (kPa) at T (K); the fit takes degrees Celsius.
        ''' </summary>
        Public Overrides Function PSatGas(ByVal T As Decimal) As Decimal
            ' An invalid T gives up before the unit conversion. Any caller that goes through
            ' PSatLiquid gets the same Decimal.MaxValue.
            If Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' The fit takes Celsius, so T is converted before evaluation. Passing kelvin straight
            ' through would shift every power term.
            T = Util.KelvinToCelcius(T)
            ' A single-variable polynomial of degree 8 in Celsius, with no pressure input and no
            ' range check on T. If KelvinToCelcius subtracts 273.15, then T = 273.15 K gives 0 °C,
            ' every power term drops out, and the result is the constant 292.81 kPa.
            Return CDec(292.8111791494101 + 10.579677278912364 * T + 0.14698221776166012 * T ^ 2 _
                        + 0.000916907202743862 * T ^ 3 + 1.99812013450948E-06 * T ^ 4 + 8.642746802471758E-11 * T ^ 5 _
                        + 2.5636140479385922E-11 * T ^ 6 + 8.951501185179522E-14 * T ^ 7 - 2.8736135006352564E-16 * T ^ 8)
        End Function

        ''' <summary>
        ''' Gas thermal conductivity (W/(m K)), P in kPa and T in K. Decimal.MaxValue when an input is
        ''' invalid or P is outside the gas ranges.
        ''' </summary>
        Public Overrides Function ConductivityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Or evaluates both validity checks even when the first already fails; the result is
            ' the same either way. Decimal.MaxValue is returned before any band test runs.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' Both bounds are inclusive. P below band 1's lower bound fails all three tests and
            ' falls through to the final return.
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                ' Each band's fit is a full two-variable polynomial of total degree 6, with 28
                ' terms P^i T^j where i + j <= 6. Decimal P times a Double coefficient, and every
                ' ^, yields Double, so CDec converts the Double sum back at the end.
                Return CDec(0.0006425036191829083 + 8.418487423095598E-06 * P + 1.652365736906887E-08 * P ^ 2 _
                            + 9.981897773344529E-12 * P ^ 3 + 2.5329428834692864E-15 * P ^ 4 + 2.566568096134041E-19 * P ^ 5 _
                            + 8.791209407561342E-24 * P ^ 6 + 1.4251337762794294E-05 * T - 9.69258926537679E-08 * P * T _
                            - 1.8819455048234207E-10 * P ^ 2 * T - 8.979110163085441E-14 * P ^ 3 * T - 1.5722417205345986E-17 * P ^ 4 * T _
                            - 8.066311445949257E-22 * P ^ 5 * T + 7.569473393614964E-08 * T ^ 2 + 5.576922635173872E-10 * P * T ^ 2 _
                            + 8.35688030698412E-13 * P ^ 2 * T ^ 2 + 2.732159518239515E-16 * P ^ 3 * T ^ 2 + 2.4524903618554686E-20 * P ^ 4 * T ^ 2 _
                            + 1.3480368218739268E-10 * T ^ 3 - 1.7272964552748143E-12 * P * T ^ 3 - 1.6901904387099397E-15 * P ^ 2 * T ^ 3 _
                            - 2.8025945915131727E-19 * P ^ 3 * T ^ 3 - 4.553807058026258E-13 * T ^ 4 + 2.7627366210150808E-15 * P * T ^ 4 _
                            + 1.3028757617125521E-18 * P ^ 2 * T ^ 4 + 4.4044096017899884E-16 * T ^ 5 - 1.7958926046921274E-18 * P * T ^ 5 _
                            - 1.0481028604975203E-19 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                ' Reached only when band 1 did not match, so this fit serves pressures above band
                ' 1's upper bound up to band 2's upper bound. It uses the same 28-term layout, so
                ' the coefficients line up term for term with the other bands.
                Return CDec(0.02683785890074144 + 7.250056905460486E-05 * P + 6.358218661369785E-08 * P ^ 2 _
                            + 2.130567760686116E-11 * P ^ 3 + 2.93478397731055E-15 * P ^ 4 + 1.8344100054377757E-19 * P ^ 5 _
                            + 4.237621598056045E-24 * P ^ 6 - 0.0005412328477628696 * T - 1.1731785136183352E-06 * P * T _
                            - 7.867773327991865E-10 * P ^ 2 * T - 1.9168358637633908E-13 * P ^ 3 * T - 1.753581060291851E-17 * P ^ 4 * T _
                            - 5.523335268803638E-22 * P ^ 5 * T + 4.9274711510654925E-06 * T ^ 2 + 7.710637098179955E-09 * P * T ^ 2 _
                            + 3.667763656773766E-12 * P ^ 2 * T ^ 2 + 5.768836456164296E-16 * P ^ 3 * T ^ 2 + 2.6276284918584318E-20 * P ^ 4 * T ^ 2 _
                            - 2.2212958747293277E-08 * T ^ 3 - 2.525860002350992E-11 * P * T ^ 3 - 7.601586580938787E-15 * P ^ 2 * T ^ 3 _
                            - 5.800380490534715E-19 * P ^ 3 * T ^ 3 + 5.6817762786701784E-11 * T ^ 4 + 4.11064350038821E-14 * P * T ^ 4 _
                            + 5.898896071919902E-18 * P ^ 2 * T ^ 4 - 7.702665286707664E-14 * T ^ 5 - 2.657088362258039E-17 * P * T ^ 5 _
                            + 4.312026524081526E-17 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                ' Highest-pressure band of the gas conductivity fit. The constant and the
                ' first-order T term are large relative to the result, so the answer depends on
                ' these terms largely cancelling. All digits of the coefficients must be kept.
                Return CDec(3.8638479912711805 + 0.003321905188486974 * P + 1.1376505353210024E-06 * P ^ 2 _
                            + 1.8542235175644352E-10 * P ^ 3 + 1.492650031722641E-14 * P ^ 4 + 6.069904282709919E-19 * P ^ 5 _
                            + 1.2344483171854175E-23 * P ^ 6 - 0.0741052574325639 * T - 5.242564833188436E-05 * P * T _
                            - 1.3992527801578772E-08 * P ^ 2 * T - 1.6682569402363303E-12 * P ^ 3 * T - 8.893863216712027E-17 * P ^ 4 * T _
                            - 1.885265782648214E-21 * P ^ 5 * T + 0.0005898272552815429 * T ^ 2 + 3.2871254415726797E-07 * P * T ^ 2 _
                            + 6.414787937847884E-11 * P ^ 2 * T ^ 2 + 4.991251802662957E-15 * P ^ 3 * T ^ 2 + 1.3331817328298278E-19 * P ^ 4 * T ^ 2 _
                            - 2.4893756411257262E-06 * T ^ 3 - 1.0232995232092007E-09 * P * T ^ 3 - 1.2997170719185133E-13 * P ^ 2 * T ^ 3 _
                            - 4.972781745654875E-18 * P ^ 3 * T ^ 3 + 5.877249650958946E-09 * T ^ 4 + 1.5819193969269881E-12 * P * T ^ 4 _
                            + 9.827166326872425E-17 * P ^ 2 * T ^ 4 - 7.356759909979328E-12 * T ^ 5 - 9.718718371690703E-16 * P * T ^ 5 _
                            + 3.813796528858846E-15 * T ^ 6)
            End If
            ' Reached when P is valid but lies in none of the three bands, for example 10 kPa,
            ' which is below the roughly 17.24 kPa floor.
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Gas density (kg/m³), P in kPa and T in K. Decimal.MaxValue when an input is invalid or P
        ''' is outside the gas ranges.
        ''' </summary>
        Public Overrides Function DensityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Both P and T are validated. Either one failing yields Decimal.MaxValue without
            ' evaluating any polynomial.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' Same band order as the other gas methods. Changing one method's band tests without
            ' the others would make different properties disagree about which fit covers a given
            ' P.
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                ' Low-pressure band density fit, with the same 28 monomials in P (kPa) and T (K)
                ' as every other gas fit in this class.
                Return CDec(1.8662131636404218 + 0.30573616896382844 * P + 0.000589126296407435 * P ^ 2 _
                            + 3.4068919768126353E-07 * P ^ 3 + 8.210951005122825E-11 * P ^ 4 + 7.63025435755789E-15 * P ^ 5 _
                            - 2.2760321750663746E-19 * P ^ 6 - 0.043118742256770495 * T - 0.0030693221183514256 * P * T _
                            - 6.426546363999376E-06 * P ^ 2 * T - 2.979150962735032E-09 * P ^ 3 * T - 4.972775292390041E-13 * P ^ 4 * T _
                            - 2.209989429493223E-17 * P ^ 5 * T + 0.00040875339546197044 * T ^ 2 + 1.6006448076597353E-05 * P * T ^ 2 _
                            + 2.7363534084722124E-08 * P ^ 2 * T ^ 2 + 8.80526937041476E-12 * P ^ 3 * T ^ 2 + 7.5496998681245765E-16 * P ^ 4 * T ^ 2 _
                            - 2.038353012889369E-06 * T ^ 3 - 4.5955982700484196E-08 * P * T ^ 3 - 5.316113960401976E-11 * P ^ 2 * T ^ 3 _
                            - 8.76956680449248E-15 * P ^ 3 * T ^ 3 + 5.647412468086272E-09 * T ^ 4 + 6.911747060046111E-11 * P * T ^ 4 _
                            + 3.943000835616145E-14 * P ^ 2 * T ^ 4 - 8.25209894566052E-12 * T ^ 5 - 4.265550337648424E-14 * P * T ^ 5 _
                            + 4.9734795737027796E-15 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                ' Middle-band density. The large constant and first-power T coefficient cancel
                ' against the higher powers, so evaluation is sensitive to coefficient precision.
                Return CDec(385.32731438685045 + 2.0407088729777287 * P + 0.0020292975750258687 * P ^ 2 _
                            + 6.784391789857301E-07 * P ^ 3 + 8.97853019345371E-11 * P ^ 4 + 5.519023005786422E-15 * P ^ 5 _
                            + 1.223118689148606E-19 * P ^ 6 - 9.115432195058023 * T - 0.03230243469272842 * P * T _
                            - 2.4506141082540726E-05 * P ^ 2 * T - 5.978991087921156E-09 * P ^ 3 * T - 5.294578241832744E-13 * P ^ 4 * T _
                            - 1.6387576607934023E-17 * P ^ 5 * T + 0.08624335084494371 * T ^ 2 + 0.00021035113636776827 * P * T ^ 2 _
                            + 1.1182039768283904E-07 * P ^ 2 * T ^ 2 + 1.765236094143518E-11 * P ^ 3 * T ^ 2 + 7.828556091638647E-16 * P ^ 4 * T ^ 2 _
                            - 0.00042166146529995263 * T ^ 3 - 6.841007413002465E-07 * P * T ^ 3 - 2.2732338696376656E-10 * P ^ 2 * T ^ 3 _
                            - 1.7433957415280304E-14 * P ^ 3 * T ^ 3 + 1.1305014337471153E-06 * T ^ 4 + 1.105390432627574E-09 * P * T ^ 4 _
                            + 1.733060913426849E-13 * P ^ 2 * T ^ 4 - 1.5826462628190383E-09 * T ^ 5 - 7.091928034419799E-13 * P * T ^ 5 _
                            + 9.067125704168816E-13 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                ' High-pressure density fit, whose constant is larger still than band 2's. As T
                ' grows beyond the fitted region the T^6 term dominates, and CDec raises
                ' OverflowException if the Double result leaves Decimal's range.
                Return CDec(53272.76317811301 + 66.97843344132104 * P + 0.02635383944233875 * P ^ 2 _
                            + 4.324663229767988E-06 * P ^ 3 + 3.2583581715812715E-10 * P ^ 4 + 1.2119983598742041E-14 * P ^ 5 _
                            + 1.9719616660341333E-19 * P ^ 6 - 1094.8261722273435 * T - 1.0696653893158559 * P * T _
                            - 0.0003194088760873516 * P ^ 2 * T - 3.7925525370738025E-08 * P ^ 3 * T - 1.8894384027995665E-12 * P ^ 4 * T _
                            - 3.568681205718093E-17 * P ^ 5 * T + 9.20307572564081 * T ^ 2 + 0.006753097754815815 * P * T ^ 2 _
                            + 1.4411033852248571E-06 * P ^ 2 * T ^ 2 + 1.106369871576757E-10 * P ^ 3 * T ^ 2 + 2.7435400659708756E-15 * P ^ 4 * T ^ 2 _
                            - 0.0405727576189024 * T ^ 3 - 2.1073944612580884E-05 * P * T ^ 3 - 2.8705923940767206E-09 * P ^ 2 * T ^ 3 _
                            - 1.0740801208184828E-13 * P ^ 3 * T ^ 3 + 9.90912549529913E-05 * T ^ 4 + 3.2538512273350444E-08 * P * T ^ 4 _
                            + 2.1317030911563847E-12 * P ^ 2 * T ^ 4 - 1.2729325698376802E-07 * T ^ 5 - 1.9906238537902565E-11 * P * T ^ 5 _
                            + 6.727812922644007E-11 * T ^ 6)
            End If
            ' Falls through here when P is outside every gas band; T alone never causes this path.
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Gas enthalpy (kJ/kg), P in kPa and T in K. Decimal.MaxValue when an input is invalid or P
        ''' is outside the gas ranges.
        ''' </summary>
        Public Overrides Function EnthalpyGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' The same input gate as the other gas methods, so a NaN-like or otherwise invalid P
            ' short-circuits the band tests.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                ' Enthalpy for the lowest band, using the reference stated on the class (h = 200
                ' kJ/kg for saturated liquid at 0 °C). The positive first-order T term is the
                ' largest single contribution at these pressures.
                Return CDec(234.60104256767445 - 0.2223681523161276 * P - 0.00029818465838043573 * P ^ 2 _
                            - 1.2367935786495744E-07 * P ^ 3 - 8.78824944946669E-12 * P ^ 4 - 1.5989675990814593E-14 * P ^ 5 _
                            + 3.2857508994456113E-18 * P ^ 6 + 0.4994396466944245 * T + 0.0026464818294075344 * P * T _
                            + 3.3866602870844095E-06 * P ^ 2 * T + 1.0458751326989736E-09 * P ^ 3 * T + 9.566818620614532E-14 * P ^ 4 * T _
                            + 3.822058449580803E-17 * P ^ 5 * T + 0.00037738585113852966 * T ^ 2 - 1.4780190022798965E-05 * P * T ^ 2 _
                            - 1.4768334357336935E-08 * P ^ 2 * T ^ 2 - 3.0151267409627316E-12 * P ^ 3 * T ^ 2 - 1.9983835082299384E-16 * P ^ 4 * T ^ 2 _
                            + 6.938928188955301E-07 * T ^ 3 + 4.431571174170417E-08 * P * T ^ 3 + 2.9073271937841915E-11 * P ^ 2 * T ^ 3 _
                            + 2.9638078978287258E-15 * P ^ 3 * T ^ 3 - 2.482219708980976E-09 * T ^ 4 - 6.888106515291182E-11 * P * T ^ 4 _
                            - 2.169720281541997E-14 * P ^ 2 * T ^ 4 + 4.383832587866482E-12 * T ^ 5 + 4.366989157515272E-14 * P * T ^ 5 _
                            - 3.064209202457041E-15 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                ' Middle-band enthalpy fit, selected only after band 1's inclusive test fails.
                Return CDec(738.4980080696387 - 1.094086165237695 * P - 0.0009496997541276679 * P ^ 2 _
                            - 2.4597999632405074E-07 * P ^ 3 - 2.911248005559465E-11 * P ^ 4 - 1.571584928238284E-15 * P ^ 5 _
                            - 2.5465365959540022E-20 * P ^ 6 - 6.232303688354288 * T + 0.01729575080015491 * P * T _
                            + 1.1347656544297857E-05 * P ^ 2 * T + 2.1802303997561295E-09 * P ^ 3 * T + 1.7190178415171273E-13 * P ^ 4 * T _
                            + 4.588352466590752E-18 * P ^ 5 * T + 0.032563631345002425 * T ^ 2 - 0.00011143376715612155 * P * T ^ 2 _
                            - 5.1136099149057375E-08 * P ^ 2 * T ^ 2 - 6.4607801177928964E-12 * P ^ 3 * T ^ 2 - 2.537631624693466E-16 * P ^ 4 * T ^ 2 _
                            - 5.301420110671004E-05 * T ^ 3 + 3.5839242755178467E-07 * P * T ^ 3 + 1.0268319645256578E-10 * P ^ 2 * T ^ 3 _
                            + 6.393192028705617E-15 * P ^ 3 * T ^ 3 - 5.195965701671164E-08 * T ^ 4 - 5.728366247017106E-10 * P * T ^ 4 _
                            - 7.738628341931983E-14 * P ^ 2 * T ^ 4 + 2.669994565985849E-10 * T ^ 5 + 3.637193771559292E-13 * P * T ^ 5 _
                            - 2.3409747562470916E-13 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                ' High-band enthalpy. A negative constant of several tens of thousands is offset
                ' by the large positive T term, so results near the band's edges depend on all 28
                ' terms being present.
                Return CDec(-43565.24552378116 - 30.79952933310765 * P - 0.00935354835988838 * P ^ 2 _
                            - 1.3729975378568173E-06 * P ^ 3 - 9.816203100873653E-11 * P ^ 4 - 3.582390970207894E-15 * P ^ 5 _
                            - 6.873815845680433E-20 * P ^ 6 + 805.6591926586992 * T + 0.47263394565582273 * P * T _
                            + 0.00011239447484730069 * P ^ 2 * T + 1.207406356237269E-08 * P ^ 3 * T + 5.739213279177959E-13 * P ^ 4 * T _
                            + 1.0997314726134483E-17 * P ^ 5 * T - 6.157649794393764 * T ^ 2 - 0.0028871415621964302 * P * T ^ 2 _
                            - 5.037917249365231E-07 * P ^ 2 * T ^ 2 - 3.534271859944182E-11 * P ^ 3 * T ^ 2 - 8.447124239011598E-16 * P ^ 4 * T ^ 2 _
                            + 0.02506188005817166 * T ^ 3 + 8.768845173841701E-06 * P * T ^ 3 + 9.987550200392809E-10 * P ^ 2 * T ^ 3 _
                            + 3.447753290724118E-14 * P ^ 3 * T ^ 3 - 5.7200634628760873E-05 * T ^ 4 - 1.3240760579278853E-08 * P * T ^ 4 _
                            - 7.393777668742415E-13 * P ^ 2 * T ^ 4 + 6.938228334869625E-08 * T ^ 5 + 7.953418748184696E-12 * P * T ^ 5 _
                            - 3.49283897177773E-11 * T ^ 6)
            End If
            ' Decimal.MaxValue here means P lay outside every band, not that the computed enthalpy
            ' was large. Callers must test for the sentinel rather than for a magnitude.
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Gas entropy (kJ/(kg K)), P in kPa and T in K. Decimal.MaxValue when an input is invalid or
        ''' P is outside the gas ranges.
        ''' </summary>
        Public Overrides Function EntropyGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Validation comes first, so later changes to the band bounds do not affect the
            ' handling of invalid inputs.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                ' Low-band entropy, with the same reference as enthalpy (s = 1 for saturated
                ' liquid at 0 °C). Unlike the other low-band fits, the P^3 to P^6 terms alternate
                ' in sign.
                Return CDec(8.201604708648391 + 0.005844613586396935 * P + 9.160290387535025E-05 * P ^ 2 _
                            - 3.661311417797408E-07 * P ^ 3 + 1.3695318203056502E-09 * P ^ 4 - 2.347097048431357E-12 * P ^ 5 _
                            + 1.589618017659998E-15 * P ^ 6 - 0.15006148544733164 * T - 0.0002356091495193667 * P * T _
                            - 4.6246025767467647E-07 * P ^ 2 * T - 1.9943518146857524E-10 * P ^ 3 * T - 3.5654831114595337E-13 * P ^ 4 * T _
                            + 3.2155566855012807E-16 * P ^ 5 * T + 0.0013796531566026863 * T ^ 2 + 1.8810127781103312E-06 * P * T ^ 2 _
                            + 2.462333528190645E-09 * P ^ 2 * T ^ 2 + 1.0561413590007047E-12 * P ^ 3 * T ^ 2 + 9.122770236862808E-18 * P ^ 4 * T ^ 2 _
                            - 6.554157238230401E-06 * T ^ 3 - 7.277496908259651E-09 * P * T ^ 3 - 5.94647113381614E-12 * P ^ 2 * T ^ 3 _
                            - 1.0989961269483804E-15 * P ^ 3 * T ^ 3 + 1.7369973912397008E-08 * T ^ 4 + 1.3784963211756746E-11 * P * T ^ 4 _
                            + 5.257573686117956E-15 * P ^ 2 * T ^ 4 - 2.4426524802556693E-11 * T ^ 5 - 1.0250441519475097E-14 * P * T ^ 5 _
                            + 1.425081520001103E-14 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                ' Middle-band entropy fit. Its constant is much smaller than band 1's, so the
                ' bands are independent fits, not one continuous expression split by pressure.
                Return CDec(1.3500451457490934 - 0.005044983744855886 * P - 2.204540978183343E-06 * P ^ 2 _
                            - 1.89453623924316E-09 * P ^ 3 + 6.700908538572636E-13 * P ^ 4 - 2.8676284164818516E-16 * P ^ 5 _
                            + 4.4427432110376095E-20 * P ^ 6 + 0.0018056044170694846 * T + 6.775764120268376E-05 * P * T _
                            + 3.821796178207952E-08 * P ^ 2 * T + 6.836056000706482E-12 * P ^ 3 * T + 5.004894173387533E-16 * P ^ 4 * T _
                            + 1.5649568904618932E-20 * P ^ 5 * T - 2.9930778081682387E-05 * T ^ 2 - 4.23791186424269E-07 * P * T ^ 2 _
                            - 1.7075592323939356E-10 * P ^ 2 * T ^ 2 - 2.0123801022973934E-14 * P ^ 3 * T ^ 2 - 7.539405791035224E-19 * P ^ 4 * T ^ 2 _
                            + 3.0622396587739805E-07 * T ^ 3 + 1.3288093583302147E-09 * P * T ^ 3 + 3.399134284486176E-13 * P ^ 2 * T ^ 3 _
                            + 1.983667250773092E-17 * P ^ 3 * T ^ 3 - 1.1590532587199482E-09 * T ^ 4 - 2.0791108055801593E-12 * P * T ^ 4 _
                            - 2.5408565297710076E-16 * P ^ 2 * T ^ 4 + 1.970849042323563E-12 * T ^ 5 + 1.2964826520659025E-15 * P * T ^ 5 _
                            - 1.273569858363071E-15 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                ' High-band entropy, with a large negative constant offset by the positive T term.
                ' Values just on either side of the band 2/3 boundary can differ slightly, because
                ' separate fits meet there.
                Return CDec(-127.34085421264271 - 0.0908992178393747 * P - 2.6735340373460442E-05 * P ^ 2 _
                            - 3.869660914694252E-09 * P ^ 3 - 2.5080598210619855E-13 * P ^ 4 - 1.1793770764158031E-17 * P ^ 5 _
                            - 4.4509405770227865E-23 * P ^ 6 + 2.358786299375244 * T + 0.0013831476523931319 * P * T _
                            + 3.2085499257887917E-07 * P ^ 2 * T + 3.339339742303841E-11 * P ^ 3 * T + 1.5523666546471187E-15 * P ^ 4 * T _
                            + 2.939530693110525E-20 * P ^ 5 * T - 0.017986175282464944 * T ^ 2 - 8.400560761820692E-06 * P * T ^ 2 _
                            - 1.4298008076311734E-09 * P ^ 2 * T ^ 2 - 9.741778656500524E-14 * P ^ 3 * T ^ 2 - 2.281175800790024E-18 * P ^ 4 * T ^ 2 _
                            + 7.304702309374926E-05 * T ^ 3 + 2.5374461599571422E-08 * P * T ^ 3 + 2.819615933477532E-12 * P ^ 2 * T ^ 3 _
                            + 9.473779453351588E-17 * P ^ 3 * T ^ 3 - 1.663314483671479E-07 * T ^ 4 - 3.8116049831440826E-11 * P * T ^ 4 _
                            - 2.0773904975954458E-15 * P ^ 2 * T ^ 4 + 2.0122001740568513E-10 * T ^ 5 + 2.2783179420317703E-14 * P * T ^ 5 _
                            - 1.0100444347666148E-13 * T ^ 6)
            End If
            ' Reached only for a valid P outside all three gas bands.
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Ratio of specific heats Cp/Cv of the gas, P in kPa and T in K. Decimal.MaxValue when an
        ''' input is invalid or P is outside the gas ranges.
        ''' </summary>
        Public Overrides Function KFactorGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' The Cp/Cv fit follows the same gate as the other gas properties.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                ' In the low band the constant sits near typical Cp/Cv values and the remaining
                ' terms act as corrections that vary with P and T.
                Return CDec(1.2435826747109129 + 0.004189377371912968 * P + 1.0565668115648151E-05 * P ^ 2 _
                            + 7.015950989985206E-09 * P ^ 3 + 7.058774480622366E-13 * P ^ 4 + 5.094519119900273E-16 * P ^ 5 _
                            - 4.3297059757008776E-20 * P ^ 6 - 0.00138140234472191 * T - 5.407942134039807E-05 * P * T _
                            - 1.2406391603690864E-07 * P ^ 2 * T - 6.114534798388195E-11 * P ^ 3 * T - 5.1930304723813926E-15 * P ^ 4 * T _
                            - 1.4711748004294894E-18 * P ^ 5 * T + 8.991368511753775E-06 * T ^ 2 + 3.0431586075854964E-07 * P * T ^ 2 _
                            + 5.559444529798044E-10 * P ^ 2 * T ^ 2 + 1.7924445741696933E-13 * P ^ 3 * T ^ 2 + 9.394878919139137E-18 * P ^ 4 * T ^ 2 _
                            - 3.948025955412982E-08 * T ^ 3 - 9.046991289149816E-10 * P * T ^ 3 - 1.1201245474104409E-12 * P ^ 2 * T ^ 3 _
                            - 1.7688459708319224E-16 * P ^ 3 * T ^ 3 + 1.0425131359172664E-10 * T ^ 4 + 1.395839718270615E-12 * P * T ^ 4 _
                            + 8.530507820826836E-16 * P ^ 2 * T ^ 4 - 1.513086884367942E-13 * T ^ 5 - 8.837221402098879E-16 * P * T ^ 5 _
                            + 9.303562967457433E-17 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                ' Middle-band Cp/Cv, evaluated only when P exceeds band 1's upper bound and does
                ' not exceed band 2's upper bound.
                Return CDec(17.158359036380222 + 0.08999446638788997 * P + 6.388049891887521E-05 * P ^ 2 _
                            + 1.8445502664027497E-08 * P ^ 3 + 2.5306066952368286E-12 * P ^ 4 + 1.5476339203253153E-16 * P ^ 5 _
                            + 5.557452663986443E-21 * P ^ 6 - 0.4144478243646986 * T - 0.0014516537113448966 * P * T _
                            - 7.895854563518083E-07 * P ^ 2 * T - 1.6780679837395516E-10 * P ^ 3 * T - 1.5154850816509585E-14 * P ^ 4 * T _
                            - 4.939977844567226E-19 * P ^ 5 * T + 0.004093815440768752 * T ^ 2 + 9.333102342964751E-06 * P * T ^ 2 _
                            + 3.658796391065084E-09 * P ^ 2 * T ^ 2 + 5.086882641029505E-13 * P ^ 3 * T ^ 2 + 2.2883170971732552E-17 * P ^ 4 * T ^ 2 _
                            - 2.042866195050826E-05 * T ^ 3 - 2.984654234478449E-08 * P * T ^ 3 - 7.524214813812214E-12 * P ^ 2 * T ^ 3 _
                            - 5.141718633475731E-16 * P ^ 3 * T ^ 3 + 5.5217007635528016E-08 * T ^ 4 + 4.7458391428482425E-11 * P * T ^ 4 _
                            + 5.7913405326440226E-15 * P ^ 2 * T ^ 4 - 7.739557732932309E-11 * T ^ 5 - 3.0020227597322326E-14 * P * T ^ 5 _
                            + 4.422164676958718E-14 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                ' High-band Cp/Cv, with a constant of several thousand that the T and mixed terms
                ' must cancel down to a ratio of order one. Truncating any coefficient would
                ' visibly change the result.
                Return CDec(6956.641281620655 + 5.009343575647706 * P + 0.001527561279776451 * P ^ 2 _
                            + 2.357550563042942E-07 * P ^ 3 + 1.9004844058446052E-11 * P ^ 4 + 8.702640271844471E-16 * P ^ 5 _
                            + 1.4473071340060015E-20 * P ^ 6 - 129.0256416335276 * T - 0.07744980479735404 * P * T _
                            - 1.8653319500681705E-05 * P ^ 2 * T - 2.1267967340861377E-09 * P ^ 3 * T - 1.158230972862192E-13 * P ^ 4 * T _
                            - 2.5887623733917535E-18 * P ^ 5 * T + 0.994994520842734 * T ^ 2 + 0.00047676043552716626 * P * T ^ 2 _
                            + 8.499928829098367E-08 * P ^ 2 * T ^ 2 + 6.398784484041814E-12 * P ^ 3 * T ^ 2 + 1.7523554560806276E-16 * P ^ 4 * T ^ 2 _
                            - 0.00408097035627553 * T ^ 3 - 1.46040325427663E-06 * P * T ^ 3 - 1.7146531355622443E-10 * P ^ 2 * T ^ 3 _
                            - 6.410592650101304E-15 * P ^ 3 * T ^ 3 + 9.385305202146976E-06 * T ^ 4 + 2.226320647413238E-09 * P * T ^ 4 _
                            + 1.2925781825711458E-13 * P ^ 2 * T ^ 4 - 1.1471447962747687E-08 * T ^ 5 - 1.3515122425242929E-12 * P * T ^ 5 _
                            + 5.820678150814922E-12 * T ^ 6)
            End If
            ' Out-of-band P gives the sentinel here as well, so a KFactorGas result can be tested
            ' the same way as the other gas properties.
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Gas viscosity (µPa s), P in kPa and T in K. Decimal.MaxValue when an input is invalid or P
        ''' is outside the gas ranges.
        ''' </summary>
        Public Overrides Function ViscosityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Both checks use the shared validity test from Util; a value it rejects never reaches
            ' the polynomial.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                ' Low-band gas viscosity in µPa s, using the same monomial order as the other
                ' fits: powers of P alone, then each power of T times falling powers of P.
                Return CDec(1.34438903913696 + 0.003111546222739552 * P + 7.696417248777827E-06 * P ^ 2 _
                            + 5.626517480446805E-09 * P ^ 3 + 1.5589873289090242E-12 * P ^ 4 + 2.3566327968354644E-16 * P ^ 5 _
                            - 1.041993748273093E-20 * P ^ 6 + 0.022740893123573438 * T - 3.7294716279690866E-05 * P * T _
                            - 8.755870657497947E-08 * P ^ 2 * T - 5.0321819746945706E-11 * P ^ 3 * T - 9.788825128383788E-15 * P ^ 4 * T _
                            - 6.729377464093858E-19 * P ^ 5 * T + 7.043557295596875E-05 * T ^ 2 + 2.2091241781269012E-07 * P * T ^ 2 _
                            + 3.920243245937121E-10 * P ^ 2 * T ^ 2 + 1.528852615734886E-13 * P ^ 3 * T ^ 2 + 1.538570508329433E-17 * P ^ 4 * T ^ 2 _
                            - 9.429762705147521E-08 * T ^ 3 - 7.002434747548629E-10 * P * T ^ 3 - 8.015156215375856E-13 * P ^ 2 * T ^ 3 _
                            - 1.569897126979628E-16 * P ^ 3 * T ^ 3 - 9.585607461881082E-11 * T ^ 4 + 1.1421167552887187E-12 * P * T ^ 4 _
                            + 6.249438018979188E-16 * P ^ 2 * T ^ 4 + 2.911720278797351E-13 * T ^ 5 - 7.552340072981163E-16 * P * T ^ 5 _
                            - 1.7040279952828616E-16 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                ' Middle-band gas viscosity fit, using the same 28-term structure and the same
                ' inclusive band test.
                Return CDec(19.552129415924494 + 0.04401789876859267 * P + 4.0517353967229725E-05 * P ^ 2 _
                            + 1.5234407283692437E-08 * P ^ 3 + 2.379484241984146E-12 * P ^ 4 + 1.644400901889142E-16 * P ^ 5 _
                            + 4.295944563234666E-21 * P ^ 6 - 0.3585614384559102 * T - 0.0007330922035650808 * P * T _
                            - 5.129031302714211E-07 * P ^ 2 * T - 1.3910917030665025E-10 * P ^ 3 * T - 1.43220228988998E-14 * P ^ 4 * T _
                            - 4.992389502774686E-19 * P ^ 5 * T + 0.003374010917365415 * T ^ 2 + 4.90553763940245E-06 * P * T ^ 2 _
                            + 2.4410220850471216E-09 * P ^ 2 * T ^ 2 + 4.246921180652231E-13 * P ^ 3 * T ^ 2 + 2.163354631802711E-17 * P ^ 4 * T ^ 2 _
                            - 1.5241598721238667E-05 * T ^ 3 - 1.631278193391392E-08 * P * T ^ 3 - 5.153577312051993E-12 * P ^ 2 * T ^ 3 _
                            - 4.3285041024504016E-16 * P ^ 3 * T ^ 3 + 3.8654505026787644E-08 * T ^ 4 + 2.6912135840850727E-11 * P * T ^ 4 _
                            + 4.066466725660494E-15 * P ^ 2 * T ^ 4 - 5.2141635778888303E-11 * T ^ 5 - 1.7618693024750164E-14 * P * T ^ 5 _
                            + 2.914559102556936E-14 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                ' High-band viscosity, whose constant of several thousand is cancelled by the
                ' negative T term to give a result of a few tens of µPa s or less.
                Return CDec(3943.6837496839044 + 3.2403083481199983 * P + 0.001111364454858858 * P ^ 2 _
                            + 1.906757246629404E-07 * P ^ 3 + 1.6612346416283815E-11 * P ^ 4 + 7.314741382827058E-16 * P ^ 5 _
                            + 1.5816519390217368E-20 * P ^ 6 - 75.07054399000803 * T - 0.05129961742624862 * P * T _
                            - 1.3837296060343298E-05 * P ^ 2 * T - 1.741500929848131E-09 * P ^ 3 * T - 1.0027764891698804E-13 * P ^ 4 * T _
                            - 2.2947494968260354E-18 * P ^ 5 * T + 0.5944011651683707 * T ^ 2 + 0.0003230557879461366 * P * T ^ 2 _
                            + 6.420967916052527E-08 * P ^ 2 * T ^ 2 + 5.285313684364922E-12 * P ^ 3 * T ^ 2 + 1.5223359093999978E-16 * P ^ 4 * T ^ 2 _
                            - 0.0025002044836304246 * T ^ 3 - 1.0112230009634307E-06 * P * T ^ 3 - 1.3166350414489634E-10 * P ^ 2 * T ^ 3 _
                            - 5.3383539259987284E-15 * P ^ 3 * T ^ 3 + 5.892059239895773E-06 * T ^ 4 + 1.573281664049904E-09 * P * T ^ 4 _
                            + 1.007333105826767E-13 * P ^ 2 * T ^ 4 - 7.372951267304425E-09 * T ^ 5 - 9.734521563231519E-13 * P * T ^ 5 _
                            + 3.826054915201242E-12 * T ^ 6)
            End If
            ' P outside the gas bands ends here with Decimal.MaxValue.
            Return Decimal.MaxValue
        End Function

#End Region

#Region "Liquid"
        ''' <summary>
        ''' Pressures in psi, paired by index with GetDeltaT_Liquid.
        ''' </summary>
        Public Overrides Function GetDeltaP_Liquid() As Decimal()
            ' The same 24 pressures as GetDeltaP_Gas, so gas and liquid searches use the same
            ' pressure grid. GetDeltaT_Liquid must stay the same length.
            Return {2.5D, 3D, 4D, 5D, 6D, 7.5D, 9.5D, 12D, 15D, 19D, 24D, 30D, _
                   37.5D, 47D, 59D, 74D, 92.5D, 116D, 145.5D, 182.5D, 228.5D, 286.5D, 359D, 450D}
        End Function

        ''' <summary>
        ''' Width (K) of the temperature search below saturation at the pressure of the same index.
        ''' </summary>
        Public Overrides Function GetDeltaT_Liquid() As Decimal()
            ' Widths grow from 30 K at the lowest pressure to 50 K by the seventh entry and then
            ' stay at 50 K. For example, index 3 pairs 5 psi with a 41 K window below saturation.
            Return {30D, 33D, 38D, 41D, 45D, 49D, 50D, 50D, 50D, 50D, 50D, 50D, _
                   50D, 50D, 50D, 50D, 50D, 50D, 50D, 50D, 50D, 50D, 50D, 50D}
        End Function

        ''' <summary>
        ''' Treated as a single fluid: the liquid and gas saturation pressures are the same.
        ''' </summary>
        Public Overrides Function PSatLiquid(ByVal T As Decimal) As Decimal
            ' Forwards T unchanged, so the kelvin input, the Celsius conversion and the invalid-T
            ' sentinel all come from PSatGas.
            Return PSatGas(T)
        End Function

        ''' <summary>
        ''' Liquid thermal conductivity (W/(m K)), P in kPa and T in K. Decimal.MaxValue when an input
        ''' is invalid or P is outside the liquid range.
        ''' </summary>
        Public Overrides Function ConductivityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Liquid methods validate inputs the same way as gas methods, before the range check.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' Written as an outside-the-range test that returns early, unlike the gas methods'
            ' nested band tests. Both bounds stay inclusive, so P exactly at 2.5 or 450 psi is
            ' accepted.
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            ' The single liquid conductivity fit for the whole pressure range, a 28-term
            ' polynomial of total degree 6 in P and T. Its constant is much larger than typical
            ' liquid conductivities, so the T terms carry most of the result.
            Return CDec(0.5387990224448088 - 0.0004459802896617472 * P - 6.101068126542646E-07 * P ^ 2 _
                        - 8.373615180483251E-11 * P ^ 3 - 2.594987320184491E-16 * P ^ 4 + 7.130659506233511E-20 * P ^ 5 _
                        + 6.116707171700787E-24 * P ^ 6 - 0.009796072358004804 * T + 7.467438582463938E-06 * P * T _
                        + 8.154652939717967E-09 * P ^ 2 * T + 7.310685004070763E-13 * P ^ 3 * T - 4.587008342345141E-18 * P ^ 4 * T _
                        - 4.490492877910031E-22 * P ^ 5 * T + 0.00010648949807529171 * T ^ 2 - 4.588851375300058E-08 * P * T ^ 2 _
                        - 3.9516734275036763E-11 * P ^ 2 * T ^ 2 - 1.9865991839492035E-15 * P ^ 3 * T ^ 2 + 2.0624980864499073E-20 * P ^ 4 * T ^ 2 _
                        - 6.356569886842011E-07 * T ^ 3 + 1.2098723858897915E-10 * P * T ^ 3 + 8.145052287098966E-14 * P ^ 2 * T ^ 3 _
                        + 1.5888872108687847E-18 * P ^ 3 * T ^ 3 + 2.120473678875613E-09 * T ^ 4 - 1.0656319308303806E-13 * P * T ^ 4 _
                        - 5.911268111369702E-17 * P ^ 2 * T ^ 4 - 3.75159676168256E-12 * T ^ 5 - 2.7876299805825823E-17 * P * T ^ 5 _
                        + 2.741598089029278E-15 * T ^ 6)
        End Function

        ''' <summary>
        ''' Liquid density (kg/m³), P in kPa and T in K. Decimal.MaxValue when an input is invalid or
        ''' P is outside the liquid range.
        ''' </summary>
        Public Overrides Function DensityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Invalid P or T returns the sentinel before the range check.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            ' Liquid density across the whole range. The constant of about 7140 is pulled down by
            ' the first-order T term, so at typical liquid temperatures the result depends on
            ' these large terms cancelling.
            Return CDec(7140.862586134405 - 8.754524203085122 * P - 0.011324954608833995 * P ^ 2 _
                        - 1.6235358094119674E-06 * P ^ 3 - 2.579515777229307E-11 * P ^ 4 - 8.081698778263361E-16 * P ^ 5 _
                        + 6.391437719068235E-20 * P ^ 6 - 141.24929954386414 * T + 0.153752296623141 * P * T _
                        + 0.00015446903132143656 * P ^ 2 * T + 1.493878644786635E-08 * P ^ 3 * T + 1.2113075673478978E-13 * P ^ 4 * T _
                        + 6.210893460718487E-19 * P ^ 5 * T + 1.5586662671044271 * T ^ 2 - 0.0010224536059463764 * P * T ^ 2 _
                        - 7.708038343305517E-07 * P ^ 2 * T ^ 2 - 4.443245104369669E-11 * P ^ 3 * T ^ 2 - 9.827791281067876E-17 * P ^ 4 * T ^ 2 _
                        - 0.009288825666433218 * T ^ 3 + 3.1423449860842407E-06 * P * T ^ 3 + 1.660956954462227E-09 * P ^ 2 * T ^ 3 _
                        + 4.223133912371577E-14 * P ^ 3 * T ^ 3 + 3.09633845309445E-05 * T ^ 4 - 4.224918735651905E-09 * P * T ^ 4 _
                        - 1.2953903947438109E-12 * P ^ 2 * T ^ 4 - 5.4722381208898684E-08 * T ^ 5 + 1.6593797021766316E-12 * P * T ^ 5 _
                        + 3.994593215809197E-11 * T ^ 6)
        End Function

        ''' <summary>
        ''' Liquid enthalpy (kJ/kg), P in kPa and T in K. Decimal.MaxValue when an input is invalid or
        ''' P is outside the liquid range.
        ''' </summary>
        Public Overrides Function EnthalpyLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' The same two-stage gate (validity, then range) as the other liquid methods.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            ' Liquid enthalpy on the same reference as the gas enthalpy, so gas and liquid values
            ' can be subtracted to get a latent heat. The large negative constant is offset mainly
            ' by the positive first-order T term.
            Return CDec(-3258.2333772740453 + 5.113715200741057 * P + 0.007380209992256735 * P ^ 2 _
                        + 1.3334370107183947E-06 * P ^ 3 + 5.67357905736545E-11 * P ^ 4 + 1.4495984058025396E-15 * P ^ 5 _
                        - 4.770304641825708E-20 * P ^ 6 + 83.08633797425524 * T - 0.0919956578450857 * P * T _
                        - 0.00010338004327980642 * P ^ 2 * T - 1.3064113052130259E-08 * P ^ 3 * T - 3.523674927922674E-13 * P ^ 4 * T _
                        - 2.852938309717644E-18 * P ^ 5 * T - 0.9060086138146689 * T ^ 2 + 0.0006312200380004692 * P * T ^ 2 _
                        + 5.320928661336757E-07 * P ^ 2 * T ^ 2 + 4.188957803106513E-11 * P ^ 3 * T ^ 2 + 5.182753060482272E-16 * P ^ 4 * T ^ 2 _
                        + 0.005372076504531603 * T ^ 3 - 2.0288510668070656E-06 * P * T ^ 3 - 1.1894217013082547E-09 * P ^ 2 * T ^ 3 _
                        - 4.372276903373258E-14 * P ^ 3 * T ^ 3 - 1.7913499085922437E-05 * T ^ 4 + 2.9442492422273897E-09 * P * T ^ 4 _
                        + 9.700627786230495E-13 * P ^ 2 * T ^ 4 + 3.1752598970846265E-08 * T ^ 5 - 1.3968170552003008E-12 * P * T ^ 5 _
                        - 2.331230644187669E-11 * T ^ 6)
        End Function

        ''' <summary>
        ''' Liquid viscosity (µPa s), P in kPa and T in K. Decimal.MaxValue when an input is invalid
        ''' or P is outside the liquid range.
        ''' </summary>
        Public Overrides Function ViscosityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Input gate matching the other liquid properties.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            ' Liquid viscosity in µPa s. The constant of about 603,676 and the T term of about
            ' -13,965 per kelvin nearly cancel against the higher powers, leaving a result several
            ' orders of magnitude smaller. Every digit of each coefficient must be preserved.
            Return CDec(603675.7360632452 + 274.0779356696097 * P + 0.07986469966019148 * P ^ 2 _
                        + 1.5408998355482742E-05 * P ^ 3 + 1.7652713222560858E-09 * P ^ 4 + 9.777163695064299E-14 * P ^ 5 _
                        + 2.0235718783673997E-18 * P ^ 6 - 13965.405810689464 * T - 5.760503826642632 * P * T _
                        - 0.0013807585252945105 * P ^ 2 * T - 1.9836622034595461E-07 * P ^ 3 * T - 1.4671110678965502E-11 * P ^ 4 * T _
                        - 3.949631079598038E-16 * P ^ 5 * T + 136.4242891169474 * T ^ 2 + 0.048279122094167765 * P * T ^ 2 _
                        + 8.868340160561128E-06 * P ^ 2 * T ^ 2 + 8.412877337324771E-10 * P ^ 3 * T ^ 2 + 3.0221729702585776E-14 * P ^ 4 * T ^ 2 _
                        - 0.7171773551129651 * T ^ 3 - 0.0002016521371344921 * P * T ^ 3 - 2.5099869127470912E-08 * P ^ 2 * T ^ 3 _
                        - 1.1772753424094225E-12 * P ^ 3 * T ^ 3 + 0.0021340048455844585 * T ^ 4 + 4.196908474175143E-07 * P * T ^ 4 _
                        + 2.6431409745274428E-11 * P ^ 2 * T ^ 4 - 3.4013823712911225E-06 * T ^ 5 - 3.4816332021779347E-10 * P * T ^ 5 _
                        + 2.2656764422766366E-09 * T ^ 6)
        End Function

        ''' <summary>
        ''' Liquid entropy (kJ/(kg K)), P in kPa and T in K. Decimal.MaxValue when an input is invalid
        ''' or P is outside the liquid range.
        ''' </summary>
        Public Overrides Function EntropyLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Invalid inputs and out-of-range P return the sentinel, in that order.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            ' Liquid entropy on the same reference as the gas entropy (s = 1 at saturated liquid,
            ' 0 °C). It uses the full 28-term layout, with the first-order T term as the main
            ' positive contribution.
            Return CDec(-12.41754113484967 + 0.013373902435907168 * P + 1.9961790337756287E-05 * P ^ 2 _
                        + 3.6147688250568326E-09 * P ^ 3 + 1.5169442896740963E-13 * P ^ 4 + 3.591025316723438E-18 * P ^ 5 _
                        - 1.4231512119475112E-22 * P ^ 6 + 0.28961228847679177 * T - 0.00023857876906684906 * P * T _
                        - 2.7898778112406516E-07 * P ^ 2 * T - 3.529247259955836E-11 * P ^ 3 * T - 9.279489994862265E-16 * P ^ 4 * T _
                        - 6.102752352113973E-21 * P ^ 5 * T - 0.002949598000962896 * T ^ 2 + 1.6152749452712493E-06 * P * T ^ 2 _
                        + 1.4313794839950462E-09 * P ^ 2 * T ^ 2 + 1.1256621665590546E-13 * P ^ 3 * T ^ 2 + 1.3300142494499733E-18 * P ^ 4 * T ^ 2 _
                        + 1.6816666995736576E-05 * T ^ 3 - 5.075843576179316E-09 * P * T ^ 3 - 3.1850602805043323E-12 * P ^ 2 * T ^ 3 _
                        - 1.1653050369438582E-16 * P ^ 3 * T ^ 3 - 5.474151468036383E-08 * T ^ 4 + 7.046271303797996E-12 * P * T ^ 4 _
                        + 2.5801244742756555E-15 * P ^ 2 * T ^ 4 + 9.5480383867231E-11 * T ^ 5 - 2.964746659730613E-15 * P * T ^ 5 _
                        - 6.931556236116436E-14 * T ^ 6)
        End Function

#End Region

    End Class
End Namespace
