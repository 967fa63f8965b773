' Keeps the open boiler-room equipment forms in step with the project's base and proposed boiler
' rooms. Change handlers walk the marrForms dictionary, which is keyed by form caption, and
' refresh or revalidate the matching forms. Economizer checklists are filled from the base or
' proposed room's economizer list. Renaming updates both rooms first, then rebinds the form's Base
' by index, then re-keys marrForms. Creation methods prompt for a name and a case type, add the
' new object to the chosen room or rooms, and then load its form and raise tree and creation
' events.
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Util
Imports GalviNor.Integration.LanguageResources

Namespace Boiler_Room
    Partial Public Class BoilerRoomController
        Inherits BaseFramework.Controller.AUtilityController 'Extends the AUtilityController, that provide base services destinated at communication with BaseFramework.
        Implements IHRToBoilerTunnel
        Implements IDeaeratorFormController
        Implements IEconomizerFormController
        Implements IBoilerFormController
        Implements IWaterheaterFormController
        Implements IFlashCondenserFormController

#Region "Events from other sources"

#Region "Handles change events from clients (Feedwater -> curve tool)"
        ''' <summary>
        ''' Refreshes only the open boiler and deaerator forms, since those are the forms that show
        ''' feedwater choices; forms without a BoilerForm are skipped.
        ''' </summary>
        Private Sub FeedwaterListChanged()
            For Each frm As Equipmentform In marrForms.Values
                If frm.BoilerForm IsNot Nothing Then
                    Select Case frm.EquipmentType
                        Case BaseFramework.BaseEquipmentType.BOILER
                            frm.BoilerForm.RefreshForm()
                        Case BaseFramework.BaseEquipmentType.DEAERATOR
                            frm.BoilerForm.RefreshForm()
                    End Select
                End If
            Next
        End Sub
#End Region

#End Region

#Region "Events from the BoilerRoom"
        ''' <summary>
        ''' EconomizerName is the economizer that raised the change; its own form does not get its
        ''' checklist rebuilt but is still validated and refreshed.
        ''' </summary>
        Private Sub EconomizerListChanged(IsProposed As Boolean, Optional EconomizerName As String = "")
            Dim lFrm As Economizer_System.frmEconomizer = Nothing
            For Each frm As Equipmentform In marrForms.Values
                If frm.BoilerForm IsNot Nothing Then
                    If frm.EquipmentType = BaseFramework.BaseEquipmentType.ECONOMIZER Then
                        ' IsProposed picks which side of each economizer form is rebuilt and
                        ' validated; the other side is left alone.
                        If IsProposed = False Then
                            lFrm = DirectCast(frm.BoilerForm, Economizer_System.frmEconomizer)
                            ' A form whose Base is Nothing keeps its list, and so does the form
                            ' whose Base name equals EconomizerName. With the default empty name,
                            ' every form that has a Base gets its list rebuilt.
                            If lFrm.Base IsNot Nothing AndAlso lFrm.Base.Name <> EconomizerName Then
                                UpdateEconomizerList(DirectCast(frm.BoilerForm, Economizer_System.frmEconomizer), IsProposed)
                            End If
                            ' Validation and RefreshForm run for every economizer form, including
                            ' the skipped ones, so their error state follows the new list.
                            frm.BoilerForm.ValidateBase(Nothing)
                        Else
                            lFrm = DirectCast(frm.BoilerForm, Economizer_System.frmEconomizer)
                            If lFrm.Proposed IsNot Nothing AndAlso lFrm.Proposed.Name <> EconomizerName Then
                                UpdateEconomizerList(DirectCast(frm.BoilerForm, Economizer_System.frmEconomizer), IsProposed)
                            End If
                            frm.BoilerForm.ValidateProposed(Nothing)
                        End If
                        frm.BoilerForm.RefreshForm()
                    End If
                End If
            Next
        End Sub
#End Region

