' Computes a gas-phase enthalpy value for R410a from a pressure P and a temperature T by
' evaluating one fixed polynomial fit in the two variables. EnthalpyGas is the only member here
' and is a part of the partial R410a class, so it relies on Util, GasValidityRange1 and
' GasValidityRange3 from elsewhere in the class or project. Control runs in a strict order: both
' inputs are screened by Util.IsValidNumber, P is range-checked in its incoming unit, P is then
' converted by Util.kPaToPsi, and only then is the polynomial summed in Double and turned back
' into Decimal. Failed checks return Decimal.MaxValue instead of throwing.
Imports GalviNor.Physics.Refrigerants.RootFinding
Imports GalviNor.Physics.Refrigerants.SimpleRoots
Imports System.Convert
Imports System.Math

Namespace BestFit
    Partial Public Class R410a
        Inherits ARefrigerantBestFit

        ''' <summary>
        ''' Returns the fitted value for a pressure and temperature, or Decimal.MaxValue when either
        ''' input fails Util.IsValidNumber or P lies outside the gas validity span. The polynomial's
        ''' terms are grouped by the power of T, from 0 to 18. Within each group, the power of P
        ''' runs from 0 up to 18 minus that power of T. That gives 190 terms, all of combined degree
        ''' at most 18, each with its own coefficient. Only P is range-checked and unit-converted; T
        ''' goes into the polynomial exactly as received.
        ''' </summary>
        Public Overrides Function EnthalpyGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Decimal.MaxValue serves as the failure sentinel for every rejected input, so callers
            ' must compare the result against it rather than catch an exception. It is far larger
            ' than the value the polynomial gives near P = T = 0, which is about 316843.44.
            Dim err As Decimal = Decimal.MaxValue
            ' Both inputs must pass Util.IsValidNumber before anything else runs. The operator is
            ' And, not AndAlso, so both checks are always evaluated even when P already fails. If
            ' either check fails, control goes straight to the Else branch, which returns the
            ' sentinel.
            If (Util.IsValidNumber(P)) And (Util.IsValidNumber(T)) Then
                ' The accepted pressure span is inclusive and runs from the lower bound of
                ' GasValidityRange1 to the upper bound of GasValidityRange3. The bounds of the
                ' range object in between are not consulted, so only the two outer ends matter
                ' here. For example, a P exactly equal to GasValidityRange3.UpperBounds passes
                ' because the test uses <=. This check runs before the unit conversion below, so
                ' the bounds must be in the same unit as the P the caller passes in. There is no
                ' matching check on T: any temperature that passes Util.IsValidNumber is fed into
                ' the polynomial, however far it lies from the data behind the coefficients.
                If Not (P >= GasValidityRange1.LowerBounds AndAlso P <= GasValidityRange3.UpperBounds) Then
                    ' An out-of-range pressure gets the same sentinel as an invalid number, so a
                    ' caller cannot tell which rejection happened from the result alone.
                    Return err
                End If

                ' The coefficients below are applied to P after Util.kPaToPsi, so this conversion
                ' must stay after the range check and before the evaluation. Swapping the order
                ' would compare the converted value against bounds given in the incoming unit.
                ' Because P is passed ByVal, reassigning it changes only the local copy, and the
                ' caller's variable is left as it was. T gets no such conversion.
                P = Util.kPaToPsi(P)

                Return ToDecimal(316843.440756323 _
                    + (5400.81665258579 * ToDouble(P)) _
                    - (25.5606335581909 * (ToDouble(P) ^ 2)) _
                    - (0.166807311258048 * (ToDouble(P) ^ 3)) _
                    - (0.000298542554717648 * (ToDouble(P) ^ 4)) _
                    - (6.98188877600523E-07 * (ToDouble(P) ^ 5)) _
                    + (1.2580318673035402E-10 * (ToDouble(P) ^ 6)) _
                    - (3.4275690821377E-12 * (ToDouble(P) ^ 7)) _
                    + (6.56865940091351E-16 * (ToDouble(P) ^ 8)) _
                    + (1.1284061426093901E-18 * (ToDouble(P) ^ 9)) _
                    - (1.1261355435309398E-21 * (ToDouble(P) ^ 10)) _
                    + (6.130797552350721E-25 * (ToDouble(P) ^ 11)) _
                    - (3.5352969715834003E-26 * (ToDouble(P) ^ 12)) _
                    + (9.4549074132031E-29 * (ToDouble(P) ^ 13)) _
                    - (1.3194416159154503E-31 * (ToDouble(P) ^ 14)) _
                    + (1.20692135417177E-34 * (ToDouble(P) ^ 15)) _
                    - (1.061766514343E-37 * (ToDouble(P) ^ 16)) _
                    + (7.129727688532209E-41 * (ToDouble(P) ^ 17)) _
                    - (2.42813119693706E-44 * (ToDouble(P) ^ 18)) _
                    - (13124.1936682508 * ToDouble(T)) _
                    - (182.104410120096 * ToDouble(P) * ToDouble(T)) _
                    + (0.698552722105999 * (ToDouble(P) ^ 2) * ToDouble(T)) _
                    + (0.00406823187733629 * (ToDouble(P) ^ 3) * ToDouble(T)) _
                    + (6.99824712960953E-06 * (ToDouble(P) ^ 4) * ToDouble(T)) _
                    + (1.39121717174344E-08 * (ToDouble(P) ^ 5) * ToDouble(T)) _
                    + (6.1814658815901095E-12 * (ToDouble(P) ^ 6) * ToDouble(T)) _
                    + (5.93324715309281E-14 * (ToDouble(P) ^ 7) * ToDouble(T)) _
                    - (1.54805783116766E-17 * (ToDouble(P) ^ 8) * ToDouble(T)) _
                    - (2.0466719420069102E-20 * (ToDouble(P) ^ 9) * ToDouble(T)) _
                    + (7.47508344770672E-23 * (ToDouble(P) ^ 10) * ToDouble(T)) _
                    + (4.543108022267E-26 * (ToDouble(P) ^ 11) * ToDouble(T)) _
                    + (2.45996494785751E-29 * (ToDouble(P) ^ 12) * ToDouble(T)) _
                    - (2.11503885178312E-31 * (ToDouble(P) ^ 13) * ToDouble(T)) _
                    + (2.9011527378731997E-34 * (ToDouble(P) ^ 14) * ToDouble(T)) _
                    + (1.28756113666027E-37 * (ToDouble(P) ^ 15) * ToDouble(T)) _
                    - (2.7505840838488E-40 * (ToDouble(P) ^ 16) * ToDouble(T)) _
                    + (1.4127787128365501E-43 * (ToDouble(P) ^ 17) * ToDouble(T)) _
                    + (246.691797043692 * (ToDouble(T) ^ 2)) _
                    + (2.74509383438877 * ToDouble(P) * (ToDouble(T) ^ 2)) _
                    - (0.00840082336546943 * (ToDouble(P) ^ 2) * (ToDouble(T) ^ 2)) _
                    - (4.30541945623563E-05 * (ToDouble(P) ^ 3) * (ToDouble(T) ^ 2)) _
                    - (7.08029814874996E-08 * (ToDouble(P) ^ 4) * (ToDouble(T) ^ 2)) _
                    - (1.2755022045557302E-10 * (ToDouble(P) ^ 5) * (ToDouble(T) ^ 2)) _
                    - (1.27371990866012E-13 * (ToDouble(P) ^ 6) * (ToDouble(T) ^ 2)) _
                    - (4.12681275633904E-16 * (ToDouble(P) ^ 7) * (ToDouble(T) ^ 2)) _
                    + (1.18972959864603E-19 * (ToDouble(P) ^ 8) * (ToDouble(T) ^ 2)) _
                    - (7.66698858183327E-23 * (ToDouble(P) ^ 9) * (ToDouble(T) ^ 2)) _
                    - (5.52451648022011E-25 * (ToDouble(P) ^ 10) * (ToDouble(T) ^ 2)) _
                    - (2.33570861246896E-28 * (ToDouble(P) ^ 11) * (ToDouble(T) ^ 2)) _
                    + (3.2541260700489002E-31 * (ToDouble(P) ^ 12) * (ToDouble(T) ^ 2)) _
                    - (1.60574594877961E-34 * (ToDouble(P) ^ 13) * (ToDouble(T) ^ 2)) _
                    - (1.5221956498572897E-36 * (ToDouble(P) ^ 14) * (ToDouble(T) ^ 2)) _
                    + (1.0757557751146299E-39 * (ToDouble(P) ^ 15) * (ToDouble(T) ^ 2)) _
                    - (5.33676358561117E-43 * (ToDouble(P) ^ 16) * (ToDouble(T) ^ 2)) _
                    - (2.77316819974137 * (ToDouble(T) ^ 3)) _
                    - (0.0242668328936095 * ToDouble(P) * (ToDouble(T) ^ 3)) _
                    + (5.77532054829685E-05 * (ToDouble(P) ^ 2) * (ToDouble(T) ^ 3)) _
                    + (2.54768459399989E-07 * (ToDouble(P) ^ 3) * (ToDouble(T) ^ 3)) _
                    + (4.03625583325866E-10 * (ToDouble(P) ^ 4) * (ToDouble(T) ^ 3)) _
                    + (6.988242104302901E-13 * (ToDouble(P) ^ 5) * (ToDouble(T) ^ 3)) _
                    + (9.28643050832245E-16 * (ToDouble(P) ^ 6) * (ToDouble(T) ^ 3)) _
                    + (1.4923317607329002E-18 * (ToDouble(P) ^ 7) * (ToDouble(T) ^ 3)) _
                    + (7.31348902509802E-23 * (ToDouble(P) ^ 8) * (ToDouble(T) ^ 3)) _
                    + (1.02203943856294E-24 * (ToDouble(P) ^ 9) * (ToDouble(T) ^ 3)) _
                    + (1.98025615998946E-27 * (ToDouble(P) ^ 10) * (ToDouble(T) ^ 3)) _
                    + (7.001605864965911E-31 * (ToDouble(P) ^ 11) * (ToDouble(T) ^ 3)) _
                    - (2.55863697130949E-34 * (ToDouble(P) ^ 12) * (ToDouble(T) ^ 3)) _
                    + (4.05401788039045E-36 * (ToDouble(P) ^ 13) * (ToDouble(T) ^ 3)) _
                    - (6.8031921094723295E-40 * (ToDouble(P) ^ 14) * (ToDouble(T) ^ 3)) _
                    + (1.14308645727953E-42 * (ToDouble(P) ^ 15) * (ToDouble(T) ^ 3)) _
                    + (0.0206737575681327 * (ToDouble(T) ^ 4)) _
                    + (0.000137968954377807 * ToDouble(P) * (ToDouble(T) ^ 4)) _
                    - (2.44698169237012E-07 * (ToDouble(P) ^ 2) * (ToDouble(T) ^ 4)) _
                    - (8.91186696968933E-10 * (ToDouble(P) ^ 3) * (ToDouble(T) ^ 4)) _
                    - (1.39614306190143E-12 * (ToDouble(P) ^ 4) * (ToDouble(T) ^ 4)) _
                    - (2.3983297810620704E-15 * (ToDouble(P) ^ 5) * (ToDouble(T) ^ 4)) _
                    - (3.37922628272736E-18 * (ToDouble(P) ^ 6) * (ToDouble(T) ^ 4)) _
                    - (3.52552272166694E-21 * (ToDouble(P) ^ 7) * (ToDouble(T) ^ 4)) _
                    - (3.12612750584604E-24 * (ToDouble(P) ^ 8) * (ToDouble(T) ^ 4)) _
                    - (2.83924201391378E-27 * (ToDouble(P) ^ 9) * (ToDouble(T) ^ 4)) _
                    - (5.88497473043888E-30 * (ToDouble(P) ^ 10) * (ToDouble(T) ^ 4)) _
                    - (2.50270019455809E-33 * (ToDouble(P) ^ 11) * (ToDouble(T) ^ 4)) _
                    - (5.537099070937239E-36 * (ToDouble(P) ^ 12) * (ToDouble(T) ^ 4)) _
                    - (4.16806691938298E-39 * (ToDouble(P) ^ 13) * (ToDouble(T) ^ 4)) _
                    - (2.5936829900402302E-42 * (ToDouble(P) ^ 14) * (ToDouble(T) ^ 4)) _
                    - (0.000106755582143819 * (ToDouble(T) ^ 5)) _
                    - (5.14943867887367E-07 * ToDouble(P) * (ToDouble(T) ^ 5)) _
                    + (6.25808885841437E-10 * (ToDouble(P) ^ 2) * (ToDouble(T) ^ 5)) _
                    + (1.6848858043596099E-12 * (ToDouble(P) ^ 3) * (ToDouble(T) ^ 5)) _
                    + (2.79302016932501E-15 * (ToDouble(P) ^ 4) * (ToDouble(T) ^ 5)) _
                    + (4.7314161288605005E-18 * (ToDouble(P) ^ 5) * (ToDouble(T) ^ 5)) _
                    + (6.6349293740597E-21 * (ToDouble(P) ^ 6) * (ToDouble(T) ^ 5)) _
                    + (7.24254674069349E-24 * (ToDouble(P) ^ 7) * (ToDouble(T) ^ 5)) _
                    + (1.0136668866971502E-26 * (ToDouble(P) ^ 8) * (ToDouble(T) ^ 5)) _
                    + (5.389410413356411E-30 * (ToDouble(P) ^ 9) * (ToDouble(T) ^ 5)) _
                    + (1.4752346344308E-32 * (ToDouble(P) ^ 10) * (ToDouble(T) ^ 5)) _
                    + (7.42740661051422E-36 * (ToDouble(P) ^ 11) * (ToDouble(T) ^ 5)) _
                    + (1.25081303539825E-38 * (ToDouble(P) ^ 12) * (ToDouble(T) ^ 5)) _
                    + (6.95924884780674E-42 * (ToDouble(P) ^ 13) * (ToDouble(T) ^ 5)) _
                    + (3.84621436802517E-07 * (ToDouble(T) ^ 6)) _
                    + (1.1970937848187201E-09 * ToDouble(P) * (ToDouble(T) ^ 6)) _
                    - (7.73984333238296E-13 * (ToDouble(P) ^ 2) * (ToDouble(T) ^ 6)) _
                    - (6.74035943323526E-16 * (ToDouble(P) ^ 3) * (ToDouble(T) ^ 6)) _
                    - (2.02768541454559E-18 * (ToDouble(P) ^ 4) * (ToDouble(T) ^ 6)) _
                    - (3.24038551413537E-21 * (ToDouble(P) ^ 5) * (ToDouble(T) ^ 6)) _
                    - (6.36253295354566E-24 * (ToDouble(P) ^ 6) * (ToDouble(T) ^ 6)) _
                    - (1.0986931812808E-26 * (ToDouble(P) ^ 7) * (ToDouble(T) ^ 6)) _
                    - (1.3453260869282298E-29 * (ToDouble(P) ^ 8) * (ToDouble(T) ^ 6)) _
                    - (1.39176871503499E-32 * (ToDouble(P) ^ 9) * (ToDouble(T) ^ 6)) _
                    - (1.7813098549121E-35 * (ToDouble(P) ^ 10) * (ToDouble(T) ^ 6)) _
                    - (1.83375061170603E-38 * (ToDouble(P) ^ 11) * (ToDouble(T) ^ 6)) _
                    - (1.4417177659924E-41 * (ToDouble(P) ^ 12) * (ToDouble(T) ^ 6)) _
                    - (9.33683340480588E-10 * (ToDouble(T) ^ 7)) _
                    - (1.2994345860322E-12 * ToDouble(P) * (ToDouble(T) ^ 7)) _
                    - (3.48281904160373E-16 * (ToDouble(P) ^ 2) * (ToDouble(T) ^ 7)) _
                    - (3.8347721451688704E-18 * (ToDouble(P) ^ 3) * (ToDouble(T) ^ 7)) _
                    - (3.9886821808366894E-21 * (ToDouble(P) ^ 4) * (ToDouble(T) ^ 7)) _
                    - (6.2308871696433495E-24 * (ToDouble(P) ^ 5) * (ToDouble(T) ^ 7)) _
                    - (2.36299365028641E-27 * (ToDouble(P) ^ 6) * (ToDouble(T) ^ 7)) _
                    + (3.72751329291139E-30 * (ToDouble(P) ^ 7) * (ToDouble(T) ^ 7)) _
                    + (1.0820234357121901E-32 * (ToDouble(P) ^ 8) * (ToDouble(T) ^ 7)) _
                    + (1.29517623879604E-35 * (ToDouble(P) ^ 9) * (ToDouble(T) ^ 7)) _
                    + (1.9019575396411298E-38 * (ToDouble(P) ^ 10) * (ToDouble(T) ^ 7)) _
                    + (1.9238479429854201E-41 * (ToDouble(P) ^ 11) * (ToDouble(T) ^ 7)) _
                    + (1.32637216644869E-12 * (ToDouble(T) ^ 8)) _
                    - (1.08386853654017E-15 * ToDouble(P) * (ToDouble(T) ^ 8)) _
                    + (2.40799907581247E-18 * (ToDouble(P) ^ 2) * (ToDouble(T) ^ 8)) _
                    + (5.762089966327669E-21 * (ToDouble(P) ^ 3) * (ToDouble(T) ^ 8)) _
                    + (9.801591220917309E-24 * (ToDouble(P) ^ 4) * (ToDouble(T) ^ 8)) _
                    + (1.46517074018184E-26 * (ToDouble(P) ^ 5) * (ToDouble(T) ^ 8)) _
                    + (2.0679622689083697E-29 * (ToDouble(P) ^ 6) * (ToDouble(T) ^ 8)) _
                    + (1.45088739584917E-32 * (ToDouble(P) ^ 7) * (ToDouble(T) ^ 8)) _
                    + (3.68608726936016E-36 * (ToDouble(P) ^ 8) * (ToDouble(T) ^ 8)) _
                    - (1.8995294951624897E-39 * (ToDouble(P) ^ 9) * (ToDouble(T) ^ 8)) _
                    - (1.44051652467945E-41 * (ToDouble(P) ^ 10) * (ToDouble(T) ^ 8)) _
                    - (3.4115954045645E-16 * (ToDouble(T) ^ 9)) _
                    + (5.05813888683321E-18 * ToDouble(P) * (ToDouble(T) ^ 9)) _
                    - (1.34743076428921E-21 * (ToDouble(P) ^ 2) * (ToDouble(T) ^ 9)) _
                    + (6.4984130221378E-24 * (ToDouble(P) ^ 3) * (ToDouble(T) ^ 9)) _
                    - (1.02336950521567E-27 * (ToDouble(P) ^ 4) * (ToDouble(T) ^ 9)) _
                    - (4.59708854271194E-30 * (ToDouble(P) ^ 5) * (ToDouble(T) ^ 9)) _
                    - (3.25650185839275E-32 * (ToDouble(P) ^ 6) * (ToDouble(T) ^ 9)) _
                    - (2.88318216249721E-35 * (ToDouble(P) ^ 7) * (ToDouble(T) ^ 9)) _
                    - (2.2891252658002797E-38 * (ToDouble(P) ^ 8) * (ToDouble(T) ^ 9)) _
                    - (2.8915427872709E-42 * (ToDouble(P) ^ 9) * (ToDouble(T) ^ 9)) _
                    - (2.45615819060941E-18 * (ToDouble(T) ^ 10)) _
                    - (2.35933525660096E-21 * ToDouble(P) * (ToDouble(T) ^ 10)) _
                    - (5.27927294219997E-24 * (ToDouble(P) ^ 2) * (ToDouble(T) ^ 10)) _
                    - (2.14951178606995E-26 * (ToDouble(P) ^ 3) * (ToDouble(T) ^ 10)) _
                    - (2.1063459200183898E-29 * (ToDouble(P) ^ 4) * (ToDouble(T) ^ 10)) _
                    - (2.7593322290299E-32 * (ToDouble(P) ^ 5) * (ToDouble(T) ^ 10)) _
                    + (1.85442526705043E-35 * (ToDouble(P) ^ 6) * (ToDouble(T) ^ 10)) _
                    + (3.26386644917011E-38 * (ToDouble(P) ^ 7) * (ToDouble(T) ^ 10)) _
                    + (2.07749227509203E-41 * (ToDouble(P) ^ 8) * (ToDouble(T) ^ 10)) _
                    + (3.74339695059255E-21 * (ToDouble(T) ^ 11)) _
                    - (1.22340311054468E-23 * ToDouble(P) * (ToDouble(T) ^ 11)) _
                    + (7.61599032706318E-27 * (ToDouble(P) ^ 2) * (ToDouble(T) ^ 11)) _
                    - (3.24358119595225E-30 * (ToDouble(P) ^ 3) * (ToDouble(T) ^ 11)) _
                    + (3.55779516797521E-32 * (ToDouble(P) ^ 4) * (ToDouble(T) ^ 11)) _
                    + (6.18858255810671E-35 * (ToDouble(P) ^ 5) * (ToDouble(T) ^ 11)) _
                    - (4.0786380906570894E-40 * (ToDouble(P) ^ 6) * (ToDouble(T) ^ 11)) _
                    - (2.2225995847949501E-41 * (ToDouble(P) ^ 7) * (ToDouble(T) ^ 11)) _
                    + (1.3393040595210099E-24 * (ToDouble(T) ^ 12)) _
                    + (1.78907019043566E-26 * ToDouble(P) * (ToDouble(T) ^ 12)) _
                    + (7.948586506637671E-30 * (ToDouble(P) ^ 2) * (ToDouble(T) ^ 12)) _
                    + (6.904043645709941E-32 * (ToDouble(P) ^ 3) * (ToDouble(T) ^ 12)) _
                    - (3.86384015097104E-35 * (ToDouble(P) ^ 4) * (ToDouble(T) ^ 12)) _
                    - (6.063199102676049E-38 * (ToDouble(P) ^ 5) * (ToDouble(T) ^ 12)) _
                    + (2.0593351930786603E-42 * (ToDouble(P) ^ 6) * (ToDouble(T) ^ 12)) _
                    - (9.2864733785542E-27 * (ToDouble(T) ^ 13)) _
                    + (1.83274503277596E-29 * ToDouble(P) * (ToDouble(T) ^ 13)) _
                    - (3.0657328869238904E-32 * (ToDouble(P) ^ 2) * (ToDouble(T) ^ 13)) _
                    - (9.826930741017342E-35 * (ToDouble(P) ^ 3) * (ToDouble(T) ^ 13)) _
                    + (3.3676188656852096E-38 * (ToDouble(P) ^ 4) * (ToDouble(T) ^ 13)) _
                    + (2.1910256500033398E-41 * (ToDouble(P) ^ 5) * (ToDouble(T) ^ 13)) _
                    + (7.36011678489367E-30 * (ToDouble(T) ^ 14)) _
                    - (8.01609465999403E-32 * ToDouble(P) * (ToDouble(T) ^ 14)) _
                    + (3.23021936927032E-35 * (ToDouble(P) ^ 2) * (ToDouble(T) ^ 14)) _
                    + (5.60960951414579E-38 * (ToDouble(P) ^ 3) * (ToDouble(T) ^ 14)) _
                    - (1.42758897426811E-41 * (ToDouble(P) ^ 4) * (ToDouble(T) ^ 14)) _
                    + (6.96045779294303E-33 * (ToDouble(T) ^ 15)) _
                    + (1.01216819687091E-34 * ToDouble(P) * (ToDouble(T) ^ 15)) _
                    - (1.36833715802885E-38 * (ToDouble(P) ^ 2) * (ToDouble(T) ^ 15)) _
                    - (1.06141601977075E-41 * (ToDouble(P) ^ 3) * (ToDouble(T) ^ 15)) _
                    - (1.7145568834507702E-35 * (ToDouble(T) ^ 16)) _
                    - (6.13870095686453E-38 * ToDouble(P) * (ToDouble(T) ^ 16)) _
                    + (1.25211519331797E-42 * (ToDouble(P) ^ 2) * (ToDouble(T) ^ 16)) _
                    + (1.2488858486553998E-38 * (ToDouble(T) ^ 17)) _
                    + (1.5286317753130002E-41 * ToDouble(P) * (ToDouble(T) ^ 17)) _
                    - (3.36071469629698E-42 * (ToDouble(T) ^ 18)))
            Else
                ' This branch is reached when either P or T fails Util.IsValidNumber. It returns
                ' the same Decimal.MaxValue sentinel as the out-of-range pressure case, so every
                ' failure looks identical to the caller.
                Return err
            End If
        End Function
    End Class
End Namespace
