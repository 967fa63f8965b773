' Base for table interpolation over Points with coordinates X and Y and value Z. Interpolate
' stores the query in the SelectedPoint field and passes it to the subclass's GetZ. GetZ fills the
' corner fields Point1 to Point4 and calls one of the shared formulas. Those formulas and the
' subclasses' search routines read the fields rather than parameters, so they give meaningful
' results only after Interpolate has set SelectedPoint and the corners have been filled.
Option Strict On
Option Explicit On

Namespace Interpolation
Public MustInherit Class InterpolationService
    Protected Point1, Point2, Point3, Point4, SelectedPoint As Point

    Public Function Interpolate(ByVal X As Double, ByVal Y As Double, ByVal listeDePoints As List(Of Point)) As Double
        ' Z starts as NaN; GetZ either copies a table Z into it by exact match or computes a
        ' value.
        SelectedPoint = New Point(X, Y, Double.NaN)
        Return GetZ(SelectedPoint, listeDePoints)
    End Function

    Protected Function LinearInterpolation(ByVal X1 As Double, ByVal X2 As Double, ByVal Xa As Double, ByVal Y1 As Double, ByVal Y2 As Double) As Double
        ' Straight line through (X1,Y1) and (X2,Y2) evaluated at Xa; with X1=10, X2=20, Y1=100,
        ' Y2=200 and Xa=15, the result is 0.5 * 100 + 100 = 150.
        Return (Xa - X1) / (X2 - X1) * (Y2 - Y1) + Y1

    End Function

    Protected Function LinearInterpolateP() As Double
        ' Line through Point1 and Point2 in X, evaluated at SelectedPoint.X. With X 10 and 20, Z
        ' 100 and 200 and a query X of 15, the result is (-1500 + 2000 - 2000) / -10 = 150.
        Return ((Point1.Z - Point2.Z) * SelectedPoint.X + Point1.X * Point2.Z - Point2.X * Point1.Z) / (Point1.X - Point2.X)
    End Function

    Protected Function LinearInterpolateT() As Double
        Return ((Point1.Z - Point2.Z) * SelectedPoint.Y + Point1.Y * Point2.Z - Point2.Y * Point1.Z) / (Point1.Y - Point2.Y)
    End Function

    ''' <summary>
    ''' Bilinear blend: the X fraction comes from Point1 and Point2 and the Y fraction from Point1
    ''' and Point3. It assumes Point4 shares Point1's X and Point3 shares Point2's X. With corners
    ''' (10,1,100), (20,1,200), (20,2,400), (10,2,300) and query (15,1.5), both fractions are 0.5,
    ''' Z12 = 150, Z34 = 350 and the result is 250.
    ''' </summary>
    Protected Function TriLinearInterpolatePT() As Double

        Dim Z12, Z34, dLnP, dLnT As Double
        dLnP = (SelectedPoint.X - Point2.X) / (Point1.X - Point2.X)
        dLnT = (SelectedPoint.Y - Point3.Y) / (Point1.Y - Point3.Y)
        Z12 = Point2.Z + dLnP * (Point1.Z - Point2.Z)
        Z34 = Point3.Z + dLnP * (Point4.Z - Point3.Z)
        Return (Z34 + dLnT * (Z12 - Z34))

    End Function


    ''' <summary>
    ''' The first exact X,Y match wins. Its Z is written into the query point, which is the
    ''' SelectedPoint object when reached through Interpolate.
    ''' </summary>
    Protected Function VerifyPointExists(ByRef selectedPoint As Point, ByVal listeDePoints As List(Of Point)) As Boolean
        For Each currentPoint As Point In listeDePoints
            If currentPoint.X = selectedPoint.X And currentPoint.Y = selectedPoint.Y Then
                selectedPoint.Z = currentPoint.Z
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Looks for the X anywhere in the table, on any row; VerifiyYExists does the same for Y.
    ''' </summary>
    Protected Function VerifiyXExists(ByRef selectedPoint As Point, ByVal listeDePoints As List(Of Point)) As Boolean
        For Each currentPoint As Point In listeDePoints
            If currentPoint.X = selectedPoint.X Then
                Return True
            End If
        Next

        Return False
    End Function


    Protected Function VerifiyYExists(ByRef selectedPoint As Point, ByVal listeDePoints As List(Of Point)) As Boolean
        For Each currentPoint As Point In listeDePoints
            If currentPoint.Y = selectedPoint.Y Then
                Return True
            End If
        Next

        Return False
    End Function


    Protected MustOverride Function GetZ(ByRef selectedPoint As Point, ByVal listeDePoints As List(Of Point)) As Double

    Protected MustOverride Sub GetClosePoints(ByRef X1 As Double, ByRef X2 As Double, ByRef Y1 As Double, ByRef Y2 As Double, _
                                              ByRef Z1 As Double, ByRef Z2 As Double, ByRef Z3 As Double, ByRef Z4 As Double, ByVal listeDePoints As List(Of Point))

End Class
End Namespace
