' Feeds pinch point collections into the four charts held by mobjGraphs (composite, grand
' composite, and hot and cold super-target curves) and switches which of them is visible. Each
' Feed method takes values in the controller's default units, hands the points to the graph
' parser, sets axis titles from resources with unit symbols, and then calls ShowGraph so only that
' chart stays shown. radioViewSelection_Click resolves a pair of streams from the exchanger or
' stream tab, builds their pinch points through the controller and passes them to
' FeedCourbeSelectedStreamsInfo. That method reuses mdecHotStartingPoint, so its curve is placed
' from whatever FeedCourbeCCInfo last computed. UpdateExchangersAndStreams rebuilds marrStreams
' and marrExchangers, which the selection logic searches.
#Region " Imports "

Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.PinchI.PinchPoint
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Integration.LanguageResources
Imports System.Windows.Forms.DataVisualization.Charting
Imports GalviNor.Integration.Framework.BaseFramework.Parser

#End Region

Namespace HeatExchange.PinchI

    Partial Public Class ExchangerCurves

#Region " Feed data "

        ''' <summary>
        ''' Draws the full composite curve. The pinch temperatures arrive in Celsius and are
        ''' converted here, while the points themselves go to the parser with the graph's
        ''' DefaultUnits. An empty collection leaves every field and chart untouched.
        ''' </summary>
        Public Sub FeedCourbeCCInfo(ByVal arrPinchPoints As PinchPoint.PinchPointCollection, ByVal HotPinchPoint As Decimal, ByVal ColdPinchPoint As Decimal, ByVal ColdThreshold As Boolean)
            If arrPinchPoints.Count > 0 Then
                ' The sanitized collection replaces the argument, so the stored field, the hot
                ' starting point and the parser all work from the same cleaned points.
                arrPinchPoints = SanitizePinchPoints(arrPinchPoints, ColdThreshold)
                marrCompositeCurvePinchPoints = arrPinchPoints
                ' wipes out the link information
                LinkPinchPointsInformation()
                ' updates the link information
                mdecHotStartingPoint = TrouverPremierPointChaud(arrPinchPoints)
                ' Each symbol is wrapped as " (symbol)" and appended to a localized axis label; a
                ' symbol "kW" gives a title ending in " (kW)".
                Dim tmpHeatLoadSymbol As String = " (" + mobjController.GetDefaultHeatLoadSymbol() + ")"
                Dim tmpTempresrymbol As String = " (" + mobjController.GetDefaultTemperatureSymbol() + ")"
                ' Converts Celsius into the user's default temperature unit so the pinch markers
                ' match the plotted points. For example, a 100 °C pinch is passed as 373.15 when
                ' the default unit is kelvin.
                HotPinchPoint = CType(New Temperature(HotPinchPoint, Temperature.Unit.Celsius), AMeasure).Value(CType(mobjController.DefaultUnits()(enumUnitType.Temperature), Temperature.Unit))
                ColdPinchPoint = CType(New Temperature(ColdPinchPoint, Temperature.Unit.Celsius), AMeasure).Value(CType(mobjController.DefaultUnits()(enumUnitType.Temperature), Temperature.Unit))
                ' Units must be set before parsing so the parser converts the points into the same
                ' units used for the axis titles.
                mobjGraphs.DefaultUnits = mobjController.DefaultUnits
                mobjGraphs.ParseCCRawData(arrPinchPoints, ResourcesUtil.GetString(STR_HOT_STREAM), ResourcesUtil.GetString(STR_COLD_STREAM), mdecHotStartingPoint, True, HotPinchPoint, ColdPinchPoint)
                mobjGraphs.Item(Parser.CurveType.Composite).Chart.Visible = True
                mobjGraphs.Item(Parser.CurveType.Composite).Chart.ChartAreas(0).AxisX.Title = String.Format("{0}{1}", ResourcesUtil.GetString(STR_HEAT_LOAD), tmpHeatLoadSymbol)
                mobjGraphs.Item(Parser.CurveType.Composite).Chart.ChartAreas(0).AxisY.Title = String.Format("{0}{1}", ResourcesUtil.GetString(STR_TEMPERATURE2), tmpTempresrymbol)
                ShowGraph(Parser.CurveType.Composite)
            End If
        End Sub

        ''' <summary>
        ''' Draws the combined curve of two selected streams. Unlike FeedCourbeCCInfo, it does not
        ''' sanitize the points, does not recompute the hot starting point and passes no pinch
        ''' temperatures.
        ''' </summary>
        Public Sub FeedCourbeSelectedStreamsInfo(ByVal arrPinchPoints As PinchPoint.PinchPointCollection, HotStreamName As String, ColdStreamName As String)
            If arrPinchPoints.Count > 0 Then
                marrCompositeCurvePinchPoints = arrPinchPoints
                ' wipes out the link information
                LinkPinchPointsInformation()
                ' updates the link information
                Dim tmpHeatLoadSymbol As String = " (" + mobjController.GetDefaultHeatLoadSymbol() + ")"
                Dim tmpTempresrymbol As String = " (" + mobjController.GetDefaultTemperatureSymbol() + ")"
                mobjGraphs.DefaultUnits = mobjController.DefaultUnits
                ' mdecHotStartingPoint is the value from the last FeedCourbeCCInfo call; if that
                ' method has never fed data, the field's initial value is used.
                mobjGraphs.ParseCCSelectionRawData(arrPinchPoints, ResourcesUtil.GetString(STR_HOT_STREAM), ResourcesUtil.GetString(STR_COLD_STREAM), mdecHotStartingPoint, True)
                mobjGraphs.Item(Parser.CurveType.Composite).Chart.Visible = True
                mobjGraphs.Item(Parser.CurveType.Composite).Chart.ChartAreas(0).AxisX.Title = String.Format("{0}{1}", ResourcesUtil.GetString(STR_HEAT_LOAD_STREAMS), tmpHeatLoadSymbol)
                mobjGraphs.Item(Parser.CurveType.Composite).Chart.ChartAreas(0).AxisY.Title = String.Format("{0}{1}", ResourcesUtil.GetString(STR_TEMPERATURE2), tmpTempresrymbol)
                ShowGraph(Parser.CurveType.Composite)
            End If
        End Sub


        ''' <summary>
        ''' Clamps non-positive heat loads on Courbe1X to zero before drawing the grand composite
        ''' curve. The clamp loop runs before the Count check because it does nothing on an empty
        ''' collection.
        ''' </summary>
        Public Sub FeedCourbeGCCInfo(ByVal arrPinchPoints As PinchPoint.PinchPointCollection)
            For Each pp As PinchPoint.PinchPoint In arrPinchPoints
                ' The comparison is made in the default heat load unit after rounding to 10
                ' decimals. A residual such as 4E-11 rounds to 0 and is reset, just as a value of
                ' -5 is. A zero is stored in kilowatts, whatever the default unit.
                If (Math.Round(CType(pp.Courbe1X, AMeasure).Value(CType(mobjController.DefaultUnits()(enumUnitType.HeatLoad), HeatLoad.Unit)), 10)) <= 0 Then
                    pp.Courbe1X = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
                End If
            Next
            If arrPinchPoints.Count > 0 Then
                Dim tmpHeatLoadSymbol As String = " (" + mobjController.GetDefaultHeatLoadSymbol() + ")"
                Dim tmpTempresrymbol As String = " (" + mobjController.GetDefaultTemperatureSymbol() + ")"
                mobjGraphs.DefaultUnits = mobjController.DefaultUnits()
                SanitizePinchPoints(arrPinchPoints, False)
                ' The grand composite curve is drawn with one fixed HTML color. It takes no ΔT
                ' range, unlike the target curves.
                mobjGraphs.ParseCurvesRawData(Parser.CurveType.GrandComposite, arrPinchPoints, ColorTranslator.FromHtml("#b200ff"))
                mobjGraphs.Item(Parser.CurveType.GrandComposite).Chart.Visible = True
                mobjGraphs.Item(Parser.CurveType.GrandComposite).Chart.ChartAreas(0).AxisX.Title = String.Format("{0}{1}", ResourcesUtil.GetString(STR_HEAT_LOAD), tmpHeatLoadSymbol)
                mobjGraphs.Item(Parser.CurveType.GrandComposite).Chart.ChartAreas(0).AxisY.Title = String.Format("{0}{1}", ResourcesUtil.GetString(STR_TEMPERATURE2), tmpTempresrymbol)
                ShowGraph(Parser.CurveType.GrandComposite)
            End If
        End Sub

        ''' <summary>
        ''' Draws the hot utility target curve against ΔTmin. The ΔT range bounds are read in the
        ''' user's delta-temperature unit, so they match the X-axis title symbol.
        ''' </summary>
        Public Sub FeedCourbeTargetHotInfo(ByVal ColPinchPoints As PinchPoint.PinchPointCollection)
            If ColPinchPoints.Count > 0 Then
                Dim tmpHeatLoadSymbol As String = " (" + mobjController.GetDefaultHeatLoadSymbol() + ")"
                Dim tmpTempresrymbol As String = " (" + mobjController.GetDefaultTemperatureSymbol() + ")"
                Dim deltaTSelectedUnit As DeltaTemperature.Unit = CType(mobjController.DefaultUnits()(enumUnitType.DeltaTemperature), DeltaTemperature.Unit)
                SanitizePinchPoints(ColPinchPoints, False)
                mobjGraphs.DefaultUnits = mobjController.DefaultUnits()
                mobjGraphs.ParseCurvesRawData(Parser.CurveType.TargetHot, ColPinchPoints, Drawing.Color.Crimson, mdecDTMinimum.Value(deltaTSelectedUnit), mdecDTMaximum.Value(deltaTSelectedUnit), False)
                mobjGraphs.Item(Parser.CurveType.TargetHot).Chart.Visible = True
                ' The X axis is ΔTmin, labelled with the temperature symbol, and the Y axis is the
                ' minimum utility heat load.
                mobjGraphs.Item(Parser.CurveType.TargetHot).Chart.ChartAreas(0).AxisX.Title = String.Format("ΔTmin{0}", tmpTempresrymbol)
                mobjGraphs.Item(Parser.CurveType.TargetHot).Chart.ChartAreas(0).AxisY.Title = String.Format("{0}{1}", ResourcesUtil.GetString(STR_MINIMUM_HOT_UTILITY), tmpHeatLoadSymbol)
                ' The axis is forced to start at zero only when the range starts at zero.
                ' Otherwise the chart may begin near the lower bound, so a 5–40 range is not
                ' padded down to 0.
                If mdecDTMinimum.Value(deltaTSelectedUnit, 0) = 0 Then
                    mobjGraphs.Item(Parser.CurveType.TargetHot).Chart.ChartAreas(0).AxisX.IsStartedFromZero = True
                Else
                    mobjGraphs.Item(Parser.CurveType.TargetHot).Chart.ChartAreas(0).AxisX.IsStartedFromZero = False
                End If
                ShowGraph(Parser.CurveType.TargetHot)
            End If
        End Sub

        ''' <summary>
        ''' Mirrors FeedCourbeTargetHotInfo for the cold target curve. Only the curve type and color
        ''' differ; the Y-axis title uses the same resource string.
        ''' </summary>
        Public Sub FeedCourbeTargetColdInfo(ByVal ColPinchPoints As PinchPoint.PinchPointCollection)
            If ColPinchPoints.Count > 0 Then
                Dim tmpHeatLoadSymbol As String = " (" + mobjController.GetDefaultHeatLoadSymbol() + ")"
                Dim tmpTempresrymbol As String = " (" + mobjController.GetDefaultTemperatureSymbol() + ")"
                Dim deltaTSelectedUnit As DeltaTemperature.Unit = CType(mobjController.DefaultUnits()(enumUnitType.DeltaTemperature), DeltaTemperature.Unit)
                SanitizePinchPoints(ColPinchPoints, False)
                mobjGraphs.DefaultUnits = mobjController.DefaultUnits()
                mobjGraphs.ParseCurvesRawData(Parser.CurveType.TargetCold, ColPinchPoints, Drawing.Color.Navy, mdecDTMinimum.Value(deltaTSelectedUnit), mdecDTMaximum.Value(deltaTSelectedUnit), False)
                mobjGraphs.Item(Parser.CurveType.TargetCold).Chart.Visible = True
                mobjGraphs.Item(Parser.CurveType.TargetCold).Chart.ChartAreas(0).AxisX.Title = String.Format("ΔTmin{0}", tmpTempresrymbol)
                mobjGraphs.Item(Parser.CurveType.TargetCold).Chart.ChartAreas(0).AxisY.Title = String.Format("{0}{1}", ResourcesUtil.GetString(STR_MINIMUM_HOT_UTILITY), tmpHeatLoadSymbol)
                ' Same zero-start rule as for the hot target chart, applied here to the cold
                ' chart's X axis.
                If mdecDTMinimum.Value(deltaTSelectedUnit, 0) = 0 Then
                    mobjGraphs.Item(Parser.CurveType.TargetCold).Chart.ChartAreas(0).AxisX.IsStartedFromZero = True
                Else
                    mobjGraphs.Item(Parser.CurveType.TargetCold).Chart.ChartAreas(0).AxisX.IsStartedFromZero = False
                End If
                ShowGraph(Parser.CurveType.TargetCold)
            End If
        End Sub

#End Region

#Region " Show Graph "

        ''' <summary>
        ''' Replays the click handler that matches menumSelectedGraphic, then refreshes control
        ''' states. Any other value, such as None, only refreshes. It does nothing while no
        ''' controller is attached.
        ''' </summary>
        Private Sub ShowGraph()
            If mobjController Is Nothing Then Return
            Select Case menumSelectedGraphic
                Case Parser.CurveType.Composite
                    cmdCC_Click()
                Case Parser.CurveType.GrandComposite
                    cmdGCC_Click()
                Case Parser.CurveType.TargetHot
                    cmdSupertargetHot_Click()
                Case Parser.CurveType.TargetCold
                    cmdSupertargetCold_Click()
            End Select
            RefreshControlStatus()
        End Sub

        ''' <summary>
        ''' Makes exactly one of the four charts visible. Any other CurveType value, such as None,
        ''' leaves visibility as it was.
        ''' </summary>
        Private Sub ShowGraph(ByVal CurveType As Parser.CurveType)
            Select Case CurveType
                Case Parser.CurveType.Composite
                    mobjGraphs.Item(Parser.CurveType.Composite).Chart.Visible = True
                    mobjGraphs.Item(Parser.CurveType.GrandComposite).Chart.Visible = False
                    mobjGraphs.Item(Parser.CurveType.TargetCold).Chart.Visible = False
                    mobjGraphs.Item(Parser.CurveType.TargetHot).Chart.Visible = False
                Case Parser.CurveType.GrandComposite
                    mobjGraphs.Item(Parser.CurveType.Composite).Chart.Visible = False
                    mobjGraphs.Item(Parser.CurveType.GrandComposite).Chart.Visible = True
                    mobjGraphs.Item(Parser.CurveType.TargetCold).Chart.Visible = False
                    mobjGraphs.Item(Parser.CurveType.TargetHot).Chart.Visible = False
                Case Parser.CurveType.TargetCold
                    mobjGraphs.Item(Parser.CurveType.Composite).Chart.Visible = False
                    mobjGraphs.Item(Parser.CurveType.GrandComposite).Chart.Visible = False
                    mobjGraphs.Item(Parser.CurveType.TargetCold).Chart.Visible = True
                    mobjGraphs.Item(Parser.CurveType.TargetHot).Chart.Visible = False
                Case Parser.CurveType.TargetHot
                    mobjGraphs.Item(Parser.CurveType.Composite).Chart.Visible = False
                    mobjGraphs.Item(Parser.CurveType.GrandComposite).Chart.Visible = False
                    mobjGraphs.Item(Parser.CurveType.TargetCold).Chart.Visible = False
                    mobjGraphs.Item(Parser.CurveType.TargetHot).Chart.Visible = True
            End Select
        End Sub

