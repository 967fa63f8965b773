' Works out which process streams a cursor line on the composite curve crosses, and builds the hot
' and cold annotation text for it; it also handles zoom, full-screen display, cloning, curve-type
' switching, the ΔTmin and supertarget range inputs, and the demand list selection. A horizontal
' cursor gives a temperature and goes straight to GetStreamsAt. A vertical cursor gives a heat
' load, which InterpolateCCTemperature first turns into a temperature on the hot or cold curve.
' Both paths end in _GraphWrapper.UpdateCCStreamsAnnotation. The code shares _Streams,
' _CompositeCurvePoints, _UnitManager, _GraphWrapper and the selected-curve fields with the rest
' of the class.
#Region "Imports"

Imports System.Windows.Forms
Imports GalviNor.Util.ModuleString
Imports GalviNor.Util.Form

Imports GalviNor.Units

Imports GalviNor.Util.Collections.Generic

Imports GalviNor.Util.Strings
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model.InputDataFormatUtil
Imports System.Collections.Generic
Imports System.Drawing
Imports GalviNor.Util.Mathemathics

Imports GalviNor.Util.UtilModule
Imports System.ComponentModel
Imports System.Linq
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
#End Region

Namespace HeatExchange.PinchII.NetworkForm
Partial Public Class ExchangerCurves
    Inherits UserControl
    Implements ICloneable

