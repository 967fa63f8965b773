' Stand-in for TD.SandDock.DockContainer: the strip at an edge of the form that holds dockable windows, with a caption and a resize edge.
Imports System.Drawing
Imports System.Windows.Forms

Namespace TD.SandDock

    ''' <summary>
    ''' Holds dockable windows at one edge of the form. It shows the open window under a caption
    ''' (with a close button when the window allows it), hides itself when none is open, and is
    ''' resized by dragging its inner edge. ContentSize is its size without that edge.
    ''' </summary>
    Public Class DockContainer
        Inherits Panel

        Private Const GRIP_SIZE As Integer = 4
        Private Const CAPTION_HEIGHT As Integer = 20

        Private mobjManager As SandDockManager
        Private mobjLayoutSystem As LayoutSystemBase
        Private mintContentSize As Integer = 200
        Private mblnDragging As Boolean
        Private mobjDragStart As Point
        Private mintDragStartSize As Integer
        Private ReadOnly mobjCloseButton As New CloseGlyph()

        Public Sub New()
            mobjCloseButton.ForeColor = SystemColors.ControlLightLight
            mobjCloseButton.BackColor = SystemColors.ControlDark
            AddHandler mobjCloseButton.Click, AddressOf CloseButton_Click
            Controls.Add(mobjCloseButton)
            UpdatePadding()
        End Sub

        Public Property Manager() As SandDockManager
            Get
                Return mobjManager
            End Get
            Set(ByVal value As SandDockManager)
                If mobjManager IsNot Nothing Then mobjManager.Containers.Remove(Me)
                mobjManager = value
                If mobjManager IsNot Nothing AndAlso Not mobjManager.Containers.Contains(Me) Then mobjManager.Containers.Add(Me)
            End Set
        End Property

        Public Property LayoutSystem() As LayoutSystemBase
            Get
                Return mobjLayoutSystem
            End Get
            Set(ByVal value As LayoutSystemBase)
                mobjLayoutSystem = value
            End Set
        End Property

        ''' <summary>The width (left / right) or height (top / bottom) of the windows' area.</summary>
        Public Property ContentSize() As Integer
            Get
                Return mintContentSize
            End Get
            Set(ByVal value As Integer)
                mintContentSize = Math.Max(value, CAPTION_HEIGHT)
                ApplyContentSize()
            End Set
        End Property

        ''' <summary>The dockable windows held, in order.</summary>
        Friend Function Windows() As List(Of DockControl)
            Return Controls.OfType(Of DockControl)().ToList()
        End Function

        Private Function ShownWindow() As DockControl
            Return Windows().FirstOrDefault(Function(w) w.IsOpen)
        End Function

        Private ReadOnly Property IsVertical() As Boolean
            Get
                Return Dock = DockStyle.Left OrElse Dock = DockStyle.Right
            End Get
        End Property

        Private Sub ApplyContentSize()
            If IsVertical Then
                Width = mintContentSize + GRIP_SIZE
            ElseIf Dock = DockStyle.Top OrElse Dock = DockStyle.Bottom Then
                Height = mintContentSize + GRIP_SIZE
            End If
        End Sub

        Private Sub UpdatePadding()
            Select Case Dock
                Case DockStyle.Left
                    Padding = New Padding(0, CAPTION_HEIGHT, GRIP_SIZE, 0)
                Case DockStyle.Right
                    Padding = New Padding(GRIP_SIZE, CAPTION_HEIGHT, 0, 0)
                Case DockStyle.Top
                    Padding = New Padding(0, CAPTION_HEIGHT, 0, GRIP_SIZE)
                Case Else
                    Padding = New Padding(0, GRIP_SIZE + CAPTION_HEIGHT, 0, 0)
            End Select
        End Sub

        Private ReadOnly Property CaptionBounds() As Rectangle
            Get
                Return New Rectangle(Padding.Left, Padding.Top - CAPTION_HEIGHT, Math.Max(Width - Padding.Horizontal, 0), CAPTION_HEIGHT)
            End Get
        End Property

        Private ReadOnly Property GripBounds() As Rectangle
            Get
                Select Case Dock
                    Case DockStyle.Left
                        Return New Rectangle(Width - GRIP_SIZE, 0, GRIP_SIZE, Height)
                    Case DockStyle.Right
                        Return New Rectangle(0, 0, GRIP_SIZE, Height)
                    Case DockStyle.Top
                        Return New Rectangle(0, Height - GRIP_SIZE, Width, GRIP_SIZE)
                    Case DockStyle.Bottom
                        Return New Rectangle(0, 0, Width, GRIP_SIZE)
                    Case Else
                        Return Rectangle.Empty
                End Select
            End Get
        End Property

        ''' <summary>Shows the open window, or hides the container when no window is open.</summary>
        Friend Sub UpdateState()
            Dim objShown As DockControl = ShownWindow()
            Visible = objShown IsNot Nothing
            mobjCloseButton.Visible = objShown IsNot Nothing AndAlso objShown.AllowClose
            Dim objCaption As Rectangle = CaptionBounds
            mobjCloseButton.Location = New Point(objCaption.Right - mobjCloseButton.Width - 1, objCaption.Top + 2)
            mobjCloseButton.BringToFront()
            If objShown IsNot Nothing Then objShown.BringToFront()
            Invalidate()
        End Sub

        Private Sub CloseButton_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim objShown As DockControl = ShownWindow()
            If objShown IsNot Nothing Then objShown.Close()
        End Sub

        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            If TypeOf e.Control Is DockControl Then
                Dim objWindow As DockControl = CType(e.Control, DockControl)
                objWindow.Dock = DockStyle.Fill
                If objWindow.LayoutSystemInternal Is Nothing Then
                    objWindow.LayoutSystemInternal = New ControlLayoutSystem()
                    objWindow.LayoutSystemInternal.Controls.Add(objWindow)
                End If
                UpdateState()
            End If
        End Sub

        Protected Overrides Sub OnControlRemoved(ByVal e As ControlEventArgs)
            MyBase.OnControlRemoved(e)
            If TypeOf e.Control Is DockControl Then UpdateState()
        End Sub

        Protected Overrides Sub OnDockChanged(ByVal e As EventArgs)
            MyBase.OnDockChanged(e)
            UpdatePadding()
            ApplyContentSize()
        End Sub

        Protected Overrides Sub OnResize(ByVal eventargs As EventArgs)
            MyBase.OnResize(eventargs)
            If IsVertical Then
                mintContentSize = Math.Max(Width - GRIP_SIZE, 0)
            ElseIf Dock = DockStyle.Top OrElse Dock = DockStyle.Bottom Then
                mintContentSize = Math.Max(Height - GRIP_SIZE, 0)
            End If
            Dim objCaption As Rectangle = CaptionBounds
            mobjCloseButton.Location = New Point(objCaption.Right - mobjCloseButton.Width - 1, objCaption.Top + 2)
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim objShown As DockControl = ShownWindow()
            Dim objCaption As Rectangle = CaptionBounds
            If objCaption.Width <= 0 Then Return
            Using objBrush As New SolidBrush(SystemColors.ControlDark)
                e.Graphics.FillRectangle(objBrush, objCaption)
            End Using
            If objShown IsNot Nothing Then
                Dim objText As Rectangle = New Rectangle(objCaption.Left + 4, objCaption.Top, objCaption.Width - CAPTION_HEIGHT - 4, objCaption.Height)
                TextRenderer.DrawText(e.Graphics, objShown.TabText, Font, objText, SystemColors.ControlLightLight, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.Left)
            End If
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button = MouseButtons.Left AndAlso GripBounds.Contains(e.Location) Then
                mblnDragging = True
                mobjDragStart = PointToScreen(e.Location)
                mintDragStartSize = mintContentSize
                Capture = True
            End If
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If mblnDragging Then
                Dim objNow As Point = PointToScreen(e.Location)
                Dim intDelta As Integer
                Select Case Dock
                    Case DockStyle.Left : intDelta = objNow.X - mobjDragStart.X
                    Case DockStyle.Right : intDelta = mobjDragStart.X - objNow.X
                    Case DockStyle.Top : intDelta = objNow.Y - mobjDragStart.Y
                    Case Else : intDelta = mobjDragStart.Y - objNow.Y
                End Select
                ContentSize = mintDragStartSize + intDelta
            ElseIf GripBounds.Contains(e.Location) Then
                Cursor = If(IsVertical, Cursors.VSplit, Cursors.HSplit)
            Else
                Cursor = Cursors.Default
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            mblnDragging = False
            Capture = False
        End Sub

    End Class

End Namespace
