' Supplies fixed curve-fit property values for one refrigerant as a subclass of
' ARefrigerantBestFit. Callers reach it through one shared instance that Calculate creates on
' first use. Each two-argument gas function first rejects any P or T that Util.IsValidNumber
' refuses. It then tests P against GasValidityRange1, 2 and 3 in that order and evaluates the
' first matching band's polynomial in P and T, returning Decimal.MaxValue when no band holds P.
' The liquid functions take the same path with the single LiquidValidityRange. The saturation
' functions take only T, convert it with Util.KelvinToCelcius and evaluate a one-variable
' polynomial.
Imports System.Math

Namespace BestFit

    ''' <summary>
    ''' Overrides ARefrigerantBestFit's members with constants, pressure bands and polynomial
    ''' coefficients. Apart from the shared instance field nothing here holds state, so the one
    ''' object returned by Calculate can serve every caller. Because the constructor is private,
    ''' code outside the class can only get an object through Calculate.
    ''' </summary>
    Public Class R245fa
        Inherits ARefrigerantBestFit

#Region " Members "

        ''' <summary>
        ''' Holds the single instance handed out by Calculate. It is Nothing until the first call,
        ''' and nothing in this class resets it afterwards.
        ''' </summary>
        Private Shared mObjInstance As R245fa

#End Region

