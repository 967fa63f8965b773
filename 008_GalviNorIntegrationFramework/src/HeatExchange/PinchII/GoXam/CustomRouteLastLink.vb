' Runs the base route computation, then trims a route of four or more points by one interior point
' and moves point 1 to a column-based x at the height of point 0, so the first segment is
' horizontal. Cold links remove point 2 and use (X+1)·Ecart - 10; hot links remove point 1 and use
' (X-1)·Ecart + 20.
Imports System.Windows

Namespace HeatExchange.PinchII.GoXam
Public Class CustomRouteLastLink
    Inherits Northwoods.GoXam.Route

#Region "Private Variables"

    Private _CurrentPositionY As Double = 0
    Private _CurrentPositionYTemp As Double = 0
    Private _CurrentPositionX As Double = 0
    Private _Ecart As Double = 0
    Private _SpacementEntreBranches As Double = 0
    Private _X As Integer = 0
    Private _Y As Integer = 0
    Private _SpaceBetweenStreamGroups As Double = 0
    Private _IsCold As Boolean = True
    Private _CoordonneeY As Double = 0

#End Region

#Region "Constructors"

    ''' <summary>
    ''' ComputePoints reads only x, ecart and isCold from these; x is rounded by CInt.
    ''' </summary>
    Public Sub New(x As Double, y As Double, ecart As Double, space As Double, spaceStreamGroups As Double, isCold As Boolean, _YLastPoint As Double)
        _X = CInt(x)
        _Y = CInt(y)
        _Ecart = ecart
        _SpacementEntreBranches = space
        _SpaceBetweenStreamGroups = spaceStreamGroups
        _IsCold = isCold
        _CoordonneeY = _YLastPoint
    End Sub

#End Region

#Region "Override"

    Protected Overrides Function ComputePoints() As Boolean

        Dim returnValue As Boolean = MyBase.ComputePoints()

        If returnValue And Me.PointsCount >= 4 Then
            Dim point1 As New Point

            If _IsCold Then
                MyBase.RemovePoint(2)
                Dim premierPoint As Point = GetPoint(0)
                Dim deuxiemePoint As Point = GetPoint(1)
                Dim troisiemePoint As Point = GetPoint(2)

                ' Example: X 3 and Ecart 60 put the cold link's point 1 at x 230, level with the
                ' start point.
                point1 = New Point(((_X + 1) * _Ecart) - 10, premierPoint.Y)
            Else
                MyBase.RemovePoint(1)
                Dim premierPoint As Point = GetPoint(0)
                Dim deuxiemePoint As Point = GetPoint(1)
                Dim troisiemePoint As Point = GetPoint(2)

                point1 = New Point(((_X - 1) * _Ecart) + 2 * 10, premierPoint.Y)
            End If
            MyBase.SetPoint(1, point1)
        End If

        Return returnValue
    End Function

#End Region

End Class

End Namespace
