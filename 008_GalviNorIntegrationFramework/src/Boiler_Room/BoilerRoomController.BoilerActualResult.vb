' Works out the displayed results for one boiler, either in the proposed boiler room or in the
' base boiler room, and implements the boiler form controller's result call. The proposed and base
' branches follow the same steps but call into different boiler-room objects and pass True or
' False as the proposed flag to each helper. Each branch first has the boiler-room object run its
' efficiency calculation on the boiler, then reads losses, credits and flows from the boiler's
' combustion efficiency. Next it fills in fuel, steam, blowdown, cost and emission figures from
' boiler-room and controller helpers. Finally it stores the filled result in the boiler
' calculation cache.
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Units

Namespace Boiler_Room



#Region "Enums"


#Region "Private Nested Classes"


#End Region ' Private Nested Classes
#End Region ' Enums

#Region "Public Nested Classes"


#End Region ' Public Nested Classes

    Partial Public Class BoilerRoomController
        Inherits BaseFramework.Controller.AUtilityController
        Implements IHRToBoilerTunnel, IDeaeratorFormController, IEconomizerFormController, IBoilerFormController, IWaterheaterFormController, IFlashCondenserFormController
         ''' <summary>
         ''' Returns a filled structBoilerActualResults when the boiler passes the validity check,
         ''' and otherwise the Reset structure with Recalculated left False. IsProposed picks the
         ''' boiler room to compute against and the cache key to store under.
         ''' </summary>
         Public Function BoilerCalculateActualResult(ByVal Boiler As IBoiler,
                                              ByVal IsProposed As Boolean) As structBoilerActualResults Implements IBoilerFormController.BoilerCalculateActualResult
            ' Combined by XOR with the chosen boiler room's hash to give the hash the result is
            ' cached under, so the same boiler name gets a different hash when the general
            ' information or the boiler room changes.
            Dim hash As Integer = _MainController.GeneralInformations.GetHashCode
            ' Starts from the Reset state, so a result that is never recalculated comes back with
            ' Recalculated False.
            Dim _Result As structBoilerActualResults = structBoilerActualResults.Reset
            If IsProposed = True Then
                Dim _HashProposed As Integer
                Dim _HashBase As Integer = mobjBoilerRoomProject.ProposedBoilerroom.GetHashCode
                ' The proposed result is cached with this XOR of the general information hash and
                ' the proposed boiler room hash.
                _HashProposed = hash Xor _HashBase

                _Result = structBoilerActualResults.Reset
                ' The flue gas temperature stays unset here: a -1 would make the results look computed and
                ' the check below would never let them be worked out.
                _Result.Recalculated = False
                ' The result was just reset, so this test is what lets the calculation below run.
                If _Result.IsResultAllNull Then

                    'Recalculate boiler.
                    If Not Boiler Is Nothing AndAlso Boiler.IsValid AndAlso
                        ((Boiler.IsUsingCombustion AndAlso Boiler.Combustion.IsValid) OrElse
                         Not Boiler.IsUsingCombustion) Then

                        ' Set only once the validity check has passed. A boiler that is Nothing,
                        ' is invalid, or uses combustion without a valid Combustion keeps False
                        ' and gets the Reset result.
                        _Result.Recalculated = True
                        ''On accepte la version humide
                        Boiler.CalculateFuelPropertyRatios()

                        ' calculate Results here
                        mobjBoilerRoomProject.ProposedBoilerroom.BoilerEfficiencyResults(Boiler, False, True)
                        ' Efficiency is read from the boiler's Combustion.Efficiency after the
                        ' boiler room has computed it, so the BoilerEfficiencyResults call must
                        ' come before this read.
                        _Result.BoilerFuelToSteamEfficiency = Boiler.Combustion.Efficiency.FuelToSteamEfficiency

                        ' Only special-case boilers have their flow loop updated in the proposed
                        ' room. Because the update comes after the first efficiency pass, the
                        ' efficiency is computed again and read again on the next two lines.
                        If Boiler.IsSpecialCase Then UpdateBoilerFlowLoop(Boiler, True)
                        mobjBoilerRoomProject.ProposedBoilerroom.BoilerEfficiencyResults(Boiler, False, True)
                        ' This second read replaces the value taken before the flow loop update,
                        ' so the returned efficiency reflects the updated flows.
                        _Result.BoilerFuelToSteamEfficiency = Boiler.Combustion.Efficiency.FuelToSteamEfficiency

                        'Calculate the mass flow in kg / s and kilogram.hour
                        _Result.FuelMassFlowCalcul = mobjBoilerRoomProject.ProposedBoilerroom.BoilerFuelFlow(Boiler, True)
                        'Calculate volume of fuel
                        _Result.FuelVolumeFlow = mobjBoilerRoomProject.ProposedBoilerroom.BoilerFuelVolumeFlow(Boiler, True)

                        ' Losses are the rest of 100 percent. For example, an efficiency of 82.5
                        ' gives a heat loss of 17.5.
                        _Result.HeatLoss = 100D - _Result.BoilerFuelToSteamEfficiency
                        _Result.SteamProduction = New SteamProduction(Boiler.SteamProduced)

                        ' Boilers without combustion get -1 in every combustion-only field, the
                        ' same value used further down when a fuel figure can't be derived.
                        If Not Boiler.IsUsingCombustion Then
                            _Result.DryFlueGasLoss = -1D
                            _Result.FlueGasLossDueToMoisture = -1D
                            _Result.CombustionAirFlowRate = New MassFlow(-1D)
                            _Result.AirCredit = -1D
                            _Result.AtomizationCredit = -1D
                            _Result.EnergyAvailableInFlueGas = New HeatLoad(-1D)

                            _Result.FlueGasFlowRate = New MassFlow(-1D)
                            _Result.FlueGasTemperature = New Temperature(-1D)
                            _Result.FlueGasWaterDewPoint = New Temperature(-1D)
                            _Result.COLoss = -1D
                            _Result.AshesLoss = -1D
                            _Result.TotalSteamUsers = New SteamProduction(-1D)

                            _Result.AirPreheaterConsumption = New SteamProduction(-1D)
                            _Result.WaterPreheaterConsumption = New SteamProduction(-1D)
                            _Result.SoothBlowingConsumption = New SteamProduction(-1D)
                            _Result.AtomizationConsumption = New SteamProduction(-1D)

                        Else
                            ' Each combustion loss and credit comes straight from the efficiency
                            ' object filled by BoilerEfficiencyResults above.
                            _Result.DryFlueGasLoss = Boiler.Combustion.Efficiency.RatioLossesDryGas    ''Loss due to Dry flue gases
                            _Result.FlueGasLossDueToMoisture = Boiler.Combustion.Efficiency.RatioLossesLatentHeat 'perte du a l'humidite
                            _Result.CombustionAirFlowRate = mobjBoilerRoomProject.ProposedBoilerroom.CombustionAirHumidFlow(Boiler, True) 'Flow of wet air
                            _Result.AirCredit = Boiler.Combustion.Efficiency.AirCredit
                            _Result.AtomizationCredit = Boiler.Combustion.Efficiency.AtomizationCredit
                            _Result.EnergyAvailableInFlueGas = New HeatLoad(mobjBoilerRoomProject.ProposedBoilerroom.BoilerFlueGasPotential(Boiler, True))  'Theoretical potential given by the combustion to recover

                            ' Flue gas flow is the flue-gas-to-fuel mass ratio times the fuel flow
                            ' in kg/min. For example, a ratio of 15 and 2 kg/min of fuel give 30
                            ' kg/min, and the value is kept in kg/min here.
                            _Result.FlueGasFlowRate = New MassFlow(Boiler.Combustion.Efficiency.RatioTotalFlueGasMassFlow * _Result.FuelMassFlowCalcul.Value(MassFlow.Unit.KiloPerMinute), MassFlow.Unit.KiloPerMinute)
                            _Result.FlueGasTemperature = Boiler.Combustion.FlueGasFinalTemperature
                            ' The dew point comes from the flue gas absolute humidity through
                            ' AirProp.DewPoint, and the returned number is taken as degrees
                            ' Celsius.
                            _Result.FlueGasWaterDewPoint = New Temperature(AirProp.DewPoint(Boiler.Combustion.AbsoluteHumidityFluegas()), Temperature.Unit.Celsius)
                            _Result.COLoss = Boiler.Combustion.Efficiency.RatioLossesCarbonMonoxide    ''Loss due to CO in flue gases
                            _Result.AshesLoss = Boiler.Combustion.Efficiency.RatioLossesResidue        ''Loss due to unburnt combustibles in ashes
                            _Result.TotalSteamUsers = mobjBoilerRoomProject.ProposedBoilerroom.BoilerSteamUsersTotalConsumption(Boiler, True)
                            _Result.AirPreheaterConsumption = mobjBoilerRoomProject.ProposedBoilerroom.CombustionAirPreheatingSteamConsumption(Boiler, True)
                            ' Water preheating consumption depends on the steam production set
                            ' just above, so SteamProduction must be assigned before this call.
                            _Result.WaterPreheaterConsumption = mobjBoilerRoomProject.ProposedBoilerroom.BoilerWaterPreheatingConsumption(Boiler, _Result.SteamProduction)
                            _Result.SoothBlowingConsumption = mobjBoilerRoomProject.ProposedBoilerroom.BoilerSoothBlowingConsumption(Boiler)
                            ' Atomization consumption uses the fuel mass flow computed earlier in
                            ' this branch.
                            _Result.AtomizationConsumption = mobjBoilerRoomProject.ProposedBoilerroom.BoilerAtomizationConsumption(Boiler, _Result.FuelMassFlowCalcul)

                        End If

                        ' Read from Combustion even for boilers that don't use combustion, so
                        ' every boiler reaching this point must have a Combustion object.
                        _Result.RadiationConvectionLoss = Boiler.Combustion.Efficiency.RatioRayonnement      ' Radiation and convection loss

                        ' Fuel mass consumption is filled only when the computed fuel flow is a
                        ' valid number and the boiler uses combustion. In every other case it is
                        ' -1.
                        If UnitUtil.IsValidNumber(_Result.FuelMassFlowCalcul) Then
                            If Boiler.IsUsingCombustion = False Then
                                _Result.FuelConsumptionMass = New MassFlow(-1)
                            Else
                                _Result.FuelConsumptionMass = New MassFlow(_Result.FuelMassFlowCalcul.Value(MassFlow.Unit.KiloPerMinute), MassFlow.Unit.KiloPerMinute)
                            End If
                        Else
                            _Result.FuelConsumptionMass = New MassFlow(-1)
                        End If

                        ' Fuel power needs positive operating hours and a valid fuel flow, or it
                        ' is -1. With combustion, kg/s times the higher heating value in kJ/kg
                        ' gives kW. For example, 0.5 kg/s at 40000 kJ/kg gives 20000 kW.
                        If Boiler.OperatingHours > 0 And UnitUtil.IsValidNumber(_Result.FuelMassFlowCalcul) Then
                            If Boiler.IsUsingCombustion = False Then
                                _Result.FuelConsumptionKW = New HeatLoad(_Result.FuelMassFlowCalcul.Value(MassFlow.Unit.KiloPerSecond), HeatLoad.Unit.KiloWatt)
                            Else
                                _Result.FuelConsumptionKW = New HeatLoad(_Result.FuelMassFlowCalcul.Value(MassFlow.Unit.KiloPerSecond) * Boiler.Combustion.Efficiency.HHV.Value(LatentHeat.Unit.KiloJouleKilo), HeatLoad.Unit.KiloWatt)
                            End If
                        Else
                            _Result.FuelConsumptionKW = New HeatLoad(-1)
                        End If

                        ' Annual fuel energy and annual fuel cost come from the controller's own
                        ' helpers, with True selecting the proposed boiler room.
                        _Result.AnnualFuelConsumption = CalculateBoilerAnnualFuelEnergy(Boiler, True)
                        _Result.AnnualFuelCost = CalculateBoilerAnnualFuelCost(Boiler, True)
                        ' Blowdown energy is computed by the boiler room with Nothing passed as
                        ' the second argument, and the blowdown temperature below is the boiler's
                        ' saturation steam temperature.
                        _Result.EnergyAvailableInBlowdown = New HeatLoad(mobjBoilerRoomProject.ProposedBoilerroom.BoilerBlowdownPotential(Boiler, Nothing))

                        _Result.BlowdownFlowRate = mobjBoilerRoomProject.ProposedBoilerroom.BoilerBlowdownFlow(Boiler)
                        _Result.BlowdownTemperature = New Temperature(Boiler.SaturationSteamTemperature)
                        ' The per-ton steam cost from the helper is re-expressed in dollars per
                        ' kilo before it is stored.
                        _Result.SteamCost = New MassCost(BoilerSteamCostPerTon(Boiler, True).Value(MassCost.Unit.DollarPerKilo), MassCost.Unit.DollarPerKilo)
                        _Result.SteamCostOnAnnualBase = CalculateBoilerAnnualSteamCostPerTon(Boiler, True)
                        _Result.CO2Emissions = mobjBoilerRoomProject.ProposedBoilerroom.BoilerAnnualCO2Emissions(Boiler, True)
                        _Result.SteamTemperature = Boiler.SteamTemperature
                        _Result.StandardEconomizerHeatrecovery = New HeatLoad(mobjBoilerRoomProject.ProposedBoilerroom.BoilerEnergyExchangeInStandardEconomizer(Boiler, True))
                        _Result.OtherSteamConsumption = mobjBoilerRoomProject.ProposedBoilerroom.BoilerOtherSteamUsersConsumption(Boiler)
                        ' Only recalculated results are stored. The key combines the proposed tag,
                        ' the boiler name and the combined hash, so the base and proposed results
                        ' for one boiler are kept apart.
                        mobjCalculBoilerCache.SetValue("CalculateActualResults-Proposed", Boiler.Name, _HashProposed, _Result)
                    Else
                        ' Boiler is not valid - empty results.
                        _Result = structBoilerActualResults.Reset
                    End If
                End If

            Else
                ' The base branch hashes the base boiler room instead of the proposed one, giving
                ' a separate cache hash for the same boiler.
                Dim _HashBase As Integer = mobjBoilerRoomProject.BaseBoilerroom.GetHashCode

                Dim _HashBoiler As Integer = hash Xor _HashBase

                _Result = structBoilerActualResults.Reset

                ' The flue gas temperature stays unset here: a -1 would make the results look computed and
                ' the check below would never let them be worked out.
                _Result.Recalculated = False
                ' As in the proposed branch, the freshly reset result always passes this test.
                If _Result.IsResultAllNull Then
                    'Recalculate boiler.
                    If Not Boiler Is Nothing AndAlso Boiler.IsValid AndAlso
                        ((Boiler.IsUsingCombustion AndAlso Boiler.Combustion.IsValid) OrElse
                         Not Boiler.IsUsingCombustion) Then

                        ' Same validity rule as the proposed branch: a non-combustion boiler only
                        ' has to be valid itself.
                        _Result.Recalculated = True

                        ' Unlike the proposed branch, every valid base boiler has its flow loop
                        ' updated, and this happens before the fuel ratios and the efficiency are
                        ' computed. One efficiency pass is therefore enough here.
                        UpdateBoilerFlowLoop(Boiler, False)

                        ' The boiler is cast to IBoilerCombustionEquipment before the fuel ratios
                        ' are worked out. CType throws InvalidCastException if the object does not
                        ' implement that interface.
                        CType(Boiler, GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System.IBoilerCombustionEquipment).CalculateFuelPropertyRatios()

                        ' False selects the base boiler room in this and every following helper
                        ' call.
                        mobjBoilerRoomProject.BaseBoilerroom.BoilerEfficiencyResults(Boiler, False, False)
                        _Result.BoilerFuelToSteamEfficiency = Boiler.Combustion.Efficiency.FuelToSteamEfficiency

                        'Calculate the mass flow in kg / s and kilogram.hour
                        _Result.FuelMassFlowCalcul = mobjBoilerRoomProject.BaseBoilerroom.BoilerFuelFlow(Boiler, False)

                        'Calculate volume of fuel
                        _Result.FuelVolumeFlow = mobjBoilerRoomProject.BaseBoilerroom.BoilerFuelVolumeFlow(Boiler, False)

                        ' Same rule as in the proposed branch: heat loss is 100 minus the
                        ' fuel-to-steam efficiency.
                        _Result.HeatLoss = 100D - _Result.BoilerFuelToSteamEfficiency
                        _Result.SteamProduction = New SteamProduction(Boiler.SteamProduced)

                        ' Non-combustion base boilers get the same -1 fields as in the proposed
                        ' branch.
                        If Not Boiler.IsUsingCombustion Then
                            _Result.DryFlueGasLoss = -1D
                            _Result.FlueGasLossDueToMoisture = -1D
                            _Result.CombustionAirFlowRate = New MassFlow(-1D)
                            _Result.AirCredit = -1D
                            _Result.AtomizationCredit = -1D
                            _Result.EnergyAvailableInFlueGas = New HeatLoad(-1D)
                            _Result.FlueGasFlowRate = New MassFlow(-1D)
                            _Result.FlueGasTemperature = New Temperature(-1D)
                            _Result.FlueGasWaterDewPoint = New Temperature(-1D)
                            _Result.COLoss = -1D
                            _Result.AshesLoss = -1D
                            _Result.TotalSteamUsers = New SteamProduction(-1D)

                            _Result.AirPreheaterConsumption = New SteamProduction(-1D)
                            _Result.WaterPreheaterConsumption = New SteamProduction(-1D)
                            _Result.SoothBlowingConsumption = New SteamProduction(-1D)
                            _Result.AtomizationConsumption = New SteamProduction(-1D)
                        Else
                            _Result.DryFlueGasLoss = Boiler.Combustion.Efficiency.RatioLossesDryGas    ''Loss due to Dry flue gases
                            _Result.FlueGasLossDueToMoisture = Boiler.Combustion.Efficiency.RatioLossesLatentHeat   'perte du a l'humidite
                            _Result.AirCredit = Boiler.Combustion.Efficiency.AirCredit
                            _Result.AtomizationCredit = Boiler.Combustion.Efficiency.AtomizationCredit
                            ' Air flow
                            _Result.CombustionAirFlowRate = mobjBoilerRoomProject.BaseBoilerroom.CombustionAirHumidFlow(Boiler, False)

                            _Result.EnergyAvailableInFlueGas = New HeatLoad(mobjBoilerRoomProject.BaseBoilerroom.BoilerFlueGasPotential(Boiler, False))  'Theoretical potential given by the combustion to recover
                            ' The flue gas flow is first computed in kg/min, from the mass ratio
                            ' times the fuel flow.
                            Dim _FlueGasFlowRate As MassFlow = New MassFlow(Boiler.Combustion.Efficiency.RatioTotalFlueGasMassFlow * _Result.FuelMassFlowCalcul.Value(MassFlow.Unit.KiloPerMinute), MassFlow.Unit.KiloPerMinute)

                            ' The display unit for the boiler flue gas flow field is looked up
                            ' from the unit manager and cast to a mass flow unit.
                            Dim _PrefUsedFlowUnit As MassFlow.Unit = CType(mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILER, Boiler_System.enumBoiler.FluegasFlowRate), MassFlow.Unit)

                            ' The flow is re-expressed in that unit, whereas the proposed branch
                            ' keeps kg/min.
                            _Result.FlueGasFlowRate = New MassFlow(_FlueGasFlowRate.Value(_PrefUsedFlowUnit), _PrefUsedFlowUnit)
                            _Result.FlueGasTemperature = New Temperature(Boiler.Combustion.FlueGasFinalTemperature)
                            _Result.FlueGasWaterDewPoint = New Temperature(AirProp.DewPoint(Boiler.Combustion.AbsoluteHumidityFluegas()), Temperature.Unit.Celsius)
                            _Result.COLoss = Boiler.Combustion.Efficiency.RatioLossesCarbonMonoxide       ''Loss due to CO in flue gases
                            _Result.AshesLoss = Boiler.Combustion.Efficiency.RatioLossesResidue           ''Loss due to unburnt combustibles in ashes


                            _Result.TotalSteamUsers = mobjBoilerRoomProject.BaseBoilerroom.BoilerSteamUsersTotalConsumption(Boiler, False)
                            _Result.AirPreheaterConsumption = mobjBoilerRoomProject.BaseBoilerroom.CombustionAirPreheatingSteamConsumption(Boiler, False)
                            ' This uses the SteamProduction assigned earlier in this branch, so
                            ' that assignment must stay above this call.
                            _Result.WaterPreheaterConsumption = mobjBoilerRoomProject.BaseBoilerroom.BoilerWaterPreheatingConsumption(Boiler, _Result.SteamProduction)
                            _Result.SoothBlowingConsumption = mobjBoilerRoomProject.BaseBoilerroom.BoilerSoothBlowingConsumption(Boiler)
                            _Result.AtomizationConsumption = mobjBoilerRoomProject.BaseBoilerroom.BoilerAtomizationConsumption(Boiler, _Result.FuelMassFlowCalcul)
                        End If
                        ' As in the proposed branch, Combustion is read here for all boilers,
                        ' including those that don't use combustion.
                        _Result.RadiationConvectionLoss = Boiler.Combustion.Efficiency.RatioRayonnement      ' Radiation and convection loss

                        ' Fuel mass consumption is kept only for combustion boilers with a valid
                        ' fuel flow. Otherwise it is -1.
                        If UnitUtil.IsValidNumber(_Result.FuelMassFlowCalcul) Then
                            If Boiler.IsUsingCombustion = False Then
                                _Result.FuelConsumptionMass = New MassFlow(-1)
                            Else
                                _Result.FuelConsumptionMass = New MassFlow(_Result.FuelMassFlowCalcul.Value(MassFlow.Unit.KiloPerMinute), MassFlow.Unit.KiloPerMinute)

                            End If
                        Else
                            _Result.FuelConsumptionMass = New MassFlow(-1)
                        End If

                        ' Same kW rule as in the proposed branch: fuel kg/s times HHV in kJ/kg
                        ' when combustion is used, and -1 when the operating hours are not
                        ' positive or the fuel flow is invalid.
                        If Boiler.OperatingHours > 0 And UnitUtil.IsValidNumber(_Result.FuelMassFlowCalcul) Then
                            If Boiler.IsUsingCombustion = False Then
                                _Result.FuelConsumptionKW = New HeatLoad(_Result.FuelMassFlowCalcul.Value(MassFlow.Unit.KiloPerSecond), HeatLoad.Unit.KiloWatt)
                            Else
                                _Result.FuelConsumptionKW = New HeatLoad(_Result.FuelMassFlowCalcul.Value(MassFlow.Unit.KiloPerSecond) * Boiler.Combustion.Efficiency.HHV.Value(LatentHeat.Unit.KiloJouleKilo), HeatLoad.Unit.KiloWatt)
                            End If
                        Else
                            _Result.FuelConsumptionKW = New HeatLoad(-1)
                        End If

                        ' The annual fuel energy and annual fuel cost helpers get False so that
                        ' they work on the base boiler room.
                        _Result.AnnualFuelConsumption = CalculateBoilerAnnualFuelEnergy(Boiler, False)
                        _Result.AnnualFuelCost = CalculateBoilerAnnualFuelCost(Boiler, False)

                        _Result.EnergyAvailableInBlowdown = New HeatLoad(mobjBoilerRoomProject.BaseBoilerroom.BoilerBlowdownPotential(Boiler, Nothing))
                        _Result.BlowdownFlowRate = mobjBoilerRoomProject.BaseBoilerroom.BoilerBlowdownFlow(Boiler)
                        _Result.BlowdownTemperature = New Temperature(Boiler.SaturationSteamTemperature)
                        ' The steam cost per ton is stored in dollars per kilo, just as in the
                        ' proposed branch.
                        _Result.SteamCost = New MassCost(BoilerSteamCostPerTon(Boiler, False).Value(MassCost.Unit.DollarPerKilo), MassCost.Unit.DollarPerKilo)
                        Dim _MasseCostTest = BoilerSteamCostPerTon(Boiler, False)

                        _Result.SteamCostOnAnnualBase = CalculateBoilerAnnualSteamCostPerTon(Boiler, False)
                        _Result.CO2Emissions = mobjBoilerRoomProject.BaseBoilerroom.BoilerAnnualCO2Emissions(Boiler, False)
                        _Result.SteamTemperature = Boiler.SteamTemperature
                        _Result.StandardEconomizerHeatrecovery = New HeatLoad(mobjBoilerRoomProject.BaseBoilerroom.BoilerEnergyExchangeInStandardEconomizer(Boiler, False))

                        _Result.OtherSteamConsumption = mobjBoilerRoomProject.BaseBoilerroom.BoilerOtherSteamUsersConsumption(Boiler)

                        ' The base result is cached under its own tag with the base hash, and only
                        ' when the boiler was recalculated.
                        mobjCalculBoilerCache.SetValue("CalculateActualResults-Base", Boiler.Name, _HashBoiler, _Result)
                    Else
                        ' Boiler is not valid - empty results.
                        _Result = structBoilerActualResults.Reset
                    End If
                End If
            End If
            ' Returns either the computed result or the Reset structure for a boiler that failed
            ' the validity check. In the failed case nothing has been cached.
            Return _Result
        End Function
    End Class

End Namespace
