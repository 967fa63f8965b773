' Moves additional-material data between the two editing columns of the control, base and
' proposed, and the objects held in mobjBaseAdditionalMaterial and mobjProposedAdditionalMaterial.
' ValidateBase and ValidateProposed parse the textboxes into the objects, and RefreshBase and
' RefreshProposed write the objects back as formatted text. Both directions take their units from
' one shared set of unit selectors, so a value is read back in the unit it was shown in. The two
' unit-change handlers store the newly chosen unit through the controller's UnitManager and then
' re-render both columns. Those handlers redraw from the stored objects, so text that has not been
' validated yet is replaced.
Imports GalviNor.Util
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.DirectFurnaceFramework
Imports GalviNor.Integration.Framework.BaseFramework.View

Namespace ThermalEquipment.Direct_Furnace

    Partial Public Class ucAdditionalMaterial : Inherits UserControl : Implements IMultiLangualForm

#Region "Methods"

#Region "Validate - Refresh"


        ''' <summary>
        ''' Validates the base information
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub ValidateBase()
            ' With no base object there is nothing to write into, so no textbox is parsed and the
            ' object stays as it was.
            If mobjBaseAdditionalMaterial Is Nothing Then Return

            ' Each unit below comes from its shared selector and falls back to the type's BaseUnit
            ' when the combo has no selection. RefreshBase resolves units the same way, so text is
            ' parsed in the unit it was displayed in.
            Dim oUnit As Units.LatentHeat.Unit = Units.LatentHeat.Unit.BaseUnit
            Dim ouFusionEnergy As Units.LatentHeat.Unit = UcCoolFusingLatentHeat.ComboBox1.SelectedItem
            If ouFusionEnergy IsNot Nothing Then oUnit = ouFusionEnergy

            Dim oTUnit As Units.Temperature.Unit = Units.Temperature.Unit.BaseUnit
            Dim ouFusingTemperature As Units.Temperature.Unit = UcCoolFusingTemperature.ComboBox1.SelectedItem
            If ouFusingTemperature IsNot Nothing Then oTUnit = ouFusingTemperature

            Dim oMUnit As Units.MassFlow.Unit = Units.MassFlow.Unit.BaseUnit
            Dim ouflowrate As Units.MassFlow.Unit = UcCoolFlowrate.ComboBox1.SelectedItem
            If ouflowrate IsNot Nothing Then oMUnit = ouflowrate

            Dim oTempUnit As Units.Temperature.Unit = Units.Temperature.Unit.BaseUnit
            Dim ouTemperature As Units.Temperature.Unit = UcCoolTemperature.ComboBox1.SelectedItem
            If ouTemperature IsNot Nothing Then oTempUnit = ouTemperature

            Dim oCpUnit As Units.SpecificHeat.Unit = Units.SpecificHeat.Unit.BaseUnit
            Dim ouCp As Units.SpecificHeat.Unit = UcCoolCp.ComboBox1.SelectedItem
            If ouCp IsNot Nothing Then oCpUnit = ouCp

            ' Reacting-material energy has its own LatentHeat selector, separate from the fusion
            ' latent heat unit, so the two can differ.
            Dim ouReactingMaterialReleasingEnergy As Units.LatentHeat.Unit = Units.LatentHeat.Unit.BaseUnit
            Dim ouReactingMaterialReleased As Units.LatentHeat.Unit = UcCoolEnergyReactingMaterial.ComboBox1.SelectedItem
            If ouReactingMaterialReleased IsNot Nothing Then ouReactingMaterialReleasingEnergy = ouReactingMaterialReleased

            Dim oHumidityUnit As Units.DryWet.Unit = Units.DryWet.Unit.BaseUnit
            Dim ouHumidity As Units.DryWet.Unit = UcCoolHumidity.ComboBox1.SelectedItem
            If ouHumidity IsNot Nothing Then oHumidityUnit = ouHumidity

            ' One scratch decimal is reused by every TryParse below. Each successful parse
            ' overwrites it before it is used, and it is never read after a failed parse.
            Dim oDec As New Decimal
            oDec = 0

            ' Description and category are copied unconditionally. The category combo's selected
            ' text is turned into the material enum by ParseFurnaceMaterial.
            mobjBaseAdditionalMaterial.Description = txtBaseDescription.Text
            mobjBaseAdditionalMaterial.MaterialType = DirectFurnaceEnumFunctions.ParseFurnaceMaterial(cboBaseCategory.SelectedItem)

            ' IsFusing is stored first so that the branch below follows the checkbox value just
            ' read.
            mobjBaseAdditionalMaterial.IsFusing = chkBaseIsFusing.Checked

            If mobjBaseAdditionalMaterial.IsFusing Then
                ' Fusion data is reset only when both boxes hold exactly "---". If only one does,
                ' that box fails to parse and gets Decimal.MaxValue while the other is parsed
                ' normally. The comparison uses And, so both sides are evaluated.
                If txtBaseFusingLatentHeat.Text = "---" And txtBaseFusingTemperature.Text = "---" Then
                    mobjBaseAdditionalMaterial.ResetFusionInformation()
                Else

                    ' Unparseable text is not rejected; the property receives Decimal.MaxValue in
                    ' the selected unit. For example, "abc" is stored as MaxValue and "12.5" as
                    ' 12.5 in oUnit. Decimal.TryParse uses the current culture and a number style
                    ' that accepts the thousands separators FormatNumber writes.
                    If Decimal.TryParse(txtBaseFusingLatentHeat.Text, oDec) Then
                        mobjBaseAdditionalMaterial.FusingLatentHeat = New Units.LatentHeat(oDec, oUnit)
                    Else : mobjBaseAdditionalMaterial.FusingLatentHeat = New Units.LatentHeat(Decimal.MaxValue, oUnit)
                    End If

                    If Decimal.TryParse(txtBaseFusingTemperature.Text, oDec) Then
                        mobjBaseAdditionalMaterial.FusingTemperature = New Units.Temperature(oDec, oTUnit)
                    Else : mobjBaseAdditionalMaterial.FusingTemperature = New Units.Temperature(Decimal.MaxValue, oTUnit)
                    End If

                End If
            Else
                ' A non-fusing material always gets Decimal.MaxValue for both fusion properties,
                ' whatever the fusion textboxes hold.
                mobjBaseAdditionalMaterial.FusingLatentHeat = New Units.LatentHeat(Decimal.MaxValue, oUnit)
                mobjBaseAdditionalMaterial.FusingTemperature = New Units.Temperature(Decimal.MaxValue, oTUnit)
            End If


            ' Flowrate, inlet temperature, humidity and Cp follow the same rule: the parsed value
            ' in the field's selected unit, or Decimal.MaxValue when parsing fails, including on
            ' empty text.
            If Decimal.TryParse(txtBaseFlowrate.Text, oDec) Then
                mobjBaseAdditionalMaterial.Flowrate = New Units.MassFlow(oDec, oMUnit)
            Else : mobjBaseAdditionalMaterial.Flowrate = New Units.MassFlow(Decimal.MaxValue, oMUnit)
            End If

            If Decimal.TryParse(txtBaseTemperature.Text, oDec) Then
                mobjBaseAdditionalMaterial.TemperatureIn = New Units.Temperature(oDec, oTempUnit)
            Else : mobjBaseAdditionalMaterial.TemperatureIn = New Units.Temperature(Decimal.MaxValue, oTempUnit)
            End If

            If Decimal.TryParse(txtBaseHumidity.Text, oDec) Then
                mobjBaseAdditionalMaterial.Humidity = New Units.DryWet(oDec, oHumidityUnit)
            Else : mobjBaseAdditionalMaterial.Humidity = New Units.DryWet(Decimal.MaxValue, oHumidityUnit)
            End If

            If Decimal.TryParse(txtBaseCp.Text, oDec) Then
                mobjBaseAdditionalMaterial.Cp = New Units.SpecificHeat(oDec, oCpUnit)
            Else : mobjBaseAdditionalMaterial.Cp = New Units.SpecificHeat(Decimal.MaxValue, oCpUnit)
            End If

            ' Reacting percentage is stored as a plain decimal with no unit. RefreshBase enables
            ' the energy box only when this value is above zero.
            If Decimal.TryParse(txtBaseMaterialReactingPercentage.Text, oDec) Then
                mobjBaseAdditionalMaterial.ReactingPercentage = oDec
            Else : mobjBaseAdditionalMaterial.ReactingPercentage = Decimal.MaxValue
            End If


            ' Energy released is paired with the reacting-material unit, not with the fusion unit
            ' oUnit.
            If Decimal.TryParse(txtBaseEnergyReactingMaterial.Text, oDec) Then
                mobjBaseAdditionalMaterial.EnergyReleased = New Units.LatentHeat(oDec, ouReactingMaterialReleasingEnergy)
            Else : mobjBaseAdditionalMaterial.EnergyReleased = New Units.LatentHeat(Decimal.MaxValue, ouReactingMaterialReleasingEnergy)
            End If

            ' The percentage found in the final product and the CO, CO2 and O2 amounts are plain
            ' decimals with the same MaxValue fallback.
            If Decimal.TryParse(txtBasePercentageFoundInEndProduct.Text, oDec) Then
                mobjBaseAdditionalMaterial.PercentageFoundInFinalProduct = oDec
            Else : mobjBaseAdditionalMaterial.PercentageFoundInFinalProduct = Decimal.MaxValue
            End If

            If Decimal.TryParse(txtBaseCOReleased.Text, oDec) Then
                mobjBaseAdditionalMaterial.COReleased = oDec
            Else : mobjBaseAdditionalMaterial.COReleased = Decimal.MaxValue
            End If

            If Decimal.TryParse(txtBaseCO2Released.Text, oDec) Then
                mobjBaseAdditionalMaterial.CO2Released = oDec
            Else : mobjBaseAdditionalMaterial.CO2Released = Decimal.MaxValue
            End If

            If Decimal.TryParse(txtBaseO2Released.Text, oDec) Then
                mobjBaseAdditionalMaterial.O2Released = oDec
            Else : mobjBaseAdditionalMaterial.O2Released = Decimal.MaxValue
            End If

        End Sub


        ''' <summary>
        ''' Validates the proposed information
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub ValidateProposed()
            ' Without a proposed object nothing is parsed and the object is left unchanged.
            If mobjProposedAdditionalMaterial Is Nothing Then Return


            ' Units come from the same selectors ValidateBase reads, so base and proposed values
            ' always share one unit per field.
            Dim oUnit As Units.LatentHeat.Unit = Units.LatentHeat.Unit.BaseUnit
            Dim ouFusionEnergy As Units.LatentHeat.Unit = UcCoolFusingLatentHeat.ComboBox1.SelectedItem
            If ouFusionEnergy IsNot Nothing Then oUnit = ouFusionEnergy

            Dim oTUnit As Units.Temperature.Unit = Units.Temperature.Unit.BaseUnit
            Dim ouFusingTemperature As Units.Temperature.Unit = UcCoolFusingTemperature.ComboBox1.SelectedItem
            If ouFusingTemperature IsNot Nothing Then oTUnit = ouFusingTemperature

            Dim oMUnit As Units.MassFlow.Unit = Units.MassFlow.Unit.BaseUnit
            Dim ouflowrate As Units.MassFlow.Unit = UcCoolFlowrate.ComboBox1.SelectedItem
            If ouflowrate IsNot Nothing Then oMUnit = ouflowrate

            Dim oTempUnit As Units.Temperature.Unit = Units.Temperature.Unit.BaseUnit
            Dim ouTemperature As Units.Temperature.Unit = UcCoolTemperature.ComboBox1.SelectedItem
            If ouTemperature IsNot Nothing Then oTempUnit = ouTemperature

            Dim oCpUnit As Units.SpecificHeat.Unit = Units.SpecificHeat.Unit.BaseUnit
            Dim ouCp As Units.SpecificHeat.Unit = UcCoolCp.ComboBox1.SelectedItem
            If ouCp IsNot Nothing Then oCpUnit = ouCp

            Dim ouReactingMaterialReleasingEnergy As Units.LatentHeat.Unit = Units.LatentHeat.Unit.BaseUnit
            Dim ouReactingMaterialReleased As Units.LatentHeat.Unit = UcCoolEnergyReactingMaterial.ComboBox1.SelectedItem
            If ouReactingMaterialReleased IsNot Nothing Then ouReactingMaterialReleasingEnergy = ouReactingMaterialReleased

            Dim oHumidityUnit As Units.DryWet.Unit = Units.DryWet.Unit.BaseUnit
            Dim ouHumidity As Units.DryWet.Unit = UcCoolHumidity.ComboBox1.SelectedItem
            If ouHumidity IsNot Nothing Then oHumidityUnit = ouHumidity

            Dim oDec As New Decimal
            oDec = 0

            ' From here on the method repeats ValidateBase step for step against the Proposed
            ' controls. A field added to one method has to be added to the other.
            mobjProposedAdditionalMaterial.Description = txtProposedDescription.Text
            mobjProposedAdditionalMaterial.MaterialType = DirectFurnaceEnumFunctions.ParseFurnaceMaterial(cboProposedCategory.SelectedItem)

            mobjProposedAdditionalMaterial.IsFusing = chkProposedIsFusing.Checked

            If mobjProposedAdditionalMaterial.IsFusing Then
                ' The same "---" rule applies: both boxes must hold "---" for a reset. If only one
                ' does, that box is stored as Decimal.MaxValue.
                If txtProposedFusingLatentHeat.Text = "---" And txtProposedFusingTemperature.Text = "---" Then
                    mobjProposedAdditionalMaterial.ResetFusionInformation()
                Else

                    If Decimal.TryParse(txtProposedFusingLatentHeat.Text, oDec) Then
                        mobjProposedAdditionalMaterial.FusingLatentHeat = New Units.LatentHeat(oDec, oUnit)
                    Else : mobjProposedAdditionalMaterial.FusingLatentHeat = New Units.LatentHeat(Decimal.MaxValue, oUnit)
                    End If

                    If Decimal.TryParse(txtProposedFusingTemperature.Text, oDec) Then
                        mobjProposedAdditionalMaterial.FusingTemperature = New Units.Temperature(oDec, oTUnit)
                    Else : mobjProposedAdditionalMaterial.FusingTemperature = New Units.Temperature(Decimal.MaxValue, oTUnit)
                    End If

                End If
            Else
                ' A non-fusing proposed material also gets Decimal.MaxValue for both fusion
                ' values.
                mobjProposedAdditionalMaterial.FusingLatentHeat = New Units.LatentHeat(Decimal.MaxValue, oUnit)
                mobjProposedAdditionalMaterial.FusingTemperature = New Units.Temperature(Decimal.MaxValue, oTUnit)
            End If

            ' Every remaining field stores either the parsed value in its selected unit or
            ' Decimal.MaxValue when parsing fails.
            If Decimal.TryParse(txtProposedFlowrate.Text, oDec) Then
                mobjProposedAdditionalMaterial.Flowrate = New Units.MassFlow(oDec, oMUnit)
            Else : mobjProposedAdditionalMaterial.Flowrate = New Units.MassFlow(Decimal.MaxValue, oMUnit)
            End If

            If Decimal.TryParse(txtProposedTemperature.Text, oDec) Then
                mobjProposedAdditionalMaterial.TemperatureIn = New Units.Temperature(oDec, oTempUnit)
            Else : mobjProposedAdditionalMaterial.TemperatureIn = New Units.Temperature(Decimal.MaxValue, oTempUnit)
            End If

            If Decimal.TryParse(txtProposedHumidity.Text, oDec) Then
                mobjProposedAdditionalMaterial.Humidity = New Units.DryWet(oDec, oHumidityUnit)
            Else : mobjProposedAdditionalMaterial.Humidity = New Units.DryWet(Decimal.MaxValue, oHumidityUnit)
            End If

            If Decimal.TryParse(txtProposedCp.Text, oDec) Then
                mobjProposedAdditionalMaterial.Cp = New Units.SpecificHeat(oDec, oCpUnit)
            Else : mobjProposedAdditionalMaterial.Cp = New Units.SpecificHeat(Decimal.MaxValue, oCpUnit)
            End If

            ' The percentages and gas amounts are plain decimals, as on the base side.
            If Decimal.TryParse(txtProposedMaterialReactingPercentage.Text, oDec) Then
                mobjProposedAdditionalMaterial.ReactingPercentage = oDec
            Else : mobjProposedAdditionalMaterial.ReactingPercentage = Decimal.MaxValue
            End If


            If Decimal.TryParse(txtProposedEnergyReactingMaterial.Text, oDec) Then
                mobjProposedAdditionalMaterial.EnergyReleased = New Units.LatentHeat(oDec, ouReactingMaterialReleasingEnergy)
            Else : mobjProposedAdditionalMaterial.EnergyReleased = New Units.LatentHeat(Decimal.MaxValue, ouReactingMaterialReleasingEnergy)
            End If

            If Decimal.TryParse(txtProposedPercentageFoundInEndProduct.Text, oDec) Then
                mobjProposedAdditionalMaterial.PercentageFoundInFinalProduct = oDec
            Else : mobjProposedAdditionalMaterial.PercentageFoundInFinalProduct = Decimal.MaxValue
            End If

            If Decimal.TryParse(txtProposedCOReleased.Text, oDec) Then
                mobjProposedAdditionalMaterial.COReleased = oDec
            Else : mobjProposedAdditionalMaterial.COReleased = Decimal.MaxValue
            End If

            If Decimal.TryParse(txtProposedCO2Released.Text, oDec) Then
                mobjProposedAdditionalMaterial.CO2Released = oDec
            Else : mobjProposedAdditionalMaterial.CO2Released = Decimal.MaxValue
            End If

            If Decimal.TryParse(txtProposedO2Released.Text, oDec) Then
                mobjProposedAdditionalMaterial.O2Released = oDec
            Else : mobjProposedAdditionalMaterial.O2Released = Decimal.MaxValue
            End If

        End Sub

        ''' <summary>
        ''' Renders the base column first and then the proposed column. Each call rewrites the index
        ''' label with the same text.
        ''' </summary>
        Public Sub RefreshForm() Implements BaseFramework.View.IForm.RefreshForm
            RefreshBase()
            RefreshProposed()
        End Sub

