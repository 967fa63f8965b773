' Calculates boiler-room quantities: blowdown flash energy and flows, the feedwater temperature a
' boiler receives, steam used by a feedwater heater, and heat recovered by standard and condensing
' economizers or still left in the flue gas. Most results come back as unit objects or decimals,
' with -1 meaning invalid or missing input and 0 meaning nothing to recover; exceptions are logged
' through UtilModule.ExceptionAppend and turned into -1. BlowdownFlashFlow and
' BoilerFlueGasPotential read marrDecimalCache, keyed by method name, equipment name and
' GetHashCode(False), and treat a stored 0 as a miss. BoilerStandardEconomizerHeatExchanger writes
' mdblEnergyExchangedInStdEcono and mboolCalcul as side effects, and
' BoilerEnergyExchangeInStandardEconomizer reads that field back. ResetCalcul and ResetAllCache
' replace the caches with new instances.
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Combustion
Imports GalviNor.Units
Imports GalviNor.Util

Namespace Boiler_Room.Boilerroom_System
    Partial Public Class Boilerroom
        Inherits BaseFramework.BaseEquipmentRoom
        Implements IEquatable(Of Boilerroom)

#Region "Class Member Declarations"
#End Region


#Region "Methods"

        ''' <summary>
        ''' Gives the heat in the boiler blowdown above a target temperature, in kW. With a blowdown
        ''' object, it uses the water specific heat between the blowdown temperature before heat
        ''' recovery and the target. Without one, it uses the difference in saturated liquid
        ''' enthalpy between the boiler outlet temperature and the target.
        ''' </summary>
        Public Overloads Shared Function BlowdownEnergyFlash(Blowdown As Blowdown_System.IBlowdown, Boiler As Boiler_System.IBoiler, Optional TargetTemperature As Temperature = Nothing) As HeatLoad

            If Boiler Is Nothing Then
                Return New HeatLoad(-1)
            ElseIf Boiler.IsValid = False Then
                Return New HeatLoad(-1)
            End If

            ' A missing target becomes a temperature of 100, so both branches below always have a
            ' lower bound to measure against.
            If TargetTemperature = Nothing Then TargetTemperature = New Temperature(100)

            Try
                If Blowdown IsNot Nothing Then
                    If Blowdown.IsValid = False Then Return New HeatLoad(-1)
                    ' Blowdown that is not flashed gives 0 kW here, not -1, so callers can add it
                    ' in without special handling.
                    If Blowdown.FlashUtilisation = enumFlashUtilisation.NotFlashed Then Return New HeatLoad(0, HeatLoad.Unit.KiloWatt)

                    Dim dblHeatLoad As New HeatLoad(Boiler.BlowdownFlow, SpecificHeat.GenerateWaterCP, Blowdown.TemperatureBeforeHeatRecovery, TargetTemperature)
                    ' If the blowdown is already cooler than the target, the raw load is negative;
                    ' it is clamped to 0 rather than reported as a heat demand.
                    If (dblHeatLoad.Value < 0) Then
                        Return New HeatLoad(0, HeatLoad.Unit.KiloWatt)
                    Else
                        Return dblHeatLoad
                    End If
                Else
                    ' The blowdown flow in kg/s times the enthalpy drop in kJ/kg gives kW
                    ' directly. For example, 0.5 kg/s with a 400 kJ/kg enthalpy drop gives 200 kW.
                    Return New HeatLoad(Boiler.BlowdownFlow.Value(MassFlow.Unit.KiloPerSecond) * (SteamProp.EnthalpyLiquidSaturated(Boiler.TemperatureOut.Value(Temperature.Unit.Celsius)) - SteamProp.EnthalpyLiquidSaturated(TargetTemperature.Value(Temperature.Unit.Celsius))), HeatLoad.Unit.KiloWatt)
                End If
            Catch ex As Exception
                GalviNor.Util.UtilModule.ExceptionAppend(ex)
                Return New HeatLoad(-1)
            End Try

        End Function

        ''' <summary>
        ''' Returns the flash steam flow, in the same kg/s basis as the blowdown flow passed to
        ''' Flash, or -1 when the blowdown or its target deaerator is missing. BlowdownLiquidFlow
        ''' and BlowdownRemainingLiquidFlow subtract this value from the blowdown flow.
        ''' </summary>
        Public Function BlowdownFlashFlow(Blowdown As Blowdown_System.IBlowdown) As Decimal
            If Blowdown Is Nothing Then Return -1

            Dim SteamProperties = New AirSteam.SteamProperties
            Dim FlashResults As AirSteam.structFlashResults

            ' A stored value of 0 is indistinguishable from no entry, so a blowdown whose flash
            ' really is zero is recalculated on every call.
            FlashResults.FlashSteam = marrDecimalCache.GetValue("BlowdownFlashFlow", Blowdown.Name, GetHashCode(False))

            If (FlashResults.FlashSteam <> 0) Then
                Return FlashResults.FlashSteam
            Else
                Dim decFlashTemp As Decimal
                ' Blowdown sent to a deaerator flashes down to that deaerator's temperature, found
                ' through the blowdown's UsedBy name. Any other utilisation flashes to 100 °C.
                If Blowdown.FlashUtilisation = enumFlashUtilisation.SentToDeaerator Then
                    Dim Deaerator As Deaerator_System.IDeaerator = marrDeaerators.Find(Blowdown.UsedBy)
                    If Deaerator IsNot Nothing Then
                        decFlashTemp = Deaerator.Temperature.Value(Temperature.Unit.Celsius)
                    Else
                        Return -1
                    End If
                Else
                    decFlashTemp = 100
                End If

                ' The flash is driven by the drop from the saturation pressure at the blowdown
                ' temperature before heat recovery to the saturation pressure at the flash
                ' temperature; the same blowdown flow in kg/s is the mass that partly flashes.
                FlashResults = SteamProperties.Flash(Me.BlowdownFlow(Blowdown).Value(MassFlow.Unit.KiloPerSecond), SteamProperties.SaturationPressure(Blowdown.TemperatureBeforeHeatRecovery.Value(Temperature.Unit.Celsius)), SteamProperties.SaturationPressure(decFlashTemp))
                ' Only successful results reach the cache; the early -1 returns above never store
                ' anything.
                marrDecimalCache.SetValue("BlowdownFlashFlow", Blowdown.Name, GetHashCode(False), FlashResults.FlashSteam)

                Return FlashResults.FlashSteam
            End If
        End Function

        ''' <summary>
        ''' Converts the blowdown that stays liquid into a liquid volume flow, using water density
        ''' at the blowdown temperature before heat recovery.
        ''' </summary>
        Public Function BlowdownLiquidFlow(Blowdown As Blowdown_System.IBlowdown) As VolumeFlowLiquid
            Try
                If Blowdown Is Nothing Then Return New VolumeFlowLiquid(-1, Density.GenerateWaterDensity(New Temperature(0)))
                Dim BlowdownFlow As MassFlow = Me.BlowdownFlow(Blowdown)
                ' A zero blowdown temperature is filled in on the blowdown object itself, and this
                ' must come before BlowdownFlashFlow, which reads that temperature to get the
                ' saturation pressure.
                If Blowdown.TemperatureBeforeHeatRecovery.Value = 0 Then
                    Blowdown.TemperatureBeforeHeatRecovery = BlowdownTemperatureIn(Blowdown)
                End If
                ' The flash flow in kg/s is wrapped as a volume flow here only so its validity can
                ' be checked with the same UnitUtil test as the blowdown flow.
                Dim BFlashFlow As VolumeFlowLiquid = New VolumeFlowLiquid(BlowdownFlashFlow(Blowdown), Density.GenerateWaterDensity(Blowdown.TemperatureBeforeHeatRecovery), AbstractVolumeFlow.Unit.KiloPerSecond)
                If (UnitUtil.IsValidNumber(BlowdownFlow) And UnitUtil.IsValidNumber(BFlashFlow)) Then
                    ' The flash flow must be valid even for unflashed blowdown, since the check
                    ' above covers both; unflashed blowdown then keeps its whole mass flow.
                    If (Blowdown.FlashUtilisation = enumFlashUtilisation.NotFlashed) Then
                        Return New VolumeFlowLiquid(BlowdownFlow, Density.GenerateWaterDensity(Blowdown.TemperatureBeforeHeatRecovery))
                    Else
                        ' For example, 2.0 kg/s of blowdown with 0.3 kg/s flashed leaves 1.7 kg/s
                        ' of liquid, converted with the density at the blowdown temperature.
                        Return New VolumeFlowLiquid(BlowdownFlow.Value(MassFlow.Unit.KiloPerSecond) - BFlashFlow.Value(AbstractVolumeFlow.Unit.KiloPerSecond), Density.GenerateWaterDensity(Blowdown.TemperatureBeforeHeatRecovery), AbstractVolumeFlow.Unit.KiloPerSecond)
                    End If
                Else
                    Return New VolumeFlowLiquid(-1, Density.GenerateWaterDensity(Blowdown.TemperatureBeforeHeatRecovery))
                End If
            Catch ex As Exception
                GalviNor.Util.UtilModule.ExceptionAppend(ex)
                Return New VolumeFlowLiquid(-1, Density.GenerateWaterDensity(Blowdown.TemperatureBeforeHeatRecovery))
            End Try

        End Function

        Public Function BlowdownRemainingLiquidFlow(Blowdown As Blowdown_System.IBlowdown) As Decimal
            ' This is the difference in kg/s. A blowdown that is not flashed has no flash flow,
            ' and a -1 from either call gives -1.
            Dim BlowdownFlow As MassFlow = Me.BlowdownFlow(Blowdown)
            Dim decFlashFlow As Decimal = 0
            ' A Nothing blowdown also goes through BlowdownFlashFlow, which returns -1 for it, so
            ' the result below is -1.
            If Blowdown Is Nothing OrElse Blowdown.FlashUtilisation <> enumFlashUtilisation.NotFlashed Then decFlashFlow = Me.BlowdownFlashFlow(Blowdown)
            If UnitUtil.IsValidNumber(BlowdownFlow) = False OrElse decFlashFlow = -1 Then Return -1
            ' For example, 1.5 kg/s of blowdown and 0.2 kg/s of flash leave 1.3 kg/s.
            Return BlowdownFlow.Value(MassFlow.Unit.KiloPerSecond) - decFlashFlow
        End Function

        ''' <summary>
        ''' Returns the heat exchanged in the standard economizer by reading the field that
        ''' BoilerStandardEconomizerHeatExchanger sets, not that call's own return value.
        ''' </summary>
        Public Function BoilerEnergyExchangeInStandardEconomizer(Boiler As Boiler_System.IBoiler,
                                                                 IsProposed As Boolean) As HeatLoad

            If Boiler Is Nothing Then
                Return New HeatLoad(-1)
            ElseIf Boiler.IsValid = False Then
                Return New HeatLoad(-1)
            End If

            Dim NewReturn As New HeatLoad(-1)

            Try
                ' Resetting the field to -1 before the call means any early return inside
                ' BoilerStandardEconomizerHeatExchanger that skips setting it leaves -1, instead
                ' of a value from an earlier boiler.
                mdblEnergyExchangedInStdEcono = New HeatLoad(-1)
                NewReturn = BoilerStandardEconomizerHeatExchanger(Boiler, IsProposed).EnergyExchanged
                Return mdblEnergyExchangedInStdEcono
            Catch ex As Exception
                GalviNor.Util.UtilModule.ExceptionAppend(ex)
                Return New HeatLoad(-1)
            End Try
        End Function

        ''' <summary>
        ''' Works out the feedwater temperature for a boiler: from its named deaerator, otherwise
        ''' from its feedwater stream in the heat recovery tunnel. -1 means an invalid boiler or
        ''' deaerator or an exception; 0 means no usable source was found.
        ''' </summary>
        Public Function BoilerFeedWaterTemperatureFromDeaeratorIfPresent(Boiler As Boiler_System.IBoiler) As Temperature
            If Boiler Is Nothing Then Return New Temperature(-1)
            If Boiler.IsValid = False Then Return New Temperature(-1)

            Try
                If IsNullOrEmptyString(Boiler.DeaeratorName) = False Then
                    For Each Deaerator As Deaerator_System.IDeaerator In marrDeaerators
                        ' Deaerator names are matched with String.Equals, so case must match; if
                        ' no deaerator matches, the loop ends and the method returns 0.
                        If Deaerator.Name.Equals(Boiler.DeaeratorName) Then
                            ' A deaerator with no feedwater name counts as invalid here, even if
                            ' its own IsValid is true.
                            If (Deaerator.IsValid = False) Or IsNullOrEmptyString(Deaerator.FeedWaterName) Then
                                Return New Temperature(-1)
                            Else
                                Return New Temperature(Deaerator.Temperature)
                            End If
                        End If
                    Next
                ElseIf IsNullOrEmptyString(Boiler.FeedWaterName) = False Then
                    Dim FeedWater As HeatExchange.Stream.BoilerStreams.FeedwaterStream
                    ' The stream is looked up for the model state (current or proposed) that the
                    ' controller reports for this room.
                    FeedWater = Me.mobjController.HeatRecoveryTunnel.GetFeedwaterStream(Boiler.FeedWaterName, mobjController.IsModelProposed(Me))
                    If FeedWater IsNot Nothing Then
                        If UnitUtil.IsValidNumber(FeedWater.FinalTemperature) Then
                            Return DirectCast(FeedWater.FinalTemperature.Clone, Temperature)
                        End If
                    End If
                End If
                ' Callers treat 0 as no source: the water heater methods return zero steam, and
                ' the standard economizer substitutes 100 °C.
                Return New Temperature(0)
            Catch ex As Exception
                GalviNor.Util.UtilModule.ExceptionAppend(ex)
                Return New Temperature(-1)
            End Try
        End Function

        ''' <summary>
        ''' Gives the steam, in t/h, used to heat feedwater up to the water heater target
        ''' temperature, based on the boiler's steam production.
        ''' </summary>
        Public Function WaterHeaterSteamConsumption(Boiler As Boiler_System.IBoiler, stSteamProduction As SteamProduction) As SteamProduction
            If Boiler.HasWaterHeater = False Then Return New SteamProduction(0, 2257, SteamProduction.Unit.MetricTonPerHour)
            If UnitUtil.IsValidNumber(Boiler.WaterHeaterTargetTemperature) = False Then Return New SteamProduction(0, 2257, SteamProduction.Unit.MetricTonPerHour)
            Dim stFWTemp As Temperature = BoilerFeedWaterTemperatureFromDeaeratorIfPresent(Boiler)

            ' A feedwater temperature of 0 (no source) or -1 (invalid) gives zero consumption
            ' instead of an error.
            If UnitUtil.IsValidNumber(stFWTemp) = False OrElse stFWTemp.Value(Temperature.Unit.Celsius) = 0 OrElse stFWTemp.Value(Temperature.Unit.Celsius) = -1 Then Return New SteamProduction(0, 2257, SteamProduction.Unit.MetricTonPerHour)
            ' Dividing by (1 - BlowdownRate/100) turns steam production into feedwater flow,
            ' blowdown included. For example, 10 t/h at 5 % gives 10.53 t/h; heating from 60 to
            ' 105 °C gives 45 × 4.185 / 2257 = 0.0834, so about 0.88 t/h of steam.
            Return New SteamProduction(stSteamProduction.Value(SteamProduction.Unit.MetricTonPerHour) / (1 - Boiler.BlowdownRate / 100) * ((Boiler.WaterHeaterTargetTemperature.Value(Temperature.Unit.Celsius) - stFWTemp.Value(Temperature.Unit.Celsius)) * 4.185D / 2257), 2257, SteamProduction.Unit.MetricTonPerHour)
        End Function

        ''' <summary>
        ''' Same calculation as the overload above, but the feedwater flow is given directly, so no
        ''' blowdown correction is applied.
        ''' </summary>
        Public Function WaterHeaterSteamConsumption(Boiler As Boiler_System.IBoiler, SpecificFeedwaterFlow As MassFlow) As SteamProduction
            If Boiler.HasWaterHeater = False Then Return New SteamProduction(0, 2257, SteamProduction.Unit.MetricTonPerHour)
            If UnitUtil.IsValidNumber(Boiler.WaterHeaterTargetTemperature) = False Then Return New SteamProduction(0, 2257, SteamProduction.Unit.MetricTonPerHour)
            Dim stFWTemp As Temperature = BoilerFeedWaterTemperatureFromDeaeratorIfPresent(Boiler)

            If UnitUtil.IsValidNumber(stFWTemp) = False OrElse stFWTemp.Value(Temperature.Unit.Celsius) = 0 OrElse stFWTemp.Value(Temperature.Unit.Celsius) = -1 Then Return New SteamProduction(0, 2257, SteamProduction.Unit.MetricTonPerHour)
            ' For example, 12 t/h heated by 40 °C gives 12 × 40 × 4.185 / 2257, about 0.89 t/h.
            Return New SteamProduction((SpecificFeedwaterFlow.Value(MassFlow.Unit.MetricTonPerHour) * (Boiler.WaterHeaterTargetTemperature.Value(Temperature.Unit.Celsius) - stFWTemp.Value(Temperature.Unit.Celsius))) * 4.185 / 2257, 2257, SteamProduction.Unit.MetricTonPerHour)
        End Function

        ''' <summary>
        ''' Returns the gas temperature at the second key of the sorted flue gas property list for
        ''' the boiler's last economizer, or Temperature.Null when there is no economizer.
        ''' </summary>
        Public Function CondensingEconomizerLastTemperature(Boiler As Boiler_System.IBoiler,
                                                            IsProposed As Boolean) As Temperature
            If Boiler Is Nothing Then Return Temperature.Null

            Dim Economizer As Economizer_System.IEconomizer = GetLastEconomizer(Boiler.EconomizerName)
            Dim intTcheater As Integer = -1
            Dim spltFluegasProp As New SortedList(Of Integer, FlueGasProperties)
            If Economizer IsNot Nothing Then
                spltFluegasProp = CondensingEconomizerCalculateFluegasProperties(Economizer, IsProposed, False)
                ' Keys(1) is the second-lowest key, so the calculated list must have at least two
                ' entries.
                intTcheater = spltFluegasProp.Keys(1)
            End If
            If intTcheater > -1 Then
                Return New Temperature(spltFluegasProp(intTcheater).GasTemperature)
            Else
                Return Temperature.Null
            End If
        End Function


        ''' <summary>
        ''' Gives the heat still in the flue gas, in kW, above a reference of 20 °C at relative
        ''' humidity argument 1, scaled by the dry flue gas mass flow. A nonzero cached value is
        ''' returned without recalculating.
        ''' </summary>
        Public Function BoilerFlueGasPotential(Boiler As Boiler_System.IBoiler,
                                               IsProposed As Boolean) As HeatLoad
            If Boiler Is Nothing Then Return New HeatLoad(-1)
            If Boiler.IsValid = False Then Return New HeatLoad(-1)
            Dim dblCachedValue As Decimal = marrDecimalCache.GetValue("BoilerFlueGasPotential", Boiler.Name, GetHashCode(False))

            If (dblCachedValue <> 0) Then
                Return New HeatLoad(dblCachedValue, HeatLoad.Unit.KiloWatt)
            Else
                Try
                    Dim BFGDryflow As MassFlow
                    Dim spltFluegasProp As New SortedList(Of Integer, FlueGasProperties)
                    ' The fuel property ratios are refreshed first because RatioDryflueGasFlow and
                    ' the flue gas humidity used below depend on them; a boiler that does not
                    ' implement IBoilerCombustionEquipment throws here and gets -1.
                    DirectCast(Boiler, IBoilerCombustionEquipment).CalculateFuelPropertyRatios(Nothing)

                    ' Flue gas at or below the 20 °C reference has no potential, so 0 kW is
                    ' returned rather than a negative load.
                    If Boiler.Combustion.FlueGasFinalTemperature.Value(Temperature.Unit.Celsius) > 20 Then
                        BFGDryflow = New MassFlow(Boiler.Combustion.Fluegas.RatioDryflueGasFlow * BoilerFuelFlow(Boiler, IsProposed).Value(MassFlow.Unit.KiloPerSecond), MassFlow.Unit.KiloPerSecond)
                        ' For example, a dry flow ratio of 18 and 0.1 kg/s of fuel give 1.8 kg/s
                        ' of dry gas; an enthalpy difference of 150 kJ/kg then gives 270 kW.
                        Return New HeatLoad((AirProp.EnthalpyAbsoluteHumidity(Boiler.Combustion.FlueGasFinalTemperature.Value(Temperature.Unit.Celsius), Boiler.Combustion.AbsoluteHumidityFluegas) - AirProp.EnthalpyRelativeHumidity(20, 1)) * BFGDryflow.Value(MassFlow.Unit.KiloPerSecond), HeatLoad.Unit.KiloWatt)
                    Else
                        Return New HeatLoad(0, HeatLoad.Unit.KiloWatt)
                    End If
                Catch ex As Exception
                    GalviNor.Util.UtilModule.ExceptionAppend(ex)
                    Return New HeatLoad(-1)
                End Try
            End If
        End Function


        ''' <summary>
        ''' Sizes the standard economizer for a boiler and returns the heat exchanger results. It
        ''' also sets mdblEnergyExchangedInStdEcono and mboolCalcul. FuelFlow of -1 means the
        ''' boiler's own fuel flow from BoilerFuelFlow is used. Early exits return the -1 results
        ''' and leave the field unchanged.
        ''' </summary>
        Public Function BoilerStandardEconomizerHeatExchanger(Boiler As Boiler_System.IBoiler,
                                                       IsProposed As Boolean,
                                                       Optional FuelFlow As Decimal = -1) As HeatExchangerCalculationResults


            ' By Default the fuel flow is at the Boiler Fuel Flow. BY default the fuel flow of the boiler label on the boiler is used to calculate this value.

            Dim HeatExchangerCalculationResults = New HeatExchangerCalculationResults(-1)

            If Boiler Is Nothing Then Return HeatExchangerCalculationResults
            If Boiler.IsValid = False Then Return HeatExchangerCalculationResults

            Try
                Dim UsedFuelFlow As Decimal
                Dim EquivDryFlow As Decimal
                Dim BFWTemp As Temperature = New Temperature(-1)
                Dim StdEconEnergyExchanged As HeatLoad
                Dim selHeatLoad As HeatLoad

                UsedFuelFlow = FuelFlow

                If Boiler IsNot Nothing Then

                    DirectCast(Boiler, IBoilerCombustionEquipment).CalculateFuelPropertyRatios(Nothing)

                    ' With a water heater, the economizer's cold side starts at the heater's
                    ' target temperature rather than at the deaerator or feedwater temperature.
                    If Boiler.HasWaterHeater Then
                        BFWTemp = Boiler.WaterHeaterTargetTemperature
                    Else
                        BFWTemp = BoilerFeedWaterTemperatureFromDeaeratorIfPresent(Boiler)
                    End If

                    ' A 0 from BoilerFeedWaterTemperatureFromDeaeratorIfPresent means no source,
                    ' so 100 °C is assumed. A -1 is kept and stops the calculation below.
                    If BFWTemp.Value(Temperature.Unit.Celsius) = 0 Then
                        BFWTemp = New Temperature(100, Temperature.Unit.Celsius)
                    End If
                Else
                    Return HeatExchangerCalculationResults
                End If

                ' Without a load preheater nothing is exchanged: both streams keep their
                ' temperatures, energy is 0 kW and LMTD is -1, and the calculation is still marked
                ' as done.
                If Boiler.Combustion.IsUsingLoadPreheater = False Then
                    mdblEnergyExchangedInStdEcono = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
                    mboolCalcul = True
                    HeatExchangerCalculationResults.CalculatedTargetTemperatureColdStream = BFWTemp.Value(Temperature.Unit.Celsius)
                    HeatExchangerCalculationResults.CalculatedTargetTemperatureHotStream = Boiler.Combustion.FlueGasFinalTemperature.Value(Temperature.Unit.Celsius)
                    HeatExchangerCalculationResults.EnergyExchanged = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
                    HeatExchangerCalculationResults.LMTD = -1
                Else
                    'HeatLoad = (Tgin(°C) - Tgout(°C)) * masse_sèche_effluent_gaz (Aggregate CP)
                    If BFWTemp.Value(Temperature.Unit.Celsius) = -1 Then Return HeatExchangerCalculationResults
                    ' The feedwater energy need from this inlet temperature is passed to the
                    ' exchanger calculation as the cold-side heat load.
                    selHeatLoad = Boiler.BFWEnergyNeed(BFWTemp)
                    If UsedFuelFlow = -1 Then UsedFuelFlow = BoilerFuelFlow(Boiler, IsProposed).Value(MassFlow.Unit.KiloPerSecond)
                    If UtilModule.IsValidNumber(UsedFuelFlow) = False Then Return HeatExchangerCalculationResults
                    ' A fuel flow below -1 falls through to the branch that records 0 kW with
                    ' mboolCalcul False.
                    If UsedFuelFlow > -1 Then
                        ' Let's calcul if there's some possibilities. Eliminate the possibility of having a condensed economizer on the fluegas
                        EquivDryFlow = Boiler.Combustion.Fluegas.RatioDryflueGasFlow * UsedFuelFlow

                        ' The available heat is the flue gas enthalpy drop, from the temperature
                        ' before the load preheater to the final temperature at the same absolute
                        ' humidity, times the dry gas flow. For example, 1.8 kg/s with a 60 kJ/kg
                        ' drop gives 108 kW.
                        StdEconEnergyExchanged = New HeatLoad(((AirProp.EnthalpyAbsoluteHumidity(Boiler.Combustion.FlueGasTemperatureBeforeLoadPreheater.Value(Temperature.Unit.Celsius), Boiler.Combustion.AbsoluteHumidityFluegas()) - AirProp.EnthalpyAbsoluteHumidity(Boiler.Combustion.FlueGasFinalTemperature.Value(Temperature.Unit.Celsius), Boiler.Combustion.AbsoluteHumidityFluegas())) * EquivDryFlow), HeatLoad.Unit.KiloWatt)
                        ' The fixed 10 °C and 5 °C temperature differences are passed to the
                        ' exchanger calculation along with the cold inlet, the boiler's maximum
                        ' feedwater temperature and the energy need.
                        HeatExchangerCalculationResults = CalculateAirHeater.CalculHeatExchanger(Boiler.Combustion.FlueGasTemperatureBeforeLoadPreheater, Boiler.Combustion.FlueGasFinalTemperature, StdEconEnergyExchanged, New DeltaTemperature(10, DeltaTemperature.Unit.Celsius), BFWTemp, Boiler.MaxBFWTemperature, selHeatLoad, New DeltaTemperature(5, DeltaTemperature.Unit.Celsius))
                        ' The exchanged energy is copied into the field that
                        ' BoilerEnergyExchangeInStandardEconomizer returns.
                        mdblEnergyExchangedInStdEcono = HeatExchangerCalculationResults.EnergyExchanged
                        mboolCalcul = True
                    Else
                        mboolCalcul = False
                        mdblEnergyExchangedInStdEcono = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
                    End If
                End If

                Return HeatExchangerCalculationResults

            Catch ex As Exception
                GalviNor.Util.UtilModule.ExceptionAppend(ex)
                Return HeatExchangerCalculationResults
            End Try

        End Function


        ''' <summary>
        ''' Clears the calculation flag set by BoilerStandardEconomizerHeatExchanger and discards
        ''' all cached results.
        ''' </summary>
        Public Sub ResetCalcul()
            mboolCalcul = False
            ResetAllCache()
        End Sub


        Public Sub ResetAllCache()
            ResetFuelEfficiencyResults()

            ' Replacing the cache object drops every entry, so BlowdownFlashFlow and
            ' BoilerFlueGasPotential stop returning stored nonzero values and calculate again.
            marrDecimalCache = New BaseFramework.CachedValue(Of Decimal)
        End Sub


        Public Sub ResetFuelEfficiencyResults()
            marrFuelEfficiencyresults = New BaseFramework.CachedValue(Of FuelEfficiencyResults)
        End Sub


        ''' <summary>
        ''' Gets the sum of the Boilers adjusted feedwater flow using a specific Deaerator Object
        ''' </summary>
        Public Shared Function DeaeratorBoilerFeedwaterFlow(BoilerList As Boiler_System.Boilers, Deaerator As Deaerator_System.IDeaerator) As Decimal
            ' Sums, in kg/s, the adjusted feedwater flow of every boiler assigned to the deaerator
            ' by name. If any assigned boiler is invalid, the whole result is -1; invalid boilers
            ' on other deaerators are ignored.
            If Deaerator Is Nothing Then Return New Decimal(-1)
            If Deaerator.IsValid = False Then Return New Decimal(-1)

            Try
                Dim decBFWsumflow As Decimal = 0
                For Each Boiler As IBoiler In BoilerList
                    If (Boiler.DeaeratorName.Equals(Deaerator.Name)) Then
                        If (Boiler.IsValid = False) Then
                            Return New Decimal(-1)
                        Else
                            decBFWsumflow = decBFWsumflow + Boiler.BoilerAdjustedFeedWaterFlow.Value(MassFlow.Unit.KiloPerSecond)
                        End If
                    End If
                Next
                ' For example, two assigned boilers at 1.2 and 0.8 kg/s give 2.0; a deaerator with
                ' no assigned boilers gives 0.
                Return decBFWsumflow

            Catch ex As Exception
                GalviNor.Util.UtilModule.ExceptionAppend(ex)
                Return New Decimal(-1)
            End Try

        End Function


        ''' <summary>
        ''' Gets the sum of the Boilers adjusted feedwater flow using a specific Deaerator Object
        ''' </summary>
        Public Function DeaeratorBoilerFeedwaterFlow(Deaerator As Deaerator_System.IDeaerator) As Decimal
            ' Applies the shared overload to this room's own boiler collection.
            Return DeaeratorBoilerFeedwaterFlow(Me.marrBoilers, Deaerator)
        End Function


#End Region

    End Class

End Namespace