#Region "Methods"

    ''' <summary>
    ''' A hot stream cools from InitialTemperature down to FinalTemperature, and a cold stream heats
    ''' the other way, so the range test is reversed for each side. The comparisons are strict, so a
    ''' stream whose end is exactly at Value is left out. For example, a hot stream running 150→60
    ''' is listed at 100 but not at 60. Utility streams are never listed.
    ''' </summary>
    Private Function GetStreamsAt(Value As Temperature, IsHot As Boolean) As List(Of String)
        Dim list As IList(Of String) = New List(Of String)
        For Each inf In _Streams
            If IsHot And inf.IsHotStream And Not TypeOf inf.Stream Is UtilityStream Then
                If Value > inf.Stream.FinalTemperature And Value < inf.Stream.InitialTemperature Then _
                list.Add(inf.Stream.Name)
            ElseIf Not IsHot And inf.IsColdStream And Not TypeOf inf.Stream Is UtilityStream Then
                If Value > inf.Stream.InitialTemperature And Value < inf.Stream.FinalTemperature Then _
                list.Add(inf.Stream.Name)
            End If
        Next
        Return list
    End Function 'GetStreamsAt

    ''' <summary>
    ''' Turns a load into a temperature on the chosen composite curve, then uses the temperature
    ''' overload. When interpolation fails, the Decimal.MaxValue sentinel is passed on as the
    ''' temperature.
    ''' </summary>
    Private Function GetStreamsAt(Value As HeatLoad, IsHot As Boolean) As List(Of String)
        Dim temp As Temperature = InterpolateCCTemperature(_CompositeCurvePoints, Value, IsHot, _UnitManager)
        Return GetStreamsAt(temp, IsHot)
    End Function

    ''' <summary>
    ''' Walks PinchPoints in the order given. pp1 ends as the last valid point whose X lies below
    ''' Load, and pp2 as the first valid point at or above it. This brackets the load correctly only
    ''' if the points rise in X along the chosen curve.
    ''' </summary>
    Public Shared Function InterpolateCCTemperature(PinchPoints As IEnumerable(Of PinchPoint), Load As HeatLoad,
                                                     IsHot As Boolean, unitManager As PinchIIUnitManager) As Temperature
        ' Decimal.MaxValue is the same sentinel returned when Load falls outside the curve;
        ' UpdateVCursorLineOverStreams screens results with UnitUtil.IsValidNumber.
        If PinchPoints Is Nothing Then Return New Temperature(Decimal.MaxValue)
        Dim pp1 As PinchPoint = Nothing
        Dim pp2 As PinchPoint = Nothing
        For Each pinchp As PinchPoint In PinchPoints
            ' And binds tighter than Or, so this reads (IsHot And hot X valid) Or (Not IsHot And
            ' cold X valid). Points with no X on the chosen side are skipped entirely.
            If IsHot And UnitUtil.IsValidNumber(pinchp.Courbe2XHot) Or Not IsHot And UnitUtil.IsValidNumber(pinchp.Courbe2XCold) Then
                ' Because the test is strict, a point exactly at Load becomes pp2. If Load equals
                ' the first point's X, pp1 stays Nothing and the sentinel is returned.
                If (pinchp.Courbe2XHot < Load And IsHot) Or (pinchp.Courbe2XCold < Load And Not IsHot) Then
                    pp1 = pinchp
                Else
                    pp2 = pinchp
                    Exit For
                End If
            End If
        Next
        ' Both neighbours are needed. A load left of the first point leaves pp1 Nothing, and a
        ' load right of the last point leaves pp2 Nothing; both cases return the sentinel.
        If Not pp1 Is Nothing And Not pp2 Is Nothing Then
            Dim pt1 As PointF
            Dim pt2 As PointF
            If IsHot Then
                ' The hot and cold curves share the Courbe2Y temperature axis; only the X heat
                ' load differs between them.
                pt1 = New PointF(pp1.Courbe2XHot.Value(unitManager.DefaultHeatLoadUnit),
                                 pp1.Courbe2Y.Value(unitManager.DefaultTemperatureUnit))
                pt2 = New PointF(pp2.Courbe2XHot.Value(unitManager.DefaultHeatLoadUnit),
                                 pp2.Courbe2Y.Value(unitManager.DefaultTemperatureUnit))
            Else
                pt1 = New PointF(pp1.Courbe2XCold.Value(unitManager.DefaultHeatLoadUnit),
                                 pp1.Courbe2Y.Value(unitManager.DefaultTemperatureUnit))
                pt2 = New PointF(pp2.Courbe2XCold.Value(unitManager.DefaultHeatLoadUnit),
                                 pp2.Courbe2Y.Value(unitManager.DefaultTemperatureUnit))
            End If
            ' Load is converted to the default heat-load unit so it matches the point X values.
            ' For example, points (100, 80) and (300, 120) with Load 200 lie on a line giving 100
            ' in the default temperature unit.
            Dim Temp As New Temperature(LinearInterpolation(pt1, pt2, Convert.ToDouble(Load.Value(unitManager.DefaultHeatLoadUnit))),
                                        unitManager.DefaultTemperatureUnit)
            Return Temp
        Else
            Return New Temperature(Decimal.MaxValue)
        End If
    End Function

    ''' <summary>
    ''' YValue is a temperature in the default unit; XValue is not used here. Each list is a header
    ''' line followed by one stream name per line.
    ''' </summary>
    Private Sub UpdateHCursorLineOverStreams(XValue As Decimal, YValue As Decimal)
        Dim unitT As Temperature.Unit = _UnitManager.DefaultTemperatureUnit
        ' FormatNumber rounds only the displayed header to whole degrees; the lookup below uses
        ' the full YValue.
        Dim strHotStreams As String = String.Format("{0}  {1} {2}:{3}",
                                                    GetString(STR_HOT_STREAMS),
                                                    FormatNumber(YValue, 0), unitT.Symbol, NEW_LINE)
        Dim tempHot As IList(Of String) = GetStreamsAt(New Temperature(YValue, unitT), True)
        For Each stream As String In tempHot
            strHotStreams = strHotStreams & stream & NEW_LINE
        Next
        ' When no stream matches, the whole text, header included, is replaced by the no-stream
        ' message.
        If tempHot.Count = 0 Then strHotStreams = GetString(STR_NO_HOT_STREAM)
        Dim strColdStreams As String = String.Format("{0}  {1} {2}:{3}",
                                                     GetString(STR_COLD_STREAMS),
                                                     FormatNumber(YValue, 0), unitT.Symbol, NEW_LINE)
        Dim tempCold As IList(Of String) = GetStreamsAt(New Temperature(YValue, unitT), False)
        For Each stream As String In tempCold
            strColdStreams = strColdStreams & stream & NEW_LINE
        Next
        If tempCold.Count = 0 Then strColdStreams = GetString(STR_NO_COLD_STREAM)
        _GraphWrapper.UpdateCCStreamsAnnotation(strHotStreams, strColdStreams)
    End Sub

    ''' <summary>
    ''' XValue is a heat load, and it is mapped separately onto the hot and cold curves, because the
    ''' two curves generally give different temperatures at the same load. YValue is not used. The
    ''' method exits early without a unit manager, since every default unit comes from it.
    ''' </summary>
    Private Sub UpdateVCursorLineOverStreams(XValue As Decimal, YValue As Decimal)
        If _UnitManager Is Nothing Then Exit Sub
        Dim unitT As Temperature.Unit = _UnitManager.DefaultTemperatureUnit
        Dim unitL As HeatLoad.Unit = _UnitManager.DefaultHeatLoadUnit
        Dim hotTemp As Temperature = InterpolateCCTemperature(_CompositeCurvePoints, New HeatLoad(XValue, unitL),
                                                              True, _UnitManager)
        Dim ColdTemp As Temperature = InterpolateCCTemperature(_CompositeCurvePoints, New HeatLoad(XValue, unitL),
                                                               False, _UnitManager)
        Dim strHotStreams As String
        ' An invalid temperature, such as the sentinel for a load outside the curve, shows the
        ' no-stream message instead of a header.
        If UnitUtil.IsValidNumber(hotTemp) Then
            strHotStreams = String.Format("{0}  {1} {2}:{3}",
                                          GetString(STR_HOT_STREAMS),
                                          FormatNumber(hotTemp.Value(unitT), 0), unitT.Symbol, NEW_LINE)
            Dim ll As List(Of String) = GetStreamsAt(hotTemp, True)
            For Each s As String In ll
                strHotStreams &= s & NEW_LINE
            Next
            If ll.Count = 0 Then strHotStreams = GetString(STR_NO_HOT_STREAM)
        Else
            strHotStreams = GetString(STR_NO_HOT_STREAM)
        End If
        Dim strColdStreams As String
        If UnitUtil.IsValidNumber(ColdTemp) Then
            strColdStreams = String.Format("{0}  {1} {2}:{3}",
                                           GetString(STR_COLD_STREAMS),
                                           FormatNumber(ColdTemp.Value(unitT), 0), unitT.Symbol, NEW_LINE)
            Dim ll As List(Of String) = GetStreamsAt(ColdTemp, False)
            For Each s As String In ll
                strColdStreams &= s & NEW_LINE
            Next
            If ll.Count = 0 Then strColdStreams = GetString(STR_NO_COLD_STREAM)
        Else
            strColdStreams = GetString(STR_NO_COLD_STREAM)
        End If
        _GraphWrapper.UpdateCCStreamsAnnotation(strHotStreams, strColdStreams)
    End Sub

    ''' <summary>
    ''' Resets the zoom only for the curve type currently shown, then refreshes the enabled state of
    ''' the controls.
    ''' </summary>
    Private Sub ResetZoom(sender As Object, e As EventArgs)
        _GraphWrapper.ResetZoom(_TypeSelectedGraphic)
        RefreshControlStatus()
    End Sub

    Private Sub ShowFullScreen(sender As Object, e As EventArgs)
        ' The full-screen view shows a copy made by the copy constructor, not this instance.
        Dim control As ExchangerCurves = New ExchangerCurves(Me)
        If control.TabSelector.TabCount.Equals(1) Then
            If TabSelector.TabCount > 1 Then
                If TabSelector.TabPages.ContainsKey(_TabExchanger.Name) Then TabSelector.TabPages.RemoveByKey(_TabExchanger.Name)
            End If
        End If
        control.ScreenSize = enumScreenSize.FullScreen
        Dim form As New FinishDialogBox(GetString(STR_CURVES), control, ColorThemeType.Summer, False)
        ' The handler is attached before the dialog opens so the dialog title follows renames. It
        ' is detached after the dialog closes, before both objects are disposed.
        AddHandler control.RenameContainerName, AddressOf form.RenameForm
        control.RefreshForm()
        form.ShowDialog()
        RemoveHandler control.RenameContainerName, AddressOf form.RenameForm
        form.Dispose()
        control.Dispose()
        control = Nothing
    End Sub

    ''' <summary>
    ''' Uses the same copy constructor as the full-screen view.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Return New ExchangerCurves(Me)
    End Function

#End Region

#Region "Methods: Source and Demand"

    ''' <summary>
    ''' A negative index means the exchanger is not in _Exchangers, and the current selection is
    ''' then left as is.
    ''' </summary>
    Private Sub SelectExchanger(ID As Guid)
        Dim index As Integer = GetIndexOfExchanger(ID)
        If index <= -1 Then Exit Sub
        lstExchangers.SelectedItem = _Exchangers(index)
    End Sub

#End Region

#Region "Events"

    ''' <summary>
    ''' Maps the combo text back to a curve type by comparing it with each type's display string.
    ''' Text that matches nothing keeps the previous type but still redraws.
    ''' </summary>
    Private Sub SelectedCurveChanged(sender As Object, e As EventArgs)
        Dim str As String = cboCurveType.SelectedItem.ToString

        'Pinch Composite Curve
        If str = Parser.CurveTypeToString(Parser.CurveType.Composite) Then
            _TypeSelectedGraphic = Parser.CurveType.Composite
            'Pinch Grand Composite Curve
        ElseIf str = Parser.CurveTypeToString(Parser.CurveType.GrandComposite) Then
            _TypeSelectedGraphic = Parser.CurveType.GrandComposite
            'Target Hot
        ElseIf str = Parser.CurveTypeToString(Parser.CurveType.TargetHot) Then
            _TypeSelectedGraphic = Parser.CurveType.TargetHot
            'Target Cold
        ElseIf str = Parser.CurveTypeToString(Parser.CurveType.TargetCold) Then
            _TypeSelectedGraphic = Parser.CurveType.TargetCold
        End If
        ShowGraph()
        RefreshControlStatus()
        RenameContainerNameOccur()
    End Sub

    ''' <summary>
    ''' Validating handler that never cancels, so unparsable text is silently ignored. It is skipped
    ''' while loading so that filling the controls does not write back into the network. Celsius is
    ''' the fallback when no unit is selected.
    ''' </summary>
    Private Sub DeltaTMinChanged(sender As Object, e As CancelEventArgs)
        If _IsLoading Then Exit Sub
        If _Network Is Nothing Then Exit Sub
        Dim u As AUnit = UcCoolDTMin.ComboBox1.SelectedItem
        If u Is Nothing Then u = DeltaTemperature.Unit.Celsius
        Dim num As Decimal
        If Decimal.TryParse(tbDTMin.Text, num) Then _Network.GlobalDt = New DeltaTemperature(num, u)
    End Sub

    Private Sub IncludeEffluentChanged(sender As Object, e As EventArgs)
        RefreshForm()
    End Sub

    ''' <summary>
    ''' Graphics are indexed 1–4: composite, grand composite, hot target, cold target. In exchanger
    ''' mode the source/demand lists and the exchanger list are rebuilt from exchangers; otherwise
    ''' the lists are rebuilt from streams.
    ''' </summary>
    Private Sub cmdCC_Click()
        _IndexSelectedGraphic = 1
        If _AnalysisType = InputDataFormat.HeatExchangers Then
            RefreshSourceAndDemandListsExchangerMode()
            RefreshExchangersList()
        Else
            RefreshSourceAndDemandListStreamMode()
        End If

        AffichageCourbecomposite()
    End Sub

    Private Sub cmdGCC_Click()
        _IndexSelectedGraphic = 2
        AffichageCourbeGrandeComposite()
    End Sub

    Private Sub cmdSupertargetHot_Click()
        _IndexSelectedGraphic = 3
        AffichageCourbeHotTargeting()
    End Sub
    Private Sub cmdSupertargetCold_Click()
        _IndexSelectedGraphic = 4
        AffichageCourbe4()
    End Sub

    ''' <summary>
    ''' Reads the supertarget range and redraws only when something changed. Text that fails to
    ''' parse leaves the stored value as it was.
    ''' </summary>
    Private Sub SupertargetCurveRangeChanged(sender As Object, e As CancelEventArgs)
        Dim DT As Decimal = 0
        Dim t As Integer = 0
        Dim doShowGraph As Boolean = False
        If Decimal.TryParse(tbDTMaximum.Text, DT) Then
            If Not _DeltaTMaximum.Equals(DT) Then doShowGraph = True
            _DeltaTMaximum = New DeltaTemperature(DT, _UnitManager.DefaultDeltaTemperatureUnit)
        End If

        If Decimal.TryParse(tbDTMinimum.Text, DT) Then
            ' A negative minimum is clamped to 0, and the textbox is rewritten to show that.
            If DT < Decimal.Zero Then
                DT = 0
                tbDTMinimum.Text = CStr(DT)
            End If
            If Not _DeltaTMinimum.Equals(DT) Then doShowGraph = True
            _DeltaTMinimum = New DeltaTemperature(DT, _UnitManager.DefaultDeltaTemperatureUnit)
        End If

        ' Keeps the minimum no greater than the maximum. For example, min 20 with max 10 raises
        ' the max to 20 and redraws.
        If _DeltaTMaximum < _DeltaTMinimum Then
            _DeltaTMaximum = _DeltaTMinimum
            tbDTMaximum.Text = UnitUtil.FormatNumber(_DeltaTMaximum)
            doShowGraph = True
        End If

        If Integer.TryParse(tbDTSteps.Text, t) Then
            ' The change flag is set before the sign check, so a negative count restores the
            ' textbox to the stored count yet still triggers a redraw.
            If Not _DeltaTSteps.Equals(t) Then doShowGraph = True
            If t < 0 Then
                tbDTSteps.Text = FormatNumber(_DeltaTSteps)
            Else
                _DeltaTSteps = t
            End If
        End If
        If doShowGraph Then ShowGraph()
    End Sub

    ''' <summary>
    ''' cmdCC_Click rebuilds both lists, which would lose the user's selection. The selections are
    ''' saved before the call and put back afterwards.
    ''' </summary>
    Private Sub radioViewAll_Click(sender As Object, e As EventArgs)
        _GraphWrapper.ShowCursorLine(Parser.CurveType.Composite)
        _GraphWrapper.ShowCCStreamsAnnotation()
        ShowGraph(Parser.CurveType.Composite)

        Dim tmpDemand As CompositeCurveStreamInfo = lstDemand.SelectedItem
        Dim tempIndexDemand As Integer = lstDemand.SelectedIndex
        Dim tmpSource As CompositeCurveStreamInfo = lstSource.SelectedItem
        Dim tempIndexSource As Integer = lstSource.SelectedIndex
        cmdCC_Click()
        lstDemand.SelectedItem = tmpDemand
        lstDemand.SelectedIndex = tempIndexDemand
        lstSource.SelectedIndex = tempIndexSource
        lstSource.SelectedItem = tmpSource
    End Sub

    Private Sub lstDemand_Click(sender As Object, e As EventArgs)
        If lstDemand.SelectedItem Is Nothing Then Exit Sub
        Dim pinchinfo As CompositeCurveStreamInfo = lstDemand.SelectedItem
        ' The demand side is the cold side, so the entry is re-read from _CompositeCurveInfo with
        ' IsHotStream False, using the selected item's ID.
        pinchinfo = GetStreamInfo(pinchinfo.ExchangerID, _AnalysisType, False, _CompositeCurveInfo)
        Dim pinchinfoidx As Integer = lstDemand.SelectedIndex
        Dim strTooltip As String = ""
        Dim cUnit As HeatLoad.Unit = HeatLoad.Unit.BaseUnit
        Dim tUnit As Temperature.Unit = Temperature.Unit.BaseUnit
        If Not _UnitManager Is Nothing Then
            cUnit = _UnitManager.DefaultHeatLoadUnit
            tUnit = _UnitManager.DefaultTemperatureUnit
        End If
        Dim dutyDecimals As Integer = 0
        ' Duty in MMBTU/h is shown with 4 decimals; every other unit is shown as a whole number.
        If cUnit.Symbol.Equals(HeatLoad.Unit.MMBTUPerHour.Symbol) Then dutyDecimals = 4
        ' The previous highlight is cleared before the selected entry's points are highlighted.
        _GraphWrapper.UnlightCCSerie(False)
        _GraphWrapper.HighlightCCSerie(pinchinfo.PinchPoints, False, cUnit, tUnit)
        Dim idx As Integer = -1
        Dim exch As IUnit = Nothing
        ' Only exchanger mode looks up an exchanger. In stream mode, or when no exchanger is
        ' found, the tooltip describes the stream instead.
        If _AnalysisType = InputDataFormat.HeatExchangers Then
            idx = GetIndexOfExchanger(pinchinfo.ExchangerID)
            exch = GetExchanger(pinchinfo.ExchangerID, _Network.GetIUnits)
        End If
        If exch Is Nothing Then
            If Not pinchinfo.StreamInfo.Stream Is Nothing Then
                strTooltip = GetString(STR_STREAMS) & ": " & pinchinfo.StreamInfo.Stream.Name & Constants.CRLF
                strTooltip = strTooltip & GetString(STR_DUTY) & ": " &
                             FormatNumber(pinchinfo.StreamInfo.Duty.Value(cUnit), dutyDecimals) & cUnit.Symbol & Constants.CRLF
                strTooltip = strTooltip & GetString(STR_INIT_TEMP) & ": " &
                             FormatNumber(pinchinfo.StreamInfo.Stream.InitialTemperature.Value(tUnit), 0) & tUnit.Symbol & Constants.CRLF &
                             GetString(STR_FINAL_TEMP) & ": " &
                             FormatNumber(pinchinfo.StreamInfo.Stream.FinalTemperature.Value(tUnit), 0) & tUnit.Symbol
            Else
                ' With neither an exchanger nor a stream, the tooltip and the view-selection state
                ' are left untouched.
                Exit Sub
            End If
        Else
            strTooltip = GetString(STR_EXCHANGER) & ": " & exch.Name & Constants.CRLF
            ' Duty is shown only when the exchanger is also present in the displayed exchanger
            ' list.
            If Not idx.Equals(-1) Then
                strTooltip = strTooltip & GetString(STR_DUTY) & ": " &
                             FormatNumber(exch.Duty.Value(cUnit), dutyDecimals) & " " & cUnit.Symbol & Constants.CRLF
            End If
            strTooltip = strTooltip & GetString(STR_INIT_TEMP) & ": " &
                         FormatNumber(pinchinfo.StreamInfo.Stream.InitialTemperature.Value(tUnit), 0) & " " & tUnit.Symbol &
                         Constants.CRLF &
                         GetString(STR_FINAL_TEMP) & ": " &
                         FormatNumber(pinchinfo.StreamInfo.Stream.FinalTemperature.Value(tUnit), 0) & " " & tUnit.Symbol
        End If
        ToolTipDemand.SetToolTip(lstDemand, strTooltip)

        ' View-selection needs both a source and a demand selected. If that view is already
        ' active, it is reapplied at once for the new selection.
        radioViewSelection.Enabled = IsBothStreamsSelected()
        If radioViewSelection.Checked = True Then radioViewSelection_Click(Me, System.EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' In exchanger mode, ExchangerID is matched against each entry's exchanger; otherwise it is
    ''' matched against the stream GUID. The first entry on the requested side wins. With no match,
    ''' an empty new instance is returned rather than Nothing.
    ''' </summary>
    Private Shared Function GetStreamInfo(ExchangerID As Guid, AnalysisType As InputDataFormat, IsHotStream As Boolean,
                                          List As IEnumerable(Of CompositeCurveStreamInfo)) As CompositeCurveStreamInfo
        If AnalysisType = InputDataFormat.HeatExchangers Then
            For Each c As CompositeCurveStreamInfo In List
                If c.ExchangerID.Equals(ExchangerID) And c.StreamInfo.IsHotStream = IsHotStream Then
                    Return c
                End If
            Next c
        Else
            For Each c As CompositeCurveStreamInfo In List
                If c.StreamInfo.Stream.GUID.Equals(ExchangerID) And c.StreamInfo.IsHotStream = IsHotStream Then
                    Return c
                End If
            Next c
        End If
        Return New CompositeCurveStreamInfo()
    End Function


#End Region

End Class 'ExchangerCurves
End Namespace
