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

        Private Shared mobjInstance As R717

        ''' <summary>
        ''' Private, so Calculate is the only way to obtain an instance.
        ''' </summary>
        Private Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates the single instance on first call and returns that same instance afterwards.
        ''' </summary>
        Public Shared Function Calculate() As R717
            If mobjInstance Is Nothing Then mobjInstance = New R717()
            Return mobjInstance
        End Function

#Region "Properties"
        Public Overrides ReadOnly Property MolarMass As Decimal
            Get
                Return 17.03D
            End Get
        End Property
        Public Overrides ReadOnly Property GasTMax As Decimal
            Get
                Return 353.9D
            End Get
        End Property
        Public Overrides ReadOnly Property GasTMin As Decimal
            Get
                Return 208.7D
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
                Return 353.9D
            End Get
        End Property
        Public Overrides ReadOnly Property LiquidTMin As Decimal
            Get
                Return 196.5D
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
            Return {150D, 150D, 150D, 150D, 150D, 150D, 150D, 150D, 150D, 150D, 150D, 150D, _
                   150D, 150D, 150D, 150D, 150D, 150D, 150D, 150D, 150D, 150D, 150D, 150D}
        End Function

        ''' <summary>
        ''' Saturation pressure (kPa) at T (K); the fit takes degrees Celsius.
        ''' </summary>
        Public Overrides Function PSatGas(ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            T = Util.KelvinToCelcius(T)
            Return CDec(428.54853020777324 + 15.962479609268687 * T + 0.2325973130279898 * T ^ 2 _
                        + 0.0015556326830859408 * T ^ 3 + 3.5478938467802794E-06 * T ^ 4 - 5.80128590874789E-09 * T ^ 5 _
                        + 4.227302418990722E-12 * T ^ 6 + 1.7341193297361026E-13 * T ^ 7 - 1.6253234904938314E-16 * T ^ 8)
        End Function

        ''' <summary>
        ''' Gas thermal conductivity (W/(m K)). P in kPa, T in K; Decimal.MaxValue when an input is invalid or P is
        ''' outside the gas ranges.
        ''' </summary>
        Public Overrides Function ConductivityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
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
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Gas density (kg/m³). P in kPa, T in K; Decimal.MaxValue when an input is invalid or P is
        ''' outside the gas ranges.
        ''' </summary>
        Public Overrides Function DensityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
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
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Gas enthalpy (kJ/kg). P in kPa, T in K; Decimal.MaxValue when an input is invalid or P is
        ''' outside the gas ranges.
        ''' </summary>
        Public Overrides Function EnthalpyGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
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
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Gas entropy (kJ/(kg K)). P in kPa, T in K; Decimal.MaxValue when an input is invalid or P is
        ''' outside the gas ranges.
        ''' </summary>
        Public Overrides Function EntropyGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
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
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Ratio of specific heats Cp/Cv of the gas. P in kPa, T in K; Decimal.MaxValue when an input is invalid or P is
        ''' outside the gas ranges.
        ''' </summary>
        Public Overrides Function KFactorGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                Return CDec(1.5764754482959873 + 0.0037598117291284885 * P + 3.7227755949608246E-06 * P ^ 2 _
                            + 1.3894458792556703E-09 * P ^ 3 + 9.4613275055088E-13 * P ^ 4 - 1.124656183446544E-15 * P ^ 5 _
                            + 5.378311197383644E-19 * P ^ 6 - 0.0033982413459278673 * T - 4.396397546155857E-05 * P * T _
                            - 4.0144836504026155E-08 * P ^ 2 * T - 1.3930936774180927E-11 * P ^ 3 * T - 2.3938921246141495E-15 * P ^ 4 * T _
                            + 1.4962493999951157E-18 * P ^ 5 * T + 2.439510330075904E-05 * T ^ 2 + 2.2240838792955263E-07 * P * T ^ 2 _
                            + 1.6783930991546932E-10 * P ^ 2 * T ^ 2 + 4.2924375382890916E-14 * P ^ 3 * T ^ 2 + 1.1116854179859277E-18 * P ^ 4 * T ^ 2 _
                            - 1.0717820955992131E-07 * T ^ 3 - 5.889809184931698E-10 * P * T ^ 3 - 3.195259809262129E-13 * P ^ 2 * T ^ 3 _
                            - 4.226411202204669E-17 * P ^ 3 * T ^ 3 + 2.663773564031605E-10 * T ^ 4 + 8.028436246779646E-13 * P * T ^ 4 _
                            + 2.319625188503594E-16 * P ^ 2 * T ^ 4 - 3.5033082528201654E-13 * T ^ 5 - 4.465459507465051E-16 * P * T ^ 5 _
                            + 1.903745925923003E-16 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                Return CDec(12.338343670634607 + 0.015469208462915525 * P + 7.564556068978622E-06 * P ^ 2 _
                            + 1.4344790424964698E-09 * P ^ 3 + 8.505194514073393E-14 * P ^ 4 + 1.3643131704868062E-17 * P ^ 5 _
                            - 7.749151845981801E-22 * P ^ 6 - 0.20229232315355056 * T - 0.00022371415947238475 * P * T _
                            - 8.558812457963783E-08 * P ^ 2 * T - 1.1787341617814035E-11 * P ^ 3 * T - 6.164036058493284E-16 * P ^ 4 * T _
                            - 2.4987451251743828E-20 * P ^ 5 * T + 0.0015489396982405414 * T ^ 2 + 1.3196081089209584E-06 * P * T ^ 2 _
                            + 3.6519692254767366E-10 * P ^ 2 * T ^ 2 + 3.3125584915931566E-14 * P ^ 3 * T ^ 2 + 9.736552787632957E-19 * P ^ 4 * T ^ 2 _
                            - 6.311545044294609E-06 * T ^ 3 - 3.915480559613589E-09 * P * T ^ 3 - 6.957668720378726E-13 * P ^ 2 * T ^ 3 _
                            - 3.1504097723552114E-17 * P ^ 3 * T ^ 3 + 1.4405403548063007E-08 * T ^ 4 + 5.812211965992427E-12 * P * T ^ 4 _
                            + 4.989864034980051E-16 * P ^ 2 * T ^ 4 - 1.7457741630142405E-11 * T ^ 5 - 3.44513564004429E-15 * P * T ^ 5 _
                            + 8.776591195110946E-15 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                Return CDec(141.39686779186007 + 0.12908574205858214 * P + 3.7951337865944406E-05 * P ^ 2 _
                            + 4.192026721990917E-09 * P ^ 3 + 1.9526755000653915E-13 * P ^ 4 + 5.176799678965227E-18 * P ^ 5 _
                            + 4.1659822538726585E-23 * P ^ 6 - 2.8225030558746385 * T - 0.0019979140361293035 * P * T _
                            - 4.389564151157542E-07 * P ^ 2 * T - 3.482022739562686E-11 * P ^ 3 * T - 1.1033411910544726E-15 * P ^ 4 * T _
                            - 1.3890047100119893E-20 * P ^ 5 * T + 0.023181363342808778 * T ^ 2 + 1.2213741643083914E-05 * P * T ^ 2 _
                            + 1.8894532027852413E-09 * P ^ 2 * T ^ 2 + 9.665748482504296E-14 * P ^ 3 * T ^ 2 + 1.5403262335439335E-18 * P ^ 4 * T ^ 2 _
                            - 9.954615197431934E-05 * T ^ 3 - 3.684596406684255E-08 * P * T ^ 3 - 3.591623038550009E-12 * P ^ 2 * T ^ 3 _
                            - 8.941125306285868E-17 * P ^ 3 * T ^ 3 + 2.3615094056512665E-07 * T ^ 4 + 5.489709996538741E-11 * P * T ^ 4 _
                            + 2.5454960716213694E-15 * P ^ 2 * T ^ 4 - 2.939251984806805E-10 * T ^ 5 - 3.2350651643828934E-14 * P * T ^ 5 _
                            + 1.5017912252348604E-13 * T ^ 6)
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
            Return {12D, 15D, 19D, 23D, 28D, 31D, 36D, 41D, 46D, 50D, 50D, 50D, _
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
            Return CDec(0.9986690002332149 + 4.4187535243289315E-05 * P + 2.307507275724319E-09 * P ^ 2 _
                        + 1.2611408838231761E-13 * P ^ 3 + 9.138449492591116E-18 * P ^ 4 - 0.0014368631666895476 * T _
                        - 5.250731063576135E-07 * P * T - 2.137678633797455E-11 * P ^ 2 * T - 7.631250909779541E-16 * P ^ 3 * T _
                        - 9.101809678712537E-07 * T ^ 2 + 2.0874411754239465E-09 * P * T ^ 2 + 4.98263483688691E-14 * P ^ 2 * T ^ 2 _
                        + 2.101181606715973E-09 * T ^ 3 - 2.780436419400615E-12 * P * T ^ 3 - 7.376928578867643E-12 * T ^ 4)
        End Function

        ''' <summary>
        ''' Liquid density (kg/m³). P in kPa, T in K; Decimal.MaxValue when an input is invalid or P is
        ''' outside the liquid range.
        ''' </summary>
        Public Overrides Function DensityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            Return CDec(750.9441876102173 + 0.026340207985969387 * P + 4.2879789744984726E-07 * P ^ 2 _
                        + 3.730409475520392E-11 * P ^ 3 + 6.845560849409931E-15 * P ^ 4 - 0.2860957877146564 * T _
                        - 0.0003169512813592982 * P * T - 6.7352632493220105E-09 * P ^ 2 * T - 3.9471132251639193E-13 * P ^ 3 * T _
                        - 0.0006673059033894664 * T ^ 2 + 1.280475058112588E-06 * P * T ^ 2 + 2.1139396760121337E-11 * P ^ 2 * T ^ 2 _
                        + 2.0852691000363994E-06 * T ^ 3 - 1.7389790597422851E-09 * P * T ^ 3 - 5.10564802749043E-09 * T ^ 4)
        End Function

        ''' <summary>
        ''' Liquid enthalpy (kJ/kg). P in kPa, T in K; Decimal.MaxValue when an input is invalid or P is
        ''' outside the liquid range.
        ''' </summary>
        Public Overrides Function EnthalpyLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            Return CDec(-722.8289305413739 - 0.35628360327434755 * P - 2.0333511719181375E-05 * P ^ 2 _
                        - 1.0846176386061578E-09 * P ^ 3 - 8.918440398744717E-14 * P ^ 4 + 2.762828812673447 * T _
                        + 0.004323688622040481 * P * T + 1.970719407554292E-07 * P ^ 2 * T + 7.10691459841207E-12 * P ^ 3 * T _
                        - 0.0012340647023283925 * T ^ 2 - 1.7467719087934848E-05 * P * T ^ 2 - 4.750411341542764E-10 * P ^ 2 * T ^ 2 _
                        + 1.421007792666105E-05 * T ^ 3 + 2.3596052482273407E-08 * P * T ^ 3 - 5.39859991669046E-09 * T ^ 4)
        End Function

        ''' <summary>
        ''' Liquid viscosity (µPa s). P in kPa, T in K; Decimal.MaxValue when an input is invalid or P is
        ''' outside the liquid range.
        ''' </summary>
        Public Overrides Function ViscosityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            Return CDec(33668.538613288314 + 5.8205919902628604 * P + 0.0006170829271431646 * P ^ 2 _
                        + 2.9445101194840414E-08 * P ^ 3 + 5.838781933963642E-13 * P ^ 4 - 480.14699754799835 * T _
                        - 0.06879885606668375 * P * T - 4.8548366463581194E-06 * P ^ 2 * T - 1.1720206616330343E-10 * P ^ 3 * T _
                        + 2.6298015669489305 * T ^ 2 + 0.00027035912121922413 * P * T ^ 2 + 9.541238789768157E-09 * P ^ 2 * T ^ 2 _
                        - 0.006495368856351265 * T ^ 3 - 3.533155810797386E-07 * P * T ^ 3 + 6.074785663940637E-06 * T ^ 4)
        End Function

        ''' <summary>
        ''' Liquid entropy (kJ/(kg K)). P in kPa, T in K; Decimal.MaxValue when an input is invalid or P is
        ''' outside the liquid range.
        ''' </summary>
        Public Overrides Function EntropyLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            Return CDec(-5.6401801255867685 - 0.0009812822621307652 * P - 6.12483398136037E-08 * P ^ 2 _
                        - 3.3141994451276407E-12 * P ^ 3 - 2.4264507272257687E-16 * P ^ 4 + 0.03907905855621594 * T _
                        + 1.185351352862881E-05 * P * T + 5.808760602486992E-10 * P ^ 2 * T + 2.0493983075997385E-14 * P ^ 3 * T _
                        - 9.167567465236402E-05 * T ^ 2 - 4.793656354211807E-08 * P * T ^ 2 - 1.3743790957233893E-12 * P ^ 2 * T ^ 2 _
                        + 1.6611253846568918E-07 * T ^ 3 + 6.471071191854777E-11 * P * T ^ 3 - 1.038755991358393E-10 * T ^ 4)
        End Function

#End Region

    End Class
End Namespace
