' Computes how much heat a desuperheater in this refrigeration room recovers from hot refrigerant
' gas into its heat-recovery stream, and caches the result per equipment name.
' DesuperheaterCalculus first looks in marrCache under a hash built from the room, the main
' controller's general information and the stream collection. On a miss it gathers the stream's
' temperatures, flow and specific heat, plus the compressors and desuperheaters linked to this
' one, and takes the refrigerant-side totals from CalculateSuperheatGroup. A two-pass loop finds
' the stream's maximum reachable outlet and the heat exchanged, and refrigerant enthalpies then
' give the gas outlet state. Results are stored on the desuperheater and cached only on the full
' path; early exits and exceptions return an empty DesuperheaterResults.
Option Strict On
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Util.Collections
Imports RT = GalviNor.Integration.LanguageResources.ResourcesText

Namespace Refrigeration
Partial Public Class RefrigerationRoom
	Inherits AEquipmentRoom

#Region "Members"

#End Region

#Region "Methods"

	Private Function DesuperheaterCalculus(ByVal Name As String) As DesuperheaterResults
		Dim hashCode As Integer = GetHashCode()
		If (mRefrigerationController IsNot Nothing) Then
			hashCode = hashCode Xor mRefrigerationController.MainController.GeneralInformations.GetHashCode
		End If

		If (mcolStreams IsNot Nothing) Then
			hashCode = hashCode Xor mcolStreams.GetHashCode
		End If

		Dim cachedObject As Object = marrCache.GetValue(FUNCTION_NAME_DESUPERHEATER, Name, hashCode)
		' TypeOf on Nothing is False, so a missing cache entry falls through to a full
		' calculation.
		If TypeOf (cachedObject) Is DesuperheaterResults Then
			Dim objectResult As DesuperheaterResults = DirectCast(cachedObject, DesuperheaterResults)
			If (objectResult IsNot Nothing) Then
				Return objectResult
			End If
		End If

		' An unknown name gives Nothing here and ends at the final Else with an empty result.
		Dim objtDesuper As Desuperheater = CType(marrEquipments.Find(Name), Desuperheater)
		Dim objDesupResult As New DesuperheaterResults
		If Not objtDesuper Is Nothing Then
			Try
				If Not (objtDesuper.DesuperheaterResults Is Nothing) Then objDesupResult = objtDesuper.DesuperheaterResults
				objDesupResult.P2_min = Decimal.MaxValue
				objDesupResult.EnergyAvailableFromRefrigerant = New HeatLoad(Decimal.MaxValue)
				objDesupResult.EnergyCondensingTemperature = New HeatLoad(Decimal.MaxValue)
				objDesupResult.Mass_flow_desuperheater = Decimal.MaxValue
				' Initialize variables to default values
				Dim bolCompExist As Boolean = False
				Dim bolCondExist As Boolean = False
				Dim bStreamExist As Boolean = False
				Dim bStreamValid As Boolean = False
				Dim Tinh As Decimal = 0, Energy_condensing_desuperheater As Decimal = 0, hin As Decimal = 0, hin1 As Decimal = 0, hin2 As Decimal = 0, Qdes_superheat_gas As Decimal = 0
				Dim Qsuperheat_Remaining_available As Decimal = 0, hout_Cond As Decimal = 0, Energy_available As Decimal = 0, Desuperheating_QRecovery As Decimal = 0, Delta_Cond As Decimal = 0
				Dim TinStream As Decimal = 0, ToutStream As Decimal = 0, mass_Stream As Decimal = 0, Cp_Stream As Decimal = 0, Q_max_Tout_Stream As Decimal = 0, Diference_Enthalpy As Decimal = 0, mass_Flow As Decimal = 0, DeltaHX As Decimal = 0
				Dim homax As Decimal = 0, TIn_DesupSource As Decimal = 0, Delta_H_DS As Decimal = 0, Q_Desuperheating As Decimal = 0
				Dim Qcond_totale As Decimal = 0, hout_DS As Decimal = 0, hin_DesupHrecovery As Decimal = 0, hout_DesupHrecovery As Decimal = 0, hex_total As Decimal = 0, TemperatureMax As Decimal = 0
				Dim objStream As Stream.HeatRecoveryStream = Nothing
				Dim colCompressorName As New List(Of String)
				Dim colDesupName As New List(Of String)
				' Starts with Decimal.MaxValue sentinels; it is replaced by
				' CalculateSuperheatGroup only when marrEquipments exists.
				Dim CalculSuperheatGroup As New structCalculateSuperheatGroup(Decimal.MaxValue)


				' Invalid inputs return an empty result that is neither stored on the
				' desuperheater nor cached.
				If Not objtDesuper.AreInputValid Then
					Return New DesuperheaterResults
				End If


				'Le depart de tus les variables
				objDesupResult = New DesuperheaterResults
				objDesupResult.P2_min = 999999999L
				' Approach temperature in °C; the stream outlet is kept at least this far below
				' the gas inlet, and the stream inlet is compared against saturation minus this
				' value.
				DeltaHX = objtDesuper.DeltaTHX.Value(DeltaTemperature.Unit.Celsius)
				objDesupResult.RefrigerantType = Me.RefrigerantUsed(objtDesuper)

				If Not marrEquipments Is Nothing Then
					If Not mcolStreams Is Nothing Then
						If mcolStreams.Contains(objtDesuper.StreamName) Then
							objStream = mcolStreams.Find(objtDesuper.StreamName)
							If Not objStream Is Nothing Then
								bStreamExist = True
								' The exchanger node for this desuperheater in the stream's chain
								' supplies the stream temperature entering it and the cold-side
								' target outlet.
								Dim objExchanger As GalviNor.Util.Collections.LinkedListNode(Of Exchanger.AHRExchanger) = objStream.Exchangers.Find(objtDesuper.Name)
								If Not objExchanger Is Nothing Then
									objDesupResult.TinStream = objStream.GetExchangerTin(objExchanger.Value).Value(Temperature.Unit.Celsius)
									ToutStream = objExchanger.Value.ColdSide.FinalTemperature.Value(Temperature.Unit.Celsius)
								End If
								mass_Stream = objStream.FlowRate.Value(MassFlow.Unit.KiloPerSecond)
								Cp_Stream = objStream.Substance.Cp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
								' VB's And evaluates both operands. The stream counts as valid
								' only if its final temperature, flow and Cp are valid numbers,
								' the inlet is valid, the final temperature (rounded to 3
								' decimals) is not below this exchanger's inlet, and every earlier
								' exchanger is valid.
								If UnitUtil.AreValidNumbers(objStream.FinalTemperature, objStream.FlowRate, objStream.Substance.Cp) And UtilModule.IsValidNumber(objDesupResult.TinStream) Then
									If Math.Round(objStream.FinalTemperature.Value(Temperature.Unit.Celsius), 3) >= Math.Round(objDesupResult.TinStream, 3) And objStream.AllPreviousExchangersValid(objtDesuper.Name) Then
										bStreamValid = True
									End If
								End If
							End If
						End If
					End If
					' Compressors whose DesuperheaterName is this desuperheater feed it; a single
					' invalid one aborts the whole calculation with an empty, uncached result.
					For Each objComp As Compressor In marrEquipments.Filter(AddressOf Compressor.IsCompressor)
						If objComp.DesuperheaterName = objtDesuper.Name Then
							If Not objComp.IsValid Then
								Return New DesuperheaterResults
							Else
								colCompressorName.Add(objComp.Name)
								bolCompExist = True
							End If
						End If
					Next
					If objDesupResult.CanLookForDesuperheatersLink Then
						' Desuperheaters whose CondenserName names this one are also feeders. Each
						' one's CanLookForDesuperheatersLink flag is cleared while it is examined
						' and restored afterwards, including on the early return that marks this
						' desuperheater invalid.
						For Each objDesup As Desuperheater In marrEquipments.Filter(AddressOf Desuperheater.IsDesuperheater)
							objDesup.CanLookForDesuperheatersLink = False
							If objDesup.CondenserName = objtDesuper.Name Then
								If Not objDesup.IsValid Then
									objtDesuper.IsValid = False
									objDesup.CanLookForDesuperheatersLink = True
									Return New DesuperheaterResults
								Else
									colDesupName.Add(objDesup.Name)
									bolCondExist = True
								End If
							End If
							objDesup.CanLookForDesuperheatersLink = True
						Next
					End If
					' Refrigerant-side totals for all collected feeders: gas inlet temperature,
					' available superheat energy, saturation temperature and pressure, saturated
					' gas and liquid enthalpies, condensing energy and mass flow.
					CalculSuperheatGroup = CalculateSuperheatGroup(colCompressorName, colDesupName)
					objDesupResult.Tin = CalculSuperheatGroup.Tin
					objDesupResult.EnergyAvailableFromRefrigerant = New HeatLoad(CalculSuperheatGroup.EnergyAvailableFromRefrigerant, HeatLoad.Unit.KiloWatt)  'Q_Gas_Superheat       SUBROUTINE Superheat/Desuperheater
					objDesupResult.T2_SatRC = New Temperature(CalculSuperheatGroup.T2SatRC, Temperature.Unit.Celsius)
					objDesupResult.P2_min = CalculSuperheatGroup.P2Min
					hout_Cond = CalculSuperheatGroup.H2GasSat  ' hout computation compressor
					homax = CalculSuperheatGroup.H2LiqSat    ' homax computation compressor
					objDesupResult.EnergyCondensingTemperature = New HeatLoad(CalculSuperheatGroup.EnergyCondensingTemperature, HeatLoad.Unit.KiloWatt)
					objDesupResult.Mass_flow_desuperheater = CalculSuperheatGroup.MassFlowDesuperheater
				End If ' end If Not marrEquipments Is Nothing

				If bolCompExist = True Or bolCondExist = True Then
					' A missing or invalid stream still gets usable numbers: inlet 10, outlet 40,
					' flow 10000 and Cp 4.18D replace invalid values, and DeltaHX falls back to 0.
					' These only drive the pass-0 maximum-temperature estimate, because the loop
					' exits after pass 0 in this case.
					If bStreamExist = False Or bStreamValid = False Then
						If UtilModule.IsValidNumber(objDesupResult.TinStream) = False Then
							objDesupResult.TinStream = 10
						End If
						If UtilModule.IsValidNumber(ToutStream) = False Then
							ToutStream = 40
						End If
						If UtilModule.IsValidNumber(mass_Stream) = False Then
							mass_Stream = 10000
						End If
						If UtilModule.IsValidNumber(Cp_Stream) = False Then
							Cp_Stream = 4.18D
						End If
						If UtilModule.IsValidNumber(DeltaHX) = False Then
							DeltaHX = objtDesuper.DeltaTHX.Value(DeltaTemperature.Unit.Celsius)
						End If
						If UtilModule.IsValidNumber(DeltaHX) = False Then
							DeltaHX = 0
						End If
					End If
					For i = 0 To 1
						Dim Q_recup_eau As Decimal = objDesupResult.EnergyAvailableFromRefrigerant.Value(HeatLoad.Unit.KiloWatt)
						Dim ToutStreamCalc As Decimal

						If i = 0 Then
							ToutStreamCalc = 500 'pour le calcul Gas
						Else
							If ToutStream < objDesupResult.TinStream Then ToutStream = objDesupResult.TinStream
							ToutStreamCalc = ToutStream
						End If
						objDesupResult.ToutStream = ToutStreamCalc
						' Example: gas Tin 80 and DeltaHX 5 cap the stream outlet at 75.
						If ToutStreamCalc > objDesupResult.Tin - DeltaHX Then objDesupResult.ToutStream = objDesupResult.Tin - DeltaHX

						' The most heat the stream can absorb up to the chosen outlet. Example: 2
						' kg/s × 4.18 × (75 − 30) = 376.2 kW.
						Q_max_Tout_Stream = mass_Stream * Cp_Stream * (objDesupResult.ToutStream - objDesupResult.TinStream)
						' A stream entering below saturation minus approach can also take
						' condensing heat, capped by EnergyCondensingTemperature. Example: T2sat
						' 40, DeltaHX 5, inlet 30 gives 2 × 4.18 × 5 = 41.8 kW.
						If objDesupResult.TinStream < objDesupResult.T2_SatRC.Value(Temperature.Unit.Celsius) - DeltaHX Then
							objDesupResult.Energy_condensing_desuperheater = mass_Stream * Cp_Stream * (objDesupResult.T2_SatRC.Value(Temperature.Unit.Celsius) - DeltaHX - objDesupResult.TinStream)
							objDesupResult.Energy_condensing_desuperheater = Math.Min(objDesupResult.EnergyCondensingTemperature.Value(HeatLoad.Unit.KiloWatt), objDesupResult.Energy_condensing_desuperheater)
						Else
							objDesupResult.Energy_condensing_desuperheater = 0
							' compute temp recup-eau
							'Milieu of computation TempRecup_Eau
							If UtilModule.IsValidDenominator(objDesupResult.Tin - objDesupResult.T2_SatRC.Value(Temperature.Unit.Celsius)) = True Then
								' Otherwise only part of the superheat is usable, scaled linearly
								' from Tin down to the stream inlet plus approach. Example: Tin
								' 80, T2sat 40, inlet 40, DeltaHX 5 give (80 − 45) / 40 = 0.875 of
								' the available energy.
								Q_recup_eau = (objDesupResult.EnergyAvailableFromRefrigerant.Value(HeatLoad.Unit.KiloWatt) * (objDesupResult.Tin - (objDesupResult.TinStream + DeltaHX))) / (objDesupResult.Tin - objDesupResult.T2_SatRC.Value(Temperature.Unit.Celsius))
							End If
						End If

						Qcond_totale = Q_recup_eau + objDesupResult.Energy_condensing_desuperheater
						' When the stream could absorb more than the refrigerant gives, its outlet
						' is recomputed from the refrigerant total. Otherwise the stream limits
						' the exchange, and the condensing share is trimmed to whatever the stream
						' capacity leaves beyond the superheat.
						If Q_max_Tout_Stream > Qcond_totale Then
							objDesupResult.ToutStream = (Qcond_totale / (mass_Stream * Cp_Stream)) + objDesupResult.TinStream
						Else
							If Q_max_Tout_Stream <= Qcond_totale Then
								If Q_max_Tout_Stream <= objDesupResult.EnergyAvailableFromRefrigerant.Value(HeatLoad.Unit.KiloWatt) Then
									objDesupResult.Energy_condensing_desuperheater = 0
								Else
									If (Q_max_Tout_Stream > objDesupResult.EnergyAvailableFromRefrigerant.Value(HeatLoad.Unit.KiloWatt)) And (objDesupResult.Energy_condensing_desuperheater > 0) Then
										Diference_Enthalpy = Q_max_Tout_Stream - objDesupResult.EnergyAvailableFromRefrigerant.Value(HeatLoad.Unit.KiloWatt)
										If Diference_Enthalpy <= objDesupResult.Energy_condensing_desuperheater Then
											objDesupResult.Energy_condensing_desuperheater = Diference_Enthalpy
										End If
									End If
								End If
							End If
						End If

						' Pass 0 records TemperatureMax. If the requested outlet exceeds it, or
						' the stream is missing or invalid, the loop stops and the pass-0 figures
						' stand.
						If i = 0 Then
							objDesupResult.TemperatureMax = objDesupResult.ToutStream
							If ToutStream > objDesupResult.TemperatureMax Then
								Exit For 'answer No by saying No desuperheating
							Else
								If bStreamExist = False Or bStreamValid = False Then
									Exit For
								End If
							End If
						End If
					Next
					' The recovered heat is the smaller of the stream capacity and the refrigerant
					' total from the last pass run.
					Q_Desuperheating = Math.Min(Q_max_Tout_Stream, Qcond_totale)  'temporary variable Q_Desuperheating_Calculated

					'to be verify to avoid trycatch divide by 0 message
					If UnitUtil.IsValidNumber(objDesupResult.EnergyAvailableFromRefrigerant) And UnitUtil.IsValidNumber(objDesupResult.EnergyCondensingTemperature) Then
						If UtilModule.IsValidDenominator(objDesupResult.EnergyAvailableFromRefrigerant.Value(HeatLoad.Unit.KiloWatt) + objDesupResult.EnergyCondensingTemperature.Value(HeatLoad.Unit.KiloWatt)) Then
							hex_total = (Q_Desuperheating / (objDesupResult.EnergyAvailableFromRefrigerant.Value(HeatLoad.Unit.KiloWatt) + objDesupResult.EnergyCondensingTemperature.Value(HeatLoad.Unit.KiloWatt))) * 100
						End If
					End If

					hin = RefrigerantProperties.Calculate(objDesupResult.RefrigerantType, Gas.KnownProperties.PressureTemperature, objDesupResult.P2_min, objDesupResult.Tin, Gas.ThermoDynamicProperty.Enthalpy)

					' Without a stream, nothing is recovered, whatever the loop produced.
					If bStreamExist = False Then
						Q_Desuperheating = 0
						hex_total = 0
						objDesupResult.Energy_condensing_desuperheater = 0
					End If

					If Q_Desuperheating <= objDesupResult.EnergyAvailableFromRefrigerant.Value(HeatLoad.Unit.KiloWatt) Then

						' The outlet enthalpy drops by Q/m. Example: 450 − 40 / 0.5 = 370 kJ/kg. A
						' zero Mass_flow_desuperheater raises DivideByZeroException, which the
						' Catch turns into an invalid desuperheater.
						hout_DS = hin - (Q_Desuperheating / objDesupResult.Mass_flow_desuperheater)
						objDesupResult.Desuperheating_QRecovery = Q_Desuperheating
						objDesupResult.Tout = RefrigerantProperties.Calculate(objDesupResult.RefrigerantType, Gas.KnownProperties.PressureEnthalpy, objDesupResult.P2_min, hout_DS, Gas.ThermoDynamicProperty.Temperature)
					Else
						' When recovery exceeds the available superheat, the gas leaves at
						' saturation and all superheat is counted as recovered.
						objDesupResult.Tout = objDesupResult.T2_SatRC.Value(Temperature.Unit.Celsius)
						objDesupResult.Desuperheating_QRecovery = objDesupResult.EnergyAvailableFromRefrigerant.Value(HeatLoad.Unit.KiloWatt)
					End If

					objDesupResult.Energy = New HeatLoad(Q_Desuperheating, HeatLoad.Unit.KiloWatt)
					objDesupResult.Qsuperheat_Remaining_available = New HeatLoad(objDesupResult.EnergyAvailableFromRefrigerant.Value(HeatLoad.Unit.KiloWatt) - Q_Desuperheating, HeatLoad.Unit.KiloWatt)
					' Recovery beyond the superheat is taken from the condensing energy. Example:
					' available 100, recovered 130 and condensing 250 give a remaining condensing
					' energy of 220, with remaining superheat clamped to 0.
					If objDesupResult.Qsuperheat_Remaining_available.Value(HeatLoad.Unit.KiloWatt) <= 0 Then
						objDesupResult.EnergyRemainingCondensingDesup = New HeatLoad(objDesupResult.EnergyCondensingTemperature.Value(HeatLoad.Unit.KiloWatt) + objDesupResult.Qsuperheat_Remaining_available.Value(HeatLoad.Unit.KiloWatt), HeatLoad.Unit.KiloWatt)
						objDesupResult.Qsuperheat_Remaining_available = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
					Else
						objDesupResult.EnergyRemainingCondensingDesup = New HeatLoad(objDesupResult.EnergyCondensingTemperature.Value(HeatLoad.Unit.KiloWatt), HeatLoad.Unit.KiloWatt)
					End If


					'Autre cas possible
					objDesupResult.Mass_flow_condensing_desuperheater = New MassFlow(objDesupResult.Energy_condensing_desuperheater / (hout_Cond - homax), MassFlow.Unit.KiloPerSecond) 'the mass flow in kg/s
					' The condensed flow is the condensing energy divided by the gas-to-liquid
					' saturation enthalpy difference; the rest of the flow remains gas.
					objDesupResult.Mass_Flow_Remaining = objDesupResult.Mass_flow_desuperheater - objDesupResult.Mass_flow_condensing_desuperheater.Value(MassFlow.Unit.KiloPerSecond)

					If bStreamExist = True Then
						' The stream temperature lies below the outlet by the full superheat
						' energy divided by m·Cp.
						objDesupResult.TIntermediate = objDesupResult.ToutStream - (objDesupResult.EnergyAvailableFromRefrigerant.Value(HeatLoad.Unit.KiloWatt) / (mass_Stream * Cp_Stream))
					End If

					'compute Cp1 using H1 et  H2
					Dim h1 As Decimal = RefrigerantProperties.Calculate(objDesupResult.RefrigerantType, Gas.KnownProperties.PressureTemperature, objDesupResult.P2_min, objDesupResult.Tin, Gas.ThermoDynamicProperty.Enthalpy)
					Dim h2 As Decimal = RefrigerantProperties.Calculate(objDesupResult.RefrigerantType, Gas.KnownProperties.PressureTemperature, objDesupResult.P2_min, objDesupResult.Tout, Gas.ThermoDynamicProperty.Enthalpy)

					' Cp1 is the mean gas specific heat between Tin and Tout, from the enthalpy
					' drop over the temperature drop. Equal temperatures or invalid enthalpies
					' store the MaxValue sentinel.
					If UtilModule.AreValidNumbers(h1, h2, objDesupResult.Tin, objDesupResult.Tout) And UtilModule.IsValidDenominator(objDesupResult.Tin - objDesupResult.Tout) Then
						objDesupResult.Cp1 = New SpecificHeat((h1 - h2) / (objDesupResult.Tin - objDesupResult.Tout), SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
					Else
						objDesupResult.Cp1 = New SpecificHeat(Decimal.MaxValue)
					End If
				Else
					objDesupResult.TemperatureMax = objDesupResult.TinStream
					objDesupResult.Energy = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
					objDesupResult.Tin = Decimal.MaxValue
					objDesupResult.Tout = Decimal.MaxValue
					objDesupResult.Mass_flow_desuperheater = Decimal.MaxValue
				End If

				' Only this path stores results on the desuperheater and in the cache.
				objtDesuper.DesuperheaterResults = objDesupResult
				hashCode = GetHashCode()
				If (mRefrigerationController IsNot Nothing) Then
					hashCode = hashCode Xor mRefrigerationController.MainController.GeneralInformations.GetHashCode
				End If
				If (mcolStreams IsNot Nothing) Then
					hashCode = hashCode Xor mcolStreams.GetHashCode
				End If

				marrCache.SetValue(FUNCTION_NAME_DESUPERHEATER, Name, hashCode, objDesupResult)
				Return objDesupResult
			Catch ex As Exception
				Console.WriteLine(ex.ToString)
				objtDesuper.IsValid = False
				Return New DesuperheaterResults
			End Try
		Else
			Return New DesuperheaterResults
		End If
	End Function

#End Region

End Class
End Namespace
