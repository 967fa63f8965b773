' Fills the compressor form's controls from two cached equipment objects, a base case and a
' proposed case, and reloads those objects from their models. RefreshBaseEquipment and
' RefreshProposedEquipment each follow the same steps for one case. They ask the model's room to
' calculate results for the equipment named after the form, detect whether equipment was added or
' removed, and rebuild the cached Compressor from the model. They then validate it and finish with
' RefreshForm and RefreshResults. RefreshForm writes both cases every time. It sets a per-case
' flag while writing that case's controls, and it skips input fields for a case whose edit flag is
' set.
Imports GalviNor.Integration.Framework.frmDiagramViewerComp
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util
Imports GalviNor.Util.Form
Namespace Compression
Partial Public Class frmCompressor

    ''' <summary>
    ''' Refresh all controls that shows data from the model
    ''' </summary>
    Public Overrides Sub RefreshForm()

        'Initialize Unit From Unit Manager
        Dim objMolWeightUnit As GalviNor.Units.AUnit = mobjCompressionController.UnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, 3)
        ' Each unit is looked up from the unit manager by the same equipment type and a fixed
        ' index. The unit object is used twice below: once to preselect the unit combobox and once
        ' to convert the model value, so the number shown matches the selected unit.
        Dim objMotorCapacityUnit As GalviNor.Units.AUnit = mobjCompressionController.UnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, 10)
        Dim objMotorSizeUnit As GalviNor.Units.AUnit = mobjCompressionController.UnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, 13)
        Dim objInitialPressureUnit As GalviNor.Units.AUnit = mobjCompressionController.UnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, 4)
        Dim objDischargePressureUnit As GalviNor.Units.AUnit = mobjCompressionController.UnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, 5)
        Dim objAmbiantAirTemperatureUnit As GalviNor.Units.AUnit = mobjCompressionController.UnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, 12)
        Dim objCompressorDischargeTemperatureUnit As GalviNor.Units.AUnit = mobjCompressionController.UnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, 18)
        ' This unit and the intake unit below are used only for result values, where they are cast
        ' to AMeasure.Unit before conversion. The input values pass their AUnit directly.
        Dim objAverageAirLeakACFMUnit As GalviNor.Units.AUnit = mobjCompressionController.UnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, 42)
        Dim objAverageAirIntakeUnit As GalviNor.Units.AUnit = mobjCompressionController.UnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, 43)
        ' Pressure-drop and temperature units are read once here and shared by the base and
        ' proposed text boxes. A quantity therefore appears in the same unit in both columns.
        Dim objPressureDroppInIntercoolerUnit As GalviNor.Units.AUnit = mobjCompressionController.UnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, 15)
        Dim objPressureDropInInletFilterUnit As GalviNor.Units.AUnit = mobjCompressionController.UnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, 32)
        Dim objOilReturnTemperatureUnit As GalviNor.Units.AUnit = mobjCompressionController.UnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, 19)
        Dim objTemperatureAfterIntercoolersUnit As GalviNor.Units.AUnit = mobjCompressionController.UnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, 16)
        Dim objTemperatureAfterAftercoolerUnit As GalviNor.Units.AUnit = mobjCompressionController.UnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, 36)

        'Assign Unit label
        UcCoolMolarWeight.ComboBox1.SelectedItem = objMolWeightUnit
        ' The unit comboboxes are set before either case block runs, and they are set even when
        ' neither case has equipment. This keeps unit selection independent of whether any
        ' equipment exists.
        UcCoolCompressorCapacity.ComboBox1.SelectedItem = objMotorCapacityUnit
        UcCoolMotorSize.ComboBox1.SelectedItem = objMotorSizeUnit
        UcCoolInitialPressure.ComboBox1.SelectedItem = objInitialPressureUnit
        UcCoolDischargePressure.ComboBox1.SelectedItem = objDischargePressureUnit
        UcCoolAmbientAirTemperature.ComboBox1.SelectedItem = objAmbiantAirTemperatureUnit
        UcCoolCompressorDischargeTemperature.ComboBox1.SelectedItem = objCompressorDischargeTemperatureUnit
        ' The leak and intake comboboxes sit beside result fields, not input fields. Their
        ' selection still follows the unit manager here, like every input unit.
        UcCoolAverageAirGasLeakACFM.ComboBox1.SelectedItem = objAverageAirLeakACFMUnit
        UcCoolAverageAirIntake.ComboBox1.SelectedItem = objAverageAirIntakeUnit
        UcCoolPressureDropInIntercooler.ComboBox1.SelectedItem = objPressureDroppInIntercoolerUnit
        UcCoolPressureDropInletFilter.ComboBox1.SelectedItem = objPressureDropInInletFilterUnit
        UcCoolOilReturnTemperature.ComboBox1.SelectedItem = objOilReturnTemperatureUnit
        UcCoolTemperatureAfterIntercoolers.ComboBox1.SelectedItem = objTemperatureAfterIntercoolersUnit
        UcCoolTemperatureAfterAftercooler.ComboBox1.SelectedItem = objTemperatureAfterAftercoolerUnit

        '***********************
        '****** BASE CASE ******
        '***********************
        mboolIsDisplayingInBase = True
        'Check if there is an object in the model
        If Not mobjBaseEquip Is Nothing Then
            'Check if something is changing from a control
            If Not mboolSomethingChangingInBase Then
                'Set Form title
                Me.Text = String.Concat(ResourcesUtil.GetString(STR_COMPRESSOR, CType(0, LanguageSelection)), " (", mobjBaseEquip.Name, ")")
                ' Both the window caption and the equipment bar title take the base equipment
                ' name. If the proposed block also runs its input section, it overwrites both
                ' titles, so with both cases present the proposed name is the one left showing.
                UcEquipmentBar1.Title = String.Concat(ResourcesUtil.GetString(STR_COMPRESSOR, CType(0, LanguageSelection)), " - ", mobjBaseEquip.Name)

                'MolecularWeight
                tbBaseMolecularWeight.Text = FormatNumber(mobjBaseEquip.MolarMass.Value(objMolWeightUnit), Compressor.GetDecimalPrecision(enumCompressor.MolecularWeight), Nothing)
                'SpecificHeatRatio
                tbBaseSpecificHeatRatio.Text = FormatNumber(mobjBaseEquip.SpecificHeatRatio, Compressor.GetDecimalPrecision(enumCompressor.SpecificHeatRatio), Nothing)
                'InitialPressure
                tbBaseInitialPressure.Text = FormatNumber(mobjBaseEquip.InitialPressure.Value(objInitialPressureUnit), Compressor.GetDecimalPrecision(enumCompressor.InitialPressure), Nothing)
                'DischargePressure
                tbBaseDischargePressure.Text = FormatNumber(mobjBaseEquip.DischargePressure.Value(objDischargePressureUnit), Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargePressure), Nothing)
                'MotorSize
                tbBaseMotorSize.Text = FormatNumber(mobjBaseEquip.MotorSize.Value(objMotorSizeUnit), Compressor.GetDecimalPrecision(enumCompressor.MotorSize), Nothing)
                'MotorEfficiency
                tbBaseMotorEfficiency.Text = FormatNumber(mobjBaseEquip.MotorEfficiency, Compressor.GetDecimalPrecision(enumCompressor.MotorEfficiency), Nothing)
                'PercentageTimeStop
                tbBasePercentageTimeStop.Text = FormatNumber(mobjBaseEquip.PercentageTimeStop, Compressor.GetDecimalPrecision(enumCompressor.PercentageTimeStop), Nothing)
                'AverageLoad
                tbBaseAverageLoad.Text = FormatNumber(mobjBaseEquip.AverageLoad, Compressor.GetDecimalPrecision(enumCompressor.AverageLoad), Nothing)
                'FullLoadPolytropicEfficiency
                tbBasePolytropicEfficiency.Text = FormatNumber(mobjBaseEquip.PolytropicEfficiency, Compressor.GetDecimalPrecision(enumCompressor.FullLoadPolytropicEfficiency), Nothing)
                'AmbiantAirTemperature
                tbBaseAmbiantAirTemperature.Text = FormatNumber(mobjBaseEquip.AmbientAirTemperature.Value(objAmbiantAirTemperatureUnit), Compressor.GetDecimalPrecision(enumCompressor.AmbiantAirGasTemperature), Nothing)
                'PressureDropInIntercooler
                tbBasePressureDropInIntercooler.Text = FormatNumber(mobjBaseEquip.PressureDropInIntercooler.Value(objPressureDroppInIntercoolerUnit), Compressor.GetDecimalPrecision(enumCompressor.PressureDropInIntercooler), Nothing)
                'TemperatureAfterIntercoolers
                tbBaseTemperatureAfterIntercoolers.Text = FormatNumber(mobjBaseEquip.TemperatureAfterIntercoolers.Value(objTemperatureAfterIntercoolersUnit), Compressor.GetDecimalPrecision(enumCompressor.TemperatureAfterIntercoolers), Nothing)
                'TemperatureAfterAftercooler
                tbBaseTemperatureAfterAftercooler.Text = FormatNumber(mobjBaseEquip.TemperatureAfterAftercooler.Value(objTemperatureAfterAftercoolerUnit), Compressor.GetDecimalPrecision(enumCompressor.TemperatureAfterAftercooler), Nothing)
                'MechanicalLosses
                tbBaseMechanicalLosses.Text = FormatNumber(mobjBaseEquip.MechanicalLosses, Compressor.GetDecimalPrecision(enumCompressor.MechanicalLosses), Nothing)
                'CompressorDischargeTemperature
                tbBaseCompressorDischargeTemperature.Text = FormatNumber(mobjBaseEquip.CompressorDischargeTemperature.Value(objCompressorDischargeTemperatureUnit), Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargeTemperature), Nothing)
                'OilReturnTemperature
                tbBaseOilReturnTemperature.Text = FormatNumber(mobjBaseEquip.OilReturnTemperature.Value(objOilReturnTemperatureUnit), Compressor.GetDecimalPrecision(enumCompressor.OilReturnTemperature), Nothing)
                'BlowoffLoadPercentage
                tbBaseBlowoffLoadPercentage.Text = FormatNumber(mobjBaseEquip.BlowoffLoadPercentage, Compressor.GetDecimalPrecision(enumCompressor.BlowoffLoadPercentage), Nothing)
                'CompressibilityFactor
                tbBaseCompressibilityFactor.Text = FormatNumber(mobjBaseEquip.CompressibilityFactor, Compressor.GetDecimalPrecision(enumCompressor.CompressibilityFactor), Nothing)
                'AverageAirLeakPerc
                tbBaseAverageAirLeakPerc.Text = FormatNumber(mobjBaseEquip.AverageAirLeak, Compressor.GetDecimalPrecision(enumCompressor.AverageAirGasLeakPerc), Nothing)
                'PressureDropInletFilter
                tbBasePressureDropInletFilter.Text = FormatNumber(mobjBaseEquip.PressureDropInletFilter.Value(objPressureDropInInletFilterUnit), Compressor.GetDecimalPrecision(enumCompressor.PressureDropInletFilter), Nothing)
                'OperatingHours
                tbBaseOperatingHours.Text = FormatNumber(mobjBaseEquip.OperatingHours, Compressor.GetDecimalPrecision(enumCompressor.OperatingHours), Nothing)
                'NbOfStage
                cboBaseNbStages.Value = mobjBaseEquip.NbOfStage
                'CompressorType
                cboBaseCompressorType.SelectedItem = Parser.CompressorTypeToString(mobjBaseEquip.Type_Compressor)
                'RefreshModulationStrategy
                RefreshBaseModulationStrategy()
                ' The modulation strategy is selected only after RefreshBaseModulationStrategy has
                ' run. The selection therefore applies to whatever item list that call leaves in
                ' the combobox. The item comes from Parser.ModulationStrategyToString, so it must
                ' match the text form of an entry in that list.
                cboBaseModulationStrategy.SelectedItem = Parser.ModulationStrategyToString(mobjBaseEquip.ModulationStrategy)
                'Calculation Method
                cboBaseCalculationMethod.SelectedItem = Parser.CalculationMethodToString(mobjBaseEquip.CalculationMethod)
                'CapacityUnit
                UpdateCompressorCapacity(False)

                'Set Gas type choice
                If mobjBaseEquip.GasType = Parser.EnumGasType.Air Then
                    ' Only the gas type Air selects the air option; every other gas type value
                    ' falls to the other-gas button. Only one button of the pair is set true here.
                    ' If both buttons share a container, WinForms clears the other one
                    ' automatically.
                    rbBaseAir.Checked = True
                Else
                    ' Any gas type other than Air lands here, including types the form has no
                    ' specific button for.
                    rbBaseOtherGas.Checked = True
                End If
            End If

            'Results
            tbBaseAverageAirIntake.Text = FormatNumber(mobjBaseEquip.CompressorResults.AverageAirIntake.Value(CType(objAverageAirIntakeUnit, GalviNor.Units.AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.AverageAirGasIntake), Nothing)
            ' The result fields sit outside the edit-in-progress check. Calculated values are
            ' therefore redrawn even while a base input is being edited. The base case reads the
            ' _Base variant of the leak result; the proposed block reads the _Proposed variant.
            tbBaseAverageAirLeakACFM.Text = FormatNumber(mobjBaseEquip.CompressorResults.AverageAirLeakACFM_Base.Value(CType(objAverageAirLeakACFMUnit, GalviNor.Units.AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.AverageAirGasLeakACFM), Nothing)
            ' Adiabatic efficiency is written without unit conversion, only rounded to its
            ' configured precision.
            tbBaseAdiabaticEfficiency.Text = FormatNumber(mobjBaseEquip.CompressorResults.AdiabaticEfficiency, Compressor.GetDecimalPrecision(enumCompressor.AdiabaticEfficiency), Nothing)
        End If
        ' The base display flag is cleared whether or not base equipment existed. The flag
        ' therefore stays true only for the duration of the base block above.
        mboolIsDisplayingInBase = False


        '****************************
        '****** PROPOSED CASE ******
        '****************************
        mboolIsDisplayingInProposed = True
        ' The proposed block mirrors the base one. In addition, it shows the based-on-base-case
        ' checkbox and the usage and leak reduction fields, and it fills a second average-load box
        ' from the results.
        If Not mobjProposedEquip Is Nothing Then
            'Check if something is changing from a control
            If Not mboolSomethingChangingInProposed Then
                'Set Form title
                Me.Text = String.Concat(ResourcesUtil.GetString(STR_COMPRESSOR, CType(0, LanguageSelection)), " (", mobjProposedEquip.Name, ")")
                ' Running after the base block, this replaces the titles set there whenever the
                ' proposed input section runs.
                UcEquipmentBar1.Title = String.Concat(ResourcesUtil.GetString(STR_COMPRESSOR, CType(0, LanguageSelection)), " - ", mobjProposedEquip.Name)

                'MolecularWeight
                tbProposedMolecularWeight.Text = FormatNumber(mobjProposedEquip.MolarMass.Value(objMolWeightUnit), Compressor.GetDecimalPrecision(enumCompressor.MolecularWeight), Nothing)
                'SpecificHeatRatio
                tbProposedSpecificHeatRatio.Text = FormatNumber(mobjProposedEquip.SpecificHeatRatio, Compressor.GetDecimalPrecision(enumCompressor.SpecificHeatRatio), Nothing)
                'InitialPressure
                tbProposedInitialPressure.Text = FormatNumber(mobjProposedEquip.InitialPressure.Value(objInitialPressureUnit), Compressor.GetDecimalPrecision(enumCompressor.InitialPressure), Nothing)
                'DischargePressure
                tbProposedDischargePressure.Text = FormatNumber(mobjProposedEquip.DischargePressure.Value(objDischargePressureUnit), Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargePressure), Nothing)
                'MotorSize
                tbProposedMotorSize.Text = FormatNumber(mobjProposedEquip.MotorSize.Value(objMotorSizeUnit), Compressor.GetDecimalPrecision(enumCompressor.MotorSize), Nothing)
                'MotorEfficiency
                tbProposedMotorEfficiency.Text = FormatNumber(mobjProposedEquip.MotorEfficiency, Compressor.GetDecimalPrecision(enumCompressor.MotorEfficiency), Nothing)
                'PercentageTimeStop
                tbProposedPercentageTimeStop.Text = FormatNumber(mobjProposedEquip.PercentageTimeStop, Compressor.GetDecimalPrecision(enumCompressor.PercentageTimeStop), Nothing)
                'AverageLoad
                tbProposedAverageLoad.Text = FormatNumber(mobjProposedEquip.AverageLoad, Compressor.GetDecimalPrecision(enumCompressor.AverageLoad), Nothing)
                'FullLoadPolytropicEfficiency
                tbProposedPolytropicEfficiency.Text = FormatNumber(mobjProposedEquip.PolytropicEfficiency, Compressor.GetDecimalPrecision(enumCompressor.FullLoadPolytropicEfficiency), Nothing)
                'AmbiantAirTemperature
                tbProposedAmbiantAirTemperature.Text = FormatNumber(mobjProposedEquip.AmbientAirTemperature.Value(objAmbiantAirTemperatureUnit), Compressor.GetDecimalPrecision(enumCompressor.AmbiantAirGasTemperature), Nothing)
                'PressureDropInIntercooler
                tbProposedPressureDropInIntercooler.Text = FormatNumber(mobjProposedEquip.PressureDropInIntercooler.Value(objPressureDroppInIntercoolerUnit), Compressor.GetDecimalPrecision(enumCompressor.PressureDropInIntercooler), Nothing)
                'TemperatureAfterIntercoolers
                tbProposedTemperatureAfterIntercoolers.Text = FormatNumber(mobjProposedEquip.TemperatureAfterIntercoolers.Value(objTemperatureAfterIntercoolersUnit), Compressor.GetDecimalPrecision(enumCompressor.TemperatureAfterIntercoolers), Nothing)
                'TemperatureAfterAftercooler
                tbProposedTemperatureAfterAftercooler.Text = FormatNumber(mobjProposedEquip.TemperatureAfterAftercooler.Value(objTemperatureAfterAftercoolerUnit), Compressor.GetDecimalPrecision(enumCompressor.TemperatureAfterAftercooler), Nothing)
                'MechanicalLosses
                tbProposedMechanicalLosses.Text = FormatNumber(mobjProposedEquip.MechanicalLosses, Compressor.GetDecimalPrecision(enumCompressor.MechanicalLosses), Nothing)
                'CompressorDischargeTemperature
                tbProposedCompressorDischargeTemperature.Text = FormatNumber(mobjProposedEquip.CompressorDischargeTemperature.Value(objCompressorDischargeTemperatureUnit), Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargeTemperature), Nothing)
                'OilReturnTemperature
                tbProposedOilReturnTemperature.Text = FormatNumber(mobjProposedEquip.OilReturnTemperature.Value(objOilReturnTemperatureUnit), Compressor.GetDecimalPrecision(enumCompressor.OilReturnTemperature), Nothing)
                'BlowoffLoadPercentage
                tbProposedBlowoffLoadPercentage.Text = FormatNumber(mobjProposedEquip.BlowoffLoadPercentage, Compressor.GetDecimalPrecision(enumCompressor.BlowoffLoadPercentage), Nothing)
                'CompressibilityFactor
                tbProposedCompressibilityFactor.Text = FormatNumber(mobjProposedEquip.CompressibilityFactor, Compressor.GetDecimalPrecision(enumCompressor.CompressibilityFactor), Nothing)
                'IsCalculBasedOnBaseCase
                cbProposedBasedOnBaseCase.Checked = mobjProposedEquip.IsCalculBasedOnBaseCase
                'AverageAirLeakPerc
                tbProposedAverageAirLeakPerc.Text = FormatNumber(mobjProposedEquip.AverageAirLeak, Compressor.GetDecimalPrecision(enumCompressor.AverageAirGasLeakPerc), Nothing)
                'UnregulatedGasUsage
                tbProposedUnregulatedGasUsage.Text = FormatNumber(mobjProposedEquip.UnregulatedAirUsage, Compressor.GetDecimalPrecision(enumCompressor.UnregulatedGasUsage), Nothing)
                'RegulatedGasUsageReduction
                tbProposedRegulatedGasUsageReduction.Text = FormatNumber(mobjProposedEquip.AirUsageReduction, Compressor.GetDecimalPrecision(enumCompressor.RegulatedGasUsageReduction), Nothing)
                'UnregulatedGasUsageReduction
                tbProposedUnregulatedGasUsageReduction.Text = FormatNumber(mobjProposedEquip.UnregulatedAirGasUsageReduction, Compressor.GetDecimalPrecision(enumCompressor.UnregulatedGasUsageReduction), Nothing)
                'AirLeakReduction
                tbProposedAirLeakReduction.Text = FormatNumber(mobjProposedEquip.AirLeakReduction, Compressor.GetDecimalPrecision(enumCompressor.AirGasLeakReduction), Nothing)
                'PressureDropInletFilter
                tbProposedPressureDropInletFilter.Text = FormatNumber(mobjProposedEquip.PressureDropInletFilter.Value(objPressureDropInInletFilterUnit), Compressor.GetDecimalPrecision(enumCompressor.PressureDropInletFilter), Nothing)
                'OperatingHours
                tbProposedOperatingHours.Text = FormatNumber(mobjProposedEquip.OperatingHours, Compressor.GetDecimalPrecision(enumCompressor.OperatingHours), Nothing)
                'NbOfStage
                cboProposedNbStages.Value = mobjProposedEquip.NbOfStage
                'CompressorType
                cboProposedCompressorType.SelectedItem = Parser.CompressorTypeToString(mobjProposedEquip.Type_Compressor)
                'RefreshModulationStrategy
                RefreshProposedModulationStrategy()
                ' As in the base case, the strategy refresh must come first so the selected text
                ' is looked up in the proposed combobox's current list.
                cboProposedModulationStrategy.SelectedItem = Parser.ModulationStrategyToString(mobjProposedEquip.ModulationStrategy)
                'Calculation Method
                cboProposedCalculationMethod.SelectedItem = Parser.CalculationMethodToString(mobjProposedEquip.CalculationMethod)
                'CapacityUnit
                UpdateCompressorCapacity(True)

                'Set Gas type choice
                If mobjProposedEquip.GasType = Parser.EnumGasType.Air Then
                    ' Air selects the air button; any other gas type selects the other-gas button,
                    ' matching the base-case rule.
                    rbProposedAir.Checked = True
                Else
                    ' Every non-Air gas type maps to this button.
                    rbProposedOtherGas.Checked = True
                End If
            End If

            'Results
            tbProposedAverageAirIntake.Text = FormatNumber(mobjProposedEquip.CompressorResults.AverageAirIntake.Value(CType(objAverageAirIntakeUnit, GalviNor.Units.AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.AverageAirGasIntake), Nothing)
            ' This second load box shows the calculated Perc_Load3 value rather than the
            ' AverageLoad input. It borrows the AverageLoad precision, so both load boxes round to
            ' the same number of decimals.
            tbProposedAverageLoad2.Text = FormatNumber(mobjProposedEquip.CompressorResults.Perc_Load3, Compressor.GetDecimalPrecision(enumCompressor.AverageLoad), Nothing)
            ' The proposed leak result reads the _Proposed property. Swapping it with the _Base
            ' one would show the base figure in the proposed column.
            tbProposedAverageAirLeakACFM.Text = FormatNumber(mobjProposedEquip.CompressorResults.AverageAirLeakACFM_Proposed.Value(CType(objAverageAirLeakACFMUnit, GalviNor.Units.AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.AverageAirGasLeakACFM), Nothing)
            ' Like the base result, the proposed adiabatic efficiency is written with no unit
            ' conversion.
            tbProposedAdiabaticEfficiency.Text = FormatNumber(mobjProposedEquip.CompressorResults.AdiabaticEfficiency, Compressor.GetDecimalPrecision(enumCompressor.AdiabaticEfficiency), Nothing)
        End If
        ' Cleared unconditionally, like the base flag, so it is true only while the proposed block
        ' runs.
        mboolIsDisplayingInProposed = False

        ' Labels and help text are updated after both cases are written. They also run when
        ' neither case has equipment.
        UpdateFormLabels()

        ' Help information follows the labels, still before the stage and status refreshes below.
        UpdateHelpInfo()

        ' The copy combobox receives one flag per case telling whether that case currently has
        ' equipment. For example, with only base equipment loaded it receives True, False.
        UcEquipmentBar1.UpdateCopyCombobox(Not mobjBaseEquip Is Nothing, Not mobjProposedEquip Is Nothing)

        'Refresh Stage Info
        RefreshCompressorStage()
        'Updates Controls Status
        UpdateControlsStatus()
        'Refresh BackColor According to Selected Theme
        ColorTheme.RefreshControlBackColor(Me, mobjCompressionController.MainController.ColorTheme)
    End Sub


    ''' <summary>
    ''' Refresh the current form according to the Base case
    ''' </summary>
    Public Overrides Sub RefreshBaseEquipment()
        ' Layout is suspended for the whole refresh and resumed at the end, so the many control
        ' changes below are laid out once instead of once per control.
        Me.SuspendLayout()

        'Get EquipmentName of this form
        Dim strEquipName As String = Me.Name

        'Get Compressor results for this form
        If Not mobjBaseEquip Is Nothing Then
            ' The form's Name is the key both for this calculation and for the GetEquipment lookup
            ' below. The calculation runs only when an object was already cached, so on the call
            ' that first adds the equipment no results are calculated here.
            mobjBaseEquip.CompressorResults = mobjModelBase.Room.CalculateEquipment(Me.Name, BaseEquipmentType.COMPRESSORCOMPRESSEDAIR)
        End If

        'Get BaseEquipment from the model
        Dim objEquip As BaseEquipment = mobjModelBase.GetEquipment(strEquipName)

        'Check if there is a change on the compressor equipment in the model
        If mobjBaseEquip Is Nothing And Not objEquip Is Nothing Then
            '******* Case Add equipment *******
            'Set Controls from this form
            SetControlsEnableStatus(True, False)
        ElseIf Not mobjBaseEquip Is Nothing And objEquip Is Nothing Then
            '******* Case Remove equipment *******
            'Initialise controls Value of this form
            InitializeControls(False)
            'Set Controls from this form
            SetControlsEnableStatus(False, False)
        End If

        'Assign object
        If Not objEquip Is Nothing Then
            ' The cached Compressor is rebuilt from the model's equipment on every refresh rather
            ' than kept from the previous call. This makes RefreshForm read from what the model
            ' currently holds.
            mobjBaseEquip = New Compressor(objEquip)
        Else
            ' When the model no longer has equipment of this name, the cache is cleared and stage
            ' info is refreshed at once. RefreshForm later calls RefreshCompressorStage again.
            mobjBaseEquip = Nothing
            'Refresh Stage Info
            RefreshCompressorStage()
        End If

        'Refresh UI and Results
        If Not mobjBaseEquip Is Nothing Then
            'Validate equipments on this form
            Dim objInvalidItemstack As Stack(Of ValidationItem) = mobjModelBase.Room.ValidateEquipment(mobjBaseEquip.Name, ResourcesUtil.GetString(STR_BASE_SMALL, CType(0, LanguageSelection)), Nothing)
            'Assign invalid Fields to TextBox_InvalidField
            UpdateInvalidTextbox(objInvalidItemstack, False)
            'Write errormessage in the ErrorLogger
            dg.AddErrorLog(objInvalidItemstack)

            'Recheck Proposed object to remove invalid field in Base from Proposed
            If Not mobjProposedEquip Is Nothing Then
                ' A base change is pushed into the proposed case's invalid-field marks only when
                ' the proposed equipment is calculated from the base case. Otherwise the proposed
                ' marks are left as they were.
                If mobjProposedEquip.IsCalculBasedOnBaseCase Then
                    ' The proposed equipment is validated against the proposed model with the
                    ' proposed label. Its marks are applied with True, the same case flag the
                    ' proposed path uses, and the messages go to the same error log.
                    objInvalidItemstack = mobjModelProposed.Room.ValidateEquipment(mobjProposedEquip.Name, ResourcesUtil.GetString(STR_PROPOSED_SMALL, CType(0, LanguageSelection)), Nothing)
                    'Assign invalid Fields to TextBox_InvalidField to remove from Proposed controls
                    UpdateInvalidTextbox(objInvalidItemstack, True)
                    'Write errormessage in the ErrorLogger
                    dg.AddErrorLog(objInvalidItemstack)
                End If
            End If
        End If
        ' RefreshForm redraws both cases, not only the base one. RefreshResults follows it, and
        ' the control status is updated once more after both.
        RefreshForm()
        ' RefreshResults runs after RefreshForm. It therefore sees the rebuilt cached object and
        ' the values just written to the controls.
        RefreshResults()

        'Update Control Status
        UpdateControlsStatus()

        ' Matches the SuspendLayout at the top, releasing the layout pass for all control changes
        ' made during this refresh.
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Refresh the current form according to the proposed case
    ''' </summary>
    Public Overrides Sub RefreshProposedEquipment()
        ' Same suspend and resume pairing as the base refresh, closed at the end of this method.
        Me.SuspendLayout()

        'Get EquipmentName of this form
        Dim strEquipName As String = Me.Name

        'Get Compressor results for this form
        If Not mobjProposedEquip Is Nothing Then
            ' Results for the proposed case come from the proposed model's room, with the form
            ' Name as key. As in the base path, this happens only when a proposed object is
            ' already cached.
            mobjProposedEquip.CompressorResults = mobjModelProposed.Room.CalculateEquipment(Me.Name, BaseEquipmentType.COMPRESSORCOMPRESSEDAIR)
        End If

        'Get BaseEquipment from the model
        Dim objEquip As BaseEquipment = mobjModelProposed.GetEquipment(strEquipName)

        'Check if there is a change on the compressor equipment in the model
        If mobjProposedEquip Is Nothing And Not objEquip Is Nothing Then
            '******* Case Add equipment *******
            'Set Controls from this form
            SetControlsEnableStatus(True, True)
        ElseIf Not mobjProposedEquip Is Nothing And objEquip Is Nothing Then
            '******* Case Remove equipment *******
            'Initialize controls Value of this form
            InitializeControls(True)
            'Set Controls from this form
            SetControlsEnableStatus(False, True)
        End If

        'Assign object
        If Not objEquip Is Nothing Then
            ' The proposed cache is rebuilt from the proposed model each time. Add and remove
            ' transitions are detected above by comparing the old cache against this lookup.
            mobjProposedEquip = New Compressor(objEquip)
        Else
            ' Removal clears the proposed cache and refreshes stage info right away. Its controls
            ' were already reset and disabled with the True case argument.
            mobjProposedEquip = Nothing
            'Refresh Stage Info
            RefreshCompressorStage()
        End If

        'Refresh UI and Results
        If Not mobjProposedEquip Is Nothing Then
            'Validate equipments on this form
            Dim objInvalidItemstack As Stack(Of ValidationItem) = mobjModelProposed.Room.ValidateEquipment(mobjProposedEquip.Name, ResourcesUtil.GetString(STR_PROPOSED_SMALL, CType(0, LanguageSelection)), Nothing)
            'Assign invalid Fields to TextBox_InvalidField
            UpdateInvalidTextbox(objInvalidItemstack, True)
            'Write errormessage in the ErrorLogger
            dg.AddErrorLog(objInvalidItemstack)
        End If

        ' Unlike the base refresh, this path does not revalidate the other case. Only the proposed
        ' invalid marks change before both cases are redrawn.
        RefreshForm()
        ' Results are refreshed after the form so they use the freshly rebuilt proposed object.
        RefreshResults()

        'Update Control Status
        UpdateControlsStatus()

        ' Resumes the layout suspended at the start of the proposed refresh.
        Me.ResumeLayout()
    End Sub

End Class
End Namespace
