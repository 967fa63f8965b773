' Stands in for the WinForms charting library under Mono: text and rectangle annotations drawn over the chart.
Imports System.Drawing
Imports System.Drawing.Drawing2D

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>
    ''' Something drawn over the chart. X / Y (top left) and AnchorX / AnchorY (bottom centre) are in percent of the
    ''' chart's size; the anchor wins when set. AllowMoving lets the user drag it.
    ''' </summary>
    Public MustInherit Class Annotation
        Inherits ChartNamedElement

        Private mVisible As Boolean = True
        Private mX As Double = Double.NaN
        Private mY As Double = Double.NaN
        Private mAnchorX As Double = Double.NaN
        Private mAnchorY As Double = Double.NaN
        Friend Bounds As RectangleF

        Public Property ForeColor As Color = Color.Black
        Public Property BackColor As Color = Color.Empty
        Public Property BackSecondaryColor As Color = Color.Empty
        Public Property BackGradientStyle As GradientStyle = GradientStyle.None
        Public Property ShadowOffset As Integer
        Public Property LineDashStyle As ChartDashStyle = ChartDashStyle.Solid
        Public Property Alignment As ContentAlignment = ContentAlignment.MiddleCenter
        Public Property AllowMoving As Boolean

        Public Property Visible As Boolean
            Get
                Return mVisible
            End Get
            Set(ByVal value As Boolean)
                mVisible = value
                Invalidate()
            End Set
        End Property

        Public Property X As Double
            Get
                Return mX
            End Get
            Set(ByVal value As Double)
                mX = value
                Invalidate()
            End Set
        End Property

        Public Property Y As Double
            Get
                Return mY
            End Get
            Set(ByVal value As Double)
                mY = value
                Invalidate()
            End Set
        End Property

        Public Property AnchorX As Double
            Get
                Return mAnchorX
            End Get
            Set(ByVal value As Double)
                mAnchorX = value
                Invalidate()
            End Set
        End Property

        Public Property AnchorY As Double
            Get
                Return mAnchorY
            End Get
            Set(ByVal value As Double)
                mAnchorY = value
                Invalidate()
            End Set
        End Property

        Friend MustOverride Sub Paint(ByVal g As Graphics, ByVal size As Size)

        ''' <summary>The place of a box of the given size in a chart of the given size.</summary>
        Friend Function Place(ByVal box As SizeF, ByVal size As Size) As RectangleF
            Dim left, top As Double
            If Not Double.IsNaN(mAnchorX) AndAlso Not Double.IsNaN(mAnchorY) Then
                left = mAnchorX * size.Width / 100 - box.Width / 2
                top = mAnchorY * size.Height / 100 - box.Height
            Else
                left = If(Double.IsNaN(mX), 0, mX * size.Width / 100)
                top = If(Double.IsNaN(mY), 0, mY * size.Height / 100)
            End If
            Bounds = New RectangleF(CSng(left), CSng(top), box.Width, box.Height)
            Return Bounds
        End Function

        ''' <summary>Moves the annotation so that its top left corner is at the given pixel.</summary>
        Friend Sub MoveTo(ByVal location As PointF, ByVal size As Size)
            mAnchorX = Double.NaN
            mAnchorY = Double.NaN
            X = location.X * 100.0 / size.Width
            Y = location.Y * 100.0 / size.Height
        End Sub
    End Class

    Public Class TextAnnotation
        Inherits Annotation

        Private mText As String = ""

        Public Property IsMultiline As Boolean

        Public Property Text As String
            Get
                Return mText
            End Get
            Set(ByVal value As String)
                mText = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Fixed at 8-point Microsoft Sans Serif and not public in this stub, while the library's
        ''' TextAnnotation exposes a Font that can be set.
        ''' </summary>
        Friend ReadOnly Property Font As New Font("Microsoft Sans Serif", 8.0!)

        Friend Function ShownText() As String
            Dim s As String = If(mText, "")
            If Not IsMultiline Then s = s.Replace(vbCrLf, " ").Replace(vbLf, " ")
            Return s
        End Function

        Friend Overrides Sub Paint(ByVal g As Graphics, ByVal size As Size)
            Dim s As String = ShownText()
            If s.Length = 0 Then Return
            Dim r As RectangleF = Place(g.MeasureString(s, Font), size)
            Using brush As New SolidBrush(ForeColor)
                g.DrawString(s, Font, brush, r.Location)
            End Using
        End Sub
    End Class

    ''' <summary>Its text in a box filled with BackColor (a gradient to BackSecondaryColor when asked), with a shadow.</summary>
    Public Class RectangleAnnotation
        Inherits TextAnnotation

        Friend Overrides Sub Paint(ByVal g As Graphics, ByVal size As Size)
            Dim s As String = ShownText()
            If s.Length = 0 Then Return
            Dim textSize As SizeF = g.MeasureString(s, Font)
            Dim r As RectangleF = Place(New SizeF(textSize.Width + 8, textSize.Height + 6), size)
            If ShadowOffset > 0 Then
                Using shadow As New SolidBrush(Color.FromArgb(128, Color.Black))
                    g.FillRectangle(shadow, r.X + ShadowOffset, r.Y + ShadowOffset, r.Width, r.Height)
                End Using
            End If
            Dim back As Color = If(BackColor.IsEmpty, Color.White, BackColor)
            ' Only DiagonalLeft gets a gradient here; every other gradient style falls back to a
            ' solid fill in this stub, while the library draws each style.
            If BackGradientStyle = GradientStyle.DiagonalLeft AndAlso Not BackSecondaryColor.IsEmpty Then
                Using brush As New LinearGradientBrush(r, back, BackSecondaryColor, LinearGradientMode.ForwardDiagonal)
                    g.FillRectangle(brush, r)
                End Using
            Else
                Using brush As New SolidBrush(back)
                    g.FillRectangle(brush, r)
                End Using
            End If
            If LineDashStyle <> ChartDashStyle.NotSet Then
                Using pen As New Pen(Color.Black)
                    ' Dash is the only pattern honoured, so Dot, DashDot and the others draw solid
                    ' in this stub, unlike the library.
                    If LineDashStyle = ChartDashStyle.Dash Then pen.DashStyle = DashStyle.Dash
                    g.DrawRectangle(pen, r.X, r.Y, r.Width, r.Height)
                End Using
            End If
            Using brush As New SolidBrush(ForeColor), format As New StringFormat()
                ' Text is only placed left or centre across the box and always centred down it, so
                ' the right, top and bottom alignments are not kept as the library keeps them.
                format.Alignment = If(Alignment = ContentAlignment.MiddleLeft OrElse Alignment = ContentAlignment.TopLeft OrElse Alignment = ContentAlignment.BottomLeft, StringAlignment.Near, StringAlignment.Center)
                format.LineAlignment = StringAlignment.Center
                g.DrawString(s, Font, brush, New RectangleF(r.X + 4, r.Y + 3, textSize.Width, textSize.Height), format)
            End Using
        End Sub
    End Class

    Public Class AnnotationCollection
        Inherits ChartNamedElementCollection(Of Annotation)

        Friend Sub New(ByVal chart As Chart)
            MyBase.New(chart, "Annotation")
        End Sub
    End Class

End Namespace
