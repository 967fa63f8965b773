' Builds heat-exchanger records for a boiler room's economizers, flash condensers and deaerators
' and appends them to the ExchangerList the caller passes in, for either the existing or the
' proposed case. Each of the three routines walks one device collection of the room and looks up
' the matching heat recovery stream through GetHeatRecoveryStream. From the room's calculations it
' derives a hot-side temperature range and a duty. A record is added only when UnitUtil accepts
' every number and the duty reaches a minimum: MINIMUM_DUTY_ENERGY for device records, and
' Me.EconomizerMinimumEnergy for the leftover flue-gas parts. The routines share no state apart
' from that list, so the order in which they are called does not change what each one adds.
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Service.DataUpdatedEventArgs
Imports GalviNor.Integration.Framework.BaseFramework.structProcessSelection
Imports UnitChangedEventArgs = GalviNor.Units.AMeasure.PropertyValueChangedEventArgs
Imports GalviNor.Integration.Names
Imports GalviNor.Combustion
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.LanguageResources


Namespace Boiler_Room
	Partial Public Class BoilerRoomController
		Inherits AUtilityController
		Implements IHRToBoilerTunnel, IDeaeratorFormController, IEconomizerFormController, IBoilerFormController, IWaterheaterFormController, IFlashCondenserFormController

