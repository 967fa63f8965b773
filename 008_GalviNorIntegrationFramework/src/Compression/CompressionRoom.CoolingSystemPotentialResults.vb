' Computes, for one cooling system, the combined heat loads, flows and flow-weighted temperatures
' of every cooler in the room linked to it, and fills a CoolingSystemResults with them. Passes
' over marrEquipments gather aftercooler (compressor and centralized), intercooler and oilcooler
' contributions as sums of temperature times mass flow and of mass flow. Each group turns its sums
' into its own averages, then folds them into room-wide totals before its scratch sums are zeroed
' for the next group. A last pass adds up the air delivery of linked compressors. Decimal.MaxValue
' marks a result that could not be computed, and an invalid linked item or any exception marks the
' cooling system invalid.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Units
Imports GalviNor.Units.UnitUtil
Imports GalviNor.Util.UtilModule

Namespace Compression
    Partial Public Class CompressionRoom
        Inherits BaseFramework.AEquipmentRoom

        ''' <summary>
        ''' Potential results for cooling systems (based on a desired Delta T for compression equipments) 
        ''' </summary>
        ''' <remarks></remarks>
        Private Function CoolingSystem_PotentialResults(ByRef CoolingSystem As CoolingSystem, ByRef Results As CoolingSystemResults) As CoolingSystemResults

            ' Results is ByRef, so when the caller passes Nothing the instance created here is
            ' also written back to the caller's variable; every pass below fills this same object.
            If Results Is Nothing Then Results = New CoolingSystemResults()

            ' Both guards return a fresh CoolingSystemResults built from Nothing instead of the
            ' caller's Results, so Results is left untouched when the cooling system is missing or
            ' already invalid.
            If CoolingSystem Is Nothing Then Return New CoolingSystemResults(Nothing)
            If CoolingSystem.IsValid = False Then Return New CoolingSystemResults(Nothing)


            'Aftercooler
            Dim DeltaT As Decimal

            ' Decimal locals initialized to Nothing start at 0. The before-aftercooler, process
            ' and MCWA sums collect totals across cooler groups and are never reset; the two Tcwa
            ' sums below are scratch sums reused per group.
            Dim CompressorsFinalAirTempbeforeAftercoolerSum As Decimal = Nothing
            Dim CompressorsFinalAirMassFlowbeforeAftercoolerSum As Decimal = Nothing
            Dim AftercoolerFinalTprocessAfterHRMultAirMassSum As Decimal = Nothing
            Dim AftercoolerFinalMprocessSum As Decimal = Nothing
            ' Per-group scratch sums of cooling-medium temperature times cooling flow in kg/min,
            ' return side and supply side; both are zeroed again before the intercooler and
            ' oilcooler passes.
            Dim AftercoolerInitialTcwaMultMassSum As Decimal = Nothing
            Dim AftercoolerFinalTcwaMultMassSum As Decimal = Nothing
            Dim AftercoolerMCWAaftercoolerSum As Decimal = Nothing


            'Intercoolers
            Dim CompressedAirMultTairSum As Decimal = Nothing
            ' Per-group sums of air mass flow times temperature: CompressedAirMultTairSum uses the
            ' air entering the cooler, this one the air leaving it; both are zeroed before the
            ' intercooler pass.
            Dim CompressedAirMultAirMassSum As Decimal = Nothing

            ' Per-group total air mass flow in kg/s, the divisor for both air sums above.
            Dim FinalAirMassFlowIntercoolerSum As Decimal = Nothing


            Dim FinalEnergyAvailable As Decimal = Nothing
            ' Room-wide air totals built from the aftercooler and intercooler groups only; the
            ' oilcooler pass adds nothing to them, so InitialAirTemperature leaves oil-cooled air
            ' out.
            Dim FinalTotalMassFlow As Decimal = Nothing
            Dim FinalTotalMassFlowTemperature As Decimal = Nothing

            'Oilcooler
            Dim PotentialFinalTcwaMultMassSumWithoutHR As Decimal = Nothing
            ' Oil flow in US gal/min times compressor discharge temperature; together with
            ' AftercoolerInitialMoilSum (oil flow times oil return temperature) these give the
            ' oil-flow-weighted temperatures in the oilcooler results.
            Dim OilFlowRateMultTemperatureSum As Decimal = Nothing
            Dim AftercoolerInitialMoilSum As Decimal = Nothing

            Try


                ' DeltaT keeps 0 unless the cooling system's DeltaTHX is a valid number, in which
                ' case it is read in degrees Celsius.
                If IsValidNumber(CoolingSystem.DeltaTHX) Then
                    DeltaT = CoolingSystem.DeltaTHX.Value(DeltaTemperature.Unit.Celsius)
                End If

                ' A new list is created on each call, so equipment items added by an earlier call
                ' on a reused Results do not carry over.
                Results.Equipment_TemperatureList = New List(Of StructEquipmentTemperature)
                'Energy available in Aftercooler
                Results.EnergyAvailableInAftercooler = New HeatLoad(Decimal.MaxValue)
                ' Decimal.MaxValue marks a load or flow that nothing has contributed to yet; the
                ' first contribution replaces it with zero in the proper unit, and a value still
                ' at MaxValue after the loops means no linked cooler of that kind.
                Results.CoolingWaterAirFlowRateInAftercooler = New MassFlow(Decimal.MaxValue)

                ' CoolingType is overwritten by every matching cooler in pass order, so the
                ' returned value is the type of the last linked item visited, or None when nothing
                ' links to this system.
                Results.CoolingType = BaseFramework.Parser.enumCoolingType.None
                ' Aftercooler pass, compressor side. Each compressor's results are recalculated by
                ' name first, because the stage membership test reads CompressorResults while the
                ' stage values are read from the compressor itself.
                For Each be As BaseEquipment In marrEquipments
                    If TypeOf be Is Compressor Then
                        Dim Compressor As Compressor = DirectCast(be, Compressor)
                        Compressor.CompressorResults = CalculateCompressor(Compressor.Name)
                        If Compressor.CompressorResults.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) AndAlso Compressor.CompressorResults.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingSystemName = CoolingSystem.Name Then
                            ' One invalid compressor linked to this system invalidates the system
                            ' (the ByRef flag persists for the caller) and aborts with an empty
                            ' result; sums gathered so far are discarded.
                            If Compressor.IsValid = False Then
                                CoolingSystem.IsValid = False
                                Return New CoolingSystemResults(Nothing)
                            End If
                            If Compressor.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then
                                ' Centralized aftercooler stages are left to the
                                ' CentralizedAftercooler pass below, which adds the centralized
                                ' unit's own flows and energy instead.
                                If Compressor.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingType <> BaseFramework.Parser.enumCoolingType.Centralized Then
                                    ' Each entry records the compressor name, the stage's
                                    ' cooling-medium outlet temperature in Kelvin, the equipment
                                    ' type and item index -1.
                                    Results.AddStructEquipmentItem(Compressor.Name, Compressor.CompressorStage.Item(AFTERCOOLER_INDEX).ToutCoolingStage.Value(Temperature.Unit.Kelvin), BaseEquipmentType.AFTERCOOLER, -1)
                                    Results.CoolingType = Compressor.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingType

                                    If IsValidNumber(Compressor.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingWaterAirFlowRate) Then
                                        ' The first valid stage flow replaces the MaxValue
                                        ' placeholder with 0 kg/min before Add; stages whose flow
                                        ' is not a valid number stay out of this total.
                                        If Not IsValidNumber(Results.CoolingWaterAirFlowRateInAftercooler) Then Results.CoolingWaterAirFlowRateInAftercooler = New MassFlow(0, MassFlow.Unit.KiloPerMinute)
                                        Results.CoolingWaterAirFlowRateInAftercooler = Results.CoolingWaterAirFlowRateInAftercooler.Add(Compressor.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingWaterAirFlowRate)
                                    End If

                                    ' Equals against Decimal.MaxValue detects the placeholder, and
                                    ' the load is reset to 0 kW so Add starts from zero.
                                    If Results.EnergyAvailableInAftercooler.Equals(Decimal.MaxValue) Then
                                        Results.EnergyAvailableInAftercooler = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
                                    End If
                                    Results.EnergyAvailableInAftercooler = Results.EnergyAvailableInAftercooler.Add(Compressor.CompressorStage.Item(AFTERCOOLER_INDEX).QAirAverageLoad)

                                    'aftercooler
                                    If Compressor.Type_Compressor = BaseFramework.Parser.CompressorType.ScrewOilInjected Then
                                        ' Oil-injected screw compressors use the compressor
                                        ' discharge temperature as the air entering the
                                        ' aftercooler; other types use the stage's part-load
                                        ' outlet temperature. Either is weighted by air delivery
                                        ' in kg/s.
                                        CompressedAirMultTairSum += Compressor.CompressorDischargeTemperature.Value(Temperature.Unit.Kelvin) * Compressor.CompressorResults.AirDelivery.Value(MassFlow.Unit.KiloPerSecond) 'kg/s * K = kg*K/s
                                    Else
                                        CompressedAirMultTairSum += Compressor.CompressorStage.Item(AFTERCOOLER_INDEX).ToutPartLoad.Value(Temperature.Unit.Kelvin) * Compressor.CompressorResults.AirDelivery.Value(MassFlow.Unit.KiloPerSecond) 'kg/s * K = kg*K/s
                                    End If
                                    ' The outlet air temperature is offset by Zero_Celcius before
                                    ' weighting, matching the Kelvin inlet products, so both air
                                    ' averages divide by the same air flow sum.
                                    CompressedAirMultAirMassSum += Compressor.CompressorResults.AirDelivery.Value(MassFlow.Unit.KiloPerSecond) * (Compressor.TemperatureAfterAftercooler.Value(Temperature.Unit.Celsius) + Zero_Celcius) 'kg/s * K
                                    FinalEnergyAvailable += Compressor.CompressorStage.Item(AFTERCOOLER_INDEX).QAirAverageLoad.Value(HeatLoad.Unit.KiloWatt)
                                    FinalAirMassFlowIntercoolerSum += Compressor.CompressorResults.AirDelivery.Value(MassFlow.Unit.KiloPerSecond)
                                    ' Supply-side product: the cooling system's supply temperature
                                    ' in Celsius times this stage's cooling flow in kg/min;
                                    ' dividing by the summed flow later gives a flow-weighted
                                    ' supply temperature.
                                    AftercoolerFinalTcwaMultMassSum += CoolingSystem.CoolingWaterAirTemp.Value(Temperature.Unit.Celsius) * Compressor.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingWaterAirFlowRate.Value(MassFlow.Unit.KiloPerMinute)
                                    ' Return-side product: the stage's cooling-medium outlet
                                    ' temperature, offset by Zero_Celcius, times the same kg/min
                                    ' flow.
                                    AftercoolerInitialTcwaMultMassSum += (Compressor.CompressorStage.Item(AFTERCOOLER_INDEX).ToutCoolingStage.Value(Temperature.Unit.Celsius) + Zero_Celcius) * Compressor.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingWaterAirFlowRate.Value(MassFlow.Unit.KiloPerMinute)
                                End If
                            End If
                        End If
                    End If

                Next

                ' Aftercooler pass, centralized side. Centralized aftercoolers linked by
                ' CoolingSystemName add to the same scratch sums as the compressor aftercoolers,
                ' so the averages below cover both kinds.
                For Each be As BaseEquipment In marrEquipments
                    If TypeOf be Is CentralizedAftercooler Then
                        Dim CentralizedAftercooler As CentralizedAftercooler = DirectCast(be, CentralizedAftercooler)
                        If CentralizedAftercooler.CoolingSystemName = CoolingSystem.Name Then
                            ' Same rule as for compressors: an invalid linked unit invalidates the
                            ' system and aborts with an empty result.
                            If CentralizedAftercooler.IsValid = False Then
                                CoolingSystem.IsValid = False
                                Return New CoolingSystemResults(Nothing)
                            End If

                            ' Centralized entries use item index -2 and their air inlet
                            ' temperature in Celsius.
                            Results.AddStructEquipmentItem(CentralizedAftercooler.Name, CentralizedAftercooler.TinCentralizedAftercooler.Value(Temperature.Unit.Celsius), BaseEquipmentType.CENTRALIZEDAFTERCOOLER, -2)
                            Results.CoolingType = CentralizedAftercooler.CoolingType

                            ' Centralized cooling flow joins the same aftercooler flow total,
                            ' under the same placeholder-to-zero rule.
                            If IsValidNumber(CentralizedAftercooler.CoolingWaterAirFlowRate) Then
                                If Not IsValidNumber(Results.CoolingWaterAirFlowRateInAftercooler) Then Results.CoolingWaterAirFlowRateInAftercooler = New MassFlow(0, MassFlow.Unit.KiloPerMinute)
                                Results.CoolingWaterAirFlowRateInAftercooler = Results.CoolingWaterAirFlowRateInAftercooler.Add(CentralizedAftercooler.CoolingWaterAirFlowRate)
                            End If

                            If Results.EnergyAvailableInAftercooler.Equals(Decimal.MaxValue) Then
                                Results.EnergyAvailableInAftercooler = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
                            End If
                            ' Energy is accumulated as a kW sum and rebuilt into a new HeatLoad in
                            ' kW.
                            Results.EnergyAvailableInAftercooler = New HeatLoad(Results.EnergyAvailableInAftercooler.Value(HeatLoad.Unit.KiloWatt) + CentralizedAftercooler.EnergyAvailableInAir.Value(HeatLoad.Unit.KiloWatt), HeatLoad.Unit.KiloWatt)

                            'aftercooler
                            If IsValidNumber(CentralizedAftercooler.TinCentralizedAftercooler) Then
                                ' CompressedAirFlowRate is a plain number multiplied as kg/s, per
                                ' the trailing comment; the inlet temperature is read in Kelvin
                                ' and contributes only when it is valid.
                                CompressedAirMultTairSum += CentralizedAftercooler.TinCentralizedAftercooler.Value(Temperature.Unit.Kelvin) * CentralizedAftercooler.CompressedAirFlowRate 'kg/s * K = kg*K/s
                            End If
                            CompressedAirMultAirMassSum += CentralizedAftercooler.CompressedAirFlowRate * (CentralizedAftercooler.CompressedAirTempAfterCA + Zero_Celcius) 'kg/s * K
                            FinalEnergyAvailable += CentralizedAftercooler.EnergyAvailableInAir.Value(HeatLoad.Unit.KiloWatt)
                            FinalAirMassFlowIntercoolerSum += CentralizedAftercooler.CompressedAirFlowRate
                            AftercoolerFinalTcwaMultMassSum += CoolingSystem.CoolingWaterAirTemp.Value(Temperature.Unit.Celsius) * CentralizedAftercooler.CoolingWaterAirFlowRate.Value(MassFlow.Unit.KiloPerMinute)
                            ' Here the cooling-medium outlet temperature is read directly in
                            ' Kelvin, so no Zero_Celcius offset is added.
                            AftercoolerInitialTcwaMultMassSum += CentralizedAftercooler.ToutCoolingWaterAir.Value(Temperature.Unit.Kelvin) * CentralizedAftercooler.CoolingWaterAirFlowRate.Value(MassFlow.Unit.KiloPerMinute)

                        End If
                    End If
                Next

                ' Fold the aftercooler group's sums into the room-wide totals. This must happen
                ' before the scratch sums are zeroed for the intercooler pass, or the aftercooler
                ' contribution would be lost.
                FinalTotalMassFlowTemperature += CompressedAirMultTairSum
                FinalTotalMassFlow += FinalAirMassFlowIntercoolerSum
                CompressorsFinalAirTempbeforeAftercoolerSum += CompressedAirMultAirMassSum
                CompressorsFinalAirMassFlowbeforeAftercoolerSum += FinalAirMassFlowIntercoolerSum
                AftercoolerFinalTprocessAfterHRMultAirMassSum += AftercoolerInitialTcwaMultMassSum

                PotentialFinalTcwaMultMassSumWithoutHR += AftercoolerFinalTcwaMultMassSum

                ' Only a valid aftercooler cooling flow joins the room-wide cooling-flow divisors;
                ' the MaxValue placeholder of an empty group is kept out.
                If IsValidNumber(Results.CoolingWaterAirFlowRateInAftercooler) Then
                    AftercoolerFinalMprocessSum += Results.CoolingWaterAirFlowRateInAftercooler.Value(MassFlow.Unit.KiloPerMinute)
                    AftercoolerMCWAaftercoolerSum += Results.CoolingWaterAirFlowRateInAftercooler.Value(MassFlow.Unit.KiloPerMinute)
                End If

                ' Placeholders: each of these stays at MaxValue unless both divisors below pass
                ' IsValidDenominator.
                Results.FinalCoolingWaterAirTemperatureWithoutHRInAftercooler = New Temperature(Decimal.MaxValue)
                Results.InitialCoolingWaterAirTemperatureWithoutHRInAftercooler = New Temperature(Decimal.MaxValue, Temperature.Unit.Celsius)
                Results.FinalAirTemperatureInAftercooler = New Temperature(Decimal.MaxValue)
                Results.InitialAirTemperatureInAftercooler = New Temperature(Decimal.MaxValue)

                ' Cooling-medium temperatures divide by the summed kg/min flow and air
                ' temperatures by the summed kg/s air flow; for the return-side and air averages,
                ' subtracting Zero_Celcius undoes the offset put into the products. Example:
                ' outlet products 200 and 540 over 0.5 + 1.5 kg/s give 740 / 2 = 370 before the
                ' subtraction.
                If IsValidDenominator(Results.CoolingWaterAirFlowRateInAftercooler.Value(MassFlow.Unit.KiloPerMinute)) And IsValidDenominator(FinalAirMassFlowIntercoolerSum) Then
                    Results.FinalCoolingWaterAirTemperatureWithoutHRInAftercooler = New Temperature(AftercoolerFinalTcwaMultMassSum / Results.CoolingWaterAirFlowRateInAftercooler.Value(MassFlow.Unit.KiloPerMinute), Temperature.Unit.Celsius)
                    Results.InitialCoolingWaterAirTemperatureWithoutHRInAftercooler = New Temperature((AftercoolerInitialTcwaMultMassSum / Results.CoolingWaterAirFlowRateInAftercooler.Value(MassFlow.Unit.KiloPerMinute)) - Zero_Celcius, Temperature.Unit.Celsius)
                    Results.FinalAirTemperatureInAftercooler = New Temperature(CompressedAirMultAirMassSum / FinalAirMassFlowIntercoolerSum - Zero_Celcius, Temperature.Unit.Celsius)
                    Results.InitialAirTemperatureInAftercooler = New Temperature(CompressedAirMultTairSum / FinalAirMassFlowIntercoolerSum - Zero_Celcius, Temperature.Unit.Celsius)

                Else
                    ' When a divisor is unusable the heat-recovery temperatures are also set to
                    ' MaxValue, so values left from an earlier use of Results are not reported.
                    Results.FinalCoolingWaterAirTemperatureWithoutHRInAftercooler = New Temperature(Decimal.MaxValue)
                    Results.InitialCoolingWaterAirTemperatureWithoutHRInAftercooler = New Temperature(Decimal.MaxValue, Temperature.Unit.Celsius)
                    Results.InitialCoolingWaterTemperatureInAftercoolerWithHR = New Temperature(Decimal.MaxValue)
                    Results.FinalCoolingWaterTemperatureInAftercoolerWithHR = Decimal.MaxValue
                End If


                'Intercooler
                CompressedAirMultTairSum = 0
                ' The intercooler pass reuses the scratch sums, so they are zeroed here after
                ' their aftercooler values were folded into the totals above.
                CompressedAirMultAirMassSum = 0
                FinalEnergyAvailable = 0
                AftercoolerInitialTcwaMultMassSum = 0
                AftercoolerFinalTcwaMultMassSum = 0
                FinalAirMassFlowIntercoolerSum = 0

                'Energy available in Intercooler
                Results.EnergyAvailableInIntercooler = New HeatLoad(Decimal.MaxValue)
                Results.CoolingWaterAirFlowRateInIntercooler = New MassFlow(Decimal.MaxValue)
                ' Intercooler pass: every stage key other than -1 and -2 is treated as an
                ' intercooler stage and matched to this system by its CoolingSystemName; a
                ' compressor contributes once per matching stage.
                For Each be As BaseEquipment In marrEquipments
                    If TypeOf be Is Compressor Then
                        Dim Compressor As Compressor = DirectCast(be, Compressor)
                        Compressor.CompressorResults = CalculateCompressor(Compressor.Name)
                        For Each i As Integer In Compressor.CompressorStage.Keys
                            If (i <> -2) And (i <> -1) Then
                                If Compressor.CompressorStage.Item(i).CoolingSystemName = CoolingSystem.Name Then
                                    If Compressor.IsValid = False Then
                                        CoolingSystem.IsValid = False
                                        Return New CoolingSystemResults(Nothing)
                                    End If
                                    ' The stage key i is passed as the item index, keeping
                                    ' intercooler entries apart from the -1 and -2 items.
                                    Results.AddStructEquipmentItem(Compressor.Name, Compressor.CompressorStage.Item(i).ToutCoolingStage.Value(Temperature.Unit.Kelvin), BaseEquipmentType.INTERCOOLER, i)
                                    Results.CoolingType = Compressor.CompressorStage.Item(i).CoolingType

                                    If Results.EnergyAvailableInIntercooler.Equals(Decimal.MaxValue) Then
                                        Results.EnergyAvailableInIntercooler = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
                                    End If
                                    Results.EnergyAvailableInIntercooler = Results.EnergyAvailableInIntercooler.Add(Compressor.CompressorStage.Item(i).QAirAverageLoad)

                                    ' Same inlet-temperature rule as the aftercooler pass, using
                                    ' this stage's part-load outlet temperature for compressors
                                    ' that are not oil-injected screws.
                                    If Compressor.Type_Compressor = BaseFramework.Parser.CompressorType.ScrewOilInjected Then
                                        CompressedAirMultTairSum += Compressor.CompressorDischargeTemperature.Value(Temperature.Unit.Kelvin) * Compressor.CompressorResults.AirDelivery.Value(MassFlow.Unit.KiloPerSecond) 'kg/s * K = kg*K/s
                                    Else
                                        CompressedAirMultTairSum += Compressor.CompressorStage.Item(i).ToutPartLoad.Value(Temperature.Unit.Kelvin) * Compressor.CompressorResults.AirDelivery.Value(MassFlow.Unit.KiloPerSecond) 'kg/s * K = kg*K/s
                                    End If
                                    AftercoolerInitialTcwaMultMassSum += (Compressor.CompressorStage.Item(i).ToutCoolingStage.Value(Temperature.Unit.Celsius) + Zero_Celcius) * Compressor.CompressorStage.Item(i).CoolingWaterAirFlowRate.Value(MassFlow.Unit.KiloPerMinute)
                                    ' Outlet air uses the compressor's temperature after
                                    ' intercoolers rather than a per-stage value, so every
                                    ' matching stage of one compressor adds the same outlet
                                    ' temperature.
                                    CompressedAirMultAirMassSum += Compressor.CompressorResults.AirDelivery.Value(MassFlow.Unit.KiloPerSecond) * (Compressor.TemperatureAfterIntercoolers.Value(Temperature.Unit.Celsius) + Zero_Celcius) 'kg/s * K
                                    FinalEnergyAvailable += Compressor.CompressorStage.Item(i).QAirAverageLoad.Value(HeatLoad.Unit.KiloWatt)
                                    ' Air delivery is added once per matching stage, so a
                                    ' compressor with two stages on this system weighs twice in
                                    ' both air averages; 1 kg/s over two stages adds 2 kg/s here.
                                    FinalAirMassFlowIntercoolerSum += Compressor.CompressorResults.AirDelivery.Value(MassFlow.Unit.KiloPerSecond)
                                    ' The first matching stage replaces the MaxValue placeholder
                                    ' with 0 kg/min; every stage flow is then added to it.
                                    If Not IsValidNumber(Results.CoolingWaterAirFlowRateInIntercooler) Then Results.CoolingWaterAirFlowRateInIntercooler = New MassFlow(0, MassFlow.Unit.KiloPerMinute)
                                    Results.CoolingWaterAirFlowRateInIntercooler = Results.CoolingWaterAirFlowRateInIntercooler.Add(Compressor.CompressorStage.Item(i).CoolingWaterAirFlowRate)

                                    AftercoolerFinalTcwaMultMassSum += CoolingSystem.CoolingWaterAirTemp.Value(Temperature.Unit.Celsius) * Compressor.CompressorStage.Item(i).CoolingWaterAirFlowRate.Value(MassFlow.Unit.KiloPerMinute)

                                End If
                            End If
                        Next
                    End If

                Next

                ' Fold the intercooler sums into the same room-wide totals, again before the
                ' oilcooler pass zeroes the scratch sums.
                FinalTotalMassFlowTemperature += CompressedAirMultTairSum
                FinalTotalMassFlow += FinalAirMassFlowIntercoolerSum
                CompressorsFinalAirTempbeforeAftercoolerSum += CompressedAirMultAirMassSum
                CompressorsFinalAirMassFlowbeforeAftercoolerSum += FinalAirMassFlowIntercoolerSum
                AftercoolerFinalTprocessAfterHRMultAirMassSum += AftercoolerInitialTcwaMultMassSum

                PotentialFinalTcwaMultMassSumWithoutHR += AftercoolerFinalTcwaMultMassSum

                If IsValidNumber(Results.CoolingWaterAirFlowRateInIntercooler) Then
                    AftercoolerFinalMprocessSum += Results.CoolingWaterAirFlowRateInIntercooler.Value(MassFlow.Unit.KiloPerMinute)
                    AftercoolerMCWAaftercoolerSum += Results.CoolingWaterAirFlowRateInIntercooler.Value(MassFlow.Unit.KiloPerMinute)
                End If

                Results.FinalCoolingWaterAirTemperatureWithoutHRInIntercooler = New Temperature(Decimal.MaxValue)
                Results.InitialCoolingWaterAirTemperatureWithoutHRInIntercooler = New Temperature(Decimal.MaxValue)
                Results.FinalAirTemperatureInIntercooler = New Temperature(Decimal.MaxValue)
                Results.InitialAirTemperatureInIntercooler = New Temperature(Decimal.MaxValue)

                ' Same averaging as for the aftercooler group; And does not short-circuit, so both
                ' divisor checks are always evaluated.
                If IsValidDenominator(FinalAirMassFlowIntercoolerSum) And IsValidDenominator(Results.CoolingWaterAirFlowRateInIntercooler.Value(MassFlow.Unit.KiloPerMinute)) Then
                    Results.FinalCoolingWaterAirTemperatureWithoutHRInIntercooler = New Temperature(AftercoolerFinalTcwaMultMassSum / Results.CoolingWaterAirFlowRateInIntercooler.Value(MassFlow.Unit.KiloPerMinute), Temperature.Unit.Celsius)
                    Results.InitialCoolingWaterAirTemperatureWithoutHRInIntercooler = New Temperature((AftercoolerInitialTcwaMultMassSum / Results.CoolingWaterAirFlowRateInIntercooler.Value(MassFlow.Unit.KiloPerMinute)) - Zero_Celcius, Temperature.Unit.Celsius)
                    Results.FinalAirTemperatureInIntercooler = New Temperature(CompressedAirMultAirMassSum / FinalAirMassFlowIntercoolerSum - Zero_Celcius, Temperature.Unit.Celsius)
                    Results.InitialAirTemperatureInIntercooler = New Temperature(CompressedAirMultTairSum / FinalAirMassFlowIntercoolerSum - Zero_Celcius, Temperature.Unit.Celsius)
                Else
                    Results.FinalCoolingWaterAirTemperatureWithoutHRInIntercooler = New Temperature(Decimal.MaxValue)
                    Results.InitialCoolingWaterAirTemperatureWithoutHRInIntercooler = New Temperature(Decimal.MaxValue)
                    Results.InitialCoolingWaterTemperatureInIntercoolerWithHR = New Temperature(Decimal.MaxValue)
                    Results.FinalCoolingWaterTemperatureInIntercoolerWithHR = Decimal.MaxValue
                End If

                'Oilcooler
                AftercoolerFinalTcwaMultMassSum = 0
                ' Oilcooler pass: only the two cooling-medium products and the oil sums are reset;
                ' the air sums are not used here, and oil-cooled compressors add nothing to the
                ' room air totals.
                AftercoolerInitialTcwaMultMassSum = 0
                OilFlowRateMultTemperatureSum = 0
                AftercoolerInitialMoilSum = 0

                'Energy available in Oilcooler
                Results.OilFlowRate = New VolumeFlowLiquid(Decimal.MaxValue, New Density(Decimal.MaxValue))
                Results.EnergyAvailableInOilcooler = New HeatLoad(Decimal.MaxValue)
                Results.CoolingWaterAirFlowRateInOilcooler = New MassFlow(Decimal.MaxValue)
                ' Compressors whose OILCOOLER_INDEX stage names this cooling system; oil sums and
                ' cooling-medium sums are weighted for the averages below.
                For Each be As BaseEquipment In marrEquipments
                    If TypeOf be Is Compressor Then
                        Dim Compressor As Compressor = DirectCast(be, Compressor)

                        Compressor.CompressorResults = CalculateCompressor(Compressor.Name)
                        If Compressor.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                            If Compressor.CompressorStage.Item(OILCOOLER_INDEX).CoolingSystemName = CoolingSystem.Name Then
                                If Compressor.IsValid = False Then
                                    CoolingSystem.IsValid = False
                                    Return New CoolingSystemResults(Nothing)
                                End If
                                ' Oilcooler entries use their outlet temperature in Celsius and
                                ' item index -2.
                                Results.AddStructEquipmentItem(Compressor.Name, Compressor.CompressorStage.Item(OILCOOLER_INDEX).ToutCoolingStage.Value(Temperature.Unit.Celsius), BaseEquipmentType.OILCOOLERCOMPRESSEDAIR, -2)
                                Results.CoolingType = Compressor.CompressorStage.Item(OILCOOLER_INDEX).CoolingType

                                If Results.EnergyAvailableInOilcooler.Equals(Decimal.MaxValue) Then
                                    Results.EnergyAvailableInOilcooler = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
                                End If
                                ' Oil energy comes from the compressor's calculated
                                ' EnergyAvailableInOil rather than the stage air load used for the
                                ' other coolers.
                                Results.EnergyAvailableInOilcooler = Results.EnergyAvailableInOilcooler.Add(Compressor.CompressorResults.EnergyAvailableInOil)

                                ' The cooling-medium outlet temperature is read in Kelvin here, so
                                ' its later average is built directly as a Kelvin temperature.
                                AftercoolerInitialTcwaMultMassSum += (Compressor.CompressorStage.Item(OILCOOLER_INDEX).ToutCoolingStage.Value(Temperature.Unit.Kelvin) * Compressor.CompressorStage.Item(OILCOOLER_INDEX).CoolingWaterAirFlowRate.Value(MassFlow.Unit.KiloPerMinute))
                                ' Both oil sums are weighted by the compressor's oil flow in US
                                ' gal/min: the oil return temperature here, the compressor
                                ' discharge temperature below, both in Celsius.
                                AftercoolerInitialMoilSum += (Compressor.OilReturnTemperature.Value(Temperature.Unit.Celsius) * Compressor.CompressorResults.OilFlowRate.Value(VolumeFlowLiquid.Unit.USGallonPerMinute))
                                OilFlowRateMultTemperatureSum += (Compressor.CompressorDischargeTemperature.Value(Temperature.Unit.Celsius) * Compressor.CompressorResults.OilFlowRate.Value(VolumeFlowLiquid.Unit.USGallonPerMinute))

                                ' OilFlowRate starts as a MaxValue flow with a MaxValue density;
                                ' the first linked compressor resets it to zero at
                                ' Density.OilDensity, and the running total is rebuilt from US
                                ' gal/min values each time.
                                If Results.OilFlowRate.Equals(Decimal.MaxValue) = True Then Results.OilFlowRate = New VolumeFlowLiquid(0, Density.OilDensity, VolumeFlowLiquid.Unit.USGallonPerMinute)
                                Results.OilFlowRate = New VolumeFlowLiquid(Results.OilFlowRate.Value(VolumeFlowLiquid.Unit.USGallonPerMinute) + Compressor.CompressorResults.OilFlowRate.Value(VolumeFlowLiquid.Unit.USGallonPerMinute), Density.OilDensity, VolumeFlowLiquid.Unit.USGallonPerMinute)
                                If Not IsValidNumber(Results.CoolingWaterAirFlowRateInOilcooler) Then Results.CoolingWaterAirFlowRateInOilcooler = New MassFlow(0, MassFlow.Unit.KiloPerMinute)
                                Results.CoolingWaterAirFlowRateInOilcooler = Results.CoolingWaterAirFlowRateInOilcooler.Add(Compressor.CompressorStage.Item(OILCOOLER_INDEX).CoolingWaterAirFlowRate)

                                AftercoolerFinalTcwaMultMassSum += CoolingSystem.CoolingWaterAirTemp.Value(Temperature.Unit.Celsius) * Compressor.CompressorStage.Item(OILCOOLER_INDEX).CoolingWaterAirFlowRate.Value(MassFlow.Unit.KiloPerMinute)

                            End If
                        End If
                    End If

                Next
                ' Placeholders until the oil averages below succeed.
                Results.OilReturnTemperature = New Temperature(Decimal.MaxValue)
                Results.InitialOilTemperature = New Temperature(Decimal.MaxValue)
                Results.InitialCoolingWaterAirTemperatureWithoutHRInOilcooler = New Temperature(Decimal.MaxValue)
                Results.FinalCoolingWaterAirTemperatureWithoutHRInOilcooler = New Temperature(Decimal.MaxValue)


                ' Oilcooler products join the room-wide return-side sum in Kelvin with no offset;
                ' the final average subtracts Zero_Celcius once for all groups.
                AftercoolerFinalTprocessAfterHRMultAirMassSum += AftercoolerInitialTcwaMultMassSum
                PotentialFinalTcwaMultMassSumWithoutHR += AftercoolerFinalTcwaMultMassSum

                If IsValidNumber(Results.CoolingWaterAirFlowRateInOilcooler) Then
                    AftercoolerFinalMprocessSum += Results.CoolingWaterAirFlowRateInOilcooler.Value(MassFlow.Unit.KiloPerMinute)
                    AftercoolerMCWAaftercoolerSum += Results.CoolingWaterAirFlowRateInOilcooler.Value(MassFlow.Unit.KiloPerMinute)
                End If

                ' Oil averages divide by the total oil flow: 2 gal/min returning at 70 °C and 6
                ' gal/min at 60 °C give (140 + 360) / 8 = 62.5 °C. The initial cooling-medium
                ' temperature stays in Kelvin and the final one in Celsius.
                If IsValidDenominator(Results.CoolingWaterAirFlowRateInOilcooler.Value(MassFlow.Unit.KiloPerMinute)) And IsValidDenominator(Results.OilFlowRate.Value(VolumeFlowLiquid.Unit.USGallonPerMinute)) Then
                    Results.OilReturnTemperature = New Temperature(AftercoolerInitialMoilSum / Results.OilFlowRate.Value(VolumeFlowLiquid.Unit.USGallonPerMinute), Temperature.Unit.Celsius)
                    Results.InitialOilTemperature = New Temperature(OilFlowRateMultTemperatureSum / Results.OilFlowRate.Value(VolumeFlowLiquid.Unit.USGallonPerMinute), Temperature.Unit.Celsius)
                    Results.InitialCoolingWaterAirTemperatureWithoutHRInOilcooler = New Temperature((AftercoolerInitialTcwaMultMassSum / Results.CoolingWaterAirFlowRateInOilcooler.Value(MassFlow.Unit.KiloPerMinute)), Temperature.Unit.Kelvin)
                    Results.FinalCoolingWaterAirTemperatureWithoutHRInOilcooler = New Temperature(AftercoolerFinalTcwaMultMassSum / Results.CoolingWaterAirFlowRateInOilcooler.Value(MassFlow.Unit.KiloPerMinute), Temperature.Unit.Celsius)

                Else
                    Results.OilReturnTemperature = New Temperature(Decimal.MaxValue)
                    Results.InitialOilTemperature = New Temperature(Decimal.MaxValue)
                    Results.InitialCoolingWaterAirTemperatureWithoutHRInOilcooler = New Temperature(Decimal.MaxValue)
                    Results.FinalCoolingWaterAirTemperatureWithoutHRInOilcooler = New Temperature(Decimal.MaxValue)
                End If


                ' Total energy is built when at least one group has a valid load; each group's kW
                ' value passes through TryParse before the three are added.
                If IsValidNumber(Results.EnergyAvailableInAftercooler) Or IsValidNumber(Results.EnergyAvailableInIntercooler) Or IsValidNumber(Results.EnergyAvailableInOilcooler) Then
                    Results.EnergyAvailable = New HeatLoad(TryParse(Results.EnergyAvailableInAftercooler.Value(HeatLoad.Unit.KiloWatt)) + TryParse(Results.EnergyAvailableInIntercooler.Value(HeatLoad.Unit.KiloWatt)) + TryParse(Results.EnergyAvailableInOilcooler.Value(HeatLoad.Unit.KiloWatt)), HeatLoad.Unit.KiloWatt)
                Else
                    Results.EnergyAvailable = New HeatLoad(Decimal.MaxValue)
                End If

                ' InitialAirTemperature averages the inlet air products of aftercoolers and
                ' intercoolers over their combined air flow: an aftercooler product of 380 at 1
                ' kg/s and an intercooler product of 360 at 1 kg/s give 740 / 2 = 370 before
                ' Zero_Celcius is subtracted.
                If IsValidDenominator(FinalTotalMassFlow) Then
                    Results.InitialAirTemperature = New Temperature(FinalTotalMassFlowTemperature / FinalTotalMassFlow - Zero_Celcius, Temperature.Unit.Celsius)
                Else
                    Results.InitialAirTemperature = New Temperature(Decimal.MaxValue)
                End If

                ' FinalAirTemperature averages the outlet air products (after each aftercooler or
                ' intercooler) over the same combined air flow.
                If IsValidDenominator(CompressorsFinalAirMassFlowbeforeAftercoolerSum) Then
                    Results.FinalAirTemperature = New Temperature(CompressorsFinalAirTempbeforeAftercoolerSum / CompressorsFinalAirMassFlowbeforeAftercoolerSum - Zero_Celcius, Temperature.Unit.Celsius)
                Else
                    Results.FinalAirTemperature = New Temperature(Decimal.MaxValue, Temperature.Unit.Celsius)
                End If

                ' Return-side cooling-medium temperature across all three groups: summed products
                ' over the summed valid cooling flows in kg/min, shifted back by Zero_Celcius.
                If IsValidDenominator(AftercoolerFinalMprocessSum) Then
                    Results.InitialCoolingWaterAirTemperatureWithoutHR = New Temperature(AftercoolerFinalTprocessAfterHRMultAirMassSum / AftercoolerFinalMprocessSum - Zero_Celcius, Temperature.Unit.Celsius)
                Else
                    Results.InitialCoolingWaterAirTemperatureWithoutHR = New Temperature(Decimal.MaxValue)
                End If

                ' Supply-side average across all groups, assigned as a bare Decimal. With one
                ' supply temperature of 25 and flows of 10 and 30 kg/min: (250 + 750) / 40 = 25.
                If IsValidDenominator(AftercoolerMCWAaftercoolerSum) Then
                    Results.FinalCoolingWaterAirTemperatureWithoutHR = PotentialFinalTcwaMultMassSumWithoutHR / AftercoolerMCWAaftercoolerSum
                Else
                    Results.FinalCoolingWaterAirTemperatureWithoutHR = Decimal.MaxValue
                End If

                'Total air flow rate from compressors excluding Transfered
                Results.AirFlowRate = New MassFlow(Decimal.MaxValue)
                ' Air-flow pass: the ElseIf chain and Exit For let each compressor add its
                ' AirDelivery at most once, even when it feeds several coolers of this system; 1
                ' kg/s with both an aftercooler and an intercooler linked adds 1 kg/s, not 2.
                For Each be As BaseEquipment In marrEquipments
                    If TypeOf be Is Compressor Then
                        Dim Compressor As Compressor = DirectCast(be, Compressor)
                        Compressor.CompressorResults = CalculateCompressor(Compressor.Name)

                        If IsAftercoolerLinkWith(Compressor, CoolingSystem.Name) Then
                            If Not IsValidNumber(Results.AirFlowRate) Then Results.AirFlowRate = New MassFlow(0, MassFlow.Unit.KiloPerSecond)
                            Results.AirFlowRate = Results.AirFlowRate.Add(Compressor.CompressorResults.AirDelivery)
                        ElseIf IsOilcoolerLinkWith(Compressor, CoolingSystem.Name) Then
                            If Not IsValidNumber(Results.AirFlowRate) Then Results.AirFlowRate = New MassFlow(0, MassFlow.Unit.KiloPerSecond)
                            Results.AirFlowRate = Results.AirFlowRate.Add(Compressor.CompressorResults.AirDelivery)
                        Else
                            For Each i As Integer In Compressor.CompressorStage.Keys
                                ' Same -1 and -2 exclusion as the intercooler pass; the first
                                ' matching intercooler stage is enough.
                                If (i <> -2) And (i <> -1) Then
                                    If Compressor.CompressorStage.Item(i).CoolingSystemName = CoolingSystem.Name Then
                                        If Not IsValidNumber(Results.AirFlowRate) Then Results.AirFlowRate = New MassFlow(0, MassFlow.Unit.KiloPerSecond)
                                        Results.AirFlowRate = Results.AirFlowRate.Add(Compressor.CompressorResults.AirDelivery)
                                        Exit For
                                    End If
                                End If
                            Next
                        End If
                    End If
                Next
            Catch ex As Exception
                ' Any exception is written to the console and marks the system invalid. The
                ' caller's Results comes back with SetPotentialResults(Decimal.MaxValue) applied,
                ' unlike the early returns, which hand back a fresh empty result.
                Console.WriteLine(ex.ToString)
                CoolingSystem.IsValid = False
                Results.SetPotentialResults(Decimal.MaxValue)
                Return Results

            End Try

            ' A normal exit returns the same object the caller passed ByRef, or the one created at
            ' the top.
            Return Results

        End Function

    End Class

End Namespace
