' Numeric identifiers for refrigeration compressor fields. Inputs run from None = 0 to
' RefrigerationLoadReduction = 27, and results from Result_COP = 50 to
' Result_ElectricityCO2Emissions = 61, followed by second names that reuse those values.
Imports System.Xml.Serialization

Namespace Refrigeration
    ''' <summary>
    ''' XmlSerializer names a type by its bare name by default, and Compression.enumCompressor has
    ''' the same bare name. Setting the XML type name keeps the two apart; changing it changes the
    ''' name written into serialized XML.
    ''' </summary>
    <XmlType(TypeName:="enumRefrigerationCompressor")>
    Public Enum enumCompressor
        None

        CompressorType  ' Combo
        Refrigerant
        OilCoolingType
        CalculationMethodBasedOn

        IsentropicEfficiency
        SpecificConsumption
        AverageLoad
        OperatingHours

        SuctionPressure
        EvaporatedSuperheat
        PressureDropInSuctionLine
        HeatIngress

        CondenserPressure
        PressureDropInDischargeLine
        CompressorDischargeTemperature
        CondenserSubcooling

        OilReturnTemperature
        MotorEfficiency
        CompressorCapacity
        MotorSize

        'Refrigeration Temperature
        EvaporatorPressure
        SaturatedEvaporatorTemperature
        TemperatureAtCompressorInlet
        CondensingTemperature
        CompressorDischargePressure

        ''' <summary>
        ''' Property used to calculate potential energy from refrigerators.
        ''' </summary>
        ''' <remarks></remarks>
        IsCalculBasedOnBaseCase
        ''' <summary>
        ''' This member is implicitly 27; inputs can grow to 49 before an added member collides with
        ''' Result_COP = 50.
        ''' </summary>
        RefrigerationLoadReduction


        ''' <summary>
        ''' Result variables.
        ''' </summary>
        ''' <remarks></remarks>
        Result_COP = 50
        Result_CompressorPowerUsage
        Result_MotorPowerUsage
        Result_CompressorDischargeTemperature

        'Available energy
        Result_EnergyAvailableSuperheat
        Result_CondensingTemperatureAtCompressorDischarge
        Result_EnergyAvailableSuperheatCondensation
        Result_OilTemperature
        Result_EnergyAvailableCoolingOil

        Result_RefrigerantFlowRate
        Result_ElectricityCost
        Result_ElectricityCO2Emissions

        'The same fields under the names the compressor form and the diagram give them
        ConsumptionAvgLoad = SpecificConsumption
        ''' <summary>
        ''' Each alias holds its target's value, for example _Th = 53 and COP = 50. Comparisons
        ''' treat both names as one, and ToString on such a value may return either name.
        ''' </summary>
        EvaporatorSuperHeat = EvaporatedSuperheat
        DischargeTemperature = CompressorDischargeTemperature
        PaDiscLosses = PressureDropInDischargeLine
        PaSuctionLosses = PressureDropInSuctionLine
        T1_gas = TemperatureAtCompressorInlet
        COP = Result_COP
        compPwr = Result_CompressorPowerUsage
        motorPwr = Result_MotorPowerUsage
        _Th = Result_CompressorDischargeTemperature
        Q_Sh_evap = Result_EnergyAvailableSuperheat
        Tsat_discharge = Result_CondensingTemperatureAtCompressorDischarge
        Q_Sh_cond = Result_EnergyAvailableSuperheatCondensation
        Th_oil = Result_OilTemperature
        Q_oil = Result_EnergyAvailableCoolingOil
        FlowRefrigerant = Result_RefrigerantFlowRate
        ElectricityCost = Result_ElectricityCost
        ElectricityCO2Emission = Result_ElectricityCO2Emissions

    End Enum
End Namespace
