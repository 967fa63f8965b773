' Removes boiler-room equipment from a project that holds a base room and a proposed room, and
' keeps the rest of the controller consistent afterwards. The bulk Delete* methods ask the user to
' confirm, then walk each room's list from the end and hand each item to its single-item delete.
' After that they close the item's tab, drop its heat-recovery divisions where applicable, and log
' a validation item. Each single-item delete finds the equipment by name, clears references other
' equipment holds to it, and removes its heat-recovery divisions before it leaves the list and the
' room's name registry. It then runs the shared refresh sequence and updates the heat-recovery
' streams. The last methods keep the marrForms dictionary of open equipment forms in step with
' closing forms.
Imports System.Windows

Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.Boiler_Room
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.Blowdown_System
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.Boiler_Room.Economizer_System
Imports GalviNor.Integration.Framework.Boiler_Room.Waterheater_System
Imports GalviNor.Integration.Framework.Boiler_Room.FlashCondenser_System

Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System

Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.LanguageResources.ResourcesUtil

Namespace Boiler_Room
Partial Public Class BoilerRoomController
    Inherits BaseFramework.Controller.AUtilityController
    Implements IHRToBoilerTunnel
    Implements GalviNor.Integration.Framework.Boiler_Room.IDeaeratorFormController
    Implements GalviNor.Integration.Framework.Boiler_Room.IEconomizerFormController
    Implements GalviNor.Integration.Framework.Boiler_Room.IBoilerFormController
    Implements GalviNor.Integration.Framework.Boiler_Room.IWaterheaterFormController
    Implements GalviNor.Integration.Framework.Boiler_Room.IFlashCondenserFormController

