Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input
Partial Public Class StyleCodeBehind
    Inherits ResourceDictionary

    ''' <summary>
    ''' Shared by every header using this dictionary, so only one popup can be dragged at a time.
    ''' </summary>
    Private isMoving As Boolean = False
    Private position As Point

    Public Sub New()
        InitializeComponent()
    End Sub

    ' called when mouse first moves down over Rectangle 
    Public Sub HandleHeaderMouseDown(sender As Object, e As MouseButtonEventArgs)
        If TypeOf sender Is System.Windows.Shapes.Rectangle Then
            Dim mover = TryCast(sender, Shapes.Rectangle)
            ' The press point is taken relative to the rectangle itself. The popup does not move
            ' until release, so both points share one frame.
            position = e.GetPosition(mover)
            isMoving = True

            Dim rectMover As UIElement = sender
            ' Capture makes sure MouseUp arrives here even if the pointer is released outside the
            ' rectangle.
            rectMover.CaptureMouse()
        End If
    End Sub

    ' called when mouse finally is released over Rectangle 
    Public Sub HandleHeaderMouseUp(sender As Object, e As MouseButtonEventArgs)
        If (isMoving) Then
            ' we were moving, but now we wanna release the mouse and move no more
            If TypeOf sender Is System.Windows.Shapes.Rectangle Then

                ' find the rectangle and unwrap its X/Y coordinates
                Dim mover = TryCast(sender, Shapes.Rectangle)
                Dim clickLocation As Point = e.GetPosition(mover)
                ' The offset is the release point minus the press point. For example, pressing at
                ' (5,5) and releasing at (45,25) moves the popup 40 right and 20 down.
                Dim differenceX As Double = clickLocation.X - position.X
                Dim differenceY As Double = clickLocation.Y - position.Y

                ' retrieve the popup and set its horizontal/vertical offset (left/top) per how much we actually moved the rect
                Dim rect As Shapes.Rectangle = CType(sender, Shapes.Rectangle)
                ' The template must keep this nesting: Rectangle in Grid in Border in a
                ' ContentPresenter inside a ContentControl whose Parent is a Popup. Any other
                ' nesting yields Nothing at some step.
                Dim gridContainer As Grid = TryCast(rect.Parent, Grid)
                Dim borderContainer As Border = TryCast(gridContainer.Parent, Border)
                Dim contentPresenter As ContentPresenter = TryCast(borderContainer.TemplatedParent, ContentPresenter)
                Dim contentControl As ContentControl = TryCast(contentPresenter.TemplatedParent, ContentControl)
                Dim popup As Popup = TryCast(contentControl.Parent, Popup)
                popup.HorizontalOffset += differenceX
                popup.VerticalOffset += differenceY

                ' set isMoving and position to defaults again
                isMoving = False
                ' Clears the drag state so the next press starts from a fresh origin.
                position = New Point()

                Dim rect2 As UIElement = sender
                rect2.ReleaseMouseCapture()
            End If
        End If
    End Sub

End Class
