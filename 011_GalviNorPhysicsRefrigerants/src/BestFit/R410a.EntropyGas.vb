' Estimates R-410A vapour entropy from pressure and T by evaluating one fitted polynomial in two
' variables, as the gas part of a partial R410a class that overrides a member of
' ARefrigerantBestFit. Control passes through three gates in a fixed order: Util.IsValidNumber
' screens both inputs, then the kPa value is compared with the outer limits of the gas validity
' ranges, and only then does Util.kPaToPsi rescale P for the fit. The ranges are read from
' GasValidityRange1 and GasValidityRange3, which the shown code does not set, so changing their
' values or units changes which pressures reach the polynomial. Both failure paths end in the same
' sentinel, so callers see one outcome for every rejected input.
Imports GalviNor.Physics.Refrigerants.Psychro
Imports GalviNor.Physics.BrentOpt

Namespace BestFit

    Partial Public Class R410a
        Inherits ARefrigerantBestFit

#Region "Gas"

#Region "Performance"
        ''' <summary>
        ''' Vapour entropy of R-410A from a fitted polynomial. P is taken in kPa and converted to
        ''' psi before use, while T is used exactly as passed, with no unit conversion and no range
        ''' check of its own. Every rejected input returns Decimal.MaxValue rather than throwing, so
        ''' callers must test for that value before doing arithmetic with the result.
        ''' </summary>
        Public Overrides Function EntropyGas(P As Decimal, T As Decimal) As Decimal
            ' Both operands of And are always evaluated. Only when both inputs pass is the range
            ' check reached.
            If Util.IsValidNumber(P) And Util.IsValidNumber(T) Then
                ' The bounds are compared with P while it is still in kPa, so they must be held in
                ' kPa too. Only the lowest bound of range 1 and the highest bound of range 3 are
                ' checked. Any P between them is accepted, whichever sub-range it falls in.
                If P >= GasValidityRange1.LowerBounds AndAlso P <= GasValidityRange3.UpperBounds Then
                    ' The conversion must come after the range check and before the polynomial,
                    ' because the fit expects psi. For example, 689.4757 kPa becomes 100 psi. P is
                    ' a by-value parameter, so reassigning it does not change the caller's
                    ' variable.
                    P = Util.kPaToPsi(P)
                    ' The fit has a constant, terms in P from P^-3 up to P^18 with no T, and, for
                    ' each power k of T from 1 to 18, terms P^0 to P^(18-k), so every term with
                    ' non-negative powers has a total degree of at most 18. Math.Pow and the
                    ' Double literals make the whole sum a Double, and the Decimal P and T are
                    ' widened to Double. CDec then converts the result back. If P in psi is zero,
                    ' the reciprocal terms become infinite and CDec throws OverflowException
                    ' instead of returning the sentinel. For scale, at P=100 psi the P^18 term is
                    ' 7.3E-46 × 1E36, which is about 7.3E-10.
                    Return CDec(931.254256558923 +
                            1.34534076921759 / Math.Pow(P, 3.0#) -
                           1.52462164569253 / Math.Pow(P, 2.0#) +
                           0.843295549107358 / P +
                           15.6311465069678 * P -
                           0.0867838417927626 * Math.Pow(P, 2.0#) -
                           0.000495959515839354 * Math.Pow(P, 3.0#) -
                           8.8650840863568E-07 * Math.Pow(P, 4.0#) -
                           2.6516824330255504E-09 * Math.Pow(P, 5.0#) +
                           5.40582200002745E-12 * Math.Pow(P, 6.0#) -
                           4.05181116367962E-14 * Math.Pow(P, 7.0#) +
                           1.43216578028913E-16 * Math.Pow(P, 8.0#) -
                           4.77652805213821E-19 * Math.Pow(P, 9.0#) +
                           1.1726032639662499E-21 * Math.Pow(P, 10.0#) -
                           1.9228458745723497E-24 * Math.Pow(P, 11.0#) +
                           1.4830703292567201E-27 * Math.Pow(P, 12.0#) +
                           1.3833827565439302E-30 * Math.Pow(P, 13.0#) -
                           5.843982429626841E-33 * Math.Pow(P, 14.0#) +
                           8.54648903438024E-36 * Math.Pow(P, 15.0#) -
                           7.18215188487974E-39 * Math.Pow(P, 16.0#) +
                           3.42670307837615E-42 * Math.Pow(P, 17.0#) -
                           7.30750184231605E-46 * Math.Pow(P, 18.0#) -
                           38.4183359967099 * T -
                           0.533188083158619 * P * T +
                           0.00232821587702567 * Math.Pow(P, 2.0#) * T +
                           1.19975062741739E-05 * Math.Pow(P, 3.0#) * T +
                           2.1967167120255803E-08 * Math.Pow(P, 4.0#) * T +
                           4.0088433845153E-11 * Math.Pow(P, 5.0#) * T +
                           1.8467907458191E-14 * Math.Pow(P, 6.0#) * T +
                           1.62830059618503E-16 * Math.Pow(P, 7.0#) * T -
                           2.20749519199282E-20 * Math.Pow(P, 8.0#) * T -
                           1.14355342797505E-22 * Math.Pow(P, 9.0#) * T +
                           4.01278425307929E-25 * Math.Pow(P, 10.0#) * T -
                           4.946070793874479E-28 * Math.Pow(P, 11.0#) * T +
                           1.5513873996920301E-30 * Math.Pow(P, 12.0#) * T -
                           2.8936775118316003E-33 * Math.Pow(P, 13.0#) * T +
                           3.03622654155106E-36 * Math.Pow(P, 14.0#) * T -
                           8.788999962935778E-40 * Math.Pow(P, 15.0#) * T -
                           4.52596447409743E-43 * Math.Pow(P, 16.0#) * T +
                           3.80374391344103E-46 * Math.Pow(P, 17.0#) * T +
                           0.71958303438133 * Math.Pow(T, 2.0#) +
                           0.00810133699323952 * P * Math.Pow(T, 2.0#) -
                           2.74821735147904E-05 * Math.Pow(P, 2.0#) * Math.Pow(T, 2.0#) -
                           1.2693687902631899E-07 * Math.Pow(P, 3.0#) * Math.Pow(T, 2.0#) -
                           2.20314142864346E-10 * Math.Pow(P, 4.0#) * Math.Pow(T, 2.0#) -
                           3.65529906534061E-13 * Math.Pow(P, 5.0#) * Math.Pow(T, 2.0#) -
                           3.67954207876901E-16 * Math.Pow(P, 6.0#) * Math.Pow(T, 2.0#) -
                           1.15403747467885E-18 * Math.Pow(P, 7.0#) * Math.Pow(T, 2.0#) +
                           2.56548228076996E-22 * Math.Pow(P, 8.0#) * Math.Pow(T, 2.0#) -
                           1.12671147232015E-25 * Math.Pow(P, 9.0#) * Math.Pow(T, 2.0#) -
                           1.60001812477878E-27 * Math.Pow(P, 10.0#) * Math.Pow(T, 2.0#) -
                           7.64936990912989E-31 * Math.Pow(P, 11.0#) * Math.Pow(T, 2.0#) +
                           7.99569306591247E-34 * Math.Pow(P, 12.0#) * Math.Pow(T, 2.0#) +
                           4.16637694612566E-37 * Math.Pow(P, 13.0#) * Math.Pow(T, 2.0#) -
                           5.5884476670340394E-39 * Math.Pow(P, 14.0#) * Math.Pow(T, 2.0#) +
                           3.9568873580231205E-42 * Math.Pow(P, 15.0#) * Math.Pow(T, 2.0#) -
                           1.73034042599812E-45 * Math.Pow(P, 16.0#) * Math.Pow(T, 2.0#) -
                           0.008060448330733 * Math.Pow(T, 3.0#) -
                           7.2002158336905E-05 * P * Math.Pow(T, 3.0#) +
                           1.85792698410675E-07 * Math.Pow(P, 2.0#) * Math.Pow(T, 3.0#) +
                           7.505513010261281E-10 * Math.Pow(P, 3.0#) * Math.Pow(T, 3.0#) +
                           1.24227159175115E-12 * Math.Pow(P, 4.0#) * Math.Pow(T, 3.0#) +
                           1.99862427141052E-15 * Math.Pow(P, 5.0#) * Math.Pow(T, 3.0#) +
                           2.6721246101617705E-18 * Math.Pow(P, 6.0#) * Math.Pow(T, 3.0#) +
                           4.2388922625990195E-21 * Math.Pow(P, 7.0#) * Math.Pow(T, 3.0#) +
                           3.35456011917361E-25 * Math.Pow(P, 8.0#) * Math.Pow(T, 3.0#) +
                           2.74298292434873E-27 * Math.Pow(P, 9.0#) * Math.Pow(T, 3.0#) +
                           5.882645503758521E-30 * Math.Pow(P, 10.0#) * Math.Pow(T, 3.0#) +
                           1.89334170593643E-33 * Math.Pow(P, 11.0#) * Math.Pow(T, 3.0#) -
                           1.1729051977393098E-36 * Math.Pow(P, 12.0#) * Math.Pow(T, 3.0#) +
                           1.2015869510831401E-38 * Math.Pow(P, 13.0#) * Math.Pow(T, 3.0#) -
                           2.4590641092589902E-42 * Math.Pow(P, 14.0#) * Math.Pow(T, 3.0#) +
                           3.2421210934565503E-45 * Math.Pow(P, 15.0#) * Math.Pow(T, 3.0#) +
                           5.98886691153573E-05 * Math.Pow(T, 4.0#) +
                           4.1068713516930893E-07 * P * Math.Pow(T, 4.0#) -
                           7.750261206487931E-10 * Math.Pow(P, 2.0#) * Math.Pow(T, 4.0#) -
                           2.6199264893094496E-12 * Math.Pow(P, 3.0#) * Math.Pow(T, 4.0#) -
                           4.2406659544787005E-15 * Math.Pow(P, 4.0#) * Math.Pow(T, 4.0#) -
                           6.88085291346747E-18 * Math.Pow(P, 5.0#) * Math.Pow(T, 4.0#) -
                           9.735140747893389E-21 * Math.Pow(P, 6.0#) * Math.Pow(T, 4.0#) -
                           1.0099174392146299E-23 * Math.Pow(P, 7.0#) * Math.Pow(T, 4.0#) -
                           8.91902566198872E-27 * Math.Pow(P, 8.0#) * Math.Pow(T, 4.0#) -
                           8.56417735329497E-30 * Math.Pow(P, 9.0#) * Math.Pow(T, 4.0#) -
                           1.5940708030212302E-32 * Math.Pow(P, 10.0#) * Math.Pow(T, 4.0#) -
                           7.67099706961869E-36 * Math.Pow(P, 11.0#) * Math.Pow(T, 4.0#) -
                           1.49589039232347E-38 * Math.Pow(P, 12.0#) * Math.Pow(T, 4.0#) -
                           1.16072822493505E-41 * Math.Pow(P, 13.0#) * Math.Pow(T, 4.0#) -
                           6.95872594021948E-45 * Math.Pow(P, 14.0#) * Math.Pow(T, 4.0#) -
                           3.08331149120097E-07 * Math.Pow(T, 5.0#) -
                           1.5348465298967401E-09 * P * Math.Pow(T, 5.0#) +
                           1.95028105897633E-12 * Math.Pow(P, 2.0#) * Math.Pow(T, 5.0#) +
                           4.9264474387670505E-15 * Math.Pow(P, 3.0#) * Math.Pow(T, 5.0#) +
                           8.352741901768861E-18 * Math.Pow(P, 4.0#) * Math.Pow(T, 5.0#) +
                           1.37183848933212E-20 * Math.Pow(P, 5.0#) * Math.Pow(T, 5.0#) +
                           1.91214632077296E-23 * Math.Pow(P, 6.0#) * Math.Pow(T, 5.0#) +
                           2.0785211957383698E-26 * Math.Pow(P, 7.0#) * Math.Pow(T, 5.0#) +
                           2.91490794733615E-29 * Math.Pow(P, 8.0#) * Math.Pow(T, 5.0#) +
                           1.5342946814446902E-32 * Math.Pow(P, 9.0#) * Math.Pow(T, 5.0#) +
                           4.1792365279500504E-35 * Math.Pow(P, 10.0#) * Math.Pow(T, 5.0#) +
                           2.0417531739585502E-38 * Math.Pow(P, 11.0#) * Math.Pow(T, 5.0#) +
                           3.4773372612756097E-41 * Math.Pow(P, 12.0#) * Math.Pow(T, 5.0#) +
                           1.88164968006417E-44 * Math.Pow(P, 13.0#) * Math.Pow(T, 5.0#) +
                           1.1082211222407402E-09 * Math.Pow(T, 6.0#) +
                           3.56602637875848E-12 * P * Math.Pow(T, 6.0#) -
                           2.3522820670323002E-15 * Math.Pow(P, 2.0#) * Math.Pow(T, 6.0#) -
                           1.89096140658762E-18 * Math.Pow(P, 3.0#) * Math.Pow(T, 6.0#) -
                           5.8996789522647395E-21 * Math.Pow(P, 4.0#) * Math.Pow(T, 6.0#) -
                           9.79176093788041E-24 * Math.Pow(P, 5.0#) * Math.Pow(T, 6.0#) -
                           1.8309204698940002E-26 * Math.Pow(P, 6.0#) * Math.Pow(T, 6.0#) -
                           3.1798347353814196E-29 * Math.Pow(P, 7.0#) * Math.Pow(T, 6.0#) -
                           3.8034534593326103E-32 * Math.Pow(P, 8.0#) * Math.Pow(T, 6.0#) -
                           4.03995757120434E-35 * Math.Pow(P, 9.0#) * Math.Pow(T, 6.0#) -
                           4.95283603014841E-38 * Math.Pow(P, 10.0#) * Math.Pow(T, 6.0#) -
                           5.12777120232854E-41 * Math.Pow(P, 11.0#) * Math.Pow(T, 6.0#) -
                           3.9351061960982E-44 * Math.Pow(P, 12.0#) * Math.Pow(T, 6.0#) -
                           2.68681534491163E-12 * Math.Pow(T, 7.0#) -
                           3.85432757808581E-15 * P * Math.Pow(T, 7.0#) -
                           1.17563021958472E-18 * Math.Pow(P, 2.0#) * Math.Pow(T, 7.0#) -
                           1.13134027695197E-20 * Math.Pow(P, 3.0#) * Math.Pow(T, 7.0#) -
                           1.198515763966E-23 * Math.Pow(P, 4.0#) * Math.Pow(T, 7.0#) -
                           1.74251107824312E-26 * Math.Pow(P, 5.0#) * Math.Pow(T, 7.0#) -
                           6.532675339304461E-30 * Math.Pow(P, 6.0#) * Math.Pow(T, 7.0#) +
                           1.0679922684808101E-32 * Math.Pow(P, 7.0#) * Math.Pow(T, 7.0#) +
                           3.11067533230045E-35 * Math.Pow(P, 8.0#) * Math.Pow(T, 7.0#) +
                           3.7247774027599297E-38 * Math.Pow(P, 9.0#) * Math.Pow(T, 7.0#) +
                           5.34980105222418E-41 * Math.Pow(P, 10.0#) * Math.Pow(T, 7.0#) +
                           5.3053934245117E-44 * Math.Pow(P, 11.0#) * Math.Pow(T, 7.0#) +
                           3.82271534692305E-15 * Math.Pow(T, 8.0#) -
                           3.2669290778916505E-18 * P * Math.Pow(T, 8.0#) +
                           7.39326944420947E-21 * Math.Pow(P, 2.0#) * Math.Pow(T, 8.0#) +
                           1.66276604236139E-23 * Math.Pow(P, 3.0#) * Math.Pow(T, 8.0#) +
                           2.90123723477991E-26 * Math.Pow(P, 4.0#) * Math.Pow(T, 8.0#) +
                           4.27925292647821E-29 * Math.Pow(P, 5.0#) * Math.Pow(T, 8.0#) +
                           5.86040069915191E-32 * Math.Pow(P, 6.0#) * Math.Pow(T, 8.0#) +
                           4.16428120552891E-35 * Math.Pow(P, 7.0#) * Math.Pow(T, 8.0#) +
                           9.69262170032729E-39 * Math.Pow(P, 8.0#) * Math.Pow(T, 8.0#) -
                           6.567945930520521E-42 * Math.Pow(P, 9.0#) * Math.Pow(T, 8.0#) -
                           4.0374047166559197E-44 * Math.Pow(P, 10.0#) * Math.Pow(T, 8.0#) -
                           1.0265640929602002E-18 * Math.Pow(T, 9.0#) +
                           1.50455464843816E-20 * P * Math.Pow(T, 9.0#) -
                           3.829777179628639E-24 * Math.Pow(P, 2.0#) * Math.Pow(T, 9.0#) +
                           1.94236590892079E-26 * Math.Pow(P, 3.0#) * Math.Pow(T, 9.0#) -
                           3.10113528882904E-30 * Math.Pow(P, 4.0#) * Math.Pow(T, 9.0#) -
                           1.53743234626191E-32 * Math.Pow(P, 5.0#) * Math.Pow(T, 9.0#) -
                           9.227883914495701E-35 * Math.Pow(P, 6.0#) * Math.Pow(T, 9.0#) -
                           8.28502850956785E-38 * Math.Pow(P, 7.0#) * Math.Pow(T, 9.0#) -
                           6.31145113599461E-41 * Math.Pow(P, 8.0#) * Math.Pow(T, 9.0#) -
                           6.91138284946317E-45 * Math.Pow(P, 9.0#) * Math.Pow(T, 9.0#) -
                           6.97868243043193E-21 * Math.Pow(T, 10.0#) -
                           6.86657438813985E-24 * P * Math.Pow(T, 10.0#) -
                           1.6280994457413401E-26 * Math.Pow(P, 2.0#) * Math.Pow(T, 10.0#) -
                           6.22784086076737E-29 * Math.Pow(P, 3.0#) * Math.Pow(T, 10.0#) -
                           6.26556966990006E-32 * Math.Pow(P, 4.0#) * Math.Pow(T, 10.0#) -
                           7.70162683096591E-35 * Math.Pow(P, 5.0#) * Math.Pow(T, 10.0#) +
                           5.361891015226479E-38 * Math.Pow(P, 6.0#) * Math.Pow(T, 10.0#) +
                           9.29956390847267E-41 * Math.Pow(P, 7.0#) * Math.Pow(T, 10.0#) +
                           5.67283683937803E-44 * Math.Pow(P, 8.0#) * Math.Pow(T, 10.0#) +
                           1.0817480824954999E-23 * Math.Pow(T, 11.0#) -
                           3.6462090750769904E-26 * P * Math.Pow(T, 11.0#) +
                           2.2471368657920898E-29 * Math.Pow(P, 2.0#) * Math.Pow(T, 11.0#) -
                           1.0804416198035801E-32 * Math.Pow(P, 3.0#) * Math.Pow(T, 11.0#) +
                           1.0737590455713498E-34 * Math.Pow(P, 4.0#) * Math.Pow(T, 11.0#) +
                           1.7492728290121602E-37 * Math.Pow(P, 5.0#) * Math.Pow(T, 11.0#) -
                           3.28969718453616E-42 * Math.Pow(P, 6.0#) * Math.Pow(T, 11.0#) -
                           6.20001556289239E-44 * Math.Pow(P, 7.0#) * Math.Pow(T, 11.0#) +
                           3.4214995262761505E-27 * Math.Pow(T, 12.0#) +
                           5.276151880953939E-29 * P * Math.Pow(T, 12.0#) +
                           2.48520632622781E-32 * Math.Pow(P, 2.0#) * Math.Pow(T, 12.0#) +
                           2.0081854762336E-34 * Math.Pow(P, 3.0#) * Math.Pow(T, 12.0#) -
                           1.1582681252927502E-37 * Math.Pow(P, 4.0#) * Math.Pow(T, 12.0#) -
                           1.70074039003045E-40 * Math.Pow(P, 5.0#) * Math.Pow(T, 12.0#) +
                           6.52280252580193E-45 * Math.Pow(P, 6.0#) * Math.Pow(T, 12.0#) -
                           2.63335214081679E-29 * Math.Pow(T, 13.0#) +
                           5.49578423196687E-32 * P * Math.Pow(T, 13.0#) -
                           9.14859024077717E-35 * Math.Pow(P, 2.0#) * Math.Pow(T, 13.0#) -
                           2.83713552462156E-37 * Math.Pow(P, 3.0#) * Math.Pow(T, 13.0#) +
                           9.74928786237985E-41 * Math.Pow(P, 4.0#) * Math.Pow(T, 13.0#) +
                           6.085580107198469E-44 * Math.Pow(P, 5.0#) * Math.Pow(T, 13.0#) +
                           2.22629240012741E-32 * Math.Pow(T, 14.0#) -
                           2.3728328530126397E-34 * P * Math.Pow(T, 14.0#) +
                           9.48222629129825E-38 * Math.Pow(P, 2.0#) * Math.Pow(T, 14.0#) +
                           1.61914604459673E-40 * Math.Pow(P, 3.0#) * Math.Pow(T, 14.0#) -
                           4.01436275364166E-44 * Math.Pow(P, 4.0#) * Math.Pow(T, 14.0#) +
                           1.67144273558654E-35 * Math.Pow(T, 15.0#) +
                           2.9817404587839004E-37 * P * Math.Pow(T, 15.0#) -
                           3.98029619022131E-41 * Math.Pow(P, 2.0#) * Math.Pow(T, 15.0#) -
                           3.09916082690472E-44 * Math.Pow(P, 3.0#) * Math.Pow(T, 15.0#) -
                           4.5388957170263796E-38 * Math.Pow(T, 16.0#) -
                           1.8008461771293398E-40 * P * Math.Pow(T, 16.0#) +
                           3.6952248100463995E-45 * Math.Pow(P, 2.0#) * Math.Pow(T, 16.0#) +
                           3.35932073027906E-41 * Math.Pow(T, 17.0#) +
                           4.4649398261213197E-44 * P * Math.Pow(T, 17.0#) -
                           9.09525194651982E-45 * Math.Pow(T, 18.0#))
                Else
                    ' This is the pressure-out-of-range case. It returns the same sentinel as
                    ' invalid input, so a caller cannot tell the two apart from the result alone.
                    Return Decimal.MaxValue
                End If
            Else
                ' This is the case where P or T fails Util.IsValidNumber. Decimal.MaxValue is
                ' returned as a sentinel, not as an entropy.
                Return Decimal.MaxValue
            End If
        End Function
#End Region

#End Region

    End Class

End Namespace
