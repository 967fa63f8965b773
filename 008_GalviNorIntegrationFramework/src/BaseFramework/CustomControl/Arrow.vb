' Paints a Windows Forms control as a seven-vertex arrow: a rectangular shaft plus a triangular
' head whose tip touches the middle of the edge named by Direction. Every property setter stores
' its value and calls Invalidate, so the next OnPaint recomputes Point1 to Point7 from the current
' Width, Height, Thickness, HeadLenght and Direction. The points build on each other: Point2 reads
' Point1, Point3 reads Point2, and Points 4, 6 and 7 read Point3, so changing one vertex moves the
' vertices computed from it. OnPaint outlines the polygon with the border pen and then fills it
' with a gradient between Color1 and Color2.
Namespace BaseFramework.CustomControl
Public Class Arrow

#Region " Declare "
    ''' <summary>
    ''' Property-grid category shared by every public property below.
    ''' </summary>
    Private Const MISC As String = "Misc"

#End Region

#Region " Constructor "

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' Both gradient colours start equal, so the default arrow is a flat orange, and the
        ' transparent border with zero pen width leaves no visible outline.
        Me.mobjColor1 = Color.Orange
        Me.mobjColor2 = Color.Orange
        Me.mobjBorderColor = Color.Transparent

        Me.mobjDirection = enumDirection.Right
        Me.mobjGradientDirection = Drawing2D.LinearGradientMode.Horizontal

        Me.mintHeadLenght = 20
        Me.mintThickness = 48
        Me.mintBorderWidth = 0
    End Sub

#End Region

#Region " Property(ies) "

#Region "Misc"

    ''' <summary>
    ''' Length of the head measured along the arrow's axis, from the tip edge back to the base of
    ''' the head; for Right, Point3.X is Width minus this value.
    ''' </summary>
    Private mintHeadLenght As Integer
    <System.ComponentModel.DefaultValue("")> _
<System.ComponentModel.Description("Longueur de la tête de la flèche"), _
    System.ComponentModel.Category(MISC)> _
    Public Property HeadLenght() As Integer
        Get
            Return mintHeadLenght
        End Get
        Set(ByVal Value As Integer)
            mintHeadLenght = Value

            ' Redessine le contrôle
            Me.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Width of the shaft across the axis, in pixels, centred on the control; the head always spans
    ''' the whole control across the axis, so only values below the control's cross size leave a
    ''' visible shoulder.
    ''' </summary>
    Private mintThickness As Integer
    <System.ComponentModel.DefaultValue("")> _
<System.ComponentModel.Description("Largeur de la flèche"), _
    System.ComponentModel.Category(MISC)> _
    Public Property Thickness() As Integer
        Get
            Return mintThickness
        End Get
        Set(ByVal Value As Integer)
            mintThickness = Value

            ' Redessine le contrôle
            Me.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Pen width for the outline; GDI+ draws a pen of width 0 as a one-pixel line.
    ''' </summary>
    Private mintBorderWidth As Integer
    <System.ComponentModel.DefaultValue("")> _
<System.ComponentModel.Description("Largeur de la bordure"), _
    System.ComponentModel.Category(MISC)> _
    Public Property BorderWidth() As Integer
        Get
            Return mintBorderWidth
        End Get
        Set(ByVal Value As Integer)
            mintBorderWidth = Value

            ' Redessine le contrôle
            Me.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Chooses which branch of each PointN function is used, and so which edge holds the tip.
    ''' </summary>
    Private mobjDirection As enumDirection
    <System.ComponentModel.DefaultValue("")> _
<System.ComponentModel.Description("Direction de la flèche"), _
    System.ComponentModel.Category(MISC)> _
    Public Property Direction() As enumDirection
        Get
            Return mobjDirection
        End Get
        Set(ByVal Value As enumDirection)
            mobjDirection = Value

            ' Redessine le contrôle
            Me.Invalidate()
        End Set
    End Property
    Private mobjColor1 As Color
    <System.ComponentModel.DefaultValue("")> _
