' Copies the water heater form's text boxes, combo boxes and check box into the base or proposed
' WaterHeater held in mobjBaseWaterHeater and mobjProposedWaterHeater. Each routine first reads
' the unit combo boxes, and uses that unit type's BaseUnit when nothing is selected. It then
' parses each text with Decimal.TryParse and stores the value with its unit; text that does not
' parse is stored as Decimal.MaxValue rather than left unchanged. The base and proposed columns
' share the same unit combo boxes and the optional-radiation check box, so one unit choice applies
' to both heaters. ValidateGeneralInformation sets the heating-type flags and ends by calling
' UpdateControlsStatus, while the combustion and optional routines fill in fuel, flow,
' temperature, combustion-air and radiation data.
Option Strict Off
Option Explicit On
Option Infer Off
Imports GalviNor.Combustion

Imports GalviNor.Units
Imports GalviNor.Physics

Namespace Boiler_Room.WaterHeater_System
    Partial Public Class frmWaterHeater
        Inherits System.Windows.Forms.Form
        Implements Boilerroom_System.IBoilerForm
        Implements Boilerroom_System.IBoilerForm(Of WaterHeater)
        Implements Boilerroom_System.IBoilerForm(Of GalviNor.Integration.Framework.Boiler_Room.BoilerCombustion_System.BoilerCombustion)
        Implements BaseFramework.View.IForm
        Implements BaseFramework.View.IMultiLangualForm
        Implements BaseFramework.View.IHelpForm
