' Computes pinch-analysis curves for a network and loads them into this control's charts. Each
' display routine follows the same path. It builds a stream list from the network through
' TargetingTool and runs DllCanPinch.Calculus. It then passes the resulting points to a matching
' Feed method. That method picks display units from _UnitManager, passes the points through
' SanitizePinchPoints, hands them to _GraphWrapper for one CurveType, titles the axes and shows
' that chart. Composite-curve points are also kept in _CompositeCurvePoints, and each one is
' linked to every stream whose temperature span covers it. The super-target routines sweep ΔTmin
' over a range and record the minimum hot or cold utility at each step.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.HeatExchange.PinchII
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework

Namespace HeatExchange.PinchII.NetworkForm
Partial Public Class ExchangerCurves
	Inherits System.Windows.Forms.UserControl
	Implements ICloneable

	Public Sub LinkPinchPointsInformation()
		Dim streamHotInitialTemperature, streamHotFinalTemperature As Temperature
		' Rebuilds each stream's PinchPoints from scratch, so it must run after
		' _CompositeCurvePoints has been replaced. Entries without a Stream keep whatever list
		' they already had.
		For Each Courbe As CompositeCurveStreamInfo In _CompositeCurveInfo
			If Not Courbe.StreamInfo.Stream Is Nothing Then
				Courbe.PinchPoints.Clear()
				For Each ApexHot As PinchPoint In _CompositeCurvePoints
					streamHotInitialTemperature = CType(Courbe.StreamInfo.Stream.InitialTemperature.Clone(), Temperature)
					streamHotFinalTemperature = CType(Courbe.StreamInfo.Stream.FinalTemperature.Clone(), Temperature)
					' A hot stream runs from a higher initial to a lower final temperature, and a
					' cold stream runs the other way, so the two bounds swap roles. Both bounds
					' are inclusive. For example, a hot stream from 150 to 80 gets a point at
					' Courbe2Y = 80 but not one at 79.
					If Courbe.StreamInfo.IsHotStream Then
						If streamHotFinalTemperature <= ApexHot.Courbe2Y And streamHotInitialTemperature >= ApexHot.Courbe2Y Then
							Courbe.PinchPoints.Add(ApexHot)
						End If
					Else
						If streamHotInitialTemperature <= ApexHot.Courbe2Y And streamHotFinalTemperature >= ApexHot.Courbe2Y Then
							Courbe.PinchPoints.Add(ApexHot)
						End If
					End If
				Next
			End If
		Next
	End Sub

	Private Shared Function GeneratePinchPoints(ByVal Network As ANetwork, ByVal IncludeEffluents As Boolean) As List(Of PinchPoint)
		Dim Cal As New DllCanPinch(False)
		Dim streams As IList(Of PinchStreamInfo) = New List(Of PinchStreamInfo)
		' The list created just above is replaced here, so only the list from GenerateStreamsList
		' reaches Calculus. Unlike AffichageCourbecomposite, this list is not filtered by IsValid
		' or ValidateStream.
		streams = TargetingTool.GenerateStreamsList(Network, Network.TargetingTool.DiagnosisList, IncludeEffluents)
		' The last argument tells Calculus whether ΔTmin comes from individual stream
		' contributions rather than the single global value.
		Return Cal.Calculus(Network.GlobalDt, streams, Network.DTMinType = DTMinType.IndividualContribution)
	End Function

	Private Shared Function GeneratePinchPoints(ByVal streams As List(Of PinchStreamInfo), ByVal network As ANetwork, ByVal includeEffluents As Boolean) As List(Of PinchPoint)
		Dim Cal As New DllCanPinch(False)
		Return Cal.Calculus(network.GlobalDt, streams, network.DTMinType = DTMinType.IndividualContribution)
	End Function

	Private Sub AffichageCourbecomposite()
		' _Streams must already be non-null for anything to happen, even though it is regenerated
		' a few lines below.
		If _Streams Is Nothing Then Exit Sub
		If _Network Is Nothing Then Exit Sub
		Cursor = System.Windows.Forms.Cursors.WaitCursor

		Dim bIsColdPinch As Boolean = False
		Dim PinchPoints As IList(Of PinchPoint)
		Dim Cal As New DllCanPinch(False)
		Dim streams As IList(Of PinchStreamInfo) = New List(Of PinchStreamInfo)

		_Streams = TargetingTool.GenerateStreamsList(_Network, _Network.TargetingTool.DiagnosisList, rbIncludeUnmatchedEffluent.Checked)

		If _Streams.Count > 0 Then

			' Only streams that pass both IsValid and TargetingTool.ValidateStream go to the
			' calculation. _Streams itself keeps the unfiltered list.
			For Each analysisStream In _Streams
				If analysisStream.Stream.IsValid And TargetingTool.ValidateStream(analysisStream.Stream) Then
					streams.Add(analysisStream)
				End If
			Next

			PinchPoints = Cal.Calculus(_Network.GlobalDt, streams, _Network.DTMinType = DTMinType.IndividualContribution)
			' This early return restores the cursor but skips the preview refresh at the end.
			If PinchPoints Is Nothing OrElse PinchPoints.Count = 0 Then
				Cursor = System.Windows.Forms.Cursors.Default
				Return
			End If

			' A minimum cold utility of -1 or less sets the flag that FeedCourbeCCInfo receives as
			' ColdThreshold and forwards to SanitizePinchPoints.
			If Cal.MinimumColdUtility <= -1 Then
				bIsColdPinch = True
			End If

			' Calculus reports the pinch temperatures as plain numbers, and this code treats them
			' as Celsius.
			Dim HotPinch As New Temperature(Cal.HotPinchTemperature, Temperature.Unit.Celsius)
			Dim ColdPinch As New Temperature(Cal.ColdPinchTemperature, Temperature.Unit.Celsius)

			Me.FeedCourbeCCInfo(PinchPoints, HotPinch, ColdPinch, bIsColdPinch, _UnitManager)
		End If
		' In preview mode the exchanger list click handler is replayed. This also happens when the
		' regenerated stream list is empty.
		If _ScreenSize = enumScreenSize.Preview Then Me.lstExchanger_Click(Me, New System.EventArgs)
		Cursor = System.Windows.Forms.Cursors.Default

	End Sub

	Private Sub AffichageCourbeGrandeComposite()
		If _Streams Is Nothing Then Exit Sub
		Cursor = System.Windows.Forms.Cursors.WaitCursor
		' The count check reads the previously stored _Streams. The points themselves come from a
		' fresh, unfiltered list that GeneratePinchPoints builds from _Network.
		If _Streams.Count > 0 Then
			Dim PinchPoints As IList(Of PinchPoint) = Nothing
			PinchPoints = GeneratePinchPoints(_Network, rbIncludeUnmatchedEffluent.Checked)
			Me.FeedCourbeGCCInfo(PinchPoints)
		End If
		Cursor = System.Windows.Forms.Cursors.Default

	End Sub

	Public Shared Function GenerateSuperTargetHotPinchPoints(ByVal StreamList As IEnumerable(Of PinchStreamInfo), ByVal DTMinimum As DeltaTemperature, _
															 ByVal DTMaximum As DeltaTemperature, ByVal Steps As Int32, _
															 ByVal IsIndividualDT As Boolean, ByVal unitManager As PinchIIUnitManager) _
															 As List(Of PinchPoint)

		Dim PinchPoints As IList(Of PinchPoint) = New List(Of PinchPoint)
		Dim pp As PinchPoint = Nothing
		Dim Cal As New DllCanPinch(False)
		Dim DTMin As DeltaTemperature
		Dim HotLoad As HeatLoad
		' Both bounds are converted to the default delta-temperature unit and then rounded to
		' whole numbers by Convert.ToInt32. The sweep therefore only visits integer ΔTmin values
		' in that unit.
		Dim iStart As Int32 = Convert.ToInt32(DTMinimum.Value(unitManager.DefaultDeltaTemperatureUnit))
		Dim iStop As Int32 = Convert.ToInt32(DTMaximum.Value(unitManager.DefaultDeltaTemperatureUnit))
		Dim i As Int32 = Steps

		' Example: bounds 5 and 20 with Steps 5 visit 5, 10, 15 and 20, giving four points. With a
		' positive Steps and a start above the stop, the body never runs and an empty list is
		' returned.
		For iMin As Int32 = iStart To iStop Step i
			pp = New PinchPoint
			DTMin = New DeltaTemperature(iMin, unitManager.DefaultDeltaTemperatureUnit)
			' The list returned by Calculus is ignored. Only the MinimumHotUtility it leaves on
			' Cal is read. The same Cal instance is reused for every step.
			Cal.Calculus(DTMin, StreamList, IsIndividualDT)
			' The utility is read as kilowatts and then re-expressed in the default heat-load
			' unit.
			HotLoad = New HeatLoad(Cal.MinimumHotUtility, HeatLoad.Unit.KiloWatt)
			pp.Courbe1X = New HeatLoad(HotLoad.Value(unitManager.DefaultHeatLoadUnit), unitManager.DefaultHeatLoadUnit)
			' Courbe1Y holds the ΔTmin of this step, stored as a Temperature in the default
			' temperature unit rather than as a DeltaTemperature.
			pp.Courbe1Y = New Temperature(iMin, unitManager.DefaultTemperatureUnit)
			PinchPoints.Add(pp)
		Next

		Return PinchPoints
	End Function

	Public Shared Function GenerateSuperTargetColdPinchPoints(ByVal StreamList As IEnumerable(Of PinchStreamInfo), ByVal DTMinimum As DeltaTemperature, _
															ByVal DTMaximum As DeltaTemperature, ByVal Steps As Int32, _
															ByVal IsIndividualDT As Boolean, ByVal unitManager As PinchIIUnitManager) _
															As List(Of PinchPoint)

		Dim PinchPoints As IList(Of PinchPoint) = New List(Of PinchPoint)
		Dim pp As PinchPoint = Nothing
		Dim Cal As New DllCanPinch(False)
		Dim DTMin As DeltaTemperature
		Dim ColdLoad As HeatLoad
		Dim iStart As Int32 = Convert.ToInt32(DTMinimum.Value(unitManager.DefaultDeltaTemperatureUnit))
		Dim iStop As Int32 = Convert.ToInt32(DTMaximum.Value(unitManager.DefaultDeltaTemperatureUnit))
		Dim i As Int32 = Steps

		For iMin As Int32 = iStart To iStop Step i
			pp = New PinchPoint
			DTMin = New DeltaTemperature(iMin, unitManager.DefaultDeltaTemperatureUnit)
			Cal.Calculus(DTMin, StreamList, IsIndividualDT)

			' This is the same sweep as the hot version, except that MinimumColdUtility is
			' recorded for each ΔTmin step.
			ColdLoad = New HeatLoad(Cal.MinimumColdUtility, HeatLoad.Unit.KiloWatt)
			pp.Courbe1X = New HeatLoad(ColdLoad.Value(unitManager.DefaultHeatLoadUnit), unitManager.DefaultHeatLoadUnit)
			pp.Courbe1Y = New Temperature(iMin, unitManager.DefaultTemperatureUnit)
			PinchPoints.Add(pp)
		Next

		Return PinchPoints
	End Function

	Private Sub AffichageCourbeHotTargeting()
		If _Streams Is Nothing Then Exit Sub
		Cursor = System.Windows.Forms.Cursors.WaitCursor
		' The stream list is rebuilt from the network without the validity filtering used for
		' composite curves. The ΔTmin range and step come from the control's fields.
		_Streams = TargetingTool.GenerateStreamsList(_Network, _Network.TargetingTool.DiagnosisList, rbIncludeUnmatchedEffluent.Checked)
		Dim PinchPoints As IList(Of PinchPoint) = Nothing
		If _Streams.Count > 0 Then
			PinchPoints = GenerateSuperTargetHotPinchPoints(_Streams, _DeltaTMinimum, _DeltaTMaximum, _DeltaTSteps, _
															_Network.DTMinType = DTMinType.IndividualContribution, _
															_UnitManager)
			Me.FeedCourbeTargetHotInfo(PinchPoints)
		End If
		Cursor = System.Windows.Forms.Cursors.Default

	End Sub

	Private Sub AffichageCourbe4()
		If _Streams Is Nothing Then Exit Sub
		Cursor = System.Windows.Forms.Cursors.WaitCursor
		' Cold-utility counterpart of AffichageCourbeHotTargeting, using the same regeneration and
		' the same ΔTmin range fields.
		_Streams = TargetingTool.GenerateStreamsList(_Network, _Network.TargetingTool.DiagnosisList, rbIncludeUnmatchedEffluent.Checked)
		Dim PinchPoints As IList(Of PinchPoint) = Nothing
		If _Streams.Count > 0 Then
			PinchPoints = GenerateSuperTargetColdPinchPoints(_Streams, _DeltaTMinimum, _DeltaTMaximum, _DeltaTSteps, _
															_Network.DTMinType = DTMinType.IndividualContribution, _
															_UnitManager)
			Me.FeedCourbeTargetColdInfo(PinchPoints)
		End If
		Cursor = System.Windows.Forms.Cursors.Default

	End Sub

	Public Sub FeedCourbeCCInfo(ByVal PinchPoints As IEnumerable(Of PinchPoint), ByVal HotPinchPoint As Temperature, ByVal ColdPinchPoint As Temperature, ByVal ColdThreshold As Boolean, ByVal unitManager As PinchIIUnitManager)
		Dim heatUnit As HeatLoad.Unit = HeatLoad.Unit.BaseUnit
		Dim temperatureUnit As Temperature.Unit = Temperature.Unit.BaseUnit
		' The units come from the _UnitManager field, not from the unitManager parameter. Without
		' a manager, base units are used.
		If Not _UnitManager Is Nothing Then
			heatUnit = _UnitManager.DefaultHeatLoadUnit
			temperatureUnit = _UnitManager.DefaultTemperatureUnit
		End If

		If PinchPoints.Count > 0 Then
			' The sanitized sequence replaces the input. It is then stored in
			' _CompositeCurvePoints before LinkPinchPointsInformation runs, because that method
			' reads the field.
			PinchPoints = Me.SanitizePinchPoints(PinchPoints, heatUnit, temperatureUnit, ColdThreshold)
			_CompositeCurvePoints = PinchPoints
			LinkPinchPointsInformation()
			' The hot starting point is computed from the sanitized points and passed to
			' ParseCCRawData along with both pinch temperatures.
			_HotStartingPoint = TrouverPremierPointChaud(PinchPoints)
			_GraphWrapper.ParseCCRawData(PinchPoints, _HotStartingPoint, HotPinchPoint, ColdPinchPoint, heatUnit, temperatureUnit)
			_GraphWrapper(CurveType.Composite).Chart.Visible = True
			' The cursor line and stream annotations appear only in full-screen mode and are
			' turned off in any other screen size.
			_GraphWrapper(CurveType.Composite).IsCursorLineVisible = (_ScreenSize = enumScreenSize.FullScreen)
			_GraphWrapper(CurveType.Composite).IsStreamsAnnotationVisible = (_ScreenSize = enumScreenSize.FullScreen)

			_GraphWrapper(CurveType.Composite).Chart.ChartAreas(0).AxisX.Title = String.Format("{0} ({1})", ResourcesUtil.GetString(STR_HEAT_LOAD), heatUnit.Symbol)
			_GraphWrapper(CurveType.Composite).Chart.ChartAreas(0).AxisY.Title = String.Format("{0} ({1})", ResourcesUtil.GetString(STR_TEMPERATURE), temperatureUnit.Symbol)
			ShowGraph(CurveType.Composite)
		End If
	End Sub

	Public Sub FeedCourbeSelectedStreamsInfo(ByVal PinchPoints As IEnumerable(Of PinchPoint), ByVal HotStreamName As String, ByVal ColdStreamName As String)
		Dim heatUnit As HeatLoad.Unit = HeatLoad.Unit.BaseUnit
		Dim temperatureUnit As Temperature.Unit = Temperature.Unit.BaseUnit
		If Not _UnitManager Is Nothing Then
			heatUnit = _UnitManager.DefaultHeatLoadUnit
			temperatureUnit = _UnitManager.DefaultTemperatureUnit
		End If

		' Unlike FeedCourbeCCInfo, these points are not sanitized, and _HotStartingPoint and the
		' full-screen flags are left unchanged. The X axis is titled as enthalpy rather than heat
		' load.
		If PinchPoints.Count > 0 Then
			_CompositeCurvePoints = PinchPoints
			LinkPinchPointsInformation()
			_GraphWrapper.ParseCCSelectionRawData(PinchPoints, temperatureUnit, heatUnit)
			_GraphWrapper(CurveType.Composite).Chart.Visible = True

			_GraphWrapper(CurveType.Composite).Chart.ChartAreas(0).AxisX.Title = String.Format("{0} ({1})", ResourcesUtil.GetString(STR_ENTHALPY), heatUnit.Symbol)
			_GraphWrapper(CurveType.Composite).Chart.ChartAreas(0).AxisY.Title = String.Format("{0} ({1})", ResourcesUtil.GetString(STR_TEMPERATURE), temperatureUnit.Symbol)
			ShowGraph(CurveType.Composite)
		End If
	End Sub
	Public Sub FeedCourbeGCCInfo(ByVal PinchPoints As IEnumerable(Of PinchPoint))
		Dim heatUnit As HeatLoad.Unit = HeatLoad.Unit.BaseUnit
		Dim temperatureUnit As Temperature.Unit = Temperature.Unit.BaseUnit

		If Not _UnitManager Is Nothing Then
			heatUnit = _UnitManager.DefaultHeatLoadUnit
			temperatureUnit = _UnitManager.DefaultTemperatureUnit
		End If
		' Any load at or below zero, compared in the base unit, is reset to exactly zero kW. For
		' example, -3 kW becomes 0. This clamping happens before the empty check and changes the
		' caller's point objects.
		For Each pp As PinchPoint In PinchPoints
			If pp.Courbe1X.Value(HeatLoad.Unit.BaseUnit, 10) <= Decimal.Zero Then
				pp.Courbe1X = New HeatLoad(Decimal.Zero, HeatLoad.Unit.KiloWatt)
			End If
		Next

		If PinchPoints.Count > 0 Then
			' The return value of SanitizePinchPoints is discarded here. Only changes it makes to
			' the passed points themselves reach the chart.
			Me.SanitizePinchPoints(PinchPoints, heatUnit, temperatureUnit, False)
			_GraphWrapper.ParseCurvesRawData(CurveType.GrandComposite, PinchPoints, temperatureUnit, heatUnit)
			_GraphWrapper(CurveType.GrandComposite).Chart.Visible = True

			_GraphWrapper(CurveType.GrandComposite).Chart.ChartAreas(0).AxisX.Title = String.Format("{0} ({1})", ResourcesUtil.GetString(STR_HEAT_LOAD), heatUnit.Symbol)
			_GraphWrapper(CurveType.GrandComposite).Chart.ChartAreas(0).AxisY.Title = String.Format("{0} ({1})", ResourcesUtil.GetString(STR_TEMPERATURE), temperatureUnit.Symbol)

			ShowGraph(CurveType.GrandComposite)
		End If
	End Sub

	Public Sub FeedCourbeTargetHotInfo(ByVal PinchPoints As IEnumerable(Of PinchPoint))
		Dim heatUnit As HeatLoad.Unit = HeatLoad.Unit.BaseUnit
		Dim temperatureUnit As Temperature.Unit = Temperature.Unit.BaseUnit

		If Not _UnitManager Is Nothing Then
			heatUnit = _UnitManager.DefaultHeatLoadUnit
			temperatureUnit = _UnitManager.DefaultTemperatureUnit
		End If

		If PinchPoints.Count > 0 Then
			Me.SanitizePinchPoints(PinchPoints, heatUnit, temperatureUnit, False)
			_GraphWrapper.ParseCurvesRawData(CurveType.TargetHot, PinchPoints, temperatureUnit, heatUnit)
			_GraphWrapper(CurveType.TargetHot).Chart.Visible = True

			' The X axis is titled with ΔTmin and the Y axis with minimum hot utility. The points
			' carry the load in Courbe1X and ΔTmin in Courbe1Y, and ParseCurvesRawData places them
			' on the chart.
			_GraphWrapper(CurveType.TargetHot).Chart.ChartAreas(0).AxisX.Title = String.Format("ΔTmin ({0})", temperatureUnit.Symbol)
			_GraphWrapper(CurveType.TargetHot).Chart.ChartAreas(0).AxisY.Title = String.Format("{0} ({1})", ResourcesUtil.GetString(STR_MINIMUM_HOT_UTILITY), heatUnit.Symbol)

			ShowGraph(CurveType.TargetHot)
		End If
	End Sub

	Public Sub FeedCourbeTargetColdInfo(ByVal PinchPointList As IEnumerable(Of PinchPoint))
		Dim heatUnit As HeatLoad.Unit = HeatLoad.Unit.BaseUnit
		Dim temperatureUnit As Temperature.Unit = Temperature.Unit.BaseUnit

		If Not _UnitManager Is Nothing Then
			heatUnit = _UnitManager.DefaultHeatLoadUnit
			temperatureUnit = _UnitManager.DefaultTemperatureUnit
		End If

		If PinchPointList.Count > 0 Then
			Me.SanitizePinchPoints(PinchPointList, heatUnit, temperatureUnit, False)
			_GraphWrapper.ParseCurvesRawData(CurveType.TargetCold, PinchPointList, temperatureUnit, heatUnit)
			_GraphWrapper(CurveType.TargetCold).Chart.Visible = True

			' Same layout as the hot-utility chart, with the Y axis titled for minimum cold
			' utility.
			_GraphWrapper(CurveType.TargetCold).Chart.ChartAreas(0).AxisX.Title = String.Format("ΔTmin ({0})", temperatureUnit.Symbol)
			_GraphWrapper(CurveType.TargetCold).Chart.ChartAreas(0).AxisY.Title = String.Format("{0} ({1})", ResourcesUtil.GetString(STR_MINIMUM_COLD_UTILITY), heatUnit.Symbol)

			ShowGraph(CurveType.TargetCold)
		End If
	End Sub

	Private Sub ShowGraph()
		' Without a network nothing is redrawn and the control status is not refreshed.
		If _Network Is Nothing Then Exit Sub
		' Replays the button handler for the currently selected curve type. Any other value runs
		' no handler, but RefreshControlStatus still runs.
		Select Case _TypeSelectedGraphic
			Case CurveType.Composite
				Me.cmdCC_Click()
			Case CurveType.GrandComposite
				Me.cmdGCC_Click()
			Case CurveType.TargetHot
				Me.cmdSupertargetHot_Click()
			Case CurveType.TargetCold
				Me.cmdSupertargetCold_Click()
		End Select
		RefreshControlStatus()
	End Sub

End Class
End Namespace
