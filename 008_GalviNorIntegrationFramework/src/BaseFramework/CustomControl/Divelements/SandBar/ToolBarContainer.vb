' Gives a toolbar container a themed vertical gradient background using the ToolBarContainer
' colors of ColorTheme. Its only constructor takes a manager, so each instance is tied to one from
' the start. The brush is built on first paint and rebuilt on resize or theme change.
Imports GalviNor.Util
Imports GalviNor.Util.Form

Namespace BaseFramework.CustomControl.Divelements.SandBar
Public Class ToolBarContainer

    Private mobjBackBrush As Brush
    Private menumColorTheme As ColorThemeType = ColorThemeType.Windows
    Public Property ColorTheme() As ColorThemeType
        Get
            Return Me.menumColorTheme
        End Get
        Set(ByVal Value As ColorThemeType)
            Me.menumColorTheme = Value
            CreateBackBrush()
        End Set
    End Property

    ''' <summary>
    ''' Assigns the given manager to Manager right after component setup. The theme argument is
    ''' optional, defaults to Windows, and is stored without building a brush.
    ''' </summary>
    Public Sub New(ByVal SandBarManager As TD.SandBar.SandBarManager, Optional ByVal ColorTheme As ColorThemeType = ColorThemeType.Windows)
        ' ------------------------------------------------------------------------------
        ' Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()
        '-------------------------------------------------------------------------------
        '-------------------------------------------------------------------------------
        Me.Manager = SandBarManager
        Me.menumColorTheme = ColorTheme
    End Sub

    Private Sub CreateBackBrush()
        If Me.ClientRectangle.Width = 0 Or Me.ClientRectangle.Height = 0 Then Exit Sub  'SI RECTANGLE VIDE ON SORT
        '-----------------------------------------------------------------------------
        Dim mobjBackColor1 As Color = GalviNor.Util.Form.ColorTheme.ToolBarContainer_BackColor1(menumColorTheme)
        Dim mobjBackColor2 As Color = GalviNor.Util.Form.ColorTheme.ToolBarContainer_BackColor2(menumColorTheme)
        '-----------------------------------------------------------------------------
        If mobjBackBrush IsNot Nothing Then mobjBackBrush.Dispose()
        ' Angle 90 keeps the blend vertical. For a 400x30 container the colors change over the 30
        ' pixels of height and stay constant along the width.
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
        ' The brush's end points match the client rectangle, so the two theme colors land exactly
        ' on its top and bottom edges.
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
