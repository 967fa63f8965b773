' Builds the diagnosis results for the remaining heat exchangers and keeps the pinch-analysis
' helpers those results depend on. The main function runs two DllCanPinch calculations over the
' remaining streams, one keeping effluent streams and one dropping exchangers with unmatched
' effluent. It combines them with the ignored hot-utility duty, the base diagnosis results and the
' current utility loads into a DiagnosisResults, which it caches under a hash of its inputs. In
' stream-only mode most fields get a Decimal.MaxValue marker instead of a computed value. Other
' helpers classify fluid types, prune exchangers, fill the selected-stream list and run the
' controller-wide DllCanPinch into marrPinchPoints. The comparer orders streams by LMTDPondere,
' largest first.
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Integration.Framework.HeatExchange.PinchI.PinchPoint
Imports GalviNor.Integration.Framework.HeatExchange.PinchI.CanPinch
Imports GalviNor.Units

Namespace HeatExchange.PinchI
    Partial Public Class AnalyseGlobaleController
        Inherits BaseFramework.Controller.AUIController
        Implements IComparer(Of ProcessStream)

#Region "Diagnosis Results"
        ''' <summary> Calculate Diagnosis result based on remaining exchangers (ignore unchecked and mat/effl) </summary>
        Public Function CalculateRemainingDiagnosisResults() As DiagnosisResults
            ' The cache key XORs the hashes of the streams, DeltaT, the diagnostic exchangers, the
            ' ignore list, the effluent flag and the global DeltaT flag. Changing any of them
            ' usually gives a new key, but with Xor two components whose hashes are equal cancel
            ' each other out.
            Dim lintHashcode = _
                mobjAllStreams.GetHashCode Xor DeltaT.GetHashCode Xor marrDiagnosticExchangers.GetHashCode Xor _
                GetListOfStringHashCode(marrDiagnosticIgnoreList) Xor mboolIncludeEffluent.GetHashCode Xor GlobalDeltaT.GetHashCode
            ' Looks up a result stored by an earlier call under the same key. Only a
            ' DiagnosisResults instance is returned from here; anything else falls through to a
            ' full recalculation.
            Dim lresultCache = marrCache.GetValue("CalculateRemainingDiagnosisResults", "", lintHashcode)
            If TypeOf lresultCache Is DiagnosisResults Then
                Dim lDiagResultRemainingExchanger = CType(lresultCache, DiagnosisResults)
                If Not lDiagResultRemainingExchanger.Equals(Nothing) Then Return lDiagResultRemainingExchanger
            End If

            ' Total hot duty ignored.
            Dim ldecTotalHotDutyIgnored As HeatLoad = New HeatLoad(0, HeatLoad.Unit.KiloWatt)

            ' lPinchPoints will hold the calculation that keeps effluent streams and
            ' lPinchPointsRemainingExchangers the one without effluent.
            ' lPinchPointRemainingExchanger refers to whichever of the two the effluent flag
            ' selects.
            Dim lPinchPoints As DllCanPinch
            Dim lPinchPointsRemainingExchangers As DllCanPinch
            Dim lPinchPointRemainingExchanger As DllCanPinch
            Dim ldecMinUtilityColdOfCombinaison As Decimal = 0
            Dim ldecMinUtilityHotOfCombinaison As Decimal = 0
            Dim ldecPinchTempOfPinchPoints As Decimal = 0
            Dim ldecPinchTempOfPinchPointRemainingExchanger As Decimal = 0
            Dim ldecPenalty As HeatLoad = New HeatLoad(0, HeatLoad.Unit.KiloWatt)

            Dim ldiagResultsRemainingExchangers As New DiagnosisResults
            ' The base results supply MinimumUtilityConsumption, the reference value the penalty
            ' below is measured against.
            Dim ldiagResults As DiagnosisResults = CalculateBaseDiagnosisResults()

            ldiagResultsRemainingExchangers.Reset()
            ' These placeholders are replaced by calculated instances only outside stream-only
            ' mode. In stream-only mode most results below are set to Decimal.MaxValue instead of
            ' being read from them.
            lPinchPoints = New DllCanPinch(IsStreamOnly)
            lPinchPointsRemainingExchangers = New DllCanPinch(IsStreamOnly)
            Dim lRemainingDiagnosisExchangers As List(Of AnalysisType.structExchangerDiagnosis)
            Dim lcolRemainingStreams As ProcessStreams

            ' The remaining exchangers, taken with the All filter, drive the stream list, the
            ' effluent-free pinch calculation, the scope and the heat recovered.
            lRemainingDiagnosisExchangers = GenerateDiagnosisExchangersRemaining(BaseFramework.Parser.enumStreamDiagnosisFilter.All)
            ' Stream-only mode uses the selected streams directly instead of deriving streams from
            ' the exchangers.
            If IsStreamOnly Then
                lcolRemainingStreams = SelectedStreams
            Else
                lcolRemainingStreams = GenerateStreamsList(lRemainingDiagnosisExchangers, True)
            End If
            ' With no streams, the freshly reset result is returned at once and nothing is cached,
            ' so the next call repeats the work.
            If lcolRemainingStreams Is Nothing OrElse lcolRemainingStreams.Count = 0 Then
                Return ldiagResultsRemainingExchangers
            End If
            If IsStreamOnly = False Then
                ' The with-effluent calculation covers all remaining streams; the other keeps only
                ' exchangers without unmatched effluent. The difference between the two later
                ' yields the effluent figures.
                lPinchPoints = GenerateCanPinchWithEffluent(lcolRemainingStreams)
                lPinchPointsRemainingExchangers = GenerateCanPinchWithoutEffluent(lRemainingDiagnosisExchangers)
            End If
            ' The effluent flag decides which calculation supplies the pinch temperatures, the
            ' utility targets and the stream loads reported below.
            If mboolIncludeEffluent Then
                lPinchPointRemainingExchanger = lPinchPoints
            Else
                lPinchPointRemainingExchanger = lPinchPointsRemainingExchangers
            End If
            If IsStreamOnly = False Then
                ldecMinUtilityHotOfCombinaison = lPinchPointRemainingExchanger.MinimumHotUtility
                ldecMinUtilityColdOfCombinaison = lPinchPointRemainingExchanger.MinimumColdUtility
            End If

            ' Total hot duty ignored.
            ldecTotalHotDutyIgnored = TotalHotDutyIgnored()

            ' A hot-utility target that carries the threshold marker counts as zero in the penalty
            ' arithmetic.
            If ldecMinUtilityHotOfCombinaison.IsTreshold Then ldecMinUtilityHotOfCombinaison = 0

            ' Penalty = ignored hot-utility duty + hot-utility target of the remaining combination
            ' − base minimum utility consumption, e.g. 100 + 400 − 450 = 50 kW. If any input is
            ' invalid or the base consumption is threshold-marked, Decimal.MaxValue is stored
            ' instead.
            If AreValidNumbers(ldecTotalHotDutyIgnored.Value(HeatLoad.Unit.KiloWatt), ldecMinUtilityHotOfCombinaison, ldiagResults.MinimumUtilityConsumption.Value(HeatLoad.Unit.KiloWatt)) And _
                Not ldiagResults.MinimumUtilityConsumption.Value(HeatLoad.Unit.KiloWatt).IsTreshold Then
                ldecPenalty = New HeatLoad(ldecTotalHotDutyIgnored.Value(HeatLoad.Unit.KiloWatt) + ldecMinUtilityHotOfCombinaison - ldiagResults.MinimumUtilityConsumption.Value(HeatLoad.Unit.KiloWatt), HeatLoad.Unit.KiloWatt)
            Else
                ldecPenalty = New HeatLoad(Decimal.MaxValue)
            End If

            Dim lExchangersDiagnosisChecked As List(Of AnalysisType.structExchangerDiagnosis) = GenerateDiagnosisCheckedExchangers()
            Dim lcurrentUtilityLoad As AnalysisType.ScopeAndCurrentUtilityLoad = Nothing

            ' lcurrentUtilityLoad is filled from CalculateScope only outside stream-only mode and
            ' otherwise stays Nothing.
            If IsStreamOnly = False Then
                lcurrentUtilityLoad = CalculateScope(lRemainingDiagnosisExchangers)
            End If

            If IsStreamOnly = False Then
                If IsValidNumber(lPinchPointsRemainingExchangers.HotPinchTemperature) And IsValidNumber(lPinchPointsRemainingExchangers.ColdPinchTemperature) Then
                    ldecPinchTempOfPinchPointRemainingExchanger = (lPinchPointsRemainingExchangers.HotPinchTemperature + lPinchPointsRemainingExchangers.ColdPinchTemperature) / 2
                Else ' Else mettre les valeurs de pinchtemp à inexistante.
                    ldecPinchTempOfPinchPointRemainingExchanger = Decimal.MaxValue
                End If
            End If
            If IsStreamOnly = False Then
                ' The pinch temperature is the midpoint of the hot and cold pinch temperatures,
                ' e.g. 120 and 110 give 115 °C. If either utility target is threshold-marked,
                ' Decimal.MaxValue is stored instead. The hot and cold pinch temperatures that
                ' follow use the same test.
                If lPinchPointRemainingExchanger.MinimumColdUtility.IsTreshold = True Or lPinchPointRemainingExchanger.MinimumHotUtility.IsTreshold = True Then
                    ldiagResultsRemainingExchangers.PinchTemperature = New Temperature(Decimal.MaxValue)
                Else
                    ldiagResultsRemainingExchangers.PinchTemperature = New Temperature((lPinchPointRemainingExchanger.HotPinchTemperature + lPinchPointRemainingExchanger.ColdPinchTemperature) / 2, Temperature.Unit.Celsius)
                End If
            Else
                ' Stream-only mode fills this field, and most of the fields after it, with
                ' Decimal.MaxValue.
                ldiagResultsRemainingExchangers.PinchTemperature = New Temperature(Decimal.MaxValue)
            End If
            If IsStreamOnly = False Then
                If lPinchPointRemainingExchanger.MinimumColdUtility.IsTreshold = True Or lPinchPointRemainingExchanger.MinimumHotUtility.IsTreshold = True Then
                    ldiagResultsRemainingExchangers.HotPinchTemperature = New Temperature(Decimal.MaxValue)
                Else
                    ldiagResultsRemainingExchangers.HotPinchTemperature = New Temperature(lPinchPointRemainingExchanger.HotPinchTemperature, Temperature.Unit.Celsius)
                End If
            Else
                ldiagResultsRemainingExchangers.HotPinchTemperature = New Temperature(Decimal.MaxValue)
            End If
            If IsStreamOnly = False Then
                If lPinchPointRemainingExchanger.MinimumColdUtility.IsTreshold = True Or lPinchPointRemainingExchanger.MinimumHotUtility.IsTreshold = True Then
                    ldiagResultsRemainingExchangers.ColdPinchTemperature = New Temperature(Decimal.MaxValue)
                Else
                    ldiagResultsRemainingExchangers.ColdPinchTemperature = New Temperature(lPinchPointRemainingExchanger.ColdPinchTemperature, Temperature.Unit.Celsius)
                End If
            Else
                ldiagResultsRemainingExchangers.ColdPinchTemperature = New Temperature(Decimal.MaxValue)
            End If
            If IsStreamOnly = False Then
                ldiagResultsRemainingExchangers.MinimumTemperatureApproach = DeltaT
            Else
                ldiagResultsRemainingExchangers.MinimumTemperatureApproach = New DeltaTemperature(Decimal.MaxValue)
            End If
            If IsStreamOnly = False Then
                ' The temperature is reported only when it is a valid number without the threshold
                ' marker; otherwise Decimal.MaxValue is stored.
                If lPinchPointRemainingExchanger.MinTemperatureForHotUtilityUsage.IsTreshold = True Or lPinchPointRemainingExchanger.MinTemperatureForHotUtilityUsage.IsValidNumber = False Then
                    ldiagResultsRemainingExchangers.MinTempForHotUtilityUsage = New Temperature(Decimal.MaxValue)
                Else
                    ldiagResultsRemainingExchangers.MinTempForHotUtilityUsage = New Temperature(lPinchPointRemainingExchanger.MinTemperatureForHotUtilityUsage, Temperature.Unit.Celsius)
                End If
            Else
                ldiagResultsRemainingExchangers.MinTempForHotUtilityUsage = New Temperature(Decimal.MaxValue)
            End If
            If IsStreamOnly = False Then
                ' Unlike the hot-side temperature, the cold-utility usage temperature also needs a
                ' valid cold-utility target.
                If lPinchPointRemainingExchanger.MaxTemperatureForColdUtilityUsage.IsTreshold = True Or lPinchPointRemainingExchanger.MaxTemperatureForColdUtilityUsage.IsValidNumber = False Or lPinchPointRemainingExchanger.MinimumColdUtility.IsValidNumber = False Then
                    ldiagResultsRemainingExchangers.MaxTempForColdUtilityUsage = New Temperature(Decimal.MaxValue)
                Else
                    ldiagResultsRemainingExchangers.MaxTempForColdUtilityUsage = New Temperature(lPinchPointRemainingExchanger.MaxTemperatureForColdUtilityUsage, Temperature.Unit.Celsius)
                End If
            Else
                ldiagResultsRemainingExchangers.MaxTempForColdUtilityUsage = New Temperature(Decimal.MaxValue)
            End If
            If IsStreamOnly = False Then
                ' Minimum utility consumption reports the hot-utility target. Decimal.MinValue
                ' marks an invalid or negative target, which keeps it distinct from the
                ' Decimal.MaxValue used in stream-only mode.
                If (ldecMinUtilityHotOfCombinaison.IsValidNumber AndAlso Not ldecMinUtilityHotOfCombinaison < 0) And _
                    lPinchPointRemainingExchanger.MinimumHotUtility.IsValidNumber Then

                    ldiagResultsRemainingExchangers.MinimumUtilityConsumption = New HeatLoad(lPinchPointRemainingExchanger.MinimumHotUtility, HeatLoad.Unit.KiloWatt)
                Else
                    ldiagResultsRemainingExchangers.MinimumUtilityConsumption = New HeatLoad(Decimal.MinValue)
                End If
            Else
                ldiagResultsRemainingExchangers.MinimumUtilityConsumption = New HeatLoad(Decimal.MaxValue)
            End If
            If IsStreamOnly = False Then
                ' The same non-negative test is applied here, but directly to the selected
                ' calculation's hot-utility target.
                If lPinchPointRemainingExchanger.MinimumHotUtility.IsValidNumber AndAlso Not lPinchPointRemainingExchanger.MinimumHotUtility < 0 Then
                    ldiagResultsRemainingExchangers.MinimumHotUtility = New HeatLoad(lPinchPointRemainingExchanger.MinimumHotUtility, HeatLoad.Unit.KiloWatt)
                Else
                    ldiagResultsRemainingExchangers.MinimumHotUtility = New HeatLoad(Decimal.MinValue)
                End If
            Else
                ldiagResultsRemainingExchangers.MinimumHotUtility = New HeatLoad(Decimal.MaxValue)
            End If
            If IsStreamOnly = False Then
                ldiagResultsRemainingExchangers.Penalty = New HeatLoad(ldecPenalty)
            Else
                ldiagResultsRemainingExchangers.Penalty = New HeatLoad(Decimal.MaxValue)
            End If
            If IsStreamOnly = False Then
                ' The value always comes from the effluent-free calculation. The non-negative
                ' test, however, uses the cold target of the calculation chosen by the effluent
                ' flag.
                If AreValidNumbers(lPinchPointsRemainingExchangers.MinimumColdUtility) And ldecMinUtilityColdOfCombinaison >= 0 Then
                    ldiagResultsRemainingExchangers.MinimumColdUtility = New HeatLoad(lPinchPointsRemainingExchangers.MinimumColdUtility, HeatLoad.Unit.KiloWatt)
                Else
                    ldiagResultsRemainingExchangers.MinimumColdUtility = New HeatLoad(Decimal.MinValue)
                End If
            Else
                ldiagResultsRemainingExchangers.MinimumColdUtility = New HeatLoad(Decimal.MaxValue)
            End If
            If IsStreamOnly = False Then
                If mboolIncludeEffluent Then
                    ' Non-required effluent heat = cold target with effluent − cold target
                    ' without, e.g. 300 − 200 = 100 kW. If only the with-effluent target is valid,
                    ' it is taken whole; otherwise Decimal.MinValue. When effluent is excluded the
                    ' value is zero.
                    If AreValidNumbers(lPinchPointsRemainingExchangers.MinimumColdUtility, lPinchPoints.MinimumColdUtility) Then
                        ldiagResultsRemainingExchangers.NonRequiredEffluentHeat = New HeatLoad(lPinchPoints.MinimumColdUtility - lPinchPointsRemainingExchangers.MinimumColdUtility, HeatLoad.Unit.KiloWatt)
                    Else
                        If (lPinchPoints.MinimumColdUtility.IsValidNumber() And lPinchPointsRemainingExchangers.MinimumColdUtility.IsValidNumber() = False) Then
                            ldiagResultsRemainingExchangers.NonRequiredEffluentHeat = New HeatLoad(lPinchPoints.MinimumColdUtility, HeatLoad.Unit.KiloWatt)
                        Else
                            ldiagResultsRemainingExchangers.NonRequiredEffluentHeat = New HeatLoad(Decimal.MinValue)
                        End If
                    End If
                Else
                    ldiagResultsRemainingExchangers.NonRequiredEffluentHeat = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
                End If
            Else
                ldiagResultsRemainingExchangers.NonRequiredEffluentHeat = New HeatLoad(Decimal.MaxValue)
            End If
            ' This test reads the IncludeEffluent property rather than the field and has no
            ' stream-only branch. Recovery potential = hot target without effluent − hot target
            ' with effluent, e.g. 500 − 420 = 80 kW; an invalid input gives Decimal.MaxValue.
            If IncludeEffluent Then
                If AreValidNumbers(lPinchPoints.MinimumHotUtility, lPinchPointsRemainingExchangers.MinimumHotUtility) Then
                    ldiagResultsRemainingExchangers.HeatRecoveryPotentialFromEffluent = New HeatLoad(lPinchPointsRemainingExchangers.MinimumHotUtility - lPinchPoints.MinimumHotUtility, HeatLoad.Unit.KiloWatt)
                Else
                    ldiagResultsRemainingExchangers.HeatRecoveryPotentialFromEffluent = New HeatLoad(Decimal.MaxValue)
                End If
            Else
                ldiagResultsRemainingExchangers.HeatRecoveryPotentialFromEffluent = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            End If

            ' Scope excluding effluent = current hot-utility load − effluent-free hot target, e.g.
            ' 600 − 450 = 150 kW. If the target is invalid the current load is taken whole; if the
            ' load is invalid, or in stream-only mode, Decimal.MinValue is stored.
            If lcurrentUtilityLoad.CurrentHotUtilityLoad.IsValidNumber = True And lPinchPointsRemainingExchangers.MinimumHotUtility.IsValidNumber = True And IsStreamOnly = False Then
                ldiagResultsRemainingExchangers.ScopeExcludingEffluent = New HeatLoad(lcurrentUtilityLoad.CurrentHotUtilityLoad - lPinchPointsRemainingExchangers.MinimumHotUtility, HeatLoad.Unit.KiloWatt)
            Else
                If lcurrentUtilityLoad.CurrentHotUtilityLoad.IsValidNumber = True And IsStreamOnly = False Then
                    ldiagResultsRemainingExchangers.ScopeExcludingEffluent = New HeatLoad(lcurrentUtilityLoad.CurrentHotUtilityLoad, HeatLoad.Unit.KiloWatt)
                Else
                    ldiagResultsRemainingExchangers.ScopeExcludingEffluent = New HeatLoad(Decimal.MinValue)
                End If
            End If
            ' The scope including effluent is taken from CalculateScope only when effluent is
            ' included outside stream-only mode; otherwise Decimal.MaxValue is stored.
            If IsStreamOnly Or Not IncludeEffluent Then
                ldiagResultsRemainingExchangers.ScopeIncludingEffluent = New HeatLoad(Decimal.MaxValue)
            Else
                ldiagResultsRemainingExchangers.ScopeIncludingEffluent = New HeatLoad(lcurrentUtilityLoad.Scope, HeatLoad.Unit.KiloWatt)
            End If
            If IsStreamOnly Then
                ldiagResultsRemainingExchangers.CurrentHeatRecovered = New HeatLoad(Decimal.MaxValue)
            Else
                ' Heat recovered is computed over the same remaining exchangers that drove the
                ' scope calculation.
                ldiagResultsRemainingExchangers.CurrentHeatRecovered = CalculateCurrentHeatRecovered(lRemainingDiagnosisExchangers)
            End If
            If IsStreamOnly Then
                ldiagResultsRemainingExchangers.HotUtilityLoad = New HeatLoad(Decimal.MaxValue)
            Else
                ldiagResultsRemainingExchangers.HotUtilityLoad = New HeatLoad(lcurrentUtilityLoad.CurrentHotUtilityLoad, HeatLoad.Unit.KiloWatt)
            End If
            If IsStreamOnly Then
                ldiagResultsRemainingExchangers.ColdUtilityLoad = New HeatLoad(Decimal.MaxValue)
            Else
                ldiagResultsRemainingExchangers.ColdUtilityLoad = New HeatLoad(lcurrentUtilityLoad.CurrentColdUtilityLoad, HeatLoad.Unit.KiloWatt)
            End If
            If IsStreamOnly Then
                ldiagResultsRemainingExchangers.TotalHotStreamLoad = New HeatLoad(Decimal.MaxValue)
            Else
                ' The stream loads come from the calculation selected by the effluent flag, like
                ' the pinch temperatures above.
                ldiagResultsRemainingExchangers.TotalHotStreamLoad = New HeatLoad(lPinchPointRemainingExchanger.HotStreamLoad, HeatLoad.Unit.KiloWatt)
            End If
            If IsStreamOnly Then
                ldiagResultsRemainingExchangers.TotalColdStreamLoad = New HeatLoad(Decimal.MaxValue)
            Else
                ldiagResultsRemainingExchangers.TotalColdStreamLoad = New HeatLoad(lPinchPointRemainingExchanger.ColdStreamLoad, HeatLoad.Unit.KiloWatt)
            End If

            ' The key is recomputed from the same fields after the work, so the entry is stored
            ' under the state as it stands at the end and matches the lookup on the next call when
            ' nothing has changed.
            lintHashcode = mobjAllStreams.GetHashCode Xor DeltaT.GetHashCode Xor _
                marrDiagnosticExchangers.GetHashCode Xor GetListOfStringHashCode(marrDiagnosticIgnoreList) Xor _
                mboolIncludeEffluent.GetHashCode Xor GlobalDeltaT.GetHashCode
            marrCache.SetValue("CalculateRemainingDiagnosisResults", "", lintHashcode, ldiagResultsRemainingExchangers)

            Return ldiagResultsRemainingExchangers

        End Function

        ''' <summary>
        ''' Total Hot Duty that we ignored.
        '''     - Start with 0
        '''     - For each checked HotStream to be ignored (that is not being diagnosed)
        '''       add the Exchanger.HotStream.Duty
        ''' </summary>
        Public Function TotalHotDutyIgnored() As HeatLoad
            ' The total starts at 0 kW, so an empty ignore list yields 0 kW.
            Dim ldecTotalHotDutyIgnored As New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            Dim lobjExchanger As HeatExchanger.HeatExchanger = Nothing
            Dim lobjStream As ProcessStream = Nothing
            ' A name with no matching exchanger, or an exchanger whose hot stream is not found, is
            ' skipped without error.
            For Each lstrExchangerName As String In marrDiagnosticIgnoreList
                lobjExchanger = mobjHeatExchangers.Find(lstrExchangerName)
                If lobjExchanger IsNot Nothing Then
                    ' The hot stream is looked up by the exchanger's name together with its hot
                    ' stream name.
                    lobjStream = mobjAllStreams.Find(lobjExchanger.Name, lobjExchanger.HotStreamName)
                    If lobjStream IsNot Nothing Then
                        ' Only hot streams of HotUtility type count. For example, ignoring one
                        ' exchanger heated by 200 kW of hot utility and one with a process hot
                        ' stream totals 200 kW.
                        If lobjStream.FluidType = StreamType.enumStreamType.HotUtility Then
                            ' If the running total has become invalid, it restarts at zero before
                            ' this duty is added, so earlier sums are dropped in that case.
                            If Not ldecTotalHotDutyIgnored.IsValidNumber Then
                                ldecTotalHotDutyIgnored = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
                            End If
                            ldecTotalHotDutyIgnored = ldecTotalHotDutyIgnored.Add(lobjStream.Duty)
                        End If
                    End If
                End If
            Next
            Return ldecTotalHotDutyIgnored
        End Function

#End Region 'Diagnosis Results
#Region "Filtering Methods"

        ''' <summary>
        ''' The collection is passed ByRef and edited in place, and the same instance is returned. A
        ''' Nothing argument returns Nothing.
        ''' </summary>
        Private Function FilterEffluentExchangers(ByRef Exchangers As HeatExchangers) As HeatExchangers
            If Exchangers Is Nothing Then
                Return Nothing
            End If
            ' The loop walks backward so each RemoveAt shifts only indices that have already been
            ' visited.
            For lintIndex As Int32 = Exchangers.Count - 1 To 0 Step -1
                If IsExchangerContainUnmatchedEffluent(Exchangers(lintIndex).Name) Then
                    Exchangers.RemoveAt(lintIndex)
                End If
            Next
            Return Exchangers
        End Function

        ''' <summary> Return true if the FluidType is allowed for dummies </summary>
        ''' <param name="FluidType">Fluid type to test.</param>
        Private Function AllowedDummyFluidType(ByVal FluidType As StreamType.enumStreamType) As Boolean
            ' Only process gas, process liquid and boiler feed water qualify; every other fluid
            ' type returns False.
            Return (FluidType = StreamType.enumStreamType.ProcessGas _
                    Or FluidType = StreamType.enumStreamType.ProcessLiquid _
                    Or FluidType = StreamType.enumStreamType.BoilerFeedWater)
        End Function

        ''' <summary> True  if is an effLuent or waste stream or flash steam </summary>
        Private Function IsFluidTypeEffluent(ByVal FluidType As StreamType.enumStreamType) As Boolean
            ' The effluent set is defined by ProcessStream.IsEffluent, so a change there also
            ' changes which streams the effluent-free pinch keeps.
            Return ProcessStream.IsEffluent(FluidType)
        End Function

        ''' <summary> True if is process wether if it is an effluent or not</summary>
        ''' <param name="FluidType">Fluid type to test.</param>
        Private Function IsFluidTypeProcess(ByVal FluidType As StreamType.enumStreamType) As Boolean
            Return ProcessStream.IsProcess(FluidType)
        End Function

        ''' <summary> True if is a cold stream fluid type </summary>
        ''' <param name="FluidType">Fluid type to test.</param>
        Private Function IsColdStreamFluidType(ByVal FluidType As StreamType.enumStreamType) As Boolean
            ' Boiler feed water counts as cold here while also being allowed for dummies; process
            ' and effluent types return False.
            Select Case FluidType
                Case StreamType.enumStreamType.BoilerFeedWater, StreamType.enumStreamType.Environment, StreamType.enumStreamType.ColdUtility
                    Return True
                Case Else
                    Return False
            End Select
        End Function

        ''' <summary> True if is a hot stream fluid type </summary>
        ''' <param name="FluidType">Fluid type to test.</param>
        Private Function IsHotStreamFluidType(ByVal FluidType As StreamType.enumStreamType) As Boolean
            ' Six fluid types count as hot, including both effluent kinds and waste flash steam;
            ' process types return False.
            Select Case FluidType
                Case StreamType.enumStreamType.CoolingFluid, StreamType.enumStreamType.WasteFlashSteam, _
                     StreamType.enumStreamType.HotUtility, StreamType.enumStreamType.UtilityWasteHeat, _
                     StreamType.enumStreamType.LiquidEffluent, StreamType.enumStreamType.GasEffluent
                    Return True
                Case Else
                    Return False
            End Select
        End Function