#Region " Constants "

        ''' <summary>
        ''' Fixed Decimal literal. None of the property calculations in this class reads it.
        ''' </summary>
        Public Overrides ReadOnly Property MolarMass As Decimal
            Get
                Return 134.04794D
            End Get
        End Property

        ''' <summary>
        ''' Upper gas temperature limit, the same figure as LiquidTMax. No gas function below
        ''' compares T with GasTMin or GasTMax, so keeping T inside them is left to whatever reads
        ''' these properties.
        ''' </summary>
        Public Overrides ReadOnly Property GasTMax As Decimal
            Get
                Return 398.349D
            End Get
        End Property

        ''' <summary>
        ''' Gas lower limit 251.05 sits 0.001 above LiquidTMin's 251.049.
        ''' </summary>
        Public Overrides ReadOnly Property GasTMin As Decimal
            Get
                Return 251.05D
            End Get
        End Property

        ''' <summary>
        ''' Lowest gas pressure band, built from the figures 2.5 and 60 passed through
        ''' Util.PsiTokPa. Incoming P must therefore be in whatever unit that conversion returns. A
        ''' new ZBrentBounds is built on every access, and each gas function reads this property
        ''' twice in its first band test.
        ''' </summary>
        Public Overrides ReadOnly Property GasValidityRange1() As ZBrentBounds
            Get
                Return New ZBrentBounds(Util.PsiTokPa(2.5D), Util.PsiTokPa(60D))
            End Get
        End Property

        ''' <summary>
        ''' Its lower figure 60 is Range1's upper figure. The gas functions test Range1 first with
        ''' inclusive comparisons, so a P exactly equal to Util.PsiTokPa(60D) is evaluated with the
        ''' Range1 polynomial and never reaches this band's.
        ''' </summary>
        Public Overrides ReadOnly Property GasValidityRange2() As ZBrentBounds
            Get
                Return New ZBrentBounds(Util.PsiTokPa(60D), Util.PsiTokPa(180D))
            End Get
        End Property

        ''' <summary>
        ''' Top band, 180 to 310 before conversion; its lower edge likewise goes to Range2, which is
        ''' tested earlier. Each band starts where the previous one ends, so the three cover 2.5 to
        ''' 310 without a gap. For a valid P, only values below the first band or above the last
        ''' reach the MaxValue branch.
        ''' </summary>
        Public Overrides ReadOnly Property GasValidityRange3() As ZBrentBounds
            Get
                Return New ZBrentBounds(Util.PsiTokPa(180D), Util.PsiTokPa(310D))
            End Get
        End Property

        ''' <summary>
        ''' Same figure as GasTMax. The liquid functions also leave T unchecked against it.
        ''' </summary>
        Public Overrides ReadOnly Property LiquidTMax As Decimal
            Get
                Return 398.349D
            End Get
        End Property

        ''' <summary>
        ''' Liquid lower temperature limit. No liquid function in this class compares T with it.
        ''' </summary>
        Public Overrides ReadOnly Property LiquidTMin As Decimal
            Get
                Return 251.049D
            End Get
        End Property

        ''' <summary>
        ''' One band spanning the same 2.5 to 310 figures as the three gas bands together, so each
        ''' liquid property uses a single polynomial over the whole pressure range. Like the gas
        ''' bands, it is rebuilt on each read.
        ''' </summary>
        Public Overrides ReadOnly Property LiquidValidityRange() As ZBrentBounds
            Get
                Return New ZBrentBounds(Util.PsiTokPa(2.5D), Util.PsiTokPa(310D))
            End Get
        End Property

#End Region

#Region " Constructor "

        ''' <summary>
        ''' Private, so instances come only from Calculate. It does nothing beyond running the base
        ''' constructor.
        ''' </summary>
        Private Sub New()
            MyBase.New()
        End Sub

#End Region

#Region " Methods "

        ''' <summary>
        ''' Lazily creates the single instance on the first call and returns that same object on
        ''' every later call, so all callers share one set of overrides.
        ''' </summary>
        Public Shared Function Calculate() As R245fa
            ' Construction happens only while the field is still unset; after that the stored
            ' object is reused.
            If mObjInstance Is Nothing Then
                mObjInstance = New R245fa
            End If
            Return mObjInstance
        End Function

        ''' <summary>
        ''' Returns a new ascending array on each call, so a caller that changes it does not affect
        ''' later calls. Its 55 entries run from 2.5 to 310, the figures behind GasValidityRange1's
        ''' lower and GasValidityRange3's upper edges, and include the shared edges 60 and 180. The
        ''' entries are plain figures, not passed through Util.PsiTokPa. Unlike the liquid list, it
        ''' has no 5.5 or 7.0.
        ''' </summary>
        Public Overrides Function GetDeltaP_Gas() As Decimal()
            Dim objArray() As Decimal = {2.5D, 3.0D, 3.5D, 4.0D, 4.5D, 5.0D, 6.0D, 6.5D, 7.5D, _
                                           8.75D, 10.0D, 12.5D, 15.0D, 17.5D, 20.0D, 25.0D, 30.0D, _
                                           35.0D, 40.0D, 45.0D, 50.0D, 55.0D, 60.0D, 65.0D, 70.0D, _
                                           75.0D, 80.0D, 85.0D, 90.0D, 95.0D, 100.0D, 105.0D, _
                                           110.0D, 115.0D, 120.0D, 125.0D, 130.0D, 135.0D, 140.0D, _
                                           145.0D, 150.0D, 155.0D, 160.0D, 170.0D, 180.0D, 190.0D, 200.0D, _
                                           210.0D, 220.0D, 235.0D, 250.0D, 265.0D, 280.0D, 295.0D, 310.0D _
                                          }
            Return objArray
        End Function

        ''' <summary>
        ''' Returns a new 55-entry array that never decreases, running from 130 to 315. Its length
        ''' equals GetDeltaP_Gas's, so the two arrays can be read with a shared index.
        ''' </summary>
        Public Overrides Function GetDeltaT_Gas() As Decimal()
            Dim objArray() As Decimal = {130.0D, 130.0D, 130.0D, 130.0D, 130.0D, 130.0D, 130.0D, _
                                          130.0D, 130.0D, 130.0D, 130.0D, 130.0D, 130.0D, 130.0D, _
                                          130.0D, 130.0D, 130.0D, 130.0D, 130.0D, 140.0D, 140.0D, _
                                          140.0D, 140.0D, 165.0D, 165.0D, 165.0D, 165.0D, 165.0D, _
                                          180.0D, 200.0D, 235.0D, 235.0D, 235.0D, 235.0D, 235.0D, _
                                          235.0D, 235.0D, 235.0D, 275.0D, 275.0D, 275.0D, 275.0D, _
                                          285.0D, 285.0D, 285.0D, 285.0D, 285.0D, 285.0D, 285.0D, _
                                          294.0D, 308.0D, 315.0D, 315.0D, 315.0D, 315.0D _
                                          }

            Return objArray
        End Function

        ''' <summary>
        ''' Computes the gas-side saturation curve from T alone. After the validity check, T is
        ''' converted with Util.KelvinToCelcius and fed to a degree-7 polynomial. There is no range
        ''' test, so every valid T yields a value, and only an invalid one gives Decimal.MaxValue.
        ''' </summary>
        Public Overrides Function PSatGas(ByVal T As Decimal) As Decimal
            ' The sentinel returns before conversion, so KelvinToCelcius never sees a value
            ' IsValidNumber rejected.
            If Not Util.IsValidNumber(T) Then
                Return Decimal.MaxValue
            End If
            'specific method for sat temp
            T = Util.KelvinToCelcius(T)

            ' Each term casts the converted T to Double and raises it with Math.Pow, so the sum is
            ' a Double that narrows to Decimal on return and carries only Double precision. An
            ' input that KelvinToCelcius maps to 0 leaves just the constant, 52.91379521221487. A
            ' Double sum outside Decimal's range would raise OverflowException in that narrowing
            ' rather than return MaxValue.
            Return _
                52.91379521221487 + 2.423319270906138 * CDbl(T) + 0.04483656902142847 * Pow(CDbl(T), 2) + 0.00039968727813097753 * Pow(CDbl(T), 3) + 1.2516276294514086E-06 * Pow(CDbl(T), 4) + 3.0266311242471605E-09 * Pow(CDbl(T), 5) - 5.868426143312809E-11 * Pow(CDbl(T), 6) + 2.4505945279074856E-13 * Pow(CDbl(T), 7)
        End Function

        ''' <summary>
        ''' Sets the shape every two-argument property below follows. Invalid P or T returns
        ''' Decimal.MaxValue. Otherwise the first band whose inclusive bounds hold P is chosen and
        ''' its polynomial is evaluated. T is used as given, without the KelvinToCelcius step the
        ''' saturation functions apply. Example: a P equal to Util.PsiTokPa(180D) fails Range1,
        ''' passes Range2's upper test, and so uses the Range2 formula.
        ''' </summary>
        Public Overrides Function ConductivityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Or, unlike OrElse, evaluates both IsValidNumber calls even when the first already
            ' fails. The result is the same sentinel either way.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then
                Return Decimal.MaxValue
            ElseIf P >= Me.GasValidityRange1.LowerBounds And P <= Me.GasValidityRange1.UpperBounds Then
                ' Range1 fit: terms P^i·T^j with combined power up to 3. The sum is built in
                ' Double from CDbl copies of the Decimal inputs.
                Return _
                    0.03079155 + 2.1636929999999997E-06 * CDbl(P) + 1.967087E-09 * Pow(CDbl(P), 2) + 4.649295E-13 * Pow(CDbl(P), 3) - 0.0002474737 * CDbl(T) - 1.474948E-08 * CDbl(P) * CDbl(T) - 5.860988E-12 * Pow(CDbl(P), 2) * CDbl(T) + 8.205745E-07 * Pow(CDbl(T), 2) + 2.4244659999999997E-11 * CDbl(P) * Pow(CDbl(T), 2) - 6.428051000000001E-10 * Pow(CDbl(T), 3)
            ElseIf P >= Me.GasValidityRange2.LowerBounds And P <= Me.GasValidityRange2.UpperBounds Then
                ' Range2 fit, combined power up to 4. Neighbouring bands use separate coefficient
                ' sets, so values just below and just above a shared edge come from different
                ' polynomials and need not agree exactly.
                Return _
                    0.04530307 + 2.044744E-05 * CDbl(P) + 9.912503E-09 * Pow(CDbl(P), 2) + 1.531258E-12 * Pow(CDbl(P), 3) + 6.22889E-17 * Pow(CDbl(P), 4) - 0.0003997473 * CDbl(T) - 1.6222399999999998E-07 * CDbl(P) * CDbl(T) - 4.8945689999999996E-11 * Pow(CDbl(P), 2) * CDbl(T) - 3.566968E-15 * Pow(CDbl(P), 3) * CDbl(T) + 1.418109E-06 * Pow(CDbl(T), 2) + 4.186032E-10 * CDbl(P) * Pow(CDbl(T), 2) + 5.982836E-14 * Pow(CDbl(P), 2) * Pow(CDbl(T), 2) - 1.681709E-09 * Pow(CDbl(T), 3) - 3.512753E-13 * CDbl(P) * Pow(CDbl(T), 3) + 6.755467000000001E-13 * Pow(CDbl(T), 4)
            ElseIf P >= Me.GasValidityRange3.LowerBounds And P <= Me.GasValidityRange3.UpperBounds Then
                ' Range3 fit with combined power up to 6, the highest of the conductivity fits.
                ' Its coefficients fall as low as about 1e-22 on the high powers, so every digit
                ' matters when editing them.
                Return _
                    0.6639101 + 0.0009373388 * CDbl(P) + 4.3325769999999997E-07 * Pow(CDbl(P), 2) - 2.4380989999999997E-12 * Pow(CDbl(P), 3) + 2.738326E-14 * Pow(CDbl(P), 4) - 6.4175100000000005E-18 * Pow(CDbl(P), 5) + 7.2949290000000005E-22 * Pow(CDbl(P), 6) - 0.01010749 * CDbl(T) - 1.151561E-05 * CDbl(P) * CDbl(T) - 3.21101E-09 * Pow(CDbl(P), 2) * CDbl(T) - 3.165561E-13 * Pow(CDbl(P), 3) * CDbl(T) - 1.6840530000000002E-18 * Pow(CDbl(P), 4) * CDbl(T) - 1.8239559999999996E-21 * Pow(CDbl(P), 5) * CDbl(T) + 6.386661E-05 * Pow(CDbl(T), 2) + 5.299791E-08 * CDbl(P) * Pow(CDbl(T), 2) + 1.0347999999999999E-11 * Pow(CDbl(P), 2) * Pow(CDbl(T), 2) + 5.785735E-16 * Pow(CDbl(P), 3) * Pow(CDbl(T), 2) + 1.5656579999999998E-20 * Pow(CDbl(P), 4) * Pow(CDbl(T), 2) - 2.0938279999999998E-07 * Pow(CDbl(T), 3) - 1.195757E-10 * CDbl(P) * Pow(CDbl(T), 3) - 1.43772E-14 * Pow(CDbl(P), 2) * Pow(CDbl(T), 3) - 4.077438E-19 * Pow(CDbl(P), 3) * Pow(CDbl(T), 3) + 3.784886E-10 * Pow(CDbl(T), 4) + 1.320935E-13 * CDbl(P) * Pow(CDbl(T), 4) + 7.440663E-18 * Pow(CDbl(P), 2) * Pow(CDbl(T), 4) - 3.569799E-13 * Pow(CDbl(T), 5) - 5.732959000000001E-17 * CDbl(P) * Pow(CDbl(T), 5) + 1.371238E-16 * Pow(CDbl(T), 6)
            Else
                ' P is valid but outside all three bands, for example below Util.PsiTokPa(2.5D) or
                ' above Util.PsiTokPa(310D). It returns the same MaxValue as invalid input, so the
                ' value alone does not tell which case occurred.
                Return Decimal.MaxValue
            End If
        End Function

        ''' <summary>
        ''' Density with the band selection described for ConductivityGas. The three bands use
        ''' polynomials of combined power up to 5, 6 and 7 respectively.
        ''' </summary>
        Public Overrides Function DensityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then
                Return Decimal.MaxValue
            ElseIf P >= Me.GasValidityRange1.LowerBounds And P <= Me.GasValidityRange1.UpperBounds Then
                ' Range1: all 21 terms P^i·T^j with i + j ≤ 5, from the constant 62.74274 up to
                ' the T^5 term.
                Return _
                    62.74274 + 0.7381983 * CDbl(P) + 0.001066835 * Pow(CDbl(P), 2) + 3.296967E-07 * Pow(CDbl(P), 3) + 6.557845E-11 * Pow(CDbl(P), 4) - 5.511915000000001E-15 * Pow(CDbl(P), 5) - 1.004357 * CDbl(T) - 0.007237428 * CDbl(P) * CDbl(T) - 8.263653E-06 * Pow(CDbl(P), 2) * CDbl(T) - 1.822361E-09 * Pow(CDbl(P), 3) * CDbl(T) - 1.555516E-13 * Pow(CDbl(P), 4) * CDbl(T) + 0.00635689 * Pow(CDbl(T), 2) + 2.951878E-05 * CDbl(P) * Pow(CDbl(T), 2) + 2.174906E-08 * Pow(CDbl(P), 2) * Pow(CDbl(T), 2) + 2.50811E-12 * Pow(CDbl(P), 3) * Pow(CDbl(T), 2) - 1.990565E-05 * Pow(CDbl(T), 3) - 5.496298000000001E-08 * CDbl(P) * Pow(CDbl(T), 3) - 1.933499E-11 * Pow(CDbl(P), 2) * Pow(CDbl(T), 3) + 3.086621E-08 * Pow(CDbl(T), 4) + 3.874388E-11 * CDbl(P) * Pow(CDbl(T), 4) - 1.897661E-11 * Pow(CDbl(T), 5)
            ElseIf P >= Me.GasValidityRange2.LowerBounds And P <= Me.GasValidityRange2.UpperBounds Then
                ' Range2: combined power up to 6, with coefficients given to about seven
                ' significant figures.
                Return _
                    1175.226 + 2.896446 * CDbl(P) + 0.002000555 * Pow(CDbl(P), 2) + 5.728794999999999E-07 * Pow(CDbl(P), 3) + 4.054744E-11 * Pow(CDbl(P), 4) + 2.7057549999999997E-16 * Pow(CDbl(P), 5) + 8.825935E-20 * Pow(CDbl(P), 6) - 18.49699 * CDbl(T) - 0.03417428 * CDbl(P) * CDbl(T) - 1.87549E-05 * Pow(CDbl(P), 2) * CDbl(T) - 3.830034E-09 * Pow(CDbl(P), 3) * CDbl(T) - 1.661396E-13 * Pow(CDbl(P), 4) * CDbl(T) - 9.807258999999999E-19 * Pow(CDbl(P), 5) * CDbl(T) + 0.1195619 * Pow(CDbl(T), 2) + 0.000165153 * CDbl(P) * Pow(CDbl(T), 2) + 6.594083E-08 * Pow(CDbl(P), 2) * Pow(CDbl(T), 2) + 8.450644E-12 * Pow(CDbl(P), 3) * Pow(CDbl(T), 2) + 1.692611E-16 * Pow(CDbl(P), 4) * Pow(CDbl(T), 2) - 0.000407118 * Pow(CDbl(T), 3) - 3.9980739999999997E-07 * CDbl(P) * Pow(CDbl(T), 3) - 1.0251410000000002E-10 * Pow(CDbl(P), 2) * Pow(CDbl(T), 3) - 6.150211E-15 * Pow(CDbl(P), 3) * Pow(CDbl(T), 3) + 7.7126E-07 * Pow(CDbl(T), 4) + 4.821431E-10 * CDbl(P) * Pow(CDbl(T), 4) + 5.928373E-14 * Pow(CDbl(P), 2) * Pow(CDbl(T), 4) - 7.713726000000001E-10 * Pow(CDbl(T), 5) - 2.311069E-13 * CDbl(P) * Pow(CDbl(T), 5) + 3.183348E-13 * Pow(CDbl(T), 6)
            ElseIf P >= Me.GasValidityRange3.LowerBounds And P <= Me.GasValidityRange3.UpperBounds Then
                ' Range3: combined power up to 7. Its coefficients carry full Double precision,
                ' unlike the shorter Range1 and Range2 sets, so edits must keep every digit.
                Return _
                    9741.662903625302 + 25.485460188354487 * CDbl(P) + 0.015695413266544656 * Pow(CDbl(P), 2) + 3.2152548557590313E-07 * Pow(CDbl(P), 3) + 1.2135028761967125E-09 * Pow(CDbl(P), 4) - 2.6878647553741793E-13 * Pow(CDbl(P), 5) + 2.9752416691181437E-17 * Pow(CDbl(P), 6) + 3.3078919099747167E-22 * Pow(CDbl(P), 7) - 196.1452902437347 * CDbl(T) - 0.38136570002082154 * CDbl(P) * CDbl(T) - 0.00015002165272571605 * Pow(CDbl(P), 2) * CDbl(T) - 1.6630615077979085E-08 * Pow(CDbl(P), 3) * CDbl(T) - 2.8513899945154327E-12 * Pow(CDbl(P), 4) * CDbl(T) + 5.156885558335232E-16 * Pow(CDbl(P), 5) * CDbl(T) - 7.100376024063666E-20 * Pow(CDbl(P), 6) * CDbl(T) + 1.6304803859055292 * Pow(CDbl(T), 2) + 0.0022407075827044877 * CDbl(P) * Pow(CDbl(T), 2) + 6.334385623574953E-07 * Pow(CDbl(P), 2) * Pow(CDbl(T), 2) + 6.316190581465906E-11 * Pow(CDbl(P), 3) * Pow(CDbl(T), 2) + 1.1980600097177465E-15 * Pow(CDbl(P), 4) * Pow(CDbl(T), 2) + 1.9406293939624533E-19 * Pow(CDbl(P), 5) * Pow(CDbl(T), 2) - 0.007184061710801151 * Pow(CDbl(T), 3) - 6.852987534467441E-06 * CDbl(P) * Pow(CDbl(T), 3) - 1.3621517941162335E-09 * Pow(CDbl(P), 2) * Pow(CDbl(T), 3) - 8.139749667077619E-14 * Pow(CDbl(P), 3) * Pow(CDbl(T), 3) - 1.7129175879269564E-18 * Pow(CDbl(P), 4) * Pow(CDbl(T), 3) + 1.826229540022933E-05 * Pow(CDbl(T), 4) + 1.1599297816384224E-08 * CDbl(P) * Pow(CDbl(T), 4) + 1.434877797538771E-12 * Pow(CDbl(P), 2) * Pow(CDbl(T), 4) + 4.1960465700963075E-17 * Pow(CDbl(P), 3) * Pow(CDbl(T), 4) - 2.6979041525143628E-08 * Pow(CDbl(T), 5) - 1.0293660606149657E-11 * CDbl(P) * Pow(CDbl(T), 5) - 5.992049653911509E-16 * Pow(CDbl(P), 2) * Pow(CDbl(T), 5) + 2.1543417730746668E-11 * Pow(CDbl(T), 6) + 3.747739999788065E-15 * CDbl(P) * Pow(CDbl(T), 6) - 7.198117953589126E-15 * Pow(CDbl(T), 7)
            Else
                ' Valid P outside every gas band falls through to the common sentinel.
                Return Decimal.MaxValue
            End If

        End Function

        ''' <summary>
        ''' Enthalpy by the same band selection. The polynomials have combined powers up to 5, 6 and
        ''' 9 for Range1, Range2 and Range3.
        ''' </summary>
        Public Overrides Function EnthalpyGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then
                Return Decimal.MaxValue
            ElseIf P >= Me.GasValidityRange1.LowerBounds And P <= Me.GasValidityRange1.UpperBounds Then
                ' Range1: every P^i·T^j with i + j ≤ 5, starting from the constant 127.530779932.
                Return _
                    127.530779932 - 2.09512831873 * CDbl(P) - 0.000679640772058 * Pow(CDbl(P), 2) - 9.53219785291E-08 * Pow(CDbl(P), 3) + 6.5509118172E-11 * Pow(CDbl(P), 4) - 2.03639528742E-14 * Pow(CDbl(P), 5) + 2.15391083458 * CDbl(T) + 0.0199135774137 * CDbl(P) * CDbl(T) + 4.93481749746E-06 * Pow(CDbl(P), 2) * CDbl(T) + 3.0703042346E-10 * Pow(CDbl(P), 3) * CDbl(T) - 1.16351332968E-13 * Pow(CDbl(P), 4) * CDbl(T) - 0.00974987221512 * Pow(CDbl(T), 2) - 7.22696513871E-05 * CDbl(P) * Pow(CDbl(T), 2) - 1.18848101662E-08 * Pow(CDbl(P), 2) * Pow(CDbl(T), 2) - 2.05506830198E-13 * Pow(CDbl(P), 3) * Pow(CDbl(T), 2) + 3.05609480666E-05 * Pow(CDbl(T), 3) + 1.17659849718E-07 * CDbl(P) * Pow(CDbl(T), 3) + 9.47198261708E-12 * Pow(CDbl(P), 2) * Pow(CDbl(T), 3) - 4.31839204331E-08 * Pow(CDbl(T), 4) - 7.22002013544E-11 * CDbl(P) * Pow(CDbl(T), 4) + 2.3977881179499998E-11 * Pow(CDbl(T), 5)
            ElseIf P >= Me.GasValidityRange2.LowerBounds And P <= Me.GasValidityRange2.UpperBounds Then
                ' Range2: combined power up to 6, with a negative constant of -1454.89356259 that
                ' the T terms must outweigh for a positive result.
                Return _
                    -1454.89356259 - 2.81800458226 * CDbl(P) - 0.000967078415226 * Pow(CDbl(P), 2) - 1.22278365354E-07 * Pow(CDbl(P), 3) - 1.57008793193E-11 * Pow(CDbl(P), 4) - 2.76509394999E-15 * Pow(CDbl(P), 5) + 4.19715247263E-19 * Pow(CDbl(P), 6) + 24.4393015672 * CDbl(T) + 0.0301642201393 * CDbl(P) * CDbl(T) + 8.33369625303E-06 * Pow(CDbl(P), 2) * CDbl(T) + 8.463889851590001E-10 * Pow(CDbl(P), 3) * CDbl(T) + 9.56580356177E-14 * Pow(CDbl(P), 4) * CDbl(T) + 1.72246020419E-18 * Pow(CDbl(P), 5) * CDbl(T) - 0.139979517679 * Pow(CDbl(T), 2) - 0.000130692947831 * CDbl(P) * Pow(CDbl(T), 2) - 2.70693014789E-08 * Pow(CDbl(P), 2) * Pow(CDbl(T), 2) - 2.0598331022E-12 * Pow(CDbl(P), 3) * Pow(CDbl(T), 2) - 1.16124035787E-16 * Pow(CDbl(P), 4) * Pow(CDbl(T), 2) + 0.000435433050829 * Pow(CDbl(T), 3) + 2.84508892489E-07 * CDbl(P) * Pow(CDbl(T), 3) + 3.94665089107E-11 * Pow(CDbl(P), 2) * Pow(CDbl(T), 3) + 1.6973668733000002E-15 * Pow(CDbl(P), 3) * Pow(CDbl(T), 3) - 7.50950969251E-07 * Pow(CDbl(T), 4) - 3.10497235289E-10 * CDbl(P) * Pow(CDbl(T), 4) - 2.1862213228599998E-14 * Pow(CDbl(P), 2) * Pow(CDbl(T), 4) + 6.85419199243E-10 * Pow(CDbl(T), 5) + 1.3588737177200002E-13 * CDbl(P) * Pow(CDbl(T), 5) - 2.59037254235E-13 * Pow(CDbl(T), 6)
            ElseIf P >= Me.GasValidityRange3.LowerBounds And P <= Me.GasValidityRange3.UpperBounds Then
                ' Range3: the largest enthalpy fit, all 55 terms P^i·T^j with i + j ≤ 9, each
                ' evaluated in Double on every call.
                Return _
                    -52995.9969238 - 123.667822516 * CDbl(P) - 0.0954021522937 * Pow(CDbl(P), 2) - 5.75207136525E-06 * Pow(CDbl(P), 3) + 5.19732359259E-09 * Pow(CDbl(P), 4) - 1.33823789566E-11 * Pow(CDbl(P), 5) + 8.51588540661E-15 * Pow(CDbl(P), 6) - 2.91228500636E-18 * Pow(CDbl(P), 7) + 5.33900468249E-22 * Pow(CDbl(P), 8) - 4.2014904920199996E-26 * Pow(CDbl(P), 9) + 1229.18642452 * CDbl(T) + 2.45267843002 * CDbl(P) * CDbl(T) + 0.00133693758586 * Pow(CDbl(P), 2) * CDbl(T) - 1.73095094748E-08 * Pow(CDbl(P), 3) * CDbl(T) + 1.69660654631E-10 * Pow(CDbl(P), 4) * CDbl(T) - 6.284601689689999E-14 * Pow(CDbl(P), 5) * CDbl(T) + 1.67839597104E-17 * Pow(CDbl(P), 6) * CDbl(T) - 2.6191708198399995E-21 * Pow(CDbl(P), 7) * CDbl(T) + 2.00606980299E-25 * Pow(CDbl(P), 8) * CDbl(T) - 12.6016448801 * Pow(CDbl(T), 2) - 0.0203476372193 * CDbl(P) * Pow(CDbl(T), 2) - 7.51180543273E-06 * Pow(CDbl(P), 2) * Pow(CDbl(T), 2) - 9.49117463472E-10 * Pow(CDbl(P), 3) * Pow(CDbl(T), 2) - 1.5640209583100001E-13 * Pow(CDbl(P), 4) * Pow(CDbl(T), 2) + 2.2443388876900002E-17 * Pow(CDbl(P), 5) * Pow(CDbl(T), 2) - 3.1307114249399994E-21 * Pow(CDbl(P), 6) * Pow(CDbl(T), 2) - 6.087871505730001E-26 * Pow(CDbl(P), 7) * Pow(CDbl(T), 2) + 0.0742614983959 * Pow(CDbl(T), 3) + 9.21839486827E-05 * CDbl(P) * Pow(CDbl(T), 3) + 2.64732342287E-08 * Pow(CDbl(P), 2) * Pow(CDbl(T), 3) + 2.99410650118E-12 * Pow(CDbl(P), 3) * Pow(CDbl(T), 3) + 1.76350196757E-16 * Pow(CDbl(P), 4) * Pow(CDbl(T), 3) - 9.35266319277E-21 * Pow(CDbl(P), 5) * Pow(CDbl(T), 3) + 2.5476328984799998E-24 * Pow(CDbl(P), 6) * Pow(CDbl(T), 3) - 0.000274465745335 * Pow(CDbl(T), 4) - 2.5733222180199996E-07 * CDbl(P) * Pow(CDbl(T), 4) - 5.64464886659E-11 * Pow(CDbl(P), 2) * Pow(CDbl(T), 4) - 4.702187425330001E-15 * Pow(CDbl(P), 3) * Pow(CDbl(T), 4) - 1.24446029015E-19 * Pow(CDbl(P), 4) * Pow(CDbl(T), 4) - 7.79309137271E-24 * Pow(CDbl(P), 5) * Pow(CDbl(T), 4) + 6.61440737621E-07 * Pow(CDbl(T), 5) + 4.54836525842E-10 * CDbl(P) * Pow(CDbl(T), 5) + 7.17185394116E-14 * Pow(CDbl(P), 2) * Pow(CDbl(T), 5) + 3.76840604876E-18 * Pow(CDbl(P), 3) * Pow(CDbl(T), 5) + 6.958635243069999E-23 * Pow(CDbl(P), 4) * Pow(CDbl(T), 5) - 1.0421687416800002E-09 * Pow(CDbl(T), 6) - 4.973488158220001E-13 * CDbl(P) * Pow(CDbl(T), 6) - 5.00521900404E-17 * Pow(CDbl(P), 2) * Pow(CDbl(T), 6) - 1.2927747262999999E-21 * Pow(CDbl(P), 3) * Pow(CDbl(T), 6) + 1.0373943355299999E-12 * Pow(CDbl(T), 7) + 3.07553659156E-16 * CDbl(P) * Pow(CDbl(T), 7) + 1.4869823069699997E-20 * Pow(CDbl(P), 2) * Pow(CDbl(T), 7) - 5.92902936961E-16 * Pow(CDbl(T), 8) - 8.239534213289999E-20 * CDbl(P) * Pow(CDbl(T), 8) + 1.48432576918E-19 * Pow(CDbl(T), 9)
            Else
                ' Out-of-band P returns the sentinel, as in the other gas functions.
                Return Decimal.MaxValue
            End If

        End Function

        ''' <summary>
        ''' Entropy by the same band selection. Here the lowest band has the highest-order fit:
        ''' combined powers up to 10, 6 and 8 for Range1, Range2 and Range3.
        ''' </summary>
        Public Overrides Function EntropyGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then
                Return Decimal.MaxValue
            ElseIf P >= Me.GasValidityRange1.LowerBounds And P <= Me.GasValidityRange1.UpperBounds Then
                ' Range1: every P^i·T^j with i + j ≤ 10, 66 terms in all, the longest formula in
                ' the class.
                Return _
                    3638.53458185 + 16.407373313 * CDbl(P) + 0.042219936383 * Pow(CDbl(P), 2) + 5.93673001832E-05 * Pow(CDbl(P), 3) + 9.816058462750001E-08 * Pow(CDbl(P), 4) - 1.34686666339E-10 * Pow(CDbl(P), 5) + 8.24374403103E-13 * Pow(CDbl(P), 6) - 2.3328103910600004E-15 * Pow(CDbl(P), 7) + 4.25418487149E-18 * Pow(CDbl(P), 8) - 4.34520226642E-21 * Pow(CDbl(P), 9) + 1.91681715939E-24 * Pow(CDbl(P), 10) - 113.817152167 * CDbl(T) - 0.472063714542 * CDbl(P) * CDbl(T) - 0.00106475727129 * Pow(CDbl(P), 2) * CDbl(T) - 1.3828461436199999E-06 * Pow(CDbl(P), 3) * CDbl(T) - 1.3269396812700002E-09 * Pow(CDbl(P), 4) * CDbl(T) - 6.847350962960001E-13 * Pow(CDbl(P), 5) * CDbl(T) - 3.33512807569E-16 * Pow(CDbl(P), 6) * CDbl(T) + 1.61284882978E-19 * Pow(CDbl(P), 7) * CDbl(T) - 5.401335909470001E-22 * Pow(CDbl(P), 8) * CDbl(T) + 3.22614137823E-25 * Pow(CDbl(P), 9) * CDbl(T) + 1.59856261551 * Pow(CDbl(T), 2) + 0.00599733811649 * CDbl(P) * Pow(CDbl(T), 2) + 1.17437583165E-05 * Pow(CDbl(P), 2) * Pow(CDbl(T), 2) + 1.3132431799499999E-08 * Pow(CDbl(P), 3) * Pow(CDbl(T), 2) + 1.01981675357E-11 * Pow(CDbl(P), 4) * Pow(CDbl(T), 2) + 4.3516354713E-15 * Pow(CDbl(P), 5) * Pow(CDbl(T), 2) + 1.15715453846E-18 * Pow(CDbl(P), 6) * Pow(CDbl(T), 2) + 7.41776830291E-22 * Pow(CDbl(P), 7) * Pow(CDbl(T), 2) - 1.10886027494E-25 * Pow(CDbl(P), 8) * Pow(CDbl(T), 2) - 0.0132695362232 * Pow(CDbl(T), 3) - 4.42051578874E-05 * CDbl(P) * Pow(CDbl(T), 3) - 7.3711104926E-08 * Pow(CDbl(P), 2) * Pow(CDbl(T), 3) - 6.88273654207E-11 * Pow(CDbl(P), 3) * Pow(CDbl(T), 3) - 4.1812786417099996E-14 * Pow(CDbl(P), 4) * Pow(CDbl(T), 3) - 1.34384137965E-17 * Pow(CDbl(P), 5) * Pow(CDbl(T), 3) - 3.1379291323499996E-21 * Pow(CDbl(P), 6) * Pow(CDbl(T), 3) - 4.95075883215E-25 * Pow(CDbl(P), 7) * Pow(CDbl(T), 3) + 7.20934381588E-05 * Pow(CDbl(T), 4) + 2.0841983011599997E-07 * CDbl(P) * Pow(CDbl(T), 4) + 2.88002090627E-10 * Pow(CDbl(P), 2) * Pow(CDbl(T), 4) + 2.15212224933E-13 * Pow(CDbl(P), 3) * Pow(CDbl(T), 4) + 9.629271414330001E-17 * Pow(CDbl(P), 4) * Pow(CDbl(T), 4) + 2.1311857920000002E-20 * Pow(CDbl(P), 5) * Pow(CDbl(T), 4) + 2.6595660238199997E-24 * Pow(CDbl(P), 6) * Pow(CDbl(T), 4) - 2.67861958289E-07 * Pow(CDbl(T), 5) - 6.52084912064E-10 * CDbl(P) * Pow(CDbl(T), 5) - 7.17384414255E-13 * Pow(CDbl(P), 2) * Pow(CDbl(T), 5) - 4.01761139186E-16 * Pow(CDbl(P), 3) * Pow(CDbl(T), 5) - 1.18391938435E-19 * Pow(CDbl(P), 4) * Pow(CDbl(T), 5) - 1.35879083818E-23 * Pow(CDbl(P), 5) * Pow(CDbl(T), 5) + 6.89266164846E-10 * Pow(CDbl(T), 6) + 1.3542302961199998E-12 * CDbl(P) * Pow(CDbl(T), 6) + 1.1126621880500002E-15 * Pow(CDbl(P), 2) * Pow(CDbl(T), 6) + 4.1493409788699995E-19 * Pow(CDbl(P), 3) * Pow(CDbl(T), 6) + 6.07344129257E-23 * Pow(CDbl(P), 4) * Pow(CDbl(T), 6) - 1.2128973630999999E-12 * Pow(CDbl(T), 7) - 1.80058912512E-15 * CDbl(P) * Pow(CDbl(T), 7) - 9.826130878860001E-19 * Pow(CDbl(P), 2) * Pow(CDbl(T), 7) - 1.83015679531E-22 * Pow(CDbl(P), 3) * Pow(CDbl(T), 7) + 1.39684105905E-15 * Pow(CDbl(T), 8) + 1.3911186845100002E-18 * CDbl(P) * Pow(CDbl(T), 8) + 3.7835812938200005E-22 * Pow(CDbl(P), 2) * Pow(CDbl(T), 8) - 9.50702657729E-19 * Pow(CDbl(T), 9) - 4.759090942770001E-22 * CDbl(P) * Pow(CDbl(T), 9) + 2.9038805581300003E-22 * Pow(CDbl(T), 10)
            ElseIf P >= Me.GasValidityRange2.LowerBounds And P <= Me.GasValidityRange2.UpperBounds Then
                ' Range2: combined power up to 6, with a small constant of -5.10040515712 compared
                ' with Range1's 3638.53458185.
                Return _
                    -5.10040515712 - 0.00908911569947 * CDbl(P) - 1.74125161987E-06 * Pow(CDbl(P), 2) - 1.2192213433100003E-09 * Pow(CDbl(P), 3) + 6.53642660483E-13 * Pow(CDbl(P), 4) - 2.91574045067E-16 * Pow(CDbl(P), 5) + 4.9062895745499993E-20 * Pow(CDbl(P), 6) + 0.0858522730882 * CDbl(T) + 9.12000732083E-05 * CDbl(P) * CDbl(T) + 2.1902916228999997E-08 * Pow(CDbl(P), 2) * CDbl(T) + 1.73114969337E-12 * Pow(CDbl(P), 3) * CDbl(T) + 3.3448639456699996E-16 * Pow(CDbl(P), 4) * CDbl(T) + 8.365687551749998E-21 * Pow(CDbl(P), 5) * CDbl(T) - 0.000471334080278 * Pow(CDbl(T), 2) - 3.90465832912E-07 * CDbl(P) * Pow(CDbl(T), 2) - 6.98637093934E-11 * Pow(CDbl(P), 2) * Pow(CDbl(T), 2) - 4.67718562252E-15 * Pow(CDbl(P), 3) * Pow(CDbl(T), 2) - 4.2475253226699993E-19 * Pow(CDbl(P), 4) * Pow(CDbl(T), 2) + 1.4240750168699999E-06 * Pow(CDbl(T), 3) + 8.380198804140001E-10 * CDbl(P) * Pow(CDbl(T), 3) + 1.00637123249E-13 * Pow(CDbl(P), 2) * Pow(CDbl(T), 3) + 4.2747689794E-18 * Pow(CDbl(P), 3) * Pow(CDbl(T), 3) - 2.41207499763E-09 * Pow(CDbl(T), 4) - 9.00815153656E-13 * CDbl(P) * Pow(CDbl(T), 4) - 5.56502297389E-17 * Pow(CDbl(P), 2) * Pow(CDbl(T), 4) + 2.16607066256E-12 * Pow(CDbl(T), 5) + 3.8847684676E-16 * CDbl(P) * Pow(CDbl(T), 5) - 8.058214092429999E-16 * Pow(CDbl(T), 6)
            ElseIf P >= Me.GasValidityRange3.LowerBounds And P <= Me.GasValidityRange3.UpperBounds Then
                ' Range3: combined power up to 8.
                Return _
                    -70.2203902085 - 0.11671317379 * CDbl(P) - 6.98516975972E-05 * Pow(CDbl(P), 2) + 2.35456566566E-08 * Pow(CDbl(P), 3) - 2.44158952019E-11 * Pow(CDbl(P), 4) + 1.1199712075299999E-14 * Pow(CDbl(P), 5) - 3.2758761438300004E-18 * Pow(CDbl(P), 6) + 5.52413565125E-22 * Pow(CDbl(P), 7) - 4.22145087791E-26 * Pow(CDbl(P), 8) + 1.38271858642 * CDbl(T) + 0.00196773351302 * CDbl(P) * CDbl(T) + 5.713945534009999E-07 * Pow(CDbl(P), 2) * CDbl(T) + 7.767321030269999E-11 * Pow(CDbl(P), 3) * CDbl(T) + 1.1051750966E-14 * Pow(CDbl(P), 4) * CDbl(T) - 2.2810801330400003E-18 * Pow(CDbl(P), 5) * CDbl(T) + 2.5001274730200002E-22 * Pow(CDbl(P), 6) * CDbl(T) + 2.52448327902E-26 * Pow(CDbl(P), 7) * CDbl(T) - 0.0117929274621 * Pow(CDbl(T), 2) - 1.28650675766E-05 * CDbl(P) * Pow(CDbl(T), 2) - 3.02038755457E-09 * Pow(CDbl(P), 2) * Pow(CDbl(T), 2) - 3.5801867772999997E-13 * Pow(CDbl(P), 3) * Pow(CDbl(T), 2) - 1.3243340851900002E-17 * Pow(CDbl(P), 4) * Pow(CDbl(T), 2) + 2.1604710495799996E-21 * Pow(CDbl(P), 5) * Pow(CDbl(T), 2) - 5.54349814067E-25 * Pow(CDbl(P), 6) * Pow(CDbl(T), 2) + 5.63038105716E-05 * Pow(CDbl(T), 3) + 4.6383460047E-08 * CDbl(P) * Pow(CDbl(T), 3) + 8.57485993998E-12 * Pow(CDbl(P), 2) * Pow(CDbl(T), 3) + 7.19261519103E-16 * Pow(CDbl(P), 3) * Pow(CDbl(T), 3) + 4.027691963909999E-21 * Pow(CDbl(P), 4) * Pow(CDbl(T), 3) + 2.2228222194999998E-24 * Pow(CDbl(P), 5) * Pow(CDbl(T), 3) - 1.64698690958E-07 * Pow(CDbl(T), 4) - 9.97381624304E-11 * CDbl(P) * Pow(CDbl(T), 4) - 1.3542249111E-14 * Pow(CDbl(P), 2) * Pow(CDbl(T), 4) - 6.735844510599999E-19 * Pow(CDbl(P), 3) * Pow(CDbl(T), 4) - 1.0256151243699999E-23 * Pow(CDbl(P), 4) * Pow(CDbl(T), 4) + 3.0301693796900004E-10 * Pow(CDbl(T), 5) + 1.27787604287E-13 * CDbl(P) * Pow(CDbl(T), 5) + 1.1201487336300001E-17 * Pow(CDbl(P), 2) * Pow(CDbl(T), 5) + 2.71204420613E-22 * Pow(CDbl(P), 3) * Pow(CDbl(T), 5) - 3.4306294914E-13 * Pow(CDbl(T), 6) - 9.01824836384E-17 * CDbl(P) * Pow(CDbl(T), 6) - 3.83099099959E-21 * Pow(CDbl(P), 2) * Pow(CDbl(T), 6) + 2.18784900958E-16 * Pow(CDbl(T), 7) + 2.70449818912E-20 * CDbl(P) * Pow(CDbl(T), 7) - 6.02365715476E-20 * Pow(CDbl(T), 8)
            Else
                ' Sentinel for valid P outside every gas band.
                Return Decimal.MaxValue
            End If
        End Function

        ''' <summary>
        ''' Evaluated by the same band selection, with polynomials of combined power up to 4, 6 and
        ''' 9 for Range1, Range2 and Range3.
        ''' </summary>
        Public Overrides Function KFactorGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then
                Return Decimal.MaxValue
            ElseIf P >= Me.GasValidityRange1.LowerBounds And P <= Me.GasValidityRange1.UpperBounds Then
                ' Range1: combined power up to 4, 15 terms.
                Return _
                    2.701267028093165 + 0.01004538191684757 * CDbl(P) + 4.566995067242904E-06 * Pow(CDbl(P), 2) + 9.37494479806251E-10 * Pow(CDbl(P), 3) - 5.745110853948546E-14 * Pow(CDbl(P), 4) - 0.018564490746013188 * CDbl(T) - 7.69601661978457E-05 * CDbl(P) * CDbl(T) - 2.4212396655910636E-08 * Pow(CDbl(P), 2) * CDbl(T) - 2.3117264072604702E-12 * Pow(CDbl(P), 3) * CDbl(T) + 8.02623110522369E-05 * Pow(CDbl(T), 2) + 1.9922014198707684E-07 * CDbl(P) * Pow(CDbl(T), 2) + 3.2194199070387695E-11 * Pow(CDbl(P), 2) * Pow(CDbl(T), 2) - 1.5512366983755774E-07 * Pow(CDbl(T), 3) - 1.734958481026782E-10 * CDbl(P) * Pow(CDbl(T), 3) + 1.1227644556705487E-10 * Pow(CDbl(T), 4)
            ElseIf P >= Me.GasValidityRange2.LowerBounds And P <= Me.GasValidityRange2.UpperBounds Then
                ' Range2: combined power up to 6.
                Return _
                    42.93416148915033 + 0.07045608319115926 * CDbl(P) + 3.595818066513936E-05 * Pow(CDbl(P), 2) + 8.095869294810968E-09 * Pow(CDbl(P), 3) + 8.271716032867936E-13 * Pow(CDbl(P), 4) + 4.0649860036064624E-17 * Pow(CDbl(P), 5) - 3.5910903647362326E-21 * Pow(CDbl(P), 6) - 0.6156838070455382 * CDbl(T) - 0.0008230769041487545 * CDbl(P) * CDbl(T) - 3.337570131361313E-07 * Pow(CDbl(P), 2) * CDbl(T) - 5.629414335622432E-11 * Pow(CDbl(P), 3) * CDbl(T) - 3.88841363199627E-15 * Pow(CDbl(P), 4) * CDbl(T) - 4.9012916822529805E-20 * Pow(CDbl(P), 5) * CDbl(T) + 0.0037458587925475713 * Pow(CDbl(T), 2) + 3.849029713415698E-06 * CDbl(P) * Pow(CDbl(T), 2) + 1.161115583569824E-09 * Pow(CDbl(P), 2) * Pow(CDbl(T), 2) + 1.305174988820699E-13 * Pow(CDbl(P), 3) * Pow(CDbl(T), 2) + 4.3698198474275624E-18 * Pow(CDbl(P), 4) * Pow(CDbl(T), 2) - 1.2067919909894058E-05 * Pow(CDbl(T), 3) - 8.990717053281397E-09 * CDbl(P) * Pow(CDbl(T), 3) - 1.7937072005628797E-12 * Pow(CDbl(P), 2) * Pow(CDbl(T), 3) - 1.0050245957537861E-16 * Pow(CDbl(P), 3) * Pow(CDbl(T), 3) + 2.1717246530124475E-08 * Pow(CDbl(T), 4) + 1.0480996836344453E-11 * CDbl(P) * Pow(CDbl(T), 4) + 1.037751874472014E-15 * Pow(CDbl(P), 2) * Pow(CDbl(T), 4) - 2.0707072408763887E-11 * Pow(CDbl(T), 5) - 4.87650652540104E-15 * CDbl(P) * Pow(CDbl(T), 5) + 8.176584617082643E-15 * Pow(CDbl(T), 6)
            ElseIf P >= Me.GasValidityRange3.LowerBounds And P <= Me.GasValidityRange3.UpperBounds Then
                ' Range3: combined power up to 9, with coefficients carried to full Double
                ' precision.
                Return _
                    2231.526204371615 + 8.158264790004234 * CDbl(P) + 0.008163761788841034 * Pow(CDbl(P), 2) + 3.4699479221805845E-07 * Pow(CDbl(P), 3) - 3.2245464579578923E-10 * Pow(CDbl(P), 4) + 1.2191392586695087E-12 * Pow(CDbl(P), 5) - 7.87794320853039E-16 * Pow(CDbl(P), 6) + 2.7123051858731975E-19 * Pow(CDbl(P), 7) - 4.97984111573695E-23 * Pow(CDbl(P), 8) + 3.9220926780050335E-27 * Pow(CDbl(P), 9) - 59.00459890351225 * CDbl(T) - 0.17503786204109847 * CDbl(P) * CDbl(T) - 0.00011405547156116772 * Pow(CDbl(P), 2) * CDbl(T) + 1.6998239557501459E-09 * Pow(CDbl(P), 3) * CDbl(T) - 1.6990534178726995E-11 * Pow(CDbl(P), 4) * CDbl(T) + 5.990951856623952E-15 * Pow(CDbl(P), 5) * CDbl(T) - 1.601051251174748E-18 * Pow(CDbl(P), 6) * CDbl(T) + 2.4694272576761162E-22 * Pow(CDbl(P), 7) * CDbl(T) - 1.8877901832241713E-26 * Pow(CDbl(P), 8) * CDbl(T) + 0.6831975376246213 * Pow(CDbl(T), 2) + 0.0015231391014643102 * CDbl(P) * Pow(CDbl(T), 2) + 6.445971776284042E-07 * Pow(CDbl(P), 2) * Pow(CDbl(T), 2) + 9.6063189213861E-11 * Pow(CDbl(P), 3) * Pow(CDbl(T), 2) + 1.8035915954953586E-14 * Pow(CDbl(P), 4) * Pow(CDbl(T), 2) - 2.1418585595676288E-18 * Pow(CDbl(P), 5) * Pow(CDbl(T), 2) + 3.319510549347504E-22 * Pow(CDbl(P), 6) * Pow(CDbl(T), 2) + 5.1814511143008075E-27 * Pow(CDbl(P), 7) * Pow(CDbl(T), 2) - 0.004427030382237089 * Pow(CDbl(T), 3) - 7.123984760371649E-06 * CDbl(P) * Pow(CDbl(T), 3) - 2.3320942205528347E-09 * Pow(CDbl(P), 2) * Pow(CDbl(T), 3) - 3.1423097464755353E-13 * Pow(CDbl(P), 3) * Pow(CDbl(T), 3) - 2.2671011163269994E-17 * Pow(CDbl(P), 4) * Pow(CDbl(T), 3) + 6.9269410634889485E-22 * Pow(CDbl(P), 5) * Pow(CDbl(T), 3) - 2.5934491139913455E-25 * Pow(CDbl(P), 6) * Pow(CDbl(T), 3) + 1.757082051049477E-05 * Pow(CDbl(T), 4) + 2.0462294813319636E-08 * CDbl(P) * Pow(CDbl(T), 4) + 5.11904604405106E-12 * Pow(CDbl(P), 2) * Pow(CDbl(T), 4) + 5.092158576426448E-16 * Pow(CDbl(P), 3) * Pow(CDbl(T), 4) + 1.806982176807868E-20 * Pow(CDbl(P), 4) * Pow(CDbl(T), 4) + 9.094406478169238E-25 * Pow(CDbl(P), 5) * Pow(CDbl(T), 4) - 4.478195050090989E-08 * Pow(CDbl(T), 5) - 3.715610123829938E-11 * CDbl(P) * Pow(CDbl(T), 5) - 6.6914052499175156E-15 * Pow(CDbl(P), 2) * Pow(CDbl(T), 5) - 4.2147840971847978E-19 * Pow(CDbl(P), 3) * Pow(CDbl(T), 5) - 9.427470217298275E-24 * Pow(CDbl(P), 4) * Pow(CDbl(T), 5) + 7.38732044175121E-11 * Pow(CDbl(T), 6) + 4.1689621388255195E-14 * CDbl(P) * Pow(CDbl(T), 6) + 4.7988835654604555E-18 * Pow(CDbl(P), 2) * Pow(CDbl(T), 6) + 1.4854095724054863E-22 * Pow(CDbl(P), 3) * Pow(CDbl(T), 6) - 7.645668417314616E-14 * Pow(CDbl(T), 7) - 2.642338488366198E-17 * CDbl(P) * Pow(CDbl(T), 7) - 1.4636406257589393E-21 * Pow(CDbl(P), 2) * Pow(CDbl(T), 7) + 4.520593240171836E-17 * Pow(CDbl(T), 8) + 7.248390808503559E-21 * CDbl(P) * Pow(CDbl(T), 8) - 1.1664020956453895E-20 * Pow(CDbl(T), 9)
            Else
                ' Out-of-band P returns the sentinel here too.
                Return Decimal.MaxValue
            End If

        End Function

        ''' <summary>
        ''' Viscosity by the same band selection. Range1 and Range2 are six-term quadratics, while
        ''' Range3 rises to combined power 5.
        ''' </summary>
        Public Overrides Function ViscosityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then
                Return Decimal.MaxValue
            ElseIf P >= Me.GasValidityRange1.LowerBounds And P <= Me.GasValidityRange1.UpperBounds Then
                ' Range1 quadratic: the constant, P, P^2, T, P·T and T^2 terms.
                Return _
                    -1.60085 - 0.002713182 * CDbl(P) + 3.090542E-07 * Pow(CDbl(P), 2) + 0.04396723 * CDbl(T) + 6.5491489999999996E-06 * CDbl(P) * CDbl(T) - 1.253894E-05 * Pow(CDbl(T), 2)
            ElseIf P >= Me.GasValidityRange2.LowerBounds And P <= Me.GasValidityRange2.UpperBounds Then
                ' Range2 has the same six-term quadratic form with its own coefficients, so the
                ' two bands can be compared term by term.
                Return _
                    -3.380421 - 0.0004680616 * CDbl(P) + 2.606012E-07 * Pow(CDbl(P), 2) + 0.05057965 * CDbl(T) + 1.063519E-06 * CDbl(P) * CDbl(T) - 1.803853E-05 * Pow(CDbl(T), 2)
            ElseIf P >= Me.GasValidityRange3.LowerBounds And P <= Me.GasValidityRange3.UpperBounds Then
                ' Range3: all 21 terms P^i·T^j with i + j ≤ 5.
                Return _
                    -6.866727 + 0.0321472 * CDbl(P) + 2.310184E-05 * Pow(CDbl(P), 2) + 3.649672E-09 * Pow(CDbl(P), 3) - 7.754451E-14 * Pow(CDbl(P), 4) + 2.7760110000000005E-17 * Pow(CDbl(P), 5) - 0.01810465 * CDbl(T) - 0.0003822544 * CDbl(P) * CDbl(T) - 1.567012E-07 * Pow(CDbl(P), 2) * CDbl(T) - 1.1975709999999999E-11 * Pow(CDbl(P), 3) * CDbl(T) - 2.778525E-16 * Pow(CDbl(P), 4) * CDbl(T) + 0.0008200926 * Pow(CDbl(T), 2) + 1.538046E-06 * CDbl(P) * Pow(CDbl(T), 2) + 3.334679E-10 * Pow(CDbl(P), 2) * Pow(CDbl(T), 2) + 1.2127349999999999E-14 * Pow(CDbl(P), 3) * Pow(CDbl(T), 2) - 3.080922E-06 * Pow(CDbl(T), 3) - 2.540717E-09 * CDbl(P) * Pow(CDbl(T), 3) - 2.332551E-13 * Pow(CDbl(P), 2) * Pow(CDbl(T), 3) + 4.691935E-09 * Pow(CDbl(T), 4) + 1.494695E-12 * CDbl(P) * Pow(CDbl(T), 4) - 2.571212E-12 * Pow(CDbl(T), 5)
            Else
                ' Sentinel for valid P outside every band.
                Return Decimal.MaxValue
            End If

        End Function

