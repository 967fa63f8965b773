' Reacts to edits on the diagram viewer's compressor inputs and colours invalid input fields.
' SomethingChanged is the shared change handler. Depending on showBase, it writes the single set
' of tbBase/cbo controls into either the base or the proposed equipment, re-validates that
' equipment, hands it to mobjCompressionController and refreshes both this form and
' mobjFormCompressor. mboolIsDisplayingInBase blocks re-entry while the handler itself writes to
' controls. mboolSomethingChangingInBase and the
' SomethingChangedDiagram/SomethingChangedDiagramDone pair bracket each whole update.
' UpdateInvalidTextbox resets the listed textboxes to the valid colour, then marks those named by
' this form's validation items, and leaves the error stack in its original order.
Imports GalviNor.Integration.Framework.BaseFramework
#Region "changes"
Partial Public Class frmDiagramViewerComp
    Inherits System.Windows.Forms.Form
    Implements BaseFramework.View.IForm, BaseFramework.View.IMultiLangualForm
#Region "Attributes"
    'private attributes
#End Region

    ''' <summary>
    ''' Shared change handler for the input controls. TypeOf is already False for Nothing, so a
    ''' sender that is not a Control does nothing. Each branch also does nothing while
    ''' mboolIsDisplayingInBase is set or its equipment object is missing, so values the form writes
    ''' back into controls do not loop through here.
    ''' </summary>
    Public Sub SomethingChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf sender Is Control AndAlso sender IsNot Nothing Then
            If Me.showBase Then
                If Not mboolIsDisplayingInBase AndAlso mobjBaseEquip IsNot Nothing Then
                    ' Stays True for the whole update and is cleared just before
                    ' SomethingChangedDiagramDone, so mobjFormCompressor is told when the diagram
                    ' edit starts and ends.
                    mboolSomethingChangingInBase = True
                    mobjFormCompressor.SomethingChangedDiagram()
                    ' Raised so that rebuilding and setting cboBaseModulationStrategy below is
                    ' ignored by this handler.
                    mboolIsDisplayingInBase = True
                    ' When the strategy combo itself fired the event, the user's choice is kept;
                    ' otherwise the list is rebuilt and the selection re-synced from the
                    ' equipment.
                    If Not sender.Equals(cboBaseModulationStrategy) Then
                        RefreshBaseModulationStrategy()
                        cboBaseModulationStrategy.Text = BaseFramework.Parser.ModulationStrategyToString(mobjBaseEquip.ModulationStrategy)
                    End If
                    ' Or and And do not short-circuit, so the compressor type is parsed on every
                    ' pass. Example: Centrifugal is selected and the user clicks the other-gas
                    ' radio, so the strategy is forced to index 0; a change of compressor type
                    ' always forces it.
                    If sender.Equals(cboBaseCompressorType) Or _
                        (sender.Equals(rbBaseOtherGas) And _
                         BaseFramework.Parser.ParseCompressorType(CStr(cboBaseCompressorType.SelectedItem)) = BaseFramework.Parser.CompressorType.Centrifugal) Then
                        cboBaseModulationStrategy.SelectedIndex = 0 'ON-OFF
                        ' The strategy is read back from the combo text, so the equipment and the
                        ' display agree.
                        mobjBaseEquip.ModulationStrategy = BaseFramework.Parser.ParseModulationStrategy(cboBaseModulationStrategy.Text)
                    End If
                    ' Guard lowered before validation; it is raised again only around the leak
                    ' default below.
                    mboolIsDisplayingInBase = False
                    Me.ValidateChangedItem(sender, False)
                    ' CInt rounds the control value to the nearest integer, with halves going to
                    ' even (2.5 becomes 2).
                    mobjBaseEquip.NbOfStage = CInt(Me.cboBaseNbStages.Value)
                    Me.ValidateCombobox(sender, False)
                    ' Anything other than the air radio being checked counts as other gas.
                    If rbBaseAir.Checked Then
                        mobjBaseEquip.GasType = Parser.EnumGasType.Air
                    Else
                        mobjBaseEquip.GasType = Parser.EnumGasType.OtherGas
                    End If
                    ' Only a gas-type switch resets the leak percentage (25 for air, 5 for other
                    ' gas), replacing any typed value. The textbox is written under the guard so
                    ' its own change event is ignored.
                    If sender.Equals(rbBaseAir) Or sender.Equals(rbBaseOtherGas) Then
                        mboolIsDisplayingInBase = True
                        Select Case mobjBaseEquip.GasType
                            Case Parser.EnumGasType.Air
                                mobjBaseEquip.AverageAirLeak = 25
                            Case Parser.EnumGasType.OtherGas
                                mobjBaseEquip.AverageAirLeak = 5
                        End Select
                        Me.tbBaseAverageAirLeakPerc.Text = GalviNor.Util.UtilModule.FormatNumber(mobjBaseEquip.AverageAirLeak, Compression.Compressor.GetDecimalPrecision(Compression.enumCompressor.AverageAirGasLeakPerc), Nothing)
                        mboolIsDisplayingInBase = False
                    End If
                    ' The equipment is validated first; then the controller receives a new
                    ' Compressor built from it and tied to mobjModelBase.
                    ValidateEquipment(False)
                    mobjCompressionController.UpdateEquipment(New Compression.Compressor(mobjBaseEquip, True), mobjModelBase, False)
                    ' A base-case edit may be carried into the proposed case. When the proposed
                    ' case is calculated from the base case, its room cache for this form name is
                    ' cleared before results are refreshed.
                    Me.UpdateProposedCaseBasedOnBaseCase(sender)
                    If Not mobjProposedEquip Is Nothing AndAlso mobjProposedEquip.IsCalculBasedOnBaseCase Then
                        mobjCompressionController.ModelProposed.Room.CleanUpCache(Me.Name)
                        RefreshResults()
                    End If
                    ' Capacity is recomputed only when the calculation method estimates it from
                    ' motor size.
                    If mobjBaseEquip.CalculationMethod = Parser.CalculationMethod.EstimationBasedOnMotorSize Then
                        UpdateCompressorCapacity(False)
                    End If
                    ' The flag is cleared before the Done notice, then both this form and
                    ' mobjFormCompressor redraw the base equipment.
                    mboolSomethingChangingInBase = False
                    mobjFormCompressor.SomethingChangedDiagramDone()
                    RefreshBaseEquipment()
                    mobjFormCompressor.RefreshBaseEquipment()
                End If
            Else
                ' Mirrors the base branch over the same base-named controls, but targets
                ' mobjProposedEquip and mobjModelProposed. Unlike the base branch, it copies the
                ' checkbox into IsCalculBasedOnBaseCase, calls UpdateProposedCaseBasedOnBaseCase
                ' before the controller update, and does no cache clean-up or RefreshResults.
                If Not mboolIsDisplayingInBase AndAlso mobjProposedEquip IsNot Nothing Then
                    ' The same flag is set here even though the proposed equipment is being
                    ' edited.
                    mboolSomethingChangingInBase = True
                    mobjFormCompressor.SomethingChangedDiagram()
                    mboolIsDisplayingInBase = True
                    If Not sender.Equals(cboBaseModulationStrategy) Then
                        RefreshBaseModulationStrategy()
                        cboBaseModulationStrategy.Text = BaseFramework.Parser.ModulationStrategyToString(mobjProposedEquip.ModulationStrategy)
                    End If
                    If sender.Equals(cboBaseCompressorType) Or _
                        (sender.Equals(rbBaseOtherGas) And _
                         BaseFramework.Parser.ParseCompressorType(CStr(cboBaseCompressorType.SelectedItem)) = BaseFramework.Parser.CompressorType.Centrifugal) Then
                        cboBaseModulationStrategy.SelectedIndex = 0 'ON-OFF
                        mobjProposedEquip.ModulationStrategy = BaseFramework.Parser.ParseModulationStrategy(cboBaseModulationStrategy.Text)
                    End If
                    mboolIsDisplayingInBase = False
                    Me.ValidateChangedItem(sender, True)
                    mobjProposedEquip.NbOfStage = CInt(Me.cboBaseNbStages.Value)
                    Me.ValidateCombobox(sender, True)
                    If rbBaseAir.Checked Then
                        mobjProposedEquip.GasType = Parser.EnumGasType.Air
                    Else
                        mobjProposedEquip.GasType = Parser.EnumGasType.OtherGas
                    End If
                    ' The checkbox is copied into the equipment on every pass, not only when the
                    ' checkbox itself fired.
                    If Me.cbProposedBasedOnBaseCase.Checked Then
                        mobjProposedEquip.IsCalculBasedOnBaseCase = True
                    Else
                        mobjProposedEquip.IsCalculBasedOnBaseCase = False
                    End If
                    If sender.Equals(rbBaseAir) Or sender.Equals(rbBaseOtherGas) Then
                        mboolIsDisplayingInBase = True
                        Select Case mobjProposedEquip.GasType
                            Case Parser.EnumGasType.Air
                                mobjProposedEquip.AverageAirLeak = 25
                            Case Parser.EnumGasType.OtherGas
                                mobjProposedEquip.AverageAirLeak = 5
                        End Select
                        Me.tbBaseAverageAirLeakPerc.Text = GalviNor.Util.UtilModule.FormatNumber(mobjProposedEquip.AverageAirLeak, Compression.Compressor.GetDecimalPrecision(Compression.enumCompressor.AverageAirGasLeakPerc), Nothing)
                        mboolIsDisplayingInBase = False
                    End If
                    ValidateEquipment(True)
                    ' Runs before UpdateEquipment here, whereas the base branch runs it after.
                    Me.UpdateProposedCaseBasedOnBaseCase(sender)
                    mobjCompressionController.UpdateEquipment(New Compression.Compressor(mobjProposedEquip, True), mobjModelProposed, False)
                    If mobjProposedEquip.CalculationMethod = Parser.CalculationMethod.EstimationBasedOnMotorSize Then
                        UpdateCompressorCapacity(True)
                    End If
                    mboolSomethingChangingInBase = False
                    mobjFormCompressor.SomethingChangedDiagramDone()
                    RefreshProposedEquipment()
                    mobjFormCompressor.RefreshProposedEquipment()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Recolours the input textboxes from a stack of validation items without consuming the stack;
    ''' IsProposed is not read.
    ''' </summary>
    Private Sub UpdateInvalidTextbox(ByVal ErrorStack As Stack(Of BaseFramework.ValidationItem), _
                                     ByVal IsProposed As Boolean)
        ' Holds each popped item so ErrorStack can be rebuilt after the scan.
        Dim cloneStack As New Stack(Of BaseFramework.ValidationItem)
        Dim item As New BaseFramework.ValidationItem
        ' All 25 textboxes are reset first, so a field corrected since the last validation loses
        ' its invalid colour.
        Me.tbBaseMolecularWeight.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
        Me.tbBaseSpecificHeatRatio.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
        Me.tbBaseInitialPressure.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
        Me.tbBaseDischargePressure.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
        Me.tbBasePercentageTimeStop.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
        Me.tbBaseAverageLoad.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
        Me.tbBaseCompressorCapacity.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
        Me.tbBasePolytropicEfficiency.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
        Me.tbBaseAmbiantAirTemperature.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
        Me.tbBaseMotorSize.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
        Me.tbBaseMotorEfficiency.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
        Me.tbBasePressureDropInIntercooler.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
        Me.tbBaseTemperatureAfterIntercoolers.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
        Me.tbBaseTemperatureAfterAftercooler.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
        Me.tbBaseMechanicalLosses.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
        Me.tbBaseCompressorDischargeTemperature.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
        Me.tbBaseOilReturnTemperature.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
        Me.tbBaseCompressibilityFactor.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
        Me.tbBaseAverageAirLeakPerc.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
        Me.tbBasePressureDropInletFilter.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
        Me.tbBaseOperatingHours.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
        Me.tbProposedUnregulatedGasUsage.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
        Me.tbProposedUnregulatedGasUsageReduction.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
        Me.tbProposedRegulatedGasUsageReduction.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
        Me.tbProposedAirLeakReduction.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR

        ' Drains the stack while copying each item to cloneStack, so every item is seen exactly
        ' once.
        While ErrorStack.Count > 0
            item = ErrorStack.Pop
            cloneStack.Push(item)
            ' Only items whose Name equals this form's name plus the base or proposed bracket
            ' suffix are applied. The suffix comes from the English resource and the comparison is
            ' lower-cased. Other items are only carried over to the clone.
            If item.Name.ToLower = (Me.Name & LanguageResources.ResourcesUtil.GetString(STR_BASE_BRACKETS, LanguageResources.LanguageSelection.English)).ToLower Or item.Name.ToLower = (Me.Name & LanguageResources.ResourcesUtil.GetString(STR_PROPOSED_BRACKETS, LanguageResources.LanguageSelection.English)).ToLower Then
                ' Maps each PropertyID onto its textbox; an ID not listed leaves every colour as
                ' it is.
                Select Case item.PropertyID
                    Case 3
                        Me.tbBaseMolecularWeight.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                    Case 35
                        Me.tbBaseSpecificHeatRatio.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                    Case 4
                        Me.tbBaseInitialPressure.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                    Case 5
                        Me.tbBaseDischargePressure.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                    Case 6
                        Me.tbBasePercentageTimeStop.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                    Case 7
                        Me.tbBaseAverageLoad.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                    Case 10
                        Me.tbBaseCompressorCapacity.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                    Case 11
                        Me.tbBasePolytropicEfficiency.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                    Case 12
                        Me.tbBaseAmbiantAirTemperature.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                    Case 13
                        Me.tbBaseMotorSize.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                    Case 14
                        Me.tbBaseMotorEfficiency.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                    Case 15
                        Me.tbBasePressureDropInIntercooler.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                    Case 16
                        Me.tbBaseTemperatureAfterIntercoolers.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                    Case 36
                        Me.tbBaseTemperatureAfterAftercooler.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                    Case 17
                        Me.tbBaseMechanicalLosses.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                    Case 18
                        Me.tbBaseCompressorDischargeTemperature.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                    Case 19
                        Me.tbBaseOilReturnTemperature.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                    Case 34
                        Me.tbBaseCompressibilityFactor.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                    Case 27
                        Me.tbBaseAverageAirLeakPerc.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                    Case 32
                        Me.tbBasePressureDropInletFilter.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                    Case 33
                        Me.tbBaseOperatingHours.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                    Case 28
                        Me.tbProposedUnregulatedGasUsage.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR

                    Case 40
                        Me.tbProposedUnregulatedGasUsageReduction.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                    Case 29
                        Me.tbProposedRegulatedGasUsageReduction.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                    Case 30
                        Me.tbProposedAirLeakReduction.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR

                    ' This ID marks two textboxes at once.
                    Case 39
                        Me.tbProposedAirLeakReduction.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR

                        Me.tbProposedRegulatedGasUsageReduction.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR

                End Select
            End If
        End While
        ' Popping the clone reverses the order a second time, restoring the original order.
        ' Example: with A on top of B, the scan pops A then B, so the clone has B on top; popping
        ' the clone pushes B then A, leaving A on top again.
        While cloneStack.Count > 0
            ErrorStack.Push(cloneStack.Pop)
        End While
    End Sub

End Class
#End Region
