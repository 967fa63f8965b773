' Keeps the base-case and proposed compressor views of this form in step with their two models
' (mobjModelBase and mobjModelProposed), and sends user edits back to those models. On refresh,
' each side looks up its equipment by the form's Name, wraps it in a Compressor, calculates
' results, validates it, logs any errors and then redraws the inputs, the results and the control
' states. User edits arrive in SomethingChanged, which validates the input, applies default
' discharge temperatures and passes a copy of the equipment to the refrigeration controller. The
' mboolIsDisplaying* flags are raised while the form writes into its own controls, so those writes
' are not treated as user edits. The mboolSomethingChanging* flags mark an edit in progress, so a
' refresh during that edit keeps the object being edited.
Option Explicit On
Imports GalviNor.Integration.Framework.frmDiagramViewerRef
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Annotation
Imports GalviNor.Units
Imports GalviNor.Integration.LanguageResources


Namespace Refrigeration
''' <summary>
''' Form that displays a Compressor for the Refrigeration technology
''' </summary>
Partial Public Class frmCompressor
    Inherits View.AEquipmentForm
    Implements IRefrigerationForm

    ''' <summary>
    ''' Reloads the base-case compressor from the base model, recalculates and validates it, then
    ''' redraws the form. RefreshForm, RefreshResults and UpdateControlsStatus run last, so they
    ''' always see the wrapper as just rebuilt or cleared.
    ''' </summary>
    Public Overrides Sub RefreshBaseEquipment()
        Dim lstrName As String = Name
        ' AndAlso binds tighter than Or, so this reads as (equipment exists and auto isentropic
        ' efficiency is on) or (no base edit is running in SomethingChanged). During an edit with
        ' auto-calculation off, the object being edited is kept instead of being replaced from the
        ' model.
        If mobjBaseEquip IsNot Nothing AndAlso mobjBaseEquip.AutoCalculateIsentropicEff Or Not mboolSomethingChangingInBase Then

            ' The form's Name is the key used for every model, room and controller lookup in this
            ' file.
            Dim objNewBaseEquip As Framework.BaseFramework.BaseEquipment = mobjModelBase.GetEquipment(lstrName)
            ' Only transitions change control states. Equipment appearing in the model enables the
            ' base inputs, and equipment disappearing blanks them and then disables them. If old
            ' and new both exist, or both are missing, the controls are left as they are.
            If mobjBaseEquip Is Nothing And objNewBaseEquip IsNot Nothing Then
                SetControlsEnableStatus(True, False)
            ElseIf mobjBaseEquip IsNot Nothing And objNewBaseEquip Is Nothing Then
                InitializeControls(False)
                SetControlsEnableStatus(False, False)
            End If
            If objNewBaseEquip IsNot Nothing Then
                ' The model's equipment is wrapped in a new Compressor. A missing equipment clears
                ' the field, and the rest of the form treats Nothing as "no base side".
                mobjBaseEquip = New Compressor(objNewBaseEquip)
            Else
                mobjBaseEquip = Nothing
            End If

        End If
        If mobjBaseEquip IsNot Nothing Then
            ' The room calculates this compressor's results before the wrapper is rebuilt from the
            ' model on the next line.
            mobjBaseEquip.CompressorResults = mobjModelBase.Room.CalculateEquipment(lstrName, BaseEquipmentType.COMPRESSORREFRIGERATION)
            mobjBaseEquip = New Compressor(mobjModelBase.GetEquipment(Name))
            ' The validation messages are labelled with the localized base-case word. They drive
            ' the textbox highlighting (False selects the base side) and are also added to the
            ' diagram's error log.
            Dim myColStack = mobjModelBase.Room.ValidateEquipment(lstrName, ResourcesUtil.GetString(STR_BASE_SMALL), Nothing)
            UpdateInvalidTextbox(myColStack, False)
            dg.AddErrorLog(myColStack)
        Else
            ' With no base equipment, the proposed side cannot be based on the base case, so the
            ' checkbox is cleared. UpdateControlsStatus also disables it in that case.
            cbProposedBasedOnBaseCase.Checked = False
        End If
        RefreshForm()
        RefreshResults()
        UpdateControlsStatus()

    End Sub

    ''' <summary>
    ''' Works like RefreshBaseEquipment, but for the proposed model, its flags and side argument
    ''' True. When the equipment is missing it leaves the based-on-base-case checkbox alone.
    ''' </summary>
    Public Overrides Sub RefreshProposedEquipment()
        Dim lstrName As String = Name
        ' Same grouping as the base version: (proposed exists and auto isentropic efficiency is
        ' on) or no proposed edit is in progress.
        If mobjProposedEquip IsNot Nothing AndAlso mobjProposedEquip.AutoCalculateIsentropicEff Or Not mboolSomethingChangingInProposed Then


            Dim objNewProposedEquip As Framework.BaseFramework.BaseEquipment = mobjModelProposed.GetEquipment(lstrName)
            If mobjProposedEquip Is Nothing And objNewProposedEquip IsNot Nothing Then
                SetControlsEnableStatus(True, True)
            ElseIf mobjProposedEquip IsNot Nothing And objNewProposedEquip Is Nothing Then
                ' The inputs are blanked before they are disabled, so a removed proposed equipment
                ' leaves no stale values on screen.
                InitializeControls(True)
                SetControlsEnableStatus(False, True)
            End If

            If objNewProposedEquip IsNot Nothing Then
                mobjProposedEquip = New Compressor(objNewProposedEquip)
            Else
                mobjProposedEquip = Nothing
            End If

        End If
        If mobjProposedEquip IsNot Nothing Then
            mobjProposedEquip.CompressorResults = mobjModelProposed.Room.CalculateEquipment(lstrName, BaseEquipmentType.COMPRESSORREFRIGERATION)
            mobjProposedEquip = New Compressor(mobjModelProposed.GetEquipment(Name))
            ' Validation messages are labelled with the localized proposed-case word. True routes
            ' the highlighting to the proposed textboxes.
            Dim myColStack = mobjModelProposed.Room.ValidateEquipment(lstrName, ResourcesUtil.GetString(STR_PROPOSED_SMALL), Nothing)

            UpdateInvalidTextbox(myColStack, True)
            dg.AddErrorLog(myColStack)
        End If
        RefreshForm()
        RefreshResults()
        UpdateControlsStatus()

    End Sub

    ''' <summary>
    ''' Sets visibility, read-only and enabled states from the current wrappers and the combobox
    ''' text. If a side's wrapper is Nothing, that whole side is skipped and its controls keep their
    ''' previous states.
    ''' </summary>
    Public Overrides Sub UpdateControlsStatus()
        If mobjBaseEquip IsNot Nothing Then
            ' Each field's visibility is decided by the equipment object itself.
            cboBaseOilCoolingType.Visible = mobjBaseEquip.IsFieldVisible(enumCompressor.OilCoolingType)
            tbBaseOilReturnTemp.Visible = mobjBaseEquip.IsFieldVisible(enumCompressor.OilReturnTemperature)
            tbBaseMotorSize.Visible = mobjBaseEquip.IsFieldVisible(enumCompressor.MotorSize)

            ' The compressor type is parsed from the displayed combobox text, not from the
            ' wrapper. Reciprocating locks the discharge temperature, and either screw type
            ' unlocks it. Any other parsed value leaves ReadOnly unchanged.
            If Parser.ParseCompressorType(cboBaseCompressorType.Text) = Parser.CompressorType.Reciprocating Then
                tbBaseDischargeTemperature.ReadOnly = True
            ElseIf Parser.ParseCompressorType(cboBaseCompressorType.Text) = Parser.CompressorType.SingleScrew Or
                Parser.ParseCompressorType(cboBaseCompressorType.Text) = Parser.CompressorType.TwinScrew Then
                tbBaseDischargeTemperature.ReadOnly = False
            End If

            ' The chosen calculation method decides which inputs are editable.
            ' Isentropic-efficiency mode edits efficiency and capacity, specific-consumption mode
            ' edits consumption and capacity, and motor-size mode locks capacity and consumption.
            ' An unmatched value changes nothing.
            Select Case Parser.ParseCompressorEfficiencyCalculation(cboBaseCalculationMethod.Text)
                Case Parser.CompressorEfficiencyCalculation.IsentropicEfficiency
                    tbBaseIsentropicEfficiency.ReadOnly = False
                    tbBaseSpecificConsumption.ReadOnly = True
                    tbBaseCompressorCapacity.ReadOnly = False
                Case Parser.CompressorEfficiencyCalculation.SpecificConsumption
                    tbBaseIsentropicEfficiency.ReadOnly = True
                    tbBaseSpecificConsumption.ReadOnly = False
                    tbBaseCompressorCapacity.ReadOnly = False
                Case Parser.CompressorEfficiencyCalculation.BasedOnMotorSize
                    tbBaseCompressorCapacity.ReadOnly = True
                    tbBaseIsentropicEfficiency.ReadOnly = False
                    tbBaseSpecificConsumption.ReadOnly = True
            End Select
            ' This block runs after the Select and reads the wrapper's CalculationMethod, so it
            ' sets the final state of the efficiency box. Example: the method is
            ' IsentropicEfficiency and AutoCalculateIsentropicEff is True. The Select makes the
            ' box editable, then this block enables the auto button and makes the box read-only
            ' again.
            If mobjBaseEquip.CalculationMethod = Parser.CompressorEfficiencyCalculation.SpecificConsumption Then
                cmdBaseCalculAuto.Enabled = False
                tbBaseIsentropicEfficiency.ReadOnly = True
            Else
                cmdBaseCalculAuto.Enabled = True
                If mobjBaseEquip.AutoCalculateIsentropicEff Then
                    tbBaseIsentropicEfficiency.ReadOnly = True
                Else
                    tbBaseIsentropicEfficiency.ReadOnly = False
                End If

            End If

        End If
        If mobjProposedEquip IsNot Nothing Then
            cboProposedOilCoolingType.Visible = mobjProposedEquip.IsFieldVisible(enumCompressor.OilCoolingType)
            tbProposedOilReturnTemp.Visible = mobjProposedEquip.IsFieldVisible(enumCompressor.OilReturnTemperature)
            tbProposedMotorSize.Visible = mobjProposedEquip.IsFieldVisible(enumCompressor.MotorSize)
            ' Only the proposed side has the refrigeration load reduction panel, shown according
            ' to the proposed equipment's field visibility.
            PanelRefrigerationLoadReduction.Visible = mobjProposedEquip.IsFieldVisible(enumCompressor.RefrigerationLoadReduction)
            If Parser.ParseCompressorType(cboProposedCompressorType.Text) = Parser.CompressorType.Reciprocating Then
                tbProposedDischargeTemperature.ReadOnly = True
            ElseIf Parser.ParseCompressorType(cboProposedCompressorType.Text) = Parser.CompressorType.SingleScrew Or
                Parser.ParseCompressorType(cboProposedCompressorType.Text) = Parser.CompressorType.TwinScrew Then
                tbProposedDischargeTemperature.ReadOnly = False
            End If

            ' Same rules as the base Select, applied to the proposed controls.
            Select Case Parser.ParseCompressorEfficiencyCalculation(cboProposedCalculationMethod.Text)
                Case Parser.CompressorEfficiencyCalculation.IsentropicEfficiency
                    tbProposedIsentropicEfficiency.ReadOnly = False
                    tbProposedSpecificConsumption.ReadOnly = True
                    tbProposedCompressorCapacity.ReadOnly = False
                Case Parser.CompressorEfficiencyCalculation.SpecificConsumption
                    tbProposedIsentropicEfficiency.ReadOnly = True
                    tbProposedSpecificConsumption.ReadOnly = False
                    tbProposedCompressorCapacity.ReadOnly = False
                Case Parser.CompressorEfficiencyCalculation.BasedOnMotorSize
                    tbProposedCompressorCapacity.ReadOnly = True
                    tbProposedIsentropicEfficiency.ReadOnly = False
                    tbProposedSpecificConsumption.ReadOnly = True
            End Select
            ' As on the base side, this overrides the efficiency box state set by the Select just
            ' above.
            If mobjProposedEquip.CalculationMethod = Parser.CompressorEfficiencyCalculation.SpecificConsumption Then
                cmdProposedCalculAuto.Enabled = False
                tbProposedIsentropicEfficiency.ReadOnly = True
            Else
                cmdProposedCalculAuto.Enabled = True
                If mobjProposedEquip.AutoCalculateIsentropicEff Then
                    tbProposedIsentropicEfficiency.ReadOnly = True
                Else
                    tbProposedIsentropicEfficiency.ReadOnly = False
                End If

            End If

            ' When the proposed load is derived from the base case, the calculated box is shown in
            ' place of the editable one. Exactly one of the two is visible.
            If mobjProposedEquip.IsCalculBasedOnBaseCase Then
                tbProposedAverageLoad.Visible = False
                tbProposedAverageLoadCalculated.Visible = True
            Else
                tbProposedAverageLoad.Visible = True
                tbProposedAverageLoadCalculated.Visible = False
            End If

            ' The checkbox can be used only when a base equipment exists to base the proposed load
            ' on.
            If mobjBaseEquip Is Nothing Then
                cbProposedBasedOnBaseCase.Enabled = False

            Else
                cbProposedBasedOnBaseCase.Enabled = True
            End If

        End If
        ' A shared row panel is visible when either side shows the field. Example: the base hides
        ' motor size but the proposed shows it, so PanelMotorSize is visible and the proposed box
        ' can appear. These panels are updated only when both sides exist.
        If mobjBaseEquip IsNot Nothing And mobjProposedEquip IsNot Nothing Then
            PanelOilCoolingType.Visible = mobjBaseEquip.IsFieldVisible(enumCompressor.OilCoolingType) Or mobjProposedEquip.IsFieldVisible(enumCompressor.OilCoolingType)
            PanelMotorSize.Visible = mobjBaseEquip.IsFieldVisible(enumCompressor.MotorSize) Or mobjProposedEquip.IsFieldVisible(enumCompressor.MotorSize)
            PanelOilReturnTemperature.Visible = mobjBaseEquip.IsFieldVisible(enumCompressor.OilReturnTemperature) Or mobjProposedEquip.IsFieldVisible(enumCompressor.OilReturnTemperature)
        End If
        ' Back colors are reapplied last, so they match the read-only and enabled states just set.
        Util.Form.ColorTheme.RefreshControlBackColor(Me, mobjRefrigerationController.MainController.ColorTheme)
    End Sub

    ''' <summary>
    ''' Enables or disables controls
    ''' </summary>
    Public Overrides Sub SetControlsEnableStatus(ByVal isEnabled As Boolean, ByVal IsProposed As Boolean)
        ' mboolIsDisplayingInBase stays True during these changes, so SomethingChanged ignores any
        ' events they raise for the base side. It is cleared at the end.
        If Not IsProposed Then
            mboolIsDisplayingInBase = True
            cboBaseCompressorType.Enabled = isEnabled
            cboBaseRefrigerant.Enabled = isEnabled
            cboBaseOilCoolingType.Enabled = isEnabled
            cboBaseCalculationMethod.Enabled = isEnabled
            tbBaseIsentropicEfficiency.Enabled = isEnabled
            cmdBaseCalculAuto.Enabled = isEnabled
            tbBaseSpecificConsumption.Enabled = isEnabled
            tbBaseCompressorCapacity.Enabled = isEnabled
            tbBaseMotorSize.Enabled = isEnabled
            tbBaseAverageLoad.Enabled = isEnabled
            tbBaseOperatingHours.Enabled = isEnabled
            tbBaseMotorEfficiency.Enabled = isEnabled
            tbBaseSuctionPressure.Enabled = isEnabled
            tbBaseEvaporatorSuperheat.Enabled = isEnabled
            tbBasePressureDropInSuctionLine.Enabled = isEnabled
            tbBaseHeatIngress.Enabled = isEnabled
            tbBaseEvaporatorPressure.Enabled = isEnabled
            txtBaseSaturatedEvaporatorTemp.Enabled = isEnabled
            tbBaseTemperatureCompressorInlet.Enabled = isEnabled
            tbBaseCondenserPressure.Enabled = isEnabled
            txtBaseCondensingTemperature.Enabled = isEnabled
            tbBasePressureDropInDischargeLine.Enabled = isEnabled
            tbBaseDischargePressure.Enabled = isEnabled
            tbBaseDischargeTemperature.Enabled = isEnabled
            tbBaseCondenserSubcooling.Enabled = isEnabled
            tbBaseOilReturnTemp.Enabled = isEnabled
            mboolIsDisplayingInBase = False
        Else
            mboolIsDisplayingInProposed = True
            ' Only the proposed side has the based-on-base-case checkbox and the load reduction
            ' box.
            cbProposedBasedOnBaseCase.Enabled = isEnabled
            tbProposedRefrigerationLoadReduction.Enabled = isEnabled
            cboProposedCompressorType.Enabled = isEnabled
            cboProposedRefrigerant.Enabled = isEnabled
            cboProposedOilCoolingType.Enabled = isEnabled
            cboProposedCalculationMethod.Enabled = isEnabled
            tbProposedIsentropicEfficiency.Enabled = isEnabled
            cmdProposedCalculAuto.Enabled = isEnabled
            tbProposedSpecificConsumption.Enabled = isEnabled
            tbProposedCompressorCapacity.Enabled = isEnabled
            tbProposedMotorSize.Enabled = isEnabled
            tbProposedAverageLoad.Enabled = isEnabled
            tbProposedOperatingHours.Enabled = isEnabled
            tbProposedMotorEfficiency.Enabled = isEnabled
            tbProposedSuctionPressure.Enabled = isEnabled
            tbProposedEvaporatorSuperheat.Enabled = isEnabled
            tbProposedPressureDropInSuctionLine.Enabled = isEnabled
            tbProposedHeatIngress.Enabled = isEnabled
            tbProposedEvaporatorPressure.Enabled = isEnabled
            txtProposedSaturatedEvaporatorTemp.Enabled = isEnabled
            tbProposedTemperatureCompressorInlet.Enabled = isEnabled
            tbProposedCondenserPressure.Enabled = isEnabled
            txtProposedCondensingTemperature.Enabled = isEnabled
            tbProposedPressureDropInDischargeLine.Enabled = isEnabled
            tbProposedDischargePressure.Enabled = isEnabled
            tbProposedDischargeTemperature.Enabled = isEnabled
            tbProposedCondenserSubcooling.Enabled = isEnabled
            tbProposedOilReturnTemp.Enabled = isEnabled
            mboolIsDisplayingInProposed = False
        End If

    End Sub

    ''' <summary>
    ''' Reinitializes controls to blank
    ''' </summary>
    Public Overrides Sub InitializeControls(ByVal IsProposed As Boolean)
        ' This single empty string is written into every textbox below.
        Dim lstrText As String = ""
        If IsProposed = False Then
            mboolIsDisplayingInBase = True
            ' SelectedIndex -1 leaves each combobox with no selection. This runs under the
            ' displaying flag, so the change events it raises are not treated as user edits.
            cboBaseCompressorType.SelectedIndex = -1
            cboBaseRefrigerant.SelectedIndex = -1
            cboBaseOilCoolingType.SelectedIndex = -1
            cboBaseCalculationMethod.SelectedIndex = -1
            tbBaseIsentropicEfficiency.Text = lstrText
            tbBaseSpecificConsumption.Text = lstrText
            tbBaseCompressorCapacity.Text = lstrText
            tbBaseAverageLoad.Text = lstrText
            tbBaseOperatingHours.Text = lstrText
            tbBaseMotorEfficiency.Text = lstrText
            tbBaseMotorSize.Text = lstrText
            tbBaseSuctionPressure.Text = lstrText
            tbBaseEvaporatorSuperheat.Text = lstrText
            tbBasePressureDropInSuctionLine.Text = lstrText
            tbBaseHeatIngress.Text = lstrText
            tbBaseEvaporatorPressure.Text = lstrText
            txtBaseSaturatedEvaporatorTemp.Text = lstrText
            tbBaseTemperatureCompressorInlet.Text = lstrText
            tbBaseCondenserPressure.Text = lstrText
            txtBaseCondensingTemperature.Text = lstrText
            tbBasePressureDropInDischargeLine.Text = lstrText
            tbBaseDischargePressure.Text = lstrText
            tbBaseDischargeTemperature.Text = lstrText
            tbBaseCondenserSubcooling.Text = lstrText
            tbBaseOilReturnTemp.Text = lstrText
            mboolIsDisplayingInBase = False
        Else
            mboolIsDisplayingInProposed = True
            cboProposedCompressorType.SelectedIndex = -1
            cboProposedRefrigerant.SelectedIndex = -1
            cboProposedOilCoolingType.SelectedIndex = -1
            cboProposedCalculationMethod.SelectedIndex = -1
            tbProposedIsentropicEfficiency.Text = lstrText
            tbProposedSpecificConsumption.Text = lstrText
            tbProposedCompressorCapacity.Text = lstrText
            tbProposedAverageLoad.Text = lstrText
            ' The proposed side also clears the calculated average load and the load reduction,
            ' which have no base counterpart.
            tbProposedAverageLoadCalculated.Text = lstrText
            tbProposedOperatingHours.Text = lstrText
            tbProposedMotorEfficiency.Text = lstrText
            tbProposedMotorSize.Text = lstrText
            tbProposedSuctionPressure.Text = lstrText
            tbProposedEvaporatorSuperheat.Text = lstrText
            tbProposedPressureDropInSuctionLine.Text = lstrText
            tbProposedHeatIngress.Text = lstrText
            tbProposedEvaporatorPressure.Text = lstrText
            txtProposedSaturatedEvaporatorTemp.Text = lstrText
            tbProposedTemperatureCompressorInlet.Text = lstrText
            tbProposedCondenserPressure.Text = lstrText
            txtProposedCondensingTemperature.Text = lstrText
            tbProposedPressureDropInDischargeLine.Text = lstrText
            tbProposedDischargePressure.Text = lstrText
            tbProposedDischargeTemperature.Text = lstrText
            tbProposedCondenserSubcooling.Text = lstrText
            tbProposedOilReturnTemp.Text = lstrText
            tbProposedRefrigerationLoadReduction.Text = lstrText
            mboolIsDisplayingInProposed = False
        End If

    End Sub

    ''' <summary>
    ''' Changes the form color 
    ''' </summary>
    Public Shadows Sub ChangeRender(ByVal ColorTheme As Util.Form.ColorThemeType)
        ' Because this is declared Shadows, it runs only when called through a reference typed as
        ' frmCompressor. The inherited rendering runs first, then the theme is applied to two
        ' containers, and Invalidate(True) repaints child controls as well.
        MyBase.ChangeRender(ColorTheme)
        Util.Form.ColorTheme.ApplyThemeTo(FlowLayoutPanel2, ColorTheme)
        Util.Form.ColorTheme.ApplyThemeTo(UcEquipmentBar1, ColorTheme)
        Me.Invalidate(True)
    End Sub

    ''' <summary>
    ''' Updates the savings Of Pourcentage
    ''' </summary>
    Private Sub RefreshBaseSavingPourcentage()
        ' The base side only redraws results; it stores no saving fraction on its equipment.
        If Not mobjBaseEquip Is Nothing Then
            RefreshResults()
        End If

    End Sub
    Private Sub RefreshProposedSavingPourcentage()
        If Not mobjProposedEquip Is Nothing Then
            ' The proposed saving fraction is fetched from the controller by equipment name and
            ' stored before the results are redrawn.
            mobjProposedEquip.SavingPourcentageFract = mobjRefrigerationController.GetSavingPourcentageOf(mobjProposedEquip.Name, True)
            RefreshResults()
        End If
    End Sub

    ''' <summary>
    ''' Recalculates each side that exists. It then rebuilds every results line from the results
    ''' builder, using a numeric identifier and this form's name, and finally clears
    ''' mboolMustBeRefresh.
    ''' </summary>
    Public Overrides Sub RefreshResults()
        If Not dg.IsEquipmentTabVisibile(Name) Then
        End If
        If Not mobjBaseEquip Is Nothing Then mobjBaseEquip.CompressorResults = mobjModelBase.Room.CalculateEquipment(Me.Name, BaseEquipmentType.COMPRESSORREFRIGERATION)
        If Not mobjProposedEquip Is Nothing Then mobjProposedEquip.CompressorResults = mobjModelProposed.Room.CalculateEquipment(Me.Name, BaseEquipmentType.COMPRESSORREFRIGERATION)
        ' Each results line uses its own fixed identifier, from 50 through 61 in order, paired
        ' with the form's name.
        LineCOP.Node = mobjRefrigerationController.ResultsBuilder.BuildLine(50, Me.Name)
        LineCompressorPowerUsage.Node = mobjRefrigerationController.ResultsBuilder.BuildLine(51, Me.Name)
        LineMotorPowerUsage.Node = mobjRefrigerationController.ResultsBuilder.BuildLine(52, Me.Name)
        LineCompressorDischargeTemperature.Node = mobjRefrigerationController.ResultsBuilder.BuildLine(53, Me.Name)
        LineEnergyAvailableSuperheat.Node = mobjRefrigerationController.ResultsBuilder.BuildLine(54, Me.Name)
        LineCondensingTemperatureAtCompDisch.Node = mobjRefrigerationController.ResultsBuilder.BuildLine(55, Me.Name)
        LineEnergyAvailableSuperheatCondensation.Node = mobjRefrigerationController.ResultsBuilder.BuildLine(56, Me.Name)
        LineOilTemperature.Node = mobjRefrigerationController.ResultsBuilder.BuildLine(57, Me.Name)
        LineEnergyAvailableCoolingOil.Node = mobjRefrigerationController.ResultsBuilder.BuildLine(58, Me.Name)
        LineRefrigerantFlowRate.Node = mobjRefrigerationController.ResultsBuilder.BuildLine(59, Me.Name)
        LineElectricityCost.Node = mobjRefrigerationController.ResultsBuilder.BuildLine(60, Me.Name)
        LineElectricityCO2Emissions.Node = mobjRefrigerationController.ResultsBuilder.BuildLine(61, Me.Name)
        mboolMustBeRefresh = False
    End Sub

    ''' <summary>
    ''' Event when the parametters change
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Overrides Sub SomethingChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Only events from controls are handled; any other sender does nothing.
        If TypeOf sender Is Control Then

            If Not mobjBaseEquip Is Nothing Then
                ' Events are routed by Tag. "base" (any letter case) goes to this branch and
                ' "proposed" to the one below. A control tagged exactly "CoolCombobox" passes both
                ' tests, so it updates both sides when both wrappers exist.
                If CBool(CType(sender, Control).Tag.ToString.ToLower = "base" Or CType(sender, Control).Tag = "CoolCombobox") Then

                    ' Skips events raised while the form itself is writing into the base controls.
                    If Not mboolIsDisplayingInBase Then
                        ' Stays set for the whole edit. RefreshBaseEquipment checks it and keeps
                        ' this wrapper unless auto isentropic efficiency is on.
                        mboolSomethingChangingInBase = True
                        ' The type is captured before the validation calls run, so a switch away
                        ' from reciprocating can still be detected afterwards.
                        Dim objLastCompressorType As Parser.CompressorType = mobjBaseEquip.CompressorType
                        ValidateCombobox(sender, False)
                        ValidateEquipment(False)

                        ' Default discharge temperatures: switching from reciprocating to single
                        ' or twin screw sets 80 °C, choosing liquid-injection oil cooling sets 50
                        ' °C, and any other oil cooling sets 80 °C. Each value goes into both the
                        ' wrapper and the textbox, under the displaying flag so the text change
                        ' does not start another edit.
                        If sender.Equals(cboBaseCompressorType) And objLastCompressorType = Parser.CompressorType.Reciprocating And (Parser.ParseCompressorType(cboBaseCompressorType.Text) = Parser.CompressorType.SingleScrew Or Parser.ParseCompressorType(cboBaseCompressorType.Text) = Parser.CompressorType.TwinScrew) Then
                            mobjBaseEquip.DischargeTemperature = New Temperature(80, Temperature.Unit.Celsius)
                            mboolIsDisplayingInBase = True
                            tbBaseDischargeTemperature.Text = UnitUtil.FormatNumber(mobjBaseEquip.DischargeTemperature, Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargeTemperature), Nothing)
                            mboolIsDisplayingInBase = False
                        ElseIf sender.Equals(cboBaseOilCoolingType) And Parser.ParseOilcoolingType(cboBaseOilCoolingType.Text) = Parser.OilcoolingType.LiquidInjection Then
                            mobjBaseEquip.DischargeTemperature = New Temperature(50, Temperature.Unit.Celsius)
                            mboolIsDisplayingInBase = True
                            tbBaseDischargeTemperature.Text = UnitUtil.FormatNumber(mobjBaseEquip.DischargeTemperature, Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargeTemperature), Nothing)
                            mboolIsDisplayingInBase = False
                        ElseIf sender.Equals(cboBaseOilCoolingType) And Not Parser.ParseOilcoolingType(cboBaseOilCoolingType.Text) = Parser.OilcoolingType.LiquidInjection Then
                            mobjBaseEquip.DischargeTemperature = New Temperature(80, Temperature.Unit.Celsius)
                            mboolIsDisplayingInBase = True
                            tbBaseDischargeTemperature.Text = UnitUtil.FormatNumber(mobjBaseEquip.DischargeTemperature, Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargeTemperature), Nothing)
                            mboolIsDisplayingInBase = False
                        End If

                        ' The controller gets a new Compressor built from the wrapper (with True),
                        ' not the wrapper itself, together with the base model.
                        mobjRefrigerationController.UpdateEquipment(New Compressor(mobjBaseEquip, True), mobjModelBase, True)
                        ' A proposed equipment that is based on the base case is sent again so it
                        ' picks up the base change. Its changing flag is raised only around that
                        ' call.
                        If Not mobjProposedEquip Is Nothing Then
                            If mobjProposedEquip.IsCalculBasedOnBaseCase = True Then
                                mboolSomethingChangingInProposed = True
                                mobjRefrigerationController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, False)
                                mboolSomethingChangingInProposed = False
                            End If
                        End If
                        ' Clearing the flag ends the edit, so later refreshes may replace the base
                        ' wrapper from the model again.
                        mboolSomethingChangingInBase = False
                    End If

                End If
            End If
            If Not mobjProposedEquip Is Nothing Then
                ' Same routing as the base branch, using the "proposed" tag.
                If CBool(CType(sender, Control).Tag.ToString.ToLower = "proposed" Or CType(sender, Control).Tag = "CoolCombobox") Then
                    If Not mboolIsDisplayingInProposed Then
                        mboolSomethingChangingInProposed = True
                        Dim objLastCompressorType As Parser.CompressorType = mobjProposedEquip.CompressorType
                        ' The checkbox state is copied into the proposed equipment before
                        ' validation, so the update sent below carries the current choice.
                        mobjProposedEquip.IsCalculBasedOnBaseCase = cbProposedBasedOnBaseCase.Checked
                        ValidateCombobox(sender, True)
                        ValidateEquipment(True)

                        ' Same default discharge temperatures as the base branch, applied to the
                        ' proposed wrapper and textbox.
                        If sender.Equals(cboProposedCompressorType) And objLastCompressorType = Parser.CompressorType.Reciprocating And (Parser.ParseCompressorType(cboProposedCompressorType.Text) = Parser.CompressorType.SingleScrew Or Parser.ParseCompressorType(cboProposedCompressorType.Text) = Parser.CompressorType.TwinScrew) Then
                            mobjProposedEquip.DischargeTemperature = New Temperature(80, Temperature.Unit.Celsius)
                            mboolIsDisplayingInProposed = True
                            tbProposedDischargeTemperature.Text = UnitUtil.FormatNumber(mobjProposedEquip.DischargeTemperature, Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargeTemperature), Nothing)
                            mboolIsDisplayingInProposed = False
                        ElseIf sender.Equals(cboProposedOilCoolingType) And Parser.ParseOilcoolingType(cboProposedOilCoolingType.Text) = Parser.OilcoolingType.LiquidInjection Then
                            mobjProposedEquip.DischargeTemperature = New Temperature(50, Temperature.Unit.Celsius)
                            mboolIsDisplayingInProposed = True
                            tbProposedDischargeTemperature.Text = UnitUtil.FormatNumber(mobjProposedEquip.DischargeTemperature, Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargeTemperature), Nothing)
                            mboolIsDisplayingInProposed = False
                        ElseIf sender.Equals(cboProposedOilCoolingType) And Not Parser.ParseOilcoolingType(cboProposedOilCoolingType.Text) = Parser.OilcoolingType.LiquidInjection Then
                            mobjProposedEquip.DischargeTemperature = New Temperature(80, Temperature.Unit.Celsius)
                            mboolIsDisplayingInProposed = True
                            tbProposedDischargeTemperature.Text = UnitUtil.FormatNumber(mobjProposedEquip.DischargeTemperature, Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargeTemperature), Nothing)
                            mboolIsDisplayingInProposed = False
                        End If

                        ' A direct proposed edit passes True as the last argument, while the
                        ' dependent update from the base branch passes False.
                        mobjRefrigerationController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, True)
                        mboolSomethingChangingInProposed = False
                    End If

                End If
            End If
        End If
    End Sub

End Class
End Namespace
