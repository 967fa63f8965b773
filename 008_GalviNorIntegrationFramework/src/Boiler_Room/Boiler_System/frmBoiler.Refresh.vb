' Copies the base and proposed boiler models into the boiler form's controls and then recalculates
' results. RefreshForm is the entry point: it updates labels and help, refreshes and validates the
' base side, does the same for the proposed side, recalculates, and finally tells the equipment
' bar which sides exist. Each side's refresh rebuilds its deaerator and feed water lists and then
' fills its general, combustion, steam user and connection sections. Before values are formatted,
' unit combo boxes are synced to the units held by the controller's UnitManager. The shared flag
' mboolIsLoading is raised while controls are written, and RefreshProposed returns early if the
' flag is already set.
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Util.UtilModule
Imports GalviNor.Units.UnitUtil
Imports GalviNor.Util
Imports GalviNor.Units
Imports GalviNor.Physics.Util
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.Fuel
Imports GalviNor.Combustion
Imports GalviNor.Physics
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Boiler_Room.BoilerCombustion_System
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.Boiler_Room.BaseBoiler_System
Namespace Boiler_Room.Boiler_System
Partial Public Class frmBoiler
    Inherits System.Windows.Forms.Form
    Implements IBoilerForm, IBoilerForm(Of Boiler), IBoilerForm(Of BoilerCombustion), IForm, IMultiLangualForm, IHelpForm

