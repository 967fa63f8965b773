' Supplies R410a's liquid-phase viscosity and entropy as overrides on ARefrigerantBestFit, both
' taking pressure P and temperature T as Decimal and returning Decimal. Viscosity runs three steps
' in a fixed order. First both inputs are tested with Util.IsValidNumber, then P alone is checked
' against LiquidValidityRange in the caller's unit, and only then is P converted through
' Util.kPaToPsi and fed with T into one fitted polynomial evaluated in Double. Entropy has no fit
' and answers with Decimal.MaxValue for every input. The two methods share no state and need no
' call order, but callers must compare either result against Decimal.MaxValue before using it.
Namespace BestFit
Partial Public Class R410a
    Inherits ARefrigerantBestFit

#Region "Liquid"

#Region "Viscosité"

    ''' <summary>
    ''' Liquid viscosity from one fitted polynomial in pressure and temperature. It returns
    ''' Decimal.MaxValue when either input fails Util.IsValidNumber or when P lies outside
    ''' LiquidValidityRange, so callers must test for that marker before using the value. Only P is
    ''' range-checked: any T that passes IsValidNumber goes straight into the fit.
    ''' </summary>
    Public Overrides Function ViscosityLiquid(P As Decimal, T As Decimal) As Decimal
        ' Both P and T must pass. And evaluates both calls even when the first one already fails.
        If Util.IsValidNumber(P) And Util.IsValidNumber(T) Then
            ' The bounds are compared against P as passed in, before the conversion below, so
            ' LiquidValidityRange must be held in the input unit, not in psi. Both bounds are
            ' inclusive: a P equal to LowerBounds or UpperBounds is evaluated.
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then
                ' Decimal.MaxValue is the not-available marker shared by every failure path here
                ' and by EntropyLiquid.
                Return Decimal.MaxValue
            Else

                ' The conversion happens only after the range check. The coefficients below expect
                ' P in the unit produced by Util.kPaToPsi. Reassigning P changes only the local
                ' copy, because the parameter is ByVal.
                P = Util.kPaToPsi(P)
                ' This is a full two-variable polynomial of total degree 17. For each power j of T
                ' from 0 to 17, P runs from power 0 to 17 - j, which gives 171 terms. Evaluation
                ' is done in Double. The Double result is converted implicitly to Decimal on
                ' return, which relies on Option Strict being off. That conversion throws
                ' OverflowException if the value is NaN, infinite or outside the Decimal range,
                ' instead of returning the marker. The terms are large and of mixed sign. At P =
                ' 300 the linear term is about 2,310,421, the P squared term about -1,396,571 and
                ' the P cubed term about 451,256, against a constant of 3,863,207. Because of
                ' this, no coefficient can be rounded or edited on its own without shifting the
                ' result. High powers stay small only because their coefficients are tiny: at P =
                ' 300, P^17 is about 1.3E42, and with its coefficient of 4.55E-42 that term adds
                ' about 5.9.
                Return 3863206.9682670133 + 7701.404742355536 * Convert.ToDouble(P) - 15.517454330809603 *
                                      Math.Pow(Convert.ToDouble(P), 2) + 0.016713215131715708 *
                                      Math.Pow(Convert.ToDouble(P), 3) + 2.1742187348578294E-05 *
                                      Math.Pow(Convert.ToDouble(P), 4) - 4.3311733127009026E-08 *
                                      Math.Pow(Convert.ToDouble(P), 5) - 2.408099851247053E-10 *
                                      Math.Pow(Convert.ToDouble(P), 6) + 3.6241346214267034E-13 *
                                      Math.Pow(Convert.ToDouble(P), 7) - 5.536710269606553E-16 *
                                      Math.Pow(Convert.ToDouble(P), 8) + 7.020214351293704E-19 *
                                      Math.Pow(Convert.ToDouble(P), 9) - 3.5445122417618545E-21 *
                                      Math.Pow(Convert.ToDouble(P), 10) + 8.030028764936972E-24 *
                                      Math.Pow(Convert.ToDouble(P), 11) - 1.4202734360046106E-26 *
                                      Math.Pow(Convert.ToDouble(P), 12) + 1.7672837418022285E-29 *
                                      Math.Pow(Convert.ToDouble(P), 13) - 2.090485115656726E-32 *
                                      Math.Pow(Convert.ToDouble(P), 14) + 1.9197392125692763E-35 *
                                      Math.Pow(Convert.ToDouble(P), 15) - 1.359677630397363E-38 *
                                      Math.Pow(Convert.ToDouble(P), 16) + 4.5526185858082866E-42 *
                                      Math.Pow(Convert.ToDouble(P), 17) - 129400.54360289563 * Convert.ToDouble(T) -
                                      352.6801343387954 * Convert.ToDouble(P) * Convert.ToDouble(T) +
                                      0.46331897311480624 * Math.Pow(Convert.ToDouble(P), 2) * Convert.ToDouble(T) -
                                      0.0006345432716330775 * Math.Pow(Convert.ToDouble(P), 3) * Convert.ToDouble(T) -
                                      3.9933058196798793E-07 * Math.Pow(Convert.ToDouble(P), 4) * Convert.ToDouble(T) +
                                      2.3223781824900806E-09 * Math.Pow(Convert.ToDouble(P), 5) * Convert.ToDouble(T) +
                                      5.900230945793754E-12 * Math.Pow(Convert.ToDouble(P), 6) * Convert.ToDouble(T) -
                                      6.265598098010359E-15 * Math.Pow(Convert.ToDouble(P), 7) * Convert.ToDouble(T) +
                                      1.1711180914868958E-17 * Math.Pow(Convert.ToDouble(P), 8) * Convert.ToDouble(T) +
                                      8.065720134537626E-21 * Math.Pow(Convert.ToDouble(P), 9) * Convert.ToDouble(T) +
                                      1.843864804510024E-23 * Math.Pow(Convert.ToDouble(P), 10) * Convert.ToDouble(T) -
                                      2.3939992825417955E-26 * Math.Pow(Convert.ToDouble(P), 11) * Convert.ToDouble(T) +
                                      5.398992202645631E-29 * Math.Pow(Convert.ToDouble(P), 12) * Convert.ToDouble(T) +
                                      2.4479599738705875E-32 * Math.Pow(Convert.ToDouble(P), 13) * Convert.ToDouble(T) -
                                      6.291593831893594E-35 * Math.Pow(Convert.ToDouble(P), 14) * Convert.ToDouble(T) +
                                      1.0584670817207471E-37 * Math.Pow(Convert.ToDouble(P), 15) * Convert.ToDouble(T) -
                                      4.4507309146449207E-41 * Math.Pow(Convert.ToDouble(P), 16) * Convert.ToDouble(T) +
                                      1571.40357383338 * Math.Pow(Convert.ToDouble(T), 2) +
                                      7.378506875769036 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 2) -
                                      0.004885313451040672 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 2) +
                                      9.209973766818491E-06 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 2) -
                                      1.2305463453798277E-09 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 2) -
                                      4.2626397513021965E-11 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 2) -
                                      6.726489149437039E-14 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 2) +
                                      1.3579535313727203E-17 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 2) -
                                      1.5869670800972027E-19 * Math.Pow(Convert.ToDouble(P), 8) * Math.Pow(Convert.ToDouble(T), 2) -
                                      1.949137897234947E-22 * Math.Pow(Convert.ToDouble(P), 9) * Math.Pow(Convert.ToDouble(T), 2) -
                                      1.2188119302068657E-25 * Math.Pow(Convert.ToDouble(P), 10) * Math.Pow(Convert.ToDouble(T), 2) -
                                      1.2985156826717898E-28 * Math.Pow(Convert.ToDouble(P), 11) * Math.Pow(Convert.ToDouble(T), 2) -
                                      5.858735010753378E-31 * Math.Pow(Convert.ToDouble(P), 12) * Math.Pow(Convert.ToDouble(T), 2) +
                                      2.875273083372007E-34 * Math.Pow(Convert.ToDouble(P), 13) * Math.Pow(Convert.ToDouble(T), 2) -
                                      7.4070285522657515E-37 * Math.Pow(Convert.ToDouble(P), 14) * Math.Pow(Convert.ToDouble(T), 2) +
                                      2.55262761634776E-40 * Math.Pow(Convert.ToDouble(P), 15) * Math.Pow(Convert.ToDouble(T), 2) -
                                      4.478034679901337 * Math.Pow(Convert.ToDouble(T), 3) -
                                      0.0911454437497984 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 3) +
                                      1.1992743664779235E-05 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 3) -
                                      5.894304191293392E-08 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 3) +
                                      8.10664650018487E-11 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 3) +
                                      3.947896416250062E-13 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 3) +
                                      5.462746399799161E-16 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 3) +
                                      5.342942769953057E-19 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 3) +
                                      1.3738687797264032E-21 * Math.Pow(Convert.ToDouble(P), 8) * Math.Pow(Convert.ToDouble(T), 3) +
                                      1.9970268801401937E-24 * Math.Pow(Convert.ToDouble(P), 9) * Math.Pow(Convert.ToDouble(T), 3) +
                                      1.5149124279418435E-27 * Math.Pow(Convert.ToDouble(P), 10) * Math.Pow(Convert.ToDouble(T), 3) +
                                      3.1250596207983364E-30 * Math.Pow(Convert.ToDouble(P), 11) * Math.Pow(Convert.ToDouble(T), 3) +
                                      1.2763484721769015E-33 * Math.Pow(Convert.ToDouble(P), 12) * Math.Pow(Convert.ToDouble(T), 3) +
                                      3.6994012999918384E-36 * Math.Pow(Convert.ToDouble(P), 13) * Math.Pow(Convert.ToDouble(T), 3) -
                                      6.705338898568683E-40 * Math.Pow(Convert.ToDouble(P), 14) * Math.Pow(Convert.ToDouble(T), 3) -
                                      0.08680419773236167 * Math.Pow(Convert.ToDouble(T), 4) +
                                      0.0007074099113406213 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 4) +
                                      1.765660314160141E-07 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 4) +
                                      9.433514240308047E-11 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 4) -
                                      7.486981480580765E-13 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 4) -
                                      2.150114298348741E-15 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 4) -
                                      3.673182228775742E-18 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 4) -
                                      5.931792810332073E-21 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 4) -
                                      8.427817850609045E-24 * Math.Pow(Convert.ToDouble(P), 8) * Math.Pow(Convert.ToDouble(T), 4) -
                                      1.37929225930941E-26 * Math.Pow(Convert.ToDouble(P), 9) * Math.Pow(Convert.ToDouble(T), 4) -
                                      1.4410679561845394E-29 * Math.Pow(Convert.ToDouble(P), 10) * Math.Pow(Convert.ToDouble(T), 4) -
                                      1.4069249843740643E-32 * Math.Pow(Convert.ToDouble(P), 11) * Math.Pow(Convert.ToDouble(T), 4) -
                                      1.8529958402414213E-35 * Math.Pow(Convert.ToDouble(P), 12) * Math.Pow(Convert.ToDouble(T), 4) -
                                      8.412193898584698E-40 * Math.Pow(Convert.ToDouble(P), 13) * Math.Pow(Convert.ToDouble(T), 4) +
                                      0.0010791478713641116 * Math.Pow(Convert.ToDouble(T), 5) -
                                      3.278434166135065E-06 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 5) -
                                      1.6880456435215364E-09 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 5) +
                                      5.362088235791638E-13 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 5) +
                                      2.6386876415319646E-15 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 5) +
                                      7.26862367959766E-18 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 5) +
                                      1.69165490939993E-20 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 5) +
                                      2.86650482058951E-23 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 5) +
                                      3.910337822115999E-26 * Math.Pow(Convert.ToDouble(P), 8) * Math.Pow(Convert.ToDouble(T), 5) +
                                      6.512305806245204E-29 * Math.Pow(Convert.ToDouble(P), 9) * Math.Pow(Convert.ToDouble(T), 5) +
                                      6.190188961383731E-32 * Math.Pow(Convert.ToDouble(P), 10) * Math.Pow(Convert.ToDouble(T), 5) +
                                      7.768376278399232E-35 * Math.Pow(Convert.ToDouble(P), 11) * Math.Pow(Convert.ToDouble(T), 5) +
                                      1.8746367150144793E-38 * Math.Pow(Convert.ToDouble(P), 12) * Math.Pow(Convert.ToDouble(T), 5) -
                                      5.174563513369402E-06 * Math.Pow(Convert.ToDouble(T), 6) + 6.256632001919774E-09 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 6) +
                                      5.7767762758331375E-12 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 6) +
                                      6.780468332095454E-16 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 6) +
                                      2.555137795559765E-19 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 6) -
                                      9.88284489606719E-21 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 6) -
                                      3.378087649431657E-23 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 6) -
                                      7.063327517125199E-26 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 6) -
                                      1.1760389058328656E-28 * Math.Pow(Convert.ToDouble(P), 8) * Math.Pow(Convert.ToDouble(T), 6) -
                                      1.785042283278827E-31 * Math.Pow(Convert.ToDouble(P), 9) * Math.Pow(Convert.ToDouble(T), 6) -
                                      2.2708234292868507E-34 * Math.Pow(Convert.ToDouble(P), 10) * Math.Pow(Convert.ToDouble(T), 6) -
                                      9.919653033879935E-38 * Math.Pow(Convert.ToDouble(P), 11) * Math.Pow(Convert.ToDouble(T), 6) +
                                      6.9245793892376075E-09 * Math.Pow(Convert.ToDouble(T), 7) +
                                      1.7748404240119145E-11 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 7) -
                                      0.00000000000000446735780855169 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 7) -
                                      2.6669416328667364E-17 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 7) -
                                      3.190899403091601E-20 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 7) -
                                      5.562962876109097E-23 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 7) -
                                      6.426933592611203E-26 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 7) +
                                      1.3813693759052056E-29 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 7) +
                                      1.15685197348846E-31 * Math.Pow(Convert.ToDouble(P), 8) * Math.Pow(Convert.ToDouble(T), 7) +
                                      3.8776717826110855E-34 * Math.Pow(Convert.ToDouble(P), 9) * Math.Pow(Convert.ToDouble(T), 7) +
                                      2.8932107303456227E-37 * Math.Pow(Convert.ToDouble(P), 10) * Math.Pow(Convert.ToDouble(T), 7) +
                                      3.8774375237788316E-11 * Math.Pow(Convert.ToDouble(T), 8) -
                                      1.1423094458445878E-13 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 8) -
                                      3.078489520041052E-17 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 8) +
                                      5.839401614580973E-20 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 8) +
                                      1.1372548381153009E-22 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 8) +
                                      3.281558182163818E-25 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 8) +
                                      5.402058646804198E-28 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 8) +
                                      6.658757647600692E-31 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 8) +
                                      1.7071854316016297E-34 * Math.Pow(Convert.ToDouble(P), 8) * Math.Pow(Convert.ToDouble(T), 8) -
                                      4.1025832820020924E-37 * Math.Pow(Convert.ToDouble(P), 9) * Math.Pow(Convert.ToDouble(T), 8) -
                                      1.529435646816225E-13 * Math.Pow(Convert.ToDouble(T), 9) +
                                      9.126033632979514E-18 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 9) +
                                      1.6996209521900076E-19 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 9) +
                                      2.8888142669575335E-22 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 9) -
                                      7.891154773979967E-26 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 9) -
                                      2.0978721363050686E-28 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 9) -
                                      1.5966807412940412E-30 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 9) -
                                      2.3539658448044796E-33 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 9) -
                                      3.779169813740444E-37 * Math.Pow(Convert.ToDouble(P), 8) * Math.Pow(Convert.ToDouble(T), 9) -
                                      1.4624111091133248E-16 * Math.Pow(Convert.ToDouble(T), 10) +
                                      1.2789589970159529E-18 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 10) -
                                      4.622419691427122E-22 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 10) -
                                      1.2262248694884353E-24 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 10) -
                                      1.629136726926575E-27 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 10) -
                                      2.7536362064676653E-30 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 10) +
                                      3.233209153139366E-33 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 10) +
                                      2.7788778651976454E-36 * Math.Pow(Convert.ToDouble(P), 7) * Math.Pow(Convert.ToDouble(T), 10) +
                                      1.8081414021852192E-18 * Math.Pow(Convert.ToDouble(T), 11) -
                                      2.080195151485845E-21 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 11) -
                                      1.3759723948575452E-24 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 11) -
                                      2.4457354362209114E-28 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 11) +
                                      9.523053833029166E-30 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 11) +
                                      7.724834262285686E-33 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 11) -
                                      3.514719197493778E-36 * Math.Pow(Convert.ToDouble(P), 6) * Math.Pow(Convert.ToDouble(T), 11) -
                                      1.592628597778145E-21 * Math.Pow(Convert.ToDouble(T), 12) -
                                      1.0461083297320674E-23 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 12) +
                                      1.692394433243712E-26 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 12) +
                                      7.334565338021473E-30 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 12) -
                                      2.1845952442353786E-32 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 12) -
                                      5.902772032845468E-36 * Math.Pow(Convert.ToDouble(P), 5) * Math.Pow(Convert.ToDouble(T), 12) -
                                      1.551720565380368E-23 * Math.Pow(Convert.ToDouble(T), 13) +
                                      4.953578256054579E-26 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 13) -
                                      5.794396056519707E-29 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 13) -
                                      1.0328403519980017E-32 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 13) +
                                      1.8254422777002373E-35 * Math.Pow(Convert.ToDouble(P), 4) * Math.Pow(Convert.ToDouble(T), 13) +
                                      6.386274286720326E-26 * Math.Pow(Convert.ToDouble(T), 14) -
                                      8.333693928305816E-29 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 14) +
                                      8.941526837395451E-32 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 14) +
                                      2.3728982789628703E-36 * Math.Pow(Convert.ToDouble(P), 3) * Math.Pow(Convert.ToDouble(T), 14) -
                                      1.1705079970025958E-28 * Math.Pow(Convert.ToDouble(T), 15) +
                                      5.684426258639512E-32 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 15) -
                                      5.305955821132078E-35 * Math.Pow(Convert.ToDouble(P), 2) * Math.Pow(Convert.ToDouble(T), 15) +
                                      1.130983183677433E-31 * Math.Pow(Convert.ToDouble(T), 16) -
                                      7.203347151628676E-36 * Convert.ToDouble(P) * Math.Pow(Convert.ToDouble(T), 16) -
                                      4.7667096185148037E-35 * Math.Pow(Convert.ToDouble(T), 17)
            End If
        Else
            ' This path is reached when P or T fails Util.IsValidNumber. The caller gets the same
            ' marker as for an out-of-range pressure and cannot tell the two cases apart.
            Return Decimal.MaxValue
        End If
    End Function

#End Region

#Region "Entropie"

    ''' <summary>
    ''' This override computes nothing. Its inputs are neither checked nor used, and the result is
    ''' always the not-available marker Decimal.MaxValue. Callers must treat that value as missing,
    ''' not as an entropy.
    ''' </summary>
    Public Overrides Function EntropyLiquid(P As Decimal, T As Decimal) As Decimal
        ' P and T are never read here, so any arguments give this same result without throwing.
        ' That includes values ViscosityLiquid would reject through Util.IsValidNumber and
        ' pressures outside LiquidValidityRange.
        Return Decimal.MaxValue
    End Function

#End Region

#End Region

End Class
End Namespace