#End Region

#Region "Refresh"


        ''' <summary>
        ''' Refreshes the form
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub RefreshBase()

            ' mintIndex is zero-based but is displayed one-based; an index of 2 appears as the
            ' resource text followed by "3". At -1 the label keeps whatever text it already had.
            If mintIndex > -1 Then
                lblXIndex.Text = ResourcesUtil.GetString(STR_ADDITIONAL_MATERIAL_NUMBER) & FormatNumber(mintIndex + 1, 0)
            End If

            ' Clears the base column when there is no object or the base side is disabled. Only
            ' text and selection change here; the Enabled state of the fusion and energy boxes
            ' stays as it was.
            If mobjBaseAdditionalMaterial Is Nothing Or mboolEnableBase = False Then

                txtBaseDescription.Text = ""
                cboBaseCategory.SelectedItem = Nothing

                txtBaseFusingLatentHeat.Text = ""
                txtBaseFusingTemperature.Text = ""

                txtBaseFlowrate.Text = ""
                txtBaseTemperature.Text = ""
                txtBaseHumidity.Text = ""

                txtBaseCp.Text = ""

                txtBaseMaterialReactingPercentage.Text = ""
                txtBaseEnergyReactingMaterial.Text = ""

                txtBasePercentageFoundInEndProduct.Text = ""

                txtBaseCOReleased.Text = ""
                txtBaseCO2Released.Text = ""
                txtBaseO2Released.Text = ""

                chkBaseIsFusing.Checked = False

            Else

                'Retrieves the unit combo selected item
                Dim FusionUnit As Units.LatentHeat.Unit = UcCoolFusingLatentHeat.ComboBox1.SelectedItem
                'Default the unit
                If FusionUnit Is Nothing Then FusionUnit = Units.LatentHeat.Unit.BaseUnit

                ' Every display unit falls back to BaseUnit exactly as in ValidateBase, so a
                ' number written here parses back in the same unit.
                Dim FusingTemperatureUnit As Units.Temperature.Unit = UcCoolFusingTemperature.ComboBox1.SelectedItem
                'Default the unit
                If FusingTemperatureUnit Is Nothing Then FusingTemperatureUnit = Units.Temperature.Unit.BaseUnit

                Dim FlowrateUnit As Units.MassFlow.Unit = UcCoolFlowrate.ComboBox1.SelectedItem
                'Default the unit
                If FlowrateUnit Is Nothing Then FlowrateUnit = Units.MassFlow.Unit.BaseUnit

                Dim TemperatureUnit As Units.Temperature.Unit = UcCoolTemperature.ComboBox1.SelectedItem
                'Default the unit
                If TemperatureUnit Is Nothing Then TemperatureUnit = Units.Temperature.Unit.BaseUnit

                Dim CpUnit As Units.SpecificHeat.Unit = UcCoolCp.ComboBox1.SelectedItem
                'Default the unit
                If CpUnit Is Nothing Then CpUnit = Units.SpecificHeat.Unit.BaseUnit

                Dim EnergyReactingMaterial As Units.LatentHeat.Unit = UcCoolEnergyReactingMaterial.ComboBox1.SelectedItem
                'Default the unit
                If EnergyReactingMaterial Is Nothing Then EnergyReactingMaterial = Units.LatentHeat.Unit.BaseUnit

                Dim HumidityUnit As Units.DryWet.Unit = UcCoolHumidity.ComboBox1.SelectedItem
                'Default the unit
                If HumidityUnit Is Nothing Then HumidityUnit = Units.DryWet.Unit.BaseUnit


                ' The checkbox and the enabled state of the fusion boxes follow the stored flag.
                ' The stored fusion values are still written below, even into disabled boxes.
                chkBaseIsFusing.Checked = mobjBaseAdditionalMaterial.IsFusing
                txtBaseFusingLatentHeat.Enabled = mobjBaseAdditionalMaterial.IsFusing
                txtBaseFusingTemperature.Enabled = mobjBaseAdditionalMaterial.IsFusing

                ' The enum is turned back into its text so the matching combo item becomes
                ' selected.
                cboBaseCategory.SelectedItem = DirectFurnaceEnumFunctions.FurnaceMaterialTypeToString(mobjBaseAdditionalMaterial.MaterialType)
                txtBaseDescription.Text = mobjBaseAdditionalMaterial.Description
                ' Latent heat, flowrate, Cp, percentages and gas amounts are shown with 2
                ' decimals, temperatures with 0, and humidity with the unit's
                ' DecimalPrecisionBonus. Because validation reads the displayed text back, a
                ' refresh followed by a validate keeps only the displayed precision. For example,
                ' an inlet temperature of 812.6 shows as 813 and is stored back as 813.
                txtBaseFusingLatentHeat.Text = FormatNumber(mobjBaseAdditionalMaterial.FusingLatentHeat.Value(FusionUnit), 2)
                txtBaseFusingTemperature.Text = FormatNumber(mobjBaseAdditionalMaterial.FusingTemperature.Value(FusingTemperatureUnit), 0)
                txtBaseFlowrate.Text = FormatNumber(mobjBaseAdditionalMaterial.Flowrate.Value(FlowrateUnit), 2)
                txtBaseTemperature.Text = FormatNumber(mobjBaseAdditionalMaterial.TemperatureIn.Value(TemperatureUnit), 0)
                txtBaseHumidity.Text = FormatNumber(mobjBaseAdditionalMaterial.Humidity.Value(HumidityUnit), HumidityUnit.DecimalPrecisionBonus)
                txtBaseCp.Text = FormatNumber(mobjBaseAdditionalMaterial.Cp.Value(CpUnit), 2)
                txtBaseMaterialReactingPercentage.Text = FormatNumber(mobjBaseAdditionalMaterial.ReactingPercentage, 2)
                txtBaseEnergyReactingMaterial.Text = FormatNumber(mobjBaseAdditionalMaterial.EnergyReleased.Value(EnergyReactingMaterial), 2)

                txtBasePercentageFoundInEndProduct.Text = FormatNumber(mobjBaseAdditionalMaterial.PercentageFoundInFinalProduct, 2)

                txtBaseCOReleased.Text = FormatNumber(mobjBaseAdditionalMaterial.COReleased, 2)
                txtBaseCO2Released.Text = FormatNumber(mobjBaseAdditionalMaterial.CO2Released, 2)
                txtBaseO2Released.Text = FormatNumber(mobjBaseAdditionalMaterial.O2Released, 2)

                ' The energy box is enabled only for a reacting percentage above zero, so 0
                ' disables it. A percentage that failed to parse is stored as Decimal.MaxValue and
                ' therefore enables it.
                SetEnableBaseEnergyExchanged(mobjBaseAdditionalMaterial.ReactingPercentage > 0)

            End If

        End Sub

        ''' <summary>
        ''' Refreshes the form
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub RefreshProposed()

            ' Same one-based index label as in RefreshBase.
            If mintIndex > -1 Then
                lblXIndex.Text = ResourcesUtil.GetString(STR_ADDITIONAL_MATERIAL_NUMBER) & FormatNumber(mintIndex + 1, 0)
            End If

            ' Clears the proposed column when there is no object or the proposed side is disabled.
            ' The Enabled states of the fusion and energy boxes are left as they were.
            If mobjProposedAdditionalMaterial Is Nothing Or mboolEnableProposed = False Then

                txtProposedDescription.Text = ""
                cboProposedCategory.SelectedItem = Nothing

                txtProposedFusingLatentHeat.Text = ""
                txtProposedFusingTemperature.Text = ""

                txtProposedFlowrate.Text = ""
                txtProposedTemperature.Text = ""
                txtProposedHumidity.Text = ""

                txtProposedCp.Text = ""

                txtProposedMaterialReactingPercentage.Text = ""
                txtProposedEnergyReactingMaterial.Text = ""

                txtProposedPercentageFoundInEndProduct.Text = ""

                txtProposedCOReleased.Text = ""
                txtProposedCO2Released.Text = ""
                txtProposedO2Released.Text = ""

                chkProposedIsFusing.Checked = False

            Else

                'Retrieves the unit combo selected item
                Dim FusionUnit As Units.LatentHeat.Unit = UcCoolFusingLatentHeat.ComboBox1.SelectedItem
                'Default the unit
                If FusionUnit Is Nothing Then FusionUnit = Units.LatentHeat.Unit.BaseUnit

                ' Units resolve exactly as in RefreshBase, from the same shared selectors.
                Dim FusingTemperatureUnit As Units.Temperature.Unit = UcCoolFusingTemperature.ComboBox1.SelectedItem
                'Default the unit
                If FusingTemperatureUnit Is Nothing Then FusingTemperatureUnit = Units.Temperature.Unit.BaseUnit

                Dim FlowrateUnit As Units.MassFlow.Unit = UcCoolFlowrate.ComboBox1.SelectedItem
                'Default the unit
                If FlowrateUnit Is Nothing Then FlowrateUnit = Units.MassFlow.Unit.BaseUnit

                Dim TemperatureUnit As Units.Temperature.Unit = UcCoolTemperature.ComboBox1.SelectedItem
                'Default the unit
                If TemperatureUnit Is Nothing Then TemperatureUnit = Units.Temperature.Unit.BaseUnit

                Dim CpUnit As Units.SpecificHeat.Unit = UcCoolCp.ComboBox1.SelectedItem
                'Default the unit
                If CpUnit Is Nothing Then CpUnit = Units.SpecificHeat.Unit.BaseUnit

                Dim EnergyReactingMaterial As Units.LatentHeat.Unit = UcCoolEnergyReactingMaterial.ComboBox1.SelectedItem
                'Default the unit
                If EnergyReactingMaterial Is Nothing Then EnergyReactingMaterial = Units.LatentHeat.Unit.BaseUnit

                Dim HumidityUnit As Units.DryWet.Unit = UcCoolHumidity.ComboBox1.SelectedItem
                'Default the unit
                If HumidityUnit Is Nothing Then HumidityUnit = Units.DryWet.Unit.BaseUnit


                ' The fusion checkbox and the Enabled state of the fusion boxes follow the
                ' proposed object's flag.
                chkProposedIsFusing.Checked = mobjProposedAdditionalMaterial.IsFusing
                txtProposedFusingLatentHeat.Enabled = mobjProposedAdditionalMaterial.IsFusing
                txtProposedFusingTemperature.Enabled = mobjProposedAdditionalMaterial.IsFusing

                cboProposedCategory.SelectedItem = DirectFurnaceEnumFunctions.FurnaceMaterialTypeToString(mobjProposedAdditionalMaterial.MaterialType)
                txtProposedDescription.Text = mobjProposedAdditionalMaterial.Description
                ' Precisions match RefreshBase, so the proposed values are cut to the same
                ' displayed precision when they are validated again.
                txtProposedFusingLatentHeat.Text = FormatNumber(mobjProposedAdditionalMaterial.FusingLatentHeat.Value(FusionUnit), 2)
                txtProposedFusingTemperature.Text = FormatNumber(mobjProposedAdditionalMaterial.FusingTemperature.Value(FusingTemperatureUnit), 0)
                txtProposedFlowrate.Text = FormatNumber(mobjProposedAdditionalMaterial.Flowrate.Value(FlowrateUnit), 2)
                txtProposedTemperature.Text = FormatNumber(mobjProposedAdditionalMaterial.TemperatureIn.Value(TemperatureUnit), 0)
                txtProposedHumidity.Text = FormatNumber(mobjProposedAdditionalMaterial.Humidity.Value(HumidityUnit), HumidityUnit.DecimalPrecisionBonus)
                txtProposedCp.Text = FormatNumber(mobjProposedAdditionalMaterial.Cp.Value(CpUnit), 2)
                txtProposedMaterialReactingPercentage.Text = FormatNumber(mobjProposedAdditionalMaterial.ReactingPercentage, 2)
                txtProposedEnergyReactingMaterial.Text = FormatNumber(mobjProposedAdditionalMaterial.EnergyReleased.Value(EnergyReactingMaterial), 2)
                txtProposedPercentageFoundInEndProduct.Text = FormatNumber(mobjProposedAdditionalMaterial.PercentageFoundInFinalProduct, 2)

                txtProposedCOReleased.Text = FormatNumber(mobjProposedAdditionalMaterial.COReleased, 2)
                txtProposedCO2Released.Text = FormatNumber(mobjProposedAdditionalMaterial.CO2Released, 2)
                txtProposedO2Released.Text = FormatNumber(mobjProposedAdditionalMaterial.O2Released, 2)


                ' Same rule as the base side: the energy box is usable only while the reacting
                ' percentage is above zero.
                SetEnableProposedEnergyExchanged(mobjProposedAdditionalMaterial.ReactingPercentage > 0)

            End If
        End Sub

        ''' <summary>
        ''' Only Enabled changes. A disabled box keeps its text, and ValidateBase still parses that
        ''' text.
        ''' </summary>
        Private Sub SetEnableBaseEnergyExchanged(ByVal Enabled As Boolean)
            txtBaseEnergyReactingMaterial.Enabled = Enabled
        End Sub

        ''' <summary>
        ''' Same as the base version. ValidateProposed still reads the box while it is disabled.
        ''' </summary>
        Private Sub SetEnableProposedEnergyExchanged(ByVal Enabled As Boolean)
            txtProposedEnergyReactingMaterial.Enabled = Enabled
        End Sub

#End Region

#End Region

#Region "Handles"

#Region "LatentHeat"

        ''' <summary>
        ''' Reacts to a change of the fusion latent heat unit. Nothing happens while mboolIsLoading
        ''' is set; otherwise the new unit is saved and both columns are re-rendered in it.
        ''' </summary>
        Private Sub AdditionalMaterialFusingLatentHeat_UnitChanged(sender As Object, e As EventArgs)


            If mboolIsLoading Then Return

            ' An empty selection falls back to BaseUnit, matching the validate and refresh
            ' methods.
            Dim FusionUnit As Units.LatentHeat.Unit = UcCoolFusingLatentHeat.ComboBox1.SelectedItem
            'Default the unit
            If FusionUnit Is Nothing Then FusionUnit = Units.LatentHeat.Unit.BaseUnit

            ' Stores the choice in the controller's UnitManager under the direct furnace equipment
            ' type and the AdditionalMaterialFusingLatentHeat key.
            mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE,
                                                  enumDirectFurnace.AdditionalMaterialFusingLatentHeat, FusionUnit)

            mboolIsLoading = False

            ' Each existing column is redrawn from its stored quantities, so Value re-expresses
            ' them in the new unit. Anything typed but not validated yet is overwritten. A column
            ' whose enable flag is off is cleared instead.
            If Not mobjBaseAdditionalMaterial Is Nothing Then
                RefreshBase()
            End If

            If Not mobjProposedAdditionalMaterial Is Nothing Then
                RefreshProposed()
            End If

        End Sub

#End Region

#Region "Temperature"

        ''' <summary>
        ''' Same flow as the latent heat handler, but for the fusing temperature unit. It is skipped
        ''' while mboolIsLoading is set.
        ''' </summary>
        Private Sub AdditionalMaterialFusingTemperature_UnitChanged(sender As Object, e As EventArgs)

            If mboolIsLoading Then Return

            ' An empty selection falls back to the temperature BaseUnit.
            Dim TemperatureUnit As Units.Temperature.Unit = UcCoolFusingTemperature.ComboBox1.SelectedItem
            'Default the unit
            If TemperatureUnit Is Nothing Then TemperatureUnit = Units.Temperature.Unit.BaseUnit

            ' Saved under the AdditionalMaterialFusingTemperature key. Inlet temperature has its
            ' own selector and is not affected.
            mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE,
                                                  enumDirectFurnace.AdditionalMaterialFusingTemperature, TemperatureUnit)

            mboolIsLoading = False

            ' Both columns are redrawn so the fusing temperature appears in the new unit, rounded
            ' to whole numbers. Unvalidated edits in either column are replaced by the stored
            ' values.
            If Not mobjBaseAdditionalMaterial Is Nothing Then
                RefreshBase()
            End If

            If Not mobjProposedAdditionalMaterial Is Nothing Then
                RefreshProposed()
            End If

        End Sub

#End Region

#End Region

    End Class

End Namespace
