' Partial form code that lets a user edit a base and a proposed deaerator side by side, wiring
' each panel's controls to handlers that copy the typed values into mobjBaseDeaerator or
' mobjProposedDeaerator. Each edit flows through BaseEquipmentChanged or ProposedEquipmentChanged,
' which parse the panel via ValidateTextBox, raise ObjectUpdated and redraw the panel. The shared
' flags mboolIsLoading and mboolIsUpdating make handlers return early while the form itself is
' writing to controls, which stops edits from feeding back into each other. Unit choices are
' stored in the controller's UnitManager under a per-field integer index, and one set of unit
' combos serves both panels.
Imports GalviNor.Util
Imports GalviNor.Util.Form.DefaultBehavior
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Namespace Boiler_Room.Deaerator_System
Partial Public Class frmDeaerator
    Inherits System.Windows.Forms.Form
    Implements Boilerroom_System.IBoilerForm
    Implements IBoilerForm(Of Deaerator)
    Implements IBoilerLinkForm
    Implements IForm
    Implements IMultiLangualForm
    Implements IHelpForm

#Region "Methods"

#Region "Form Methods"


    ''' <summary>
    ''' Clears one panel, base or proposed, keeping mboolIsLoading set throughout so the
    ''' TextChanged, Validating and SelectedValueChanged handlers attached in AddEventHandlers
    ''' return early instead of writing blank values into the deaerator.
    ''' </summary>
    Private Sub ResetControls(ByVal IsProposed As Boolean)
        mboolIsLoading = True
        If Not IsProposed Then
            ' Replaces the boiler list's items with a new empty list, so no connected boilers
            ' remain shown for this side.
            BaseBoilers.AllItems = New List(Of String)
            txtBaseOperatingTemperature.Text = ""
            txtBasePressure.Text = ""
            cboBaseFeedWaterName.SelectedIndex = -1
            cboBaseFeedWaterName.SelectedIndex = -1
            cboBaseEstimation.SelectedIndex = -1
            cboBaseVentDiametre.SelectedIndex = -1
            cboBaseOrificeDiametre.SelectedIndex = -1
            txtBaseSpecificValue.Text = ""
            txtBaseVentLength.Text = ""
        Else
            ProposedBoilers.AllItems = New List(Of String)
            txtProposedOperatingTemperature.Text = ""
            txtProposedPressure.Text = ""
            cboProposedFeedWaterName.SelectedIndex = -1
            cboProposedFeedWaterName.SelectedIndex = -1
            cboProposedEstimation.SelectedIndex = -1
            cboProposedVentDiametre.SelectedIndex = -1
            cboProposedOrificeDiametre.SelectedIndex = -1
            txtProposedSpecificValue.Text = ""
            txtProposedVentLength.Text = ""
        End If
        mboolIsLoading = False
    End Sub

    ''' <summary>
    ''' Enter (character 13) is consumed and moves focus to the next tab stop, forward, including
    ''' nested controls and wrapping around. Any other key that IsValidDigit rejects is consumed, so
    ''' it never reaches the text box.
    ''' </summary>
    Private Sub BaseKey_Pressed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            If TypeOf sender Is Control Then
                Dim c As Control = DirectCast(sender, Control)
                Me.SelectNextControl(c, True, True, True, True)
            End If
        ElseIf Not GalviNor.Util.IsValidDigit(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same key filtering as BaseKey_Pressed, attached to the proposed panel's text boxes.
    ''' </summary>
    Private Sub ProposedKey_Pressed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            If TypeOf sender Is Control Then
                Dim c As Control = DirectCast(sender, Control)
                Me.SelectNextControl(c, True, True, True, True)
            End If
        ElseIf Not GalviNor.Util.IsValidDigit(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Records whether SuspendLayout has already been called, so repeated Enter or Load events
    ''' suspend layout only once and one ResumeLayout undoes it.
    ''' </summary>
    Private mboolIsLayoutSuspended As Boolean

    ''' <summary>
    ''' While the controller reports this form's tabbed document as hidden, layout stays suspended.
    ''' Once it becomes visible, layout resumes and the form is refreshed.
    ''' </summary>
    Private Sub frmDeaerator_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Enter
        If Not mobjController.IsTabbedDocumentVisible(Me.Name) Then
            If Not mboolIsLayoutSuspended Then Me.SuspendLayout()
            mboolIsLayoutSuspended = True
        Else
            Me.ResumeLayout()
            mboolIsLayoutSuspended = False
            RefreshForm()
        End If
    End Sub

    ''' <summary>
    ''' Layout is suspended and mboolIsLoading stays set while handlers are attached and the title
    ''' is chosen. The flag is cleared before RefreshForm runs.
    ''' </summary>
    Private Sub frmDeaerator_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not mboolIsLayoutSuspended Then Me.SuspendLayout()
        mboolIsLayoutSuspended = True
        mboolIsLoading = True
        AddEventHandlers()
        If Not mobjBaseDeaerator Is Nothing Then
            ' The title uses the base deaerator's name, falls back to the proposed one, and is
            ' left unchanged when neither exists.
            Me.Text = mobjBaseDeaerator.Name
        ElseIf Not mobjProposedDeaerator Is Nothing Then
            Me.Text = mobjProposedDeaerator.Name
        End If
        mboolIsLoading = False
        RefreshForm()

    End Sub

    ''' <summary>
    ''' Temperature and pressure boxes commit on Validating, when focus leaves them. Vent length and
    ''' specific value commit on every TextChanged and again on Validated; mboolIsUpdating keeps
    ''' those nested calls from overlapping.
    ''' </summary>
    Private Sub AddEventHandlers() Implements IForm.AddEventHandlers


        ' ---- Base Panel ------
        AddHandler BaseBoilers.StatusChanged, AddressOf BaseBoilerListForm_StatusChanged
        ' TextChanged goes to Textbox_TextChanged rather than to the update path, so partial input
        ' is not pushed into the deaerator while the user is still typing.
        AddHandler txtBaseOperatingTemperature.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseOperatingTemperature.TextChanged, AddressOf Textbox_TextChanged
        AddHandler txtBaseOperatingTemperature.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBasePressure.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBasePressure.TextChanged, AddressOf Textbox_TextChanged
        AddHandler txtBasePressure.KeyPress, AddressOf BaseKey_Pressed
        ' Both panels' feedwater buttons share ShowFeedwater, and both boiler lists share
        ' ShowBoiler.
        AddHandler cmdBaseShowFeedWater.Click, AddressOf ShowFeedwater
        AddHandler cboBaseFeedWaterName.SelectedIndexChanged, AddressOf BaseEquipmentChanged
        AddHandler cboBaseFeedWaterName.MouseWheel, AddressOf Combobox_MouseWheel
        AddHandler BaseBoilers.LinkClicked, AddressOf ShowBoiler
        AddHandler cboBaseEstimation.SelectedValueChanged, AddressOf BaseEquipmentChanged
        AddHandler cboBaseVentDiametre.SelectedValueChanged, AddressOf BaseEquipmentChanged
        AddHandler cboBaseOrificeDiametre.SelectedValueChanged, AddressOf BaseEquipmentChanged
        ' Any keystroke in the vent length box reaches BaseEquipmentChanged, which re-reads the
        ' whole panel.
        AddHandler txtBaseVentLength.TextChanged, AddressOf BaseEquipmentChanged
        AddHandler txtBaseVentLength.Validated, AddressOf BaseEquipmentChanged
        AddHandler txtBaseSpecificValue.TextChanged, AddressOf BaseEquipmentChanged
        AddHandler txtBaseSpecificValue.Validated, AddressOf BaseEquipmentChanged
        AddHandler txtBaseVentLength.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseSpecificValue.KeyPress, AddressOf BaseKey_Pressed

        '------Proposed Panel -------

        AddHandler ProposedBoilers.StatusChanged, AddressOf ProposedBoilerListForm_StatusChanged
        AddHandler txtProposedOperatingTemperature.Validating, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedOperatingTemperature.TextChanged, AddressOf Textbox_TextChanged
        AddHandler txtProposedOperatingTemperature.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler txtProposedPressure.Validating, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedPressure.TextChanged, AddressOf Textbox_TextChanged
        AddHandler txtProposedPressure.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler cmdProposedShowFeedWater.Click, AddressOf ShowFeedwater
        AddHandler cboProposedFeedWaterName.SelectedValueChanged, AddressOf ProposedEquipmentChanged
        AddHandler cboProposedFeedWaterName.MouseWheel, AddressOf Combobox_MouseWheel
        AddHandler ProposedBoilers.LinkClicked, AddressOf ShowBoiler

        AddHandler cboProposedEstimation.SelectedValueChanged, AddressOf ProposedEquipmentChanged
        AddHandler cboProposedVentDiametre.SelectedValueChanged, AddressOf ProposedEquipmentChanged
        AddHandler cboProposedOrificeDiametre.SelectedValueChanged, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedVentLength.TextChanged, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedVentLength.Validated, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedSpecificValue.TextChanged, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedSpecificValue.Validated, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedVentLength.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler txtProposedSpecificValue.KeyPress, AddressOf ProposedKey_Pressed
        ''Add handlers

        AddHandler ucCoolOperatingTemperature.ComboBox1.SelectedValueChanged, AddressOf OperatingTemperature_UnitChanged
        ' One set of unit combos serves both panels, so changing a unit re-reads and refreshes
        ' base and proposed alike.
        AddHandler ucCoolOperatingPressure.ComboBox1.SelectedValueChanged, AddressOf OperatingPressure_Unitchanged
        AddHandler ucCoolVentLengthUnit.ComboBox1.SelectedValueChanged, AddressOf VentLength_UnitChanged

        ' Me.Enter is also handled by frmDeaerator_Enter through its Handles clause, so both run
        ' when the form is entered.
        AddHandler Me.Enter, AddressOf Form_Enter

        ' These radio buttons decide whether temperature or pressure is the entered quantity;
        ' ValidateTextBox reads their Checked state.
        AddHandler radioBaseTemperature.Click, AddressOf RadioBaseTemperature_Click
        AddHandler radioBasePressure.Click, AddressOf RadioBasePressure_Click
        AddHandler radioProposedTemperature.Click, AddressOf RadioProposedTemperature_Click
        AddHandler radioProposedPressure.Click, AddressOf RadioProposedPressure_click

        ' Help buttons show a hand cursor while hovered, and the default cursor again after the
        ' mouse leaves.
        AddHandler cmdHelpBoilerConnectedToThisDeaerator.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpOperatingTemp.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpOperatingPressure.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpFeedwaterName.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpBoilerConnectedToThisDeaerator.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpOperatingTemp.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpOperatingPressure.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpFeedwaterName.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpBoilerConnectedToThisDeaerator.Click, AddressOf ShowHelp
        AddHandler cmdHelpOperatingTemp.Click, AddressOf ShowHelp
        AddHandler cmdHelpOperatingPressure.Click, AddressOf ShowHelp
        AddHandler cmdHelpFeedwaterName.Click, AddressOf ShowHelp
        AddHandler UcCollapsiblePanel1.Show_Help, AddressOf ShowHelp

        ' The equipment bar's copy, delete, print and report commands are routed to this form's
        ' handlers.
        AddHandler UcEquipmentBar1.CopyBaseToProposed, AddressOf CopyBaseToProposed
        AddHandler UcEquipmentBar1.CopyProposedToBase, AddressOf CopyProposedToBase
        AddHandler UcEquipmentBar1.Delete, AddressOf Delete
        AddHandler UcEquipmentBar1.Print, AddressOf PrintReport
        AddHandler UcEquipmentBar1.ShowPdfReport, AddressOf ShowPdfReport

        ' Every line node shares one handler; the Tag passed with the event selects the unit slot
        ' to update.
        AddHandler ucLineInletTemperature.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler ucLineOutletFlow.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler ucLineSteamUsed.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler ucLineSteamToAtmosphere.UnitChanged, AddressOf LineNode_UnitChanged

        ' ======= update the Highlight manager=========
        mobjHighlightManager.AddControlsToHighlight(New Control() {PanelBoilersConnectedToThisDeaerator, PanelOperatingTemperature, PanelOperatingPressure, PanelFeedwaterName})

    End Sub

    Private Sub RemoveEventHandlers() Implements IForm.RemoveEventHandlers


    End Sub

    ''' <summary>
    ''' A negative Tag, or a missing UnitManager, changes nothing. mboolIsLoading is set around
    ''' SetUnitFor so any form handler it triggers returns early.
    ''' </summary>
    Private Sub LineNode_UnitChanged(ByVal unit As GalviNor.Units.AMeasure.Unit, ByVal Tag As Integer)
        If Not mobjController.UnitManager Is Nothing And Tag >= 0 Then
            mboolIsLoading = True
            mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DEAERATOR, Tag, unit)
            mboolIsLoading = False
        End If
    End Sub

    ''' <summary>
    ''' After the controller copies the base deaerator to the proposed side, the proposed index is
    ''' looked up by name in the proposed list (mobjController(True)). The proposed object is then
    ''' reloaded before its feedwater name and boiler links are set. When no base object exists,
    ''' only the copy options are updated.
    ''' </summary>
    Private Sub CopyBaseToProposed()
        mobjController.CopyEquipmentBaseToProposed(Me.Name, False)
        If Not mobjBaseDeaerator Is Nothing Then
            mintProposedBoilerRoomIndex = mobjController(True).IndexOf(mobjBaseDeaerator.Name)
            ReloadObject(True)
            If Not mobjBaseDeaerator.FeedWaterName Is Nothing Then
                mobjController.CopyFeedwaterBaseToProposed(mobjBaseDeaerator.FeedWaterName)
                ' This assignment runs after ReloadObject(True), so it targets whatever object the
                ' reload left in mobjProposedDeaerator.
                If Not mobjProposedDeaerator Is Nothing Then mobjProposedDeaerator.FeedWaterName = mobjBaseDeaerator.FeedWaterName
            End If
            CopyCheckedBoilerListToBaseProposed(False, mobjBaseDeaerator.Name)
            mobjController.UpdateBoilerList(Me, True)
            ' Passing the proposed feedwater combo as sender sends ProposedEquipmentChanged down
            ' its feedwater branch, so Deaerator_FeedWaterLinkUpdated(True) runs as well as
            ' ObjectUpdated.
            ProposedEquipmentChanged(cboProposedFeedWaterName, Nothing)
            SetEnabledStatus(True, True)
            ' mboolRefreshCalculations is true only for the duration of this RefreshProposed call.
            mboolRefreshCalculations = True
            RefreshProposed()
            mboolRefreshCalculations = False
        End If
        ' Runs whether or not a copy happened, telling the bar which sides currently exist.
        UcEquipmentBar1.UpdateCopyCombobox(Not mobjBaseDeaerator Is Nothing, Not mobjProposedDeaerator Is Nothing)
    End Sub

    ''' <summary>
    ''' Mirror of CopyBaseToProposed. The base index is looked up in mobjController(False) and the
    ''' base side is reloaded, linked and refreshed.
    ''' </summary>
    Private Sub CopyProposedToBase()
        mobjController.CopyEquipmentProposedtoBase(Me.Name, False)
        If Not mobjProposedDeaerator Is Nothing Then
            mintBaseBoilerRoomIndex = mobjController(False).IndexOf(mobjProposedDeaerator.Name)
            ReloadObject(False)
            If Not mobjProposedDeaerator.FeedWaterName Is Nothing Then
                mobjController.CopyFeedwaterProposedToBase(mobjProposedDeaerator.FeedWaterName)
                If Not mobjBaseDeaerator Is Nothing Then mobjBaseDeaerator.FeedWaterName = mobjProposedDeaerator.FeedWaterName
            End If
            CopyCheckedBoilerListToBaseProposed(True, mobjProposedDeaerator.Name)
            mobjController.UpdateBoilerList(Me, False)
            ' Passing the base feedwater combo as sender makes BaseEquipmentChanged also call
            ' Deaerator_FeedWaterLinkUpdated(False).
            BaseEquipmentChanged(cboBaseFeedWaterName, Nothing)
            SetEnabledStatus(True, False)
            mboolRefreshCalculations = True
            RefreshBase()
            mboolRefreshCalculations = False
        End If
        UcEquipmentBar1.UpdateCopyCombobox(Not mobjBaseDeaerator Is Nothing, Not mobjProposedDeaerator Is Nothing)
    End Sub

    ''' <summary>
    ''' The controller deletes by form name. The copy options are then recomputed from the deaerator
    ''' fields as they stand after the call.
    ''' </summary>
    Private Sub Delete()
        mobjController.Delete(Me.Name)
        UcEquipmentBar1.UpdateCopyCombobox(Not mobjBaseDeaerator Is Nothing, Not mobjProposedDeaerator Is Nothing)
    End Sub

    ''' <summary>
    ''' Builds a two-item localized context menu. The item indexes 0 and 1 must match the order of
    ''' the Add calls, because names and handlers are assigned by index.
    ''' </summary>
    Private Sub InitializeContextMenu()

        Dim cms As New ContextMenuStrip

        cms.Items.Add(LanguageResources.ResourcesUtil.GetString(STR_RENAME, LanguageResources.LanguageSelection.Default))
        cms.Items.Add(LanguageResources.ResourcesUtil.GetString(STR_DELETE, LanguageResources.LanguageSelection.Default))

        cms.Items(0).Name = "cmdRename"
        cms.Items(1).Name = "cmdDelete"

        Me.ContextMenuStrip = cms

        AddHandler cms.Items(0).Click, AddressOf Rename
        ' VB's relaxed delegate conversion lets the parameterless Delete handle a Click event.
        AddHandler cms.Items(1).Click, AddressOf Delete


    End Sub

    ''' <summary>
    ''' Re-raises entry into the form as GotFocus, so OnGotFocus overrides and GotFocus subscribers
    ''' also run.
    ''' </summary>
    Private Sub Form_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.OnGotFocus(e)
    End Sub

    ''' <summary>
    ''' Tells the controller which form closed, identified by its Name.
    ''' </summary>
    Private Sub Form_Closed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        mobjController.FormClosed(Me.Name)
    End Sub

    ''' <summary>
    ''' Ignored during loading. With no unit selected, the temperature base unit is stored under
    ''' index 0. Each existing side is refreshed, then pushed through its EquipmentChanged handler,
    ''' whose ValidateTextBox re-reads the text using the new unit.
    ''' </summary>
    Private Sub OperatingTemperature_UnitChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Return
        Dim Unit = CType(ucCoolOperatingTemperature.ComboBox1.SelectedItem, Units.AUnit)
        If Unit Is Nothing Then Unit = Units.Temperature.Unit.BaseUnit
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DEAERATOR, 0, Unit)
        If Not mobjBaseDeaerator Is Nothing Then
            RefreshBase()
            BaseEquipmentChanged(sender, e)
        End If

        If Not mobjProposedDeaerator Is Nothing Then
            RefreshProposed()
            ProposedEquipmentChanged(sender, e)
        End If

    End Sub

    ''' <summary>
    ''' Same flow as the temperature unit handler, but for pressure, stored under index 1 and
    ''' falling back to the pressure base unit.
    ''' </summary>
    Private Sub OperatingPressure_Unitchanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Return
        Dim Unit = CType(ucCoolOperatingPressure.ComboBox1.SelectedItem, Units.Pressure.Unit)
        If Unit Is Nothing Then Unit = Units.Pressure.Unit.Baseunit
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DEAERATOR, 1, Unit)
        If Not mobjBaseDeaerator Is Nothing Then
            RefreshBase()
            BaseEquipmentChanged(sender, e)

        End If
        If Not mobjProposedDeaerator Is Nothing Then
            RefreshProposed()
            ProposedEquipmentChanged(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Stored under index 8 with Metre as the fallback. Unlike temperature and pressure, this only
    ''' refreshes each side and does not re-read the panels.
    ''' </summary>
    Private Sub VentLength_UnitChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Return
        Dim Unit = CType(ucCoolVentLengthUnit.ComboBox1.SelectedItem, Units.Length.Unit)
        If Unit Is Nothing Then Unit = Units.Length.Unit.Metre
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DEAERATOR, 8, Unit)
        If Not mobjBaseDeaerator Is Nothing Then
            RefreshBase()
        End If
        If Not mobjProposedDeaerator Is Nothing Then
            RefreshProposed()
        End If
    End Sub

    ''' <summary>
    ''' The flag is set on the object before refreshing, so RefreshBase and the following re-read
    ''' see temperature as the entered quantity.
    ''' </summary>
    Private Sub RadioBaseTemperature_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Return

        If Not mobjBaseDeaerator Is Nothing Then
            mobjBaseDeaerator.IsTemperatureSelected = True
            RefreshBase()
            BaseEquipmentChanged(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Marks pressure as the entered quantity on the base object, then refreshes and re-reads the
    ''' base panel.
    ''' </summary>
    Private Sub RadioBasePressure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Return

        If Not mobjBaseDeaerator Is Nothing Then
            mobjBaseDeaerator.IsTemperatureSelected = False
            RefreshBase()
            BaseEquipmentChanged(sender, e)

        End If
    End Sub

    ''' <summary>
    ''' Proposed-side counterpart of RadioBaseTemperature_Click.
    ''' </summary>
    Private Sub RadioProposedTemperature_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Return

        If Not mobjProposedDeaerator Is Nothing Then
            mobjProposedDeaerator.IsTemperatureSelected = True
            RefreshProposed()
            ProposedEquipmentChanged(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Proposed-side counterpart of RadioBasePressure_Click.
    ''' </summary>
    Private Sub RadioProposedPressure_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Return

        If Not mobjProposedDeaerator Is Nothing Then
            mobjProposedDeaerator.IsTemperatureSelected = False

            RefreshProposed()
            ProposedEquipmentChanged(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Central update path for the base panel. It returns at once while loading, or while an update
    ''' is already running, so events fired by its own control writes cannot re-enter it.
    ''' </summary>
    Private Sub BaseEquipmentChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Or mboolIsUpdating Then Return
        mboolIsUpdating = True
        Me.Cursor = Cursors.WaitCursor
        ' Copies the panel's text into mobjBaseDeaerator before ObjectUpdated is raised, so
        ' listeners see the new values.
        ValidateTextBox(False)
        ValidateCombobox(sender, False)
        ' mboolIsLoading stays set through RefreshBase, so control changes made by the refresh do
        ' not trigger another update.
        mboolIsLoading = True
        If Not mobjBaseDeaerator Is Nothing Then
            ' The argument carries the base boiler-room index, the object and False, meaning the
            ' base side.
            Dim arg As New UpdateEquipmentArg(Of Deaerator)(mintBaseBoilerRoomIndex, mobjBaseDeaerator, False)
            RaiseEvent ObjectUpdated(sender, arg)
            ' Feedwater link updates are sent only when the base feedwater combo is the sender. A
            ' text box or radio sender skips them.
            If sender.Equals(cboBaseFeedWaterName) Then mobjController.Deaerator_FeedWaterLinkUpdated(False)

        End If
        RefreshBase()
        mboolIsLoading = False
        Me.Cursor = Cursors.Default
        mboolIsUpdating = False

    End Sub

    ''' <summary>
    ''' Proposed counterpart of BaseEquipmentChanged, with the same guards and order of steps,
    ''' flagged True in the update argument.
    ''' </summary>
    Private Sub ProposedEquipmentChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Or mboolIsUpdating Then Return
        mboolIsUpdating = True
        Me.Cursor = Cursors.WaitCursor

        ValidateTextBox(True)
        ValidateCombobox(sender, True)
        mboolIsLoading = True
        If Not mobjProposedDeaerator Is Nothing Then
            Dim arg As New UpdateEquipmentArg(Of Deaerator)(mintProposedBoilerRoomIndex, mobjProposedDeaerator, True)
            RaiseEvent ObjectUpdated(sender, arg)
            ' Runs only when the proposed feedwater combo triggered the change.
            If sender.Equals(cboProposedFeedWaterName) Then mobjController.Deaerator_FeedWaterLinkUpdated(True)
        End If


        RefreshProposed()

        mboolIsLoading = False
        Me.Cursor = Cursors.Default
        mboolIsUpdating = False
    End Sub

    ''' <summary>
    ''' Parses one panel's text boxes into its deaerator, using the shared unit combos and falling
    ''' back to base units when none is selected. Decimal.TryParse sets its result to 0 on failure,
    ''' so each failed parse explicitly resets the value to -1. For example, "abc" becomes -1 while
    ''' "105" becomes 105 in the selected unit.
    ''' </summary>
    Private Sub ValidateTextBox(ByVal IsProposed As Boolean)
        Dim dblVal As Decimal = -1
        Dim OperatingTemperature = CType(ucCoolOperatingTemperature.ComboBox1.SelectedItem, Units.AUnit)
        If OperatingTemperature Is Nothing Then OperatingTemperature = Units.Temperature.Unit.BaseUnit
        Dim OperatingPressure = CType(ucCoolOperatingPressure.ComboBox1.SelectedItem, Units.Pressure.Unit)
        If OperatingPressure Is Nothing Then OperatingPressure = Units.Pressure.Unit.Baseunit
        Dim Length = CType(ucCoolVentLengthUnit.ComboBox1.SelectedItem, Units.Length.Unit)
        ' The length fallback here is BaseUnit, whereas VentLength_UnitChanged stores Metre when
        ' nothing is selected.
        If Length Is Nothing Then Length = Units.Length.Unit.BaseUnit
        If Not IsProposed Then
            ' Without a base object nothing is read, and the panel text stays as it is.
            If mobjBaseDeaerator Is Nothing Then Exit Sub
            ' Only the checked quantity is parsed. The other text box is then overwritten with the
            ' object's value for that quantity in the selected unit, formatted by
            ' UtilModule.FormatNumber with 0 as its second argument.
            If radioBaseTemperature.Checked Then
                If Not Decimal.TryParse(txtBaseOperatingTemperature.Text, dblVal) Then dblVal = -1
                mobjBaseDeaerator.Temperature = New Units.Temperature(dblVal, OperatingTemperature)
                txtBasePressure.Text = UtilModule.FormatNumber(mobjBaseDeaerator.Pressure.Value(OperatingPressure), 0)
            ElseIf radioBasePressure.Checked Then
                If Not Decimal.TryParse(txtBasePressure.Text, dblVal) Then dblVal = -1
                mobjBaseDeaerator.Pressure = New Units.Pressure(dblVal, OperatingPressure)
                txtBaseOperatingTemperature.Text = UtilModule.FormatNumber(mobjBaseDeaerator.Temperature.Value(OperatingTemperature), 0)
            End If


            ' Specific value is read only for the SpecificValue estimation method, and vent length
            ' only for Open or Orifice. Under any other method those properties keep their
            ' previous values.
            If mobjBaseDeaerator.VentEstimationMethod = VentFlowEstimation.SpecificValue Then
                If Not Decimal.TryParse(txtBaseSpecificValue.Text, dblVal) Then dblVal = -1
                mobjBaseDeaerator.SpecificValue = dblVal
            End If
            If mobjBaseDeaerator.VentEstimationMethod = VentFlowEstimation.Open Or mobjBaseDeaerator.VentEstimationMethod = VentFlowEstimation.Orifice Then
                If Decimal.TryParse(txtBaseVentLength.Text, dblVal) Then
                    mobjBaseDeaerator.VentLength = New Units.Length(dblVal, Length)
                Else
                    mobjBaseDeaerator.VentLength = New Units.Length(-1, Length)

                End If
            End If
        Else
            ' Same parsing as the base branch, applied to the proposed panel and
            ' mobjProposedDeaerator.
            If mobjProposedDeaerator Is Nothing Then Exit Sub

            If radioProposedTemperature.Checked Then
                If Not Decimal.TryParse(txtProposedOperatingTemperature.Text, dblVal) Then dblVal = -1
                mobjProposedDeaerator.Temperature = New Units.Temperature(dblVal, OperatingTemperature)
                txtProposedPressure.Text = UtilModule.FormatNumber(mobjProposedDeaerator.Pressure.Value(OperatingPressure), 0)

            ElseIf radioProposedPressure.Checked Then
                If Not Decimal.TryParse(txtProposedPressure.Text, dblVal) Then dblVal = -1
                mobjProposedDeaerator.Pressure = New Units.Pressure(dblVal, OperatingPressure)
                txtProposedOperatingTemperature.Text = UtilModule.FormatNumber(mobjProposedDeaerator.Temperature.Value(OperatingTemperature), 0)
            End If


            If mobjProposedDeaerator.VentEstimationMethod = VentFlowEstimation.SpecificValue Then
                If Not Decimal.TryParse(txtProposedSpecificValue.Text, dblVal) Then dblVal = -1
                mobjProposedDeaerator.SpecificValue = dblVal
            End If

            ' A vent length that fails to parse becomes a length of -1 in the selected unit,
            ' matching the -1 used for the other fields.
            If mobjProposedDeaerator.VentEstimationMethod = VentFlowEstimation.Open Or mobjProposedDeaerator.VentEstimationMethod = VentFlowEstimation.Orifice Then
                If Decimal.TryParse(txtProposedVentLength.Text, dblVal) Then
                    mobjProposedDeaerator.VentLength = New Units.Length(dblVal, Length)
                Else
                    mobjProposedDeaerator.VentLength = New Units.Length(-1, Length)

                End If
            End If
        End If
    End Sub

#End Region

#End Region


End Class
End Namespace
