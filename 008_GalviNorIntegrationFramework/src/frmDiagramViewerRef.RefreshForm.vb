' Refreshes the compressor diagram form from the model. It recalculates the base-case compressor
' and, when the proposed case is shown, the proposed compressor, then writes their inputs and
' results into one shared set of text boxes and combo boxes. Each value is shown in the unit the
' unit manager currently selects. The proposed pass runs after the base pass and writes to the
' same controls, so its values replace the base values on screen. Once values are in place, the
' compressor-type and oil-cooling combo selections pick a background diagram from the menu strip
' items and move four labels to fit it. Captions, help text and colour theme are then refreshed,
' with mboolIsDisplayingInBase held True during each pass.
#Region "Imports Statements"

Imports GalviNor.Integration.Framework.BaseFramework

Imports GalviNor.Integration.Framework.Refrigeration
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Util.Numeric
Imports GalviNor.Util.Settings
Imports GalviNor.Units
Imports GalviNor.Util.Unit
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util
Imports GalviNor.Util.Form
Imports System.Drawing
Imports System.Windows.Forms
Imports GalviNor.Units.UnitUtil
#End Region

Partial Public Class frmDiagramViewerRef
    Inherits System.Windows.Forms.Form
    Implements BaseFramework.View.IForm
    Implements BaseFramework.View.IMultiLangualForm

