' Refresh routines for the diagram viewer form that copy boiler and deaerator data from the base
' and proposed models into the form's text boxes, check boxes and combo boxes. Each routine first
' brings its unit combo boxes in line with the unit the controller's UnitManager reports for that
' field, falling back to the unit's BaseUnit when none is returned, and then formats the model
' values in those units. Every selection made from code is wrapped by setting mboolIsLoading and
' then restoring the value saved on entry, so a refresh started while the form is already loading
' leaves the flag set. The base and proposed variants write into the same controls, so the values
' on screen belong to whichever routine ran last. The connection routines choose deaerator and
' feedwater names and then call the reload helpers.
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Integration.LanguageResources

Namespace Boiler_Room.Diagram_Viewer
    Partial Public Class frmDiagramViewer
        Inherits System.Windows.Forms.Form
        Implements IForm
        Implements IMultiLangualForm


#Region "Refresh"
        ''' <summary>
        ''' Proposed: general description panel. Refreshes the information displayed.
        ''' </summary>
        Private Sub RefreshProposedGeneralDescription()
            ' The flag is saved once here so that each restore below returns it to the caller's
            ' state instead of forcing it to False.
            Dim wasLoading As Boolean = mboolIsLoading
            ' The unit is looked up per equipment type and field; when the UnitManager has none
            ' for this field, the next line falls back to the pressure BaseUnit.
            Dim oPressureUnit As Units.Pressure.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, Boiler_System.enumBoiler.OperatingPressure)
            If oPressureUnit Is Nothing Then oPressureUnit = Units.Pressure.Unit.Baseunit

            ' The assignment and the flag toggling are skipped when the combo box already holds
            ' the wanted unit, so an unchanged unit causes no selection change at all.
            If ucCoolOperatingPressureUnit.ComboBox1.SelectedItem.Equals(oPressureUnit) = False Then
                ' The flag is True while the selection is set from code. Change events raised
                ' during the assignment see it set, and it is put back as it was right after.
                mboolIsLoading = True
                ucCoolOperatingPressureUnit.ComboBox1.SelectedItem = oPressureUnit
                mboolIsLoading = wasLoading
            End If

            ' The same lookup, fallback and conditional-selection steps repeat for capacity, steam
            ' production and superheat, each with its own combo box.
            Dim oBoilerCapacityUnit As Units.SteamProduction.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, Boiler_System.enumBoiler.BoilerCapacity)
            If oBoilerCapacityUnit Is Nothing Then oBoilerCapacityUnit = Units.SteamProduction.Unit.BaseUnit
            If UcCoolBoilerCapacityUnit.ComboBox1.SelectedItem.Equals(oBoilerCapacityUnit) = False Then
                mboolIsLoading = True
                UcCoolBoilerCapacityUnit.ComboBox1.SelectedItem = oBoilerCapacityUnit
                mboolIsLoading = wasLoading
            End If

            Dim oSteamProductionUnit As Units.SteamProduction.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, Boiler_System.enumBoiler.SteamProduction)
            If oSteamProductionUnit Is Nothing Then oSteamProductionUnit = Units.SteamProduction.Unit.BaseUnit
            If ucCoolSteamProductionUnit.ComboBox1.SelectedItem.Equals(oSteamProductionUnit) = False Then
                mboolIsLoading = True
                ucCoolSteamProductionUnit.ComboBox1.SelectedItem = oSteamProductionUnit
                mboolIsLoading = wasLoading
            End If

            Dim oSuperheatUnit As Units.DeltaTemperature.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, Boiler_System.enumBoiler.Superheat)
            If oSuperheatUnit Is Nothing Then oSuperheatUnit = Units.DeltaTemperature.Unit.BaseUnit
            If ucCoolSuperheatUnit.ComboBox1.SelectedItem.Equals(oSuperheatUnit) = False Then
                mboolIsLoading = True
                ucCoolSuperheatUnit.ComboBox1.SelectedItem = oSuperheatUnit
                mboolIsLoading = wasLoading
            End If

            ' Unlike the other units, the saturation temperature unit is read from its own combo
            ' box rather than from the UnitManager, so the user's current choice is kept.
            Dim oSaturationTempUnit As GalviNor.Units.Temperature.Unit = ucCoolSaturationTemperatureUnit.ComboBox1.SelectedItem
            If oSaturationTempUnit Is Nothing Then oSaturationTempUnit = GalviNor.Units.Temperature.Unit.BaseUnit
            ' This test only fails when the combo box had no selection: oSaturationTempUnit then
            ' holds BaseUnit, Equals(Nothing) is False, and the combo box is set to BaseUnit.
            If oSaturationTempUnit.Equals(ucCoolSaturationTemperatureUnit.ComboBox1.SelectedItem) = False Then
                mboolIsLoading = True
                ucCoolSaturationTemperatureUnit.ComboBox1.SelectedItem = oSaturationTempUnit
                mboolIsLoading = wasLoading
            End If

            ' The steam temperature is shown in the saturation temperature unit with no decimals;
            ' when there is no proposed boiler or no steam temperature, the label keeps its
            ' previous text.
            If mobjProposedBoiler IsNot Nothing AndAlso mobjProposedBoiler.SteamTemperature IsNot Nothing Then lblBaseSteamTemperature.Text = UtilModule.FormatNumber(mobjProposedBoiler.SteamTemperature.Value(oSaturationTempUnit), 0)
            chkProposedLoadVariation.Checked = mobjProposedBoiler.IsSpecialCase
            Me.cboBaseFuelType.SelectedItem = mobjProposedBoiler.Fuel.Name
            ' Units are matched by Denotation rather than by object identity, so any unit whose
            ' denotation equals that of bar or barG gets two decimal places and every other
            ' pressure unit gets one.
            If oPressureUnit.Denotation = GalviNor.Units.Pressure.Unit.bar.Denotation Or oPressureUnit.Denotation = GalviNor.Units.Pressure.Unit.barG.Denotation Then
                txtBaseOperatingPressure.Text = UtilModule.FormatNumber(mobjProposedBoiler.OperatingPressure.Value(oPressureUnit), 2)
            Else
                txtBaseOperatingPressure.Text = UtilModule.FormatNumber(mobjProposedBoiler.OperatingPressure.Value(oPressureUnit), 1)
            End If
            ' IsSpecialCase drives three controls together: in the special case, steam produced
            ' and capacity become read-only and only the process steam reduction can be edited,
            ' and the reverse holds otherwise.
            txtBaseSteamProduced.Enabled = Not mobjProposedBoiler.IsSpecialCase
            txtBaseBoilerCapacity.Enabled = Not mobjProposedBoiler.IsSpecialCase
            txtProposedProcessSteamReduction.Enabled = mobjProposedBoiler.IsSpecialCase
            txtBaseSuperheat.Text = UtilModule.FormatNumber(mobjProposedBoiler.Superheat.Value(oSuperheatUnit), 1)
            txtBaseBlowdownPercent.Text = UtilModule.FormatNumber(mobjProposedBoiler.BlowdownRate, 1)
            txtBaseOperatingHours.Text = UtilModule.FormatNumber(mobjProposedBoiler.OperatingHours, 0)
            ' Precision is the unit's DecimalPrecisionBonus plus one, so a unit with a bonus of 2
            ' shows three decimals and a bonus of 0 shows one.
            txtBaseBoilerCapacity.Text = UtilModule.FormatNumber(mobjProposedBoiler.Capacity.Value(oBoilerCapacityUnit), oBoilerCapacityUnit.DecimalPrecisionBonus + 1)
            txtBaseSteamProduced.Text = UtilModule.FormatNumber(mobjProposedBoiler.SteamProduced.Value(oSteamProductionUnit), oSteamProductionUnit.DecimalPrecisionBonus + 1)
            ' This unit comes straight from its combo box, with no UnitManager lookup and no
            ' BaseUnit fallback.
            Dim oProcessSteamReductionUnit As Units.SteamProduction.Unit = Me.ucCoolProcessSteamReduction.ComboBox1.SelectedItem
            Dim iDecimalPrecision As Integer = oProcessSteamReductionUnit.DecimalPrecisionBonus + 1
            ' Outside the special case the reduction box is left untouched, keeping its previous
            ' text while it is disabled.
            If mobjProposedBoiler.IsSpecialCase Then
                ' When UnitUtil.IsValidNumber rejects the stored reduction, a zero with one
                ' decimal is shown instead of the converted value.
                If Units.UnitUtil.IsValidNumber(mobjProposedBoiler.ProcessSteamReduction) Then
                    txtProposedProcessSteamReduction.Text = UtilModule.FormatNumber(mobjProposedBoiler.ProcessSteamReduction.Value(oProcessSteamReductionUnit), iDecimalPrecision)
                Else
                    txtProposedProcessSteamReduction.Text = UtilModule.FormatNumber(Decimal.Zero, 1)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Base: combustion efficiency panel. Refreshes the information displayed.
        ''' </summary>
        Private Sub RefreshBaseCombustionEfficiency()
            ' Nothing in the panel changes when there is no base boiler, not even the unit combo
            ' boxes.
            Dim wasLoading As Boolean = mboolIsLoading
            If mobjBaseBoiler IsNot Nothing Then
                ' Five unit combo boxes are synchronised in turn: air initial temperature, flue
                ' gas before the feedwater economiser, flue gas before the air heater, final flue
                ' gas temperature and humidity.
                Dim oTemperatureUnit As Units.Temperature.Unit = CType(mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, Boiler_System.enumBoiler.CombustionAirInitialTemperature), Units.Temperature.Unit)
                If oTemperatureUnit Is Nothing Then oTemperatureUnit = Units.Temperature.Unit.BaseUnit
                If ucCoolCombustionAirInitialTemperatureUnit.ComboBox1.SelectedItem.Equals(oTemperatureUnit) = False Then
                    mboolIsLoading = True
                    ucCoolCombustionAirInitialTemperatureUnit.ComboBox1.SelectedItem = oTemperatureUnit
                    mboolIsLoading = wasLoading
                End If

                Dim oPreheaterTemperatureUnit As Units.Temperature.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, Boiler_System.enumBoiler.FlueGasTempBeforeFeedwaterEcono)
                If oPreheaterTemperatureUnit Is Nothing Then oPreheaterTemperatureUnit = Units.Temperature.Unit.BaseUnit
                If ucCoolFlueGasTemperatureBeforeFeedwaterUnit.ComboBox1.SelectedItem.Equals(oPreheaterTemperatureUnit) = False Then
                    mboolIsLoading = True
                    ucCoolFlueGasTemperatureBeforeFeedwaterUnit.ComboBox1.SelectedItem = oPreheaterTemperatureUnit
                    mboolIsLoading = wasLoading
                End If

                Dim oAirHeaterTemperatureUnit As Units.Temperature.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, Boiler_System.enumBoiler.FluegasTemperatureBeforeAirHeater)
                If oAirHeaterTemperatureUnit Is Nothing Then oAirHeaterTemperatureUnit = Units.Temperature.Unit.BaseUnit
                If ucCoolFlueGasTemperatureBeforeAirHeaterUnit.ComboBox1.SelectedItem.Equals(oAirHeaterTemperatureUnit) = False Then
                    mboolIsLoading = True
                    ucCoolFlueGasTemperatureBeforeAirHeaterUnit.ComboBox1.SelectedItem = oAirHeaterTemperatureUnit
                    mboolIsLoading = wasLoading
                End If

                Dim oFinalTemperatureUnit As Units.Temperature.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, Boiler_System.enumBoiler.FluegasFinalTemperature)
                If oFinalTemperatureUnit Is Nothing Then oFinalTemperatureUnit = Units.Temperature.Unit.BaseUnit
                If ucCoolFlueGasFinalTemperatureUnit.ComboBox1.SelectedItem.Equals(oFinalTemperatureUnit) = False Then
                    mboolIsLoading = True
                    ucCoolFlueGasFinalTemperatureUnit.ComboBox1.SelectedItem = oFinalTemperatureUnit
                    mboolIsLoading = wasLoading
                End If

                ' Humidity uses the AirSteam units, and its text is later formatted with
                ' DecimalPrecisionBonus alone, without the plus one used for the steam units.
                Dim oHumidityUnit As AirSteam.Units.Humidity.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, Boiler_System.enumBoiler.HumidityAtInitialTemp)
                If oHumidityUnit Is Nothing Then oHumidityUnit = AirSteam.Units.Humidity.Unit.BaseUnit
                If ucCoolCombustionAirHumidityUnit.ComboBox1.SelectedItem.Equals(oHumidityUnit) = False Then
                    mboolIsLoading = True
                    ucCoolCombustionAirHumidityUnit.ComboBox1.SelectedItem = oHumidityUnit
                    mboolIsLoading = wasLoading
                End If

                ' The excess air combo box shows the short string for the calculation mode, and
                ' the Select Case picks which value fills the shared text box.
                ucCoolExcessAirUnit.ComboBox1.SelectedItem = Combustion.CombustionUtil.ExcessAirCalculationToShortString(mobjBaseBoiler.Combustion.ExcessAirCalculation)
                ' ExcessAir mode shows the excess air with one decimal, while both O2 modes, dry
                ' or wet, show the flue gas O2 percentage with two decimals; any other mode leaves
                ' the text as it was.
                Select Case mobjBaseBoiler.Combustion.ExcessAirCalculation
                    Case Combustion.ExcessAirCalculation.ExcessAir
                        txtBaseExcessAir.Text = UtilModule.FormatNumber(mobjBaseBoiler.Combustion.ExcessAir, 1)
                    Case Combustion.ExcessAirCalculation.O2InFlueGasDry, Combustion.ExcessAirCalculation.O2InFlueGasWet
                        txtBaseExcessAir.Text = UtilModule.FormatNumber(mobjBaseBoiler.Combustion.FlueGasO2Percentage, 2)
                End Select
                ' Each temperature is converted into the unit just selected in its combo box, so
                ' the number and the displayed unit always agree.
                txtBaseFlueGasFinalTemperature.Text = UtilModule.FormatNumber(mobjBaseBoiler.Combustion.FlueGasFinalTemperature.Value(oFinalTemperatureUnit), 1)
                txtBaseCombustionAirInitialTemperature.Text = UtilModule.FormatNumber(mobjBaseBoiler.Combustion.InitialTemperature.Value(oTemperatureUnit), 1)
                txtBaseCombustionAirHumidity.Text = UtilModule.FormatNumber(mobjBaseBoiler.Combustion.Humidity.Value(oHumidityUnit), oHumidityUnit.DecimalPrecisionBonus)
                txtBaseFlueGasTemperatureBeforeAirHeater.Text = UtilModule.FormatNumber(mobjBaseBoiler.Combustion.FlueGasTemperatureBeforeAirHeater.Value(oAirHeaterTemperatureUnit), 1)
                ' The economiser check box mirrors IsUsingLoadPreheater, but the temperature
                ' before the feedwater economiser is filled in on the next line whether or not it
                ' is checked.
                Me.chkBaseEconomizerInstalled.Checked = mobjBaseBoiler.Combustion.IsUsingLoadPreheater
                txtBaseFlueGasTemperatureBeforeFeedwater.Text = UtilModule.FormatNumber(mobjBaseBoiler.Combustion.FlueGasTemperatureBeforeLoadPreheater.Value(oPreheaterTemperatureUnit), 1)
                ' The CO type combo box is selected by the short string for COLevelType, and the
                ' CO level below is shown with one decimal whatever that type is.
                cboCOType.ComboBox1.SelectedItem = Combustion.CombustionUtil.CombustionairCOToShortString(mobjBaseBoiler.Combustion.COLevelType)
                txtBaseCO.Text = UtilModule.FormatNumber(mobjBaseBoiler.Combustion.COLevel, 1)
            End If
        End Sub

        ''' <summary>
        ''' Proposed: combustion efficiency panel. Refreshes the information displayed.
        ''' </summary>
        Private Sub RefreshProposedCombustionEfficiency()
            ' This mirrors the base routine for the proposed boiler and writes into the same
            ' txtBase and combo box controls, so calling it after the base refresh replaces the
            ' base values on screen.
            Dim wasLoading As Boolean = mboolIsLoading
            If mobjProposedBoiler IsNot Nothing Then
                Dim oTemperatureUnit As Units.Temperature.Unit = CType(mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, Boiler_System.enumBoiler.CombustionAirInitialTemperature), Units.Temperature.Unit)
                If oTemperatureUnit Is Nothing Then oTemperatureUnit = Units.Temperature.Unit.BaseUnit
                If ucCoolCombustionAirInitialTemperatureUnit.ComboBox1.SelectedItem.Equals(oTemperatureUnit) = False Then
                    mboolIsLoading = True
                    ucCoolCombustionAirInitialTemperatureUnit.ComboBox1.SelectedItem = oTemperatureUnit
                    mboolIsLoading = wasLoading
                End If

                Dim oFinalTemperatureUnit As Units.Temperature.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, Boiler_System.enumBoiler.FluegasFinalTemperature)
                If oFinalTemperatureUnit Is Nothing Then oFinalTemperatureUnit = Units.Temperature.Unit.BaseUnit
                If ucCoolFlueGasFinalTemperatureUnit.ComboBox1.SelectedItem.Equals(oFinalTemperatureUnit) = False Then
                    mboolIsLoading = True
                    ucCoolFlueGasFinalTemperatureUnit.ComboBox1.SelectedItem = oFinalTemperatureUnit
                    mboolIsLoading = wasLoading
                End If

                Dim oEconomizerTemperatureUnit As Units.Temperature.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, Boiler_System.enumBoiler.FlueGasTempBeforeFeedwaterEcono)
                If oEconomizerTemperatureUnit Is Nothing Then oEconomizerTemperatureUnit = Units.Temperature.Unit.BaseUnit
                If ucCoolFlueGasTemperatureBeforeFeedwaterUnit.ComboBox1.SelectedItem.Equals(oEconomizerTemperatureUnit) = False Then
                    mboolIsLoading = True
                    ucCoolFlueGasTemperatureBeforeFeedwaterUnit.ComboBox1.SelectedItem = oEconomizerTemperatureUnit
                    mboolIsLoading = wasLoading
                End If

                Dim oAirHeaterTemperatureUnit As Units.Temperature.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, Boiler_System.enumBoiler.FluegasTemperatureBeforeAirHeater)
                If oAirHeaterTemperatureUnit Is Nothing Then oAirHeaterTemperatureUnit = Units.Temperature.Unit.BaseUnit
                If ucCoolFlueGasTemperatureBeforeAirHeaterUnit.ComboBox1.SelectedItem.Equals(oAirHeaterTemperatureUnit) = False Then
                    mboolIsLoading = True
                    ucCoolFlueGasTemperatureBeforeAirHeaterUnit.ComboBox1.SelectedItem = oAirHeaterTemperatureUnit
                    mboolIsLoading = wasLoading
                End If

                Dim oHumidityUnit As AirSteam.Units.Humidity.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, Boiler_System.enumBoiler.HumidityAtInitialTemp)
                If oHumidityUnit Is Nothing Then oHumidityUnit = AirSteam.Units.Humidity.Unit.BaseUnit
                If ucCoolCombustionAirHumidityUnit.ComboBox1.SelectedItem.Equals(oHumidityUnit) = False Then
                    mboolIsLoading = True
                    ucCoolCombustionAirHumidityUnit.ComboBox1.SelectedItem = oHumidityUnit
                    mboolIsLoading = wasLoading
                End If

                ' The same mode-to-value rule as the base routine applies: excess air with one
                ' decimal for ExcessAir mode, O2 percentage with two decimals for either O2 mode.
                ucCoolExcessAirUnit.ComboBox1.SelectedItem = Combustion.CombustionUtil.ExcessAirCalculationToShortString(mobjProposedBoiler.Combustion.ExcessAirCalculation)
                Select Case mobjProposedBoiler.Combustion.ExcessAirCalculation
                    Case Combustion.ExcessAirCalculation.ExcessAir
                        txtBaseExcessAir.Text = UtilModule.FormatNumber(mobjProposedBoiler.Combustion.ExcessAir, 1)
                    Case Combustion.ExcessAirCalculation.O2InFlueGasDry, Combustion.ExcessAirCalculation.O2InFlueGasWet
                        txtBaseExcessAir.Text = UtilModule.FormatNumber(mobjProposedBoiler.Combustion.FlueGasO2Percentage, 2)
                End Select
                txtBaseFlueGasFinalTemperature.Text = UtilModule.FormatNumber(mobjProposedBoiler.Combustion.FlueGasFinalTemperature.Value(oFinalTemperatureUnit), 1)
                txtBaseCombustionAirInitialTemperature.Text = UtilModule.FormatNumber(mobjProposedBoiler.Combustion.InitialTemperature.Value(oTemperatureUnit), 1)
                txtBaseCombustionAirHumidity.Text = UtilModule.FormatNumber(mobjProposedBoiler.Combustion.Humidity.Value(oHumidityUnit), oHumidityUnit.DecimalPrecisionBonus)
                ' The CO type and level, and then the air heater and economiser values, are
                ' written in a different order than in the base routine, but to the same controls
                ' with the same precision.
                cboCOType.ComboBox1.SelectedItem = Combustion.CombustionUtil.CombustionairCOToShortString(mobjProposedBoiler.Combustion.COLevelType)
                txtBaseCO.Text = UtilModule.FormatNumber(mobjProposedBoiler.Combustion.COLevel, 1)
                txtBaseFlueGasTemperatureBeforeAirHeater.Text = UtilModule.FormatNumber(mobjProposedBoiler.Combustion.FlueGasTemperatureBeforeAirHeater.Value(oAirHeaterTemperatureUnit), 1)
                Me.chkBaseEconomizerInstalled.Checked = mobjProposedBoiler.Combustion.IsUsingLoadPreheater
                txtBaseFlueGasTemperatureBeforeFeedwater.Text = UtilModule.FormatNumber(mobjProposedBoiler.Combustion.FlueGasTemperatureBeforeLoadPreheater.Value(oEconomizerTemperatureUnit), 1)
            End If
        End Sub

        ''' <summary>
        ''' Update Connection information on base diagram
        ''' </summary>
        Private Sub RefreshBaseConnection()
            ' The stored deaerator name is selected only when a deaerator is in place and the name
            ' is non-empty; otherwise the combo box gets the English text of resource string 903.
            If mobjBaseBoiler.HasDeaeratorInPlace And Not IsNullOrEmptyString(mobjBaseBoiler.DeaeratorName) Then
                cboBaseDeaeratorName.SelectedItem = mobjBaseBoiler.DeaeratorName
            Else
                cboBaseDeaeratorName.SelectedItem = ResourcesUtil.GetString(903, LanguageSelection.English)
            End If
            ' This reload runs after the name selection, and the feedwater choice below reads
            ' mobjBaseDeaerator after it returns.
            ReloadBaseDeaeratorInfo()
            ' Three cases follow: with a deaerator in place and loaded, the deaerator's feedwater
            ' name is used; with no deaerator, the boiler's own feedwater name is used; with a
            ' deaerator in place but none loaded, the feedwater selection is left as it was.
            If mobjBaseBoiler.HasDeaeratorInPlace And mobjBaseDeaerator IsNot Nothing Then
                cboBaseFeedWaterName.SelectedItem = mobjBaseDeaerator.FeedWaterName
            ElseIf mobjBaseBoiler.HasDeaeratorInPlace = False Then
                cboBaseFeedWaterName.SelectedItem = mobjBaseBoiler.FeedWaterName
            End If
            ' The feedwater reload runs last, after the feedwater name selection has been made.
            ReloadBaseFeedwaterInformation()
        End Sub

        ''' <summary>
        ''' Update connection information on proposed diagram
        ''' </summary>
        Private Sub RefreshProposedConnection()
            ' Same steps as the base connection refresh, but reading the proposed boiler and
            ' deaerator while writing into the same cboBase combo boxes.
            If mobjProposedBoiler.HasDeaeratorInPlace And Not IsNullOrEmptyString(mobjProposedBoiler.DeaeratorName) Then
                cboBaseDeaeratorName.SelectedItem = mobjProposedBoiler.DeaeratorName
            Else
                cboBaseDeaeratorName.SelectedItem = ResourcesUtil.GetString(903, LanguageSelection.English)
            End If
            ReloadProposedDeaeratorInfo()
            If mobjProposedBoiler.HasDeaeratorInPlace And mobjProposedDeaerator IsNot Nothing Then
                cboBaseFeedWaterName.SelectedItem = mobjProposedDeaerator.FeedWaterName
            ElseIf mobjProposedBoiler.HasDeaeratorInPlace = False Then
                cboBaseFeedWaterName.SelectedItem = mobjProposedBoiler.FeedWaterName
            End If
            ReloadProposedFeedwaterInformation()
        End Sub

        ''' <summary>
        ''' Update deaerator information on base diagram
        ''' </summary>
        Private Sub RefreshBaseDeaeratorInformation()
            ' Deaerator units are looked up under the DEAERATOR equipment type, separately from
            ' the boiler units.
            Dim wasLoading As Boolean = mboolIsLoading
            'Refresh deaerator Information unit of measure 
            Dim oTemperatureUnit As Units.Temperature.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DEAERATOR, Deaerator_System.enumDeaerator.OperatingTemperature)
            If oTemperatureUnit Is Nothing Then oTemperatureUnit = Units.Temperature.Unit.BaseUnit
            Dim oPressureUnit As Units.Pressure.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DEAERATOR, Deaerator_System.enumDeaerator.OperatingPressure)
            If oPressureUnit Is Nothing Then oPressureUnit = Units.Pressure.Unit.Baseunit
            ' Absolute kilopascal and psi are swapped for their gauge versions by reference
            ' comparison, so a UnitManager returning psi leads to psiG here; every other pressure
            ' unit, bar included, passes through unchanged.
            If oPressureUnit Is Units.Pressure.Unit.KiloPascal Then oPressureUnit = Units.Pressure.Unit.KiloPascalG
            If oPressureUnit Is Units.Pressure.Unit.psi Then oPressureUnit = Units.Pressure.Unit.psiG
            If ucCoolDeaeratorOperatingTemperatureUnit.ComboBox1.SelectedItem.Equals(oTemperatureUnit) = False Then
                mboolIsLoading = True
                ucCoolDeaeratorOperatingTemperatureUnit.ComboBox1.SelectedItem = oTemperatureUnit
                mboolIsLoading = wasLoading
            End If

            ' The comparison is written from the unit's side, so an empty combo box simply
            ' compares unequal and receives the unit.
            If oPressureUnit.Equals(ucCoolDeaeratorOperatingPressureUnit.ComboBox1.SelectedItem) = False Then
                mboolIsLoading = True
                ucCoolDeaeratorOperatingPressureUnit.ComboBox1.SelectedItem = oPressureUnit
                mboolIsLoading = wasLoading
            End If

            ' The unit combo boxes above are synchronised even when there is no base boiler; only
            ' the panel contents below depend on it.
            If mobjBaseBoiler IsNot Nothing Then
                'refresh deaerator information of base case
                If mobjBaseBoiler.HasDeaeratorInPlace And Not IsNullOrEmptyString(mobjBaseBoiler.DeaeratorName) Then
                    ' The temperature/pressure radio panel is enabled only on this branch, where a
                    ' deaerator is in place and has a name.
                    PanelRadioBase.Enabled = True
                    cboBaseDeaeratorName.SelectedItem = mobjBaseBoiler.DeaeratorName
                    ' refresh deaerator panel information of base case
                    If mobjBaseDeaerator IsNot Nothing Then
                        ' The flag is held for the whole block because the radio Checked changes
                        ' and the text assignments all happen from code; both radios follow
                        ' IsTemperatureSelected, so exactly one is checked, and only its matching
                        ' text box is enabled.
                        mboolIsLoading = True
                        radioBaseTemperature.Checked = mobjBaseDeaerator.IsTemperatureSelected
                        radioBasePressure.Checked = Not mobjBaseDeaerator.IsTemperatureSelected
                        txtBaseDeaeratorOperatingTemperature.Enabled = mobjBaseDeaerator.IsTemperatureSelected
                        ' The temperature is shown with no decimals and the pressure with two,
                        ' each in the unit chosen above.
                        txtBaseDeaeratorOperatingTemperature.Text = UtilModule.FormatNumber(mobjBaseDeaerator.Temperature.Value(oTemperatureUnit), 0)
                        txtBaseDeaeratorPressure.Enabled = Not mobjBaseDeaerator.IsTemperatureSelected
                        txtBaseDeaeratorPressure.Text = UtilModule.FormatNumber(mobjBaseDeaerator.Pressure.Value(oPressureUnit), 2)
                        mboolIsLoading = wasLoading
                    Else
                        ' A deaerator is in place but none is loaded: both inputs are disabled and
                        ' blanked rather than left showing stale values.
                        mboolIsLoading = True
                        txtBaseDeaeratorOperatingTemperature.Enabled = False
                        txtBaseDeaeratorPressure.Enabled = False
                        txtBaseDeaeratorOperatingTemperature.Text = ""
                        txtBaseDeaeratorPressure.Text = ""
                        mboolIsLoading = wasLoading
                    End If
                Else
                    ' disable deaerator panel 
                    mboolIsLoading = True
                    ' With no deaerator in place, or no name, the whole radio panel is disabled.
                    PanelRadioBase.Enabled = False
                    ' The combo box keeps its selection when it already holds the English text of
                    ' resource string 903 or 902; anything else is replaced by the 903 entry.
                    If cboBaseDeaeratorName.SelectedItem <> ResourcesUtil.GetString(903, LanguageSelection.English) And cboBaseDeaeratorName.SelectedItem <> ResourcesUtil.GetString(902, LanguageSelection.English) Then
                        cboBaseDeaeratorName.SelectedItem = ResourcesUtil.GetString(903, LanguageSelection.English)
                    End If
                    txtBaseDeaeratorOperatingTemperature.Enabled = False
                    txtBaseDeaeratorOperatingTemperature.Text = ""
                    txtBaseDeaeratorPressure.Enabled = False
                    txtBaseDeaeratorPressure.Text = ""
                    mboolIsLoading = wasLoading
                End If
                ' The label mirrors whatever the deaerator combo box holds after the branches
                ' above, whether a stored name or one of the resource strings.
                LblDeaeratorName.Text = CType(cboBaseDeaeratorName.SelectedItem, String)
            End If
        End Sub


#End Region
    End Class
End Namespace
