' Builds the boiler manager's table of default measures for boiler-room results, keyed by
' Boilerroom_System.enumBoilerResults with AMeasure values. The private
' InitializeBoilerResultsUnits creates a new SerializableSortedList, adds one entry for each
' listed result, and leaves it in the BoilerUnitManager field marrBoilerResultsDefaultUnits.
' SteamCost is the only entry that carries a measure; every other result is registered with
' Nothing. Each call reassigns the field, so whatever the table held before is dropped.
Imports GalviNor.[Shared]
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.UnitManagerHelper
Imports GalviNor.Units
Imports GalviNor.Util.Collections

Namespace Boiler_Room

    Partial Public Class BoilerUnitManager
        Inherits AUnitManager

#Region "Class Attributes"

        'List which stores which unit is used as the default ones to convert the start unit of
        'all attributes to the end unit

#End Region

        ''' <summary>
        ''' The method takes no arguments and returns nothing. Its only effect is the table it
        ''' leaves in marrBoilerResultsDefaultUnits, so code that reads that field sees these
        ''' defaults only after this method has run.
        ''' </summary>
        Private Sub InitializeBoilerResultsUnits()
            ' A new list is assigned rather than the old one being cleared. The field therefore
            ' starts empty on every call, while any caller still holding the previous list keeps
            ' its old entries untouched.
            marrBoilerResultsDefaultUnits = New SerializableSortedList(Of Boilerroom_System.enumBoilerResults, AMeasure)
            ' Each result key appears exactly once below. An entry whose value is Nothing
            ' registers the result in the table without giving it a default measure here.
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.CO2Emission, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.CombustionAir, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.CombustionAirFinalTemperature, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.CombustionAirFlowRate, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.CombustionAirHeatRecovery, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.CombustionAirHotUtility, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.Feedwater, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.FeedwaterCondensateReturnFlowrate, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.FeedwaterFinalTemperature, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.FeedwaterHeatRecovery, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.FeedwaterMakeupflowrate, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.FeedwaterTotalFlowRate, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.FluegasTemperature, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.FuelUsageKW, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.FuelUsageTon, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.HeatRecovered, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.HeatRecoveryAirHeater, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.HeatRecoveryBlowdown, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.HeatRecoveryCondensingEconomizer, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.HeatRecoveryFeedwaterEconomizer, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.HeatRecoveryFlashRecovery, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.RemainingEnergyAvailable, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.RemainingEnergyAvailableBlowdown, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.RemainingEnergyAvailableFlashSteam, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.RemainingEnergyAvailableFluegas, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.SteamDeliveredToProcess, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.SteamDeliveredToProcessAnnual, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.SteamProduction, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.SteamRecoveredInDeaerator, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.SteamUsedInDeaerators, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.TotalSteamUsedInDeaerator, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.UtilitySteamUsedInDeaerator, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.FeedwaterEconomizer, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.SteamUsersTotal, Nothing)
            ' SteamCost is the one result given a default value, a MassCost of 0D in
            ' MassCost.Unit.DollarPerMetricTon. Its default unit is therefore money per metric ton
            ' of mass, not an energy or flow unit like the neighbouring results.
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.SteamCost, New MassCost(0D, MassCost.Unit.DollarPerMetricTon))
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.TotalEnergyAvailableInFluegas, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.FluegasFlowRate, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.FuelConsumptionKW, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.FuelConsumptionMass, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.AnnualFuelConsumption, Nothing)
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.WaterHeaterCO2Emission, Nothing)
            ' Condensate closes the list at 42 entries, 41 of them Nothing. An enumBoilerResults
            ' member that is not listed here has no key in the table at all, which is different
            ' from having a key whose value is Nothing.
            marrBoilerResultsDefaultUnits.Add(Boilerroom_System.enumBoilerResults.Condensate, Nothing)
        End Sub

    End Class


End Namespace
