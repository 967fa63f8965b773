' Paints a vertical gradient behind a menu bar in the colors of the selected ColorTheme.
' CreateBackBrush builds a brush sized to the client area. OnPaintBackground fills with that
' brush, building it first if needed. Resizing or changing the theme rebuilds it, and the Disposed
' handler frees it.
Imports GalviNor.Util
Imports GalviNor.Util.Form

Namespace BaseFramework.CustomControl.Divelements.SandBar
Public Class MenuBar

    Private mobjBackBrush As Brush
    Private menumColorTheme As ColorThemeType = ColorThemeType.Windows
    Public Property ColorTheme() As ColorThemeType
        Get
            Return Me.menumColorTheme
        End Get
        Set(ByVal Value As ColorThemeType)
            Me.menumColorTheme = Value
            ' Rebuilds at once so the next paint shows the new theme. A zero-size control skips
            ' this and builds the brush on a later resize or paint.
            CreateBackBrush()
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        '-----------------------------
        '-----------------------------
        Me.menumColorTheme = ColorThemeType.Windows
    End Sub
    Public Sub New(ByVal ColorTheme As ColorThemeType)
        ' Runs the parameterless constructor, then replaces its default theme. The field is set
        ' directly, so no brush is built yet.
        Me.New()
        '-----------------------------------------------------------------------
        '-----------------------------------------------------------------------
        Me.menumColorTheme = ColorTheme
        '-----------------------------------------------------------------------
    End Sub

    Private Sub CreateBackBrush()
        ' LinearGradientBrush cannot be built on an empty rectangle, so nothing happens while
        ' width or height is zero.
        If Me.ClientRectangle.Width = 0 Or Me.ClientRectangle.Height = 0 Then Exit Sub  'SI RECTANGLE VIDE ON SORT
        '-----------------------------------------------------------------------------
        Dim mobjBackColor1 As Color = GalviNor.Util.Form.ColorTheme.MenuBar_BackColor1(menumColorTheme)
        Dim mobjBackColor2 As Color = GalviNor.Util.Form.ColorTheme.MenuBar_BackColor2(menumColorTheme)
        '-----------------------------------------------------------------------------
        If mobjBackBrush IsNot Nothing Then mobjBackBrush.Dispose()
        ' Angle 90 runs the gradient from the first color at the top edge to the second at the
        ' bottom.
        mobjBackBrush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, mobjBackColor1, mobjBackColor2, 90, True)
        Me.Invalidate(True)

    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaintBackground(pevent)
        '-------------------------------
        '-------------------------------
        If Me.ClientRectangle.Width = 0 Or Me.ClientRectangle.Height = 0 Then Exit Sub  'SI RECTANGLE VIDE ON SORT
        '-------------------------------
        '-------------------------------
        If mobjBackBrush Is Nothing Then CreateBackBrush()
        pevent.Graphics.FillRectangle(mobjBackBrush, Me.ClientRectangle)
        '-------------------------------

    End Sub

    Protected Overloads Overrides Sub OnResize(ByVal e As System.EventArgs)
        ' The brush is tied to the rectangle it was built for, so each resize rebuilds it.
        MyBase.OnResize(e)
        '-----------------
        '-----------------
        CreateBackBrush()
        '-----------------

    End Sub

    Private Sub MenuBar_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If mobjBackBrush IsNot Nothing Then mobjBackBrush.Dispose()
        mobjBackBrush = Nothing
    End Sub

End Class
End Namespace
