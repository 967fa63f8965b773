' Gives a status bar a top-to-bottom gradient background from the StatusBar color pair of the
' chosen ColorTheme. The brush is cached in one field. CreateBackBrush replaces it on theme change
' and on resize. OnPaintBackground creates it when missing and fills the client area, and
' OnHandleDestroyed disposes it and clears the field so a later paint can rebuild it.
Imports GalviNor.Util
Imports GalviNor.Util.Form

Namespace BaseFramework.CustomControl.Divelements.SandBar
Public Class StatusBar

    ''' <summary>
    ''' Shared by every method here; each rebuild disposes the previous brush before storing the new
    ''' one.
    ''' </summary>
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
        If Me.ClientRectangle.Width = 0 Or Me.ClientRectangle.Height = 0 Then Exit Sub  'SI RECTANGLE VIDE ON SORT
        '-----------------------------------------------------------------------------
        Dim mobjBackColor1 As Color = GalviNor.Util.Form.ColorTheme.StatusBar_BackColor1(menumColorTheme)
        Dim mobjBackColor2 As Color = GalviNor.Util.Form.ColorTheme.StatusBar_BackColor2(menumColorTheme)
        '-----------------------------------------------------------------------------
        If mobjBackBrush IsNot Nothing Then mobjBackBrush.Dispose()
        mobjBackBrush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, mobjBackColor1, mobjBackColor2, 90, True)
        ' Invalidate(True) also marks child controls for repaint, so they redraw over the new
        ' background.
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
        ' The size guard and lazy build just above leave a brush in the field by this point.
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

    ''' <summary>
    ''' Frees the brush when the window handle goes away. Setting the field to Nothing makes the
    ''' next paint build a fresh brush if a handle is created again.
    ''' </summary>
    Protected Overrides Sub OnHandleDestroyed(ByVal e As System.EventArgs)
        If mobjBackBrush IsNot Nothing Then
            mobjBackBrush.Dispose()
            mobjBackBrush = Nothing
        End If
        MyBase.OnHandleDestroyed(e)
    End Sub

End Class
End Namespace
