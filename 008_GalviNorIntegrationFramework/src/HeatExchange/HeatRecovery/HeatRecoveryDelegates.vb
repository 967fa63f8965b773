' Lookup callbacks that return equipment by name; the heating-equipment callback also takes the
' case flag, matching IHRModelToControllerTunnel.GetHeatingEquipment.
Imports GalviNor.Integration.Framework.BaseFramework.Model

Namespace HeatExchange.HeatRecovery
    Public Module HeatRecoveryDelegates
        Public Delegate Function GetHeatRecoveryStreamDelegate(ByVal Name As String) As BaseFramework.BaseEquipment
        Public Delegate Function GetHeatingEquipmentDelegate(ByVal Name As String, ByVal IsProposed As Boolean) As BaseFramework.BaseEquipment

    End Module
End Namespace
