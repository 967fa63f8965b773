' Stand-in for CustomPanelControl.CustomPanel: a panel with rounded corners, a two-colour gradient and a drawn border.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace CustomPanelControl

    ''' <summary>Which corners are rounded: sums of top-left 1, top-right 2, bottom-left 4, bottom-right 8.</summary>
    Public Enum CornerCurveMode
        None = 0
        TopLeft_TopRight = 3
        TopLeftAndTopRight = 3
        Top = 3
        BothAngle = 3
        cuBottomLeft_Top = 7
        TopLeftBottomRight = 9
        Diagonal = 9
        BottomLeftBottomRightCurve = 12
        All = 15
        AllCorners = 15
        HighLeft_HighRight_LOWLEFT_LOWRIGHT = 15
        RoundedWithBorder = 15
        Large = 15
    End Enum

    ''' <summary>The direction of the gradient from BackColor to BackColor2.</summary>
    Public Enum LinearGradientMode
        Horizontal = 0
        Vertical = 1
        ForwardDiagonal = 2
        BackwardDiagonal = 3
        Diagonal = 4
        CenterToDOWN = 5
    End Enum

    ''' <summary>
    ''' A panel whose background runs from BackColor to BackColor2 (plain BackColor when BackColor2
    ''' is empty) inside corners rounded by Curvature, with a BorderWidth border in BorderColor
    ''' unless BorderStyle is None.
    ''' </summary>
    Public Class CustomPanel
        Inherits Panel

        Private mobjBackColor2 As Color = Color.Empty
        Private mobjBorderColor As Color = SystemColors.ControlDark
        Private mintBorderWidth As Integer = 1
        Private mintCurvature As Integer
        Private menumCurveMode As CornerCurveMode = CornerCurveMode.All
        Private menumGradientMode As LinearGradientMode = LinearGradientMode.Vertical
        Private menumBorderStyle As BorderStyle = BorderStyle.None

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        End Sub

        Public Property BackColor2() As Color
            Get
                Return mobjBackColor2
            End Get
            Set(ByVal value As Color)
                mobjBackColor2 = value
                Invalidate()
            End Set
        End Property

        Public Property BorderColor() As Color
            Get
                Return mobjBorderColor
            End Get
            Set(ByVal value As Color)
                mobjBorderColor = value
                Invalidate()
            End Set
        End Property

        Public Property BorderWidth() As Integer
            Get
                Return mintBorderWidth
            End Get
            Set(ByVal value As Integer)
                mintBorderWidth = Math.Max(value, 0)
                Invalidate()
            End Set
        End Property

        ''' <summary>The radius of the rounded corners, in pixels.</summary>
        Public Property Curvature() As Integer
            Get
                Return mintCurvature
            End Get
            Set(ByVal value As Integer)
                mintCurvature = Math.Max(value, 0)
                Invalidate()
            End Set
        End Property

        Public Property CurveMode() As CornerCurveMode
            Get
                Return menumCurveMode
            End Get
            Set(ByVal value As CornerCurveMode)
                menumCurveMode = value
                Invalidate()
            End Set
        End Property

        Public Property GradientMode() As LinearGradientMode
            Get
                Return menumGradientMode
            End Get
            Set(ByVal value As LinearGradientMode)
                menumGradientMode = value
                Invalidate()
            End Set
        End Property

        ''' <summary>None draws no border; any other style draws the rounded border.</summary>
        Public Shadows Property BorderStyle() As BorderStyle
            Get
                Return menumBorderStyle
            End Get
            Set(ByVal value As BorderStyle)
                menumBorderStyle = value
                Invalidate()
            End Set
        End Property

        Private Function CornerPath(ByVal Bounds As Rectangle) As GraphicsPath
            Dim objPath As New GraphicsPath()
            Dim intDiameter As Integer = Math.Min(mintCurvature * 2, Math.Min(Bounds.Width, Bounds.Height))
            Dim intMode As Integer = CInt(menumCurveMode)
            If intDiameter <= 0 Then
                objPath.AddRectangle(Bounds)
                Return objPath
            End If
            Dim objArc As New Size(intDiameter, intDiameter)
            If (intMode And 1) <> 0 Then objPath.AddArc(New Rectangle(Bounds.Location, objArc), 180, 90) Else objPath.AddLine(Bounds.Left, Bounds.Top, Bounds.Left, Bounds.Top)
            If (intMode And 2) <> 0 Then objPath.AddArc(New Rectangle(New Point(Bounds.Right - intDiameter, Bounds.Top), objArc), 270, 90) Else objPath.AddLine(Bounds.Right, Bounds.Top, Bounds.Right, Bounds.Top)
            If (intMode And 8) <> 0 Then objPath.AddArc(New Rectangle(New Point(Bounds.Right - intDiameter, Bounds.Bottom - intDiameter), objArc), 0, 90) Else objPath.AddLine(Bounds.Right, Bounds.Bottom, Bounds.Right, Bounds.Bottom)
            If (intMode And 4) <> 0 Then objPath.AddArc(New Rectangle(New Point(Bounds.Left, Bounds.Bottom - intDiameter), objArc), 90, 90) Else objPath.AddLine(Bounds.Left, Bounds.Bottom, Bounds.Left, Bounds.Bottom)
            objPath.CloseFigure()
            Return objPath
        End Function

        Private Function DrawingMode() As Drawing2D.LinearGradientMode
            Select Case menumGradientMode
                Case LinearGradientMode.Horizontal : Return Drawing2D.LinearGradientMode.Horizontal
                Case LinearGradientMode.ForwardDiagonal, LinearGradientMode.Diagonal : Return Drawing2D.LinearGradientMode.ForwardDiagonal
                Case LinearGradientMode.BackwardDiagonal : Return Drawing2D.LinearGradientMode.BackwardDiagonal
                Case Else : Return Drawing2D.LinearGradientMode.Vertical
            End Select
        End Function

        Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
            ' The corners outside the curve show the parent's colour.
            Dim objOutside As Color = If(Parent Is Nothing, SystemColors.Control, Parent.BackColor)
            If objOutside.A < 255 Then objOutside = SystemColors.Control
            Using objBrush As New SolidBrush(objOutside)
                e.Graphics.FillRectangle(objBrush, ClientRectangle)
            End Using
            If ClientRectangle.Width <= 1 OrElse ClientRectangle.Height <= 1 Then Return
            e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
            Dim intInset As Integer = If(menumBorderStyle = BorderStyle.None, 0, mintBorderWidth \ 2)
            Dim objBounds As New Rectangle(intInset, intInset, ClientRectangle.Width - 1 - 2 * intInset, ClientRectangle.Height - 1 - 2 * intInset)
            If objBounds.Width <= 0 OrElse objBounds.Height <= 0 Then Return
            Using objPath As GraphicsPath = CornerPath(objBounds)
                Dim objColor2 As Color = If(mobjBackColor2.IsEmpty, BackColor, mobjBackColor2)
                Using objFill As New LinearGradientBrush(objBounds, BackColor, objColor2, DrawingMode())
                    e.Graphics.FillPath(objFill, objPath)
                End Using
                If menumBorderStyle <> BorderStyle.None AndAlso mintBorderWidth > 0 AndAlso mobjBorderColor.A > 0 Then
                    Using objPen As New Pen(mobjBorderColor, mintBorderWidth)
                        e.Graphics.DrawPath(objPen, objPath)
                    End Using
                End If
            End Using
        End Sub

    End Class

End Namespace
