' A control that draws its Text rotated so it reads from bottom to top. The text is held in
' labelText rather than in the base control, and both a Text change and a resize invalidate the
' control so OnPaint redraws it.
Namespace BaseFramework.CustomControl
Public Class VerticalLabel
    Inherits System.Windows.Forms.Control
    Private labelText As String

    Private components As System.ComponentModel.Container = Nothing

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected  _
    Overrides Sub Dispose( _
    ByVal disposing As Boolean)
        ' Releases the container only on explicit disposal, not when called from a finalizer.
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Size = New System.Drawing.Size(24, 100)
    End Sub

    Protected  _
    Overrides Sub OnPaint( _
    ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim clr As System.Drawing.Color
        Dim myPen As New Pen(clr, 0)
        Dim myBrushFill As New SolidBrush(clr)
        Dim myBrushText As New SolidBrush(MyBase.ForeColor)

        MyBase.OnPaint(e)

        Dim W As Single = Me.Size.Width
        Dim H As Single = Me.Size.Height

        e.Graphics.DrawRectangle(myPen, 0, 0, W, H)
        e.Graphics.FillRectangle(myBrushFill, 0, 0, W, H)

        Dim X As Single = 0
        Dim Y As Single = H
        ' Moves the origin to the bottom-left corner and turns the axes 270 degrees, so text drawn
        ' at (0,0) starts at the bottom and runs upward; at the default 24 by 100 size it starts
        ' at (0,100) and heads toward (0,0).
        e.Graphics.TranslateTransform(X, Y)
        e.Graphics.RotateTransform(270)

        e.Graphics.DrawString(labelText, Me.Font, myBrushText, 0, 0)

        myPen.Dispose()
        myBrushFill.Dispose()
        myBrushText.Dispose()

    End Sub

    Private Sub VTextBox_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Redraw the control upon resizing.
        Me.Invalidate()
    End Sub

    <System.ComponentModel.Category("Verticallabel"), _
     System.ComponentModel.Description( _
    "Text is displayed vertiaclly in container")> _
    Public  _
    Overrides Property Text() As String
        Get
            Return (Me.labelText)
        End Get
        Set(ByVal Value As String)
            ' Stored without passing through Control.Text, so TextChanged is not raised.
            Me.labelText = Value
            Me.Invalidate()
        End Set
    End Property

End Class
End Namespace
