' Configures the compressor editor's input form for either the base or the proposed compressor and
' keeps its controls, layout, captions and capacity text in step with that equipment.
' UpdateControlsStatus reads the field-visibility, gas-type and calculation-method settings of
' whichever equipment is being shown. It then sets enabled, visible and read-only states and moves
' panels to fixed pixel positions inside the collapsible panels. Both cases write to the same
' tbBase* controls, so one set of inputs serves whichever side is displayed. UpdateFormLabels
' fills every caption from the language resources, and UpdateCompressorCapacity writes the
' formatted capacity in the unit chosen in the capacity unit combo.
Imports GalviNor.Util
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.Compression
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.LanguageResources

Partial Public Class frmDiagramViewerComp
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Branches on showBase and on which equipment objects exist. When the side to show has no
    ''' equipment (for example showBase is True but mobjBaseEquip is Nothing), only the checkbox
    ''' rule and the Edit/Show button swap run, and panel layout stays as it was.
    ''' </summary>
    Public Sub UpdateControlsStatus()
        ' With no base equipment, the proposed case cannot be based on it. The checkbox is cleared
        ' before being disabled so it never remains checked while locked; with neither object
        ' present it is left enabled.
        If mobjBaseEquip Is Nothing Then
            If mobjProposedEquip IsNot Nothing Then
                If cbProposedBasedOnBaseCase.Checked Then cbProposedBasedOnBaseCase.Checked = False
                cbProposedBasedOnBaseCase.Enabled = False
            Else
                cbProposedBasedOnBaseCase.Enabled = True
            End If
        End If

        ' Compares against the localized "none" caption, so the comparison follows the current
        ' language. With no cooling system selected, the Edit button replaces the Show Cooling
        ' System button, and the reverse when one is selected.
        If cboBaseCoolingSystem.SelectedItem = ResourcesUtil.GetString(NONE_CAPTION) Then
            cmdBaseEdit.Visible = True
            cmdBaseShowCoolingSystem.Visible = False
        Else
            cmdBaseEdit.Visible = False
            cmdBaseShowCoolingSystem.Visible = True
        End If

        ' Base view: the reduction panel and the "based on base case" checkbox belong only to the
        ' proposed view, so they are hidden or disabled here, and all base inputs are editable.
        If showBase And mobjBaseEquip IsNot Nothing Then
            cbProposedBasedOnBaseCase.Enabled = False
            UcCollapsiblePanelReduction.Visible = False
            tbBaseAverageLoad.Enabled = True
            rbBaseAir.Enabled = True
            rbBaseOtherGas.Enabled = True
            tbBaseAverageAirLeakPerc.Enabled = True
            tbBaseMolecularWeight.Enabled = True
            tbBaseSpecificHeatRatio.Enabled = True
            tbBaseCompressibilityFactor.Enabled = True
            tbBasePressureDropInIntercooler.Visible = mobjBaseEquip.IsFieldVisible(enumCompressor.PressureDropInIntercooler)
            tbBaseTemperatureAfterIntercoolers.Visible = mobjBaseEquip.IsFieldVisible(enumCompressor.TemperatureAfterIntercoolers)
            PanelOilReturnTemperature.Visible = mobjBaseEquip.IsFieldVisible(enumCompressor.OilReturnTemperature)
            ' Rows inside the collapsible panels are 23 pixels apart. Showing the oil return
            ' temperature row pushes the stage, cooling type and cooling system rows down one slot
            ' (68→91, 91→114, 114→137) and grows the panel from 137 to 160.
            If PanelOilReturnTemperature.Visible Then
                UcCollapsiblePanelCoolingType.Height = 160
                PanelCoolerStage.Location = New Point(PanelCoolerStage.Location.X, 91)
                PanelCoolingType.Location = New Point(PanelCoolingType.Location.X, 114)
                PanelCoolingSystem.Location = New Point(PanelCoolingSystem.Location.X, 137)
            Else
                UcCollapsiblePanelCoolingType.Height = 137
                PanelCoolerStage.Location = New Point(PanelCoolerStage.Location.X, 68)
                PanelCoolingType.Location = New Point(PanelCoolingType.Location.X, 91)
                PanelCoolingSystem.Location = New Point(PanelCoolingSystem.Location.X, 114)
            End If
            PanelDischargeTemperature.Visible = mobjBaseEquip.IsFieldVisible(enumCompressor.CompressorDischargeTemperature)
            tbBaseCompressorDischargeTemperature.Visible = mobjBaseEquip.IsFieldVisible(enumCompressor.CompressorDischargeTemperature)
            ' Without the discharge temperature row, the intercooler pressure drop row moves up
            ' one slot from 68 to 45 and the output panel shrinks from 91 to 68.
            If Not PanelDischargeTemperature.Visible Then
                PanelPressureDropInIntercooler.Location = New Point(PanelPressureDropInIntercooler.Location.X, 45)
                UcCollapsiblePanelOutput.Height = 68
            Else
                PanelPressureDropInIntercooler.Location = New Point(PanelPressureDropInIntercooler.Location.X, 68)
                UcCollapsiblePanelOutput.Height = 91
            End If
            ' Motor size and compressor capacity are enabled as opposites: exactly one is
            ' editable, depending on whether the equipment reports the motor size field as
            ' visible.
            tbBaseMotorSize.Enabled = mobjBaseEquip.IsFieldVisible(enumCompressor.MotorSize)
            tbBaseCompressorCapacity.Enabled = Not mobjBaseEquip.IsFieldVisible(enumCompressor.MotorSize)
            ' Air hides the three gas-property rows and places inlet pressure, inlet temperature
            ' and filter pressure drop at 45, 68 and 91 in a panel 115 high. OtherGas shows those
            ' rows and shifts the three panels down three slots to 114, 137 and 160 in a panel 186
            ' high. Any other value leaves positions and heights unchanged.
            Select Case mobjBaseEquip.GasType
                Case EnumGasType.Air
                    PanelInitialPressure.Location = New Point(PanelInitialPressure.Location.X, 45)
                    PanelAmbiantAirTemperature.Location = New Point(PanelAmbiantAirTemperature.Location.X, 68)
                    PanelPressureDropInletFilter.Location = New Point(PanelPressureDropInletFilter.Location.X, 91)
                    PanelMolecularWeight.Visible = False
                    PanelSpecificHeatRatio.Visible = False
                    PanelCompressibilityFactor.Visible = False
                    UcCollapsiblePanelInput.Height = 115
                Case EnumGasType.OtherGas
                    PanelInitialPressure.Location = New Point(PanelInitialPressure.Location.X, 114)
                    PanelAmbiantAirTemperature.Location = New Point(PanelAmbiantAirTemperature.Location.X, 137)
                    PanelPressureDropInletFilter.Location = New Point(PanelPressureDropInletFilter.Location.X, 160)
                    PanelMolecularWeight.Visible = True
                    PanelSpecificHeatRatio.Visible = True
                    PanelCompressibilityFactor.Visible = True
                    UcCollapsiblePanelInput.Height = 186
            End Select
            ' A capacity-based method makes the capacity field editable and visible; motor-size
            ' estimation makes it read-only and hides its panel.
            Select Case mobjBaseEquip.CalculationMethod
                Case CalculationMethod.BasedOnCompressorCapacity
                    tbBaseCompressorCapacity.ReadOnly = False
                    PanelCompressorCapacity.Visible = True
                Case CalculationMethod.EstimationBasedOnMotorSize
                    tbBaseCompressorCapacity.ReadOnly = True
                    PanelCompressorCapacity.Visible = False
            End Select
        ElseIf Not showBase And mobjProposedEquip IsNot Nothing Then
            cbProposedBasedOnBaseCase.Enabled = True
            ' When the proposed case follows the base case, the reduction panel appears and the
            ' inputs shared with the base case are locked. The calculation method is also forced
            ' to capacity-based by selecting its parsed display string, which can raise the combo
            ' box's selection-changed event.
            If cbProposedBasedOnBaseCase.Checked Then
                UcCollapsiblePanelReduction.Visible = True
                tbBaseAverageLoad.Enabled = False
                cboBaseCalculationMethod.SelectedItem = Parser.CalculationMethodToString(CalculationMethod.BasedOnCompressorCapacity)
                rbBaseAir.Enabled = False
                rbBaseOtherGas.Enabled = False
                tbBaseAverageAirLeakPerc.Enabled = False
                tbBaseMolecularWeight.Enabled = False
                tbBaseSpecificHeatRatio.Enabled = False
                tbBaseCompressibilityFactor.Enabled = False
            Else
                UcCollapsiblePanelReduction.Visible = False
                tbBaseAverageLoad.Enabled = True
                ' The gas type inputs are re-enabled through EnabledControl on their panel instead
                ' of by setting the two radio buttons directly, as the base branch does.
                EnabledControl(PanelGazType, True, True)
                tbBaseAverageAirLeakPerc.Enabled = True
                tbBaseMolecularWeight.Enabled = True
                tbBaseSpecificHeatRatio.Enabled = True
                tbBaseCompressibilityFactor.Enabled = True
            End If
            ' This runs after the Checked test above, so on this call the reduction panel and
            ' locked inputs still reflect the checkbox state from before it is cleared here.
            If mobjBaseEquip Is Nothing Then
                If cbProposedBasedOnBaseCase.Checked Then cbProposedBasedOnBaseCase.Checked = False
                cbProposedBasedOnBaseCase.Enabled = False
            Else
                cbProposedBasedOnBaseCase.Enabled = True
            End If
            ' The rest of this branch repeats the base branch's layout rules with the same pixel
            ' values, but reads the settings from the proposed equipment.
            tbBasePressureDropInIntercooler.Visible = mobjProposedEquip.IsFieldVisible(enumCompressor.PressureDropInIntercooler)
            tbBaseTemperatureAfterIntercoolers.Visible = mobjProposedEquip.IsFieldVisible(enumCompressor.TemperatureAfterIntercoolers)
            PanelOilReturnTemperature.Visible = mobjProposedEquip.IsFieldVisible(enumCompressor.OilReturnTemperature)
            If PanelOilReturnTemperature.Visible Then
                UcCollapsiblePanelCoolingType.Height = 160
                PanelCoolerStage.Location = New Point(PanelCoolerStage.Location.X, 91)
                PanelCoolingType.Location = New Point(PanelCoolingType.Location.X, 114)
                PanelCoolingSystem.Location = New Point(PanelCoolingSystem.Location.X, 137)
            Else
                UcCollapsiblePanelCoolingType.Height = 137
                PanelCoolerStage.Location = New Point(PanelCoolerStage.Location.X, 68)
                PanelCoolingType.Location = New Point(PanelCoolingType.Location.X, 91)
                PanelCoolingSystem.Location = New Point(PanelCoolingSystem.Location.X, 114)
            End If
            PanelDischargeTemperature.Visible = mobjProposedEquip.IsFieldVisible(enumCompressor.CompressorDischargeTemperature)
            tbBaseCompressorDischargeTemperature.Visible = mobjProposedEquip.IsFieldVisible(enumCompressor.CompressorDischargeTemperature)
            If Not PanelDischargeTemperature.Visible Then
                PanelPressureDropInIntercooler.Location = New Point(PanelPressureDropInIntercooler.Location.X, 45)
                UcCollapsiblePanelOutput.Height = 68
            Else
                PanelPressureDropInIntercooler.Location = New Point(PanelPressureDropInIntercooler.Location.X, 68)
                UcCollapsiblePanelOutput.Height = 91
            End If
            tbBaseMotorSize.Enabled = mobjProposedEquip.IsFieldVisible(enumCompressor.MotorSize)
            tbBaseCompressorCapacity.Enabled = Not mobjProposedEquip.IsFieldVisible(enumCompressor.MotorSize)
            Select Case mobjProposedEquip.GasType
                Case EnumGasType.Air
                    PanelInitialPressure.Location = New Point(PanelInitialPressure.Location.X, 45)
                    PanelAmbiantAirTemperature.Location = New Point(PanelAmbiantAirTemperature.Location.X, 68)
                    PanelPressureDropInletFilter.Location = New Point(PanelPressureDropInletFilter.Location.X, 91)
                    PanelMolecularWeight.Visible = False
                    PanelSpecificHeatRatio.Visible = False
                    PanelCompressibilityFactor.Visible = False
                    UcCollapsiblePanelInput.Height = 115
                Case EnumGasType.OtherGas
                    PanelInitialPressure.Location = New Point(PanelInitialPressure.Location.X, 114)
                    PanelAmbiantAirTemperature.Location = New Point(PanelAmbiantAirTemperature.Location.X, 137)
                    PanelPressureDropInletFilter.Location = New Point(PanelPressureDropInletFilter.Location.X, 160)
                    PanelMolecularWeight.Visible = True
                    PanelSpecificHeatRatio.Visible = True
                    PanelCompressibilityFactor.Visible = True
                    UcCollapsiblePanelInput.Height = 186
            End Select
            Select Case mobjProposedEquip.CalculationMethod
                Case CalculationMethod.BasedOnCompressorCapacity
                    tbBaseCompressorCapacity.ReadOnly = False
                    PanelCompressorCapacity.Visible = True
                Case CalculationMethod.EstimationBasedOnMotorSize
                    tbBaseCompressorCapacity.ReadOnly = True
                    PanelCompressorCapacity.Visible = False
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Reassigns every caption and collapsible panel header from the resource strings, so the form
    ''' can be relabeled in place when the language changes. Only static texts are touched; control
    ''' states and values are left alone.
    ''' </summary>
    Public Sub UpdateFormLabels() Implements BaseFramework.View.IMultiLangualForm.UpdateFormLabels
        LabelProposedBasedOnBaseCase.Text = ResourcesUtil.GetString(STR_SAME_GAS_NETWORK)
        LabelUnregulatedGasUsage.Text = ResourcesUtil.GetString(STR_UNREGULATED_GAS_USAGE)
        LabelRegulatedGasUsageReduction.Text = ResourcesUtil.GetString(STR_REGULATED_GAS_REDUCTION)
        LabelUnregulatedGasUsageReduction.Text = ResourcesUtil.GetString(STR_UNREGULATED_GAS_REDUCTION)
        LabelAirLeakReduction.Text = ResourcesUtil.GetString(STR_LEAK_REDUCTION)
        LabelTemperatureAfterIntercoolers.Text = ResourcesUtil.GetString(STR_GAS_TEMP_INTERCOOLERS)
        LabelTemperatureAfterAftercooler.Text = ResourcesUtil.GetString(STR_GAS_TEMP_AFTERCOOLER)
        LabelOilReturnTemperature.Text = ResourcesUtil.GetString(STR_OIL_RETURN_TEMPERATURE)
        LabelCoolerStage.Text = ResourcesUtil.GetString(STR_STAGE)
        LabelCoolingType.Text = ResourcesUtil.GetString(STR_COOLING_TYPE)
        LabelCoolingSystem.Text = ResourcesUtil.GetString(STR_COOLING_SYST_NAME)
        cmdBaseEdit.Text = ResourcesUtil.GetString(STR_EDIT)
        LabelPressureDropInletFilter.Text = ResourcesUtil.GetString(STR_PRESSURE_DROP_FILTER)
        LabelAmbiantAirTemperature.Text = ResourcesUtil.GetString(STR_INLET_TEMP)
        LabelInitialPressure.Text = ResourcesUtil.GetString(STR_INLET_PRESSURE)
        LabelGazType.Text = ResourcesUtil.GetString(STR_GAS_TYPE)
        rbBaseAir.Text = ResourcesUtil.GetString(STR_AIR)
        rbBaseOtherGas.Text = ResourcesUtil.GetString(STR_OTHER_GAS)
        LabelMolecularWeight.Text = ResourcesUtil.GetString(STR_MOLECULAR_WEIGHT)
        LabelSpecificHeatRatio.Text = ResourcesUtil.GetString(STR_SPECIFIC_HEAT_RATIO)
        LabelCompressibilityFactor.Text = ResourcesUtil.GetString(STR_COMPRESSIBILITY_FACTOR)
        LabelCompressorType.Text = ResourcesUtil.GetString(STR_COMPRESSOR_TYPE)
        LabelNbStages.Text = ResourcesUtil.GetString(STR_NUMBER_OF_STAGES)
        LabelCalculationMethod.Text = ResourcesUtil.GetString(STR_CALCULATION_METHOD)
        LabelCompressorCapacity.Text = ResourcesUtil.GetString(STR_COMPRESSOR_CAPACITY)
        LabelMotorSize.Text = ResourcesUtil.GetString(STR_MOTOR_SIZE)
        LabelMotorEfficiency.Text = ResourcesUtil.GetString(STR_MOTOR_EFFICIENCY)
        LabelMechanicalLosses.Text = ResourcesUtil.GetString(STR_MECHANICAL_LOSSES)
        LabelModulationStrategy.Text = ResourcesUtil.GetString(STR_MODULATION_STRATEGY)
        LabelPolytropicEfficiency.Text = ResourcesUtil.GetString(STR_POLYTROPHIC_EFFICIENCY)
        LabelOperatingHours.Text = ResourcesUtil.GetString(STR_OPERATING_HOURS)
        LabelAverageLoad.Text = ResourcesUtil.GetString(STR_AVERAGE_LOAD)
        LabelPourcentageTimeStop.Text = ResourcesUtil.GetString(STR_POURCENT_TIME_STOP)
        LabelAirLeakPerc.Text = ResourcesUtil.GetString(STR_AVERAGE_LEAK)
        LabelPressureDropInIntercooler.Text = ResourcesUtil.GetString(STR_PRESSURE_DROP_INTERCOOLERS)
        lbBaseCompressorDischargePressure.Text = ResourcesUtil.GetString(STR_DISCHARGE_PRESSURE)
        LabelDischargeTemperature.Text = ResourcesUtil.GetString(STR_DISCHARGE_TEMP)
        UcCollapsiblePanelReduction.HeaderTitle = ResourcesUtil.GetString(STR_HEADER_REDUCTION)
        UcCollapsiblePanelCoolingType.HeaderTitle = ResourcesUtil.GetString(STR_HEADER_COOLING_TYPE)
        UcCollapsiblePanelInput.HeaderTitle = ResourcesUtil.GetString(STR_HEADER_COMPRESSOR_INLET)
        UcCollapsiblePanelGeneralDescription.HeaderTitle = ResourcesUtil.GetString(STR_HEADER_GENERAL_DESCRIPTION)
        UcCollapsiblePanelCondition.HeaderTitle = ResourcesUtil.GetString(STR_HEADER_OPERATING_CONDITIONS)
        UcCollapsiblePanelOutput.HeaderTitle = ResourcesUtil.GetString(STR_HEADER_COMPRESSOR_DISCHARGE)
    End Sub

    ''' <summary>
    ''' Shows the capacity of the base equipment, or the proposed one when IsProposed is True,
    ''' converted to the unit selected in UcCoolCompressorCapacity. It does nothing when that
    ''' equipment is Nothing.
    ''' </summary>
    Private Sub UpdateCompressorCapacity(ByVal IsProposed As Boolean)
        ' The initial 1 is always overwritten by the If below: KiloPerSecond gets 2 as the
        ' rounding argument, and every other unit gets 1.
        Dim rounded As Integer = 1
        If UcCoolCompressorCapacity.ComboBox1.SelectedItem.Equals(AbstractVolumeFlow.Unit.KiloPerSecond) Then
            rounded = 2
        Else
            rounded = 1
        End If

        If Not IsProposed Then
            If mobjBaseEquip Is Nothing Then Exit Sub
            ' Under motor-size estimation, the full-load capacity is shown instead of
            ' CompressorCapacity. In both cases Value is called with the combo's selected unit, so
            ' the text follows the displayed unit rather than a fixed one.
            If mobjBaseEquip.CalculationMethod = CalculationMethod.EstimationBasedOnMotorSize Then
                tbBaseCompressorCapacity.Text = UtilModule.FormatNumber(mobjBaseEquip.CompressorCapacityFullLoad.Value(UcCoolCompressorCapacity.ComboBox1.SelectedItem), rounded, Nothing)
            Else
                tbBaseCompressorCapacity.Text = UtilModule.FormatNumber(mobjBaseEquip.CompressorCapacity.Value(UcCoolCompressorCapacity.ComboBox1.SelectedItem), rounded, Nothing)
            End If
        Else
            ' Same rule as the base branch, applied to the proposed equipment and written to the
            ' same textbox.
            If mobjProposedEquip Is Nothing Then Exit Sub
            If mobjProposedEquip.CalculationMethod = CalculationMethod.EstimationBasedOnMotorSize Then
                tbBaseCompressorCapacity.Text = UtilModule.FormatNumber(mobjProposedEquip.CompressorCapacityFullLoad.Value(UcCoolCompressorCapacity.ComboBox1.SelectedItem), rounded, Nothing)
            Else
                tbBaseCompressorCapacity.Text = UtilModule.FormatNumber(mobjProposedEquip.CompressorCapacity.Value(UcCoolCompressorCapacity.ComboBox1.SelectedItem), rounded, Nothing)
            End If
        End If
    End Sub
End Class
