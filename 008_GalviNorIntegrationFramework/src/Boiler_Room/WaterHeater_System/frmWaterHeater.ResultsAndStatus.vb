' Shows the proposed heater's radiation data in the units the user picked, checks the base and
' proposed water heaters, and marks the text boxes of fields that failed. It also enables or
' disables inputs depending on which heater objects exist and what they contain, and stores new
' display units when a unit combo changes. The two heater fields are shared state: when one of
' them is Nothing, that side is treated as absent, its controls are disabled and its checks are
' skipped. The flag mboolIsloading is set whenever code changes a unit combo itself, so the
' unit-change handlers ignore that change instead of saving it back and refreshing again.
' ValidateForm runs the base check before the proposed one on a single stack, and each check
' raises ValidationError and recolours its own side.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.BoilerCombustion_System
Imports GalviNor.Combustion
Imports GalviNor.Units
Imports GalviNor.Units.Energy_Flow
Imports GalviNor.Units.Temperature
Imports GalviNor.Units.Surface
Imports GalviNor.Util
Imports GalviNor.Physics.Fuels
Imports GalviNor.Integration.Framework.Boiler_Room.Common
Imports GalviNor.Combustion.Combustion_System.Combustor.Heater
Imports GalviNor.Integration.LanguageResources
Imports Constants = GalviNor.Util.Constants
Namespace Boiler_Room.WaterHeater_System
Partial Public Class frmWaterHeater
    Inherits System.Windows.Forms.Form
    Implements IBoilerForm(Of WaterHeater)
#Region "Functions"
#Region "Refresh"
    ''' <summary>
    ''' For each of the three radiation quantities, looks up the stored display unit and uses the
    ''' base unit if there is none. It moves the unit combo only when it shows something else, then
    ''' writes the converted values with fixed decimals: surface 1, surface temperature 0,
    ''' emissivity 2, ambient 0.
    ''' </summary>
    Private Sub RefreshProposedOptionalInformation()
        If (mobjProposedWaterHeater Is Nothing) Then Exit Sub
        ' TryCast returns Nothing both when no unit is stored and when the stored object is not a
        ' Surface.Unit, so the next line handles both cases by falling back to the base unit.
        Dim RadiationSurface_Unit As Surface.Unit = TryCast(mobjController.UnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, enumWaterHeater.RadiationSurface), Surface.Unit)
        If (RadiationSurface_Unit Is Nothing) Then RadiationSurface_Unit = Surface.Unit.Baseunit
        ' The flag is set around the assignment so that a change handler which checks
        ' mboolIsloading treats this programmatic selection as loading and does not store or
        ' refresh.
        If (Not UcCoolRadiationsurfaceUnit.ComboBox1.SelectedItem.Equals(RadiationSurface_Unit)) Then
            mboolIsloading = True
            UcCoolRadiationsurfaceUnit.ComboBox1.SelectedItem = RadiationSurface_Unit
            mboolIsloading = False
        End If

        Dim RadiationTemperature_Unit As Temperature.Unit = TryCast(mobjController.UnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, enumWaterHeater.RadiationTemperature), Temperature.Unit)
        If (RadiationTemperature_Unit Is Nothing) Then RadiationTemperature_Unit = Temperature.Unit.BaseUnit
        If (Not UcCoolRadiationTemperatureUnit.ComboBox1.SelectedItem.Equals(RadiationTemperature_Unit)) Then
            mboolIsloading = True
            UcCoolRadiationTemperatureUnit.ComboBox1.SelectedItem = RadiationTemperature_Unit
            mboolIsloading = False
        End If
        ' Ambient temperature is looked up by the literal property ID 26, the same ID that
        ' UpdateInvalidTextbox maps to the ambient temperature text box.
        Dim AMBIANT_Unit As Temperature.Unit = TryCast(mobjController.UnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 26), Temperature.Unit)
        If (AMBIANT_Unit Is Nothing) Then AMBIANT_Unit = Temperature.Unit.BaseUnit
        If (Not UcCoolAmbientTemperatureUnit.ComboBox1.SelectedItem.Equals(AMBIANT_Unit)) Then
            mboolIsloading = True
            UcCoolAmbientTemperatureUnit.ComboBox1.SelectedItem = AMBIANT_Unit
            mboolIsloading = False
        End If
        ' Value(unit) returns the quantity converted into the unit chosen above, so the text
        ' always matches the unit the combo shows.
        txtProposedOptionalRadiationSurface.Text = UtilModule.FormatNumber(mobjProposedWaterHeater.RadiationSurface.Value(RadiationSurface_Unit), 1)
        txtProposedOptionalSurfaceTemperature.Text = UtilModule.FormatNumber(mobjProposedWaterHeater.RadiationTemperature.Value(RadiationTemperature_Unit), 0)
        txtProposedOptionalEmissivityFactor.Text = UtilModule.FormatNumber(mobjProposedWaterHeater.EmissivityFactor, 2)
        txtProposedAmbientTemperature.Text = UtilModule.FormatNumber(mobjProposedWaterHeater.AmbiantTemperature.Value(AMBIANT_Unit), 0)
    End Sub
    Private Sub RefreshBaseResults()
        If (mobjBaseWaterHeater Is Nothing) Then Exit Sub

    End Sub
    Private Sub RefreshProposedResults()
        If (mobjProposedWaterHeater Is Nothing) Then Exit Sub

    End Sub
