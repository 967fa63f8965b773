' Builds and refreshes a curve-viewing control for a heat exchange network, with one chart each
' for composite, grand composite, hot target and cold target curves. The public constructor stores
' screen size and unit manager, hooks the four charts, binds the network through UpdateNetwork and
' fills the combo boxes; the private copy constructor reuses it and then copies the per-instance
' settings. RefreshForm recomputes the DllCanPinch result, redraws and adjusts panel visibility,
' using _IsLoading as a re-entry flag. Two list builders, one for streams-only analysis and one
' per exchanger, rebuild _CompositeCurveInfo together with the source and demand lists, reading
' the shared _Network, _Streams and _Exchangers state.
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Drawing

Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util
Imports GalviNor.Util.Collections
Imports GalviNor.Units
Imports GalviNor.Util.UtilModule

Namespace HeatExchange.PinchII.NetworkForm
Partial Public Class ExchangerCurves
    Inherits System.Windows.Forms.UserControl
    Implements ICloneable


    ''' <summary>
    ''' Screen size and unit manager are stored first because InitializeGraphs and the text boxes
    ''' read them. UpdateNetwork comes after InitializeGraphs since it ends in ShowGraph, which
    ''' needs the hooked charts.
    ''' </summary>
    Public Sub New(ByVal Network As ANetwork, ByVal ScreenSize As enumScreenSize, ByVal unitManager As PinchIIUnitManager)
        Me.New()
        Me._ScreenSize = ScreenSize
        Me._UnitManager = unitManager

        If Me._UnitManager IsNot Nothing Then
            ' The delta T range is shown in the manager's default delta-temperature unit; with no
            ' unit manager the text boxes keep their existing text.
            tbDTMaximum.Text = FormatNumber(Me._DeltaTMaximum.Value(Me._UnitManager.DefaultDeltaTemperatureUnit))
            tbDTMinimum.Text = FormatNumber(Me._DeltaTMinimum.Value(Me._UnitManager.DefaultDeltaTemperatureUnit))
        End If

        Me.InitializeGraphs()

        ' A Nothing network is ignored by UpdateNetwork, so the control then stays unbound.
        UpdateNetwork(Network)

        ' The effluent option is shown only when the targeting tool includes effluent, but it is
        ' checked in every case, so the list builders include unmatched effluent by default.
        If Network IsNot Nothing AndAlso Network.TargetingTool IsNot Nothing Then
            rbIncludeUnmatchedEffluent.Visible = Network.TargetingTool.IncludeEffluent
            rbIncludeUnmatchedEffluent.Checked = True

        End If

        Me.InitializeCombobox()

        ' An empty stream collection after binding still selects the composite view.
        If Me._Streams.Count <= 0 Then
            Me.ShowGraph(Parser.CurveType.Composite)
        End If
       
        Me.RenameContainerNameOccur()

        ' This follows InitializeCombobox because that method clears and refills the items this
        ' value is picked from.
        cboCursorLine.ComboBox.SelectedItem = GuideLine.GuideLineOrientationToString(GuideLine.GuideLineOrientation.Vertical)

    End Sub

    ''' <summary>
    ''' Copy constructor used for cloning: it runs the public constructor with the same network,
    ''' screen size and unit manager, so charts and combos are rebuilt, then overwrites the
    ''' per-instance settings.
    ''' </summary>
    Private Sub New(ByVal Copie As ExchangerCurves)
        Me.New(Copie._Network, Copie._ScreenSize, Copie._UnitManager)


        ' Clone returns Object, hence the CType; the copy gets its own DeltaTemperature instances
        ' rather than sharing the source's.
        Me._DeltaTMaximum = CType(Copie._DeltaTMaximum.Clone, DeltaTemperature)
        Me._DeltaTMinimum = CType(Copie._DeltaTMinimum.Clone, DeltaTemperature)

        Me.SetIncludeEffluent(Copie.GetIncludeEffluent)
        ' A streams-only analysis has no exchanger view, so that tab is dropped; the Contains test
        ' keeps Remove from running on an absent page.
        If TargetingTool.GetAnalysisType(Copie._Network) = InputDataFormatUtil.InputDataFormat.StreamsOnly Then
            If Me.TabSelector.TabPages.Contains(Me._TabExchanger) Then
                Me.TabSelector.TabPages.Remove(Me._TabExchanger)
            End If
        End If
     
        ' Both the field and the combo selection are copied so the clone opens on the same curve
        ' type.
        Me._TypeSelectedGraphic = Copie._TypeSelectedGraphic
        Me.cboCurveType.SelectedItem = Parser.CurveTypeToString(Copie._TypeSelectedGraphic)

    End Sub

    ''' <summary>
    ''' Any equipment change rebuilds the exchanger and stream data before redrawing, so the graph
    ''' never draws stale lists.
    ''' </summary>
    Private Sub HandleModelChanged(ByVal sender As Object, ByVal e As EquipmentChangedEventArgs)
        UpdateExchangersAndStreams()
        ShowGraph()
    End Sub

    ''' <summary>
    ''' Rebinding to an equal network exits early, avoiding a second rebuild and a duplicate handler
    ''' attachment. Handlers are detached while _Network still points at the old network, and
    ''' re-attached only once the lists and graph reflect the new one.
    ''' </summary>
    Private Sub UpdateNetwork(ByVal newNetwork As ANetwork)

        If newNetwork IsNot Nothing Then
            If newNetwork.Equals(Me._Network) Then Exit Sub
            RemoveEventHandlers()
            Me._Network = newNetwork
            ' For design networks the curve-type panel is also moved into the place of the hidden
            ' case-analysed panel.
            If TypeOf Me._Network Is Model.ADesignNetwork Then

                Label3.Visible = False
                Me.cboCaseAnalysed.Visible = False
                Me.PanelCaseAnalysed.Visible = False
                Me.PanelCurveType.Location = PanelCaseAnalysed.Location

            Else
                Label3.Visible = False
                Me.cboCaseAnalysed.Visible = False
                Me.PanelCaseAnalysed.Visible = False

            End If

            Me.UpdateExchangersAndStreams()
            Me.ShowGraph()
            AddEventHandlers()
        End If

    End Sub

    ''' <summary>
    ''' Creates a new graph wrapper and hooks one chart per curve type into PanelGraph, each keyed
    ''' by its curve type and hidden until ShowGraph makes the selected one visible.
    ''' </summary>
    Private Sub InitializeGraphs()

        Dim location As Point = New Point(0, 0)
        Dim DragBoxFromMouseDown As Point = New Point(0, 0)
        Dim size As Size = New Size(750, 430)
        Dim FromDragMax As Size = New Size(750, 430)
        Dim isFullScreen As Boolean

        Select Case Me._ScreenSize

            Case enumScreenSize.FullScreen
                isFullScreen = True
            Case Else
                isFullScreen = False

        End Select
        Me._GraphWrapper = New XYGraphsWrapper()


        Me._GraphWrapper.HookToContainer(PanelGraph, GRAPH_1, Parser.CurveType.Composite)
        Me._GraphWrapper(Parser.CurveType.Composite).Chart.Visible = False
        Me._GraphWrapper.HookToContainer(PanelGraph, GRAPH_2, Parser.CurveType.GrandComposite)
        Me._GraphWrapper(Parser.CurveType.GrandComposite).Chart.Visible = False
        Me._GraphWrapper.HookToContainer(PanelGraph, GRAPH_3, Parser.CurveType.TargetHot)
        Me._GraphWrapper(Parser.CurveType.TargetHot).Chart.Visible = False
        Me._GraphWrapper.HookToContainer(PanelGraph, GRAPH_4, Parser.CurveType.TargetCold)
        Me._GraphWrapper(Parser.CurveType.TargetCold).Chart.Visible = False

    End Sub

    ''' <summary>
    ''' Both menu captions come from the localized resources, and each item is wired to its own
    ''' handler.
    ''' </summary>
    Private Sub InitializeContextMenu()
        ContextMenu = New ContextMenu()
        Dim t As MenuItem
        t = New MenuItem(ResourcesUtil.GetString(STR_SAVE_AS), New EventHandler(AddressOf OnMenuSaveAsClick))
        ContextMenu.MenuItems.Add(t)
        t = New MenuItem(ResourcesUtil.GetString(STR_COPY), New EventHandler(AddressOf OnMenuCopy))
        ContextMenu.MenuItems.Add(t)

    End Sub

    ''' <summary>
    ''' Combo items are the display strings from the Parser and GuideLine converters, so later
    ''' selections must use the same converters to match. The case combo holds only the base case
    ''' and stays hidden.
    ''' </summary>
    Private Sub InitializeCombobox()

        cboCurveType.Items.Clear()
        cboCurveType.Items.Add(Parser.CurveTypeToString(Parser.CurveType.Composite))
        cboCurveType.Items.Add(Parser.CurveTypeToString(Parser.CurveType.GrandComposite))
        cboCurveType.Items.Add(Parser.CurveTypeToString(Parser.CurveType.TargetHot))
        cboCurveType.Items.Add(Parser.CurveTypeToString(Parser.CurveType.TargetCold))
        cboCurveType.SelectedItem = Parser.CurveTypeToString(Parser.CurveType.Composite)
        UtilModule.AdjustDropDownWidth(Me.cboCurveType)

        cboCursorLine.Items.Clear()
        cboCursorLine.Items.Add(GuideLine.GuideLineOrientationToString(GuideLine.GuideLineOrientation.Vertical))
        cboCursorLine.Items.Add(GuideLine.GuideLineOrientationToString(GuideLine.GuideLineOrientation.Horizontal))
        cboCursorLine.Items.Add(GuideLine.GuideLineOrientationToString(GuideLine.GuideLineOrientation.Disabled))


        cboCaseAnalysed.Items.Clear()
        cboCaseAnalysed.Items.Add(Parser.CaseAnalysedToString(Parser.enumCaseAnalysed.BaseCase))
        cboCaseAnalysed.Visible = False
        cboCaseAnalysed.SelectedItem = Parser.CaseAnalysedToString(Parser.enumCaseAnalysed.BaseCase)
        UtilModule.AdjustDropDownWidth(Me.cboCaseAnalysed)
    End Sub

    ''' <summary>
    ''' The unit list starts from the manager's default delta-temperature unit, or the base unit
    ''' without a manager; the control is then locked read-only.
    ''' </summary>
    Private Sub InitializeCboUnits()

        If Me._UnitManager Is Nothing Then

            BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolDTMin.ComboBox1, DeltaTemperature.Unit.BaseUnit, 1)

        Else
            BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolDTMin.ComboBox1, Me._UnitManager.DefaultDeltaTemperatureUnit, 1)


        End If


        UcCoolDTMin.ReadOnly = True
    End Sub

    ''' <summary>
    ''' Event handlers are removed before anything else, whatever the disposing flag is, and the
    ''' Finally block guarantees the base Dispose runs even if cleanup throws.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            RemoveEventHandlers()
            If disposing AndAlso (Not Me.components Is Nothing) Then
                components.Dispose()
                ' Collections are emptied before the references are dropped, so any other holder
                ' of the same collection objects also sees them cleared.
                If Me._Streams IsNot Nothing Then
                    Me._Streams.Clear()
                End If
                If Me._Exchangers IsNot Nothing Then
                    Me._Exchangers.Clear()
                End If
                If Me._CompositeCurveInfo IsNot Nothing Then
                    Me._CompositeCurveInfo.Clear()
                End If
                If Me._CompositeCurvePoints IsNot Nothing Then
                    Me._CompositeCurvePoints.Clear()
                End If
                Me._Streams = Nothing
                Me._Exchangers = Nothing
                Me._CompositeCurveInfo = Nothing
                Me._CompositeCurvePoints = Nothing
                Me._DTUnit = Nothing
                Me._DeltaTMaximum = Nothing
                Me._DeltaTMinimum = Nothing
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns at once on a disposed control or while _IsLoading is set, so control events raised
    ''' during the update cannot start a nested refresh. Order: text boxes, DT min, pinch
    ''' calculation, labels, lists, graph, then control visibility.
    ''' </summary>
    Public Sub RefreshForm()


        If Me.IsDisposed Then
            Exit Sub
        End If
        If Me._IsLoading Then
            Exit Sub
        End If
        Me._IsLoading = True
        ' Values fall back to the base delta-temperature unit when no unit manager is set.
        Dim CurUnit As DeltaTemperature.Unit = DeltaTemperature.Unit.BaseUnit
        If Me._UnitManager IsNot Nothing Then
            CurUnit = Me._UnitManager.DefaultDeltaTemperatureUnit
        End If

        tbDTMaximum.Text = FormatNumber(Me._DeltaTMaximum.Value(CurUnit))
        tbDTMinimum.Text = FormatNumber(Me._DeltaTMinimum.Value(CurUnit))
        tbDTSteps.Text = Me._DeltaTSteps.ToString

        If Me._Network IsNot Nothing Then
            ' ReadOnly is lifted only long enough to set the unit symbol and selection, then
            ' restored.
            UcCoolDTMin.ReadOnly = False
            UcCoolDTMin.Button.Text = CurUnit.Symbol
            UcCoolDTMin.ComboBox1.SelectedItem = CurUnit
            UcCoolDTMin.ReadOnly = True


            ' The network's global DT min is shown with one decimal place in the current unit.
            tbDTMin.Text = FormatNumber(Me._Network.GlobalDt.Value(CurUnit), 1)
            lbDTMin.Enabled = True
            UcCoolDTMin.Enabled = True
            tbDTMin.Enabled = True


            RenameContainerNameOccur()

            ' A fresh DllCanPinch is calculated on each refresh from the global DT, the current
            ' streams and whether DT min is an individual contribution per stream.
            Me._CanPinch = New DllCanPinch(False)
            Me._CanPinch.Calculus(Me._Network.GlobalDt, Me._Streams, Me._Network.DTMinType = DTMinType.IndividualContribution)
        End If

        UpdateFormLabels()
        RefreshCanPinchInfo()

        ShowGraph()

        RefreshControlStatus()

        Me._IsLoading = False
    End Sub

    ''' <summary>
    ''' Only a bound network triggers the exchanger and stream rebuild.
    ''' </summary>
    Private Sub RefreshCanPinchInfo()


        If Me._Network Is Nothing Then Exit Sub

        Dim needRecalculus As Boolean = False

        UpdateExchangersAndStreams()


    End Sub

    ''' <summary>
    ''' Needs a created window handle; otherwise it returns without changes. It sets panels for the
    ''' selected curve type, then the zoom button, screen-size controls, the empty-data notice and
    ''' the exchanger tab.
    ''' </summary>
    Private Sub RefreshControlStatus()

        If Not Me.IsHandleCreated Then Exit Sub



        Select Case _TypeSelectedGraphic

            Case Parser.CurveType.Composite

                panelLegend.Visible = True

                panelCold.Visible = True

                panelHot.Visible = True

                Label24.Visible = True

                Label25.Visible = True

                Label26.Visible = True
                Panel1.Visible = True
                Panel2.Visible = True
                PanelSourceDemand.Visible = True

                PanelDomainInterval.Visible = False

                ' In the composite view the source/demand panel appears only in full screen, and
                ' preview also hides Panel2.
                Select Case _ScreenSize

                    Case enumScreenSize.Normal

                        PanelSourceDemand.Visible = False


                    Case enumScreenSize.FullScreen
                        PanelSourceDemand.Visible = True

                        ' The radio captions follow the active tab: exchanger wording when the
                        ' exchanger tab is selected, stream wording otherwise.
                        If Me.TabSelector.SelectedIndex = Me.GetExchangerTabIndex Then
                            Me.radioViewSelection.Text = ResourcesUtil.GetString(STR_VIEW_SELECTED_EXCHANGER)
                            Me.radioViewAll.Text = ResourcesUtil.GetString(STR_VIEW_ALL_EXCHANGERS)

                        Else
                            Me.radioViewSelection.Text = ResourcesUtil.GetString(STR_VIEW_SELECTED_STREAMS)
                            Me.radioViewAll.Text = ResourcesUtil.GetString(STR_VIEW_ALL_STREAMS)
                        End If


                    Case enumScreenSize.Preview
                        Panel2.Visible = False
                        PanelSourceDemand.Visible = False

                End Select

                Me.cboCursorLine.Enabled = True


            ' Only the composite view keeps the cursor-line selector enabled; here the hot and
            ' cold legends are hidden as well.
            Case Parser.CurveType.GrandComposite

                panelLegend.Visible = True

                panelCold.Visible = False

                panelHot.Visible = False

                Label24.Visible = False

                Label25.Visible = False

                Label26.Visible = False
                Panel1.Visible = False

                PanelDomainInterval.Visible = False

                PanelSourceDemand.Visible = False
                Me.cboCursorLine.Enabled = False

            ' Both target views swap the legend for the domain interval panel.
            Case Parser.CurveType.TargetCold

                panelLegend.Visible = False

                PanelDomainInterval.Visible = True


                PanelSourceDemand.Visible = False
                Me.cboCursorLine.Enabled = False

            Case Parser.CurveType.TargetHot
                panelLegend.Visible = False

                PanelDomainInterval.Visible = True

                PanelSourceDemand.Visible = False

                Me.cboCursorLine.Enabled = False


        End Select


        ' Reset zoom is enabled only while the currently selected curve is zoomed.
        If Me._GraphWrapper IsNot Nothing Then
            If Me._GraphWrapper.IsGraphZoomed(_TypeSelectedGraphic) Then
                Me.cmdResetZoom.Enabled = True

            Else
                Me.cmdResetZoom.Enabled = False

            End If

        End If

        ' Full screen shows the DT min panel and toolbar and hides the full-screen buttons; Normal
        ' does the reverse; Preview leaves them as they are.
        Select Case Me._ScreenSize


            Case enumScreenSize.FullScreen
                Me.PanelDTMin.Visible = True
                Me.ToolBar1.Visible = True
                cmdFullScreen1.Visible = False
                cmdFullScreen2.Visible = False

            Case enumScreenSize.Normal
                Me.PanelDTMin.Visible = False
                Me.ToolBar1.Visible = False

                cmdFullScreen1.Visible = True
                cmdFullScreen2.Visible = True

        End Select

        ' With no streams the centred notice is shown and all four charts are hidden, overriding
        ' whatever ShowGraph made visible.
        If Me._Streams Is Nothing OrElse Not (Me._Streams.Count > 0) Then
            'No streams defined, do not show graphics
            Me.lbCurveNotAvailable.Location = UtilModule.CalculateCenterPosition(Me.lbCurveNotAvailable.Size, Me.PanelGraph.Size)
            Me.lbCurveNotAvailable.Visible = True
            If Not Me._GraphWrapper Is Nothing Then
                Me._GraphWrapper(Parser.CurveType.Composite).Chart.Visible = False
                Me._GraphWrapper(Parser.CurveType.GrandComposite).Chart.Visible = False
                Me._GraphWrapper(Parser.CurveType.TargetCold).Chart.Visible = False
                Me._GraphWrapper(Parser.CurveType.TargetHot).Chart.Visible = False
            End If
        Else
            Me.lbCurveNotAvailable.Visible = False

        End If

        If Me._Network IsNot Nothing Then
            Me.PanelCaseAnalysed.Visible = True

            Me.PanelCurveType.Visible = True
            ' Only a heat-exchanger analysis re-adds the exchanger tab; other analysis types leave
            ' the tab list as it is.
            If TargetingTool.GetAnalysisType(Me._Network) = InputDataFormatUtil.InputDataFormat.HeatExchangers Then
                If Not Me.TabSelector.TabPages.Contains(Me._TabExchanger) Then
                    Me.TabSelector.TabPages.Add(Me._TabExchanger)
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Streams-only list builder: drops the exchanger tab, forces the View All option and rebuilds
    ''' _CompositeCurveInfo from the targeting tool's filtered GUID list. _IsLoading is raised only
    ''' around the radio-button changes.
    ''' </summary>
    Private Sub RefreshSourceAndDemandListStreamMode()

        If Me._Streams Is Nothing Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        Me._IsLoading = True

        Dim curIndex As Integer = -1
        Dim b As PinchStream
        Dim pinchStreamInfo As PinchStreamInfo
        Dim compCurveStreamInfo As CompositeCurveStreamInfo
        Dim showStream As Boolean = True
        Me.radioViewAll.Checked = True
        Me.radioViewSelection.Enabled = False

        Me._IsLoading = False

        lstDemand.Items.Clear()
        lstSource.Items.Clear()

        If Me.TabSelector.TabPages.Contains(Me._TabExchanger) Then

            Me.TabSelector.TabPages.Remove(Me._TabExchanger)

        End If

        Me._CompositeCurveInfo = New List(Of CompositeCurveStreamInfo)

        ' The filtered list is rebuilt first, then copied into a new collection before looping;
        ' the CType needs FilteredList to be a List(Of Guid) at run time.
        TargetingTool.RebuildFilteredExchangers(Me._Network)
        Dim tmpC = New System.Collections.ObjectModel.ObservableCollection(Of System.Guid)(CType(Me._Network.TargetingTool.FilteredList, List(Of System.Guid)).ToArray)

        For Each guid As Guid In tmpC
            ' Each stream-mode stream becomes one entry with its own duty and DT min, marked hot
            ' when classified Hot, and with index -1 because it has no row in the exchanger list.
            If PinchStream.IsStreamModeStream(Me._Network.NetworkItems(guid)) Then


                b = CType(Me._Network.NetworkItems(guid), PinchStream)
                pinchStreamInfo = New PinchStreamInfo(b, b.Duty, b.DTMin, b.IsHotColdOrUndefined = GalviNor.Integration.Framework.HeatExchange.Stream.HotColdOrUndefined.Hot)
                compCurveStreamInfo = New CompositeCurveStreamInfo(pinchStreamInfo, b.GUID, -1)
                showStream = True
                ' Effluent stream groups are left out of both _CompositeCurveInfo and the lists
                ' when the include-effluent option is unchecked.
                If TypeOf b Is EffluentStreamGroup And Not Me.rbIncludeUnmatchedEffluent.Checked Then
                    showStream = False

                End If
                If showStream Then


                    Me._CompositeCurveInfo.Add(compCurveStreamInfo)
                    ' Hot streams go to the source list; cold and undefined streams both go to the
                    ' demand list.
                    If b.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then
                       
                        lstSource.Items.Add(compCurveStreamInfo)

                    Else
                        lstDemand.Items.Add(compCurveStreamInfo)
                     
                    End If
                End If

            End If

        Next

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Exchanger list builder: shows the exchanger tab and, for each exchanger found, adds up to
    ''' two entries, one for the hot side and one for the cold side, each with the exchanger's duty
    ''' and that side's DT min. Both entries carry the exchanger's row index in lstExchangers.
    ''' </summary>
    Private Sub RefreshSourceAndDemandListsExchangerMode()

        If Me._Streams Is Nothing Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        Me._IsLoading = True

        Dim curIndex As Integer = -1
        Dim b As PinchStream
        Dim pinchStreamInfo As PinchStreamInfo
        Dim compCurveEchangerInfo As CompositeCurveStreamInfo
        Dim exchanger As IUnit
        Dim enumExchangers As CustomObservableCollection(Of IUnit) = Nothing
        Dim showStream As Boolean = True
        Me.radioViewAll.Checked = True
        Me.radioViewSelection.Enabled = False
        Me._IsLoading = False

        lstDemand.Items.Clear()
        lstSource.Items.Clear()
        If Not Me.TabSelector.TabPages.Contains(Me._TabExchanger) Then

            Me.TabSelector.TabPages.Add(Me._TabExchanger)
        End If


        enumExchangers = Me._Network.GetIUnits()


        Me._CompositeCurveInfo = New List(Of CompositeCurveStreamInfo)
        If Me._Streams.Count > 0 Then
            showStream = True
            For Each nameID As INameAndID In Me._Exchangers

                curIndex = Me.lstExchangers.Items.Add(nameID)
                exchanger = GetExchanger(nameID.GUID, enumExchangers)

                If exchanger IsNot Nothing Then
                    'Hot side
                    b = Me._Network.FindIUnitHotStream(exchanger)
                    pinchStreamInfo = New PinchStreamInfo(b, exchanger.Duty, Me._Network.GetIUnitDTMin(exchanger, True), True)
                    ' A side with no stream gets no entry.
                    If b IsNot Nothing Then

                        Me._CompositeCurveInfo.Add(New CompositeCurveStreamInfo(pinchStreamInfo, exchanger.GUID, curIndex))
                        If rbIncludeUnmatchedEffluent.Checked = False Then
                            If b.IsEffluent Or TargetingTool.IsEffluentStream(Me._Network, b) Then
                                showStream = False

                            End If
                        Else
                            showStream = True
                        End If
                        ' Utility streams stay in _CompositeCurveInfo but are never shown in the
                        ' source or demand lists.
                        If Not TypeOf b Is UtilityStream Then
                            If showStream Then

                                If pinchStreamInfo.IsHotStream Then

                                    ' The entry just added is the last in _CompositeCurveInfo, so
                                    ' the lists hold the same objects as the curve data.
                                    Me.lstSource.Items.Add(Me._CompositeCurveInfo(Me._CompositeCurveInfo.Count - 1))

                                Else

                                    Me.lstDemand.Items.Add(Me._CompositeCurveInfo(Me._CompositeCurveInfo.Count - 1))

                                End If
                            End If
                        End If
                    End If
                    'Cold side
                    b = Me._Network.FindIUnitColdStream(exchanger)
                    pinchStreamInfo = New PinchStreamInfo(b, exchanger.Duty, Me._Network.GetIUnitDTMin(exchanger, False), False)
                    If b IsNot Nothing Then
                        Me._CompositeCurveInfo.Add(New CompositeCurveStreamInfo(pinchStreamInfo, exchanger.GUID, curIndex))

                        If Not rbIncludeUnmatchedEffluent.Checked Then
                            showStream = Not b.IsEffluent
                        Else
                            showStream = True

                        End If
                        If Not TypeOf b Is UtilityStream Then
                            If showStream Then

                                If pinchStreamInfo.IsHotStream Then

                                    curIndex = Me.lstSource.Items.Add(Me._CompositeCurveInfo(Me._CompositeCurveInfo.Count - 1))

                                Else

                                    curIndex = Me.lstDemand.Items.Add(Me._CompositeCurveInfo(Me._CompositeCurveInfo.Count - 1))
                                End If
                            End If
                        End If

                    End If
                End If


            Next


        End If

        ' The collection from GetIUnits is disposed once the lookups are done.
        enumExchangers.Dispose()
        Me.Cursor = Cursors.Default

    End Sub


    ''' <summary>
    ''' Rebuilds lstExchangers and _CompositeCurveInfo without touching the source and demand lists;
    ''' skipped for streams-only analysis. An exchanger in row 2 with both streams found gives two
    ''' entries, both with index 2.
    ''' </summary>
    Private Sub RefreshExchangersList()
        If Me._Exchangers Is Nothing Then Exit Sub
        If Me._AnalysisType = InputDataFormatUtil.InputDataFormat.StreamsOnly Then Exit Sub

        Dim curIndex As Integer = -1
        Dim pinchStream As PinchStream = Nothing
        Dim pinchStreamInfo As PinchStreamInfo
        Dim exchanger As IUnit = Nothing
        Dim enumExchangers As CustomObservableCollection(Of IUnit) = Nothing

        enumExchangers = Me._Network.GetIUnits()
        Me.Cursor = Cursors.WaitCursor
        Me._CompositeCurveInfo = New List(Of CompositeCurveStreamInfo)
        Me.lstExchangers.Items.Clear()
        For Each nameID As INameAndID In Me._Exchangers

            curIndex = Me.lstExchangers.Items.Add(nameID)
            exchanger = GetExchanger(nameID.GUID, enumExchangers)

            If exchanger IsNot Nothing Then
                'Hot side
                pinchStream = Me._Network.FindIUnitHotStream(exchanger)

                pinchStreamInfo = New PinchStreamInfo(pinchStream, exchanger.Duty, Me._Network.GetIUnitDTMin(exchanger, True), True)
                If pinchStream IsNot Nothing Then
                    Me._CompositeCurveInfo.Add(New CompositeCurveStreamInfo(pinchStreamInfo, exchanger.GUID, curIndex))

                End If
                'Cold side

                pinchStream = Me._Network.FindIUnitColdStream(exchanger)

                pinchStreamInfo = New PinchStreamInfo(pinchStream, exchanger.Duty, Me._Network.GetIUnitDTMin(exchanger, False), False)
                If pinchStream IsNot Nothing Then
                    Me._CompositeCurveInfo.Add(New CompositeCurveStreamInfo(pinchStreamInfo, exchanger.GUID, curIndex))
                End If
            End If
        Next
        enumExchangers.Dispose()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Linear search by GUID; returns Nothing when no unit matches, and the callers then skip that
    ''' exchanger.
    ''' </summary>
    Private Shared Function GetExchanger(ByVal GUID As Guid, ByVal ExchangerList As CustomObservableCollection(Of IUnit)) As IUnit

        For Each iunit As IUnit In ExchangerList
            If iunit.GUID.Equals(GUID) Then
                Return iunit

            End If
        Next

        Return Nothing

    End Function

End Class
End Namespace
