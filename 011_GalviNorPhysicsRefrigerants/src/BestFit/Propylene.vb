' Turns a pressure and a temperature into propylene gas and liquid property values by evaluating
' fitted polynomials, and hands out one shared object through Calculate. Each property method that
' evaluates a fit first tests its inputs with Util.IsValidNumber. It then compares P with
' ZBrentBounds that the range properties rebuild from psi figures through Util.PsiTokPa on every
' read: the gas methods try three ranges in order, the liquid methods one. Inside a fit, the
' Decimal inputs are converted with CDbl, the terms are summed in Double, and the sum is narrowed
' back to Decimal on assignment. PSatGas and PSatLiquid take T alone and evaluate a seventh-power
' series in the value Util.KelvinToCelcius returns, while the four Delta methods return new
' Decimal arrays of equal length for each phase.
Namespace BestFit
    ''' <summary>
    ''' Property fits for propylene. Each gas property picks one of three polynomials by pressure
    ''' alone; each liquid property uses one polynomial over the whole liquid pressure range. On an
    ''' input that fails Util.IsValidNumber, or a P outside the fitted pressures, they return
    ''' Decimal.MaxValue. Because both cases give the same sentinel, a caller cannot tell them apart
    ''' and must test for that value before using any result.
    ''' </summary>
    Public Class Propylene : Inherits ARefrigerantBestFit

        ''' <summary>
        ''' Holds the one instance that Calculate hands out. The class has no instance fields, so
        ''' every caller of the shared object sees the same behaviour.
        ''' </summary>
        Private Shared mobjInstance As Propylene

        ''' <summary>
        ''' A fixed Decimal constant. None of the fits, range checks or Delta lists in this class
        ''' read it, so changing it alters only what callers of MolarMass receive.
        ''' </summary>
        Public Overrides ReadOnly Property MolarMass() As Decimal
            Get
                Return 42.07974D
            End Get
        End Property
        ''' <summary>
        ''' GasTMax equals LiquidTMax at 343.504, so both phases share one upper temperature limit.
        ''' No property method in this class compares T with it.
        ''' </summary>
        Public Overrides ReadOnly Property GasTMax() As Decimal
            Get
                ' The D suffix makes 343.504 an exact Decimal literal, so a caller comparing
                ' GasTMax with LiquidTMax sees identical values rather than two nearby Doubles.
                Return 343.504D
            End Get
        End Property
        ''' <summary>
        ''' GasTMin (192.94) and LiquidTMin (192.941) are separate values 0.001 apart. Changing one
        ''' does not move the other. None of the property methods here compare T with either.
        ''' </summary>
        Public Overrides ReadOnly Property GasTMin() As Decimal
            Get
                ' An exact Decimal literal, so the gap to LiquidTMin is exactly 0.001. A T of
                ' 192.9405, for example, lies at or above GasTMin but below LiquidTMin.
                Return 192.94D
            End Get
        End Property
        ''' <summary>
        ''' Each read builds a new ZBrentBounds from psi figures passed through Util.PsiTokPa. P
        ''' given to the property methods must therefore be in the unit PsiTokPa returns. A gas
        ''' property method reads up to six of these bounds per call, converting each time. VB's And
        ''' does not short-circuit, so both bounds of a branch are built even when the first
        ''' comparison already fails.
        ''' </summary>
        Public Overrides ReadOnly Property GasValidityRange1() As ZBrentBounds
            Get
                ' Range1 runs from 2.5 to 60 psi. Its upper end equals Range2's lower end, so the
                ' shared point is decided by branch order in the property methods.
                Return New ZBrentBounds(Util.PsiTokPa(2.5D), _
                                        Util.PsiTokPa(60D))
            End Get
        End Property
        ''' <summary>
        ''' Range2 runs from 60 to 295 psi. It meets Range1 at 60 and Range3 at 295, and a P on
        ''' either end is taken by whichever branch is tested first.
        ''' </summary>
        Public Overrides ReadOnly Property GasValidityRange2() As ZBrentBounds
            Get
                ' Both ends pass the same figure through the same Util.PsiTokPa call as the
                ' neighbouring ranges. The converted 60 here therefore equals Range1's converted
                ' upper end, and the converted 295 equals Range3's converted lower end. That exact
                ' equality is what lets a P on a shared end satisfy two branch tests, leaving the
                ' choice to branch order.
                Return New ZBrentBounds(Util.PsiTokPa(60D), _
                                        Util.PsiTokPa(295D))
            End Get
        End Property
        ''' <summary>
        ''' Range3 runs from 295 to 450 psi. Its upper end and Range1's lower end match
        ''' LiquidValidityRange, so the three gas ranges together cover exactly the liquid pressure
        ''' span.
        ''' </summary>
        Public Overrides ReadOnly Property GasValidityRange3() As ZBrentBounds
            Get
                ' A P in this range reaches this test only after the Range1 and Range2 tests have
                ' failed. By then four ZBrentBounds objects have been built and discarded, and
                ' this test adds two more. A P above the converted 450 fails here too, falls to
                ' the Else and gets the sentinel.
                Return New ZBrentBounds(Util.PsiTokPa(295D), _
                                        Util.PsiTokPa(450D))
            End Get
        End Property
        ''' <summary>
        ''' Stored apart from GasTMax though equal to it, so changing one upper limit leaves the
        ''' other at 343.504.
        ''' </summary>
        Public Overrides ReadOnly Property LiquidTMax() As Decimal
            Get
                Return 343.504D
            End Get
        End Property
        ''' <summary>
        ''' No liquid method reads this limit. PSatLiquid and the liquid fits evaluate any T that
        ''' passes Util.IsValidNumber, including one below 192.941.
        ''' </summary>
        Public Overrides ReadOnly Property LiquidTMin() As Decimal
            Get
                Return 192.941D
            End Get
        End Property
        ''' <summary>
        ''' One range from 2.5 to 450 psi, the same span as the three gas ranges combined. The
        ''' liquid methods reject only P below the lower or above the upper bound, so both ends are
        ''' accepted.
        ''' </summary>
        Public Overrides ReadOnly Property LiquidValidityRange() As ZBrentBounds
            Get
                ' Each liquid fit method tests P < lower Or P > upper. Or does not short-circuit,
                ' so both comparisons run, and each call builds a new ZBrentBounds with two
                ' PsiTokPa calls twice. A P equal to the converted 2.5 or 450 fails both
                ' comparisons and so reaches the fit.
                Return New ZBrentBounds(Util.PsiTokPa(2.5D), _
                                        Util.PsiTokPa(450D))
            End Get
        End Property

        ''' <summary>
        ''' Private, so Calculate is the only way to obtain an instance.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Creates the instance on the first call and stores it in the Shared field. Every later
        ''' call returns that same object.
        ''' </summary>
        Public Shared Function Calculate() As Propylene
            ' The object is created lazily: none exists until the first call. After that the
            ' Shared field keeps the reference, so the Nothing test fails on every later call.
            If mobjInstance Is Nothing Then mobjInstance = New Propylene
            ' Later calls return the stored reference, so any two results of Calculate are the
            ' same object when compared with Is.
            Return mobjInstance
        End Function

        ''' <summary>
        ''' Returns a new array on each call, so a caller may modify it without affecting later
        ''' calls. It holds 62 ascending values from 2.5 to 450. These include 2.5, 60, 295 and 450,
        ''' the psi figures of the gas range ends, and are not passed through Util.PsiTokPa here.
        ''' GetDeltaT_Gas also returns 62 values, so changing this length leaves the two lists of
        ''' unequal size.
        ''' </summary>
        Public Overrides Function GetDeltaP_Gas() As Decimal()
            ' Spacing widens with pressure: 0.5 from 2.5 to 5, irregular steps up to 10, then 2.5
            ' from 10 to 20, 5 from 20 to 160, 10 from 160 to 220, 15 from 220 to 310 and 20 from
            ' 310 to 450. Worked positions: 60 is the 23rd entry and 295 the 54th.
            Return New Decimal() {2.5D, 3D, 3.5D, 4D, 4.5D, 5D, _
                                  6D, 6.5D, 7.5D, 8.75D, 10D, _
                                  12.5D, 15D, 17.5D, 20D, 25D, _
                                  30D, 35D, 40D, 45D, 50D, 55D, _
                                  60D, 65D, 70D, 75D, 80D, 85D, _
                                  90D, 95D, 100D, 105D, 110D, _
                                  115D, 120D, 125D, 130D, 135D, _
                                  140D, 145D, 150D, 155D, 160D, _
                                  170D, 180D, 190D, 200D, 210D, _
                                  220D, 235D, 250D, 265D, 280D, _
                                  295D, 310D, 330D, 350D, 370D, _
                                  390D, 410D, 430D, 450D}
        End Function
        ''' <summary>
        ''' 62 values that never decrease, from 130 to 357, in a new array on each call. The count
        ''' matches GetDeltaP_Gas.
        ''' </summary>
        Public Overrides Function GetDeltaT_Gas() As Decimal()
            ' Read at the same index as GetDeltaP_Gas, the first 19 entries (P from 2.5 to 40) are
            ' all 130. The 23rd entry (60 psi) is 140, the 54th (295 psi) is 315 and the 62nd (450
            ' psi) is 357. The list holds runs of equal values, such as nine 315s from the 52nd to
            ' the 60th entry.
            Return New Decimal() {130D, 130D, 130D, 130D, 130D, 130D, _
                                  130D, 130D, 130D, 130D, 130D, 130D, _
                                  130D, 130D, 130D, 130D, 130D, 130D, 130D, _
                                  140D, 140D, 140D, 140D, 165D, 165D, 165D, _
                                  165D, 165D, 180D, 200D, 235D, 235D, 235D, _
                                  235D, 235D, 235D, 235D, 235D, 275D, 275D, _
                                  275D, 275D, 285D, 285D, 285D, 285D, 285D, _
                                  285D, 285D, 294D, 308D, 315D, 315D, 315D, _
                                  315D, 315D, 315D, 315D, 315D, 315D, 336D, 357D}
        End Function

        ''' <summary>
        ''' Saturation pressure for the gas side from temperature alone; P plays no part.
        ''' </summary>
        Public Overrides Function PSatGas( _
                ByVal T As Decimal) As Decimal

            ' Worked low-temperature case: T = 193.15 gives dTemp = -80. The first three power
            ' terms are then about -1395, +1234 and -448 after the constant 584, and the higher
            ' powers add about +35, -2.6, +14.4 and -5.1, leaving roughly 17.45. That result is a
            ' small remainder of large terms, so it is far more sensitive to coefficient changes
            ' than values near dTemp = 0.
            Dim dTemp As Decimal
            Dim dPsat As Decimal

            ' Only T's validity is checked. There is no temperature range test, so the polynomial
            ' is evaluated for any T that passes.
            If Not Util.IsValidNumber(T) Then Return Decimal.MaxValue

            ' The polynomial takes dTemp, the value KelvinToCelcius returns, not T itself. Passing
            ' T directly would shift the argument by 273.15, and the seventh-power term alone
            ' would then dominate. Worked numbers: T = 273.15 gives dTemp = 0, so the result is
            ' just the constant 584.0485769605023. T = 283.15 gives dTemp = 10 and a result of
            ' about 778.568.
            dTemp = Util.KelvinToCelcius(T)

            ' Powers 0 to 7 of dTemp. Every coefficient is positive, so the result rises with
            ' temperature for dTemp ≥ 0. Below zero, the odd powers subtract. The Decimal dTemp is
            ' converted to Double for each term, and the Double sum is narrowed back to Decimal on
            ' assignment.
            dPsat = 584.0485769605023 + _
                    17.435463848008954 * CDbl(dTemp) + _
                    0.19281260215357873 * CDbl(dTemp) ^ 2.0F + _
                    0.000874557179338196 * CDbl(dTemp) ^ 3.0F + _
                    8.621745951193237E-07 * CDbl(dTemp) ^ 4.0F + _
                    7.792849125319135E-10 * CDbl(dTemp) ^ 5.0F + _
                    5.4803470183668405E-11 * CDbl(dTemp) ^ 6.0F + _
                    2.4400373809509305E-13 * CDbl(dTemp) ^ 7.0F

            ' No sentinel is produced for a valid T, whatever its size. A sum beyond Decimal's
            ' range fails at the assignment above instead.
            Return dPsat

        End Function
        ''' <summary>
        ''' Gas thermal conductivity from P and T, using the fit for whichever gas range contains P.
        ''' </summary>
        Public Overrides Function ConductivityGas( _
                                            ByVal P As Decimal, _
                                            ByVal T As Decimal) As Decimal

            ' Worked Range1 numbers, putting P = 100 and T = 250 into the expression below: the
            ' T^2 term is about +0.0151, the T term about -0.0048 and the T^3 term about -0.0015.
            ' All ten terms sum to about 0.0126. Whether that P lies in Range1 depends on what
            ' Util.PsiTokPa makes of 2.5 and 60 psi.
            Dim dConductivity As Decimal

            ' VB's Or does not short-circuit, so IsValidNumber runs for both inputs even after P
            ' fails. The outcome is the same either way.
            If Not Util.IsValidNumber(P) Or _
               Not Util.IsValidNumber(T) Then Return Decimal.MaxValue

            ' The three gas ranges share their end points at 60 and 295 psi, and the branches are
            ' tried in order with inclusive bounds. A pressure exactly on a shared end point
            ' therefore goes to the lower range: 60 psi uses the Range1 fit and 295 psi uses the
            ' Range2 fit. Reordering the branches, or making one bound exclusive, moves those two
            ' points onto a different polynomial, and its value there need not match.
            If P >= GasValidityRange1.LowerBounds And _
               P <= GasValidityRange1.UpperBounds Then

                ' Range1 fit with total power of P and T at most 3. All ten terms P^i*T^j with i+j
                ' ≤ 3 appear. Every operand goes through CDbl, so the sum is built in Double and
                ' only narrowed to Decimal on assignment. That narrowing throws OverflowException
                ' for a NaN or infinite sum, or one outside Decimal's range. It does not yield the
                ' sentinel.
                dConductivity = 0.003778528469636834 - _
                                 5.5449340305059235E-06 * CDbl(P) + _
                                 4.139121074485759E-09 * CDbl(P) ^ 2.0F + _
                                 4.835474126108734E-13 * CDbl(P) ^ 3.0F - _
                                 1.9116923982825457E-05 * CDbl(T) + _
                                 2.4933392032368982E-08 * CDbl(P) * CDbl(T) - _
                                 1.2044474840357066E-11 * CDbl(P) ^ 2.0F * CDbl(T) + _
                                 2.4193467512676104E-07 * CDbl(T) ^ 2.0F - _
                                 1.828710118919076E-11 * CDbl(P) * CDbl(T) ^ 2.0F - _
                                 9.50783148467932E-11 * CDbl(T) ^ 3.0F

            ElseIf P >= GasValidityRange2.LowerBounds And _
                   P <= GasValidityRange2.UpperBounds Then

                ' Range2 fit with total power at most 6, containing all 28 terms P^i*T^j with i+j
                ' ≤ 6. The exponents are Single literals (the F suffix). They widen exactly to
                ' whole-number Doubles for VB's ^, which works in Double.
                dConductivity = 0.07676478687642356 + _
                                 0.00014439688343599583 * CDbl(P) + _
                                 1.0568836481063353E-07 * CDbl(P) ^ 2.0F + _
                                 2.4354777451698957E-11 * CDbl(P) ^ 3.0F + _
                                 2.3486031640664547E-15 * CDbl(P) ^ 4.0F + _
                                 4.7028671583728287E-20 * CDbl(P) ^ 5.0F + _
                                 9.8330626865112E-24 * CDbl(P) ^ 6.0F - _
                                 0.0013961198930524353 * CDbl(T) - _
                                 2.176869402171413E-06 * CDbl(P) * CDbl(T) - _
                                 1.1184059364895458E-09 * CDbl(P) ^ 2.0F * CDbl(T) - _
                                 1.905812923283992E-13 * CDbl(P) ^ 3.0F * CDbl(T) - _
                                 1.1480368256778848E-17 * CDbl(P) ^ 4.0F * CDbl(T) - _
                                 3.2079589502566287E-22 * CDbl(P) ^ 5.0F * CDbl(T) + _
                                 1.0830526559268627E-05 * CDbl(T) ^ 2.0F + _
                                 1.266356436544711E-08 * CDbl(P) * CDbl(T) ^ 2.0F + _
                                 4.4509901837897475E-12 * CDbl(P) ^ 2.0F * CDbl(T) ^ 2.0F + _
                                 4.910858829552353E-16 * CDbl(P) ^ 3.0F * CDbl(T) ^ 2.0F + _
                                 1.5712220225204782E-20 * CDbl(P) ^ 4.0F * CDbl(T) ^ 2.0F - _
                                 4.26320754092947E-08 * CDbl(T) ^ 3.0F - _
                                 3.5850113518252104E-11 * CDbl(P) * CDbl(T) ^ 3.0F - _
                                 7.842544004429336E-15 * CDbl(P) ^ 2.0F * CDbl(T) ^ 3.0F - _
                                 4.2453138363878845E-19 * CDbl(P) ^ 3.0F * CDbl(T) ^ 3.0F + _
                                 9.425542867611188E-11 * CDbl(T) ^ 4.0F + _
                                 4.9776526023837936E-14 * CDbl(P) * CDbl(T) ^ 4.0F + _
                                 5.158407964180224E-18 * CDbl(P) ^ 2.0F * CDbl(T) ^ 4.0F - _
                                 1.0928403536757306E-13 * CDbl(T) ^ 5.0F - _
                                 2.7215296531707913E-17 * CDbl(P) * CDbl(T) ^ 5.0F + _
                                 5.180056805926942E-17 * CDbl(T) ^ 6.0F

            ElseIf P >= GasValidityRange3.LowerBounds And _
                   P <= GasValidityRange3.UpperBounds Then

                ' Range3 fit with total power up to 9. Its constant is about -9.78, so the value
                ' at moderate P and T depends on many large terms cancelling. Keep every digit.
                dConductivity = -9.782236903535555 + _
                                 0.048489308400485424 * CDbl(P) - _
                                 2.1646687331170348E-05 * CDbl(P) ^ 2.0F + _
                                 1.8263708265265156E-08 * CDbl(P) ^ 3.0F - _
                                 2.287725274412538E-12 * CDbl(P) ^ 4.0F - _
                                 6.363455202004628E-16 * CDbl(P) ^ 5.0F + _
                                 4.724875043611597E-19 * CDbl(P) ^ 6.0F - _
                                 1.0919633532579206E-22 * CDbl(P) ^ 7.0F + _
                                 1.2198845945260917E-26 * CDbl(P) ^ 8.0F - _
                                 5.443324427964177E-31 * CDbl(P) ^ 9.0F - _
                                 0.05835866972811603 * CDbl(T) - _
                                 0.0005831005375634531 * CDbl(P) * CDbl(T) + _
                                 3.648531515143017E-08 * CDbl(P) ^ 2.0F * CDbl(T) - _
                                 1.8194027179774684E-10 * CDbl(P) ^ 3.0F * CDbl(T) + _
                                 4.066711187519325E-14 * CDbl(P) ^ 4.0F * CDbl(T) - _
                                 9.412549150519515E-18 * CDbl(P) ^ 5.0F * CDbl(T) + _
                                 1.010604276182488E-21 * CDbl(P) ^ 6.0F * CDbl(T) - _
                                 5.0962707467929066E-26 * CDbl(P) ^ 7.0F * CDbl(T) - _
                                 3.436804670612589E-32 * CDbl(P) ^ 8.0F * CDbl(T) + _
                                 0.0019203855462881603 * CDbl(T) ^ 2.0F + _
                                 3.9998689037043435E-06 * CDbl(P) * CDbl(T) ^ 2.0F + _
                                 1.1721163867719416E-09 * CDbl(P) ^ 2.0F * CDbl(T) ^ 2.0F + _
                                 5.193348875004127E-13 * CDbl(P) ^ 3.0F * CDbl(T) ^ 2.0F - _
                                 4.6957827289944564E-17 * CDbl(P) ^ 4.0F * CDbl(T) ^ 2.0F + _
                                 1.3447824751852625E-20 * CDbl(P) ^ 5.0F * CDbl(T) ^ 2.0F - _
                                 1.1587649391658035E-24 * CDbl(P) ^ 6.0F * CDbl(T) ^ 2.0F + _
                                 5.326738405112323E-29 * CDbl(P) ^ 7.0F * CDbl(T) ^ 2.0F - _
                                 1.572424711787951E-05 * CDbl(T) ^ 3.0F - _
                                 2.0290658717148782E-08 * CDbl(P) * CDbl(T) ^ 3.0F - _
                                 6.656304135597117E-12 * CDbl(P) ^ 2.0F * CDbl(T) ^ 3.0F - _
                                 1.0911851247244524E-15 * CDbl(P) ^ 3.0F * CDbl(T) ^ 3.0F - _
                                 1.8096452511900596E-20 * CDbl(P) ^ 4.0F * CDbl(T) ^ 3.0F - _
                                 6.4162631116225966E-24 * CDbl(P) ^ 5.0F * CDbl(T) ^ 3.0F + _
                                 1.4828987833641553E-28 * CDbl(P) ^ 6.0F * CDbl(T) ^ 3.0F + _
                                 7.300453240478947E-08 * CDbl(T) ^ 4.0F + _
                                 6.836943264096725E-11 * CDbl(P) * CDbl(T) ^ 4.0F + _
                                 1.7699017870850475E-14 * CDbl(P) ^ 2.0F * CDbl(T) ^ 4.0F + _
                                 1.742452464495303E-18 * CDbl(P) ^ 3.0F * CDbl(T) ^ 4.0F + _
                                 5.860213465894948E-23 * CDbl(P) ^ 4.0F * CDbl(T) ^ 4.0F + _
                                 2.1153268168039036E-27 * CDbl(P) ^ 5.0F * CDbl(T) ^ 4.0F - _
                                 2.153286870115192E-10 * CDbl(T) ^ 5.0F - _
                                 1.4622676400928738E-13 * CDbl(P) * CDbl(T) ^ 5.0F - _
                                 2.6717352121060688E-17 * CDbl(P) ^ 2.0F * CDbl(T) ^ 5.0F - _
                                 1.6311641446987243E-21 * CDbl(P) ^ 3.0F * CDbl(T) ^ 5.0F - _
                                 3.4082002276714E-26 * CDbl(P) ^ 4.0F * CDbl(T) ^ 5.0F + _
                                 4.094266561196449E-13 * CDbl(T) ^ 6.0F + _
                                 1.9157810822798174E-16 * CDbl(P) * CDbl(T) ^ 6.0F + _
                                 2.1935671045557438E-20 * CDbl(P) ^ 2.0F * CDbl(T) ^ 6.0F + _
                                 6.542283528277318E-25 * CDbl(P) ^ 3.0F * CDbl(T) ^ 6.0F - _
                                 4.863011183328194E-16 * CDbl(T) ^ 7.0F - _
                                 1.4056689057166528E-19 * CDbl(P) * CDbl(T) ^ 7.0F - _
                                 7.6305451192145E-24 * CDbl(P) ^ 2.0F * CDbl(T) ^ 7.0F + _
                                 3.2842144050932024E-19 * CDbl(T) ^ 8.0F + _
                                 4.432409103641822E-23 * CDbl(P) * CDbl(T) ^ 8.0F - _
                                 9.634040851154175E-23 * CDbl(T) ^ 9.0F

            Else
                ' Below Range1's lower bound or above Range3's upper bound, none of the fits
                ' apply, so the sentinel is returned.
                Return Decimal.MaxValue

            End If

            ' Reached only from one of the three branches above.
            Return dConductivity

        End Function
        ''' <summary>
        ''' Gas density from P and T, choosing the fit by the range containing P.
        ''' </summary>
        Public Overrides Function DensityGas( _
                                            ByVal P As Decimal, _
                                            ByVal T As Decimal) As Decimal

            ' Worked Range1 numbers at P = 100 and T = 250: the constant and P-only terms give
            ' about +20.7, the T-linear group about -63.4, and the T^2, T^3, T^4 and T^5 groups
            ' about +92.1, -71.1, +28.3 and -4.6. Together they leave roughly 2.08. Because terms
            ' that large surround a small total, the result is sensitive to every coefficient.
            Dim dDensity As Decimal

            ' Bad P or T gives the same sentinel as an out-of-range pressure.
            If Not Util.IsValidNumber(P) Or _
               Not Util.IsValidNumber(T) Then Return Decimal.MaxValue

            ' A P equal to the converted 60 psi passes both comparisons here and never reaches the
            ' Range2 test, so density at that point comes from the fifth-power Range1 fit.
            ' Likewise 295 psi is handled by the Range2 fit below, not by Range3.
            If P >= GasValidityRange1.LowerBounds And _
               P <= GasValidityRange1.UpperBounds Then

                ' Range1 fit with total power at most 5; P^5 and T^5 are the highest single
                ' powers.
                dDensity = 5.555277823697487 + _
                            0.13628331505516098 * CDbl(P) + _
                            0.00015135483504608317 * CDbl(P) ^ 2.0F + _
                            4.6460051787490535E-08 * CDbl(P) ^ 3.0F + _
                            9.22806915820702E-12 * CDbl(P) ^ 4.0F - _
                            5.522984425690833E-16 * CDbl(P) ^ 5.0F - _
                            0.10978476991973787 * CDbl(T) - _
                            0.0012982882817070824 * CDbl(P) * CDbl(T) - _
                            1.3505596074407599E-06 * CDbl(P) ^ 2.0F * CDbl(T) - _
                            3.0523310250569814E-10 * CDbl(P) ^ 3.0F * CDbl(T) - _
                            2.7261564182802344E-14 * CDbl(P) ^ 4.0F * CDbl(T) + _
                            0.0008552120675180268 * CDbl(T) ^ 2.0F + _
                            5.760968189289561E-06 * CDbl(P) * CDbl(T) ^ 2.0F + _
                            4.15408640686898E-09 * CDbl(P) ^ 2.0F * CDbl(T) ^ 2.0F + _
                            5.028941256578882E-13 * CDbl(P) ^ 3.0F * CDbl(T) ^ 2.0F - _
                            3.286510723478167E-06 * CDbl(T) ^ 3.0F - _
                            1.2198909999761418E-08 * CDbl(P) * CDbl(T) ^ 3.0F - _
                            4.357403979615419E-12 * CDbl(P) ^ 2.0F * CDbl(T) ^ 3.0F + _
                            6.2378484015053395E-09 * CDbl(T) ^ 4.0F + _
                            9.994395855839787E-12 * CDbl(P) * CDbl(T) ^ 4.0F - _
                            4.683146982450995E-12 * CDbl(T) ^ 5.0F

            ElseIf P >= GasValidityRange2.LowerBounds And _
                   P <= GasValidityRange2.UpperBounds Then

                ' Range2 fit with total power at most 7. Its constant (about 527) and T
                ' coefficient (about -11.2) are large next to the other terms, so the result comes
                ' from cancellation.
                dDensity = 527.3102205764872 + _
                            1.1613567557665703 * CDbl(P) + _
                            0.0008037156448706083 * CDbl(P) ^ 2.0F + _
                            2.2426637018858278E-07 * CDbl(P) ^ 3.0F + _
                            3.15840975057754E-11 * CDbl(P) ^ 4.0F - _
                            3.9265412787477483E-16 * CDbl(P) ^ 5.0F + _
                            3.9568649938070527E-19 * CDbl(P) ^ 6.0F - _
                            4.439173433170837E-24 * CDbl(P) ^ 7.0F - _
                            11.218946577732881 * CDbl(T) - _
                            0.01909559778939694 * CDbl(P) * CDbl(T) - _
                            1.064479643408931E-05 * CDbl(P) ^ 2.0F * CDbl(T) - _
                            2.3627998055086627E-09 * CDbl(P) ^ 3.0F * CDbl(T) - _
                            2.1165513801814477E-13 * CDbl(P) ^ 4.0F * CDbl(T) - _
                            4.5100763318849915E-18 * CDbl(P) ^ 5.0F * CDbl(T) - _
                            9.795874709624426E-22 * CDbl(P) ^ 6.0F * CDbl(T) + _
                            0.10046984905317034 * CDbl(T) ^ 2.0F + _
                            0.00013296181280044548 * CDbl(P) * CDbl(T) ^ 2.0F + _
                            5.6594627537713696E-08 * CDbl(P) ^ 2.0F * CDbl(T) ^ 2.0F + _
                            9.112776857254188E-12 * CDbl(P) ^ 3.0F * CDbl(T) ^ 2.0F + _
                            5.097233593865969E-16 * CDbl(P) ^ 4.0F * CDbl(T) ^ 2.0F + _
                            1.4521744354980505E-20 * CDbl(P) ^ 5.0F * CDbl(T) ^ 2.0F - _
                            0.0004914065703036055 * CDbl(T) ^ 3.0F - _
                            4.913132454573214E-07 * CDbl(P) * CDbl(T) ^ 3.0F - _
                            1.4970351621912208E-10 * CDbl(P) ^ 2.0F * CDbl(T) ^ 3.0F - _
                            1.542920807993344E-14 * CDbl(P) ^ 3.0F * CDbl(T) ^ 3.0F - _
                            4.539333647932192E-19 * CDbl(P) ^ 4.0F * CDbl(T) ^ 3.0F + _
                            1.419096751481532E-06 * CDbl(T) ^ 4.0F + _
                            1.0115234641607705E-09 * CDbl(P) * CDbl(T) ^ 4.0F + _
                            1.9633999714794256E-13 * CDbl(P) ^ 2.0F * CDbl(T) ^ 4.0F + _
                            9.822711817804586E-18 * CDbl(P) ^ 3.0F * CDbl(T) ^ 4.0F - _
                            2.4215156603437682E-09 * CDbl(T) ^ 5.0F - _
                            1.0983536131779203E-12 * CDbl(P) * CDbl(T) ^ 5.0F - _
                            1.0220457849411755E-16 * CDbl(P) ^ 2.0F * CDbl(T) ^ 5.0F + _
                            2.262089957591455E-12 * CDbl(T) ^ 6.0F + _
                            4.912837660916088E-16 * CDbl(P) * CDbl(T) ^ 6.0F - _
                            8.929670515784992E-16 * CDbl(T) ^ 7.0F

            ElseIf P >= GasValidityRange3.LowerBounds And _
                   P <= GasValidityRange3.UpperBounds Then

                ' Range3 fit with total power at most 8. It starts from a constant of about -6385
                ' and a P coefficient of about 34.6, so small coefficient changes move the result
                ' a long way.
                dDensity = -6385.409726614522 + _
                            34.64817938164658 * CDbl(P) - _
                            0.020469783000479986 * CDbl(P) ^ 2.0F + _
                            1.8920961280037428E-05 * CDbl(P) ^ 3.0F - _
                            7.007795681741339E-09 * CDbl(P) ^ 4.0F + _
                            1.8868915649853643E-12 * CDbl(P) ^ 5.0F - _
                            3.1168051437816326E-16 * CDbl(P) ^ 6.0F + _
                            3.005012633500573E-20 * CDbl(P) ^ 7.0F - _
                            1.2785309947037193E-24 * CDbl(P) ^ 8.0F - _
                            65.1778324910131 * CDbl(T) - _
                            0.2886854981077934 * CDbl(P) * CDbl(T) - _
                            3.554868045074771E-05 * CDbl(P) ^ 2.0F * CDbl(T) - _
                            5.168204030983367E-08 * CDbl(P) ^ 3.0F * CDbl(T) + _
                            9.470166894721672E-12 * CDbl(P) ^ 4.0F * CDbl(T) - _
                            2.0557142547718335E-15 * CDbl(P) ^ 5.0F * CDbl(T) + _
                            1.9983884698140978E-19 * CDbl(P) ^ 6.0F * CDbl(T) - _
                            8.993871577717218E-24 * CDbl(P) ^ 7.0F * CDbl(T) + _
                            1.162953813945766 * CDbl(T) ^ 2.0F + _
                            0.0019362204191569995 * CDbl(P) * CDbl(T) ^ 2.0F + _
                            5.748372671170492E-07 * CDbl(P) ^ 2.0F * CDbl(T) ^ 2.0F + _
                            1.137757644966304E-10 * CDbl(P) ^ 3.0F * CDbl(T) ^ 2.0F - _
                            2.835826069344584E-15 * CDbl(P) ^ 4.0F * CDbl(T) ^ 2.0F + _
                            1.1311477054416818E-18 * CDbl(P) ^ 5.0F * CDbl(T) ^ 2.0F - _
                            4.2510301398893625E-23 * CDbl(P) ^ 6.0F * CDbl(T) ^ 2.0F - _
                            0.007850058935276762 * CDbl(T) ^ 3.0F - _
                            8.450660472552492E-06 * CDbl(P) * CDbl(T) ^ 3.0F - _
                            2.1277250461753614E-09 * CDbl(P) ^ 2.0F * CDbl(T) ^ 3.0F - _
                            2.089799430772469E-13 * CDbl(P) ^ 3.0F * CDbl(T) ^ 3.0F - _
                            5.720482571023281E-18 * CDbl(P) ^ 4.0F * CDbl(T) ^ 3.0F - _
                            3.288283720510361E-22 * CDbl(P) ^ 5.0F * CDbl(T) ^ 3.0F + _
                            3.011439517895431E-05 * CDbl(T) ^ 4.0F + _
                            2.233376759585228E-08 * CDbl(P) * CDbl(T) ^ 4.0F + _
                            3.993057804525254E-12 * CDbl(P) ^ 2.0F * CDbl(T) ^ 4.0F + _
                            2.3640636047803614E-16 * CDbl(P) ^ 3.0F * CDbl(T) ^ 4.0F + _
                            4.929011269536141E-21 * CDbl(P) ^ 4.0F * CDbl(T) ^ 4.0F - _
                            7.020957233738531E-08 * CDbl(T) ^ 5.0F - _
                            3.4767416067564966E-11 * CDbl(P) * CDbl(T) ^ 5.0F - _
                            3.890382679802522E-15 * CDbl(P) ^ 2.0F * CDbl(T) ^ 5.0F - _
                            1.1304069979453524E-19 * CDbl(P) ^ 3.0F * CDbl(T) ^ 5.0F + _
                            9.838518077657985E-11 * CDbl(T) ^ 6.0F + _
                            2.9458297821009536E-14 * CDbl(P) * CDbl(T) ^ 6.0F + _
                            1.5620204863648727E-18 * CDbl(P) ^ 2.0F * CDbl(T) ^ 6.0F - _
                            7.627227964482984E-14 * CDbl(T) ^ 7.0F - _
                            1.0504141336977606E-17 * CDbl(P) * CDbl(T) ^ 7.0F + _
                            2.516597394613895E-17 * CDbl(T) ^ 8.0F

            Else
                ' P outside all three gas ranges.
                Return Decimal.MaxValue

            End If

            ' Only fit results reach this Return, since the Else returns the sentinel directly.
            ' The value is neither clipped nor checked for sign, so whatever the chosen polynomial
            ' gives at that P and T is passed on.
            Return dDensity

        End Function
        ''' <summary>
        ''' Gas enthalpy from P and T, using the same three pressure ranges as the other gas
        ''' properties.
        ''' </summary>
        Public Overrides Function EnthalpyGas( _
                                            ByVal P As Decimal, _
                                            ByVal T As Decimal) As Decimal

            ' Worked Range1 numbers at P = 100 and T = 250: the constant with the P-only terms
            ' gives about 236.3, the T-linear group about +401.7, the T^2 group about -201.7, the
            ' T^3 group about +154.6 and the T^4 term about -28.5. These sum to roughly 562.4.
            Dim dEnthalpy As Decimal

            ' Invalid P or T short-circuits to the sentinel before any range is built.
            If Not Util.IsValidNumber(P) Or _
               Not Util.IsValidNumber(T) Then Return Decimal.MaxValue

            ' And is not short-circuited, so a P below Range1's lower end still builds Range1's
            ' upper bound. It then fails the lower comparisons of Range2 and Range3 in turn,
            ' building both bounds each time, before the Else returns the sentinel.
            If P >= GasValidityRange1.LowerBounds And _
               P <= GasValidityRange1.UpperBounds Then

                ' Range1 fit with total power at most 4, containing all fifteen terms with i+j ≤
                ' 4.
                dEnthalpy = 278.327850695 - 0.407918876067 * CDbl(P) - _
                            0.000125434460058 * CDbl(P) ^ 2.0F - _
                            2.55173480992E-08 * CDbl(P) ^ 3.0F + _
                            3.24564138738E-12 * CDbl(P) ^ 4.0F + _
                            1.28879943369 * CDbl(T) + _
                            0.0031053496826 * CDbl(P) * CDbl(T) + _
                            7.57529647863E-07 * CDbl(P) ^ 2.0F * CDbl(T) + _
                            7.05184810026E-11 * CDbl(P) ^ 3.0F * CDbl(T) - _
                            0.00235765994484 * CDbl(T) ^ 2.0F - _
                            8.575812693539999E-06 * CDbl(P) * CDbl(T) ^ 2.0F - _
                            1.16093715039E-09 * CDbl(P) ^ 2.0F * CDbl(T) ^ 2.0F + _
                            9.070431770749999E-06 * CDbl(T) ^ 3.0F + _
                            8.245686803970001E-09 * CDbl(P) * CDbl(T) ^ 3.0F - _
                            7.293488258010001E-09 * CDbl(T) ^ 4.0F

            ElseIf P >= GasValidityRange2.LowerBounds And _
                   P <= GasValidityRange2.UpperBounds Then

                ' Range2 fit with total power at most 8. The constant (about -2655) and T term
                ' (about 70.2*T) largely cancel with the T^2 term, so keep all digits.
                dEnthalpy = -2655.19982936 - _
                            6.54334359935 * CDbl(P) - _
                            0.004472578159 * CDbl(P) ^ 2.0F - _
                            1.40060871112E-06 * CDbl(P) ^ 3.0F - _
                            2.15197230703E-10 * CDbl(P) ^ 4.0F - _
                            9.62447771272E-15 * CDbl(P) ^ 5.0F + _
                            3.69549097124E-18 * CDbl(P) ^ 6.0F - _
                            7.024633232370001E-22 * CDbl(P) ^ 7.0F + _
                            2.00537115807E-26 * CDbl(P) ^ 8.0F + _
                            70.2441347655 * CDbl(T) + _
                            0.123122011432 * CDbl(P) * CDbl(T) + _
                            7.11581650032E-05 * CDbl(P) ^ 2.0F * CDbl(T) + _
                            1.8256263074300002E-08 * CDbl(P) ^ 3.0F * CDbl(T) + _
                            2.10569612292E-12 * CDbl(P) ^ 4.0F * CDbl(T) + _
                            3.8690830609000005E-18 * CDbl(P) ^ 5.0F * CDbl(T) - _
                            4.56513511964E-21 * CDbl(P) ^ 6.0F * CDbl(T) + _
                            1.3773219213599999E-24 * CDbl(P) ^ 7.0F * CDbl(T) - _
                            0.702232377895 * CDbl(T) ^ 2.0F - _
                            0.00100335951421 * CDbl(P) * CDbl(T) ^ 2.0F - _
                            4.7121053597199993E-07 * CDbl(P) ^ 2.0F * CDbl(T) ^ 2.0F - _
                            9.41101105881E-11 * CDbl(P) ^ 3.0F * CDbl(T) ^ 2.0F - _
                            7.2190843541E-15 * CDbl(P) ^ 4.0F * CDbl(T) ^ 2.0F + _
                            4.36797260631E-20 * CDbl(P) ^ 5.0F * CDbl(T) ^ 2.0F - _
                            8.875899154060001E-24 * CDbl(P) ^ 6.0F * CDbl(T) ^ 2.0F + _
                            0.00401711760772 * CDbl(T) ^ 3.0F + _
                            4.540787010149999E-06 * CDbl(P) * CDbl(T) ^ 3.0F + _
                            1.65605459617E-09 * CDbl(P) ^ 2.0F * CDbl(T) ^ 3.0F + _
                            2.3821177201400003E-13 * CDbl(P) ^ 3.0F * CDbl(T) ^ 3.0F + _
                            1.06226325964E-17 * CDbl(P) ^ 4.0F * CDbl(T) ^ 3.0F + _
                            6.9974295868E-24 * CDbl(P) ^ 5.0F * CDbl(T) ^ 3.0F - _
                            1.41787223918E-05 * CDbl(T) ^ 4.0F - _
                            1.22702624744E-08 * CDbl(P) * CDbl(T) ^ 4.0F - _
                            3.24684006637E-12 * CDbl(P) ^ 2.0F * CDbl(T) ^ 4.0F - _
                            2.95633902257E-16 * CDbl(P) ^ 3.0F * CDbl(T) ^ 4.0F - _
                            5.91702978123E-21 * CDbl(P) ^ 4.0F * CDbl(T) ^ 4.0F + _
                            3.16920784581E-08 * CDbl(T) ^ 5.0F + _
                            1.97488828332E-11 * CDbl(P) * CDbl(T) ^ 5.0F + _
                            3.35857391766E-15 * CDbl(P) ^ 2.0F * CDbl(T) ^ 5.0F + _
                            1.44362006687E-19 * CDbl(P) ^ 3.0F * CDbl(T) ^ 5.0F - _
                            4.3794190443099994E-11 * CDbl(T) ^ 6.0F - _
                            1.75002806046E-14 * CDbl(P) * CDbl(T) ^ 6.0F - _
                            1.4301025652E-18 * CDbl(P) ^ 2.0F * CDbl(T) ^ 6.0F + _
                            3.4198308438299996E-14 * CDbl(T) ^ 7.0F + _
                            6.5788348974900004E-18 * CDbl(P) * CDbl(T) ^ 7.0F - _
                            1.1552250120600001E-17 * CDbl(T) ^ 8.0F

            ElseIf P >= GasValidityRange3.LowerBounds And _
                   P <= GasValidityRange3.UpperBounds Then

                ' Range3 enthalpy fit with total power up to 13; both P^13 and T^13 appear. Its
                ' T-only terms grow large: at T = 300 the T^6 term is about 6.0e7 and the T^3 term
                ' about -1.35e7, against a constant of 58614. The digits shown are needed to keep
                ' the cancellation intact.
                dEnthalpy = 58614.1524301 - _
                            111.107317024 * CDbl(P) - _
                            0.305999602236 * CDbl(P) ^ 2.0F - _
                            0.000231173030691 * CDbl(P) ^ 3.0F - _
                            8.160360391E-08 * CDbl(P) ^ 4.0F - _
                            1.3270264982199998E-11 * CDbl(P) ^ 5.0F - _
                            1.01684717137E-15 * CDbl(P) ^ 6.0F - _
                            4.57102644267E-19 * CDbl(P) ^ 7.0F - _
                            6.29633348951E-23 * CDbl(P) ^ 8.0F + _
                            2.0749915527899998E-26 * CDbl(P) ^ 9.0F - _
                            1.76082001512E-30 * CDbl(P) ^ 10.0F - _
                            4.44837716572E-34 * CDbl(P) ^ 11.0F + _
                            6.19251839779E-38 * CDbl(P) ^ 12.0F + _
                            8.18721966433E-43 * CDbl(P) ^ 13.0F - _
                            2376.33300319 * CDbl(T) + _
                            3.20954986079 * CDbl(P) * CDbl(T) + _
                            0.00850441530269 * CDbl(P) ^ 2.0F * CDbl(T) + _
                            5.6835449042599994E-06 * CDbl(P) ^ 3.0F * CDbl(T) + _
                            1.7171656625300002E-09 * CDbl(P) ^ 4.0F * CDbl(T) + _
                            2.3974505108000004E-13 * CDbl(P) ^ 5.0F * CDbl(T) + _
                            2.5721323133200004E-17 * CDbl(P) ^ 6.0F * CDbl(T) + _
                            7.56523236803E-21 * CDbl(P) ^ 7.0F * CDbl(T) + _
                            5.94988319419E-26 * CDbl(P) ^ 8.0F * CDbl(T) - _
                            1.2544885845199999E-28 * CDbl(P) ^ 9.0F * CDbl(T) + _
                            3.17155936216E-32 * CDbl(P) ^ 10.0F * CDbl(T) - _
                            8.08827544101E-37 * CDbl(P) ^ 11.0F * CDbl(T) - _
                            2.24813560853E-40 * CDbl(P) ^ 12.0F * CDbl(T) + _
                            44.3347368325 * CDbl(T) ^ 2.0F - _
                            0.0401493185839 * CDbl(P) * CDbl(T) ^ 2.0F - _
                            0.000104990858713 * CDbl(P) ^ 2.0F * CDbl(T) ^ 2.0F - _
                            6.15767032902E-08 * CDbl(P) ^ 3.0F * CDbl(T) ^ 2.0F - _
                            1.58182730482E-11 * CDbl(P) ^ 4.0F * CDbl(T) ^ 2.0F - _
                            1.96992893945E-15 * CDbl(P) ^ 5.0F * CDbl(T) ^ 2.0F - _
                            2.50821984705E-19 * CDbl(P) ^ 6.0F * CDbl(T) ^ 2.0F - _
                            4.12686415907E-23 * CDbl(P) ^ 7.0F * CDbl(T) ^ 2.0F + _
                            1.6972708901100002E-27 * CDbl(P) ^ 8.0F * CDbl(T) ^ 2.0F - _
                            1.7935276697300002E-31 * CDbl(P) ^ 9.0F * CDbl(T) ^ 2.0F - _
                            5.81206031792E-35 * CDbl(P) ^ 10.0F * CDbl(T) ^ 2.0F + _
                            7.16743464068E-39 * CDbl(P) ^ 11.0F * CDbl(T) ^ 2.0F - _
                            0.500588200761 * CDbl(T) ^ 3.0F + _
                            0.000278335332744 * CDbl(P) * CDbl(T) ^ 3.0F + _
                            7.57242489774E-07 * CDbl(P) ^ 2.0F * CDbl(T) ^ 3.0F + _
                            3.86819400117E-10 * CDbl(P) ^ 3.0F * CDbl(T) ^ 3.0F + _
                            8.41482387192E-14 * CDbl(P) ^ 4.0F * CDbl(T) ^ 3.0F + _
                            9.6207893174E-18 * CDbl(P) ^ 5.0F * CDbl(T) ^ 3.0F + _
                            1.19861094194E-21 * CDbl(P) ^ 6.0F * CDbl(T) ^ 3.0F + _
                            1.0151556929700002E-25 * CDbl(P) ^ 7.0F * CDbl(T) ^ 3.0F - _
                            1.44173470099E-30 * CDbl(P) ^ 8.0F * CDbl(T) ^ 3.0F + _
                            1.05133806907E-33 * CDbl(P) ^ 9.0F * CDbl(T) ^ 3.0F - _
                            6.97002859062E-38 * CDbl(P) ^ 10.0F * CDbl(T) ^ 3.0F + _
                            0.0038164085482 * CDbl(T) ^ 4.0F - _
                            1.1023415489299998E-06 * CDbl(P) * CDbl(T) ^ 4.0F - _
                            3.5291488269000004E-09 * CDbl(P) ^ 2.0F * CDbl(T) ^ 4.0F - _
                            1.55938485601E-12 * CDbl(P) ^ 3.0F * CDbl(T) ^ 4.0F - _
                            2.8630479074699997E-16 * CDbl(P) ^ 4.0F * CDbl(T) ^ 4.0F - _
                            3.0020103919599996E-20 * CDbl(P) ^ 5.0F * CDbl(T) ^ 4.0F - _
                            3.09430883615E-24 * CDbl(P) ^ 6.0F * CDbl(T) ^ 4.0F - _
                            1.53296353796E-28 * CDbl(P) ^ 7.0F * CDbl(T) ^ 4.0F - _
                            7.99661276353E-33 * CDbl(P) ^ 8.0F * CDbl(T) ^ 4.0F + _
                            1.6736982861800001E-37 * CDbl(P) ^ 9.0F * CDbl(T) ^ 4.0F - _
                            2.07377607378E-05 * CDbl(T) ^ 5.0F + _
                            1.9237000411E-09 * CDbl(P) * CDbl(T) ^ 5.0F + _
                            1.10877608102E-11 * CDbl(P) ^ 2.0F * CDbl(T) ^ 5.0F + _
                            4.21244182136E-15 * CDbl(P) ^ 3.0F * CDbl(T) ^ 5.0F + _
                            6.48142808822E-19 * CDbl(P) ^ 4.0F * CDbl(T) ^ 5.0F + _
                            5.996209265459999E-23 * CDbl(P) ^ 5.0F * CDbl(T) ^ 5.0F + _
                            4.57816614874E-27 * CDbl(P) ^ 6.0F * CDbl(T) ^ 5.0F + _
                            1.8221281895100003E-31 * CDbl(P) ^ 7.0F * CDbl(T) ^ 5.0F + _
                            2.09795444046E-36 * CDbl(P) ^ 8.0F * CDbl(T) ^ 5.0F + _
                            8.260290479380001E-08 * CDbl(T) ^ 6.0F + _
                            3.53061274177E-12 * CDbl(P) * CDbl(T) ^ 6.0F - _
                            2.3718193854999997E-14 * CDbl(P) ^ 2.0F * CDbl(T) ^ 6.0F - _
                            7.71176177234E-18 * CDbl(P) ^ 3.0F * CDbl(T) ^ 6.0F - _
                            9.76563042737E-22 * CDbl(P) ^ 4.0F * CDbl(T) ^ 6.0F - _
                            7.42326647523E-26 * CDbl(P) ^ 5.0F * CDbl(T) ^ 6.0F - _
                            3.90392900049E-30 * CDbl(P) ^ 6.0F * CDbl(T) ^ 6.0F - _
                            7.51699965809E-35 * CDbl(P) ^ 7.0F * CDbl(T) ^ 6.0F - _
                            2.4413560788200004E-10 * CDbl(T) ^ 7.0F - _
                            3.11081626405E-14 * CDbl(P) * CDbl(T) ^ 7.0F + _
                            3.3912764843500006E-17 * CDbl(P) ^ 2.0F * CDbl(T) ^ 7.0F + _
                            9.41990485804E-21 * CDbl(P) ^ 3.0F * CDbl(T) ^ 7.0F + _
                            9.433614375190002E-25 * CDbl(P) ^ 4.0F * CDbl(T) ^ 7.0F + _
                            5.267011799109999E-29 * CDbl(P) ^ 5.0F * CDbl(T) ^ 7.0F + _
                            1.41584677143E-33 * CDbl(P) ^ 6.0F * CDbl(T) ^ 7.0F + _
                            5.352749163060001E-13 * CDbl(T) ^ 8.0F + _
                            9.109739295430001E-17 * CDbl(P) * CDbl(T) ^ 8.0F - _
                            3.0541893629999996E-20 * CDbl(P) ^ 2.0F * CDbl(T) ^ 8.0F - _
                            7.30719812685E-24 * CDbl(P) ^ 3.0F * CDbl(T) ^ 8.0F - _
                            5.30970249019E-28 * CDbl(P) ^ 4.0F * CDbl(T) ^ 8.0F - _
                            1.63757299439E-32 * CDbl(P) ^ 5.0F * CDbl(T) ^ 8.0F - _
                            8.597577565969999E-16 * CDbl(T) ^ 9.0F - _
                            1.53922499923E-19 * CDbl(P) * CDbl(T) ^ 9.0F + _
                            1.47949965323E-23 * CDbl(P) ^ 2.0F * CDbl(T) ^ 9.0F + _
                            3.2209098688800004E-27 * CDbl(P) ^ 3.0F * CDbl(T) ^ 9.0F + _
                            1.3288166907500002E-31 * CDbl(P) ^ 4.0F * CDbl(T) ^ 9.0F + _
                            9.83257828646E-19 * CDbl(T) ^ 10.0F + _
                            1.58248971376E-22 * CDbl(P) * CDbl(T) ^ 10.0F - _
                            1.83478116512E-27 * CDbl(P) ^ 2.0F * CDbl(T) ^ 10.0F - _
                            6.02598071895E-31 * CDbl(P) ^ 3.0F * CDbl(T) ^ 10.0F - _
                            7.582181805260001E-22 * CDbl(T) ^ 11.0F - _
                            9.242912763170001E-26 * CDbl(P) * CDbl(T) ^ 11.0F - _
                            8.64964839168E-31 * CDbl(P) ^ 2.0F * CDbl(T) ^ 11.0F + _
                            3.53385216604E-25 * CDbl(T) ^ 12.0F + _
                            2.36398143095E-29 * CDbl(P) * CDbl(T) ^ 12.0F - _
                            7.51946688699E-29 * CDbl(T) ^ 13.0F

            Else
                ' P outside 2.5 to 450 psi after conversion.
                Return Decimal.MaxValue

            End If

            ' The three enthalpy fits are separate polynomials with 15, 45 and 105 terms. A caller
            ' who takes the difference of two enthalpies across 60 or 295 psi therefore compares
            ' values from two fits that nothing here forces to agree.
            Return dEnthalpy

        End Function
        ''' <summary>
        ''' Gas entropy from P and T. The Range1 fit here is of higher power than the Range2 fit.
        ''' </summary>
        Public Overrides Function EntropyGas( _
                                            ByVal P As Decimal, _
                                            ByVal T As Decimal) As Decimal

            Dim dEntropy As Decimal

            ' Validity of both inputs is checked before any range test.
            If Not Util.IsValidNumber(P) Or _
               Not Util.IsValidNumber(T) Then Return Decimal.MaxValue

            ' At T = 250 the Range1 T-only terms alone are about -8143, +37053, -101025 and
            ' +183433 for powers 1 to 4, and the T^11 term is about -274, against a constant near
            ' 814. A small change to a coefficient of a high T power moves the result far more
            ' than its printed size suggests.
            If P >= GasValidityRange1.LowerBounds And _
               P <= GasValidityRange1.UpperBounds Then

                ' Range1 fit with total power up to 11, even though this range spans only 2.5 to
                ' 60 psi. P^11 and T^11 both appear.
                dEntropy = 814.3661763724299 - _
                            7.334445948452123 * CDbl(P) - _
                            0.028848472487465283 * CDbl(P) ^ 2.0F - _
                            7.038989038669815E-05 * CDbl(P) ^ 3.0F + _
                            1.3367925750906682E-07 * CDbl(P) ^ 4.0F - _
                            1.2418102797511639E-09 * CDbl(P) ^ 5.0F + _
                            7.143059432649801E-12 * CDbl(P) ^ 6.0F - _
                            2.7163995531896153E-14 * CDbl(P) ^ 7.0F + _
                            6.972031328013196E-17 * CDbl(P) ^ 8.0F - _
                            1.1424215756815312E-19 * CDbl(P) ^ 9.0F + _
                            1.0774674447252823E-22 * CDbl(P) ^ 10.0F - _
                            4.454661962535075E-26 * CDbl(P) ^ 11.0F - _
                            32.570981663157156 * CDbl(T) + _
                            0.2532724948298091 * CDbl(P) * CDbl(T) + _
                            0.000927681950698059 * CDbl(P) ^ 2.0F * CDbl(T) + _
                            1.515810798926751E-06 * CDbl(P) ^ 3.0F * CDbl(T) + _
                            2.7437265010066775E-10 * CDbl(P) ^ 4.0F * CDbl(T) - _
                            3.5620090743702185E-13 * CDbl(P) ^ 5.0F * CDbl(T) - _
                            2.1906142424640015E-15 * CDbl(P) ^ 6.0F * CDbl(T) + _
                            3.721579492509004E-18 * CDbl(P) ^ 7.0F * CDbl(T) - _
                            8.116480863059585E-21 * CDbl(P) ^ 8.0F * CDbl(T) + _
                            1.152062156208014E-23 * CDbl(P) ^ 9.0F * CDbl(T) - _
                            6.0428270224756704E-27 * CDbl(P) ^ 10.0F * CDbl(T) + _
                            0.5928471662356013 * CDbl(T) ^ 2.0F - _
                            0.003922630256124616 * CDbl(P) * CDbl(T) ^ 2.0F - _
                            1.2819343320058081E-05 * CDbl(P) ^ 2.0F * CDbl(T) ^ 2.0F - _
                            1.7005486384056658E-08 * CDbl(P) ^ 3.0F * CDbl(T) ^ 2.0F - _
                            1.3017905323796978E-12 * CDbl(P) ^ 4.0F * CDbl(T) ^ 2.0F + _
                            7.142590569977704E-15 * CDbl(P) ^ 5.0F * CDbl(T) ^ 2.0F + _
                            6.8328721330425925E-18 * CDbl(P) ^ 6.0F * CDbl(T) ^ 2.0F + _
                            9.828797012866435E-22 * CDbl(P) ^ 7.0F * CDbl(T) ^ 2.0F - _
                            7.331037328572599E-24 * CDbl(P) ^ 8.0F * CDbl(T) ^ 2.0F + _
                            2.0023306847417225E-27 * CDbl(P) ^ 9.0F * CDbl(T) ^ 2.0F - _
                            0.0064656066084652 * CDbl(T) ^ 3.0F + _
                            3.572403778103906E-05 * CDbl(P) * CDbl(T) ^ 3.0F + _
                            1.0214895721858588E-07 * CDbl(P) ^ 2.0F * CDbl(T) ^ 3.0F + _
                            1.068779802965689E-10 * CDbl(P) ^ 3.0F * CDbl(T) ^ 3.0F - _
                            4.696552291189016E-15 * CDbl(P) ^ 4.0F * CDbl(T) ^ 3.0F - _
                            4.140071258883624E-17 * CDbl(P) ^ 5.0F * CDbl(T) ^ 3.0F - _
                            2.2255998555904093E-20 * CDbl(P) ^ 6.0F * CDbl(T) ^ 3.0F + _
                            1.1725441664686917E-23 * CDbl(P) ^ 7.0F * CDbl(T) ^ 3.0F + _
                            3.769703744046419E-27 * CDbl(P) ^ 8.0F * CDbl(T) ^ 3.0F + _
                            4.695883681736558E-05 * CDbl(T) ^ 4.0F - _
                            2.1165972609718143E-07 * CDbl(P) * CDbl(T) ^ 4.0F - _
                            5.167633695710344E-10 * CDbl(P) ^ 2.0F * CDbl(T) ^ 4.0F - _
                            4.084601299931631E-13 * CDbl(P) ^ 3.0F * CDbl(T) ^ 4.0F + _
                            6.223394266145868E-17 * CDbl(P) ^ 4.0F * CDbl(T) ^ 4.0F + _
                            1.243997111488579E-19 * CDbl(P) ^ 5.0F * CDbl(T) ^ 4.0F + _
                            1.9655366294622414E-23 * CDbl(P) ^ 6.0F * CDbl(T) ^ 4.0F - _
                            1.5222048615441662E-26 * CDbl(P) ^ 7.0F * CDbl(T) ^ 4.0F - _
                            2.3849244058048266E-07 * CDbl(T) ^ 5.0F + _
                            8.515432685847651E-10 * CDbl(P) * CDbl(T) ^ 5.0F + _
                            1.7188555256913609E-12 * CDbl(P) ^ 2.0F * CDbl(T) ^ 5.0F + _
                            9.632356677481065E-16 * CDbl(P) ^ 3.0F * CDbl(T) ^ 5.0F - _
                            2.2699699005857963E-19 * CDbl(P) ^ 4.0F * CDbl(T) ^ 5.0F - _
                            1.7657494033826628E-22 * CDbl(P) ^ 5.0F * CDbl(T) ^ 5.0F + _
                            3.773224005762751E-27 * CDbl(P) ^ 6.0F * CDbl(T) ^ 5.0F + _
                            8.642817401235523E-10 * CDbl(T) ^ 6.0F - _
                            2.3527446627657905E-12 * CDbl(P) * CDbl(T) ^ 6.0F - _
                            3.752371670500844E-15 * CDbl(P) ^ 2.0F * CDbl(T) ^ 6.0F - _
                            1.3494784550907718E-18 * CDbl(P) ^ 3.0F * CDbl(T) ^ 6.0F + _
                            3.654021880859836E-22 * CDbl(P) ^ 4.0F * CDbl(T) ^ 6.0F + _
                            9.113065184272296E-26 * CDbl(P) ^ 5.0F * CDbl(T) ^ 6.0F - _
                            2.234856208663323E-12 * CDbl(T) ^ 7.0F + _
                            4.400562101474549E-15 * CDbl(P) * CDbl(T) ^ 7.0F + _
                            5.172527111068901E-18 * CDbl(P) ^ 2.0F * CDbl(T) ^ 7.0F + _
                            1.0025124436006199E-21 * CDbl(P) ^ 3.0F * CDbl(T) ^ 7.0F - _
                            2.2082920949242304E-25 * CDbl(P) ^ 4.0F * CDbl(T) ^ 7.0F + _
                            4.040780462534979E-15 * CDbl(T) ^ 8.0F - _
                            5.320763886594561E-18 * CDbl(P) * CDbl(T) ^ 8.0F - _
                            4.073443997036269E-21 * CDbl(P) ^ 2.0F * CDbl(T) ^ 8.0F - _
                            2.8790237188827747E-25 * CDbl(P) ^ 3.0F * CDbl(T) ^ 8.0F - _
                            4.865039232264729E-18 * CDbl(T) ^ 9.0F + _
                            3.7444185300352085E-21 * CDbl(P) * CDbl(T) ^ 9.0F + _
                            1.3910575831277913E-24 * CDbl(P) ^ 2.0F * CDbl(T) ^ 9.0F + _
                            3.510094239652754E-21 * CDbl(T) ^ 10.0F - _
                            1.159967601980695E-24 * CDbl(P) * CDbl(T) ^ 10.0F - _
                            1.1495822723163565E-24 * CDbl(T) ^ 11.0F

            ElseIf P >= GasValidityRange2.LowerBounds And _
                   P <= GasValidityRange2.UpperBounds Then

                ' Range2 fit with total power at most 8. The small constant (about -11.6) comes
                ' after much larger T and T^2 terms, so the sum depends on cancellation.
                dEntropy = -11.5912070031 - _
                            0.0272460514145 * CDbl(P) - _
                            1.23856115065E-05 * CDbl(P) ^ 2.0F - _
                            8.45659410332E-09 * CDbl(P) ^ 3.0F + _
                            2.98020212287E-12 * CDbl(P) ^ 4.0F - _
                            2.1339762659600002E-15 * CDbl(P) ^ 5.0F + _
                            7.86508918287E-19 * CDbl(P) ^ 6.0F - _
                            1.64087771085E-22 * CDbl(P) ^ 7.0F + _
                            1.47592568141E-26 * CDbl(P) ^ 8.0F + _
                            0.295958366495 * CDbl(T) + _
                            0.000470074715451 * CDbl(P) * CDbl(T) + _
                            2.42518917387E-07 * CDbl(P) ^ 2.0F * CDbl(T) + _
                            5.713160542139999E-11 * CDbl(P) ^ 3.0F * CDbl(T) + _
                            5.84277918889E-15 * CDbl(P) ^ 4.0F * CDbl(T) + _
                            1.01923146513E-19 * CDbl(P) ^ 5.0F * CDbl(T) - _
                            5.17218580982E-23 * CDbl(P) ^ 6.0F * CDbl(T) + _
                            7.60310145568E-27 * CDbl(P) ^ 7.0F * CDbl(T) - _
                            0.00283641835203 * CDbl(T) ^ 2.0F - _
                            3.7422946239499998E-06 * CDbl(P) * CDbl(T) ^ 2.0F - _
                            1.5853036483000001E-09 * CDbl(P) ^ 2.0F * CDbl(T) ^ 2.0F - _
                            2.90524789322E-13 * CDbl(P) ^ 3.0F * CDbl(T) ^ 2.0F - _
                            2.0596380276000003E-17 * CDbl(P) ^ 4.0F * CDbl(T) ^ 2.0F + _
                            2.4612858485500005E-22 * CDbl(P) ^ 5.0F * CDbl(T) ^ 2.0F - _
                            1.70772650712E-26 * CDbl(P) ^ 6.0F * CDbl(T) ^ 2.0F + _
                            1.57634653493E-05 * CDbl(T) ^ 3.0F + _
                            1.6575984820300002E-08 * CDbl(P) * CDbl(T) ^ 3.0F + _
                            5.49855331691E-12 * CDbl(P) ^ 2.0F * CDbl(T) ^ 3.0F + _
                            7.28989104593E-16 * CDbl(P) ^ 3.0F * CDbl(T) ^ 3.0F + _
                            2.9659691836799995E-20 * CDbl(P) ^ 4.0F * CDbl(T) ^ 3.0F - _
                            1.28484019991E-25 * CDbl(P) ^ 5.0F * CDbl(T) ^ 3.0F - _
                            5.441151105230001E-08 * CDbl(T) ^ 4.0F - _
                            4.392855822599999E-11 * CDbl(P) * CDbl(T) ^ 4.0F - _
                            1.06473863545E-14 * CDbl(P) ^ 2.0F * CDbl(T) ^ 4.0F - _
                            8.96376166798E-19 * CDbl(P) ^ 3.0F * CDbl(T) ^ 4.0F - _
                            1.59182630918E-23 * CDbl(P) ^ 4.0F * CDbl(T) ^ 4.0F + _
                            1.19223884966E-10 * CDbl(T) ^ 5.0F + _
                            6.9470447002E-14 * CDbl(P) * CDbl(T) ^ 5.0F + _
                            1.0886174278E-17 * CDbl(P) ^ 2.0F * CDbl(T) ^ 5.0F + _
                            4.328592081190001E-22 * CDbl(P) ^ 3.0F * CDbl(T) ^ 5.0F - _
                            1.61809324719E-13 * CDbl(T) ^ 6.0F - _
                            6.058916787500001E-17 * CDbl(P) * CDbl(T) ^ 6.0F - _
                            4.58384088026E-21 * CDbl(P) ^ 2.0F * CDbl(T) ^ 6.0F + _
                            1.2429754369899999E-16 * CDbl(T) ^ 7.0F + _
                            2.2449712708199996E-20 * CDbl(P) * CDbl(T) ^ 7.0F - _
                            4.13611103954E-20 * CDbl(T) ^ 8.0F

            ElseIf P >= GasValidityRange3.LowerBounds And _
                   P <= GasValidityRange3.UpperBounds Then

                ' Range3 fit with total power up to 12. P^12 and T^12 are its highest single
                ' powers.
                dEntropy = 2510.39722915 - _
                            5.725213553 * CDbl(P) - _
                            0.00384006900449 * CDbl(P) ^ 2.0F - _
                            5.6216158535E-08 * CDbl(P) ^ 3.0F - _
                            5.666104231340001E-10 * CDbl(P) ^ 4.0F - _
                            5.0976278017399995E-14 * CDbl(P) ^ 5.0F + _
                            2.24516037195E-17 * CDbl(P) ^ 6.0F - _
                            1.2438011285999998E-20 * CDbl(P) ^ 7.0F - _
                            2.7944451616200003E-25 * CDbl(P) ^ 8.0F + _
                            1.33510072203E-27 * CDbl(P) ^ 9.0F - _
                            7.42701224571E-32 * CDbl(P) ^ 10.0F - _
                            6.75751249542E-35 * CDbl(P) ^ 11.0F + _
                            9.104768952169998E-39 * CDbl(P) ^ 12.0F - _
                            38.7519709191 * CDbl(T) + _
                            0.178910362417 * CDbl(P) * CDbl(T) + _
                            6.82350640446E-05 * CDbl(P) ^ 2.0F * CDbl(T) + _
                            2.26225245191E-08 * CDbl(P) ^ 3.0F * CDbl(T) + _
                            5.96654118809E-12 * CDbl(P) ^ 4.0F * CDbl(T) + _
                            1.2297112208000002E-15 * CDbl(P) ^ 5.0F * CDbl(T) + _
                            2.19549730059E-19 * CDbl(P) ^ 6.0F * CDbl(T) + _
                            3.0233114391999996E-23 * CDbl(P) ^ 7.0F * CDbl(T) - _
                            3.3070620174199997E-26 * CDbl(P) ^ 8.0F * CDbl(T) - _
                            7.05294420112E-30 * CDbl(P) ^ 9.0F * CDbl(T) + _
                            4.2580290806200005E-33 * CDbl(P) ^ 10.0F * CDbl(T) - _
                            4.30199387042E-37 * CDbl(P) ^ 11.0F * CDbl(T) + _
                            0.0122267303918 * CDbl(T) ^ 2.0F - _
                            0.00219673475009 * CDbl(P) * CDbl(T) ^ 2.0F - _
                            8.130751301829999E-07 * CDbl(P) ^ 2.0F * CDbl(T) ^ 2.0F - _
                            2.44678045557E-10 * CDbl(P) ^ 3.0F * CDbl(T) ^ 2.0F - _
                            5.925543778229999E-14 * CDbl(P) ^ 4.0F * CDbl(T) ^ 2.0F - _
                            1.2610819606000002E-17 * CDbl(P) ^ 5.0F * CDbl(T) ^ 2.0F - _
                            1.2313960033399998E-21 * CDbl(P) ^ 6.0F * CDbl(T) ^ 2.0F + _
                            5.89393562269E-25 * CDbl(P) ^ 7.0F * CDbl(T) ^ 2.0F + _
                            2.41032026888E-28 * CDbl(P) ^ 8.0F * CDbl(T) ^ 2.0F - _
                            9.299387983120001E-32 * CDbl(P) ^ 9.0F * CDbl(T) ^ 2.0F + _
                            7.844034399249999E-36 * CDbl(P) ^ 10.0F * CDbl(T) ^ 2.0F + _
                            0.00347352532168 * CDbl(T) ^ 3.0F + _
                            1.63305170631E-05 * CDbl(P) * CDbl(T) ^ 3.0F + _
                            5.722792098620001E-09 * CDbl(P) ^ 2.0F * CDbl(T) ^ 3.0F + _
                            1.56127921665E-12 * CDbl(P) ^ 3.0F * CDbl(T) ^ 3.0F + _
                            3.6802613389099996E-16 * CDbl(P) ^ 4.0F * CDbl(T) ^ 3.0F + _
                            5.629295850899999E-20 * CDbl(P) ^ 5.0F * CDbl(T) ^ 3.0F - _
                            5.447005856419999E-24 * CDbl(P) ^ 6.0F * CDbl(T) ^ 3.0F - _
                            4.13206206306E-27 * CDbl(P) ^ 7.0F * CDbl(T) ^ 3.0F + _
                            1.08139198907E-30 * CDbl(P) ^ 8.0F * CDbl(T) ^ 3.0F - _
                            7.125732657E-35 * CDbl(P) ^ 9.0F * CDbl(T) ^ 3.0F - _
                            3.60656319607E-05 * CDbl(T) ^ 4.0F - _
                            8.150465969280001E-08 * CDbl(P) * CDbl(T) ^ 4.0F - _
                            2.64562819599E-11 * CDbl(P) ^ 2.0F * CDbl(T) ^ 4.0F - _
                            6.707849920230001E-15 * CDbl(P) ^ 3.0F * CDbl(T) ^ 4.0F - _
                            1.3463171085100003E-18 * CDbl(P) ^ 4.0F * CDbl(T) ^ 4.0F - _
                            5.92348072331E-23 * CDbl(P) ^ 5.0F * CDbl(T) ^ 4.0F + _
                            4.40070029497E-26 * CDbl(P) ^ 6.0F * CDbl(T) ^ 4.0F - _
                            6.89950478706E-30 * CDbl(P) ^ 7.0F * CDbl(T) ^ 4.0F + _
                            2.78668059672E-34 * CDbl(P) ^ 8.0F * CDbl(T) ^ 4.0F + _
                            1.98388712728E-07 * CDbl(T) ^ 5.0F + _
                            2.8642923669800003E-10 * CDbl(P) * CDbl(T) ^ 5.0F + _
                            8.52455918147E-14 * CDbl(P) ^ 2.0F * CDbl(T) ^ 5.0F + _
                            1.9410490920500003E-17 * CDbl(P) ^ 3.0F * CDbl(T) ^ 5.0F + _
                            2.4894850527E-21 * CDbl(P) ^ 4.0F * CDbl(T) ^ 5.0F - _
                            2.0378479960600001E-25 * CDbl(P) ^ 5.0F * CDbl(T) ^ 5.0F + _
                            1.46205679852E-29 * CDbl(P) ^ 6.0F * CDbl(T) ^ 5.0F + _
                            4.84234299745E-34 * CDbl(P) ^ 7.0F * CDbl(T) ^ 5.0F - _
                            7.07357011426E-10 * CDbl(T) ^ 6.0F - _
                            7.25389903585E-13 * CDbl(P) * CDbl(T) ^ 6.0F - _
                            1.9415221124999998E-16 * CDbl(P) ^ 2.0F * CDbl(T) ^ 6.0F - _
                            3.49781506894E-20 * CDbl(P) ^ 3.0F * CDbl(T) ^ 6.0F - _
                            1.6267728331099999E-24 * CDbl(P) ^ 4.0F * CDbl(T) ^ 6.0F + _
                            6.211696546859999E-29 * CDbl(P) ^ 5.0F * CDbl(T) ^ 6.0F - _
                            7.905021445160001E-33 * CDbl(P) ^ 6.0F * CDbl(T) ^ 6.0F + _
                            1.74223065127E-12 * CDbl(T) ^ 7.0F + _
                            1.32830979438E-15 * CDbl(P) * CDbl(T) ^ 7.0F + _
                            3.01451221235E-19 * CDbl(P) ^ 2.0F * CDbl(T) ^ 7.0F + _
                            3.51225476368E-23 * CDbl(P) ^ 3.0F * CDbl(T) ^ 7.0F + _
                            6.98597173659E-28 * CDbl(P) ^ 4.0F * CDbl(T) ^ 7.0F + _
                            1.70994600574E-32 * CDbl(P) ^ 5.0F * CDbl(T) ^ 7.0F - _
                            3.02057557203E-15 * CDbl(T) ^ 8.0F - _
                            1.7185437338300002E-18 * CDbl(P) * CDbl(T) ^ 8.0F - _
                            2.9512156441200003E-22 * CDbl(P) ^ 2.0F * CDbl(T) ^ 8.0F - _
                            1.94439107064E-26 * CDbl(P) ^ 3.0F * CDbl(T) ^ 8.0F - _
                            2.27591717975E-31 * CDbl(P) ^ 4.0F * CDbl(T) ^ 8.0F + _
                            3.64453853798E-18 * CDbl(T) ^ 9.0F + _
                            1.47994544059E-21 * CDbl(P) * CDbl(T) ^ 9.0F + _
                            1.64515159287E-25 * CDbl(P) ^ 2.0F * CDbl(T) ^ 9.0F + _
                            4.83339886663E-30 * CDbl(P) ^ 3.0F * CDbl(T) ^ 9.0F - _
                            2.92138614527E-21 * CDbl(T) ^ 10.0F - _
                            7.568013898050001E-25 * CDbl(P) * CDbl(T) ^ 10.0F - _
                            4.01785590234E-29 * CDbl(P) ^ 2.0F * CDbl(T) ^ 10.0F + _
                            1.39901414053E-24 * CDbl(T) ^ 11.0F + _
                            1.73478062386E-28 * CDbl(P) * CDbl(T) ^ 11.0F - _
                            3.02770062409E-28 * CDbl(T) ^ 12.0F

            Else
                ' P lies in no gas range.
                Return Decimal.MaxValue

            End If

            ' Each fit evaluates every term of its total power on each call (78, 45 and 91 terms
            ' for the three ranges), and each term converts P and T with CDbl again. The work per
            ' call therefore depends on which range P falls in.
            Return dEntropy

        End Function
        ''' <summary>
        ''' Gas k-factor from P and T, choosing the fit by pressure range.
        ''' </summary>
        Public Overrides Function KFactorGas( _
                                            ByVal P As Decimal, _
                                            ByVal T As Decimal) As Decimal

            ' Worked Range1 numbers at P = 100 and T = 250: the constant and P-only terms give
            ' about 1.773, the T-linear group about -1.152, the T^2 group about +0.745 and the T^3
            ' term about -0.177. The total is about 1.188.
            Dim dKFactor As Decimal

            ' Both inputs are checked; Or evaluates both calls.
            If Not Util.IsValidNumber(P) Or _
               Not Util.IsValidNumber(T) Then Return Decimal.MaxValue

            ' At T = 250 the Range3 T-linear term alone is about 422441, the T^2 term about
            ' -461946 and the T^12 term about 561, against a constant near -93752. The k-factor
            ' there is a small remainder of terms several orders of magnitude larger. Double keeps
            ' only about 15 to 17 significant digits, which limits how precise that remainder can
            ' be.
            If P >= GasValidityRange1.LowerBounds And _
               P <= GasValidityRange1.UpperBounds Then

                ' Range1 fit with total power at most 3, the same ten-term shape as the Range1
                ' conductivity fit.
                dKFactor = 1.5951565155079472 + _
                            0.001730540414515166 * CDbl(P) + _
                            4.500235699838665E-07 * CDbl(P) ^ 2.0F + _
                            7.722679138941592E-11 * CDbl(P) ^ 3.0F - _
                            0.0036070567271642433 * CDbl(T) - _
                            9.870569261051504E-06 * CDbl(P) * CDbl(T) - _
                            1.495589609128338E-09 * CDbl(P) ^ 2.0F * CDbl(T) + _
                            1.0451533224903289E-05 * CDbl(T) ^ 2.0F + _
                            1.4624498197542507E-08 * CDbl(P) * CDbl(T) ^ 2.0F - _
                            1.1329084641902848E-08 * CDbl(T) ^ 3.0F

            ElseIf P >= GasValidityRange2.LowerBounds And _
                   P <= GasValidityRange2.UpperBounds Then

                ' Range2 fit with total power at most 7. The constant is about 48.1, and the T
                ' term is about -0.966*T.
                dKFactor = 48.09226283742458 + _
                            0.08611656504253 * CDbl(P) + _
                            5.146293406993885E-05 * CDbl(P) ^ 2.0F + _
                            1.346952012799434E-08 * CDbl(P) ^ 3.0F + _
                            1.7811790581938695E-12 * CDbl(P) ^ 4.0F - _
                            7.016842337960248E-17 * CDbl(P) ^ 5.0F + _
                            3.2577786105428695E-20 * CDbl(P) ^ 6.0F - _
                            1.0949822800452136E-25 * CDbl(P) ^ 7.0F - _
                            0.9662501322782453 * CDbl(T) - _
                            0.0014310175643006766 * CDbl(P) * CDbl(T) - _
                            6.912763618610116E-07 * CDbl(P) ^ 2.0F * CDbl(T) - _
                            1.4265378044530286E-10 * CDbl(P) ^ 3.0F * CDbl(T) - _
                            1.1386204319888373E-14 * CDbl(P) ^ 4.0F * CDbl(T) - _
                            1.9301131323454828E-19 * CDbl(P) ^ 5.0F * CDbl(T) - _
                            8.545847581120588E-23 * CDbl(P) ^ 6.0F * CDbl(T) + _
                            0.00842240402543488 * CDbl(T) ^ 2.0F + _
                            9.86146680319421E-06 * CDbl(P) * CDbl(T) ^ 2.0F + _
                            3.695123618685277E-09 * CDbl(P) ^ 2.0F * CDbl(T) ^ 2.0F + _
                            5.487862413556767E-13 * CDbl(P) ^ 3.0F * CDbl(T) ^ 2.0F + _
                            2.72017199157099E-17 * CDbl(P) ^ 4.0F * CDbl(T) ^ 2.0F + _
                            1.0205149507011413E-21 * CDbl(P) ^ 5.0F * CDbl(T) ^ 2.0F - _
                            4.025071046866581E-05 * CDbl(T) ^ 3.0F - _
                            3.5975323313092696E-08 * CDbl(P) * CDbl(T) ^ 3.0F - _
                            9.775273466168498E-12 * CDbl(P) ^ 2.0F * CDbl(T) ^ 3.0F - _
                            9.246882258647057E-16 * CDbl(P) ^ 3.0F * CDbl(T) ^ 3.0F - _
                            2.5515577582869884E-20 * CDbl(P) ^ 4.0F * CDbl(T) ^ 3.0F + _
                            1.1387542349226263E-07 * CDbl(T) ^ 4.0F + _
                            7.31360443117881E-11 * CDbl(P) * CDbl(T) ^ 4.0F + _
                            1.278072591563908E-14 * CDbl(P) ^ 2.0F * CDbl(T) ^ 4.0F + _
                            5.882441501431435E-19 * CDbl(P) ^ 3.0F * CDbl(T) ^ 4.0F - _
                            1.9076383273977022E-10 * CDbl(T) ^ 5.0F - _
                            7.846419622333147E-14 * CDbl(P) * CDbl(T) ^ 5.0F - _
                            6.622868671247746E-18 * CDbl(P) ^ 2.0F * CDbl(T) ^ 5.0F + _
                            1.752459609135981E-13 * CDbl(T) ^ 6.0F + _
                            3.469912643369315E-17 * CDbl(P) * CDbl(T) ^ 6.0F - _
                            6.812611706267618E-17 * CDbl(T) ^ 7.0F

            ElseIf P >= GasValidityRange3.LowerBounds And _
                   P <= GasValidityRange3.UpperBounds Then

                ' Range3 fit with total power up to 12. Its constant of about -93752 and T term of
                ' about 1690*T mean the result is a small remainder of very large terms, so every
                ' digit is needed.
                dKFactor = -93752.088077923 + _
                            154.31602071248508 * CDbl(P) + _
                            0.10204382866492678 * CDbl(P) ^ 2.0F + _
                            1.3544338820107901E-06 * CDbl(P) ^ 3.0F + _
                            1.7419151845904663E-08 * CDbl(P) ^ 4.0F + _
                            1.7593120983416904E-12 * CDbl(P) ^ 5.0F - _
                            5.36941274732026E-16 * CDbl(P) ^ 6.0F + _
                            4.2451386305743143E-19 * CDbl(P) ^ 7.0F + _
                            1.1854184707837993E-23 * CDbl(P) ^ 8.0F - _
                            4.5798717932290937E-26 * CDbl(P) ^ 9.0F + _
                            7.709199728127439E-31 * CDbl(P) ^ 10.0F + _
                            2.907134181641431E-33 * CDbl(P) ^ 11.0F - _
                            3.6568594460848857E-37 * CDbl(P) ^ 12.0F + _
                            1689.7621680130326 * CDbl(T) - _
                            4.854162200457209 * CDbl(P) * CDbl(T) - _
                            0.0018077928091781155 * CDbl(P) ^ 2.0F * CDbl(T) - _
                            6.757179961062244E-07 * CDbl(P) ^ 3.0F * CDbl(T) - _
                            1.9323182612821532E-10 * CDbl(P) ^ 4.0F * CDbl(T) - _
                            4.5420228501252355E-14 * CDbl(P) ^ 5.0F * CDbl(T) - _
                            1.0228614126974705E-17 * CDbl(P) ^ 6.0F * CDbl(T) - _
                            1.5046946718191754E-21 * CDbl(P) ^ 7.0F * CDbl(T) + _
                            1.2404947437525658E-24 * CDbl(P) ^ 8.0F * CDbl(T) + _
                            3.1674184209280626E-28 * CDbl(P) ^ 9.0F * CDbl(T) - _
                            1.7165565755457845E-31 * CDbl(P) ^ 10.0F * CDbl(T) + _
                            1.6905497735834368E-35 * CDbl(P) ^ 11.0F * CDbl(T) - _
                            7.391140956602647 * CDbl(T) ^ 2.0F + _
                            0.05973903794647451 * CDbl(P) * CDbl(T) ^ 2.0F + _
                            2.24633205492753E-05 * CDbl(P) ^ 2.0F * CDbl(T) ^ 2.0F + _
                            7.4248248989807165E-09 * CDbl(P) ^ 3.0F * CDbl(T) ^ 2.0F + _
                            2.0108066051947658E-12 * CDbl(P) ^ 4.0F * CDbl(T) ^ 2.0F + _
                            4.961156746293706E-16 * CDbl(P) ^ 5.0F * CDbl(T) ^ 2.0F + _
                            6.515867681171419E-20 * CDbl(P) ^ 6.0F * CDbl(T) ^ 2.0F - _
                            2.1051012705861628E-23 * CDbl(P) ^ 7.0F * CDbl(T) ^ 2.0F - _
                            1.0211787371330595E-26 * CDbl(P) ^ 8.0F * CDbl(T) ^ 2.0F + _
                            3.6902638599131494E-30 * CDbl(P) ^ 9.0F * CDbl(T) ^ 2.0F - _
                            3.0405531272316274E-34 * CDbl(P) ^ 10.0F * CDbl(T) ^ 2.0F - _
                            0.04787533151464627 * CDbl(T) ^ 3.0F - _
                            0.00044843553742283704 * CDbl(P) * CDbl(T) ^ 3.0F - _
                            1.6304038581624336E-07 * CDbl(P) ^ 2.0F * CDbl(T) ^ 3.0F - _
                            4.8767411529559214E-11 * CDbl(P) ^ 3.0F * CDbl(T) ^ 3.0F - _
                            1.317369595316622E-14 * CDbl(P) ^ 4.0F * CDbl(T) ^ 3.0F - _
                            2.396958453731552E-18 * CDbl(P) ^ 5.0F * CDbl(T) ^ 3.0F + _
                            1.4123895987273135E-22 * CDbl(P) ^ 6.0F * CDbl(T) ^ 3.0F + _
                            1.6898329620139575E-25 * CDbl(P) ^ 7.0F * CDbl(T) ^ 3.0F - _
                            4.2126147465602144E-29 * CDbl(P) ^ 8.0F * CDbl(T) ^ 3.0F + _
                            2.705797153758625E-33 * CDbl(P) ^ 9.0F * CDbl(T) ^ 3.0F + _
                            0.0007833064947094149 * CDbl(T) ^ 4.0F + _
                            2.2690245170788068E-06 * CDbl(P) * CDbl(T) ^ 4.0F + _
                            7.749253684402679E-10 * CDbl(P) ^ 2.0F * CDbl(T) ^ 4.0F + _
                            2.1867557199383466E-13 * CDbl(P) ^ 3.0F * CDbl(T) ^ 4.0F + _
                            5.0899437323727485E-17 * CDbl(P) ^ 4.0F * CDbl(T) ^ 4.0F + _
                            3.296286577472124E-21 * CDbl(P) ^ 5.0F * CDbl(T) ^ 4.0F - _
                            1.682119017864207E-24 * CDbl(P) ^ 6.0F * CDbl(T) ^ 4.0F + _
                            2.608457021986066E-28 * CDbl(P) ^ 7.0F * CDbl(T) ^ 4.0F - _
                            1.0041105791863477E-32 * CDbl(P) ^ 8.0F * CDbl(T) ^ 4.0F - _
                            4.855890463335721E-06 * CDbl(T) ^ 5.0F - _
                            8.104300901921039E-09 * CDbl(P) * CDbl(T) ^ 5.0F - _
                            2.577671874808888E-12 * CDbl(P) ^ 2.0F * CDbl(T) ^ 5.0F - _
                            6.640554535816508E-16 * CDbl(P) ^ 3.0F * CDbl(T) ^ 5.0F - _
                            9.982621392268992E-20 * CDbl(P) ^ 4.0F * CDbl(T) ^ 5.0F + _
                            6.5354270542014704E-24 * CDbl(P) ^ 5.0F * CDbl(T) ^ 5.0F - _
                            5.376446983189359E-28 * CDbl(P) ^ 6.0F * CDbl(T) ^ 5.0F - _
                            2.2409765424493952E-32 * CDbl(P) ^ 7.0F * CDbl(T) ^ 5.0F + _
                            1.8384513820062018E-08 * CDbl(T) ^ 6.0F + _
                            2.0926147818635153E-11 * CDbl(P) * CDbl(T) ^ 6.0F + _
                            6.0954451456362914E-15 * CDbl(P) ^ 2.0F * CDbl(T) ^ 6.0F + _
                            1.2501510245696427E-18 * CDbl(P) ^ 3.0F * CDbl(T) ^ 6.0F + _
                            7.249042699655835E-23 * CDbl(P) ^ 4.0F * CDbl(T) ^ 6.0F - _
                            1.6435762797610057E-27 * CDbl(P) ^ 5.0F * CDbl(T) ^ 6.0F + _
                            3.1832201968618514E-31 * CDbl(P) ^ 6.0F * CDbl(T) ^ 6.0F - _
                            4.7117865117062506E-11 * CDbl(T) ^ 7.0F - _
                            3.924237037264608E-14 * CDbl(P) * CDbl(T) ^ 7.0F - _
                            9.834285380218756E-18 * CDbl(P) ^ 2.0F * CDbl(T) ^ 7.0F - _
                            1.3000495242329423E-21 * CDbl(P) ^ 3.0F * CDbl(T) ^ 7.0F - _
                            3.5393475517638396E-26 * CDbl(P) ^ 4.0F * CDbl(T) ^ 7.0F - _
                            9.32072354470134E-31 * CDbl(P) ^ 5.0F * CDbl(T) ^ 7.0F + _
                            8.432586833592524E-14 * CDbl(T) ^ 8.0F + _
                            5.219281086639935E-17 * CDbl(P) * CDbl(T) ^ 8.0F + _
                            9.953656491211777E-21 * CDbl(P) ^ 2.0F * CDbl(T) ^ 8.0F + _
                            7.4534594729011565E-25 * CDbl(P) ^ 3.0F * CDbl(T) ^ 8.0F + _
                            1.1771984365300906E-29 * CDbl(P) ^ 4.0F * CDbl(T) ^ 8.0F - _
                            1.0470525553522319E-16 * CDbl(T) ^ 9.0F - _
                            4.625087877361717E-20 * CDbl(P) * CDbl(T) ^ 9.0F - _
                            5.714922523846483E-24 * CDbl(P) ^ 2.0F * CDbl(T) ^ 9.0F - _
                            1.9241174694417471E-28 * CDbl(P) ^ 3.0F * CDbl(T) ^ 9.0F + _
                            8.624542351154637E-20 * CDbl(T) ^ 10.0F + _
                            2.4316710308530167E-23 * CDbl(P) * CDbl(T) ^ 10.0F + _
                            1.4358645826012873E-27 * CDbl(P) ^ 2.0F * CDbl(T) ^ 10.0F - _
                            4.239247117218287E-23 * CDbl(T) ^ 11.0F - _
                            5.723815236126619E-27 * CDbl(P) * CDbl(T) ^ 11.0F + _
                            9.406105210642643E-27 * CDbl(T) ^ 12.0F

            Else
                ' P outside every gas range.
                Return Decimal.MaxValue

            End If

            ' The k-factor fits use the same three range properties as the other gas properties,
            ' so a P accepted by one gas method is accepted by all of them.
            Return dKFactor

        End Function
        ''' <summary>
        ''' Gas viscosity from P and T, using the three gas pressure ranges.
        ''' </summary>
        Public Overrides Function ViscosityGas( _
                                            ByVal P As Decimal, _
                                            ByVal T As Decimal) As Decimal

            ' Worked Range1 numbers at P = 100 and T = 250: the T-linear group gives about +7.10,
            ' the T^2 group about +0.79, the T^3 term about -0.37, and the constant with the
            ' P-only terms about -0.41. The total is about 7.11.
            Dim dViscosity As Decimal

            ' Invalid inputs return the sentinel before any bounds are built.
            If Not Util.IsValidNumber(P) Or _
               Not Util.IsValidNumber(T) Then Return Decimal.MaxValue

            ' The three viscosity fits are complete in their powers, with 10, 15 and 28 terms.
            ' Their coefficients are given to about seven significant digits, rather than the
            ' sixteen or so of the density fits.
            If P >= GasValidityRange1.LowerBounds And _
               P <= GasValidityRange1.UpperBounds Then

                ' Range1 fit with total power at most 3. Its constant is negative (about -0.0988),
                ' so the T terms carry the value.
                dViscosity = -0.09883883 - _
                              0.003344548 * CDbl(P) + _
                              2.136058E-06 * CDbl(P) ^ 2.0F - _
                              5.2093119999999996E-11 * CDbl(P) ^ 3.0F + _
                              0.02691523 * CDbl(T) + _
                              1.545412E-05 * CDbl(P) * CDbl(T) - _
                              5.6931700000000005E-09 * CDbl(P) ^ 2.0F * CDbl(T) + _
                              1.430478E-05 * CDbl(T) ^ 2.0F - _
                              1.604029E-08 * CDbl(P) * CDbl(T) ^ 2.0F - _
                              2.36684E-08 * CDbl(T) ^ 3.0F

            ElseIf P >= GasValidityRange2.LowerBounds And _
                   P <= GasValidityRange2.UpperBounds Then

                ' Range2 fit with total power at most 4, containing all fifteen terms with i+j ≤
                ' 4.
                dViscosity = 0.4399927 + 0.002783552 * CDbl(P) + 2.384966E-06 * CDbl(P) ^ 2.0F + _
                             2.109398E-10 * CDbl(P) ^ 3.0F - _
                             4.937974E-15 * CDbl(P) ^ 4.0F + _
                             0.01016247 * CDbl(T) - _
                             2.897864E-05 * CDbl(P) * CDbl(T) - _
                             1.1343449999999999E-08 * CDbl(P) ^ 2.0F * CDbl(T) - _
                             4.2805530000000006E-13 * CDbl(P) ^ 3.0F * CDbl(T) + _
                             0.0001226015 * CDbl(T) ^ 2.0F + _
                             9.215178E-08 * CDbl(P) * CDbl(T) ^ 2.0F + _
                             1.3587869999999998E-11 * CDbl(P) ^ 2.0F * CDbl(T) ^ 2.0F - _
                             2.838762E-07 * CDbl(T) ^ 3.0F - _
                             8.947805999999999E-11 * CDbl(P) * CDbl(T) ^ 3.0F + _
                             2.1456400000000004E-10 * CDbl(T) ^ 4.0F

            ElseIf P >= GasValidityRange3.LowerBounds And _
                   P <= GasValidityRange3.UpperBounds Then

                ' Range3 fit with total power at most 6.
                dViscosity = 29.01554 + 0.1125647 * CDbl(P) + 2.449476E-05 * CDbl(P) ^ 2.0F + _
                                1.011617E-08 * CDbl(P) ^ 3.0F - _
                                1.329026E-12 * CDbl(P) ^ 4.0F + _
                                2.549931E-16 * CDbl(P) ^ 5.0F - _
                                1.436493E-20 * CDbl(P) ^ 6.0F - _
                                0.8671935 * CDbl(T) - _
                                0.001370641 * CDbl(P) * CDbl(T) - _
                                3.458705E-07 * CDbl(P) ^ 2.0F * CDbl(T) - _
                                3.322633E-11 * CDbl(P) ^ 3.0F * CDbl(T) - _
                                1.184974E-15 * CDbl(P) ^ 4.0F * CDbl(T) - _
                                7.083749999999999E-20 * CDbl(P) ^ 5.0F * CDbl(T) + _
                                0.00780153 * CDbl(T) ^ 2.0F + _
                                7.190477E-06 * CDbl(P) * CDbl(T) ^ 2.0F + _
                                1.2719940000000001E-09 * CDbl(P) ^ 2.0F * CDbl(T) ^ 2.0F + _
                                7.671117E-14 * CDbl(P) ^ 3.0F * CDbl(T) ^ 2.0F + _
                                2.0959430000000003E-18 * CDbl(P) ^ 4.0F * CDbl(T) ^ 2.0F - _
                                3.229367E-05 * CDbl(T) ^ 3.0F - _
                                1.843503E-08 * CDbl(P) * CDbl(T) ^ 3.0F - _
                                2.039927E-12 * CDbl(P) ^ 2.0F * CDbl(T) ^ 3.0F - _
                                6.357894000000001E-17 * CDbl(P) ^ 3.0F * CDbl(T) ^ 3.0F + _
                                7.012469E-08 * CDbl(T) ^ 4.0F + _
                                2.311083E-11 * CDbl(P) * CDbl(T) ^ 4.0F + _
                                1.224395E-15 * CDbl(P) ^ 2.0F * CDbl(T) ^ 4.0F - _
                                7.729268E-11 * CDbl(T) ^ 5.0F - _
                                1.1383779999999999E-14 * CDbl(P) * CDbl(T) ^ 5.0F + _
                                3.4170759999999997E-14 * CDbl(T) ^ 6.0F

            Else
                ' P outside 2.5 to 450 psi after conversion.
                Return Decimal.MaxValue

            End If

            Return dViscosity

        End Function

        ''' <summary>
        ''' A new array on each call with 64 ascending values from 2.5 to 450. Compared with
        ''' GetDeltaP_Gas, it adds 5.5 and 7 below 10.
        ''' </summary>
        Public Overrides Function GetDeltaP_Liquid() As Decimal()
            ' Every entry of GetDeltaP_Gas appears here too. The two extra points, 5.5 and 7, make
            ' the spacing 0.5 all the way from 2.5 to 7.5. Worked positions: 60 is the 25th entry
            ' and 295 the 56th, two places later than in the gas list.
            Return New Decimal() {2.5D, 3D, 3.5D, 4D, 4.5D, 5D, _
                                  5.5D, 6D, 6.5D, 7D, 7.5D, 8.75D, _
                                  10D, 12.5D, 15D, 17.5D, 20D, _
                                  25D, 30D, 35D, 40D, 45D, 50D, _
                                  55D, 60D, 65D, 70D, 75D, 80D, _
                                  85D, 90D, 95D, 100D, 105D, 110D, _
                                  115D, 120D, 125D, 130D, 135D, _
                                  140D, 145D, 150D, 155D, 160D, _
                                  170D, 180D, 190D, 200D, 210D, _
                                  220D, 235D, 250D, 265D, 280D, _
                                  295D, 310D, 330D, 350D, 370D, _
                                  390D, 410D, 430D, 450D}
        End Function
        ''' <summary>
        ''' 64 values that never decrease, from 12 to 144. The count matches GetDeltaP_Liquid.
        ''' </summary>
        Public Overrides Function GetDeltaT_Liquid() As Decimal()
            ' Read at the same index as GetDeltaP_Liquid, 2.5 psi meets 12, 60 psi (the 25th
            ' entry) meets 75, 295 psi (the 56th) meets 124 and 450 psi (the 64th) meets 144. Like
            ' the gas list, it holds runs of equal values, such as six 22s from the 5th to the
            ' 10th entry.
            Return New Decimal() _
                {12D, 12D, 12D, 12D, 22D, 22D, 22D, 22D, 22D, _
                 22D, 30D, 30D, 34D, 38D, 42D, 44D, 48D, 52D, 52D, _
                 60D, 63D, 66D, 69D, 72D, 75D, 75D, 76D, 80D, 80D, 84D, _
                 84D, 88D, 88D, 88D, 92D, 92D, 92D, 96D, 96D, 96D, 100D, _
                 100D, 100D, 104D, 104D, 104D, 108D, 108D, 112D, 112D, 116D, _
                 116D, 120D, 120D, 124D, 124D, 128D, 128D, 132D, 136D, 136D, _
                 140D, 140D, 144D}
        End Function

        ''' <summary>
        ''' Saturation pressure for the liquid side, from a fit separate from PSatGas.
        ''' </summary>
        Public Overrides Function PSatLiquid( _
                ByVal T As Decimal) As Decimal

            ' Worked low-temperature case: T = 193.15 gives dTemp = -80. The terms run from about
            ' -1394 and +1234 to -448 and, with the constant, sum to roughly 17.42. That is within
            ' about 0.03 of PSatGas there, while the two curves differ by about 0.41 at T =
            ' 283.15.
            Dim dTemp As Decimal
            Dim dPsat As Decimal

            ' As in PSatGas, only T's validity is checked and there is no temperature range test.
            If Not Util.IsValidNumber(T) Then Return Decimal.MaxValue

            ' The polynomial argument is dTemp, the value KelvinToCelcius returns, not T.
            dTemp = Util.KelvinToCelcius(T)

            ' All coefficients are positive, as in PSatGas, but the values differ. At T = 273.15
            ' this gives 583.7058378, about 0.34 below PSatGas. At T = 283.15 it gives about
            ' 778.157, against PSatGas's 778.568, so the two curves are not interchangeable.
            dPsat = 583.7058378 + _
                    17.42876659 * CDbl(dTemp) + _
                    0.1928139339 * CDbl(dTemp) ^ 2.0F + _
                    0.0008740998065 * CDbl(dTemp) ^ 3.0F + _
                    8.135541349E-07 * CDbl(dTemp) ^ 4.0F + _
                    4.671607034000001E-10 * CDbl(dTemp) ^ 5.0F + _
                    6.302122734999999E-11 * CDbl(dTemp) ^ 6.0F + _
                    3.226170285E-13 * CDbl(dTemp) ^ 7.0F

            ' PSatLiquid and PSatGas do not call each other, so editing one coefficient list
            ' leaves the other curve unchanged.
            Return dPsat

        End Function
        ''' <summary>
        ''' Liquid thermal conductivity from P and T over the single liquid pressure range.
        ''' </summary>
        Public Overrides Function ConductivityLiquid( _
                                                ByVal P As Decimal, _
                                                ByVal T As Decimal) As Decimal

            ' Worked numbers at P = 100 and T = 250: the T-linear group gives about +0.4885, the
            ' T^2 group about -0.8779, the T^3 group about +0.5893 and the T^4 term about -0.1562,
            ' with about +0.0939 from the constant and P-only terms. The total is about 0.1376.
            Dim dConductivity As Decimal

            ' Bad input gives the same sentinel as an out-of-range P.
            If Not Util.IsValidNumber(P) Or _
               Not Util.IsValidNumber(T) Then Return Decimal.MaxValue

            ' Unlike the gas methods, an out-of-range P sets the sentinel and falls through to the
            ' final Return. The caller sees the same value.
            If P < LiquidValidityRange.LowerBounds Or _
               P > LiquidValidityRange.UpperBounds Then

                ' Assigning rather than returning keeps a single exit. Any statement placed
                ' between End If and the Return would also run on this sentinel and must leave it
                ' unchanged.
                dConductivity = Decimal.MaxValue

            Else
                ' Total power at most 4, containing all fifteen terms with i+j ≤ 4. The sum is
                ' computed in Double and narrowed to Decimal on assignment.
                dConductivity = 0.09482226 - _
                                9.174554999999999E-06 * CDbl(P) - _
                                5.787305E-10 * CDbl(P) ^ 2.0F + _
                                6.549278000000001E-15 * CDbl(P) ^ 3.0F - _
                                1.1926840000000001E-18 * CDbl(P) ^ 4.0F + _
                                0.001941078 * CDbl(T) + _
                                1.279725E-07 * CDbl(P) * CDbl(T) + _
                                4.96993E-12 * CDbl(P) ^ 2.0F * CDbl(T) + _
                                9.194354000000002E-18 * CDbl(P) ^ 3.0F * CDbl(T) - _
                                1.398755E-05 * CDbl(T) ^ 2.0F - _
                                5.845931E-10 * CDbl(P) * CDbl(T) ^ 2.0F - _
                                1.103916E-14 * CDbl(P) ^ 2.0F * CDbl(T) ^ 2.0F + _
                                3.762438E-08 * CDbl(T) ^ 3.0F + _
                                9.227802000000001E-13 * CDbl(P) * CDbl(T) ^ 3.0F - _
                                3.999013E-11 * CDbl(T) ^ 4.0F


            End If

            Return dConductivity

        End Function
        ''' <summary>
        ''' Liquid density from P and T over the single liquid pressure range.
        ''' </summary>
        Public Overrides Function DensityLiquid( _
                                            ByVal P As Decimal, _
                                            ByVal T As Decimal) As Decimal

            ' Worked numbers at P = 100 and T = 250: the T-only terms are about -13350, +28339,
            ' -30613, +16508 and -3572 for powers 1 to 5. With the constant 3266.7 and the mixed
            ' terms, the sum comes to roughly 578. A change of one part in a million to the T^3
            ' coefficient alone moves that result by about 0.03.
            Dim dDensity As Decimal

            ' A failed check returns at once, before LiquidValidityRange is read, so invalid input
            ' builds no bounds. Valid input then reads the range twice in the test below.
            If Not Util.IsValidNumber(P) Or _
               Not Util.IsValidNumber(T) Then Return Decimal.MaxValue

            ' Both bounds are inclusive, since only P below the lower or above the upper is
            ' rejected.
            If P < LiquidValidityRange.LowerBounds Or _
               P > LiquidValidityRange.UpperBounds Then

                ' Because the Else is skipped, the polynomial is never evaluated for an
                ' out-of-range P, so no Double-to-Decimal narrowing can fail on that path.
                dDensity = Decimal.MaxValue

            Else
                ' Total power at most 5. The constant (about 3267) and T term (about -53.4*T) are
                ' large and cancel against the T^2 term.
                dDensity = 3266.704 + _
                            0.2207497 * CDbl(P) + _
                            2.313061E-05 * CDbl(P) ^ 2.0F + _
                            3.4986329999999995E-11 * CDbl(P) ^ 3.0F + _
                            7.702329E-14 * CDbl(P) ^ 4.0F - _
                            9.190247E-19 * CDbl(P) ^ 5.0F - _
                            53.40078 * CDbl(T) - _
                            0.004024042 * CDbl(P) * CDbl(T) - _
                            2.976335E-07 * CDbl(P) ^ 2.0F * CDbl(T) - _
                            2.554602E-12 * CDbl(P) ^ 3.0F * CDbl(T) - _
                            3.0784009999999997E-16 * CDbl(P) ^ 4.0F * CDbl(T) + _
                            0.4534167 * CDbl(T) ^ 2.0F + _
                            2.740951E-05 * CDbl(P) * CDbl(T) ^ 2.0F + _
                            1.2892140000000002E-09 * CDbl(P) ^ 2.0F * CDbl(T) ^ 2.0F + _
                            1.026139E-14 * CDbl(P) ^ 3.0F * CDbl(T) ^ 2.0F - _
                            0.001959211 * CDbl(T) ^ 3.0F - _
                            8.257521E-08 * CDbl(P) * CDbl(T) ^ 3.0F - _
                            1.882479E-12 * CDbl(P) ^ 2.0F * CDbl(T) ^ 3.0F + _
                            4.226106E-06 * CDbl(T) ^ 4.0F + _
                            9.318388999999999E-11 * CDbl(P) * CDbl(T) ^ 4.0F - _
                            3.658194E-09 * CDbl(T) ^ 5.0F

            End If

            Return dDensity

        End Function
        ''' <summary>
        ''' Liquid enthalpy from P and T over the single liquid pressure range.
        ''' </summary>
        Public Overrides Function EnthalpyLiquid( _
                                            ByVal P As Decimal, _
                                            ByVal T As Decimal) As Decimal

            ' Beyond the T-only terms, the mixed terms are large too. At P = 100 and T = 250 the P
            ' term is about +11964 and the P*T term about -115992, against the constant 489365.93,
            ' so a change in P shifts many big terms at once.
            Dim dEnthalpy As Decimal

            ' Checked before the range test, so a bad P never reaches the comparisons with
            ' LiquidValidityRange.
            If Not Util.IsValidNumber(P) Or _
               Not Util.IsValidNumber(T) Then Return Decimal.MaxValue

            ' Same inclusive bound test as the other liquid methods.
            If P < LiquidValidityRange.LowerBounds Or _
               P > LiquidValidityRange.UpperBounds Then

                dEnthalpy = Decimal.MaxValue

            Else
                ' The liquid enthalpy fit has total power up to 10 and very large terms that
                ' cancel. At T = 300, the T term alone is about -6.25e6, the T^2 term about 3.58e7
                ' and the T^10 term about 4.87e6. The result is a small difference of large
                ' numbers, so every digit of each coefficient matters. Rounding a single
                ' coefficient shifts the result far more than its relative size suggests.
                dEnthalpy = 489365.92903173505 + _
                            119.63782527687961 * CDbl(P) + _
                            0.019268405631482674 * CDbl(P) ^ 2.0F + _
                            1.1339997925827362E-06 * CDbl(P) ^ 3.0F - _
                            8.85301817051663E-12 * CDbl(P) ^ 4.0F + _
                            3.3877185817415707E-16 * CDbl(P) ^ 5.0F - _
                            9.592459460725943E-19 * CDbl(P) ^ 6.0F - _
                            1.2024656390022619E-22 * CDbl(P) ^ 7.0F - _
                            2.0069258669115224E-26 * CDbl(P) ^ 8.0F - _
                            7.2730265291896125E-31 * CDbl(P) ^ 9.0F - _
                            1.9512619020953865E-34 * CDbl(P) ^ 10.0F - _
                            20842.075170476623 * CDbl(T) - _
                            4.6396790959433005 * CDbl(P) * CDbl(T) - _
                            0.0006496791592695396 * CDbl(P) ^ 2.0F * CDbl(T) - _
                            3.197606962167308E-08 * CDbl(P) ^ 3.0F * CDbl(T) + _
                            2.868645757015762E-13 * CDbl(P) ^ 4.0F * CDbl(T) + _
                            4.7315600260119927E-17 * CDbl(P) ^ 5.0F * CDbl(T) + _
                            2.3244660496380452E-20 * CDbl(P) ^ 6.0F * CDbl(T) + _
                            2.8349542093240067E-24 * CDbl(P) ^ 7.0F * CDbl(T) + _
                            2.304196069833237E-28 * CDbl(P) ^ 8.0F * CDbl(T) + _
                            1.7053663333910973E-32 * CDbl(P) ^ 9.0F * CDbl(T) + _
                            397.91841781594223 * CDbl(T) ^ 2.0F + _
                            0.07962531956667308 * CDbl(P) * CDbl(T) ^ 2.0F + _
                            9.533994512626434E-06 * CDbl(P) ^ 2.0F * CDbl(T) ^ 2.0F + _
                            3.8256724646031296E-10 * CDbl(P) ^ 3.0F * CDbl(T) ^ 2.0F - _
                            4.845860864134143E-15 * CDbl(P) ^ 4.0F * CDbl(T) ^ 2.0F - _
                            1.0310689911745718E-18 * CDbl(P) ^ 5.0F * CDbl(T) ^ 2.0F - _
                            2.2696367121083533E-22 * CDbl(P) ^ 6.0F * CDbl(T) ^ 2.0F - _
                            1.9551085712614794E-26 * CDbl(P) ^ 7.0F * CDbl(T) ^ 2.0F - _
                            1.044960285580257E-30 * CDbl(P) ^ 8.0F * CDbl(T) ^ 2.0F - _
                            4.486886482221255 * CDbl(T) ^ 3.0F - _
                            0.0007936434965461436 * CDbl(P) * CDbl(T) ^ 3.0F - _
                            7.951509599260929E-08 * CDbl(P) ^ 2.0F * CDbl(T) ^ 3.0F - _
                            2.5023858053169467E-12 * CDbl(P) ^ 3.0F * CDbl(T) ^ 3.0F + _
                            4.6201436910190164E-17 * CDbl(P) ^ 4.0F * CDbl(T) ^ 3.0F + _
                            8.238253470454575E-21 * CDbl(P) ^ 5.0F * CDbl(T) ^ 3.0F + _
                            9.984914436386832E-25 * CDbl(P) ^ 6.0F * CDbl(T) ^ 3.0F + _
                            4.845569604949059E-29 * CDbl(P) ^ 7.0F * CDbl(T) ^ 3.0F + _
                            0.03309429622304169 * CDbl(T) ^ 4.0F + _
                            5.062634598758409E-06 * CDbl(P) * CDbl(T) ^ 4.0F + _
                            4.120528258858089E-10 * CDbl(P) ^ 2.0F * CDbl(T) ^ 4.0F + _
                            9.570072005456089E-15 * CDbl(P) ^ 3.0F * CDbl(T) ^ 4.0F - _
                            2.4449856171240497E-19 * CDbl(P) ^ 4.0F * CDbl(T) ^ 4.0F - _
                            2.958321851555138E-23 * CDbl(P) ^ 5.0F * CDbl(T) ^ 4.0F - _
                            1.6924041771584183E-27 * CDbl(P) ^ 6.0F * CDbl(T) ^ 4.0F - _
                            0.00016683803787364803 * CDbl(T) ^ 5.0F - _
                            2.1431845105593195E-08 * CDbl(P) * CDbl(T) ^ 5.0F - _
                            1.3576385751685672E-12 * CDbl(P) ^ 2.0F * CDbl(T) ^ 5.0F - _
                            2.1021901557819162E-17 * CDbl(P) ^ 3.0F * CDbl(T) ^ 5.0F + _
                            6.7048320836922475E-22 * CDbl(P) ^ 4.0F * CDbl(T) ^ 5.0F + _
                            4.0676304615487275E-26 * CDbl(P) ^ 5.0F * CDbl(T) ^ 5.0F + _
                            5.821928443876877E-07 * CDbl(T) ^ 6.0F + _
                            6.020367553564055E-11 * CDbl(P) * CDbl(T) ^ 6.0F + _
                            2.7744676328653593E-15 * CDbl(P) ^ 2.0F * CDbl(T) ^ 6.0F + _
                            2.3664664908738773E-20 * CDbl(P) ^ 3.0F * CDbl(T) ^ 6.0F - _
                            7.4668000799160775E-25 * CDbl(P) ^ 4.0F * CDbl(T) ^ 6.0F - _
                            1.3885903021912421E-09 * CDbl(T) ^ 7.0F - _
                            1.0819394142661785E-13 * CDbl(P) * CDbl(T) ^ 7.0F - _
                            3.210054904201872E-18 * CDbl(P) ^ 2.0F * CDbl(T) ^ 7.0F - _
                            9.528055470472958E-24 * CDbl(P) ^ 3.0F * CDbl(T) ^ 7.0F + _
                            2.1664128348569543E-12 * CDbl(T) ^ 8.0F + _
                            1.1285092014859998E-16 * CDbl(P) * CDbl(T) ^ 8.0F + _
                            1.6058548892997836E-21 * CDbl(P) ^ 2.0F * CDbl(T) ^ 8.0F - _
                            1.9964155712904997E-15 * CDbl(T) ^ 9.0F - _
                            5.2034936929300554E-20 * CDbl(P) * CDbl(T) ^ 9.0F + _
                            8.25187792935916E-19 * CDbl(T) ^ 10.0F

            End If

            ' Unlike the gas enthalpy, which picks one of three fits by P, the liquid enthalpy
            ' uses this one 66-term fit for every accepted P.
            Return dEnthalpy

        End Function
        ''' <summary>
        ''' Liquid viscosity from P and T over the single liquid pressure range.
        ''' </summary>
        Public Overrides Function ViscosityLiquid( _
                                            ByVal P As Decimal, _
                                            ByVal T As Decimal) As Decimal

            ' Worked numbers at P = 100 and T = 250: the T-only terms are about -30339, +50536,
            ' -43484, +19078 and -3395 for powers 1 to 5. With the constant 7755.2 and the small
            ' mixed terms, the sum is roughly 151.4.
            Dim dViscosity As Decimal

            ' Both inputs are tested before LiquidValidityRange is read. The sentinel returned
            ' here is the same value the range branch below assigns.
            If Not Util.IsValidNumber(P) Or _
               Not Util.IsValidNumber(T) Then Return Decimal.MaxValue

            ' P outside 2.5 to 450 psi after conversion gives the sentinel.
            If P < LiquidValidityRange.LowerBounds Or _
               P > LiquidValidityRange.UpperBounds Then

                ' Carried to the final Return; the fit in the Else is skipped for this P.
                dViscosity = Decimal.MaxValue

            Else
                ' Total power at most 5. The constant (about 7755) and T term (about -121*T)
                ' cancel strongly against the T^2 and T^3 terms, so the digits shown must be kept.
                dViscosity = 7755.181 + _
                              0.03503936 * CDbl(P) - _
                              5.4350699999999994E-06 * CDbl(P) ^ 2.0F - _
                              2.6230039999999997E-11 * CDbl(P) ^ 3.0F - _
                              2.158906E-14 * CDbl(P) ^ 4.0F - _
                              1.001748E-18 * CDbl(P) ^ 5.0F - _
                              121.3546 * CDbl(T) - _
                              0.0004199138 * CDbl(P) * CDbl(T) + _
                              7.297221000000001E-08 * CDbl(P) ^ 2.0F * CDbl(T) + _
                              8.932672999999999E-13 * CDbl(P) ^ 3.0F * CDbl(T) + _
                              1.306122E-16 * CDbl(P) ^ 4.0F * CDbl(T) + _
                              0.8085708 * CDbl(T) ^ 2.0F + _
                              1.888859E-06 * CDbl(P) * CDbl(T) ^ 2.0F - _
                              3.28674E-10 * CDbl(P) ^ 2.0F * CDbl(T) ^ 2.0F - _
                              3.93018E-15 * CDbl(P) ^ 3.0F * CDbl(T) ^ 2.0F - _
                              0.002782998 * CDbl(T) ^ 3.0F - _
                              3.440393E-09 * CDbl(P) * CDbl(T) ^ 3.0F + _
                              4.996463999999999E-13 * CDbl(P) ^ 2.0F * CDbl(T) ^ 3.0F + _
                              4.883952E-06 * CDbl(T) ^ 4.0F + _
                              1.853991E-12 * CDbl(P) * CDbl(T) ^ 4.0F - _
                              3.4760040000000004E-09 * CDbl(T) ^ 5.0F

            End If

            Return dViscosity

        End Function
        Public Overrides Function EntropyLiquid( _
                                            ByVal P As Decimal, _
                                            ByVal T As Decimal) As Decimal

            Return Decimal.MaxValue

        End Function

    End Class

End Namespace
