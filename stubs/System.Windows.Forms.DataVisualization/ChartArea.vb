' Stands in for the WinForms charting library under Mono: the chart area with its two axes and cursors.
Imports System.Drawing

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>A plot area: its background, X and Y axes and cursors. The chart's series are drawn in its first area.</summary>
    Public Class ChartArea
        Inherits ChartNamedElement

        Public Sub New()
            AxisX = New Axis(Me, True)
            AxisY = New Axis(Me, False)
            CursorX = New Cursor(Me)
            CursorY = New Cursor(Me)
        End Sub

        Public Sub New(ByVal name As String)
            Me.New()
            Me.Name = name
        End Sub

        Public ReadOnly Property AxisX As Axis
        Public ReadOnly Property AxisY As Axis
        Public ReadOnly Property CursorX As Cursor
        Public ReadOnly Property CursorY As Cursor
        Public Property BackColor As Color = Color.Empty
        Public Property BackSecondaryColor As Color = Color.Empty
        Public Property BackGradientStyle As GradientStyle = GradientStyle.None

        ''' <summary>The scales are worked out from the points each time they are read, so there is nothing to bring up to date.</summary>
        Public Sub RecalculateAxesScale()
        End Sub
    End Class

    Public Class LabelStyle
        Public Property Format As String = ""
        Public Property Font As Font = New Font("Microsoft Sans Serif", 8.0!)
    End Class

    ''' <summary>One axis of an area. Its scale comes from the points of the series unless Minimum / Maximum are set.</summary>
    Public Class Axis
        Friend ReadOnly Area As ChartArea
        Friend ReadOnly IsX As Boolean
        Private mTitle As String = ""
        Private mMinimum As Double = Double.NaN
        Private mMaximum As Double = Double.NaN
        Private mRound As Boolean

        Friend Sub New(ByVal area As ChartArea, ByVal isX As Boolean)
            Me.Area = area
            Me.IsX = isX
            ScaleView = New AxisScaleView(Me)
        End Sub

        Public Property Title As String
            Get
                Return mTitle
            End Get
            Set(ByVal value As String)
                mTitle = value
                Area.Invalidate()
            End Set
        End Property

        Public Property TitleFont As Font = New Font("Microsoft Sans Serif", 8.0!)
        Public ReadOnly Property LabelStyle As New LabelStyle
        Public ReadOnly Property ScaleView As AxisScaleView
        Public Property IsStartedFromZero As Boolean = True
        Public Property IsMarginVisible As Boolean = True

        Public Property Minimum As Double
            Get
                Dim min, max, interval As Double
                GetScale(min, max, interval)
                Return min
            End Get
            Set(ByVal value As Double)
                mMinimum = value
                Area.Invalidate()
            End Set
        End Property

        Public Property Maximum As Double
            Get
                Dim min, max, interval As Double
                GetScale(min, max, interval)
                Return max
            End Get
            Set(ByVal value As Double)
                mMaximum = value
                Area.Invalidate()
            End Set
        End Property

        ''' <summary>From now on the automatic scale ends on whole intervals.</summary>
        Public Sub RoundAxisValues()
            mRound = True
            Area.Invalidate()
        End Sub

        ''' <summary>Relative position of a value, in percent of the chart's width (X) or height (Y).</summary>
        Public Function ValueToPosition(ByVal axisValue As Double) As Double
            If Area.Chart Is Nothing Then Return Double.NaN
            Dim size As Integer = If(IsX, Area.Chart.Width, Area.Chart.Height)
            If size <= 0 Then Return Double.NaN
            Return ValueToPixel(axisValue) * 100.0 / size
        End Function

        ''' <summary>The axis value at a pixel of the chart (x for the X axis, y for the Y axis).</summary>
        Public Function PixelPositionToValue(ByVal position As Double) As Double
            If Area.Chart Is Nothing Then Return Double.NaN
            Dim plot As Rectangle = Area.Chart.PlotRectangle(Area)
            Dim min, max As Double
            GetView(min, max)
            If IsX Then Return min + (position - plot.Left) * (max - min) / plot.Width
            Return min + (plot.Bottom - position) * (max - min) / plot.Height
        End Function

        Friend Function ValueToPixel(ByVal axisValue As Double) As Double
            Dim min, max As Double
            GetView(min, max)
            Return ValueToPixel(axisValue, min, max, Area.Chart.PlotRectangle(Area))
        End Function

        Friend Function ValueToPixel(ByVal axisValue As Double, ByVal min As Double, ByVal max As Double, ByVal plot As Rectangle) As Double
            If IsX Then Return plot.Left + (axisValue - min) * plot.Width / (max - min)
            Return plot.Bottom - (axisValue - min) * plot.Height / (max - min)
        End Function

        ''' <summary>The range shown: the zoomed view when there is one, else the scale.</summary>
        Friend Sub GetView(ByRef min As Double, ByRef max As Double)
            Dim interval As Double
            GetScale(min, max, interval)
            If ScaleView.IsZoomed Then ScaleView.GetView(min, max)
        End Sub

        ''' <summary>The scale from the points of the area's series, with zero, margin and rounding as set.</summary>
        Friend Sub GetScale(ByRef min As Double, ByRef max As Double, ByRef interval As Double)
            min = Double.PositiveInfinity
            max = Double.NegativeInfinity
            If Area.Chart IsNot Nothing AndAlso Area.Chart.ChartAreas.IndexOf(Area) = 0 Then
                For Each s As Series In Area.Chart.Series
                    For Each p As DataPoint In s.Points
                        Dim v As Double = If(IsX, p.XValue, p.YValue)
                        If Double.IsNaN(v) OrElse Double.IsInfinity(v) Then Continue For
                        min = Math.Min(min, v)
                        max = Math.Max(max, v)
                    Next
                Next
            End If
            If min > max Then
                min = 0
                max = 100
            End If
            If IsStartedFromZero Then
                min = Math.Min(0, min)
                max = Math.Max(0, max)
            End If
            If max - min < Math.Abs(max) * 0.000000001 OrElse max = min Then
                max = min + If(min = 0, 1, Math.Abs(min) * 0.1)
            End If
            interval = NiceInterval((max - min) / 5)
            If IsMarginVisible Then
                If Not (IsStartedFromZero AndAlso min = 0) Then min -= interval / 2
                max += interval / 2
            End If
            If mRound Then
                min = Math.Floor(min / interval + 0.000000001) * interval
                max = Math.Ceiling(max / interval - 0.000000001) * interval
            End If
            If Not Double.IsNaN(mMinimum) Then min = mMinimum
            If Not Double.IsNaN(mMaximum) Then max = mMaximum
            If max <= min Then max = min + interval
        End Sub

        Friend Shared Function NiceInterval(ByVal raw As Double) As Double
            If raw <= 0 OrElse Double.IsNaN(raw) OrElse Double.IsInfinity(raw) Then Return 1
            Dim magnitude As Double = Math.Pow(10, Math.Floor(Math.Log10(raw)))
            Dim residual As Double = raw / magnitude
            If residual <= 1 Then Return magnitude
            If residual <= 2 Then Return 2 * magnitude
            If residual <= 5 Then Return 5 * magnitude
            Return 10 * magnitude
        End Function

        Friend Function FormatLabel(ByVal value As Double) As String
            value = Math.Round(value, 10)
            If String.IsNullOrEmpty(LabelStyle.Format) Then Return value.ToString("G")
            Return value.ToString(LabelStyle.Format)
        End Function
    End Class

    ''' <summary>The zoomed views of an axis, the last one shown; ZoomReset goes back.</summary>
    Public Class AxisScaleView
        Private ReadOnly mAxis As Axis
        Private ReadOnly mViews As New List(Of Double())

        Friend Sub New(ByVal axis As Axis)
            mAxis = axis
        End Sub

        Public Property Zoomable As Boolean = True

        Public ReadOnly Property IsZoomed As Boolean
            Get
                Return mViews.Count > 0
            End Get
        End Property

        ''' <summary>Goes back the given number of zoom steps; 0 (or more steps than were made) shows the whole scale.</summary>
        Public Sub ZoomReset(ByVal numberOfViews As Integer)
            If numberOfViews <= 0 OrElse numberOfViews >= mViews.Count Then
                mViews.Clear()
            Else
                mViews.RemoveRange(mViews.Count - numberOfViews, numberOfViews)
            End If
            mAxis.Area.Invalidate()
        End Sub

        Friend Sub Zoom(ByVal viewStart As Double, ByVal viewEnd As Double)
            mViews.Add(New Double() {Math.Min(viewStart, viewEnd), Math.Max(viewStart, viewEnd)})
            mAxis.Area.Invalidate()
        End Sub

        Friend Sub GetView(ByRef min As Double, ByRef max As Double)
            min = mViews(mViews.Count - 1)(0)
            max = mViews(mViews.Count - 1)(1)
        End Sub
    End Class

    ''' <summary>A cursor line across the area at Position (CursorX: a vertical line at an X value), and the colour of the user's zoom selection.</summary>
    Public Class Cursor
        Private ReadOnly mArea As ChartArea
        Private mPosition As Double = Double.NaN
        Private mLineWidth As Integer = 1

        Friend Sub New(ByVal area As ChartArea)
            mArea = area
        End Sub

        Public Property AutoScroll As Boolean = True
        Public Property IsUserSelectionEnabled As Boolean
        Public Property SelectionColor As Color = Color.LightGray
        Public Property LineColor As Color = Color.Red
        Public Property LineDashStyle As ChartDashStyle = ChartDashStyle.Solid

        Public Property LineWidth As Integer
            Get
                Return mLineWidth
            End Get
            Set(ByVal value As Integer)
                mLineWidth = value
                mArea.Invalidate()
            End Set
        End Property

        Public Property Position As Double
            Get
                Return mPosition
            End Get
            Set(ByVal value As Double)
                mPosition = value
                mArea.Invalidate()
            End Set
        End Property
    End Class

End Namespace
