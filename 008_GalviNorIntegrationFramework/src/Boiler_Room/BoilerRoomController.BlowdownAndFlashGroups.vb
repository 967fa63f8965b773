' Builds aggregated hot-stream exchanger records for the boiler room's heat-source groups and
' computes steam cost and the main boiler's modified production. Each group function takes the
' equipment names in an ExchangerList and picks the base or proposed boiler room with IsProposed.
' It then sums duty and mass flow over the matching blowdowns, boilers or flash condensers, and
' keeps a running sum of temperature times flow. Dividing that sum by total flow gives a
' flow-weighted inlet temperature. The production calculation keeps its flow and enthalpy in a
' per-boiler decimal cache, keyed by a hash of the project and general information.
Imports GalviNor.Combustion
Imports GalviNor.Util
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.FlashCondenser_System
Imports GalviNor.Integration.Framework.Boiler_Room.Controller
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.Boiler_Room.WaterHeater_System
Imports GalviNor.Integration.Framework.Boiler_Room.Blowdown_System
Imports GalviNor.Integration.Framework.Boiler_Room.Makeup_System
Imports GalviNor.Integration.Framework.HeatExchange

Namespace Boiler_Room
    Partial Public Class BoilerRoomController
        Inherits BaseFramework.Controller.AUtilityController
        Implements IHRToBoilerTunnel, IDeaeratorFormController, IEconomizerFormController, IBoilerFormController, IWaterheaterFormController, IFlashCondenserFormController

