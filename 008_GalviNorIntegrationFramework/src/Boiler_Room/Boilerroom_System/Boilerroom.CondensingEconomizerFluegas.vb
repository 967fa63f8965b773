' Models a condensing economizer that cools a flue gas while heating a process stream. The
' returned list holds the passed flue gas object under key 0 before any change and again under key
' 1 after its temperature and humidity are updated. The method first finds the sensible heat the
' gas releases down to its dew point. It then takes either a dry-only path or a split path, where
' the stream crosses a condensing section before the dry section. Each section is sized with
' CalculateAirHeater.CalculHeatExchanger using 5 °C approach deltas. Results are written into the
' passed Economizer and FlueGasProperty, and a base run (not proposed, not max) also fills the
' economizer's NTU calculator inputs.
Imports GalviNor.Integration.Framework.Boiler_Room.Economizer_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boilers_System.ExcessAirCalculator
Imports GalviNor.Integration.Framework.Boiler_Room.Boilers_System.ExcessAirCalculator.ExcessAirPercentCombustionSource
Imports System.Windows
Imports GalviNor.Integration.Framework.Global
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Combustion
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger
Imports GalviNor.Integration.Framework.Boiler_Room.Boilers_System
Imports AirSteam
Imports GalviNor.Units
Imports GalviNor.Units.Temperature
Imports GalviNor.Util.Collections
Imports GalviNor.Integration.Framework.UserControls.BoilerControls
Imports GalviNor.Integration.Framework.Boiler_Room.HEX_System

Namespace Boiler_Room.Boilerroom_System

Partial Public Class Boilerroom
    Inherits BaseEquipmentRoom
    Implements IEquatable(Of Boilerroom)

#Region "Shared variables"

#End Region