#Region "Methods called by the Boiler_Room Forms (BoilerRoom, Boiler, Deaerator, Economizer)"
#Region "Handles update to the Economizer list in loads boiler forms"
        'Primarly called withing boiler form on load 
        'Handles economizer to be loaded in the boiler form and load the right set of economizer for both base and proposed cases. 
        Public Sub UpdateEconomizerList(frm As Economizer_System.frmEconomizer, IsProposed As Boolean)
            ' Each checklist gets three lists from the same room, all computed for this form's
            ' Name: the items to show, the items disabled because they are excluded, and the items
            ' checked.
            If IsProposed = False Then
                ' AllItems is cleared before it is replaced, so the old item collection is emptied
                ' even if something else still holds a reference to it.
                frm.BaseEconomizers.AllItems.Clear()
                frm.BaseEconomizers.AllItems = mobjBoilerRoomProject.BaseBoilerroom.Economizers.NameList(BaseFramework.enumNameFilterType.NoEconomizer, frm.Name)
                frm.BaseEconomizers.DisabledItems = mobjBoilerRoomProject.BaseBoilerroom.Economizers.GenerateExclusionList(frm.Name)
                ' CheckedItems is assigned last, after AllItems and DisabledItems describe the
                ' current room.
                frm.BaseEconomizers.CheckedItems = mobjBoilerRoomProject.BaseBoilerroom.Economizers.NameList(BaseFramework.enumNameFilterType.EconomizerName, frm.Name)
            Else
                ' Same sequence as the base branch, but read from ProposedBoilerroom, so the
                ' proposed checklist never shows base-room economizers.
                frm.ProposedEconomizers.AllItems.Clear()
                frm.ProposedEconomizers.AllItems = mobjBoilerRoomProject.ProposedBoilerroom.Economizers.NameList(BaseFramework.enumNameFilterType.NoEconomizer, frm.Name)
                frm.ProposedEconomizers.DisabledItems = mobjBoilerRoomProject.ProposedBoilerroom.Economizers.GenerateExclusionList(frm.Name)
                frm.ProposedEconomizers.CheckedItems = mobjBoilerRoomProject.ProposedBoilerroom.Economizers.NameList(BaseFramework.enumNameFilterType.EconomizerName, frm.Name)
            End If
        End Sub
#End Region

#Region "Looks for all links related to a boiler in both baseBoilerroom and proposedBoilerroom"
        ''' <summary>
        ''' The lookup is made only in the base boiler room; a name not found there returns an empty
        ''' list, never Nothing.
        ''' </summary>
        Public Function FindAllBoilerLinks(Name As String) As Generic.List(Of String)
            Dim lRetVal As New Generic.List(Of String)
            Dim lBoiler As Boiler_System.IBoiler = mobjBoilerRoomProject.BaseBoilerroom.Boilers.Find(Name) 'Lookup the boiler in the base boiler room
            If lBoiler Is Nothing Then Return lRetVal                   'If unable to find, return empty list
            ' Each link name is added only when it is set, in the order blowdown, deaerator,
            ' economizer, feedwater. A boiler with only a deaerator gives a one-item list.
            If Not IsNullOrEmptyString(lBoiler.BlowdownName) Then lRetVal.Add(lBoiler.BlowdownName)
            If Not IsNullOrEmptyString(lBoiler.DeaeratorName) Then lRetVal.Add(lBoiler.DeaeratorName)
            If Not IsNullOrEmptyString(lBoiler.EconomizerName) Then lRetVal.Add(lBoiler.EconomizerName)
            ' The feedwater name counts as a link only when no deaerator is in place.
            If Not IsNullOrEmptyString(lBoiler.FeedWaterName) And Not lBoiler.HasDeaeratorInPlace Then lRetVal.Add(lBoiler.FeedWaterName)
            Return lRetVal
        End Function
#End Region
#End Region

