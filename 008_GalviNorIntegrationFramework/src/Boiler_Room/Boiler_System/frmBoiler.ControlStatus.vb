' Keeps the boiler form's input controls in step with the base and proposed boiler objects. One
' routine enables or disables the deaerator button and the combustion inputs from the boiler's
' current flags. Another recolours text boxes from a shared stack of validation items. Both take
' an IsProposed flag that chooses between the base controls with mobjBaseBoiler and the proposed
' controls with mobjProposedBoiler. The validation routine puts every stack item back in its
' original order, so the caller's stack is unchanged afterwards, and closing the form reports the
' form's name to mobjController.
Imports System.Windows.Forms
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util

Imports GalviNor.Integration.Framework.BaseFramework.ControlsStatus
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.BoilerCombustion_System
Imports Constants = GalviNor.Util.Constants

Namespace Boiler_Room.Boiler_System
Partial Public Class frmBoiler
    Inherits System.Windows.Forms.Form
    Implements IBoilerForm, IBoilerForm(Of Boiler), IBoilerForm(Of BoilerCombustion), IForm, IMultiLangualForm, IHelpForm

#Region " Member "

#End Region

    '   REQUIRED BY THE MS WINDOWS FORM DESIGNER

#Region " ERRORS MANAGEMENT "

    ''' <summary>
    ''' IsProposed False works only on the base controls and mobjBaseBoiler, and True only on the
    ''' proposed ones. If the chosen boiler is Nothing the routine returns at once, so every control
    ''' keeps whatever state it had.
    ''' </summary>
    Private Sub UpdateControlsStatus(ByVal IsProposed As Boolean)
        If Not IsProposed Then
            If Me.mobjBaseBoiler Is Nothing Then Return
            ' The show-deaerator button is enabled only when the boiler has a deaerator in place
            ' and the combo text differs from resource string 903. Because this uses And rather
            ' than AndAlso, both conditions are always evaluated.
            If Me.mobjBaseBoiler.HasDeaeratorInPlace And Me.cboBaseDeaeratorName.Text <> ResourcesUtil.GetString(903) Then
                Me.cmdBaseShowDeaerator.Enabled = True
            Else
                Me.cmdBaseShowDeaerator.Enabled = False
            End If
            ' Without combustion, every combustion-related input is disabled. The water heater box
            ' is also unticked, so an earlier choice does not stay selected while the user cannot
            ' change it.
            If Not Me.mobjBaseBoiler.IsUsingCombustion Then
                Me.txtBaseExcessAir.Enabled = False
                Me.lblBaseExcessAir.Enabled = False
                Me.txtBaseCO.Enabled = False
                Me.txtBaseCombustionAirInitialTemperature.Enabled = False
                Me.txtBaseCombustionAirHumidity.Enabled = False
                Me.chkBaseEconomizerInstalled.Enabled = False
                Me.txtBaseFlueGasTemperatureBeforeFeedwater.Enabled = False
                Me.txtBaseFlueGasFinalTemperature.Enabled = False
                Me.txtBaseFlueGasTemperatureBeforeAirHeater.Enabled = False
                Me.txtBaseSoothBlowing.Enabled = False
                Me.txtBasePulverization.Enabled = False
                Me.cmdBaseShowCombustionAirPreheating.Enabled = False
                Me.chkBaseHasWaterHeater.Enabled = False
                Me.chkBaseHasWaterHeater.Checked = False
            Else
                Me.txtBaseExcessAir.Enabled = True
                Me.lblBaseExcessAir.Enabled = True
                Me.txtBaseCO.Enabled = True
                Me.txtBaseCombustionAirInitialTemperature.Enabled = True
                Me.txtBaseCombustionAirHumidity.Enabled = True
                Me.chkBaseEconomizerInstalled.Enabled = True
                ' The three flue gas temperature boxes depend on one another. When the final
                ' temperature is read-only, its box is disabled, the before-feedwater box becomes
                ' editable, and the before-air-heater box follows IsUsingLoadPreheater. For
                ' example, with read-only True and IsUsingLoadPreheater False, only the
                ' before-feedwater box of the three is enabled. Otherwise only the final
                ' temperature box is editable.
                If Me.mobjBaseBoiler.Combustion.IsFluegasFinalTemperatureReadOnly Then
                    Me.txtBaseFlueGasFinalTemperature.Enabled = False
                    Me.txtBaseFlueGasTemperatureBeforeFeedwater.Enabled = True
                    Me.txtBaseFlueGasTemperatureBeforeAirHeater.Enabled = Me.mobjBaseBoiler.Combustion.IsUsingLoadPreheater
                Else
                    Me.txtBaseFlueGasFinalTemperature.Enabled = True
                    Me.txtBaseFlueGasTemperatureBeforeFeedwater.Enabled = False
                    Me.txtBaseFlueGasTemperatureBeforeAirHeater.Enabled = False
                End If
                Me.txtBaseSoothBlowing.Enabled = True
                Me.txtBasePulverization.Enabled = True
                Me.cmdBaseShowCombustionAirPreheating.Enabled = True
                Me.chkBaseHasWaterHeater.Enabled = True
            End If
        Else
            If Me.mobjProposedBoiler Is Nothing Then Return
            ' Same deaerator rule as the base side, but it tests the proposed boiler and the
            ' proposed deaerator combo.
            If Me.mobjProposedBoiler.HasDeaeratorInPlace And Me.cboProposedDeaeratorName.Text <> ResourcesUtil.GetString(903) Then
                Me.cmdProposedShowDeaerator.Enabled = True
            Else
                Me.cmdProposedShowDeaerator.Enabled = False
            End If
            ' Mirrors the base branch control for control, including unticking the proposed water
            ' heater box when combustion is off.
            If Not Me.mobjProposedBoiler.IsUsingCombustion Then
                Me.txtProposedCO.Enabled = False
                Me.txtProposedExcessAir.Enabled = False
                Me.lblProposedExcessAir.Enabled = False
                Me.txtProposedCombustionAirInitialTemperature.Enabled = False
                Me.txtProposedCombustionAirHumidity.Enabled = False
                Me.chkProposedEconomizerInstalled.Enabled = False
                Me.txtProposedFlueGasTemperatureBeforeFeedwater.Enabled = False
                Me.txtProposedFlueGasFinalTemperature.Enabled = False
                Me.txtProposedFlueGasTemperatureBeforeAirHeater.Enabled = False
                Me.txtProposedSoothBlowing.Enabled = False
                Me.txtProposedPulverization.Enabled = False
                Me.cmdProposedShowCombustionAirPreheating.Enabled = False
                Me.chkProposedHasWaterHeater.Enabled = False
                Me.chkProposedHasWaterHeater.Checked = False
            Else
                Me.txtProposedExcessAir.Enabled = True
                Me.txtProposedCO.Enabled = True
                Me.lblProposedExcessAir.Enabled = True
                Me.txtProposedCombustionAirInitialTemperature.Enabled = True
                Me.txtProposedCombustionAirHumidity.Enabled = True
                Me.chkProposedEconomizerInstalled.Enabled = True

                ' Same three-way choice as the base side, driven by the proposed boiler's
                ' combustion flags.
                If Me.mobjProposedBoiler.Combustion.IsFluegasFinalTemperatureReadOnly Then
                    Me.txtProposedFlueGasFinalTemperature.Enabled = False
                    Me.txtProposedFlueGasTemperatureBeforeFeedwater.Enabled = True
                    Me.txtProposedFlueGasTemperatureBeforeAirHeater.Enabled = Me.mobjProposedBoiler.Combustion.IsUsingLoadPreheater
                Else
                    Me.txtProposedFlueGasFinalTemperature.Enabled = True
                    Me.txtProposedFlueGasTemperatureBeforeFeedwater.Enabled = False
                    Me.txtProposedFlueGasTemperatureBeforeAirHeater.Enabled = False
                End If
                Me.txtProposedSoothBlowing.Enabled = True
                Me.txtProposedPulverization.Enabled = True
                Me.cmdProposedShowCombustionAirPreheating.Enabled = True
                Me.chkProposedHasWaterHeater.Enabled = True

            End If
        End If
    End Sub

    ''' <summary>
    ''' Every text box on the chosen side is first reset to the valid colour, and only then are
    ''' boxes with a matching error marked invalid. Without the reset, a box the user has corrected
    ''' since the last call would keep its invalid colour.
    ''' </summary>
    Private Sub UpdateInvalidTextbox(ByVal ErrorStack As Stack(Of ValidationItem), ByVal IsProposed As Boolean)
        ' Popped items are held here and pushed back later. Reversing twice restores the original
        ' order. For example, a stack with A on top and B beneath is popped A then B into myStack,
        ' leaving B on top. Popping myStack then pushes B and then A back, so A is on top again.
        Dim myStack As New Stack(Of ValidationItem)
        ' This initial instance is replaced by the first Pop. When the stack is empty it is never
        ' read.
        Dim err As New ValidationItem
        If Not IsProposed Then
            Me.txtBaseBoilerCapacity.ForeColor = Constants.VALID_FORECOLOR
            Me.txtBaseSteamProduced.ForeColor = Constants.VALID_FORECOLOR
            Me.txtBaseOperatingPressure.ForeColor = Constants.VALID_FORECOLOR
            Me.txtBaseExcessAir.ForeColor = Constants.VALID_FORECOLOR
            Me.txtBaseBlowdownPercent.ForeColor = Constants.VALID_FORECOLOR
            Me.txtBaseFlueGasTemperatureBeforeFeedwater.ForeColor = Constants.VALID_FORECOLOR
            Me.txtBaseFlueGasFinalTemperature.ForeColor = Constants.VALID_FORECOLOR
            Me.txtBaseCombustionAirInitialTemperature.ForeColor = Constants.VALID_FORECOLOR
            Me.txtBaseCombustionAirHumidity.ForeColor = Constants.VALID_FORECOLOR
            Me.txtBaseOperatingHours.ForeColor = Constants.VALID_FORECOLOR
            Me.txtBaseFlueGasTemperatureBeforeAirHeater.ForeColor = Constants.VALID_FORECOLOR
            ' Drains ErrorStack completely so that every item is inspected, not just the top one.
            While ErrorStack.Count > 0
                err = ErrorStack.Pop
                myStack.Push(err)
                ' An item belongs to the base side when its Name equals the form Name plus the
                ' base suffix string, or that same text preceded by resource string 906. Items for
                ' other forms, or for the proposed side, are still moved to myStack but change no
                ' colour.
                If err.Name = Me.Name & ResourcesUtil.GetString(STR_BASE_SMALL) _
                Or err.Name = ResourcesUtil.GetString(906) & Me.Name & ResourcesUtil.GetString(STR_BASE_SMALL) Then
                    Select Case err.PropertyID
                        Case enumBoiler.BoilerCapacity
                            Me.txtBaseBoilerCapacity.ForeColor = Constants.INVALID_FORECOLOR
                        Case enumBoiler.SteamProduction
                            Me.txtBaseSteamProduced.ForeColor = Constants.INVALID_FORECOLOR
                        Case enumBoiler.OperatingPressure
                            Me.txtBaseOperatingPressure.ForeColor = Constants.INVALID_FORECOLOR
                        Case enumBoiler.ExcessAir
                            Me.txtBaseExcessAir.ForeColor = Constants.INVALID_FORECOLOR
                        ' An O2InFlueGas item is matched but colours nothing on the base side.
                        Case enumBoiler.O2InFlueGas
                        Case enumBoiler.BlowdownRate
                            Me.txtBaseBlowdownPercent.ForeColor = Constants.INVALID_FORECOLOR
                        Case enumBoiler.FlueGasTempBeforeFeedwaterEcono
                            Me.txtBaseFlueGasTemperatureBeforeFeedwater.ForeColor = Constants.INVALID_FORECOLOR
                        Case enumBoiler.FluegasFinalTemperature
                            Me.txtBaseFlueGasFinalTemperature.ForeColor = Constants.INVALID_FORECOLOR
                        Case enumBoiler.CombustionAirInitialTemperature
                            Me.txtBaseCombustionAirInitialTemperature.ForeColor = Constants.INVALID_FORECOLOR
                        Case enumBoiler.HumidityAtInitialTemp
                            Me.txtBaseCombustionAirHumidity.ForeColor = Constants.INVALID_FORECOLOR
                        Case enumBoiler.OperatingHours
                            Me.txtBaseOperatingHours.ForeColor = Constants.INVALID_FORECOLOR
                        Case enumBoiler.TemperatureBeforeAirHeater
                            Me.txtBaseFlueGasTemperatureBeforeAirHeater.ForeColor = Constants.INVALID_FORECOLOR
                    End Select

                End If
            End While

            ' Refills ErrorStack from myStack so the caller gets back every item in its original
            ' order.
            While myStack.Count > 0
                ErrorStack.Push(myStack.Pop)
            End While

        Else

            ' The proposed side resets two boxes the base side lacks, CO and process steam
            ' reduction, so both can be marked invalid below.
            Me.txtProposedBoilerCapacity.ForeColor = Constants.VALID_FORECOLOR
            Me.txtProposedSteamProduced.ForeColor = Constants.VALID_FORECOLOR
            Me.txtProposedOperatingPressure.ForeColor = Constants.VALID_FORECOLOR
            Me.txtProposedExcessAir.ForeColor = Constants.VALID_FORECOLOR
            Me.txtProposedCO.ForeColor = Constants.VALID_FORECOLOR
            Me.txtProposedBlowdownPercent.ForeColor = Constants.VALID_FORECOLOR
            Me.txtProposedFlueGasTemperatureBeforeFeedwater.ForeColor = Constants.VALID_FORECOLOR
            Me.txtProposedFlueGasFinalTemperature.ForeColor = Constants.VALID_FORECOLOR
            Me.txtProposedCombustionAirInitialTemperature.ForeColor = Constants.VALID_FORECOLOR
            Me.txtProposedCombustionAirHumidity.ForeColor = Constants.VALID_FORECOLOR
            Me.txtProposedOperatingHours.ForeColor = Constants.VALID_FORECOLOR
            Me.txtProposedFlueGasTemperatureBeforeAirHeater.ForeColor = Constants.VALID_FORECOLOR
            Me.txtProposedProcessSteamReduction.ForeColor = Constants.VALID_FORECOLOR
            While ErrorStack.Count > 0
                err = ErrorStack.Pop
                myStack.Push(err)
                ' Matching works as on the base side, but uses the proposed suffix string instead
                ' of the base one.
                If err.Name = Me.Name & ResourcesUtil.GetString(STR_PROPOSED_SMALL) _
                Or err.Name = ResourcesUtil.GetString(906) & Me.Name & ResourcesUtil.GetString(STR_PROPOSED_SMALL) Then
                    Select Case err.PropertyID
                        Case enumBoiler.BoilerCapacity
                            Me.txtProposedBoilerCapacity.ForeColor = Constants.INVALID_FORECOLOR
                        Case enumBoiler.SteamProduction
                            Me.txtProposedSteamProduced.ForeColor = Constants.INVALID_FORECOLOR
                        Case enumBoiler.OperatingPressure
                            Me.txtProposedOperatingPressure.ForeColor = Constants.INVALID_FORECOLOR
                        Case enumBoiler.ExcessAir
                            Me.txtProposedExcessAir.ForeColor = Constants.INVALID_FORECOLOR
                        ' On the proposed side, an O2InFlueGas error marks the CO box invalid.
                        Case enumBoiler.O2InFlueGas
                            Me.txtProposedCO.ForeColor = Constants.INVALID_FORECOLOR
                        Case enumBoiler.BlowdownRate
                            Me.txtProposedBlowdownPercent.ForeColor = Constants.INVALID_FORECOLOR
                        Case enumBoiler.FlueGasTempBeforeFeedwaterEcono
                            Me.txtProposedFlueGasTemperatureBeforeFeedwater.ForeColor = Constants.INVALID_FORECOLOR
                        Case enumBoiler.FluegasFinalTemperature
                            Me.txtProposedFlueGasFinalTemperature.ForeColor = Constants.INVALID_FORECOLOR
                        Case enumBoiler.CombustionAirInitialTemperature
                            Me.txtProposedCombustionAirInitialTemperature.ForeColor = Constants.INVALID_FORECOLOR
                        Case enumBoiler.HumidityAtInitialTemp
                            Me.txtProposedCombustionAirHumidity.ForeColor = Constants.INVALID_FORECOLOR
                        Case enumBoiler.OperatingHours
                            Me.txtProposedOperatingHours.ForeColor = Constants.INVALID_FORECOLOR
                        Case enumBoiler.TemperatureBeforeAirHeater
                            Me.txtProposedFlueGasTemperatureBeforeAirHeater.ForeColor = Constants.INVALID_FORECOLOR
                        Case enumBoiler.ProcessSteamReduction
                            Me.txtProposedProcessSteamReduction.ForeColor = Constants.INVALID_FORECOLOR
                        ' These property IDs are matched but leave every colour as it is. Any ID
                        ' not listed in the Select also falls through with no effect.
                        Case enumBoiler.SoothBlowing
                        Case enumBoiler.WaterHeaterTargetTemperature
                        Case enumBoiler.Atomization
                        Case enumBoiler.OtherRelativeSteamUsage
                        Case enumBoiler.OtherConstantSteamUsage
                    End Select
                End If
            End While

            ' Restores ErrorStack to its original contents and order, as the base branch does.
            While myStack.Count > 0
                ErrorStack.Push(myStack.Pop)
            End While
        End If

    End Sub
    ''' <summary>
    ''' Runs on the form's FormClosed event and passes the form's Name to the controller, which is
    ''' the same name used above to match validation items.
    ''' </summary>
    Private Sub Form_Closed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        mobjController.FormClosed(Me.Name)
    End Sub


#End Region

End Class
End Namespace
