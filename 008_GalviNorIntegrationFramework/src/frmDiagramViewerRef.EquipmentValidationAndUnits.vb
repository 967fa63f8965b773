' Reads the refrigeration compressor inputs typed on the diagram viewer form into either the base
' or the proposed equipment object, pairing each number with the unit picked in its unit combo. It
' also handles unit changes for three of those fields. ValidateEquipment moves data from the text
' boxes into mobjBaseEquip or mobjProposedEquip, and text that will not parse becomes
' Decimal.MinValue instead of raising an error. The unit-changed handlers run the other way: they
' record the new unit in the controller's unit manager, re-express the current base and proposed
' values in that unit, pass both to the refrigeration controller with their own models, and then
' call RefreshForm. All of them share the equipment fields, the two models and the
' mboolIsDisplayingInBase flag, which silences the handlers while it is set.
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.Framework.Refrigeration
Imports GalviNor.Integration.Framework.BaseFramework.Manager
Imports GalviNor.Units


Partial Public Class frmDiagramViewerRef
    Inherits System.Windows.Forms.Form
    Implements BaseFramework.View.IMultiLangualForm, BaseFramework.View.IForm

#Region "OutsideControl"
    ''' <summary>
    ''' Copies the form's compressor fields into the base equipment when IsProposed is False, or
    ''' into the proposed equipment otherwise. lboolIsValid is never reassigned, so the caller
    ''' always gets True. A bad entry shows up only as a Decimal.MinValue value on the equipment
    ''' object.
    ''' </summary>
    Public Function ValidateEquipment(ByVal IsProposed As Boolean) As Boolean
        Dim lboolIsValid As Boolean = True
        ' ldecOut is shared by every parse below. Each TryParse overwrites it, and on failure only
        ' the Decimal.MinValue branch runs, so a value from one field never reaches another.
        Dim ldecOut As Decimal = Decimal.MinValue

        ' SelectedItem is cast to AUnit, so each unit combo must hold AUnit items. An empty
        ' selection gives Nothing, which is handled just below.
        Dim lunitEvapSuperheat As AUnit = CType(UcCoolEvaporatorSuperheat.ComboBox1.SelectedItem, AUnit)
        Dim lunitHeatIngress As AUnit = CType(UcCoolHeatIngress.ComboBox1.SelectedItem, AUnit)
        Dim lunitDischargeTemperature As AUnit = CType(UcCoolDischargeTemperature.ComboBox1.SelectedItem, AUnit)
        Dim lunitCondenserSubcooling As AUnit = CType(UcCoolCondenserSubcooling.ComboBox1.SelectedItem, AUnit)
        Dim lunitOilReturnTemperature As AUnit = CType(UcCoolOilReturnTemperature.ComboBox1.SelectedItem, AUnit)
        Dim lunitSuctionPressure As AUnit = CType(UcCoolSuctionPressure.ComboBox1.SelectedItem, AUnit)
        Dim lunitCondenserPressure As AUnit = CType(UcCoolCondenserPressure.ComboBox1.SelectedItem, AUnit)
        Dim lunitCompressorCapacity As AUnit = CType(UcCoolCompressorCapacity.ComboBox1.SelectedItem, AUnit)
        Dim lunitRefrigerationLoadReduction As AUnit = CType(UcCoolRefrigerationLoadReduction.ComboBox1.SelectedItem, AUnit)
        Dim lunitMotorSize As AUnit = CType(UcCoolMotorSize.ComboBox1.SelectedItem, AUnit)
        Dim lunitPressureDropInDischargeLine As AUnit = CType(UcCoolPressureDropInDischargeLine.ComboBox1.SelectedItem, AUnit)
        Dim lunitPressureDropInSuctionLine As AUnit = CType(UcCoolPressureDropInSuctionLine.ComboBox1.SelectedItem, AUnit)
        Dim lunitSpecificConsumption As AUnit = CType(UcCoolSpecificConsumption.ComboBox1.SelectedItem, AUnit)

        ' Fallback units for combos with no selection. They differ per quantity (Celsius, psiG,
        ' tons of refrigeration, horsepower, psi, BhpPerTR), whereas the unit-changed handlers
        ' further down fall back to each type's BaseUnit.
        If lunitEvapSuperheat Is Nothing Then lunitEvapSuperheat = DeltaTemperature.Unit.Celsius
        If lunitHeatIngress Is Nothing Then lunitHeatIngress = DeltaTemperature.Unit.Celsius
        If lunitDischargeTemperature Is Nothing Then lunitDischargeTemperature = Temperature.Unit.Celsius
        If lunitCondenserSubcooling Is Nothing Then lunitCondenserSubcooling = DeltaTemperature.Unit.Celsius
        If lunitOilReturnTemperature Is Nothing Then lunitOilReturnTemperature = Temperature.Unit.Celsius
        If lunitSuctionPressure Is Nothing Then lunitSuctionPressure = Pressure.Unit.psiG
        If lunitCondenserPressure Is Nothing Then lunitCondenserPressure = Pressure.Unit.psiG
        If lunitCompressorCapacity Is Nothing Then lunitCompressorCapacity = CoolingLoad.Unit.TonRefrigeration
        If lunitRefrigerationLoadReduction Is Nothing Then lunitRefrigerationLoadReduction = CoolingLoad.Unit.TonRefrigeration
        If lunitMotorSize Is Nothing Then lunitMotorSize = ElectricPower.Unit.HorsePower
        If lunitPressureDropInDischargeLine Is Nothing Then lunitPressureDropInDischargeLine = PressureDrop.Unit.psi
        If lunitPressureDropInSuctionLine Is Nothing Then lunitPressureDropInSuctionLine = PressureDrop.Unit.psi
        If lunitSpecificConsumption Is Nothing Then lunitSpecificConsumption = SpecificConsumptionRefrigeration.Unit.BhpPerTR

        ' Base branch. The proposed branch below fills the same properties in the same order on
        ' mobjProposedEquip.
        If IsProposed = False Then


            ' When the method is BasedOnMotorSize, capacity is not read from the form, and the
            ' equipment keeps whatever CompressorCapacity it already had.
            If mobjBaseEquip.CalculationMethod <> CompressorEfficiencyCalculation.BasedOnMotorSize Then
                If Decimal.TryParse(tbBaseCompressorCapacity.Text, ldecOut) = False Then
                    ' The failure sentinel is built without a unit argument, while a good value
                    ' carries the selected unit. Code that checks for Decimal.MinValue has to
                    ' allow for that.
                    mobjBaseEquip.CompressorCapacity = New CoolingLoad(Decimal.MinValue)
                Else
                    mobjBaseEquip.CompressorCapacity = New CoolingLoad(ldecOut, lunitCompressorCapacity)
                End If
            End If
            ' mobjBaseEquip.AverageLoad is passed ByRef. Because it is a property, VB copies the
            ' parsed value back into it. On failure TryParse leaves 0, which is then replaced by
            ' Decimal.MinValue.
            If Decimal.TryParse(tbBaseAverageLoad.Text, mobjBaseEquip.AverageLoad) = False Then mobjBaseEquip.AverageLoad = Decimal.MinValue
            If Decimal.TryParse(tbBaseOperatingHours.Text, mobjBaseEquip.OperatingHours) = False Then mobjBaseEquip.OperatingHours = Decimal.MinValue
            ' Worked case: text "12.5" with psiG selected stores New Pressure(12.5, psiG). Text
            ' "abc" or an empty box stores New Pressure(Decimal.MinValue).
            If Decimal.TryParse(tbBaseSuctionPressure.Text, ldecOut) = False Then mobjBaseEquip.SuctionPressure = New Pressure(Decimal.MinValue) Else mobjBaseEquip.SuctionPressure = New Pressure(ldecOut, lunitSuctionPressure)

            If Decimal.TryParse(tbBaseEvaporatorSuperheat.Text, ldecOut) = False Then mobjBaseEquip.EvaporatorSuperheat = New DeltaTemperature(Decimal.MinValue) Else mobjBaseEquip.EvaporatorSuperheat = New DeltaTemperature(ldecOut, lunitEvapSuperheat)
            If Decimal.TryParse(tbBasePressureDropInSuctionLine.Text, ldecOut) = False Then mobjBaseEquip.PaSuctionLosses = New PressureDrop(Decimal.MinValue) Else mobjBaseEquip.PaSuctionLosses = New PressureDrop(ldecOut, lunitPressureDropInSuctionLine)
            If Decimal.TryParse(tbBaseHeatIngress.Text, ldecOut) = False Then mobjBaseEquip.HeatIngress = New DeltaTemperature(Decimal.MinValue) Else mobjBaseEquip.HeatIngress = New DeltaTemperature(ldecOut, lunitHeatIngress)
            If Decimal.TryParse(tbBaseCondenserPressure.Text, ldecOut) = False Then mobjBaseEquip.CondenserPressure = New Pressure(Decimal.MinValue) Else mobjBaseEquip.CondenserPressure = New Pressure(ldecOut, lunitCondenserPressure)
            If Decimal.TryParse(tbBaseDischargeTemperature.Text, ldecOut) = False Then mobjBaseEquip.DischargeTemperature = New Temperature(Decimal.MinValue) Else mobjBaseEquip.DischargeTemperature = New Temperature(ldecOut, lunitDischargeTemperature)
            If Decimal.TryParse(tbBasePressureDropInDischargeLine.Text, ldecOut) = False Then mobjBaseEquip.PaDischLosses = New PressureDrop(Decimal.MinValue) Else mobjBaseEquip.PaDischLosses = New PressureDrop(ldecOut, lunitPressureDropInDischargeLine)
            If Decimal.TryParse(tbBaseCondenserSubcooling.Text, ldecOut) = False Then mobjBaseEquip.CondenserSubcooling = New DeltaTemperature(Decimal.MinValue) Else mobjBaseEquip.CondenserSubcooling = New DeltaTemperature(ldecOut, lunitCondenserSubcooling)
            If Decimal.TryParse(tbBaseOilReturnTemp.Text, ldecOut) = False Then mobjBaseEquip.OilReturnTemperature = New Temperature(Decimal.MinValue) Else mobjBaseEquip.OilReturnTemperature = New Temperature(ldecOut, lunitOilReturnTemperature)

            ' Motor efficiency is a plain Decimal with no unit combo, so it is stored exactly as
            ' typed.
            If Decimal.TryParse(tbBaseMotorEfficiency.Text, mobjBaseEquip.MotorEff) = False Then mobjBaseEquip.MotorEff = Decimal.MinValue
            If Decimal.TryParse(tbBaseAverageLoad.Text, mobjBaseEquip.AverageLoad) = False Then mobjBaseEquip.AverageLoad = Decimal.MinValue

            ' Motor size is read whatever the calculation method. It is the input that matters
            ' when the method is BasedOnMotorSize and capacity is skipped.
            If Decimal.TryParse(tbBaseMotorSize.Text, ldecOut) = False Then mobjBaseEquip.MotorSize = New ElectricPower(Decimal.MinValue) Else mobjBaseEquip.MotorSize = New ElectricPower(ldecOut, lunitMotorSize)
            ' The method is parsed from the combo text here, but the capacity check above used the
            ' stored CalculationMethod. The two can differ if the combo changed and the equipment
            ' has not been updated yet.
            Select Case ParseCompressorEfficiencyCalculation(cboBaseCalculationMethod.Text)

                ' For these two methods, the isentropic efficiency box supplies Eff_Load in the
                ' type's BaseUnit. The selected specific-consumption unit is ignored here.
                Case CompressorEfficiencyCalculation.IsentropicEfficiency, CompressorEfficiencyCalculation.BasedOnMotorSize
                    If Decimal.TryParse(tbBaseIsentropicEfficiency.Text, ldecOut) = False Then mobjBaseEquip.Eff_Load = New SpecificConsumptionRefrigeration(Decimal.MinValue) Else mobjBaseEquip.Eff_Load = New SpecificConsumptionRefrigeration(ldecOut, SpecificConsumptionRefrigeration.Unit.BaseUnit)

                ' Only for this method is Eff_Load read from the specific-consumption box with the
                ' chosen unit. Any other parsed method leaves Eff_Load unchanged.
                Case CompressorEfficiencyCalculation.SpecificConsumption
                    If Decimal.TryParse(tbBaseSpecificConsumption.Text, ldecOut) = False Then mobjBaseEquip.Eff_Load = New SpecificConsumptionRefrigeration(Decimal.MinValue) Else mobjBaseEquip.Eff_Load = New SpecificConsumptionRefrigeration(ldecOut, lunitSpecificConsumption)
            End Select
        Else
            ' Same rule as the base branch: capacity is taken from the form only when the proposed
            ' equipment's method is not BasedOnMotorSize.
            If mobjProposedEquip.CalculationMethod <> CompressorEfficiencyCalculation.BasedOnMotorSize Then
                If Decimal.TryParse(tbBaseCompressorCapacity.Text, ldecOut) = False Then
                    mobjProposedEquip.CompressorCapacity = New CoolingLoad(Decimal.MinValue)
                Else
                    mobjProposedEquip.CompressorCapacity = New CoolingLoad(ldecOut, lunitCompressorCapacity)
                End If
            End If
            ' Load reduction is read only for proposed equipment flagged IsCalculBasedOnBaseCase.
            ' Otherwise its previous RefrigerationLoadReduction is kept.
            If mobjProposedEquip.IsCalculBasedOnBaseCase = True Then
                If Decimal.TryParse(tbProposedRefrigerationLoadReduction.Text, ldecOut) = False Then
                    mobjProposedEquip.RefrigerationLoadReduction = New CoolingLoad(Decimal.MinValue)
                Else
                    mobjProposedEquip.RefrigerationLoadReduction = New CoolingLoad(ldecOut, lunitRefrigerationLoadReduction)
                End If
            End If
            ' From here down, the fields mirror the base branch one for one, including the
            ' Decimal.MinValue sentinels for text that will not parse.
            If Decimal.TryParse(tbBaseAverageLoad.Text, mobjProposedEquip.AverageLoad) = False Then mobjProposedEquip.AverageLoad = Decimal.MinValue
            If Decimal.TryParse(tbBaseOperatingHours.Text, mobjProposedEquip.OperatingHours) = False Then mobjProposedEquip.OperatingHours = Decimal.MinValue
            If Decimal.TryParse(tbBaseSuctionPressure.Text, ldecOut) = False Then mobjProposedEquip.SuctionPressure = New Pressure(Decimal.MinValue) Else mobjProposedEquip.SuctionPressure = New Pressure(ldecOut, lunitSuctionPressure)


            If Decimal.TryParse(tbBaseEvaporatorSuperheat.Text, ldecOut) = False Then mobjProposedEquip.EvaporatorSuperheat = New DeltaTemperature(Decimal.MinValue) Else mobjProposedEquip.EvaporatorSuperheat = New DeltaTemperature(ldecOut, lunitEvapSuperheat)
            If Decimal.TryParse(tbBasePressureDropInSuctionLine.Text, ldecOut) = False Then mobjProposedEquip.PaSuctionLosses = New PressureDrop(Decimal.MinValue) Else mobjProposedEquip.PaSuctionLosses = New PressureDrop(ldecOut, lunitPressureDropInSuctionLine)
            If Decimal.TryParse(tbBaseHeatIngress.Text, ldecOut) = False Then mobjProposedEquip.HeatIngress = New DeltaTemperature(Decimal.MinValue) Else mobjProposedEquip.HeatIngress = New DeltaTemperature(ldecOut, lunitHeatIngress)
            If Decimal.TryParse(tbBaseCondenserPressure.Text, ldecOut) = False Then mobjProposedEquip.CondenserPressure = New Pressure(Decimal.MinValue) Else mobjProposedEquip.CondenserPressure = New Pressure(ldecOut, lunitCondenserPressure)
            If Decimal.TryParse(tbBaseDischargeTemperature.Text, ldecOut) = False Then mobjProposedEquip.DischargeTemperature = New Temperature(Decimal.MinValue) Else mobjProposedEquip.DischargeTemperature = New Temperature(ldecOut, lunitDischargeTemperature)
            If Decimal.TryParse(tbBasePressureDropInDischargeLine.Text, ldecOut) = False Then mobjProposedEquip.PaDischLosses = New PressureDrop(Decimal.MinValue) Else mobjProposedEquip.PaDischLosses = New PressureDrop(ldecOut, lunitPressureDropInDischargeLine)
            If Decimal.TryParse(tbBaseCondenserSubcooling.Text, ldecOut) = False Then mobjProposedEquip.CondenserSubcooling = New DeltaTemperature(Decimal.MinValue) Else mobjProposedEquip.CondenserSubcooling = New DeltaTemperature(ldecOut, lunitCondenserSubcooling)
            If Decimal.TryParse(tbBaseOilReturnTemp.Text, ldecOut) = False Then mobjProposedEquip.OilReturnTemperature = New Temperature(Decimal.MinValue) Else mobjProposedEquip.OilReturnTemperature = New Temperature(ldecOut, lunitOilReturnTemperature)

            If Decimal.TryParse(tbBaseMotorEfficiency.Text, mobjProposedEquip.MotorEff) = False Then mobjProposedEquip.MotorEff = Decimal.MinValue
            If Decimal.TryParse(tbBaseAverageLoad.Text, mobjProposedEquip.AverageLoad) = False Then mobjProposedEquip.AverageLoad = Decimal.MinValue

            If Decimal.TryParse(tbBaseMotorSize.Text, ldecOut) = False Then mobjProposedEquip.MotorSize = New ElectricPower(Decimal.MinValue) Else mobjProposedEquip.MotorSize = New ElectricPower(ldecOut, lunitMotorSize)
            ' Like the base branch, the Eff_Load source is chosen from cboBaseCalculationMethod's
            ' text, not from the proposed equipment's own CalculationMethod.
            Select Case ParseCompressorEfficiencyCalculation(cboBaseCalculationMethod.Text)
                Case CompressorEfficiencyCalculation.IsentropicEfficiency, CompressorEfficiencyCalculation.BasedOnMotorSize
                    If Decimal.TryParse(tbBaseIsentropicEfficiency.Text, ldecOut) = False Then mobjProposedEquip.Eff_Load = New SpecificConsumptionRefrigeration(Decimal.MinValue) Else mobjProposedEquip.Eff_Load = New SpecificConsumptionRefrigeration(ldecOut, SpecificConsumptionRefrigeration.Unit.BaseUnit)
                Case CompressorEfficiencyCalculation.SpecificConsumption
                    If Decimal.TryParse(tbBaseSpecificConsumption.Text, ldecOut) = False Then mobjProposedEquip.Eff_Load = New SpecificConsumptionRefrigeration(Decimal.MinValue) Else mobjProposedEquip.Eff_Load = New SpecificConsumptionRefrigeration(ldecOut, lunitSpecificConsumption)
            End Select
        End If
        ' The returned flag is still the True it was given at the start, since none of the parses
        ' above change it.
        Return lboolIsValid
    End Function

