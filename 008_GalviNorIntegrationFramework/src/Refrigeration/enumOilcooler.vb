' Defines integer codes for oil cooler quantities, grouped into numeric bands so a code's range
' tells its group.
Namespace Refrigeration
    ''' <summary>
    ''' Inputs take 1 to 3, potential results 20 to 23 and heat recovery results 40 to 51.
    ''' </summary>
    Public Enum enumOilcooler
        ''' <summary>
        ''' None is 0, which makes the input codes start at 1.
        ''' </summary>
        None

        MinimumTemperatureApproach
        CompressorAssociatedToThisOilcooler
        StreamName
        ''' <summary>
        ''' Numbering restarts here at 20, so the next three members are 21 to 23.
        ''' </summary>
        HRP_OilInitialTemperature = 20
        HRP_OilReturnTemperature
        HRP_EnergyAvailableCoolingOil
        HRP_OilFlowRate
        ''' <summary>
        ''' Members from here count up to 51; one added at the end would get 52.
        ''' </summary>
        HR_HeatRecovered = 40
        HR_OilInletTemperature
        HR_OilOutletTemperature
        HR_OilReturnTemperature
        HR_RemainingEnergyAvailableCoolingOil
        HR_OilFlowRate
        HR_StreamName
        HR_ProcessStreamInletTemperature
        HR_ProcessStreamOutletTemperature
        HR_TmaxProcessStream
        HR_ProcessStreamFlowRate
        HR_LMTDInOilcooler
    End Enum
End Namespace
