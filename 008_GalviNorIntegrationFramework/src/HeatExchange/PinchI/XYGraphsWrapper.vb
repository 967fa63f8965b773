' Manages a set of Windows Forms charts, one for each curve type, that show composite curves, a
' grand composite curve and hot and cold target curves, along with the user's interaction with
' them. HookToContainer must run first for a curve type. It creates the chart, docks it into the
' given container, styles the chart area and adds the series that curve type needs, and the Parse
' methods later fill those series with points looked up by name. Every value is converted through
' DefaultUnits, using the HeatLoad unit for heat loads and the Temperature unit for temperatures.
' The mouse-move and axis-view handlers turn chart activity into the GraphMouseMove and
' GraphZoomChanged events. They also drive the cursor line and the annotations, which read their
' visibility flags from the composite chart's GraphInfo.
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util
Imports GalviNor.Util.Collections
Imports GalviNor.Util.Form
Imports GalviNor.Util.Form.DefaultBehavior.DefaultBehavior
Imports GalviNor.Units
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Drawing

Namespace HeatExchange.PinchI
''' <summary>Wrapper class around the Winforms Data Visualisation Chart control allowing to manage graphs.</summary>
''' 
Public Class XYGraphsWrapper
    Implements IDisposable

#Region "Constantes"
    ''' <summary>
    ''' Resource string ids. The first two are passed to ResourcesUtil.GetString with the current
    ''' language to produce the bottom and left axis titles of every chart.
    ''' </summary>
    Private Const STR_BOTTOM_TITLE_SMALL As Integer = 8200
    Private Const STR_LEFT_TITLE_SMALL As Integer = 8201
    Private Const STR_LEGEND As Integer = 8202
    Private Const STR_GRAPH_TITLE_TITLE As Integer = 8203

    Private Const AXIS_X As String = "AxisX"
    Private Const AXIS_Y As String = "AxisY"

    Private Const COMPOSITE_CURVE_INDEX As Integer = 0
    Private Const GRAND_COMPOSITE_CURVE_INDEX As Integer = 1
    Private Const SUPERTARGET_HOT_INDEX As Integer = 2
    Private Const SUPERTARGET_COLD_INDEX As Integer = 3

    ''' <summary>
    ''' Series names that the Parse and highlight methods look up. The composite chart holds the
    ''' hot, cold, pinch and two highlight series, while each of the other charts holds a single
    ''' Curve series.
    ''' </summary>
    Private Const SERIE_HOT_CURVE As String = "HotCurve"
    Private Const SERIE_COLD_CURVE As String = "ColdCurve"
    Private Const SERIE_PINCH As String = "Pinch"
    Private Const SERIE_HOT_HIGHLIGHT As String = "HotHighLight"
    Private Const SERIE_COLD_HIGHLIGHT As String = "ColdHighLight"
    Private Const SERIE_CURVE As String = "Curve"

    ''' <summary>
    ''' Line width used for the plain curves. The highlight series use twice this value so that they
    ''' draw over and around the curve they mark.
    ''' </summary>
    Private Const CURVE_WIDTH = 2

    Private Const ANNOTATION_CURSOR_LINE_POSITION As String = "AnnotationGuideLinePosition"
    Private Const ANNOTATION_HOT_STREAMS As String = "AnnotationHotStreams"
    Private Const ANNOTATION_COLD_STREAMS As String = "AnnotationColdStreams"

    ''' <summary>
    ''' Shared by the hot and cold highlight series, so the two highlights can only be told apart by
    ''' position.
    ''' </summary>
    Private HIGHLIGHT_COLOR As Color = Color.FromArgb(255, 221, 34)
#End Region

#Region "Events"
    ''' <summary>
    ''' Raised from OnGraphMouseMove with the mouse position already converted to axis values of the
    ''' chart under the pointer.
    ''' </summary>
    Public Event GraphMouseMove(ByVal XValue As Decimal, ByVal Yvalue As Decimal)
    ''' <summary>
    ''' Raised whenever the user changes an axis view. IsZoomed is true when either axis of that
    ''' chart is zoomed.
    ''' </summary>
    Public Event GraphZoomChanged(ByVal CurveType As CurveType, ByVal IsZoomed As Boolean)
#End Region

#Region "Membres"
        ''' <summary>
        ''' One GraphInfo per curve type, holding the chart, its container and its visibility flags.
        ''' Nearly every method indexes this dictionary directly, so the curve type it uses must
        ''' have been hooked first.
        ''' </summary>
        Protected marrGraphInfo As New Dictionary(Of CurveType, GraphInfo)
        Protected intCurrentIndex As Integer = -1
    ''' <summary>
    ''' When true, DrawCCPinchPoints draws the pinch line over the full span between the two pinch
    ''' temperatures. When false, the line is shortened at both ends.
    ''' </summary>
    Private mboolFullLinePinch As Boolean = True
    Private disposedValue As Boolean = False ' To detect redundant calls
    ''' <summary>
    ''' Units used to convert every plotted value. The Temperature and HeatLoad entries are read for
    ''' each point.
    ''' </summary>
    Private marrDefaultUnits As SerializableSortedList(Of enumUnitType, AUnit)
#End Region

    ''' <summary>
    ''' Returns the control at ClientIndex in the client container of the entry whose key is Index
    ''' converted to a CurveType.
    ''' </summary>
    Default Public ReadOnly Property Control(ByVal Index As Integer) As Control
        Get
            Return marrGraphInfo(Index).ClientContainer.Controls(marrGraphInfo(Index).ClientIndex)
        End Get
    End Property

#Region "Properties"
    ''' <summary>
    ''' Setting this replaces the GraphInfo for a curve type without touching the chart already
    ''' placed in the container.
    ''' </summary>
    Public Property Item(ByVal CurveType As CurveType) As GraphInfo
        Get
            Return marrGraphInfo(CurveType)
        End Get
        Set(ByVal value As GraphInfo)
            marrGraphInfo(CurveType) = value
        End Set
    End Property

    ''' <summary>
    ''' Read on each call to DrawCCPinchPoints, so a change takes effect on the next ParseCCRawData.
    ''' </summary>
    Public Property FullLinePinch() As Boolean
        Get
            Return mboolFullLinePinch
        End Get
        Set(ByVal Value As Boolean)
            mboolFullLinePinch = Value
        End Set
    End Property

    Public Property DefaultUnits() As SerializableSortedList(Of enumUnitType, AUnit)
        Get
            Return marrDefaultUnits
        End Get
        Set(ByVal value As SerializableSortedList(Of enumUnitType, AUnit))
            marrDefaultUnits = value
        End Set
    End Property
#End Region

#Region "Methodes"

#Region " Construction and Initialisation"
    ''' <summary>
    ''' Stores the units only. No chart exists until HookToContainer is called.
    ''' </summary>
    Public Sub New(DefaultUnits As SerializableSortedList(Of enumUnitType, AUnit))
        MyBase.New()
        marrDefaultUnits = DefaultUnits
    End Sub

    ''' <summary>
    ''' Creates a fresh GraphInfo for the curve type and replaces any earlier entry for that type.
    ''' It then adds the new chart to Container, docked to fill it with a transparent background.
    ''' The mouse-move and axis-view handlers are wired, and the type-specific initializer adds the
    ''' named series.
    ''' </summary>
    Public Sub HookToContainer(Container As Control, ByVal Name As String, ByVal CurveType As CurveType)
        Dim myDT As New GraphInfo(Container, Name, CurveType)
        ' A second hook for the same curve type overwrites the dictionary entry. Any chart added
        ' to a container by an earlier hook stays in that container.
        If marrGraphInfo.ContainsKey(CurveType) Then
            marrGraphInfo(CurveType) = myDT
        Else
            marrGraphInfo.Add(CurveType, myDT)
        End If
        Container.Controls.Add(myDT.Chart)
        myDT.Chart.Dock = DockStyle.Fill
        myDT.Chart.BackColor = Color.Transparent
        ' Both handlers are shared by all hooked charts. They work out which curve type a chart
        ' belongs to by comparing it with the charts in the dictionary.
        AddHandler myDT.Chart.MouseMove, AddressOf OnGraphMouseMove
        AddHandler myDT.Chart.AxisViewChanged, AddressOf OnAxisViewChanged
