' Computes the flue gas state entering and leaving a condensing economizer that heats an
' intermediate fluid, for either the base or the proposed equipment model. Gas from every direct
' furnace that feeds the economizer is mixed by mass with the outlet of every upstream economizer
' chained to it. Those upstream outlets come from recursive calls to the same method. The mixed
' state is stored as stage 0, then cooled against the matching exchanger of the heat recovery
' stream to give stage 1, possibly below the dew point. Furnace balances come from per-furnace
' caches keyed by the model flag, and ResetCache clears them by name.
Imports GalviNor.Combustion
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.ThermalEquipment.ThermalEquipment_Model
Imports GalviNor.Util
Imports GalviNor.Util.Collections
Imports GalviNor.Units

Namespace ThermalEquipment
    Partial Public Class ThermalEquipmentController
        Inherits AComplexUtilityController

#Region "Heat Recovery Economizer Methods"
        ''' <summary>
        ''' Evaluate the furnace with the condensing economizer using an intermediate heat exchange fluid.
        ''' </summary>
        ''' <param name="Economizer">Furnace Economizer.</param>
        ''' <param name="IsProposed">Boolean to define if we use the proposed model</param>
        ''' <returns>return the humid air properties at the out of the stage</returns>
        Public Function CondensingEconomizerIndirectContact(Economizer As Economizer.IFurnaceEconomizer, IsProposed As Boolean, Optional GetMaxTemperature As Boolean = False) As FluegasPropertiesList
            ' Dry flow, vapor flow and Enthalpy are running sums over all feeding sources, and
            ' Enthalpy accumulates dry flow times specific enthalpy per kg of dry gas, so it adds
            ' directly to the kW energies taken from upstream results.
            Dim FlowDry As Decimal = Nothing
            Dim FlowVapor As Decimal = Nothing
            Dim Enthalpy As Decimal = Nothing
            Dim ResultList As New FluegasPropertiesList
            Dim DewPoint As New Units.Temperature(0.0, Units.Temperature.Unit.Celsius)
            Dim sumTemp As Decimal = Nothing
            Dim EconomizerName = Economizer.Name
            Dim ReturnValue As New Economizer.FlueGasProperties
            Dim StreamPower As New Units.HeatLoad(0, HeatLoad.Unit.KiloWatt)
            Dim ExchangerPower As New Units.HeatLoad(0, HeatLoad.Unit.KiloWatt)
            Dim ExchangerCTin As New Units.Temperature(-1.0)
            Dim CalculatedCHX As Combustion.HeatExchangerCalculationResults
            Dim ExchangerCompensationPinch, ExchangeredPowercompletion As Decimal

            Dim HRStream As HeatExchange.Stream.HeatRecoveryStream = Nothing
            Dim EconomizerResultList As New FluegasPropertiesList
            Dim FluegasFlow As Decimal = (-1)
            Dim AirSteam As New AirSteam.AirProperties
            ' Set when any furnace or upstream economizer feeds this one; if it stays False the
            ' method returns an empty list, which callers see as Count 0.
            Dim DirectContactFound As Boolean = False
            Dim Furnacemodel As ThermalEquipmentModel
            ' Base and proposed models are evaluated independently, and IsProposed is also part of
            ' every cache key below.
            If IsProposed Then
                Furnacemodel = mobjModelProposed
            Else
                Furnacemodel = mobjModelBase
            End If


            'For each direct contact furnace in the same plant, calculate the gas properties of the Fluegas at the output of the furnace , the flow rate, the Energy, and Check if the Heat Recovery exist
            Dim Furnace_MassBalance As New Direct_Furnace.FurnaceMassBalance
            Dim Furnace_FlueGasFlowrate As New Direct_Furnace.FurnaceFluegasFlowrate

            Dim Furnace_EnergyBalance_ChargeMaterialAndAdditionalMaterial As New Direct_Furnace.FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial
            Dim Furnace_EnergyBalance_EnergyAndGasStreamsInputs As New Direct_Furnace.FurnaceEnergyBalance_EnergyAndGasStreamsInputs
            Dim Furnace_FlueGasLosses As New Direct_Furnace.FurnaceLossesEvaluation

            ' Only direct furnaces whose EconomizerName matches contribute, and several furnaces
            ' can feed one economizer, with their flows simply added.
            For Each Furnace As Direct_Furnace.IDirectFurnace In Furnacemodel.Equipments.Filter(AddressOf Direct_Furnace.DirectFurnace.IsFilter)
                If Furnace.EconomizerName.Equals(EconomizerName) Then
                    DirectContactFound = True
                    ' Each balance is read from its cache when present, otherwise computed and
                    ' stored. The energy balances and flow rate take the mass balance as input, so
                    ' the mass balance must be resolved first.
                    If Direct_Furnace.FurnaceMassBalance.IsInCache(Furnace, IsProposed) Then
                        Furnace_MassBalance = Direct_Furnace.FurnaceMassBalance.GetCachedValue(Furnace, IsProposed)
                    Else
                        Furnace_MassBalance.Calculate(Furnace)
                        Direct_Furnace.FurnaceMassBalance.SetCachedValue(Furnace, IsProposed, Furnace_MassBalance)
                    End If

                    If Direct_Furnace.FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial.IsInCache(Furnace, IsProposed) Then
                        Furnace_EnergyBalance_ChargeMaterialAndAdditionalMaterial = Direct_Furnace.FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial.GetCachedValue(Furnace, IsProposed)
                    Else
                        Furnace_EnergyBalance_ChargeMaterialAndAdditionalMaterial.FurnaceEnergyMassBalance_ChargeMaterial_AdditionalMaterial_Product_Calcs(Furnace, Furnace_MassBalance)
                        Direct_Furnace.FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial.SetCachedValue(Furnace, IsProposed, Furnace_EnergyBalance_ChargeMaterialAndAdditionalMaterial)
                    End If

                    If Direct_Furnace.FurnaceEnergyBalance_EnergyAndGasStreamsInputs.IsInCache(Furnace, IsProposed) Then
                        Furnace_EnergyBalance_EnergyAndGasStreamsInputs = Direct_Furnace.FurnaceEnergyBalance_EnergyAndGasStreamsInputs.GetCachedValue(Furnace, IsProposed)
                    Else
                        Furnace_EnergyBalance_EnergyAndGasStreamsInputs.FurnaceEnergyBalance_EnergyAndGasStreamsInputsCalcs(Furnace, Furnace_MassBalance)
                        Direct_Furnace.FurnaceEnergyBalance_EnergyAndGasStreamsInputs.SetCachedValue(Furnace, IsProposed, Furnace_EnergyBalance_EnergyAndGasStreamsInputs)
                    End If

                    If Direct_Furnace.FurnaceFluegasFlowrate.IsInCache(Furnace, IsProposed) Then
                        Furnace_FlueGasFlowrate = Direct_Furnace.FurnaceFluegasFlowrate.GetCachedValue(Furnace, IsProposed)
                    Else
                        Furnace_FlueGasFlowrate.Calculations(Furnace, Furnace_MassBalance)
                        Direct_Furnace.FurnaceFluegasFlowrate.SetCachedValue(Furnace, IsProposed, Furnace_FlueGasFlowrate)
                    End If

                    ' Flue gas losses are recomputed on every call rather than cached, and they
                    ' need both the mass balance and the flow rate obtained above.
                    Furnace_FlueGasLosses.Furnace_Losses_FlueGasLosses_Calcs(Furnace, Furnace_MassBalance, Furnace_FlueGasFlowrate)
                    FluegasFlow = Furnace_FlueGasLosses.FlueGases_MassFlowrate_Dry

                    'FlowDry
                    FlowDry += FluegasFlow

                    ' Vapor flow is humid minus dry mass flow, so humid 2.2 kg/s with dry 2.0 kg/s
                    ' adds 0.2 kg/s.
                    FlowVapor += (Furnace_FlueGasLosses.FlueGases_MassFlowrate_Humid - Furnace_FlueGasLosses.FlueGases_MassFlowrate_Dry)


                    sumTemp += Furnace.FluegasTemperature.Value(Units.Temperature.Unit.Celsius) * FluegasFlow

                    ' The enthalpy term is skipped when dry flow is not a valid denominator,
                    ' because absolute humidity divides by it; that furnace's dry and vapor flows
                    ' are still counted.
                    If UtilModule.IsValidDenominator(Furnace_FlueGasLosses.FlueGases_MassFlowrate_Dry) Then
                        ' Specific enthalpy is evaluated at this furnace's flue gas temperature
                        ' and its own absolute humidity, then weighted by its dry flow.
                        Enthalpy += FluegasFlow * AirSteam.EnthalpyAbsoluteHumidity(Furnace.FluegasTemperature.Value(Units.Temperature.Unit.Celsius), (Furnace_FlueGasLosses.FlueGases_MassFlowrate_Humid - Furnace_FlueGasLosses.FlueGases_MassFlowrate_Dry) / Furnace_FlueGasLosses.FlueGases_MassFlowrate_Dry)
                    End If
                End If
            Next

            ' May be Nothing, in which case the exchange block below is skipped and stage 1 equals
            ' the mixed inlet state.
            HRStream = GetHeatRecoveryStream(Economizer.StreamName, IsProposed)

            ' Upstream economizers name this one as NextEconomizer, and each is solved by a
            ' recursive call first, so the chain of NextEconomizer links must end, as nothing here
            ' stops a loop.
            For Each HRE As Economizer.IFurnaceEconomizer In Furnacemodel.Equipments.Filter(AddressOf GalviNor.Integration.Framework.ThermalEquipment.Economizer.FurnaceEconomizer.IsFilter)
                If HRE.NextEconomizer.Equals(EconomizerName) Then
                    DirectContactFound = True
                    ' GetMaxTemperature is forced False for upstream units, so only the top-level
                    ' call can choose the unbounded cold outlet limit.
                    EconomizerResultList = Me.CondensingEconomizerIndirectContact(HRE, IsProposed, False)
                    ' The upstream outlet at key 1 is used when present, and a single entry falls
                    ' back to key 0. Vapor flow is rebuilt as dry flow times absolute humidity.
                    If EconomizerResultList.Count > 1 Then
                        FlowDry += EconomizerResultList.Item(1).Flow1.Value(Units.MassFlow.Unit.KiloPerSecond)
                        FlowVapor += EconomizerResultList.Item(1).Flow1.Value(Units.MassFlow.Unit.KiloPerSecond) * EconomizerResultList.Item(1).Humidity
                        Enthalpy += EconomizerResultList.Item(1).CalculateEnergy.Value(Units.HeatLoad.Unit.KiloWatt)
                    ElseIf EconomizerResultList.Count = 1 Then
                        FlowDry += EconomizerResultList.Item(0).Flow1.Value(Units.MassFlow.Unit.KiloPerSecond)
                        FlowVapor += EconomizerResultList.Item(0).Flow1.Value(Units.MassFlow.Unit.KiloPerSecond) * EconomizerResultList.Item(0).Humidity
                        sumTemp += EconomizerResultList.Item(0).Temperature.Value(Units.Temperature.Unit.Celsius) * FlowDry
                        Enthalpy += EconomizerResultList.Item(0).CalculateEnergy.Value(Units.HeatLoad.Unit.KiloWatt)
                    End If
                End If
            Next

            If Not DirectContactFound Then
                Return ResultList
            End If
            ' With no dry flow the mixture is undefined, so stage values are zeroed; zero flow
            ' also skips the exchange block below.
            If FlowDry.Equals(0D) Then
                ReturnValue.Humidity = 0.0
                FlowDry = 0.0
                ReturnValue.Temperature = New Units.Temperature(0.0, Units.Temperature.Unit.Celsius)
                ReturnValue.Flow1 = New Units.MassFlow(0.0, Units.MassFlow.Unit.KiloPerSecond)
            Else
                ' Mixing by mass works like this: 2 kg/s at 400 plus 3 kg/s at 300 per kg gives
                ' Enthalpy 1700 and 340 per kg mixed, and vapor of 0.2 plus 0.45 over 5 gives
                ' humidity 0.13.
                ReturnValue.Humidity = FlowVapor / FlowDry
                Dim Humidity As Decimal = Enthalpy / FlowDry
                ' The mixed temperature comes from inverting enthalpy at the mixed humidity, not
                ' from averaging the source temperatures.
                ReturnValue.Temperature = New Units.Temperature(AirSteam.TemperatureEnthalpyAbsHum(Humidity, ReturnValue.Humidity), Units.Temperature.Unit.Celsius)
                ReturnValue.Flow1 = New Units.MassFlow(FlowDry, GalviNor.Units.MassFlow.Unit.KiloPerSecond)
            End If

            'Check if the objects have been initialized
            If AirSteam Is Nothing Then
                AirSteam = New AirSteam.AirProperties
            End If

            'Create a first datapoint which represent the inlet of the HRE and the output of the furnace 
            DewPoint = ReturnValue.CalculateDewPoint
            ' Stage 0 is stored before cooling and stage 1 is added at the end, so callers read
            ' the economizer inlet at key 0 and the outlet at key 1.
            ResultList.Add(0, ReturnValue)
            ' StreamPower is the heat released by cooling the gas from its mixed temperature to
            ' the dew point at constant humidity, which is the part above condensation.
            StreamPower = New Units.HeatLoad((AirSteam.EnthalpyAbsoluteHumidity(ReturnValue.Temperature.Value(Units.Temperature.Unit.Celsius), ReturnValue.Humidity) - AirSteam.EnthalpyAbsoluteHumidity(DewPoint.Value(Units.Temperature.Unit.Celsius), ReturnValue.Humidity)) * ReturnValue.Flow1.Value(Units.MassFlow.Unit.KiloPerSecond), HeatLoad.Unit.KiloWatt)

            ' Exchange is applied only when there is a heat recovery stream and the gas flow is
            ' nonzero; otherwise stage 1 keeps the mixed inlet state.
            If HRStream IsNot Nothing And ReturnValue.Flow1.Value(Units.MassFlow.Unit.KiloPerSecond) <> 0 Then
                Dim HRExchanger As HeatExchange.Stream.Exchanger.AHRExchanger = Nothing


                ' The exchanger is looked up by the economizer's name, and when it is absent the
                ' outlet limit and powers fall back to the defaults below.
                If (HRStream.Exchangers.Find(EconomizerName) IsNot Nothing) Then
                    HRExchanger = HRStream.Exchangers.Find(EconomizerName).Value
                End If

                'Find the returning temperature

                'Get the CTin from the Exchanger
                ExchangerCTin = HRStream.GetValidatedExchangerTin(Economizer.Name)
                ' An invalid returning temperature is treated as 0 °C so the power and exchange
                ' calculations still get a number.
                If Not UnitUtil.IsValidNumber(ExchangerCTin) Then
                    ExchangerCTin = New Units.Temperature(0.0, Units.Temperature.Unit.Celsius)
                End If

                Dim StreamTemperatureMaxOUt As Units.Temperature
                ' With GetMaxTemperature, or with no exchanger, the cold outlet limit is set to
                ' 1000 °C so that only the gas temperature bounds it.
                If GetMaxTemperature = False AndAlso HRExchanger IsNot Nothing Then
                    StreamTemperatureMaxOUt = HRExchanger.ColdSide.FinalTemperature.Clone
                Else
                    StreamTemperatureMaxOUt = New Units.Temperature(1000, Units.Temperature.Unit.Celsius)
                End If

                'Do we have something to exchange ? 
                If StreamTemperatureMaxOUt.Value(Units.Temperature.Unit.Celsius) > ReturnValue.Temperature.Value(Units.Temperature.Unit.Celsius) Then
                    ' The cold outlet may not exceed the gas inlet, and when it would it is set 15
                    ' °C below it; gas at 180 °C with a 1000 °C limit gives 165 °C.
                    StreamTemperatureMaxOUt = New Units.Temperature(ReturnValue.Temperature.Value(Units.Temperature.Unit.Celsius) - 15, Units.Temperature.Unit.Celsius)
                End If

                ' Exchanger capacity is built from the cold side flow, the stream substance's Cp,
                ' the outlet limit and the returning temperature; without a usable cold flow it is
                ' zero.
                If HRExchanger IsNot Nothing _
                        AndAlso (Not HRExchanger.ColdSide.FlowRate.Equals(0) _
                        And UnitUtil.IsValidNumber(HRExchanger.ColdSide.FlowRate)) Then
                    ExchangerPower = New Units.HeatLoad(HRExchanger.ColdSide.FlowRate,
                                                        HRStream.Substance.Cp,
                                                        StreamTemperatureMaxOUt,
                                                        ExchangerCTin)
                Else
                    ExchangerPower = New Units.HeatLoad(0.0, HeatLoad.Unit.KiloWatt)
                End If

                'Can we exchange more heat, compared to the available power of the exchanger ?
                CalculatedCHX = CalculateAirHeater.CalculHeatExchanger(ReturnValue.Temperature,
                                                                             DewPoint,
                                                                             StreamPower,
                                                                             New Units.DeltaTemperature(10, Units.DeltaTemperature.Unit.Celsius),
                                                                             ExchangerCTin,
                                                                             StreamTemperatureMaxOUt,
                                                                             ExchangerPower,
                                                                             New Units.DeltaTemperature(5, Units.DeltaTemperature.Unit.Celsius))

                'Normally we check the HTT but we need it be lower than the dew point temperature ?
                If StreamPower.Value(Units.HeatLoad.Unit.KiloWatt, 5) > ExchangerPower.Value(Units.HeatLoad.Unit.KiloWatt, 5) _
                        Or CalculatedCHX.EnergyExchanged.Value(Units.HeatLoad.Unit.KiloWatt, 5) < StreamPower.Value(Units.HeatLoad.Unit.KiloWatt, 5) Then
                    ' This branch is taken when the exchanger cannot absorb all heat above the dew
                    ' point, either by capacity or by the computed exchange. The gas then leaves
                    ' at the hot target temperature found with the fixed 10 °C and 5 °C deltas.
                    ReturnValue.Temperature = New Units.Temperature(CalculatedCHX.CalculatedTargetTemperatureHotStream, Units.Temperature.Unit.Celsius)
                    If GetMaxTemperature Then
                        ' The cold stream outlet is written back to the economizer only when a
                        ' maximum is requested.
                        Economizer.StreamMaxTemperature = New Units.Temperature(CalculatedCHX.CalculatedTargetTemperatureColdStream, Units.Temperature.Unit.Celsius)
                    End If
                Else
                    'calculate the temperature that we could raise with 100% of the FRMax of the Exchanger
                    'the one in Target - Returning Temperature
                    Dim TemperatureDifferential As Decimal = CalculatedCHX.CalculatedTargetTemperatureColdStream - CalculatedCHX.SupplyTemperatureColdStream

                    ExchangerCompensationPinch = ExchangerPower.Value(Units.HeatLoad.Unit.KiloWatt) - StreamPower.Value(Units.HeatLoad.Unit.KiloWatt)   ' available  heat for heating up FW in the GF (kW) 

                    'optional to keep the value of T return - We do not want to work with T > DewPoint !
                    Dim FluegasOutputTemperature As New Units.Temperature(ExchangerCTin)
                    ' In this branch the exchanger takes all heat above the dew point, and the
                    ' returning temperature sets how far the gas can be cooled further. Below the
                    ' dew point a negative return is clamped to 0 °C, so -5 °C becomes 0 °C.
                    If ExchangerCTin < DewPoint Then
                        FluegasOutputTemperature = New Units.Temperature(System.Math.Max(ExchangerCTin.Value(Units.Temperature.Unit.Celsius), 0D), Units.Temperature.Unit.Celsius)
                    End If

                    ' Condensing heat is the saturated enthalpy drop from the dew point to 10 °C
                    ' above the return temperature, times dry flow; a return of 40 °C cools the
                    ' saturated gas to 50 °C.
                    Dim DewPointTemperatureAfterCooling As New Units.HeatLoad((AirSteam.EnthalpyRelativeHumidity(DewPoint.Value(Units.Temperature.Unit.Celsius), 1) - AirSteam.EnthalpyRelativeHumidity(FluegasOutputTemperature.Value(Units.Temperature.Unit.Celsius) + 10, 1)) * ReturnValue.Flow1.Value(Units.MassFlow.Unit.KiloPerSecond), Units.HeatLoad.Unit.KiloWatt)
                    ' A second exchange from the dew point to that temperature, with zero deltas,
                    ' gives the cold outlet reachable by condensing. Adding the cold stream rise
                    ' from the first exchange gives the economizer's stream maximum.
                    Dim ExchangerResultAtSatPoint As Combustion.HeatExchangerCalculationResults = CalculateAirHeater.CalculHeatExchanger(DewPoint, New Units.Temperature(FluegasOutputTemperature.Value(Units.Temperature.Unit.Celsius) + 10, Units.Temperature.Unit.Celsius), DewPointTemperatureAfterCooling, New Units.DeltaTemperature(0, Units.DeltaTemperature.Unit.Celsius), ExchangerCTin, StreamTemperatureMaxOUt, ExchangerPower, New Units.DeltaTemperature(0, Units.DeltaTemperature.Unit.Celsius))
                    ' StreamMaxTemperature is written here every time this branch runs, whatever
                    ' GetMaxTemperature is.
                    Economizer.StreamMaxTemperature = New Units.Temperature(ExchangerResultAtSatPoint.CalculatedTargetTemperatureColdStream + TemperatureDifferential, Units.Temperature.Unit.Celsius)

                    ' The result is capped at the cold outlet limit computed above.
                    If Economizer.StreamMaxTemperature > StreamTemperatureMaxOUt Then
                        Economizer.StreamMaxTemperature = New Units.Temperature(StreamTemperatureMaxOUt)
                    End If
                    Dim ExchangerPowerLimit As New Units.HeatLoad(0.0, HeatLoad.Unit.KiloWatt)
                    ' The limit is the power needed to lift the cold side flow from the return
                    ' temperature to that maximum, and with no exchanger it stays zero.
                    If HRExchanger IsNot Nothing Then
                        ExchangerPowerLimit = New Units.HeatLoad(HRExchanger.ColdSide.FlowRate, HRStream.Substance.Cp, Economizer.StreamMaxTemperature, ExchangerCTin)
                    End If

                    If UnitUtil.IsValidDenominator(ReturnValue.Flow1, Units.MassFlow.Unit.KiloPerSecond) Then
                        ' This is the enthalpy per kg of dry gas left after the limit is removed
                        ' from the stage 0 energy; 1000 kW minus 700 kW over 5 kg/s leaves 60,
                        ' which is then read as a temperature on the saturation curve.
                        ExchangeredPowercompletion = ((ResultList.Item(0).CalculateEnergy.Value(Units.HeatLoad.Unit.KiloWatt) - ExchangerPowerLimit.Value(Units.HeatLoad.Unit.KiloWatt)) / ReturnValue.Flow1.Value(Units.MassFlow.Unit.KiloPerSecond))
                    Else
                        ' Nothing for a Decimal is 0, so an invalid flow yields the saturation
                        ' temperature at zero enthalpy.
                        ExchangeredPowercompletion = Nothing
                    End If
                    ReturnValue.Temperature = New Units.Temperature(AirSteam.TemperatureEnthalpySat(ExchangeredPowercompletion), Units.Temperature.Unit.Celsius)

                End If

                ' Below the dew point the gas is taken as saturated, so humidity drops to the
                ' saturated absolute humidity at the outlet temperature, and the difference is the
                ' water condensed.
                If ReturnValue.Temperature < DewPoint Then
                    ReturnValue.Humidity = AirSteam.ConvertToAbsoluteHumidity(ReturnValue.Temperature.Value(Units.Temperature.Unit.Celsius), 1)
                End If

            End If

            ' Key 1 holds the outlet state whether or not exchange was applied.
            ResultList.Add(1, ReturnValue)
            Return ResultList
        End Function
