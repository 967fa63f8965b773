' Synchronizes thermal equipment between the base and proposed models and builds this controller's
' toolbar and toolbox. The whole-room copies rebuild one model's room from the other. They then
' walk every open equipment form, re-resolving its index and object in the rebuilt room and
' closing forms whose other side has no equipment. Economizer forms also get their furnace and
' economizer lists refreshed. When requested, heat recovery streams named by the source room are
' handed to the main controller for copying. The single-equipment copies replace one named
' equipment in the target model and rebind its open form; the toolbar and toolbox enable their
' economizer and result summary entries only when the room holds thermal equipment.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.ThermalEquipment.ThermalEquipment_Room
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl.Divelements.SandBar
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.Boiler_Room
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.AirHeater_Room

Namespace ThermalEquipment

    Partial Public Class ThermalEquipmentController
        Inherits AComplexUtilityController
        Implements IHRToFurnaceTunnel


#Region "Resources sting constantes"

#End Region

#Region "Compare,Copy handling"
        ''' <summary>
        ''' Copy the room, equipments and heat recovery stream from the base model to proposed model.
        ''' </summary>
        ''' <remarks>
        ''' Note that equipment all key to reference other model object
        '''  should be copy imediatly to be sure to point on the right object in the proposed model
        ''' </remarks>
        Public Overrides Sub CopyBaseToProposed(ByVal CopyHeatRecovery As Boolean)
            'Copy of the room in both context
            mobjModelProposed.Room = New ThermalEquipmentRoom(CType(mobjModelBase.Room, ThermalEquipmentRoom))


            'Copy of the other equipment
            For Each lobjForm As Equipmentform In marrForms.Values
                ' Each open form is reached through its IBoilerForm view so the room index can be
                ' set before the type-specific casts below.
                Dim lfrmCurrent As IBoilerForm = lobjForm.BoilerForm
                'Update the index used by the equipment form to reach the other proposed equipment
                lfrmCurrent.ProposedRoomIndex = mobjModelProposed.Room.Equipments.IndexOf(lobjForm.Form.Name)
                ' Only direct furnace and economizer forms are rebound; forms of any other type
                ' get the index update and nothing else.
                If (TypeOf (lfrmCurrent) Is Direct_Furnace.frmDirectFurnace) Then
                    ' IndexOf returns -1 when the form's name is absent from the rebuilt room;
                    ' e.g. a form named Furnace1 found at position 2 gets ProposedRoomIndex 2 and
                    ' is bound to that item, while a missing name skips the binding and leaves the
                    ' form's Proposed as it was.
                    If (lfrmCurrent.ProposedRoomIndex > -1) Then
                        DirectCast(lfrmCurrent, Direct_Furnace.frmDirectFurnace).Proposed = DirectCast(mobjModelProposed.Room.Equipments(lfrmCurrent.ProposedRoomIndex), Direct_Furnace.DirectFurnace)
                    End If
                    'Remove any lost reference
                    If (DirectCast(lfrmCurrent, Direct_Furnace.frmDirectFurnace).Base Is Nothing) Then
                        ' A form with no base equipment is closed through the main controller,
                        ' using the same form name that keyed the index lookup.
                        Me._MainController.CloseTabbedDocument(lobjForm.Form.Name)
                    End If
                ElseIf (TypeOf (lfrmCurrent) Is Economizer.frmEconomizer) Then
                    ' Same rebinding as for furnaces, cast to the economizer types.
                    If (lfrmCurrent.ProposedRoomIndex > -1) Then
                        DirectCast(lfrmCurrent, Economizer.frmEconomizer).Proposed = DirectCast(mobjModelProposed.Room.Equipments(lfrmCurrent.ProposedRoomIndex), Economizer.FurnaceEconomizer)
                    End If
                    'Remove any lost reference
                    If (DirectCast(lfrmCurrent, Economizer.frmEconomizer).Base Is Nothing) Then
                        ' The list updates that follow run whether or not the form was just
                        ' closed, with True on this path and False on the reverse copy.
                        Me._MainController.CloseTabbedDocument(lobjForm.Form.Name)
                    End If
                    'Update list of furnace valid to receive the economizer
                    UpdateFurnaceList(DirectCast(lfrmCurrent, Economizer.frmEconomizer), True)
                    'Update list of economizer equipment
                    UpdateEconomizerList(DirectCast(lfrmCurrent, Economizer.frmEconomizer), True)
                End If
            Next

            ' Update the heat recovery stream.
            Dim lstrProposedToKeep As New List(Of String)
            ' When CopyHeatRecovery is False the list stays empty and no stream is copied, but the
            ' room and forms above have already been updated.
            If CopyHeatRecovery Then
                ' Names come from the base room, the source of this copy, so each stream it
                ' references is handed to the main controller.
                lstrProposedToKeep = CType(mobjModelBase.Room, ThermalEquipmentRoom).GetHeatRecoveryStreamNames()

                'Copy the referenced heat recovery streams
                For Each lstrRemove As String In lstrProposedToKeep
                    ' Streams are copied one at a time by name, after all forms have been rebound.
                    Me._MainController.CopyStreamBaseToProposed(lstrRemove)
                Next

            End If

            'Notify user interface that tree structure have been changed
            Me.RaiseControllerTreeChanged()

        End Sub

        ''' <summary>
        ''' Copy the room, equipments and heat recovery stream from the proposed model to base model.
        ''' </summary>
        ''' <remarks>
        ''' Note that equipment all key to reference other model object
        '''  should be copy imediatly to be sure to point on the right object
        ''' </remarks>
        Public Overrides Sub CopyProposedToBase(ByVal CopyHeatRecovery As Boolean)
            'Copy of the room in both context
            mobjModelBase.Room = New ThermalEquipmentRoom(CType(mobjModelProposed.Room, ThermalEquipmentRoom))

            'Copy of the other equipment
            For Each lobjForm As Equipmentform In marrForms.Values
                Dim lfrmCurrent As IBoilerForm = lobjForm.BoilerForm
                'Update the index used by the equipment form to reach the other base equipment
                lfrmCurrent.BaseRoomIndex = mobjModelBase.Room.Equipments.IndexOf(lobjForm.Form.Name)
                ' Mirror of CopyBaseToProposed with the sides swapped: the base index and Base
                ' object are rebound, and a form with no proposed equipment is closed.
                If (TypeOf (lfrmCurrent) Is Direct_Furnace.frmDirectFurnace) Then
                    If (lfrmCurrent.BaseRoomIndex > -1) Then
                        DirectCast(lfrmCurrent, Direct_Furnace.frmDirectFurnace).Base = DirectCast(mobjModelBase.Room.Equipments(lfrmCurrent.BaseRoomIndex), Direct_Furnace.DirectFurnace)
                    End If
                    'Remove any lost reference
                    If (DirectCast(lfrmCurrent, Direct_Furnace.frmDirectFurnace).Proposed Is Nothing) Then
                        Me._MainController.CloseTabbedDocument(lobjForm.Form.Name)
                    End If
                ElseIf (TypeOf (lfrmCurrent) Is Economizer.frmEconomizer) Then
                    ' Economizer forms get the same rebinding, and their list updates below run
                    ' with False, the opposite flag to the base-to-proposed path.
                    If (lfrmCurrent.BaseRoomIndex > -1) Then
                        DirectCast(lfrmCurrent, Economizer.frmEconomizer).Base = DirectCast(mobjModelBase.Room.Equipments(lfrmCurrent.BaseRoomIndex), Economizer.FurnaceEconomizer)
                    End If
                    'Remove any lost reference
                    If (DirectCast(lfrmCurrent, Economizer.frmEconomizer).Proposed Is Nothing) Then
                        Me._MainController.CloseTabbedDocument(lobjForm.Form.Name)
                    End If
                    'Update list of furnace valid to receive the economizer
                    UpdateFurnaceList(DirectCast(lfrmCurrent, Economizer.frmEconomizer), False)
                    'Update list of economizer equipment
                    UpdateEconomizerList(DirectCast(lfrmCurrent, Economizer.frmEconomizer), False)
                End If

            Next

            ' Update the heat recovery stream.
            Dim lstrProposedToKeep As New List(Of String)
            If CopyHeatRecovery Then

                ' Stream names come from the proposed room, which is the source in this direction.
                lstrProposedToKeep = CType(mobjModelProposed.Room, ThermalEquipmentRoom).GetHeatRecoveryStreamNames()

                For Each lstrRemove As String In lstrProposedToKeep
                    Me._MainController.CopyStreamProposedToBase(lstrRemove)

                Next

            End If

            Me.RaiseControllerTreeChanged() 'Notify the user interface that the tree structure have changed

        End Sub
        ''' <summary>
        ''' Copy the equipment state from the base room model to the proposed room model
        ''' </summary>


        Public Overrides Sub CopyEquipmentBaseToProposed(ByVal EquipmentName As String, ByVal isBulkCopying As Boolean)
            ' Looks up the equipment by name in the base model; an unknown name returns at once,
            ' leaving both models and all forms untouched.
            Dim lobjEquipment As BaseEquipment = Me.mobjModelBase.GetEquipment(EquipmentName)
            If (lobjEquipment Is Nothing) Then Exit Sub

            Dim lobjForm As Equipmentform
            ' Only direct furnaces and furnace economizers are handled; any other equipment type
            ' falls through the Select and nothing is copied.
            Select Case lobjEquipment.EquipmentType
                Case BaseEquipmentType.DIRECTFURNANCE
                    ' The assignment converts BaseEquipment to the interface implicitly, so an
                    ' object that doesn't implement IDirectFurnace raises InvalidCastException at
                    ' run time.
                    Dim lobjEquipmentDirectFurnace As Direct_Furnace.IDirectFurnace = lobjEquipment
                    ' The proposed model receives a newly constructed DirectFurnace built from the
                    ' base object, not the base object itself.
                    Me.mobjModelProposed.UpdateEquipment(New Direct_Furnace.DirectFurnace(lobjEquipmentDirectFurnace))

                    ' Form rebinding happens only when the equipment has an open form, keyed by
                    ' the equipment name.
                    If (Me.marrForms.ContainsKey(EquipmentName)) Then
                        lobjForm = DirectCast(Me.marrForms.Item(EquipmentName), Equipmentform)

                        Dim lfrmDirectFurnace = DirectCast(lobjForm.BoilerForm, Direct_Furnace.frmDirectFurnace)

                        ' The index is looked up after the update so the form binds to the object
                        ' now held by the proposed model; a -1 result is still stored on the form,
                        ' but Proposed is then left unchanged.
                        Dim lintIndesProposed As Integer = Me.mobjModelProposed.Equipments.IndexOf(EquipmentName)
                        lfrmDirectFurnace.ProposedRoomIndex = lintIndesProposed
                        If (lintIndesProposed > -1) Then
                            lfrmDirectFurnace.Proposed = CType(Me.mobjModelProposed.Equipments(lintIndesProposed), Direct_Furnace.DirectFurnace)
                        End If
                        ' The form is redrawn from the newly bound object before the furnace list
                        ' change is raised.
                        lfrmDirectFurnace.RefreshProposed()

                        ' True with an empty string is passed on this base-to-proposed path; the
                        ' reverse method passes False.
                        Me.FurnaceListChanged(True, "")

                    End If

                Case BaseEquipmentType.FURNACEECONOMIZER
                    ' The explicit CType raises InvalidCastException if the equipment doesn't
                    ' implement IFurnaceEconomizer.
                    Dim lobjEconomizer As Economizer.IFurnaceEconomizer = CType(lobjEquipment, Economizer.IFurnaceEconomizer)
                    Me.mobjModelProposed.UpdateEquipment(New Economizer.FurnaceEconomizer(lobjEconomizer, True)) 'We want to extract only the base not the comparative

                    If (Me.marrForms.ContainsKey(EquipmentName)) Then
                        lobjForm = DirectCast(Me.marrForms.Item(EquipmentName), Equipmentform)

                        Dim lfrmEconomizer = DirectCast(lobjForm.BoilerForm, Economizer.frmEconomizer)

                        ' Same index lookup as the furnace case: -1 is stored but skips the
                        ' Proposed assignment.
                        Dim lintIndesProposed As Integer = Me.mobjModelProposed.Equipments.IndexOf(EquipmentName)
                        lfrmEconomizer.ProposedRoomIndex = lintIndesProposed
                        If (lintIndesProposed > -1) Then
                            lfrmEconomizer.Proposed = CType(Me.mobjModelProposed.Equipments(lintIndesProposed), Economizer.FurnaceEconomizer)
                        End If

                        ' For economizers the list change is raised before the form refresh, the
                        ' reverse of the furnace order.
                        Me.EconomizerListChanged(True, "")

                        lfrmEconomizer.RefreshProposed()

                    End If


            End Select

        End Sub



        ''' <summary>
        ''' Mirror of CopyEquipmentBaseToProposed: reads the named equipment from the proposed
        ''' model, writes a new copy into the base model, rebinds BaseRoomIndex and Base, calls
        ''' RefreshBase and raises the list change with False.
        ''' </summary>
        Public Overrides Sub CopyEquipmentProposedToBase(ByVal EquipmentName As String, ByVal isBulkCopying As Boolean)
            Dim lobjEquipment As BaseEquipment = Me.mobjModelProposed.GetEquipment(EquipmentName)
            If (lobjEquipment Is Nothing) Then Exit Sub

            Dim lobjForm As Equipmentform
            Select Case lobjEquipment.EquipmentType
                Case BaseEquipmentType.DIRECTFURNANCE
                    Dim lobjEquipmentDirectFurnace As Direct_Furnace.IDirectFurnace = lobjEquipment
                    Me.mobjModelBase.UpdateEquipment(New Direct_Furnace.DirectFurnace(lobjEquipmentDirectFurnace))

                    If (Me.marrForms.ContainsKey(EquipmentName)) Then
                        lobjForm = DirectCast(Me.marrForms.Item(EquipmentName), Equipmentform)

                        Dim lfrmDirectFurnace = DirectCast(lobjForm.BoilerForm, Direct_Furnace.frmDirectFurnace)

                        Dim lintIndesBase As Integer = Me.mobjModelBase.Equipments.IndexOf(EquipmentName)
                        lfrmDirectFurnace.BaseRoomIndex = lintIndesBase
                        If (lintIndesBase > -1) Then
                            lfrmDirectFurnace.Base = CType(Me.mobjModelBase.Equipments(lintIndesBase), Direct_Furnace.DirectFurnace)
                        End If
                        lfrmDirectFurnace.RefreshBase()

                        Me.FurnaceListChanged(False, "")

                    End If

                Case BaseEquipmentType.FURNACEECONOMIZER
                    Dim lobjEconomizer As Economizer.IFurnaceEconomizer = CType(lobjEquipment, Economizer.IFurnaceEconomizer)
                    ' The economizer copy passes the same True constructor flag as the other
                    ' direction.
                    Me.mobjModelBase.UpdateEquipment(New Economizer.FurnaceEconomizer(lobjEconomizer, True))

                    If (Me.marrForms.ContainsKey(EquipmentName)) Then
                        lobjForm = DirectCast(Me.marrForms.Item(EquipmentName), Equipmentform)

                        Dim lfrmEconomizer = DirectCast(lobjForm.BoilerForm, Economizer.frmEconomizer)

                        ' The index is read after UpdateEquipment so Base points at the object now
                        ' held by the base model.
                        Dim lintIndesBase As Integer = Me.mobjModelBase.Equipments.IndexOf(EquipmentName)
                        lfrmEconomizer.BaseRoomIndex = lintIndesBase
                        If (lintIndesBase > -1) Then
                            lfrmEconomizer.Base = CType(Me.mobjModelBase.Equipments(lintIndesBase), Economizer.FurnaceEconomizer)
                        End If

                        Me.EconomizerListChanged(False, "")
                        lfrmEconomizer.RefreshBase()

                    End If

            End Select

        End Sub
