' Computes room-level results for a compression room by walking marrEquipments, recalculating each
' compressor or cooling system in place and summing one quantity per public function. Each
' recalculation overwrites the stored CompressorResults or CoolingSystemResults on the equipment
' object, so every call also refreshes that equipment's state. The sums start at Decimal.MaxValue
' and are reset to zero just before the first valid contribution, so a room with nothing valid to
' add returns MaxValue rather than zero. The centralized aftercooler calculation combines the
' aftercooler stages of its attached compressors into heat-weighted temperatures and a coolant
' flow rate. Failures are caught and reported as MaxValue-based or empty results instead of being
' thrown.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Units
Imports GalviNor.Util

Namespace Compression


    Partial Public Class CompressionRoom
        Inherits AEquipmentRoom


#Region "Aftercooler Calculation"
        ''' <summary>
        ''' Calculate the complete Aftercooler
        ''' </summary>
        ''' <returns>CentralizedAftercoolerResults </returns>
        ''' <remarks></remarks>
        Private Function CalculateCentralizedAftercoolerResults(Name As String) As CentralizedAftercoolerResults

            ' Starts as a default instance and is replaced by an empty result on any early exit,
            ' so callers always get a non-null object.
            Dim CentralizedAftercoolerResults As New CentralizedAftercoolerResults
            ' Despite the name, this ends up as a heat-weighted sum of compressor temperatures
            ' after intercoolers, not a Cp times delta T product.
            Dim SumCpDeltaT As Decimal = 0
            Dim SumQAir As Decimal = 0
            Dim SumToutCpQAir As Decimal = 0
            Dim CpColdFluidCentralizedAftercooler As Decimal = 0


            ' A blank name yields an empty result, and no aftercooler state is touched.
            If UtilModule.IsNullOrEmptyString(Name) Then
                Return New CentralizedAftercoolerResults(Nothing)
            End If

            Dim BaseEq As BaseEquipment = marrEquipments.Find(Name)

            ' TypeOf on Nothing is False, so a name Find does not resolve also lands here, as does
            ' a name that belongs to another kind of equipment.
            If TypeOf (BaseEq) IsNot CentralizedAftercooler Then
                Return New CentralizedAftercoolerResults(Nothing)
            End If

            Dim CentralizedAftercooler As CentralizedAftercooler = DirectCast(BaseEq, CentralizedAftercooler)

            Try
                ' Placeholder only; both temperatures are overwritten further down on every path
                ' that reaches the Return at the end.
                CentralizedAftercoolerResults.TinCentralizedAftercooler = New Temperature(99999999999D, Temperature.Unit.Celsius)

                For Each BaseEquipment As BaseEquipment In marrEquipments

                    If TypeOf (BaseEquipment) Is Compressor Then

                        Dim Compressor As Compressor = DirectCast(BaseEquipment, Compressor)

                        ' Every compressor in the room is recalculated, including those attached
                        ' to other aftercoolers, before the name match is checked.
                        Compressor.CompressorResults = CalculateCompressor(Compressor.Name)

                        If Compressor.CentralizedAftercoolerName = CentralizedAftercooler.Name Then

                            ' One invalid attached compressor invalidates the whole aftercooler;
                            ' this exit returns an empty result without writing it to the
                            ' aftercooler's CentralizedAftercoolerResults.
                            If Not Compressor.IsValid Then
                                CentralizedAftercooler.IsValid = False
                                CentralizedAftercoolerResults = New CentralizedAftercoolerResults(Nothing)
                                Return CentralizedAftercoolerResults
                            End If

                            ' Attached compressors without a stage keyed by AFTERCOOLER_INDEX add
                            ' nothing to the energy, flow or temperature sums.
                            If Compressor.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then

                                CentralizedAftercoolerResults.EnergyAvailableInAir = CentralizedAftercoolerResults.EnergyAvailableInAir.Add(Compressor.CompressorStage(AFTERCOOLER_INDEX).QAirAverageLoad)
                                CentralizedAftercoolerResults.CompressedAirFlowRate += Compressor.CompressorResults.AirDelivery.Value(MassFlow.Unit.KiloPerSecond)

                                SumToutCpQAir += (Compressor.CompressorStage(AFTERCOOLER_INDEX).ToutFullLoad - Zero_Celcius) *
                                    Compressor.CompressorStage(AFTERCOOLER_INDEX).QAirAverageLoad.Value(HeatLoad.Unit.KiloWatt)
                                SumQAir += Compressor.CompressorStage(AFTERCOOLER_INDEX).QAirAverageLoad.Value(HeatLoad.Unit.KiloWatt)
                                SumCpDeltaT += Compressor.TemperatureAfterIntercoolers.Value(Temperature.Unit.Celsius) *
                                    Compressor.CompressorStage(AFTERCOOLER_INDEX).QAirAverageLoad.Value(HeatLoad.Unit.KiloWatt)
                            End If
                        End If
                    End If
                Next

                ''''''''''calculate average Cp * delta T
                If UtilModule.IsValidDenominator(SumQAir) Then
                    ' Weighted means divide by the total heat; with zero total heat the Else
                    ' branch is taken and both temperatures become MaxValue.
                    CentralizedAftercoolerResults.TinCentralizedAftercooler = New Temperature(SumToutCpQAir / SumQAir, Temperature.Unit.Celsius)
                    CentralizedAftercoolerResults.ToutCentralizedAftercooler = New Temperature(SumCpDeltaT / SumQAir, Temperature.Unit.Celsius)
                Else
                    CentralizedAftercoolerResults.TinCentralizedAftercooler = New Temperature(Decimal.MaxValue)
                    CentralizedAftercoolerResults.ToutCentralizedAftercooler = New Temperature(Decimal.MaxValue)
                End If
                ''''''end of  average cpdeltat calculation
                '''''''''calculate C for Air or water
                Select Case CentralizedAftercooler.CoolingType
                    Case enumCoolingType.Air
                        ' Only air or water cooling gets a specific heat; any other cooling type
                        ' leaves Cp at 0, which fails the denominator test below.
                        CpColdFluidCentralizedAftercooler = SpecificHeat.GenerateAirCP.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                    Case enumCoolingType.Water
                        CpColdFluidCentralizedAftercooler = SpecificHeat.GenerateWaterCP.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                    Case Else
                        CpColdFluidCentralizedAftercooler = 0
                End Select
                '''''' end of c for Air or water
                '''''''calculate Water flow to team.
                If UtilModule.IsValidDenominator(CpColdFluidCentralizedAftercooler) And UtilModule.IsValidDenominator(CentralizedAftercooler.ToutCoolingWaterAir.Value(Temperature.Unit.Celsius) - CoolingTemperature(CentralizedAftercooler)) Then
                    CentralizedAftercoolerResults.CoolingWaterAirFlowRate = New MassFlow(
                    ((CentralizedAftercoolerResults.EnergyAvailableInAir.Value(HeatLoad.Unit.KiloWatt) / CpColdFluidCentralizedAftercooler) / (CentralizedAftercooler.ToutCoolingWaterAir.Value(Temperature.Unit.Celsius) - CoolingTemperature(CentralizedAftercooler))) * 60L, MassFlow.Unit.KiloPerMinute)
                    ' A negative flow, meaning the coolant outlet is set below its inlet, is
                    ' reported as MaxValue like the zero-denominator case.
                    If CentralizedAftercoolerResults.CoolingWaterAirFlowRate.Value(MassFlow.Unit.KiloPerMinute) < 0 Then
                        CentralizedAftercoolerResults.CoolingWaterAirFlowRate = New MassFlow(Decimal.MaxValue)
                    End If
                Else
                    CentralizedAftercoolerResults.CoolingWaterAirFlowRate = New MassFlow(Decimal.MaxValue)
                End If
                '''''''end of calculate Water flow to team.

                CentralizedAftercooler.CentralizedAftercoolerResults = CentralizedAftercoolerResults
            Catch ex As Exception
                ' On any error the aftercooler is marked invalid and its stored results are
                ' cleared as well as the returned ones.
                Console.WriteLine(ex.ToString)
                CentralizedAftercooler.IsValid = False
                CentralizedAftercooler.CentralizedAftercoolerResults = New CentralizedAftercoolerResults(Nothing)
                Return New CentralizedAftercoolerResults(Nothing)
            End Try
            Return CentralizedAftercoolerResults

        End Function
#End Region

#Region "calculate air delivery in Kg/s"
        ''' <summary>
        ''' calculate the average air delivery in kg/s.
        ''' </summary>
        ''' <returns>MassFlow</returns>
        ''' <remarks></remarks>
        Public Function AirDeliveryKgS() As MassFlow
            Try


                Dim dblValue As Decimal = Decimal.MaxValue

                For Each BaseEq As BaseEquipment In Me.marrEquipments

                    If TypeOf (BaseEq) IsNot Compressor Then
                        Continue For
                    End If

                    Dim Compressor As Compressor = DirectCast(BaseEq, Compressor)
                    Compressor.CompressorResults = CalculateCompressor(Compressor.Name)
                    ' Compressors whose air delivery is not a valid number are skipped rather than
                    ' making the total invalid.
                    If UnitUtil.IsValidNumber(Compressor.CompressorResults.AirDelivery) = False Then Continue For
                    If Not UtilModule.IsValidNumber(dblValue) Then dblValue = 0

                    dblValue += Compressor.CompressorResults.AirDelivery.Value(MassFlow.Unit.KiloPerSecond)

                Next

                Return New MassFlow(dblValue, MassFlow.Unit.KiloPerSecond)
            Catch ex As Exception
                ExceptionAppend(ex)
                Return New MassFlow(Decimal.MaxValue)
            End Try
        End Function

