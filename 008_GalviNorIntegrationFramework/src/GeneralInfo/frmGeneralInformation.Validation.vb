' Reads the general-information form back into the project model and the shared fuel list, and
' reports every field that fails to parse to the controller's error log.
' ValidateGeneralInformations copies the text fields and resolves each price unit from its combo
' box. It rebuilds a fuel's EnergyCost only when IsShownPrice finds the box edited, then refreshes
' the heating-value, CO2 and cost labels of each selected built-in fuel. It then passes the same
' error stack to ValidateCustomFuels, so both methods share the stack and mboolIsValid, and the
' stack reaches mobjController.AddErrorLog only once both have run. The Load handler runs one
' validation pass right after RefreshForm.
#Region "Imports"

Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Util.UtilModule
Imports GalviNor.Integration.Framework.GeneralInfo
Imports GalviNor.Units
Imports GalviNor.Combustion
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Integration.LanguageResources
Imports res = GalviNor.Integration.LanguageResources.ResourcesUtil
Imports lang = GalviNor.Integration.LanguageResources.LanguageSelection

#End Region

Namespace GeneralInfo
Partial Public Class frmGeneralInformation
    Inherits System.Windows.Forms.Form

#Region "Methods"

#Region "Validation"

#Region "Private"

    ''' <summary>
    ''' The price boxes and the custom fuels' cost labels show their prices to 2 decimals
    ''' (RefreshPremadeFuels and the custom fuel rows): a box that still shows its price that way
    ''' leaves the price as it is, so 0.082 $/kWh is not taken back as 0.08.
    ''' </summary>
    Private Function IsShownPrice(Box As Control, Cost As EnergyCost, Unit As EnergyCost.EnergyUnit) As Boolean
        ' The comparison is an exact string match. A box showing "0.080" does not equal the
        ' formatted "0.08", so that entry still rebuilds the cost, as 0.080.
        Return Box.Text = Util.UtilModule.FormatNumber(Cost.Value(Unit), 2, Nothing)
    End Function

    Private Sub ValidateGeneralInformations()

        ' Reset at the start and only ever set False below, so after the call the flag reflects
        ' this pass alone.
        mboolIsValid = True
        ' Collects one item per failed field; every item here uses cursor -1 and equipment type
        ' NONE.
        Dim oValidationStack As New System.Collections.Generic.Stack(Of BaseFramework.ValidationItem)
        Dim intCursorID As Integer = -1

        'Validate General Information
        mobjGeneralInformations.ProjectName = txtProjectName.Text
        ' The text fields are copied without checks, so empty text is stored as is and raises no
        ' error.
        mobjGeneralInformations.PreparedBy = txtPreparedBy.Text
        mobjGeneralInformations.PreparedFor = txtPreparedFor.Text
        mobjGeneralInformations.Location = cboLocation.Text
        mobjGeneralInformations.IndustrialSector = txtIndustrialSector.Text
        mobjGeneralInformations.MainActivity = txtMainActivity.Text

        mobjGeneralInformations.WaterUnit = ParseWaterUnit(CType(cboWaterUnit.SelectedItem, String))
        ' Whenever SymbolToUnit yields Nothing, a fixed unit is used instead: $/kWh for
        ' electricity, g/kWh for its CO2 and the base unit for each fuel. A missing combo
        ' selection therefore never stops validation.
        Dim elecUnit = EnergyCost.SymbolToUnit(CType(ucElectricityCostUnit.ComboBox1.SelectedItem, String))
        If elecUnit Is Nothing Then elecUnit = EnergyCost.EnergyUnit.DollarPerKiloWattHour
        Dim co2Unit = Units.Co2Ratio.SymbolToUnit(CType(cboElectricityCO2Unit.ComboBox1.SelectedItem, String))
        If co2Unit Is Nothing Then co2Unit = Units.Co2Ratio.Co2RatioUnit.GramPerKiloWattHour
        Dim naturalGasUnit = EnergyCost.SymbolToUnit(CType(ucNaturalGasUnit.ComboBox1.SelectedItem, String))
        If naturalGasUnit Is Nothing Then naturalGasUnit = EnergyCost.GetBaseUnit
        Dim oil2Unit = EnergyCost.SymbolToUnit(CType(ucOil2Unit.ComboBox1.SelectedItem, String))
        If oil2Unit Is Nothing Then oil2Unit = EnergyCost.GetBaseUnit
        Dim oil2LowSulphurUnit = EnergyCost.SymbolToUnit(CType(ucOil2LowSulphurUnit.ComboBox1.SelectedItem, String))
        If oil2LowSulphurUnit Is Nothing Then oil2LowSulphurUnit = EnergyCost.GetBaseUnit
        Dim oil6Unit = EnergyCost.SymbolToUnit(CType(ucOil6Unit.ComboBox1.SelectedItem, String))
        If oil6Unit Is Nothing Then oil6Unit = EnergyCost.GetBaseUnit
        Dim oil6LowSulphurUnit = EnergyCost.SymbolToUnit(CType(ucOil6LowSulphurUnit.ComboBox1.SelectedItem, String))
        If oil6LowSulphurUnit Is Nothing Then oil6LowSulphurUnit = EnergyCost.GetBaseUnit

        Dim naturalGasProperties As FuelProperties = CType(Fuels.NaturalGas.Properties.Clone(), FuelProperties)
        Dim oil2Properties As FuelProperties = CType(Fuels.Oil2.Properties.Clone(), FuelProperties)
        Dim oil2LowSulphurProperties As FuelProperties = CType(Fuels.Oil2LowSulphur.Properties.Clone(), FuelProperties)
        Dim oil6Properties As FuelProperties = CType(Fuels.Oil6.Properties.Clone(), FuelProperties)
        Dim oil6LowSulphurProperties As FuelProperties = CType(Fuels.Oil6LowSulphur.Properties.Clone(), FuelProperties)

        'Validate Water Cost
        If Not Decimal.TryParse(txtWaterCost.Text, mobjGeneralInformations.WaterCost) Then
            ' Decimal.TryParse writes 0 to its output on failure, and VB copies that back into the
            ' ByRef property, so bad water-cost text also leaves WaterCost at 0.
            mboolIsValid = False
            oValidationStack.Push(New BaseFramework.ValidationItem(res.GetString(STR_GENERAL_INFORMATION, lang.currLanguage), res.GetString(STR_WATER_COST_IS_INVALID, lang.currLanguage), intCursorID, BaseFramework.BaseEquipmentType.NONE))
        End If

        'Validate Electricity Costs
        Dim dblCost As Decimal

        ' dblCost is reused by every parse below; each TryParse overwrites it, so no value carries
        ' over between fields. Electricity's cost uses LatentHeat.OneGigaJoulePerKilo and no
        ' density, unlike the fuels.
        If Decimal.TryParse(txtElectricityCost.Text, dblCost) Then
            ' IsShownPrice formats the stored cost in the currently selected unit. With 0.082
            ' $/kWh stored and the box showing "0.08", the unit switched to $/GJ gives "22.78",
            ' which is not "0.08", so the cost is rebuilt as 0.08 $/GJ.
            If Not IsShownPrice(txtElectricityCost, Fuels.Electricity.Cost, elecUnit) Then Fuels.Electricity.Cost = New EnergyCost(dblCost, LatentHeat.OneGigaJoulePerKilo, elecUnit)
        Else
            mboolIsValid = False
            oValidationStack.Push(New BaseFramework.ValidationItem(res.GetString(STR_GENERAL_INFORMATION, lang.currLanguage), res.GetString(STR_ELECTRICITY_COST_IS_INVALID, lang.currLanguage), intCursorID, BaseFramework.BaseEquipmentType.NONE))
        End If

        'Validate Electricity Co2
        If Decimal.TryParse(txtElectricityCO2.Text, dblCost) Then
            ' The CO2 value is replaced on every successful parse, with no shown-value check, so
            ' whatever the box holds becomes the stored value.
            Fuels.Electricity.CO2 = New Units.Co2Ratio(dblCost, LatentHeat.OneGigaJoulePerKilo, co2Unit)
        Else
            mboolIsValid = False
            oValidationStack.Push(New BaseFramework.ValidationItem(res.GetString(STR_GENERAL_INFORMATION, lang.currLanguage), res.GetString(STR_ELECTRICITY_CO2_IS_INVALID), intCursorID, BaseFramework.BaseEquipmentType.NONE))
        End If

        'Validate Natural Gas Costs
        If chkNaturalGasCost.Checked Then

            ' An unchecked fuel's box is never parsed, so bad text there raises no error and
            ' leaves the fuel's cost untouched.
            If Decimal.TryParse(txtNaturalGasCost.Text, dblCost) Then
                ' The new cost takes the fuel's own HHV and Density along with the selected unit.
                If Not IsShownPrice(txtNaturalGasCost, Fuels.NaturalGas.Cost, naturalGasUnit) Then Fuels.NaturalGas.Cost = New EnergyCost(dblCost, Fuels.NaturalGas.HHV, naturalGasUnit, Fuels.NaturalGas.Density)
            Else
                mboolIsValid = False
                oValidationStack.Push(New BaseFramework.ValidationItem(res.GetString(STR_GENERAL_INFORMATION, lang.currLanguage), res.GetString(STR_NATURAL_GAS_COST_IS_INVALID, lang.currLanguage), intCursorID, BaseFramework.BaseEquipmentType.NONE))
            End If

        End If



        'Validate Oil No2 Costs
        If chkOil2Cost.Checked Then

            ' Same pattern as natural gas: parse only when checked, keep the cost while the box
            ' still shows it, and otherwise push this fuel's own error message.
            If Decimal.TryParse(txtOil2Cost.Text, dblCost) Then
                If Not IsShownPrice(txtOil2Cost, Fuels.Oil2.Cost, oil2Unit) Then Fuels.Oil2.Cost = New EnergyCost(dblCost, Fuels.Oil2.HHV, oil2Unit, Fuels.Oil2.Density)
            Else
                mboolIsValid = False
                oValidationStack.Push(New BaseFramework.ValidationItem(res.GetString(STR_GENERAL_INFORMATION, lang.currLanguage), res.GetString(STR_OIL_NO_2_COST_IS_INVALID, lang.currLanguage), intCursorID, BaseFramework.BaseEquipmentType.NONE))
            End If

        End If


        'Validate Oil No2 Low Sulphur Costs
        If chkOil2LowSulphurCost.Checked Then

            If Decimal.TryParse(txtOil2LowSulphurCost.Text, dblCost) Then
                If Not IsShownPrice(txtOil2LowSulphurCost, Fuels.Oil2LowSulphur.Cost, oil2LowSulphurUnit) Then Fuels.Oil2LowSulphur.Cost = New EnergyCost(dblCost, Fuels.Oil2LowSulphur.HHV, oil2LowSulphurUnit, Fuels.Oil2LowSulphur.Density)
            Else
                mboolIsValid = False
                oValidationStack.Push(New BaseFramework.ValidationItem(res.GetString(STR_GENERAL_INFORMATION, lang.currLanguage), res.GetString(STR_OIL_NO_2_COST_LOW_SULPHUR_IS_INVALID, lang.currLanguage), intCursorID, BaseFramework.BaseEquipmentType.NONE))
            End If

        End If

        'Validate Oil No6 Costs
        If chkOil6Cost.Checked Then

            If Decimal.TryParse(txtOil6Cost.Text, dblCost) Then
                If Not IsShownPrice(txtOil6Cost, Fuels.Oil6.Cost, oil6Unit) Then Fuels.Oil6.Cost = New EnergyCost(dblCost, Fuels.Oil6.HHV, oil6Unit, Fuels.Oil6.Density)
            Else
                mboolIsValid = False
                oValidationStack.Push(New BaseFramework.ValidationItem(res.GetString(STR_GENERAL_INFORMATION, lang.currLanguage), res.GetString(STR_OIL_NO_6_COST_IS_INVALID, lang.currLanguage), intCursorID, BaseFramework.BaseEquipmentType.NONE))
            End If

        End If

        'Validate Oil No6 Low Sulphur Costs
        If chkOil6LowSulphurCost.Checked Then

            If Decimal.TryParse(txtOil6LowSulphurCost.Text, dblCost) Then
                If Not IsShownPrice(txtOil6LowSulphurCost, Fuels.Oil6LowSulphur.Cost, oil6LowSulphurUnit) Then Fuels.Oil6LowSulphur.Cost = New EnergyCost(dblCost, Fuels.Oil6LowSulphur.HHV, oil6LowSulphurUnit, Fuels.Oil6LowSulphur.Density)
            Else
                mboolIsValid = False
                oValidationStack.Push(New BaseFramework.ValidationItem(res.GetString(STR_GENERAL_INFORMATION, lang.currLanguage), res.GetString(STR_OIL_NO_6_COST_LOW_SULPHUR_IS_INVALID, lang.currLanguage), intCursorID, BaseFramework.BaseEquipmentType.NONE))
            End If

        End If

        ' Selected is written after the cost blocks and before the display blocks, which test it.
        ' Unchecking a fuel hides its labels from refresh but keeps its last cost.
        Fuels.NaturalGas.Selected = chkNaturalGasCost.Checked
        Fuels.Oil2.Selected = chkOil2Cost.Checked
        Fuels.Oil6.Selected = chkOil6Cost.Checked
        Fuels.Oil2LowSulphur.Selected = chkOil2LowSulphurCost.Checked
        Fuels.Oil6LowSulphur.Selected = chkOil6LowSulphurCost.Checked


        ' Heating values follow the HHV and LHV unit combos, while CO2 labels below are always
        ' shown in kg/GJ, whatever unit was entered.
        Dim hhvUnit = CType(cboHHVUnit.ComboBox1.SelectedItem, LatentHeat.Unit)
        Dim lhvUnit = CType(cboLHVUnit.ComboBox1.SelectedItem, LatentHeat.Unit)
        Dim co2CostUnit = Units.Co2Ratio.Co2RatioUnit.KiloPerGigaJoule


        ' Always shown in $/GJ to 2 decimals, whatever unit was entered; 0.082 $/kWh shows as
        ' 22.78.
        lblElectricityCost.Text = Util.UtilModule.FormatNumber(Fuels.Electricity.Cost.Value(EnergyCost.EnergyUnit.DollarPerGigaJoule), 2, Nothing)

        If Fuels.NaturalGas.Selected Then
            ' A fresh GasFuel wrapper is built on each pass and given the shared cost. Its heating
            ' values are shown with no decimals and its CO2 with 2.
            Dim naturalGas = New Fuel.GasFuel(Fuels.NaturalGas, "")

            naturalGas.Cost = Fuels.NaturalGas.Cost
            lblNaturalGasHHV.Text = Util.UtilModule.FormatNumber(naturalGas.CalculateHHV.Value(hhvUnit), 0, Nothing)
            lblNaturalGasLHV.Text = Util.UtilModule.FormatNumber(naturalGas.LHV.Value(lhvUnit), 0, Nothing)
            lblNaturalGasCO2.Text = Util.UtilModule.FormatNumber(naturalGas.CO2.Value(co2CostUnit), 2, Nothing)
            ' When the calculated HHV equals 0, the cost label is not written and keeps whatever
            ' text it had before.
            If Not naturalGas.CalculateHHV.Equals(0) Then lblNaturalGasCost.Text = Util.UtilModule.FormatNumber(naturalGas.Cost.Value(EnergyCost.EnergyUnit.DollarPerGigaJoule), 2, Nothing)
        End If

        If Fuels.Oil2.Selected Then
            ' The oils are wrapped as SolidFuel and read CalculateLHV, whereas natural gas reads
            ' the LHV property. The label rules are otherwise the same.
            Dim lfOil2 = New Fuel.SolidFuel(Fuels.Oil2, "")
            lfOil2.Cost = Fuels.Oil2.Cost
            lblOil2HHV.Text = Util.UtilModule.FormatNumber(lfOil2.CalculateHHV.Value(hhvUnit), 0, Nothing)
            lblOil2LHV.Text = Util.UtilModule.FormatNumber(lfOil2.CalculateLHV.Value(lhvUnit), 0, Nothing)
            lblOil2CO2.Text = Util.UtilModule.FormatNumber(lfOil2.CO2.Value(co2CostUnit), 2, Nothing)
            If Not lfOil2.CalculateHHV.Equals(0) Then lblOil2Cost.Text = Util.UtilModule.FormatNumber(lfOil2.Cost.Value(EnergyCost.EnergyUnit.DollarPerGigaJoule), 2, Nothing)
        End If

        If Fuels.Oil6.Selected Then
            Dim lfOil6 = New Fuel.SolidFuel(Fuels.Oil6, "")
            lfOil6.Cost = Fuels.Oil6.Cost
            lblOil6HHV.Text = Util.UtilModule.FormatNumber(lfOil6.CalculateHHV.Value(hhvUnit), 0, Nothing)
            lblOil6LHV.Text = Util.UtilModule.FormatNumber(lfOil6.CalculateLHV.Value(lhvUnit), 0, Nothing)
            lblOil6CO2.Text = Util.UtilModule.FormatNumber(lfOil6.CO2.Value(co2CostUnit), 2, Nothing)
            If Not lfOil6.CalculateHHV.Equals(0) Then lblOil6Cost.Text = Util.UtilModule.FormatNumber(lfOil6.Cost.Value(EnergyCost.EnergyUnit.DollarPerGigaJoule), 2, Nothing)
        End If


        ' Same display steps for the low-sulphur No. 2 oil, shown only while its box is checked.
        If Fuels.Oil2LowSulphur.Selected Then
            Dim lfOil2LowSulphur = New Fuel.SolidFuel(Fuels.Oil2LowSulphur, "")
            lfOil2LowSulphur.Cost = Fuels.Oil2LowSulphur.Cost
            lblOil2LowSulphurHHV.Text = Util.UtilModule.FormatNumber(lfOil2LowSulphur.CalculateHHV.Value(hhvUnit), 0, Nothing)
            lblOil2LowSulphurLHV.Text = Util.UtilModule.FormatNumber(lfOil2LowSulphur.CalculateLHV.Value(lhvUnit), 0, Nothing)
            lblOil2LowSulphurCO2.Text = Util.UtilModule.FormatNumber(lfOil2LowSulphur.CO2.Value(co2CostUnit), 2, Nothing)
            If Not lfOil2LowSulphur.CalculateHHV.Equals(0) Then lblOil2LowSulphurCost.Text = Util.UtilModule.FormatNumber(lfOil2LowSulphur.Cost.Value(EnergyCost.EnergyUnit.DollarPerGigaJoule), 2, Nothing)
        End If


        ' Same display steps for the low-sulphur No. 6 oil; its cost label also waits for a
        ' non-zero HHV.
        If Fuels.Oil6LowSulphur.Selected Then
            Dim lfOil6LowSulphur = New Fuel.SolidFuel(Fuels.Oil6LowSulphur, "")
            lfOil6LowSulphur.Cost = Fuels.Oil6LowSulphur.Cost
            lblOil6LowSulphurHHV.Text = Util.UtilModule.FormatNumber(lfOil6LowSulphur.CalculateHHV.Value(hhvUnit), 0, Nothing)
            lblOil6LowSulphurLHV.Text = Util.UtilModule.FormatNumber(lfOil6LowSulphur.CalculateLHV.Value(lhvUnit), 0, Nothing)
            lblOil6LowSulphurCO2.Text = Util.UtilModule.FormatNumber(lfOil6LowSulphur.CO2.Value(co2CostUnit), 2, Nothing)
            If Not lfOil6LowSulphur.CalculateHHV.Equals(0) Then lblOil6LowSulphurCost.Text = Util.UtilModule.FormatNumber(lfOil6LowSulphur.Cost.Value(EnergyCost.EnergyUnit.DollarPerGigaJoule), 2, Nothing)
        End If


        ' Custom fuel rows run after the built-in fuels and push onto the same stack, so their
        ' errors sit above the built-in ones.
        ValidateCustomFuels(oValidationStack)

        ' This title-only item is pushed on every pass, even with no errors. A Stack enumerates
        ' last-pushed first, so it comes out ahead of the error items.
        oValidationStack.Push(New BaseFramework.ValidationItem(res.GetString(STR_GENERAL_INFORMATION, lang.currLanguage), BaseFramework.BaseEquipmentType.NONE))
        ' The whole stack is handed over once, after both the built-in and custom checks are done.
        mobjController.AddErrorLog(oValidationStack)
    End Sub

    ''' <summary>
    ''' Validate custom fuel at the operation
    ''' </summary>
    Private Sub ValidateCustomFuels(ByVal ValidationStack As System.Collections.Generic.Stack(Of BaseFramework.ValidationItem))
        ' Working values shared across loop iterations; unit, hhv and fuelDensity are reassigned
        ' for every row that parses.
        Dim dblCost As Decimal
        Dim hhv As Units.LatentHeat
        Dim fuelDensity As Units.Density = Nothing
        Dim unit As EnergyCost.EnergyUnit = Nothing
        ' Heating-value units come from the same combos the built-in fuels use, so custom rows and
        ' built-in fuels show matching units.
        Dim hhvUnit = CType(cboHHVUnit.ComboBox1.SelectedItem, LatentHeat.Unit)
        Dim lhvUnit = CType(cboLHVUnit.ComboBox1.SelectedItem, LatentHeat.Unit)
        Dim co2Unit = Units.Co2Ratio.Co2RatioUnit.KiloPerGigaJoule

        ' Each entry pairs a FuelsIndex into the shared fuel list with that row's cost, unit and
        ' result controls.
        For Each custFuelsIndexes In marrCustomControls
            Dim customFuel = Fuels.GetCustomFuel(custFuelsIndexes.FuelsIndex)
            ' A row whose index no longer returns a fuel is skipped silently: no error, and its
            ' labels are left as they are.
            If customFuel IsNot Nothing Then
                ' The cost is read from the row's cost control and checked with IsShownPrice, the
                ' same way the built-in price boxes are.
                If Decimal.TryParse(custFuelsIndexes.lblCost.Text, dblCost) Then

                    unit = EnergyCost.SymbolToUnit(CType(custFuelsIndexes.cboUnits.ComboBox1.SelectedItem, String))
                    ' Falls back to the base unit, as the built-in fuels do when no symbol is
                    ' matched.
                    If unit Is Nothing Then unit = EnergyCost.GetBaseUnit
                    hhv = customFuel.HHV
                    ' A clone of the fuel's Density is passed to the new cost, not the fuel's own
                    ' Density object.
                    fuelDensity = CType(customFuel.Density.Clone(), Units.Density)
                    If Not IsShownPrice(custFuelsIndexes.lblCost, customFuel.Cost, unit) Then customFuel.Cost = New EnergyCost(dblCost, hhv, unit, fuelDensity)
                Else

                    ' The row's Name serves as the item's section title, so each failing custom
                    ' fuel is reported under its own name.
                    ValidationStack.Push(New BaseFramework.ValidationItem(custFuelsIndexes.Name, res.GetString(STR_CUSTOM_FUEL_COST_IS_INVALID, lang.currLanguage), -1, BaseFramework.BaseEquipmentType.NONE))

                    mboolIsValid = False
                End If
                ' These labels are refreshed even when the cost failed to parse, because they read
                ' the fuel's stored values and not the cost text.
                custFuelsIndexes.lblLHV.Text = Util.UtilModule.FormatNumber(customFuel.LHV.Value(lhvUnit), 0, Nothing)
                custFuelsIndexes.lblHHV.Text = Util.UtilModule.FormatNumber(customFuel.HHV.Value(hhvUnit), 0, Nothing)
                custFuelsIndexes.lblCO2.Text = Util.UtilModule.FormatNumber(customFuel.CO2.Value(co2Unit), 2, Nothing)
            End If

        Next
    End Sub

#End Region

#End Region

#Region "Event Methods"

#Region "Controls"

    Private Sub frmGeneralInformation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The loading flag is raised only while the event handlers are attached; RefreshForm and
        ' validation both run with it cleared.
        mboolIsLoading = True
        IForm_AddEventHandlers()
        mboolIsLoading = False
        RefreshForm()
        ' Validation runs after RefreshForm, so it reads whatever RefreshForm put into the
        ' controls and logs the form's state as loaded.
        ValidateGeneralInformations()
    End Sub

#End Region

#End Region

#End Region

End Class
End Namespace
