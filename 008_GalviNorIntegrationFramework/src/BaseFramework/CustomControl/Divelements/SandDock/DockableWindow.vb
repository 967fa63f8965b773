' Fills a dockable window's background with a top-to-bottom gradient in the MenuBar colors of its
' ColorTheme. The brush lives in one field. OnPaintBackground builds it while it is still Nothing
' and paints with it, OnResize swaps it for one matching the new size, and setting ColorTheme
' changes only the stored theme.
Imports GalviNor.Util
Imports GalviNor.Util.Form

Namespace BaseFramework.CustomControl.Divelements.SandDock
Public Class DockableWindow

    Private mobjBackBrush As Brush
    Private menumColorTheme As ColorThemeType = ColorThemeType.Windows
    Public Property ColorTheme() As ColorThemeType
        Get
            Return Me.menumColorTheme
        End Get
        Set(ByVal Value As ColorThemeType)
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
        ' Chains to the parameterless constructor so component setup runs before the theme is
        ' replaced.
        Me.New()
        '-----------------------------------------------------------------------
        '-----------------------------------------------------------------------
        Me.menumColorTheme = ColorTheme
        '-----------------------------------------------------------------------
    End Sub

    Private Sub CreateBackBrush()
        ' A zero-size ClientRectangle, such as a window collapsed to zero height, cannot back a
        ' gradient brush.
        If Me.ClientRectangle.Width = 0 Or Me.ClientRectangle.Height = 0 Then Exit Sub  'SI RECTANGLE VIDE ON SORT
        '-----------------------------------------------------------------------------
        Dim mobjBackColor1 As Color = GalviNor.Util.Form.ColorTheme.MenuBar_BackColor1(menumColorTheme)
        Dim mobjBackColor2 As Color = GalviNor.Util.Form.ColorTheme.MenuBar_BackColor2(menumColorTheme)
        '-----------------------------------------------------------------------------
        If mobjBackBrush IsNot Nothing Then mobjBackBrush.Dispose()
        mobjBackBrush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, mobjBackColor1, mobjBackColor2, 90, True)
        Me.Invalidate(True)

    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        ' Base painting runs first. The zero-size check below then returns before any brush is
        ' needed, because none can be built for an empty area.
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
        ' Each new size needs a new brush; a 250x400 window resized to 250x600 is refilled with a
        ' gradient over 600 pixels of height.
        MyBase.OnResize(e)
        '-----------------
        '-----------------
        CreateBackBrush()
        '-----------------

    End Sub

End Class
End Namespace