#Region "Standalone calculations"

    ''' <summary>
    ''' Economizer receives StreamMaxTemperature and, on base runs, Tin, Tout and NTU inputs, while
    ''' FlueGasProperty is changed in place. When ProcessStream is Nothing or the dry gas flow is
    ''' zero, no exchange is calculated and the gas leaves unchanged. GetMaxTemperature makes the
    ''' stream target the exchanger's maximum final temperature and yields a maximum achievable
    ''' stream temperature.
    ''' </summary>
    Public Function CondensingEconomizerFluegasProperties(ByVal Economizer As Economizer, _
                                                          ByVal FlueGasProperty As FlueGasProperties, _
                                                          ByVal ProcessStream As HeatRecoveryStream, ByVal IsProposed As Boolean, _
                                                          Optional ByVal GetMaxTemperature As Boolean = False) As SortedList(Of Integer, FlueGasProperties)
        ' Key 0 is the entry state and key 1 the exit state, so callers read the gas before and
        ' after the economizer by these keys.
        Dim FluegasPropertiesList As New SortedList(Of Integer, FlueGasProperties)
        Dim FluegasDewPoint As New Temperature(0, Temperature.Unit.Celsius)
        Dim HeatGained As New HeatLoad(0, HeatLoad.Unit.KiloWatt)
        'this heat is the recoverable heat for the process stream
        Dim RecoverableHeat As New HeatLoad(0, HeatLoad.Unit.KiloWatt)
        Dim ProcessStreamHeatingMaxInTemperature As New Temperature(Decimal.MaxValue)
        Dim HeatExchange As HeatExchangerCalculationResults
        Dim HeatExchangeCapped As HeatExchangerCalculationResults
        'local variable
        Dim HeatNeeded As New HeatLoad ' heat of stream to be heated by only condensing Economizer
        Dim NewTTMGS As New Temperature
        Dim ValidTemperatureTarget As New Temperature
        Dim HeatRecoveredFromExchanger As New HeatLoad

        ' The dew point splits the gas cooling into a sensible part above it and a condensing part
        ' below it.
        FluegasDewPoint = FlueGasProperty.CalculateDewPoint()
        'set the values to the property

        FluegasPropertiesList.Add(0, FlueGasProperty)
        ' Sensible heat given up cooling the gas at constant absolute humidity from its
        ' temperature to the dew point: the enthalpy difference per kg of dry gas times the dry
        ' gas flow gives kW, e.g. 60 kJ/kg × 0.5 kg/s = 30 kW. It is reused at the end to derive
        ' the base Cp.
        HeatGained = New HeatLoad((AirProp.EnthalpyAbsoluteHumidity(FlueGasProperty.GasTemperature.Value(Temperature.Unit.Celsius), FlueGasProperty.Humidity) - AirProp.EnthalpyAbsoluteHumidity(FluegasDewPoint.Value(Temperature.Unit.Celsius), FlueGasProperty.Humidity)) * FlueGasProperty.DryGasFlow.Value(MassFlow.Unit.KiloPerSecond), HeatLoad.Unit.KiloWatt)

        ' Zero dry gas flow is excluded because later steps divide by the dry gas flow and the
        ' heat balances would carry no gas.
        If ProcessStream IsNot Nothing And FlueGasProperty.DryGasFlow.Value(MassFlow.Unit.KiloPerSecond) <> 0 Then
            'if there is a stream then get the process stream temperature in
            Dim heatEx As AHRExchanger = Nothing
            ' The exchanger is found by the economizer's name; without one the stream still gets a
            ' target, but its recoverable heat stays at 0 kW.
            If ProcessStream.Exchangers.Find(Economizer.Name) IsNot Nothing Then
                heatEx = ProcessStream.Exchangers.Find(Economizer.Name).Value
            End If

            'Setting the stream inlet temperature
            ProcessStreamHeatingMaxInTemperature = ProcessStream.GetValidatedExchangerTin(Economizer.Name)
            'an invalid inlet temperature is set to 0 C
            If Not UnitUtil.IsValidNumber(ProcessStreamHeatingMaxInTemperature) Then
                ProcessStreamHeatingMaxInTemperature = New Temperature(0, Temperature.Unit.Celsius)
            End If

            Dim ValidTargetTemperatureProcessStream As Temperature
            'This will set the process stream target temperature from the heat exchanger,
            'or from the flue gas temperature if there is no heat exchanger
            If GetMaxTemperature = False AndAlso heatEx IsNot Nothing Then
                ValidTargetTemperatureProcessStream = CType(heatEx.ColdSide.FinalTemperature.Clone, Temperature)
            ElseIf heatEx IsNot Nothing AndAlso UtilModule.IsValidNumber(heatEx.ColdSide.MaxFinalTemperature.Value) Then
                ValidTargetTemperatureProcessStream = CType(heatEx.ColdSide.MaxFinalTemperature.Clone, Temperature)
            Else
                ValidTargetTemperatureProcessStream = CType(FlueGasProperty.GasTemperature.Clone, Temperature)
            End If

            'The feedwater maximum temperature should be lower than the single phase 
            'temperature of the flue gases
            If ValidTargetTemperatureProcessStream.Value(Temperature.Unit.Celsius) > (FlueGasProperty.GasTemperature.Value(Temperature.Unit.Celsius) - 0) Then
                ' The stream target may not exceed the gas inlet temperature; the 5 °C approach
                ' margins are applied inside the exchanger calculation rather than here.
                ValidTargetTemperatureProcessStream = New Temperature(FlueGasProperty.GasTemperature.Value(Temperature.Unit.Celsius) - 0, Temperature.Unit.Celsius)
            End If

            If heatEx IsNot Nothing Then
                If Not heatEx.ColdSide.FlowRate.Equals(0) And UnitUtil.IsValidNumber(heatEx.ColdSide.FlowRate) Then
                    ' Recoverable heat is flow × Cp × (target − inlet), e.g. 1 kg/s × 4.18 kJ/kg°C
                    ' × (80 − 40) °C = 167.2 kW. A zero or invalid cold-side flow leaves it at 0
                    ' kW, which forces the dry-only path below whenever HeatGained is positive.
                    RecoverableHeat = New HeatLoad(heatEx.ColdSide.FlowRate, ProcessStream.Substance.Cp, ValidTargetTemperatureProcessStream, ProcessStreamHeatingMaxInTemperature)
                End If
            Else
                RecoverableHeat = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            End If

            'if the recoverable energy is lower than the heat gained above the dew point, or the stream
            'enters above the dew point, only the dry part of the Economizer is calculated
            If RecoverableHeat.Value(HeatLoad.Unit.KiloWatt) < HeatGained.Value(HeatLoad.Unit.KiloWatt) _
                Or ProcessStreamHeatingMaxInTemperature > FluegasDewPoint Then

                'Dry Economizer part
                'calculate the heat exchange required adding a 5 degree Celsius supplemental delta
                HeatExchange = CalculateAirHeater.CalculHeatExchanger(FlueGasProperty.GasTemperature, _
                                                                    FluegasDewPoint, _
                                                                    HeatGained, _
                                                                    New DeltaTemperature(5, DeltaTemperature.Unit.Celsius), _
                                                                    ProcessStreamHeatingMaxInTemperature, _
                                                                    ValidTargetTemperatureProcessStream, _
                                                                    RecoverableHeat, _
                                                                    New DeltaTemperature(5, DeltaTemperature.Unit.Celsius))

                ' Both results are in Celsius: the cold-side outlet becomes the economizer's
                ' stream limit and the hot-side outlet the new gas temperature. Humidity is left
                ' as it was, since no condensation is modelled on this path.
                Economizer.StreamMaxTemperature = New Temperature(HeatExchange.CalculatedTargetTemperatureColdStream, Temperature.Unit.Celsius)
                FlueGasProperty.GasTemperature = New Temperature(HeatExchange.CalculatedTargetTemperatureHotStream, Temperature.Unit.Celsius)

            Else
                'for the condensing part, the Heat to be recovered is capped to the dew point Temperature

                'stream temperature entering the dry part of the Economizer
                NewTTMGS = New Temperature(ValidTargetTemperatureProcessStream.Value(Temperature.Unit.Celsius) - (HeatGained.Value(HeatLoad.Unit.KiloWatt) / ProcessStream.Substance.Cp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)) / ProcessStream.FlowRate.Value(MassFlow.Unit.KiloPerSecond), Temperature.Unit.Celsius)

                ' NewTTMGS is the stream temperature between the condensing and dry sections,
                ' found by taking off the target the rise that the sensible heat can give. For
                ' example, 80 °C − 100 kW / 4.18 / 1 kg/s = 56.1 °C; with a dew point of 50 °C the
                ' cap below lowers it to 50 °C, since heating above the dew point belongs to the
                ' dry section.
                ValidTemperatureTarget = New Temperature(FluegasDewPoint.Value(Temperature.Unit.Celsius) - 0, Temperature.Unit.Celsius)

                'Ensuring that the temperature is not higher than the Dew Point
                If ValidTemperatureTarget.Value < NewTTMGS.Value Then
                    NewTTMGS = CType(ValidTemperatureTarget.Clone, Temperature)
                End If

                ' Duty of the dry section, which raises the stream from NewTTMGS to its target;
                ' when an exchanger exists, its cold-side flow is used instead of the stream's
                ' total flow.
                HeatRecoveredFromExchanger = New HeatLoad(If(heatEx IsNot Nothing, heatEx.ColdSide.FlowRate, ProcessStream.FlowRate), ProcessStream.Substance.Cp, ValidTargetTemperatureProcessStream, NewTTMGS)

                'dry part of the Economizer
                HeatExchange = CalculateAirHeater.CalculHeatExchanger(FlueGasProperty.GasTemperature, FluegasDewPoint, HeatGained, New DeltaTemperature(5, DeltaTemperature.Unit.Celsius), NewTTMGS, ValidTargetTemperatureProcessStream, HeatRecoveredFromExchanger, New DeltaTemperature(5, DeltaTemperature.Unit.Celsius))

                ' Duty the condensing section must supply, raising the stream from its inlet
                ' temperature to NewTTMGS.
                HeatNeeded = New HeatLoad(If(heatEx IsNot Nothing, heatEx.ColdSide.FlowRate, ProcessStream.FlowRate), ProcessStream.Substance.Cp, NewTTMGS, ProcessStreamHeatingMaxInTemperature)

                ' The gas can be cooled at best to the stream inlet temperature, so this is the
                ' first guess for the condensing section's gas outlet.
                Dim CapHexEquivalentOutToAchieveHeatedCoilIn As New Temperature(ProcessStreamHeatingMaxInTemperature.Value(Temperature.Unit.Celsius) + 0, Temperature.Unit.Celsius)

                ' Heat the saturated gas (relative humidity 1) gives up from the dew point down to
                ' that outlet, latent heat included, per kg of dry gas times the dry gas flow.
                Dim HeatNeededForHx As New HeatLoad((AirProp.EnthalpyRelativeHumidity(FluegasDewPoint.Value(Temperature.Unit.Celsius), 1) - AirProp.EnthalpyRelativeHumidity(CapHexEquivalentOutToAchieveHeatedCoilIn.Value(Temperature.Unit.Celsius), 1)) * FlueGasProperty.DryGasFlow.Value(MassFlow.Unit.KiloPerSecond), HeatLoad.Unit.KiloWatt)

                'Capped heat transfer
                HeatExchangeCapped = CalculateAirHeater.CalculHeatExchanger(FluegasDewPoint, CapHexEquivalentOutToAchieveHeatedCoilIn, HeatNeededForHx, _
                                                  New DeltaTemperature(5, DeltaTemperature.Unit.Celsius), _
                                                  ProcessStreamHeatingMaxInTemperature, NewTTMGS, HeatNeeded, _
                                                  New DeltaTemperature(5, DeltaTemperature.Unit.Celsius))

                'then add to the Heat obtained the actual
                'condensing energy of the flue gas
                If HeatNeeded > HeatNeededForHx Then
                    ' When the demand exceeds what the gas can give down to the stream inlet
                    ' temperature, the gas is taken all the way to that temperature. The stream
                    ' limit is then the capped exchanger's cold outlet plus the rise from the
                    ' entry gas's energy above the dew point.
                    Economizer.StreamMaxTemperature = New Temperature(FluegasPropertiesList(0).CalculateEnergyAbovedewPoint().Value(HeatLoad.Unit.KiloWatt) / ProcessStream.Substance.Cp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) / ProcessStream.FlowRate.Value(MassFlow.Unit.KiloPerSecond) + HeatExchangeCapped.CalculatedTargetTemperatureColdStream, Temperature.Unit.Celsius)
                    FlueGasProperty.GasTemperature = CType(CapHexEquivalentOutToAchieveHeatedCoilIn.Clone, Temperature)
                    ' The gas leaves saturated, so its absolute humidity becomes the saturation
                    ' value at the new, lower temperature, less the water condensed.
                    FlueGasProperty.Humidity = AirProp.ConvertToAbsoluteHumidity(CapHexEquivalentOutToAchieveHeatedCoilIn.Value(Temperature.Unit.Celsius), 1)
                Else
                    ' Fixed-point loop: each pass feeds the last computed gas outlet back in as
                    ' the assumed outlet, then recomputes the available heat and the exchange. It
                    ' ends only when the assumed and computed outlets agree to six decimals.
                    Do
                        'Find solution where the heat transferred evaluated iteratively matches with the one accounted for at each loop
                        CapHexEquivalentOutToAchieveHeatedCoilIn = New Temperature(HeatExchangeCapped.CalculatedTargetTemperatureHotStream, Temperature.Unit.Celsius)
                        HeatNeededForHx = New HeatLoad((AirProp.EnthalpyRelativeHumidity(FluegasDewPoint.Value(Temperature.Unit.Celsius), 1) - AirProp.EnthalpyRelativeHumidity(CapHexEquivalentOutToAchieveHeatedCoilIn.Value(Temperature.Unit.Celsius), 1)) * FlueGasProperty.DryGasFlow.Value(MassFlow.Unit.KiloPerSecond), HeatLoad.Unit.KiloWatt)

                        HeatExchangeCapped = CalculateAirHeater.CalculHeatExchanger(FluegasDewPoint, CapHexEquivalentOutToAchieveHeatedCoilIn, HeatNeededForHx,
                                                              New DeltaTemperature(5, DeltaTemperature.Unit.Celsius),
                                                              ProcessStreamHeatingMaxInTemperature, NewTTMGS, HeatNeeded,
                                                              New DeltaTemperature(5, DeltaTemperature.Unit.Celsius))
                    Loop While Math.Round(CapHexEquivalentOutToAchieveHeatedCoilIn.Value, 6) <> Math.Round(HeatExchangeCapped.CalculatedTargetTemperatureHotStream, 6)

                    ' The converged hot-side outlet is the gas temperature leaving the condensing
                    ' section.
                    FlueGasProperty.GasTemperature = New Temperature(HeatExchangeCapped.CalculatedTargetTemperatureHotStream, Temperature.Unit.Celsius)

                    If GetMaxTemperature Then
                        ' In max mode the stream limit is the inlet temperature plus the energy
                        ' the entry gas gives up down to the converged gas temperature, divided by
                        ' Cp × flow, e.g. 40 + 150 / 4.18 / 1 = 75.9 °C.
                        Economizer.StreamMaxTemperature = New Temperature(FluegasPropertiesList(0).CalculateEnergyAt(FlueGasProperty.GasTemperature).Value(HeatLoad.Unit.KiloWatt) / ProcessStream.Substance.Cp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) / ProcessStream.FlowRate.Value(MassFlow.Unit.KiloPerSecond) + ProcessStreamHeatingMaxInTemperature.Value(Temperature.Unit.Celsius), Temperature.Unit.Celsius)

                        'the stream temperature cannot exceed its target temperature
                        If Economizer.StreamMaxTemperature.Value > ValidTargetTemperatureProcessStream.Value Then

                            ' When that limit passes the target, the stream is held at its target
                            ' and the gas gives up only RecoverableHeat. The gas outlet is then
                            ' the saturation temperature whose enthalpy per kg of dry gas equals
                            ' the energy left.
                            FlueGasProperty.GasTemperature = New Temperature(AirProp.TemperatureEnthalpySat((FluegasPropertiesList(0).CalculateEnergy().Value(HeatLoad.Unit.KiloWatt) - RecoverableHeat.Value(HeatLoad.Unit.KiloWatt)) / FluegasPropertiesList(0).DryGasFlow.Value(MassFlow.Unit.KiloPerSecond)), Temperature.Unit.Celsius)
                            Economizer.StreamMaxTemperature = CType(ValidTargetTemperatureProcessStream.Clone, Temperature)
                        End If

                    End If
                    ' Every outlet reached on the condensing path is saturated, so the humidity
                    ' follows the final gas temperature.
                    FlueGasProperty.Humidity = AirProp.ConvertToAbsoluteHumidity(FlueGasProperty.GasTemperature.Value(Temperature.Unit.Celsius), 1)
                End If
            End If
        End If
        ' Only a base run updates the economizer's measured values; proposed or max-temperature
        ' runs leave Tin, Tout and the NTU inputs untouched.
        If GetMaxTemperature = False And IsProposed = False Then

            ' Tin is read from list entry 0, and Tout from the gas's current temperature as set by
            ' whichever path ran above.
            Economizer.Tin = New Temperature(FluegasPropertiesList(0).GasTemperature)
            'this step is for efficience calculation
            Economizer.NTUCalculator.BaseEquipTin = Economizer.Tin
            Economizer.NTUCalculator.BaseEquipTout = New Temperature(FlueGasProperty.GasTemperature)
            Economizer.Tout = Economizer.NTUCalculator.BaseEquipTout
            ' The NTU flow rate is the gas's total flow, not the dry gas flow used in the heat
            ' balances above.
            Economizer.NTUCalculator.BaseEquipFlowRate = FlueGasProperty.CalculateTotalFlow().Value(MassFlow.Unit.KiloPerSecond)

            ' With no temperature drop or no flow, no Cp can be derived, so it is set to zero.
            If Economizer.NTUCalculator.BaseEquipTin.Equals(Economizer.NTUCalculator.BaseEquipTout) _
                Or Economizer.Flowrate.Equals(0D) Then

                Economizer.Cp = New SpecificHeat(0, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
            Else
                ' Rounding to ten decimals removes floating-point residue from the drop before it
                ' is checked as a denominator.
                Dim DeltaTemp = Math.Round(Economizer.NTUCalculator.BaseEquipTin.Value(Temperature.Unit.Celsius) - Economizer.NTUCalculator.BaseEquipTout.Value(Temperature.Unit.Celsius), 10)
                Dim TotalFlowRate = FlueGasProperty.CalculateTotalFlow().Value(MassFlow.Unit.KiloPerSecond)

                'Only replace the value of Cp when correct value is sure
                If UnitUtil.IsValidNumber(HeatGained) And
                    UtilModule.IsValidDenominator(DeltaTemp) And
                    UtilModule.IsValidDenominator(TotalFlowRate) Then

                    ' Effective Cp = HeatGained / ΔT / total flow, e.g. 100 kW / 40 °C / 2.5 kg/s
                    ' = 1.0 kJ/kg°C. HeatGained counts only the sensible heat above the dew point.
                    Economizer.NTUCalculator.BaseEquipCp = New SpecificHeat(HeatGained.Value(HeatLoad.Unit.KiloWatt) / DeltaTemp / TotalFlowRate, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                Else
                    Economizer.NTUCalculator.BaseEquipCp = New SpecificHeat(0, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                End If
            End If
        End If
        'reset to zero flow so that it will not be added to the Boiler HEX
        Economizer.StreamFlowrate = New MassFlow(0, MassFlow.Unit.KiloPerSecond)
        ' The updated gas, now at the outlet temperature and humidity, is stored under key 1 as
        ' the exit state.
        FluegasPropertiesList.Add(1, FlueGasProperty)
        Return FluegasPropertiesList

    End Function

#End Region

End Class

End Namespace
