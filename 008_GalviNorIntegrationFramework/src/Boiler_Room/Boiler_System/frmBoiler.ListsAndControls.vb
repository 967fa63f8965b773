' Keeps the boiler form's base and proposed columns in step with the controller and the boiler
' models. It fills the deaerator and feedwater drop-downs, copies proposed combustion values and
' their units into the inputs, enables or blanks each column's inputs, and recomputes the result
' lines. The controller (mobjController) supplies unit choices, name lists and calculated results,
' and mobjBaseBoiler, mobjProposedBoiler and the deaerator objects hold the model data read here.
' Most routines set mboolIsLoading to True before writing to controls and back to False
' afterwards, which marks those writes as programmatic. CalculateActualResults keeps the last line
' results in mstructResults and redraws the result lines only when they change.
Option Strict On

Imports GalviNor.Combustion
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.BoilerCombustion_System

Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Units.Flow

Imports GalviNor.Util
Imports GalviNor.Util.Collections
Imports GalviNor.CustomControls

Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System.BoilerRoomController

Namespace Boiler_Room.Boiler_System
    Partial Public Class frmBoiler
        Inherits System.Windows.Forms.Form
        Implements IBoilerForm
        Implements IBoilerForm(Of Boiler)
        Implements IBoilerForm(Of BoilerCombustion)
        Implements BaseFramework.View.IForm
        Implements BaseFramework.View.IMultiLangualForm
        Implements BaseFramework.View.IHelpForm

