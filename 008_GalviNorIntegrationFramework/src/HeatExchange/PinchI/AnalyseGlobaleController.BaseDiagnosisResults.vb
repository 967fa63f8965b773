' Computes the global pinch-analysis diagnosis for the current selection and caches it. A cache
' keyed on the stream collection, both temperature approaches, the diagnostic exchanger list and
' the effluent flag is checked first. Only when there is no cached result does the method run two
' DllCanPinch calculations, one with effluent and one without. The effluent flag decides which run
' supplies the pinch temperatures, utility targets and stream loads, and the effluent figures are
' differences between the two runs. Current utility loads and scope come from CalculateScope over
' the same exchanger list, and the finished DiagnosisResults is stored under the same key before
' it is returned.
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.DomainObject
Imports GalviNor.Integration.Framework.HeatExchange.PinchI.CanPinch
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.Exchanger
Imports GalviNor.Integration.Framework.HeatExchange.Exchanger.HeatExchangerNetwork
Imports GalviNor.Integration.Framework.HeatExchange.Utility
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Util


Namespace HeatExchange.PinchI

    ''' <summary>
    ''' This class will contains the logic necessary in order to analyse heat exchange opportunities
    ''' without considering the network constraint.  In another words, it will calculate all the meaningfull
    ''' and preliminary information that is usefull in order to optimise a heat exchange project.
    ''' </summary>
    ''' <remarks></remarks>
    Partial Public Class AnalyseGlobaleController
        Inherits AUIController


#Region "Properties"

