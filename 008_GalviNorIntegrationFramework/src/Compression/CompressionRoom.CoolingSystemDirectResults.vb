' Computes the direct-reuse heat recovery balance of one cooling system in a compression room by
' matching the heat released by compressor aftercoolers, intercoolers, oil coolers and centralized
' aftercoolers against a heat recovery water stream. The method finds the system's exchanger in
' its named stream to get the water inlet and outlet temperatures. It then walks the results'
' equipment temperature list in sorted order, estimating for each entry the usable energy and the
' water flow it could heat, until the cumulative flow passes the stream flow. The totals select
' one of four cases that set TMax and HeatRecovery, and entries past the cut-off are listed as not
' required. Results must arrive with Equipment_TemperatureList and EnergyAvailable already filled;
' missing inputs and exceptions mark them through SetHeatRecoveryResults(-1).
#Region "Imports"

Imports System.Linq
Imports System.Collections.Generic
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger
Imports GalviNor.Integration.LanguageResources

#End Region


Namespace Compression

    Partial Public Class CompressionRoom
        Inherits AEquipmentRoom

#Region "Functions"


#Region "Calculations"

#Region "Systems"

#Region "Cooling System"

        ''' <summary>Considering direct reuse, calculates Heat Recovery balance of a CoolingSystem in the Equipment room.</summary>
        ''' <param name="CoolingSystem">Equipment room Cooling System.</param>
        ''' <param name="Results">Calculation results to fill.</param>
        ''' <returns>Results.</returns>
        Private Function CoolingSystem_DirectResults(ByRef CoolingSystem As CoolingSystem, ByRef Results As CoolingSystemResults) As CoolingSystemResults

            ' Results is ByRef, so a newly created instance is also handed back to the caller's
            ' variable, even when the checks below return a different object.
            If Results Is Nothing Then

                Results = New CoolingSystemResults

            End If

            ' A missing or invalid cooling system yields a fresh, empty results object rather than
            ' the one passed in. An exception in an earlier run clears IsValid, so later calls for
            ' that system also end here.
            If CoolingSystem Is Nothing Then

                Return New CoolingSystemResults

            ElseIf Not CoolingSystem.IsValid Then

                Return New CoolingSystemResults

            Else

                'Initialization
                Dim HR_DeltaTHX As New DeltaTemperature(0, DeltaTemperature.Unit.Celsius)
                Dim Stream As HeatRecoveryStream = Nothing
                Dim Equipment As BaseEquipment = Nothing
                Dim Compressor As Compressor = Nothing
                Dim Aftercooler As CentralizedAftercooler = Nothing
                Dim HR_TinWater As New Temperature(0, Temperature.Unit.Celsius)
                Dim HR_ToutWater As New Temperature(0, Temperature.Unit.Celsius)
                Dim CompressedAir_Energy_Ex As Decimal = 0
                Dim HR_QuantityHeat As Decimal = 0
                Dim HR_TaCompOut As New Temperature(0, Temperature.Unit.Celsius)
                Dim HR_TempLimit As Decimal = 0
                Dim HR_TempMaxLimit As Decimal = 0
                Dim HR_F_CP_average As Decimal = 0
                Dim HR_F_CP_average_denominateur As Decimal = 0
                Dim HR_F_CP_average_denominateur_MaxEnergy As Decimal = 0
                Dim HR_F_CP As Decimal = 0
                Dim HR_MassFlowCumulative As Decimal = 0
                ' Zero-based position in the sorted temperature list from which equipment is no
                ' longer needed; -1 means the stream flow was never exceeded.
                Dim EquipmentIDNotRequired As Integer = -1
                ' Running total of usable energy in kW. Despite its name, it holds energy, not a
                ' flow term.
                Dim SumFlowRateCpDeltaT As Decimal = 0
                ' Running total of each equipment's limit temperature times the water flow it can
                ' heat, used to form a flow-weighted average temperature.
                Dim SumWeightedCollectedHeat As Decimal = 0
                Dim Total_LMTD As Decimal = 0
                Dim Total_Energy_Recovered As Decimal = 0
                Dim AHRExchangerCS As AHRExchanger = Nothing

                ' Without the equipment temperature list there is nothing to match against the
                ' stream, so the results are marked with the -1 sentinel and returned at once.
                If Results.Equipment_TemperatureList Is Nothing Then

                    Results.SetHeatRecoveryResults(-1)

                    Return Results

                End If

                'Calculation
                Try

                    ' The approach temperature stays at 0 °C unless the cooling system carries a
                    ' valid DeltaTHX.
                    If UnitUtil.IsValidNumber(CoolingSystem.DeltaTHX) Then

                        HR_DeltaTHX = New DeltaTemperature(CoolingSystem.DeltaTHX)

                    End If

                    ' When no stream collection exists, the whole calculation is skipped and
                    ' Results is returned unchanged at the end of the method.
                    If Not mcolStreams Is Nothing Then

                        '==========================
                        'Producing Water HR Stream
                        '==========================

                        Stream = mcolStreams.Find(CoolingSystem.StreamName)
                        If Not Stream Is Nothing Then
                            ' Exchangers sit in a linked list along the stream in flow order; the
                            ' node for this cooling system is looked up by the system's name.
                            Dim LinkedListNodeCS As GalviNor.Util.Collections.LinkedListNode(Of AHRExchanger) = Stream.Exchangers.Find(CoolingSystem.Name)
                            If Not LinkedListNodeCS Is Nothing Then
                                AHRExchangerCS = LinkedListNodeCS.Value
                                ' The water outlet is this exchanger's cold-side final
                                ' temperature, cloned before it is kept.
                                HR_ToutWater = LinkedListNodeCS.Value.ColdSide.FinalTemperature.Clone

                                ' The first exchanger on the stream receives water at the stream's
                                ' initial temperature. Any later one receives the validated outlet
                                ' temperature of the exchanger before it.
                                If LinkedListNodeCS.Previous Is Nothing Then
                                    HR_TinWater = Stream.InitialTemperature
                                Else
                                    HR_TinWater = LinkedListNodeCS.Previous.Value.GetValidatedTemperatureOut
                                End If
                                ' Heat the exchanger design would carry, from stream flow, Cp and
                                ' the outlet-minus-inlet rise, read in kW.
                                HR_QuantityHeat = New HeatLoad(Stream.FlowRate, _
                                                               Stream.Substance.Cp, _
                                                               HR_ToutWater, _
                                                               HR_TinWater).Value(HeatLoad.Unit.KiloWatt)

                            End If

                        End If

                        ' The balance is only meaningful when the stream exists and every
                        ' exchanger upstream of this one is valid; otherwise the -1 sentinel is
                        ' returned.
                        If Stream Is Nothing OrElse Not Stream.AllPreviousExchangersValid(CoolingSystem.Name) Then

                            Results.SetHeatRecoveryResults(-1)

                            Return Results

                        End If

                        '==================
                        'Direct Heat Reuse
                        '==================

                        Results.Is_ToutFinal_HighterThan_TAfter = False
                        ' The loop's cut-off index and the later not-required selection both index
                        ' into this sorted order, so the sort must run before either.
                        Results.Equipment_TemperatureList.Sort(New ComparerTemperature(True))

                        ' For each entry, oTemp.Temperature is in kelvin; subtracting 273.15 gives
                        ' the hot-side inlet in °C used below.
                        For Each oTemp As StructEquipmentTemperature In Results.Equipment_TemperatureList

                            'Initialization
                            Equipment = marrEquipments.Find(oTemp.Name)

                            If TypeOf Equipment Is Compressor Then

                                Compressor = Equipment
                                ' Compressor results are recalculated before use, because the oil
                                ' cooler case below reads EnergyAvailableInOil from them.
                                Compressor.CompressorResults = CalculateCompressor(Compressor.Name)

                                Select Case oTemp.EquipmentType

                                    Case BaseEquipmentType.AFTERCOOLER

                                        ' The air can be cooled no lower than the water inlet plus
                                        ' the approach. When that bound exceeds the design
                                        ' after-aftercooler temperature, the flag records that the
                                        ' target cannot be reached. The flag is only ever set to
                                        ' True here, so any single entry sets it.
                                        HR_TaCompOut = UnitUtil.UnitMax(New AMeasure() {HR_TinWater.Add(HR_DeltaTHX), Compressor.TemperatureAfterAftercooler})
                                        If HR_TaCompOut > Compressor.TemperatureAfterAftercooler Then

                                            Results.Is_ToutFinal_HighterThan_TAfter = True
                                        End If

                                        ' Usable energy scales linearly with the share of the air
                                        ' temperature drop that stays above water inlet plus
                                        ' approach. For example, air at 120 °C, design outlet 30
                                        ' °C, bound 45 °C and load 50 kW give (120-45)*50/(120-30)
                                        ' = 41.7 kW. A bound at or below the design outlet gives
                                        ' the full load, and a bound at or above the air inlet
                                        ' gives zero.
                                        If HR_TinWater.Add(HR_DeltaTHX) > Compressor.TemperatureAfterAftercooler And HR_TinWater.Add(HR_DeltaTHX).Value < oTemp.Temperature - 273.15 Then

                                            CompressedAir_Energy_Ex = ((oTemp.Temperature - 273.15 - HR_TinWater.Add(HR_DeltaTHX).Value()) * Compressor.CompressorStage.Last.Value.QAirAverageLoad.Value(HeatLoad.Unit.KiloWatt)) / (oTemp.Temperature - 273.15 - Compressor.TemperatureAfterAftercooler.Value(Temperature.Unit.Celsius))
                                        ElseIf HR_TinWater.Add(HR_DeltaTHX) <= Compressor.TemperatureAfterAftercooler Then

                                            CompressedAir_Energy_Ex = Compressor.CompressorStage.Last.Value.QAirAverageLoad.Value(HeatLoad.Unit.KiloWatt)
                                        ElseIf Not HR_TinWater.Add(HR_DeltaTHX).Value < oTemp.Temperature - 273.15 Then

                                            CompressedAir_Energy_Ex = 0
                                        End If

                                        ' The stage cooling outlet temperature acts as this
                                        ' equipment's limit temperature in the weighted average.
                                        HR_TempLimit = Compressor.CompressorStage.Last.Value.ToutCoolingStage.Value(Temperature.Unit.Celsius)
                                        ' Energy divided by (limit temperature minus water outlet)
                                        ' and by Cp yields the water flow in kg/s this equipment
                                        ' can heat. For example, 41.7 kW / (60-50) / 4.18 = 1.0
                                        ' kg/s.
                                        HR_TempMaxLimit = (CompressedAir_Energy_Ex / (Compressor.CompressorStage.Last.Value.ToutCoolingStage.Value(Temperature.Unit.Celsius) - HR_ToutWater.Value())) / Stream.Substance.Cp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)

                                        ' LMTD and energy totals are accumulated weighted by the
                                        ' stage's average air load in kW.
                                        Total_LMTD += CalculateLMTD(Compressor, BaseEquipmentType.AFTERCOOLER, -3).Value(DeltaTemperature.Unit.Celsius) * Compressor.CompressorStage.Last.Value.QAirAverageLoad.Value(HeatLoad.Unit.KiloWatt)
                                        Total_Energy_Recovered += Compressor.CompressorStage.Last.Value.QAirAverageLoad.Value(HeatLoad.Unit.KiloWatt)

                                    Case BaseEquipmentType.INTERCOOLER

                                        ' Same three-way energy rule as the aftercooler, but
                                        ' against the temperature after intercoolers and the load
                                        ' of the stage at oTemp.StageIndex.
                                        HR_TaCompOut = UnitUtil.UnitMax(New AMeasure() {HR_TinWater.Add(HR_DeltaTHX), Compressor.TemperatureAfterIntercoolers})
                                        If HR_TaCompOut > Compressor.TemperatureAfterIntercoolers Then

                                            Results.Is_ToutFinal_HighterThan_TAfter = True
                                        End If

                                        If HR_TinWater.Add(HR_DeltaTHX) > Compressor.TemperatureAfterIntercoolers And HR_TinWater.Add(HR_DeltaTHX).Value < oTemp.Temperature - 273.15 Then

                                            CompressedAir_Energy_Ex = ((oTemp.Temperature - 273.15 - HR_TinWater.Add(HR_DeltaTHX).Value()) * Compressor.CompressorStage(oTemp.StageIndex).QAirAverageLoad.Value(HeatLoad.Unit.KiloWatt)) / (oTemp.Temperature - 273.15 - Compressor.TemperatureAfterIntercoolers.Value(Temperature.Unit.Celsius))
                                        ElseIf HR_TinWater.Add(HR_DeltaTHX) <= Compressor.TemperatureAfterIntercoolers Then

                                            CompressedAir_Energy_Ex = Compressor.CompressorStage(oTemp.StageIndex).QAirAverageLoad.Value(HeatLoad.Unit.KiloWatt)
                                        ElseIf Not HR_TinWater.Add(HR_DeltaTHX).Value < oTemp.Temperature - 273.15 Then

                                            CompressedAir_Energy_Ex = 0
                                        End If

                                        HR_TempLimit = Compressor.CompressorStage(oTemp.StageIndex).ToutCoolingStage.Value(Temperature.Unit.Celsius)
                                        HR_TempMaxLimit = (CompressedAir_Energy_Ex / (Compressor.CompressorStage(oTemp.StageIndex).ToutCoolingStage.Value(Temperature.Unit.Celsius) - HR_ToutWater.Value())) / Stream.Substance.Cp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)

                                        Total_LMTD += CalculateLMTD(Compressor, BaseEquipmentType.INTERCOOLER, oTemp.StageIndex).Value(DeltaTemperature.Unit.Celsius) * Compressor.CompressorStage(oTemp.StageIndex).QAirAverageLoad.Value(HeatLoad.Unit.KiloWatt)
                                        Total_Energy_Recovered += Compressor.CompressorStage(oTemp.StageIndex).QAirAverageLoad.Value(HeatLoad.Unit.KiloWatt)

                                    Case BaseEquipmentType.OILCOOLERCOMPRESSEDAIR

                                        ' For oil coolers the bound is compared with the oil
                                        ' return temperature. The available energy comes from the
                                        ' compressor results recalculated above.
                                        HR_TaCompOut = UnitUtil.UnitMax(New AMeasure() {HR_TinWater.Add(HR_DeltaTHX), Compressor.OilReturnTemperature})
                                        If HR_TaCompOut > Compressor.OilReturnTemperature Then

                                            Results.Is_ToutFinal_HighterThan_TAfter = True
                                        End If

                                        If HR_TinWater.Add(HR_DeltaTHX) > Compressor.OilReturnTemperature And HR_TinWater.Add(HR_DeltaTHX).Value < oTemp.Temperature - 273.15 Then

                                            CompressedAir_Energy_Ex = ((oTemp.Temperature - 273.15 - HR_TinWater.Add(HR_DeltaTHX).Value()) * Compressor.CompressorResults.EnergyAvailableInOil.Value(HeatLoad.Unit.KiloWatt)) / (oTemp.Temperature - 273.15 - Compressor.OilReturnTemperature.Value(Temperature.Unit.Celsius))
                                        ElseIf HR_TinWater.Add(HR_DeltaTHX) <= Compressor.OilReturnTemperature Then

                                            CompressedAir_Energy_Ex = Compressor.CompressorResults.EnergyAvailableInOil.Value(HeatLoad.Unit.KiloWatt)
                                        ElseIf Not HR_TinWater.Add(HR_DeltaTHX).Value < oTemp.Temperature - 273.15 Then

                                            CompressedAir_Energy_Ex = 0
                                        End If

                                        ' The oil cooler's limit temperature is read from the
                                        ' stage at OILCOOLER_INDEX.
                                        HR_TempLimit = Compressor.CompressorStage(OILCOOLER_INDEX).ToutCoolingStage.Value(Temperature.Unit.Celsius)
                                        HR_TempMaxLimit = (CompressedAir_Energy_Ex / (Compressor.CompressorStage(OILCOOLER_INDEX).ToutCoolingStage.Value(Temperature.Unit.Celsius) - HR_ToutWater.Value())) / Stream.Substance.Cp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)

                                        Total_LMTD += CalculateLMTD(Compressor, BaseEquipmentType.OILCOOLERCOMPRESSEDAIR, -2).Value(DeltaTemperature.Unit.Celsius) * Compressor.CompressorResults.EnergyAvailableInOil.Value(HeatLoad.Unit.KiloWatt)
                                        Total_Energy_Recovered += Compressor.CompressorResults.EnergyAvailableInOil.Value(HeatLoad.Unit.KiloWatt)

                                End Select

                            ElseIf TypeOf Equipment Is CentralizedAftercooler Then

                                Aftercooler = Equipment
                                ' CompressedAirTempAfterCA is a plain Celsius number, so it is
                                ' wrapped in a Temperature for UnitMax and compared as Celsius
                                ' values below.
                                HR_TaCompOut = UnitUtil.UnitMax(New AMeasure() {HR_TinWater.Add(HR_DeltaTHX), New Temperature(Aftercooler.CompressedAirTempAfterCA, Temperature.Unit.Celsius)})
                                If HR_TaCompOut.Value(Temperature.Unit.Celsius) > Aftercooler.CompressedAirTempAfterCA Then

                                    Results.Is_ToutFinal_HighterThan_TAfter = True
                                End If

                                If HR_TinWater.Add(HR_DeltaTHX).Value(Temperature.Unit.Celsius) > Aftercooler.CompressedAirTempAfterCA And HR_TinWater.Add(HR_DeltaTHX).Value < oTemp.Temperature - 273.15 Then

                                    ' Same linear share as for compressors, using the centralized
                                    ' aftercooler's air energy and its after-cooler temperature.
                                    CompressedAir_Energy_Ex = ((oTemp.Temperature - 273.15 - HR_TinWater.Add(HR_DeltaTHX).Value()) * Aftercooler.EnergyAvailableInAir.Value(HeatLoad.Unit.KiloWatt)) / (oTemp.Temperature - 273.15 - Aftercooler.CompressedAirTempAfterCA)
                                ElseIf HR_TinWater.Add(HR_DeltaTHX).Value(Temperature.Unit.Celsius) <= Aftercooler.CompressedAirTempAfterCA Then

                                    CompressedAir_Energy_Ex = Aftercooler.EnergyAvailableInAir.Value(HeatLoad.Unit.KiloWatt)
                                ElseIf Not HR_TinWater.Add(HR_DeltaTHX).Value < oTemp.Temperature - 273.15 Then

                                    CompressedAir_Energy_Ex = 0
                                End If

                                ' The limit temperature for a centralized aftercooler is its
                                ' cooling water outlet temperature.
                                HR_TempLimit = Aftercooler.ToutCoolingWaterAir.Value(Temperature.Unit.Celsius)
                                HR_TempMaxLimit = (CompressedAir_Energy_Ex / (Aftercooler.ToutCoolingWaterAir.Value(Temperature.Unit.Celsius) - HR_ToutWater.Value())) / Stream.Substance.Cp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)

                                Total_LMTD += CalculateLMTD(Aftercooler).Value(DeltaTemperature.Unit.Celsius) * Aftercooler.EnergyAvailableInAir.Value(HeatLoad.Unit.KiloWatt)
                                Total_Energy_Recovered += Aftercooler.EnergyAvailableInAir.Value(HeatLoad.Unit.KiloWatt)

                            End If

                            'Temperature Max Calculations

                            SumFlowRateCpDeltaT += CompressedAir_Energy_Ex
                            ' Summing limit temperature times flow, and flow alone, lets the
                            ' average later be sum(T*flow)/sum(flow). For example, 60 °C at 1.0
                            ' kg/s and 45 °C at 0.5 kg/s average to 55 °C.
                            SumWeightedCollectedHeat += HR_TempLimit * HR_TempMaxLimit
                            HR_F_CP_average_denominateur += HR_TempMaxLimit
                            ' Both denominators receive the same flow on each pass; this one is
                            ' compared with the stream flow for the cut-off and the case
                            ' selection.
                            HR_F_CP_average_denominateur_MaxEnergy += HR_TempMaxLimit

                            ' Once the equipment processed so far could take more water than the
                            ' stream supplies, the following entries are not needed. The entry
                            ' that crossed the limit is still included in the sums. For example,
                            ' stream 2 kg/s with flows 1.2 then 0.9 crosses at position 1, so
                            ' positions from 2 on are not required.
                            If HR_F_CP_average_denominateur_MaxEnergy > Stream.FlowRate.Value(MassFlow.Unit.KiloPerSecond) Then

                                EquipmentIDNotRequired = Results.Equipment_TemperatureList.IndexOf(oTemp) + 1
                                Exit For

                            End If
                        Next

                        ' The average stays 0 when the flow sum is not a valid denominator, for
                        ' example when every entry yielded zero flow.
                        If UtilModule.IsValidDenominator(HR_F_CP_average_denominateur) Then

                            HR_F_CP_average = SumWeightedCollectedHeat / HR_F_CP_average_denominateur

                        End If

                        '===========================
                        'Selection of equipment not required according to cooling strategie
                        '===========================

                        Results.EquipmentNotRequiredList = New List(Of String)
                        ' Labels are only built when the loop stopped early; each entry from the
                        ' cut-off position to the end of the list is listed.
                        If Not EquipmentIDNotRequired.Equals(-1) Then

                            For i As Integer = EquipmentIDNotRequired To Results.Equipment_TemperatureList.Count - 1

                                Select Case (Results.Equipment_TemperatureList(i).EquipmentType)
                                    Case BaseEquipmentType.AFTERCOOLER

                                        Results.EquipmentNotRequiredList.Add(Results.Equipment_TemperatureList(i).Name & " (Aftercooler)")

                                    Case BaseEquipmentType.INTERCOOLER

                                        ' Intercooler labels carry the stage index inside a
                                        ' bracket taken from the language resources.
                                        Results.EquipmentNotRequiredList.Add(Results.Equipment_TemperatureList(i).Name & ResourcesUtil.GetString(STR_BRACKET_INTER) & Results.Equipment_TemperatureList(i).StageIndex.ToString() & ")")

                                    Case BaseEquipmentType.OILCOOLERCOMPRESSEDAIR

                                        Results.EquipmentNotRequiredList.Add(Results.Equipment_TemperatureList(i).Name & ResourcesUtil.GetString(910))

                                    Case BaseEquipmentType.CENTRALIZEDAFTERCOOLER

                                        ' Centralized aftercoolers are listed by name only; entry
                                        ' types not matched here are not listed.
                                        Results.EquipmentNotRequiredList.Add(Results.Equipment_TemperatureList(i).Name)

                                End Select

                            Next

                        End If

                        ' Four cases cross two tests: cumulative flow against stream flow, and
                        ' average limit temperature against the stream's final temperature.
                        ' Together they cover every combination, so HeatRecovery is always set in
                        ' this block.
                        If (HR_F_CP_average_denominateur_MaxEnergy < Stream.FlowRate.Value(MassFlow.Unit.KiloPerSecond)) And HR_F_CP_average < Stream.FinalTemperature.Value(Temperature.Unit.Celsius) Then 'If equipments don't require all the energy available of the stream

                            ' For example, with recovered energy 113.4 kW, flow 2 kg/s, Cp 4.18 and inlet
                            ' 20 °C, TMax = 113.4 / 2 / 4.18 + 20 = 33.6 °C.
                            Results.TMax = ((SumFlowRateCpDeltaT / Stream.FlowRate.Value(MassFlow.Unit.KiloPerSecond)) / Stream.Substance.Cp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)) + HR_TinWater.Value(Temperature.Unit.Celsius)
                            ' The stream is only partly used here, so recovery is the stream's
                            ' full flow heated from the inlet to TMax.
                            Results.HeatRecovery = New HeatLoad(Stream.FlowRate, Stream.Substance.Cp, New Temperature(Results.TMax, Temperature.Unit.Celsius), HR_TinWater)

                        ElseIf (HR_F_CP_average_denominateur_MaxEnergy >= Stream.FlowRate.Value(MassFlow.Unit.KiloPerSecond)) And HR_F_CP_average >= Stream.FinalTemperature.Value(Temperature.Unit.Celsius) Then

                            ' The equipment can absorb more than the stream offers and reaches its
                            ' final temperature, so recovery equals the exchanger design from
                            ' inlet to the cold-side outlet.
                            Results.TMax = HR_F_CP_average
                            Results.HeatRecovery = New HeatLoad(Stream.FlowRate, Stream.Substance.Cp, HR_ToutWater, HR_TinWater)

                        ElseIf (HR_F_CP_average_denominateur_MaxEnergy < Stream.FlowRate.Value(MassFlow.Unit.KiloPerSecond)) And HR_F_CP_average >= Stream.FinalTemperature.Value(Temperature.Unit.Celsius) Then

                            ' Energy-limited outlet temperature, then capped at the stream's final
                            ' temperature. For example, 200 kW over 2 kg/s and Cp 4.18 from 20 °C
                            ' gives 43.9 °C, so a 40 °C final temperature gives TMax 40.
                            HR_F_CP = ((SumFlowRateCpDeltaT / Stream.FlowRate.Value(MassFlow.Unit.KiloPerSecond)) / Stream.Substance.Cp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)) + HR_TinWater.Value(Temperature.Unit.Celsius)
                            Results.TMax = Math.Min(HR_F_CP, Stream.FinalTemperature.Value(Temperature.Unit.Celsius))
                            ' Recovery uses the same energy-limited temperature, capped this time
                            ' at the exchanger's cold-side outlet instead of the stream's final
                            ' temperature.
                            HR_MassFlowCumulative = Math.Min(((SumFlowRateCpDeltaT / Stream.FlowRate.Value(MassFlow.Unit.KiloPerSecond)) / Stream.Substance.Cp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)) + HR_TinWater.Value(Temperature.Unit.Celsius), HR_ToutWater.Value(Temperature.Unit.Celsius))
                            Results.HeatRecovery = New HeatLoad(Stream.FlowRate, Stream.Substance.Cp, New Temperature(HR_MassFlowCumulative, Temperature.Unit.Celsius), HR_TinWater)

                        ElseIf (HR_F_CP_average_denominateur_MaxEnergy >= Stream.FlowRate.Value(MassFlow.Unit.KiloPerSecond)) And HR_F_CP_average < Stream.FinalTemperature.Value(Temperature.Unit.Celsius) Then

                            ' Flow is saturated but the weighted average stays below the final
                            ' temperature, so that average becomes TMax and the recovery end
                            ' temperature.
                            Results.TMax = HR_F_CP_average
                            Results.HeatRecovery = New HeatLoad(Stream.FlowRate, Stream.Substance.Cp, New Temperature(Results.TMax, Temperature.Unit.Celsius), HR_TinWater)

                        End If

                        ' EnergyAvailable must already be on Results; the remainder is what the
                        ' stream did not take.
                        Results.EnergyRemaining = Results.EnergyAvailable.Substract(Results.HeatRecovery)

                        ' Fields belonging to the heat-recovery modes with cooling water or air
                        ' are set to the -1 sentinel or Null, since direct reuse does not compute
                        ' them.
                        Results.EnergyRemainingInAftercooler = New Decimal(-1)
                        Results.EnergyRemainingInIntercooler = New Decimal(-1)
                        Results.EnergyRemainingInOilcooler = New Decimal(-1)
                        Results.InitialCoolingWaterTemperatureWithHR = New Temperature(New Decimal(-1))
                        Results.InitialCoolingWaterTemperatureInAftercoolerWithHR = New Temperature(New Decimal(-1))
                        Results.InitialCoolingWaterTemperatureInIntercoolerWithHR = New Temperature(New Decimal(-1))
                        Results.InitialCoolingWaterTemperatureInOilcoolerWithHR = New Temperature(New Decimal(-1))
                        Results.FinalCoolingWaterTemperatureWithHR = New Temperature(New Decimal(-1))
                        Results.FinalCoolingWaterTemperatureInAftercoolerWithHR = New Decimal(-1)
                        Results.FinalCoolingWaterTemperatureInIntercoolerWithHR = New Decimal(-1)
                        Results.FinalCoolingWaterTemperatureInOilcoolerWithHR = New Decimal(-1)
                        Results.InitialCoolingWaterAirTemperatureWithoutHR = New Temperature(New Decimal(-1))
                        Results.FinalCoolingWaterAirTemperatureWithoutHR = New Decimal(-1)
                        ' The Null assignment on the next line overrides this -1 value.
                        Results.CoolingWaterAirFlowRate = New MassFlow(New Decimal(-1))
                        Results.CoolingWaterAirFlowRate = MassFlow.Null
                        Results.CoolingWaterAirFlowRateInAftercooler = MassFlow.Null
                        Results.CoolingWaterAirFlowRateInIntercooler = MassFlow.Null
                        Results.CoolingWaterAirFlowRateInOilcooler = MassFlow.Null
                        Results.FlowByPass = New MassFlow(New Decimal(-1))
                        Results.LMTD = New DeltaTemperature(New Decimal(-1))

                        ' An empty equipment list leaves nothing recovered, marked as -1. Air
                        ' cooling combined with direct heat recovery marks all heat recovery
                        ' results as -1.
                        If Results.Equipment_TemperatureList.Count = 0 Then

                            Results.HeatRecovery = New HeatLoad(New Decimal(-1))

                        ElseIf Results.CoolingType = BaseFramework.Parser.enumCoolingType.Air And CoolingSystem.IsDirectHeatRecovery Then

                            Results.SetHeatRecoveryResults(-1)

                        End If

                        If UnitUtil.IsValidNumber(Results.EnergyAvailable) And UnitUtil.IsValidNumber(Results.HeatRecovery) Then

                            ' Bypass is reported only when recovery is within 2% of available
                            ' energy. It is the stream flow the equipment cannot take, converted
                            ' from kg/s to kg/min. For example, (2 - 1.6) * 60 = 24 kg/min.
                            If Math.Abs(Results.EnergyAvailable.Value(HeatLoad.Unit.KiloWatt) - Results.HeatRecovery.Value(HeatLoad.Unit.KiloWatt)) < Results.EnergyAvailable.Value(HeatLoad.Unit.KiloWatt) * 0.02 Then

                                Results.FlowByPass = New MassFlow((Stream.FlowRate.Value(MassFlow.Unit.KiloPerSecond) - HR_F_CP_average_denominateur) * 60, MassFlow.Unit.KiloPerMinute)
                            End If

                        End If

                        ' LMTD is taken from a Clone of the matched exchanger's value, or Null
                        ' when no exchanger was found on the stream.
                        If AHRExchangerCS Is Nothing Then
                            Results.LMTD = DeltaTemperature.Null
                        Else
                            Results.LMTD = CType(AHRExchangerCS.Lmtd.Clone, DeltaTemperature)
                        End If

                        If (Not Stream Is Nothing) Then
                            ' An invalid stream sets TMax to Decimal.MaxValue, overriding
                            ' whichever case set it above.
                            If Not Stream.IsValid Then
                                Results.TMax = Decimal.MaxValue
                            End If

                        End If

                    End If

                Catch Ex As Exception

                    ' The exception is written to the console and the cooling system flagged
                    ' invalid, so the IsValid check at the top stops later calls early.
                    Console.WriteLine(Ex.ToString)
                    CoolingSystem.IsValid = False

                    Results.SetHeatRecoveryResults(-1)

                    Return Results

                End Try

                ' Returns the same Results object that was filled, which the caller also holds
                ' through the ByRef parameter.
                Return Results

            End If

        End Function

#End Region

#End Region

#End Region

#End Region

    End Class

End Namespace
