' Keeps the controller's full stream list and its selected-stream list in step, so that the
' selected list follows each stream's ModuleGlobalChecked flag. After each add, delete or rename,
' it publishes an update and feeds the error log. It also lists exchanger and stream names and
' produces per-exchanger diagnoses. The base diagnosis filters streams and exchangers and runs a
' pinch analysis (DllCanPinch) on the whole matched set. For each exchanger, it then compares the
' minimum hot utility computed without that exchanger's streams against the whole-set value.
' Results are cached in marrCache under a key XORed from the inputs' hash codes, and exceptions go
' to ExceptionAppend instead of propagating.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Integration.Framework.HeatExchange.PinchI.CanPinch
Imports GalviNor.Integration.Framework.BaseFramework.Controller

Imports GalviNor.Util
Imports GalviNor.Units

Imports GalviNor.Util.Collections
Imports GalviNor.Integration.Framework.HeatExchange.PinchI.Parser


Namespace HeatExchange.PinchI
    Partial Public Class AnalyseGlobaleController
        Inherits AUIController
        Implements IComparer(Of ProcessStream)

#Region " Delimination Region / Corresponding to the end of the Module "
#Region "attributes"
#End Region

        ''' <summary>
        ''' Only a name not yet in the full list is added here; an existing name goes to
        ''' UpdateUnmatchedStream, and none of the later steps run. The selected list holds a new
        ''' ProcessStream built from the stream (with True) only while ModuleGlobalChecked is set,
        ''' so adding with the flag cleared drops any leftover selected entry of the same name.
        ''' </summary>
        Public Sub AddNewUnmatchedStream(ByVal Stream As ProcessStream)
            If mobjAllStreams.Contains(Stream.Name) Then
                UpdateUnmatchedStream(Stream)
            Else
                mobjAllStreams.Add(Stream)
                If Stream.ModuleGlobalChecked Then
                    If mobjSelectedStreams.Contains(Stream.Name) Then
                        Dim lintIndex As Integer = mobjSelectedStreams.IndexOf(Stream.Name)
                        mobjSelectedStreams.Item(lintIndex) = New ProcessStream(Stream, True)
                    Else
                        mobjSelectedStreams.Add(New ProcessStream(Stream, True))
                    End If
                Else
                    If mobjSelectedStreams.Contains(Stream.Name) Then
                        Dim lintIndex As Integer = mobjSelectedStreams.IndexOf(Stream.Name)
                        mobjSelectedStreams.RemoveAt(lintIndex)
                    End If
                End If
                ' Validation runs after both lists are updated, so it sees the new stream, and its
                ' result reaches the error log before listeners are notified.
                AddUnmatchedStreamToErrorLog(ValidateUnmatchedStream(Stream.Name, Nothing))
                PublishUpdate(mstrName)
            End If
        End Sub

        ''' <summary>
        ''' The full list's index is used as found, so the name is expected to be present there; the
        ''' selected list may lack it, hence the -1 test.
        ''' </summary>
        Public Sub DeleteUnmatchedStream(ByVal Name As String)
            Dim lintIndex As Integer = mobjAllStreams.IndexOf(Name)
            mobjAllStreams.RemoveAt(lintIndex)
            lintIndex = mobjSelectedStreams.IndexOf(Name)
            If lintIndex > -1 Then mobjSelectedStreams.RemoveAt(lintIndex)
            PublishUpdate(mstrName)
            ' The error log receives one ValidationItem keyed by the deleted name, with empty
            ' text, index -1 and BaseEquipmentType.NONE, after the update has been published.
            Dim larrValidation As New Stack(Of ValidationItem)
            larrValidation.Push(New ValidationItem(Name, "", -1, BaseEquipmentType.NONE))
            AddErrorLog(larrValidation)
        End Sub

        ''' <summary>
        ''' Renames in place in each list where the old name is found; a name found in neither list
        ''' still triggers the update and the log entry.
        ''' </summary>
        Public Sub RenameUnmatchedStream(ByVal OldName As String, ByVal NewName As String)
            Dim lintIndex As Integer = mobjAllStreams.IndexOf(OldName)
            If lintIndex > -1 Then mobjAllStreams.Item(lintIndex).Name = NewName
            lintIndex = mobjSelectedStreams.IndexOf(OldName)
            If lintIndex > -1 Then mobjSelectedStreams.Item(lintIndex).Name = NewName
            PublishUpdate(mstrName)
            Dim larrValidation As New Stack(Of ValidationItem)
            ' The log entry is keyed by the old name, not the new one.
            larrValidation.Push(New ValidationItem(OldName, "", -1, BaseEquipmentType.NONE))
            AddErrorLog(larrValidation)
        End Sub

        ''' <summary>
        ''' Returns one name per exchanger in enumeration order of the HeatExchangers property,
        ''' duplicates included; Generate_StreamNameList does the same over AllStreams.
        ''' </summary>
        Public Function Generate_HeatExchangerNameList() As List(Of String)
            Dim larrNames As New List(Of String)
            For Each lobjExchanger As HeatExchanger.HeatExchanger In HeatExchangers
                larrNames.Add(lobjExchanger.Name)
            Next
            Return larrNames
        End Function

        Public Function Generate_StreamNameList() As List(Of String)
            Dim larrNames As New List(Of String)
            For Each lobjStream As ProcessStream In AllStreams
                larrNames.Add(lobjStream.Name)
            Next
            Return larrNames
        End Function

        ''' <summary>
        ''' Returns a freshly computed result for the caller's filter and leaves
        ''' marrDiagnosticExchangers unchanged.
        ''' </summary>
        Public Function CalculateDiagnosis(ByVal CalculationFilter As enumStreamDiagnosisFilter) As List(Of AnalysisType.structExchangerDiagnosis)
            Return GenerateDiagnosisExchangersRemaining(CalculationFilter)
        End Function

        Private Sub UpdateDiagnosisExchangers()
            ' Unlike CalculateDiagnosis, the result uses the stored menumStreamDiagnosticFilter
            ' field and is kept in marrDiagnosticExchangers.
            marrDiagnosticExchangers = GenerateDiagnosisExchangersRemaining(menumStreamDiagnosticFilter)
        End Sub


        ''' <summary>
        ''' Generates a list of exchangers that needs to be replaces by utility.
        ''' </summary>
        Public Function GenerateDiagnosisExchangersBase(ByVal CalculationFilter As enumStreamDiagnosisFilter) As List(Of AnalysisType.structExchangerDiagnosis)
            ' Because + binds tighter than Xor, the extraction filter enters as its integer value
            ' plus 23 (value 2 contributes 25). The other inputs enter through their hash codes,
            ' so the key only changes when one of those hash codes changes.
            Dim lintHashCode As Integer = mobjAllStreams.GetHashCode Xor CalculationFilter.GetHashCode Xor mobjHeatExchangers.GetHashCode Xor mobjSelectedStreams.GetHashCode Xor CInt(menumExtractionFilter) + 23 Xor mdecDeltaT.GetHashCode
            If marrDataExchangers IsNot Nothing Then
                lintHashCode = lintHashCode Xor marrDataExchangers.GetHashCode
            End If
            ' A cached entry is reused only when it is a non-null diagnosis list; otherwise the
            ' full calculation runs.
            Dim lobjReturnObject As Object = marrCache.GetValue("GenerateDiagnosisExchangersBase", "", lintHashCode)
            If TypeOf lobjReturnObject Is List(Of AnalysisType.structExchangerDiagnosis) Then
                Dim larr As List(Of AnalysisType.structExchangerDiagnosis) = CType(lobjReturnObject, List(Of AnalysisType.structExchangerDiagnosis))
                If larr IsNot Nothing Then
                    Return larr
                End If
            End If
            ' Decimals set to Nothing start at 0, and lPinchPoint starts at Decimal.MaxValue. All
            ' these locals live outside the exchanger loop, so the DT contributions and DTMin
            ' carry over between exchangers unless reassigned.
            Dim ldecTheoricHotInputTemperature As Decimal = Nothing
            Dim ldecTheoricHotOutputTemperature As Decimal = Nothing
            Dim ldecHotDTCont As Decimal = Nothing
            Dim ldecTheoricColdInputTemperature As Decimal = Nothing
            Dim ldecTheoricColdOutputTemperature As Decimal = Nothing
            Dim ldecColdDTCont As Decimal = Nothing
            Dim ldecDTMinGlobal As Decimal = Nothing
            Dim lPinchPoint As Decimal = Decimal.MaxValue
            Dim ldecCrosspinchLoad As Decimal = Nothing
            Dim ldecRelaxationForSatisfyAreaTarget As Decimal = Nothing
            Dim HasUnmatchedEffluent As Boolean = False
            Dim HasAirEffluent As Boolean = False
            Dim lboolIsHotUtility As Boolean
            Dim lboolContinue As Boolean = True
            Dim larrReturnedExchangers As New List(Of AnalysisType.structExchangerDiagnosis)
            Dim larrExchanger As HeatExchangers = Nothing
            Dim lHotUtilityIndex As Integer = -1
            Dim lColdUtilityIndex As Integer = -1

            'array of streams
            Dim larrStream As New ProcessStreams(mobjAllStreams.Filter(AddressOf ProcessStreams.IsValidStream))

            Try
                ' Only streams passing IsValidStream, IsModuleGlobalChecked and IsValidName take
                ' part; each filter result is wrapped in a new ProcessStreams.
                larrStream = New ProcessStreams(larrStream.Filter(AddressOf ProcessStreams.IsModuleGlobalChecked))
                larrStream = New ProcessStreams(larrStream.Filter(AddressOf ProcessStreams.IsValidName))

                'Array of heat exchangers.
                Select Case menumExtractionFilter
                    ' None keeps every exchanger, while the other two options restrict exchangers
                    ' and streams together to extracted or to non-extracted items. Any other value
                    ' leaves larrExchanger as Nothing.
                    Case AnalysisType.enumExtractionFilter.None
                        larrExchanger = New HeatExchangers(mobjHeatExchangers)
                    Case AnalysisType.enumExtractionFilter.ShowOnlyExtractedUtilities
                        larrExchanger = New HeatExchangers(mobjHeatExchangers.Filter(AddressOf HeatExchangers.IsExtractedHeatExchanger))
                        larrStream = New ProcessStreams(larrStream.Filter(AddressOf ProcessStreams.IsExtractedStream))
                    Case AnalysisType.enumExtractionFilter.HideExtractedUtilities
                        larrExchanger = New HeatExchangers(mobjHeatExchangers.Filter(AddressOf HeatExchangers.IsNotExtractedHeatExchanger))
                        larrStream = New ProcessStreams(larrStream.Filter(AddressOf ProcessStreams.IsNotExtractedStream))
                End Select

                'Purge heat exchangers without duty.
                While lboolContinue
                    ' The scan restarts after any removal and ends only on a pass that removes
                    ' nothing.
                    lboolContinue = False
                    For Each lobjExchanger As HeatExchanger.HeatExchanger In larrExchanger
                        ' Exchangers whose duty reports IsBelowThreshold(0) are dropped before any
                        ' pinch work.
                        If lobjExchanger.Duty.IsBelowThreshold(0) Then
                            larrExchanger.Remove(lobjExchanger)
                            lboolContinue = True
                        End If
                    Next
                End While

                If larrExchanger Is Nothing Then Return larrReturnedExchangers

                'Array of matched streams with heat exchangers.
                Dim larrStreamMatched As New ProcessStreams(larrStream)

                ' This instance is replaced in both branches. With effluent included, the analysis
                ' uses every filtered stream and larrStreamMatched keeps all of them. Otherwise
                ' effluent exchangers are removed first, and only streams whose ExchangerName is
                ' still among the exchangers are kept.
                Dim larrCanPinchMatched As DllCanPinch = New DllCanPinch(mboolIsStreamOnly)
                If mboolIncludeEffluent Then
                    larrCanPinchMatched = GenerateCanPinchWithEffluent(larrStream)
                Else
                    larrExchanger = FilterEffluentExchangers(larrExchanger)
                    ' Walking backwards keeps the indices of streams not yet visited valid after
                    ' RemoveAt.
                    For lintStreamIndex As Integer = larrStreamMatched.Count - 1 To 0 Step -1
                        If Not larrExchanger.Contains(larrStreamMatched.Item(lintStreamIndex).ExchangerName) Then larrStreamMatched.RemoveAt(lintStreamIndex)
                    Next
                    larrCanPinchMatched = GenerateCanPinchWithEffluent(larrStreamMatched)
                End If

                ' When both utility temperature limits are at threshold, each remaining exchanger
                ' is reported with two zero kW loads and no effluent flags. This return comes
                ' before the cache is written, so this case is recomputed on every call.
                If IsTreshold(larrCanPinchMatched.MinTemperatureForHotUtilityUsage) And (IsTreshold(larrCanPinchMatched.MaxTemperatureForColdUtilityUsage)) Then
                    If larrExchanger Is Nothing Then Return larrReturnedExchangers
                    For Each larr As HeatExchanger.HeatExchanger In larrExchanger
                        larrReturnedExchangers.Add(New AnalysisType.structExchangerDiagnosis(larr, New HeatLoad(0, HeatLoad.Unit.KiloWatt), New HeatLoad(0, HeatLoad.Unit.KiloWatt), DefaultUnits, False, False))
                    Next
                    Return larrReturnedExchangers
                End If

                ' Whole-set values: the pinch point, the minimum hot utility (the reference for
                ' each exchanger's comparison below) and DTMin, which may be overwritten per
                ' exchanger.
                lPinchPoint = larrCanPinchMatched.PinchPoint
                ldecRelaxationForSatisfyAreaTarget = larrCanPinchMatched.MinimumHotUtility
                ldecDTMinGlobal = larrCanPinchMatched.DTMin

                'Loop trough the heat exchangers.
                For Each lobjExchanger As HeatExchanger.HeatExchanger In larrExchanger

                    ' Exchangers that are not both ModuleGlobalChecked and valid get no diagnosis
                    ' entry.
                    If lobjExchanger.ModuleGlobalChecked And lobjExchanger.IsValid Then
                        lboolIsHotUtility = False
                        Dim larrHotStream As ProcessStream
                        ' Streams are looked up by exchanger name and stream name among those
                        ' still in larrStreamMatched. A missing stream or invalid temperatures
                        ' fall back to the dummy hot temperatures, and the exchanger is then
                        ' treated as a hot utility.
                        lHotUtilityIndex = larrStreamMatched.IndexOfExchanger(lobjExchanger.Name, lobjExchanger.HotStreamName)
                        If lHotUtilityIndex = -1 Then
                            larrHotStream = Nothing
                        Else
                            larrHotStream = larrStreamMatched.Item(lHotUtilityIndex)
                        End If
                        If larrHotStream IsNot Nothing AndAlso UnitUtil.AreValidNumbers(larrHotStream.InitialTemperature, larrHotStream.FinalTemperature) Then
                            ldecTheoricHotInputTemperature = larrHotStream.InitialTemperature.Value(Temperature.Unit.Celsius)
                            ldecTheoricHotOutputTemperature = larrHotStream.FinalTemperature.Value(Temperature.Unit.Celsius)
                            If larrHotStream.FluidType = StreamType.enumStreamType.HotUtility Then lboolIsHotUtility = True
                            ' A negative contribution leaves ldecHotDTCont at its value from an
                            ' earlier exchanger, or 0.
                            If larrHotStream.TemperatureContribution.Value(DeltaTemperature.Unit.Celsius) >= 0 Then ldecHotDTCont = larrHotStream.TemperatureContribution.Value(DeltaTemperature.Unit.Celsius)
                        Else 'a disconnected hot utility
                            ldecTheoricHotInputTemperature = HOT_DUMMY_STREAM_INITIAL_TEMPERATURE
                            ldecTheoricHotOutputTemperature = HOT_DUMMY_STREAM_FINAL_TEMPERATURE
                            lboolIsHotUtility = True
                        End If

                        Dim larrColdStream As ProcessStream
                        ' Mirrors the hot side but never sets the hot utility flag; a missing cold
                        ' stream or invalid temperatures use the dummy cold temperatures.
                        lColdUtilityIndex = larrStreamMatched.IndexOfExchanger(lobjExchanger.Name, lobjExchanger.ColdStreamName)
                        If lColdUtilityIndex = -1 Then
                            larrColdStream = Nothing
                        Else
                            larrColdStream = larrStreamMatched.Item(lColdUtilityIndex)
                        End If
                        If larrColdStream IsNot Nothing AndAlso UnitUtil.AreValidNumbers(larrColdStream.InitialTemperature, larrColdStream.FinalTemperature) Then
                            ldecTheoricColdInputTemperature = larrColdStream.InitialTemperature.Value(Temperature.Unit.Celsius)
                            ldecTheoricColdOutputTemperature = larrColdStream.FinalTemperature.Value(Temperature.Unit.Celsius)
                            If larrColdStream.TemperatureContribution.Value(DeltaTemperature.Unit.Celsius) >= 0 Then ldecColdDTCont = larrColdStream.TemperatureContribution.Value(DeltaTemperature.Unit.Celsius)
                        Else 'The cold utility is disconnected
                            ldecTheoricColdInputTemperature = COLD_DUMMY_STREAM_INITIAL_TEMPERATURE
                            ldecTheoricColdOutputTemperature = COLD_DUMMY_STREAM_FINAL_TEMPERATURE
                        End If

                        HasAirEffluent = False
                        HasUnmatchedEffluent = False
                        ' The effluent flags need both streams; HasAirEffluent is set when either
                        ' side's fluid type is effluent.
                        If larrColdStream IsNot Nothing And larrHotStream IsNot Nothing Then
                            HasUnmatchedEffluent = IsExchangerContainUnmatchedEffluent(larrHotStream.FluidType, larrColdStream.FluidType)
                            If IsFluidTypeEffluent(larrHotStream.FluidType) = True Or IsFluidTypeEffluent(larrColdStream.FluidType) = True Then
                                HasAirEffluent = True
                            End If
                        End If
                        ' Removing the higher index first keeps the lower one valid: hot 2 and
                        ' cold 5 remove 5 then 2, and hot 5 and cold 2 also remove 5 then 2. A -1
                        ' index is skipped, and both streams are appended back after the
                        ' diagnosis.
                        If lHotUtilityIndex < lColdUtilityIndex Then
                            If lColdUtilityIndex > -1 Then larrStreamMatched.RemoveAt(lColdUtilityIndex)
                            If lHotUtilityIndex > -1 Then larrStreamMatched.RemoveAt(lHotUtilityIndex)
                        Else
                            If lHotUtilityIndex > -1 Then larrStreamMatched.RemoveAt(lHotUtilityIndex)
                            If lColdUtilityIndex > -1 Then larrStreamMatched.RemoveAt(lColdUtilityIndex)
                        End If
                        'comp deltaT, maybe obsolete
                        If Not mboolGlobalDeltaT Then
                            ' Without a global ΔT, DTMin becomes the sum of the two contributions
                            ' (5 + 5 gives 10), and that value stays in effect for later
                            ' exchangers.
                            If IsValidNumber(ldecHotDTCont) And IsValidNumber(ldecColdDTCont) Then
                                ldecDTMinGlobal = ldecHotDTCont + ldecColdDTCont
                            End If
                        End If
                        Dim larrCrossPinchLoad As Decimal = Nothing

                        'calculate relaxation of cross pincher load
                        If IsTreshold(larrCanPinchMatched.MinimumHotUtility) Then
                            ' When the whole set's minimum hot utility is at threshold, a hot
                            ' utility's cross-pinch load is its full duty in kW and any other
                            ' exchanger's load is 0, with no inefficiency calculation.
                            If lboolIsHotUtility Then
                                larrCrossPinchLoad = lobjExchanger.Duty.Value(HeatLoad.Unit.KiloWatt) 'Brique 21
                            Else
                                larrCrossPinchLoad = 0
                            End If

                        Else
                            'Geant number also indicate a disconnected cold utility
                            If larrColdStream IsNot Nothing AndAlso larrColdStream.FluidType = StreamType.enumStreamType.ColdUtility Then
                                ' Against a cold utility, the fixed cold temperatures -273 and
                                ' -272 replace the stream's own before CalculateInneficiency, and
                                ' the cross-pinch load is read back from the exchanger in kW.
                                lobjExchanger.CalculateInneficiency(ldecTheoricHotInputTemperature, ldecTheoricHotOutputTemperature, -273, -272, ldecDTMinGlobal, lPinchPoint)
                                larrCrossPinchLoad = lobjExchanger.CrossPinch.Value(HeatLoad.Unit.KiloWatt, 1)
                            Else
                                If lboolIsHotUtility = True Then
                                    ' For a hot utility, 2000 and 1999 overwrite the hot
                                    ' temperatures taken from the stream or the dummy values.
                                    ldecTheoricHotInputTemperature = 2000
                                    ldecTheoricHotOutputTemperature = 1999
                                End If
                                lobjExchanger.CalculateInneficiency(ldecTheoricHotInputTemperature, ldecTheoricHotOutputTemperature, ldecTheoricColdInputTemperature, ldecTheoricColdOutputTemperature, ldecDTMinGlobal, lPinchPoint)
                                larrCrossPinchLoad = lobjExchanger.CrossPinch.Value(HeatLoad.Unit.KiloWatt, 1)
                            End If
                        End If

                        '=H24-(K10+J10)H21-(I10+L10)H22-(G10+N10)
                        'added the heating down in the sum

                        Dim larrExHeatingStream As ProcessStream = If(larrHotStream Is Nothing, Nothing, larrStreamMatched.Find(lobjExchanger.Name, larrHotStream.Name))
                        ' Another entry with this exchanger and stream name may remain after the
                        ' removals above; Find locates it so it can also be taken out.
                        Dim larrExCoolingStream As ProcessStream = If(larrColdStream Is Nothing, Nothing, larrStreamMatched.Find(lobjExchanger.Name, larrColdStream.Name))

                        'mcanCheck
                        Dim larrMinimumHotUtility As New DllCanPinch(mboolIsStreamOnly)
                        ' With this exchanger's streams out, a fresh pinch analysis of the
                        ' remaining streams gives the minimum hot utility without them. The
                        ' analysis is skipped on an empty list, and the taken-out entries are
                        ' appended back afterwards.
                        If larrExHeatingStream IsNot Nothing Then larrStreamMatched.Remove(larrExHeatingStream)
                        If larrExCoolingStream IsNot Nothing Then larrStreamMatched.Remove(larrExCoolingStream)
                        If larrStreamMatched.Count > 0 Then
                            larrMinimumHotUtility.Calculus(mdecDeltaT.Value(Temperature.Unit.Celsius), mboolGlobalDeltaT, larrStreamMatched)
                        End If
                        If larrExHeatingStream IsNot Nothing Then larrStreamMatched.Add(larrExHeatingStream)
                        If larrExCoolingStream IsNot Nothing Then larrStreamMatched.Add(larrExCoolingStream)

                        'End mcanCheck

                        Dim dblMinimumHotUtility As Decimal = larrMinimumHotUtility.MinimumHotUtility
                        ' A result at threshold counts as 0 kW.
                        If IsTreshold(dblMinimumHotUtility) = True Then
                            dblMinimumHotUtility = 0
                        End If

                        Dim dblRequiredHotUtilityMatched As Decimal = Nothing
                        Dim dblMinimumHotUtilityMatched As Decimal = Nothing

                        If IsTreshold(dblMinimumHotUtility) = False Then
                            dblRequiredHotUtilityMatched = dblMinimumHotUtility
                        End If
                        If IsTreshold(ldecRelaxationForSatisfyAreaTarget) = False Then
                            dblMinimumHotUtilityMatched = ldecRelaxationForSatisfyAreaTarget
                        End If

                        ' The load is the minimum hot utility without this exchanger minus the
                        ' whole-set minimum, plus the duty for a hot utility, clamped at 0. For
                        ' example, 500 − 300 + 100 kW duty gives 300 kW, the same without duty
                        ' gives 200 kW, and 250 − 300 gives −50, clamped to 0.
                        If lboolIsHotUtility Then
                            ldecCrosspinchLoad = dblRequiredHotUtilityMatched - dblMinimumHotUtilityMatched + lobjExchanger.Duty.Value(HeatLoad.Unit.KiloWatt)
                        Else
                            ldecCrosspinchLoad = dblRequiredHotUtilityMatched - dblMinimumHotUtilityMatched
                        End If

                        If ldecCrosspinchLoad < 0 Then ldecCrosspinchLoad = 0
                        ' Each entry carries the inefficiency-based load and the
                        ' utility-difference load, both in kW, plus the two effluent flags.
                        larrReturnedExchangers.Add(New AnalysisType.structExchangerDiagnosis(lobjExchanger, New HeatLoad(larrCrossPinchLoad, HeatLoad.Unit.KiloWatt), New HeatLoad(ldecCrosspinchLoad, HeatLoad.Unit.KiloWatt), DefaultUnits, HasAirEffluent, HasUnmatchedEffluent))
                        ' Putting the streams back lets later exchangers' analyses include them;
                        ' they go to the end of the list, which is safe because indices are looked
                        ' up again each iteration.
                        If larrHotStream IsNot Nothing Then larrStreamMatched.Add(larrHotStream)
                        If larrColdStream IsNot Nothing Then larrStreamMatched.Add(larrColdStream)
                    End If
                Next

                ' This is the same key as the lookup at the start, so a later call with unchanged
                ' hash codes reuses this list.
                Dim lintArrayHashCode As Integer = mobjAllStreams.GetHashCode Xor CalculationFilter.GetHashCode Xor mobjHeatExchangers.GetHashCode Xor mobjSelectedStreams.GetHashCode Xor CInt(menumExtractionFilter) + 23 Xor mdecDeltaT.GetHashCode
                If marrDataExchangers IsNot Nothing Then
                    lintArrayHashCode = lintArrayHashCode Xor marrDataExchangers.GetHashCode
                End If
                marrCache.SetValue("GenerateDiagnosisExchangersBase", "", lintArrayHashCode, larrReturnedExchangers)
            Catch ex As Exception
                ' On an exception, the entries built so far are returned and nothing is cached.
                ExceptionAppend(ex)
            End Try
            Return larrReturnedExchangers
        End Function
#End Region

    End Class
End Namespace
