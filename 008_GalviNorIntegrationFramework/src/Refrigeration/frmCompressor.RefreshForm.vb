' Refreshes the compressor form from the base and proposed equipment models. A display unit is
' chosen for each measure through the controller's UnitManager, and every unit combo box is set to
' it. Then, for each side that exists, the equipment is recalculated by its room and the results
' are written into that side's column as formatted numbers in those units. The
' mboolIsDisplayingInBase and mboolIsDisplayingInProposed flags are raised around each half in
' turn. When a side's mboolSomethingChanging flag is set, that side's input fields are left as
' they are. Labels, help, the copy combo box and the colour theme are refreshed last.
Imports GalviNor.Integration.Framework.frmDiagramViewerRef
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Units.AMeasure
Imports GalviNor.Util
Imports GalviNor.Util.UtilModule
Imports GalviNor.Integration.Framework.BaseFramework.Parser

Namespace Refrigeration
''' <summary>
''' form that handle specific refrigeration components
''' </summary>
''' <remarks></remarks>
Partial Public Class frmCompressor
    Inherits BaseFramework.View.AEquipmentForm
    Implements IRefrigerationForm

#Region "Implementation of RefreshForm"

    ''' <summary>
    ''' Rewrites the whole form in one fixed order: units, then the base column, then the proposed
    ''' column, then the shared chrome. Later steps read state written by earlier ones.
    ''' </summary>
    Public Overrides Sub RefreshForm()

        ' While a rename is in progress the method returns at once and changes nothing, so neither
        ' displaying flag is raised.
        If mboolIsRenaming Then
            Exit Sub
        End If

        ' This is raised before the unit combo boxes are assigned, so those assignments also
        ' happen while the base flag is true.
        mboolIsDisplayingInBase = True

        ' Each unit is looked up once and shared by both halves, so a base value and its proposed
        ' counterpart are always shown in the same unit.
        Dim CoolingCapacity As AUnit = mobjRefrigerationController.UnitManager.GetUnitFor((BaseEquipmentType.COMPRESSORREFRIGERATION), enumCompressor.CompressorCapacity)
        Dim LoadReductionUnit As AUnit = mobjRefrigerationController.UnitManager.GetUnitFor((BaseEquipmentType.COMPRESSORREFRIGERATION), enumCompressor.RefrigerationLoadReduction)
        Dim suctionPressureUnit As AUnit = mobjRefrigerationController.UnitManager.GetUnitFor((BaseEquipmentType.COMPRESSORREFRIGERATION), enumCompressor.SuctionPressure)
        Dim condenserPressureUnit As AUnit = mobjRefrigerationController.UnitManager.GetUnitFor((BaseEquipmentType.COMPRESSORREFRIGERATION), enumCompressor.CondenserPressure)
        Dim evaporatorPressureUnit As AUnit = mobjRefrigerationController.UnitManager.GetUnitFor((BaseEquipmentType.COMPRESSORREFRIGERATION), enumCompressor.EvaporatorPressure)
        Dim evaporatorSuperheatUnit As AUnit = mobjRefrigerationController.UnitManager.GetUnitFor((BaseEquipmentType.COMPRESSORREFRIGERATION), enumCompressor.EvaporatedSuperheat)
        Dim heatIngressUnit As AUnit = mobjRefrigerationController.UnitManager.GetUnitFor((BaseEquipmentType.COMPRESSORREFRIGERATION), enumCompressor.HeatIngress)
        Dim dischargeTemperatureUnit As AUnit = mobjRefrigerationController.UnitManager.GetUnitFor((BaseEquipmentType.COMPRESSORREFRIGERATION), enumCompressor.CompressorDischargeTemperature)
        Dim condenserSubcoolingUnit As AUnit = mobjRefrigerationController.UnitManager.GetUnitFor((BaseEquipmentType.COMPRESSORREFRIGERATION), enumCompressor.CondenserSubcooling)
        Dim oilReturnTemperatureUnit As AUnit = mobjRefrigerationController.UnitManager.GetUnitFor((BaseEquipmentType.COMPRESSORREFRIGERATION), enumCompressor.OilReturnTemperature)
        Dim motorSizeUnit As AUnit = mobjRefrigerationController.UnitManager.GetUnitFor((BaseEquipmentType.COMPRESSORREFRIGERATION), enumCompressor.MotorSize)
        Dim presureDropDischargeLineUnit As AUnit = mobjRefrigerationController.UnitManager.GetUnitFor((BaseEquipmentType.COMPRESSORREFRIGERATION), enumCompressor.PressureDropInDischargeLine)
        Dim presureDropSuctionLinesUnit As AUnit = mobjRefrigerationController.UnitManager.GetUnitFor((BaseEquipmentType.COMPRESSORREFRIGERATION), enumCompressor.PressureDropInSuctionLine)
        Dim sconsumptionUnit As AUnit = mobjRefrigerationController.UnitManager.GetUnitFor((BaseEquipmentType.COMPRESSORREFRIGERATION), enumCompressor.SpecificConsumption)
        Dim SaturatedEvaporatorTempUnit As AUnit = mobjRefrigerationController.UnitManager.GetUnitFor((BaseEquipmentType.COMPRESSORREFRIGERATION), enumCompressor.SaturatedEvaporatorTemperature)
        Dim TemperatureAtCompressorInletUnit As AUnit = mobjRefrigerationController.UnitManager.GetUnitFor((BaseEquipmentType.COMPRESSORREFRIGERATION), enumCompressor.TemperatureAtCompressorInlet)
        Dim CondensingTemperatureAtCondenserUnit As AUnit = mobjRefrigerationController.UnitManager.GetUnitFor((BaseEquipmentType.COMPRESSORREFRIGERATION), enumCompressor.CondensingTemperature)
        Dim DischargePressureUnit As AUnit = mobjRefrigerationController.UnitManager.GetUnitFor((BaseEquipmentType.COMPRESSORREFRIGERATION), enumCompressor.CompressorDischargePressure)

        ' The combo boxes must be set before the values are written. The reciprocating branches
        ' below read the discharge temperature unit back from UcCoolDischargeTemperature.ComboBox1
        ' rather than from the local variable.
        UcCoolCompressorCapacity.ComboBox1.SelectedItem = CoolingCapacity
        UcCoolRefrigerationLoadReduction.ComboBox1.SelectedItem = LoadReductionUnit
        UcCoolSuctionPressure.ComboBox1.SelectedItem = suctionPressureUnit
        UcCoolCondenserPressure.ComboBox1.SelectedItem = condenserPressureUnit
        UcCoolEvaporatorPressure.ComboBox1.SelectedItem = evaporatorPressureUnit
        UcCoolEvaporatorSuperheat.ComboBox1.SelectedItem = evaporatorSuperheatUnit
        UcCoolHeatIngress.ComboBox1.SelectedItem = heatIngressUnit
        UcCoolDischargeTemperature.ComboBox1.SelectedItem = dischargeTemperatureUnit
        UcCoolCondenserSubcooling.ComboBox1.SelectedItem = condenserSubcoolingUnit
        UcCoolOilReturnTemperature.ComboBox1.SelectedItem = oilReturnTemperatureUnit
        UcCoolMotorSize.ComboBox1.SelectedItem = motorSizeUnit
        UcCoolPressureDropInDischargeLine.ComboBox1.SelectedItem = presureDropDischargeLineUnit
        UcCoolPressureDropInSuctionLine.ComboBox1.SelectedItem = presureDropSuctionLinesUnit
        UcCoolSaturatedEvaporatorTemperature.ComboBox1.SelectedItem = SaturatedEvaporatorTempUnit
        UcCoolTemperatureAtCompressorInlet.ComboBox1.SelectedItem = TemperatureAtCompressorInletUnit
        UcCoolCondensingTemperature.ComboBox1.SelectedItem = CondensingTemperatureAtCondenserUnit
        UcCoolDischargePressure.ComboBox1.SelectedItem = DischargePressureUnit
        UcCoolSpecificConsumption.ComboBox1.SelectedItem = sconsumptionUnit


        ' The base column is filled only when base equipment exists. Otherwise its boxes keep
        ' whatever they held before.
        If Not (mobjBaseEquip Is Nothing) Then
            ' The compressor is recalculated on every refresh, keyed by this form's Name and the
            ' compressor equipment type. CType throws InvalidCastException if the returned object
            ' cannot be cast to CompressorResults.
            mobjBaseEquip.CompressorResults = CType(mobjModelBase.Room.CalculateEquipment(Me.Name, BaseEquipmentType.COMPRESSORREFRIGERATION), CompressorResults)
            ' Only the input fields (name, title, load, hours, pressures, temperatures, motor data
            ' and the four selector combo boxes) depend on this flag. The calculated fields after
            ' End If are rewritten on every refresh.
            If Not mboolSomethingChangingInBase Then
                ' The title uses the base name here. The proposed half writes the same two
                ' properties again, so the proposed name is shown whenever proposed equipment
                ' exists.
                Me.Text = ResourcesUtil.GetString(STR_COMPRESSOR) & " " & "(" & mobjBaseEquip.Name & ")"
                UcEquipmentBar1.Title = ResourcesUtil.GetString(STR_COMPRESSOR) & " - " & mobjBaseEquip.Name
                ' Each number is rounded to the precision Compressor.GetDecimalPrecision gives for
                ' its enumCompressor member. Measures with units are first converted with
                ' .Value(unit); for example, a suction pressure read in the selected pressure unit
                ' is then formatted to that member's decimals.
                tbBaseAverageLoad.Text = UtilModule.FormatNumber(mobjBaseEquip.AverageLoad, Compressor.GetDecimalPrecision(enumCompressor.AverageLoad))
                tbBaseOperatingHours.Text = UtilModule.FormatNumber(mobjBaseEquip.OperatingHours, Compressor.GetDecimalPrecision(enumCompressor.OperatingHours))
                tbBaseSuctionPressure.Text = UtilModule.FormatNumber(mobjBaseEquip.SuctionPressure.Value(suctionPressureUnit), Compressor.GetDecimalPrecision(enumCompressor.SuctionPressure))
                tbBaseEvaporatorSuperheat.Text = UtilModule.FormatNumber(mobjBaseEquip.EvaporatorSuperheat.Value(evaporatorSuperheatUnit), Compressor.GetDecimalPrecision(enumCompressor.EvaporatedSuperheat))
                tbBasePressureDropInSuctionLine.Text = UtilModule.FormatNumber(mobjBaseEquip.PaSuctionLosses.Value(presureDropSuctionLinesUnit), Compressor.GetDecimalPrecision(enumCompressor.PressureDropInSuctionLine))
                tbBaseHeatIngress.Text = UtilModule.FormatNumber(mobjBaseEquip.HeatIngress.Value(heatIngressUnit), Compressor.GetDecimalPrecision(enumCompressor.HeatIngress))
                tbBaseCondenserPressure.Text = UtilModule.FormatNumber(mobjBaseEquip.CondenserPressure.Value(condenserPressureUnit), Compressor.GetDecimalPrecision(enumCompressor.CondenserPressure))
                tbBasePressureDropInDischargeLine.Text = UtilModule.FormatNumber(mobjBaseEquip.PaDischLosses.Value(presureDropDischargeLineUnit), Compressor.GetDecimalPrecision(enumCompressor.PressureDropInDischargeLine))
                tbBaseCondenserSubcooling.Text = UtilModule.FormatNumber(mobjBaseEquip.CondenserSubcooling.Value(condenserSubcoolingUnit), Compressor.GetDecimalPrecision(enumCompressor.CondenserSubcooling))
                tbBaseOilReturnTemp.Text = UtilModule.FormatNumber(mobjBaseEquip.OilReturnTemperature.Value(oilReturnTemperatureUnit), Compressor.GetDecimalPrecision(enumCompressor.OilReturnTemperature))
                ' MotorEff, like AverageLoad and OperatingHours, is formatted without any unit
                ' conversion.
                tbBaseMotorEfficiency.Text = UtilModule.FormatNumber(mobjBaseEquip.MotorEff, Compressor.GetDecimalPrecision(enumCompressor.MotorEfficiency))
                tbBaseMotorSize.Text = UtilModule.FormatNumber(mobjBaseEquip.MotorSize.Value(motorSizeUnit), Compressor.GetDecimalPrecision(enumCompressor.MotorSize))
                ' The selector combo boxes are matched by the display string Parser produces for
                ' each enum value. A string missing from a combo's items does not select the
                ' wanted entry.
                cboBaseRefrigerant.SelectedItem = Parser.RefrigerantToString(mobjBaseEquip.Refrigerant)
                cboBaseCompressorType.SelectedItem = Parser.CompressorTypeToString(mobjBaseEquip.CompressorType)
                cboBaseCalculationMethod.SelectedItem = Parser.CompressorEfficiencyCalculationToString(mobjBaseEquip.CalculationMethod)
                cboBaseOilCoolingType.SelectedItem = Parser.OilcoolingTypeToString(mobjBaseEquip.Oil_Cooling)
            End If
            ' What Eff_Load holds depends on the calculation method. For isentropic and motor-size
            ' methods it goes to the isentropic efficiency box through UnitUtil.FormatNumber
            ' without a unit. For specific consumption it is converted to sconsumptionUnit and
            ' goes to the specific consumption box. Any other method writes neither box here.
            Select Case mobjBaseEquip.CalculationMethod
                Case Parser.CompressorEfficiencyCalculation.IsentropicEfficiency, Parser.CompressorEfficiencyCalculation.BasedOnMotorSize
                    tbBaseIsentropicEfficiency.Text = UnitUtil.FormatNumber(mobjBaseEquip.Eff_Load, Compressor.GetDecimalPrecision(enumCompressor.IsentropicEfficiency))
                Case Parser.CompressorEfficiencyCalculation.SpecificConsumption
                    tbBaseSpecificConsumption.Text = UtilModule.FormatNumber(mobjBaseEquip.Eff_Load.Value(sconsumptionUnit), Compressor.GetDecimalPrecision(enumCompressor.SpecificConsumption))
            End Select
            ' These calculated outputs are written whatever the changing flag is, so they always
            ' follow the latest CalculateEquipment call.
            tbBaseCompressorCapacity.Text = UtilModule.FormatNumber(mobjBaseEquip.CompressorCapacity.Value(CoolingCapacity), Compressor.GetDecimalPrecision(enumCompressor.CompressorCapacity))
            tbBaseDischargeTemperature.Text = UtilModule.FormatNumber(mobjBaseEquip.DischargeTemperature.Value(dischargeTemperatureUnit), Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargeTemperature))
            tbBaseEvaporatorPressure.Text = UtilModule.FormatNumber(mobjBaseEquip.EvaporatorPressure.Value(evaporatorPressureUnit), Compressor.GetDecimalPrecision(enumCompressor.EvaporatorPressure))
            txtBaseSaturatedEvaporatorTemp.Text = UtilModule.FormatNumber(mobjBaseEquip.Tsat_evaporator.Value(SaturatedEvaporatorTempUnit), Compressor.GetDecimalPrecision(enumCompressor.SaturatedEvaporatorTemperature))
            tbBaseTemperatureCompressorInlet.Text = UtilModule.FormatNumber(mobjBaseEquip.T1_Gas.Value(TemperatureAtCompressorInletUnit), Compressor.GetDecimalPrecision(enumCompressor.TemperatureAtCompressorInlet))
            txtBaseCondensingTemperature.Text = UtilModule.FormatNumber(mobjBaseEquip.CondensingTemperatureAtCondenser.Value(CondensingTemperatureAtCondenserUnit), Compressor.GetDecimalPrecision(enumCompressor.CondensingTemperature))
            tbBaseDischargePressure.Text = UtilModule.FormatNumber(mobjBaseEquip.CompressorDischargePressure.Value(DischargePressureUnit), Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargePressure))
            'Update Display for case Reciprocating
            If mobjBaseEquip.CompressorType = Parser.CompressorType.Reciprocating Then
                ' For reciprocating compressors this replaces the discharge temperature written
                ' above with CompressorDischargeTemperature. It is read in the unit currently
                ' selected in UcCoolDischargeTemperature's combo box.
                tbBaseDischargeTemperature.Text = UtilModule.FormatNumber(mobjBaseEquip.CompressorDischargeTemperature.Value(UcCoolDischargeTemperature.ComboBox1.SelectedItem), Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargeTemperature))
            End If
            ' This switch reads the method from the combo box text, not from
            ' mobjBaseEquip.CalculationMethod. When mboolSomethingChangingInBase skipped the combo
            ' assignment, the text can differ from the model. Each case fills the box the first
            ' switch left alone: specific consumption for isentropic, isentropic efficiency for
            ' specific consumption, and both consumption and capacity for motor size.
            Select Case Parser.ParseCompressorEfficiencyCalculation(cboBaseCalculationMethod.Text)
                Case Parser.CompressorEfficiencyCalculation.IsentropicEfficiency
                    ' The room must be a RefrigerationRoom, or CType throws. The specific
                    ' consumption is looked up by this form's Name and converted to
                    ' sconsumptionUnit.
                    tbBaseSpecificConsumption.Text = UtilModule.FormatNumber(CType(mobjModelBase.Room, RefrigerationRoom).CompressorSpecificConsumption(Me.Name).Value(sconsumptionUnit), Compressor.GetDecimalPrecision(enumCompressor.SpecificConsumption))
                Case Parser.CompressorEfficiencyCalculation.SpecificConsumption
                    tbBaseIsentropicEfficiency.Text = UtilModule.FormatNumber(mobjBaseEquip.IsentropicEfficiency, Compressor.GetDecimalPrecision(enumCompressor.IsentropicEfficiency))
                Case Parser.CompressorEfficiencyCalculation.BasedOnMotorSize
                    tbBaseSpecificConsumption.Text = UtilModule.FormatNumber(CType(mobjModelBase.Room, RefrigerationRoom).CompressorSpecificConsumption(Me.Name).Value(sconsumptionUnit), Compressor.GetDecimalPrecision(enumCompressor.SpecificConsumption))
                    ' Capacity is written again from the same property and unit used above.
                    tbBaseCompressorCapacity.Text = UtilModule.FormatNumber(mobjBaseEquip.CompressorCapacity.Value(CoolingCapacity), Compressor.GetDecimalPrecision(enumCompressor.CompressorCapacity))
            End Select
        End If


        ' The base flag is cleared and the proposed flag raised back to back, so at most one of
        ' the two is true at any point in the method.
        mboolIsDisplayingInBase = False
        mboolIsDisplayingInProposed = True
        ' The proposed half follows the base half step for step. It differs in three ways: the
        ' base-case checkbox, load reduction, and the calculated average load.
        If Not (mobjProposedEquip Is Nothing) Then
            ' The proposed equipment is recalculated by the proposed model's room, independently
            ' of the base calculation above.
            mobjProposedEquip.CompressorResults = CType(mobjModelProposed.Room.CalculateEquipment(Me.Name, BaseEquipmentType.COMPRESSORREFRIGERATION), CompressorResults)
            ' When mboolSomethingChangingInProposed is set, the proposed input fields and selector
            ' combo boxes keep their current contents.
            If Not mboolSomethingChangingInProposed Then
                ' This overwrites the base title set earlier, because it runs later in the same
                ' refresh.
                Me.Text = ResourcesUtil.GetString(STR_COMPRESSOR) & " " & "(" & mobjProposedEquip.Name & ")"
                UcEquipmentBar1.Title = ResourcesUtil.GetString(STR_COMPRESSOR) & " - " & mobjProposedEquip.Name
                tbProposedAverageLoad.Text = UtilModule.FormatNumber(mobjProposedEquip.AverageLoad, Compressor.GetDecimalPrecision(enumCompressor.AverageLoad))
                tbProposedOperatingHours.Text = UtilModule.FormatNumber(mobjProposedEquip.OperatingHours, Compressor.GetDecimalPrecision(enumCompressor.OperatingHours))
                tbProposedSuctionPressure.Text = UtilModule.FormatNumber(mobjProposedEquip.SuctionPressure.Value(suctionPressureUnit), Compressor.GetDecimalPrecision(enumCompressor.SuctionPressure))
                tbProposedEvaporatorSuperheat.Text = UtilModule.FormatNumber(mobjProposedEquip.EvaporatorSuperheat.Value(evaporatorSuperheatUnit), Compressor.GetDecimalPrecision(enumCompressor.EvaporatedSuperheat))
                tbProposedPressureDropInSuctionLine.Text = UtilModule.FormatNumber(mobjProposedEquip.PaSuctionLosses.Value(presureDropSuctionLinesUnit), Compressor.GetDecimalPrecision(enumCompressor.PressureDropInSuctionLine))
                tbProposedHeatIngress.Text = UtilModule.FormatNumber(mobjProposedEquip.HeatIngress.Value(heatIngressUnit), Compressor.GetDecimalPrecision(enumCompressor.HeatIngress))
                tbProposedCondenserPressure.Text = UtilModule.FormatNumber(mobjProposedEquip.CondenserPressure.Value(condenserPressureUnit), Compressor.GetDecimalPrecision(enumCompressor.CondenserPressure))
                tbProposedPressureDropInDischargeLine.Text = UtilModule.FormatNumber(mobjProposedEquip.PaDischLosses.Value(presureDropDischargeLineUnit), Compressor.GetDecimalPrecision(enumCompressor.PressureDropInDischargeLine))
                tbProposedCondenserSubcooling.Text = UtilModule.FormatNumber(mobjProposedEquip.CondenserSubcooling.Value(condenserSubcoolingUnit), Compressor.GetDecimalPrecision(enumCompressor.CondenserSubcooling))
                tbProposedOilReturnTemp.Text = UtilModule.FormatNumber(mobjProposedEquip.OilReturnTemperature.Value(oilReturnTemperatureUnit), Compressor.GetDecimalPrecision(enumCompressor.OilReturnTemperature))
                tbProposedMotorEfficiency.Text = UtilModule.FormatNumber(mobjProposedEquip.MotorEff, Compressor.GetDecimalPrecision(enumCompressor.MotorEfficiency))
                tbProposedMotorSize.Text = UtilModule.FormatNumber(mobjProposedEquip.MotorSize.Value(motorSizeUnit), Compressor.GetDecimalPrecision(enumCompressor.MotorSize))
                cboProposedRefrigerant.SelectedItem = Parser.RefrigerantToString(mobjProposedEquip.Refrigerant)
                cboProposedCompressorType.SelectedItem = Parser.CompressorTypeToString(mobjProposedEquip.CompressorType)
                cboProposedCalculationMethod.SelectedItem = Parser.CompressorEfficiencyCalculationToString(mobjProposedEquip.CalculationMethod)
                cboProposedOilCoolingType.SelectedItem = Parser.OilcoolingTypeToString(mobjProposedEquip.Oil_Cooling)
            End If
            ' Eff_Load is routed by the proposed equipment's own CalculationMethod, with the same
            ' split as the base column.
            Select Case mobjProposedEquip.CalculationMethod
                Case Parser.CompressorEfficiencyCalculation.IsentropicEfficiency, Parser.CompressorEfficiencyCalculation.BasedOnMotorSize
                    tbProposedIsentropicEfficiency.Text = UnitUtil.FormatNumber(mobjProposedEquip.Eff_Load, Compressor.GetDecimalPrecision(enumCompressor.IsentropicEfficiency))
                Case Parser.CompressorEfficiencyCalculation.SpecificConsumption
                    tbProposedSpecificConsumption.Text = UtilModule.FormatNumber(mobjProposedEquip.Eff_Load.Value(sconsumptionUnit), Compressor.GetDecimalPrecision(enumCompressor.SpecificConsumption))
            End Select
            ' The checkbox is set from the model outside the changing-flag guard, so it is
            ' rewritten on every refresh.
            cbProposedBasedOnBaseCase.Checked = mobjProposedEquip.IsCalculBasedOnBaseCase

            tbProposedCompressorCapacity.Text = UtilModule.FormatNumber(mobjProposedEquip.CompressorCapacity.Value(CoolingCapacity), Compressor.GetDecimalPrecision(enumCompressor.CompressorCapacity))
            ' Refrigeration load reduction is shown only in the proposed column, in the unit
            ' looked up for RefrigerationLoadReduction.
            tbProposedRefrigerationLoadReduction.Text = UtilModule.FormatNumber(mobjProposedEquip.RefrigerationLoadReduction.Value(LoadReductionUnit), Compressor.GetDecimalPrecision(enumCompressor.RefrigerationLoadReduction))
            tbProposedDischargeTemperature.Text = UtilModule.FormatNumber(mobjProposedEquip.DischargeTemperature.Value(dischargeTemperatureUnit), Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargeTemperature))
            tbProposedEvaporatorPressure.Text = UtilModule.FormatNumber(mobjProposedEquip.EvaporatorPressure.Value(evaporatorPressureUnit), Compressor.GetDecimalPrecision(enumCompressor.EvaporatorPressure))
            txtProposedSaturatedEvaporatorTemp.Text = UtilModule.FormatNumber(mobjProposedEquip.Tsat_evaporator.Value(SaturatedEvaporatorTempUnit), Compressor.GetDecimalPrecision(enumCompressor.SaturatedEvaporatorTemperature))
            tbProposedTemperatureCompressorInlet.Text = UtilModule.FormatNumber(mobjProposedEquip.T1_Gas.Value(TemperatureAtCompressorInletUnit), Compressor.GetDecimalPrecision(enumCompressor.TemperatureAtCompressorInlet))
            txtProposedCondensingTemperature.Text = UtilModule.FormatNumber(mobjProposedEquip.CondensingTemperatureAtCondenser.Value(CondensingTemperatureAtCondenserUnit), Compressor.GetDecimalPrecision(enumCompressor.CondensingTemperature))
            tbProposedDischargePressure.Text = UtilModule.FormatNumber(mobjProposedEquip.CompressorDischargePressure.Value(DischargePressureUnit), Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargePressure))

            'Update Display for case Reciprocating
            If mobjProposedEquip.CompressorType = Parser.CompressorType.Reciprocating Then
                ' The proposed column uses the same shared discharge temperature combo box as the
                ' base column, so both columns show one unit.
                tbProposedDischargeTemperature.Text = UtilModule.FormatNumber(mobjProposedEquip.CompressorDischargeTemperature.Value(UcCoolDischargeTemperature.ComboBox1.SelectedItem), Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargeTemperature))
            End If
            ' As in the base half, the counterpart box is chosen from the proposed combo box text
            ' rather than the model property.
            Select Case Parser.ParseCompressorEfficiencyCalculation(cboProposedCalculationMethod.Text)
                Case Parser.CompressorEfficiencyCalculation.IsentropicEfficiency
                    tbProposedSpecificConsumption.Text = UtilModule.FormatNumber(CType(mobjModelProposed.Room, RefrigerationRoom).CompressorSpecificConsumption(Me.Name).Value(sconsumptionUnit), Compressor.GetDecimalPrecision(enumCompressor.SpecificConsumption))
                Case Parser.CompressorEfficiencyCalculation.SpecificConsumption
                    tbProposedIsentropicEfficiency.Text = UtilModule.FormatNumber(mobjProposedEquip.IsentropicEfficiency, Compressor.GetDecimalPrecision(enumCompressor.IsentropicEfficiency))
                Case Parser.CompressorEfficiencyCalculation.BasedOnMotorSize
                    ' Specific consumption comes from the proposed room, keyed by this form's
                    ' Name, in the same unit as the base column.
                    tbProposedSpecificConsumption.Text = UtilModule.FormatNumber(CType(mobjModelProposed.Room, RefrigerationRoom).CompressorSpecificConsumption(Me.Name).Value(sconsumptionUnit), Compressor.GetDecimalPrecision(enumCompressor.SpecificConsumption))
                    tbProposedCompressorCapacity.Text = UtilModule.FormatNumber(mobjProposedEquip.CompressorCapacity.Value(CoolingCapacity), Compressor.GetDecimalPrecision(enumCompressor.CompressorCapacity))
            End Select
            ' The calculated average load is shown only when the proposed case is based on the
            ' base case. It is formatted as a percentage with one decimal and looked up by the
            ' equipment's Name, not the form's Name. Otherwise the box keeps its previous text.
            If mobjProposedEquip.IsCalculBasedOnBaseCase Then
                tbProposedAverageLoadCalculated.Text = UtilModule.FormatPercentage(CType(mobjModelProposed.Room, RefrigerationRoom).CompressorAverageLoadBasedOnBaseCase(mobjProposedEquip.Name), 1)
            End If
        End If


        ' After this line neither displaying flag is set, so the label and help updates below run
        ' outside both.
        mboolIsDisplayingInProposed = False


        ' Labels and help are refreshed only after both columns are written, so they see the final
        ' control state.
        UpdateFormLabels()
        UpdateHelpInfo()
        ' The copy combo box is told separately whether each side exists, using the same Nothing
        ' checks that chose which halves ran.
        UcEquipmentBar1.UpdateCopyCombobox(Not mobjBaseEquip Is Nothing, Not mobjProposedEquip Is Nothing)

        ' The colour theme is applied last so that it covers every control the steps above may
        ' have changed.
        GalviNor.Util.Form.ColorTheme.RefreshControlBackColor(Me, mobjRefrigerationController.MainController.ColorTheme)

    End Sub

#End Region

End Class
End Namespace