#Region "Chart area setup"
        ' Add a new chart-area------------------------------------
        Dim chtArea As ChartArea

        ' Reuses the first chart area if the new chart already has one. Every later access uses
        ' ChartAreas(0), so this guarantees that index exists.
        If marrGraphInfo(CurveType).Chart.ChartAreas.Count = 0 Then
            chtArea = New ChartArea("ChartArea")
            marrGraphInfo(CurveType).Chart.ChartAreas.Add(chtArea)
        Else
            chtArea = marrGraphInfo(CurveType).Chart.ChartAreas(0)
        End If

        chtArea.AxisX.TitleFont = New Font("Tahoma", 8, FontStyle.Regular)
        chtArea.AxisY.TitleFont = New Font("Tahoma", 8, FontStyle.Regular)
        chtArea.AxisX.LabelStyle.Format = "N0"
        chtArea.AxisY.LabelStyle.Format = "N0"
        chtArea.AxisX.LabelStyle.Font = New Font("Tahoma", 8, FontStyle.Regular)
        chtArea.AxisY.LabelStyle.Font = New Font("Tahoma", 8, FontStyle.Regular)
        ' Set some appearance settings
        marrGraphInfo(CurveType).Chart.ChartAreas(0).BackColor = Color.White
        marrGraphInfo(CurveType).Chart.ChartAreas(0).BackSecondaryColor = Color.Silver
        marrGraphInfo(CurveType).Chart.ChartAreas(0).BackGradientStyle = System.Windows.Forms.DataVisualization.Charting.GradientStyle.DiagonalLeft

        ' Zoomable views together with user selection let the user drag a range to zoom. Each such
        ' change raises AxisViewChanged, which OnAxisViewChanged turns into GraphZoomChanged.
        marrGraphInfo(CurveType).Chart.ChartAreas(0).AxisX.ScaleView.Zoomable = True
        marrGraphInfo(CurveType).Chart.ChartAreas(0).AxisY.ScaleView.Zoomable = True
        marrGraphInfo(CurveType).Chart.ChartAreas(0).CursorX.AutoScroll = True
        marrGraphInfo(CurveType).Chart.ChartAreas(0).CursorY.AutoScroll = True

        marrGraphInfo(CurveType).Chart.ChartAreas(0).CursorX.IsUserSelectionEnabled = True
        marrGraphInfo(CurveType).Chart.ChartAreas(0).CursorY.IsUserSelectionEnabled = True

        marrGraphInfo(CurveType).Chart.ChartAreas(0).CursorX.SelectionColor = Color.Khaki
        marrGraphInfo(CurveType).Chart.ChartAreas(0).CursorY.SelectionColor = Color.Khaki
