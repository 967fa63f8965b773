' Handles the user's interactions with the exchanger curves control. It reads the supertarget
' temperature-difference range from text boxes and redraws the graph only when a value changes. It
' highlights the chosen demand stream, source stream or exchanger on the composite curve and fills
' a tooltip with its temperatures and duty. It also handles Enter-key commits, tab switches,
' cursor-line movement, zoom state and unit changes. The handlers share fields such as mobjGraphs,
' marrCompositeCurveInfo_Stream, marrExchangers and mboolIsLoading. Each highlight handler first
' clears the highlights on the affected side, then highlights the match, then updates
' radioViewSelection and re-runs its handler if it is checked.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Units
Imports GalviNor.Util
Imports TD.SandBar
Imports GalviNor.Integration.LanguageResources
Imports GalviNor
Imports Constants = GalviNor.Integration.Framework.BaseFramework.Constants

Namespace HeatExchange.PinchI
Partial Public Class ExchangerCurves
      Inherits System.Windows.Forms.UserControl

#Region "Class Attributes"

#Region "String resources Constants"

#End Region

#End Region

   ''' <summary>
   ''' Called when the entry of the upper or lower supertarget curve change.
   ''' </summary>
   ''' <remarks></remarks>
   Private Sub SupertargetCurveRangeChanged()
      ' Each text box is parsed on its own; a box whose text is not a number leaves its stored
      ' value as it was.
      Dim tmpMinimalSupertargetCurve As Decimal = 0.0
      Dim tmpMaximalSupertargetCurve As Decimal = 0.0
      Dim tmpSupertargetCurveStep As Decimal = 0.0
      Dim isDirty As Boolean = False
      Dim objDeltaT As Units.DeltaTemperature.Unit = mobjController.DefaultUnits(Units.enumUnitType.DeltaTemperature)

      If Decimal.TryParse(tbDTMaximum.Text, tmpMaximalSupertargetCurve) Then 'The aTextBox value is a number.
         If Not mdecDTMaximum.Equals(tmpMaximalSupertargetCurve) Then isDirty = True
         mdecDTMaximum = New DeltaTemperature(tmpMaximalSupertargetCurve, objDeltaT)
      End If

      If Decimal.TryParse(tbDTMinimum.Text, tmpMinimalSupertargetCurve) Then 'The aTextBox value is a number.
         ' A negative minimum is clamped to zero and written back to the box, so typing -5 results
         ' in 0.
         If tmpMinimalSupertargetCurve < 0.0 Then
            tmpMinimalSupertargetCurve = 0.0
            tbDTMinimum.Text = tmpMinimalSupertargetCurve
         End If
         If Not mdecDTMinimum.Equals(tmpMinimalSupertargetCurve) Then isDirty = True
         mdecDTMinimum = New DeltaTemperature(tmpMinimalSupertargetCurve, objDeltaT)
      End If

      ' Done after both ends are parsed so that the range is never inverted: with a minimum of 20
      ' and a maximum of 10, the maximum becomes 20 and the box shows 20.
      If mdecDTMaximum < mdecDTMinimum Then
         mdecDTMaximum = mdecDTMinimum
         tbDTMaximum.Text = UnitUtil.FormatNumber(mdecDTMaximum)
         isDirty = True
      End If

      If Decimal.TryParse(tbDTSteps.Text, tmpSupertargetCurveStep) Then 'The aTextBox value is a number.
         ' A negative step is rejected by restoring the box to the current step, while zero is
         ' accepted and stored.
         If tmpSupertargetCurveStep < 0 Then
            tbDTSteps.Text = UnitUtil.FormatNumber(mdecDTSteps)
         Else
            If Not mdecDTSteps.Equals(tmpSupertargetCurveStep) Then isDirty = True
            mdecDTSteps = New DeltaTemperature(tmpSupertargetCurveStep, objDeltaT)
         End If
      End If

      ' The graph is redrawn only when at least one stored value changed.
      If isDirty Then ShowGraph()

   End Sub

   ''' <summary>
   ''' Apply when view all radio button is selected.
   ''' </summary>
   ''' <remarks></remarks>
   Private Sub radioViewAll_Click()
      ' Switches to the full composite view with the cursor line and stream annotations shown
      ' before the diagram is highlighted.
      mobjGraphs.ShowCursorLine(CurveType.Composite)
      mobjGraphs.ShowCCStreamsAnnotation()
      ShowGraph(CurveType.Composite)

      ' The current selections are captured here because cmdCC_Click resets both list boxes; they
      ' are restored afterwards so the user's choices survive the refresh.
      Dim strDemandLB As String = lstDemand.SelectedItem
      Dim intDemandLBIdx As Integer = lstDemand.SelectedIndex
      Dim strSourceLB As String = lstSource.SelectedItem
      Dim strSourceLBidx As String = lstSource.SelectedIndex

      'Highlight Diagram...
      cmdCC_Click()

      'Set the selected streams back. (Calling highlight diagram will reset those list boxes)
      lstDemand.SelectedItem = strDemandLB
      lstDemand.SelectedIndex = intDemandLBIdx
      lstSource.SelectedIndex = strSourceLBidx
      lstSource.SelectedItem = strSourceLB
   End Sub

   Private Sub lstDemand_Click()
      ' With nothing selected the handler returns before touching the highlights, the tooltip or
      ' radioViewSelection.
      If lstDemand.SelectedItem Is Nothing Then Exit Sub
      Dim strSelectedStream As String = lstDemand.SelectedItem
      Dim intStreamIndex As Integer = lstDemand.SelectedIndex
      Dim strTT As String = ""
      Dim tempUnit As Units.AUnit = Units.UnitUtil.SymbolToUnit(mobjController.MainController.DefaultUnitTemperature.CurrentUnitSymbol, Units.Temperature.Unit.BaseUnit)
      Dim dhUnit As Units.AUnit = mobjController.DefaultUnits(enumUnitType.HeatLoad)
      ' Duties are shown with four decimals when the heat load unit is MMBTU/h and with none for
      ' any other unit.
      Dim digits As Integer = 0
      If (dhUnit.Symbol.Equals(HeatLoad.Unit.MMBTUPerHour.Symbol)) Then
         digits = 4
      End If
      ' Clears only the cold-side highlights (False), so a source stream highlighted on the hot
      ' side stays visible.
      mobjGraphs.UnlightCCSerie(False)

      For Each tmpStruct In marrCompositeCurveInfo_Stream
         ' A match needs a cold stream, the same list index and the same name; the index tells
         ' apart entries that share a name.
         If (tmpStruct.Stream.IsColdStream) And (tmpStruct.Index = intStreamIndex) And (tmpStruct.Stream.Name.Equals(strSelectedStream)) Then
            ' Cold series are drawn from an offset of 0, whereas hot series use
            ' mdecHotStartingPoint.
            mobjGraphs.HighlightCCSerie(tmpStruct.PinchPoints, False, strSelectedStream, 0)
            ' The exchanger name is listed only when the control is not in stream-only mode, and
            ' the duty line is added only when that exchanger is found in marrExchangers.
            If Not mobjController.IsStreamOnly Then
               Dim intExchangerIndex As Integer = GetIndexOfExchanger(tmpStruct.Stream.ExchangerName)
               strTT = ResourcesUtil.GetString(STR_EXCHANGER) + ": " + tmpStruct.Stream.ExchangerName + Constants.CRLF
               If Not intExchangerIndex.Equals(-1) Then
                  strTT &= ResourcesUtil.GetString(STR_DUTY) + ": " +
                           Util.UtilModule.FormatNumber(marrExchangers(intExchangerIndex).Duty.Value(dhUnit), digits) +
                           dhUnit.Symbol + Constants.CRLF
               End If
            End If
            strTT &= ResourcesUtil.GetString(STR_INIT_TEMP) + ": " + Util.UtilModule.FormatNumber(tmpStruct.Stream.InitialTemperature.Value(tempUnit)) + tempUnit.Symbol + Constants.CRLF _
                        + ResourcesUtil.GetString(STR_FINAL_TEMP) + ": " + Util.UtilModule.FormatNumber(tmpStruct.Stream.FinalTemperature.Value(tempUnit)) + tempUnit.Symbol
            ' Only the first matching entry sets the tooltip; if nothing matches, the list keeps
            ' its previous tooltip text.
            ToolTipDemand.SetToolTip(lstDemand, strTT)
            Exit For
         End If
      Next

      ' Selection view becomes available only once a stream is chosen in both lists, and an
      ' already checked selection view is refreshed at once.
      radioViewSelection.Enabled = IsBothStreamsSelected()

      If radioViewSelection.Checked Then radioViewSelection_Click()
   End Sub

   ''' <summary>
   ''' Called when a source stream is selected in the list box.
   ''' </summary>
   Private Sub lstSource_Click()
      If lstSource.SelectedItem Is Nothing Then Return
      Dim strSelectedStream As String = lstSource.SelectedItem
      Dim intStreamIndex As Integer = lstSource.SelectedIndex
      Dim strTT As String = ""
      Dim tempUnit As Units.AUnit = Units.UnitUtil.SymbolToUnit(mobjController.MainController.DefaultUnitTemperature.CurrentUnitSymbol, Units.Temperature.Unit.BaseUnit)
      Dim dhUnit As Units.AUnit = mobjController.DefaultUnits(enumUnitType.HeatLoad)
      Dim digits As Integer = 0
      If (dhUnit.Symbol.Equals(HeatLoad.Unit.MMBTUPerHour.Symbol)) Then
         digits = 4
      End If
      ' Mirrors lstDemand_Click for the hot side: it clears the hot highlights (True) and offsets
      ' the series by mdecHotStartingPoint.
      mobjGraphs.UnlightCCSerie(True)
      For Each tmpStruct In marrCompositeCurveInfo_Stream
         If (tmpStruct.Stream.IsHotStream) And (tmpStruct.Index = intStreamIndex) And (tmpStruct.Stream.Name.Equals(strSelectedStream)) Then
            mobjGraphs.HighlightCCSerie(tmpStruct.PinchPoints, True, strSelectedStream, mdecHotStartingPoint)
            If Not mobjController.IsStreamOnly Then
               Dim intExchangerIndex As Integer = GetIndexOfExchanger(tmpStruct.Stream.ExchangerName)
               strTT = ResourcesUtil.GetString(STR_EXCHANGER) + ": " + tmpStruct.Stream.ExchangerName + Constants.CRLF
               If Not intExchangerIndex.Equals(-1) Then
                  strTT &= ResourcesUtil.GetString(STR_DUTY) + ": " +
                           Util.UtilModule.FormatNumber(marrExchangers(intExchangerIndex).Duty.Value(dhUnit), digits) +
                           dhUnit.Symbol + Constants.CRLF
               End If
            End If
            strTT &= ResourcesUtil.GetString(STR_INIT_TEMP) + ": " + Util.UtilModule.FormatNumber(tmpStruct.Stream.InitialTemperature.Value(tempUnit)) + tempUnit.Symbol + Constants.CRLF _
                        + ResourcesUtil.GetString(STR_FINAL_TEMP) + ": " + Util.UtilModule.FormatNumber(tmpStruct.Stream.FinalTemperature.Value(tempUnit)) + tempUnit.Symbol
            ' The same ToolTipDemand component serves both lists; the tooltip is attached to
            ' lstSource here.
            ToolTipDemand.SetToolTip(lstSource, strTT)
            Exit For
         End If
      Next

      radioViewSelection.Enabled = IsBothStreamsSelected()

      If radioViewSelection.Checked Then radioViewSelection_Click()
   End Sub

   ''' <summary>
   ''' Called when an exchanger is selected in the list box.
   ''' </summary>
   Private Sub lstExchanger_Click()
      ' Returns without any change when there are no exchangers, no list selection, or the
      ' selected name is not found.
      If marrExchangers Is Nothing Then Exit Sub
      If lstExchangers.SelectedItem Is Nothing Then Exit Sub

      Dim strExchangerName As String = lstExchangers.SelectedItem
      Dim intExchangerIdx As Integer = lstExchangers.SelectedIndex
      Dim intExchangerIndex As Integer = -1
      Dim strHotStreamName As String = ""
      Dim strColdStreamName As String = ""

      intExchangerIndex = GetIndexOfExchanger(strExchangerName)

      If intExchangerIndex.Equals(-1) Then
         Exit Sub
      End If

      strHotStreamName = marrExchangers(intExchangerIndex).HotStreamName
      strColdStreamName = marrExchangers(intExchangerIndex).ColdStreamName

      ' Both sides are cleared because an exchanger highlights one hot and one cold stream
      ' together.
      mobjGraphs.UnlightCCSerie(True)
      mobjGraphs.UnlightCCSerie(False)

      For Each tmpStruct In marrCompositeCurveInfo_Exchanger
         ' Utility streams are skipped, and each entry must match both the stream name and the
         ' selected exchanger name.
         If (tmpStruct.Stream.IsHotStream) And tmpStruct.Name = strHotStreamName And tmpStruct.Stream.ExchangerName = strExchangerName And Not tmpStruct.Stream.IsUtility Then
            mobjGraphs.HighlightCCSerie(tmpStruct.PinchPoints, True, strHotStreamName, mdecHotStartingPoint)
         ElseIf (tmpStruct.Stream.IsColdStream) And tmpStruct.Name = strColdStreamName And tmpStruct.Stream.ExchangerName = strExchangerName And Not tmpStruct.Stream.IsUtility Then
            mobjGraphs.HighlightCCSerie(tmpStruct.PinchPoints, False, strColdStreamName, 0)
         End If
      Next

      ' Streams are looked up by exchanger and stream name, so a stream name that appears under
      ' several exchangers resolves to the one in this exchanger.
      Dim stHotStream As ProcessStream = marrStreams.Find(strExchangerName, strHotStreamName)
      Dim stColdStream As ProcessStream = marrStreams.Find(strExchangerName, strColdStreamName)

      'Tooltip...
      Dim deltahLabel As String = mobjController.DefaultUnits(enumUnitType.Temperature).Symbol
      Dim dhLabel As String = mobjController.DefaultUnits(enumUnitType.HeatLoad).Symbol
      Dim deltahUnit As Units.AUnit = mobjController.DefaultUnits(enumUnitType.HeatLoad)
      ' Match penalty and cross pinch are wrapped as HeatLoad values in the default heat load unit
      ' so that all three figures are formatted the same way, using the digit rule below.
      Dim decDuty As HeatLoad = marrExchangers(intExchangerIndex).Duty.Clone
      Dim decMatchPenalty As New HeatLoad(marrExchangers(intExchangerIndex).MatchPenalty, deltahUnit)
      Dim decCrossPinch As New HeatLoad(marrExchangers(intExchangerIndex).CrossPinch, deltahUnit)
      Dim digits As Integer = 0
      If (deltahUnit.Symbol.Equals(HeatLoad.Unit.MMBTUPerHour.Symbol)) Then
         digits = 4
      End If

      ' Stream temperatures are shown with one decimal in the default temperature unit.
      ToolTipDemand.SetToolTip(lstExchangers, ResourcesUtil.GetString(STR_HOT_STREAM) + ": " + strHotStreamName +
                               " (" + Util.UtilModule.FormatNumber(stHotStream.InitialTemperature.Value(mobjController.DefaultUnits(enumUnitType.Temperature)), 1) + _
                               deltahLabel + " " + ResourcesUtil.GetString(STR_TO) + " " + Util.UtilModule.FormatNumber(stHotStream.FinalTemperature.Value(mobjController.DefaultUnits(enumUnitType.Temperature)), 1) + deltahLabel + ")" + Constants.CRLF + _
                               ResourcesUtil.GetString(STR_COLD_STREAM) + ": " + strColdStreamName + " (" + Util.UtilModule.FormatNumber(stColdStream.InitialTemperature.Value(mobjController.DefaultUnits(enumUnitType.Temperature)), 1) + _
                               deltahLabel + " " + ResourcesUtil.GetString(STR_TO) + " " + Util.UtilModule.FormatNumber(stColdStream.FinalTemperature.Value(mobjController.DefaultUnits(enumUnitType.Temperature)), 1) + deltahLabel + ")" + Constants.CRLF + _
                               ResourcesUtil.GetString(STR_DUTY) + ": " + _
                               UtilModule.FormatNumber(decDuty.Value(deltahUnit), digits) + dhLabel + Constants.CRLF + _
                               ResourcesUtil.GetString(STR_MATCH_PENALTY) + ": " + _
                               UtilModule.FormatNumber(decMatchPenalty.Value(deltahUnit), digits) + dhLabel + Constants.CRLF + _
                               ResourcesUtil.GetString(STR_CROSS_PINCH) + ": " + _
                               UtilModule.FormatNumber(decCrossPinch.Value(deltahUnit), digits) + dhLabel)

      ' Enabled without checks, since one exchanger already supplies both a hot and a cold stream.
      radioViewSelection.Enabled = True
      If radioViewSelection.Checked Then radioViewSelection_Click()
   End Sub

   Private Sub Key_Pressed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
      Dim PressedChar As Char = e.KeyChar
      ' Enter commits the box: tbDTMin goes to DeltaTMinChanged and every other box goes to the
      ' supertarget range update.
      If Asc(PressedChar) = Keys.Enter Then
         e.Handled = True
         If sender.Equals(tbDTMin) Then
            DeltaTMinChanged()
         Else
            SupertargetCurveRangeChanged()
         End If
         ' mboolIsLoading is raised while focus moves to the next control, so handlers that check
         ' it, such as DeltaTHXUnitChanged, return early during the move.
         mboolIsLoading = True
         If TypeOf (sender) Is Control Then SelectNextControl(CType(sender, Control), True, True, True, True)
         mboolIsLoading = False
      ElseIf Not UtilModule.IsValidDigit(PressedChar) Then  'Inhibit unwanted characters.
         e.Handled = True
      End If
   End Sub

   Private Sub ExchangerCurves_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
      ' Re-centering happens only while the label is visible, because a hidden label needs no
      ' position.
      If lbCurveNotAvailable.Visible Then
         'Keep the curve not available label centered.
         lbCurveNotAvailable.Location = UtilModule.CalculateCenterPosition(lbCurveNotAvailable.Size, PanelGraph.Size)
      End If
   End Sub

   ''' <summary>
   ''' Although named for a tab index change, this is wired to the tab control's Click event.
   ''' </summary>
   Private Sub TabSelector_TabIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabSelector.Click
      'Function used to refresh the form regarding the type of the selected tab.
      RefreshControlStatus()

      'A stream is no more selected. So we set all the streams has not selected.
      mobjGraphs.UnlightCCSerie(True)
      mobjGraphs.UnlightCCSerie(False)

      Dim intIndex As Integer = TabSelector.SelectedIndex
      Dim isSelectionFinished As Boolean

      'First we need to know if we are selecting a exchanger or a stream.
      isSelectionFinished = (intIndex = GetStreamTabIndex())

      ' On the stream tab both list handlers are replayed so that the current selections are
      ' highlighted again and the tooltips rebuilt. On the exchanger tab the exchanger handler is
      ' replayed, and on any other tab nothing stays highlighted.
      If isSelectionFinished Then
         lstDemand_Click()
         lstSource_Click()
      Else 'We are selecting a exchanger.
         isSelectionFinished = (intIndex = GetExchangerTabIndex())

         If isSelectionFinished Then
            lstExchanger_Click()
         End If
      End If
   End Sub

   Private Sub DeltaTHXUnitChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
      ' Ignored while mboolIsLoading is set, for example while Key_Pressed moves focus.
      If mboolIsLoading Then Exit Sub

      Dim objCurrentUnit As Units.AUnit = UcCoolDTMin.ComboBox1.SelectedItem

      ' If no unit is selected in the combo box, the base delta-temperature unit is used.
      If objCurrentUnit Is Nothing Then objCurrentUnit = Units.DeltaTemperature.Unit.BaseUnit

      ' The controller's DeltaT is converted to the newly chosen unit and stored again, so the
      ' same difference is now held in that unit.
      mobjController.DeltaT = New DeltaTemperature(mobjController.DeltaT.Value(objCurrentUnit), objCurrentUnit)

   End Sub

   Private Sub GraphMouseMove(ByVal XValue As Decimal, ByVal YValue As Decimal)
      ' Cursor tracking applies only while the composite graph is the selected one.
      If Not menumSelectedGraphic = CurveType.Composite Then Exit Sub

      ' The guide line orientation picks which cursor-line update runs, and a disabled guide line
      ' hides both the annotation and the cursor line.
      Select Case (mobjGraphs.Item(CurveType.Composite).GuideLineOrientation)
         Case GuideLine.GuideLineOrientation.Horizontal
            UpdateHCursorLineOverStreams(XValue, YValue)

         Case GuideLine.GuideLineOrientation.Vertical
            UpdateVCursorLineOverStreams(XValue, YValue)

         Case GuideLine.GuideLineOrientation.Disabled
            mobjGraphs.HideCCStreamsAnnotation()
            mobjGraphs.HideCursorLine(CurveType.Composite)

      End Select
   End Sub

   Private Sub GraphZoomChanged(ByVal CurveType As CurveType, ByVal IsZoomed As Boolean)
      ' Reset zoom is enabled only while the graph is zoomed; the curve type passed in is not
      ' used.
      If IsZoomed Then
         cmdResetZoom.Enabled = True
      Else
         cmdResetZoom.Enabled = False
      End If
   End Sub

   Private Sub GuideLineOrientationChanged(sender As Object, e As EventArgs)
      ' The orientation is parsed from the combo box text and applied to the composite graph
      ' before the annotation and cursor line are shown or hidden to match it.
      mobjGraphs.Item(CurveType.Composite).GuideLineOrientation = GuideLine.ParseGuideLineOrientation(cboCursorLine.ControlText)

      Select Case mobjGraphs.Item(CurveType.Composite).GuideLineOrientation

         Case GuideLine.GuideLineOrientation.Disabled
            mobjGraphs.HideCCStreamsAnnotation()
            mobjGraphs.HideCursorLine(CurveType.Composite)
         Case Else
            mobjGraphs.ShowCCStreamsAnnotation()
            mobjGraphs.ShowCursorLine(CurveType.Composite)
      End Select
   End Sub
   Private Sub ExchangerCurves_Load(sender As Object, e As EventArgs) Handles MyBase.Load
      ' The control status is refreshed once on load so that the controls match the initially
      ' selected tab.
      RefreshControlStatus()
   End Sub

   Public Delegate Sub RenameContainerNameEventHandler(ByVal Name As String)

End Class
End Namespace
