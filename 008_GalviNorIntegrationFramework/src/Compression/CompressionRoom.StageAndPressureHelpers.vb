' Compression-room helpers that turn compressor stage data and linked cooling-system streams into
' energy-recovery loads, inlet temperatures, capacities, discharge pressures and molar flows.
' Temperature helpers look up the cooling system named on a stage and fall back to the
' compressor's own temperature when there is no usable link. CalculatePout models the multistage
' discharge pressure, Pout_Difference compares it with the set discharge pressure, and
' zBrent_CalculatePout searches for the pressure ratio where the two match. Cooling-system results
' are cached in marrCache under a hash of the room, the general information and the stream
' collection. Most failures return values built from Decimal.MaxValue.
#Region "Imports"

Imports System.Math

Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.Framework.Compression.E23
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.Compression.CompressorUtil

Imports GalviNor.Util
Imports GalviNor.Util.ArrayListUtil
Imports GalviNor.Util.CurveUtil
Imports GalviNor.Util.Collections

Imports GalviNor.Physics.Refrigerants

Imports GalviNor.Units
Imports GalviNor.Units.UnitUtil

Imports GalviNor.Integration.LanguageResources

#End Region 'Imports

Namespace Compression

	Partial Public Class CompressionRoom
		Inherits BaseFramework.AEquipmentRoom

#Region "Const"

#End Region 'Const

#Region "Class variables"

#End Region

