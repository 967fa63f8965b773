' Runs the base route computation, then places the two middle points of a four-point link on one
' horizontal line derived from grid coordinates. The line's height is YPoint1 times the branch
' spacing plus the stream-group offset. Horizontal positions come from X, XPoint1 and the merge
' and split columns, each scaled by Ecart, and are chosen by the cold flag and the
' more-than-one-layer flag. Routes with any other point count keep the base points.
Imports Northwoods.GoXam
Imports System.Windows

Namespace HeatExchange.PinchII.GoXam
Public Class CustomRoute
    Inherits Northwoods.GoXam.Route

#Region "Variables privées"

    Private _CurrentPositionY As Double = 0
    Private _CurrentPositionYTemp As Double = 0
    Private _CurrentPositionX As Double = 0
    Private _CounterListe As Integer = 0
    Private _Ecart As Double = 0
    Private _SpacementEntreBranches As Double = 0
    Private _X As Integer = 0
    Private _Y As Integer = 0
    Private _BMoreThanOneLayer As Boolean = False
    Private _XPoint1 As Double = 0
    Private _YPoint1 As Double = 0
    Private _XPoint2 As Double = 0
    Private _YPoint2 As Double = 0
    Private _SpaceBetweenStreamGroups As Double = 0
    Private _IsCold As Boolean = True
    Private _MergingPointX As Double = 0
    Private _CoordonneeXSplit As Double = 0

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Positions are column and row indices scaled later by Ecart and spacing; x and y are rounded
    ''' to integers by CInt, while the point, merge and split values stay as doubles.
    ''' </summary>
    Public Sub New(x As Double, y As Double, count As Integer, ecart As Double, space As Double, moreThanOneLayer As Boolean, xPoint1 As Double, yPoint1 As Double, xPoint2 As Double, yPoint2 As Double, spaceStreamGroups As Double, isCold As Boolean, coordonneeXMergingPoint As Double, CoordonneeXSplit As Double)
        _X = CInt(x)
        _Y = CInt(y)
        _CounterListe = count
        _Ecart = ecart
        _SpacementEntreBranches = space
        _BMoreThanOneLayer = moreThanOneLayer
        _XPoint1 = xPoint1
        _YPoint1 = yPoint1
        _XPoint2 = xPoint2
        _YPoint2 = yPoint2
        _SpaceBetweenStreamGroups = spaceStreamGroups
        _IsCold = isCold
        _MergingPointX = coordonneeXMergingPoint
        _CoordonneeXSplit = CoordonneeXSplit
    End Sub

#End Region

#Region "Override"

    Protected Overrides Function ComputePoints() As Boolean

        Dim returnValue As Boolean = MyBase.ComputePoints()

        ' Only a four-point route has exactly two interior points to place; if the base
        ' computation fails or the count differs, nothing is changed.
        If returnValue And Me.PointsCount = 4 Then
            Dim point1 As New Point
            Dim point2 As New Point

            ' Example: YPoint1 2, spacing 40 and group offset 10 give y 90 for both middle points,
            ' so the middle segment is horizontal.
            _CurrentPositionY = _YPoint1 * _SpacementEntreBranches + _SpaceBetweenStreamGroups
            _CurrentPositionYTemp = _Y * _SpacementEntreBranches + _SpaceBetweenStreamGroups

            If _IsCold Then
                If _BMoreThanOneLayer Then
                    ' With more than one layer, cold routes span from just right of the split
                    ' column to just left of the column after the merge point.
                    point1 = New Point(((_CoordonneeXSplit - 1) * _Ecart) + 20, _CurrentPositionY)
                    point2 = New Point(((_MergingPointX + 1) * _Ecart) - 10, _CurrentPositionY)
                Else
                    ' Single-layer cold routes put point1 at two thirds and point2 at one third of
                    ' column X: X 3 and Ecart 60 give x 220 then 200, so the segment runs right to
                    ' left.
                    point1 = New Point((_X * _Ecart) + ((_Ecart / 3) * 2), _CurrentPositionY)
                    point2 = New Point((_X * _Ecart) + ((_Ecart / 3) * 1), _CurrentPositionY)
                End If
            Else
                If _BMoreThanOneLayer Then
                    point1 = New Point((_XPoint1 * _Ecart) - 10, _CurrentPositionY)
                    point2 = New Point(((_MergingPointX - 1) * _Ecart) + 20, _CurrentPositionY)
                Else
                    ' Single-layer hot routes use column X-1 in the opposite order, one third then
                    ' two thirds, so the segment runs left to right.
                    point1 = New Point(((_X - 1) * _Ecart) + ((_Ecart / 3) * 1), _CurrentPositionY)
                    point2 = New Point(((_X - 1) * _Ecart) + ((_Ecart / 3) * 2), _CurrentPositionY)
                End If
            End If
            MyBase.SetPoint(1, point1)
            MyBase.SetPoint(2, point2)
            MyBase.SetPoint(1, point1)
        End If

        Return returnValue
    End Function

#End Region

End Class
End Namespace
