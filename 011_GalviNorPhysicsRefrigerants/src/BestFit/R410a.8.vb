Namespace BestFit
    Partial Public Class R410a
        Inherits ARefrigerantBestFit

        ''' <summary>
        ''' Gas thermal conductivity (W/(m K)). P in kPa, T in K; Decimal.MaxValue when an input is invalid or P is
        ''' outside the gas ranges.
        ''' </summary>
        Public Overrides Function ConductivityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                P = Util.kPaToPsi(P)
                Return CDec(0.022631796731115664 + 0.0006124118373027447 * P + 3.122404544793442E-06 * P ^ 2 _
                            + 5.51123515092898E-09 * P ^ 3 + 4.09590332062863E-12 * P ^ 4 + 1.4438981770277019E-15 * P ^ 5 _
                            + 1.442682489058089E-19 * P ^ 6 - 0.0005022617508316572 * T - 1.0582382905095666E-05 * P * T _
                            - 4.137811880911778E-08 * P ^ 2 * T - 5.3424004912259395E-11 * P ^ 3 * T - 2.6538204113914974E-14 * P ^ 4 * T _
                            - 4.563545689770335E-18 * P ^ 5 * T + 4.8759794850703524E-06 * T ^ 2 + 7.392126769672317E-08 * P * T ^ 2 _
                            + 2.0610680940280202E-10 * P ^ 2 * T ^ 2 + 1.7312808694322298E-13 * P ^ 3 * T ^ 2 + 4.2899933197939143E-17 * P ^ 4 * T ^ 2 _
                            - 2.362134045990496E-08 * T ^ 3 - 2.5725095223026014E-10 * P * T ^ 3 - 4.559842898440825E-13 * P ^ 2 * T ^ 3 _
                            - 1.8725384097534702E-16 * P ^ 3 * T ^ 3 + 6.605141322117738E-11 * T ^ 4 + 4.449200204066835E-13 * P * T ^ 4 _
                            + 3.775712753900994E-16 * P ^ 2 * T ^ 4 - 9.780241288336358E-14 * T ^ 5 - 3.0579927153208393E-16 * P * T ^ 5 _
                            + 5.969958063507463E-17 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                P = Util.kPaToPsi(P)
                Return CDec(11.92585846864388 + 0.05580036100088196 * P + 9.50942756719029E-05 * P ^ 2 _
                            + 1.0174524716651241E-07 * P ^ 3 + 2.6332244845663053E-11 * P ^ 4 + 4.2002235410912375E-14 * P ^ 5 _
                            + 2.1931838414115645E-18 * P ^ 6 - 0.25034344188281465 * T - 0.0009416698331611243 * P * T _
                            - 1.3406224212667237E-06 * P ^ 2 * T - 9.019041140563126E-10 * P ^ 3 * T - 3.9909693026808E-13 * P ^ 4 * T _
                            - 1.2055136673204668E-16 * P ^ 5 * T + 0.0021645589906339985 * T ^ 2 + 6.415266699486318E-06 * P * T ^ 2 _
                            + 6.747515121664513E-09 * P ^ 2 * T ^ 2 + 3.2709250780033002E-12 * P ^ 3 * T ^ 2 + 8.749002085258503E-16 * P ^ 4 * T ^ 2 _
                            - 9.919516089609963E-06 * T ^ 3 - 2.1718582297815553E-08 * P * T ^ 3 - 1.5365057085348474E-11 * P ^ 2 * T ^ 3 _
                            - 4.181723487582274E-15 * P ^ 3 * T ^ 3 + 2.5412096472578555E-08 * T ^ 4 + 3.67575135340107E-11 * P * T ^ 4 _
                            + 1.3499365337229708E-14 * P ^ 2 * T ^ 4 - 3.4554153235833225E-11 * T ^ 5 - 2.5055839150664182E-14 * P * T ^ 5 _
                            + 1.9537953207936828E-14 * T ^ 6)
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
                Return CDec(7.68707386094215 + 3.3822577042753497 * P + 0.032555056628217886 * P ^ 2 _
                            + 7.147312049447431E-05 * P ^ 3 + 5.373422590531767E-08 * P ^ 4 + 1.9069958144150888E-11 * P ^ 5 _
                            + 1.1080593165954708E-15 * P ^ 6 - 0.2035592848877131 * T - 0.04911945761581854 * P * T _
                            - 0.00040026315496538697 * P ^ 2 * T - 6.51928742409316E-07 * P ^ 3 * T - 3.323207174508096E-10 * P ^ 4 * T _
                            - 5.594997054171485E-14 * P ^ 5 * T + 0.0021556874436311413 * T ^ 2 + 0.0003215433193108361 * P * T ^ 2 _
                            + 1.8749347491799492E-06 * P ^ 2 * T ^ 2 + 1.995222355296997E-09 * P ^ 3 * T ^ 2 + 5.11561126918614E-13 * P ^ 4 * T ^ 2 _
                            - 1.1780014313132618E-05 * T ^ 3 - 1.0809390050389074E-06 * P * T ^ 3 - 3.932735180100519E-09 * P ^ 2 * T ^ 3 _
                            - 2.043580909096381E-12 * P ^ 3 * T ^ 3 + 3.522730469253796E-08 * T ^ 4 + 1.8265388601312461E-09 * P * T ^ 4 _
                            + 3.102898583918398E-12 * P ^ 2 * T ^ 4 - 5.4877903967925975E-11 * T ^ 5 - 1.2321758111079971E-12 * P * T ^ 5 _
                            + 3.489862119297634E-14 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                P = Util.kPaToPsi(P)
                Return CDec(158063.52974907815 + 871.0216630992047 * P + 1.5585001562768628 * P ^ 2 _
                            + 0.0012347443296787943 * P ^ 3 + 5.046195582443381E-07 * P ^ 4 + 1.2149853483493601E-10 * P ^ 5 _
                            + 2.8104928256030472E-14 * P ^ 6 - 3414.009952039618 * T - 14.646182088320554 * P * T _
                            - 0.020038178734883238 * P ^ 2 * T - 1.1683794319375233E-05 * P ^ 3 * T - 3.2630296409369166E-09 * P ^ 4 * T _
                            - 5.047422200566676E-13 * P ^ 5 * T + 30.096001631627754 * T ^ 2 + 0.09727301060281784 * P * T ^ 2 _
                            + 9.602778085437649E-05 * P ^ 2 * T ^ 2 + 3.6972985167727705E-08 * P ^ 3 * T ^ 2 + 5.58110187016089E-12 * P ^ 4 * T ^ 2 _
                            - 0.13894641257899895 * T ^ 3 - 0.00031937777441488495 * P * T ^ 3 - 2.0365795465456973E-07 * P ^ 2 * T ^ 3 _
                            - 3.955188864129273E-11 * P ^ 3 * T ^ 3 + 0.0003550674338837508 * T ^ 4 + 5.192346752383203E-07 * P * T ^ 4 _
                            + 1.6186814684758414E-10 * P ^ 2 * T ^ 4 - 4.770736678411167E-07 * T ^ 5 - 3.350728631502985E-10 * P * T ^ 5 _
                            + 2.637808453867718E-10 * T ^ 6)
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
                Return CDec(57.709506349245416 + 1.1291959624060877 * P + 0.004625224037431373 * P ^ 2 _
                            + 7.04649662149014E-06 * P ^ 3 + 5.1279826922326615E-09 * P ^ 4 + 1.907817785149485E-12 * P ^ 5 _
                            + 2.292853375816343E-16 * P ^ 6 - 1.265966832318978 * T - 0.019508349733571226 * P * T _
                            - 6.136681456222873E-05 * P ^ 2 * T - 6.920977532203899E-08 * P ^ 3 * T - 3.3814138935594337E-11 * P ^ 4 * T _
                            - 6.169315593217806E-15 * P ^ 5 * T + 0.011724217463085499 * T ^ 2 + 0.00013425728169916287 * P * T ^ 2 _
                            + 3.048965179144408E-07 * P ^ 2 * T ^ 2 + 2.267905540602223E-10 * P ^ 3 * T ^ 2 + 5.55587219527587E-14 * P ^ 4 * T ^ 2 _
                            - 5.737750804662384E-05 * T ^ 3 - 4.5953720975519783E-07 * P * T ^ 3 - 6.720815302248977E-10 * P ^ 2 * T ^ 3 _
                            - 2.47705988203828E-13 * P ^ 3 * T ^ 3 + 1.5642410629635937E-07 * T ^ 4 + 7.821108394126944E-10 * P * T ^ 4 _
                            + 5.544603579739591E-13 * P ^ 2 * T ^ 4 - 2.252813974292388E-10 * T ^ 5 - 5.295662362246048E-13 * P * T ^ 5 _
                            + 1.3395360054814517E-13 * T ^ 6)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                P = Util.kPaToPsi(P)
                Return CDec(46083.60420258588 + 170.4182706997431 * P + 0.32052415426429914 * P ^ 2 _
                            + 0.00019212302347211408 * P ^ 3 + 4.132688561628749E-07 * P ^ 4 - 1.3956387812842205E-10 * P ^ 5 _
                            + 2.1870402206495828E-13 * P ^ 6 - 917.658914500081 * T - 2.966484084846121 * P * T _
                            - 0.003989463142452245 * P ^ 2 * T - 3.5039285014039E-06 * P ^ 3 * T - 1.260546797110886E-09 * P ^ 4 * T _
                            - 1.2715331672035256E-12 * P ^ 5 * T + 7.677722591201214 * T ^ 2 + 0.020026147128577105 * P * T ^ 2 _
                            + 2.1690780165141302E-05 * P ^ 2 * T ^ 2 + 1.2045138081274574E-08 * P ^ 3 * T ^ 2 + 5.5184338792809195E-12 * P ^ 4 * T ^ 2 _
                            - 0.03423619900443568 * T ^ 3 - 6.860816627331011E-05 * P * T ^ 3 - 5.1484943290856105E-08 * P ^ 2 * T ^ 3 _
                            - 1.9192199851068183E-11 * P ^ 3 * T ^ 3 + 8.612574151277763E-05 * T ^ 4 + 1.1836096952215424E-07 * P * T ^ 4 _
                            + 5.01113637300115E-11 * P ^ 2 * T ^ 4 - 1.1601228327336709E-07 * T ^ 5 - 8.415611860003692E-11 * P * T ^ 5 _
                            + 6.579827266779239E-11 * T ^ 6)
            End If
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Liquid thermal conductivity (W/(m K)). P in kPa, T in K; Decimal.MaxValue when an input is invalid or P is
        ''' outside the liquid ranges.
        ''' </summary>
        Public Overrides Function ConductivityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P >= LiquidValidityRange.LowerBounds And P <= LiquidValidityRange.UpperBounds Then
                P = Util.kPaToPsi(P)
                Return CDec(2.2918152912174765 + 0.0027758882528278912 * P - 2.0313501847396254E-05 * P ^ 2 _
                            - 8.270557707895497E-09 * P ^ 3 + 1.5095695571981905E-11 * P ^ 4 + 7.58746944839041E-15 * P ^ 5 _
                            + 1.1130863144522332E-18 * P ^ 6 - 0.06324225174284925 * T - 9.778789866454835E-05 * P * T _
                            + 2.1192144462549593E-07 * P ^ 2 * T - 4.011657741054052E-11 * P ^ 3 * T - 1.6964954070932845E-13 * P ^ 4 * T _
                            - 3.6720376933460024E-17 * P ^ 5 * T + 0.0007917357067747458 * T ^ 2 + 1.2440703448070895E-06 * P * T ^ 2 _
                            - 4.0068724042882547E-10 * P ^ 2 * T ^ 2 + 7.852965562452898E-13 * P ^ 3 * T ^ 2 + 4.459295618298775E-16 * P ^ 4 * T ^ 2 _
                            - 5.282284736963546E-06 * T ^ 3 - 7.4024411019736784E-09 * P * T ^ 3 - 1.7908247442019734E-12 * P ^ 2 * T ^ 3 _
                            - 1.9713555170904244E-15 * P ^ 3 * T ^ 3 + 1.9676651967654713E-08 * T ^ 4 + 2.098173649852161E-11 * P * T ^ 4 _
                            + 5.207027322292827E-15 * P ^ 2 * T ^ 4 - 3.882317142433125E-11 * T ^ 5 - 2.2914169722845668E-14 * P * T ^ 5 _
                            + 3.1688220435338975E-14 * T ^ 6)
            End If
            Return Decimal.MaxValue
        End Function

    End Class
End Namespace