#Region "Private Methods"
		''' <summary>
		''' For each economizer, adds one matched flue-gas record for the recovered duty.
		''' Economizers without an EconomizerName that yield gas states can also get unmatched
		''' records for the heat still left in the flue gas above and below the dew point.
		''' </summary>
		Private Sub GenerateEconomizerExchangers(ByVal Room As Boilerroom_System.Boilerroom, _
		 ByVal Exchangers As GalviNor.Integration.Framework.HeatExchange.HeatExchanger.ExchangerList, _
		 ByVal IsProposed As Boolean)
			Dim HROutput As Units.HeatLoad = New Units.HeatLoad(0, Units.HeatLoad.Unit.KiloWatt)

			Dim EconomizerHotMinimumInitialTemp As Units.Temperature = New Units.Temperature(0, Units.Temperature.Unit.Celsius)
			Dim EconomizerHotMinimumFinalTemp As Units.Temperature = New Units.Temperature(0, Units.Temperature.Unit.Celsius)
			' These locals live outside the loop, so each device overwrites the values left by the
			' one before it.
			Dim CorrespondingColdStream As HeatExchange.Stream.HeatRecoveryStream = Nothing

			Dim IndexMin As Integer = -1
			Dim OutputExchanger As HeatExchange.HeatExchanger.structExchanger


			Dim GasStates As SortedList(Of Integer, FlueGasProperties) = New SortedList(Of Integer, FlueGasProperties)
			Dim EconomizerHotMinimumEnergy As Units.HeatLoad = New Units.HeatLoad(0, Units.HeatLoad.Unit.KiloWatt)
			Dim EconomizerHotMinimumLatentHeat As Temperature = New Temperature(0, Units.Temperature.Unit.Celsius)



			For Each HeatRecoveryDevice As Economizer_System.IEconomizer In Room.Economizers
				' The stream is looked up by the economizer's StreamName within the existing or
				' proposed set chosen by IsProposed.
				CorrespondingColdStream = GetHeatRecoveryStream(HeatRecoveryDevice.StreamName, IsProposed)
				If CorrespondingColdStream Is Nothing Then
					' With no stream, the duty is the gas energy down to 20 °C minus its energy
					' above the dew point.
					GasStates = Room.CondensingEconomizerCalculateFluegasProperties(HeatRecoveryDevice, IsProposed, False)


					If GasStates.Count > 0 Then
						HROutput = New HeatLoad(GasStates(0).CalculateEnergyAbovedewPoint())
						HROutput = GasStates(0).CalculateEnergyAt20Celsius().Substract(GasStates(0).CalculateEnergyAbovedewPoint())
					Else
						HROutput = New HeatLoad(0, Units.HeatLoad.Unit.KiloWatt)
					End If
				Else
					' An invalid stream gives a zero duty, which is then tested against
					' MINIMUM_DUTY_ENERGY like any other.
					If Not CorrespondingColdStream.IsValid Then
						HROutput = New HeatLoad(0, Units.HeatLoad.Unit.KiloWatt)
					Else
						' The duty is the energy the stream reports for the exchanger that carries
						' this economizer's name.
						HROutput = CorrespondingColdStream.GetExchangerEnergy(HeatRecoveryDevice.Name)
						If CorrespondingColdStream.StreamType = HeatExchange.Stream.StreamType.enumStreamType.BoilerFeedWater Then
							CorrespondingColdStream = CType(CorrespondingColdStream.Clone, HeatExchange.Stream.HeatRecoveryStream)
							CorrespondingColdStream.Name = CorrespondingColdStream.Name.Replace(ResourcesUtil.GetString(907, LanguageSelection.Current), "")
						End If
					End If

				End If
				' Devices without a matching cold stream produce no record of any kind, and the
				' loop moves to the next economizer.
				If CorrespondingColdStream Is Nothing Then
					Continue For
				End If
				' The gas states keyed 0 and 1 give the flue-gas temperatures used for the hot
				' side of the main record.
				GasStates = Room.CondensingEconomizerCalculateFluegasProperties(HeatRecoveryDevice, IsProposed, False)
				If GasStates.Count > 1 Then 'There is condensation
					EconomizerHotMinimumInitialTemp = New Temperature(GasStates(0).GasTemperature)
					EconomizerHotMinimumFinalTemp = New Temperature(GasStates(1).GasTemperature)
				ElseIf GasStates.Count = 1 Then
					' With a single state, the hot side is given a 1 °C band below the gas
					' temperature. For example, 150 °C gives a range of 150 to 149 °C.
					EconomizerHotMinimumInitialTemp = New Temperature(GasStates(0).GasTemperature)
					EconomizerHotMinimumFinalTemp = New Temperature(GasStates(0).GasTemperature.Value(Temperature.Unit.Celsius) - 1, Units.Temperature.Unit.Celsius)
				Else
					' With no states, the fixed range of 1 to 0 °C still passes the number checks,
					' so whether a record is added depends only on the duty.
					EconomizerHotMinimumInitialTemp = New Temperature(1, Temperature.Unit.Celsius)
					EconomizerHotMinimumFinalTemp = New Temperature(0, Temperature.Unit.Celsius)
				End If
				' The record is added only when both temperatures and the duty are valid numbers
				' and the duty is at least MINIMUM_DUTY_ENERGY.
				If Units.UnitUtil.AreValidNumbers(EconomizerHotMinimumInitialTemp, EconomizerHotMinimumFinalTemp, HROutput) And _
				  HROutput >= HeatExchange.PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY Then
					OutputExchanger = New HeatExchange.HeatExchanger.structExchanger(ResourcesUtil.GetString(STR_BOILER_FLUE_GAS, LanguageSelection.Current), HROutput, EconomizerHotMinimumInitialTemp, _
					 EconomizerHotMinimumFinalTemp, HeatRecoveryDevice.StreamName, StreamType.enumStreamType.UtilityWasteHeat, IsProposed, HeatRecoveryDevice.Name)
					OutputExchanger.ExchangerName = HeatRecoveryDevice.Name
					OutputExchanger.HotFluidType = StreamType.enumStreamType.UtilityWasteHeat
					OutputExchanger.IsExtractedExchanger = True
					' The main economizer record counts as matched to its stream, unlike the
					' leftover above- and below-dew-point records added further on.
					OutputExchanger.IsUnmatchedStream = False
					OutputExchanger.ColdFluidType = StreamType.enumStreamType.UtilityWasteHeat
					OutputExchanger.IsProposed = IsProposed
					Exchangers.Add(OutputExchanger)
				End If
				' Leftover flue-gas heat is modelled only for economizers whose EconomizerName is
				' empty.
				If HeatRecoveryDevice.EconomizerName = "" And GasStates.Count > 0 And CorrespondingColdStream IsNot Nothing Then
					' The state with the highest key supplies both the dew point and the starting
					' gas temperature of the above-dew-point range.
					IndexMin = GasStates.Count - 1 'Minimum For dewPoint
					EconomizerHotMinimumLatentHeat = New Temperature(GasStates(IndexMin).CalculateDewPoint())
					EconomizerHotMinimumInitialTemp = New Temperature(GasStates(IndexMin).GasTemperature)
					EconomizerHotMinimumFinalTemp = EconomizerHotMinimumLatentHeat
					' The duty is read again from the stream, so the leftover energies below are
					' measured against the duty that the stream itself reports.
					HROutput = CorrespondingColdStream.GetExchangerEnergy(HeatRecoveryDevice.Name)
					' The leftover above the dew point is the energy above the dew point minus the
					' recovered duty. For example, 400 kW less a recovered 150 kW leaves 250 kW.
					EconomizerHotMinimumEnergy = New Units.HeatLoad(GasStates(0).CalculateEnergyAbovedewPoint())
					If Units.UnitUtil.IsValidNumber(EconomizerHotMinimumEnergy) Then
						EconomizerHotMinimumEnergy = EconomizerHotMinimumEnergy.Substract(HROutput)
					End If
					'Flue Gas above DewPoint
					If Units.UnitUtil.AreValidNumbers(CType(EconomizerHotMinimumInitialTemp, Units.Temperature), _
					CType(EconomizerHotMinimumFinalTemp, Units.Temperature), EconomizerHotMinimumEnergy, HROutput) AndAlso
					 CType(EconomizerHotMinimumLatentHeat, Units.Temperature) < CType(EconomizerHotMinimumInitialTemp, Units.Temperature) _
					  And EconomizerHotMinimumEnergy >= Me.EconomizerMinimumEnergy Then

						' This record is added only when the dew point is below the gas
						' temperature and the leftover reaches EconomizerMinimumEnergy, which is a
						' different threshold from MINIMUM_DUTY_ENERGY.
						OutputExchanger = New HeatExchange.HeatExchanger.structExchanger(String.Concat(HeatRecoveryDevice.Name, ResourcesUtil.GetString(STR_FLUE_GAS_ABOVE_DEWPOINT_BRACKETS, LanguageSelection.Current)), EconomizerHotMinimumEnergy, _
						EconomizerHotMinimumInitialTemp, EconomizerHotMinimumFinalTemp, HeatRecoveryDevice.StreamName, _
						StreamType.enumStreamType.UtilityWasteHeat, IsProposed, HeatRecoveryDevice.Name)
						OutputExchanger.ExchangerName = String.Concat(HeatRecoveryDevice.Name, ResourcesUtil.GetString(STR_FLUE_GAS_ABOVE_DEWPOINT_BRACKETS, LanguageSelection.Current))
						OutputExchanger.HotFluidType = StreamType.enumStreamType.UtilityWasteHeat
						OutputExchanger.IsExtractedExchanger = True
						' Leftover records are unmatched and tagged FluegasAbove, so later stages
						' can tell them apart from the matched economizer record.
						OutputExchanger.IsUnmatchedStream = True
						OutputExchanger.SystemSelection = enumSystemSelection.FluegasAbove
						OutputExchanger.ColdFluidType = StreamType.enumStreamType.UtilityWasteHeat
						OutputExchanger.IsProposed = IsProposed
						Exchangers.Add(OutputExchanger)

					End If

					' The below-dew-point part needs only a valid recovered duty, not the
					' above-dew-point record.
					If Units.UnitUtil.IsValidNumber(HROutput) Then
						EconomizerHotMinimumInitialTemp = New Temperature(EconomizerHotMinimumLatentHeat) 'Flue Gas Below DewPoint

						' The range below the dew point always ends at a fixed 20 °C, which
						' matches the 20 °C energy used for the duty.
						EconomizerHotMinimumFinalTemp = New Temperature(20, Units.Temperature.Unit.Celsius)
						' The leftover is the energy down to 20 °C minus the recovered duty. For
						' example, 600 kW less 150 kW gives 450 kW.
						EconomizerHotMinimumEnergy = GasStates(0).CalculateEnergyAt20Celsius().Substract(HROutput)

						If Units.UnitUtil.AreValidNumbers(CType(EconomizerHotMinimumInitialTemp, Units.Temperature), _
						 EconomizerHotMinimumEnergy) AndAlso EconomizerHotMinimumEnergy >= Me.EconomizerMinimumEnergy Then

							OutputExchanger = New HeatExchange.HeatExchanger.structExchanger( _
							 String.Concat(HeatRecoveryDevice.Name, ResourcesUtil.GetString(STR_FLUE_GAS_BELOW_DEWPOINT_BRACKETS, LanguageSelection.Current)), _
							 EconomizerHotMinimumEnergy, _
							EconomizerHotMinimumInitialTemp, EconomizerHotMinimumFinalTemp, _
							HeatRecoveryDevice.StreamName, StreamType.enumStreamType.UtilityWasteHeat, IsProposed, HeatRecoveryDevice.Name)
							OutputExchanger.ExchangerName = String.Concat(HeatRecoveryDevice.Name, ResourcesUtil.GetString(STR_FLUE_GAS_BELOW_DEWPOINT_BRACKETS, LanguageSelection.Current))
							OutputExchanger.HotFluidType = StreamType.enumStreamType.UtilityWasteHeat
							OutputExchanger.IsExtractedExchanger = True
							OutputExchanger.IsUnmatchedStream = True
							OutputExchanger.SystemSelection = enumSystemSelection.FlueGasBelow
							OutputExchanger.ColdFluidType = StreamType.enumStreamType.UtilityWasteHeat
							OutputExchanger.IsProposed = IsProposed
							Exchangers.Add(OutputExchanger)

						End If
					End If
				End If
			Next


		End Sub

		''' <summary>
		''' Turns each flash condenser into one record, following its FlashUtilisation: flash sent
		''' to a deaerator, flash not recovered (or sent elsewhere with no stream), or flash
		''' recovered through a named stream.
		''' </summary>
		Private Sub GenerateFlashCondenserExchangers(ByVal Room As Boilerroom_System.Boilerroom, _
		 ByVal Exchangers As GalviNor.Integration.Framework.HeatExchange.HeatExchanger.ExchangerList, _
		  ByVal IsProposed As Boolean)
			Dim OutputExchanger As HeatExchange.HeatExchanger.structExchanger
			Dim HROutput As Units.HeatLoad = New Units.HeatLoad(0, Units.HeatLoad.Unit.KiloWatt)

			Dim FlashHotMinimumInitialtemp As Units.Temperature = New Units.Temperature(0, Units.Temperature.Unit.Celsius)
			Dim FlashHotMinimumFinalTemp As Units.Temperature = New Units.Temperature(0, Units.Temperature.Unit.Celsius)
			Dim ActualEnergies2 As New Combustion.HeatExchangerCalculationResults
			For Each HeatRecoveryDevice As FlashCondenser_System.IFlashCondenser In Room.FlashCondensers
				Dim CorrespodingColdstream As HeatExchange.Stream.HeatRecoveryStream = Nothing
				' Flash sent to a deaerator is modelled against that deaerator's feed-water
				' stream. When no deaerator has the given name, no record is added.
				If HeatRecoveryDevice.FlashUtilisation = Boilerroom_System.enumFlashUtilisation.SentToDeaerator Then
					Dim deaerator As Deaerator_System.Deaerator = Room.Deaerators.Find(HeatRecoveryDevice.DeaeratorName)
					If Not deaerator Is Nothing Then
						' The hot side is a 1 °C band just above the deaerator temperature. For
						' example, 105 °C gives a range of 106 to 105 °C.
						FlashHotMinimumInitialtemp = New Temperature(deaerator.Temperature.Value(Temperature.Unit.Celsius) + 1 _
						 , Temperature.Unit.Celsius) 'Deaerator
						FlashHotMinimumFinalTemp = New Temperature(deaerator.Temperature) 'Deaerator
						' The duty here comes from the room's flash-condenser recovery
						' calculation, not from a stream exchanger.
						HROutput = New Units.HeatLoad(Room.FlashCondenserHeatRecovery(HeatRecoveryDevice, IsProposed))

						CorrespodingColdstream = GetHeatRecoveryStream(deaerator.FeedWaterName, IsProposed)
						' The stream must exist and be valid. The temperatures and duty must be
						' valid numbers, and the duty must reach MINIMUM_DUTY_ENERGY.
						If CorrespodingColdstream IsNot Nothing AndAlso CorrespodingColdstream.IsValid And _
						  Units.UnitUtil.AreValidNumbers(FlashHotMinimumInitialtemp, FlashHotMinimumFinalTemp, HROutput) And _
						   HROutput >= HeatExchange.PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY Then

							' This record is named after the deaerator, and its stream name is the
							' condenser name followed by the blowdown-flash suffix.
							OutputExchanger = New HeatExchange.HeatExchanger.structExchanger(String.Concat(HeatRecoveryDevice.DeaeratorName, ResourcesUtil.GetString(STR_DEAERATOR_BRACKETS, LanguageSelection.Current)), HROutput, _
							FlashHotMinimumInitialtemp, _
							 FlashHotMinimumFinalTemp, String.Concat(HeatRecoveryDevice.Name, ResourcesUtil.GetString(STR_BLOWDOWN_FLASH_SUFFIX, LanguageSelection.Current)), _
							 StreamType.enumStreamType.BoilerFeedWater, IsProposed, HeatRecoveryDevice.Name)
							OutputExchanger.ExchangerName = String.Concat(HeatRecoveryDevice.Name, ResourcesUtil.GetString(STR_BLOWDOWN_FLASH_SUFFIX, LanguageSelection.Current))
							' The cold side runs from the final temperature of the feed-water
							' stream up to the deaerator temperature.
							OutputExchanger.ColdInitialTemperature = CorrespodingColdstream.FinalTemperature.Value(Temperature.Unit.Celsius)
							OutputExchanger.ColdFinalTemperature = deaerator.Temperature.Value(Temperature.Unit.Celsius)
							OutputExchanger.HotFluidType = StreamType.enumStreamType.WasteFlashSteam
							OutputExchanger.ColdFluidType = StreamType.enumStreamType.BoilerFeedWater
							OutputExchanger.IsInfoComplete = True
							OutputExchanger.IsExtractedExchanger = True
							OutputExchanger.IsUnmatchedStream = False
							OutputExchanger.IsProposed = IsProposed
							' These records are tagged BlowdownFlash, with hot fluid type
							' WasteFlashSteam and cold fluid type BoilerFeedWater.
							OutputExchanger.SystemSelection = enumSystemSelection.BlowdownFlash
							Exchangers.Add(OutputExchanger)
						End If
					End If
				Else
					' This branch takes flash that is not recovered, and flash marked
					' OtherHeatRecovery that has no stream name.
					If HeatRecoveryDevice.FlashUtilisation = Boilerroom_System.enumFlashUtilisation.FlashNotRecovered Or _
					(HeatRecoveryDevice.FlashUtilisation = Boilerroom_System.enumFlashUtilisation.OtherHeatRecovery _
					And (HeatRecoveryDevice.StreamName = "")) Then
						' Devices at or below 100 °C before the flash, or with invalid temperature
						' or steam flow, add no record.
						If Units.UnitUtil.AreValidNumbers(HeatRecoveryDevice.TemperatureBeforeFlash, _
						 HeatRecoveryDevice.SteamFlow) And HeatRecoveryDevice.TemperatureBeforeFlash.Value(Temperature.Unit.Celsius) > 100 Then
							' The duty comes from the device's own heat-load calculation.
							HROutput = HeatRecoveryDevice.CalculateHeatLoad

							FlashHotMinimumInitialtemp = New Temperature(HeatRecoveryDevice.TemperatureBeforeFlash)
							' The hot side is a 1 °C band below the temperature before the flash.
							' For example, 120 °C gives 120 to 119 °C.
							FlashHotMinimumFinalTemp = New Temperature(HeatRecoveryDevice.TemperatureBeforeFlash.Value(Temperature.Unit.Celsius) - 1,
							  Temperature.Unit.Celsius)
							If Units.UnitUtil.AreValidNumbers(CType(FlashHotMinimumInitialtemp, Units.Temperature), _
							  CType(FlashHotMinimumFinalTemp, Units.Temperature), CType(HROutput, Units.HeatLoad)) And HROutput >= HeatExchange.PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY Then

								OutputExchanger = New HeatExchange.HeatExchanger.structExchanger(
								 String.Concat(ResourcesUtil.GetString(STR_FLASH, LanguageSelection.Current), ResourcesUtil.GetString(STR_BLOWDOWN_FLASH_SUFFIX, LanguageSelection.Current)), HROutput, FlashHotMinimumInitialtemp,
								 FlashHotMinimumFinalTemp, HeatRecoveryDevice.StreamName, StreamType.enumStreamType.UtilityWasteHeat, IsProposed, HeatRecoveryDevice.Name)
								OutputExchanger.ExchangerName = HeatRecoveryDevice.Name
								OutputExchanger.IsExtractedExchanger = True
								' With no cold stream behind it, this record is unmatched and
								' tagged FlashCondenser.
								OutputExchanger.IsUnmatchedStream = True
								OutputExchanger.IsInfoComplete = True
								OutputExchanger.SystemSelection = enumSystemSelection.FlashCondenser
								OutputExchanger.IsProposed = IsProposed
								Exchangers.Add(OutputExchanger)
							End If
						End If
					Else
						' The remaining case uses the stream named on the device, and it must
						' exist and be valid.
						CorrespodingColdstream = GetHeatRecoveryStream(HeatRecoveryDevice.StreamName, IsProposed)
						If CorrespodingColdstream IsNot Nothing AndAlso CorrespodingColdstream.IsValid Then
							' The hot inlet is the inlet temperature the stream reports for the
							' exchanger named after this device.
							FlashHotMinimumInitialtemp = CorrespodingColdstream.GetExchangerTin(HeatRecoveryDevice.Name)
							Dim ExchangerToFlash As HeatExchange.Stream.Exchanger.AHRExchanger = Nothing
							If CorrespodingColdstream IsNot Nothing Then

								' The exchanger is located by the device name inside the stream's
								' exchanger collection.
								If CorrespodingColdstream.Exchangers.Contains(HeatRecoveryDevice.Name) Then
									ExchangerToFlash = CorrespodingColdstream.Exchangers.Find(HeatRecoveryDevice.Name).Value
								End If
							End If
							If CorrespodingColdstream.Exchangers.Contains(HeatRecoveryDevice.Name) Then


								' The hot outlet and the duty are read only when the stream holds
								' an exchanger under the device name.
								FlashHotMinimumFinalTemp = CType(ExchangerToFlash.ColdSide.FinalTemperature.Clone, Temperature)
								HROutput = CorrespodingColdstream.GetExchangerEnergy(HeatRecoveryDevice.Name)
							End If


							' Both temperatures and the duty must be valid numbers, and the duty
							' must reach MINIMUM_DUTY_ENERGY.
							If Units.UnitUtil.AreValidNumbers(FlashHotMinimumInitialtemp, FlashHotMinimumFinalTemp, HROutput) And _
							 HROutput >= HeatExchange.PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY Then
								If Units.UnitUtil.AreValidNumbers(FlashHotMinimumInitialtemp, FlashHotMinimumFinalTemp, HROutput) And
								 HROutput >= HeatExchange.PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY Then
									OutputExchanger = New HeatExchange.HeatExchanger.structExchanger(
									 String.Concat(ResourcesUtil.GetString(STR_FLASH, LanguageSelection.Current), ResourcesUtil.GetString(STR_BLOWDOWN_FLASH_SUFFIX, LanguageSelection.Current)), HROutput, FlashHotMinimumInitialtemp,
									 FlashHotMinimumFinalTemp, HeatRecoveryDevice.StreamName, StreamType.enumStreamType.UtilityWasteHeat, IsProposed, HeatRecoveryDevice.Name)
									OutputExchanger.ExchangerName = HeatRecoveryDevice.Name
									OutputExchanger.ColdInitialTemperature = ActualEnergies2.SupplyTemperatureColdStream
									OutputExchanger.ColdFinalTemperature = ActualEnergies2.CalculatedTargetTemperatureColdStream
									OutputExchanger.IsExtractedExchanger = True
									' Unlike the unrecovered-flash case, this record counts as
									' matched to its stream.
									OutputExchanger.IsUnmatchedStream = False
									OutputExchanger.ColdFluidType = StreamType.enumStreamType.UtilityWasteHeat
									OutputExchanger.IsInfoComplete = True
									OutputExchanger.IsProposed = IsProposed
									Exchangers.Add(OutputExchanger)
								End If
							End If

						End If
					End If

				End If

			Next

		End Sub
		''' <summary>
		''' Models the steam each deaerator takes in as a hot-utility record on its feed-water
		''' stream. Its duty comes from the steam that is not recovered.
		''' </summary>
		Private Sub GenerateDeaeratorExchangers(ByVal Room As Boilerroom_System.Boilerroom, _
		 ByVal Exchangers As GalviNor.Integration.Framework.HeatExchange.HeatExchanger.ExchangerList, _
		  ByVal IsProposed As Boolean)
			Dim DeaeratorExchangerInitialtemperature As Units.Temperature = New Units.Temperature(0, Units.Temperature.Unit.Celsius)
			Dim DeaeratorExchangerFinalTemperature As Units.Temperature = New Units.Temperature(0, Units.Temperature.Unit.Celsius)
			Dim DeaeratorExchangerHROutput As Units.HeatLoad = New Units.HeatLoad(0, Units.HeatLoad.Unit.KiloWatt)
			Dim DeaeratorExchangerTotalSteam As Decimal = 0
			Dim DeaeratorHROutput As Decimal = 0
			Dim SteamFlashed As Decimal = 0
			Dim Concerned_Boiler As Boiler_System.IBoiler = Nothing
			Dim IndexMin As Integer = -1
			Dim OutputExchanger As HeatExchange.HeatExchanger.structExchanger

			Dim CorrespondingColdStream As HeatExchange.Stream.HeatRecoveryStream = Nothing
			For Each deaerator As Deaerator_System.IDeaerator In Room.Deaerators
				Concerned_Boiler = Nothing 'The boiler fromwhich steam comes from
				IndexMin = -1
				' The first boiler whose DeaeratorName equals this deaerator's name supplies the
				' steam temperature, and any later match is ignored.
				For Each boiler As boiler_System.IBoiler In room.Boilers
					If boiler.DeaeratorName = deaerator.Name Then
						Concerned_Boiler = boiler
						Exit For
					End If
				Next
				If Concerned_Boiler IsNot Nothing Then
					DeaeratorExchangerInitialtemperature = New Temperature(Concerned_Boiler.SteamTemperature())
				Else
					' When no boiler feeds this deaerator, the steam temperature is set to
					' Decimal.MaxValue, the same value this method uses for an unusable duty.
					DeaeratorExchangerInitialtemperature = New Temperature(Decimal.MaxValue)
				End If


				' The feed-water stream is used only to take its stream type for the record.
				CorrespondingColdStream = GetHeatRecoveryStream(deaerator.FeedWaterName, IsProposed)

				' The hot side ends at the deaerator's own temperature.
				DeaeratorExchangerFinalTemperature = New Temperature(deaerator.Temperature)

				' Total and recovered steam are both read in metric tons per hour.
				DeaeratorExchangerTotalSteam = Room.DeaeratorTotalSteamUsed(deaerator, IsProposed).Value(SteamProduction.Unit.MetricTonPerHour)
				DeaeratorHROutput = Room.DeaeratorRecoveredSteam(deaerator, Nothing).Value(SteamProduction.Unit.MetricTonPerHour)
				' A total that is not below Decimal.MaxValue is treated as zero steam.
				If Not (DeaeratorExchangerTotalSteam < Decimal.MaxValue) Then
					DeaeratorExchangerTotalSteam = 0
				End If
				' Dividing by 3.6 turns t/h into kg/s. For example, a total of 5.4 t/h with 1.8
				' t/h recovered gives 1 kg/s.
				SteamFlashed = CDec((DeaeratorExchangerTotalSteam - DeaeratorHROutput) / 3.6)


				Dim Psat As Decimal = 0
				' The saturation pressure is taken just below the steam temperature, and steam
				' hotter than 374 °C is capped at 374 °C.
				If DeaeratorExchangerInitialtemperature.Value(Temperature.Unit.Celsius) > 374 Then
					Psat = SteamProp.SaturationPressure(374D)
				Else
					Psat = SteamProp.SaturationPressure(CDec(DeaeratorExchangerInitialtemperature.Value(Temperature.Unit.Celsius) - 0.0001))
				End If
				If UnitUtil.IsValidNumber(DeaeratorExchangerInitialtemperature) Then
					' The duty is the flashed kg/s times 2257, in kW, so 1 kg/s gives 2257 kW. An
					' invalid steam temperature makes the duty Decimal.MaxValue instead.
					DeaeratorExchangerHROutput = New Units.HeatLoad(SteamFlashed * 2257, Units.HeatLoad.Unit.KiloWatt)
				Else
					DeaeratorExchangerHROutput = New Units.HeatLoad(Decimal.MaxValue)
				End If
				' The steam temperature, deaerator temperature and duty must be valid numbers, and
				' the duty must reach MINIMUM_DUTY_ENERGY.
				If Units.UnitUtil.AreValidNumbers(DeaeratorExchangerInitialtemperature, DeaeratorExchangerFinalTemperature, DeaeratorExchangerHROutput) And _
				  DeaeratorExchangerHROutput >= HeatExchange.PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY Then
					If IndexMin > -1 Then
						OutputExchanger = New HeatExchange.HeatExchanger.structExchanger(StreamType.StreamTypeToString(StreamType.enumStreamType.HotUtility), DeaeratorExchangerHROutput, _
						  DeaeratorExchangerInitialtemperature, _
						   DeaeratorExchangerFinalTemperature, deaerator.FeedWaterName, StreamType.enumStreamType.HotUtility, IsProposed, deaerator.Name)
					Else
						OutputExchanger = New HeatExchange.HeatExchanger.structExchanger(StreamType.StreamTypeToString(StreamType.enumStreamType.HotUtility), DeaeratorExchangerHROutput, _
						DeaeratorExchangerInitialtemperature, _
						 DeaeratorExchangerFinalTemperature, deaerator.FeedWaterName, StreamType.enumStreamType.HotUtility, IsProposed, deaerator.Name)
					End If

					OutputExchanger.ExchangerName = deaerator.Name
					' The hot stream is given the localized steam name, while the record itself
					' keeps the deaerator's name.
					OutputExchanger.HotStreamName = ResourcesUtil.GetString(STR_STEAM, LanguageSelection.Current)
					If CorrespondingColdStream IsNot Nothing Then
						OutputExchanger.ColdFluidType = CorrespondingColdStream.StreamType
					End If
					' The cold side runs from the room's deaerator inlet temperature up to the
					' deaerator temperature.
					OutputExchanger.ColdInitialTemperature = Room.DeaeratorInletTemperature(deaerator, IsProposed).Value(Temperature.Unit.Celsius)
					OutputExchanger.ColdFinalTemperature = DeaeratorExchangerFinalTemperature.Value(Temperature.Unit.Celsius)
					OutputExchanger.ColdFluidType = StreamType.enumStreamType.BoilerFeedWater
					OutputExchanger.IsExtractedExchanger = True
					OutputExchanger.IsInfoComplete = True
					OutputExchanger.IsProposed = IsProposed
					Exchangers.Add(OutputExchanger)
				End If

			Next


		End Sub


#End Region

	End Class


End Namespace
