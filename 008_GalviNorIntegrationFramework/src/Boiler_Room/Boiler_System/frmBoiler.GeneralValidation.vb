' Copies the boiler form's text boxes, check boxes and unit combo boxes into either the base or
' the proposed boiler model, chosen by the IsProposed flag. ValidateGeneralDescription stores the
' fuel, pressure, superheat, capacity, steam produced, blowdown and operating hours.
' ValidateSteamUsers stores the water heater, soot blowing, pulverization and other steam usages.
' Most numbers that fail to parse are stored as Decimal.MaxValue instead of being rejected. Steam
' flows here reuse SteamProduced.Enthalpie, so ValidateGeneralDescription must run for a side
' before ValidateSteamUsers, and the base branch also pushes its steam figures into a proposed
' boiler flagged IsSpecialCase.
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.HeatExchange.Stream.BoilerStreams
Imports GalviNor.Combustion.Combustion
Imports GalviNor.Units
Imports GalviNor.Physics
Imports GalviNor.Util

Namespace Boiler_Room.Boiler_System
    Partial Public Class frmBoiler
        Inherits System.Windows.Forms.Form
        Implements Boilerroom_System.IBoilerForm, Boilerroom_System.IBoilerForm(Of Boiler), Boilerroom_System.IBoilerForm(Of BoilerCombustion_System.BoilerCombustion), BaseFramework.View.IForm, BaseFramework.View.IMultiLangualForm, BaseFramework.View.IHelpForm

#Region "Private properties"

#End Region

#Region "Public members"
#End Region