#End Region ' Filtering Methods

#Region "CanPinch"

        ''' <summary>
        ''' Generate CanPinch DLL without Effluent exchanger streams.
        ''' </summary>
        ''' <param name="Streams">A list of streams.</param>
        Public Function GenerateCanPinchWithoutEffluent(ByVal Streams As ProcessStreams) As DllCanPinch
            ' Effluent streams are dropped one at a time here, unlike the exchanger overload,
            ' which keeps or drops both streams of an exchanger together.
            Dim lstreamsNoEffluent As ProcessStreams = New ProcessStreams
            Dim lcanPinchNoEfflExcp As DllCanPinch = New DllCanPinch(mboolIsStreamOnly)
            For Each lStream As ProcessStream In Streams
                If Not IsFluidTypeEffluent(lStream.FluidType) Then
                    lstreamsNoEffluent.Add(lStream)
                End If
            Next
            ' The return value of Calculus is not kept here. Callers read the results from the
            ' returned object's properties, such as MinimumHotUtility and HotPinchTemperature.
            lcanPinchNoEfflExcp.Calculus(mdecDeltaT.Value(Temperature.Unit.Celsius), mboolGlobalDeltaT, lstreamsNoEffluent)
            Return lcanPinchNoEfflExcp
        End Function

        ''' <summary>
        ''' Generate CanPinch DLL with Effluent exchanger streams.
        ''' </summary>
        ''' <param name="Streams">A list of streams.</param>
        Public Function GenerateCanPinchWithEffluent(ByVal Streams As ProcessStreams) As DllCanPinch
            ' Every stream, effluent included, goes into a new collection built from the argument
            ' before the calculation runs.
            Dim lstreamsEffluent As New ProcessStreams(Streams)
            Dim lcanPinchEffluent As New DllCanPinch(mboolIsStreamOnly)
            lcanPinchEffluent.Calculus(mdecDeltaT.Value(Temperature.Unit.Celsius), mboolGlobalDeltaT, lstreamsEffluent)
            Return lcanPinchEffluent
        End Function

        ''' <summary>
        ''' Generate CanPinch DLL without Effluent exchanger streams.
        ''' </summary>
        ''' <param name="Exchangers">A list of exchangers.</param>
        Public Function GenerateCanPinchWithoutEffluent(ByVal Exchangers As List(Of AnalysisType.structExchangerDiagnosis)) As DllCanPinch
            Dim lcolStreams As ProcessStreams = New ProcessStreams
            Dim lcanpinch As DllCanPinch = New DllCanPinch(mboolIsStreamOnly)
            Dim lobjhotStream As ProcessStream = Nothing
            Dim lobjColdStream As ProcessStream = Nothing
            Dim lHotStreamFluidType As StreamType.enumStreamType = StreamType.enumStreamType.Other
            Dim lColdStreamFluidType As StreamType.enumStreamType = StreamType.enumStreamType.Other

            ' Fluid types are reset on every pass, so a missing stream reads as Other instead of
            ' inheriting the previous exchanger's type.
            For Each lExchangerOn As AnalysisType.structExchangerDiagnosis In Exchangers
                lHotStreamFluidType = StreamType.enumStreamType.Other
                lColdStreamFluidType = StreamType.enumStreamType.Other
                ' Streams are looked up by exchanger name plus stream name, so each exchanger
                ' brings its own stream entries.
                lobjhotStream = mobjAllStreams.Find(lExchangerOn.Name, lExchangerOn.HotStreamName)
                lobjColdStream = mobjAllStreams.Find(lExchangerOn.Name, lExchangerOn.ColdStreamName)
                If lobjhotStream IsNot Nothing Then
                    lHotStreamFluidType = lobjhotStream.FluidType
                End If
                If lobjColdStream IsNot Nothing Then
                    lColdStreamFluidType = lobjColdStream.FluidType
                End If
                ' The test looks at both fluid types together, and the exchanger's streams are
                ' kept or dropped as a pair.
                If IsExchangerContainUnmatchedEffluent(lHotStreamFluidType, lColdStreamFluidType) = False Then
                    If lobjhotStream IsNot Nothing Then
                        lcolStreams.Add(lobjhotStream)
                    End If
                    If lobjColdStream IsNot Nothing Then
                        lcolStreams.Add(lobjColdStream)
                    End If
                End If
            Next

            lcanpinch.Calculus(mdecDeltaT.Value(Temperature.Unit.Celsius), mboolGlobalDeltaT, lcolStreams)
            Return lcanpinch
        End Function

