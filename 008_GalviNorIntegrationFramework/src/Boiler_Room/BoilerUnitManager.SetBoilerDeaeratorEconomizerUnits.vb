' Stores the caller's chosen unit for each field of the boiler room results, boiler, deaerator and
' economizer. Each field's entry in that equipment's default-units table becomes a zero-valued
' measure of the matching quantity type, keyed by the field. Each setter switches on the field,
' converts the generic AMeasure.Unit with CType to that quantity's own Unit type, and overwrites
' the entry, so the last call for a field wins. The boiler, deaerator and economizer setters then
' raise DefaultValueChanged with their equipment type, while the boiler results setter stores
' without raising anything. A field that matches no case writes no entry.
#Region "Imports"

Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Util.Collections
Imports AirSteam.Units

#End Region ' Imports

Namespace Boiler_Room

    Partial Public Class BoilerUnitManager
        Inherits AUnitManager

#Region "Events"

#End Region ' Events

#Region "Class Attributes"

#End Region ' Class Attributes

#Region "Methods and Functions"


        ''' <summary>
        ''' Sets the units for the boiler room results.
        ''' </summary>
        Public Sub SetBoilerResultsUnits(Field As Boilerroom_System.enumBoilerResults, Unit As AMeasure.Unit)
            ' The case chosen decides which quantity class is built, so Unit has to be a unit of
            ' that quantity for the CType conversion to apply. A field missing from every case
            ' leaves marrBoilerResultsDefaultUnits unchanged, and no DefaultValueChanged follows
            ' in either case.
            Select Case Field
                Case Boilerroom_System.enumBoilerResults.AnnualFuelConsumption
                    ' Annual fuel consumption has its own FuelConsumption quantity rather than a
                    ' mass flow or heat load, so it takes FuelConsumption units only.
                    marrBoilerResultsDefaultUnits(Field) = New FuelConsumption(0, CType(Unit, FuelConsumption.Unit))
                Case Boilerroom_System.enumBoilerResults.Condensate
                    ' Condensate is a liquid volume flow whose constructor also takes a density,
                    ' here Density.OilDensity. The boiler's FuelUsageVolume instead passes a new
                    ' zero density in the base unit.
                    marrBoilerResultsDefaultUnits(Field) = New VolumeFlowLiquid(0,
                                                                               Density.OilDensity,
                                                                               CType(Unit, VolumeFlowLiquid.Unit))
                ' Every steam quantity in the results, including the three deaerator steam figures
                ' and steam delivered to process, shares the SteamProduction type.
                Case Boilerroom_System.enumBoilerResults.SteamProduction,
                     Boilerroom_System.enumBoilerResults.SteamUsedInDeaerators,
                     Boilerroom_System.enumBoilerResults.TotalSteamUsedInDeaerator,
                     Boilerroom_System.enumBoilerResults.UtilitySteamUsedInDeaerator,
                     Boilerroom_System.enumBoilerResults.SteamRecoveredInDeaerator,
                     Boilerroom_System.enumBoilerResults.SteamUsersTotal,
                     Boilerroom_System.enumBoilerResults.SteamDeliveredToProcess
                    ' The second argument 2257 is the same constant used for every SteamProduction
                    ' default in SetBoilerUnits and SetDeaeratorUnits, so steam entries in all
                    ' three tables are built the same way apart from the unit.
                    marrBoilerResultsDefaultUnits(Field) = New SteamProduction(0, 2257, CType(Unit, SteamProduction.Unit))
                ' All energy-rate results map to HeatLoad, including both FuelUsageKW and
                ' FuelConsumptionKW and every heat recovery and remaining energy breakdown. A
                ' change of one energy unit therefore needs a separate call for each of these
                ' fields.
                Case Boilerroom_System.enumBoilerResults.FuelUsageKW,
                    Boilerroom_System.enumBoilerResults.FeedwaterHeatRecovery,
                    Boilerroom_System.enumBoilerResults.CombustionAir,
                    Boilerroom_System.enumBoilerResults.CombustionAirHeatRecovery,
                    Boilerroom_System.enumBoilerResults.CombustionAirHotUtility,
                    Boilerroom_System.enumBoilerResults.HeatRecovered,
                    Boilerroom_System.enumBoilerResults.HeatRecoveryFeedwaterEconomizer,
                    Boilerroom_System.enumBoilerResults.HeatRecoveryBlowdown,
                    Boilerroom_System.enumBoilerResults.HeatRecoveryCondensingEconomizer,
                    Boilerroom_System.enumBoilerResults.HeatRecoveryFlashRecovery,
                    Boilerroom_System.enumBoilerResults.HeatRecoveryAirHeater,
                    Boilerroom_System.enumBoilerResults.RemainingEnergyAvailable,
                    Boilerroom_System.enumBoilerResults.RemainingEnergyAvailableFluegas,
                    Boilerroom_System.enumBoilerResults.RemainingEnergyAvailableBlowdown,
                    Boilerroom_System.enumBoilerResults.RemainingEnergyAvailableFlashSteam,
                    Boilerroom_System.enumBoilerResults.FeedwaterEconomizer,
                    Boilerroom_System.enumBoilerResults.TotalEnergyAvailableInFluegas,
                    Boilerroom_System.enumBoilerResults.FuelConsumptionKW
                    marrBoilerResultsDefaultUnits(Field) = New HeatLoad(0, CType(Unit, HeatLoad.Unit))
                ' Mass-based rates, including both CO2 emission results and the fuel mass
                ' consumption, share MassFlow. Choosing a unit for one of them does not change the
                ' others.
                Case Boilerroom_System.enumBoilerResults.FuelUsageTon,
                     Boilerroom_System.enumBoilerResults.CO2Emission,
                    Boilerroom_System.enumBoilerResults.Feedwater,
                     Boilerroom_System.enumBoilerResults.FeedwaterTotalFlowRate,
                     Boilerroom_System.enumBoilerResults.FeedwaterMakeupflowrate,
                     Boilerroom_System.enumBoilerResults.FeedwaterCondensateReturnFlowrate,
                     Boilerroom_System.enumBoilerResults.CombustionAirFlowRate,
                     Boilerroom_System.enumBoilerResults.FluegasFlowRate,
                     Boilerroom_System.enumBoilerResults.FuelConsumptionMass,
                     Boilerroom_System.enumBoilerResults.WaterHeaterCO2Emission
                    marrBoilerResultsDefaultUnits(Field) = New MassFlow(0, CType(Unit, MassFlow.Unit))
                ' These three results are absolute temperatures, stored as Temperature rather than
                ' DeltaTemperature.
                Case Boilerroom_System.enumBoilerResults.FluegasTemperature,
                     Boilerroom_System.enumBoilerResults.FeedwaterFinalTemperature,
                     Boilerroom_System.enumBoilerResults.CombustionAirFinalTemperature
                    marrBoilerResultsDefaultUnits(Field) = New Temperature(0, CType(Unit, Temperature.Unit))
                ' The annual steam delivered figure is a MassCostTime, paired with SteamCost as a
                ' MassCost. This mirrors AnnualSteamCost and SteamCost in SetBoilerUnits.
                Case Boilerroom_System.enumBoilerResults.SteamDeliveredToProcessAnnual
                    marrBoilerResultsDefaultUnits(Field) = New MassCostTime(0, CType(Unit, MassCostTime.Unit))
                Case Boilerroom_System.enumBoilerResults.SteamCost
                    marrBoilerResultsDefaultUnits(Field) = New MassCost(0, CType(Unit, MassCost.Unit))
            End Select
        End Sub


        ''' <summary>
        ''' Sets the units for Boiler_System.
        ''' </summary>
        Public Sub SetBoilerUnits(Field As Boiler_System.FunctionsGeneralesBoiler.enumBoiler, Unit As AMeasure.Unit)

            ' Boiler fields use their own enum and table, marrBoilerDefaultUnits, except
            ' HumidityAtInitialTemp, which is written to a separate humidity table.
            Select Case Field
                Case Boiler_System.FunctionsGeneralesBoiler.enumBoiler.AnnualFuelConsumption
                    marrBoilerDefaultUnits(Field) = New FuelConsumption(0, CType(Unit, FuelConsumption.Unit))
                ' Energy available in flue gas and blowdown, fuel usage in kW and economizer heat
                ' recovery all take HeatLoad units.
                Case Boiler_System.FunctionsGeneralesBoiler.enumBoiler.EnergyAvailableInFluegas,
                     Boiler_System.FunctionsGeneralesBoiler.enumBoiler.FuelUsageKW,
                     Boiler_System.FunctionsGeneralesBoiler.enumBoiler.HeatRecoveredInFeedwaterEconomizer,
                      Boiler_System.FunctionsGeneralesBoiler.enumBoiler.EnergyAvailableInBlowdown
                    marrBoilerDefaultUnits(Field) = New HeatLoad(0, CType(Unit, HeatLoad.Unit))
                Case Boiler_System.FunctionsGeneralesBoiler.enumBoiler.Superheat
                    ' Superheat is the only boiler field built as DeltaTemperature, so its unit is
                    ' handled as a temperature difference rather than an absolute temperature.
                    marrBoilerDefaultUnits(Field) = New DeltaTemperature(0, CType(Unit, DeltaTemperature.Unit))
                ' Every absolute temperature of the boiler, from saturation and steam temperature
                ' through flue gas, combustion air, blowdown, makeup and condensate return to the
                ' water heater target, shares Temperature.
                Case Boiler_System.FunctionsGeneralesBoiler.enumBoiler.SaturationTemperature,
                     Boiler_System.FunctionsGeneralesBoiler.enumBoiler.TemperatureBeforeFeedwaterEconomizer,
                      Boiler_System.FunctionsGeneralesBoiler.enumBoiler.SteamTemperature,
                     Boiler_System.FunctionsGeneralesBoiler.enumBoiler.Ashestemperature,
                     Boiler_System.FunctionsGeneralesBoiler.enumBoiler.CombustionAirInitialTemperature,
                     Boiler_System.FunctionsGeneralesBoiler.enumBoiler.FlueGasTempBeforeFeedwaterEcono,
                     Boiler_System.FunctionsGeneralesBoiler.enumBoiler.FluegasFinalTemperature,
                     Boiler_System.FunctionsGeneralesBoiler.enumBoiler.CombustionAirFinalTemperature,
                     Boiler_System.FunctionsGeneralesBoiler.enumBoiler.BeforeAirHeater,
                     Boiler_System.FunctionsGeneralesBoiler.enumBoiler.FluegasTemperatureBeforeAirHeater,
                     Boiler_System.FunctionsGeneralesBoiler.enumBoiler.FluegasTemperature,
                     Boiler_System.FunctionsGeneralesBoiler.enumBoiler.FluegasWaterDewpoint,
                     Boiler_System.FunctionsGeneralesBoiler.enumBoiler.BlowdownTemperature,
                     Boiler_System.FunctionsGeneralesBoiler.enumBoiler.FeedwaterMakeupInitialTemperature,
                     Boiler_System.FunctionsGeneralesBoiler.enumBoiler.CondensateReturnTemperature,
                     Boiler_System.FunctionsGeneralesBoiler.enumBoiler.WaterHeaterTargetTemperature
                    marrBoilerDefaultUnits(Field) = New Temperature(0, CType(Unit, Temperature.Unit))
                Case Boiler_System.FunctionsGeneralesBoiler.enumBoiler.OperatingPressure
                    marrBoilerDefaultUnits(Field) = New Pressure(0, CType(Unit, Pressure.Unit))
                ' Boiler capacity and each individual steam user, such as soot blowing,
                ' atomization and preheating, are SteamProduction quantities built with the same
                ' 2257 constant as the results table.
                Case Boiler_System.FunctionsGeneralesBoiler.enumBoiler.SteamProduction,
                     Boiler_System.FunctionsGeneralesBoiler.enumBoiler.BoilerCapacity,
                     Boiler_System.FunctionsGeneralesBoiler.enumBoiler.OtherConstantSteamUsage,
                     Boiler_System.FunctionsGeneralesBoiler.enumBoiler.SoothBlowing,
                     Boiler_System.FunctionsGeneralesBoiler.enumBoiler.Atomization,
                     Boiler_System.FunctionsGeneralesBoiler.enumBoiler.ProcessSteamReduction,
                     Boiler_System.FunctionsGeneralesBoiler.enumBoiler.AirPreheating,
                     Boiler_System.FunctionsGeneralesBoiler.enumBoiler.WaterPreheating,
                     Boiler_System.FunctionsGeneralesBoiler.enumBoiler.TotalSteamUsers
                    marrBoilerDefaultUnits(Field) = New SteamProduction(0, 2257, CType(Unit, SteamProduction.Unit))
                Case Boiler_System.FunctionsGeneralesBoiler.enumBoiler.SteamCost
                    marrBoilerDefaultUnits(Field) = New MassCost(0, CType(Unit, MassCost.Unit))
                Case Boiler_System.FunctionsGeneralesBoiler.enumBoiler.FuelUsageVolume
                    ' FuelUsageVolume passes a newly built zero density in Density.Unit.BaseUnit
                    ' to VolumeFlowLiquid. Only the volume flow unit comes from the caller.
                    marrBoilerDefaultUnits(Field) = New VolumeFlowLiquid(0, New Density(0, Density.Unit.BaseUnit), CType(Unit, VolumeFlowLiquid.Unit))
                ' Fuel mass usage, flue gas, combustion air, blowdown flow and CO2 emission share
                ' MassFlow units.
                Case Boiler_System.FunctionsGeneralesBoiler.enumBoiler.FuelUsageMass,
                    Boiler_System.FunctionsGeneralesBoiler.enumBoiler.FluegasFlowRate,
                    Boiler_System.FunctionsGeneralesBoiler.enumBoiler.CombustionAirFlowrate,
                    Boiler_System.FunctionsGeneralesBoiler.enumBoiler.BlowdownFlowRate,
                    Boiler_System.FunctionsGeneralesBoiler.enumBoiler.CO2Emission
                    marrBoilerDefaultUnits(Field) = New MassFlow(0, CType(Unit, MassFlow.Unit))
                Case Boiler_System.FunctionsGeneralesBoiler.enumBoiler.AnnualSteamCost
                    marrBoilerDefaultUnits(Field) = New MassCostTime(0, CType(Unit, MassCostTime.Unit))
                Case Boiler_System.FunctionsGeneralesBoiler.enumBoiler.HumidityAtInitialTemp
                    ' Humidity goes into marrBoilerHumidityDefaultUnits instead of
                    ' marrBoilerDefaultUnits, so this method never writes the main table for this
                    ' field. The Humidity is built with a second argument, a Temperature of 0 in
                    ' Celsius, alongside the caller's unit.
                    marrBoilerHumidityDefaultUnits(Field) = New Humidity(0, CType(Unit, Humidity.Unit), New Temperature(0, Temperature.Unit.Celsius))
            End Select

            ' The event is raised after the Select on every call, even when the field matched no
            ' case and nothing was stored.
            RaiseEvent DefaultValueChanged(BaseEquipmentType.BOILER)

        End Sub

        ''' <summary>
        ''' Sets the units for Deaerator.
        ''' </summary>
        Public Sub SetDeaeratorUnits(Field As Deaerator_System.enumDeaerator, Unit As AMeasure.Unit)
            ' Deaerator fields map to marrDeaeratorDefaultUnits. As in the other setters, an
            ' unlisted field stores nothing.
            Select Case Field
                ' All four vent and orifice fields, VentFlowEstimation included, are built as
                ' Length.
                Case Deaerator_System.enumDeaerator.VentDiametre,
                     Deaerator_System.enumDeaerator.VentLength,
                     Deaerator_System.enumDeaerator.OrificeDiametre,
                     Deaerator_System.enumDeaerator.VentFlowEstimation
                    marrDeaeratorDefaultUnits(Field) = New Length(0, CType(Unit, Length.Unit))
                ' Steam used, utility steam, recovered steam and steam to atmosphere share
                ' SteamProduction with the common 2257 constant.
                Case Deaerator_System.enumDeaerator.TotalSteamUsed,
                     Deaerator_System.enumDeaerator.UtilitySteam,
                     Deaerator_System.enumDeaerator.SteamRecovered,
                     Deaerator_System.enumDeaerator.SteamToAtmosphere
                    marrDeaeratorDefaultUnits(Field) = New SteamProduction(0, 2257, CType(Unit, SteamProduction.Unit))
                ' The inlet and operating temperatures are absolute Temperature values. No
                ' deaerator field uses DeltaTemperature.
                Case Deaerator_System.enumDeaerator.DeaeratorInletTemperature,
                    Deaerator_System.enumDeaerator.OperatingTemperature
                    marrDeaeratorDefaultUnits(Field) = New Temperature(0, CType(Unit, Temperature.Unit))
                Case Deaerator_System.enumDeaerator.OperatingPressure
                    marrDeaeratorDefaultUnits(Field) = New Pressure(0, CType(Unit, Pressure.Unit))
                ' Deaerator outlet flow is the only deaerator mass flow and is stored as MassFlow.
                Case Deaerator_System.enumDeaerator.DeaeratorOutletFlow
                    marrDeaeratorDefaultUnits(Field) = New MassFlow(0, CType(Unit, MassFlow.Unit))
            End Select
            ' DefaultValueChanged carries BaseEquipmentType.DEAERATOR and fires on every call,
            ' whether or not a case matched.
            RaiseEvent DefaultValueChanged(BaseEquipmentType.DEAERATOR)

        End Sub


        ''' <summary>
        ''' Sets the units for Economizer.
        ''' </summary>
        Public Sub SetEconomizerUnits(Field As Economizer_System.enumEconomizer, Unit As AMeasure.Unit)
            ' Economizer fields map to marrEconomizerDefaultUnits. ApproachTemperature sits in the
            ' absolute Temperature group, and only DeltaExchanger is built as DeltaTemperature.
            Select Case Field
                Case Economizer_System.enumEconomizer.ApproachTemperature,
                    Economizer_System.enumEconomizer.FluegasInletTemperature,
                    Economizer_System.enumEconomizer.FluegasOutletTemperature,
                    Economizer_System.enumEconomizer.FluegasWaterDewpoint,
                    Economizer_System.enumEconomizer.ProcessStreamInitialTemperature,
                    Economizer_System.enumEconomizer.ProcessStreamFinalTemperature
                    marrEconomizerDefaultUnits(Field) = New Temperature(0, CType(Unit, Temperature.Unit))
                Case Economizer_System.enumEconomizer.DeltaExchanger
                    marrEconomizerDefaultUnits(Field) = New DeltaTemperature(0, CType(Unit, DeltaTemperature.Unit))
                ' Total energy in the flue gas and its split above and below the dewpoint, for
                ' both available and recovered heat, plus the remaining energy, all use HeatLoad.
                Case Economizer_System.enumEconomizer.TotalEnergyAvailableInFluegas,
                     Economizer_System.enumEconomizer.EnergyAvailableAboveDewpoint,
                     Economizer_System.enumEconomizer.EnergyAvailableBelowDewpoint,
                     Economizer_System.enumEconomizer.HeatRecoveredAboveDewpoint,
                     Economizer_System.enumEconomizer.HeatRecoveredBelowDewpoint,
                     Economizer_System.enumEconomizer.RemainingEnergyAvailable
                    marrEconomizerDefaultUnits(Field) = New HeatLoad(0, CType(Unit, HeatLoad.Unit))
                ' Flue gas and process stream flow rates share MassFlow units.
                Case Economizer_System.enumEconomizer.FluegasFlowrate,
                     Economizer_System.enumEconomizer.ProcessStreamFlowrate
                    marrEconomizerDefaultUnits(Field) = New MassFlow(0, CType(Unit, MassFlow.Unit))
            End Select
            ' Raised with BaseEquipmentType.ECONOMIZER after the Select, so it also fires when the
            ' field matched no case.
            RaiseEvent DefaultValueChanged(BaseEquipmentType.ECONOMIZER)
        End Sub

#End Region ' Methods and Functions

    End Class

End Namespace