#End Region
    ''' <summary>
    ''' Handles a change of the compressor capacity unit. It stores the new unit, converts both
    ''' equipment objects' capacity into it, pushes both to the controller and redraws the form.
    ''' </summary>
    Private Sub CompressorCapacityUnitChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' While mboolIsDisplayingInBase is set, a combo change makes no change to the unit
        ' manager, the equipment or the display.
        If mboolIsDisplayingInBase = True Then Return

        Dim lunit As AUnit = CType(UcCoolCompressorCapacity.ComboBox1.SelectedItem, AUnit)
        ' With no selection, the CoolingLoad base unit is used, so the steps below always have a
        ' unit.
        If lunit Is Nothing Then lunit = CoolingLoad.Unit.BaseUnit

        ' Saves the choice under the compressor-refrigeration equipment type and the
        ' CompressorCapacity field, so the unit manager returns this unit for that field from now
        ' on.
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.COMPRESSORREFRIGERATION, Refrigeration.enumCompressor.CompressorCapacity, lunit)

        If mobjBaseEquip IsNot Nothing Then
            ' Value(lunit) gives the current capacity in the new unit, and the new CoolingLoad
            ' carries that unit. The physical quantity stays the same and only its stated unit
            ' changes. This assumes CompressorCapacity is already set.
            mobjBaseEquip.CompressorCapacity = New CoolingLoad(mobjBaseEquip.CompressorCapacity.Value(lunit), lunit)
            ' The base equipment goes to the controller with mobjModelBase, kept apart from the
            ' proposed model updated below.
            mobjRefrigerationController.UpdateEquipment(New Compressor(mobjBaseEquip, True), mobjModelBase, False)
        End If
        If mobjProposedEquip IsNot Nothing Then
            ' The proposed equipment is converted separately, so each side keeps its own value,
            ' now stated in the shared unit.
            mobjProposedEquip.CompressorCapacity = New CoolingLoad(mobjProposedEquip.CompressorCapacity.Value(lunit), lunit)
            mobjRefrigerationController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, False)
        End If
        ' Redraws after both updates, so the form shows the converted values in the new unit.
        RefreshForm()

    End Sub
    ''' <summary>
    ''' Same flow as the capacity handler, applied to RefrigerationLoadReduction. It converts that
    ''' field on both equipment objects, including base equipment, even though ValidateEquipment
    ''' reads this field only for proposed equipment.
    ''' </summary>
    Private Sub RefrigerationLoadReductionUnitChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mboolIsDisplayingInBase = True Then Return

        Dim lunit As AUnit = CType(UcCoolRefrigerationLoadReduction.ComboBox1.SelectedItem, AUnit)
        If lunit Is Nothing Then lunit = CoolingLoad.Unit.BaseUnit

        ' Stored under the RefrigerationLoadReduction field key, so this unit choice is separate
        ' from the capacity unit even though both use CoolingLoad units.
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.COMPRESSORREFRIGERATION, Refrigeration.enumCompressor.RefrigerationLoadReduction, lunit)

        If mobjBaseEquip IsNot Nothing Then
            ' Value(lunit) re-expresses the existing load reduction in the new unit before it is
            ' wrapped again. This needs RefrigerationLoadReduction to be set on the base
            ' equipment.
            mobjBaseEquip.RefrigerationLoadReduction = New CoolingLoad(mobjBaseEquip.RefrigerationLoadReduction.Value(lunit), lunit)
            mobjRefrigerationController.UpdateEquipment(New Compressor(mobjBaseEquip, True), mobjModelBase, False)
        End If
        If mobjProposedEquip IsNot Nothing Then
            mobjProposedEquip.RefrigerationLoadReduction = New CoolingLoad(mobjProposedEquip.RefrigerationLoadReduction.Value(lunit), lunit)
            ' The proposed side is updated against mobjModelProposed, matching the pairing used
            ' for capacity.
            mobjRefrigerationController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, False)
        End If
        RefreshForm()
    End Sub


    ''' <summary>
    ''' Handles a change of the condenser pressure unit with the same pattern: store the unit,
    ''' convert both sides, update the controller, refresh.
    ''' </summary>
    Private Sub CondenserPressureUnitChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mboolIsDisplayingInBase = True Then Return

        Dim lunit As AUnit = CType(UcCoolCondenserPressure.ComboBox1.SelectedItem, AUnit)
        ' The fallback here is Pressure's base unit, not the psiG that ValidateEquipment uses when
        ' the condenser pressure combo is empty.
        If lunit Is Nothing Then lunit = Pressure.Unit.Baseunit

        mobjRefrigerationController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.COMPRESSORREFRIGERATION, Refrigeration.enumCompressor.CondenserPressure, lunit)
        If mobjBaseEquip IsNot Nothing Then
            ' The current condenser pressure is stated in the newly chosen unit before it is
            ' passed on.
            mobjBaseEquip.CondenserPressure = New Pressure(mobjBaseEquip.CondenserPressure.Value(lunit), lunit)
            mobjRefrigerationController.UpdateEquipment(New Compressor(mobjBaseEquip, True), mobjModelBase, False)
        End If
        If mobjProposedEquip IsNot Nothing Then
            mobjProposedEquip.CondenserPressure = New Pressure(mobjProposedEquip.CondenserPressure.Value(lunit), lunit)
            mobjRefrigerationController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, False)
        End If
        ' A single refresh after both sides are updated keeps the displayed base and proposed
        ' pressures in the same unit.
        RefreshForm()
    End Sub


End Class