#Region "Public Sub Delete"

    ''' <summary>
    ''' Delete all boilers.
    ''' </summary>
    Public Sub DeleteBoilers(Optional ByVal ShowMessageBox As Boolean = True)
        ' lresult is only assigned when the dialog is shown; with ShowMessageBox False the check
        ' below is skipped entirely.
        Dim lresult As StructModeMessageBox
        ' One stack collects a validation item for every deleted boiler across both rooms, and it
        ' is handed to AddErrorLog after each push.
        Dim larrErrors As New Stack(Of ValidationItem)
        If ShowMessageBox Then
            lresult = ModeMessageBox.Show(GetString(STR_MESS_BOX_DELETE_ALL_BOILER, LanguageSelection.Active), GetString(STR_MESS_BOX_DELETE_TITLE, LanguageSelection.Active), False, _MainController.ColorTheme)
            ' Any answer other than Yes, including No or closing the dialog, leaves the method
            ' before anything is deleted.
            If lresult.Result <> System.Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If
        End If
        ' Each room is checked separately, so a project with only a base or only a proposed room
        ' still has its boilers removed.
        If mobjBoilerRoomProject.BaseBoilerroom IsNot Nothing Then
            ' The loop runs backwards because BoilerDelete removes the item from this same list.
            ' With Count 3, i takes 2, 1, 0, and removing index 2 leaves indices 0 and 1 pointing
            ' at the items not yet visited.
            For i As Integer = mobjBoilerRoomProject.BaseBoilerroom.Boilers.Count - 1 To 0 Step -1
                ' The equipment reference is taken before deletion so its Name stays usable for
                ' the tab, stream and log calls after the item has left the list.
                Dim lobjTmpEq As GalviNor.Integration.Framework.BaseFramework.BaseEquipment = mobjBoilerRoomProject.BaseBoilerroom.Boilers.Item(i)
                ' False makes BoilerDelete work on the base room; the proposed loop below passes
                ' True.
                BoilerDelete(lobjTmpEq.Name, False)
                _MainController.CloseTabbedDocument(lobjTmpEq.Name)
                ' This detaches the boiler's name from heat-recovery streams, using the same
                ' IsProposed flag as the delete.
                _MainController.RemoveDivisionFromAllStream(lobjTmpEq.Name, False)
                ' The logged text is the equipment name followed by a localized base suffix, which
                ' tells the two rooms apart in the log.
                larrErrors.Push(New GalviNor.Integration.Framework.BaseFramework.ValidationItem(lobjTmpEq.Name & GetString(STR_BASE_SMALL, LanguageSelection.Active), "", -1, BaseFramework.BaseEquipmentType.NONE))
                _MainController.AddErrorLog(larrErrors)
            Next
        End If

        If mobjBoilerRoomProject.ProposedBoilerroom IsNot Nothing Then
            For i As Integer = mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Count - 1 To 0 Step -1
                Dim lobjTmpEq As GalviNor.Integration.Framework.BaseFramework.BaseEquipment = mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Item(i)
                BoilerDelete(lobjTmpEq.Name, True)
                _MainController.CloseTabbedDocument(lobjTmpEq.Name)
                _MainController.RemoveDivisionFromAllStream(lobjTmpEq.Name, True)
                larrErrors.Push(New GalviNor.Integration.Framework.BaseFramework.ValidationItem(lobjTmpEq.Name & GetString(STR_PROPOSED_SMALL, LanguageSelection.Active), "", -1, BaseFramework.BaseEquipmentType.NONE))
                _MainController.AddErrorLog(larrErrors)
            Next
        End If
        ' The tree-changed event is raised once, after both rooms are processed, not once per
        ' item.
        RaiseControllerTreeChanged()
        ' Only the boiler bulk delete checks whether the project is left with no boilers, and if
        ' so it refreshes the disabled equipment state for the BOILERROOM type.
        If ContainNoBoiler() Then _MainController.RefreshDisabledEquipment(GalviNor.Integration.Framework.BaseFramework.BaseEquipmentType.BOILERROOM)
    End Sub

    ''' <summary>
    ''' Delete all deaeartors.
    ''' </summary>
    Public Sub DeleteDeaeartors(Optional ByVal ShowMessageBox As Boolean = True)
        Dim lresult As StructModeMessageBox
        Dim larrErrors As New Stack(Of ValidationItem)
        If ShowMessageBox Then
            lresult = ModeMessageBox.Show(GetString(STR_MESS_BOX_DELETE_ALL_DEAERATOR, LanguageSelection.Active), GetString(STR_MESS_BOX_DELETE_TITLE, LanguageSelection.Active), False, _MainController.ColorTheme)
            If lresult.Result <> System.Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If
        End If
        If mobjBoilerRoomProject.BaseBoilerroom IsNot Nothing Then
            ' Reverse order for the same reason as the boiler loop: DeaeratorDelete removes index
            ' i from this list.
            For i As Integer = mobjBoilerRoomProject.BaseBoilerroom.Deaerators.Count - 1 To 0 Step -1
                Dim lobjTmpEq As GalviNor.Integration.Framework.BaseFramework.BaseEquipment = mobjBoilerRoomProject.BaseBoilerroom.Deaerators.Item(i)
                DeaeratorDelete(lobjTmpEq.Name, False)
                _MainController.CloseTabbedDocument(lobjTmpEq.Name)
                _MainController.RemoveDivisionFromAllStream(lobjTmpEq.Name, False)
                larrErrors.Push(New GalviNor.Integration.Framework.BaseFramework.ValidationItem(lobjTmpEq.Name & GetString(STR_BASE_SMALL, LanguageSelection.Active), "", -1, BaseFramework.BaseEquipmentType.NONE))
                _MainController.AddErrorLog(larrErrors)
            Next
        End If

        If mobjBoilerRoomProject.ProposedBoilerroom IsNot Nothing Then
            For i As Integer = mobjBoilerRoomProject.ProposedBoilerroom.Deaerators.Count - 1 To 0 Step -1
                Dim lobjTmpEq As GalviNor.Integration.Framework.BaseFramework.BaseEquipment = mobjBoilerRoomProject.ProposedBoilerroom.Deaerators.Item(i)
                DeaeratorDelete(lobjTmpEq.Name, True)
                _MainController.CloseTabbedDocument(lobjTmpEq.Name)
                _MainController.RemoveDivisionFromAllStream(lobjTmpEq.Name, True)
                ' Proposed items get the localized proposed suffix in place of the base one.
                larrErrors.Push(New GalviNor.Integration.Framework.BaseFramework.ValidationItem(lobjTmpEq.Name & GetString(STR_PROPOSED_SMALL, LanguageSelection.Active), "", -1, BaseFramework.BaseEquipmentType.NONE))
                _MainController.AddErrorLog(larrErrors)
            Next
        End If
        ' As in every bulk delete, a single tree-changed event follows both rooms.
        RaiseControllerTreeChanged()
    End Sub
    ''' <summary>
    ''' Delete all blowdowns.
    ''' </summary>
    Public Sub DeleteBlowdowns(Optional ByVal ShowMessageBox As Boolean = True)
        Dim lresult As StructModeMessageBox
        Dim larrErrors As New Stack(Of ValidationItem)
        If ShowMessageBox Then
            lresult = ModeMessageBox.Show(GetString(STR_MESS_BOX_DELETE_ALL_BLOWDOWN, LanguageSelection.Active), GetString(STR_MESS_BOX_DELETE_TITLE, LanguageSelection.Active), False, _MainController.ColorTheme)
            If lresult.Result <> System.Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If
        End If
        If mobjBoilerRoomProject.BaseBoilerroom IsNot Nothing Then
            ' BlowdownDelete also removes the blowdown from this list, so iteration runs from the
            ' end.
            For i As Integer = mobjBoilerRoomProject.BaseBoilerroom.Blowdowns.Count - 1 To 0 Step -1
                Dim lobjTmpEq As GalviNor.Integration.Framework.BaseFramework.BaseEquipment = mobjBoilerRoomProject.BaseBoilerroom.Blowdowns.Item(i)
                BlowdownDelete(lobjTmpEq.Name, False)
                _MainController.CloseTabbedDocument(lobjTmpEq.Name)
                _MainController.RemoveDivisionFromAllStream(lobjTmpEq.Name, False)
                larrErrors.Push(New GalviNor.Integration.Framework.BaseFramework.ValidationItem(lobjTmpEq.Name & GetString(STR_BASE_SMALL, LanguageSelection.Active), "", -1, BaseFramework.BaseEquipmentType.NONE))
                _MainController.AddErrorLog(larrErrors)
            Next
        End If

        If mobjBoilerRoomProject.ProposedBoilerroom IsNot Nothing Then
            For i As Integer = mobjBoilerRoomProject.ProposedBoilerroom.Blowdowns.Count - 1 To 0 Step -1
                Dim lobjTmpEq As GalviNor.Integration.Framework.BaseFramework.BaseEquipment = mobjBoilerRoomProject.ProposedBoilerroom.Blowdowns.Item(i)
                BlowdownDelete(lobjTmpEq.Name, True)
                _MainController.CloseTabbedDocument(lobjTmpEq.Name)
                _MainController.RemoveDivisionFromAllStream(lobjTmpEq.Name, True)
                larrErrors.Push(New GalviNor.Integration.Framework.BaseFramework.ValidationItem(lobjTmpEq.Name & GetString(STR_PROPOSED_SMALL, LanguageSelection.Active), "", -1, BaseFramework.BaseEquipmentType.NONE))
                _MainController.AddErrorLog(larrErrors)
            Next
        End If
        RaiseControllerTreeChanged()
    End Sub
    ''' <summary>
    ''' Delete all economizers.
    ''' </summary>
    Public Sub DeleteEconomizers(Optional ByVal ShowMessageBox As Boolean = True)
        Dim lresult As StructModeMessageBox
        Dim larrErrors As New Stack(Of ValidationItem)
        If ShowMessageBox Then
            lresult = ModeMessageBox.Show(GetString(STR_MESS_BOX_DELETE_ALL_CONDENSING_ECONOMIZER, LanguageSelection.Active), GetString(STR_MESS_BOX_DELETE_TITLE, LanguageSelection.Active), False, _MainController.ColorTheme)
            If lresult.Result <> System.Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If
        End If
        If mobjBoilerRoomProject.BaseBoilerroom IsNot Nothing Then
            ' Reverse iteration, because EconomizerDelete removes the economizer from this list.
            For i As Integer = mobjBoilerRoomProject.BaseBoilerroom.Economizers.Count - 1 To 0 Step -1
                Dim lobjTmpEq As GalviNor.Integration.Framework.BaseFramework.BaseEquipment = mobjBoilerRoomProject.BaseBoilerroom.Economizers.Item(i)
                EconomizerDelete(lobjTmpEq.Name, False)
                _MainController.CloseTabbedDocument(lobjTmpEq.Name)
                _MainController.RemoveDivisionFromAllStream(lobjTmpEq.Name, False)
                larrErrors.Push(New GalviNor.Integration.Framework.BaseFramework.ValidationItem(lobjTmpEq.Name & GetString(STR_BASE_SMALL, LanguageSelection.Active), "", -1, BaseFramework.BaseEquipmentType.NONE))
                _MainController.AddErrorLog(larrErrors)
            Next
        End If

        If mobjBoilerRoomProject.ProposedBoilerroom IsNot Nothing Then
            For i As Integer = mobjBoilerRoomProject.ProposedBoilerroom.Economizers.Count - 1 To 0 Step -1
                Dim lobjTmpEq As GalviNor.Integration.Framework.BaseFramework.BaseEquipment = mobjBoilerRoomProject.ProposedBoilerroom.Economizers.Item(i)
                EconomizerDelete(lobjTmpEq.Name, True)
                _MainController.CloseTabbedDocument(lobjTmpEq.Name)
                _MainController.RemoveDivisionFromAllStream(lobjTmpEq.Name, True)
                larrErrors.Push(New GalviNor.Integration.Framework.BaseFramework.ValidationItem(lobjTmpEq.Name & GetString(STR_PROPOSED_SMALL, LanguageSelection.Active), "", -1, BaseFramework.BaseEquipmentType.NONE))
                _MainController.AddErrorLog(larrErrors)
            Next
        End If
        RaiseControllerTreeChanged()
    End Sub

    ''' <summary>
    ''' Delete all waterheaters.
    ''' </summary>
    Public Sub DeleteWaterheaters(Optional ByVal ShowMessageBox As Boolean = True)
        Dim lresult As StructModeMessageBox
        Dim larrErrors As New Stack(Of ValidationItem)
        If ShowMessageBox Then
            ' This message uses the string-key GetString overload, while the title uses the
            ' constant with the active language.
            lresult = ModeMessageBox.Show(GetString("STR_DELETE_ALL_WATERHEATER"), GetString(STR_MESS_BOX_DELETE_TITLE, LanguageSelection.Active), False, _MainController.ColorTheme)
            If lresult.Result <> System.Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If
        End If
        If mobjBoilerRoomProject.BaseBoilerroom IsNot Nothing Then
            For i As Integer = mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters.Count - 1 To 0 Step -1
                Dim lobjTmpEq As GalviNor.Integration.Framework.BaseFramework.BaseEquipment = mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters.Item(i)
                ' This loop closes the tab and logs the item, but makes no
                ' RemoveDivisionFromAllStream call for water heaters.
                WaterheaterDelete(lobjTmpEq.Name, False)
                _MainController.CloseTabbedDocument(lobjTmpEq.Name)
                larrErrors.Push(New GalviNor.Integration.Framework.BaseFramework.ValidationItem(lobjTmpEq.Name & GetString(STR_BASE_SMALL, LanguageSelection.Active), "", -1, BaseFramework.BaseEquipmentType.NONE))
                _MainController.AddErrorLog(larrErrors)
            Next
        End If

        If mobjBoilerRoomProject.ProposedBoilerroom IsNot Nothing Then
            For i As Integer = mobjBoilerRoomProject.ProposedBoilerroom.WaterHeaters.Count - 1 To 0 Step -1
                Dim lobjTmpEq As GalviNor.Integration.Framework.BaseFramework.BaseEquipment = mobjBoilerRoomProject.ProposedBoilerroom.WaterHeaters.Item(i)
                WaterheaterDelete(lobjTmpEq.Name, True)
                _MainController.CloseTabbedDocument(lobjTmpEq.Name)
                larrErrors.Push(New GalviNor.Integration.Framework.BaseFramework.ValidationItem(lobjTmpEq.Name & GetString(STR_PROPOSED_SMALL, LanguageSelection.Active), "", -1, BaseFramework.BaseEquipmentType.NONE))
                _MainController.AddErrorLog(larrErrors)
            Next
        End If
        RaiseControllerTreeChanged()
    End Sub

    ''' <summary>
    ''' Delete all FlashCondensers.
    ''' </summary>
    Public Sub DeleteFlashCondensers(Optional ByVal ShowMessageBox As Boolean = True)
        Dim lresult As StructModeMessageBox
        Dim larrErrors As New Stack(Of ValidationItem)
        If ShowMessageBox Then
            lresult = ModeMessageBox.Show(GetString(STR_MESS_BOX_DELETE_ALL_FLASH_RECOVERY, LanguageSelection.Active), GetString(STR_MESS_BOX_DELETE_TITLE, LanguageSelection.Active), False, _MainController.ColorTheme)
            If lresult.Result <> System.Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If
        End If
        If mobjBoilerRoomProject.BaseBoilerroom IsNot Nothing Then
            ' Reverse iteration, because FlashCondenserDelete removes the item from this list.
            For i As Integer = mobjBoilerRoomProject.BaseBoilerroom.FlashCondensers.Count - 1 To 0 Step -1
                Dim lobjTmpEq As GalviNor.Integration.Framework.BaseFramework.BaseEquipment = mobjBoilerRoomProject.BaseBoilerroom.FlashCondensers.Item(i)
                FlashCondenserDelete(lobjTmpEq.Name, False)
                _MainController.CloseTabbedDocument(lobjTmpEq.Name)
                _MainController.RemoveDivisionFromAllStream(lobjTmpEq.Name, False)
                larrErrors.Push(New GalviNor.Integration.Framework.BaseFramework.ValidationItem(lobjTmpEq.Name & GetString(STR_BASE_SMALL, LanguageSelection.Active), "", -1, BaseFramework.BaseEquipmentType.NONE))
                _MainController.AddErrorLog(larrErrors)
            Next
        End If

        If mobjBoilerRoomProject.ProposedBoilerroom IsNot Nothing Then
            For i As Integer = mobjBoilerRoomProject.ProposedBoilerroom.FlashCondensers.Count - 1 To 0 Step -1
                Dim lobjTmpEq As GalviNor.Integration.Framework.BaseFramework.BaseEquipment = mobjBoilerRoomProject.ProposedBoilerroom.FlashCondensers.Item(i)
                FlashCondenserDelete(lobjTmpEq.Name, True)
                _MainController.CloseTabbedDocument(lobjTmpEq.Name)
                _MainController.RemoveDivisionFromAllStream(lobjTmpEq.Name, True)
                larrErrors.Push(New GalviNor.Integration.Framework.BaseFramework.ValidationItem(lobjTmpEq.Name & GetString(STR_PROPOSED_SMALL, LanguageSelection.Active), "", -1, BaseFramework.BaseEquipmentType.NONE))
                _MainController.AddErrorLog(larrErrors)
            Next
        End If
        RaiseControllerTreeChanged()
    End Sub

    ''' <summary>
    ''' Delete heat stream on boiler room heat Recovery.
    ''' </summary>
    Public Sub DeleteHeatRecovertyStream(ByVal StreamName As String, ByVal IsProposed As Boolean)
        ' Thin pass-through; the main controller owns the heat-recovery streams.
        _MainController.DeleteHeatRecoveryStream(StreamName, IsProposed)
    End Sub

    ''' <summary>
    ''' Delete Device from Boilerroom HRU banks.
    ''' </summary>
    Public Sub DeleteHeatRecoveryDivision(ByVal StreamName As String, ByVal EquipmentName As String, ByVal IsProposed As Boolean)
        ' The argument order is swapped on the way through: the main controller takes the
        ' equipment name first, then the stream name.
        _MainController.RemoveDivisionFrom(EquipmentName, StreamName, IsProposed)
    End Sub

