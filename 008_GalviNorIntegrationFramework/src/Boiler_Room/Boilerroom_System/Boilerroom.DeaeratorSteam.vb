' These methods work out how much steam the boiler room's deaerators use and how much energy that
' represents. The two boiler-based DeaeratorTotalSteamUsed overloads add up the feedwater of the
' boilers whose DeaeratorName matches the deaerator. They pass that total in t/h to the Decimal
' overload. That overload adds the vent loss from CalculateDeaeratorVentFlow, finds the inlet
' water temperature from the heat recovery tunnel, and iterates the heating-steam balance. The
' DeaeratorTotalEnergy and ratio helpers turn utility steam into kilowatts, and failures are
' reported as -1 values rather than thrown.
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.HeatExchange.HX
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.Stream.BoilerStreams
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery.Tunnel

Imports GalviNor.Integration.Framework.Common
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System.BlowdownEnumModule
Imports GalviNor.Integration.Framework.Controller
Imports GalviNor.Integration.Framework.BaseFramework
Namespace Boiler_Room.Boilerroom_System
	Partial Public Class Boilerroom
		Inherits BaseEquipmentRoom

#Region "Deaerator"

#Region "Energy Recovery"

		''' <summary>
		''' This sums the feedwater of every boiler tied to this deaerator by name, using
		''' ModifiedProduction for special-case boilers. It passes the total to the flow overload,
		''' which adds the vent flow.
		''' </summary>
		Public Overloads Function DeaeratorTotalSteamUsed(ByVal Deaerator As IDeaerator, ByVal IsProposed As Boolean, ByVal ModifiedProduction As SteamProduction) As SteamProduction
			If Deaerator Is Nothing Then Return New SteamProduction(-1)
			If Not Deaerator.IsValid Then Return New SteamProduction(-1)
			Dim dblDeaeratorFlowRate As Decimal = -1.0
			Dim NumOfBoilersFeeding As Integer = 0
			Try
				Dim dblSteamFlowingThroughDeaerator As Decimal = 0.0
				Dim dblFlashSteamFromBoiler As Decimal = 0.0

				If Deaerator Is Nothing Then Return New SteamProduction(-1)
				For Each myBoiler In Me.marrBoilers
					' Any invalid boiler in the room aborts the whole sum with -1, even one that
					' feeds a different deaerator.
					If Not myBoiler.IsValid Then Return New SteamProduction(-1)
					If myBoiler.DeaeratorName.Equals(Deaerator.Name) Then
						' A special-case boiler with a supplied production converts steam back to
						' feedwater by dividing by the non-blowdown fraction, e.g. 10 t/h at 5 %
						' blowdown gives 10 / 0.95 = 10.53 t/h.
						If myBoiler.IsSpecialCase And Not ModifiedProduction Is Nothing Then
							If UtilModule.IsValidDenominator(1.0 - myBoiler.BlowdownRate / 100) Then
								dblSteamFlowingThroughDeaerator = dblSteamFlowingThroughDeaerator + ModifiedProduction.Value(SteamProduction.Unit.MetricTonPerHour) / (1.0 - myBoiler.BlowdownRate / 100)
							Else
								' At 100 % blowdown the denominator would be zero, so 100.001
								' keeps it slightly above zero instead.
								dblSteamFlowingThroughDeaerator = dblSteamFlowingThroughDeaerator + ModifiedProduction.Value(SteamProduction.Unit.MetricTonPerHour) / (1.0 - myBoiler.BlowdownRate / 100.001)
							End If
						Else
							dblSteamFlowingThroughDeaerator = dblSteamFlowingThroughDeaerator + CType(myBoiler.BoilerAdjustedFeedWaterFlow, MassFlow).Value(MassFlow.Unit.MetricTonPerHour)
						End If
					End If
				Next

				' With no matching boilers the flow overload is skipped and zero steam at 2257
				' kJ/kg is returned.
				If dblSteamFlowingThroughDeaerator = 0.0 Then
					Return New SteamProduction(0.0, 2257, SteamProduction.Unit.MetricTonPerHour)
				End If

				Return New SteamProduction(Me.DeaeratorTotalSteamUsed(Deaerator, IsProposed, dblSteamFlowingThroughDeaerator))
			Catch ex As System.Exception
				ExceptionAppend(ex)
				Return New SteamProduction(-1)
			End Try
		End Function ' DeaeratorTotalSteamUsed
		''' <summary>
		''' Same summation as the overload above, except that special-case boilers always use their
		''' own SteamProduced instead of a caller-supplied production.
		''' </summary>
		Public Overloads Function DeaeratorTotalSteamUsed(ByVal Deaerator As IDeaerator, ByVal IsProposed As Boolean) As SteamProduction
			If Deaerator Is Nothing Then Return New SteamProduction(-1)
			If Not Deaerator.IsValid Then Return New SteamProduction(-1)
			Dim dblDeaeratorFlowRate As Decimal = -1.0
			Dim NumOfBoilersFeeding As Integer = 0
			Dim dblFlashFlow As Decimal = 0.0
			Try
				Dim dblSteamFlowingThroughDeaerator As Decimal = 0.0
				Dim dblFlashSteamFromBoiler As Decimal = 0.0

				If Deaerator Is Nothing Then Return New SteamProduction(-1)
				For Each myBoiler In Me.marrBoilers
					If Not myBoiler.IsValid Then Return New SteamProduction(-1)
					If myBoiler.DeaeratorName.Equals(Deaerator.Name) Then
						If myBoiler.IsSpecialCase Then
							If UtilModule.IsValidDenominator(1.0 - myBoiler.BlowdownRate / 100) Then
								dblSteamFlowingThroughDeaerator = dblSteamFlowingThroughDeaerator + myBoiler.SteamProduced.Value(SteamProduction.Unit.MetricTonPerHour) / (1.0 - myBoiler.BlowdownRate / 100)
							Else
								dblSteamFlowingThroughDeaerator = dblSteamFlowingThroughDeaerator + myBoiler.SteamProduced.Value(SteamProduction.Unit.MetricTonPerHour) / (1.0 - myBoiler.BlowdownRate / 100.001)
							End If
						Else
							dblSteamFlowingThroughDeaerator = dblSteamFlowingThroughDeaerator + CType(myBoiler.BoilerAdjustedFeedWaterFlow, MassFlow).Value(MassFlow.Unit.MetricTonPerHour)
						End If

					End If
				Next

				' A zero total short-circuits to zero steam instead of running the iterative
				' balance on an empty flow.
				If dblSteamFlowingThroughDeaerator = 0.0 Then
					Return New SteamProduction(0.0, 2257, SteamProduction.Unit.MetricTonPerHour)
				End If
				Return New SteamProduction(Me.DeaeratorTotalSteamUsed(Deaerator, IsProposed, dblSteamFlowingThroughDeaerator))
			Catch ex As System.Exception
				ExceptionAppend(ex)
				Return New SteamProduction(-1)
			End Try
		End Function ' DeaeratorTotalSteamUsed
		''' <summary>
		''' Calculates the venting flow from the deaerator
		''' </summary>
		''' <param name="deaerator">The deaerator for which the vent flow is calculated</param>
		''' <param name="Flow">The flow rate of the feedwater before the energy recovery of the deaerator</param>
		''' <returns>The calculated vent flow or the default vent flow based on the flow rate
		''' when the calculation conditions are not met</returns>
		''' <remarks>The flow should be the original feedwater flow rate which is defined as the
		''' by the fraction of the feedwater produced by the boiler (by its blowdown rate) minus the 
		''' returning condensate and make up.</remarks>
		Public Function CalculateDeaeratorVentFlow(ByVal deaerator As IDeaerator, ByVal Flow As MassFlow) As SteamProduction
			If deaerator Is Nothing Then Return New SteamProduction(-1)
			Dim dblFlashFlow As Decimal = 0.0
			Dim bIsOrificeCalculated As Boolean = False
			Dim dblOrificeBeta As Decimal
			Dim dblOrificePressure As Decimal
			Dim dblFlowCoefficient As Decimal
			Dim dblTotalFrictionFactor As Decimal
			Dim dblLengthCorrectionParameter As Decimal
			' Starts at 1.0 so that, if its guard below fails, Log10 gives 0 and the flow-rate
			' parameter falls back to its constant 0.515885249.
			Dim dblPipeVentDimetreCorrelationParametre As Decimal = 1.0
			Dim dblPipeVentFlowRateDimetreCorrelationParametre As Decimal
			Dim dblPipeLossExponentConstant As Decimal
			Dim dblPressureInfluenceCoefficient As Decimal
			Dim dblPressureTemperatureTerm As Decimal
			Dim dblPipeRoughness As Decimal
			' From here on, any result other than a fixed rule is built from Decimals that default
			' to 0, so a skipped guarded step leaves that term at zero.
			If Not deaerator.IsValid Then Return New SteamProduction(-1, 2257, SteamProduction.Unit.MetricTonPerHour)

			If deaerator.VentEstimationMethod = VentFlowEstimation.None Then Return New SteamProduction(0.0, 2257, SteamProduction.Unit.MetricTonPerHour)

			' The three rule-based methods size the vent as kilograms of steam per tonne of
			' feedwater and ignore the pipe geometry.
			If deaerator.VentEstimationMethod = VentFlowEstimation.HalfKilo Or deaerator.VentEstimationMethod = VentFlowEstimation.TwoKilo Or deaerator.VentEstimationMethod = VentFlowEstimation.SpecificValue Then
				' Validity is checked in kg/s, but the rate is applied to the flow in t/h.
				If UtilModule.IsValidNumber(Flow.Value(MassFlow.Unit.KiloPerSecond)) Then
					If deaerator.VentEstimationMethod = VentFlowEstimation.HalfKilo Then
						' 20 t/h of feedwater gives 0.5 × 20 = 10 kg/h of vent steam; TwoKilo
						' below would give 40 kg/h.
						Return New SteamProduction(0.5 * Flow.Value(MassFlow.Unit.MetricTonPerHour), 2257, SteamProduction.Unit.KiloPerHour)
					End If
					If deaerator.VentEstimationMethod = VentFlowEstimation.TwoKilo Then
						Return New SteamProduction(2 * Flow.Value(MassFlow.Unit.MetricTonPerHour), 2257, SteamProduction.Unit.KiloPerHour)
					End If

					If deaerator.VentEstimationMethod = VentFlowEstimation.SpecificValue Then
						Return New SteamProduction(deaerator.SpecificValue * Flow.Value(MassFlow.Unit.MetricTonPerHour), 2257, SteamProduction.Unit.KiloPerHour)
					End If
				Else
					Return New SteamProduction(-1, 2257, SteamProduction.Unit.KiloPerHour)
				End If
			Else
				' Any method not handled above, including Orifice, goes through the pipe
				' correlation; only Orifice with a usable nominal diameter gets a beta below 1.
				Dim dblNominaleDiametre As Decimal = ConvertDeaeratorOrificeDiametreToNominalMillimetre(deaerator.VentDiametre)
				'' Calculation of the Vent Flow From the Deaerator
				If deaerator.VentEstimationMethod = VentFlowEstimation.Orifice And UtilModule.IsValidDenominator(dblNominaleDiametre) Then
					bIsOrificeCalculated = True
					' Beta is the orifice-to-pipe ratio of nominal diameters, e.g. a 25 mm orifice
					' on a 50 mm vent gives 0.5.
					dblOrificeBeta = ConvertDeaeratorOrificeDiametreToNominalMillimetre(deaerator.OrificeDiametre) / dblNominaleDiametre
				Else
					dblOrificeBeta = 1.0
				End If
				If UtilModule.IsValidDenominator(deaerator.CalculatePression.Value(Pressure.Unit.bar)) Then
					' Gauge over absolute pressure, e.g. 0.3 barG against 1.31325 bar gives about
					' 0.228.
					dblOrificePressure = deaerator.CalculatePression.Value(Pressure.Unit.barG) / deaerator.CalculatePression.Value(Pressure.Unit.bar)
				End If

				If UtilModule.IsValidDenominator(dblNominaleDiametre ^ 0.33333333333333337) Then
					' The flow coefficient shrinks with the cube root of the nominal diameter.
					dblFlowCoefficient = 0.066 / dblNominaleDiametre ^ 0.33333333333333337
				End If

				' With beta = 1 this denominator is zero, so the friction factor stays 0 and the
				' orifice length correction below is skipped as well.
				If UtilModule.IsValidDenominator((1 - dblOrificeBeta ^ 4) ^ 0.5) Then
					dblTotalFrictionFactor = dblOrificeBeta / (1 - dblOrificeBeta ^ 4) ^ 0.5
				End If

				If bIsOrificeCalculated And UtilModule.IsValidDenominator(dblTotalFrictionFactor ^ 2 * dblOrificeBeta ^ 4) Then
					' Only an actual orifice adds this extra resistance term, computed from beta
					' and the friction factor.
					dblLengthCorrectionParameter = (1 - dblOrificeBeta ^ 2) / (dblTotalFrictionFactor ^ 2 * dblOrificeBeta ^ 4)
				End If


				If UtilModule.IsValidDenominator(dblNominaleDiametre / 1000 + 0.5 + 1 + dblLengthCorrectionParameter) Then
					' As written, only the flow coefficient times the vent length is divided by
					' the diameter in metres; 0.5, 1 and the orifice correction are then added to
					' that quotient.
					dblPipeVentDimetreCorrelationParametre = (dblFlowCoefficient * deaerator.VentLength.Value(Length.Unit.Metre)) / (dblNominaleDiametre / 1000) + 0.5 + 1 + dblLengthCorrectionParameter
				End If

				dblPipeVentFlowRateDimetreCorrelationParametre = 0.272392603 * Math.Log10(dblPipeVentDimetreCorrelationParametre) + 0.515885249

				' Above 10 the exponent is held at 0.718; below that it follows the quadratic fit
				' in the correlation parameter.
				If dblPipeVentDimetreCorrelationParametre > 10 Then
					dblPipeLossExponentConstant = 0.718
				Else
					dblPipeLossExponentConstant = -0.001285344 * dblPipeVentDimetreCorrelationParametre ^ 2 + 0.025368159 * dblPipeVentDimetreCorrelationParametre + 0.59008179
				End If

				If UtilModule.IsValidDenominator(-dblPipeVentFlowRateDimetreCorrelationParametre * dblOrificePressure + 1) Then
					' The pressure ratio enters through this coefficient; if its denominator is
					' unusable the coefficient stays 0 and the vent flow comes out as zero.
					dblPressureInfluenceCoefficient = (1 - dblPipeLossExponentConstant) / (-dblPipeVentFlowRateDimetreCorrelationParametre * dblOrificePressure + 1)
				End If

				If UtilModule.IsValidDenominator(dblPipeVentDimetreCorrelationParametre * deaerator.Temperature.Value(Temperature.Unit.Kelvin) * 0.6206896551724137931034482759D) Then
					' Square root of gauge times absolute pressure over the resistance parameter
					' times the absolute temperature in kelvin, scaled by the fixed factor.
					dblPressureTemperatureTerm = ((deaerator.CalculatePression.Value(Pressure.Unit.barG) * deaerator.CalculatePression.Value(Pressure.Unit.bar)) / (dblPipeVentDimetreCorrelationParametre * deaerator.Temperature.Value(Temperature.Unit.Kelvin) * 0.6206896551724137931034482759D)) ^ 0.5
				End If
				' Multiplying by the reciprocal of the steam volume at 100 °C and 1.01325 bar
				' turns a volume rate into mass; the result is reported below as kg/s.
				dblFlashFlow = 0.3217 * dblPressureInfluenceCoefficient * dblNominaleDiametre ^ 2 * dblPressureTemperatureTerm * (1 / SteamProp.Volume(100, 1.01325)) / 60
			End If

			' Rule-based methods have already returned in kg/h, so only the correlation result, or
			' the zero default, reaches this line.
			Return New SteamProduction(dblFlashFlow, 2257, SteamProduction.Unit.KiloPerSecond)
		End Function
		''' <summary>
		''' This calculates the steam flow to the deaerator when a fraction of the flow does not cross the deaerator 
		''' </summary>
		''' <param name="Deaerator">The deaerator object for which the steam is calculated.</param>
		''' <param name="IsProposed">If the case data should be used to collect information about the deaerator</param>
		''' <param name="dblFlow">The flow rate of the feedwater flow through the deaerator namely without the
		''' fraction of the boiler production which returns to the boiler at saturation conditions.</param>
		''' <returns>The flow rate of steam through a deaerator for which a fraction of the feedwater flow returns
		''' to the boiler at saturation condition.</returns>
		Public Overloads Function DeaeratorTotalSteamUsed(ByVal Deaerator As IDeaerator, ByVal IsProposed As Boolean, ByVal dblFlow As Decimal) As SteamProduction
			If Deaerator Is Nothing Then Return New SteamProduction(-1)
			If Not Deaerator.IsValid Then Return New SteamProduction(-1)
			Dim dblFlashFlow, dblTotalDeaeratorFlow As Decimal
			Dim dblDeaeratorFlowRate As Decimal = -1.0
			Dim NumOfBoilersFeeding As Integer = 0
			Dim dblTemperatureMakeUpAndCondensateEntrance As Decimal
			Dim myFeedwaterStream As FeedwaterStream = Nothing
			Dim myMakeUpStream As MakeUpStream = Nothing
			Dim myCondensateReturnStream As CondensateReturnStream = Nothing
			Dim dblMakeUpTemperature As Decimal = 0
			Dim dblCondensateTemperature As Decimal = 0
			Try
				' The vent loss is computed from the incoming flow and added to it, so the
				' deaerator must heat the feedwater plus the steam it vents.
				dblFlashFlow = Me.CalculateDeaeratorVentFlow(Deaerator, New MassFlow(dblFlow, MassFlow.Unit.MetricTonPerHour)).Value(SteamProduction.Unit.MetricTonPerHour)
				dblFlow = dblFlow + dblFlashFlow
				' The tunnel stream is looked up by the deaerator's FeedWaterName for either the
				' current or the proposed case.
				myFeedwaterStream = Me.mobjController.HeatRecoveryTunnel.GetFeedwaterStream(Deaerator.FeedWaterName, IsProposed)

				If myFeedwaterStream Is Nothing Then
					' Without a feedwater stream, the blended make-up and condensate entrance
					' temperature falls back to a fixed 61 °C.
					dblTemperatureMakeUpAndCondensateEntrance = 61.0
				Else
					' The water enters at the outlet temperature of the cold side of the last
					' exchanger on the feedwater stream.
					dblTemperatureMakeUpAndCondensateEntrance = myFeedwaterStream.Exchangers.Last.Value.ColdSide.FinalTemperature.Value(Temperature.Unit.Celsius)

					' An unusable or non-positive exchanger outlet triggers a rebuild of the
					' temperature from the make-up and condensate streams.
					If Not UtilModule.IsValidNumber(dblTemperatureMakeUpAndCondensateEntrance) Or dblTemperatureMakeUpAndCondensateEntrance <= 0.0 Then
						myMakeUpStream = Me.mobjController.HeatRecoveryTunnel.GetMakeUpStream(IsProposed, "", Deaerator.FeedWaterName)
						' Each of the two streams uses its final temperature when valid, otherwise
						' its initial one.
						If UnitUtil.IsValidNumber(myMakeUpStream.FinalTemperature) Then
							dblMakeUpTemperature = myMakeUpStream.FinalTemperature.Value(Temperature.Unit.Celsius)
						Else
							dblMakeUpTemperature = myMakeUpStream.InitialTemperature.Value(Temperature.Unit.Celsius)
						End If

						myCondensateReturnStream = Me.mobjController.HeatRecoveryTunnel.GetCondensateReturnStream(IsProposed, "", Deaerator.FeedWaterName)
						If UnitUtil.IsValidNumber(myCondensateReturnStream.FinalTemperature) Then
							dblCondensateTemperature = myCondensateReturnStream.FinalTemperature.Value(Temperature.Unit.Celsius)
						Else
							dblCondensateTemperature = myCondensateReturnStream.InitialTemperature.Value(Temperature.Unit.Celsius)
						End If

						If UtilModule.AreValidNumbers(dblCondensateTemperature, dblMakeUpTemperature) And dblCondensateTemperature > 0.0 And dblMakeUpTemperature > 0.0 Then
							' Weighted by make-up percentage, e.g. 30 % make-up at 15 °C and 70 %
							' condensate at 80 °C gives (450 + 5600) / 100 = 60.5 °C.
							dblTemperatureMakeUpAndCondensateEntrance = (myFeedwaterStream.MakeUpPercentage * dblMakeUpTemperature + (100 - myFeedwaterStream.MakeUpPercentage) * dblCondensateTemperature) / 100
						Else
							dblTemperatureMakeUpAndCondensateEntrance = 61.0
						End If
					End If
				End If

				Dim dblDeaeratorSteamUsed, dblPreviousSteam, dblEnthalpie As Decimal
				Dim iLoop As Integer = 0
				dblDeaeratorSteamUsed = 0.0
				dblPreviousSteam = 0.0
				dblEnthalpie = 0.0

				' The enthalpy is zeroed just above, so the divisor used below is always 2257.
				If dblEnthalpie = 0.0 Then dblEnthalpie = 2257.0 'At 101 kPag the saturation temperature is 100 degrees. 	

				' Heating duty per unit of water is the saturated-liquid enthalpy at the deaerator
				' temperature minus that at the entrance temperature.
				Dim dblEnthalpieDifference = Me.SteamProp.EnthalpyLiquidSaturated(Deaerator.Temperature.Value(Temperature.Unit.Celsius)) - SteamProp.EnthalpyLiquidSaturated(dblTemperatureMakeUpAndCondensateEntrance)

				' Flow plus steam stays equal to the starting flow F, so the loop converges to s =
				' k(F − s), i.e. s = kF / (1 + k) with k = difference / 2257; for F = 10 t/h and k
				' = 0.133 that is about 1.17 t/h.
				Do
					iLoop = iLoop + 1
					dblPreviousSteam = dblDeaeratorSteamUsed
					If UtilModule.IsValidDenominator(dblEnthalpie) Then
						dblDeaeratorSteamUsed = dblEnthalpieDifference * dblFlow / dblEnthalpie
					Else
						dblDeaeratorSteamUsed = 0.0
					End If

					dblFlow = dblFlow - dblDeaeratorSteamUsed + dblPreviousSteam

					' The loop stops after at most 20 passes, even if the tenth-decimal match has
					' not been reached.
					If iLoop >= 20 Then Exit Do
				Loop While Not Math.Round(dblDeaeratorSteamUsed, 10).Equals(Math.Round(dblPreviousSteam, 10))

				dblTotalDeaeratorFlow = dblDeaeratorSteamUsed
				' Only the heating steam is returned; the vent loss was added to the heated flow,
				' not to this result.
				Return New SteamProduction(dblTotalDeaeratorFlow, Deaerator.SteamEnthalpie(), SteamProduction.Unit.MetricTonPerHour)
			Catch ex As System.Exception
				ExceptionAppend(ex)
				Return New SteamProduction(-1)
			End Try
		End Function ' DeaeratorTotalSteamUsed

		''' <summary>
		''' Gets the deaerator head load. This means the heat load required to
		''' maintain the temperature of the deaerator BEFORE ENERGY RECOVERY
		''' </summary>
		''' <param name="IsProposed">Determines if the original or proposed
		''' steam production is used.</param>
		''' <returns>The total deaerator heat load of all the deaerator together</returns>
		Public Overloads Function DeaeratorTotalEnergy(ByVal IsProposed As Boolean) As HeatLoad
			Dim dblTotalSteamLoad, dblDeaeratorSteamLoad As Decimal
			dblTotalSteamLoad = 0.0
			dblDeaeratorSteamLoad = 0.0
			' Every deaerator in the room contributes, and one invalid result makes the whole
			' total -1.
			For Each Deaerator In marrDeaerators
				dblDeaeratorSteamLoad = DeaeratorTotalEnergy(Deaerator, IsProposed).Value(HeatLoad.Unit.KiloWatt)
				If Not UtilModule.IsValidNumber(dblDeaeratorSteamLoad) Then Return New HeatLoad(-1)
				dblTotalSteamLoad = dblTotalSteamLoad + dblDeaeratorSteamLoad
			Next
			Return New HeatLoad(dblTotalSteamLoad, HeatLoad.Unit.KiloWatt)
		End Function
		Public Overloads Function DeaeratorTotalEnergy(ByVal Deaerator As IDeaerator, ByVal IsProposed As Boolean) As HeatLoad
			Dim deaeratorTotalHeatLoad As SteamProduction = DeaeratorUtilitySteamUsed(Deaerator, IsProposed)
			Dim dblHeatLoad As Decimal = -1.0
			' Utility steam in kg/s times 2257 kJ/kg gives kW, e.g. 0.5 kg/s gives 1128.5 kW; an
			' invalid steam value leaves the load at -1.
			If UnitUtil.IsValidNumber(deaeratorTotalHeatLoad) Then dblHeatLoad = deaeratorTotalHeatLoad.Value(SteamProduction.Unit.KiloPerSecond) * 2257
			Return New HeatLoad(dblHeatLoad, HeatLoad.Unit.KiloWatt)
		End Function
		''' <summary>
		''' The ratio simplifies to (B + D) / (B − D) for boiler fuel energy B and deaerator energy
		''' D, returning -1 on invalid inputs.
		''' </summary>
		Public Function RatioEnergyProductionUsed(ByVal IsProposed As Boolean) As Decimal
			Dim RatioEnergy As Decimal = -1.0
			Dim dblBoilerProduction As Decimal = Me.BoilerFuelEnergy(IsProposed).Value(HeatLoad.Unit.KiloWatt)
			Dim dblDeaeratorRecovery As Decimal = Me.DeaeratorTotalEnergy(IsProposed).Value(HeatLoad.Unit.KiloWatt)
			If Not UtilModule.AreValidNumbers(dblBoilerProduction, dblDeaeratorRecovery) Then Return -1.0
			If Not UtilModule.IsValidDenominator(dblDeaeratorRecovery) Then Return -1.0
			If Not UtilModule.IsValidDenominator(dblBoilerProduction - dblDeaeratorRecovery) Then Return -1.0
			' With B = 10000 kW and D = 1000 kW the result is 11000 / 9000 ≈ 1.222.
			RatioEnergy = ((1 + dblDeaeratorRecovery / dblBoilerProduction) * dblBoilerProduction) _
			/ (dblBoilerProduction - dblDeaeratorRecovery)
			Return RatioEnergy
		End Function
#End Region

#Region "Steam Production"

		''' <summary>
		''' Shared so the inlet temperature can be read from any tunnel; the instance overload below
		''' passes the controller's tunnel.
		''' </summary>
		Public Shared Overloads Function DeaeratorInletTemperature(ByVal Tunnel As IBoilerToHRTunnel, ByVal Deaerator As IDeaerator, ByVal IsProposed As Boolean) As Temperature
			If Tunnel Is Nothing Or Deaerator Is Nothing Then Return New Temperature(-1)
			If Not Deaerator.IsValid Then Return New Temperature(-1)
			Try
				Dim myFeedwaterStream As FeedwaterStream = Nothing
				' A deaerator with no feedwater name gets 0 °C rather than an error value.
				If Not IsNullOrEmptyString(Deaerator.FeedWaterName) Then
					myFeedwaterStream = Tunnel.GetFeedwaterStream(Deaerator.FeedWaterName, IsProposed)
					If myFeedwaterStream IsNot Nothing AndAlso myFeedwaterStream.MakeUpPercentage > 0 Then
						' With make-up present, the stream's final temperature is cloned and
						' returned.
						Return CType(myFeedwaterStream.FinalTemperature.Clone(), Temperature)
					End If
					' With no make-up, or no stream found for the name, the temperature is
					' delegated to the controller's maximum-feedwater calculation, which receives
					' the stream as found.
					Return BoilerRoomController.CalculateFeedwaterMaxTemperature(myFeedwaterStream)
				End If
				Return New Temperature(0.0, Temperature.Unit.Celsius)
			Catch ex As System.Exception
				ExceptionAppend(ex)
				Return New Temperature(-1)
			End Try
		End Function

		Public Function DeaeratorRecoveredSteam(ByVal Deaerator As IDeaerator, Optional ByVal ModifiedSteamProduction As SteamProduction = Nothing) As SteamProduction
			If Deaerator Is Nothing Then Return New SteamProduction(-1)
			If Not Deaerator.IsValid Then Return New SteamProduction(-1)
			Dim dblPotentialSteam As Decimal = -1.0
			Try
				Dim dblPotentialEnergy As Decimal = DeaeratorRecoveredEnergy(Deaerator, ModifiedSteamProduction)
				Dim dblSteamEnthalpy As Decimal = 0.0
				dblSteamEnthalpy = Deaerator.SteamEnthalpie()
				If UtilModule.IsValidNumber(dblPotentialEnergy) And Not dblSteamEnthalpy.Equals(0.0) Then
					' ×3600 and ÷1000 take a kW energy and kJ/kg enthalpy to t/h, e.g. 1000 kW at
					' 2257 kJ/kg gives 3 600 000 / 2 257 000 ≈ 1.595 t/h.
					dblPotentialSteam = (dblPotentialEnergy * 3600) / (dblSteamEnthalpy * 1000)
					Return New SteamProduction(dblPotentialSteam, dblSteamEnthalpy, SteamProduction.Unit.MetricTonPerHour)
				Else
					' An invalid recovered energy or a zero steam enthalpy yields -1 rather than a
					' division.
					Return New SteamProduction(-1.0)
				End If
			Catch ex As System.Exception
				ExceptionAppend(ex)
				Return New SteamProduction(-1.0)
			End Try
		End Function
		''' <summary>
		''' Instance shortcut that supplies the controller's heat recovery tunnel to the shared
		''' overload.
		''' </summary>
		Public Overloads Function DeaeratorInletTemperature(ByVal Deaerator As IDeaerator, ByVal IsProposed As Boolean) As Temperature
			Return DeaeratorInletTemperature(mobjController.HeatRecoveryTunnel, Deaerator, IsProposed)
		End Function
#End Region
#End Region


	End Class
End Namespace
