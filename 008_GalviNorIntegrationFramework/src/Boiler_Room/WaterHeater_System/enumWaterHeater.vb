' Water heater field keys, 32 of them numbered 0 to 31 in declared order. Values follow position,
' so new keys belong after Condensate (31) to keep earlier values.
Namespace Boiler_Room.WaterHeater_System
<CLSCompliant(True)>
Public Enum enumWaterHeater
    FuelType
    DirectIndirect
    ContentType
    FlowTemperatureIn
    FlowTemperatureOut
    FlowCpIn
    FlowCpOut
    LoopWithExchanger
    ReturnPercentage
    AirRelativeHumidity
    FluegasFinalTemperature
    RadiationSurface
    RadiationTemperature
    EmissiviteFactor
    OperatingHours
    OperatingDays
    OperatingWeeks
    FuelConsumptionKW
    FuelConsumptionMass
    TotalEnergyAvailableInFluegas
    FluegasFlowRate
    FluegasWaterDewPointTemperature
    CO2Emission
    AnnualCost
    MakeupWaterTemperature
    Flow
    AmbiantTemperature
    CombustionAirTemperature
    ExcessAir
    AnnualFuelConsumption
    WaterFlow
    Condensate
End Enum
End Namespace
