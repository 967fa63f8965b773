' Fills the general-information form from the project record and the built-in and custom fuel
' lists, and shows each fuel's values in the unit chosen in its combo box. InitializeComboUnits
' fills the unit combos and preselects each fuel's current unit. RefreshPremadeFuels later reads
' those selections back to format costs and CO2, and falls back to a default unit when a lookup
' yields Nothing. RefreshCustomFuels tears down every dynamic custom-fuel row through
' RemoveCustomControl and rebuilds one row per custom fuel. The shared flag mboolIsLoading is
' raised while these methods set control values from code.
Imports System.Windows.Forms

Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Units
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Util

Namespace GeneralInfo
Partial Public Class frmGeneralInformation
    Inherits System.Windows.Forms.Form
    Implements IMultiLangualForm
    Implements IHelpForm

#Region "Helper methods/functions"

    Private Sub RefreshPremadeFuels()
        ' The loading flag stays raised for the whole mapping below and is cleared only at the
        ' end, so every checkbox, text and combo change here happens while it is True.
        mboolIsLoading = True

        ' Mapping of information

        Me.txtProjectName.Text = mobjGeneralInformations.ProjectName
        Me.txtPreparedBy.Text = mobjGeneralInformations.PreparedBy
        Me.txtPreparedFor.Text = mobjGeneralInformations.PreparedFor

        Me.cboLocation.Text = mobjGeneralInformations.Location
        Me.txtIndustrialSector.Text = mobjGeneralInformations.IndustrialSector
        Me.txtMainActivity.Text = mobjGeneralInformations.MainActivity

        ' Water cost is always shown with two decimals. The unit combo is matched by display
        ' string, so the string must equal one of the items added by InitializeWaterUnits.
        Me.txtWaterCost.Text = UtilModule.FormatNumber(mobjGeneralInformations.WaterCost, 2, Nothing)
        Me.cboWaterUnit.SelectedItem = Parser.WaterUnitToString(mobjGeneralInformations.WaterUnit)

        '#################################CUSTOM FUEL FEED######################################################
        Dim objElectricityCostUnit As EnergyCost.EnergyUnit = EnergyCost.SymbolToUnit(CStr(Me.ucElectricityCostUnit.ComboBox1.SelectedItem))
        ' When the symbol lookup yields Nothing, electricity cost falls back to dollars per
        ' kilowatt-hour, while the other fuels below fall back to the EnergyCost base unit.
        If objElectricityCostUnit Is Nothing Then objElectricityCostUnit = EnergyCost.EnergyUnit.DollarPerKiloWattHour

        Dim objElectricityCO2Unit As Co2Ratio.Co2RatioUnit = Co2Ratio.SymbolToUnit(CStr(Me.cboElectricityCO2Unit.ComboBox1.SelectedItem))
        ' The electricity CO2 ratio has its own fallback of grams per kilowatt-hour.
        If objElectricityCO2Unit Is Nothing Then objElectricityCO2Unit = Co2Ratio.Co2RatioUnit.GramPerKiloWattHour

        Dim objNaturalGasCostUnit As EnergyCost.EnergyUnit = EnergyCost.SymbolToUnit(CStr(Me.ucNaturalGasUnit.ComboBox1.SelectedItem))
        If objNaturalGasCostUnit Is Nothing Then objNaturalGasCostUnit = EnergyCost.GetBaseUnit

        Dim objOil2CostUnit As EnergyCost.EnergyUnit = EnergyCost.SymbolToUnit(CStr(Me.ucOil2Unit.ComboBox1.SelectedItem))
        If objOil2CostUnit Is Nothing Then objOil2CostUnit = EnergyCost.GetBaseUnit

        Dim objOil2LowSulphurCostUnit As EnergyCost.EnergyUnit = EnergyCost.SymbolToUnit(CStr(Me.ucOil2LowSulphurUnit.ComboBox1.SelectedItem))
        If objOil2LowSulphurCostUnit Is Nothing Then objOil2LowSulphurCostUnit = EnergyCost.GetBaseUnit

        Dim objOil6CostUnit As EnergyCost.EnergyUnit = EnergyCost.SymbolToUnit(CStr(Me.ucOil6Unit.ComboBox1.SelectedItem))
        If objOil6CostUnit Is Nothing Then objOil6CostUnit = EnergyCost.GetBaseUnit

        Dim objOil6LowSulphurCostUnit As EnergyCost.EnergyUnit = EnergyCost.SymbolToUnit(CStr(Me.ucOil6LowSulphurUnit.ComboBox1.SelectedItem))
        If objOil6LowSulphurCostUnit Is Nothing Then objOil6LowSulphurCostUnit = EnergyCost.GetBaseUnit


        ' The text box follows the unit picked in the combo, but the label always shows the same
        ' cost in dollars per gigajoule, whatever the combo says.
        Me.txtElectricityCost.Text = UtilModule.FormatNumber(Fuels.Electricity.Cost.Value(objElectricityCostUnit), 2, Nothing) ' Electricity Cost
        Me.lblElectricityCost.Text = UtilModule.FormatNumber(Fuels.Electricity.Cost.Value(EnergyCost.EnergyUnit.DollarPerGigaJoule), 2, Nothing)
        ' Precision is two plus the unit's DecimalPrecisionBonus, so a unit with a bonus of 1 is
        ' shown with three decimals.
        Me.txtElectricityCO2.Text = UtilModule.FormatNumber(Fuels.Electricity.CO2.Value(objElectricityCO2Unit), 2 + objElectricityCO2Unit.DecimalPrecisionBonus, Nothing) ' Electricity CO2 emission

        ' The built-in fuels are cast to IFuel to reach Cost, Selected, HHV and LHV.
        Me.txtNaturalGasCost.Text = UtilModule.FormatNumber(CType(Fuels.NaturalGas, IFuel).Cost.Value(objNaturalGasCostUnit), 2, Nothing) ' Natural Gas Cost
        Me.txtOil2Cost.Text = UtilModule.FormatNumber(CType(Fuels.Oil2, IFuel).Cost.Value(objOil2CostUnit), 2, Nothing) ' Oil2 Cost
        Me.txtOil2LowSulphurCost.Text = UtilModule.FormatNumber(CType(Fuels.Oil2LowSulphur, IFuel).Cost.Value(objOil2LowSulphurCostUnit), 2, Nothing) ' Oil2LowSulphur Cost
        Me.txtOil6Cost.Text = UtilModule.FormatNumber(CType(Fuels.Oil6, IFuel).Cost.Value(objOil6CostUnit), 2, Nothing) ' Oil6 Cost
        Me.txtOil6LowSulphurCost.Text = UtilModule.FormatNumber(CType(Fuels.Oil6LowSulphur, IFuel).Cost.Value(objOil6LowSulphurCostUnit), 2, Nothing) ' Oil6LowSulphur Cost

        'Work around for the pregrouped textboxes "Hidden by default"
        Me.chkNaturalGasCost.Checked = CType(Fuels.NaturalGas, IFuel).Selected
        ' One Selected flag per fuel drives its checkbox, whether its cost box can be edited, and
        ' the visibility of its four labels. The same six-line block repeats for each oil.
        Me.txtNaturalGasCost.Enabled = CType(Fuels.NaturalGas, IFuel).Selected
        Me.lblNaturalGasHHV.Visible = CType(Fuels.NaturalGas, IFuel).Selected
        Me.lblNaturalGasLHV.Visible = CType(Fuels.NaturalGas, IFuel).Selected
        Me.lblNaturalGasCost.Visible = CType(Fuels.NaturalGas, IFuel).Selected
        Me.lblNaturalGasCO2.Visible = CType(Fuels.NaturalGas, IFuel).Selected

        Me.chkOil2Cost.Checked = CType(Fuels.Oil2, IFuel).Selected
        Me.txtOil2Cost.Enabled = CType(Fuels.Oil2, IFuel).Selected
        Me.lblOil2HHV.Visible = CType(Fuels.Oil2, IFuel).Selected
        Me.lblOil2LHV.Visible = CType(Fuels.Oil2, IFuel).Selected
        Me.lblOil2Cost.Visible = CType(Fuels.Oil2, IFuel).Selected
        Me.lblOil2CO2.Visible = CType(Fuels.Oil2, IFuel).Selected

        Me.chkOil6Cost.Checked = CType(Fuels.Oil6, IFuel).Selected
        Me.txtOil6Cost.Enabled = CType(Fuels.Oil6, IFuel).Selected
        Me.lblOil6HHV.Visible = CType(Fuels.Oil6, IFuel).Selected
        Me.lblOil6LHV.Visible = CType(Fuels.Oil6, IFuel).Selected
        Me.lblOil6Cost.Visible = CType(Fuels.Oil6, IFuel).Selected
        Me.lblOil6CO2.Visible = CType(Fuels.Oil6, IFuel).Selected

        Me.chkOil2LowSulphurCost.Checked = CType(Fuels.Oil2LowSulphur, IFuel).Selected
        Me.txtOil2LowSulphurCost.Enabled = CType(Fuels.Oil2LowSulphur, IFuel).Selected
        Me.lblOil2LowSulphurHHV.Visible = CType(Fuels.Oil2LowSulphur, IFuel).Selected
        Me.lblOil2LowSulphurLHV.Visible = CType(Fuels.Oil2LowSulphur, IFuel).Selected
        Me.lblOil2LowSulphurCost.Visible = CType(Fuels.Oil2LowSulphur, IFuel).Selected
        Me.lblOil2LowSulphurCO2.Visible = CType(Fuels.Oil2LowSulphur, IFuel).Selected

        Me.chkOil6LowSulphurCost.Checked = CType(Fuels.Oil6LowSulphur, IFuel).Selected
        Me.txtOil6LowSulphurCost.Enabled = CType(Fuels.Oil6LowSulphur, IFuel).Selected
        Me.lblOil6LowSulphurHHV.Visible = CType(Fuels.Oil6LowSulphur, IFuel).Selected
        Me.lblOil6LowSulphurLHV.Visible = CType(Fuels.Oil6LowSulphur, IFuel).Selected
        Me.lblOil6LowSulphurCost.Visible = CType(Fuels.Oil6LowSulphur, IFuel).Selected
        Me.lblOil6LowSulphurCO2.Visible = CType(Fuels.Oil6LowSulphur, IFuel).Selected

        mboolIsLoading = False
    End Sub

    Private Sub InitializeComboUnits()
        'get main unit
        Dim cost_unit_e As EnergyCost.EnergyUnit = EnergyCost.SymbolToUnit(Fuels.Electricity.Cost.CurrentUnitSymbol)
        ' Each combo is later preselected with the unit the fuel currently stores, found by
        ' turning its CurrentUnitSymbol back into a unit object.
        Dim co2_unit_e As Co2Ratio.Co2RatioUnit = Co2Ratio.SymbolToUnit(Fuels.Electricity.CO2.CurrentUnitSymbol)
        'cost
        Dim cost_unit_ng As EnergyCost.EnergyUnit = EnergyCost.SymbolToUnit(CType(Fuels.NaturalGas, IFuel).Cost.CurrentUnitSymbol)
        Dim cost_unit_o2 As EnergyCost.EnergyUnit = EnergyCost.SymbolToUnit(CType(Fuels.Oil2, IFuel).Cost.CurrentUnitSymbol)
        Dim cost_unit_o2ls As EnergyCost.EnergyUnit = EnergyCost.SymbolToUnit(CType(Fuels.Oil2LowSulphur, IFuel).Cost.CurrentUnitSymbol)
        Dim cost_unit_o6 As EnergyCost.EnergyUnit = EnergyCost.SymbolToUnit(CType(Fuels.Oil6, IFuel).Cost.CurrentUnitSymbol)
        Dim cost_unit_o6ls As EnergyCost.EnergyUnit = EnergyCost.SymbolToUnit(CType(Fuels.Oil6LowSulphur, IFuel).Cost.CurrentUnitSymbol)

        ' The HHV symbol is resolved with the LatentHeat base unit passed in and the result is
        ' cast to LatentHeat.Unit. A Nothing result is replaced by that base unit.
        Dim HHV_unit_ng As LatentHeat.Unit = CType(UnitUtil.SymbolToUnit(CType(CType(Fuels.NaturalGas, IFuel).HHV, AMeasure).CurrentUnitSymbol, LatentHeat.Unit.BaseUnit), LatentHeat.Unit)
        If HHV_unit_ng Is Nothing Then
            HHV_unit_ng = LatentHeat.Unit.BaseUnit
        End If
        ' LHV is resolved the same way, so both heating-value combos always get a non-Nothing unit
        ' to preselect.
        Dim LHV_unit_ng As LatentHeat.Unit = CType(UnitUtil.SymbolToUnit(CType(CType(Fuels.NaturalGas, IFuel).LHV, AMeasure).CurrentUnitSymbol, LatentHeat.Unit.BaseUnit), LatentHeat.Unit)
        If LHV_unit_ng Is Nothing Then
            LHV_unit_ng = LatentHeat.Unit.BaseUnit
        End If


        'populate cost ucs
        'electricity
        EnergyCost.FeedUnitsToComboBox(Me.ucElectricityCostUnit.ComboBox1, 3, cost_unit_e, False)
        ' Electricity is fed with different arguments from the five fuel combos, which all share
        ' the same ones.
        EnergyCost.FeedUnitsToComboBox(Me.ucNaturalGasUnit.ComboBox1, 1, cost_unit_ng, True)
        EnergyCost.FeedUnitsToComboBox(Me.ucOil2Unit.ComboBox1, 1, cost_unit_o2, True)
        EnergyCost.FeedUnitsToComboBox(Me.ucOil2LowSulphurUnit.ComboBox1, 1, cost_unit_o2ls, True)
        EnergyCost.FeedUnitsToComboBox(Me.ucOil6Unit.ComboBox1, 1, cost_unit_o6, True)
        EnergyCost.FeedUnitsToComboBox(Me.ucOil6LowSulphurUnit.ComboBox1, 1, cost_unit_o6ls, True)

        ' Width is adjusted after feeding so it reflects the items just added. Electricity again
        ' gets a different first argument from the others.
        ucCoolCombobox.AdjustControlWidth(Me.ucElectricityCostUnit, 71, Integer.MaxValue)
        ucCoolCombobox.AdjustControlWidth(Me.ucNaturalGasUnit, 0, Integer.MaxValue)
        ucCoolCombobox.AdjustControlWidth(Me.ucOil2Unit, 0, Integer.MaxValue)
        ucCoolCombobox.AdjustControlWidth(Me.ucOil2LowSulphurUnit, 0, Integer.MaxValue)
        ucCoolCombobox.AdjustControlWidth(Me.ucOil6Unit, 0, Integer.MaxValue)
        ucCoolCombobox.AdjustControlWidth(Me.ucOil6LowSulphurUnit, 0, Integer.MaxValue)

        'populate co2 combobox
        Co2Ratio.FeedUnitsToComboBox(Me.cboElectricityCO2Unit.ComboBox1, 5, co2_unit_e)

        'populate HHV & LHV unit combobox
        'Feeding HHV combobox
        UnitsHelper.FeedUnitsToComboBox(Me.cboHHVUnit.ComboBox1, LatentHeat.Unit.BaseUnit, 1, HHV_unit_ng)
        ' Both heating-value combos are seeded only from natural gas's units, not from any oil.
        UnitsHelper.FeedUnitsToComboBox(Me.cboLHVUnit.ComboBox1, LatentHeat.Unit.BaseUnit, 1, LHV_unit_ng)

        ' The custom-fuel combo is set up last, after every standard combo is filled.
        InitializeNewCustomFuelcombobox()
    End Sub

    ''' <summary>
    ''' Each of the nine child controls is taken out of FuelGroup before the container is disposed,
    ''' so the group no longer holds references to disposed controls.
    ''' </summary>
    Private Sub RemoveCustomControl(ByVal CustomControl As CustomControls)
        Me.FuelGroup.Controls.Remove(CustomControl.chk)
        Me.FuelGroup.Controls.Remove(CustomControl.cmdDelete)
        Me.FuelGroup.Controls.Remove(CustomControl.cmdEdit)
        Me.FuelGroup.Controls.Remove(CustomControl.lblEnergy)

        Me.FuelGroup.Controls.Remove(CustomControl.lblHHV)
        Me.FuelGroup.Controls.Remove(CustomControl.lblLHV)

        Me.FuelGroup.Controls.Remove(CustomControl.cboUnits)
        Me.FuelGroup.Controls.Remove(CustomControl.lblCost)
        Me.FuelGroup.Controls.Remove(CustomControl.lblCO2)

        ' Disposal comes only after all removals above.
        CustomControl.Dispose()

        ' The fields are cleared so the wrapper no longer points at the disposed child controls.
        CustomControl.chk = Nothing
        CustomControl.cmdDelete = Nothing
        CustomControl.cmdEdit = Nothing
        CustomControl.lblEnergy = Nothing
        CustomControl.lblHHV = Nothing
        CustomControl.lblLHV = Nothing
        CustomControl.cboUnits = Nothing
        CustomControl.lblCost = Nothing
        CustomControl.lblCO2 = Nothing
        ' The parameter is ByVal, so this clears only the local copy. The caller's list still
        ' holds the object until RefreshCustomFuels clears it.
        CustomControl = Nothing

        ' A full garbage collection is forced on every removal, once per custom fuel row during a
        ' refresh.
        GC.Collect()

    End Sub

    ''' <summary>
    ''' The combo is rebuilt from scratch with three fixed units in this order, and Litre is
    ''' reselected as the default.
    ''' </summary>
    Private Sub InitializeWaterUnits()
        Me.cboWaterUnit.Items.Clear()
        ' Items are the display strings from WaterUnitToString, which RefreshPremadeFuels relies
        ' on when it selects the stored unit by string.
        Me.cboWaterUnit.Items.Add(Parser.WaterUnitToString(Parser.enumWaterUnit.Litre))
        Me.cboWaterUnit.Items.Add(Parser.WaterUnitToString(Parser.enumWaterUnit.CubicMeter))
        Me.cboWaterUnit.Items.Add(Parser.WaterUnitToString(Parser.enumWaterUnit.UsGallon))

        Me.cboWaterUnit.SelectedItem = Parser.WaterUnitToString(Parser.enumWaterUnit.Litre)
    End Sub

    Private Sub RefreshCustomFuels()
        ' The index counts fuels in Fuels.Custom order. AddCustomFuel and EnableCustomControls
        ' both receive it, so they must refer to the same row for a given value.
        Dim i As Integer = 0

        ' The loop only removes controls from the form. The list itself is cleared after the loop,
        ' because changing it inside For Each would break the enumeration.
        For Each control As CustomControls In marrCustomControls
            RemoveCustomControl(control)
        Next
        marrCustomControls.Clear()

        ' Layout is suspended while rows are added, so the group is laid out once when all are in
        ' place.
        Me.SuspendLayout()
        For Each fuel As IFuel In Fuels.Custom
            AddCustomFuel(fuel, i)
            ' Only EnableCustomControls runs under the loading flag, so AddCustomFuel runs with
            ' the flag as it was on entry.
            mboolIsLoading = True
            ' The fuel's stored Selected flag decides whether its new row starts enabled; with no
            ' custom fuels, the group ends up with no rows.
            EnableCustomControls(i, fuel.Selected)
            mboolIsLoading = False
            i += 1
        Next

        'Color Theme!
        Util.Form.ColorTheme.ApplyThemeTo(Me.FuelGroup, mobjController.ColorTheme)
        'End color theme
        Me.ResumeLayout()

    End Sub

#End Region

End Class
End Namespace
