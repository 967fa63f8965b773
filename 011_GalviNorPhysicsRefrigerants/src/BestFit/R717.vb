' Supplies ammonia property values from fitted polynomials through one shared instance that
' Calculate creates on first use, since the constructor is private. Each gas method validates P
' and T, then tests P against GasValidityRange1, 2 and 3 in that order and evaluates the 28-term
' polynomial in P (kPa) and T (K) for the first band that contains P. Each liquid method tests P
' against the single LiquidValidityRange instead. Saturation pressure comes from one Celsius
' polynomial that PSatLiquid reuses. The pressure arrays, temperature-width arrays and T limits
' are returned as fixed values, and no property method here reads them.
Option Strict On

Namespace BestFit
    ''' <summary>
    ''' R-717 (ammonia) properties as polynomials in P (kPa) and T (K). Gas properties take one of
    ''' three pressure bands, liquid properties one band. Enthalpy in kJ/kg and entropy in kJ/(kg K)
    ''' with h = 200 and s = 1 for saturated liquid at 0 °C (IIR); density kg/m³, viscosity µPa s,
    ''' conductivity W/(m K). Decimal.MaxValue marks an invalid input or a P outside the ranges. The
    ''' fits come from published data: critical point, acentric factor, ideal-gas heat capacity,
    ''' saturation pressures, vapour densities and latent heats (Peng-Robinson equation of state
    ''' calibrated on them), Chung and Jossi-Stiel-Thodos for gas transport, Andrade and Sato-Riedel
    ''' for the liquid.
    ''' </summary>
    Public Class R717
        Inherits ARefrigerantBestFit

        ''' <summary>
        ''' Holds the one instance. It stays Nothing until the first Calculate call, and this class
        ''' never resets it afterwards; being Shared, it is the same object for every caller.
        ''' </summary>
        Private Shared mobjInstance As R717

        ''' <summary>
        ''' Private, so Calculate is the only way to obtain an instance.
        ''' </summary>
        Private Sub New()
            ' Only base initialisation runs. R717 declares no instance fields of its own, so every
            ' value its methods return comes from literals and the arguments.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates the single instance on first call and returns that same instance afterwards.
        ''' </summary>
        Public Shared Function Calculate() As R717
            ' The Nothing test makes the constructor run on the first call only; later calls skip
            ' it and return the stored object. All callers therefore share one instance, and since
            ' this class gives that instance no mutable state, the methods can be called in any
            ' order.
            If mobjInstance Is Nothing Then mobjInstance = New R717()
            Return mobjInstance
        End Function

