' Connects the compressor form to the refrigeration controller's diagram and keeps its display in
' step with renames and with changes to the base or proposed equipment.
Namespace Refrigeration
Partial Class frmCompressor
    Inherits BaseFramework.View.AEquipmentForm
    Implements IRefrigerationForm

    Private Sub ShowDiagram()
        ' CType fails if either model is not a RefrigerationModel.
        mobjRefrigerationController.ShowDiagram(Me, _
                                                CType(mobjModelBase, RefrigerationModel), _
                                                CType(mobjModelProposed, RefrigerationModel), _
                                                mobjBaseEquip, _
                                                mobjProposedEquip)
    End Sub

    Protected Overrides Sub Rename(sender As Object, e As EventArgs)
        ' The flag stays set only while the base rename runs, and the form is refreshed after it
        ' is cleared.
        mboolIsRenaming = True
        MyBase.Rename(sender, e)
        mboolIsRenaming = False
        RefreshForm()
    End Sub

    ''' <summary>
    ''' Refreshes only the base side.
    ''' </summary>
    Private Sub OnBaseEquipmentChanged(sender As Object, e As BaseFramework.Model.EquipmentChangedEventArgs)
        Me.RefreshBaseEquipment()
    End Sub

    Private Sub OnProposedEquipmentChanged(sender As Object, e As BaseFramework.Model.EquipmentChangedEventArgs)
        Me.RefreshProposedEquipment()
    End Sub

End Class
End Namespace
