' Computes thermo-physical properties of propane from fitted polynomials, with P in kPa and T in
' kelvin, for a gas phase and a liquid phase. Calculate hands out one shared instance, and each
' property method works only from its arguments and the range properties. Each gas method tests
' the three pressure ranges in order and evaluates the fit of the first range that holds P. Each
' liquid method tests one range and then evaluates one fit. Rejected input returns -1 instead of
' throwing, and Option Strict On is why each Double-valued polynomial is wrapped in CDec before it
' is returned as Decimal.
Option Strict On
Imports GalviNor.Physics.Refrigerants.BestFit
Namespace BestFit
    ''' <summary>
    ''' Thermo-physical property for Propane
    ''' All units are SI (Kelvin,KPa, kg/m³,...)
    ''' </summary>
    Public Class Propane
        Inherits ARefrigerantBestFit
        ' CLASS ####################################################################
        ' PRIVATE
        Private Shared mobjInstance As Propane
        ''' <summary>
        ''' Private, so the only way to get an instance from outside is Calculate. The members shown
        ''' here keep no per-call state: every result depends only on the arguments.
        ''' </summary>
        Private Sub New()
            ' The base constructor runs first. No field of Propane is set here, because all its
            ' data comes from overridden properties and constant fits rather than from state built
            ' at construction.
            MyBase.New()
        End Sub
        ' PUBLIC
        ''' <summary>
        ''' Propane instance
        ''' if not exist a new one is created
        ''' </summary>
        ''' <returns>instance of propane</returns>
        Public Shared Function Calculate() As Propane
            ' The instance is created on the first call and the same object is returned on every
            ' later call.
            If mobjInstance Is Nothing Then
                ' mobjInstance is Shared, so this single object serves every caller in the
                ' application domain. The property methods read no instance fields of this class,
                ' so sharing it cannot make one caller's results depend on another caller's calls.
                mobjInstance = New Propane()
            End If
            ' Callers reach the fits through this reference, for example
            ' Propane.Calculate().DensityGas(P, T). Despite its name, Calculate computes no
            ' property itself. Keeping the returned object or calling Calculate again gives the
            ' same reference.
            Return mobjInstance
        End Function
        ' GENERAL INFORMATION OVERRIDE #############################################
        Public Overrides ReadOnly Property MolarMass As Decimal
            Get
                ' 44.09562 is the molar mass in g/mol, which is the same number as kg/kmol, not
                ' kg/mol.
                Return 44.09562D
            End Get
        End Property
        ''' <summary>
        ''' Upper temperature limit for the gas fits, in kelvin. 350.21 K is 77.06 °C. The gas
        ''' property methods do not compare T with it.
        ''' </summary>
        Public Overrides ReadOnly Property GasTMax As Decimal
            Get
                ' The D suffix makes this an exact Decimal literal. Without it, 350.21 would be a
                ' Double, and Option Strict On rejects the implicit narrowing from Double to
                ' Decimal in a Decimal-returning property. No method in this class reads GasTMax,
                ' so enforcing the limit is left to callers.
                Return 350.21D
            End Get
        End Property
        ''' <summary>
        ''' Lower temperature limit for the gas fits, in kelvin. 197.45 K is -75.70 °C.
        ''' </summary>
        Public Overrides ReadOnly Property GasTMin As Decimal
            Get
                ' Together with GasTMax this gives a span of 152.76 K (350.21 − 197.45). Like the
                ' upper limit, it is written with D so it stays Decimal under Option Strict On.
                ' The gas fits still evaluate any T they are given, including values below it.
                Return 197.45D
            End Get
        End Property
        ''' <summary>
        ''' The bounds are written in psi and passed through Util.PsiTokPa, because the methods
        ''' compare them with P in kPa. A new ZBrentBounds is built on every read. The upper bound
        ''' here and the lower bound of range 2 come from the same call with 60, so the two ranges
        ''' touch with no gap.
        ''' </summary>
        Public Overrides ReadOnly Property GasValidityRange1 As ZBrentBounds
            Get
                ' With 1 psi ≈ 6.895 kPa, this range spans about 17.2 to 413.7 kPa, so a call with
                ' P = 300 kPa lands on the first fit in each gas method. Each gas method reads
                ' this property twice in its first test, once for LowerBounds and once for
                ' UpperBounds, and so builds two ZBrentBounds objects for that one comparison.
                Return New ZBrentBounds(Util.PsiTokPa(2.5D),
                                        Util.PsiTokPa(60))
            End Get
        End Property
        ''' <summary>
        ''' Shares its lower bound with range 1 and its upper bound with range 3. A pressure exactly
        ''' on 60 or 295 psi matches two ranges, and the order of the If tests in each method
        ''' decides which fit is used.
        ''' </summary>
        Public Overrides ReadOnly Property GasValidityRange2 As ZBrentBounds
            Get
                ' This range is about 413.7 to 2034 kPa. A P of 1000 kPa fails the range-1 upper
                ' bound and is taken here. A P below 2.5 psi also fails this lower bound and falls
                ' through every remaining test to -1, so the low end of range 1 is the low end of
                ' all gas input.
                Return New ZBrentBounds(Util.PsiTokPa(60),
                                        Util.PsiTokPa(295))
            End Get
        End Property
        ''' <summary>
        ''' The upper bound, 430 psi, is the highest pressure any gas method accepts. Anything above
        ''' it returns -1.
        ''' </summary>
        Public Overrides ReadOnly Property GasValidityRange3 As ZBrentBounds
            Get
                ' This range is about 2034 to 2965 kPa. P = 2500 kPa reaches the third fit, while
                ' P = 3000 kPa fails all three tests and gets -1. In every gas method the range-3
                ' fit has the highest power of P, up to P^14 in KFactorGas, so moving these bounds
                ' changes where those large terms are evaluated.
                Return New ZBrentBounds(Util.PsiTokPa(295),
                                        Util.PsiTokPa(430))
            End Get
        End Property
        ''' <summary>
        ''' Same value as GasTMax.
        ''' </summary>
        Public Overrides ReadOnly Property LiquidTMax As Decimal
            Get
                ' This needs the same D suffix as GasTMax, for the same Option Strict reason. No
                ' liquid method compares T with this limit, because only P is checked there.
                Return 350.21D
            End Get
        End Property
        ''' <summary>
        ''' 197.447 K differs from GasTMin (197.45 K) in the third decimal, so the two limits are
        ''' not interchangeable.
        ''' </summary>
        Public Overrides ReadOnly Property LiquidTMin As Decimal
            Get
                ' 197.447 K is -75.703 °C. No liquid method reads this value, so a T below it is
                ' still evaluated by the liquid fits.
                Return 197.447D
            End Get
        End Property
        ''' <summary>
        ''' One liquid fit covers the whole span that the three gas ranges cover together, 2.5 to
        ''' 430 psi. Both bounds are inclusive in the liquid methods.
        ''' </summary>
        Public Overrides ReadOnly Property LiquidValidityRange As ZBrentBounds
            Get
                ' This range is about 17.2 to 2965 kPa, the same kPa span as gas ranges 1 to 3
                ' together. ConductivityLiquid, DensityLiquid, EnthalpyLiquid and ViscosityLiquid
                ' each read it twice in their one test before evaluating the fit. P = 1000 kPa is
                ' evaluated, and P = 3000 kPa returns -1.
                Return New ZBrentBounds(Util.PsiTokPa(2.5D),
                                        Util.PsiTokPa(430))
            End Get
        End Property
        ' VARIABLES OVERRIDE #######################################################
        Public Overrides Function GetDeltaP_Gas() As Decimal()
            ' Pressures in psi, strictly ascending, 61 entries. The first and last values equal
            ' the 2.5 and 430 psi limits of the validity ranges, and 60 and 295, the range
            ' boundaries, are also in the list.
            Return {2.5D, _
                    3, _
                    3.5D, _
                    4, _
                    4.5D, _
                    5, _
                    6, _
                    6.5D, _
                    7.5D, _
                    8.75D, _
                    10, _
                    12.5D, _
                    15, _
                    17.5D, _
                    20, _
                    25, _
                    30, _
                    35, _
                    40, _
                    45, _
                    50, _
                    55, _
                    60, _
                    65, _
                    70, _
                    75, _
                    80, _
                    85, _
                    90, _
                    95, _
                    100, _
                    105, _
                    110, _
                    115, _
                    120, _
                    125, _
                    130, _
                    135, _
                    140, _
                    145, _
                    150, _
                    155, _
                    160, _
                    170, _
                    180, _
                    190, _
                    200, _
                    210, _
                    220, _
                    235, _
                    250, _
                    265, _
                    280, _
                    295, _
                    310, _
                    330, _
                    350, _
                    370, _
                    390, _
                    410, _
                    430}
        End Function
        ''' <summary>
        ''' 61 entries, the same count as GetDeltaP_Gas, and non-decreasing from 130 to 336. Adding
        ''' or removing a value in only one of the two lists changes the count match.
        ''' </summary>
        Public Overrides Function GetDeltaT_Gas() As Decimal()
            ' Read side by side by index with GetDeltaP_Gas, 2.5 psi lines up with 130, 60 psi
            ' with 140, 295 psi with 315 and 430 psi with 336. The first 19 entries are all 130
            ' and cover every pressure from 2.5 to 40 psi. The unit of these values is not stated
            ' here, and no method in this class reads either list.
            Return {130, _
                    130, _
                    130, _
                    130, _
                    130, _
                    130, _
                    130, _
                    130, _
                    130, _
                    130, _
                    130, _
                    130, _
                    130, _
                    130, _
                    130, _
                    130, _
                    130, _
                    130, _
                    130, _
                    140, _
                    140, _
                    140, _
                    140, _
                    165, _
                    165, _
                    165, _
                    165, _
                    165, _
                    180, _
                    200, _
                    235, _
                    235, _
                    235, _
                    235, _
                    235, _
                    235, _
                    235, _
                    235, _
                    275, _
                    275, _
                    275, _
                    275, _
                    285, _
                    285, _
                    285, _
                    285, _
                    285, _
                    285, _
                    285, _
                    294, _
                    308, _
                    315, _
                    315, _
                    315, _
                    315, _
                    315, _
                    315, _
                    315, _
                    315, _
                    315, _
                    336}
        End Function
        ''' <summary>
        ''' ### OK
        ''' </summary>
        ''' <returns>kPa</returns>
        Public Overrides Function PSatGas(ByVal T As Decimal) As Decimal
            ' An invalid T gives -1, the same marker every method here uses for rejected input.
            ' Callers must test for it before treating the result as a pressure. T is not checked
            ' against GasTMin or GasTMax.
            If (Not Util.IsValidNumber(T)) Then Return -1
            ' The saturation fits take degrees Celsius, while every other fit in this class takes
            ' kelvin. Without this line the input would be off by 273.15 and the polynomial would
            ' be evaluated far outside where it was fitted.
            T = Util.KelvinToCelcius(T)
            ' The coefficients are Double literals and ^ always yields Double, so the sum is
            ' computed in Double and only converted at the end by CDec. CDec throws
            ' OverflowException if the sum leaves the Decimal range. Example: 273.15 K gives 0 °C
            ' and the result is the constant term, 474.47 kPa. 253.15 K gives -20 °C and the terms
            ' sum to about 244.5 kPa.
            Return CDec(474.472286034566 _
                       + 14.4873420764424 * CDbl(T) _
                       + 0.164659752776178 * CDbl(T) ^ 2 _
                       + 0.000777364911523687 * CDbl(T) ^ 3 _
                       + 8.91864898715287 * (10 ^ -7) * CDbl(T) ^ 4 _
                       - 1.43187304410129 * (10 ^ -9) * CDbl(T) ^ 5 _
                       + 5.14098347774722 * (10 ^ -12) * CDbl(T) ^ 6 _
                       + 3.42175366632654 * (10 ^ -13) * CDbl(T) ^ 7 _
                       + 3.8642457623625 * (10 ^ -15) * CDbl(T) ^ 8)
        End Function
        ''' <summary>
        ''' converted ## OK
        ''' </summary>
        ''' <param name="P"> pressure (kPa)</param>
        ''' <param name="T"> temperature (K)</param>
        ''' <returns> return Conductivity (W/(m*K)) </returns>
        Public Overrides Function ConductivityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Either argument invalid returns -1 before any range is tested.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return -1
            ' Only P picks the fit. Range 1 is tested first, so P exactly at 60 psi uses this fit,
            ' and P exactly at 295 psi uses range 2. That matches the range notes in the comments.
            ' T is used as given, with no check against GasTMin or GasTMax.
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                'P<= 60Psi
                Return CDec(-0.001494055 _
                            - 0.000002037195 * P _
                            + 0.0000000004553633 * P ^ 2 _
                            + 0.00002363198 * T _
                            + 0.000000007205893 * P * T _
                            + 143.35599999999998 * (10 ^ -9) * T ^ 2)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                '60Psi < P <= 295Psi
                Return CDec(0.01745698 _
                            + 0.00003052364 * P _
                            + 0.00000002274129 * P ^ 2 _
                            + 4.35677 * (10 ^ -12) * P ^ 3 _
                            + 3.616662 * (10 ^ -16) * P ^ 4 _
                            - 7.942839 * (10 ^ -21) * P ^ 5 _
                            - 0.0002787994 * T _
                            - 0.0000003883032 * P * T _
                            - 0.0000000001787839 * P ^ 2 * T _
                            - 2.343221 * (10 ^ -14) * P ^ 3 * T _
                            - 7.138408 * (10 ^ -19) * P ^ 4 * T _
                            + 0.000002014179 * T ^ 2 _
                            + 0.000000001749134 * P * T ^ 2 _
                            + 4.749538 * (10 ^ -13) * P ^ 2 * T ^ 2 _
                            + 2.994688 * (10 ^ -17) * P ^ 3 * T ^ 2 _
                            - 0.000000005631732 * T ^ 3 _
                            - 0.000000000003347164 * P * T ^ 3 _
                            - 4.193306 * (10 ^ -16) * P ^ 2 * T ^ 3 _
                            + 8.277426 * (10 ^ -12) * T ^ 4 _
                            + 2.340801 * (10 ^ -15) * P * T ^ 4 _
                            - 4.760836000000001 * (10 ^ -15) * T ^ 5)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                '295Psi < P <= 430Psi
                Return CDec(2.900997 _
                            + 0.009939096 * P _
                            + 0.0000006973287 * P ^ 2 _
                            + 0.000000001706943 * P ^ 3 _
                            + 2.2947449999999997 * (10 ^ -14) * P ^ 4 _
                            - 9.564158 * (10 ^ -17) * P ^ 5 _
                            + 4.770548 * (10 ^ -20) * P ^ 6 _
                            - 8.628853 * (10 ^ -24) * P ^ 7 _
                            + 6.05903 * (10 ^ -28) * P ^ 8 _
                            - 0.09648502 * T _
                            - 0.0001510919 * P * T _
                            - 0.00000003231581 * P ^ 2 * T _
                            - 1.859264 * (10 ^ -11) * P ^ 3 * T _
                            + 2.536491 * (10 ^ -15) * P ^ 4 * T _
                            - 9.297075 * (10 ^ -19) * P ^ 5 * T _
                            + 1.206919 * (10 ^ -22) * P ^ 6 * T _
                            - 7.562786 * (10 ^ -27) * P ^ 7 * T _
                            + 0.001063614 * T ^ 2 _
                            + 0.000001084639 * P * T ^ 2 _
                            + 2.987065 * (10 ^ -10) * P ^ 2 * T ^ 2 _
                            + 4.986005 * (10 ^ -14) * P ^ 3 * T ^ 2 _
                            + 3.806043 * (10 ^ -18) * P ^ 4 * T ^ 2 _
                            + 6.901035 * (10 ^ -23) * P ^ 5 * T ^ 2 _
                            + 1.077468 * (10 ^ -26) * P ^ 6 * T ^ 2 _
                            - 0.000006100108 * T ^ 3 _
                            - 0.000000004632601 * P * T ^ 3 _
                            - 0.000000000001038084 * P ^ 2 * T ^ 3 _
                            - 1.243238 * (10 ^ -16) * P ^ 3 * T ^ 3 _
                            - 5.538604 * (10 ^ -21) * P ^ 4 * T ^ 3 _
                            - 1.531313 * (10 ^ -25) * P ^ 5 * T ^ 3 _
                            + 0.00000002105331 * T ^ 4 _
                            + 0.00000000001181563 * P * T ^ 4 _
                            + 1.996192 * (10 ^ -15) * P ^ 2 * T ^ 4 _
                            + 1.496012 * (10 ^ -19) * P ^ 3 * T ^ 4 _
                            + 3.636615 * (10 ^ -24) * P ^ 4 * T ^ 4 _
                            - 0.000000000045227659 * T ^ 5 _
                            - 0.00000000000001795723 * P * T ^ 5 _
                            - 2.004145 * (10 ^ -18) * P ^ 2 * T ^ 5 _
                            - 7.254646 * (10 ^ -23) * P ^ 3 * T ^ 5 _
                            + 0.00000000000005941068 * T ^ 6 _
                            + 1.501238 * (10 ^ -17) * P * T ^ 6 _
                            + 8.259074 * (10 ^ -22) * P ^ 2 * T ^ 6 _
                            - 4.3773319999999996 * (10 ^ -17) * T ^ 7 _
                            - 5.32043 * (10 ^ -21) * P * T ^ 7 _
                            + 1.3879150000000001 * (10 ^ -20) * T ^ 8)
            Else
                ' P below 2.5 psi or above 430 psi. The three ranges are contiguous, so nothing in
                ' between reaches this line.
                Return -1
            End If
        End Function
        ''' <summary>
        ''' converted ## OK
        ''' </summary>
        ''' <param name="P"> Pressure (kPa)</param>
        ''' <param name="T"> Temperature (K)</param>
        ''' <returns> Density kg/m³</returns>
        Public Overrides Function DensityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Same validation as the other gas methods. An invalid P or T returns -1 before any
            ' polynomial is evaluated.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return -1
            ' Each range has its own polynomial, and the values at a shared boundary are not
            ' forced to agree. A P that moves across 60 or 295 psi can make the density jump. The
            ' range-3 fit starts at 7988.5 and subtracts 233.69·T, which is about 70,100 at T =
            ' 300. Terms of that size cancel down to a density, so every coefficient digit
            ' matters.
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                'P<= 60Psi
                Return CDec(5.93042659002117 _
                            + 0.143082848966975 * P _
                            + 0.000166041144130938 * P ^ 2 _
                            + 0.0000000528869223572044 * P ^ 3 _
                            + 10.8005288307412 * (10 ^ -12) * P ^ 4 _
                            - 5.8565281790468 * (10 ^ -16) * P ^ 5 _
                            - 0.115143278782741 * T _
                            - 0.0013518416172473 * P * T _
                            - 0.00000145644714114559 * P ^ 2 * T _
                            - 3.40820457001679 * (10 ^ -10) * P ^ 3 * T _
                            - 3.14294418213705 * (10 ^ -14) * P ^ 4 * T _
                            + 0.000881292116797179 * T ^ 2 _
                            + 0.00000592636749909322 * P * T ^ 2 _
                            + 0.00000000440390088276482 * P ^ 2 * T ^ 2 _
                            + 5.50922751283596 * (10 ^ -13) * P ^ 3 * T ^ 2 _
                            - 0.00000332796429387576 * T ^ 3 _
                            - 0.0000000123759056813411 * P * T ^ 3 _
                            - 0.00000000000454148619142582 * P ^ 2 * T ^ 3 _
                            + 0.00000000620771119235865 * T ^ 4 _
                            + 9.9901075356042 * (10 ^ -12) * P * T ^ 4 _
                            - 4.58084727234671 * (10 ^ -12) * T ^ 5)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                '60Psi < P <= 295Psi
                Return CDec(682.732503490466 _
                            + 1.45283496482429 * P _
                            + 0.00101705794385176 * P ^ 2 _
                            + 0.000000294440291739098 * P ^ 3 _
                            + 4.30792011635004 * (10 ^ -11) * P ^ 4 _
                            + 1.79619691498751 * (10 ^ -16) * P ^ 5 _
                            + 4.75898840479974 * (10 ^ -19) * P ^ 6 _
                            - 3.19936213310317 * (10 ^ -24) * P ^ 7 _
                            - 14.2483295204653 * T _
                            - 0.0237546333095584 * P * T _
                            - 0.0000133716056050861 * P ^ 2 * T _
                            - 0.0000000030702030972108 * P ^ 3 * T _
                            - 2.9360718615019 * (10 ^ -13) * P ^ 4 * T _
                            - 8.3745805591051 * (10 ^ -18) * P ^ 5 * T _
                            - 1.19952488617281 * (10 ^ -21) * P ^ 6 * T _
                            + 0.125310223276824 * T ^ 2 _
                            + 0.000163683255335568 * P * T ^ 2 _
                            + 0.0000000704742966005895 * P ^ 2 * T ^ 2 _
                            + 1.17522093588995 * (10 ^ -11) * P ^ 3 * T ^ 2 _
                            + 7.11117524880521 * (10 ^ -16) * P ^ 4 * T ^ 2 _
                            + 2.073493945528 * (10 ^ -20) * P ^ 5 * T ^ 2 _
                            - 0.000602511836258137 * T ^ 3 _
                            - 0.000000597899833398691 * P * T ^ 3 _
                            - 0.00000000018472501428635 * P ^ 2 * T ^ 3 _
                            - 1.97782818867349 * (10 ^ -14) * P ^ 3 * T ^ 3 _
                            - 6.25296953518846 * (10 ^ -19) * P ^ 4 * T ^ 3 _
                            + 0.00000171190905307622 * T ^ 4 _
                            + 0.00000000121657381927365 * P * T ^ 4 _
                            + 2.4009917248664 * (10 ^ -13) * P ^ 2 * T ^ 4 _
                            + 1.25124885430095 * (10 ^ -17) * P ^ 3 * T ^ 4 _
                            - 0.0000000028762318145521 * T ^ 5 _
                            - 0.00000000000130571107441234 * P * T ^ 5 _
                            - 1.23891435283531 * (10 ^ -16) * P ^ 2 * T ^ 5 _
                            + 0.00000000000264732838382496 * T ^ 6 _
                            + 5.77431267671725 * (10 ^ -16) * P * T ^ 6 _
                            - 1.03030777348491 * (10 ^ -15) * T ^ 7)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                '295Psi < P <= 430Psi
                Return CDec(7988.51471159143 _
                            + 21.657779756723 * P _
                            + 0.00687596607799284 * P ^ 2 _
                            + 0.00000220563188755382 * P ^ 3 _
                            + 2.49310097666986 * (10 ^ -10) * P ^ 4 _
                            - 2.82847220558387 * (10 ^ -14) * P ^ 5 _
                            + 1.28492452709453 * (10 ^ -17) * P ^ 6 _
                            - 1.63079817958999 * (10 ^ -21) * P ^ 7 _
                            + 9.38250912044411 * (10 ^ -26) * P ^ 8 _
                            - 233.693030968959 * T _
                            - 0.376635270766476 * P * T _
                            - 0.000114297496365231 * P ^ 2 * T _
                            - 0.0000000273685521694699 * P ^ 3 * T _
                            - 1.23566330755873 * (10 ^ -12) * P ^ 4 * T _
                            - 2.2010200710338 * (10 ^ -16) * P ^ 5 * T _
                            + 5.67749954205409 * (10 ^ -21) * P ^ 6 * T _
                            - 4.81548041562028 * (10 ^ -25) * P ^ 7 * T _
                            + 2.56875266612467 * T ^ 2 _
                            + 0.00284466524205327 * P * T ^ 2 _
                            + 0.000000769295416168291 * P ^ 2 * T ^ 2 _
                            + 1.21761107420141 * (10 ^ -10) * P ^ 3 * T ^ 2 _
                            + 6.31600285529467 * (10 ^ -15) * P ^ 4 * T ^ 2 _
                            + 3.60676401788275 * (10 ^ -19) * P ^ 5 * T ^ 2 _
                            + 2.48415548523406 * (10 ^ -24) * P ^ 6 * T ^ 2 _
                            - 0.0149547217137253 * T ^ 3 _
                            - 0.0000120137142641305 * P * T ^ 3 _
                            - 0.00000000262625573138831 * P ^ 2 * T ^ 3 _
                            - 2.82541002635217 * (10 ^ -13) * P ^ 3 * T ^ 3 _
                            - 1.12103652186304 * (10 ^ -17) * P ^ 4 * T ^ 3 _
                            - 2.63345935224891 * (10 ^ -22) * P ^ 5 * T ^ 3 _
                            + 0.0000519960777754769 * T ^ 4 _
                            + 0.0000000302923497594451 * P * T ^ 4 _
                            + 0.00000000000490867770216947 * P ^ 2 * T ^ 4 _
                            + 3.32146377461913 * (10 ^ -16) * P ^ 3 * T ^ 4 _
                            + 7.07926943686749 * (10 ^ -21) * P ^ 4 * T ^ 4 _
                            - 0.00000011202334549512 * T ^ 5 _
                            - 0.0000000000453912850784976 * P * T ^ 5 _
                            - 4.80448987974685 * (10 ^ -15) * P ^ 2 * T ^ 5 _
                            - 1.56879372646205 * (10 ^ -19) * P ^ 3 * T ^ 5 _
                            + 0.00000000014704307589027 * T ^ 6 _
                            + 3.73587573950251 * (10 ^ -14) * P * T ^ 6 _
                            + 1.93265957517141 * (10 ^ -18) * P ^ 2 * T ^ 6 _
                            - 1.07947720701353 * (10 ^ -13) * T ^ 7 _
                            - 1.30231562112517 * (10 ^ -17) * P * T ^ 7 _
                            + 3.40256645835991 * (10 ^ -17) * T ^ 8)
            Else
                ' Out-of-range pressure. The parentheses-free -1 here and the (-1) in other
                ' methods give the same value.
                Return -1
            End If
        End Function
        ''' <summary>
        ''' converted ## OK
        ''' </summary>
        ''' <param name="P">pressure (kPa)</param>
        ''' <param name="T">remperature (K)</param>
        ''' <returns>calculate the enthalpy (J/kg)</returns>
        Public Overrides Function EnthalpyGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' An invalid P or T returns -1 before the range tests.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return -1
            ' Several coefficients are written with the mantissa outside 1–10, for example
            ' 70011271394.8 × 10^-21 = 7.00112713948 × 10^-11 and 761515244474 × 10^-20 =
            ' 7.61515244474 × 10^-9. Editing the mantissa or the exponent alone rescales the term
            ' by powers of ten. In range 3 the constant -5,017,406.6 and the 141,388·T term, about
            ' 4.24 × 10^7 at T = 300, cancel heavily, so truncated coefficients change the result
            ' a lot.
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                'P<= 60Psi
                Return CDec(254.553317588 _
                            - 0.407389109901 * P _
                            - 0.0001190386975 * P ^ 2 _
                            - 25.9389508792 * (10 ^ -9) * P ^ 3 _
                            + 2.98463124632 * (10 ^ -12) * P ^ 4 _
                            + 1.34907758742 * T _
                            + 0.003000558925 * P * T _
                            + 6.98768905918 * (10 ^ -7) * P ^ 2 * T _
                            + 70011271394.8 * (10 ^ -21) * P ^ 3 * T _
                            - 0.00252559251607 * T ^ 2 _
                            - 0.00000802407254144 * P * T ^ 2 _
                            - 0.00000000104231472172 * P ^ 2 * T ^ 2 _
                            + 0.00000985199935296 * T ^ 3 _
                            + 0.00000000747628516414 * P * T ^ 3 _
                            - 761515244474 * (10 ^ -20) * T ^ 4)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                '60Psi 
                Return CDec(-3950.18951865 _
                            - 8.86516636954 * P _
                            - 0.00613786271703 * P ^ 2 _
                            - 0.00000186366761333 * P ^ 3 _
                            - 2.70315514716 * (10 ^ -10) * P ^ 4 _
                            - 2.34404491945 * (10 ^ -14) * P ^ 5 _
                            + 2.05855493212 * (10 ^ -18) * P ^ 6 _
                            - 2.29671529053 * (10 ^ -22) * P ^ 7 _
                            + 4.38468921466 * (10 ^ -27) * P ^ 8 _
                            + 98.4678523132 * T _
                            + 0.166339669531 * P * T _
                            + 0.0000959549642701 * P ^ 2 * T _
                            + 0.0000000237291187866 * P ^ 3 * T _
                            + 2.75353408989 * (10 ^ -12) * P ^ 4 * T _
                            + 1.24538700185 * (10 ^ -16) * P ^ 5 * T _
                            - 5.65622637105 * (10 ^ -21) * P ^ 6 * T _
                            + 4.29829135628 * (10 ^ -25) * P ^ 7 * T _
                            - 0.970985310085 * T ^ 2 _
                            - 0.00134244174899 * P * T ^ 2 _
                            - 0.000000623059611575 * P ^ 2 * T ^ 2 _
                            - 0.000000000120430955476 * P ^ 3 * T ^ 2 _
                            - 0.0000000000000100952714148 * P ^ 4 * T ^ 2 _
                            - 2.24452234337 * (10 ^ -19) * P ^ 5 * T ^ 2 _
                            + 3.22690768432 * (10 ^ -24) * P ^ 6 * T ^ 2 _
                            + 0.00545706500453 * T ^ 3 _
                            + 0.00000599224303385 * P * T ^ 3 _
                            + 0.00000000214696086388 * P ^ 2 * T ^ 3 _
                            + 3.02993000854 * (10 ^ -13) * P ^ 3 * T ^ 3 _
                            + 1.59602920236 * (10 ^ -17) * P ^ 4 * T ^ 3 _
                            + 1.34802236818 * (10 ^ -22) * P ^ 5 * T ^ 3 _
                            - 0.0000189164404919 * T ^ 4 _
                            - 0.0000000159324228188 * P * T ^ 4 _
                            - 4.13396648888 * (10 ^ -12) * P ^ 2 * T ^ 4 _
                            - 3.76730281036 * (10 ^ -16) * P ^ 3 * T ^ 4 _
                            - 9.20777512879 * (10 ^ -21) * P ^ 4 * T ^ 4 _
                            + 0.0000000415007142604 * T ^ 5 _
                            + 0.0000000000252019860957 * P * T ^ 5 _
                            + 4.21116052026 * (10 ^ -15) * P ^ 2 * T ^ 5 _
                            + 1.84747524286 * (10 ^ -19) * P ^ 3 * T ^ 5 _
                            - 0.0000000000562683067623999 * T ^ 6 _
                            - 0.0000000000000219448615051 * P * T ^ 6 _
                            - 1.77056334525 * (10 ^ -18) * P ^ 2 * T ^ 6 _
                            + 0.0000000000000431075996493 * T ^ 7 _
                            + 8.11071845597 * (10 ^ -18) * P * T ^ 7 _
                            - 1.42888087407 * (10 ^ -17) * T ^ 8)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                '295Psi 
                Return CDec(-5017406.58994 _
                            - 1501.76515388 * P _
                            + 0.0950860457513 * P ^ 2 _
                            - 0.000271008929799 * P ^ 3 _
                            - 4.03633267403 * (10 ^ -7) * P ^ 4 _
                            - 3.94400158106 * (10 ^ -11) * P ^ 5 _
                            - 3.21578175911 * (10 ^ -14) * P ^ 6 _
                            - 7.44245872525 * (10 ^ -18) * P ^ 7 _
                            + 5.74208209995 * (10 ^ -21) * P ^ 8 _
                            + 2.43567755129 * (10 ^ -24) * P ^ 9 _
                            - 1.30060947194 * (10 ^ -28) * P ^ 10 _
                            - 4.53586136381 * (10 ^ -31) * P ^ 11 _
                            + 7.87267075109 * (10 ^ -35) * P ^ 12 _
                            + 141388.391592 * T _
                            + 14.420898587 * P * T _
                            + 0.0156108199094 * P ^ 2 * T _
                            + 0.00000899724860485 * P ^ 3 * T _
                            + 6.10743206994 * (10 ^ -9) * P ^ 4 * T _
                            + 2.9961971004599997 * (10 ^ -12) * P ^ 5 * T _
                            + 4.43359950774 * (10 ^ -16) * P ^ 6 * T _
                            - 2.41648279416 * (10 ^ -19) * P ^ 7 * T _
                            - 1.40059671404 * (10 ^ -22) * P ^ 8 * T _
                            - 2.95477743507 * (10 ^ -27) * P ^ 9 * T _
                            + 2.41684713609 * (10 ^ -29) * P ^ 10 * T _
                            - 3.7675461844 * (10 ^ -33) * P ^ 11 * T _
                            - 1650.20311673 * T ^ 2 _
                            - 0.221112948883 * P * T ^ 2 _
                            - 0.000181938650612 * P ^ 2 * T ^ 2 _
                            - 1.4284060797399998 * (10 ^ -7) * P ^ 3 * T ^ 2 _
                            - 8.46781570781 * (10 ^ -11) * P ^ 4 * T ^ 2 _
                            - 2.37752161216 * (10 ^ -14) * P ^ 5 * T ^ 2 _
                            + 2.16585526961 * (10 ^ -18) * P ^ 6 * T ^ 2 _
                            + 3.78001173921 * (10 ^ -21) * P ^ 7 * T ^ 2 _
                            + 4.7761595027 * (10 ^ -25) * P ^ 8 * T ^ 2 _
                            - 6.04681473086 * (10 ^ -28) * P ^ 9 * T ^ 2 _
                            + 8.09433289762 * (10 ^ -32) * P ^ 10 * T ^ 2 _
                            + 11.7160022403 * T ^ 3 _
                            + 0.00184104424724 * P * T ^ 3 _
                            + 0.00000157835349186 * P ^ 2 * T ^ 3 _
                            + 1.30550643884 * (10 ^ -9) * P ^ 3 * T ^ 3 _
                            + 5.47383774982 * (10 ^ -13) * P ^ 4 * T ^ 3 _
                            + 5.1682707527 * (10 ^ -17) * P ^ 5 * T ^ 3 _
                            - 5.05292124629 * (10 ^ -20) * P ^ 6 * T ^ 3 _
                            - 1.33549087432 * (10 ^ -23) * P ^ 7 * T ^ 3 _
                            + 8.38143385773 * (10 ^ -27) * P ^ 8 * T ^ 3 _
                            - 9.50224546217 * (10 ^ -31) * P ^ 9 * T ^ 3 _
                            - 0.056242222567 * T ^ 4 _
                            - 0.0000106443554155 * P * T ^ 4 _
                            - 0.0000000102721485555 * P ^ 2 * T ^ 4 _
                            - 6.91953641885 * (10 ^ -12) * P ^ 3 * T ^ 4 _
                            - 1.67030623391 * (10 ^ -15) * P ^ 4 * T ^ 4 _
                            + 2.95089581788 * (10 ^ -19) * P ^ 5 * T ^ 4 _
                            + 1.84957698375 * (10 ^ -22) * P ^ 6 * T ^ 4 _
                            - 6.94365581058 * (10 ^ -26) * P ^ 7 * T ^ 4 _
                            + 6.46751243573 * (10 ^ -30) * P ^ 8 * T ^ 4 _
                            + 0.000193043234994 * T ^ 5 _
                            + 0.0000000480106075023 * P * T ^ 5 _
                            + 4.56966704141 * (10 ^ -11) * P ^ 2 * T ^ 5 _
                            + 2.0892992456899998 * (10 ^ -14) * P ^ 3 * T ^ 5 _
                            + 1.04119544084 * (10 ^ -18) * P ^ 4 * T ^ 5 _
                            - 1.42433335982 * (10 ^ -21) * P ^ 5 * T ^ 5 _
                            + 3.32724032293 * (10 ^ -25) * P ^ 6 * T ^ 5 _
                            - 2.37107407343 * (10 ^ -29) * P ^ 7 * T ^ 5 _
                            - 0.000000492012554219 * T ^ 6 _
                            - 0.000000000167414614094 * P * T ^ 6 _
                            - 1.2932733138300002 * (10 ^ -13) * P ^ 2 * T ^ 6 _
                            - 3.1131423221100004 * (10 ^ -17) * P ^ 3 * T ^ 6 _
                            + 4.84269509801 * (10 ^ -21) * P ^ 4 * T ^ 6 _
                            - 7.03540851429 * (10 ^ -25) * P ^ 5 * T ^ 6 _
                            + 2.6799232259299998 * (10 ^ -29) * P ^ 6 * T ^ 6 _
                            + 0.000000000958189016369 * T ^ 7 _
                            + 4.17022144755 * (10 ^ -13) * P * T ^ 7 _
                            + 2.14252194298 * (10 ^ -16) * P ^ 2 * T ^ 7 _
                            + 1.279154952 * (10 ^ -20) * P ^ 3 * T ^ 7 _
                            - 2.7391319339200003 * (10 ^ -25) * P ^ 4 * T ^ 7 _
                            + 8.67067274195 * (10 ^ -29) * P ^ 5 * T ^ 7 _
                            - 1.44203115546 * (10 ^ -12) * T ^ 8 _
                            - 6.75174918029 * (10 ^ -16) * P * T ^ 8 _
                            - 1.83637033469 * (10 ^ -19) * P ^ 2 * T ^ 8 _
                            - 5.59341031411 * (10 ^ -24) * P ^ 3 * T ^ 8 _
                            - 1.99647877701 * (10 ^ -28) * P ^ 4 * T ^ 8 _
                            + 1.63055173434 * (10 ^ -15) * T ^ 9 _
                            + 6.44229740497 * (10 ^ -19) * P * T ^ 9 _
                            + 8.98994986213 * (10 ^ -23) * P ^ 2 * T ^ 9 _
                            + 1.64617104549 * (10 ^ -27) * P ^ 3 * T ^ 9 _
                            - 1.274885308 * (10 ^ -18) * T ^ 10 _
                            - 3.41336783477 * (10 ^ -22) * P * T ^ 10 _
                            - 2.00964184421 * (10 ^ -26) * P ^ 2 * T ^ 10 _
                            + 6.04458351609 * (10 ^ -22) * T ^ 11 _
                            + 7.85908859062 * (10 ^ -26) * P * T ^ 11 _
                            - 1.29946389764 * (10 ^ -25) * T ^ 12)
            Else
                ' P outside every gas range.
                Return (-1)
            End If
        End Function
        ''' <summary>
        ''' converted ## OK
        ''' </summary>
        ''' <param name="P">Pressure (kPa)</param>
        ''' <param name="T">temperature (K)</param>
        ''' <returns>calculate s (J/kg*K)</returns>
        Public Overrides Function EntropyGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' An invalid P or T returns -1 before the range tests.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return -1
            ' Range 1 is tested first, so the shared 60 psi bound goes to this fit. The range-3
            ' fit has the same mixed-scale coefficients as EnthalpyGas: 674.553425981 × 10^-23 is
            ' 6.74553425981 × 10^-21.
            If (P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds) Then
                'P<= 60Psi
                Return CDec(917.46300011584 _
                            - 8.18876827307824 * P _
                            - 0.0324892252259508 * P ^ 2 _
                            - 0.0000774952460280401 * P ^ 3 _
                            + 1.19381611466318 * (10 ^ -7) * P ^ 4 _
                            - 1.18653628162632 * (10 ^ -9) * P ^ 5 _
                            + 6.83675855613027 * (10 ^ -12) * P ^ 6 _
                            - 2.59422240025188 * (10 ^ -14) * P ^ 7 _
                            + 6.65809487008807 * (10 ^ -17) * P ^ 8 _
                            - 1.09029979283479 * (10 ^ -19) * P ^ 9 _
                            + 1.02730725334925 * (10 ^ -22) * P ^ 10 _
                            - 4.24337032259061 * (10 ^ -26) * P ^ 11 _
                            - 36.0690721503506 * T _
                            + 0.277802263260454 * P * T _
                            + 0.00102192846520825 * P ^ 2 * T _
                            + 0.00000169203978372886 * P ^ 3 * T _
                            + 4.2753447299872 * (10 ^ -10) * P ^ 4 * T _
                            - 3.88588465004399 * (10 ^ -13) * P ^ 5 * T _
                            - 2.30863249522523 * (10 ^ -15) * P ^ 6 * T _
                            + 3.50347086033051 * (10 ^ -18) * P ^ 7 * T _
                            - 7.95201563865667 * (10 ^ -21) * P ^ 8 * T _
                            + 1.14136107924061 * (10 ^ -23) * P ^ 9 * T _
                            - 5.93377553846919 * (10 ^ -27) * P ^ 10 * T _
                            + 0.64521859447073 * T ^ 2 _
                            - 0.0042230000986262 * P * T ^ 2 _
                            - 0.0000138627853896313 * P ^ 2 * T ^ 2 _
                            - 0.0000000187271458054402 * P ^ 3 * T ^ 2 _
                            - 2.56928550336623 * (10 ^ -12) * P ^ 4 * T ^ 2 _
                            + 7.59678000830575 * (10 ^ -15) * P ^ 5 * T ^ 2 _
                            + 7.96628397309403 * (10 ^ -18) * P ^ 6 * T ^ 2 _
                            + 1.57848469569071 * (10 ^ -21) * P ^ 7 * T ^ 2 _
                            - 7.44314740012614 * (10 ^ -24) * P ^ 8 * T ^ 2 _
                            + 1.76515858859616 * (10 ^ -27) * P ^ 9 * T ^ 2 _
                            - 0.00691768895237645 * T ^ 3 _
                            + 0.000037733205504624 * P * T ^ 3 _
                            + 0.000000108445882497049 * P ^ 2 * T ^ 3 _
                            + 1.16113499350369 * (10 ^ -10) * P ^ 3 * T ^ 3 _
                            + 9.55374235888827 * (10 ^ -16) * P ^ 4 * T ^ 3 _
                            - 4.440061450107 * (10 ^ -17) * P ^ 5 * T ^ 3 _
                            - 2.64382266251755 * (10 ^ -20) * P ^ 6 * T ^ 3 _
                            + 1.05301215396554 * (10 ^ -23) * P ^ 7 * T ^ 3 _
                            + 4.31998017369936 * (10 ^ -27) * P ^ 8 * T ^ 3 _
                            + 0.0000494051882552042 * T ^ 4 _
                            - 0.000000219245513510627 * P * T ^ 4 _
                            - 5.38582020471714 * (10 ^ -10) * P ^ 2 * T ^ 4 _
                            - 4.37869962898334 * (10 ^ -13) * P ^ 3 * T ^ 4 _
                            + 4.76924178804032 * (10 ^ -17) * P ^ 4 * T ^ 4 _
                            + 1.34178258616339 * (10 ^ -19) * P ^ 5 * T ^ 4 _
                            + 2.73675526854777 * (10 ^ -23) * P ^ 6 * T ^ 4 _
                            - 1.47916443668423 * (10 ^ -26) * P ^ 7 * T ^ 4 _
                            - 2.46798952143651 * (10 ^ -7) * T ^ 5 _
                            + 8.64582240839965 * (10 ^ -10) * P * T ^ 5 _
                            + 1.75837912662464 * (10 ^ -12) * P ^ 2 * T ^ 5 _
                            + 1.01908554158402 * (10 ^ -15) * P ^ 3 * T ^ 5 _
                            - 2.05533713466093 * (10 ^ -19) * P ^ 4 * T ^ 5 _
                            - 1.92787688870799 * (10 ^ -22) * P ^ 5 * T ^ 5 _
                            - 1.61217711762271 * (10 ^ -27) * P ^ 6 * T ^ 5 _
                            + 8.79918490347285 * (10 ^ -10) * T ^ 6 _
                            - 2.33992948263592 * (10 ^ -12) * P * T ^ 6 _
                            - 3.76655470756885 * (10 ^ -15) * P ^ 2 * T ^ 6 _
                            - 1.40908403664401 * (10 ^ -18) * P ^ 3 * T ^ 6 _
                            + 3.49045418451823 * (10 ^ -22) * P ^ 4 * T ^ 6 _
                            + 1.0207834196394 * (10 ^ -25) * P ^ 5 * T ^ 6 _
                            - 2.23900626698075 * (10 ^ -12) * T ^ 7 _
                            + 4.28344659020667 * (10 ^ -15) * P * T ^ 7 _
                            + 5.09139152228545 * (10 ^ -18) * P ^ 2 * T ^ 7 _
                            + 1.0324452467549 * (10 ^ -21) * P ^ 3 * T ^ 7 _
                            - 2.16397356766522 * (10 ^ -25) * P ^ 4 * T ^ 7 _
                            + 3.98460804822581 * (10 ^ -15) * T ^ 8 _
                            - 5.06286570772239 * (10 ^ -18) * P * T ^ 8 _
                            - 3.92757410601431 * (10 ^ -21) * P ^ 2 * T ^ 8 _
                            - 2.91521453883985 * (10 ^ -25) * P ^ 3 * T ^ 8 _
                            - 4.72295680635615 * (10 ^ -18) * T ^ 9 _
                            + 3.47681102455199 * (10 ^ -21) * P * T ^ 9 _
                            + 1.31142182174224 * (10 ^ -24) * P ^ 2 * T ^ 9 _
                            + 3.35539791822355 * (10 ^ -21) * T ^ 10 _
                            - 1.04819941511931 * (10 ^ -24) * P * T ^ 10 _
                            - 1.08231153812517 * (10 ^ -24) * T ^ 11)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                '60Psi 
                Return CDec(-15.5426611009 _
                            - 0.0341325077918 * P _
                            - 0.0000175007820245 * P ^ 2 _
                            - 9.55951255461 * (10 ^ -9) * P ^ 3 _
                            + 2.68092729661 * (10 ^ -12) * P ^ 4 _
                            - 2.07830406908 * (10 ^ -15) * P ^ 5 _
                            + 7.45546856935 * (10 ^ -19) * P ^ 6 _
                            - 1.54952838567 * (10 ^ -22) * P ^ 7 _
                            + 1.40218338128 * (10 ^ -26) * P ^ 8 _
                            + 0.378962783132 * T _
                            + 0.000597830355314 * P * T _
                            + 315.307896331 * (10 ^ -9) * P ^ 2 * T _
                            + 7.20367633597 * (10 ^ -11) * P ^ 3 * T _
                            + 7.51496085656 * (10 ^ -15) * P ^ 4 * T _
                            + 4.61876912911 * (10 ^ -19) * P ^ 5 * T _
                            - 5.58433549892 * (10 ^ -23) * P ^ 6 * T _
                            + 4.17004439374 * (10 ^ -27) * P ^ 7 * T _
                            - 0.003615081956 * T ^ 2 _
                            - 0.00000472981480655 * P * T ^ 2 _
                            - 0.00000000202276610905 * P ^ 2 * T ^ 2 _
                            - 3.61128280175 * (10 ^ -13) * P ^ 3 * T ^ 2 _
                            - 2.83120137894 * (10 ^ -17) * P ^ 4 * T ^ 2 _
                            - 5.493732277440001 * (10 ^ -22) * P ^ 5 * T ^ 2 _
                            + 2.65660082111 * (10 ^ -26) * P ^ 6 * T ^ 2 _
                            + 0.0000198801124275 * T ^ 3 _
                            + 0.0000000207378907984 * P * T ^ 3 _
                            + 6.88584012709 * (10 ^ -12) * P ^ 2 * T ^ 3 _
                            + 9.01227467415 * (10 ^ -16) * P ^ 3 * T ^ 3 _
                            + 4.43111210915 * (10 ^ -20) * P ^ 4 * T ^ 3 _
                            + 2.06780740905 * (10 ^ -25) * P ^ 5 * T ^ 3 _
                            - 0.0000000677632013865 * T ^ 4 _
                            - 0.000000000054257612991 * P * T ^ 4 _
                            - 1.31067521662 * (10 ^ -14) * P ^ 2 * T ^ 4 _
                            - 1.11140758762 * (10 ^ -18) * P ^ 3 * T ^ 4 _
                            - 2.48915109 * (10 ^ -23) * P ^ 4 * T ^ 4 _
                            + 1.46428115273 * (10 ^ -10) * T ^ 5 _
                            + 8.45815237626 * (10 ^ -14) * P * T ^ 5 _
                            + 1.32069174804 * (10 ^ -17) * P ^ 2 * T ^ 5 _
                            + 5.39647753431 * (10 ^ -22) * P ^ 3 * T ^ 5 _
                            - 1.95801052742 * (10 ^ -13) * T ^ 6 _
                            - 7.26747717934 * (10 ^ -17) * P * T ^ 6 _
                            - 5.49470736412 * (10 ^ -21) * P ^ 2 * T ^ 6 _
                            + 1.48103941086 * (10 ^ -16) * T ^ 7 _
                            + 2.65317364642 * (10 ^ -20) * P * T ^ 7 _
                            - 4.85143566314 * (10 ^ -20) * T ^ 8)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                '295Psi
                Return CDec(-15393.1708456 _
                            - 5.07256792834 * P _
                            + 0.000465054862052 * P ^ 2 _
                            - 8.19006782582 * (10 ^ -7) * P ^ 3 _
                            - 1.21408884403 * (10 ^ -9) * P ^ 4 _
                            - 1.08130962938 * (10 ^ -13) * P ^ 5 _
                            - 9.40675307131 * (10 ^ -17) * P ^ 6 _
                            - 2.22489863071 * (10 ^ -20) * P ^ 7 _
                            + 1.71912711632 * (10 ^ -23) * P ^ 8 _
                            + 7.2396361319 * (10 ^ -27) * P ^ 9 _
                            - 3.95719441481 * (10 ^ -31) * P ^ 10 _
                            - 1.35073371219 * (10 ^ -33) * P ^ 11 _
                            + 2.34814075546 * (10 ^ -37) * P ^ 12 _
                            + 436.664977384 * T _
                            + 0.0509379507855 * P * T _
                            + 0.0000455709020149 * P ^ 2 * T _
                            + 2.63631757527 * (10 ^ -8) * P ^ 3 * T _
                            + 1.80883154066 * (10 ^ -11) * P ^ 4 * T _
                            + 8.86266291609 * (10 ^ -15) * P ^ 5 * T _
                            + 1.2820898291 * (10 ^ -18) * P ^ 6 * T _
                            - 7.27995472289 * (10 ^ -22) * P ^ 7 * T _
                            - 4.15850926334 * (10 ^ -25) * P ^ 8 * T _
                            - 7.9503971152 * (10 ^ -30) * P ^ 9 * T _
                            + 7.18770236673 * (10 ^ -32) * P ^ 10 * T _
                            - 1.12315542782 * (10 ^ -35) * P ^ 11 * T _
                            - 5.11272491104 * T ^ 2 _
                            - 0.000723744319918 * P * T ^ 2 _
                            - 5.33060528712 * (10 ^ -7) * P ^ 2 * T ^ 2 _
                            - 4.20740994887 * (10 ^ -10) * P ^ 3 * T ^ 2 _
                            - 2.50380324031 * (10 ^ -13) * P ^ 4 * T ^ 2 _
                            - 6.98643975618 * (10 ^ -17) * P ^ 5 * T ^ 2 _
                            + 674.553425981 * (10 ^ -23) * P ^ 6 * T ^ 2 _
                            + 1.12712806747 * (10 ^ -23) * P ^ 7 * T ^ 2 _
                            + 1.40317610861 * (10 ^ -27) * P ^ 8 * T ^ 2 _
                            - 1.8013072741 * (10 ^ -30) * P ^ 9 * T ^ 2 _
                            + 2.41595299849 * (10 ^ -34) * P ^ 10 * T ^ 2 _
                            + 0.0363479207333 * T ^ 3 _
                            + 0.00000578877386727 * P * T ^ 3 _
                            + 4.64643993488 * (10 ^ -9) * P ^ 2 * T ^ 3 _
                            + 3.85071009653 * (10 ^ -12) * P ^ 3 * T ^ 3 _
                            + 1.6137611636 * (10 ^ -15) * P ^ 4 * T ^ 3 _
                            + 1.48255501602 * (10 ^ -19) * P ^ 5 * T ^ 3 _
                            - 1.51373741863 * (10 ^ -22) * P ^ 6 * T ^ 3 _
                            - 3.96075314069 * (10 ^ -26) * P ^ 7 * T ^ 3 _
                            + 2.50077935487 * (10 ^ -29) * P ^ 8 * T ^ 3 _
                            - 2.83959616798 * (10 ^ -33) * P ^ 9 * T ^ 3 _
                            - 0.000174459086782 * T ^ 4 _
                            - 0.0000000325927843483 * P * T ^ 4 _
                            - 3.031095192859999 * (10 ^ -11) * P ^ 2 * T ^ 4 _
                            - 2.03963484291 * (10 ^ -14) * P ^ 3 * T ^ 4 _
                            - 4.89724420522 * (10 ^ -18) * P ^ 4 * T ^ 4 _
                            + 8.95319913562 * (10 ^ -22) * P ^ 5 * T ^ 4 _
                            + 5.51189217467 * (10 ^ -25) * P ^ 6 * T ^ 4 _
                            - 2.0749077768 * (10 ^ -28) * P ^ 7 * T ^ 4 _
                            + 1.93511291759 * (10 ^ -32) * P ^ 8 * T ^ 4 _
                            + 0.000000597893641908 * T ^ 5 _
                            + 1.44456111334 * (10 ^ -10) * P * T ^ 5 _
                            + 1.3486013060599999 * (10 ^ -13) * P ^ 2 * T ^ 5 _
                            + 6.14564388317 * (10 ^ -17) * P ^ 3 * T ^ 5 _
                            + 2.90208622981 * (10 ^ -21) * P ^ 4 * T ^ 5 _
                            - 4.26456096543 * (10 ^ -24) * P ^ 5 * T ^ 5 _
                            + 9.95527959679 * (10 ^ -28) * P ^ 6 * T ^ 5 _
                            - 7.10545995332 * (10 ^ -32) * P ^ 7 * T ^ 5 _
                            - 0.00000000151912587813 * T ^ 6 _
                            - 4.98691322578 * (10 ^ -13) * P * T ^ 6 _
                            - 3.8125046320300003 * (10 ^ -16) * P ^ 2 * T ^ 6 _
                            - 9.10132174479 * (10 ^ -20) * P ^ 3 * T ^ 6 _
                            + 1.47095224661 * (10 ^ -23) * P ^ 4 * T ^ 6 _
                            - 2.10273512952 * (10 ^ -27) * P ^ 5 * T ^ 6 _
                            + 8.08160558032 * (10 ^ -32) * P ^ 6 * T ^ 6 _
                            + 0.00000000000294339259115 * T ^ 7 _
                            + 1.2355483503 * (10 ^ -15) * P * T ^ 7 _
                            + 6.300379224640001 * (10 ^ -19) * P ^ 2 * T ^ 7 _
                            + 3.58295909857 * (10 ^ -23) * P ^ 3 * T ^ 7 _
                            - 9.51108139576 * (10 ^ -28) * P ^ 4 * T ^ 7 _
                            + 2.56050747228 * (10 ^ -31) * P ^ 5 * T ^ 7 _
                            - 4.39860217627 * (10 ^ -15) * T ^ 8 _
                            - 1.99355024698 * (10 ^ -18) * P * T ^ 8 _
                            - 5.36745958972 * (10 ^ -22) * P ^ 2 * T ^ 8 _
                            - 1.52047470449 * (10 ^ -26) * P ^ 3 * T ^ 8 _
                            - 5.54654068877 * (10 ^ -31) * P ^ 4 * T ^ 8 _
                            + 4.93460650337 * (10 ^ -18) * T ^ 9 _
                            + 1.89560828489 * (10 ^ -21) * P * T ^ 9 _
                            + 2.60913550026 * (10 ^ -25) * P ^ 2 * T ^ 9 _
                            + 4.49821740358 * (10 ^ -30) * P ^ 3 * T ^ 9 _
                            - 3.82972736073 * (10 ^ -21) * T ^ 10 _
                            - 1.00062760552 * (10 ^ -24) * P * T ^ 10 _
                            - 5.7921291237 * (10 ^ -29) * P ^ 2 * T ^ 10 _
                            + 1.80400116083 * (10 ^ -24) * T ^ 11 _
                            + 2.2948325795 * (10 ^ -28) * P * T ^ 11 _
                            - 3.85631629047 * (10 ^ -28) * T ^ 12)
            Else
                ' P outside every gas range.
                Return (-1)
            End If
        End Function
        ''' <summary>
        ''' converted ## OK
        ''' </summary>
        ''' <param name="P">Pressure (kPa)</param>
        ''' <param name="T">Temperature (K)</param>
        ''' <returns>return the value of K</returns>
        Public Overrides Function KFactorGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' An invalid P or T returns -1 before the range tests.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return -1
            ' The range-3 fit goes up to T^14. At T = 300, 300^14 is about 4.8 × 10^34, beyond the
            ' roughly 7.9 × 10^28 limit of Decimal. The terms must stay in Double, with only the
            ' final sum converted by CDec. Coefficients written with more than about 17
            ' significant digits, such as 2.35251570310366857342224677870324, are Double literals,
            ' so the extra digits are dropped at compile time.
            If (P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds) Then
                'P<= 60Psi
                Return CDec(1.5481701962916 _
                            + 0.0016221400652089 * P _
                            + 0.00000042543006092 * P ^ 2 _
                            + 7.73221816586027 * (10 ^ -11) * P ^ 3 _
                            - 0.00334627009141588 * T _
                            - 0.000009089813466159644 * P * T _
                            - 0.0000000013910606691071146 * P ^ 2 * T _
                            + 9.479199985903716 * (10 ^ -6) * T ^ 2 _
                            + 1.3221662395362686 * (10 ^ -8) * P * T ^ 2 _
                            - 1.0010698383813368 * (10 ^ -8) * T ^ 3)
            ElseIf (P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds) Then
                '60Psi < P <= 295Psi
                Return CDec(58.6748660720748 _
                            + 0.1035611911115087 * P _
                            + 0.00006217702978855149 * P ^ 2 _
                            + 0.00000001657232801123117 * P ^ 3 _
                            + 2.41992717572258 * (10 ^ -12) * P ^ 4 _
                            + 1.5269786538665247 * (10 ^ -17) * P ^ 5 _
                            + 2.9714313876702414 * (10 ^ -20) * P ^ 6 _
                            - 7.152060260523791 * (10 ^ -26) * P ^ 7 _
                            - 1.1660707695562487 * T _
                            - 0.0017016514260157912 * P * T _
                            - 0.0000008256763031974237 * P ^ 2 * T _
                            - 1.753582682919367 * (10 ^ -10) * P ^ 3 * T _
                            - 1.669560451782711 * (10 ^ -14) * P ^ 4 * T _
                            - 5.495433486412918 * (10 ^ -19) * P ^ 5 * T _
                            - 7.713784256145142 * (10 ^ -23) * P ^ 6 * T _
                            + 1.0001151065036403 * (10 ^ -2) * T ^ 2 _
                            + 1.1580823902583218 * (10 ^ -5) * P * T ^ 2 _
                            + 4.369382283710348 * (10 ^ -9) * P ^ 2 * T ^ 2 _
                            + 6.789293751628848 * (10 ^ -13) * P ^ 3 * T ^ 2 _
                            + 4.1234359337318565 * (10 ^ -17) * P ^ 4 * T ^ 2 _
                            + 1.347633010668157 * (10 ^ -21) * P ^ 5 * T ^ 2 _
                            - 4.703012419790577 * (10 ^ -5) * T ^ 3 _
                            - 4.171329136614446 * (10 ^ -8) * P * T ^ 3 _
                            - 1.146947617940342 * (10 ^ -11) * P ^ 2 * T ^ 3 _
                            - 1.1544338643363824 * (10 ^ -15) * P ^ 3 * T ^ 3 _
                            - 3.7154528485810807 * (10 ^ -20) * P ^ 4 * T ^ 3 _
                            + 1.3096416000736652 * (10 ^ -7) * T ^ 4 _
                            + 8.376861752220307 * (10 ^ -11) * P * T ^ 4 _
                            + 1.491463716418779 * (10 ^ -14) * P ^ 2 * T ^ 4 _
                            + 7.380747348915436 * (10 ^ -19) * P ^ 3 * T ^ 4 _
                            - 2.16047459988322 * (10 ^ -10) * T ^ 5 _
                            - 8.886085931900611 * (10 ^ -14) * P * T ^ 5 _
                            - 7.698275921154321 * (10 ^ -18) * P ^ 2 * T ^ 5 _
                            + 1.955758227413913 * (10 ^ -13) * T ^ 6 _
                            + 3.8897952128292944 * (10 ^ -17) * P * T ^ 6 _
                            - 7.49778961258332 * (10 ^ -17) * T ^ 7)
            ElseIf (P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds) Then
                '295Psi < P <= 430Psi
                Return CDec(123025.25277085305 _
                            - 55.171659080699264 * P _
                            + 0.07304007514752617 * P ^ 2 _
                            + 0.00003648468427950104 * P ^ 3 _
                            + 5.519941021667383 * (10 ^ -9) * P ^ 4 _
                            - 4.399243473104972 * (10 ^ -13) * P ^ 5 _
                            - 3.810747690169758 * (10 ^ -17) * P ^ 6 _
                            + 1.374485262771612 * (10 ^ -19) * P ^ 7 _
                            + 6.858110137368467 * (10 ^ -23) * P ^ 8 _
                            + 1.1288217700196964 * (10 ^ -26) * P ^ 9 _
                            - 1.9805506017698347 * (10 ^ -30) * P ^ 10 _
                            + 1.1137404893791857 * (10 ^ -34) * P ^ 11 _
                            + 1.606354437086347 * (10 ^ -36) * P ^ 12 _
                            + 8.394230802144012 * (10 ^ -40) * P ^ 13 _
                            - 3.0956888107774442 * (10 ^ -43) * P ^ 14 _
                            - 2474.810672318411 * T _
                            + 0.50021577458173 * P * T _
                            - 0.001855772129311739 * P ^ 2 * T _
                            - 0.0000006397152427797545 * P ^ 3 * T _
                            - 7.78649588099176 * (10 ^ -11) * P ^ 4 * T _
                            - 4.803424113967425 * (10 ^ -16) * P ^ 5 * T _
                            - 3.7280806025506815 * (10 ^ -18) * P ^ 6 * T _
                            - 3.22322932283253 * (10 ^ -21) * P ^ 7 * T _
                            - 9.35719964995614 * (10 ^ -25) * P ^ 8 * T _
                            - 8.825489943393973 * (10 ^ -29) * P ^ 9 * T _
                            - 5.361118713381888 * (10 ^ -32) * P ^ 10 * T _
                            - 8.845662929446996 * (10 ^ -35) * P ^ 11 * T _
                            - 4.567866044423569 * (10 ^ -38) * P ^ 12 * T _
                            + 1.658173568409429 * (10 ^ -41) * P ^ 13 * T _
                            + 22.10840129480081 * T ^ 2 _
                            + 0.005498749627156027 * P * T ^ 2 _
                            + 0.000017127781983195418 * P ^ 2 * T ^ 2 _
                            + 5.140355393825254 * (10 ^ -9) * P ^ 3 * T ^ 2 _
                            + 6.435231365658961 * (10 ^ -13) * P ^ 4 * T ^ 2 _
                            + 6.876869840224576 * (10 ^ -17) * P ^ 5 * T ^ 2 _
                            + 5.427596198533644 * (10 ^ -20) * P ^ 6 * T ^ 2 _
                            + 2.678706295473161 * (10 ^ -23) * P ^ 7 * T ^ 2 _
                            + 7.209684587602079 * (10 ^ -27) * P ^ 8 * T ^ 2 _
                            + 2.8079408438039606 * (10 ^ -30) * P ^ 9 * T ^ 2 _
                            + 2.35251570310366857342224677870324 * (10 ^ -33) * P ^ 10 * T ^ 2 _
                            + 1.1358699388454897 * (10 ^ -36) * P ^ 11 * T ^ 2 _
                            - 3.968803990395012 * (10 ^ -40) * P ^ 12 * T ^ 2 _
                            - 0.1269881569278427 * T ^ 3 _
                            - 0.00008466245428475251 * P * T ^ 3 _
                            - 8.595570269406917 * (10 ^ -8) * P ^ 2 * T ^ 3 _
                            - 2.371136675504124 * (10 ^ -11) * P ^ 3 * T ^ 3 _
                            - 3.573739447745318 * (10 ^ -15) * P ^ 4 * T ^ 3 _
                            - 6.787586868656153 * (10 ^ -19) * P ^ 5 * T ^ 3 _
                            - 3.2852681541483504 * (10 ^ -22) * P ^ 6 * T ^ 3 _
                            - 1.516728535156481 * (10 ^ -25) * P ^ 7 * T ^ 3 _
                            - 7.200529302501277 * (10 ^ -29) * P ^ 8 * T ^ 3 _
                            - 4.1279168052268364 * (10 ^ -32) * P ^ 9 * T ^ 3 _
                            - 1.6523072444558673 * (10 ^ -35) * P ^ 10 * T ^ 3 _
                            + 5.463872557563295 * (10 ^ -39) * P ^ 11 * T ^ 3 _
                            + 5.15030425807405 * (10 ^ -4) * T ^ 4 _
                            + 4.4963312383740667 * (10 ^ -7) * P * T ^ 4 _
                            + 2.5095388856088546 * (10 ^ -10) * P ^ 2 * T ^ 4 _
                            + 7.005278075544813 * (10 ^ -14) * P ^ 3 * T ^ 4 _
                            + 1.3409757028699792 * (10 ^ -17) * P ^ 4 * T ^ 4 _
                            + 2.996543732429616 * (10 ^ -21) * P ^ 5 * T ^ 4 _
                            + 1.5031694116847069 * (10 ^ -24) * P ^ 6 * T ^ 4 _
                            + 9.640655305067545 * (10 ^ -28) * P ^ 7 * T ^ 4 _
                            + 5.084444914898529 * (10 ^ -31) * P ^ 8 * T ^ 4 _
                            + 1.6134594807588642 * (10 ^ -34) * P ^ 9 * T ^ 4 _
                            - 4.6862855061951724 * (10 ^ -38) * P ^ 10 * T ^ 4 _
                            - 1.4148910981666648 * (10 ^ -6) * T ^ 5 _
                            - 1.154728609247936 * (10 ^ -9) * P * T ^ 5 _
                            - 4.0444481859949057 * (10 ^ -13) * P ^ 2 * T ^ 5 _
                            - 1.3177441328330278 * (10 ^ -16) * P ^ 3 * T ^ 5 _
                            - 3.1949017390380465 * (10 ^ -20) * P ^ 4 * T ^ 5 _
                            - 1.0517161566090706 * (10 ^ -23) * P ^ 5 * T ^ 5 _
                            - 7.341756999761337 * (10 ^ -27) * P ^ 6 * T ^ 5 _
                            - 4.123961319347451 * (10 ^ -30) * P ^ 7 * T ^ 5 _
                            - 1.134918668052283 * (10 ^ -33) * P ^ 8 * T ^ 5 _
                            + 2.4055324017668571 * (10 ^ -37) * P ^ 9 * T ^ 5 _
                            + 2.0912662819178922 * (10 ^ -9) * T ^ 6 _
                            + 1.0420909355473059 * (10 ^ -12) * P * T ^ 6 _
                            + 2.0512363051045903 * (10 ^ -16) * P ^ 2 * T ^ 6 _
                            + 1.189184983690008 * (10 ^ -19) * P ^ 3 * T ^ 6 _
                            + 6.255918882744221 * (10 ^ -23) * P ^ 4 * T ^ 6 _
                            + 3.778924680350119 * (10 ^ -26) * P ^ 5 * T ^ 6 _
                            + 1.9619314772800433 * (10 ^ -29) * P ^ 6 * T ^ 6 _
                            + 5.3321225668231283 * (10 ^ -33) * P ^ 7 * T ^ 6 _
                            - 4.56357930530379833058034937724258 * (10 ^ -37) * P ^ 8 * T ^ 6 _
                            + 5.155819883362755 * (10 ^ -13) * T ^ 7 _
                            + 1.770949181993886 * (10 ^ -15) * P * T ^ 7 _
                            + 5.073180500804949 * (10 ^ -19) * P ^ 2 * T ^ 7 _
                            + 2.5902753230393015 * (10 ^ -23) * P ^ 3 * T ^ 7 _
                            - 1.394743927507932 * (10 ^ -25) * P ^ 4 * T ^ 7 _
                            - 4.23115028611244 * (10 ^ -29) * P ^ 5 * T ^ 7 _
                            - 7.928648328807964 * (10 ^ -33) * P ^ 6 * T ^ 7 _
                            - 2.9663586575599362 * (10 ^ -36) * P ^ 7 * T ^ 7 _
                            - 7.942468390131043 * (10 ^ -15) * T ^ 8 _
                            - 5.0067604460643445 * (10 ^ -18) * P * T ^ 8 _
                            - 1.0040763945299346 * (10 ^ -21) * P ^ 2 * T ^ 8 _
                            - 8.813533620892845 * (10 ^ -26) * P ^ 3 * T ^ 8 _
                            - 6.623398016645422 * (10 ^ -29) * P ^ 4 * T ^ 8 _
                            - 9.510851926461723 * (10 ^ -32) * P ^ 5 * T ^ 8 _
                            + 2.4949062957510185 * (10 ^ -35) * P ^ 6 * T ^ 8 _
                            + 9.285105408423522 * (10 ^ -18) * T ^ 9 _
                            + 4.2305282996121462 * (10 ^ -22) * P * T ^ 9 _
                            + 2.1683655403630492 * (10 ^ -25) * P ^ 2 * T ^ 9 _
                            + 1.1013634122003056 * (10 ^ -27) * P ^ 3 * T ^ 9 _
                            + 8.234841997018959 * (10 ^ -31) * P ^ 4 * T ^ 9 _
                            - 6.227876967641539 * (10 ^ -35) * P ^ 5 * T ^ 9 _
                            + 1.4565661655801474 * (10 ^ -20) * T ^ 10 _
                            + 1.3670941993500658 * (10 ^ -23) * P * T ^ 10 _
                            - 1.4884641796155823 * (10 ^ -27) * P ^ 2 * T ^ 10 _
                            - 3.4401492967579405 * (10 ^ -30) * P ^ 3 * T ^ 10 _
                            - 1.1302796853143257 * (10 ^ -34) * P ^ 4 * T ^ 10 _
                            - 5.612190545106583 * (10 ^ -23) * T ^ 11 _
                            - 1.949757661177421 * (10 ^ -26) * P * T ^ 11 _
                            + 6.449649161657443 * (10 ^ -30) * P ^ 2 * T ^ 11 _
                            + 1.2465449046062181 * (10 ^ -33) * P ^ 3 * T ^ 11 _
                            + 7.064935033845098 * (10 ^ -26) * T ^ 12 _
                            + 6.675551742440483 * (10 ^ -30) * P * T ^ 12 _
                            - 3.237865123719489 * (10 ^ -33) * P ^ 2 * T ^ 12 _
                            - 4.0358005134260536 * (10 ^ -29) * T ^ 13 _
                            + 6.841267062994779 * (10 ^ -34) * P * T ^ 13 _
                            + 8.637296727438511 * (10 ^ -33) * T ^ 14)
            Else
                ' P outside every gas range.
                Return (-1)
            End If
        End Function

        ''' <summary>
        ''' converted ## OK
        ''' </summary>
        ''' <param name="P">Pressure (kPa)</param>
        ''' <param name="T">Temperature (K)</param>
        ''' <returns>calculate the viscosity</returns>
        Public Overrides Function ViscosityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' An invalid P or T returns -1 before the range tests. The doc comment gives no unit
            ' for the result.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return -1
            ' Range 1 is tested first, so the shared 60 psi bound uses this fit.
            If P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds Then
                ' Worked number for this six-term fit: with P = 200 and T = 300 the terms sum to
                ' about 8.19. The T and T² terms, +8.96 and -0.50, dominate.
                Return CDec(-0.2519919 _
                            - 0.0008908027 * P _
                            + 0.000000249596 * P ^ 2 _
                            + 0.02988102 * T _
                            + 0.000002482654 * P * T _
                            - 0.000005598586 * T ^ 2)
            ElseIf P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds Then
                ' Used for P above 60 psi up to and including 295 psi. The value at 60 psi belongs
                ' to range 1.
                Return CDec(0.3590574 _
                            + 0.001594029 * P _
                            + 0.000001810834 * P ^ 2 _
                            + 2.010802 * (10 ^ -10) * P ^ 3 _
                            - 1.307062 * (10 ^ -15) * P ^ 4 _
                            + 0.01643916 * T _
                            - 0.00001869455 * P * T _
                            - 0.000000008829321 * P ^ 2 * T _
                            - 4.342693 * (10 ^ -13) * P ^ 3 * T _
                            + 0.00007202344 * T ^ 2 _
                            + 6.3087369999999997 * (10 ^ -8) * P * T ^ 2 _
                            + 1.084506 * (10 ^ -11) * P ^ 2 * T ^ 2 _
                            - 1.727931 * (10 ^ -7) * T ^ 3 _
                            - 6.33817 * (10 ^ -11) * P * T ^ 3 _
                            + 1.328761 * (10 ^ -10) * T ^ 4)
            ElseIf P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds Then
                ' Used for P above 295 psi up to and including 430 psi. The constant 33.9 and the
                ' -0.908·T term, about -272 at T = 300, largely cancel.
                Return CDec(33.90804 _
                            + 0.1100923 * P _
                            + 0.00002001436 * P ^ 2 _
                            + 8.77784 * (10 ^ -9) * P ^ 3 _
                            - 4.355195 * (10 ^ -13) * P ^ 4 _
                            + 1.0544739999999999 * (10 ^ -16) * P ^ 5 _
                            - 4.0829769999999995 * (10 ^ -21) * P ^ 6 _
                            - 0.9075775 * T _
                            - 0.001296448 * P * T _
                            - 2.776204 * (10 ^ -7) * P ^ 2 * T _
                            - 4.4097569999999995 * (10 ^ -11) * P ^ 3 * T _
                            - 7.512233 * (10 ^ -16) * P ^ 4 * T _
                            - 9.286744 * (10 ^ -20) * P ^ 5 * T _
                            + 0.007763382 * T ^ 2 _
                            + 6.469707 * (10 ^ -6) * P * T ^ 2 _
                            + 1.119762 * (10 ^ -9) * P ^ 2 * T ^ 2 _
                            + 9.354832 * (10 ^ -14) * P ^ 3 * T ^ 2 _
                            + 1.815988 * (10 ^ -18) * P ^ 4 * T ^ 2 _
                            - 0.00003074905 * T ^ 3 _
                            - 0.00000001623869 * P * T ^ 3 _
                            - 1.8820809999999998 * (10 ^ -12) * P ^ 2 * T ^ 3 _
                            - 7.172169 * (10 ^ -17) * P ^ 3 * T ^ 3 _
                            + 6.44434 * (10 ^ -8) * T ^ 4 _
                            + 2.0207500000000002 * (10 ^ -11) * P * T ^ 4 _
                            + 1.1537780000000001 * (10 ^ -15) * P ^ 2 * T ^ 4 _
                            - 6.911892 * (10 ^ -11) * T ^ 5 _
                            - 9.932882 * (10 ^ -15) * P * T ^ 5 _
                            + 2.992171 * (10 ^ -14) * T ^ 6)
            Else
                ' P outside every gas range.
                Return (-1)
            End If
        End Function

        ' LIQUID ###################################################################

        Public Overrides Function GetDeltaP_Liquid() As Decimal()

            ' Pressures in psi, strictly ascending, 63 entries. The list has 5.5 and 7, which the
            ' gas list lacks, so the two lists are not interchangeable and their indexes do not
            ' line up.
            Return {2.5D, _
                    3, _
                    3.5D, _
                    4, _
                    4.5D, _
                    5, _
                    5.5D, _
                    6, _
                    6.5D, _
                    7, _
                    7.5D, _
                    8.75D, _
                    10, _
                    12.5D, _
                    15, _
                    17.5D, _
                    20, _
                    25, _
                    30, _
                    35, _
                    40, _
                    45, _
                    50, _
                    55, _
                    60, _
                    65, _
                    70, _
                    75, _
                    80, _
                    85, _
                    90, _
                    95, _
                    100, _
                    105, _
                    110, _
                    115, _
                    120, _
                    125, _
                    130, _
                    135, _
                    140, _
                    145, _
                    150, _
                    155, _
                    160, _
                    170, _
                    180, _
                    190, _
                    200, _
                    210, _
                    220, _
                    235, _
                    250, _
                    265, _
                    280, _
                    295, _
                    310, _
                    330, _
                    350, _
                    370, _
                    390, _
                    410, _
                    430}
        End Function

        ''' <summary>
        ''' 63 entries, the same count as GetDeltaP_Liquid, non-decreasing from 12 to 140.
        ''' </summary>
        Public Overrides Function GetDeltaT_Liquid() As Decimal()
            ' Read side by side with GetDeltaP_Liquid, 2.5 psi lines up with 12, 60 psi with 75
            ' and 430 psi with 140. These are all smaller than the gas values at the same
            ' pressures, so the gas and liquid lists cannot be swapped. The extra liquid
            ' pressures, 5.5 and 7 psi, both pair with 22. From 7 psi upward the liquid index is
            ' two higher than the gas index for the same pressure, so each phase's pair of lists
            ' has to be indexed on its own.
            Return {12, _
                    12, _
                    12, _
                    12, _
                    22, _
                    22, _
                    22, _
                    22, _
                    22, _
                    22, _
                    30, _
                    30, _
                    34, _
                    38, _
                    42, _
                    44, _
                    48, _
                    52, _
                    52, _
                    60, _
                    63, _
                    66, _
                    69, _
                    72, _
                    75, _
                    75, _
                    76, _
                    80, _
                    80, _
                    84, _
                    84, _
                    88, _
                    88, _
                    88, _
                    92, _
                    92, _
                    92, _
                    96, _
                    96, _
                    96, _
                    100, _
                    100, _
                    100, _
                    104, _
                    104, _
                    104, _
                    108, _
                    108, _
                    112, _
                    112, _
                    116, _
                    116, _
                    120, _
                    120, _
                    124, _
                    124, _
                    128, _
                    128, _
                    132, _
                    136, _
                    136, _
                    140, _
                    140}
        End Function


        ''' <summary>
        ''' converted ## OK untested
        ''' </summary>
        ''' <param name="T">Temperature (K)</param>
        ''' <returns>(kPa)</returns>
        Public Overrides Function PSatLiquid(ByVal T As Decimal) As Decimal
            ' An invalid T gives -1. T is not checked against LiquidTMin or LiquidTMax.
            If (Not Util.IsValidNumber(T)) Then Return -1
            ' Like PSatGas, this fit takes degrees Celsius, not kelvin.
            T = Util.KelvinToCelcius(T)
            ' This degree-7 fit does not match the degree-8 gas fit exactly. At 0 °C it gives
            ' 474.16 kPa against 474.47 kPa from PSatGas, and at -20 °C about 244.36 kPa against
            ' 244.52 kPa.
            Return CDec(474.1570572 _
                       + 14.48107258 * CDbl(T) _
                       + 0.1647727418 * CDbl(T) ^ 2 _
                       + 0.0007766055032 * CDbl(T) ^ 3 _
                       + 7.519454947 * (10 ^ -7) * CDbl(T) ^ 4 _
                       - 1.047658378 * (10 ^ -9) * CDbl(T) ^ 5 _
                       + 4.661885158 * (10 ^ -11) * CDbl(T) ^ 6 _
                       + 2.918783082 * (10 ^ -13) * CDbl(T) ^ 7)
        End Function


        ''' <summary>
        ''' converted ## OK
        ''' </summary>
        ''' <param name="P"> pressure (kPa)</param>
        ''' <param name="T"> temperature (K)</param>
        ''' <returns>calculate the liquid conductivity (W/m K)</returns>
        Public Overrides Function ConductivityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' An invalid P or T returns -1.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return -1
            ' Both bounds are inclusive, so P equal to 2.5 or 430 psi is accepted. Only P is
            ' range-checked. T is used as given.
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return -1
            ' The terms cancel strongly. At P = 500, T = 250 the T², T³ and T⁴ terms are about
            ' -0.898, +0.628 and -0.157, and the whole sum is about 0.1186 W/(m·K). Rounding any
            ' coefficient shifts the result by much more than its own relative size.
            Return CDec(0.145868 _
                        - 0.000008024255999998 * P _
                        - 0.0000000005913601 * P ^ 2 _
                        - 94.54954 * (10 ^ -18) * P ^ 3 _
                        - 1.402073 * (10 ^ -18) * P ^ 4 _
                        + 0.001597829 * T _
                        + 0.000000110965 * P * T _
                        + 0.000000000005025537 * P ^ 2 * T _
                        + 3.825875 * (10 ^ -17) * P ^ 3 * T _
                        - 0.00001436917 * T ^ 2 _
                        - 0.0000000004862344 * P * T ^ 2 _
                        - 0.0000000000000110102 * P ^ 2 * T ^ 2 _
                        + 0.00000004017063 * T ^ 3 _
                        + 7.342485 * (10 ^ -13) * P * T ^ 3 _
                        - 4.012477999999999 * (10 ^ -11) * T ^ 4)
        End Function
        ''' <summary>
        ''' converted ## ok 
        ''' </summary>
        ''' <param name="P">Pressure (kPa)</param>
        ''' <param name="T">Temperature (K)</param>
        ''' <returns> kg/m³</returns>
        Public Overrides Function DensityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' An invalid P or T returns -1.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return -1
            ' Inclusive bounds, P only. Same rule as the other liquid methods.
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return -1
            ' The constant 3550.7 and -59.07·T, about -14,770 at T = 250, are far larger than the
            ' density that remains, so the coefficients must be kept to all their digits.
            Return CDec(3550.686 _
                          + 0.2908586 * P _
                          + 0.00003216894 * P ^ 2 _
                          + 3.594003 * (10 ^ -10) * P ^ 3 _
                          + 1.045178 * (10 ^ -13) * P ^ 4 _
                          + 1.530505 * (10 ^ -18) * P ^ 5 _
                          - 59.07447 * T _
                          - 0.005147463 * P * T _
                          - 0.0000004068111 * P ^ 2 * T _
                          - 5.778974 * (10 ^ -12) * P ^ 3 * T _
                          - 4.994697000000001 * (10 ^ -16) * P ^ 4 * T _
                          + 0.4918817 * T ^ 2 _
                          + 0.00003404846 * P * T ^ 2 _
                          + 0.000000001728397 * P ^ 2 * T ^ 2 _
                          + 1.888104 * (10 ^ -14) * P ^ 3 * T ^ 2 _
                          - 0.002076757 * T ^ 3 _
                          - 0.00000009968061 * P * T ^ 3 _
                          - 0.000000000002475086 * P ^ 2 * T ^ 3 _
                          + 0.000004376021 * T ^ 4 _
                          + 1.093219 * (10 ^ -10) * P * T ^ 4 _
                          - 0.000000003697842 * T ^ 5)
        End Function
        ''' <summary>
        ''' check liquid
        ''' converted ## OK
        ''' </summary>
        ''' <param name="P">Pressure (kPa)</param>
        ''' <param name="T">Temperature (K)</param>
        ''' <returns>calculate the enthalpy (J/kg)</returns>
        Public Overrides Function EnthalpyLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' An invalid P or T returns -1.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return -1
            ' Inclusive bounds, P only.
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return -1
            ' The fit goes up to P^11 and T^11 in Double. At P = 2900, P^11 is about 1.2 × 10^38,
            ' beyond the Decimal range, so this expression cannot be rewritten in Decimal
            ' arithmetic. The constant -234,666 and the 10,078·T term, about 2.5 × 10^6 at T =
            ' 250, cancel heavily.
            Return CDec(-234666.277 _
                            + 325.2079482 * P _
                            + 0.08901833655 * P ^ 2 _
                            + 0.00001252887039 * P ^ 3 _
                            + 3.817261411 * (10 ^ -10) * P ^ 4 _
                            - 1.435473645 * (10 ^ -13) * P ^ 5 _
                            - 9.311838301 * (10 ^ -18) * P ^ 6 _
                            + 1.1606679669999999 * (10 ^ -21) * P ^ 7 _
                            + 3.81472883 * (10 ^ -25) * P ^ 8 _
                            - 1.767195793 * (10 ^ -29) * P ^ 9 _
                            + 7.151605991 * (10 ^ -34) * P ^ 10 _
                            - 1.156481423 * (10 ^ -36) * P ^ 11 _
                            + 10078.06784 * T _
                            - 13.41758319 * P * T _
                            - 0.003321559577 * P ^ 2 * T _
                            - 3.990703197 * (10 ^ -7) * P ^ 3 * T _
                            - 5.785188915 * (10 ^ -12) * P ^ 4 * T _
                            + 3.7477685150000004 * (10 ^ -15) * P ^ 5 * T _
                            + 1.253883225 * (10 ^ -19) * P ^ 6 * T _
                            - 3.751120973 * (10 ^ -23) * P ^ 7 * T _
                            - 3.74373742 * (10 ^ -27) * P ^ 8 * T _
                            + 1.692267628 * (10 ^ -31) * P ^ 9 * T _
                            + 7.517075974 * (10 ^ -35) * P ^ 10 * T _
                            - 195.443207 * T ^ 2 _
                            + 0.2485561435 * P * T ^ 2 _
                            + 0.00005480085009 * P ^ 2 * T ^ 2 _
                            + 5.484543272 * (10 ^ -9) * P ^ 3 * T ^ 2 _
                            + 6.699687478000001 * (10 ^ -15) * P ^ 4 * T ^ 2 _
                            - 3.907915383 * (10 ^ -17) * P ^ 5 * T ^ 2 _
                            - 1.135268423 * (10 ^ -22) * P ^ 6 * T ^ 2 _
                            + 3.2082102700000003 * (10 ^ -25) * P ^ 7 * T ^ 2 _
                            + 8.846165759 * (10 ^ -30) * P ^ 8 * T ^ 2 _
                            - 2.699070239 * (10 ^ -33) * P ^ 9 * T ^ 2 _
                            + 2.25580791 * T ^ 3 _
                            - 0.002721898856 * P * T ^ 3 _
                            - 5.244458319 * (10 ^ -7) * P ^ 2 * T ^ 3 _
                            - 4.243056514 * (10 ^ -11) * P ^ 3 * T ^ 3 _
                            + 3.8059405879999997 * (10 ^ -16) * P ^ 4 * T ^ 3 _
                            + 2.0461897 * (10 ^ -19) * P ^ 5 * T ^ 3 _
                            - 4.478030785 * (10 ^ -24) * P ^ 6 * T ^ 3 _
                            - 9.872999917 * (10 ^ -28) * P ^ 7 * T ^ 3 _
                            + 3.927965533 * (10 ^ -32) * P ^ 8 * T ^ 3 _
                            - 0.0172042157 * T ^ 4 _
                            + 0.00001950898072 * P * T ^ 4 _
                            + 0.000000003206830079 * P ^ 2 * T ^ 4 _
                            + 2.018706025 * (10 ^ -13) * P ^ 3 * T ^ 4 _
                            - 3.143293748 * (10 ^ -18) * P ^ 4 * T ^ 4 _
                            - 5.533903298 * (10 ^ -22) * P ^ 5 * T ^ 4 _
                            + 2.002611815 * (10 ^ -26) * P ^ 6 * T ^ 4 _
                            + 4.958600256 * (10 ^ -31) * P ^ 7 * T ^ 4 _
                            + 0.00009097239396 * T ^ 5 _
                            - 0.00000009560473051 * P * T ^ 5 _
                            - 1.298732117 * (10 ^ -11) * P ^ 2 * T ^ 5 _
                            - 6.041781174 * (10 ^ -16) * P ^ 3 * T ^ 5 _
                            + 1.091624627 * (10 ^ -20) * P ^ 4 * T ^ 5 _
                            + 7.034448958 * (10 ^ -25) * P ^ 5 * T ^ 5 _
                            - 2.070769331 * (10 ^ -29) * P ^ 6 * T ^ 5 _
                            - 3.40059803 * (10 ^ -7) * T ^ 6 _
                            + 3.243283048 * (10 ^ -10) * P * T ^ 6 _
                            + 3.482317551 * (10 ^ -14) * P ^ 2 * T ^ 6 _
                            + 1.110098841 * (10 ^ -18) * P ^ 3 * T ^ 6 _
                            - 1.790711102 * (10 ^ -23) * P ^ 4 * T ^ 6 _
                            - 3.153962487 * (10 ^ -28) * P ^ 5 * T ^ 6 _
                            + 8.977849586 * (10 ^ -10) * T ^ 7 _
                            - 7.518565805 * (10 ^ -13) * P * T ^ 7 _
                            - 5.95939033 * (10 ^ -17) * P ^ 2 * T ^ 7 _
                            - 1.144913093 * (10 ^ -21) * P ^ 3 * T ^ 7 _
                            + 1.1336613090000001 * (10 ^ -26) * P ^ 4 * T ^ 7 _
                            - 1.638777416 * (10 ^ -12) * T ^ 8 _
                            + 1.139547394 * (10 ^ -15) * P * T ^ 8 _
                            + 5.905375011 * (10 ^ -20) * P ^ 2 * T ^ 8 _
                            + 5.079803073 * (10 ^ -25) * P ^ 3 * T ^ 8 _
                            + 1.967257009 * (10 ^ -15) * T ^ 9 _
                            - 1.019396226 * (10 ^ -18) * P * T ^ 9 _
                            - 2.581632288 * (10 ^ -23) * P ^ 2 * T ^ 9 _
                            - 1.39570476 * (10 ^ -18) * T ^ 10 _
                            + 4.086106091 * (10 ^ -22) * P * T ^ 10 _
                            + 4.425763338 * (10 ^ -22) * T ^ 11)
        End Function

        ''' <summary>
        ''' Liquid viscosity, P in kPa and T in kelvin as in the other liquid methods. The code does
        ''' not state the unit of the result.
        ''' </summary>
        Public Overrides Function ViscosityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' An invalid P or T returns -1.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return -1
            ' Inclusive bounds, P only.
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then Return -1
            ' The constant 7812.5 and -119.09·T, about -29,800 at T = 250, cancel against the
            ' higher T terms, so the result depends on every coefficient digit.
            Return CDec(7812.451 _
                        + 0.05651414 * P _
                        - 0.000003632594 * P ^ 2 _
                        - 8.568668 * (10 ^ -11) * P ^ 3 _
                        - 5.222278 * (10 ^ -15) * P ^ 4 _
                        - 1.800544 * (10 ^ -18) * P ^ 5 _
                        - 119.0884 * T _
                        - 0.0007685459 * P * T _
                        + 0.00000005011756 * P ^ 2 * T _
                        + 8.740479 * (10 ^ -13) * P ^ 3 * T _
                        + 8.696465 * (10 ^ -17) * P ^ 4 * T _
                        + 0.7754906 * T ^ 2 _
                        + 0.000004074071 * P * T ^ 2 _
                        - 2.267373 * (10 ^ -10) * P ^ 2 * T ^ 2 _
                        - 3.064807 * (10 ^ -15) * P ^ 3 * T ^ 2 _
                        - 0.00261659 * T ^ 3 _
                        - 0.000000009620194 * P * T ^ 3 _
                        + 3.423462 * (10 ^ -13) * P ^ 2 * T ^ 3 _
                        + 0.0000045107 * T ^ 4 _
                        + 8.498632999999999 * (10 ^ -12) * P * T ^ 4 _
                        - 0.000000003158607 * T ^ 5)
        End Function
        Public Overrides Function EntropyLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            Return (-1)
        End Function

    End Class
End Namespace
