' Partial form code that shows validation results and combobox choices for one compressor in two
' parallel columns, base and proposed. UpdateInvalidTextbox resets the chosen column's textboxes
' to the valid colour. It then walks a shared stack of validation items and recolours each textbox
' whose item belongs to this form and column, leaving the stack in its original order afterwards.
' ValidateCombobox copies the column's four combobox selections into the matching equipment object
' and asks mobjRefrigerationController whether the changed choice is valid. On a warning, the user
' either reverts the choice, or confirms it and dependent component names are set to resource
' string 903.
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Util.Constants

Namespace Refrigeration
    Partial Public Class frmCompressor
        Inherits AEquipmentForm
        Implements IRefrigerationForm

#Region "Input Validation Methods"

        ''' <summary>
        ''' Recolours one column's textboxes from the validation stack; IsProposed picks the column
        ''' and the other column's colours are left as they were. ErrorStack must not be Nothing.
        ''' Every textbox in the column is first set valid, so a field corrected since the last pass
        ''' loses its highlight. The stack is then drained and refilled, so the caller keeps the
        ''' same items in the same order.
        ''' </summary>
        Private Sub UpdateInvalidTextbox(ByVal ErrorStack As Stack(Of ValidationItem), ByVal IsProposed As Boolean)
            ' Popped items land here in reverse order, and popping them back reverses them again.
            ' Example: ErrorStack top-to-bottom A, B, C becomes C, B, A here, then A, B, C again
            ' in ErrorStack.
            Dim modifiedStack As New Stack(Of ValidationItem)
            ' This initial instance is replaced by the first Pop and is never read when the stack
            ' is empty.
            Dim vi As New ValidationItem
            If Not IsProposed Then
                ' Resetting before highlighting is what clears stale errors; without it a textbox
                ' marked invalid earlier would stay invalid after the value is fixed.
                tbBaseIsentropicEfficiency.ForeColor = VALID_FORECOLOR
                tbBaseSpecificConsumption.ForeColor = VALID_FORECOLOR
                tbBaseCompressorCapacity.ForeColor = VALID_FORECOLOR
                tbBaseAverageLoad.ForeColor = VALID_FORECOLOR
                tbBaseOperatingHours.ForeColor = VALID_FORECOLOR
                tbBaseSuctionPressure.ForeColor = VALID_FORECOLOR
                tbBaseEvaporatorSuperheat.ForeColor = VALID_FORECOLOR
                tbBasePressureDropInSuctionLine.ForeColor = VALID_FORECOLOR
                tbBaseHeatIngress.ForeColor = VALID_FORECOLOR
                tbBaseCondenserPressure.ForeColor = VALID_FORECOLOR
                tbBasePressureDropInDischargeLine.ForeColor = VALID_FORECOLOR
                tbBaseDischargeTemperature.ForeColor = VALID_FORECOLOR
                tbBaseCondenserSubcooling.ForeColor = VALID_FORECOLOR
                tbBaseOilReturnTemp.ForeColor = VALID_FORECOLOR
                tbBaseMotorEfficiency.ForeColor = VALID_FORECOLOR
                tbBaseMotorSize.ForeColor = VALID_FORECOLOR

                'Highlight textboxes with invalid values
                While ErrorStack.Count > 0
                    ' Pop removes the item from the caller's stack, so it is pushed onto
                    ' modifiedStack at once to be restored later.
                    vi = CType(ErrorStack.Pop(), ValidationItem)
                    modifiedStack.Push(vi)

                    ' An item belongs to the base column of this form only if its Name equals the
                    ' form's Name followed by resource string 900. Both sides are lowered, so
                    ' letter case is ignored. The suffix is fetched with the default language
                    ' selection. Non-matching items are kept on the stack but change no colour.
                    If (vi.Name.ToLower = String.Concat(Me.Name, ResourcesUtil.GetString(900, LanguageSelection.Default)).ToLower) Then
                        ' Each PropertyID maps to exactly one base textbox; IDs with no Case here,
                        ' such as 27, are silently ignored. Select Case matches by value, so the
                        ' non-numeric order of the cases (19 sits between 6 and 7) has no effect.
                        Select Case vi.PropertyID
                            Case 5
                                tbBaseIsentropicEfficiency.ForeColor = INVALID_FORECOLOR
                            Case 6
                                tbBaseSpecificConsumption.ForeColor = INVALID_FORECOLOR
                            Case 19
                                tbBaseCompressorCapacity.ForeColor = INVALID_FORECOLOR
                            Case 7
                                tbBaseAverageLoad.ForeColor = INVALID_FORECOLOR
                            Case 8
                                tbBaseOperatingHours.ForeColor = INVALID_FORECOLOR
                            Case 9
                                tbBaseSuctionPressure.ForeColor = INVALID_FORECOLOR
                            Case 10
                                tbBaseEvaporatorSuperheat.ForeColor = INVALID_FORECOLOR
                            Case 11
                                tbBasePressureDropInSuctionLine.ForeColor = INVALID_FORECOLOR
                            Case 12
                                tbBaseHeatIngress.ForeColor = INVALID_FORECOLOR
                            Case 13
                                tbBaseCondenserPressure.ForeColor = INVALID_FORECOLOR
                            Case 14
                                tbBasePressureDropInDischargeLine.ForeColor = INVALID_FORECOLOR
                            Case 15
                                tbBaseDischargeTemperature.ForeColor = INVALID_FORECOLOR
                            Case 16
                                tbBaseCondenserSubcooling.ForeColor = INVALID_FORECOLOR
                            Case 17
                                tbBaseOilReturnTemp.ForeColor = INVALID_FORECOLOR
                            Case 18
                                tbBaseMotorEfficiency.ForeColor = INVALID_FORECOLOR
                            Case 20
                                tbBaseMotorSize.ForeColor = INVALID_FORECOLOR
                        End Select
                    End If
                End While
                ' Refill ErrorStack from modifiedStack so the caller sees the stack unchanged
                ' after this pass.
                While modifiedStack.Count > 0
                    ErrorStack.Push(modifiedStack.Pop())
                End While
            Else
                'proposed
                tbProposedIsentropicEfficiency.ForeColor = VALID_FORECOLOR
                tbProposedSpecificConsumption.ForeColor = VALID_FORECOLOR
                tbProposedCompressorCapacity.ForeColor = VALID_FORECOLOR
                ' The proposed column has one field the base column lacks, the refrigeration load
                ' reduction textbox, which is reset and highlighted only on this branch.
                tbProposedRefrigerationLoadReduction.ForeColor = VALID_FORECOLOR
                tbProposedAverageLoad.ForeColor = VALID_FORECOLOR
                tbProposedOperatingHours.ForeColor = VALID_FORECOLOR
                tbProposedSuctionPressure.ForeColor = VALID_FORECOLOR
                tbProposedEvaporatorSuperheat.ForeColor = VALID_FORECOLOR
                tbProposedPressureDropInSuctionLine.ForeColor = VALID_FORECOLOR
                tbProposedHeatIngress.ForeColor = VALID_FORECOLOR
                tbProposedCondenserPressure.ForeColor = VALID_FORECOLOR
                tbProposedPressureDropInDischargeLine.ForeColor = VALID_FORECOLOR
                tbProposedDischargeTemperature.ForeColor = VALID_FORECOLOR
                tbProposedCondenserSubcooling.ForeColor = VALID_FORECOLOR
                tbProposedOilReturnTemp.ForeColor = VALID_FORECOLOR
                tbProposedMotorEfficiency.ForeColor = VALID_FORECOLOR
                tbProposedMotorSize.ForeColor = VALID_FORECOLOR

                'Highlight textboxes with invalid values
                While ErrorStack.Count > 0
                    ' Same pop-and-keep step as the base branch, so every item is preserved for
                    ' the refill below.
                    vi = CType(ErrorStack.Pop(), ValidationItem)
                    modifiedStack.Push(vi)

                    ' Resource string 901 replaces 900 here, so only items named for this form's
                    ' proposed column recolour proposed textboxes.
                    If (vi.Name.ToLower = String.Concat(Me.Name, ResourcesUtil.GetString(901, LanguageSelection.Default)).ToLower) Then
                        Select Case vi.PropertyID
                            Case 5
                                tbProposedIsentropicEfficiency.ForeColor = INVALID_FORECOLOR
                            Case 6
                                tbProposedSpecificConsumption.ForeColor = INVALID_FORECOLOR
                            Case 19
                                tbProposedCompressorCapacity.ForeColor = INVALID_FORECOLOR
                            ' ID 27 is handled only in the proposed column; a base item with this
                            ' ID changes nothing.
                            Case 27
                                tbProposedRefrigerationLoadReduction.ForeColor = INVALID_FORECOLOR
                            Case 7
                                tbProposedAverageLoad.ForeColor = INVALID_FORECOLOR
                            Case 8
                                tbProposedOperatingHours.ForeColor = INVALID_FORECOLOR
                            Case 9
                                tbProposedSuctionPressure.ForeColor = INVALID_FORECOLOR
                            Case 10
                                tbProposedEvaporatorSuperheat.ForeColor = INVALID_FORECOLOR
                            Case 11
                                tbProposedPressureDropInSuctionLine.ForeColor = INVALID_FORECOLOR
                            Case 12
                                tbProposedHeatIngress.ForeColor = INVALID_FORECOLOR
                            Case 13
                                tbProposedCondenserPressure.ForeColor = INVALID_FORECOLOR
                            Case 14
                                tbProposedPressureDropInDischargeLine.ForeColor = INVALID_FORECOLOR
                            Case 15
                                tbProposedDischargeTemperature.ForeColor = INVALID_FORECOLOR
                            Case 16
                                tbProposedCondenserSubcooling.ForeColor = INVALID_FORECOLOR
                            Case 17
                                tbProposedOilReturnTemp.ForeColor = INVALID_FORECOLOR
                            Case 18
                                tbProposedMotorEfficiency.ForeColor = INVALID_FORECOLOR
                            Case 20
                                tbProposedMotorSize.ForeColor = INVALID_FORECOLOR
                        End Select
                    End If
                End While
                ' Restore ErrorStack to its original order, as in the base branch.
                While modifiedStack.Count > 0
                    ErrorStack.Push(modifiedStack.Pop())
                End While
            End If
        End Sub

        ''' <summary>
        ''' Handles a change in one column's comboboxes. sender must not be Nothing, since
        ''' sender.Equals is called on it. It must also belong to the column chosen by IsProposed;
        ''' otherwise no check runs. All four selections are always copied into the model first. A
        ''' change from the calculation-method combobox, or any sender other than the three compared
        ''' below, updates the model without any validity check or warning.
        ''' </summary>
        Private Sub ValidateCombobox(ByVal sender As Object, ByVal IsProposed As Boolean)
            ' These hold the previous selections as strings so a Cancel can write them back to
            ' both the model and the combobox.
            Dim strBaseCompressorType As String
            Dim strBaseOilCoolingType As String
            Dim strBaseRefrigerant As String
            Dim strProposedCompressorType As String
            Dim strProposedOilCoolingType As String
            Dim strProposedRefrigerant As String

            If Not IsProposed Then
                ' Captured before the overwrite on the following lines; reversing this order would
                ' make Cancel restore the new value instead of the old one. CalculationMethod is
                ' not captured because no branch reverts it.
                strBaseCompressorType = Parser.CompressorTypeToString(mobjBaseEquip.CompressorType)
                strBaseOilCoolingType = Parser.OilcoolingTypeToString(mobjBaseEquip.Oil_Cooling)
                strBaseRefrigerant = Parser.RefrigerantToString(mobjBaseEquip.Refrigerant)
                ' All four comboboxes are copied, not only the sender, so the controller's check
                ' sees the full current selection of the column.
                mobjBaseEquip.CompressorType = Parser.ParseCompressorType(cboBaseCompressorType.Text)
                mobjBaseEquip.Refrigerant = Parser.ParseRefrigerant(cboBaseRefrigerant.Text)
                mobjBaseEquip.CalculationMethod = Parser.ParseCompressorEfficiencyCalculation(cboBaseCalculationMethod.Text)
                mobjBaseEquip.Oil_Cooling = Parser.ParseOilcoolingType(cboBaseOilCoolingType.Text)

                If sender.Equals(cboBaseCompressorType) Then
                    ' Validity is judged by the controller from the whole equipment object, so a
                    ' combination of choices can fail even when the changed field alone looks
                    ' fine.
                    If Not mobjRefrigerationController.IsCompressorTypeValid(mobjBaseEquip) Then
                        ' The warning box returns a noptions value. Any result other than Cancel
                        ' or Confirm keeps the new choice and changes nothing else.
                        Select Case mobjRefrigerationController.ShowCompressorTypeWarningBoxForCompressor(mobjBaseEquip, IsProposed)
                            Case noptions.Cancel
                                ' The model is reverted by parsing back the string produced
                                ' earlier by CompressorTypeToString, so the round trip must give
                                ' back the same type.
                                mobjBaseEquip.CompressorType = Parser.ParseCompressorType(strBaseCompressorType)
                                ' The display flag is raised only for the programmatic write-back
                                ' of SelectedItem and lowered right after it.
                                mboolIsDisplayingInBase = True
                                cboBaseCompressorType.SelectedItem = strBaseCompressorType
                                mboolIsDisplayingInBase = False
                            Case noptions.Confirm
                                ' Confirm keeps the new compressor type and sets OilCoolerName to
                                ' resource string 903.
                                mobjBaseEquip.OilCoolerName = ResourcesUtil.GetString(903, LanguageSelection.Default)
                        End Select
                    End If
                ElseIf sender.Equals(cboBaseOilCoolingType) Then
                    ' Same validate, warn, and revert-or-confirm pattern, applied to the oil
                    ' cooling type.
                    If Not mobjRefrigerationController.IsOilcoolingTypeValid(mobjBaseEquip) Then
                        Select Case mobjRefrigerationController.ShowOilCoolingWarningBoxForCompressor(mobjBaseEquip, IsProposed)
                            Case noptions.Cancel
                                mobjBaseEquip.Oil_Cooling = Parser.ParseOilcoolingType(strBaseOilCoolingType)
                                mboolIsDisplayingInBase = True
                                cboBaseOilCoolingType.SelectedItem = strBaseOilCoolingType
                                mboolIsDisplayingInBase = False
                            Case noptions.Confirm
                                mobjBaseEquip.OilCoolerName = ResourcesUtil.GetString(903, LanguageSelection.Default)
                        End Select
                    End If
                ElseIf sender.Equals(cboBaseRefrigerant) Then
                    ' A confirmed refrigerant change affects more than the other two cases: it
                    ' sets three component names, for desuperheater, subcooler and supercharger.
                    If Not mobjRefrigerationController.IsRefrigerantTypeValid(mobjBaseEquip) Then
                        Select Case mobjRefrigerationController.ShowRefrigerantWarningBoxForCompressor(mobjBaseEquip, IsProposed)
                            Case noptions.Cancel
                                mobjBaseEquip.Refrigerant = Parser.ParseRefrigerant(strBaseRefrigerant)
                                mboolIsDisplayingInBase = True
                                cboBaseRefrigerant.SelectedItem = strBaseRefrigerant
                                mboolIsDisplayingInBase = False
                            Case noptions.Confirm
                                mobjBaseEquip.DesuperheaterName = ResourcesUtil.GetString(903, LanguageSelection.Default)
                                mobjBaseEquip.SubcoolerName = ResourcesUtil.GetString(903, LanguageSelection.Default)
                                mobjBaseEquip.SuperchargerName = ResourcesUtil.GetString(903, LanguageSelection.Default)
                        End Select
                    End If
                End If


            Else

                ' Proposed column mirror of the base branch, working on mobjProposedEquip and the
                ' proposed comboboxes. Previous values are again captured before the overwrite.
                strProposedCompressorType = Parser.CompressorTypeToString(mobjProposedEquip.CompressorType)
                strProposedOilCoolingType = Parser.OilcoolingTypeToString(mobjProposedEquip.Oil_Cooling)
                strProposedRefrigerant = Parser.RefrigerantToString(mobjProposedEquip.Refrigerant)
                mobjProposedEquip.CompressorType = Parser.ParseCompressorType(cboProposedCompressorType.Text)
                mobjProposedEquip.Refrigerant = Parser.ParseRefrigerant(cboProposedRefrigerant.Text)
                mobjProposedEquip.CalculationMethod = Parser.ParseCompressorEfficiencyCalculation(cboProposedCalculationMethod.Text)
                mobjProposedEquip.Oil_Cooling = Parser.ParseOilcoolingType(cboProposedOilCoolingType.Text)

                If sender.Equals(cboProposedCompressorType) Then
                    If Not mobjRefrigerationController.IsCompressorTypeValid(mobjProposedEquip) Then
                        ' IsProposed is True on this branch, so the controller is told the warning
                        ' concerns the proposed column.
                        Select Case mobjRefrigerationController.ShowCompressorTypeWarningBoxForCompressor(mobjProposedEquip, IsProposed)
                            Case noptions.Cancel
                                mobjProposedEquip.CompressorType = Parser.ParseCompressorType(strProposedCompressorType)
                                ' The proposed flag is used here rather than the base one,
                                ' matching the column whose combobox is written back.
                                mboolIsDisplayingInProposed = True
                                cboProposedCompressorType.SelectedItem = strProposedCompressorType
                                mboolIsDisplayingInProposed = False
                            Case noptions.Confirm
                                mobjProposedEquip.OilCoolerName = ResourcesUtil.GetString(903, LanguageSelection.Default)
                        End Select
                    End If
                ElseIf sender.Equals(cboProposedOilCoolingType) Then
                    If Not mobjRefrigerationController.IsOilcoolingTypeValid(mobjProposedEquip) Then
                        ' Oil cooling check for the proposed column. Cancel restores
                        ' strProposedOilCoolingType; Confirm sets OilCoolerName to resource string
                        ' 903.
                        Select Case mobjRefrigerationController.ShowOilCoolingWarningBoxForCompressor(mobjProposedEquip, IsProposed)
                            Case noptions.Cancel
                                mobjProposedEquip.Oil_Cooling = Parser.ParseOilcoolingType(strProposedOilCoolingType)
                                mboolIsDisplayingInProposed = True
                                cboProposedOilCoolingType.SelectedItem = strProposedOilCoolingType
                                mboolIsDisplayingInProposed = False
                            Case noptions.Confirm
                                mobjProposedEquip.OilCoolerName = ResourcesUtil.GetString(903, LanguageSelection.Default)
                        End Select
                    End If
                ElseIf sender.Equals(cboProposedRefrigerant) Then
                    ' Refrigerant check for the proposed column. Cancel restores
                    ' strProposedRefrigerant; Confirm sets the same three component names as in
                    ' the base branch.
                    If Not mobjRefrigerationController.IsRefrigerantTypeValid(mobjProposedEquip) Then
                        Select Case mobjRefrigerationController.ShowRefrigerantWarningBoxForCompressor(mobjProposedEquip, IsProposed)
                            Case noptions.Cancel
                                mobjProposedEquip.Refrigerant = Parser.ParseRefrigerant(strProposedRefrigerant)
                                mboolIsDisplayingInProposed = True
                                cboProposedRefrigerant.SelectedItem = strProposedRefrigerant
                                mboolIsDisplayingInProposed = False
                            Case noptions.Confirm
                                mobjProposedEquip.DesuperheaterName = ResourcesUtil.GetString(903, LanguageSelection.Default)
                                mobjProposedEquip.SubcoolerName = ResourcesUtil.GetString(903, LanguageSelection.Default)
                                mobjProposedEquip.SuperchargerName = ResourcesUtil.GetString(903, LanguageSelection.Default)
                        End Select
                    End If
                End If

            End If
        End Sub

#End Region


    End Class
End Namespace