#Region "Properties"
        Public Overrides ReadOnly Property MolarMass As Decimal
            Get
                ' 17.03 matches ammonia's molar mass in g/mol. It is a fixed constant and does not
                ' enter any polynomial in this class.
                Return 17.03D
            End Get
        End Property
        Public Overrides ReadOnly Property GasTMax As Decimal
            Get
                ' 353.9 K is 80.75 °C, the same ceiling that LiquidTMax returns. The gas methods
                ' in this class do not compare T with it, so a T above this still returns a
                ' polynomial value rather than the sentinel.
                Return 353.9D
            End Get
        End Property
        Public Overrides ReadOnly Property GasTMin As Decimal
            Get
                ' 208.7 K is −64.45 °C, 12.2 K warmer than LiquidTMin. Like GasTMax it is reported
                ' only; no method here tests T against it.
                Return 208.7D
            End Get
        End Property
        ''' <summary>
        ''' Bounds are written in psi and converted to kPa.
        ''' </summary>
        Public Overrides ReadOnly Property GasValidityRange1 As ZBrentBounds
            Get
                ' Band 1 spans 2.5 to 60 psi, about 17.24 to 413.7 kPa at 6.895 kPa per psi. Each
                ' read builds a new ZBrentBounds, and a gas method reads LowerBounds and
                ' UpperBounds separately, so a call that falls through to band 3 constructs six
                ' bounds objects. The upper end equals band 2's lower end; since band 1 is tested
                ' first, P at exactly 60 psi uses band 1 coefficients.
                Return New ZBrentBounds(Util.PsiTokPa(2.5D), Util.PsiTokPa(60D))
            End Get
        End Property
        Public Overrides ReadOnly Property GasValidityRange2 As ZBrentBounds
            Get
                ' Band 2 spans 60 to 250 psi, about 413.7 to 1723.7 kPa. Because band 1 claims 60
                ' psi exactly, only P above 60 psi reaches this band, while P at exactly 250 psi
                ' stays here rather than going to band 3.
                Return New ZBrentBounds(Util.PsiTokPa(60D), Util.PsiTokPa(250D))
            End Get
        End Property
        Public Overrides ReadOnly Property GasValidityRange3 As ZBrentBounds
            Get
                ' Band 3 spans 250 to 600 psi, about 1723.7 to 4136.9 kPa, so it handles P above
                ' 250 psi up to and including 600 psi. Above 600 psi no band matches and the gas
                ' methods return Decimal.MaxValue.
                Return New ZBrentBounds(Util.PsiTokPa(250D), Util.PsiTokPa(600D))
            End Get
        End Property
        Public Overrides ReadOnly Property LiquidTMax As Decimal
            Get
                ' Same 353.9 K ceiling as the gas side. The liquid methods do not check T against
                ' it.
                Return 353.9D
            End Get
        End Property
        Public Overrides ReadOnly Property LiquidTMin As Decimal
            Get
                ' 196.5 K is −76.65 °C, 12.2 K below GasTMin. It is reported only; the liquid
                ' methods never test T against it.
                Return 196.5D
            End Get
        End Property
        Public Overrides ReadOnly Property LiquidValidityRange As ZBrentBounds
            Get
                ' A single band covers the same 2.5 to 600 psi that the three contiguous gas bands
                ' cover together, both ends inclusive. On pressure alone, a liquid call and a gas
                ' call at the same P are therefore either both accepted or both rejected.
                Return New ZBrentBounds(Util.PsiTokPa(2.5D), Util.PsiTokPa(600D))
            End Get
        End Property
#End Region

#Region "Gas"
        ''' <summary>
        ''' Pressures in psi, paired by index with GetDeltaT_Gas.
        ''' </summary>
        Public Overrides Function GetDeltaP_Gas() As Decimal()
            ' Returns 24 pressures in psi, rising from 2.5 to 600, so the first and last equal the
            ' outer gas band limits. A new array is built on every call. It must keep the same
            ' length as GetDeltaT_Gas because entries pair by index, and it holds the same values
            ' as GetDeltaP_Liquid.
            Return {2.5D, 3D, 4D, 5D, 6.5D, 8D, 10.5D, 13.5D, 17D, 21.5D, 27D, 34.5D, _
                   43.5D, 55.5D, 70.5D, 89D, 113D, 143.5D, 182.5D, 231.5D, 293.5D, 372.5D, 473D, 600D}
        End Function

        ''' <summary>
        ''' Width (K) of the temperature search above saturation at the pressure of the same index.
        ''' </summary>
        Public Overrides Function GetDeltaT_Gas() As Decimal()
            ' All 24 entries are 150 K, so on the gas side the width does not vary with pressure.
            ' The count has to stay at 24 to keep pairing with GetDeltaP_Gas.
            Return {150D, 150D, 150D, 150D, 150D, 150D, 150D, 150D, 150D, 150D, 150D, 150D, _
                   150D, 150D, 150D, 150D, 150D, 150D, 150D, 150D, 150D, 150D, 150D, 150D}
        End Function

        ''' <summary>
        ''' Saturation pressure (kPa) at T (K); the fit takes degrees Celsius.
        ''' </summary>
        Public Overrides Function PSatGas(ByVal T As Decimal) As Decimal
            ' An invalid T returns the sentinel before the Celsius conversion, so no polynomial is
            ' evaluated for it.
            If Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' These coefficients are fitted in °C, whereas every other polynomial in this class
            ' takes T in kelvin. T is ByVal, so overwriting it leaves the caller's value
            ' unchanged.
            T = Util.KelvinToCelcius(T)
            ' The literals are Double and ^ returns Double, so the sum is computed in Double and
            ' CDec converts it back; a Double outside Decimal's range makes CDec throw instead of
            ' returning the sentinel. At 273.15 K, which is 0 °C, every power term vanishes and
            ' the result is the constant, about 428.55 kPa. T is not range-checked, so the
            ' eighth-degree curve is evaluated for any valid T.
            Return CDec(428.54853020777324 + 15.962479609268687 * T + 0.2325973130279898 * T ^ 2 _
                        + 0.0015556326830859408 * T ^ 3 + 3.5478938467802794E-06 * T ^ 4 - 5.80128590874789E-09 * T ^ 5 _
                        + 4.227302418990722E-12 * T ^ 6 + 1.7341193297361026E-13 * T ^ 7 - 1.6253234904938314E-16 * T ^ 8)
        End Function

        ''' <summary>
        ''' Gas thermal conductivity (W/(m K)), P in kPa and T in K. Decimal.MaxValue when an input is
        ''' invalid or P is outside the gas ranges.
        ''' </summary>
        Public Overrides Function ConductivityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Or does not short-circuit, so both checks run. If either fails, the sentinel is
            ' returned before any band bound is read.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' Bounds are inclusive and the bands are tried in order, so the first match wins: P at
            ' 60 psi takes band 1 and P at 250 psi takes band 2. Only P selects the band; T plays
            ' no part in the choice.
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                ' Each term has the form c·P^i·T^j with i + j at most 6, which gives 28 terms,
                ' with P in kPa and T in kelvin. As in PSatGas, the sum is built in Double and
                ' converted by CDec, so the precision is that of Double and not Decimal.
                Return CDec(0.001404758639144357 + 1.0718199446702841E-05 * P + 9.096140940705043E-09 * P ^ 2 _
                            + 2.5637144458034287E-12 * P ^ 3 + 3.415388734167308E-16 * P ^ 4 + 4.5041518546220235E-20 * P ^ 5 _
                            - 2.2773170343709032E-23 * P ^ 6 + 4.057309432553688E-05 * T - 9.589371079742156E-08 * P * T _
                            - 9.278407072108799E-11 * P ^ 2 * T - 2.145178022156502E-14 * P ^ 3 * T - 2.1090433427807654E-18 * P ^ 4 * T _
                            - 4.8249630479736724E-23 * P ^ 5 * T + 6.436501834331388E-08 * T ^ 2 + 4.5088453942779177E-10 * P * T ^ 2 _
                            + 3.706375507148258E-13 * P ^ 2 * T ^ 2 + 6.08886891503731E-17 * P ^ 3 * T ^ 2 + 3.1426669806458205E-21 * P ^ 4 * T ^ 2 _
                            + 5.152839782246475E-10 * T ^ 3 - 1.176662001792158E-12 * P * T ^ 3 - 6.769047408636073E-16 * P ^ 2 * T ^ 3 _
                            - 5.834901744266828E-20 * P ^ 3 * T ^ 3 - 1.5826897674889689E-12 * T ^ 4 + 1.617927559725168E-15 * P * T ^ 4 _
                            + 4.72688092752682E-19 * P ^ 2 * T ^ 4 + 1.9524403744261693E-15 * T ^ 5 - 9.16788179304192E-19 * P * T ^ 5 _
                            - 9.25277492333083E-19 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                ' Band 2 uses the same 28-term layout with its own coefficients. It is reached for
                ' P above 60 psi up to and including 250 psi.
                Return CDec(0.009148113038418098 + 2.6336051574321616E-05 * P + 1.5646662927603362E-08 * P ^ 2 _
                            + 3.0024302809158834E-12 * P ^ 3 + 2.2521786897694683E-16 * P ^ 4 + 8.744301027833793E-21 * P ^ 5 _
                            + 9.842964879553915E-26 * P ^ 6 - 0.00011916186534510286 * T - 3.4329301070900243E-07 * P * T _
                            - 1.7028401545297274E-10 * P ^ 2 * T - 2.4650228889959758E-14 * P ^ 3 * T - 1.2720141526888578E-18 * P ^ 4 * T _
                            - 2.489887767678587E-23 * P ^ 5 * T + 1.4144704968100628E-06 * T ^ 2 + 2.000682932445296E-09 * P * T ^ 2 _
                            + 7.116261404712166E-13 * P ^ 2 * T ^ 2 + 6.817959952151121E-17 * P ^ 3 * T ^ 2 + 1.8045382129542583E-21 * P ^ 4 * T ^ 2 _
                            - 5.4770778965047765E-09 * T ^ 3 - 5.979714356642256E-12 * P * T ^ 3 - 1.3387310854343424E-15 * P ^ 2 * T ^ 3 _
                            - 6.337151746173441E-20 * P ^ 3 * T ^ 3 + 1.316480447061331E-11 * T ^ 4 + 8.9882389252515E-15 * P * T ^ 4 _
                            + 9.51141185699763E-19 * P ^ 2 * T ^ 4 - 1.714918820488432E-14 * T ^ 5 - 5.400338175164803E-18 * P * T ^ 5 _
                            + 9.257799894536599E-18 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                ' Band 3 coefficients, reached only for P above 250 psi up to and including 600
                ' psi. Its constant, about 0.211, and its linear T coefficient, about −0.0042, are
                ' far larger in size than band 1's, about 0.0014 and 0.00004.
                Return CDec(0.21110512670323275 + 0.00020967502833115978 * P + 6.436171184373791E-08 * P ^ 2 _
                            + 7.408277498008239E-12 * P ^ 3 + 3.5578750299974823E-16 * P ^ 4 + 7.989772957211301E-21 * P ^ 5 _
                            + 7.153850732620205E-26 * P ^ 6 - 0.00418560957068223 * T - 3.2026186209853922E-06 * P * T _
                            - 7.378537190611715E-10 * P ^ 2 * T - 6.120130679829703E-14 * P ^ 3 * T - 1.9468668623422155E-18 * P ^ 4 * T _
                            - 2.214809120925263E-23 * P ^ 5 * T + 3.485930911983922E-05 * T ^ 2 + 1.9553358651384157E-08 * P * T ^ 2 _
                            + 3.165165901400836E-12 * P ^ 2 * T ^ 2 + 1.6862449451090727E-16 * P ^ 3 * T ^ 2 + 2.6696827151108416E-21 * P ^ 4 * T ^ 2 _
                            - 1.4948365359979737E-07 * T ^ 3 - 5.907106656184665E-11 * P * T ^ 3 - 6.00829145786752E-15 * P ^ 2 * T ^ 3 _
                            - 1.5487041987229328E-19 * P ^ 3 * T ^ 3 + 3.5597895475177297E-10 * T ^ 4 + 8.821792738971058E-14 * P * T ^ 4 _
                            + 4.255891138329363E-18 * P ^ 2 * T ^ 4 - 4.454809821291599E-13 * T ^ 5 - 5.2127441716414504E-17 * P * T ^ 5 _
                            + 2.2897481572644576E-16 * T ^ 6)
            End If
            ' Reached only when P is below 2.5 psi or above 600 psi, because the three bands leave
            ' no gap between them. A T outside GasTMin to GasTMax never leads here.
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Gas density (kg/m³), P in kPa and T in K. Decimal.MaxValue when an input is invalid or P
        ''' is outside the gas ranges.
        ''' </summary>
        Public Overrides Function DensityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Same input check as the other gas methods. An invalid P or T yields the sentinel
            ' before any band is examined.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' Band selection matches ConductivityGas: inclusive bounds, tried in order, with the
            ' bounds rebuilt from the properties for each comparison.
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                ' Band 1 density fit, in the same 28-term form as the conductivity fits but with
                ' its own coefficients. P is in kPa and T in kelvin.
                Return CDec(0.21764433050609794 + 0.04374524375732395 * P + 3.574826602278437E-05 * P ^ 2 _
                            + 9.768551631871265E-09 * P ^ 3 + 1.6305378972094737E-12 * P ^ 4 - 7.316522155186002E-17 * P ^ 5 _
                            - 4.7470077664253105E-20 * P ^ 6 - 0.004574744979705441 * T - 0.00038415004086971987 * P * T _
                            - 3.6235583050162036E-07 * P ^ 2 * T - 8.215539285938279E-11 * P ^ 3 * T - 9.221955460689732E-15 * P ^ 4 * T _
                            + 3.7843743060830214E-19 * P ^ 5 * T + 3.964124769848819E-05 * T ^ 2 + 1.777139337506741E-06 * P * T ^ 2 _
                            + 1.4369002399234251E-09 * P ^ 2 * T ^ 2 + 2.3353833366357174E-13 * P ^ 3 * T ^ 2 + 1.2827326893895255E-17 * P ^ 4 * T ^ 2 _
                            - 1.8135317877456762E-07 * T ^ 3 - 4.572070515379669E-09 * P * T ^ 3 - 2.6046913177204736E-12 * P ^ 2 * T ^ 3 _
                            - 2.2338645086008293E-16 * P ^ 3 * T ^ 3 + 4.6223350933580906E-10 * T ^ 4 + 6.207656318705071E-12 * P * T ^ 4 _
                            + 1.805302955580293E-15 * P ^ 2 * T ^ 4 - 6.226889819096181E-13 * T ^ 5 - 3.477814105637769E-15 * P * T ^ 5 _
                            + 3.46560123804734E-16 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                ' Band 2 density coefficients, used for P above 60 psi through 250 psi.
                Return CDec(11.470859015552477 + 0.08642043782333851 * P + 5.277996272387576E-05 * P ^ 2 _
                            + 9.760496632988913E-09 * P ^ 3 + 7.113541970079657E-13 * P ^ 4 + 2.7694679697155363E-17 * P ^ 5 _
                            + 2.9800978005027654E-22 * P ^ 6 - 0.260143659575707 * T - 0.001051970497630556 * P * T _
                            - 5.573963398014026E-07 * P ^ 2 * T - 7.863392303458763E-11 * P ^ 3 * T - 3.97106073107615E-15 * P ^ 4 * T _
                            - 7.776736670544744E-20 * P ^ 5 * T + 0.002349804332725949 * T ^ 2 + 5.904863857264081E-06 * P * T ^ 2 _
                            + 2.266400190971556E-09 * P ^ 2 * T ^ 2 + 2.1355710793369922E-13 * P ^ 3 * T ^ 2 + 5.5636448912857264E-18 * P ^ 4 * T ^ 2 _
                            - 1.0938664706955643E-05 * T ^ 3 - 1.718327193182808E-08 * P * T ^ 3 - 4.158758086289794E-12 * P ^ 2 * T ^ 3 _
                            - 1.9503364931981143E-16 * P ^ 3 * T ^ 3 + 2.7870323251665322E-08 * T ^ 4 + 2.5274562736120484E-11 * P * T ^ 4 _
                            + 2.888101106524927E-15 * P ^ 2 * T ^ 4 - 3.7027150875085185E-11 * T ^ 5 - 1.4901639871849265E-14 * P * T ^ 5 _
                            + 2.0110012178746677E-14 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                ' At T = 350 K the pure-T terms of this band 3 fit reach about 13,000 in size, yet
                ' together with the constant of about 340 they sum to within 0.1 of zero. The P
                ' and mixed P·T terms therefore set almost the whole density, so every digit of
                ' these coefficients affects the result.
                Return CDec(340.26882555407866 + 0.5820999403801994 * P + 0.00019339119928263703 * P ^ 2 _
                            + 2.1568195446298197E-08 * P ^ 3 + 9.759533238863027E-13 * P ^ 4 + 2.1180127782075904E-17 * P ^ 5 _
                            + 1.8106974819282605E-22 * P ^ 6 - 7.748995376788897 * T - 0.008775660342333182 * P * T _
                            - 2.1626884901563534E-06 * P ^ 2 * T - 1.7413139981042828E-10 * P ^ 3 * T - 5.256814568477831E-15 * P ^ 4 * T _
                            - 5.77388013440661E-20 * P ^ 5 * T + 0.06908280591856604 * T ^ 2 + 5.308644897842565E-05 * P * T ^ 2 _
                            + 9.067672344328848E-09 * P ^ 2 * T ^ 2 + 4.696238847810849E-13 * P ^ 3 * T ^ 2 + 7.094084520788618E-18 * P ^ 4 * T ^ 2 _
                            - 0.00031407471937074387 * T ^ 3 - 1.588007561051631E-07 * P * T ^ 3 - 1.68501695115712E-11 * P ^ 2 * T ^ 3 _
                            - 4.2273784143559154E-16 * P ^ 3 * T ^ 3 + 7.759677662753214E-07 * T ^ 4 + 2.3460377580497206E-10 * P * T ^ 4 _
                            + 1.1698936230037839E-14 * P ^ 2 * T ^ 4 - 9.945021753704234E-10 * T ^ 5 - 1.3703066262697644E-13 * P * T ^ 5 _
                            + 5.190002028352662E-13 * T ^ 6)
            End If
            ' Pressure outside all three gas bands ends here. The sentinel cannot be mistaken for
            ' a density, because no real density comes near Decimal.MaxValue.
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Gas enthalpy (kJ/kg), P in kPa and T in K. Decimal.MaxValue when an input is invalid or P
        ''' is outside the gas ranges.
        ''' </summary>
        Public Overrides Function EnthalpyGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' An invalid P or T returns the sentinel before any band is tried.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' The first band whose inclusive bounds hold P is used, so the shared edges at 60 and
            ' 250 psi go to the lower band.
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                ' Band 1 enthalpy fit in kJ/kg. The constant of about 993 and the T coefficient of
                ' about 1.65 carry most of the value, while the higher powers of T and the P terms
                ' add corrections.
                Return CDec(992.6726942471332 - 0.2986724095134409 * P - 0.00020406654730230854 * P ^ 2 _
                            - 7.244320272987364E-08 * P ^ 3 + 2.0056093389889278E-11 * P ^ 4 - 4.07269785367194E-15 * P ^ 5 _
                            - 1.4853395089628551E-18 * P ^ 6 + 1.6498417391143472 * T + 0.0022283077330684216 * P * T _
                            + 2.047542269782997E-06 * P ^ 2 * T + 5.541496510700942E-10 * P ^ 3 * T - 1.174080634516438E-13 * P ^ 4 * T _
                            + 1.8901393802647805E-17 * P ^ 5 * T + 0.0003906655181068082 * T ^ 2 - 7.896912959620102E-06 * P * T ^ 2 _
                            - 7.967796903830257E-09 * P ^ 2 * T ^ 2 - 1.3798268124742877E-12 * P ^ 3 * T ^ 2 + 1.5758852955643636E-16 * P ^ 4 * T ^ 2 _
                            + 1.3594372998311938E-06 * T ^ 3 + 1.48056145303374E-08 * P * T ^ 3 + 1.4076084668089506E-11 * P ^ 2 * T ^ 3 _
                            + 1.117846304093079E-15 * P ^ 3 * T ^ 3 - 1.874579587909435E-09 * T ^ 4 - 1.3536049250563833E-11 * P * T ^ 4 _
                            - 9.435115190727238E-15 * P ^ 2 * T ^ 4 + 1.1573283005740647E-12 * T ^ 5 + 4.335143240184173E-15 * P * T ^ 5 _
                            - 6.233202305792157E-17 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                ' Band 2 enthalpy coefficients, for P above 60 psi through 250 psi. The T term
                ' here is negative (about −5.50·T), so this band depends on the T^2 and higher
                ' terms to recover the value.
                Return CDec(1454.9178935140067 - 0.9070000462961223 * P - 0.0004171307337898225 * P ^ 2 _
                            - 6.041361871395572E-08 * P ^ 3 - 4.2254377532170025E-12 * P ^ 4 - 1.6929199867669749E-16 * P ^ 5 _
                            + 4.591979012587488E-21 * P ^ 6 - 5.497662242661646 * T + 0.011683384205087029 * P * T _
                            + 4.477000774883955E-06 * P ^ 2 * T + 4.973857077273656E-10 * P ^ 3 * T + 2.413576347263908E-14 * P ^ 4 * T _
                            + 3.8355962325042365E-19 * P ^ 5 * T + 0.04500141636730101 * T ^ 2 - 6.597731044536364E-05 * P * T ^ 2 _
                            - 1.8351844170852532E-08 * P ^ 2 * T ^ 2 - 1.3782722432275167E-12 * P ^ 3 * T ^ 2 - 3.393196840217026E-17 * P ^ 4 * T ^ 2 _
                            - 0.0001411017640463884 * T ^ 3 + 1.9132864485647134E-07 * P * T ^ 3 + 3.383422774506044E-11 * P ^ 2 * T ^ 3 _
                            + 1.2809781813038546E-15 * P ^ 3 * T ^ 3 + 2.3930253790663656E-07 * T ^ 4 - 2.7933530107690684E-10 * P * T ^ 4 _
                            - 2.357430758291816E-14 * P ^ 2 * T ^ 4 - 1.9658370029801495E-10 * T ^ 5 + 1.6314219160986076E-13 * P * T ^ 5 _
                            + 5.54275015727749E-14 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                ' Band 3 relies on heavy cancellation. At T = 350 K the pure-T terms alone reach
                ' about 236,000 in size, yet with the constant of −11,021 they sum to about 1,654
                ' before any P term is added. Small coefficient changes here therefore move the
                ' result by far more than their relative size suggests.
                Return CDec(-11021.185893567412 - 4.521081545031339 * P - 0.0011429728781583832 * P ^ 2 _
                            - 1.1427243645759312E-07 * P ^ 3 - 4.697346326178391E-12 * P ^ 4 - 8.556530411489238E-17 * P ^ 5 _
                            - 1.4408648530293372E-21 * P ^ 6 + 205.941053556485 * T + 0.06562041352072659 * P * T _
                            + 1.27297401039466E-05 * P ^ 2 * T + 9.226431972488179E-10 * P ^ 3 * T + 2.5093413842296107E-14 * P ^ 4 * T _
                            + 2.645170800221255E-19 * P ^ 5 * T - 1.4498447592383539 * T ^ 2 - 0.00038449305586629246 * P * T ^ 2 _
                            - 5.3134728730903173E-08 * P ^ 2 * T ^ 2 - 2.4836486601436624E-12 * P ^ 3 * T ^ 2 - 3.4103370112910055E-17 * P ^ 4 * T ^ 2 _
                            + 0.005496799971740341 * T ^ 3 + 1.1217456196986245E-06 * P * T ^ 3 + 9.83061279280658E-11 * P ^ 2 * T ^ 3 _
                            + 2.2327695218138873E-15 * P ^ 3 * T ^ 3 - 1.171287115474254E-05 * T ^ 4 - 1.6241941317991763E-09 * P * T ^ 4 _
                            - 6.798008992656017E-14 * P ^ 2 * T ^ 4 + 1.3294889618038497E-08 * T ^ 5 + 9.330905206032058E-13 * P * T ^ 5 _
                            - 6.274456376396343E-12 * T ^ 6)
            End If
            ' Reached only for P outside 2.5 to 600 psi. T alone never causes the sentinel in this
            ' method.
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Gas entropy (kJ/(kg K)), P in kPa and T in K. Decimal.MaxValue when an input is invalid or
        ''' P is outside the gas ranges.
        ''' </summary>
        Public Overrides Function EntropyGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' An invalid P or T returns the sentinel before any band is tried.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' Bands are tried in order with inclusive bounds, so P at exactly 60 psi uses band 1
            ' and P at exactly 250 psi uses band 2.
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                ' Band 1 entropy fit in kJ/(kg K). Unlike the other band 1 fits, its pure-P terms
                ' run up to P^6 with coefficients that alternate in sign, starting from a constant
                ' of about 17.56.
                Return CDec(17.559907270580958 - 0.015092843915390727 * P + 0.00041624486749177836 * P ^ 2 _
                            - 2.28190955533109E-06 * P ^ 3 + 8.011304761630042E-09 * P ^ 4 - 1.4046916779107755E-11 * P ^ 5 _
                            + 9.688477949989438E-15 * P ^ 6 - 0.2558437456535657 * T - 0.00036296385674162556 * P * T _
                            - 8.149453964153351E-07 * P ^ 2 * T + 1.4686331549251402E-10 * P ^ 3 * T - 1.0079103049094773E-12 * P ^ 4 * T _
                            + 1.1818860219478679E-15 * P ^ 5 * T + 0.0023409416686578635 * T ^ 2 + 2.8508246562377223E-06 * P * T ^ 2 _
                            + 3.769421203615767E-09 * P ^ 2 * T ^ 2 + 6.803797098177686E-13 * P ^ 3 * T ^ 2 - 4.260053460251953E-16 * P ^ 4 * T ^ 2 _
                            - 1.0837510791601092E-05 * T ^ 3 - 1.0661637710993444E-08 * P * T ^ 3 - 8.218048904091726E-12 * P ^ 2 * T ^ 3 _
                            - 2.765654440944323E-16 * P ^ 3 * T ^ 3 + 2.7804900193071123E-08 * T ^ 4 + 1.9358240221010365E-11 * P * T ^ 4 _
                            + 6.441888206318821E-15 * P ^ 2 * T ^ 4 - 3.7697230483774197E-11 * T ^ 5 - 1.3687385741542332E-14 * P * T ^ 5 _
                            + 2.113308909690078E-14 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                ' Band 2 entropy coefficients, for P above 60 psi through 250 psi. The constant is
                ' about 3.08, far smaller than band 1's.
                Return CDec(3.075534072222717 - 0.007371724487926543 * P + 3.3100065559873184E-06 * P ^ 2 _
                            - 4.773528182948972E-09 * P ^ 3 + 2.6421401311425915E-12 * P ^ 4 - 8.437096237021157E-16 * P ^ 5 _
                            + 1.1230686138974427E-19 * P ^ 6 + 0.02406551780574655 * T + 5.095395779389705E-05 * P * T _
                            + 1.5890779075884546E-08 * P ^ 2 * T + 1.6774092368895702E-12 * P ^ 3 * T + 3.167453802490022E-17 * P ^ 4 * T _
                            + 9.044126657512212E-21 * P ^ 5 * T - 8.580889295522981E-05 * T ^ 2 - 2.790300089209922E-07 * P * T ^ 2 _
                            - 6.507058781012645E-11 * P ^ 2 * T ^ 2 - 4.413146597892321E-15 * P ^ 3 * T ^ 2 - 1.043120411777276E-19 * P ^ 4 * T ^ 2 _
                            + 2.9524336919514054E-07 * T ^ 3 + 7.840531801076024E-10 * P * T ^ 3 + 1.1904035242945202E-13 * P ^ 2 * T ^ 3 _
                            + 4.103639726164102E-18 * P ^ 3 * T ^ 3 - 7.036211711884081E-10 * T ^ 4 - 1.1137866578550793E-12 * P * T ^ 4 _
                            - 8.227594791382136E-17 * P ^ 2 * T ^ 4 + 9.5132887096263E-13 * T ^ 5 + 6.357426732448369E-16 * P * T ^ 5 _
                            - 5.385465097654894E-16 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                ' Band 3 entropy coefficients, for P above 250 psi through 600 psi. The negative
                ' constant of about −32.87 is offset by the positive 0.631·T term and the higher
                ' powers.
                Return CDec(-32.87457522652809 - 0.01678432301355745 * P - 3.0810862029385017E-06 * P ^ 2 _
                            - 4.857791175294904E-10 * P ^ 3 + 1.9373647242365743E-14 * P ^ 4 - 3.8227906972853496E-18 * P ^ 5 _
                            + 1.6864955526711221E-22 * P ^ 6 + 0.6311986469524121 * T + 0.00022331362976852142 * P * T _
                            + 3.9370380659026364E-08 * P ^ 2 * T + 2.6153851045003797E-12 * P ^ 3 * T + 6.787382902262341E-17 * P ^ 4 * T _
                            + 7.010021963562321E-22 * P ^ 5 * T - 0.004420826333925034 * T ^ 2 - 1.280750380240042E-06 * P * T ^ 2 _
                            - 1.6232695117227662E-10 * P ^ 2 * T ^ 2 - 7.011502785096657E-15 * P ^ 3 * T ^ 2 - 9.217271150280552E-20 * P ^ 4 * T ^ 2 _
                            + 1.6768290499846386E-05 * T ^ 3 + 3.666266086690005E-09 * P * T ^ 3 + 2.969790100449856E-13 * P ^ 2 * T ^ 3 _
                            + 6.2784634350557E-18 * P ^ 3 * T ^ 3 - 3.581182392643825E-08 * T ^ 4 - 5.221627884017036E-12 * P * T ^ 4 _
                            - 2.03304760859078E-16 * P ^ 2 * T ^ 4 + 4.0714316092812693E-11 * T ^ 5 + 2.9569214987822816E-15 * P * T ^ 5 _
                            - 1.9225847556165272E-14 * T ^ 6)
            End If
            ' The sentinel is returned here only for P below 2.5 psi or above 600 psi.
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Ratio of specific heats Cp/Cv of the gas, P in kPa and T in K. Decimal.MaxValue when an
        ''' input is invalid or P is outside the gas ranges.
        ''' </summary>
        Public Overrides Function KFactorGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Same input check as the other gas methods. The sentinel marks bad input rather than
            ' a ratio value.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' The band is chosen from P alone; T is never compared with GasTMin or GasTMax here.
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                ' Band 1 fit for Cp/Cv. It uses the same 28-term layout and evaluation in Double
                ' as the other gas properties, with a constant of about 1.575.
                Return CDec(1.5750046086272853 + 0.003681156507981036 * P + 3.5949900966064955E-06 * P ^ 2 _
                            + 1.3483333115996332E-09 * P ^ 3 + 9.39014409934047E-13 * P ^ 4 - 1.1303048475767646E-15 * P ^ 5 _
                            + 5.370494080305447E-19 * P ^ 6 - 0.003350489820155737 * T - 4.2633609553280474E-05 * P * T _
                            - 3.8537997435539385E-08 * P ^ 2 * T - 1.3530626316230804E-11 * P ^ 3 * T - 2.3279605135868487E-15 * P ^ 4 * T _
                            + 1.5134138719527612E-18 * P ^ 5 * T + 2.3845164419757167E-05 * T ^ 2 + 2.1351607306959013E-07 * P * T ^ 2 _
                            + 1.6027595008741858E-10 * P ^ 2 * T ^ 2 + 4.1601139792752505E-14 * P ^ 3 * T ^ 2 + 9.82899719059074E-19 * P ^ 4 * T ^ 2 _
                            - 1.0408108701850214E-07 * T ^ 3 - 5.595760763177789E-10 * P * T ^ 3 - 3.037084448966767E-13 * P ^ 2 * T ^ 3 _
                            - 4.0796737326164436E-17 * P ^ 3 * T ^ 3 + 2.5710027059753716E-10 * T ^ 4 + 7.546729450577872E-13 * P * T ^ 4 _
                            + 2.1955262573768403E-16 * P ^ 2 * T ^ 4 - 3.360912344730695E-13 * T ^ 5 - 4.15232834642435E-16 * P * T ^ 5 _
                            + 1.815409494924966E-16 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                ' Band 2 coefficients, for P above 60 psi through 250 psi. Here the constant is
                ' about 13.03 and the T coefficient about −0.212, so the ratio comes from
                ' cancellation between the constant and the T powers.
                Return CDec(13.026352754028155 + 0.01487463654686004 * P + 7.284341813375137E-06 * P ^ 2 _
                            + 1.2495004061999362E-09 * P ^ 3 + 9.406747095389634E-14 * P ^ 4 + 5.624327166286376E-18 * P ^ 5 _
                            + 4.116575005649792E-22 * P ^ 6 - 0.21212660346690076 * T - 0.00021404338161680697 * P * T _
                            - 8.109294712467166E-08 * P ^ 2 * T - 1.0371410059287159E-11 * P ^ 3 * T - 5.541341783355219E-16 * P ^ 4 * T _
                            - 2.294990976693768E-20 * P ^ 5 * T + 0.0016038660231863238 * T ^ 2 + 1.2550754579583452E-06 * P * T ^ 2 _
                            + 3.4134225516362015E-10 * P ^ 2 * T ^ 2 + 2.896562006165387E-14 * P ^ 3 * T ^ 2 + 8.674787767673983E-19 * P ^ 4 * T ^ 2 _
                            - 6.45634481986368E-06 * T ^ 3 - 3.6993116698259475E-09 * P * T ^ 3 - 6.419395243384384E-13 * P ^ 2 * T ^ 3 _
                            - 2.7369961715371656E-17 * P ^ 3 * T ^ 3 + 1.456356211660086E-08 * T ^ 4 + 5.451571690207012E-12 * P * T ^ 4 _
                            + 4.546812887703666E-16 * P ^ 2 * T ^ 4 - 1.7448211150247907E-11 * T ^ 5 - 3.2063220916840808E-15 * P * T ^ 5 _
                            + 8.673730160177678E-15 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                ' Band 3 coefficients, for P above 250 psi through 600 psi. The constant of about
                ' 109.2 and the T term of about −2.26·T cancel even more strongly than in band 2.
                Return CDec(109.23665685688533 + 0.11687098309744134 * P + 3.531193053125138E-05 * P ^ 2 _
                            + 3.873192555439634E-09 * P ^ 3 + 1.607191034809053E-13 * P ^ 4 + 7.59617398369766E-18 * P ^ 5 _
                            - 1.4911382385025008E-22 * P ^ 6 - 2.263739877424071 * T - 0.0018118504851615234 * P * T _
                            - 4.067084564251937E-07 * P ^ 2 * T - 3.156913680250305E-11 * P ^ 3 * T - 1.0191769039205138E-15 * P ^ 4 * T _
                            - 1.1852260121523538E-20 * P ^ 5 * T + 0.019121433242134698 * T ^ 2 + 1.1085168141602285E-05 * P * T ^ 2 _
                            + 1.739157097281804E-09 * P ^ 2 * T ^ 2 + 8.768203223974864E-14 * P ^ 3 * T ^ 2 + 1.405141096975263E-18 * P ^ 4 * T ^ 2 _
                            - 8.377328577668087E-05 * T ^ 3 - 3.342462310033259E-08 * P * T ^ 3 - 3.2893012659220975E-12 * P ^ 2 * T ^ 3 _
                            - 8.102072673199717E-17 * P ^ 3 * T ^ 3 + 2.0160795940709248E-07 * T ^ 4 + 4.974145908253341E-11 * P * T ^ 4 _
                            + 2.3216889998241537E-15 * P ^ 2 * T ^ 4 - 2.5354128893228456E-10 * T ^ 5 - 2.9268463961554577E-14 * P * T ^ 5 _
                            + 1.3051806050631524E-13 * T ^ 6)
            End If
            ' Reached only when P is outside every gas band. This is the same sentinel the other
            ' gas methods use.
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Gas viscosity (µPa s), P in kPa and T in K. Decimal.MaxValue when an input is invalid or P
        ''' is outside the gas ranges.
        ''' </summary>
        Public Overrides Function ViscosityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' An invalid P or T returns the sentinel before any band is tried.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' The first matching inclusive band is used, so the shared 60 and 250 psi edges fall
            ' to the lower band.
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                ' Band 1 viscosity fit in µPa s. The constant of about 1.07 plus 0.0232·T carries
                ' most of the value at low pressure.
                Return CDec(1.0722265037365413 + 0.0005737202303723512 * P + 5.833475855796837E-07 * P ^ 2 _
                            + 2.1674660942222956E-10 * P ^ 3 - 1.7312600461182442E-14 * P ^ 4 + 3.4823796714581035E-17 * P ^ 5 _
                            - 1.540227160264407E-20 * P ^ 6 + 0.02315509386329398 * T - 4.180711700039408E-06 * P * T _
                            - 5.441868274212222E-09 * P ^ 2 * T - 1.6296319438499914E-12 * P ^ 3 * T + 1.8543678977925497E-17 * P ^ 4 * T _
                            - 4.649023495235305E-20 * P ^ 5 * T + 2.717212359975267E-05 * T ^ 2 + 1.5454151397032403E-08 * P * T ^ 2 _
                            + 1.9994341391007605E-11 * P ^ 2 * T ^ 2 + 4.157577800129741E-15 * P ^ 3 * T ^ 2 + 2.3317049649496295E-20 * P ^ 4 * T ^ 2 _
                            + 6.13441349869247E-08 * T ^ 3 - 2.989849144241474E-11 * P * T ^ 3 - 3.3434853906698795E-14 * P ^ 2 * T ^ 3 _
                            - 3.562276962773437E-18 * P ^ 3 * T ^ 3 - 3.9383488235797134E-10 * T ^ 4 + 2.730821268686168E-14 * P * T ^ 4 _
                            + 2.1166599459034317E-17 * P ^ 2 * T ^ 4 + 6.196957999366013E-13 * T ^ 5 - 7.872989098049718E-18 * P * T ^ 5 _
                            - 3.3908667504005033E-16 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                ' Band 2 viscosity coefficients, for P above 60 psi through 250 psi.
                Return CDec(2.048959916813482 + 0.0021440287748128273 * P + 1.4620664827949221E-06 * P ^ 2 _
                            + 3.2693545568048967E-10 * P ^ 3 + 2.7827706062999485E-14 * P ^ 4 + 1.1778406637316408E-18 * P ^ 5 _
                            + 1.517654445477087E-23 * P ^ 6 + 0.0035612881642883404 * T - 2.959665668652837E-05 * P * T _
                            - 1.6162330924617875E-08 * P ^ 2 * T - 2.698247480508787E-12 * P ^ 3 * T - 1.5712128955972457E-16 * P ^ 4 * T _
                            - 3.362280968543746E-21 * P ^ 5 * T + 0.00018942004936854673 * T ^ 2 + 1.7810727699745823E-07 * P * T ^ 2 _
                            + 6.877400295061472E-11 * P ^ 2 * T ^ 2 + 7.514780669733285E-15 * P ^ 3 * T ^ 2 + 2.2315585022691134E-19 * P ^ 4 * T ^ 2 _
                            - 6.48317578853135E-07 * T ^ 3 - 5.448239846377106E-10 * P * T ^ 3 - 1.3162466408250795E-13 * P ^ 2 * T ^ 3 _
                            - 7.037970275180245E-18 * P ^ 3 * T ^ 3 + 1.3353258337741179E-09 * T ^ 4 + 8.344486880926823E-13 * P * T ^ 4 _
                            + 9.500333956909471E-17 * P ^ 2 * T ^ 4 - 1.6059758469381504E-12 * T ^ 5 - 5.094759189618627E-16 * P * T ^ 5 _
                            + 8.434995268661247E-16 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                ' Band 3 viscosity coefficients, for P above 250 psi through 600 psi. The constant
                ' of about 28.5 and the −0.521·T term cancel against the higher T powers.
                Return CDec(28.51509720722971 + 0.024439634942232998 * P + 7.855430364138429E-06 * P ^ 2 _
                            + 1.0084892616456098E-09 * P ^ 3 + 5.478474368850208E-14 * P ^ 4 + 1.359718891661689E-18 * P ^ 5 _
                            + 1.3714289572517382E-23 * P ^ 6 - 0.5213205314788767 * T - 0.0003825198412681026 * P * T _
                            - 9.227659610357372E-08 * P ^ 2 * T - 8.484969150005589E-12 * P ^ 3 * T - 3.029856545974336E-16 * P ^ 4 * T _
                            - 3.814044562429296E-21 * P ^ 5 * T + 0.004471616818695707 * T ^ 2 + 2.3779381791289098E-06 * P * T ^ 2 _
                            + 4.0466376487812026E-10 * P ^ 2 * T ^ 2 + 2.378216216699812E-14 * P ^ 3 * T ^ 2 + 4.201475080437605E-19 * P ^ 4 * T ^ 2 _
                            - 1.9032617292228425E-05 * T ^ 3 - 7.301527292330241E-09 * P * T ^ 3 - 7.836187226978953E-13 * P ^ 2 * T ^ 3 _
                            - 2.219606295019888E-17 * P ^ 3 * T ^ 3 + 4.5134017534376286E-08 * T ^ 4 + 1.107226033066456E-11 * P * T ^ 4 _
                            + 5.65256214894896E-16 * P ^ 2 * T ^ 4 - 5.6518211690442006E-11 * T ^ 5 - 6.638410696484068E-15 * P * T ^ 5 _
                            + 2.916071512875731E-14 * T ^ 6)
            End If
            ' Reached only for P outside 2.5 to 600 psi.
            Return Decimal.MaxValue
        End Function

#End Region

#Region "Liquid"
        ''' <summary>
        ''' Pressures in psi, paired by index with GetDeltaT_Liquid.
        ''' </summary>
        Public Overrides Function GetDeltaP_Liquid() As Decimal()
            ' Holds the same 24 psi values as GetDeltaP_Gas, from 2.5 to 600, matching the ends of
            ' LiquidValidityRange. A new array is built on each call, and its length must match
            ' GetDeltaT_Liquid because the two pair by index.
            Return {2.5D, 3D, 4D, 5D, 6.5D, 8D, 10.5D, 13.5D, 17D, 21.5D, 27D, 34.5D, _
                   43.5D, 55.5D, 70.5D, 89D, 113D, 143.5D, 182.5D, 231.5D, 293.5D, 372.5D, 473D, 600D}
        End Function

        ''' <summary>
        ''' Width (K) of the temperature search below saturation at the pressure of the same index.
        ''' </summary>
        Public Overrides Function GetDeltaT_Liquid() As Decimal()
            ' The widths grow with the index: 12, 15, 19, 23, 28, 31, 36, 41 and 46 K, then 50 K
            ' from index 9 (21.5 psi) to the end. For example, at 4 psi, index 2, the width is 19
            ' K. All 24 entries must stay in step with GetDeltaP_Liquid.
            Return {12D, 15D, 19D, 23D, 28D, 31D, 36D, 41D, 46D, 50D, 50D, 50D, _
                   50D, 50D, 50D, 50D, 50D, 50D, 50D, 50D, 50D, 50D, 50D, 50D}
        End Function

        ''' <summary>
        ''' Treated as a single fluid: the liquid and gas saturation pressures are the same.
        ''' </summary>
        Public Overrides Function PSatLiquid(ByVal T As Decimal) As Decimal
            ' Because it delegates, liquid and gas saturation pressure agree at every T, and any
            ' edit to PSatGas changes both, including its sentinel for invalid T.
            Return PSatGas(T)
        End Function

        ''' <summary>
        ''' Liquid thermal conductivity (W/(m K)), P in kPa and T in K. Decimal.MaxValue when an input
        ''' is invalid or P is outside the liquid range.
        ''' </summary>
        Public Overrides Function ConductivityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Or evaluates both validity checks. Either one failing returns the sentinel before
            ' the range test.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' Both ends are inclusive, so P at exactly 2.5 or 600 psi is accepted. There is no
            ' band choice for liquids, and T is not checked against LiquidTMin or LiquidTMax.
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            ' Liquid conductivity uses the same 28-term P–T form as the gas fits, evaluated in
            ' Double and converted by CDec. The constant of about 1.164 is offset by the
            ' −0.00594·T term and the higher powers.
            Return CDec(1.1639344408267265 + 1.8379946852747956E-05 * P - 4.717671305871396E-08 * P ^ 2 _
                        - 3.3101163917680532E-12 * P ^ 3 + 3.357887773061793E-16 * P ^ 4 + 2.2994582797667537E-20 * P ^ 5 _
                        + 6.935103704811218E-25 * P ^ 6 - 0.005940250384818577 * T - 7.808668215388686E-07 * P * T _
                        + 5.449196226549336E-10 * P ^ 2 * T + 1.288979215488085E-14 * P ^ 3 * T - 3.499243332090451E-18 * P ^ 4 * T _
                        - 1.1120096723531882E-22 * P ^ 5 * T + 4.9655887337971836E-05 * T ^ 2 + 1.0041372666202502E-08 * P * T ^ 2 _
                        - 1.978263417622008E-12 * P ^ 2 * T ^ 2 + 4.865129758963202E-17 * P ^ 3 * T ^ 2 + 8.6204274532163E-21 * P ^ 4 * T ^ 2 _
                        - 2.9724640493455874E-07 * T ^ 3 - 5.712518070692457E-11 * P * T ^ 3 + 1.8034216601637262E-15 * P ^ 2 * T ^ 3 _
                        - 1.8978472967422578E-19 * P ^ 3 * T ^ 3 + 9.77853800476102E-10 * T ^ 4 + 1.512922408405136E-13 * P * T ^ 4 _
                        + 1.6498392985274309E-18 * P ^ 2 * T ^ 4 - 1.7090813880532942E-12 * T ^ 5 - 1.5275554298782713E-16 * P * T ^ 5 _
                        + 1.2204652411283154E-15 * T ^ 6)
        End Function

        ''' <summary>
        ''' Liquid density (kg/m³), P in kPa and T in K. Decimal.MaxValue when an input is invalid or
        ''' P is outside the liquid range.
        ''' </summary>
        Public Overrides Function DensityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' An invalid P or T returns the sentinel before the range check.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' P outside 2.5 to 600 psi, with inclusive ends, yields the sentinel. T is never
            ' range-checked here.
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            ' At T = 250 K the pure-T terms, including the constant, reach about 6,100 in size yet
            ' sum to about 670. The P and mixed terms then adjust that figure, so all the T
            ' coefficients have to be kept together for the fit to hold.
            Return CDec(1155.942180813703 + 0.0017842353406480904 * P - 7.585646841603311E-05 * P ^ 2 _
                        - 6.045833329512409E-09 * P ^ 3 + 3.810143078526986E-13 * P ^ 4 + 2.883940186413994E-17 * P ^ 5 _
                        + 9.757787794285496E-22 * P ^ 6 - 6.827603136935744 * T - 0.0005862667610790674 * P * T _
                        + 9.2249801482932E-07 * P ^ 2 * T + 3.4759237712559633E-11 * P ^ 3 * T - 4.191826484208081E-15 * P ^ 4 * T _
                        - 1.445737272650123E-19 * P ^ 5 * T + 0.06558013358759915 * T ^ 2 + 9.796810637124085E-06 * P * T ^ 2 _
                        - 3.736556942193185E-09 * P ^ 2 * T ^ 2 + 2.4030914362293355E-15 * P ^ 3 * T ^ 2 + 1.070157789090914E-17 * P ^ 4 * T ^ 2 _
                        - 0.00039136885898354826 * T ^ 3 - 6.21998306414216E-08 * P * T ^ 3 + 5.110932365472324E-12 * P ^ 2 * T ^ 3 _
                        - 1.8010521897928445E-16 * P ^ 3 * T ^ 3 + 1.2948683452566676E-06 * T ^ 4 + 1.750093652315699E-10 * P * T ^ 4 _
                        - 2.6661262435952253E-16 * P ^ 2 * T ^ 4 - 2.273495185383517E-09 * T ^ 5 - 1.8361027746925163E-13 * P * T ^ 5 _
                        + 1.6359240171620374E-12 * T ^ 6)
        End Function

        ''' <summary>
        ''' Liquid enthalpy (kJ/kg), P in kPa and T in K. Decimal.MaxValue when an input is invalid or
        ''' P is outside the liquid range.
        ''' </summary>
        Public Overrides Function EnthalpyLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' An invalid P or T returns the sentinel before the range check.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' The single inclusive liquid range applies, so the shared 60 and 250 psi gas edges
            ' have no meaning here.
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            ' The cancellation is severe. At T = 250 K the pure-T terms reach about 98,000 in
            ' size, starting from the −4,048 constant, yet sum to about 92 kJ/kg before the P
            ' terms are added. Rounding any coefficient shifts the result by a large amount
            ' relative to that figure.
            Return CDec(-4048.0204929361803 + 0.5453910418685095 * P + 0.0014601887235224163 * P ^ 2 _
                        + 1.5536320299640668E-07 * P ^ 3 - 2.1647024195734497E-12 * P ^ 4 - 3.969499419804081E-16 * P ^ 5 _
                        - 1.608852674112083E-20 * P ^ 6 + 94.0295545056255 * T - 0.00290158073458482 * P * T _
                        - 1.885613728575607E-05 * P ^ 2 * T - 1.2231864462871788E-09 * P ^ 3 * T + 3.9746440197592546E-14 * P ^ 4 * T _
                        + 2.1391656654294397E-18 * P ^ 5 * T - 1.038298065881585 * T ^ 2 - 5.239157279443952E-05 * P * T ^ 2 _
                        + 8.482930160299287E-08 * P ^ 2 * T ^ 2 + 2.451586076933101E-12 * P ^ 3 * T ^ 2 - 1.2496260179249034E-16 * P ^ 4 * T ^ 2 _
                        + 0.0062561385185658245 * T ^ 3 + 5.566251372655342E-07 * P * T ^ 3 - 1.4858385093504145E-10 * P ^ 2 * T ^ 3 _
                        - 1.6398472714373917E-16 * P ^ 3 * T ^ 3 - 2.098724230133592E-05 * T ^ 4 - 1.8889419751821374E-09 * P * T ^ 4 _
                        + 6.988099124491634E-14 * P ^ 2 * T ^ 4 + 3.7337991741446625E-08 * T ^ 5 + 2.1887223746357042E-12 * P * T ^ 5 _
                        - 2.7474544015849988E-11 * T ^ 6)
        End Function

        ''' <summary>
        ''' Liquid viscosity (µPa s), P in kPa and T in K. Decimal.MaxValue when an input is invalid
        ''' or P is outside the liquid range.
        ''' </summary>
        Public Overrides Function ViscosityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' An invalid P or T returns the sentinel before the range check.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' P outside the inclusive 2.5 to 600 psi range returns the sentinel; T is used as
            ' given.
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            ' The constant of about 183,892 dominates only on paper. At T = 250 K the pure-T terms
            ' reach about 3,160,000 in size yet sum to about 234 µPa s before the P terms. The
            ' result depends entirely on these terms cancelling in Double, so the coefficients
            ' must be kept at full precision.
            Return CDec(183891.65667855623 + 42.91842258290792 * P + 0.007653460944446514 * P ^ 2 _
                        + 1.0466801029594485E-06 * P ^ 3 + 9.042061433649912E-11 * P ^ 4 + 3.522260834250966E-15 * P ^ 5 _
                        + 5.818221733828941E-20 * P ^ 6 - 4121.731349503919 * T - 0.9052310461393988 * P * T _
                        - 0.0001358857127009329 * P ^ 2 * T - 1.3879428465824562E-08 * P ^ 3 * T - 7.605563411397904E-13 * P ^ 4 * T _
                        - 1.4644805168518285E-17 * P ^ 5 * T + 39.25393917555742 * T ^ 2 + 0.0076201350115661795 * P * T ^ 2 _
                        + 8.934289623444884E-07 * P ^ 2 * T ^ 2 + 6.03132009888098E-11 * P ^ 3 * T ^ 2 + 1.5884445042041831E-15 * P ^ 4 * T ^ 2 _
                        - 0.20206737526392435 * T ^ 3 - 3.1991569029901173E-05 * P * T ^ 3 - 2.581871320368109E-09 * P ^ 2 * T ^ 3 _
                        - 8.618351726845172E-14 * P ^ 3 * T ^ 3 + 0.0005908267958546615 * T ^ 4 + 6.69682914455948E-08 * P * T ^ 4 _
                        + 2.7703998518128014E-12 * P ^ 2 * T ^ 4 - 9.280832591534156E-07 * T ^ 5 - 5.590689229584055E-11 * P * T ^ 5 _
                        + 6.107957626090977E-10 * T ^ 6)
        End Function

        ''' <summary>
        ''' Liquid entropy (kJ/(kg K)), P in kPa and T in K. Decimal.MaxValue when an input is invalid
        ''' or P is outside the liquid range.
        ''' </summary>
        Public Overrides Function EntropyLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' An invalid P or T returns the sentinel before the range check.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' P outside the inclusive liquid range returns the sentinel; no band choice or T check
            ' is made.
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            ' Liquid entropy fit in kJ/(kg K). The −14.64 constant is offset by the 0.285·T term
            ' and the higher T powers, in the same 28-term layout and Double evaluation as the
            ' other liquid properties.
            Return CDec(-14.640381627852477 + 0.0013059142181273819 * P + 3.811105178894289E-06 * P ^ 2 _
                        + 4.0679091337982547E-10 * P ^ 3 - 5.833106667210527E-15 * P ^ 4 - 1.0581411430534298E-18 * P ^ 5 _
                        - 4.2625608565743755E-23 * P ^ 6 + 0.2852351939345172 * T - 5.03614924005585E-06 * P * T _
                        - 4.909738175169326E-08 * P ^ 2 * T - 3.1890321647470045E-12 * P ^ 3 * T + 1.0619650013455954E-16 * P ^ 4 * T _
                        + 5.69102626238508E-21 * P ^ 5 * T - 0.0028798334117201584 * T ^ 2 - 1.596560365765336E-07 * P * T ^ 2 _
                        + 2.1994633475025914E-10 * P ^ 2 * T ^ 2 + 6.308430954941661E-15 * P ^ 3 * T ^ 2 - 3.330355411024034E-19 * P ^ 4 * T ^ 2 _
                        + 1.6898933007200267E-05 * T ^ 3 + 1.555663059990238E-09 * P * T ^ 3 - 3.817859024161092E-13 * P ^ 2 * T ^ 3 _
                        - 2.0614900858708182E-19 * P ^ 3 * T ^ 3 - 5.62001790767617E-08 * T ^ 4 - 5.160104251168887E-12 * P * T ^ 4 _
                        + 1.7415050009832418E-16 * P ^ 2 * T ^ 4 + 9.957797992309781E-11 * T ^ 5 + 5.9167538592911066E-15 * P * T ^ 5 _
                        - 7.310200168124976E-14 * T ^ 6)
        End Function

#End Region

    End Class
End Namespace
