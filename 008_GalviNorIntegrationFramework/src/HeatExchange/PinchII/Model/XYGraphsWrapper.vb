' Keeps one chart per curve type (composite, grand composite, target cold, target hot) in a
' dictionary keyed by Parser.CurveType, and all drawing, export and interaction goes through it.
' HookToContainer must run first for a curve type: it builds the GraphInfo, docks its chart into a
' Windows Forms container, wires the mouse-move and axis-view handlers, styles the chart area and
' creates the named series for that type. The Parse methods then clear and refill those series
' from PinchPoint lists converted to the caller's units. The highlight, pinch, cursor-line and
' stream-label methods draw on the composite chart only. Mouse moves and zoom changes on any
' hooked chart are turned into data coordinates or zoom state and raised again as GraphMouseMove
' and GraphZoomChanged, while export, clipboard copy and Dispose work from the same dictionary
' entries.
#Region "IMPORTS"
Imports System.Drawing.Design
Imports System.Windows.Forms.DataVisualization
Imports System.Windows.Forms.DataVisualization.Charting
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Util.Form
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Controls
#End Region

Namespace HeatExchange.PinchII.Model

    ''' <summary>
    ''' Disposing removes and disposes the Chart controls placed in the hooked containers; the
    ''' dictionary entries themselves are kept.
    ''' </summary>
    Public Class XYGraphsWrapper
        Implements IDisposable

#Region "LOCALIZATION"

        ''' <summary>
        ''' Numeric resource identifiers passed to ResourcesUtil.GetString; the chart initializers
        ''' below read the two axis-title ids.
        ''' </summary>
        Const STR_BOTTOM_TITLE_SMALL As Integer = 8200
        Const STR_LEFT_TITLE_SMALL As Integer = 8201
        Const STR_LEGEND As Integer = 8202
        Const STR_GRAPH_TITLE_TITLE As Integer = 8203

#End Region


#Region "VARIABLES"

        ''' <summary>
        ''' Shared state for every method: one GraphInfo per curve type, holding the chart, its
        ''' container and the per-chart visibility flags. Most methods index it directly, so a curve
        ''' type that was never hooked raises KeyNotFoundException; GetCurveType,
        ''' UpdateCCStreamsAnnotation and the Initialize methods check ContainsKey first.
        ''' </summary>
        Protected _GraphInfo As Dictionary(Of Parser.CurveType, GraphInfo)

        ''' <summary>
        ''' When True (the default), DrawCCPinchPoints joins the cold and hot pinch temperatures
        ''' with one line; when False it draws a shorter segment unless the two temperatures are
        ''' less than 4 apart.
        ''' </summary>
        Protected _IsFullLinePinch As Boolean = True

#End Region


        Public Sub New()
            _GraphInfo = New Dictionary(Of Parser.CurveType, GraphInfo)
        End Sub

        ''' <summary>
        ''' Reads go straight to the dictionary and throw for an unhooked curve type. Writes add or
        ''' replace the entry without docking the chart or wiring its handlers, unlike
        ''' HookToContainer.
        ''' </summary>
        Default Public Property Item(ByVal curveType As Parser.CurveType) As GraphInfo
            Get
                Return Me._GraphInfo(curveType)
            End Get
            Set(ByVal value As GraphInfo)
                Me._GraphInfo(curveType) = value
            End Set
        End Property

