' Evaluates R-422C properties from fitted polynomials and hands out one shared instance through
' Calculate. Each gas method first checks that P and T are valid numbers. It then tests P against
' three kPa bands in order and evaluates that band's polynomial in P and T. The liquid methods
' test one band and evaluate one polynomial, and PSatLiquid reuses the gas saturation curve. An
' invalid input, or a P outside every band, returns Decimal.MaxValue instead of throwing, so
' callers must compare against that value. Option Strict On is why every polynomial, computed in
' Double, is wrapped in an explicit CDec.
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

        ''' <summary>
        ''' The single shared instance. It is Nothing until the first Calculate call. The class
        ''' keeps no other field, so every property and method result depends only on the arguments
        ''' and constants in this file.
        ''' </summary>
        Private Shared mobjInstance As R422c

        ''' <summary>
        ''' Private, so Calculate is the only way to obtain an instance.
        ''' </summary>
        Private Sub New()
            ' Only base construction runs here, because this class has no per-instance data of its
            ' own to set up.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates the single instance on first call and returns that same instance afterwards.
        ''' </summary>
        Public Shared Function Calculate() As R422c
            ' Builds the instance lazily. The first call finds Nothing and creates it, and every
            ' later call skips the assignment and reuses it.
            If mobjInstance Is Nothing Then mobjInstance = New R422c()
            ' Every caller receives the same reference, so two Calculate calls compare equal with
            ' Is.
            Return mobjInstance
        End Function

#Region "Properties"
        ''' <summary>
        ''' A fixed constant read by callers. No method in this class uses it, because each fit
        ''' works directly in P (kPa) and T (K).
        ''' </summary>
        Public Overrides ReadOnly Property MolarMass As Decimal
            Get
                Return 113.4D
            End Get
        End Property
        ''' <summary>
        ''' The gas methods never compare T with GasTMin or GasTMax. A T outside 197.1–341 K still
        ''' evaluates the polynomial, and any enforcement of these limits lies with the caller.
        ''' </summary>
        Public Overrides ReadOnly Property GasTMax As Decimal
            Get
                Return 341D
            End Get
        End Property
        ''' <summary>
        ''' This limit sits 30.1 K above LiquidTMin (167 K), while both phases share the same 341 K
        ''' top.
        ''' </summary>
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
                ' At the standard 6.894757 kPa per psi, this band spans about 17.24–413.69 kPa.
                ' Each read builds a new ZBrentBounds, and a gas method may read up to six of them
                ' per call.
                Return New ZBrentBounds(Util.PsiTokPa(2.5D), Util.PsiTokPa(60D))
            End Get
        End Property
        Public Overrides ReadOnly Property GasValidityRange2 As ZBrentBounds
            Get
                ' This band starts exactly where band 1 ends. Both values come from the same
                ' PsiTokPa(60D) call, so they are equal, and the in-order tests send a P at that
                ' value to band 1.
                Return New ZBrentBounds(Util.PsiTokPa(60D), Util.PsiTokPa(200D))
            End Get
        End Property
        Public Overrides ReadOnly Property GasValidityRange3 As ZBrentBounds
            Get
                ' Spans about 1378.95–3102.64 kPa. Its upper bound is the top of the liquid range
                ' and the last entry of GetDeltaP_Gas, so anything above it is out of range for
                ' every phase.
                Return New ZBrentBounds(Util.PsiTokPa(200D), Util.PsiTokPa(450D))
            End Get
        End Property
        Public Overrides ReadOnly Property LiquidTMax As Decimal
            Get
                ' Same ceiling as GasTMax. Like the gas limits, it is not checked inside the
                ' liquid property methods.
                Return 341D
            End Get
        End Property
        Public Overrides ReadOnly Property LiquidTMin As Decimal
            Get
                ' The liquid methods do not test T against this value. Only P is range-checked.
                Return 167D
            End Get
        End Property
        Public Overrides ReadOnly Property LiquidValidityRange As ZBrentBounds
            Get
                ' One band covering the same 2.5–450 psi as the three gas bands together. The
                ' liquid fits therefore have no band boundaries at 60 or 200 psi.
                Return New ZBrentBounds(Util.PsiTokPa(2.5D), Util.PsiTokPa(450D))
            End Get
        End Property
#End Region

#Region "Gas"
        ''' <summary>
        ''' Pressures in psi, paired by index with GetDeltaT_Gas.
        ''' </summary>
        Public Overrides Function GetDeltaP_Gas() As Decimal()
            ' The 24 pressures run from band 1's lower bound to band 3's upper bound in steps of
            ' roughly 20–33 %. They are in psi, unlike the kPa taken by the property methods.
            Return {2.5D, 3D, 4D, 5D, 6D, 7.5D, 9.5D, 12D, 15D, 19D, 24D, 30D, _
                   37.5D, 47D, 59D, 74D, 92.5D, 116D, 145.5D, 182.5D, 228.5D, 286.5D, 359D, 450D}
        End Function

        ''' <summary>
        ''' Width (K) of the temperature search above saturation at the pressure of the same index.
        ''' </summary>
        Public Overrides Function GetDeltaT_Gas() As Decimal()
            ' All 24 entries are 120 K. The array must keep the same length as GetDeltaP_Gas,
            ' because entries are matched by index.
            Return {120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, _
                   120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D, 120D}
        End Function

        ''' <summary>
        ''' Saturation pressure (kPa) at T (K); the fit takes degrees Celsius.
        ''' </summary>
        Public Overrides Function PSatGas(ByVal T As Decimal) As Decimal
            ' A T that Util.IsValidNumber rejects returns Decimal.MaxValue before any conversion
            ' or arithmetic.
            If Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' T is ByVal, so reassigning it to the Celsius value changes only the local copy, and
            ' the caller's kelvin value is untouched.
            T = Util.KelvinToCelcius(T)
            ' An 8th-degree polynomial in the converted temperature, computed in Double and
            ' narrowed by CDec. Where the converted value is 0, only the constant survives and the
            ' result is 551.554548830624 kPa (about 80 psi), which lies inside gas band 2. No
            ' range test is applied to T.
            Return CDec(551.554548830624 + 17.658211446018594 * T + 0.2143252647636785 * T ^ 2 _
                        + 0.0011352114079480244 * T ^ 3 + 1.921883079650553E-06 * T ^ 4 + 5.901684901441217E-10 * T ^ 5 _
                        + 3.280470248115461E-11 * T ^ 6 + 7.587519310179182E-14 * T ^ 7 - 2.674782289141036E-16 * T ^ 8)
        End Function

        ''' <summary>
        ''' Gas thermal conductivity (W/(m K)), P in kPa and T in K. Decimal.MaxValue when an input is
        ''' invalid or P is outside the gas ranges.
        ''' </summary>
        Public Overrides Function ConductivityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Guard shared by all gas and liquid property methods. Or evaluates both tests, and
            ' either one failing returns Decimal.MaxValue before any band test runs.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' Bands are tested from low to high pressure, and both ends are inclusive. For
            ' example, P = 300 kPa falls in band 1 (about 17.24–413.69 kPa) and never reaches the
            ' later tests.
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                ' Every band polynomial here has 28 terms, P^i·T^j with i + j ≤ 6. Decimal P and T
                ' widen to Double for the ^ operator, and CDec narrows the sum back, as Option
                ' Strict requires.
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
                ' Reached only for P above band 1's top and up to about 1378.95 kPa. For example,
                ' P = 1000 kPa, or the 551.55 kPa that PSatGas gives at 0 °C, lands here.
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
                ' The constant 2.80 and the −0.0573·T term are far larger than a gas conductivity.
                ' The terms largely offset one another, so a coefficient copied with fewer digits
                ' can shift the result markedly.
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
            ' Reached when P is valid but lies below band 1 or above band 3. For example, P = 3200
            ' kPa exceeds the ≈3102.64 kPa top of band 3 and returns Decimal.MaxValue.
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Gas density (kg/m³), P in kPa and T in K. Decimal.MaxValue when an input is invalid or P
        ''' is outside the gas ranges.
        ''' </summary>
        Public Overrides Function DensityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' A rejected P or T returns Decimal.MaxValue without reading any band bounds.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' The six gas methods use identical band tests, so a given P always selects the same
            ' band for density, enthalpy, entropy, Cp/Cv, viscosity and conductivity.
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                ' There is no phase test. A (P, T) pair below the saturation temperature at that P
                ' still returns this gas fit's value.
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
                ' Band 2 density uses terms up to −9.70·T and 0.0976·T², which offset one another
                ' heavily at temperatures of a few hundred kelvin. Coefficients must be kept to
                ' full precision.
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
                ' In band 3 the constant 48773 and the T and T² terms run into the hundreds of
                ' thousands and mostly cancel. At T = 330, for example, −1075.69·T alone is about
                ' −354,980.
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
            ' Same out-of-band fallthrough as ConductivityGas, for any valid P outside all three
            ' bands.
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Gas enthalpy (kJ/kg), P in kPa and T in K. Decimal.MaxValue when an input is invalid or P
        ''' is outside the gas ranges.
        ''' </summary>
        Public Overrides Function EnthalpyGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' A rejected P or T returns Decimal.MaxValue before any band is chosen.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' At P exactly 60 or 200 psi in kPa, the lower band's enthalpy fit applies, because
            ' the earlier test matches first. The two band fits need not agree exactly at that
            ' pressure.
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                ' The constant 194.9 dominates at low pressure, and the P and T terms add the
                ' temperature dependence. The enthalpy datum (h = 200 for saturated liquid at 0
                ' °C) is built into these coefficients, not added separately.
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
                ' Band 2 enthalpy. The constant is negative (−73.9) and the leading T term
                ' (6.42·T) is much larger than in band 1, so results from different bands cannot
                ' be compared term by term.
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
                ' In band 3 the constant −24580.85 and 498.90·T are offset by the higher T powers.
                ' Truncating any coefficient visibly moves the result.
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
            ' Valid P outside every gas band returns Decimal.MaxValue.
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Gas entropy (kJ/(kg K)), P in kPa and T in K. Decimal.MaxValue when an input is invalid or
        ''' P is outside the gas ranges.
        ''' </summary>
        Public Overrides Function EntropyGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' A rejected P or T returns Decimal.MaxValue before any band is chosen.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' Band selection is identical to the other gas methods, so entropy and enthalpy for
            ' the same P always come from the same band.
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                ' Band 1 entropy, where the constant 5.29 is offset by −0.0973·T and higher T
                ' powers. The entropy datum (s = 1 at the liquid reference point) is built into
                ' the coefficients.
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
                ' Band 2 entropy fit, evaluated in Double and narrowed by CDec like the others.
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
                ' In band 3 the constant −77.32 and 1.568·T are both far larger than an entropy in
                ' kJ/(kg K), so the result rests on cancellation among the full-precision
                ' coefficients.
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
            ' Valid P outside every gas band returns Decimal.MaxValue.
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Ratio of specific heats Cp/Cv of the gas, P in kPa and T in K. Decimal.MaxValue when an
        ''' input is invalid or P is outside the gas ranges.
        ''' </summary>
        Public Overrides Function KFactorGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' A rejected P or T returns Decimal.MaxValue before any band is chosen.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' Same inclusive, in-order band tests as the other gas methods.
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                ' Band 1 Cp/Cv, which starts from a constant of 1.508 and is adjusted by the P and
                ' T terms.
                Return CDec(1.5084762060496233 + 0.00591734682100764 * P + 1.1020591832770406E-05 * P ^ 2 _
                            + 6.299648990864524E-09 * P ^ 3 + 1.7220373392895159E-12 * P ^ 4 + 1.5502722591628949E-16 * P ^ 5 _
                            + 3.0993774975475647E-22 * P ^ 6 - 0.00729043619138862 * T - 9.003101761453767E-05 * P * T _
                            - 1.3947279378606212E-07 * P ^ 2 * T - 6.158701097783761E-11 * P ^ 3 * T - 1.1357198312237599E-14 * P ^ 4 * T _
                            - 4.979077140820785E-19 * P ^ 5 * T + 6.363531166185604E-05 * T ^ 2 + 5.786423286806933E-07 * P * T ^ 2 _
                            + 6.735393097836445E-10 * P ^ 2 * T ^ 2 + 2.023132806683278E-13 * P ^ 3 * T ^ 2 + 1.8740473113575265E-17 * P ^ 4 * T ^ 2 _
                            - 3.1517971887337824E-07 * T ^ 3 - 1.9147514428680916E-09 * P * T ^ 3 - 1.4637644086367306E-12 * P ^ 2 * T ^ 3 _
                            - 2.228630743727576E-16 * P ^ 3 * T ^ 3 + 8.875820630306078E-10 * T ^ 4 + 3.2210207275656444E-12 * P * T ^ 4 _
                            + 1.2038458739816127E-15 * P ^ 2 * T ^ 4 - 1.331589883986858E-12 * T ^ 5 - 2.188486845124686E-15 * P * T ^ 5 _
                            + 8.285608941164883E-16 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                ' Band 2 Cp/Cv. The constant 26.69 and −0.556·T terms cancel down to a ratio of
                ' order one, so coefficient precision matters.
                Return CDec(26.68775636433547 + 0.05860888151663733 * P + 4.4756274102917355E-05 * P ^ 2 _
                            + 1.3763923755265279E-08 * P ^ 3 + 1.8948227993056697E-12 * P ^ 4 + 1.2758413883582115E-16 * P ^ 5 _
                            + 3.2410465475056103E-21 * P ^ 6 - 0.5558585420993176 * T - 0.001005317531358569 * P * T _
                            - 5.872209101193421E-07 * P ^ 2 * T - 1.3199947373714002E-10 * P ^ 3 * T - 1.211564611487244E-14 * P ^ 4 * T _
                            - 4.0966718992046447E-19 * P ^ 5 * T + 0.004993269559257587 * T ^ 2 + 6.879462600859935E-06 * P * T ^ 2 _
                            + 2.8861004652493165E-09 * P ^ 2 * T ^ 2 + 4.224954756683727E-13 * P ^ 3 * T ^ 2 + 1.9390651134298685E-17 * P ^ 4 * T ^ 2 _
                            - 2.3709321029206852E-05 * T ^ 3 - 2.3413331451684156E-08 * P * T ^ 3 - 6.29154567842852E-12 * P ^ 2 * T ^ 3 _
                            - 4.51094198460059E-16 * P ^ 3 * T ^ 3 + 6.274148769776729E-08 * T ^ 4 + 3.95995164663E-11 * P * T ^ 4 _
                            + 5.13073527204844E-15 * P ^ 2 * T ^ 4 - 8.775548517839585E-11 * T ^ 5 - 2.6625055620502346E-14 * P * T ^ 5 _
                            + 5.0703160744311166E-14 * T ^ 6)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                ' In band 3 the constant 4379.65 and −86.67·T are thousands of times larger than
                ' the ratio returned. The sum is meaningful only with every coefficient as
                ' written.
                Return CDec(4379.654075222761 + 3.3775572362341166 * P + 0.0010548719007299496 * P ^ 2 _
                            + 1.6606153171580056E-07 * P ^ 3 + 1.4014851671801064E-11 * P ^ 4 + 6.447300415297704E-16 * P ^ 5 _
                            + 1.5630979856447712E-20 * P ^ 6 - 86.67081057159305 * T - 0.05523948181850723 * P * T _
                            - 1.3612756797060796E-05 * P ^ 2 * T - 1.5904952604628597E-09 * P ^ 3 * T - 8.996347884175655E-14 * P ^ 4 * T _
                            - 2.182016147155968E-18 * P ^ 5 * T + 0.7118754986546257 * T ^ 2 + 0.0003595435996219003 * P * T ^ 2 _
                            + 6.559403357217394E-08 * P ^ 2 * T ^ 2 + 5.071799346483209E-12 * P ^ 3 * T ^ 2 + 1.4553573969500017E-16 * P ^ 4 * T ^ 2 _
                            - 0.0031047554256354638 * T ^ 3 - 1.1642420514805226E-06 * P * T ^ 3 - 1.3994431758429385E-10 * P ^ 2 * T ^ 3 _
                            - 5.393196336332165E-15 * P ^ 3 * T ^ 3 + 7.58216572593089E-06 * T ^ 4 + 1.87587163750527E-09 * P * T ^ 4 _
                            + 1.1161925866016763E-13 * P ^ 2 * T ^ 4 - 9.829695946998937E-09 * T ^ 5 - 1.2035105770465318E-12 * P * T ^ 5 _
                            + 5.285141818626919E-12 * T ^ 6)
            End If
            ' Valid P outside every gas band returns Decimal.MaxValue.
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Gas viscosity (µPa s), P in kPa and T in K. Decimal.MaxValue when an input is invalid or P
        ''' is outside the gas ranges.
        ''' </summary>
        Public Overrides Function ViscosityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' A rejected P or T returns Decimal.MaxValue before any band is chosen.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' Same inclusive, in-order band tests. A P exactly at 60 psi uses this band-1
            ' viscosity fit.
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                ' Band 1 viscosity, where the linear 0.0256·T term carries most of the temperature
                ' rise at low pressure.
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
                ' Band 2 viscosity, whose constant 21.50 and −0.422·T offset one another across
                ' the temperature range.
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
                ' In band 3 the constant 4225.89 and −85.78·T far exceed a gas viscosity in µPa s,
                ' so the result depends on cancellation among the full-precision terms.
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
            ' Valid P outside every gas band returns Decimal.MaxValue.
            Return Decimal.MaxValue
        End Function

#End Region

#Region "Liquid"
        ''' <summary>
        ''' Pressures in psi, paired by index with GetDeltaT_Liquid.
        ''' </summary>
        Public Overrides Function GetDeltaP_Liquid() As Decimal()
            ' The same 24 psi values as GetDeltaP_Gas. A change to one list does not update the
            ' other.
            Return {2.5D, 3D, 4D, 5D, 6D, 7.5D, 9.5D, 12D, 15D, 19D, 24D, 30D, _
                   37.5D, 47D, 59D, 74D, 92.5D, 116D, 145.5D, 182.5D, 228.5D, 286.5D, 359D, 450D}
        End Function

        ''' <summary>
        ''' Width (K) of the temperature search below saturation at the pressure of the same index.
        ''' </summary>
        Public Overrides Function GetDeltaT_Liquid() As Decimal()
            ' The widths rise 30, 33, 38, 41, 45, 49 K over the first six pressures (2.5–7.5 psi),
            ' then hold at 50 K from 9.5 psi upward. There are 24 entries, matching
            ' GetDeltaP_Liquid by index.
            Return {30D, 33D, 38D, 41D, 45D, 49D, 50D, 50D, 50D, 50D, 50D, 50D, _
                   50D, 50D, 50D, 50D, 50D, 50D, 50D, 50D, 50D, 50D, 50D, 50D}
        End Function

        ''' <summary>
        ''' Treated as a single fluid: the liquid and gas saturation pressures are the same.
        ''' </summary>
        Public Overrides Function PSatLiquid(ByVal T As Decimal) As Decimal
            ' Returns exactly PSatGas's value, including Decimal.MaxValue for an invalid T.
            ' Editing the PSatGas polynomial therefore moves both saturation curves.
            Return PSatGas(T)
        End Function

        ''' <summary>
        ''' Liquid thermal conductivity (W/(m K)), P in kPa and T in K. Decimal.MaxValue when an input
        ''' is invalid or P is outside the liquid range.
        ''' </summary>
        Public Overrides Function ConductivityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' A rejected P or T returns Decimal.MaxValue.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' The strict < and > make both bounds inclusive. Any P from about 17.24 to 3102.64 kPa
            ' passes, with no band split.
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            ' Liquid conductivity uses the same 28-term P^i·T^j form (i + j ≤ 6) as the gas fits.
            ' There is no phase test, so a T above saturation at that P still returns this value.
            Return CDec(0.6279235982479389 - 0.0006267974643448133 * P - 8.714029711725547E-07 * P ^ 2 _
                        - 1.2931543423515242E-10 * P ^ 3 - 1.2898800039026952E-16 * P ^ 4 + 2.5147833518331444E-19 * P ^ 5 _
                        + 1.4521439362410393E-23 * P ^ 6 - 0.01390696872305127 * T + 1.1352297942681146E-05 * P * T _
                        + 1.2472320678905634E-08 * P ^ 2 * T + 1.185015531619251E-12 * P ^ 3 * T - 1.500569723867322E-17 * P ^ 4 * T _
                        - 1.4568546894477645E-21 * P ^ 5 * T + 0.00016659661578393592 * T ^ 2 - 7.489854316216911E-08 * P * T ^ 2 _
                        - 6.424349882242012E-11 * P ^ 2 * T ^ 2 - 3.2750896098043986E-15 * P ^ 3 * T ^ 2 + 6.281225778740324E-20 * P ^ 4 * T ^ 2 _
                        - 1.084377971060014E-06 * T ^ 3 + 2.0801045840120295E-10 * P * T ^ 3 + 1.3893651848190626E-13 * P ^ 2 * T ^ 3 _
                        + 2.4263335049573993E-18 * P ^ 3 * T ^ 3 + 3.9488939129118894E-09 * T ^ 4 - 1.7452540266075605E-13 * P * T ^ 4 _
                        - 1.0303049893762102E-16 * P ^ 2 * T ^ 4 - 7.629275647145594E-12 * T ^ 5 - 1.0086680028788413E-16 * P * T ^ 5 _
                        + 6.095054336440424E-15 * T ^ 6)
        End Function

        ''' <summary>
        ''' Liquid density (kg/m³), P in kPa and T in K. Decimal.MaxValue when an input is invalid or
        ''' P is outside the liquid range.
        ''' </summary>
        Public Overrides Function DensityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' A rejected P or T returns Decimal.MaxValue.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' Same single inclusive range as the other liquid methods.
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            ' The constant 9739.58, −229.99·T and 2.786·T² are each far larger than a liquid
            ' density and mostly cancel. At T = 250, for example, the T² term alone is about
            ' 174,153.
            Return CDec(9739.57994915938 - 14.726669933011713 * P - 0.019162646485958133 * P ^ 2 _
                        - 2.9999487402719277E-06 * P ^ 3 - 5.0404764481939974E-11 * P ^ 4 + 8.062993838013152E-16 * P ^ 5 _
                        + 2.084241586810558E-19 * P ^ 6 - 229.99265589381466 * T + 0.28139198712465535 * P * T _
                        + 0.00028112390872451646 * P ^ 2 * T + 2.9308428744123597E-08 * P ^ 3 * T + 1.6510617671771479E-13 * P ^ 4 * T _
                        - 1.0821024598290281E-17 * P ^ 5 * T + 2.7864542347472527 * T ^ 2 - 0.0020305013112554104 * P * T ^ 2 _
                        - 1.501475683406759E-06 * P ^ 2 * T ^ 2 - 9.108072146352335E-11 * P ^ 3 * T ^ 2 + 1.5418951338596326E-16 * P ^ 4 * T ^ 2 _
                        - 0.018143487270713465 * T ^ 3 + 6.741139207702319E-06 * P * T ^ 3 + 3.4369001116451786E-09 * P ^ 2 * T ^ 3 _
                        + 8.759377862895175E-14 * P ^ 3 * T ^ 3 + 6.614652585376435E-05 * T ^ 4 - 9.68712261414092E-09 * P * T ^ 4 _
                        - 2.8109302438635798E-12 * P ^ 2 * T ^ 4 - 1.2792591854127366E-07 * T ^ 5 + 3.887077185564414E-12 * P * T ^ 5 _
                        + 1.0230355344270442E-10 * T ^ 6)
        End Function

        ''' <summary>
        ''' Liquid enthalpy (kJ/kg), P in kPa and T in K. Decimal.MaxValue when an input is invalid or
        ''' P is outside the liquid range.
        ''' </summary>
        Public Overrides Function EnthalpyLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' A rejected P or T returns Decimal.MaxValue.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' Same single inclusive range as the other liquid methods.
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            ' The constant −2034.03 and 58.56·T offset the higher T powers to give the enthalpy.
            ' The h = 200 datum at 0 °C saturation is already inside these coefficients.
            Return CDec(-2034.0342631192636 + 3.260197582158916 * P + 0.005109998541966451 * P ^ 2 _
                        + 9.809336649057592E-07 * P ^ 3 + 4.0773464938155055E-11 * P ^ 4 + 5.251937354326815E-16 * P ^ 5 _
                        - 6.376850652842792E-20 * P ^ 6 + 58.56220015938878 * T - 0.06263198766884732 * P * T _
                        - 7.66120554039981E-05 * P ^ 2 * T - 1.015201118910027E-08 * P ^ 3 * T - 2.45407761045447E-13 * P ^ 4 * T _
                        + 8.81494393533874E-19 * P ^ 5 * T - 0.7052797860618718 * T ^ 2 + 0.0004529369078939587 * P * T ^ 2 _
                        + 4.196771542464443E-07 * P ^ 2 * T ^ 2 + 3.397528787380858E-11 * P ^ 3 * T ^ 2 + 3.158873617420947E-16 * P ^ 4 * T ^ 2 _
                        + 0.00458891014307258 * T ^ 3 - 1.496305414701184E-06 * P * T ^ 3 - 9.902576649946513E-10 * P ^ 2 * T ^ 3 _
                        - 3.626869416440352E-14 * P ^ 3 * T ^ 3 - 1.672609658357733E-05 * T ^ 4 + 2.09770599369006E-09 * P * T ^ 4 _
                        + 8.413921774999417E-13 * P ^ 2 * T ^ 4 + 3.237012070896973E-08 * T ^ 5 - 7.427618723063238E-13 * P * T ^ 5 _
                        - 2.593662294548995E-11 * T ^ 6)
        End Function

        ''' <summary>
        ''' Liquid viscosity (µPa s), P in kPa and T in K. Decimal.MaxValue when an input is invalid
        ''' or P is outside the liquid range.
        ''' </summary>
        Public Overrides Function ViscosityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' A rejected P or T returns Decimal.MaxValue.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' Same single inclusive range as the other liquid methods.
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            ' The constant 1,685,254.56 and −42498.69·T run into the millions and cancel down to a
            ' viscosity in µPa s. Rounding any coefficient can change the result by a large
            ' fraction.
            Return CDec(1685254.5617338028 + 895.5797674224743 * P + 0.2739972542819574 * P ^ 2 _
                        + 5.1830032845155974E-05 * P ^ 3 + 5.665757969692145E-09 * P ^ 4 + 2.9526850658769786E-13 * P ^ 5 _
                        + 5.78489778446075E-18 * P ^ 6 - 42498.68772994001 * T - 20.013284203138863 * P * T _
                        - 0.0049821368651265935 * P ^ 2 * T - 7.00900791004299E-07 * P ^ 3 * T - 4.953183284463372E-11 * P ^ 4 * T _
                        - 1.25797945876382E-15 * P ^ 5 * T + 450.21150847515423 * T ^ 2 + 0.17831093154047786 * P * T ^ 2 _
                        + 3.371281376709884E-05 * P ^ 2 * T ^ 2 + 3.1277882746448586E-09 * P ^ 3 * T ^ 2 + 1.0744288059379673E-13 * P ^ 4 * T ^ 2 _
                        - 2.5575229246590876 * T ^ 3 - 0.0007916276770489885 * P * T ^ 3 - 1.0065579853820534E-07 * P ^ 2 * T ^ 3 _
                        - 4.611071500494463E-12 * P ^ 3 * T ^ 3 + 0.008201902209450069 * T ^ 4 + 1.7510057130656249E-06 * P * T ^ 4 _
                        + 1.1192324391839072E-10 * P ^ 2 * T ^ 4 - 1.4060640642409963E-05 * T ^ 5 - 1.5435476688730556E-09 * P * T ^ 5 _
                        + 1.0056551507437124E-08 * T ^ 6)
        End Function

        ''' <summary>
        ''' Liquid entropy (kJ/(kg K)), P in kPa and T in K. Decimal.MaxValue when an input is invalid
        ''' or P is outside the liquid range.
        ''' </summary>
        Public Overrides Function EntropyLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' A rejected P or T returns Decimal.MaxValue.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' Same single inclusive range as the other liquid methods.
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return Decimal.MaxValue
            ' The constant −7.311 and 0.1947·T are offset by the T², T³ and higher terms. The
            ' entropy datum (s = 1 at the reference liquid point) is built into these
            ' coefficients.
            Return CDec(-7.311185092842224 + 0.009156479801834155 * P + 1.4674784913300633E-05 * P ^ 2 _
                        + 2.8253183019332565E-09 * P ^ 3 + 1.1678107522744387E-13 * P ^ 4 + 1.3350443759867432E-18 * P ^ 5 _
                        - 1.911703996803446E-22 * P ^ 6 + 0.19467098973716873 * T - 0.00017491861359619578 * P * T _
                        - 2.1970232193359584E-07 * P ^ 2 * T - 2.917955322059098E-11 * P ^ 3 * T - 6.944401395561363E-16 * P ^ 4 * T _
                        + 3.4912842298989855E-21 * P ^ 5 * T - 0.0022216008094980834 * T ^ 2 + 1.252839501880305E-06 * P * T ^ 2 _
                        + 1.2010132777118808E-09 * P ^ 2 * T ^ 2 + 9.731467652762368E-14 * P ^ 3 * T ^ 2 + 8.687997130251265E-19 * P ^ 4 * T ^ 2 _
                        + 1.4122467281528265E-05 * T ^ 3 - 4.065772144198326E-09 * P * T ^ 3 - 2.824904421994998E-12 * P ^ 2 * T ^ 3 _
                        - 1.032583457418726E-16 * P ^ 3 * T ^ 3 - 5.085602281409729E-08 * T ^ 4 + 5.467325667484278E-12 * P * T ^ 4 _
                        + 2.3881413028543354E-15 * P ^ 2 * T ^ 4 + 9.767566739172019E-11 * T ^ 5 - 1.5990879605817057E-15 * P * T ^ 5 _
                        - 7.785976970885696E-14 * T ^ 6)
        End Function

#End Region

    End Class
End Namespace
