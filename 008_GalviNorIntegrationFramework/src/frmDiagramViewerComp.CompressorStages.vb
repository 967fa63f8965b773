' Fills and toggles the compressor input controls of the diagram viewer form, using either the
' base or the proposed equipment. RefreshBaseModulationStrategy rebuilds the modulation strategy
' choices from the selected compressor type. RefreshCompressorStage turns the stage results
' dictionary into a list of cooler stages and picks one. It then finds that stage's control on the
' compressor form by its numeric name and fills the cooling type and cooling system combos from
' it. While these routines change controls they set mboolIsDisplayingInBase to True, and they set
' it back to False when they finish.
Option Strict Off
Option Explicit On
Imports GalviNor.Integration.Framework.BaseFramework.CurveFitUtil
Imports GalviNor.Integration.Framework.BaseFramework.ExtensionMethod
Imports GalviNor.Integration.Framework.BaseFramework.Computation
Imports System.Math
Imports GalviNor.Util.UtilModule
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Compression
Imports GalviNor.Integration.Framework.Main
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Integration.LanguageResources

Partial Public Class frmDiagramViewerComp
    Inherits System.Windows.Forms.Form
    Implements IForm, IMultiLangualForm


#Region "Compression variable declaration"

#End Region

#Region "Controls"
#End Region