#Region "PUBLIC"

        ''' <summary>
        ''' Series and annotation names are the keys used to find objects in Chart.Series and
        ''' Chart.Annotations, so the initializers, Parse methods and highlight methods must agree
        ''' on each name.
        ''' </summary>
        Const AXIS_X As String = "AxisX"
        Const AXIS_Y As String = "AxisY"
        Const COMPOSITE_CURVE_INDEX As Integer = 0
        Const GRAND_COMPOSITE_CURVE_INDEX As Integer = 1
        Const SUPERTARGET_HOT_INDEX As Integer = 2
        Const SUPERTARGET_COLD_INDEX As Integer = 3
        Const SERIE_HOT_CURVE As String = "HotCurve"
        Const SERIE_COLD_CURVE As String = "ColdCurve"
        Const SERIE_PINCH As String = "Pinch"
        Const SERIE_HOT_HIGHLIGHT As String = "HotHighLight"
        Const SERIE_COLD_HIGHLIGHT As String = "ColdHighLight"
        Const SERIE_CURVE As String = "Curve"
        ''' <summary>
        ''' Line width of the plain curves and the pinch line; the highlight series use 4, so they
        ''' draw wider over the curve they mark.
        ''' </summary>
        Const CURVE_WIDTH As Integer = 2
        Const ANNOTATION_CURSOR_LINE_POSITION As String = "AnnotationGuideLinePosition"
        Const ANNOTATION_HOT_STREAMS As String = "AnnotationHotStreams"
        Const ANNOTATION_COLD_STREAMS As String = "AnnotationColdStreams"


        ''' <summary>
        ''' One colour shared by both highlight series; it is set on each series when the composite
        ''' chart is initialized.
        ''' </summary>
        Dim HIGHLIGHT_COLOR As System.Drawing.Color = System.Drawing.Color.FromArgb(255, 221, 34)


        ''' <summary>
        ''' Raised after the cursor line and XY annotation are updated, carrying the pointer's pixel
        ''' position plus the data values under it.
        ''' </summary>
        Public Event GraphMouseMove As EventHandler(Of GraphMouseEventArgs)
        Protected Sub OnGraphMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
            Try
                If TypeOf sender Is Chart Then
                    Dim graph As Chart = CType(sender, Chart)
                    ' Axis scales are recalculated first so that PixelPositionToValue works from
                    ' the current zoom and data range rather than a stale scale.
                    graph.ChartAreas(0).RecalculateAxesScale()

                    Dim x_value As Double = graph.ChartAreas(0).AxisX.PixelPositionToValue(e.X)
                    Dim y_value As Double = graph.ChartAreas(0).AxisY.PixelPositionToValue(e.Y)
                    ' Positions off the plot can map to infinity. Leaving here also stops the
                    ' later Double-to-Decimal conversion for GraphMouseEventArgs from overflowing.
                    If (Double.IsInfinity(x_value) Or Double.IsInfinity(y_value)) Then Exit Sub
                    ' The guide cursor follows the mouse only on the composite chart; the other
                    ' charts get just the XY annotation update.
                    If graph.Equals(_GraphInfo(Parser.CurveType.Composite).Chart) Then
                        UpdateCursorLine(graph, x_value, y_value)
                    End If
                    UpdateXYAnnotation(graph, x_value, y_value)

                    Dim args As GraphMouseEventArgs = New GraphMouseEventArgs(e, x_value, y_value)

                    RaiseEvent GraphMouseMove(sender, args)

                End If

            Catch ex As Exception
                ' Any failure is logged through UtilModule and swallowed, so the mouse-move
                ' handler does not propagate exceptions to the form.
                UtilModule.ExceptionAppend(ex)

            End Try
        End Sub

        Public Event GraphZoomChanged As EventHandler(Of GraphZoomArgs)
        ''' <summary>
        ''' Maps the sending chart back to its curve type by comparing against each dictionary entry
        ''' in turn, then reports whether either axis of its first chart area is zoomed. Every
        ''' lookup before the matching one indexes the dictionary directly, so those curve types
        ''' must already be hooked.
        ''' </summary>
        Protected Sub OnAxisViewChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataVisualization.Charting.ViewEventArgs)
            If Not (TypeOf sender Is Chart) Then Exit Sub
            Dim graph As Chart = CType(sender, Chart)
            Dim curveType As Parser.CurveType
            If (graph.Equals(_GraphInfo(Parser.CurveType.Composite).Chart)) Then
                curveType = Parser.CurveType.Composite
            ElseIf (graph.Equals(_GraphInfo(Parser.CurveType.GrandComposite).Chart)) Then
                curveType = Parser.CurveType.GrandComposite
            ElseIf (graph.Equals(_GraphInfo(Parser.CurveType.TargetCold).Chart)) Then
                curveType = Parser.CurveType.TargetCold
            ElseIf (graph.Equals(_GraphInfo(Parser.CurveType.TargetHot).Chart)) Then
                curveType = Parser.CurveType.TargetHot
            End If
            ' A zoom on either axis counts as zoomed; IsGraphZoomed applies the same rule.
            Dim isZoomed As Boolean = graph.ChartAreas(0).AxisX.ScaleView.IsZoomed _
                                        Or graph.ChartAreas(0).AxisY.ScaleView.IsZoomed
            RaiseEvent GraphZoomChanged(sender, New GraphZoomArgs(curveType, isZoomed))
        End Sub


        ''' <summary>
        ''' Decimals are narrowed to Single through PointF before they become the Double coordinates
        ''' of a DataPoint, so they keep only Single precision; for example, 1234567.89 is stored as
        ''' 1234567.875.
        ''' </summary>
        Public Shared Function GenerateGraphPoint(ByVal x As Decimal, ByVal y As Decimal) As DataPoint
            Return GenerateGraphPoint(New System.Drawing.PointF(CType(x, Single), CType(y, Single)))
        End Function

        Public Shared Function GenerateGraphPoint(ByVal point As System.Drawing.PointF) As DataPoint
            Return New DataPoint(point.X, point.Y)
        End Function

        ''' <summary>
        ''' Identifies which hooked chart the argument is by reference equality, checking composite,
        ''' grand composite, target cold and target hot in that order. A chart that matches none of
        ''' them falls through to the enum's default value.
        ''' </summary>
        Private Function GetCurveType(ByRef chart As Chart) As Parser.CurveType
            Dim curveType As Parser.CurveType
            If _GraphInfo.ContainsKey(Parser.CurveType.Composite) AndAlso _GraphInfo(Parser.CurveType.Composite).Chart.Equals(chart) Then
                curveType = Parser.CurveType.Composite
            ElseIf _GraphInfo.ContainsKey(Parser.CurveType.GrandComposite) AndAlso _GraphInfo(Parser.CurveType.GrandComposite).Chart.Equals(chart) Then
                curveType = Parser.CurveType.GrandComposite
            ElseIf _GraphInfo.ContainsKey(Parser.CurveType.TargetCold) AndAlso _GraphInfo(Parser.CurveType.TargetCold).Chart.Equals(chart) Then
                curveType = Parser.CurveType.TargetCold
            ElseIf _GraphInfo.ContainsKey(Parser.CurveType.TargetHot) AndAlso _GraphInfo(Parser.CurveType.TargetHot).Chart.Equals(chart) Then
                curveType = Parser.CurveType.TargetHot
            End If
            Return curveType
        End Function

        ''' <summary>
        ''' Writes the chart for curveType to a new temporary PNG and returns its path; the caller
        ''' owns that file. Before saving, it hides the composite stream labels and this chart's
        ''' cursor, paints the background white and undocks the chart so the requested size takes
        ''' effect.
        ''' </summary>
        Public Function GraphToImageFile(ByVal width As Integer, ByVal height As Integer, ByVal curveType As Parser.CurveType) As String
            Dim filename As String = System.IO.Path.GetTempFileName()

            'Hide Annotations
            HideCCStreamsAnnotation()
            HideCursorLine(curveType)

            'Temporary switch background to white
            _GraphInfo(curveType).Chart.BackColor = System.Drawing.Color.White
            _GraphInfo(curveType).ChartArea.BackSecondaryColor = System.Drawing.Color.White
            ' A docked control is sized by its parent, so Dock must be cleared before Size can
            ' take the requested pixel dimensions.
            _GraphInfo(curveType).Chart.Dock = DockStyle.None
            _GraphInfo(curveType).Chart.Size = New System.Drawing.Size(width, height)

            _GraphInfo(curveType).Chart.SaveImage(filename, ChartImageFormat.Png)
            Return filename
        End Function

        ''' <summary>
        ''' Copies the chart image to the clipboard. If the composite chart is showing its stream
        ''' labels, the labels and this chart's cursor line are removed for the copy and shown again
        ''' afterwards.
        ''' </summary>
        Public Sub CopyToClipboard(ByVal curveType As Parser.CurveType)
            ' An entry set to Nothing through the indexer makes the copy exit early.
            If _GraphInfo(curveType) Is Nothing Then Exit Sub

            ' Records whether anything was hidden, so the labels and cursor line are restored only
            ' in that case.
            Dim isAnnotationVisible As Boolean = False

            If _GraphInfo(Parser.CurveType.Composite).IsStreamsAnnotationVisible Then
                isAnnotationVisible = True

                Me.HideCCStreamsAnnotation()
                Me.HideCursorLine(curveType)
            End If

            ImagingExtension.CopyImageToClipboard(_GraphInfo(curveType).Chart)

            If isAnnotationVisible Then
                Me.ShowCCStreamsAnnotation()
                Me.ShowCursorLine(curveType)
            End If
        End Sub

        ''' <summary>
        ''' Follows the same hide, export and restore sequence as CopyToClipboard, but writes the
        ''' chart image to filename in the given format through ImagingExtension.SaveAs.
        ''' </summary>
        Public Sub SaveAs(ByVal filename As String, ByVal curveType As Parser.CurveType, ByVal format As System.Drawing.Imaging.ImageFormat)

            Dim isAnnotationVisible As Boolean = False

            If _GraphInfo(Parser.CurveType.Composite).IsStreamsAnnotationVisible Then
                isAnnotationVisible = True

                Me.HideCCStreamsAnnotation()
                Me.HideCursorLine(curveType)
            End If

            ImagingExtension.SaveAs(_GraphInfo(curveType).Chart, filename, format, -1, -1)

            If isAnnotationVisible Then
                Me.ShowCCStreamsAnnotation()
                Me.ShowCursorLine(curveType)
            End If
        End Sub

        ''' <summary>
        ''' Removes and disposes every Chart control inside the container hooked for curveType and
        ''' leaves other controls in place. A curve type with no container returns at once, and the
        ''' dictionary entry is not removed.
        ''' </summary>
        Public Sub DeleteAllGraphsAtIndex(ByVal curveType As GalviNor.Integration.Framework.BaseFramework.Parser.CurveType)

            If Me._GraphInfo(curveType).ClientContainer Is Nothing Then
                Exit Sub
            End If

            Dim chart As Chart = Nothing
            ' Walking backwards keeps the remaining indices valid while controls are removed from
            ' the collection.
            For ctrlIndex As Integer = Me._GraphInfo(curveType).ClientContainer.Controls.Count - 1 To 0 Step -1
                Dim ctrl As System.Windows.Forms.Control = Me._GraphInfo(curveType).ClientContainer.Controls(ctrlIndex)
                If TypeOf ctrl Is Chart Then
                    chart = CType(ctrl, Chart)
                    Me._GraphInfo(curveType).ClientContainer.Controls.Remove(chart)
                    ' Dispose releases the chart's handle and resources once it is out of the
                    ' container.
                    chart.Dispose()
                    chart = Nothing
                End If
            Next

        End Sub


        ''' <summary>
        ''' Clears the composite visibility flag, so later UpdateCCStreamsAnnotation calls keep the
        ''' labels blanked, and hides either label if it has already been created.
        ''' </summary>
        Public Sub HideCCStreamsAnnotation()
            _GraphInfo(Parser.CurveType.Composite).IsStreamsAnnotationVisible = False
            If (Not _GraphInfo(Parser.CurveType.Composite).Chart.Annotations.FindByName(ANNOTATION_HOT_STREAMS) Is Nothing) Then
                _GraphInfo(Parser.CurveType.Composite).Chart.Annotations(ANNOTATION_HOT_STREAMS).Visible = False
            End If
            If (Not _GraphInfo(Parser.CurveType.Composite).Chart.Annotations.FindByName(ANNOTATION_COLD_STREAMS) Is Nothing) Then
                _GraphInfo(Parser.CurveType.Composite).Chart.Annotations(ANNOTATION_COLD_STREAMS).Visible = False
            End If
        End Sub

        ''' <summary>
        ''' The cursors are hidden by giving both a zero line width. For the composite chart, the
        ''' flag also makes UpdateCursorLine keep them at zero on later mouse moves.
        ''' </summary>
        Public Sub HideCursorLine(ByVal curveType As Parser.CurveType)
            _GraphInfo(curveType).IsCursorLineVisible = False
            _GraphInfo(curveType).Chart.ChartAreas(0).CursorX.LineWidth = 0
            _GraphInfo(curveType).Chart.ChartAreas(0).CursorY.LineWidth = 0
        End Sub

        ''' <summary>
        ''' Draws the pinch connector on the composite chart at the heat load of the first point
        ''' that matches a pinch temperature. A point whose Courbe2Y equals the cold pinch
        ''' temperature supplies its cold load; otherwise, a point equal to the hot pinch
        ''' temperature supplies its hot load. The search stops at the first match, so that one load
        ''' is used for both ends of the line.
        ''' </summary>
        Private Sub DrawCCPinchPoints(ByVal Points As IEnumerable(Of Model.PinchPoint),
                                     ByVal HotPinchTemperature As Temperature, ByVal ColdPinchTemperature As Temperature,
                                     ByVal heatLoadUnit As HeatLoad.Unit, ByVal TemperatureUnit As Temperature.Unit)
            Dim bHotPinchFound As Boolean = False
            Dim bColdPinchFound As Boolean = False
            Dim pinchLoad As Decimal
            Dim PinchPointIndex As Integer = -1

            ' A value of -1 in the display unit marks an absent pinch temperature; nothing is
            ' drawn and the earlier pinch points remain.
            If HotPinchTemperature.Value(TemperatureUnit) = -1D Or ColdPinchTemperature.Value(TemperatureUnit) = -1D Then Exit Sub

            ' Matching is an exact decimal comparison after unit conversion, so a point matches
            ' only if its temperature converts to exactly the pinch value.
            For index As Integer = 0 To Points.Count - 1
                If (Not bColdPinchFound And Points(index).Courbe2Y.Value(TemperatureUnit) = ColdPinchTemperature.Value(TemperatureUnit)) Then
                    pinchLoad = Points(index).Courbe2XCold.Value(heatLoadUnit)
                    bColdPinchFound = True
                    PinchPointIndex = index
                    Exit For
                ElseIf (Not bHotPinchFound And Points(index).Courbe2Y.Value(TemperatureUnit) = HotPinchTemperature.Value(TemperatureUnit)) Then
                    pinchLoad = Points(index).Courbe2XHot.Value(heatLoadUnit)
                    bHotPinchFound = True
                    PinchPointIndex = index
                    Exit For
                End If
            Next

            ' If no point matched or the load is not a valid number, the existing pinch series is
            ' left as it was.
            If PinchPointIndex = -1 Or Not UtilModule.IsValidNumber(pinchLoad) Then Exit Sub

            ' Old pinch points are cleared only once a new position is known.
            _GraphInfo(Parser.CurveType.Composite).Chart.Series(SERIE_PINCH).Points.Clear()

            ' Example: with cold pinch 90, hot pinch 100 and _IsFullLinePinch False, the gap is
            ' 10, so the segment runs from 92 to 98 at the pinch load. With 90 and 93, the gap of
            ' 3 is under 4, so the full line from 90 to 93 is drawn, because trimming 2 from each
            ' end would invert it.
            If _IsFullLinePinch Or (Math.Abs(HotPinchTemperature.Value(TemperatureUnit) - ColdPinchTemperature.Value(TemperatureUnit)) < 4D) Then
                ' Draw full line pinch
                _GraphInfo(Parser.CurveType.Composite).Chart.Series(SERIE_PINCH).Points.Add(GenerateGraphPoint(New System.Drawing.PointF(pinchLoad, ColdPinchTemperature.Value(TemperatureUnit))))
                _GraphInfo(Parser.CurveType.Composite).Chart.Series(SERIE_PINCH).Points.Add(GenerateGraphPoint(New System.Drawing.PointF(pinchLoad, HotPinchTemperature.Value(TemperatureUnit))))
            Else
                ' Draw small segment
                _GraphInfo(Parser.CurveType.Composite).Chart.Series(SERIE_PINCH).Points.Add(GenerateGraphPoint(New System.Drawing.PointF(pinchLoad, ColdPinchTemperature.Value(TemperatureUnit) + 2D)))
                _GraphInfo(Parser.CurveType.Composite).Chart.Series(SERIE_PINCH).Points.Add(GenerateGraphPoint(New System.Drawing.PointF(pinchLoad, HotPinchTemperature.Value(TemperatureUnit) - 2D)))
            End If

        End Sub

        ''' <summary>
        '''     Highlights a serie in the composite curve graph.
        ''' </summary>
        ''' <param name="points">List of the serie's points.</param>
        ''' <param name="isHot">If <c>True</c> assumes the serie is a hot curve serie, if <c>False</c> assumes the serie is a cold curve serie.</param>
        Public Sub HighlightCCSerie(ByVal points As IEnumerable(Of PinchPoint), ByVal isHot As Boolean, ByVal heatLoadUnit As Units.HeatLoad.Unit, ByVal temperatureUnit As Units.Temperature.Unit)
            ' Becomes True at the first point with a valid hot load, so hot points before it are
            ' skipped. Later points are checked only against Decimal.MaxValue.
            Dim validHotLoadFound As Boolean = False

            ' Only the series being highlighted is cleared and the other colour's highlight stays
            ' on screen. Passing Nothing therefore acts like UnlightCCSerie.
            If isHot Then
                _GraphInfo(Parser.CurveType.Composite).Chart.Series(SERIE_HOT_HIGHLIGHT).Points.Clear()
            Else
                _GraphInfo(Parser.CurveType.Composite).Chart.Series(SERIE_COLD_HIGHLIGHT).Points.Clear()
            End If

            If points Is Nothing Then
                Exit Sub
            End If

            ' Both checks run for each point, but isHot decides which highlight series receives
            ' points. A load equal to Decimal.MaxValue means the point has no value on that curve,
            ' so it is skipped.
            For Index As Integer = 0 To points.Count - 1
                ' Handle Cold Curve
                If (Not points(Index).Courbe2XCold.Equals(Decimal.MaxValue)) Then
                    If (Not isHot) Then
                        _GraphInfo(Parser.CurveType.Composite).Chart.Series(SERIE_COLD_HIGHLIGHT).Points.Add(GenerateGraphPoint(New System.Drawing.PointF(points(Index).Courbe2XCold.Value(heatLoadUnit), points(Index).Courbe2Y.Value(temperatureUnit))))
                    End If
                End If
                If (Not validHotLoadFound) Then
                    validHotLoadFound = UnitUtil.IsValidNumber(points(Index).Courbe2XHot)
                End If
                If (Not points(Index).Courbe2XHot.Equals(Decimal.MaxValue) And validHotLoadFound) Then
                    ' Handle Hot Curve
                    If (isHot) Then
                        _GraphInfo(Parser.CurveType.Composite).Chart.Series(SERIE_HOT_HIGHLIGHT).Points.Add(GenerateGraphPoint(New System.Drawing.PointF(points(Index).Courbe2XHot.Value(heatLoadUnit), points(Index).Courbe2Y.Value(temperatureUnit))))
                    End If
                End If
            Next

        End Sub

        ''' <summary>
        '''     Hooks the Xy Graphs Wrapper to a Windows Form container. Once binded, 
        '''     the graph will draw into the specified <paramref name="container"></paramref>
        ''' </summary>
        ''' <param name="container">Container to which the graph will be drawn</param>
        ''' <param name="name">Name of graph</param>
        Public Sub HookToContainer(ByVal container As System.Windows.Forms.Control, ByVal name As String, ByVal curveType As Parser.CurveType)
            ' A new GraphInfo replaces any existing entry for curveType, and the earlier chart is
            ' not touched here; DeleteAllGraphsAtIndex is what removes charts from a container.
            Dim ginfo As GraphInfo = New GraphInfo(container, name, curveType)

            If Me._GraphInfo.ContainsKey(curveType) Then
                Me._GraphInfo(curveType) = ginfo
            Else
                Me._GraphInfo.Add(curveType, ginfo)
            End If

            ' Add Chart to some of Windows Forms container
            container.Controls.Add(_GraphInfo(curveType).Chart)
            ' Fill docking lets the chart follow the container's size; GraphToImageFile clears it
            ' so it can export at a fixed size.
            _GraphInfo(curveType).Chart.Dock = DockStyle.Fill

            ' Change chart default
            _GraphInfo(curveType).Chart.BackColor = System.Drawing.Color.Transparent

            ' Every hooked chart shares these two handlers, which tell the charts apart by
            ' comparing them with the dictionary entries.
            AddHandler _GraphInfo(curveType).Chart.MouseMove, _
                AddressOf OnGraphMouseMove
            AddHandler _GraphInfo(curveType).Chart.AxisViewChanged, _
                AddressOf OnAxisViewChanged

            Dim ca As ChartArea
            ' Reuses a first chart area if one already exists, since every other method addresses
            ' ChartAreas(0).
            If (_GraphInfo(curveType).Chart.ChartAreas.Count = 0) Then
                ca = New ChartArea("ChartArea")
                _GraphInfo(curveType).Chart.ChartAreas.Add(ca)
            Else
                ca = _GraphInfo(curveType).Chart.ChartAreas(0)
            End If

            With ca
                ' X Axis Style
                .AxisX.TitleFont = New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Regular)
                ' Y Axis Style 
                .AxisY.TitleFont = New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Regular)

                ' Set labels format
                .AxisX.LabelStyle.Format = "N0"
                ' N0 shows axis labels as whole numbers with group separators in the current
                ' culture.
                .AxisY.LabelStyle.Format = "N0"

                .AxisX.LabelStyle.Font = New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Regular)
                .AxisY.LabelStyle.Font = New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Regular)
            End With

            _GraphInfo(curveType).Chart.ChartAreas(0).BackColor = System.Drawing.Color.White
            _GraphInfo(curveType).Chart.ChartAreas(0).BackSecondaryColor = System.Drawing.Color.Silver
            _GraphInfo(curveType).Chart.ChartAreas(0).BackGradientStyle = DataVisualization.Charting.GradientStyle.DiagonalLeft

            ' Zoomable axes plus user selection let the user drag a rectangle to zoom, and the
            ' resulting view change triggers OnAxisViewChanged.
            _GraphInfo(curveType).Chart.ChartAreas(0).AxisX.ScaleView.Zoomable = True
            _GraphInfo(curveType).Chart.ChartAreas(0).AxisY.ScaleView.Zoomable = True

            ' AutoScroll scrolls the view when a selection is dragged past the edge of the plot
            ' area.
            _GraphInfo(curveType).Chart.ChartAreas(0).CursorX.AutoScroll = True
            _GraphInfo(curveType).Chart.ChartAreas(0).CursorY.AutoScroll = True

            _GraphInfo(curveType).Chart.ChartAreas(0).CursorX.IsUserSelectionEnabled = True
            _GraphInfo(curveType).Chart.ChartAreas(0).CursorY.IsUserSelectionEnabled = True

            _GraphInfo(curveType).Chart.ChartAreas(0).CursorX.SelectionColor = System.Drawing.Color.Khaki
            _GraphInfo(curveType).Chart.ChartAreas(0).CursorY.SelectionColor = System.Drawing.Color.Khaki
            ' Adds the named series and the per-type visibility flags. The Parse and highlight
            ' methods find their series by those names, so they need this step to have run for the
            ' curve type.
            Select Case curveType
                Case Parser.CurveType.Composite
                    InitializeCompositeChart()
                Case Parser.CurveType.GrandComposite
                    InitializeGrandCompositeChart()
                Case Parser.CurveType.TargetCold
                    InitializeTargetColdChart()
                Case Parser.CurveType.TargetHot
                    InitializeTargetHotChart()
            End Select


            ' To avoid the control to raze an exception on .Draw
            _GraphInfo(curveType).Chart.Series(0).Points.Add(New DataPoint(10, 123))


        End Sub


        ' Flag: Has Dispose already been called?
        Protected _IsDisposed As Boolean = False

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            ' The guard turns repeated Dispose calls into no-ops; when disposing is False, the
            ' managed controls are left alone.
            If Not Me._IsDisposed Then
                If disposing Then
                    ' Each index from 0 to Count - 1 is cast to a CurveType, so this reaches the
                    ' curve types whose enum values fall in that range.
                    For ind As Integer = 0 To Me._GraphInfo.Count - 1
                        Me.DeleteAllGraphsAtIndex(CType(ind, Parser.CurveType))
                    Next
                End If
            End If
            ' Set outside the check, so after the first call the object counts as disposed
            ' whatever the disposing argument was.
            Me._IsDisposed = True
        End Sub


        Public Sub Dispose() Implements IDisposable.Dispose

            ' Managed cleanup runs with disposing True, and SuppressFinalize then tells the
            ' runtime that no finalizer pass is needed for this object.
            Dispose(True)

            GC.SuppressFinalize(Me)
        End Sub


#End Region


#Region "CHART_INITITALIZATION"

        ''' <summary>
        ''' The composite chart gets five series in this order: hot and cold curves, the pinch line,
        ''' then the two highlight series, so the highlights draw over the curves. Its cursor line
        ''' starts visible, the XY annotation hidden and the stream labels shown.
        ''' </summary>
        Private Sub InitializeCompositeChart()

            If Not (_GraphInfo.ContainsKey(Parser.CurveType.Composite)) Then
                _GraphInfo.Add(Parser.CurveType.Composite, New GraphInfo(Nothing, "", Parser.CurveType.Composite))
            End If
            ' ####################### Create Hot Curve Serie ########################
            Dim serie_hot_curve As Series = _GraphInfo(Parser.CurveType.Composite).Chart.Series.Add(XYGraphsWrapper.SERIE_HOT_CURVE)
            serie_hot_curve.ChartType = SeriesChartType.Line
            serie_hot_curve.BorderWidth = CURVE_WIDTH
            serie_hot_curve.Color = DefaultBehavior.HOT_CURVE_COLOR
            ' ####################### Create Cold Curve Serie ########################
            Dim serie_cold_curve As Series = _GraphInfo(Parser.CurveType.Composite).Chart.Series.Add(XYGraphsWrapper.SERIE_COLD_CURVE)
            serie_cold_curve.ChartType = SeriesChartType.Line
            serie_cold_curve.BorderWidth = CURVE_WIDTH
            serie_cold_curve.Color = DefaultBehavior.COLD_CURVE_COLOR
            ' ####################### Create Pinch Point Serie #######################
            Dim serie_pinch As Series = _GraphInfo(Parser.CurveType.Composite).Chart.Series.Add(XYGraphsWrapper.SERIE_PINCH)
            serie_pinch.ChartType = SeriesChartType.Line
            serie_pinch.BorderWidth = CURVE_WIDTH
            ' Purple keeps the pinch connector distinct from the hot and cold curve colours taken
            ' from DefaultBehavior.
            serie_pinch.Color = Drawing.Color.Purple
            ' ####################### Create Hot Curve High Light Serie ########################
            Dim serie_hot_highlight As Series = _GraphInfo(Parser.CurveType.Composite).Chart.Series.Add(XYGraphsWrapper.SERIE_HOT_HIGHLIGHT)
            serie_hot_highlight.ChartType = SeriesChartType.Line
            ' A width of 4 against the curves' 2 lets the highlight show as a band around the
            ' curve it retraces.
            serie_hot_highlight.BorderWidth = 4
            serie_hot_highlight.Color = HIGHLIGHT_COLOR
            ' ####################### Create Cold Curve High Light Serie ########################
            Dim serie_cold_highlight As Series = _GraphInfo(Parser.CurveType.Composite).Chart.Series.Add(XYGraphsWrapper.SERIE_COLD_HIGHLIGHT)
            serie_cold_highlight.ChartType = SeriesChartType.Line
            serie_cold_highlight.BorderWidth = 4
            serie_cold_highlight.Color = HIGHLIGHT_COLOR

            ' A grey dashed cursor of width 1; UpdateCursorLine later sets one or both widths to 0
            ' depending on the guide line orientation.
            _GraphInfo(Parser.CurveType.Composite).Chart.ChartAreas(0).CursorX.LineColor = System.Drawing.Color.Gray
            _GraphInfo(Parser.CurveType.Composite).Chart.ChartAreas(0).CursorX.LineWidth = 1
            _GraphInfo(Parser.CurveType.Composite).Chart.ChartAreas(0).CursorX.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dash
            _GraphInfo(Parser.CurveType.Composite).Chart.ChartAreas(0).CursorY.LineColor = _GraphInfo(Parser.CurveType.Composite).Chart.ChartAreas(0).CursorX.LineColor 'j'ai mis le X parce que le cursor en Y etait visible avant le X
            _GraphInfo(Parser.CurveType.Composite).Chart.ChartAreas(0).CursorY.LineWidth = _GraphInfo(Parser.CurveType.Composite).Chart.ChartAreas(0).CursorX.LineWidth
            _GraphInfo(Parser.CurveType.Composite).Chart.ChartAreas(0).CursorY.LineDashStyle = _GraphInfo(Parser.CurveType.Composite).Chart.ChartAreas(0).CursorX.LineDashStyle

            If _GraphInfo(Parser.CurveType.Composite).Chart.ChartAreas.Count = 0 Then
                _GraphInfo(Parser.CurveType.Composite).Chart.ChartAreas.Add(New DataVisualization.Charting.ChartArea("ChartArea"))
            End If
            ' The heat load axis starts at zero on the composite chart, since ParseCCRawData puts
            ' the loads on X.
            _GraphInfo(Parser.CurveType.Composite).Chart.ChartAreas(0).AxisX.IsStartedFromZero = True
            _GraphInfo(Parser.CurveType.Composite).IsCursorLineVisible = True
            _GraphInfo(Parser.CurveType.Composite).IsXYAnnotationVisible = False
            _GraphInfo(Parser.CurveType.Composite).IsStreamsAnnotationVisible = True

            ' Set axis titles
            _GraphInfo(Parser.CurveType.Composite).Chart.ChartAreas(0).AxisX.Title = ResourcesUtil.GetString(STR_BOTTOM_TITLE_SMALL, LanguageSelection.English)
            _GraphInfo(Parser.CurveType.Composite).Chart.ChartAreas(0).AxisY.Title = ResourcesUtil.GetString(STR_LEFT_TITLE_SMALL, LanguageSelection.English)
        End Sub

        ''' <summary>
        ''' The grand composite chart has a single series named Curve, and its cursor line, XY
        ''' annotation and stream labels all start off.
        ''' </summary>
        Private Sub InitializeGrandCompositeChart()
            If Not (_GraphInfo.ContainsKey(Parser.CurveType.GrandComposite)) Then
                _GraphInfo.Add(Parser.CurveType.GrandComposite, New GraphInfo(Nothing, "", Parser.CurveType.GrandComposite))
            End If
            ' ####################### Create Composite Curve Serie ########################
            Dim Serie_Grand_composite_curve As Series = _GraphInfo(Parser.CurveType.GrandComposite).Chart.Series.Add(SERIE_CURVE)

            Serie_Grand_composite_curve.ChartType = SeriesChartType.Line
            Serie_Grand_composite_curve.BorderWidth = CURVE_WIDTH
            Serie_Grand_composite_curve.Color = System.Drawing.ColorTranslator.FromHtml("#b200ff")


            If _GraphInfo(Parser.CurveType.GrandComposite).Chart.ChartAreas.Count = 0 Then
                _GraphInfo(Parser.CurveType.GrandComposite).Chart.ChartAreas.Add(New DataVisualization.Charting.ChartArea("ChartArea"))
            End If
            _GraphInfo(Parser.CurveType.GrandComposite).Chart.ChartAreas(0).AxisX.IsStartedFromZero = True
            _GraphInfo(Parser.CurveType.GrandComposite).IsCursorLineVisible = False
            _GraphInfo(Parser.CurveType.GrandComposite).IsXYAnnotationVisible = False
            _GraphInfo(Parser.CurveType.GrandComposite).IsStreamsAnnotationVisible = False

            ' Set axis titles
            _GraphInfo(Parser.CurveType.GrandComposite).Chart.ChartAreas(0).AxisX.Title = ResourcesUtil.GetString(STR_BOTTOM_TITLE_SMALL, LanguageSelection.English)
            _GraphInfo(Parser.CurveType.GrandComposite).Chart.ChartAreas(0).AxisY.Title = ResourcesUtil.GetString(STR_LEFT_TITLE_SMALL, LanguageSelection.English)
        End Sub

        ''' <summary>
        ''' The target cold chart has one Curve series in the cold curve colour, and neither axis is
        ''' forced to start at zero; ParseCurvesRawData sets the Y axis to start at zero when it
        ''' fills this chart.
        ''' </summary>
        Private Sub InitializeTargetColdChart()
            If Not (_GraphInfo.ContainsKey(Parser.CurveType.TargetCold)) Then
                _GraphInfo.Add(Parser.CurveType.TargetCold, New GraphInfo(Nothing, "", Parser.CurveType.TargetCold))
            End If
            ' ####################### Create Composite Curve Serie ########################
            Dim Serie_Target_cold_curve As Series = _GraphInfo(Parser.CurveType.TargetCold).Chart.Series.Add(SERIE_CURVE)
            ' +++++++++++++++++++++++++ Curve #################
            Serie_Target_cold_curve.ChartType = SeriesChartType.Line
            Serie_Target_cold_curve.BorderWidth = CURVE_WIDTH
            Serie_Target_cold_curve.Color = DefaultBehavior.COLD_CURVE_COLOR

            If _GraphInfo(Parser.CurveType.TargetCold).Chart.ChartAreas.Count = 0 Then
                _GraphInfo(Parser.CurveType.TargetCold).Chart.ChartAreas.Add(New DataVisualization.Charting.ChartArea("ChartArea"))
            End If
            _GraphInfo(Parser.CurveType.TargetCold).Chart.ChartAreas(0).AxisX.IsStartedFromZero = False
            _GraphInfo(Parser.CurveType.TargetCold).Chart.ChartAreas(0).AxisY.IsStartedFromZero = False
            _GraphInfo(Parser.CurveType.TargetCold).IsCursorLineVisible = False
            _GraphInfo(Parser.CurveType.TargetCold).IsXYAnnotationVisible = False
            _GraphInfo(Parser.CurveType.TargetCold).IsStreamsAnnotationVisible = False


            ' Set axis titles
            _GraphInfo(Parser.CurveType.TargetCold).Chart.ChartAreas(0).AxisX.Title = ResourcesUtil.GetString(STR_BOTTOM_TITLE_SMALL, LanguageSelection.English)
            _GraphInfo(Parser.CurveType.TargetCold).Chart.ChartAreas(0).AxisY.Title = ResourcesUtil.GetString(STR_LEFT_TITLE_SMALL, LanguageSelection.English)
        End Sub

        ''' <summary>
        ''' Same set-up as the target cold chart, using the hot curve colour.
        ''' </summary>
        Private Sub InitializeTargetHotChart()

            If Not (_GraphInfo.ContainsKey(Parser.CurveType.TargetHot)) Then
                _GraphInfo.Add(Parser.CurveType.TargetHot, New GraphInfo(Nothing, "", Parser.CurveType.TargetHot))
            End If
            ' ####################### Create Composite Curve Serie ########################
            Dim Serie_target_hot_curve As Series = _GraphInfo(Parser.CurveType.TargetHot).Chart.Series.Add(SERIE_CURVE)
            ' +++++++++++++++++++++++++ Curve #################
            Serie_target_hot_curve.ChartType = SeriesChartType.Line
            Serie_target_hot_curve.BorderWidth = CURVE_WIDTH
            Serie_target_hot_curve.Color = DefaultBehavior.HOT_CURVE_COLOR

            If _GraphInfo(Parser.CurveType.TargetHot).Chart.ChartAreas.Count = 0 Then
                _GraphInfo(Parser.CurveType.TargetHot).Chart.ChartAreas.Add(New DataVisualization.Charting.ChartArea("ChartArea"))
            End If
            _GraphInfo(Parser.CurveType.TargetHot).Chart.ChartAreas(0).AxisX.IsStartedFromZero = False
            _GraphInfo(Parser.CurveType.TargetHot).Chart.ChartAreas(0).AxisY.IsStartedFromZero = False
            _GraphInfo(Parser.CurveType.TargetHot).IsCursorLineVisible = False
            _GraphInfo(Parser.CurveType.TargetHot).IsXYAnnotationVisible = False
            _GraphInfo(Parser.CurveType.TargetHot).IsStreamsAnnotationVisible = False

            ' Set axis titles
            _GraphInfo(Parser.CurveType.TargetHot).Chart.ChartAreas(0).AxisX.Title = ResourcesUtil.GetString(STR_BOTTOM_TITLE_SMALL, LanguageSelection.English)
            _GraphInfo(Parser.CurveType.TargetHot).Chart.ChartAreas(0).AxisY.Title = ResourcesUtil.GetString(STR_LEFT_TITLE_SMALL, LanguageSelection.English)
        End Sub

