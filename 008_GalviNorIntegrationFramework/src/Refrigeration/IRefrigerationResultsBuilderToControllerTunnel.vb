' Lets the refrigeration results builder ask whether heat-recovery or potential results can be
' shown for a named equipment of a given type. Both functions default IsProposed to False.
Namespace Refrigeration
    Public Interface IRefrigerationResultsBuilderToControllerTunnel
        Inherits BaseFramework.Controller.IUtilityResultsBuilderToControllerTunnel

        Function CanShowHeatRecoveryResults(ByVal EquipmentName As String, ByVal EquipmentType As BaseFramework.BaseEquipmentType, Optional ByVal IsProposed As Boolean = False) As Boolean
        Function CanShowPotentialResults(ByVal EquipmentName As String, ByVal EquipmentType As BaseFramework.BaseEquipmentType, Optional ByVal IsProposed As Boolean = False) As Boolean

    End Interface
End Namespace
