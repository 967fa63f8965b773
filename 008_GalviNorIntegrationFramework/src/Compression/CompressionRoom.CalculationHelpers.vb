' These helpers support the compressor energy calculations: an estimated outlet temperature at
' part load, the mean adiabatic efficiency of the stages, the summed ideal power of the stages,
' and the heat released to the air side at full load. The per-stage functions loop over
' Compressor.CompressorStage and skip key -2. The other functions combine temperatures and powers
' passed in by the caller with compressor settings. No function throws. Each one sends its
' exception to ExceptionAppend and returns a sentinel instead: an empty Temperature or
' Decimal.MaxValue.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.Framework.Compression.CompressionModuleProperties
Imports GalviNor.Integration.Framework.Compression.CompressionCalculation
Imports GalviNor.Units
Imports GalviNor.Util
Imports System.IO.Packaging

Namespace Compression
    Partial Public Class CompressionRoom
        Inherits GalviNor.Integration.Framework.BaseFramework.AEquipmentRoom

#Region "Local Methods"
#Region "Calculations Local Methods"
#Region "Helper Methods"

        ''' <summary>
        ''' Estimate the temperature outlet of compressor for other gas
        ''' </summary>
        ''' <param name="PowerFullLoad">kw</param>
        ''' <param name="PowerPartLoad">kw</param>
        Private Function ToutPartLoad_OtherGas(ByRef Compressor As Compressor, ByVal Tin As Temperature, ByVal Tout As Temperature, ByVal PressureRatio As Decimal, ByVal PowerFullLoad As CoolingLoad, ByVal PowerPartLoad As CoolingLoad, ByVal StageIndex As Integer) As Temperature

            Try

                ' The value is a percentage. Every formula below divides it by 100 to get the load
                ' fraction.
                Dim AverageLoadPercent = Average_Load(Compressor)

                ' If any measure is invalid, the function returns an empty Temperature rather than
                ' a computed one. Callers need to check for this.
                If Not GalviNor.Units.UnitUtil.AreValidNumbers(New Units.AMeasure() {Tin, Tout, PowerFullLoad, _
                                      PowerPartLoad}) Then
                    Return New Units.Temperature
                End If

                If Not UtilModule.AreValidNumbers(New Decimal() {Compressor.AverageLoad, PressureRatio}) Then Return New Units.Temperature
                ' This guards the division by full-load kilowatts that appears in every branch
                ' below.
                If Not UtilModule.IsValidDenominator(PowerFullLoad.[Value](CoolingLoad.Unit.KiloWatt)) Then
                    Return New Units.Temperature
                End If

                ' Every branch uses Tin + (Ppart / Pfull) × (Tout − Tin) / (load fraction × (1 −
                ' stop fraction)). For example, with Tin 20 °C, Tout 80 °C, 50 kW of 100 kW, 50%
                ' load and 20% stop time, the result is 20 + 0.5 × 60 / (0.5 × 0.8) = 95 °C.
                If Compressor.Type_Compressor = Parser.CompressorType.Centrifugal And Compressor.ModulationStrategy = ModulationStrategy.InletVane_Blowoff Then
                    ' At or above the blowoff threshold, the measured part-load power and the
                    ' actual average load are used.
                    If AverageLoadPercent >= Compressor.BlowoffLoadPercentage Then 'Take the average of pwr
                        Dim DT_stop = Tin.Value(Temperature.Unit.Celsius) + PowerPartLoad.[Value](CoolingLoad.Unit.KiloWatt) / _
                                       PowerFullLoad.[Value](CoolingLoad.Unit.KiloWatt) * (Tout.Value(Temperature.Unit.Celsius) - Tin.Value( _
                                       Temperature.Unit.Celsius)) / ((AverageLoadPercent / 100) * (1 - Compressor.PercentageTimeStop / 100))
                        Return New Temperature(DT_stop, Temperature.Unit.Celsius)
                    Else
                        ' Below the threshold, the power is recomputed at the threshold load
                        ' itself, with temperatures in kelvin. The denominator then uses the
                        ' threshold fraction, not the average load. This means loads under the
                        ' threshold all give the temperature at the threshold.
                        Dim PowerAtLoad = PowerAverageLoad(Compressor, Compressor.BlowoffLoadPercentage, Tin.Value( _
                                Temperature.Unit.Kelvin), Tout.Value(Temperature.Unit.Kelvin), PressureRatio, StageIndex)
                        ' If PowerAverageLoad returns an invalid number, the result is an empty
                        ' Temperature.
                        If Not UtilModule.AreValidNumbers(PowerAtLoad) Then Return New Temperature
                        Dim DT_stop = Tin.Value(Temperature.Unit.Celsius) + PowerAtLoad / PowerFullLoad.[Value]( _
                            CoolingLoad.Unit.KiloWatt) * (Tout.Value(Temperature.Unit.Celsius) - Tin.Value(Temperature.Unit.Celsius)) / _
                        ((Compressor.BlowoffLoadPercentage / 100) * (1 - Compressor.PercentageTimeStop / 100))
                        Return New Temperature(DT_stop, Temperature.Unit.Celsius)
                    End If
                ElseIf Compressor.Type_Compressor = Parser.CompressorType.Centrifugal And Compressor.ModulationStrategy = ModulationStrategy.InletVane_LowUnload Then
                    ' For this mode the threshold is a fixed 70% instead of a configured blowoff
                    ' percentage.
                    If AverageLoadPercent >= 70 Then
                        Dim DT_stop = Tin.Value(Temperature.Unit.Celsius) + PowerPartLoad.[Value](CoolingLoad.Unit.KiloWatt) / _
                                        PowerFullLoad.[Value](CoolingLoad.Unit.KiloWatt) * (Tout.Value(Temperature.Unit.Celsius) - Tin.Value( _
                                        Temperature.Unit.Celsius)) / ((AverageLoadPercent / 100) * (1 - Compressor.PercentageTimeStop / 100))
                        Return New Temperature(DT_stop, Temperature.Unit.Celsius)
                    Else
                        ' As in the blowoff case, loads below 70% are evaluated at exactly 70%
                        ' load.
                        Dim PowerAtLoad = PowerAverageLoad(Compressor, 70, Tin.Value( _
                                                          Temperature.Unit.Kelvin), Tout.Value(Temperature.Unit.Kelvin), PressureRatio, StageIndex)
                        If Not UtilModule.AreValidNumbers(PowerAtLoad) Then Return New Temperature
                        Dim DT_stop = Tin.Value(Temperature.Unit.Celsius) + PowerAtLoad / PowerFullLoad.[Value](CoolingLoad.Unit.KiloWatt) * (Tout.Value( _
                            Temperature.Unit.Celsius) - Tin.Value(Temperature.Unit.Celsius)) / ((70D / _
                        100) * (1 - Compressor.PercentageTimeStop / 100))
                        Return New Temperature(DT_stop, Temperature.Unit.Celsius)
                    End If
                ElseIf Compressor.Type_Compressor = Parser.CompressorType.ScrewOilInjected And (Compressor.ModulationStrategy = ModulationStrategy.TurnValve_LowUnload Or _
                                                                                                 Compressor.ModulationStrategy = ModulationStrategy.InletVane_LowUnload) And _
                    AverageLoadPercent >= 55 Then
                    ' Oil-injected screws with either low-unload strategy switch at 55%. Here the
                    ' load is at least 55%, so the actual part-load power is used.
                    Dim DT_stop = Tin.Value(Temperature.Unit.Celsius) + PowerPartLoad.[Value](CoolingLoad.Unit.KiloWatt) / _
                                        PowerFullLoad.[Value](CoolingLoad.Unit.KiloWatt) * (Tout.Value(Temperature.Unit.Celsius) - Tin.Value( _
                                        Temperature.Unit.Celsius)) / ((AverageLoadPercent / 100) * (1 - Compressor.PercentageTimeStop / 100))
                    Return New Temperature(DT_stop, Temperature.Unit.Celsius)
                ElseIf Compressor.Type_Compressor = Parser.CompressorType.ScrewOilInjected And (Compressor.ModulationStrategy = ModulationStrategy.TurnValve_LowUnload Or _
                                                                                                 Compressor.ModulationStrategy = ModulationStrategy.InletVane_LowUnload) And _
                    AverageLoadPercent < 55 Then
                    ' Below 55%, the power at 55% load replaces the measured power, and 0.55
                    ' replaces the load fraction.
                    Dim PowerAtLoad = PowerAverageLoad(Compressor, 55, Tin.Value( _
                                                          Temperature.Unit.Kelvin), Tout.Value(Temperature.Unit.Kelvin), PressureRatio, StageIndex)
                    If Not UtilModule.AreValidNumbers(PowerAtLoad) Then Return New Temperature
                    Dim DT_stop = Tin.Value(Temperature.Unit.Celsius) + PowerAtLoad / PowerFullLoad.[Value](CoolingLoad.Unit.KiloWatt) * (Tout.Value( _
                            Temperature.Unit.Celsius) - Tin.Value(Temperature.Unit.Celsius)) / ((55D / _
                        100) * (1 - Compressor.PercentageTimeStop / 100))
                    Return New Temperature(DT_stop, Temperature.Unit.Celsius)
                ElseIf Compressor.Type_Compressor = Parser.CompressorType.ScrewOilFree And Compressor.ModulationStrategy = ModulationStrategy.InletVane_LowUnload And AverageLoadPercent >= 70 Then
                    ' Oil-free screws with inlet-vane low unload follow the 70% rule. At or above
                    ' 70%, the actual values are used.
                    Dim DT_stop = Tin.Value(Temperature.Unit.Celsius) + PowerPartLoad.[Value](CoolingLoad.Unit.KiloWatt) / _
                                            PowerFullLoad.[Value](CoolingLoad.Unit.KiloWatt) * (Tout.Value(Temperature.Unit.Celsius) - Tin.Value( _
                                            Temperature.Unit.Celsius)) / ((AverageLoadPercent / 100) * (1 - Compressor.PercentageTimeStop / 100))
                    Return New Temperature(DT_stop, Temperature.Unit.Celsius)
                ElseIf Compressor.Type_Compressor = Parser.CompressorType.ScrewOilFree And Compressor.ModulationStrategy = ModulationStrategy.InletVane_LowUnload And AverageLoadPercent < 70 Then
                    ' Below 70%, the power is evaluated at 70% load and 0.70 is used in the
                    ' denominator.
                    Dim PowerAtLoad = PowerAverageLoad(Compressor, 70, Tin.Value( _
                                                          Temperature.Unit.Kelvin), Tout.Value(Temperature.Unit.Kelvin), PressureRatio, StageIndex)
                    If Not UtilModule.AreValidNumbers(PowerAtLoad) Then Return New Temperature
                    Dim DT_stop = Tin.Value(Temperature.Unit.Celsius) + PowerAtLoad / PowerFullLoad.[Value](CoolingLoad.Unit.KiloWatt) * _
                        (Tout.Value(Temperature.Unit.Celsius) - Tin.Value(Temperature.Unit.Celsius)) / ((70D / _
                        100) * (1 - Compressor.PercentageTimeStop / 100))
                    Return New Temperature(DT_stop, Temperature.Unit.Celsius)
                Else
                    ' Any type and strategy not matched above uses the measured part-load power
                    ' and the actual average load, with no threshold.
                    Dim DT_stop = Tin.Value(Temperature.Unit.Celsius) + PowerPartLoad.[Value](CoolingLoad.Unit.KiloWatt) / _
                                       PowerFullLoad.[Value](CoolingLoad.Unit.KiloWatt) * (Tout.Value(Temperature.Unit.Celsius) - Tin.Value( _
                                       Temperature.Unit.Celsius)) / ((AverageLoadPercent / 100) * (1 - Compressor.PercentageTimeStop / 100))
                    Return New Temperature(DT_stop, Temperature.Unit.Celsius)
                End If
            Catch ex As Exception
                ' The failure is recorded and an empty Temperature is returned, the same result as
                ' for invalid input.
                ExceptionAppend(ex)
                Return New Temperature
            End Try
        End Function

        ''' <summary>
        ''' Dtailed description calculation for adiabatic Effeciency. Develop for the method of Actual Power.
        ''' </summary>
        Private Function AdiabaticEfficiency(ByRef Compressor As Compressor) As Decimal
            Try
                Dim _total As Decimal = 0.0
                Dim n As Integer = 0
                ' Key -2 is excluded from the average, as it is from the power sum below.
                For Each iStage As Integer In Compressor.CompressorStage.Keys
                    If iStage = -2 Then Continue For
                    ' Only valid efficiencies are added to the total, but n is counted outside
                    ' this check, once for each non-skipped stage.
                    If UtilModule.IsValidNumber(Compressor.CompressorStage(iStage).Adiabatic_efficiency) Then
                        _total = _total + Compressor.CompressorStage(iStage).Adiabatic_efficiency
                    End If
                    n = n + 1
                Next
                If UtilModule.IsValidDenominator(n) Then
                    ' The stored efficiencies are fractions, so the mean is scaled to a
                    ' percentage. For example, stages of 0.80 and 0.70 give 1.50 / 2 × 100 = 75.
                    Return (_total / n) * 100
                Else
                    ' With no stages to count, the result is 0, not an error.
                    Return 0
                End If
            Catch ex As Exception
                ExceptionAppend(ex)
                ' Decimal.MaxValue signals a failure here, so callers cannot confuse it with a
                ' real efficiency.
                Return Decimal.MaxValue
            End Try
        End Function
        ''' <summary>
        ''' Returns the sum of power used by individual stages.
        ''' </summary>
        ''' <returns>kW</returns>
        Private Function PowerUsageIdealCompressor(ByRef Compressor As Compressor) As Decimal
            Try
                Dim _total As Decimal = 0.0
                ' This adds up the ideal power of each stage in kilowatts, skipping key -2 and any
                ' invalid values. An empty stage set gives 0.
                For Each iStage As Integer In Compressor.CompressorStage.Keys
                    If iStage = -2 Then Continue For
                    If UtilModule.IsValidNumber(Compressor.CompressorStage(iStage).PowerUsageIdealCompressor) Then
                        _total += Compressor.CompressorStage(iStage).PowerUsageIdealCompressor
                    End If
                Next
                Return _total
            Catch ex As Exception
                ExceptionAppend(ex)
                ' As with the efficiency, an exception returns Decimal.MaxValue.
                Return Decimal.MaxValue
            End Try
        End Function

        ''' <summary>
        ''' Heat load to Air side.
        ''' </summary>
        ''' <param name="Tin">K</param>
        ''' <param name="Tout">K</param>
        ''' <param name="QOilFullLoad">kw</param>
        ''' <param name="PowerFullLoad">kw</param>
        ''' <returns>kW</returns>
        Private Function QAirFullLoad(ByRef Compressor As Compressor, ByVal Tin As Decimal, ByVal Tout As Decimal, ByVal QOilFullLoad As Decimal, ByVal PowerFullLoad As Decimal) As Decimal
            Try
                Dim Air_prop = New AirSteam.AirProperties
                Dim hin, hout As Decimal
                Dim Capacity As VolumeFlowGas
                ' The capacity is read before the gas type is checked, but only the Air branch
                ' uses it.
                Capacity = GetCompressorCapacity(Compressor)
                Select Case Compressor.GasType
                    Case Parser.EnumGasType.OtherGas
                        ' For other gas there are no air properties, so invalid inputs return the
                        ' MaxValue sentinel.
                        If Not UtilModule.AreValidNumbers(New Decimal() {PowerFullLoad, QOilFullLoad}) Then Return Decimal.MaxValue
                        ' The air-side heat is the full-load power minus the heat taken by the
                        ' oil. For example, 100 kW − 30 kW = 70 kW.
                        Return (PowerFullLoad - QOilFullLoad)
                    Case Parser.EnumGasType.Air
                        ' Tin and Tout arrive in kelvin, so Zero_Celcius is subtracted to get the
                        ' Celsius input the enthalpy call expects. An absolute humidity of 0
                        ' treats the air as dry.
                        hout = Air_prop.EnthalpyAbsoluteHumidity(Tout - Zero_Celcius, 0)
                        hin = Air_prop.EnthalpyAbsoluteHumidity(Tin - Zero_Celcius, 0)
                        ' The mass flow in kilograms per second is multiplied by the enthalpy rise
                        ' across the compressor, then the oil heat is subtracted, because that
                        ' heat leaves through the oil rather than the air.
                        Return Capacity.Value(CType(AbstractVolumeFlow.Unit.KiloPerSecond, GalviNor.Units.AMeasure.Unit)) * (hout - hin) - QOilFullLoad
                    ' Gas types other than Air and OtherGas leave the Select without a Return, so
                    ' the function gives the default Decimal value of 0.
                    Case Else
                        '----Do nothing
                End Select
            Catch ex As Exception
                ' An exception, for example from the capacity lookup or the air property calls, is
                ' recorded and returned as Decimal.MaxValue.
                ExceptionAppend(ex)
                Return Decimal.MaxValue
            End Try
        End Function

#End Region
#End Region
#End Region

    End Class
End Namespace
