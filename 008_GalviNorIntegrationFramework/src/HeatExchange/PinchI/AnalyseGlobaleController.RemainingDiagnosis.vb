' Builds heat-exchanger diagnoses for the global pinch analysis: which exchangers transfer heat
' across the pinch, and how much extra hot utility each one forces.
' GenerateDiagnosisExchangersRemaining filters streams and exchangers and runs a pinch calculation
' on the whole set. For each exchanger it then reruns the pinch without that exchanger's streams
' and compares the two minimum hot utilities. Along the way it refreshes several controller-level
' duty and cross-pinch totals. The other methods copy checked diagnoses, collect the streams
' behind a diagnosis list and test for unmatched effluent. Most results go into marrCache under a
' method name plus a hash of the inputs, and later calls with the same key return the stored
' object.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Util
Imports GalviNor.Units

#Region "ModuleIntegration/HeatExchange/Pinch/Controller/AnalyseGlobaleController.vb"
Namespace HeatExchange.PinchI
Partial Public Class AnalyseGlobaleController
    Inherits GalviNor.Integration.Framework.BaseFramework.Controller.AUIController
    Implements IComparer(Of GalviNor.Integration.Framework.HeatExchange.Stream.ProcessStream)

#Region "Variables/Proprietes"


#End Region


#Region "Methods"
    ''' <summary>
    ''' Returns one diagnosis per remaining exchanger, holding its cross-pinch duty and hot-utility
    ''' penalty in kilowatts, narrowed by CalculationFilter. On a full run it also rewrites
    ''' mdecPinchTemperature and the mdecSum* fields. A cache hit returns before any of that, so
    ''' those fields keep the values from the last full run. An exception is appended through
    ''' UtilModule and ends the run; the partial list is returned and nothing is cached.
    ''' </summary>
    Public Function GenerateDiagnosisExchangersRemaining(ByVal CalculationFilter As Parser.enumStreamDiagnosisFilter) As Generic.List(Of AnalysisType.structExchangerDiagnosis)
        Dim objCurrentHotStream As Stream.ProcessStream
        Dim objCurrentColdStream As Stream.ProcessStream
        Dim objFoundHotStream As Stream.ProcessStream
        Dim objFoundColdStream As Stream.ProcessStream
        Dim objCurrentExchanger As HeatExchanger.HeatExchanger
        Dim decHotStreamInitialTemperature, decHotStreamFinalTemperature, decColdStreamInitialTemperature, decColdStreamFinalTemperature As Decimal
        Dim decHotStreamDeltaT, decColdStreamDeltaT, decDeltaT, decSumCrossPinch, decSumDutyExchanger As Decimal
        Dim intHashCode As Integer
        Dim objResult As Object
        Dim arrHeatExchangers As HeatExchanger.HeatExchangers
        Dim decMinHotHeatFlow As Decimal
        Dim decSumDutyColdUtility As Decimal = 0.0
        Dim blnIsHotUtilityUsed As Boolean
        Dim blnIsHotUtilityUselessBySlicePinchTemperature As Boolean
        Dim decHotUtilityPenalty As Decimal
        Dim blnRestartExchangerList As Boolean = True
        Dim arrResult As New Generic.List(Of AnalysisType.structExchangerDiagnosis)
        Dim intStartIndex As Integer
        Dim intEndIndex As Integer
        Dim objNewlist As Stream.ProcessStreams
        Dim objCalculationList As Stream.ProcessStreams
        Dim objHIPinch As PinchI.CanPinch.DllCanPinch
        Dim objNewCanPinch As PinchI.CanPinch.DllCanPinch
        Dim decPinchProcessStreamTemperature As Decimal
        Dim blnIsEffluentOnly As Boolean
        Dim blnIsContainEffluent As Boolean
        Dim decHotPinchCalculation As Decimal
        Dim decColdPinchCalculation As Decimal
        Dim decMinimumHotUtility As Decimal

        ' The cache key Xors every input that shapes the result, including the filter argument, so
        ' each CalculationFilter value gets its own entry.
        intHashCode = mobjAllStreams.GetHashCode() Xor CalculationFilter.GetHashCode() Xor GetListOfStringHashCode(marrDiagnosticIgnoreList) Xor
            mobjHeatExchangers.GetHashCode() Xor (menumExtractionFilter + 23) Xor mboolIncludeEffluent.GetHashCode() Xor mdecDeltaT.GetHashCode()

        If marrDataExchangers IsNot Nothing Then
            intHashCode = intHashCode Xor marrDataExchangers.GetHashCode()
        End If

        ' GetValue returns an Object; the TypeOf test below treats Nothing or any other type as a
        ' miss.
        objResult = marrCache.GetValue("GenerateDiagnosisExchangersRemaining", "", intHashCode)

        If TypeOf (objResult) Is Generic.List(Of AnalysisType.structExchangerDiagnosis) Then
            Dim arrExchangerDiagnosisExchangersRemaining As Generic.List(Of AnalysisType.structExchangerDiagnosis) = CType(objResult, Generic.List(Of AnalysisType.structExchangerDiagnosis))

            If arrExchangerDiagnosisExchangersRemaining IsNot Nothing Then
                Return arrExchangerDiagnosisExchangersRemaining
            End If
        End If

        decHotStreamInitialTemperature = CType(0.0, Decimal)

        decHotStreamFinalTemperature = CType(0.0, Decimal)

        decColdStreamInitialTemperature = CType(0.0, Decimal)

        decColdStreamFinalTemperature = CType(0.0, Decimal)

        decHotStreamDeltaT = CType(0.0, Decimal)

        decColdStreamDeltaT = CType(0.0, Decimal)

        decDeltaT = CType(0.0, Decimal)

        decSumCrossPinch = CType(0.0, Decimal)

        decSumDutyExchanger = CType(0.0, Decimal)

        ' Decimal.MaxValue stays in place when the pinch yields no usable hot and cold pinch
        ' temperatures.
        decPinchProcessStreamTemperature = Decimal.MaxValue

        decMinHotHeatFlow = CType(0.0, Decimal)

        decSumDutyColdUtility = CType(0.0, Decimal)

        blnIsHotUtilityUsed = False

        blnIsHotUtilityUselessBySlicePinchTemperature = False

        blnRestartExchangerList = True

        decMinimumHotUtility = CType(0.0, Decimal)
        arrHeatExchangers = Nothing

        ' -1 means "not found", the same value IndexOfExchanger returns and the removal logic
        ' below tests for.
        intStartIndex = -1
        intEndIndex = -1

        ' Only streams passing all three filters (valid, module-global checked, valid name) take
        ' part, since each filter runs on the result of the one before.
        objNewlist = New Stream.ProcessStreams(Me.mobjAllStreams.Filter(AddressOf Stream.ProcessStreams.IsValidStream))

        Try
            objNewlist = New Stream.ProcessStreams(objNewlist.Filter(AddressOf Stream.ProcessStreams.IsModuleGlobalChecked))

            objNewlist = New Stream.ProcessStreams(objNewlist.Filter(AddressOf Stream.ProcessStreams.IsValidName))

            ' The extraction filter picks the exchanger set and, for the two extraction modes,
            ' narrows the stream list to match.
            Select Case Me.menumExtractionFilter

                Case AnalysisType.enumExtractionFilter.None

                    arrHeatExchangers = New HeatExchanger.HeatExchangers(Me.mobjHeatExchangers)

                Case AnalysisType.enumExtractionFilter.ShowOnlyExtractedUtilities

                    arrHeatExchangers = New HeatExchanger.HeatExchangers(Me.mobjHeatExchangers.Filter(AddressOf HeatExchanger.HeatExchangers.IsExtractedHeatExchanger))

                    objNewlist = New Stream.ProcessStreams(objNewlist.Filter(AddressOf Stream.ProcessStreams.IsExtractedStream))

                Case AnalysisType.enumExtractionFilter.HideExtractedUtilities

                    arrHeatExchangers = New HeatExchanger.HeatExchangers(Me.mobjHeatExchangers.Filter(AddressOf HeatExchanger.HeatExchangers.IsNotExtractedHeatExchanger))

                    objNewlist = New Stream.ProcessStreams(objNewlist.Filter(AddressOf Stream.ProcessStreams.IsNotExtractedStream))

            End Select

            ' Removing from arrHeatExchangers while inside For Each would break the enumeration.
            ' So each pass removes at most one exchanger, then exits and starts again. The loop
            ' ends after a full pass removes nothing.
            Do While blnRestartExchangerList

                blnRestartExchangerList = False

                For Each objCurrentExchanger In arrHeatExchangers

                    ' An ignored exchanger is dropped together with its hot and cold streams,
                    ' which are matched by exchanger name plus stream name.
                    If Me.marrDiagnosticIgnoreList.Contains(objCurrentExchanger.Name) Then
                        If objNewlist.Contains(objCurrentExchanger.HotStreamName) Then
                            objNewlist.Remove(objNewlist.Find(objCurrentExchanger.Name, objCurrentExchanger.HotStreamName))
                        End If
                        If objNewlist.Contains(objCurrentExchanger.ColdStreamName) Then
                            objNewlist.Remove(objNewlist.Find(objCurrentExchanger.Name, objCurrentExchanger.ColdStreamName))
                        End If
                        arrHeatExchangers.Remove(objCurrentExchanger)
                        blnRestartExchangerList = True
                        Exit For
                    ElseIf objCurrentExchanger.Duty.IsBelowThreshold(0) Then
                        arrHeatExchangers.Remove(objCurrentExchanger)
                        blnRestartExchangerList = True
                        Exit For
                    End If

                Next


            Loop


            If arrHeatExchangers Is Nothing Then
                Return arrResult
            End If

            ' objCalculationList is the working list that the per-exchanger loop removes streams
            ' from and adds them back to.
            objCalculationList = New Stream.ProcessStreams(CType(objNewlist, Generic.IList(Of Stream.ProcessStream)))

            ' Both branches below replace this instance with the result of
            ' GenerateCanPinchWithEffluent.
            objNewCanPinch = New PinchI.CanPinch.DllCanPinch(Me.mboolIsStreamOnly)

            If Me.mboolIncludeEffluent Then

                objNewCanPinch = Me.GenerateCanPinchWithEffluent(objNewlist)

            Else

                ' Without effluent, exchangers go through FilterEffluentExchangers, and streams
                ' whose ExchangerName is no longer among them are dropped. The loop runs backward
                ' so RemoveAt never shifts an index still to be visited.
                arrHeatExchangers = Me.FilterEffluentExchangers(arrHeatExchangers)

                For intCount As Integer = objCalculationList.Count - 1 To 0 Step -1
                    If arrHeatExchangers.Contains(objCalculationList.Item(intCount).ExchangerName) = False Then
                        objCalculationList.RemoveAt(intCount)
                    End If
                Next

                objNewCanPinch = Me.GenerateCanPinchWithEffluent(objCalculationList)

            End If

            ' When both utility-usage temperatures are at threshold, every exchanger is reported
            ' with zero cross-pinch and zero penalty, and this result is not cached.
            If IsTreshold(objNewCanPinch.MinTemperatureForHotUtilityUsage) And IsTreshold(objNewCanPinch.MaxTemperatureForColdUtilityUsage) Then
                If arrHeatExchangers Is Nothing Then
                    Return arrResult
                End If
                For Each objCurrentExchanger In arrHeatExchangers
                    arrResult.Add(New AnalysisType.structExchangerDiagnosis(objCurrentExchanger, New Units.HeatLoad(CType(0.0, Decimal), Units.HeatLoad.Unit.KiloWatt), New Units.HeatLoad(CType(0.0, Decimal), Units.HeatLoad.Unit.KiloWatt), Me.DefaultUnits(), False, False))
                Next

                Return arrResult
            ElseIf AreValidNumbers(New Decimal() {objNewCanPinch.HotPinchTemperature, objNewCanPinch.ColdPinchTemperature}) Then
                ' The pinch temperature used for process streams is the midpoint of the hot and
                ' cold pinch temperatures. For example, 100 and 90 give 95.
                decPinchProcessStreamTemperature = CType((objNewCanPinch.HotPinchTemperature + objNewCanPinch.ColdPinchTemperature) / 2, Decimal)
            Else
                decPinchProcessStreamTemperature = Decimal.MaxValue
            End If


            decMinimumHotUtility = objNewCanPinch.MinimumHotUtility

            ' These are reset before the loop because the loop only adds to them.
            Me.mdecPinchTemperature = objNewCanPinch.PinchPoint
            decDeltaT = objNewCanPinch.DTMin
            Me.mdecSumDutyColdStream = CType(0.0, Decimal)
            Me.mdecSumDutyHotStream = CType(0.0, Decimal)
            Me.mdecSumCrossPinch_Base = CType(0.0, Decimal)
            Me.mdecPositiveSumCrossPinch_Base = CType(0.0, Decimal)
            Me.mdecPositiveNonEffluentSumCrossPinch_Base = CType(0.0, Decimal)
            Me.mdecNonEffluentSumCrossPinch_Base = CType(0.0, Decimal)
            Me.mdecSumDutyHotUtility = CType(0.0, Decimal)

            ' Only exchangers that are module-global checked and valid are diagnosed or counted in
            ' the sums.
            For Each objCurrentExchanger In arrHeatExchangers
                If objCurrentExchanger.ModuleGlobalChecked And objCurrentExchanger.IsValid Then

                    blnIsHotUtilityUsed = False
                    ' The hot stream is looked up by exchanger name plus hot stream name. Its
                    ' index is kept so the stream can be removed from the working list further
                    ' down.
                    intStartIndex = objCalculationList.IndexOfExchanger(objCurrentExchanger.Name, objCurrentExchanger.HotStreamName)
                    If intStartIndex = -1 Then
                        objCurrentHotStream = Nothing

                    Else
                        objCurrentHotStream = objCalculationList(intStartIndex)
                    End If

                    If objCurrentHotStream IsNot Nothing AndAlso UnitUtil.AreValidNumbers(New Units.AMeasure() {objCurrentHotStream.InitialTemperature, objCurrentHotStream.FinalTemperature}) Then
                        decHotStreamInitialTemperature = CType(objCurrentHotStream.InitialTemperature.Value(Units.Temperature.Unit.Celsius), Decimal)
                        decHotStreamFinalTemperature = CType(objCurrentHotStream.FinalTemperature.Value(Units.Temperature.Unit.Celsius), Decimal)

                        If objCurrentHotStream.FluidType = Stream.StreamType.enumStreamType.HotUtility Then
                            blnIsHotUtilityUsed = True
                        End If

                        ' A negative contribution leaves decHotStreamDeltaT unchanged. Because it
                        ' is declared outside the loop, it keeps the value from an earlier
                        ' exchanger, or 0.
                        If Not CType(objCurrentHotStream.TemperatureContribution.Value(Units.DeltaTemperature.Unit.Celsius), Decimal) < 0 Then
                            decHotStreamDeltaT = CType(objCurrentHotStream.TemperatureContribution.Value(Units.DeltaTemperature.Unit.Celsius), Decimal)
                        End If
                    Else
                        ' A missing hot stream, or one with invalid temperatures, is replaced by
                        ' the dummy temperatures and treated as hot utility.
                        decHotStreamInitialTemperature = HOT_DUMMY_STREAM_INITIAL_TEMPERATURE
                        decHotStreamFinalTemperature = HOT_DUMMY_STREAM_FINAL_TEMPERATURE
                        blnIsHotUtilityUsed = True
                    End If

                    intEndIndex = objCalculationList.IndexOfExchanger(objCurrentExchanger.Name, objCurrentExchanger.ColdStreamName)

                    If intEndIndex = -1 Then
                        objCurrentColdStream = Nothing
                    Else
                        objCurrentColdStream = objCalculationList(intEndIndex)
                    End If

                    If objCurrentColdStream IsNot Nothing AndAlso UnitUtil.AreValidNumbers(New Units.AMeasure() {objCurrentColdStream.InitialTemperature, objCurrentColdStream.FinalTemperature}) Then
                        decColdStreamInitialTemperature = CType(objCurrentColdStream.InitialTemperature.Value(Units.Temperature.Unit.Celsius), Decimal)
                        decColdStreamFinalTemperature = CType(objCurrentColdStream.FinalTemperature.Value(Units.Temperature.Unit.Celsius), Decimal)
                        If Not CType(objCurrentColdStream.TemperatureContribution.Value(Units.DeltaTemperature.Unit.Celsius), Decimal) < 0 Then
                            decColdStreamDeltaT = CType(objCurrentColdStream.TemperatureContribution.Value(Units.DeltaTemperature.Unit.Celsius), Decimal)
                        End If
                    Else
                        ' A missing cold stream, or one with invalid temperatures, gets the cold
                        ' dummy temperatures. Its delta T contribution stays as it was.
                        decColdStreamInitialTemperature = COLD_DUMMY_STREAM_INITIAL_TEMPERATURE
                        decColdStreamFinalTemperature = COLD_DUMMY_STREAM_FINAL_TEMPERATURE

                    End If

                    blnIsEffluentOnly = False
                    blnIsContainEffluent = False

                    ' The effluent flags are only evaluated when both streams were found.
                    ' blnIsEffluentOnly is set when either side is an effluent type.
                    If objCurrentColdStream IsNot Nothing And objCurrentHotStream IsNot Nothing Then
                        blnIsContainEffluent = IsExchangerContainUnmatchedEffluent(objCurrentHotStream.FluidType, objCurrentColdStream.FluidType)
                        If Me.IsFluidTypeEffluent(objCurrentHotStream.FluidType) Or Me.IsFluidTypeEffluent(objCurrentColdStream.FluidType) Then
                            blnIsEffluentOnly = True
                        End If
                    End If

                    If objCurrentHotStream IsNot Nothing AndAlso objCurrentHotStream.IsUtility Then
                        Me.mdecSumDutyHotUtility += objCurrentExchanger.Duty.Value(Units.HeatLoad.Unit.KiloWatt)
                    End If

                    ' The higher index is removed first so the lower one still points at the same
                    ' stream. For example, start 2 and end 5 removes 5, then 2. When one index is
                    ' -1, only the other is removed.
                    If intStartIndex < intEndIndex Then
                        If intEndIndex > -1 Then
                            objCalculationList.RemoveAt(intEndIndex)
                        End If
                        If intStartIndex > -1 Then
                            objCalculationList.RemoveAt(intStartIndex)
                        End If
                    Else
                        If intStartIndex > -1 Then
                            objCalculationList.RemoveAt(intStartIndex)
                        End If
                        If intEndIndex > -1 Then
                            objCalculationList.RemoveAt(intEndIndex)
                        End If

                    End If

                    ' With per-stream delta T, the minimum approach is the sum of both
                    ' contributions, for example 5 + 5 = 10. Otherwise decDeltaT stays at the
                    ' pinch's DTMin.
                    If Not Me.mboolGlobalDeltaT Then
                        If IsValidNumber(decHotStreamDeltaT) And IsValidNumber(decColdStreamDeltaT) Then
                            decDeltaT = CType(decHotStreamDeltaT + decColdStreamDeltaT, Decimal)
                        End If
                    End If

                    decSumDutyExchanger = CType(0.0, Decimal)

                    ' If the full network needs no minimum hot utility, an exchanger counts its
                    ' whole duty as cross-pinch only when it uses hot utility.
                    If IsTreshold(objNewCanPinch.MinimumHotUtility) Then
                        If blnIsHotUtilityUsed Then
                            decSumDutyExchanger = CType(objCurrentExchanger.Duty.Value(Units.HeatLoad.Unit.KiloWatt), Decimal)
                        Else
                            decSumDutyExchanger = 0.0
                        End If
                    ElseIf (objCurrentColdStream IsNot Nothing AndAlso objCurrentColdStream.FluidType = Stream.StreamType.enumStreamType.ColdUtility) Then
                        ' A cold-utility match is evaluated with fixed cold-side temperatures
                        ' against the pinch point instead of the process-stream pinch temperature.
                        objCurrentExchanger.CalculateInneficiency(decHotStreamInitialTemperature, decHotStreamFinalTemperature, CType(-273.0, Decimal), CType(-272.0, Decimal), decDeltaT, Me.mdecPinchTemperature)
                        decSumDutyExchanger = objCurrentExchanger.CrossPinch.Value(Units.HeatLoad.Unit.KiloWatt, 1)
                    Else

                        ' A hot-utility match has its hot-side temperatures replaced by fixed
                        ' values before the inefficiency calculation.
                        If blnIsHotUtilityUsed Then
                            decHotStreamInitialTemperature = CType(2000, Decimal)
                            decHotStreamFinalTemperature = CType(1999, Decimal)
                        End If

                        objCurrentExchanger.CalculateInneficiency(decHotStreamInitialTemperature, decHotStreamFinalTemperature, decColdStreamInitialTemperature, decColdStreamFinalTemperature, decDeltaT, decPinchProcessStreamTemperature)

                        decSumDutyExchanger = objCurrentExchanger.CrossPinch.Value(Units.HeatLoad.Unit.KiloWatt, 1)
                    End If

                    If objCurrentColdStream IsNot Nothing Then

                        ' The cold duty sum leaves out Environment and ColdUtility streams. The
                        ' hot duty sum below leaves out HotUtility and effluent streams.
                        If Not objCurrentColdStream.FluidType = Stream.StreamType.enumStreamType.Environment And Not objCurrentColdStream.FluidType = Stream.StreamType.enumStreamType.ColdUtility Then
                            Me.mdecSumDutyColdStream += objCurrentExchanger.Duty.Value(Units.HeatLoad.Unit.KiloWatt)
                        End If

                    End If

                    If objCurrentHotStream IsNot Nothing Then

                        If Not objCurrentHotStream.FluidType = Stream.StreamType.enumStreamType.HotUtility And Not objCurrentHotStream.IsEffluent Then
                            Me.mdecSumDutyHotStream += objCurrentExchanger.Duty.Value(Units.HeatLoad.Unit.KiloWatt)
                        End If
                    End If

                    ' Four cross-pinch totals are kept: all exchangers, those without unmatched
                    ' effluent, and the positive-only version of each.
                    Me.mdecSumCrossPinch_Base += decSumDutyExchanger

                    If Not blnIsContainEffluent Then
                        Me.mdecNonEffluentSumCrossPinch_Base += decSumDutyExchanger
                    End If

                    If decSumDutyExchanger > 0 Then
                        Me.mdecPositiveSumCrossPinch_Base += decSumDutyExchanger
                        If Not blnIsContainEffluent Then
                            Me.mdecPositiveNonEffluentSumCrossPinch_Base += decSumDutyExchanger
                        End If

                    End If

                    ' The exchanger's own streams were removed above. Any further entries that
                    ' still match its names are taken out too, so the pinch below runs on the
                    ' network without this exchanger. They are added back right after.
                    objFoundHotStream = objCalculationList.Find(objCurrentExchanger.Name, objCurrentExchanger.HotStreamName)
                    objFoundColdStream = objCalculationList.Find(objCurrentExchanger.Name, objCurrentExchanger.ColdStreamName)
                    objHIPinch = New CanPinch.DllCanPinch(Me.mboolIsStreamOnly)

                    If objFoundHotStream IsNot Nothing Then objCalculationList.Remove(objFoundHotStream)
                    If objFoundColdStream IsNot Nothing Then objCalculationList.Remove(objFoundColdStream)
                    ' The pinch calculation is skipped when no streams remain.
                    If objCalculationList.Count > 0 Then
                        objHIPinch.Calculus(Me.mdecDeltaT.Value(Units.Temperature.Unit.Celsius), Me.mboolGlobalDeltaT, objCalculationList)
                    End If
                    If objFoundHotStream IsNot Nothing Then objCalculationList.Add(objFoundHotStream)
                    If objFoundColdStream IsNot Nothing Then objCalculationList.Add(objFoundColdStream)

                    decHotPinchCalculation = objHIPinch.MinimumHotUtility

                    ' A threshold-level minimum hot utility from the reduced network counts as
                    ' zero.
                    If IsTreshold(decHotPinchCalculation) Then
                        decHotPinchCalculation = 0.0
                    End If

                    decColdPinchCalculation = 0.0
                    decMinHotHeatFlow = 0.0

                    If Not IsTreshold(decHotPinchCalculation) Then
                        decColdPinchCalculation = decHotPinchCalculation
                    End If

                    If Not IsTreshold(decMinimumHotUtility) Then
                        decMinHotHeatFlow = decMinimumHotUtility
                    End If

                    If blnIsHotUtilityUsed Then
                        ' Penalty is the reduced network's minimum hot utility minus the full
                        ' network's, plus the exchanger's duty when it draws on hot utility. For
                        ' example, 150 - 100 + 30 = 80. Values below zero are clamped to 0.
                        decHotUtilityPenalty = decColdPinchCalculation - decMinHotHeatFlow + objCurrentExchanger.Duty.Value(Units.HeatLoad.Unit.KiloWatt)
                    Else
                        decHotUtilityPenalty = decColdPinchCalculation - decMinHotHeatFlow
                    End If

                    If decHotUtilityPenalty < 0 Then
                        decHotUtilityPenalty = CType(0.0, Decimal)
                    End If

                    ' All keeps every exchanger. MatchPenalty and CrossPinch keep only exchangers
                    ' whose penalty or cross-pinch duty is non-zero after rounding to 2 decimals,
                    ' so 0.004 kW is dropped.
                    If CalculationFilter = Parser.enumStreamDiagnosisFilter.All Or
                        ((Not Math.Round(decHotUtilityPenalty, 2) = 0 And CalculationFilter = Parser.enumStreamDiagnosisFilter.MatchPenalty) Or
                        (CalculationFilter = Parser.enumStreamDiagnosisFilter.CrossPinch And Not Math.Round(decSumDutyExchanger, 2) = 0)) Then
                        arrResult.Add(New AnalysisType.structExchangerDiagnosis(objCurrentExchanger, New Units.HeatLoad(New Units.HeatLoad(decSumDutyExchanger, Units.HeatLoad.Unit.KiloWatt)), New Units.HeatLoad(New Units.HeatLoad(decHotUtilityPenalty, Units.HeatLoad.Unit.KiloWatt)), Me.DefaultUnits(), blnIsEffluentOnly, blnIsContainEffluent))
                    End If

                    ' The current streams go back at the end of the list, so its order changes
                    ' between exchangers. This is why indices are looked up again for every
                    ' exchanger.
                    If objCurrentHotStream IsNot Nothing Then objCalculationList.Add(objCurrentHotStream)
                    If objCurrentColdStream IsNot Nothing Then objCalculationList.Add(objCurrentColdStream)
                End If

            Next
            ' The key is rebuilt from the same fields as the lookup at the top, so the stored
            ' entry is found on the next call with equal inputs.
            intHashCode = mobjAllStreams.GetHashCode() Xor CalculationFilter.GetHashCode() Xor GetListOfStringHashCode(marrDiagnosticIgnoreList) Xor
                mobjHeatExchangers.GetHashCode() Xor (menumExtractionFilter + 23) Xor mboolIncludeEffluent.GetHashCode() Xor mdecDeltaT.GetHashCode()

            If marrDataExchangers IsNot Nothing Then
                intHashCode = intHashCode Xor marrDataExchangers.GetHashCode()
            End If

            marrCache.SetValue("GenerateDiagnosisExchangersRemaining", "", intHashCode, arrResult)
        Catch ex As Exception
            UtilModule.ExceptionAppend(ex)
        End Try

        Return arrResult
    End Function

    ''' <summary>
    ''' Returns copies of the diagnoses in marrDiagnosticExchangers that have IsChecked set. The
    ''' copies are cached under the hash of marrDiagnosticExchangers, and a hit returns the stored
    ''' list itself.
    ''' </summary>
    Public Function GenerateDiagnosisCheckedExchangers() As Generic.List(Of AnalysisType.structExchangerDiagnosis)
        Dim intHashCode As Integer
        Dim objResult As Object
        Dim arrheatExchanger As Generic.List(Of AnalysisType.structExchangerDiagnosis)
        Dim objCurrentExchanger As AnalysisType.structExchangerDiagnosis

        intHashCode = Me.marrDiagnosticExchangers.GetHashCode()
        objResult = Me.marrCache.GetValue("GenerateDiagnosisCheckedExchangers", "", intHashCode)

        If TypeOf (objResult) Is Generic.List(Of AnalysisType.structExchangerDiagnosis) Then
            Dim arrExchangerDiagnosisCheckedExchangers As Generic.List(Of AnalysisType.structExchangerDiagnosis) = CType(objResult, Generic.List(Of AnalysisType.structExchangerDiagnosis))

            If arrExchangerDiagnosisCheckedExchangers IsNot Nothing Then
                Return arrExchangerDiagnosisCheckedExchangers
            End If
        End If

        arrheatExchanger = New Generic.List(Of AnalysisType.structExchangerDiagnosis)

        For Each objCurrentExchanger In Me.marrDiagnosticExchangers
            If objCurrentExchanger.IsChecked Then
                ' Each kept entry is rebuilt through the copy constructor rather than added as the
                ' existing structure.
                arrheatExchanger.Add(New AnalysisType.structExchangerDiagnosis(objCurrentExchanger))
            End If
        Next

        intHashCode = Me.marrDiagnosticExchangers.GetHashCode()
        Me.marrCache.SetValue("GenerateDiagnosisCheckedExchangers", "", intHashCode, arrheatExchanger)

        Return arrheatExchanger
    End Function

    ''' <summary>
    ''' Collects copies of the valid hot and cold streams behind each diagnosis, looked up in
    ''' mobjAllStreams by exchanger and stream name. Nothing gives an empty list that is not cached.
    ''' The cache key is only Exchangers.GetHashCode, and List does not override it, so the key
    ''' follows the list instance. IncludeUnmatchedEffluent is not part of the key.
    ''' </summary>
    Public Function GenerateStreamsList(ByVal Exchangers As Generic.List(Of AnalysisType.structExchangerDiagnosis), Optional ByVal IncludeUnmatchedEffluent As Boolean = True) As Stream.ProcessStreams
        Dim intHashCode As Integer
        Dim objResult As Object
        Dim objCurrentStream As Stream.ProcessStream
        Dim lobjStreams As Stream.ProcessStreams
        Dim blnIsExchangerContainEffluent As Boolean

        If Exchangers Is Nothing Then
            Return New Stream.ProcessStreams
        End If

        intHashCode = Exchangers.GetHashCode()

        objResult = Me.marrCache.GetValue("GenerateStreamsList", "", intHashCode)

        If TypeOf (objResult) Is Stream.ProcessStreams Then
            Dim arrStreamslist As Stream.ProcessStreams = CType(objResult, Stream.ProcessStreams)

            If arrStreamslist IsNot Nothing Then
                Return arrStreamslist
            End If
        End If

        objCurrentStream = Nothing
        lobjStreams = New Stream.ProcessStreams
        blnIsExchangerContainEffluent = False

        For Each objCurrentExchanger As AnalysisType.structExchangerDiagnosis In Exchangers
            blnIsExchangerContainEffluent = Me.IsExchangerContainUnmatchedEffluent(objCurrentExchanger.Name)
            objCurrentStream = Me.mobjAllStreams.Find(objCurrentExchanger.Name, objCurrentExchanger.HotStreamName)

            If objCurrentStream IsNot Nothing AndAlso objCurrentStream.IsValid Then

                ' Streams are skipped only when the exchanger has unmatched effluent and
                ' IncludeUnmatchedEffluent is False. Otherwise both sides are added.
                If Not (blnIsExchangerContainEffluent And Not IncludeUnmatchedEffluent) Then
                    lobjStreams.Add(New Stream.ProcessStream(objCurrentStream, True))
                End If
            End If

            objCurrentStream = Me.mobjAllStreams.Find(objCurrentExchanger.Name, objCurrentExchanger.ColdStreamName)

            If objCurrentStream IsNot Nothing AndAlso objCurrentStream.IsValid Then

                If Not (blnIsExchangerContainEffluent And Not IncludeUnmatchedEffluent) Then
                    lobjStreams.Add(New Stream.ProcessStream(objCurrentStream, True))
                End If
            End If
        Next

        intHashCode = Exchangers.GetHashCode()
        Me.marrCache.SetValue("GenerateStreamsList", "", intHashCode, lobjStreams)

        Return lobjStreams
    End Function

    ''' <summary>
    ''' Returns the ignore-list names whose exchanger contains unmatched effluent. A missing ignore
    ''' list gives an empty list.
    ''' </summary>
    Public Function GenerateIgnoreListEffluentExchangers() As Generic.List(Of String)
        Dim lstEffluent As Generic.List(Of String)

        If Me.marrDiagnosticIgnoreList Is Nothing Then
            Return New Generic.List(Of String)
        Else
            lstEffluent = New Generic.List(Of String)
            For Each strExchanger As String In Me.marrDiagnosticIgnoreList
                If Me.IsExchangerContainUnmatchedEffluent(strExchanger) Then
                    lstEffluent.Add(strExchanger)
                End If
            Next

            Return lstEffluent
        End If

    End Function

    ''' <summary>
    ''' Looks up the exchanger by name and returns False when it is unknown. A side whose stream
    ''' cannot be found is tested as type Other.
    ''' </summary>
    Public Function IsExchangerContainUnmatchedEffluent(ByVal ExchangerName As String) As Boolean
        Dim objHX As Integration.Framework.HeatExchange.HeatExchanger.HeatExchanger
        Dim objHotStream As Stream.ProcessStream
        Dim objColdStream As Stream.ProcessStream
        Dim HotFluidType As Stream.StreamType.enumStreamType
        Dim ColdFluidType As Stream.StreamType.enumStreamType

        objHX = Me.mobjHeatExchangers.Find(ExchangerName)

        If objHX Is Nothing Then
            Return False
        Else
            objHotStream = Me.mobjAllStreams.Find(ExchangerName, objHX.HotStreamName)
            objColdStream = Me.mobjAllStreams.Find(ExchangerName, objHX.ColdStreamName)
            HotFluidType = Stream.StreamType.enumStreamType.Other
            ColdFluidType = Stream.StreamType.enumStreamType.Other
            If objHotStream IsNot Nothing Then
                HotFluidType = objHotStream.FluidType
            End If
            If objColdStream IsNot Nothing Then
                ColdFluidType = objColdStream.FluidType
            End If

            Return Me.IsExchangerContainUnmatchedEffluent(HotFluidType, ColdFluidType)
        End If
    End Function

    ''' <summary>
    ''' Delegates to the shared HeatExchanger test, so every caller in this class applies the same
    ''' effluent rule.
    ''' </summary>
    Public Function IsExchangerContainUnmatchedEffluent(ByVal HotFluidType As Stream.StreamType.enumStreamType, ByVal ColdFluidType As Stream.StreamType.enumStreamType) As Boolean

        Return HeatExchanger.HeatExchanger.IsExchangerContainUnmatchedEffluent(HotFluidType, ColdFluidType)

    End Function

    ''' <summary>
    ''' List must not be Nothing, since For Each over Nothing throws.
    ''' </summary>
    Public Shared Function CopyListOfStructExchangerDiagnosis(ByVal List As Generic.List(Of AnalysisType.structExchangerDiagnosis)) As Generic.List(Of AnalysisType.structExchangerDiagnosis)
        Dim lobjResult As New Generic.List(Of AnalysisType.structExchangerDiagnosis)

        ' deep copy (not using struct copy cause the exchanger object wont copied as per reference type)
        For Each item As AnalysisType.structExchangerDiagnosis In List
            lobjResult.Add(New AnalysisType.structExchangerDiagnosis(item))
        Next

        Return lobjResult
    End Function

#End Region

End Class
End Namespace
#End Region
