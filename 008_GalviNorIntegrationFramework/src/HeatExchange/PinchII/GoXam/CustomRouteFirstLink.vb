' Runs the base route computation, then reshapes a route of four or more points. It removes one
' interior point and moves point 1 to a column-based x at the height of whatever point now sits at
' index 2. Cold links drop point 1 and use (X-1)·Ecart + 20; hot links drop point 2 and use
' (X+1)·Ecart - 10.
Imports System.Windows

Namespace HeatExchange.PinchII.GoXam
Public Class CustomRouteFirstLink
    Inherits Northwoods.GoXam.Route

    ''' <summary>
    ''' Small vertical offset meant for the alignment of arrows where a hot and a cold stream cross.
    ''' </summary>
    Private Const DifferenceY As Double = 0.5       ' Croisement de deux strems chaud et froid génèrent des problème d'alignement de location flecher

#Region "Variables privées"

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
    Private _CoordonneeX As Double = 0

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Of these values, ComputePoints reads only x, ecart and isCold; x is rounded to an integer by
    ''' CInt.
    ''' </summary>
    Public Sub New(x As Double, y As Double, ecart As Double, space As Double, spaceStreamGroups As Double, isCold As Boolean, _YLastPoint As Double, _XLastPoint As Double)
        _X = CInt(x)
        _Y = CInt(y)
        _Ecart = ecart
        _SpacementEntreBranches = space
        _SpaceBetweenStreamGroups = spaceStreamGroups
        _IsCold = isCold
        _CoordonneeY = _YLastPoint
        _CoordonneeX = _XLastPoint
    End Sub

#End Region

#Region "Override"

    Protected Overrides Function ComputePoints() As Boolean

        Dim returnValue As Boolean = MyBase.ComputePoints()

        If returnValue And Me.PointsCount >= 4 Then
            Dim point1 As New Point

            If _IsCold Then
                ' After point 1 is removed, the old point 3 shifts to index 2 and supplies the
                ' height.
                MyBase.RemovePoint(1)
                Dim premierPoint As Point = GetPoint(0)
                Dim deuxiemePoint As Point = GetPoint(1)
                Dim troisiemePoint As Point = GetPoint(2)

                ' Example: X 3 and Ecart 60 give x 140 for a cold link.
                point1 = New Point(((_X - 1) * _Ecart) + 2 * 10, troisiemePoint.Y)

            Else
                MyBase.RemovePoint(2)
                Dim premierPoint As Point = GetPoint(0)
                Dim deuxiemePoint As Point = GetPoint(1)
                Dim troisiemePoint As Point = GetPoint(2)

                ' Example: X 3 and Ecart 60 give x 230 for a hot link.
                point1 = New Point(((_X + 1) * _Ecart) - 10, troisiemePoint.Y)
            End If
            MyBase.SetPoint(1, point1)
        End If

        Return returnValue
    End Function

#End Region

End Class
End Namespace
