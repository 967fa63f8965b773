' Sets up context help for the compressor form's input panels and keeps temperature fields
' consistent when the user picks a new unit. The help routine points a HelpProvider at the
' application's help file. It then gives each input panel a topic keyword read from resources, and
' stores the same keyword in the Tag of that panel's help button. The three unit handlers follow
' one pattern. They return early while the form is displaying base or proposed data. Otherwise
' they record the chosen unit with the controller's unit manager, re-express the base and proposed
' equipment values in that unit, and hand the equipment back to the controller.
Imports GalviNor.Integration.Framework.frmDiagramViewerComp
Imports GalviNor.Integration.Framework.Resources
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.BaseFramework.ViewModel
Imports GalviNor.Units

Namespace Compression
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCompressor
    Inherits AEquipmentForm
    Implements ICompressionForm

    ''' <summary>
    ''' Each panel gets two settings, HelpNavigator.Topic and a keyword, so the keyword is taken as
    ''' a topic inside the help file named by HelpNamespace. The same resource string goes into the
    ''' matching button's Tag, so panel and button always carry the same topic text. Adding a new
    ''' input field therefore means adding all three lines with one resource key.
    ''' </summary>
    Public Overrides Sub UpdateHelpInfo()
        ' The help file path is assigned before any keyword, because Topic keywords only resolve
        ' against this namespace. The path comes from the main controller, so every panel below
        ' shares one help file.
        HelpProvider1.HelpNamespace = Me.mobjCompressionController.MainController.GetHelpFilePath
        HelpProvider1.SetHelpNavigator(Me.Panel22, System.Windows.Forms.HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.Panel22, ResourcesUtil.GetString(STR_HELP_PROPOSED_CASE_FOR_SAME_COMPRESSED_AIR_SYSTEM_WITH_DIFFERENT_OPERATING_CONDITIONS))
        Me.cmdHelpProposedBaseOnBaseCase.Tag = ResourcesUtil.GetString(STR_HELP_PROPOSED_CASE_FOR_SAME_COMPRESSED_AIR_SYSTEM_WITH_DIFFERENT_OPERATING_CONDITIONS)
        HelpProvider1.SetHelpNavigator(Me.Panel8, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.Panel8, ResourcesUtil.GetString(STR_HELP_COMPRESSOR_TYPE))
        Me.cmdHelpCompressorType.Tag = ResourcesUtil.GetString(STR_HELP_COMPRESSOR_TYPE)
        HelpProvider1.SetHelpNavigator(Me.Panel12, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.Panel12, ResourcesUtil.GetString(STR_HELP_NUMBER_OF_STAGES))
        Me.cmdHelpNumberOfStages.Tag = ResourcesUtil.GetString(STR_HELP_NUMBER_OF_STAGES)
        HelpProvider1.SetHelpNavigator(Me.Panel11, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.Panel11, ResourcesUtil.GetString(STR_HELP_GAS_TYPE))
        Me.cmdHelpGasType.Tag = ResourcesUtil.GetString(STR_HELP_GAS_TYPE)
        HelpProvider1.SetHelpNavigator(Me.Panel15, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.Panel15, ResourcesUtil.GetString(STR_HELP_MOLECULAR_WEIGHT))
        Me.cmdHelpMolecularWeight.Tag = ResourcesUtil.GetString(STR_HELP_MOLECULAR_WEIGHT)
        HelpProvider1.SetHelpNavigator(Me.Panel14, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.Panel14, ResourcesUtil.GetString(STR_HELP_SPECIFIC_HEAT_RATIO))
        Me.cmdHelpSpecificHeatRatio.Tag = ResourcesUtil.GetString(STR_HELP_SPECIFIC_HEAT_RATIO)
        HelpProvider1.SetHelpNavigator(Me.Panel28, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.Panel28, ResourcesUtil.GetString(STR_HELP_COMPRESSIBILITY_FACTOR))
        Me.cmdHelpCompressibilityFactor.Tag = ResourcesUtil.GetString(STR_HELP_COMPRESSIBILITY_FACTOR)
        HelpProvider1.SetHelpNavigator(Me.Panel13, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.Panel13, ResourcesUtil.GetString(STR_HELP_CALCULATION_METHOD_BASED_ON))
        Me.cmdHelpCalculationMethodBasedOn.Tag = ResourcesUtil.GetString(STR_HELP_CALCULATION_METHOD_BASED_ON)
        HelpProvider1.SetHelpNavigator(Me.Panel4, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.Panel4, ResourcesUtil.GetString(STR_HELP_COMPRESSOR_CAPACITY))
        Me.cmdHelpCompressorCapacity.Tag = ResourcesUtil.GetString(STR_HELP_COMPRESSOR_CAPACITY)
        ' Some panels have descriptive names and others are numbered. Pairing here is by panel and
        ' button, so check both names when editing one entry.
        HelpProvider1.SetHelpNavigator(Me.PanelMotorSize, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.PanelMotorSize, ResourcesUtil.GetString(STR_HELP_MOTOR_SIZE))
        Me.cmdHelpMotorSize.Tag = ResourcesUtil.GetString(STR_HELP_MOTOR_SIZE)
        HelpProvider1.SetHelpNavigator(Me.Panel18, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.Panel18, ResourcesUtil.GetString(STR_HELP_MOTOR_EFFICIENCY))
        Me.cmdHelpMotorEfficiency.Tag = ResourcesUtil.GetString(STR_HELP_MOTOR_EFFICIENCY)
        HelpProvider1.SetHelpNavigator(Me.Panel17, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.Panel17, ResourcesUtil.GetString(STR_HELP_MODULATION_STRATEGY))
        Me.cmdHelpModulationStrategy.Tag = ResourcesUtil.GetString(STR_HELP_MODULATION_STRATEGY)
        HelpProvider1.SetHelpNavigator(Me.PanelBlowoffLoadPercentage, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.PanelBlowoffLoadPercentage, ResourcesUtil.GetString(STR_HELP_BLOWOFF_LOAD_PERCENTAGE))
        Me.cmdHelpBlowoffLoadPercentage.Tag = ResourcesUtil.GetString(STR_HELP_BLOWOFF_LOAD_PERCENTAGE)
        HelpProvider1.SetHelpNavigator(Me.Panel20, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.Panel20, ResourcesUtil.GetString(STR_HELP_POLYTROPIC_EFFICIENCY_AT_FULL_LOAD))
        Me.cmdHelpPolytropicEfficiencyAtFullLoad.Tag = ResourcesUtil.GetString(STR_HELP_POLYTROPIC_EFFICIENCY_AT_FULL_LOAD)
        HelpProvider1.SetHelpNavigator(Me.Panel19, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.Panel19, ResourcesUtil.GetString(STR_HELP_ADIABATIC_EFFICIENCY))
        Me.cmdHelpAdiabaticEfficiency.Tag = ResourcesUtil.GetString(STR_HELP_ADIABATIC_EFFICIENCY)
        HelpProvider1.SetHelpNavigator(Me.Panel21, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.Panel21, ResourcesUtil.GetString(STR_HELP_OPERATING_HOURS))
        Me.cmdHelpOperatingHoursPerPeriod.Tag = ResourcesUtil.GetString(STR_HELP_OPERATING_HOURS)
        HelpProvider1.SetHelpNavigator(Me.Panel34, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.Panel34, ResourcesUtil.GetString(STR_HELP_AVERAGE_LOAD_DURING_OPERATION))
        Me.cmdHelpAverageLoadDuringOperation.Tag = ResourcesUtil.GetString(STR_HELP_AVERAGE_LOAD_DURING_OPERATION)
        HelpProvider1.SetHelpNavigator(Me.Panel36, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.Panel36, ResourcesUtil.GetString(STR_HELP_PERCENTAGE_TIME_STOP))
        Me.cmdHelpPercentageTimeStop.Tag = ResourcesUtil.GetString(STR_HELP_PERCENTAGE_TIME_STOP)
        HelpProvider1.SetHelpNavigator(Me.Panel38, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.Panel38, ResourcesUtil.GetString(STR_HELP_COMPRESSOR_INLET_PRESSURE))
        Me.cmdHelpCompressorInletPressure.Tag = ResourcesUtil.GetString(STR_HELP_COMPRESSOR_INLET_PRESSURE)
        HelpProvider1.SetHelpNavigator(Me.Panel35, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.Panel35, ResourcesUtil.GetString(STR_HELP_COMPRESSOR_DISCHARGE_PRESSURE))
        Me.cmdHelpCompressorDischargePressure.Tag = ResourcesUtil.GetString(STR_HELP_COMPRESSOR_DISCHARGE_PRESSURE)
        HelpProvider1.SetHelpNavigator(Me.Panel37, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.Panel37, ResourcesUtil.GetString(STR_HELP_COMPRESSOR_INLET_TEMPERATURE))
        ' The ambient air/gas temperature button carries the compressor inlet temperature topic,
        ' the same keyword given to Panel37.
        Me.cmdHelpAmbientAirGasTemperature.Tag = ResourcesUtil.GetString(STR_HELP_COMPRESSOR_INLET_TEMPERATURE)
        HelpProvider1.SetHelpNavigator(Me.Panel31, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.Panel31, ResourcesUtil.GetString(STR_HELP_AVERAGE_LEAK_POURC))
        Me.cmdHelpAverageAirGasLeakPourc.Tag = ResourcesUtil.GetString(STR_HELP_AVERAGE_LEAK_POURC)
        HelpProvider1.SetHelpNavigator(Me.Panel32, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.Panel32, ResourcesUtil.GetString(STR_HELP_AVERAGE_LEAK_ACFM))
        ' Leak help has two entries, a percentage one on Panel31 and an ACFM one on Panel32, each
        ' with its own resource key.
        Me.cmdHelpAverageAirGasLeakACFM.Tag = ResourcesUtil.GetString(STR_HELP_AVERAGE_LEAK_ACFM)
        HelpProvider1.SetHelpNavigator(Me.Panel5, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.Panel5, ResourcesUtil.GetString(STR_HELP_AVERAGE_COMPRESSOR_INTAKE))
        Me.cmdHelpAverageAirGasIntake.Tag = ResourcesUtil.GetString(STR_HELP_AVERAGE_COMPRESSOR_INTAKE)
        HelpProvider1.SetHelpNavigator(Me.panelUnregulatedGasUsage, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.panelUnregulatedGasUsage, ResourcesUtil.GetString(STR_HELP_UNREGULATED_GAS_USAGE))
        Me.cmdHelpUnregulatedAirGasUsage.Tag = ResourcesUtil.GetString(STR_HELP_UNREGULATED_GAS_USAGE)
        HelpProvider1.SetHelpNavigator(Me.PanelRegulatedGasUsageReduction, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.PanelRegulatedGasUsageReduction, ResourcesUtil.GetString(STR_HELP_REGULATED_GAS_USAGE_REDUCTION))
        Me.cmdHelpAirGasUsageReduction.Tag = ResourcesUtil.GetString(STR_HELP_REGULATED_GAS_USAGE_REDUCTION)
        HelpProvider1.SetHelpNavigator(Me.panelUnregulatedGasUsageReduction, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.panelUnregulatedGasUsageReduction, ResourcesUtil.GetString(STR_HELP_UNREGULATED_GAS_USAGE_REDUCTION))
        Me.cmdHelpUnregulatedAirGasUsageReduction.Tag = ResourcesUtil.GetString(STR_HELP_UNREGULATED_GAS_USAGE_REDUCTION)
        HelpProvider1.SetHelpNavigator(Me.PanelAirLeakReduction, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.PanelAirLeakReduction, ResourcesUtil.GetString(STR_HELP_LEAK_REDUCTION_RELATIVE_TO_BASE_CASE))
        Me.cmdHelpLeakReductionRelativeToBaseCase.Tag = ResourcesUtil.GetString(STR_HELP_LEAK_REDUCTION_RELATIVE_TO_BASE_CASE)
        HelpProvider1.SetHelpNavigator(Me.PanelPressureDropInIntercoolers, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.PanelPressureDropInIntercoolers, ResourcesUtil.GetString(STR_HELP_PRESSURE_DROP_IN_INTERCOOLER))
        Me.cmdHelpPressureDropInIntercoolers.Tag = ResourcesUtil.GetString(STR_HELP_PRESSURE_DROP_IN_INTERCOOLER)
        HelpProvider1.SetHelpNavigator(Me.Panel24, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.Panel24, ResourcesUtil.GetString(STR_HELP_PRESSURE_DROP_IN_INLET_FILTER))
        Me.cmdHelpPressureDropInInletFilter.Tag = ResourcesUtil.GetString(STR_HELP_PRESSURE_DROP_IN_INLET_FILTER)
        HelpProvider1.SetHelpNavigator(Me.Panel29, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.Panel29, ResourcesUtil.GetString(STR_HELP_MECHANICAL_LOSSES))
        Me.cmdHelpMechanicalLosses.Tag = ResourcesUtil.GetString(STR_HELP_MECHANICAL_LOSSES)
        HelpProvider1.SetHelpNavigator(Me.PanelOilReturnTemperature, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.PanelOilReturnTemperature, ResourcesUtil.GetString(STR_HELP_OIL_RETURN_TEMPERATURE))
        Me.cmdHelpOilReturnTemperature.Tag = ResourcesUtil.GetString(STR_HELP_OIL_RETURN_TEMPERATURE)
        ' The results panel only receives a Tag. It is not registered with HelpProvider1, so F1 on
        ' it does not go through the provider set up above.
        Me.PanelResults.Tag = ResourcesUtil.GetString(STR_HELP_COMPRESSOR_RESULT)
    End Sub

    ''' <summary>
    ''' Runs when the ambient temperature unit combo changes. It stores the unit preference and
    ''' rewrites both equipment cases in that unit. Of the three handlers it is the only one that
    ''' also refreshes visible text boxes and passes True as the last UpdateEquipment argument.
    ''' </summary>
    Private Sub AmbientAirTemperatureUnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' While the form is filling its controls from the base or proposed case, combo selections
        ' change as a side effect. Returning here keeps such a refresh from being treated as a
        ' user choice and from pushing equipment updates mid-display.
        If (Me.mboolIsDisplayingInBase) Then
            Exit Sub
        End If
        If (Me.mboolIsDisplayingInProposed) Then
            Exit Sub
        End If
        ' TryCast yields Nothing when nothing is selected or the item is not an AUnit. Falling
        ' back to the temperature base unit guarantees every later step has a unit.
        Dim curUnit As AUnit = TryCast(Me.UcCoolAmbientAirTemperature.ComboBox1.SelectedItem, AUnit)
        If (curUnit Is Nothing) Then
            curUnit = Temperature.Unit.BaseUnit
        End If
        ' The choice is recorded per equipment type and per field, here the ambient air/gas
        ' temperature of the compressed air compressor. This lets other views of the same field
        ' use the same unit.
        Me.mobjCompressionController.UnitManager.SetUnitFor(GalviNor.Integration.Framework.BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, GalviNor.Integration.Framework.Compression.enumCompressor.AmbiantAirGasTemperature, curUnit)
        ' The base and proposed cases are handled independently; a case that is Nothing is
        ' skipped. A single unit change applies to both cases.
        If Not Me.mobjBaseEquip Is Nothing Then
            ' Value(curUnit) reads the stored temperature in the newly chosen unit, and a new
            ' Temperature is built from it. The quantity stays the same and only its unit changes.
            ' For example, 20 in Celsius with Fahrenheit chosen becomes a Temperature of 68 in
            ' Fahrenheit.
            Me.mobjBaseEquip.AmbientAirTemperature = New Temperature(Me.mobjBaseEquip.AmbientAirTemperature.Value(curUnit), curUnit)
            ' The controller receives a new Compressor built from the edited base equipment,
            ' together with the base model.
            Me.mobjCompressionController.UpdateEquipment(New Compressor(Me.mobjBaseEquip, True), Me.mobjModelBase, True)
            ' The text box is rewritten from the converted value. Decimal places come from the
            ' precision Compressor defines for this field, so the display matches how the field is
            ' formatted elsewhere.
            Me.tbBaseAmbiantAirTemperature.Text = UtilModule.FormatNumber(Me.mobjBaseEquip.AmbientAirTemperature.Value(curUnit), Compressor.GetDecimalPrecision(GalviNor.Integration.Framework.Compression.enumCompressor.AmbiantAirGasTemperature), Nothing)
        End If
        If Not Me.mobjProposedEquip Is Nothing Then
            ' The proposed case gets the same conversion, so both cases show the field in one
            ' unit.
            Me.mobjProposedEquip.AmbientAirTemperature = New Temperature(Me.mobjProposedEquip.AmbientAirTemperature.Value(curUnit), curUnit)
            Me.mobjCompressionController.UpdateEquipment(New Compressor(Me.mobjProposedEquip, True), Me.mobjModelProposed, True)
            ' The proposed text box is refreshed with the same field precision as the base one.
            Me.tbProposedAmbiantAirTemperature.Text = UtilModule.FormatNumber(Me.mobjProposedEquip.AmbientAirTemperature.Value(curUnit), Compressor.GetDecimalPrecision(GalviNor.Integration.Framework.Compression.enumCompressor.AmbiantAirGasTemperature), Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Same sequence as the ambient handler, applied to compressor discharge temperature. It
    ''' updates no text box and passes False as the last UpdateEquipment argument.
    ''' </summary>
    Private Sub CompressorDischargeTemperatureUnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Both display flags must be clear before a unit change is acted on.
        If (Me.mboolIsDisplayingInBase) Then
            Exit Sub
        End If
        If (Me.mboolIsDisplayingInProposed) Then
            Exit Sub
        End If
        ' An empty or non-unit selection falls back to the temperature base unit.
        Dim curUnit As AUnit = TryCast(Me.UcCoolCompressorDischargeTemperature.ComboBox1.SelectedItem, AUnit)
        If (curUnit Is Nothing) Then
            curUnit = Temperature.Unit.BaseUnit
        End If
        ' The preference is stored under the discharge temperature field of the compressed air
        ' compressor.
        Me.mobjCompressionController.UnitManager.SetUnitFor(GalviNor.Integration.Framework.BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, GalviNor.Integration.Framework.Compression.enumCompressor.CompressorDischargeTemperature, curUnit)
        If Not Me.mobjBaseEquip Is Nothing Then
            ' The base value is rebuilt in the chosen unit without changing the quantity it
            ' represents.
            Me.mobjBaseEquip.CompressorDischargeTemperature = New Temperature(Me.mobjBaseEquip.CompressorDischargeTemperature.Value(curUnit), curUnit)
            ' The edited base equipment goes to the controller with the base model.
            Me.mobjCompressionController.UpdateEquipment(New Compressor(Me.mobjBaseEquip, True), Me.mobjModelBase, False)
        End If
        If Not Me.mobjProposedEquip Is Nothing Then
            ' The proposed case is converted and pushed the same way, with the proposed model.
            Me.mobjProposedEquip.CompressorDischargeTemperature = New Temperature(Me.mobjProposedEquip.CompressorDischargeTemperature.Value(curUnit), curUnit)
            Me.mobjCompressionController.UpdateEquipment(New Compressor(Me.mobjProposedEquip, True), Me.mobjModelProposed, False)
        End If
    End Sub

    ''' <summary>
    ''' Same sequence applied to oil return temperature, with no text box refresh and False as the
    ''' last UpdateEquipment argument.
    ''' </summary>
    Private Sub OilReturnTemperatureUnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Ignores combo changes caused by the form displaying either case.
        If (Me.mboolIsDisplayingInBase) Then
            Exit Sub
        End If
        If (Me.mboolIsDisplayingInProposed) Then
            Exit Sub
        End If
        ' The selection is read from the oil return temperature control, with the temperature base
        ' unit as fallback.
        Dim curUnit As AUnit = TryCast(Me.UcCoolOilReturnTemperature.ComboBox1.SelectedItem, AUnit)
        If (curUnit Is Nothing) Then
            curUnit = Temperature.Unit.BaseUnit
        End If
        ' The preference is stored under the oil return temperature field for this equipment type.
        Me.mobjCompressionController.UnitManager.SetUnitFor(GalviNor.Integration.Framework.BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, GalviNor.Integration.Framework.Compression.enumCompressor.OilReturnTemperature, curUnit)
        If Not Me.mobjBaseEquip Is Nothing Then
            ' The base oil return temperature is re-expressed in the chosen unit, then sent with
            ' the base model.
            Me.mobjBaseEquip.OilReturnTemperature = New Temperature(Me.mobjBaseEquip.OilReturnTemperature.Value(curUnit), curUnit)
            Me.mobjCompressionController.UpdateEquipment(New Compressor(Me.mobjBaseEquip, True), Me.mobjModelBase, False)
        End If
        If Not Me.mobjProposedEquip Is Nothing Then
            ' The proposed oil return temperature is converted the same way, then sent with the
            ' proposed model.
            Me.mobjProposedEquip.OilReturnTemperature = New Temperature(Me.mobjProposedEquip.OilReturnTemperature.Value(curUnit), curUnit)
            Me.mobjCompressionController.UpdateEquipment(New Compressor(Me.mobjProposedEquip, True), Me.mobjModelProposed, False)
        End If
    End Sub
End Class
End Namespace