#Region "Refresh Fuction Compressor"
    ''' <summary>
    ''' Each recognised compressor type clears the combo and refills it with its allowed strategies
    ''' in a fixed order. The stage maximum is set to 12 in every case. There is no Case Else, so
    ''' for a type outside these four the existing items and the current Maximum are left as they
    ''' were.
    ''' </summary>
    Private Sub RefreshBaseModulationStrategy()
        Select Case Parser.ParseCompressorType(cboBaseCompressorType.Text)
            Case Parser.CompressorType.Reciprocating
                cboBaseModulationStrategy.Items.Clear()
                cboBaseModulationStrategy.Items.Add(Parser.ModulationStrategyToString(Parser.ModulationStrategy.LoadUnload))
                cboBaseModulationStrategy.Items.Add(Parser.ModulationStrategyToString(Parser.ModulationStrategy.OnOff))
                cboBaseModulationStrategy.Items.Add(Parser.ModulationStrategyToString(Parser.ModulationStrategy.MultipleUnload))

                cboBaseNbStages.Maximum = 12
            Case Parser.CompressorType.ScrewOilFree
                'the IIV_HighUnload is not here user should use IIV_Lowunload
                cboBaseModulationStrategy.Items.Clear()
                cboBaseModulationStrategy.Items.Add(Parser.ModulationStrategyToString(Parser.ModulationStrategy.InletVane_LowUnload))
                cboBaseModulationStrategy.Items.Add(Parser.ModulationStrategyToString(Parser.ModulationStrategy.LoadUnload))
                cboBaseModulationStrategy.Items.Add(Parser.ModulationStrategyToString(Parser.ModulationStrategy.VariableSpeed))
                cboBaseNbStages.Maximum = 12
            Case Parser.CompressorType.ScrewOilInjected
                'the IIV_HighUnload is not here user should use IIV_Lowunload
                cboBaseModulationStrategy.Items.Clear()
                cboBaseModulationStrategy.Items.Add(Parser.ModulationStrategyToString(Parser.ModulationStrategy.InletVane))
                cboBaseModulationStrategy.Items.Add(Parser.ModulationStrategyToString(Parser.ModulationStrategy.InletVane_LowUnload))
                cboBaseModulationStrategy.Items.Add(Parser.ModulationStrategyToString(Parser.ModulationStrategy.LoadUnload))
                cboBaseModulationStrategy.Items.Add(Parser.ModulationStrategyToString(Parser.ModulationStrategy.TurnValveVariableDisplacement))
                cboBaseModulationStrategy.Items.Add(Parser.ModulationStrategyToString(Parser.ModulationStrategy.TurnValve_LowUnload))
                cboBaseModulationStrategy.Items.Add(Parser.ModulationStrategyToString(Parser.ModulationStrategy.VariableSpeed))
                cboBaseNbStages.Maximum = 12
            Case Parser.CompressorType.Centrifugal
                cboBaseModulationStrategy.Items.Clear()
                ' Blowoff is offered only when base equipment is loaded and its gas type is not
                ' OtherGas. With no base equipment the list starts at InletVane_LowUnload.
                If mobjBaseEquip IsNot Nothing AndAlso mobjBaseEquip.GasType <> Parser.EnumGasType.OtherGas Then
                    cboBaseModulationStrategy.Items.Add(Parser.ModulationStrategyToString(Parser.ModulationStrategy.InletVane_Blowoff))
                End If
                cboBaseModulationStrategy.Items.Add(Parser.ModulationStrategyToString(Parser.ModulationStrategy.InletVane_LowUnload))
                cboBaseModulationStrategy.Items.Add(Parser.ModulationStrategyToString(Parser.ModulationStrategy.VariableSpeed))

                cboBaseNbStages.Maximum = 12
        End Select
        ' The width is recalculated after the items are final, and this runs even when no case
        ' matched.
        AdjustDropDownWidth(cboBaseModulationStrategy)
    End Sub

    ''' <summary>
    ''' Rebuilds the cooler stage display from the base results when showBase is set, or from the
    ''' proposed results otherwise. If the chosen equipment object is Nothing, only the two internal
    ''' lists are cleared. Any exception, including a failed lookup below, goes to ExceptionAppend.
    ''' </summary>
    Private Sub RefreshCompressorStage()
        Try
            mboolIsDisplayingInBase = True
            Dim selectedStage As ucCompressorStage = Nothing
            Dim IsEmptyStageList As Boolean = True
            Dim IsBaseCase As Boolean = False

            ' Both lists are rebuilt from scratch on every call, so their positions match the
            ' combo entries added in the loop below.
            compressorStageList.Clear()
            compressorCleList.Clear()

            If showBase And mobjBaseEquip IsNot Nothing Then


                cboCoolerStage.Items.Clear()
                Dim stage As Integer


                ' Keys run from -2 up to the dictionary Count: -2 is the oil cooler, -1 the
                ' aftercooler, and the others are intercooler numbers. For example, keys -1, 1 and
                ' 2 (Count 3) give the loop range -2..3 and the entries AfterCooler, InterCooler1,
                ' InterCooler2. A key larger than Count is not visited.
                For stage = -2 To mobjBaseEquip.CompressorResults.CompressorStage.Count
                    If mobjBaseEquip.CompressorResults.CompressorStage.ContainsKey(stage) Then
                        If mobjBaseEquip.CompressorResults.CompressorStage(stage) IsNot Nothing Then
                            compressorStageList.Add(mobjBaseEquip.CompressorResults.CompressorStage(stage))
                            compressorCleList.Add(stage)

                            ' A cooler entry is listed only for a key whose stage is not Nothing,
                            ' as the stage and key lists are. The selected combo index is then used
                            ' as an index into compressorCleList, so both must line up entry for
                            ' entry.
                            If stage = -2 Then
                                cboCoolerStage.Items.Add("OilCooler")
                            ElseIf stage = -1 Then
                                cboCoolerStage.Items.Add("AfterCooler")
                            Else
                                cboCoolerStage.Items.Add("InterCooler" & stage)
                            End If
                        End If


                    End If

                Next
                ' The previous selection index is kept when it still fits, otherwise it is clamped
                ' to the last entry. For example, selectedCooler 4 with 3 entries selects index 2.
                ' With no entries the index becomes -1, the compressorCleList lookup then raises,
                ' and the Catch handles it.
                If selectedCooler < cboCoolerStage.Items.Count Then
                    cboCoolerStage.SelectedIndex = selectedCooler
                Else
                    cboCoolerStage.SelectedIndex = cboCoolerStage.Items.Count - 1
                End If


                '//objCompRes At a time, only one stage is displayed.

                mintStageIndex = compressorCleList(cboCoolerStage.SelectedIndex)


                ' The matching stage control is looked up on mobjFormCompressor by converting each
                ' control's Name with CDbl and comparing it to the stage key. A non-numeric name
                ' makes CDbl throw. If nothing matches, tmpControl stays Nothing and the first
                ' member access on it raises.
                Dim tmpControl As ucCompressorStage = Nothing


                ' The container searched depends on the key: -2 uses the oil cooler panel, -1 the
                ' aftercooler panel, and any other key the intercooler flow panel. The loops do
                ' not exit early, so the last control with a matching name wins.
                Select Case mintStageIndex
                    Case -2
                        For Each ctl As Control In mobjFormCompressor.panelOilCooler.Controls
                            If CDbl(ctl.Name) = mintStageIndex Then
                                ' With Option Strict Off this is an implicit cast from Control. A
                                ' matching control of another type raises InvalidCastException
                                ' here.
                                tmpControl = ctl
                            End If
                        Next
                    Case -1
                        For Each ctl As Control In mobjFormCompressor.panelAftercooler.Controls
                            If CDbl(ctl.Name) = mintStageIndex Then
                                tmpControl = ctl
                            End If
                        Next
                    Case Else
                        For Each ctl As Control In mobjFormCompressor.flpIntercoolers.Controls
                            If CDbl(ctl.Name) = mintStageIndex Then
                                tmpControl = ctl
                            End If
                        Next
                End Select

                'we dont want the none cooler to be available except for the aftercooler
                cboBaseCoolingType.Items.Clear()
                ' The None cooling type is listed only for the aftercooler key -1. For intercooler
                ' 2, for example, the combo holds just Air and Water.
                If mintStageIndex.Equals(-1) Then
                    cboBaseCoolingType.Items.Add(Parser.CompressorCoolingToString(Parser.enumCoolingType.None))
                End If

                cboBaseCoolingType.Items.Add(Parser.CompressorCoolingToString(Parser.enumCoolingType.Air))
                cboBaseCoolingType.Items.Add(Parser.CompressorCoolingToString(Parser.enumCoolingType.Water))
                AdjustDropDownWidth(cboBaseCoolingType)
                ' The selection is matched by the display string that Parser produces for the base
                ' stage's cooling type.
                cboBaseCoolingType.SelectedItem = Parser.CompressorCoolingToString(tmpControl.mobjBaseStage.CoolingType)

                ' Cooling system names are generated for the stage's current cooling type. This
                ' branch passes False, while the proposed branch passes True.
                Dim CoolingSystem = mobjCompressionController.GenerateCompressorStage_CoolingSystemList(tmpControl.mobjBaseStage.CoolingType, False)
                cboBaseCoolingSystem.Items.Clear()
                ' The list always starts with the New and None captions, so generated system names
                ' begin at index 2.
                cboBaseCoolingSystem.Items.Add(ResourcesUtil.GetString(NEW_CAPTION, LanguageSelection.Active)) 'precision
                cboBaseCoolingSystem.Items.Add(ResourcesUtil.GetString(NONE_CAPTION, LanguageSelection.Active)) 'none
                For Each item As String In CoolingSystem
                    cboBaseCoolingSystem.Items.Add(item)
                Next
                AdjustDropDownWidth(cboBaseCoolingSystem)
                ' A stage with no cooling system name shows the None caption instead of an empty
                ' selection.
                If IsNullOrEmptyString(tmpControl.mobjBaseStage.CoolingSystemName) Then
                    cboBaseCoolingSystem.SelectedItem = ResourcesUtil.GetString(NONE_CAPTION, LanguageSelection.Active) 'none
                Else
                    cboBaseCoolingSystem.SelectedItem = tmpControl.mobjBaseStage.CoolingSystemName
                End If

            ElseIf Not showBase And mobjProposedEquip IsNot Nothing Then


                ' This branch follows the same steps as the base branch, but it reads
                ' mobjProposedStage and passes True to the list generator. It still fills the
                ' cboBase combos.
                cboCoolerStage.Items.Clear()

                Dim stage As Integer
                ' Key range and labels work as in the base branch: -2 OilCooler, -1 AfterCooler,
                ' other keys InterCooler plus the number, for keys up to Count.
                For stage = -2 To mobjProposedEquip.CompressorResults.CompressorStage.Count
                    If mobjProposedEquip.CompressorResults.CompressorStage.ContainsKey(stage) Then
                        If mobjProposedEquip.CompressorResults.CompressorStage(stage) IsNot Nothing Then
                            compressorStageList.Add(mobjProposedEquip.CompressorResults.CompressorStage(stage))
                            compressorCleList.Add(stage)
                            If stage = -2 Then
                                cboCoolerStage.Items.Add("OilCooler")
                            ElseIf stage = -1 Then
                                cboCoolerStage.Items.Add("AfterCooler")
                            Else
                                cboCoolerStage.Items.Add("InterCooler" & stage)
                            End If
                        End If


                    End If

                Next

                ' The same clamping applies: an out-of-range selectedCooler falls back to the last
                ' entry, and an empty list leads to an index of -1 and a raised lookup.
                If selectedCooler < cboCoolerStage.Items.Count Then
                    cboCoolerStage.SelectedIndex = selectedCooler
                Else
                    cboCoolerStage.SelectedIndex = cboCoolerStage.Items.Count - 1
                End If
                '//objCompRes At a time, only one stage is displayed.

                mintStageIndex = compressorCleList(cboCoolerStage.SelectedIndex)

                ' The control is found by numeric name within the panel chosen by the key, exactly
                ' as in the base branch.
                Dim tmpControl As ucCompressorStage = Nothing
                Select Case mintStageIndex
                    Case -2
                        For Each ctl As Control In mobjFormCompressor.panelOilCooler.Controls
                            If CDbl(ctl.Name) = mintStageIndex Then
                                tmpControl = ctl
                            End If
                        Next
                    Case -1
                        For Each ctl As Control In mobjFormCompressor.panelAftercooler.Controls
                            If CDbl(ctl.Name) = mintStageIndex Then
                                tmpControl = ctl
                            End If
                        Next
                    Case Else
                        For Each ctl As Control In mobjFormCompressor.flpIntercoolers.Controls
                            If CDbl(ctl.Name) = mintStageIndex Then
                                tmpControl = ctl
                            End If
                        Next
                End Select


                'we dont want the none cooler to be available except for the aftercooler
                cboBaseCoolingType.Items.Clear()
                ' Again only the aftercooler key -1 gets the None cooling type.
                If mintStageIndex.Equals(-1) Then
                    cboBaseCoolingType.Items.Add(Parser.CompressorCoolingToString(Parser.enumCoolingType.None))
                End If

                cboBaseCoolingType.Items.Add(Parser.CompressorCoolingToString(Parser.enumCoolingType.Air))
                cboBaseCoolingType.Items.Add(Parser.CompressorCoolingToString(Parser.enumCoolingType.Water))
                AdjustDropDownWidth(cboBaseCoolingType)
                ' The selection comes from the proposed stage's cooling type, not the base
                ' stage's.
                cboBaseCoolingType.SelectedItem = Parser.CompressorCoolingToString(tmpControl.mobjProposedStage.CoolingType)

                ' True is passed here for the proposed case, against False for the base case.
                Dim CoolingSystem = mobjCompressionController.GenerateCompressorStage_CoolingSystemList(tmpControl.mobjProposedStage.CoolingType, True)
                cboBaseCoolingSystem.Items.Clear()
                cboBaseCoolingSystem.Items.Add(ResourcesUtil.GetString(NEW_CAPTION, LanguageSelection.Active)) 'precision
                cboBaseCoolingSystem.Items.Add(ResourcesUtil.GetString(NONE_CAPTION, LanguageSelection.Active)) 'none
                For Each item As String In CoolingSystem
                    cboBaseCoolingSystem.Items.Add(item)
                Next
                AdjustDropDownWidth(cboBaseCoolingSystem)
                ' An empty proposed cooling system name selects the None caption.
                If IsNullOrEmptyString(tmpControl.mobjProposedStage.CoolingSystemName) Then
                    cboBaseCoolingSystem.SelectedItem = ResourcesUtil.GetString(NONE_CAPTION, LanguageSelection.Active) 'none
                Else
                    cboBaseCoolingSystem.SelectedItem = tmpControl.mobjProposedStage.CoolingSystemName
                End If
            End If


            ' The flag is lowered only on this normal path, after every combo has been refilled.
            mboolIsDisplayingInBase = False
        Catch ex As Exception
            ExceptionAppend(ex)
        End Try

    End Sub

#End Region

#Region "Compressor Actions"


    ''' <summary>
    ''' Sets the Enabled state of the compressor, gas, operating and pressure inputs and of the
    ''' proposed usage fields to the same value. mboolIsDisplayingInBase is True while the changes
    ''' are made.
    ''' </summary>
    Sub SetControlsEnableStatus(IsEnabled As Boolean)
        mboolIsDisplayingInBase = True
        cboBaseCompressorType.Enabled = IsEnabled
        cboBaseNbStages.Enabled = IsEnabled

        ' The gas type radios and the molecular weight and specific heat ratio boxes are switched
        ' together with the other base inputs.
        rbBaseAir.Enabled = IsEnabled
        rbBaseOtherGas.Enabled = IsEnabled
        tbBaseMolecularWeight.Enabled = IsEnabled
        tbBaseSpecificHeatRatio.Enabled = IsEnabled

        cboBaseCalculationMethod.Enabled = IsEnabled
        tbBaseCompressorCapacity.Enabled = IsEnabled
        tbBaseMotorSize.Enabled = IsEnabled
        tbBaseMotorEfficiency.Enabled = IsEnabled

        cboBaseModulationStrategy.Enabled = IsEnabled
        tbBasePolytropicEfficiency.Enabled = IsEnabled

        tbBaseOperatingHours.Enabled = IsEnabled
        tbBaseAmbiantAirTemperature.Enabled = IsEnabled
        tbBaseInitialPressure.Enabled = IsEnabled
        tbBaseDischargePressure.Enabled = IsEnabled
        tbBasePercentageTimeStop.Enabled = IsEnabled
        tbBaseCompressorDischargeTemperature.Enabled = IsEnabled
        tbBaseAverageLoad.Enabled = IsEnabled
        tbBaseAverageAirLeakPerc.Enabled = IsEnabled
        tbBasePressureDropInIntercooler.Enabled = IsEnabled
        tbBasePressureDropInletFilter.Enabled = IsEnabled
        tbBaseTemperatureAfterIntercoolers.Enabled = IsEnabled
        tbBaseTemperatureAfterAftercooler.Enabled = IsEnabled
        tbBaseMechanicalLosses.Enabled = IsEnabled
        tbBaseOilReturnTemperature.Enabled = IsEnabled
        tbBaseCompressibilityFactor.Enabled = IsEnabled


        ' The proposed reduction fields and the based-on-base-case checkbox follow the same
        ' IsEnabled value as the base inputs.
        tbProposedUnregulatedGasUsage.Enabled = IsEnabled
        tbProposedUnregulatedGasUsageReduction.Enabled = IsEnabled
        tbProposedRegulatedGasUsageReduction.Enabled = IsEnabled
        tbProposedAirLeakReduction.Enabled = IsEnabled
        cbProposedBasedOnBaseCase.Enabled = IsEnabled
        mboolIsDisplayingInBase = False

    End Sub


    ''' <summary>
    ''' Resetting the form simply runs RefreshForm.
    ''' </summary>
    Private Sub resetForm()
        RefreshForm()
    End Sub


#End Region

End Class
