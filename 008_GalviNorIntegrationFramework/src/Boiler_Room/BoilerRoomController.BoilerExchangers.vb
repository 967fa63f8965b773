' Turns each boiler in a boiler room into heat exchanger records and appends them to the exchanger
' list passed in, for either the base or the proposed case. GenerateBoilerExchangers walks the
' boilers in order. For each one it may add a blowdown stream and flue gas streams above and below
' the dew point. When combustion is used, it may also add air preheating, economizer air
' preheating and feed water economizer records. It calls
' GetCombustionRemainingCombustionAirExchangers for the heat still needed to bring combustion air
' up to 100 °C. Most records are added only if their measures are valid numbers and their duty
' reaches PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY.
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.Data

Imports GalviNor.Integration.Framework.Boiler_Room
Imports GalviNor.Integration.Framework.Boiler_Room.Views
Imports GalviNor.Integration.Framework.Boiler_Room.Views.Graphs

Imports GalviNor.Integration.Framework.Reports.Components


Imports AirSteam

Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Util.Collections
Imports GalviNor.Combustion

Namespace Boiler_Room
	Partial Public Class BoilerRoomController
		Inherits AUtilityController
		Implements IHRToBoilerTunnel
		Implements IDeaeratorFormController
		Implements IEconomizerFormController
		Implements IBoilerFormController
		Implements IWaterheaterFormController
        Implements IFlashCondenserFormController
