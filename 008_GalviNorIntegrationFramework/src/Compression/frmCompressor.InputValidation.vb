' Gives the compressor form's validation feedback and applies combo box choices to its two
' equipment objects, one for the base column and one for the proposed column, each handled by a
' mirrored branch chosen by IsProposed. UpdateInvalidTextbox recolours the text boxes of one
' column from a shared stack of ValidationItem errors and puts that stack back as it found it.
' ValidateChangedItem and ValidateCombobox pass cooler and compressor type choices to
' mobjCompressionController, which checks them against mobjBaseEquip or mobjProposedEquip and may
' show a prompt. The flags mboolIsDisplayingInBase and mboolIsDisplayingInProposed are raised
' around these calls and around the programmatic combo box change, then cleared.
Imports Constants = GalviNor.Util.Constants
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util

Namespace Compression
    Partial Public Class frmCompressor
        Inherits AEquipmentForm
        Implements ICompressionForm


#Region "Information Traitment"

        ''' <summary>
        ''' Works in two passes. It first paints every text box of the chosen column with the valid
        ''' colour, then walks the whole error stack and paints only the boxes named by matching
        ''' items with the invalid colour. A field fixed since the last check therefore loses its
        ''' invalid colour. The stack can hold errors for both columns and for other forms, so items
        ''' are filtered by name and none are dropped.
        ''' </summary>
        Private Sub UpdateInvalidTextbox(ByVal ErrorStack As Stack(Of ValidationItem), ByVal IsProposed As Boolean)
            ' Holds every popped item so the caller's stack can be rebuilt. Popping into SaveStack
            ' reverses the order, and popping back reverses it again. For example, ErrorStack with
            ' A on top and B below gives SaveStack with B on top, and refilling restores A on top.
            Dim SaveStack As New Stack(Of ValidationItem)
            ' Replaced by the first Pop, so this starting instance is only kept when ErrorStack is
            ' empty.
            Dim ValidationObject As New ValidationItem

            If Not IsProposed Then
                ' Reset every base box before recolouring, so the result depends only on the
                ' errors now in the stack.
                tbBaseMolecularWeight.ForeColor = Constants.VALID_FORECOLOR
                tbBaseSpecificHeatRatio.ForeColor = Constants.VALID_FORECOLOR
                tbBaseInitialPressure.ForeColor = Constants.VALID_FORECOLOR
                tbBaseDischargePressure.ForeColor = Constants.VALID_FORECOLOR
                tbBasePercentageTimeStop.ForeColor = Constants.VALID_FORECOLOR
                tbBaseAverageLoad.ForeColor = Constants.VALID_FORECOLOR
                tbBaseCompressorCapacity.ForeColor = Constants.VALID_FORECOLOR
                tbBasePolytropicEfficiency.ForeColor = Constants.VALID_FORECOLOR
                tbBaseAmbiantAirTemperature.ForeColor = Constants.VALID_FORECOLOR
                tbBaseMotorSize.ForeColor = Constants.VALID_FORECOLOR
                tbBaseMotorEfficiency.ForeColor = Constants.VALID_FORECOLOR
                tbBasePressureDropInIntercooler.ForeColor = Constants.VALID_FORECOLOR
                tbBaseTemperatureAfterIntercoolers.ForeColor = Constants.VALID_FORECOLOR
                tbBaseTemperatureAfterAftercooler.ForeColor = Constants.VALID_FORECOLOR
                tbBaseMechanicalLosses.ForeColor = Constants.VALID_FORECOLOR
                tbBaseCompressorDischargeTemperature.ForeColor = Constants.VALID_FORECOLOR
                tbBaseOilReturnTemperature.ForeColor = Constants.VALID_FORECOLOR
                tbBaseBlowoffLoadPercentage.ForeColor = Constants.VALID_FORECOLOR
                tbBaseCompressibilityFactor.ForeColor = Constants.VALID_FORECOLOR
                tbBaseAverageAirLeakPerc.ForeColor = Constants.VALID_FORECOLOR
                tbBasePressureDropInletFilter.ForeColor = Constants.VALID_FORECOLOR
                tbBaseOperatingHours.ForeColor = Constants.VALID_FORECOLOR
                ' Every item is moved to SaveStack whether it matches or not, so errors meant for
                ' the proposed column or another form are kept.
                While (ErrorStack.Count > 0)
                    ValidationObject = ErrorStack.Pop()
                    SaveStack.Push(ValidationObject)
                    ' An item belongs to the base column when its Name equals the form name
                    ' followed by resource string 900. Both sides are lowercased, so a difference
                    ' in case still matches.
                    If ValidationObject.Name.ToLower() = (Me.Name & ResourcesUtil.GetString(900)).ToLower() Then
                        ' A PropertyID with no case here, such as the usage and reduction fields
                        ' handled in the proposed branch, changes no colour in the base column.
                        Select Case ValidationObject.PropertyID
                            Case enumInputField.MolarMass
                                tbBaseMolecularWeight.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.SpecificHeatRatio
                                tbBaseSpecificHeatRatio.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.InitialPressure
                                tbBaseInitialPressure.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.DischargePressure
                                tbBaseDischargePressure.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.PercentageTimeStop
                                tbBasePercentageTimeStop.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.AverageLoad
                                tbBaseAverageLoad.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.CompressorCapacity
                                tbBaseCompressorCapacity.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.PolytropicEfficiency
                                tbBasePolytropicEfficiency.ForeColor = Constants.INVALID_FORECOLOR
                            ' The InitialAirGasTemperature field is shown in the ambient air
                            ' temperature box, so the ID and the control name differ.
                            Case enumInputField.InitialAirGasTemperature
                                tbBaseAmbiantAirTemperature.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.MotorSize
                                tbBaseMotorSize.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.MotorEfficiency
                                tbBaseMotorEfficiency.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.PressureDropInIntercooler
                                tbBasePressureDropInIntercooler.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.TemperatureAfterIntercoolers
                                tbBaseTemperatureAfterIntercoolers.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.TemperatureAfterAftercooler
                                tbBaseTemperatureAfterAftercooler.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.MechanicalLosses
                                tbBaseMechanicalLosses.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.CompressorDischargeTemperature
                                tbBaseCompressorDischargeTemperature.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.OilReturnTemperature
                                tbBaseOilReturnTemperature.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.BlowOffLoadPercentage
                                tbBaseBlowoffLoadPercentage.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.CompressibilityFactor
                                tbBaseCompressibilityFactor.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.AverageAirLeak
                                tbBaseAverageAirLeakPerc.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.PressureDropInletFilter
                                tbBasePressureDropInletFilter.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.OperatingHours
                                tbBaseOperatingHours.ForeColor = Constants.INVALID_FORECOLOR
                        End Select
                    End If
                End While
                ' Refill the caller's stack in its original order, so a later call for the
                ' proposed column still sees every error.
                While SaveStack.Count > 0
                    ErrorStack.Push(SaveStack.Pop())
                End While
            Else
                ' The proposed reset also covers four boxes that the base column lacks: the
                ' unregulated usage box and the three reduction boxes.
                tbProposedMolecularWeight.ForeColor = Constants.VALID_FORECOLOR
                tbProposedSpecificHeatRatio.ForeColor = Constants.VALID_FORECOLOR
                tbProposedInitialPressure.ForeColor = Constants.VALID_FORECOLOR
                tbProposedDischargePressure.ForeColor = Constants.VALID_FORECOLOR
                tbProposedPercentageTimeStop.ForeColor = Constants.VALID_FORECOLOR
                tbProposedAverageLoad.ForeColor = Constants.VALID_FORECOLOR
                tbProposedCompressorCapacity.ForeColor = Constants.VALID_FORECOLOR
                tbProposedPolytropicEfficiency.ForeColor = Constants.VALID_FORECOLOR
                tbProposedAmbiantAirTemperature.ForeColor = Constants.VALID_FORECOLOR
                tbProposedMotorSize.ForeColor = Constants.VALID_FORECOLOR
                tbProposedMotorEfficiency.ForeColor = Constants.VALID_FORECOLOR
                tbProposedPressureDropInIntercooler.ForeColor = Constants.VALID_FORECOLOR
                tbProposedTemperatureAfterIntercoolers.ForeColor = Constants.VALID_FORECOLOR
                tbProposedTemperatureAfterAftercooler.ForeColor = Constants.VALID_FORECOLOR
                tbProposedMechanicalLosses.ForeColor = Constants.VALID_FORECOLOR
                tbProposedCompressorDischargeTemperature.ForeColor = Constants.VALID_FORECOLOR
                tbProposedOilReturnTemperature.ForeColor = Constants.VALID_FORECOLOR
                tbProposedBlowoffLoadPercentage.ForeColor = Constants.VALID_FORECOLOR
                tbProposedCompressibilityFactor.ForeColor = Constants.VALID_FORECOLOR
                tbProposedAverageAirLeakPerc.ForeColor = Constants.VALID_FORECOLOR
                tbProposedUnregulatedGasUsage.ForeColor = Constants.VALID_FORECOLOR
                tbProposedRegulatedGasUsageReduction.ForeColor = Constants.VALID_FORECOLOR
                tbProposedUnregulatedGasUsageReduction.ForeColor = Constants.VALID_FORECOLOR
                tbProposedAirLeakReduction.ForeColor = Constants.VALID_FORECOLOR
                tbProposedPressureDropInletFilter.ForeColor = Constants.VALID_FORECOLOR
                tbProposedOperatingHours.ForeColor = Constants.VALID_FORECOLOR
                ' Same drain-and-save loop as the base branch, so non-matching items survive.
                While (ErrorStack.Count > 0)
                    ValidationObject = ErrorStack.Pop()
                    SaveStack.Push(ValidationObject)
                    ' Proposed items are recognised by the form name followed by resource string
                    ' 901, compared without regard to case.
                    If ValidationObject.Name.ToLower() = (Name & ResourcesUtil.GetString(901)).ToLower() Then
                        Select Case ValidationObject.PropertyID
                            Case enumInputField.MolarMass
                                tbProposedMolecularWeight.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.SpecificHeatRatio
                                tbProposedSpecificHeatRatio.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.InitialPressure
                                tbProposedInitialPressure.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.DischargePressure
                                tbProposedDischargePressure.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.PercentageTimeStop
                                tbProposedPercentageTimeStop.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.AverageLoad
                                tbProposedAverageLoad.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.CompressorCapacity
                                tbProposedCompressorCapacity.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.PolytropicEfficiency
                                tbProposedPolytropicEfficiency.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.InitialAirGasTemperature
                                tbProposedAmbiantAirTemperature.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.MotorSize
                                tbProposedMotorSize.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.MotorEfficiency
                                tbProposedMotorEfficiency.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.PressureDropInIntercooler
                                tbProposedPressureDropInIntercooler.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.TemperatureAfterIntercoolers
                                tbProposedTemperatureAfterIntercoolers.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.TemperatureAfterAftercooler
                                tbProposedTemperatureAfterAftercooler.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.MechanicalLosses
                                tbProposedMechanicalLosses.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.CompressorDischargeTemperature
                                tbProposedCompressorDischargeTemperature.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.OilReturnTemperature
                                tbProposedOilReturnTemperature.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.BlowOffLoadPercentage
                                tbProposedBlowoffLoadPercentage.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.CompressibilityFactor
                                tbProposedCompressibilityFactor.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.AverageAirLeak
                                tbProposedAverageAirLeakPerc.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.PressureDropInletFilter
                                tbProposedPressureDropInletFilter.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.OperatingHours
                                tbProposedOperatingHours.ForeColor = Constants.INVALID_FORECOLOR
                            ' The four usage and reduction IDs below are handled only in this
                            ' proposed branch.
                            Case enumInputField.UnregulatedAirUsage
                                tbProposedUnregulatedGasUsage.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.RegulatedAirUsageReduction
                                tbProposedRegulatedGasUsageReduction.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.UnregulatedAirGasUsageReduction
                                tbProposedUnregulatedGasUsageReduction.ForeColor = Constants.INVALID_FORECOLOR
                            Case enumInputField.AirLeakReduction
                                tbProposedAirLeakReduction.ForeColor = Constants.INVALID_FORECOLOR
                            ' The combined ID marks two boxes at once, the air leak reduction box
                            ' and the regulated usage reduction box, because one error covers both
                            ' values.
                            Case enumInputField.RegulatedAirUsageAndAirLeakReduction
                                tbProposedAirLeakReduction.ForeColor = Constants.INVALID_FORECOLOR
                                tbProposedRegulatedGasUsageReduction.ForeColor = Constants.INVALID_FORECOLOR
                        End Select
                    End If
                End While
                ' Restores the stack for the caller, exactly as in the base branch.
                While SaveStack.Count > 0
                    ErrorStack.Push(SaveStack.Pop())
                End While
            End If
        End Sub

        ''' <summary>
        ''' Only combo box senders are checked. The cooler kind is found from the control's name,
        ''' the controller judges the selected text against the column's equipment, and on a
        ''' rejection the controller's Show method is given the combo box. Any other sender only
        ''' sets and then clears the display flag.
        ''' </summary>
        Private Sub ValidateChangedItem(ByVal sender As Object, ByVal IsProposed As Boolean)

            If Not IsProposed Then
                ' Raised for the duration of the controller calls, which may touch the combo box,
                ' and cleared at the end of the branch.
                mboolIsDisplayingInBase = True
                If TypeOf sender Is ComboBox Then
                    Dim LocalSender As ComboBox = DirectCast(sender, ComboBox)
                    ' Contains is used rather than Equals because intercooler combos carry a stage
                    ' number after the prefix. For example, "cboBaseIntercooler2" matches and
                    ' yields index 2.
                    If LocalSender.Name.Contains("cboBaseIntercooler") Then 'if we have an Intercoolers
                        Dim Index As Integer
                        ' Stripping the prefix leaves only the stage number. If the rest is not a
                        ' number, TryParse fails and Index stays 0. For example,
                        ' "cboBaseIntercooler" leaves "", which gives 0.
                        Integer.TryParse(LocalSender.Name.Replace("cboBaseIntercooler", ""), Index)
                        ' The last argument is False for the base column and True in the proposed
                        ' branch. The stage index and the combo box text are checked against the
                        ' base equipment.
                        If Not mobjCompressionController.IsIntercoolerCoolingTypeValid(mobjBaseEquip, Index, LocalSender.Text, False) Then 'if we have a cooling type inc
                            ' Unlike the aftercooler and oilcooler versions, the intercooler Show
                            ' method takes no column flag, only the equipment, the stage index and
                            ' the combo box.
                            mobjCompressionController.ShowIntercoolerCoolingTypeForCompressor(mobjBaseEquip, Index, LocalSender)
                        End If
                    ElseIf LocalSender.Name.Equals("cboBaseAftercooler") Then 'if we have the aftercooler
                        If Not mobjCompressionController.IsAftercoolerCoolingTypeValid(mobjBaseEquip, LocalSender.Text, False) Then 'if we have a cooling type inc
                            mobjCompressionController.ShowAftercoolerCoolingTypeForCompressor(mobjBaseEquip, LocalSender, False)
                        End If
                    ElseIf LocalSender.Name.Equals("cboBaseOilcooler") Then 'if we have the Oilcooler
                        If Not mobjCompressionController.IsOilcoolerCoolingTypeValid(mobjBaseEquip, LocalSender.Text, False) Then 'if we have a cooling type inc
                            mobjCompressionController.ShowOilcoolerCoolingTypeForCompressor(mobjBaseEquip, LocalSender, False)
                        End If
                    End If
                End If
                ' Cleared after the branch, whether or not any controller call was made.
                mboolIsDisplayingInBase = False
            Else
                ' Mirrors the base branch, but uses the proposed equipment, the "cboProposed" name
                ' prefixes and True as the column flag.
                mboolIsDisplayingInProposed = True
                If TypeOf sender Is ComboBox Then
                    Dim LocalSender As ComboBox = DirectCast(sender, ComboBox)
                    If LocalSender.Name.Contains("cboProposedIntercooler") Then 'if we have an Intercoolers
                        Dim Index As Integer
                        ' Same prefix-stripping parse as the base branch. A name without a
                        ' trailing number gives index 0.
                        Integer.TryParse(LocalSender.Name.Replace("cboProposedIntercooler", ""), Index)
                        If Not mobjCompressionController.IsIntercoolerCoolingTypeValid(mobjProposedEquip, Index, LocalSender.Text, True) Then 'if we have a cooling type inc
                            mobjCompressionController.ShowIntercoolerCoolingTypeForCompressor(mobjProposedEquip, Index, LocalSender)
                        End If
                    ElseIf LocalSender.Name.Equals("cboProposedAftercooler") Then 'if we have the aftercooler
                        If Not mobjCompressionController.IsAftercoolerCoolingTypeValid(mobjProposedEquip, LocalSender.Text, True) Then 'if we have a cooling type inc
                            mobjCompressionController.ShowAftercoolerCoolingTypeForCompressor(mobjProposedEquip, LocalSender, True)
                        End If
                    ElseIf LocalSender.Name.Equals("cboProposedOilcooler") Then 'if we have the Oilcooler
                        If Not mobjCompressionController.IsOilcoolerCoolingTypeValid(mobjProposedEquip, LocalSender.Text, True) Then 'if we have a cooling type inc
                            mobjCompressionController.ShowOilcoolerCoolingTypeForCompressor(mobjProposedEquip, LocalSender, True)
                        End If
                    End If
                End If
                mboolIsDisplayingInProposed = False
            End If
        End Sub

        ''' <summary>
        ''' A change of compressor type is written into the equipment first and then checked against
        ''' its oilcooler. The warning box's result decides whether the type is rolled back or the
        ''' oilcooler's cooling system is reset. Modulation strategy and calculation method are
        ''' re-read from their combo boxes on every call, whichever control raised it.
        ''' </summary>
        Private Sub ValidateCombobox(ByVal sender As Object, ByVal IsProposed As Boolean)
            If Not IsProposed Then
                ' Captured as text before the type is overwritten, so it can be parsed back into
                ' the equipment and also re-selected in the combo box.
                Dim SavedCompressorType As String = CompressorTypeToString(mobjBaseEquip.Type_Compressor)
                ' Only the compressor type combo triggers the type update and the oilcooler check.
                If sender.Equals(cboBaseCompressorType) Then
                    ' Assigned before the check because the controller judges the equipment
                    ' object, not the combo box text.
                    mobjBaseEquip.Type_Compressor = ParseCompressorType(cboBaseCompressorType.Text)
                    If Not mobjCompressionController.IsCompressorTypeValidForOilcooler(mobjBaseEquip) Then
                        ' None rolls the type back. OK keeps the new type and resets the
                        ' oilcooler's cooling system name. Any other result keeps the new type and
                        ' leaves the oilcooler unchanged.
                        Select Case mobjCompressionController.ShowCompressorTypeWarningBoxForCompressor(mobjBaseEquip, False)
                            Case DialogResult.None
                                ' Restores the equipment first, so the model holds the old type
                                ' again before the combo box is set back.
                                mobjBaseEquip.Type_Compressor = ParseCompressorType(SavedCompressorType)
                                mboolIsDisplayingInBase = True
                                ' The display flag is raised around this programmatic selection
                                ' and cleared right after it.
                                cboBaseCompressorType.SelectedItem = SavedCompressorType
                                mboolIsDisplayingInBase = False
                            Case DialogResult.OK
                                ' The stage at OILCOOLER_INDEX takes resource string 903 as its
                                ' cooling system name, replacing the choice the new compressor
                                ' type conflicts with.
                                mobjBaseEquip.CompressorStage(OILCOOLER_INDEX).CoolingSystemName = ResourcesUtil.GetString(903)
                        End Select
                    End If
                End If

                ' Runs for every sender, so both values stay in step with their combo boxes even
                ' when another control raised the call.
                mobjBaseEquip.ModulationStrategy = ParseModulationStrategy(cboBaseModulationStrategy.Text)
                mobjBaseEquip.CalculationMethod = ParseCalculationMethod(cboBaseCalculationMethod.Text)
            Else
                ' Mirrors the base branch for the proposed equipment. The saved type text serves
                ' the same rollback.
                Dim SavedCompressorType As String = CompressorTypeToString(mobjProposedEquip.Type_Compressor)
                If sender.Equals(cboProposedCompressorType) Then
                    mobjProposedEquip.Type_Compressor = ParseCompressorType(cboProposedCompressorType.Text)
                    If Not mobjCompressionController.IsCompressorTypeValidForOilcooler(mobjProposedEquip) Then
                        ' True tells the controller the warning concerns the proposed column.
                        ' None, OK and any other result are handled as in the base branch.
                        Select Case mobjCompressionController.ShowCompressorTypeWarningBoxForCompressor(mobjProposedEquip, True)
                            Case DialogResult.None
                                mobjProposedEquip.Type_Compressor = ParseCompressorType(SavedCompressorType)
                                mboolIsDisplayingInProposed = True
                                ' Puts the old text back in the proposed combo box while
                                ' mboolIsDisplayingInProposed is raised.
                                cboProposedCompressorType.SelectedItem = SavedCompressorType
                                mboolIsDisplayingInProposed = False
                            Case DialogResult.OK
                                ' Resets the proposed equipment's oilcooler stage to resource
                                ' string 903, as in the base branch.
                                mobjProposedEquip.CompressorStage(OILCOOLER_INDEX).CoolingSystemName = ResourcesUtil.GetString(903)
                        End Select
                    End If
                End If
                ' Re-read from the proposed combo boxes on every call, whatever the sender.
                mobjProposedEquip.ModulationStrategy = ParseModulationStrategy(cboProposedModulationStrategy.Text)
                mobjProposedEquip.CalculationMethod = ParseCalculationMethod(cboProposedCalculationMethod.Text)
            End If
        End Sub

#End Region

    End Class


End Namespace