#End Region ' CanPinch

#Region "DLL"

        Public Sub InitializeDllCanPinch()

            ' Each call replaces both the DLL instance and the selected-stream list, so streams
            ' from an earlier call do not accumulate.
            mobjDllCanPinch = New DllCanPinch(mboolIsStreamOnly)
            mobjSelectedStreams = New ProcessStreams
            Dim ldstreamTemplate As ProcessStream = Nothing
            Dim lobjNoExchangerStream As ProcessStream = Nothing
            If mobjHeatExchangers IsNot Nothing Then
                ' Checked exchangers contribute their hot and cold streams first. Streams that
                ' pass IsSelectedAndNotInExchanger are appended after them.
                For Each lHeatExchanger As HeatExchanger.HeatExchanger In mobjHeatExchangers
                    If lHeatExchanger.ModuleGlobalChecked Then
                        mobjSelectedStreams.AddRange(mobjAllStreams.Finds(lHeatExchanger.Name, lHeatExchanger.HotStreamName, lHeatExchanger.ColdStreamName))
                    End If
                Next
            End If
            If mobjAllStreams IsNot Nothing Then
                For Each lobjNoExchangerStream In mobjAllStreams.Filter(AddressOf ProcessStreams.IsSelectedAndNotInExchanger)
                    mobjSelectedStreams.Add(lobjNoExchangerStream)
                Next
            End If
        End Sub

        Public Sub DllCanPinchCalculus()
            ' Here the global flag comes from DeltaT > 0 rather than the stored flag: 10 °C gives
            ' True and 0 gives False.
            Dim lblnGlobalDeltaT As Boolean = mdecDeltaT.Value(Temperature.Unit.Celsius) > 0
            DllCanPinchCalculus(mobjAllStreams, lblnGlobalDeltaT)
        End Sub
        Public Sub DllCanPinchCalculus(ByVal Streams As ProcessStreams)
            ' This overload uses the stored mboolGlobalDeltaT flag instead of deriving it from
            ' DeltaT.
            DllCanPinchCalculus(Streams, mboolGlobalDeltaT)
        End Sub

        Public Sub DllCanPinchCalculus(ByVal Streams As ProcessStreams, ByVal GlobalDeltaT As Boolean)
            ' An existing collection is emptied in place, which any other holder of it also sees;
            ' otherwise a new one is created.
            If marrPinchPoints Is Nothing = False Then
                marrPinchPoints.Clear()
            Else
                marrPinchPoints = New PinchPointCollection
            End If
            ' Only streams that pass IsValidStream reach the calculation. Streams must not be
            ' Nothing, since Filter is called on it directly.
            Dim lusePinch As ProcessStreams = New ProcessStreams(Streams.Filter(AddressOf ProcessStreams.IsValidStream))
            ' The DLL is created on demand, so this works even if InitializeDllCanPinch has not
            ' run.
            If mobjDllCanPinch Is Nothing Then
                mobjDllCanPinch = New DllCanPinch(mboolIsStreamOnly)
            End If
            ' The field is replaced by the result of Calculus, so the collection cleared above is
            ' not the one kept afterwards.
            marrPinchPoints = mobjDllCanPinch.Calculus(mdecDeltaT.Value(Temperature.Unit.Celsius), GlobalDeltaT, lusePinch)
        End Sub
#End Region 'DLL
        ''' <summary> Compare the Pondered LMTD of to streams </summary>
        Private Function Compare(ByVal x As ProcessStream, ByVal y As ProcessStream) As Integer Implements IComparer(Of ProcessStream).Compare
            ' Streams sort in descending LMTDPondere because y is compared against x. For example,
            ' x = 20 and y = 30 gives a positive result, so x sorts after y.
            Dim ldecRef As Decimal = LMTDPondere(x)
            Return LMTDPondere(y).CompareTo(ldecRef)
        End Function
        Public Function IsRangeAMTD(AMTD As Decimal) As Boolean
            Return True
        End Function
    End Class

End Namespace
