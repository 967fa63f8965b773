' Keeps the compressor form's inputs, modulation-strategy lists and stage panels in step with the
' base and proposed compressor models. RefreshCompressorStage reads the stage keys of both models'
' CompressorResults and adds or removes one ucCompressorStage per key. It places key -2 in the oil
' cooler panel, -1 in the aftercooler panel and every other key in the intercooler flow panel.
' RefreshResults recalculates those CompressorResults through each model's Room and rebuilds the
' result lines, but defers itself through mboolMustBeRefresh while the equipment tab is hidden.
' The enable and reset methods work on one side at a time, chosen by IsProposed, and raise that
' side's mboolIsDisplaying flag only while its controls change.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util
Imports GalviNor.Util.Form
Imports GalviNor.Util.Collections
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.Framework.BaseFramework.Utils

Namespace Compression
Partial Public Class frmCompressor
    Inherits BaseFramework.View.AEquipmentForm
    Implements ICompressionForm

#Region "Methods"

    'Update the compressor stage results of the current selected equipment to show it within the tab Particulars
    Private Sub RefreshCompressorStage()
        ' Runs in three phases: add a control for each stage key in the base model, add any key
        ' found only in the proposed model, then remove controls whose key neither model still
        ' has.
        Try
            ' Holds each newly created stage control; it is reassigned for every addition and only
            ' used right after it is created.
            Dim lUcStage As ucCompressorStage = Nothing
            Dim bNeedToRefresh As Boolean = True
            Dim bHasAftercoolerBeenAdded As Boolean = False

            'Add the compressor stages results if some new stages has been detected.
            If mobjBaseEquip IsNot Nothing Then
                ' The upper bound is the dictionary's Count, so with stage keys -2, -1, 1, 2 and 3
                ' (Count 5) the loop tries -2 through 5 and finds all five; values with no entry,
                ' such as 0, 4 and 5 here, fail the ContainsKey test and are skipped.
                For oCounter As Integer = -2 To mobjBaseEquip.CompressorResults.CompressorStage.Count 'We add the aftercooler and oil cooler, wich are at the index -1 and -2
                    If mobjBaseEquip.CompressorResults.CompressorStage.ContainsKey(oCounter) Then
                        If oCounter = -2 Then
                            ' Panel controls are looked up by Name, which holds the stage number
                            ' as text, so this test stops a stage from getting a second control
                            ' when the method runs again or when the proposed loop reaches a key
                            ' the base loop already placed.
                            If Not Me.panelOilCooler.Controls.ContainsKey(oCounter) Then
                                ' Every stage control gets both the base and the proposed
                                ' compressor, so one control per stage key serves both sides;
                                ' either argument is Nothing when that side has no equipment.
                                lUcStage = New ucCompressorStage(mobjCompressionController, CType(mobjBaseEquip, Compressor), CType(mobjProposedEquip, Compressor), oCounter)
                                ' The Name must stay the plain stage number, because the
                                ' ContainsKey checks and the removal phase both rely on it, the
                                ' latter by parsing it back with Integer.TryParse.
                                lUcStage.Name = oCounter
                                Me.panelOilCooler.Controls.Add(lUcStage)
                                ' Pins the control to the panel's top-left corner; the intercooler
                                ' branch skips this because the flow layout panel positions its
                                ' own children.
                                lUcStage.Location = New Point(0, 0)
                                ' The highlight manager receives the panel's whole control
                                ' collection after each change, not just the new control.
                                mobjHighlightManager.AddControlsToHighlight(Me.panelOilCooler.Controls)
                            End If
                        ElseIf oCounter = -1 Then
                            If Not Me.panelAftercooler.Controls.ContainsKey(oCounter) Then
                                lUcStage = New ucCompressorStage(mobjCompressionController, CType(mobjBaseEquip, Compressor), CType(mobjProposedEquip, Compressor), oCounter)
                                lUcStage.Name = oCounter
                                Me.panelAftercooler.Controls.Add(lUcStage)
                                lUcStage.Location = New Point(0, 0)
                                mobjHighlightManager.AddControlsToHighlight(Me.panelAftercooler.Controls)
                            End If
                        Else
                            ' Every key other than -2 and -1, including 0 if present, is treated
                            ' as an intercooler stage and appended to the flow panel, so base
                            ' stages arrive in ascending key order and proposed-only stages are
                            ' appended after them.
                            If Not Me.flpIntercoolers.Controls.ContainsKey(oCounter) Then
                                lUcStage = New ucCompressorStage(mobjCompressionController, CType(mobjBaseEquip, Compressor), CType(mobjProposedEquip, Compressor), oCounter)
                                lUcStage.Name = oCounter
                                Me.flpIntercoolers.Controls.Add(lUcStage)
                                mobjHighlightManager.AddControlsToHighlight(Me.flpIntercoolers.Controls)
                            End If
                        End If
                    End If
                Next
            End If
            If mobjProposedEquip IsNot Nothing Then
                ' Same pass over the proposed model; keys the base loop already placed are caught
                ' by the panel checks, so only stages found solely in the proposed model produce
                ' new controls.
                For oCounter As Integer = -2 To mobjProposedEquip.CompressorResults.CompressorStage.Count 'We add the aftercooler and oil cooler, wich are at the index -1 and -2
                    If mobjProposedEquip.CompressorResults.CompressorStage.ContainsKey(oCounter) Then
                        If oCounter = -2 Then
                            If Not Me.panelOilCooler.Controls.ContainsKey(oCounter) Then
                                lUcStage = New ucCompressorStage(mobjCompressionController, CType(mobjBaseEquip, Compressor), CType(mobjProposedEquip, Compressor), oCounter)
                                lUcStage.Name = oCounter
                                Me.panelOilCooler.Controls.Add(lUcStage)
                                lUcStage.Location = New Point(0, 0)
                                mobjHighlightManager.AddControlsToHighlight(Me.panelOilCooler.Controls)
                            End If
                        ElseIf oCounter = -1 Then
                            If Not Me.panelAftercooler.Controls.ContainsKey(oCounter) Then
                                lUcStage = New ucCompressorStage(mobjCompressionController, CType(mobjBaseEquip, Compressor), CType(mobjProposedEquip, Compressor), oCounter)
                                lUcStage.Name = oCounter
                                Me.panelAftercooler.Controls.Add(lUcStage)
                                lUcStage.Location = New Point(0, 0)
                                mobjHighlightManager.AddControlsToHighlight(Me.panelAftercooler.Controls)
                            End If
                        Else
                            If Not Me.flpIntercoolers.Controls.ContainsKey(oCounter) Then
                                lUcStage = New ucCompressorStage(mobjCompressionController, CType(mobjBaseEquip, Compressor), CType(mobjProposedEquip, Compressor), oCounter)
                                lUcStage.Name = oCounter
                                Me.flpIntercoolers.Controls.Add(lUcStage)
                                mobjHighlightManager.AddControlsToHighlight(Me.flpIntercoolers.Controls)
                            End If
                        End If
                    End If
                Next
            End If

            'Remove the compressor stage result if it doesn't exist anymore.
            Do While bNeedToRefresh = True 'When went enumerating the ControlCollection, it's impossible to remove a control within the loop.
                ' Cleared at the start of each pass and set again only when a control is removed,
                ' so the outer loop ends after a full pass that removes nothing.
                bNeedToRefresh = False
                For Each lControl As Control In Me.flpIntercoolers.Controls
                    Dim lCompStage As Integer
                    ' A Name that does not parse leaves lCompStage at 0, so such a control is
                    ' judged by whether stage key 0 exists.
                    Integer.TryParse(lControl.Name, lCompStage)
                    ' A control is removed only when neither side keeps its key; a side lacks the
                    ' key when its equipment is Nothing or its stage dictionary has no such entry.
                    ' Example: base has stages 1 and 2 and proposed has only 1, so control 2
                    ' stays; once both drop key 2, or both equipments are Nothing, it goes. The
                    ' dictionaries are read only behind AndAlso, so a Nothing equipment is not
                    ' dereferenced.
                    If (((mobjBaseEquip IsNot Nothing AndAlso Not mobjBaseEquip.CompressorResults.CompressorStage.ContainsKey(lCompStage)) Or mobjBaseEquip Is Nothing) And _
                        ((mobjProposedEquip IsNot Nothing AndAlso Not mobjProposedEquip.CompressorResults.CompressorStage.ContainsKey(lCompStage)) Or mobjProposedEquip Is Nothing)) Then
                        Me.flpIntercoolers.Controls.Remove(lControl)
                        If TypeOf lControl Is ucCompressorStage Then
                            Dim uc As ucCompressorStage = CType(lControl, ucCompressorStage)
                            ' Stage controls have their event handlers detached before disposal;
                            ' any other control in the panel is only removed and disposed.
                            uc.RemoveEventHandlers()
                        End If
                        lControl.Dispose()
                        bNeedToRefresh = True
                        ' The highlight manager is re-registered with the controls that remain
                        ' after each removal.
                        mobjHighlightManager.AddControlsToHighlight(Me.flpIntercoolers.Controls)
                        ' Leaving the For Each after a removal and letting the outer loop start a
                        ' fresh enumeration lets several stale intercoolers go in one call: with
                        ' controls 1, 2 and 3 and only key 1 left, the first pass removes 2, the
                        ' second removes 3, and the third removes nothing and ends the loop.
                        Exit For
                    End If
                Next
            Loop
            ' The aftercooler and oil cooler panels get a single pass with Exit For, so each
            ' removes at most one control per call; the add phase only ever places one stage
            ' control, keyed -1 or -2, in each.
            For Each lControl As Control In Me.panelAftercooler.Controls
                Dim lCompStage As Integer
                Integer.TryParse(lControl.Name, lCompStage)
                If (((mobjBaseEquip IsNot Nothing AndAlso Not mobjBaseEquip.CompressorResults.CompressorStage.ContainsKey(lCompStage)) Or mobjBaseEquip Is Nothing) And _
                    ((mobjProposedEquip IsNot Nothing AndAlso Not mobjProposedEquip.CompressorResults.CompressorStage.ContainsKey(lCompStage)) Or mobjProposedEquip Is Nothing)) Then
                    Me.panelAftercooler.Controls.Remove(lControl)
                    If TypeOf lControl Is ucCompressorStage Then
                        Dim uc As ucCompressorStage = CType(lControl, ucCompressorStage)
                        uc.RemoveEventHandlers()
                    End If
                    lControl.Dispose()
                    mobjHighlightManager.AddControlsToHighlight(Me.panelAftercooler.Controls)
                    Exit For
                End If
            Next
            ' Same single-pass removal for the oil cooler panel, whose stage control carries key
            ' -2.
            For Each lControl As Control In Me.panelOilCooler.Controls
                Dim lCompStage As Integer
                Integer.TryParse(lControl.Name, lCompStage)
                If (((mobjBaseEquip IsNot Nothing AndAlso Not mobjBaseEquip.CompressorResults.CompressorStage.ContainsKey(lCompStage)) Or mobjBaseEquip Is Nothing) And _
                    ((mobjProposedEquip IsNot Nothing AndAlso Not mobjProposedEquip.CompressorResults.CompressorStage.ContainsKey(lCompStage)) Or mobjProposedEquip Is Nothing)) Then
                    Me.panelOilCooler.Controls.Remove(lControl)
                    If TypeOf lControl Is ucCompressorStage Then
                        Dim uc As ucCompressorStage = CType(lControl, ucCompressorStage)
                        uc.RemoveEventHandlers()
                    End If
                    lControl.Dispose()
                    mobjHighlightManager.AddControlsToHighlight(Me.panelOilCooler.Controls)
                    Exit For
                End If
            Next

        Catch ex As Exception
            ' Exceptions from any phase are passed to ExceptionAppend rather than rethrown, so the
            ' panels stay as far as the method got.
            ExceptionAppend(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the base modulation-strategy list from the compressor type shown in the base type
    ''' combo and sets the base stage limit. If the parsed type matches none of the four cases, the
    ''' list and the maximum are left as they were. Each handled case clears the items first, which
    ''' also drops the current selection, so a caller that needs a strategy selected must set it
    ''' again afterwards.
    ''' </summary>
    Private Sub RefreshBaseModulationStrategy()
        ' The type is parsed from the combo's display text, so the list follows whatever text the
        ' type combo shows at the moment of the call.
        Select Case ParseCompressorType(Me.cboBaseCompressorType.Text)
            Case CompressorType.Reciprocating
                Me.cboBaseModulationStrategy.Items.Clear()
                Me.cboBaseModulationStrategy.Items.Add(ModulationStrategyToString(ModulationStrategy.LoadUnload))
                Me.cboBaseModulationStrategy.Items.Add(ModulationStrategyToString(ModulationStrategy.OnOff))
                Me.cboBaseModulationStrategy.Items.Add(ModulationStrategyToString(ModulationStrategy.MultipleUnload))
                ' Every handled type sets the same limit of 12 stages, so the chosen type only
                ' changes which strategies are offered.
                cboBaseNbStages.Maximum = 12

            Case CompressorType.ScrewOilFree
                Me.cboBaseModulationStrategy.Items.Clear()
                Me.cboBaseModulationStrategy.Items.Add(ModulationStrategyToString(ModulationStrategy.InletVane_LowUnload))
                Me.cboBaseModulationStrategy.Items.Add(ModulationStrategyToString(ModulationStrategy.LoadUnload))
                Me.cboBaseModulationStrategy.Items.Add(ModulationStrategyToString(ModulationStrategy.VariableSpeed))
                cboBaseNbStages.Maximum = 12

            Case CompressorType.ScrewOilInjected
                Me.cboBaseModulationStrategy.Items.Clear()
                Me.cboBaseModulationStrategy.Items.Add(ModulationStrategyToString(ModulationStrategy.InletVane))
                Me.cboBaseModulationStrategy.Items.Add(ModulationStrategyToString(ModulationStrategy.InletVane_LowUnload))
                Me.cboBaseModulationStrategy.Items.Add(ModulationStrategyToString(ModulationStrategy.LoadUnload))
                Me.cboBaseModulationStrategy.Items.Add(ModulationStrategyToString(ModulationStrategy.TurnValveVariableDisplacement))
                Me.cboBaseModulationStrategy.Items.Add(ModulationStrategyToString(ModulationStrategy.TurnValve_LowUnload))
                Me.cboBaseModulationStrategy.Items.Add(ModulationStrategyToString(ModulationStrategy.VariableSpeed))
                cboBaseNbStages.Maximum = 12

            Case CompressorType.Centrifugal
                Me.cboBaseModulationStrategy.Items.Clear()
                ' Blow-off is left out both when the gas is OtherGas and when there is no base
                ' equipment at all; in either case the list starts with InletVane_LowUnload.
                If mobjBaseEquip IsNot Nothing AndAlso mobjBaseEquip.GasType <> EnumGasType.OtherGas Then ' Impossible to have a blow-off with another gas than air.
                    Me.cboBaseModulationStrategy.Items.Add(ModulationStrategyToString(ModulationStrategy.InletVane_Blowoff))
                End If
                Me.cboBaseModulationStrategy.Items.Add(ModulationStrategyToString(ModulationStrategy.InletVane_LowUnload))
                Me.cboBaseModulationStrategy.Items.Add(ModulationStrategyToString(ModulationStrategy.VariableSpeed))
                cboBaseNbStages.Maximum = 12

        End Select

        ' Called after the Select Case, so it runs even when no case matched and the items were
        ' left unchanged.
        AdjustDropDownWidth(cboBaseModulationStrategy)
    End Sub

    ''' <summary>
    ''' Same per-type lists and limit of 12 as the base version, driven by the proposed type combo
    ''' and written to the proposed controls.
    ''' </summary>
    Private Sub RefreshProposedModulationStrategy()
        Select Case ParseCompressorType(Me.cboProposedCompressorType.Text)
            Case CompressorType.Reciprocating
                Me.cboProposedModulationStrategy.Items.Clear()
                Me.cboProposedModulationStrategy.Items.Add(ModulationStrategyToString(ModulationStrategy.LoadUnload))
                Me.cboProposedModulationStrategy.Items.Add(ModulationStrategyToString(ModulationStrategy.OnOff))
                Me.cboProposedModulationStrategy.Items.Add(ModulationStrategyToString(ModulationStrategy.MultipleUnload))
                cboProposedNbStages.Maximum = 12

            Case CompressorType.ScrewOilFree
                Me.cboProposedModulationStrategy.Items.Clear()
                Me.cboProposedModulationStrategy.Items.Add(ModulationStrategyToString(ModulationStrategy.InletVane_LowUnload))
                Me.cboProposedModulationStrategy.Items.Add(ModulationStrategyToString(ModulationStrategy.LoadUnload))
                Me.cboProposedModulationStrategy.Items.Add(ModulationStrategyToString(ModulationStrategy.VariableSpeed))
                cboProposedNbStages.Maximum = 12

            Case CompressorType.ScrewOilInjected
                Me.cboProposedModulationStrategy.Items.Clear()
                Me.cboProposedModulationStrategy.Items.Add(ModulationStrategyToString(ModulationStrategy.InletVane))
                Me.cboProposedModulationStrategy.Items.Add(ModulationStrategyToString(ModulationStrategy.InletVane_LowUnload))
                Me.cboProposedModulationStrategy.Items.Add(ModulationStrategyToString(ModulationStrategy.LoadUnload))
                Me.cboProposedModulationStrategy.Items.Add(ModulationStrategyToString(ModulationStrategy.TurnValveVariableDisplacement))
                Me.cboProposedModulationStrategy.Items.Add(ModulationStrategyToString(ModulationStrategy.TurnValve_LowUnload))
                Me.cboProposedModulationStrategy.Items.Add(ModulationStrategyToString(ModulationStrategy.VariableSpeed))
                cboProposedNbStages.Maximum = 12

            Case CompressorType.Centrifugal
                Me.cboProposedModulationStrategy.Items.Clear()
                ' The blow-off rule is checked against mobjProposedEquip, so base and proposed
                ' lists can differ for the same compressor type when the two sides use different
                ' gases.
                If mobjProposedEquip IsNot Nothing AndAlso mobjProposedEquip.GasType <> EnumGasType.OtherGas Then  ' Impossible to have a blow-off with another gas than air.
                    Me.cboProposedModulationStrategy.Items.Add(ModulationStrategyToString(ModulationStrategy.InletVane_Blowoff))
                End If
                Me.cboProposedModulationStrategy.Items.Add(ModulationStrategyToString(ModulationStrategy.InletVane_LowUnload))
                Me.cboProposedModulationStrategy.Items.Add(ModulationStrategyToString(ModulationStrategy.VariableSpeed))
                cboProposedNbStages.Maximum = 12

        End Select
        AdjustDropDownWidth(cboProposedModulationStrategy)
    End Sub

    ''' <summary>
    ''' Enables or disables one side's inputs: IsProposed False acts on the base controls, True on
    ''' the proposed ones. The proposed side also covers the gas-usage and air-leak reduction
    ''' fields, Label3 and the based-on-base-case check box, which have no base counterpart here.
    ''' </summary>
    Public Overrides Sub SetControlsEnableStatus(ByVal IsEnabled As Boolean, ByVal IsProposed As Boolean)
        If IsProposed = False Then
            ' Raised before the Enabled changes and lowered after them, so any member of the form
            ' that reads this flag sees it set while these base controls are being changed.
            mboolIsDisplayingInBase = True
            Me.cboBaseCompressorType.Enabled = IsEnabled
            Me.cboBaseNbStages.Enabled = IsEnabled
            Me.rbBaseAir.Enabled = IsEnabled
            Me.rbBaseOtherGas.Enabled = IsEnabled
            Me.tbBaseMolecularWeight.Enabled = IsEnabled
            Me.tbBaseSpecificHeatRatio.Enabled = IsEnabled
            Me.cboBaseCalculationMethod.Enabled = IsEnabled
            Me.tbBaseCompressorCapacity.Enabled = IsEnabled
            Me.tbBaseMotorSize.Enabled = IsEnabled
            Me.tbBaseMotorEfficiency.Enabled = IsEnabled
            Me.cboBaseModulationStrategy.Enabled = IsEnabled
            Me.tbBasePolytropicEfficiency.Enabled = IsEnabled
            Me.tbBaseAdiabaticEfficiency.Enabled = IsEnabled
            Me.tbBaseOperatingHours.Enabled = IsEnabled
            Me.tbBaseAmbiantAirTemperature.Enabled = IsEnabled
            Me.tbBaseInitialPressure.Enabled = IsEnabled
            Me.tbBaseDischargePressure.Enabled = IsEnabled
            Me.tbBasePercentageTimeStop.Enabled = IsEnabled
            Me.tbBaseCompressorDischargeTemperature.Enabled = IsEnabled
            Me.tbBaseAverageLoad.Enabled = IsEnabled
            Me.tbBaseAverageAirLeakPerc.Enabled = IsEnabled
            Me.tbBaseAverageAirLeakACFM.Enabled = IsEnabled
            Me.tbBaseAverageAirIntake.Enabled = IsEnabled
            Me.tbBasePressureDropInIntercooler.Enabled = IsEnabled
            Me.tbBasePressureDropInletFilter.Enabled = IsEnabled
            Me.tbBaseTemperatureAfterIntercoolers.Enabled = IsEnabled
            Me.tbBaseTemperatureAfterAftercooler.Enabled = IsEnabled
            Me.tbBaseMechanicalLosses.Enabled = IsEnabled
            Me.tbBaseOilReturnTemperature.Enabled = IsEnabled
            Me.tbBaseBlowoffLoadPercentage.Enabled = IsEnabled
            Me.tbBaseCompressibilityFactor.Enabled = IsEnabled
            mboolIsDisplayingInBase = False
        Else
            ' The proposed side uses its own flag, so base and proposed updates can be told apart.
            mboolIsDisplayingInProposed = True
            Me.cboProposedCompressorType.Enabled = IsEnabled
            Me.cboProposedNbStages.Enabled = IsEnabled
            Me.rbProposedAir.Enabled = IsEnabled
            Me.rbProposedOtherGas.Enabled = IsEnabled
            Me.tbProposedMolecularWeight.Enabled = IsEnabled
            Me.tbProposedSpecificHeatRatio.Enabled = IsEnabled
            Me.cboProposedCalculationMethod.Enabled = IsEnabled
            Me.tbProposedCompressorCapacity.Enabled = IsEnabled
            Me.tbProposedMotorSize.Enabled = IsEnabled
            Me.tbProposedMotorEfficiency.Enabled = IsEnabled
            Me.cboProposedModulationStrategy.Enabled = IsEnabled
            Me.tbProposedPolytropicEfficiency.Enabled = IsEnabled
            Me.tbProposedAdiabaticEfficiency.Enabled = IsEnabled
            Me.tbProposedOperatingHours.Enabled = IsEnabled
            Me.tbProposedAmbiantAirTemperature.Enabled = IsEnabled
            Me.tbProposedInitialPressure.Enabled = IsEnabled
            Me.tbProposedDischargePressure.Enabled = IsEnabled
            Me.tbProposedPercentageTimeStop.Enabled = IsEnabled
            Me.tbProposedCompressorDischargeTemperature.Enabled = IsEnabled
            Me.tbProposedAverageLoad.Enabled = IsEnabled
            Me.tbProposedAverageAirLeakPerc.Enabled = IsEnabled
            Me.tbProposedAverageAirLeakACFM.Enabled = IsEnabled
            Me.tbProposedAverageAirIntake.Enabled = IsEnabled
            Me.tbProposedPressureDropInIntercooler.Enabled = IsEnabled
            Me.tbProposedPressureDropInletFilter.Enabled = IsEnabled
            Me.tbProposedTemperatureAfterIntercoolers.Enabled = IsEnabled
            Me.tbProposedTemperatureAfterAftercooler.Enabled = IsEnabled
            Me.tbProposedMechanicalLosses.Enabled = IsEnabled
            Me.tbProposedOilReturnTemperature.Enabled = IsEnabled
            Me.tbProposedBlowoffLoadPercentage.Enabled = IsEnabled
            Me.tbProposedCompressibilityFactor.Enabled = IsEnabled
            ' These unregulated usage and reduction inputs are toggled only on the proposed side.
            Me.tbProposedUnregulatedGasUsage.Enabled = IsEnabled
            Me.tbProposedUnregulatedGasUsageReduction.Enabled = IsEnabled
            Me.tbProposedRegulatedGasUsageReduction.Enabled = IsEnabled
            Me.tbProposedAirLeakReduction.Enabled = IsEnabled
            Me.Label3.Enabled = IsEnabled
            Me.cbProposedBasedOnBaseCase.Enabled = IsEnabled
            mboolIsDisplayingInProposed = False
        End If
    End Sub

    ''' <summary>
    ''' Resets one side's inputs to an empty state: combos to no selection, the stage count to 1,
    ''' both gas radio buttons unchecked and every text box to an empty string. It brackets the
    ''' changes with the same side flag as SetControlsEnableStatus. On the proposed side it also
    ''' clears tbProposedAverageLoad2, the reduction and usage fields and the based-on-base-case
    ''' check box.
    ''' </summary>
    Public Overrides Sub InitializeControls(ByVal IsProposed As Boolean)
        Dim lstrEmpty As String = ""
        If IsProposed = False Then
            mboolIsDisplayingInBase = True
            Me.cboBaseCompressorType.SelectedIndex = -1
            ' The stage selector is the one input given a value instead of being blanked, so a
            ' reset form shows one stage.
            Me.cboBaseNbStages.Value = 1
            ' Both radio buttons are unchecked, so after a reset neither the Air nor the other-gas
            ' option is selected.
            Me.rbBaseAir.Checked = False
            Me.rbBaseOtherGas.Checked = False
            Me.tbBaseMolecularWeight.Text = lstrEmpty
            Me.tbBaseSpecificHeatRatio.Text = lstrEmpty
            Me.cboBaseCalculationMethod.SelectedIndex = -1
            Me.tbBaseCompressorCapacity.Text = lstrEmpty
            Me.tbBaseMotorSize.Text = lstrEmpty
            Me.tbBaseMotorEfficiency.Text = lstrEmpty
            Me.cboBaseModulationStrategy.SelectedIndex = -1
            Me.tbBasePolytropicEfficiency.Text = lstrEmpty
            Me.tbBaseAdiabaticEfficiency.Text = lstrEmpty
            Me.tbBaseOperatingHours.Text = lstrEmpty
            Me.tbBaseAmbiantAirTemperature.Text = lstrEmpty
            Me.tbBaseInitialPressure.Text = lstrEmpty
            Me.tbBaseDischargePressure.Text = lstrEmpty
            Me.tbBasePercentageTimeStop.Text = lstrEmpty
            Me.tbBaseCompressorDischargeTemperature.Text = lstrEmpty
            Me.tbBaseAverageLoad.Text = lstrEmpty
            Me.tbBaseAverageAirLeakPerc.Text = lstrEmpty
            Me.tbBaseAverageAirLeakACFM.Text = lstrEmpty
            Me.tbBaseAverageAirIntake.Text = lstrEmpty
            Me.tbBasePressureDropInIntercooler.Text = lstrEmpty
            Me.tbBasePressureDropInletFilter.Text = lstrEmpty
            Me.tbBaseTemperatureAfterIntercoolers.Text = lstrEmpty
            Me.tbBaseTemperatureAfterAftercooler.Text = lstrEmpty
            Me.tbBaseMechanicalLosses.Text = lstrEmpty
            Me.tbBaseOilReturnTemperature.Text = lstrEmpty
            Me.tbBaseBlowoffLoadPercentage.Text = lstrEmpty
            Me.tbBaseCompressibilityFactor.Text = lstrEmpty
            mboolIsDisplayingInBase = False
        Else
            mboolIsDisplayingInProposed = True
            Me.cboProposedCompressorType.SelectedIndex = -1
            Me.cboProposedNbStages.Value = 1
            Me.rbProposedAir.Checked = False
            Me.rbProposedOtherGas.Checked = False
            Me.tbProposedMolecularWeight.Text = lstrEmpty
            Me.tbProposedSpecificHeatRatio.Text = lstrEmpty
            Me.cboProposedCalculationMethod.SelectedIndex = -1
            Me.tbProposedCompressorCapacity.Text = lstrEmpty
            Me.tbProposedMotorSize.Text = lstrEmpty
            Me.tbProposedMotorEfficiency.Text = lstrEmpty
            Me.cboProposedModulationStrategy.SelectedIndex = -1
            Me.tbProposedPolytropicEfficiency.Text = lstrEmpty
            Me.tbProposedAdiabaticEfficiency.Text = lstrEmpty
            Me.tbProposedOperatingHours.Text = lstrEmpty
            Me.tbProposedAmbiantAirTemperature.Text = lstrEmpty
            Me.tbProposedInitialPressure.Text = lstrEmpty
            Me.tbProposedDischargePressure.Text = lstrEmpty
            Me.tbProposedPercentageTimeStop.Text = lstrEmpty
            Me.tbProposedCompressorDischargeTemperature.Text = lstrEmpty
            Me.tbProposedAverageLoad.Text = lstrEmpty
            ' A second average load box is cleared only on the proposed side; the base branch has
            ' no such field.
            Me.tbProposedAverageLoad2.Text = lstrEmpty
            Me.tbProposedAverageAirLeakPerc.Text = lstrEmpty
            Me.tbProposedAverageAirLeakACFM.Text = lstrEmpty
            Me.tbProposedAverageAirIntake.Text = lstrEmpty
            Me.tbProposedPressureDropInIntercooler.Text = lstrEmpty
            Me.tbProposedPressureDropInletFilter.Text = lstrEmpty
            Me.tbProposedTemperatureAfterIntercoolers.Text = lstrEmpty
            Me.tbProposedTemperatureAfterAftercooler.Text = lstrEmpty
            Me.tbProposedMechanicalLosses.Text = lstrEmpty
            Me.tbProposedOilReturnTemperature.Text = lstrEmpty
            Me.tbProposedBlowoffLoadPercentage.Text = lstrEmpty
            Me.tbProposedCompressibilityFactor.Text = lstrEmpty
            Me.tbProposedRegulatedGasUsageReduction.Text = lstrEmpty
            Me.tbProposedUnregulatedGasUsageReduction.Text = lstrEmpty
            Me.tbProposedAirLeakReduction.Text = lstrEmpty
            Me.tbProposedUnregulatedGasUsage.Text = lstrEmpty
            ' Unchecks the based-on-base-case option, so a reset proposed side no longer follows
            ' the base case.
            Me.cbProposedBasedOnBaseCase.Checked = False
            mboolIsDisplayingInProposed = False
        End If
    End Sub

    ''' <summary>
    ''' Applies the base class theme first, then applies the same ColorTheme to FlowLayoutPanel3 and
    ''' UcEquipmentBar1 explicitly.
    ''' </summary>
    Public Sub ChangeRender(ByVal ColorTheme As ColorThemeType)
        MyBase.ChangeRender(ColorTheme)
        Global.GalviNor.Util.Form.ColorTheme.ApplyThemeTo(Me.FlowLayoutPanel3, ColorTheme)
        Global.GalviNor.Util.Form.ColorTheme.ApplyThemeTo(Me.UcEquipmentBar1, ColorTheme)
    End Sub

    ''' <summary>
    ''' Refresh results of the current model to  be display
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub RefreshResults()
        ' While the equipment tab is hidden nothing is calculated; mboolMustBeRefresh marks the
        ' results as stale, and it is cleared only when a full refresh reaches the end of this
        ' method.
        If Not dg.IsEquipmentTabVisibile(Me.Name) Then
            mboolMustBeRefresh = True
            Return
        End If

        ' Each side is recalculated only when it has equipment: its model's Room calculates the
        ' equipment by name as a compressed-air compressor, and the result, cast to
        ' CompressorResults, replaces the stage dictionary that RefreshCompressorStage reads.
        If mobjBaseEquip IsNot Nothing Then mobjBaseEquip.CompressorResults = CType(mobjModelBase.Room.CalculateEquipment(mobjBaseEquip.Name, GalviNor.Integration.Framework.BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR), CompressorResults)
        If mobjProposedEquip IsNot Nothing Then mobjProposedEquip.CompressorResults = CType(mobjModelProposed.Room.CalculateEquipment(mobjProposedEquip.Name, GalviNor.Integration.Framework.BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR), CompressorResults)

        ' The result lines are rebuilt only after both recalculations, each from one
        ' enumCompressor result identifier and this form's Name, and the built line is assigned to
        ' the display control's Node.
        Me.LineAirDelivery.Node = mobjCompressionController.ResultsBuilder.BuildLine(enumCompressor.Result_AirDeliveryCFM, Me.Name)
        Me.LineFullLoadAirDelivery.Node = mobjCompressionController.ResultsBuilder.BuildLine(enumCompressor.Result_FullLoadAirDeliveryCFM, Me.Name)
        Me.LineDischargeTemperature.Node = mobjCompressionController.ResultsBuilder.BuildLine(enumCompressor.Result_DischargeTemperature, Me.Name)
        Me.LinePowerUsage.Node = mobjCompressionController.ResultsBuilder.BuildLine(enumCompressor.Result_PowerUsage, Me.Name)
        Me.LineEnergyAvailableInOil.Node = mobjCompressionController.ResultsBuilder.BuildLine(enumCompressor.Result_EnergyAvailableInOil, Me.Name)
        Me.LineEnergyAvailableInAir.Node = mobjCompressionController.ResultsBuilder.BuildLine(enumCompressor.Result_EnergyAvailableInAir, Me.Name)
        Me.LineCoolingWaterAirFlowRate.Node = mobjCompressionController.ResultsBuilder.BuildLine(enumCompressor.Result_CoolingWaterAirFlowRate, Me.Name)
        Me.LineElectricityCost.Node = mobjCompressionController.ResultsBuilder.BuildLine(enumCompressor.Result_ElectricityCost, Me.Name)
        Me.LineElectricityCO2Emissions.Node = mobjCompressionController.ResultsBuilder.BuildLine(enumCompressor.Result_ElectricityCO2Emissions, Me.Name)
        Me.LineOilFlowRate.Node = mobjCompressionController.ResultsBuilder.BuildLine(enumCompressor.Result_OilFlowRate, Me.Name)
        Me.LineSpecificPowerUsage.Node = mobjCompressionController.ResultsBuilder.BuildLine(enumCompressor.Result_SpecificPowerUsage, Me.Name)
        ' Reached only when no exception escaped the calculations and line builds, so a failure
        ' leaves the flag set and the results still marked stale.
        mboolMustBeRefresh = False
    End Sub

#End Region

End Class
End Namespace
