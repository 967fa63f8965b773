' Stand-in for RibbonStyle.RibbonMenuButton: an Office-ribbon-like button with an image, a title and a text, coloured for rest, hover and press.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace RibbonStyle

    ''' <summary>
    ''' A flat button with rounded corners: ColorBase / ColorBaseStroke at rest, ColorOn /
    ''' ColorOnStroke under the mouse, ColorPress / ColorPressStroke while pressed. It shows its
    ''' image (at most MaxImageSize; none when that is 0 x 0) left of or above its Title and Text.
    ''' </summary>
    Public Class RibbonMenuButton
        Inherits Button

        Public Enum e_imagelocation
            Top
            Bottom
            Left
            Right
            Middle
            LeftOf
        End Enum

        Public Enum e_arrow
            none
            ToRight
            ToDown
        End Enum

        Public Enum e_splitbutton
            none
            ToRight
            ToDown
        End Enum

        Public Enum e_groupPos
            none
            first
            center
            last
        End Enum

        Public Enum e_showbase
            all
            yes
            no
        End Enum

        Private mstrTitle As String = ""
        Private mobjMaxImageSize As Point = New Point(0, 0)
        Private menumImageLocation As e_imagelocation = e_imagelocation.Top
        Private mintImageOffset As Integer = 2
        ''' <summary>
        ''' Arrow, SplitButton and SplitDistance only trigger a repaint, and OnPaint draws no arrow
        ''' and no split part from them, whereas the RibbonStyle control draws these.
        ''' </summary>
        Private menumArrow As e_arrow = e_arrow.none
        Private menumSplitButton As e_splitbutton = e_splitbutton.none
        Private mintSplitDistance As Integer
        Private menumGroupPos As e_groupPos = e_groupPos.none
        Private menumShowBase As e_showbase = e_showbase.all
        Private mobjColorBase As Color = Color.LightSkyBlue
        Private mobjColorBaseStroke As Color = Color.FromArgb(100, 41, 62, 76)
        Private mobjColorOn As Color = Color.FromArgb(255, 214, 78)
        Private mobjColorOnStroke As Color = Color.FromArgb(196, 177, 118)
        Private mobjColorPress As Color = Color.FromArgb(255, 128, 0)
        Private mobjColorPressStroke As Color = Color.FromArgb(128, 64, 0)
        ''' <summary>
        ''' FadingSpeed is only stored: this stub switches colours at once, while the RibbonStyle
        ''' control uses it to time a fade between the rest and hover colours.
        ''' </summary>
        Private mintFadingSpeed As Integer = 20
        Private mintRadius As Integer = 8
        Private mblnKeepPress As Boolean
        Private mblnIsPressed As Boolean
        Private mobjMenuPos As Point
        Private mblnHot As Boolean
        Private mblnDown As Boolean

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
            FlatStyle = FlatStyle.Flat
            FlatAppearance.BorderSize = 0
            BackColor = Color.Transparent
        End Sub

#Region "Properties"

        ''' <summary>A bold line shown above the text.</summary>
        Public Property Title() As String
            Get
                Return mstrTitle
            End Get
            Set(ByVal value As String)
                mstrTitle = If(value, "")
                Changed()
            End Set
        End Property

        ''' <summary>The largest size the image is drawn at (X width, Y height); 0 x 0 shows no image.</summary>
        Public Property MaxImageSize() As Point
            Get
                Return mobjMaxImageSize
            End Get
            Set(ByVal value As Point)
                mobjMaxImageSize = value
                Changed()
            End Set
        End Property

        Public Property ImageLocation() As e_imagelocation
            Get
                Return menumImageLocation
            End Get
            Set(ByVal value As e_imagelocation)
                menumImageLocation = value
                Changed()
            End Set
        End Property

        ''' <summary>The gap between the edge and the image, in pixels.</summary>
        Public Property ImageOffset() As Integer
            Get
                Return mintImageOffset
            End Get
            Set(ByVal value As Integer)
                mintImageOffset = value
                Changed()
            End Set
        End Property

        Public Property Arrow() As e_arrow
            Get
                Return menumArrow
            End Get
            Set(ByVal value As e_arrow)
                menumArrow = value
                Invalidate()
            End Set
        End Property

        Public Property SplitButton() As e_splitbutton
            Get
                Return menumSplitButton
            End Get
            Set(ByVal value As e_splitbutton)
                menumSplitButton = value
                Invalidate()
            End Set
        End Property

        Public Property SplitDistance() As Integer
            Get
                Return mintSplitDistance
            End Get
            Set(ByVal value As Integer)
                mintSplitDistance = value
                Invalidate()
            End Set
        End Property

        Public Property GroupPos() As e_groupPos
            Get
                Return menumGroupPos
            End Get
            Set(ByVal value As e_groupPos)
                menumGroupPos = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Whether the resting colours are drawn (all: always).</summary>
        Public Property ShowBase() As e_showbase
            Get
                Return menumShowBase
            End Get
            Set(ByVal value As e_showbase)
                menumShowBase = value
                Invalidate()
            End Set
        End Property

        Public Property ColorBase() As Color
            Get
                Return mobjColorBase
            End Get
            Set(ByVal value As Color)
                mobjColorBase = value
                Invalidate()
            End Set
        End Property

        Public Property ColorBaseStroke() As Color
            Get
                Return mobjColorBaseStroke
            End Get
            Set(ByVal value As Color)
                mobjColorBaseStroke = value
                Invalidate()
            End Set
        End Property

        Public Property ColorOn() As Color
            Get
                Return mobjColorOn
            End Get
            Set(ByVal value As Color)
                mobjColorOn = value
                Invalidate()
            End Set
        End Property

        Public Property ColorOnStroke() As Color
            Get
                Return mobjColorOnStroke
            End Get
            Set(ByVal value As Color)
                mobjColorOnStroke = value
                Invalidate()
            End Set
        End Property

        Public Property ColorPress() As Color
            Get
                Return mobjColorPress
            End Get
            Set(ByVal value As Color)
                mobjColorPress = value
                Invalidate()
            End Set
        End Property

        Public Property ColorPressStroke() As Color
            Get
                Return mobjColorPressStroke
            End Get
            Set(ByVal value As Color)
                mobjColorPressStroke = value
                Invalidate()
            End Set
        End Property

        Public Property FadingSpeed() As Integer
            Get
                Return mintFadingSpeed
            End Get
            Set(ByVal value As Integer)
                mintFadingSpeed = value
            End Set
        End Property

        ''' <summary>The radius of the rounded corners.</summary>
        Public Property Radius() As Integer
            Get
                Return mintRadius
            End Get
            Set(ByVal value As Integer)
                mintRadius = Math.Max(value, 0)
                Invalidate()
            End Set
        End Property

        ''' <summary>With KeepPress, a click leaves the button pressed (IsPressed) until clicked again.</summary>
        Public Property KeepPress() As Boolean
            Get
                Return mblnKeepPress
            End Get
            Set(ByVal value As Boolean)
                mblnKeepPress = value
            End Set
        End Property

        Public Property IsPressed() As Boolean
            Get
                Return mblnIsPressed
            End Get
            Set(ByVal value As Boolean)
                mblnIsPressed = value
                Invalidate()
            End Set
        End Property

        Public Property MenuPos() As Point
            Get
                Return mobjMenuPos
            End Get
            Set(ByVal value As Point)
                mobjMenuPos = value
            End Set
        End Property