#End Region

#Region "calculate air delivery in cfm"
        ''' <summary>
        ''' calculate the average air delivery in cfm.
        ''' </summary>
        ''' <returns>VolumeFlowGas</returns>
        ''' <remarks></remarks>
        Public Function AirDeliveryCFM() As VolumeFlowGas
            Try

                Dim TotalFlow As Decimal = Decimal.MaxValue
                Dim TotalMoles As Decimal = Decimal.MaxValue

                For Each BaseEq As BaseEquipment In Me.marrEquipments

                    If TypeOf (BaseEq) IsNot Compressor Then
                        Continue For
                    End If

                    Dim Compressor As Compressor = DirectCast(BaseEq, Compressor)
                    Compressor.CompressorResults = CalculateCompressor(Compressor.Name)

                    If UnitUtil.IsValidNumber(Compressor.CompressorResults.AverageAirDeliveryCFM) = False Then Continue For
                    If Not UtilModule.IsValidNumber(TotalFlow) Then TotalFlow = 0
                    If Not UtilModule.IsValidNumber(TotalMoles) Then TotalMoles = 0

                    ' The cfm unit is cast to the base measure unit type that Value expects.
                    TotalFlow += Compressor.CompressorResults.AverageAirDeliveryCFM.Value(CType(AbstractVolumeFlow.Unit.cfm, GalviNor.Units.AMeasure.Unit))
                    ' Moles are summed alongside the volume flows so the returned gas flow carries
                    ' the combined amount of gas.
                    TotalMoles += Compressor.CompressorResults.AverageAirDeliveryCFM.NumberOfMoles
                Next
                ' Density comes from CalculateCompressorsDensity, and molecular weight is left at
                ' the MaxValue marker.
                Return New VolumeFlowGas(TotalFlow,
                                         CalculateCompressorsDensity(),
                                         New MolecularWeight(Decimal.MaxValue),
                                         TotalMoles,
                                         AbstractVolumeFlow.Unit.cfm)
            Catch ex As Exception
                ExceptionAppend(ex)
                ' The error result uses MaxValue for every component and passes no unit.
                Return New VolumeFlowGas(Decimal.MaxValue,
                                         New Density(Decimal.MaxValue),
                                         New MolecularWeight(Decimal.MaxValue),
                                         Decimal.MaxValue)
            End Try
        End Function

#End Region

#Region "calculate average power usage"
        ''' <summary>
        ''' calculate the average power usage
        ''' </summary>
        ''' <returns>ElectricPower</returns>
        ''' <remarks></remarks>
        Public Function AveragePowerUsage() As ElectricPower
            Try


                ' Uses the same MaxValue-then-zero accumulation as AirDeliveryKgS, summing average
                ' motor power in kW.
                Dim dblValue As Decimal = Decimal.MaxValue

                For Each BaseEq As BaseEquipment In Me.marrEquipments

                    If TypeOf (BaseEq) IsNot Compressor Then
                        Continue For
                    End If

                    Dim Compressor As Compressor = DirectCast(BaseEq, Compressor)
                    Compressor.CompressorResults = CalculateCompressor(Compressor.Name)
                    ' A compressor with invalid power is left out, so the total covers only
                    ' compressors with a valid value.
                    If UnitUtil.IsValidNumber(Compressor.CompressorResults.AverageMotorPowerUsage) = False Then Continue For
                    If Not UtilModule.IsValidNumber(dblValue) Then dblValue = 0

                    dblValue += Compressor.CompressorResults.AverageMotorPowerUsage.Value(ElectricPower.Unit.KiloWatt)

                Next

                Return New ElectricPower(dblValue, ElectricPower.Unit.KiloWatt)
            Catch ex As Exception
                ExceptionAppend(ex)
                Return New ElectricPower(Decimal.MaxValue)
            End Try
        End Function

