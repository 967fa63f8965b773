' Validates the heat-exchanger settings of a refrigeration room for desuperheaters, oil coolers
' and subcoolers. Each result is pushed as a ValidationItem onto a stack, and the exchanger's
' IsValid flag is set to match. All three methods check DeltaTHX against a 0–5000 °C delta range,
' converted into the unit the value currently uses. The subcooler method also checks the assumed
' final refrigerant temperature. A caller can pass one stack through several calls to collect
' every result. Each call finishes by pushing a name-only item, so that item sits above the same
' exchanger's error items.
Imports System.Windows.Controls
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework.ValidationHelpers
Imports GalviNor.Units
Imports GalviNor.Util

Namespace Refrigeration
Partial Public Class RefrigerationRoom
    Inherits AEquipmentRoom

#Region "Desuperheater, Oilcooler and Subcooler minimum temp approach minimal and maximal values"

    ''' <summary>
    ''' IsValid starts True and is cleared by any failed check. The item label is the exchanger name
    ''' followed by NameSuffix in parentheses. A Nothing exchanger returns a new empty stack rather
    ''' than the ErrorStack passed in.
    ''' </summary>
    Private Function ValidateDesuperheater(ByRef Desuperheater As Desuperheater, ByVal NameSuffix As String, Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing)
        ' These starting values are only replaced and read inside the valid-number branch.
        Dim TSMin As Decimal = Decimal.MaxValue
        Dim TSMax As Decimal = Decimal.MaxValue

        If Desuperheater Is Nothing Then Return New Stack(Of ValidationItem)
        If ErrorStack Is Nothing Then ErrorStack = New Stack(Of ValidationItem)

        Desuperheater.IsValid = True

        If UnitUtil.IsValidNumber(Desuperheater.DeltaTHX) Then
            ' Both bounds are converted into the unit the entered value uses, so the comparison
            ' and the message share that unit. For a Fahrenheit delta unit, the bounds 0 and 5000
            ' °C would become 0 and 9000.
            Dim Unit As AUnit = UnitUtil.SymbolToUnit(Desuperheater.DeltaTHX.CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit)
            TSMin = (New DeltaTemperature(0, DeltaTemperature.Unit.Celsius)).Value(Unit)
            TSMax = (New DeltaTemperature(5000, DeltaTemperature.Unit.Celsius)).Value(Unit)
            ' The bounds are inclusive, so exactly 0 or 5000 °C passes. Or evaluates both sides.
            If Desuperheater.DeltaTHX.Value(Unit) < TSMin Or Desuperheater.DeltaTHX.Value(Unit) > TSMax Then
                ' The trailing number is 1 for the approach checks and 2 for the final-temperature
                ' checks in this file.
                ErrorStack.Push(New ValidationItem(String.Concat(Desuperheater.Name, " (", NameSuffix, ")"),
                                                   String.Concat(ResourcesUtil.GetString(STR_MINIMUM_TEMP_APPROACH_OUTSIDE_EXPECTED_RANGE_OPERATION), FormatNumber(TSMin), ResourcesUtil.GetString(994), FormatNumber(TSMax), " ", Unit.Symbol, ")."), enumSeverity.Errors, 1))
                Desuperheater.IsValid = False
            End If
        Else
            ' A non-numeric approach gets its own message, and the range check is skipped.
            ErrorStack.Push(New ValidationItem(String.Concat(Desuperheater.Name, " (", NameSuffix, ")"),
                                               ResourcesUtil.GetString(STR_MINIMUM_TEMP_APPROACH_INVALID), enumSeverity.Errors, 1))
            Desuperheater.IsValid = False
        End If

        ' This item is pushed even when every check passed, so each validated exchanger leaves at
        ' least one entry.
        ErrorStack.Push(New ValidationItem(String.Concat(Desuperheater.Name, " (", NameSuffix, ")")))


        Return ErrorStack
    End Function

    ''' <summary>
    ''' Applies the same approach-range logic as ValidateDesuperheater to an oil cooler.
    ''' </summary>
    Private Function ValidateOilcooler(ByRef Oilcooler As Oilcooler, ByVal NameSuffix As String, Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing)
        Dim TSMin As Decimal = Decimal.MaxValue
        Dim TSMax As Decimal = Decimal.MaxValue

        If Oilcooler Is Nothing Then Return New Stack(Of ValidationItem)
        If ErrorStack Is Nothing Then ErrorStack = New Stack(Of ValidationItem)

        Oilcooler.IsValid = True

        If UnitUtil.IsValidNumber(Oilcooler.DeltaTHX) Then
            Dim Unit As AUnit = UnitUtil.SymbolToUnit(Oilcooler.DeltaTHX.CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit)
            TSMin = (New DeltaTemperature(0, DeltaTemperature.Unit.Celsius)).Value(Unit)
            TSMax = (New DeltaTemperature(5000, DeltaTemperature.Unit.Celsius)).Value(Unit)
            If Oilcooler.DeltaTHX.Value(Unit) < TSMin Or Oilcooler.DeltaTHX.Value(Unit) > TSMax Then
                ErrorStack.Push(New ValidationItem(String.Concat(Oilcooler.Name, " (", NameSuffix, ")"),
                                                   String.Concat(ResourcesUtil.GetString(STR_MINIMUM_TEMP_APPROACH_OUTSIDE_EXPECTED_RANGE_OPERATION), FormatNumber(TSMin), ResourcesUtil.GetString(994), FormatNumber(TSMax), " ", Unit.Symbol, ")."), enumSeverity.Errors, 1))
                Oilcooler.IsValid = False
            End If
        Else
            ErrorStack.Push(New ValidationItem(String.Concat(Oilcooler.Name, " (", NameSuffix, ")"),
                                               ResourcesUtil.GetString(STR_MINIMUM_TEMP_APPROACH_INVALID), enumSeverity.Errors, 1))
            Oilcooler.IsValid = False
        End If

        ErrorStack.Push(New ValidationItem(String.Concat(Oilcooler.Name, " (", NameSuffix, ")")))


        Return ErrorStack
    End Function

    Private Function ValidateSubcooler(ByRef Subcooler As Subcooler, ByVal NameSuffix As String, Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing)
        Dim TSMin As Decimal = Decimal.MaxValue
        Dim TSMax As Decimal = Decimal.MaxValue

        If Subcooler Is Nothing Then Return New Stack(Of ValidationItem)
        If ErrorStack Is Nothing Then ErrorStack = New Stack(Of ValidationItem)

        Subcooler.IsValid = True

        ' Declared outside both checks so the final-temperature check can reassign it to a
        ' temperature unit.
        Dim Unit As AUnit

        If UnitUtil.IsValidNumber(Subcooler.DeltaTHX) Then
            Unit = UnitUtil.SymbolToUnit(Subcooler.DeltaTHX.CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit)
            TSMin = (New DeltaTemperature(0, DeltaTemperature.Unit.Celsius)).Value(Unit)
            TSMax = (New DeltaTemperature(5000, DeltaTemperature.Unit.Celsius)).Value(Unit)
            If Subcooler.DeltaTHX.Value(Unit) < TSMin Or Subcooler.DeltaTHX.Value(Unit) > TSMax Then
                ErrorStack.Push(New ValidationItem(String.Concat(Subcooler.Name, " (", NameSuffix, ")"),
                                                   String.Concat(ResourcesUtil.GetString(STR_MINIMUM_TEMP_APPROACH_OUTSIDE_EXPECTED_RANGE_OPERATION), FormatNumber(TSMin), ResourcesUtil.GetString(994), FormatNumber(TSMax), " ", Unit.Symbol, ")."), enumSeverity.Errors, 1))
                Subcooler.IsValid = False
            End If
        Else
            ErrorStack.Push(New ValidationItem(String.Concat(Subcooler.Name, " (", NameSuffix, ")"),
                                               ResourcesUtil.GetString(STR_MINIMUM_TEMP_APPROACH_INVALID), enumSeverity.Errors, 1))
            Subcooler.IsValid = False
        End If

        ' This second check runs whatever the outcome of the approach check, so one subcooler can
        ' push two errors.
        If UnitUtil.IsValidNumber(Subcooler.AssumeFinalRefrigerantTemperature) Then
            ' If the saturation or inlet temperature is missing, the range check is skipped
            ' without pushing an error.
            If IsValidNumber(Subcooler.T1_RC_Sat) And IsValidNumber(Subcooler.Tin) Then
                Unit = UnitUtil.SymbolToUnit(Subcooler.AssumeFinalRefrigerantTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                ' T1_RC_Sat and Tin are read as Celsius. The lower bound is the saturation
                ' temperature and the upper bound is the inlet temperature.
                TSMin = (New Temperature(Subcooler.T1_RC_Sat, Temperature.Unit.Celsius)).Value(Unit)
                TSMax = (New Temperature(Subcooler.Tin, Temperature.Unit.Celsius)).Value(Unit)
                ' Precedence groups this as AreValidNumbers AndAlso (linked And outOfRange).
                ' Out-of-range values are only reported for subcoolers linked with a compressor.
                ' With a saturation of 30 °C, an inlet of 45 °C and an assumed value of 50 °C, a
                ' linked subcooler fails and an unlinked one passes.
                If AreValidNumbers(TSMin, TSMax) AndAlso IsLinkedWithCompressor(Subcooler.Name) And (Subcooler.AssumeFinalRefrigerantTemperature.Value(Unit) < TSMin Or Subcooler.AssumeFinalRefrigerantTemperature.Value(Unit) > TSMax) Then
                    ' Unlike the approach message, these bounds are formatted with one decimal
                    ' place.
                    ErrorStack.Push(New ValidationItem(String.Concat(Subcooler.Name, " (", NameSuffix, ")"),
                                                   String.Concat(ResourcesUtil.GetString(STR_ASSUME_FINALE_REFRIGERANT_TEMP_OUTSIDE_EXPECTED_RANGE_OPERATION), FormatNumber(TSMin, 1), ResourcesUtil.GetString(994), FormatNumber(TSMax, 1), " ", Unit.Symbol, ")."),
                                                       enumSeverity.Errors, 2))
                    Subcooler.IsValid = False
                End If
            End If
        Else
            ' An invalid assumed final temperature is an error whether or not the subcooler is
            ' linked with a compressor.
            ErrorStack.Push(New ValidationItem(String.Concat(Subcooler.Name, " (", NameSuffix, ")"),
                                   ResourcesUtil.GetString(STR_ASSUME_FINALE_REFRIGERANT_TEMP_INVALID), enumSeverity.Errors, 2))
            Subcooler.IsValid = False
        End If

        ErrorStack.Push(New ValidationItem(String.Concat(Subcooler.Name, " (", NameSuffix, ")")))

        Return ErrorStack
    End Function

#End Region

#Region "Assume finale refrigerant temperature after a heat exchanger (increase global effiency)"

#End Region

End Class
End Namespace
