' Numbers the input parameters and result fields of a refrigeration supercharger, attaching an
' English text and a resource key to each input member. Inputs run 0 to 13, HRP_ entries are 20
' and 21, and HR_ entries are 40 to 54, so numbers 14 to 19 and 22 to 39 are free.
Imports System.ComponentModel
Imports GalviNor.Integration.LanguageResources


Namespace Refrigeration
    Public Enum enumSupercharger
        <Description("none")>
        <LocalizedDescription("None", GetType(CILResources_Parameter))>
        None = 0
        <Description("Minimum temperature approach")>
        <LocalizedDescription("MinimumTemperatureApproach", GetType(CILResources_Parameter))>
        MinimumTemperatureApproach = 1
        <Description("Supercharger discharge pressure")>
        <LocalizedDescription("TargetDischargePressure", GetType(CILResources_Parameter))>
        SuperchargerDischargePressure = 2
        <Description("Isentropic efficiency at full load")>
        <LocalizedDescription("IsentropicEfficiencyAtFullLoad", GetType(CILResources_Parameter))>
        IsentropicEfficiencyAtFullLoad = 3
        ''' <summary>
        ''' The English text names a unit, but the enum stores no unit or value, only the label.
        ''' </summary>
        <Description("Average load hours/year (kWh/y)")>
        <LocalizedDescription("AverageLoad", GetType(CILResources_Parameter))>
        AverageLoad = 4
        <Description("Motor efficiency")>
        <LocalizedDescription("MotorEfficiency", GetType(CILResources_Parameter))>
        MotorEfficiency = 5
        <Description("Operating hours")>
        <LocalizedDescription("OperatingHours", GetType(CILResources_Parameter))>
        OperatingHours = 6
        <Description("Supercharger Refrigerant Subcooler")>
        <LocalizedDescription("SuperchargerRefrigerantSubcooler", GetType(CILResources_Parameter))>
        SuperchargerRefrigerantSubcooler = 7
        <Description("Saturated Temperature")>
        <LocalizedDescription("SaturatedTemperature", GetType(CILResources_Parameter))>
        SaturatedTemperature = 8
        <Description("Compressor associated to this supercharger")>
        <LocalizedDescription("CompressorAssociatedToThisSupercharger", GetType(CILResources_Parameter))>
        CompressorAssociatedToThisSupercharger = 9
        <Description("Desuperheater associated to this supercharger")>
        <LocalizedDescription("DesuperheaterAssociatedToThisSupercharger", GetType(CILResources_Parameter))>
        DesuperheaterAssociatedToThisSupercharger = 10

        <Description("Calculation method")>
        <LocalizedDescription("CalculationMethod", GetType(CILResources_Parameter))>
        CalculationMethod = 11

        'the following enumSupercharger entries will be use in the stream pinchgrid and must follow the same order also
        'enabled and disabled property will be manage in the uccontroler
        <Description("Refrigerant Type")>
        <LocalizedDescription("Refrigerant", GetType(CILResources_Parameter))>
        Refrigerant = 12
        ''' <summary>
        ''' Refrigerant is 12 and StreamName is 13 here, but 4 and 5 in enumSubcooler, so the two
        ''' enums cannot be exchanged by number even where member names match.
        ''' </summary>
        <Description("Stream")>
        <LocalizedDescription("Stream", GetType(CILResources_Parameter))>
        StreamName = 13
        ''' <summary>
        ''' Like the result members below, these two carry no label attributes, so any caller that
        ''' reads Description for them gets nothing back.
        ''' </summary>
        HRP_MaximumEnergyAvailable = 20
        HRP_MaximumRefrigerantFlowRate = 21
        ''' <summary>
        ''' HR_HeatRecovered is 40 in both this enum and enumSubcooler, but later HR_ names such as
        ''' HR_RefrigerantFlowRate sit at 47 here and at 45 there.
        ''' </summary>
        HR_HeatRecovered = 40
        HR_COP = 41
        HR_SuperchargerDischargePressure = 42
        HR_SuperchargerPowerUsage = 43
        HR_MotorPowerUsage = 44
        HR_SuperchargerDischargeTemperature = 45
        HR_CondensingTemperatureAtSuperchargerDischarge = 46
        HR_RefrigerantFlowRate = 47
        HR_StreamName = 48
        HR_ProcessStreamInletTemperature = 49
        HR_ProcessStreamOutletTemperature = 50
        HR_TmaxProcessStream = 51
        HR_ProcessStreamFlowRate = 52
        HR_ElectricityCost = 53
        HR_ElectricityCO2Emissions = 54
    End Enum
End Namespace
