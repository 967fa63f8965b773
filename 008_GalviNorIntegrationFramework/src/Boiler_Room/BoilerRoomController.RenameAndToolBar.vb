' Keeps the boiler-room equipment names, menus and toolbar in step with the project held in
' mobjBoilerRoomProject, which may have a base room, a proposed room or both. The interactive
' Rename overload asks for a name, checks it through _MainController, and hands it to the
' two-argument Rename. That method renames the project item and its stream exchangers, drops and
' closes the old form, logs messages and refreshes the forms, tree and boiler list; LoadEquipment
' then reopens the form under the new name. The boiler-count helpers decide which toolbar buttons
' and room-menu items are enabled. The tree-node helpers give equipment in both rooms a single
' node.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util.Form

Namespace Boiler_Room
    Partial Public Class BoilerRoomController
        Inherits AUtilityController
        Implements IHRToBoilerTunnel _
            , IDeaeratorFormController _
            , IEconomizerFormController _
            , IBoilerFormController _
            , IWaterheaterFormController _
            , IFlashCondenserFormController

        ''' <summary>
        ''' Rename equipment
        ''' </summary>
        ''' <param name="OldName"></param>
        ''' <param name="NewName"></param>
        ''' <remarks></remarks>
        Public Overrides Sub Rename(OldName As String, NewName As String)
            ' Retrieve form
            Dim objForm As Equipmentform = marrForms(OldName)
            ' NONE is the fallback. It stays NONE when neither room is present or neither knows
            ' OldName, and then the plain (non-blowdown) stream exchanger branch is taken.
            Dim EquipmentType As BaseEquipmentType = BaseEquipmentType.NONE

            ' Identify equipment type
            If Not mobjBoilerRoomProject.BaseBoilerroom Is Nothing Then
                ' The type is looked up before the project rename below, while the lookup still
                ' uses OldName. The base room is asked first when it exists; the proposed room is
                ' asked when there is no base room or the base room does not know the name.
                EquipmentType = mobjBoilerRoomProject.BaseBoilerroom.FindEquipmentType(OldName)
            End If
            ' AndAlso skips the proposed lookup once the base room has matched, so a name known to
            ' both rooms takes the base room's type.
            If EquipmentType = BaseEquipmentType.NONE AndAlso Not mobjBoilerRoomProject.ProposedBoilerroom Is Nothing Then
                EquipmentType = mobjBoilerRoomProject.ProposedBoilerroom.FindEquipmentType(OldName)
            End If

            ' Rename mobjBoilerRoomProject item
            mobjBoilerRoomProject.Rename(OldName, NewName)

            ' Rename all streamexchanger in MainProject.
            If EquipmentType = BaseEquipmentType.BLOWDOWN Then
                ' For the Blowdown case, there are two stream exchanger to rename
                mobjBoilerRoomProject.Rename(OldName & ResourcesUtil.GetString(STR_BLOWDOWN_LIQUID_SUFFIX), NewName & ResourcesUtil.GetString(STR_BLOWDOWN_LIQUID_SUFFIX))
                ' For a blowdown named "B1", the exchangers renamed are "B1" plus the liquid
                ' suffix and "B1" plus the flash suffix, never "B1" alone. Each name is renamed
                ' once with False and once with True, as the plain branch below does.
                _MainController.RenameStreamExchanger(OldName & ResourcesUtil.GetString(STR_BLOWDOWN_LIQUID_SUFFIX), NewName & ResourcesUtil.GetString(STR_BLOWDOWN_LIQUID_SUFFIX), False)
                _MainController.RenameStreamExchanger(OldName & ResourcesUtil.GetString(STR_BLOWDOWN_LIQUID_SUFFIX), NewName & ResourcesUtil.GetString(STR_BLOWDOWN_LIQUID_SUFFIX), True)
                _MainController.RenameStreamExchanger(OldName & ResourcesUtil.GetString(STR_BLOWDOWN_FLASH_SUFFIX), NewName & ResourcesUtil.GetString(STR_BLOWDOWN_FLASH_SUFFIX), False)
                _MainController.RenameStreamExchanger(OldName & ResourcesUtil.GetString(STR_BLOWDOWN_FLASH_SUFFIX), NewName & ResourcesUtil.GetString(STR_BLOWDOWN_FLASH_SUFFIX), True)

            Else
                ' Any other equipment type, NONE included, renames the exchanger under the bare
                ' name with both flag values.
                _MainController.RenameStreamExchanger(OldName, NewName, False)
                _MainController.RenameStreamExchanger(OldName, NewName, True)
            End If

            ' Remove old form from form list
            marrForms.Remove(OldName)

            ' Actually close the form
            If Not objForm.Form Is Nothing Then
                ' The entry was already removed from marrForms above. A Nothing form means nothing
                ' is open to close, and the entry is still dropped. While it closes, its controls
                ' validate and hand back the equipment under the old name: that is not taken.
                IsClosing = True
                objForm.Form.Close()
                IsClosing = False
            End If

            ' Manually remove the TDI tab
            _MainController.CloseTabbedDocument(OldName)

            ' Display renaming messages
            Dim errors As New Stack(Of BaseFramework.ValidationItem)
            ' Both items carry Message severity and the NONE type, so they are logged as notices
            ' and not as validation errors. A Stack enumerates the last push first, so anything
            ' that walks it meets the proposed entry before the base one.
            errors.Push(New BaseFramework.ValidationItem(OldName & ResourcesUtil.GetString(STR_BASE_SMALL), "", BaseFramework.enumSeverity.Message, 0, BaseFramework.BaseEquipmentType.NONE))
            errors.Push(New BaseFramework.ValidationItem(OldName & ResourcesUtil.GetString(STR_PROPOSED_SMALL), "", BaseFramework.enumSeverity.Message, 0, BaseFramework.BaseEquipmentType.NONE))
            _MainController.AddErrorLog(errors)

            ' Redo configuration listing
            RefreshAllForms(False)
            ' Both calls are needed, one with False and one with True, the same pair used for the
            ' boiler list below. Leaving one out would leave one set of forms listing the old
            ' name.
            RefreshAllForms(True)

            ' Redo controller treelist
            RaiseControllerTreeChanged()

            ' Update boiler selection list
            If EquipmentType = BaseEquipmentType.BOILER Then
                ' Only a boiler rename updates the boiler selection lists. The empty string is
                ' passed with both flag values.
                BoilerListChanged(False, "")
                BoilerListChanged(True, "")
            End If

        End Sub

        ''' <summary>
        ''' Retreive a new name before calling Rename to validate
        ''' </summary>
        ''' <param name="OldName"></param>
        ''' <remarks></remarks>
        Public Overrides Sub Rename(OldName As String) Implements Boiler_Room.IGenericFormController.Rename
            ' Nothing happens unless a form is registered under OldName, because the two-argument
            ' Rename reads and removes that entry.
            If marrForms.ContainsKey(OldName) Then
                Dim NewName As String = ""
                ' The loop ends in one of three ways: an empty entry exits the Sub, a valid name
                ' leaves NewName non-empty, or an invalid name resets NewName to "" and prompts
                ' again. The prompt is pre-filled with OldName, so accepting it unchanged still
                ' goes through the IsValidName check.
                While NewName = ""

                    ' Ask for a new name
                    NewName = CustomControl.InputBox.GetInput(ResourcesUtil.GetString(STR_INPUT_BOX_ENTER_NEW_NAME_EQUIPMENT),
                                                              ResourcesUtil.GetString(STR_INPUT_BOX_RENAME_TITLE) & OldName,
                                                              OldName, False, _MainController.ColorTheme)

                    ' If no name was entered, leave
                    If NewName = "" Then Exit Sub

                    ' Rename only if the new name is valid
                    If _MainController.IsValidName(NewName, True) Then
                        ' The two-argument Rename removes and closes the old form without opening
                        ' a new one. LoadEquipment must follow it to show the equipment again
                        ' under NewName.
                        Rename(OldName, NewName)

                        ' Reload equipment
                        LoadEquipment(NewName, False, True)
                    Else
                        ' Setting NewName back to "" is what keeps the While loop running after
                        ' the error box is dismissed.
                        NewName = ""
                        MessageBox.Show(ResourcesUtil.GetString(STR_INVALID_NAME_OR_ALREADY_USED),
                                        ResourcesUtil.GetString(STR_RENAME_FAILED_TITLE),
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End While
            End If
        End Sub

#Region "BoilerRoomController Event Notification"

        ''' <summary>
        ''' Either room may be Nothing. The rename notice is passed to each room that exists, so
        ''' references held in both stay consistent.
        ''' </summary>
        Public Sub EquipmentHasBeenRenamed(OldName As String, NewName As String)
            If Not mobjBoilerRoomProject.BaseBoilerroom Is Nothing Then
                mobjBoilerRoomProject.BaseBoilerroom.ReferenceRenamed(OldName, NewName)
            End If
            If Not mobjBoilerRoomProject.ProposedBoilerroom Is Nothing Then
                mobjBoilerRoomProject.ProposedBoilerroom.ReferenceRenamed(OldName, NewName)
            End If
        End Sub

        ''' <summary>
        ''' The sender must implement IBoilerForm, because CType throws InvalidCastException
        ''' otherwise. Its IsPrintable result goes to the main controller with the form.
        ''' </summary>
        Public Sub BoilerController_FormGotFocus(sender As Object, e As System.EventArgs)
            _MainController.FocusFormChanged(sender, CType(sender, Boilerroom_System.IBoilerForm).IsPrintable())
        End Sub

        ''' <summary>
        ''' Same work as the handler above, kept as a separate method for the results forms.
        ''' </summary>
        Public Sub BoilerResultsController_FormGotFocus(sender As Object, e As System.EventArgs)
            _MainController.FocusFormChanged(sender, CType(sender, Boilerroom_System.IBoilerForm).IsPrintable())
        End Sub