#End Region

        Private Sub Changed()
            If AutoSize AndAlso Parent IsNot Nothing Then Parent.PerformLayout(Me, "Bounds")
            Invalidate()
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            Changed()
        End Sub

        ''' <summary>The size the image is drawn at: its own, shrunk to fit MaxImageSize.</summary>
        Private Function ImageSize() As Size
            If Image Is Nothing OrElse mobjMaxImageSize.X <= 0 OrElse mobjMaxImageSize.Y <= 0 Then Return Size.Empty
            Dim dblScale As Double = Math.Min(1.0, Math.Min(mobjMaxImageSize.X / CDbl(Image.Width), mobjMaxImageSize.Y / CDbl(Image.Height)))
            Return New Size(CInt(Image.Width * dblScale), CInt(Image.Height * dblScale))
        End Function

        Private ReadOnly Property ImageAbove() As Boolean
            Get
                Return menumImageLocation = e_imagelocation.Top OrElse menumImageLocation = e_imagelocation.Middle OrElse menumImageLocation = e_imagelocation.Bottom
            End Get
        End Property

        Private Function TitleFont() As Font
            Return New Font(Font, FontStyle.Bold)
        End Function

        Private Function TextBlockSize() As Size
            Dim objText As Size = TextRenderer.MeasureText(Text, Font)
            If String.IsNullOrEmpty(Text) Then objText = Size.Empty
            If String.IsNullOrEmpty(mstrTitle) Then Return objText
            Using objTitleFont As Font = TitleFont()
                Dim objTitle As Size = TextRenderer.MeasureText(mstrTitle, objTitleFont)
                Return New Size(Math.Max(objTitle.Width, objText.Width), objTitle.Height + objText.Height)
            End Using
        End Function

        Public Overrides Function GetPreferredSize(ByVal proposedSize As Size) As Size
            Dim objImage As Size = ImageSize()
            Dim objText As Size = TextBlockSize()
            Dim objSize As Size
            If ImageAbove() Then
                objSize = New Size(Math.Max(objImage.Width, objText.Width) + 2 * mintImageOffset, objImage.Height + objText.Height + 2 * mintImageOffset + If(objImage.IsEmpty, 0, 2))
            Else
                objSize = New Size(mintImageOffset + objImage.Width + If(objImage.IsEmpty, 0, 4) + objText.Width + mintImageOffset + 2, Math.Max(objImage.Height, objText.Height) + 2 * mintImageOffset)
            End If
            If MinimumSize.Width > 0 Then objSize.Width = Math.Max(objSize.Width, MinimumSize.Width)
            If MinimumSize.Height > 0 Then objSize.Height = Math.Max(objSize.Height, MinimumSize.Height)
            If MaximumSize.Width > 0 Then objSize.Width = Math.Min(objSize.Width, MaximumSize.Width)
            If MaximumSize.Height > 0 Then objSize.Height = Math.Min(objSize.Height, MaximumSize.Height)
            Return objSize
        End Function

        Protected Overrides Sub OnPaint(ByVal pevent As PaintEventArgs)
            Dim g As Graphics = pevent.Graphics
            Dim objOutside As Color = If(Parent Is Nothing, SystemColors.Control, Parent.BackColor)
            If objOutside.A < 255 Then objOutside = SystemColors.Control
            g.Clear(objOutside)
            g.SmoothingMode = SmoothingMode.AntiAlias

            Dim objFill, objStroke As Color
            If mblnDown OrElse mblnIsPressed Then
                objFill = mobjColorPress : objStroke = mobjColorPressStroke
            ElseIf mblnHot AndAlso Enabled Then
                objFill = mobjColorOn : objStroke = mobjColorOnStroke
            ElseIf menumShowBase <> e_showbase.no Then
                objFill = mobjColorBase : objStroke = mobjColorBaseStroke
            Else
                objFill = Color.Transparent : objStroke = Color.Transparent
            End If
            Dim objBounds As New Rectangle(0, 0, Width - 1, Height - 1)
            If objBounds.Width > 0 AndAlso objBounds.Height > 0 Then
                Using objPath As New GraphicsPath()
                    Dim intDiameter As Integer = Math.Max(Math.Min(mintRadius * 2, Math.Min(objBounds.Width, objBounds.Height)), 1)
                    objPath.AddArc(objBounds.X, objBounds.Y, intDiameter, intDiameter, 180, 90)
                    objPath.AddArc(objBounds.Right - intDiameter, objBounds.Y, intDiameter, intDiameter, 270, 90)
                    objPath.AddArc(objBounds.Right - intDiameter, objBounds.Bottom - intDiameter, intDiameter, intDiameter, 0, 90)
                    objPath.AddArc(objBounds.X, objBounds.Bottom - intDiameter, intDiameter, intDiameter, 90, 90)
                    objPath.CloseFigure()
                    If objFill.A > 0 Then
                        Using objBrush As New SolidBrush(objFill)
                            g.FillPath(objBrush, objPath)
                        End Using
                    End If
                    If objStroke.A > 0 Then
                        Using objPen As New Pen(objStroke)
                            g.DrawPath(objPen, objPath)
                        End Using
                    End If
                End Using
            End If

            Dim objImage As Size = ImageSize()
            Dim objText As Rectangle
            If ImageAbove() Then
                Dim intImageTop As Integer = mintImageOffset
                If Not objImage.IsEmpty Then
                    DrawButtonImage(g, New Rectangle((Width - objImage.Width) \ 2, intImageTop, objImage.Width, objImage.Height))
                End If
                Dim intTextTop As Integer = intImageTop + objImage.Height + If(objImage.IsEmpty, 0, 2)
                objText = New Rectangle(2, intTextTop, Math.Max(Width - 4, 0), Math.Max(Height - intTextTop - mintImageOffset, 0))
            Else
                If Not objImage.IsEmpty Then
                    DrawButtonImage(g, New Rectangle(mintImageOffset, (Height - objImage.Height) \ 2, objImage.Width, objImage.Height))
                End If
                Dim intTextLeft As Integer = mintImageOffset + objImage.Width + If(objImage.IsEmpty, 0, 4)
                objText = New Rectangle(intTextLeft, 0, Math.Max(Width - intTextLeft - 2, 0), Height)
            End If
            DrawTextBlock(g, objText)
        End Sub

        Private Sub DrawButtonImage(ByVal g As Graphics, ByVal Bounds As Rectangle)
            If Enabled Then
                g.DrawImage(Image, Bounds)
            Else
                Using objGray As New Bitmap(Image, Bounds.Size)
                    ControlPaint.DrawImageDisabled(g, objGray, Bounds.X, Bounds.Y, Color.Transparent)
                End Using
            End If
        End Sub

        Private Sub DrawTextBlock(ByVal g As Graphics, ByVal Bounds As Rectangle)
            Dim enumAlign As TextFormatFlags = If(ImageAbove(), TextFormatFlags.HorizontalCenter, TextFormatFlags.Left) Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix
            Dim objColor As Color = If(Enabled, ForeColor, SystemColors.GrayText)
            If String.IsNullOrEmpty(mstrTitle) Then
                TextRenderer.DrawText(g, Text, Font, Bounds, objColor, enumAlign Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak)
                Return
            End If
            Dim objBlock As Size = TextBlockSize()
            Dim intTop As Integer = Bounds.Y + Math.Max((Bounds.Height - objBlock.Height) \ 2, 0)
            Using objTitleFont As Font = TitleFont()
                Dim intTitleHeight As Integer = TextRenderer.MeasureText(mstrTitle, objTitleFont).Height
                TextRenderer.DrawText(g, mstrTitle, objTitleFont, New Rectangle(Bounds.X, intTop, Bounds.Width, intTitleHeight), objColor, enumAlign)
                TextRenderer.DrawText(g, Text, Font, New Rectangle(Bounds.X, intTop + intTitleHeight, Bounds.Width, Math.Max(Bounds.Bottom - intTop - intTitleHeight, 0)), objColor, enumAlign)
            End Using
        End Sub

        Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
            mblnHot = True
            Invalidate()
            MyBase.OnMouseEnter(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            mblnHot = False
            mblnDown = False
            Invalidate()
            MyBase.OnMouseLeave(e)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal mevent As MouseEventArgs)
            If mevent.Button = MouseButtons.Left Then mblnDown = True
            Invalidate()
            MyBase.OnMouseDown(mevent)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal mevent As MouseEventArgs)
            mblnDown = False
            Invalidate()
            MyBase.OnMouseUp(mevent)
        End Sub

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            If mblnKeepPress Then IsPressed = Not mblnIsPressed
            MyBase.OnClick(e)
        End Sub

    End Class

End Namespace
