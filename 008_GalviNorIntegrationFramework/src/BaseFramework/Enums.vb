Namespace BaseFramework

    ''' <summary>
    ''' Sizes of the equipment images. SIZE_16x16 / SIZE_32x32 name the same sizes as the main
    ''' program's navigation pane; Medium is the size of the collection menu images.
    ''' </summary>
    Public Enum enumImageSize
        _16x16pixel = 0
        _24x24pixel = 1
        _32x32pixel = 2
        _48x48pixel = 3
        _64x64pixel = 4
        SIZE_16x16 = _16x16pixel
        SIZE_32x32 = _32x32pixel
        Medium = _32x32pixel
    End Enum

    ''' <summary>
    ''' The modules of the program, in the order of the navigation pane.
    ''' </summary>
    Public Enum enumModuleType
        GeneralInformations = 0
        Refrigeration = 1
        Boiler = 2
        CompressedAir = 3
        AnalyseGlobale = 4
        ThermalEquipment = 5
        ProcessStream = 6
        ProcessHeatingAndCooling = 7
        Plant = GeneralInformations
        Boilers = Boiler
        CompressedAirSystem = CompressedAir
        Compression = CompressedAir
        PinchAnalysis = AnalyseGlobale
        ThermalEquipmentConfig = ThermalEquipment
        ThermalExchanger = ThermalEquipment
        ''' <summary>The process streams' module.</summary>
        SteamSystem = ProcessStream
        ''' <summary>The heat-recovery (process heating and cooling) module.</summary>
        HeatRecovery = ProcessHeatingAndCooling
    End Enum

    ''' <summary>
    ''' Severity of a validation item; the error log shows it as the row's image index.
    ''' </summary>
    Public Enum enumSeverity
        Errors = 0
        Warning = 1
        Infos = 2
        Message = Infos
    End Enum

    ''' <summary>
    ''' Filters of the equipment name lists: the names of one kind, or the names with the
    ''' entry that stands for none of them, or with the disabled ones.
    ''' </summary>
    Public Enum enumNameFilterType
        EconomizerName
        NoEconomizer
        BlowdownName
        NoBlowdown
        DisabledBlowdown
        DeaeratorName
        NoDeaerator
        DisabledDeaerator
        FeedWaterName
        NoFeedWater
        DisabledFeedWaterName
    End Enum

    ''' <summary>
    ''' Display size of the exchanger curves.
    ''' </summary>
    Public Enum enumScreenSize
        Normal
        FullScreen
        Preview
    End Enum

    ''' <summary>
    ''' Input fields of the compressor, the property id of its validation items.
    ''' </summary>
    Public Enum enumInputField
        None = 0
        MolarMass
        SpecificHeatRatio
        CompressibilityFactor
        InitialPressure
        DischargePressure
        InitialAirGasTemperature
        PressureDropInletFilter
        PressureDropInIntercooler
        TemperatureAfterIntercoolers
        TemperatureAfterAftercooler
        CompressorDischargeTemperature
        OilReturnTemperature
        PolytropicEfficiency
        MechanicalLosses
        MotorSize
        MotorEfficiency
        CompressorCapacity
        OperatingHours
        AverageLoad
        AverageAirIntake
        AverageAirLeak
        BlowOffLoadPercentage
        PercentageTimeStop
        AirLeakReduction
        RegulatedAirUsageReduction
        UnregulatedAirUsage
        UnregulatedAirGasUsageReduction
        RegulatedAirUsageAndAirLeakReduction
    End Enum

End Namespace

Namespace BaseFramework.Reporting

    ''' <summary>
    ''' Which report is built: the whole project or the equipment shown.
    ''' </summary>
    Public Enum enumReportType
        ProjectReport = 0
        EquipmentReport = 1
        PROJECT = ProjectReport
        Complete = ProjectReport
        FullReport = ProjectReport
        CURRENT_EQUIPMENT = EquipmentReport
    End Enum

End Namespace

Namespace BaseFramework

    ''' <summary>
    ''' The part of a utility system a heat source comes from, for grouping the exchangers taken
    ''' from the modules (boiler flue gas above or below condensation, blowdown flash or liquid,
    ''' flash condenser, boiler preheater, compressor air or oil, refrigeration superheat,
    ''' condensing, hot oil, remaining oil energy).
    ''' </summary>
    Public Enum enumSystemSelection
        None = 0
        FluegasAbove
        FlueGasBelow
        BlowdownFlash
        BlowdownLiquid
        FlashCondenser
        BoilerPreheater
        CompressorAir
        CompressorOil
        Superheated
        Condensing
        HotOil
        RemainingEnergyOil
    End Enum

End Namespace
