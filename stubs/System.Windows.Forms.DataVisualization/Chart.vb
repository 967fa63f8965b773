' Stands in for the WinForms charting library under Mono: the chart control, drawn with GDI+.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>
    ''' Draws its areas (background, grid, axis labels and titles), the series as lines in the first area, the cursor
    ''' lines and the annotations. Dragging over an area whose cursors allow user selection zooms its zoomable axes and
    ''' raises AxisViewChanged; an annotation that allows moving is dragged instead.
    ''' </summary>
    Public Class Chart
        Inherits Control

        Private Shared ReadOnly Palette As Color() = {Color.FromArgb(65, 140, 240), Color.FromArgb(252, 180, 65), Color.FromArgb(224, 64, 10),
                                                       Color.FromArgb(5, 100, 146), Color.FromArgb(191, 191, 191), Color.FromArgb(26, 59, 105)}
        Private mSelecting As Boolean
        Private mSelectionStart As Point
        Private mSelectionEnd As Point
        Private mMoving As Annotation
        Private mMoveOffset As SizeF

        Public Event AxisViewChanged As EventHandler(Of ViewEventArgs)

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or
                     ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
            ChartAreas = New ChartAreaCollection(Me)
            Series = New SeriesCollection(Me)
            Annotations = New AnnotationCollection(Me)
            Printing = New PrintingManager(Me)
            BackColor = Color.White
            Size = New Size(300, 300)
        End Sub

        Public ReadOnly Property ChartAreas As ChartAreaCollection
        Public ReadOnly Property Series As SeriesCollection
        Public ReadOnly Property Annotations As AnnotationCollection
        Public ReadOnly Property Printing As PrintingManager

        ''' <summary>Writes the chart, at its current size, to an image file.</summary>
        Public Sub SaveImage(ByVal imageFileName As String, ByVal format As ChartImageFormat)
            Using bmp As New Bitmap(Math.Max(1, Width), Math.Max(1, Height))
                Using g As Graphics = Graphics.FromImage(bmp)
                    Render(g, New Size(bmp.Width, bmp.Height))
                End Using
                ' The format argument is ignored and PNG is always written, whereas the library
                ' writes the requested ChartImageFormat.
                bmp.Save(imageFileName, ImageFormat.Png)
            End Using
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Render(e.Graphics, ClientSize)
        End Sub

#Region "Layout"
        ''' <summary>The rectangle (pixels) of an area: areas share the chart's height in equal bands.</summary>
        Friend Function AreaRectangle(ByVal area As ChartArea) As Rectangle
            Dim n As Integer = Math.Max(1, ChartAreas.Count)
            Dim i As Integer = Math.Max(0, ChartAreas.IndexOf(area))
            Dim h As Integer = Height \ n
            Return New Rectangle(0, i * h, Width, h)
        End Function

        ''' <summary>The plotting rectangle (pixels) of an area, inside room for the axis labels and titles.</summary>
        Friend Function PlotRectangle(ByVal area As ChartArea) As Rectangle
            Dim r As Rectangle = AreaRectangle(area)
            Dim ymin, ymax, yint, xmin, xmax, xint As Double
            area.AxisY.GetScale(ymin, ymax, yint)
            area.AxisX.GetScale(xmin, xmax, xint)
            Dim labelWidth As Integer = Math.Max(TextRenderer.MeasureText(area.AxisY.FormatLabel(ymin), area.AxisY.LabelStyle.Font).Width,
                                                 TextRenderer.MeasureText(area.AxisY.FormatLabel(ymax), area.AxisY.LabelStyle.Font).Width)
            Dim left As Integer = labelWidth + 8
            If Not String.IsNullOrEmpty(area.AxisY.Title) Then left += area.AxisY.TitleFont.Height + 4
            Dim bottom As Integer = area.AxisX.LabelStyle.Font.Height + 8
            If Not String.IsNullOrEmpty(area.AxisX.Title) Then bottom += area.AxisX.TitleFont.Height + 4
            Dim right As Integer = TextRenderer.MeasureText(area.AxisX.FormatLabel(xmax), area.AxisX.LabelStyle.Font).Width \ 2 + 10
            Dim top As Integer = area.AxisY.LabelStyle.Font.Height \ 2 + 8
            Return New Rectangle(r.Left + left, r.Top + top, Math.Max(1, r.Width - left - right), Math.Max(1, r.Height - top - bottom))
        End Function
#End Region

#Region "Drawing"
        Friend Sub Render(ByVal g As Graphics, ByVal size As Size)
            g.SmoothingMode = SmoothingMode.AntiAlias
            If BackColor.A > 0 Then
                Using brush As New SolidBrush(BackColor)
                    g.FillRectangle(brush, 0, 0, size.Width, size.Height)
                End Using
            End If
            For Each area As ChartArea In ChartAreas
                RenderArea(g, area)
            Next
            For Each a As Annotation In Annotations
                If a.Visible Then a.Paint(g, size)
            Next
        End Sub

        Private Sub RenderArea(ByVal g As Graphics, ByVal area As ChartArea)
            Dim plot As Rectangle = PlotRectangle(area)
            Dim xmin, xmax, ymin, ymax As Double
            area.AxisX.GetView(xmin, xmax)
            area.AxisY.GetView(ymin, ymax)
            Dim xint As Double = Axis.NiceInterval((xmax - xmin) / 5)
            Dim yint As Double = Axis.NiceInterval((ymax - ymin) / 5)

            ' Background
            If Not area.BackColor.IsEmpty Then
                If area.BackGradientStyle = GradientStyle.DiagonalLeft AndAlso Not area.BackSecondaryColor.IsEmpty Then
                    Using brush As New LinearGradientBrush(plot, area.BackColor, area.BackSecondaryColor, LinearGradientMode.ForwardDiagonal)
                        g.FillRectangle(brush, plot)
                    End Using
                Else
                    Using brush As New SolidBrush(area.BackColor)
                        g.FillRectangle(brush, plot)
                    End Using
                End If
            End If

            ' Grid, tick labels, axis lines
            Using gridPen As New Pen(Color.FromArgb(200, 200, 200)), axisPen As New Pen(Color.Black), textBrush As New SolidBrush(ForeColor)
                Dim v As Double = Math.Ceiling(xmin / xint - 0.000000001) * xint
                While v <= xmax + xint * 0.000000001
                    Dim px As Single = CSng(area.AxisX.ValueToPixel(v, xmin, xmax, plot))
                    g.DrawLine(gridPen, px, plot.Top, px, plot.Bottom)
                    Dim s As String = area.AxisX.FormatLabel(v)
                    Dim sz As SizeF = g.MeasureString(s, area.AxisX.LabelStyle.Font)
                    g.DrawString(s, area.AxisX.LabelStyle.Font, textBrush, px - sz.Width / 2, plot.Bottom + 3)
                    v += xint
                End While
                v = Math.Ceiling(ymin / yint - 0.000000001) * yint
                While v <= ymax + yint * 0.000000001
                    Dim py As Single = CSng(area.AxisY.ValueToPixel(v, ymin, ymax, plot))
                    g.DrawLine(gridPen, plot.Left, py, plot.Right, py)
                    Dim s As String = area.AxisY.FormatLabel(v)
                    Dim sz As SizeF = g.MeasureString(s, area.AxisY.LabelStyle.Font)
                    g.DrawString(s, area.AxisY.LabelStyle.Font, textBrush, plot.Left - sz.Width - 3, py - sz.Height / 2)
                    v += yint
                End While
                g.DrawLine(axisPen, plot.Left, plot.Bottom, plot.Right, plot.Bottom)
                g.DrawLine(axisPen, plot.Left, plot.Top, plot.Left, plot.Bottom)

                ' Axis titles
                Dim r As Rectangle = AreaRectangle(area)
                If Not String.IsNullOrEmpty(area.AxisX.Title) Then
                    Dim sz As SizeF = g.MeasureString(area.AxisX.Title, area.AxisX.TitleFont)
                    g.DrawString(area.AxisX.Title, area.AxisX.TitleFont, textBrush, plot.Left + (plot.Width - sz.Width) / 2, r.Bottom - sz.Height - 2)
                End If
                If Not String.IsNullOrEmpty(area.AxisY.Title) Then
                    Dim sz As SizeF = g.MeasureString(area.AxisY.Title, area.AxisY.TitleFont)
                    Dim state As GraphicsState = g.Save()
                    g.TranslateTransform(r.Left + 2, plot.Top + (plot.Height + sz.Width) / 2)
                    g.RotateTransform(-90)
                    g.DrawString(area.AxisY.Title, area.AxisY.TitleFont, textBrush, 0, 0)
                    g.Restore(state)
                End If
            End Using

            ' Series (in the first area), clipped to the plot
            Dim clip As Region = g.Clip
            g.SetClip(plot)
            ' Every series is drawn as a line in the first area, with no regard to chart type or
            ' assigned area, while the library draws each series in its own area and by its chart
            ' type.
            If ChartAreas.IndexOf(area) = 0 Then
                For i As Integer = 0 To Series.Count - 1
                    Dim s As Series = Series(i)
                    Dim pts As New List(Of PointF)
                    For Each p As DataPoint In s.Points
                        If Double.IsNaN(p.XValue) OrElse Double.IsNaN(p.YValue) OrElse Double.IsInfinity(p.XValue) OrElse Double.IsInfinity(p.YValue) Then Continue For
                        pts.Add(New PointF(Clamp(area.AxisX.ValueToPixel(p.XValue, xmin, xmax, plot)), Clamp(area.AxisY.ValueToPixel(p.YValue, ymin, ymax, plot))))
                    Next
                    If pts.Count < 2 OrElse s.BorderWidth <= 0 Then Continue For
                    Using pen As New Pen(If(s.Color.IsEmpty, Palette(i Mod Palette.Length), s.Color), s.BorderWidth)
                        g.DrawLines(pen, pts.ToArray())
                    End Using
                Next
            End If

            ' Cursor lines
            DrawCursor(g, area.CursorX, area.AxisX, plot, True)
            DrawCursor(g, area.CursorY, area.AxisY, plot, False)

            ' User selection being dragged
            If mSelecting AndAlso ChartAreas.IndexOf(area) = 0 Then
                Dim sel As Rectangle = plot
                If area.CursorX.IsUserSelectionEnabled Then
                    sel.X = Math.Min(mSelectionStart.X, mSelectionEnd.X)
                    sel.Width = Math.Abs(mSelectionEnd.X - mSelectionStart.X)
                End If
                If area.CursorY.IsUserSelectionEnabled Then
                    sel.Y = Math.Min(mSelectionStart.Y, mSelectionEnd.Y)
                    sel.Height = Math.Abs(mSelectionEnd.Y - mSelectionStart.Y)
                End If
                Using brush As New SolidBrush(Color.FromArgb(128, area.CursorX.SelectionColor))
                    g.FillRectangle(brush, sel)
                End Using
            End If
            g.Clip = clip
        End Sub

        Private Shared Sub DrawCursor(ByVal g As Graphics, ByVal cursor As Cursor, ByVal axis As Axis, ByVal plot As Rectangle, ByVal vertical As Boolean)
            If cursor.LineWidth <= 0 OrElse Double.IsNaN(cursor.Position) Then Return
            Dim p As Single = Clamp(axis.ValueToPixel(cursor.Position))
            Using pen As New Pen(cursor.LineColor, cursor.LineWidth)
                If cursor.LineDashStyle = ChartDashStyle.Dash Then pen.DashStyle = DashStyle.Dash
                If vertical Then
                    g.DrawLine(pen, p, plot.Top, p, plot.Bottom)
                Else
                    g.DrawLine(pen, plot.Left, p, plot.Right, p)
                End If
            End Using
        End Sub

        ''' <summary>Keeps far-off points within what GDI+ draws.</summary>
        Private Shared Function Clamp(ByVal value As Double) As Single
            Return CSng(Math.Max(-100000.0, Math.Min(100000.0, value)))
        End Function