#End Region

    ''' <summary>
    ''' Delete  Blowdown and update it state if it is referencing on any operation
    ''' and remove any referencing in HR unit bank 
    ''' of flash and liquid stream.
    ''' </summary>
    Public Sub BlowdownDelete(ByVal Name As String, ByVal IsProposed As Boolean)
        ' -1 marks the blowdown as not found; IndexOf is called with the name, not an object.
        Dim lintIndex As Integer = -1

        ' Unlike the other single deletes, this picks the room with an explicit branch rather than
        ' Room(IsProposed), so both branches must be kept in step when changed.
        If IsProposed Then
            lintIndex = mobjBoilerRoomProject.ProposedBoilerroom.Blowdowns.IndexOf(Name)
            ' Every boiler in the room gets its form refreshed, not only those whose BlowdownName
            ' pointed at the deleted blowdown; the matching ones have that link cleared first.
            For Each lobjBoiler As Boiler_System.IBoiler In mobjBoilerRoomProject.ProposedBoilerroom.Boilers
                If lobjBoiler.BlowdownName.Equals(Name) Then
                    lobjBoiler.BlowdownName = ""
                End If
                UpdateForm(lobjBoiler.Name, IsProposed)
            Next
            ' If the name is not in the list, no divisions or list entry are removed, but
            ' RemoveName and the refresh sequence below still run.
            If lintIndex > -1 Then
                ' A blowdown has two divisions, one on its flash stream and one on its liquid
                ' stream. Each division is named by the blowdown name plus a localized flash or
                ' liquid suffix. These must be read through the item before RemoveAt drops it.
                DeleteHeatRecoveryDivision(mobjBoilerRoomProject.ProposedBoilerroom.Blowdowns.Item(lintIndex).BlowdownFlash.StreamName, Name & LanguageResources.ResourcesUtil.GetString(STR_BLOWDOWN_FLASH_SUFFIX, LanguageSelection.Active), True)
                DeleteHeatRecoveryDivision(mobjBoilerRoomProject.ProposedBoilerroom.Blowdowns.Item(lintIndex).BlowdownLiquid.StreamName, Name & LanguageResources.ResourcesUtil.GetString(STR_BLOWDOWN_LIQUID_SUFFIX, LanguageSelection.Active), True)
                mobjBoilerRoomProject.ProposedBoilerroom.Blowdowns.RemoveAt(lintIndex)
            End If
            ' The name registry is cleared even when the blowdown was not in the list, so a stale
            ' name can still be released.
            mobjBoilerRoomProject.ProposedBoilerroom.RemoveName(Name)
        Else
            lintIndex = mobjBoilerRoomProject.BaseBoilerroom.Blowdowns.IndexOf(Name)
            For Each lobjBoiler As Boiler_System.IBoiler In mobjBoilerRoomProject.BaseBoilerroom.Boilers
                If lobjBoiler.BlowdownName.Equals(Name) Then
                    lobjBoiler.BlowdownName = ""
                End If
                UpdateForm(lobjBoiler.Name, IsProposed)
            Next
            If lintIndex > -1 Then
                DeleteHeatRecoveryDivision(mobjBoilerRoomProject.BaseBoilerroom.Blowdowns.Item(lintIndex).BlowdownFlash.StreamName, Name & LanguageResources.ResourcesUtil.GetString(STR_BLOWDOWN_FLASH_SUFFIX, LanguageSelection.Active), False)
                DeleteHeatRecoveryDivision(mobjBoilerRoomProject.BaseBoilerroom.Blowdowns.Item(lintIndex).BlowdownLiquid.StreamName, Name & LanguageResources.ResourcesUtil.GetString(STR_BLOWDOWN_LIQUID_SUFFIX, LanguageSelection.Active), False)
                mobjBoilerRoomProject.BaseBoilerroom.Blowdowns.RemoveAt(lintIndex)
            End If
            mobjBoilerRoomProject.BaseBoilerroom.RemoveName(Name)
        End If
        ' The shared closing sequence: refresh equipment, revalidate the room, refresh the results
        ' summary, then recompute heat-recovery streams. Here the stream update is given an empty
        ' stream name.
        RefreshAllEquipments(IsProposed)
        ValidateBoilerRoom(IsProposed)
        RefreshResultsSummary()
        _MainController.UpdateHeatRecoveryStream(String.Empty, IsProposed)
    End Sub
    ''' <summary>
    ''' Delete Boiler and update it state if it is referencing on any operation
    ''' and remove any referencing in HR unit bank.
    ''' </summary>
    Public Sub BoilerDelete(ByVal Name As String, ByVal IsProposed As Boolean)
        Dim lintIndex As Integer = -1
        Dim lstrFeedWaterName As String = ""
        Dim lstrDeaeratorName As String = ""
        Dim lstrBlowdownName As String = ""
        Dim lstrEconomizerName As String = ""
        Dim lobjBoiler As IBoiler = Nothing
        ' Room(IsProposed) selects the base or proposed room, and every later step works on that
        ' one room.
        Dim lobjBoilerroom As Boilerroom = mobjBoilerRoomProject.Room(IsProposed)

        ' -1 means not found; the boiler list is then left unchanged, while the cleanup below
        ' still runs for the name.
        lintIndex = lobjBoilerroom.Boilers.IndexOf(Name)
        If lintIndex > -1 Then
            lobjBoiler = lobjBoilerroom.Boilers.Item(lintIndex)
            If lobjBoiler.HasDeaeratorInPlace Then
                lstrDeaeratorName = lobjBoiler.DeaeratorName
            Else
                lstrFeedWaterName = lobjBoiler.FeedWaterName
            End If
            lstrBlowdownName = lobjBoiler.BlowdownName
            lstrEconomizerName = lobjBoiler.EconomizerName
            ' The boiler is removed by index only after its linked names have been read from it.
            lobjBoilerroom.Boilers.RemoveAt(lintIndex)
        End If

        lobjBoilerroom.RemoveName(Name)
        ' The boiler list change is announced before the boiler's own heat-recovery stream is
        ' deleted and the room is refreshed.
        BoilerListChanged(IsProposed, "")
        ' The boiler's own heat-recovery stream name is a localized resource string followed by
        ' the boiler name. This stream is deleted whether or not the boiler was found in the list.
        _MainController.DeleteHeatRecoveryStream(ResourcesUtil.GetString(906, LanguageSelection.Active) & Name, IsProposed)
        RefreshAllEquipments(IsProposed)
        ValidateBoilerRoom(IsProposed)
        RefreshResultsSummary()
        _MainController.UpdateHeatRecoveryStream(String.Empty, IsProposed)
    End Sub
    ''' <summary>
    ''' Delete deaerator and update it state if it is referencing on any operation
    ''' and remove any referencing in HR unit bank.
    ''' </summary>
    Public Sub DeaeratorDelete(ByVal Name As String, ByVal IsProposed As Boolean)
        Dim lintIndex As Integer = -1
        Dim lobjDeaerator As Deaerator = Nothing
        Dim lobjBoilerroom As Boilerroom = mobjBoilerRoomProject.Room(IsProposed)

        lintIndex = lobjBoilerroom.Deaerators.IndexOf(Name)
        ' Reference clearing and removal only happen when the deaerator exists in the room;
        ' otherwise only the name release and refreshes run.
        If lintIndex > -1 Then
            lobjDeaerator = lobjBoilerroom.Deaerators.Item(lintIndex)
            ' Boilers linked through DeaeratorName are unlinked, and every boiler's form is
            ' refreshed so open views drop the deleted deaerator.
            For Each lobjBoiler As Boiler_System.IBoiler In lobjBoilerroom.Boilers
                If lobjBoiler.DeaeratorName.Equals(Name) Then
                    lobjBoiler.DeaeratorName = ""
                End If
                UpdateForm(lobjBoiler.Name, IsProposed)
            Next
            ' A blowdown records its consumer in UsedBy, which is cleared when it names this
            ' deaerator.
            For Each lobjBlowdown As Blowdown_System.IBlowdown In lobjBoilerroom.Blowdowns
                If lobjBlowdown.UsedBy.Equals(Name) Then
                    lobjBlowdown.UsedBy = ""
                End If
            Next
            ' Flash condensers can also point at a deaerator, and those links are cleared the same
            ' way.
            For Each lobjFlashCondenser As FlashCondenser_System.IFlashCondenser In lobjBoilerroom.FlashCondensers
                If lobjFlashCondenser.DeaeratorName.Equals(Name) Then
                    lobjFlashCondenser.DeaeratorName = ""
                End If
            Next
            ' The list entry is removed last, after every reference to it has been cleared.
            lobjBoilerroom.Deaerators.RemoveAt(lintIndex)
        End If

        lobjBoilerroom.RemoveName(Name)
        ' Listeners are told the deaerator list changed before equipment is refreshed and the room
        ' revalidated.
        DeaeratorListChanged(IsProposed)
        RefreshAllEquipments(IsProposed)
        ValidateBoilerRoom(IsProposed)
        RefreshResultsSummary()
        _MainController.UpdateHeatRecoveryStream(String.Empty, IsProposed)
    End Sub
    ''' <summary>
    ''' Delete economizer and update it state if it is referencing on any operation
    ''' remove any referencing in HR unit bank and in HR balance.
    ''' </summary>
    Public Sub EconomizerDelete(ByVal Name As String, ByVal IsProposed As Boolean)
        Dim lintIndex As Integer = -1
        Dim lobjBoilerroom As Boilerroom = mobjBoilerRoomProject.Room(IsProposed)

        lintIndex = lobjBoilerroom.Economizers.IndexOf(Name)
        ' Boiler links are cleared whether or not the economizer was found, and every boiler form
        ' is refreshed.
        For Each lobjBoiler As Boiler_System.IBoiler In lobjBoilerroom.Boilers
            If lobjBoiler.EconomizerName.Equals(Name) Then lobjBoiler.EconomizerName = ""

            UpdateForm(lobjBoiler.Name, IsProposed)
        Next
        ' Economizers can reference another economizer through EconomizerName. The loop also
        ' visits the economizer being deleted, so its form is updated while it is still in the
        ' list.
        For Each lobjEconomizer As Economizer_System.IEconomizer In lobjBoilerroom.Economizers
            If lobjEconomizer.EconomizerName.Equals(Name) Then
                lobjEconomizer.EconomizerName = ""
            End If
            UpdateForm(lobjEconomizer.Name, IsProposed)
        Next
        If lintIndex > -1 Then
            ' The economizer's division is named by the economizer name itself and sits on its
            ' StreamName. It is read before RemoveAt removes the item.
            DeleteHeatRecoveryDivision(lobjBoilerroom.Economizers.Item(lintIndex).StreamName, Name, IsProposed)
            lobjBoilerroom.Economizers.RemoveAt(lintIndex)
        End If

        lobjBoilerroom.RemoveName(Name)
        ' The economizer list change is announced with an empty second argument, as
        ' BoilerListChanged is.
        EconomizerListChanged(IsProposed, "")
        RefreshAllEquipments(IsProposed)
        RefreshResultsSummary()
        _MainController.UpdateHeatRecoveryStream(String.Empty, IsProposed)
    End Sub
    ''' <summary>
    ''' Delete FlashCondenser and update it state.
    ''' </summary>
    Public Sub FlashCondenserDelete(ByVal Name As String, ByVal IsProposed As Boolean)
        Dim lintIndex As Integer = -1
        Dim lobjBoilerroom As Boilerroom = mobjBoilerRoomProject.Room(IsProposed)

        lintIndex = lobjBoilerroom.FlashCondensers.IndexOf(Name)
        If lintIndex > -1 Then
            ' A flash condenser's division is keyed by its bare name on FlashStreamName, read
            ' before the item is removed.
            DeleteHeatRecoveryDivision(lobjBoilerroom.FlashCondensers.Item(lintIndex).FlashStreamName, Name, IsProposed)
            lobjBoilerroom.FlashCondensers.RemoveAt(lintIndex)
        End If

        lobjBoilerroom.RemoveName(Name)
        RefreshAllEquipments(IsProposed)
        ValidateBoilerRoom(IsProposed)
        RefreshResultsSummary()
        _MainController.UpdateHeatRecoveryStream(String.Empty, IsProposed)
    End Sub
    ''' <summary>
    ''' Delete waterheater and update it state if it is referencing on any operation.
    ''' </summary>
    Public Sub WaterheaterDelete(ByVal Name As String, ByVal IsProposed As Boolean)
        Dim lintIndex As Integer = -1
        Dim lobjBoilerroom As Boilerroom = mobjBoilerRoomProject.Room(IsProposed)

        ' A water heater only needs removal from its list; no references in other equipment or
        ' heat-recovery divisions are touched here.
        lintIndex = lobjBoilerroom.WaterHeaters.IndexOf(Name)
        If lintIndex > -1 Then lobjBoilerroom.WaterHeaters.RemoveAt(lintIndex)

        ' The refresh sequence runs even when the name was not found in the list.
        lobjBoilerroom.RemoveName(Name)
        RefreshAllEquipments(IsProposed)
        ValidateBoilerRoom(IsProposed)
        RefreshResultsSummary()
        _MainController.UpdateHeatRecoveryStream(String.Empty, IsProposed)
    End Sub
    ''' <summary>
    ''' Delete form view in form manager by passing its key name.
    ''' </summary>
    Public Sub CloseForm(ByVal Name As String)
        ' marrForms maps a form key name to an Equipmentform entry that wraps the open form.
        If marrForms.Contains(Name) Then
            Dim lFormData As Equipmentform = CType(marrForms.Item(Name), Equipmentform)
            ' A form that is already disposing is not closed or disposed again, but its entry is
            ' still removed below.
            If Not lFormData.Form.Disposing Then
                lFormData.Form.Close()
                lFormData.Form.Dispose()
            End If
            ' The entry is removed in both cases, so the name no longer counts as an open form.
            marrForms.Remove(Name)
        End If
    End Sub
    ''' <summary>
    ''' Update data state if view object of this model is close.
    ''' </summary>
    Public Sub FormClosed(ByVal Name As String) Implements Boiler_Room.IGenericFormController.FormClosed
        ' This may be called when no form dictionary exists yet, so a missing dictionary simply
        ' returns.
        If marrForms Is Nothing Then Exit Sub
        ' Only the bookkeeping entry is removed; the form itself is closing on its own and is not
        ' touched here.
        If marrForms.Contains(Name) Then
            marrForms.Remove(Name)
        End If
    End Sub
    ''' <summary>
    ''' Verify if this model is already open in the formManager by passing it key.
    ''' </summary>
    Public Overrides Function ContainForm(ByVal FormName As String) As Boolean
        ' A form counts as open when its key is in marrForms.
        If marrForms.ContainsKey(FormName) Then
            Return True
        ElseIf FormName = GetString(STR_BOILER_RESULTS_SUMMARY, LanguageSelection.Active) Then
            Return True
        Else
            Return False
        End If
    End Function
End Class
End Namespace