#End Region


#Region "Trace sub for diagnostics"
        Private Shared Sub InitializeTrace(ByVal Filename As String)

        End Sub

        Private Shared Sub WriteTrace(ByVal Output As String)

        End Sub

        ''' <summary>
        ''' Reset the cache => For unit test only 
        ''' </summary>
        Private Shared Sub ResetCache(ByVal Name As String)
            'Reset local cache of values
            Direct_Furnace.FurnaceMassBalance.ResetCache(Name)
            ' Clears the same cached balances that the furnace loop reads, while flue gas losses
            ' have no cache because they are recomputed on each call.
            Direct_Furnace.FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial.ResetCache(Name)
            Direct_Furnace.FurnaceEnergyBalance_EnergyAndGasStreamsInputs.ResetCache(Name)
            Direct_Furnace.FurnaceFluegasFlowrate.ResetCache(Name)
        End Sub

#End Region
    End Class

    ''' <summary>
    ''' Sorted by stage key, where CondensingEconomizerIndirectContact puts the economizer inlet at
    ''' 0 and the outlet at 1.
    ''' </summary>
    Public Class FluegasPropertiesList
        Inherits SortedList(Of Integer, Thermalequipment.Economizer.FlueGasProperties)

        ''' <summary>
        ''' Return the stage 0 temperature if present, else -1
        ''' </summary>
        Public ReadOnly Property LastStageTemperature As Units.Temperature
            Get
                ' Key 0 holds the inlet state before cooling, so this returns the temperature of
                ' the gas entering the economizer.
                If Me.ContainsKey(0) Then Return New Units.Temperature(MyBase.Item(0).Temperature)
                ' The -1 uses the constructor's default unit and marks a list without stage 0,
                ' such as the empty list returned when nothing feeds the economizer.
                Return New Units.Temperature(-1D)
            End Get
        End Property
    End Class
End Namespace