#End Region

#Region "Mouse: moving annotations, zoom by selection"
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button <> MouseButtons.Left Then Return
            For i As Integer = Annotations.Count - 1 To 0 Step -1
                Dim a As Annotation = Annotations(i)
                If a.Visible AndAlso a.AllowMoving AndAlso a.Bounds.Contains(e.Location) Then
                    mMoving = a
                    mMoveOffset = New SizeF(e.X - a.Bounds.X, e.Y - a.Bounds.Y)
                    Return
                End If
            Next
            If ChartAreas.Count = 0 Then Return
            ' Only the first area takes a zoom selection in this stub, while the library lets the
            ' user select in any area.
            Dim area As ChartArea = ChartAreas(0)
            If (area.CursorX.IsUserSelectionEnabled OrElse area.CursorY.IsUserSelectionEnabled) AndAlso PlotRectangle(area).Contains(e.Location) Then
                mSelecting = True
                mSelectionStart = e.Location
                mSelectionEnd = e.Location
            End If
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If mMoving IsNot Nothing Then
                mMoving.MoveTo(New PointF(e.X - mMoveOffset.Width, e.Y - mMoveOffset.Height), ClientSize)
            ElseIf mSelecting Then
                mSelectionEnd = e.Location
                Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            mMoving = Nothing
            If Not mSelecting Then Return
            mSelecting = False
            Invalidate()
            Dim area As ChartArea = ChartAreas(0)
            Dim zoomed As Boolean = False
            If area.CursorX.IsUserSelectionEnabled AndAlso area.AxisX.ScaleView.Zoomable AndAlso Math.Abs(e.X - mSelectionStart.X) > 3 Then
                area.AxisX.ScaleView.Zoom(area.AxisX.PixelPositionToValue(mSelectionStart.X), area.AxisX.PixelPositionToValue(e.X))
                zoomed = True
            End If
            If area.CursorY.IsUserSelectionEnabled AndAlso area.AxisY.ScaleView.Zoomable AndAlso Math.Abs(e.Y - mSelectionStart.Y) > 3 Then
                area.AxisY.ScaleView.Zoom(area.AxisY.PixelPositionToValue(mSelectionStart.Y), area.AxisY.PixelPositionToValue(e.Y))
                zoomed = True
            End If
            ' One event covers both axes and its arguments carry no axis, whereas the library
            ' raises AxisViewChanged for each changed axis and passes that axis.
            If zoomed Then RaiseEvent AxisViewChanged(Me, New ViewEventArgs())
        End Sub
#End Region

    End Class

End Namespace
