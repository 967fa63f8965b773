' Handles the boiler room's equipment being deleted from, or copied between, the project's base
' and proposed rooms, and prints the form of an open equipment. A user delete starts in
' Delete(Name), which asks which sides to remove and passes the answer to Delete(Name, base,
' proposed). That method calls DeleteEquipment for each side, which routes by equipment type to
' the per-type delete routines, and then brings open tabs, the deaerator dialog, the error log and
' the equipment form into line. CopyEquipmentProposedToBase copies one item into the base room and
' rebinds its open form. All of these share mobjBoilerRoomProject, the name-keyed marrForms table,
' mboolShowingDeaeratorDialog and the IsClosing flag set around form closing.
Imports GalviNor.Util
Imports System.Drawing
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.NUCControllerModels
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util.Collections
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.Boiler_Room.Economizer_System
Imports GalviNor.Integration.Framework.Boiler_Room.WaterHeater_System
Imports GalviNor.Integration.Framework.Boiler_Room.Blowdown_System
Imports GalviNor.Integration.Framework.Boiler_Room.FlashCondenser_System

Namespace Boiler_Room
    ''' <summary>
    ''' BoilerRoomController class is the main controller class.
    ''' It's responsable of instantiation and calculation.
    ''' </summary>
    ''' <remarks>
    ''' Inherits the AUtilityController class.
    ''' </remarks>
    Partial Public Class BoilerRoomController
        Inherits AUtilityController


        Implements IHRToBoilerTunnel, IDeaeratorFormController, IEconomizerFormController, IBoilerFormController, IWaterheaterFormController, IFlashCondenserFormController

#Region "Delete Proposed/Base/Both"
        ''' <summary>
        ''' Delete the equipment from either Base, Proposed or Both.
        ''' </summary>
        ''' <param name="Name">Equipment Name to be deleted.</param>
        ''' <param name="DeleteInBase">If true, equipment will be remove from Base.</param>
        ''' <param name="DeleteInProposed">If true, equipment will be remove from Proposed.</param>
        ''' <remarks></remarks>
        Public Overrides Sub Delete(ByVal Name As String, ByVal DeleteInBase As Boolean, ByVal DeleteInProposed As Boolean)

            ' With neither flag set the call returns at once: no tree event, no log entries, and
            ' no form is touched.
            If Not (DeleteInBase) And Not (DeleteInProposed) Then
                Exit Sub
            End If

            'Delete in Base/Proposed
            If (DeleteInBase) Then
                ' A missing room only skips the equipment delete; the stream division for that
                ' side is still removed below.
                If Not (Me.mobjBoilerRoomProject.BaseBoilerroom Is Nothing) Then
                    DeleteEquipment(Name, False)
                End If

                ' The stream call follows the same side convention as DeleteEquipment: False for
                ' base here, True for proposed below.
                _MainController.RemoveDivisionFromAllStream(Name, False)
            End If
            If (DeleteInProposed) Then
                If Not (Me.mobjBoilerRoomProject.ProposedBoilerroom Is Nothing) Then
                    DeleteEquipment(Name, True)
                End If

                _MainController.RemoveDivisionFromAllStream(Name, True)
            End If

            ' The tree event is raised once the model has changed and before any form is closed or
            ' cleared.
            RaiseControllerTreeChanged()

            ' The tab is closed outright when both sides are deleted; the branches below decide
            ' whether a one-sided delete closes it or only clears that side. A closing form's
            ' controls validate and hand back the equipment just deleted: that is not taken.
            IsClosing = True
            If (DeleteInBase) And (DeleteInProposed) Then
                _MainController.CloseTabbedDocument(Name)
                If Me.mboolShowingDeaeratorDialog AndAlso Me.DeaeratorDialogForm IsNot Nothing Then
                    Me.DeaeratorDialogForm.Close()
                End If
            ElseIf (DeleteInBase) Then

                ' The base side is already gone at this point, so the name is checked against the
                ' proposed room only.
                If Me.Project.ProposedBoilerroom.IsValidName(Name) Then
                    _MainController.CloseTabbedDocument(Name)
                    If Me.mboolShowingDeaeratorDialog AndAlso Me.DeaeratorDialogForm IsNot Nothing Then
                        Me.DeaeratorDialogForm.Close()
                    End If

                ElseIf Me.mboolShowingDeaeratorDialog Then
                    ' Only the base half of the open deaerator dialog is cleared and redrawn; its
                    ' proposed half stays as it is.
                    Me.DeaeratorDialogForm.Base = Nothing
                    Me.DeaeratorDialogForm.RefreshBase()
                End If
            ElseIf DeleteInProposed Then
                If Me.Project.BaseBoilerroom.IsValidName(Name) Then
                    _MainController.CloseTabbedDocument(Name)
                    If Me.mboolShowingDeaeratorDialog AndAlso Me.DeaeratorDialogForm IsNot Nothing Then
                        Me.DeaeratorDialogForm.Close()
                    End If

                ElseIf Me.mboolShowingDeaeratorDialog Then
                    ' Only the proposed half of the dialog is cleared, the mirror of the base
                    ' branch above.
                    Me.DeaeratorDialogForm.Proposed = Nothing
                    Me.DeaeratorDialogForm.RefreshProposed()
                End If
            End If
            IsClosing = False

            ' Each side that was deleted gets a one-item stack pushed to AddErrorLog. The item's
            ' name is the equipment name with the localized base or proposed suffix, its text is
            ' empty, its index is -1 and its type is NONE. RemoveEquipmentFromErrorLog builds
            ' exactly the same item.
            If DeleteInBase Then
                Dim e As New Stack(Of BaseFramework.ValidationItem)
                e.Push(New BaseFramework.ValidationItem(Name & ResourcesUtil.GetString(BoilerRoomController.STR_BASE_SMALL), "", -1, BaseEquipmentType.NONE))
                _MainController.AddErrorLog(e)
            End If
            If DeleteInProposed Then
                Dim e As New Stack(Of BaseFramework.ValidationItem)
                e.Push(New BaseFramework.ValidationItem(Name & ResourcesUtil.GetString(BoilerRoomController.STR_PROPOSED_SMALL), "", -1, BaseEquipmentType.NONE))
                _MainController.AddErrorLog(e)
            End If


            'Setting Equipmentform.Base/Proposed to nothing
            Dim frm As Equipmentform = CType(Me.marrForms(Name), Equipmentform)
            ' The form is looked up by equipment name in marrForms, and only its BoilerForm is
            ' updated.
            If Not frm.Equals(Nothing) Then
                If frm.BoilerForm IsNot Nothing Then
                    ' The shared BoilerForm is cast to the concrete form class for its equipment
                    ' type, so that the side that was deleted can be set to Nothing. Example:
                    ' deleting only the proposed side of a deaerator sets frmDeaerator.Proposed to
                    ' Nothing and keeps Base. Any type not listed here skips the clearing but is
                    ' still revalidated below.
                    Select Case frm.EquipmentType
                        Case BaseEquipmentType.BOILER
                            If DeleteInBase Then CType(frm.BoilerForm, frmBoiler).Base = Nothing
                            If DeleteInProposed Then CType(frm.BoilerForm, frmBoiler).Proposed = Nothing
                        Case BaseEquipmentType.DEAERATOR
                            If DeleteInBase Then CType(frm.BoilerForm, frmDeaerator).Base = Nothing
                            If DeleteInProposed Then CType(frm.BoilerForm, frmDeaerator).Proposed = Nothing
                        Case BaseEquipmentType.ECONOMIZER
                            If DeleteInBase Then CType(frm.BoilerForm, frmEconomizer).Base = Nothing
                            If DeleteInProposed Then CType(frm.BoilerForm, frmEconomizer).Proposed = Nothing
                        Case BaseEquipmentType.BLOWDOWN
                            If DeleteInBase Then CType(frm.BoilerForm, frmBlowdown).Base = Nothing
                            If DeleteInProposed Then CType(frm.BoilerForm, frmBlowdown).Proposed = Nothing
                        Case BaseEquipmentType.FLASHCONDENSER
                            If DeleteInBase Then CType(frm.BoilerForm, frmFlashCondenser).Base = Nothing
                            If DeleteInProposed Then CType(frm.BoilerForm, frmFlashCondenser).Proposed = Nothing
                        Case BaseEquipmentType.WATERHEATER
                            If DeleteInBase Then CType(frm.BoilerForm, frmWaterHeater).Base = Nothing
                            If DeleteInProposed Then CType(frm.BoilerForm, frmWaterHeater).Proposed = Nothing
                    End Select
                    ' Revalidation runs after the sides are cleared, so the form sees the
                    ' equipment as missing.
                    frm.BoilerForm.ValidateForm(Nothing)

                End If
            End If
        End Sub

        ''' <summary>
        ''' Delete the equipment from Base and/or Proposed room, as chosen by the user.
        ''' </summary>
        ''' <param name="Name">Equipment name to be deleted.</param>
        ''' <remarks></remarks>
        Public Overrides Sub Delete(ByVal Name As String) Implements Boiler_Room.IGenericFormController.Delete


            ' The prompt is shown only when a form for the name is open or the deaerator dialog is
            ' showing; otherwise the call does nothing.
            If Me.marrForms.ContainsKey(Name) Or Me.mboolShowingDeaeratorDialog Then
                Dim ModeMessageBoxResult As StructModeMessageBox
                Dim IsNotInBaseNorProposed As Boolean = False
                ' The flag is True only when neither room holds the name. It is passed to
                ' ModeMessageBox as its third argument, while DeleteAll always passes False there.
                If Not Me.mobjBoilerRoomProject.BaseBoilerroom.IsValidName(Name) And Not Me.mobjBoilerRoomProject.ProposedBoilerroom.IsValidName(Name) Then
                    IsNotInBaseNorProposed = True
                End If
                ModeMessageBoxResult = ModeMessageBox.Show(ResourcesUtil.GetString(BoilerRoomController.STR_MESS_BOX_DELETE) & Name, _
                                                       ResourcesUtil.GetString(BoilerRoomController.STR_MESS_BOX_DELETE_TITLE), _
                                                       IsNotInBaseNorProposed, _MainController.ColorTheme)

                ' Only No cancels. Any other result goes ahead with whatever IsBase and IsProposed
                ' the box returned, and if both are False the overload exits at once.
                If ModeMessageBoxResult.Result = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If

                Me.Delete(Name, ModeMessageBoxResult.IsBase, ModeMessageBoxResult.IsProposed) 'Call Delete in controller with the input name.
            End If
        End Sub

#End Region

#Region "Equipment Changed"


#End Region

#Region "Load"

#End Region

#Region "Copy Base to Proposed"

#End Region

#Region "Copy Room Base to Proposed"
        ''' <summary>
        ''' Copy the BoilerRoom Base to the Proposed.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub CopyRoomBaseToProposed()
            ' The user must confirm before the whole base room is copied. The texts are resource
            ' strings looked up by id.
            Dim res As DialogResult = MessageBox.Show(ResourcesUtil.GetString(586) & vbCr & vbCr & _
                                                      ResourcesUtil.GetString(580), _
                                                      ResourcesUtil.GetString(583), _
                                                      MessageBoxButtons.YesNo, _
                                                      MessageBoxIcon.Exclamation)
            ' With Yes and No as the only buttons, every answer but No reaches the copy.
            If res = DialogResult.No Then Exit Sub

            ' The copy itself is done by CopyBaseToProposed, which is called with True.
            CopyBaseToProposed(True)
        End Sub

#End Region

#Region "Copy to Proposed/Base one equipment"

        ''' <summary>
        ''' Copy a single equipment from Proposed to Base.
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub CopyEquipmentProposedToBase(ByVal EquipmentName As String, ByVal isBulkCopying As Boolean) Implements IGenericFormController.CopyEquipmentProposedToBase
            ' Both the type and the source index come from the proposed room. The base index is
            ' looked up again after the copy, because the two lists can order items differently.
            Dim typ As BaseEquipmentType = mobjBoilerRoomProject.ProposedBoilerroom.FindEquipmentType(EquipmentName)
            Dim IndexInList As Integer = -1

            Select Case typ

                Case BaseFramework.BaseEquipmentType.BOILER
                    ' For each type, an item of the same name already in the base room is replaced
                    ' in place, which keeps its position; otherwise the copy is appended to the
                    ' end of the base list.
                    IndexInList = Me.mobjBoilerRoomProject.ProposedBoilerroom.Boilers.IndexOf(EquipmentName)
                    If mobjBoilerRoomProject.BaseBoilerroom.Boilers.Contains(EquipmentName) Then
                        ' The copy is built with the copy constructor and True. Only in this
                        ' replace branch is the special-case production reset and IsSpecialCase
                        ' cleared before the copy is stored.
                        Dim tmp = New Boiler(mobjBoilerRoomProject.ProposedBoilerroom.Boilers(IndexInList), True)
                        tmp.ResetSpecialCaseBoilerProduction()
                        tmp.IsSpecialCase = False
                        mobjBoilerRoomProject.BaseBoilerroom.Boilers.Replace(EquipmentName, tmp)
                        ' The heat recovery stream is named by resource string 906 followed by the
                        ' equipment name. It is fetched with True, and a new HeatRecoveryStream
                        ' built from it is sent to UpdateHeatRecoveryStream with False.
                        Dim hr = _MainController.GetHeatRecoveryStream(ResourcesUtil.GetString(906) & EquipmentName, True)
                        If Not hr Is Nothing Then
                            hr = New HeatRecoveryStream(hr)
                            Me.UpdateHeatRecoveryStream(hr, False)
                        End If
                    Else
                        mobjBoilerRoomProject.BaseBoilerroom.Boilers.Add(New Boiler(mobjBoilerRoomProject.ProposedBoilerroom.Boilers(IndexInList), True))
                        Dim hr = _MainController.GetHeatRecoveryStream(ResourcesUtil.GetString(906) & EquipmentName, True)
                        If Not hr Is Nothing Then
                            hr = New HeatRecoveryStream(hr)
                            Me.UpdateHeatRecoveryStream(hr, False)
                        End If
                    End If

                    'Update form if there is one.
                    If Me.marrForms.ContainsKey(EquipmentName) Then

                        Dim frm As Equipmentform = CType(Me.marrForms(EquipmentName), Equipmentform)
                        Dim boilerform As frmBoiler = CType(frm.BoilerForm, frmBoiler)
                        ' BaseRoomIndex is recomputed from the base list and set before Base,
                        ' which is read at that index. Example: the boiler is at proposed index 2
                        ' and the base list holds one boiler with a different name. Add puts the
                        ' copy at index 1, so 1 is what the form must use, not 2.
                        boilerform.BaseRoomIndex = mobjBoilerRoomProject.BaseBoilerroom.Boilers.IndexOf(EquipmentName)
                        boilerform.Base = mobjBoilerRoomProject.BaseBoilerroom.Boilers(boilerform.BaseRoomIndex)
                        boilerform.RefreshBase()
                    End If
                    ' BoilerListChanged runs whether or not a form is open, so other listeners see
                    ' the new base boiler.
                    Me.BoilerListChanged(False, "")

                Case BaseFramework.BaseEquipmentType.BLOWDOWN
                    IndexInList = Me.mobjBoilerRoomProject.ProposedBoilerroom.Blowdowns.IndexOf(EquipmentName)
                    If mobjBoilerRoomProject.BaseBoilerroom.Blowdowns.Contains(EquipmentName) Then
                        mobjBoilerRoomProject.BaseBoilerroom.Blowdowns.Replace(EquipmentName, New Blowdown(mobjBoilerRoomProject.ProposedBoilerroom.Blowdowns(IndexInList), True))
                    Else
                        mobjBoilerRoomProject.BaseBoilerroom.Blowdowns.Add(New Blowdown(mobjBoilerRoomProject.ProposedBoilerroom.Blowdowns(IndexInList), True))
                    End If

                    'Update if there is a form
                    If Me.marrForms.ContainsKey(EquipmentName) Then
                        Dim frm As Equipmentform = CType(Me.marrForms(EquipmentName), Equipmentform)
                        Dim blowdownform As frmBlowdown = CType(frm.BoilerForm, frmBlowdown)
                        ' The form's base deaerator names are refreshed before binding, so the
                        ' copied blowdown's choices match the base room.
                        blowdownform.BaseDeaeratorNames = mobjBoilerRoomProject.BaseBoilerroom.Deaerators.NameList
                        blowdownform.BaseRoomIndex = mobjBoilerRoomProject.BaseBoilerroom.Blowdowns.IndexOf(EquipmentName)
                        blowdownform.Base = mobjBoilerRoomProject.BaseBoilerroom.Blowdowns(blowdownform.BaseRoomIndex)
                        blowdownform.RefreshBase()
                    End If

                Case BaseFramework.BaseEquipmentType.DEAERATOR
                    IndexInList = Me.mobjBoilerRoomProject.ProposedBoilerroom.Deaerators.IndexOf(EquipmentName)
                    If mobjBoilerRoomProject.BaseBoilerroom.Deaerators.Contains(EquipmentName) Then
                        mobjBoilerRoomProject.BaseBoilerroom.Deaerators.Replace(EquipmentName, New Deaerator(mobjBoilerRoomProject.ProposedBoilerroom.Deaerators(IndexInList), True))
                    Else
                        mobjBoilerRoomProject.BaseBoilerroom.Deaerators.Add(New Deaerator(mobjBoilerRoomProject.ProposedBoilerroom.Deaerators(IndexInList), True))
                    End If

                    If Me.marrForms.ContainsKey(EquipmentName) Then
                        Dim frm As Equipmentform = CType(Me.marrForms(EquipmentName), Equipmentform)
                        Dim deareatorform As frmDeaerator = CType(frm.BoilerForm, frmDeaerator)
                        deareatorform.BaseRoomIndex = mobjBoilerRoomProject.BaseBoilerroom.Deaerators.IndexOf(EquipmentName)
                        deareatorform.Base = mobjBoilerRoomProject.BaseBoilerroom.Deaerators(deareatorform.BaseRoomIndex)
                        'update the form MakeupWaterAdder
                        DeaeratorBoilerListChange(False)
                        deareatorform.RefreshBase()
                        ' The base room cache is reset before the feed-water stream is updated, so
                        ' the update works from current values.
                        mobjBoilerRoomProject.BaseBoilerroom.ResetAllCache()

                        Dim NameFeedWater As String = deareatorform.Base.FeedWaterName
                        ' An empty feed-water name, or no stream of that name, skips the update,
                        ' but the form is still refreshed a second time.
                        If Not NameFeedWater = "" Then
                            Dim HR As HeatRecoveryStream = _MainController.GetHeatRecoveryStream(NameFeedWater, False)
                            If Not HR Is Nothing Then
                                Me.UpdateHeatRecoveryStream(HR, False)
                            End If
                        End If
                        ' This second refresh shows whatever the stream update changed in the base
                        ' deaerator.
                        deareatorform.RefreshBase()

                    End If
                    ' This runs even when no form is open, so other users of the deaerator list
                    ' see the new item.
                    Me.DeaeratorListChanged(False)
                Case BaseFramework.BaseEquipmentType.ECONOMIZER
                    IndexInList = Me.mobjBoilerRoomProject.ProposedBoilerroom.Economizers.IndexOf(EquipmentName)
                    If mobjBoilerRoomProject.BaseBoilerroom.Economizers.Contains(EquipmentName) Then

                        ' Economizers are copied with Clone, not with a copy constructor as the
                        ' other types are.
                        mobjBoilerRoomProject.BaseBoilerroom.Economizers.Replace(EquipmentName, mobjBoilerRoomProject.ProposedBoilerroom.Economizers(IndexInList).Clone())
                    Else
                        mobjBoilerRoomProject.BaseBoilerroom.Economizers.Add(mobjBoilerRoomProject.ProposedBoilerroom.Economizers(IndexInList).Clone())
                    End If

                    'Update if there is a form
                    If Me.marrForms.ContainsKey(EquipmentName) Then
                        Dim frm As Equipmentform = CType(Me.marrForms(EquipmentName), Equipmentform)
                        Dim economizerform As frmEconomizer = CType(frm.BoilerForm, frmEconomizer)
                        economizerform.BaseRoomIndex = mobjBoilerRoomProject.BaseBoilerroom.Economizers.IndexOf(EquipmentName)
                        economizerform.Base = mobjBoilerRoomProject.BaseBoilerroom.Economizers(economizerform.BaseRoomIndex)

                        ' The economizer list for the form is built for the base side (False)
                        ' before the refresh.
                        UpdateEconomizerList(economizerform, False)
                        economizerform.RefreshBase()


                    End If

                ' A feed-water item copies nothing. VB cases do not fall through, so control goes
                ' straight to the shared refresh after the Select.
                Case BaseFramework.BaseEquipmentType.FEEDWATER
                Case BaseFramework.BaseEquipmentType.FLASHCONDENSER
                    IndexInList = Me.mobjBoilerRoomProject.ProposedBoilerroom.FlashCondensers.IndexOf(EquipmentName)
                    If Me.mobjBoilerRoomProject.BaseBoilerroom.FlashCondensers.Contains(EquipmentName) Then
                        Me.mobjBoilerRoomProject.BaseBoilerroom.FlashCondensers.Replace(EquipmentName, New FlashCondenser(mobjBoilerRoomProject.ProposedBoilerroom.FlashCondensers(IndexInList), True))
                    Else
                        mobjBoilerRoomProject.BaseBoilerroom.FlashCondensers.Add(New FlashCondenser(mobjBoilerRoomProject.ProposedBoilerroom.FlashCondensers(IndexInList), True))
                    End If

                    'Update if there is a form
                    If Me.marrForms.ContainsKey(EquipmentName) Then
                        Dim frm As Equipmentform = CType(Me.marrForms(EquipmentName), Equipmentform)
                        Dim flashcondenserface As frmFlashCondenser = CType(frm.BoilerForm, frmFlashCondenser)
                        flashcondenserface.BaseRoomIndex = mobjBoilerRoomProject.BaseBoilerroom.FlashCondensers.IndexOf(EquipmentName)
                        flashcondenserface.Base = mobjBoilerRoomProject.BaseBoilerroom.FlashCondensers(flashcondenserface.BaseRoomIndex)
                        ' If the base room has a deaerator of the name the copy refers to, the
                        ' base side is validated. Otherwise that name is cleared, so the copy does
                        ' not point at a deaerator the base room lacks.
                        flashcondenserface.BaseDeaeratorNames = Me.GenerateDeaeratorNameList(False)
                        If flashcondenserface.BaseDeaeratorNames.Contains(flashcondenserface.Base.DeaeratorName) Then
                            flashcondenserface.ValidateBase(Nothing)
                        Else
                            flashcondenserface.Base.DeaeratorName = ""
                        End If
                        flashcondenserface.RefreshBase()
                    End If


                Case BaseFramework.BaseEquipmentType.WATERHEATER
                    IndexInList = Me.mobjBoilerRoomProject.ProposedBoilerroom.WaterHeaters.IndexOf(EquipmentName)
                    If Me.mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters.Contains(EquipmentName) Then
                        ' Water heaters use a one-argument constructor, without the True passed
                        ' for the other types.
                        Me.mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters.Replace(EquipmentName, New WaterHeater(Me.mobjBoilerRoomProject.ProposedBoilerroom.WaterHeaters(IndexInList)))
                    Else
                        Me.mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters.Add(New WaterHeater(Me.mobjBoilerRoomProject.ProposedBoilerroom.WaterHeaters(IndexInList)))
                    End If
                    'Update if there is a form
                    If Me.marrForms.ContainsKey(EquipmentName) Then
                        Dim frm As Equipmentform = CType(Me.marrForms(EquipmentName), Equipmentform)
                        Dim waterheaterface As frmWaterHeater = CType(frm.BoilerForm, frmWaterHeater)
                        waterheaterface.BaseRoomIndex = mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters.IndexOf(EquipmentName)
                        waterheaterface.Base = mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters(waterheaterface.BaseRoomIndex)
                        ' The base room's calculation is reset only when a form is open, before
                        ' that form is refreshed.
                        Me.mobjBoilerRoomProject.BaseBoilerroom.ResetCalcul()
                        waterheaterface.RefreshBase()
                    End If

            End Select

            ' These steps run for every type, including FEEDWATER and types with no case. Forms
            ' are refreshed, the base cache is reset, names are updated, and the tree, the results
            ' summary and the heat recovery streams (called with an empty name) are brought up to
            ' date.
            Me.RefreshAllForms(False)
            Me.mobjBoilerRoomProject.BaseBoilerroom.ResetAllCache()
            Me.mobjBoilerRoomProject.BaseBoilerroom.UpdateNames()

            Me.RaiseControllerTreeChanged()
            Me.RefreshResultsSummary()
            Me._MainController.UpdateHeatRecoveryStream("", False)
        End Sub


#End Region


#Region "Copy Room to Base/Proposed"

        ''' <summary>
        ''' Copy the BoilerRoom Proposed to the Base.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub CopyRoomProposedToBase()
            ' This mirrors CopyRoomBaseToProposed but goes the other way, with its own resource
            ' strings.
            Dim res As DialogResult = MessageBox.Show(ResourcesUtil.GetString(592) & vbCr & vbCr & ResourcesUtil.GetString(580), _
                                                      ResourcesUtil.GetString(589), _
                                                      MessageBoxButtons.YesNo, _
                                                      MessageBoxIcon.Exclamation)

            If res = DialogResult.No Then Exit Sub

            ' The copy itself is done by CopyProposedToBase, called with True; No cancels it.
            CopyProposedToBase(True)
        End Sub

#End Region

#Region "Results Generation"

#End Region

#Region "Printing"

        ''' <summary>
        ''' Printing
        ''' </summary>
        ''' <param name="frmName"></param>
        ''' <remarks></remarks>
        Public Sub Print(ByVal frmName As String) Implements Boiler_Room.IGenericFormController.Print
            ' Printing needs an open form of that name. An unknown name returns quietly, with no
            ' error.
            If Me.marrForms.ContainsKey(frmName) Then
                Dim frm As Equipmentform = CType(Me.marrForms(frmName), Equipmentform)
                frm.BoilerForm.PrintReport()
            End If
        End Sub

        ''' <summary>
        ''' PDF report generation
        ''' </summary>
        ''' <param name="frmName"></param>
        ''' <remarks></remarks>
        Public Sub PrintPDF(ByVal frmName As String) Implements Boiler_Room.IGenericFormController.PrintPDF
            ' Like Print, this does nothing when no form is open for the name.
            If Me.marrForms.ContainsKey(frmName) Then
                Dim frm As Equipmentform = CType(Me.marrForms(frmName), Equipmentform)
                frm.BoilerForm.ShowPdfReport()
            End If
        End Sub
#End Region


#Region "Clean/Delete Base/Proposed"

        ''' <summary>
        ''' Remove the equipment from the error report if it's gone.
        ''' </summary>
        ''' <param name="Name">Name of the equipment</param>
        ''' <param name="IsProposed">is equipment in proposed or base</param>
        ''' <remarks></remarks>
        Public Sub RemoveEquipmentFromErrorLog(ByVal Name As String, ByVal IsProposed As Boolean)


            ' The entry name ends in the base or proposed suffix, so the two sides of one
            ' equipment are logged separately.
            If IsProposed = False Then
                Dim e As New Stack(Of BaseFramework.ValidationItem)
                e.Push(New BaseFramework.ValidationItem(Name & ResourcesUtil.GetString(BoilerRoomController.STR_BASE_SMALL), "", -1, BaseEquipmentType.NONE))
                _MainController.AddErrorLog(e)
            Else
                Dim e As New Stack(Of BaseFramework.ValidationItem)
                e.Push(New BaseFramework.ValidationItem(Name & ResourcesUtil.GetString(BoilerRoomController.STR_PROPOSED_SMALL), "", -1, BaseEquipmentType.NONE))
                _MainController.AddErrorLog(e)
            End If
        End Sub

        ''' <summary>
        ''' Remove the equipment from either Proposed or Base.
        ''' (remove from list and refresh form)
        ''' </summary>
        ''' <param name="Name">Name of the equipment</param>
        ''' <param name="IsProposed">is equipment in proposed or base</param>
        ''' <remarks></remarks>
        Public Sub DeleteEquipment(ByVal Name As String, ByVal IsProposed As Boolean)
            ' Room picks the proposed room when IsProposed is True and the base room when it is
            ' False.
            Dim BoilerRoomSys As Boilerroom_System.Boilerroom = mobjBoilerRoomProject.Room(IsProposed)

            ' A missing room returns before the error-log cleanup, the tree event and the
            ' boiler-room check below.
            If BoilerRoomSys Is Nothing Then Exit Sub

            ' The type comes from the chosen room, so a name found only in the other room gives a
            ' type for which no case runs.
            Dim type As BaseEquipmentType = BoilerRoomSys.FindEquipmentType(Name)

            Select Case type
                ' A blowdown calls only its delete routine; every other handled type also writes
                ' the log entry built by RemoveEquipmentFromErrorLog.
                Case BaseFramework.BaseEquipmentType.BLOWDOWN
                    BlowdownDelete(Name, IsProposed)
                Case BaseFramework.BaseEquipmentType.BOILER
                    BoilerDelete(Name, IsProposed)
                    RemoveEquipmentFromErrorLog(Name, IsProposed)
                Case BaseFramework.BaseEquipmentType.DEAERATOR
                    DeaeratorDelete(Name, IsProposed)
                    RemoveEquipmentFromErrorLog(Name, IsProposed)
                Case BaseFramework.BaseEquipmentType.ECONOMIZER
                    EconomizerDelete(Name, IsProposed)
                    RemoveEquipmentFromErrorLog(Name, IsProposed)
                Case BaseFramework.BaseEquipmentType.FLASHCONDENSER
                    FlashCondenserDelete(Name, IsProposed)
                    RemoveEquipmentFromErrorLog(Name, IsProposed)
                Case BaseFramework.BaseEquipmentType.WATERHEATER
                    WaterheaterDelete(Name, IsProposed)
                    RemoveEquipmentFromErrorLog(Name, IsProposed)
                Case Else
            End Select

            ' The log is cleaned by equipment type only when the name was found, so an unknown
            ' name leaves the log untouched.
            If Not (type = BaseEquipmentType.NONE) Then
                _MainController.CleanUpErrorLog(type)
            End If

            RaiseControllerTreeChanged()

            ' When the last boiler is gone, the main controller refreshes which equipment is
            ' disabled, passing BOILERROOM.
            If (ContainNoBoiler()) Then
                _MainController.RefreshDisabledEquipment(BaseFramework.BaseEquipmentType.BOILERROOM)
            End If

        End Sub

