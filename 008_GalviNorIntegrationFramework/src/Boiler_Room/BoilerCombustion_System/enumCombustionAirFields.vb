' Lists the combustion-air fields as integer keys 0 to 7: a flag for other heat recovery, steam
' preheating and economizer preheating, each followed by its values.
Namespace Boiler_Room.BoilerCombustion_System

    <CLSCompliant(True)>
    Public Enum enumCombustionAirFields
        IsUsingOtherHeatRecovery
        OtherHeatRecoveryFinalTemperature
        IsUsingSteamPreheating
        SteamPreheatingFinalTemperature
        SteamPreheatingFlowrate
        IsUsingEconomizerPreheating
        EconomizerAirFinalTemperature
        EconomizerFluegasFinalTemperature
    End Enum

End Namespace