#End Region

#Region "ZOOM"

        ''' <summary>
        ''' True when either axis of the chart's first area has a zoomed scale view, matching what
        ''' GraphZoomChanged reports.
        ''' </summary>
        Public Function IsGraphZoomed(ByVal curveType As Parser.CurveType) As Boolean
            Return _GraphInfo(curveType).Chart.ChartAreas(0).AxisX.ScaleView.IsZoomed _
                    Or _GraphInfo(curveType).Chart.ChartAreas(0).AxisY.ScaleView.IsZoomed
        End Function

#End Region


#Region "DATASOURCE"

        ''' <summary>
        ''' Refills the composite chart from points. All five series are cleared, and each point
        ''' adds a cold point and a hot point where those loads exist. The pinch connector is then
        ''' redrawn, the axes rounded, and the cursor line, XY annotation and stream labels reset.
        ''' An exception is logged and swallowed, leaving the chart as far as it got.
        ''' </summary>
        Public Sub ParseCCRawData(ByVal points As IEnumerable(Of PinchPoint),
                                  ByVal startingPosition As Temperature,
                                  ByVal hotPinchTemperature As Temperature, ByVal coldPinchTemperature As Temperature,
                                  ByVal HeatLoadUnit As HeatLoad.Unit, ByVal TemperatureUnit As Temperature.Unit)
            Try


                Dim yAxisMin As Decimal = 10000

                _GraphInfo(Parser.CurveType.Composite).Chart.Series(SERIE_HOT_CURVE).Points.Clear()
                _GraphInfo(Parser.CurveType.Composite).Chart.Series(SERIE_COLD_CURVE).Points.Clear()
                _GraphInfo(Parser.CurveType.Composite).Chart.Series(SERIE_PINCH).Points.Clear()
                _GraphInfo(Parser.CurveType.Composite).Chart.Series(SERIE_HOT_HIGHLIGHT).Points.Clear()
                _GraphInfo(Parser.CurveType.Composite).Chart.Series(SERIE_COLD_HIGHLIGHT).Points.Clear()

                'Begin building serie drawing
                For index As Integer = 0 To points.Count - 1
                    ' Handle Cold Curve
                    If (Not points(index).Courbe2XCold.Equals(Decimal.MaxValue)) Then

                        _GraphInfo(Parser.CurveType.Composite).Chart.Series(SERIE_COLD_CURVE).Points.Add(GenerateGraphPoint(New System.Drawing.PointF(points(index).Courbe2XCold.Value(HeatLoadUnit), points(index).Courbe2Y.Value(TemperatureUnit))))
                        If points(index).Courbe2Y.Value(TemperatureUnit) < yAxisMin Then
                            yAxisMin = points(index).Courbe2Y.Value(TemperatureUnit)
                        End If
                    End If
                    ' Example: for points at 150, 120 and 80 with hot loads 0, 0 and 500 and
                    ' startingPosition 120, the zero-load hot point at 150 is dropped, while the
                    ' ones at 120 and 80 are drawn.
                    If (Not points(index).Courbe2XHot.Equals(Decimal.MaxValue)) Then
                        ' Handle Hot Curve
                        If (Not points(index).Courbe2XHot.Value(HeatLoadUnit).Equals(0) Or points(index).Courbe2Y.Equals(startingPosition)) Then
                            _GraphInfo(Parser.CurveType.Composite).Chart.Series(SERIE_HOT_CURVE).Points.Add(GenerateGraphPoint(New System.Drawing.PointF(points(index).Courbe2XHot.Value(HeatLoadUnit), points(index).Courbe2Y.Value(TemperatureUnit))))

                            If points(index).Courbe2Y.Value(TemperatureUnit) < yAxisMin Then
                                yAxisMin = points(index).Courbe2Y.Value(TemperatureUnit)
                            End If
                        End If
                    End If


                Next

                'Display Pinch Points Connector
                If points.Count > 0 And UnitUtil.AreValidNumbers(hotPinchTemperature, coldPinchTemperature) Then
                    DrawCCPinchPoints(points, hotPinchTemperature, coldPinchTemperature, HeatLoadUnit, TemperatureUnit)
                End If

                ' Round Axis Values
                _GraphInfo(Parser.CurveType.Composite).Chart.ChartAreas(0).AxisX.RoundAxisValues()
                _GraphInfo(Parser.CurveType.Composite).Chart.ChartAreas(0).AxisY.RoundAxisValues()

                _GraphInfo(Parser.CurveType.Composite).Chart.ChartAreas(0).AxisX.IsMarginVisible = False


                ' Update cursor 
                UpdateCursorLine(_GraphInfo(Parser.CurveType.Composite).Chart, 0, 0)

                ' Update XY Annotation 
                UpdateXYAnnotation(_GraphInfo(Parser.CurveType.Composite).Chart, 0, 0)

                ' Empty names blank both stream labels, creating them first if they do not exist
                ' yet.
                UpdateCCStreamsAnnotation("", "")

            Catch ex As Exception
                UtilModule.ExceptionAppend(ex)

            End Try
        End Sub

        ''' <summary>
        ''' A narrower refill than ParseCCRawData, with no exception handling, zero-load filtering,
        ''' pinch line or resets. It only repopulates the hot and cold curve series, so the cleared
        ''' pinch and highlight series stay empty.
        ''' </summary>
        Public Sub ParseCCSelectionRawData(ByVal points As IEnumerable(Of PinchPoint),
                                           ByVal TemperatureUnit As Temperature.Unit,
                                           ByVal HeatloadUnit As HeatLoad.Unit)
            _GraphInfo(Parser.CurveType.Composite).Chart.Series(SERIE_HOT_CURVE).Points.Clear()
            _GraphInfo(Parser.CurveType.Composite).Chart.Series(SERIE_COLD_CURVE).Points.Clear()
            _GraphInfo(Parser.CurveType.Composite).Chart.Series(SERIE_PINCH).Points.Clear()
            _GraphInfo(Parser.CurveType.Composite).Chart.Series(SERIE_HOT_HIGHLIGHT).Points.Clear()
            _GraphInfo(Parser.CurveType.Composite).Chart.Series(SERIE_COLD_HIGHLIGHT).Points.Clear()
            'Begin building serie drawing
            For index As Integer = 0 To points.Count - 1
                ' Handle Cold Curve
                If (Not points(index).Courbe2XCold.Equals(Decimal.MaxValue)) Then
                    _GraphInfo(Parser.CurveType.Composite).Chart.Series(SERIE_COLD_CURVE).Points.Add(GenerateGraphPoint(New System.Drawing.PointF(points(index).Courbe2XCold.Value(HeatloadUnit), points(index).Courbe2Y.Value(TemperatureUnit))))
                End If

                ' Handle Hot Curve
                If (Not points(index).Courbe2XHot.Equals(Decimal.MaxValue)) Then
                    _GraphInfo(Parser.CurveType.Composite).Chart.Series(SERIE_HOT_CURVE).Points.Add(GenerateGraphPoint(New System.Drawing.PointF(points(index).Courbe2XHot.Value(HeatloadUnit), points(index).Courbe2Y.Value(TemperatureUnit))))
                End If


            Next

        End Sub


        ''' <summary>
        ''' Fills the single Curve series of one chart. For target cold and target hot, the
        ''' coordinates are swapped, with Courbe1Y on X and Courbe1X on Y, and the Y axis is set to
        ''' start at zero. Other curve types plot Courbe1X against Courbe1Y.
        ''' </summary>
        Public Sub ParseCurvesRawData(ByVal curveType As Parser.CurveType, ByVal points As IEnumerable(Of PinchPoint),
                                     ByVal temperatureUnit As Temperature.Unit, ByVal heatLoadUnit As HeatLoad.Unit)
            _GraphInfo(curveType).Chart.Series(SERIE_CURVE).Points.Clear()
            Dim pointCount As Integer

            Select Case curveType
                Case Parser.CurveType.TargetCold, Parser.CurveType.TargetHot
                    ' An empty list gives a pointCount of -1, so the loop body never runs and the
                    ' series stays empty.
                    pointCount = points.Count - 1
                    For index As Integer = 0 To pointCount
                        _GraphInfo(curveType).Chart.Series(SERIE_CURVE).Points.Add(GenerateGraphPoint(New System.Drawing.PointF(points(index).Courbe1Y.Value(temperatureUnit), points(index).Courbe1X.Value(heatLoadUnit))))
                    Next
                    ' Replaces the False set on the Y axis by the target initializers once data is
                    ' loaded.
                    _GraphInfo(curveType).Chart.ChartAreas(0).AxisY.IsStartedFromZero = True

                Case Else
                    pointCount = points.Count - 1

                    For index As Integer = 0 To pointCount
                        _GraphInfo(curveType).Chart.Series(SERIE_CURVE).Points.Add(GenerateGraphPoint(New System.Drawing.PointF(points(index).Courbe1X.Value(heatLoadUnit), points(index).Courbe1Y.Value(temperatureUnit))))
                    Next
            End Select

            ' Round Axis Values
            _GraphInfo(curveType).Chart.ChartAreas(0).AxisX.RoundAxisValues()
            _GraphInfo(curveType).Chart.ChartAreas(0).AxisY.RoundAxisValues()
            _GraphInfo(curveType).Chart.ChartAreas(0).AxisX.IsMarginVisible = False
        End Sub