#End Region

#Region "calculate Energy available in air"
        ''' <summary>
        ''' Calculate Energy Available In Air.
        ''' </summary>
        ''' <returns>HeatLoad</returns>
        ''' <remarks></remarks>
        Public Function EnergyAvailableInAir() As HeatLoad
            Try

                ' Sums each compressor's own EnergyAvailableInAir result in kW, not the
                ' aftercooler-stage QAirAverageLoad used for the centralized aftercooler.
                Dim Value As Decimal = Decimal.MaxValue

                For Each BaseEq As BaseEquipment In Me.marrEquipments

                    If TypeOf (BaseEq) IsNot Compressor Then
                        Continue For
                    End If

                    Dim Compressor As Compressor = DirectCast(BaseEq, Compressor)
                    Compressor.CompressorResults = CalculateCompressor(Compressor.Name)


                    ' Invalid values are skipped; if every compressor is skipped, the MaxValue
                    ' marker is returned.
                    If UnitUtil.IsValidNumber(Compressor.CompressorResults.EnergyAvailableInAir) = False Then Continue For
                    If Not UtilModule.IsValidNumber(Value) Then Value = 0
                    Value += Compressor.CompressorResults.EnergyAvailableInAir.Value(HeatLoad.Unit.KiloWatt)

                Next

                Return New HeatLoad(Value, HeatLoad.Unit.KiloWatt)
            Catch ex As Exception
                ExceptionAppend(ex)
                Return New HeatLoad(Decimal.MaxValue)
            End Try
        End Function

#End Region

#Region "calculate Energy available in oil"
        ''' <summary>
        ''' Calculate Energy Available In Oil.
        ''' </summary>
        ''' <returns>HeatLoad</returns>
        ''' <remarks></remarks>
        Public Function EnergyAvailableInOil() As HeatLoad
            Try

                ' Same accumulation pattern, applied to each compressor's oil heat in kW.
                Dim Value As Decimal = Decimal.MaxValue

                For Each BaseEq As BaseEquipment In Me.marrEquipments

                    If TypeOf (BaseEq) IsNot Compressor Then
                        Continue For
                    End If

                    Dim Compressor As Compressor = DirectCast(BaseEq, Compressor)
                    Compressor.CompressorResults = CalculateCompressor(Compressor.Name)
                    If UnitUtil.IsValidNumber(Compressor.CompressorResults.EnergyAvailableInOil) = False Then Continue For
                    If Not UtilModule.IsValidNumber(Value) Then Value = 0
                    Value += Compressor.CompressorResults.EnergyAvailableInOil.Value(HeatLoad.Unit.KiloWatt)

                Next

                Return New HeatLoad(Value, HeatLoad.Unit.KiloWatt)
            Catch ex As Exception
                ExceptionAppend(ex)
                Return New HeatLoad(Decimal.MaxValue)
            End Try
        End Function