<System.ComponentModel.Description("Couleur 1 de la flèche"), _
    System.ComponentModel.Category(MISC)> _
    Public Property Color1() As Color
        Get
            Return mobjColor1
        End Get
        Set(ByVal Value As Color)
            mobjColor1 = Value

            ' Redessine le contrôle
            Me.Invalidate()
        End Set
    End Property
    Private mobjColor2 As Color
    <System.ComponentModel.DefaultValue("")> _
<System.ComponentModel.Description("Couleur 2 de la flèche"), _
    System.ComponentModel.Category(MISC)> _
    Public Property Color2() As Color
        Get
            Return mobjColor2
        End Get
        Set(ByVal Value As Color)
            mobjColor2 = Value

            ' Redessine le contrôle
            Me.Invalidate()
        End Set
    End Property
    Private mobjBorderColor As Color
    <System.ComponentModel.DefaultValue("")> _
<System.ComponentModel.Description("Couleur de la bordure"), _
    System.ComponentModel.Category(MISC)> _
    Public Property BorderColor() As Color
        Get
            Return mobjBorderColor
        End Get
        Set(ByVal Value As Color)
            mobjBorderColor = Value

            ' Redessine le contrôle
            Me.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Gradient orientation passed to the LinearGradientBrush in OnPaint.
    ''' </summary>
    Private mobjGradientDirection As Drawing2D.LinearGradientMode
    <System.ComponentModel.DefaultValue("")> _
<System.ComponentModel.Description("Direction du gradient"), _
    System.ComponentModel.Category(MISC)> _
    Public Property GradientDirection() As Drawing2D.LinearGradientMode
        Get
            Return mobjGradientDirection
        End Get
        Set(ByVal Value As Drawing2D.LinearGradientMode)
            mobjGradientDirection = Value

            ' Redessine le contrôle
            Me.Invalidate()
        End Set
    End Property
#End Region

#End Region

#Region " Method(s) "

#Region "On Paint"
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' High-quality pixel offset and antialiasing smooth the diagonal edges of the head.
        e.Graphics.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        ' Dessine la flèche
        ' Définie le chemin graphique
        Dim pathGraphics As New System.Drawing.Drawing2D.GraphicsPath
        ' Ajoute les sommets des points du polygone (toujours dans le sens des aiguilles d'une montre en partant du haut à gauche)
        pathGraphics.AddPolygon( _
            New Point() {Me.Point1, Me.Point2, Me.Point3, Me.Point4, Me.Point5, Me.Point6, Me.Point7})
        ' Trace la bordure
        Using objPen As New Pen(Me.mobjBorderColor, Me.mintBorderWidth)
            ' The border is stroked before the fill, and the stroke is centred on the path, so the
            ' fill then covers the inner half of a wide border.
            e.Graphics.DrawPath(objPen, pathGraphics)
        End Using
        ' Délimitation de la région qui sera coloriée
        Dim objRegion As New Region(pathGraphics)
        ' The gradient rectangle is the whole control, not the arrow's bounds, so the colour range
        ' runs across the full client area. A control with zero width or height makes
        ' LinearGradientBrush throw.
        ' on défini nous meme le rectangle de départ du gradient (TopLeft et buttomRight)
        Dim objGradientBrush As New Drawing2D.LinearGradientBrush( _
                New Rectangle(0, 0, Me.Width, Me.Height), mobjColor1, mobjColor2, Me.mobjGradientDirection)
        ' Remplit la région avec le dégradé
        e.Graphics.FillRegion(objGradientBrush, objRegion)
        objGradientBrush.Dispose()
        objRegion.Dispose()
        pathGraphics.Dispose()
        ' Called after the arrow is painted, so whatever the base class paints lands on top of the
        ' arrow.
        MyBase.OnPaint(e)
    End Sub
#End Region

#Region "Draw Zones"
    Public Enum enumDirection
        Up
        Down
        Left
        Right
    End Enum

    ''' <summary>
    ''' Tail corner on one side of the shaft. Worked example for Right with Width 100, Height 60,
    ''' Thickness 48, HeadLenght 20: Point1 (0,6), Point2 (0,54), Point3 (80,54), Point4 (80,60),
    ''' Point5 (100,30), Point6 (80,0), Point7 (80,6). The division yields a Double that is rounded
    ''' to the nearest integer with halves to even, so Height 61 gives 6.5 and then Y 6. A value
    ''' outside the four directions matches no Case and returns the default Point (0,0).
    ''' </summary>
    Private Function Point1() As Point
        Select Case mobjDirection
            Case enumDirection.Right
                Return New Point(0, (Me.Height - Me.mintThickness) / 2)
            Case enumDirection.Left
                Return New Point(Me.Width, _
                    (Me.Height - Me.mintThickness) / 2)
            Case enumDirection.Up
                Return New Point( _
                    (Me.Width - Me.mintThickness) / 2, Me.Height)
            Case enumDirection.Down
                Return New Point( _
                    (Me.Width - Me.mintThickness) / 2, 0)
        End Select
    End Function

    ''' <summary>
    ''' Opposite tail corner, Thickness further across the axis from Point1.
    ''' </summary>
    Private Function Point2() As Point
        Select Case mobjDirection
            Case enumDirection.Right
                Return New Point(0, _
                    Point1.Y + Me.mintThickness)
            Case enumDirection.Left
                Return New Point(Me.Width, _
                  Point1.Y + Me.mintThickness)
            Case enumDirection.Up
                Return New Point( _
                    Point1.X + Me.mintThickness, Me.Height)
            Case enumDirection.Down
                Return New Point( _
                    Point1.X + Me.mintThickness, 0)
        End Select
    End Function

    ''' <summary>
    ''' Where the shaft meets the head on Point2's side, HeadLenght back from the tip edge.
    ''' </summary>
    Private Function Point3() As Point
        Select Case mobjDirection
            Case enumDirection.Right
                Return New Point(Me.Width - Me.mintHeadLenght, _
                    Point2.Y)
            Case enumDirection.Left
                Return New Point(Me.mintHeadLenght, _
                  Point2.Y)
            Case enumDirection.Up
                Return New Point(Point2.X, _
                    Me.mintHeadLenght)
            Case enumDirection.Down
                Return New Point(Point2.X, _
                    Me.Height - Me.mintHeadLenght)
        End Select
    End Function

    ''' <summary>
    ''' Corner of the head's base on the control edge on Point2's side, which makes the head as wide
    ''' as the whole control across the axis.
    ''' </summary>
    Private Function Point4() As Point
        Select Case mobjDirection
            Case enumDirection.Right
                Return New Point(Point3.X, Me.Height)
            Case enumDirection.Left
                Return New Point(Point3.X, Me.Height)
            Case enumDirection.Up
                Return New Point(Me.Width, Point3.Y)
            Case enumDirection.Down
                Return New Point(Me.Width, Point3.Y)
        End Select
    End Function

    ''' <summary>
    ''' Tip, at the midpoint of the far edge; it ignores Thickness, so the tip stays centred
    ''' whatever the shaft width.
    ''' </summary>
    Private Function Point5() As Point
        Select Case mobjDirection
            Case enumDirection.Right
                Return New Point(Me.Width, Me.Height / 2)
            Case enumDirection.Left
                Return New Point(0, Me.Height / 2)
            Case enumDirection.Up
                Return New Point(Me.Width / 2, 0)
            Case enumDirection.Down
                Return New Point(Me.Width / 2, Me.Height)
        End Select
    End Function

    ''' <summary>
    ''' Other corner of the head's base, on the control edge on Point1's side.
    ''' </summary>
    Private Function Point6() As Point
        Select Case mobjDirection
            Case enumDirection.Right
                Return New Point(Point3.X, 0)
            Case enumDirection.Left
                Return New Point(Point3.X, 0)
            Case enumDirection.Up
                Return New Point(0, Point3.Y)
            Case enumDirection.Down
                Return New Point(0, Point3.Y)
        End Select
    End Function

    ''' <summary>
    ''' Where the shaft meets the head on Point1's side, closing the polygon back toward Point1.
    ''' </summary>
    Private Function Point7() As Point
        Select Case mobjDirection
            Case enumDirection.Right
                Return New Point(Point3.X, Point1.Y)
            Case enumDirection.Left
                Return New Point(Point3.X, Point1.Y)
            Case enumDirection.Up
                Return New Point(Point1.X, Point3.Y)
            Case enumDirection.Down
                Return New Point(Point1.X, Point3.Y)
        End Select
    End Function
#End Region

#End Region


End Class
End Namespace