#Region " Heat source node (help with the [hot fluid] inputs in boiler room node) Summing "

        ''' <summary>
        ''' Builds one waste-heat exchanger from the liquid blowdown energy of the named equipment.
        ''' Blowdowns are handled in three cases: flashed with no recovery stream, not flashed with
        ''' no recovery stream, or routed to a heat recovery stream. Boilers without a linked
        ''' blowdown then add their own blowdown loss. An item adds to the totals only when its
        ''' values are valid and its energy reaches MINIMUM_DUTY_ENERGY, so a skipped item affects
        ''' neither the duty nor the mean temperature.
        ''' </summary>
        Public Function CalculateGroupBlowdownRemainingLiquid(ByVal Names As HeatExchange.HeatExchanger.ExchangerList, ByVal IsProposed As Boolean) As HeatExchange.HeatExchanger.structExchanger

            Dim exchangerOutput As New HeatExchange.HeatExchanger.structExchanger
            ' The project indexer returns the proposed or the base boiler room, depending on
            ' IsProposed.
            Dim boilerRoom As Boilerroom_System.Boilerroom = mobjBoilerRoomProject(IsProposed)
            Dim equipments As List(Of String) = Names.ToEquipmentNameList()

            ' Despite its name, this accumulates temperature in °C times mass flow in kg/s, not a
            ' duty; it is divided by the total flow at the end.
            Dim totalEquipment_Duty As Decimal = 0
            Dim outputTemperature As Units.Temperature = New Units.Temperature(0.0, Units.Temperature.Unit.Celsius)
            Dim ttlDuty As Units.HeatLoad = New Units.HeatLoad(0.0, Units.HeatLoad.Unit.KiloWatt)
            Dim partialPEnthalpieLiquidOut As Units.HeatLoad = New Units.HeatLoad(0.0, Units.HeatLoad.Unit.KiloWatt)
            Dim partialTreatedFlowrate As Units.MassFlow = New Units.MassFlow(0.0, Units.MassFlow.Unit.KiloPerSecond)
            Dim ttltreatedFlowrate As Units.MassFlow = New Units.MassFlow(0.0, Units.MassFlow.Unit.KiloPerSecond)       'Treated Mass flowrate
            Dim hotHR As HeatExchange.Stream.HeatRecoveryStream = Nothing
            Dim calculatedExchanger As Combustion.HeatExchangerCalculationResults
            Dim blowdownEnergy As New Units.HeatLoad(0.0, Units.HeatLoad.Unit.KiloWatt)
            Dim partialDuty As New Units.HeatLoad(0.0, Units.HeatLoad.Unit.KiloWatt)

            '====Blowdown====
            Dim blowdown As IBlowdown
            For Each blowdown In boilerRoom.Blowdowns
                If equipments.Contains(blowdown.Name) Then
                    ' Flashed blowdown with no heat recovery stream: the remaining liquid leaves
                    ' at the flash temperature.
                    If UtilModule.IsNullOrEmptyString(blowdown.BlowdownLiquid.StreamName) And blowdown.FlashUtilisation <> enumFlashUtilisation.NotFlashed Then

                        ' The hot inlet is set 1 °C above the flash temperature; for example, a
                        ' 102 °C flash temperature gives 103 °C.
                        outputTemperature = New Units.Temperature(boilerRoom.BlowdownFlashTemperature(blowdown).Value(Units.Temperature.Unit.Celsius) + 1, Units.Temperature.Unit.Celsius)

                        partialPEnthalpieLiquidOut = boilerRoom.BlowdownPotentialEnergyLiquid(blowdown)
                        ' The liquid blowdown flow is a volume flow and is converted to mass flow
                        ' so it can be summed in kg/s.
                        partialTreatedFlowrate = CType(boilerRoom.BlowdownLiquidFlow(blowdown), Units.AbstractVolumeFlow).ToMassFlow

                        If Units.UnitUtil.AreValidNumbers(New Units.AMeasure() {outputTemperature, partialTreatedFlowrate}) And _
                        Units.UnitUtil.IsValidNumber(partialPEnthalpieLiquidOut) And partialPEnthalpieLiquidOut >= PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY Then

                            totalEquipment_Duty += outputTemperature.Value(Units.Temperature.Unit.Celsius) * partialTreatedFlowrate.Value(Units.MassFlow.Unit.KiloPerSecond)

                            ttlDuty = ttlDuty.Add(partialPEnthalpieLiquidOut)
                            ttltreatedFlowrate = ttltreatedFlowrate.Add(partialTreatedFlowrate)
                        End If
                    ElseIf UtilModule.IsNullOrEmptyString(blowdown.BlowdownLiquid.StreamName) And blowdown.FlashUtilisation = enumFlashUtilisation.NotFlashed Then

                        ' Unflashed blowdown with no recovery stream keeps its inlet temperature,
                        ' because no flash has cooled it.
                        outputTemperature = boilerRoom.BlowdownTemperatureIn(blowdown)

                        partialPEnthalpieLiquidOut = boilerRoom.BlowdownPotentialEnergyLiquid(blowdown)
                        partialTreatedFlowrate = CType(boilerRoom.BlowdownLiquidFlow(blowdown), Units.AbstractVolumeFlow).ToMassFlow

                        If Units.UnitUtil.AreValidNumbers(New Units.AMeasure() {outputTemperature, partialPEnthalpieLiquidOut, partialTreatedFlowrate}) And partialPEnthalpieLiquidOut >= PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY Then

                            totalEquipment_Duty += outputTemperature.Value(Units.Temperature.Unit.Celsius) * partialTreatedFlowrate.Value(Units.MassFlow.Unit.KiloPerSecond)

                            ttlDuty = ttlDuty.Add(partialPEnthalpieLiquidOut)
                            ttltreatedFlowrate = ttltreatedFlowrate.Add(partialTreatedFlowrate)

                        End If
                    Else
                        ' Otherwise the blowdown liquid feeds a named heat recovery stream, and
                        ' only the energy that exchanger leaves behind is counted.
                        hotHR = GetHeatRecoveryStream(blowdown.BlowdownLiquid.StreamName, IsProposed)
                        If hotHR IsNot Nothing AndAlso hotHR.IsValid Then
                            ' Runs the liquid exchange calculation so the hot-stream outlet
                            ' temperature after recovery is known.
                            calculatedExchanger = BlowdownLiquidHeatExchange(blowdown, IsProposed, False)

                            outputTemperature = New Units.Temperature(calculatedExchanger.CalculatedTargetTemperatureHotStream, Units.Temperature.Unit.Celsius)

                            ' Recovered liquid leaving below 25 °C is left out of the group
                            ' entirely.
                            If outputTemperature.Value(Units.Temperature.Unit.Celsius) >= 25 Then
                                blowdownEnergy = boilerRoom.BlowdownPotentialEnergyLiquid(blowdown)
                                'Energy extract in the HR
                                partialDuty = hotHR.GetExchangerEnergy(blowdown.Name & ResourcesUtil.GetString(STR_BLOWDOWN_LIQUID_SUFFIX, LanguageSelection.Default))
                                partialTreatedFlowrate = CType(boilerRoom.BlowdownLiquidFlow(blowdown), Units.AbstractVolumeFlow).ToMassFlow
                                ' The energy still in the liquid is the potential energy less what
                                ' the exchanger extracted; for example, 50 kW less 30 kW leaves 20
                                ' kW.
                                If Units.UnitUtil.AreValidNumbers(New Units.AMeasure() {blowdownEnergy, partialDuty, partialTreatedFlowrate}) Then
                                    'Energy left in the blowdown
                                    partialPEnthalpieLiquidOut = blowdownEnergy.Substract(partialDuty)
                                    If Units.UnitUtil.AreValidNumbers(New Units.AMeasure() {outputTemperature, partialTreatedFlowrate, partialPEnthalpieLiquidOut}) And partialPEnthalpieLiquidOut >= PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY Then

                                        totalEquipment_Duty += outputTemperature.Value(Units.Temperature.Unit.Celsius) * partialTreatedFlowrate.Value(Units.MassFlow.Unit.KiloPerSecond)

                                        ttlDuty = ttlDuty.Add(partialPEnthalpieLiquidOut)
                                        ttltreatedFlowrate = ttltreatedFlowrate.Add(partialTreatedFlowrate)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next
            '====Boiler====
            For Each boil As IBoiler In boilerRoom.Boilers
                ' Boilers with no blowdown equipment of their own contribute their blowdown loss
                ' directly, taken at steam saturation temperature for the operating pressure in
                ' bar.
                If UtilModule.IsNullOrEmptyString(boil.BlowdownName) And equipments.Contains(boil.Name) Then

                    partialPEnthalpieLiquidOut = boilerRoom.BoilerBlowdownEnergyLost(boil, IsProposed, Nothing)
                    outputTemperature = New Units.Temperature(SteamProp.SaturationTemperature(boil.OperatingPressure.Value(Units.Pressure.Unit.bar)), Units.Temperature.Unit.Celsius)
                    ' BoilerBlowdownFlow is already a mass flow here, so no volume conversion is
                    ' needed.
                    partialTreatedFlowrate = boilerRoom.BoilerBlowdownFlow(boil)

                    If Units.UnitUtil.AreValidNumbers(New Units.AMeasure() {outputTemperature, partialTreatedFlowrate, partialPEnthalpieLiquidOut}) And partialPEnthalpieLiquidOut >= PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY Then

                        totalEquipment_Duty += outputTemperature.Value(Units.Temperature.Unit.Celsius) * partialTreatedFlowrate.Value(Units.MassFlow.Unit.KiloPerSecond)

                        ttlDuty = ttlDuty.Add(partialPEnthalpieLiquidOut)
                        ttltreatedFlowrate = ttltreatedFlowrate.Add(partialTreatedFlowrate)

                    End If
                End If
            Next

            ' Flow-weighted mean: 2 kg/s at 100 °C plus 1 kg/s at 50 °C gives (200 + 50) / 3 =
            ' 83.33 °C. With no flow counted, the inlet is set to 0 to avoid dividing by zero.
            If ttltreatedFlowrate.Value(Units.MassFlow.Unit.KiloPerSecond) > 0 Then
                exchangerOutput.HotInitialTemperature = totalEquipment_Duty / ttltreatedFlowrate.Value(Units.MassFlow.Unit.KiloPerSecond)
            Else
                exchangerOutput.HotInitialTemperature = 0
            End If
            exchangerOutput.HotFinalTemperature = 20    'In boiler room the value is 20 degree celcius
            exchangerOutput.Duty = ttlDuty.Value(Units.HeatLoad.Unit.KiloWatt)
            ' Only the duty and temperatures are set; HotFlowrate keeps its default in this
            ' record.
            exchangerOutput.IsExtractedExchanger = True

            exchangerOutput.HotFluidType = Stream.StreamType.enumStreamType.UtilityWasteHeat

            Return exchangerOutput

        End Function


        ''' <summary>
        ''' Combines the named flash condensers into one waste-heat exchanger. It sums their heat
        ''' loads, their flowrates in kg/s, and temperature before flash times flowrate. The three
        ''' sums are guarded separately, so a condenser can add to one sum and not to another.
        ''' </summary>
        Public Function CalculateGroupFlashCondenser(ByVal Names As HeatExchange.HeatExchanger.ExchangerList, ByVal IsProposed As Boolean) As HeatExchange.HeatExchanger.structExchanger

            Dim exchangerOutput As New HeatExchange.HeatExchanger.structExchanger
            Dim boilerRoom As Boilerroom_System.Boilerroom = mobjBoilerRoomProject(IsProposed)

            Dim ttlFlowrate As New Units.MassFlow(0.0, Units.MassFlow.Unit.KiloPerSecond)
            Dim ttlDuty As New Units.HeatLoad(0.0, Units.HeatLoad.Unit.KiloWatt)
            Dim ttlTemperature As Decimal = 0.0
            Dim partDuty As Units.HeatLoad = Nothing
            Dim equipments As List(Of String) = Names.ToEquipmentNameList()
            For Each fc As FlashCondenser_System.IFlashCondenser In boilerRoom.FlashCondensers
                If equipments.Contains(fc.Name) Then
                    partDuty = fc.CalculateHeatLoad()
                    If Units.UnitUtil.IsValidNumber(partDuty) Then ttlDuty = ttlDuty.Add(partDuty)
                    If UtilModule.IsValidNumber(fc.Flowrate) Then ttlFlowrate = ttlFlowrate.Add(New Units.MassFlow(fc.Flowrate, Units.MassFlow.Unit.KiloPerSecond))
                    If Units.UnitUtil.IsValidNumber(fc.TemperatureBeforeFlash) AndAlso UtilModule.IsValidNumber(fc.Flowrate) Then ttlTemperature += fc.TemperatureBeforeFlash.Value(Units.Temperature.Unit.Celsius) * fc.Flowrate
                End If
            Next
            ' If the total duty is invalid or below MINIMUM_DUTY_ENERGY, or no condenser has a
            ' valid flowrate to weight the temperature by, the default exchanger is returned with
            ' no field set.
            If Units.UnitUtil.AreValidNumbers(New Units.AMeasure() {ttlDuty, ttlFlowrate}) And UtilModule.IsValidNumber(ttlTemperature) AndAlso ttlDuty >= PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY AndAlso ttlFlowrate.Value(Units.MassFlow.Unit.KiloPerSecond) > 0 Then
                ' Flow-weighted inlet: 1 kg/s at 120 °C and 3 kg/s at 100 °C give (120 + 300) / 4
                ' = 105 °C, and the outlet is then 104 °C.
                Dim inputTemperature As Decimal = ttlTemperature / ttlFlowrate.Value(Units.MassFlow.Unit.KiloPerSecond)
                Dim outputTemperature As Decimal = inputTemperature - 1     'temperature drop if 1 deg
                exchangerOutput.HotFlowrate = ttlFlowrate.Value(Units.MassFlow.Unit.KiloPerSecond)
                exchangerOutput.Duty = ttlDuty.Value(Units.HeatLoad.Unit.KiloWatt)
                exchangerOutput.HotInitialTemperature = inputTemperature
                exchangerOutput.HotFinalTemperature = outputTemperature
                exchangerOutput.HotFluidType = Stream.StreamType.enumStreamType.UtilityWasteHeat
            End If

            Return exchangerOutput
        End Function

        ''' <summary>
        ''' Obsolete with the error flag set, so any call to it fails to compile. It summed blowdown
        ''' loss and blowdown flow for boilers without a linked blowdown, weighting by saturation
        ''' steam temperature.
        ''' </summary>
        <Obsolete("retired", True)> _
        Public Function CalculateGroupBlowdownEnergy(ByVal Names As HeatExchange.HeatExchanger.ExchangerList, ByVal IsProposed As Boolean) As HeatExchange.HeatExchanger.structExchanger

            Dim exchangerOutput As New HeatExchange.HeatExchanger.structExchanger
            Dim boilerRoom As Boilerroom_System.Boilerroom = mobjBoilerRoomProject(IsProposed)
            Dim ttlFlowrate As New Units.MassFlow(0.0, Units.MassFlow.Unit.KiloPerSecond)
            Dim ttlDuty As New Units.HeatLoad(0.0, Units.HeatLoad.Unit.KiloWatt)
            Dim sensibleEnergySum As Decimal = 0.0
            Dim equipments As List(Of String) = Names.ToEquipmentNameList()

            For Each b As IBoiler In boilerRoom.Boilers
                If equipments.Contains(b.Name) AndAlso UtilModule.IsNullOrEmptyString(b.BlowdownName) Then
                    ttlDuty = ttlDuty.Add(boilerRoom.BoilerBlowdownEnergyLost(b, IsProposed, Nothing))
                    ttlFlowrate = ttlFlowrate.Add(b.BlowdownFlow)
                    sensibleEnergySum += (b.SaturationSteamTemperature().Value(Units.Temperature.Unit.Celsius) *
                                          b.BlowdownFlow.Value(Units.MassFlow.Unit.KiloPerSecond))
                End If
            Next
            ' The duty must be valid and at least MINIMUM_DUTY_ENERGY; otherwise the record is
            ' replaced with an empty one.
            If UtilModule.IsValidNumber(sensibleEnergySum) And Units.UnitUtil.AreValidNumbers(New Units.AMeasure() {ttlFlowrate, ttlDuty}) And _
            ttlDuty >= PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY Then
                exchangerOutput.Duty = ttlDuty.Value(Units.HeatLoad.Unit.KiloWatt)
                If ttlFlowrate.Value(Units.MassFlow.Unit.KiloPerSecond) > 0 Then
                    exchangerOutput.HotInitialTemperature = sensibleEnergySum / ttlFlowrate.Value(Units.MassFlow.Unit.KiloPerSecond)
                Else
                    exchangerOutput.HotInitialTemperature = 0
                End If
                exchangerOutput.HotFinalTemperature = 20    'In boiler room the value is 20 degree celcius
                exchangerOutput.IsExtractedExchanger = True
            Else
                ' A Duty of -1 marks the no-result case, unlike the active group functions, which
                ' return a default or zero-duty record.
                exchangerOutput = New HeatExchange.HeatExchanger.structExchanger(Nothing)
                exchangerOutput.Duty = -1
                Return exchangerOutput
            End If

            exchangerOutput.HotFluidType = Stream.StreamType.enumStreamType.UtilityWasteHeat

            Return exchangerOutput

        End Function

        ''' <summary>
        ''' Returns DECIMAL_NULL_VALUE when the selected room is missing or has no boilers;
        ''' otherwise the room computes the cost of supplying EnergyRequired as steam.
        ''' </summary>
        Public Function CalculateSteamUtilityCost(ByVal EnergyRequired As Units.HeatLoad, ByVal IsProposed As Boolean) As Decimal
            Dim steamCost As Decimal = UtilModule.DECIMAL_NULL_VALUE
            Dim boilerRoom As Boilerroom_System.Boilerroom = mobjBoilerRoomProject(IsProposed)
            If boilerRoom IsNot Nothing AndAlso boilerRoom.Boilers.Count > 0 Then
                Dim returnOneWhenInvalid As Boolean = True
                steamCost = boilerRoom.RoomSteamUtilityCost(EnergyRequired, IsProposed)
            End If
            Return steamCost
        End Function

        ''' <summary>
        ''' Returns the proposed primary boiler's steam production after heat recovery, in the unit
        ''' the boiler currently displays. Results are cached per boiler name. On a miss the flow is
        ''' computed from the base project, enthalpy is recomputed from the new feedwater
        ''' temperature, and the boiler's modified production is updated as a side effect.
        ''' </summary>
        Public Function CalculateMainBoilerModifiedProduction() As Units.SteamProduction

            ' With no primary boiler named, the result is a null-valued production rather than
            ' zero.
            If mobjBoilerRoomProject.PrimaryBoilerName = "" Then Return New Units.SteamProduction(UtilModule.DECIMAL_NULL_VALUE)
            Dim boiler As Boiler_System.Boiler = mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Find(mobjBoilerRoomProject.PrimaryBoilerName)
            ' The cache key combines the project and general-information hashes by XOR, so a
            ' change to either normally yields a different key.
            Dim hash As Integer = mobjBoilerRoomProject.GetHashCode
            hash = hash Xor _MainController.GeneralInformations.GetHashCode
            ' Cached flow is stored in metric tons per hour, with its enthalpy under a second key.
            Dim flow As Decimal = marrProposedDecimalCache.GetValue("CalculateMainBoilerModifiedProduction", boiler.Name, hash)
            Dim enthalpy As Decimal = marrProposedDecimalCache.GetValue("CalculateMainBoilerModifiedProductionEnthalpy", boiler.Name, hash)
            ' A hit needs both values above zero, so a stored zero output is treated as a miss and
            ' recalculated.
            If flow > 0 And enthalpy > 0 Then
                Dim cachedProduction As New Units.SteamProduction(flow, enthalpy, Units.SteamProduction.Unit.MetricTonPerHour)
                Dim cachedUnit As Units.SteamProduction.Unit = CType(Units.UnitUtil.SymbolToUnit(boiler.mdblSteamProduced.CurrentUnitSymbol, Units.SteamProduction.Unit.BaseUnit), Units.SteamProduction.Unit)
                ' The cached production is converted to the boiler's current unit symbol, falling
                ' back to BaseUnit when the symbol is not recognised.
                Return New Units.SteamProduction(cachedProduction.Value(cachedUnit), enthalpy, cachedUnit)
            End If
            Dim output As Decimal = 0
            Dim hrSteamFlow As Decimal = 0
            ' If the base room has no boilers, output stays 0, the boiler is left unchanged, and
            ' enthalpy keeps the value read from the cache.
            If mobjBoilerRoomProject.BaseBoilerroom.Boilers.Count > 0 Then
                hrSteamFlow = mobjBoilerRoomProject.CalculateMainBoilerModifiedProduction(boiler.SteamProduced.Enthalpie)
                output = hrSteamFlow

                Dim feedwaterTemperature As New Units.Temperature
                ' The feedwater final temperature, computed for the base case, sets the enthalpy
                ' used for the modified steam production.
                feedwaterTemperature = CalculateBoilerFeedwaterFinalTemperature(boiler, False)

                'Determining new enthalpy value from modified temperature value------------------------------------------------------
                enthalpy = boiler.SteamProductionEnthalpy(feedwaterTemperature)

                ' Stores the modified production on the boiler in metric tons per hour, so other
                ' code reading the boiler sees the new flow.
                boiler.mdblModifiedSteamProduced = New Units.SteamProduction(hrSteamFlow, enthalpy, Units.SteamProduction.Unit.MetricTonPerHour)

            End If
            'reset cache value
            hash = mobjBoilerRoomProject.GetHashCode
            ' The key is rebuilt after the calculation, so the stored entry matches the project
            ' state once the calculation has run.
            hash = hash Xor _MainController.GeneralInformations.GetHashCode
            marrProposedDecimalCache.SetValue("CalculateMainBoilerModifiedProduction", boiler.Name, hash, output)
            marrProposedDecimalCache.SetValue("CalculateMainBoilerModifiedProductionEnthalpy", boiler.Name, hash, enthalpy)
            Dim production As New Units.SteamProduction(output, enthalpy, Units.SteamProduction.Unit.MetricTonPerHour)
            ' Converts the metric-ton result to the boiler's display unit, as the cache-hit path
            ' does.
            Dim outputUnit As Units.SteamProduction.Unit = CType(Units.UnitUtil.SymbolToUnit(boiler.mdblSteamProduced.CurrentUnitSymbol, Units.SteamProduction.Unit.BaseUnit), Units.SteamProduction.Unit)
            Return New Units.SteamProduction(production.Value(outputUnit), production.Enthalpie, outputUnit)

        End Function

#End Region

    End Class


End Namespace
