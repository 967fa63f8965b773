' Numeric identifiers for the compressed-air fields: compressor inputs and results, per-stage
' cooling temperatures, cooling-system and heat-recovery fields, summary results and a part-load
' outlet-temperature choice. Each enum splits its members into numbered blocks. Inside a block the
' numbering is implicit, and an explicit value starts the next block, so each block keeps its own
' range. Several members are second names for an existing member and hold the same value, so
' either name selects the same field.
Namespace Compression
    ''' <summary>
    ''' Implicit numbering runs from None = 0 to AverageAirGasIntake = 43. Inputs take 44 to 48,
    ''' results take 71 to 87, and the trailing names reuse those values.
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
        ''' This member is 43 by position, one below CompressorType = 44. Adding a member anywhere
        ''' above it would move it to 44 and make it equal to CompressorType, so new members belong
        ''' after the explicit values or need their own number.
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
        ''' Value 72 has no member: Result_AirDeliveryCFM is 71 and this one is 73.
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

        'The same fields under the names the compressor form, the diagram and the results builder give them
        MassFlowRate = CompressorCapacity
        ''' <summary>
        ''' Names that share a value are equal in any comparison or Select Case. ToString on such a
        ''' value may return either name; for example, 10 belongs to both CompressorCapacity and
        ''' MassFlowRate. Match on values, not on their text.
        ''' </summary>
        AverageAirGasLeak = AverageAirGasLeakACFM
        CompressorDischargeTemp = CompressorDischargeTemperature
        AirDelivery = Result_AirDeliveryCFM
        FullLoadAirFlow = Result_FullLoadAirDeliveryCFM
        DischargeTemperature = Result_DischargeTemperature
        PowerUsage = Result_PowerUsage
        PowerWaste = Result_AverageShaft
        MotorIdlePower = Result_AverageMotor
        EquivalentFullLoadPowerUsage = Result_FullLoadShaft
        VariableSpeedDrivePower = Result_FullLoadMotor
        Result_AverageShaftPowerUsage = Result_AverageShaft
        Result_AverageMotorPowerUsage = Result_AverageMotor
        Result_FullLoadShaftPowerUsage = Result_FullLoadShaft
        Result_FullLoadMotorPowerUsage = Result_FullLoadMotor
        Result_IdealFullLoadShaftPowerUsage = Result_IdealFullLoadShaft
        SpecificPowerUsage = Result_SpecificPowerUsage
        EnergyAvailableInOil = Result_EnergyAvailableInOil
        OilFlowrate = Result_OilFlowRate
        EnergyAvailableInFlueGas = Result_EnergyAvailableInAir
        CoolingWaterAirflowrate = Result_CoolingWaterAirFlowRate
        CostOfElectricity = Result_ElectricityCost

    End Enum

    ''' <summary>
    ''' Per-stage inlet and outlet cooling-water or air temperature fields: None = 0, then 1 and 2.
    ''' </summary>
    Public Enum enumCompressorStage
        None
        TinCoolingWaterAir
        ToutCoolingWaterAir
    End Enum

    ''' <summary>
    ''' Blocks run 0 to 11 for cooling-system and heat-recovery inputs, 30 to 37 for potential
    ''' results and 60 to 72 for heat-recovery results. The first block can grow to 29 before it
    ''' reaches HRP_EnergyAvailable.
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

        'The same fields under the names the cooling-system form and the controller give them
        CoolingWaterInletAirTemp = CoolingWaterAirTemperature
        ''' <summary>
        ''' These aliases reuse values only inside this enum. OilReturnTemperature here is 36, while
        ''' Compression.enumCompressor.OilReturnTemperature is 19, so converting between the two
        ''' enums by number lands on a different field.
        ''' </summary>
        IntercoolerAssociated = IntercoolerAssociatedWithCoolingSystem
        AftercoolerAssociated = AftercoolerAssociatedWithCoolingSystem
        OilcoolerAssociated = OilcoolerAssociatedWithCoolingSystem
        EnergyAvailable = HRP_EnergyAvailable
        InitialCompressedAirTemperature = HRP_InitialCompressedAirTemperature
        FinalCompressedAirTemperature = HRP_FinalCompressedAirTemperature
        InitialCoolingWaterAirTemperature = HRP_InitialCoolingWaterAirTemperature
        AirFlowRate = HRP_AirFlowRate
        InitialOilTemperature = HRP_InitialOilTemperature
        OilReturnTemperature = HRP_OilReturnTemperature
        OilFlowRate = HRP_OilFlowRate
        HeatRecovered = HR_HeatRecovered
        RemainingEnergyAvailable = HR_RemainingEnergyAvailable
        InletCoolingWaterAirTemperature = HR_InletCoolingWaterAirTemperature
        OutletCoolingWaterAirTemperature = HR_OutletCoolingWaterAirTemperature
        CoolingWaterAirFlowRate = HR_CoolingWaterAirFlowRate
        ProcessStreamInletTemperature = HR_ProcessStreamInletTemperature
        ProcessStreamOutletTemperature = HR_ProcessStreamOutletTemperature
        MaxProcessStreamTemp = HR_TmaxProcessStream
        ProcessStreamFlowRate = HR_ProcessStreamFlowRate
        LMTDInHeatExchanger = HR_LMTDInHeatExchanger
        ByPassFlowRate = HR_ByPassFlowRate
        EquipmentNotRequired = HR_EquipmentNotRequired

    End Enum

    ''' <summary>
    ''' Value 1 has no member; AirDeliveryCFM is 2 and the others follow up to
    ''' ElectricityCO2emissions = 9.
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
    ''' Part-load outlet temperature basis: None = 0, Theorique = 1, Real = 2.
    ''' </summary>
    Public Enum enumToutPartLoad
        None
        Theorique
        Real
    End Enum

End Namespace
