''' <summary>
''' Named strings the screens read with ResourcesUtil.GetString. A name with a number reads
''' "STR_" and that number, the number the other screens give the same STR_ constant. A name with
''' no number has a negative value and reads the key of its own name.
''' </summary>
Public Enum ResourcesString

    DELETE = 557
    HEAT_RECOVERY = 1093
    UNIT = 1201
    BASE_CASE = 1202
    PROPOSED_CASE = 1203
    Superheat = 1209
    CONNECTION = 1225
    BASE = 1230
    PROPOSED = 1231
    DIFFERENCE = 1232
    DEFINE_HX_TO_BE_REUSE = 1310
    HX_TYPE = 1311
    HEAT_RECOVERY_POTENTIAL = 1315
    STREAM_NAME = 1324
    COMBUSTION_AIR_SMALL = 1414
    HEAT_RECOVERY_INFORMATION = 1602
    Oil = 1942
    COMPRESSOR = 2200
    [NEW] = 3304
    COOLING_TYPE = 3501
    EDIT_DOTS = 3504
    DIRECT = 3506
    INDIRECT = 3507
    MINIMUM_TEMP_APPROACH_TMIN = 3508
    TOUT = 4100
    HEAT_RECOVERY_SMALL = 5011
    Total = 6128
    Heat_load = 7001
    temperature = 7171

    ' Read by the key of their own name.
    COOLING_SYSEM_INFORMATION = -1
    COOLING_WATER_AIR_TEMP = -2
    INTERCOOLERS_ASSOCIATED_WITH_THIS_COOLING_SYSTEM = -3
    AFTERCOOLERS_ASSOCIATED_WITH_THIS_COOLING_SYSTEM = -4
    OIL_COOLERS_ASSOCIATED_WITH_THIS_COOLING_SYSTEM = -5
    CENTRALIZED_AFTERCOOLER = -6
    NEW_DOTS = -7
    BUILDING_HEATING = -8
    HELP_COOLING_TYPE = -9
    HELP_COOLING_WATER_AIR_TEMPERATURE = -10
    HELP_HEAT_RECOVERY = -11
    HELP_MINIMUM_TEMPERATURE_APPROACH = -12
    HELP_BUILDING_HEATING = -13
    HELP_COMBUSTION_AIR = -14
    HELP_STREAM_NAME = -15
    HELP_USE_BASE_CASE_HEAT_EXCHANGER = -16
    HELP_INTERCOOLER_ASSOCIATED_WITH_THIS_COOLING_SYSTEM = -17
    HELP_AFTERCOOLER_ASSOCIATED_WITH_THIS_COOLING_SYSTEM = -18
    HELP_OILCOOLER_ASSOCIATED_WITH_THIS_COOLING_SYSTEM = -19
    HELP_COOLING_SYSTEM_HEAT_RECOVERY_POTENTIAL = -20
    HELP_COOLING_SYSTEM_HEAT_RECOVERY = -21
    IntercoolerCompressedAirTemperature = -22
    AftercoolerCompressedAirTemperature = -23
    CompressorAirTemperatureAfterIntercoolers = -24
    DESCRIPTION_COOLING_INLETWATERTEMP_WITHHR = -25
    DESCRIPTION_COOLING_INLETWATERTEMP_IN_INTERCOOLER_WITHHR = -26
    DESCRIPTION_COOLING_INLETWATERTEMP_IN_AFTERCOOLER_WITHHR = -27
    DESCRIPTION_COOLING_INLETWATERTEMP_IN_OILCOOLER_WITHHR = -28
    DESCRIPTION_COMPRESSORSTAGE_INTERCOOLERTOUT = -29
    DESCRIPTION_COOLING_OUTLETWATERTEMP_WITHHR = -30
    PMEWPReports_Title_Equipment = -31
    ResultsSummary_Topic_Compression_HeatRecovery = -32
    ResultsSummary_Topic_RemainingEnergyAvailable = -33
    ResultsSummary_Topic_Compression_ElectricityCost = -34
    ResultsSummary_Unit_Dollar = -35
    ResultsSummary_Topic_Compression_ElectricityCO2Emissions = -36
    COMP_AirFlowRate = -37
    COMP_Temperature = -38
    COMP_OilReturnTemperature = -39

End Enum
