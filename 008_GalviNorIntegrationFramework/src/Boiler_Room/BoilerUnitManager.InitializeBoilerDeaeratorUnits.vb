' Builds the default-unit tables that BoilerUnitManager keeps for boiler and deaerator quantities.
' Each table is keyed by an enumeration member and holds one measure per key.
' InitializeBoilerUnits fills two tables, one of general AMeasure values and one of Humidity
' values, while InitializeDeaeratorUnits fills a single deaerator table. Both private methods
' assign brand-new lists to shared fields, so each call resets whatever those fields held before.
' Most keys are registered with no measure, and only a few start with a concrete zero-valued
' default.
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.Model
Imports GalviNor.Integration.Framework.Utils
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Units
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Util.Collections
Imports GalviNor.Combustion
Imports GalviNor.Integration.Framework.Model.FuelType
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports AirSteam.Units

Namespace Boiler_Room
Partial Public Class BoilerUnitManager
    Inherits AUnitManager

#Region "Boiler Unit/Humidity"

    ''' <summary>
    ''' Registers forty-nine boiler keys in the general table, each paired with Nothing, so a lookup
    ''' by key finds an entry but no measure attached to it. The humidity table gets a single entry
    ''' at the end.
    ''' </summary>
    Private Sub InitializeBoilerUnits()
        ' The field is replaced by a new list rather than cleared, so a second call drops any
        ' units set since the first. The humidity list on the next line is reset the same way.
        marrBoilerDefaultUnits = New SerializableSortedList(Of FunctionsGeneralesBoiler.enumBoiler, AMeasure)
        marrBoilerHumidityDefaultUnits = New SerializableSortedList(Of FunctionsGeneralesBoiler.enumBoiler, Humidity)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.BlowdownFlowRate, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.BlowdownRate, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.BlowdownTemperature, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.BoilerCapacity, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.CombustionAirFinalTemperature, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.CombustionAirFlowrate, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.CombustionAirInitialTemp, Nothing)
        ' CombustionAirInitialTemp above and CombustionAirInitialTemperature here are distinct
        ' enumeration members, so each has its own entry and a value stored under one does not
        ' appear under the other.
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.CombustionAirInitialTemperature, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.EconomizerForFeedwaterPreheating, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.EnergyAvailableInBlowdown, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.EnergyAvailableInFluegas, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.ExcessAir, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.FluegasFinalTemperature, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.FluegasFlowRate, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.FlueGasTempBeforeFeedwaterEcono, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.FluegasTemperature, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.FluegasWaterDewpoint, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.FuelType, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.FuelUsageKW, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.FuelUsageMass, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.HeatRecoveredInFeedwaterEconomizer, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.O2InFlueGas, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.OperatingHours, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.OperatingPressure, Nothing)
        ' HumidityAtInitialTemp is added here with Nothing and again in the humidity table at the
        ' end of this method, so the same key exists in both tables with different values.
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.HumidityAtInitialTemp, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.SteamProduction, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.SteamTemperature, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.Superheat, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.TemperatureBeforeAirHeater, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.CO2Emission, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.SaturationTemperature, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.TemperatureBeforeFeedwaterEconomizer, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.Ashestemperature, Nothing)
        ' BeforeAirHeater, TemperatureBeforeAirHeater and FluegasTemperatureBeforeAirHeater are
        ' three separate keys, each added once with Nothing.
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.BeforeAirHeater, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.FluegasTemperatureBeforeAirHeater, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.SteamCost, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.AnnualSteamCost, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.ProcessSteamReduction, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.AnnualFuelConsumption, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.FeedwaterMakeupInitialTemperature, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.CondensateReturnTemperature, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.WaterHeaterTargetTemperature, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.SoothBlowing, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.OtherConstantSteamUsage, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.TotalSteamUsers, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.AirPreheating, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.WaterPreheating, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.Atomization, Nothing)
        marrBoilerDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.FuelUsageVolume, Nothing)
        ' This is the only boiler key that starts with an actual value: zero relative humidity
        ' with a reference temperature of zero degrees Celsius. It is held in the typed Humidity
        ' table rather than the AMeasure one.
        marrBoilerHumidityDefaultUnits.Add(FunctionsGeneralesBoiler.enumBoiler.HumidityAtInitialTemp, New Humidity(0, Humidity.Unit.RelativeHumidity, New Temperature(0, Temperature.Unit.Celsius)))
    End Sub
#End Region
#Region "Deaerator Unit"

    ''' <summary>
    ''' Fills the deaerator table with thirteen keys. Eleven map to Nothing, and two, VentLength and
    ''' SteamToAtmosphere, start with zero-valued measures.
    ''' </summary>
    Private Sub InitializeDeaeratorUnits()
        ' Assigning a new list discards any deaerator units stored by an earlier call.
        marrDeaeratorDefaultUnits = New SerializableSortedList(Of enumDeaerator, AMeasure)
        marrDeaeratorDefaultUnits.Add(enumDeaerator.OperatingTemperature, Nothing)
        marrDeaeratorDefaultUnits.Add(enumDeaerator.OperatingPressure, Nothing)
        marrDeaeratorDefaultUnits.Add(enumDeaerator.DeaeratorInletTemperature, Nothing)
        marrDeaeratorDefaultUnits.Add(enumDeaerator.DeaeratorOutletFlow, Nothing)
        marrDeaeratorDefaultUnits.Add(enumDeaerator.SteamRecovered, Nothing)
        marrDeaeratorDefaultUnits.Add(enumDeaerator.TotalSteamUsed, Nothing)
        marrDeaeratorDefaultUnits.Add(enumDeaerator.UtilitySteam, Nothing)
        ' VentDiametre and OrificeDiametre stay Nothing, even though VentLength below gets a metre
        ' default.
        marrDeaeratorDefaultUnits.Add(enumDeaerator.VentDiametre, Nothing)
        ' Zero metres, so the vent length key carries a Length in metres from the start instead of
        ' Nothing.
        marrDeaeratorDefaultUnits.Add(enumDeaerator.VentLength, New Length(0, Length.Unit.Metre))
        marrDeaeratorDefaultUnits.Add(enumDeaerator.OrificeDiametre, Nothing)
        marrDeaeratorDefaultUnits.Add(enumDeaerator.SpecificValue, Nothing)
        marrDeaeratorDefaultUnits.Add(enumDeaerator.VentFlowEstimation, Nothing)
        ' A SteamProduction of zero with the KiloPerHour unit. The second constructor argument,
        ' 2257, is passed to SteamProduction as written.
        marrDeaeratorDefaultUnits.Add(enumDeaerator.SteamToAtmosphere, New SteamProduction(0, 2257, SteamProduction.Unit.KiloPerHour))
    End Sub

#End Region
End Class
End Namespace
