' Refreshes a compressor diagram form from the base and proposed equipment models.
' RefreshProposedEquipment recalculates the proposed compressor and rebuilds the local Compressor
' wrapper from the proposed model. It turns controls on or off when that equipment appears or
' disappears, and logs its validation results. It then hands off to RefreshForm, RefreshResults
' and UpdateControlsStatus. RefreshForm picks a unit for each field and chooses one of two diagram
' layouts by compressor type. It then fills one shared set of tbBase* textboxes from either
' mobjBaseEquip or mobjProposedEquip, depending on showBase, while mboolIsDisplayingInBase is held
' True.
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.Framework.Helpers
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.Compression
Imports DynamicDataDisplay.Charts
Imports System.Windows.Controls
Imports GalviNor.Integration.Framework.BaseFramework.Events

Partial Public Class frmDiagramViewerComp
    Inherits System.Windows.Forms.Form
    Implements BaseFramework.View.IForm, BaseFramework.View.IMultiLangualForm


#Region " Refresh function "

#Region " Main form "
    ''' <summary>
    ''' Rebuilds the proposed-side state and then refreshes the whole form. Layout is suspended for
    ''' the duration, so the many control updates below are laid out once when ResumeLayout runs.
    ''' </summary>
    Public Sub RefreshProposedEquipment()
        Me.SuspendLayout()
        Dim compName As String = Me.Name

        ' Recalculation runs only when a proposed wrapper already exists from an earlier refresh.
        ' The form's Name is the key the room uses to find the compressor.
        If mobjProposedEquip IsNot Nothing Then
            mobjProposedEquip.CompressorResults = mobjModelProposed.Room.CalculateEquipment(Me.Name, BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR)
        End If
        ' The form's name is also the lookup key in the proposed model. Nothing here means the
        ' proposed case has no compressor under this name.
        Dim proposedModelEquip = mobjModelProposed.GetEquipment(compName)

        ' Only handles transitions. The model has the equipment but no wrapper exists yet, so
        ' controls are enabled. A wrapper exists but the model no longer has the equipment, so
        ' controls are reset and disabled. When both exist or neither exists, enablement is left
        ' as it was.
        If mobjProposedEquip Is Nothing And Not proposedModelEquip Is Nothing Then
            SetControlsEnableStatus(True)
        ElseIf mobjProposedEquip IsNot Nothing And proposedModelEquip Is Nothing Then
            InitializeControls()
            SetControlsEnableStatus(False)
        End If
        ' The wrapper is built anew from the model on every refresh, so values changed in the
        ' model show up here. When the equipment is gone, the wrapper is cleared and the stage
        ' display is refreshed right away.
        If proposedModelEquip IsNot Nothing Then
            mobjProposedEquip = New Compression.Compressor(proposedModelEquip)
        Else
            mobjProposedEquip = Nothing
            RefreshCompressorStage()
        End If

        ' Validation runs only when a proposed compressor exists. The localized proposed label is
        ' passed with the equipment name.
        If mobjProposedEquip IsNot Nothing Then
            Dim eqValidator As Stack(Of BaseFramework.ValidationItem)
            eqValidator = mobjModelProposed.Room.ValidateEquipment(mobjProposedEquip.Name, ResourcesUtil.GetString(STR_PROPOSED_SMALL))
            ' The textboxes are shared between the base and proposed views, so invalid values are
            ' marked only while the proposed view is shown. Otherwise proposed errors would colour
            ' fields that currently hold base values.
            If Not showBase Then UpdateInvalidTextbox(eqValidator, True)
            ' The validation items go to the controller's error log whichever view is shown.
            mobjCompressionController.AddErrorLog(eqValidator)
        End If

        ' Order matters here. Field values are written first, then results, then control states,
        ' so the status update sees the freshly filled form.
        RefreshForm()
        RefreshResults()
        UpdateControlsStatus()
        Me.ResumeLayout()

        ' The nested compressor form is resumed here, after this form's own layout has resumed.
        mobjFormCompressor.ResumeLayout()
    End Sub