#Region "IForm"
    ''' <summary>
    ''' Implements IForm.RefreshForm and both recalculates and redraws, so each call reruns the
    ''' compressor calculation. Me.Name is the key for every room lookup below, so the form must
    ''' carry the same name as its equipment in the room.
    ''' </summary>
    Public Sub RefreshForm() Implements BaseFramework.View.IForm.RefreshForm
        ' While a rename is in progress the whole refresh is skipped, leaving the flags, the
        ' controls and the stored results exactly as they were.
        If mboolIsRenaming Then
            Exit Sub
        End If
        ' Raised before any control is written, so code that reads this flag while the controls
        ' below are being filled sees True.
        mboolIsDisplayingInBase = True

        ' Each unit is looked up once, by its index for the compressor equipment type, and reused
        ' for the combo box and for both the base and proposed values of that quantity. Swapping
        ' two indexes would therefore show one quantity converted into another quantity's unit.
        Dim aUnitCompressorCapacity As AUnit = mobjRefrigerationController.UnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 19)
        Dim aUnitCompressorCapacityRefLoadReduction As AUnit = mobjRefrigerationController.UnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 27)
        Dim aUnitSuctionPressure As AUnit = mobjRefrigerationController.UnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 9)
        Dim aUnitCondenserPressure As AUnit = mobjRefrigerationController.UnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 13)
        Dim aUnitEvaporatorPressure As AUnit = mobjRefrigerationController.UnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 21)
        Dim aUnitEvaporatorSuperheat As AUnit = mobjRefrigerationController.UnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 10)
        Dim aUnitHeatIngress As AUnit = mobjRefrigerationController.UnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 12)
        Dim aUnitDischargeTemperature As AUnit = mobjRefrigerationController.UnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 15)
        Dim aUnitCondenserSubcooling As AUnit = mobjRefrigerationController.UnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 16)
        Dim aUnitOilReturnTemperature As AUnit = mobjRefrigerationController.UnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 17)
        Dim aUnitMotorSize As AUnit = mobjRefrigerationController.UnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 20)
        Dim aUnitDPDischargeLine As AUnit = mobjRefrigerationController.UnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 14)
        Dim aUnitDPSuctionLine As AUnit = mobjRefrigerationController.UnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 11)
        Dim aUnitCompressorSpecificConsumption As AUnit = mobjRefrigerationController.UnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 6)
        Dim aUnitSaturatedEvaporatoreTemp As AUnit = mobjRefrigerationController.UnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 22)
        Dim aUnitTemperatureCompressorInlet As AUnit = mobjRefrigerationController.UnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 23)
        Dim aUnitCondensingTemperature As AUnit = mobjRefrigerationController.UnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 24)
        Dim aUnitDischargePressure As AUnit = mobjRefrigerationController.UnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 25)
        ' Selecting the unit in each control's combo keeps the displayed unit in step with the
        ' unit used to convert the numbers below. The discharge-temperature combo is read back
        ' later for reciprocating compressors.
        UcCoolCompressorCapacity.ComboBox1.SelectedItem = aUnitCompressorCapacity
        UcCoolRefrigerationLoadReduction.ComboBox1.SelectedItem = aUnitCompressorCapacityRefLoadReduction
        UcCoolSuctionPressure.ComboBox1.SelectedItem = aUnitSuctionPressure
        UcCoolCondenserPressure.ComboBox1.SelectedItem = aUnitCondenserPressure
        UcCoolEvaporatorPressure.ComboBox1.SelectedItem = aUnitEvaporatorPressure
        UcCoolEvaporatorSuperheat.ComboBox1.SelectedItem = aUnitEvaporatorSuperheat
        UcCoolHeatIngress.ComboBox1.SelectedItem = aUnitHeatIngress
        UcCoolDischargeTemperature.ComboBox1.SelectedItem = aUnitDischargeTemperature
        UcCoolCondenserSubcooling.ComboBox1.SelectedItem = aUnitCondenserSubcooling
        UcCoolOilReturnTemperature.ComboBox1.SelectedItem = aUnitOilReturnTemperature
        UcCoolMotorSize.ComboBox1.SelectedItem = aUnitMotorSize
        UcCoolPressureDropInDischargeLine.ComboBox1.SelectedItem = aUnitDPDischargeLine
        UcCoolPressureDropInSuctionLine.ComboBox1.SelectedItem = aUnitDPSuctionLine
        UcCoolSaturatedEvaporatorTemperature.ComboBox1.SelectedItem = aUnitSaturatedEvaporatoreTemp
        UcCoolTemperatureAtCompressorInlet.ComboBox1.SelectedItem = aUnitTemperatureCompressorInlet
        UcCoolCondensingTemperature.ComboBox1.SelectedItem = aUnitCondensingTemperature
        UcCoolDischargePressure.ComboBox1.SelectedItem = aUnitDischargePressure
        UcCoolSpecificConsumption.ComboBox1.SelectedItem = aUnitCompressorSpecificConsumption
        ' Skipped when no base equipment is attached, which leaves whatever earlier refreshes put
        ' in the text boxes.
        If (Not mobjBaseEquip Is Nothing) Then
            ' The base room recalculates the equipment named like this form, and the result, cast
            ' to CompressorResults, is stored on the equipment before any output property is read
            ' below.
            mobjBaseEquip.CompressorResults = CType(mobjModelBase.Room.CalculateEquipment(Me.Name, BaseEquipmentType.COMPRESSORREFRIGERATION), CompressorResults)
            ' Title, inputs and the four combos are rewritten only when
            ' mboolSomethingChangingInBase is False. Otherwise they keep their current contents
            ' and only the calculated outputs after this block are refreshed.
            If (Not mboolSomethingChangingInBase) Then
                Me.Text = ResourcesUtil.GetString(STR_COMPRESSOR) + " - " + mobjBaseEquip.Name
                UcEquipmentBar1.Title = ResourcesUtil.GetString(STR_COMPRESSOR) + " - " + mobjBaseEquip.Name
                ' Each value is converted with Value(unit) into the unit chosen above and
                ' formatted with the decimal count Compressor.GetDecimalPrecision gives for that
                ' field. Average load, operating hours and motor efficiency are formatted without
                ' a unit.
                tbBaseAverageLoad.Text = FormatNumber(mobjBaseEquip.AverageLoad, Compressor.GetDecimalPrecision(enumCompressor.AverageLoad))
                tbBaseOperatingHours.Text = FormatNumber(mobjBaseEquip.OperatingHours, Compressor.GetDecimalPrecision(enumCompressor.OperatingHours))
                tbBaseSuctionPressure.Text = FormatNumber(mobjBaseEquip.SuctionPressure.Value(CType(aUnitSuctionPressure, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.SuctionPressure))
                tbBaseEvaporatorSuperheat.Text = FormatNumber(mobjBaseEquip.EvaporatorSuperheat.Value(CType(aUnitEvaporatorSuperheat, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.EvaporatedSuperheat))
                tbBasePressureDropInSuctionLine.Text = FormatNumber(mobjBaseEquip.PaSuctionLosses.Value(CType(aUnitDPSuctionLine, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.PressureDropInSuctionLine))
                tbBaseHeatIngress.Text = FormatNumber(mobjBaseEquip.HeatIngress.Value(CType(aUnitHeatIngress, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.HeatIngress))
                tbBaseCondenserPressure.Text = FormatNumber(mobjBaseEquip.CondenserPressure.Value(CType(aUnitCondenserPressure, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.CondenserPressure))
                tbBasePressureDropInDischargeLine.Text = FormatNumber(mobjBaseEquip.PaDischLosses.Value(CType(aUnitDPDischargeLine, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.PressureDropInDischargeLine))
                tbBaseCondenserSubcooling.Text = FormatNumber(mobjBaseEquip.CondenserSubcooling.Value(CType(aUnitCondenserSubcooling, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.CondenserSubcooling))
                tbBaseOilReturnTemp.Text = FormatNumber(mobjBaseEquip.OilReturnTemperature.Value(CType(aUnitOilReturnTemperature, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.OilReturnTemperature))
                tbBaseMotorEfficiency.Text = FormatNumber(mobjBaseEquip.MotorEff, Compressor.GetDecimalPrecision(enumCompressor.MotorEfficiency))
                tbBaseMotorSize.Text = FormatNumber(mobjBaseEquip.MotorSize.Value(CType(aUnitMotorSize, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.MotorSize))
                ' Combos are selected by the display string of the enum value. The later method
                ' parse and the diagram selection compare against these same strings.
                cboBaseRefrigerant.SelectedItem = RefrigerantToString(mobjBaseEquip.Refrigerant)
                cboBaseCompressorType.SelectedItem = CompressorTypeToString(mobjBaseEquip.CompressorType)
                cboBaseCalculationMethod.SelectedItem = CompressorEfficiencyCalculationToString(mobjBaseEquip.CalculationMethod)
                cboBaseOilCoolingType.SelectedItem = OilcoolingTypeToString(mobjBaseEquip.Oil_Cooling)
            End If
            ' Eff_Load goes into whichever box matches the stored calculation method. It is shown
            ' as an efficiency for the isentropic and motor-size methods, or converted to the
            ' specific-consumption unit for the specific-consumption method.
            Select Case mobjBaseEquip.CalculationMethod
                Case CompressorEfficiencyCalculation.IsentropicEfficiency, CompressorEfficiencyCalculation.BasedOnMotorSize
                    tbBaseIsentropicEfficiency.Text = FormatNumber(CType(mobjBaseEquip.Eff_Load, AMeasure), Compressor.GetDecimalPrecision(enumCompressor.IsentropicEfficiency))
                Case CompressorEfficiencyCalculation.SpecificConsumption
                    tbBaseSpecificConsumption.Text = FormatNumber(mobjBaseEquip.Eff_Load.Value(CType(aUnitCompressorSpecificConsumption, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.SpecificConsumption))
            End Select

            ' These calculated outputs are written whether or not the inputs were, so they always
            ' reflect the recalculation above.
            tbBaseCompressorCapacity.Text = FormatNumber(mobjBaseEquip.CompressorCapacity.Value(CType(aUnitCompressorCapacity, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.CompressorCapacity))
            tbBaseDischargeTemperature.Text = FormatNumber(mobjBaseEquip.DischargeTemperature.Value(CType(aUnitDischargeTemperature, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargeTemperature))
            tbBaseEvaporatorPressure.Text = FormatNumber(mobjBaseEquip.EvaporatorPressure.Value(CType(aUnitEvaporatorPressure, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.EvaporatorPressure))
            txtBaseSaturatedEvaporatorTemp.Text = FormatNumber(mobjBaseEquip.Tsat_evaporator.Value(CType(aUnitSaturatedEvaporatoreTemp, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.SaturatedEvaporatorTemperature))
            tbBaseTemperatureCompressorInlet.Text = FormatNumber(mobjBaseEquip.T1_Gas.Value(CType(aUnitTemperatureCompressorInlet, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.TemperatureAtCompressorInlet))
            txtBaseCondensingTemperature.Text = FormatNumber(mobjBaseEquip.CondensingTemperatureAtCondenser.Value(CType(aUnitCondensingTemperature, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.CondensingTemperature))
            tbBaseDischargePressure.Text = FormatNumber(mobjBaseEquip.CompressorDischargePressure.Value(CType(aUnitDischargePressure, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargePressure))
            ' For reciprocating compressors the discharge temperature just written is replaced by
            ' CompressorDischargeTemperature. Its unit is read back from the combo, which was set
            ' to aUnitDischargeTemperature above, so both writes use the same unit.
            If mobjBaseEquip.CompressorType = Parser.CompressorType.Reciprocating Then
                tbBaseDischargeTemperature.Text = FormatNumber(mobjBaseEquip.CompressorDischargeTemperature.Value(CType(UcCoolDischargeTemperature.ComboBox1.SelectedItem, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargeTemperature))
            End If
            ' This selection parses the method from the combo text, not the equipment, so while
            ' the inputs are not rewritten it follows the on-screen choice. It fills the
            ' counterpart of the box written above. For example, with the isentropic method the
            ' efficiency came from Eff_Load and the specific consumption now comes from the room's
            ' CompressorSpecificConsumption for this form's name.
            Select Case Parser.ParseCompressorEfficiencyCalculation(cboBaseCalculationMethod.Text)
                Case CompressorEfficiencyCalculation.IsentropicEfficiency
                    tbBaseSpecificConsumption.Text = FormatNumber((CType(mobjModelBase.Room, RefrigerationRoom)).CompressorSpecificConsumption(Me.Name).Value(CType(aUnitCompressorSpecificConsumption, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.SpecificConsumption))
                Case CompressorEfficiencyCalculation.SpecificConsumption
                    tbBaseIsentropicEfficiency.Text = FormatNumber(mobjBaseEquip.IsentropicEfficiency, Compressor.GetDecimalPrecision(enumCompressor.IsentropicEfficiency))
                ' For the motor-size method the capacity box is written again from
                ' CompressorCapacity, after the specific consumption.
                Case CompressorEfficiencyCalculation.BasedOnMotorSize
                    tbBaseSpecificConsumption.Text = FormatNumber((CType(mobjModelBase.Room, RefrigerationRoom)).CompressorSpecificConsumption(Me.Name).Value(CType(aUnitCompressorSpecificConsumption, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.SpecificConsumption))
                    tbBaseCompressorCapacity.Text = FormatNumber(mobjBaseEquip.CompressorCapacity.Value(CType(aUnitCompressorCapacity, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.CompressorCapacity))
            End Select
        End If

        ' The flag is lowered and at once raised again, so it stays True through the proposed pass
        ' as well.
        mboolIsDisplayingInBase = False

        mboolIsDisplayingInBase = True
        ' The proposed pass runs only when showBase is False and proposed equipment exists. It
        ' targets the same tbBase* controls, combos and title. With both equipments present,
        ' tbBaseCompressorCapacity, for example, ends up showing the proposed capacity and the
        ' title shows the proposed name.
        If Not (showBase) And Not (mobjProposedEquip Is Nothing) Then
            ' Recalculated in the proposed model's room, keyed by the same form name as the base
            ' pass.
            mobjProposedEquip.CompressorResults = CType(mobjModelProposed.Room.CalculateEquipment(Me.Name, BaseEquipmentType.COMPRESSORREFRIGERATION), CompressorResults)
            If (Not mboolSomethingChangingInBase) Then
                Me.Text = ResourcesUtil.GetString(STR_COMPRESSOR) + " - " + mobjProposedEquip.Name
                UcEquipmentBar1.Title = ResourcesUtil.GetString(STR_COMPRESSOR) + " - " + mobjProposedEquip.Name

                tbBaseAverageLoad.Text = FormatNumber(mobjProposedEquip.AverageLoad, Compressor.GetDecimalPrecision(enumCompressor.AverageLoad))
                tbBaseOperatingHours.Text = FormatNumber(mobjProposedEquip.OperatingHours, Compressor.GetDecimalPrecision(enumCompressor.OperatingHours))
                tbBaseSuctionPressure.Text = FormatNumber(mobjProposedEquip.SuctionPressure.Value(CType(aUnitSuctionPressure, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.SuctionPressure))
                tbBaseEvaporatorSuperheat.Text = FormatNumber(mobjProposedEquip.EvaporatorSuperheat.Value(CType(aUnitEvaporatorSuperheat, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.EvaporatedSuperheat))
                tbBasePressureDropInSuctionLine.Text = FormatNumber(mobjProposedEquip.PaSuctionLosses.Value(CType(aUnitDPSuctionLine, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.PressureDropInSuctionLine))
                tbBaseHeatIngress.Text = FormatNumber(mobjProposedEquip.HeatIngress.Value(CType(aUnitHeatIngress, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.HeatIngress))
                tbBaseCondenserPressure.Text = FormatNumber(mobjProposedEquip.CondenserPressure.Value(CType(aUnitCondenserPressure, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.CondenserPressure))
                tbBasePressureDropInDischargeLine.Text = FormatNumber(mobjProposedEquip.PaDischLosses.Value(CType(aUnitDPDischargeLine, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.PressureDropInDischargeLine))
                tbBaseCondenserSubcooling.Text = FormatNumber(mobjProposedEquip.CondenserSubcooling.Value(CType(aUnitCondenserSubcooling, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.CondenserSubcooling))
                tbBaseOilReturnTemp.Text = FormatNumber(mobjProposedEquip.OilReturnTemperature.Value(CType(aUnitOilReturnTemperature, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.OilReturnTemperature))
                tbBaseMotorEfficiency.Text = FormatNumber(mobjProposedEquip.MotorEff, Compressor.GetDecimalPrecision(enumCompressor.MotorEfficiency))
                tbBaseMotorSize.Text = FormatNumber(mobjProposedEquip.MotorSize.Value(CType(aUnitMotorSize, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.MotorSize))
                cboBaseRefrigerant.SelectedItem = RefrigerantToString(mobjProposedEquip.Refrigerant)
                cboBaseCompressorType.SelectedItem = CompressorTypeToString(mobjProposedEquip.CompressorType)
                cboBaseCalculationMethod.SelectedItem = CompressorEfficiencyCalculationToString(mobjProposedEquip.CalculationMethod)
                cboBaseOilCoolingType.SelectedItem = OilcoolingTypeToString(mobjProposedEquip.Oil_Cooling)
                ' The load-reduction box belongs to the proposed case only and is written only
                ' inside this guard, in the aUnitCompressorCapacityRefLoadReduction unit.
                tbProposedRefrigerationLoadReduction.Text = FormatNumber(mobjProposedEquip.RefrigerationLoadReduction.Value(CType(aUnitCompressorCapacityRefLoadReduction, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.RefrigerationLoadReduction))
            End If
            Select Case mobjProposedEquip.CalculationMethod
                Case CompressorEfficiencyCalculation.IsentropicEfficiency, CompressorEfficiencyCalculation.BasedOnMotorSize
                    tbBaseIsentropicEfficiency.Text = FormatNumber(CType(mobjProposedEquip.Eff_Load, AMeasure), Compressor.GetDecimalPrecision(enumCompressor.IsentropicEfficiency))
                Case CompressorEfficiencyCalculation.SpecificConsumption
                    tbBaseSpecificConsumption.Text = FormatNumber(mobjProposedEquip.Eff_Load.Value(CType(aUnitCompressorSpecificConsumption, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.SpecificConsumption))
            End Select
            ' The based-on-base-case checkbox is set from the equipment on every proposed pass,
            ' regardless of mboolSomethingChangingInBase.
            cbProposedBasedOnBaseCase.Checked = mobjProposedEquip.IsCalculBasedOnBaseCase
            tbBaseCompressorCapacity.Text = FormatNumber(mobjProposedEquip.CompressorCapacity.Value(CType(aUnitCompressorCapacity, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.CompressorCapacity))
            tbBaseDischargeTemperature.Text = FormatNumber(mobjProposedEquip.DischargeTemperature.Value(CType(aUnitDischargeTemperature, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargeTemperature))
            tbBaseEvaporatorPressure.Text = FormatNumber(mobjProposedEquip.EvaporatorPressure.Value(CType(aUnitEvaporatorPressure, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.EvaporatorPressure))
            txtBaseSaturatedEvaporatorTemp.Text = FormatNumber(mobjProposedEquip.Tsat_evaporator.Value(CType(aUnitSaturatedEvaporatoreTemp, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.SaturatedEvaporatorTemperature))
            tbBaseTemperatureCompressorInlet.Text = FormatNumber(mobjProposedEquip.T1_Gas.Value(CType(aUnitTemperatureCompressorInlet, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.TemperatureAtCompressorInlet))
            txtBaseCondensingTemperature.Text = FormatNumber(mobjProposedEquip.CondensingTemperatureAtCondenser.Value(CType(aUnitCondensingTemperature, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.CondensingTemperature))
            tbBaseDischargePressure.Text = FormatNumber(mobjProposedEquip.CompressorDischargePressure.Value(CType(aUnitDischargePressure, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargePressure))
            If mobjProposedEquip.CompressorType = Parser.CompressorType.Reciprocating Then
                tbBaseDischargeTemperature.Text = FormatNumber(mobjProposedEquip.CompressorDischargeTemperature.Value(CType(UcCoolDischargeTemperature.ComboBox1.SelectedItem, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargeTemperature))
            End If
            ' As in the base pass, the method comes from the combo text, but the specific
            ' consumption is read from the proposed room.
            Select Case Parser.ParseCompressorEfficiencyCalculation(cboBaseCalculationMethod.Text)
                Case CompressorEfficiencyCalculation.IsentropicEfficiency
                    tbBaseSpecificConsumption.Text = FormatNumber((CType(mobjModelProposed.Room, RefrigerationRoom)).CompressorSpecificConsumption(Me.Name).Value(CType(aUnitCompressorSpecificConsumption, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.SpecificConsumption))
                Case CompressorEfficiencyCalculation.SpecificConsumption
                    tbBaseIsentropicEfficiency.Text = FormatNumber(mobjProposedEquip.IsentropicEfficiency, Compressor.GetDecimalPrecision(enumCompressor.IsentropicEfficiency))
                Case CompressorEfficiencyCalculation.BasedOnMotorSize
                    tbBaseSpecificConsumption.Text = FormatNumber((CType(mobjModelProposed.Room, RefrigerationRoom)).CompressorSpecificConsumption(Me.Name).Value(CType(aUnitCompressorSpecificConsumption, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.SpecificConsumption))
                    tbBaseCompressorCapacity.Text = FormatNumber(mobjProposedEquip.CompressorCapacity.Value(CType(aUnitCompressorCapacity, AMeasure.Unit)), Compressor.GetDecimalPrecision(enumCompressor.CompressorCapacity))
            End Select
            ' When the proposed calculation is based on the base case, the average load is
            ' replaced by the proposed room's CompressorAverageLoadBasedOnBaseCase, formatted as a
            ' percentage. This runs outside the input guard, so the box shows the percentage even
            ' when the other inputs were left untouched.
            If (mobjProposedEquip.IsCalculBasedOnBaseCase = True) Then
                tbBaseAverageLoad.Text = FormatPercentage(CType(mobjModelProposed.Room, RefrigerationRoom).CompressorAverageLoadBasedOnBaseCase(mobjProposedEquip.Name), 1)
            End If
        End If
        ' Lowered once both passes have finished writing controls.
        mboolIsDisplayingInBase = False

        ' Label1 shows the form's name and Labels 2 to 4 take localized captions from resources.
        ' All four are positioned over the diagram below.
        Label1.Text = Me.Name
        Label2.Text = ResourcesUtil.GetString(STR_LABEL_CONDENSER)
        Label3.Text = ResourcesUtil.GetString(STR_LABEL_HP_TANK)
        Label4.Text = ResourcesUtil.GetString(STR_LABEL_BP_TANK)
        ' The diagram follows the type and oil-cooling combos, which hold the last equipment
        ' written to them. Each case takes the background image of a fixed MenuStrip1 item and
        ' moves the four labels to pixel positions fitted to that image. For example, a twin-screw
        ' compressor with liquid injection uses item 2 and puts Label1 at (355, 339). Any other
        ' combination leaves the previous image and label positions unchanged.
        If cboBaseCompressorType.SelectedItem = CompressorTypeToString(GalviNor.Integration.Framework.BaseFramework.Parser.CompressorType.Reciprocating) Then
            Me.BackgroundImage = MenuStrip1.Items.Item(0).BackgroundImage
            Label1.Location = New Point(342, 297)
            Label2.Location = New Point(518, 217)
            Label3.Location = New Point(623, 325)
            Label4.Location = New Point(698, 427)
        ElseIf cboBaseCompressorType.SelectedItem = CompressorTypeToString(GalviNor.Integration.Framework.BaseFramework.Parser.CompressorType.SingleScrew) Or cboBaseCompressorType.SelectedItem = CompressorTypeToString(GalviNor.Integration.Framework.BaseFramework.Parser.CompressorType.TwinScrew) Then
            If cboBaseOilCoolingType.SelectedItem = OilcoolingTypeToString(GalviNor.Integration.Framework.BaseFramework.Parser.OilcoolingType.Thermosiphon) Then
                Label1.Location = New Point(345, 304)
                Label2.Location = New Point(523, 210)
                Label3.Location = New Point(627, 318)
                Label4.Location = New Point(701, 420)
                Me.BackgroundImage = MenuStrip1.Items.Item(1).BackgroundImage
            ElseIf cboBaseOilCoolingType.SelectedItem = OilcoolingTypeToString(GalviNor.Integration.Framework.BaseFramework.Parser.OilcoolingType.LiquidInjection) Then
                Me.BackgroundImage = MenuStrip1.Items.Item(2).BackgroundImage
                Label1.Location = New Point(355, 339)
                Label2.Location = New Point(528, 197)
                Label3.Location = New Point(630, 333)
                Label4.Location = New Point(702, 434)
            ElseIf cboBaseOilCoolingType.SelectedItem = OilcoolingTypeToString(GalviNor.Integration.Framework.BaseFramework.Parser.OilcoolingType.ExternalCooler) Then
                Me.BackgroundImage = MenuStrip1.Items.Item(3).BackgroundImage
                Label1.Location = New Point(342, 296)
                Label2.Location = New Point(528, 207)
                Label3.Location = New Point(639, 324)
                Label4.Location = New Point(718, 414)
            End If
        End If
        ' Captions, help information and control back colours are refreshed last, after image and
        ' label positions are set, using the colour theme held by the main controller.
        UpdateFormLabels()
        UpdateHelpInfo()
        GalviNor.Util.Form.ColorTheme.RefreshControlBackColor(Me, mobjRefrigerationController.MainController.ColorTheme)
    End Sub
#End Region

End Class
