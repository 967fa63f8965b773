' Event handling for a user control that plots heat-exchange curves and lists streams and
' exchangers beside them. Clicking a list entry clears any curve highlight and highlights the
' matching series through _GraphWrapper. It also builds a multi-line tooltip from the stream or
' exchanger data, in the unit manager's default units. Key presses, graph mouse moves, zoom
' changes and guide-line choices update the inputs and the graph. Network, network-item,
' targeting-tool and unit-manager notifications trigger list and graph refreshes; AddEventHandlers
' and RemoveEventHandlers must be called as a pair so each subscription exists once. Menu handlers
' copy or save the currently selected graph.
Imports System.ComponentModel
Imports GalviNor.Integration.LanguageResources.ResourcesUtil

Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Constants
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports NetworkConstants = GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Constants
Imports TargetingToolConstants = GalviNor.Integration.Framework.HeatExchange.PinchII.Model.TargetingToolConstants
Imports System.Drawing.Imaging
Imports System.Windows.Forms.DataVisualization.Charting
Imports TD.SandBar
Imports GalviNor.Util
Imports GalviNor.Units

Namespace HeatExchange.PinchII.NetworkForm
Partial Public Class ExchangerCurves
    Inherits System.Windows.Forms.UserControl

#Region " Inner classes "
#End Region

#Region " Delegates "

    Public Delegate Sub RenameContainerNameEventHandler(ByVal Name As String)

#End Region

#Region " Controls "

#End Region

#Region " Local variables "

#End Region