#End Region
#Region "Form Compressor"

    ''' <summary>
    ''' Rewrites every unit selection, label, title and field value from whichever equipment the
    ''' current view shows. It is also the form's refresh entry point through the IMultiLangualForm
    ''' interface.
    ''' </summary>
    Public Sub RefreshForm() Implements BaseFramework.View.IMultiLangualForm.RefreshForm
        '' Units Combo boxes
        Dim massUnit As Units.AUnit = mobjCompressionController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.MolecularWeight)
        ' Each unit comes from the controller's UnitManager for the compressed-air compressor type
        ' and one field. The same unit object selects the combo item and converts the stored
        ' value. For example, if the initial-pressure unit is kPa, InitialPressure.Value(inupUnit)
        ' returns the number in kPa, matching the combo.
        Dim mflowUnit As Units.AUnit = mobjCompressionController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.MassFlowRate)
        Dim motorsizeUnit As Units.AUnit = mobjCompressionController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.MotorSize)
        Dim inupUnit As Units.AUnit = mobjCompressionController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.InitialPressure)
        Dim outupUnit As Units.AUnit = mobjCompressionController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.CompressorDischargePressure)
        Dim tempUnit As Units.AUnit = mobjCompressionController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.AmbiantAirGasTemperature)
        Dim tempoutUnit As Units.AUnit = mobjCompressionController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.CompressorDischargeTemperature)
        Dim pressDropUnit As Units.AUnit = mobjCompressionController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.PressureDropInIntercooler)
        Dim pressUnit As Units.AUnit = mobjCompressionController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.PressureDropInletFilter)
        Dim oilReturnTempUnit As Units.AUnit = mobjCompressionController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.OilReturnTemperature)
        Dim afterIntercoolerTempUnit As Units.AUnit = mobjCompressionController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.TemperatureAfterIntercoolers)
        Dim afterAftercoolerTempUnit As Units.AUnit = mobjCompressionController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.TemperatureAfterAftercooler)

        ' Each unit user control's combo is set to the unit object itself. A selection shows only
        ' if that object is among the combo's items.
        UcCoolMolarWeight.ComboBox1.SelectedItem = massUnit
        UcCoolCompressorCapacity.ComboBox1.SelectedItem = mflowUnit
        UcCoolMotorSize.ComboBox1.SelectedItem = motorsizeUnit
        UcCoolInitialPressure.ComboBox1.SelectedItem = inupUnit
        UcCoolDischargePressure.ComboBox1.SelectedItem = outupUnit
        UcCoolAmbientAirTemperature.ComboBox1.SelectedItem = tempUnit
        UcCoolCompressorDischargeTemperature.ComboBox1.SelectedItem = tempoutUnit
        UcCoolPressureDropInIntercooler.ComboBox1.SelectedItem = pressDropUnit
        UcCoolPressureDropInletFilter.ComboBox1.SelectedItem = pressUnit
        UcCoolOilReturnTemperature.ComboBox1.SelectedItem = oilReturnTempUnit
        UcCoolTemperatureAfterIntercoolers.ComboBox1.SelectedItem = afterIntercoolerTempUnit
        UcCoolTemperatureAfterAftercooler.ComboBox1.SelectedItem = afterAftercoolerTempUnit

        ' Label1 shows the form's name. Labels 2 and 3 are fixed text, and Label4 comes from the
        ' language resources.
        Label1.Text = Me.Name
        Label2.Text = "Aftercooler"
        Label3.Text = "Intercooler(s)"
        Label4.Text = ResourcesUtil.GetString(STR_COOLING_TOWER)
        '' UPDATE FORM LOOK
        If showBase Then
            ' The diagram depends on compressor type. ScrewOilInjected uses the image held by
            ' MenuStrip1.Items(1) and the first set of label positions. Any other type, or no base
            ' equipment at all, uses Items(0) and the second set. The label coordinates are pixel
            ' positions paired with each background image.
            If Not mobjBaseEquip Is Nothing AndAlso mobjBaseEquip.Type_Compressor = Parser.CompressorType.ScrewOilInjected Then
                BackgroundImage = MenuStrip1.Items(1).BackgroundImage
                Label1.Location = New Point(414, 482)
                Label2.Location = New Point(704, 299)
                Label3.Location = New Point(547, 480)
                Label4.Location = New Point(496, 97)
            Else
                BackgroundImage = MenuStrip1.Items(0).BackgroundImage
                Label1.Location = New Point(536, 562)
                Label2.Location = New Point(697, 355)
                Label3.Location = New Point(544, 445)
                Label4.Location = New Point(516, 92)
            End If
        Else
            ' This is the same layout choice made from the proposed equipment. It falls back to
            ' the Items(0) layout when there is no proposed compressor.
            If Not mobjProposedEquip Is Nothing AndAlso mobjProposedEquip.Type_Compressor = Parser.CompressorType.ScrewOilInjected Then
                BackgroundImage = MenuStrip1.Items(1).BackgroundImage
                Label1.Location = New Point(414, 482)
                Label2.Location = New Point(704, 299)
                Label3.Location = New Point(547, 480)
                Label4.Location = New Point(496, 97)
            Else
                BackgroundImage = MenuStrip1.Items(0).BackgroundImage
                Label1.Location = New Point(536, 562)
                Label2.Location = New Point(697, 355)
                Label3.Location = New Point(544, 445)
                Label4.Location = New Point(516, 92)
            End If
        End If

        ' Held True only while the fields below are written programmatically. It is set back to
        ' False once both branches have run.
        mboolIsDisplayingInBase = True
        '' Textbox
        If showBase And Not mobjBaseEquip Is Nothing Then

            ' The window caption and the equipment bar title both read as the localized word for
            ' compressor, a dash, then the equipment name.
            Me.Text = ResourcesUtil.GetString(STR_COMPRESSOR) & " - " + mobjBaseEquip.Name
            UcEquipmentBar1.Title = ResourcesUtil.GetString(STR_COMPRESSOR) & " - " + mobjBaseEquip.Name
            ' The reduction panel is hidden in the base view and shown in the proposed view.
            UcCollapsiblePanelReduction.Visible = False

            ' Each field with a unit is converted to the selected unit and then formatted with the
            ' decimal count that GetDecimalPrecision gives for that field. Dimensionless values,
            ' such as ratios, efficiencies and percentages, are formatted without conversion.
            tbBaseMolecularWeight.Text = FormatNumber(mobjBaseEquip.MolarMass.Value(massUnit), Compression.Compressor.GetDecimalPrecision(enumCompressor.MolecularWeight))
            tbBaseSpecificHeatRatio.Text = FormatNumber(mobjBaseEquip.SpecificHeatRatio, Compression.Compressor.GetDecimalPrecision(enumCompressor.SpecificHeatRatio))
            tbBaseInitialPressure.Text = FormatNumber(mobjBaseEquip.InitialPressure.Value(inupUnit), Compression.Compressor.GetDecimalPrecision(enumCompressor.InitialPressure))
            tbBaseDischargePressure.Text = FormatNumber(mobjBaseEquip.DischargePressure.Value(outupUnit), Compression.Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargePressure))
            tbBaseMotorSize.Text = FormatNumber(mobjBaseEquip.MotorSize.Value(motorsizeUnit), Compression.Compressor.GetDecimalPrecision(enumCompressor.MotorSize))
            tbBaseMotorEfficiency.Text = FormatNumber(mobjBaseEquip.MotorEfficiency, Compression.Compressor.GetDecimalPrecision(enumCompressor.MotorEfficiency))
            tbBasePercentageTimeStop.Text = FormatNumber(mobjBaseEquip.PercentageTimeStop, Compression.Compressor.GetDecimalPrecision(enumCompressor.PercentageTimeStop))
            tbBaseAverageLoad.Text = FormatNumber(mobjBaseEquip.AverageLoad, Compression.Compressor.GetDecimalPrecision(enumCompressor.AverageLoad))
            tbBasePolytropicEfficiency.Text = FormatNumber(mobjBaseEquip.PolytropicEfficiency, Compression.Compressor.GetDecimalPrecision(enumCompressor.FullLoadPolytropicEfficiency))
            tbBaseAmbiantAirTemperature.Text = FormatNumber(mobjBaseEquip.AmbientAirTemperature.Value(tempUnit), Compression.Compressor.GetDecimalPrecision(enumCompressor.AmbiantAirGasTemperature))
            tbBasePressureDropInIntercooler.Text = FormatNumber(mobjBaseEquip.PressureDropInIntercooler.Value(pressDropUnit), Compression.Compressor.GetDecimalPrecision(enumCompressor.PressureDropInIntercooler))
            tbBaseTemperatureAfterIntercoolers.Text = FormatNumber(mobjBaseEquip.TemperatureAfterIntercoolers.Value(afterIntercoolerTempUnit), Compression.Compressor.GetDecimalPrecision(enumCompressor.TemperatureAfterIntercoolers))
            tbBaseTemperatureAfterAftercooler.Text = FormatNumber(mobjBaseEquip.TemperatureAfterAftercooler.Value(afterAftercoolerTempUnit), Compression.Compressor.GetDecimalPrecision(enumCompressor.TemperatureAfterAftercooler))
            tbBaseMechanicalLosses.Text = FormatNumber(mobjBaseEquip.MechanicalLosses, Compression.Compressor.GetDecimalPrecision(enumCompressor.MechanicalLosses))
            tbBaseCompressorDischargeTemperature.Text = FormatNumber(mobjBaseEquip.CompressorDischargeTemperature.Value(tempoutUnit), Compression.Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargeTemperature))
            tbBaseOilReturnTemperature.Text = FormatNumber(mobjBaseEquip.OilReturnTemperature.Value(oilReturnTempUnit), Compression.Compressor.GetDecimalPrecision(enumCompressor.OilReturnTemperature))
            tbBaseCompressibilityFactor.Text = FormatNumber(mobjBaseEquip.CompressibilityFactor, Compression.Compressor.GetDecimalPrecision(enumCompressor.CompressibilityFactor))
            tbBaseAverageAirLeakPerc.Text = FormatNumber(mobjBaseEquip.AverageAirLeak, Compression.Compressor.GetDecimalPrecision(enumCompressor.AverageAirGasLeakPerc))
            tbBasePressureDropInletFilter.Text = FormatNumber(mobjBaseEquip.PressureDropInletFilter.Value(pressUnit), Compression.Compressor.GetDecimalPrecision(enumCompressor.PressureDropInletFilter))
            tbBaseOperatingHours.Text = FormatNumber(mobjBaseEquip.OperatingHours, Compression.Compressor.GetDecimalPrecision(enumCompressor.OperatingHours))
            ' The stage count drives the numeric control directly, and the type, strategy and
            ' method combos are selected by their display strings.
            cboBaseNbStages.Value = mobjBaseEquip.NbOfStage
            cboBaseCompressorType.SelectedItem = CompressorTypeToString(mobjBaseEquip.Type_Compressor)
            ' The modulation list is refreshed after the compressor type is selected and before a
            ' strategy is selected. The strategy selection therefore applies to the list as it
            ' stands after that refresh.
            RefreshBaseModulationStrategy()
            cboBaseModulationStrategy.SelectedItem = ModulationStrategyToString(mobjBaseEquip.ModulationStrategy)
            cboBaseCalculationMethod.SelectedItem = CalculationMethodToString(mobjBaseEquip.CalculationMethod)
            ' The capacity field is filled separately. False is passed here, in the base branch,
            ' and True in the proposed branch.
            UpdateCompressorCapacity(False)
            ' Any gas type other than Air checks the other-gas option.
            If mobjBaseEquip.GasType = EnumGasType.Air Then
                rbBaseAir.Checked = True
            Else
                rbBaseOtherGas.Checked = True
            End If
        End If

        ' Nothing is written when the selected view has no equipment. In that case neither branch
        ' runs and the textboxes keep whatever they showed before.
        If Not showBase And Not mobjProposedEquip Is Nothing Then

            Me.Text = ResourcesUtil.GetString(STR_COMPRESSOR) & " - " + mobjProposedEquip.Name
            UcEquipmentBar1.Title = ResourcesUtil.GetString(STR_COMPRESSOR) & " - " + mobjProposedEquip.Name
            UcCollapsiblePanelReduction.Visible = True

            ' These reduction fields exist only for the proposed case, so they are written only in
            ' this branch.
            tbProposedUnregulatedGasUsage.Text = FormatNumber(mobjProposedEquip.UnregulatedAirUsage, Compression.Compressor.GetDecimalPrecision(enumCompressor.UnregulatedGasUsage))
            tbProposedUnregulatedGasUsageReduction.Text = FormatNumber(mobjProposedEquip.UnregulatedAirGasUsageReduction, Compression.Compressor.GetDecimalPrecision(enumCompressor.UnregulatedGasUsageReduction))
            tbProposedRegulatedGasUsageReduction.Text = FormatNumber(mobjProposedEquip.AirUsageReduction, Compression.Compressor.GetDecimalPrecision(enumCompressor.RegulatedGasUsageReduction))
            tbProposedAirLeakReduction.Text = FormatNumber(mobjProposedEquip.AirLeakReduction, Compression.Compressor.GetDecimalPrecision(enumCompressor.AirGasLeakReduction))

            ' Shows whether the proposed calculation is based on the base case.
            cbProposedBasedOnBaseCase.Checked = mobjProposedEquip.IsCalculBasedOnBaseCase

            ' The proposed values go into the same tbBase* controls the base branch uses. Both
            ' views share one set of input fields.
            tbBaseMolecularWeight.Text = FormatNumber(mobjProposedEquip.MolarMass.Value(massUnit), Compression.Compressor.GetDecimalPrecision(enumCompressor.MolecularWeight))
            tbBaseSpecificHeatRatio.Text = FormatNumber(mobjProposedEquip.SpecificHeatRatio, Compression.Compressor.GetDecimalPrecision(enumCompressor.SpecificHeatRatio))
            tbBaseInitialPressure.Text = FormatNumber(mobjProposedEquip.InitialPressure.Value(inupUnit), Compression.Compressor.GetDecimalPrecision(enumCompressor.InitialPressure))
            tbBaseDischargePressure.Text = FormatNumber(mobjProposedEquip.DischargePressure.Value(outupUnit), Compression.Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargePressure))
            tbBaseMotorSize.Text = FormatNumber(mobjProposedEquip.MotorSize.Value(motorsizeUnit), Compression.Compressor.GetDecimalPrecision(enumCompressor.MotorSize))
            tbBaseMotorEfficiency.Text = FormatNumber(mobjProposedEquip.MotorEfficiency, Compression.Compressor.GetDecimalPrecision(enumCompressor.MotorEfficiency))
            tbBasePercentageTimeStop.Text = FormatNumber(mobjProposedEquip.PercentageTimeStop, Compression.Compressor.GetDecimalPrecision(enumCompressor.PercentageTimeStop))
            tbBaseAverageLoad.Text = FormatNumber(mobjProposedEquip.AverageLoad, Compression.Compressor.GetDecimalPrecision(enumCompressor.AverageLoad))
            tbBasePolytropicEfficiency.Text = FormatNumber(mobjProposedEquip.PolytropicEfficiency, Compression.Compressor.GetDecimalPrecision(enumCompressor.FullLoadPolytropicEfficiency))
            tbBaseAmbiantAirTemperature.Text = FormatNumber(mobjProposedEquip.AmbientAirTemperature.Value(tempUnit), Compression.Compressor.GetDecimalPrecision(enumCompressor.AmbiantAirGasTemperature))
            tbBasePressureDropInIntercooler.Text = FormatNumber(mobjProposedEquip.PressureDropInIntercooler.Value(pressDropUnit), Compression.Compressor.GetDecimalPrecision(enumCompressor.PressureDropInIntercooler))
            tbBaseTemperatureAfterIntercoolers.Text = FormatNumber(mobjProposedEquip.TemperatureAfterIntercoolers.Value(afterIntercoolerTempUnit), Compression.Compressor.GetDecimalPrecision(enumCompressor.TemperatureAfterIntercoolers))
            tbBaseTemperatureAfterAftercooler.Text = FormatNumber(mobjProposedEquip.TemperatureAfterAftercooler.Value(afterAftercoolerTempUnit), Compression.Compressor.GetDecimalPrecision(enumCompressor.TemperatureAfterAftercooler))
            tbBaseMechanicalLosses.Text = FormatNumber(mobjProposedEquip.MechanicalLosses, Compression.Compressor.GetDecimalPrecision(enumCompressor.MechanicalLosses))
            tbBaseCompressorDischargeTemperature.Text = FormatNumber(mobjProposedEquip.CompressorDischargeTemperature.Value(tempoutUnit), Compression.Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargeTemperature))
            tbBaseOilReturnTemperature.Text = FormatNumber(mobjProposedEquip.OilReturnTemperature.Value(oilReturnTempUnit), Compression.Compressor.GetDecimalPrecision(enumCompressor.OilReturnTemperature))
            tbBaseCompressibilityFactor.Text = FormatNumber(mobjProposedEquip.CompressibilityFactor, Compression.Compressor.GetDecimalPrecision(enumCompressor.CompressibilityFactor))
            tbBaseAverageAirLeakPerc.Text = FormatNumber(mobjProposedEquip.AverageAirLeak, Compression.Compressor.GetDecimalPrecision(enumCompressor.AverageAirGasLeakPerc))
            tbBasePressureDropInletFilter.Text = FormatNumber(mobjProposedEquip.PressureDropInletFilter.Value(pressUnit), Compression.Compressor.GetDecimalPrecision(enumCompressor.PressureDropInletFilter))
            tbBaseOperatingHours.Text = FormatNumber(mobjProposedEquip.OperatingHours, Compression.Compressor.GetDecimalPrecision(enumCompressor.OperatingHours))
            ' The selection order for the stage, type, modulation strategy and calculation method
            ' matches the base branch, including refreshing the modulation list before choosing a
            ' strategy.
            cboBaseNbStages.Value = mobjProposedEquip.NbOfStage
            cboBaseCompressorType.SelectedItem = CompressorTypeToString(mobjProposedEquip.Type_Compressor)
            RefreshBaseModulationStrategy()
            cboBaseModulationStrategy.SelectedItem = ModulationStrategyToString(mobjProposedEquip.ModulationStrategy)
            cboBaseCalculationMethod.SelectedItem = CalculationMethodToString(mobjProposedEquip.CalculationMethod)
            ' True marks the proposed equipment, in contrast to False in the base branch.
            UpdateCompressorCapacity(True)
            If mobjProposedEquip.GasType = EnumGasType.Air Then
                rbBaseAir.Checked = True
            Else
                rbBaseOtherGas.Checked = True
            End If
        End If
        ' Programmatic filling is finished, so later writes to these fields are no longer inside
        ' the fill window.
        mboolIsDisplayingInBase = False
        UpdateFormLabels()
        UpdateHelpInfo()
        ' The copy combobox is told separately whether a base compressor and a proposed compressor
        ' exist.
        UcEquipmentBar1.UpdateCopyCombobox(mobjBaseEquip IsNot Nothing, mobjProposedEquip IsNot Nothing)
        ' The stage display is refreshed after the stage count has been written above.
        RefreshCompressorStage()
        UpdateControlsStatus()


        ' The colour theme is applied to the whole form after all fields and visibility changes
        ' are done.
        GalviNor.Util.Form.ColorTheme.RefreshControlBackColor(Me, mobjCompressionController.MainController.ColorTheme)
        ' The nested compressor form is refreshed last, after this form's fields, labels and theme
        ' are in place.
        mobjFormCompressor.RefreshForm()
    End Sub
#End Region

#End Region

End Class
