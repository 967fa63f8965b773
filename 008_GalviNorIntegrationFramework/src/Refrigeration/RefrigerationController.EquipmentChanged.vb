' Reacts to a compressor change in the base or proposed model by working on clones of the
' same-named compressor from both models, and passes the proposed clone to UpdateEquipment when
' the base copy was removed or the proposed one changed with no base copy.
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Util

Namespace Refrigeration
    Partial Public Class RefrigerationController
        Inherits AComplexUtilityController
        Implements IRefrigerationResultsBuilderToControllerTunnel


        Private Sub OnEquipmentChanged(ByVal sender As Object, ByVal e As EquipmentChangedEventArgs)
            If e Is Nothing Then Return
            Dim _proposedPtr As Compressor = Nothing
            If Not mobjModelProposed Is Nothing Then _proposedPtr = TryCast(mobjModelProposed.Equipments.Find(e.EquipmentName), Compressor)
            ' Only compressors found by name in the proposed model go on; anything else returns
            ' here.
            If _proposedPtr Is Nothing Then Return
            Dim _basePtr As Compressor = Nothing
            If Not mobjModelBase Is Nothing Then _basePtr = TryCast(mobjModelBase.Equipments.Find(e.EquipmentName), Compressor)

            'clone to prevent event firing
            _proposedPtr = CType(_proposedPtr.Clone, Compressor)
            If Not _basePtr Is Nothing Then _basePtr = CType(_basePtr.Clone, Compressor)

            ' Sender tells which model raised the change.
            If Not mobjModelBase Is Nothing AndAlso mobjModelBase.Equals(sender) AndAlso e.Change = EquipmentChanged.Removed Then
                _proposedPtr.IsCalculBasedOnBaseCase = False
                UpdateEquipment(_proposedPtr, True, True)
            ElseIf mobjModelProposed.Equals(sender) AndAlso e.Change = EquipmentChanged.Updated AndAlso _basePtr Is Nothing Then
                _proposedPtr.IsCalculBasedOnBaseCase = False
                UpdateEquipment(_proposedPtr, True, True)
            End If

        End Sub

    End Class
End Namespace
