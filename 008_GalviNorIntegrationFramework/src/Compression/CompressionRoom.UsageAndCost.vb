' Computes flow, load, leak-reduction, electricity cost and CO2 figures for one compressor in the
' compression room, as private helpers and two public leak and usage reduction calculators. Inputs
' come from the Compressor object and from mCompressedAirController.GetCompressorProperty, whose
' last Boolean argument is True for values the code labels base and False for those it labels
' proposed. AverageAirIntake calls Average_Load, which may call Perc_Load3, then Perc_Load2,
' Consommation2, BaisseConsommation and LeakReductionFactor, so a change low in that chain alters
' the intake figure. Nearly every function catches its own exceptions, records them with
' ExceptionAppend and returns -1 as a failure value that callers test before using.
#Region "Imports"
Imports System.Resources
Imports System.Xml.Serialization
Imports GalviNor.Integration.Framework.BaseFramework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Util
Imports GalviNor.Units
Imports GalviNor.Combustion.Fuel.Fuels

#End Region

Namespace Compression

    Partial Public Class CompressionRoom
        Inherits AEquipmentRoom

#Region "Fields"

#End Region

#Region "Functions"

        ''' <summary>
        ''' Returns the cooling medium flow for one compressor stage: heat removed divided by
        ''' specific heat and by the rise from the cooling temperature to the stage outlet
        ''' temperature, times 60. It returns -1 when the stage is missing, the outlet is colder
        ''' than the cooling temperature, the rise is not a valid denominator, or the cooling type
        ''' is neither water nor air.
        ''' </summary>
        Private Function CoolingWaterOrAirFlowRate(ByRef Compressor As Compressor, ByVal Stage As CompressorStage, ByVal StageIndex As Integer) As Decimal
            Try
                ' A null stage returns -1 here, so Stage is never dereferenced when it is missing.
                If Stage Is Nothing Then Return -1
                Select Case Stage.CoolingType
                    Case enumCoolingType.Water
                        ' The outlet must be at least as warm as the cooling temperature; a
                        ' negative rise would give a negative flow.
                        If Stage.ToutCoolingStage.Value(Temperature.Unit.Celsius) < Cooling_Temperature(Stage) Then Return -1
                        If IsValidDenominator(Stage.ToutCoolingStage.Value(Temperature.Unit.Celsius) - Cooling_Temperature(Stage)) Then
                            Dim muHeatLoad As HeatLoad = EnergyRecoveryStage(Compressor, Stage, StageIndex)
                            ' Water cooling takes its heat load from EnergyRecoveryStage. Example
                            ' with cp = 4: 80 kW at outlet 40 °C and cooling temperature 20 °C
                            ' gives 80 / 4 = 20, 20 / 20 = 1, then 1 × 60 = 60.
                            Return ((muHeatLoad.Value(HeatLoad.Unit.KiloWatt) / SpecificHeat.GenerateWaterCP().Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)) / (Stage.ToutCoolingStage.Value(Temperature.Unit.Celsius) - Cooling_Temperature(Stage))) * 60D
                        Else
                            Return -1
                        End If
                    Case enumCoolingType.Air
                        If Stage.ToutCoolingStage.Value(Temperature.Unit.Celsius) < Cooling_Temperature(Stage) Then Return -1
                        If IsValidDenominator(Stage.ToutCoolingStage.Value(Temperature.Unit.Celsius) - Cooling_Temperature(Stage)) Then
                            ' Air cooling uses the stage's own QAirAverageLoad and the air
                            ' specific heat in place of the recovered heat load. Otherwise the
                            ' formula matches the water branch.
                            Return ((Stage.QAirAverageLoad.Value(HeatLoad.Unit.KiloWatt) / SpecificHeat.GenerateAirCP().Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)) / (Stage.ToutCoolingStage.Value(Temperature.Unit.Celsius) - Cooling_Temperature(Stage))) * 60D
                        Else
                            Return -1
                        End If
                    ' Any other cooling type has no flow formula here and is reported as -1.
                    Case Else
                        Return -1
                End Select
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Function

        ''' <summary>
        ''' Returns the cooling water/air mass flow for the oil cooler.
        ''' </summary>
        ''' <param name="Compressor">Represents an instance of a compressor</param>
        Private Function CoolingWaterOrAirOilcoolerFlowRate(ByRef Compressor As Compressor) As Decimal
            Try
                ' The oil cooler is read from the stage dictionary at OILCOOLER_INDEX and its heat
                ' comes from QOilTotal. The formula matches CoolingWaterOrAirFlowRate, but no
                ' outlet-below-cooling-temperature check is made.
                Select Case Compressor.CompressorStage.Item(OILCOOLER_INDEX).CoolingType
                    Case enumCoolingType.Water
                        If IsValidDenominator(Compressor.CompressorStage.Item(OILCOOLER_INDEX).ToutCoolingStage.Value(Temperature.Unit.Celsius) - Cooling_Temperature(Compressor.CompressorStage.Item(OILCOOLER_INDEX))) Then
                            Return ((QOilTotal(Compressor) / SpecificHeat.GenerateWaterCP().Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)) / (Compressor.CompressorStage.Item(OILCOOLER_INDEX).ToutCoolingStage.Value(Temperature.Unit.Celsius) - Cooling_Temperature(Compressor.CompressorStage.Item(OILCOOLER_INDEX)))) * 60D
                        End If
                    Case enumCoolingType.Air
                        If IsValidDenominator(Compressor.CompressorStage.Item(OILCOOLER_INDEX).ToutCoolingStage.Value(Temperature.Unit.Celsius) - Cooling_Temperature(Compressor.CompressorStage.Item(OILCOOLER_INDEX))) Then
                            Return ((QOilTotal(Compressor) / SpecificHeat.GenerateAirCP().Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)) / (Compressor.CompressorStage.Item(OILCOOLER_INDEX).ToutCoolingStage.Value(Temperature.Unit.Celsius) - Cooling_Temperature(Compressor.CompressorStage.Item(OILCOOLER_INDEX)))) * 60D
                        End If
                End Select
                ' Reached for any cooling type other than water or air, or when the temperature
                ' rise is not a valid denominator; both cases give 0 rather than -1.
                Return 0.0
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Function

        ''' <summary>
        ''' Returns the average air intake.
        ''' </summary>
        ''' <param name="Compressor">Represents an instance of a compressor</param>
        Private Function AverageAirIntake(ByRef Compressor As Compressor) As Decimal
            Try
                ' PercentageTimeStop is a percentage, so (1 - myPercTime / 100) is the fraction of
                ' time the compressor runs.
                Dim myPercTime As Decimal = TryParse(Compressor.PercentageTimeStop)
                Dim myTambient As Decimal = TryParse(Compressor.AmbientAirTemperature.Value(Temperature.Unit.Celsius)) + Zero_Celcius
                Dim myAverageLoad As Decimal = TryParse(Average_Load(Compressor))
                Dim myAirIntake As Decimal = -1
                Dim myCompressorCapacity As VolumeFlowGas = GetCompressorCapacity(Compressor)

                ' Intake = capacity in cfm × running fraction × Average_Load / 100. Example: 1000
                ' cfm, 20 % stopped, load 60 gives 1000 × 0.8 × 60 / 100 = 480.
                myAirIntake = ((myCompressorCapacity.Value(CType(VolumeFlowGas.Unit.cfm, GalviNor.Units.AMeasure.Unit)) * (1 - (myPercTime / 100)) * myAverageLoad) / 100) 'by cfm
                ' This override applies only to centrifugal compressors using inlet-vane/blowoff
                ' modulation, and only when the intake falls below the blowoff share of running
                ' capacity. It then takes BlowoffLoadPercentage times the capacity read in the
                ' KiloPerSecond unit.
                If (myAirIntake < (Compressor.BlowoffLoadPercentage / 100) * (1 - (myPercTime / 100)) * myCompressorCapacity.Value(CType(VolumeFlowGas.Unit.cfm, GalviNor.Units.AMeasure.Unit)) And Compressor.Type_Compressor = CompressorType.Centrifugal And Compressor.ModulationStrategy = ModulationStrategy.InletVane_Blowoff) Then
                    myAirIntake = (Compressor.BlowoffLoadPercentage * myCompressorCapacity.Value(CType(VolumeFlowGas.Unit.KiloPerSecond, GalviNor.Units.AMeasure.Unit))) '*Convert By Kg/s
                End If
                ' A negative intake, including one caused by Average_Load returning -1, is
                ' reported as the failure value.
                If myAirIntake < 0 Then Return -1
                Return myAirIntake
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Function

        ''' <summary>
        ''' Returns the total reduction in air usage, in the units of the AverageAirUsage property.
        ''' It sums the general usage cut on the regulated remainder, the direct cuts to unregulated
        ''' usage and visible leaks, and a pressure-driven term scaled by LeakReductionFactor.
        ''' Consommation2 subtracts this result from the base usage.
        ''' </summary>
        Private Function BaisseConsommation(ByRef Compressor As Compressor) As Decimal
            Try
                Dim myVisibleLeaksPercProposedCoef As Decimal = mCompressedAirController.GetCompressorProperty(enumCompressor.AverageAirGasLeakPerc, Compressor.Name, True)
                Dim myAirUsageLoadCoef As Decimal = mCompressedAirController.GetCompressorProperty(enumCompressor.AverageAirUsage, Compressor.Name, True)
                Dim myReductionAirusagePerc As Decimal = Compressor.AirUsageReduction
                Dim myVisibleLeaksPercReduction As Decimal = Compressor.AirLeakReduction
                Dim myUnregulatedAirUsage As Decimal = TryParse(Compressor.UnregulatedAirUsage)
                Dim myUnregulatedAirUsageReduction As Decimal = Compressor.UnregulatedAirGasUsageReduction
                Dim myUnregulatedAirUsageLoad As Decimal = myUnregulatedAirUsage / 100 * myAirUsageLoadCoef
                ' Regulated usage is what remains after removing the unregulated share and the
                ' leak share. Example: usage 500, unregulated 10 %, leaks 20 % gives 500 - 50 -
                ' 100 = 350.
                Dim myAirUsageProposedCoef As Decimal = myAirUsageLoadCoef - (myUnregulatedAirUsage / 100 * myAirUsageLoadCoef) - (myVisibleLeaksPercProposedCoef / 100) * myAirUsageLoadCoef
                ' The leftover unregulated usage and leaks, after their own percentage cuts, are
                ' scaled by LeakReductionFactor. This models extra savings from a lower proposed
                ' discharge pressure.
                Dim myTotalReduction As Decimal = LeakReductionFactor(Compressor) * ((myUnregulatedAirUsage / 100 * (1 - (myUnregulatedAirUsageReduction / 100))) + ((myVisibleLeaksPercProposedCoef / 100) * (1 - (myVisibleLeaksPercReduction / 100)))) * myAirUsageLoadCoef


                ' The sum of four terms: AirUsageReduction % of the regulated remainder, the
                ' unregulated cut, the leak cut, and the pressure term. Each percentage is divided
                ' by 100 before it multiplies the base usage.
                Return (myReductionAirusagePerc / 100 * myAirUsageProposedCoef) + (((myUnregulatedAirUsage / 100 * myUnregulatedAirUsageReduction) / 100) * myAirUsageLoadCoef) + (((myVisibleLeaksPercProposedCoef / 100 * myVisibleLeaksPercReduction) / 100) * myAirUsageLoadCoef) + myTotalReduction

            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Function

        ''' <summary>
        ''' Returns the leak flow removed in the proposed case. L is the leak share of base usage,
        ''' and the result is L minus the leak that remains after AirLeakReduction and after the
        ''' pressure factor. Example: leaks 20 % of 500 gives L = 100; a 50 % cut leaves 50; factor
        ''' 0.1 leaves 45; the result is 55.
        ''' </summary>
        Public Function LeakReductionCFM_proposed(ByRef Compressor As Compressor) As Decimal
            Try
                Dim myVisibleLeaksPercReduction As Decimal = Compressor.AirLeakReduction
                Dim myUnregulatedAirUsage As Decimal = TryParse(Compressor.UnregulatedAirUsage)
                Dim myVisibleLeaksPercProposedCoef As Decimal = mCompressedAirController.GetCompressorProperty(enumCompressor.AverageAirGasLeakPerc, Compressor.Name, True)
                Dim myAirUsageLoadCoef As Decimal = mCompressedAirController.GetCompressorProperty(enumCompressor.AverageAirUsage, Compressor.Name, True)
                ' The function name is assigned and then returned, so this value is the result
                ' whenever no exception occurs.
                LeakReductionCFM_proposed = ((myVisibleLeaksPercProposedCoef / 100) * myAirUsageLoadCoef) - (((myVisibleLeaksPercProposedCoef / 100) * myAirUsageLoadCoef) * (1 - (myVisibleLeaksPercReduction / 100))) * (1 - LeakReductionFactor(Compressor))
                Return LeakReductionCFM_proposed
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Function

        Public Function UnregulatedAirUsageReductionCFM_proposed(ByRef Compressor As Compressor) As Decimal
            Try
                Dim myUnregulatedAirUsage As Decimal = TryParse(Compressor.UnregulatedAirUsage)
                Dim myUnregulatedAirUsageReduction As Decimal = Compressor.UnregulatedAirGasUsageReduction
                Dim myAirUsageLoadCoef As Decimal = mCompressedAirController.GetCompressorProperty(enumCompressor.AverageAirUsage, Compressor.Name, True)
                ' The same formula as LeakReductionCFM_proposed, applied to the unregulated usage
                ' share and its reduction percentage instead of the leak share.
                UnregulatedAirUsageReductionCFM_proposed = ((myUnregulatedAirUsage / 100) * myAirUsageLoadCoef) - (((myUnregulatedAirUsage / 100) * myAirUsageLoadCoef) * (1 - (myUnregulatedAirUsageReduction / 100))) * (1 - LeakReductionFactor(Compressor))
                Return UnregulatedAirUsageReductionCFM_proposed
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Function

        ''' <summary>
        ''' Returns 1 minus the square root of the ratio (P + 14.7) × P, proposed over base, using
        ''' the two discharge pressures. It is 0 when both pressures are equal and grows as the
        ''' proposed pressure drops. Example: base 100, proposed 90 gives 104.7 × 90 / (114.7 × 100)
        ''' ≈ 0.822, square root ≈ 0.906, factor ≈ 0.094.
        ''' </summary>
        Private Function LeakReductionFactor(ByRef Compressor As Compressor) As Decimal
            Try
                Dim mybaseDischargePressure As Decimal = mCompressedAirController.GetCompressorProperty(enumCompressor.CompressorDischargePressure,
                                                                                                   Compressor.Name, True)
                Dim myProposedDischargePressure As Decimal = mCompressedAirController.GetCompressorProperty(enumCompressor.CompressorDischargePressure,
                                                                                                   Compressor.Name, False)
                ' If either pressure is not a valid number, the factor is 0, so callers fall back
                ' to no pressure effect rather than failing.
                If Not IsValidNumber(mybaseDischargePressure) Or Not IsValidNumber(myProposedDischargePressure) Then Return 0.0
                ' The arithmetic is done in Double so the ^ 0.5 power can be taken. The result is
                ' converted back to Decimal on return.
                If IsValidDenominator(mybaseDischargePressure) Then Return 1.0 - (((CDbl(myProposedDischargePressure) + 14.7) * CDbl(myProposedDischargePressure)) / ((CDbl(mybaseDischargePressure) + 14.7) * CDbl(mybaseDischargePressure))) ^ 0.5
                Return 0.0
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Function

        ''' <summary>
        ''' Returns the reduced consumption from Consommation2 as a fraction of running capacity in
        ''' cfm. Example: 1000 cfm, 20 % stopped gives 800; consumption 400 gives 0.5. This is a
        ''' fraction, not a percentage; Perc_Load3 multiplies by 100.
        ''' </summary>
        Private Function Perc_Load2(ByRef Compressor As Compressor) As Decimal
            Try
                Dim myPercTime As Decimal = TryParse(Compressor.PercentageTimeStop)
                Dim myTambient As Decimal = TryParse(Compressor.AmbientAirTemperature.Value(Temperature.Unit.Celsius)) + Zero_Celcius
                Dim myMuiltemp As Decimal = (Compressor.CompressorCapacity.Value(CType(VolumeFlowGas.Unit.cfm, GalviNor.Units.AMeasure.Unit))) * (1 - (myPercTime / 100D)) 'cfm volume flow rate of compressed air
                If IsValidDenominator(myMuiltemp) Then
                    Dim myConsommationValue As Decimal = Consommation2(Compressor)
                    If Not IsValidNumber(myConsommationValue) Then Return -1
                    ' A failed Consommation2 is reported as -1 before dividing, so the failure
                    ' value is never scaled into a plausible-looking load.
                    Return myConsommationValue / myMuiltemp
                End If
                ' A zero or otherwise unusable running capacity gives a load of 0, not -1.
                Return 0.0
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Function

        ''' <summary>
        ''' Returns the proposed load percentage. It is the Perc_Load2 fraction corrected by the
        ''' proposed/base ambient temperature ratio and by the base/proposed initial pressure ratio,
        ''' times 100. It requires IsValid and a controller; otherwise it returns -1.
        ''' </summary>
        Private Function Perc_Load3(ByRef Compressor As Compressor) As Decimal
            Try
                If Not IsValid Then Return -1
                If mCompressedAirController Is Nothing Then Return -1
                'Get properties on the base case and on the proposed case 
                Dim baseAmbientAirTemperature As Decimal = mCompressedAirController.GetCompressorProperty(enumCompressor.AmbiantAirGasTemperature, Compressor.Name, True)
                Dim proposedAmbientAirTemperature As Decimal = mCompressedAirController.GetCompressorProperty(enumCompressor.AmbiantAirGasTemperature, Compressor.Name, False)
                ' The pressure ratio defaults to 1, so missing initial pressures leave the load
                ' uncorrected for pressure.
                Dim PressureRatio As Decimal = 1.0
                baseAmbientAirTemperature = TryParse(baseAmbientAirTemperature) + Zero_Celcius
                proposedAmbientAirTemperature = TryParse(proposedAmbientAirTemperature) + Zero_Celcius
                Dim BaseAbsoluteInitialPressure As Decimal = mCompressedAirController.GetCompressorProperty(enumCompressor.InitialPressure, Compressor.Name, True)
                Dim ProposedAbsoluteInitialPressure As Decimal = Compressor.InitialPressure.Value(Pressure.Unit.psiG)

                If AreValidNumbers(New Decimal() {BaseAbsoluteInitialPressure, ProposedAbsoluteInitialPressure}) Then
                    ' Base over proposed, each offset by 14.7. Example: base 100, proposed 90
                    ' gives 114.7 / 104.7 ≈ 1.096, so a lower proposed pressure raises the figure.
                    PressureRatio = (BaseAbsoluteInitialPressure + 14.7D) / (ProposedAbsoluteInitialPressure + 14.7D)
                End If

                ' The base temperature must be a usable denominator before the load is computed at
                ' all; otherwise the function ends at -1.
                If IsValidDenominator(baseAmbientAirTemperature) Then
                    Dim newLoad As Decimal = Perc_Load2(Compressor)
                    'Return load proposed
                    If Not IsValidNumber(newLoad) Then Return -1
                    If AreValidNumbers(New Decimal() {baseAmbientAirTemperature, proposedAmbientAirTemperature}) AndAlso IsValidDenominator(baseAmbientAirTemperature) Then
                        ' Example: base 300, proposed 310, pressure ratio 1, load 0.5 gives 310 /
                        ' 300 × 0.5 × 100 ≈ 51.7 %.
                        Return (((proposedAmbientAirTemperature / baseAmbientAirTemperature) * PressureRatio * newLoad) * 100D)
                    End If
                    ' If either temperature is not a valid number, only the pressure correction is
                    ' applied.
                    Return ((PressureRatio * newLoad) * 100D)
                End If
                'Cannot calculate newLoad
                Return -1
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Function

        ''' <summary>
        ''' Reduced usage: the base AverageAirUsage minus BaisseConsommation. It returns -1 if the
        ''' base usage is not a valid number.
        ''' </summary>
        Private Function Consommation2(ByRef Compressor As Compressor) As Decimal
            Try
                Dim myAirUsageLoadCoef As Decimal = mCompressedAirController.GetCompressorProperty(enumCompressor.AverageAirUsage, Compressor.Name, True)
                If IsValidNumber(myAirUsageLoadCoef) Then Return myAirUsageLoadCoef - BaisseConsommation(Compressor)
                Return -1
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Function

        Private Function Average_Load(ByRef Compressor As Compressor) As Decimal
            Try
                ' When IsCalculBasedOnBaseCase is set, the load is derived through Perc_Load3 from
                ' base-case data and reductions. Otherwise the compressor's own AverageLoad is
                ' parsed and used as entered.
                If Compressor.IsCalculBasedOnBaseCase Then Return Perc_Load3(Compressor)
                Return TryParse(Compressor.AverageLoad)
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Function

        Private Function AverageAirLeakACFM_Base(ByRef Compressor As Compressor) As Decimal
            Try
                Dim myAverageAirIntake As Decimal = AverageAirIntake(Compressor)
                If Not IsValidNumber(myAverageAirIntake) Then Return -1
                ' AverageAirLeak is a percentage of the average intake. Example: 10 % of 480 gives
                ' 48.
                Return (Compressor.AverageAirLeak / 100) * myAverageAirIntake
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Function

        ''' <summary>
        ''' Returns the leak flow left in the proposed case: the base leak share of base usage,
        ''' reduced by AirLeakReduction and then by LeakReductionFactor.
        ''' </summary>
        Private Function AverageAirLeakACFM_Proposed(ByRef Compressor As Compressor) As Decimal
            Try
                Dim myAverageAirIntake As Decimal = AverageAirIntake(Compressor)
                Dim myProposed_AverageAirGasLeakPerc As Decimal = mCompressedAirController.GetCompressorProperty(enumCompressor.AverageAirGasLeakPerc,
                                                                                                                 Compressor.Name, True)
                Dim myAverageAirUsage As Decimal = mCompressedAirController.GetCompressorProperty(enumCompressor.AverageAirUsage,
                                                                                                  Compressor.Name, True)
                Dim myAirLeakReduction As Decimal = Compressor.AirLeakReduction
                ' The intake is only checked for validity here; it is not used in the returned
                ' value.
                If Not AreValidNumbers(New Decimal() {myAverageAirIntake, myProposed_AverageAirGasLeakPerc, myAverageAirUsage}) Then
                    Return -1
                End If
                ' Example: leaks 20 % of 500 = 100; a 50 % cut leaves 50; a factor of 0.1 leaves
                ' 45. This equals L minus LeakReductionCFM_proposed.
                Return (((myProposed_AverageAirGasLeakPerc / 100) * myAverageAirUsage * (1 - (myAirLeakReduction / 100)))) * (1 - LeakReductionFactor(Compressor))
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Function

        Private Function ElectricityCost(ByRef Compressor As Compressor) As Decimal
            Try
                ' With no controller the cost is 0 rather than -1, so a missing controller reads
                ' as no cost.
                If mCompressedAirController Is Nothing Then Return 0
                ' Cost is power × operating hours × price per kWh, divided by 1000.
                Return ((PowerTotalMotorLosses(Compressor) * Compressor.OperatingHours) * Electricity.Cost.Value(EnergyCost.EnergyUnit.DollarPerKiloWattHour)) / 1000D
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Function

        Private Function ElectricityCO2Emissions(ByRef Compressor As Compressor) As Decimal
            Try
                ' As with cost, a missing controller gives 0 emissions.
                If mCompressedAirController Is Nothing Then Return 0
                ' Emissions are power × operating hours × the kg-per-kWh ratio, without the
                ' division by 1000 used for cost.
                Return (PowerTotalMotorLosses(Compressor) * Compressor.OperatingHours) * Electricity.CO2.Value(Co2Ratio.Co2RatioUnit.KiloPerKiloWattHour)
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Function

        ''' <summary>
        ''' Returns the sum, in kg/min, of each stage's stored CoolingWaterAirFlowRate, counting
        ''' only stages whose value is valid. It returns -1 when there are no stages or none has a
        ''' valid flow.
        ''' </summary>
        Private Function CoolingWaterAirFlowrateTotal(ByRef Compressor As Compressor) As Decimal
            Try
                ' Starting at -1 means a compressor with no valid stage flows reports the failure
                ' value instead of 0.
                Dim mTotalCoolingWaterAirFlowrate As Decimal = -1D
                If Compressor.CompressorStage Is Nothing Then Return -1
                For Each StageIndex As Integer In Compressor.CompressorStage.Keys
                    If UnitUtil.IsValidNumber(Compressor.CompressorStage(StageIndex).CoolingWaterAirFlowRate) Then
                        ' The first valid stage resets the total from -1 to 0 before adding, so
                        ' the -1 start never enters the sum.
                        If IsValidNumber(mTotalCoolingWaterAirFlowrate) = False Then mTotalCoolingWaterAirFlowrate = 0.0D
                        mTotalCoolingWaterAirFlowrate += Compressor.CompressorStage(StageIndex).CoolingWaterAirFlowRate.Value(MassFlow.Unit.KiloPerMinute)
                    End If
                Next
                Return mTotalCoolingWaterAirFlowrate
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Function

        ''' <summary>
        ''' Returns Cooling Temperature from Cooling System Name.
        ''' </summary>
        ''' <remarks>Effective Status Report 007</remarks>
        Private Function Cooling_Temperature(ByRef Compressor As Compressor, ByVal StageIndex As Integer) As Decimal
            ' Looks up the stage by index and defers to the stage overload.
            Try
                ' A missing stage dictionary or index gives 0, not -1, so callers see a cooling
                ' temperature of 0.
                If Compressor.CompressorStage Is Nothing Then Return 0.0D
                If Compressor.CompressorStage.ContainsKey(StageIndex) = False Then Return 0.0D
                Return Cooling_Temperature(Compressor.CompressorStage(StageIndex))
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Function

        ''' <summary>
        ''' Returns Cooling Temperature from Cooling System Name.
        ''' </summary>
        ''' <remarks>Effective Status Report 007</remarks>
        Private Function Cooling_Temperature(ByVal Stage As CompressorStage) As Decimal
            Try
                ' With no cooling system name, the stage's own TinCoolingStage is used. Otherwise
                ' the temperature comes from GetValidTinCoolingTemperature for that named system.
                If IsNullOrEmptyString(Stage.CoolingSystemName) Then Return Stage.TinCoolingStage
                Return GetValidTinCoolingTemperature(Stage.CoolingSystemName)
            Catch ex As Exception
                ' Unlike the other helpers, this overload writes the exception to the console
                ' instead of calling ExceptionAppend. It still returns -1.
                Console.WriteLine(ex.ToString)
                Return -1
            End Try
        End Function

#End Region

    End Class

End Namespace
