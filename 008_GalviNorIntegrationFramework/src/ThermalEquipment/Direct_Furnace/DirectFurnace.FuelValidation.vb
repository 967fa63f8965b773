' Checks the direct furnace's energy inputs and totals the power they supply. Each burner
' validates itself when fossil fuels are enabled, and the steam and electric settings are
' range-checked only when those sources are enabled. The other-energy-sources value is always
' checked. Each failure pushes a localized ValidationItem onto the caller's stack and clears
' IsValid. A valid input is added to a running power total, and if the total is not positive and
' no reacting material releases energy, a final warning is pushed.
Imports System.Xml.Serialization
Imports GalviNor.Combustion
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework
Namespace ThermalEquipment.Direct_Furnace
    Partial Public Class DirectFurnace
        Inherits BaseEquipment
        Implements IDirectFurnace


#Region "Consts"

#End Region
#Region "Members"
#Region "Energy input"
#End Region
#End Region
#Region "Validation"
        ''' <summary>
        ''' NameSuffix labels every item pushed here. Because ErrorStack is a Stack, the items
        ''' pushed last come out first. This method only ever sets IsValid to False and never back
        ''' to True.
        ''' </summary>
        Private Sub ValidateFuelInformation(ByVal NameSuffix As String, ByVal ErrorStack As System.Collections.Generic.Stack(Of GalviNor.Integration.Framework.BaseFramework.ValidationItem))
            ' decMin and decMax are reused for both 0 to 100 percentage ranges. Both ends are
            ' allowed, since only values above 100 or below 0 fail.
            Dim decMin As Decimal = 0
            Dim decMax As Decimal = 0
            ' UnitToUse comes from the value's current symbol, so each message states the limit in
            ' the unit the user entered.
            Dim UnitToUse As AMeasure.Unit = Nothing
            Dim unitMin As AMeasure = Nothing
            ' Running total in kW of burner, steam, electric and other input, despite its name.
            ' Percentages are multiplied as entered, so 50 kW at 80 adds 4000. Only the sign of
            ' the total is tested at the end.
            Dim decTotalElectricPower As Decimal = 0
            ' A burner list that is Nothing is skipped and raises no error.
            If Me.IsUsingFossilFuels Then
                If Not marrBurners Is Nothing Then
                    For Each objBurner As IBurnerInformation In marrBurners
                        ' Every burner object must implement IValidateEquipment, or CType throws.
                        ' Its items go onto the same stack.
                        CType(objBurner, GalviNor.Integration.Framework.BaseFramework.IValidateEquipment).ValidateEquipment(NameSuffix, ErrorStack)
                        ' An invalid burner adds nothing but does not stop the loop. For example,
                        ' 200 kW at 50 adds 10000 to the total.
                        If (UnitUtil.IsValidNumber(objBurner.RatedPower) And UtilModule.IsValidNumber(objBurner.RatedPowerPercentage)) Then
                            decTotalElectricPower += CType(objBurner.RatedPower, AMeasure).Value(HeatLoad.Unit.KiloWatt) * objBurner.RatedPowerPercentage
                        End If
                    Next
                End If
            End If
            If Me.IsUsingSteam Then
                If UnitUtil.IsValidNumber(Me.mobjSteamFlowRate) Then
                    ' Flow must be at least 0 kg/h. Equality passes because only "less than"
                    ' fails.
                    unitMin = New MassFlow(0, MassFlow.Unit.KiloPerHour)
                    UnitToUse = UnitUtil.SymbolToUnit(Me.mobjSteamFlowRate.CurrentUnitSymbol, MassFlow.Unit.BaseUnit)

                    If (Me.mobjSteamFlowRate) < unitMin Then
                        UnitToUse = UnitUtil.SymbolToUnit(Me.mobjSteamFlowRate.CurrentUnitSymbol, MassFlow.Unit.BaseUnit)
                        ' Both steam flow messages use code 25.
                        ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_STEAM_FLOWRATE_HIGHER_THAN, UtilModule.FormatNumber(unitMin.Value(UnitToUse), 0), UnitToUse.Symbol), enumSeverity.Errors, 25, BaseEquipmentType.NONE))
                        Me.IsValid = False
                    End If
                Else
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_STEAM_FLOWRATE_INVALID), enumSeverity.Errors, 25, BaseEquipmentType.NONE))
                    Me.IsValid = False
                End If

                If UnitUtil.IsValidNumber(Me.mobjSteamPressure) Then
                    ' Pressure must be at least 100 kPa. If the user entered bar, the message
                    ' shows the limit as 1 bar.
                    unitMin = New Pressure(100, Pressure.Unit.KiloPascal)
                    UnitToUse = UnitUtil.SymbolToUnit(Me.mobjSteamPressure.CurrentUnitSymbol, Pressure.Unit.Baseunit)
                    If Me.mobjSteamPressure < unitMin Then
                        ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_STEAM_PRESSURE_HIGHER_THAN, UtilModule.FormatNumber(unitMin.Value(UnitToUse), 0), UnitToUse.Symbol), enumSeverity.Errors, 26, BaseEquipmentType.NONE))
                        Me.IsValid = False
                    End If
                Else
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_STEAM_PRESSURE_INVALID), enumSeverity.Errors, 26, BaseEquipmentType.NONE))
                    Me.IsValid = False
                End If

                If UnitUtil.IsValidNumber(Me.mobjSteamSuperheat) Then
                    ' Superheat below 0 °C is rejected.
                    unitMin = New Temperature(0, Temperature.Unit.Celsius)
                    UnitToUse = UnitUtil.SymbolToUnit(Me.mobjSteamSuperheat.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                    If Me.mobjSteamSuperheat < unitMin Then
                        ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_STEAM_SUPERHEAT_HIGHER_THAN, UtilModule.FormatNumber(unitMin.Value(UnitToUse), 0), UnitToUse.Symbol), enumSeverity.Errors, 27, BaseEquipmentType.NONE))
                        Me.IsValid = False
                    End If
                Else
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_STEAM_SUPERHEAT_INVALID), enumSeverity.Errors, 27, BaseEquipmentType.NONE))
                    Me.IsValid = False
                End If
                If UtilModule.IsValidNumber(Me.mdecSteamEfficiency) Then
                    decMin = 0
                    decMax = 100
                    If Me.mdecSteamEfficiency > decMax Or Me.mdecSteamEfficiency < decMin Then
                        ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_STEAM_EFFICIENCY_BETWEEN, UtilModule.FormatNumber(decMin, 0), UtilModule.FormatNumber(decMax, 0)), enumSeverity.Errors, 28, BaseEquipmentType.NONE))
                        Me.IsValid = False
                    End If
                Else
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_STEAM_EFFICIENCY_INVALID), enumSeverity.Errors, 28, BaseEquipmentType.NONE))
                    Me.IsValid = False
                End If
                ' The steam power is computed whenever all four values are valid numbers, even if
                ' a range check above failed.
                If UnitUtil.AreValidNumbers(New AMeasure() {Me.mobjSteamFlowRate, Me.mobjSteamPressure, Me.mobjSteamSuperheat}) And UtilModule.IsValidNumber(Me.mdecSteamEfficiency) Then
                    Dim objSteamProperty As New AirSteam.SteamProperties
                    ' Saturation temperature is looked up from the pressure in bar.
                    Dim decSaturationTemperature As Decimal = objSteamProperty.SaturationTemperature(Me.SteamPressure.Value(Pressure.Unit.bar))
                    If UtilModule.IsValidNumber(decSaturationTemperature) Then
                        ' Adding the superheat gives the actual steam temperature. At 10 bar the
                        ' saturation temperature is about 180 °C, so 20 °C of superheat gives
                        ' about 200 °C.
                        decSaturationTemperature += Me.mobjSteamSuperheat.Value(Temperature.Unit.Celsius)
                        ' The specific volume is computed at the same temperature and pressure,
                        ' then passed into the enthalpy call.
                        Dim decSteamEnthalpy As Decimal = objSteamProperty.Enthalpy(decSaturationTemperature, Me.mobjSteamPressure.Value(Pressure.Unit.bar), objSteamProperty.Volume(decSaturationTemperature, Me.mobjSteamPressure.Value(Pressure.Unit.bar)))
                        ' A non-positive or invalid enthalpy adds no steam power.
                        If UtilModule.IsValidNumber(decSteamEnthalpy) And decSteamEnthalpy > 0 Then
                            ' The mass flow in t/h, paired with the enthalpy, is converted to kW.
                            ' Unlike burner and electric power, it is not multiplied by a
                            ' percentage.
                            Dim objSteamPhasePower As New SteamProduction(Me.mobjSteamFlowRate.Value(MassFlow.Unit.MetricTonPerHour), decSteamEnthalpy, SteamProduction.Unit.MetricTonPerHour)
                            decTotalElectricPower += objSteamPhasePower.Value(SteamProduction.Unit.KiloWatt)
                        End If
                    End If

                End If
            End If
            ' Checked whatever energy sources are enabled. A valid value is added to the total,
            ' so a positive value stops the zero-energy warning.
            If UnitUtil.IsValidNumber(Me.mobjOtherEnergySources) Then
                unitMin = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
                UnitToUse = UnitUtil.SymbolToUnit(Me.mobjOtherEnergySources.CurrentUnitSymbol, HeatLoad.Unit.BaseUnit)
                If Me.mobjOtherEnergySources < unitMin Then
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_OTHER_ENERGY_SOURCE_HIGHER_THAN, UtilModule.FormatNumber(unitMin.Value(UnitToUse), 0), UnitToUse.Symbol), enumSeverity.Errors, 15, BaseEquipmentType.NONE))
                    Me.IsValid = False
                End If
                ' The value is added even after the below-zero error, so a negative entry lowers
                ' the total.
                decTotalElectricPower += CType(Me.mobjOtherEnergySources, AMeasure).Value(HeatLoad.Unit.KiloWatt)
            Else
                ' Code 13 here is shared with the electric rated power items.
                ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_OTHER_ENERGY_SOURCE_INVALID), enumSeverity.Errors, 13, BaseEquipmentType.NONE))
                Me.IsValid = False
            End If
            If Me.IsUsingElectricity Then
                If UnitUtil.IsValidNumber(Me.mobjElectricRatedPower) Then
                    ' Electric rated power must be at least 0 kW, shown in the user's unit.
                    unitMin = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
                    UnitToUse = UnitUtil.SymbolToUnit(Me.mobjElectricRatedPower.CurrentUnitSymbol, HeatLoad.Unit.BaseUnit)
                    If Me.mobjElectricRatedPower < unitMin Then
                        ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_ELECTRIC_RATED_POWER_HIGHER_THAN, UtilModule.FormatNumber(unitMin.Value(UnitToUse), 0), UnitToUse.Symbol), enumSeverity.Errors, 13, BaseEquipmentType.NONE))
                        Me.IsValid = False
                    End If
                Else
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_ELECTRIC_RATED_POWER_INVALID), enumSeverity.Errors, 13, BaseEquipmentType.NONE))
                    Me.IsValid = False
                End If
                If UtilModule.IsValidNumber(Me.mdecElectricRatedPowerPercentage) Then
                    decMin = 0
                    decMax = 100
                    If Me.mdecElectricRatedPowerPercentage > decMax Or Me.mdecElectricRatedPowerPercentage < decMin Then
                        ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_ELECTRIC_RATED_POWER_PERCENTAGE_BETWEEN, UtilModule.FormatNumber(decMin, 0), UtilModule.FormatNumber(decMax, 0)), enumSeverity.Errors, 14, BaseEquipmentType.NONE))
                        Me.IsValid = False
                    End If
                Else
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_ELECTRIC_RATED_POWER_PERCENTAGE_INVALID), enumSeverity.Errors, 14, BaseEquipmentType.NONE))
                    Me.IsValid = False
                End If
                ' The same product rule as the burners applies, so 30 kW at 100 adds 3000. A
                ' failed range check does not block the addition.
                If (UnitUtil.IsValidNumber(Me.mobjElectricRatedPower) And UtilModule.IsValidNumber(Me.mdecElectricRatedPowerPercentage)) Then
                    decTotalElectricPower += CType(Me.mobjElectricRatedPower, AMeasure).Value(HeatLoad.Unit.KiloWatt) * Me.mdecElectricRatedPowerPercentage
                End If
            End If


            ' VB's And and Or evaluate both sides, so mobjMaterialEnergyReleased is read on every
            ' call and must not be Nothing. With a total of 0 and 10 percent reacting material, a
            ' release of 0 kJ/kg warns but 500 kJ/kg does not.
            If decTotalElectricPower <= 0 And (Me.mdecMaterialPercentageReacting <= 0 Or (Me.mdecMaterialPercentageReacting > 0 And Me.mobjMaterialEnergyReleased.Value(LatentHeat.Unit.KiloJouleKilo) <= 0)) Then
                ' The item is only a Warning, so IsValid is left unchanged. Its text is a fixed
                ' literal, not a resource string.
                ErrorStack.Push(New ValidationItem(NameSuffix, "0 energy furnace", enumSeverity.Warning, 13, BaseEquipmentType.DIRECTFURNANCE))
            End If
        End Sub

#End Region
    End Class
End Namespace
