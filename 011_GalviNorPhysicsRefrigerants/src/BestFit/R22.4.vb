Namespace BestFit
    Partial Public Class R22
        Inherits ARefrigerantBestFit

        ''' <summary>
        ''' Gas thermal conductivity (W/(m K)). P in kPa, T in K; Decimal.MaxValue when an input is invalid or P is
        ''' outside the gas ranges.
        ''' </summary>
        Public Overrides Function ConductivityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                P = Util.kPaToPsi(P)
                Return CDec(0.0058873364575694155 + 0.0002070647039704719 * P + 1.3891983937216036E-06 * P ^ 2 _
                            + 3.0603393380321205E-09 * P ^ 3 + 2.700703115662413E-12 * P ^ 4 + 1.0966986453394633E-15 * P ^ 5 _
                            + 9.831962273612628E-20 * P ^ 6 - 0.00011571300331994955 * T - 3.2922407416826767E-06 * P * T _
                            - 1.734215921481193E-08 * P ^ 2 * T - 2.8129937993578614E-11 * P ^ 3 * T - 1.6633474958121754E-14 * P ^ 4 * T _
                            - 3.2497802220413993E-18 * P ^ 5 * T + 1.1331713713648783E-06 * T ^ 2 + 2.192132093465122E-08 * P * T ^ 2 _
                            + 8.210582254998225E-11 * P ^ 2 * T ^ 2 + 8.672357508855366E-14 * P ^ 3 * T ^ 2 + 2.5564561222588807E-17 * P ^ 4 * T ^ 2 _
                            - 4.789587284013085E-09 * T ^ 3 - 7.341361746512778E-11 * P * T ^ 3 - 1.735494696391019E-13 * P ^ 2 * T ^ 3 _
                            - 8.943887218059689E-17 * P ^ 3 * T ^ 3 + 1.2930438385006407E-11 * T ^ 4 + 1.226590566136176E-13 * P * T ^ 4 _
                            + 1.377372175197371E-16 * P ^ 2 * T ^ 4 - 1.8919885618046892E-14 * T ^ 5 - 8.159746436184135E-17 * P * T ^ 5 _
                            + 1.1410313888395445E-17 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                P = Util.kPaToPsi(P)
                Return CDec(3.5937219568816072 + 0.018813855444304486 * P + 3.764813469998108E-05 * P ^ 2 _
                            + 3.556083627115845E-08 * P ^ 3 + 1.6936681968658278E-11 * P ^ 4 + 4.155869114796346E-15 * P ^ 5 _
                            + 6.1244277377013E-19 * P ^ 6 - 0.07153617542101283 * T - 0.00030485131208191215 * P * T _
                            - 4.7350740129258535E-07 * P ^ 2 * T - 3.2764558826858726E-10 * P ^ 3 * T - 1.0357220637928614E-13 * P ^ 4 * T _
                            - 1.392086501875057E-17 * P ^ 5 * T + 0.0005889533798395158 * T ^ 2 + 1.9590204248378606E-06 * P * T ^ 2 _
                            + 2.2183743784035114E-09 * P ^ 2 * T ^ 2 + 1.0036610668423432E-12 * P ^ 3 * T ^ 2 + 1.610871345882729E-16 * P ^ 4 * T ^ 2 _
                            - 2.5641669940503E-06 * T ^ 3 - 6.240683546439629E-09 * P * T ^ 3 - 4.590947975410353E-12 * P ^ 2 * T ^ 3 _
                            - 1.026056378610542E-15 * P ^ 3 * T ^ 3 + 6.229264589618828E-09 * T ^ 4 + 9.85942322840793E-12 * P * T ^ 4 _
                            + 3.5459565695242884E-15 * P ^ 2 * T ^ 4 - 8.004726828302188E-12 * T ^ 5 - 6.184265220244232E-15 * P * T ^ 5 _
                            + 4.2513072626255584E-15 * T ^ 6)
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
                P = Util.kPaToPsi(P)
                Return CDec(3.9029419391244464 + 2.4970922839546503 * P + 0.024952923428853645 * P ^ 2 _
                            + 6.251784374668595E-05 * P ^ 3 + 5.458870270873192E-08 * P ^ 4 + 2.2049846374862068E-11 * P ^ 5 _
                            + 1.0000399914088917E-15 * P ^ 6 - 0.0980407587859107 * T - 0.030359456040240526 * P * T _
                            - 0.00028525795245845425 * P ^ 2 * T - 5.418567531912997E-07 * P ^ 3 * T - 3.2206906693145275E-10 * P ^ 4 * T _
                            - 6.14201148136244E-14 * P ^ 5 * T + 0.0009910800798573652 * T ^ 2 + 0.00017910849993326686 * P * T ^ 2 _
                            + 1.256080334653605E-06 * P ^ 2 * T ^ 2 + 1.5804810735733147E-09 * P ^ 3 * T ^ 2 + 4.736694285523743E-13 * P ^ 4 * T ^ 2 _
                            - 5.19142611971517E-06 * T ^ 3 - 5.591148456694228E-07 * P * T ^ 3 - 2.494984447745023E-09 * P ^ 2 * T ^ 3 _
                            - 1.5464529037740879E-12 * P ^ 3 * T ^ 3 + 1.492522586060345E-08 * T ^ 4 + 8.907693888704657E-10 * P * T ^ 4 _
                            + 1.8738799755779966E-12 * P ^ 2 * T ^ 4 - 2.2402350703437825E-11 * T ^ 5 - 5.716162087789064E-13 * P * T ^ 5 _
                            + 1.3749792650094323E-14 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                P = Util.kPaToPsi(P)
                Return CDec(55171.09635665155 + 395.92547521871506 * P + 0.8610990777110962 * P ^ 2 _
                            + 0.0007894065886097421 * P ^ 3 + 3.4039055910671345E-07 * P ^ 4 + 7.449937779373246E-11 * P ^ 5 _
                            + 7.676721605485162E-15 * P ^ 6 - 1171.8217271474723 * T - 6.430305972298119 * P * T _
                            - 0.010589173746444837 * P ^ 2 * T - 7.027939669668348E-06 * P ^ 3 * T - 2.0089832388789306E-09 * P ^ 4 * T _
                            - 2.2622861336566722E-13 * P ^ 5 * T + 10.1125256060189 * T ^ 2 + 0.04120667875960157 * P * T ^ 2 _
                            + 4.8425155818235544E-05 * P ^ 2 * T ^ 2 + 2.0808898248804644E-08 * P ^ 3 * T ^ 2 + 2.9750209725252825E-12 * P ^ 4 * T ^ 2 _
                            - 0.04554553252774705 * T ^ 3 - 0.00013031694008134174 * P * T ^ 3 - 9.769585395693095E-08 * P ^ 2 * T ^ 3 _
                            - 2.0508333018292103E-11 * P ^ 3 * T ^ 3 + 0.00011321987873560945 * T ^ 4 + 2.0364606656550386E-07 * P * T ^ 4 _
                            + 7.344229452064876E-11 * P ^ 2 * T ^ 4 - 1.476129839947855E-07 * T ^ 5 - 1.2596138149306234E-10 * P * T ^ 5 _
                            + 7.900403064967948E-11 * T ^ 6)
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
                P = Util.kPaToPsi(P)
                Return CDec(30.60565338955564 - 0.31151198155235293 * P - 0.00012602777180536898 * P ^ 2 _
                            - 3.8094551964103826E-06 * P ^ 3 + 2.8850334582842747E-08 * P ^ 4 - 6.285025080925194E-11 * P ^ 5 _
                            + 6.305570803181053E-14 * P ^ 6 - 0.6149408172139555 * T + 0.0037081252504768698 * P * T _
                            + 3.1406032918025025E-06 * P ^ 2 * T - 1.2211057393261493E-08 * P ^ 3 * T - 3.7088315267114787E-11 * P ^ 4 * T _
                            + 1.3977555340914704E-14 * P ^ 5 * T + 0.005459007948819498 * T ^ 2 - 1.6708294211234978E-05 * P * T ^ 2 _
                            + 2.8407093353743487E-09 * P ^ 2 * T ^ 2 + 6.798431076442305E-11 * P ^ 3 * T ^ 2 + 3.817926353933685E-14 * P ^ 4 * T ^ 2 _
                            - 2.5763598194276235E-05 * T ^ 3 + 2.910934381619027E-08 * P * T ^ 3 - 4.902636834903459E-11 * P ^ 2 * T ^ 3 _
                            - 8.85965240443926E-14 * P ^ 3 * T ^ 3 + 6.836841777301293E-08 * T ^ 4 - 4.826461344677838E-12 * P * T ^ 4 _
                            + 7.308634386104622E-14 * P ^ 2 * T ^ 4 - 9.662753130564728E-11 * T ^ 5 - 2.4797450287507022E-14 * P * T ^ 5 _
                            + 5.6750384814732405E-14 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                P = Util.kPaToPsi(P)
                Return CDec(-92.03562609680401 - 0.5008316411655964 * P - 0.0008741705642490737 * P ^ 2 _
                            - 7.035174628356733E-07 * P ^ 3 - 2.702700762419304E-10 * P ^ 4 - 6.893456107996386E-14 * P ^ 5 _
                            - 5.982006993159091E-18 * P ^ 6 + 1.8594810861147812 * T + 0.007811467077335774 * P * T _
                            + 1.0604180664378228E-05 * P ^ 2 * T + 6.189917431771249E-09 * P ^ 3 * T + 1.677238561610459E-12 * P ^ 4 * T _
                            + 2.0093046176119004E-16 * P ^ 5 * T - 0.015171503513184461 * T ^ 2 - 4.846708124280476E-05 * P * T ^ 2 _
                            - 4.780186697354084E-08 * P ^ 2 * T ^ 2 - 1.836237831208868E-11 * P ^ 3 * T ^ 2 - 2.544323801767432E-15 * P ^ 4 * T ^ 2 _
                            + 6.518243237880575E-05 * T ^ 3 + 1.4915027692677658E-07 * P * T ^ 3 + 9.538548414422539E-11 * P ^ 2 * T ^ 3 _
                            + 1.8201073068996542E-14 * P ^ 3 * T ^ 3 - 1.5556091468311717E-07 * T ^ 4 - 2.2778199529699318E-10 * P * T ^ 4 _
                            - 7.115997509268196E-14 * P ^ 2 * T ^ 4 + 1.9576570734301396E-10 * T ^ 5 + 1.3821708993149708E-13 * P * T ^ 5 _
                            - 1.0160540247482136E-13 * T ^ 6)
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
                P = Util.kPaToPsi(P)
                Return CDec(13.201701829465186 + 0.32601632586213625 * P + 0.0018171368097786753 * P ^ 2 _
                            + 3.5333055549127603E-06 * P ^ 3 + 3.058148936605146E-09 * P ^ 4 + 1.2884170113178884E-12 * P ^ 5 _
                            + 1.4723801862396844E-16 * P ^ 6 - 0.2544187076170138 * T - 0.005365565521486485 * P * T _
                            - 2.299064650164849E-05 * P ^ 2 * T - 3.2999196370529937E-08 * P ^ 3 * T - 1.913569920441549E-11 * P ^ 4 * T _
                            - 3.909485936961361E-15 * P ^ 5 * T + 0.0022618703227608966 * T ^ 2 + 3.547597721769854E-05 * P * T ^ 2 _
                            + 1.0929001169988155E-07 * P ^ 2 * T ^ 2 + 1.0299129662637409E-10 * P ^ 3 * T ^ 2 + 2.9840607816412724E-14 * P ^ 4 * T ^ 2 _
                            - 1.0703145420938646E-05 * T ^ 3 - 1.1716106959114728E-07 * P * T ^ 3 - 2.3099568350056558E-10 * P ^ 2 * T ^ 3 _
                            - 1.072697049525638E-13 * P ^ 3 * T ^ 3 + 2.8302364701693996E-08 * T ^ 4 + 1.9285023635270598E-10 * P * T ^ 4 _
                            + 1.8299392424181418E-13 * P ^ 2 * T ^ 4 - 3.960193822247134E-11 * T ^ 5 - 1.2645729785168362E-13 * P * T ^ 5 _
                            + 2.2900719890763706E-14 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                P = Util.kPaToPsi(P)
                Return CDec(10907.665940705276 + 46.34658527982966 * P + 0.08016784954229318 * P ^ 2 _
                            + 7.29760725312325E-05 * P ^ 3 + 3.925766621566318E-08 * P ^ 4 + 1.2082545041515934E-11 * P ^ 5 _
                            + 3.58366028759387E-15 * P ^ 6 - 208.06564008230865 * T - 0.7316669746254081 * P * T _
                            - 0.0010076414117973019 * P ^ 2 * T - 6.948565490467988E-07 * P ^ 3 * T - 2.537606402237732E-10 * P ^ 4 * T _
                            - 5.1338247073931904E-14 * P ^ 5 * T + 1.6472343887753507 * T ^ 2 + 0.0046037005246599 * P * T ^ 2 _
                            + 4.747225318041691E-06 * P ^ 2 * T ^ 2 + 2.2090106268206706E-09 * P ^ 3 * T ^ 2 + 4.3899741054735334E-13 * P ^ 4 * T ^ 2 _
                            - 0.006927253783889304 * T ^ 3 - 1.4439114775237178E-05 * P * T ^ 3 - 9.939202943398773E-09 * P ^ 2 * T ^ 3 _
                            - 2.380434716883258E-12 * P ^ 3 * T ^ 3 + 1.6322817419383033E-05 * T ^ 4 + 2.2586308184018887E-08 * P * T ^ 4 _
                            + 7.830361993791492E-12 * P ^ 2 * T ^ 4 - 2.043751490541623E-08 * T ^ 5 - 1.4112790030006641E-11 * P * T ^ 5 _
                            + 1.0627448309143734E-11 * T ^ 6)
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
                P = Util.kPaToPsi(P)
                Return CDec(6.954222666326716 + 0.1675136482142666 * P + 0.0010858266504316179 * P ^ 2 _
                            + 2.5400418499195473E-06 * P ^ 3 + 2.4973299052327847E-09 * P ^ 4 + 1.1240134458162155E-12 * P ^ 5 _
                            + 1.3182609741435374E-16 * P ^ 6 - 0.09878264610583286 * T - 0.002799276590736425 * P * T _
                            - 1.3900790560227883E-05 * P ^ 2 * T - 2.378362770427601E-08 * P ^ 3 * T - 1.5576165451087556E-11 * P ^ 4 * T _
                            - 3.4005429285006287E-15 * P ^ 5 * T + 0.001205531892665968 * T ^ 2 + 1.900982521169464E-05 * P * T ^ 2 _
                            + 6.725867315743243E-08 * P ^ 2 * T ^ 2 + 7.465988887879746E-11 * P ^ 3 * T ^ 2 + 2.4270635505602404E-14 * P ^ 4 * T ^ 2 _
                            - 5.572474657157286E-06 * T ^ 3 - 6.442552631438173E-08 * P * T ^ 3 - 1.4487615862560222E-10 * P ^ 2 * T ^ 3 _
                            - 7.834338027827969E-14 * P ^ 3 * T ^ 3 + 1.463986031581707E-08 * T ^ 4 + 1.0861246885216973E-10 * P * T ^ 4 _
                            + 1.1693383519981454E-13 * P ^ 2 * T ^ 4 - 2.0669758718293992E-11 * T ^ 5 - 7.281200321610407E-14 * P * T ^ 5 _
                            + 1.2146058250324699E-14 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                P = Util.kPaToPsi(P)
                Return CDec(3994.2765173190796 + 19.8393487602414 * P + 0.03996292296768542 * P ^ 2 _
                            + 3.9813672039716716E-05 * P ^ 3 + 2.0421521354650318E-08 * P ^ 4 + 5.4007352648387445E-12 * P ^ 5 _
                            + 8.113682655422686E-16 * P ^ 6 - 78.65833122436835 * T - 0.32278647299656643 * P * T _
                            - 0.0005092993081933321 * P ^ 2 * T - 3.7244106184892845E-07 * P ^ 3 * T - 1.265766135923379E-10 * P ^ 4 * T _
                            - 1.811322489240483E-14 * P ^ 5 * T + 0.6431575731806817 * T ^ 2 + 0.002085546623926833 * P * T ^ 2 _
                            + 2.417135927105023E-06 * P ^ 2 * T ^ 2 + 1.1574878308311167E-09 * P ^ 3 * T ^ 2 + 1.9913143928904632E-13 * P ^ 4 * T ^ 2 _
                            - 0.0027883131257412275 * T ^ 3 - 6.687704524268639E-06 * P * T ^ 3 - 5.066080964726791E-09 * P ^ 2 * T ^ 3 _
                            - 1.1995422548005508E-12 * P ^ 3 * T ^ 3 + 6.759653030520213E-06 * T ^ 4 + 1.0645038317202008E-08 * P * T ^ 4 _
                            + 3.961672799796118E-12 * P ^ 2 * T ^ 4 - 8.685132346763912E-09 * T ^ 5 - 6.731529192481667E-12 * P * T ^ 5 _
                            + 4.619636170554695E-12 * T ^ 6)
            End If
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Pressures in psi, paired by index with GetDeltaT_Liquid.
        ''' </summary>
        Public Overrides Function GetDeltaP_Liquid() As Decimal()
            Return {2.5D, 3D, 4D, 5D, 6.5D, 8D, 10D, 13D, 16.5D, 20.5D, 26D, 33D, _
                   41.5D, 52.5D, 66.5D, 84.5D, 106.5D, 134.5D, 170.5D, 215.5D, 272D, 344D, 435D, 550D}
        End Function

        ''' <summary>
        ''' Width (K) of the temperature search below saturation at the pressure of the same index.
        ''' </summary>
        Public Overrides Function GetDeltaT_Liquid() As Decimal()
            Return {15D, 18D, 22D, 26D, 31D, 35D, 39D, 44D, 49D, 54D, 60D, 60D, _
                   60D, 60D, 60D, 60D, 60D, 60D, 60D, 60D, 60D, 60D, 60D, 60D}
        End Function

        ''' <summary>
        ''' R22 is a single-component fluid, so the liquid and gas saturation pressures are the same.
        ''' </summary>
        Public Overrides Function PSatLiquid(ByVal T As Decimal) As Decimal
            Return PSatGas(T)
        End Function

        ''' <summary>
        ''' Liquid enthalpy (kJ/kg). P in kPa, T in K; Decimal.MaxValue when an input is invalid or P is
        ''' outside the liquid ranges.
        ''' </summary>
        Public Overrides Function EnthalpyLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P >= LiquidValidityRange.LowerBounds And P <= LiquidValidityRange.UpperBounds Then
                P = Util.kPaToPsi(P)
                Return CDec(-3850.3305858733484 + 3.406631731409917 * P + 0.09851067109294699 * P ^ 2 _
                            + 0.0001002889460907957 * P ^ 3 - 1.2845486070952214E-08 * P ^ 4 - 2.57060326364107E-11 * P ^ 5 _
                            - 7.165870887010386E-15 * P ^ 6 + 110.06274511495815 * T + 0.0010299202337819046 * P * T _
                            - 0.0012908062818784022 * P ^ 2 * T - 7.596207331061274E-07 * P ^ 3 * T + 2.917030640756085E-10 * P ^ 4 * T _
                            + 1.3916058795882995E-13 * P ^ 5 * T - 1.3064541779791148 * T ^ 2 - 0.0007684603826682776 * P * T ^ 2 _
                            + 5.641231638487931E-06 * P ^ 2 * T ^ 2 + 1.1336090204595503E-09 * P ^ 3 * T ^ 2 - 9.916171610013795E-13 * P ^ 4 * T ^ 2 _
                            + 0.008309123487483099 * T ^ 3 + 7.035925005132642E-06 * P * T ^ 3 - 8.417097081904527E-09 * P ^ 2 * T ^ 3 _
                            + 1.2005125925909521E-12 * P ^ 3 * T ^ 3 - 2.9619283297646456E-05 * T ^ 4 - 2.398898900314056E-08 * P * T ^ 4 _
                            + 8.080975389741326E-13 * P ^ 2 * T ^ 4 + 5.6110045794524086E-08 * T ^ 5 + 2.8810415174635782E-11 * P * T ^ 5 _
                            - 4.4089560218447754E-11 * T ^ 6)
            End If
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Liquid viscosity (µPa s). P in kPa, T in K; Decimal.MaxValue when an input is invalid or P is
        ''' outside the liquid ranges.
        ''' </summary>
        Public Overrides Function ViscosityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P >= LiquidValidityRange.LowerBounds And P <= LiquidValidityRange.UpperBounds Then
                P = Util.kPaToPsi(P)
                Return CDec(147172.5246827839 + 248.68938114634676 * P + 0.34132542440814295 * P ^ 2 _
                            + 0.0003859437279415393 * P ^ 3 + 2.975863612141072E-07 * P ^ 4 + 9.466736156114266E-11 * P ^ 5 _
                            + 1.39749542344272E-14 * P ^ 6 - 3347.647570338262 * T - 5.453467751885855 * P * T _
                            - 0.006427316336148011 * P ^ 2 * T - 5.4888072245189074E-06 * P ^ 3 * T - 2.6150697457877793E-09 * P ^ 4 * T _
                            - 4.1634152852800725E-13 * P ^ 5 * T + 32.528113693834875 * T ^ 2 + 0.04776493686518749 * P * T ^ 2 _
                            + 4.4680831797779796E-05 * P ^ 2 * T ^ 2 + 2.5325875413123718E-08 * P ^ 3 * T ^ 2 + 5.705564649244293E-12 * P ^ 4 * T ^ 2 _
                            - 0.17141347124656497 * T ^ 3 - 0.0002087569060297774 * P * T ^ 3 - 1.3610846179231565E-07 * P ^ 2 * T ^ 3 _
                            - 3.817431047373689E-11 * P ^ 3 * T ^ 3 + 0.0005143388334701943 * T ^ 4 + 4.550353113946903E-07 * P * T ^ 4 _
                            + 1.5351872848083005E-10 * P ^ 2 * T ^ 4 - 8.307128273437019E-07 * T ^ 5 - 3.9556342550269387E-10 * P * T ^ 5 _
                            + 5.62997022070791E-10 * T ^ 6)
            End If
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Liquid entropy (kJ/(kg K)). P in kPa, T in K; Decimal.MaxValue when an input is invalid or P is
        ''' outside the liquid ranges.
        ''' </summary>
        Public Overrides Function EntropyLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P >= LiquidValidityRange.LowerBounds And P <= LiquidValidityRange.UpperBounds Then
                P = Util.kPaToPsi(P)
                Return CDec(-11.87943640163115 + 0.0071634439377782685 * P + 0.0002662317961259573 * P ^ 2 _
                            + 2.7138041584922095E-07 * P ^ 3 - 3.8255036617655805E-11 * P ^ 4 - 7.193605605499413E-14 * P ^ 5 _
                            - 1.991611315566704E-17 * P ^ 6 + 0.326219962773012 * T + 5.1634963408556234E-05 * P * T _
                            - 3.466168207517089E-06 * P ^ 2 * T - 2.026962200319385E-09 * P ^ 3 * T + 8.30179250452983E-13 * P ^ 4 * T _
                            + 3.8844127234508416E-16 * P ^ 5 * T - 0.0037640191525482 * T ^ 2 - 2.546862515667226E-06 * P * T ^ 2 _
                            + 1.4953783057779545E-08 * P ^ 2 * T ^ 2 + 2.82969604070602E-12 * P ^ 3 * T ^ 2 - 2.7926075297149474E-15 * P ^ 4 * T ^ 2 _
                            + 2.3665930594244765E-05 * T ^ 3 + 2.1268840683495547E-08 * P * T ^ 3 - 2.148367552732036E-11 * P ^ 2 * T ^ 3 _
                            + 3.7427787684795115E-15 * P ^ 3 * T ^ 3 - 8.385625193315695E-08 * T ^ 4 - 7.020932535123247E-11 * P * T ^ 4 _
                            + 3.7195955079311914E-16 * P ^ 2 * T ^ 4 + 1.5823409631766258E-10 * T ^ 5 + 8.296138855780834E-14 * P * T ^ 5 _
                            - 1.2398503685807344E-13 * T ^ 6)
            End If
            Return Decimal.MaxValue
        End Function

    End Class
End Namespace
