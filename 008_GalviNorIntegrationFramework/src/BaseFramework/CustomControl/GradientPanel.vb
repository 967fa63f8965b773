' Panel whose background is a linear gradient between BackColor1 and BackColor2 at GradientAngle
' degrees. Each of those setters, plus control creation, resize and BackColor changes, calls
' CreateBackBrush to replace the cached brush and invalidate. OnPaintBackground only fills the
' client area with whatever brush is current.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace BaseFramework.CustomControl
Public Class GradientPanel
    Inherits System.Windows.Forms.Panel
    Private Const MISC As String = "Misc"

    Public Sub New()
        MyBase.New()
        'This call is required by the Component Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Defaults to 0, which runs the gradient left to right until GradientAngle is set.
    ''' </summary>
    Private mdecGradientAngle As Single
    Private mobjBackColor1 As Color
    Private mobjBackColor2 As Color
    ''' <summary>
    ''' Starts as a solid Control-color brush so painting has a brush before the first gradient is
    ''' built.
    ''' </summary>
    Private mobjBackBrush As Brush = New SolidBrush(SystemColors.Control)

    <Description("Orientation du gradient"), Category(MISC)>
    Public Property GradientAngle() As Single
        Get
            Return Me.mdecGradientAngle
        End Get
        Set(ByVal value As Single)
            Me.mdecGradientAngle = value
            CreateBackBrush()
        End Set
    End Property

    <Description("Première couleur du gradient"), Category(MISC)>
    Public Property BackColor1() As Color
        Get
            Return Me.mobjBackColor1
        End Get
        Set(ByVal value As Color)
            Me.mobjBackColor1 = value
            CreateBackBrush()
        End Set
    End Property

    <Description("Deuxième couleur du gradient"), Category(MISC)>
    Public Property BackColor2() As Color
        Get
            Return Me.mobjBackColor2
        End Get
        Set(ByVal value As Color)
            Me.mobjBackColor2 = value
            CreateBackBrush()
        End Set
    End Property

    Private Sub CreateBackBrush()
        ' An empty or negative area returns early and leaves the existing brush in place.
        If Me.ClientRectangle.Width <= 0 OrElse Me.ClientRectangle.Height <= 0 Then Return
        'DISPOSE DE L,ANCIEN
        If Not mobjBackBrush Is Nothing Then mobjBackBrush.Dispose()
        '=======================================================
        'CREATION DU NOUVEAU (ALWAYS)
        mobjBackBrush = New LinearGradientBrush(Me.ClientRectangle, Me.mobjBackColor1, Me.mobjBackColor2, Me.mdecGradientAngle, True)
        Me.Invalidate(True)
    End Sub

    ''' <summary>
    ''' No size check is needed here because the field never holds Nothing; a panel too small for a
    ''' gradient keeps its last brush.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaintBackground(e)
        '--------------------------
        e.Graphics.FillRectangle(mobjBackBrush, Me.ClientRectangle)
    End Sub

    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()
        '-----------------------
        CreateBackBrush()
    End Sub

    Protected Overrides Sub OnResize(ByVal eventargs As System.EventArgs)
        MyBase.OnResize(eventargs)
        '-------------------------
        CreateBackBrush()
    End Sub

    ''' <summary>
    ''' BackColor does not enter the gradient, so this rebuild repeats the current two colors and
    ''' angle and repaints.
    ''' </summary>
    Protected Overrides Sub OnBackColorChanged(ByVal e As System.EventArgs)
        MyBase.OnBackColorChanged(e)
        '---------------------------
        CreateBackBrush()
    End Sub

End Class
End Namespace
