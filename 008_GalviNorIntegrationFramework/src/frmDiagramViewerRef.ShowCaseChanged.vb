' Keeps the showBase flag and the two radio buttons in opposite states, then redraws whichever of
' the base and proposed equipment is loaded.
Imports GalviNor.Integration.Framework.BaseFramework.View

Partial Public Class frmDiagramViewerRef
    Inherits System.Windows.Forms.Form
    Implements IForm, IMultiLangualForm

    Private Sub ShowBaseRbChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbShowBase.CheckedChanged
        showBase = rbShowBase.Checked
        ' Setting the other button to a new value raises its CheckedChanged handler, so the
        ' refreshes below can run twice per click.
        rbShowProposed.Checked = Not showBase
        ' Either equipment object may still be Nothing, so each refresh is skipped until it
        ' exists.
        If mobjBaseEquip IsNot Nothing Then RefreshBaseEquipment()
        If mobjProposedEquip IsNot Nothing Then RefreshProposedEquipment()
    End Sub

    Private Sub ShowProposedRbChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbShowProposed.CheckedChanged
        ' This mirrors the base handler, with showBase derived from the proposed button's opposite
        ' state.
        showBase = Not rbShowProposed.Checked
        rbShowBase.Checked = showBase
        If mobjBaseEquip IsNot Nothing Then RefreshBaseEquipment()
        If mobjProposedEquip IsNot Nothing Then RefreshProposedEquipment()
    End Sub
End Class