#End Region


#Region "ZOOM"

        ''' <summary>
        ''' ZoomReset(0) discards every stored zoom level and returns both axes to the full view.
        ''' </summary>
        Public Sub ResetZoom(ByVal curveType As Parser.CurveType)
            _GraphInfo(curveType).Chart.ChartAreas(0).AxisX.ScaleView.ZoomReset(0)
            _GraphInfo(curveType).Chart.ChartAreas(0).AxisY.ScaleView.ZoomReset(0)
        End Sub

#End Region


#Region "ANNOTATIONS"

        ''' <summary>
        ''' Counterpart of HideCCStreamsAnnotation. Labels that have not been created yet stay
        ''' absent until UpdateCCStreamsAnnotation builds them.
        ''' </summary>
        Public Sub ShowCCStreamsAnnotation()
            _GraphInfo(Parser.CurveType.Composite).IsStreamsAnnotationVisible = True
            If (Not _GraphInfo(Parser.CurveType.Composite).Chart.Annotations.FindByName(ANNOTATION_HOT_STREAMS) Is Nothing) Then _GraphInfo(Parser.CurveType.Composite).Chart.Annotations(ANNOTATION_HOT_STREAMS).Visible = True
            If (Not _GraphInfo(Parser.CurveType.Composite).Chart.Annotations.FindByName(ANNOTATION_COLD_STREAMS) Is Nothing) Then _GraphInfo(Parser.CurveType.Composite).Chart.Annotations(ANNOTATION_COLD_STREAMS).Visible = True
        End Sub


        ''' <summary>
        ''' Sets the flag for curveType but redraws the composite chart, whose own flag alone
        ''' decides what UpdateCursorLine shows, and places the cursor at the origin.
        ''' </summary>
        Public Sub ShowCursorLine(ByVal curveType As Parser.CurveType)
            _GraphInfo(curveType).IsCursorLineVisible = True
            UpdateCursorLine(_GraphInfo(Parser.CurveType.Composite).Chart, 0, 0)
        End Sub


        ''' <summary>
        ''' Clears one highlight series and leaves the curves themselves untouched.
        ''' </summary>
        Public Sub UnlightCCSerie(ByVal isHot As Boolean)
            If isHot Then
                _GraphInfo(Parser.CurveType.Composite).Chart.Series(SERIE_HOT_HIGHLIGHT).Points.Clear()
            Else
                _GraphInfo(Parser.CurveType.Composite).Chart.Series(SERIE_COLD_HIGHLIGHT).Points.Clear()
            End If
        End Sub

        ''' <summary>
        ''' Creates the hot and cold stream labels on the composite chart on the first call and
        ''' reuses them afterwards. Text and visibility follow IsStreamsAnnotationVisible: while it
        ''' is False, the names passed in are discarded and both labels are blanked and hidden.
        ''' </summary>
        Public Sub UpdateCCStreamsAnnotation(ByVal hotStreamName As String, ByVal coldStreamName As String)
            If (Not _GraphInfo.ContainsKey(Parser.CurveType.Composite)) Then Exit Sub

            Dim hotAnnotation As RectangleAnnotation
            If (_GraphInfo(Parser.CurveType.Composite).Chart.Annotations.FindByName(ANNOTATION_HOT_STREAMS) Is Nothing) Then
                hotAnnotation = New RectangleAnnotation()
                _GraphInfo(Parser.CurveType.Composite).Chart.Annotations.Add(hotAnnotation)
                hotAnnotation.Alignment = Drawing.ContentAlignment.MiddleLeft
                hotAnnotation.Name = ANNOTATION_HOT_STREAMS
                hotAnnotation.BackColor = DefaultBehavior.HOT_CURVE_COLOR
                hotAnnotation.BackSecondaryColor = System.Drawing.Color.White
                hotAnnotation.BackGradientStyle = GradientStyle.DiagonalLeft
                hotAnnotation.ShadowOffset = 2
                hotAnnotation.LineDashStyle = ChartDashStyle.NotSet
                hotAnnotation.IsMultiline = True
                hotAnnotation.AllowMoving = True
                ' Unanchored annotation positions are percentages of the chart, so the hot label
                ' starts 15% across and 10% down, and the cold label below starts 40% across.
                hotAnnotation.X = 15
                hotAnnotation.Y = 10
            Else
                hotAnnotation = _GraphInfo(Parser.CurveType.Composite).Chart.Annotations(ANNOTATION_HOT_STREAMS)
            End If

            Dim coldAnnotation As RectangleAnnotation
            If (_GraphInfo(Parser.CurveType.Composite).Chart.Annotations.FindByName(ANNOTATION_COLD_STREAMS) Is Nothing) Then
                coldAnnotation = New RectangleAnnotation()
                _GraphInfo(Parser.CurveType.Composite).Chart.Annotations.Add(coldAnnotation)
                coldAnnotation.Alignment = Drawing.ContentAlignment.MiddleLeft
                coldAnnotation.Name = ANNOTATION_COLD_STREAMS
                coldAnnotation.BackColor = DefaultBehavior.COLD_CURVE_COLOR
                coldAnnotation.BackSecondaryColor = System.Drawing.Color.White
                coldAnnotation.BackGradientStyle = GradientStyle.DiagonalLeft
                coldAnnotation.ShadowOffset = 2
                coldAnnotation.LineDashStyle = ChartDashStyle.NotSet
                coldAnnotation.IsMultiline = True
                coldAnnotation.AllowMoving = True
                coldAnnotation.X = 40
                coldAnnotation.Y = 10
            Else
                coldAnnotation = _GraphInfo(Parser.CurveType.Composite).Chart.Annotations(ANNOTATION_COLD_STREAMS)
            End If

            If _GraphInfo(Parser.CurveType.Composite).IsStreamsAnnotationVisible Then
                hotAnnotation.Text = hotStreamName
                hotAnnotation.Visible = True
                coldAnnotation.Text = coldStreamName
                coldAnnotation.Visible = True
            Else
                hotAnnotation.Text = ""
                hotAnnotation.Visible = False
                coldAnnotation.Text = ""
                coldAnnotation.Visible = False
            End If

        End Sub


        ''' <summary>
        ''' Shows the cursor as a vertical line at x, a horizontal line at y, or neither, by
        ''' switching line widths. Orientation and visibility always come from the composite entry,
        ''' whichever chart is passed.
        ''' </summary>
        Private Sub UpdateCursorLine(ByRef chart As Chart, ByVal x As Double, ByVal y As Double)
            If _GraphInfo(Parser.CurveType.Composite).IsCursorLineVisible Then
                Select Case _GraphInfo(Parser.CurveType.Composite).GuideLineOrientation
                    Case GuideLine.GuideLineOrientation.Vertical
                        chart.ChartAreas(0).CursorX.LineWidth = 1
                        chart.ChartAreas(0).CursorX.Position = x
                        chart.ChartAreas(0).CursorY.LineWidth = 0
                    Case GuideLine.GuideLineOrientation.Horizontal
                        chart.ChartAreas(0).CursorY.LineWidth = 1
                        chart.ChartAreas(0).CursorY.Position = y
                        chart.ChartAreas(0).CursorX.LineWidth = 0
                    Case Else
                        chart.ChartAreas(0).CursorY.LineWidth = 0
                        chart.ChartAreas(0).CursorX.LineWidth = 0
                End Select
            Else
                chart.ChartAreas(0).CursorY.LineWidth = 0
                chart.ChartAreas(0).CursorX.LineWidth = 0
            End If
        End Sub

        ''' <summary>
        ''' Shows the data coordinates under the mouse in a grey text annotation created on first
        ''' use. The text changes only while y lies strictly between the Y axis minimum and maximum,
        ''' so the last text stays when the pointer leaves that band. When the chart's XY annotation
        ''' is off, an existing one is blanked.
        ''' </summary>
        Private Sub UpdateXYAnnotation(ByRef chart As Chart, ByVal x As Double, ByVal y As Double)
            Dim annotation As TextAnnotation
            ' GetCurveType picks this chart's own flag, but the orientation below still comes from
            ' the composite entry.
            If _GraphInfo(GetCurveType(chart)).IsXYAnnotationVisible Then
                Dim xAxis_max As Double = chart.ChartAreas(0).AxisX.Maximum
                Dim yAxis_min As Double = chart.ChartAreas(0).AxisY.Minimum
                Dim yAxis_max As Double = chart.ChartAreas(0).AxisY.Maximum
                If y > yAxis_min And y < yAxis_max Then

                    If chart.Annotations.FindByName(ANNOTATION_CURSOR_LINE_POSITION) Is Nothing Then
                        annotation = New TextAnnotation
                        annotation.Name = ANNOTATION_CURSOR_LINE_POSITION
                        chart.Annotations.Add(annotation)
                        annotation.ForeColor = Drawing.Color.Gray
                        ' The anchor is fixed at creation. For an X maximum of 1000 it sits at
                        ' value 900, and for Y running from 0 to 200 at 0 + 4 = 4, converted to
                        ' relative positions; later zooms do not move it.
                        annotation.AnchorX = chart.ChartAreas(0).AxisX.ValueToPosition(xAxis_max - (xAxis_max * 0.1))
                        annotation.AnchorY = chart.ChartAreas(0).AxisY.ValueToPosition(yAxis_min + (yAxis_max * 0.02))
                    Else
                        annotation = chart.Annotations(ANNOTATION_CURSOR_LINE_POSITION)
                    End If

                    ' Coordinates are shown, rounded to whole numbers, only for horizontal or
                    ' vertical guide lines; any other orientation blanks the text.
                    Select Case _GraphInfo(Parser.CurveType.Composite).GuideLineOrientation
                        Case GuideLine.GuideLineOrientation.Horizontal, GuideLine.GuideLineOrientation.Vertical
                            annotation.Text = String.Format("X={0} Y={1}", UtilModule.FormatNumber(x, 0, Nothing), UtilModule.FormatNumber(y, 0, Nothing))
                        Case Else
                            annotation.Text = ""
                    End Select
                End If

            Else
                If chart.Annotations.FindByName(ANNOTATION_CURSOR_LINE_POSITION) IsNot Nothing Then
                    annotation = chart.Annotations(ANNOTATION_CURSOR_LINE_POSITION)
                    annotation.Text = ""
                End If
            End If
        End Sub