#Region "Private function"

		''' <summary>
		''' Credits only the share of the stage load the cooling medium can take: (ToutPartLoad -
		''' CoolingTemperature) / (ToutPartLoad - Tin). For example, ToutPartLoad 90 °C, cooling 60
		''' °C and Tin 30 °C give 30/60 = 0.5, so 100 kW becomes 50 kW. StageIndex -2 is the oil
		''' stage, -1 the aftercooler and any other value an intercooler.
		''' </summary>
		Private Function EnergyRecoveryStage(ByRef Compressor As Compressor, ByRef Stage As CompressorStage, ByRef StageIndex As Integer) As HeatLoad
			' A missing stage yields the Decimal.MaxValue load used as the failure result.
			If Stage Is Nothing Then Return New HeatLoad(Decimal.MaxValue)

			Dim QStage As Decimal = Stage.QAirAverageLoad.Value(HeatLoad.Unit.KiloWatt)
			Dim ToutStage As Decimal = Stage.ToutCoolingStage.Value(Temperature.Unit.Celsius)
			Dim Tin As Decimal
			Dim CoolingTemperature As Decimal = Cooling_Temperature(Stage)
			Dim ACoefficient As Decimal

			Select Case StageIndex
				Case -2 'OIL STAGE
					Tin = Compressor.OilReturnTemperature.Value(Temperature.Unit.Celsius)

				Case -1 'After cooler 
					Tin = Compressor.TemperatureAfterAftercooler.Value(Temperature.Unit.Celsius)

				Case Else
					Tin = Compressor.TemperatureAfterIntercoolers.Value(Temperature.Unit.Celsius)

			End Select

			' Any invalid temperature, or a zero denominator in the ratio below, returns the
			' failure load instead of a fraction.
			If Not AreValidNumbers(Stage.ToutPartLoad.Value(Temperature.Unit.Celsius), CoolingTemperature, Tin) Then
				Return New HeatLoad(Decimal.MaxValue)
			ElseIf Not IsValidDenominator(Stage.ToutPartLoad.Value(Temperature.Unit.Celsius) - Tin) Then
				Return New HeatLoad(Decimal.MaxValue)
			Else
				' When the cooling temperature is at or below Tin, the coefficient is 1 and the
				' whole stage load counts.
				If CoolingTemperature > Tin Then
					ACoefficient = (Stage.ToutPartLoad.Value(Temperature.Unit.Celsius) - CoolingTemperature) / (Stage.ToutPartLoad.Value(Temperature.Unit.Celsius) - Tin)
				Else
					ACoefficient = 1D
				End If

				Return New HeatLoad(QStage * ACoefficient, HeatLoad.Unit.KiloWatt)

			End If

		End Function

		''' <summary>
		''' True only when the aftercooler entry exists, has a cooling-system name and that name
		''' equals Name; any exception is logged and gives False.
		''' </summary>
		Private Function IsAftercoolerLinkWith(ByRef Compressor As Compressor, ByVal Name As String) As Boolean
			Try
				If Compressor.CompressorStage Is Nothing Then Return False
				If Not Compressor.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then Return False
				If IsNullOrEmptyString(Compressor.CompressorStage(AFTERCOOLER_INDEX).CoolingSystemName) Then Return False
				If Compressor.CompressorStage(AFTERCOOLER_INDEX).CoolingSystemName <> Name Then Return False

				Return True

			Catch ex As Exception
				ExceptionAppend(ex)
				Return False
			End Try

		End Function

		''' <summary>
		''' Same test as IsAftercoolerLinkWith, applied to the oil-cooler entry.
		''' </summary>
		Private Function IsOilcoolerLinkWith(ByRef Compressor As Compressor, ByVal Name As String) As Boolean
			Try
				If Compressor.CompressorStage Is Nothing Then Return False
				If Not Compressor.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then Return False
				If IsNullOrEmptyString(Compressor.CompressorStage(OILCOOLER_INDEX).CoolingSystemName) Then Return False
				If Compressor.CompressorStage(OILCOOLER_INDEX).CoolingSystemName <> Name Then Return False

				Return True

			Catch ex As Exception
				ExceptionAppend(ex)
				Return False
			End Try

		End Function

		''' <summary>
		''' Uses the inlet temperature of the aftercooler's linked cooling-system stream, falling
		''' back to the compressor's TemperatureAfterAftercooler when there is no aftercooler, no
		''' linked name or no valid stream temperature.
		''' </summary>
		Private Function MinTemperatureAfterAftercooler(ByRef Compressor As Compressor) As Decimal

			If Not Compressor.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then
				Return Compressor.TemperatureAfterAftercooler.Value(Temperature.Unit.Celsius)
			ElseIf IsNullOrEmptyString(Compressor.CompressorStage(AFTERCOOLER_INDEX).CoolingSystemName) Then
				Return Compressor.TemperatureAfterAftercooler.Value(Temperature.Unit.Celsius)
			Else
				Dim Tin As Decimal = GetCoolingSystemTinStream(Compressor.CompressorStage(AFTERCOOLER_INDEX).CoolingSystemName)
				If Not IsValidNumber(Tin) Then
					Return Compressor.TemperatureAfterAftercooler.Value(Temperature.Unit.Celsius)
				Else
					Return Tin
				End If

			End If

		End Function

		''' <summary>
		''' Scans every stage except -1 and -2 that names a cooling system and keeps the highest
		''' valid inlet temperature. For example, linked inlets of 25 °C and 32 °C return 32 °C.
		''' </summary>
		Private Function MinTemperatureAfterIntercoolers(ByRef Compressor As Compressor) As Decimal
			Dim Tin As Decimal = Decimal.MaxValue
			Dim TinToReturn As Decimal = Decimal.MaxValue

			For Each StageIndex As Integer In Compressor.CompressorStage.Keys
				If (Not StageIndex = -1) And Not StageIndex = -2 Then
					If Not IsNullOrEmptyString(Compressor.CompressorStage(StageIndex).CoolingSystemName) Then
						Tin = GetCoolingSystemTinStream(Compressor.CompressorStage(StageIndex).CoolingSystemName)

						' Until a valid value is held, the current Tin is taken even if it is
						' invalid, so a later stage can still replace it.
						If Not IsValidNumber(TinToReturn) Then
							TinToReturn = Tin
						ElseIf IsValidNumber(Tin) Then
							If Tin > TinToReturn Then TinToReturn = Tin
						End If
					End If
				End If
			Next

			' If no intercooler link produced a valid temperature, the compressor's own
			' TemperatureAfterIntercoolers is returned.
			If Not IsValidNumber(TinToReturn) Then
				Return Compressor.TemperatureAfterIntercoolers.Value(Temperature.Unit.Celsius)
			Else
				Return TinToReturn
			End If

		End Function

		''' <summary>
		''' Same fallback pattern as MinTemperatureAfterAftercooler, applied to the oil cooler and
		''' OilReturnTemperature.
		''' </summary>
		Private Function MinTemperatureOilReturn(ByRef Compressor As Compressor) As Decimal

			If Not Compressor.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
				Return Compressor.OilReturnTemperature.Value(Temperature.Unit.Celsius)
			ElseIf IsNullOrEmptyString(Compressor.CompressorStage(OILCOOLER_INDEX).CoolingSystemName) Then
				Return Compressor.OilReturnTemperature.Value(Temperature.Unit.Celsius)
			Else
				Dim Tin As Decimal = GetCoolingSystemTinStream(Compressor.CompressorStage(OILCOOLER_INDEX).CoolingSystemName)
				If Not IsValidNumber(Tin) Then
					Return Compressor.OilReturnTemperature.Value(Temperature.Unit.Celsius)
				Else
					Return Tin
				End If

			End If

		End Function

		''' <summary>
		''' Capacity depends on the calculation method. Any other method, or an exception, falls
		''' through to a flow filled with Decimal.MaxValue.
		''' </summary>
		Private Function GetCompressorCapacity(ByRef Compressor As Compressor) As VolumeFlowGas
			Try
				Select Case Compressor.CalculationMethod
					Case Framework.BaseFramework.Parser.CalculationMethod.BasedOnCompressorCapacity
						Return New VolumeFlowGas(Compressor.CompressorCapacity)
					Case Framework.BaseFramework.Parser.CalculationMethod.EstimationBasedOnMotorSize
						Return New VolumeFlowGas(Compressor.CompressorCapacityFullLoad)
				End Select

			Catch ex As Exception
				ExceptionAppend(ex)
			End Try

			Return New VolumeFlowGas(Decimal.MaxValue, New Density(Decimal.MaxValue), New MolecularWeight(Decimal.MaxValue), Decimal.MaxValue)

		End Function

		''' <summary>
		''' Pout = P0·R^n − M·(R^(n−1) + … + R^1), with P0 the inlet pressure minus the filter drop,
		''' all in psi. For example, P0 14, R 3, n 2 and M 1 give 126 − 3 = 123 psi.
		''' </summary>
		Private Function CalculatePout(ByRef Compressor As Compressor, ByVal PressureRatio As Decimal) As Pressure
			Try
				Dim R As Decimal = PressureRatio
				Dim M As Decimal = Compressor.PressureDropInIntercooler.Value(Pressure.Unit.psi)
				Dim P0 As Decimal = CDec(Compressor.InitialPressure.Value(Pressure.Unit.psi)) - CDec(Compressor.PressureDropInletFilter.Value(Pressure.Unit.psi))

				' Each stage multiplies the pressure by R. Each intercooler drop M is then
				' multiplied by the stages after it, and the loop does nothing when there is only
				' one stage.
				Dim Pout As Decimal = P0 * R ^ Compressor.NbOfStage
				For I As Integer = Compressor.NbOfStage - 1 To 1 Step -1
					Pout -= M * R ^ I
				Next

				Return New Pressure(Pout, Pressure.Unit.psi)

			Catch ex As Exception
				ExceptionAppend(ex)
			End Try

			Return New Pressure(Decimal.MaxValue)

		End Function

		''' <summary>
		''' Residual that reaches zero at the pressure ratio whose modelled Pout equals
		''' DischargePressure; zBrent_CalculatePout searches for this root.
		''' </summary>
		Private Function Pout_Difference(ByRef Compressor As Compressor, ByVal PressureRatio As Decimal) As Decimal
			Try
				Return CDec(Compressor.DischargePressure.Value(Pressure.Unit.psi)) - CalculatePout(Compressor, PressureRatio).Value(Pressure.Unit.psi)

			Catch ex As Exception
				ExceptionAppend(ex)
			End Try

			Return Decimal.MaxValue

		End Function

		''' <summary>
		''' Brent's root search for the pressure ratio between borneMin and borneMax, done in Single
		''' precision. It stops when the half-bracket is within tol1 or the residual is exactly
		''' zero, and after 100 iterations it returns the current estimate.
		''' </summary>
		Private Function zBrent_CalculatePout(ByRef Compressor As Compressor, ByVal borneMin As Decimal, ByVal borneMax As Decimal) As Decimal
			If Not IsValid Then Return Decimal.MaxValue
			Dim MAXIT As Integer = 100
			Dim EPS As Single = 3.0E-11
			Dim fa As Single, fb As Single, fc As Single, p As Single, q As Single, r As Single
			Dim d As Single, e As Single, s As Single, tol1 As Single, xm As Single
			Dim a As Single, b As Single, c As Single

			Dim Minimum As Decimal = borneMin
			Dim Maximum As Decimal = borneMax

			' Absolute tolerance on the pressure ratio; half of it enters tol1.
			Dim tol As Decimal = 0.1D

			Dim iter As Integer

			a = CSng(Minimum)
			b = CSng(Maximum)
			fa = CSng(Pout_Difference(Compressor, CDec(a)))
			fb = CSng(Pout_Difference(Compressor, CDec(b)))
			' Setting fc to fb makes the sign test true on the first pass (unless fb is zero), so
			' c starts at a.
			fc = fb
			For iter = 1 To MAXIT
				'Rename a, b, c, and adjust bounding interval d.
				If fb * fc > 0 Then
					' When b and c give residuals of the same sign, c is reset to a so the root
					' stays between b and c.
					c = a
					fc = fa
					d = b - a
					e = d
				End If
				' Swaps the points so b always holds the estimate with the smallest residual.
				If Abs(fc) < Abs(fb) Then
					a = b
					b = c
					c = a
					fa = fb
					fb = fc
					fc = fa
				End If
				'Convergence check.
				tol1 = CSng(2.0 * EPS * Abs(b) + 0.5 * tol)
				' xm is half the distance from b to c, and the search ends once that distance is
				' within tol1.
				xm = CSng(0.5 * (c - b))
				If System.Math.Abs(xm) <= tol1 Or fb = 0.0 Then
					Return CDec(b)
				End If
				' Interpolation is tried only if the step before last was not tiny and the
				' residual is shrinking; otherwise bisection is used.
				If Abs(e) >= tol1 And Abs(fa) > Abs(fb) Then
					'Attempt inverse quadratic interpolation.
					If Not fa = 0 Then s = fb / fa
					' With a equal to c only two distinct points exist, so a secant step is used.
					If a = c Then
						p = CSng(2.0 * xm * s)
						q = CSng(1.0 - s)
					Else
						If Not fc = 0 Then
							q = fa / fc
							r = fb / fc
						End If
						p = CSng(s * (2.0 * xm * q * (q - r) - (b - a) * (r - 1.0)))
						q = CSng(((q - 1.0) * (r - 1.0) * (s - 1.0)))
					End If
					'Check whether in bounds.
					If p > 0.0 Then
						q = -q
					End If
					p = Abs(p)
					' The interpolated step is accepted only if it stays well inside the bracket
					' and is under half the step before last, which guarantees progress.
					If (2.0 * p < (3.0 * xm * q - Abs(tol1 * q))) And (2.0 * p < Abs(e * q)) Then
						'Accept interpolation.
						e = d
						If Not q = 0 Then d = p / q
					Else
						'Interpolation failed, use bisection.
						d = xm
						e = d
					End If
				Else
					'Bounds decreasing too slowly, use bisection.
					d = xm
					e = d
				End If
				'Move last best guess to a.
				a = b
				fa = fb
				' Steps smaller than tol1 are replaced by a move of tol1 toward c, so b still
				' changes.
				If Abs(d) > tol1 Then
					'Evaluate new trial root.
					b += d
				Else
					If Not xm = 0 Then b += Abs(tol1) * xm / Abs(xm)
				End If
				fb = CSng(Pout_Difference(Compressor, CDec(b)))
			Next iter

			Return CDec(b)

		End Function

		''' <summary>
		''' Molar flow in mol/s: density kg/m³ × 1000 gives g/m³, cfm × 0.0283168466 / 60 gives
		''' m³/s, and their product in g/s is divided by g/mol. For example, 1.2 kg/m³, 100 cfm and
		''' 28.97 g/mol give about 56.63 g/s, or about 1.955 mol/s.
		''' </summary>
		Public Shared Function CalculateNumberOfMol(ByVal Density As Decimal, ByVal VolumeFlow As Decimal, ByVal MolarMass As Decimal) As Decimal
			'1 Cft = 0.0283168466 m3

			Dim Temp As Decimal
			Try
				' Invalid inputs or a zero molar mass return Decimal.MaxValue.
				If Not AreValidNumbers(Density, VolumeFlow, MolarMass) Then Return Decimal.MaxValue
				If Not IsValidDenominator(MolarMass) Then Return Decimal.MaxValue

				'Convert Kg / m3  to g / m3
				Density *= 1000D

				'Convert Cft / min  to  m3 / sec
				VolumeFlow = VolumeFlow * 0.0283168466D / 60D

				Temp = Density * VolumeFlow
				Return Temp / MolarMass

			Catch ex As Exception
				ExceptionAppend(ex)
			End Try

			Return Decimal.MaxValue

		End Function

		''' <summary>
		''' Mass flow in kg/s × 1000 divided by g/mol gives mol/s; for example, 0.5 kg/s at 29 g/mol
		''' gives about 17.24 mol/s.
		''' </summary>
		Public Shared Function CalculateNumberOfMol(ByVal MassFlow As MassFlow, ByVal MolarMass As MolecularWeight) As Decimal
			Try
				If Not AreValidNumbers(MassFlow, MolarMass) Then Return Decimal.MaxValue
				If Not IsValidDenominator(MolarMass.Value(MolecularWeight.Unit.GramPerMol)) Then Return Decimal.MaxValue

				Return (MassFlow.Value(MassFlow.Unit.KiloPerSecond) * 1000D) / MolarMass.Value(MolecularWeight.Unit.GramPerMol)

			Catch ex As Exception
				ExceptionAppend(ex)
			End Try

			Return Decimal.MaxValue

		End Function

		''' <summary>
		''' Returns the aftercooler stage's ToutPartLoad, or a Decimal.MaxValue temperature when
		''' there is no compressor or no aftercooler entry.
		''' </summary>
		Private Function AftercoolerStageTout(ByRef Compressor As Compressor) As Temperature
			If Compressor Is Nothing Then Return New Temperature(Decimal.MaxValue)

			If Not Compressor.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then Return New Temperature(Decimal.MaxValue)

			Return Compressor.CompressorStage(AFTERCOOLER_INDEX).ToutPartLoad

		End Function

		''' <summary>
		''' Any index other than -1 and -2 counts as an intercooler, including 0.
		''' </summary>
		Private Function IsIntercoolerIndex(ByVal StageIndex As Integer) As Boolean
			'-2 = oil cooler
			'-1 = after cooler
			' 1 = intercooler Stage 1
			' 2 = intercooler Stage 2

			If Not StageIndex.Equals(-1) And Not StageIndex.Equals(-2) Then Return True
			Return False

		End Function

#End Region 'Private function

#Region "Cooling system"

		''' <summary>
		''' Returns cached results when the key still matches. Otherwise it finds the named
		''' equipment, gives empty results for non-cooling systems or invalid inputs, then applies
		''' the potential overrides before the heat-recovery ones. The result is stored on the
		''' cooling system and in the cache.
		''' </summary>
		Private Function CalculateCoolingSystemResults(ByVal Name As String) As CoolingSystemResults

			' The key combines the room, the general information and the stream collection by XOR,
			' so a change in any of their hash codes misses the cache.
			Dim HashCode As Integer = GetHashCode()
			If mCompressedAirController IsNot Nothing Then HashCode = HashCode Xor mCompressedAirController.MainController.GeneralInformations.GetHashCode()
			If mcolStreams IsNot Nothing Then HashCode = HashCode Xor mcolStreams.GetHashCode()

			Dim oCoolingSystemResults As Object = marrCache.GetValue(FUNCTION_NAME_COOLINGSYSTEM, Name, HashCode)
			If TypeOf oCoolingSystemResults Is CoolingSystemResults Then
				Dim CachedResults As CoolingSystemResults = DirectCast(oCoolingSystemResults, CoolingSystemResults)
				If CachedResults IsNot Nothing Then Return CachedResults
			End If

			' Empty names and unknown equipment get empty results that are never cached.
			If IsNullOrEmptyString(Name) Then Return New CoolingSystemResults(Nothing)

			Dim Equipment As Framework.BaseFramework.BaseEquipment = marrEquipments.Find(Name)
			If Not TypeOf Equipment Is CoolingSystem Then Return New CoolingSystemResults(Nothing)

			Dim CoolingSystem As CoolingSystem = DirectCast(Equipment, CoolingSystem)
			If Not CoolingSystem.AreInputValid() Then
				' Invalid inputs also clear the results stored on the cooling system.
				CoolingSystem.CoolingSystemResults = New CoolingSystemResults(Nothing)
				Return New CoolingSystemResults(Nothing)
			End If

			Dim CoolingSystemResults As New CoolingSystemResults
			' Existing results on the cooling system seed the new object before the two overrides
			' run.
			If CoolingSystem.CoolingSystemResults IsNot Nothing Then CoolingSystemResults = New CoolingSystemResults(CoolingSystem.CoolingSystemResults)

			'	Override by the calculation method
			CoolingSystem_PotentialResults(CoolingSystem, CoolingSystemResults)

			'	Override by the heat recovery and heat exchanger
			CoolingSystem_HeatRecoveryResults(CoolingSystem, CoolingSystemResults)

			CoolingSystem.CoolingSystemResults = CoolingSystemResults

			' The key is rebuilt from the same three sources after the calculation, so the stored
			' entry reflects their state at this point.
			HashCode = GetHashCode()
			If mCompressedAirController IsNot Nothing Then HashCode = HashCode Xor mCompressedAirController.MainController.GeneralInformations.GetHashCode()
			If mcolStreams IsNot Nothing Then HashCode = HashCode Xor mcolStreams.GetHashCode()

			marrCache.SetValue(FUNCTION_NAME_COOLINGSYSTEM, Name, HashCode, CoolingSystemResults)

			Return CoolingSystemResults

		End Function

#End Region 'Cooling system

	End Class 'CompressionRoom

End Namespace 'GalviNor.Integration.Framework.Compression
