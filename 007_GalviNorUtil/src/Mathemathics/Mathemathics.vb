Imports System.Drawing

Namespace Mathemathics
Public Module Mathemathics
    ''' <summary>
    ''' Arrondi_inferieur
    ''' </summary>
    Public Function Floor(Number As Decimal, Digit As Integer) As Decimal
        ' Math.Floor on the scaled value rounds toward negative infinity, so negative inputs move
        ' further from zero.
        Return Math.Floor(Number * CDec(10 ^ Digit)) / CDec(10 ^ Digit)
    End Function

    ''' <summary>
    ''' Calcul d'une valeur via une interpolation linéaire
    ''' </summary>
    ''' <param name="Point1">Premier point connu</param>
    ''' <param name="Point2">Second point connu</param>
    ''' <param name="X">Abscisse de la valeur à calculer</param>
    ''' <returns>Ordonnée de la valeur à calculer ou une valeur invalide si les données sont invalides</returns>
    Public Function LinearInterpolation(Point1 As PointF, Point2 As PointF, X As Double) As Double
        ' Every invalid case returns the same sentinel, CDbl(Decimal.MaxValue), instead of
        ' throwing, so callers must compare against it.
        If Point1.Equals(Nothing) Or Point2.Equals(Nothing) Then : Return CDbl(Decimal.MaxValue)
        ElseIf Not AreValidNumbers(Point1.X, Point1.Y, Point2.X, Point2.Y) Then : Return CDbl(Decimal.MaxValue)
        ElseIf Not IsValidNumber(X) Then : Return CDbl(Decimal.MaxValue)
        Else
            Dim X1 As Double = Point1.X
            Dim Y1 As Double = Point1.Y
            Dim X2 As Double = Point2.X
            Dim Y2 As Double = Point2.Y
            ' Equal abscissas leave no line through the points, so the divisor is checked before
            ' the slope is formed.
            If Not IsValidDenominator(X2 - X1) Then : Return CDbl(Decimal.MaxValue) : End If
            ' Example: Point1 (1, 10), Point2 (3, 20), X 2 gives 10 + 1 * 10 / 2 = 15. X outside
            ' the two points extrapolates along the same line.
            Return Y1 + (X - X1) * (Y2 - Y1) / (X2 - X1)
        End If
    End Function

    ''' <summary>
    ''' Calcul de la température moyenne logarithmique (LMTD) en [C]
    ''' </summary>
    ''' <param name="TinHot">Température d'entrée du côté chaud en [C]</param>
    ''' <param name="ToutHot">Température de sortie du côté chaud en [C]</param>
    ''' <param name="TinCold">Température d'entrée du côté froid en [C]</param>
    ''' <param name="ToutCold">Température de sortie du côté froid en [C]</param>
    ''' <remarks>Seule la configuration contre-courant est supportée</remarks>
    ''' <returns>La température moyenne la logarithmique en [C]</returns>
    Public Function LMTD(TinHot As Decimal, ToutHot As Decimal, TinCold As Decimal, ToutCold As Decimal) As Decimal
        If Not AreValidNumbers(TinHot, ToutHot, TinCold, ToutCold) Then : Return Decimal.MaxValue
        ElseIf Not IsValidDenominator(ToutHot - TinCold) Then : Return Decimal.MaxValue
        ElseIf TinHot < ToutCold Then : Return Decimal.MaxValue
        ElseIf ToutHot < TinCold Then : Return Decimal.MaxValue
        Else
            Dim Numerator As Decimal = (TinHot - ToutCold) - (ToutHot - TinCold)
            ' Example: hot 90 to 50, cold 20 to 40 gives differences 50 and 30, numerator 20,
            ' ln(50 / 30) ≈ 0.511, LMTD ≈ 39.15.
            Dim Denominator As Decimal = Math.Log((TinHot - ToutCold) / (ToutHot - TinCold))
            ' Equal end differences make the log zero, so the denominator is checked before
            ' dividing.
            If Not IsValidDenominator(Denominator) Then : Return Decimal.MaxValue
            Else : Return Numerator / Denominator
            End If
        End If
    End Function

    ''' <summary>
    ''' Fonction générique à utiliser comme entrée d'une fonction qui calculera la valeur de la dérivée
    ''' </summary>
    ''' <param name="x">Le paramètre de la fonction</param>
    ''' <param name="params">La collection des paramètres</param>
    ''' <returns>La valeur de la fonction à x</returns>
    Public Delegate Function SingleVariableFunction(x As Decimal, params() As Decimal) As Decimal

    ''' <summary>
    ''' Exécute la résolution d'une fonction à une variable via la méthode de Newton-Raphson
    ''' </summary>
    ''' <param name="f">La fonction à résoudre</param>
    ''' <param name="d">La dérivée de la fonction à résoudre</param>
    ''' <param name="initialValue">La valeur initiale servant à entamer la procédure itérative</param>
    ''' <param name="lowerBound">La borne inférieure considérée</param>
    ''' <param name="upperBound">La borne supérieure considérée</param>
    ''' <param name="params">Collection des paramètres intermédiaires</param>
    ''' <returns>La valeur à x qui correspond à f(x)=0</returns>
    Public Function SolveWithNewton(f As SingleVariableFunction, d As SingleVariableFunction, initialValue As Decimal, lowerBound As Decimal, upperBound As Decimal, ParamArray params() As Decimal) As Decimal
        Dim p As Integer = 0
        Dim xTest As Decimal = initialValue
        Dim itermax As Decimal = 500.0
        Dim relativeTolerance As Decimal = 0.000000001
        Dim absoluteTolerance As Decimal = 0.000000001
        Dim BoundMargin As Decimal = 0.1
        ' The stop test is relative to |f| at the start value, so a start with large |f| loosens
        ' the tolerance.
        Dim initialResidual As Decimal = f(initialValue, params)

        ' The start value is pulled inside the bounds by BoundMargin. An unset bound is skipped
        ' when it fails IsValidNumber.
        If IsValidNumber(lowerBound) AndAlso xTest < lowerBound + BoundMargin Then : xTest = lowerBound + BoundMargin
        ElseIf IsValidNumber(upperBound) AndAlso xTest > upperBound - BoundMargin Then : xTest = upperBound - BoundMargin
        End If
        Try
            Do While p < itermax And Math.Abs(f(xTest, params)) > relativeTolerance * Math.Abs(initialResidual) + absoluteTolerance
                Dim yErr As Decimal = f(xTest, params)
                Dim dErr As Decimal = d(xTest, params)
                If Not AreValidNumbers(yErr, dErr) Then : Return Decimal.MaxValue
                Else
                    ' This is the Newton step x - f(x) / f'(x). A zero derivative throws
                    ' DivideByZeroException and the method returns 0.
                    xTest -= yErr / dErr
                    ' Each step is clamped again, so the iterate never lands closer than 0.1 to a
                    ' checked bound.
                    If IsValidNumber(lowerBound) AndAlso xTest < lowerBound + BoundMargin Then : xTest = lowerBound + BoundMargin
                    ElseIf IsValidNumber(upperBound) AndAlso xTest > upperBound - BoundMargin Then : xTest = upperBound - BoundMargin
                    End If
                    p += 1
                    If p = itermax Then : Exit Do
                    End If
                End If
            Loop
        Catch ex As DivideByZeroException
            xTest = Nothing
        End Try
        ' After 500 steps the last iterate is returned even if the tolerance was not met.
        Return xTest
    End Function

    ''' <summary>
    ''' Exécute la résolution d'une fonction à une variable via la méthode de NewtonArmijo
    ''' </summary>
    ''' <param name="f">La fonction à résoudre</param>
    ''' <param name="d">La dérivée de la fonction à résoudre</param>
    ''' <param name="initialValue">La valeur initiale servant à entamer la procédure itérative</param>
    ''' <param name="params">Collection des paramètres intermédiaires</param>
    ''' <returns>La valeur à x qui correspond à f(x)=0</returns>
    Public Function NewtonArmijo(f As SingleVariableFunction, d As SingleVariableFunction, initialValue As Decimal, ParamArray params() As Decimal) As Decimal
        Dim itermax As Decimal = 500.0
        Dim relativeTolerance As Decimal = 0.000000001
        Dim absoluteTolerance As Decimal = 0.000000001
        Dim alphaZERO As Decimal = 0.0001
        Dim alphaONE As Decimal = 0.1
        Dim alphaTWO As Decimal = 0.5
        Dim itr As Integer = 0
        Dim vrdtot As Decimal = initialValue
        Dim rdtot As Decimal = f(vrdtot, params)
        Dim rdtold As Decimal = f(initialValue, params)
        Dim dprev As Decimal = d(vrdtot, params)
        ' The loop needs a nonzero derivative because the Newton direction divides by dprev.
        Dim loopCondition1 As Boolean = Math.Abs(dprev) > 0
        Dim loopCondition2 As Boolean = True
        Dim delta As Decimal = 1.0
        Dim reductionCount As Decimal = 0.0
        Dim deltanew As Decimal
        Dim vrdtotTemp As Decimal
        Dim sigma As Decimal
        Dim tempA As Decimal
        Dim tempB As Decimal
        Dim gamma As Decimal = 500.0
        Dim tempC As Decimal
        Dim deltaNext As Decimal
        Dim tempD As Decimal

        Try
            Do While itr < itermax And Math.Abs(rdtot) > relativeTolerance * Math.Abs(rdtold) + absoluteTolerance And loopCondition1 And loopCondition2

                deltanew = -rdtot / dprev
                delta = 1
                vrdtotTemp = vrdtot + delta * deltanew
                sigma = f(vrdtotTemp, params)
                reductionCount = 0.0
                ' tempA is the slope of f² along the step at delta 0, that is 2 f f' times
                ' deltanew.
                tempA = 2 * rdtot * dprev * deltanew
                ' This is the Armijo test: a trial delta is accepted once |f| drops to at most (1
                ' - 0.0001 * delta) times the current |f|. At most 500 reductions are tried.
                Do While Math.Abs(sigma) > (1 - alphaZERO * delta) * Math.Abs(rdtot) And reductionCount < gamma
                    ' tempB fits a quadratic in delta to f² from its value, its slope and the
                    ' trial value. tempC is that quadratic's minimum.
                    tempB = (sigma ^ 2 - rdtot ^ 2 - tempA * delta) / delta ^ 2
                    tempC = -tempA / (2 * tempB)
                    ' The new delta is kept within 0.1 to 0.5 of the old one. For example, from
                    ' delta 1 the next lies in [0.1, 0.5].
                    If tempC < alphaONE * delta Then
                        deltaNext = alphaONE * delta
                    ElseIf tempC > alphaTWO * delta Then
                        deltaNext = alphaTWO * delta
                    Else
                        deltaNext = tempC
                    End If
                    delta = deltaNext
                    vrdtotTemp = vrdtot + delta * deltanew
                    sigma = f(vrdtotTemp, params)
                    reductionCount += 1
                Loop

                ' A line search that ends without meeting the Armijo test stops the outer loop.
                If Math.Abs(sigma) > (1 - alphaZERO * delta) * Math.Abs(rdtot) Then
                    loopCondition2 = False
                Else
                    loopCondition2 = True
                End If

                tempD = vrdtotTemp
                ' The step is taken: the next pass starts from the new iterate, its residual and
                ' its derivative.
                vrdtot = tempD
                rdtot = sigma
                dprev = d(tempD, params)
                loopCondition1 = Math.Abs(dprev) > 0
                itr += 1
            Loop
            If itr = itermax Then
                Return vrdtot
            ElseIf itr = 0 Then
                Return vrdtot
            Else
                Return tempD
            End If

        Catch ex As DivideByZeroException
            ' A zero divisor returns Nothing, which is 0 for Decimal.
            Return Nothing
        End Try

    End Function

End Module
End Namespace