#End Region
#Region "Interface"
    ''' <summary>
    ''' IsProposed is not used. The content type is taken from the base heater when it exists,
    ''' otherwise from the proposed one, and it stays unchanged when neither exists.
    ''' </summary>
    Public Sub ReloadObject(ByVal IsProposed As Boolean) Implements Boiler_Room.Boilerroom_System.IBoilerForm.ReloadObject
        If Not (mobjBaseWaterHeater Is Nothing) Then
            menumContent = mobjBaseWaterHeater.ContentType
        ElseIf Not (mobjProposedWaterHeater Is Nothing) Then
            menumContent = mobjProposedWaterHeater.ContentType
        End If
    End Sub

    ''' <summary>
    ''' Validates the base heater onto the given stack, or onto a new stack when none is passed.
    ''' With no base heater the stack comes back untouched and no event is raised. Combustion
    ''' results are adjusted first, then the heater's own checks are added, the base text boxes are
    ''' recoloured and the whole stack is reported.
    ''' </summary>
    Public Function ValidateBase(Optional ByVal ValidationItems As Generic.Stack(Of BaseFramework.ValidationItem) = Nothing) As Stack(Of ValidationItem) Implements IBoilerForm(Of WaterHeater).ValidateBase
        If (ValidationItems Is Nothing) Then ValidationItems = New Stack(Of ValidationItem)
        If (mobjBaseWaterHeater Is Nothing) Then Return ValidationItems

        If (Not mobjBaseWaterHeater Is Nothing AndAlso mobjBaseWaterHeater.IsUsingCombustion) Then
            ValidationItems = mobjBaseWaterHeater.Combustion.ValidateEquipment(ResourcesUtil.GetString(STR_BASE_SMALL), ValidationItems)
            ' This pass pops every item on the stack, including items the caller passed in, not
            ' only those the combustion check just added. Popping into MyTmp reverses the order
            ' and popping back reverses it again, so the remaining items keep their original
            ' order.
            If (ValidationItems.Count > 0) Then
                Dim MyTmp As New Stack(Of ValidationItem)
                Dim TmpItem As New ValidationItem
                While (ValidationItems.Count > 0)
                    TmpItem = ValidationItems.Pop
                    ' Shifting ID 14 by COMBUSTION_PROPERTY_INDICATOR keeps a combustion item away
                    ' from the equipment's own ID 14. For example, 14 becomes 14 +
                    ' COMBUSTION_PROPERTY_INDICATOR, so the Case 14 branch in UpdateInvalidTextbox
                    ' does not flag operating hours for it.
                    If (TmpItem.PropertyID = 14) Then TmpItem.PropertyID = TmpItem.PropertyID + COMBUSTION_PROPERTY_INDICATOR
                    ' Items are matched on their localized comment text, so the acid dew point
                    ' message after the economizer is dropped here and never reaches the caller or
                    ' the event.
                    If (TmpItem.Comment <> ResourcesUtil.GetString(STR_FLUE_GAS_TEMP_AFTER_ECONOMIZER_BELOW_ACID_DEW_POINT)) Then MyTmp.Push(TmpItem)
                End While
                While (MyTmp.Count > 0)
                    ValidationItems.Push(MyTmp.Pop)
                End While
            End If
        End If
        ' DirectCast throws InvalidCastException if the heater object does not implement
        ' IValidateEquipment.
        ValidationItems = DirectCast(mobjBaseWaterHeater, IValidateEquipment).ValidateEquipment(ResourcesUtil.GetString(STR_BASE_SMALL), ValidationItems)
        ' Recolouring must come after both checks so that it sees every item. It pops the stack
        ' and pushes everything back, so the stack returned is unchanged.
        UpdateInvalidTextbox(ValidationItems, False)
        ' The event carries the whole accumulated stack, including anything passed in, not only
        ' what the base checks added.
        RaiseEvent ValidationError(Me, New ValidationArgs(ValidationItems))
        Return ValidationItems
    End Function
    ''' <summary>
    ''' Base is validated before proposed on the same stack. ValidateProposed reworks only the items
    ''' above the count it found on entry, so base items remain as they are. ValidationError is
    ''' raised once by each side, so twice in all.
    ''' </summary>
    Public Function ValidateForm(Optional ByVal ValidationItems As Generic.Stack(Of BaseFramework.ValidationItem) = Nothing) As Generic.Stack(Of BaseFramework.ValidationItem) Implements IBoilerForm.ValidateForm
        If (ValidationItems Is Nothing) Then ValidationItems = New Stack(Of ValidationItem)
        ValidationItems = ValidateBase(ValidationItems)
        ValidationItems = ValidateProposed(ValidationItems)
        Return ValidationItems
    End Function
    Public Function ValidateProposed(Optional ByVal ValidationItems As Generic.Stack(Of BaseFramework.ValidationItem) = Nothing) As Generic.Stack(Of BaseFramework.ValidationItem) Implements IBoilerForm(Of WaterHeater).ValidateProposed
        If (ValidationItems Is Nothing) Then ValidationItems = New Stack(Of ValidationItem)
        If (mobjProposedWaterHeater Is Nothing) Then Return ValidationItems

        If (Not mobjProposedWaterHeater Is Nothing AndAlso mobjProposedWaterHeater.IsUsingCombustion) Then
            ' Records where the caller's items end. For example, 3 base items on entry plus 2 from
            ' the combustion check gives a count of 5, and the loop below pops only the top 2.
            Dim PreviousCount As Integer = ValidationItems.Count
            ValidationItems = mobjProposedWaterHeater.Combustion.ValidateEquipment(ResourcesUtil.GetString(STR_PROPOSED_SMALL), ValidationItems)
            ' This test is on the whole stack. The bound that actually protects earlier items is
            ' the PreviousCount check in the loop below.
            If (ValidationItems.Count > 0) Then
                Dim MyTmp As New Stack(Of ValidationItem)
                Dim TmpItem As New ValidationItem
                While (ValidationItems.Count > PreviousCount)
                    TmpItem = ValidationItems.Pop
                    ' This pass covers only the items the combustion check added. Items the caller
                    ' passed in, such as the base results from ValidateForm, stay below untouched.
                    If (TmpItem.PropertyID = 14) Then TmpItem.PropertyID = TmpItem.PropertyID + COMBUSTION_PROPERTY_INDICATOR
                    If (TmpItem.Comment <> ResourcesUtil.GetString(STR_FLUE_GAS_TEMP_AFTER_ECONOMIZER_BELOW_ACID_DEW_POINT)) Then MyTmp.Push(TmpItem)
                End While
                While (MyTmp.Count > 0)
                    ValidationItems.Push(MyTmp.Pop)
                End While
            End If
        End If
        ' DirectCast throws InvalidCastException if the proposed heater does not implement
        ' IValidateEquipment.
        ValidationItems = DirectCast(mobjProposedWaterHeater, IValidateEquipment).ValidateEquipment(ResourcesUtil.GetString(STR_PROPOSED_SMALL), ValidationItems)
        UpdateInvalidTextbox(ValidationItems, True)
        RaiseEvent ValidationError(Me, New ValidationArgs(ValidationItems))
        Return ValidationItems
    End Function
    ''' <summary>
    ''' Resets every input text box on one side to the valid colour. It then empties the stack into
    ''' a temporary stack, marking a box invalid when an item belongs to this form and side, and
    ''' finally pushes everything back so the caller's stack ends with the same items in the same
    ''' order.
    ''' </summary>
    Private Sub UpdateInvalidTextbox(ByVal ErrorStack As Generic.Stack(Of BaseFramework.ValidationItem), ByVal IsProposed As Boolean)
        Dim myTmpStack As New Stack(Of ValidationItem)
        Dim tmpValidationItem As New ValidationItem
        If (Not IsProposed) Then
            txtBaseMakeupWaterTemperature.ForeColor = Constants.VALID_FORECOLOR
            txtBaseReturnPercentage.ForeColor = Constants.VALID_FORECOLOR
            txtBaseFlow.ForeColor = Constants.VALID_FORECOLOR
            txtBaseCpIn.ForeColor = Constants.VALID_FORECOLOR
            txtBaseCpOut.ForeColor = Constants.VALID_FORECOLOR
            txtBaseTemperatureIn.ForeColor = Constants.VALID_FORECOLOR
            txtBaseTemperatureOut.ForeColor = Constants.VALID_FORECOLOR
            txtBaseExcessAir.ForeColor = Constants.VALID_FORECOLOR
            txtBaseRelativeHumidity.ForeColor = Constants.VALID_FORECOLOR
            txtBaseFlueGasFinalTemperature.ForeColor = Constants.VALID_FORECOLOR
            txtBaseOptionalEmissivityFactor.ForeColor = Constants.VALID_FORECOLOR
            txtBaseOptionalOperatingHours.ForeColor = Constants.VALID_FORECOLOR
            txtBaseOptionalRadiationSurface.ForeColor = Constants.VALID_FORECOLOR
            txtBaseOptionalSurfaceTemperature.ForeColor = Constants.VALID_FORECOLOR
            txtBaseAmbientTemperature.ForeColor = Constants.VALID_FORECOLOR
            txtBaseCombustionAirTemperature.ForeColor = Constants.VALID_FORECOLOR
            ' An item from another form or from the other side is still moved to the temporary
            ' stack, so it is restored even though it colours nothing.
            While (ErrorStack.Count > 0)
                tmpValidationItem = ErrorStack.Pop
                myTmpStack.Push(tmpValidationItem)
                ' An item matches when its Name is the form name plus the localized base suffix,
                ' either on its own or preceded by resource string 906. Or evaluates both
                ' comparisons, which only costs an extra string lookup.
                If (tmpValidationItem.Name = Me.Name & ResourcesUtil.GetString(STR_BASE_SMALL) Or tmpValidationItem.Name = ResourcesUtil.GetString(906) & Me.Name & ResourcesUtil.GetString(STR_BASE_SMALL)) Then
                    ' Each property ID selects one text box. IDs 7 and 15 to 23 match a case but
                    ' change nothing. Any other ID, including a combustion ID 14 that was shifted
                    ' earlier, falls through without colouring.
                    Select Case tmpValidationItem.PropertyID
                        ' Both 9 and 114 mark the relative humidity box.
                        Case Is = 9, 114 'Relative Humidity
                            txtBaseRelativeHumidity.ForeColor = Constants.INVALID_FORECOLOR
                        Case Is = 5
                            'cp in
                            txtBaseCpIn.ForeColor = Constants.INVALID_FORECOLOR
                        Case Is = 6
                            'cp out
                            txtBaseCpOut.ForeColor = Constants.INVALID_FORECOLOR
                        Case Is = 25
                            'mass flow rate
                            txtBaseFlow.ForeColor = Constants.INVALID_FORECOLOR

                        Case Is = 10
                            'Flue Gas Final Temperature
                            txtBaseFlueGasFinalTemperature.ForeColor = Constants.INVALID_FORECOLOR
                        Case Is = 24
                            'Makeup Water Temperature
                            txtBaseMakeupWaterTemperature.ForeColor = Constants.INVALID_FORECOLOR
                        Case Is = 14
                            'operating hours
                            txtBaseOptionalOperatingHours.ForeColor = Constants.INVALID_FORECOLOR

                        Case Is = 13
                            'emissivity
                            txtBaseOptionalEmissivityFactor.ForeColor = Constants.INVALID_FORECOLOR
                        Case Is = 11
                            'Radiation surface
                            txtBaseOptionalRadiationSurface.ForeColor = Constants.INVALID_FORECOLOR
                        Case Is = 12
                            'radiation temperature
                            txtBaseOptionalSurfaceTemperature.ForeColor = Constants.INVALID_FORECOLOR

                        Case Is = 8
                            'return %
                            txtBaseReturnPercentage.ForeColor = Constants.INVALID_FORECOLOR
                        Case Is = 3
                            'T in
                            txtBaseTemperatureIn.ForeColor = Constants.INVALID_FORECOLOR
                        Case Is = 4
                            'T out
                            txtBaseTemperatureOut.ForeColor = Constants.INVALID_FORECOLOR
                        Case Is = 26
                            'Ambiant Temperature
                            txtBaseAmbientTemperature.ForeColor = Constants.INVALID_FORECOLOR
                        Case Is = 27
                            'Combustion Air Temperature
                            txtBaseCombustionAirTemperature.ForeColor = Constants.INVALID_FORECOLOR

                        Case Is = 7
                            'Flow rate
                        Case Is = 15
                            'efficiency
                        Case Is = 16
                            'Heat Balance
                        Case Is = 17
                            'exhaust loss
                        Case Is = 18
                            'jacket loss
                        Case Is = 19
                            'extra loss
                        Case Is = 20
                            'fuel consumption
                        Case Is = 21
                            'heat extraction
                        Case Is = 22
                            'thermal input
                        Case Is = 23
                            'heat loss
                    End Select
                End If
            End While
            ' Pops from the temporary stack, which was filled in reverse, so pushing back restores
            ' the original top-to-bottom order.
            While (myTmpStack.Count > 0)
                ErrorStack.Push(myTmpStack.Pop)
            End While
        Else
            ' This branch mirrors the base branch with the proposed text boxes and suffix, so a
            ' change to one side's ID mapping needs the same change on the other.
            txtProposedRelativeHumidity.ForeColor = Constants.VALID_FORECOLOR
            txtProposedCpIn.ForeColor = Constants.VALID_FORECOLOR
            txtProposedCpOut.ForeColor = Constants.VALID_FORECOLOR
            txtProposedExcessAir.ForeColor = Constants.VALID_FORECOLOR
            txtProposedFlow.ForeColor = Constants.VALID_FORECOLOR
            txtProposedFlueGasFinalTemperature.ForeColor = Constants.VALID_FORECOLOR
            txtProposedMakeupWaterTemperature.ForeColor = Constants.VALID_FORECOLOR
            txtProposedOptionalEmissivityFactor.ForeColor = Constants.VALID_FORECOLOR
            txtProposedOptionalOperatingHours.ForeColor = Constants.VALID_FORECOLOR
            txtProposedOptionalRadiationSurface.ForeColor = Constants.VALID_FORECOLOR
            txtProposedOptionalSurfaceTemperature.ForeColor = Constants.VALID_FORECOLOR
            txtProposedReturnPercentage.ForeColor = Constants.VALID_FORECOLOR
            txtProposedTemperatureIn.ForeColor = Constants.VALID_FORECOLOR
            txtProposedTemperatureOut.ForeColor = Constants.VALID_FORECOLOR
            txtProposedAmbientTemperature.ForeColor = Constants.VALID_FORECOLOR
            txtProposedCombustionAirTemperature.ForeColor = Constants.VALID_FORECOLOR
            While (ErrorStack.Count > 0)
                tmpValidationItem = ErrorStack.Pop
                myTmpStack.Push(tmpValidationItem)
                ' Only items whose name ends in the localized proposed suffix apply here, so base
                ' items sharing the stack after ValidateForm are passed through uncoloured.
                If (tmpValidationItem.Name = Me.Name & ResourcesUtil.GetString(STR_PROPOSED_SMALL) Or tmpValidationItem.Name = ResourcesUtil.GetString(906) & Me.Name & ResourcesUtil.GetString(STR_PROPOSED_SMALL)) Then
                    Select Case tmpValidationItem.PropertyID
                        Case Is = 9, 114 'Relative Humidity
                            txtProposedRelativeHumidity.ForeColor = Constants.INVALID_FORECOLOR
                        Case Is = 5
                            'cp in
                            txtProposedCpIn.ForeColor = Constants.INVALID_FORECOLOR
                        Case Is = 6
                            'cp out
                            txtProposedCpOut.ForeColor = Constants.INVALID_FORECOLOR
                        Case Is = 25
                            'mass flow rate
                            txtProposedFlow.ForeColor = Constants.INVALID_FORECOLOR

                        Case Is = 10
                            'Flue Gas Final Temperature
                            txtProposedFlueGasFinalTemperature.ForeColor = Constants.INVALID_FORECOLOR
                        Case Is = 24
                            'Makeup Water Temperature
                            txtProposedMakeupWaterTemperature.ForeColor = Constants.INVALID_FORECOLOR
                        Case Is = 14
                            'operating hours
                            txtProposedOptionalOperatingHours.ForeColor = Constants.INVALID_FORECOLOR

                        Case Is = 13
                            'emissivity
                            txtProposedOptionalEmissivityFactor.ForeColor = Constants.INVALID_FORECOLOR
                        Case Is = 11
                            'Radiation surface
                            txtProposedOptionalRadiationSurface.ForeColor = Constants.INVALID_FORECOLOR
                        Case Is = 12
                            'radiation temperature
                            txtProposedOptionalSurfaceTemperature.ForeColor = Constants.INVALID_FORECOLOR

                        Case Is = 8
                            'return %
                            txtProposedReturnPercentage.ForeColor = Constants.INVALID_FORECOLOR
                        Case Is = 3
                            'T in
                            txtProposedTemperatureIn.ForeColor = Constants.INVALID_FORECOLOR
                        Case Is = 4
                            'T out
                            txtProposedTemperatureOut.ForeColor = Constants.INVALID_FORECOLOR
                        Case Is = 26
                            'Ambiant Temperature
                            txtProposedAmbientTemperature.ForeColor = Constants.INVALID_FORECOLOR
                        Case Is = 27
                            'Combustion Air Temperature
                            txtProposedCombustionAirTemperature.ForeColor = Constants.INVALID_FORECOLOR

                        Case Is = 7
                            'Flow rate
                        Case Is = 15
                            'efficiency
                        Case Is = 16
                            'Heat Balance
                        Case Is = 17
                            'exhaust loss
                        Case Is = 18
                            'jacket loss
                        Case Is = 19
                            'extra loss
                        Case Is = 20
                            'fuel consumption
                        Case Is = 21
                            'heat extraction
                        Case Is = 22
                            'thermal input
                        Case Is = 23
                            'heat loss
                    End Select
                End If
            End While
            ' Restores the proposed side's stack in its original order, as the base branch does.
            While (myTmpStack.Count > 0)
                ErrorStack.Push(myTmpStack.Pop)
            End While
        End If
    End Sub
    ''' <summary>
    ''' Enables or disables all inputs of one side together. The four radiation fields also need the
    ''' optional radiation checkbox to be ticked, whatever Status is.
    ''' </summary>
    Private Sub SetEnabledStatus(ByVal Status As Boolean, ByVal IsProposed As Boolean)
        If (IsProposed) Then
            cboProposedHeatingType.Enabled = Status
            txtProposedRelativeHumidity.Enabled = Status
            txtProposedCpIn.Enabled = Status
            txtProposedCpOut.Enabled = Status
            txtProposedExcessAir.Enabled = Status
            txtProposedFlueGasFinalTemperature.Enabled = Status
            txtProposedMakeupWaterTemperature.Enabled = Status
            ' And on two Booleans gives the logical result, so each field is enabled only when
            ' Status is True and the checkbox is ticked.
            txtProposedOptionalEmissivityFactor.Enabled = (Status And chkOptionalRadiationInformation.Checked)
            txtProposedAmbientTemperature.Enabled = (Status And chkOptionalRadiationInformation.Checked)
            txtProposedOptionalRadiationSurface.Enabled = (Status And chkOptionalRadiationInformation.Checked)
            txtProposedOptionalSurfaceTemperature.Enabled = (Status And chkOptionalRadiationInformation.Checked)
            txtProposedOptionalOperatingHours.Enabled = Status
            ' When enabling, and the heater exists, return percentage is further limited: with
            ' LoopWithExchanger True it stays disabled even though Status is True. When disabling,
            ' or with no heater, it simply follows Status.
            If (Status AndAlso Not mobjProposedWaterHeater Is Nothing) Then
                txtProposedReturnPercentage.Enabled = Not (mobjProposedWaterHeater.LoopWithExchanger)
            Else
                txtProposedReturnPercentage.Enabled = Status
            End If
            txtProposedTemperatureIn.Enabled = Status
            txtProposedTemperatureOut.Enabled = Status
            txtProposedFlow.Enabled = Status
            cboProposedFuelType.Enabled = Status
            txtProposedCombustionAirTemperature.Enabled = Status
        Else
            cboBaseHeatingType.Enabled = Status
            txtBaseRelativeHumidity.Enabled = Status
            txtBaseCpIn.Enabled = Status
            txtBaseCpOut.Enabled = Status
            txtBaseExcessAir.Enabled = Status
            txtBaseFlueGasFinalTemperature.Enabled = Status
            txtBaseMakeupWaterTemperature.Enabled = Status
            txtBaseOptionalEmissivityFactor.Enabled = (Status And chkOptionalRadiationInformation.Checked)
            txtBaseAmbientTemperature.Enabled = (Status And chkOptionalRadiationInformation.Checked)
            txtBaseOptionalRadiationSurface.Enabled = (Status And chkOptionalRadiationInformation.Checked)
            txtBaseOptionalSurfaceTemperature.Enabled = (Status And chkOptionalRadiationInformation.Checked)
            txtBaseOptionalOperatingHours.Enabled = Status
            If (Status AndAlso Not mobjBaseWaterHeater Is Nothing) Then
                txtBaseReturnPercentage.Enabled = Not (mobjBaseWaterHeater.LoopWithExchanger)
            Else
                txtBaseReturnPercentage.Enabled = Status
            End If
            txtBaseTemperatureIn.Enabled = Status
            txtBaseTemperatureOut.Enabled = Status
            txtBaseFlow.Enabled = Status
            cboBaseFuelType.Enabled = Status
            txtBaseCombustionAirTemperature.Enabled = Status
        End If
    End Sub
    ''' <summary>
    ''' True shows the Cp in and Cp out panels and hides return percentage, makeup water and loop.
    ''' False does the reverse. Panels are then moved to fixed top positions and the general
    ''' description section is resized to match.
    ''' </summary>
    Private Sub ToggleCpVisibility(ByVal CpVisible As Boolean)
        PanelCpIn.Visible = CpVisible
        PanelCpOut.Visible = CpVisible
        PanelReturnPercentage.Visible = Not CpVisible
        PanelMakeupWaterTemperature.Visible = Not CpVisible
        PanelLoop.Visible = Not CpVisible
        ' Only the Cp layout repositions fuel type, the heater type label, flow and the
        ' temperature panels. The other layout leaves them where they are and moves only the three
        ' panels below.
        If (CpVisible) Then
            PanelFuelType.Top = TOP_FUEL_TYPE
            lblxHotwaterThermalOil.Top = TOP_LABELHEATER_TYPE
            PanelFlowrate.Top = TOP_FLOWRATE
            PanelTemperatureIn.Top = TOP_TEMPERATURE_IN
            PanelTemperatureOut.Top = TOP_TEMPERATURE_OUT
            PanelCpIn.Top = TOP_CP_IN
            PanelCpOut.Top = TOP_CP_OUT
            PanelOperatingHours.Top = TOP_MAKEUP_PERCENTAGE
            UcCollapsibleGeneralDescription.Height = HEIGHT_GENERAL_DESCRIPTION_SMALL
        Else
            ' Return percentage takes the slot at TOP_CP_OUT that the hidden Cp out panel frees.
            ' Makeup water takes TOP_MAKEUP_PERCENTAGE, the slot that operating hours uses in the
            ' Cp layout, and operating hours moves down to TOP_OPERATING_HOURS.
            PanelReturnPercentage.Top = TOP_CP_OUT
            PanelMakeupWaterTemperature.Top = TOP_MAKEUP_PERCENTAGE
            PanelOperatingHours.Top = TOP_OPERATING_HOURS
            UcCollapsibleGeneralDescription.Height = HEIGHT_GENERAL_DESCRIPTION_LARGE
        End If
    End Sub
    ''' <summary>
    ''' A missing heater disables its side's inputs and refreshes control back colours. The method
    ''' exits early only when the missing heater is the side that was asked for. Otherwise it sets
    ''' the Cp layout and the makeup, return and radiation enablement from the requested heater's
    ''' content type.
    ''' </summary>
    Private Sub UpdateControlsStatus(ByVal IsProposed As Boolean)
        If (mobjBaseWaterHeater Is Nothing) Then
            SetEnabledStatus(False, False)
            GalviNor.Util.Form.ColorTheme.RefreshControlBackColor(Me, mobjController.ColorTheme)
            If Not IsProposed Then
                Exit Sub
            End If
        End If
        ' This check also runs for a base request. When the proposed heater is missing, its side
        ' is disabled before the base adjustments below.
        If (mobjProposedWaterHeater Is Nothing) Then
            SetEnabledStatus(False, True)
            GalviNor.Util.Form.ColorTheme.RefreshControlBackColor(Me, mobjController.ColorTheme)
            If IsProposed Then
                Exit Sub
            End If
        End If

        If Not IsProposed Then
            ' For water content, makeup temperature and return percentage end up enabled only when
            ' LoopWithExchanger is False, because the later assignment decides the makeup field's
            ' state. Any other content disables both and shows the Cp panels.
            If (mobjBaseWaterHeater.ContentType = enumWaterHeaterContentType.Water) Then
                txtBaseMakeupWaterTemperature.Enabled = True
                txtBaseReturnPercentage.Enabled = Not (mobjBaseWaterHeater.LoopWithExchanger)
                txtBaseMakeupWaterTemperature.Enabled = Not (mobjBaseWaterHeater.LoopWithExchanger)
                ToggleCpVisibility(False)
            Else
                txtBaseMakeupWaterTemperature.Enabled = False
                txtBaseReturnPercentage.Enabled = False
                ToggleCpVisibility(True)
            End If
            ' The radiation fields follow the checkbox alone here, without considering the Status
            ' that SetEnabledStatus uses.
            txtBaseOptionalRadiationSurface.Enabled = chkOptionalRadiationInformation.Checked
            txtBaseOptionalSurfaceTemperature.Enabled = chkOptionalRadiationInformation.Checked
            txtBaseOptionalEmissivityFactor.Enabled = chkOptionalRadiationInformation.Checked
            txtBaseAmbientTemperature.Enabled = chkOptionalRadiationInformation.Checked

        Else
            If (Not mobjProposedWaterHeater Is Nothing) Then
                If (mobjProposedWaterHeater.ContentType = enumWaterHeaterContentType.Water) Then
                    txtProposedMakeupWaterTemperature.Enabled = True
                    txtProposedReturnPercentage.Enabled = Not mobjProposedWaterHeater.LoopWithExchanger
                    txtProposedMakeupWaterTemperature.Enabled = Not mobjProposedWaterHeater.LoopWithExchanger
                    ToggleCpVisibility(False)
                Else
                    txtProposedMakeupWaterTemperature.Enabled = False
                    txtProposedReturnPercentage.Enabled = False
                    ToggleCpVisibility(True)
                End If
                txtProposedOptionalRadiationSurface.Enabled = chkOptionalRadiationInformation.Checked
                txtProposedOptionalSurfaceTemperature.Enabled = chkOptionalRadiationInformation.Checked
                txtProposedOptionalEmissivityFactor.Enabled = chkOptionalRadiationInformation.Checked
                txtProposedAmbientTemperature.Enabled = chkOptionalRadiationInformation.Checked
            End If
        End If
    End Sub
