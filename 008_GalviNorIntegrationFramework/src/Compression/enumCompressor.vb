Namespace Compression
    ''' <summary>
    ''' Members without an explicit value count up from None = 0, so NumberOfStage through
    ''' AverageAirGasIntake take the values 1 to 43.
    ''' </summary>
    Public Enum enumCompressor
        None
        NumberOfStage
        GasType
        MolecularWeight
        InitialPressure
        CompressorDischargePressure
        PercentageTimeStop
        AverageLoad
        ModulationStrategy
        CalculationMethod
        CompressorCapacity
        FullLoadPolytropicEfficiency
        AmbiantAirGasTemperature
        MotorSize
        MotorEfficiency
        PressureDropInIntercooler
        TemperatureAfterIntercoolers
        MechanicalLosses
        CompressorDischargeTemperature
        OilReturnTemperature
        BlowoffLoadPercentage
        CoolingWaterTemperature
        CoolingAirTemperature
        TMaxCoolingWaterAirOfIntercoolerX
        TMaxCoolingWaterAirOfAftercooler
        TMaxCoolingWaterAirOfOilcooler
        IsCalculBasedOnBaseCase
        AverageAirGasLeakPerc
        UnregulatedGasUsage
        RegulatedGasUsageReduction
        AirGasLeakReduction
        AverageAirUsage
        PressureDropInletFilter
        OperatingHours
        CompressibilityFactor
        SpecificHeatRatio
        TemperatureAfterAftercooler
        DefaultInletWaterAirTemperature
        CoolingStages
        AverageAirGasIntakeNegative
        UnregulatedGasUsageReduction
        AdiabaticEfficiency
        AverageAirGasLeakACFM
        ''' <summary>
        ''' AverageAirGasIntake is 43. A new implicit member added after it would take 44 and share
        ''' the value of CompressorType.
        ''' </summary>
        AverageAirGasIntake

        'Input
        CompressorType = 44
        AftercoolerCoolingType = 45
        AftercoolerCoolingSystemName = 46
        OilcoolerCoolingType = 47
        OilcoolerCoolingSystemname = 48

        'Result
        Result_AirDeliveryCFM = 71
        ''' <summary>
        ''' Result_AirDeliveryCFM is 71 and this member is set to 73 explicitly, so 72 is left
        ''' unused.
        ''' </summary>
        Result_FullLoadAirDeliveryCFM = 73
        Result_DischargeTemperature = 74
        Result_PowerUsage = 75
        Result_AverageShaft = 76
        Result_AverageMotor = 77
        Result_FullLoadShaft = 78
        Result_FullLoadMotor = 79
        Result_IdealFullLoadShaft = 80
        Result_SpecificPowerUsage = 81
        Result_EnergyAvailableInOil = 82
        Result_OilFlowRate = 83
        Result_EnergyAvailableInAir = 84
        Result_CoolingWaterAirFlowRate = 85
        Result_ElectricityCost = 86
        Result_ElectricityCO2Emissions = 87

    End Enum

    ''' <summary>
    ''' None = 0 is the value an unset field of this type holds.
    ''' </summary>
    Public Enum enumCompressorStage
        None
        TinCoolingWaterAir
        ToutCoolingWaterAir
    End Enum

    ''' <summary>
    ''' Groups start at fixed values. View members run 0 to 12, potential results start at 30 and
    ''' heat recovery results at 60, which leaves room between groups.
    ''' </summary>
    Public Enum enumCoolingSystem

        None
        IsDirectHeatRecovery

        'CoolingSystem view
        BuildingHeating
        CombustionAir
        DeltaThx
        CoolingWaterAirTemperature
        CoolingType 'Air / water

        'HeatRecoveryPotential view
        HeatRecovery
        StreamName
        IntercoolerAssociatedWithCoolingSystem
        AftercoolerAssociatedWithCoolingSystem
        OilcoolerAssociatedWithCoolingSystem

        'HeatRecoveryPotential results
        HRP_EnergyAvailable = 30
        HRP_InitialCompressedAirTemperature
        HRP_FinalCompressedAirTemperature
        HRP_InitialCoolingWaterAirTemperature
        HRP_AirFlowRate
        HRP_InitialOilTemperature
        HRP_OilReturnTemperature
        HRP_OilFlowRate

        'HeatRecovery results
        HR_HeatRecovered = 60
        HR_RemainingEnergyAvailable
        HR_InletCoolingWaterAirTemperature
        HR_OutletCoolingWaterAirTemperature
        HR_CoolingWaterAirFlowRate
        HR_StreamName
        HR_ProcessStreamInletTemperature
        HR_ProcessStreamOutletTemperature
        HR_TmaxProcessStream
        HR_ProcessStreamFlowRate
        HR_LMTDInHeatExchanger
        HR_ByPassFlowRate
        HR_EquipmentNotRequired

    End Enum

    ''' <summary>
    ''' Value 1 is unused. AirDeliveryCFM is 2 and the others follow, up to ElectricityCO2emissions
    ''' at 9.
    ''' </summary>
    Public Enum enumResultsSummary
        None
        AirDeliveryCFM = 2
        AveragePowerUsage
        EnergyAvailableInAir
        EnergyAvailableInOil
        HeatRecovered
        RemainingEnergyAvailable
        ElectricityCost
        ElectricityCO2emissions
    End Enum

    ''' <summary>
    ''' None = 0 is the default, so an unset field means neither Theorique nor Real.
    ''' </summary>
    Public Enum enumToutPartLoad
        None
        Theorique
        Real
    End Enum

End Namespace