#End Region

#Region "EVENTS RAISED"

        ''' <summary>
        ''' Carries which chart's view changed and whether it is now zoomed on either axis.
        ''' </summary>
        Public Class GraphZoomArgs
            Inherits System.EventArgs

            Public Sub New(ByVal curveType As Parser.CurveType, ByVal isZoomed As Boolean)
                Me.CurveType = curveType
                Me.IsZoomed = isZoomed
            End Sub

            Public Property CurveType As Parser.CurveType

            Public Property IsZoomed As Boolean
        End Class

        ''' <summary>
        ''' Extends the Windows Forms mouse arguments, keeping the button, clicks, pixel position
        ''' and wheel delta, and adds the data-space values under the pointer.
        ''' </summary>
        Public Class GraphMouseEventArgs
            Inherits System.Windows.Forms.MouseEventArgs

            Public Sub New(ByVal mouseEventArg As System.Windows.Forms.MouseEventArgs)
                MyBase.New(mouseEventArg.Button, mouseEventArg.Clicks, mouseEventArg.X, mouseEventArg.Y, mouseEventArg.Delta)
            End Sub

            ''' <summary>
            ''' OnGraphMouseMove passes Double values that convert implicitly to these Decimal
            ''' parameters, after filtering out infinite values.
            ''' </summary>
            Public Sub New(ByVal mouseEventArg As System.Windows.Forms.MouseEventArgs,
                           ByVal xValue As Decimal, ByVal yValue As Decimal)
                Me.New(mouseEventArg)

                Me.XValue = xValue
                Me.YValue = yValue
            End Sub

            Public Property XValue As Decimal

            Public Property YValue As Decimal

        End Class

#End Region

    End Class

End Namespace
