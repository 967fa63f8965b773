' Computes per-compressor totals and derived figures for a compression room. These include gas
' density from a pressure difference, stage power sums with and without motor losses, oil and air
' heat flows, discharge temperatures, capacity corrected to discharge pressure, and specific
' power. Most methods walk the compressor's CompressorStage dictionary and skip key -2, while
' single-stage and multi-stage machines take reference inlet values from the AFTERCOOLER_INDEX
' stage or stage 1 respectively. Several results chain: SpecificPowerUsage uses
' PowerTotalMotorLosses, which uses PowerTotal, and CompressorAverageFlowDischargePressure uses
' CompressorCapacityDischargePressure. Each method catches exceptions, reports them through
' ExceptionAppend and returns a -1 value, so callers must treat -1 as "not computed".
Imports System.Xml.Serialization
Imports GalviNor.Integration.Framework.Compression
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Util
Imports GalviNor.Util.Collections
Imports GalviNor.Util.Extension
Imports GalviNor.Units


Imports System.Windows.Forms


Namespace Compression

    Partial Public Class CompressionRoom
        Inherits BaseFramework.AEquipmentRoom

#Region "Fields"



#End Region

        ''' <summary>
        ''' Looks the compressor up by name among the room's equipment and derives density from the
        ''' pressure difference Pressure1 minus Pressure2, the compressor's molar mass in g/mol and
        ''' the inlet temperature; an unknown name, a non-compressor entry or any invalid input
        ''' yields a density of -1.
        ''' </summary>
        Public Function AirDensity(ByVal CompressorName As String, ByVal Tin As Units.Temperature, ByVal Pressure1 As Units.Pressure, ByVal Pressure2 As Units.Pressure) As Units.Density
            Try
                Dim objCompressor As Compressor = Nothing
                Dim objEquip As Object = marrEquipments.Find(CompressorName)

                If (TypeOf (objEquip) Is Compressor) Then
                    objCompressor = CType(objEquip, Compressor)
                Else
                    Return New Units.Density(-1.0)
                End If

                If (Units.UnitUtil.AreValidNumbers(New Units.AMeasure() {Tin, Pressure1, Pressure2})) Then
                    ' Both pressures are read in psi before subtracting, so mixed input units
                    ' still agree; for example 100 psi and 14.7 psi give a deltaP of 85.3 psi.
                    Dim deltaP As Units.Pressure = New Units.Pressure(Pressure1.Value(Units.Pressure.Unit.psi) - Pressure2.Value(Units.Pressure.Unit.psi), Units.Pressure.Unit.psi)
                    Return Units.Density.GenerateGasDensity(deltaP, objCompressor.MolarMass.Value(MolecularWeight.Unit.GramPerMol), Tin)
                Else
                    Return New Units.Density(-1.0)
                End If
            Catch ex As Exception
                ExceptionAppend(ex)
                Return New Units.Density(-1.0)
            End Try
        End Function

        ''' <summary>
        ''' Accepts the second value as a PressureDrop, re-wraps its psi magnitude as a Pressure and
        ''' delegates to the overload above, which does the lookup and validation.
        ''' </summary>
        Public Function AirDensity(ByVal CompressorName As String, ByVal Tin As Units.Temperature, ByVal Pressure1 As Units.Pressure, ByVal Pressure2 As Units.PressureDrop) As Units.Density
            Try
                Return AirDensity(CompressorName, Tin, Pressure1, New Units.Pressure(Pressure2.Value(Units.PressureDrop.Unit.psi), Units.Pressure.Unit.psi))
            Catch ex As Exception
                ExceptionAppend(ex)
                Return New Units.Density(-1.0)
            End Try
        End Function

        'Active power total kW
        Private Function PowerTotal(ByRef [Compressor] As Compressor) As Decimal
            ' Sums PowerMechanicalLosses over all stages except key -2, skipping stages whose
            ' value is not a valid number, so a compressor with no usable stages totals 0 rather
            ' than -1.
            Try
                Dim dPowerTotal As Decimal = 0
                For Each StageKey As Integer In [Compressor].CompressorStage.Keys
                    If (StageKey = -2) Then Continue For
                    If (IsValidNumber(CType([Compressor].CompressorStage(StageKey), CompressorStage).PowerMechanicalLosses)) Then
                        dPowerTotal += CType([Compressor].CompressorStage(StageKey), CompressorStage).PowerMechanicalLosses
                    End If
                Next
                Return dPowerTotal
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Function


        ''' <summary>
        '''Active power store droit total kW (PowerTotal / EnergyEfficiencyConstant)
        ''' </summary>
        ''' <param name="Compressor"></param>
        ''' <returns>kW</returns>
        ''' <remarks></remarks>
        Private Function PowerTotalMotorLosses(ByRef [Compressor] As Compressor) As Decimal
            ' Divides the stage power total by motor efficiency given as a percent; for example 45
            ' kW at 90 gives 45 / 0.9 = 50 kW. An efficiency that is not a valid denominator
            ' returns 0, unlike the full-load variant below, which returns -1.
            Try
                If (IsValidDenominator([Compressor].MotorEfficiency / 100)) Then
                    Return PowerTotal([Compressor]) / ([Compressor].MotorEfficiency / 100)
                End If
                Return 0.0
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Function


        ''' <summary>
        ''' Same aggregation as PowerTotal but over PowerFullLoadMechanicalLosses, again skipping
        ''' key -2 and invalid stage values.
        ''' </summary>
        Private Function PowerFullLoadMechanicalLossesTotal(ByRef [Compressor] As Compressor) As Decimal
            Try
                Dim powerTotal As Decimal = 0
                For Each StageKey As Integer In [Compressor].CompressorStage.Keys
                    If (StageKey = -2) Then Continue For
                    If (IsValidNumber(CType([Compressor].CompressorStage(StageKey), CompressorStage).PowerFullLoadMechanicalLosses)) Then
                        powerTotal += CType([Compressor].CompressorStage(StageKey), CompressorStage).PowerFullLoadMechanicalLosses
                    End If
                Next
                Return powerTotal
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Function
        ''' <summary>
        ''' Active power total [kW]
        ''' PowerTotal / EnergyEfficiencyConstant
        ''' </summary>
        ''' <param name="Compressor"></param>
        ''' <returns>[kW]</returns>
        ''' <remarks></remarks>
        Private Function PowerFullLoadMotorLossesTotal(ByRef [Compressor] As Compressor) As Decimal
            ' The guard tests the raw efficiency percent, while the division uses efficiency /
            ' 100; an invalid efficiency returns -1.
            Try
                If (IsValidDenominator([Compressor].MotorEfficiency)) Then
                    Return PowerFullLoadMechanicalLossesTotal([Compressor]) / ([Compressor].MotorEfficiency / 100)
                End If
                Return -1.0
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Function
        'Oil flowrate m3/s
        Private Function OilFlowrate(ByRef [Compressor] As Compressor) As Decimal
            ' Oil flow only applies to oil-injected screw compressors; every other type returns -1
            ' before any stage is read.
            Try
                If ([Compressor].Type_Compressor <> CompressorType.ScrewOilInjected) Then
                    Return -1
                End If

                Dim dOilFlowrate As Decimal = 0
                For Each StageKey As Integer In [Compressor].CompressorStage.Keys
                    If StageKey = -2 Then
                        Continue For
                    Else
                        ' Oil_Volume is added as is, with no validity test, unlike the power sums
                        ' above.
                        dOilFlowrate += [Compressor].CompressorStage(StageKey).Oil_Volume
                    End If
                Next
                Return dOilFlowrate
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Function


        'Heat flow rate of oil [kW]
        Private Function QOilFullLoad(ByRef [Compressor] As Compressor, ByVal Tin As Decimal, ByVal Tout As Decimal, ByVal ToutFullLoad As Decimal, ByVal PowerFullLoad As Decimal) As Decimal
            ' Heat carried away by oil at full load, computed two ways depending on gas type; Tout
            ' is used only in the air branch and Tin, ToutFullLoad and PowerFullLoad only in the
            ' other-gas branch.
            Try
                Dim objProp As New AirSteam.AirProperties()

                ' Discharge temperature is read in Celsius and passed through TryParse before
                ' being used in the enthalpy lookup.
                Dim TSupplyAirCel As Decimal = TryParse([Compressor].CompressorDischargeTemperature.Value(Temperature.Unit.Celsius))

                Select Case [Compressor].GasType
                    Case EnumGasType.Air
                        Dim hTSupplyAir As Decimal = 0
                        Dim hIn As Decimal = 0
                        QOilFullLoad = 0
                        hTSupplyAir = objProp.EnthalpyAbsoluteHumidity(TSupplyAirCel)
                        ' The second enthalpy is taken at Tout offset by CelToKel(0), and the
                        ' difference from the discharge enthalpy drives the oil heat.
                        hIn = objProp.EnthalpyAbsoluteHumidity(Tout - CelToKel(0))

                        ' Checked after the enthalpy lookups: if the room is flagged invalid at
                        ' that point, -1 is returned instead of a heat value.
                        If (Not Me.IsValid) Then Return -1.0

                        If ([Compressor].Type_Compressor = CompressorType.ScrewOilInjected) Then
                            ' Oil heat equals mass flow in kg/s times the enthalpy difference;
                            ' only oil-injected screw machines get a non-zero value, all other
                            ' types get 0.
                            QOilFullLoad = GetCompressorCapacity([Compressor]).Value(CType(Units.AbstractVolumeFlow.Unit.KiloPerSecond, GalviNor.Units.AMeasure.Unit)) * (hTSupplyAir - hIn)
                        Else
                            QOilFullLoad = 0.0
                        End If

                        Return QOilFullLoad
                    Case EnumGasType.OtherGas

                        ' Uses the non-short-circuit And, so every operand is evaluated; any
                        ' invalid input returns -1.
                        If (Not (IsValidNumber(ToutFullLoad) And IsValidNumber(Tin) And IsValidNumber(PowerFullLoad) And IsValidNumber([Compressor].CompressorDischargeTemperature.Value(Temperature.Unit.Celsius)))) Then Return -1
                        ' A full-load outlet equal to the inlet temperature would make the
                        ' denominator zero, so that case returns -1.
                        If (Not IsValidDenominator(ToutFullLoad - Tin)) Then Return -1

                        ' Scales full-load power by the fraction of the temperature rise not seen
                        ' at discharge; for example 100 kW with ToutFullLoad 360, discharge 340 K
                        ' and Tin 300 gives 100 × 20 / 60 ≈ 33.3 kW.
                        Return PowerFullLoad * (ToutFullLoad - [Compressor].CompressorDischargeTemperature.Value(Temperature.Unit.Kelvin)) / (ToutFullLoad - Tin)
                    Case Else

                End Select
                ' Gas types other than Air and OtherGas fall through to -1.
                Return -1.0
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Function

        'Heat flow rate of oil [kW]
        Private Function QOilTotal(ByRef [Compressor] As Compressor) As Decimal
            ' Sums each stage's QOilAverageLoad except key -2, with no per-stage validity test;
            ' non oil-injected screw compressors return -1.
            Try
                If ([Compressor].Type_Compressor <> CompressorType.ScrewOilInjected) Then
                    Return -1
                End If

                Dim dHeatFlowOil As Decimal = 0
                For Each StageKey As Integer In [Compressor].CompressorStage.Keys
                    If StageKey = -2 Then
                        Continue For
                    Else
                        dHeatFlowOil += [Compressor].CompressorStage(StageKey).QOilAverageLoad
                    End If
                Next
                Return dHeatFlowOil
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Function
        ''' <summary>
        ''' Sums QAirAverageLoad in kW over stages other than -2, ignoring stages whose value is not
        ''' a valid number.
        ''' </summary>
        Private Function QAirTotal(ByRef [Compressor] As Compressor) As Decimal
            Try
                Dim dHeatFlowAir As Decimal = 0
                For Each StageKey As Integer In [Compressor].CompressorStage.Keys
                    If (StageKey = -2) Then
                        Continue For
                    Else
                        If (UnitUtil.IsValidNumber([Compressor].CompressorStage(StageKey).QAirAverageLoad)) Then
                            dHeatFlowAir += [Compressor].CompressorStage(StageKey).QAirAverageLoad.Value(Units.HeatLoad.Unit.KiloWatt)
                        End If
                    End If
                Next
                Return dHeatFlowAir
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Function


        ''' <summary>
        ''' Both branches make the same call; the compressor only needs either stage 1 or the
        ''' aftercooler stage to exist, otherwise the flow is 0. The ambient temperature is read in
        ''' Celsius, offset by Zero_Celcius and requested in SI units.
        ''' </summary>
        Private Function AirFlowrate(ByRef [Compressor] As Compressor) As Decimal
            Try
                If ([Compressor].CompressorStage.ContainsKey(1)) Then
                    Return AirFlowAverageLoad([Compressor], TryParse([Compressor].AmbientAirTemperature.Value(Temperature.Unit.Celsius)) + Zero_Celcius, Units.enumUnit.SI)
                ElseIf ([Compressor].CompressorStage.ContainsKey(AFTERCOOLER_INDEX)) Then
                    Return AirFlowAverageLoad([Compressor], TryParse([Compressor].AmbientAirTemperature.Value(Temperature.Unit.Celsius)) + Zero_Celcius, Units.enumUnit.SI)
                Else
                    Return 0
                End If
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Function


        ''' <summary>
        ''' Returns the capacity converted to kg/s when stage 1 or the aftercooler stage exists,
        ''' else 0; GetCompressorCapacity is called even when neither key is present.
        ''' </summary>
        Private Function FullLoadAirDeliveryKgS(ByRef [Compressor] As Compressor) As Decimal
            Try
                Dim compressorCapacity As Units.VolumeFlowGas = GetCompressorCapacity([Compressor])

                If ([Compressor].CompressorStage.ContainsKey(1)) Then
                    Return compressorCapacity.Value(CType(Units.AbstractVolumeFlow.Unit.KiloPerSecond, GalviNor.Units.AMeasure.Unit))
                ElseIf ([Compressor].CompressorStage.ContainsKey(AFTERCOOLER_INDEX)) Then
                    Return compressorCapacity.Value(CType(Units.AbstractVolumeFlow.Unit.KiloPerSecond, GalviNor.Units.AMeasure.Unit))
                Else
                    Return 0
                End If
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Function


        ''' <summary>
        ''' dSumTotTemp starts at -1 as a "no data" marker and is reset to 0 at the first valid
        ''' stage, so a compressor with no valid ToutPartLoad returns -1.
        ''' </summary>
        Private Function AverageDischargeTemperature(ByRef [Compressor] As Compressor) As Decimal
            Try
                Dim dSumTotTemp As Decimal = -1
                For Each StageKey As Integer In [Compressor].CompressorStage.Keys
                    If (StageKey = -2) Then Continue For
                    If (UnitUtil.IsValidNumber([Compressor].CompressorStage(StageKey).ToutPartLoad)) Then
                        Dim iTmp As Decimal = [Compressor].CompressorStage(StageKey).ToutPartLoad.Value(Temperature.Unit.Kelvin)
                        ' Each Kelvin reading is shifted by Zero_Celcius before summing.
                        iTmp = iTmp - Zero_Celcius
                        If (Not IsValidNumber(dSumTotTemp)) Then dSumTotTemp = 0
                        dSumTotTemp += iTmp
                    End If
                Next
                ' Divides by NbOfStage, not by the count of stages that had valid readings; offset
                ' values 80 and 90 with NbOfStage 2 give 85.
                If (IsValidDenominator([Compressor].NbOfStage) And IsValidNumber(dSumTotTemp)) Then Return dSumTotTemp / [Compressor].NbOfStage
                Return -1
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Function

        ''' <summary>
        ''' Corrects capacity in cfm to discharge conditions using Boyle's and Charles's laws:
        ''' capacity × Pin / (discharge psig + 14.7, i.e. absolute psi) × (aftercooler outlet K /
        ''' inlet K).
        ''' </summary>
        Private Function CompressorCapacityDischargePressure(ByRef [Compressor] As Compressor) As Decimal
            Try
                Dim CompressorPinRef As Decimal = 0 'psig
                Dim CompressorTinRef As Decimal = 0 'Kelvin
                Dim CompressorCapacity As Units.VolumeFlowGas = GetCompressorCapacity([Compressor])

                ' Reference inlet pressure and temperature come from the aftercooler stage on
                ' one-stage machines and from stage 1 otherwise; if that key is absent both stay
                ' 0, and the Decimal division by a zero Tin throws, is caught and returns -1.
                If ([Compressor].NbOfStage = 1) Then
                    If ([Compressor].CompressorStage.ContainsKey(AFTERCOOLER_INDEX)) Then 'Always get first stage in case of 1 stage compressor

                        CompressorPinRef = [Compressor].CompressorStage(AFTERCOOLER_INDEX).Pin
                        CompressorTinRef = [Compressor].CompressorStage(AFTERCOOLER_INDEX).Tin
                    End If
                Else
                    If ([Compressor].CompressorStage.ContainsKey(1)) Then 'Always get first stage
                        CompressorPinRef = [Compressor].CompressorStage(1).Pin
                        CompressorTinRef = [Compressor].CompressorStage(1).Tin
                    End If
                End If

                ' A zero or invalid gauge discharge pressure returns 0 rather than -1.
                If (IsValidDenominator([Compressor].DischargePressure.Value(Units.Pressure.Unit.psiG))) Then
                    If ([Compressor].IsCalculBasedOnBaseCase) Then
                        ' In base-case mode the ambient temperature comes from the controller in
                        ' Celsius and is converted to Kelvin.
                        Dim TAmbiantKelvin As Decimal = CelToKel(mCompressedAirController.GetCompressorProperty(enumCompressor.AmbiantAirGasTemperature, [Compressor].Name, True)) 'Ambient temperature in Kelvin converted from celsius.
                        ' The extra Tin / ambient factor cancels Tin, so the result scales with
                        ' aftercooler temperature over ambient. For example 100 cfm, Pin 14.7 and
                        ' 100 psig give 100 × 14.7 / 114.7 ≈ 12.82 before the temperature ratios.
                        CompressorCapacityDischargePressure = (CompressorCapacity.Value(CType(Units.AbstractVolumeFlow.Unit.cfm, GalviNor.Units.AMeasure.Unit)) * CompressorPinRef) / (([Compressor].DischargePressure.Value(Units.Pressure.Unit.psiG) + 14.7)) * ([Compressor].TemperatureAfterAftercooler.Value(Units.Temperature.Unit.Kelvin) / CompressorTinRef) * (CompressorTinRef / TAmbiantKelvin)
                        Return CompressorCapacityDischargePressure
                    Else
                        CompressorCapacityDischargePressure = (CompressorCapacity.Value(CType(Units.AbstractVolumeFlow.Unit.cfm, GalviNor.Units.AMeasure.Unit)) * CompressorPinRef) / (([Compressor].DischargePressure.Value(Units.Pressure.Unit.psiG) + 14.7)) * ([Compressor].TemperatureAfterAftercooler.Value(Units.Temperature.Unit.Kelvin) / CompressorTinRef)
                        Return CompressorCapacityDischargePressure
                    End If


                Else
                    Return 0
                End If
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Function

        ''' <summary>
        ''' AvgLoad is filled from PercentageTimeStop and AvgSpeed from Average_Load; the result is
        ''' discharge-pressure capacity × AvgSpeed% × (1 − AvgLoad%). For example 12.82 with 80 and
        ''' 25 gives 12.82 × 0.8 × 0.75 ≈ 7.69.
        ''' </summary>
        Private Function CompressorAverageFlowDischargePressure(ByRef [Compressor] As Compressor) As Decimal
            Try
                Dim AvgLoad As Decimal = TryParse([Compressor].PercentageTimeStop)
                Dim AvgSpeed As Decimal = TryParse(Average_Load([Compressor]))
                Dim TinRef As Decimal = 0

                ' Same reference-stage choice as CompressorCapacityDischargePressure; a missing
                ' key leaves TinRef at 0, which makes the base-case division throw and return -1.
                If ([Compressor].NbOfStage = 1) Then
                    If ([Compressor].CompressorStage.ContainsKey(AFTERCOOLER_INDEX)) Then 'Always get first stage in case of 1 stage compressor
                        TinRef = [Compressor].CompressorStage(AFTERCOOLER_INDEX).Tin
                    End If
                Else
                    If ([Compressor].CompressorStage.ContainsKey(1)) Then 'Always get first stage
                        TinRef = [Compressor].CompressorStage(1).Tin
                    End If
                End If
                If ([Compressor].IsCalculBasedOnBaseCase) Then
                    Dim TAmbiantKelvin As Decimal = mCompressedAirController.GetCompressorProperty(enumCompressor.AmbiantAirGasTemperature, [Compressor].Name, True)
                    ' The ambient value is converted to Kelvin only when it is a valid number,
                    ' otherwise it is used unchanged.
                    If (IsValidNumber(TAmbiantKelvin)) Then TAmbiantKelvin = CelToKel(TAmbiantKelvin)
                    Return ((CompressorCapacityDischargePressure([Compressor]) * AvgSpeed) / 100) * (1 - (AvgLoad / 100)) * (TAmbiantKelvin / TinRef)
                End If
                Return ((CompressorCapacityDischargePressure([Compressor]) * AvgSpeed) / 100) * (1 - (AvgLoad / 100))
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Function


        'Active power store droit total kW (PowerTotal / EnergyEfficiencyConstant)
        Private Function SpecificPowerUsage(ByRef [Compressor] As Compressor) As Decimal
            ' Divides motor-loss power by average air flow requested in US units and multiplies by
            ' 100; for example 50 kW over a flow of 250 gives 20. An invalid flow and any
            ' exception both fall through to -1.
            Try
                Dim _AirFlowAverageLoad As Decimal = AirFlowAverageLoad([Compressor], [Compressor].AmbientAirTemperature.Value(Temperature.Unit.Celsius) + Zero_Celcius, Units.enumUnit.US)
                If (IsValidDenominator(_AirFlowAverageLoad)) Then
                    Return (PowerTotalMotorLosses([Compressor]) / _AirFlowAverageLoad) * 100
                End If
            Catch ex As Exception
                ExceptionAppend(ex)
            End Try
            Return -1
        End Function


        'Minimal Discharge Temperature C (All stage)
        Private Function MinDischargeTemperature(ByRef [Compressor] As Compressor) As Decimal
            ' A Nothing stage dictionary returns 0. Otherwise rTOut starts at -1 as "unset", so
            ' the first stage other than -2 always sets it and later stages only replace it when
            ' lower; readings of 40 then 25 °C give 25.
            Try
                If ([Compressor].CompressorStage Is Nothing) Then Return 0
                Dim rTOut As Decimal = -1
                For Each StageKey As Integer In [Compressor].CompressorStage.Keys
                    If (StageKey = -2) Then Continue For
                    If ([Compressor].CompressorStage(StageKey).ToutPartLoad.Value(Temperature.Unit.Celsius) < rTOut _
                        Or rTOut = -1) Then

                        rTOut = [Compressor].CompressorStage(StageKey).ToutPartLoad.Value(Temperature.Unit.Celsius)
                    End If
                Next
                Return rTOut 'En degree 
            Catch ex As Exception

                ExceptionAppend(ex)
                Return -1

            End Try


        End Function

    End Class

End Namespace
