Option Strict On
Option Explicit On

Namespace Interpolation
Public Class SubCriticalInterpolationService
    Inherits InterpolationService


    ''' <summary>
    ''' An exact grid hit returns the tabulated Z with no interpolation.
    ''' </summary>
    Protected Overrides Function GetZ(ByRef selectedPoint As Point, ByVal listeDePoints As List(Of Point)) As Double
        Dim x1, x2, y1, y2 As Double
        If Not VerifyPointExists(selectedPoint, listeDePoints) Then
            Dim z1 As Double = Double.NaN
            Dim z2 As Double = Double.NaN
            Dim z3 As Double = Double.NaN
            Dim z4 As Double = Double.NaN
            ' x1, x2, y1, y2 start at 0. GetClosePoints resets them before searching the table.
            GetClosePoints(x1, x2, y1, y2, z1, z2, z3, z4, listeDePoints)
            Point1 = New Point(x1, y1, z1)
            Point2 = New Point(x2, y2, z2)
            'We Reverse Point3 and Points4 to have a NW => SE rotation
            Point3 = New Point(x2, y2, z3) 'SE
            Point4 = New Point(x1, y1, z4) 'SW
            Return TriLinearInterpolatePT()

        End If
        Return selectedPoint.Z
    End Function

    Protected Overrides Sub GetClosePoints(ByRef X1 As Double, ByRef X2 As Double, ByRef Y1 As Double, ByRef Y2 As Double, _
            ByRef Z1 As Double, ByRef Z2 As Double, ByRef Z3 As Double, ByRef Z4 As Double, ByVal listeDePoints As List(Of Point))

        X1 = Double.NegativeInfinity
        Y1 = Double.NegativeInfinity
        X2 = Double.NegativeInfinity
        Y2 = Double.NegativeInfinity
        ' Seeds X2 and Y2 with the table maxima so the next pass can only lower them.
        For Each currentPoint As Point In listeDePoints
            If currentPoint.X > X2 Then
                X2 = currentPoint.X
            End If
            If currentPoint.Y > Y2 Then
                Y2 = currentPoint.Y
            End If
        Next


        For Each currentPoint As Point In listeDePoints
            ' X1 is inclusive and X2 is strict, so a target X found in the table never gives
            ' X1 = X2.
            If currentPoint.X <= SelectedPoint.X And currentPoint.X > X1 And currentPoint.X < X2 Then
                X1 = currentPoint.X
            End If
            If currentPoint.X > SelectedPoint.X And currentPoint.X < X2 Then
                X2 = currentPoint.X
            End If
        Next

        For Each currentPoint As Point In listeDePoints
            ' Y1 is searched only on column X1 and Y2 only on column X2. That gives a lower-left
            ' and an upper-right point. As for X, Y1 is inclusive and Y2 is strict, so a target Y
            ' found in the table never gives Y1 = Y2.
            If currentPoint.X = X1 And currentPoint.Y <= SelectedPoint.Y And currentPoint.Y > Y1 And currentPoint.Y < Y2 Then
                Y1 = currentPoint.Y
            End If
            If currentPoint.X = X2 And currentPoint.Y > SelectedPoint.Y And currentPoint.Y < Y2 Then
                Y2 = currentPoint.Y
            End If
        Next

        For Each currentPoint As Point In listeDePoints
            ' ElseIf: if both corners are the same table point, only Z1 and Z4 are filled.
            If X1 = currentPoint.X And Y1 = currentPoint.Y Then
                Z1 = currentPoint.Z
                Z4 = currentPoint.Z
            ElseIf X2 = currentPoint.X And Y2 = currentPoint.Y Then
                Z2 = currentPoint.Z
                Z3 = currentPoint.Z
            End If
        Next

    End Sub


End Class
End Namespace
