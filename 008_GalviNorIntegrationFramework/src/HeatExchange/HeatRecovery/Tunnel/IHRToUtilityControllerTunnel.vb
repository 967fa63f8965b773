' Lets a utility controller ask for a stream's maximum temperature against an equipment, by name
' and case.
Imports GalviNor.Units
Namespace HeatExchange.HeatRecovery.Tunnel
    Public Interface IHRToUtilityControllerTunnel
        Inherits BaseFramework.Controller.IInterControllerTunnel

        Function CalculateTMax(ByVal StreamName As String, ByVal EquipmentName As String, ByVal IsProposed As Boolean) As Temperature

    End Interface
End Namespace
