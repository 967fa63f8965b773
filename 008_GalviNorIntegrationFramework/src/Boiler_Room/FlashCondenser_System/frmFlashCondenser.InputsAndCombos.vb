' Handles the input side of the flash condenser form, which keeps a base and a proposed
' FlashCondenser object, each fed by its own text boxes and combo boxes. A change handler copies
' text boxes and combos into the condenser object for its side, then raises ObjectUpdated, then
' refreshes the view and the enabled state of the controls. Temperature and flow values are read
' using unit combos that both sides share. The mboolIsLoading flag is shared by the handlers and
' the initializers: while it is True, the change handlers return at once, so code that sets
' controls does not start another update. Results for both sides are computed through the
' controller and shown only when they differ from the last values shown.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports System.Windows.Media.Animation
Imports System.Windows.Markup
Imports Integration.Framework.BaseFramework.Controls
Imports System.Data.OleDb
Namespace Boiler_Room.FlashCondenser_System
Partial Public Class frmFlashCondenser
    Inherits System.Windows.Forms.Form
    Implements IBoilerForm
    Implements IBoilerForm(Of FlashCondenser)
    Implements BaseFramework.View.IForm
    Implements BaseFramework.View.IMultiLangualForm
    Implements BaseFramework.View.IHelpForm


