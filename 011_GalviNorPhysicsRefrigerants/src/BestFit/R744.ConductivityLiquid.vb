' Computes a pressure- and temperature-dependent value for one partial class by overriding a
' base-class member with piecewise best-fit polynomials. Inputs first pass the Util validity
' checks. The raw pressure is then matched against range objects that the class reads but does not
' define here, namely the liquid range, the supercritical range and three supercritical
' temperature bands. Only after a fit is chosen is the pressure converted with Util.kPaToPsi, so
' range bounds and polynomial coefficients use different units. No state is shared between calls,
' and any combination of inputs with no matching fit yields the Decimal.MaxValue sentinel.
Imports GalviNor.Physics.Refrigerants.BestFit
Imports GalviNor.Physics
Namespace BestFit

    Partial Public Class R744
        Inherits ARefrigerantBestFit

#Region "Properties"

        ''' <summary>
        ''' Picks one of four best-fit polynomials, going by pressure first and then by temperature.
        ''' A valid P inside the liquid range always uses the liquid fit, whatever T is. A P inside
        ''' the supercritical range uses the first temperature band that contains T. Every other
        ''' case returns Decimal.MaxValue. All range tests include both ends. Each fit is evaluated
        ''' in Double, and only the final sum is converted to the Decimal return type.
        ''' </summary>
        Public Overrides Function ConductivityLiquid(ByVal P As Decimal, _
                                                     ByVal T As Decimal) As Decimal
            ' And, unlike AndAlso, evaluates both operands, so both validity checks always run,
            ' even when the first one fails. If either check fails, the Else branch returns the
            ' sentinel without testing any range.
            If Util.IsValidNumber(P) And _
                Util.IsValidNumber(T) Then
                ' The liquid range is tested before the supercritical range. Where the two
                ' pressure ranges overlap, or share an end value, the liquid fit wins. Swapping
                ' these two blocks changes the result at those pressures. Only pressure is tested
                ' here, so any T, however far outside the fit's data, goes into the liquid
                ' polynomial. The bounds are compared with P before it is converted, so
                ' LiquidValidityRange has to be in the caller's input unit and not in psi.
                If P >= LiquidValidityRange.LowerBounds And _
                            P <= LiquidValidityRange.UpperBounds Then
                    ' The conversion must come after the range test, because the test works in
                    ' input units and the polynomial works in psi. P is passed ByVal, so
                    ' reassigning it does not change the caller's variable. The block returns
                    ' straight away, so the converted P never reaches the supercritical
                    ' comparisons below. With the standard factor of about 6.894757 kPa per psi,
                    ' 6894.757 kPa becomes 1000 psi.
                    P = Util.kPaToPsi(P)
                    ' This is a complete polynomial of total degree 18 in P (psi) and T, with
                    ' (18+1)(18+2)/2 = 190 terms, ordered by rising powers of T and, within each
                    ' power of T, by rising powers of P. The constant is about -2.15e6, and the
                    ' linear T term 61190.88·T is already about 6.12e6 at T = 100. The result
                    ' therefore rests on cancellation between very large terms. The Double sum is
                    ' converted to Decimal on return, and a NaN, an infinity or a magnitude beyond
                    ' Decimal's range raises an OverflowException instead of producing the
                    ' sentinel.
                    Return -2.15135233568523732E+006 - 5398.0314480971127 * _
CDbl(P) - 0.44753090940709117 * Math.Pow(CDbl(P), 2.0) _
+ 0.0027987419602016287 * Math.Pow(CDbl(P), 3.0) + 7.0138575218442401E-006 * Math.Pow(CDbl(P), _
4.0) - 1.2192877226437585E-008 * Math.Pow(CDbl(P), 5.0) - 4.8656918115688926E-012 * Math.Pow(CDbl(P), _
6.0) + 8.500284533462288E-015 * Math.Pow(CDbl(P), 7.0) + 4.851028448543255E-018 * Math.Pow(CDbl(P), _
8.0) - 9.40084609986264E-021 * Math.Pow(CDbl(P), 9.0) + 2.9233520796357135E-024 * Math.Pow(CDbl(P), _
10.0) + 1.5922827486745887E-027 * Math.Pow(CDbl(P), 11.0) - 1.7282707385964427E-030 * Math.Pow(CDbl(P), _
12.0) - 7.2142710423229245E-034 * Math.Pow(CDbl(P), 13.0) - 6.3893171694090446E-037 * Math.Pow(CDbl(P), _
14.0) + 2.0038794967743336E-040 * Math.Pow(CDbl(P), 15.0) - 1.4288987174709693E-043 * Math.Pow(CDbl(P), _
16.0) + 2.6790664111638366E-046 * Math.Pow(CDbl(P), 17.0) + 5.8989692733812079E-050 * Math.Pow(CDbl(P), _
18.0) + 61190.880978622039 * CDbl(T) + 131.06844210427593 * CDbl(P) * CDbl(T) + 0.00531151896587148 * Math.Pow(CDbl(P), _
2.0) * CDbl(T) - 6.8322422955802649E-005 * Math.Pow(CDbl(P), 3.0) * CDbl(T) - 7.8237882721879511E-008 * Math.Pow(CDbl(P), _
4.0) * CDbl(T) + 2.16477576455884E-010 * Math.Pow(CDbl(P), 5.0) * CDbl(T) + 4.6429604070010301E-014 * Math.Pow(CDbl(P), _
6.0) * CDbl(T) - 1.1828651992042157E-016 * Math.Pow(CDbl(P), 7.0) * CDbl(T) - 3.217626062728049E-020 * Math.Pow(CDbl(P), _
8.0) * CDbl(T) + 6.0618222655767323E-023 * Math.Pow(CDbl(P), 9.0) * CDbl(T) + 1.5607403195089962E-026 * Math.Pow(CDbl(P), _
10.0) * CDbl(T) - 2.1077056722581837E-029 * Math.Pow(CDbl(P), 11.0) * CDbl(T) + 2.4288125377589732E-032 * Math.Pow(CDbl(P), _
12.0) * CDbl(T) + 3.1479677344498953E-035 * Math.Pow(CDbl(P), 13.0) * CDbl(T) + 2.9112181463846597E-039 * Math.Pow(CDbl(P), _
14.0) * CDbl(T) + 3.4694850755845794E-043 * Math.Pow(CDbl(P), 15.0) * CDbl(T) - 6.6937516447479246E-045 * Math.Pow(CDbl(P), _
16.0) * CDbl(T) - 3.3961042407360357E-048 * Math.Pow(CDbl(P), 17.0) * CDbl(T) - 641.10092582175974 * Math.Pow(CDbl(T), _
2.0) - 1.1492215751865145 * CDbl(P) * Math.Pow(CDbl(T), 2.0) - 5.4627763150447673E-005 * Math.Pow(CDbl(P), _
2.0) * Math.Pow(CDbl(T), 2.0) + 4.436131596850699E-007 * Math.Pow(CDbl(P), 3.0) * Math.Pow(CDbl(T), _
2.0) + 4.3603834504773252E-011 * Math.Pow(CDbl(P), 4.0) * Math.Pow(CDbl(T), 2.0) - 1.0370429069894258E-012 * Math.Pow(CDbl(P), _
5.0) * Math.Pow(CDbl(T), 2.0) - 2.6152157253386833E-016 * Math.Pow(CDbl(P), 6.0) * Math.Pow(CDbl(T), _
2.0) + 3.2815129533525794E-019 * Math.Pow(CDbl(P), 7.0) * Math.Pow(CDbl(T), 2.0) + 2.3629278638285489E-022 * Math.Pow(CDbl(P), _
8.0) * Math.Pow(CDbl(T), 2.0) - 1.1882261154935277E-025 * Math.Pow(CDbl(P), 9.0) * Math.Pow(CDbl(T), _
2.0) - 3.0593496965382532E-028 * Math.Pow(CDbl(P), 10.0) * Math.Pow(CDbl(T), 2.0) - 1.3035885676456635E-031 * Math.Pow(CDbl(P), _
11.0) * Math.Pow(CDbl(T), 2.0) - 1.5076584782064919E-034 * Math.Pow(CDbl(P), 12.0) * Math.Pow(CDbl(T), _
2.0) - 3.0592753006647942E-037 * Math.Pow(CDbl(P), 13.0) * Math.Pow(CDbl(T), 2.0) + 1.1729455556709038E-041 * Math.Pow(CDbl(P), _
14.0) * Math.Pow(CDbl(T), 2.0) + 8.0105558437681977E-044 * Math.Pow(CDbl(P), 15.0) * Math.Pow(CDbl(T), _
2.0) + 6.9473918141929828E-047 * Math.Pow(CDbl(P), 16.0) * Math.Pow(CDbl(T), 2.0) + 2.4918190667232727 * Math.Pow(CDbl(T), _
3.0) + 0.0035349372976792416 * CDbl(P) * Math.Pow(CDbl(T), 3.0) + 9.4139875979570618E-007 * Math.Pow(CDbl(P), _
2.0) * Math.Pow(CDbl(T), 3.0) + 2.0648205044044922E-010 * Math.Pow(CDbl(P), 3.0) * Math.Pow(CDbl(T), _
3.0) + 1.2722476969344885E-012 * Math.Pow(CDbl(P), 4.0) * Math.Pow(CDbl(T), 3.0) - 2.2643017625300649E-016 * Math.Pow(CDbl(P), _
5.0) * Math.Pow(CDbl(T), 3.0) + 1.9204226123359642E-018 * Math.Pow(CDbl(P), 6.0) * Math.Pow(CDbl(T), _
3.0) + 9.8430497146268457E-022 * Math.Pow(CDbl(P), 7.0) * Math.Pow(CDbl(T), 3.0) - 6.7737321842413971E-025 * Math.Pow(CDbl(P), _
8.0) * Math.Pow(CDbl(T), 3.0) - 5.2651957007609409E-029 * Math.Pow(CDbl(P), 9.0) * Math.Pow(CDbl(T), _
3.0) + 1.5412975443846633E-030 * Math.Pow(CDbl(P), 10.0) * Math.Pow(CDbl(T), 3.0) + 1.8291133671437773E-033 * Math.Pow(CDbl(P), _
11.0) * Math.Pow(CDbl(T), 3.0) + 7.9653422633597136E-037 * Math.Pow(CDbl(P), 12.0) * Math.Pow(CDbl(T), _
3.0) + 9.9553882563539523E-040 * Math.Pow(CDbl(P), 13.0) * Math.Pow(CDbl(T), 3.0) - 5.613518554050479E-043 * Math.Pow(CDbl(P), _
14.0) * Math.Pow(CDbl(T), 3.0) - 7.4168514972846078E-046 * Math.Pow(CDbl(P), 15.0) * Math.Pow(CDbl(T), _
3.0) + 0.0028814918980363752 * Math.Pow(CDbl(T), 4.0) + 5.0754303071842028E-006 * CDbl(P) * Math.Pow(CDbl(T), _
4.0) - 5.8297698424692494E-009 * Math.Pow(CDbl(P), 2.0) * Math.Pow(CDbl(T), 4.0) - 7.4618035602575943E-012 * Math.Pow(CDbl(P), _
3.0) * Math.Pow(CDbl(T), 4.0) + 1.508805531503439E-015 * Math.Pow(CDbl(P), 4.0) * Math.Pow(CDbl(T), _
4.0) + 6.5834280570222417E-018 * Math.Pow(CDbl(P), 5.0) * Math.Pow(CDbl(T), 4.0) - 1.6194378726695282E-021 * Math.Pow(CDbl(P), _
6.0) * Math.Pow(CDbl(T), 4.0) - 6.8388622803487259E-024 * Math.Pow(CDbl(P), 7.0) * Math.Pow(CDbl(T), _
4.0) - 3.682083938099426E-027 * Math.Pow(CDbl(P), 8.0) * Math.Pow(CDbl(T), 4.0) + 1.190099854856922E-030 * Math.Pow(CDbl(P), _
9.0) * Math.Pow(CDbl(T), 4.0) - 1.2593440177653348E-033 * Math.Pow(CDbl(P), 10.0) * Math.Pow(CDbl(T), _
4.0) - 5.89565865860886747899094E-036 * Math.Pow(CDbl(P), 11.0) * Math.Pow(CDbl(T), 4.0) - 1.2265275948127641E-039 * Math.Pow(CDbl(P), _
12.0) * Math.Pow(CDbl(T), 4.0) - 3.0776761641953035E-043 * Math.Pow(CDbl(P), 13.0) * Math.Pow(CDbl(T), _
4.0) + 4.5028880987750575E-045 * Math.Pow(CDbl(P), 14.0) * Math.Pow(CDbl(T), 4.0) - 3.6199308832782468E-005 * Math.Pow(CDbl(T), _
5.0) - 3.7777336276213853E-008 * CDbl(P) * Math.Pow(CDbl(T), 5.0) - 7.3720522853106727E-012 * Math.Pow(CDbl(P), _
2.0) * Math.Pow(CDbl(T), 5.0) - 5.9089832245818424E-015 * Math.Pow(CDbl(P), 3.0) * Math.Pow(CDbl(T), _
5.0) - 7.5261328121007782E-018 * Math.Pow(CDbl(P), 4.0) * Math.Pow(CDbl(T), 5.0) + 9.4739742154272172E-021 * Math.Pow(CDbl(P), _
5.0) * Math.Pow(CDbl(T), 5.0) - 2.8801606535564333E-023 * Math.Pow(CDbl(P), 6.0) * Math.Pow(CDbl(T), _
5.0) - 3.4632814175159674E-028 * Math.Pow(CDbl(P), 7.0) * Math.Pow(CDbl(T), 5.0) + 1.5293792700706302E-029 * Math.Pow(CDbl(P), _
8.0) * Math.Pow(CDbl(T), 5.0) - 4.7334260637361742E-033 * Math.Pow(CDbl(P), 9.0) * Math.Pow(CDbl(T), _
5.0) - 2.3427679657254736E-035 * Math.Pow(CDbl(P), 10.0) * Math.Pow(CDbl(T), 5.0) - 2.4502207181053132E-039 * Math.Pow(CDbl(P), _
11.0) * Math.Pow(CDbl(T), 5.0) + 3.7326059503246239E-042 * Math.Pow(CDbl(P), 12.0) * Math.Pow(CDbl(T), _
5.0) - 1.1193777270789992E-044 * Math.Pow(CDbl(P), 13.0) * Math.Pow(CDbl(T), 5.0) - 5.1345549343450641E-008 * Math.Pow(CDbl(T), _
6.0) - 5.9366556833445861E-011 * CDbl(P) * Math.Pow(CDbl(T), 6.0) + 1.1177215606420665E-013 * Math.Pow(CDbl(P), _
2.0) * Math.Pow(CDbl(T), 6.0) + 7.1238479594798322E-017 * Math.Pow(CDbl(P), 3.0) * Math.Pow(CDbl(T), _
6.0) - 5.5767161080902201E-020 * Math.Pow(CDbl(P), 4.0) * Math.Pow(CDbl(T), 6.0) - 6.9273031715430088E-024 * Math.Pow(CDbl(P), _
5.0) * Math.Pow(CDbl(T), 6.0) - 7.1597990577986522E-027 * Math.Pow(CDbl(P), 6.0) * Math.Pow(CDbl(T), _
6.0) + 1.2704206530763641E-028 * Math.Pow(CDbl(P), 7.0) * Math.Pow(CDbl(T), 6.0) + 2.0648811136325697E-032 * Math.Pow(CDbl(P), _
8.0) * Math.Pow(CDbl(T), 6.0) - 1.3975611859297107E-035 * Math.Pow(CDbl(P), 9.0) * Math.Pow(CDbl(T), _
6.0) + 1.0043257323151432E-037 * Math.Pow(CDbl(P), 10.0) * Math.Pow(CDbl(T), 6.0) + 7.4372762615183553E-042 * Math.Pow(CDbl(P), _
11.0) * Math.Pow(CDbl(T), 6.0) - 1.6179067269657188E-044 * Math.Pow(CDbl(P), 12.0) * Math.Pow(CDbl(T), _
6.0) + 4.4860598262369846E-010 * Math.Pow(CDbl(T), 7.0) + 3.1955516219607336E-013 * CDbl(P) * Math.Pow(CDbl(T), _
7.0) + 2.455454250276298E-016 * Math.Pow(CDbl(P), 2.0) * Math.Pow(CDbl(T), 7.0) + 1.3475015846618628E-019 * Math.Pow(CDbl(P), _
3.0) * Math.Pow(CDbl(T), 7.0)- 1.5084422314786E-022 * Math.Pow(CDbl(P), 4.0) * Math.Pow(CDbl(T), 7.0) + 3.0622102659241025E-026 * Math.Pow(CDbl(P), _
5.0) * Math.Pow(CDbl(T), 7.0) + 2.237884384022339E-028 * Math.Pow(CDbl(P), 6.0) * Math.Pow(CDbl(T), _
7.0) + 5.49934889835938E-032 * Math.Pow(CDbl(P), 7.0) * Math.Pow(CDbl(T), 7.0) - 3.1019455758781622E-034 * Math.Pow(CDbl(P), _
8.0) * Math.Pow(CDbl(T), 7.0) + 4.2857821165073192E-037 * Math.Pow(CDbl(P), 9.0) * Math.Pow(CDbl(T), _
7.0) - 1.8694801424305653E-040 * Math.Pow(CDbl(P), 10.0) * Math.Pow(CDbl(T), 7.0) + 1.860739313046964E-043 * Math.Pow(CDbl(P), _
11.0) * Math.Pow(CDbl(T), 7.0) + 1.3348399870666553E-012 * Math.Pow(CDbl(T), 8.0) + 7.7645783359324357E-016 * CDbl(P) * Math.Pow(CDbl(T), _
8.0) - 1.3236833081746118E-018 * Math.Pow(CDbl(P), 2.0) * Math.Pow(CDbl(T), 8.0) - 2.5558921424000917E-022 * Math.Pow(CDbl(P), _
3.0) * Math.Pow(CDbl(T), 8.0) + 2.5932640367571245E-025 * Math.Pow(CDbl(P), 4.0) * Math.Pow(CDbl(T), _
8.0) + 1.8905503651428023E-030 * Math.Pow(CDbl(P), 5.0) * Math.Pow(CDbl(T), 8.0)- 1.99004124213323347936126E-031 * Math.Pow(CDbl(P), 6.0) * Math.Pow(CDbl(T), _
8.0) - 1.6286155812218415E-033 * Math.Pow(CDbl(P), 7.0) * Math.Pow(CDbl(T), 8.0) + 1.842319325768155E-037 * Math.Pow(CDbl(P), _
8.0) * Math.Pow(CDbl(T), 8.0) - 8.018357172174499E-040 * Math.Pow(CDbl(P), 9.0) * Math.Pow(CDbl(T), _
8.0) - 2.5421908887144922E-043 * Math.Pow(CDbl(P), 10.0) * Math.Pow(CDbl(T), 8.0) - 3.8295345447381558E-015 * Math.Pow(CDbl(T), 9.0) - 2.3754777755488484E-018 * CDbl(P) * Math.Pow(CDbl(T), _
9.0) - 6.1209531479561275E-021 * Math.Pow(CDbl(P), 2.0) * Math.Pow(CDbl(T), 9.0) + 1.9241396225128682E-025 * Math.Pow(CDbl(P), _
3.0) * Math.Pow(CDbl(T), 9.0) + 2.6876832255656287E-027 * Math.Pow(CDbl(P), 4.0) * Math.Pow(CDbl(T), _
9.0) - 2.3733070732592647E-030 * Math.Pow(CDbl(P), 5.0) * Math.Pow(CDbl(T), 9.0) - 1.6145295480160782E-033 * Math.Pow(CDbl(P), _
6.0) * Math.Pow(CDbl(T), 9.0) + 4.974866156691914E-037 * Math.Pow(CDbl(P), 7.0) * Math.Pow(CDbl(T), 9.0) - 1.757925621448324E-040 * Math.Pow(CDbl(P), _
8.0) * Math.Pow(CDbl(T), 9.0) - 8.98655598716284E-043 * Math.Pow(CDbl(P), 9.0) * Math.Pow(CDbl(T), _
9.0) - 2.499195461904322E-017 * Math.Pow(CDbl(T), 10.0) - 7.3084755903986228E-021 * CDbl(P) * Math.Pow(CDbl(T), _
10.0) + 4.8666120708792966E-024 * Math.Pow(CDbl(P), 2.0) * Math.Pow(CDbl(T), 10.0) + 3.9715334766232755E-027 * Math.Pow(CDbl(P), _
3.0) * Math.Pow(CDbl(T), 10.0) + 3.0259389964530834E-030 * Math.Pow(CDbl(P), 4.0) * Math.Pow(CDbl(T), _
10.0) - 5.0899390877947216E-033 * Math.Pow(CDbl(P), 5.0) * Math.Pow(CDbl(T), 10.0) + 1.9111767718939945E-035 * Math.Pow(CDbl(P), _
6.0) * Math.Pow(CDbl(T), 10.0) + 3.9393676898322865E-039 * Math.Pow(CDbl(P), 7.0) * Math.Pow(CDbl(T), _
10.0) + 9.0820036177812169E-042 * Math.Pow(CDbl(P), 8.0) * Math.Pow(CDbl(T), 10.0) + 4.6334098099119625E-021 * Math.Pow(CDbl(T), _
11.0) + 3.0010394267278558E-023 * CDbl(P) * Math.Pow(CDbl(T), 11.0) + 8.2136714328620344E-026 * Math.Pow(CDbl(P), _
2.0) * Math.Pow(CDbl(T), 11.0) - 3.167675594715766E-029 * Math.Pow(CDbl(P), 3.0) * Math.Pow(CDbl(T), _
11.0) - 5.7470006915000798E-033 * Math.Pow(CDbl(P), 4.0) * Math.Pow(CDbl(T), 11.0) + 3.7000940346822686E-035 * Math.Pow(CDbl(P), _
5.0) * Math.Pow(CDbl(T), 11.0) - 1.8665459664956833E-039 * Math.Pow(CDbl(P), 6.0) * Math.Pow(CDbl(T), _
11.0) - 1.2600093985213231E-041 * Math.Pow(CDbl(P), 7.0) * Math.Pow(CDbl(T), 11.0) + 3.4234891173055089E-022 * Math.Pow(CDbl(T), _
12.0) + 8.1536903277565043E-026 * CDbl(P) * Math.Pow(CDbl(T), 12.0) + 7.4235877372713747E-029 * Math.Pow(CDbl(P), _
2.0) * Math.Pow(CDbl(T), 12.0) - 1.9433397899316649E-031 * Math.Pow(CDbl(P), 3.0) * Math.Pow(CDbl(T), _
12.0) + 8.7982351119773126E-035 * Math.Pow(CDbl(P), 4.0) * Math.Pow(CDbl(T), 12.0)- 2.0256531206574253E-037 * Math.Pow(CDbl(P), 5.0) * Math.Pow(CDbl(T), _
12.0) - 1.0267760942114028E-040 * Math.Pow(CDbl(P), 6.0) * Math.Pow(CDbl(T), 12.0) + 4.6667440403297902E-025 * Math.Pow(CDbl(T), _
13.0) - 6.1539889563229774E-028 * CDbl(P) * Math.Pow(CDbl(T), 13.0) - 6.2315489275880265E-031 * Math.Pow(CDbl(P), _
2.0) * Math.Pow(CDbl(T), 13.0) + 4.6928398416987195E-034 * Math.Pow(CDbl(P), 3.0) * Math.Pow(CDbl(T), _
13.0) - 5.3167570026870917E-037 * Math.Pow(CDbl(P), 4.0) * Math.Pow(CDbl(T), 13.0)+ 5.5337172611941171E-040 * Math.Pow(CDbl(P), 5.0) * Math.Pow(CDbl(T), _
13.0) - 4.1348047901135101E-027 * Math.Pow(CDbl(T), 14.0) - 1.3287418590641671E-030 * CDbl(P) * Math.Pow(CDbl(T), _
14.0) + 7.8376333770063361E-035 * Math.Pow(CDbl(P), 2.0) * Math.Pow(CDbl(T), 14.0) + 2.3852003070233092E-036 * Math.Pow(CDbl(P), _
3.0) * Math.Pow(CDbl(T), 14.0) + 3.2655708627788505E-040 * Math.Pow(CDbl(P), 4.0) * Math.Pow(CDbl(T), _
14.0) - 8.0398297604906828E-030 * Math.Pow(CDbl(T), 15.0) + 1.4080888862978249E-032 * CDbl(P) * Math.Pow(CDbl(T), _
15.0) - 2.8084434573750858E-036 * Math.Pow(CDbl(P), 2.0) * Math.Pow(CDbl(T), 15.0) - 5.0892940766116109E-039 * Math.Pow(CDbl(P), _
3.0) * Math.Pow(CDbl(T), 15.0) + 6.8875314067227696E-032 * Math.Pow(CDbl(T), 16.0) - 2.7060116428743613E-035 * CDbl(P) * Math.Pow(CDbl(T), _
16.0) + 8.7168188313347911E-039 * Math.Pow(CDbl(P), 2.0) * Math.Pow(CDbl(T), 16.0) - 1.2885495667399372E-034 * Math.Pow(CDbl(T), _
17.0) + 1.2972589357824135E-038 * CDbl(P) * Math.Pow(CDbl(T), 17.0) + _
8.2676360115470994E-038 * Math.Pow(CDbl(T), 18.0)
                End If

                ' This block is reached only for a valid P outside the liquid range, because the
                ' liquid block always returns. P is still in input units here, so
                ' SuperCriticalRange must be in those units too. If P is outside both pressure
                ' ranges, control skips to the final Return and the sentinel comes back.
                If P >= SuperCriticalRange.LowerBounds And _
                 P <= SuperCriticalRange.UpperBounds Then
                    ' The three temperature bands are tested in order 1, 2, 3, and the first match
                    ' returns. Because each test includes both ends, a T equal to an edge shared
                    ' by two bands is handled by the earlier band. A T that lies in no band,
                    ' including a gap between bands, falls through all three tests and reaches the
                    ' sentinel at the end of the function.
                    If T >= SuperCriticalTemperatureRange1.LowerBounds And _
                     T <= SuperCriticalTemperatureRange1.UpperBounds Then
                        ' The conversion happens inside each band's block and only after both the
                        ' pressure and temperature tests pass. A T that misses this band therefore
                        ' leaves P in input units for the next band's test. Converting P once
                        ' before the band tests would not affect those tests, since they compare T
                        ' only. It would, however, change P for code that expects the raw value.
                        P = Util.kPaToPsi(P)
                        ' This is a complete polynomial of total degree 5 in P (psi) and T, with
                        ' (5+1)(5+2)/2 = 21 terms. It is much smaller than the other fits, so its
                        ' terms stay close in size. At P = 1000 psi, for example, the linear
                        ' pressure term adds 0.0023444·1000 ≈ 2.344 and the P^2 term adds
                        ' 8.2349e-7·1e6 ≈ 0.823. The coefficients assume psi, so passing the
                        ' unconverted P would give a different and meaningless result without any
                        ' error.
                        Return 1.6403409088306127 + 0.0023444103725667846 * _
                                CDbl(P) + 8.2349147477709058E-007 * _
                                Math.Pow(CDbl(P), 2.0) + 9.765405145683566E-011 * _
                                Math.Pow(CDbl(P), 3.0) + 7.9880147856810322E-015 * _
                                Math.Pow(CDbl(P), 4.0) - 1.0167826134303049E-018 * _
                                Math.Pow(CDbl(P), 5.0) - 0.036959969819586866 * _
                                CDbl(T) - 4.6130447207345286E-005 * CDbl(P) * _
                                CDbl(T) - 1.1304888946297189E-008 * Math.Pow(CDbl(P), _
                                2.0) * CDbl(T) - 9.4472087175142604E-013 * _
                                Math.Pow(CDbl(P), 3.0) * CDbl(T) - 2.2050911634458413E-018 * _
                                Math.Pow(CDbl(P), 4.0) * CDbl(T) + 0.00040771863170191035 * _
                                Math.Pow(CDbl(T), 2.0) + 3.3569149135701064E-007 * _
                                CDbl(P) * Math.Pow(CDbl(T), 2.0) + 5.2163602978076544E-011 * _
                                Math.Pow(CDbl(P), 2.0) * Math.Pow(CDbl(T), 2.0) + 1.8701563578808193E-015 * _
                                Math.Pow(CDbl(P), 3.0) * Math.Pow(CDbl(T), 2.0) - 2.235578018128799E-006 * _
                                Math.Pow(CDbl(T), 3.0) - 1.0751911147195473E-009 * _
                                CDbl(P) * Math.Pow(CDbl(T), 3.0) - 7.8512375574187763E-014 * _
                                Math.Pow(CDbl(P), 2.0) * Math.Pow(CDbl(T), 3.0) + 5.9392263562176562E-009 * _
                                Math.Pow(CDbl(T), 4.0) + 1.2783179053449571E-012 * _
                                CDbl(P) * Math.Pow(CDbl(T), 4.0) - 6.1535014382404968E-012 * _
                                Math.Pow(CDbl(T), 5.0)
                    End If
                    ' This test is reached only when T is outside band 1. If band 1 and band 2
                    ' share an end value, that T has already been handled by band 1 and never gets
                    ' here.
                    If T >= SuperCriticalTemperatureRange2.LowerBounds And _
                     T <= SuperCriticalTemperatureRange2.UpperBounds Then
                        ' P is converted here, inside the band 2 block. The band 1 block did not
                        ' convert it because that block returns only when it matches, so P is
                        ' still in input units when band 2 is tested.
                        P = Util.kPaToPsi(P)
                        ' This is a complete polynomial of total degree 17 in P (psi) and T, with
                        ' (17+1)(17+2)/2 = 171 terms, running from the constant to P^17 and T^17.
                        ' The constant is about -2.72e7, and the linear T term is 247570·T, which
                        ' is already about 2.48e7 at T = 100. The result therefore depends on
                        ' cancellation between terms tens of millions in size, and rounding or
                        ' dropping any coefficient shifts it by far more than that coefficient
                        ' seems to weigh. Several lines here end with an operator and no
                        ' underscore. They continue through implicit line continuation, so moving
                        ' an operator to the start of the next line needs an underscore added.
                        Return -2.7184410093542982E+007 - 15710.260319641318 * _
                                CDbl(P) - 12.366528758295814 * Math.Pow(CDbl(P), _
                                2.0) + 0.05092041024563405 * Math.Pow(CDbl(P), 3.0) _
                                + 3.4748181975133078E-006 * Math.Pow(CDbl(P), _
                                4.0) - 7.2980542821876218E-009 * Math.Pow(CDbl(P), _
                                5.0) - 9.5767903060310035E-013 * Math.Pow(CDbl(P), _
                                6.0) + 6.5527233557495268E-016 * Math.Pow(CDbl(P), _
                                7.0) + 1.4140237152473837E-020 * Math.Pow(CDbl(P), _
                                8.0) - 1.4757280916983041E-022 * Math.Pow(CDbl(P), _
                                9.0) - 1.0000957930240337E-025 * Math.Pow(CDbl(P), _
                                10.0) - 8.89985569441444E-029 * Math.Pow(CDbl(P), _
                                11.0) - 3.0728641634214705E-032 * Math.Pow(CDbl(P), _
                                12.0) + 3.3567624757325239E-035 * Math.Pow(CDbl(P), _
                                13.0) + 2.598059899116068E-038 * Math.Pow(CDbl(P), _
                                14.0) - 9.1325714182812149E-042 * Math.Pow(CDbl(P), _
                                15.0) + 1.5756901274129185E-045 * Math.Pow(CDbl(P), _
                                16.0) - 2.5522208136443458E-049 * Math.Pow(CDbl(P), _
                                17.0) + 247570.04719953777 * CDbl(T) + _
                                134.65523060195963 * CDbl(P) * CDbl(T) - _
                                0.1618070307006585 * Math.Pow(CDbl(P), 2.0) * _
                                CDbl(T) - 0.00019921427875653177 * Math.Pow(CDbl(P), 3.0) * _
                                CDbl(T) - 5.9081409591685379E-008 * Math.Pow(CDbl(P), 4.0) * _
                                CDbl(T) + 1.7232670925483198E-011 * Math.Pow(CDbl(P), 5.0) _
                                * CDbl(T) + 1.4533971927781078E-014 * Math.Pow(CDbl(P), 6.0) *
                                CDbl(T) + 7.1362593026178245E-019 * Math.Pow(CDbl(P), 7.0) *
                                CDbl(T) - 3.7066932607860611E-022 * Math.Pow(CDbl(P), 8.0) *
                                CDbl(T) + 2.35018807748308176909131E-024 * Math.Pow(CDbl(P), 9.0) *
                                CDbl(T) + 2.140193472431957E-027 * Math.Pow(CDbl(P), 10.0) *
                                CDbl(T) + 4.5098066719270905E-031 * Math.Pow(CDbl(P), 11.0) *
                                CDbl(T) - 4.041351030967E-034 * Math.Pow(CDbl(P), 12.0) *
                                CDbl(T) - 3.3273763884703629E-037 * Math.Pow(CDbl(P), 13.0) *
                                CDbl(T) - 9.4195755336458E-041 * Math.Pow(CDbl(P), 14.0) *
                                CDbl(T) + 1.0037608287909704E-044 * Math.Pow(CDbl(P), 15.0) *
                                CDbl(T) + 5.5839357622046776E-048 * Math.Pow(CDbl(P), 16.0) *
                                CDbl(T) - 190.84008773590161 * Math.Pow(CDbl(T), 2.0) + _
                                0.29436057850465601 * CDbl(P) * Math.Pow(CDbl(T), _
                                2.0) + 0.00036928050503614632 * Math.Pow(CDbl(P), 2.0) * _
                                Math.Pow(CDbl(T), 2.0) - 1.8638755288960978E-007 * _
                                Math.Pow(CDbl(P), 3.0) * Math.Pow(CDbl(T), 2.0) + 6.63891957222314E-011 * _
                                Math.Pow(CDbl(P), 4.0) * Math.Pow(CDbl(T), 2.0) + 1.0057112849339845E-013 * _
                                Math.Pow(CDbl(P), 5.0) * Math.Pow(CDbl(T), 2.0) + 6.7866911895536339E-018 * _
                                Math.Pow(CDbl(P), 6.0) * Math.Pow(CDbl(T), 2.0) - 2.9326564294575275E-020 * _
                                Math.Pow(CDbl(P), 7.0) * Math.Pow(CDbl(T), 2.0) - 1.7659076814369808E-023 * _
                                Math.Pow(CDbl(P), 8.0) * Math.Pow(CDbl(T), 2.0) - 4.7730440575301245E-027 * _
                                Math.Pow(CDbl(P), 9.0) * Math.Pow(CDbl(T), 2.0) - 1.0713269155645327E-030 * _
                                Math.Pow(CDbl(P), 10.0) * Math.Pow(CDbl(T), 2.0) + _
                                1.1322187474321577E-034 * Math.Pow(CDbl(P), 11.0) * _
                                Math.Pow(CDbl(T), 2.0) + 1.4472643152667907E-036 * _
                                Math.Pow(CDbl(P), 12.0) * Math.Pow(CDbl(T), 2.0) + 1.4844168004318832E-039 * _
                                Math.Pow(CDbl(P), 13.0) * Math.Pow(CDbl(T), 2.0) + 2.695925789098723E-043 * _
                                Math.Pow(CDbl(P), 14.0) * Math.Pow(CDbl(T), 2.0) - _
                                1.1201099224112728E-046 * Math.Pow(CDbl(P), 15.0) *
                                Math.Pow(CDbl(T), 2.0) - 2.3918799550502254 * Math.Pow(CDbl(T), 3.0) - _
                                0.00064672214854817358 * CDbl(P) * Math.Pow(CDbl(T), _
                                3.0) + 2.411311816134875E-006 * Math.Pow(CDbl(P), 2.0) * _
                                Math.Pow(CDbl(T), 3.0) + 5.6840803089050338E-010 * _
                                Math.Pow(CDbl(P), 3.0) * Math.Pow(CDbl(T), 3.0) + 4.4939190658915781E-013 * _
                                Math.Pow(CDbl(P), 4.0) * Math.Pow(CDbl(T), 3.0) + _
                                7.1202173804737872E-017 * Math.Pow(CDbl(P), 5.0) * _
                                Math.Pow(CDbl(T), 3.0) - 9.5569156863183939E-020 * _
                                Math.Pow(CDbl(P), 6.0) * Math.Pow(CDbl(T), 3.0) - 4.7960438746589605E-023 * _
                                Math.Pow(CDbl(P), 7.0) * Math.Pow(CDbl(T), 3.0) - 1.2457312474104001E-026 * _
                                Math.Pow(CDbl(P), 8.0) * Math.Pow(CDbl(T), 3.0) - 1.6016005223866224E-029 * _
                                Math.Pow(CDbl(P), 9.0) * Math.Pow(CDbl(T), 3.0) - 1.3014263497332311E-032 * _
                                Math.Pow(CDbl(P), 10.0) * Math.Pow(CDbl(T), 3.0) - _
                                1.9293685990571657E-037 * Math.Pow(CDbl(P), 11.0) * _
                                Math.Pow(CDbl(T), 3.0) + 3.0825841790713169E-039 * _
                                Math.Pow(CDbl(P), 12.0) * Math.Pow(CDbl(T), 3.0) - _
                                3.374148382097327E-042 * Math.Pow(CDbl(P), 13.0) *
                                Math.Pow(CDbl(T), 3.0) + 4.6672513334155175E-046 * _
                                Math.Pow(CDbl(P), 14.0) * Math.Pow(CDbl(T), 3.0) - _
                                0.0041820461812155059 * Math.Pow(CDbl(T), 4.0) -
                                0.0000061544010553567694 * CDbl(P) * Math.Pow(CDbl(T), _
                                4.0) + 4.4442930333596202E-009 * Math.Pow(CDbl(P), 2.0) * _
                                Math.Pow(CDbl(T), 4.0) + 1.498623862879682E-012 * _
                                Math.Pow(CDbl(P), 3.0) * Math.Pow(CDbl(T), 4.0) + 3.387559534778412E-016 * _
                                Math.Pow(CDbl(P), 4.0) * Math.Pow(CDbl(T), 4.0) - 7.55993194141642E-019 * _
                                Math.Pow(CDbl(P), 5.0) * Math.Pow(CDbl(T), 4.0) - 2.2347762550346963E-022 * _
                                Math.Pow(CDbl(P), 6.0) * Math.Pow(CDbl(T), 4.0) + 3.0157578333524932E-025 * _
                                Math.Pow(CDbl(P), 7.0) * Math.Pow(CDbl(T), 4.0) + 1.9163573648536121E-028 * _
                                Math.Pow(CDbl(P), 8.0) * Math.Pow(CDbl(T), 4.0) - 1.1181452848422482E-032 * _
                                Math.Pow(CDbl(P), 9.0) * Math.Pow(CDbl(T), 4.0) - _
                                3.1057769148958187E-035 * Math.Pow(CDbl(P), 10.0) * _
                                Math.Pow(CDbl(T), 4.0) - 3.0327808079841315E-039 * _
                                Math.Pow(CDbl(P), 11.0) * Math.Pow(CDbl(T), 4.0) - _
                                2.5201518249266164E-041 * Math.Pow(CDbl(P), 12.0) *
                                Math.Pow(CDbl(T), 4.0) + 2.734744826193418E-045 * _
                                Math.Pow(CDbl(P), 13.0) * Math.Pow(CDbl(T), 4.0) + _
                                1.2029198116743965E-005 * Math.Pow(CDbl(T), 5.0) - _
                                2.0136565378509438E-008 * CDbl(P) * Math.Pow(CDbl(T), _
                                5.0) - 5.2973210341562082E-012 * Math.Pow(CDbl(P), 2.0) * _
                                Math.Pow(CDbl(T), 5.0) - 1.4230466329384348E-015 * _
                                Math.Pow(CDbl(P), 3.0) * Math.Pow(CDbl(T), 5.0) - 2.318387230304175E-018 * _
                                Math.Pow(CDbl(P), 4.0) * Math.Pow(CDbl(T), 5.0) - 3.447524107666872E-021 * _
                                Math.Pow(CDbl(P), 5.0) * Math.Pow(CDbl(T), 5.0) + 3.463092692871561E-025 * _
                                Math.Pow(CDbl(P), 6.0) * Math.Pow(CDbl(T), 5.0) + _
                                1.7544342428520814E-027 * Math.Pow(CDbl(P), 7.0) * _
                                Math.Pow(CDbl(T), 5.0) + 6.1649720776283515E-031 * _
                                Math.Pow(CDbl(P), 8.0) * Math.Pow(CDbl(T), 5.0) - 7.5733832579338587E-035 * _
                                Math.Pow(CDbl(P), 9.0) * Math.Pow(CDbl(T), 5.0) + _
                                3.0509446215393417E-038 * Math.Pow(CDbl(P), 10.0) * _
                                Math.Pow(CDbl(T), 5.0) + 2.3863273726672637E-041 * _
                                Math.Pow(CDbl(P), 11.0) * Math.Pow(CDbl(T), 5.0) + _
                                9.0525765625948948E-045 * Math.Pow(CDbl(P), 12.0) *
                                Math.Pow(CDbl(T), 5.0) + 8.893848848185753E-008 *
                                Math.Pow(CDbl(T), 6.0) - 2.3055831094031598E-011 *
                                CDbl(P) * Math.Pow(CDbl(T), 6.0) - 5.9748378461226512E-014 *
                                Math.Pow(CDbl(P), 2.0) * Math.Pow(CDbl(T), 6.0) - _
                                1.2088015947886026E-017 * Math.Pow(CDbl(P), 3.0) * _
                                Math.Pow(CDbl(T), 6.0) - 5.4745477799444337E-021 * _
                                Math.Pow(CDbl(P), 4.0) * Math.Pow(CDbl(T), 6.0) - _
                                7.2474314158280648E-024 * Math.Pow(CDbl(P), 5.0) * _
                                Math.Pow(CDbl(T), 6.0) + 2.2885934934044682E-027 * _
                                Math.Pow(CDbl(P), 6.0) * Math.Pow(CDbl(T), 6.0) + _
                                2.769502769378906E-030 * Math.Pow(CDbl(P), 7.0) * _
                                Math.Pow(CDbl(T), 6.0) - 6.4401177674015943E-034 * _
                                Math.Pow(CDbl(P), 8.0) * Math.Pow(CDbl(T), 6.0) - _
                                2.111022365137016E-037 * Math.Pow(CDbl(P), 9.0) * _
                                Math.Pow(CDbl(T), 6.0) + 8.6565860809328172E-040 * _
                                Math.Pow(CDbl(P), 10.0) * Math.Pow(CDbl(T), 6.0) + _
                                1.4666777296371894E-044 * Math.Pow(CDbl(P), 11.0) *
                                Math.Pow(CDbl(T), 6.0) + 2.3509081230076239E-010 * _
                                Math.Pow(CDbl(T), 7.0) + 1.2418613853834496E-013 * _
                                CDbl(P) * Math.Pow(CDbl(T), 7.0) - 1.9466907036192096E-016 * _
                                Math.Pow(CDbl(P), 2.0) * Math.Pow(CDbl(T), 7.0) + _
                                1.8919724452608206E-021 * Math.Pow(CDbl(P), 3.0) *
                                Math.Pow(CDbl(T), 7.0) + 2.1540367375308097E-023 * _
                                Math.Pow(CDbl(P), 4.0) * Math.Pow(CDbl(T), 7.0) - _
                                5.8371777104034543E-027 * Math.Pow(CDbl(P), 5.0) * _
                                Math.Pow(CDbl(T), 7.0) - 3.1039780765060162E-030 * _
                                Math.Pow(CDbl(P), 6.0) * Math.Pow(CDbl(T), 7.0) - _
                                9.9841583226651949E-033 * Math.Pow(CDbl(P), 7.0) * _
                                Math.Pow(CDbl(T), 7.0) - 7.588102141612274E-036 * _
                                Math.Pow(CDbl(P), 8.0) * Math.Pow(CDbl(T), 7.0) + _
                                3.2011644196680663E-039 * Math.Pow(CDbl(P), 9.0) * _
                                Math.Pow(CDbl(T), 7.0) - 8.0820258872042253E-043 * _
                                Math.Pow(CDbl(P), 10.0) * Math.Pow(CDbl(T), 7.0) + _
                                2.1477219749810919E-014 * Math.Pow(CDbl(T), 8.0) + _
                                8.9186451511843152E-016 * CDbl(P) * Math.Pow(CDbl(T), _
                                8.0) - 2.9602841166590593E-019 * Math.Pow(CDbl(P), _
                                2.0) * Math.Pow(CDbl(T), 8.0) + 2.0197202453240305E-022 * _
                                Math.Pow(CDbl(P), 3.0) * Math.Pow(CDbl(T), 8.0) + _
                                1.7203696550981142E-025 * Math.Pow(CDbl(P), 4.0) * _
                                Math.Pow(CDbl(T), 8.0) + 4.2665953157210197E-030 * _
                                Math.Pow(CDbl(P), 5.0) * Math.Pow(CDbl(T), 8.0) - _
                                5.1376743997142248E-032 * Math.Pow(CDbl(P), 6.0) * _
                                Math.Pow(CDbl(T), 8.0) - 5.1023754895767689E-035 * _
                                Math.Pow(CDbl(P), 7.0) * Math.Pow(CDbl(T), 8.0) + _
                                1.5542201576360017E-039 * Math.Pow(CDbl(P), 8.0) * _
                                Math.Pow(CDbl(T), 8.0) - 7.5799325577541499E-042 * _
                                Math.Pow(CDbl(P), 9.0) * Math.Pow(CDbl(T), 8.0) - _
                                2.5720268303991599E-015 * Math.Pow(CDbl(T), 9.0) + _
                                2.9869491788715596E-018 * CDbl(P) * Math.Pow(CDbl(T), _
                                9.0) + 2.9208351473380431E-022 * Math.Pow(CDbl(P), _
                                2.0) * Math.Pow(CDbl(T), 9.0) + 7.556978648233139E-025 * _
                                Math.Pow(CDbl(P), 3.0) * Math.Pow(CDbl(T), 9.0) + _
                                4.6067678248316275E-028 * Math.Pow(CDbl(P), 4.0) * _
                                Math.Pow(CDbl(T), 9.0) + 2.2311751082527895E-032 * _
                                Math.Pow(CDbl(P), 5.0) * Math.Pow(CDbl(T), 9.0) - _
                                7.1799920372342409E-035 * Math.Pow(CDbl(P), 6.0) * _
                                Math.Pow(CDbl(T), 9.0) + 5.3664501523649635E-038 * _
                                Math.Pow(CDbl(P), 7.0) * Math.Pow(CDbl(T), 9.0) + _
                                2.9945443052292566E-044 * Math.Pow(CDbl(P), 8.0) * _
                                Math.Pow(CDbl(T), 9.0) - 1.2069845597332975E-017 * _
                                Math.Pow(CDbl(T), 10.0) + 4.3281634238985179E-021 * _
                                CDbl(P) * Math.Pow(CDbl(T), 10.0) + 2.9173093889922791E-024 *
                                Math.Pow(CDbl(P), 2.0) * Math.Pow(CDbl(T), 10.0) - 1.4313598483812306E-028 *
                                Math.Pow(CDbl(P), 3.0) * Math.Pow(CDbl(T), 10.0) + _
                                1.711315395087075E-032 * Math.Pow(CDbl(P), 4.0) * _
                                Math.Pow(CDbl(T), 10.0) + 5.5649685701338879E-034 * _
                                Math.Pow(CDbl(P), 5.0) * Math.Pow(CDbl(T), 10.0) + _
                                8.9195545711075312E-037 * Math.Pow(CDbl(P), 6.0) * _
                                Math.Pow(CDbl(T), 10.0) + 2.4139400652061788E-040 * _
                                Math.Pow(CDbl(P), 7.0) * Math.Pow(CDbl(T), 10.0) - _
                                2.4476933649037792E-020 * Math.Pow(CDbl(T), 11.0) - _
                                1.4197525160042439E-023 * CDbl(P) * Math.Pow(CDbl(T), _
                                11.0) + 8.0288600003746983E-027 * Math.Pow(CDbl(P), 2.0) *
                                Math.Pow(CDbl(T), 11.0) - 1.3604622252199261E-029 *
                                Math.Pow(CDbl(P), 3.0) * Math.Pow(CDbl(T), 11.0) - _
                                3.1033688569321352E-033 * Math.Pow(CDbl(P), 4.0) * _
                                Math.Pow(CDbl(T), 11.0) + 4.2706394635095484E-036 * _
                                Math.Pow(CDbl(P), 5.0) * Math.Pow(CDbl(T), 11.0) - _
                                6.3201870172696638E-040 * Math.Pow(CDbl(P), 6.0) * _
                                Math.Pow(CDbl(T), 11.0) + 3.3283713761380676E-023 * _
                                Math.Pow(CDbl(T), 12.0) - 1.1770822496089505E-025 * _
                                CDbl(P) * Math.Pow(CDbl(T), 12.0) + 2.0025626274572245E-029 *
                                Math.Pow(CDbl(P), 2.0) * Math.Pow(CDbl(T), 12.0) - _
                                6.0761083918240387E-032 * Math.Pow(CDbl(P), 3.0) * _
                                Math.Pow(CDbl(T), 12.0) + 4.2805841493864734E-037 * _
                                Math.Pow(CDbl(P), 4.0) * Math.Pow(CDbl(T), 12.0) - _
                                1.7952244095314109E-038 * Math.Pow(CDbl(P), 5.0) * _
                                Math.Pow(CDbl(T), 12.0) + 4.4406799288393372E-025 * _
                                Math.Pow(CDbl(T), 13.0) - 3.5437244855032992E-028 *
                                CDbl(P) * Math.Pow(CDbl(T), 13.0) + 1.3535776608269911E-031 *
                                Math.Pow(CDbl(P), 2.0) * Math.Pow(CDbl(T), 13.0) - _
                                4.7637960836150253E-035 * Math.Pow(CDbl(P), 3.0) * _
                                Math.Pow(CDbl(T), 13.0) + 4.9065378723705836E-039 * _
                                Math.Pow(CDbl(P), 4.0) * Math.Pow(CDbl(T), 13.0) + _
                                1.401562718706287E-027 * Math.Pow(CDbl(T), 14.0) + _
                                2.7917257766845223E-032 * CDbl(P) * Math.Pow(CDbl(T), _
                                14.0) + 6.7467430791439707E-034 * Math.Pow(CDbl(P), 2.0) *
                                Math.Pow(CDbl(T), 14.0) + 6.385619754263934E-037 * _
                                Math.Pow(CDbl(P), 3.0) * Math.Pow(CDbl(T), 14.0) - _
                                8.6539077023687897E-031 * Math.Pow(CDbl(T), 15.0) + _
                                4.4378172087619724E-033 * CDbl(P) * Math.Pow(CDbl(T), _
                                15.0) - 3.345964595878054E-036 * Math.Pow(CDbl(P), 2.0) *
                                Math.Pow(CDbl(T), 15.0) - 2.2768462322461047E-032 *
                                Math.Pow(CDbl(T), 16.0) - 2.687506637836951E-036 *
                                CDbl(P) * Math.Pow(CDbl(T), 16.0) + 3.2642865986287693E-035 *
                                Math.Pow(CDbl(T), 17.0)
                    End If
                    ' This is the last temperature band. A T above this band's upper bound, below
                    ' band 1's lower bound, or in a gap between bands gets no fit. The function
                    ' then returns Decimal.MaxValue even though P is inside the supercritical
                    ' range.
                    If T >= SuperCriticalTemperatureRange3.LowerBounds And _
                     T <= SuperCriticalTemperatureRange3.UpperBounds Then
                        ' As in the other bands, P is converted only after this band has matched,
                        ' and the block returns immediately afterwards.
                        P = Util.kPaToPsi(P)
                        ' This is a complete polynomial of total degree 16 in P (psi) and T, with
                        ' (16+1)(16+2)/2 = 153 terms. The constant is about 6.15e5, and at P =
                        ' 1000 psi the linear pressure term alone adds -2359.83·1000 ≈ -2.36e6.
                        ' The value comes from cancellation between large terms, so every
                        ' coefficient must keep all of its digits and stay on its matching power
                        ' of P and T. Terms are written in rising powers of T, and within each
                        ' power of T in rising powers of P. A coefficient moved onto the wrong
                        ' power still compiles but changes the result.
                        Return 615066.20538190142 - 2359.8324940720087 * CDbl(P) _
                            + 3.6115279769027504 * Math.Pow(CDbl(P), 2.0) - _
                            0.0018073170962073367 * Math.Pow(CDbl(P), 3.0) - _
                            4.4791340667305403E-007 * Math.Pow(CDbl(P), 4.0) + _
                            1.5057263671533211E-010 * Math.Pow(CDbl(P), 5.0) + _
                            1.8493086705686256E-013 * Math.Pow(CDbl(P), 6.0) + _
                            1.0476922260625019E-016 * Math.Pow(CDbl(P), 7.0) - _
                            6.86039228009539E-021 * Math.Pow(CDbl(P), 8.0) - _
                            3.4606029404038569E-023 * Math.Pow(CDbl(P), 9.0) - _
                            4.5934951846727638E-027 * Math.Pow(CDbl(P), 10.0) + _
                            8.7210302734978621E-030 * Math.Pow(CDbl(P), 11.0) + _
                            2.1934725776718572E-034 * Math.Pow(CDbl(P), 12.0) - _
                            2.8438792378930662E-036 * Math.Pow(CDbl(P), 13.0) + _
                            1.5521945808914168E-039 * Math.Pow(CDbl(P), 14.0) - _
                            3.6498180527993749E-043 * Math.Pow(CDbl(P), 15.0) + _
                            3.2964238014452931E-047 * Math.Pow(CDbl(P), 16.0) - _
                            5476.4090293075315 * CDbl(T) + 19.742722382913886 * _
                            CDbl(P) * CDbl(T) - 0.034352087503830675 * _
                            Math.Pow(CDbl(P), 2.0) * CDbl(T) + 1.9106532408604145E-005 * _
                            Math.Pow(CDbl(P), 3.0) * CDbl(T) + 8.7526905957240699E-009 * _
                            Math.Pow(CDbl(P), 4.0) * CDbl(T) - 4.2802365746509478E-012 * _
                            Math.Pow(CDbl(P), 5.0) * CDbl(T) - 3.8248462859532712E-015 * _
                            Math.Pow(CDbl(P), 6.0) * CDbl(T) - 6.211669529346849E-019 * _
                            Math.Pow(CDbl(P), 7.0) * CDbl(T) + 3.6497536053063152E-022 _
                            * Math.Pow(CDbl(P), 8.0) * CDbl(T) + 1.5239973355442965E-025 * _
                            Math.Pow(CDbl(P), 9.0) * CDbl(T) - 1.1194133497247941E-029 * _
                            Math.Pow(CDbl(P), 10.0) * CDbl(T) - 5.3010876975538855E-034 * _
                            Math.Pow(CDbl(P), 11.0) * CDbl(T) + 5.2688335245395224E-036 * _
                            Math.Pow(CDbl(P), 12.0) * CDbl(T) - 8.8883393195539991E-039 * _
                            Math.Pow(CDbl(P), 13.0) * CDbl(T) + 2.7529640056759818E-042 * _
                            Math.Pow(CDbl(P), 14.0) * CDbl(T) - 2.6537658767189867E-046 * _
                            Math.Pow(CDbl(P), 15.0) * CDbl(T) + 13.339474901257793 * _
                            Math.Pow(CDbl(T), 2.0) - 0.023095285011029552 * CDbl(P) *
                            Math.Pow(CDbl(T), 2.0) + 7.3288260632471459E-005 *
                            Math.Pow(CDbl(P), 2.0) * Math.Pow(CDbl(T), 2.0) - _
                            7.8617449157964041E-008 * Math.Pow(CDbl(P), 3.0) *
                            Math.Pow(CDbl(T), 2.0) - 2.5332783883974176E-011 *
                            Math.Pow(CDbl(P), 4.0) * Math.Pow(CDbl(T), 2.0) + _
                            2.62206539681033E-014 * Math.Pow(CDbl(P), 5.0) * _
                            Math.Pow(CDbl(T), 2.0) + 1.9443262599999693E-017 *
                            Math.Pow(CDbl(P), 6.0) * Math.Pow(CDbl(T), 2.0) + _
                            4.185977180694589E-021 * Math.Pow(CDbl(P), 7.0) * _
                            Math.Pow(CDbl(T), 2.0) - 9.08960173009557E-025 *
                            Math.Pow(CDbl(P), 8.0) * Math.Pow(CDbl(T), 2.0) - _
                            8.5888101412412393E-028 * Math.Pow(CDbl(P), 9.0) *
                            Math.Pow(CDbl(T), 2.0) - 2.2949681830746552E-031 *
                            Math.Pow(CDbl(P), 10.0) * Math.Pow(CDbl(T), 2.0) + _
                            4.8087593496855136E-035 * Math.Pow(CDbl(P), 11.0) * _
                            Math.Pow(CDbl(T), 2.0) + 6.3310692892626778E-038 * _
                            Math.Pow(CDbl(P), 12.0) * Math.Pow(CDbl(T), 2.0) - _
                            1.3045317986467487E-041 * Math.Pow(CDbl(P), 13.0) * _
                            Math.Pow(CDbl(T), 2.0) + 6.8091707987563231E-046 * _
                            Math.Pow(CDbl(P), 14.0) * Math.Pow(CDbl(T), 2.0) - _
                            0.010414992544910222 * Math.Pow(CDbl(T), 3.0) - _
                            0.00015054833430113394 * CDbl(P) * Math.Pow(CDbl(T), _
                            3.0) + 2.3091346025143081E-007 * Math.Pow(CDbl(P), 2.0) *
                            Math.Pow(CDbl(T), 3.0) + 8.6225942102866941E-012 _
                            * Math.Pow(CDbl(P), 3.0) * Math.Pow(CDbl(T), 3.0) - _
                            2.991376567473909E-014 * Math.Pow(CDbl(P), 4.0) * _
                            Math.Pow(CDbl(T), 3.0) - 4.6115241192436272E-017 *
                            Math.Pow(CDbl(P), 5.0) * Math.Pow(CDbl(T), 3.0) - _
                            5.1254071076397275E-020 * Math.Pow(CDbl(P), 6.0) *
                            Math.Pow(CDbl(T), 3.0) - 2.2392089710449237E-023 *
                            Math.Pow(CDbl(P), 7.0) * Math.Pow(CDbl(T), 3.0) + _
                            4.681367895645631E-028 * Math.Pow(CDbl(P), 8.0) * _
                            Math.Pow(CDbl(T), 3.0) + 3.3200689394870319E-030 *
                            Math.Pow(CDbl(P), 9.0) * Math.Pow(CDbl(T), 3.0) + _
                            3.3804772301634735E-034 * Math.Pow(CDbl(P), 10.0) * _
                            Math.Pow(CDbl(T), 3.0) - 1.9481067742424465E-037 *
                            Math.Pow(CDbl(P), 11.0) * Math.Pow(CDbl(T), 3.0) - _
                            7.6888473926653361E-041 * Math.Pow(CDbl(P), 12.0) * _
                            Math.Pow(CDbl(T), 3.0) + 9.1584778763759949E-045 *
                            Math.Pow(CDbl(P), 13.0) * Math.Pow(CDbl(T), 3.0) + _
                            0.0000710229965857744 * Math.Pow(CDbl(T), 4.0) - _
                            2.4760648806847874E-008 * CDbl(P) * Math.Pow(CDbl(T), _
                            4.0) - 4.2747343025025149E-010 * Math.Pow(CDbl(P), 2.0) *
                            Math.Pow(CDbl(T), 4.0) + 4.1200583822693217E-013 * _
                            Math.Pow(CDbl(P), 3.0) * Math.Pow(CDbl(T), 4.0) + _
                            1.7316515390853964E-016 * Math.Pow(CDbl(P), 4.0) * _
                            Math.Pow(CDbl(T), 4.0) + 7.8532190266485602E-021 *
                            Math.Pow(CDbl(P), 5.0) * Math.Pow(CDbl(T), 4.0) + _
                            2.8863462064742837E-023 * Math.Pow(CDbl(P), 6.0) * _
                            Math.Pow(CDbl(T), 4.0) + 4.8483075190561904E-026 *
                            Math.Pow(CDbl(P), 7.0) * Math.Pow(CDbl(T), 4.0) + _
                            1.8280581880610045E-029 * Math.Pow(CDbl(P), 8.0) * _
                            Math.Pow(CDbl(T), 4.0) - 5.0047630026462655E-033 *
                            Math.Pow(CDbl(P), 9.0) * Math.Pow(CDbl(T), 4.0) - _
                            2.0052247758517064E-036 * Math.Pow(CDbl(P), 10.0) * _
                            Math.Pow(CDbl(T), 4.0) + 7.600833068302066E-040 *
                            Math.Pow(CDbl(P), 11.0) * Math.Pow(CDbl(T), 4.0) + _
                            4.1698008171285857E-045 * Math.Pow(CDbl(P), 12.0) * _
                            Math.Pow(CDbl(T), 4.0) + 2.3271021446623288E-008 * _
                            Math.Pow(CDbl(T), 5.0) + 1.1193014238151884E-009 * _
                            CDbl(P) * Math.Pow(CDbl(T), 5.0) - 2.0630530973166866E-012 *
                            Math.Pow(CDbl(P), 2.0) * Math.Pow(CDbl(T), 5.0) + _
                            3.2979439156949284E-016 * Math.Pow(CDbl(P), 3.0) * _
                            Math.Pow(CDbl(T), 5.0) - 4.513741279041305E-020 * Math.Pow(CDbl(P), 4.0) * _
                            Math.Pow(CDbl(T), 5.0) + 1.5705174661525368E-022 * _
                            Math.Pow(CDbl(P), 5.0) * Math.Pow(CDbl(T), 5.0) + _
                            1.73222534483947E-025 * Math.Pow(CDbl(P), 6.0) * _
                            Math.Pow(CDbl(T), 5.0) - 2.739636557679345E-029 *
                            Math.Pow(CDbl(P), 7.0) * Math.Pow(CDbl(T), 5.0) - _
                            6.9408993690271678E-032 * Math.Pow(CDbl(P), 8.0) * _
                            Math.Pow(CDbl(T), 5.0) + 5.6104304503678625E-036 *
                            Math.Pow(CDbl(P), 9.0) * Math.Pow(CDbl(T), 5.0) + _
                            2.6563823793762216E-039 * Math.Pow(CDbl(P), 10.0) * _
                            Math.Pow(CDbl(T), 5.0) - 6.158816065336469E-043 *
                            Math.Pow(CDbl(P), 11.0) * Math.Pow(CDbl(T), 5.0) - _
                            8.6269316298779378E-010 * Math.Pow(CDbl(T), 6.0) + _
                            2.5209619873318892E-012 * CDbl(P) * Math.Pow(CDbl(T), _
                            6.0) - 3.078266415366638E-016 * Math.Pow(CDbl(P), 2.0) *
                            Math.Pow(CDbl(T), 6.0) - 1.1190855699291499E-018 *
                            Math.Pow(CDbl(P), 3.0) * Math.Pow(CDbl(T), 6.0) - _
                            1.5107762851015122E-021 * Math.Pow(CDbl(P), 4.0) * _
                            Math.Pow(CDbl(T), 6.0) - 4.4731352039876676E-026 *
                            Math.Pow(CDbl(P), 5.0) * Math.Pow(CDbl(T), 6.0) - _
                            3.126883646350084E-028 * Math.Pow(CDbl(P), 6.0) * _
                            Math.Pow(CDbl(T), 6.0) - 3.0502134057965557E-031 *
                            Math.Pow(CDbl(P), 7.0) * Math.Pow(CDbl(T), 6.0) + _
                            1.6798296342728195E-034 * Math.Pow(CDbl(P), 8.0) * _
                            Math.Pow(CDbl(T), 6.0) - 1.4706843049209235E-038 *
                            Math.Pow(CDbl(P), 9.0) * Math.Pow(CDbl(T), 6.0) - _
                            2.0992954160374673E-043 * Math.Pow(CDbl(P), 10.0) * _
                            Math.Pow(CDbl(T), 6.0) - 1.7303817104233414E-012 *
                            Math.Pow(CDbl(T), 7.0) - 2.7023332335666348E-015 *
                            CDbl(P) * Math.Pow(CDbl(T), 7.0) + 1.1698647077800928E-017 *
                            Math.Pow(CDbl(P), 2.0) * Math.Pow(CDbl(T), 7.0) - _
                            2.039977750398001E-021 * Math.Pow(CDbl(P), 3.0) * _
                            Math.Pow(CDbl(T), 7.0) - 7.198135593174337E-025 *
                            Math.Pow(CDbl(P), 4.0) * Math.Pow(CDbl(T), 7.0) + _
                            4.864308838244008E-028 * Math.Pow(CDbl(P), 5.0) * _
                            Math.Pow(CDbl(T), 7.0) - 4.761306399611646E-031 *
                            Math.Pow(CDbl(P), 6.0) * Math.Pow(CDbl(T), 7.0) + _
                            9.410053126805445E-034 * Math.Pow(CDbl(P), 7.0) *
                            Math.Pow(CDbl(T), 7.0) - 1.9893873254486647E-037 *
                            Math.Pow(CDbl(P), 8.0) * Math.Pow(CDbl(T), 7.0) + _
                            1.254625063977489E-041 * Math.Pow(CDbl(P), 9.0) *
                            Math.Pow(CDbl(T), 7.0) + 4.1029114187066443E-015 *
                            Math.Pow(CDbl(T), 8.0) - 2.3558470208275189E-017 *
                            CDbl(P) * Math.Pow(CDbl(T), 8.0) + 1.9782006905916031E-020 *
                            Math.Pow(CDbl(P), 2.0) * Math.Pow(CDbl(T), 8.0) + _
                            9.1018864438080897E-025 * Math.Pow(CDbl(P), 3.0) * _
                            Math.Pow(CDbl(T), 8.0) + 8.7372869435865988E-027 *
                            Math.Pow(CDbl(P), 4.0) * Math.Pow(CDbl(T), 8.0) + _
                            1.1353588486014889E-030 * Math.Pow(CDbl(P), 5.0) * _
                            Math.Pow(CDbl(T), 8.0) + 1.2151391695757529E-033 *
                            Math.Pow(CDbl(P), 6.0) * Math.Pow(CDbl(T), 8.0) - _
                            9.6632000861863291E-037 * Math.Pow(CDbl(P), 7.0) *
                            Math.Pow(CDbl(T), 8.0) + 7.386356569669743E-041 *
                            Math.Pow(CDbl(P), 8.0) * Math.Pow(CDbl(T), 8.0) + _
                            2.0309238756824262E-017 * Math.Pow(CDbl(T), 9.0) - _
                            2.9754924673108065E-020 * CDbl(P) * Math.Pow(CDbl(T), _
                            9.0) - 3.6888655830310388E-023 * Math.Pow(CDbl(P), 2.0) *
                            Math.Pow(CDbl(T), 9.0) + 3.137276387056713E-027 * _
                            Math.Pow(CDbl(P), 3.0) * Math.Pow(CDbl(T), 9.0) + _
                            6.01885384365034E-030 * Math.Pow(CDbl(P), 4.0) * _
                            Math.Pow(CDbl(T), 9.0) - 1.0977769107591327E-032 *
                            Math.Pow(CDbl(P), 5.0) * Math.Pow(CDbl(T), 9.0) - _
                            5.7486577074811879E-037 * Math.Pow(CDbl(P), 6.0) * _
                            Math.Pow(CDbl(T), 9.0) + 3.3989854919138623E-040 *
                            Math.Pow(CDbl(P), 7.0) * Math.Pow(CDbl(T), 9.0) + _
                            8.7494477284306489E-021 * Math.Pow(CDbl(T), 10.0) + _
                            1.0500626931498989E-022 * CDbl(P) * Math.Pow(CDbl(T), _
                            10.0) - 1.5774828924018781E-025 * Math.Pow(CDbl(P), _
                            2.0) * Math.Pow(CDbl(T), 10.0) + 6.0111501218991772E-030 *
                            Math.Pow(CDbl(P), 3.0) * Math.Pow(CDbl(T), 10.0) - _
                            5.3418432587519221E-032 * Math.Pow(CDbl(P), 4.0) * _
                            Math.Pow(CDbl(T), 10.0) + 1.8475091312926441E-035 *
                            Math.Pow(CDbl(P), 5.0) * Math.Pow(CDbl(T), 10.0) + _
                            5.0559471177901739E-041 * Math.Pow(CDbl(P), 6.0) * _
                            Math.Pow(CDbl(T), 10.0) - 1.1920568284134377E-022 *
                            Math.Pow(CDbl(T), 11.0) + 3.7657564041599295E-025 *
                            CDbl(P) * Math.Pow(CDbl(T), 11.0) + 6.10159122169212E-029 _
                            * Math.Pow(CDbl(P), 2.0) * Math.Pow(CDbl(T), 11.0) + _
                            4.8304030813111684E-032 * Math.Pow(CDbl(P), 3.0) * _
                            Math.Pow(CDbl(T), 11.0) + 7.164332770168085E-035 *
                            Math.Pow(CDbl(P), 4.0) * Math.Pow(CDbl(T), 11.0) - _
                            1.0250935546859365E-038 * Math.Pow(CDbl(P), 5.0) * _
                            Math.Pow(CDbl(T), 11.0) - 2.422835614227577E-025 *
                            Math.Pow(CDbl(T), 12.0) - 2.76102298518309E-028 *
                            CDbl(P) * Math.Pow(CDbl(T), 12.0) + 9.2242790927012092E-031 *
                            Math.Pow(CDbl(P), 2.0) * Math.Pow(CDbl(T), 12.0) - _
                            1.8453338757908524E-034 * Math.Pow(CDbl(P), 3.0) * _
                            Math.Pow(CDbl(T), 12.0) - 3.10936694265771E-038 * _
                            Math.Pow(CDbl(P), 4.0) * Math.Pow(CDbl(T), 12.0) + _
                            4.75975151313458E-028 * Math.Pow(CDbl(T), 13.0) - _
                            2.8482961073597583E-030 * CDbl(P) * Math.Pow(CDbl(T), _
                            13.0) - 1.4030014668090226E-033 * Math.Pow(CDbl(P), 2.0) *
                            Math.Pow(CDbl(T), 13.0) + 1.4982760091886723E-037 *
                            Math.Pow(CDbl(P), 3.0) * Math.Pow(CDbl(T), 13.0) + 1.9097994819202522E-030 *
                            Math.Pow(CDbl(T), 14.0) + 5.4124796354401426E-033 * CDbl(P) *
                            Math.Pow(CDbl(T), 14.0) + 5.5481623228737824E-037 _
                            * Math.Pow(CDbl(P), 2.0) * Math.Pow(CDbl(T), 14.0) - _
                            4.63500707531595E-033 * Math.Pow(CDbl(T), 15.0) - 2.801186420876155E-036 * _
                            CDbl(P) * Math.Pow(CDbl(T), 15.0) + 2.7349268774185824E-036 * _
                            Math.Pow(CDbl(T), 16.0)
                    End If
                End If
            Else
                ' The sentinel for input that fails either validity check. Callers have to compare
                ' the result with Decimal.MaxValue. A real conductivity is never compared against
                ' it here, so any value equal to it is treated as this sentinel. It is the same
                ' value as the out-of-range return below, so a caller cannot tell invalid input
                ' from valid input that falls outside every fit.
                Return Decimal.MaxValue
            End If
            ' Reached when P is valid but in neither pressure range, or when P is in the
            ' supercritical range and T is in none of the three bands. The liquid block always
            ' returns, so it never falls through to this line.
            Return Decimal.MaxValue

        End Function

#End Region


    End Class

End Namespace
