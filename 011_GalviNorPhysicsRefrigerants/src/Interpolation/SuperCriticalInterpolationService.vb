' Estimates a value from a table of Points, either through the inherited Interpolate or through
' DoubleInterpolate. GetZ returns the stored Z on an exact X,Y hit and interpolates along X when
' only the query's Y is in the table, or along Y in the reverse case. Otherwise it takes four
' corners from GetClosePoints and moves any corner missing from the table to the nearest X on its
' row, then applies the bilinear formula. The search helpers read the SelectedPoint field that
' Interpolate sets. DoubleInterpolate works from its arguments alone, across lines tagged by W.
Option Strict On
Option Explicit On

Namespace Interpolation
Public Class SuperCriticalInterpolationService
    Inherits InterpolationService

    ''' <summary>
    ''' Finds the nearest X at or below Xa and the nearest X strictly above it. It keeps each W line
    ''' present at both and takes its Y and Z at Xa, then interpolates Z on Ya between those lines.
    ''' </summary>
    Public Function DoubleInterpolate(ByVal Xa As Double, ByVal Ya As Double, ByVal listOfPoints As List(Of Point)) As Double
        ' Double.MinValue is the most negative finite double, not the smallest positive one, so
        ' any table X can replace it; maxX starts at Double.MaxValue for the same reason.
        Dim minX As Double = Double.MinValue
        Dim maxX As Double = Double.MaxValue
        Dim linesCrossingXa As New List(Of Point)
        Dim interpolatedPoints As New List(Of Point)
        Dim lineWidthList As New List(Of Double)
        Dim lineWidthCounter As Integer = 0
        For Each currentPoint As Point In listOfPoints
            ' A point exactly at Xa is taken as the lower X, never as the upper one. With nothing
            ' at or below, minX stays Double.MinValue.
            If currentPoint.X > minX And currentPoint.X <= Xa Then
                minX = currentPoint.X
            End If
            If currentPoint.X < maxX And currentPoint.X > Xa Then
                maxX = currentPoint.X
            End If
        Next

        'We assume there is a line above, the one below can be missing or equal
        For Each currentPoint As Point In listOfPoints
            ' Every point on either bracketing column is collected. When no X lies above Xa, maxX
            ' stays Double.MaxValue and only the lower column is gathered.
            If currentPoint.X = minX Or currentPoint.X = maxX Then
                linesCrossingXa.Add(currentPoint)
            End If
        Next

        ' Counts how many collected points share each W. A point whose W is NaN never equals
        ' itself under =, so it counts 0 and is never kept.
        For Each currentPoint As Point In linesCrossingXa
            lineWidthCounter = 0
            For Each otherPoint As Point In linesCrossingXa
                If otherPoint.W = currentPoint.W Then
                    lineWidthCounter += 1
                End If
            Next
            ' Only a W seen exactly twice is kept, normally one point on each column; a W seen
            ' once, or three or more times, is dropped. Contains keeps each W once.
            If lineWidthCounter = 2 And Not lineWidthList.Contains(currentPoint.W) Then
                lineWidthList.Add(currentPoint.W)
            End If

        Next

        Dim lowerPoint, upperPoint As Point
        Dim newPropertyEvaluationMin, newPropertyEvaluationMax As Double
        ' A W counted twice can have both points on the same column; then lowerPoint or upperPoint
        ' stays Nothing and the If below skips that line.
        For Each width As Double In lineWidthList
            lowerPoint = Nothing
            upperPoint = Nothing
            For Each currentPoint As Point In linesCrossingXa
                If currentPoint.X = minX And currentPoint.W = width Then
                    lowerPoint = currentPoint
                End If
                If currentPoint.X = maxX And currentPoint.W = width Then
                    upperPoint = currentPoint
                End If
            Next
            If Not lowerPoint Is Nothing And Not upperPoint Is Nothing Then
                'Interpolate for 2 X values Min and Max
                newPropertyEvaluationMin = LinearInterpolation(lowerPoint.X, upperPoint.X, Xa, lowerPoint.Y, upperPoint.Y)
                ' Y and Z are both interpolated linearly in X along the line. Points (X=10, Y=1,
                ' Z=100) and (X=20, Y=3, Z=300) with Xa=15 give a point with X=15, Y=2, Z=200 for
                ' that W.
                newPropertyEvaluationMax = LinearInterpolation(lowerPoint.X, upperPoint.X, Xa, lowerPoint.Z, upperPoint.Z)
                'we have now two line width with values at Y(Xa) and Z(Xa)
                'Create a new point accordingly
                interpolatedPoints.Add(New Point(width, Xa, newPropertyEvaluationMin, newPropertyEvaluationMax))

            End If
        Next

        'Interpolate between multiple lineWidthList
        Dim minY As Double = Double.MinValue
        Dim maxY As Double = Double.MaxValue
        lowerPoint = Nothing
        upperPoint = Nothing
        For Each currentPoint As Point In interpolatedPoints
            ' A line exactly at Ya is taken as the lower one. If no line lies at or below Ya, or
            ' none above it, lowerPoint or upperPoint stays Nothing and the Return throws
            ' NullReferenceException.
            If currentPoint.Y > minY And currentPoint.Y <= Ya Then
                minY = currentPoint.Y
                lowerPoint = currentPoint
            End If
            If currentPoint.Y < maxY And currentPoint.Y > Ya Then
                maxY = currentPoint.Y
                upperPoint = currentPoint
            End If
        Next

        ' minY and maxY are set together with lowerPoint and upperPoint, so they always describe
        ' the same lines. Lines at Y=2, Z=200 and Y=4, Z=500 with Ya=3 give 0.5 * 300 + 200 = 350.
        Return LinearInterpolation(minY, maxY, Ya, lowerPoint.Z, upperPoint.Z)
    End Function

    ''' <summary>
    ''' True only when the table holds both (Pressure, Temperature1) and (Pressure, Temperature2).
    ''' GetZ uses it to confirm that both ends of a one-column interpolation exist.
    ''' </summary>
    Private Function PressureExistsInTemperature(ByVal Temperature1 As Double, ByVal Temperature2 As Double, ByVal Pressure As Double, ByVal listeDePoints As List(Of Point)) As Boolean
        Dim temp1 As Boolean = False
        Dim temp2 As Boolean = False
        For Each currentPoint As Point In listeDePoints
            If currentPoint.X = Pressure Then
                If currentPoint.Y = Temperature1 Then
                    temp1 = True
                End If
                If currentPoint.Y = Temperature2 Then
                    temp2 = True
                End If
            End If
        Next

        Return temp1 And temp2

    End Function
    ''' <summary>
    ''' Same test with the roles swapped: (Pressure1, Temperature) and (Pressure2, Temperature) must
    ''' both exist.
    ''' </summary>
    Private Function TemperatureExistsInPressures(ByVal Pressure1 As Double, ByVal Pressure2 As Double, ByVal Temperature As Double, ByVal listeDePoints As List(Of Point)) As Boolean
        Dim temp1 As Boolean = False
        Dim temp2 As Boolean = False
        For Each currentPoint As Point In listeDePoints
            If currentPoint.Y = Temperature Then
                If currentPoint.X = Pressure1 Then
                    temp1 = True
                End If
                If currentPoint.X = Pressure2 Then
                    temp2 = True
                End If
            End If
        Next

        Return temp1 And temp2

    End Function

    ''' <summary>
    ''' Exact (X, Y) membership test. GetZ calls it before moving a corner whose Z was not found.
    ''' </summary>
    Private Function DoesXExistWithTemperature(ByVal X As Double, ByVal Y As Double, ByVal listeDePoints As List(Of Point)) As Boolean
        For Each currentPoint As Point In listeDePoints
            If currentPoint.Y = Y Then
                If currentPoint.X = X Then
                    Return True
                End If
            End If
        Next
        Return False

    End Function

    ''' <summary>
    ''' Largest X strictly below X on row Y. closestX starts at 0, so only positive X can be
    ''' returned and 0 comes back when none qualifies. With row points at 5, 10 and 20 and X=20, the
    ''' result is 10.
    ''' </summary>
    Private Function GetClosestLowValidX(ByVal X As Double, ByVal Y As Double, ByVal listeDePoints As List(Of Point)) As Double

        Dim closestX As Double = 0
        For Each currentPoint As Point In listeDePoints
            If currentPoint.Y = Y Then
                If currentPoint.X < X And currentPoint.X > closestX Then
                    closestX = currentPoint.X
                End If
            End If
        Next
        Return closestX

    End Function

    ''' <summary>
    ''' Smallest X strictly above X on row Y, or NaN when none exists.
    ''' </summary>
    Private Function GetClosestHighValidX(ByVal X As Double, ByVal Y As Double, ByVal listeDePoints As List(Of Point)) As Double

        Dim closestX As Double = Double.NaN
        For Each currentPoint As Point In listeDePoints
            If currentPoint.Y = Y Then
                If currentPoint.X > X Then
                    ' Equals is used because NaN = NaN is False while Double.Equals treats NaN as
                    ' equal to itself. The first qualifying X therefore replaces the NaN, and
                    ' later ones replace it only if smaller.
                    If closestX.Equals(Double.NaN) Then
                        closestX = currentPoint.X
                    End If
                    If currentPoint.X < closestX Then
                        closestX = currentPoint.X
                    End If
                End If
            End If
        Next
        Return closestX

    End Function

    Protected Overrides Sub GetClosePoints(ByRef X1 As Double, ByRef X2 As Double, ByRef Y1 As Double, ByRef Y2 As Double, _
            ByRef Z1 As Double, ByRef Z2 As Double, ByRef Z3 As Double, ByRef Z4 As Double, ByVal listeDePoints As List(Of Point))

        ' First pass: X1 and Y1 fall to the smallest table values, and a bound still at 0 takes
        ' the current point's value. X2 and Y2 rise to the largest, so the later passes can only
        ' narrow them.
        For Each currentPoint As Point In listeDePoints
            If currentPoint.X < X1 Or X1 = 0 Then
                X1 = currentPoint.X
            End If
            If currentPoint.X > X2 Then
                X2 = currentPoint.X
            End If
            If currentPoint.Y < Y1 Or Y1 = 0 Then
                Y1 = currentPoint.Y
            End If
            If currentPoint.Y > Y2 Then
                Y2 = currentPoint.Y
            End If
        Next


        ' Second pass: X1 becomes the largest table X at or below the query and X2 the smallest at
        ' or above it. Both bounds are inclusive, so a query X present in the table gives X1 = X2.
        ' With X values 10, 20 and 30 and a query of 25, the bounds are 20 and 30.
        For Each currentPoint As Point In listeDePoints
            If currentPoint.X <= SelectedPoint.X And currentPoint.X > X1 Then
                X1 = currentPoint.X
            End If
            If currentPoint.X >= SelectedPoint.X And currentPoint.X < X2 Then
                X2 = currentPoint.X
            End If
        Next

        ' Third pass: Y1 and Y2 bracket the query Y using only points on column X2, inclusive on
        ' both sides. The chosen rows need not have points on column X1, which is why GetZ checks
        ' for missing corners afterwards.
        For Each currentPoint As Point In listeDePoints
            If currentPoint.X = X2 And currentPoint.Y <= SelectedPoint.Y And currentPoint.Y > Y1 Then
                Y1 = currentPoint.Y
            End If
            If currentPoint.X = X2 And currentPoint.Y >= SelectedPoint.Y And currentPoint.Y < Y2 Then
                Y2 = currentPoint.Y
            End If
        Next

        ' Reads Z at (X1,Y1), (X2,Y1), (X2,Y2) and (X1,Y2) into Z1 to Z4. A corner absent from the
        ' table keeps its passed Z, which GetZ sets to NaN.
        For Each currentPoint As Point In listeDePoints
            If X1 = currentPoint.X And Y1 = currentPoint.Y Then
                Z1 = currentPoint.Z
            End If
            If X2 = currentPoint.X And Y1 = currentPoint.Y Then
                Z2 = currentPoint.Z
            End If

            If X2 = currentPoint.X And Y2 = currentPoint.Y Then
                Z3 = currentPoint.Z
            End If
            If X1 = currentPoint.X And Y2 = currentPoint.Y Then
                Z4 = currentPoint.Z

            End If
        Next


    End Sub

    ''' <summary>
    ''' Brackets the query X on row Y only. X2 first rises to the table's largest X and X1 keeps its
    ''' passed value, 0 from GetZ, as a floor. The second pass then takes the nearest row X strictly
    ''' below and strictly above SelectedPoint.X. With no row X below, X1 stays 0; with none above,
    ''' X2 stays the table's largest X.
    ''' </summary>
    Private Sub GetClosePointsPOnly(ByRef X1 As Double, ByRef X2 As Double, ByVal Y As Double, _
            ByRef Z1 As Double, ByRef Z2 As Double, ByVal listeDePoints As List(Of Point))

        For Each currentPoint As Point In listeDePoints
            If currentPoint.X > X2 Then
                X2 = currentPoint.X
            End If
        Next

        For Each currentPoint As Point In listeDePoints
            If currentPoint.Y = Y Then
                If currentPoint.X < SelectedPoint.X And currentPoint.X > X1 Then
                    X1 = currentPoint.X
                End If
                If currentPoint.X > SelectedPoint.X And currentPoint.X < X2 Then
                    X2 = currentPoint.X
                End If
            End If
        Next

        For Each currentPoint As Point In listeDePoints
            If X1 = currentPoint.X And Y = currentPoint.Y Then
                Z1 = currentPoint.Z
            End If
            If X2 = currentPoint.X And Y = currentPoint.Y Then
                Z2 = currentPoint.Z
            End If
        Next


    End Sub

    ''' <summary>
    ''' Mirror of GetClosePointsPOnly on column X. Y2 rises to the table's largest Y, Y1 keeps its
    ''' passed floor, and the nearest column Y values strictly below and above SelectedPoint.Y are
    ''' taken, with their Z read into Z1 and Z2.
    ''' </summary>
    Private Sub GetClosePointsTOnly(ByVal X As Double, ByRef Y1 As Double, ByRef Y2 As Double, _
          ByRef Z1 As Double, ByRef Z2 As Double, ByVal listeDePoints As List(Of Point))


        For Each currentPoint As Point In listeDePoints
            If currentPoint.Y > Y2 Then
                Y2 = currentPoint.Y
            End If
        Next

        For Each currentPoint As Point In listeDePoints
            If currentPoint.X = X Then
                If currentPoint.Y < SelectedPoint.Y And currentPoint.Y > Y1 Then
                    Y1 = currentPoint.Y
                End If
                If currentPoint.Y > SelectedPoint.Y And currentPoint.Y < Y2 Then
                    Y2 = currentPoint.Y
                End If
            End If
        Next

        For Each currentPoint As Point In listeDePoints
            If X = currentPoint.X And Y1 = currentPoint.Y Then
                Z1 = currentPoint.Z
            End If
            If X = currentPoint.X And Y2 = currentPoint.Y Then
                Z2 = currentPoint.Z
            End If

        Next

    End Sub

    Protected Overrides Function GetZ(ByRef selectedPoint As Point, ByVal listeDePoints As List(Of Point)) As Double
        Dim X1, X2, Y1, Y2, Z1, Z2, Z3, Z4 As Double
        ' selectedPoint is the SelectedPoint field passed ByRef, so an exact match writes its Z
        ' into that object, and the final Return hands it back.
        If Not VerifyPointExists(selectedPoint, listeDePoints) Then
            Z1 = Double.NaN
            Z2 = Double.NaN
            Z3 = Double.NaN
            Z4 = Double.NaN
            'Check if cross section exists only on Y (only one value of X exists) else it won't interpolate correctly
            'example property that varies only with T in double phase
            If VerifiyYExists(selectedPoint, listeDePoints) And Not VerifiyXExists(selectedPoint, listeDePoints) Then
                GetClosePointsPOnly(X1, X2, selectedPoint.Y, Z1, Z2, listeDePoints)
                Point1 = New Point(X1, selectedPoint.Y, Z1)
                Point2 = New Point(X2, selectedPoint.Y, Z2)

                ' LinearInterpolateP is used only when both bracketing points really lie on row Y.
                ' Otherwise control falls through to the two-dimensional search with X1 and X2
                ' already narrowed.
                If TemperatureExistsInPressures(X1, X2, selectedPoint.Y, listeDePoints) Then
                    Return LinearInterpolateP()
                End If

            ElseIf VerifiyXExists(selectedPoint, listeDePoints) And Not VerifiyYExists(selectedPoint, listeDePoints) Then
                GetClosePointsTOnly(selectedPoint.X, Y1, Y2, Z1, Z2, listeDePoints)
                Point1 = New Point(selectedPoint.X, Y1, Z1)
                Point2 = New Point(selectedPoint.X, Y2, Z2)
                ' As in the row case, LinearInterpolateT is used only when both bracketing points
                ' lie on the query's column.
                If PressureExistsInTemperature(Y1, Y2, selectedPoint.X, listeDePoints) Then
                    Return LinearInterpolateT()
                End If
            End If

            ' The one-dimensional helpers may have filled Z1 and Z2, so they are reset to make
            ' missing corners show as NaN. Z3 and Z4 were never passed to those helpers and are
            ' still NaN.
            Z1 = Double.NaN
            Z2 = Double.NaN
            GetClosePoints(X1, X2, Y1, Y2, Z1, Z2, Z3, Z4, listeDePoints)
            ' Corners run from (X1,Y1) to (X2,Y1), (X2,Y2) and (X1,Y2): Point2 shares Y1 with
            ' Point1, Point3 shares X2 with Point2 and Point4 shares X1 with Point1. This is the
            ' layout TriLinearInterpolatePT expects.
            Point1 = New Point(X1, Y1, Z1)
            Point2 = New Point(X2, Y1, Z2)
            Point3 = New Point(X2, Y2, Z3)
            Point4 = New Point(X1, Y2, Z4)

            ' A corner whose Z is still NaN was not found, and Equals detects it because = never
            ' holds for NaN. When its (X, Y) pair is absent, the corner is moved along its row:
            ' corners on X1 to the next lower X and corners on X2 to the next higher one. A row
            ' with X 10 and 30 but no 20, where X1 is 20, moves Point1 to X=10.
            If Z1.Equals(Double.NaN) Then
                If Not DoesXExistWithTemperature(X1, Y1, listeDePoints) Then
                    Point1.X = GetClosestLowValidX(X1, Y1, listeDePoints)
                End If
            End If
            If Z2.Equals(Double.NaN) Then
                If Not DoesXExistWithTemperature(X2, Y1, listeDePoints) Then
                    Point2.X = GetClosestHighValidX(X2, Y1, listeDePoints)
                End If
            End If
            If Z3.Equals(Double.NaN) Then
                If Not DoesXExistWithTemperature(X2, Y2, listeDePoints) Then
                    Point3.X = GetClosestHighValidX(X2, Y2, listeDePoints)
                End If
            End If
            If Z4.Equals(Double.NaN) Then
                If Not DoesXExistWithTemperature(X1, Y2, listeDePoints) Then
                    Point4.X = GetClosestLowValidX(X1, Y2, listeDePoints)
                End If
            End If

            ' Looks up Z again using the corrected X values on the original rows Y1 and Y2.
            ' Unmoved corners read the same Z again; a corner moved to an X that matches no point
            ' keeps NaN.
            If Z1.Equals(Double.NaN) Or Z2.Equals(Double.NaN) Or Z3.Equals(Double.NaN) Or Z4.Equals(Double.NaN) Then
                For Each currentPoint As Point In listeDePoints
                    If Point1.X = currentPoint.X And Y1 = currentPoint.Y Then
                        Z1 = currentPoint.Z
                        Point1.Z = Z1
                    End If
                    If Point2.X = currentPoint.X And Y1 = currentPoint.Y Then
                        Z2 = currentPoint.Z
                        Point2.Z = Z2
                    End If
                    If Point3.X = currentPoint.X And Y2 = currentPoint.Y Then
                        Z3 = currentPoint.Z
                        Point3.Z = Z3
                    End If
                    If Point4.X = currentPoint.X And Y2 = currentPoint.Y Then
                        Z4 = currentPoint.Z
                        Point4.Z = Z4
                    End If
                Next
            End If
            ' The X weight uses only Point1.X and Point2.X, and the Y weight only Point1.Y and
            ' Point3.Y. A moved Point3 or Point4 therefore contributes only its Z.
            Return TriLinearInterpolatePT()

        End If
        Return selectedPoint.Z

    End Function

End Class
End Namespace