#Region " Constants "

    ''' <summary>
    ''' Resource identifiers handed to GetString to fetch the localized labels that begin each
    ''' tooltip line; only the identifier is stored here, never the text.
    ''' </summary>
    Private Const STR_CROSS_PINCH As Integer = 940
    Private Const STR_MATCH_PENALTY As Integer = 941
    Private Const STR_DUTY As Integer = 13049
    Private Const STR_HOT_STREAM As Integer = 966
    Private Const STR_COLD_STREAM As Integer = 967
    Private Const STR_INIT_TEMP As Integer = 1304
    Private Const STR_FINAL_TEMP As Integer = 1413
    Private Const STR_EXCHANGER As Integer = 7008
    Private Const STR_TO As Integer = 7015
    Private Const STR_STREAMS As Integer = 7026
    ''' <summary>
    ''' Property name used when a network-item collection change is forwarded to
    ''' HandleNetworkPropertyChanged, which refreshes on balance state and does not inspect the
    ''' name.
    ''' </summary>
    Private Const PROPERTY_NETWORK_ITEMS As String = "NetworkItems"
#End Region

#Region " Events "
    ''' <summary>
    ''' Highlights the composite-curve series of the chosen source entry and describes it in a
    ''' tooltip. Also called from the tab handler with no selection, in which case it returns
    ''' immediately.
    ''' </summary>
    Private Sub lstSource_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSource.Click

        'if there is no element selected, dont do anything
        If lstSource.SelectedItem Is Nothing Then
            Return
        End If
        'otherwise face the consequences
        Dim sourceStreamInfo As CompositeCurveStreamInfo = DirectCast(lstSource.SelectedItem, CompositeCurveStreamInfo)
        'Here we retrieve the stream info again it's in case the selected item may have changed from last ocass
        sourceStreamInfo = GetStreamInfo(sourceStreamInfo.ExchangerID,
                                                   _AnalysisType, True, _CompositeCurveInfo)
        ' indexSource is assigned but not read by the rest of this method.
        Dim indexSource As Integer = lstSource.SelectedIndex
        Dim toolTipString As String = ""
        ' Base units are used unless a unit manager is set, so every value in the tooltip is shown
        ' in the same units as the highlighted series.
        Dim heatLoadUnit As HeatLoad.Unit = HeatLoad.Unit.BaseUnit
        Dim temperatureUnit As Temperature.Unit = Temperature.Unit.BaseUnit
        If _UnitManager IsNot Nothing Then
            heatLoadUnit = _UnitManager.DefaultHeatLoadUnit
            temperatureUnit = _UnitManager.DefaultTemperatureUnit
        End If

        ' Heat loads get no decimals except in MMBTU per hour, where 4 are kept; for example, a
        ' duty of 0.12345 MMBTU/h shows as 0.1235 instead of 0.
        Dim nbDecimal As Integer = 0
        If heatLoadUnit.Symbol.Equals(HeatLoad.Unit.MMBTUPerHour.Symbol) Then
            nbDecimal = 4
        End If

        ' Only the first series flag is cleared and then re-highlighted, so a highlight on the
        ' other side of the graph stays visible.
        _GraphWrapper.UnlightCCSerie(True)
        _GraphWrapper.HighlightCCSerie(sourceStreamInfo.PinchPoints, True, heatLoadUnit, temperatureUnit)

        'Note that if the list item is NOT an exchanger stream, these lines
        'will have no effect.
        Dim exchangerIndex As Integer = -1
        ' iunit stays Nothing unless the analysis works on heat exchangers and an exchanger with
        ' this ID exists, which sends control to the composite-stream branch below.
        Dim iunit As IUnit = Nothing
        If _AnalysisType = InputDataFormatUtil.InputDataFormat.HeatExchangers Then
            exchangerIndex = GetIndexOfExchanger(sourceStreamInfo.ExchangerID)
            iunit = GetExchanger(sourceStreamInfo.ExchangerID, _Network.GetIUnits)
        End If
        'Now we need to check if we are handling on exchagner or Composite Stream
        'If instance of exchanger is null then we are handling a composite stream other wise we are handling an exchanger stream
        If iunit Is Nothing Then
            ' A composite entry without a stream gives no tooltip; the method returns before the
            ' tooltip and radio button are touched.
            If sourceStreamInfo.StreamInfo.Stream IsNot Nothing Then
                toolTipString = GetString(STR_STREAMS) & ": " & sourceStreamInfo.StreamInfo.Stream.Name & BaseFramework.Constants.CRLF
                toolTipString &= GetString(STR_DUTY) & ": " & UtilModule.FormatNumber(sourceStreamInfo.StreamInfo.Duty.Value(CType(heatLoadUnit, AMeasure.Unit)), nbDecimal) & CType(heatLoadUnit, AUnit).Symbol & BaseFramework.Constants.CRLF
                toolTipString &= GetString(STR_INIT_TEMP) & ": " & UtilModule.FormatNumber(sourceStreamInfo.StreamInfo.Stream.InitialTemperature.Value(CType(temperatureUnit, AMeasure.Unit))) & CType(temperatureUnit, AUnit).Symbol & BaseFramework.Constants.CRLF &
                    GetString(STR_FINAL_TEMP) & ": " & UtilModule.FormatNumber(sourceStreamInfo.StreamInfo.Stream.FinalTemperature.Value(CType(temperatureUnit, AMeasure.Unit))) & CType(temperatureUnit, AUnit).Symbol
            Else
                ' Returning here leaves the previous tooltip text on the list.
                Return
            End If
        Else
            toolTipString = GetString(STR_EXCHANGER) & ": " & iunit.Name & BaseFramework.Constants.CRLF
            ' GetIndexOfExchanger returns -1 when the ID is not found; in that case the duty line
            ' is left out and only the name and temperatures are shown.
            If exchangerIndex.Equals(-1) = False Then
                toolTipString &= GetString(STR_DUTY) & ": " & UtilModule.FormatNumber(iunit.Duty.Value(CType(heatLoadUnit, AMeasure.Unit)), nbDecimal) & " " & CType(heatLoadUnit, AUnit).Symbol & BaseFramework.Constants.CRLF
            End If
            toolTipString &= GetString(STR_INIT_TEMP) & ": " & UtilModule.FormatNumber(sourceStreamInfo.StreamInfo.Stream.InitialTemperature.Value(CType(temperatureUnit, AMeasure.Unit))) & " " & CType(temperatureUnit, AUnit).Symbol & BaseFramework.Constants.CRLF &
                GetString(STR_FINAL_TEMP) & ": " & UtilModule.FormatNumber(sourceStreamInfo.StreamInfo.Stream.FinalTemperature.Value(CType(temperatureUnit, AMeasure.Unit))) & " " & CType(temperatureUnit, AUnit).Symbol
        End If

        ' The tooltip is attached to the list control, so it shows for the whole list and reflects
        ' only the last clicked entry.
        ToolTipDemand.SetToolTip(lstSource, toolTipString)

        ' The view-selection radio can only be used once a stream is selected in both lists.
        radioViewSelection.Enabled = IsBothStreamsSelected()

        'if this control is checked, please unchecked it
        If radioViewSelection.Checked Then
            ' A checked radio is routed through its own click handler after each new selection, so
            ' the selection view does not keep showing the previous pair.
            Me.radioViewSelection_Click(Me, EventArgs.Empty)
        End If

    End Sub
    ''' <summary>
    ''' Highlights the hot and cold series of one exchanger and lists its streams, duty, match
    ''' penalty and cross pinch in a tooltip. In preview mode the list selection is ignored and the
    ''' exchanger stored in _HighlightedExchangerID is used instead.
    ''' </summary>
    Private Sub lstExchanger_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstExchangers.Click
        If _Exchangers Is Nothing Then Return
        ' Outside preview an empty selection stops here; in preview an empty highlighted ID stops
        ' on the next line, so nad is dereferenced only when it is set.
        If lstExchangers.SelectedItem Is Nothing And _ScreenSize <> enumScreenSize.Preview Then Return
        If _ScreenSize = enumScreenSize.Preview And _HighlightedExchangerID.Equals(Guid.Empty) Then Return

        Dim nad As INameAndID = DirectCast(lstExchangers.SelectedItem, INameAndID)
        Dim indexExchanger As Integer = lstExchangers.SelectedIndex
        Dim exchangerIndex As Integer = -1
        Dim exchangerHotStream As String = ""
        Dim exchangerColdStream As String = ""

        Dim hotStream As PinchStream = Nothing
        Dim coldStream As PinchStream = Nothing

        Dim heatLoadUnit As HeatLoad.Unit = HeatLoad.Unit.BaseUnit
        Dim temperatureUnit As Temperature.Unit = Temperature.Unit.BaseUnit
        If _UnitManager IsNot Nothing Then
            heatLoadUnit = _UnitManager.DefaultHeatLoadUnit
            temperatureUnit = _UnitManager.DefaultTemperatureUnit
        End If

        Dim nbDecimal As Integer = 0
        Dim toolTipString As String = ""
        Dim iunit As IUnit = Nothing
        ' Zero defaults mean that if no unit is found for the ID, the duty, penalty and
        ' cross-pinch lines still appear with value 0, while the stream lines are skipped.
        Dim exchangerDuty As New HeatLoad(0, heatLoadUnit)
        Dim matchPenalty As New HeatLoad(0, heatLoadUnit)
        Dim crossPinch As New HeatLoad(0, heatLoadUnit)

        If _ScreenSize <> enumScreenSize.Preview Then
            ' Storing the selection here lets preview mode and later tab switches re-highlight the
            ' same exchanger without a list selection.
            _HighlightedExchangerID = nad.GUID
        End If

        exchangerIndex = GetIndexOfExchanger(_HighlightedExchangerID)

        ' An ID that is not among the known exchangers leaves the graph and tooltip unchanged.
        If exchangerIndex.Equals(-1) Then
            Exit Sub
        End If
        'Here I retrieve the iunit of the selected exchanger
        iunit = TargetingTool.GetIUnit(_HighlightedExchangerID, _Network)

        If iunit IsNot Nothing Then
            hotStream = _Network.FindIUnitHotStream(iunit)
            coldStream = _Network.FindIUnitColdStream(iunit)
            ' Clones are formatted so the tooltip code works on its own HeatLoad objects rather
            ' than the unit's.
            exchangerDuty = DirectCast(iunit.Duty.Clone(), HeatLoad)
            matchPenalty = DirectCast(iunit.MatchPenalty.Clone(), HeatLoad)
            crossPinch = DirectCast(iunit.CrossPinch.Clone(), HeatLoad)

            If hotStream Is Nothing Then
                exchangerHotStream = ""
            Else
                exchangerHotStream = hotStream.Name
            End If

            If coldStream Is Nothing Then
                exchangerColdStream = ""
            Else
                exchangerColdStream = coldStream.Name
            End If
        End If

        'Remove any highlighted items there may be
        _GraphWrapper.UnlightCCSerie(True)
        ' Both series flags are cleared here, unlike the source list handler, because an exchanger
        ' highlights one hot and one cold series.
        _GraphWrapper.UnlightCCSerie(False)

        ' A series is highlighted only if its stream name matches the exchanger's stream on that
        ' side and its ExchangerID is the highlighted one; utility streams are never highlighted.
        ' Hot items use the True series flag and cold items the False flag.
        For Each item As CompositeCurveStreamInfo In _CompositeCurveInfo
            If item.StreamInfo.IsHotStream = True And item.StreamInfo.Stream.Name = exchangerHotStream And
                       item.ExchangerID.Equals(_HighlightedExchangerID) And
                       TypeOf (item.StreamInfo.Stream) Is UtilityStream = False Then
                _GraphWrapper.HighlightCCSerie(item.PinchPoints, True, heatLoadUnit, temperatureUnit)
            ElseIf item.StreamInfo.IsColdStream = True And item.StreamInfo.Stream.Name = exchangerColdStream And
                       item.ExchangerID.Equals(_HighlightedExchangerID) And
                       TypeOf (item.StreamInfo.Stream) Is UtilityStream = False Then
                _GraphWrapper.HighlightCCSerie(item.PinchPoints, False, heatLoadUnit, temperatureUnit)
            End If
        Next

        ' Same rule as for the source list: 4 decimals for MMBTU per hour, otherwise 0. Stream
        ' temperatures below always use 1 decimal.
        If heatLoadUnit.Symbol.Equals(HeatLoad.Unit.MMBTUPerHour.Symbol) Then
            nbDecimal = 4
        End If

        If hotStream IsNot Nothing Then
            toolTipString &= GetString(STR_HOT_STREAM) & ": " & exchangerHotStream & " (" & _
UtilModule.FormatNumber(hotStream.InitialTemperature.Value(CType(temperatureUnit, AMeasure.Unit)), 1) & CType(temperatureUnit, AUnit).Symbol & " " & GetString(STR_TO) & " " & _
UtilModule.FormatNumber(hotStream.FinalTemperature.Value(CType(temperatureUnit, AMeasure.Unit)), 1) & CType(temperatureUnit, AUnit).Symbol & ")" & BaseFramework.Constants.CRLF
        End If


        If coldStream IsNot Nothing Then
            toolTipString &= GetString(STR_COLD_STREAM) & ": " & exchangerColdStream & " (" & _
UtilModule.FormatNumber(coldStream.InitialTemperature.Value(CType(temperatureUnit, AMeasure.Unit)), 1) & CType(temperatureUnit, AUnit).Symbol & " " & GetString(STR_TO) & " " & _
UtilModule.FormatNumber(coldStream.FinalTemperature.Value(CType(temperatureUnit, AMeasure.Unit)), 1) & CType(temperatureUnit, AUnit).Symbol & ")" & BaseFramework.Constants.CRLF
        End If

        ' The three heat-load lines end in the fixed order duty, penalty, cross pinch, with no
        ' line break after the last one.
        If exchangerDuty IsNot Nothing Then
            toolTipString &= GetString(STR_DUTY) & ": " & UtilModule.FormatNumber(exchangerDuty.Value(CType(heatLoadUnit, AMeasure.Unit)), nbDecimal) & " " & CType(heatLoadUnit, AUnit).Symbol & BaseFramework.Constants.CRLF
        End If

        If matchPenalty IsNot Nothing Then
            toolTipString &= GetString(STR_MATCH_PENALTY) & ": " & UtilModule.FormatNumber(matchPenalty.Value(CType(heatLoadUnit, AMeasure.Unit)), nbDecimal) & " " & CType(heatLoadUnit, AUnit).Symbol & BaseFramework.Constants.CRLF
        End If

        If crossPinch IsNot Nothing Then
            toolTipString &= GetString(STR_CROSS_PINCH) & ": " & UtilModule.FormatNumber(crossPinch.Value(CType(heatLoadUnit, AMeasure.Unit)), nbDecimal) & " " & CType(heatLoadUnit, AUnit).Symbol
        End If

        ToolTipDemand.SetToolTip(lstExchangers, toolTipString)

        ' Unlike the source list, one exchanger selection is enough to enable the view-selection
        ' radio.
        radioViewSelection.Enabled = True
        'if this control is checked, please unchecked it
        If radioViewSelection.Checked Then
            Me.radioViewSelection_Click(Me, EventArgs.Empty)
        End If


    End Sub
    ''' <summary>
    ''' Enter commits the text box that raised the event: tbDTMin goes to DeltaTMinChanged, any
    ''' other sender is treated as the supertarget curve range. Focus then moves to the next
    ''' control. Other keys are rejected unless IsValidDigit accepts them.
    ''' </summary>
    Private Sub Key_Pressed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)


        If e.KeyChar = Chr(13) Then
            e.Handled = True
            Dim args As New System.ComponentModel.CancelEventArgs

            If sender.Equals(tbDTMin) Then
                Me.DeltaTMinChanged(Me, args)
            Else 'this has to be the supertarget curve range
                SupertargetCurveRangeChanged(Me, args)
            End If

            ' _IsLoading is raised while focus moves, so handlers that check it, such as
            ' DeltaTHXUnitChanged, skip the changes caused by the focus move; it is reset right
            ' after.
            _IsLoading = True
            If TypeOf sender Is Control Then
                Dim ctrl As Control = DirectCast(sender, Control)
                Me.SelectNextControl(ctrl, True, True, True, True)
            End If
            _IsLoading = False
        Else
            If Not UtilModule.IsValidDigit(e.KeyChar) Then
                e.Handled = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Keeps the "curve not available" label centred in the graph panel whenever the control is
    ''' resized and the label is visible.
    ''' </summary>
    Private Sub ExchangerCurves_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        If lbCurveNotAvailable.Visible Then
            lbCurveNotAvailable.Location = UtilModule.CalculateCenterPosition(lbCurveNotAvailable.Size, PanelGraph.Size)
        End If
    End Sub

    ''' <summary>
    ''' Runs on a tab click rather than an index change. It clears both highlights, then replays the
    ''' click handlers of the lists on the new tab so the highlight and tooltip match their current
    ''' selection.
    ''' </summary>
    Private Sub TabSelector_TabIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabSelector.Click
        RefreshControlStatus()
        'Remove any highlights during the change
        _GraphWrapper.UnlightCCSerie(True)
        _GraphWrapper.UnlightCCSerie(False)

        Dim tabIndex As Integer = TabSelector.SelectedIndex

        Dim isStreamTabSelected As Boolean = tabIndex = GetStreamTabIndex()
        If isStreamTabSelected Then
            ' Demand is replayed before source, so the source handler's check of both stream
            ' selections sees the demand list already processed.
            lstDemand_Click(Me, EventArgs.Empty)
            lstSource_Click(Me, EventArgs.Empty)

        Else
            isStreamTabSelected = tabIndex = GetExchangerTabIndex()
            If isStreamTabSelected Then
                lstExchanger_Click(Me, EventArgs.Empty)

            End If
        End If

    End Sub 'Tab change event

    ''' <summary>
    ''' Re-expresses the global minimum temperature difference in the unit chosen in the combo box,
    ''' keeping the same physical difference. The value is read in the new unit and stored with that
    ''' unit. Base units are used when nothing is selected, and nothing happens while _IsLoading is
    ''' set.
    ''' </summary>
    Private Sub DeltaTHXUnitChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If _IsLoading Then
            Exit Sub
        End If
        Dim deltaUnit As AUnit = DirectCast(UcCoolDTMin.ComboBox1.SelectedItem, AUnit)
        If deltaUnit Is Nothing Then
            deltaUnit = DeltaTemperature.Unit.BaseUnit
        End If
        _Network.GlobalDt = New DeltaTemperature(_Network.GlobalDt.Value(deltaUnit), DirectCast(deltaUnit, DeltaTemperature.Unit))
    End Sub

    ''' <summary>
    ''' Cursor tracking only applies while the composite graph is shown. The guide-line orientation
    ''' decides whether the horizontal or vertical stream annotation follows the mouse, or whether
    ''' both the annotation and cursor line are hidden.
    ''' </summary>
    Private Sub GraphMouseMove(ByVal sender As Object, ByVal e As XYGraphsWrapper.GraphMouseEventArgs)
        If _TypeSelectedGraphic <> CurveType.Composite Then Return

        Select Case _GraphWrapper(CurveType.Composite).GuideLineOrientation
            Case GuideLine.GuideLineOrientation.Horizontal
                UpdateHCursorLineOverStreams(e.XValue, e.YValue)
            Case GuideLine.GuideLineOrientation.Vertical
                UpdateVCursorLineOverStreams(e.XValue, e.YValue)
            Case GuideLine.GuideLineOrientation.Disabled
                _GraphWrapper.HideCCStreamsAnnotation()
                _GraphWrapper.HideCursorLine(CurveType.Composite)
        End Select
    End Sub

    ''' <summary>
    ''' In preview the zoom is reset as soon as it changes, so the small view always shows the full
    ''' graph. Otherwise the reset button is enabled only while the graph is zoomed.
    ''' </summary>
    Private Sub GraphZoomChanged(ByVal sender As Object, ByVal e As XYGraphsWrapper.GraphZoomArgs)
        'we need to verify if it is the mouse wheel
        If _ScreenSize = enumScreenSize.Preview Then
            ResetZoom(sender, New System.EventArgs)
        Else
            If e.IsZoomed Then
                cmdResetZoom.Enabled = True
            Else
                cmdResetZoom.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The combo box text is parsed into the composite graph's orientation first; the annotation
    ''' and cursor line are then shown for either axis or hidden when disabled.
    ''' </summary>
    Private Sub GuideLineOrientationChanged(ByVal sender As Object, ByVal e As EventArgs)
        _GraphWrapper(CurveType.Composite).GuideLineOrientation = GuideLine.ParseGuideLineOrientation(cboCursorLine.ControlText)
        Select Case _GraphWrapper(CurveType.Composite).GuideLineOrientation
            Case GuideLine.GuideLineOrientation.Vertical, GuideLine.GuideLineOrientation.Horizontal

                _GraphWrapper.ShowCCStreamsAnnotation()
                _GraphWrapper.ShowCursorLine(CurveType.Composite)

            Case GuideLine.GuideLineOrientation.Disabled

                _GraphWrapper.HideCCStreamsAnnotation()
                _GraphWrapper.HideCursorLine(CurveType.Composite)

        End Select
    End Sub

    Private Sub ExchangerCurves_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        'Verification de la compatibilite des unite
        RefreshControlStatus()
    End Sub

