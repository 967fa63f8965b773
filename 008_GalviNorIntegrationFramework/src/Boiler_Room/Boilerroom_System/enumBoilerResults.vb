' Lists the boiler room result items as one integer-backed enum; bare names such as Feedwater,
' CombustionAir, HeatRecovered and RemainingEnergyAvailable are each followed by members sharing
' their prefix.
Namespace Boiler_Room.Boilerroom_System
<CLSCompliant(True)>
Public Enum enumBoilerResults
    ''' <summary>
    ''' Implicit numbering starts here at 0, so FuelUsageKW is 7, Feedwater is 10 and HeatRecovered
    ''' is 21.
    ''' </summary>
    SteamProduction
    SteamDeliveredToProcess
    FluegasTemperature
    SteamUsedInDeaerators
    TotalSteamUsedInDeaerator
    UtilitySteamUsedInDeaerator
    SteamRecoveredInDeaerator
    FuelUsageKW
    FuelUsageTon
    CO2Emission
    Feedwater
    FeedwaterTotalFlowRate
    FeedwaterMakeupflowrate
    FeedwaterCondensateReturnFlowrate
    FeedwaterHeatRecovery
    FeedwaterFinalTemperature
    CombustionAir
    CombustionAirFlowRate
    CombustionAirHeatRecovery
    CombustionAirHotUtility
    CombustionAirFinalTemperature
    HeatRecovered
    HeatRecoveryFeedwaterEconomizer
    HeatRecoveryBlowdown
    HeatRecoveryCondensingEconomizer
    HeatRecoveryFlashRecovery
    HeatRecoveryAirHeater
    RemainingEnergyAvailable
    RemainingEnergyAvailableFluegas
    RemainingEnergyAvailableBlowdown
    RemainingEnergyAvailableFlashSteam
    FeedwaterEconomizer
    SteamDeliveredToProcessAnnual
    SteamCost
    SteamUsersBoilerRoomTotal
    SteamUsersTotal
    ''' <summary>
    ''' Pinned to 35, so the members after it continue from 36 to 46 (Condensate = 46) whatever is
    ''' inserted above.
    ''' </summary>
    SteamUsersAirPreheating = 35
    SteamUsersWaterPreheating
    SteamUsersSoothBlowing
    SteamUsersAtomization
    SteamUsersOtherSteamUsers
    TotalEnergyAvailableInFluegas
    FluegasFlowRate
    FuelConsumptionKW
    FuelConsumptionMass
    AnnualFuelConsumption
    WaterHeaterCO2Emission
    ''' <summary>
    ''' Last member, numbered 46 through the explicit 35 above; inserting a member between
    ''' SteamUsersAirPreheating and here shifts every later value.
    ''' </summary>
    Condensate

End Enum
End Namespace