#Region " Liquid "

        ''' <summary>
        ''' Returns a new ascending array of 57 figures from 2.5 to 310, the unconverted edges of
        ''' LiquidValidityRange. Compared with GetDeltaP_Gas, it adds 5.5 and 7.0.
        ''' </summary>
        Public Overrides Function GetDeltaP_Liquid() As Decimal()

            Dim objArray() As Decimal = {2.5D, 3.0D, 3.5D, 4.0D, 4.5D, 5.0D, 5.5D, 6.0D, 6.5D, 7.0D, 7.5D, _
                                          8.75D, 10.0D, 12.5D, 15.0D, 17.5D, 20.0D, 25.0D, 30.0D, _
                                          35.0D, 40.0D, 45.0D, 50.0D, 55.0D, 60.0D, 65.0D, 70.0D, _
                                          75.0D, 80.0D, 85.0D, 90.0D, 95.0D, 100.0D, 105.0D, _
                                          110.0D, 115.0D, 120.0D, 125.0D, 130.0D, 135.0D, 140.0D, _
                                          145.0D, 150.0D, 155.0D, 160.0D, 170.0D, 180.0D, 190.0D, 200.0D, _
                                          210.0D, 220.0D, 235.0D, 250.0D, 265.0D, 280.0D, 295.0D, 310.0D _
                                         }

            Return objArray
        End Function

        ''' <summary>
        ''' Returns a new array of figures rising in steps from 12 to 128. They are written as
        ''' Integer literals that widen to Decimal in the initializer.
        ''' </summary>
        Public Overrides Function GetDeltaT_Liquid() As Decimal()

            Dim objArray() As Decimal = {12, 12, 12, 12, 22, 22, 22, 22, 22, 22, 30, 30, 34, 38, 42, 44, 48, 52, 52, _
                                          60, 63, 66, 69, 72, 75, 75, 76, 80, 80, 84, 84, 88, _
                                          88, 88, 92, 92, 92, 96, 96, 96, 100, 100, 100, 104, 104, 104, 108, _
                                          108, 112, 112, 116, 116, 120, 120, 124, 124, 128}

            Return objArray

        End Function

        ''' <summary>
        ''' Liquid-side saturation curve with PSatGas's structure: validity check,
        ''' Util.KelvinToCelcius, then a degree-7 polynomial with no range test. The coefficients
        ''' differ slightly. At a converted T of 0 it gives 52.86782167, about 0.046 below PSatGas's
        ''' 52.91379521221487.
        ''' </summary>
        Public Overrides Function PSatLiquid(ByVal T As Decimal) As Decimal
            ' Invalid T returns the sentinel before any conversion takes place.
            If Not Util.IsValidNumber(T) Then
                Return Decimal.MaxValue
            End If
            'specific method for sat temp
            T = Util.KelvinToCelcius(T)

            ' Summed in Double through Math.Pow and narrowed to Decimal on return, as in PSatGas.
            Return _
                52.86782167 + 2.421668031 * CDbl(T) + 0.04475913722 * Pow(CDbl(T), 2) + 0.0003994596474 * Pow(CDbl(T), 3) + 1.328789516E-06 * Pow(CDbl(T), 4) + 1.277696444E-09 * Pow(CDbl(T), 5) - 4.380837567E-11 * Pow(CDbl(T), 6) + 2.0066142980000001E-13 * Pow(CDbl(T), 7)
        End Function

        ''' <summary>
        ''' Liquid conductivity. Invalid input, or P outside LiquidValidityRange, gives
        ''' Decimal.MaxValue. Otherwise one polynomial of combined power up to 4 is evaluated, with
        ''' T used as given.
        ''' </summary>
        Public Overrides Function ConductivityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then
                Return Decimal.MaxValue
            ElseIf P >= Me.LiquidValidityRange.LowerBounds And P <= Me.LiquidValidityRange.UpperBounds Then
                Return _
                    0.3055862 - 5.3589279999999996E-06 * CDbl(P) - 4.1394510000000004E-10 * Pow(CDbl(P), 2) + 1.357563E-14 * Pow(CDbl(P), 3) + 6.118184E-19 * Pow(CDbl(P), 4) - 0.001982285 * CDbl(T) + 6.450179999999999E-08 * CDbl(P) * CDbl(T) + 2.69413E-12 * Pow(CDbl(P), 2) * CDbl(T) - 5.767057E-17 * Pow(CDbl(P), 3) * CDbl(T) + 8.2565E-06 * Pow(CDbl(T), 2) - 2.341515E-10 * CDbl(P) * Pow(CDbl(T), 2) - 4.304376000000001E-15 * Pow(CDbl(P), 2) * Pow(CDbl(T), 2) - 1.7740000000000002E-08 * Pow(CDbl(T), 3) + 2.8986360000000005E-13 * CDbl(P) * Pow(CDbl(T), 3) + 1.3875699999999999E-11 * Pow(CDbl(T), 4)
            Else
                Return Decimal.MaxValue
            End If
        End Function

        ''' <summary>
        ''' Liquid density from one polynomial of combined power up to 4 over the whole liquid band.
        ''' Its constant of -1160.47 is offset by a 42.59389·T term.
        ''' </summary>
        Public Overrides Function DensityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then
                Return Decimal.MaxValue
            ElseIf P >= Me.LiquidValidityRange.LowerBounds And P <= Me.LiquidValidityRange.UpperBounds Then
                ' With a single band, a valid in-range P always reaches this formula, so there is
                ' no band-edge precedence to consider.
                Return _
                    -1160.47 - 0.2483918 * CDbl(P) - 2.057849E-05 * Pow(CDbl(P), 2) + 1.0887240000000002E-09 * Pow(CDbl(P), 3) + 7.574363000000001E-15 * Pow(CDbl(P), 4) + 42.59389 * CDbl(T) + 0.002676478 * CDbl(P) * CDbl(T) + 1.276682E-07 * Pow(CDbl(P), 2) * CDbl(T) - 3.959779E-12 * Pow(CDbl(P), 3) * CDbl(T) - 0.2367556 * Pow(CDbl(T), 2) - 9.555426E-06 * CDbl(P) * Pow(CDbl(T), 2) - 1.931182E-10 * Pow(CDbl(P), 2) * Pow(CDbl(T), 2) + 0.0005584928 * Pow(CDbl(T), 3) + 1.141786E-08 * CDbl(P) * Pow(CDbl(T), 3) - 5.007594E-07 * Pow(CDbl(T), 4)
            Else
                Return Decimal.MaxValue
            End If
        End Function

        ''' <summary>
        ''' Liquid enthalpy from one polynomial of combined power up to 5, with the same checks and
        ''' sentinel as the other liquid functions.
        ''' </summary>
        Public Overrides Function EnthalpyLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then
                Return Decimal.MaxValue
            ElseIf P >= Me.LiquidValidityRange.LowerBounds And P <= Me.LiquidValidityRange.UpperBounds Then
                Return _
                    -1117.507685 - 0.1065269734 * CDbl(P) - 1.258831944E-05 * Pow(CDbl(P), 2) + 1.2982365520000001E-10 * Pow(CDbl(P), 3) + 4.1546015660000005E-14 * Pow(CDbl(P), 4) - 3.240931948E-19 * Pow(CDbl(P), 5) + 18.4357824 * CDbl(T) + 0.00152397494 * CDbl(P) * CDbl(T) + 1.2388336959999998E-07 * Pow(CDbl(P), 2) * CDbl(T) - 1.554772906E-12 * Pow(CDbl(P), 3) * CDbl(T) - 1.322737037E-16 * Pow(CDbl(P), 4) * CDbl(T) - 0.1196113164 * Pow(CDbl(T), 2) - 8.097316070999999E-06 * CDbl(P) * Pow(CDbl(T), 2) - 4.009418957E-10 * Pow(CDbl(P), 2) * Pow(CDbl(T), 2) + 3.6527230110000005E-15 * Pow(CDbl(P), 3) * Pow(CDbl(T), 2) + 0.0004126221874 * Pow(CDbl(T), 3) + 1.9029217320000002E-08 * CDbl(P) * Pow(CDbl(T), 3) + 4.269561906E-13 * Pow(CDbl(P), 2) * Pow(CDbl(T), 3) - 7.093546472E-07 * Pow(CDbl(T), 4) - 1.671893922E-11 * CDbl(P) * Pow(CDbl(T), 4) + 4.903825656000001E-10 * Pow(CDbl(T), 5)
            Else
                Return Decimal.MaxValue
            End If

        End Function

        ''' <summary>
        ''' Liquid viscosity from one polynomial of combined power up to 7. It has the largest
        ''' constant in the class, 757807.891573604, and coefficients at full Double precision, so
        ''' small edits to a coefficient can shift the result a lot.
        ''' </summary>
        Public Overrides Function ViscosityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then
                Return Decimal.MaxValue
            ElseIf P >= Me.LiquidValidityRange.LowerBounds And P <= Me.LiquidValidityRange.UpperBounds Then
                Return _
                    757807.891573604 + 40.239078765819634 * CDbl(P) - 0.002737826709722179 * Pow(CDbl(P), 2) - 5.899028402030215E-07 * Pow(CDbl(P), 3) + 7.067270658572173E-11 * Pow(CDbl(P), 4) - 3.227136310145821E-15 * Pow(CDbl(P), 5) + 4.689286617136595E-19 * Pow(CDbl(P), 6) - 7.135554606016035E-23 * Pow(CDbl(P), 7) - 15880.105027370071 * CDbl(T) - 0.7206020063907992 * CDbl(P) * CDbl(T) + 5.304586155056632E-05 * Pow(CDbl(P), 2) * CDbl(T) + 6.673200097167441E-09 * Pow(CDbl(P), 3) * CDbl(T) - 6.345418458271677E-13 * Pow(CDbl(P), 4) * CDbl(T) + 1.0544353164460585E-17 * Pow(CDbl(P), 5) * CDbl(T) + 4.1062231511566313E-22 * Pow(CDbl(P), 6) * CDbl(T) + 143.68837204176378 * Pow(CDbl(T), 2) + 0.005304671126723704 * CDbl(P) * Pow(CDbl(T), 2) - 3.944476294493674E-07 * Pow(CDbl(P), 2) * Pow(CDbl(T), 2) - 2.7887935177506698E-11 * Pow(CDbl(P), 3) * Pow(CDbl(T), 2) + 1.962174169411108E-15 * Pow(CDbl(P), 4) * Pow(CDbl(T), 2) - 2.1032265740599474E-20 * Pow(CDbl(P), 5) * Pow(CDbl(T), 2) - 0.7251282681857768 * Pow(CDbl(T), 3) - 2.0480840718225936E-05 * CDbl(P) * Pow(CDbl(T), 3) + 1.423143761824608E-09 * Pow(CDbl(P), 2) * Pow(CDbl(T), 3) + 5.0632272688355503E-14 * Pow(CDbl(P), 3) * Pow(CDbl(T), 3) - 1.9871637638902756E-18 * Pow(CDbl(P), 4) * Pow(CDbl(T), 3) + 0.0021996989170041063 * Pow(CDbl(T), 4) + 4.35613570177393E-08 * CDbl(P) * Pow(CDbl(T), 4) - 2.5082477921676238E-12 * Pow(CDbl(P), 2) * Pow(CDbl(T), 4) - 3.3584330425889774E-17 * Pow(CDbl(P), 3) * Pow(CDbl(T), 4) - 4.005613874867121E-06 * Pow(CDbl(T), 5) - 4.810879823036779E-11 * CDbl(P) * Pow(CDbl(T), 5) + 1.7355809588612427E-15 * Pow(CDbl(P), 2) * Pow(CDbl(T), 5) + 4.050096763730167E-09 * Pow(CDbl(T), 6) + 2.135404227377735E-14 * CDbl(P) * Pow(CDbl(T), 6) - 1.7526743992210909E-12 * Pow(CDbl(T), 7)
            Else
                Return Decimal.MaxValue
            End If

        End Function

        ''' <summary>
        ''' Liquid entropy from one polynomial of combined power up to 5, following the same
        ''' validity check, single-band test and sentinel as the other liquid functions.
        ''' </summary>
        Public Overrides Function EntropyLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal

            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then
                Return Decimal.MaxValue
            ElseIf P >= Me.LiquidValidityRange.LowerBounds And P <= Me.LiquidValidityRange.UpperBounds Then
                Return _
                    -3.9367853532539576 - 0.0002683563601570203 * CDbl(P) - 2.983762882568819E-08 * Pow(CDbl(P), 2) + 2.501254148843734E-13 * Pow(CDbl(P), 3) + 8.902998732596219E-17 * Pow(CDbl(P), 4) - 4.999677428620178E-22 * Pow(CDbl(P), 5) + 0.06068244486919399 * CDbl(T) + 3.8002525061765887E-06 * CDbl(P) * CDbl(T) + 2.9437554099936943E-10 * Pow(CDbl(P), 2) * CDbl(T) - 3.143050155838135E-15 * Pow(CDbl(P), 3) * CDbl(T) - 2.871590272454743E-19 * Pow(CDbl(P), 4) * CDbl(T) - 0.0003520265950932857 * Pow(CDbl(T), 2) - 2.0146733026290648E-08 * CDbl(P) * Pow(CDbl(T), 2) - 9.563828143911318E-13 * Pow(CDbl(P), 2) * Pow(CDbl(T), 2) + 7.531316183245351E-18 * Pow(CDbl(P), 3) * Pow(CDbl(T), 2) + 1.1394600005595153E-06 * Pow(CDbl(T), 3) + 4.72580629024124E-11 * CDbl(P) * Pow(CDbl(T), 3) + 1.0240142245352918E-15 * Pow(CDbl(P), 2) * Pow(CDbl(T), 3) - 1.8933957538353416E-09 * Pow(CDbl(T), 4) - 4.1488893071761294E-14 * CDbl(P) * Pow(CDbl(T), 4) + 1.2787543841344088E-12 * Pow(CDbl(T), 5)
            Else
                Return Decimal.MaxValue
            End If

        End Function

#End Region

#End Region

    End Class

End Namespace
