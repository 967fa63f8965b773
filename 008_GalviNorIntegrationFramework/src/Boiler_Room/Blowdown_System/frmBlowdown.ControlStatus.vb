' Drives the blowdown equipment form, which keeps a base side and a proposed side in step with
' `mobjBaseBlowdown` and `mobjProposedBlowdown`. On load, values from the project's boiler rooms
' fill the controls, then `RefreshForm` runs. The helpers recompute results through
' `mobjController`, highlight invalid inputs, and enable, disable or clear one side at a time.
' `mboolIsLoading` is set while code writes to controls, and the unit-change handlers here return
' early while it is set. `mstructResults` caches the last displayed result nodes so identical
' results are not pushed to the lines again.
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Util.Form
Imports GalviNor.Integration.LanguageResources
Imports Constants = GalviNor.Util.Constants

Namespace Boiler_Room.Blowdown_System
Partial Public Class frmBlowdown
    Inherits System.Windows.Forms.Form
    Implements IBoilerForm
    Implements IBoilerForm(Of Blowdown)
    Implements IBoilerLinkForm

#Region "Private Variables"
#End Region

#Region "Controls"

#End Region

#Region "Private Functions"
    ''' <summary>
    ''' Asks the controller for actual results on each side, passing whether any boiler is checked
    ''' on that side, then wraps both in line nodes that feed the result lines.
    ''' </summary>
    Private Sub CalculateActualResults()
        Dim baseBoilerChecked As Boolean = BaseBoilers.CheckedItems.Count > 0
        Dim proposedBoilerChecked As Boolean = ProposedBoilers.CheckedItems.Count > 0


        ' The last argument tells the controller which side is being computed: False for base,
        ' True for proposed.
        Dim base As structBlowdownActualResults = mobjController.BlowdownCalculateActualResults(mobjBaseBlowdown, baseBoilerChecked, False)
        Dim proposed As structBlowdownActualResults = mobjController.BlowdownCalculateActualResults(mobjProposedBlowdown, proposedBoilerChecked, True)
        Dim results As New structBlowdownLineNodes(base, proposed, mobjController)

        ' When the new nodes equal the cached ones, nothing on screen would change, so the line
        ' updates and the cursor change are skipped.
        If mstructResults.Equals(results) Then Exit Sub
        Me.Cursor = Cursors.WaitCursor

        LineBlowdownFlowRate.Node = results.BlowdownFlowRateNode
        LineEnergyAvailableInFlashSteam.Node = results.EnergyAvailableInFlashSteamNode
        LineEnergyAvailableInBlowdownWater.Node = results.EnergyAvailableInBlowdownWaterNode

        LineFlashStreamDeaeratorName.Node = results.FlashStreamDeaeratorNameNode
        LineFlashHeatRecovery.Node = results.FlashHeatRecoveryNode
        LineFlashRemainingEnergy.Node = results.FlashRemainingEnergyNode

        LineLiquidStream.Node = results.LiquidStreamNode
        LineLiquidHeatRecovery.Node = results.LiquidHeatRecoveryNode
        LineLiquidRemainingenergy.Node = results.LiquidRemainingenergyNode
        LineLMTD.Node = results.LMTDNode

        LineBlowdownFinalTemperature.Node = results.BlowdownFinalTemperatureNode

        Me.ResumeLayout()
        Me.Cursor = Cursors.Default
        ' The cache is updated only after every line has received its node, so the next call
        ' compares against what is actually shown.
        mstructResults = results
    End Sub

    ''' <summary>
    ''' Resets one side's temperature-before-heat-recovery text colour to valid, then turns it to
    ''' invalid if the error stack holds an item for this form and side with PropertyID 0. The stack
    ''' is read by popping, so every item is moved to a second stack and then pushed back. Example:
    ''' with A on top of B, popping gives newStack B over A, and pushing back restores A over B, so
    ''' callers see the original order.
    ''' </summary>
    Private Sub UpdateInvalidTextbox(ByVal ErrorStack As Stack(Of BaseFramework.ValidationItem),
                                     ByVal IsProposed As Boolean)
        Dim newStack As New Stack(Of BaseFramework.ValidationItem)
        Dim aitem As New BaseFramework.ValidationItem
        aitem = Nothing

        If Not IsProposed Then
            'Set all color to - not ok
            txtBaseTemperatureBeforeHeatRecovery.ForeColor = Constants.VALID_FORECOLOR

            'Check if any controls is invalid
            While ErrorStack.Count > 0
                aitem = ErrorStack.Pop
                newStack.Push(aitem)
                ' Items are matched by the form name followed by the localised base suffix. Items
                ' for other forms or the other side are kept but ignored.
                If aitem.Name = Me.Name & ResourcesUtil.GetString(STR_BASE_SMALL) Then
                    Select Case aitem.PropertyID
                        Case 0
                            txtBaseTemperatureBeforeHeatRecovery.ForeColor = Constants.INVALID_FORECOLOR
                    End Select
                End If
            End While

            ' Refills `ErrorStack` so this method leaves the caller's stack with the same items in
            ' the same order.
            While newStack.Count > 0
                ErrorStack.Push(newStack.Pop)
            End While
        Else
            'Set all color to - not ok
            txtProposedTemperatureBeforeHeatRecovery.ForeColor = Constants.VALID_FORECOLOR

            'Check if any controls is invalid
            While ErrorStack.Count > 0
                aitem = ErrorStack.Pop
                newStack.Push(aitem)
                If aitem.Name = Me.Name & ResourcesUtil.GetString(STR_PROPOSED_SMALL) Then
                    Select Case aitem.PropertyID
                        Case 0
                            txtProposedTemperatureBeforeHeatRecovery.ForeColor = Constants.INVALID_FORECOLOR
                    End Select
                End If
            End While

            While newStack.Count > 0
                ErrorStack.Push(newStack.Pop)
            End While
        End If
    End Sub

    ''' <summary>
    ''' Enables or disables every input on one side. The proposed side also covers the
    ''' heat-exchanger reuse checkboxes and definition buttons, which have no base counterparts.
    ''' `mboolIsLoading` is held True while the controls change.
    ''' </summary>
    Private Sub SetEnabledStatus(ByVal IsEnabled As Boolean, ByVal IsProposed As Boolean)
        mboolIsLoading = True

        If Not IsProposed Then
            BaseBoilers.Enabled = IsEnabled
            chkBaseInsulated.Enabled = IsEnabled
            chkBaseEnergyRecoveredInLiquid.Enabled = IsEnabled
            txtBaseTemperatureBeforeHeatRecovery.Enabled = IsEnabled
            txtBaseInitialTemperature.Enabled = IsEnabled
            txtbaseFlowRate.Enabled = IsEnabled
            cboBaseFlashUtilisation.Enabled = IsEnabled
            cboBaseDestination.Enabled = IsEnabled
            cboBaseFlashUtilisation.Enabled = IsEnabled
            cboBaseDestination.Enabled = IsEnabled
            UcBaseFlashStreamLink.Enabled = IsEnabled
            UcBaseLiquidStreamLink.Enabled = IsEnabled
            cmdBaseShowDeaerator.Enabled = IsEnabled
        Else
            ProposedBoilers.Enabled = IsEnabled
            chkProposedInsulated.Enabled = IsEnabled
            chkProposedEnergyRecoveredInLiquid.Enabled = IsEnabled
            txtProposedTemperatureBeforeHeatRecovery.Enabled = IsEnabled
            txtProposedInitialTemperature.Enabled = IsEnabled
            txtProposedFlowRate.Enabled = IsEnabled
            cboProposedFlashUtilisation.Enabled = IsEnabled
            cboProposedDestination.Enabled = IsEnabled
            cboProposedFlashUtilisation.Enabled = IsEnabled
            cboProposedDestination.Enabled = IsEnabled
            UcProposedFlashStreamLink.Enabled = IsEnabled
            UcProposedLiquidStreamLink.Enabled = IsEnabled
            cmdProposedShowDeaerator.Enabled = IsEnabled
            cbFlashDefineHxToBeReuse.Enabled = IsEnabled
            cmdFlashHxDefinition.Enabled = IsEnabled
            cbLiquidDefineHxToBeReuse.Enabled = IsEnabled
            cmdLiquidHxDefinition.Enabled = IsEnabled
        End If
        mboolIsLoading = False
    End Sub

    ''' <summary>
    ''' Clears one side's inputs under the loading flag: the boiler list becomes empty, checkboxes
    ''' are unchecked, texts are emptied and combos get SelectedIndex -1, meaning no selection. Only
    ''' the proposed side resets its reuse checkboxes.
    ''' </summary>
    Private Sub ResetControls(ByVal IsProposed As Boolean)
        Dim str As String = ""
        mboolIsLoading = True

        If Not IsProposed Then
            BaseBoilers.AllItems = New List(Of String)
            chkBaseInsulated.Checked = False
            chkBaseEnergyRecoveredInLiquid.Checked = False
            txtBaseTemperatureBeforeHeatRecovery.Text = str
            txtBaseInitialTemperature.Text = str
            txtbaseFlowRate.Text = str
            cboBaseFlashUtilisation.SelectedIndex = -1
            cboBaseDestination.SelectedIndex = -1
            cboBaseFlashUtilisation.SelectedIndex = -1
            cboBaseDestination.SelectedIndex = -1
        Else
            ProposedBoilers.AllItems = New List(Of String)
            chkProposedInsulated.Checked = False
            chkProposedEnergyRecoveredInLiquid.Checked = False
            txtProposedTemperatureBeforeHeatRecovery.Text = str
            txtProposedInitialTemperature.Text = str
            txtProposedFlowRate.Text = str
            cboProposedFlashUtilisation.SelectedIndex = -1
            cboProposedDestination.SelectedIndex = -1
            cboProposedFlashUtilisation.SelectedIndex = -1
            cboProposedDestination.SelectedIndex = -1
            cbFlashDefineHxToBeReuse.Checked = False
            cbLiquidDefineHxToBeReuse.Checked = False
        End If
        mboolIsLoading = False
    End Sub

    ''' <summary>
    ''' Acts only for the proposed side and returns at once for base calls or when no proposed
    ''' blowdown exists. For each stream, flash and liquid, the definition button is first enabled
    ''' only if the proposed stream uses the NTU method and a base blowdown exists.
    ''' </summary>
    Private Sub UpdateControlsStatus(ByVal IsProposed As Boolean)
        If IsProposed Then
            If mobjProposedBlowdown Is Nothing Then Exit Sub
            If mobjProposedBlowdown.BlowdownFlash.UseNTUMethod And Not (mobjBaseBlowdown Is Nothing) Then
                cmdFlashHxDefinition.Enabled = True
            Else
                cmdFlashHxDefinition.Enabled = False
            End If
            ' `OrElse` keeps a missing base blowdown from being dereferenced. If either side lacks
            ' a stream name, the reuse checkbox is disabled and the definition button is also
            ' turned off. Example: NTU is on and base exists, but the base flash stream name is
            ' empty, so the button enabled above ends up disabled here.
            If (mobjBaseBlowdown Is Nothing OrElse IsNullOrEmptyString(mobjBaseBlowdown.BlowdownFlash.StreamName)) Or
                IsNullOrEmptyString(mobjProposedBlowdown.BlowdownFlash.StreamName) Then
                cbFlashDefineHxToBeReuse.Enabled = False
                cmdFlashHxDefinition.Enabled = False
            Else
                cbFlashDefineHxToBeReuse.Enabled = True
            End If

            ' Liquid stream repeats the flash logic: definition button first, then the stream-name
            ' check that can override it.
            If mobjProposedBlowdown.BlowdownLiquid.UseNTUMethod And Not (mobjBaseBlowdown Is Nothing) Then
                cmdLiquidHxDefinition.Enabled = True
            Else
                cmdLiquidHxDefinition.Enabled = False
            End If
            If (mobjBaseBlowdown Is Nothing OrElse IsNullOrEmptyString(mobjBaseBlowdown.BlowdownLiquid.StreamName)) Or
                IsNullOrEmptyString(mobjProposedBlowdown.BlowdownLiquid.StreamName) Then
                cbLiquidDefineHxToBeReuse.Enabled = False
                cmdLiquidHxDefinition.Enabled = False
            Else
                cbLiquidDefineHxToBeReuse.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Has an EventHandler signature so it can be attached to an event. The controller identifies
    ''' the equipment by this form's Name.
    ''' </summary>
    Private Sub Rename(ByVal sender As Object, ByVal e As EventArgs)
        mobjController.Rename(Me.Name)
    End Sub

    Private Sub Delete(ByVal sender As Object, ByVal e As EventArgs)
        mobjController.Delete(Me.Name)
    End Sub