#End Region

#Region "calculate electricity cost"
        ''' <summary>
        ''' Calculate Total Electricity Cost.
        ''' </summary>
        ''' <returns>Decimal</returns>
        ''' <remarks></remarks>
        Public Function ElectricityCost() As [Decimal]
            Try

                ' Plain Decimal totals are checked with UtilModule rather than UnitUtil, and they
                ' keep whatever cost unit the compressor results use.
                Dim Value As [Decimal] = Decimal.MaxValue

                For Each BaseEq As BaseEquipment In Me.marrEquipments

                    If TypeOf (BaseEq) IsNot Compressor Then
                        Continue For
                    End If

                    Dim Compressor As Compressor = DirectCast(BaseEq, Compressor)
                    Compressor.CompressorResults = CalculateCompressor(Compressor.Name)
                    ' Compressors without a valid cost are skipped; no compressors gives MaxValue.
                    If UtilModule.IsValidNumber(Compressor.CompressorResults.ElectricityCost) = False Then Continue For
                    If Not UtilModule.IsValidNumber(Value) Then Value = 0

                    Value += Compressor.CompressorResults.ElectricityCost

                Next

                Return Value
            Catch ex As Exception
                ExceptionAppend(ex)
                Return Decimal.MaxValue
            End Try
        End Function

#End Region

#Region "calculate Total Electricity CO2 emmision"
        ''' <summary>
        ''' calculate the Total Electricity CO2 emmision
        ''' </summary>
        ''' <returns>Decimal</returns>
        ''' <remarks></remarks>
        Public Function ElectricityCO2Emissions() As [Decimal]
            Try

                ' Same pattern as ElectricityCost, summing the CO2 figures from the compressor
                ' results.
                Dim dblValue As [Decimal] = Decimal.MaxValue

                For Each BaseEq As BaseEquipment In Me.marrEquipments

                    If TypeOf (BaseEq) IsNot Compressor Then
                        Continue For
                    End If

                    Dim Compressor As Compressor = DirectCast(BaseEq, Compressor)
                    Compressor.CompressorResults = CalculateCompressor(Compressor.Name)
                    If UtilModule.IsValidNumber(Compressor.CompressorResults.ElectricityCO2Emissions) = False Then Continue For
                    If Not UtilModule.IsValidNumber(dblValue) Then dblValue = 0

                    dblValue += Compressor.CompressorResults.ElectricityCO2Emissions

                Next

                Return dblValue
            Catch ex As Exception
                ExceptionAppend(ex)
                Return Decimal.MaxValue
            End Try
        End Function

