Option Explicit On

Imports GalviNor.Physics.Refrigerants.BestFit

''' <summary>
''' Base of the gas and liquid calculators: the root search (ZBrent) both use to find a
''' temperature from a known pressure and property, the search width taken from the fit's delta
''' tables, and the pressure limits of each refrigerant. Decimal.MaxValue (Util.NaN) marks a value
''' that cannot be found.
''' </summary>
Public MustInherit Class ACalculator

    ''' <summary>
    ''' A property function in residual form: with Unknown set to T or P it returns Target minus the
    ''' fitted property at (P, T).
    ''' </summary>
    Protected Delegate Function PropertyFunction(P As Decimal, T As Decimal, Target As Decimal, RefrigerantBestFit As ARefrigerantBestFit, Unknown As Integer) As Decimal

    ''' <summary>
    ''' P and T share their codes in the gas and liquid ThermoDynamicProperty enums.
    ''' </summary>
    Private Const UNKNOWN_P As Integer = 1
    Private Const UNKNOWN_T As Integer = 2

    Private Const ZBRENT_MAX_ITERATIONS As Integer = 100
    Private Const ZBRENT_TOLERANCE As Double = 0.000001

    Protected MustOverride Function GetDeltaPList(RefrigerantBestFit As ARefrigerantBestFit) As Decimal()
    Protected MustOverride Function GetDeltaTList(RefrigerantBestFit As ARefrigerantBestFit) As Decimal()
    Protected MustOverride Function GetZBrentBounds(KnownProperties As Integer, RefrigerantBestFit As ARefrigerantBestFit, P As Decimal, T As Decimal, Unkwnown As Integer) As ZBrentBounds
    Protected MustOverride Function PSaturation(PSat As Decimal, Tsat As Decimal, RefrigerantBestFit As ARefrigerantBestFit, Unknown As Integer) As Decimal

    ''' <summary>
    ''' Lowest pressure (kPa) the refrigerant's fits accept, or Util.NaN for a refrigerant with no fit.
    ''' </summary>
    Public Shared Function GetPMin(Refrigerant As Refrigerant) As Decimal
        Dim RefrigerantBestFit As ARefrigerantBestFit = BestFit.BestFit.GetRefrigerantBestFit(Refrigerant)
        If RefrigerantBestFit Is Nothing Then Return Util.NaN

        Return RefrigerantBestFit.PMin()
    End Function

    ''' <summary>
    ''' Highest pressure (kPa) the refrigerant's gas fits accept, or Util.NaN for a refrigerant with
    ''' no fit.
    ''' </summary>
    Public Shared Function GetPMax(Refrigerant As Refrigerant) As Decimal
        Dim RefrigerantBestFit As ARefrigerantBestFit = BestFit.BestFit.GetRefrigerantBestFit(Refrigerant)
        If RefrigerantBestFit Is Nothing Then Return Util.NaN

        Return RefrigerantBestFit.PMax()
    End Function

    ''' <summary>
    ''' Width of the temperature search at pressure P (kPa): the delta of the first table pressure
    ''' (psi) at or above P, or the last delta above the table.
    ''' </summary>
    Protected Function CalculateDelta(P As Decimal, RefrigerantBestFit As ARefrigerantBestFit) As Decimal
        If RefrigerantBestFit Is Nothing Or Not Util.IsValidNumber(P) Then Return Util.NaN

        Dim DeltaP As Decimal() = GetDeltaPList(RefrigerantBestFit)
        Dim DeltaT As Decimal() = GetDeltaTList(RefrigerantBestFit)
        Dim PressurePsi As Decimal = Util.kPaToPsi(P)

        For i As Integer = 0 To DeltaP.Length - 1
            If PressurePsi <= DeltaP(i) Then Return DeltaT(i)
        Next

        Return DeltaT(DeltaP.Length - 1)
    End Function

    ''' <summary>
    ''' Brent's root search between the two bounds. With Unknown T the temperature varies and P
    ''' stays; with Unknown P the pressure varies and T stays. Without a function the residual is
    ''' PSaturation(P, T, fit, Unknown), the saturation temperature search. DesiredProperty names
    ''' the property the function matches. Returns Util.NaN when the bounds are invalid, do not
    ''' bracket a root, or the function gives an invalid value.
    ''' </summary>
    Protected Function ZBrent(P As Decimal, T As Decimal, Target As Decimal, Unknown As Integer, Bounds As ZBrentBounds, RefrigerantBestFit As ARefrigerantBestFit, DesiredProperty As Integer, Func As PropertyFunction) As Decimal
        If Bounds Is Nothing Or RefrigerantBestFit Is Nothing Then Return Util.NaN
        If Not Util.IsValidNumber(Bounds.LowerBounds) Or Not Util.IsValidNumber(Bounds.UpperBounds) Then Return Util.NaN

        Dim Residual As System.Func(Of Double, Double) =
            Function(X As Double) As Double
                Dim Value As Decimal
                If Func Is Nothing Then
                    Value = PSaturation(P, CDec(X), RefrigerantBestFit, Unknown)
                ElseIf Unknown = UNKNOWN_P Then
                    Value = Func(CDec(X), T, Target, RefrigerantBestFit, Unknown)
                Else
                    Value = Func(P, CDec(X), Target, RefrigerantBestFit, Unknown)
                End If
                If Not Util.IsValidNumber(Value) Then Return Double.NaN
                Return CDbl(Value)
            End Function

        Try
            Dim a As Double = CDbl(Bounds.LowerBounds)
            Dim b As Double = CDbl(Bounds.UpperBounds)
            Dim c As Double = b
            Dim d, e, min1, min2, p1, q, r, s, tol1, xm As Double
            Dim fa As Double = Residual(a)
            Dim fb As Double = Residual(b)
            Dim fc As Double

            If Double.IsNaN(fa) Or Double.IsNaN(fb) Then Return Util.NaN
            If fa = 0 Then Return CDec(a)
            If fb = 0 Then Return CDec(b)
            If (fa > 0 And fb > 0) Or (fa < 0 And fb < 0) Then
                ' A bound found by an earlier search lies within its tolerance of the root: the
                ' sign changes just past it.
                Dim Step1 As Double = 2 * ZBRENT_TOLERANCE * Math.Max(1, Math.Abs(b))
                Dim Past As Double = Residual(b + Step1)
                If Not Double.IsNaN(Past) And Math.Sign(Past) <> Math.Sign(fb) Then Return CDec(b)
                Step1 = 2 * ZBRENT_TOLERANCE * Math.Max(1, Math.Abs(a))
                Past = Residual(a - Step1)
                If Not Double.IsNaN(Past) And Math.Sign(Past) <> Math.Sign(fa) Then Return CDec(a)
                Return Util.NaN
            End If

            fc = fb
            For Iteration As Integer = 1 To ZBRENT_MAX_ITERATIONS
                If (fb > 0 And fc > 0) Or (fb < 0 And fc < 0) Then
                    c = a
                    fc = fa
                    d = b - a
                    e = d
                End If
                If Math.Abs(fc) < Math.Abs(fb) Then
                    a = b
                    b = c
                    c = a
                    fa = fb
                    fb = fc
                    fc = fa
                End If
                tol1 = 2 * Double.Epsilon + 0.5 * ZBRENT_TOLERANCE * Math.Max(1, Math.Abs(b))
                xm = 0.5 * (c - b)
                If Math.Abs(xm) <= tol1 Or fb = 0 Then Return CDec(b)

                If Math.Abs(e) >= tol1 And Math.Abs(fa) > Math.Abs(fb) Then
                    ' Inverse quadratic interpolation, or the secant step when only two points differ.
                    s = fb / fa
                    If a = c Then
                        p1 = 2 * xm * s
                        q = 1 - s
                    Else
                        q = fa / fc
                        r = fb / fc
                        p1 = s * (2 * xm * q * (q - r) - (b - a) * (r - 1))
                        q = (q - 1) * (r - 1) * (s - 1)
                    End If
                    If p1 > 0 Then q = -q
                    p1 = Math.Abs(p1)
                    min1 = 3 * xm * q - Math.Abs(tol1 * q)
                    min2 = Math.Abs(e * q)
                    If 2 * p1 < Math.Min(min1, min2) Then
                        e = d
                        d = p1 / q
                    Else
                        d = xm
                        e = d
                    End If
                Else
                    ' Bisection.
                    d = xm
                    e = d
                End If
                a = b
                fa = fb
                If Math.Abs(d) > tol1 Then
                    b += d
                Else
                    b += If(xm >= 0, tol1, -tol1)
                End If
                fb = Residual(b)
                If Double.IsNaN(fb) Then Return Util.NaN
            Next

            Return Util.NaN
        Catch ex As Exception
            Return Util.NaN
        End Try
    End Function

End Class