#Region "Methods"
#Region "This method will rename current form"
        ''' <summary>
        ''' Works on the active MDI child and does nothing if there is none or if its caption is not
        ''' a key in marrForms.
        ''' </summary>
        Public Sub RenameCurrentForm()
            Dim lActiveForm As String
            Dim lName As String = ""
            If _MainController.MainForm.ActiveMdiChild Is Nothing Then Exit Sub
            lActiveForm = _MainController.MainForm.ActiveMdiChild.Text
            If Not marrForms.ContainsKey(lActiveForm) Then Exit Sub


            ' Keeps prompting until a usable name is given. An empty answer, or the current name,
            ' ends the method with nothing changed. A name that IsValidName rejects shows a
            ' message and prompts again.
            Do While IsNullOrEmptyString(lName)
                lName = BaseFramework.CustomControl.InputBox.GetInput(ResourcesUtil.GetString(STR_MESS_BOX_ENTER_NEW_NAME) & lActiveForm, ResourcesUtil.GetString(STR_MESS_BOX_RENAMING) & lActiveForm, lActiveForm, True, _MainController.ColorTheme)
                If lName.Equals("") Or lName.Equals(lActiveForm) Then Exit Sub
                If Not _MainController.IsValidName(lName, False) Then
                    MessageBox.Show(ResourcesUtil.GetString(STR_MESS_BOX_NEW_NAME_ALREADY_IN_USE))
                    lName = ""
                End If
            Loop

            ' Fetched before the key is replaced at the end, while marrForms is still keyed by the
            ' old caption.
            Dim lBoilerForm As Equipmentform = marrForms(lActiveForm)
            ' The base boiler room is renamed, and the proposed boiler room when it exists.
            mobjBoilerRoomProject.BaseBoilerroom.Rename(lActiveForm, lName, lBoilerForm.EquipmentType)
            ' Rename is called with the equipment type, so both rooms rename the matching item of
            ' that type.
            If mobjBoilerRoomProject.ProposedBoilerroom IsNot Nothing Then mobjBoilerRoomProject.ProposedBoilerroom.Rename(lActiveForm, lName, lBoilerForm.EquipmentType)
            ' The error log is keyed by the old name, so it is cleared before that name stops
            ' being used.
            RemoveErrorLog(lActiveForm) 'Clean all the errors
            lBoilerForm.Form.Text = lName

            ' BaseRoomIndex is read after the rename and used as the position in the matching
            ' base-room list; this relies on renaming leaving the item at the same index.
            Dim lIndex As Integer = lBoilerForm.BoilerForm.BaseRoomIndex 'Index should remain the same in the two generated lists.
            ' Each branch casts to the form interface for its equipment type, rebinds Base to the
            ' renamed base-room object, and redraws the form. Types not listed here keep their
            ' Base binding.
            Select Case lBoilerForm.EquipmentType
                Case BaseFramework.BaseEquipmentType.BOILER
                    With (DirectCast(lBoilerForm.BoilerForm, Boilerroom_System.IBoilerForm(Of Boiler_System.Boiler)))
                        .Base = mobjBoilerRoomProject.BaseBoilerroom.Boilers(lIndex)
                        .RefreshForm()
                    End With
                Case BaseFramework.BaseEquipmentType.BLOWDOWN
                    With (DirectCast(lBoilerForm.BoilerForm, Boilerroom_System.IBoilerForm(Of Blowdown_System.Blowdown)))
                        .Base = mobjBoilerRoomProject.BaseBoilerroom.Blowdowns(lIndex)
                        .RefreshForm()
                    End With
                Case BaseFramework.BaseEquipmentType.FLASHCONDENSER
                    With (DirectCast(lBoilerForm.BoilerForm, Boilerroom_System.IBoilerForm(Of FlashCondenser_System.FlashCondenser)))
                        .Base = mobjBoilerRoomProject.BaseBoilerroom.FlashCondensers(lIndex)
                        .RefreshForm()
                    End With
                Case BaseFramework.BaseEquipmentType.DEAERATOR
                    With (DirectCast(lBoilerForm.BoilerForm, Boilerroom_System.IBoilerForm(Of Deaerator_System.Deaerator)))
                        .Base = mobjBoilerRoomProject.BaseBoilerroom.Deaerators(lIndex)
                        .RefreshForm()
                    End With
                Case BaseFramework.BaseEquipmentType.ECONOMIZER
                    With (DirectCast(lBoilerForm.BoilerForm, Boilerroom_System.IBoilerForm(Of Economizer_System.Economizer)))
                        .Base = mobjBoilerRoomProject.BaseBoilerroom.Economizers(lIndex)
                        .RefreshForm()
                    End With
                Case BaseFramework.BaseEquipmentType.WATERHEATER
                    With (DirectCast(lBoilerForm.BoilerForm, Boilerroom_System.IBoilerForm(Of WaterHeater_System.WaterHeater)))
                        .Base = mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters(lIndex)
                        .RefreshForm()
                    End With
            End Select

            ' The form is re-keyed under the new caption so later caption lookups, such as the one
            ' at the start of this method, find it again.
            marrForms.Remove(lActiveForm)               'Update main list of forms to save with new name
            marrForms.Add(lName, lBoilerForm)
        End Sub