#End Region

#Region " Handlers "
    ''' <summary>
    ''' Subscriptions follow the same null checks as RemoveEventHandlers. Each AddHandler call adds
    ''' one more invocation, so calling this twice without removing first would run every handler
    ''' twice.
    ''' </summary>
    Private Sub AddEventHandlers()
        If _Network IsNot Nothing Then
            AddHandler _Network.PropertyChanged, AddressOf HandleNetworkPropertyChanged
            If _Network.NetworkItems IsNot Nothing Then AddHandler _Network.NetworkItems.CollectionChanged, AddressOf HandleNetworkItemsChanged
            If _Network.TargetingTool IsNot Nothing Then AddHandler _Network.TargetingTool.PropertyChanged, AddressOf HandleIncludeEffluentChanged
        End If
        If _UnitManager IsNot Nothing Then AddHandler _UnitManager.PropertyChanged, AddressOf HandleUnitManagerPropertyChanged
    End Sub

    ''' <summary>
    ''' Must run while _Network and _UnitManager still refer to the objects that were subscribed;
    ''' otherwise the old handlers stay attached.
    ''' </summary>
    Private Sub RemoveEventHandlers()
        If _Network IsNot Nothing Then
            RemoveHandler _Network.PropertyChanged, AddressOf HandleNetworkPropertyChanged
            If _Network.NetworkItems IsNot Nothing Then RemoveHandler _Network.NetworkItems.CollectionChanged, AddressOf HandleNetworkItemsChanged
            If _Network.TargetingTool IsNot Nothing Then RemoveHandler _Network.TargetingTool.PropertyChanged, AddressOf HandleIncludeEffluentChanged
        End If
        If _UnitManager IsNot Nothing Then RemoveHandler _UnitManager.PropertyChanged, AddressOf HandleUnitManagerPropertyChanged
    End Sub

    ''' <summary>
    ''' Refreshes the exchanger and stream lists and redraws the graph only when the network is
    ''' balanced. A design network needs both its stream and grid validation tools balanced, a
    ''' targeting network uses its own Balanced flag, and any other network type never refreshes.
    ''' The changed property's name is not examined.
    ''' </summary>
    Private Sub HandleNetworkPropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        'we need to test both network and stream validity before 

        Dim testStreamGridValidityNet As Boolean = False
        If TypeOf (_Network) Is ADesignNetwork Then
            Dim coercedNet As ADesignNetwork = DirectCast(_Network, ADesignNetwork)
            If coercedNet.StreamsValidationTool.Balanced AndAlso coercedNet.GridValidationTool.Balanced Then
                testStreamGridValidityNet = True
            End If
        ElseIf TypeOf (_Network) Is TargetingNetwork Then
            If _Network.Balanced Then testStreamGridValidityNet = True

        End If

        If testStreamGridValidityNet = True Then
            UpdateExchangersAndStreams()
            Me.ShowGraph() 'If the network has become valid

        End If
    End Sub

    ''' <summary>
    ''' Any change to the network items collection is treated like a network property change, so the
    ''' same balance check decides whether to refresh.
    ''' </summary>
    Private Sub HandleNetworkItemsChanged(ByVal sender As Object, ByVal e As CustomNotifyCollectionChangedEventArgs)

        HandleNetworkPropertyChanged(sender, New System.ComponentModel.PropertyChangedEventArgs(PROPERTY_NETWORK_ITEMS))
    End Sub

    ''' <summary>
    ''' Only changes to the default temperature or heat-load unit redraw the form, since these are
    ''' the units used for highlights and tooltips.
    ''' </summary>
    Private Sub HandleUnitManagerPropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        If e.PropertyName.Equals("DefaultTemperatureUnit") Or
           e.PropertyName.Equals("DefaultHeatLoadUnit") Then
            RefreshForm()
        End If

    End Sub

    ''' <summary>
    ''' Only the IncludeEffluent property leads to a refresh, and only the lists are rebuilt; the
    ''' graph is not redrawn here.
    ''' </summary>
    Private Sub HandleIncludeEffluentChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        'nothing to do here, we need only to refresh the exchagner list
        If e.PropertyName.Equals("IncludeEffluent") Then
            UpdateExchangersAndStreams()
        End If

    End Sub

    ''' <summary>
    ''' Copies whichever graph type is currently selected.
    ''' </summary>
    Private Sub OnMenuCopy(ByVal sender As Object, ByVal e As EventArgs)
        _GraphWrapper.CopyToClipboard(_TypeSelectedGraphic)

    End Sub

    ''' <summary>
    ''' Saves the selected graph in the format picked in the dialog's filter. Emf serves as the "no
    ''' choice" value: a filter index outside 1 to 5 leaves it unchanged, and the method exits
    ''' without saving.
    ''' </summary>
    Private Sub OnMenuSaveAsClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim imageFormatSelectedGraphic As ImageFormat = ImageFormat.Emf
        Using sfd As FileDialog = New SaveFileDialog
        sfd.CheckPathExists = True
        sfd.AddExtension = True
        sfd.ValidateNames = True
        sfd.Filter = "Bitmap (*.bmp)|*.bmp|GIF (*.gif)|*.gif|JPEG (*.jpg,*.jpeg)|*.jpg;*jpeg|" &
                    "PNG (*.png)|*.png|TIFF (*.tif,*.tiff)|*.tif;*.tiff"
        ' FilterIndex is 1-based, so 1 to 5 map in order to the five entries of the filter string
        ' above.
        If DialogResult.OK = sfd.ShowDialog() Then
            Select Case sfd.FilterIndex
                Case 1 : imageFormatSelectedGraphic = ImageFormat.Bmp
                Case 2 : imageFormatSelectedGraphic = ImageFormat.Gif
                Case 3 : imageFormatSelectedGraphic = ImageFormat.Jpeg
                Case 4 : imageFormatSelectedGraphic = ImageFormat.Png
                Case 5 : imageFormatSelectedGraphic = ImageFormat.Tiff
            End Select

            If imageFormatSelectedGraphic.ToString.Equals(ImageFormat.Emf.ToString) Then
                Exit Sub
            End If

            ' The file name comes from the dialog with its extension added, and the image format
            ' comes from the filter index.
            Me._GraphWrapper.SaveAs(sfd.FileName,
                     Me._TypeSelectedGraphic, imageFormatSelectedGraphic)
        End If
        End Using
    End Sub

    Private Sub cmdExport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdExport.Click
    End Sub

#End Region

#Region " Properties "
#End Region

End Class
End Namespace
