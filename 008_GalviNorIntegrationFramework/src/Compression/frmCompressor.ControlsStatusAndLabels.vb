' Keeps the compressor form's input controls in step with the base and proposed equipment objects,
' and fills every caption with localized text. UpdateControlsStatus reads mobjBaseEquip and
' mobjProposedEquip, either of which may be Nothing. From them it sets the visibility, read-only
' and enabled state of textboxes, panels and the cbProposedBasedOnBaseCase checkbox. The checked
' state of that checkbox decides how the proposed section is laid out. The base section runs
' before the proposed one, because proposed capacity can copy tbBaseCompressorCapacity.ReadOnly.
' UpdateFormLabels only assigns resource strings and touches no equipment state.
Imports GalviNor.Integration.Framework.frmDiagramViewerComp
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util

Namespace Compression
Partial Public Class frmCompressor

    Inherits GalviNor.Integration.Framework.BaseFramework.View.AEquipmentForm


    Implements ICompressionForm

    ''' <summary>
    ''' Recomputes all control states from the current equipment objects, so it can be called after
    ''' either case is created, removed or edited.
    ''' </summary>
    Public Overrides Sub UpdateControlsStatus()
        ' Without a base case the based-on-base-case option cannot apply, so it is cleared and
        ' disabled, but only when a proposed case exists.
        If mobjBaseEquip Is Nothing Then
            'base case not visible --> unclick the checkbox 
            If Not mobjProposedEquip Is Nothing Then
                'Disable checkbox of the proposed case
                If cbProposedBasedOnBaseCase.Checked Then 'check if the checkbox is not unchecked
                    ' Written only when currently checked, so the property is assigned only when
                    ' its value actually changes.
                    cbProposedBasedOnBaseCase.Checked = False
                End If
                cbProposedBasedOnBaseCase.Enabled = False
                Me.Label3.Enabled = False
            End If
        Else
            'Enbale the proposed case  checkbox if the base case is visible
            cbProposedBasedOnBaseCase.Enabled = True
            ' Label3 carries the checkbox caption (see UpdateFormLabels), so it is enabled and
            ' disabled together with the checkbox.
            Me.Label3.Enabled = True
        End If
        ''''''Enable/Disable base case parameters For compressor
        If Not mobjBaseEquip Is Nothing Then
            ' Each base textbox is shown exactly when the base equipment reports the matching
            ' enumCompressor field as visible.
            tbBasePressureDropInIntercooler.Visible = mobjBaseEquip.IsFieldVisible(enumCompressor.PressureDropInIntercooler)
            tbBaseTemperatureAfterIntercoolers.Visible = mobjBaseEquip.IsFieldVisible(enumCompressor.TemperatureAfterIntercoolers)
            tbBaseOilReturnTemperature.Visible = mobjBaseEquip.IsFieldVisible(enumCompressor.OilReturnTemperature)
            tbBaseCompressorDischargeTemperature.Visible = mobjBaseEquip.IsFieldVisible(enumCompressor.CompressorDischargeTemperature)
            tbBaseBlowoffLoadPercentage.Visible = mobjBaseEquip.IsFieldVisible(enumCompressor.BlowoffLoadPercentage)
            'Base Fields ReadOnly
            tbBaseMotorSize.Visible = mobjBaseEquip.IsFieldVisible(enumCompressor.MotorSize)
            ' Air makes molecular weight, specific heat ratio and compressibility read-only, while
            ' OtherGas makes them editable; any other GasType value leaves them as the previous
            ' call set them.
            Select Case mobjBaseEquip.GasType
                Case EnumGasType.Air
                    tbBaseMolecularWeight.ReadOnly = True
                    tbBaseSpecificHeatRatio.ReadOnly = True
                    tbBaseCompressibilityFactor.ReadOnly = True
                Case EnumGasType.OtherGas
                    tbBaseMolecularWeight.ReadOnly = False
                    tbBaseSpecificHeatRatio.ReadOnly = False
                    tbBaseCompressibilityFactor.ReadOnly = False
            End Select

            ' Capacity is typed in only for the capacity-based method; with the motor-size
            ' estimate it is read-only, and any other method leaves it unchanged.
            Select Case mobjBaseEquip.CalculationMethod
                Case CalculationMethod.BasedOnCompressorCapacity
                    tbBaseCompressorCapacity.ReadOnly = False
                Case CalculationMethod.EstimationBasedOnMotorSize
                    tbBaseCompressorCapacity.ReadOnly = True
            End Select

        End If
        ''''''Proposed case 
        If Not mobjProposedEquip Is Nothing Then
            ' Same per-field visibility rule as the base section, applied with the proposed
            ' equipment's own flags.
            tbProposedPressureDropInIntercooler.Visible = mobjProposedEquip.IsFieldVisible(enumCompressor.PressureDropInIntercooler)
            tbProposedTemperatureAfterIntercoolers.Visible = mobjProposedEquip.IsFieldVisible(enumCompressor.TemperatureAfterIntercoolers)
            tbProposedOilReturnTemperature.Visible = mobjProposedEquip.IsFieldVisible(enumCompressor.OilReturnTemperature)
            tbProposedCompressorDischargeTemperature.Visible = mobjProposedEquip.IsFieldVisible(enumCompressor.CompressorDischargeTemperature)
            tbProposedBlowoffLoadPercentage.Visible = mobjProposedEquip.IsFieldVisible(enumCompressor.BlowoffLoadPercentage)
            'Proposed Fields ReadOnly
            tbProposedMotorSize.Visible = mobjProposedEquip.IsFieldVisible(enumCompressor.MotorSize)
            tbProposedAverageAirLeakPerc.Visible = mobjProposedEquip.IsFieldVisible(enumCompressor.AverageAirGasLeakPerc)
            tbProposedRegulatedGasUsageReduction.Visible = mobjProposedEquip.IsFieldVisible(enumCompressor.RegulatedGasUsageReduction)
            tbProposedUnregulatedGasUsageReduction.Visible = mobjProposedEquip.IsFieldVisible(enumCompressor.UnregulatedGasUsageReduction)
            tbProposedAirLeakReduction.Visible = mobjProposedEquip.IsFieldVisible(enumCompressor.AirGasLeakReduction)
            cboProposedCalculationMethod.Visible = mobjProposedEquip.IsFieldVisible(enumCompressor.CalculationMethod)
            tbProposedMolecularWeight.Visible = mobjProposedEquip.IsFieldVisible(enumCompressor.MolecularWeight)
            tbProposedSpecificHeatRatio.Visible = mobjProposedEquip.IsFieldVisible(enumCompressor.SpecificHeatRatio)
            tbProposedCompressibilityFactor.Visible = mobjProposedEquip.IsFieldVisible(enumCompressor.CompressibilityFactor)
            ' Both radio buttons follow the single GasType flag, so they are always shown or
            ' hidden together.
            rbProposedAir.Visible = mobjProposedEquip.IsFieldVisible(enumCompressor.GasType)
            rbProposedOtherGas.Visible = mobjProposedEquip.IsFieldVisible(enumCompressor.GasType)
            ' The panels holding the reduction and usage inputs follow the same flags, so hiding a
            ' field also hides its surrounding panel.
            PanelRegulatedGasUsageReduction.Visible = mobjProposedEquip.IsFieldVisible(enumCompressor.RegulatedGasUsageReduction)
            panelUnregulatedGasUsageReduction.Visible = mobjProposedEquip.IsFieldVisible(enumCompressor.UnregulatedGasUsageReduction)
            PanelAirLeakReduction.Visible = mobjProposedEquip.IsFieldVisible(enumCompressor.AirGasLeakReduction)
            panelUnregulatedGasUsage.Visible = mobjProposedEquip.IsFieldVisible(enumCompressor.UnregulatedGasUsage)
            ' When the proposed case is based on the base case, the second average-load box
            ' replaces the first, the method is forced to capacity-based, gas type is locked and
            ' unregulated usage is enabled; unchecking reverses each of these.
            If cbProposedBasedOnBaseCase.Checked Then
                tbProposedAverageLoad.Visible = False
                tbProposedAverageLoad2.Visible = True
                ' Selection is made by item text, so the combo must hold the exact string that
                ' CalculationMethodToString returns for this method.
                cboProposedCalculationMethod.SelectedItem = CalculationMethodToString(CalculationMethod.BasedOnCompressorCapacity)
                UtilModule.EnabledControl(panelProposedGasType, False, True)
                UtilModule.EnabledControl(panelUnregulatedGasUsage, True, True)
            Else
                tbProposedAverageLoad.Visible = True
                tbProposedAverageLoad2.Visible = False
                UtilModule.EnabledControl(panelProposedGasType, True, True)
                UtilModule.EnabledControl(panelUnregulatedGasUsage, False, True)
            End If
            ' Gas-property read-only state is refreshed only for an independent proposed case;
            ' when it is based on the base case, these boxes keep their previous state.
            If Not mobjProposedEquip.IsCalculBasedOnBaseCase Then
                Select Case mobjProposedEquip.GasType
                    Case EnumGasType.Air
                        tbProposedMolecularWeight.ReadOnly = True
                        tbProposedSpecificHeatRatio.ReadOnly = True
                        tbProposedCompressibilityFactor.ReadOnly = True
                    Case EnumGasType.OtherGas
                        tbProposedMolecularWeight.ReadOnly = False
                        tbProposedSpecificHeatRatio.ReadOnly = False
                        tbProposedCompressibilityFactor.ReadOnly = False
                End Select
            End If
            ' Tests the equipment's IsCalculBasedOnBaseCase, not the checkbox. When true, capacity
            ' mirrors the base box's read-only state, which the base section above has just set if
            ' a base case exists.
            If mobjProposedEquip.IsCalculBasedOnBaseCase Then
                tbProposedCompressorCapacity.ReadOnly = tbBaseCompressorCapacity.ReadOnly
            Else
                Select Case mobjProposedEquip.CalculationMethod
                    Case CalculationMethod.BasedOnCompressorCapacity
                        tbProposedCompressorCapacity.ReadOnly = False
                    Case CalculationMethod.EstimationBasedOnMotorSize
                        tbProposedCompressorCapacity.ReadOnly = True
                End Select
            End If
            ' Same checkbox rule as at the top of the method, applied again after the proposed
            ' controls are set, so it covers the case where both equipment objects exist.
            If mobjBaseEquip Is Nothing Then
                If cbProposedBasedOnBaseCase.Checked Then
                    cbProposedBasedOnBaseCase.Checked = False
                End If
                cbProposedBasedOnBaseCase.Enabled = False
                Me.Label3.Enabled = False
            Else
                cbProposedBasedOnBaseCase.Enabled = True
                Me.Label3.Enabled = True
            End If

        End If
        ''''''Option 
        If Not mobjBaseEquip Is Nothing And Not mobjProposedEquip Is Nothing Then
            ' A panel is shown if either case needs the field. For example, if the base case hides
            ' PressureDropInIntercooler and the proposed case shows it, the panel is visible but
            ' tbBasePressureDropInIntercooler inside it stays hidden.
            Me.PanelPressureDropInIntercoolers.Visible =
            (mobjBaseEquip.IsFieldVisible(enumCompressor.PressureDropInIntercooler) Or
            (mobjProposedEquip.IsFieldVisible(enumCompressor.PressureDropInIntercooler)))

            Me.PanelTemperatureAfterIntercoolers.Visible =
            (mobjBaseEquip.IsFieldVisible(enumCompressor.TemperatureAfterIntercoolers) Or
            (mobjProposedEquip.IsFieldVisible(enumCompressor.TemperatureAfterIntercoolers)))

            Me.PanelOilReturnTemperature.Visible =
            (mobjBaseEquip.IsFieldVisible(enumCompressor.OilReturnTemperature) Or
            (mobjProposedEquip.IsFieldVisible(enumCompressor.OilReturnTemperature)))

            Me.PanelCompressorDischargeTemperature.Visible =
            (mobjBaseEquip.IsFieldVisible(enumCompressor.CompressorDischargeTemperature) Or
            (mobjProposedEquip.IsFieldVisible(enumCompressor.CompressorDischargeTemperature)))

            Me.PanelBlowoffLoadPercentage.Visible =
            (mobjBaseEquip.IsFieldVisible(enumCompressor.BlowoffLoadPercentage) Or
            (mobjProposedEquip.IsFieldVisible(enumCompressor.BlowoffLoadPercentage)))

            Me.PanelMotorSize.Visible =
            (mobjBaseEquip.IsFieldVisible(enumCompressor.MotorSize) Or
            (mobjProposedEquip.IsFieldVisible(enumCompressor.MotorSize)))

        End If
    End Sub


    ''' <summary>
    ''' Assigns every caption and panel header from ResourcesUtil string ids. It depends on no
    ''' equipment state, so it can run before or after UpdateControlsStatus.
    ''' </summary>
    Public Overrides Sub UpdateFormLabels()


        ' Most collapsible panels share the same column headers: unit, base case and proposed
        ' case.
        UcCollapsiblePanel4.HeaderTitle = ResourcesUtil.GetString(STR_GENERAL_DESCRIPTION)
        UcCollapsiblePanel4.HeaderCol1 = ResourcesUtil.GetString(STR_UNIT)
        UcCollapsiblePanel4.HeaderCol2 = ResourcesUtil.GetString(STR_BASE_CASE)
        UcCollapsiblePanel4.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED_CASE)

        ' This text is the caption of cbProposedBasedOnBaseCase, whose enabled state
        ' UpdateControlsStatus mirrors on Label3.
        Label3.Text = ResourcesUtil.GetString(STR_PROPOSED_CASE_FOR_SAME_COMPRESSED_AIR_SYSTEM_WITH_DIFFERENT_OPERATING_CONDITIONS)
        lbProposedUnregulatedGasUsage.Text = ResourcesUtil.GetString(STR_UNREGULATED_AIR_GAS_USAGE)

        Label8.Text = ResourcesUtil.GetString(STR_COMPRESSOR_TYPE)
        Label9.Text = ResourcesUtil.GetString(STR_NUMBER_OF_STAGES)
        ' The base and proposed gas-type radio buttons use the same two strings, because each case
        ' has its own pair.
        rbBaseAir.Text = ResourcesUtil.GetString(STR_AIR)
        rbBaseOtherGas.Text = ResourcesUtil.GetString(STR_OTHER_GAS)

        rbProposedAir.Text = ResourcesUtil.GetString(STR_AIR)
        rbProposedOtherGas.Text = ResourcesUtil.GetString(STR_OTHER_GAS)

        Label16.Text = ResourcesUtil.GetString(STR_MOLECULAR_WEIGHT)
        Label132.Text = ResourcesUtil.GetString(STR_SPECIFIC_HEAT_RATIO)
        Label40.Text = ResourcesUtil.GetString(STR_COMPRESSIBILITY_FACTOR)

        Label6.Text = ResourcesUtil.GetString(STR_CALCULATION_METHOD_BASED_ON)
        Label17.Text = ResourcesUtil.GetString(STR_COMPRESSOR_CAPACITY)
        ' Looked up by a numeric resource id rather than a named constant, unlike the neighbouring
        ' labels.
        Label10.Text = ResourcesUtil.GetString(2205)
        Label12.Text = ResourcesUtil.GetString(STR_MOTOR_EFFICIENCY)
        Label15.Text = ResourcesUtil.GetString(STR_MODULATION_STRATEGY)
        Label64.Text = ResourcesUtil.GetString(STR_BLOWOFF_LOAD_PERCENTAGE)
        Label28.Text = ResourcesUtil.GetString(STR_FULL_LOAD_POLYTROPIC_EFFICIENCY)
        Label137.Text = ResourcesUtil.GetString(STR_ADIABATIC_EFFICIENCY)
        Label125.Text = ResourcesUtil.GetString(STR_OPERATING_HOURS)
        Label13.Text = ResourcesUtil.GetString(STR_GAS_TYPE)

        UcCollapsiblePanel3.HeaderTitle = ResourcesUtil.GetString(STR_OPERATING_CONDITIONS)
        UcCollapsiblePanel3.HeaderCol1 = ResourcesUtil.GetString(STR_UNIT)
        UcCollapsiblePanel3.HeaderCol2 = ResourcesUtil.GetString(STR_BASE_CASE)
        UcCollapsiblePanel3.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED_CASE)

        Label1.Text = ResourcesUtil.GetString(STR_AVERAGE_LOAD)
        Label71.Text = ResourcesUtil.GetString(STR_PERCENTAGE_TIME_STOP)
        Label23.Text = ResourcesUtil.GetString(STR_AIR_GAS_INLET_PRESSURE)
        ' These two base labels are named by field, unlike the numbered labels around them.
        lbBaseCompressorDischargePressure.Text = ResourcesUtil.GetString(STR_COMPRESSOR_DISCHARGE_PRESSURE)
        lbBaseAmbiantAirTemperature.Text = ResourcesUtil.GetString(STR_AIR_GAS_INLET_TEMP)

        Label52.Text = ResourcesUtil.GetString(STR_COMPRESSOR_DISCHARGE_TEMP)
        Label4.Text = ResourcesUtil.GetString(STR_AVERAGE_GAS_LEAK_PERC)
        Label2.Text = ResourcesUtil.GetString(STR_AVERAGE_GAS_LEAK_FLOW)
        Label5.Text = ResourcesUtil.GetString(STR_AVERAGE_AIR_GAS_INTAKE)
        Label11.Text = ResourcesUtil.GetString(STR_REGULATED_AIR_GAS_USAGE_REDUCTION)
        Label14.Text = ResourcesUtil.GetString(STR_UNREGULATED_GAS_USAGE_REDUCTION)
        Label7.Text = ResourcesUtil.GetString(STR_AIR_GAS_LEAK_REDUCTION)
        PanelOptions.HeaderTitle = ResourcesUtil.GetString(STR_OPTIONS)
        PanelOptions.HeaderCol1 = ResourcesUtil.GetString(STR_UNIT)
        PanelOptions.HeaderCol2 = ResourcesUtil.GetString(STR_BASE_CASE)
        PanelOptions.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED_CASE)
        Label26.Text = ResourcesUtil.GetString(STR_PRESSURE_DROP_IN_INTERCOOLERS)
        Label114.Text = ResourcesUtil.GetString(STR_PRESSORE_DROP_IN_INLET_FILTER)
        Label50.Text = ResourcesUtil.GetString(STR_MECHANICAL_LOSSES)
        Label54.Text = ResourcesUtil.GetString(STR_OIL_RETURN_TEMP)

        ' No HeaderCol1 is assigned for the cooling panel, so its first column header keeps
        ' whatever text it already has.
        UcCollapsiblePanel5.HeaderTitle = ResourcesUtil.GetString(STR_COMPRESSOR_COOLING)
        UcCollapsiblePanel5.HeaderCol2 = ResourcesUtil.GetString(STR_BASE_CASE)
        UcCollapsiblePanel5.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED_CASE)
        Label44.Text = ResourcesUtil.GetString(STR_COMPRESSED_AIR_TEMP_AFTER_INTERCOOLERS_UPPER)
        Label133.Text = ResourcesUtil.GetString(STR_COMPRESSED_AIR_TEMP_AFTER_AFTERCOOLERS_UPPER)

        ' The results panel has a fourth column for the difference and uses the shorter base and
        ' proposed strings in its headers.
        PanelResults.HeaderTitle = ResourcesUtil.GetString(STR_RESULTS)
        PanelResults.HeaderCol1 = ResourcesUtil.GetString(STR_UNIT)
        PanelResults.HeaderCol2 = ResourcesUtil.GetString(STR_BASE)
        PanelResults.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED)
        PanelResults.HeaderCol4 = ResourcesUtil.GetString(STR_DIFFERENCE)

    End Sub

End Class
End Namespace
