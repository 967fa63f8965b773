' Extends the utility results tunnel with one query: whether heat-recovery results can be shown
' for named equipment, base by default.
Namespace Compression
Public Interface ICompressionResultsBuilderToControllerTunnel
    Inherits BaseFramework.Controller.IUtilityResultsBuilderToControllerTunnel

    Function CanShowHeatRecoveryResults(ByVal EquipmentName As String, ByVal EquipmentType As BaseFramework.BaseEquipmentType, Optional ByVal IsProposed As Boolean = False) As Boolean

End Interface
End Namespace