#End Region

#Region "calculate heat-recovery (Overall for the room)"
        ''' <summary>
        ''' calculate the average heat-recovery
        ''' </summary>
        ''' <returns>HeatLoad</returns>
        ''' <remarks></remarks>
        Public Function HeatRecovery() As HeatLoad
            Try


                Dim dblValue As Decimal = Decimal.MaxValue

                For Each BaseEq As BaseEquipment In Me.marrEquipments

                    ' Only cooling systems contribute here; compressors are ignored.
                    If TypeOf (BaseEq) IsNot CoolingSystem Then
                        Continue For
                    End If

                    Dim CoolingSystem As CoolingSystem = DirectCast(BaseEq, CoolingSystem)
                    ' Results are recalculated and stored on the system before its HeatRecovery is
                    ' read from the same object.
                    CoolingSystem.CoolingSystemResults = CalculateCoolingSystemResults(CoolingSystem.Name)
                    If UnitUtil.IsValidNumber(CoolingSystem.HeatRecovery) = False Then Continue For
                    If Not UtilModule.IsValidNumber(dblValue) Then dblValue = 0

                    dblValue += CoolingSystem.HeatRecovery.Value(HeatLoad.Unit.KiloWatt)

                Next

                Return New HeatLoad(dblValue, HeatLoad.Unit.KiloWatt)
            Catch ex As Exception
                ExceptionAppend(ex)
                Return New HeatLoad(Decimal.MaxValue)
            End Try
        End Function

#End Region

#Region "calculate Remaining Energy Available"
        ''' <summary>
        ''' calculate the Remaining Energy Available
        ''' </summary>
        ''' <returns>HeatLoad</returns>
        ''' <remarks></remarks>
        Public Function RemainingEnergyAvailable() As HeatLoad
            Try

                ' The total combines the remaining energy of cooling systems with heat from
                ' compressor stages that feed no cooling system.
                Dim dblValue As Decimal = Decimal.MaxValue

                For Each BaseEq As BaseEquipment In Me.marrEquipments

                    If TypeOf (BaseEq) Is CoolingSystem Then
                        Dim CoolingSystem As CoolingSystem = DirectCast(BaseEq, CoolingSystem)
                        CoolingSystem.CoolingSystemResults = CalculateCoolingSystemResults(CoolingSystem.Name)
                        ' Continue For is harmless here because an object that is a CoolingSystem
                        ' is not also checked as a Compressor.
                        If UnitUtil.IsValidNumber(CoolingSystem.EnergyRemaining) = False Then Continue For
                        If Not UtilModule.IsValidNumber(dblValue) Then dblValue = 0
                        dblValue += CoolingSystem.EnergyRemaining.Value(HeatLoad.Unit.KiloWatt)
                    End If

                    If TypeOf (BaseEq) Is Compressor Then
                        Dim cmp As Compressor = DirectCast(BaseEq, Compressor)
                        cmp.CompressorResults = CalculateCompressor(cmp.Name)
                        For Each l As Integer In cmp.CompressorResults.CompressorStage.Keys
                            ' A stage with no cooling system name counts as unclaimed heat, so it
                            ' is added to the remaining energy.
                            If UtilModule.IsNullOrEmptyString(cmp.CompressorResults.CompressorStage(l).CoolingSystemName) Then
                                Dim Value As Decimal
                                ' The stage keyed -2 takes its heat from the compressor's
                                ' EnergyAvailableInOil instead of the stage's QAirAverageLoad. For
                                ' example, a cooling system with 20 kW remaining, an unassigned 15
                                ' kW stage and an unassigned -2 stage with 5 kW of oil heat total
                                ' 40 kW.
                                If l.Equals(-2) Then
                                    Value = cmp.CompressorResults.EnergyAvailableInOil.Value(HeatLoad.Unit.KiloWatt)
                                Else
                                    Value = cmp.CompressorResults.CompressorStage(l).QAirAverageLoad.Value(HeatLoad.Unit.KiloWatt)
                                End If
                                ' Invalid stage values are skipped individually, so one bad stage
                                ' does not stop the other stages from being added.
                                If UtilModule.IsValidNumber(Value) Then
                                    If Not UtilModule.IsValidNumber(dblValue) Then dblValue = 0
                                    dblValue += Value
                                End If

                            End If
                        Next

                    End If

                Next

                ' The sum is built from kW values but is passed to the HeatLoad constructor that
                ' takes no unit.
                Return New HeatLoad(dblValue)
            Catch ex As Exception
                ExceptionAppend(ex)
                Return New HeatLoad(Decimal.MaxValue)
            End Try
        End Function