#Region "User Control Event"
    ''' <summary>
    ''' Update pipeline for the base side. If the estimation method was switched, it seeds default
    ''' flows; then it validates text boxes before combos, notifies listeners, redraws and refreshes
    ''' control states.
    ''' </summary>
    Private Sub BaseEquipmentChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        'Verify if Updating is already running 
        If mboolIsLoading Then Exit Sub
        mboolIsUpdating = True

        ' Runs only when the combo's text differs from the method stored on the model.
        ' ValidateCombobox writes the new method only further down, so the model still holds the
        ' old method here. Picking the method that is already stored leaves the typed flows alone.
        If sender.Equals(cboBaseFlashEstimation) And Not cboBaseFlashEstimation.Text.Equals(FlashEstimationToString(mobjBaseFlashCondenser.EstimationMethod)) Then
            Dim enumEstimationMethod As enumEstimationMethod = ParseFlashEstimation(cboBaseFlashEstimation.Text)
            mboolIsLoading = True
            Select Case enumEstimationMethod
                Case enumEstimationMethod.TemperatureDifference
                    ' Default for the temperature-difference method: a steam flow of 5 metric tons
                    ' per hour, at the condenser's own enthalpy, is turned into a liquid volume
                    ' flow using water density at 110 °C.
                    Dim dblDencity As Density = Density.GenerateWaterDensity(New Temperature(110, Temperature.Unit.Celsius))

                    Dim objSteamFindSteam As New SteamProduction(5, mobjBaseFlashCondenser.SteamEnthalpie, SteamProduction.Unit.MetricTonPerHour)

                    ' The result is expressed in the unit picked in the shared liquid flow unit
                    ' combo, or KiloPerMinute if none is picked. ValidateTextBox falls back to
                    ' BaseUnit instead.
                    Dim tempVolumeFlowUnit As AbstractVolumeFlow.Unit = CType(UcCoolLiquidFlowrate.ComboBox1.SelectedItem, AbstractVolumeFlow.Unit)
                    If tempVolumeFlowUnit Is Nothing Then tempVolumeFlowUnit = AbstractVolumeFlow.Unit.KiloPerMinute
                    Dim dblFlowrate As Decimal = CType(New VolumeFlowLiquid(objSteamFindSteam.Value(SteamProduction.Unit.MetricTonPerHour), dblDencity, AbstractVolumeFlow.Unit.MetricTonPerHour), AbstractVolumeFlow).Value(tempVolumeFlowUnit)
                    txtBaseLiquidFlow.Text = UtilModule.FormatNumber(dblFlowrate, 2)
                    ' The flash flow box is not used by this method and gets Decimal.MaxValue.
                    ' ValidateTextBox only reads the box that matches the chosen method.
                    txtBaseFlashFlow.Text = UtilModule.FormatNumber(Decimal.MaxValue, 1)
                    'Valeur de base 
                Case enumEstimationMethod.SteamFlowRate

                    ' The reverse case: the liquid box gets Decimal.MaxValue and the flash flow
                    ' box gets a fixed 5, formatted to two decimals.
                    txtBaseLiquidFlow.Text = UtilModule.FormatNumber(Decimal.MaxValue, 1)
                    txtBaseFlashFlow.Text = UtilModule.FormatNumber(5, 2)
                    'Valeur de base 
            End Select
            mboolIsLoading = False
        End If
        ' The text boxes must be parsed before the combos. ValidateTextBox picks its branch from
        ' the combo text, while ValidateCombobox then writes that method to the model, and
        ' UpdateControlsStatus reads it from there.
        ValidateTextBox(False)
        ValidateCombobox(False)
        ' The flag is raised while listeners handle ObjectUpdated, so any control changes they
        ' cause are ignored by these handlers.
        mboolIsLoading = True
        If Not mobjBaseFlashCondenser Is Nothing Then RaiseEvent ObjectUpdated(sender, New UpdateEquipmentArg(Of FlashCondenser)(mintBaseBoilerRoomIndex, mobjBaseFlashCondenser, False))
        mboolIsLoading = False
        mboolIsUpdating = False
        RefreshBase()
        ' Proposed controls are refreshed last because whether the heat exchanger controls are
        ' enabled depends on the base condenser's stream name as well.
        UpdateControlsStatus(False)
        UpdateControlsStatus(False)
        UpdateControlsStatus(True)
    End Sub

    ''' <summary>
    ''' The proposed-side copy of BaseEquipmentChanged, with the same order of steps. It also pushes
    ''' the reuse checkbox into the model before validating.
    ''' </summary>
    Private Sub ProposedEquipmentChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        'Verify if Updating is already running 
        If mboolIsLoading Then Exit Sub
        mboolIsUpdating = True
        ' mobjProposedFlashCondenser is read here before the null check further down, so this
        ' handler needs the proposed condenser to be set.
        If sender.Equals(cboProposedFlashEstimation) And Not cboProposedFlashEstimation.Text.Equals(FlashEstimationToString(mobjProposedFlashCondenser.EstimationMethod)) Then
            Dim enumEstimationMethod As enumEstimationMethod = ParseFlashEstimation(cboProposedFlashEstimation.Text)
            mboolIsLoading = True
            Select Case enumEstimationMethod
                Case enumEstimationMethod.TemperatureDifference
                    Dim dblDencity As Density = Density.GenerateWaterDensity(New Temperature(110, Temperature.Unit.Celsius))

                    Dim objSteamFindSteam As New SteamProduction(5, mobjProposedFlashCondenser.SteamEnthalpie, SteamProduction.Unit.MetricTonPerHour)
                    Dim tempVolumeFlowUnit As AbstractVolumeFlow.Unit = CType(UcCoolLiquidFlowrate.ComboBox1.SelectedItem, AbstractVolumeFlow.Unit)
                    If tempVolumeFlowUnit Is Nothing Then tempVolumeFlowUnit = AbstractVolumeFlow.Unit.KiloPerMinute
                    Dim dblFlowrate As Decimal = CType(New VolumeFlowLiquid(objSteamFindSteam.Value(SteamProduction.Unit.MetricTonPerHour), dblDencity, AbstractVolumeFlow.Unit.MetricTonPerHour), AbstractVolumeFlow).Value(tempVolumeFlowUnit)
                    txtProposedLiquidFlow.Text = UtilModule.FormatNumber(dblFlowrate, 2)
                    txtProposedFlashFlow.Text = UtilModule.FormatNumber(Decimal.MaxValue, 1)
                    'Valeur de base 
                Case enumEstimationMethod.SteamFlowRate

                    txtProposedLiquidFlow.Text = UtilModule.FormatNumber(Decimal.MaxValue, 1)
                    ' Unlike the base side's fixed 5, the default flash flow here comes from the
                    ' proposed condenser's LiquidToFlashFlow, in metric tons per hour.
                    txtProposedFlashFlow.Text = UtilModule.FormatNumber(mobjProposedFlashCondenser.LiquidToFlashFlow().Value(SteamProduction.Unit.MetricTonPerHour), 2)
                    'Valeur de base 
            End Select
            mboolIsLoading = False
        End If
        ' Written before ObjectUpdated and UpdateControlsStatus, so both the listeners and the
        ' cmdHxDefinition enabling logic see the current checkbox state.
        mobjProposedFlashCondenser.UseNTUMethod = cbDefineHxToBeReuse.Checked
        ValidateTextBox(True)
        ValidateCombobox(True)
        mboolIsLoading = True
        If Not mobjProposedFlashCondenser Is Nothing Then RaiseEvent ObjectUpdated(sender, New UpdateEquipmentArg(Of FlashCondenser)(mintProposedBoilerRoomIndex, mobjProposedFlashCondenser, True))
        mboolIsLoading = False
        mboolIsUpdating = False
        RefreshProposed()
        UpdateControlsStatus(True)
        UpdateControlsStatus(False)
        UpdateControlsStatus(True)
    End Sub

    ''' <summary>
    ''' Parses the temperature and the one flow box that matches the chosen estimation method into
    ''' the condenser for the chosen side. Text that does not parse is stored as Decimal.MaxValue
    ''' rather than being rejected.
    ''' </summary>
    Private Sub ValidateTextBox(ByVal IsProposed As Boolean)
        Dim dblTextBoxValue As Decimal = 0.0
        ' The unit combos belong to shared user controls, so the base and proposed values are read
        ' in the same units. If nothing is selected, each unit falls back to its BaseUnit.
        Dim tempAUnit As AUnit = UcCoolLiquidTemperatureBeforeFlash.ComboBox1.SelectedItem
        If tempAUnit Is Nothing Then tempAUnit = Temperature.Unit.BaseUnit
        Dim tempVolumeFlowUnit As AbstractVolumeFlow.Unit = UcCoolLiquidFlowrate.ComboBox1.SelectedItem
        If tempVolumeFlowUnit Is Nothing Then tempVolumeFlowUnit = AbstractVolumeFlow.Unit.BaseUnit
        Dim tempSteamProductionFlowUnit As SteamProduction.Unit = UcCoolFlashFlowrate.ComboBox1.SelectedItem
        If tempSteamProductionFlowUnit Is Nothing Then tempSteamProductionFlowUnit = SteamProduction.Unit.BaseUnit

        ' If the condenser for a side is missing, nothing is written for that side.
        If Not IsProposed Then
            If mobjBaseFlashCondenser Is Nothing Then Exit Sub
            ' The temperature must be parsed first, because the water density used for the liquid
            ' flow further down is derived from it.
            If Not Decimal.TryParse(txtBaseCondensateTemperature.Text, dblTextBoxValue) Then
                mobjBaseFlashCondenser.TemperatureBeforeFlash = New Temperature(Decimal.MaxValue)
            Else
                mobjBaseFlashCondenser.TemperatureBeforeFlash = New Temperature(dblTextBoxValue, tempAUnit)
            End If
            Dim dblDencity As Density = Density.GenerateWaterDensity(mobjBaseFlashCondenser.TemperatureBeforeFlash)
            ' The branch comes from the combo text, not from the model's EstimationMethod, which
            ' ValidateCombobox updates only after this call. The flow box for the other method is
            ' not read, and its model value keeps its previous content.
            Select Case ParseFlashEstimation(cboBaseFlashEstimation.Text)
                Case enumEstimationMethod.SteamFlowRate
                    If Not Decimal.TryParse(txtBaseFlashFlow.Text, dblTextBoxValue) Then
                        ' When the text does not parse, the fixed 2257 is passed in the position
                        ' where the parsed branch passes SteamEnthalpie.
                        mobjBaseFlashCondenser.SteamFlow = New SteamProduction(Decimal.MaxValue, 2257, tempSteamProductionFlowUnit)
                    Else
                        mobjBaseFlashCondenser.SteamFlow = New SteamProduction(dblTextBoxValue, mobjBaseFlashCondenser.SteamEnthalpie, tempSteamProductionFlowUnit)
                    End If
                Case enumEstimationMethod.TemperatureDifference
                    ' The liquid flow is stored with the density from the parsed temperature
                    ' before flash. If that temperature did not parse either, the density comes
                    ' from a Decimal.MaxValue temperature.
                    If Not Decimal.TryParse(txtBaseLiquidFlow.Text, dblTextBoxValue) Then
                        mobjBaseFlashCondenser.LiquidFlow = New VolumeFlowLiquid(Decimal.MaxValue, dblDencity, tempVolumeFlowUnit)
                    Else
                        mobjBaseFlashCondenser.LiquidFlow = New VolumeFlowLiquid(dblTextBoxValue, dblDencity, tempVolumeFlowUnit)
                    End If


            End Select
        Else
            If mobjProposedFlashCondenser Is Nothing Then Exit Sub
            If Not Decimal.TryParse(txtProposedCondensateTemperature.Text, dblTextBoxValue) Then
                mobjProposedFlashCondenser.TemperatureBeforeFlash = New Temperature(Decimal.MaxValue)
            Else
                mobjProposedFlashCondenser.TemperatureBeforeFlash = New Temperature(dblTextBoxValue, tempAUnit)
            End If
            ' Same order as the base side: the temperature, then the density, then the one flow
            ' that matches the method.
            Dim dblDencity As Density = Density.GenerateWaterDensity(mobjProposedFlashCondenser.TemperatureBeforeFlash)

            Select Case ParseFlashEstimation(cboProposedFlashEstimation.Text)
                Case enumEstimationMethod.SteamFlowRate
                    If tempSteamProductionFlowUnit Is Nothing Then tempSteamProductionFlowUnit = SteamProduction.Unit.BaseUnit
                    If Not Decimal.TryParse(txtProposedFlashFlow.Text, dblTextBoxValue) Then
                        mobjProposedFlashCondenser.SteamFlow = New SteamProduction(Decimal.MaxValue, 2257, tempSteamProductionFlowUnit)
                    Else
                        mobjProposedFlashCondenser.SteamFlow = New SteamProduction(dblTextBoxValue, mobjProposedFlashCondenser.SteamEnthalpie, tempSteamProductionFlowUnit)
                    End If
                Case enumEstimationMethod.TemperatureDifference
                    If tempVolumeFlowUnit Is Nothing Then tempVolumeFlowUnit = VolumeFlowLiquid.Unit.BaseUnit
                    If Not Decimal.TryParse(txtProposedLiquidFlow.Text, dblTextBoxValue) Then
                        mobjProposedFlashCondenser.LiquidFlow = New VolumeFlowLiquid(Decimal.MaxValue, dblDencity, tempVolumeFlowUnit)
                    Else
                        mobjProposedFlashCondenser.LiquidFlow = New VolumeFlowLiquid(dblTextBoxValue, dblDencity, tempVolumeFlowUnit)
                    End If

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Copies the utilisation, the estimation method and the deaerator choice from the combos into
    ''' the model. It dereferences the condenser for that side without a null check, so that
    ''' condenser must exist.
    ''' </summary>
    Private Sub ValidateCombobox(ByVal IsProposed As Boolean)
        If Not IsProposed Then
            mobjBaseFlashCondenser.FlashUtilisation = ParseFlashUtilisation(CType(cboBaseFlashUtilisation.SelectedItem, String))
            mobjBaseFlashCondenser.EstimationMethod = ParseFlashEstimation(CType(cboBaseFlashEstimation.SelectedItem, String))
            ' A deaerator name is kept only when the flash goes to a deaerator. Any other
            ' utilisation clears it to an empty string, as does a deaerator choice with nothing
            ' selected.
            If mobjBaseFlashCondenser.FlashUtilisation = enumFlashUtilisation.SentToDeaerator Then
                If cboBaseDestination.SelectedItem Is Nothing Then
                    mobjBaseFlashCondenser.DeaeratorName = ""
                Else
                    mobjBaseFlashCondenser.DeaeratorName = CType(cboBaseDestination.SelectedItem, String)
                End If
            Else
                mobjBaseFlashCondenser.DeaeratorName = ""
            End If
        Else
            mobjProposedFlashCondenser.FlashUtilisation = ParseFlashUtilisation(CType(cboProposedFlashUtilisation.SelectedItem, String))
            mobjProposedFlashCondenser.EstimationMethod = ParseFlashEstimation(CType(cboProposedFlashEstimation.SelectedItem, String))
            If mobjProposedFlashCondenser.FlashUtilisation = enumFlashUtilisation.SentToDeaerator Then
                If cboProposedDestination.SelectedItem Is Nothing Then
                    mobjProposedFlashCondenser.DeaeratorName = ""
                Else
                    mobjProposedFlashCondenser.DeaeratorName = CType(cboProposedDestination.SelectedItem, String)
                End If
            Else
                mobjProposedFlashCondenser.DeaeratorName = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets control states from the model rather than from the combos, so it must run after
    ''' ValidateCombobox.
    ''' </summary>
    Private Sub UpdateControlsStatus(ByVal IsProposed As Boolean)
        If Not IsProposed Then
            If Not mobjBaseFlashCondenser Is Nothing Then
                ' SteamFlowRate makes the flash flow editable and locks the liquid flow; any other
                ' method does the reverse. The temperature box is made visible in both cases.
                If mobjBaseFlashCondenser.EstimationMethod.Equals(enumEstimationMethod.SteamFlowRate) Then
                    txtBaseCondensateTemperature.Visible = True
                    txtBaseLiquidFlow.Enabled = False
                    txtBaseFlashFlow.Enabled = True


                Else
                    txtBaseCondensateTemperature.Visible = True
                    txtBaseLiquidFlow.Enabled = True
                    txtBaseFlashFlow.Enabled = False

                End If

                ' The deaerator destination combo is enabled for SentToDeaerator and the stream
                ' link for OtherHeatRecovery. FlashNotRecovered, or any other value, disables
                ' both.
                If mobjBaseFlashCondenser.FlashUtilisation = enumFlashUtilisation.SentToDeaerator Then
                    cboBaseDestination.Enabled = True
                    UcBaseStreamLink.Enabled = False

                ElseIf mobjBaseFlashCondenser.FlashUtilisation = enumFlashUtilisation.OtherHeatRecovery Then
                    cboBaseDestination.Enabled = False
                    UcBaseStreamLink.Enabled = True
                Else
                    cboBaseDestination.Enabled = False
                    UcBaseStreamLink.Enabled = False

                End If
            End If


        Else
            If Not mobjProposedFlashCondenser Is Nothing Then

                If mobjProposedFlashCondenser.EstimationMethod.Equals(enumEstimationMethod.SteamFlowRate) Then
                    txtProposedCondensateTemperature.Visible = True
                    txtProposedLiquidFlow.Enabled = False
                    txtProposedFlashFlow.Enabled = True
                Else
                    txtProposedCondensateTemperature.Visible = True
                    txtProposedLiquidFlow.Enabled = True
                    txtProposedFlashFlow.Enabled = False
                End If

                If mobjProposedFlashCondenser.FlashUtilisation = enumFlashUtilisation.SentToDeaerator Then
                    cboProposedDestination.Enabled = True
                    UcProposedStreamLink.Enabled = False
                ElseIf mobjProposedFlashCondenser.FlashUtilisation = enumFlashUtilisation.OtherHeatRecovery Then
                    cboProposedDestination.Enabled = False
                    UcProposedStreamLink.Enabled = True
                Else
                    cboProposedDestination.Enabled = False
                    UcProposedStreamLink.Enabled = False

                End If

                ' The heat exchanger definition button needs the NTU option and a base condenser.
                ' The check below can still disable it.
                If mobjProposedFlashCondenser.UseNTUMethod And (Not mobjBaseFlashCondenser Is Nothing) Then
                    cmdHxDefinition.Enabled = True
                Else
                    cmdHxDefinition.Enabled = False
                End If

                ' This check overrides the one above, so its order matters. Reuse is offered only
                ' when both sides have a stream name. OrElse keeps a missing base condenser from
                ' being dereferenced, and plain Or is harmless here because the proposed condenser
                ' is known to be non-null.
                If (mobjBaseFlashCondenser Is Nothing OrElse IsNullOrEmptyString(mobjBaseFlashCondenser.StreamName)) Or IsNullOrEmptyString(mobjProposedFlashCondenser.StreamName) Then
                    cbDefineHxToBeReuse.Enabled = False
                    cmdHxDefinition.Enabled = False
                Else
                    cbDefineHxToBeReuse.Enabled = True
                End If
            End If


        End If

    End Sub

    ''' <summary>
    ''' Colours the liquid flow and temperature boxes red or normal from the shared validation
    ''' stack, leaving the stack as it was found.
    ''' </summary>
    Private Sub UpdateInvalidTextbox(ByVal ErrorStack As Stack(Of ValidationItem), ByVal IsProposed As Boolean)
        Dim tempStack As Stack(Of ValidationItem) = New Stack(Of ValidationItem)
        Dim tempItem As ValidationItem = Nothing
        If Not IsProposed Then
            ' Both boxes are reset to valid first, so a box turns red only if an error for it is
            ' still on the stack.
            txtBaseLiquidFlow.ForeColor = VALID_FORECOLOR
            txtBaseCondensateTemperature.ForeColor = VALID_FORECOLOR
            ' Items are popped into tempStack and then pushed back. A stack with A on top of B
            ' becomes B over A in tempStack, then A over B again, so the callers see the original
            ' order.
            While ErrorStack.Count > 0
                tempItem = ErrorStack.Pop
                tempStack.Push(tempItem)
                ' Only errors tagged with the form's Name plus the localized base suffix apply to
                ' this side.
                If tempItem.Name = Name & ResourcesUtil.GetString(STR_BASE_SMALL) Then
                    ' Property ID 0 marks the liquid flow and 1 the temperature before flash.
                    ' Other IDs colour nothing.
                    Select Case (tempItem.PropertyID)
                        Case 0 'EQ_ID_Liquid_flow
                            txtBaseLiquidFlow.ForeColor = INVALID_FORECOLOR
                        Case 1 'EQ_ID_T_before_flash
                            txtBaseCondensateTemperature.ForeColor = INVALID_FORECOLOR
                    End Select
                End If
            End While
            While tempStack.Count > 0
                ErrorStack.Push(tempStack.Pop)
            End While
        Else
            txtProposedLiquidFlow.ForeColor = VALID_FORECOLOR
            txtProposedCondensateTemperature.ForeColor = VALID_FORECOLOR
            While ErrorStack.Count > 0
                tempItem = ErrorStack.Pop
                tempStack.Push(tempItem)
                ' The same matching, using the localized proposed suffix.
                If tempItem.Name = Name & ResourcesUtil.GetString(STR_PROPOSED_SMALL) Then
                    Select Case (tempItem.PropertyID)
                        Case 0 'EQ_ID_Liquid_flow
                            txtProposedLiquidFlow.ForeColor = INVALID_FORECOLOR
                        Case 1 'EQ_ID_T_before_flash
                            txtProposedCondensateTemperature.ForeColor = INVALID_FORECOLOR
                    End Select
                End If
            End While
            While tempStack.Count > 0
                ErrorStack.Push(tempStack.Pop)
            End While
        End If
    End Sub
#End Region

#Region "Initialize Controls"
    ''' <summary>
    ''' Fills both utilisation combos with the same three choices and selects OtherHeatRecovery. The
    ''' loading flag keeps these selections from starting an equipment update.
    ''' </summary>
    Private Sub InitializeCboFlashUtilisation()
        mboolIsLoading = True
        cboBaseFlashUtilisation.Items.Clear()
        cboBaseFlashUtilisation.Items.Add(FlashUtilisationToString(enumFlashUtilisation.SentToDeaerator))
        cboBaseFlashUtilisation.Items.Add(FlashUtilisationToString(enumFlashUtilisation.OtherHeatRecovery))
        cboBaseFlashUtilisation.Items.Add(FlashUtilisationToString(enumFlashUtilisation.FlashNotRecovered))
        cboBaseFlashUtilisation.SelectedItem = FlashUtilisationToString(enumFlashUtilisation.OtherHeatRecovery)
        AdjustDropDownWidth(cboBaseFlashUtilisation)

        cboProposedFlashUtilisation.Items.Clear()
        cboProposedFlashUtilisation.Items.Add(FlashUtilisationToString(enumFlashUtilisation.SentToDeaerator))
        cboProposedFlashUtilisation.Items.Add(FlashUtilisationToString(enumFlashUtilisation.OtherHeatRecovery))
        cboProposedFlashUtilisation.Items.Add(FlashUtilisationToString(enumFlashUtilisation.FlashNotRecovered))
        cboProposedFlashUtilisation.SelectedItem = FlashUtilisationToString(enumFlashUtilisation.OtherHeatRecovery)
        AdjustDropDownWidth(cboProposedFlashUtilisation)
        mboolIsLoading = False
    End Sub

    ''' <summary>
    ''' Fills both estimation combos and selects SteamFlowRate under the loading flag. The item
    ''' strings must match what ParseFlashEstimation accepts, because the handlers convert them
    ''' back.
    ''' </summary>
    Private Sub initializeCboFlashEstimation()
        mboolIsLoading = True
        'Base 
        cboBaseFlashEstimation.Items.Clear()
        cboBaseFlashEstimation.Items.Add(FlashEstimationToString(enumEstimationMethod.SteamFlowRate))
        cboBaseFlashEstimation.Items.Add(FlashEstimationToString(enumEstimationMethod.TemperatureDifference))
        cboBaseFlashEstimation.SelectedItem = FlashEstimationToString((enumEstimationMethod.SteamFlowRate))
        AdjustDropDownWidth(cboBaseFlashEstimation)
        ' Propose 
        cboProposedFlashEstimation.Items.Clear()
        cboProposedFlashEstimation.Items.Add(FlashEstimationToString(enumEstimationMethod.SteamFlowRate))
        cboProposedFlashEstimation.Items.Add(FlashEstimationToString(enumEstimationMethod.TemperatureDifference))
        cboProposedFlashEstimation.SelectedItem = FlashEstimationToString((enumEstimationMethod.SteamFlowRate))
        AdjustDropDownWidth(cboProposedFlashEstimation)
        mboolIsLoading = False
    End Sub

    ''' <summary>
    ''' Refills the base destination combo with deaerator names and reselects the model's stored
    ''' deaerator, if a condenser exists.
    ''' </summary>
    Private Sub InitializeComboBaseDeaerators()
        cboBaseDestination.Items.Clear()
        For Each deaeratorName As String In marrBaseDeaeratorNames
            cboBaseDestination.Items.Add(deaeratorName)
        Next
        If mobjBaseFlashCondenser IsNot Nothing Then
            ' The earlier flag value is saved and restored rather than reset to False, so a call
            ' from inside a loading block does not end that block early.
            Dim isLoading As Boolean = mboolIsLoading
            mboolIsLoading = True
            cboBaseDestination.SelectedItem = mobjBaseFlashCondenser.DeaeratorName
            mboolIsLoading = isLoading
        End If
        AdjustDropDownWidth(cboBaseDestination)
    End Sub

    Private Sub InitializeComboProposedDeaerators()
        cboProposedDestination.Items.Clear()
        For Each deaeratorName As String In marrProposedDeaeratorNames
            cboProposedDestination.Items.Add(deaeratorName)
        Next
        If mobjProposedFlashCondenser IsNot Nothing Then
            Dim isLoading As Boolean = mboolIsLoading
            mboolIsLoading = True
            cboProposedDestination.SelectedItem = mobjProposedFlashCondenser.DeaeratorName
            mboolIsLoading = isLoading
        End If
        AdjustDropDownWidth(cboProposedDestination)
    End Sub

    ''' <summary>
    ''' Puts stream names into the same destination combo that the deaerator initializer fills,
    ''' replacing its items. It reads mobjBaseFlashCondenser without a null check, and the selection
    ''' is not guarded by the loading flag.
    ''' </summary>
    Private Sub InitializeComboBaseStreams()
        cboBaseDestination.Items.Clear()
        For Each streamName As String In marrBaseStreamNames
            cboBaseDestination.Items.Add(streamName)
        Next
        cboBaseDestination.SelectedItem = mobjBaseFlashCondenser.StreamName
    End Sub

    ''' <summary>
    ''' Proposed counterpart of InitializeComboBaseStreams, with the same need for a non-null
    ''' condenser.
    ''' </summary>
    Private Sub InitializeComboProposedStreams()
        cboProposedDestination.Items.Clear()
        For Each streamName As String In marrProposedStreamNames
            cboProposedDestination.Items.Add(streamName)
        Next
        cboProposedDestination.SelectedItem = mobjProposedFlashCondenser.StreamName
    End Sub

#End Region

    ''' <summary>
    ''' Computes actual results for both sides through the controller on every call, then updates
    ''' the result lines only when the combined node differs from the one last shown.
    ''' </summary>
    Private Sub CalculateActualResults()
        Dim baseActualResult As structFlashCondenserActualResults = mobjController.FlashCondenserCalculateActualResults(mobjBaseFlashCondenser, False)
        Dim proposedActualResult As structFlashCondenserActualResults = mobjController.FlashCondenserCalculateActualResults(mobjProposedFlashCondenser, True)
        Dim tmpCurrentResults As New structFlashCondenserLineNode(baseActualResult, proposedActualResult, mobjController)
        ' Compared with the struct cached at the end of the previous call. When nothing changed,
        ' the lines and the cursor are left untouched.
        If mstructResults.Equals(tmpCurrentResults) Then Exit Sub
        Cursor = Cursors.WaitCursor

        LineEnergyAvailableInFlashSteam.Node = tmpCurrentResults.EnergyAvailableInFlashSteam
        LineHeatRecovery.Node = tmpCurrentResults.HeatRecovery
        LineRemainingEnergy.Node = tmpCurrentResults.RemainingEnergy
        LineSteamFlowRate.Node = tmpCurrentResults.SteamFlowRate
        LineStreamName.Node = tmpCurrentResults.StreamName
        Cursor = Cursors.Default
        ' The cache is updated only after every line has been assigned, so the next call compares
        ' against what is on screen.
        mstructResults = tmpCurrentResults
    End Sub


End Class
End Namespace
