' Holds the boiler field keys, 51 of them numbered 0 to 50 in declared order. The enum is nested
' in a module, and VB promotes module members to the namespace, so it can be named without the
' module. Values follow position, so inserting a member shifts every later value.
Namespace Boiler_Room.Boiler_System
<CLSCompliant(True)>
Public Module FunctionsGeneralesBoiler

<CLSCompliant(True)>
Public Enum enumBoiler
    FuelType
    BoilerCapacity
    SteamProduction
    OperatingPressure
    Superheat
    SteamTemperature
    CombustionAirInitialTemperature
    ExcessAir
    O2InFlueGas
    BlowdownRate
    EconomizerForFeedwaterPreheating
    FlueGasTempBeforeFeedwaterEcono
    FluegasFinalTemperature
    ''' <summary>
    ''' A separate key from CombustionAirInitialTemperature: this is 13, that one is 6.
    ''' </summary>
    CombustionAirInitialTemp
    HumidityAtInitialTemp
    CombustionAirFinalTemperature
    OperatingHours
    TemperatureBeforeAirHeater
    FuelUsageKW
    FuelUsageMass
    CombustionAirFlowrate
    EnergyAvailableInFluegas
    FluegasFlowRate
    FluegasTemperature
    FluegasWaterDewpoint
    HeatRecoveredInFeedwaterEconomizer
    EnergyAvailableInBlowdown
    BlowdownFlowRate
    BlowdownTemperature
    CO2Emission
    SaturationTemperature
    TemperatureBeforeFeedwaterEconomizer
    Ashestemperature
    BeforeAirHeater
    FluegasTemperatureBeforeAirHeater
    SteamCost
    AnnualSteamCost
    ProcessSteamReduction
    AnnualFuelConsumption
    FeedwaterMakeupInitialTemperature
    CondensateReturnTemperature
    WaterHeaterTargetTemperature
    SoothBlowing
    Atomization
    OtherRelativeSteamUsage
    OtherConstantSteamUsage
    AirPreheating
    WaterPreheating
    OtherSteamUsage
    TotalSteamUsers
    ''' <summary>
    ''' The last member, at 50; adding new keys after it keeps all earlier values.
    ''' </summary>
    FuelUsageVolume
End Enum

End Module
End Namespace
