Imports Constants = GalviNor.Util.Constants
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util

Partial Public Class frmDiagramViewerRef
    Inherits System.Windows.Forms.Form
    Implements BaseFramework.View.IForm, BaseFramework.View.IMultiLangualForm

#Region "Display Validation"
    ''' <summary>
    ''' Colors which fields have invalid parameters red to signify to the user which fields are invalid.
    ''' </summary>
    ''' <remarks>Creation Date: (2012-02-23)</remarks>
    Private Sub UpdateInvalidTextbox(ByVal ErrorStack As Generic.Stack(Of BaseFramework.ValidationItem))
        'First reset all error display 
        Dim tmpStack As New Stack(Of BaseFramework.ValidationItem)
        Dim errorItem As New BaseFramework.ValidationItem
        ' Every field is first reset to the valid color so that a field fixed since the last call
        ' loses its red color; only items still on the stack turn red again.
        tbBaseIsentropicEfficiency.ForeColor = Constants.VALID_FORECOLOR
        tbBaseSpecificConsumption.ForeColor = Constants.VALID_FORECOLOR
        tbBaseCompressorCapacity.ForeColor = Constants.VALID_FORECOLOR
        tbBaseAverageLoad.ForeColor = Constants.VALID_FORECOLOR
        tbBaseOperatingHours.ForeColor = Constants.VALID_FORECOLOR
        tbBaseSuctionPressure.ForeColor = Constants.VALID_FORECOLOR
        tbBaseEvaporatorSuperheat.ForeColor = Constants.VALID_FORECOLOR
        tbBasePressureDropInSuctionLine.ForeColor = Constants.VALID_FORECOLOR
        tbBaseHeatIngress.ForeColor = Constants.VALID_FORECOLOR
        tbBaseCondenserPressure.ForeColor = Constants.VALID_FORECOLOR
        tbBasePressureDropInDischargeLine.ForeColor = Constants.VALID_FORECOLOR
        tbBaseDischargeTemperature.ForeColor = Constants.VALID_FORECOLOR
        tbBaseCondenserSubcooling.ForeColor = Constants.VALID_FORECOLOR
        tbBaseOilReturnTemp.ForeColor = Constants.VALID_FORECOLOR
        tbBaseMotorEfficiency.ForeColor = Constants.VALID_FORECOLOR
        tbBaseMotorSize.ForeColor = Constants.VALID_FORECOLOR
        tbProposedRefrigerationLoadReduction.ForeColor = Constants.VALID_FORECOLOR

        ' The stack is emptied here and rebuilt below, so the caller gets the same items back in
        ' the same order. For example, with A on top of B, popping gives A then B into tmpStack (B
        ' on top), and pushing back gives B then A, with A on top again. A Nothing stack throws
        ' here.
        While ErrorStack.Count > 0
            errorItem = ErrorStack.Pop
            tmpStack.Push(errorItem)
            ' Only items whose name matches this form's name plus the suffix from resource 900 or
            ' 901 apply to this form. Both sides are lowered, so the match ignores case.
            If errorItem.Name.ToLower = (Me.Name & ResourcesUtil.GetString(STR_BASE_BRACKETS, LanguageSelection.Current)).ToLower Or _
               errorItem.Name.ToLower = (Me.Name & ResourcesUtil.GetString(STR_PROPOSED_BRACKETS, LanguageSelection.Current)).ToLower Then
                ' Property IDs map one to one onto text boxes. An ID not listed here, such as 21
                ' or 26, is skipped and leaves no field red.
                Select Case errorItem.PropertyID
                    Case 5
                        tbBaseIsentropicEfficiency.ForeColor = Constants.INVALID_FORECOLOR
                    Case 6
                        tbBaseSpecificConsumption.ForeColor = Constants.INVALID_FORECOLOR
                    Case 19
                        tbBaseCompressorCapacity.ForeColor = Constants.INVALID_FORECOLOR
                    Case 7
                        tbBaseAverageLoad.ForeColor = Constants.INVALID_FORECOLOR
                    Case 27
                        tbProposedRefrigerationLoadReduction.ForeColor = Constants.INVALID_FORECOLOR
                    Case 8
                        tbBaseOperatingHours.ForeColor = Constants.INVALID_FORECOLOR
                    Case 9
                        tbBaseSuctionPressure.ForeColor = Constants.INVALID_FORECOLOR
                    Case 10
                        tbBaseEvaporatorSuperheat.ForeColor = Constants.INVALID_FORECOLOR
                    Case 11
                        tbBasePressureDropInSuctionLine.ForeColor = Constants.INVALID_FORECOLOR
                    Case 12
                        tbBaseHeatIngress.ForeColor = Constants.INVALID_FORECOLOR
                    Case 13
                        tbBaseCondenserPressure.ForeColor = Constants.INVALID_FORECOLOR
                    Case 14
                        tbBasePressureDropInDischargeLine.ForeColor = Constants.INVALID_FORECOLOR
                    Case 15
                        tbBaseDischargeTemperature.ForeColor = Constants.INVALID_FORECOLOR
                    Case 16
                        tbBaseCondenserSubcooling.ForeColor = Constants.INVALID_FORECOLOR
                    Case 17
                        tbBaseOilReturnTemp.ForeColor = Constants.INVALID_FORECOLOR
                    Case 18
                        tbBaseMotorEfficiency.ForeColor = Constants.INVALID_FORECOLOR
                    Case 20
                        tbBaseMotorSize.ForeColor = Constants.INVALID_FORECOLOR
                End Select
            End If
        End While
        ' Restores the caller's stack, so the same stack can be passed on to other views after
        ' this call.
        While tmpStack.Count > 0
            ErrorStack.Push(tmpStack.Pop)
        End While
        ' The two conditions are opposite, so exactly one of the two refreshes runs on every call.
        If showBase Then
            mobjFormCompressor.RefreshBaseEquipment()
        End If
        If Not showBase Then
            mobjFormCompressor.RefreshProposedEquipment()
        End If
    End Sub

    ''' <summary>
    '''  Verify if the setting used in the combobox selected is possible with the setting of the other objects
    '''  and warn the user on an incompatibility
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <remarks>
    ''' Creation Date:  Dec 16,20111</remarks>
    Private Sub ValidateCombobox(ByVal sender As Object, ByVal IsProposed As Boolean)
        ' Both branches run the same steps, one on the base equipment and one on the proposed
        ' equipment. The proposed branch still reads the cboBase combo boxes and passes True to
        ' the warning boxes.
        If Not IsProposed Then
            'get the initial settings of the controls before any modification is done by the user
            'need these setting to change back when its not compatible
            Dim oldCompressorType As String = Parser.CompressorTypeToString(mobjBaseEquip.CompressorType)
            ' The old values are captured as strings before the equipment is changed below. If
            ' they were read after, a revert would restore the new selection instead of the old
            ' one.
            Dim oldOilcoolingType As String = Parser.OilcoolingTypeToString(mobjBaseEquip.Oil_Cooling)
            Dim oldrefrigerant As String = Parser.RefrigerantToString(mobjBaseEquip.Refrigerant)
            'Get the new settings from the controls
            'make sure the new values are set to the masterDeviceSetup object as the master device setup object is used
            'to run test to see if there are any incompatibility
            mobjBaseEquip.CompressorType = Parser.ParseCompressorType(cboBaseCompressorType.Text)
            ' All four selections are written to the equipment, not just the one that raised the
            ' event, because the validity checks run on the equipment object. These values stay in
            ' place unless a revert below undoes one.
            mobjBaseEquip.Refrigerant = Parser.ParseRefrigerant(cboBaseRefrigerant.Text)
            ' The calculation method is copied but never checked against the other settings here.
            mobjBaseEquip.CalculationMethod = Parser.ParseCompressorEfficiencyCalculation(cboBaseCalculationMethod.Text)
            mobjBaseEquip.Oil_Cooling = Parser.ParseOilcoolingType(cboBaseOilCoolingType.Text)
            'Test the new values with the rest of the devicesetup parameters to see if there are any incompatibility
            'if there is show a warning to user for incompatibility
            'if the user chooses yes then set the changed value and revert back the other control that are incompatible
            'if user chooses to cancel revert back the modified control to old values
            If sender.Equals(cboBaseCompressorType) Then
                ' Only the property matching the sender is checked, so a combination that was
                ' already invalid in another field raises no warning here.
                If Not mobjRefrigerationController.IsCompressorTypeValid(Me.mobjBaseEquip) Then
                    ' A result of 0 undoes the change and 1 keeps it and clears the dependent
                    ' item. Any other result changes nothing, and the new value stays on the
                    ' equipment.
                    Select Case mobjRefrigerationController.ShowCompressorTypeWarningBoxForCompressor(mobjBaseEquip, False)
                        Case 0
                            'revert the modified control to its old value
                            mobjBaseEquip.CompressorType = Parser.ParseCompressorType(oldCompressorType)
                            ' Setting SelectedItem raises the combo box's selection change events
                            ' right away, so the flag has to be True before the assignment and
                            ' lowered only after it.
                            mboolIsDisplayingInBase = True
                            ' The equipment is restored first and the control second, so both
                            ' agree again once the events raised by this assignment have run.
                            cboBaseCompressorType.SelectedItem = oldCompressorType
                            mboolIsDisplayingInBase = False
                        ' The new compressor type is kept. The only dependent item cleared is the
                        ' oil cooler, which is set to the text of resource 903.
                        Case 1
                            'reset the other control that are incompatible to its default value
                            mobjBaseEquip.OilCoolerName = ResourcesUtil.GetString(NONE_CAPTION, LanguageSelection.Current)
                    End Select
                End If

            ElseIf sender.Equals(cboBaseOilCoolingType) Then
                If Not mobjRefrigerationController.IsOilcoolingTypeValid(Me.mobjBaseEquip) Then
                    ' The second argument is False for base equipment and True for proposed
                    ' equipment.
                    Select Case mobjRefrigerationController.ShowOilCoolingWarningBoxForCompressor(mobjBaseEquip, False)
                        Case 0
                            'revert the modified control to its old value
                            mobjBaseEquip.Oil_Cooling = Parser.ParseOilcoolingType(oldOilcoolingType)
                            mboolIsDisplayingInBase = True
                            cboBaseOilCoolingType.SelectedItem = oldOilcoolingType
                            mboolIsDisplayingInBase = False
                        ' As with the compressor type, keeping a new oil cooling type clears only
                        ' the oil cooler name.
                        Case 1
                            'reset the other incompatible fields
                            'reset offending field to their default value
                            mobjBaseEquip.OilCoolerName = ResourcesUtil.GetString(NONE_CAPTION, LanguageSelection.Current)
                    End Select
                End If


            ElseIf sender.Equals(cboBaseRefrigerant) Then
                'Verify Compatibility
                If Not mobjRefrigerationController.IsRefrigerantTypeValid(Me.mobjBaseEquip) Then
                    Select Case mobjRefrigerationController.ShowRefrigerantWarningBoxForCompressor(mobjBaseEquip, False)
                        Case 0
                            'revert the modified control to its old value
                            mobjBaseEquip.Refrigerant = Parser.ParseRefrigerant(oldrefrigerant)
                            mboolIsDisplayingInBase = True
                            cboBaseRefrigerant.SelectedItem = oldrefrigerant
                            mboolIsDisplayingInBase = False
                        ' A kept refrigerant clears three dependent items: desuperheater,
                        ' subcooler and supercharger. The oil cooler is left as it is.
                        Case 1
                            'reset the other incompatible fields
                            mobjBaseEquip.DesuperheaterName = ResourcesUtil.GetString(NONE_CAPTION, LanguageSelection.Current)
                            mobjBaseEquip.SubcoolerName = ResourcesUtil.GetString(NONE_CAPTION, LanguageSelection.Current)
                            mobjBaseEquip.SuperchargerName = ResourcesUtil.GetString(NONE_CAPTION, LanguageSelection.Current)
                    End Select
                End If
            End If
        Else
            'get the initial settings of the controls before any modification is done by the user
            'need these setting to change back when its not compatible
            Dim oldCompressorType As String = Parser.CompressorTypeToString(mobjProposedEquip.CompressorType)
            ' These old values are captured before the new selections are written over them, as in
            ' the base branch.
            Dim oldOilcoolingType As String = Parser.OilcoolingTypeToString(mobjProposedEquip.Oil_Cooling)
            Dim oldrefrigerant As String = Parser.RefrigerantToString(mobjProposedEquip.Refrigerant)
            'Get the new settings from the controls
            'make sure the new values are set to the masterDeviceSetup object as the master device setup object is used
            'to run test to see if there are any incompatibility
            mobjProposedEquip.CompressorType = Parser.ParseCompressorType(cboBaseCompressorType.Text)
            ' The proposed equipment takes its values from the cboBase combo boxes, the same
            ' controls used in the base branch.
            mobjProposedEquip.Refrigerant = Parser.ParseRefrigerant(cboBaseRefrigerant.Text)
            mobjProposedEquip.CalculationMethod = Parser.ParseCompressorEfficiencyCalculation(cboBaseCalculationMethod.Text)
            mobjProposedEquip.Oil_Cooling = Parser.ParseOilcoolingType(cboBaseOilCoolingType.Text)
            'Test the new values with the rest of the devicesetup parameters to see if there are any incompatibility
            'if there is show a warning to user for incompatibility
            'if the user chooses yes then set the changed value and revert back the other control that are incompatible
            'if user chooses to cancel revert back the modified control to old values
            If sender.Equals(cboBaseCompressorType) Then
                If Not mobjRefrigerationController.IsCompressorTypeValid(Me.mobjProposedEquip) Then
                    ' True marks the proposed equipment for the warning box.
                    Select Case mobjRefrigerationController.ShowCompressorTypeWarningBoxForCompressor(mobjProposedEquip, True)
                        Case 0
                            'revert the modified control to its old value
                            mobjProposedEquip.CompressorType = Parser.ParseCompressorType(oldCompressorType)
                            ' The same flag is used for proposed equipment, so it does not show
                            ' which equipment is being displayed.
                            mboolIsDisplayingInBase = True
                            cboBaseCompressorType.SelectedItem = oldCompressorType
                            mboolIsDisplayingInBase = False
                        Case 1
                            'reset the other control that are incompatible to its default value
                            mobjProposedEquip.OilCoolerName = ResourcesUtil.GetString(NONE_CAPTION, LanguageSelection.Current)
                    End Select
                End If
            ElseIf sender.Equals(cboBaseOilCoolingType) Then
                If Not mobjRefrigerationController.IsOilcoolingTypeValid(Me.mobjProposedEquip) Then
                    Select Case mobjRefrigerationController.ShowOilCoolingWarningBoxForCompressor(mobjProposedEquip, True)
                        Case 0
                            'revert the modified control to its old value
                            mobjProposedEquip.Oil_Cooling = Parser.ParseOilcoolingType(oldOilcoolingType)
                            mboolIsDisplayingInBase = True
                            cboBaseOilCoolingType.SelectedItem = oldOilcoolingType
                            mboolIsDisplayingInBase = False
                        Case 1
                            'reset the other incompatible fields
                            'reset offending field to their default value
                            mobjProposedEquip.OilCoolerName = ResourcesUtil.GetString(NONE_CAPTION, LanguageSelection.Current)
                    End Select
                End If
            ElseIf sender.Equals(cboBaseRefrigerant) Then
                'Verify Compatibility
                If Not mobjRefrigerationController.IsRefrigerantTypeValid(Me.mobjProposedEquip) Then
                    Select Case mobjRefrigerationController.ShowRefrigerantWarningBoxForCompressor(mobjProposedEquip, True)
                        Case 0
                            'revert the modified control to its old value
                            mobjProposedEquip.Refrigerant = Parser.ParseRefrigerant(oldrefrigerant)
                            mboolIsDisplayingInBase = True
                            cboBaseRefrigerant.SelectedItem = oldrefrigerant
                            mboolIsDisplayingInBase = False
                        Case 1
                            'reset the other incompatible fields
                            mobjProposedEquip.DesuperheaterName = ResourcesUtil.GetString(NONE_CAPTION, LanguageSelection.Current)
                            mobjProposedEquip.SubcoolerName = ResourcesUtil.GetString(NONE_CAPTION, LanguageSelection.Current)
                            mobjProposedEquip.SuperchargerName = ResourcesUtil.GetString(NONE_CAPTION, LanguageSelection.Current)
                    End Select
                End If
            End If
        End If

    End Sub
#End Region
End Class
