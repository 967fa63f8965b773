' Builds and refreshes a pinch-analysis view that shows four curve charts: composite, grand
' composite, target hot and target cold. The graphs, combo boxes and event wiring are set up
' first, and the setup reads mobjController, so the controller must be assigned before it runs.
' RefreshForm is the central refresh. It copies range and delta T values into the text boxes,
' recomputes pinch results, then redraws the chart and sets which controls are visible. The list
' refresh methods fill marrCompositeCurveInfo_Stream and marrCompositeCurveInfo_Exchanger, which
' tie each stream to a list index. LinkPinchPointsInformation walks those lists to attach pinch
' points, so it depends on them having been built. Each AffichageCourbe method asks the controller
' for a pinch point collection and hands it to the feed method for its curve type.
Imports GalviNor.Util
Imports GalviNor.Units
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.Exchanger
Imports GalviNor.Integration.Framework.BaseFramework
Imports Parser = GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.Framework.BaseFramework.Analysis
Imports GalviNor.Integration.Framework.BaseFramework.Analysis.AnalysisType
Imports GalviNor.Integration.Framework.HeatExchange.PinchI
Imports GalviNor.Integration.Framework.HeatExchange.PinchI.PinchPoint
Imports GalviNor.Integration.Framework.HeatExchange.PinchI.CanPinch

Namespace HeatExchange.PinchI
Partial Public Class ExchangerCurves
    Inherits System.Windows.Forms.UserControl

