' Refreshes the boiler form's visible captions, panel headers and accessibility names from
' localized resource strings whenever the form's language must be applied. UpdateFormLabels pulls
' each text through ResourcesUtil.GetString by resource key and writes it straight onto the
' matching control. The equipment bar title combines a translated prefix with the name of the base
' boiler or, failing that, the proposed boiler. The method relies on the form's mobjBaseBoiler and
' mobjProposedBoiler fields and on the designer-created controls already existing.
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.BoilerCombustion_System
Imports GalviNor.Integration.LanguageResources

Namespace Boiler_Room.Boiler_System
Partial Public Class frmBoiler
    Inherits System.Windows.Forms.Form

    Implements IBoilerForm, IBoilerForm(Of Boiler), IBoilerForm(Of BoilerCombustion), IForm, IMultiLangualForm, IHelpForm

#Region "Members"

#Region "Constant Members"

#End Region

#Region "Steam System"

#End Region

#End Region

#Region "Methods"

#Region "IMultiLangualForm"

    ''' <summary>
    ''' Every string is fetched again on each call and nothing is cached, so calling this after the
    ''' active language changes relabels the whole form, and calling it twice gives the same result.
    ''' </summary>
    Private Sub UpdateFormLabels() Implements IMultiLangualForm.UpdateFormLabels

        ' Starts empty so the title still builds when neither boiler object is set.
        Dim strBoilerName As String = ""

        ' The base boiler's name wins whenever that object exists, even if a proposed boiler with
        ' a different name is also present.
        If Not mobjBaseBoiler Is Nothing Then
            strBoilerName = mobjBaseBoiler.Name
        ElseIf Not mobjProposedBoiler Is Nothing Then
            strBoilerName = mobjProposedBoiler.Name
        End If

        ' For a base boiler named B1, the title becomes the translated boiler caption followed by
        ' " - B1". With no boiler at all, it ends in a bare " - ".
        UcEquipmentBar1.Title = ResourcesUtil.GetString(STR_BOILER) & " - " & strBoilerName

        'General Description Panel
        UcCollapsiblePanel4.HeaderTitle = ResourcesUtil.GetString(STR_GENERAL_DESCRIPTION)
        ' The three header columns label the unit, base-case and proposed-case columns that the
        ' rows in this panel line up under.
        UcCollapsiblePanel4.HeaderCol1 = ResourcesUtil.GetString(STR_UNIT)
        UcCollapsiblePanel4.HeaderCol2 = ResourcesUtil.GetString(STR_BASE_CASE)
        UcCollapsiblePanel4.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED_CASE)
        ' Rows here set both Text and AccessibleName, so screen readers announce the row's meaning
        ' on the input controls as well as on the label.
        lblXSteamLoadVariation.Text = ResourcesUtil.GetString(STR_STEAM_LOAD_VARIATION)
        lblXSteamLoadVariation.AccessibleName = ResourcesUtil.GetString(STR_STEAM_LOAD_VARIATION)
        ' The proposed checkbox reuses the row caption as its accessible name, since it has no
        ' visible text of its own set here.
        chkProposedLoadVariation.AccessibleName = ResourcesUtil.GetString(STR_STEAM_LOAD_VARIATION)
        lblXFuelType.Text = ResourcesUtil.GetString(STR_FUEL_TYPE)
        lblXFuelType.AccessibleName = ResourcesUtil.GetString(STR_FUEL_TYPE)
        ' Both fuel combo boxes share one accessible name; only their position in the base or
        ' proposed column tells them apart.
        cboBaseFuelType.AccessibleName = ResourcesUtil.GetString(STR_FUEL_TYPE)
        cboProposedFuelType.AccessibleName = ResourcesUtil.GetString(STR_FUEL_TYPE)
        lblXCapacity.Text = ResourcesUtil.GetString(STR_BOILER_CAPACITY)
        txtBaseBoilerCapacity.AccessibleName = ResourcesUtil.GetString(STR_BOILER_CAPACITY)
        txtProposedBoilerCapacity.AccessibleName = ResourcesUtil.GetString(STR_BOILER_CAPACITY)
        ' The unit selector on the capacity row gets the same accessible name as the two capacity
        ' text boxes.
        UcCoolBoilerCapacityUnit.AccessibleName = ResourcesUtil.GetString(STR_BOILER_CAPACITY)

        ' From here on, most rows set only the label Text, and the input controls keep whatever
        ' AccessibleName they already had.
        lblXSteamProduced.Text = ResourcesUtil.GetString(STR_STEAM_PRODUCTION)
        lblXProcessSteamReduction.Text = ResourcesUtil.GetString(STR_PROCESS_STEAM_REDUCTION)
        lblXOperatingPressure.Text = ResourcesUtil.GetString(STR_OPERATING_PRESSURE)
        lblXSuperheat.Text = ResourcesUtil.GetString(STR_SUPERHEAT)
        lblXSteamtemperature.Text = ResourcesUtil.GetString(STR_SATURATION_TEMP)
        lblXBlowdown.Text = ResourcesUtil.GetString(STR_BLOWDOWN_RATE)
        lblXOperatingHours.Text = ResourcesUtil.GetString(STR_OPERATING_HOURS)
        ' The operating-hours unit control takes its hours-per-year text through DefaultValue
        ' rather than Text.
        ucCoolOperatingHoursUnit.DefaultValue = ResourcesUtil.GetString(STR_H_PER_YR)

        ' The ellipsis is appended after translation, so the resource string stays the same as the
        ' plain caption used for the sequence label further down.
        cmdBaseShowCombustionAirPreheating.Text = ResourcesUtil.GetString(STR_AIR_PREHEATING_SEQUENCE) & "..."
        cmdProposedShowCombustionAirPreheating.Text = ResourcesUtil.GetString(STR_AIR_PREHEATING_SEQUENCE) & "..."

        'Combustion Condition Panel
        UcCollapsiblePanel3.HeaderTitle = ResourcesUtil.GetString(STR_COMBUSTION_CONDITION)
        UcCollapsiblePanel3.HeaderCol1 = ResourcesUtil.GetString(STR_UNIT)
        UcCollapsiblePanel3.HeaderCol2 = ResourcesUtil.GetString(STR_BASE_CASE)
        UcCollapsiblePanel3.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED_CASE)

        lblXCombustionCO.Text = ResourcesUtil.GetString(STR_CO2_IN_FLUEGAS)
        lblXAirPreheatingSequence.Text = ResourcesUtil.GetString(STR_AIR_PREHEATING_SEQUENCE)
        lblXCombustionAir.Text = ResourcesUtil.GetString(STR_COMBUSTION_AIR_SMALL)
        lblXAirInitialTemperature.Text = ResourcesUtil.GetString(STR_COMBUSTION_AIR_INIT_TEMP)
        lblXRelativeHumidity.Text = ResourcesUtil.GetString(STR_RELATIVE_HUMIDITY_INIT_TEMP)
        lblXExcessair.Text = ResourcesUtil.GetString(STR_EXCESS_AIR)
        lblXFlueGas.Text = ResourcesUtil.GetString(STR_FLUE_GAS)

        'Heat Recovery Panel
        Label5.Text = ResourcesUtil.GetString(STR_ECONOMIZER_FEEDWATER_PREHEAT)

        ' The economizer checkboxes borrow Label5's caption as their accessible name so they are
        ' announced the same way.
        chkBaseEconomizerInstalled.AccessibleName = ResourcesUtil.GetString(STR_ECONOMIZER_FEEDWATER_PREHEAT)
        chkProposedEconomizerInstalled.AccessibleName = ResourcesUtil.GetString(STR_ECONOMIZER_FEEDWATER_PREHEAT)
        lblXFluegasTemperatureBefore.Text = ResourcesUtil.GetString(STR_TEMP_BEFORE_PREHEATERS)

        lblXFlueGasTemperatureBeforeAirHeater.Text = ResourcesUtil.GetString(STR_TEMP_AFTER_WATER_PREHEATER)
        lblXFluegasTemperatureAfter.Text = ResourcesUtil.GetString(STR_FLUE_GAS_FINAL_TEMP)

        'Connection Panel
        UcCollapsiblePanel5.HeaderTitle = ResourcesUtil.GetString(STR_CONNECTION)
        ' Only the base and proposed columns are relabelled in this panel, and HeaderCol1 keeps
        ' its existing text.
        UcCollapsiblePanel5.HeaderCol2 = ResourcesUtil.GetString(STR_BASE_CASE)
        UcCollapsiblePanel5.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED_CASE)

        lblXDeaeratorName.Text = ResourcesUtil.GetString(STR_DEAERATOR_NAME)
        lblXFeedwaterName.Text = ResourcesUtil.GetString(STR_FEEDWATER_NAME)
        lblXDeaeratorOperatingTemperature.Text = ResourcesUtil.GetString(STR_DEAERATOR_OPERATING_TEMPERATURE)
        lblXDeaeratorOperatingPressure.Text = ResourcesUtil.GetString(STR_DEAERATOR_OPERATING_PRESSURE)

        lblXTemperatureBoilerroomInlet.Text = ResourcesUtil.GetString(STR_MAKEUP_WATER_INIT_TEMP)
        lblXFlashCondenserPercent.Text = ResourcesUtil.GetString(STR_PERCENT_MAKEUP_WATER)
        lblXCondensateTemperature.Text = ResourcesUtil.GetString(STR_CONDENSATE_RETURN_TEMP)
        cmdBaseHeatRecoverySequence.Text = ResourcesUtil.GetString(STR_FEEDWATER_PREHEATING_SEQUENCE) & "..."
        cmdProposedHeatRecoverySequence.Text = ResourcesUtil.GetString(STR_FEEDWATER_PREHEATING_SEQUENCE) & "..."
        lblXFeedwaterPreheatingSequence.Text = ResourcesUtil.GetString(STR_FEEDWATER_PREHEATING_SEQUENCE)

        'Results Panel
        UcCollapsiblePanel6.HeaderTitle = ResourcesUtil.GetString(STR_RESULTS)
        UcCollapsiblePanel6.HeaderCol1 = ResourcesUtil.GetString(STR_UNIT)
        ' The results panel uses the shorter base/proposed keys and adds a fourth difference
        ' column, unlike the other panels.
        UcCollapsiblePanel6.HeaderCol2 = ResourcesUtil.GetString(STR_BASE)
        UcCollapsiblePanel6.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED)
        UcCollapsiblePanel6.HeaderCol4 = ResourcesUtil.GetString(STR_DIFFERENCE)

        ' The steam-users panel goes back to the unit, base-case and proposed-case header set,
        ' with no difference column.
        UcCollapsiblePanelSteamUsers.HeaderTitle = ResourcesUtil.GetString(STR_STEAM_USERS)
        UcCollapsiblePanelSteamUsers.HeaderCol1 = ResourcesUtil.GetString(STR_UNIT)
        UcCollapsiblePanelSteamUsers.HeaderCol2 = ResourcesUtil.GetString(STR_BASE_CASE)
        UcCollapsiblePanelSteamUsers.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED_CASE)


        ' These steam-user rows set only visible label text, with no accessible names on their
        ' inputs.
        lblXHasWaterHeater.Text = ResourcesUtil.GetString(STR_HAS_WATER_HEATER)
        lblXWaterHeaterTargetTemperature.Text = ResourcesUtil.GetString(STR_WATER_HEATER_TARGET_TEMPERATURE)
        lblXSoothBlowing.Text = ResourcesUtil.GetString(STR_SOOTHBLOWING)
        lblXPulverization.Text = ResourcesUtil.GetString(STR_PULVERIZATION)
        lblXOtherRelativeSteamUsers.Text = ResourcesUtil.GetString(STR_OTHER_RELATIVE_STEAM_USAGE)
        lblXOtherConstantSteamUsage.Text = ResourcesUtil.GetString(STR_OTHER_CONSTANT_STEAM_USAGE)
    End Sub

#End Region


#End Region

End Class
End Namespace
