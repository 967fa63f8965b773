' Fills the blowdown form's base-case and proposed-case panels from their blowdown models,
' validates each case, and loads the unit, flash-utilisation and destination combo boxes.
' RefreshBase and RefreshProposed follow the same path: they exit if the tab is hidden, set
' mboolIsLoading, validate, write values and enabling into the controls, optionally recalculate,
' reload the stream links, clear the flag, then update control status and theme colours. Both
' refreshes can also write back into the model's TemperatureBeforeHeatRecovery, so refreshing is
' not read-only. The combo initialisers must run before a refresh, because the refreshes select
' flash-utilisation entries by the same display strings the initialiser adds.
Imports GalaSoft.MvvmLight.Messaging

Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Boiler_Room
Imports GalviNor.Integration.Framework.BaseFramework.Commands

Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Util.Form.ColorTheme

Imports GalviNor.Integration.LanguageResources

Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.BaseFramework.Commands.DeaeratorCommand

Namespace Boiler_Room.Blowdown_System
Partial Public Class frmBlowdown
    Inherits System.Windows.Forms.Form
    Implements GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System.IBoilerForm(Of Blowdown),
                GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System.IBoilerLinkForm

#Region "IBoilerform(Of Blowdown) Implementation"

    Public Sub RefreshBase() Implements Boilerroom_System.IBoilerForm(Of Blowdown).RefreshBase

        ' A hidden tab returns at once, so no validation, recalculation or control update happens;
        ' the form stays stale until a later refresh while it is visible.
        If Not mobjController.IsTabbedDocumentVisible(Me.Name) Then Exit Sub

        ' Raised before any control is written and held until near the end, where it is cleared
        ' before UpdateControlsStatus runs.
        mboolIsLoading = True

        If Not mobjBaseBlowdown Is Nothing Then
            ' Passing Nothing makes ValidateBase start a fresh stack; the returned stack is
            ' discarded, and only its side effects (marking invalid text boxes, raising
            ' ValidationError) matter here.
            ValidateBase(Nothing)

            ' While mboolIsUpdating is set, the caption, flow rate, checkboxes and before-recovery
            ' text are left as they are, but enabling, flash utilisation and temperatures below
            ' are still refreshed.
            If Not mboolIsUpdating Then

                Me.Text = mobjBaseBlowdown.Name


                '//Get Flowrate unit
                Dim wobjUnit As MassFlow.Unit = UcCoolFlowrate.ComboBox1.SelectedItem
                ' An empty unit combo falls back to the mass-flow base unit.
                If wobjUnit Is Nothing Then wobjUnit = MassFlow.Unit.BaseUnit

                ' This only differs when the combo had no selection, so the fallback base unit is
                ' written into the combo to keep it consistent with the number shown.
                If Not wobjUnit.Equals(UcCoolFlowrate.ComboBox1.SelectedItem) Then
                    mboolIsLoading = True
                    UcCoolFlowrate.ComboBox1.SelectedItem = wobjUnit
                End If

                ' The flow comes from the project's base boiler room for this blowdown rather than
                ' from the blowdown object, converted into the selected unit and shown with one
                ' decimal.
                txtbaseFlowRate.Text = UtilModule.FormatNumber(mobjController.Project.BaseBoilerroom.BlowdownFlow(mobjBaseBlowdown).Value(wobjUnit), 1, Nothing)

                chkBaseInsulated.Checked = mobjBaseBlowdown.IsInsulated
                chkBaseEnergyRecoveredInLiquid.Checked = mobjBaseBlowdown.IsLiquidEnergyRecovered

                ' Unlike the other numbers here, this overload takes the Temperature object
                ' itself.
                txtBaseTemperatureBeforeHeatRecovery.Text = UnitUtil.FormatNumber(mobjBaseBlowdown.TemperatureBeforeHeatRecovery, 1, Nothing)

            End If
            ' Insulated pipework disables both temperature boxes, since the before-recovery value
            ' is then forced from the inlet temperature further down.
            TemperatureBeforeHeatRecoveryEnabled(Not mobjBaseBlowdown.IsInsulated)

            ' The combo holds display strings, so the enum is converted with the same function
            ' InitializeCboFlashUtilisation used to add the items; otherwise no entry matches.
            cboBaseFlashUtilisation.SelectedItem = Boilerroom_System.BoilerRoomStringFunctions.FlashUtilisationToString(mobjBaseBlowdown.FlashUtilisation)
            ' Defaults for the link controls; each flash-utilisation branch below may override
            ' them.
            UcBaseFlashStreamLink.Enabled = False
            UcBaseLiquidStreamLink.Enabled = mobjBaseBlowdown.IsLiquidEnergyRecovered

            ' Only the deaerator case enables the destination combo and the show-deaerator button,
            ' selects the current UsedBy entry and resets the label to the bare prefix.
            If mobjBaseBlowdown.FlashUtilisation = enumFlashUtilisation.SentToDeaerator Then
                cboBaseDestination.Enabled = True
                cmdBaseShowDeaerator.Enabled = True
                UcBaseFlashStreamLink.Enabled = False
                UcBaseLiquidStreamLink.Enabled = mobjBaseBlowdown.IsLiquidEnergyRecovered
                cboBaseDestination.SelectedItem = mobjBaseBlowdown.UsedBy
                lblBaseFlashUsedBy.Text = USEDBY
            ElseIf mobjBaseBlowdown.FlashUtilisation = enumFlashUtilisation.OtherHeatRecovery Then
                ' For other heat recovery, the flash stream link replaces the destination combo.
                cboBaseDestination.Enabled = False
                cmdBaseShowDeaerator.Enabled = False
                UcBaseFlashStreamLink.Enabled = True
                UcBaseLiquidStreamLink.Enabled = mobjBaseBlowdown.IsLiquidEnergyRecovered
                ' The label test looks at UsedBy, but the text appended is the flash stream's
                ' name.
                If IsNullOrEmptyString(mobjBaseBlowdown.UsedBy) Then
                    lblBaseFlashUsedBy.Text = USEDBY
                Else
                    lblBaseFlashUsedBy.Text = USEDBY & mobjBaseBlowdown.BlowdownFlash.StreamName
                End If
            ElseIf mobjBaseBlowdown.FlashUtilisation = enumFlashUtilisation.FlashNotRecovered Then
                ' Flash not recovered disables every flash control; the liquid link keeps the
                ' enabling set above.
                cboBaseDestination.Enabled = False
                cmdBaseShowDeaerator.Enabled = False
                UcBaseFlashStreamLink.Enabled = False
            Else
                ' Any other value, such as NotFlashed which the combo offers, is treated like
                ' FlashNotRecovered.
                cboBaseDestination.Enabled = False
                cmdBaseShowDeaerator.Enabled = False
                UcBaseFlashStreamLink.Enabled = False
            End If

            ' Inlet temperature is only computed when the base case has boilers; with an empty
            ' list the placeholder text is shown instead.
            If Not BaseBoilers.AllItems Is Nothing Then
                If BaseBoilers.AllItems.Count > 0 Then

                    Dim wobjTemperature As Temperature
                    Dim wobjTempUnit As AUnit

                    wobjTemperature = mobjController.Project.BaseBoilerroom.BlowdownTemperatureIn(mobjBaseBlowdown)
                    ' Slot 1 is the same unit-manager slot that seeds the initial-temperature
                    ' combo in InitializeCboUnits; RefreshProposed reads the combo selection
                    ' instead.
                    wobjTempUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BLOWDOWN, 1)

                    If wobjTempUnit Is Nothing Then wobjTempUnit = Temperature.Unit.BaseUnit

                    If Not UcCoolInitialTemperature.ComboBox1.SelectedItem.Equals(wobjTempUnit) Then
                        mboolIsLoading = True
                        UcCoolInitialTemperature.ComboBox1.SelectedItem = wobjTempUnit
                    End If

                    txtBaseInitialTemperature.Text = UtilModule.FormatNumber(wobjTemperature.Value(wobjTempUnit), 1, Nothing)

                    ' When insulated, the temperature before heat recovery is taken to equal the
                    ' inlet temperature and is written back into the model.
                    If mobjBaseBlowdown.IsInsulated Then

                        Dim wobjTempUnitBefore As AUnit
                        wobjTempUnitBefore = UcCoolTemperatureBeforeHeatRecovery.ComboBox1.SelectedItem
                        If wobjTempUnitBefore Is Nothing Then wobjTempUnitBefore = Temperature.Unit.BaseUnit

                        If Not UcCoolTemperatureBeforeHeatRecovery.ComboBox1.SelectedItem.Equals(wobjTempUnitBefore) Then
                            mboolIsLoading = True
                            UcCoolTemperatureBeforeHeatRecovery.ComboBox1.SelectedItem = wobjTempUnitBefore
                            ' The flag is cleared here mid-method, so any control writes after
                            ' this point run with mboolIsLoading False until the end.
                            mboolIsLoading = False
                        End If

                        ' Overwrites whatever the user entered earlier; the value is the inlet
                        ' temperature, shown in the before-recovery combo's unit.
                        mobjBaseBlowdown.TemperatureBeforeHeatRecovery = New Temperature(wobjTemperature)
                        txtBaseTemperatureBeforeHeatRecovery.Text = UtilModule.FormatNumber(wobjTemperature.Value(wobjTempUnitBefore), 1, Nothing)
                    Else

                        Dim wobjTempUnitBefore As AUnit
                        wobjTempUnitBefore = UcCoolTemperatureBeforeHeatRecovery.ComboBox1.SelectedItem
                        If wobjTempUnitBefore Is Nothing Then wobjTempUnitBefore = Temperature.Unit.BaseUnit

                        If Not UcCoolTemperatureBeforeHeatRecovery.ComboBox1.SelectedItem.Equals(wobjTempUnitBefore) Then
                            mboolIsLoading = True
                            UcCoolTemperatureBeforeHeatRecovery.ComboBox1.SelectedItem = wobjTempUnitBefore
                            mboolIsLoading = False
                        End If

                        ' Not insulated: values are compared in base units rounded to one decimal,
                        ' and only when they match is the stored value re-expressed in the
                        ' displayed unit. Example: inlet 180.04 and stored 179.98 both round to
                        ' 180.0, so the stored value is rebuilt from the inlet; a stored 170.0
                        ' differs and the user's value is kept.
                        If Math.Round(wobjTemperature.Value(Temperature.Unit.BaseUnit), 1).Equals(Math.Round(mobjBaseBlowdown.TemperatureBeforeHeatRecovery.Value(Temperature.Unit.BaseUnit), 1)) Then
                            mobjBaseBlowdown.TemperatureBeforeHeatRecovery = New Temperature(wobjTemperature.Value(wobjTempUnitBefore), wobjTempUnitBefore)
                        End If
                    End If
                Else
                    ' Placeholder shown when there are no base boilers to derive an inlet
                    ' temperature from.
                    txtBaseInitialTemperature.Text = "000.0"

                End If

            End If

        End If


        ' Recalculation runs whenever the flag is set, even if there is no base blowdown.
        If mboolRefreshCalculations Then
            CalculateActualResults()
        End If

        ' Stream links are refreshed after the flash-utilisation branch above has set their
        ' enabling.
        RefreshStreamList(False)


        ' Cleared before the status updates, so those calls run with loading off.
        mboolIsLoading = False

        ' Both argument values are passed, so either refresh updates control status for both
        ' passes, not just its own case.
        UpdateControlsStatus(False)
        UpdateControlsStatus(True)

        ' Theme colours are reapplied last, after all enabling has changed.
        RefreshControlBackColor(Me, menumTheme)

    End Sub

    ''' <summary>
    ''' Mirrors RefreshBase for the proposed case, with additional NTU checkboxes and no used-by
    ''' label.
    ''' </summary>
    Public Sub RefreshProposed() Implements Boilerroom_System.IBoilerForm(Of Blowdown).RefreshProposed

        If Not mobjController.IsTabbedDocumentVisible(Me.Name) Then Exit Sub

        ' Raised before any control write; the nested branches below may clear it early.
        mboolIsLoading = True

        If Not mobjProposedBlowdown Is Nothing Then
            ValidateProposed(Nothing)

            If Not mboolIsUpdating Then

                Me.Text = mobjProposedBlowdown.Name

                '//Get Flowrate unit
                Dim wobjUnit As MassFlow.Unit = UcCoolFlowrate.ComboBox1.SelectedItem
                If wobjUnit Is Nothing Then wobjUnit = MassFlow.Unit.BaseUnit
                If Not wobjUnit.Equals(UcCoolFlowrate.ComboBox1.SelectedItem) Then
                    mboolIsLoading = True
                    UcCoolFlowrate.ComboBox1.SelectedItem = wobjUnit
                End If
                txtProposedFlowRate.Text = UtilModule.FormatNumber(mobjController.Project.ProposedBoilerroom.BlowdownFlow(mobjProposedBlowdown).Value(wobjUnit), 1, Nothing)

                chkProposedInsulated.Checked = mobjProposedBlowdown.IsInsulated
                chkProposedEnergyRecoveredInLiquid.Checked = mobjProposedBlowdown.IsLiquidEnergyRecovered
                ' These two checkboxes exist only for the proposed case and mirror each stream's
                ' UseNTUMethod flag.
                cbFlashDefineHxToBeReuse.Checked = mobjProposedBlowdown.BlowdownFlash.UseNTUMethod
                cbLiquidDefineHxToBeReuse.Checked = mobjProposedBlowdown.BlowdownLiquid.UseNTUMethod

                txtProposedTemperatureBeforeHeatRecovery.Text = UnitUtil.FormatNumber(mobjProposedBlowdown.TemperatureBeforeHeatRecovery, 1, Nothing)

            End If
            ProposedTemperatureBeforeHeatRecoveryEnabled(Not mobjProposedBlowdown.IsInsulated)
            cboProposedFlashUtilisation.SelectedItem = Boilerroom_System.BoilerRoomStringFunctions.FlashUtilisationToString(mobjProposedBlowdown.FlashUtilisation)
            UcProposedFlashStreamLink.Enabled = False
            UcProposedLiquidStreamLink.Enabled = mobjProposedBlowdown.IsLiquidEnergyRecovered

            ' Same enabling rules as the base case, but there is no used-by label to update here.
            If mobjProposedBlowdown.FlashUtilisation = enumFlashUtilisation.SentToDeaerator Then
                cboProposedDestination.Enabled = True
                cmdProposedShowDeaerator.Enabled = True
                UcProposedFlashStreamLink.Enabled = False
                UcProposedLiquidStreamLink.Enabled = mobjProposedBlowdown.IsLiquidEnergyRecovered
                cboProposedDestination.SelectedItem = mobjProposedBlowdown.UsedBy
            ElseIf mobjProposedBlowdown.FlashUtilisation = enumFlashUtilisation.OtherHeatRecovery Then
                cboProposedDestination.Enabled = False
                cmdProposedShowDeaerator.Enabled = False
                UcProposedFlashStreamLink.Enabled = True
                UcProposedLiquidStreamLink.Enabled = mobjProposedBlowdown.IsLiquidEnergyRecovered
            ElseIf mobjProposedBlowdown.FlashUtilisation = enumFlashUtilisation.FlashNotRecovered Then
                cboProposedDestination.Enabled = False
                cmdProposedShowDeaerator.Enabled = False
                UcProposedFlashStreamLink.Enabled = False
            Else
                cboProposedDestination.Enabled = False
                cmdProposedShowDeaerator.Enabled = False
                UcProposedFlashStreamLink.Enabled = False
            End If

            ' Inlet temperature is only derived when the proposed case has boilers.
            If Not ProposedBoilers.AllItems Is Nothing Then
                If ProposedBoilers.AllItems.Count > 0 Then

                    Dim wobjTempUnit As AUnit
                    ' Unlike RefreshBase, the initial-temperature unit comes from the combo
                    ' selection, falling back to the base unit.
                    wobjTempUnit = UcCoolInitialTemperature.ComboBox1.SelectedItem
                    If wobjTempUnit Is Nothing Then wobjTempUnit = Temperature.Unit.BaseUnit
                    If Not UcCoolInitialTemperature.ComboBox1.SelectedItem.Equals(wobjTempUnit) Then
                        mboolIsLoading = True
                        UcCoolInitialTemperature.ComboBox1.SelectedItem = wobjTempUnit
                        ' Cleared early here, so the rest of this method writes controls with
                        ' mboolIsLoading False.
                        mboolIsLoading = False
                    End If

                    Dim wobjTemperature As Temperature
                    wobjTemperature = mobjController.Project.ProposedBoilerroom.BlowdownTemperatureIn(mobjProposedBlowdown)
                    txtProposedInitialTemperature.Text = UtilModule.FormatNumber(wobjTemperature.Value(wobjTempUnit), 1, Nothing)

                    If mobjProposedBlowdown.IsInsulated Then

                        Dim wobjTempUnitBefore As AUnit
                        wobjTempUnitBefore = UcCoolTemperatureBeforeHeatRecovery.ComboBox1.SelectedItem
                        If wobjTempUnitBefore Is Nothing Then wobjTempUnitBefore = Temperature.Unit.BaseUnit

                        If Not UcCoolTemperatureBeforeHeatRecovery.ComboBox1.SelectedItem.Equals(wobjTempUnitBefore) Then
                            mboolIsLoading = True
                            UcCoolTemperatureBeforeHeatRecovery.ComboBox1.SelectedItem = wobjTempUnitBefore
                            mboolIsLoading = False
                        End If

                        ' Built from the inlet temperature's Value rather than from the
                        ' Temperature object as RefreshBase does.
                        mobjProposedBlowdown.TemperatureBeforeHeatRecovery = New Temperature(wobjTemperature.Value)
                        txtProposedTemperatureBeforeHeatRecovery.Text = UtilModule.FormatNumber(wobjTemperature.Value(wobjTempUnitBefore), 1, Nothing)
                    Else

                        Dim wobjTempUnitBefore As AUnit
                        wobjTempUnitBefore = UcCoolTemperatureBeforeHeatRecovery.ComboBox1.SelectedItem
                        If wobjTempUnitBefore Is Nothing Then wobjTempUnitBefore = Temperature.Unit.BaseUnit

                        If Not UcCoolTemperatureBeforeHeatRecovery.ComboBox1.SelectedItem.Equals(wobjTempUnitBefore) Then
                            mboolIsLoading = True
                            UcCoolTemperatureBeforeHeatRecovery.ComboBox1.SelectedItem = wobjTempUnitBefore
                            mboolIsLoading = False
                        End If

                        ' Same one-decimal base-unit comparison as in RefreshBase: only a matching
                        ' stored value is re-expressed in the displayed unit.
                        If Math.Round(wobjTemperature.Value(Temperature.Unit.BaseUnit), 1).Equals(Math.Round(mobjProposedBlowdown.TemperatureBeforeHeatRecovery.Value(Temperature.Unit.BaseUnit), 1)) Then
                            mobjProposedBlowdown.TemperatureBeforeHeatRecovery = New Temperature(wobjTemperature.Value(wobjTempUnitBefore), wobjTempUnitBefore)
                        End If
                    End If
                Else
                    ' Placeholder shown when the proposed case has no boilers.
                    txtProposedInitialTemperature.Text = "000.0"
                End If

            End If

        End If

        If mboolRefreshCalculations Then
            CalculateActualResults()
        End If

        ' Reloads the proposed stream links after enabling is set.
        RefreshStreamList(True)


        mboolIsLoading = False

        UpdateControlsStatus(False)
        ' As in RefreshBase, both status passes run, whichever case was refreshed.
        UpdateControlsStatus(True)

        RefreshControlBackColor(Me, menumTheme)

    End Sub

    ''' <summary>
    ''' Refresh Data for base or proposed case
    ''' </summary>
    Private Sub RefreshStreamList(ByVal IsProposed As Boolean)

        ' Each branch returns early when its case has no blowdown, leaving the link controls
        ' untouched.
        If Not IsProposed Then
            If mobjBaseBlowdown Is Nothing Then Exit Sub
            ' The stream list comes from the controller for the matching case; False selects the
            ' base list.
            UcBaseFlashStreamLink.StreamsList = mobjController.GenerateHeatRecoveryStreamsNames(False)
            UcBaseFlashStreamLink.StreamName = mobjBaseBlowdown.BlowdownFlash.StreamName
            ' Liquid not recovered: the liquid link gets an empty name and an empty list, so no
            ' stale stream stays selectable.
            If mobjBaseBlowdown.IsLiquidEnergyRecovered Then
                UcBaseLiquidStreamLink.StreamName = mobjBaseBlowdown.BlowdownLiquid.StreamName
                UcBaseLiquidStreamLink.StreamsList = mobjController.GenerateHeatRecoveryStreamsNames(False)
            Else
                UcBaseLiquidStreamLink.StreamName = ""
                UcBaseLiquidStreamLink.StreamsList = New List(Of String)
            End If

        Else
            ' Proposed branch mirrors the base one, asking the controller for the proposed list
            ' with True.
            If mobjProposedBlowdown Is Nothing Then Exit Sub
            UcProposedFlashStreamLink.StreamsList = mobjController.GenerateHeatRecoveryStreamsNames(True)
            UcProposedFlashStreamLink.StreamName = mobjProposedBlowdown.BlowdownFlash.StreamName
            If mobjProposedBlowdown.IsLiquidEnergyRecovered Then
                UcProposedLiquidStreamLink.StreamName = mobjProposedBlowdown.BlowdownLiquid.StreamName
                UcProposedLiquidStreamLink.StreamsList = mobjController.GenerateHeatRecoveryStreamsNames(True)
            Else
                UcProposedLiquidStreamLink.StreamName = ""
                UcProposedLiquidStreamLink.StreamsList = New List(Of String)
            End If

        End If


    End Sub

    ''' <summary>
    ''' The before-recovery and initial-temperature boxes are always enabled or disabled together.
    ''' </summary>
    Private Sub TemperatureBeforeHeatRecoveryEnabled(ByVal Enabled As Boolean)
        txtBaseTemperatureBeforeHeatRecovery.Enabled = Enabled
        txtBaseInitialTemperature.Enabled = Enabled
    End Sub

    Private Sub ProposedTemperatureBeforeHeatRecoveryEnabled(ByVal Enabled As Boolean)
        txtProposedTemperatureBeforeHeatRecovery.Enabled = Enabled
        txtProposedInitialTemperature.Enabled = Enabled
    End Sub

    ''' <summary>
    ''' Base is validated before proposed on one shared stack, so the proposed step receives and
    ''' extends the base items. Each step also raises ValidationError, so one call raises it twice,
    ''' the second time with the combined items.
    ''' </summary>
    Function ValidateForm(Optional ByVal ValidationItems As Stack(Of BaseFramework.ValidationItem) = Nothing) As Stack(Of BaseFramework.ValidationItem) Implements Boiler_Room.Boilerroom_System.IBoilerForm.ValidateForm

        If ValidationItems Is Nothing Then ValidationItems = New Stack(Of BaseFramework.ValidationItem)
        ValidationItems = ValidateBase(ValidationItems)
        ValidationItems = ValidateProposed(ValidationItems)
        Return ValidationItems
    End Function


    Private Function ValidateBase(Optional ByVal ValidationItems As Stack(Of BaseFramework.ValidationItem) = Nothing) As Stack(Of BaseFramework.ValidationItem) Implements Boilerroom_System.IBoilerForm.ValidateBase

        If ValidationItems Is Nothing Then ValidationItems = New Stack(Of BaseFramework.ValidationItem)
        ' With no base blowdown the stack is returned unchanged and no event is raised.
        If mobjBaseBlowdown Is Nothing Then Return ValidationItems
        ' The localised base-case label is passed with the stack to the equipment's own
        ' validation, which returns the stack used from here on.
        ValidationItems = CType(mobjBaseBlowdown, BaseFramework.IValidateEquipment).ValidateEquipment(ResourcesUtil.GetString(STR_BASE_SMALL, LanguageSelection.Default), ValidationItems)

        ' Receives the whole stack, including items added before this call.
        UpdateInvalidTextbox(ValidationItems, False)

        RaiseEvent ValidationError(Me, New ValidationArgs(ValidationItems))
        Return ValidationItems
    End Function

    Private Function ValidateProposed(Optional ByVal ValidationItems As Stack(Of BaseFramework.ValidationItem) = Nothing) As Stack(Of BaseFramework.ValidationItem) Implements Boilerroom_System.IBoilerForm.ValidateProposed

        If ValidationItems Is Nothing Then ValidationItems = New Stack(Of BaseFramework.ValidationItem)
        ' With no proposed blowdown the stack is returned unchanged and no event is raised.
        If mobjProposedBlowdown Is Nothing Then Return ValidationItems
        ValidationItems = CType(mobjProposedBlowdown, BaseFramework.IValidateEquipment).ValidateEquipment(ResourcesUtil.GetString(STR_PROPOSED_SMALL, LanguageSelection.Default), ValidationItems)

        ' When called from ValidateForm this stack already holds the base items as well.
        UpdateInvalidTextbox(ValidationItems, True)

        RaiseEvent ValidationError(Me, New ValidationArgs(ValidationItems))
        Return ValidationItems
    End Function

    Private Sub InitializeCboUnits()

        mboolIsLoading = True

        ' Each combo's starting unit comes from its own unit-manager slot: 0 for before-recovery
        ' temperature, 1 for initial temperature, 2 for flow rate.
        FeedUnitsToComboBox(UcCoolTemperatureBeforeHeatRecovery.ComboBox1, Temperature.Unit.BaseUnit, 1, mobjUnitManager.GetUnitFor(BaseEquipmentType.BLOWDOWN, 0))
        FeedUnitsToComboBox(UcCoolInitialTemperature.ComboBox1, Temperature.Unit.BaseUnit, 1, mobjUnitManager.GetUnitFor(BaseEquipmentType.BLOWDOWN, 1))
        FeedUnitsToComboBox(UcCoolFlowrate.ComboBox1, MassFlow.Unit.BaseUnit, 0, mobjUnitManager.GetUnitFor(BaseEquipmentType.BLOWDOWN, 2))

        mboolIsLoading = False
    End Sub

    Private Sub InitializeCboFlashUtilisation()

        mboolIsLoading = True

        ' Four options are added in a fixed order; the selection strings used elsewhere must come
        ' from the same conversion function to match.
        cboBaseFlashUtilisation.Items.Clear()
        cboBaseFlashUtilisation.Items.Add(Boilerroom_System.BoilerRoomStringFunctions.FlashUtilisationToString(enumFlashUtilisation.SentToDeaerator))
        cboBaseFlashUtilisation.Items.Add(Boilerroom_System.BoilerRoomStringFunctions.FlashUtilisationToString(enumFlashUtilisation.OtherHeatRecovery))
        cboBaseFlashUtilisation.Items.Add(Boilerroom_System.BoilerRoomStringFunctions.FlashUtilisationToString(enumFlashUtilisation.NotFlashed))
        cboBaseFlashUtilisation.Items.Add(Boilerroom_System.BoilerRoomStringFunctions.FlashUtilisationToString(enumFlashUtilisation.FlashNotRecovered))

        ' OtherHeatRecovery is only a starting choice; RefreshBase later selects the model's
        ' actual value.
        cboBaseFlashUtilisation.SelectedItem = Boilerroom_System.BoilerRoomStringFunctions.FlashUtilisationToString(enumFlashUtilisation.OtherHeatRecovery)

        AdjustDropDownWidth(cboBaseFlashUtilisation)


        ' The proposed combo gets the same four options and the same starting choice.
        cboProposedFlashUtilisation.Items.Clear()
        cboProposedFlashUtilisation.Items.Add(Boilerroom_System.BoilerRoomStringFunctions.FlashUtilisationToString(enumFlashUtilisation.SentToDeaerator))
        cboProposedFlashUtilisation.Items.Add(Boilerroom_System.BoilerRoomStringFunctions.FlashUtilisationToString(enumFlashUtilisation.OtherHeatRecovery))
        cboProposedFlashUtilisation.Items.Add(Boilerroom_System.BoilerRoomStringFunctions.FlashUtilisationToString(enumFlashUtilisation.NotFlashed))
        cboProposedFlashUtilisation.Items.Add(Boilerroom_System.BoilerRoomStringFunctions.FlashUtilisationToString(enumFlashUtilisation.FlashNotRecovered))

        cboProposedFlashUtilisation.SelectedItem = Boilerroom_System.BoilerRoomStringFunctions.FlashUtilisationToString(enumFlashUtilisation.OtherHeatRecovery)

        AdjustDropDownWidth(cboProposedFlashUtilisation)

        mboolIsLoading = False
    End Sub


    ''' <summary>
    ''' Unlike the proposed version, this one does not set mboolIsLoading around its writes.
    ''' </summary>
    Private Sub InitializeComboBaseDeaerators()

        ' The same destination combo is also filled by InitializeComboBaseStreams, so whichever
        ' runs last decides its contents.
        cboBaseDestination.Items.Clear()

        For Each wstrDeaeratorName As String In marrBaseDeaeratorNames
            cboBaseDestination.Items.Add(wstrDeaeratorName)
        Next

        If Not mobjBaseBlowdown Is Nothing Then
            ' The current UsedBy value is selected with no check that it is among the deaerator
            ' names.
            cboBaseDestination.SelectedItem = mobjBaseBlowdown.UsedBy
        End If

    End Sub

    ''' <summary>
    ''' Fills the proposed destination combo with deaerator names while mboolIsLoading is set.
    ''' </summary>
    Private Sub InitializeComboProposedDeaerators()

        mboolIsLoading = True
        cboProposedDestination.Items.Clear()

        For Each wstrDeaeratorName As String In marrProposedDeaeratorNames
            cboProposedDestination.Items.Add(wstrDeaeratorName)
        Next

        If Not mobjProposedBlowdown Is Nothing Then cboProposedDestination.SelectedItem = mobjProposedBlowdown.UsedBy

        mboolIsLoading = False
    End Sub


    Private Sub InitializeComboBaseStreams()

        ' Replaces any deaerator names previously put into this combo with stream names.
        cboBaseDestination.Items.Clear()

        For Each wstrStreamName As String In marrBaseStreamNames
            cboBaseDestination.Items.Add(wstrStreamName)
        Next

        If Not mobjBaseBlowdown Is Nothing Then
            ' An empty UsedBy leaves the selection alone, unlike the deaerator initialisers, which
            ' assign it unconditionally.
            If mobjBaseBlowdown.UsedBy <> "" Then
                cboBaseDestination.SelectedItem = mobjBaseBlowdown.UsedBy
            End If
        End If

    End Sub

    Private Sub InitializeComboProposedStreams()

        ' Replaces any deaerator names previously put into the proposed destination combo with
        ' stream names.
        cboProposedDestination.Items.Clear()

        For Each wstrStreamName As String In marrProposedStreamNames
            cboProposedDestination.Items.Add(wstrStreamName)
        Next

        If Not mobjProposedBlowdown Is Nothing Then
            ' As in the base version, an empty UsedBy leaves the selection untouched.
            If mobjProposedBlowdown.UsedBy <> "" Then
                cboProposedDestination.SelectedItem = mobjProposedBlowdown.UsedBy
            End If
        End If

    End Sub

#End Region

End Class
End Namespace