#End Region

#Region "GUI Handling"
        ''' <summary>
        ''' Create the sandbar for the current controller. This sandbar is used for the main windows.
        ''' </summary>
        ''' <param name="DisplayName">Indicate with the name of the tools should be display</param>
        ''' <param name="DisplaySeparator">Indicate with separator should be display (usefull when a controller use multiple toolbar).
        ''' </param>
        ''' <returns></returns>
        ''' <remarks>The function can change the value of the toolbar if some changement are brought to it.
        ''' </remarks>
        Public Overrides Function CreateControllerToolBar(ByVal DisplayName As Boolean, ByVal DisplaySeparator As Boolean, Optional ByRef CurrentToolBar As CustomControl.Divelements.SandBar.ToolBar = Nothing) As CustomControl.Divelements.SandBar.ToolBar
            Dim lsbrToolBar As TD.SandBar.ToolBar

            ' A toolbar passed by the caller is refilled in place and returned; otherwise a new
            ' one is created.
            If CurrentToolBar IsNot Nothing Then
                lsbrToolBar = CurrentToolBar
            Else
                lsbrToolBar = New BaseFramework.CustomControl.Divelements.SandBar.ToolBar
            End If


            ' Clearing first lets the same toolbar be rebuilt repeatedly without stacking
            ' duplicate buttons.
            lsbrToolBar.Items.Clear()
            lsbrToolBar.Text = ResourcesUtil.GetString(11005)
            lsbrToolBar.Tag = ResourcesUtil.GetString(THERMALEQUIPMENT_CAPTION)
            Dim lobjButtonNewBoiler As New TD.SandBar.ButtonItem
            lsbrToolBar.Items.Add(lobjButtonNewBoiler)

            ' Label text appears only when DisplayName is set; the tooltip is always filled so
            ' icon-only buttons still identify themselves.
            If DisplayName Then lobjButtonNewBoiler.Text = ResourcesUtil.GetString(STR_THERMALEQUIPMENT)
            lobjButtonNewBoiler.ToolTipText = ResourcesUtil.GetString(STR_THERMALEQUIPMENT)
            lobjButtonNewBoiler.Tag = ResourcesUtil.GetString(THERMALEQUIPMENT_CAPTION)
            lobjButtonNewBoiler.Image = Me._MainController.EquipmentTypetoImage(BaseEquipmentType.DIRECTFURNANCE, enumImageSize._16x16pixel)
            ' The separator flag starts a group at the first and third buttons only; the
            ' economizer button stays in the first group.
            lobjButtonNewBoiler.BeginGroup = DisplaySeparator
            ' The lambda ignores the event arguments and just calls AddNewThermalEquipment.
            AddHandler lobjButtonNewBoiler.Activate, Sub() AddNewThermalEquipment()


            Dim lobjButtonNewEconomizer As New TD.SandBar.ButtonItem
            lsbrToolBar.Items.Add(lobjButtonNewEconomizer)
            If DisplayName Then lobjButtonNewEconomizer.Text = ResourcesUtil.GetString(1078)
            lobjButtonNewEconomizer.ToolTipText = ResourcesUtil.GetString(1078)
            lobjButtonNewEconomizer.Tag = ResourcesUtil.GetString(THERMALEQUIPMENT_CAPTION)
            lobjButtonNewEconomizer.Image = Me._MainController.EquipmentTypetoImage(BaseEquipmentType.FURNACEECONOMIZER, enumImageSize._16x16pixel)
            ' Economizer creation is enabled only when the room already holds thermal equipment;
            ' the check is read when the toolbar is built.
            lobjButtonNewEconomizer.Enabled = ContainAtLeastOneThermalEquipment()
            AddHandler lobjButtonNewEconomizer.Activate, Sub() AddNewEconomizer()

            Dim lobjButtonResultSummarry As New TD.SandBar.ButtonItem
            lsbrToolBar.Items.Add(lobjButtonResultSummarry)
            If DisplayName Then lobjButtonResultSummarry.Text = ResourcesUtil.GetString(STR_RESULT_SUMMARY)
            lobjButtonResultSummarry.ToolTipText = ResourcesUtil.GetString(STR_RESULT_SUMMARY)
            lobjButtonResultSummarry.Tag = ResourcesUtil.GetString(STR_RESULT_SUMMARY)
            lobjButtonResultSummarry.Image = Me._MainController.EquipmentTypetoImage(BaseEquipmentType.RESULTS_SUMMARY, enumImageSize._16x16pixel)
            ' The result summary uses the same thermal equipment check as the economizer button.
            lobjButtonResultSummarry.Enabled = ContainAtLeastOneThermalEquipment()
            lobjButtonResultSummarry.BeginGroup = DisplaySeparator
            ' Unlike the other two buttons, this one is wired to a named handler rather than a
            ' lambda.
            AddHandler lobjButtonResultSummarry.Activate, AddressOf ShowResultsSummary_Click

            Return lsbrToolBar

        End Function

        ''' <summary>
        ''' Returns the cached toolbox, refreshed, unless Reinitialize is True, in which case the
        ''' old one is unhooked and disposed and a new one is built.
        ''' </summary>
        Public Overrides Function CreateControllerToolBox(Optional ByVal Reinitialize As Boolean = False) As CustomControl.ucToolBox
            If Reinitialize Then
                If mobjControllerToolBox IsNot Nothing Then
                    ' The handler is removed before Dispose so the discarded toolbox no longer
                    ' holds a reference back to this controller.
                    RemoveHandler mobjControllerToolBox.ItemClick, AddressOf ToolBoxItem_Click
                    mobjControllerToolBox.Dispose()
                End If
                ' Clearing the field sends execution past the cache check below into a fresh
                ' build.
                mobjControllerToolBox = Nothing
            End If
            If mobjControllerToolBox IsNot Nothing Then
                ' On the cached path the existing toolbox is refreshed and returned without
                ' building new items or adding another handler.
                RefreshControllerToolBox()
                Return mobjControllerToolBox
            End If
            mobjControllerToolBox = New ucToolBox(_MainController.ColorTheme)
            ' Items are keyed by their localized captions, so Dictionary.Add throws
            ' ArgumentException if two of these resource strings resolve to the same text.
            Dim toolboxitems As New Dictionary(Of String, ucToolBox.ToolBoxItem)

            ' Read once: it enables the economizer and result summary items, while the thermal
            ' equipment item is always enabled.
            Dim lisaddEnabled As Boolean = Me.ContainAtLeastOneThermalEquipment
            toolboxitems.Add(ResourcesUtil.GetString(STR_THERMALEQUIPMENT), New ucToolBox.ToolBoxItem(_MainController.EquipmentTypetoImage(BaseEquipmentType.THERMAL_EQUIPMENT, enumImageSize._32x32pixel), True))

            toolboxitems.Add(ResourcesUtil.GetString(STR_ECONOMIZER), New ucToolBox.ToolBoxItem(_MainController.EquipmentTypetoImage(BaseEquipmentType.FURNACEECONOMIZER, enumImageSize._32x32pixel), lisaddEnabled))
            toolboxitems.Add(ResourcesUtil.GetString(STR_RESULT_SUMMARY), New ucToolBox.ToolBoxItem(_MainController.EquipmentTypetoImage(BaseEquipmentType.RESULTS_SUMMARY, enumImageSize._32x32pixel), lisaddEnabled))

            mobjControllerToolBox.Items = toolboxitems
            ' The click handler is attached only to a newly built toolbox, so a cached one is
            ' never hooked twice.
            AddHandler mobjControllerToolBox.ItemClick, AddressOf ToolBoxItem_Click

            Return mobjControllerToolBox
        End Function


#End Region
    End Class


End Namespace
