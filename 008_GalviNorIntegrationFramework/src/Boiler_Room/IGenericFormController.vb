' Declares equipment commands that form controllers share, each naming its equipment. The two
' copies between the base and proposed sets take an isBulkCopying flag, so a caller can mark a
' copy as part of a bulk run.
Imports GalviNor.Integration.Framework.BaseFramework.Controller

Namespace Boiler_Room

Public Interface IGenericFormController
    Inherits IReportEquipmentsController, IMinimumUIFormController
    ''' <summary>
    ''' Receives only the old name; no new name is passed here.
    ''' </summary>
    Sub Rename(ByVal OldName As String)
    Sub Delete(ByVal Name As String)
    Sub Print(ByVal frmName As String)
    Sub PrintPDF(ByVal frmName As String)

    Function IsTabbedDocumentVisible(ByVal Name As String) As Boolean
    Sub CopyAsNewEquipment(ByVal EquipmentName As String)
    Sub CopyEquipmentBaseToProposed(ByVal EquipmentName As String, isBulkCopying As Boolean)
    Sub CopyEquipmentProposedToBase(ByVal EquipmentName As String, isBulkCopying As Boolean)
    Sub FormClosed(ByVal Name As String)
    Sub ShowEquipment(ByVal EquipmentName As String)
    Sub AddNewHeatRecoveryStream()

End Interface

End Namespace
