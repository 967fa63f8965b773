' Stand-in for Glass.GlassButton: a button drawn as a glossy rounded face with an inner and an outer border.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace Glass

    ''' <summary>
    ''' A button painted as a rounded face in BackColor with a light gloss on its upper half, an
    ''' inner border and an outer border; it lightens under the mouse and darkens while pressed.
    ''' </summary>
    Public Class GlassButton
        Inherits Button

        Private mobjInnerBorderColor As Color = Color.Transparent
        Private mobjOuterBorderColor As Color = Color.White
        Private mblnHot As Boolean
        Private mblnPressed As Boolean

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
            BackColor = Color.Black
            ForeColor = Color.White
        End Sub

        Public Property InnerBorderColor() As Color
            Get
                Return mobjInnerBorderColor
            End Get
            Set(ByVal value As Color)
                mobjInnerBorderColor = value
                Invalidate()
            End Set
        End Property

        Public Property OuterBorderColor() As Color
            Get
                Return mobjOuterBorderColor
            End Get
            Set(ByVal value As Color)
                mobjOuterBorderColor = value
                Invalidate()
            End Set
        End Property

        Private Shared Function RoundRect(ByVal Bounds As Rectangle, ByVal Radius As Integer) As GraphicsPath
            Dim objPath As New GraphicsPath()
            Dim intDiameter As Integer = Math.Max(Math.Min(Radius * 2, Math.Min(Bounds.Width, Bounds.Height)), 1)
            objPath.AddArc(Bounds.X, Bounds.Y, intDiameter, intDiameter, 180, 90)
            objPath.AddArc(Bounds.Right - intDiameter, Bounds.Y, intDiameter, intDiameter, 270, 90)
            objPath.AddArc(Bounds.Right - intDiameter, Bounds.Bottom - intDiameter, intDiameter, intDiameter, 0, 90)
            objPath.AddArc(Bounds.X, Bounds.Bottom - intDiameter, intDiameter, intDiameter, 90, 90)
            objPath.CloseFigure()
            Return objPath
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            Dim objOutside As Color = If(Parent Is Nothing, SystemColors.Control, Parent.BackColor)
            If objOutside.A < 255 Then objOutside = SystemColors.Control
            g.Clear(objOutside)
            g.SmoothingMode = SmoothingMode.AntiAlias
            Dim objOuter As New Rectangle(0, 0, Width - 1, Height - 1)
            Dim objInner As Rectangle = Rectangle.Inflate(objOuter, -1, -1)
            If objInner.Width <= 0 OrElse objInner.Height <= 0 Then Return

            Dim objFace As Color = If(BackColor.A = 0, objOutside, BackColor)
            If mblnPressed Then
                objFace = ControlPaint.Dark(objFace, 0.1F)
            ElseIf mblnHot AndAlso Enabled Then
                objFace = ControlPaint.Light(objFace, 0.3F)
            End If
            Using objPath As GraphicsPath = RoundRect(objInner, 4)
                Using objBrush As New SolidBrush(objFace)
                    g.FillPath(objBrush, objPath)
                End Using
                Dim objGloss As New Rectangle(objInner.X, objInner.Y, objInner.Width, Math.Max(objInner.Height \ 2, 1))
                Using objGlossBrush As New LinearGradientBrush(objGloss, Color.FromArgb(110, Color.White), Color.FromArgb(20, Color.White), Drawing2D.LinearGradientMode.Vertical)
                    Using objGlossPath As GraphicsPath = RoundRect(objGloss, 4)
                        g.FillPath(objGlossBrush, objGlossPath)
                    End Using
                End Using
                If mobjInnerBorderColor.A > 0 Then
                    Using objPen As New Pen(mobjInnerBorderColor)
                        g.DrawPath(objPen, objPath)
                    End Using
                End If
            End Using
            If mobjOuterBorderColor.A > 0 Then
                Using objPath As GraphicsPath = RoundRect(objOuter, 5)
                    Using objPen As New Pen(mobjOuterBorderColor)
                        g.DrawPath(objPen, objPath)
                    End Using
                End Using
            End If

            Dim objContent As Rectangle = Rectangle.Inflate(objInner, -3, -2)
            Dim objText As Rectangle = objContent
            If Image IsNot Nothing Then
                Dim objImage As New Rectangle(objContent.X, objContent.Y + (objContent.Height - Image.Height) \ 2, Image.Width, Image.Height)
                If String.IsNullOrEmpty(Text) Then objImage.X = objContent.X + (objContent.Width - Image.Width) \ 2
                If Enabled Then g.DrawImage(Image, objImage) Else ControlPaint.DrawImageDisabled(g, Image, objImage.X, objImage.Y, objFace)
                If TextImageRelation = TextImageRelation.ImageBeforeText Then objText = New Rectangle(objImage.Right + 2, objContent.Y, Math.Max(objContent.Right - objImage.Right - 2, 0), objContent.Height)
            End If
            TextRenderer.DrawText(g, Text, Font, objText, If(Enabled, ForeColor, SystemColors.GrayText), TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.SingleLine)
            If Focused AndAlso ShowFocusCues Then ControlPaint.DrawFocusRectangle(g, Rectangle.Inflate(objInner, -2, -2))
        End Sub

        Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
            mblnHot = True
            Invalidate()
            MyBase.OnMouseEnter(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            mblnHot = False
            mblnPressed = False
            Invalidate()
            MyBase.OnMouseLeave(e)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal mevent As MouseEventArgs)
            If mevent.Button = MouseButtons.Left Then mblnPressed = True
            Invalidate()
            MyBase.OnMouseDown(mevent)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal mevent As MouseEventArgs)
            mblnPressed = False
            Invalidate()
            MyBase.OnMouseUp(mevent)
        End Sub

    End Class

End Namespace