#End Region

#Region "Brings a form with name or typename (if type = true) to the foreground"
        ''' <summary>
        ''' Matches on the form's caption, not on marrForms keys or type names; only the first match
        ''' is brought forward. An unknown name does nothing.
        ''' </summary>
        Public Sub BringToFront(ByVal Name As String)
            Dim lForm As Equipmentform
            For Each lForm In marrForms.Values
                If lForm.Form.Text.Equals(Name) Then
                    Console.Out.WriteLine(String.Concat("Jump to ", Name))
                    lForm.Form.BringToFront()
                    Return
                End If
            Next
        End Sub
#End Region
#End Region

#Region "Methods for menus deprecated"
        ''' <summary>
        ''' Builds the Insert menu. The boiler item is always present; the other items appear only
        ''' once a boiler room exists.
        ''' </summary>
        <Obsolete>
        Private Function GenerateMenu() As List(Of ToolStripItem)
            Dim lRetVal As New List(Of ToolStripItem)

            Dim lBoilerMenu As ToolStripItem = New ToolStripMenuItem(ResourcesUtil.GetString(STR_MENU_BOILER))
            lBoilerMenu.Name = "BoilerInsert"
            AddHandler lBoilerMenu.Click, AddressOf InsertBoilerMenu_Click
            lRetVal.Add(lBoilerMenu)

            ' With neither room created, only the boiler insert item is returned.
            If mobjBoilerRoomProject.BaseBoilerroom Is Nothing And mobjBoilerRoomProject.ProposedBoilerroom Is Nothing Then Return lRetVal

            'MENU for heat recovery
            Dim lHRMenu As New ToolStripMenuItem(ResourcesUtil.GetString(STR_MENU_HEAT_RECOVERY))
            ' Heat-recovery equipment (blowdown, condensing economizer, flash condenser) is
            ' grouped under one parent item; deaerator stays top-level.
            lHRMenu.Name = "HeatRecoveryInsert"

            lBoilerMenu = New ToolStripMenuItem(ResourcesUtil.GetString(STR_MENU_BLOWDOWN))
            lBoilerMenu.Name = "BlowdownInsert"
            AddHandler lBoilerMenu.Click, AddressOf InsertBlowdownMenu_Click
            lHRMenu.DropDownItems.Add(lBoilerMenu)

            lBoilerMenu = New ToolStripMenuItem(ResourcesUtil.GetString(STR_MENU_CONDENSING_ECONOMIZER))
            lBoilerMenu.Name = "EconomizerInsert"
            AddHandler lBoilerMenu.Click, AddressOf InsertEconomizerMenu_Click
            lHRMenu.DropDownItems.Add(lBoilerMenu)

            lBoilerMenu = New ToolStripMenuItem(ResourcesUtil.GetString(STR_MENU_FLASH_RECOVERY))
            lBoilerMenu.Name = "FlashCondenserInsert"
            AddHandler lBoilerMenu.Click, AddressOf InsertFlashCondenserMenu_Click
            lHRMenu.DropDownItems.Add(lBoilerMenu)

            lRetVal.Add(lHRMenu)

            lBoilerMenu = New ToolStripMenuItem(ResourcesUtil.GetString(STR_MENU_DEAERATOR))
            lBoilerMenu.Name = "DeaeratorInsert"
            AddHandler lBoilerMenu.Click, AddressOf InsertDeaeratorMenu_Click
            lRetVal.Add(lBoilerMenu)

            ' The non-boiler items are enabled when either room has at least one boiler and
            ' disabled otherwise, since the other equipment attaches to boilers.
            If mobjBoilerRoomProject.BaseBoilerroom.Boilers.Count > 0 Or mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Count > 0 Then ChangeBoilerSubitems(lRetVal, True) Else ChangeBoilerSubitems(lRetVal, False)
            Return lRetVal
        End Function

        ''' <summary>
        ''' Acts only on the top-level items: the heat-recovery parent and the deaerator item follow
        ''' Enabled, but their drop-down children are not touched. The item named BoilerInsert is
        ''' skipped by name, so the name set when the menu is built must match.
        ''' </summary>
        Private Shared Sub ChangeBoilerSubitems(InsertMenu As List(Of ToolStripItem), Enabled As Boolean)
            For Each lItem As ToolStripItem In InsertMenu
                If Not lItem.Name.Equals("BoilerInsert") Then lItem.Enabled = Enabled
            Next
        End Sub
#End Region

#Region "Method for creation of boiler_system (Boiler, FlashCondenser, Economizer, Deaerator, WaterHeater)"
        ''' <summary>
        ''' Routes creation by type; steam boiler, hot water boiler, generic boiler and water heater
        ''' all share one path. Other types fall through without effect.
        ''' </summary>
        Public Sub AddNewEquipment(EquipmentType As BaseFramework.BaseEquipmentType)
            Select Case EquipmentType
                Case BaseFramework.BaseEquipmentType.BOILER, BaseFramework.BaseEquipmentType.WATERHEATER, BaseFramework.BaseEquipmentType.STEAMBOILER, BaseFramework.BaseEquipmentType.HOTWATERBOILER
                    AddNewBoilerOrWaterHeater(EquipmentType)
                Case BaseFramework.BaseEquipmentType.FLASHCONDENSER
                    AddNewFlashCondenser()
                Case BaseFramework.BaseEquipmentType.DEAERATOR
                    ' The deaerator path gets an empty string as its argument.
                    AddNewDeaerator("")
                Case BaseFramework.BaseEquipmentType.ECONOMIZER
                    AddNewEconomizer()
                Case BaseFramework.BaseEquipmentType.BLOWDOWN
                    AddNewBlowdown()
            End Select
        End Sub
#Region "Handles new instance of a waterheater"
        ''' <summary>
        '''   Handles new instance of a watherheater
        ''' </summary>
        ''' <remarks></remarks>
        Public Function AddNewWaterHeater() As String
            Dim lName2 As String = ""
            Dim lName As StructInput
            ' Loops while no accepted name exists. Cancelling or an empty name returns an empty
            ' string. A rejected name asks a yes/no question: Yes prompts again, any other answer
            ' returns an empty string.
            While lName2 = ""
                lName = InputBox.GetInputAndCaseType(ResourcesUtil.GetString(STR_DIAL_BOX_NEW_WATER_HEATER), ResourcesUtil.GetString(STR_DIAL_BOX_NEW_WATER_HEATER_TITLE), lName2)
                lName2 = lName.Name
                If lName2.Equals("") Then Return ""
                If Not _MainController.IsValidName(lName2, False) Then lName2 = ""
                If lName2.Equals("") Then
                    If DialogResult.Yes = MessageBox.Show(ResourcesUtil.GetString(STR_DIAL_BOX_ABORT_NEW_WATER_HEATER), ResourcesUtil.GetString(STR_INVALID_NAME_OR_ALREADY_USED), MessageBoxButtons.YesNo) Then
                        lName2 = ""
                    Else : Return ""
                    End If
                End If
            End While

            Dim lHeater As WaterHeater_System.IWaterHeater = Nothing 'Instance of the created heater
            ' IsBase and IsProposed can both be true, and then a separate WaterHeater with the
            ' same name is added to each room.
            If lName.IsBase Then
                ' When this room is missing, new instances are assigned to both the base and the
                ' proposed room together.
                If mobjBoilerRoomProject.BaseBoilerroom Is Nothing Then
                    mobjBoilerRoomProject.BaseBoilerroom = New Boiler_Room.Boilerroom_System.Boilerroom(Me)
                    mobjBoilerRoomProject.ProposedBoilerroom = New Boiler_Room.Boilerroom_System.Boilerroom(Me)
                End If
                lHeater = New WaterHeater_System.WaterHeater(lName2)
                mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters.Add(lHeater)
                ' UpdateNames runs after each add, so the room's name lists include the new heater
                ' before its form is loaded.
                mobjBoilerRoomProject.BaseBoilerroom.UpdateNames()
            End If

            If lName.IsProposed Then
                If mobjBoilerRoomProject.ProposedBoilerroom Is Nothing Then
                    mobjBoilerRoomProject.BaseBoilerroom = New Boiler_Room.Boilerroom_System.Boilerroom(Me)
                    mobjBoilerRoomProject.ProposedBoilerroom = New Boiler_Room.Boilerroom_System.Boilerroom(Me)
                End If
                lHeater = New WaterHeater_System.WaterHeater(lName2)
                mobjBoilerRoomProject.ProposedBoilerroom.WaterHeaters.Add(lHeater)
                mobjBoilerRoomProject.ProposedBoilerroom.UpdateNames()
            End If

            ' The form is loaded and the events are raised only after both rooms hold the new
            ' heater, so handlers see the final lists.
            LoadWaterHeater(lName2, False, True)
            RaiseControllerTreeChanged()
            RaiseNewEquipmentCreated(lName2)
            _MainController.SelectNavigationPaneTab(BaseFramework.enumModuleType.Boiler)
            ' The boiler-room entry is refreshed only while the project holds at most one boiler.
            If Not ContainMoreThanOneBoiler() Then _MainController.RefreshDisabledEquipment(BaseFramework.BaseEquipmentType.BOILERROOM) 'Refresh boilerroom to enable conversion boiler to water heater.

            ' Returns the created name; callers get an empty string whenever creation was
            ' abandoned.
            Return lName2
        End Function
#End Region
#Region "Handles new instanc of Heatrecoverystream"
        Public Sub AddNewHeatRecoveryStream() Implements Boiler_Room.IGenericFormController.AddNewHeatRecoveryStream
            ' Without a main controller there is nothing to create the stream, so the call is
            ' silently ignored.
            If _MainController Is Nothing Then Exit Sub
            _MainController.CreateNewHeatRecoveryStream()
        End Sub
#End Region

        ''' <summary>
        ''' Creates a steam boiler using the same prompt-and-retry loop as the water heater path,
        ''' but checks with IsNullOrEmptyString, so a Nothing name also ends it.
        ''' </summary>
        <Obsolete>
        Private Function AddNewBoilerOnly() As String
            Dim lName2 As String = ""
            Dim lName As StructInput

            While lName2 = ""
                lName = InputBox.GetInputAndCaseType(ResourcesUtil.GetString(STR_DIAL_BOX_NEW_STEAM_BOILER), ResourcesUtil.GetString(STR_DIAL_BOX_NEW_STEAM_BOILER_TITLE), lName2)
                lName2 = lName.Name
                If IsNullOrEmptyString(lName2) Then Return ""
                If Not _MainController.IsValidName(lName2, False) Then lName2 = ""
                If IsNullOrEmptyString(lName2) Then
                    If DialogResult.Yes = MessageBox.Show(ResourcesUtil.GetString(STR_DIAL_BOX_ABORT_NEW_STEAM_BOILER), ResourcesUtil.GetString(STR_INVALID_NAME_OR_ALREADY_USED), MessageBoxButtons.YesNo) Then
                        lName2 = ""
                    Else
                        Return ""
                    End If
                End If
            End While

            'Add it to the BaseBoilerroom
            Dim lBoiler As Boiler_System.IBoiler = Nothing 'Used as a temporary boiler instance
            If lName.IsBase Then
                If mobjBoilerRoomProject.BaseBoilerroom Is Nothing Then
                    mobjBoilerRoomProject.BaseBoilerroom = New Boiler_Room.Boilerroom_System.Boilerroom(Me)
                    mobjBoilerRoomProject.ProposedBoilerroom = New Boiler_Room.Boilerroom_System.Boilerroom(Me)
                End If
                lBoiler = New Boiler_System.Boiler(lName2)

                mobjBoilerRoomProject.BaseBoilerroom.Boilers.Add(lBoiler)
                mobjBoilerRoomProject.BaseBoilerroom.UpdateNames()
                ' BoilerListChanged is raised per room, with False for base and True for proposed,
                ' right after that room's list is updated.
                BoilerListChanged(False, "")
            End If

            'Add it to the proposedBoilerroom
            If lName.IsProposed Then
                ' As in the base branch, a missing proposed room causes both rooms to be replaced
                ' with new instances.
                If mobjBoilerRoomProject.ProposedBoilerroom Is Nothing Then
                    mobjBoilerRoomProject.BaseBoilerroom = New Boiler_Room.Boilerroom_System.Boilerroom(Me)
                    mobjBoilerRoomProject.ProposedBoilerroom = New Boiler_Room.Boilerroom_System.Boilerroom(Me)
                End If
                lBoiler = New Boiler_System.Boiler(lName2)
                ' The first boiler added to an empty proposed room becomes the special case: its
                ' production is computed through CalculateMainBoilerModifiedProduction, and its
                ' name is stored as the project's PrimaryBoilerName. Later proposed boilers are
                ' plain boilers.
                If mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Count = 0 Then
                    lBoiler.IsSpecialCase = True
                    lBoiler.SetSpecialCaseBoilerProduction(AddressOf CalculateMainBoilerModifiedProduction)
                    mobjBoilerRoomProject.PrimaryBoilerName = lName2
                End If

                mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Add(lBoiler)
                mobjBoilerRoomProject.ProposedBoilerroom.UpdateNames()
                BoilerListChanged(True, "")
            End If

            ' The form is loaded after both rooms are updated, and then the tree and creation
            ' events are raised in the same order as for water heaters.
            LoadBoiler(lName2, False, True)
            RaiseControllerTreeChanged()
            RaiseNewEquipmentCreated(lName2)
            _MainController.SelectNavigationPaneTab(BaseFramework.enumModuleType.Boiler) 'Seleect boilerequipemnt tab to display
            ' The boiler-room entry is refreshed only while the project holds at most one boiler.
            If Not ContainMoreThanOneBoiler() Then _MainController.RefreshDisabledEquipment(BaseFramework.BaseEquipmentType.BOILERROOM) 'Refresh boilerroom to prevent enabling boiler conversion in None boiler tages.

            Return lName2
        End Function
#End Region

    End Class
End Namespace
