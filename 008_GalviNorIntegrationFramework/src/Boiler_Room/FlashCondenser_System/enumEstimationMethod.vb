' Two estimation methods pinned to 1 and 2, so 0 has no name.
Namespace Boiler_Room.FlashCondenser_System

    <CLSCompliant(True)>
    Public Enum enumEstimationMethod
        SteamFlowRate = 1
        TemperatureDifference = 2
    End Enum
End Namespace
