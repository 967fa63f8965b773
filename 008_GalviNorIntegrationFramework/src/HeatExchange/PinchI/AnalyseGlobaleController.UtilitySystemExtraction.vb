' Pulls heat-exchanger data out of the utility-system modules into the global pinch analysis and
' also offers a shared helper that reads a temperature off a composite curve. ImportModules drives
' the flow: the user picks modules, the main controller extracts their exchangers,
' FillMissingExchangerData completes partial records, GroupFiltering folds exchangers into the
' stream groups held in marrGroups, and a confirmation form lets the user edit the selection. The
' surviving exchangers then replace any previously extracted streams or exchangers in
' mobjAllStreams, mobjSelectedStreams and mobjHeatExchangers. Filling must run before grouping,
' and old extracted entries are always cleaned up before the new ones are added.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger
Imports GalviNor.Integration.Framework.HeatExchange.PinchI.PinchPoint

Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Util

Namespace HeatExchange.PinchI
Partial Public Class AnalyseGlobaleController
    Inherits AUIController
    Implements IComparer(Of ProcessStream)

    ''' <summary>
    ''' Finds the two valid pinch points that bracket Load on the hot or cold composite curve and
    ''' interpolates between them. The x values come from Courbe2XHot or Courbe2XCold and the y
    ''' value from Courbe2Y.
    ''' </summary>
    Public Shared Function InterpolateCCTemperature(ByVal PinchPoints As PinchPoint.PinchPointCollection,
                                                    ByVal Load As HeatLoad,
                                                    ByVal IsHot As Boolean) As Temperature
        ' Decimal.MaxValue is the "no temperature" result here and in the bracketing failure
        ' below, so callers must test for it rather than use it as a real reading.
        If PinchPoints Is Nothing Then Return New Temperature(Decimal.MaxValue)
        Dim objLower As PinchPoint.PinchPoint = Nothing
        Dim objUpper As PinchPoint.PinchPoint = Nothing
        ' Points are read in collection order. Example: valid points at 100, 200 and 300 kW with a
        ' load of 150 kW give a lower point of 100 and an upper point of 200.
        For Each objPoint As PinchPoint.PinchPoint In PinchPoints
            If (IsHot And UnitUtil.IsValidNumber(objPoint.Courbe2XHot)) Or
                (Not IsHot And UnitUtil.IsValidNumber(objPoint.Courbe2XCold)) Then
                ' A point exactly at the load counts as the upper bound, because only strictly
                ' smaller x values become the lower bound.
                If (objPoint.Courbe2XHot < Load And IsHot) Or (objPoint.Courbe2XCold < Load And Not IsHot) Then
                    objLower = objPoint
                Else
                    objUpper = objPoint
                End If
            End If
            ' Stopping at the first upper point leaves objLower as the last valid point seen
            ' before it.
            If objUpper IsNot Nothing Then
                Exit For
            End If
        Next
        ' The sentinel is returned when the load lies at or before the first valid point, so no
        ' lower point exists. It is also returned when no valid point reaches the load.
        If objLower Is Nothing Or objUpper Is Nothing Then
            Return New Temperature(Decimal.MaxValue)
        Else
            Dim a As PointF
            Dim b As PointF
            If IsHot Then
                ' Both points use kilowatts on x and Celsius on y, matching the kilowatt load
                ' value passed to the interpolation below.
                a = New PointF(CSng(objLower.Courbe2XHot.Value(HeatLoad.Unit.KiloWatt)), CSng(objLower.Courbe2Y.Value(Temperature.Unit.Celsius)))
                b = New PointF(CSng(objUpper.Courbe2XHot.Value(HeatLoad.Unit.KiloWatt)), CSng(objUpper.Courbe2Y.Value(Temperature.Unit.Celsius)))
            Else
                a = New PointF(CSng(objLower.Courbe2XCold.Value(HeatLoad.Unit.KiloWatt)), CSng(objLower.Courbe2Y.Value(Temperature.Unit.Celsius)))
                b = New PointF(CSng(objUpper.Courbe2XCold.Value(HeatLoad.Unit.KiloWatt)), CSng(objUpper.Courbe2Y.Value(Temperature.Unit.Celsius)))
            End If
            Dim objResult As New Temperature(CDec(Mathemathics.Mathemathics.LinearInterpolation(a, b, CDbl(Load.Value(HeatLoad.Unit.KiloWatt)))), Temperature.Unit.Celsius)
            ' Writes a console trace on every successful interpolation.
            Console.Out.WriteLine("Interpolation. Load={0} Temperature= {1}", Load.Value(HeatLoad.Unit.KiloWatt), objResult.Value(Temperature.Unit.Celsius))
            Return objResult
        End If
    End Function

    ''' <summary>
    ''' Goes through the main controller's click handler, which supplies the enabled modules and
    ''' ends up in ImportModules.
    ''' </summary>
    Public Sub ExtractDataFromUtilitySystem()
        _MainController.ImportModules_Click(Nothing, EventArgs.Empty)
    End Sub

    Public Sub ImportModules(ByVal EnabledModules As List(Of Parser.structModuleSelection))
        Dim objHeatAllModuleExchangers As HeatExchanger.ExchangerList = New HeatExchanger.ExchangerList()
        Dim objDialog As frmModuleSelection
        ' Cleared first so that a cancelled dialog leaves no stale module selection behind.
        mlstModules = Nothing
        objDialog = New frmModuleSelection(EnabledModules, _MainController.ColorTheme)
        If DialogResult.Cancel = objDialog.ShowDialog() Then
            Exit Sub
        End If
        mlstModules = objDialog.SelectedModules
        ' Direct extraction is switched on as soon as the dialog is accepted, even if no module
        ' was picked or nothing is extracted afterwards.
        If _MainController.CompressionController IsNot Nothing Then
            _MainController.CompressionController.DirectExtraction = True
        End If
        If mlstModules.Count > 0 Then
            ' Suppose all exchangers from the same module have the same direct extraction mode.
            objHeatAllModuleExchangers = _MainController.ExtractHeatExchangers(mlstModules)
            If objHeatAllModuleExchangers Is Nothing OrElse objHeatAllModuleExchangers.Count <= 0 Then
                MessageBox.Show(ResourcesUtil.GetString(STR_NO_EXCHANGER_HAVE_BEEN_EXTRACT_FROM_SELECTED_MODULES),
                                ResourcesUtil.GetString(STR_ZERO_EXCHANGERS_EXTRACTS),
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Warning)
                Exit Sub
            Else
                ' Only the first exchanger decides the mode for the whole extraction, as the
                ' comment above assumes.
                Dim IsDirectExtraction As Boolean = objHeatAllModuleExchangers.Item(0).IsProposed
                ' Filling must come before grouping: it can rename an exchanger after its hot
                ' stream, and GroupFiltering matches group members by ExchangerName.
                FillMissingExchangerData(objHeatAllModuleExchangers)

                GroupFiltering(objHeatAllModuleExchangers, marrGroups, IsDirectExtraction)

                ' The form can change both the exchanger selection and the groups. These changes
                ' are taken over only when it closes with OK; any other result abandons the import
                ' without touching existing data.
                Dim objForm As New frmHeatExchangerExtraction(Me, objHeatAllModuleExchangers, marrGroups, IsDirectExtraction, _MainController.ColorTheme)
                objForm.ShowDialog(_MainController.MainForm)
                If DialogResult.OK = objForm.DialogResult Then
                    objHeatAllModuleExchangers = objForm.ExchangersInfo
                    marrGroups = objForm.Groups
                Else
                    Return
                End If
                ' Walks backwards so that RemoveAt does not shift the indices of the items still
                ' to be checked.
                For lngIndex As Integer = objHeatAllModuleExchangers.Count - 1 To 0 Step -1
                    If Not objHeatAllModuleExchangers.Item(lngIndex).Selected Then
                        objHeatAllModuleExchangers.RemoveAt(lngIndex)
                    End If
                Next
                ' The overwrite question is asked only when streams or exchangers from an earlier
                ' extraction exist. Answering No leaves them untouched.
                If mobjAllStreams.Filter(AddressOf ProcessStreams.IsExtractedStream).Count > 0 OrElse
                    mobjHeatExchangers.Filter(AddressOf HeatExchanger.HeatExchangers.IsExtractedHeatExchanger).Count > 0 Then

                    Dim objResult As DialogResult = MessageBox.Show(
                        ResourcesUtil.GetString(STR_EXTRACTED_DATA_WILL_BE_OVERWRITTEN_DO_YOU_WANT_TO_CONTINUE),
                        ResourcesUtil.GetString(STR_CONFIRMATION_REQUIRED), MessageBoxButtons.YesNo)
                    If objResult = DialogResult.No Then
                        Return
                    End If
                End If
                ' mboolIsStreamOnly decides whether the result becomes standalone process streams
                ' or full exchangers.
                If mboolIsStreamOnly Then
                    Me.ExportExtractedStreams(objHeatAllModuleExchangers)
                Else
                    Me.ExportExtractedExchangers(objHeatAllModuleExchangers)
                End If
                _MainController.SelectNavigationPaneTab(enumModuleType.PinchAnalysis)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Completes each extracted exchanger record in place so that every entry ends with both a hot
    ''' side and a cold side. Records marked IsInfoComplete keep their data and are only marked
    ''' selected.
    ''' </summary>
    Public Sub FillMissingExchangerData(ByVal lstExchangers As HeatExchanger.ExchangerList)
        Dim lastFoundStream As HeatRecoveryStream = Nothing
        Dim lngStepIndex As Integer = -1
        Dim objExchanger As HeatExchanger.structExchanger

        Dim lngExchangeStepIndex As Integer = -1
        For i As Integer = 0 To lstExchangers.Count - 1
            lngExchangeStepIndex = -1
            objExchanger = lstExchangers(i)
            ' Every exchanger starts out selected, so the confirmation form shows all of them
            ' ticked.
            objExchanger.Selected = True

            ' The step index parsed by the lookup is not read again in this method.
            lastFoundStream = FindMissingExchangerStreams(objExchanger, lngExchangeStepIndex)

            ' No stream could be matched, so the missing side is synthesised from the record's own
            ' data.
            If (objExchanger.IsUnmatchedStream Or lastFoundStream Is Nothing) And Not objExchanger.IsInfoComplete Then
                ' A falling hot-side temperature means the record really describes a hot stream;
                ' only a placeholder cold side is added. Otherwise the record's temperatures
                ' describe a stream being heated, so they are moved to the cold side.
                If objExchanger.HotInitialTemperature > objExchanger.HotFinalTemperature Then
                    objExchanger.ExchangerName = objExchanger.HotStreamName
                    objExchanger.ColdFinalTemperature = 1
                    objExchanger.ColdStreamName = ResourcesUtil.GetString(974)
                Else
                    objExchanger.ColdStreamName = objExchanger.ExchangerName
                    objExchanger.ColdFinalTemperature = objExchanger.HotFinalTemperature
                    objExchanger.ColdInitialTemperature = objExchanger.HotInitialTemperature

                    ' The hot side is replaced by the fixed dummy temperatures and the name from
                    ' text resource 1101.
                    objExchanger.HotInitialTemperature = HOT_DUMMY_STREAM_INITIAL_TEMPERATURE
                    objExchanger.HotFinalTemperature = HOT_DUMMY_STREAM_FINAL_TEMPERATURE
                    objExchanger.HotStreamName = ResourcesUtil.GetString(1101)
                End If
            ElseIf lastFoundStream IsNot Nothing And Not objExchanger.IsInfoComplete Then
                ' Case of the extracted stream that was not associated to an exchanger but a step.
                Dim ExchangerMatch As AHRExchanger = Nothing
                ' The key used to find the exchanger on the matched stream depends on the hot
                ' fluid type. Hot-utility records test for the hot stream name and then look up by
                ' exchanger id; all others use the extracted equipment name.
                Select Case objExchanger.HotFluidType
                    Case Stream.StreamType.enumStreamType.HotUtility
                        If lastFoundStream.Exchangers.Contains(objExchanger.HotStreamName) Then
                            ExchangerMatch = lastFoundStream.Exchangers.Find(objExchanger.ExchangerId).Value
                        End If
                    Case Else
                        If lastFoundStream.Exchangers.Contains(objExchanger.ExtractedEquipmentName) Then
                            ExchangerMatch = lastFoundStream.Exchangers.Find(objExchanger.ExtractedEquipmentName).Value
                        End If
                End Select
                If ExchangerMatch IsNot Nothing Then
                    ' Both cold temperatures are taken in Celsius and rounded to two decimals, and
                    ' the cold fluid type follows the matched stream.
                    objExchanger.ColdInitialTemperature = ExchangerMatch.ColdSide.InitialTemperature.Value(Temperature.Unit.Celsius, 2)
                    objExchanger.ColdFinalTemperature = Math.Round(ExchangerMatch.ColdSide.FinalTemperature.Value(Temperature.Unit.Celsius), 2)
                    objExchanger.ColdFluidType = lastFoundStream.StreamType
                Else
                    ' Second attempt, this time keyed by the exchanger's own name.
                    If lastFoundStream.Exchangers.Contains(objExchanger.ExchangerName) Then
                        ExchangerMatch = lastFoundStream.Exchangers.Find(objExchanger.ExchangerName).Value
                    End If
                    If ExchangerMatch IsNot Nothing Then
                        objExchanger.ColdInitialTemperature = ExchangerMatch.ColdSide.InitialTemperature.Value(Temperature.Unit.Celsius, 2)
                        objExchanger.ColdFinalTemperature = Math.Round(ExchangerMatch.ColdSide.FinalTemperature.Value(Temperature.Unit.Celsius), 2)
                        objExchanger.ColdFluidType = lastFoundStream.StreamType
                    Else
                        'Create the missing information accordingly.
                        If Not objExchanger.IsInfoComplete Then
                            ' Last resort: cold temperatures of 0 and 1 and the hot stream name as
                            ' the exchanger name.
                            objExchanger.ExchangerName = objExchanger.HotStreamName
                            objExchanger.ColdInitialTemperature = 0
                            objExchanger.ColdFinalTemperature = 1
                        End If
                    End If
                End If

            End If
            ' The edited local copy is written back so the list actually holds the changes.
            lstExchangers.Item(i) = objExchanger
        Next
    End Sub

    ''' <summary>
    ''' Looks up the heat-recovery stream named on the exchanger's cold side, in the same proposed
    ''' or existing mode as the exchanger. An empty cold name returns Nothing. StepIndex is written
    ''' only when a step suffix is found in the name; otherwise it keeps the caller's value.
    ''' </summary>
    Private Function FindMissingExchangerStreams(ByVal Exchanger As HeatExchanger.structExchanger, ByRef StepIndex As Integer) As HeatRecoveryStream

        Dim objLastFoundStream As HeatRecoveryStream = Nothing
        'Look for the row; the ProposedFound exchangers are to be parsed first as the information was lost in the 
        'direct optimisation mode.
        If Not Util.UtilModule.IsNullOrEmptyString(Exchanger.ColdStreamName) Then
            ' First tries the cold stream name exactly as stored.
            objLastFoundStream = _MainController.GetHeatRecoveryStream(Exchanger.ColdStreamName, Exchanger.IsProposed)
            If objLastFoundStream Is Nothing And Exchanger.ColdStreamName.Length > 0 Then
                Dim objStream As String = Exchanger.ColdStreamName
                Dim lngIndex As Integer = -1
                'Old identification - Backward compatibility
                If objStream.Contains(" - ") Then
                    lngIndex = objStream.LastIndexOf(" - ")
                    If lngIndex > -1 Then
                        If Not Integer.TryParse(objStream.Substring(lngIndex + 3), StepIndex) Then
                            StepIndex = -1
                        End If
                    End If
                ElseIf objStream.Contains(ResourcesUtil.GetString(STR_BRACKET_STEP)) Then
                    ' Newer names carry the step between the bracket-step marker and the last ")".
                    ' The number is read starting seven characters after the start of the marker.
                    lngIndex = objStream.LastIndexOf(ResourcesUtil.GetString(STR_BRACKET_STEP))
                    Dim lngIndexEnd As Integer = objStream.LastIndexOf(")")
                    If lngIndex > -1 Then
                        If Not Integer.TryParse(objStream.Substring(lngIndex + 7, lngIndexEnd - (lngIndex + 7)), StepIndex) Then
                            StepIndex = -1
                        End If
                    End If
                End If
                ' The suffix is stripped only when one of the markers was found; a name without a
                ' marker stays unresolved.
                If lngIndex > -1 Then
                    objStream = objStream.Substring(0, lngIndex)
                    objLastFoundStream = _MainController.GetHeatRecoveryStream(objStream, Exchanger.IsProposed)
                    If objLastFoundStream Is Nothing Then
                        ' Retries with text resource 907 placed in front of the stripped name.
                        objLastFoundStream = _MainController.GetHeatRecoveryStream(ResourcesUtil.GetString(907) & objStream, Exchanger.IsProposed)
                    End If
                End If
            End If
        Else
            objLastFoundStream = Nothing
        End If
        Return objLastFoundStream
    End Function

    ''' <summary>
    ''' Assigns extracted exchangers to the stream groups built from modules of the same proposed or
    ''' existing mode. Members that were not extracted are pruned from their group, and each group's
    ''' totals are recalculated. Groups left empty or below the minimum duty are dropped, and their
    ''' exchangers are released.
    ''' </summary>
    Public Sub GroupFiltering(ByVal LSTExchangers As HeatExchanger.ExchangerList, ByVal Groups As GroupList, ByVal IsProposed As Boolean)
        'Look for the row; the ProposedFound exchangers are to be parsed first as the information was lost in the 
        'direct optimisation mode.
        Dim lstChildExchangers As HeatExchanger.ExchangerList = Nothing
        ' Iterates over a copy so that Groups.Remove inside the loop does not break the
        ' enumeration.
        Dim arrFoundGroups As GroupList = New GroupList(Groups)
        Dim lngPosition As Integer = -1
        Dim objTempoExchanger As HeatExchanger.structExchanger = New HeatExchanger.structExchanger()
        For Each objGroup As StreamGroup In arrFoundGroups
            ''Module found, look for the exchanger through all available Groups.
            If objGroup.SourceModule.IsProposed = IsProposed Then
                ' A copy again, because members are removed from objGroup.ExchangerList while the
                ' loop runs.
                lstChildExchangers = New HeatExchanger.ExchangerList(objGroup.ExchangerList)
                For Each objStructExchanger As HeatExchanger.structExchanger In lstChildExchangers
                    lngPosition = LSTExchangers.IndexOf(objStructExchanger.ExchangerName)
                    If lngPosition > -1 Then
                        objTempoExchanger = LSTExchangers.Item(lngPosition)
                        ' This threshold test uses the group's duty before RecalculateGroup runs.
                        ' If recalculation later drops the duty below the minimum, the loop
                        ' further down clears the names again.
                        If objTempoExchanger.ExchangerName.Equals(objStructExchanger.ExchangerName) AndAlso Not objGroup.Exchanger.Duty < MINIMUM_DUTY_ENERGY.Value(HeatLoad.Unit.KiloWatt) Then
                            objTempoExchanger.GroupName = objGroup.Name
                            LSTExchangers.Item(lngPosition) = objTempoExchanger
                        End If
                    Else
                        ' A member that was not among the extracted exchangers is removed from the
                        ' group before its totals are recalculated.
                        objGroup.ExchangerList.Remove(objStructExchanger.ExchangerName)
                    End If
                Next
                RecalculateGroup(objGroup)
                ' Empty groups and groups below the minimum duty leave Groups, and so never reach
                ' the extraction form.
                If objGroup.ExchangerList.Count <= 0 Or objGroup.Exchanger.Duty < MINIMUM_DUTY_ENERGY.Value(HeatLoad.Unit.KiloWatt) Then
                    Groups.Remove(objGroup)
                End If
                If objGroup.Exchanger.Duty < MINIMUM_DUTY_ENERGY.Value(HeatLoad.Unit.KiloWatt) Then
                    ' Empty the group association for the exchangers filtered.
                    For Each objStructExchanger As HeatExchanger.structExchanger In lstChildExchangers
                        lngPosition = LSTExchangers.IndexOf(objStructExchanger.ExchangerName)
                        If lngPosition > -1 Then
                            objTempoExchanger = LSTExchangers.Item(lngPosition)
                            If objTempoExchanger.ExchangerName.Equals(objStructExchanger.ExchangerName) Then
                                ' The exchanger has already been grouped for the selection.
                                objTempoExchanger.GroupName = String.Empty
                                LSTExchangers.Item(lngPosition) = objTempoExchanger
                            End If
                        End If
                    Next
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Recomputes a group's combined duty and hot temperatures with the calculation that matches
    ''' its system selection. It passes the group's current members and mode to that calculation.
    ''' </summary>
    Private Sub RecalculateGroup(ByVal Group As StreamGroup)
        Dim objResult As HeatExchanger.structExchanger = Group.Exchanger
        Dim objOriginalExchanger As HeatExchanger.structExchanger = Group.Exchanger
        ' A selection not listed here keeps the group's current exchanger as the result.
        Select Case Group.SystemSelection
            Case enumSystemSelection.BlowdownFlash
                objResult = _MainController.BoilerController.CalculateGroupBlowdownRemainingFlash(Group.ExchangerList, Group.SourceModule.IsProposed)
            Case enumSystemSelection.BlowdownLiquid
                objResult = _MainController.BoilerController.CalculateGroupBlowdownRemainingLiquid(Group.ExchangerList, Group.SourceModule.IsProposed)
            Case enumSystemSelection.FlashCondenser
                objResult = _MainController.BoilerController.CalculateGroupFlashCondenser(Group.ExchangerList, Group.SourceModule.IsProposed)
            Case enumSystemSelection.FluegasAbove
                objResult = _MainController.BoilerController.CalculateGroupFluegasAbove(Group.ExchangerList, Group.SourceModule.IsProposed)
            Case enumSystemSelection.FlueGasBelow
                objResult = _MainController.BoilerController.CalculateGroupFluegasBelow(Group.ExchangerList, Group.SourceModule.IsProposed)
            Case enumSystemSelection.CompressorAir
                objResult = _MainController.CompressionController.CalculateGroupCompressorAir(Group.ExchangerList, Group.SourceModule.IsProposed)
            Case enumSystemSelection.CompressorOil
                objResult = _MainController.CompressionController.CalculateGroupCompressorOil(Group.ExchangerList, Group.SourceModule.IsProposed)
            Case enumSystemSelection.HotOil
                objResult = _MainController.RefrigerationController.CalculateGroupHotOil(Group.ExchangerList, Group.SourceModule.IsProposed)
            Case enumSystemSelection.Superheated
                objResult = _MainController.RefrigerationController.CalculateGroupSuperheat(Group.ExchangerList, Group.SourceModule.IsProposed)
        End Select
        ' A result below the minimum duty is discarded, and the group keeps its previous values.
        ' Otherwise only the duty and the hot initial and final temperatures are copied; every
        ' other field of the original record stays as it was.
        If Not objResult.Duty < MINIMUM_DUTY_ENERGY.Value(HeatLoad.Unit.KiloWatt) Then
            objOriginalExchanger.Duty = objResult.Duty
            objOriginalExchanger.HotInitialTemperature = objResult.HotInitialTemperature
            objOriginalExchanger.HotFinalTemperature = objResult.HotFinalTemperature

            ' The copy is assigned back through the property so the group stores the new values.
            Group.Exchanger = objOriginalExchanger
        End If

    End Sub

    ''' <summary>
    ''' Turns the confirmed exchangers and groups into extracted process streams. All earlier
    ''' extracted streams and exchangers are removed first.
    ''' </summary>
    Private Sub ExportExtractedStreams(ByVal lstExchangers As HeatExchanger.ExchangerList)
        Dim objStream As ProcessStream = Nothing
        Dim objExchanger As HeatExchanger.HeatExchanger = Nothing
        Dim lngIndexStream As Integer = -1

        ' The cleanup must run before the additions below, or the old extracted entries would sit
        ' beside the new ones.
        mobjAllStreams.CleanUp(AddressOf ProcessStreams.IsExtractedStream)
        mobjSelectedStreams.CleanUp(AddressOf ProcessStreams.IsExtractedStream)
        mobjHeatExchangers.CleanUp(AddressOf HeatExchanger.HeatExchangers.IsExtractedHeatExchanger)

        For Each objTempoExchanger As HeatExchanger.structExchanger In lstExchangers
            ' Only ungrouped exchangers at or above the minimum duty produce their own streams. In
            ' Visual Basic, comparing a string with "" using = also matches Nothing. Grouped
            ' exchangers are represented by their group's stream further down.
            If objTempoExchanger.GroupName = "" And objTempoExchanger.Duty >= MINIMUM_DUTY_ENERGY.Value(HeatLoad.Unit.KiloWatt) Then
                objStream = GenerateUnmatchedHotStream(objTempoExchanger)
                objStream.IsExtractedStream = True
                objStream.ModuleGlobalChecked = True
                ' An existing stream with the same exchanger and stream name is replaced, along
                ' with the same-named stream in the selection. Either way, the new stream ends up
                ' in both lists.
                lngIndexStream = mobjAllStreams.IndexOfExchanger(objStream.ExchangerName, objStream.Name)
                If lngIndexStream > -1 Then
                    mobjAllStreams.RemoveAt(lngIndexStream)
                    lngIndexStream = mobjSelectedStreams.IndexOf(objStream.Name)
                    If lngIndexStream > -1 Then
                        mobjSelectedStreams.RemoveAt(lngIndexStream)
                    End If
                    mobjAllStreams.Add(objStream)
                    mobjSelectedStreams.Add(objStream)
                Else
                    mobjAllStreams.Add(objStream)
                    mobjSelectedStreams.Add(objStream)
                End If
                ' The cold side yields a second stream, which is kept only when it is a process
                ' stream or boiler feedwater.
                objStream = GenerateColdStream(objTempoExchanger)
                'Verify the cold Type stream is a process stream or boiler feedwater
                If ProcessStreams.IsProcessStreamType(objStream) Or objStream.FluidType = StreamType.enumStreamType.BoilerFeedWater Then
                    objStream.IsExtractedStream = True
                    objStream.ModuleGlobalChecked = True
                    lngIndexStream = mobjAllStreams.IndexOfExchanger(objStream.ExchangerName, objStream.Name)
                    If lngIndexStream > -1 Then
                        mobjAllStreams.RemoveAt(lngIndexStream)
                        lngIndexStream = mobjSelectedStreams.IndexOf(objStream.Name)
                        If lngIndexStream > -1 Then
                            mobjSelectedStreams.RemoveAt(lngIndexStream)
                        End If
                        mobjAllStreams.Add(objStream)
                        mobjSelectedStreams.Add(objStream)
                    Else
                        mobjAllStreams.Add(objStream)
                        mobjSelectedStreams.Add(objStream)
                    End If
                End If
            End If
        Next
        ' Each group above the minimum duty adds one hot stream built from its combined exchanger;
        ' groups add no cold stream.
        For Each objGroup As StreamGroup In marrGroups
            If Not objGroup.Exchanger.Duty < MINIMUM_DUTY_ENERGY.Value(HeatLoad.Unit.KiloWatt) Then
                objStream = GenerateUnmatchedHotStream(objGroup.Exchanger)
                objStream.IsExtractedStream = True
                objStream.ModuleGlobalChecked = True
                ' The match is tested with Contains, but the removal is done by name in each list
                ' separately.
                If mobjAllStreams.Contains(objStream) Then
                    lngIndexStream = mobjAllStreams.IndexOf(objStream.Name)
                    If lngIndexStream > -1 Then
                        mobjAllStreams.RemoveAt(lngIndexStream)
                    End If
                    lngIndexStream = mobjSelectedStreams.IndexOf(objStream.Name)
                    If lngIndexStream > -1 Then
                        mobjSelectedStreams.RemoveAt(lngIndexStream)
                    End If
                    mobjAllStreams.Add(objStream)
                    mobjSelectedStreams.Add(objStream)
                Else
                    mobjAllStreams.Add(objStream)
                    mobjSelectedStreams.Add(objStream)
                End If
            End If
        Next
        ' The data form is shown only when at least one exchanger survived the selection.
        If lstExchangers.Count > 0 Then
            ShowDataForm(False)
        End If
        ' Diagnosis exchangers are refreshed before the update is published under this
        ' controller's name.
        UpdateDiagnosisExchangers()
        PublishUpdate(mstrName)
    End Sub

End Class
End Namespace
