' NTU heat-recovery equipment that also carries the recovered heat load and a Decimal maximum
' temperature.
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger.NTU
Imports GalviNor.Units
Namespace HeatExchange.HeatRecovery
    Public Interface IHeatRecoveryEquipmentResults
        Inherits INTUEquipment, IHeatRecoveryEquipment

        Property HeatRecovery As HeatLoad


        Property TemperatureMax As Decimal

    End Interface
End Namespace