#Region "Private methods"
        ''' <summary>
        ''' Writes to mobjBaseBoiler when IsProposed is False and to mobjProposedBoiler when it is
        ''' True; the proposed branch uses mobjProposedBoiler without a Nothing check, so that
        ''' boiler must exist before it is called with True.
        ''' </summary>
        Private Sub ValidateGeneralDescription(ByVal IsProposed As Boolean)
            Dim decValue As Decimal = 0
            ' SelectedItem is an Object, so each unit is converted implicitly on assignment and is
            ' Nothing when the combo has no selection.
            Dim enuOperatingPressureUnit As Pressure.Unit = ucCoolOperatingPressureUnit.ComboBox1.SelectedItem
            Dim enuSteamProductionUnit As SteamProduction.Unit = ucCoolSteamProductionUnit.ComboBox1.SelectedItem
            Dim enuBoilerCapacityUnit As SteamProduction.Unit = UcCoolBoilerCapacityUnit.ComboBox1.SelectedItem
            Dim enuSuperheatUnit As DeltaTemperature.Unit = ucCoolSuperheatUnit.ComboBox1.SelectedItem
            Dim enuProcessSteamReductionUnit As SteamProduction.Unit = ucCoolProcessSteamReduction.ComboBox1.SelectedItem

            ' Holds the fuel picked in the fuel combo for the side being validated; it stays
            ' Nothing when nothing is selected, and then the boiler keeps its current fuel.
            Dim objFeedwaterFuel As IFuel = Nothing

            ' Fallback units when a combo has no selection: kPa gauge for pressure, metric tons
            ' per hour for steam production and capacity, and the base unit for superheat and
            ' process steam reduction.
            If enuOperatingPressureUnit Is Nothing Then
                enuOperatingPressureUnit = Pressure.Unit.KiloPascalG
            End If

            If enuSteamProductionUnit Is Nothing Then
                enuSteamProductionUnit = SteamProduction.Unit.MetricTonPerHour
            End If

            If enuBoilerCapacityUnit Is Nothing Then
                enuBoilerCapacityUnit = SteamProduction.Unit.MetricTonPerHour
            End If

            If enuSuperheatUnit Is Nothing Then
                enuSuperheatUnit = DeltaTemperature.Unit.BaseUnit
            End If

            If enuProcessSteamReductionUnit Is Nothing Then
                enuProcessSteamReductionUnit = SteamProduction.Unit.BaseUnit
            End If

            If IsProposed = False Then
                If IsNothing(cboBaseFuelType.SelectedItem) = False Then
                    objFeedwaterFuel = Fuels.SearchFuel(cboBaseFuelType.SelectedItem)
                End If

                ' When the boiler moves from an electric fuel to a non-electric one, its
                ' combustion settings are reset to defaults before the efficiency is refreshed.
                ' And evaluates both IsFuelElectric calls, even when the first returns False.
                If Fuels.IsFuelElectric(mobjBaseBoiler.Fuel) And Not Fuels.IsFuelElectric(objFeedwaterFuel) Then
                    Dim enuFlueGasFinalTemperatureUnit As Temperature.Unit = ucCoolFlueGasFinalTemperatureUnit.ComboBox1.SelectedItem
                    Dim enuFlueGasTemperatureUnit As Temperature.Unit = ucCoolFlueGasTemperatureBeforeFeedwaterUnit.ComboBox1.SelectedItem
                    If Not objFeedwaterFuel Is Nothing Then
                        mobjBaseBoiler.Fuel = objFeedwaterFuel
                        mobjBaseBoiler.Combustion.Fuel = objFeedwaterFuel
                        ' Defaults applied on that switch: no load preheater, 17.4 excess air, and
                        ' a flue gas temperature of 248 °C before the load preheater.
                        mobjBaseBoiler.Combustion.IsUsingLoadPreheater = False
                        mobjBaseBoiler.Combustion.ExcessAir = 17.4D
                        ' The 248 °C value is read in the unit of the flue-gas combo and then
                        ' tagged with that same unit. The stored temperature therefore stays 248
                        ' °C but is held in the unit the user is viewing.
                        mobjBaseBoiler.Combustion.FlueGasTemperatureBeforeLoadPreheater = New Temperature(New Temperature(248, Temperature.Unit.Celsius).Value(enuFlueGasTemperatureUnit), enuFlueGasTemperatureUnit)
                        ' Called only after all the combustion fields above are set, so the
                        ' refreshed efficiency uses the new fuel and the new defaults.
                        RefreshBaseCombustionEfficiency()
                    End If
                Else
                    ' In every other fuel change only the fuel is swapped, and the existing
                    ' combustion settings are kept.
                    If Not objFeedwaterFuel Is Nothing Then
                        mobjBaseBoiler.Fuel = objFeedwaterFuel
                        mobjBaseBoiler.Combustion.Fuel = objFeedwaterFuel
                    End If
                End If

                ' Empty or non-numeric text stores Decimal.MaxValue instead of raising an error.
                ' The same pattern repeats for each field that follows.
                If Decimal.TryParse(txtBaseOperatingPressure.Text, decValue) = False Then
                    mobjBaseBoiler.OperatingPressure = New Pressure(Decimal.MaxValue, enuOperatingPressureUnit)
                Else
                    mobjBaseBoiler.OperatingPressure = New Pressure(decValue, enuOperatingPressureUnit)
                End If

                If Decimal.TryParse(txtBaseSuperheat.Text, decValue) = False Then
                    mobjBaseBoiler.Superheat = New DeltaTemperature(Decimal.MaxValue, enuSuperheatUnit)
                Else
                    mobjBaseBoiler.Superheat = New DeltaTemperature(decValue, enuSuperheatUnit)
                End If

                ' Picks the feedwater final temperature in a fixed order: the water heater target,
                ' then the deaerator temperature, then the named feedwater's final temperature,
                ' and finally 106 °C. For example, with no water heater, no deaerator and an empty
                ' FeedWaterName, the value is 106 °C.
                Dim objFinalTemperature As Temperature
                If mobjBaseBoiler.HasWaterHeater = True Then
                    objFinalTemperature = mobjBaseBoiler.WaterHeaterTargetTemperature
                ElseIf mobjBaseBoiler.HasDeaeratorInPlace Then
                    objFinalTemperature = mobjBaseDeaerator.Temperature
                ElseIf IsNullOrEmptyString(mobjBaseBoiler.FeedWaterName) = False And Not mobjBaseFeedwater Is Nothing Then
                    objFinalTemperature = mobjBaseFeedwater.FinalTemperature
                Else
                    objFinalTemperature = New Temperature(106, Temperature.Unit.Celsius)
                End If

                ' Computed once, after the pressure and superheat assignments above, and shared by
                ' Capacity and SteamProduced so both flows carry the same enthalpy.
                Dim decSteamProducedEnthalpy As Decimal = mobjBaseBoiler.SteamProductionEnthalpy(objFinalTemperature)

                If Decimal.TryParse(txtBaseBoilerCapacity.Text, decValue) = False Then
                    mobjBaseBoiler.Capacity = New SteamProduction(Decimal.MaxValue, decSteamProducedEnthalpy, enuBoilerCapacityUnit)
                Else
                    mobjBaseBoiler.Capacity = New SteamProduction(decValue, decSteamProducedEnthalpy, enuBoilerCapacityUnit)
                End If

                ' Console diagnostics around the steam produced update; they call ToString, so
                ' SteamProduced must already be non-Nothing at this point.
                System.Console.Out.WriteLine("Before enthalpy " & mobjBaseBoiler.SteamProduced.ToString())
                If Decimal.TryParse(txtBaseSteamProduced.Text, decValue) = False Then
                    mobjBaseBoiler.SteamProduced = New SteamProduction(Decimal.MaxValue, decSteamProducedEnthalpy, enuSteamProductionUnit)
                Else
                    mobjBaseBoiler.SteamProduced = New SteamProduction(decValue, decSteamProducedEnthalpy, enuSteamProductionUnit)
                End If

                ' A proposed boiler flagged IsSpecialCase mirrors the base steam produced and
                ' capacity. Refreshing them here keeps it in step whenever the base side is
                ' edited.
                If Not mobjProposedBoiler Is Nothing Then
                    If mobjProposedBoiler.IsSpecialCase Then
                        mobjProposedBoiler.SteamProduced = New SteamProduction(mobjBaseBoiler.SteamProduced)
                        mobjProposedBoiler.Capacity = New SteamProduction(mobjBaseBoiler.Capacity)
                    End If
                End If
                System.Console.Out.WriteLine("After enthalpy " & mobjBaseBoiler.SteamProduced.ToString())
                ' TryParse writes straight into BlowdownRate, which is passed ByRef. On failure
                ' TryParse leaves 0, and the next line replaces that with Decimal.MaxValue.
                If Decimal.TryParse(txtBaseBlowdownPercent.Text, mobjBaseBoiler.BlowdownRate) = False Then
                    mobjBaseBoiler.BlowdownRate = Decimal.MaxValue
                End If

                ' Operating hours follow the same in-place parse as blowdown, with
                ' Decimal.MaxValue on failure.
                If Decimal.TryParse(txtBaseOperatingHours.Text, mobjBaseBoiler.OperatingHours) = False Then
                    mobjBaseBoiler.OperatingHours = Decimal.MaxValue
                End If

            Else
                ' The proposed branch mirrors the base branch for fuel, pressure, superheat,
                ' blowdown and hours. It adds process steam reduction and the load variation case.
                If IsNothing(cboProposedFuelType.SelectedItem) = False Then
                    objFeedwaterFuel = Fuels.SearchFuel(cboProposedFuelType.SelectedItem)
                End If

                ' Same electric to non-electric reset as the base side, but it refreshes the
                ' proposed combustion efficiency.
                If Fuels.IsFuelElectric(mobjProposedBoiler.Fuel) And Not Fuels.IsFuelElectric(objFeedwaterFuel) Then
                    Dim enuFlueGasFinalTemperatureUnit As Temperature.Unit = ucCoolFlueGasFinalTemperatureUnit.ComboBox1.SelectedItem
                    Dim enuFlueGasTemperatureUnit As Temperature.Unit = ucCoolFlueGasTemperatureBeforeFeedwaterUnit.ComboBox1.SelectedItem
                    If Not objFeedwaterFuel Is Nothing Then
                        mobjProposedBoiler.Fuel = objFeedwaterFuel
                        mobjProposedBoiler.Combustion.IsUsingLoadPreheater = False
                        mobjProposedBoiler.Combustion.Fuel = objFeedwaterFuel
                        mobjProposedBoiler.Combustion.ExcessAir = 17.4D
                        mobjProposedBoiler.Combustion.FlueGasTemperatureBeforeLoadPreheater = New Temperature(New Temperature(248, Temperature.Unit.Celsius).Value(enuFlueGasTemperatureUnit), enuFlueGasTemperatureUnit)
                        RefreshProposedCombustionEfficiency()
                    End If
                Else
                    If Not objFeedwaterFuel Is Nothing Then
                        mobjProposedBoiler.Fuel = objFeedwaterFuel
                        mobjProposedBoiler.Combustion.Fuel = objFeedwaterFuel
                    End If
                End If

                ' IsSpecialCase is taken from the load variation check box before the steam flows
                ' are set, because the branch further down depends on it.
                mobjProposedBoiler.IsSpecialCase = chkProposedLoadVariation.Checked
                If Decimal.TryParse(txtProposedOperatingPressure.Text, decValue) = False Then
                    mobjProposedBoiler.OperatingPressure = New Pressure(Decimal.MaxValue, enuOperatingPressureUnit)
                Else
                    mobjProposedBoiler.OperatingPressure = New Pressure(decValue, enuOperatingPressureUnit)
                End If

                If Decimal.TryParse(txtProposedSuperheat.Text, decValue) = False Then
                    mobjProposedBoiler.Superheat = New DeltaTemperature(Decimal.MaxValue, enuSuperheatUnit)
                Else
                    mobjProposedBoiler.Superheat = New DeltaTemperature(decValue, enuSuperheatUnit)
                End If

                ' Same final temperature order as the base side, using the proposed deaerator and
                ' feedwater objects, with 106 °C as the last fallback.
                Dim objFinalTemperature As Temperature
                If mobjProposedBoiler.HasWaterHeater = True Then
                    objFinalTemperature = mobjProposedBoiler.WaterHeaterTargetTemperature
                ElseIf mobjProposedBoiler.HasDeaeratorInPlace Then
                    objFinalTemperature = mobjProposedDeaerator.Temperature
                ElseIf IsNullOrEmptyString(mobjProposedBoiler.FeedWaterName) = False And Not mobjProposedFeedwater Is Nothing Then
                    objFinalTemperature = mobjProposedFeedwater.FinalTemperature
                Else
                    objFinalTemperature = New Temperature(106, Temperature.Unit.Celsius)
                End If

                Dim decSteamProducedEnthalpy As Decimal = mobjProposedBoiler.SteamProductionEnthalpy(objFinalTemperature)
                ' Unlike the other fields, an unparsable process steam reduction becomes 0, so an
                ' empty box means no reduction.
                If Decimal.TryParse(txtProposedProcessSteamReduction.Text, decValue) = False Then
                    mobjProposedBoiler.ProcessSteamReduction = New SteamProduction(0, decSteamProducedEnthalpy, enuProcessSteamReductionUnit)
                Else
                    mobjProposedBoiler.ProcessSteamReduction = New SteamProduction(decValue, decSteamProducedEnthalpy, enuProcessSteamReductionUnit)
                End If

                ' In the load variation case, the steam produced and capacity are taken from the
                ' base boiler instead of the proposed text boxes.
                If mobjProposedBoiler.IsSpecialCase = True Then
                    ' AndAlso skips IsValidNumber when the base boiler is Nothing. If there is no
                    ' base boiler or its value is not valid, Decimal.MaxValue is stored with the
                    ' proposed enthalpy and unit.
                    If Not mobjBaseBoiler Is Nothing AndAlso UnitUtil.IsValidNumber(mobjBaseBoiler.SteamProduced) Then
                        mobjProposedBoiler.SteamProduced = New SteamProduction(mobjBaseBoiler.SteamProduced)
                    Else
                        mobjProposedBoiler.SteamProduced = New SteamProduction(Decimal.MaxValue, decSteamProducedEnthalpy, enuSteamProductionUnit)
                    End If

                    If Not mobjBaseBoiler Is Nothing AndAlso UnitUtil.IsValidNumber(mobjBaseBoiler.Capacity) Then
                        mobjProposedBoiler.Capacity = New SteamProduction(mobjBaseBoiler.Capacity)
                    Else
                        mobjProposedBoiler.Capacity = New SteamProduction(Decimal.MaxValue, decSteamProducedEnthalpy, enuBoilerCapacityUnit)
                    End If
                Else
                    ' Without load variation, the proposed capacity and steam produced are parsed
                    ' from their own text boxes, using the proposed enthalpy.
                    If Decimal.TryParse(txtProposedBoilerCapacity.Text, decValue) = False Then
                        mobjProposedBoiler.Capacity = New SteamProduction(Decimal.MaxValue, decSteamProducedEnthalpy, enuBoilerCapacityUnit)
                    Else
                        mobjProposedBoiler.Capacity = New SteamProduction(decValue, decSteamProducedEnthalpy, enuBoilerCapacityUnit)
                    End If

                    If Decimal.TryParse(txtProposedSteamProduced.Text, decValue) = False Then
                        mobjProposedBoiler.SteamProduced = New SteamProduction(Decimal.MaxValue, decSteamProducedEnthalpy, enuSteamProductionUnit)
                    Else
                        mobjProposedBoiler.SteamProduced = New SteamProduction(decValue, decSteamProducedEnthalpy, enuSteamProductionUnit)
                    End If
                End If
                ' Blowdown and operating hours are parsed in place, exactly as on the base side.
                If Decimal.TryParse(txtProposedBlowdownPercent.Text, mobjProposedBoiler.BlowdownRate) = False Then
                    mobjProposedBoiler.BlowdownRate = Decimal.MaxValue
                End If

                If Decimal.TryParse(txtProposedOperatingHours.Text, mobjProposedBoiler.OperatingHours) = False Then
                    mobjProposedBoiler.OperatingHours = Decimal.MaxValue
                End If
            End If
        End Sub

        ''' <summary>
        ''' Stores the water heater, soot blowing, pulverization and other steam usage values for
        ''' one side. Its steam flows use the boiler's SteamProduced.Enthalpie, so SteamProduced
        ''' must already be set, and the proposed branch needs mobjProposedBoiler to exist.
        ''' </summary>
        Private Sub ValidateSteamUsers(ByVal IsProposed As Boolean)
            Dim enuWaterHeaterTargetTemperatureUnit As Temperature.Unit = ucCoolWaterHeaterTargetTemperatureUnit.ComboBox1.SelectedItem
            Dim enuSoothBlowingUnit As SteamProduction.Unit = ucCoolSoothBlowingUnit.ComboBox1.SelectedItem
            Dim enuOtherConstantSteamUsageUnit As SteamProduction.Unit = ucCoolOtherConstantSteamUsageUnit.ComboBox1.SelectedItem
            ' The pulverization unit is a plain string rather than a unit enum, so an empty value
            ' falls back to the text "kg/kg".
            Dim strPulverizationUnit As String = ucCoolPulverizationUnit.ComboBox1.SelectedItem

            ' Fallback units when nothing is selected: the base temperature unit and the base
            ' steam production unit.
            If enuWaterHeaterTargetTemperatureUnit Is Nothing Then
                enuWaterHeaterTargetTemperatureUnit = Temperature.Unit.BaseUnit
            End If

            If enuSoothBlowingUnit Is Nothing Then
                enuSoothBlowingUnit = SteamProduction.Unit.BaseUnit
            End If

            If enuOtherConstantSteamUsageUnit Is Nothing Then
                enuOtherConstantSteamUsageUnit = SteamProduction.Unit.BaseUnit
            End If

            If IsNullOrEmptyString(strPulverizationUnit) Then
                strPulverizationUnit = "kg/kg"
            End If

            Dim decValue As Decimal

            If IsProposed = True Then
                ' Runs only when the water heater is newly ticked, meaning the model still has
                ' none but the check box is checked. It must come before HasWaterHeater is updated
                ' below; otherwise this test could never be true.
                If mobjProposedBoiler.HasWaterHeater = False And chkProposedHasWaterHeater.Checked = True Then
                    ' An empty box or the "---" placeholder is prefilled only when the boiler
                    ' names a feedwater or a deaerator to calculate from.
                    If IsNullOrEmptyString(txtProposedWaterHeaterTargetTemperature.Text) Or txtProposedWaterHeaterTargetTemperature.Text = "---" Then
                        If Not IsNullOrEmptyString(mobjProposedBoiler.FeedWaterName) Or Not IsNullOrEmptyString(mobjProposedBoiler.DeaeratorName) Then
                            ' The controller's feedwater final temperature is converted to the
                            ' target unit, with True selecting the proposed side.
                            mobjProposedBoiler.WaterHeaterTargetTemperature = New Temperature(mobjController.CalculateBoilerFeedwaterFinalTemperature(mobjProposedBoiler, True).Value(enuWaterHeaterTargetTemperatureUnit), enuWaterHeaterTargetTemperatureUnit)
                            ' The prefilled value is written back to the text box, rounded to one
                            ' decimal, so the TryParse below reads it like typed input.
                            txtProposedWaterHeaterTargetTemperature.Text = UtilModule.FormatNumber(mobjProposedBoiler.WaterHeaterTargetTemperature.Value(enuWaterHeaterTargetTemperatureUnit), 1)
                        End If
                    End If
                End If

                ' Unticking the check box only clears HasWaterHeater; the previous target
                ' temperature stays on the model.
                mobjProposedBoiler.HasWaterHeater = chkProposedHasWaterHeater.Checked
                If mobjProposedBoiler.HasWaterHeater = True Then
                    If Decimal.TryParse(txtProposedWaterHeaterTargetTemperature.Text, decValue) = False Then
                        mobjProposedBoiler.WaterHeaterTargetTemperature = New Temperature(Decimal.MaxValue, enuWaterHeaterTargetTemperatureUnit)
                    Else
                        mobjProposedBoiler.WaterHeaterTargetTemperature = New Temperature(decValue, enuWaterHeaterTargetTemperatureUnit)
                    End If
                End If

                ' Soot blowing and pulverization are only read for boilers using combustion. Any
                ' other boiler has both forced to 0, whatever the text boxes hold.
                If mobjProposedBoiler.IsUsingCombustion = True Then
                    If Decimal.TryParse(txtProposedSoothBlowing.Text, decValue) Then
                        ' Soot blowing uses the steam produced enthalpy, so it is measured on the
                        ' same basis as the main steam flow.
                        mobjProposedBoiler.SoothBlowing = New SteamProduction(decValue, mobjProposedBoiler.SteamProduced.Enthalpie, enuSoothBlowingUnit)
                    Else
                        mobjProposedBoiler.SoothBlowing = New SteamProduction(Decimal.MaxValue, mobjProposedBoiler.SteamProduced.Enthalpie, enuSoothBlowingUnit)
                    End If

                    If Decimal.TryParse(txtProposedPulverization.Text, decValue) Then
                        mobjProposedBoiler.PulverizationRatio = decValue
                    Else
                        mobjProposedBoiler.PulverizationRatio = Decimal.MaxValue
                    End If
                Else
                    mobjProposedBoiler.SoothBlowing = New SteamProduction(0, mobjProposedBoiler.SteamProduced.Enthalpie, enuSoothBlowingUnit)
                    mobjProposedBoiler.PulverizationRatio = 0
                End If

                ' OtherRelativeSteamUsage is a bare decimal with no unit, unlike the constant
                ' usage below, which is a SteamProduction.
                If Decimal.TryParse(txtProposedOtherRelativeSteamUsage.Text, decValue) Then
                    mobjProposedBoiler.OtherRelativeSteamUsage = decValue
                Else
                    mobjProposedBoiler.OtherRelativeSteamUsage = Decimal.MaxValue
                End If

                If Decimal.TryParse(txtProposedOtherConstantSteamUsage.Text, decValue) Then
                    mobjProposedBoiler.OtherConstantSteamUsage = New SteamProduction(decValue, mobjProposedBoiler.SteamProduced.Enthalpie, enuOtherConstantSteamUsageUnit)
                Else
                    mobjProposedBoiler.OtherConstantSteamUsage = New SteamProduction(Decimal.MaxValue, mobjProposedBoiler.SteamProduced.Enthalpie, enuOtherConstantSteamUsageUnit)
                End If
                ' The pulverization unit is stored even when combustion is not used and the ratio
                ' was set to 0.
                mobjProposedBoiler.PulverizationRatioUnit = strPulverizationUnit

            Else
                ' The base branch repeats the proposed logic on the base controls and model,
                ' passing False to the controller.
                If mobjBaseBoiler.HasWaterHeater = False And chkBaseHasWaterHeater.Checked = True Then
                    If IsNullOrEmptyString(txtBaseWaterHeaterTargetTemperature.Text) Or txtBaseWaterHeaterTargetTemperature.Text = "---" Then
                        If Not IsNullOrEmptyString(mobjBaseBoiler.FeedWaterName) Or Not IsNullOrEmptyString(mobjBaseBoiler.DeaeratorName) Then
                            mobjBaseBoiler.WaterHeaterTargetTemperature = New Temperature(mobjController.CalculateBoilerFeedwaterFinalTemperature(mobjBaseBoiler, False).Value(enuWaterHeaterTargetTemperatureUnit), enuWaterHeaterTargetTemperatureUnit)
                            txtBaseWaterHeaterTargetTemperature.Text = UtilModule.FormatNumber(mobjBaseBoiler.WaterHeaterTargetTemperature.Value(enuWaterHeaterTargetTemperatureUnit), 1)
                        End If
                    End If
                End If

                ' As on the proposed side, unticking keeps the last target temperature on the
                ' model.
                mobjBaseBoiler.HasWaterHeater = chkBaseHasWaterHeater.Checked
                If mobjBaseBoiler.HasWaterHeater = True Then
                    If Decimal.TryParse(txtBaseWaterHeaterTargetTemperature.Text, decValue) = False Then
                        mobjBaseBoiler.WaterHeaterTargetTemperature = New Temperature(Decimal.MaxValue, enuWaterHeaterTargetTemperatureUnit)
                    Else
                        mobjBaseBoiler.WaterHeaterTargetTemperature = New Temperature(decValue, enuWaterHeaterTargetTemperatureUnit)
                    End If
                End If

                ' Only boilers using combustion read soot blowing and pulverization from the form.
                If mobjBaseBoiler.IsUsingCombustion = True Then
                    If Decimal.TryParse(txtBaseSoothBlowing.Text, decValue) Then
                        ' These flows take the base steam production enthalpy, so
                        ' SteamProduced must already be set. ValidateGeneralDescription sets it.
                        mobjBaseBoiler.SoothBlowing = New SteamProduction(decValue, mobjBaseBoiler.SteamProduced.Enthalpie, enuSoothBlowingUnit)
                    Else
                        mobjBaseBoiler.SoothBlowing = New SteamProduction(Decimal.MaxValue, mobjBaseBoiler.SteamProduced.Enthalpie, enuSoothBlowingUnit)
                    End If

                    If Decimal.TryParse(txtBasePulverization.Text, decValue) Then
                        mobjBaseBoiler.PulverizationRatio = decValue
                    Else
                        mobjBaseBoiler.PulverizationRatio = Decimal.MaxValue
                    End If
                Else
                    ' Boilers not using combustion get zero soot blowing and zero pulverization.
                    mobjBaseBoiler.SoothBlowing = New SteamProduction(0, mobjBaseBoiler.SteamProduced.Enthalpie, enuSoothBlowingUnit)
                    mobjBaseBoiler.PulverizationRatio = 0
                End If

                If Decimal.TryParse(txtBaseOtherRelativeSteamUsage.Text, decValue) Then
                    mobjBaseBoiler.OtherRelativeSteamUsage = decValue
                Else
                    mobjBaseBoiler.OtherRelativeSteamUsage = Decimal.MaxValue
                End If

                ' Constant steam usage uses the steam produced enthalpy, with Decimal.MaxValue on
                ' a parse failure.
                If Decimal.TryParse(txtBaseOtherConstantSteamUsage.Text, decValue) Then
                    mobjBaseBoiler.OtherConstantSteamUsage = New SteamProduction(decValue, mobjBaseBoiler.SteamProduced.Enthalpie, enuOtherConstantSteamUsageUnit)
                Else
                    mobjBaseBoiler.OtherConstantSteamUsage = New SteamProduction(Decimal.MaxValue, mobjBaseBoiler.SteamProduced.Enthalpie, enuOtherConstantSteamUsageUnit)
                End If
                ' The pulverization unit string is stored for the base boiler as well, whatever
                ' its combustion mode.
                mobjBaseBoiler.PulverizationRatioUnit = strPulverizationUnit
            End If
        End Sub
#End Region

    End Class
End Namespace
