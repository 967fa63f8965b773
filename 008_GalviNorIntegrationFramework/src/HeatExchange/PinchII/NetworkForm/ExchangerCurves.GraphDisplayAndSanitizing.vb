' Prepares and shows the pinch-analysis curves in this control. ShowGraph shows the chart for one
' of four curve types and hides the other three. The selected-streams handler gets a cold and a
' hot curve, either from the chosen exchanger or from the two stream lists, builds pinch points
' from them, sanitizes the points and passes them with the stream names to
' FeedCourbeSelectedStreamsInfo. UpdateExchangersAndStreams rebuilds _Streams (and _Exchangers for
' heat-exchanger analyses) from the network's targeting tool and prunes exchangers whose streams
' are missing. The sanitizing functions replace zero or decreasing loads with 0 or
' Decimal.MaxValue before plotting.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Constants
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Util.UtilModule

Namespace HeatExchange.PinchII.NetworkForm
Partial Public Class ExchangerCurves
    Inherits UserControl
    Implements ICloneable

#Region " Private methods "

    ''' <summary>
    ''' Each case sets every one of the four charts, so exactly one is left visible; a CurveType
    ''' outside these cases changes nothing. A new curve type needs its own case and a line in every
    ''' existing case.
    ''' </summary>
    Private Sub ShowGraph(ByVal CurveType As CurveType)
        Select Case CurveType
            Case CurveType.Composite
                Me._GraphWrapper(CurveType.Composite).Chart.Visible = True
                Me._GraphWrapper(CurveType.GrandComposite).Chart.Visible = False
                Me._GraphWrapper(CurveType.TargetCold).Chart.Visible = False
                Me._GraphWrapper(CurveType.TargetHot).Chart.Visible = False
            Case CurveType.GrandComposite
                Me._GraphWrapper(CurveType.Composite).Chart.Visible = False
                Me._GraphWrapper(CurveType.GrandComposite).Chart.Visible = True
                Me._GraphWrapper(CurveType.TargetCold).Chart.Visible = False
                Me._GraphWrapper(CurveType.TargetHot).Chart.Visible = False
            Case CurveType.TargetCold
                Me._GraphWrapper(CurveType.Composite).Chart.Visible = False
                Me._GraphWrapper(CurveType.GrandComposite).Chart.Visible = False
                Me._GraphWrapper(CurveType.TargetCold).Chart.Visible = True
                Me._GraphWrapper(CurveType.TargetHot).Chart.Visible = False
            Case CurveType.TargetHot
                Me._GraphWrapper(CurveType.Composite).Chart.Visible = False
                Me._GraphWrapper(CurveType.GrandComposite).Chart.Visible = False
                Me._GraphWrapper(CurveType.TargetCold).Chart.Visible = False
                Me._GraphWrapper(CurveType.TargetHot).Chart.Visible = True
        End Select
    End Sub

    ''' <summary>
    ''' True only when both the cold (demand) list and the hot (source) list have a selection.
    ''' </summary>
    Private Function IsBothStreamsSelected() As Boolean
        Return lstSource.SelectedItem IsNot Nothing And lstDemand.SelectedItem IsNot Nothing
    End Function

    Private Function GetExchangerTabIndex() As Integer
        ' IndexOfKey returns -1 when no tab page has this key, and then no SelectedIndex
        ' comparison against it can match.
        Return TabSelector.TabPages.IndexOfKey("TabExchangers")
    End Function

    Private Function GetStreamTabIndex() As Integer
        Return TabSelector.TabPages.IndexOfKey("TabStreams")
    End Function

    'This function populates the representation window with the data of the selected streams
    Public Sub radioViewSelection_Click(sender As Object, e As EventArgs)
        ' The index is read once and reused for the entry guard and for the exchanger branch
        ' below.
        Dim ExchangerTabIndex As Integer = GetExchangerTabIndex()

        ' These guards exit before the wait cursor is set, so they need no cursor reset.
        If Me.TabSelector.SelectedIndex = ExchangerTabIndex Then
            If Me.lstExchangers.SelectedItem Is Nothing Then Exit Sub
        Else
            ' lstDemand for exchangers represents itself. It represents streams for streams.
            If Me.lstDemand.SelectedItem Is Nothing Or Me.lstSource.SelectedItem Is Nothing Then Exit Sub
        End If
        ' Set before the later early exits, so it keeps this value even when nothing is drawn.
        _IndexSelectedGraphic = 5
        ' Every early return after this point resets the cursor to Default, as does the normal end
        ' of the method.
        Me.Cursor = Cursors.WaitCursor

        Dim ArrayOfPinchPoint As IList(Of PinchPoint)
        Dim ArrayOfSelectedStream As New List(Of PinchStreamInfo)
        Dim HotStreamName As String = ""
        Dim ColdStreamName As String = ""
        ' On the exchanger tab both initial values are replaced below by lookups through the
        ' exchanger's GUID.
        Dim ColdCurve As CompositeCurveStreamInfo = CType(Me.lstDemand.SelectedItem, CompositeCurveStreamInfo)        'Infos about the selected stream in the COLD stream list
        Dim HotCurve As CompositeCurveStreamInfo = CType(Me.lstSource.SelectedItem, CompositeCurveStreamInfo)        'Infos about the selected stream in the HOT stream list

        Me._GraphWrapper.HideCursorLine(CurveType.Composite)
        Me._GraphWrapper.HideCCStreamsAnnotation()
        If TabSelector.SelectedIndex = ExchangerTabIndex Then
            Dim list As INameAndID = CType(Me.lstExchangers.SelectedItem, INameAndID)

            Dim Exchanger As IUnit = GetExchanger(list.GUID, Me._Network.GetIUnits)
            ' The same exchanger GUID is looked up twice in _CompositeCurveInfo: the False
            ' argument returns its cold side and True its hot side.
            ColdCurve = GetStreamInfo(list.GUID, Me._AnalysisType, False, Me._CompositeCurveInfo) 'Infos about the selected exchanger in the COLD stream list
            HotCurve = GetStreamInfo(list.GUID, Me._AnalysisType, True, Me._CompositeCurveInfo)   'Infos about the selected exchanger in the HOT stream list

        End If

        ' An Index of -1 on either side stops here, before anything is hidden or drawn.
        If ColdCurve.Index.Equals(-1) Or HotCurve.Index.Equals(-1) Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' Cold is added before hot, so when both streams exist ArrayOfSelectedStream holds them in
        ' the order cold, hot.
        If ColdCurve.StreamInfo.Stream IsNot Nothing Then
            ArrayOfSelectedStream.Add(ColdCurve.StreamInfo)
            ColdStreamName = ColdCurve.StreamInfo.Stream.Name
        Else
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        If HotCurve.StreamInfo.Stream IsNot Nothing Then
            ArrayOfSelectedStream.Add(HotCurve.StreamInfo)
            HotStreamName = HotCurve.StreamInfo.Stream.Name
        Else
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' The effluent checkbox decides whether unmatched effluent goes into the generated points;
        ' the same two-stream list is then passed to the sanitizer.
        ArrayOfPinchPoint = SanitizePinchPointsSelection(Me.GeneratePinchPoints(ArrayOfSelectedStream, Me._Network, Me.rbIncludeUnmatchedEffluent.Checked), ArrayOfSelectedStream)


        FeedCourbeSelectedStreamsInfo(ArrayOfPinchPoint, HotStreamName, ColdStreamName)
        Me.Cursor = Cursors.Default

    End Sub

    'This function permits to find a specific stream by its GUID in a list of streams
    Private Shared Function FindStream(Streams As IEnumerable(Of PinchStream), GUID As System.Guid) As PinchStream
        ' Linear search that returns the first stream whose GUID matches; an empty or non-matching
        ' sequence returns Nothing.
        For Each stream As PinchStream In Streams
            If stream.GUID.Equals(GUID) Then
                Return stream
            End If
        Next
        Return Nothing
    End Function


    Private Sub RenameContainerNameOccur()
        Dim TitleName As String = ""
        ' The selected item is matched against the localized strings, so this works only while the
        ' combo items come from the same resource strings. With no match the event is raised with
        ' an empty title.
        Select Case Me.cboCurveType.SelectedItem
            Case ResourcesUtil.GetString(STR_COMPOSITE)
                TitleName = ResourcesUtil.GetString(STR_COMPOSITE_CURVES)
            Case ResourcesUtil.GetString(STR_GRAND_COMPOSITE)
                TitleName = ResourcesUtil.GetString(STR_GRAND_COMPOSITE_CURVE)
            Case ResourcesUtil.GetString(STR_SUPER_TARGET_COLD)
                TitleName = ResourcesUtil.GetString(STR_SUPER_TARGET_COLD_UTILITY_CURVE)
            Case ResourcesUtil.GetString(STR_SUPER_TARGET_HOT)
                TitleName = ResourcesUtil.GetString(STR_SUPER_TARGET_HOT_UTILITY_CURVE)
        End Select
        RaiseEvent RenameContainerName(TitleName)
    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Builds a new list with the same length and order, holding the result of Clone for each
    ''' element. An empty input gives an empty list, and a Nothing input fails in For Each.
    ''' </summary>
    Public Shared Function CopyListOfStructExchangerDiagnosis(List As IEnumerable(Of ExchangerDiagnosis)) As List(Of ExchangerDiagnosis)
        Dim ListOfExchangerDiagnosisCopy As New List(Of ExchangerDiagnosis)
        For Each exchanger As ExchangerDiagnosis In List
            ListOfExchangerDiagnosisCopy.Add(CType(exchanger.Clone, ExchangerDiagnosis))
        Next
        Return ListOfExchangerDiagnosisCopy
    End Function

    Private Sub UpdateExchangersAndStreams()
        Dim DiagnosisList As IList(Of ExchangerDiagnosis) = Nothing
        ' Read before the Nothing check below. The later branches use TargetingTool directly.
        _AnalysisType = TargetingTool.GetAnalysisType(Me._Network)

        If Me._Network IsNot Nothing AndAlso Me._Network.TargetingTool IsNot Nothing Then
            'This option is linked to the Pinch Student version. the condition should be modified if another targeting is developed.
            Me.rbIncludeUnmatchedEffluent.Visible = Me._Network.TargetingTool.IncludeEffluent
        End If

        ' Only heat-exchanger analyses rebuild _Exchangers; otherwise _Exchangers keeps its
        ' previous contents and only _Streams is regenerated.
        If _AnalysisType = InputDataFormatUtil.InputDataFormat.HeatExchangers Then
            DiagnosisList = Me._Network.TargetingTool.DiagnosisList
            _Exchangers = CompositeCurveExchangerInfo.ExchangerDiagnosisListToCurveExchangerList(DiagnosisList)
            _Streams = TargetingTool.GenerateStreamsList(Me._Network, DiagnosisList, rbIncludeUnmatchedEffluent.Checked)
        Else
            DiagnosisList = Me._Network.TargetingTool.DiagnosisList
            _Streams = TargetingTool.GenerateStreamsList(Me._Network, DiagnosisList, rbIncludeUnmatchedEffluent.Checked)
        End If

        If Me.rbIncludeUnmatchedEffluent.Checked = False Then
            If DiagnosisList IsNot Nothing Then


                ' The loop runs backwards so that RemoveAt does not shift entries not yet visited.
                ' The same iCnt indexes DiagnosisList and _Exchangers, so the removal relies on
                ' the two lists lining up entry for entry.
                For iCnt As Integer = DiagnosisList.Count - 1 To 0 Step -1
                    If _AnalysisType = InputDataFormatUtil.InputDataFormat.HeatExchangers Then
                        ' For a diagnosis with an effluent stream only the hot name is checked.
                        ' Otherwise the exchanger is removed only when neither the hot nor the
                        ' cold name is found.
                        If DiagnosisList(iCnt).ContainEffluentStream Then

                            If IsNotInStreamList(_Streams, DiagnosisList(iCnt).HotStreamName) Then
                                _Exchangers.RemoveAt(iCnt)
                            End If
                        Else
                            If IsNotInStreamList(_Streams, DiagnosisList(iCnt).HotStreamName, DiagnosisList(iCnt).ColdStreamName) Then
                                _Exchangers.RemoveAt(iCnt)
                            End If
                        End If
                    Else
                        'Streams do not contain effluent streams
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns False as soon as any stream name equals either argument, so one match is enough to
    ''' keep an exchanger. Example: with streams H1 and C2, the pair H1/C9 gives False. An empty
    ''' list gives True. Names are compared with String.Equals, which is case-sensitive.
    ''' </summary>
    Private Shared Function IsNotInStreamList(List As IEnumerable(Of PinchStreamInfo), HotStreamName As String, ColdStreamName As String) As Boolean
        For Each Strm As PinchStreamInfo In List 'Collection of the PinchStream elements in the network at the examined pinch level
            If Strm.Stream.Name.Equals(HotStreamName) Then
                Return False
            End If
            If Strm.Stream.Name.Equals(ColdStreamName) Then
                Return False
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Single-name form used for effluent diagnoses, where only the hot stream name is checked.
    ''' </summary>
    Private Shared Function IsNotInStreamList(List As IEnumerable(Of PinchStreamInfo), StreamName As String) As Boolean
        For Each Strm As PinchStreamInfo In List 'Collection of the PinchStream elements in the network at the examined pinch level
            If Strm.Stream.Name.Equals(StreamName) Then
                Return False
            End If
        Next
        Return True
    End Function

    Private Sub UpdateInvalidTextbox(ErrorStack As Stack(Of ValidationItem))
        Dim TmpStack As New Stack(Of ValidationItem)
        Dim Item As New ValidationItem

        ' The colour is reset first, so the box turns red only if the current stack still holds a
        ' matching error.
        Me.tbDTMin.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
        While ErrorStack.Count > 0
            Item = ErrorStack.Pop
            TmpStack.Push(Item)

            ' Only items named "Process Heating and Cooling" with PropertyID 1 mark tbDTMin as
            ' invalid; all other items are skipped.
            Select Case Item.Name
                Case "Process Heating and Cooling"
                    Select Case Item.PropertyID
                        Case 1
                            Me.tbDTMin.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                        Case Else

                    End Select
            End Select
        End While

        ' Pops from TmpStack and pushes back, which reverses the order a second time. Example:
        ' with A on top of B, TmpStack ends with B on top, and pushing back restores A on top. The
        ' caller's stack is left as it was.
        While TmpStack.Count > 0
            ErrorStack.Push(TmpStack.Pop)
        End While
    End Sub

    ''' <summary>
    ''' Each caption comes from ResourcesUtil.GetString, so calling this again updates the labels
    ''' from the current resource strings.
    ''' </summary>
    Private Sub UpdateFormLabels()
        Me.Label3.Text = ResourcesUtil.GetString(STR_CASE_ANALYSED)
        Me.Label1.Text = ResourcesUtil.GetString(STR_CURVE_TYPE)
        Me.Label25.Text = ResourcesUtil.GetString(STR_HOT_COMPOSITE)
        Me.Label24.Text = ResourcesUtil.GetString(STR_COLD_COMPOSITE)
        Me.Label26.Text = ResourcesUtil.GetString(STR_PINCH_LOCATION)
        Me.Label2.Text = ResourcesUtil.GetString(STR_TMIN_RANGE)
        Me.Label4.Text = ResourcesUtil.GetString(STR_TO)
        Me.lblXSteps.Text = ResourcesUtil.GetString(STR_STEP_INTERVAL)
        Me.lbDTMin.Text = ResourcesUtil.GetString(STR_MINIMUM_TEMP_APPROACH_TMIN)
        Me.lbCurveNotAvailable.Text = ResourcesUtil.GetString(STR_CURVE_NOT_AVAILABLE)
        Me.radioViewSelection.Text = ResourcesUtil.GetString(STR_VIEW_SELECTED_STREAMS)
        Me.radioViewAll.Text = ResourcesUtil.GetString(STR_VIEW_ALL_STREAMS)
        Me.lbDemand.Text = ResourcesUtil.GetString(STR_COLD_STREAMS_DEMANDS)
        Me.lbSource.Text = ResourcesUtil.GetString(STR_HOT_STREAMS_SOURCES)
        Me.TabExchangers.Text = ResourcesUtil.GetString(STR_EXCHANGERS)
        Me.TabStreams.Text = ResourcesUtil.GetString(STR_STREAMS)
        Me.rbIncludeUnmatchedEffluent.Text = ResourcesUtil.GetString(STR_INCLUDE_UTILITY_WASTE_HEAT_EFFLUENT_STREAMS)
        Me.cboCursorLine.Text = ResourcesUtil.GetString(STR_CURSOR_LINE)
        Me.cmdResetZoom.Text = ResourcesUtil.GetString(STR_RESET_ZOOM)
    End Sub

    ''' <summary>
    ''' Returns a clone of Courbe2Y from the first point whose Courbe2XHot is a valid number. If no
    ''' point qualifies, or the sequence is empty, it returns zero degrees in the unit manager's
    ''' default temperature unit, or in the base unit when there is no unit manager.
    ''' </summary>
    Private Function TrouverPremierPointChaud(arrPinchPoints As IEnumerable(Of PinchPoint)) As Temperature
        Dim i As Integer

        For i = 0 To arrPinchPoints.Count() - 1
            If UnitUtil.IsValidNumber(arrPinchPoints.ElementAtOrDefault(i).Courbe2XHot) Then
                Return DirectCast(arrPinchPoints.ElementAtOrDefault(i).Courbe2Y.Clone, Temperature)
            End If
        Next i

        If Me._UnitManager Is Nothing Then
            Return New Temperature(0, Temperature.Unit.BaseUnit)

        Else
            Return New Temperature(0, Me._UnitManager.DefaultTemperatureUnit)
        End If
    End Function

    ''' <summary>
    ''' In the default mode, a cold load that rounds to 0 at 5 decimals becomes Decimal.MaxValue and
    ''' a hot load that does becomes a real 0; ColdThreshold swaps these roles. Invalid Courbe1X and
    ''' Courbe1Y values become 0 in the given units.
    ''' </summary>
    Private Function SanitizePinchPoints(PinchPoints As IEnumerable(Of PinchPoint), HeatLoadUnit As HeatLoad.Unit, TemperatureUnit As Temperature.Unit, Optional ColdThreshold As Boolean = False) As List(Of PinchPoint)
        Dim Pnt As PinchPoint
        Dim SanitizedPinchPoints As IList(Of PinchPoint) = New List(Of PinchPoint)
        Dim PreviousColdValues As Decimal = Decimal.MaxValue
        Dim PreviousHotValues As Decimal = Decimal.MaxValue

        For Each Pnt In PinchPoints
            If Not ColdThreshold Then
                If Pnt.Courbe2XCold.Value(HeatLoadUnit, 5) = 0 Then Pnt.Courbe2XCold = New HeatLoad(Decimal.MaxValue)
                If Pnt.Courbe2XHot.Value(HeatLoadUnit, 5) = 0 Then Pnt.Courbe2XHot = New HeatLoad(0, HeatLoadUnit)
            Else
                If Pnt.Courbe2XCold.Value(HeatLoadUnit, 5) = 0 Then Pnt.Courbe2XCold = New HeatLoad(0, HeatLoadUnit)
                If Pnt.Courbe2XHot.Value(HeatLoadUnit, 5) = 0 Then Pnt.Courbe2XHot = New HeatLoad(Decimal.MaxValue)
            End If

            ' Loads must not decrease along the list: when the previous value is a valid number
            ' and larger than this point's, the point is marked with Decimal.MaxValue. The
            ' previous values are the last ones kept: a marked point does not replace them.
            If IsValidNumber(PreviousColdValues) AndAlso PreviousColdValues > Pnt.Courbe2XCold.Value(HeatLoadUnit) Then Pnt.Courbe2XCold = New HeatLoad(Decimal.MaxValue)
            If IsValidNumber(PreviousHotValues) AndAlso PreviousHotValues > Pnt.Courbe2XHot.Value(HeatLoadUnit) Then Pnt.Courbe2XHot = New HeatLoad(Decimal.MaxValue)
            If UnitUtil.IsValidNumber(Pnt.Courbe1X) = False Then Pnt.Courbe1X = New HeatLoad(0, HeatLoadUnit)
            If UnitUtil.IsValidNumber(Pnt.Courbe1Y) = False Then Pnt.Courbe1Y = New Temperature(0, TemperatureUnit)

            SanitizedPinchPoints.Add(Pnt)

            If IsValidNumber(Pnt.Courbe2XCold.Value(HeatLoadUnit)) Then PreviousColdValues = Pnt.Courbe2XCold.Value(HeatLoadUnit)
            If IsValidNumber(Pnt.Courbe2XHot.Value(HeatLoadUnit)) Then PreviousHotValues = Pnt.Courbe2XHot.Value(HeatLoadUnit)
        Next

        Dim iCnt As Integer = 0
        ' Walks the leading points whose hot load is 0 or Decimal.MaxValue. When point 0 has a
        ' non-zero cold load, each zero in that run except the last becomes Decimal.MaxValue.
        ' Example: hot loads 0, 0, 0, 50, 80 become Max, Max, 0, 50, 80 and the loop ends with
        ' iCnt 3.
        While iCnt < SanitizedPinchPoints.Count AndAlso (SanitizedPinchPoints(iCnt).Courbe2XHot.Value(HeatLoadUnit) = 0 Or SanitizedPinchPoints(iCnt).Courbe2XHot.Value = Decimal.MaxValue)
            ' The iCnt < Count - 2 bound keeps the lookahead at iCnt + 1 inside the list and
            ' leaves the last two points unmarked.
            If SanitizedPinchPoints(0).Courbe2XCold.Value(HeatLoadUnit) <> 0 And iCnt < SanitizedPinchPoints.Count() - 2 Then
                If SanitizedPinchPoints(iCnt + 1).Courbe2XHot.Value(HeatLoadUnit) = 0 Then SanitizedPinchPoints(iCnt).Courbe2XHot = New HeatLoad(Decimal.MaxValue)
            End If
            iCnt += 1
        End While


        ' The last point of the leading run (point 0 if there is no run) becomes the hot curve's
        ' zero-load start. Its temperature is cloned into _HotStartingPoint.
        If iCnt > 0 Then
            SanitizedPinchPoints(iCnt - 1).Courbe2XHot = New HeatLoad(0, HeatLoadUnit)
            _HotStartingPoint = CType(SanitizedPinchPoints(iCnt - 1).Courbe2Y.Clone, Temperature)
        ElseIf iCnt = 0 Then
            _HotStartingPoint = CType(SanitizedPinchPoints(iCnt).Courbe2Y.Clone, Temperature)
            SanitizedPinchPoints(iCnt).Courbe2XHot = New HeatLoad(0, HeatLoadUnit)
        End If

        ' The list was created as a List(Of PinchPoint), so this cast succeeds.
        Return CType(SanitizedPinchPoints, List(Of PinchPoint))
    End Function

    ''' <summary>
    ''' Works in kilowatts only: loads that round to 0 at 5 decimals are set to an exact 0 kW, with
    ''' none of the Decimal.MaxValue marking used above. The list is then handed to DifferentStreams
    ''' or MixedStreams, chosen by AllStreamPointsDifferents, before the same list object is
    ''' returned.
    ''' </summary>
    Private Function SanitizePinchPointsSelection(PinchPoints As IEnumerable(Of PinchPoint), Streams As IEnumerable(Of PinchStreamInfo)) As List(Of PinchPoint)
        Dim Pnt As PinchPoint
        Dim SanitizedPinchPoints As IList(Of PinchPoint) = New List(Of PinchPoint)
        For Each Pnt In PinchPoints

            If Pnt.Courbe2XCold.Value(HeatLoad.Unit.KiloWatt, 5) = 0 Then Pnt.Courbe2XCold = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            If Pnt.Courbe2XHot.Value(HeatLoad.Unit.KiloWatt, 5) = 0 Then Pnt.Courbe2XHot = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            SanitizedPinchPoints.Add(Pnt)
        Next

        If AllStreamPointsDifferents(SanitizedPinchPoints) Then
            DifferentStreams(SanitizedPinchPoints, Streams)
        Else
            MixedStreams(SanitizedPinchPoints, Streams)
        End If
        Return CType(SanitizedPinchPoints, List(Of PinchPoint))
    End Function

#End Region

End Class
End Namespace
