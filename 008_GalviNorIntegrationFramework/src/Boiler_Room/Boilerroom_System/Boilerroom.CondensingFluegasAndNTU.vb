' Models a condensing economizer on boiler flue gas, computes an energy-balance residual for a
' direct-contact condensing economizer, derives boiler combustion air mass and volume flows, and
' returns the NTU equipment object for a named blowdown, economizer or flash condenser.
' CondensingEconomizerFluegasProperties takes the inlet flue gas and a water stream. It decides
' whether the water can be absorbed as vapour above the dew point or whether the gas must be
' cooled along saturation and condense. It then writes the resulting stream flow and maximum
' temperature onto the economizer and returns the inlet and outlet gas states. Failures are
' reported as Decimal.MaxValue values, and caught exceptions are logged through ExceptionAppend.
' BoilerCombustionAirVolumeFlow builds on CombustionAirHumidFlow, whose result is kept in the
' shared decimal cache keyed by boiler name and this room's hash.
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Combustion
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Integration.LanguageResources.LanguageResources
Imports GalviNor.Integration.Framework.Boiler_Room.Blowdown_System
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Boiler_Room.Economizer_System
Imports GalviNor.Integration.Framework.Pump_and_Fluid_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.DeaeratorCode
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger.NTU

Namespace Boiler_Room.Boilerroom_System

    Partial Class Boilerroom
        Inherits BaseEquipmentRoom
        Implements IEquatable(Of Boilerroom)

#Region "Members"

#End Region

#Region "Functions"

#Region "Equipment"

#Region "Economizer NTU Calculations"

