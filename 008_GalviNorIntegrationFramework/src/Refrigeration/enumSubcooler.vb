' Numbers the input parameters and result fields of a refrigerant subcooler. Each input member
' carries an English text and a resource key for its label. Values fall in three blocks: 0 to 5
' for inputs, 20 to 24 for HRP_ entries and 40 to 53 for HR_ entries, with unused numbers between
' the blocks.
Imports System.ComponentModel
Imports GalviNor.Integration.LanguageResources


Namespace Refrigeration
    Public Enum enumSubcooler
        <Description("none")>
        <LocalizedDescription("None", GetType(CILResources_Parameter))>
        None = 0
        <Description("Minimum temperature approach")>
        <LocalizedDescription("MinimumTemperatureApproach", GetType(CILResources_Parameter))>
        MinimumTemperatureApproach = 1
        <Description("Assumed final refrigerant temperature")>
        <LocalizedDescription("AssumedFinalRefrigerantTemperature", GetType(CILResources_Parameter))>
        AssumedFinalRefrigerantTemperature = 2
        <Description("Compressor associated to this subcooler")>
        <LocalizedDescription("CompressorAssociatedToThisSubcooler", GetType(CILResources_Parameter))>
        CompressorAssociatedToThisSubcooler = 3
        'the following enumSubcooler entries will be use in the stream pinchgrid and must follow the same order also
        'enabled and disabled property will be manage in the uccontroler
        <Description("Refrigerant Type")>
        <LocalizedDescription("Refrigerant", GetType(CILResources_Parameter))>
        Refrigerant = 4
        <Description("Stream")>
        <LocalizedDescription("Stream", GetType(CILResources_Parameter))>
        StreamName = 5
        ''' <summary>
        ''' The HRP_ and HR_ members carry no Description or LocalizedDescription attribute, so any
        ''' attribute lookup on them finds nothing and callers must supply their own labels.
        ''' </summary>
        HRP_RefrigerantInitialTemperature = 20
        HRP_EnergyAvailableSubcooling = 21
        HRP_RefrigerantFlowRateWithMaximumSubcooling = 22
        HRP_CompressorPowerUsageReduction = 23
        HRP_TmaxProcessStream = 24

        ''' <summary>
        ''' Values are explicit, so a member added in the 25 to 39 gap or after 53 leaves every
        ''' existing number unchanged.
        ''' </summary>
        HR_HeatRecovered = 40
        HR_CompressorPowerUsageReductionPerc = 41
        HR_CompressorPowerUsageReductionKW = 42
        HR_RefrigerantInletTemperature = 43
        HR_RefrigerantOutletTemperature = 44
        HR_RefrigerantFlowRate = 45
        HR_StreamName = 46
        HR_ProcessStreamInletTemperature = 47
        HR_ProcessStreamOutletTemperature = 48
        HR_TmaxProcessStream = 49
        HR_ProcessStreamFlowRate = 50
        HR_FlashedRefrigerantWithoutSubcooling = 51
        HR_FlashedRefrigerantWithSubcooling = 52
        HR_LMTDInSubcooler = 53
    End Enum
End Namespace