#End Region

        ''' <summary>
        ''' A water heater counts here as much as a boiler. A base room with 0 boilers and 1 water
        ''' heater returns True, and a Nothing project returns False. This result enables every
        ''' creation command except new boiler.
        ''' </summary>
        Public Function ContainAtLeastOneBoiler() As Boolean
            If mobjBoilerRoomProject Is Nothing Then Return False
            If Not mobjBoilerRoomProject.BaseBoilerroom Is Nothing Then
                If mobjBoilerRoomProject.BaseBoilerroom.Boilers.Count > 0 Then Return True
                If mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters.Count > 0 Then Return True
            End If
            If Not mobjBoilerRoomProject.ProposedBoilerroom Is Nothing Then
                If mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Count > 0 Then Return True
                If mobjBoilerRoomProject.ProposedBoilerroom.WaterHeaters.Count > 0 Then Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Only boilers are counted, and each room is checked on its own. One boiler in base and
        ''' one in proposed gives False, while two in either room gives True.
        ''' </summary>
        Private Function ContainMoreThanOneBoiler() As Boolean
            If mobjBoilerRoomProject Is Nothing Then Return False
            If Not mobjBoilerRoomProject.BaseBoilerroom Is Nothing Then
                If mobjBoilerRoomProject.BaseBoilerroom.Boilers.Count > 1 Then Return True
            End If
            If Not mobjBoilerRoomProject.ProposedBoilerroom Is Nothing Then
                If mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Count > 1 Then Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' True only when both rooms exist and both have zero boilers and zero water heaters. A
        ''' missing project or a single missing room returns False, so this is not simply the
        ''' negation of ContainAtLeastOneBoiler.
        ''' </summary>
        Private Function ContainNoBoiler() As Boolean
            If mobjBoilerRoomProject Is Nothing Then Return False
            If Not mobjBoilerRoomProject.BaseBoilerroom Is Nothing And Not mobjBoilerRoomProject.ProposedBoilerroom Is Nothing Then
                If mobjBoilerRoomProject.BaseBoilerroom.Boilers.Count = 0 And mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Count = 0 Then
                    If mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters.Count = 0 And mobjBoilerRoomProject.ProposedBoilerroom.WaterHeaters.Count = 0 Then Return True
                End If
            End If
            Return False
        End Function

        ''' <summary>
        ''' mobjBoilerRoomProject must not be Nothing here, because unlike the helpers above it is
        ''' read without a check. IsBase and IsProposed count only boilers, so a room holding just
        ''' water heaters reports False.
        ''' </summary>
        Private Function GetInputResult(Name As String) As CustomControl.StructInput

            ' Returns a test object that will be used to validate the user input
            Dim objectResult As CustomControl.StructInput
            objectResult.Name = Name
            If mobjBoilerRoomProject.BaseBoilerroom Is Nothing Then
                objectResult.IsBase = False
            Else
                objectResult.IsBase = mobjBoilerRoomProject.BaseBoilerroom.Boilers.Count > 0
            End If
            If mobjBoilerRoomProject.ProposedBoilerroom Is Nothing Then
                objectResult.IsProposed = False
            Else
                objectResult.IsProposed = mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Count > 0
            End If
            Return objectResult
        End Function

        ''' <summary>
        ''' Shared because it uses no instance state, only a resource string.
        ''' </summary>
        Private Shared Sub ShowOneBoilerMessagebox()
            MessageBox.Show(ResourcesUtil.GetString(STR_NEED_ONE_BOILER_BEFORE_ADDING_EQUIPMENT))
        End Sub

        ''' <summary>
        ''' Adds one child node per name. Node.Name is "node" plus the equipment name and Tag marks
        ''' it as equipment, and a duplicated name in Names produces two nodes with the same Name.
        ''' The context menu is always built with the EQUIPMENT type, whatever EquipmentType is
        ''' passed.
        ''' </summary>
        Private Sub AddEquipmentNodes(ByVal Node As TreeNode, ByVal Names As List(Of String), EquipmentType As BaseEquipmentType)
            Dim NewTreeNode As TreeNode = Nothing
            For Each Name As String In Names
                NewTreeNode = New TreeNode
                NewTreeNode.Text = Name
                NewTreeNode.Name = "node" & Name
                NewTreeNode.Tag = "equipmentNode"
                NewTreeNode.ImageKey = BaseMainController.EquipmentTypetoImageKey(EquipmentType, enumImageSize._16x16pixel)
                NewTreeNode.SelectedImageKey = BaseMainController.EquipmentTypetoImageKey(EquipmentType, enumImageSize._16x16pixel)
                ' A name matching the project's primary boiler replaces the type image with the
                ' boiler image and gets the tooltip, whatever list it came from. A Nothing
                ' PrimaryBoilerName makes Equals return False.
                If Name.Equals(mobjBoilerRoomProject.PrimaryBoilerName) Then
                    NewTreeNode.ImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.BOILER, enumImageSize._16x16pixel)
                    NewTreeNode.SelectedImageKey = BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.BOILER, enumImageSize._16x16pixel)
                    NewTreeNode.ToolTipText = "Primary boiler"
                End If

                NewTreeNode.ContextMenuStrip = CType(_MainController.GenerateContextMenu_LevelEquipment(Name, BaseEquipmentType.EQUIPMENT, True), ContextMenuStrip)
                Node.Nodes.Add(NewTreeNode)
            Next
        End Sub

        ''' <summary>
        ''' Only proposed names missing from BaseNames are added, so equipment present in both rooms
        ''' appears once. With base {A, B} and proposed {B, C}, only C is added here. Unlike
        ''' AddEquipmentNodes, there is no primary-boiler override.
        ''' </summary>
        Private Sub AddProposedEquipmentNodes(ByVal Node As TreeNode, ByVal BaseNames As List(Of String), ProposedNames As List(Of String), EquipmentType As BaseEquipmentType)
            Dim NewTreeNode As TreeNode = Nothing
            For Each Name As String In ProposedNames
                If Not BaseNames.Contains(Name) Then
                    NewTreeNode = New TreeNode
                    NewTreeNode.Text = Name
                    NewTreeNode.Name = "node" & Name
                    NewTreeNode.Tag = "equipmentNode"
                    NewTreeNode.ImageKey = BaseMainController.EquipmentTypetoImageKey(EquipmentType, enumImageSize._16x16pixel)
                    NewTreeNode.SelectedImageKey = BaseMainController.EquipmentTypetoImageKey(EquipmentType, enumImageSize._16x16pixel)
                    NewTreeNode.ContextMenuStrip = CType(_MainController.GenerateContextMenu_LevelEquipment(Name, BaseEquipmentType.EQUIPMENT, True), ContextMenuStrip)
                    Node.Nodes.Add(NewTreeNode)
                End If
            Next
        End Sub

        ''' <summary>
        ''' A passed CurrentToolBar is reused and its items cleared, so repeated calls rebuild the
        ''' same six buttons and do not append more. Enabled is read from ContainAtLeastOneBoiler
        ''' once, while the toolbar is built, so the buttons keep that state until this method runs
        ''' again.
        ''' </summary>
        Public Overrides Function CreateControllerToolBar(DisplayName As Boolean, DisplaySeparator As Boolean, Optional ByRef CurrentToolBar As CustomControl.Divelements.SandBar.ToolBar = Nothing) As BaseFramework.CustomControl.Divelements.SandBar.ToolBar
            ' Toolbar name
            Dim NewToolBar As TD.SandBar.ToolBar = Nothing
            If Not CurrentToolBar Is Nothing Then
                NewToolBar = CurrentToolBar
            Else
                NewToolBar = New BaseFramework.CustomControl.Divelements.SandBar.ToolBar
            End If
            ' Clearing before adding is what lets a reused toolbar end up with exactly six items.
            NewToolBar.Items.Clear()
            NewToolBar.Text = ResourcesUtil.GetString(STR_BOILER)
            NewToolBar.Tag = "Boiler"

            ' New basic button
            Dim NewButton As TD.SandBar.ButtonItem = New TD.SandBar.ButtonItem
            NewToolBar.Items.Add(NewButton)

            ' With DisplayName False, the button shows only its image, and the text stays in the
            ' tooltip.
            If DisplayName Then NewButton.Text = ResourcesUtil.GetString(STR_BOILER)
            NewButton.ToolTipText = ResourcesUtil.GetString(STR_BOILER)
            NewButton.Tag = "Boiler"
            NewButton.Image = BaseMainController.EquipmentTypetoImage(BaseEquipmentType.BOILER, enumImageSize._16x16pixel)
            ' DisplaySeparator is applied to every button, so when it is True each button starts
            ' its own group and not just the first.
            NewButton.BeginGroup = DisplaySeparator

            ' The boiler button is the only one left enabled with an empty room, because it is how
            ' the first boiler or water heater gets created.
            AddHandler NewButton.Activate, Sub(sender, e) AddNewBoilerOrWaterHeater()

            ' New basic button
            NewButton = New TD.SandBar.ButtonItem
            NewToolBar.Items.Add(NewButton)

            If DisplayName Then NewButton.Text = ResourcesUtil.GetString(STR_BLOWDOWN_RECOVERY)
            NewButton.ToolTipText = ResourcesUtil.GetString(STR_BLOWDOWN_RECOVERY)
            NewButton.Tag = "Blowdown Recovery"
            NewButton.Image = BaseMainController.EquipmentTypetoImage(BaseEquipmentType.BLOWDOWN, enumImageSize._16x16pixel)
            ' Blowdown recovery and every later button need at least one boiler or water heater in
            ' either room.
            NewButton.Enabled = ContainAtLeastOneBoiler()
            NewButton.BeginGroup = DisplaySeparator

            AddHandler NewButton.Activate, Sub(sender, e) AddNewBlowdown()

            ' New basic button
            NewButton = New TD.SandBar.ButtonItem
            NewToolBar.Items.Add(NewButton)

            If DisplayName Then NewButton.Text = ResourcesUtil.GetString(STR_CONDENSING_ECONOMIZER)
            NewButton.ToolTipText = ResourcesUtil.GetString(STR_CONDENSING_ECONOMIZER)
            NewButton.Tag = "Condensing Economizer"
            NewButton.Image = BaseMainController.EquipmentTypetoImage(BaseEquipmentType.ECONOMIZER, enumImageSize._16x16pixel)
            NewButton.Enabled = ContainAtLeastOneBoiler()
            NewButton.BeginGroup = DisplaySeparator

            ' Only the economizer handler passes sender and e through. The other lambdas drop
            ' them.
            AddHandler NewButton.Activate, Sub(sender, e) AddNewEconomizer(sender, e)

            ' New basic button
            NewButton = New TD.SandBar.ButtonItem
            NewToolBar.Items.Add(NewButton)

            If DisplayName Then NewButton.Text = ResourcesUtil.GetString(STR_FLASH_RECOVERY)
            NewButton.ToolTipText = ResourcesUtil.GetString(STR_FLASH_RECOVERY)
            NewButton.Tag = "Flash Recovery"
            NewButton.Image = BaseMainController.EquipmentTypetoImage(BaseEquipmentType.FLASHCONDENSER, enumImageSize._16x16pixel)
            NewButton.Enabled = ContainAtLeastOneBoiler()
            NewButton.BeginGroup = DisplaySeparator

            AddHandler NewButton.Activate, Sub(sender, e) AddNewFlashCondenser()

            ' New basic button
            NewButton = New TD.SandBar.ButtonItem
            NewToolBar.Items.Add(NewButton)

            If DisplayName Then NewButton.Text = ResourcesUtil.GetString(STR_HEAT_RECOVERY_SMALL2)
            NewButton.ToolTipText = ResourcesUtil.GetString(STR_HEAT_RECOVERY_SMALL2)
            NewButton.Tag = "Heat Recovery"
            NewButton.Image = BaseMainController.EquipmentTypetoImage(BaseEquipmentType.HEATRECOVERY, enumImageSize._16x16pixel)
            NewButton.Enabled = ContainAtLeastOneBoiler()
            NewButton.BeginGroup = DisplaySeparator

            ' The heat recovery entry starts a new stream through NewStream, not an
            ' equipment-specific Add method.
            AddHandler NewButton.Activate, Sub(sender, e) NewStream()

            ' New basic button
            NewButton = New TD.SandBar.ButtonItem
            NewToolBar.Items.Add(NewButton)

            If DisplayName Then NewButton.Text = ResourcesUtil.GetString(STR_RESULTS_SUMMARY)
            NewButton.ToolTipText = ResourcesUtil.GetString(STR_RESULTS_SUMMARY)
            NewButton.Tag = "Results Summary"
            NewButton.Image = BaseMainController.EquipmentTypetoImage(BaseEquipmentType.RESULTS_SUMMARY, enumImageSize._16x16pixel)
            NewButton.Enabled = ContainAtLeastOneBoiler()
            NewButton.BeginGroup = DisplaySeparator

            AddHandler NewButton.Activate, Sub(sender, e) ShowResultsSummary_Click()


            Return NewToolBar
        End Function

        ''' <summary>
        ''' A Nothing Menu gets back a new empty strip with no items, and the ByRef argument is left
        ''' unassigned. Otherwise items are appended to the existing ones without clearing, so
        ''' calling this twice on one menu duplicates the entries.
        ''' </summary>
        Public Function GenerateContextMenu_LevelRoom(ByRef Menu As CustomContextMenuStrip) As CustomContextMenuStrip
            If Menu Is Nothing Then Return New CustomContextMenuStrip

            ' Check if there is at least one boiler
            Dim boolContainAtLeastOneBoiler As Boolean = ContainAtLeastOneBoiler()

            ' Equipment creation sub menu
            Dim NewItem As ToolStripMenuItem = New ToolStripMenuItem(ResourcesUtil.GetString(STR_NEW_BOILER_DOTS))
            ' Left enabled whatever the boiler count, matching the toolbar's boiler button.
            AddHandler NewItem.Click, Sub(sender, e) AddNewBoilerOrWaterHeater()
            ' Every created item is also added to marrRefMenuItem, and the list grows with each
            ' call of this method.
            marrRefMenuItem.Add(NewItem)
            NewItem.Image = BaseMainController.EquipmentTypetoImage(BaseEquipmentType.BOILER, enumImageSize._16x16pixel)
            Menu.Items.Add(NewItem)

            NewItem = New ToolStripMenuItem(ResourcesUtil.GetString(STR_NEW_BLOWDOWN_DOTS))
            NewItem.Enabled = boolContainAtLeastOneBoiler
            AddHandler NewItem.Click, Sub(sender, e) AddNewBlowdown()
            marrRefMenuItem.Add(NewItem)
            NewItem.Image = BaseMainController.EquipmentTypetoImage(BaseEquipmentType.BLOWDOWN, enumImageSize._16x16pixel)
            Menu.Items.Add(NewItem)

            NewItem = New ToolStripMenuItem(ResourcesUtil.GetString(STR_NEW_CONDENSING_ECONOMIZER_DOTS))
            NewItem.Enabled = boolContainAtLeastOneBoiler
            AddHandler NewItem.Click, Sub(sender, e) AddNewEconomizer(sender, e)
            marrRefMenuItem.Add(NewItem)
            NewItem.Image = BaseMainController.EquipmentTypetoImage(BaseEquipmentType.ECONOMIZER, enumImageSize._16x16pixel)
            Menu.Items.Add(NewItem)

            NewItem = New ToolStripMenuItem(ResourcesUtil.GetString(STR_NEW_FLASH_RECOVERY_DOTS))
            NewItem.Enabled = boolContainAtLeastOneBoiler
            AddHandler NewItem.Click, Sub(sender, e) AddNewFlashCondenser()
            marrRefMenuItem.Add(NewItem)
            NewItem.Image = BaseMainController.EquipmentTypetoImage(BaseEquipmentType.FLASHCONDENSER, enumImageSize._16x16pixel)
            Menu.Items.Add(NewItem)

            ' Separators split the menu into equipment creation, heat recovery and results summary
            ' groups. The toolbar uses BeginGroup for this instead.
            Menu.Items.Add(New ToolStripSeparator())

            NewItem = New ToolStripMenuItem(ResourcesUtil.GetString(STR_NEW_HEAT_RECOVERY_DOTS))
            NewItem.Enabled = boolContainAtLeastOneBoiler
            AddHandler NewItem.Click, Sub(sender, e) NewStream()
            marrRefMenuItem.Add(NewItem)
            NewItem.Image = BaseMainController.EquipmentTypetoImage(BaseEquipmentType.HEATRECOVERY, enumImageSize._16x16pixel)
            Menu.Items.Add(NewItem)

            Menu.Items.Add(New ToolStripSeparator())

            ' Results summary has the same boiler-or-water-heater requirement as the creation
            ' items.
            NewItem = New ToolStripMenuItem(ResourcesUtil.GetString(STR_RESULTS_SUMMARY_DOTS))
            NewItem.Enabled = boolContainAtLeastOneBoiler
            AddHandler NewItem.Click, Sub(sender, e) ShowResultsSummary_Click()
            marrRefMenuItem.Add(NewItem)
            NewItem.Image = BaseMainController.EquipmentTypetoImage(BaseEquipmentType.RESULTS_SUMMARY, enumImageSize._16x16pixel)
            Menu.Items.Add(NewItem)

            Return Menu
        End Function

    End Class
End Namespace