#Region "Initialization & closing form"
    ''' <summary>
    ''' Each of the four charts is hooked into the same PanelGraph under its own name and starts
    ''' hidden, so no chart shows until one is made visible.
    ''' </summary>
    Private Sub InitializeGraphs()
        Dim bool As Boolean = (menumScreenSize = enumScreenSize.FullScreen)

        ' Reads mobjController.DefaultUnits, so a Nothing controller here raises a
        ' NullReferenceException.
        mobjGraphs = New XYGraphsWrapper(mobjController.DefaultUnits)

        Dim ptDefaultLocation As New Point(0, 0)
        Dim ptDefaultSize As New Point(0, 0)
        Dim sizeDTContainer As New Size(750, 430)
        Dim sizeCourbeContainer As New Size(750, 430)

        ' The curve type given to HookToContainer is the key that Item and IsGraphZoomed use later
        ' to find this chart.
        mobjGraphs.HookToContainer(PanelGraph, "Graph1", Parser.CurveType.Composite)
        mobjGraphs.Item(Parser.CurveType.Composite).Chart.Visible = False

        mobjGraphs.HookToContainer(PanelGraph, "Graph2", Parser.CurveType.GrandComposite)
        mobjGraphs.Item(Parser.CurveType.GrandComposite).Chart.Visible = False

        mobjGraphs.HookToContainer(PanelGraph, "Graph3", Parser.CurveType.TargetHot)
        mobjGraphs.Item(Parser.CurveType.TargetHot).Chart.Visible = False

        mobjGraphs.HookToContainer(PanelGraph, "Graph4", Parser.CurveType.TargetCold)
        mobjGraphs.Item(Parser.CurveType.TargetCold).Chart.Visible = False
    End Sub

    ''' <summary>
    ''' AddHandler does not check for existing subscriptions, so calling this more than once would
    ''' make every handler run once per call.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler Me.cboCurveType.SelectedIndexChanged, AddressOf SelectedCurveChanged
        AddHandler Me.cboCaseAnalysed.SelectedIndexChanged, AddressOf CaseAnalysedChanged

        AddHandler Me.cboCurveType.MouseWheel, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel
        AddHandler Me.cboCaseAnalysed.MouseWheel, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel

        ' The three range boxes recompute on Validating, which fires when focus leaves the box,
        ' not on each keystroke.
        AddHandler tbDTMaximum.Validating, AddressOf SupertargetCurveRangeChanged
        AddHandler tbDTMinimum.Validating, AddressOf SupertargetCurveRangeChanged
        AddHandler tbDTSteps.Validating, AddressOf SupertargetCurveRangeChanged
        AddHandler tbDTMaximum.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler tbDTMinimum.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler tbDTSteps.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler tbDTMaximum.KeyPress, AddressOf Key_Pressed
        AddHandler tbDTMinimum.KeyPress, AddressOf Key_Pressed
        AddHandler tbDTSteps.KeyPress, AddressOf Key_Pressed

        AddHandler rbIncludeUnmatchedEffluent.CheckedChanged, AddressOf IncludeEffluentChanged

        AddHandler tbDTMin.Validating, AddressOf DeltaTMinChanged
        AddHandler tbDTMin.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler tbDTMin.KeyPress, AddressOf Key_Pressed

        AddHandler radioViewAll.Click, AddressOf radioViewAll_Click
        AddHandler radioViewSelection.Click, AddressOf radioViewSelection_Click
        AddHandler lstDemand.Click, AddressOf lstDemand_Click
        AddHandler lstSource.Click, AddressOf lstSource_Click
        AddHandler lstExchangers.Click, AddressOf lstExchanger_Click
        ' Clicking a list item that changes the selection raises both Click and
        ' SelectedIndexChanged, so the same handler can run twice for one click.
        AddHandler lstDemand.SelectedIndexChanged, AddressOf lstDemand_Click
        AddHandler lstSource.SelectedIndexChanged, AddressOf lstSource_Click
        AddHandler lstExchangers.SelectedIndexChanged, AddressOf lstExchanger_Click
        AddHandler mobjController.ModuleInformationUpdated, AddressOf Controller_ModuleInformationUpdated
        ' RefreshForm takes no arguments, and VB relaxed delegate conversion lets it serve as the
        ' handler for this controller event.
        AddHandler mobjController.DeltaTUpdated, AddressOf RefreshForm
        AddHandler mobjController.DeltaTValidated, AddressOf UpdateInvalidTextbox
        AddHandler Me.Enter, AddressOf Form_Enter
        AddHandler cmdPrintPreview.Activate, AddressOf PrintPreview
        AddHandler Me.cboCursorLine.ComboBox.SelectedIndexChanged, AddressOf GuideLineOrientationChanged
        AddHandler cmdResetZoom.Activate, AddressOf ResetZoom
        AddHandler UcCoolDTMin.ComboBox1.SelectedIndexChanged, AddressOf DeltaTHXUnitChanged
    End Sub

    ''' <summary>
    ''' Every combo is cleared before it is filled, so repeated calls do not duplicate entries; the
    ''' items are display strings added in a fixed enum order.
    ''' </summary>
    Private Sub InitializeCombobox()
        'CURVES
        cboCurveType.Items.Clear()
        cboCurveType.Items.Add(Parser.CurveTypeToString(Parser.CurveType.Composite))
        cboCurveType.Items.Add(Parser.CurveTypeToString(Parser.CurveType.GrandComposite))
        cboCurveType.Items.Add(Parser.CurveTypeToString(Parser.CurveType.TargetHot))
        cboCurveType.Items.Add(Parser.CurveTypeToString(Parser.CurveType.TargetCold))

        AdjustDropDownWidth(cboCurveType)

        'CURSOR LINE
        cboCursorLine.Items.Clear()
        ' Only the curve type and case combos get AdjustDropDownWidth; this one keeps its default
        ' drop-down width.
        cboCursorLine.Items.Add(GuideLine.GuideLineOrientationToString(GuideLine.GuideLineOrientation.Vertical))
        cboCursorLine.Items.Add(GuideLine.GuideLineOrientationToString(GuideLine.GuideLineOrientation.Horizontal))
        cboCursorLine.Items.Add(GuideLine.GuideLineOrientationToString(GuideLine.GuideLineOrientation.Disabled))

        'CASE ANALYSED
        cboCaseAnalysed.Items.Clear()
        cboCaseAnalysed.Items.Add(Parser.CaseAnalysedToString(Parser.enumCaseAnalysed.BaseCase))
        cboCaseAnalysed.Items.Add(Parser.CaseAnalysedToString(Parser.enumCaseAnalysed.RemainingProblem))

        AdjustDropDownWidth(cboCaseAnalysed)
    End Sub

    ''' <summary>
    ''' Fills the unit combo with delta-temperature units and then locks it; RefreshForm briefly
    ''' unlocks it to set the selected unit.
    ''' </summary>
    Private Sub InitializeCboUnits()
        UnitsHelper.FeedUnitsToComboBox(Me.UcCoolDTMin.ComboBox1, DeltaTemperature.Unit.BaseUnit, 1, Nothing)
        UcCoolDTMin.ReadOnly = True
    End Sub

#End Region

#Region "Graph Initialization"
    ''' <summary>
    ''' Forwarding Enter to OnGotFocus makes GotFocus subscribers run when focus enters this control
    ''' or any child.
    ''' </summary>
    Private Sub Form_Enter(ByVal sender As Object, ByVal e As EventArgs)
        Me.OnGotFocus(e)
    End Sub
#End Region

#Region "Refresh Form"
    ''' <summary>
    ''' mboolIsLoading is held True for the whole refresh, and a call made while it is set returns
    ''' at once, so a refresh started by a control change during refresh does not nest.
    ''' </summary>
    Public Sub RefreshForm()

        If Me.IsDisposed Then Return
        If mboolIsLoading Then Return
        mboolIsLoading = True

        ' The super-target range values are shown with no decimals.
        tbDTMaximum.Text = UnitUtil.FormatNumber(mdecDTMaximum, 0, Nothing)
        tbDTMinimum.Text = UnitUtil.FormatNumber(mdecDTMinimum, 0, Nothing)
        tbDTSteps.Text = UnitUtil.FormatNumber(mdecDTSteps, 0, Nothing)

        If (mobjController Is Nothing) = False Then
            ' The unit control is unlocked only long enough to set its button text and selection
            ' to the default delta-temperature unit, then locked again.
            UcCoolDTMin.ReadOnly = False
            UcCoolDTMin.Button.Text = mobjController.DefaultUnits(enumUnitType.DeltaTemperature).Symbol
            UcCoolDTMin.ComboBox1.SelectedItem = mobjController.DefaultUnits(enumUnitType.DeltaTemperature)
            UcCoolDTMin.ReadOnly = True
            ' The global delta T is converted to the default delta-temperature unit and shown with
            ' one decimal.
            tbDTMin.Text = FormatNumber(mobjController.DeltaT.Value(mobjController.DefaultUnits(enumUnitType.DeltaTemperature)), 1, Nothing)
            lbDTMin.Enabled = mobjController.GlobalDeltaT
            UcCoolDTMin.Enabled = mobjController.GlobalDeltaT
            tbDTMin.Enabled = mobjController.GlobalDeltaT
            ' When delta T is not global, the box and its label are disabled and show
            ' Decimal.MaxValue instead of a real value. LinkPinchPointsInformation then shifts
            ' streams by their own TemperatureContribution.
            If mobjController.GlobalDeltaT = False Then tbDTMin.Text = FormatNumber(Decimal.MaxValue, 1, Nothing)

            ' Stream-only data has no remaining problem case, so that choice falls back to
            ' BaseCase; RefreshControlStatus also hides the case panel in this mode.
            If mobjController.IsStreamOnly = True And menumCaseAnalysed = Parser.enumCaseAnalysed.RemainingProblem Then menumCaseAnalysed = Parser.enumCaseAnalysed.BaseCase

            RenameContainerNameOccur()

            ' A new DllCanPinch replaces mobjCanPinch on every refresh. Its calculus always gets
            ' delta T in Celsius, whatever unit is displayed.
            mobjCanPinch = New GalviNor.Integration.Framework.HeatExchange.PinchI.CanPinch.DllCanPinch( _
                mobjController.IsStreamOnly)
            mobjCanPinch.Calculus(mobjController.DeltaT.Value(DeltaTemperature.Unit.Celsius), mobjController.GlobalDeltaT, marrStreams)
        End If


        ' Labels, pinch info and the chart are updated before RefreshControlStatus, which then
        ' sets panel visibility for the chart being shown.
        UpdateFormLabels()
        RefreshCanPinchInfo()
        ShowGraph()

        RefreshControlStatus()

        mboolIsLoading = False
    End Sub

    ''' <summary>
    ''' Rebuilds the exchanger and stream arrays, then runs the controller's own DllCanPinch
    ''' calculus on marrStreams, separate from the mobjCanPinch instance RefreshForm builds.
    ''' </summary>
    Private Sub RefreshCanPinchInfo()
        If mobjController Is Nothing Then Return

        Dim boolError As Boolean = False
        UpdateExchangersAndStreams()
        mobjController.DllCanPinchCalculus(marrStreams)
        ' Utilities are rounded to two decimals before the test. A minimum of 0.004 rounds to 0.00
        ' and falls to the Else branch, as does any negative value.
        If Math.Round(mobjController.DllCanPinch.MinimumHotUtility, 2) > 0 Then
        Else
            boolError = True
        End If
        If Math.Round(mobjController.DllCanPinch.MinimumColdUtility, 2) > 0 Then
        Else
            boolError = True
        End If
    End Sub

    ''' <summary>
    ''' Exits before the window handle exists; after that it only sets visibility, enabled state and
    ''' texts, and never recomputes data.
    ''' </summary>
    Private Sub RefreshControlStatus()
        If Not Me.IsHandleCreated Then Return

        ' The legend and cursor-line combo belong to the composite curve only. The delta T range
        ' panel shows only for the two target curves, whose data depends on that range.
        Select Case menumSelectedGraphic
            Case GalviNor.Integration.Framework.BaseFramework.Parser.CurveType.Composite
                panelLegend.Visible = True
                PanelDomainInterval.Visible = False

                ' The source/demand panel appears only in full screen; screen size values other
                ' than Normal and FullScreen leave it as it was.
                Select Case menumScreenSize
                    Case enumScreenSize.Normal
                        PanelSourceDemand.Visible = False
                    Case enumScreenSize.FullScreen
                        PanelSourceDemand.Visible = True
                        ' The view radio captions follow the selected tab, naming exchangers on
                        ' the exchanger tab and streams on any other tab.
                        If TabSelector.SelectedIndex = GetExchangerTabIndex() Then
                            radioViewSelection.Text = ResourcesUtil.GetString(STR_VIEW_SELECTED_EXCHANGER)
                            radioViewAll.Text = ResourcesUtil.GetString(STR_VIEW_ALL_EXCHANGERS)
                        Else
                            radioViewSelection.Text = ResourcesUtil.GetString(STR_VIEW_SELECTED_STREAMS)
                            radioViewAll.Text = ResourcesUtil.GetString(STR_VIEW_ALL_STREAMS)
                        End If
                End Select

                cboCursorLine.Enabled = True

            Case GalviNor.Integration.Framework.BaseFramework.Parser.CurveType.GrandComposite
                panelLegend.Visible = False
                PanelDomainInterval.Visible = False
                PanelSourceDemand.Visible = False
                cboCursorLine.Enabled = False

            Case GalviNor.Integration.Framework.BaseFramework.Parser.CurveType.TargetCold
                panelLegend.Visible = False
                PanelDomainInterval.Visible = True
                PanelSourceDemand.Visible = False
                cboCursorLine.Enabled = False

            Case GalviNor.Integration.Framework.BaseFramework.Parser.CurveType.TargetHot
                panelLegend.Visible = False
                PanelDomainInterval.Visible = True
                PanelSourceDemand.Visible = False
                cboCursorLine.Enabled = False
        End Select

        ' Reset zoom is enabled only while the chart for the selected curve type is zoomed.
        If (mobjGraphs Is Nothing) = False Then
            If mobjGraphs.IsGraphZoomed(menumSelectedGraphic) = True Then
                cmdResetZoom.Enabled = True
            Else
                cmdResetZoom.Enabled = False
            End If
        End If

        Select Case menumScreenSize
            Case enumScreenSize.FullScreen
                PanelDTMin.Visible = True         ' delta T min
                ToolBar1.Visible = True                ' Tool bar
            Case enumScreenSize.Normal
                PanelDTMin.Visible = False
                ToolBar1.Visible = False
        End Select

        ' With no streams, all four charts are hidden and the "not available" label is centred in
        ' PanelGraph.
        If marrStreams Is Nothing OrElse marrStreams.Count <= 0 Then
            lbCurveNotAvailable.Location = UtilModule.CalculateCenterPosition(lbCurveNotAvailable.Size, PanelGraph.Size)
            lbCurveNotAvailable.Visible = True
            If (mobjGraphs Is Nothing) = False Then
                mobjGraphs.Item(GalviNor.Integration.Framework.BaseFramework.Parser.CurveType.Composite).Chart.Visible = False
                mobjGraphs.Item(GalviNor.Integration.Framework.BaseFramework.Parser.CurveType.GrandComposite).Chart.Visible = False
                mobjGraphs.Item(GalviNor.Integration.Framework.BaseFramework.Parser.CurveType.TargetCold).Chart.Visible = False
                mobjGraphs.Item(GalviNor.Integration.Framework.BaseFramework.Parser.CurveType.TargetHot).Chart.Visible = False
            End If
        Else
            lbCurveNotAvailable.Visible = False
        End If

        If (mobjController Is Nothing) = False Then
            If mobjController.IsStreamOnly Then
                PanelCaseAnalysed.Visible = False    ' Case analyse
                PanelCurveType.Visible = True    ' Curve Type
                ' The exchanger tab is removed in stream-only mode and re-added from mtabExchanger
                ' otherwise; TabPages.Add appends, so a re-added tab goes to the end.
                If TabSelector.TabPages.Contains(mtabExchanger) Then TabSelector.TabPages.Remove(mtabExchanger)
            Else
                PanelCaseAnalysed.Visible = True    ' Case analyse
                PanelCurveType.Visible = True     ' Curve Type
                If TabSelector.TabPages.Contains(mtabExchanger) = False Then TabSelector.TabPages.Add(mtabExchanger)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets the view to all streams and rebuilds the source and demand lists together with
    ''' marrCompositeCurveInfo_Stream.
    ''' </summary>
    Private Sub RefreshSourceAndDemandLists()
        If (marrStreams Is Nothing) Then Return

        Me.Cursor = Cursors.WaitCursor

        ' The radio changes are made while mboolIsLoading is True.
        mboolIsLoading = True
        radioViewAll.Checked = True
        radioViewSelection.Enabled = False
        mboolIsLoading = False

        lstDemand.Items.Clear()
        lstSource.Items.Clear()
        Dim intIndex As Integer = -1
        Dim objStream As ProcessStream
        marrCompositeCurveInfo_Stream = New List(Of structCompositeCurveStreamInfo)
        Dim boolUnMatched As Boolean
        If marrStreams.Count > 0 Then
            boolUnMatched = True
            ' marrStreams is sorted in place, so its order changes for every other user of the
            ' list.
            marrStreams.Sort()
            For Each objStream In marrStreams
                ' boolUnMatched is set again for each stream. It is False only for an effluent
                ' stream when unmatched effluent is not included.
                If Not objStream.IsEffluent Or rbIncludeUnmatchedEffluent.Checked = True Then
                    boolUnMatched = True
                ElseIf objStream.IsEffluent And rbIncludeUnmatchedEffluent.Checked = False Then
                    boolUnMatched = False
                End If
                ' Utility streams are never listed. Hot streams go to the source list and cold
                ' streams to the demand list.
                If Not objStream.IsUtility And boolUnMatched Then
                    If objStream.IsHotStream = True Then
                        intIndex = lstSource.Items.Add(objStream.Name)
                    Else
                        intIndex = lstDemand.Items.Add(objStream.Name)
                    End If
                End If
                ' Every stream gets an info entry, including streams that are not shown in either
                ' list.
                marrCompositeCurveInfo_Stream.Add(New structCompositeCurveStreamInfo(objStream, intIndex))
            Next
        End If

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Each exchanger adds two info entries, hot stream then cold stream, and both carry the
    ''' exchanger's own index in lstExchangers.
    ''' </summary>
    Private Sub RefreshExchangersList()
        If (marrExchangers Is Nothing) Then Return

        Dim structExchanger As structExchangerDiagnosis
        Dim intIndex As Integer = -1
        Dim objStream As ProcessStream = Nothing
        Me.Cursor = Cursors.WaitCursor
        marrCompositeCurveInfo_Exchanger = New List(Of structCompositeCurveStreamInfo)
        lstExchangers.Items.Clear()
        For Each structExchanger In marrExchangers
            intIndex = lstExchangers.Items.Add(structExchanger.Name)
            ' The stream is looked up by exchanger name and stream name. An entry whose stream is
            ' Nothing is skipped later by LinkPinchPointsInformation.
            objStream = marrStreams.Find(structExchanger.Name, structExchanger.HotStreamName)
            marrCompositeCurveInfo_Exchanger.Add(New structCompositeCurveStreamInfo(objStream, intIndex))

            objStream = marrStreams.Find(structExchanger.Name, structExchanger.ColdStreamName)
            marrCompositeCurveInfo_Exchanger.Add(New structCompositeCurveStreamInfo(objStream, intIndex))
        Next
        Me.Cursor = Cursors.Default
    End Sub


#End Region

#Region "Streams & Exchanger Info"
    ''' <summary>
    ''' Gives each stream entry, and each exchanger entry when exchangers exist, every composite
    ''' pinch point whose Courbe2Y lies inside that stream's temperature span, ends included.
    ''' </summary>
    Public Sub LinkPinchPointsInformation()
        Dim tempi As Temperature
        Dim tempf As Temperature
        ' Linking Streams
        For Each structStreamInfo As structCompositeCurveStreamInfo In marrCompositeCurveInfo_Stream
            ' Verify if corresponding stream is not affecter by utility temperature (GlobalDeltaT = false and corresponding stream temperature contribution <> -1)
            If (structStreamInfo.Stream Is Nothing) = False Then
                ' The list is cleared first so that linking again does not duplicate pinch points.
                structStreamInfo.PinchPoints.Clear()
                For Each ppHot As PinchPoint.PinchPoint In marrCompositeCurvePinchPoints
                    ' The temperatures are rebuilt for each pinch point because the shift below
                    ' reassigns tempi and tempf; without this, the shifts would pile up across
                    ' pinch points.
                    tempi = New Temperature(structStreamInfo.Stream.InitialTemperature)
                    tempf = New Temperature(structStreamInfo.Stream.FinalTemperature)
                    If structStreamInfo.Stream.IsHotStream Then
                        ' Without a global delta T, hot streams are shifted down by their own
                        ' contribution. For example, 150 to 60 with a contribution of 5 becomes
                        ' 145 to 55, so a pinch at 140 or at 55 matches and one at 148 does not.
                        If mobjController.GlobalDeltaT = False AndAlso UnitUtil.IsValidNumber(structStreamInfo.Stream.TemperatureContribution) Then
                            tempi = tempi.Substract(structStreamInfo.Stream.TemperatureContribution)
                            tempf = tempf.Substract(structStreamInfo.Stream.TemperatureContribution)
                        End If
                        ' Hot streams cool from initial to final temperature, so the test is final
                        ' <= Courbe2Y <= initial.
                        If tempf <= ppHot.Courbe2Y And tempi >= ppHot.Courbe2Y Then
                            structStreamInfo.PinchPoints.Add(ppHot)
                        End If
                    Else
                        If mobjController.GlobalDeltaT = False AndAlso UnitUtil.IsValidNumber(structStreamInfo.Stream.TemperatureContribution) Then
                            tempi = tempi.Add(structStreamInfo.Stream.TemperatureContribution)
                            tempf = tempf.Add(structStreamInfo.Stream.TemperatureContribution)
                        End If
                        ' Cold streams heat from initial to final temperature, so the test is
                        ' reversed. Their shift is upward: 40 to 90 with a contribution of 5
                        ' becomes 45 to 95.
                        If tempi <= ppHot.Courbe2Y And tempf >= ppHot.Courbe2Y Then
                            structStreamInfo.PinchPoints.Add(ppHot)
                        End If
                    End If
                Next
            End If
        Next structStreamInfo

        ' Linking Exchangers
        If mobjController.IsStreamOnly = False Then
            ' This loop repeats the stream logic for exchanger entries and runs only when the data
            ' is not stream-only.
            For Each structExchangerInfo As structCompositeCurveStreamInfo In marrCompositeCurveInfo_Exchanger
                If (structExchangerInfo.Stream Is Nothing) = False Then
                    structExchangerInfo.PinchPoints.Clear()
                    For Each ppHot As PinchPoint.PinchPoint In marrCompositeCurvePinchPoints
                        tempi = New Temperature(structExchangerInfo.Stream.InitialTemperature)
                        tempf = New Temperature(structExchangerInfo.Stream.FinalTemperature)
                        If structExchangerInfo.Stream.IsHotStream Then
                            If mobjController.GlobalDeltaT = False AndAlso UnitUtil.IsValidNumber(structExchangerInfo.Stream.TemperatureContribution) Then
                                tempi = tempi.Substract(structExchangerInfo.Stream.TemperatureContribution)
                                tempf = tempf.Substract(structExchangerInfo.Stream.TemperatureContribution)
                            End If
                            If tempf <= ppHot.Courbe2Y And tempi >= ppHot.Courbe2Y Then
                                structExchangerInfo.PinchPoints.Add(ppHot)
                            End If
                        Else
                            If mobjController.GlobalDeltaT = False AndAlso UnitUtil.IsValidNumber(structExchangerInfo.Stream.TemperatureContribution) Then
                                tempi = tempi.Add(structExchangerInfo.Stream.TemperatureContribution)
                                tempf = tempf.Add(structExchangerInfo.Stream.TemperatureContribution)
                            End If
                            If tempi <= ppHot.Courbe2Y And tempf >= ppHot.Courbe2Y Then
                                structExchangerInfo.PinchPoints.Add(ppHot)
                            End If
                        End If
                    Next
                End If
            Next structExchangerInfo
        End If
    End Sub
#End Region

#Region "Affichage des courbes"

#Region "Courbe Composite"
    ''' <summary>
    ''' Draws the composite curve. If the controller returns no pinch points, it restores the cursor
    ''' and returns without feeding the chart.
    ''' </summary>
    Private Sub AffichageCourbe1()
        Dim booldeltaT0 As Boolean = False

        If marrStreams Is Nothing Then Return
        Me.Cursor = Cursors.WaitCursor

        If marrStreams.Count > 0 Then
            Dim colPinchPoints As PinchPointCollection = mobjController.GeneratePinchPoints(marrStreams)
            If colPinchPoints Is Nothing OrElse _
                    colPinchPoints.Count = 0 Then Me.Cursor = Cursors.Default : Return

            ' Copies the CanPinch temperatures before a new local DllCanPinch runs its own
            ' calculus.
            mobjController.CopyCanPinchTemperature()

            Dim objCanPinch As New GalviNor.Integration.Framework.HeatExchange.PinchI.CanPinch.DllCanPinch( _
                mobjController.IsStreamOnly)

            Select Case menumCaseAnalysed
                Case Parser.enumCaseAnalysed.BaseCase

                    objCanPinch.Calculus(mobjController.DeltaT.Value(DeltaTemperature.Unit.Celsius), mobjController.GlobalDeltaT, marrStreams)
                Case Parser.enumCaseAnalysed.RemainingProblem
                    objCanPinch.Calculus(mobjController.DeltaT.Value(DeltaTemperature.Unit.Celsius), mobjController.GlobalDeltaT, marrStreams)
            End Select

            ' A minimum cold utility at or below -1 sets the delta T zero flag. For example, -1
            ' sets it and -0.5 does not.
            If objCanPinch.MinimumColdUtility <= Decimal.MinusOne Then booldeltaT0 = True

            ' The chart receives the pinch points together with the hot and cold pinch
            ' temperatures computed just above.
            FeedCourbeCCInfo(colPinchPoints, objCanPinch.HotPinchTemperature, objCanPinch.ColdPinchTemperature, _
                booldeltaT0)
        End If
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region "Courbe Grande Composite"
    ''' <summary>
    ''' Draws the grand composite curve, passing the controller's pinch points to FeedCourbeGCCInfo
    ''' exactly as returned.
    ''' </summary>
    Private Sub AffichageCourbe2()

        If marrStreams Is Nothing Then Return

        Me.Cursor = Cursors.WaitCursor
        If marrStreams.Count > 0 Then
            Dim colPinchPoints As PinchPointCollection = mobjController.GeneratePinchPoints(marrStreams)
            FeedCourbeGCCInfo(colPinchPoints)
        End If
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region "Courbe Cible minimum chauds (Super Cible Minimum Chauds)"
    ''' <summary>
    ''' Builds the target hot curve over the range mdecDTMinimum to mdecDTMaximum with mdecDTSteps,
    ''' the same fields RefreshForm shows in the range boxes.
    ''' </summary>
    Private Sub AffichageCourbe3()

        If marrStreams Is Nothing Then Return

        Me.Cursor = Cursors.WaitCursor

        If marrStreams.Count > 0 Then
            Dim colPinchPoints As PinchPointCollection = mobjController.GenerateSuperTargetHotPinchPoints( _
                marrStreams, mdecDTMinimum, mdecDTMaximum, mdecDTSteps)
            FeedCourbeTargetHotInfo(colPinchPoints)

        End If
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region " Courbe Cible minimum Froid (Super Cible Minimum froids) "
    ''' <summary>
    ''' Builds the target cold curve in the same way as the hot one, over the same delta T range and
    ''' step fields.
    ''' </summary>
    Private Sub AffichageCourbe4()

        If marrStreams Is Nothing Then Return


        Me.Cursor = Cursors.WaitCursor

        If marrStreams.Count > 0 Then
            Dim colPinchPoints As PinchPointCollection = mobjController.GenerateSuperTargetColdPinchPoints( _
                marrStreams, mdecDTMinimum, mdecDTMaximum, mdecDTSteps)
            FeedCourbeTargetColdInfo(colPinchPoints)
        End If
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#End Region
End Class
End Namespace
