''' <summary>
''' Represent a base controller for base and proposed user control/dialog
''' </summary>
''' <remarks></remarks>
Namespace BaseFramework.Controller
    ''' <summary>
    ''' Represent a base controller for base and proposed user control/dialog
    ''' </summary>
    ''' <remarks></remarks>
    Public MustInherit Class ABaseProposedController
        Inherits AEquipmentsController
        Implements IUIToolbarController
        Implements IBaseProposedController

#Region "Constructors"
        ''' <summary>
        ''' Only passes the main controller up to AEquipmentsController, which keeps it for the
        ''' error log, report and form focus forwarding.
        ''' </summary>
        Protected Sub New(ByRef MainController As BaseMainController)
            MyBase.New(MainController)
        End Sub
#End Region

        ''' <summary>
        ''' Overloads the single-argument ContainEquipment with an IsProposed flag, so one name can
        ''' be looked up in either the base set or the proposed set.
        ''' </summary>
        Public Overloads MustOverride Function ContainEquipment(ByVal Name As String, ByVal IsProposed As Boolean) As Boolean Implements IBaseProposedController.ContainEquipment
        ''' <summary>
        ''' Create the toolbar of the controller and add it to the specified toolbar manager
        ''' </summary>
        ''' <param name="DisplayName"></param>
        ''' <param name="DisplaySeparator"></param>
        ''' <remarks></remarks>
        Public MustOverride Function CreateControllerToolBar(ByVal DisplayName As Boolean, ByVal DisplaySeparator As Boolean, Optional ByRef CurrentToolBar As CustomControl.Divelements.SandBar.ToolBar = Nothing) As CustomControl.Divelements.SandBar.ToolBar Implements IUIToolbarController.CreateControllerToolBar

        ''' <summary>
        ''' CopyBaseToProposed and CopyProposedToBase work on whole sets, and the CopyHeatRecovery
        ''' flag lets the caller say whether heat recovery data goes along; the per-equipment copies
        ''' below take a single name instead.
        ''' </summary>
        Public MustOverride Sub CopyBaseToProposed(ByVal CopyHeatRecovery As Boolean) Implements IBaseProposedController.CopyBaseToProposed
        Public MustOverride Sub CopyAsNewEquipment(ByVal EquipmentName As String) Implements IBaseProposedController.CopyAsNewEquipment
        Public MustOverride Sub CopyEquipmentBaseToProposed(ByVal EquipmentName As String, ByVal isBulkCopying As Boolean) Implements IBaseProposedController.CopyEquipmentBaseToProposed
        Public MustOverride Sub CopyEquipmentProposedToBase(ByVal EquipmentName As String, ByVal isBulkCopying As Boolean) Implements IBaseProposedController.CopyEquipmentProposedToBase
        Public MustOverride Sub CopyProposedToBase(ByVal CopyHeatRecovery As Boolean) Implements IBaseProposedController.CopyProposedToBase
        ''' <summary>
        ''' Overloads the single-name Delete so a caller can remove a name from the base set, the
        ''' proposed set, or both in one call.
        ''' </summary>
        Public Overloads MustOverride Sub Delete(ByVal Name As String, ByVal DeleteInBase As Boolean, ByVal DeleteInProposed As Boolean) Implements IBaseProposedController.Delete
        Public MustOverride Function GetEquipment(ByVal Name As String, ByVal IsProposed As Boolean) As BaseEquipment Implements IBaseProposedController.GetEquipment
        Public MustOverride Function IsValidName(ByVal Name As String, ByVal IsProposed As Boolean) As Boolean Implements IBaseProposedController.IsValidName
        ''' <summary>
        ''' CheckIfEqual defaults to True, so callers that leave it out get the subclass's
        ''' equality-check path.
        ''' </summary>
        Public MustOverride Sub UpdateEquipment(ByVal Equipment As BaseEquipment, ByVal IsProposed As Boolean, Optional ByVal CheckIfEqual As Boolean = True) Implements IBaseProposedController.UpdateEquipment


#Region "Public Methods"

        ''' <summary>
        ''' Reports a name as used whenever IsValidName returns False for that set, so any other
        ''' reason a subclass rejects a name also makes this return True; subclasses must keep the
        ''' two views consistent through IsValidName alone.
        ''' </summary>
        Public Function IsNameAlreadyUsed(ByVal Name As String, ByVal IsProposed As Boolean) As Boolean Implements IBaseProposedController.IsNameAlreadyUsed
            Return Not Me.IsValidName(Name, IsProposed)
        End Function

#End Region


    End Class
End Namespace
