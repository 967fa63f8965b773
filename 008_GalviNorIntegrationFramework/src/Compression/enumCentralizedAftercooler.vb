' Centralized aftercooler field keys, None as 0, then 1 to 3.
Namespace Compression

    Public Enum enumCentralizedAftercooler
        None = 0
        TMaxCoolingWaterAir
        InitialCoolingWaterAirTemperature
        CompressedAirTempAfterCA
    End Enum

End Namespace