#End Region

        ' Curve types not listed here get a styled chart area but no series.
        Select Case CurveType
            Case CurveType.Composite
                InitializeCompositeChart()
            Case CurveType.GrandComposite
                InitializeGrandCompositeChart()
            Case CurveType.TargetCold
                InitializeTargetColdChart()
            Case CurveType.TargetHot
                InitializeTargetHotChart()
        End Select
        marrGraphInfo(CurveType).Chart.Series(0).Points.Add(New DataVisualization.Charting.DataPoint(10, 123))

    End Sub

    ''' <summary>
    ''' Adds the five composite series in a fixed order: hot, cold, pinch, hot highlight and cold
    ''' highlight. It also styles the dashed grey cursor lines and turns on the cursor line and
    ''' stream annotations, but not the XY annotation.
    ''' </summary>
    Private Sub InitializeCompositeChart()
        ' Called from HookToContainer after the entry has been stored, so this branch only adds an
        ' entry when the method is reached some other way.
        If Not marrGraphInfo.ContainsKey(CurveType.Composite) Then
            marrGraphInfo.Add(CurveType.Composite, New GraphInfo(Nothing, "", CurveType.Composite))
        End If

#Region "Serie setup"
        Dim srs As DataVisualization.Charting.Series
        ' Add data series for hot composite curve ------------------------------
        srs = marrGraphInfo(CurveType.Composite).Chart.Series.Add(SERIE_HOT_CURVE)
        srs.ChartType = DataVisualization.Charting.SeriesChartType.Line
        srs.BorderWidth = CURVE_WIDTH
        srs.Color = HOT_CURVE_COLOR()

        'Add data series for cold composite curve ------------------------------
        srs = marrGraphInfo(CurveType.Composite).Chart.Series.Add(SERIE_COLD_CURVE)
        srs.ChartType = DataVisualization.Charting.SeriesChartType.Line
        srs.BorderWidth = CURVE_WIDTH
        srs.Color = COLD_CURVE_COLOR()

        'Add data series for pinch ligne linking the composite curves ------------------------------
        srs = marrGraphInfo(CurveType.Composite).Chart.Series.Add(SERIE_PINCH)
        srs.ChartType = DataVisualization.Charting.SeriesChartType.Line
        srs.BorderWidth = CURVE_WIDTH
        srs.Color = Color.Purple

        'Add a series to highlight selected hot serie ------------------------------
        srs = marrGraphInfo(CurveType.Composite).Chart.Series.Add(SERIE_HOT_HIGHLIGHT)
        srs.ChartType = DataVisualization.Charting.SeriesChartType.Line
        srs.BorderWidth = CURVE_WIDTH * 2
        srs.Color = HIGHLIGHT_COLOR

        'Add a series to highlight selected cold serie ------------------------------
        srs = marrGraphInfo(CurveType.Composite).Chart.Series.Add(SERIE_COLD_HIGHLIGHT)
        srs.ChartType = DataVisualization.Charting.SeriesChartType.Line
        srs.BorderWidth = CURVE_WIDTH * 2
        srs.Color = HIGHLIGHT_COLOR
#End Region

        ' The Y cursor copies its colour, width and dash style from the X cursor. UpdateCursorLine
        ' later only switches widths between 0 and 1 to show or hide each line.
        marrGraphInfo(CurveType.Composite).Chart.ChartAreas(0).CursorX.LineColor = Color.Gray
        marrGraphInfo(CurveType.Composite).Chart.ChartAreas(0).CursorX.LineWidth = 1
        marrGraphInfo(CurveType.Composite).Chart.ChartAreas(0).CursorX.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dash
        marrGraphInfo(CurveType.Composite).Chart.ChartAreas(0).CursorY.LineColor = marrGraphInfo(CurveType.Composite).Chart.ChartAreas(0).CursorX.LineColor
        marrGraphInfo(CurveType.Composite).Chart.ChartAreas(0).CursorY.LineWidth = marrGraphInfo(CurveType.Composite).Chart.ChartAreas(0).CursorX.LineWidth
        marrGraphInfo(CurveType.Composite).Chart.ChartAreas(0).CursorY.LineDashStyle = marrGraphInfo(CurveType.Composite).Chart.ChartAreas(0).CursorX.LineDashStyle


        If marrGraphInfo(CurveType.Composite).Chart.ChartAreas.Count = 0 Then
            marrGraphInfo(CurveType.Composite).Chart.ChartAreas.Add(New ChartArea("ChartArea"))
        End If
        ' Forcing the X axis to start at zero keeps the heat-load origin visible on the composite
        ' chart.
        marrGraphInfo(CurveType.Composite).Chart.ChartAreas(0).AxisX.IsStartedFromZero = True
        marrGraphInfo(CurveType.Composite).IsCursorLineVisible = True
        marrGraphInfo(CurveType.Composite).IsXYAnnotationVisible = False
        ' The stream boxes are created lazily by UpdateCCStreamsAnnotation, which reads this flag
        ' to decide whether they show.
        marrGraphInfo(CurveType.Composite).IsStreamsAnnotationVisible = True
        marrGraphInfo(CurveType.Composite).Chart.ChartAreas(0).AxisX.Title = ResourcesUtil.GetString(STR_BOTTOM_TITLE_SMALL, LanguageSelection.CurrentLanguage)
        marrGraphInfo(CurveType.Composite).Chart.ChartAreas(0).AxisY.Title = ResourcesUtil.GetString(STR_LEFT_TITLE_SMALL, LanguageSelection.CurrentLanguage)
    End Sub

    ''' <summary>
    ''' Sets up the single Curve series used by ParseCurvesRawData. The cursor line and both
    ''' annotations are turned off for this chart.
    ''' </summary>
    Private Sub InitializeGrandCompositeChart()


        If Not marrGraphInfo.ContainsKey(CurveType.GrandComposite) Then
            marrGraphInfo.Add(CurveType.GrandComposite, New GraphInfo(Nothing, "", CurveType.GrandComposite))
        End If

#Region "Serie setup"
        Dim srs As DataVisualization.Charting.Series
        ' Add data series for the grand composite curve ------------------------------
        srs = marrGraphInfo(CurveType.GrandComposite).Chart.Series.Add(SERIE_CURVE)
        srs.ChartType = DataVisualization.Charting.SeriesChartType.Line
        srs.BorderWidth = CURVE_WIDTH
        srs.Color = ColorTranslator.FromHtml("#b200ff")
#End Region

        If marrGraphInfo(CurveType.GrandComposite).Chart.ChartAreas.Count = 0 Then
            marrGraphInfo(CurveType.GrandComposite).Chart.ChartAreas.Add(New ChartArea("ChartArea"))
        End If

        ' Like the composite chart, this chart keeps the X axis anchored at zero.
        marrGraphInfo(CurveType.GrandComposite).Chart.ChartAreas(0).AxisX.IsStartedFromZero = True
        marrGraphInfo(CurveType.GrandComposite).IsCursorLineVisible = False
        marrGraphInfo(CurveType.GrandComposite).IsXYAnnotationVisible = False
        marrGraphInfo(CurveType.GrandComposite).IsStreamsAnnotationVisible = False
        marrGraphInfo(CurveType.GrandComposite).Chart.ChartAreas(0).AxisX.Title = ResourcesUtil.GetString(STR_BOTTOM_TITLE_SMALL, LanguageSelection.CurrentLanguage)
        marrGraphInfo(CurveType.GrandComposite).Chart.ChartAreas(0).AxisY.Title = ResourcesUtil.GetString(STR_LEFT_TITLE_SMALL, LanguageSelection.CurrentLanguage)

    End Sub

    ''' <summary>
    ''' Cold target chart: a single Curve series in the cold colour, with no cursor line or
    ''' annotations.
    ''' </summary>
    Private Sub InitializeTargetColdChart()
        Dim srs As DataVisualization.Charting.Series
        If Not marrGraphInfo.ContainsKey(CurveType.TargetCold) Then
            marrGraphInfo.Add(CurveType.TargetCold, New GraphInfo(Nothing, "", CurveType.TargetCold))
        End If

        ' Add data series for the cold target curve ------------------------------
        srs = marrGraphInfo(CurveType.TargetCold).Chart.Series.Add(SERIE_CURVE)
        srs.ChartType = DataVisualization.Charting.SeriesChartType.Line
        srs.BorderWidth = CURVE_WIDTH
        srs.Color = COLD_CURVE_COLOR()


        If marrGraphInfo(CurveType.TargetCold).Chart.ChartAreas.Count = 0 Then
            marrGraphInfo(CurveType.TargetCold).Chart.ChartAreas.Add(New ChartArea("ChartArea"))
        End If

        ' X is not forced to start at zero here, so the axis can fit the temperature range.
        ' ParseCurvesRawData puts temperature on X for the target charts.
        marrGraphInfo(CurveType.TargetCold).Chart.ChartAreas(0).AxisX.IsStartedFromZero = False
        marrGraphInfo(CurveType.TargetCold).IsCursorLineVisible = False
        marrGraphInfo(CurveType.TargetCold).IsXYAnnotationVisible = False
        marrGraphInfo(CurveType.TargetCold).IsStreamsAnnotationVisible = False
            marrGraphInfo(CurveType.TargetCold).Chart.ChartAreas(0).AxisX.Title = ResourcesUtil.GetString(STR_BOTTOM_TITLE_SMALL, LanguageSelection.CurrentLanguage)
            marrGraphInfo(CurveType.TargetCold).Chart.ChartAreas(0).AxisY.Title = ResourcesUtil.GetString(STR_LEFT_TITLE_SMALL, LanguageSelection.CurrentLanguage)


    End Sub

    ''' <summary>
    ''' Hot target chart: a single Curve series in the hot colour. Unlike the cold target, neither
    ''' axis is forced to start at zero.
    ''' </summary>
    Private Sub InitializeTargetHotChart()
        Dim srs As DataVisualization.Charting.Series
        If Not marrGraphInfo.ContainsKey(CurveType.TargetHot) Then
            marrGraphInfo.Add(CurveType.TargetHot, New GraphInfo(Nothing, "", CurveType.TargetHot))
        End If

        ' Add data series for the hot target curve ------------------------------
        srs = marrGraphInfo(CurveType.TargetHot).Chart.Series.Add(SERIE_CURVE)
        srs.ChartType = DataVisualization.Charting.SeriesChartType.Line
        srs.BorderWidth = CURVE_WIDTH
        srs.Color = HOT_CURVE_COLOR()
        If marrGraphInfo(CurveType.TargetHot).Chart.ChartAreas.Count = 0 Then
            marrGraphInfo(CurveType.TargetHot).Chart.ChartAreas.Add(New ChartArea("ChartArea"))
        End If

        marrGraphInfo(CurveType.TargetHot).Chart.ChartAreas(0).AxisX.IsStartedFromZero = False
        marrGraphInfo(CurveType.TargetHot).Chart.ChartAreas(0).AxisY.IsStartedFromZero = False
        marrGraphInfo(CurveType.TargetHot).IsCursorLineVisible = False
        marrGraphInfo(CurveType.TargetHot).IsXYAnnotationVisible = False
        marrGraphInfo(CurveType.TargetHot).IsStreamsAnnotationVisible = False
        	marrGraphInfo(CurveType.TargetHot).Chart.ChartAreas(0).AxisX.Title = ResourcesUtil.GetString(STR_BOTTOM_TITLE_SMALL, LanguageSelection.CurrentLanguage)
            marrGraphInfo(CurveType.TargetHot).Chart.ChartAreas(0).AxisY.Title = ResourcesUtil.GetString(STR_LEFT_TITLE_SMALL, LanguageSelection.CurrentLanguage)

    End Sub
#End Region

    ''' <summary>
    ''' The Decimal arguments become Single in the PointF, so precision drops to about seven
    ''' significant digits. For example, 1234567.89 is stored as about 1234568.
    ''' </summary>
    Public Shared Function GenerateGraphPoint(ByVal X As Decimal, ByVal Y As Decimal) As DataVisualization.Charting.DataPoint
        Return XYGraphsWrapper.GenerateGraphPoint(New PointF(X, Y))
    End Function

    ''' <summary>
    ''' Builds a chart point from the PointF coordinates. The chart stores them as Double, so no
    ''' further precision is lost.
    ''' </summary>
    Public Shared Function GenerateGraphPoint(ByVal Point As PointF) As DataVisualization.Charting.DataPoint
        Dim Dt As New DataVisualization.Charting.DataPoint(Point.X, Point.Y)
        Return Dt
    End Function

    ''' <summary>
    ''' Removes every control whose exact type is Chart from the container of this curve type. This
    ''' includes charts not created here, while subclasses of Chart are left in place. It does
    ''' nothing when no container is set.
    ''' </summary>
    Public Sub DeleteAllGraphsAtIndex(ByVal CurveType As CurveType)
        If marrGraphInfo(CurveType).ClientContainer Is Nothing Then Exit Sub
        ' Walks backwards so that removing a control does not shift the indices still to be
        ' visited.
        For controlIndex As Integer = marrGraphInfo(CurveType).ClientContainer.Controls.Count - 1 To 0 Step -1
            Dim clientControl As Control = marrGraphInfo(CurveType).ClientContainer.Controls(controlIndex)
            If clientControl.GetType().Equals(GetType(Chart)) Then
                Dim graphChart As Chart = DirectCast(clientControl, Chart)
                marrGraphInfo(CurveType).ClientContainer.Controls.Remove(graphChart)
                graphChart = Nothing
            End If
        Next
    End Sub

    ''' <summary>
    ''' Refills the Curve series, which exists only on the grand composite and target charts. Each
    ''' row yields one point.
    ''' </summary>
    Public Sub ParseCurvesRawData(ByVal CurveType As CurveType, ByVal PinchPoints As PinchPoint.PinchPointCollection, ByVal CurveColor As Color, Optional ByVal StartingPosition As Decimal = Decimal.MinValue, Optional ByVal Maximum As Decimal = Decimal.MinValue, Optional ByVal SetAxesInterval As Boolean = False)
        ' Clearing first means the series shows only the new collection. An empty collection
        ' leaves an empty curve.
        marrGraphInfo(CurveType).Chart.Series(SERIE_CURVE).Points.Clear()
        For i As Integer = 0 To PinchPoints.Count - 1
            ' The two target charts swap the roles of the two columns. X is taken from Courbe1Y in
            ' the temperature unit and Y from Courbe1X in the heat load unit. Every other chart
            ' puts Courbe1X on X in the heat load unit and Courbe1Y on Y in the temperature
            ' unit.
            If CurveType = CurveType.TargetCold Or CurveType = CurveType.TargetHot Then
                marrGraphInfo(CurveType).Chart.Series(SERIE_CURVE).Points.Add(GenerateGraphPoint(New PointF(CSng(PinchPoints.Item(i).Courbe1Y.Value(marrDefaultUnits(enumUnitType.Temperature))), CSng(PinchPoints.Item(i).Courbe1X.Value(marrDefaultUnits(enumUnitType.HeatLoad))))))
            Else
                marrGraphInfo(CurveType).Chart.Series(SERIE_CURVE).Points.Add(GenerateGraphPoint(New PointF(CSng(PinchPoints.Item(i).Courbe1X.Value(marrDefaultUnits(enumUnitType.HeatLoad))), CSng(PinchPoints.Item(i).Courbe1Y.Value(marrDefaultUnits(enumUnitType.Temperature))))))
            End If
        Next

        ' Rounds the automatic axis limits to tidy values after the points change.
        marrGraphInfo(CurveType).Chart.ChartAreas(0).AxisX.RoundAxisValues()
        marrGraphInfo(CurveType).Chart.ChartAreas(0).AxisY.RoundAxisValues()

        'Added to line-up with the charts
        marrGraphInfo(CurveType).Chart.ChartAreas(0).AxisX.IsMarginVisible = False
    End Sub

    ''' <summary>
    ''' Redraws the composite chart. The hot and cold curves are rebuilt from each row's
    ''' Courbe2XHot, Courbe2XCold and Courbe2Y, and the previous pinch line and both highlights are
    ''' cleared. The pinch line is drawn again when both pinch temperatures are valid, and the
    ''' cursor line, XY label and stream boxes are reset. Any exception goes to ExceptionAppend,
    ''' leaving whatever points were added before it.
    ''' </summary>
    Public Sub ParseCCRawData(ByVal PinchPoints As PinchPoint.PinchPointCollection, ByVal SourceName As String, ByVal DemandName As String, ByVal StartingPosition As Decimal, ByVal SetAxesInterval As Boolean, HotPinchTemperature As Decimal, ColdPinchTemperature As Decimal)
        Try

            Dim Maximum As Decimal = 10000

            ' All five composite series are emptied so that nothing from an earlier call survives,
            ' including highlights.
            marrGraphInfo(CurveType.Composite).Chart.Series(SERIE_HOT_CURVE).Points.Clear()
            marrGraphInfo(CurveType.Composite).Chart.Series(SERIE_COLD_CURVE).Points.Clear()
            marrGraphInfo(CurveType.Composite).Chart.Series(SERIE_PINCH).Points.Clear()
            marrGraphInfo(CurveType.Composite).Chart.Series(SERIE_HOT_HIGHLIGHT).Points.Clear()
            marrGraphInfo(CurveType.Composite).Chart.Series(SERIE_COLD_HIGHLIGHT).Points.Clear()

            For i As Integer = 0 To PinchPoints.Count - 1
                ' Rows whose Courbe2XCold compares equal to Decimal.MaxValue are left out of the
                ' cold curve, so one row can feed only the hot curve, only the cold curve, or
                ' both.
                If Not PinchPoints(i).Courbe2XCold.Equals(Decimal.MaxValue) Then
                    marrGraphInfo(CurveType.Composite).Chart.Series(SERIE_COLD_CURVE).Points.Add(GenerateGraphPoint( _
                        New PointF(CSng(PinchPoints(i).Courbe2XCold.Value(marrDefaultUnits(enumUnitType.HeatLoad))), _
                                    CSng(PinchPoints(i).Courbe2Y.Value(marrDefaultUnits(enumUnitType.Temperature))))))
                    If PinchPoints(i).Courbe2Y.Value(marrDefaultUnits(enumUnitType.Temperature)) < Maximum Then Maximum = PinchPoints(i).Courbe2Y.Value(marrDefaultUnits(enumUnitType.Temperature))
                End If
                If Not PinchPoints(i).Courbe2XHot.Equals(Decimal.MaxValue) Then
                    ' Hot rows with zero heat load are skipped unless their temperature equals
                    ' StartingPosition. For example, with StartingPosition 80, a row at 0 load and
                    ' 80 degrees is plotted, but a row at 0 load and 60 degrees is not. Both sides
                    ' of the Or are always evaluated.
                    If Not PinchPoints(i).Courbe2XHot.Value(marrDefaultUnits(enumUnitType.HeatLoad)).Equals(Decimal.Zero) Or PinchPoints(i).Courbe2Y.Value(marrDefaultUnits(enumUnitType.Temperature)).Equals(StartingPosition) Then
                        marrGraphInfo(CurveType.Composite).Chart.Series(SERIE_HOT_CURVE).Points.Add(GenerateGraphPoint( _
                            New PointF(CSng(PinchPoints(i).Courbe2XHot.Value(marrDefaultUnits(enumUnitType.HeatLoad))), _
                                        CSng(PinchPoints(i).Courbe2Y.Value(marrDefaultUnits(enumUnitType.Temperature))))))
                        If PinchPoints(i).Courbe2Y.Value(marrDefaultUnits(enumUnitType.Temperature)) < Maximum Then Maximum = PinchPoints(i).Courbe2Y.Value(marrDefaultUnits(enumUnitType.Temperature))

                    End If
                End If

            Next
            ' The pinch line is only drawn when there are rows and AreValidNumbers accepts both
            ' pinch temperatures.
            If PinchPoints.Count > 0 And AreValidNumbers(HotPinchTemperature, ColdPinchTemperature) Then
                DrawCCPinchPoints(PinchPoints, HotPinchTemperature, ColdPinchTemperature)
            End If




            marrGraphInfo(CurveType.Composite).Chart.ChartAreas(0).AxisX.RoundAxisValues()
            marrGraphInfo(CurveType.Composite).Chart.ChartAreas(0).AxisY.RoundAxisValues()

            'Added to line-up with the charts
            marrGraphInfo(CurveType.Composite).Chart.ChartAreas(0).AxisX.IsMarginVisible = False

            ' Resets the cursor line and the XY label to position 0,0 so that they do not point at
            ' coordinates from the previous data.
            UpdateCursorLine(marrGraphInfo(CurveType.Composite).Chart, 0, 0)
            UpdateXYAnnotation(marrGraphInfo(CurveType.Composite).Chart, 0, 0)

            ' Passes empty stream lists, so the stream boxes exist but show no text until
            ' UpdateCCStreamsAnnotation is called with names.
            UpdateCCStreamsAnnotation("", "")

        Catch ex As Exception
            ' Errors are handed to ExceptionAppend rather than thrown, so callers do not see
            ' failures from this method.
            ExceptionAppend(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds only the hot and cold composite curves from the rows. It keeps every hot row with a
    ''' usable value, including those with zero load, and draws no pinch line. The cursor line and
    ''' annotations are left unchanged.
    ''' </summary>
    Public Sub ParseCCSelectionRawData(ByVal PinchPoints As PinchPoint.PinchPointCollection, ByVal SourceName As String, _
                                       ByVal DemandName As String, ByVal StartingPosition As Integer, ByVal SetAxesInterval As Boolean)

        marrGraphInfo(CurveType.Composite).Chart.Series(SERIE_HOT_CURVE).Points.Clear()
        marrGraphInfo(CurveType.Composite).Chart.Series(SERIE_COLD_CURVE).Points.Clear()
        marrGraphInfo(CurveType.Composite).Chart.Series(SERIE_PINCH).Points.Clear()
        marrGraphInfo(CurveType.Composite).Chart.Series(SERIE_HOT_HIGHLIGHT).Points.Clear()
        marrGraphInfo(CurveType.Composite).Chart.Series(SERIE_COLD_HIGHLIGHT).Points.Clear()
        ' The cold point and the hot point of the same row share Courbe2Y as their temperature.
        For i As Integer = 0 To PinchPoints.Count - 1
            If Not PinchPoints(i).Courbe2XCold.Equals(Decimal.MaxValue) Then marrGraphInfo(CurveType.Composite).Chart.Series(SERIE_COLD_CURVE).Points.Add(GenerateGraphPoint(New PointF(CSng(PinchPoints(i).Courbe2XCold.Value(marrDefaultUnits(enumUnitType.HeatLoad))), CSng(PinchPoints(i).Courbe2Y.Value(marrDefaultUnits(enumUnitType.Temperature))))))
            If Not PinchPoints(i).Courbe2XHot.Equals(Decimal.MaxValue) Then
                marrGraphInfo(CurveType.Composite).Chart.Series(SERIE_HOT_CURVE).Points.Add(GenerateGraphPoint(New PointF(CSng(PinchPoints(i).Courbe2XHot.Value(marrDefaultUnits(enumUnitType.HeatLoad))), CSng(PinchPoints(i).Courbe2Y.Value(marrDefaultUnits(enumUnitType.Temperature))))))
            End If
        Next

    End Sub

    ''' <summary>
    ''' Finds the pinch heat load and draws it as a vertical segment in the Pinch series. The pinch
    ''' temperatures are compared with values already converted to the default temperature unit, so
    ''' the caller must pass them in that unit.
    ''' </summary>
    Private Sub DrawCCPinchPoints(ByVal PinchPoints As PinchPoint.PinchPointCollection, HotPinchTemperature As Decimal, ColdPinchTemperature As Decimal)
        Dim hotLimit, coldLimit As Boolean
        hotLimit = False
        coldLimit = False
        Dim PinchHeatLoad As Decimal
        Dim IndexLigneIntersection As Integer = -1
        Dim HotLigneIntersection As Integer = -1
        ' A value of -1 for either pinch temperature means there is no pinch to draw, and the
        ' existing pinch line is kept.
        If HotPinchTemperature = Decimal.MinusOne Or ColdPinchTemperature = Decimal.MinusOne Then Exit Sub
        ' Stops at the first row whose temperature equals the cold pinch temperature, taking its
        ' cold-curve load, or equals the hot pinch temperature, taking its hot-curve load. The
        ' cold test runs first in each row.
        For i As Integer = 0 To PinchPoints.Count - 1
            If Not coldLimit And PinchPoints(i).Courbe2Y.Value(marrDefaultUnits(enumUnitType.Temperature)) = ColdPinchTemperature Then
                PinchHeatLoad = PinchPoints(i).Courbe2XCold.Value(marrDefaultUnits(enumUnitType.HeatLoad))
                coldLimit = True
                IndexLigneIntersection = i
                Exit For
            ElseIf Not hotLimit And PinchPoints(i).Courbe2Y.Value(marrDefaultUnits(enumUnitType.Temperature)) = HotPinchTemperature Then
                PinchHeatLoad = PinchPoints(i).Courbe2XHot.Value(marrDefaultUnits(enumUnitType.HeatLoad))
                hotLimit = True
                IndexLigneIntersection = i
                Exit For
            End If
        Next
        ' With no matching row, or a load that IsValidNumber rejects, the method returns before
        ' clearing the pinch series.
        If IndexLigneIntersection = -1 Or Not IsValidNumber(PinchHeatLoad) Then Exit Sub
        marrGraphInfo(CurveType.Composite).Chart.Series(SERIE_PINCH).Points.Clear()

        ' Shortened lines are trimmed by 2 at each end. With cold 90 and hot 100 and FullLinePinch
        ' off, the segment runs from 92 to 98. With a gap under 4, such as 90 and 93, trimming
        ' would reverse the ends, so the full line from 90 to 93 is drawn.
        If mboolFullLinePinch Or Math.Abs(HotPinchTemperature - ColdPinchTemperature) < 4 Then
            marrGraphInfo(CurveType.Composite).Chart.Series(SERIE_PINCH).Points.Add(GenerateGraphPoint(New PointF(CSng(PinchHeatLoad), CSng(ColdPinchTemperature))))
            marrGraphInfo(CurveType.Composite).Chart.Series(SERIE_PINCH).Points.Add(GenerateGraphPoint(New PointF(CSng(PinchHeatLoad), CSng(HotPinchTemperature))))
        Else
            marrGraphInfo(CurveType.Composite).Chart.Series(SERIE_PINCH).Points.Add(GenerateGraphPoint(New PointF(CSng(PinchHeatLoad), CSng(ColdPinchTemperature + 2))))
            marrGraphInfo(CurveType.Composite).Chart.Series(SERIE_PINCH).Points.Add(GenerateGraphPoint(New PointF(CSng(PinchHeatLoad), CSng(HotPinchTemperature - 2))))
        End If

    End Sub

    ''' <summary>
    ''' Copies either the hot or the cold curve of the given rows into the matching highlight
    ''' series, drawn wider in the highlight colour. The other highlight series is left as it is.
    ''' </summary>
    Public Sub HighlightCCSerie(ByVal PinchPoints As PinchPoint.PinchPointCollection, ByVal IsHot As Boolean, ByVal Name As String, Optional ByVal StartingPosition As Integer = 0)
        Dim compositeCurveProduced As Boolean = False

        ' The Finally clauses always run, so the chosen highlight series is emptied before it is
        ' refilled.
        If IsHot Then
            Try
            Catch
                Debug.WriteLine("HightlightHOTChart: " & Name)
            Finally
                marrGraphInfo(CurveType.Composite).Chart.Series(SERIE_HOT_HIGHLIGHT).Points.Clear()
            End Try
        Else
            Try
            Catch
                Debug.WriteLine("HightlightCOLDChart: " & Name)
            Finally
                marrGraphInfo(CurveType.Composite).Chart.Series(SERIE_COLD_HIGHLIGHT).Points.Clear()
            End Try
        End If

        For i As Integer = 0 To PinchPoints.Count - 1
            If Not PinchPoints(i).Courbe2XCold.Equals(Decimal.MaxValue) Then
                If Not IsHot Then
                    marrGraphInfo(CurveType.Composite).Chart.Series(SERIE_COLD_HIGHLIGHT).Points.Add(GenerateGraphPoint(New PointF(CSng(PinchPoints(i).Courbe2XCold.Value(marrDefaultUnits(enumUnitType.HeatLoad))), CSng(PinchPoints(i).Courbe2Y.Value(marrDefaultUnits(enumUnitType.Temperature))))))
                End If
            End If

            ' Latches to true at the first row whose Courbe2XHot passes UnitUtil.IsValidNumber.
            ' Hot rows before that row are not highlighted, and every later row qualifies as long
            ' as its value is not Decimal.MaxValue.
            If Not compositeCurveProduced Then
                compositeCurveProduced = UnitUtil.IsValidNumber(PinchPoints(i).Courbe2XHot)
            End If
            If Not PinchPoints(i).Courbe2XHot.Equals(Decimal.MaxValue) And compositeCurveProduced Then
                If IsHot Then
                    marrGraphInfo(CurveType.Composite).Chart.Series(SERIE_HOT_HIGHLIGHT).Points.Add(GenerateGraphPoint(New PointF(CSng(PinchPoints(i).Courbe2XHot.Value(marrDefaultUnits(enumUnitType.HeatLoad))), CSng(PinchPoints(i).Courbe2Y.Value(marrDefaultUnits(enumUnitType.Temperature))))))
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Empties one highlight series and leaves the curves themselves untouched.
    ''' </summary>
    Public Sub UnlightCCSerie(ByVal IsHot As Boolean)
        If IsHot Then
            marrGraphInfo(CurveType.Composite).Chart.Series(SERIE_HOT_HIGHLIGHT).Points.Clear()
        Else
            marrGraphInfo(CurveType.Composite).Chart.Series(SERIE_COLD_HIGHLIGHT).Points.Clear()
        End If
    End Sub