#End Region
#Region "Method"


        ''' <summary>
        ''' This function will base on the information that it will previously retrieve in the collections
        ''' of streams and exchangers, it will then return and object of type DiagnosisResults containing all the
        ''' information that is necessary
        ''' </summary>
        ''' <returns>CalculatBasedDiagnosisResults</returns>
        Public Function CalculateBaseDiagnosisResults() As DiagnosisResults

            'Validate if result already in cache
            Dim cachKey As Integer
            ' The key combines, by XOR, the hash codes of every input that changes the outcome.
            ' The same expression is rebuilt before SetValue, so a later call with the same inputs
            ' finds this entry.
            cachKey = mobjAllStreams.GetHashCode() Xor Me.GlobalDeltaT.GetHashCode Xor Me.DeltaT.GetHashCode Xor marrDiagnosticExchangers.GetHashCode Xor mboolIncludeEffluent.GetHashCode
            ' The method name is the cache category and the empty string is the second part of the
            ' lookup, so only CalculateBaseDiagnosisResults entries can match here.
            Dim result As Object = marrCache.GetValue(NameOf(CalculateBaseDiagnosisResults), "", cachKey)
            ' Any cached value that is not a DiagnosisResults falls through, and the whole
            ' calculation runs again.
            If TypeOf result Is DiagnosisResults Then
                Dim objTmp As DiagnosisResults = CType(result, DiagnosisResults)
                If Not objTmp.Equals(Nothing) Then
                    Return objTmp
                End If
            End If

            ''Initialize all properties
            Dim TotalHotHeatDutyIgnored As New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            Dim rdblCapitalOfTripleScope As New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            Dim rdblTotalColdHeatDuty As New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            Dim rdblNonRequiredEffluentHeat As Decimal = 0
            Dim rdblHeatRecoveryPotentialFromEffluent As Decimal = 0

            Dim dblPinchTemperatureAverage As Decimal = 0
            Dim dblDeltaTPinch As Decimal = 0
            ' Reset puts the object into its initial state. That matters because it is returned
            ' unchanged, and uncached, when no streams are found.
            Dim objDiagnosisResults As New DiagnosisResults()
            objDiagnosisResults.Reset()

            'Initialize all object for calculation
            Dim objCanPinchWithEffluent As New DllCanPinch(IsStreamOnly)
            ' Both instances are replaced by the Generate calls below. These constructions only
            ' apply when the method returns early.
            Dim objCanPinchWithoutEffluent As New DllCanPinch(IsStreamOnly)

            'Get the list of all exchangers to process for calculation
            Dim arrDiagnosticExchangers As List(Of AnalysisType.structExchangerDiagnosis)
            ' The All filter takes every diagnostic exchanger. This list drives stream generation,
            ' the non-stream-only run without effluent, the scope and the current heat recovered.
            arrDiagnosticExchangers = Me.GenerateDiagnosisExchangersBase(Framework.BaseFramework.Parser.enumStreamDiagnosisFilter.All)

            'go generating streams from the list of streams associted to exchangers.
            Dim objSelectedStreams As ProcessStreams = Nothing
            ' In stream-only mode the user's stream selection is used as it is. Otherwise the
            ' streams are rebuilt from those attached to the diagnostic exchangers.
            If IsStreamOnly Then
                objSelectedStreams = SelectedStreams
            Else
                objSelectedStreams = GenerateStreamsList(arrDiagnosticExchangers, True)
            End If

            'There is no logic to perform a pinch analysis if there are no streams presents.
            If objSelectedStreams Is Nothing OrElse objSelectedStreams.Count = 0 Then Return objDiagnosisResults

            'Call the dll that will perform the calculation / with effluent
            objCanPinchWithEffluent = GenerateCanPinchWithEffluent(objSelectedStreams)

            'Call the dll that will perform the calculation / without effluent
            If IsStreamOnly = True Then
                ' In stream-only mode the run without effluent is built from the same streams as
                ' the run with effluent. Otherwise it is built from the exchanger list.
                objCanPinchWithoutEffluent = GenerateCanPinchWithoutEffluent(objSelectedStreams)
            Else
                objCanPinchWithoutEffluent = GenerateCanPinchWithoutEffluent(arrDiagnosticExchangers)
            End If


            Dim objCanPinchData As DllCanPinch
            ' The effluent flag picks a single run for the pinch temperatures, utility targets and
            ' stream loads. Effluent-specific results below still read both runs directly.
            If Me.mboolIncludeEffluent Then
                objCanPinchData = objCanPinchWithEffluent
            Else
                objCanPinchData = objCanPinchWithoutEffluent
            End If

            '/////////////////////// Changing Data from the DLL /////////////////////////////////////

            rdblTotalColdHeatDuty = New HeatLoad(objCanPinchData.MinimumHotUtility, HeatLoad.Unit.KiloWatt)
            rdblCapitalOfTripleScope = New HeatLoad(objCanPinchData.MinimumColdUtility, HeatLoad.Unit.KiloWatt)

            TotalHotHeatDutyIgnored = TotalHotDutyIgnored()

            If IsTreshold(rdblCapitalOfTripleScope.Value(HeatLoad.Unit.KiloWatt)) = True Then

                rdblCapitalOfTripleScope = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            End If

            ' When IsTreshold reports the hot target, it is replaced by a zero load with the same
            ' unit.
            If IsTreshold(rdblTotalColdHeatDuty.Value(HeatLoad.Unit.KiloWatt)) = True Then

                rdblTotalColdHeatDuty = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            End If

            Dim arrDiagnosticExchangersChecked As List(Of AnalysisType.structExchangerDiagnosis)
            ' The checked exchanger list is computed here, but the code below does not read it.
            arrDiagnosticExchangersChecked = GenerateDiagnosisCheckedExchangers()

            'Get scop & current adjacent wastage
            Dim objScopeAndCurrentUtilityLoad As AnalysisType.ScopeAndCurrentUtilityLoad
            ' CalculateScope returns the current hot and cold utility loads and the scope. These
            ' feed the two scope results and the utility load results.
            objScopeAndCurrentUtilityLoad = CalculateScope(arrDiagnosticExchangers)


            '/////////////////////////// Calculate elements /////////////////////////////
            If IsValidNumber(objCanPinchWithoutEffluent.HotPinchTemperature) And IsValidNumber(objCanPinchWithoutEffluent.ColdPinchTemperature) Then
                ' The average of the hot and cold pinch temperatures from the run without
                ' effluent, for example (120 + 110) / 2 = 115. Decimal.MaxValue is used when
                ' either temperature is not a valid number.
                dblPinchTemperatureAverage = (objCanPinchWithoutEffluent.HotPinchTemperature + objCanPinchWithoutEffluent.ColdPinchTemperature) / 2
            Else
                dblPinchTemperatureAverage = Decimal.MaxValue
            End If

            '=====================================================================================================================

            'Assign the data to the DiagnosisResuls object

            'In the case of stream show a line for the pinch at 0/0
            If (IsTreshold(objCanPinchData.MinimumColdUtility) Or IsTreshold(objCanPinchData.MinimumHotUtility)) Then
                objDiagnosisResults.PinchTemperature = New Temperature(Decimal.MaxValue)
            Else
                ' The reported pinch is the midpoint of the hot and cold pinch temperatures of the
                ' chosen run, in Celsius. For example, hot 120 and cold 110 give 115 °C.
                objDiagnosisResults.PinchTemperature = New Temperature((objCanPinchData.HotPinchTemperature + objCanPinchData.ColdPinchTemperature) / 2,
                                                                   Temperature.Unit.Celsius)
            End If
            If (IsTreshold(objCanPinchData.MinimumColdUtility) Or IsTreshold(objCanPinchData.MinimumHotUtility)) Then
                objDiagnosisResults.HotPinchTemperature = New Temperature(Decimal.MaxValue)
            Else
                objDiagnosisResults.HotPinchTemperature = New Temperature(objCanPinchData.HotPinchTemperature,
                                                                   Temperature.Unit.Celsius)
            End If
            If (IsTreshold(objCanPinchData.MinimumColdUtility) Or IsTreshold(objCanPinchData.MinimumHotUtility)) Then
                objDiagnosisResults.ColdPinchTemperature = New Temperature(Decimal.MaxValue)
            Else
                objDiagnosisResults.ColdPinchTemperature = New Temperature(objCanPinchData.ColdPinchTemperature,
                                                                   Temperature.Unit.Celsius)
            End If


            ' The approach temperature is copied from DeltaT, which is one of the cache-key
            ' inputs.
            objDiagnosisResults.MinimumTemperatureApproach = Me.DeltaT

            ' Decimal.MaxValue stands in for the limit whenever the value is reported by
            ' IsTreshold or is not a valid number.
            If (IsTreshold(objCanPinchData.MinTemperatureForHotUtilityUsage) Or Not (IsValidNumber(objCanPinchData.MinTemperatureForHotUtilityUsage))) Then
                objDiagnosisResults.MinTempForHotUtilityUsage = New Temperature(Decimal.MaxValue)
            Else
                objDiagnosisResults.MinTempForHotUtilityUsage = New Temperature(objCanPinchData.MinTemperatureForHotUtilityUsage,
                                                                   Temperature.Unit.Celsius)
            End If

            ' The cold utility limit also falls back to the marker when the minimum cold utility
            ' itself is not a valid number.
            If (IsTreshold(objCanPinchData.MaxTemperatureForColdUtilityUsage) Or Not (IsValidNumber(objCanPinchData.MaxTemperatureForColdUtilityUsage)) Or Not (IsValidNumber(objCanPinchData.MinimumColdUtility))) Then
                objDiagnosisResults.MaxTempForColdUtilityUsage = New Temperature(Decimal.MaxValue)
            Else
                objDiagnosisResults.MaxTempForColdUtilityUsage = New Temperature(objCanPinchData.MaxTemperatureForColdUtilityUsage,
                                                                   Temperature.Unit.Celsius)
            End If

            If UnitUtil.IsValidNumber(TotalHotHeatDutyIgnored) And UnitUtil.IsValidNumber(rdblTotalColdHeatDuty) And IsValidNumber(objCanPinchData.MinimumHotUtility) Then
                objDiagnosisResults.MinimumUtilityConsumption = New HeatLoad(objCanPinchData.MinimumHotUtility, HeatLoad.Unit.KiloWatt)
            Else
                objDiagnosisResults.MinimumUtilityConsumption = New HeatLoad(Decimal.MinValue)
            End If

            If UnitUtil.IsValidNumber(TotalHotHeatDutyIgnored) And IsValidNumber(objCanPinchData.MinimumHotUtility) Then
                ' The hot target is kept only if adding the ignored hot duty leaves a non-negative
                ' total. For example, 50 + 200 = 250 keeps 200, while -300 + 200 = -100 gives
                ' Decimal.MinValue.
                If (TotalHotHeatDutyIgnored.Value(HeatLoad.Unit.KiloWatt) + objCanPinchData.MinimumHotUtility) >= 0 Then
                    objDiagnosisResults.MinimumHotUtility = New HeatLoad(objCanPinchData.MinimumHotUtility, HeatLoad.Unit.KiloWatt)
                Else
                    objDiagnosisResults.MinimumHotUtility = New HeatLoad(Decimal.MinValue)
                End If
            Else
                objDiagnosisResults.MinimumHotUtility = New HeatLoad(Decimal.MinValue)
            End If

            ' The penalty is always set to the Decimal.MaxValue marker by this method.
            objDiagnosisResults.Penalty = New HeatLoad(Decimal.MaxValue)

            If AreValidNumbers(objCanPinchWithoutEffluent.MinimumColdUtility) And rdblCapitalOfTripleScope.Value(HeatLoad.Unit.KiloWatt) >= 0 Then
                objDiagnosisResults.MinimumColdUtility = New HeatLoad(objCanPinchWithoutEffluent.MinimumColdUtility, HeatLoad.Unit.KiloWatt)
            Else
                objDiagnosisResults.MinimumColdUtility = New HeatLoad(Decimal.MinValue)
            End If

            If mboolIncludeEffluent Then
                If AreValidNumbers(objCanPinchWithoutEffluent.MinimumColdUtility, objCanPinchWithEffluent.MinimumColdUtility) Then
                    ' The effluent heat not needed is the extra cold utility the effluent adds.
                    ' For example, 500 kW with effluent minus 300 kW without gives 200 kW.
                    objDiagnosisResults.NonRequiredEffluentHeat = New HeatLoad(objCanPinchWithEffluent.MinimumColdUtility - objCanPinchWithoutEffluent.MinimumColdUtility, HeatLoad.Unit.KiloWatt)
                ElseIf IsValidNumber(objCanPinchWithEffluent.MinimumColdUtility) And Not IsValidNumber(objCanPinchWithoutEffluent.MinimumColdUtility) Then
                    ' When only the run with effluent gives a valid cold target, that whole target
                    ' is reported.
                    objDiagnosisResults.NonRequiredEffluentHeat = New HeatLoad(objCanPinchWithEffluent.MinimumColdUtility, HeatLoad.Unit.KiloWatt)
                Else
                    objDiagnosisResults.NonRequiredEffluentHeat = New HeatLoad(Decimal.MinValue)
                End If
            Else
                ' When effluent is excluded, both effluent results are zero loads rather than
                ' marker values.
                objDiagnosisResults.NonRequiredEffluentHeat = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            End If

            If mboolIncludeEffluent Then
                If AreValidNumbers(objCanPinchWithEffluent.MinimumHotUtility, objCanPinchWithoutEffluent.MinimumHotUtility) Then
                    ' The recovery potential is the hot utility saved by including effluent. For
                    ' example, 800 kW without minus 600 kW with gives 200 kW.
                    objDiagnosisResults.HeatRecoveryPotentialFromEffluent = New HeatLoad(objCanPinchWithoutEffluent.MinimumHotUtility - objCanPinchWithEffluent.MinimumHotUtility, HeatLoad.Unit.KiloWatt)
                Else
                    ' An invalid hot target from either run gives the Decimal.MaxValue marker
                    ' here, not Decimal.MinValue as in the cold-side result.
                    objDiagnosisResults.HeatRecoveryPotentialFromEffluent = New HeatLoad(Decimal.MaxValue)
                End If

            Else
                objDiagnosisResults.HeatRecoveryPotentialFromEffluent = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            End If

            If AreValidNumbers(objScopeAndCurrentUtilityLoad.CurrentHotUtilityLoad, objCanPinchWithoutEffluent.MinimumHotUtility) Then
                ' The scope excluding effluent is the current hot utility load minus the minimum
                ' hot target without effluent. For example, 1000 - 700 = 300 kW.
                objDiagnosisResults.ScopeExcludingEffluent = New HeatLoad((objScopeAndCurrentUtilityLoad.CurrentHotUtilityLoad - objCanPinchWithoutEffluent.MinimumHotUtility), HeatLoad.Unit.KiloWatt)
            ElseIf IsValidNumber(objScopeAndCurrentUtilityLoad.CurrentHotUtilityLoad) Then
                ' If the hot target is invalid but the current load is valid, the whole current
                ' hot load is reported as scope.
                objDiagnosisResults.ScopeExcludingEffluent = New HeatLoad(objScopeAndCurrentUtilityLoad.CurrentHotUtilityLoad, HeatLoad.Unit.KiloWatt)
            Else
                objDiagnosisResults.ScopeExcludingEffluent = New HeatLoad(Decimal.MinValue)
            End If

            ' The scope including effluent is taken directly from CalculateScope, with no validity
            ' check.
            objDiagnosisResults.ScopeIncludingEffluent =
                New HeatLoad(objScopeAndCurrentUtilityLoad.Scope, HeatLoad.Unit.KiloWatt)

            ' The current heat recovered is computed from the exchanger list, even in stream-only
            ' mode.
            objDiagnosisResults.CurrentHeatRecovered = CalculateCurrentHeatRecovered(arrDiagnosticExchangers)

            objDiagnosisResults.HotUtilityLoad =
                New HeatLoad(objScopeAndCurrentUtilityLoad.CurrentHotUtilityLoad,
                             HeatLoad.Unit.KiloWatt)

            objDiagnosisResults.ColdUtilityLoad =
                New HeatLoad(objScopeAndCurrentUtilityLoad.CurrentColdUtilityLoad,
                             HeatLoad.Unit.KiloWatt)

            ' The total hot and cold stream loads come from the run chosen by the effluent flag.
            objDiagnosisResults.TotalHotStreamLoad =
                New HeatLoad(objCanPinchData.HotStreamLoad,
                             HeatLoad.Unit.KiloWatt)

            objDiagnosisResults.TotalColdStreamLoad =
                New HeatLoad(objCanPinchData.ColdStreamLoad,
                             HeatLoad.Unit.KiloWatt)

            ''cache result
            cachKey = mobjAllStreams.GetHashCode() Xor Me.GlobalDeltaT.GetHashCode Xor Me.DeltaT.GetHashCode Xor marrDiagnosticExchangers.GetHashCode Xor mboolIncludeEffluent.GetHashCode
            ' Only complete results reach this line, so an empty-stream result is never cached and
            ' is rebuilt on every call.
            marrCache.SetValue(NameOf(CalculateBaseDiagnosisResults), "", cachKey, objDiagnosisResults)

            Return objDiagnosisResults

        End Function


#End Region

    End Class

End Namespace
