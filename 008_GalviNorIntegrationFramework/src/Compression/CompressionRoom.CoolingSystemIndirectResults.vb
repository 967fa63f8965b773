' Computes the indirect heat-recovery results of a compression-room cooling system and resolves
' coolant temperatures for linked equipment. CoolingSystem_IndirectResults starts by finding the
' cooling system's exchanger on its heat-recovery stream, which gives the stream side's inlet
' temperature, target temperature and duty. It then blends the per-equipment coolant temperatures
' by flow and rebuilds the coolant flows from the room's compressors and centralized aftercoolers.
' Finally it runs CalculateAirHeater.CalculHeatExchanger to get recovered energy, LMTD and TMax.
' Decimal.MaxValue serves throughout as the marker for a value that could not be computed.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Util
Imports GalviNor.Util.Collections.LinkedList
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger
Imports GalviNor.Units
Imports GalviNor.Combustion
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.BoilersSteamTurbine

Namespace Compression
    Partial Public Class CompressionRoom : Inherits BaseFramework.AEquipmentRoom
#Region "Fields"
#End Region

#Region "Methods"

#Region "Coolign System"

#Region "Indirect Heat Recovery"
        ''' <summary>
        ''' Fills Results in place and returns it, except when CoolingSystem is Nothing or invalid:
        ''' then a fresh result built from Nothing is returned, not the Results argument. Results
        ''' must already hold the per-equipment flows, the without-HR temperatures, EnergyAvailable
        ''' and Equipment_TemperatureList, because the blend below reads them before the flows are
        ''' rebuilt.
        ''' </summary>
        Private Function CoolingSystem_IndirectResults(ByRef CoolingSystem As Compression.CoolingSystem, ByRef Results As CoolingSystemResults) As CoolingSystemResults
            Dim weightedTemp As Decimal

            ' 2) If Results not initialized Then Prepare result
            If Results Is Nothing Then Results = New CoolingSystemResults()

            ' 3) If cooling system is null Then Return Prepared empty Result
            If CoolingSystem Is Nothing Then Return New CoolingSystemResults(CType(Nothing, CoolingSystemResults))
            If Not CoolingSystem.IsValid Then Return New CoolingSystemResults(CType(Nothing, CoolingSystemResults))

            Dim hxResults As HeatExchangerCalculationResults
            Dim deltaTHX As Decimal
            Dim stream As HeatRecoveryStream = Nothing
            ' These zero defaults are overwritten once the stream is found; without a stream the
            ' method returns before they are used.
            Dim tempIn As New Temperature(0D, Temperature.Unit.Celsius)
            Dim tempOut As New Temperature(0D, Temperature.Unit.Celsius)
            Dim heatLoad As New HeatLoad(0D, HeatLoad.Unit.KiloWatt)

            Try
                ' An unset DeltaTHX leaves deltaTHX at zero, so both exchanger calls get a zero
                ' approach. Otherwise the approach is split evenly between the two sides, e.g. 10
                ' °C becomes 5 °C per side.
                If UnitUtil.IsValidNumber(CoolingSystem.DeltaTHX) Then deltaTHX = CoolingSystem.DeltaTHX.Value(DeltaTemperature.Unit.Celsius)

                Dim totalFlow As Decimal
                Dim eq As BaseFramework.BaseEquipment
                Dim compressor As Compressor
                Dim aftercooler As CentralizedAftercooler

                If mcolStreams IsNot Nothing Then
                    stream = mcolStreams.Find(CoolingSystem.StreamName)
                    If stream IsNot Nothing Then
                        Dim node As GalviNor.Util.Collections.LinkedListNode(Of AHRExchanger) = stream.Exchangers.Find(CoolingSystem.Name)
                        ' The first exchanger on the stream takes the stream's initial temperature
                        ' as its inlet. Any later one takes the validated outlet of the exchanger
                        ' before it, so exchangers chain in list order.
                        If node.Previous Is Nothing Then
                            tempIn = stream.InitialTemperature
                        Else
                            tempIn = node.Previous.Value.GetValidatedTemperatureOut()
                        End If
                        tempOut = node.Value.ColdSide.FinalTemperature
                        ' Stream-side duty from the stream's flow and Cp and the span between
                        ' tempIn and this exchanger's cold-side final temperature.
                        heatLoad = New HeatLoad(stream.FlowRate, stream.Substance.Cp, tempOut, tempIn)
                    End If
                End If

                ' Each exchanger's inlet depends on the outlets upstream of it, so an invalid
                ' earlier exchanger marks the heat-recovery results with MaxValue and ends the
                ' calculation.
                If stream Is Nothing OrElse Not stream.AllPreviousExchangersValid(CoolingSystem.Name) Then
                    Results.SetHeatRecoveryResults(Decimal.MaxValue)
                    Return Results
                End If

                ' Sums, in kg/min, the coolant flows that Results arrived with. These are the
                ' weights for the blend below and must be read before the flows are reset.
                totalFlow = UtilModule.TryParse(Results.CoolingWaterAirFlowRateInAftercooler.Value(MassFlow.Unit.KiloPerMinute)) + _
                            UtilModule.TryParse(Results.CoolingWaterAirFlowRateInIntercooler.Value(MassFlow.Unit.KiloPerMinute)) + _
                            UtilModule.TryParse(Results.CoolingWaterAirFlowRateInOilcooler.Value(MassFlow.Unit.KiloPerMinute))

                ' Linked equipment without a coolant flow to blend leaves no exchange to compute: the
                ' heat-recovery results keep the MaxValue marker and the cooling system stays valid.
                If Results.Equipment_TemperatureList.Count > 0 AndAlso Not UtilModule.IsValidDenominator(totalFlow) Then
                    Results.SetHeatRecoveryResults(Decimal.MaxValue)
                    Return Results
                End If

                If UtilModule.IsValidDenominator(totalFlow) Then
                    ' Flow-weighted mean of the inlet temperatures. For example, 20 kg/min at 30
                    ' °C and 10 kg/min at 45 °C give (600 + 450) / 30 = 35 °C; the oil cooler term
                    ' adds in the same way.
                    weightedTemp = UtilModule.TryParse(Results.InitialCoolingWaterAirTemperatureWithoutHRInAftercooler.Value(Temperature.Unit.Celsius)) * Results.CoolingWaterAirFlowRateInAftercooler.Value(MassFlow.Unit.KiloPerMinute) + _
                                   UtilModule.TryParse(Results.InitialCoolingWaterAirTemperatureWithoutHRInIntercooler.Value(Temperature.Unit.Celsius)) * Results.CoolingWaterAirFlowRateInIntercooler.Value(MassFlow.Unit.KiloPerMinute) + _
                                   UtilModule.TryParse(Results.InitialCoolingWaterAirTemperatureWithoutHRInOilcooler.Value(Temperature.Unit.Celsius)) * Results.CoolingWaterAirFlowRateInOilcooler.Value(MassFlow.Unit.KiloPerMinute)
                    Results.InitialCoolingWaterTemperatureWithHR = New Temperature(weightedTemp / totalFlow, Temperature.Unit.Celsius)

                    ' weightedTemp now holds the final-temperature blend and is reused after the
                    ' first exchanger call to build the outlet passed to the TMax run.
                    weightedTemp = UtilModule.TryParse(Results.FinalCoolingWaterAirTemperatureWithoutHRInAftercooler.Value(Temperature.Unit.Celsius)) * Results.CoolingWaterAirFlowRateInAftercooler.Value(MassFlow.Unit.KiloPerMinute) + _
                                   UtilModule.TryParse(Results.FinalCoolingWaterAirTemperatureWithoutHRInIntercooler.Value(Temperature.Unit.Celsius)) * Results.CoolingWaterAirFlowRateInIntercooler.Value(MassFlow.Unit.KiloPerMinute) + _
                                   UtilModule.TryParse(Results.FinalCoolingWaterAirTemperatureWithoutHRInOilcooler.Value(Temperature.Unit.Celsius)) * Results.CoolingWaterAirFlowRateInOilcooler.Value(MassFlow.Unit.KiloPerMinute)
                    Results.FinalCoolingWaterTemperatureWithHR = New Temperature(weightedTemp / totalFlow, Temperature.Unit.Celsius)
                Else
                    ' Reached only with an empty equipment list and no flow, since a non-empty
                    ' list without flow has already returned.
                    Results.InitialCoolingWaterTemperatureWithHR = New Temperature(Decimal.MaxValue)
                    Results.FinalCoolingWaterTemperatureWithHR = New Temperature(Decimal.MaxValue)
                End If

                ' Flows are reset to the MaxValue marker and then rebuilt from the linked
                ' equipment, so a category that no item contributes to keeps the marker. Each
                ' accumulator restarts at zero when it fails IsValidNumber before its first
                ' addition.
                Results.CoolingWaterAirFlowRate = New MassFlow(Decimal.MaxValue)
                Results.CoolingWaterAirFlowRateInAftercooler = New MassFlow(Decimal.MaxValue)
                Results.CoolingWaterAirFlowRateInIntercooler = New MassFlow(Decimal.MaxValue)
                Results.CoolingWaterAirFlowRateInOilcooler = New MassFlow(Decimal.MaxValue)

                ' Each item adds its coolant flow both to the total and to its own category. An
                ' item is skipped if its equipment is not of the expected type or its compressor
                ' lacks the needed stage.
                For Each item As StructEquipmentTemperature In Results.Equipment_TemperatureList
                    Select Case item.EquipmentType
                        Case BaseEquipmentType.AFTERCOOLER
                            ' Equipment is resolved by name in the room's equipment collection;
                            ' only a Compressor carries the stage data read here.
                            eq = marrEquipments.Find(item.Name)
                            If TypeOf eq Is Compressor Then
                                compressor = DirectCast(eq, Compressor)
                                If compressor.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then
                                    If Not UnitUtil.IsValidNumber(Results.CoolingWaterAirFlowRate) Then Results.CoolingWaterAirFlowRate = New MassFlow(0D, MassFlow.Unit.KiloPerMinute)
                                    Results.CoolingWaterAirFlowRate = Results.CoolingWaterAirFlowRate.Add(compressor.CompressorStage(AFTERCOOLER_INDEX).CoolingWaterAirFlowRate)
                                    If Not UnitUtil.IsValidNumber(Results.CoolingWaterAirFlowRateInAftercooler) Then Results.CoolingWaterAirFlowRateInAftercooler = New MassFlow(0D, MassFlow.Unit.KiloPerMinute)
                                    Results.CoolingWaterAirFlowRateInAftercooler = Results.CoolingWaterAirFlowRateInAftercooler.Add(compressor.CompressorStage(AFTERCOOLER_INDEX).CoolingWaterAirFlowRate)
                                End If
                            End If
                        ' Intercoolers read the item's own stage index, whereas aftercoolers and
                        ' oil coolers read the fixed AFTERCOOLER_INDEX and OILCOOLER_INDEX stages.
                        Case BaseEquipmentType.INTERCOOLER
                            eq = marrEquipments.Find(item.Name)
                            If TypeOf eq Is Compressor Then
                                compressor = DirectCast(eq, Compressor)
                                If compressor.CompressorStage.ContainsKey(item.StageIndex) Then
                                    If Not UnitUtil.IsValidNumber(Results.CoolingWaterAirFlowRate) Then Results.CoolingWaterAirFlowRate = New MassFlow(0D, MassFlow.Unit.KiloPerMinute)
                                    Results.CoolingWaterAirFlowRate = Results.CoolingWaterAirFlowRate.Add(compressor.CompressorStage(item.StageIndex).CoolingWaterAirFlowRate)
                                    If Not UnitUtil.IsValidNumber(Results.CoolingWaterAirFlowRateInIntercooler) Then Results.CoolingWaterAirFlowRateInIntercooler = New MassFlow(0D, MassFlow.Unit.KiloPerMinute)
                                    Results.CoolingWaterAirFlowRateInIntercooler = Results.CoolingWaterAirFlowRateInIntercooler.Add(compressor.CompressorStage(item.StageIndex).CoolingWaterAirFlowRate)
                                End If
                            End If
                        Case BaseEquipmentType.OILCOOLERCOMPRESSEDAIR
                            eq = marrEquipments.Find(item.Name)
                            If TypeOf eq Is Compressor Then
                                compressor = DirectCast(eq, Compressor)
                                If compressor.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                                    If Not UnitUtil.IsValidNumber(Results.CoolingWaterAirFlowRate) Then Results.CoolingWaterAirFlowRate = New MassFlow(0D, MassFlow.Unit.KiloPerMinute)
                                    Results.CoolingWaterAirFlowRate = Results.CoolingWaterAirFlowRate.Add(compressor.CompressorStage(OILCOOLER_INDEX).CoolingWaterAirFlowRate)
                                    If Not UnitUtil.IsValidNumber(Results.CoolingWaterAirFlowRateInOilcooler) Then Results.CoolingWaterAirFlowRateInOilcooler = New MassFlow(0D, MassFlow.Unit.KiloPerMinute)
                                    Results.CoolingWaterAirFlowRateInOilcooler = Results.CoolingWaterAirFlowRateInOilcooler.Add(compressor.CompressorStage(OILCOOLER_INDEX).CoolingWaterAirFlowRate)
                                End If
                            End If
                        ' A centralized aftercooler supplies its own flow and is counted in the
                        ' aftercooler category.
                        Case BaseEquipmentType.CENTRALIZEDAFTERCOOLER
                            eq = marrEquipments.Find(item.Name)
                            If TypeOf eq Is CentralizedAftercooler Then
                                aftercooler = DirectCast(eq, CentralizedAftercooler)
                                If Not UnitUtil.IsValidNumber(Results.CoolingWaterAirFlowRate) Then Results.CoolingWaterAirFlowRate = New MassFlow(0D, MassFlow.Unit.KiloPerMinute)
                                Results.CoolingWaterAirFlowRate = Results.CoolingWaterAirFlowRate.Add(aftercooler.CoolingWaterAirFlowRate)
                                If Not UnitUtil.IsValidNumber(Results.CoolingWaterAirFlowRateInAftercooler) Then Results.CoolingWaterAirFlowRateInAftercooler = New MassFlow(0D, MassFlow.Unit.KiloPerMinute)
                                Results.CoolingWaterAirFlowRateInAftercooler = Results.CoolingWaterAirFlowRateInAftercooler.Add(aftercooler.CoolingWaterAirFlowRate)
                            End If
                    End Select
                Next

                ' Coolant side first (blended inlet and outlet, available energy, half the
                ' approach), then stream side (inlet, target, duty, the other half). LMTD and the
                ' energy exchanged come from this run.
                hxResults = CalculateAirHeater.CalculHeatExchanger(New Temperature(Results.InitialCoolingWaterTemperatureWithHR), _
                                                                           New Temperature(Results.FinalCoolingWaterTemperatureWithHR), _
                                                                           New HeatLoad(Results.EnergyAvailable), _
                                                                           New DeltaTemperature(deltaTHX / 2, DeltaTemperature.Unit.Celsius), _
                                                                           tempIn, tempOut, heatLoad, _
                                                                           New DeltaTemperature(deltaTHX / 2, DeltaTemperature.Unit.Celsius))
                Results.LMTD = New DeltaTemperature(hxResults.LMTD, DeltaTemperature.Unit.Celsius)
                Results.HeatRecovery = New HeatLoad(hxResults.EnergyExchanged)

                ' 6) Cacul the energy remaining
                Results.EnergyRemaining = Results.EnergyAvailable.Substract(Results.HeatRecovery)
                ' The recovered energy is not split among aftercooler, intercooler and oil cooler,
                ' so their remaining energies carry the marker.
                Results.EnergyRemainingInAftercooler = Decimal.MaxValue
                Results.EnergyRemainingInIntercooler = Decimal.MaxValue
                Results.EnergyRemainingInOilcooler = Decimal.MaxValue

                ' The blended initial temperature served only as an input to the exchanger call;
                ' the reported with-HR inlets revert to the without-HR values.
                Results.InitialCoolingWaterTemperatureWithHR = New Temperature(Results.InitialCoolingWaterAirTemperatureWithoutHR)
                Results.InitialCoolingWaterTemperatureInAftercoolerWithHR = New Temperature(Results.InitialCoolingWaterAirTemperatureWithoutHRInAftercooler)
                Results.InitialCoolingWaterTemperatureInIntercoolerWithHR = New Temperature(Results.InitialCoolingWaterAirTemperatureWithoutHRInIntercooler)
                Results.InitialCoolingWaterTemperatureInOilcoolerWithHR = New Temperature(Results.InitialCoolingWaterAirTemperatureWithoutHRInOilcooler)
                ' Coolant outlet after recovery is the supply temperature plus the rise from the
                ' remaining energy: kW divided by Cp in kJ/(kg·°C), divided by the flow converted
                ' from kg/min to kg/s. For 60 kW, Cp 4.18 and 600 kg/min (10 kg/s), the rise is
                ' about 1.44 °C, so a 25 °C supply gives about 26.44 °C. Cp comes from the
                ' heat-recovery stream's substance.
                Results.FinalCoolingWaterTemperatureWithHR = New Temperature(Results.EnergyRemaining.Value(HeatLoad.Unit.KiloWatt) / stream.Substance.Cp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) / _
                                                                             (Results.CoolingWaterAirFlowRate.Value(MassFlow.Unit.KiloPerMinute) / 60) + _
                                                                             CoolingSystem.CoolingWaterAirTemp.Value(Temperature.Unit.Celsius), Temperature.Unit.Celsius)

                ' With no linked equipment there is no coolant to exchange with. TMax falls back
                ' to the stream inlet, and the recovery, outlet and LMTD results are marked
                ' MaxValue.
                If Results.Equipment_TemperatureList.Count = 0 Then
                    Results.TMax = tempIn.Value(Temperature.Unit.Celsius)
                    Results.HeatRecovery = New HeatLoad(Decimal.MaxValue)
                    Results.FinalCoolingWaterTemperatureWithHR = New Temperature(Decimal.MaxValue)
                    Results.LMTD = New DeltaTemperature(Decimal.MaxValue)
                Else
                    ' This second run targets the stream's overall final temperature instead of
                    ' this exchanger's cold-side target, and only its calculated cold-stream
                    ' target temperature is kept, as TMax. totalFlow is a valid denominator here
                    ' because a non-empty list without flow has already returned.
                    heatLoad = New HeatLoad(stream.FlowRate, stream.Substance.Cp, stream.FinalTemperature, tempIn)
                    hxResults = CalculateAirHeater.CalculHeatExchanger(New Temperature(Results.InitialCoolingWaterTemperatureWithHR), _
                                                                               New Temperature(weightedTemp / totalFlow, Temperature.Unit.Celsius), _
                                                                               New HeatLoad(Results.EnergyAvailable), _
                                                                               New DeltaTemperature(deltaTHX / 2, DeltaTemperature.Unit.Celsius), _
                                                                               tempIn, stream.FinalTemperature, heatLoad, _
                                                                               New DeltaTemperature(deltaTHX / 2, DeltaTemperature.Unit.Celsius))
                    Results.TMax = hxResults.CalculatedTargetTemperatureColdStream
                End If

                ' This method sets no bypass flow, so it carries the marker.
                Results.FlowByPass = New MassFlow(Decimal.MaxValue)

                If stream IsNot Nothing Then
                    ' An invalid stream overrides TMax with the marker and leaves the other
                    ' results in place.
                    If Not stream.IsValid Then Results.TMax = Decimal.MaxValue
                End If

                Return Results
            Catch ex As Exception
                ' Any exception, for example from a conversion or an exchanger call, marks the
                ' cooling system invalid. Results is then returned with SetHeatRecoveryResults
                ' applied using the MaxValue marker.
                Console.WriteLine(ex.ToString())
                CoolingSystem.IsValid = False
                Results.SetHeatRecoveryResults(Decimal.MaxValue)
                Return Results
            End Try
        End Function
        ''' <summary>
        ''' Minimum coolant inlet temperature in degrees Celsius, looked up by the cooling system's
        ''' name and its direct-recovery flag. An invalid lookup falls back to the system's supply
        ''' temperature; an exception is recorded through ExceptionAppend and yields MaxValue.
        ''' </summary>
        Private Function InitialCoolingTemperatureMin(ByRef CoolingSystem As Compression.CoolingSystem) As Decimal
            Try
                Dim Tmin As Decimal = GetInitialCoolingTemperatureMin(CoolingSystem.Name, CoolingSystem.IsDirectHeatRecovery)

                If Not IsValidNumber(Tmin) Then Tmin = CoolingSystem.CoolingWaterAirTemp.Value(Temperature.Unit.Celsius)

                Return Tmin
            Catch ex As Exception
                UtilModule.ExceptionAppend(ex)
                Return Decimal.MaxValue
            End Try
        End Function
        ''' <summary>
        ''' Coolant temperature in degrees Celsius for a centralized aftercooler. It is the
        ''' aftercooler's own InitialCoolingWaterAirTemp when no cooling system is named, otherwise
        ''' the named cooling system's supply temperature. It is 0 when the aftercooler is Nothing
        ''' or the name does not resolve to a CoolingSystem.
        ''' </summary>
        Public Function CoolingTemperature(CentralizedAftercooler As CentralizedAftercooler) As Decimal
            If CentralizedAftercooler Is Nothing Then Return 0D

            If IsNullOrEmptyString(CentralizedAftercooler.CoolingSystemName) Then Return CentralizedAftercooler.InitialCoolingWaterAirTemp

            Dim eq As BaseFramework.BaseEquipment = Me.marrEquipments.Find(CentralizedAftercooler.CoolingSystemName)

            ' If Find yields Nothing, TypeOf is False here as well, so the result is 0.
            If Not TypeOf eq Is CoolingSystem Then Return 0D

            Dim clgsystm As CoolingSystem = DirectCast(eq, CoolingSystem)

            Return clgsystm.CoolingWaterAirTemp.Value(Temperature.Unit.Celsius)
        End Function

#End Region

#End Region

#End Region

    End Class
End Namespace
