' Wires the blowdown form's controls to handlers and turns user edits into changes on two Blowdown
' objects, a base case and a proposed case. Each change is then announced through the
' ObjectUpdated and BoilerLinkUpdated events. An edit flows from a control event into
' BaseEquipmentChanged, ProposedEquipmentChanged or BoilerList_StatusChanged, which copy checkbox,
' text and combobox state into the matching Blowdown, raise the update and then refresh the
' controls. The shared mboolIsLoading flag is raised around event raising and unit changes, so
' control events fired while the form repopulates itself return at once instead of writing back.
' Toolbar, context menu, close and link actions are handed to mobjController, keyed by the form's
' Name.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.SteamHeader_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System.ProcessHeatDemand_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System.PowerProduction_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System.MakeupWater_Demand_System
Imports GalviNor.Integration.Framework.Boiler_Room.Blowdown_System
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util
Imports GalviNor.Util.Form
Imports GalviNor.Units
Imports GalviNor.Physics.SteamStream

Namespace Boiler_Room.Blowdown_System
Partial Public Class frmBlowdown
    Inherits System.Windows.Forms.Form
    Implements View.IForm, _
  View.IMultiLangualForm, _
  View.IHelpForm
#Region "Implement IForm"
    ''' <summary>
    ''' Base controls go to BaseEquipmentChanged and proposed controls to ProposedEquipmentChanged,
    ''' so an edit in one column writes only to that column's Blowdown. Both boiler lists share
    ''' BoilerList_StatusChanged, which then processes both cases.
    ''' </summary>
    Private Sub AddEventHandlers() Implements View.IForm.AddEventHandlers
        AddHandler cmdFlashHxDefinition.Click, AddressOf ShowFlashHxDefinition
        AddHandler cmdLiquidHxDefinition.Click, AddressOf ShowLiquidHxDefinition

        AddHandler BaseBoilers.StatusChanged, AddressOf BoilerList_StatusChanged
        AddHandler chkBaseInsulated.CheckedChanged, AddressOf BaseEquipmentChanged
        AddHandler chkBaseEnergyRecoveredInLiquid.CheckedChanged, AddressOf BaseEquipmentChanged
        ' The temperature text is committed on Validating, when focus leaves the box, not on every
        ' keystroke; the TextChanged and KeyPress handlers below only feed the shared text and key
        ' behaviour.
        AddHandler txtBaseTemperatureBeforeHeatRecovery.Validating, AddressOf BaseEquipmentChanged
        AddHandler cboBaseFlashUtilisation.SelectedValueChanged, AddressOf BaseEquipmentChanged
        AddHandler cboBaseDestination.SelectedValueChanged, AddressOf BaseEquipmentChanged
        AddHandler cboBaseFlashUtilisation.MouseWheel, AddressOf DefaultBehavior.Combobox_MouseWheel
        AddHandler cboBaseDestination.MouseWheel, AddressOf DefaultBehavior.Combobox_MouseWheel
        ' The flash and liquid stream links of both columns, and LineLiquidStream below, all go to
        ' ShowHeatRecovery, which decides what to open from the clicked name.
        AddHandler UcBaseFlashStreamLink.ShowStreamClicked, AddressOf ShowHeatRecovery
        AddHandler UcBaseLiquidStreamLink.ShowStreamClicked, AddressOf ShowHeatRecovery
        AddHandler cmdBaseShowDeaerator.Click, AddressOf BaseDeaeratorHyperLink_Click

        AddHandler BaseBoilers.LinkClicked, AddressOf ShowEquipment
        AddHandler txtBaseTemperatureBeforeHeatRecovery.TextChanged, AddressOf DefaultBehavior.Textbox_TextChanged
        AddHandler txtBaseTemperatureBeforeHeatRecovery.KeyPress, AddressOf BaseKey_Pressed

        AddHandler ProposedBoilers.StatusChanged, AddressOf BoilerList_StatusChanged
        AddHandler chkProposedInsulated.CheckedChanged, AddressOf ProposedEquipmentChanged
        AddHandler chkProposedEnergyRecoveredInLiquid.CheckedChanged, AddressOf ProposedEquipmentChanged
        AddHandler cboProposedFlashUtilisation.SelectedValueChanged, AddressOf ProposedEquipmentChanged
        AddHandler cboProposedDestination.SelectedValueChanged, AddressOf ProposedEquipmentChanged
        AddHandler cboProposedFlashUtilisation.MouseWheel, AddressOf DefaultBehavior.Combobox_MouseWheel
        AddHandler cboProposedDestination.MouseWheel, AddressOf DefaultBehavior.Combobox_MouseWheel
        AddHandler UcProposedFlashStreamLink.ShowStreamClicked, AddressOf ShowHeatRecovery
        AddHandler UcProposedLiquidStreamLink.ShowStreamClicked, AddressOf ShowHeatRecovery
        AddHandler cmdProposedShowDeaerator.Click, AddressOf ProposedDeaeratorHyperLink_Click

        AddHandler txtProposedTemperatureBeforeHeatRecovery.Validating, AddressOf ProposedEquipmentChanged
        AddHandler ProposedBoilers.LinkClicked, AddressOf ShowEquipment
        AddHandler txtProposedTemperatureBeforeHeatRecovery.TextChanged, AddressOf DefaultBehavior.Textbox_TextChanged
        AddHandler txtProposedTemperatureBeforeHeatRecovery.KeyPress, AddressOf ProposedKey_Pressed

        ' The two heat-exchanger reuse checkboxes exist only for the proposed case, which is why
        ' they go to ProposedEquipmentChanged, where they set UseNTUMethod.
        AddHandler cbFlashDefineHxToBeReuse.CheckedChanged, AddressOf ProposedEquipmentChanged
        AddHandler cbLiquidDefineHxToBeReuse.CheckedChanged, AddressOf ProposedEquipmentChanged
        ' The unit picked in UcCoolTemperatureBeforeHeatRecovery is also read by ValidateTextBox
        ' when it converts the temperature text for both cases.
        AddHandler UcCoolTemperatureBeforeHeatRecovery.ComboBox1.SelectedValueChanged, AddressOf TemperatureBeforeHeatrecovery_UnitChanged
        AddHandler UcCoolInitialTemperature.ComboBox1.SelectedValueChanged, AddressOf InitialTemperature_UnitChanged
        AddHandler UcCoolFlowrate.ComboBox1.SelectedValueChanged, AddressOf FlowRate_UnitChanged

        AddHandler LineFlashStreamDeaeratorName.LinkClicked, AddressOf BaseStreamHyperLink_Click
        AddHandler LineLiquidStream.LinkClicked, AddressOf ShowHeatRecovery
        AddHandler Me.Enter, AddressOf Form_Enter

        ' Each help button gets a hand cursor on enter, the default cursor on leave and ShowHelp
        ' on click.
        AddHandler cmdHelpBoilerAssociatedToBlowdown.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpPipeInsulated.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpInitialTemp.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpTempBeforeHeatRecovery.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpFlowRate.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpBoilerAssociatedToBlowdown.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpPipeInsulated.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpInitialTemp.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpTempBeforeHeatRecovery.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpFlowRate.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpFlashStreamHeatRecovery.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpDeaeratorName.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpStreamNameFlashStream.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpUseBaseCaseFlashHeatRecovery.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpEnergyRecoveryInLiquid.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpStreamNameLiquid.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpUseBaseCaseLiquidHeatRecovery.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpBoilerAssociatedToBlowdown.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpPipeInsulated.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpInitialTemp.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpTempBeforeHeatRecovery.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpFlowRate.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpFlashStreamHeatRecovery.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpDeaeratorName.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpStreamNameFlashStream.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpUseBaseCaseFlashHeatRecovery.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpEnergyRecoveryInLiquid.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpStreamNameLiquid.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpUseBaseCaseLiquidHeatRecovery.MouseLeave, AddressOf ShowDefaultCursor

        AddHandler cmdHelpBoilerAssociatedToBlowdown.Click, AddressOf ShowHelp
        AddHandler cmdHelpPipeInsulated.Click, AddressOf ShowHelp
        AddHandler cmdHelpInitialTemp.Click, AddressOf ShowHelp
        AddHandler cmdHelpTempBeforeHeatRecovery.Click, AddressOf ShowHelp
        AddHandler cmdHelpFlowRate.Click, AddressOf ShowHelp
        AddHandler cmdHelpFlashStreamHeatRecovery.Click, AddressOf ShowHelp
        AddHandler cmdHelpDeaeratorName.Click, AddressOf ShowHelp
        AddHandler cmdHelpStreamNameFlashStream.Click, AddressOf ShowHelp
        AddHandler cmdHelpUseBaseCaseFlashHeatRecovery.Click, AddressOf ShowHelp
        AddHandler cmdHelpEnergyRecoveryInLiquid.Click, AddressOf ShowHelp
        AddHandler cmdHelpStreamNameLiquid.Click, AddressOf ShowHelp
        AddHandler cmdHelpUseBaseCaseLiquidHeatRecovery.Click, AddressOf ShowHelp

        ' The two collapsible panels raise Show_Help to the same handler as the help buttons.
        AddHandler UcCollapsiblePanel7.Show_Help, AddressOf ShowHelp
        AddHandler UcCollapsiblePanel6.Show_Help, AddressOf ShowHelp

        ' Toolbar actions map one-to-one onto the private wrappers below, which forward the form's
        ' Name to the controller.
        AddHandler UcEquipmentBar1.CopyBaseToProposed, AddressOf CopyBaseToProposed
        AddHandler UcEquipmentBar1.CopyProposedToBase, AddressOf CopyProposedToBase
        AddHandler UcEquipmentBar1.Delete, AddressOf Delete
        AddHandler UcEquipmentBar1.Print, AddressOf Print
        AddHandler UcEquipmentBar1.ShowPdfReport, AddressOf PrintPDF

        ' Each result line reports unit changes to LineNode_UnitChanged, which stores the choice
        ' in the unit manager under the line's integer tag.
        AddHandler Me.LineBlowdownFlowRate.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler Me.LineEnergyAvailableInFlashSteam.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler Me.LineEnergyAvailableInBlowdownWater.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler Me.LineFlashStreamDeaeratorName.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler Me.LineFlashHeatRecovery.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler Me.LineFlashRemainingEnergy.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler Me.LineLiquidStream.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler Me.LineLiquidHeatRecovery.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler Me.LineLiquidRemainingenergy.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler Me.LineLMTD.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler Me.LineBlowdownFinalTemperature.UnitChanged, AddressOf LineNode_UnitChanged

        ' The listed input panels are handed to the highlight manager as one array.
        mobjHighlightManager.AddControlsToHighlight(New Control() {PanelBoilerConnectedToThisBlowdown, PanelPipeInsulated, PanelTemperatureBeforeHeatRecovery, PanelInitialTemperature, PanelFlowRate, PanelEnergyRecoveryInLiquid, PanelFlashStreamHeatRecovery, PanelDeaeratorName, PanelStreamNameFlashStream, PanelStreamNameLiquid, PanelUseBaseCaseHeatExchangerFHR, PanelUseBaseCaseHeatExchangerLHR})

    End Sub

    Private Sub RemoveEventHandlers() Implements View.IForm.RemoveEventHandlers
        ' Nothing to do at removehandler because the close of form

    End Sub
    ''' <summary>
    ''' Records nothing when there is no controller or when the tag is negative. The loading flag is
    ''' held while the unit manager stores the unit, so control events set off by the change return
    ''' early from the edit handlers instead of writing back to the Blowdown objects.
    ''' </summary>
    Private Sub LineNode_UnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        If mobjController IsNot Nothing And Tag >= 0 Then
            mboolIsLoading = True
            mobjUnitManager.SetUnitFor(BaseEquipmentType.BLOWDOWN, Tag, Unit)
            mboolIsLoading = False
        End If
    End Sub
    ''' <summary>
    ''' Copies through the controller, then tells the equipment bar which sides now exist so the
    ''' copy choices match; a side whose Blowdown field is Nothing counts as absent.
    ''' </summary>
    Private Sub CopyBaseToProposed()
        mobjController.CopyEquipmentBaseToProposed(Name, False)

        UcEquipmentBar1.UpdateCopyCombobox(mobjBaseBlowdown IsNot Nothing, _
                        mobjProposedBlowdown IsNot Nothing)
    End Sub
    Private Sub CopyProposedToBase()
        mobjController.CopyEquipmentProposedToBase(Name, False)
        UcEquipmentBar1.UpdateCopyCombobox(mobjBaseBlowdown IsNot Nothing, _
                    mobjProposedBlowdown IsNot Nothing)
    End Sub
    ''' <summary>
    ''' Delete is also bound to the context menu item; both paths pass only the form's Name.
    ''' </summary>
    Private Sub Delete()
        mobjController.Delete(Name)
    End Sub

    Private Sub Print()
        mobjController.Print(Name)
    End Sub

    Private Sub PrintPDF()
        mobjController.PrintPDF(Name)
    End Sub

#End Region

    ''' <summary>
    ''' Builds a two-item context menu from localized strings. Handlers are bound by index, so item
    ''' 0 must stay Rename and item 1 Delete. The Name values give the items fixed keys that do not
    ''' depend on the displayed language.
    ''' </summary>
    Private Sub InitializeContextMenu()
        Dim _ContextMenu As New ContextMenuStrip
        _ContextMenu.Items.Add(ResourcesUtil.GetString(STR_RENAME))
        _ContextMenu.Items.Add(ResourcesUtil.GetString(STR_DELETE))

        _ContextMenu.Items(0).Name = "cmdRename"
        _ContextMenu.Items(1).Name = "cmdDelete"

        Me.ContextMenuStrip = _ContextMenu
        AddHandler _ContextMenu.Items(0).Click, AddressOf Rename
        AddHandler _ContextMenu.Items(1).Click, AddressOf Delete

    End Sub

    ''' <summary>
    ''' Forwards the form's Enter event to OnGotFocus, so the form's focus handling also runs when
    ''' focus arrives this way.
    ''' </summary>
    Private Sub Form_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.OnGotFocus(e)
    End Sub

    ''' <summary>
    ''' Reports the close to the controller under the form's Name.
    ''' </summary>
    Private Sub Form_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        mobjController.FormClosed(Me.Name)
    End Sub
    ''' <summary>
    ''' Runs for a status change in either boiler list but always processes both cases, so checking
    ''' a base boiler also re-sends the proposed links and object.
    ''' </summary>
    Private Sub BoilerList_StatusChanged()

        If mboolIsLoading Then
            Return
        End If

        'Base cases
        Dim lstBoilersChecked As List(Of String) = BaseBoilers.CheckedItems
        ' A Nothing list counts as zero checked boilers rather than failing on Count.
        If lstBoilersChecked Is Nothing Then
            mintBoilersChecked = 0
        Else
            mintBoilersChecked = lstBoilersChecked.Count
        End If
        If mobjBaseBlowdown IsNot Nothing Then

            ' The link event carries the checked boiler names, the blowdown's name and False for
            ' the base side, and it is raised before the object itself is re-sent.
            RaiseEvent BoilerLinkUpdated(Me, _
                                         New LinkUpdatedArg(lstBoilersChecked, _
                                         mobjBaseBlowdown.Name, _
                                         False))
            ValidateForm(Nothing)
            ' The loading flag brackets ObjectUpdated so that control events fired while listeners
            ' push values back into this form are ignored by the edit handlers; RefreshBase then
            ' redraws with the flag cleared.
            mboolIsLoading = True
            RaiseEvent ObjectUpdated(Me, _
                                     New UpdateEquipmentArg(Of Blowdown)(mintBaseBoilerRoomIndex, _
                                                                         mobjBaseBlowdown, _
                                                           False))
            mboolIsLoading = False
            RefreshBase()
        End If

        ' Proposed cases
        Dim lstProposedBoilersChecked As List(Of String) = ProposedBoilers.CheckedItems
        ' Same sequence for the proposed case, with True marking the proposed side in both events.
        If lstProposedBoilersChecked Is Nothing Then
            mintProposedBoilersChecked = 0
        Else
            mintProposedBoilersChecked = lstProposedBoilersChecked.Count
        End If
        If mobjProposedBlowdown IsNot Nothing Then

            RaiseEvent BoilerLinkUpdated(Me, _
                                   New LinkUpdatedArg(lstProposedBoilersChecked, _
                                                      mobjProposedBlowdown.Name, _
                                                      True))
            ValidateForm(Nothing)
            mboolIsLoading = True
            RaiseEvent ObjectUpdated(Me, _
                                     New UpdateEquipmentArg(Of Blowdown)(mintProposedBoilerRoomIndex, _
                                                                         mobjProposedBlowdown, True))
            mboolIsLoading = False
            RefreshProposed()
        End If

    End Sub

    ''' <summary>
    ''' Copies the base checkboxes, temperature and flash utilisation into the base Blowdown, raises
    ''' ObjectUpdated with the control that fired as sender, then refreshes the control states of
    ''' both columns.
    ''' </summary>
    Private Sub BaseEquipmentChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Ignores events caused by the form filling its own controls, which would otherwise write
        ' half-loaded values back.
        If mboolIsLoading Then
            Return
        End If

        mboolIsUpdating = True
        mobjBaseBlowdown.IsInsulated = chkBaseInsulated.Checked

        mobjBaseBlowdown.IsLiquidEnergyRecovered = chkBaseEnergyRecoveredInLiquid.Checked

        ' Text first, then combobox, so both the temperature and the flash utilisation with its
        ' destination are in the object before ObjectUpdated is raised.
        ValidateTextBox(False)
        ValidateCombobox(False)

        ' The loading flag is held only across ObjectUpdated, so listener updates that push values
        ' back into this form's controls do not re-enter this handler.
        mboolIsLoading = True

        If mobjBaseBlowdown IsNot Nothing Then
            RaiseEvent ObjectUpdated(sender, New UpdateEquipmentArg(Of Blowdown)(mintBaseBoilerRoomIndex, _
                                                                                 mobjBaseBlowdown, _
                                                                                 False))
        End If
        mboolIsLoading = False
        mboolIsUpdating = False

        ' Both columns are refreshed after an edit to either one, after both flags have been
        ' cleared.
        UpdateControlsStatus(False)
        UpdateControlsStatus(True)

    End Sub

    ''' <summary>
    ''' Mirror of BaseEquipmentChanged for the proposed column, with the same early return, flag
    ''' handling and refresh order.
    ''' </summary>
    Private Sub ProposedEquipmentChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If mboolIsLoading Then
            Return
        End If


        mboolIsUpdating = True
        mobjProposedBlowdown.IsInsulated = chkProposedInsulated.Checked

        mobjProposedBlowdown.IsLiquidEnergyRecovered = chkProposedEnergyRecoveredInLiquid.Checked

        ' These two checkboxes exist only on the proposed side, setting UseNTUMethod on the flash
        ' and liquid parts of the proposed Blowdown.
        mobjProposedBlowdown.BlowdownFlash.UseNTUMethod = cbFlashDefineHxToBeReuse.Checked
        mobjProposedBlowdown.BlowdownLiquid.UseNTUMethod = cbLiquidDefineHxToBeReuse.Checked

        ValidateTextBox(True)
        ValidateCombobox(True)

        mboolIsLoading = True
        If mobjProposedBlowdown IsNot Nothing Then
            RaiseEvent ObjectUpdated(sender, New UpdateEquipmentArg(Of Blowdown)(mintProposedBoilerRoomIndex, _
                                                                                  mobjProposedBlowdown, True))
        End If
        mboolIsLoading = False
        mboolIsUpdating = False

        UpdateControlsStatus(False)
        UpdateControlsStatus(True)

    End Sub

    ''' <summary>
    ''' Turns the temperature text into a Temperature on the chosen side's Blowdown, returning
    ''' without change when that side has no object. The unit comes from the single
    ''' UcCoolTemperatureBeforeHeatRecovery combo for both sides and falls back to the temperature
    ''' base unit when nothing is selected.
    ''' </summary>
    Private Sub ValidateTextBox(ByVal IsProposed As Boolean)
        Dim decValue As Decimal = 0
        Dim cUnit As AUnit = CType(UcCoolTemperatureBeforeHeatRecovery.ComboBox1.SelectedItem, AUnit)

        If cUnit Is Nothing Then
            cUnit = Temperature.Unit.BaseUnit
        End If

        If IsProposed = False Then
            If mobjBaseBlowdown Is Nothing Then
                Return
            End If
            ' Text that does not parse as a Decimal under the current culture, including an empty
            ' box, is stored as -1 in the selected unit; for example "85" gives 85 in that unit,
            ' while "abc" or "" gives -1.
            If Decimal.TryParse(txtBaseTemperatureBeforeHeatRecovery.Text, decValue) = False Then
                mobjBaseBlowdown.TemperatureBeforeHeatRecovery = New Units.Temperature(-1, cUnit)
            Else
                mobjBaseBlowdown.TemperatureBeforeHeatRecovery = New Units.Temperature(decValue, cUnit)
            End If
        Else

            If mobjProposedBlowdown Is Nothing Then
                Return
            End If
            If Decimal.TryParse(txtProposedTemperatureBeforeHeatRecovery.Text, decValue) = False Then
                mobjProposedBlowdown.TemperatureBeforeHeatRecovery = New Units.Temperature(-1, cUnit)
            Else
                mobjProposedBlowdown.TemperatureBeforeHeatRecovery = New Units.Temperature(decValue, cUnit)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Maps the localized flash utilisation text back to the enum by comparing against
    ''' FlashUtilisationToString for each value, so the combo items must come from that same
    ''' function in the current language.
    ''' </summary>
    Private Sub ValidateCombobox(ByVal IsProposed As Boolean)

        If IsProposed = False Then
            ' Only SentToDeaerator keeps a destination, copying the selected destination's text
            ' into UsedBy, or an empty string when none is picked; every other choice clears both
            ' the destination selection and UsedBy.
            If cboBaseFlashUtilisation.SelectedItem = BoilerRoomStringFunctions.FlashUtilisationToString(enumFlashUtilisation.OtherHeatRecovery) Then
                mobjBaseBlowdown.FlashUtilisation = enumFlashUtilisation.OtherHeatRecovery
                cboBaseDestination.SelectedItem = Nothing
                mobjBaseBlowdown.UsedBy = ""
            ElseIf cboBaseFlashUtilisation.SelectedItem = BoilerRoomStringFunctions.FlashUtilisationToString(enumFlashUtilisation.SentToDeaerator) Then
                mobjBaseBlowdown.FlashUtilisation = enumFlashUtilisation.SentToDeaerator
                If cboBaseDestination.SelectedItem Is Nothing Then
                    mobjBaseBlowdown.UsedBy = ""
                Else
                    mobjBaseBlowdown.UsedBy = cboBaseDestination.SelectedItem.ToString
                End If

            ElseIf cboBaseFlashUtilisation.SelectedItem = BoilerRoomStringFunctions.FlashUtilisationToString(enumFlashUtilisation.NotFlashed) Then
                mobjBaseBlowdown.FlashUtilisation = enumFlashUtilisation.NotFlashed
                cboBaseDestination.SelectedItem = Nothing
                mobjBaseBlowdown.UsedBy = ""
            Else
                ' Any text that matches none of the three strings, including no selection at all,
                ' falls through to FlashNotRecovered.
                mobjBaseBlowdown.FlashUtilisation = enumFlashUtilisation.FlashNotRecovered
                cboBaseDestination.SelectedItem = Nothing
                mobjBaseBlowdown.UsedBy = ""
            End If
        Else
            ' Same mapping for the proposed column, writing to the proposed Blowdown and
            ' destination combo.
            If cboProposedFlashUtilisation.SelectedItem = BoilerRoomStringFunctions.FlashUtilisationToString(enumFlashUtilisation.OtherHeatRecovery) Then
                mobjProposedBlowdown.FlashUtilisation = enumFlashUtilisation.OtherHeatRecovery
                cboProposedDestination.SelectedItem = Nothing
                mobjProposedBlowdown.UsedBy = ""
            ElseIf cboProposedFlashUtilisation.SelectedItem = BoilerRoomStringFunctions.FlashUtilisationToString(enumFlashUtilisation.SentToDeaerator) Then
                mobjProposedBlowdown.FlashUtilisation = enumFlashUtilisation.SentToDeaerator
                If cboProposedDestination.SelectedItem Is Nothing Then
                    mobjProposedBlowdown.UsedBy = ""
                Else
                    mobjProposedBlowdown.UsedBy = cboProposedDestination.SelectedItem.ToString
                End If
            ElseIf cboProposedFlashUtilisation.SelectedItem = BoilerRoomStringFunctions.FlashUtilisationToString(enumFlashUtilisation.NotFlashed) Then
                mobjProposedBlowdown.FlashUtilisation = enumFlashUtilisation.NotFlashed
                cboProposedDestination.SelectedItem = Nothing
                mobjProposedBlowdown.UsedBy = ""
            Else
                mobjProposedBlowdown.FlashUtilisation = enumFlashUtilisation.FlashNotRecovered
                cboProposedDestination.SelectedItem = Nothing
                mobjProposedBlowdown.UsedBy = ""
            End If
        End If


    End Sub

    ''' <summary>
    ''' Choosing the localized new-heat-recovery entry creates a feed water through the controller
    ''' with empty names and opens its stream only if a non-empty name came back.
    ''' </summary>
    Private Sub ShowHeatRecovery(ByVal Name As String)
        Select Case Name
            Case ResourcesUtil.GetString(BoilerRoomController.STR_NEW_HEAT_RECOVERY_DOTS)
                Dim objFeedWater As BaseFramework.CustomControl.StructInput
                objFeedWater = mobjController.AddNewFeedWater("", "")
                If Util.IsNullOrEmptyString(objFeedWater.Name) = False Then
                    Me.mobjController.ShowHeatRecoveryStream(objFeedWater.Name)
                End If

            Case Else
                ' Names ending with the flash suffix or the liquid suffix reach the same call as
                ' any other name, so every existing stream is opened with False as the second
                ' argument.
                If Name.EndsWith(ResourcesUtil.GetString(BoilerRoomController.STR_BLOWDOWN_FLASH_SUFFIX)) Then ' Flash Steam
                    mobjController.ShowHeatRecovery(Name, False)
                ElseIf Name.EndsWith(ResourcesUtil.GetString(BoilerRoomController.STR_BLOWDOWN_LIQUID_SUFFIX)) Then ' Liquid
                    mobjController.ShowHeatRecovery(Name, False)
                Else
                    mobjController.ShowHeatRecovery(Name, False)
                End If
        End Select

    End Sub

End Class
End Namespace