#Region "Condensing Economizer"

        ''' <summary>
        ''' Returns a list whose key 0 holds the inlet gas properties and, on success, whose key 1
        ''' holds a modified clone describing the outlet gas. As a side effect it sets
        ''' StreamFlowrate and StreamMaxTemperature on Economizer.
        ''' </summary>
        Public Function CondensingEconomizerFluegasProperties(ByVal Economizer As DirectEconomizer, ByVal FlueGasProperty As FlueGasProperties, ByVal WaterStream As HeatRecoveryStream, ByVal IsProposed As Boolean) As SortedList(Of Integer, FlueGasProperties)
            Dim marrResults As New SortedList(Of Integer, FlueGasProperties)
            marrResults.Add(0, FlueGasProperty)
            Dim marrfgTempBelowDew As New Decimal
            Dim marrHeatLoadSavedRegain As New Decimal
            Dim marrSpecificEnthalpy As Decimal
            Dim marrfgTempInJacket As Decimal
            Dim marrWaterTempInStream As Decimal
            Dim marrfgTempAboveDew As New Decimal
            Dim FlueGasHumidity As Decimal
            Dim EnthalpyRegained As New Decimal
            Dim HeatLoadRequired As Decimal
            Dim CondensedWaterFlow As Decimal
            Dim LiquidFlowOut As Decimal
            Dim marrWaterTempOut As Decimal
            Dim marrApproachTemperature As Decimal
            Dim FlueGasPropertiesFinal As Combustion.FlueGasProperties
            marrWaterTempInStream = Decimal.Zero
            ' An invalid economizer yields only the inlet entry and leaves the economizer
            ' untouched.
            If (Not Economizer.IsValid) Then
                Return marrResults
            Else
                ' Cloning keeps the outlet values below from altering the caller's
                ' FlueGasProperty, which is also stored at key 0.
                FlueGasPropertiesFinal = DirectCast(FlueGasProperty.Clone, Combustion.FlueGasProperties)
                ' From here on marrWaterTempInStream holds the water stream mass flow in kg/s. It
                ' stays zero when the flow is invalid.
                If (UnitUtil.IsValidNumber(WaterStream.FlowRate)) Then
                    marrWaterTempInStream = WaterStream.FlowRate.Value(MassFlow.Unit.KiloPerSecond)
                End If
                ' If the initial temperature is invalid, marrfgTempInJacket keeps its default of
                ' zero.
                If (UnitUtil.IsValidNumber(WaterStream.InitialTemperature)) Then
                    ' With a loop, the jacket side runs DeltaExchanger hotter than the stream: 40
                    ' °C inlet and a 5 °C delta give 45 °C. The flow is also rescaled by the Cp
                    ' ratio to an equivalent water flow, so 2 kg/s with Cp 3.5 against water's
                    ' 4.18 gives about 1.67 kg/s.
                    If (Economizer.HasLoop) Then
                        marrfgTempInJacket = WaterStream.InitialTemperature.Value(Temperature.Unit.Celsius) +
                            Economizer.DeltaExchanger.Value(Temperature.Unit.Celsius)
                        marrWaterTempInStream = WaterStream.Substance.Cp.Value(SpecificHeat.Unit.KiloJoulePerkilogramCelsius) * marrWaterTempInStream / SpecificHeat.GenerateWaterCP.Value(SpecificHeat.Unit.KiloJoulePerkilogramCelsius)
                    Else
                        marrfgTempInJacket = WaterStream.InitialTemperature.Value(Temperature.Unit.Celsius)
                    End If
                End If
                ' This is the heat needed to take the whole water flow from saturated liquid at
                ' the jacket temperature to saturated vapour at the gas dew point.
                marrHeatLoadSavedRegain = marrWaterTempInStream * (SteamProp.EnthalpyGasSaturated(FlueGasProperty.CalculateDewPoint.Value(Temperature.Unit.Celsius)) - SteamProp.EnthalpyLiquidSaturated(marrfgTempInJacket))
                ' GJ per ton times 1000 gives kJ/kg, so 0.35 GJ/t becomes 350 kJ/kg.
                marrSpecificEnthalpy = FlueGasProperty.CalculateSpecificEnthalpy.Value(HeatLoadPerMass.Unit.GJPerton) * 1000
                ' Determine the AirTemphHigh (The maximum energy that can be regained from a flue gas with a humidity
                ' corresponding to that of the saturated air stream leaving the economizer.  This is used to make sure that
                ' heat recovery stream does not increase in temp above WaterHeatLoad/mdot.cp.  If the regain Heat Load Required
                ' is above the maximum available heat load, 
                '(a) we set the maximum temperature to this maximum temperature: (Entering Temp+ApproachT+deltaHx)
                '(b) we increase the amount of heat regained to satisfy the above maximum available heat load
                If marrHeatLoadSavedRegain < FlueGasProperty.CalculateEnergyAbovedewPoint.Value(HeatLoad.Unit.KiloWatt) Then
                    ' Above-dew case: the whole water flow is added to the gas as vapour. Humidity
                    ' 0.1 with 10 kg/s of dry gas plus 0.5 kg/s of water gives (1 + 0.5) / 10 =
                    ' 0.15. The temperature then follows from the unchanged specific enthalpy at
                    ' that humidity.
                    FlueGasHumidity = (FlueGasProperty.Humidity * FlueGasProperty.DryGasFlow.Value(MassFlow.Unit.KiloPerSecond) +
                    marrWaterTempInStream) / FlueGasProperty.DryGasFlow.Value(MassFlow.Unit.KiloPerSecond)
                    marrfgTempAboveDew = AirProp.TemperatureEnthalpyAbsHum(marrSpecificEnthalpy, FlueGasHumidity)
                    ' No liquid leaves here, and the MaxValue outlet temperature is carried
                    ' through as a sentinel into StreamMaxTemperature.
                    LiquidFlowOut = 0
                    marrWaterTempOut = Decimal.MaxValue
                Else
                    ' Condensing case: the gas is taken as saturated at its wet-bulb temperature.
                    FlueGasHumidity = AirProp.ConvertToAbsoluteHumidity(FlueGasProperty.WetBulbTemperature.Value(Temperature.Unit.Celsius), 1)
                    ' This is a mass flow: the dry gas flow times the saturation humidity
                    ' difference between wet bulb and dew point. It is subtracted from the water
                    ' flow in marrMassFlow and in LiquidFlowOut.
                    marrfgTempBelowDew = FlueGasPropertiesFinal.DryGasFlow.Value(MassFlow.Unit.KiloPerSecond) * (FlueGasHumidity - AirProp.ConvertToAbsoluteHumidity(FlueGasProperty.CalculateDewPoint.Value(Temperature.Unit.Celsius), 1))
                    '  The latent heat released by the condensing stream.

                    Dim latentHeat = (marrfgTempBelowDew * SteamProp.LatentHeat(FlueGasProperty.WetBulbTemperature.Value(Temperature.Unit.Celsius)))
                    Dim marrMassFlow = marrWaterTempInStream - marrfgTempBelowDew
                    ' Without a valid approach temperature, the block below is skipped.
                    ' HeatLoadRequired and EnthalpyRegained then stay at zero, so the Else branch
                    ' of the later comparison runs.
                    If (Not UnitUtil.IsValidNumber(Economizer.ApproachTemperature)) Then
                        marrApproachTemperature = FlueGasProperty.WetBulbTemperature.Value(Temperature.Unit.Celsius)
                    Else
                        marrApproachTemperature = FlueGasProperty.WetBulbTemperature.Value(Temperature.Unit.Celsius) - Economizer.ApproachTemperature.Value(Temperature.Unit.Celsius)
                    End If
                    ' And evaluates both operands, and both must hold for the loads to be
                    ' computed.
                    If (UtilModule.IsValidNumber(marrApproachTemperature) And UnitUtil.IsValidNumber(Economizer.ApproachTemperature)) Then
                        ' For a loop, the target water temperature drops by DeltaExchanger: wet
                        ' bulb 55, approach 3 and delta 5 give 47 °C.
                        If Economizer.HasLoop Then
                            marrApproachTemperature -= Economizer.DeltaExchanger.Value(Temperature.Unit.Celsius)
                        End If
                        ' This is the sensible load to heat the stream to the target, for example
                        ' 2 kg/s × 4.18 × (47 − 40) = 58.52 kW.
                        HeatLoadRequired = WaterStream.FlowRate.Value(MassFlow.Unit.KiloPerSecond) *
                            WaterStream.Substance.Cp.Value(SpecificHeat.Unit.KiloJoulePerkilogramCelsius) *
                            (marrApproachTemperature - WaterStream.InitialTemperature.Value(Temperature.Unit.Celsius))
                        ' This is the most heat the gas can give by cooling along saturation from
                        ' the wet bulb down to the jacket temperature plus the approach, per kg of
                        ' dry gas, times the dry gas flow.
                        EnthalpyRegained = (AirProp.EnthalpyRelativeHumidity(FlueGasProperty.WetBulbTemperature.Value(Temperature.Unit.Celsius), 1) -
                                          AirProp.EnthalpyRelativeHumidity(marrfgTempInJacket +
                                          Economizer.ApproachTemperature.Value(Temperature.Unit.Celsius), 1)) *
                                          FlueGasProperty.DryGasFlow.Value(MassFlow.Unit.KiloPerSecond)
                    End If

                    ' When the required load exceeds what the gas can give, the water outlet is
                    ' limited to EnthalpyRegained over the net water flow with a fixed 4.18
                    ' kJ/kg°C. For example, 100 kW over 2 kg/s is 11.96 °C above a 45 °C jacket,
                    ' about 56.96 °C.
                    If HeatLoadRequired > EnthalpyRegained Then
                        ' the approach temperature is too high and heat regained is too large
                        marrWaterTempOut = (EnthalpyRegained / marrMassFlow / 4.18D) + marrfgTempInJacket
                        ' The outlet gas is set to the jacket temperature plus the approach and
                        ' DeltaExchanger, saturated there. The humidity drop times the dry flow is
                        ' the condensate, which is added to the net water flow to give the liquid
                        ' leaving.
                        marrfgTempAboveDew = marrfgTempInJacket + Economizer.ApproachTemperature.Value(Temperature.Unit.Celsius) + Economizer.DeltaExchanger.Value(Temperature.Unit.Celsius)
                        CondensedWaterFlow = (FlueGasHumidity - AirProp.ConvertToAbsoluteHumidity(marrfgTempAboveDew, 1)) * FlueGasProperty.DryGasFlow.Value(MassFlow.Unit.KiloPerSecond)
                        FlueGasHumidity = AirProp.ConvertToAbsoluteHumidity(marrfgTempAboveDew, 1)
                        LiquidFlowOut = marrWaterTempInStream - marrfgTempBelowDew + CondensedWaterFlow
                    Else
                        ' Otherwise the water reaches the wet bulb and the gas gives up exactly
                        ' HeatLoadRequired. Its saturated enthalpy per kg of dry gas is lowered by
                        ' HeatLoadRequired over the dry flow, and the outlet temperature is read
                        ' back from the saturation curve.
                        marrWaterTempOut = FlueGasProperty.WetBulbTemperature.Value(Temperature.Unit.Celsius)
                        marrSpecificEnthalpy = ((AirProp.EnthalpyRelativeHumidity(FlueGasProperty.WetBulbTemperature.Value(Temperature.Unit.Celsius), 1) * FlueGasProperty.DryGasFlow.Value(MassFlow.Unit.KiloPerSecond)) - HeatLoadRequired) / FlueGasProperty.DryGasFlow.Value(MassFlow.Unit.KiloPerSecond)
                        marrfgTempAboveDew = AirProp.TemperatureEnthalpySat(marrSpecificEnthalpy)
                        FlueGasHumidity = AirProp.ConvertToAbsoluteHumidity(marrfgTempAboveDew, 1)
                        ' Condensate is the drop in saturation humidity from the wet bulb to the
                        ' new outlet temperature, times the dry gas flow.
                        CondensedWaterFlow = (AirProp.ConvertToAbsoluteHumidity(FlueGasProperty.WetBulbTemperature.Value(Temperature.Unit.Celsius), 1) - FlueGasHumidity) * FlueGasProperty.DryGasFlow.Value(MassFlow.Unit.KiloPerSecond)
                        LiquidFlowOut = marrWaterTempInStream - marrfgTempBelowDew + CondensedWaterFlow
                    End If

                End If

                ' The outlet state is written onto the clone, and the dry gas flow is carried over
                ' unchanged.
                FlueGasPropertiesFinal.Humidity = FlueGasHumidity
                FlueGasPropertiesFinal.GasTemperature = New Temperature(marrfgTempAboveDew, Temperature.Unit.Celsius)
                FlueGasPropertiesFinal.DryGasFlow = FlueGasProperty.DryGasFlow
                ' This is the net liquid gained by the stream. In the above-dew case LiquidFlowOut
                ' is zero, so it equals the negative of the stream flow.
                Dim LiquidFlowrate = LiquidFlowOut - marrWaterTempInStream
                ' A loop economizer reports zero stream flow and an outlet limit reduced by
                ' DeltaExchanger, with a MaxValue sentinel kept as is. A direct economizer gets
                ' the net liquid flow and the unreduced outlet temperature.
                If (Economizer.HasLoop) Then
                    Economizer.StreamMaxTemperature = New Temperature(If(marrWaterTempOut = Decimal.MaxValue, Decimal.MaxValue, marrWaterTempOut - Economizer.DeltaExchanger.Value(Temperature.Unit.Celsius)), Temperature.Unit.Celsius)
                    Economizer.StreamFlowrate = New MassFlow(0, MassFlow.Unit.KiloPerSecond)
                Else
                    Economizer.StreamFlowrate = New MassFlow(LiquidFlowrate, MassFlow.Unit.KiloPerSecond)
                    Economizer.StreamMaxTemperature = New Temperature(marrWaterTempOut, Temperature.Unit.Celsius)
                End If
                marrResults.Add(1, FlueGasPropertiesFinal)
                Return marrResults

            End If
        End Function

        ''' <summary>
        ''' Returns the energy-balance residual for a direct-contact condensing economizer at a
        ''' trial final gas temperature: gas heat lost minus liquid heat gained, in kW, wrapped in a
        ''' Celsius Temperature. The residual is zero when the trial temperature balances both
        ''' sides. Any invalid input or exception yields a Temperature of Decimal.MaxValue.
        ''' </summary>
        Private Function ZBrentCondEconomizerDirectContact(ByVal LiquidFlow As MassFlow, ByVal LiquidTempIni As Temperature, ByVal LiquidTempFinal As Temperature, ByVal DryFlueGasFlow As MassFlow, ByVal FlueGasTemp As Temperature, ByVal FlueGasHumidity As Decimal, ByVal FlueGasFinalTempTest As Temperature) As Temperature
            If (Not UnitUtil.IsValidNumber(LiquidFlow)) Then
                Return New Temperature(Decimal.MaxValue)
            ElseIf (Not UnitUtil.IsValidNumber(LiquidTempIni)) Then
                Return New Temperature(Decimal.MaxValue)
            ElseIf (Not UnitUtil.IsValidNumber(LiquidTempFinal)) Then
                Return New Temperature(Decimal.MaxValue)
            ElseIf (Not UnitUtil.IsValidNumber(DryFlueGasFlow)) Then
                Return New Temperature(Decimal.MaxValue)
            ElseIf (Not UnitUtil.IsValidNumber(FlueGasTemp)) Then
                Return New Temperature(Decimal.MaxValue)
            ElseIf (Not UtilModule.IsValidNumber(FlueGasHumidity)) Then
                Return New Temperature(Decimal.MaxValue)
            ElseIf (Not UnitUtil.IsValidNumber(FlueGasFinalTempTest)) Then
                Return New Temperature(Decimal.MaxValue)
            Else
                Try
                    ' Liquid enthalpy flows are measured from a 0 °C reference, so the initial and
                    ' final values can be subtracted directly.
                    Dim LiquidEnergyInitial As New HeatLoad(LiquidFlow, SpecificHeat.GenerateWaterCP, LiquidTempIni, New Temperature(0, Temperature.Unit.Celsius))
                    ' This is the total wet gas mass at the inlet, the dry flow times (1 +
                    ' humidity), so 10 kg/s at 0.12 gives 11.2 kg/s.
                    Dim CondensateMassFlow As New MassFlow(DryFlueGasFlow.Value(MassFlow.Unit.KiloPerSecond) * (1D + FlueGasHumidity), MassFlow.Unit.KiloPerSecond)
                    Dim FlueGasWaterCondensationPoint As New Temperature(AirProp.DewPoint(FlueGasHumidity), Temperature.Unit.Celsius)
                    Dim FlueGasHeatReleased As New HeatLoad(DryFlueGasFlow.Value(MassFlow.Unit.KiloPerSecond) * AirProp.EnthalpyAbsoluteHumidity(FlueGasTemp.Value(Temperature.Unit.Celsius), FlueGasHumidity), HeatLoad.Unit.KiloWatt)
                    ' The saturation reference is the higher of the inlet dew point and the trial
                    ' temperature. Its saturation humidity sets the outlet gas humidity.
                    Dim FlueGasHeatReleasedDewPoint As New Temperature(FlueGasWaterCondensationPoint)
                    If FlueGasFinalTempTest > FlueGasWaterCondensationPoint Then
                        FlueGasHeatReleasedDewPoint = New Temperature(FlueGasFinalTempTest)
                    End If
                    Dim ksi_sat As Decimal = AirProp.ConvertToAbsoluteHumidity(FlueGasHeatReleasedDewPoint.Value(Temperature.Unit.Celsius), 1)
                    Dim FlueGasHeatAfterReleasedDewPoint As New HeatLoad(DryFlueGasFlow.Value(MassFlow.Unit.KiloPerSecond) * AirProp.EnthalpyAbsoluteHumidity(FlueGasFinalTempTest.Value(Temperature.Unit.Celsius), ksi_sat), HeatLoad.Unit.KiloWatt)
                    ' This is the outlet wet gas mass. Its difference from the inlet wet mass is
                    ' the condensed water that joins the liquid.
                    Dim CondesateFlow As New MassFlow(DryFlueGasFlow.Value(MassFlow.Unit.KiloPerSecond) * (1D + ksi_sat), MassFlow.Unit.KiloPerSecond)
                    Dim LiquidCondensateMassFlow As New MassFlow(CondensateMassFlow.Value(MassFlow.Unit.KiloPerSecond) - CondesateFlow.Value(MassFlow.Unit.KiloPerSecond), MassFlow.Unit.KiloPerSecond)
                    ' The final liquid enthalpy uses the inlet liquid flow plus the condensate at
                    ' LiquidTempFinal.
                    Dim LiquidHeatFinal As New HeatLoad(New MassFlow(LiquidFlow.Value(MassFlow.Unit.KiloPerSecond) + LiquidCondensateMassFlow.Value(MassFlow.Unit.KiloPerSecond), MassFlow.Unit.KiloPerSecond), SpecificHeat.GenerateWaterCP(), LiquidTempFinal, New Temperature(0, Temperature.Unit.Celsius))
                    Dim HeatLoadRecovered As New HeatLoad(LiquidHeatFinal.Value(HeatLoad.Unit.KiloWatt) - LiquidEnergyInitial.Value(HeatLoad.Unit.KiloWatt), HeatLoad.Unit.KiloWatt)
                    Dim HeatLoadLost As New HeatLoad(FlueGasHeatReleased.Value(HeatLoad.Unit.KiloWatt) - FlueGasHeatAfterReleasedDewPoint.Value(HeatLoad.Unit.KiloWatt), HeatLoad.Unit.KiloWatt)
                    ' The kW residual is returned as the value of a Celsius Temperature.
                    Return New Temperature(HeatLoadLost.Value(HeatLoad.Unit.KiloWatt) - HeatLoadRecovered.Value(HeatLoad.Unit.KiloWatt), Temperature.Unit.Celsius)
                Catch ex As Exception
                    ' Exceptions are logged and turned into the same sentinel.
                    ExceptionAppend(ex)
                    Return New Temperature(Decimal.MaxValue)
                End Try
            End If
        End Function

#End Region

#Region "Combustion Air"

        ''' <summary>
        ''' Returns the humid combustion air mass flow: the air-to-fuel ratio built from fuel,
        ''' excess air, air humidity and atomization, times the boiler fuel flow. A ratio of 16 with
        ''' 0.1 kg/s of fuel gives 1.6 kg/s. A missing or invalid boiler returns a MaxValue
        ''' MassFlow.
        ''' </summary>
        Public Overloads Function CombustionAirHumidFlow(ByVal Boiler As IBoiler, ByVal IsProposed As Boolean) As MassFlow
            If Boiler Is Nothing Then
                Return New MassFlow(Decimal.MaxValue)
            ElseIf (Not Boiler.IsValid) Then
                Return New MassFlow(Decimal.MaxValue)
            Else
                ' The cache is keyed by a fixed tag, the boiler name and this room's
                ' GetHashCode(False). A zero entry counts as a miss, so a result that is truly
                ' zero is recomputed on every call.
                Dim CachedAirFlow As Decimal = marrDecimalCache.GetValue("BoilerCombustionAirFlow", Boiler.Name, GetHashCode(False))
                If CachedAirFlow <> 0 Then
                    Return New MassFlow(CachedAirFlow, MassFlow.Unit.KiloPerSecond)
                Else
                    Try
                        ' Fuel property ratios are refreshed before FlueGasMassFlowRatio reads
                        ' Boiler.Combustion. The cast fails for boilers that do not implement
                        ' IBoilerCombustionEquipment, and the Catch turns that into the sentinel.
                        DirectCast(Boiler, IBoilerCombustionEquipment).CalculateFuelPropertyRatios(Nothing)
                        Dim FlueGasRatio As New FlueGasMassFlowRatio(Boiler.Combustion.Fuel, Boiler.Combustion.ExcessAir, Boiler.Combustion.AirAbsoluteHumidity, Boiler.Combustion.AtomizationRatioPerKgOfFuel)
                        ' BoilerFuelFlow is evaluated twice, once for the cached value and once
                        ' for the returned one.
                        marrDecimalCache.SetValue("BoilerCombustionAirFlow", Boiler.Name, GetHashCode(False), FlueGasRatio.RatioTotalHumidAirMassFlow * BoilerFuelFlow(Boiler, IsProposed).Value(MassFlow.Unit.KiloPerSecond))
                        Return New MassFlow(FlueGasRatio.RatioTotalHumidAirMassFlow * BoilerFuelFlow(Boiler, IsProposed).Value(MassFlow.Unit.KiloPerSecond), MassFlow.Unit.KiloPerSecond)
                    Catch ex As Exception
                        ExceptionAppend(ex)
                        Return New MassFlow(Decimal.MaxValue)
                    End Try
                End If
            End If
        End Function

        ''' <summary>
        ''' Converts the humid air mass flow to m³/h using AirProp density for arguments 25, 101.325
        ''' and 0.3, and stores that density in the result. For example, 1.6 kg/s at 1.2 kg/m³ gives
        ''' 4800 m³/h.
        ''' </summary>
        Public Function BoilerCombustionAirVolumeFlow(ByVal Boiler As IBoiler, ByVal IsProposed As Boolean) As VolumeFlowLiquid
            If Boiler Is Nothing Then
                Return New VolumeFlowLiquid(Decimal.MaxValue, New Density(Decimal.MaxValue))
            ElseIf (Not Boiler.IsValid) Then
                Return New VolumeFlowLiquid(Decimal.MaxValue, New Density(Decimal.MaxValue))
            Else
                Try
                    ' Dividing by density gives m³/s, and 3600 converts that to per hour. Any
                    ' Decimal overflow here raises an exception that the Catch turns into the
                    ' sentinel.
                    Return New VolumeFlowLiquid(CombustionAirHumidFlow(Boiler, IsProposed).Value(MassFlow.Unit.KiloPerSecond) / AirProp.Density(25D, 101.325D, 0.3D) * 3600D,
                                                New Density(AirProp.Density(25D, 101.325D, 0.3D), Density.Unit.KiloPerCubicMeter),
                                                AbstractVolumeFlow.Unit.CubicMetrePerHour)
                Catch ex As Exception
                    ExceptionAppend(ex)
                    Return New VolumeFlowLiquid(Decimal.MaxValue, New Density(Decimal.MaxValue))
                End Try
            End If
        End Function

