Namespace HeatExchange.HeatRecovery.Tunnel
    ''' <summary>
    ''' Base for the boiler and furnace tunnels, so their hash code comes from here.
    ''' </summary>
    Public Interface IUtilityControllerToHRTunnel
        Inherits BaseFramework.Controller.IInterControllerTunnel

        'Used in tunnel to generate new feedwater streams lists. When the Hashcode changes, the list is cleared and regenerated
        Function GetHeatRecoveryModelHashCode(ByVal IsProposed As Boolean) As Integer

        ''' <summary>
        ''' The utility modules reach the heat-recovery streams by name and case: update, show,
        ''' delete, look up, validate.
        ''' </summary>
        Sub UpdateHeatRecoveryStream(ByVal Stream As BaseFramework.BaseEquipment, ByVal IsProposed As Boolean, Optional ByVal CheckIfEqual As Boolean = True)
        Sub ShowHeatRecoveryStream(ByVal Name As String)
        Sub DeleteStream(ByVal Name As String, ByVal DeleteInBase As Boolean, ByVal DeleteInProposed As Boolean)
        Function ContainHeatRecoveryStream(ByVal Name As String, ByVal IsProposed As Boolean) As Boolean
        Function ValidateAllHeatRecoveryStream(Optional ByVal ErrorStack As Stack(Of BaseFramework.ValidationItem) = Nothing) As Stack(Of BaseFramework.ValidationItem)

    End Interface
End Namespace