#End Region 'Interface
#Region "Handles"
    ''' <summary>
    ''' Ignores changes made while loading. Otherwise it stores the chosen humidity unit under
    ''' property ID 9 and redraws each side that exists. An empty selection falls back to the base
    ''' unit, and DirectCast throws if the selected item is not a Humidity.Unit.
    ''' </summary>
    Private Sub AirHumidity_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        If (mboolIsloading) Then Exit Sub
        mboolIsloading = True
        Dim un As AirSteam.Units.Humidity.Unit = DirectCast(UcCoolRelativeHumidityUnit.ComboBox1.SelectedItem, AirSteam.Units.Humidity.Unit)
        If (un Is Nothing) Then un = AirSteam.Units.Humidity.Unit.BaseUnit
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.WATERHEATER, 9, un)
        ' The flag is cleared before refreshing, so any unit combo the refresh sets itself is
        ' guarded by its own use of the flag.
        mboolIsloading = False
        If Not mobjBaseWaterHeater Is Nothing Then RefreshBase()
        If Not mobjProposedWaterHeater Is Nothing Then RefreshProposed()
    End Sub
    ''' <summary>
    ''' Same pattern as the humidity handler, storing the makeup water temperature unit under
    ''' property ID 24, the ID UpdateInvalidTextbox maps to the makeup water box.
    ''' </summary>
    Private Sub MakeupWaterTemperature_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        If (mboolIsloading) Then Exit Sub
        mboolIsloading = True
        Dim un As Temperature.Unit = DirectCast(ucCoolMakeupWaterTemperatureUnit.ComboBox1.SelectedItem, Temperature.Unit)
        ' With no selection the base temperature unit is stored, so the unit manager never
        ' receives Nothing from this handler.
        If (un Is Nothing) Then un = Temperature.Unit.BaseUnit
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.WATERHEATER, 24, un)
        mboolIsloading = False
        If Not mobjBaseWaterHeater Is Nothing Then RefreshBase()
        If Not mobjProposedWaterHeater Is Nothing Then RefreshProposed()
    End Sub
#End Region 'Handles
#End Region 'Functions
End Class
End Namespace