#End Region

        ''' <summary>
        ''' Looks up the equipment type for the name and delegates to the matching method. IsFlash
        ''' matters only for blowdowns, and any other type returns Nothing.
        ''' </summary>
        Public Overloads Function GetEquipmentNTU(ByVal EquipmentName As String, ByVal IsProposed As Boolean, Optional IsFlash As Boolean = True) As INTUEquipment

            Dim lEquipmentType As BaseEquipmentType = FindEquipmentType(EquipmentName)

            Select Case lEquipmentType
                Case BaseEquipmentType.BLOWDOWN
                    ' GetBlowdownNTU takes IsFlash before IsProposed, unlike this method.
                    Return GetBlowdownNTU(EquipmentName, IsFlash, IsProposed)
                Case BaseEquipmentType.ECONOMIZER
                    Return GetEconomizerNTU(EquipmentName, IsProposed)
                Case BaseEquipmentType.FLASHCONDENSER
                    Return GetFlashCondenserNTU(EquipmentName, IsProposed)
            End Select

            Return Nothing

        End Function


        ''' <summary>
        ''' Returns the blowdown's flash or liquid NTU object after running the matching controller
        ''' heat-exchange calculation for it. An unknown name or any exception yields a new, empty
        ''' BlowdownNTU.
        ''' </summary>
        Private Function GetBlowdownNTU(ByVal BlowdownName As String, ByVal IsFlash As Boolean, ByVal IsProposed As Boolean) As INTUEquipment
            Dim lblowdown As IBlowdown = marrBlowdowns.Find(BlowdownName)
            Try
                If lblowdown Is Nothing Then Return New BlowdownNTU
                Dim lBlowdownHeatExchange As HeatExchangerCalculationResults
                Dim lBlowdownLiquidHeatExchange As HeatExchangerCalculationResults
                ' The controller calculation runs first, so the object returned is read after that
                ' calculation has been made.
                If IsFlash Then
                    lBlowdownHeatExchange = mobjController.BlowdownFlashHeatExchange(lblowdown, IsProposed, False)
                    Return lblowdown.BlowdownFlash
                Else
                    lBlowdownLiquidHeatExchange = mobjController.BlowdownLiquidHeatExchange(lblowdown, IsProposed, False)
                    Return lblowdown.BlowdownLiquid
                End If

            Catch ex As Exception
                ExceptionAppend(ex)
                Return New BlowdownNTU
            End Try

        End Function

#End Region

#End Region

#End Region

    End Class

End Namespace
