' Fills the excess-air and CO unit lists, adds a one-item context menu that copies an image of the
' form to the clipboard, and switches the flue-gas panel layout between the preheater and the
' plain layout. RefreshForm drives a full refresh. It reloads the localized labels and help texts,
' calls RefreshBase, updates invalid textboxes, recalculates results and finally refreshes
' BoilerForm. RefreshBase works on the base boiler or the proposed boiler, depending on the shared
' showBase flag. The shared mboolIsLoading flag is raised while controls are rewritten, and is
' lowered again before control status and theme colors are applied.
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Units.Temperature
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Combustion
Imports GalviNor.Steam
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.BoilerSystemAssessment
Imports GalviNor.Integration.Framework.BoilerSystemAssessment.frmCoolAnalyticalTools
Imports GalviNor.Integration.Framework.BoilerSystemAssessment.frmCoolSequenceViewer
Imports GalviNor.Physics.Refrigerants

Namespace Boiler_Room.Diagram_Viewer
Partial Public Class frmDiagramViewer
    Inherits System.Windows.Forms.Form
    Implements IForm, IMultiLangualForm

    ''' <summary>
    ''' Clearing the list first means a repeated call still leaves three entries: excess air, then
    ''' dry O2, then wet O2. The drop-down width is adjusted only after all three texts are added,
    ''' so it can measure the final texts.
    ''' </summary>
    Private Sub InitializeCboExcessAir()
        Me.ucCoolExcessAirUnit.ComboBox1.Items.Clear()
        Me.ucCoolExcessAirUnit.ComboBox1.Items.Add(CombustionUtil.ExcessAirCalculationToShortString(ExcessAirCalculation.ExcessAir))
        Me.ucCoolExcessAirUnit.ComboBox1.Items.Add(CombustionUtil.ExcessAirCalculationToShortString(ExcessAirCalculation.O2InFlueGasDry))
        Me.ucCoolExcessAirUnit.ComboBox1.Items.Add(CombustionUtil.ExcessAirCalculationToShortString(ExcessAirCalculation.O2InFlueGasWet))
        UtilModule.AdjustDropDownWidth(Me.ucCoolExcessAirUnit.ComboBox1)
    End Sub
    ''' <summary>
    ''' The same clear-then-fill order as the excess air list, with the dry CO value listed
    ''' before the wet one.
    ''' </summary>
    Private Sub InitializeCboCO()
        Me.cboCOType.ComboBox1.Items.Clear()
        Me.cboCOType.ComboBox1.Items.Add(CombustionUtil.CombustionairCOToShortString(CombustionAirCO.COInFlueGasDry))
        Me.cboCOType.ComboBox1.Items.Add(CombustionUtil.CombustionairCOToShortString(CombustionAirCO.COInFlueGasWet))
        UtilModule.AdjustDropDownWidth(Me.cboCOType.ComboBox1)
    End Sub
    ''' <summary>
    ''' Each call replaces the form's context menu with a new one holding a single localized Copy
    ''' item, which is wired to MenuItem_Copy.
    ''' </summary>
    Private Sub InitializeContextMenu()
        Me.ContextMenu = New System.Windows.Forms.ContextMenu
        Dim copyMenuItem As New System.Windows.Forms.MenuItem(ResourcesUtil.GetString(STR_COPY), AddressOf MenuItem_Copy)
        Me.ContextMenu.MenuItems.Add(copyMenuItem)
    End Sub
    ''' <summary>
    ''' Ignores the sender and event arguments and only forwards to CopyImageToClipboard.
    ''' </summary>
    Private Sub MenuItem_Copy(ByVal sender As Object, ByVal e As EventArgs)
        Call CopyImageToClipboard()
    End Sub
    Private Sub CopyImageToClipboard()
        ' The bitmap uses the form's outer Width and Height, so the whole window, not only its
        ' client area, is rendered into it.
        Dim bm As New Bitmap(Me.Width, Me.Height)
        Me.DrawToBitmap(bm, New Rectangle(0, 0, bm.Width, bm.Height))
        Clipboard.SetImage(bm)
        ' The bitmap is disposed right after the SetImage call to release its GDI resources.
        bm.Dispose()
    End Sub
    ''' <summary>
    ''' Switches between two layouts. True gives a 140-tall flue-gas panel with the two "before"
    ''' temperature panels shown. False gives a 117-tall panel with only the final temperature
    ''' panel, 23 pixels shorter. The background image comes from the second or the first MenuStrip
    ''' item.
    ''' </summary>
    Private Sub InitializePanel(ByVal asPreheater As Boolean)
        If asPreheater Then
            Me.BackgroundImage = Me.MenuStrip1.Items.Item(1).BackgroundImage
            Me.PanelFlueGasFinalTemperature.Visible = False
            Me.UcCollapsiblePanel1.Height = 140
            ' The economizer panel is moved into the slot that the hidden final-temperature panel
            ' leaves, so no gap remains in its place.
            Me.PanelTemperatureBeforeFeedwaterEconomizer.Location = Me.PanelFlueGasFinalTemperature.Location
            Me.PanelTemperatureBeforeFeedwaterEconomizer.Visible = True
            Me.PanelFlueGasTemperatureBeforeAirHeater.Visible = True
        Else
            Me.BackgroundImage = Me.MenuStrip1.Items.Item(0).BackgroundImage
            Me.UcCollapsiblePanel1.Height = 117
            Me.PanelTemperatureBeforeFeedwaterEconomizer.Visible = False
            Me.PanelFlueGasTemperatureBeforeAirHeater.Visible = False
            Me.PanelFlueGasFinalTemperature.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' The base case is preferred whenever a base boiler exists. A missing boiler disables its
    ''' radio button. If both boilers are Nothing, both buttons end up disabled, the proposed button
    ''' is still checked, and showBase is False.
    ''' </summary>
    Private Sub InitializeCboShowBase()
        Me.rbShowBase.Text = ResourcesUtil.GetString(STR_BASE_CASE)
        If Me.mobjBaseBoiler Is Nothing Then Me.rbShowBase.Enabled = False
        Me.rbShowProposed.Text = ResourcesUtil.GetString(STR_PROPOSED_CASE)
        If Me.mobjProposedBoiler Is Nothing Then Me.rbShowProposed.Enabled = False
        If Not Me.mobjBaseBoiler Is Nothing Then
            Me.rbShowBase.Checked = True
            Me.showBase = True
        Else
            Me.rbShowProposed.Checked = True
            Me.showBase = False
        End If
    End Sub
    ''' <summary>
    ''' Order matters here. Labels and help texts are localized before RefreshBase fills the values.
    ''' RefreshBase already calculates results once, and CalculateActualResults runs again after the
    ''' invalid textboxes have been updated. BoilerForm is refreshed last, after this form's own
    ''' values are in place.
    ''' </summary>
    Public Sub RefreshForm() Implements BaseFramework.View.IForm.RefreshForm
        Call UpdateFormLabels()
        Call UpdateHelpInfo()
        Call RefreshBase()
        Call UpdateInvalidTextbox()
        Call CalculateActualResults()
        BoilerForm.RefreshForm()
    End Sub
#Region "Update Form Labels"

    ''' <summary>
    ''' Update language of the form labels
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateFormLabels() Implements IMultiLangualForm.UpdateFormLabels

        ' Without a base boiler the name is empty, so the title becomes the localized steam boiler
        ' text followed by " - " and nothing after it. The title always uses the base boiler's
        ' name, even when the proposed case is shown.
        Dim boilerName As String
        If mobjBaseBoiler Is Nothing Then
            boilerName = ""
        Else
            boilerName = mobjBaseBoiler.Name
        End If
        Me.UcEquipmentBar1.Title = ResourcesUtil.GetString(STR_STEAM_BOILER) & " - " & boilerName

        ' Shows the form's own Name property, not the boiler's name.
        Me.LblBoilerName.Text = Me.Name
        ' Only the checkbox's AccessibleName is localized here; its visible Text is left as it is.
        chkProposedLoadVariation.AccessibleName = ResourcesUtil.GetString(1204)
        Label5.Text = ResourcesUtil.GetString(STR_ECONOMIZER_FEEDWATER_PREHEAT)

        'Boiler
        Me.lblXFuelType.Text = ResourcesUtil.GetString(STR_FUEL_TYPE)
        Me.lblXCapacity.Text = ResourcesUtil.GetString(STR_CAPACITY)
        Me.lblXSteamProduced.Text = ResourcesUtil.GetString(STR_STEAM_PROD)
        Me.lblXOperatingHours.Text = ResourcesUtil.GetString(STR_HOURS)
        Me.lblXExcessair.Text = ResourcesUtil.GetString(STR_AIR_EXCESS)
        Me.lblXCombustionCO.Text = ResourcesUtil.GetString(STR_CO)
        Me.lblXFluegasTemperatureAfter.Text = ResourcesUtil.GetString(STR_FINAL_TEMP)
        Me.lblXFlueGasTemperatureBeforeAirHeater.Text = ResourcesUtil.GetString(STR_TEMP_BEFORE_AIRHEATER)
        Me.lblXFluegasTemperatureBefore.Text = ResourcesUtil.GetString(STR_TEMP_BEFORE)
        Me.lblXOperatingPressure.Text = ResourcesUtil.GetString(STR_OPER_PRESS)
        Me.lblXSuperheat.Text = ResourcesUtil.GetString(STR_SUPERHEAT)
        Me.lblXSteamtemperature.Text = ResourcesUtil.GetString(STR_STM_TEMP)

        Me.lblXDeaeratorName.Text = ResourcesUtil.GetString(STR_NAME_DEAE)
        Me.lblXDeaeratorOperatingTemperature.Text = ResourcesUtil.GetString(STR_DEAE_OP_TEMP)
        Me.lblXDeaeratorOperatingPressure.Text = ResourcesUtil.GetString(STR_DEAE_OP_PRES)

        Me.lblXFeedwaterName.Text = ResourcesUtil.GetString(STR_NAME_FEEDWATER)
        Me.lblXCondensateTemperature.Text = ResourcesUtil.GetString(STR_CONDENSATE_TEMP)
        Me.lblXBlowdown.Text = ResourcesUtil.GetString(STR_BLOWDOWN_RATE)
        Me.lblXAirInitialTemperature.Text = ResourcesUtil.GetString(STR_CMB_AIR_TEMP)
        Me.lblXRelativeHumidity.Text = ResourcesUtil.GetString(STR_CMB_AIR_HUM)

        Me.lblXAirPreheatingSequence.Text = ResourcesUtil.GetString(STR_CMB_AIR_PREHEAT_SEQ)
        Me.lblXTemperatureBoilerroomInlet.Text = ResourcesUtil.GetString(STR_FDWATER_TEMP)
        Me.lblXFlashCondenserPercent.Text = ResourcesUtil.GetString(STR_MADEUP_WATER)
        Me.lblXFeedwaterPreheatingSequence.Text = ResourcesUtil.GetString(STR_FDWATER_PREHEAT_SEQ)

        'Collapsible Panel
        Me.UcCollapsiblePanel4.HeaderTitle = ResourcesUtil.GetString(STR_BOILER)
        Me.UcCollapsiblePanel1.HeaderTitle = ResourcesUtil.GetString(STR_FLUE_GAS)
        Me.UcCollapsiblePanel2.HeaderTitle = ResourcesUtil.GetString(STR_STEAM)
        Me.UcCollapsiblePanel3.HeaderTitle = ResourcesUtil.GetString(STR_DEAERATOR)
        Me.UcCollapsiblePanel5.HeaderTitle = ResourcesUtil.GetString(STR_CONDENSATE)
        Me.UcCollapsiblePanel8.HeaderTitle = ResourcesUtil.GetString(STR_BLOWDOWN)
        Me.UcCollapsiblePanel6.HeaderTitle = ResourcesUtil.GetString(STR_COMBUSTION_AIR)
        Me.UcCollapsiblePanel7.HeaderTitle = ResourcesUtil.GetString(STR_FEEDWATER)

        ' Both buttons receive the same localized text.
        Me.cmdBaseHeatRecoverySequence.Text = ResourcesUtil.GetString(1706)
        Me.cmdBaseShowCombustionAirPreheating.Text = ResourcesUtil.GetString(1706)
    End Sub

    ''' <summary>
    ''' Help texts are stored in each help button's Tag instead of being displayed, so they follow
    ''' the current language every time the form refreshes.
    ''' </summary>
    Private Sub UpdateHelpInfo()
        Me.cmdHelpFuelType.Tag = ResourcesUtil.GetString(STR_HELP_FUEL_TYPE)
        Me.cmdHelpEconomizerForFeedwaterPreheating.Tag = ResourcesUtil.GetString(STR_HELP_ECONOMIZER_FEEDWATER_PREHEAT)
        Me.cmdHelpBoilerCapacity.Tag = ResourcesUtil.GetString(STR_HELP_BOILER_CAPACITY)
        Me.cmdHelpSteamProduction.Tag = ResourcesUtil.GetString(STR_HELP_STEAM_PRODUCTION)
        Me.cmdHelpOperatingPressure.Tag = ResourcesUtil.GetString(STR_HELP_OPERATING_PRESSURE)
        Me.cmdHelpSuperHeat.Tag = ResourcesUtil.GetString(STR_HELP_SUPERHEAT)
        Me.cmdHelpSteamTemp.Tag = ResourcesUtil.GetString(STR_HELP_STEAM_TEMP)
        Me.cmdHelpBlowdownRate.Tag = ResourcesUtil.GetString(STR_HELP_BLOWDOWN_RATE)
        Me.cmdHelpOperatingHours.Tag = ResourcesUtil.GetString(STR_HELP_OPERATING_HOURS)
        Me.cmdHelpFlueGasTempBeforeAirHeater.Tag = ResourcesUtil.GetString(STR_HELP_FLUE_GAS_TEMP_BEFORE_AIR_HEATER)
        Me.cmdHelpTempBeforeFeedwaterEconomizer.Tag = ResourcesUtil.GetString(STR_HELP_FLUE_GAS_TEMP_BEFORE_FEEDWATER_ECONOMIZER)
        Me.cmdHelpCombustionAirInitialTemp.Tag = ResourcesUtil.GetString(STR_HELP_COMBUSTION_AIR_INIT_TEMP)
        Me.cmdHelpRelativeHumidityAtInitialTemp.Tag = ResourcesUtil.GetString(STR_HELP_RELATIVE_HUMIDITY_INIT_TEMP)
        Me.cmdHelpBaseExcessAir.Tag = ResourcesUtil.GetString(STR_HELP_FLUE_GAS_O2)
        Me.cmdHelpBaseCO.Tag = ResourcesUtil.GetString(STR_HELP_FLUE_GAS_CO)
        Me.cmdHelpFlueGasFinalTemp.Tag = ResourcesUtil.GetString(STR_HELP_FLUE_GAS_FINAL_TEMP)
        Me.cmdHelpDeaeratorName.Tag = ResourcesUtil.GetString(STR_HELP_DEAERATOR_NAME)
        Me.cmdHelpDeaeratorOperatingTemperature.Tag = ResourcesUtil.GetString(STR_HELP_DEAERATOR_OPERATING_TEMP)
        Me.cmdHelpDeaeratorOperatingPressure.Tag = ResourcesUtil.GetString(STR_HELP_DEAERATOR_OPERATING_PRESSURE)
        Me.cmdHelpFeedwaterName.Tag = ResourcesUtil.GetString(STR_HELP_FEEDWATER_NAME)
        Me.cmdHelpMakeupWaterInitialTemp.Tag = ResourcesUtil.GetString(STR_HELP_MAKEUP_WATER_INIT_TEMP)
        Me.cmdHelpCondensateReturnTemp.Tag = ResourcesUtil.GetString(STR_HELP_CONDENSATE_RETURN_TEMP)
        Me.cmdHelpPercentageOfMakeupWater.Tag = ResourcesUtil.GetString(STR_HELP_PERCENT_MAKEUP_WATER)

        Me.cmdHelpViewHeatRecoverySequence.Tag = ResourcesUtil.GetString(STR_HELP_VIEW_HEAT_RECOVERY_SEQUENCE)
        Me.cmdHelpViewHeatRecoverySequence.Tag = ResourcesUtil.GetString(STR_HELP_VIEW_HEAT_RECOVERY_SEQUENCE)
    End Sub

    ''' <summary>
    ''' Both branches have the same shape. The deaerator and feedwater lists are rebuilt even when
    ''' the selected boiler is Nothing, and then either the detailed refresh runs or RefreshText
    ''' fills the form. The flag is set to False at the end instead of being restored to its earlier
    ''' value.
    ''' </summary>
    Public Sub RefreshBase()
        mboolIsLoading = True
        If showBase Then
            Call InitializeBaseDeaeratorList()
            Call RefreshBaseFeedWaterList()
            If Not mobjBaseBoiler Is Nothing Then
                Call RefreshBaseGeneralDescription()
                Call RefreshBaseCombustionEfficiency()
                Call RefreshBaseConnection()
                Call RefreshBaseDeaeratorInformation()
            Else
                Call Me.RefreshText()
            End If
        Else
            Call InitializeProposedDeaeratorList()
            Call RefreshProposedFeedWaterList()
            If Not mobjProposedBoiler Is Nothing Then
                Call RefreshProposedGeneralDescription()
                Call RefreshProposedCombustionEfficiency()
                Call RefreshProposedConnection()
                Call RefreshProposedDeaeratorInformation()
            Else
                Call Me.RefreshText()
            End If
        End If
        ' Results are calculated while mboolIsLoading is still True.
        Call CalculateActualResults()
        mboolIsLoading = False
        ' Receives True when the proposed case is shown.
        UpdateControlsStatus(Not showBase)
        Dim themeControl As Control = Me
        ' Theme colors are applied last, starting from the form itself, so they also reach
        ' controls whose state changed above.
        Util.Form.ColorTheme.RefreshControlBackColor(themeControl, mobjController.ColorTheme)
    End Sub
    ''' <summary>
    ''' Aligns each unit selector with its unit before writing any values, then formats the base
    ''' boiler's values in those units. Around each selection change mboolIsLoading is raised and
    ''' then put back to its saved value. When called from RefreshBase the flag is already True and
    ''' stays True. Later lines dereference mobjBaseBoiler without a check; RefreshBase calls this
    ''' only when it is not Nothing.
    ''' </summary>
    Private Sub RefreshBaseGeneralDescription()
        Dim wasLoading As Boolean = mboolIsLoading
        ' Units come from the controller's UnitManager for the BOILER equipment type. Index 3
        ' feeds the pressure selector, 1 the capacity selector, 2 the steam-produced selector and
        ' 4 the superheat selector. Nothing falls back to the type's base unit.
        Dim baseMainPressureUnit As Pressure.Unit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 3)
        If baseMainPressureUnit Is Nothing Then baseMainPressureUnit = Pressure.Unit.Baseunit
        ' SelectedItem is dereferenced here, so the selector must already hold a selection. The
        ' selection is written only when it differs from the wanted unit.
        If Not Me.ucCoolOperatingPressureUnit.ComboBox1.SelectedItem.Equals(baseMainPressureUnit) Then
            mboolIsLoading = True
            Me.ucCoolOperatingPressureUnit.ComboBox1.SelectedItem = baseMainPressureUnit
            mboolIsLoading = wasLoading
        End If

        Dim baseMainProductionUnit As SteamProduction.Unit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 1)
        If baseMainProductionUnit Is Nothing Then baseMainProductionUnit = SteamProduction.Unit.BaseUnit
        If Not Me.UcCoolBoilerCapacityUnit.ComboBox1.SelectedItem.Equals(baseMainProductionUnit) Then
            mboolIsLoading = True
            Me.UcCoolBoilerCapacityUnit.ComboBox1.SelectedItem = baseMainProductionUnit
            mboolIsLoading = wasLoading
        End If

        Dim baseMainProduction2Unit As SteamProduction.Unit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 2)
        If baseMainProduction2Unit Is Nothing Then baseMainProduction2Unit = SteamProduction.Unit.BaseUnit
        If Not Me.ucCoolSteamProductionUnit.ComboBox1.SelectedItem.Equals(baseMainProduction2Unit) Then
            mboolIsLoading = True
            Me.ucCoolSteamProductionUnit.ComboBox1.SelectedItem = baseMainProduction2Unit
            mboolIsLoading = wasLoading
        End If

        Dim baseMainSuperheatsUnit As DeltaTemperature.Unit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 4)
        If baseMainSuperheatsUnit Is Nothing Then baseMainSuperheatsUnit = DeltaTemperature.Unit.BaseUnit
        If Not Me.ucCoolSuperheatUnit.ComboBox1.SelectedItem.Equals(baseMainSuperheatsUnit) Then
            mboolIsLoading = True
            Me.ucCoolSuperheatUnit.ComboBox1.SelectedItem = baseMainSuperheatsUnit
            mboolIsLoading = wasLoading
        End If

        ' These two units are read from the selector's own current selection, not from the
        ' UnitManager. The comparison below can only differ when nothing was selected. In that
        ' case the base unit is written back into the selector; otherwise nothing changes.
        Dim baseMainProcessSteamReductionUnit As SteamProduction.Unit = Me.ucCoolProcessSteamReduction.ComboBox1.SelectedItem
        If baseMainProcessSteamReductionUnit Is Nothing Then baseMainProcessSteamReductionUnit = SteamProduction.Unit.BaseUnit
        If Not baseMainProcessSteamReductionUnit.Equals(Me.ucCoolProcessSteamReduction.ComboBox1.SelectedItem) Then
            mboolIsLoading = True
            Me.ucCoolProcessSteamReduction.ComboBox1.SelectedItem = baseMainProcessSteamReductionUnit
            mboolIsLoading = wasLoading
        End If

        Dim baseMainSaturationTemperatureUnit As Temperature.Unit = Me.ucCoolSaturationTemperatureUnit.ComboBox1.SelectedItem
        If baseMainSaturationTemperatureUnit Is Nothing Then baseMainSaturationTemperatureUnit = Temperature.Unit.BaseUnit
        If Not baseMainSaturationTemperatureUnit.Equals(Me.ucCoolSaturationTemperatureUnit.ComboBox1.SelectedItem) Then
            mboolIsLoading = True
            Me.ucCoolSaturationTemperatureUnit.ComboBox1.SelectedItem = baseMainSaturationTemperatureUnit
            mboolIsLoading = wasLoading
        End If

        ' Steam temperature is shown with no decimals, in the saturation temperature unit chosen
        ' above. It is skipped when the boiler or its temperature is Nothing.
        If Not Me.mobjBaseBoiler Is Nothing AndAlso Not Me.mobjBaseBoiler.SteamTemperature() Is Nothing Then
            Dim tempTemp As Double = Me.mobjBaseBoiler.SteamTemperature().Value(baseMainSaturationTemperatureUnit)
            Me.lblBaseSteamTemperature.Text = Util.UtilModule.FormatNumber(tempTemp, 0)
        End If

        Me.cboBaseFuelType.SelectedItem = mobjBaseBoiler.Fuel.Name
        ' Pressure in bar or barG gets two decimals, for example 10.456 is shown with two
        ' decimals; every other pressure unit gets one decimal.
        If baseMainPressureUnit.Denotation = Pressure.Unit.bar.Denotation Or baseMainPressureUnit.Denotation = Pressure.Unit.barG.Denotation Then
            Me.txtBaseOperatingPressure.Text = Util.UtilModule.FormatNumber(Me.mobjBaseBoiler.OperatingPressure().Value(baseMainPressureUnit), 2)
        Else
            Me.txtBaseOperatingPressure.Text = Util.UtilModule.FormatNumber(Me.mobjBaseBoiler.OperatingPressure().Value(baseMainPressureUnit), 1)
        End If
        Me.txtBaseSuperheat.Text = Util.UtilModule.FormatNumber(Me.mobjBaseBoiler.Superheat().Value(baseMainSuperheatsUnit), 1)
        ' Blowdown rate and operating hours are shown without unit conversion, with one and zero
        ' decimals respectively.
        Me.txtBaseBlowdownPercent.Text = Util.UtilModule.FormatNumber(Me.mobjBaseBoiler.BlowdownRate, 1)
        Me.txtBaseOperatingHours.Text = Util.UtilModule.FormatNumber(Me.mobjBaseBoiler.OperatingHours, 0)
        ' Capacity and steam produced use one decimal plus the unit's DecimalPrecisionBonus; for
        ' example, a bonus of 2 gives three decimals.
        Me.txtBaseBoilerCapacity.Text = Util.UtilModule.FormatNumber(mobjBaseBoiler.Capacity.Value(baseMainProductionUnit), 1 + baseMainProductionUnit.DecimalPrecisionBonus)
        Me.txtBaseSteamProduced.Text = Util.UtilModule.FormatNumber(mobjBaseBoiler.SteamProduced.Value(baseMainProduction2Unit), 1 + baseMainProduction2Unit.DecimalPrecisionBonus)
    End Sub
#End Region

End Class
End Namespace
