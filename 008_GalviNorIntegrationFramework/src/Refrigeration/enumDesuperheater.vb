' Desuperheater fields in three blocks: inputs from None = 0 to StreamName = 5, potential results
' HRP_ from 20 to 24, and heat-recovery results from HR_HeatRecovered = 40 to
' HR_LMTDInDesuperheater = 50.
Namespace Refrigeration
    Public Enum enumDesuperheater
        None

        MinimumTemperatureApproach
        CompressorAssociatedToThisDesuperheater
        DesuperheaterAssociatedToThisDesuperheater
        Refrigerant
        StreamName
        HRP_RefrigerantInitialTemperature = 20
        HRP_CondensingTemperature
        HRP_EnergyAvailableSuperheat
        HRP_EnergyAvailableCondensation
        HRP_RefrigerantFlowRate
        HR_HeatRecovered = 40
        HR_RefrigerantInletTemperature
        HR_RefrigerantOutletTemperature
        HR_CondensingFlowRateInDesuperheater
        HR_RemainingEnergyAvailableSuperheat
        HR_RemainingEnergyAvailableCondensation
        HR_ProcessStreamInletTemperature
        HR_ProcessStreamOutletTemperature
        HR_TmaxProcessStream
        HR_ProcessStreamFlowRate
        HR_LMTDInDesuperheater
    End Enum
End Namespace
