' Validates the direct furnace's flue gas inputs: the temperature and the O2, CO, H2, CO2 and H2O
' percentages. Each value is checked on its own, so one call can push several ValidationItems onto
' the caller's stack. A value that is not a valid number gets an "invalid" message. A valid number
' outside its bounds gets a "between" message whose bounds are shown in the unit the value
' currently uses. Each failure sets IsValid to False; nothing here ever sets it back to True.
Option Strict On
#Region "Imports"
Imports GalviNor.Units
Imports GalviNor.Util.UtilModule
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.LanguageResources
#End Region


Namespace ThermalEquipment.Direct_Furnace
    Partial Public Class DirectFurnace
        Inherits BaseEquipment
        Implements IDirectFurnace

#Region "Constants"
#End Region

#Region "Validation"
        ''' <summary>
        ''' Checks run in a fixed order (temperature, O2, CO, H2, CO2, H2O), so on the returned
        ''' stack the last failing check sits on top. NameSuffix and the enumDirectFurnace field id
        ''' go into every item so each error can be tied to its input.
        ''' </summary>
        Private Sub ValidateFluegasInformation(NameSuffix As String, ErrorStack As Stack(Of ValidationItem))
            ' objBegin and objEnd are reused by every check and are rebuilt before each
            ' comparison, so no bound carries over between quantities.
            Dim objBegin As AMeasure = Nothing
            Dim objEnd As AMeasure = Nothing
            Dim currentSymbol As AUnit = Nothing

            ' The number check comes first; a value that fails it gets only the invalid message
            ' and is never compared against the range.
            If UnitUtil.IsValidNumber(mobjFluegasTemperature) Then
                ' Bounds are 25 to 2000 °C; because the test uses strict > and <, both ends are
                ' accepted, e.g. 2000 °C passes while 2001 °C fails.
                objBegin = New Temperature(25D, Temperature.Unit.Celsius)
                objEnd = New Temperature(2000D, Temperature.Unit.Celsius)
                ' The stored value is compared directly with Temperature measures rather than with
                ' raw numbers, so its current unit needs no manual conversion here.
                If mobjFluegasTemperature > objEnd Or mobjFluegasTemperature < objBegin Then
                    ' Turns the value's display symbol back into a unit so the message bounds
                    ' match what the user sees; Temperature's base unit is used when the symbol
                    ' cannot be resolved.
                    currentSymbol = UnitUtil.SymbolToUnit(CType(mobjFluegasTemperature, AMeasure).CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                    If currentSymbol Is Nothing Then currentSymbol = Temperature.Unit.BaseUnit

                    ' Each bound is converted into currentSymbol and rounded to zero decimals by
                    ' FormatNumber; for example, the 25 and 2000 °C limits appear as whole numbers
                    ' in whatever temperature unit is active.
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FLUEGAS_TEMPERATURE_BETWEEN, FormatNumber(objBegin.Value(DirectCast(currentSymbol, AMeasure.Unit)), 0), FormatNumber(objEnd.Value(DirectCast(currentSymbol, AMeasure.Unit)), 0), currentSymbol.Symbol), enumSeverity.Errors, CInt(enumDirectFurnace.FluegasTemperature_Form), BaseEquipmentType.NONE))
                    IsValid = False
                End If
            Else
                ' Same target field as the range error, but with the invalid-number message and no
                ' bounds.
                ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FLUEGAS_TEMPERATURE_INVALID), enumSeverity.Errors, CInt(enumDirectFurnace.FluegasTemperature_Form), BaseEquipmentType.NONE))
                IsValid = False
            End If

            If UnitUtil.IsValidNumber(mobjFluegasPercentageO2) Then
                ' The O2 bounds are 0 to 100 on the Wet basis, while the CO, H2, CO2 and H2O
                ' checks below build theirs on the Dry basis.
                objBegin = New DryWet(0D, DryWet.Unit.Wet)
                objEnd = New DryWet(100D, DryWet.Unit.Wet)
                If mobjFluegasPercentageO2 > objEnd Or mobjFluegasPercentageO2 < objBegin Then
                    currentSymbol = UnitUtil.SymbolToUnit(CType(mobjFluegasPercentageO2, AMeasure).CurrentUnitSymbol, DryWet.Unit.BaseUnit)
                    ' When the symbol cannot be resolved, the fallback is DryWet.Unit.Dry, not the
                    ' base unit passed to SymbolToUnit.
                    If currentSymbol Is Nothing Then currentSymbol = DryWet.Unit.Dry

                    ' Reports against FluegasO2; the rest of the message is built as in the
                    ' temperature check.
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FLUEGAS_FLUEGAS_PERCENTAGE_O2_BETWEEN, FormatNumber(objBegin.Value(DirectCast(currentSymbol, AMeasure.Unit)), 0), FormatNumber(objEnd.Value(DirectCast(currentSymbol, AMeasure.Unit)), 0), currentSymbol.Symbol), enumSeverity.Errors, CInt(enumDirectFurnace.FluegasO2), BaseEquipmentType.NONE))
                    IsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FLUEGAS_FLUEGAS_PERCENTAGE_O2_INVALID), enumSeverity.Errors, CInt(enumDirectFurnace.FluegasO2), BaseEquipmentType.NONE))
                IsValid = False
            End If

            'CO
            If UnitUtil.IsValidNumber(mobjFluegasPercentageCO) Then
                ' CO, H2, CO2 and H2O all share this 0 to 100 Dry range with inclusive ends, and
                ' each differs only in its field, its string keys and its enum id.
                objBegin = New DryWet(0D, DryWet.Unit.Dry)
                objEnd = New DryWet(100D, DryWet.Unit.Dry)
                If mobjFluegasPercentageCO > objEnd Or mobjFluegasPercentageCO < objBegin Then
                    currentSymbol = UnitUtil.SymbolToUnit(CType(mobjFluegasPercentageCO, AMeasure).CurrentUnitSymbol, DryWet.Unit.BaseUnit)
                    If currentSymbol Is Nothing Then currentSymbol = DryWet.Unit.Dry

                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FLUEGAS_FLUEGAS_PERCENTAGE_CO_BETWEEN, FormatNumber(objBegin.Value(DirectCast(currentSymbol, AMeasure.Unit)), 0), FormatNumber(objEnd.Value(DirectCast(currentSymbol, AMeasure.Unit)), 0), currentSymbol.Symbol), enumSeverity.Errors, CInt(enumDirectFurnace.FluegasCO), BaseEquipmentType.NONE))
                    IsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FLUEGAS_FLUEGAS_PERCENTAGE_CO_INVALID), enumSeverity.Errors, CInt(enumDirectFurnace.FluegasCO), BaseEquipmentType.NONE))
                IsValid = False
            End If

            'H2
            If UnitUtil.IsValidNumber(mobjFluegasPercentageH2) Then
                ' H2 check; it works like the CO check and reports against FluegasH2.
                objBegin = New DryWet(0D, DryWet.Unit.Dry)
                objEnd = New DryWet(100D, DryWet.Unit.Dry)
                If mobjFluegasPercentageH2 > objEnd Or mobjFluegasPercentageH2 < objBegin Then
                    currentSymbol = UnitUtil.SymbolToUnit(CType(mobjFluegasPercentageH2, AMeasure).CurrentUnitSymbol, DryWet.Unit.BaseUnit)
                    If currentSymbol Is Nothing Then currentSymbol = DryWet.Unit.Dry

                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FLUEGAS_FLUEGAS_PERCENTAGE_H2_BETWEEN, FormatNumber(objBegin.Value(DirectCast(currentSymbol, AMeasure.Unit)), 0), FormatNumber(objEnd.Value(DirectCast(currentSymbol, AMeasure.Unit)), 0), currentSymbol.Symbol), enumSeverity.Errors, CInt(enumDirectFurnace.FluegasH2), BaseEquipmentType.NONE))
                    IsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FLUEGAS_FLUEGAS_PERCENTAGE_H2_INVALID), enumSeverity.Errors, CInt(enumDirectFurnace.FluegasH2), BaseEquipmentType.NONE))
                IsValid = False
            End If

            'CO2
            If UnitUtil.IsValidNumber(mobjFluegasPercentageCO2) Then
                ' CO2 check; it works like the CO check and reports against FluegasCO2.
                objBegin = New DryWet(0D, DryWet.Unit.Dry)
                objEnd = New DryWet(100D, DryWet.Unit.Dry)
                If mobjFluegasPercentageCO2 > objEnd Or mobjFluegasPercentageCO2 < objBegin Then
                    currentSymbol = UnitUtil.SymbolToUnit(CType(mobjFluegasPercentageCO2, AMeasure).CurrentUnitSymbol, DryWet.Unit.BaseUnit)
                    If currentSymbol Is Nothing Then currentSymbol = DryWet.Unit.Dry

                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FLUEGAS_FLUEGAS_PERCENTAGE_CO2_BETWEEN, FormatNumber(objBegin.Value(DirectCast(currentSymbol, AMeasure.Unit)), 0), FormatNumber(objEnd.Value(DirectCast(currentSymbol, AMeasure.Unit)), 0), currentSymbol.Symbol), enumSeverity.Errors, CInt(enumDirectFurnace.FluegasCO2), BaseEquipmentType.NONE))
                    IsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FLUEGAS_FLUEGAS_PERCENTAGE_CO2_INVALID), enumSeverity.Errors, CInt(enumDirectFurnace.FluegasCO2), BaseEquipmentType.NONE))
                IsValid = False
            End If

            'H2O
            If UnitUtil.IsValidNumber(mobjFluegasPercentageH2O) Then
                ' H2O check, the last one and so the top of the stack when it fails.
                objBegin = New DryWet(0D, DryWet.Unit.Dry)
                objEnd = New DryWet(100D, DryWet.Unit.Dry)
                If mobjFluegasPercentageH2O > objEnd Or mobjFluegasPercentageH2O < objBegin Then
                    currentSymbol = UnitUtil.SymbolToUnit(CType(mobjFluegasPercentageH2O, AMeasure).CurrentUnitSymbol, DryWet.Unit.BaseUnit)
                    If currentSymbol Is Nothing Then currentSymbol = DryWet.Unit.Dry

                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FLUEGAS_FLUEGAS_PERCENTAGE_H2O_BETWEEN, FormatNumber(objBegin.Value(DirectCast(currentSymbol, AMeasure.Unit)), 0), FormatNumber(objEnd.Value(DirectCast(currentSymbol, AMeasure.Unit)), 0), currentSymbol.Symbol), enumSeverity.Errors, CInt(enumDirectFurnace.FluegasH2O), BaseEquipmentType.NONE))
                    IsValid = False
                End If
            Else
                ' An invalid H2O value is pushed last, so it lands on top of any earlier errors
                ' from this call.
                ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FLUEGAS_FLUEGAS_PERCENTAGE_H2O_INVALID), enumSeverity.Errors, CInt(enumDirectFurnace.FluegasH2O), BaseEquipmentType.NONE))
                IsValid = False
            End If
        End Sub
#End Region

    End Class
End Namespace
