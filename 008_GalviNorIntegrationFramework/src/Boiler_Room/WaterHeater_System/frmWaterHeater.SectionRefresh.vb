' Copies the state of the base and proposed water heater objects into the form's controls.
' RefreshGeneralDescription sets operating hours, heating type and which boxes are enabled. The
' two combustion refreshers first point each unit combo at the unit stored in the controller's
' UnitManager for that field, falling back to the family's BaseUnit, and then write the heater's
' values converted into that unit. RefreshBaseOptionalInformation does the same for the base
' heater's radiation inputs. Several controls are shared by both heaters, including the unit
' combos, the excess-air mode combo and the radiation checkbox, so whichever heater is refreshed
' last sets them.
Imports GalviNor.Combustion
Imports GalviNor.Units
Imports GalviNor.Util

Namespace Boiler_Room.WaterHeater_System
Partial Public Class frmWaterHeater
    Inherits System.Windows.Forms.Form

#Region "Methods Refresh Controls"

    ''' <summary>
    ''' Shows the heating type and enable states for each heater that exists. The base block runs
    ''' first, so the proposed block wins on every shared control.
    ''' </summary>
    Private Sub RefreshGeneralDescription()

        ' Skips the base side when no base heater is loaded and leaves its controls as they are.
        If Not mobjBaseWaterHeater Is Nothing Then
            txtBaseOptionalOperatingHours.Text = UtilModule.FormatNumber(mobjBaseWaterHeater.OperatingHours, 0)

            ' Only water content can be shown as direct. Water with Direct and LoopWithExchanger
            ' maps to DirectContactLoop, water with Direct and no loop maps to
            ' DirectContactNoLoop, and every other case, including any non-water content, maps to
            ' Indirect.
            If mobjBaseWaterHeater.ContentType = enumWaterHeaterContentType.Water Then
                If mobjBaseWaterHeater.Direct Then
                    If mobjBaseWaterHeater.LoopWithExchanger Then
                        cboBaseHeatingType.SelectedItem = WaterHeater.HeatingTypeToString(enumWaterheaterHeatingType.DirectContactLoop)
                        ' With a loop the return percentage is pinned to 100. The next assignment
                        ' locks the box, so the user cannot edit that fixed value.
                        txtBaseReturnPercentage.Text = "100"
                    Else
                        cboBaseHeatingType.SelectedItem = WaterHeater.HeatingTypeToString(enumWaterheaterHeatingType.DirectContactNoLoop)
                    End If

                    ' The box is editable only for direct heating without a loop. The Indirect
                    ' branches leave its Enabled state unchanged.
                    txtBaseReturnPercentage.Enabled = Not mobjBaseWaterHeater.LoopWithExchanger
                Else
                    cboBaseHeatingType.SelectedItem = WaterHeater.HeatingTypeToString(enumWaterheaterHeatingType.Indirect)
                End If
            Else
                cboBaseHeatingType.SelectedItem = WaterHeater.HeatingTypeToString(enumWaterheaterHeatingType.Indirect)
            End If

            ' The checkbox is shared. When a proposed heater exists, its flag overwrites this one
            ' further down.
            chkOptionalRadiationInformation.Checked = mobjBaseWaterHeater.IsUsingOptionalRadiationInformation
            ' The four radiation inputs follow the heater's flag rather than the checkbox, so they
            ' stay correct even after the shared checkbox is overwritten.
            txtBaseOptionalEmissivityFactor.Enabled = mobjBaseWaterHeater.IsUsingOptionalRadiationInformation
            txtBaseOptionalRadiationSurface.Enabled = mobjBaseWaterHeater.IsUsingOptionalRadiationInformation
            txtBaseOptionalSurfaceTemperature.Enabled = mobjBaseWaterHeater.IsUsingOptionalRadiationInformation
            txtBaseAmbientTemperature.Enabled = mobjBaseWaterHeater.IsUsingOptionalRadiationInformation

            ' Reads the fuel combo, not the heater's Fuel, so the result depends on that combo
            ' already holding the heater's fuel name. RefreshBaseCombustionEfficiency sets that
            ' name. An electric fuel disables the flue-gas temperature, the excess-air box and the
            ' shared excess-air mode combo.
            If cboBaseFuelType.SelectedItem = Fuel.Fuels.Electricity.Name Then
                txtBaseFlueGasFinalTemperature.Enabled = False
                txtBaseExcessAir.Enabled = False
                ucCoolExcessAirUnit.ComboBox1.Enabled = False
            Else
                txtBaseFlueGasFinalTemperature.Enabled = True
                txtBaseExcessAir.Enabled = True
                ucCoolExcessAirUnit.ComboBox1.Enabled = True

                ' The mode is selected only for combustible fuels. RefreshBaseCombustionEfficiency
                ' later reads this selection to decide whether excess air or flue-gas O2 is shown.
                ucCoolExcessAirUnit.ComboBox1.SelectedItem = CombustionUtil.ExcessAirCalculationToShortString(mobjBaseWaterHeater.Combustion.ExcessAirCalculation)
            End If
        End If

        ' Mirrors the base block for the proposed heater. Every shared control it touches ends
        ' with the proposed heater's state.
        If Not mobjProposedWaterHeater Is Nothing Then
            txtProposedOptionalOperatingHours.Text = UtilModule.FormatNumber(mobjProposedWaterHeater.OperatingHours, 0)

            If mobjProposedWaterHeater.ContentType = enumWaterHeaterContentType.Water Then
                ' For water content the proposed specific-heat boxes are disabled. The base block
                ' does not change its own Cp boxes here.
                txtProposedCpIn.Enabled = False
                txtProposedCpOut.Enabled = False

                If mobjProposedWaterHeater.Direct Then
                    If mobjProposedWaterHeater.LoopWithExchanger Then
                        cboProposedHeatingType.SelectedItem = WaterHeater.HeatingTypeToString(enumWaterheaterHeatingType.DirectContactLoop)
                        ' The return box's Enabled state is not set on the proposed side, only its
                        ' text.
                        txtProposedReturnPercentage.Text = "100"
                    Else
                        cboProposedHeatingType.SelectedItem = WaterHeater.HeatingTypeToString(enumWaterheaterHeatingType.DirectContactNoLoop)
                    End If
                Else
                    cboProposedHeatingType.SelectedItem = WaterHeater.HeatingTypeToString(enumWaterheaterHeatingType.Indirect)
                End If
            Else
                cboProposedHeatingType.SelectedItem = WaterHeater.HeatingTypeToString(enumWaterheaterHeatingType.Indirect)
            End If

            ' Overwrites the base heater's choice on the shared radiation checkbox.
            chkOptionalRadiationInformation.Checked = mobjProposedWaterHeater.IsUsingOptionalRadiationInformation
            txtProposedOptionalEmissivityFactor.Enabled = mobjProposedWaterHeater.IsUsingOptionalRadiationInformation
            txtProposedOptionalRadiationSurface.Enabled = mobjProposedWaterHeater.IsUsingOptionalRadiationInformation
            txtProposedOptionalSurfaceTemperature.Enabled = mobjProposedWaterHeater.IsUsingOptionalRadiationInformation
            txtProposedAmbientTemperature.Enabled = mobjProposedWaterHeater.IsUsingOptionalRadiationInformation

            ' As on the base side, this depends on cboProposedFuelType already holding the
            ' heater's fuel, which RefreshProposedCombustionEfficiency sets.
            If cboProposedFuelType.SelectedItem = Fuel.Fuels.Electricity.Name Then
                txtProposedFlueGasFinalTemperature.Enabled = False
                txtProposedExcessAir.Enabled = False

                ' The same shared combo as on the base side. If the base fuel is combustible and
                ' the proposed fuel is electric, the combo ends up disabled.
                ucCoolExcessAirUnit.ComboBox1.Enabled = False
            Else
                txtProposedFlueGasFinalTemperature.Enabled = True
                txtProposedExcessAir.Enabled = True

                ucCoolExcessAirUnit.ComboBox1.Enabled = True

                ' Replaces any mode the base block selected, so both excess-air boxes are later
                ' formatted using the proposed heater's mode.
                ucCoolExcessAirUnit.ComboBox1.SelectedItem = CombustionUtil.ExcessAirCalculationToShortString(mobjProposedWaterHeater.Combustion.ExcessAirCalculation)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Syncs each unit combo with its stored unit and then writes the base heater's values in those
    ''' units. Units are resolved first because each value is converted with the unit chosen for its
    ''' field.
    ''' </summary>
    Private Sub RefreshBaseCombustionEfficiency()
        ' Nothing to show without a base heater; the controls keep their previous content.
        If mobjBaseWaterHeater Is Nothing Then Return

        'Update Units
        Dim objTemperatureUnit As Units.Temperature.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.WATERHEATER, enumWaterHeater.MakeupWaterTemperature)
        ' A field with no stored unit falls back to the family's BaseUnit, so conversion always
        ' has a unit.
        If objTemperatureUnit Is Nothing Then objTemperatureUnit = Units.Temperature.Unit.BaseUnit

        ' The combo must already have a selection, because Equals is called on SelectedItem. The
        ' unit is reassigned only when it differs, and mboolIsloading is raised just for the
        ' duration of that programmatic selection.
        If Not ucCoolMakeupWaterTemperatureUnit.ComboBox1.SelectedItem.Equals(objTemperatureUnit) Then
            mboolIsloading = True
            ucCoolMakeupWaterTemperatureUnit.ComboBox1.SelectedItem = objTemperatureUnit
            mboolIsloading = False
        End If

        Dim objTemperatureInUnit As Units.Temperature.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.WATERHEATER, enumWaterHeater.FlowTemperatureIn)

        If objTemperatureInUnit Is Nothing Then objTemperatureInUnit = Units.Temperature.Unit.BaseUnit

        If Not ucCoolTemperatureInUnit.ComboBox1.SelectedItem.Equals(objTemperatureInUnit) Then
            mboolIsloading = True
            ucCoolTemperatureInUnit.ComboBox1.SelectedItem = objTemperatureInUnit
            mboolIsloading = False
        End If

        Dim objTemperatureOutIntUnit As Units.Temperature.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.WATERHEATER, enumWaterHeater.FlowTemperatureOut)

        If objTemperatureOutIntUnit Is Nothing Then objTemperatureOutIntUnit = Units.Temperature.Unit.BaseUnit

        If Not ucCoolTemperatureOutUnit.ComboBox1.SelectedItem.Equals(objTemperatureOutIntUnit) Then
            mboolIsloading = True
            ucCoolTemperatureOutUnit.ComboBox1.SelectedItem = objTemperatureOutIntUnit
            mboolIsloading = False
        End If

        Dim objCpInUnit As Units.SpecificHeat.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.WATERHEATER, enumWaterHeater.FlowCpIn)

        If objCpInUnit Is Nothing Then objCpInUnit = Units.SpecificHeat.Unit.BaseUnit

        If Not ucCoolCpInUnit.ComboBox1.SelectedItem.Equals(objCpInUnit) Then
            mboolIsloading = True
            ucCoolCpInUnit.ComboBox1.SelectedItem = objCpInUnit
            mboolIsloading = False
        End If

        Dim objCpOutUnit As Units.SpecificHeat.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.WATERHEATER, enumWaterHeater.FlowCpOut)

        If objCpOutUnit Is Nothing Then objCpOutUnit = Units.SpecificHeat.Unit.BaseUnit

        If Not ucCoolCpOutUnit.ComboBox1.SelectedItem.Equals(objCpOutUnit) Then
            mboolIsloading = True
            ucCoolCpOutUnit.ComboBox1.SelectedItem = objCpOutUnit
            mboolIsloading = False
        End If

        Dim objFlueGasFinalTemperatureUnit As Units.Temperature.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.WATERHEATER, enumWaterHeater.FluegasFinalTemperature)

        If objFlueGasFinalTemperatureUnit Is Nothing Then objFlueGasFinalTemperatureUnit = Units.Temperature.Unit.BaseUnit

        If Not ucCoolFlueGasFinalTemperatureUnit.ComboBox1.SelectedItem.Equals(objFlueGasFinalTemperatureUnit) Then
            mboolIsloading = True
            ucCoolFlueGasFinalTemperatureUnit.ComboBox1.SelectedItem = objFlueGasFinalTemperatureUnit
            mboolIsloading = False
        End If

        ' The Flow unit is looked up first and is replaced below when the content is water.
        Dim objFuelFlow As AUnit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.WATERHEATER, enumWaterHeater.Flow)

        If objFuelFlow Is Nothing Then objFuelFlow = Units.MassFlow.Unit.BaseUnit

        ' The form's ContentType, not the heater's, picks the unit family. Water uses the
        ' WaterFlow unit with a volume-flow BaseUnit fallback; any other content keeps the Flow
        ' unit with a mass-flow BaseUnit fallback.
        If ContentType = enumWaterHeaterContentType.Water Then
            objFuelFlow = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.WATERHEATER, enumWaterHeater.WaterFlow)
            If objFuelFlow Is Nothing Then objFuelFlow = Units.AbstractVolumeFlow.Unit.BaseUnit
        End If

        ' The flow combo is shared by fuel and water flow, so the unit it shows depends on the
        ' content branch above.
        If Not ucCoolFlowUnit.ComboBox1.SelectedItem.Equals(objFuelFlow) Then
            mboolIsloading = True
            ucCoolFlowUnit.ComboBox1.SelectedItem = objFuelFlow
            mboolIsloading = False
        End If

        Dim objCombustionAirTemperature As Units.Temperature.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.WATERHEATER, enumWaterHeater.CombustionAirTemperature)

        If objCombustionAirTemperature Is Nothing Then objCombustionAirTemperature = Units.Temperature.Unit.BaseUnit

        If Not UcCoolCombustionAirTemperatureUnit.ComboBox1.SelectedItem.Equals(objCombustionAirTemperature) Then
            mboolIsloading = True
            UcCoolCombustionAirTemperatureUnit.ComboBox1.SelectedItem = objCombustionAirTemperature
            mboolIsloading = False
        End If

        're-update htm for direct heating with loop, else writing runs again
        If cboBaseHeatingType.SelectedItem = WaterHeater.HeatingTypeToString(enumWaterheaterHeatingType.DirectContactLoop) Then
            ' Keeps the fixed 100 shown for looped direct heating even when the heater holds a
            ' different ReturnPercentage.
            txtBaseReturnPercentage.Text = "100"
        Else
            ' Every other heating type shows the stored percentage with no decimals.
            txtBaseReturnPercentage.Text = UtilModule.FormatNumber(mobjBaseWaterHeater.ReturnPercentage, 0)
        End If

        Dim relativeHumidityUnit As AirSteam.Units.Humidity.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.WATERHEATER, enumWaterHeater.AirRelativeHumidity)
        ' Humidity units come from the AirSteam unit family, not the GalviNor units used above.
        If relativeHumidityUnit Is Nothing Then relativeHumidityUnit = AirSteam.Units.Humidity.Unit.BaseUnit

        If Not UcCoolRelativeHumidityUnit.ComboBox1.SelectedItem.Equals(relativeHumidityUnit) Then
            mboolIsloading = True
            UcCoolRelativeHumidityUnit.ComboBox1.SelectedItem = relativeHumidityUnit
            mboolIsloading = False
        End If

        ' The number of decimals comes from the unit itself. For example, a DecimalPrecisionBonus
        ' of 3 gives 2 decimals, and a bonus of 1 gives 0.
        txtBaseRelativeHumidity.Text = UtilModule.FormatNumber(mobjBaseWaterHeater.CombustionAirHumidity.Value(relativeHumidityUnit), relativeHumidityUnit.DecimalPrecisionBonus - 1)

        'Update htm
        txtBaseTemperatureIn.Text = UtilModule.FormatNumber(mobjBaseWaterHeater.FlowTemperatureReturn.Value(objTemperatureInUnit), 0)
        ' Every value below is converted with the same unit object just put in its combo, so each
        ' number matches the unit label beside it.
        txtBaseTemperatureOut.Text = UtilModule.FormatNumber(mobjBaseWaterHeater.FlowTemperatureOut.Value(objTemperatureOutIntUnit), 0)
        ' Specific heats are shown with 2 decimals; temperatures are shown with 0.
        txtBaseCpIn.Text = UtilModule.FormatNumber(mobjBaseWaterHeater.FlowCpIn.Value(objCpInUnit), 2)
        txtBaseCpOut.Text = UtilModule.FormatNumber(mobjBaseWaterHeater.FlowCpOut.Value(objCpOutUnit), 2)
        txtBaseFlueGasFinalTemperature.Text = UtilModule.FormatNumber(mobjBaseWaterHeater.FlueGasFinalTemperature.Value(objFlueGasFinalTemperatureUnit), 0)

        ' Chooses water or fuel flow from the form's ContentType, the same test that chose
        ' objFuelFlow. The value and the unit therefore always come from the same family.
        If ContentType = enumWaterHeaterContentType.Water Then
            txtBaseFlow.Text = UtilModule.FormatNumber(mobjBaseWaterHeater.WaterFlow.Value(objFuelFlow), 1)
        Else
            txtBaseFlow.Text = UtilModule.FormatNumber(mobjBaseWaterHeater.Flow.Value(objFuelFlow), 1)
        End If

        txtBaseCombustionAirTemperature.Text = UtilModule.FormatNumber(mobjBaseWaterHeater.CombustionairTemperature.Value(objCombustionAirTemperature), 0)
        txtBaseMakeupWaterTemperature.Text = UtilModule.FormatNumber(mobjBaseWaterHeater.MakeupWaterTemperature.Value(objTemperatureUnit), 0)
        ' Selects the fuel by name. RefreshGeneralDescription compares this combo against the
        ' electricity name, so running this first keeps the enable states consistent.
        cboBaseFuelType.SelectedItem = mobjBaseWaterHeater.Fuel.Name

        ' Reads the shared mode combo set in RefreshGeneralDescription. In ExcessAir mode the box
        ' shows excess air with 1 decimal; in any other mode it shows the flue-gas O2 percentage
        ' with 2 decimals.
        If ucCoolExcessAirUnit.ComboBox1.SelectedItem = CombustionUtil.ExcessAirCalculationToShortString(GalviNor.Combustion.ExcessAirCalculation.ExcessAir) Then
            txtBaseExcessAir.Text = UtilModule.FormatNumber(mobjBaseWaterHeater.Combustion.ExcessAir, 1)
        Else
            txtBaseExcessAir.Text = UtilModule.FormatNumber(mobjBaseWaterHeater.Combustion.FlueGasO2Percentage, 2)
        End If

    End Sub

    ''' <summary>
    ''' Proposed counterpart of RefreshBaseCombustionEfficiency. The shared unit combos are resolved
    ''' from the same UnitManager entries, so both heaters display in the same units.
    ''' </summary>
    Private Sub RefreshProposedCombustionEfficiency()

        ' Returns without touching any control when there is no proposed heater.
        If mobjProposedWaterHeater Is Nothing Then Return

        'Update combo boxes Units
        Dim objTemperatureUnit As Units.Temperature.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.WATERHEATER, enumWaterHeater.MakeupWaterTemperature)

        If objTemperatureUnit Is Nothing Then objTemperatureUnit = Units.Temperature.Unit.BaseUnit

        ' The same precondition applies: the combo needs a current selection before Equals is
        ' called on it.
        If Not ucCoolMakeupWaterTemperatureUnit.ComboBox1.SelectedItem.Equals(objTemperatureUnit) Then
            mboolIsloading = True
            ucCoolMakeupWaterTemperatureUnit.ComboBox1.SelectedItem = objTemperatureUnit
            mboolIsloading = False
        End If

        Dim objTemperatureInUnit As Units.Temperature.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.WATERHEATER, enumWaterHeater.FlowTemperatureIn)

        If objTemperatureInUnit Is Nothing Then objTemperatureInUnit = Units.Temperature.Unit.BaseUnit

        If Not ucCoolTemperatureInUnit.ComboBox1.SelectedItem.Equals(objTemperatureInUnit) Then
            mboolIsloading = True
            ucCoolTemperatureInUnit.ComboBox1.SelectedItem = objTemperatureInUnit
            mboolIsloading = False
        End If

        Dim objTemperatureOutIntUnit As Units.Temperature.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.WATERHEATER, enumWaterHeater.FlowTemperatureOut)

        If objTemperatureOutIntUnit Is Nothing Then objTemperatureOutIntUnit = Units.Temperature.Unit.BaseUnit

        If Not ucCoolTemperatureOutUnit.ComboBox1.SelectedItem.Equals(objTemperatureOutIntUnit) Then
            mboolIsloading = True
            ucCoolTemperatureOutUnit.ComboBox1.SelectedItem = objTemperatureOutIntUnit
            mboolIsloading = False
        End If

        Dim objCpInUnit As Units.SpecificHeat.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.WATERHEATER, enumWaterHeater.FlowCpIn)

        If objCpInUnit Is Nothing Then objCpInUnit = Units.SpecificHeat.Unit.BaseUnit

        If Not ucCoolCpInUnit.ComboBox1.SelectedItem.Equals(objCpInUnit) Then
            mboolIsloading = True
            ucCoolCpInUnit.ComboBox1.SelectedItem = objCpInUnit
            mboolIsloading = False
        End If

        Dim objCpOutUnit As Units.SpecificHeat.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.WATERHEATER, enumWaterHeater.FlowCpOut)

        If objCpOutUnit Is Nothing Then objCpOutUnit = Units.SpecificHeat.Unit.BaseUnit

        If Not ucCoolCpOutUnit.ComboBox1.SelectedItem.Equals(objCpOutUnit) Then
            mboolIsloading = True
            ucCoolCpOutUnit.ComboBox1.SelectedItem = objCpOutUnit
            mboolIsloading = False
        End If

        Dim objFlueGasFinalTemperatureUnit As Units.Temperature.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.WATERHEATER, enumWaterHeater.FluegasFinalTemperature)

        If objFlueGasFinalTemperatureUnit Is Nothing Then objFlueGasFinalTemperatureUnit = Units.Temperature.Unit.BaseUnit

        If Not ucCoolFlueGasFinalTemperatureUnit.ComboBox1.SelectedItem.Equals(objFlueGasFinalTemperatureUnit) Then
            mboolIsloading = True
            ucCoolFlueGasFinalTemperatureUnit.ComboBox1.SelectedItem = objFlueGasFinalTemperatureUnit
            mboolIsloading = False
        End If

        Dim objFuelFlow As AUnit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.WATERHEATER, enumWaterHeater.Flow)

        If objFuelFlow Is Nothing Then objFuelFlow = Units.MassFlow.Unit.BaseUnit

        ' As on the base side, the unit family follows the form's ContentType.
        If ContentType = enumWaterHeaterContentType.Water Then
            objFuelFlow = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.WATERHEATER, enumWaterHeater.WaterFlow)
            If objFuelFlow Is Nothing Then objFuelFlow = Units.AbstractVolumeFlow.Unit.BaseUnit
        End If

        If Not ucCoolFlowUnit.ComboBox1.SelectedItem.Equals(objFuelFlow) Then
            mboolIsloading = True
            ucCoolFlowUnit.ComboBox1.SelectedItem = objFuelFlow
            mboolIsloading = False
        End If

        Dim objCombustionAirTemperature As Units.Temperature.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.WATERHEATER, enumWaterHeater.CombustionAirTemperature)

        If objCombustionAirTemperature Is Nothing Then objCombustionAirTemperature = Units.Temperature.Unit.BaseUnit

        If Not UcCoolCombustionAirTemperatureUnit.ComboBox1.SelectedItem.Equals(objCombustionAirTemperature) Then
            mboolIsloading = True
            UcCoolCombustionAirTemperatureUnit.ComboBox1.SelectedItem = objCombustionAirTemperature
            mboolIsloading = False
        End If

        Dim relativeHumidityUnit As AirSteam.Units.Humidity.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.WATERHEATER, enumWaterHeater.AirRelativeHumidity)
        If relativeHumidityUnit Is Nothing Then relativeHumidityUnit = AirSteam.Units.Humidity.Unit.BaseUnit

        If Not UcCoolRelativeHumidityUnit.ComboBox1.SelectedItem.Equals(relativeHumidityUnit) Then
            mboolIsloading = True
            UcCoolRelativeHumidityUnit.ComboBox1.SelectedItem = relativeHumidityUnit
            mboolIsloading = False
        End If

        're-update htm for direct heating with loop, else writing runs again
        If cboProposedHeatingType.SelectedItem = WaterHeater.HeatingTypeToString(enumWaterheaterHeatingType.DirectContactLoop) Then
            ' Looped direct heating always shows 100, whatever the stored percentage.
            txtProposedReturnPercentage.Text = "100"
        Else
            txtProposedReturnPercentage.Text = UtilModule.FormatNumber(mobjProposedWaterHeater.ReturnPercentage, 0)
        End If

        'Update combo boxes Values
        txtProposedRelativeHumidity.Text = UtilModule.FormatNumber(mobjProposedWaterHeater.CombustionAirHumidity.Value(relativeHumidityUnit), relativeHumidityUnit.DecimalPrecisionBonus - 1)
        ' The inlet box shows FlowTemperatureReturn, not an inlet property, converted with the
        ' FlowTemperatureIn unit.
        txtProposedTemperatureIn.Text = UtilModule.FormatNumber(mobjProposedWaterHeater.FlowTemperatureReturn.Value(objTemperatureInUnit), 0)
        txtProposedTemperatureOut.Text = UtilModule.FormatNumber(mobjProposedWaterHeater.FlowTemperatureOut.Value(objTemperatureOutIntUnit), 0)
        txtProposedCpIn.Text = UtilModule.FormatNumber(mobjProposedWaterHeater.FlowCpIn.Value(objCpInUnit), 2)
        txtProposedCpOut.Text = UtilModule.FormatNumber(mobjProposedWaterHeater.FlowCpOut.Value(objCpOutUnit), 2)
        txtProposedFlueGasFinalTemperature.Text = UtilModule.FormatNumber(mobjProposedWaterHeater.FlueGasFinalTemperature.Value(objFlueGasFinalTemperatureUnit), 0)

        ' The proposed flow value branches on the proposed heater's own ContentType, whereas the
        ' unit above was chosen from the form's ContentType.
        If mobjProposedWaterHeater.ContentType = enumWaterHeaterContentType.Water Then
            txtProposedFlow.Text = UtilModule.FormatNumber(mobjProposedWaterHeater.WaterFlow.Value(objFuelFlow), 1)
        Else
            txtProposedFlow.Text = UtilModule.FormatNumber(mobjProposedWaterHeater.Flow.Value(objFuelFlow), 1)
        End If

        txtProposedCombustionAirTemperature.Text = UtilModule.FormatNumber(mobjProposedWaterHeater.CombustionairTemperature.Value(objCombustionAirTemperature), 0)
        txtProposedMakeupWaterTemperature.Text = UtilModule.FormatNumber(mobjProposedWaterHeater.MakeupWaterTemperature.Value(objTemperatureUnit), 0)
        ' Must be set before RefreshGeneralDescription's fuel test reads cboProposedFuelType.
        cboProposedFuelType.SelectedItem = mobjProposedWaterHeater.Fuel.Name

        ' Uses the shared mode combo, which holds the proposed heater's mode whenever one was
        ' selected for it in RefreshGeneralDescription.
        If ucCoolExcessAirUnit.ComboBox1.SelectedItem = CombustionUtil.ExcessAirCalculationToShortString(GalviNor.Combustion.ExcessAirCalculation.ExcessAir) Then
            txtProposedExcessAir.Text = UtilModule.FormatNumber(mobjProposedWaterHeater.Combustion.ExcessAir, 1)
        Else
            txtProposedExcessAir.Text = UtilModule.FormatNumber(mobjProposedWaterHeater.Combustion.FlueGasO2Percentage, 2)
        End If
    End Sub

    ''' <summary>
    ''' Refreshes only the base heater's radiation inputs, using the same resolve-unit-then-convert
    ''' pattern. Their Enabled state is set separately in RefreshGeneralDescription.
    ''' </summary>
    Private Sub RefreshBaseOptionalInformation()

        If mobjBaseWaterHeater Is Nothing Then Return

        'Update Units cbo
        Dim objSurfaceUnit As Units.Surface.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.WATERHEATER, enumWaterHeater.RadiationSurface)
        ' A missing surface unit falls back to the surface family's base unit.
        If objSurfaceUnit Is Nothing Then objSurfaceUnit = Units.Surface.Unit.Baseunit

        If Not UcCoolRadiationsurfaceUnit.ComboBox1.SelectedItem.Equals(objSurfaceUnit) Then
            mboolIsloading = True
            UcCoolRadiationsurfaceUnit.ComboBox1.SelectedItem = objSurfaceUnit
            mboolIsloading = False
        End If

        Dim objRadiationTemperatureUnit As Units.Temperature.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.WATERHEATER, enumWaterHeater.RadiationTemperature)
        If objRadiationTemperatureUnit Is Nothing Then objRadiationTemperatureUnit = Units.Temperature.Unit.BaseUnit

        If Not UcCoolRadiationTemperatureUnit.ComboBox1.SelectedItem.Equals(objRadiationTemperatureUnit) Then
            mboolIsloading = True
            UcCoolRadiationTemperatureUnit.ComboBox1.SelectedItem = objRadiationTemperatureUnit
            mboolIsloading = False
        End If

        ' The ambient temperature has its own unit entry, so it may be shown in a different
        ' temperature unit from the surface temperature.
        Dim objAmbientTemperatureUnit As Units.Temperature.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.WATERHEATER, enumWaterHeater.AmbiantTemperature)
        If objAmbientTemperatureUnit Is Nothing Then objAmbientTemperatureUnit = Units.Temperature.Unit.BaseUnit

        If Not UcCoolAmbientTemperatureUnit.ComboBox1.SelectedItem.Equals(objAmbientTemperatureUnit) Then
            mboolIsloading = True
            UcCoolAmbientTemperatureUnit.ComboBox1.SelectedItem = objAmbientTemperatureUnit
            mboolIsloading = False
        End If

        'Update cbo Values
        txtBaseOptionalRadiationSurface.Text = UtilModule.FormatNumber(mobjBaseWaterHeater.RadiationSurface.Value(objSurfaceUnit), 1)
        ' The surface temperature is converted with the radiation temperature unit just selected.
        txtBaseOptionalSurfaceTemperature.Text = UtilModule.FormatNumber(mobjBaseWaterHeater.RadiationTemperature.Value(objRadiationTemperatureUnit), 0)
        ' The emissivity factor has no unit and is shown with 2 decimals.
        txtBaseOptionalEmissivityFactor.Text = UtilModule.FormatNumber(mobjBaseWaterHeater.EmissivityFactor, 2)
        ' The ambient temperature is shown with no decimals in its own selected unit.
        txtBaseAmbientTemperature.Text = UtilModule.FormatNumber(mobjBaseWaterHeater.AmbiantTemperature.Value(objAmbientTemperatureUnit), 0)

    End Sub

#End Region


End Class
End Namespace
