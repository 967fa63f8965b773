' Checks each input of one compressor against fixed or derived limits. Every failed check pushes a
' ValidationItem onto a shared stack and sets the compressor's IsValid flag to False. Fields that
' carry units are tested in the unit the value was entered in: the limits are converted into that
' unit, so the test and the message use the same unit. The checks run in a fixed order because
' some read IsValid part-way through, and the motor-size-versus-losses test and the average-load
' test run only while no earlier check has failed. After the compressor's own fields, each stage
' goes to ValidateCompressorStage with the same stack, and a closing item naming the compressor is
' pushed last.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Compression.Compressor

Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Integration.LanguageResources
Namespace Compression
Partial Public Class CompressionRoom
    Inherits AEquipmentRoom

    ''' <summary>
    ''' Takes the compressor, a suffix that follows the name in parentheses in every message, and an
    ''' optional stack to add to. It returns that same stack, or a new one when none is given, so
    ''' results for several compressors can build up in one stack. A compressor named C1 checked
    ''' with the suffix Base gives items labelled "C1 (Base)".
    ''' </summary>
    Private Function ValidateCompressor(ByRef Compressor As Compressor, ByVal NameSuffix As String,
                                        Optional ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)
        'Common VALIDATION for all Type of Compressor and Way of Calculation
        Dim MinValue, MaxValue As Decimal 'Store Min and Max
        ' SystemUnit is reused by every block that has units, and each of those blocks sets it
        ' before using it. The value from a previous field is therefore never what a comparison
        ' runs against.
        Dim SystemUnit As AUnit 'Needed fpr Convert
        'If compressor = Nothing by passed validation: happen for the Minicompressor
        If Compressor Is Nothing Then Return New Stack(Of ValidationItem)
        'If no ErrorStack is provided we must create a new and empty one
        If ErrorStack Is Nothing Then ErrorStack = New Stack(Of ValidationItem)

        ' MinValue and MaxValue are scratch values that each block overwrites before comparing, so
        ' the -1 start value never takes part in a check.
        MinValue = -1
        MaxValue = -1

        ' IsValid starts as True and this method only ever sets it to False afterwards. The
        ' motor-size and average-load checks read the flag mid-way, so moving a block above or
        ' below them changes which checks run.
        Compressor.IsValid = True 'Initialization

        'Molar mass
        If UnitUtil.IsValidNumber(Compressor.MolarMass) Then
            ' The limits are built in g/mol and converted into the unit the molar mass was entered
            ' in. A value entered in any supported unit is therefore compared and reported in that
            ' same unit.
            SystemUnit = UnitUtil.SymbolToUnit(Compressor.MolarMass.CurrentUnitSymbol, MolecularWeight.Unit.BaseUnit)

            'Limits
            MinValue = (New MolecularWeight(0, MolecularWeight.Unit.GramPerMol)).Value(SystemUnit)
            ' The range is 0 to 5000 g/mol, expressed in the entered unit.
            MaxValue = (New MolecularWeight(5000, MolecularWeight.Unit.GramPerMol)).Value(SystemUnit)

            ' Both bounds are inclusive, so exactly 0 and exactly 5000 g/mol pass. Or evaluates
            ' both sides, so Value(SystemUnit) is computed twice.
            If Compressor.MolarMass.Value(SystemUnit) < MinValue Or Compressor.MolarMass.Value(SystemUnit) > MaxValue Then
                ' The message is built from the range text, the formatted lower limit, resource
                ' 994, the formatted upper limit, a space, the unit symbol and ").". The limits
                ' are shown in the same unit the user typed.
                ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_MOLAR_MASS_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) + FormatNumber(MinValue) + ResourcesUtil.GetString(994) + FormatNumber(MaxValue) + " " + SystemUnit.Symbol + ").",
                                                   enumSeverity.Errors, enumInputField.MolarMass, BaseEquipmentType.NONE))
                Compressor.IsValid = False
            End If
        Else
            ' A value that is missing or not a number gets its own message without limits, and the
            ' range test is not attempted. Every field below follows this same pattern.
            ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_MOLAR_MASS_INVALID), enumSeverity.Errors, enumInputField.MolarMass, BaseEquipmentType.NONE))
            Compressor.IsValid = False
        End If

        'Specific heat ratio
        If UtilModule.IsValidNumber(Compressor.SpecificHeatRatio) Then
            'Limits
            MinValue = 0
            ' The specific heat ratio is a plain number, so 0 and 1000 are compared directly with
            ' no unit conversion, and the message has no unit symbol.
            MaxValue = 1000
            If Compressor.SpecificHeatRatio < MinValue Or Compressor.SpecificHeatRatio > MaxValue Then
                ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_SPECIFIC_HEAT_RATIO_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) + FormatNumber(MinValue) + ResourcesUtil.GetString(994) + FormatNumber(MaxValue) + ").",
                                                   enumSeverity.Errors, enumInputField.SpecificHeatRatio, BaseEquipmentType.NONE))
                Compressor.IsValid = False
            End If
        Else
            ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_SPECIFIC_HEAT_RATIO_INVALID), enumSeverity.Errors, enumInputField.SpecificHeatRatio, BaseEquipmentType.NONE))
            Compressor.IsValid = False
        End If

        'Initial Pressure
        If UnitUtil.IsValidNumber(Compressor.InitialPressure) Then
            ' The pressure limits are converted into the unit of the initial pressure, so a value
            ' entered in kPa is tested against the kPa equivalents of 0 kPa and 1000 psig.
            SystemUnit = UnitUtil.SymbolToUnit(Compressor.InitialPressure.CurrentUnitSymbol, Pressure.Unit.Baseunit)

            'Limits
            MinValue = (New Pressure(0, Pressure.Unit.KiloPascal)).Value(SystemUnit)
            ' The upper limit is given in gauge units (psiG), while the lower limit is given in
            ' kPa. Both are converted into the entered unit.
            MaxValue = (New Pressure(1000, Pressure.Unit.psiG)).Value(SystemUnit)
            ' Unlike most fields, the lower bound is exclusive here. An initial pressure equal to
            ' the converted 0 kPa fails, while a positive value up to the converted 1000 psig
            ' passes.
            If Compressor.InitialPressure.Value(SystemUnit) <= MinValue Or Compressor.InitialPressure.Value(SystemUnit) > MaxValue Then
                ' The lower limit is formatted with one decimal place, and the upper limit uses
                ' FormatNumber's default.
                ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_INITIAL_PRESSURE_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) + FormatNumber(MinValue, 1) + ResourcesUtil.GetString(994) + FormatNumber(MaxValue) + " " + SystemUnit.Symbol + ").",
                                                   enumSeverity.Errors, enumInputField.InitialPressure, BaseEquipmentType.NONE))
                Compressor.IsValid = False
            ElseIf Compressor.InitialPressure.Value(SystemUnit) > Compressor.DischargePressure.Value(SystemUnit) Then
                ' This is reached only when the initial pressure is within range. The discharge
                ' pressure is read in the initial pressure's unit, so equal pressures pass and
                ' only a strictly higher initial pressure is reported. This comparison runs before
                ' the discharge pressure's own checks below.
                ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_INITIAL_PRESSURE_MUST_BE_LOWER_THAN_COMPRESSED_AIR_PRESSURE),
                                                   enumSeverity.Errors, enumInputField.InitialPressure, BaseEquipmentType.NONE))
                Compressor.IsValid = False
            End If
        Else
            ' When the initial pressure is invalid, the comparison with discharge pressure is
            ' skipped as well. Later, the inlet-filter check also uses the initial pressure, and
            ' it is skipped silently in that case.
            ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_INITIAL_PRESSURE_INVALID), enumSeverity.Errors, enumInputField.InitialPressure, BaseEquipmentType.NONE))
            Compressor.IsValid = False
        End If

        'Discharge Pressure
        If UnitUtil.IsValidNumber(Compressor.DischargePressure) Then
            ' The discharge pressure limits are converted into the unit the discharge pressure was
            ' entered in. That unit can differ from the one used for the initial pressure above.
            SystemUnit = UnitUtil.SymbolToUnit(Compressor.DischargePressure.CurrentUnitSymbol, Pressure.Unit.Baseunit)

            ' psig 14.7 psia
            MinValue = (New Pressure(-14.7D, Pressure.Unit.psiG)).Value(SystemUnit)
            ' The upper limit is 50000 psig, converted into the entered unit. Both bounds below
            ' are inclusive.
            MaxValue = (New Pressure(50000, Pressure.Unit.psiG)).Value(SystemUnit)

            If Compressor.DischargePressure.Value(SystemUnit) < MinValue Or Compressor.DischargePressure.Value(SystemUnit) > MaxValue Then
                ' The lower limit is shown with one decimal place so the converted -14.7 psig
                ' figure is not rounded to a whole number.
                ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_COMPRESSOR_DISCHARGE_PRESSURE_OUTSIDE_EXPECTED_RANGE_OPERATION) + FormatNumber(MinValue, 1) + ResourcesUtil.GetString(994) + FormatNumber(MaxValue) + " " + SystemUnit.Symbol + ").",
                                                   enumSeverity.Errors, enumInputField.DischargePressure, BaseEquipmentType.NONE))
                Compressor.IsValid = False
            End If
        Else
            ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_COMPRESSOR_DISCHARGE_PRESSURE_INVALID), enumSeverity.Errors, enumInputField.DischargePressure, BaseEquipmentType.NONE))
            Compressor.IsValid = False
        End If

        'Case A-2 for Motor size CL not needed
        If Compressor.CalculationMethod <> Parser.CalculationMethod.BasedOnCompressorCapacity Then
            'Motor Size
            If UnitUtil.IsValidNumber(Compressor.MotorSize) Then
                ' The motor size is required only when the calculation method is not
                ' BasedOnCompressorCapacity. With that method, this field is neither range-checked
                ' nor reported as missing.
                SystemUnit = UnitUtil.SymbolToUnit(Compressor.MotorSize.CurrentUnitSymbol, ElectricPower.Unit.BaseUnit)

                'Limits
                MinValue = (New ElectricPower(0, GalviNor.Units.ElectricPower.Unit.HorsePower)).Value(SystemUnit)
                ' The range is 0 to 100000 horsepower, converted into the entered unit for the
                ' second test below.
                MaxValue = (New ElectricPower(100000, GalviNor.Units.ElectricPower.Unit.HorsePower)).Value(SystemUnit)

                ' This check runs only while IsValid is still True, meaning every field checked so
                ' far passed. It compares PowerFullLoadMechanicalLossesTotal with 1.03 × the motor
                ' size in horsepower × 0.746. For a 100 hp motor the threshold is 1.03 × 100 ×
                ' 0.746 = 76.838, so a losses total of 80 fails and 70 passes. When IsValid is
                ' already False, the code goes straight to the range test.
                If Compressor.CalculationMethod <> Parser.CalculationMethod.BasedOnCompressorCapacity And Convert.ToDouble(PowerFullLoadMechanicalLossesTotal(Compressor)) > 1.03 * Convert.ToDouble(Compressor.MotorSize.Value(CoolingLoad.Unit.HorsePower)) * 0.746 And Compressor.IsValid = True Then
                    ' This error is tagged on the MotorSize field, even though a low efficiency
                    ' elsewhere can also trigger it.
                    ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_MOTOR_SIZE_TOO_SMALL_OR_COMPRESSOR_EFFICIENCY_TOO_LOW),
                                                   enumSeverity.Errors, enumInputField.MotorSize, BaseEquipmentType.NONE))
                    Compressor.IsValid = False
                ElseIf Compressor.MotorSize.Value(SystemUnit) < MinValue Or Compressor.MotorSize.Value(SystemUnit) > MaxValue Then
                    ' The range test runs only when the losses test did not fire. A motor reported
                    ' as too small is therefore not also reported as out of range in the same
                    ' pass.
                    ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_MOTOR_SIZE_OUTSIDE_EXPECTED_RANGE_OPERATION) + FormatNumber(MinValue) + ResourcesUtil.GetString(994) + FormatNumber(MaxValue) + " " + SystemUnit.Symbol + ").",
                                                   enumSeverity.Errors, enumInputField.MotorSize, BaseEquipmentType.NONE))
                    Compressor.IsValid = False
                End If
            Else
                ' Under the capacity-based method this message is never produced, because the
                ' whole motor-size block is skipped.
                ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_MOTOR_SIZE_INVALID), enumSeverity.Errors, enumInputField.MotorSize, BaseEquipmentType.NONE))
                Compressor.IsValid = False
            End If
        End If

        'Motor efficiency
        If UtilModule.IsValidNumber(Compressor.MotorEfficiency) Then
            'Limits
            MinValue = 1
            ' Motor efficiency must be between 1 and 100 inclusive, so 0.5 fails and 1 passes.
            ' Percentage time stop below allows 0.
            MaxValue = 100
            If Compressor.MotorEfficiency < MinValue Or Compressor.MotorEfficiency > MaxValue Then
                ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_MOTOR_EFFICIENCY_OUTSIDE_EXPECTED_RANGE_OPERATION) + FormatNumber(MinValue) + ResourcesUtil.GetString(994) + FormatNumber(MaxValue) + ").",
                                               enumSeverity.Errors, enumInputField.MotorEfficiency, BaseEquipmentType.NONE))
                Compressor.IsValid = False
            End If
        Else
            ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_MOTOR_EFFICIENCY_INVALID), enumSeverity.Errors, enumInputField.MotorEfficiency, BaseEquipmentType.NONE))
            Compressor.IsValid = False
        End If

        'Percentage time stop
        If UtilModule.IsValidNumber(Compressor.PercentageTimeStop) Then
            'Limits
            MinValue = 0
            ' Here 0 is allowed, so a compressor that never stops passes. Values such as 100.5
            ' fail.
            MaxValue = 100
            If Compressor.PercentageTimeStop < MinValue Or Compressor.PercentageTimeStop > MaxValue Then
                ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_PERCENTAGE_TIME_STOP_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) + FormatNumber(MinValue) + ResourcesUtil.GetString(994) + FormatNumber(MaxValue) + ").",
                                                   enumSeverity.Errors, enumInputField.PercentageTimeStop, BaseEquipmentType.NONE))
                Compressor.IsValid = False
            End If
        Else
            ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_PERCENTAGE_TIME_STOP_INVALID), enumSeverity.Errors, enumInputField.PercentageTimeStop, BaseEquipmentType.NONE))
            Compressor.IsValid = False
        End If

        'Compressor capacity
        If UnitUtil.IsValidNumber(Compressor.CompressorCapacity) Then
            'System unit is volumeflow m3/s for a volumeflow in ft3/min or l/s for a volume flow in l/s
            'Limits
            MinValue = 0
            ' The capacity limits are in cfm. The comparison below converts the capacity to cfm
            ' whatever unit it was entered in.
            MaxValue = 5000000
            ' The value is cast to the cfm unit for both sides. A capacity entered in l/s is
            ' therefore tested against 0 to 5000000 cfm, and the message shows the cfm symbol
            ' rather than the entered unit.
            If Compressor.CompressorCapacity.Value(CType(AbstractVolumeFlow.Unit.cfm, GalviNor.Units.AMeasure.Unit)) < MinValue Or Compressor.CompressorCapacity.Value(CType(AbstractVolumeFlow.Unit.cfm, GalviNor.Units.AMeasure.Unit)) > MaxValue Then
                ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_COMPRESSOR_CAPACITY_OUTSIDE_EXPECTED_RANGE_OPERATION) + FormatNumber(MinValue) + ResourcesUtil.GetString(994) + FormatNumber(MaxValue) + " " + AbstractVolumeFlow.Unit.cfm.Symbol + ").",
                                                   enumSeverity.Errors, enumInputField.CompressorCapacity, BaseEquipmentType.NONE))
                Compressor.IsValid = False
            End If
        Else
            ' A missing capacity is reported here. The average-load check further down also uses
            ' the CompressorCapacity field when reporting.
            ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_COMPRESSOR_CAPACITY_INVALID), enumSeverity.Errors, enumInputField.CompressorCapacity, BaseEquipmentType.NONE))
            Compressor.IsValid = False
        End If

        'Polytropic efficiency
        If UtilModule.IsValidNumber(Compressor.PolytropicEfficiency) Then
            'Limits
            MinValue = 1
            ' Polytropic efficiency uses the same 1 to 100 range as motor efficiency, so 0 fails.
            MaxValue = 100
            If Compressor.PolytropicEfficiency < MinValue Or Compressor.PolytropicEfficiency > MaxValue Then
                ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_POLYTROPIC_EFFICIENCY_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) + FormatNumber(MinValue) + ResourcesUtil.GetString(994) + FormatNumber(MaxValue) + ").",
                                                   enumSeverity.Errors, enumInputField.PolytropicEfficiency, BaseEquipmentType.NONE))
                Compressor.IsValid = False
            End If
        Else
            ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_POLYTROPIC_EFFICIENCY_INVALID), enumSeverity.Errors, enumInputField.PolytropicEfficiency, BaseEquipmentType.NONE))
            Compressor.IsValid = False
        End If

        'Initial Air/gas Temperature
        If UnitUtil.IsValidNumber(Compressor.AmbientAirTemperature) Then
            ' The initial air/gas temperature is checked in its entered unit. It is read again in
            ' the oil-injected screw comparison near the end.
            SystemUnit = UnitUtil.SymbolToUnit(Compressor.AmbientAirTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)


            'Limits
            MinValue = (New Temperature(-273.15D, Temperature.Unit.Celsius)).Value(SystemUnit)
            MaxValue = (New Temperature(500, Temperature.Unit.Celsius)).Value(SystemUnit)

            If Compressor.AmbientAirTemperature.Value(SystemUnit) < MinValue Or Compressor.AmbientAirTemperature.Value(SystemUnit) > MaxValue Then
                ' The lower limit is formatted with two decimal places so -273.15 is shown without
                ' rounding in Celsius.
                ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_INITIAL_AIR_GAS_TEMP_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) + FormatNumber(MinValue, 2) + ResourcesUtil.GetString(994) + FormatNumber(MaxValue) + " " + SystemUnit.Symbol + ").",
                                                   enumSeverity.Errors, enumInputField.InitialAirGasTemperature, BaseEquipmentType.NONE))
                Compressor.IsValid = False
            End If
        Else
            ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_INITIAL_AIR_GAS_TEMP_INVALID), enumSeverity.Errors, enumInputField.InitialAirGasTemperature, BaseEquipmentType.NONE))
            Compressor.IsValid = False
        End If

        'Pressure drop in intercoolers
        If UnitUtil.IsValidNumber(Compressor.PressureDropInIntercooler) Then
            SystemUnit = UnitUtil.SymbolToUnit(Compressor.PressureDropInIntercooler.CurrentUnitSymbol, PressureDrop.Unit.Baseunit)

            'Limits
            MinValue = (New PressureDrop(0, PressureDrop.Unit.psi)).Value(SystemUnit)
            ' The intercooler pressure drop may range from 0 to 3 psi, converted into the unit it
            ' was entered in. Both ends are inclusive.
            MaxValue = (New PressureDrop(3, PressureDrop.Unit.psi)).Value(SystemUnit)

            If Compressor.PressureDropInIntercooler.Value(SystemUnit) < MinValue Or Compressor.PressureDropInIntercooler.Value(SystemUnit) > MaxValue Then
                ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_PRESSURE_DROP_IN_INTERCOOLERS_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) + FormatNumber(MinValue) + ResourcesUtil.GetString(994) + FormatNumber(MaxValue) + " " + SystemUnit.Symbol + ").",
                                                   enumSeverity.Errors, enumInputField.PressureDropInIntercooler, BaseEquipmentType.NONE))
                Compressor.IsValid = False
            End If
        Else
            ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_PRESSURE_DROP_IN_INTERCOOLERS_INVALID), enumSeverity.Errors, enumInputField.PressureDropInIntercooler, BaseEquipmentType.NONE))
            Compressor.IsValid = False
        End If

        ' The temperature after intercoolers is checked in two stages. First comes a general
        ' range. Then, for oil-injected screw compressors only, the value is compared with the
        ' compressor discharge temperature.
        If UnitUtil.IsValidNumber(Compressor.TemperatureAfterIntercoolers) Then
            SystemUnit = UnitUtil.SymbolToUnit(Compressor.TemperatureAfterIntercoolers.CurrentUnitSymbol, Temperature.Unit.BaseUnit)

            'Limits
            MinValue = (New Temperature(-100, Temperature.Unit.Celsius)).Value(SystemUnit)
            ' The upper limit comes from MinDischargeTemperature(Compressor), which is read as a
            ' Celsius value and converted into the entered unit.
            MaxValue = (New Temperature(MinDischargeTemperature(Compressor), Temperature.Unit.Celsius)).Value(SystemUnit)
            ' If the derived upper limit is not a valid number, the check falls back to 500 °C, so
            ' the range test still has a finite ceiling.
            If Not UtilModule.IsValidNumber(MaxValue) Then MaxValue = (New Temperature(500, Temperature.Unit.Celsius)).Value(SystemUnit)

            ' Both bounds are inclusive. A value equal to the derived upper limit passes.
            If Compressor.TemperatureAfterIntercoolers.Value(SystemUnit) < MinValue Or Compressor.TemperatureAfterIntercoolers.Value(SystemUnit) > MaxValue Then
                ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_TEMP_AFTER_INTERCOOLERS_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) + FormatNumber(MinValue, 1) + ResourcesUtil.GetString(994) + FormatNumber(MaxValue) + " " + SystemUnit.Symbol + ").",
                                                   enumSeverity.Errors, enumInputField.TemperatureAfterIntercoolers, BaseEquipmentType.NONE))
                Compressor.IsValid = False
            Else
                ' The second stage is reached only when the general range passed.
                MinValue = (New Temperature(0, Temperature.Unit.Celsius)).Value(SystemUnit)
                ' The compressor discharge temperature is read in this field's unit, so the
                ' comparison is unit-consistent. This happens before the discharge temperature's
                ' own checks further down.
                MaxValue = Compressor.CompressorDischargeTemperature.Value(SystemUnit)
                ' Only the upper bound is tested in this stage, and only for ScrewOilInjected. A
                ' value above the discharge temperature fails, and an equal value passes.
                If Compressor.Type_Compressor = Parser.CompressorType.ScrewOilInjected And Compressor.TemperatureAfterIntercoolers.Value(SystemUnit) > MaxValue Then
                    'For the screwOil based case
                    ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_TEMP_AFTER_INTERCOOLERS_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) + FormatNumber(MinValue) + ResourcesUtil.GetString(994) + FormatNumber(MaxValue) + " " + SystemUnit.Symbol + ").",
                                                   enumSeverity.Errors, enumInputField.TemperatureAfterIntercoolers, BaseEquipmentType.NONE))
                    Compressor.IsValid = False
                End If
            End If
        Else
            ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_TEMP_AFTER_INTERCOOLERS_INVALID), enumSeverity.Errors, enumInputField.TemperatureAfterIntercoolers, BaseEquipmentType.NONE))
            Compressor.IsValid = False
        End If

        'Temp. after aftercooler
        If UnitUtil.IsValidNumber(Compressor.TemperatureAfterAftercooler) Then
            ' The aftercooler outlet temperature is checked against a floor of -100 °C and a
            ' ceiling derived from the aftercooler stage.
            SystemUnit = UnitUtil.SymbolToUnit(Compressor.TemperatureAfterAftercooler.CurrentUnitSymbol, Temperature.Unit.BaseUnit)

            'Limits
            MinValue = (New Temperature(-100, Temperature.Unit.Celsius)).Value(SystemUnit)
            ' AftercoolerStageTout(Compressor) supplies the upper limit, already as a measure,
            ' read in the entered unit. If it gives 40 °C, an entry of 45 °C fails and 40 °C
            ' passes.
            MaxValue = AftercoolerStageTout(Compressor).Value(SystemUnit)
            ' As for the intercoolers, an upper limit that is not a valid number is replaced by
            ' 500 °C.
            If Not UtilModule.IsValidNumber(MaxValue) Then MaxValue = (New Temperature(500, Temperature.Unit.Celsius)).Value(SystemUnit)

            If Compressor.TemperatureAfterAftercooler.Value(SystemUnit) < MinValue Or Compressor.TemperatureAfterAftercooler.Value(SystemUnit) > MaxValue Then
                'For both case refrigerated and ftl compressor
                ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_TEMP_AFTER_AFTERCOOLER_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) + FormatNumber(MinValue) + ResourcesUtil.GetString(994) + FormatNumber(MaxValue, 1) + " " + SystemUnit.Symbol + ").",
                                                   enumSeverity.Errors, enumInputField.TemperatureAfterAftercooler, BaseEquipmentType.NONE))
                ' One failure here is enough to clear IsValid. The average-load check below is
                ' then skipped.
                Compressor.IsValid = False
            End If
        Else
            ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_TEMP_AFTER_AFTERCOOLER_INVALID), enumSeverity.Errors, enumInputField.TemperatureAfterAftercooler, BaseEquipmentType.NONE))
            Compressor.IsValid = False
        End If

        'Mechanical Losses
        If UtilModule.IsValidNumber(Compressor.MechanicalLosses) Then
            'Limits
            MinValue = 0
            MaxValue = 100
            ' Mechanical losses are a plain percentage from 0 to 100 inclusive, with no unit
            ' conversion.
            If Compressor.MechanicalLosses < MinValue Or Compressor.MechanicalLosses > MaxValue Then
                ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_MECHANICAL_LOSSES_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) + FormatNumber(MinValue) + ResourcesUtil.GetString(994) + FormatNumber(MaxValue) + ").",
                                                   enumSeverity.Errors, enumInputField.MechanicalLosses, BaseEquipmentType.NONE))
                Compressor.IsValid = False
            End If
        Else
            ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_MECHANICAL_LOSSES_INVALID), enumSeverity.Errors, enumInputField.MechanicalLosses, BaseEquipmentType.NONE))
            Compressor.IsValid = False
        End If

        'Validation Specific for each compType (2C, 3NTAF, RecipTAF, ScrewOilInjected, ScrewOilFreeTAF)

        If Compressor.Type_Compressor = Parser.CompressorType.ScrewOilInjected Then
            ' Only oil-injected screw compressors check the discharge temperature and oil return
            ' temperature. Other types skip both fields entirely, including the messages for
            ' missing values.
            If UnitUtil.IsValidNumber(Compressor.CompressorDischargeTemperature) Then
                SystemUnit = UnitUtil.SymbolToUnit(Compressor.CompressorDischargeTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)

                'Limits
                MinValue = Compressor.OilReturnTemperature.Value(SystemUnit)
                ' The upper limit is MinDischargeTemperature(Compressor) in Celsius, converted
                ' into the entered unit. This is the same function that caps the intercooler
                ' outlet temperature.
                MaxValue = (New Temperature(MinDischargeTemperature(Compressor), Temperature.Unit.Celsius)).Value(SystemUnit)

                ' Both ends are inclusive. A discharge temperature equal to the oil return
                ' temperature passes.
                If Compressor.CompressorDischargeTemperature.Value(SystemUnit) < MinValue Or Compressor.CompressorDischargeTemperature.Value(SystemUnit) > MaxValue Then
                    'For the screwOil based case
                    ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_COMPRESSOR_DISCHARGE_TEMP_OUTSIDE_EXPECTED_RANGE_OPERATION) + FormatNumber(MinValue) + ResourcesUtil.GetString(994) + FormatNumber(MaxValue) + " " + SystemUnit.Symbol + ").",
                                                       enumSeverity.Errors, enumInputField.CompressorDischargeTemperature, BaseEquipmentType.NONE))
                    Compressor.IsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_COMPRESSOR_DISCHARGE_TEMP_INVALID), enumSeverity.Errors, enumInputField.CompressorDischargeTemperature, BaseEquipmentType.NONE))
                Compressor.IsValid = False
            End If

            If Compressor.Type_Compressor = Parser.CompressorType.ScrewOilInjected Then
                If UnitUtil.IsValidNumber(Compressor.OilReturnTemperature) Then
                    SystemUnit = UnitUtil.SymbolToUnit(Compressor.OilReturnTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)

                    'Limits
                    MinValue = (New Temperature(35, Temperature.Unit.Celsius)).Value(SystemUnit)
                    MaxValue = (New Temperature(100, Temperature.Unit.Celsius)).Value(SystemUnit)
                    If Compressor.OilReturnTemperature.Value(SystemUnit) < MinValue Or Compressor.OilReturnTemperature.Value(SystemUnit) > MaxValue Then
                        ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_OIL_RETURN_TEMP_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) + FormatNumber(MinValue) + ResourcesUtil.GetString(994) + FormatNumber(MaxValue) + " " + SystemUnit.Symbol + ").",
                                                           enumSeverity.Errors, enumInputField.OilReturnTemperature, BaseEquipmentType.NONE))
                        Compressor.IsValid = False
                    Else
                        ' The second, stricter lower limit from MinTemperatureOilReturn is applied
                        ' only after the fixed range passed. Only the lower bound is tested,
                        ' because the 100 °C ceiling was already checked.
                        MinValue = (New Temperature(MinTemperatureOilReturn(Compressor), Temperature.Unit.Celsius)).Value(SystemUnit)
                        MaxValue = (New Temperature(100, Temperature.Unit.Celsius)).Value(SystemUnit)
                        ' If MinTemperatureOilReturn gives 60 °C, an entry of 50 °C passes the
                        ' fixed range but fails here. The message then shows a range of 60 to 100.
                        If Compressor.OilReturnTemperature.Value(SystemUnit) < MinValue Then
                            ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_OIL_RETURN_TEMP_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) + FormatNumber(MinValue) + ResourcesUtil.GetString(994) + FormatNumber(MaxValue) + " " + SystemUnit.Symbol + ").",
                                                           enumSeverity.Errors, enumInputField.OilReturnTemperature, BaseEquipmentType.NONE))
                            Compressor.IsValid = False
                        End If
                    End If
                Else
                    ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_OIL_RETURN_TEMP_INVALID), enumSeverity.Errors, enumInputField.OilReturnTemperature, BaseEquipmentType.NONE))
                    Compressor.IsValid = False
                End If
            End If
        End If

        'Blowoff Load Percentage
        If UtilModule.IsValidNumber(Compressor.BlowoffLoadPercentage) Then
            'Limits
            MinValue = 0
            MaxValue = 100
            ' The blowoff load percentage is checked for every compressor type, from 0 to 100
            ' inclusive.
            If Compressor.BlowoffLoadPercentage < MinValue Or Compressor.BlowoffLoadPercentage > MaxValue Then
                ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_BLOWOFF_LOAD_PERCENTAGE_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) + FormatNumber(MinValue) + ResourcesUtil.GetString(994) + FormatNumber(MaxValue) + ").",
                                                   enumSeverity.Errors, enumInputField.BlowOffLoadPercentage, BaseEquipmentType.NONE))
                Compressor.IsValid = False
            End If
        Else
            ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_BLOWOFF_LOAD_PERCENTAGE_INVALID), enumSeverity.Errors, enumInputField.BlowOffLoadPercentage, BaseEquipmentType.NONE))
            Compressor.IsValid = False
        End If

        'Case A-1 case A-2
        'Pressure drop in inlet filter
        If UnitUtil.IsValidNumber(Compressor.PressureDropInletFilter) Then
            ' The inlet-filter drop is bounded by the initial pressure. If the initial pressure is
            ' invalid, this field is neither checked nor reported here, since the initial
            ' pressure's own error was already pushed.
            If UnitUtil.IsValidNumber(Compressor.InitialPressure) Then
                ' Both the limits and the filter drop are taken in the initial pressure's unit,
                ' not in the unit of the filter drop.
                SystemUnit = UnitUtil.SymbolToUnit(Compressor.InitialPressure.CurrentUnitSymbol, Pressure.Unit.Baseunit)

                'Limits
                MinValue = (New Pressure(0, Pressure.Unit.psi)).Value(SystemUnit)
                ' The upper limit is the smaller of 3 psi and the initial pressure. For example,
                ' an initial pressure of 2 psi caps the drop at 2 psi, while 14.7 psi caps it at 3
                ' psi.
                MaxValue = Compressor.InitialPressure.Value(SystemUnit)
                ' If the initial pressure value is not a valid number, only the 3 psi cap applies.
                If UtilModule.IsValidNumber(MaxValue) Then
                    MaxValue = Math.Min((New Pressure(3, Pressure.Unit.psi)).Value(SystemUnit), MaxValue)
                Else
                    MaxValue = (New Pressure(3, Pressure.Unit.psi)).Value(SystemUnit)
                End If
                If Compressor.PressureDropInletFilter.Value(SystemUnit) < MinValue Or Compressor.PressureDropInletFilter.Value(SystemUnit) > MaxValue Then

                    ' Both limits are shown with one decimal place, because the cap can be a small
                    ' fraction after conversion.
                    ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_PRESSURE_DROP_IN_INLET_FILTER_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) + FormatNumber(MinValue, 1) + ResourcesUtil.GetString(994) + FormatNumber(MaxValue, 1) + " " + SystemUnit.Symbol + ").",
                                                       enumSeverity.Errors, enumInputField.PressureDropInletFilter, BaseEquipmentType.NONE))
                    Compressor.IsValid = False
                End If
            End If
        Else
            ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_PRESSURE_DROP_IN_INLET_FILTER_INVALID), enumSeverity.Errors, enumInputField.PressureDropInletFilter, BaseEquipmentType.NONE))
            Compressor.IsValid = False
        End If

        'Hour of operation
        If UtilModule.IsValidNumber(Compressor.OperatingHours) Then
            'Limits
            MinValue = 0
            ' Operating hours may run from 0 to 8784 (366 × 24) inclusive, so 8785 fails.
            MaxValue = 8784
            If Compressor.OperatingHours < MinValue Or Compressor.OperatingHours > MaxValue Then
                ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_OPERATING_HOURS_OUTSIDE_EXPECTED_RANGE_OPERATION) + FormatNumber(MinValue) + ResourcesUtil.GetString(994) + FormatNumber(MaxValue) + ").",
                                                   enumSeverity.Errors, enumInputField.OperatingHours, BaseEquipmentType.NONE))
                Compressor.IsValid = False
            End If
        Else
            ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_HOUR_OPERATION_INVALID), enumSeverity.Errors, enumInputField.OperatingHours, BaseEquipmentType.NONE))
            Compressor.IsValid = False
        End If

        'C-1 and C-2
        'We might need compressibility factor 
        If UtilModule.IsValidNumber(Compressor.CompressibilityFactor) Then
            'Limits
            MinValue = 0
            ' The compressibility factor is a plain number from 0 to 5 inclusive, with no unit
            ' conversion.
            MaxValue = 5
            If Compressor.CompressibilityFactor < MinValue Or Compressor.CompressibilityFactor > MaxValue Then
                ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_COMPRESSIBILITY_FACTOR_OUTSIDE_EXPECTED_RANGE_OPERATION) + FormatNumber(MinValue) + ResourcesUtil.GetString(994) + FormatNumber(MaxValue) + ").",
                                                   enumSeverity.Errors, enumInputField.CompressibilityFactor, BaseEquipmentType.NONE))
                Compressor.IsValid = False
            End If
        Else
            ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_COMPRESSIBILITY_FACTOR_INVALID), enumSeverity.Errors, enumInputField.CompressibilityFactor, BaseEquipmentType.NONE))
            Compressor.IsValid = False
        End If

        ' Temperature verification for TAF type of compressor
        If Compressor.Type_Compressor = Parser.CompressorType.ScrewOilInjected Then
            ' This check applies to oil-injected screw compressors only, and only when both
            ' temperatures are valid numbers. An invalid value was already reported in its own
            ' block, so it is not compared here.
            If UnitUtil.AreValidNumbers(New AMeasure() {Compressor.AmbientAirTemperature, Compressor.CompressorDischargeTemperature}) Then
                ' The two measures are compared directly. An ambient temperature equal to the
                ' discharge temperature passes, and only a strictly higher one fails.
                If Compressor.AmbientAirTemperature > Compressor.CompressorDischargeTemperature Then
                    ' This error is tagged on the InitialAirGasTemperature field, not on the
                    ' discharge temperature.
                    ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_INITIAL_AIR_GAS_MUST_BE_LOWER_THAN_COMPRESSOR_DISCHARGE_TEMP) + ").",
                                                       enumSeverity.Errors, enumInputField.InitialAirGasTemperature, BaseEquipmentType.NONE))
                    Compressor.IsValid = False
                End If
            End If
        End If


        ' The base-case branch validates the reduction inputs and derives the load. The other
        ' branch takes the average load and air leak as direct percentages, so each field is
        ' required in only one of the two paths.
        If Compressor.IsCalculBasedOnBaseCase Then
            'Unregulated air usage not needed for case c-1
            'Regulated air usage reduction needed only for case c-2
            'Unregulated Air Usage
            If UtilModule.IsValidNumber(Compressor.UnregulatedAirUsage) Then
                'Limits
                MinValue = 0
                MaxValue = 100

                ' The average air/gas leak percentage is fetched from mCompressedAirController by
                ' the compressor's name. It is used only to tighten the ceiling for unregulated
                ' air usage.
                Dim avair As Decimal = mCompressedAirController.GetCompressorProperty(enumCompressor.AverageAirGasLeakPerc, Compressor.Name, True)

                ' The first test is the plain 0 to 100 range. The combined test with the leak runs
                ' only when this one passes.
                If Compressor.UnregulatedAirUsage < MinValue Or Compressor.UnregulatedAirUsage > MaxValue Then
                    ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_UNREGULATED_AIR_USAGE_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) + FormatNumber(MinValue) + ResourcesUtil.GetString(994) + FormatNumber(MaxValue) + ").",
                                                       enumSeverity.Errors, enumInputField.UnregulatedAirUsage, BaseEquipmentType.NONE))
                    Compressor.IsValid = False

                    'Added 'not isvalidnumber(avair)' so that this would only be checked along with things like AirLeak and does not
                    'cause an error if the compressor does not have AirLeak. This may be part of a VB 6 error fix, but uncertain
                ElseIf Not UtilModule.IsValidNumber(avair) OrElse Compressor.UnregulatedAirUsage + avair <= MaxValue Then

                Else
                    ' This is reached when the leak is a valid number and unregulated usage plus
                    ' leak exceeds 100. With usage 70 and leak 40, the total of 110 fails, and the
                    ' message shows the allowed maximum as 100 − 40 = 60.
                    ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_UNREGULATED_AIR_USAGE_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) + FormatNumber(MinValue) + ResourcesUtil.GetString(994) + FormatNumber(MaxValue - avair) + ").",
                                                       enumSeverity.Errors, enumInputField.UnregulatedAirUsage, BaseEquipmentType.NONE))
                    Compressor.IsValid = False
                End If
            Else
                ' An invalid unregulated air usage is reported, and the leak value is not
                ' consulted.
                ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_UNREGULATED_AIR_USAGE_INVALID), enumSeverity.Errors, enumInputField.UnregulatedAirUsage, BaseEquipmentType.NONE))
                Compressor.IsValid = False
            End If

            'Air Usage Reduction
            If UtilModule.IsValidNumber(Compressor.AirUsageReduction) Then
                'Limits
                MinValue = 0
                MaxValue = 100
                ' The regulated air usage reduction is a percentage from 0 to 100 inclusive.
                If Compressor.AirUsageReduction < MinValue Or Compressor.AirUsageReduction > MaxValue Then
                    ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_REGULATED_AIR_USAGE_REDUCTION_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) + FormatNumber(MinValue) + ResourcesUtil.GetString(994) + FormatNumber(MaxValue) + ").",
                                                       enumSeverity.Errors, enumInputField.RegulatedAirUsageReduction, BaseEquipmentType.NONE))
                    Compressor.IsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_REGULATED_AIR_USAGE_REDUCTION_INVALID), enumSeverity.Errors, enumInputField.RegulatedAirUsageReduction, BaseEquipmentType.NONE))
                Compressor.IsValid = False
            End If

            ' The unregulated air/gas usage reduction reuses the unregulated-usage message strings
            ' but is tagged on the UnregulatedAirGasUsageReduction field.
            If UtilModule.IsValidNumber(Compressor.UnregulatedAirGasUsageReduction) Then
                'Limits
                MinValue = 0
                MaxValue = 100
                If Compressor.UnregulatedAirGasUsageReduction < MinValue Or Compressor.UnregulatedAirGasUsageReduction > MaxValue Then
                    ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_UNREGULATED_AIR_USAGE_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) + FormatNumber(MinValue) + ResourcesUtil.GetString(994) + FormatNumber(MaxValue) + ").",
                                                       enumSeverity.Errors, enumInputField.UnregulatedAirGasUsageReduction, BaseEquipmentType.NONE))
                    Compressor.IsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_UNREGULATED_AIR_USAGE_INVALID), enumSeverity.Errors, enumInputField.UnregulatedAirGasUsageReduction, BaseEquipmentType.NONE))
                Compressor.IsValid = False
            End If


            'Air Leak Reduction
            If UtilModule.IsValidNumber(Compressor.AirLeakReduction) Then
                'Limits
                MinValue = 0
                MaxValue = 100
                ' The air leak reduction is a percentage from 0 to 100 inclusive. Its validity
                ' also gates the average-intake test below.
                If Compressor.AirLeakReduction < MinValue Or Compressor.AirLeakReduction > MaxValue Then
                    ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_AIR_LEAK_REDUCTION_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) + FormatNumber(MinValue) + ResourcesUtil.GetString(994) + FormatNumber(MaxValue) + ").",
                                                       enumSeverity.Errors, enumInputField.AirLeakReduction, BaseEquipmentType.NONE))
                    Compressor.IsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_AIR_LEAK_REDUCTION_INVALID), enumSeverity.Errors, enumInputField.AirLeakReduction, BaseEquipmentType.NONE))
                Compressor.IsValid = False
            End If

            ' The average load is derived by Perc_Load3 from the compressor's other inputs. It is
            ' checked only when every check above passed, so a single earlier failure suppresses
            ' both its messages.
            If Compressor.IsValid Then
                'Average Load
                If UtilModule.IsValidNumber(Compressor.AverageLoad) Then
                    ' The derived load is rounded to two decimal places before comparing with 100.
                    ' A computed 100.004 becomes 100 and passes, while 100.01 fails.
                    If (Math.Round(Perc_Load3(Compressor), 2) <= 100) Then
                        'we are fine
                    Else
                        ' The message blames either the capacity or the load, and it is tagged on
                        ' CompressorCapacity so the capacity field is highlighted.
                        ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_COMPRESSOR_CAPACITY_TOO_SMALL_OR_AVERAGE_LOAD_TOO_LOW),
                        enumSeverity.Errors, enumInputField.CompressorCapacity, BaseEquipmentType.NONE))
                        Compressor.IsValid = False
                    End If
                Else
                    ' Unlike the non-base-case branch, a missing average load here is tagged on
                    ' CompressorCapacity, not AverageLoad.
                    ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_AVERAGE_LOAD_INVALID), enumSeverity.Errors, enumInputField.CompressorCapacity, BaseEquipmentType.NONE))
                    Compressor.IsValid = False
                End If
            End If

            ' And evaluates both validity calls. This test runs whether or not IsValid is still
            ' True, and it needs only the two reductions to be valid numbers.
            If UtilModule.IsValidNumber(Compressor.AirUsageReduction) And UtilModule.IsValidNumber(Compressor.AirLeakReduction) Then
                ' AverageAirIntake may be computed twice. The test fails when the intake is
                ' negative or not a valid number, and the message names the regulated usage
                ' reduction and the leak reduction as the cause.
                If AverageAirIntake(Compressor) < 0 Or Not UtilModule.IsValidNumber(AverageAirIntake(Compressor)) Then
                    ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_AVERAGE_LOAD_NEGATIVE_BECAUSE_REGULATED_AIR_USAGE_REDUCTION_OR_AIR_LEAK_REDUCTION_TOO_HIGH),
                                    enumSeverity.Errors, enumInputField.AverageAirIntake, BaseEquipmentType.NONE))
                    Compressor.IsValid = False
                End If
            End If

        Else
            'Average Load
            If UtilModule.IsValidNumber(Compressor.AverageLoad) Then
                'Limits
                MinValue = 0
                MaxValue = 100
                ' In this branch the average load is taken as entered and must lie between 0 and
                ' 100 inclusive. No derived load is computed.
                If Compressor.AverageLoad < MinValue Or Compressor.AverageLoad > MaxValue Then
                    ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_AVERAGE_LOAD_OUTSIDE_EXPECTED_RANGE_OPERATION) + FormatNumber(MinValue) + ResourcesUtil.GetString(994) + FormatNumber(MaxValue) + ").",
                                                       enumSeverity.Errors, enumInputField.AverageLoad, BaseEquipmentType.NONE))
                    Compressor.IsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_AVERAGE_LOAD_INVALID), enumSeverity.Errors, enumInputField.AverageLoad, BaseEquipmentType.NONE))
                Compressor.IsValid = False
            End If

            'Average Air Leak
            If UtilModule.IsValidNumber(Compressor.AverageAirLeak) Then
                'Limits
                MinValue = 0
                MaxValue = 100
                ' The average air leak is used only in this branch, as a percentage from 0 to 100
                ' inclusive.
                If Compressor.AverageAirLeak < MinValue Or Compressor.AverageAirLeak > MaxValue Then
                    ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_AVERAGE_AIR_LEAK_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) + FormatNumber(MinValue) + ResourcesUtil.GetString(994) + FormatNumber(MaxValue) + ").",
                                                       enumSeverity.Errors, enumInputField.AverageAirLeak, BaseEquipmentType.NONE))
                    Compressor.IsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), ResourcesUtil.GetString(STR_AVERAGE_AIR_LEAK_INVALID), enumSeverity.Errors, enumInputField.AverageAirLeak, BaseEquipmentType.NONE))
                Compressor.IsValid = False
            End If
        End If

        ' Each stage is validated after the compressor's own fields. It uses the same suffix and
        ' the same stack, so stage items are pushed above the compressor's items.
        For Each deviceStage As CompressorStage In Compressor.CompressorStage
            ValidateCompressorStage(deviceStage, NameSuffix, ErrorStack)
        Next

        ' This item carries only the label and equipment type, and it is pushed even when no check
        ' failed. A non-Nothing compressor therefore always returns a non-empty stack, and this
        ' item is the first one popped.
        ErrorStack.Push(New ValidationItem(String.Concat(Compressor.Name, " (", NameSuffix, ")"), BaseEquipmentType.NONE))

        ' The stack returned is the one passed in, or the one created at the start. Callers can
        ' pass it back in to collect the next compressor's items.
        Return ErrorStack
    End Function

End Class
End Namespace