#End Region

#Region "Handles"
    ''' <summary>
    ''' Applies the theme colours to the form, the flow layout panel and the equipment bar, then
    ''' refreshes the back colours of the form's controls.
    ''' </summary>
    Public Sub ChangeRender(ByVal Theme As ColorThemeType)
        Me.BackColor = ColorTheme.WindowColor(Theme)
        Me.ForeColor = ColorTheme.ForeColor(Theme)
        ColorTheme.ApplyThemeTo(FlowLayoutPanel2, Theme)
        ColorTheme.ApplyThemeTo(UcEquipmentBar1, Theme)
        ColorTheme.RefreshControlBackColor(Me, Theme)
    End Sub

    ''' <summary>
    ''' Stores the newly chosen unit in the unit manager under blowdown slot 0, then redraws each
    ''' side that has a blowdown. When nothing is selected, the temperature base unit is used.
    ''' </summary>
    Private Sub TemperatureBeforeHeatrecovery_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsLoading Then Exit Sub
        Dim aunit = CType(UcCoolTemperatureBeforeHeatRecovery.ComboBox1.SelectedItem, Units.AUnit)
        If aunit Is Nothing Then aunit = Temperature.Unit.BaseUnit
        mobjUnitManager.SetUnitFor(BaseEquipmentType.BLOWDOWN, 0, aunit)
        If Not mobjBaseBlowdown Is Nothing Then RefreshBase()
        If Not mobjProposedBlowdown Is Nothing Then RefreshProposed()
    End Sub

    ''' <summary>
    ''' Same flow as the handler above, using the initial-temperature combo and slot 1.
    ''' </summary>
    Private Sub InitialTemperature_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsLoading Then Exit Sub
        Dim aunit = CType(UcCoolInitialTemperature.ComboBox1.SelectedItem, Units.AUnit)
        If aunit Is Nothing Then aunit = Temperature.Unit.BaseUnit
        mobjUnitManager.SetUnitFor(BaseEquipmentType.BLOWDOWN, 1, aunit)
        If Not mobjBaseBlowdown Is Nothing Then RefreshBase()
        If Not mobjProposedBlowdown Is Nothing Then RefreshProposed()
    End Sub

    ''' <summary>
    ''' Same flow, using the flow-rate combo and slot 2.
    ''' </summary>
    Private Sub FlowRate_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsLoading Then Exit Sub
        Dim aunit = CType(UcCoolFlowrate.ComboBox1.SelectedItem, Units.AUnit)
        If aunit Is Nothing Then aunit = Temperature.Unit.BaseUnit
        mobjUnitManager.SetUnitFor(BaseEquipmentType.BLOWDOWN, 2, aunit)
        If Not mobjBaseBlowdown Is Nothing Then RefreshBase()
        If Not mobjProposedBlowdown Is Nothing Then RefreshProposed()
    End Sub

    ''' <summary>
    ''' On Return, the key is swallowed, the base input is committed through `BaseEquipmentChanged`,
    ''' and focus moves forward to the next tab stop, wrapping at the end. Any other character that
    ''' `IsValidDigit` rejects is marked handled, so it never reaches the textbox.
    ''' </summary>
    Private Sub BaseKey_Pressed(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If e.KeyChar = ChrW(Keys.Return) Then
            e.Handled = True
            BaseEquipmentChanged(sender, e)
            If TypeOf sender Is Control Then
                Dim control = CType(sender, Control)
                Me.SelectNextControl(control, True, True, True, True)
            End If
            Exit Sub
        Else
            If Not IsValidDigit(e.KeyChar) Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Proposed-side twin of `BaseKey_Pressed`; it commits through `ProposedEquipmentChanged`
    ''' instead.
    ''' </summary>
    Private Sub ProposedKey_Pressed(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If e.KeyChar = ChrW(Keys.Return) Then
            e.Handled = True
            ProposedEquipmentChanged(sender, e)
            If TypeOf sender Is Control Then
                Dim control = CType(sender, Control)
                Me.SelectNextControl(control, True, True, True, True)
            End If
            Exit Sub
        Else
            If Not IsValidDigit(e.KeyChar) Then
                e.Handled = True
            End If
        End If
    End Sub


    ''' <summary>
    ''' Records whether this form has suspended its own layout, so repeated Enter events while
    ''' hidden do not suspend it again.
    ''' </summary>
    Private mboolIsLayoutSuspended As Boolean = False

    ''' <summary>
    ''' While the controller reports the tabbed document as not visible, layout stays suspended.
    ''' Once it is visible, layout resumes and the whole form refreshes.
    ''' </summary>
    Private Sub frmBlowdown_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Enter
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
    ''' Loading starts with layout suspended and the loading flag set, so filling the controls below
    ''' does not trigger the flag-guarded handlers. The checked-boiler counters start at zero.
    ''' </summary>
    Private Sub frmBlowdown_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.SuspendLayout()
        mboolIsLayoutSuspended = True

        mboolIsLoading = True

        mintBoilersChecked = 0
        mintProposedBoilersChecked = 0

        AddEventHandlers()

        If mobjBaseBlowdown IsNot Nothing Then
            ' Flow and inlet temperature come from the boiler room's calculation for this
            ' blowdown, not from fields on the blowdown itself.
            txtbaseFlowRate.Text = mobjController.Project.BaseBoilerroom.BlowdownFlow(mobjBaseBlowdown).ToString()
            txtBaseInitialTemperature.Text = mobjController.Project.BaseBoilerroom.BlowdownTemperatureIn(mobjBaseBlowdown).ToString
            cboBaseFlashUtilisation.SelectedItem = BoilerRoomStringFunctions.FlashUtilisationToString(mobjBaseBlowdown.FlashUtilisation)
            chkBaseInsulated.Checked = mobjBaseBlowdown.IsInsulated
            chkBaseEnergyRecoveredInLiquid.Checked = mobjBaseBlowdown.IsLiquidEnergyRecovered

            ' The temperature before heat recovery is shown, with one decimal, only for
            ' uninsulated blowdowns. For insulated ones the textbox keeps whatever text it had.
            If Not mobjBaseBlowdown.IsInsulated Then
                txtBaseTemperatureBeforeHeatRecovery.Text = UnitUtil.FormatNumber(mobjBaseBlowdown.TemperatureBeforeHeatRecovery, 1)
            End If
        End If

        If mobjProposedBlowdown IsNot Nothing Then
            txtProposedFlowRate.Text = mobjController.Project.ProposedBoilerroom.BlowdownFlow(mobjProposedBlowdown).ToString()
            txtProposedInitialTemperature.Text = mobjController.Project.ProposedBoilerroom.BlowdownTemperatureIn(mobjProposedBlowdown).ToString
            cboProposedFlashUtilisation.SelectedItem = BoilerRoomStringFunctions.FlashUtilisationToString(mobjProposedBlowdown.FlashUtilisation)
            chkProposedInsulated.Checked = mobjProposedBlowdown.IsInsulated
            chkProposedEnergyRecoveredInLiquid.Checked = mobjProposedBlowdown.IsLiquidEnergyRecovered
            ' Same insulated rule as the base side.
            If Not mobjProposedBlowdown.IsInsulated Then
                txtProposedTemperatureBeforeHeatRecovery.Text = UnitUtil.FormatNumber(mobjProposedBlowdown.TemperatureBeforeHeatRecovery, 1)
            End If
        End If

        mboolIsLoading = False
        ' `RefreshForm` runs after the flag is cleared, so the refresh is not treated as part of
        ' loading.
        RefreshForm()
    End Sub

#End Region

End Class
End Namespace