#End Region

#Region "calculate LMTD function "
        ''' <summary>
        ''' calculate Log Mean Temperature Difference.
        ''' </summary>
        ''' <param name="TemperatureHotIn">Temperature</param>
        ''' <param name="TemperatureHotFinal">Temperature</param>
        ''' <param name="TemperatureColdIn">Temperature</param>
        ''' <param name="TemperatureColdFinal">Temperature</param>
        ''' <returns>Decimal</returns>
        ''' <remarks></remarks>
        Private Function CalculateLMTD(TemperatureHotIn As [Decimal], TemperatureHotFinal As [Decimal], TemperatureColdIn As [Decimal], TemperatureColdFinal As [Decimal]) As Decimal
            Try


                ' Temperature difference at the hot inlet end: hot inlet minus cold outlet, as in
                ' a counterflow arrangement.
                Dim Part1 As [Decimal] = TemperatureHotIn - TemperatureColdFinal
                ' Temperature difference at the hot outlet end: hot outlet minus cold inlet.
                Dim Part2 As [Decimal] = TemperatureHotFinal - TemperatureColdIn

                ' Equal end differences would give 0 / Log(1) = 0 / 0, so the limiting value, the
                ' difference itself, is returned.
                If Part1 = Part2 Then
                    Return Part1
                End If

                ' (ΔT1 − ΔT2) / ln(ΔT1 / ΔT2): 90/40 hot and 20/50 cold give ΔT1 = 40 and ΔT2 =
                ' 20, so 20 / ln 2 ≈ 28.85. Math.Log works in Double and the result is converted
                ' back to Decimal. A zero ΔT2 throws on the Decimal division. Opposite signs give
                ' NaN, which cannot convert to Decimal. Both cases end in the catch and return
                ' MaxValue.
                Return (Part1 - Part2) / Math.Log(Part1 / Part2)
            Catch ex As Exception
                Console.WriteLine(ex.ToString)
                Return Decimal.MaxValue
            End Try
        End Function

#End Region

    End Class
End Namespace