#Region "Functions"

        ''' <summary>
        ''' Copies the proposed boiler's combustion inputs into the proposed text boxes. Each
        ''' temperature unit combo is first brought in line with the unit the unit manager holds for
        ''' that field, so every number is formatted in the unit its label shows. Nothing happens
        ''' without a proposed boiler or when that boiler does not use combustion.
        ''' </summary>
        Private Sub RefreshProposedCombustionEfficiency()
            If mobjProposedBoiler Is Nothing OrElse Not mobjProposedBoiler.IsUsingCombustion Then Exit Sub
            ' Units are looked up per field, so the air temperature and each flue-gas temperature
            ' can be shown in different units at the same time.
            Dim UnitTemp As Units.Temperature.Unit = CType(mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, enumBoiler.CombustionAirInitialTemperature), Units.Temperature.Unit)
            Dim UnitHumidity As AirSteam.Units.Humidity.Unit = CType(mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, enumBoiler.HumidityAtInitialTemp), AirSteam.Units.Humidity.Unit)
            ' The unit manager may return Nothing for a field that has no registered unit. The
            ' base unit is then used, so the Value(...) conversions below always get a unit.
            If UnitTemp Is Nothing Then UnitTemp = Units.Temperature.Unit.BaseUnit
            If UnitHumidity Is Nothing Then UnitHumidity = AirSteam.Units.Humidity.Unit.BaseUnit

            ' The selection is written only when it differs. The write happens with mboolIsLoading
            ' raised, so it is marked as programmatic like the other writes in this file.
            If Not ucCoolCombustionAirInitialTemperatureUnit.ComboBox1.SelectedItem.Equals(UnitTemp) Then
                mboolIsLoading = True
                ucCoolCombustionAirInitialTemperatureUnit.ComboBox1.SelectedItem = UnitTemp
                mboolIsLoading = False
            End If

            ' This is the same pattern for the flue-gas temperature before the feedwater
            ' economizer. The unit chosen here is later used to convert
            ' FlueGasTemperatureBeforeLoadPreheater.
            Dim UnitTempFG As Units.Temperature.Unit = CType(mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, enumBoiler.FlueGasTempBeforeFeedwaterEcono), Units.Temperature.Unit)
            If UnitTempFG Is Nothing Then UnitTempFG = Units.Temperature.Unit.BaseUnit
            If Not ucCoolFlueGasTemperatureBeforeFeedwaterUnit.ComboBox1.SelectedItem.Equals(UnitTempFG) Then
                mboolIsLoading = True
                ucCoolFlueGasTemperatureBeforeFeedwaterUnit.ComboBox1.SelectedItem = UnitTempFG
                mboolIsLoading = False
            End If

            ' This is the same pattern for the flue-gas temperature before the air heater, using
            ' its own unit key.
            Dim UnitTempFGBeforeAirHeater As Units.Temperature.Unit = CType(mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, enumBoiler.FluegasTemperatureBeforeAirHeater), Units.Temperature.Unit)
            If UnitTempFGBeforeAirHeater Is Nothing Then UnitTempFGBeforeAirHeater = Units.Temperature.Unit.BaseUnit
            If Not ucCoolFlueGasTemperatureBeforeAirHeaterUnit.ComboBox1.SelectedItem.Equals(UnitTempFGBeforeAirHeater) Then
                mboolIsLoading = True
                ucCoolFlueGasTemperatureBeforeAirHeaterUnit.ComboBox1.SelectedItem = UnitTempFGBeforeAirHeater
                mboolIsLoading = False
            End If
            ' This is the same pattern for the final flue-gas temperature.
            Dim UnitTempFGFinal As Units.Temperature.Unit = CType(mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, enumBoiler.FluegasFinalTemperature), Units.Temperature.Unit)
            If UnitTempFGFinal Is Nothing Then UnitTempFGFinal = Units.Temperature.Unit.BaseUnit
            If Not ucCoolFlueGasFinalTemperatureUnit.ComboBox1.SelectedItem.Equals(UnitTempFGFinal) Then
                mboolIsLoading = True
                ucCoolFlueGasFinalTemperatureUnit.ComboBox1.SelectedItem = UnitTempFGFinal
                mboolIsLoading = False
            End If

            ' The excess-air unit combo shows the short name of the calculation mode rather than a
            ' physical unit. The one text box below then holds whichever quantity that mode uses.
            ucCoolExcessAirUnit.ComboBox1.SelectedItem = CombustionUtil.ExcessAirCalculationToShortString(mobjProposedBoiler.Combustion.ExcessAirCalculation)
            ' In ExcessAir mode the box shows the excess-air value with 1 decimal. In either O2
            ' mode (dry or wet) it shows the flue-gas O2 percentage with 2 decimals. Any other
            ' mode leaves the previous text in place.
            Select Case mobjProposedBoiler.Combustion.ExcessAirCalculation
                Case ExcessAirCalculation.ExcessAir
                    txtProposedExcessAir.Text = UtilModule.FormatNumber(mobjProposedBoiler.Combustion.ExcessAir, 1)
                Case ExcessAirCalculation.O2InFlueGasDry, ExcessAirCalculation.O2InFlueGasWet
                    txtProposedExcessAir.Text = UtilModule.FormatNumber(mobjProposedBoiler.Combustion.FlueGasO2Percentage, 2)
            End Select

            ' Each value is converted into the unit just placed in its combo. For example, if the
            ' manager returned a Fahrenheit unit, the initial air temperature is formatted in
            ' Fahrenheit with 1 decimal.
            txtProposedCombustionAirInitialTemperature.Text = UtilModule.FormatNumber(mobjProposedBoiler.Combustion.InitialTemperature.Value(UnitTemp), 1)

            ' Humidity has no unit combo in this method. Its unit only converts the value and sets
            ' the decimal count through DecimalPrecisionBonus, instead of the fixed 1 decimal used
            ' for the temperatures.
            txtProposedCombustionAirHumidity.Text = UtilModule.FormatNumber(mobjProposedBoiler.Combustion.Humidity.Value(UnitHumidity), UnitHumidity.DecimalPrecisionBonus)
            txtProposedFlueGasTemperatureBeforeAirHeater.Text = UtilModule.FormatNumber(mobjProposedBoiler.Combustion.FlueGasTemperatureBeforeAirHeater.Value(UnitTempFGBeforeAirHeater), 1)
            txtProposedFlueGasFinalTemperature.Text = UtilModule.FormatNumber(mobjProposedBoiler.Combustion.FlueGasFinalTemperature.Value(UnitTempFGFinal), 1)
            ' The "before feedwater" box is filled from FlueGasTemperatureBeforeLoadPreheater, and
            ' the economizer checkbox mirrors IsUsingLoadPreheater, so both controls describe the
            ' same preheater.
            txtProposedFlueGasTemperatureBeforeFeedwater.Text = UtilModule.FormatNumber(mobjProposedBoiler.Combustion.FlueGasTemperatureBeforeLoadPreheater.Value(UnitTempFG), 1)
            chkProposedEconomizerInstalled.Checked = mobjProposedBoiler.Combustion.IsUsingLoadPreheater
            cboCOType.ComboBox1.SelectedItem = CombustionUtil.CombustionairCOToShortString(mobjProposedBoiler.Combustion.COLevelType)

            txtProposedCO.Text = UtilModule.FormatNumber(mobjProposedBoiler.Combustion.COLevel, 1)
        End Sub

        ''' <summary>
        ''' Restores the proposed deaerator and feedwater selections from the model, all with
        ''' mboolIsLoading raised. mobjProposedBoiler is dereferenced without a check, so callers
        ''' must make sure a proposed boiler exists.
        ''' </summary>
        Private Sub RefreshProposedConnection()
            mboolIsLoading = True
            ' Without a deaerator the combo falls back to resource string 903, the same None entry
            ' the list builders select.
            If mobjProposedBoiler.HasDeaeratorInPlace Then
                cboProposedDeaeratorName.SelectedItem = mobjProposedBoiler.DeaeratorName
            Else
                cboProposedDeaeratorName.SelectedItem = ResourcesUtil.GetString(903)
            End If
            ' The deaerator reload runs between the two selections. When a deaerator is in place,
            ' the feedwater name is read from mobjProposedDeaerator, and nothing is selected if
            ' that object is Nothing.
            ReloadProposedDeaeratorInfo()
            If mobjProposedBoiler.HasDeaeratorInPlace Then
                If mobjProposedDeaerator IsNot Nothing Then
                    cboProposedFeedWaterName.SelectedItem = mobjProposedDeaerator.FeedWaterName
                End If
            Else
                ' Without a deaerator the boiler is fed directly, so the feedwater name comes from
                ' the boiler itself.
                cboProposedFeedWaterName.SelectedItem = mobjProposedBoiler.FeedWaterName
            End If

            ' Runs after the feedwater selection is set, while the loading flag is still raised.
            ReloadProposedFeedwaterInformation()

            mboolIsLoading = False
        End Sub


        ''' <summary>
        ''' The list always starts with New and None, followed by the base deaerator names (False
        ''' selects the base case). None is selected when there is no base boiler or it has no
        ''' deaerator. The drop-down width is adjusted only after all items are added.
        ''' </summary>
        Public Sub InitializeBaseDeaeratorList()
            cboBaseDeaeratorName.Items.Clear()
            cboBaseDeaeratorName.Items.Add(ResourcesUtil.GetString(902))
            cboBaseDeaeratorName.Items.Add(ResourcesUtil.GetString(903))

            ' False asks the controller for the base-case names. New and None are already at the
            ' top, so a selected index of 0 or 1 always means one of those two entries.
            For Each item As String In mobjController.GenerateDeaeratorNameList(False)
                cboBaseDeaeratorName.Items.Add(item)
            Next
            ' The boiler's own deaerator name is selected only when it has one. A missing boiler
            ' and a boiler without a deaerator both end on None.
            If mobjBaseBoiler IsNot Nothing AndAlso mobjBaseBoiler.HasDeaeratorInPlace Then
                cboBaseDeaeratorName.SelectedItem = mobjBaseBoiler.DeaeratorName
            Else
                cboBaseDeaeratorName.SelectedItem = ResourcesUtil.GetString(903)
            End If
            ' Width is adjusted after every name is added, so the drop-down fits the longest
            ' entry.
            UtilModule.AdjustDropDownWidth(cboBaseDeaeratorName)
        End Sub

        ''' <summary>
        ''' This mirrors InitializeBaseDeaeratorList for the proposed case. The name list is
        ''' requested with True, and the selection comes from mobjProposedBoiler, falling back to
        ''' None.
        ''' </summary>
        Public Sub InitializeProposedDeaeratorList()
            cboProposedDeaeratorName.Items.Clear()
            cboProposedDeaeratorName.Items.Add(ResourcesUtil.GetString(902))
            cboProposedDeaeratorName.Items.Add(ResourcesUtil.GetString(903))
            For Each item As String In mobjController.GenerateDeaeratorNameList(True)
                cboProposedDeaeratorName.Items.Add(item)
            Next

            If mobjProposedBoiler IsNot Nothing AndAlso mobjProposedBoiler.HasDeaeratorInPlace Then
                cboProposedDeaeratorName.SelectedItem = mobjProposedBoiler.DeaeratorName
            Else
                cboProposedDeaeratorName.SelectedItem = ResourcesUtil.GetString(903)
            End If
            UtilModule.AdjustDropDownWidth(cboProposedDeaeratorName)
        End Sub

        ''' <summary>
        ''' Like the deaerator list, this list starts with New and None. The selection comes from the
        ''' boiler when there is no deaerator and from the deaerator when there is one. Items.Clear
        ''' drops the old selection, so without a base boiler nothing is selected.
        ''' </summary>
        Public Sub RefreshBaseFeedWaterList()

            cboBaseFeedWaterName.Items.Clear()
            cboBaseFeedWaterName.Items.Add(ResourcesUtil.GetString(902))
            cboBaseFeedWaterName.Items.Add(ResourcesUtil.GetString(903))

            ' The controller supplies the base (False) feedwater stream names, which follow the
            ' fixed New and None entries.
            For Each item As String In mobjController.GenerateFeedwaterStreamNames(False)
                cboBaseFeedWaterName.Items.Add(item)
            Next


            ' Without a deaerator, the feedwater named on the boiler is selected. With a
            ' deaerator, the deaerator's feedwater is selected, and nothing is selected if
            ' mobjBaseDeaerator is Nothing.
            If mobjBaseBoiler IsNot Nothing AndAlso Not mobjBaseBoiler.HasDeaeratorInPlace Then
                cboBaseFeedWaterName.SelectedItem = mobjBaseBoiler.FeedWaterName
            ElseIf mobjBaseDeaerator IsNot Nothing And mobjBaseBoiler IsNot Nothing AndAlso mobjBaseBoiler.HasDeaeratorInPlace Then
                cboBaseFeedWaterName.SelectedItem = mobjBaseDeaerator.FeedWaterName
            End If

            UtilModule.AdjustDropDownWidth(cboBaseFeedWaterName)
        End Sub

        ''' <summary>
        ''' Proposed counterpart of RefreshBaseFeedWaterList, using
        ''' GenerateFeedwaterStreamNames(True). Without a proposed boiler the list is filled but
        ''' nothing is selected, because Items.Clear has already dropped the old selection.
        ''' </summary>
        Public Sub RefreshProposedFeedWaterList()

            cboProposedFeedWaterName.Items.Clear()
            cboProposedFeedWaterName.Items.Add(ResourcesUtil.GetString(902))
            cboProposedFeedWaterName.Items.Add(ResourcesUtil.GetString(903))
            For Each item As String In mobjController.GenerateFeedwaterStreamNames(True)
                cboProposedFeedWaterName.Items.Add(item)
            Next
            If mobjProposedBoiler IsNot Nothing Then
                ' This is the same source rule as the base list: the deaerator's feedwater when a
                ' deaerator is in place, otherwise the boiler's own feedwater name.
                If mobjProposedBoiler.HasDeaeratorInPlace Then
                    If mobjProposedDeaerator IsNot Nothing Then
                        cboProposedFeedWaterName.SelectedItem = mobjProposedDeaerator.FeedWaterName
                    End If
                Else
                    cboProposedFeedWaterName.SelectedItem = mobjProposedBoiler.FeedWaterName
                End If
            End If
            UtilModule.AdjustDropDownWidth(cboProposedFeedWaterName)
        End Sub

        ''' <summary>
        ''' Asks the controller for actual results for both cases and updates the two steam
        ''' temperature labels on every call. The result lines are rebuilt only when the combined
        ''' structBoilerLineNodes differs from the copy cached in mstructResults.
        ''' </summary>
        Public Sub CalculateActualResults()
            ' One steam temperature unit is used for both labels, with the base unit as fallback
            ' when none is registered.
            Dim UnitTemp As Units.Temperature.Unit = CType(mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, enumBoiler.SteamTemperature), Units.Temperature.Unit)
            If UnitTemp Is Nothing Then UnitTemp = Units.Temperature.Unit.BaseUnit

            ' Both cases are calculated even when a boiler is Nothing. The label updates below
            ' check for the boiler separately.
            Dim actResultsBase As structBoilerActualResults = mobjController.BoilerCalculateActualResult(mobjBaseBoiler, False)
            Dim actResultsProposed As structBoilerActualResults = mobjController.BoilerCalculateActualResult(mobjProposedBoiler, True)

            Dim results As New structBoilerLineNodes(actResultsBase, actResultsProposed, CType(mobjController, BoilerRoomController))
            If mobjBaseBoiler IsNot Nothing AndAlso actResultsBase.SteamTemperature IsNot Nothing Then
                ' When the calculated steam temperature is not a valid number, the label shows the
                ' boiler's saturation temperature instead. Both values are shown with 0 decimals
                ' in the same unit.
                If Not UnitUtil.IsValidNumber(actResultsBase.SteamTemperature) Then
                    lblBaseSteamTemperature.Text = UtilModule.FormatNumber(mobjBaseBoiler.SaturationSteamTemperature.Value(UnitTemp), 0)
                Else
                    lblBaseSteamTemperature.Text = UtilModule.FormatNumber(actResultsBase.SteamTemperature.Value(UnitTemp), 0)
                End If
            End If
            If mobjProposedBoiler IsNot Nothing AndAlso actResultsProposed.SteamTemperature IsNot Nothing Then
                If Not UnitUtil.IsValidNumber(actResultsProposed.SteamTemperature) Then
                    lblProposedSteamTemperature.Text = UtilModule.FormatNumber(mobjProposedBoiler.SaturationSteamTemperature.Value(UnitTemp), 0)
                Else
                    lblProposedSteamTemperature.Text = UtilModule.FormatNumber(actResultsProposed.SteamTemperature.Value(UnitTemp), 0)
                End If
            End If

            ' The early exit skips the wait cursor and all line updates when the results equal the
            ' cached ones. The steam temperature labels above have already been refreshed by then.
            If mstructResults.Equals(results) Then Exit Sub

            Me.Cursor = Cursors.WaitCursor
            ' The line nodes are replaced only when at least one case reports Recalculated. The
            ' new results are cached further down in either case, so the next call compares
            ' against them.
            If actResultsBase.Recalculated Or actResultsProposed.Recalculated Then
                ' All ten lines have their layout suspended before any node is assigned.
                ' ResumeLayout(True) then performs the deferred layout for each line once all
                ' nodes are in place.
                LineBoilerFuelToSteamEfficiency.SuspendLayout()
                LineSteamProduction.SuspendLayout()
                LineFuelConsumption.SuspendLayout()
                LineCombustionAirFlowRate.SuspendLayout()

                LineEnergyFlueGas.SuspendLayout()
                LineEnergyBlowdown.SuspendLayout()
                LineSteamCost.SuspendLayout()
                LineCO2Emissions.SuspendLayout()
                LineAnnualFuelCost.SuspendLayout()
                LineSteamUsers.SuspendLayout()
                LineBoilerFuelToSteamEfficiency.Node = results.BoilerFuelToSteamEfficiency
                LineSteamProduction.Node = results.SteamProductionResults
                LineFuelConsumption.Node = results.AnnualFuelConsumption
                LineCombustionAirFlowRate.Node = results.CombustionAirFlowRate
                LineEnergyFlueGas.Node = results.EnergyFlueGas
                LineEnergyBlowdown.Node = results.EnergyBlowdown
                LineSteamCost.Node = results.SteamCost
                LineCO2Emissions.Node = results.CO2Emissions
                LineAnnualFuelCost.Node = results.AnnualFuelCost
                LineSteamUsers.Node = results.SteamUsers
                'Refresh
                LineBoilerFuelToSteamEfficiency.ResumeLayout(True)
                LineSteamProduction.ResumeLayout(True)
                LineFuelConsumption.ResumeLayout(True)
                LineCombustionAirFlowRate.ResumeLayout(True)
                LineEnergyFlueGas.ResumeLayout(True)
                LineEnergyBlowdown.ResumeLayout(True)
                LineSteamCost.ResumeLayout(True)
                LineCO2Emissions.ResumeLayout(True)
                LineAnnualFuelCost.ResumeLayout(True)
                LineSteamUsers.ResumeLayout(True)
            End If
            ' The cache is updated after the lines, so a later call with equal results exits early
            ' at the comparison above.
            mstructResults = results
            Me.Cursor = Cursors.Default
        End Sub

        ''' <summary>
        ''' Clears the proposed boiler's load-variation state. Both the checkbox and IsSpecialCase
        ''' are set to False with the loading flag raised, then ResetCache runs. Nothing happens
        ''' without a proposed boiler.
        ''' </summary>
        Public Sub ResetPrimaryBoiler()
            If mobjProposedBoiler Is Nothing Then Exit Sub
            mboolIsLoading = True
            chkProposedLoadVariation.Checked = False
            mobjProposedBoiler.IsSpecialCase = False
            ResetCache()
            mboolIsLoading = False
        End Sub

        ''' <summary>
        ''' Enables or disables one column of inputs. IsProposed selects the column and IsEnabled is
        ''' applied to each control listed in that branch, with mboolIsLoading raised for the whole
        ''' update.
        ''' </summary>
        Private Sub SetEnabledStatus(ByVal IsEnabled As Boolean, ByVal IsProposed As Boolean)
            mboolIsLoading = True
            ' The base branch also toggles the base deaerator, feedwater, condensate and make-up
            ' inputs, the action buttons and the radio panel.
            If Not IsProposed Then
                txtBaseBoilerCapacity.Enabled = IsEnabled
                txtBaseOperatingPressure.Enabled = IsEnabled
                txtBaseSuperheat.Enabled = IsEnabled
                txtBaseSteamProduced.Enabled = IsEnabled
                txtBaseExcessAir.Enabled = IsEnabled
                txtBaseBlowdownPercent.Enabled = IsEnabled
                txtBaseFlueGasFinalTemperature.Enabled = IsEnabled
                txtBaseFlueGasTemperatureBeforeFeedwater.Enabled = IsEnabled
                txtBaseCO.Enabled = IsEnabled
                cboBaseFuelType.Enabled = IsEnabled
                txtBaseOperatingHours.Enabled = IsEnabled
                chkBaseEconomizerInstalled.Enabled = IsEnabled
                txtBaseCombustionAirInitialTemperature.Enabled = IsEnabled
                txtBaseCombustionAirHumidity.Enabled = IsEnabled
                cboBaseDeaeratorName.Enabled = IsEnabled
                cboBaseFeedWaterName.Enabled = IsEnabled

                cmdBaseShowDeaerator.Enabled = IsEnabled
                cmdBaseShowFeedWater.Enabled = IsEnabled
                cmdBaseShowGeneralInfo.Enabled = IsEnabled
                cmdBaseShowCombustionAirPreheating.Enabled = IsEnabled
                lblBaseSteamTemperature.Enabled = IsEnabled


                lblBaseExcessAir.Enabled = IsEnabled
                txtBaseFlueGasTemperatureBeforeAirHeater.Enabled = IsEnabled

                txtBaseMakeUpWaterInitialTemp.Enabled = IsEnabled
                txtBaseMakeupPercent.Enabled = IsEnabled
                txtBaseCondensateTemperature.Enabled = IsEnabled

                cmdBaseHeatRecoverySequence.Enabled = IsEnabled
                chkBaseHasWaterHeater.Enabled = IsBaseValid
                txtBaseWaterHeaterTargetTemperature.Enabled = IsEnabled
                txtBaseSoothBlowing.Enabled = IsEnabled
                txtBasePulverization.Enabled = IsEnabled

                txtBaseOtherRelativeSteamUsage.Enabled = IsEnabled
                txtBaseOtherConstantSteamUsage.Enabled = IsEnabled

                txtBaseDeaeratorOperatingTemperature.Enabled = IsEnabled
                txtBaseDeaeratorPressure.Enabled = IsEnabled
                PanelRadioBase.Enabled = IsEnabled

            Else
                ' Only the proposed column has the load-variation controls and the process steam
                ' reduction box, so only this branch toggles them.
                lblXSteamLoadVariation.Enabled = IsEnabled
                chkProposedLoadVariation.Enabled = IsEnabled
                txtProposedBoilerCapacity.Enabled = IsEnabled
                txtProposedOperatingPressure.Enabled = IsEnabled
                txtProposedSuperheat.Enabled = IsEnabled
                txtProposedSteamProduced.Enabled = IsEnabled
                txtProposedExcessAir.Enabled = IsEnabled
                txtProposedBlowdownPercent.Enabled = IsEnabled
                txtProposedFlueGasFinalTemperature.Enabled = IsEnabled
                txtProposedFlueGasTemperatureBeforeFeedwater.Enabled = IsEnabled
                txtProposedCO.Enabled = IsEnabled
                cboProposedFuelType.Enabled = IsEnabled
                txtProposedOperatingHours.Enabled = IsEnabled
                chkProposedEconomizerInstalled.Enabled = IsEnabled

                txtProposedCombustionAirInitialTemperature.Enabled = IsEnabled
                txtProposedCombustionAirHumidity.Enabled = IsEnabled
                cboProposedDeaeratorName.Enabled = IsEnabled
                cboProposedFeedWaterName.Enabled = IsEnabled

                cmdProposedShowCombustionAirPreheating.Enabled = IsEnabled
                cmdProposedShowDeaerator.Enabled = IsEnabled
                cmdProposedShowFeedWater.Enabled = IsEnabled
                cmdProposedShowGeneralInfo.Enabled = IsEnabled

                lblProposedSteamTemperature.Enabled = IsEnabled


                lblProposedExcessAir.Enabled = IsEnabled
                txtProposedFlueGasTemperatureBeforeAirHeater.Enabled = IsEnabled
                txtProposedProcessSteamReduction.Enabled = IsEnabled
                txtProposedDeaeratorOperatingTemperature.Enabled = IsEnabled

                txtProposedMakeUpWaterInitialTemp.Enabled = IsEnabled
                txtProposedMakeupPercent.Enabled = IsEnabled
                txtProposedCondensateTemperature.Enabled = IsEnabled
                cmdProposedHeatRecoverySequence.Enabled = IsEnabled
                chkProposedHasWaterHeater.Enabled = IsEnabled
                txtProposedWaterHeaterTargetTemperature.Enabled = IsEnabled
                txtProposedSoothBlowing.Enabled = IsEnabled
                txtProposedPulverization.Enabled = IsEnabled

                txtProposedOtherRelativeSteamUsage.Enabled = IsEnabled
                txtProposedOtherConstantSteamUsage.Enabled = IsEnabled
                txtProposedDeaeratorOperatingTemperature.Enabled = IsEnabled
                txtProposedDeaeratorPressure.Enabled = IsEnabled
                PanelRadioProposed.Enabled = IsEnabled
            End If
            mboolIsLoading = False
        End Sub


        ''' <summary>
        ''' Blanks one column of inputs with mboolIsLoading raised. Text boxes get empty text,
        ''' checkboxes are cleared and combos lose their selection.
        ''' </summary>
        Private Sub ResetControls(ByVal IsProposed As Boolean)
            mboolIsLoading = True
            ' The base branch blanks the deaerator pressure, make-up and condensate boxes as well
            ' as the combustion fields.
            If Not IsProposed Then
                txtBaseBoilerCapacity.Text = ""
                txtBaseOperatingPressure.Text = ""
                txtBaseSteamProduced.Text = ""
                txtBaseExcessAir.Text = ""

                txtBaseSuperheat.Text = ""

                txtBaseBlowdownPercent.Text = ""
                txtBaseFlueGasFinalTemperature.Text = ""
                txtBaseFlueGasTemperatureBeforeFeedwater.Text = ""
                txtBaseCO.Text = ""
                ' A SelectedIndex of -1 removes the selection without touching the item list, so
                ' the fuel types stay loaded for the next boiler.
                cboBaseFuelType.SelectedIndex = -1
                txtBaseOperatingHours.Text = ""
                chkBaseEconomizerInstalled.Checked = False
                txtBaseCombustionAirInitialTemperature.Text = ""
                txtBaseCombustionAirHumidity.Text = ""
                cboBaseDeaeratorName.SelectedItem = ResourcesUtil.GetString(903)
                cboBaseFeedWaterName.SelectedIndex = -1
                lblBaseSteamTemperature.Text = ""

                lblBaseExcessAir.Text = ""
                txtBaseFlueGasTemperatureBeforeAirHeater.Text = ""

                txtBaseSoothBlowing.Text = ""
                txtBasePulverization.Text = ""
                txtBaseOtherConstantSteamUsage.Text = ""
                txtBaseOtherRelativeSteamUsage.Text = ""
                cboBaseDeaeratorName.SelectedIndex = -1
                cboBaseFeedWaterName.SelectedItem = -1
                txtBaseDeaeratorOperatingTemperature.Text = ""

                txtBaseDeaeratorPressure.Text = ""
                txtBaseMakeUpWaterInitialTemp.Text = ""
                txtBaseMakeupPercent.Text = ""
                txtBaseCondensateTemperature.Text = ""
            Else
                ' Load variation is cleared first, and only on the proposed side, which is the
                ' only side that has it.
                chkProposedLoadVariation.Checked = False
                txtProposedBoilerCapacity.Text = ""
                txtProposedOperatingPressure.Text = ""

                txtProposedSteamProduced.Text = ""
                txtProposedProcessSteamReduction.Text = ""

                txtProposedSuperheat.Text = ""
                txtProposedExcessAir.Text = ""

                txtProposedBlowdownPercent.Text = ""
                txtProposedFlueGasFinalTemperature.Text = ""
                txtProposedFlueGasTemperatureBeforeFeedwater.Text = ""
                txtProposedCO.Text = ""
                cboProposedFuelType.SelectedIndex = -1
                txtProposedOperatingHours.Text = ""
                chkProposedEconomizerInstalled.Checked = False

                txtProposedCombustionAirInitialTemperature.Text = ""
                txtProposedCombustionAirHumidity.Text = ""
                cboProposedDeaeratorName.SelectedItem = ResourcesUtil.GetString(903)
                cboProposedFeedWaterName.SelectedIndex = -1

                lblProposedSteamTemperature.Text = ""

                lblProposedExcessAir.Text = ""
                txtProposedFlueGasTemperatureBeforeAirHeater.Text = ""

                txtProposedSoothBlowing.Text = ""
                txtProposedPulverization.Text = ""
                txtProposedOtherConstantSteamUsage.Text = ""
                txtProposedOtherRelativeSteamUsage.Text = ""

                cboProposedDeaeratorName.SelectedIndex = -1
                cboProposedFeedWaterName.SelectedItem = -1

                txtProposedDeaeratorOperatingTemperature.Text = ""
                txtProposedDeaeratorPressure.Text = ""
                txtProposedMakeUpWaterInitialTemp.Text = ""
                txtProposedMakeupPercent.Text = ""
                txtProposedCondensateTemperature.Text = ""
            End If
            mboolIsLoading = False
        End Sub


        ''' <summary>
        ''' Applies a color theme. Form colors are set first, then the theme is applied to the flow
        ''' panel, the equipment bar and the proposed deaerator pressure box, and finally
        ''' RefreshControlBackColor recolors the rest of the form.
        ''' </summary>
        Public Sub ChangeRender(Theme As Util.Form.ColorThemeType)
            Me.BackColor = Util.Form.ColorTheme.WindowColor(Theme)
            Me.ForeColor = Util.Form.ColorTheme.ForeColor(Theme)
            Util.Form.ColorTheme.ApplyThemeTo(Me.FlowLayoutPanel1, Theme)
            Util.Form.ColorTheme.ApplyThemeTo(Me.UcEquipmentBar1, Theme)
            Util.Form.ColorTheme.ApplyThemeTo(Me.txtProposedDeaeratorPressure, Theme)
            ' Runs last, so the background refresh of the whole form sees the theme already
            ' applied to the three controls above.
            Util.Form.ColorTheme.RefreshControlBackColor(Me, Theme)

        End Sub

        ''' <summary>
        ''' Key filter for base inputs. Enter is consumed, commits the change through
        ''' BaseEquipmentChanged and then moves focus forward. Any character that
        ''' UtilModule.IsValidDigit rejects is swallowed by setting e.Handled.
        ''' </summary>
        Private Sub BaseKey_Pressed(sender As Object, e As KeyPressEventArgs)


            If e.KeyChar = ChrW(Keys.Enter) Then
                ' Marking Enter as handled keeps the key from being processed further, so the
                ' commit and the focus move are its only effects.
                e.Handled = True
                BaseEquipmentChanged(sender, e)
                ' Focus moves only when the sender is a Control. SelectNextControl goes forward
                ' through tab stops, includes nested controls and wraps from the last control to
                ' the first.
                If TypeOf sender Is Control Then
                    Dim c As Control = DirectCast(sender, Control)
                    Me.SelectNextControl(c, True, True, True, True)
                End If
            ElseIf Not UtilModule.IsValidDigit(e.KeyChar) Then
                e.Handled = True
            End If
        End Sub

        ''' <summary>
        ''' Proposed counterpart of BaseKey_Pressed: Enter commits through ProposedEquipmentChanged
        ''' and advances focus, and characters IsValidDigit rejects are discarded.
        ''' </summary>
        Private Sub ProposedKey_Pressed(sender As Object, e As KeyPressEventArgs)
            If e.KeyChar = ChrW(Keys.Enter) Then
                e.Handled = True
                ProposedEquipmentChanged(sender, e)
                If TypeOf sender Is Control Then
                    Dim c As Control = DirectCast(sender, Control)
                    Me.SelectNextControl(c, True, True, True, True)
                End If

            ElseIf Not UtilModule.IsValidDigit(e.KeyChar) Then
                e.Handled = True
            End If
        End Sub

#End Region

        ''' <summary>
        ''' Runs both validators in order, base first, and returns the stack they build. When the
        ''' caller passes a stack, the new items are added to it, so one stack can collect results
        ''' from several forms.
        ''' </summary>
        Private Function ValidateForm(Optional ValidationItems As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem) Implements IBoilerForm.ValidateForm
            ' A missing argument becomes an empty stack, so neither validator receives Nothing.
            If ValidationItems Is Nothing Then ValidationItems = New Stack(Of ValidationItem)
            ValidationItems = ValidateBase(ValidationItems)
            ' The proposed validation runs after the base one. In a Stack, any items it adds sit
            ' above the base items and are popped first.
            ValidationItems = ValidateProposed(ValidationItems)

            Return ValidationItems
        End Function

    End Class


End Namespace