#End Region

#Region "Delete  Collection"

        ''' <summary>
        ''' Delete all equipment from both Base and proposed.
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub DeleteAll()
            ' Unlike Delete(Name), where only No cancels, here any result other than Yes cancels.
            ' The third argument is always False.
            If Not (ModeMessageBox.Show(ResourcesUtil.GetString(BoilerRoomController.STR_MESS_BOX_DELETE_BOILER_ROOM), _
                                                   ResourcesUtil.GetString(BoilerRoomController.STR_MESS_BOX_DELETE_TITLE), _
                                                   False, _MainController.ColorTheme).Result = DialogResult.Yes) Then Exit Sub

            ' Every collection delete runs against the existing project before it is replaced by
            ' an empty one. False is passed here, while DeleteCollection passes True.
            ' The forms of the deleted equipment close without handing it back.
            IsClosing = True
            ' Each collection is deleted in turn: boilers first, water heaters last.
            Me.DeleteBoilers(False)
            Me.DeleteDeaeartors(False)
            Me.DeleteBlowdowns(False)
            Me.DeleteEconomizers(False)
            Me.DeleteFlashCondensers(False)
            Me.DeleteWaterheaters(False)

            ' A new, empty project replaces the current one, so both rooms start empty after this.
            mobjBoilerRoomProject = New BoilerroomProject

            ' The tabs are closed while IsClosing is still True and are reset only after they
            ' close.
            Me._MainController.CloseAllTabbedDocument()
            IsClosing = False


            ' Cleaning with type NONE happens after all the deletes and the reset, and it is the
            ' only log cleanup in this method.
            Me._MainController.CleanUpErrorLog(BaseEquipmentType.NONE)

        End Sub

        ''' <summary>
        ''' Delete entire collection such as boilers, blowdowns...
        ''' They all have the same behaviour.
        ''' </summary>
        ''' <param name="CollectionType">Type of collection</param>
        ''' <remarks></remarks>
        Public Overrides Sub DeleteCollection(ByVal CollectionType As GalviNor.Integration.Framework.BaseFramework.BaseEquipmentType)
            ' Only these five types are handled; any other value, water heaters included, returns
            ' without deleting anything.
            ' The forms of the deleted equipment close without handing it back.
            IsClosing = True
            Select Case CollectionType
                Case BaseEquipmentType.BOILER

                    ' A collection delete is called with True here, where DeleteAll passes False
                    ' to the same routine.
                    Me.DeleteBoilers(True)

                Case BaseEquipmentType.DEAERATOR

                    Me.DeleteDeaeartors(True)

                Case BaseEquipmentType.BLOWDOWN

                    Me.DeleteBlowdowns(True)

                Case BaseEquipmentType.ECONOMIZER

                    Me.DeleteEconomizers(True)

                Case BaseEquipmentType.FLASHCONDENSER

                    Me.DeleteFlashCondensers(True)

            End Select
            IsClosing = False
        End Sub
#End Region


    End Class

End Namespace