#Region "Methods"

    ''' <summary>
    ''' Order matters here: the base side is refreshed and validated before the proposed side, and
    ''' results are recalculated last. RefreshBase and RefreshProposed each calculate on their own,
    ''' but this final call runs after both validations.
    ''' </summary>
    Public Sub RefreshForm() Implements IForm.RefreshForm
        ' Does nothing while the form's tab is hidden, so the controls keep their last values
        ' until the tab is visible again.
        If (Not mobjController.IsTabbedDocumentVisible(Me.Name())) Then Exit Sub

        UpdateFormLabels()
        UpdateHelpInfo()
        RefreshBase()
        ValidateBase(Nothing)
        RefreshProposed()
        ValidateProposed(Nothing)

        CalculateActualResults()

        ' Each flag is True only when that boiler is set, so the copy combo box knows which sides
        ' have data.
        ucEquipmentBar1.UpdateCopyCombobox((Not mobjBaseBoiler Is Nothing), (Not mobjProposedBoiler Is Nothing))
    End Sub

#Region "Base"
    ''' <summary>
    ''' Fills the base column; the flag stays raised from here through the results calculation,
    ''' except where nested steps clear it.
    ''' </summary>
    Public Sub RefreshBase() Implements IBoilerForm.RefreshBase
        If (Not mobjController.IsTabbedDocumentVisible(Me.Name())) Then Exit Sub

        mboolIsLoading = True

        ' The deaerator and feed water lists are rebuilt before the null check, so they are
        ' refreshed even when there is no base boiler.
        InitializeBaseDeaeratorList()
        RefreshBaseFeedWaterList()

        If (Not mobjBaseBoiler Is Nothing) Then
            RefreshBaseGeneralDescription()
            RefreshBaseCombustionEfficiency()
            RefreshBaseSteamUsers()
            RefreshBaseConnection()
            RefreshBaseDeaeratorInformation()
        End If

        ' Results are recalculated while the flag is still set, before control states and colours
        ' are updated.
        CalculateActualResults()
        mboolIsLoading = False

        ' False here and True in RefreshProposed select which column's control states are updated.
        UpdateControlsStatus(False)
        ' The colour theme is reapplied after enabled states change, so the colours match each
        ' control's new state.
        GalviNor.Util.Form.ColorTheme.RefreshControlBackColor(Me, mobjController.ColorTheme())

    End Sub

    ''' <summary>
    ''' Looks up the display unit for each general field from the UnitManager and falls back to the
    ''' type's base unit when none is set. Each unit combo is reassigned only when its selection
    ''' differs, with the loading flag raised around the assignment. The boiler's values are then
    ''' formatted in those units.
    ''' </summary>
    Private Sub RefreshBaseGeneralDescription()

        Dim objPressureUnit As Pressure.Unit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, enumBoiler.OperatingPressure)
        Dim objSteamProductionUnit As SteamProduction.Unit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, enumBoiler.BoilerCapacity)
        Dim objSuperheatUnit As DeltaTemperature.Unit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, enumBoiler.Superheat)
        Dim objSteamTemperatureUnit As Temperature.Unit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, enumBoiler.SteamTemperature)

        If (objPressureUnit Is Nothing) Then objPressureUnit = Pressure.Unit.Baseunit
        If (objSteamProductionUnit Is Nothing) Then objSteamProductionUnit = SteamProduction.Unit.BaseUnit
        If (objSuperheatUnit Is Nothing) Then objSuperheatUnit = DeltaTemperature.Unit.BaseUnit
        If (objSteamTemperatureUnit Is Nothing) Then objSteamTemperatureUnit = Temperature.Unit.BaseUnit

        ' The selected item is compared with Equals before assignment, so an unchanged unit does
        ' not set SelectedItem again.
        If (Not ucCoolOperatingPressureUnit.ComboBox1.SelectedItem.Equals(objPressureUnit)) Then
            mboolIsLoading = True
            ucCoolOperatingPressureUnit.ComboBox1.SelectedItem = objPressureUnit
            mboolIsLoading = False
        End If

        If (Not UcCoolBoilerCapacityUnit.ComboBox1.SelectedItem.Equals(objSteamProductionUnit)) Then
            mboolIsLoading = True
            UcCoolBoilerCapacityUnit.ComboBox1.SelectedItem = objSteamProductionUnit
            mboolIsLoading = False
        End If

        ' The produced-steam unit has its own UnitManager entry, separate from the capacity unit,
        ' even though both are SteamProduction units.
        Dim objProducedSteamUnit As SteamProduction.Unit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, enumBoiler.SteamProduction)
        If (objProducedSteamUnit Is Nothing) Then objProducedSteamUnit = SteamProduction.Unit.BaseUnit
        If (Not ucCoolSteamProductionUnit.ComboBox1.SelectedItem.Equals(objProducedSteamUnit)) Then
            mboolIsLoading = True
            ucCoolSteamProductionUnit.ComboBox1.SelectedItem = objProducedSteamUnit
            mboolIsLoading = False
        End If

        If (Not ucCoolSuperheatUnit.ComboBox1.SelectedItem.Equals(objSuperheatUnit)) Then
            mboolIsLoading = True
            ucCoolSuperheatUnit.ComboBox1.SelectedItem = objSuperheatUnit
            mboolIsLoading = False
        End If

        If (Not ucCoolSaturationTemperatureUnit.ComboBox1.SelectedItem.Equals(objSteamTemperatureUnit)) Then
            mboolIsLoading = True
            ucCoolSaturationTemperatureUnit.ComboBox1.SelectedItem = objSteamTemperatureUnit
            mboolIsLoading = False
        End If

        ' The steam temperature label is written only when the boiler reports a temperature;
        ' otherwise it keeps its previous text. It is shown with no decimals.
        If (Not mobjBaseBoiler Is Nothing AndAlso Not mobjBaseBoiler.SteamTemperature() Is Nothing) Then
            lblBaseSteamTemperature.Text = UtilModule.FormatNumber(mobjBaseBoiler.SteamTemperature().Value(objSteamTemperatureUnit), 0)
        End If

        ' The window title carries the base boiler's name; RefreshProposed later replaces it with
        ' the proposed name.
        Me.Text = "Boiler (" & mobjBaseBoiler.Name & ")"

        ' The fuel combo is selected by the fuel's name string, so the list must contain that
        ' exact name.
        cboBaseFuelType.SelectedItem = mobjBaseBoiler.Fuel.Name

        ' Pressure in bar or barG gets two decimals and every other unit gets one, so 10.456 bar
        ' shows as 10.46 while the same pressure in another unit shows one decimal.
        If objPressureUnit.Denotation = Pressure.Unit.bar.Denotation Or objPressureUnit.Denotation = Pressure.Unit.barG.Denotation Then
            txtBaseOperatingPressure.Text = UtilModule.FormatNumber(mobjBaseBoiler.OperatingPressure.Value(objPressureUnit), 2)
        Else
            txtBaseOperatingPressure.Text = UtilModule.FormatNumber(mobjBaseBoiler.OperatingPressure.Value(objPressureUnit), 1)
        End If

        txtBaseSuperheat.Text = UtilModule.FormatNumber(mobjBaseBoiler.Superheat.Value(objSuperheatUnit), 1)
        ' Blowdown rate and operating hours have no unit and are formatted directly, with one and
        ' zero decimals.
        txtBaseBlowdownPercent.Text = UtilModule.FormatNumber(mobjBaseBoiler.BlowdownRate, 1)
        txtBaseOperatingHours.Text = UtilModule.FormatNumber(mobjBaseBoiler.OperatingHours, 0)
        ' The decimal count is 1 plus the unit's DecimalPrecisionBonus, so a unit with a bonus of
        ' 2 shows three decimals.
        txtBaseBoilerCapacity.Text = UtilModule.FormatNumber(mobjBaseBoiler.Capacity.Value(objSteamProductionUnit), 1 + objSteamProductionUnit.DecimalPrecisionBonus)
        txtBaseSteamProduced.Text = UtilModule.FormatNumber(mobjBaseBoiler.SteamProduced.Value(objProducedSteamUnit), 1 + objProducedSteamUnit.DecimalPrecisionBonus)
    End Sub

    ''' <summary>
    ''' Fills the base steam user fields. With no base boiler it blanks them and stops.
    ''' </summary>
    Private Sub RefreshBaseSteamUsers()
        If (mobjBaseBoiler Is Nothing) Then
            txtBaseWaterHeaterTargetTemperature.Text = ""
            txtBaseSoothBlowing.Text = ""
            txtBasePulverization.Text = ""
            txtBaseOtherConstantSteamUsage.Text = ""
            txtBaseOtherRelativeSteamUsage.Text = ""

            Exit Sub
        End If

        ' Unlike the general section, these units come from the combo boxes' current selection
        ' rather than the UnitManager, and fall back to the base unit when nothing is selected.
        Dim objWaterHeaterTargetTempUnit As Temperature.Unit = ucCoolWaterHeaterTargetTemperatureUnit.ComboBox1.SelectedItem
        If (objWaterHeaterTargetTempUnit Is Nothing) Then objWaterHeaterTargetTempUnit = Temperature.Unit.BaseUnit

        Dim objSoothBlowingUnit As SteamProduction.Unit = ucCoolSoothBlowingUnit.ComboBox1.SelectedItem
        If (objSoothBlowingUnit Is Nothing) Then objSoothBlowingUnit = SteamProduction.Unit.BaseUnit

        Dim objOtherConstantSteamUsageUnit As SteamProduction.Unit = ucCoolOtherConstantSteamUsageUnit.ComboBox1.SelectedItem
        If (objOtherConstantSteamUsageUnit Is Nothing) Then objOtherConstantSteamUsageUnit = SteamProduction.Unit.BaseUnit

        ' The pulverization unit combo is set from the boiler's own stored unit, so it follows
        ' whichever boiler was refreshed last.
        ucCoolPulverizationUnit.ComboBox1.SelectedItem = mobjBaseBoiler.PulverizationRatioUnit

        chkBaseHasWaterHeater.Checked = mobjBaseBoiler.HasWaterHeater
        ' The target temperature box is enabled only when a water heater exists and is left empty
        ' otherwise.
        txtBaseWaterHeaterTargetTemperature.Enabled = mobjBaseBoiler.HasWaterHeater

        If (mobjBaseBoiler.HasWaterHeater) Then
            txtBaseWaterHeaterTargetTemperature.Text = UtilModule.FormatNumber(mobjBaseBoiler.WaterHeaterTargetTemperature.Value(objWaterHeaterTargetTempUnit), 1)
        Else
            txtBaseWaterHeaterTargetTemperature.Text = ""
        End If

        ' Soot blowing, pulverization and the other steam usages are all shown with two decimals;
        ' only soot blowing and constant usage are converted to a unit.
        txtBaseSoothBlowing.Text = UtilModule.FormatNumber(mobjBaseBoiler.SoothBlowing.Value(objSoothBlowingUnit), 2)
        txtBasePulverization.Text = UtilModule.FormatNumber(mobjBaseBoiler.PulverizationRatio, 2)
        txtBaseOtherRelativeSteamUsage.Text = UtilModule.FormatNumber(mobjBaseBoiler.OtherRelativeSteamUsage, 2)
        txtBaseOtherConstantSteamUsage.Text = UtilModule.FormatNumber(mobjBaseBoiler.OtherConstantSteamUsage.Value(objOtherConstantSteamUsageUnit), 2)
    End Sub

    ''' <summary>
    ''' Mirrors RefreshBaseSteamUsers for the proposed boiler and reads the same shared unit combos,
    ''' so both columns are shown in the same units.
    ''' </summary>
    Private Sub RefreshProposedSteamUsers()
        If (mobjProposedBoiler Is Nothing) Then
            txtProposedWaterHeaterTargetTemperature.Text = ""
            txtProposedSoothBlowing.Text = ""
            txtProposedPulverization.Text = ""
            txtProposedOtherConstantSteamUsage.Text = ""
            txtProposedOtherRelativeSteamUsage.Text = ""

            Exit Sub
        End If

        Dim objWaterHeaterTargetTempUnit As Temperature.Unit = ucCoolWaterHeaterTargetTemperatureUnit.ComboBox1.SelectedItem
        If (objWaterHeaterTargetTempUnit Is Nothing) Then objWaterHeaterTargetTempUnit = Temperature.Unit.BaseUnit

        Dim objSoothBlowingUnit As SteamProduction.Unit = ucCoolSoothBlowingUnit.ComboBox1.SelectedItem
        If (objSoothBlowingUnit Is Nothing) Then objSoothBlowingUnit = SteamProduction.Unit.BaseUnit

        Dim objOtherConstantSteamUsageUnit As SteamProduction.Unit = ucCoolOtherConstantSteamUsageUnit.ComboBox1.SelectedItem
        If (objOtherConstantSteamUsageUnit Is Nothing) Then objOtherConstantSteamUsageUnit = SteamProduction.Unit.BaseUnit

        ' Because this runs after the base refresh, the proposed boiler's pulverization unit is
        ' the one left in the shared combo.
        ucCoolPulverizationUnit.ComboBox1.SelectedItem = mobjProposedBoiler.PulverizationRatioUnit

        chkProposedHasWaterHeater.Checked = mobjProposedBoiler.HasWaterHeater
        txtProposedWaterHeaterTargetTemperature.Enabled = mobjProposedBoiler.HasWaterHeater

        If (mobjProposedBoiler.HasWaterHeater) Then
            txtProposedWaterHeaterTargetTemperature.Text = UtilModule.FormatNumber(mobjProposedBoiler.WaterHeaterTargetTemperature.Value(objWaterHeaterTargetTempUnit), 1)
        Else
            txtProposedWaterHeaterTargetTemperature.Text = ""
        End If

        txtProposedSoothBlowing.Text = UtilModule.FormatNumber(mobjProposedBoiler.SoothBlowing.Value(objSoothBlowingUnit), 2)
        txtProposedPulverization.Text = UtilModule.FormatNumber(mobjProposedBoiler.PulverizationRatio, 2)
        txtProposedOtherRelativeSteamUsage.Text = UtilModule.FormatNumber(mobjProposedBoiler.OtherRelativeSteamUsage, 2)
        txtProposedOtherConstantSteamUsage.Text = UtilModule.FormatNumber(mobjProposedBoiler.OtherConstantSteamUsage.Value(objOtherConstantSteamUsageUnit), 2)

    End Sub

    ''' <summary>
    ''' Fills the base combustion section only when a base boiler exists and uses combustion;
    ''' otherwise the section's controls keep their current contents.
    ''' </summary>
    Private Sub RefreshBaseCombustionEfficiency()
        If (mobjBaseBoiler Is Nothing OrElse mobjBaseBoiler.IsUsingCombustion = False) Then Exit Sub
        Dim objInitialTemperatureUnit As Temperature.Unit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, enumBoiler.CombustionAirInitialTemperature)
        Dim objFlueGasTempBeforeFeedWaterUnit As Temperature.Unit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, enumBoiler.FlueGasTempBeforeFeedwaterEcono)
        Dim objFlueGasTempBeforeAirHeaterUnit As Temperature.Unit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, enumBoiler.FluegasTemperatureBeforeAirHeater)
        Dim objFlueGasFinalTemperatureUnit As Temperature.Unit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, enumBoiler.FluegasFinalTemperature)
        ' Humidity uses its own unit family from the AirSteam units, not a temperature unit.
        Dim objCombustionAirHumidityUnit As AirSteam.Units.Humidity.Unit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, enumBoiler.HumidityAtInitialTemp)

        If (objInitialTemperatureUnit Is Nothing) Then objInitialTemperatureUnit = Temperature.Unit.BaseUnit
        If (objFlueGasTempBeforeFeedWaterUnit Is Nothing) Then objFlueGasTempBeforeFeedWaterUnit = Temperature.Unit.BaseUnit
        If (objFlueGasTempBeforeAirHeaterUnit Is Nothing) Then objFlueGasTempBeforeAirHeaterUnit = Temperature.Unit.BaseUnit
        If (objFlueGasFinalTemperatureUnit Is Nothing) Then objFlueGasFinalTemperatureUnit = Temperature.Unit.BaseUnit
        If (objCombustionAirHumidityUnit Is Nothing) Then objCombustionAirHumidityUnit = AirSteam.Units.Humidity.Unit.BaseUnit

        If (Not ucCoolCombustionAirInitialTemperatureUnit.ComboBox1.SelectedItem.Equals(objInitialTemperatureUnit)) Then
            mboolIsLoading = True
            ucCoolCombustionAirInitialTemperatureUnit.ComboBox1.SelectedItem = objInitialTemperatureUnit
            mboolIsLoading = False
        End If

        If (Not ucCoolFlueGasTemperatureBeforeFeedwaterUnit.ComboBox1.SelectedItem.Equals(objFlueGasTempBeforeFeedWaterUnit)) Then
            mboolIsLoading = True
            ucCoolFlueGasTemperatureBeforeFeedwaterUnit.ComboBox1.SelectedItem = objFlueGasTempBeforeFeedWaterUnit
            mboolIsLoading = False
        End If

        If (Not ucCoolFlueGasTemperatureBeforeAirHeaterUnit.ComboBox1.SelectedItem.Equals(objFlueGasTempBeforeAirHeaterUnit)) Then
            mboolIsLoading = True
            ucCoolFlueGasTemperatureBeforeAirHeaterUnit.ComboBox1.SelectedItem = objFlueGasTempBeforeAirHeaterUnit
            mboolIsLoading = False
        End If

        If (Not ucCoolFlueGasFinalTemperatureUnit.ComboBox1.SelectedItem.Equals(objFlueGasFinalTemperatureUnit)) Then
            mboolIsLoading = True
            ucCoolFlueGasFinalTemperatureUnit.ComboBox1.SelectedItem = objFlueGasFinalTemperatureUnit
            mboolIsLoading = False
        End If


        If (Not ucCoolCombustionAirHumidityUnit.ComboBox1.SelectedItem.Equals(objCombustionAirHumidityUnit)) Then
            mboolIsLoading = True
            ucCoolCombustionAirHumidityUnit.ComboBox1.SelectedItem = objCombustionAirHumidityUnit
            mboolIsLoading = False
        End If


        ' The excess-air unit combo shows the short text of the boiler's calculation mode, and
        ' that mode also selects which value is written below.
        ucCoolExcessAirUnit.ComboBox1.SelectedItem = ExcessAirCalculationToShortString(mobjBaseBoiler.Combustion.ExcessAirCalculation)


        ' The ExcessAir mode shows excess air with one decimal; both O2 modes show the flue gas O2
        ' percentage with two decimals; any other mode leaves the text box unchanged.
        Select Case mobjBaseBoiler.Combustion.ExcessAirCalculation
            Case ExcessAirCalculation.ExcessAir
                txtBaseExcessAir.Text = UtilModule.FormatNumber(mobjBaseBoiler.Combustion.ExcessAir, 1)
            Case ExcessAirCalculation.O2InFlueGasDry, ExcessAirCalculation.O2InFlueGasWet
                txtBaseExcessAir.Text = UtilModule.FormatNumber(mobjBaseBoiler.Combustion.FlueGasO2Percentage, 2)
        End Select

        txtBaseFlueGasFinalTemperature.Text = UtilModule.FormatNumber(mobjBaseBoiler.Combustion.FlueGasFinalTemperature.Value(objFlueGasFinalTemperatureUnit), 1)
        txtBaseCombustionAirInitialTemperature.Text = UtilModule.FormatNumber(mobjBaseBoiler.Combustion.InitialTemperature.Value(objInitialTemperatureUnit), 1)
        ' Humidity decimals are the unit's DecimalPrecisionBonus alone, without the extra 1 used
        ' elsewhere, so a bonus of 0 shows a whole number.
        txtBaseCombustionAirHumidity.Text = UtilModule.FormatNumber(mobjBaseBoiler.Combustion.Humidity.Value(objCombustionAirHumidityUnit), objCombustionAirHumidityUnit.DecimalPrecisionBonus)
        txtBaseFlueGasTemperatureBeforeAirHeater.Text = UtilModule.FormatNumber(mobjBaseBoiler.Combustion.FlueGasTemperatureBeforeAirHeater.Value(objFlueGasTempBeforeAirHeaterUnit), 1)
        ' This box is filled from FlueGasTemperatureBeforeLoadPreheater, and the economizer
        ' checkbox mirrors IsUsingLoadPreheater.
        txtBaseFlueGasTemperatureBeforeFeedwater.Text = UtilModule.FormatNumber(mobjBaseBoiler.Combustion.FlueGasTemperatureBeforeLoadPreheater.Value(objFlueGasTempBeforeFeedWaterUnit), 1)
        chkBaseEconomizerInstalled.Checked = mobjBaseBoiler.Combustion.IsUsingLoadPreheater

        ' The CO type combo is selected by the short text of the CO level type; the level itself
        ' gets one decimal.
        cboCOType.ComboBox1.SelectedItem = CombustionairCOToShortString(mobjBaseBoiler.Combustion.COLevelType)
        txtBaseCO.Text = UtilModule.FormatNumber(mobjBaseBoiler.Combustion.COLevel, 1)

    End Sub
    ''' <summary>
    ''' Selects the deaerator by name only when the boiler has one and the name is not empty;
    ''' otherwise the localized resource string 903 entry is selected.
    ''' </summary>
    Private Sub RefreshBaseConnection()
        If mobjBaseBoiler.HasDeaeratorInPlace And Not IsNullOrEmptyString(mobjBaseBoiler.DeaeratorName) Then
            cboBaseDeaeratorName.SelectedItem = mobjBaseBoiler.DeaeratorName
        Else
            cboBaseDeaeratorName.SelectedItem = GetString(903)
        End If

        ' Reloads the deaerator details after the name is selected and before mobjBaseDeaerator is
        ' read below.
        ReloadBaseDeaeratorInfo()

        ' The feed water source depends on the deaerator: with a loaded deaerator, its feed water
        ' is selected; with no deaerator, the boiler's own feed water is selected. If the boiler
        ' has a deaerator but none was loaded, the feed water selection is left unchanged.
        If (mobjBaseBoiler.HasDeaeratorInPlace And Not mobjBaseDeaerator Is Nothing) Then
            'Deaerator
            cboBaseFeedWaterName.SelectedItem = mobjBaseDeaerator.FeedWaterName
        ElseIf (Not mobjBaseBoiler.HasDeaeratorInPlace) Then
            'Feed Water
            cboBaseFeedWaterName.SelectedItem = mobjBaseBoiler.FeedWaterName
        End If

        ' Reloads feed water details once the feed water selection above has been made.
        ReloadBaseFeedwaterInformation()


    End Sub