#End Region

        Private Function IsBothStreamsSelected() As Boolean
            ' Both operands are always evaluated because And does not short-circuit; they have no
            ' side effects, so the result is the same as with AndAlso.
            Return lstSource.SelectedItem IsNot Nothing And lstDemand.SelectedItem IsNot Nothing
        End Function

        ''' <summary>
        ''' Gets the index of the exchanger tab.
        ''' </summary>
        ''' <returns>index of the exchanger tab page or -1 if it was not found.</returns>
        Private Function GetExchangerTabIndex() As Integer
            ' The lookup is by tab page key, so renaming the page's Name breaks exchanger-tab
            ' detection in radioViewSelection_Click while changing its Text does not.
            Return TabSelector.TabPages.IndexOfKey("TabExchangers")
        End Function

        ''' <summary>
        ''' Gets the index of the streams tab.
        ''' </summary>
        ''' <returns>index of the stream tab page or -1 if it was not found.</returns>
        Private Function GetStreamTabIndex() As Integer
            Return TabSelector.TabPages.IndexOfKey("TabStreams")
        End Function

        ''' <summary>
        ''' Displays the combined curve of the selected source and demand streams,
        ''' or of the two streams of the selected exchanger.
        ''' </summary>
        Public Sub radioViewSelection_Click()
            Dim pp As PinchPoint.PinchPointCollection
            Dim ps As Stream.ProcessStream
            Dim selectedStreams As New Stream.ProcessStreams
            Dim targetBoxStreamName As String = ""
            Dim targetSelectionStreamName As String = ""
            Dim strTarget As String
            Dim stargetSelection As String
            Dim intTarget As Integer
            Dim intSource As Integer
            Dim tmpStructCompositeCurveStreamInfoArray As List(Of structCompositeCurveStreamInfo) = Nothing
            Dim dataVisualizationSelectedTab As Integer
            ' The selected graphic is reset to None before anything is drawn, so a failed lookup
            ' below leaves no curve type recorded as selected.
            mintSelectedGraphic = Parser.CurveType.None


            ' Every Return below restores the default cursor first; any new early exit must do the
            ' same, or the wait cursor stays on.
            Me.Cursor = Cursors.WaitCursor
            mobjGraphs.HideCursorLine(Parser.CurveType.Composite)
            mobjGraphs.HideCCStreamsAnnotation()

            ' encapsulated the following variables since they were not used elsewhere.
            ' same in ExchangerCurves_SelectedIndexChanged
            dataVisualizationSelectedTab = TabSelector.SelectedIndex
            ' When the selected tab is neither the exchanger nor the streams tab, both flags are
            ' False, the info array stays Nothing and the method returns at the Nothing check.
            Dim isExchanger As Boolean = (dataVisualizationSelectedTab = GetExchangerTabIndex())
            Dim isStream As Boolean = (dataVisualizationSelectedTab = GetStreamTabIndex())

            If isExchanger Then
                If lstExchangers.SelectedItem Is Nothing Then
                    Me.Cursor = Cursors.Default
                    Return
                End If
                ' On the exchanger tab, the exchanger's cold stream plays the demand (target) role
                ' and its hot stream plays the source role.
                tmpStructCompositeCurveStreamInfoArray = marrCompositeCurveInfo_Exchanger
                Dim strSelection As String = lstExchangers.SelectedItem
                Dim tmpIndex As Integer = GetIndexOfExchanger(strSelection)
                If tmpIndex.Equals(-1) Then
                    Me.Cursor = Cursors.Default
                    Return
                End If
                targetBoxStreamName = marrExchangers(tmpIndex).ColdStreamName
                targetSelectionStreamName = marrExchangers(tmpIndex).HotStreamName
                ' The list-box positions are only starting values. They are replaced by positions
                ' in the info array when an entry matches both the stream name and this
                ' exchanger's name.
                intTarget = lstDemand.Items.IndexOf(targetBoxStreamName)
                intSource = lstSource.Items.IndexOf(targetSelectionStreamName)

                ' The loop has no early exit, so when several entries match, the last one wins.
                For i As Integer = 0 To tmpStructCompositeCurveStreamInfoArray.Count - 1
                    ' .Stream may be nothing so we must test this condition
                    If tmpStructCompositeCurveStreamInfoArray(i).Stream IsNot Nothing Then
                        If tmpStructCompositeCurveStreamInfoArray(i).Name = targetBoxStreamName And tmpStructCompositeCurveStreamInfoArray(i).Stream.ExchangerName = strSelection Then
                            intTarget = i
                        End If
                        If tmpStructCompositeCurveStreamInfoArray(i).Name = targetSelectionStreamName And tmpStructCompositeCurveStreamInfoArray(i).Stream.ExchangerName = strSelection Then
                            intSource = i
                        End If
                    End If
                Next i

            Else
                If isStream Then
                    If lstDemand.SelectedItem Is Nothing Or lstSource.SelectedItem Is Nothing Then
                        Me.Cursor = Cursors.Default
                        Return
                    End If
                    tmpStructCompositeCurveStreamInfoArray = marrCompositeCurveInfo_Stream
                    targetBoxStreamName = lstDemand.SelectedItem
                    targetSelectionStreamName = lstSource.SelectedItem

                    ' On the streams tab, the selected list indices serve both as the Index key to
                    ' match and as the fallback position.
                    intTarget = lstDemand.SelectedIndex
                    intSource = lstSource.SelectedIndex

                    Dim sourceFound As Boolean = False
                    Dim targetFound As Boolean = False
                    For i As Integer = 0 To tmpStructCompositeCurveStreamInfoArray.Count - 1

                        If targetFound = False Then
                            ' Only the first entry that matches both name and Index is taken, and
                            ' the flags keep later duplicates from overwriting it. Example: demand
                            ' item 2 is "S3" and array entry 5 has Name "S3" and Index 2, so
                            ' intTarget becomes 5. With no match, intTarget stays 2 and is used
                            ' directly as an array position.
                            If tmpStructCompositeCurveStreamInfoArray(i).Name = targetBoxStreamName AndAlso tmpStructCompositeCurveStreamInfoArray(i).Index = intTarget Then
                                intTarget = i
                                targetFound = True
                            End If
                        End If

                        If sourceFound = False Then
                            If tmpStructCompositeCurveStreamInfoArray(i).Name = targetSelectionStreamName AndAlso tmpStructCompositeCurveStreamInfoArray(i).Index = intSource Then
                                intSource = i
                                sourceFound = True
                            End If
                        End If

                    Next i
                End If
            End If

            If tmpStructCompositeCurveStreamInfoArray Is Nothing Then
                Me.Cursor = Cursors.Default
                Return
            End If

            ' A -1 means a list lookup failed, which the inline note ties to a stream that belongs
            ' to a conduit; nothing is drawn.
            If (intTarget.Equals(-1) Or intSource.Equals(-1)) Then 'Ceci veut dire qu'il s'agit d'un stream inclus dans une conduite.
                Me.Cursor = Cursors.Default
                Return
            End If

            ' Since the StructCompositeCurveStreamInfo.Stream may be nothing
            ' we have to alway use Stream.find from marrStreams
            ' (it has nothing to do with exchangers or conduits)
            If tmpStructCompositeCurveStreamInfoArray(intTarget).Stream.ExchangerName = "" Then
                ' A stream with no exchanger name is found by name alone; otherwise the search
                ' uses exchanger name plus stream name, because names alone may repeat across
                ' exchangers.
                ps = marrStreams.Find(tmpStructCompositeCurveStreamInfoArray(intTarget).Stream.Name)
            Else
                ps = marrStreams.Find(tmpStructCompositeCurveStreamInfoArray(intTarget).Stream.ExchangerName, tmpStructCompositeCurveStreamInfoArray(intTarget).Stream.Name)
            End If
            If ps IsNot Nothing Then
                ' The target (demand) stream is added first and the source second; this order is
                ' what GeneratePinchPoints and SanitizePinchPointsSelection receive.
                selectedStreams.Add(ps)
                stargetSelection = ps.Name
            Else
                Me.Cursor = Cursors.Default
                Return
            End If

            If tmpStructCompositeCurveStreamInfoArray(intSource).Stream.ExchangerName = "" Then
                ps = marrStreams.Find(tmpStructCompositeCurveStreamInfoArray(intSource).Stream.Name)
            Else
                ps = marrStreams.Find(tmpStructCompositeCurveStreamInfoArray(intSource).Stream.ExchangerName, tmpStructCompositeCurveStreamInfoArray(intSource).Stream.Name)
            End If
            If ps IsNot Nothing Then
                selectedStreams.Add(ps)
                strTarget = ps.Name
            Else
                Me.Cursor = Cursors.Default
                Return
            End If

            ' The radio button decides whether unmatched effluent is included. The generated
            ' points are cleaned against the two selected streams, then traced, before they are
            ' drawn.
            pp = SanitizePinchPointsSelection(mobjController.GeneratePinchPoints(selectedStreams, rbIncludeUnmatchedEffluent.Checked), selectedStreams)
            PinchPoint.PinchPointCollection.TracePinchPoints(pp)
            ' strTarget holds the source (hot side) stream name and stargetSelection the target
            ' (cold side) name, matching the HotStreamName and ColdStreamName order of the
            ' parameters.
            FeedCourbeSelectedStreamsInfo(pp, strTarget, stargetSelection)
            Me.Cursor = Cursors.Default
        End Sub

        Private Sub Controller_ModuleInformationUpdated(ByVal UpdatingFormName As String)
            ' Update notifications can still arrive after the form is disposed, and touching its
            ' controls then would fail.
            If Me.IsDisposed() Then Exit Sub
            ' We don't listen to our own calls. it's unneeded
            If UpdatingFormName = FORM_NAME Or UpdatingFormName = "frmStreamDiagnosis" Then Exit Sub
            ' When the data is updated from a modification we don't want to be forced
            ' in the stream combo.... Everything else we want to refresh the log because we might be in
            ' stream mode. if we are in global mode nothing harmfull will happen
            If UpdatingFormName = "frmModuleGlobal" Then
                ' Only updates from the global module rebuild the exchanger and stream lists;
                ' other sources just refresh the form with the current lists.
                UpdateExchangersAndStreams()
            End If
            RefreshForm()
        End Sub

        Private Sub RenameContainerNameOccur()
            Dim tmpstr As String = ""

            ' The combo items are compared with localized resource strings, so they must come from
            ' the same resources. With no match, the title stays empty.
            Select Case cboCurveType.SelectedItem
                Case ResourcesUtil.GetString(STR_COMPOSITE)
                    tmpstr = ResourcesUtil.GetString(STR_COMPOSITE_CURVES)
                Case ResourcesUtil.GetString(STR_GRAND_COMPOSITE)
                    tmpstr = ResourcesUtil.GetString(STR_GRAND_COMPOSITE_CURVE)
                Case ResourcesUtil.GetString(STR_SUPER_TARGET_COLD)
                    tmpstr = ResourcesUtil.GetString(STR_SUPER_TARGET_COLD_UTILITY_CURVE)
                Case ResourcesUtil.GetString(STR_SUPER_TARGET_HOT)
                    tmpstr = ResourcesUtil.GetString(STR_SUPER_TARGET_HOT_UTILITY_CURVE)
            End Select
            ' The analysed case is appended in parentheses, giving "<title> (<case>)", unless a
            ' controller is present and works on streams only.
            If mobjController Is Nothing OrElse Not mobjController.IsStreamOnly Then
                tmpstr = tmpstr + " (" & cboCaseAnalysed.SelectedItem & ")"
            End If
            RaiseEvent RenameContainerName(tmpstr)
        End Sub

        ''' <summary>
        ''' Requires a non-Nothing controller, since it is used without a check. In stream-only mode
        ''' only marrStreams is rebuilt and marrExchangers keeps its previous value.
        ''' </summary>
        Private Sub UpdateExchangersAndStreams()
            If mobjController.IsStreamOnly Then
                marrStreams = mobjController.SelectedStreams
                If rbIncludeUnmatchedEffluent.Checked = False Then
                    ' Without the unmatched-effluent option, effluent streams are filtered out
                    ' through ProcessStreams.IsNotEffluent.
                    marrStreams = New ProcessStreams(marrStreams.Filter(New EquipmentList(Of ProcessStream).FilterFunction(AddressOf ProcessStreams.IsNotEffluent)))
                End If
            Else
                ' A case value other than these two leaves both lists as they were.
                Select Case menumCaseAnalysed
                    Case enumCaseAnalysed.BaseCase
                        marrExchangers = AnalyseGlobaleController.CopyListOfStructExchangerDiagnosis(mobjController.GenerateDiagnosisExchangersBase(enumStreamDiagnosisFilter.All))
                        marrStreams = mobjController.GenerateStreamsList(marrExchangers, rbIncludeUnmatchedEffluent.Checked)
                    Case enumCaseAnalysed.RemainingProblem
                        marrExchangers = AnalyseGlobaleController.CopyListOfStructExchangerDiagnosis(mobjController.GenerateDiagnosisExchangersRemaining(enumStreamDiagnosisFilter.All))
                        marrStreams = mobjController.GenerateStreamsList(marrExchangers, rbIncludeUnmatchedEffluent.Checked)
                End Select
                If rbIncludeUnmatchedEffluent.Checked = False Then
                    If marrExchangers IsNot Nothing Then
                        ' Iterating backwards keeps RemoveAt from shifting entries that have not
                        ' been visited yet.
                        For i As Integer = marrExchangers.Count - 1 To 0 Step -1
                            ' Or evaluates both checks. An exchanger is dropped when either its
                            ' hot or its cold stream was filtered out of marrStreams, so each
                            ' remaining exchanger can be resolved through marrStreams.Find.
                            If Not marrStreams.Contains(marrExchangers(i).HotStreamName) Or Not marrStreams.Contains(marrExchangers(i).ColdStreamName) Then marrExchangers.RemoveAt(i)
                        Next i
                    End If
                End If
            End If
        End Sub


    End Class

End Namespace