#Region "HeatExchanger"
        ''' <summary>
        ''' Appends to Exchangers in place and returns nothing, so the caller owns the list and sees
        ''' every record added here. IsProposed chooses the base or proposed calculations and is
        ''' copied onto each record so the two cases can be told apart later.
        ''' </summary>
        Private Sub GenerateBoilerExchangers(ByVal Room As Boilerroom_System.Boilerroom, ByVal Exchangers As HeatExchange.HeatExchanger.ExchangerList, ByVal IsProposed As Boolean)
            ' These working values are reused for every section and every boiler. Each section
            ' assigns them again before use, so no value carries over from one boiler to the next.
            Dim decEnergy As New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            Dim decHot As New Temperature(0, Temperature.Unit.Celsius)
            Dim decCold As New Temperature(0, Temperature.Unit.Celsius)
            Dim structTemp As HeatExchange.HeatExchanger.structExchanger
            Dim llstFluegas As New SortedList(Of Integer, FlueGasProperties)
            For Each objBoiler As Boiler_System.IBoiler In Room.Boilers
                ' Computed for every boiler before any section runs, but only the feed water
                ' preheating section at the end reads it.
                Dim recapValue As HeatExchangerCalculationResults = Room.BoilerStandardEconomizerHeatExchanger(objBoiler, IsProposed, -1D)

                'Blowdown
                Console.Out.WriteLine(Exchangers.Count)
                ' The blowdown stream is built only when the boiler's BlowdownName is null or
                ' empty.
                If UtilModule.IsNullOrEmptyString(objBoiler.BlowdownName) Then
                    ' The hot end is the saturation temperature at the boiler operating pressure,
                    ' read in bar. For example, an operating pressure of 10 bar gives the
                    ' saturation temperature that SteamProp returns for 10 bar.
                    decHot = New Temperature(SteamProp.SaturationTemperature(objBoiler.OperatingPressure.Value(Pressure.Unit.bar)), Temperature.Unit.Celsius)
                    ' The blowdown is taken down to a fixed 20 °C, and the same temperature is
                    ' passed to the energy calculation on the next line. The duty therefore
                    ' matches the stated cold end.
                    decCold = New Temperature(20, Temperature.Unit.Celsius)
                    decEnergy = Room.BoilerBlowdownEnergyLost(objBoiler, IsProposed, decCold)
                    ' Uses the non-short-circuit And, so the duty comparison runs even when a
                    ' measure is invalid. A duty below the minimum drops the stream.
                    If UnitUtil.AreValidNumbers(New AMeasure() {decHot, decCold, decEnergy}) And decEnergy >= PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY Then
                        structTemp = New HeatExchange.HeatExchanger.structExchanger(objBoiler.Name & LanguageResources.ResourcesUtil.GetString(STR_BLOWDOWN_LIQUID_BRACKETS), decEnergy, _
                                     decHot, decCold, LanguageResources.ResourcesUtil.GetString(974), _
                                     HeatExchange.Stream.StreamType.enumStreamType.UtilityWasteHeat, IsProposed, objBoiler.Name)
                        ' Extracted and unmatched: only the hot side is described, so the record
                        ' is left for matching rather than tied to a cold stream.
                        structTemp.IsExtractedExchanger = True
                        structTemp.IsUnmatchedStream = True
                        structTemp.IsProposed = IsProposed
                        ' SystemSelection tags which recovery option the record came from, here
                        ' the blowdown liquid.
                        structTemp.SystemSelection = Framework.BaseFramework.enumSystemSelection.BlowdownLiquid
                        Exchangers.Add(structTemp)
                    End If
                End If

                'Flue gas above dewpoint.
                If UtilModule.IsNullOrEmptyString(objBoiler.EconomizerName) Then
                    ' The flue gas split runs only when the boiler has no EconomizerName. A fresh
                    ' list is built for each boiler, and its single entry under key 0 holds that
                    ' boiler's raw flue gas properties.
                    llstFluegas = New SortedList(Of Integer, FlueGasProperties)
                    llstFluegas.Add(0, Room.BoilerRawFlueGasProperties(objBoiler, IsProposed))
                    If llstFluegas.Count > 0 Then
                        'Flue gas above dewpoint
                        decEnergy = New HeatLoad(llstFluegas(0).CalculateEnergyAbovedewPoint.Value(HeatLoad.Unit.KiloWatt), HeatLoad.Unit.KiloWatt)
                        ' The threshold is checked before the temperatures. A duty that is too
                        ' small skips the above-dew-point record but not the below-dew-point step
                        ' that follows.
                        If decEnergy >= PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY Then
                            ' The gas runs from its current temperature (hot) down to the dew
                            ' point (cold).
                            decHot = New Temperature(llstFluegas(0).GasTemperature)
                            decCold = New Temperature(llstFluegas(0).CalculateDewPoint)
                            If UnitUtil.AreValidNumbers(New AMeasure() {decHot, decCold, decEnergy}) Then
                                structTemp = New HeatExchange.HeatExchanger.structExchanger(objBoiler.Name & LanguageResources.ResourcesUtil.GetString(STR_ABOVE_DEWPOINT), decEnergy, _
                                             decHot, decCold, LanguageResources.ResourcesUtil.GetString(974), _
                                             HeatExchange.Stream.StreamType.enumStreamType.UtilityWasteHeat, IsProposed, objBoiler.Name)
                                ' The exchanger and hot stream names are overwritten after
                                ' construction with the bracketed flue-gas-above-dew-point suffix,
                                ' replacing the name given to the constructor.
                                structTemp.ExchangerName = objBoiler.Name & LanguageResources.ResourcesUtil.GetString(STR_FLUE_GAS_ABOVE_DEWPOINT_BRACKETS)
                                structTemp.HotStreamName = objBoiler.Name & LanguageResources.ResourcesUtil.GetString(STR_FLUE_GAS_ABOVE_DEWPOINT_BRACKETS)
                                structTemp.HotFluidType = HeatExchange.Stream.StreamType.enumStreamType.UtilityWasteHeat
                                structTemp.IsExtractedExchanger = True
                                structTemp.IsUnmatchedStream = True
                                structTemp.IsProposed = IsProposed
                                ' FluegasAbove marks this record as the sensible part, separate
                                ' from the FlueGasBelow record built next.
                                structTemp.SystemSelection = Framework.BaseFramework.enumSystemSelection.FluegasAbove
                                Exchangers.Add(structTemp)
                            End If
                        End If
                        ' The below-dew-point duty is the total heat down to 20 °C minus the part
                        ' above the dew point. For example, 500 kW to 20 °C minus 300 kW above the
                        ' dew point leaves 200 kW. This runs whether or not the above-dew-point
                        ' record was added.
                        decEnergy = llstFluegas(0).CalculateEnergyAt20Celsius.Substract(New HeatLoad() {llstFluegas(0).CalculateEnergyAbovedewPoint})
                        If decEnergy >= PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY Then
                            'Flue gas below dewpoint
                            decHot = New Temperature(llstFluegas(0).CalculateDewPoint)
                            ' Same fixed 20 °C floor as the blowdown and the energy total on the
                            ' line above, so the temperature span and the duty agree.
                            decCold = New Temperature(20, Temperature.Unit.Celsius)
                            If UnitUtil.AreValidNumbers(New AMeasure() {decHot, decCold, decEnergy}) Then
                                structTemp = New HeatExchange.HeatExchanger.structExchanger(objBoiler.Name & LanguageResources.ResourcesUtil.GetString(STR_BELOW_DEWPOINT), decEnergy, _
                                                decHot, decCold, LanguageResources.ResourcesUtil.GetString(974), _
                                               HeatExchange.Stream.StreamType.enumStreamType.UtilityWasteHeat, IsProposed, objBoiler.Name)
                                ' As above, the constructor name is replaced by the bracketed
                                ' flue-gas-below-dew-point suffix.
                                structTemp.ExchangerName = objBoiler.Name & LanguageResources.ResourcesUtil.GetString(STR_FLUE_GAS_BELOW_DEWPOINT_BRACKETS)
                                structTemp.HotStreamName = objBoiler.Name & LanguageResources.ResourcesUtil.GetString(STR_FLUE_GAS_BELOW_DEWPOINT_BRACKETS)
                                structTemp.HotFluidType = HeatExchange.Stream.StreamType.enumStreamType.UtilityWasteHeat
                                structTemp.IsExtractedExchanger = True
                                structTemp.IsUnmatchedStream = True
                                structTemp.IsProposed = IsProposed
                                structTemp.SystemSelection = Framework.BaseFramework.enumSystemSelection.FlueGasBelow
                                Exchangers.Add(structTemp)
                            End If
                        End If
                    End If
                End If

                Console.Out.WriteLine(Exchangers.Count)
                'CombustionAirPreheating
                If objBoiler.IsUsingCombustion Then
                    ' Everything in this block depends on the boiler's Combustion settings, which
                    ' are only read when IsUsingCombustion is set.
                    Dim objAirProp As New AirProperties
                    'Other Heat Recovery
                    If objBoiler.Combustion.IsUsingOtherHeatRecoveryAirPreheating Then
                        ' Clone keeps later assignments to the working variables from touching the
                        ' boiler's own Temperature objects.
                        decHot = objBoiler.Combustion.InitialTemperature.Clone
                        decCold = objBoiler.Combustion.OtherHeatRecoveryAirPreheatingFinalTemperature.Clone
                        ' The duty is a per-fuel-flow ratio read as a kW number multiplied by the
                        ' fuel mass flow in kg/s. For example, a ratio of 50 and 0.2 kg/s of fuel
                        ' give 10 kW.
                        decEnergy = New HeatLoad(objBoiler.Combustion.CalculateEnergyOtherHeatRecoveyRatio.Value(HeatLoad.Unit.KiloWatt) * Me.CalculateBoilerFuelFlow(objBoiler, IsProposed).Value(MassFlow.Unit.KiloPerSecond), HeatLoad.Unit.KiloWatt)
                        ' No minimum-duty check applies here, unlike the blowdown and flue gas
                        ' sections, so any valid duty is added.
                        If UnitUtil.AreValidNumbers(New AMeasure() {decHot, decCold, decEnergy}) Then
                            ' Decimal.MaxValue is passed for both hot side temperatures. The real
                            ' temperatures of this record are given only on the cold, combustion
                            ' air side set below.
                            structTemp = New HeatExchange.HeatExchanger.structExchanger(objBoiler.Name & " " & LanguageResources.ResourcesUtil.GetString(STR_OTHER_HEAT_RECOVERY).ToLower, decEnergy, _
                                                New Temperature(Decimal.MaxValue), New Temperature(Decimal.MaxValue), LanguageResources.ResourcesUtil.GetString(974), _
                                                HeatExchange.Stream.StreamType.enumStreamType.BoilerFeedWater, IsProposed, objBoiler.Name)
                            structTemp.HotStreamName = objBoiler.Name & " " & LanguageResources.ResourcesUtil.GetString(STR_OTHER_HEAT_RECOVERY).ToLower
                            structTemp.HotFluidType = HeatExchange.Stream.StreamType.enumStreamType.HotUtility

                            structTemp.ColdStreamName = objBoiler.Name & " " & LanguageResources.ResourcesUtil.GetString(STR_COMBUSTIONAIR).ToLower
                            ' The cold side is the combustion air, heated from the combustion
                            ' initial temperature to the final temperature of the other heat
                            ' recovery preheating, both in °C.
                            structTemp.ColdInitialTemperature = objBoiler.Combustion.InitialTemperature.Value(Temperature.Unit.Celsius)
                            structTemp.ColdFinalTemperature = objBoiler.Combustion.OtherHeatRecoveryAirPreheatingFinalTemperature.Value(Temperature.Unit.Celsius)
                            structTemp.ColdFluidType = HeatExchange.Stream.StreamType.enumStreamType.CombustionAir

                            ' Both sides are filled in, so the record is marked complete and
                            ' matched, unlike the flue gas and blowdown records.
                            structTemp.IsInfoComplete = True
                            structTemp.IsExtractedExchanger = True
                            structTemp.IsUnmatchedStream = False
                            structTemp.IsProposed = IsProposed
                            ' None, because the preheating records are not one of the selectable
                            ' recovery systems that the flue gas and blowdown records are tagged
                            ' with.
                            structTemp.SystemSelection = Framework.BaseFramework.enumSystemSelection.None
                            Exchangers.Add(structTemp)
                        End If
                    End If
                    'Steam air preheating
                    If objBoiler.Combustion.IsUsingSteamAirPreheating Then
                        decHot = objBoiler.Combustion.SteamAirPreheatingInitialTemperature.Clone
                        decCold = objBoiler.Combustion.SteamAirPreheatingFinalTemperature.Clone
                        ' The steam consumption comes from the project's proposed or base boiler
                        ' room, chosen by IsProposed, not from the Room argument. The
                        ' SteamProduction value is read in kW.
                        If IsProposed Then
                            decEnergy = New HeatLoad(mobjBoilerRoomProject.ProposedBoilerroom.CombustionAirPreheatingSteamConsumption(objBoiler, True).Value(SteamProduction.Unit.KiloWatt), HeatLoad.Unit.KiloWatt)
                        Else
                            decEnergy = New HeatLoad(mobjBoilerRoomProject.BaseBoilerroom.CombustionAirPreheatingSteamConsumption(objBoiler, False).Value(SteamProduction.Unit.KiloWatt), HeatLoad.Unit.KiloWatt)
                        End If
                        If UnitUtil.AreValidNumbers(New AMeasure() {decHot, decCold, decEnergy}) Then
                            structTemp = New HeatExchange.HeatExchanger.structExchanger(objBoiler.Name & " " & LanguageResources.ResourcesUtil.GetString(STR_STEAM_PREHEATER).ToLower, decEnergy, _
                                                New Temperature(Decimal.MaxValue), New Temperature(Decimal.MaxValue), LanguageResources.ResourcesUtil.GetString(974), _
                                                HeatExchange.Stream.StreamType.enumStreamType.BoilerFeedWater, IsProposed, objBoiler.Name)
                            structTemp.HotStreamName = objBoiler.Name & " " & LanguageResources.ResourcesUtil.GetString(STR_STEAM_PREHEATER).ToLower
                            structTemp.HotFluidType = HeatExchange.Stream.StreamType.enumStreamType.HotUtility

                            structTemp.ColdStreamName = objBoiler.Name & " " & LanguageResources.ResourcesUtil.GetString(STR_COMBUSTIONAIR).ToLower
                            ' decHot and decCold hold the air inlet and outlet temperatures of the
                            ' steam preheater, so they become the cold stream temperatures in °C.
                            structTemp.ColdInitialTemperature = decHot.Value(Temperature.Unit.Celsius)
                            structTemp.ColdFinalTemperature = decCold.Value(Temperature.Unit.Celsius)
                            structTemp.ColdFluidType = HeatExchange.Stream.StreamType.enumStreamType.CombustionAir

                            structTemp.IsInfoComplete = True
                            structTemp.IsExtractedExchanger = True
                            structTemp.IsUnmatchedStream = False
                            structTemp.IsProposed = IsProposed
                            structTemp.SystemSelection = Framework.BaseFramework.enumSystemSelection.None
                            Exchangers.Add(structTemp)
                        End If
                    End If
                    'Air Preheater economizer
                    If objBoiler.Combustion.IsUsingEconomizerAirPreheating Then
                        decHot = objBoiler.Combustion.EconomizerAirPreheatingInitialTemperature.Clone
                        decCold = objBoiler.Combustion.CalculateAirHeaterEconomizerAirFinalTemperature.Clone
                        ' The flue gas inlet is taken from the combustion initial temperature and
                        ' its outlet from the shared Boilerroom calculation. Both are later stored
                        ' as the cold side temperatures of the record.
                        Dim decFluegasIn As New Temperature(objBoiler.Combustion.InitialTemperature)
                        Dim decFluegasOut As Temperature = Boilerroom_System.Boilerroom.CombustionAirHeaterEconomizerAirFinalTemperature(objBoiler)
                        Dim decAirFlow As MassFlow = Room.CombustionAirHumidFlow(objBoiler, IsProposed)
                        Dim decHumidity As Decimal = objBoiler.Combustion.AirAbsoluteHumidity
                        ' Same pattern as the other heat recovery duty: a per-fuel-flow ratio in
                        ' kW times the boiler fuel flow in kg/s.
                        decEnergy = New HeatLoad(objBoiler.Combustion.CalculateEnergyAirHeaterHeatRecoveyRatio.Value(HeatLoad.Unit.KiloWatt) * Me.CalculateBoilerFuelFlow(objBoiler, IsProposed).Value(MassFlow.Unit.KiloPerSecond), HeatLoad.Unit.KiloWatt)

                        ' Short-circuit AndAlso with a strict greater-than, so a duty exactly
                        ' equal to the minimum is rejected here while other sections accept it.
                        If UnitUtil.AreValidNumbers(New AMeasure() {decHot, decCold, decFluegasIn, decFluegasOut, decEnergy}) AndAlso decEnergy > PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY Then
                            ' The fifth argument is the boiler's combustion air name rather than
                            ' resource 974, and the stream type passed is ProcessGas.
                            structTemp = New HeatExchange.HeatExchanger.structExchanger(objBoiler.Name & LanguageResources.ResourcesUtil.GetString(STR_ECONOMISER_AIR_PREHEATING), decEnergy, _
                                                decHot, decCold, objBoiler.Name & LanguageResources.ResourcesUtil.GetString(STR_COMBUSTIONAIR), _
                                                HeatExchange.Stream.StreamType.enumStreamType.ProcessGas, IsProposed, objBoiler.Name)
                            ' The cold side fields receive the flue gas inlet and outlet
                            ' temperatures in °C. The hot side is named as the boiler's flue gas
                            ' with UtilityWasteHeat type.
                            structTemp.ColdInitialTemperature = decFluegasIn.Value(Temperature.Unit.Celsius)
                            structTemp.ColdFinalTemperature = decFluegasOut.Value(Temperature.Unit.Celsius)
                            structTemp.ColdFluidType = HeatExchange.Stream.StreamType.enumStreamType.ProcessGas
                            structTemp.HotStreamName = objBoiler.Name & LanguageResources.ResourcesUtil.GetString(STR_FLUEGAS_LOWERCASE)
                            structTemp.HotFluidType = HeatExchange.Stream.StreamType.enumStreamType.UtilityWasteHeat

                            structTemp.IsExtractedExchanger = True
                            structTemp.IsUnmatchedStream = False
                            structTemp.IsProposed = IsProposed
                            structTemp.IsInfoComplete = True
                            structTemp.SystemSelection = Framework.BaseFramework.enumSystemSelection.None
                            Exchangers.Add(structTemp)
                        End If
                    End If


                    ' Runs whether or not economizer air preheating is enabled. When the
                    ' economizer's calculated air outlet is below 100 °C, the remaining heating
                    ' from that temperature up to 100 °C is added as its own record.
                    If objBoiler.Combustion.CalculateAirHeaterEconomizerAirFinalTemperature.Value(Temperature.Unit.Celsius) < 100 Then
                        'CombustionAirPreheating
                        GetCombustionRemainingCombustionAirExchangers(objBoiler.Combustion.CalculateAirHeaterEconomizerAirFinalTemperature, DirectCast(objBoiler, Boiler_System.Boiler), Room, Exchangers, IsProposed)
                    End If

                    'Feed water preheating
                    If objBoiler.Combustion.IsUsingLoadPreheater Then
                        ' The feed water economizer uses the results computed for this boiler at
                        ' the start of the loop. The hot side runs from the flue gas supply
                        ' temperature to its calculated target temperature in °C.
                        decHot = New Temperature(recapValue.SupplyTemperatureHotStream, Temperature.Unit.Celsius)
                        decCold = New Temperature(recapValue.CalculatedTargetTemperatureHotStream, Temperature.Unit.Celsius)
                        decEnergy = New HeatLoad(recapValue.EnergyExchanged)
                        If UnitUtil.AreValidNumbers(New AMeasure() {decHot, decCold, decEnergy}) Then
                            structTemp = New HeatExchange.HeatExchanger.structExchanger(objBoiler.Name & " " & LanguageResources.ResourcesUtil.GetString(STR_FEEDWATER_ECONOMIZER).ToLower, decEnergy, _
                                                decHot, decCold, LanguageResources.ResourcesUtil.GetString(974), _
                                                HeatExchange.Stream.StreamType.enumStreamType.BoilerFeedWater, IsProposed, objBoiler.Name)
                            structTemp.HotStreamName = objBoiler.Name & " " & LanguageResources.ResourcesUtil.GetString(STR_FLUEGAS).ToLower
                            structTemp.HotFluidType = HeatExchange.Stream.StreamType.enumStreamType.UtilityWasteHeat

                            structTemp.ColdStreamName = objBoiler.Name & " " & LanguageResources.ResourcesUtil.GetString(STR_BOILERFEEDWATER).ToLower
                            ' The cold side is the boiler feed water, taken from the same results
                            ' object, so both sides come from one consistent calculation.
                            structTemp.ColdInitialTemperature = recapValue.SupplyTemperatureColdStream
                            structTemp.ColdFinalTemperature = recapValue.CalculatedTargetTemperatureColdStream
                            structTemp.ColdFluidType = HeatExchange.Stream.StreamType.enumStreamType.BoilerFeedWater

                            structTemp.IsInfoComplete = True
                            structTemp.IsExtractedExchanger = True
                            structTemp.IsUnmatchedStream = False
                            structTemp.IsProposed = IsProposed
                            structTemp.SystemSelection = Framework.BaseFramework.enumSystemSelection.None
                            Exchangers.Add(structTemp)
                        End If
                    End If


                End If
            Next
        End Sub
        ''' <summary>
        ''' Shared because it works only from its arguments. It adds at most one record to
        ''' Exchangers: the heat needed to raise humid combustion air from decTemperatureIn to a
        ''' fixed 100 °C.
        ''' </summary>
        Private Shared Sub GetCombustionRemainingCombustionAirExchangers(ByVal decTemperatureIn As Temperature, ByVal objBoiler As Boiler_System.Boiler, ByVal Room As Boilerroom_System.Boilerroom, ByVal Exchangers As HeatExchange.HeatExchanger.ExchangerList, ByVal IsProposed As Boolean)
            Dim objAirProp As New AirSteam.AirProperties
            ' The 100 °C target matches the threshold the caller tests before calling, so only
            ' inlets below 100 °C reach this method.
            Dim decTemperatureOut As New Temperature(100, Temperature.Unit.Celsius)
            Dim decAirFlow As MassFlow = Room.CombustionAirHumidFlow(objBoiler, IsProposed)
            Dim decHumidity As Decimal = objBoiler.Combustion.AirAbsoluteHumidity
            ' The temperature, air flow and humidity are checked before any enthalpy is computed.
            ' Invalid input adds nothing.
            If UnitUtil.AreValidNumbers(New AMeasure() {decTemperatureIn, decAirFlow}) And UtilModule.IsValidNumber(decHumidity) Then
                ' The duty is the humid air mass flow in kg/s times the enthalpy rise from the
                ' inlet temperature to 100 °C at constant absolute humidity. For example, 2 kg/s
                ' and enthalpies of 100 and 130 give 2 × 30 = 60 kW.
                Dim decEnergy As New HeatLoad(decAirFlow.Value(MassFlow.Unit.KiloPerSecond) * (objAirProp.EnthalpyAbsoluteHumidity(100, decHumidity) - objAirProp.EnthalpyAbsoluteHumidity(decTemperatureIn.Value(Temperature.Unit.Celsius), decHumidity)), HeatLoad.Unit.KiloWatt)
                ' The duty must reach the minimum. The inlet and outlet temperatures passed to the
                ' constructor are the air inlet and 100 °C.
                If UnitUtil.AreValidNumbers(New AMeasure() {decEnergy, decTemperatureIn, decTemperatureOut}) AndAlso decEnergy >= PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY Then
                    Dim structTemp As New HeatExchange.HeatExchanger.structExchanger(objBoiler.Name & LanguageResources.ResourcesUtil.GetString(STR_REMAINING_COMBUSTIONAIR_PREHEATING), decEnergy, _
                                            decTemperatureIn, decTemperatureOut, objBoiler.Name & LanguageResources.ResourcesUtil.GetString(STR_COMBUSTION_AIR_SMALL), _
                                            HeatExchange.Stream.StreamType.enumStreamType.HotUtility, IsProposed, objBoiler.Name)
                    ' The same temperatures are written to the cold side fields in °C. The hot
                    ' side is named as the boiler's hot utility, with HotUtility type.
                    structTemp.ColdInitialTemperature = decTemperatureIn.Value(Temperature.Unit.Celsius)
                    structTemp.ColdFinalTemperature = decTemperatureOut.Value(Temperature.Unit.Celsius)
                    structTemp.ColdFluidType = HeatExchange.Stream.StreamType.enumStreamType.ProcessGas
                    structTemp.HotStreamName = objBoiler.Name & LanguageResources.ResourcesUtil.GetString(STR_HOT_UTILITY)
                    structTemp.HotFluidType = HeatExchange.Stream.StreamType.enumStreamType.HotUtility
                    structTemp.IsExtractedExchanger = True
                    structTemp.IsUnmatchedStream = False
                    structTemp.IsProposed = IsProposed
                    structTemp.SystemSelection = Framework.BaseFramework.enumSystemSelection.None
                    Exchangers.Add(structTemp)
                End If
            End If
        End Sub
#End Region 'HeatExchanger
	End Class

End Namespace