#End Region


#Region "Proposed"



    ''' <summary>
    ''' Fills the proposed column. Besides the visibility check, it does nothing while the loading
    ''' flag is set, so it cannot run inside another refresh that still holds the flag.
    ''' </summary>
    Public Sub RefreshProposed() Implements IBoilerForm.RefreshProposed
        If (Not mobjController.IsTabbedDocumentVisible(Me.Name())) Then Exit Sub

        If (mboolIsLoading = True) Then Exit Sub

        mboolIsLoading = True

        ' As on the base side, the lists are rebuilt even when there is no proposed boiler.
        InitializeProposedDeaeratorList()
        RefreshProposedFeedWaterList()

        If (Not mobjProposedBoiler Is Nothing) Then
            RefreshProposedGeneralDescription()
            RefreshProposedCombustionEfficiency()
            RefreshProposedSteamUsers()
            RefreshProposedConnection()
        End If

        ' Results are recalculated before the flag is cleared, matching the order in RefreshBase.
        CalculateActualResults()

        mboolIsLoading = False

        UpdateControlsStatus(True)
        GalviNor.Util.Form.ColorTheme.RefreshControlBackColor(Me, mobjController.ColorTheme())

    End Sub

    ''' <summary>
    ''' Same steps as the base general description, plus a process-steam-reduction unit, which also
    ''' falls back to the base steam production unit when the UnitManager has none.
    ''' </summary>
    Private Sub RefreshProposedGeneralDescription()

        Dim objPressureUnit As Pressure.Unit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, enumBoiler.OperatingPressure)
        Dim objSteamProductionUnit As SteamProduction.Unit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, enumBoiler.BoilerCapacity)
        Dim objSuperheatUnit As DeltaTemperature.Unit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, enumBoiler.Superheat)
        Dim objSteamTemperatureUnit As Temperature.Unit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, enumBoiler.SteamTemperature)
        Dim objProcessSteamReductionUnit As SteamProduction.Unit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, enumBoiler.ProcessSteamReduction)

        If (objPressureUnit Is Nothing) Then objPressureUnit = Pressure.Unit.Baseunit
        If (objSteamProductionUnit Is Nothing) Then objSteamProductionUnit = SteamProduction.Unit.BaseUnit
        If (objSuperheatUnit Is Nothing) Then objSuperheatUnit = DeltaTemperature.Unit.BaseUnit
        If (objSteamTemperatureUnit Is Nothing) Then objSteamTemperatureUnit = Temperature.Unit.BaseUnit
        If (objProcessSteamReductionUnit Is Nothing) Then objProcessSteamReductionUnit = SteamProduction.Unit.BaseUnit

        ' The base and proposed columns share these unit combos, so this normally finds them
        ' already matching after the base refresh and leaves them alone.
        If (Not ucCoolOperatingPressureUnit.ComboBox1.SelectedItem.Equals(objPressureUnit)) Then
            mboolIsLoading = True
            ucCoolOperatingPressureUnit.ComboBox1.SelectedItem = objPressureUnit
            mboolIsLoading = False
        End If

        If (Not UcCoolBoilerCapacityUnit.ComboBox1.SelectedItem.Equals(objSteamProductionUnit)) Then
            mboolIsLoading = True
            UcCoolBoilerCapacityUnit.ComboBox1.SelectedItem = objSteamProductionUnit
            mboolIsLoading = False
        End If

        Dim objProducedSteamUnit As SteamProduction.Unit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, enumBoiler.SteamProduction)
        If (objProducedSteamUnit Is Nothing) Then objProducedSteamUnit = SteamProduction.Unit.BaseUnit
        If (Not ucCoolSteamProductionUnit.ComboBox1.SelectedItem.Equals(objProducedSteamUnit)) Then
            mboolIsLoading = True
            ucCoolSteamProductionUnit.ComboBox1.SelectedItem = objProducedSteamUnit
            mboolIsLoading = False
        End If

        If (Not ucCoolSuperheatUnit.ComboBox1.SelectedItem.Equals(objSuperheatUnit)) Then
            mboolIsLoading = True
            ucCoolSuperheatUnit.ComboBox1.SelectedItem = objSuperheatUnit
            mboolIsLoading = False
        End If

        If (Not ucCoolSaturationTemperatureUnit.ComboBox1.SelectedItem.Equals(objSteamTemperatureUnit)) Then
            mboolIsLoading = True
            ucCoolSaturationTemperatureUnit.ComboBox1.SelectedItem = objSteamTemperatureUnit
            mboolIsLoading = False
        End If

        If (Not ucCoolProcessSteamReduction.ComboBox1.SelectedItem.Equals(objProcessSteamReductionUnit)) Then
            mboolIsLoading = True
            ucCoolProcessSteamReduction.ComboBox1.SelectedItem = objProcessSteamReductionUnit
            mboolIsLoading = False
        End If

        If (Not mobjProposedBoiler Is Nothing AndAlso Not mobjProposedBoiler.SteamTemperature() Is Nothing) Then
            lblProposedSteamTemperature.Text = UtilModule.FormatNumber(mobjProposedBoiler.SteamTemperature().Value(objSteamTemperatureUnit), 0)
        End If

        ' Runs after the base refresh in RefreshForm, so the title ends up showing the proposed
        ' boiler's name.
        Me.Text = "Boiler (" & mobjProposedBoiler.Name & ")"


        cboProposedFuelType.SelectedItem = mobjProposedBoiler.Fuel.Name


        ' The same bar/barG rule as the base side: two decimals for those units, one for the rest.
        If objPressureUnit.Denotation = Pressure.Unit.bar.Denotation Or objPressureUnit.Denotation = Pressure.Unit.barG.Denotation Then
            txtProposedOperatingPressure.Text = UtilModule.FormatNumber(mobjProposedBoiler.OperatingPressure.Value(objPressureUnit), 2)
        Else
            txtProposedOperatingPressure.Text = UtilModule.FormatNumber(mobjProposedBoiler.OperatingPressure.Value(objPressureUnit), 1)
        End If
        txtProposedSuperheat.Text = UtilModule.FormatNumber(mobjProposedBoiler.Superheat.Value(objSuperheatUnit), 1)
        txtProposedBlowdownPercent.Text = UtilModule.FormatNumber(mobjProposedBoiler.BlowdownRate, 1)


        ' The load variation checkbox mirrors IsSpecialCase. In that case steam produced and
        ' capacity are locked and process steam reduction is editable; otherwise the opposite
        ' holds.
        chkProposedLoadVariation.Checked = mobjProposedBoiler.IsSpecialCase
        txtProposedSteamProduced.Enabled = Not mobjProposedBoiler.IsSpecialCase
        txtProposedBoilerCapacity.Enabled = Not mobjProposedBoiler.IsSpecialCase
        txtProposedProcessSteamReduction.Enabled = mobjProposedBoiler.IsSpecialCase

        txtProposedOperatingHours.Text = UtilModule.FormatNumber(mobjProposedBoiler.OperatingHours, 0)

        txtProposedBoilerCapacity.Text = UtilModule.FormatNumber(mobjProposedBoiler.Capacity.Value(objSteamProductionUnit), 1 + objSteamProductionUnit.DecimalPrecisionBonus)

        ' Process steam reduction is written only in the special case. A value that
        ' UnitUtil.IsValidNumber rejects is shown as zero with one decimal, regardless of the
        ' unit's bonus. Outside the special case the box keeps its previous text.
        Dim intDecimalsPrecision As Integer = 1 + objProcessSteamReductionUnit.DecimalPrecisionBonus
        If (mobjProposedBoiler.IsSpecialCase) Then
            If (UnitUtil.IsValidNumber(mobjProposedBoiler.ProcessSteamReduction)) Then
                txtProposedProcessSteamReduction.Text = UtilModule.FormatNumber(mobjProposedBoiler.ProcessSteamReduction.Value(objProcessSteamReductionUnit), intDecimalsPrecision)
            Else
                txtProposedProcessSteamReduction.Text = UtilModule.FormatNumber(0D, 1)
            End If
        End If

        ' The precision variable is reused for produced steam, so its decimals come from the
        ' produced-steam unit's bonus rather than the reduction unit's.
        intDecimalsPrecision = 1 + objProducedSteamUnit.DecimalPrecisionBonus
        txtProposedSteamProduced.Text = UtilModule.FormatNumber(mobjProposedBoiler.SteamProduced.Value(objProducedSteamUnit), intDecimalsPrecision)

    End Sub
#End Region

#End Region

End Class
End Namespace
