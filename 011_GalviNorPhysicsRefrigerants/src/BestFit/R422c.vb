Option Strict On

Namespace BestFit
    ''' <summary>
    ''' R-422C (R-125/R-134a/R-600a 82/15/3 by mass) properties as polynomials in P (kPa) and T (K),
    ''' the blend taken as one fluid with the mean of its bubble and dew points. Gas properties take
    ''' one of three pressure bands, liquid properties one band. Enthalpy in kJ/kg and entropy in
    ''' kJ/(kg K) with h = 200 and s = 1 for saturated liquid at 0 °C (IIR); density kg/m³, viscosity
    ''' µPa s, conductivity W/(m K). Decimal.MaxValue marks an invalid input or a P outside the ranges.
    ''' The fits come from published data: the components' critical points, acentric factors and
    ''' ideal-gas heat capacities mixed by Kay's rule, the normal boiling point (Peng-Robinson
    ''' equation of state calibrated on it), Chung and Jossi-Stiel-Thodos for gas transport, Andrade
    ''' and Sato-Riedel for the liquid.
    ''' </summary>
    Public Class R422c
        Inherits ARefrigerantBestFit

        Private Shared mobjInstance As R422c

        ''' <summary>
        ''' Private, so Calculate is the only way to obtain an instance.
        ''' </summary>
        Private Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates the single instance on first call and returns that same instance afterwards.
        ''' </summary>
        Public Shared Function Calculate() As R422c
            If mobjInstance Is Nothing Then mobjInstance = New R422c()
            Return mobjInstance
        End Function

#Region "Properties"
        Public Overrides ReadOnly Property MolarMass As Decimal
            Get
                Return 113.4D
            End Get
        End Property
        Public Overrides ReadOnly Property GasTMax As Decimal
            Get
                Return 341D
            End Get
        End Property
        Public Overrides ReadOnly Property GasTMin As Decimal
            Get
                Return 197.1D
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
                Return New ZBrentBounds(Util.PsiTokPa(60D), Util.PsiTokPa(200D))
            End Get
        End Property
        Public Overrides ReadOnly Property GasValidityRange3 As ZBrentBounds
            Get
                Return New ZBrentBounds(Util.PsiTokPa(200D), Util.PsiTokPa(450D))
            End Get
        End Property
        Public Overrides ReadOnly Property LiquidTMax As Decimal
            Get
                Return 341D
            End Get
        End Property
        Public Overrides ReadOnly Property LiquidTMin As Decimal
            Get
                Return 167D
            End Get
        End Property
        Public Overrides ReadOnly Property LiquidValidityRange As ZBrentBounds
            Get
                Return New ZBrentBounds(Util.PsiTokPa(2.5D), Util.PsiTokPa(450D))
            End Get
        End Property
#End Region

#Region "Gas"
        ''' <summary>
        ''' Pressures in psi, paired by index with GetDeltaT_Gas.
        ''' </summary>
        Public Overrides Function GetDeltaP_Gas() As Decimal()
            Return {2.5D, 3D, 4D, 5D, 6D, 7.5D, 9.5D, 12D, 15D, 19D, 24D, 30D, _
                   37.5D, 47D, 59D, 74D, 92.5D, 116D, 145.5D, 182.5D, 228.5D, 286.5D, 359D, 450D}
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
            Return CDec(551.554548830624 + 17.658211446018594 * T + 0.2143252647636785 * T ^ 2 _
                        + 0.0011352114079480244 * T ^ 3 + 1.921883079650553E-06 * T ^ 4 + 5.901684901441217E-10 * T ^ 5 _
                        + 3.280470248115461E-11 * T ^ 6 + 7.587519310179182E-14 * T ^ 7 - 2.674782289141036E-16 * T ^ 8)
        End Function

        ''' <summary>
        ''' Gas thermal conductivity (W/(m K)). P in kPa, T in K; Decimal.MaxValue when an input is invalid or P is
        ''' outside the gas ranges.
        ''' </summary>
        Public Overrides Function ConductivityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                Return CDec(0.00038545967270729904 + 7.149553974388998E-06 * P + 1.3824254638256844E-08 * P ^ 2 _
                            + 8.482798089718302E-12 * P ^ 3 + 2.21876857625769E-15 * P ^ 4 + 2.268413056366561E-19 * P ^ 5 _
                            + 1.32312384408177E-23 * P ^ 6 + 1.278552934122401E-05 * T - 8.614798603135786E-08 * P * T _
                            - 1.665790903123335E-10 * P ^ 2 * T - 8.097639110074458E-14 * P ^ 3 * T - 1.463172371252054E-17 * P ^ 4 * T _
                            - 7.786762404733688E-22 * P ^ 5 * T + 6.96915673739747E-08 * T ^ 2 + 5.221865485292113E-10 * P * T ^ 2 _
                            + 7.837152959096218E-13 * P ^ 2 * T ^ 2 + 2.616180994101974E-16 * P ^ 3 * T ^ 2 + 2.427968370927502E-20 * P ^ 4 * T ^ 2 _
                            + 3.3627929748192096E-10 * T ^ 3 - 1.7091256505873188E-12 * P * T ^ 3 - 1.6806394210277835E-15 * P ^ 2 * T ^ 3 _
                            - 2.8505729455441384E-19 * P ^ 3 * T ^ 3 - 9.373473994152685E-13 * T ^ 4 + 2.8933782230536017E-15 * P * T ^ 4 _
                            + 1.3742297005742914E-18 * P ^ 2 * T ^ 4 + 9.799407810031234E-16 * T ^ 5 - 1.992313430893367E-18 * P * T ^ 5 _
                            - 3.364865429712022E-19 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                Return CDec(0.01965480694834924 + 5.607146644301044E-05 * P + 5.1579039199919294E-08 * P ^ 2 _
                            + 1.7784709125841843E-11 * P ^ 3 + 2.5153569275178855E-15 * P ^ 4 + 1.636390536777806E-19 * P ^ 5 _
                            + 3.926806619061669E-24 * P ^ 6 - 0.0004230721049266796 * T - 9.629486648379655E-07 * P * T _
                            - 6.764595061244554E-10 * P ^ 2 * T - 1.695112464173553E-13 * P ^ 3 * T - 1.594676184768927E-17 * P ^ 4 * T _
                            - 5.227511002593792E-22 * P ^ 5 * T + 4.128505877435599E-06 * T ^ 2 + 6.7318615800949764E-09 * P * T ^ 2 _
                            + 3.3428812304702564E-12 * P ^ 2 * T ^ 2 + 5.405519307992588E-16 * P ^ 3 * T ^ 2 + 2.5353626343013316E-20 * P ^ 4 * T ^ 2 _
                            - 1.9582632282530016E-08 * T ^ 3 - 2.3449881385362053E-11 * P * T ^ 3 - 7.343379418104824E-15 * P ^ 2 * T ^ 3 _
                            - 5.759367216590677E-19 * P ^ 3 * T ^ 3 + 5.340970360074108E-11 * T ^ 4 + 4.055347470939084E-14 * P * T ^ 4 _
                            + 6.038647715120373E-18 * P ^ 2 * T ^ 4 - 7.721472713437871E-14 * T ^ 5 - 2.783485997406212E-17 * P * T ^ 5 _
                            + 4.6037329808021385E-17 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                Return CDec(2.8001423662939806 + 0.0025421337395768397 * P + 9.093744181449278E-07 * P ^ 2 _
                            + 1.5516369398169388E-10 * P ^ 3 + 1.321091040192762E-14 * P ^ 4 + 5.73114989035124E-19 * P ^ 5 _
                            + 1.3137814542886438E-23 * P ^ 6 - 0.057283498829508374 * T - 4.2680318553195755E-05 * P * T _
                            - 1.189605973947113E-08 * P ^ 2 * T - 1.4863095719202476E-12 * P ^ 3 * T - 8.389793846522965E-17 * P ^ 4 * T _
                            - 1.92386302562662E-21 * P ^ 5 * T + 0.0004859431994716771 * T ^ 2 + 2.845852711815141E-07 * P * T ^ 2 _
                            + 5.7994193252336275E-11 * P ^ 2 * T ^ 2 + 4.734023377848937E-15 * P ^ 3 * T ^ 2 + 1.3441562620907093E-19 * P ^ 4 * T ^ 2 _
                            - 2.183844914831024E-06 * T ^ 3 - 9.417591220715875E-10 * P * T ^ 3 - 1.2492999417695187E-13 * P ^ 2 * T ^ 3 _
                            - 5.023499974982317E-18 * P ^ 3 * T ^ 3 + 5.48671858967543E-09 * T ^ 4 + 1.5470394100865242E-12 * P * T ^ 4 _
                            + 1.0042468990172577E-16 * P ^ 2 * T ^ 4 - 7.303755087138537E-12 * T ^ 5 - 1.0096492392798482E-15 * P * T ^ 5 _
                            + 4.02414734180404E-15 * T ^ 6)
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
                Return CDec(2.056978721828964 + 0.35596895667860706 * P + 0.0006608825404896114 * P ^ 2 _
                            + 3.846778036177882E-07 * P ^ 3 + 9.500270412786384E-11 * P ^ 4 + 9.102242382391833E-15 * P ^ 5 _
                            - 3.9725994252167673E-19 * P ^ 6 - 0.05044809883724884 * T - 0.0037575866724459533 * P * T _
                            - 7.615505725153971E-06 * P ^ 2 * T - 3.5646162120683435E-09 * P ^ 3 * T - 6.108147921859357E-13 * P ^ 4 * T _
                            - 2.753982251358904E-17 * P ^ 5 * T + 0.0005075321789025076 * T ^ 2 + 2.064836676872252E-05 * P * T ^ 2 _
                            + 3.4290669717337694E-08 * P ^ 2 * T ^ 2 + 1.1168876386907496E-11 * P ^ 3 * T ^ 2 + 9.837717484794078E-16 * P ^ 4 * T ^ 2 _
                            - 2.6851525538059945E-06 * T ^ 3 - 6.25456794840394E-08 * P * T ^ 3 - 7.049307465266688E-11 * P ^ 2 * T ^ 3 _
                            - 1.1794147599534831E-14 * P ^ 3 * T ^ 3 + 7.889792464658172E-09 * T ^ 4 + 9.931739802932709E-11 * P * T ^ 4 _
                            + 5.534685324639181E-14 * P ^ 2 * T ^ 4 - 1.2221845105096607E-11 * T ^ 5 - 6.474089653259034E-14 * P * T ^ 5 _
                            + 7.80582227991922E-15 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                Return CDec(385.71389021749025 + 2.1211366893272996 * P + 0.0021865699939544046 * P ^ 2 _
                            + 7.414682082699296E-07 * P ^ 3 + 9.982576290186184E-11 * P ^ 4 + 6.356737932475628E-15 * P ^ 5 _
                            + 1.46073517237381E-19 * P ^ 6 - 9.703103067609483 * T - 0.03542697931029975 * P * T _
                            - 2.787490082666662E-05 * P ^ 2 * T - 6.903620297297822E-09 * P ^ 3 * T - 6.234514944891591E-13 * P ^ 4 * T _
                            - 1.9992027941583847E-17 * P ^ 5 * T + 0.09757953815523139 * T ^ 2 + 0.0002444359690950771 * P * T ^ 2 _
                            + 1.3433492219429745E-07 * P ^ 2 * T ^ 2 + 2.154104805575093E-11 * P ^ 3 * T ^ 2 + 9.762856982751005E-16 * P ^ 4 * T ^ 2 _
                            - 0.000506709296612558 * T ^ 3 - 8.424727169815114E-07 * P * T ^ 3 - 2.884758683363474E-10 * P ^ 2 * T ^ 3 _
                            - 2.248908822188964E-14 * P ^ 3 * T ^ 3 + 1.441622004222685E-06 * T ^ 4 + 1.441990874338317E-09 * P * T ^ 4 _
                            + 2.3232306699502E-13 * P ^ 2 * T ^ 4 - 2.1398298237530116E-09 * T ^ 5 - 9.79414288272492E-13 * P * T ^ 5 _
                            + 1.2987800188998524E-12 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                Return CDec(48773.105101332294 + 65.85562067299381 * P + 0.026921955905423147 * P ^ 2 _
                            + 4.579746857143421E-06 * P ^ 3 + 3.598436366010083E-10 * P ^ 4 + 1.4077621388587263E-14 * P ^ 5 _
                            + 2.4543146289055007E-19 * P ^ 6 - 1075.693009849538 * T - 1.1164098240755065 * P * T _
                            - 0.00034573980624757724 * P ^ 2 * T - 4.2553740213066944E-08 * P ^ 3 * T - 2.2129128911751244E-12 * P ^ 4 * T _
                            - 4.4108749184902604E-17 * P ^ 5 * T + 9.668069708725275 * T ^ 2 + 0.007476490052958861 * P * T ^ 2 _
                            + 1.6523083630228038E-06 * P ^ 2 * T ^ 2 + 1.3152001934999195E-10 * P ^ 3 * T ^ 2 + 3.4091449223332813E-15 * P ^ 4 * T ^ 2 _
                            - 0.04544782447890644 * T ^ 3 - 2.4731011070695546E-05 * P * T ^ 3 - 3.48519507127353E-09 * P ^ 2 * T ^ 3 _
                            - 1.3527450811473848E-13 * P ^ 3 * T ^ 3 + 0.00011810653921771954 * T ^ 4 + 4.044966426150572E-08 * P * T ^ 4 _
                            + 2.739893260761545E-12 * P ^ 2 * T ^ 4 - 1.611724703694856E-07 * T ^ 5 - 2.6199323062736283E-11 * P * T ^ 5 _
                            + 9.037308554313463E-11 * T ^ 6)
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
                Return CDec(194.9119692524547 - 0.1534406787229775 * P - 0.00021943940310751353 * P ^ 2 _
                            - 1.0737973112162918E-07 * P ^ 3 - 2.588105467735913E-11 * P ^ 4 - 1.4916515394231739E-15 * P ^ 5 _
                            - 5.63819501830579E-20 * P ^ 6 + 0.4496665581653073 * T + 0.0018580364875959352 * P * T _
                            + 2.6363960102369304E-06 * P ^ 2 * T + 1.026402290098453E-09 * P ^ 3 * T + 1.6760697044635086E-13 * P ^ 4 * T _
                            + 4.9620129099447446E-18 * P ^ 5 * T - 9.187028355914491E-05 * T ^ 2 - 1.0789609869192219E-05 * P * T ^ 2 _
                            - 1.224848183422023E-08 * P ^ 2 * T ^ 2 - 3.306934109550149E-12 * P ^ 3 * T ^ 2 - 2.721173913865653E-16 * P ^ 4 * T ^ 2 _
                            + 4.605566731949807E-06 * T ^ 3 + 3.387923967272748E-08 * P * T ^ 3 + 2.5841288220665623E-11 * P ^ 2 * T ^ 3 _
                            + 3.5818363238746415E-15 * P ^ 3 * T ^ 3 - 1.3302544875839105E-08 * T ^ 4 - 5.525639002191185E-11 * P * T ^ 4 _
                            - 2.0759271905786566E-14 * P ^ 2 * T ^ 4 + 2.0182910154029035E-11 * T ^ 5 + 3.679573458967386E-14 * P * T ^ 5 _
                            - 1.2649659182123904E-14 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                Return CDec(-73.87168716108826 - 0.7871827080504625 * P - 0.0006160288874424711 * P ^ 2 _
                            - 1.7681719332489023E-07 * P ^ 3 - 2.1351637139073076E-11 * P ^ 4 - 1.2590585902133358E-15 * P ^ 5 _
                            - 2.546594821028712E-20 * P ^ 6 + 6.424689793023059 * T + 0.012860849787064116 * P * T _
                            + 7.822120457504384E-06 * P ^ 2 * T + 1.6514565162398003E-09 * P ^ 3 * T + 1.3408858554316464E-13 * P ^ 4 * T _
                            + 3.956664302021059E-18 * P ^ 5 * T - 0.054659184615558874 * T ^ 2 - 8.636522545357084E-05 * P * T ^ 2 _
                            - 3.747520475842939E-08 * P ^ 2 * T ^ 2 - 5.163580853619407E-12 * P ^ 3 * T ^ 2 - 2.1085167166357612E-16 * P ^ 4 * T ^ 2 _
                            + 0.00026688326685939183 * T ^ 3 + 2.9081416937109056E-07 * P * T ^ 3 + 7.999178813881021E-11 * P ^ 2 * T ^ 3 _
                            + 5.398327508563995E-15 * P ^ 3 * T ^ 3 - 7.136525452947732E-07 * T ^ 4 - 4.879536158937105E-10 * P * T ^ 4 _
                            - 6.405978018751617E-14 * P ^ 2 * T ^ 4 + 1.0060738618289262E-09 * T ^ 5 + 3.257889296945969E-13 * P * T ^ 5 _
                            - 5.847079418020288E-13 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                Return CDec(-24580.851056157768 - 21.051874437928234 * P - 0.006877894211128931 * P ^ 2 _
                            - 1.0352286120152384E-06 * P ^ 3 - 7.674513139166628E-11 * P ^ 4 - 2.969869279343633E-15 * P ^ 5 _
                            - 6.041737425472018E-20 * P ^ 6 + 498.8962145786721 * T + 0.34497900848125707 * P * T _
                            + 8.740532290177225E-05 * P ^ 2 * T + 9.642273372935389E-09 * P ^ 3 * T + 4.769330727291619E-13 * P ^ 4 * T _
                            + 9.703485890922674E-18 * P ^ 5 * T - 4.150368020632904 * T ^ 2 - 0.0022455901478938504 * P * T ^ 2 _
                            - 4.143440674589051E-07 * P ^ 2 * T ^ 2 - 2.9905707628897594E-11 * P ^ 3 * T ^ 2 - 7.463272114016568E-16 * P ^ 4 * T ^ 2 _
                            + 0.018305704108111977 * T ^ 3 + 7.254671744377369E-06 * P * T ^ 3 + 8.68784831366421E-10 * P ^ 2 * T ^ 3 _
                            + 3.0922923610477436E-14 * P ^ 3 * T ^ 3 - 4.508272084949522E-05 * T ^ 4 - 1.1635283486066406E-08 * P * T ^ 4 _
                            - 6.803142613034002E-13 * P ^ 2 * T ^ 4 + 5.8792409631448176E-08 * T ^ 5 + 7.41511798966637E-12 * P * T ^ 5 _
                            - 3.1722788320856524E-11 * T ^ 6)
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
                Return CDec(5.290024851815 + 0.0020868247023268912 * P + 7.530002603558954E-05 * P ^ 2 _
                            - 3.3363136735346916E-07 * P ^ 3 + 1.2245353911561809E-09 * P ^ 4 - 2.1084429000313144E-12 * P ^ 5 _
                            + 1.4330361631089785E-15 * P ^ 6 - 0.09727214570867176 * T - 0.00015830871971315747 * P * T _
                            - 3.334947400282734E-07 * P ^ 2 * T - 1.2732691572192294E-10 * P ^ 3 * T - 3.01954083478504E-13 * P ^ 4 * T _
                            + 2.8339819232587597E-16 * P ^ 5 * T + 0.000967334418908099 * T ^ 2 + 1.360155195592856E-06 * P * T ^ 2 _
                            + 1.871218610511522E-09 * P ^ 2 * T ^ 2 + 8.075995383150962E-13 * P ^ 3 * T ^ 2 - 1.1718539731624149E-17 * P ^ 4 * T ^ 2 _
                            - 4.899165523371355E-06 * T ^ 3 - 5.630867334075089E-09 * P * T ^ 3 - 4.794617663638254E-12 * P ^ 2 * T ^ 3 _
                            - 8.706667036934581E-16 * P ^ 3 * T ^ 3 + 1.3822492880804544E-08 * T ^ 4 + 1.1380653329573698E-11 * P * T ^ 4 _
                            + 4.48299607466121E-15 * P ^ 2 * T ^ 4 - 2.067616487334311E-11 * T ^ 5 - 9.008283227263337E-15 * P * T ^ 5 _
                            + 1.28223462264504E-14 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                Return CDec(-0.7218912667021867 - 0.003939310871328898 * P - 1.3799567809818393E-06 * P ^ 2 _
                            - 1.6042949485402568E-09 * P ^ 3 + 6.128088758104383E-13 * P ^ 4 - 2.5775422990113283E-16 * P ^ 5 _
                            + 3.996861430461367E-20 * P ^ 6 + 0.0342162792103631 * T + 5.3881098579194E-05 * P * T _
                            + 2.8867073707763843E-08 * P ^ 2 * T + 5.5516683482399064E-12 * P ^ 3 * T + 4.1615031988728155E-16 * P ^ 4 * T _
                            + 1.4193771513990254E-20 * P ^ 5 * T - 0.0002591063488453932 * T ^ 2 - 3.527185495771017E-07 * P * T ^ 2 _
                            - 1.3677346219681078E-10 * P ^ 2 * T ^ 2 - 1.7239982909923514E-14 * P ^ 3 * T ^ 2 - 6.679565624212759E-19 * P ^ 4 * T ^ 2 _
                            + 1.1759514694434E-06 * T ^ 3 + 1.160840335654332E-09 * P * T ^ 3 + 2.887058129168033E-13 * P ^ 2 * T ^ 3 _
                            + 1.795049791643941E-17 * P ^ 3 * T ^ 3 - 3.0344213806824516E-09 * T ^ 4 - 1.9097045625780903E-12 * P * T ^ 4 _
                            - 2.2880743729355967E-16 * P ^ 2 * T ^ 4 + 4.169212923669017E-12 * T ^ 5 + 1.2534355522142715E-15 * P * T ^ 5 _
                            - 2.3741196932125982E-15 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                Return CDec(-77.32280381462994 - 0.06618828392451102 * P - 2.0804265028812094E-05 * P ^ 2 _
                            - 3.0947613041629967E-09 * P ^ 3 - 2.065156044379015E-13 * P ^ 4 - 1.0399585838391889E-17 * P ^ 5 _
                            - 4.582749110334345E-23 * P ^ 6 + 1.5683882577980488 * T + 0.0010733367283031446 * P * T _
                            + 2.642095129021854E-07 * P ^ 2 * T + 2.8229340183835572E-11 * P ^ 3 * T + 1.3656711756912723E-15 * P ^ 4 * T _
                            + 2.746223632497709E-20 * P ^ 5 * T - 0.012978999908054617 * T ^ 2 - 6.938833668490227E-06 * P * T ^ 2 _
                            - 1.244946672185278E-09 * P ^ 2 * T ^ 2 - 8.724935891460905E-14 * P ^ 3 * T ^ 2 - 2.1335303223069895E-18 * P ^ 4 * T ^ 2 _
                            + 5.699814960838879E-05 * T ^ 3 + 2.2274649228841617E-08 * P * T ^ 3 + 2.5961908342925867E-12 * P ^ 2 * T ^ 3 _
                            + 8.992834851959104E-17 * P ^ 3 * T ^ 3 - 1.3980107307680235E-07 * T ^ 4 - 3.5515238419664553E-11 * P * T ^ 4 _
                            - 2.0229790382327013E-15 * P ^ 2 * T ^ 4 + 1.815640654800291E-10 * T ^ 5 + 2.2510584215762494E-14 * P * T ^ 5 _
                            - 9.756216805084179E-14 * T ^ 6)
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
                Return CDec(1.5155821426642342 + 0.006033021010603263 * P + 1.134334098070555E-05 * P ^ 2 _
                            + 6.5635536658389785E-09 * P ^ 3 + 1.8267342989089616E-12 * P ^ 4 + 1.7239766440232545E-16 * P ^ 5 _
                            + 3.9895173243843917E-22 * P ^ 6 - 0.0074852414963571924 * T - 9.231259934963522E-05 * P * T _
                            - 1.4420321335535162E-07 * P ^ 2 * T - 6.445750903970948E-11 * P ^ 3 * T - 1.211515977437218E-14 * P ^ 4 * T _
                            - 5.571343824421474E-19 * P ^ 5 * T + 6.578193997903462E-05 * T ^ 2 + 5.963876385366882E-07 * P * T ^ 2 _
                            + 6.994264586035578E-10 * P ^ 2 * T ^ 2 + 2.1270722415553798E-13 * P ^ 3 * T ^ 2 + 2.0103075454348093E-17 * P ^ 4 * T ^ 2 _
                            - 3.2743965716524427E-07 * T ^ 3 - 1.9829130346743656E-09 * P * T ^ 3 - 1.5264944766288382E-12 * P ^ 2 * T ^ 3 _
                            - 2.35383515331587E-16 * P ^ 3 * T ^ 3 + 9.260503242848277E-10 * T ^ 4 + 3.35053143436321E-12 * P * T ^ 4 _
                            + 1.260661965148151E-15 * P ^ 2 * T ^ 4 - 1.3946945050189817E-12 * T ^ 5 - 2.285997421528859E-15 * P * T ^ 5 _
                            + 8.709599888734741E-16 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                Return CDec(28.264588198105958 + 0.06209376390509101 * P + 4.765337517133818E-05 * P ^ 2 _
                            + 1.4839999527451581E-08 * P ^ 3 + 2.0841015859534587E-12 * P ^ 4 + 1.441938498837034E-16 * P ^ 5 _
                            + 3.8435919219335135E-21 * P ^ 6 - 0.5921678591025239 * T - 0.0010703167320270791 * P * T _
                            - 6.286413344866714E-07 * P ^ 2 * T - 1.4313100593888487E-10 * P ^ 3 * T - 1.3406944832153892E-14 * P ^ 4 * T _
                            - 4.667178720977553E-19 * P ^ 5 * T + 0.005337409873698013 * T ^ 2 + 7.357519727195148E-06 * P * T ^ 2 _
                            + 3.105680612601383E-09 * P ^ 2 * T ^ 2 + 4.606730475539128E-13 * P ^ 3 * T ^ 2 + 2.1590145876998237E-17 * P ^ 4 * T ^ 2 _
                            - 2.5427870441152803E-05 * T ^ 3 - 2.514838543837146E-08 * P * T ^ 3 - 6.8038527114994005E-12 * P ^ 2 * T ^ 3 _
                            - 4.945442245959425E-16 * P ^ 3 * T ^ 3 + 6.751155402076083E-08 * T ^ 4 + 4.2710521558801524E-11 * P * T ^ 4 _
                            + 5.575161128669968E-15 * P ^ 2 * T ^ 4 - 9.47357315408852E-11 * T ^ 5 - 2.8832076180864115E-14 * P * T ^ 5 _
                            + 5.4912478144852146E-14 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                Return CDec(6292.283773741983 + 4.746554672406827 * P + 0.0014799085539141145 * P ^ 2 _
                            + 2.4096946345310363E-07 * P ^ 3 + 2.2288835593649606E-11 * P ^ 4 + 1.1808109107401655E-15 * P ^ 5 _
                            + 4.5901874107472413E-20 * P ^ 6 - 124.47414485932948 * T - 0.07794882843691484 * P * T _
                            - 1.9317866190938937E-05 * P ^ 2 * T - 2.361498602540293E-09 * P ^ 3 * T - 1.4803359624987389E-13 * P ^ 4 * T _
                            - 4.574278907150324E-18 * P ^ 5 * T + 1.022723354336754 * T ^ 2 + 0.000510093009571457 * P * T ^ 2 _
                            + 9.434584187134244E-08 * P ^ 2 * T ^ 2 + 7.721520876242653E-12 * P ^ 3 * T ^ 2 + 2.537490603572777E-16 * P ^ 4 * T ^ 2 _
                            - 0.004465963702808242 * T ^ 3 - 1.6629984403009922E-06 * P * T ^ 3 - 2.0442960758673454E-10 * P ^ 2 * T ^ 3 _
                            - 8.475479850093461E-15 * P ^ 3 * T ^ 3 + 1.0930558854448824E-05 * T ^ 4 + 2.701852859623821E-09 * P * T ^ 4 _
                            + 1.660865905649906E-13 * P ^ 2 * T ^ 4 - 1.4217308875792935E-08 * T ^ 5 - 1.750997791384427E-12 * P * T ^ 5 _
                            + 7.678527826887126E-12 * T ^ 6)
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
                Return CDec(1.4714999045044608 + 0.003829445645723521 * P + 9.55735560618312E-06 * P ^ 2 _
                            + 7.158132487008463E-09 * P ^ 3 + 2.0380822906720432E-12 * P ^ 4 + 3.295486992570344E-16 * P ^ 5 _
                            - 1.605481229161502E-20 * P ^ 6 + 0.02564188555737121 * T - 4.835464757518778E-05 * P * T _
                            - 1.1491161678263638E-07 * P ^ 2 * T - 6.784983946954966E-11 * P ^ 3 * T - 1.3632527004325363E-14 * P ^ 4 * T _
                            - 9.939515326028574E-19 * P ^ 5 * T + 9.018119212038122E-05 * T ^ 2 + 3.0304379063800044E-07 * P * T ^ 2 _
                            + 5.450711269007411E-10 * P ^ 2 * T ^ 2 + 2.1869128637465711E-13 * P ^ 3 * T ^ 2 + 2.2812988722017473E-17 * P ^ 4 * T ^ 2 _
                            - 1.4298753064481413E-07 * T ^ 3 - 1.018080367201143E-09 * P * T ^ 3 - 1.1818777539802474E-12 * P ^ 2 * T ^ 3 _
                            - 2.383926916978395E-16 * P ^ 3 * T ^ 3 - 8.247878074400658E-11 * T ^ 4 + 1.7611545750854345E-12 * P * T ^ 4 _
                            + 9.777734055120187E-16 * P ^ 2 * T ^ 4 + 3.6340858452665446E-13 * T ^ 5 - 1.235453825282774E-15 * P * T ^ 5 _
                            - 2.3041580732070056E-16 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                Return CDec(21.49786184729558 + 0.05078783726091728 * P + 4.927788511609349E-05 * P ^ 2 _
                            + 1.9145697628440873E-08 * P ^ 3 + 3.0810381847075224E-12 * P ^ 4 + 2.2191784846721019E-16 * P ^ 5 _
                            + 6.0710955583631646E-21 * P ^ 6 - 0.42178384695833043 * T - 0.0009010077236890034 * P * T _
                            - 6.616523816475043E-07 * P ^ 2 * T - 1.8522706774051544E-10 * P ^ 3 * T - 1.966969160369329E-14 * P ^ 4 * T _
                            - 7.151557426790328E-19 * P ^ 5 * T + 0.004224249965337821 * T ^ 2 + 6.421962044808657E-06 * P * T ^ 2 _
                            + 3.3400977561727387E-09 * P ^ 2 * T ^ 2 + 5.992236253723344E-13 * P ^ 3 * T ^ 2 + 3.151860957639427E-17 * P ^ 4 * T ^ 2 _
                            - 2.0345242454374014E-05 * T ^ 3 - 2.2725003738291338E-08 * P * T ^ 3 - 7.477382211238052E-12 * P ^ 2 * T ^ 3 _
                            - 6.471965458013913E-16 * P ^ 3 * T ^ 3 + 5.495709550280594E-08 * T ^ 4 + 3.9854589961116466E-11 * P * T ^ 4 _
                            + 6.253896258908292E-15 * P ^ 2 * T ^ 4 - 7.888101223423843E-11 * T ^ 5 - 2.7711030092461497E-14 * P * T ^ 5 _
                            + 4.6873883763917844E-14 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                Return CDec(4225.889260576003 + 3.6772465980447846 * P + 0.001322629050705564 * P ^ 2 _
                            + 2.3767806879510215E-07 * P ^ 3 + 2.178754143817133E-11 * P ^ 4 + 1.015038614604279E-15 * P ^ 5 _
                            + 2.371291772224696E-20 * P ^ 6 - 85.77959144920337 * T - 0.061948855184223724 * P * T _
                            - 1.7508459284712888E-05 * P ^ 2 * T - 2.307978959728379E-09 * P ^ 3 * T - 1.398951681344736E-13 * P ^ 4 * T _
                            - 3.4072727190251787E-18 * P ^ 5 * T + 0.72377160839954 * T ^ 2 + 0.00041490532569650533 * P * T ^ 2 _
                            + 8.634471770597859E-08 * P ^ 2 * T ^ 2 + 7.44539842565066E-12 * P ^ 3 * T ^ 2 + 2.2617806646174093E-16 * P ^ 4 * T ^ 2 _
                            - 0.0032419356632744723 * T ^ 3 - 1.3804978840814383E-06 * P * T ^ 3 - 1.8809282764441658E-10 * P ^ 2 * T ^ 3 _
                            - 7.994068135652258E-15 * P ^ 3 * T ^ 3 + 8.130202193714964E-06 * T ^ 4 + 2.281841345811506E-09 * P * T ^ 4 _
                            + 1.5283724317991252E-13 * P ^ 2 * T ^ 4 - 1.0818916267390901E-08 * T ^ 5 - 1.4992585877674152E-12 * P * T ^ 5 _
                            + 5.966444784661154E-12 * T ^ 6)
            End If
            Return Decimal.MaxValue
        End Function

#End Region

#Region "Liquid"
        ''' <summary>
        ''' Pressures in psi, paired by index with GetDeltaT_Liquid.
        ''' </summary>
        Public Overrides Function GetDeltaP_Liquid() As Decimal()
            Return {2.5D, 3D, 4D, 5D, 6D, 7.5D, 9.5D, 12D, 15D, 19D, 24D, 30D, _
                   37.5D, 47D, 59D, 74D, 92.5D, 116D, 145.5D, 182.5D, 228.5D, 286.5D, 359D, 450D}
        End Function

        ''' <summary>
        ''' Width (K) of the temperature search below saturation at the pressure of the same index.
        ''' </summary>
        Public Overrides Function GetDeltaT_Liquid() As Decimal()
            Return {30D, 33D, 38D, 41D, 45D, 49D, 50D, 50D, 50D, 50D, 50D, 50D, _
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
            Return CDec(0.19206969352743006 + 9.204209109205866E-05 * P + 3.7119168422341657E-09 * P ^ 2 _
                        + 6.995316177869559E-14 * P ^ 3 + 5.059902278730318E-17 * P ^ 4 - 0.0007751092068738135 * T _
                        - 1.1049977321324379E-06 * P * T - 3.683196846936447E-11 * P ^ 2 * T - 1.7812451881252156E-15 * P ^ 3 * T _
                        + 3.145939583368717E-06 * T ^ 2 + 4.441928472890908E-09 * P * T ^ 2 + 9.802829607302901E-14 * P ^ 2 * T ^ 2 _
                        - 9.25808574600363E-09 * T ^ 3 - 6.008323508061664E-12 * P * T ^ 3 + 8.411917111903919E-12 * T ^ 4)
        End Function

        ''' <summary>
        ''' Liquid density (kg/m³). P in kPa, T in K; Decimal.MaxValue when an input is invalid or P is
        ''' outside the liquid range.
        ''' </summary>
        Public Overrides Function DensityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            Return CDec(1630.7650139446591 + 0.3864384839817974 * P - 8.297721818644394E-05 * P ^ 2 _
                        - 7.116221813327508E-09 * P ^ 3 + 4.0426453504022707E-13 * P ^ 4 - 3.0795871086639104 * T _
                        - 0.004627287246298944 * P * T + 5.563274262065457E-07 * P ^ 2 * T + 1.0441479286557361E-11 * P ^ 3 * T _
                        + 0.015918650170251625 * T ^ 2 + 1.8948780813412762E-05 * P * T ^ 2 - 7.781660290753377E-10 * P ^ 2 * T ^ 2 _
                        - 4.792245323125147E-05 * T ^ 3 - 2.6790750457518657E-08 * P * T ^ 3 + 4.528345410580485E-08 * T ^ 4)
        End Function

        ''' <summary>
        ''' Liquid enthalpy (kJ/kg). P in kPa, T in K; Decimal.MaxValue when an input is invalid or P is
        ''' outside the liquid range.
        ''' </summary>
        Public Overrides Function EnthalpyLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            Return CDec(-168.2859589241988 - 0.26703471281475377 * P - 2.0042739537753724E-05 * P ^ 2 _
                        - 1.1669294588288246E-09 * P ^ 3 - 2.0283785201131987E-13 * P ^ 4 + 2.7435778694779724 * T _
                        + 0.0034085616234284526 * P * T + 2.1073896973169812E-07 * P ^ 2 * T + 1.054970844779111E-11 * P ^ 3 * T _
                        - 0.013162127301765431 * T ^ 2 - 1.4559096776901862E-05 * P * T ^ 2 - 5.563371876528301E-10 * P ^ 2 * T ^ 2 _
                        + 4.1470962065154214E-05 * T ^ 3 + 2.0879396611984916E-08 * P * T ^ 3 - 4.403656752506183E-08 * T ^ 4)
        End Function

        ''' <summary>
        ''' Liquid viscosity (µPa s). P in kPa, T in K; Decimal.MaxValue when an input is invalid or P is
        ''' outside the liquid range.
        ''' </summary>
        Public Overrides Function ViscosityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            Return CDec(196844.66882679297 + 68.09475821348212 * P + 0.010739894374827832 * P ^ 2 _
                        + 7.2104293618692E-07 * P ^ 3 + 1.7131626687421296E-11 * P ^ 4 - 3143.275702981768 * T _
                        - 0.8501080715686689 * P * T - 8.851650494794224E-05 * P ^ 2 * T - 2.9406006914741743E-09 * P ^ 3 * T _
                        + 18.996271750231156 * T ^ 2 + 0.0035251879956737456 * P * T ^ 2 + 1.8178659883305535E-07 * P ^ 2 * T ^ 2 _
                        - 0.051294966741222484 * T ^ 3 - 4.856088045118302E-06 * P * T ^ 3 + 5.20956678987433E-05 * T ^ 4)
        End Function

        ''' <summary>
        ''' Liquid entropy (kJ/(kg K)). P in kPa, T in K; Decimal.MaxValue when an input is invalid or P is
        ''' outside the liquid range.
        ''' </summary>
        Public Overrides Function EntropyLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            Return CDec(-1.5108152029862845 - 0.0008710292208649361 * P - 8.145215968004833E-08 * P ^ 2 _
                        - 5.703973007681648E-12 * P ^ 3 - 6.640993133209158E-16 * P ^ 4 + 0.02227157206562844 * T _
                        + 1.117398164618157E-05 * P * T + 8.200515459995428E-10 * P ^ 2 * T + 4.0717250034813156E-14 * P ^ 3 * T _
                        - 9.728684939060011E-05 * T ^ 2 - 4.8039207137053644E-08 * P * T ^ 2 - 2.0772349440020573E-12 * P ^ 2 * T ^ 2 _
                        + 2.479459579743972E-07 * T ^ 3 + 6.920465285515342E-11 * P * T ^ 3 - 2.457949399668221E-10 * T ^ 4)
        End Function

#End Region

    End Class
End Namespace