#Region "IBoilerForm"
        ''' <summary>
        ''' Pushes the general section of one column into its heater: IsProposed selects the
        ''' proposed heater and proposed controls, otherwise the base ones. It returns without
        ''' changing anything when the selected heater is Nothing, so it can run before either
        ''' heater exists.
        ''' </summary>
        Public Sub ValidateGeneralInformation(IsProposed As Boolean)
            If IsProposed And mobjProposedWaterHeater Is Nothing Then
                Exit Sub
            ElseIf Not IsProposed And mobjBaseWaterHeater Is Nothing Then
                Exit Sub
            End If
            ' One parse buffer serves every field below; a value stays in it only until it is
            ' copied into the heater, and the failure branches never read it.
            Dim dblValue As Decimal
            Dim objWaterHeater As WaterHeater
            If IsProposed Then
                objWaterHeater = mobjProposedWaterHeater
            Else
                objWaterHeater = mobjBaseWaterHeater
            End If
            ' The makeup-water unit combo is shared by both columns; with no selection the
            ' temperature base unit is used.
            Dim MUnit As Units.Temperature.Unit
            MUnit = CType(ucCoolMakeupWaterTemperatureUnit.ComboBox1.SelectedItem, Units.Temperature.Unit)
            If MUnit Is Nothing Then MUnit = units.Temperature.Unit.BaseUnit
            ' Heating type and makeup water temperature only apply to water content. For any other
            ' content type the else branch clears both flags and stores Decimal.MaxValue for the
            ' makeup temperature and the return percentage.
            If objWaterHeater.ContentType = enumWaterHeaterContentType.Water Then
                If IsProposed Then
                    ' With Option Strict Off, the Object SelectedItem is compared with the strings
                    ' from HeatingTypeToString. DirectContactLoop sets Direct and
                    ' LoopWithExchanger, DirectContactNoLoop sets only Direct, and Indirect clears
                    ' both; any other selection, including none, leaves both flags as they were.
                    Select Case cboProposedHeatingType.SelectedItem
                        Case WaterHeater.HeatingTypeToString(enumWaterheaterHeatingType.DirectContactLoop)
                            objWaterHeater.Direct = True
                            objWaterHeater.LoopWithExchanger = True
                        Case WaterHeater.HeatingTypeToString(enumWaterheaterHeatingType.DirectContactNoLoop)
                            objWaterHeater.Direct = True
                            objWaterHeater.LoopWithExchanger = False
                        Case WaterHeater.HeatingTypeToString(enumWaterheaterHeatingType.Indirect)
                            objWaterHeater.Direct = False
                            objWaterHeater.LoopWithExchanger = False
                    End Select
                Else
                    ' Uses the same mapping as the proposed column, read from the base
                    ' heating-type combo.
                    Select Case cboBaseHeatingType.SelectedItem
                        Case WaterHeater.HeatingTypeToString(enumWaterheaterHeatingType.DirectContactLoop)
                            objWaterHeater.Direct = True
                            objWaterHeater.LoopWithExchanger = True
                        Case WaterHeater.HeatingTypeToString(enumWaterheaterHeatingType.DirectContactNoLoop)
                            objWaterHeater.Direct = True
                            objWaterHeater.LoopWithExchanger = False
                        Case WaterHeater.HeatingTypeToString(enumWaterheaterHeatingType.Indirect)
                            objWaterHeater.Direct = False
                            objWaterHeater.LoopWithExchanger = False
                    End Select
                End If

                If IsProposed Then
                    ' Decimal.TryParse follows the current culture. For example, "12.5" gives 12.5
                    ' in the selected unit, while empty or non-numeric text stores
                    ' Decimal.MaxValue in that unit.
                    If Decimal.TryParse(txtProposedMakeupWaterTemperature.Text, dblValue) Then
                        objWaterHeater.MakeupWaterTemperature = New Units.Temperature(dblValue, MUnit)
                    Else
                        objWaterHeater.MakeupWaterTemperature = New Units.Temperature(Decimal.MaxValue, MUnit)
                    End If
                Else
                    ' Follows the same parse-or-MaxValue rule as the proposed column, using the
                    ' base makeup-water text box.
                    If Decimal.TryParse(txtBaseMakeupWaterTemperature.Text, dblValue) Then
                        objWaterHeater.MakeupWaterTemperature = New Units.Temperature(dblValue, MUnit)
                    Else
                        objWaterHeater.MakeupWaterTemperature = New Units.Temperature(Decimal.MaxValue, MUnit)
                    End If
                End If
            Else
                ' For non-water content both flags are cleared whatever the heating-type combo
                ' shows.
                objWaterHeater.Direct = False
                objWaterHeater.LoopWithExchanger = False
                objWaterHeater.MakeupWaterTemperature = New Units.Temperature(Decimal.MaxValue, MUnit)
                ' ReturnPercentage is only written here for non-water content; for water it is
                ' written by the combustion-efficiency routines.
                objWaterHeater.ReturnPercentage = Decimal.MaxValue
            End If

            If IsProposed Then
                ' The radiation check box is shared, so this flag is set on whichever heater is
                ' being validated; the optional-information routines set it again before reading
                ' the radiation fields.
                mobjProposedWaterHeater.IsUsingOptionalRadiationInformation = chkOptionalRadiationInformation.Checked

                ' Operating hours are a plain decimal with no unit, and are stored as
                ' Decimal.MaxValue when the text does not parse.
                If Decimal.TryParse(txtProposedOptionalOperatingHours.Text, dblValue) Then
                    mobjProposedWaterHeater.OperatingHours = dblValue
                Else
                    mobjProposedWaterHeater.OperatingHours = Decimal.MaxValue
                End If
            Else
                mobjBaseWaterHeater.IsUsingOptionalRadiationInformation = chkOptionalRadiationInformation.Checked

                If Decimal.TryParse(txtBaseOptionalOperatingHours.Text, dblValue) Then
                    mobjBaseWaterHeater.OperatingHours = dblValue
                Else
                    mobjBaseWaterHeater.OperatingHours = Decimal.MaxValue
                End If
            End If
            ' Called last, after the heater has been updated, with the same IsProposed flag.
            UpdateControlsStatus(IsProposed)
        End Sub

        ''' <summary>
        ''' Fills the base heater's combustion inputs: fuel and flue gas temperature, return and
        ''' outlet temperatures and specific heats, return percentage, flow, combustion air, and
        ''' excess air or flue gas O2. Unlike ValidateGeneralInformation it does not check
        ''' mobjBaseWaterHeater for Nothing, so the base heater must exist before this is called.
        ''' </summary>
        Public Sub ValidateBaseCombustionEfficiency()
            Dim TRUnit As Units.Temperature.Unit
            Dim TCUnit As Units.Temperature.Unit
            Dim CRUnit As Units.SpecificHeat.Unit
            Dim CCUnit As Units.SpecificHeat.Unit
            Dim CFlueGasTemperatureUnit As units.Temperature.Unit
            Dim CFlowUnit As units.AUnit
            Dim dblValue As Decimal

            ' The return (inlet) and outlet temperatures and specific heats each have their own
            ' unit combo, shared with the proposed column.
            TRUnit = CType(ucCoolTemperatureInUnit.ComboBox1.SelectedItem, Units.Temperature.Unit)
            If TRUnit Is Nothing Then
                TRUnit = Units.Temperature.Unit.BaseUnit
            End If
            TCUnit = CType(ucCoolTemperatureOutUnit.ComboBox1.SelectedItem, units.Temperature.Unit)
            If TCUnit Is Nothing Then
                TCUnit = units.Temperature.Unit.BaseUnit
            End If
            CRUnit = CType(ucCoolCpInUnit.ComboBox1.SelectedItem, units.SpecificHeat.Unit)
            If CRUnit Is Nothing Then
                CRUnit = units.SpecificHeat.Unit.BaseUnit
            End If
            CCUnit = CType(ucCoolCpOutUnit.ComboBox1.SelectedItem, units.SpecificHeat.Unit)
            If CCUnit Is Nothing Then
                CCUnit = units.SpecificHeat.Unit.BaseUnit
            End If
            CFlueGasTemperatureUnit = CType(ucCoolFlueGasFinalTemperatureUnit.ComboBox1.SelectedItem, units.Temperature.Unit)
            If CFlueGasTemperatureUnit Is Nothing Then CFlueGasTemperatureUnit = units.Temperature.Unit.BaseUnit

            ' The flow unit combo holds an AUnit because its kind depends on content. Water falls
            ' back to a volume-flow base unit and other content to a mass-flow base unit, and this
            ' choice follows the form's ContentType rather than the heater's.
            CFlowUnit = CType(ucCoolFlowUnit.ComboBox1.SelectedItem, units.AUnit)
            If ContentType = enumWaterHeaterContentType.Water Then
                If CFlowUnit Is Nothing Then
                    CFlowUnit = Units.AbstractVolumeFlow.Unit.BaseUnit
                End If
            Else
                If CFlowUnit Is Nothing Then
                    CFlowUnit = Units.MassFlow.Unit.BaseUnit
                End If
            End If


            Dim objFuel As Fuel.IFuel = Nothing
            ' The fuel is looked up by the text shown in the fuel combo. When SearchFuel returns
            ' Nothing, the fuel and the flue gas temperature below are left untouched.
            objFuel = CType(Fuel.Fuels.SearchFuel(CStr(cboBaseFuelType.SelectedItem)), Fuel.IFuel)

            Dim CAirTempUnit As Units.Temperature.Unit
            ' The combustion air temperature and humidity units are shared with the proposed
            ' column and fall back to their base units.
            CAirTempUnit = CType(UcCoolCombustionAirTemperatureUnit.ComboBox1.SelectedItem, Units.Temperature.Unit)
            If CAirTempUnit Is Nothing Then CAirTempUnit = Units.Temperature.Unit.BaseUnit

            Dim CRHumidUnit As AirSteam.Units.Humidity.Unit
            CRHumidUnit = CType(UcCoolRelativeHumidityUnit.ComboBox1.SelectedItem, AirSteam.Units.Humidity.Unit)
            If CRHumidUnit Is Nothing Then CRHumidUnit = AirSteam.Units.Humidity.Unit.BaseUnit

            If Not objFuel Is Nothing Then
                ' The fuel is only assigned when it differs from the combustion's current fuel. It
                ' is then written both to the heater and to its Combustion, which takes the same
                ' object cast to AFuel.
                If Not objFuel.Equals(mobjBaseWaterHeater.Combustion.Fuel) Then
                    mobjBaseWaterHeater.Fuel = objFuel
                    mobjBaseWaterHeater.Combustion.Fuel = CType(objFuel, Fuel.AFuel)
                End If
                ' An electric fuel has no flue gas, so the flue gas temperature is stored as
                ' Decimal.MaxValue whatever the text box holds.
                If Fuel.Fuels.IsFuelElectric(objFuel) Then
                    mobjBaseWaterHeater.FlueGasFinalTemperature = New Units.Temperature(Decimal.MaxValue, CFlueGasTemperatureUnit)
                Else
                    If Decimal.TryParse(txtBaseFlueGasFinalTemperature.Text, dblValue) Then
                        mobjBaseWaterHeater.FlueGasFinalTemperature = New Units.Temperature(dblValue, CFlueGasTemperatureUnit)
                    Else
                        mobjBaseWaterHeater.FlueGasFinalTemperature = New Units.Temperature(Decimal.MaxValue, CFlueGasTemperatureUnit)
                    End If
                End If
            End If

            ' Return and outlet temperatures are always written, each in its own unit, with
            ' Decimal.MaxValue when the text is invalid.
            If Decimal.TryParse(txtBaseTemperatureIn.Text, dblValue) Then
                mobjBaseWaterHeater.FlowTemperatureReturn = New Units.Temperature(dblValue, TRUnit)
            Else
                mobjBaseWaterHeater.FlowTemperatureReturn = New Units.Temperature(Decimal.MaxValue, TRUnit)
            End If

            If Decimal.TryParse(txtBaseTemperatureOut.Text, dblValue) Then
                mobjBaseWaterHeater.FlowTemperatureOut = New Units.Temperature(dblValue, TCUnit)
            Else
                mobjBaseWaterHeater.FlowTemperatureOut = New Units.Temperature(Decimal.MaxValue, TCUnit)
            End If

            ' Inlet and outlet specific heats follow the same rule, each with its own SpecificHeat
            ' unit.
            If Decimal.TryParse(txtBaseCpIn.Text, dblValue) Then
                mobjBaseWaterHeater.FlowCpIn = New Units.SpecificHeat(dblValue, CRUnit)
            Else
                mobjBaseWaterHeater.FlowCpIn = New Units.SpecificHeat(Decimal.MaxValue, CRUnit)
            End If

            If Decimal.TryParse(txtBaseCpOut.Text, dblValue) Then
                mobjBaseWaterHeater.FlowCpOut = New Units.SpecificHeat(dblValue, CCUnit)
            Else
                mobjBaseWaterHeater.FlowCpOut = New Units.SpecificHeat(Decimal.MaxValue, CCUnit)
            End If

            ' Direct contact with a loop forces the percentage to 100 and ignores the text box.
            ' Every other heating type, or no selection, reads the text instead.
            If cboBaseHeatingType.SelectedItem = WaterHeater.HeatingTypeToString(enumWaterheaterHeatingType.DirectContactLoop) Then
                mobjBaseWaterHeater.ReturnPercentage = 100
            Else
                If Decimal.TryParse(txtBaseReturnPercentage.Text, dblValue) Then
                    mobjBaseWaterHeater.ReturnPercentage = dblValue
                Else
                    mobjBaseWaterHeater.ReturnPercentage = Decimal.MaxValue
                End If
            End If
            ' Water flow is a liquid volume flow whose density comes from the outlet temperature,
            ' so it is only built when the outlet temperature set just above passes
            ' UnitUtil.IsValidNumber. For example, outlet 60 and flow 10 give a flow of 10 in
            ' CFlowUnit at the water density generated for 60 in the outlet unit. Other content is
            ' stored as a mass flow.
            If ContentType = enumWaterHeaterContentType.Water Then
                ' And evaluates both sides, so TryParse always runs before the temperature check
                ' is applied.
                If Decimal.TryParse(txtBaseFlow.Text, dblValue) And UnitUtil.IsValidNumber(mobjBaseWaterHeater.FlowTemperatureOut) Then
                    mobjBaseWaterHeater.WaterFlow = New Units.VolumeFlowLiquid(dblValue, Units.Density.GenerateWaterDensity(mobjBaseWaterHeater.FlowTemperatureOut), CFlowUnit)
                Else
                    mobjBaseWaterHeater.WaterFlow = New Units.VolumeFlowLiquid(Decimal.MaxValue, New Units.Density(Decimal.MaxValue), CFlowUnit)
                End If
            Else
                If Decimal.TryParse(txtBaseFlow.Text, dblValue) Then
                    mobjBaseWaterHeater.Flow = New Units.MassFlow(dblValue, CFlowUnit)
                Else
                    mobjBaseWaterHeater.Flow = New Units.MassFlow(Decimal.MaxValue, CFlowUnit)
                End If
            End If
            ' Humidity is built against the combustion air temperature. When that temperature does
            ' not parse, a fixed 25 °C reference is used instead of the Decimal.MaxValue
            ' temperature stored on the heater.
            If Decimal.TryParse(txtBaseCombustionAirTemperature.Text, dblValue) Then
                mobjBaseWaterHeater.CombustionairTemperature = New Units.Temperature(dblValue, CAirTempUnit)

                If Decimal.TryParse(txtBaseRelativeHumidity.Text, dblValue) Then
                    mobjBaseWaterHeater.CombustionAirHumidity = New AirSteam.Units.Humidity(dblValue, CRHumidUnit, mobjBaseWaterHeater.CombustionairTemperature)
                Else
                    mobjBaseWaterHeater.CombustionAirHumidity = New AirSteam.Units.Humidity(Decimal.MaxValue, CRHumidUnit, mobjBaseWaterHeater.CombustionairTemperature)
                End If
            Else
                mobjBaseWaterHeater.CombustionairTemperature = New Units.Temperature(Decimal.MaxValue, CAirTempUnit)
                If Decimal.TryParse(txtBaseRelativeHumidity.Text, dblValue) Then
                    mobjBaseWaterHeater.CombustionAirHumidity = New AirSteam.Units.Humidity(dblValue, CRHumidUnit, New Units.Temperature(25, Units.Temperature.Unit.Celsius))
                Else
                    mobjBaseWaterHeater.CombustionAirHumidity = New AirSteam.Units.Humidity(Decimal.MaxValue, CRHumidUnit, New Units.Temperature(25, Units.Temperature.Unit.Celsius))
                End If
            End If

            ' The excess-air unit combo decides what the single excess-air text box means. When
            ' the combo shows the short string for ExcessAirCalculation.ExcessAir, "15" is stored
            ' as ExcessAir = 15; otherwise it is stored as FlueGasO2Percentage = 15, and the other
            ' property keeps its previous value.
            If ucCoolExcessAirUnit.ComboBox1.SelectedItem = CombustionUtil.ExcessAirCalculationToShortString(ExcessAirCalculation.ExcessAir) Then
                If Decimal.TryParse(txtBaseExcessAir.Text, dblValue) Then
                    mobjBaseWaterHeater.Combustion.ExcessAir = dblValue
                Else
                    mobjBaseWaterHeater.Combustion.ExcessAir = Decimal.MaxValue
                End If
            Else
                If Decimal.TryParse(txtBaseExcessAir.Text, dblValue) Then
                    mobjBaseWaterHeater.Combustion.FlueGasO2Percentage = dblValue
                Else
                    mobjBaseWaterHeater.Combustion.FlueGasO2Percentage = Decimal.MaxValue
                End If
            End If
        End Sub
        ''' <summary>
        ''' Fills the base heater's radiation inputs (surface, surface temperature, emissivity and
        ''' ambient temperature) only when the shared optional-radiation box is ticked. When the box
        ''' is not ticked, only the flag is cleared and earlier radiation values stay on the heater.
        ''' The base heater must already exist.
        ''' </summary>
        Public Sub ValidateBaseOptionalInformation()
            Dim RSUnit As Units.Surface.Unit
            Dim RTUnit As Units.Temperature.Unit
            Dim TAUnit As Units.Temperature.Unit

            Dim dblValue As Decimal = 0.0

            ' The surface, surface-temperature and ambient-temperature units come from combos
            ' shared with the proposed column, and each falls back to its base unit.
            RSUnit = CType(UcCoolRadiationsurfaceUnit.ComboBox1.SelectedItem, Units.Surface.Unit)
            If RSUnit Is Nothing Then RSUnit = Units.Surface.Unit.Baseunit

            RTUnit = CType(UcCoolRadiationTemperatureUnit.ComboBox1.SelectedItem, Units.Temperature.Unit)
            If RTUnit Is Nothing Then RTUnit = Units.Temperature.Unit.BaseUnit

            TAUnit = CType(UcCoolAmbientTemperatureUnit.ComboBox1.SelectedItem, Units.Temperature.Unit)
            If TAUnit Is Nothing Then TAUnit = Units.Temperature.Unit.BaseUnit

            mobjBaseWaterHeater.IsUsingOptionalRadiationInformation = chkOptionalRadiationInformation.Checked
            If mobjBaseWaterHeater.IsUsingOptionalRadiationInformation Then


                If Decimal.TryParse(txtBaseOptionalRadiationSurface.Text, dblValue) Then
                    mobjBaseWaterHeater.RadiationSurface = New Units.Surface(dblValue, RSUnit)
                Else
                    mobjBaseWaterHeater.RadiationSurface = New Units.Surface(Decimal.MaxValue, RSUnit)
                End If

                If Decimal.TryParse(txtBaseOptionalSurfaceTemperature.Text, dblValue) Then
                    mobjBaseWaterHeater.RadiationTemperature = New Units.Temperature(dblValue, RTUnit)
                Else
                    mobjBaseWaterHeater.RadiationTemperature = New Units.Temperature(Decimal.MaxValue, RTUnit)
                End If

                ' Emissivity is a plain decimal with no unit, stored as Decimal.MaxValue when the
                ' text does not parse.
                If Decimal.TryParse(txtBaseOptionalEmissivityFactor.Text, dblValue) Then
                    mobjBaseWaterHeater.EmissivityFactor = dblValue
                Else
                    mobjBaseWaterHeater.EmissivityFactor = Decimal.MaxValue
                End If

                ' The ambient temperature is stored through the property spelled
                ' AmbiantTemperature.
                If Decimal.TryParse(txtBaseAmbientTemperature.Text, dblValue) Then
                    mobjBaseWaterHeater.AmbiantTemperature = New Units.Temperature(dblValue, TAUnit)
                Else
                    mobjBaseWaterHeater.AmbiantTemperature = New Units.Temperature(Decimal.MaxValue, TAUnit)
                End If

            End If
        End Sub

        ''' <summary>
        ''' Mirrors ValidateBaseCombustionEfficiency for the proposed heater, reading the proposed
        ''' text boxes and fuel combo with the same shared unit combos. The proposed heater must
        ''' already exist.
        ''' </summary>
        Public Sub ValidateProposedCombustionEfficiency()
            Dim TRUnit As Units.Temperature.Unit
            Dim TCUnit As Units.Temperature.Unit
            Dim CRUnit As Units.SpecificHeat.Unit
            Dim CCUnit As Units.SpecificHeat.Unit
            Dim CFlueGasTemperatureUnit As Units.Temperature.Unit
            Dim CFLowUnit As units.AUnit
            Dim dblValue As Decimal

            TRUnit = CType(ucCoolTemperatureInUnit.ComboBox1.SelectedItem, Units.Temperature.Unit)
            If TRUnit Is Nothing Then
                TRUnit = Units.Temperature.Unit.BaseUnit
            End If
            TCUnit = CType(ucCoolTemperatureOutUnit.ComboBox1.SelectedItem, Units.Temperature.Unit)
            If TCUnit Is Nothing Then
                TCUnit = Units.Temperature.Unit.BaseUnit
            End If
            CRUnit = CType(ucCoolCpInUnit.ComboBox1.SelectedItem, Units.SpecificHeat.Unit)
            If CRUnit Is Nothing Then
                CRUnit = Units.SpecificHeat.Unit.BaseUnit
            End If
            CCUnit = CType(ucCoolCpOutUnit.ComboBox1.SelectedItem, Units.SpecificHeat.Unit)
            If CCUnit Is Nothing Then
                CCUnit = Units.SpecificHeat.Unit.BaseUnit
            End If
            CFlueGasTemperatureUnit = CType(ucCoolFlueGasFinalTemperatureUnit.ComboBox1.SelectedItem, Units.Temperature.Unit)
            If CFlueGasTemperatureUnit Is Nothing Then CFlueGasTemperatureUnit = units.Temperature.Unit.BaseUnit

            CFLowUnit = CType(ucCoolFlowUnit.ComboBox1.SelectedItem, units.AUnit)
            ' The fallback unit kind follows the form's ContentType, while the flow written below
            ' follows the proposed heater's own ContentType.
            If ContentType = enumWaterHeaterContentType.Water Then
                If CFLowUnit Is Nothing Then
                    CFLowUnit = Units.AbstractVolumeFlow.Unit.BaseUnit
                End If
            Else
                If CFLowUnit Is Nothing Then
                    CFLowUnit = Units.MassFlow.Unit.BaseUnit
                End If
            End If
            Dim objFuel As Fuel.IFuel = Nothing
            ' The proposed fuel is looked up by the proposed combo's text; if no fuel is found,
            ' the fuel and flue gas temperature stay unchanged.
            objFuel = CType(Fuel.Fuels.SearchFuel(CStr(cboProposedFuelType.SelectedItem)), Fuel.IFuel)

            Dim CAirTempUnit As Units.Temperature.Unit
            CAirTempUnit = CType(UcCoolCombustionAirTemperatureUnit.ComboBox1.SelectedItem, Units.Temperature.Unit)
            If CAirTempUnit Is Nothing Then CAirTempUnit = Units.Temperature.Unit.BaseUnit

            Dim CRHumidUnit As AirSteam.Units.Humidity.Unit
            CRHumidUnit = CType(UcCoolRelativeHumidityUnit.ComboBox1.SelectedItem, AirSteam.Units.Humidity.Unit)
            If CRHumidUnit Is Nothing Then CRHumidUnit = AirSteam.Units.Humidity.Unit.BaseUnit

            If Not objFuel Is Nothing Then
                If Not objFuel.Equals(mobjProposedWaterHeater.Combustion.Fuel) Then
                    mobjProposedWaterHeater.Fuel = objFuel
                    mobjProposedWaterHeater.Combustion.Fuel = CType(objFuel, Fuel.AFuel)
                End If
                ' An electric proposed fuel also stores Decimal.MaxValue as the flue gas
                ' temperature, ignoring the text box.
                If Fuel.Fuels.IsFuelElectric(objFuel) Then
                    mobjProposedWaterHeater.FlueGasFinalTemperature = New Units.Temperature(Decimal.MaxValue, CFlueGasTemperatureUnit)
                Else
                    If Decimal.TryParse(txtProposedFlueGasFinalTemperature.Text, dblValue) Then
                        mobjProposedWaterHeater.FlueGasFinalTemperature = New Units.Temperature(dblValue, CFlueGasTemperatureUnit)
                    Else
                        mobjProposedWaterHeater.FlueGasFinalTemperature = New Units.Temperature(Decimal.MaxValue, CFlueGasTemperatureUnit)
                    End If
                End If
            End If

            If Decimal.TryParse(txtProposedTemperatureIn.Text, dblValue) Then
                mobjProposedWaterHeater.FlowTemperatureReturn = New Units.Temperature(dblValue, TRUnit)
            Else
                mobjProposedWaterHeater.FlowTemperatureReturn = New Units.Temperature(Decimal.MaxValue, TRUnit)
            End If


            If Decimal.TryParse(txtProposedTemperatureOut.Text, dblValue) Then
                mobjProposedWaterHeater.FlowTemperatureOut = New Units.Temperature(dblValue, TCUnit)
            Else
                mobjProposedWaterHeater.FlowTemperatureOut = New Units.Temperature(Decimal.MaxValue, TCUnit)
            End If


            If Decimal.TryParse(txtProposedCpIn.Text, dblValue) Then
                mobjProposedWaterHeater.FlowCpIn = New Units.SpecificHeat(dblValue, CRUnit)
            Else
                mobjProposedWaterHeater.FlowCpIn = New Units.SpecificHeat(Decimal.MaxValue, CRUnit)
            End If


            If Decimal.TryParse(txtProposedCpOut.Text, dblValue) Then
                mobjProposedWaterHeater.FlowCpOut = New Units.SpecificHeat(dblValue, CCUnit)
            Else
                mobjProposedWaterHeater.FlowCpOut = New Units.SpecificHeat(Decimal.MaxValue, CCUnit)
            End If


            ' Direct contact with a loop forces a 100 percent return here too, regardless of the
            ' proposed text box.
            If cboProposedHeatingType.SelectedItem = WaterHeater.HeatingTypeToString(enumWaterheaterHeatingType.DirectContactLoop) Then
                mobjProposedWaterHeater.ReturnPercentage = 100
            Else
                If Decimal.TryParse(txtProposedReturnPercentage.Text, dblValue) Then
                    mobjProposedWaterHeater.ReturnPercentage = dblValue
                Else
                    mobjProposedWaterHeater.ReturnPercentage = Decimal.MaxValue
                End If
            End If
            ' Visual Basic identifiers are case-insensitive, so CFlowUnit below is the CFLowUnit
            ' declared above.
            If mobjProposedWaterHeater.ContentType = enumWaterHeaterContentType.Water Then
                If Decimal.TryParse(txtProposedFlow.Text, dblValue) And UnitUtil.IsValidNumber(mobjProposedWaterHeater.FlowTemperatureOut) Then
                    mobjProposedWaterHeater.WaterFlow = New Units.VolumeFlowLiquid(dblValue, Units.Density.GenerateWaterDensity(mobjProposedWaterHeater.FlowTemperatureOut), CFlowUnit)
                Else
                    mobjProposedWaterHeater.WaterFlow = New Units.VolumeFlowLiquid(Decimal.MaxValue, New Units.Density(Decimal.MaxValue), CFlowUnit)
                End If
            Else
                If Decimal.TryParse(txtProposedFlow.Text, dblValue) Then
                    mobjProposedWaterHeater.Flow = New Units.MassFlow(dblValue, CFlowUnit)
                Else
                    mobjProposedWaterHeater.Flow = New Units.MassFlow(Decimal.MaxValue, CFlowUnit)
                End If
            End If
            ' When the air temperature does not parse, humidity again uses the fixed 25 °C
            ' reference temperature.
            If Decimal.TryParse(txtProposedCombustionAirTemperature.Text, dblValue) Then
                mobjProposedWaterHeater.CombustionairTemperature = New Units.Temperature(dblValue, CAirTempUnit)
                If Decimal.TryParse(txtProposedRelativeHumidity.Text, dblValue) Then
                    mobjProposedWaterHeater.CombustionAirHumidity = New AirSteam.Units.Humidity(dblValue, CRHumidUnit, mobjProposedWaterHeater.CombustionairTemperature)
                Else
                    mobjProposedWaterHeater.CombustionAirHumidity = New AirSteam.Units.Humidity(Decimal.MaxValue, CRHumidUnit, mobjProposedWaterHeater.CombustionairTemperature)
                End If
            Else
                mobjProposedWaterHeater.CombustionairTemperature = New Units.Temperature(Decimal.MaxValue, CAirTempUnit)
                If Decimal.TryParse(txtProposedRelativeHumidity.Text, dblValue) Then
                    mobjProposedWaterHeater.CombustionAirHumidity = New AirSteam.Units.Humidity(dblValue, CRHumidUnit, New Units.Temperature(25, Units.Temperature.Unit.Celsius))
                Else
                    mobjProposedWaterHeater.CombustionAirHumidity = New AirSteam.Units.Humidity(Decimal.MaxValue, CRHumidUnit, New Units.Temperature(25, Units.Temperature.Unit.Celsius))
                End If
            End If

            ' The same shared excess-air combo decides whether the proposed text is stored as
            ' ExcessAir or as FlueGasO2Percentage.
            If ucCoolExcessAirUnit.ComboBox1.SelectedItem = CombustionUtil.ExcessAirCalculationToShortString(ExcessAirCalculation.ExcessAir) Then
                If Decimal.TryParse(txtProposedExcessAir.Text, dblValue) Then
                    mobjProposedWaterHeater.Combustion.ExcessAir = dblValue
                Else
                    mobjProposedWaterHeater.Combustion.ExcessAir = Decimal.MaxValue
                End If
            Else
                If Decimal.TryParse(txtProposedExcessAir.Text, dblValue) Then
                    mobjProposedWaterHeater.Combustion.FlueGasO2Percentage = dblValue
                Else
                    mobjProposedWaterHeater.Combustion.FlueGasO2Percentage = Decimal.MaxValue
                End If
            End If
        End Sub
        ''' <summary>
        ''' Mirrors ValidateBaseOptionalInformation for the proposed heater. Radiation values are
        ''' only read when the shared box is ticked, and the proposed heater must exist.
        ''' </summary>
        Public Sub ValidateProposedOptionalInformation()
            Dim RSUnit As Units.Surface.Unit
            Dim RTUnit As Units.Temperature.Unit
            Dim TAUnit As Units.Temperature.Unit
            Dim dblValue As Decimal = 0.0

            RSUnit = CType(UcCoolRadiationsurfaceUnit.ComboBox1.SelectedItem, Units.Surface.Unit)
            If RSUnit Is Nothing Then RSUnit = Units.Surface.Unit.Baseunit

            RTUnit = CType(UcCoolRadiationTemperatureUnit.ComboBox1.SelectedItem, Units.Temperature.Unit)
            If RTUnit Is Nothing Then RTUnit = Units.Temperature.Unit.BaseUnit

            TAUnit = CType(UcCoolAmbientTemperatureUnit.ComboBox1.SelectedItem, Units.Temperature.Unit)
            If TAUnit Is Nothing Then TAUnit = Units.Temperature.Unit.BaseUnit

            ' Both columns read the same check box, so one tick turns on radiation inputs for
            ' whichever heater each routine validates.
            mobjProposedWaterHeater.IsUsingOptionalRadiationInformation = chkOptionalRadiationInformation.Checked
            If mobjProposedWaterHeater.IsUsingOptionalRadiationInformation Then


                If Decimal.TryParse(txtProposedOptionalRadiationSurface.Text, dblValue) Then
                    mobjProposedWaterHeater.RadiationSurface = New Units.Surface(dblValue, RSUnit)
                Else
                    mobjProposedWaterHeater.RadiationSurface = New Units.Surface(Decimal.MaxValue, RSUnit)
                End If

                If Decimal.TryParse(txtProposedOptionalSurfaceTemperature.Text, dblValue) Then
                    mobjProposedWaterHeater.RadiationTemperature = New Units.Temperature(dblValue, RTUnit)
                Else
                    mobjProposedWaterHeater.RadiationTemperature = New Units.Temperature(Decimal.MaxValue, RTUnit)
                End If

                If Decimal.TryParse(txtProposedOptionalEmissivityFactor.Text, dblValue) Then
                    mobjProposedWaterHeater.EmissivityFactor = dblValue
                Else
                    mobjProposedWaterHeater.EmissivityFactor = Decimal.MaxValue
                End If

                If Decimal.TryParse(txtProposedAmbientTemperature.Text, dblValue) Then
                    mobjProposedWaterHeater.AmbiantTemperature = New Units.Temperature(dblValue, TAUnit)
                Else
                    mobjProposedWaterHeater.AmbiantTemperature = New Units.Temperature(Decimal.MaxValue, TAUnit)
                End If

            End If
        End Sub

#End Region

    End Class
End Namespace
