' Connects the flash condenser form's controls to their handlers, fills its captions and help
' keywords from localized resources, and passes toolbar and context-menu commands to the
' controller, keyed by the form's Name. Load suspends layout, raises mboolIsLoading, attaches
' every handler, fills the deaerator and unit combos, clears the flag and refreshes. Enter
' refreshes only when the controller reports the tabbed document visible; otherwise it keeps
' layout suspended. Base and proposed inputs reach BaseEquipmentChanged or
' ProposedEquipmentChanged on validation, on selection change or when Return is pressed.
' mboolIsLoading is shared state that unit handlers check, so combo filling and unit storing do
' not write back.
Imports System.Windows.Forms
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util
Imports GalviNor.Util.Form.DefaultBehavior
Imports GalviNor.Integration.Framework.BaseFramework
Namespace Boiler_Room.FlashCondenser_System
Partial Class frmFlashCondenser
    Inherits System.Windows.Forms.Form
    Implements Boilerroom_System.IBoilerForm, Boilerroom_System.IBoilerForm(Of FlashCondenser), BaseFramework.View.IForm, BaseFramework.View.IMultiLangualForm, BaseFramework.View.IHelpForm

#Region "IForm Members"

    ''' <summary>
    ''' Builds the equipment bar title from the base case name, falling back to the proposed name
    ''' and then to an empty string. For example, a base case named "FC1" gives the localized flash
    ''' recovery text followed by " - FC1".
    ''' </summary>
    Private Sub UpdateFormLabels() Implements BaseFramework.View.IMultiLangualForm.UpdateFormLabels
        Dim strName As String = ""
        ' The base case wins when both cases exist, so renaming only the proposed case does not
        ' change the title while a base case is present.
        If mobjBaseFlashCondenser IsNot Nothing Then
            strName = mobjBaseFlashCondenser.Name
        ElseIf mobjProposedFlashCondenser IsNot Nothing Then
            strName = mobjProposedFlashCondenser.Name
        End If

        Me.UcEquipmentBar1.Title = ResourcesUtil.GetString(STR_FLASH_RECOVERY) & " - " & strName

        ' The information panel has three header columns (unit, base, proposed). Panels 1 and 6
        ' below add a fourth difference column.
        Me.UcCollapsiblePanel4.HeaderTitle = ResourcesUtil.GetString(STR_FLASH_RECOVERY_INFORMATION)
        Me.UcCollapsiblePanel4.HeaderCol1 = ResourcesUtil.GetString(STR_UNIT)
        Me.UcCollapsiblePanel4.HeaderCol2 = ResourcesUtil.GetString(STR_BASE_CASE)
        Me.UcCollapsiblePanel4.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED_CASE)

        Me.lblXFlashEstimation.Text = ResourcesUtil.GetString(STR_CALCULATION_METHOD_BASED_ON)
        Me.lblXFlow.Text = ResourcesUtil.GetString(STR_LIQUID_FLOW_RATE)
        Me.Label2.Text = ResourcesUtil.GetString(STR_FLASH_STEAM_FLOW_RATE)
        Me.lblXLiquidTemperatureBeforeFlash.Text = ResourcesUtil.GetString(STR_LIQUID_TEMP_BEFORE_FLASH)
        Me.lblXBaseFlashUtilisation.Text = ResourcesUtil.GetString(STR_FLASH_STEAM_HEAT_RECOVERY)
        Me.Label3.Text = ResourcesUtil.GetString(STR_DEAERATOR_NAME)
        Me.Label1.Text = ResourcesUtil.GetString(STR_STREAM_NAME)
        Me.Label6.Text = ResourcesUtil.GetString(STR_DEFINE_HX_TO_BE_REUSE)
        Me.cmdHxDefinition.Text = ResourcesUtil.GetString(STR_HX_TYPE)

        Me.UcCollapsiblePanel1.HeaderTitle = ResourcesUtil.GetString(STR_HEAT_RECOVERY_POTENTIAL)
        Me.UcCollapsiblePanel1.HeaderCol1 = ResourcesUtil.GetString(STR_UNIT)
        Me.UcCollapsiblePanel1.HeaderCol2 = ResourcesUtil.GetString(STR_BASE)
        Me.UcCollapsiblePanel1.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED)
        Me.UcCollapsiblePanel1.HeaderCol4 = ResourcesUtil.GetString(STR_DIFFERENCE)

        Me.UcCollapsiblePanel6.HeaderTitle = ResourcesUtil.GetString(STR_HEAT_RECOVERY)
        Me.UcCollapsiblePanel6.HeaderCol1 = ResourcesUtil.GetString(STR_UNIT)
        Me.UcCollapsiblePanel6.HeaderCol2 = ResourcesUtil.GetString(STR_BASE)
        Me.UcCollapsiblePanel6.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED)
        Me.UcCollapsiblePanel6.HeaderCol4 = ResourcesUtil.GetString(STR_DIFFERENCE)
    End Sub

    ''' <summary>
    ''' Points HelpProvider1 at the controller's help file, then gives each input panel a Topic
    ''' navigator with its keyword. The same keyword goes into the Tag of the panel's help button,
    ''' whose Click AddEventHandlers routes to ShowHelp, so F1 on a panel and a click on its button
    ''' use the same topic string.
    ''' </summary>
    Private Sub UpdateHelpInfo() Implements BaseFramework.View.IHelpForm.UpdateHelpInfo

        HelpProvider1.HelpNamespace = mobjController.HelpFilePath

        HelpProvider1.SetHelpNavigator(PanelCalculationMethodBaseOn, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(PanelCalculationMethodBaseOn, ResourcesUtil.GetString(STR_HELP_CALCULATION_METHOD_BASED_ON))

        Me.cmdHelpCalculationMethodBasedOn.Tag = ResourcesUtil.GetString(STR_HELP_CALCULATION_METHOD_BASED_ON)


        HelpProvider1.SetHelpNavigator(PanelFlashFlowRate, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(PanelFlashFlowRate, ResourcesUtil.GetString(STR_HELP_FLASH_STEAM_FLOW_RATE))

        Me.cmdHelpFlashFlowRate.Tag = ResourcesUtil.GetString(STR_HELP_FLASH_STEAM_FLOW_RATE)


        HelpProvider1.SetHelpNavigator(PanelLiquidFlowRate, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(PanelLiquidFlowRate, ResourcesUtil.GetString(STR_HELP_LIQUID_FLOW_RATE))

        Me.cmdHelpLiquidFlowRate.Tag = ResourcesUtil.GetString(STR_HELP_LIQUID_FLOW_RATE)

        HelpProvider1.SetHelpNavigator(PanelLiquidTemperatureBeforeFlash, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(PanelLiquidTemperatureBeforeFlash, ResourcesUtil.GetString(STR_HELP_LIQUID_TEMP_BEFORE_FLASH))

        Me.cmdHelpLiquidTempBeforeFlash.Tag = ResourcesUtil.GetString(STR_HELP_LIQUID_TEMP_BEFORE_FLASH)


        HelpProvider1.SetHelpNavigator(PanelFlashSteamHeatRecovery, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(PanelFlashSteamHeatRecovery, ResourcesUtil.GetString(STR_HELP_FLASH_STEAM_HEAT_RECOVERY))

        Me.cmdHelpFlashSteamHeatRecovery.Tag = ResourcesUtil.GetString(STR_HELP_FLASH_STEAM_HEAT_RECOVERY)


        HelpProvider1.SetHelpNavigator(PanelDeaeratorName, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(PanelDeaeratorName, ResourcesUtil.GetString(STR_HELP_DEAERATOR_NAME))

        Me.cmdHelpDeaeratorName.Tag = ResourcesUtil.GetString(STR_HELP_DEAERATOR_NAME)

        HelpProvider1.SetHelpNavigator(PanelStreamName, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(PanelStreamName, ResourcesUtil.GetString(STR_HELP_STREAM_NAME))

        Me.cmdHelpStreamName.Tag = ResourcesUtil.GetString(STR_HELP_STREAM_NAME)

        HelpProvider1.SetHelpNavigator(PanelUseBaseCaseHeatExchanger, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(PanelUseBaseCaseHeatExchanger, ResourcesUtil.GetString(STR_HELP_DEFINE_HX_TO_BE_REUSE))

        Me.cmdHelpUseBaseCase.Tag = ResourcesUtil.GetString(STR_HELP_DEFINE_HX_TO_BE_REUSE)


        ' The two result panels are not registered with HelpProvider1. They only carry the keyword
        ' in Tag, and their Show_Help events are routed to ShowHelp.
        Me.UcCollapsiblePanel1.Tag = ResourcesUtil.GetString(STR_HELP_FLASH_HEAT_RECOVERY_POTENTIAL)
        Me.UcCollapsiblePanel6.Tag = ResourcesUtil.GetString(STR_HELP_FLASH_HEAT_RECOVERY)

    End Sub

#End Region

    ''' <summary>
    ''' Context-menu handler; the controller identifies the equipment by the form's Name.
    ''' </summary>
    Private Sub Rename(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mobjController.Rename(Me.Name)
    End Sub

    ''' <summary>
    ''' Context-menu delete, which also recalculates the actual results. The parameterless Delete
    ''' used by the equipment bar does not recalculate.
    ''' </summary>
    Private Sub Delete(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mobjController.Delete(Me.Name)
        CalculateActualResults()
    End Sub


    ''' <summary>
    ''' Return commits the base value at once instead of waiting for Validating on focus loss, then
    ''' moves focus forward through tab stops, wrapping at the end. Any other character that
    ''' UtilModule.IsValidDigit rejects is swallowed, so it never reaches the textbox.
    ''' </summary>
    Private Sub BaseKey_Pressed(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)


        If e.KeyChar = ChrW(Keys.Return) Then
            ' Marking Return handled keeps the textbox from processing the key itself.
            e.Handled = True
            BaseEquipmentChanged(sender, e)
            ' The guard is needed because sender is typed Object and SelectNextControl requires a
            ' Control.
            If TypeOf sender Is Control Then
                Dim c As Control = sender
                Me.SelectNextControl(c, True, True, True, True)
            End If

        ElseIf Not UtilModule.IsValidDigit(e.KeyChar) Then
            e.Handled = True

        End If

    End Sub

    ''' <summary>
    ''' Same rules as BaseKey_Pressed, but it commits through ProposedEquipmentChanged.
    ''' </summary>
    Private Sub ProposedKey_Pressed(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)

        If e.KeyChar = ChrW(Keys.Return) Then
            e.Handled = True
            ProposedEquipmentChanged(sender, e)
            If TypeOf sender Is Control Then
                Dim c As Control = sender
                Me.SelectNextControl(c, True, True, True, True)
            End If
        ElseIf Not UtilModule.IsValidDigit(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

#Region "IForm Members"

    ''' <summary>
    ''' Called once from Load while mboolIsLoading is set. Each base and proposed numeric textbox
    ''' gets three hooks: Validating to commit, TextChanged for default formatting behaviour, and
    ''' KeyPress for Return and digit filtering.
    ''' </summary>
    Private Sub AddEventHandlers() Implements BaseFramework.View.IForm.AddEventHandlers
        AddHandler cmdHxDefinition.Click, AddressOf ShowHxDefinition
        AddHandler LineStreamName.LinkClicked, AddressOf HyperLink_Click
        ' Me.Enter is also bound to frmFlashCondenser_Enter through Handles, so both handlers run
        ' when the form is entered.
        AddHandler Me.Enter, AddressOf Form_Enter


        'Base Case Event
        AddHandler txtBaseCondensateTemperature.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseLiquidFlow.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseFlashFlow.Validating, AddressOf BaseEquipmentChanged
        ' Combo selections commit immediately through SelectedValueChanged instead of waiting for
        ' validation.
        AddHandler cboBaseFlashUtilisation.SelectedValueChanged, AddressOf BaseEquipmentChanged
        AddHandler cboBaseFlashEstimation.SelectedValueChanged, AddressOf BaseEquipmentChanged
        AddHandler cboBaseDestination.SelectedValueChanged, AddressOf BaseEquipmentChanged

        ' Mouse-wheel scrolling on every combo goes to the shared default behaviour.
        AddHandler cboBaseFlashUtilisation.MouseWheel, AddressOf DefaultBehavior.Combobox_MouseWheel
        AddHandler cboBaseFlashEstimation.MouseWheel, AddressOf DefaultBehavior.Combobox_MouseWheel
        AddHandler cboBaseDestination.MouseWheel, AddressOf DefaultBehavior.Combobox_MouseWheel

        AddHandler UcBaseStreamLink.ShowStreamClicked, AddressOf BaseHyperLink_Click

        AddHandler txtBaseCondensateTemperature.TextChanged, AddressOf DefaultBehavior.Textbox_TextChanged
        AddHandler txtBaseLiquidFlow.TextChanged, AddressOf DefaultBehavior.Textbox_TextChanged
        AddHandler txtBaseFlashFlow.TextChanged, AddressOf DefaultBehavior.Textbox_TextChanged

        AddHandler txtBaseCondensateTemperature.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseLiquidFlow.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseFlashFlow.KeyPress, AddressOf BaseKey_Pressed

        'Proposed Event
        AddHandler txtProposedCondensateTemperature.Validating, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedLiquidFlow.Validating, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedFlashFlow.Validating, AddressOf ProposedEquipmentChanged


        AddHandler cboProposedFlashUtilisation.SelectedValueChanged, AddressOf ProposedEquipmentChanged
        AddHandler cboProposedFlashEstimation.SelectedValueChanged, AddressOf ProposedEquipmentChanged
        AddHandler cboProposedDestination.SelectedValueChanged, AddressOf ProposedEquipmentChanged

        AddHandler cboProposedFlashUtilisation.MouseWheel, AddressOf DefaultBehavior.Combobox_MouseWheel
        AddHandler cboProposedFlashEstimation.MouseWheel, AddressOf DefaultBehavior.Combobox_MouseWheel
        AddHandler cboProposedDestination.MouseWheel, AddressOf DefaultBehavior.Combobox_MouseWheel

        AddHandler UcProposedStreamLink.ShowStreamClicked, AddressOf ProposedHyperLink_Click
        ' The reuse-heat-exchanger checkbox belongs to the proposed case only, so it goes through
        ' ProposedEquipmentChanged.
        AddHandler cbDefineHxToBeReuse.CheckedChanged, AddressOf ProposedEquipmentChanged

        AddHandler txtProposedCondensateTemperature.TextChanged, AddressOf DefaultBehavior.Textbox_TextChanged
        AddHandler txtProposedLiquidFlow.TextChanged, AddressOf DefaultBehavior.Textbox_TextChanged
        AddHandler txtProposedFlashFlow.TextChanged, AddressOf DefaultBehavior.Textbox_TextChanged


        AddHandler txtProposedCondensateTemperature.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler txtProposedLiquidFlow.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler txtProposedFlashFlow.KeyPress, AddressOf ProposedKey_Pressed

        ' The unit selectors of the three measured inputs each have their own handler. These
        ' handlers store the chosen unit and redisplay values.
        AddHandler UcCoolLiquidTemperatureBeforeFlash.ComboBox1.SelectedValueChanged, AddressOf LiquidTemperatureBeforeFlash_UnitChanged
        AddHandler UcCoolLiquidFlowrate.ComboBox1.SelectedValueChanged, AddressOf LiquidFlowRate_UnitChanged
        AddHandler UcCoolFlashFlowrate.ComboBox1.SelectedValueChanged, AddressOf FlashFlowRate_UnitChanged

        ' Every help button gets a hand cursor on enter, the default cursor on leave, and ShowHelp
        ' on click. A new help button needs all three hooks plus a Tag in UpdateHelpInfo.
        AddHandler cmdHelpCalculationMethodBasedOn.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpFlashFlowRate.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpLiquidFlowRate.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpLiquidTempBeforeFlash.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpFlashSteamHeatRecovery.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpDeaeratorName.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpStreamName.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpUseBaseCase.MouseEnter, AddressOf ShowHandCursor

        AddHandler cmdHelpCalculationMethodBasedOn.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpFlashFlowRate.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpLiquidFlowRate.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpLiquidTempBeforeFlash.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpFlashSteamHeatRecovery.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpDeaeratorName.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpStreamName.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpUseBaseCase.MouseLeave, AddressOf ShowDefaultCursor

        AddHandler cmdHelpCalculationMethodBasedOn.Click, AddressOf ShowHelp
        AddHandler cmdHelpFlashFlowRate.Click, AddressOf ShowHelp
        AddHandler cmdHelpLiquidFlowRate.Click, AddressOf ShowHelp
        AddHandler cmdHelpLiquidTempBeforeFlash.Click, AddressOf ShowHelp
        AddHandler cmdHelpFlashSteamHeatRecovery.Click, AddressOf ShowHelp
        AddHandler cmdHelpDeaeratorName.Click, AddressOf ShowHelp
        AddHandler cmdHelpStreamName.Click, AddressOf ShowHelp
        AddHandler cmdHelpUseBaseCase.Click, AddressOf ShowHelp
        AddHandler UcCollapsiblePanel1.Show_Help, AddressOf ShowHelp
        AddHandler UcCollapsiblePanel6.Show_Help, AddressOf ShowHelp

        ' Equipment-bar commands go to the parameterless methods below.
        AddHandler UcEquipmentBar1.CopyBaseToProposed, AddressOf CopyBaseToProposed
        AddHandler UcEquipmentBar1.CopyProposedToBase, AddressOf CopyProposedToBase
        AddHandler UcEquipmentBar1.Delete, AddressOf Delete
        AddHandler UcEquipmentBar1.Print, AddressOf Print
        AddHandler UcEquipmentBar1.ShowPdfReport, AddressOf PrintPDF

        ' Each result line reports its unit change with its Tag, which LineNode_UnitChanged uses
        ' as the unit slot.
        AddHandler Me.LineEnergyAvailableInFlashSteam.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler Me.LineHeatRecovery.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler Me.LineRemainingEnergy.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler Me.LineSteamFlowRate.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler Me.LineStreamName.UnitChanged, AddressOf LineNode_UnitChanged

        ' Registers the eight input panels with the highlight manager.
        mobjHighlightManager.AddControlsToHighlight(New Control() {PanelCalculationMethodBaseOn,
       PanelLiquidFlowRate,
       PanelUseBaseCaseHeatExchanger,
       PanelFlashFlowRate,
       PanelLiquidTemperatureBeforeFlash,
       PanelFlashSteamHeatRecovery,
       PanelDeaeratorName,
       PanelStreamName})

    End Sub

    Private Sub RemoveEventHandlers() Implements BaseFramework.View.IForm.RemoveEventHandlers
    End Sub

    ''' <summary>
    ''' Stores a result line's new unit under the slot given by Tag; a negative Tag is ignored. And
    ''' evaluates both operands, which is harmless here because the second is only an integer
    ''' comparison. The flag is raised while the unit is stored, so handlers that check
    ''' mboolIsLoading skip work set off by the change.
    ''' </summary>
    Private Sub LineNode_UnitChanged(Unit As Units.AMeasure.Unit, Tag As Integer)


        If mobjController IsNot Nothing And Tag >= 0 Then
            mboolIsLoading = True
            mobjController.UnitManager.SetUnitFor(BaseEquipmentType.FLASHCONDENSER, Tag, Unit)
            mboolIsLoading = False
        End If

    End Sub

    ''' <summary>
    ''' After the controller copies, the copy combobox is rebuilt from which of the two cases
    ''' currently exist.
    ''' </summary>
    Private Sub CopyBaseToProposed()
        mobjController.CopyEquipmentBaseToProposed(Me.Name, False)
        Me.UcEquipmentBar1.UpdateCopyCombobox(mobjBaseFlashCondenser IsNot Nothing, mobjProposedFlashCondenser IsNot Nothing)
    End Sub

    Private Sub CopyProposedToBase()
        mobjController.CopyEquipmentProposedtoBase(Me.Name, False)
        Me.UcEquipmentBar1.UpdateCopyCombobox(mobjBaseFlashCondenser IsNot Nothing, mobjProposedFlashCondenser IsNot Nothing)
    End Sub

    Private Sub Delete()
        mobjController.Delete(Me.Name)
    End Sub

    Private Sub Print()
        mobjController.Print(Me.Name)
    End Sub

    Private Sub PrintPDF()
        mobjController.PrintPDF(Me.Name)
    End Sub

    ''' <summary>
    ''' Builds a two-item menu whose indices are fixed: 0 is rename and 1 is delete. The Click
    ''' handlers below depend on that order.
    ''' </summary>
    Private Sub InitializeContextMenu()
        Dim MyContextMenuStrip As ContextMenuStrip

        MyContextMenuStrip = New ContextMenuStrip()
        MyContextMenuStrip.Items.Add((ResourcesUtil.GetString(STR_RENAME)))
        MyContextMenuStrip.Items.Add((ResourcesUtil.GetString(STR_DELETE)))

        MyContextMenuStrip.Items.Item(0).Name = "cmdRename"
        MyContextMenuStrip.Items.Item(1).Name = "cmdDelete"

        ' Assign it to a control's context menu
        Me.ContextMenuStrip = MyContextMenuStrip

        AddHandler MyContextMenuStrip.Items.Item(0).Click, AddressOf Rename
        ' AddressOf Delete resolves to the (sender, e) overload, matching the Click event
        ' signature, so the context menu delete also recalculates results.
        AddHandler MyContextMenuStrip.Items.Item(1).Click, AddressOf Delete
    End Sub


    ''' <summary>
    ''' Records whether a SuspendLayout call is outstanding, so repeated Enter events while the
    ''' document is hidden do not suspend layout again.
    ''' </summary>
    Private mboolIsLayoutSuspended As Boolean = False

    Private Sub frmFlashCondenser_Enter(sender As System.Object, e As System.EventArgs) Handles Me.Enter
        ' While the tabbed document is hidden, layout stays suspended and no refresh runs. The
        ' refresh is deferred to an Enter that happens while the document is visible.
        If Not mobjController.IsTabbedDocumentVisible(Me.Name) Then
            If Not mboolIsLayoutSuspended Then Me.SuspendLayout()
            mboolIsLayoutSuspended = True

            Exit Sub
        End If

        ' Resumes layout and clears the flag before refreshing, so RefreshForm works on a laid-out
        ' form.
        Me.ResumeLayout()
        mboolIsLayoutSuspended = False

        RefreshForm()
    End Sub

    Private Sub frmFlashCondenser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Layout stays suspended after Load; the first Enter while the document is visible resumes
        ' it.
        Me.SuspendLayout()
        mboolIsLayoutSuspended = True

        ' Raising mboolIsLoading before the combos are filled lets handlers that check the flag
        ' skip the selection events this filling raises.
        mboolIsLoading = True

        AddEventHandlers()
        InitializeComboBaseDeaerators()
        InitializeComboProposedDeaerators()
        InitializeComboUnit()

        mboolIsLoading = False

        ' Refreshes only after the flag is cleared, so the refresh runs with the form out of
        ' loading mode.
        RefreshForm()
    End Sub

    ''' <summary>
    ''' Fills each unit combo and preselects the unit stored for it. Slot 1 holds the liquid
    ''' temperature before flash, slot 0 the liquid flow rate and slot 3 the flash steam flow rate.
    ''' The same slot numbers must be used by the matching UnitChanged handlers, as slot 1 is in
    ''' LiquidTemperatureBeforeFlash_UnitChanged.
    ''' </summary>
    Private Sub InitializeComboUnit()

        ' The flag is raised again here, so a caller outside Load still keeps the unit handlers
        ' quiet; it is then cleared unconditionally at the end.
        mboolIsLoading = True

        UnitsHelper.FeedUnitsToComboBox(UcCoolLiquidTemperatureBeforeFlash.ComboBox1, Units.Temperature.Unit.BaseUnit, 0, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.FLASHCONDENSER, 1))
        UnitsHelper.FeedUnitsToComboBox(UcCoolLiquidFlowrate.ComboBox1, Units.VolumeFlowLiquid.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.FLASHCONDENSER, 0))
        UnitsHelper.FeedUnitsToComboBox(UcCoolFlashFlowrate.ComboBox1, Units.SteamProduction.Unit.BaseUnit, 0, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.FLASHCONDENSER, 3))

        mboolIsLoading = False

    End Sub

    ''' <summary>
    ''' Skipped while loading. Otherwise it stores the selected temperature unit in slot 1, falling
    ''' back to the temperature base unit when nothing is selected. It then redisplays each case
    ''' that exists, so a form with only a base case refreshes just the base side.
    ''' </summary>
    Private Sub LiquidTemperatureBeforeFlash_UnitChanged(sender As Object, e As System.EventArgs)
        If mboolIsLoading Then Exit Sub
        Dim objUnit As Units.AUnit = UcCoolLiquidTemperatureBeforeFlash.ComboBox1.SelectedItem

        If objUnit Is Nothing Then
            objUnit = Units.Temperature.Unit.BaseUnit
        End If


        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.FLASHCONDENSER, 1, objUnit)
        If mobjBaseFlashCondenser IsNot Nothing Then
            RefreshBase()
        End If
        If mobjProposedFlashCondenser IsNot Nothing Then
            RefreshProposed()
        End If


    End Sub

#End Region

End Class
End Namespace