#Region "Gestion des Images"
    ''' <summary>
    ''' Renders the chart of the given curve type to a PNG file in the temp folder and returns its
    ''' path.
    ''' </summary>
    Public Function GraphToImage(ByVal Width As Integer, ByVal Height As Integer, ByVal CurveType As CurveType) As String
        Dim newFilePath As String = System.IO.Path.GetTempFileName() & ".png"
        HideCCStreamsAnnotation()
        ' Hide the cursor line, if displayed
        HideCursorLine(CurveType)
        ' These layout changes stay in place after the image is saved, so the on-screen chart
        ' stays undocked at Width by Height with a white background. The stream boxes and cursor
        ' line also stay hidden until shown again.
        marrGraphInfo(CurveType).Chart.BackColor = Color.White
        marrGraphInfo(CurveType).Chart.Dock = DockStyle.None
        marrGraphInfo(CurveType).Chart.Size = New Size(Width, Height)
        marrGraphInfo(CurveType).Chart.SaveImage(newFilePath, DataVisualization.Charting.ChartImageFormat.Png)
        Return newFilePath
    End Function
#End Region

#Region "Chart annotations"
    ''' <summary>
    ''' Shows at most one cursor line. A vertical orientation shows the X cursor at XPos, and a
    ''' horizontal orientation shows the Y cursor at YPos. Any other orientation, or a hidden cursor
    ''' line, sets both widths to 0. The visibility flag and orientation are always read from the
    ''' composite entry, whichever chart is passed.
    ''' </summary>
    Private Sub UpdateCursorLine(ByRef Chart As Chart, ByVal XPos As Double, ByVal YPos As Double)
        If marrGraphInfo(CurveType.Composite).IsCursorLineVisible Then
            Select Case marrGraphInfo(CurveType.Composite).GuideLineOrientation
                Case GuideLine.GuideLineOrientation.Vertical
                    Chart.ChartAreas(0).CursorX.LineWidth = 1
                    Chart.ChartAreas(0).CursorX.Position = XPos
                    Chart.ChartAreas(0).CursorY.LineWidth = 0
                Case GuideLine.GuideLineOrientation.Horizontal
                    Chart.ChartAreas(0).CursorY.LineWidth = 1
                    Chart.ChartAreas(0).CursorY.Position = YPos
                    Chart.ChartAreas(0).CursorX.LineWidth = 0
                Case Else
                    Chart.ChartAreas(0).CursorY.LineWidth = 0
                    Chart.ChartAreas(0).CursorX.LineWidth = 0
            End Select
        Else
            Chart.ChartAreas(0).CursorY.LineWidth = 0
            Chart.ChartAreas(0).CursorX.LineWidth = 0
        End If
    End Sub

    ''' <summary>
    ''' Updates the "X= Y=" label of a chart whose XY annotation flag is on. The label is created on
    ''' first use, and it is only updated while YPos lies strictly inside the Y axis range. When the
    ''' flag is off, any existing label is blanked.
    ''' </summary>
    Private Sub UpdateXYAnnotation(ByRef Chart As Chart, ByVal XPos As Double, ByVal YPos As Double)
        Dim Annotation As TextAnnotation
        If marrGraphInfo(GetCurveType(Chart)).IsXYAnnotationVisible Then
            Dim xMin As Double = Chart.ChartAreas(0).AxisX.Minimum
            Dim xMax As Double = Chart.ChartAreas(0).AxisX.Maximum
            Dim yMin As Double = Chart.ChartAreas(0).AxisY.Minimum
            Dim yMax As Double = Chart.ChartAreas(0).AxisY.Maximum

            If YPos > yMin And YPos < yMax Then
                If Chart.Annotations.FindByName(ANNOTATION_CURSOR_LINE_POSITION) Is Nothing Then
                    Annotation = New TextAnnotation()
                    Annotation.Name = ANNOTATION_CURSOR_LINE_POSITION
                    Chart.Annotations.Add(Annotation)
                    Annotation.ForeColor = Color.Gray
                    ' The anchor is computed once, when the label is created, at 90% of xMax and
                    ' at yMin plus 2% of yMax. With X from 0 to 1000 and Y from 0 to 200, it sits
                    ' at 900, 4 and does not move if the axes change later.
                    Annotation.AnchorX = Chart.ChartAreas(0).AxisX.ValueToPosition(xMax - xMax * 0.1)
                    Annotation.AnchorY = Chart.ChartAreas(0).AxisY.ValueToPosition(yMin + yMax * 0.02)
                Else
                    Annotation = DirectCast(Chart.Annotations(ANNOTATION_CURSOR_LINE_POSITION), TextAnnotation)
                End If
                ' The orientation comes from the composite entry even when another chart is being
                ' updated. Values are formatted with no decimals.
                Select Case marrGraphInfo(CurveType.Composite).GuideLineOrientation
                    Case GuideLine.GuideLineOrientation.Horizontal, GuideLine.GuideLineOrientation.Vertical
                        Annotation.Text = String.Format("X={0} Y={1}", _
                                                       UtilModule.FormatNumber(CDec(XPos), 0, Nothing), _
                                                     UtilModule.FormatNumber(CDec(YPos), 0, Nothing))
                    Case Else
                        Annotation.Text = ""
                End Select
            End If
        Else
            If Not Chart.Annotations.FindByName(ANNOTATION_CURSOR_LINE_POSITION) Is Nothing Then
                Annotation = DirectCast(Chart.Annotations(ANNOTATION_CURSOR_LINE_POSITION), TextAnnotation)
                Annotation.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates the hot and cold stream boxes on the composite chart the first time it is called. It
    ''' then sets their text and visibility from IsStreamsAnnotationVisible. When that flag is off,
    ''' the text is blanked, so a later ShowCCStreamsAnnotation shows empty boxes until this method
    ''' is called again.
    ''' </summary>
    Public Sub UpdateCCStreamsAnnotation(ByVal HotStreams As String, ByVal ColdStreams As String)
        If Not marrGraphInfo.ContainsKey(CurveType.Composite) Then Exit Sub
        Dim rectAnnotationHot As RectangleAnnotation
        If marrGraphInfo(CurveType.Composite).Chart.Annotations.FindByName(ANNOTATION_HOT_STREAMS) Is Nothing Then
            rectAnnotationHot = New RectangleAnnotation
            marrGraphInfo(CurveType.Composite).Chart.Annotations.Add(rectAnnotationHot)
            rectAnnotationHot.Alignment = ContentAlignment.MiddleLeft
            rectAnnotationHot.Name = ANNOTATION_HOT_STREAMS
            rectAnnotationHot.BackColor = HOT_CURVE_COLOR()
            rectAnnotationHot.BackSecondaryColor = Color.White
            rectAnnotationHot.BackGradientStyle = GradientStyle.DiagonalLeft
            rectAnnotationHot.ShadowOffset = 2
            rectAnnotationHot.LineDashStyle = ChartDashStyle.NotSet
            rectAnnotationHot.IsMultiline = True
            rectAnnotationHot.AllowMoving = True
            ' Positions are set only at creation. Because AllowMoving is on, a box the user has
            ' dragged keeps its new place across later calls.
            rectAnnotationHot.X = 15
            rectAnnotationHot.Y = 10
        Else
            rectAnnotationHot = DirectCast(marrGraphInfo(CurveType.Composite).Chart.Annotations(ANNOTATION_HOT_STREAMS), RectangleAnnotation)
        End If

        Dim rectAnnotationCold As RectangleAnnotation
        If marrGraphInfo(CurveType.Composite).Chart.Annotations.FindByName(ANNOTATION_COLD_STREAMS) Is Nothing Then
            rectAnnotationCold = New RectangleAnnotation
            marrGraphInfo(CurveType.Composite).Chart.Annotations.Add(rectAnnotationCold)
            rectAnnotationCold.Alignment = ContentAlignment.MiddleLeft
            rectAnnotationCold.Name = ANNOTATION_COLD_STREAMS
            rectAnnotationCold.BackColor = COLD_CURVE_COLOR()
            rectAnnotationCold.BackSecondaryColor = Color.White
            rectAnnotationCold.BackGradientStyle = GradientStyle.DiagonalLeft
            rectAnnotationCold.ShadowOffset = 2
            rectAnnotationCold.LineDashStyle = ChartDashStyle.NotSet
            rectAnnotationCold.IsMultiline = True
            rectAnnotationCold.AllowMoving = True
            rectAnnotationCold.X = 40
            rectAnnotationCold.Y = 10
        Else
            rectAnnotationCold = DirectCast(marrGraphInfo(CurveType.Composite).Chart.Annotations(ANNOTATION_COLD_STREAMS), RectangleAnnotation)
        End If

        If marrGraphInfo(CurveType.Composite).IsStreamsAnnotationVisible Then
            rectAnnotationHot.Text = HotStreams
            rectAnnotationHot.Visible = True
            rectAnnotationCold.Text = ColdStreams
            rectAnnotationCold.Visible = True
        Else
            rectAnnotationHot.Text = ""
            rectAnnotationHot.Visible = False
            rectAnnotationCold.Text = ""
            rectAnnotationCold.Visible = False
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Only changes the flag and the visibility, keeping each box's text. ShowCCStreamsAnnotation
    ''' can therefore bring back the same lists.
    ''' </summary>
    Public Sub HideCCStreamsAnnotation()
            marrGraphInfo(CurveType.Composite).IsStreamsAnnotationVisible = False
            If Not marrGraphInfo(CurveType.Composite).Chart.Annotations.FindByName(ANNOTATION_HOT_STREAMS) Is Nothing Then marrGraphInfo(CurveType.Composite).Chart.Annotations(ANNOTATION_HOT_STREAMS).Visible = False
            If Not marrGraphInfo(CurveType.Composite).Chart.Annotations.FindByName(ANNOTATION_COLD_STREAMS) Is Nothing Then marrGraphInfo(CurveType.Composite).Chart.Annotations(ANNOTATION_COLD_STREAMS).Visible = False


    End Sub

    ''' <summary>
    ''' Sets the flag for the given curve type and hides both cursor lines of that chart at once.
    ''' </summary>
    Public Sub HideCursorLine(ByVal CurveType As CurveType)

            marrGraphInfo(CurveType).IsCursorLineVisible = False
            marrGraphInfo(CurveType).Chart.ChartAreas(0).CursorX.LineWidth = 0
            marrGraphInfo(CurveType).Chart.ChartAreas(0).CursorY.LineWidth = 0


    End Sub

    Public Sub ShowCCStreamsAnnotation()
        marrGraphInfo(CurveType.Composite).IsStreamsAnnotationVisible = True
        If Not marrGraphInfo(CurveType.Composite).Chart.Annotations.FindByName(ANNOTATION_HOT_STREAMS) Is Nothing Then marrGraphInfo(CurveType.Composite).Chart.Annotations(ANNOTATION_HOT_STREAMS).Visible = True
        If Not marrGraphInfo(CurveType.Composite).Chart.Annotations.FindByName(ANNOTATION_COLD_STREAMS) Is Nothing Then marrGraphInfo(CurveType.Composite).Chart.Annotations(ANNOTATION_COLD_STREAMS).Visible = True
    End Sub

    ''' <summary>
    ''' Sets the flag for the given curve type but redraws the composite chart at 0,0. Because
    ''' UpdateCursorLine reads only the composite flag, only the composite chart's cursor line
    ''' reacts.
    ''' </summary>
    Public Sub ShowCursorLine(ByVal CurveType As CurveType)
        marrGraphInfo(CurveType).IsCursorLineVisible = True
        UpdateCursorLine(marrGraphInfo(CurveType.Composite).Chart, 0, 0)
    End Sub

#Region " Graph zoom "
    ''' <summary>
    ''' An argument of 0 resets every stored zoom step, so both axes return to the full data view.
    ''' </summary>
    Public Sub ResetZoom(ByVal CurveType As CurveType)
        marrGraphInfo(CurveType).Chart.ChartAreas(0).AxisX.ScaleView.ZoomReset(0)
        marrGraphInfo(CurveType).Chart.ChartAreas(0).AxisY.ScaleView.ZoomReset(0)
    End Sub

    ''' <summary>
    ''' True when either axis has a zoomed view.
    ''' </summary>
    Public Function IsGraphZoomed(ByVal CurveType As CurveType) As Boolean
        Return marrGraphInfo(CurveType).Chart.ChartAreas(0).AxisX.ScaleView.IsZoomed Or marrGraphInfo(CurveType).Chart.ChartAreas(0).AxisY.ScaleView.IsZoomed
    End Function
#End Region

#Region " Events "

    ''' <summary>
    ''' Maps a chart back to its curve type by comparing it with each hooked chart in a fixed order.
    ''' A chart that matches none returns the default value of CurveType.
    ''' </summary>
    Private Function GetCurveType(ByRef Chart As Chart) As CurveType
        If marrGraphInfo.ContainsKey(CurveType.Composite) AndAlso marrGraphInfo(CurveType.Composite).Chart.Equals(Chart) Then
            Return CurveType.Composite
        ElseIf marrGraphInfo.ContainsKey(CurveType.GrandComposite) AndAlso marrGraphInfo(CurveType.GrandComposite).Chart.Equals(Chart) Then
            Return CurveType.GrandComposite
        ElseIf marrGraphInfo.ContainsKey(CurveType.TargetCold) AndAlso marrGraphInfo(CurveType.TargetCold).Chart.Equals(Chart) Then
            Return CurveType.TargetCold
        ElseIf marrGraphInfo.ContainsKey(CurveType.TargetHot) AndAlso marrGraphInfo(CurveType.TargetHot).Chart.Equals(Chart) Then
            Return CurveType.TargetHot
        End If
    End Function

    ''' <summary>
    ''' Converts the mouse pixel position to axis values. It moves the cursor line on the composite
    ''' chart only, refreshes the XY label of the chart under the pointer and raises GraphMouseMove.
    ''' Failures, including CDec on a value outside the Decimal range, go to ExceptionAppend and the
    ''' event is not raised.
    ''' </summary>
    Protected Sub OnGraphMouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        Try
            If Not (TypeOf (sender) Is Chart) Then Exit Sub
            Dim graphChart As Chart = DirectCast(sender, Chart)
            Dim x As Double
            Dim y As Double

            ' Calculate the position of mouse in data values
            x = graphChart.ChartAreas(0).AxisX.PixelPositionToValue(e.X)
            y = graphChart.ChartAreas(0).AxisY.PixelPositionToValue(e.Y)

            ' Update the cursor line position
            If graphChart.Equals(marrGraphInfo(CurveType.Composite).Chart) Then UpdateCursorLine(graphChart, x, y)

            ' Update the x,y coordinations annotation
            UpdateXYAnnotation(graphChart, x, y)

            ' Raise the mouse move event to update the parent (This event is not always raised)
            RaiseEvent GraphMouseMove(CDec(x), CDec(y))
        Catch ex As Exception
            ExceptionAppend(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The checks use the dictionary indexer, so every curve type tested before the matching one
    ''' must have been hooked. If nothing matches, the event is raised with the default curve type.
    ''' </summary>
    Protected Sub OnAxisViewChanged(ByVal sender As Object, ByVal e As ViewEventArgs)
        If Not (TypeOf (sender) Is Chart) Then Exit Sub
        Dim graphChart As Chart = DirectCast(sender, Chart)
        Dim CurveType As CurveType
        If graphChart.Equals(marrGraphInfo(CurveType.Composite).Chart) Then
            CurveType = CurveType.Composite
        ElseIf graphChart.Equals(marrGraphInfo(CurveType.GrandComposite).Chart) Then
            CurveType = CurveType.GrandComposite
        ElseIf graphChart.Equals(marrGraphInfo(CurveType.TargetCold).Chart) Then
            CurveType = CurveType.TargetCold
        ElseIf graphChart.Equals(marrGraphInfo(CurveType.TargetHot).Chart) Then
            CurveType = CurveType.TargetHot
        End If

        ' Check if the graph is currently zoomed
        Dim isZoomed As Boolean = graphChart.ChartAreas(0).AxisX.ScaleView.IsZoomed Or graphChart.ChartAreas(0).AxisY.ScaleView.IsZoomed

        ' Trow the graph zoom changed event
        RaiseEvent GraphZoomChanged(CurveType, isZoomed)
    End Sub
#End Region

#Region "IDisposable"
    ''' <summary>
    ''' Removes the charts from their containers on an explicit Dispose. Later calls do nothing
    ''' because disposedValue is set.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' Passes each position from 0 to Count-1, converted to a CurveType, as the key.
                ' This covers the hooked types only when their keys are exactly those values.
                For i As Integer = 0 To marrGraphInfo.Count - 1
                    DeleteAllGraphsAtIndex(i)
                Next
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        ' Tells the runtime not to run a finalizer for this instance, since the cleanup has
        ' already been done here.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region
#End Region

End Class

End Namespace
