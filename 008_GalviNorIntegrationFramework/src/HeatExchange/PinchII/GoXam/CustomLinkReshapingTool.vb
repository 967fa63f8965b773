' Lets the user reshape a link by dragging handles on its route. UpdateAdornments builds a panel
' of yellow handles: ellipses on interior points and diamonds at segment midpoints. DoReshape
' moves a point, or inserts one when a midpoint handle is dragged. When the button is released, a
' moved interior point is dropped if it lies within 3 units of the line between its neighbours,
' checked with NearestPointOnLine. InsertionIndex records a point added during the current drag so
' DoCancel can remove it. After any change to the point count, the adornment is discarded and
' rebuilt so handle indices match the route again.
Imports Northwoods.GoXam.Tool

Imports System.Windows.Media
Imports System.Windows
Imports System.Windows.Input
Imports Northwoods.GoXam

Namespace HeatExchange.PinchII.GoXam

Public Class CustomLinkReshapingTool
    Inherits LinkReshapingTool

    ''' <summary>
    ''' Key under which the handle adornment is stored on the link; UpdateAdornments, DoReshape and
    ''' DoCancel all look it up or replace it through this same key.
    ''' </summary>
    Private Const ToolCategory As String = "ReshapeLink"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Builds or repositions the handles for a link; parts that are not links are ignored.
    ''' </summary>
    Public Overrides Sub UpdateAdornments(targetPart As Part)
        Dim targetLink As Northwoods.GoXam.Link = TryCast(targetPart, Northwoods.GoXam.Link)
        If targetLink Is Nothing Then
            Return
        End If
        Dim toolAdornment As Adornment = Nothing
        If targetLink.IsSelected Then
            Dim path As FrameworkElement = targetLink.Path
            If path IsNot Nothing AndAlso targetLink.CanReshape() AndAlso Part.IsVisibleElement(path) Then
                ' An adornment already stored is reused and only repositioned; a new panel is
                ' built only when none exists.
                toolAdornment = targetLink.GetAdornment(ToolCategory)
                If toolAdornment Is Nothing Then
                    Dim linkRoute As Northwoods.GoXam.Route = targetLink.Route
                    Dim pts = linkRoute.Points
                    Dim pointsCount = linkRoute.PointsCount
                    ' With fewer than two points there is no segment to put handles on, so nothing
                    ' is created.
                    If pointsCount < 2 Then
                        Return
                    End If
                    Dim panel As New LinkPanel()
                    Dim p1 As Integer = linkRoute.FirstPickIndex
                    Dim p2 As Integer = linkRoute.LastPickIndex
                    ' One pass per segment between the pick indices. For FirstPickIndex 1 and
                    ' LastPickIndex 4, segments 1 to 3 each get a midpoint diamond and points 2
                    ' and 3 get ellipses, so the end points carry no handles.
                    For i As Integer = p1 To p2 - 1

                        ' Ellipses mark interior points. Their Fraction is left unset, and
                        ' DoReshape reads that as 0, meaning the point at index i itself is moved.
                        If i > p1 Then

                            Dim h2 As New ToolHandle()
                            h2.Width = 6
                            h2.Height = 6
                            h2.Fill = Brushes.Yellow
                            h2.Stroke = Brushes.Black
                            h2.StrokeThickness = 1
                            Dim element As FrameworkElement = h2
                            NodePanel.SetFigure(element, NodeFigure.Ellipse)
                            LinkPanel.SetIndex(element, i)
                            ReshapingBaseTool.SetReshapeBehavior(element, ReshapeBehavior.All)
                            element.Cursor = Cursors.Hand
                            panel.Children.Add(element)

                        End If

                        Dim h As New ToolHandle()
                        h.Width = 6
                        h.Height = 6
                        h.Fill = Brushes.Yellow
                        h.Stroke = Brushes.Black
                        h.StrokeThickness = 1
                        Dim e As FrameworkElement = h
                        NodePanel.SetFigure(e, NodeFigure.Diamond)
                        LinkPanel.SetIndex(e, i)
                        ' Fraction 0.5 places the diamond halfway along segment i; DoReshape takes
                        ' any non-zero fraction as a request to insert a new point.
                        LinkPanel.SetFraction(e, 0.5)
                        ReshapingBaseTool.SetReshapeBehavior(e, ReshapeBehavior.All)
                        e.Cursor = Cursors.Hand
                        panel.Children.Add(e)
                    Next
                    toolAdornment = New Adornment()
                    toolAdornment.AdornedElement = path
                    toolAdornment.Category = ToolCategory
                    toolAdornment.Content = panel
                    toolAdornment.LocationSpot = Spot.TopLeft
                End If
            End If
            If toolAdornment IsNot Nothing Then
                ' Anchors the adornment at the path's top-left so the LinkPanel lays handles out
                ' against the path; Remeasure refreshes the layout for the current route.
                Dim p As Point = targetLink.GetElementPoint(path, Spot.TopLeft)
                toolAdornment.Position = p
                toolAdornment.Remeasure()
            End If
        End If
        ' Reached on every path after the cast, so an unselected or non-reshapable link stores
        ' Nothing and loses its handles.
        targetLink.SetAdornment(ToolCategory, toolAdornment)
    End Sub

    ''' <summary>
    ''' Called while a handle is dragged. Fraction 0 moves the route point at HandleIndex; any other
    ''' fraction inserts a point and then hands the drag over to the new point's handle, so later
    ''' moves in the same drag take the first branch.
    ''' </summary>
    Protected Overrides Sub DoReshape(newPoint As Point)
        Dim reshapedLink As Northwoods.GoXam.Link = Me.AdornedLink
        Dim linkRoute As Northwoods.GoXam.Route = reshapedLink.Route
        Select Case ReshapingBaseTool.GetReshapeBehavior(Me.Handle)
            Case Is <> ReshapeBehavior.None
                Dim index As Integer = Me.HandleIndex
                Dim f As Double = LinkPanel.GetFraction(Me.Handle)
                If f = 0 Then
                    linkRoute.SetPoint(index, newPoint)
                    ' if moving a point model data, check if it should be removed
                    If Me.Diagram.LastMouseEventArgs.LeftButton = MouseButtonState.Released AndAlso index > linkRoute.FirstPickIndex AndAlso index < linkRoute.LastPickIndex Then
                        Dim p0 = linkRoute.GetPoint(index - 1)
                        Dim p1 = linkRoute.GetPoint(index)
                        Dim p2 = linkRoute.GetPoint(index + 1)
                        Dim p3 As Point
                        ' p3 is the point on segment p0-p2 nearest to p1. The point goes if that
                        ' projection lies within the segment and its squared distance is under 9.
                        ' Example: p0 (0,0), p2 (10,0) and p1 (5,2) give p3 (5,0) and squared
                        ' distance 4, so p1 is removed.
                        If NearestPointOnLine(p0, p2, p1, p3) AndAlso ((p3.X - p1.X) * (p3.X - p1.X) + (p3.Y - p1.Y) * (p3.Y - p1.Y) < 9) Then
                            linkRoute.RemovePoint(index)

                            ' Removing a point shifts later indices, so the old handles are
                            ' dropped and rebuilt to match.
                            reshapedLink.SetAdornment(ToolCategory, Nothing)
                            Me.UpdateAdornments(reshapedLink)
                        End If
                    End If
                Else

                    ' A midpoint handle on segment i inserts at i+1, between that segment's two
                    ' ends.
                    index += 1
                    linkRoute.InsertPoint(index, newPoint)
                    ' Kept so DoCancel can take this inserted point back out if the drag is
                    ' cancelled.
                    Me.InsertionIndex = index
                    reshapedLink.SetAdornment(ToolCategory, Nothing)
                    Me.UpdateAdornments(reshapedLink)
                    Dim toolAdornment = reshapedLink.GetAdornment(ToolCategory)
                    If toolAdornment Is Nothing Then
                        Return
                    End If
                    Dim panel = TryCast(toolAdornment.FindDescendant(Function(child) TypeOf child Is LinkPanel), LinkPanel)
                    If panel Is Nothing Then
                        Return
                    End If
                    ' Retargets the active handle to the ellipse at the inserted index, so the
                    ' rest of the drag moves the new point; if no handle matches, FirstOrDefault
                    ' sets Handle to Nothing.
                    Me.Handle = panel.Children.OfType(Of ToolHandle)().FirstOrDefault(Function(h) LinkPanel.GetIndex(h) = index AndAlso LinkPanel.GetFraction(h) = 0)
                    Me.HandleIndex = index
                End If
        End Select
    End Sub

    Private _m_InsertionIndex As Integer
    Private Property InsertionIndex() As Integer
        Get
            Return _m_InsertionIndex
        End Get
        Set(value As Integer)
            _m_InsertionIndex = value
        End Set
    End Property

    Public Overrides Sub DoStart()
        MyBase.DoStart()
        ' 0 means nothing was inserted in this drag; inserts always go at index+1, so a real
        ' insertion index is at least 1.
        Me.InsertionIndex = 0
    End Sub

    Public Overrides Sub DoStop()
        MyBase.DoStop()
    End Sub

    Public Overrides Sub DoCancel()
        ' A drag that inserted a point is undone by removing that point and rebuilding the
        ' handles, then stopping the tool directly instead of using the base cancel.
        If Me.InsertionIndex > 0 Then
            Me.AdornedLink.Route.RemovePoint(Me.InsertionIndex)
            Me.AdornedLink.SetAdornment(ToolCategory, Nothing)
            Me.UpdateAdornments(Me.AdornedLink)
            StopTool()
        Else
            MyBase.DoCancel()
        End If
    End Sub



    ''' <summary>
    ''' Projects p onto segment a-b. It writes the nearest point on the segment to result and
    ''' returns True only when the projection falls between the ends; otherwise result is the nearer
    ''' end and the return is False. Vertical and horizontal segments are clamped directly.
    ''' </summary>
    Public Shared Function NearestPointOnLine(a As Point, b As Point, p As Point, ByRef result As Point) As Boolean
        Dim x1 As Double = a.X
        Dim y1 As Double = a.Y
        Dim x2 As Double = b.X
        Dim y2 As Double = b.Y
        Dim px As Double = p.X
        Dim py As Double = p.Y
        If x1 = x2 Then
            Dim y3 As Double, y4 As Double
            If y1 < y2 Then
                y3 = y1
                y4 = y2
            Else
                y3 = y2
                y4 = y1
            End If
            Dim y As Double = py
            If y < y3 Then
                result = New Point(x1, y3)
                Return False
            ElseIf y > y4 Then
                result = New Point(x1, y4)
                Return False
            Else
                result = New Point(x1, y)
                Return True
            End If
        ElseIf y1 = y2 Then
            Dim x3 As Double, x4 As Double
            If x1 < x2 Then
                x3 = x1
                x4 = x2
            Else
                x3 = x2
                x4 = x1
            End If
            Dim x As Double = px
            If x < x3 Then
                result = New Point(x3, y1)
                Return False
            ElseIf x > x4 Then
                result = New Point(x4, y1)
                Return False
            Else
                result = New Point(x, y1)
                Return True
            End If
        Else
            Dim r As Double = ((x2 - x1) * (x2 - x1) + (y2 - y1) * (y2 - y1))
            ' u is the projection's position along a-b, 0 at a and 1 at b. Example: a (0,0), b
            ' (4,4), p (4,0) give r 32 and u 16/32 = 0.5, so the result is (2,2) and True.
            Dim u As Double = (((x1 - px) * (x1 - x2)) + ((y1 - py) * (y1 - y2))) / r
            If u < 0 Then
                result = a
                Return False
            ElseIf u > 1 Then
                result = b
                Return False
            End If
            Dim x As Double = x1 + u * (x2 - x1)
            Dim y As Double = y1 + u * (y2 - y1)
            result = New Point(x, y)
            Return True
        End If
    End Function

End Class
End Namespace
