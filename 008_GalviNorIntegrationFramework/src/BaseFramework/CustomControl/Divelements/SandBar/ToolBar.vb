' Draws a toolbar background as a vertical gradient between the two ToolBar colors of the current
' ColorTheme. One cached brush links the members. The ColorTheme setter and OnResize replace it
' through CreateBackBrush. OnPaintBackground fills the client area with it, creating it first when
' missing, and OnHandleDestroyed releases it.
Imports GalviNor.Util
Imports GalviNor.Util.Form

Namespace BaseFramework.CustomControl.Divelements.SandBar
Public Class ToolBar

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

    Public Sub New()
        ' ------------------------------------------------------------------------------
        ' Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

        '-----------------------------
        '-----------------------------
        Me.menumColorTheme = ColorThemeType.Windows
    End Sub
    Public Sub New(ByVal ColorTheme As ColorThemeType)
        ' The theme argument overwrites the Windows default set by the parameterless constructor.
        ' Painting picks it up when the brush is first built.
        Me.New()
        '-----------------------------------------------------------------------
        '-----------------------------------------------------------------------
        Me.menumColorTheme = ColorTheme
        '-----------------------------------------------------------------------
    End Sub

    Private Sub CreateBackBrush()
        If Me.ClientRectangle.Width = 0 Or Me.ClientRectangle.Height = 0 Then Exit Sub  'SI RECTANGLE VIDE ON SORT
        '-----------------------------------------------------------------------------
        Dim mobjBackColor1 As Color = GalviNor.Util.Form.ColorTheme.ToolBar_BackColor1(menumColorTheme)
        Dim mobjBackColor2 As Color = GalviNor.Util.Form.ColorTheme.ToolBar_BackColor2(menumColorTheme)
        '-----------------------------------------------------------------------------
        If mobjBackBrush IsNot Nothing Then mobjBackBrush.Dispose()
        ' The previous brush is disposed just above before this replaces it, so repeated resizes
        ' do not pile up brushes.
        mobjBackBrush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, mobjBackColor1, mobjBackColor2, 90, True)
        Me.Invalidate(True)

    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        ' Base painting runs first, and the gradient is then drawn over whatever it produced.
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
        ' ClientRectangle already holds the new size when OnResize runs, so the rebuilt gradient
        ' spans it exactly. For example, growing from 200x24 to 300x24 gives a brush over a 300x24
        ' rectangle.
        MyBase.OnResize(e)
        '-----------------
        '-----------------
        CreateBackBrush()
        '-----------------

    End Sub

    Protected Overrides Sub OnHandleDestroyed(ByVal e As System.EventArgs)
        ' The brush is made again on the next paint if the handle is recreated.
        If mobjBackBrush IsNot Nothing Then
            mobjBackBrush.Dispose()
            mobjBackBrush = Nothing
        End If
        MyBase.OnHandleDestroyed(e)
    End Sub

End Class
End Namespace
