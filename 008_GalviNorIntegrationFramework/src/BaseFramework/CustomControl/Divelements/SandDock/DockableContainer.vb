' Paints a dockable container's background with a vertical gradient that reuses the MenuBar color
' pair of the selected ColorTheme. CreateBackBrush caches the brush, OnPaintBackground creates it
' on first use and fills the client area, and OnResize rebuilds it. Changing ColorTheme only
' stores the value, so the new colors appear once the brush is next rebuilt.
Imports GalviNor.Util
Imports GalviNor.Util.Form

Namespace BaseFramework.CustomControl.Divelements.SandDock
Public Class DockableContainer

    Private mobjBackBrush As Brush
    Private menumColorTheme As ColorThemeType = ColorThemeType.Windows
    Public Property ColorTheme() As ColorThemeType
        Get
            Return Me.menumColorTheme
        End Get
        Set(ByVal Value As ColorThemeType)
            ' No rebuild happens here, so an existing brush keeps the old theme colors until
            ' OnResize calls CreateBackBrush. Before the first paint, the new theme is simply used
            ' when the brush is built.
            Me.menumColorTheme = Value
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        '-----------------------------
        '-----------------------------
        Me.menumColorTheme = ColorThemeType.Windows
    End Sub
    Public Sub New(ByVal ColorTheme As ColorThemeType)
        Me.New()
        '-----------------------------------------------------------------------
        '-----------------------------------------------------------------------
        Me.menumColorTheme = ColorTheme
        '-----------------------------------------------------------------------
    End Sub

    Private Sub CreateBackBrush()
        ' A width or height of zero ends the call early and leaves any earlier brush in place.
        If Me.ClientRectangle.Width = 0 Or Me.ClientRectangle.Height = 0 Then Exit Sub  'SI RECTANGLE VIDE ON SORT
        '-----------------------------------------------------------------------------
        Dim mobjBackColor1 As Color = GalviNor.Util.Form.ColorTheme.MenuBar_BackColor1(menumColorTheme)
        Dim mobjBackColor2 As Color = GalviNor.Util.Form.ColorTheme.MenuBar_BackColor2(menumColorTheme)
        '-----------------------------------------------------------------------------
        If mobjBackBrush IsNot Nothing Then mobjBackBrush.Dispose()
        mobjBackBrush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, mobjBackColor1, mobjBackColor2, 90, True)
        ' Invalidate(True) queues a repaint of this control and its children with the new brush.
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
        MyBase.OnResize(e)
        '-----------------
        '-----------------
        CreateBackBrush()
        '-----------------

    End Sub

End Class
End Namespace
