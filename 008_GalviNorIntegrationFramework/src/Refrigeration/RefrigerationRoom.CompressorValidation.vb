' Checks one compressor's inputs against fixed or refrigerant-derived bounds, pushing a
' ValidationItem for each problem onto a stack and clearing the compressor's IsValid flag.
' Pressure limits are taken from the refrigerant first; then the efficiency field is checked
' according to the calculation method, followed by capacity, load, hours, pressures, temperatures
' and motor data. Two local flags carry the outcome of the condenser pressure and discharge
' temperature checks forward, so the subcooling check depends on running after them. A
' liquid-droplet warning and a closing item are pushed last. A caller can pass one stack through
' several calls to collect errors for many compressors.
Imports GalviNor.Integration.Framework.BaseFramework.Parser.Refrigeration

Imports GalviNor.Util
Imports GalviNor.Units

Namespace Refrigeration
    Partial Public Class RefrigerationRoom
        Inherits BaseFramework.AEquipmentRoom


        ''' <summary>
        ''' Validates a compressor.
        ''' </summary>
        ''' <param name="Compressor">The compressor to validate.</param>
        ''' <param name="NameSuffix">The suffix to add to the NameColumn of each error item.</param>
        Private Function ValidateCompressor(ByRef Compressor As Compressor, ByVal NameSuffix As String, Optional ByVal ErrorStack As Stack(Of BaseFramework.ValidationItem) = Nothing) As Object
            ' A missing compressor returns a fresh empty stack, not the ErrorStack passed in, so a
            ' caller accumulating items must not replace its own stack with this result.
            If (Compressor Is Nothing) Then Return New Stack(Of BaseFramework.ValidationItem)
            ' Without a supplied stack, each call starts its own; with one, new items are pushed
            ' on top of whatever the caller already collected.
            If (ErrorStack Is Nothing) Then
                ErrorStack = New Stack(Of BaseFramework.ValidationItem)
            End If
            ' These keep Decimal.MaxValue unless the refrigerant is known. The suction and
            ' condenser range checks below are guarded by AreValidNumbers on these two values
            ' rather than by the refrigerant itself.
            Dim PressureMaxAllowedByRefrigerant As New Pressure(Decimal.MaxValue)
            Dim PressureMinAllowedByRefrigerant As New Pressure(Decimal.MaxValue)
            ' Despite the name, this pair is scratch storage reused as the lower and upper bound
            ' for every field below. Each check assigns both before comparing, and the error text
            ' prints whatever they hold at that moment.
            Dim CompressorEfficiencyMin As Decimal = Decimal.MaxValue
            Dim CompressorEfficiencyMax As Decimal = Decimal.MaxValue
            ' Cleared only when the condenser pressure is missing or lies below suction pressure
            ' less discharge losses. A plain out-of-range condenser pressure leaves it True. It
            ' gates the subcooling range check.
            Dim IsCondenserPressureWithinLimits As Boolean = True

            ' Cleared when the discharge temperature is missing or fails its range test, which
            ' also stops the subcooling range check.
            Dim IsTemperatureOutletCondenserWithinLimits As Boolean = True
            ' Reset first so a compressor validated again starts clean. Every failed check sets it
            ' False and nothing sets it back to True, so it ends True only when no error was
            ' pushed.
            Compressor.IsValid = True

            If Compressor.Refrigerant <> Global.GalviNor.Physics.Refrigerants.Refrigerant.Invalid Then

                ' Both limits come back in kilopascals and are converted later into whatever unit
                ' each pressure field was entered in.
                PressureMaxAllowedByRefrigerant = New Pressure(Global.GalviNor.Physics.Refrigerants.ACalculator.GetPMax(Compressor.Refrigerant), Pressure.Unit.KiloPascal)
                PressureMinAllowedByRefrigerant = New Pressure(Global.GalviNor.Physics.Refrigerants.ACalculator.GetPMin(Compressor.Refrigerant), Pressure.Unit.KiloPascal)
                ' For these three refrigerants the calculator's maximum is overridden by a fixed
                ' kilopascal value, while the calculator's minimum is kept.
                If Compressor.Refrigerant = Global.GalviNor.Physics.Refrigerants.Refrigerant.R22 Then PressureMaxAllowedByRefrigerant = New Pressure(3722, Pressure.Unit.KiloPascal)
                If Compressor.Refrigerant = Global.GalviNor.Physics.Refrigerants.Refrigerant.R507 Then PressureMaxAllowedByRefrigerant = New Pressure(4879, Pressure.Unit.KiloPascal)
                If Compressor.Refrigerant = Global.GalviNor.Physics.Refrigerants.Refrigerant.R134a Then PressureMaxAllowedByRefrigerant = New Pressure(3102, Pressure.Unit.KiloPascal)
            End If

            ' There is no Case Else, so a calculation method other than these two leaves Eff_Load
            ' unchecked.
            Select Case Compressor.CalculationMethod

                Case BaseFramework.Parser.CompressorEfficiencyCalculation.IsentropicEfficiency

                    ' In this mode Eff_Load is read in the base unit of
                    ' SpecificConsumptionRefrigeration and compared with plain numbers: 85 passes,
                    ' while 0.05 or 120 fails.
                    If UnitUtil.IsValidNumber(Compressor.Eff_Load) Then

                        CompressorEfficiencyMin = 0.1D
                        CompressorEfficiencyMax = 100

                        ' Add error to list if value is outside indicated limits
                        If Compressor.Eff_Load.Value(SpecificConsumptionRefrigeration.Unit.BaseUnit) < CompressorEfficiencyMin Or Compressor.Eff_Load.Value(SpecificConsumptionRefrigeration.Unit.BaseUnit) > CompressorEfficiencyMax Then

                            ' Every item labels the field as "Name (NameSuffix)". The range text
                            ' is built from a resource message, the minimum, resource string 994,
                            ' the maximum and then ").". Here the minimum prints with one decimal
                            ' place (0.1) and the maximum with none (100).
                            ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_ISENTROPIC_EFFICIENCY_OUTSIDE_EXPECTED_RANGE_OPERATION) & FormatNumber(CompressorEfficiencyMin, 1) & LanguageResources.ResourcesUtil.GetString(994) & FormatNumber(CompressorEfficiencyMax, 0) & ").", BaseFramework.enumSeverity.Errors, 5, BaseFramework.BaseEquipmentType.NONE))
                            Compressor.IsValid = False
                        End If

                    Else
                        ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_ISENTROPIC_EFFICIENCY_INVALID), BaseFramework.enumSeverity.Errors, 5, BaseFramework.BaseEquipmentType.NONE))
                        Compressor.IsValid = False
                    End If

                ' The bounds of 0 and 1000 bhp/TR are converted into the unit that Eff_Load was
                ' entered in. The comparison and the message therefore both use that unit.
                Case BaseFramework.Parser.CompressorEfficiencyCalculation.SpecificConsumption

                    If UnitUtil.IsValidNumber(Compressor.Eff_Load) Then

                        ' The unit is looked up from the value's own symbol, so bounds, comparison
                        ' and message all agree with what the user typed.
                        Dim unit = UnitUtil.SymbolToUnit(Compressor.Eff_Load.CurrentUnitSymbol, SpecificConsumptionRefrigeration.Unit.BaseUnit)
                        CompressorEfficiencyMin = New SpecificConsumptionRefrigeration(0, SpecificConsumptionRefrigeration.Unit.BhpPerTR).Value(unit)
                        CompressorEfficiencyMax = New SpecificConsumptionRefrigeration(1000, SpecificConsumptionRefrigeration.Unit.BhpPerTR).Value(unit)

                        ' Add error to list if value is outside indicated limits
                        If Compressor.Eff_Load.Value(unit) < CompressorEfficiencyMin Or Compressor.Eff_Load.Value(unit) > CompressorEfficiencyMax Then

                            ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_SPECIFIC_CONSUMPTION_OUTSIDE_EXPECTED_RANGE_OPERATION) & FormatNumber(CompressorEfficiencyMin, 0) & LanguageResources.ResourcesUtil.GetString(994) & FormatNumber(CompressorEfficiencyMax, 0) & " " & unit.Symbol & ").", BaseFramework.enumSeverity.Errors, 6, BaseFramework.BaseEquipmentType.NONE))
                            Compressor.IsValid = False
                        Else
                            ' This runs only when the specific consumption is inside its range.
                            ' The isentropic efficiency is rounded to a whole number, so 99.6
                            ' becomes 100 and is rejected, while 99.4 becomes 99 and passes.
                            If IsValidNumber(Compressor.IsentropicEfficiency) Then
                                If Math.Round(Compressor.IsentropicEfficiency, 0) >= 100 Then
                                    ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_SPECIFIC_CONSUMPTION_IS_TOO_LOW), BaseFramework.enumSeverity.Errors, 6, BaseFramework.BaseEquipmentType.NONE))
                                    Compressor.IsValid = False
                                End If
                            End If
                        End If

                    Else
                        ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_SPECIFIC_CONSUMPTION_INVALID), BaseFramework.enumSeverity.Errors, 6, BaseFramework.BaseEquipmentType.NONE))
                        Compressor.IsValid = False
                    End If

            End Select

            ' Capacity must lie between 0 and 100000 tons of refrigeration, with both bounds
            ' expressed in the capacity's own unit. Its messages carry 19, the same number used by
            ' the base-case "capacity too low" error.
            If UnitUtil.IsValidNumber(Compressor.CompressorCapacity) Then

                Dim unit = UnitUtil.SymbolToUnit(Compressor.CompressorCapacity.CurrentUnitSymbol, CoolingLoad.Unit.BaseUnit)
                CompressorEfficiencyMin = New CoolingLoad(0, CoolingLoad.Unit.TonRefrigeration).Value(unit)
                CompressorEfficiencyMax = New CoolingLoad(100000, CoolingLoad.Unit.TonRefrigeration).Value(unit)


                ' Add error to list if value is outside indicated limits
                If Compressor.CompressorCapacity.Value(unit) < CompressorEfficiencyMin Or Compressor.CompressorCapacity.Value(unit) > CompressorEfficiencyMax Then

                    ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_COMPRESSOR_CAPACITY_OUTSIDE_EXPECTED_RANGE_OPERATION) & FormatNumber(CompressorEfficiencyMin, 0) & LanguageResources.ResourcesUtil.GetString(994) & FormatNumber(CompressorEfficiencyMax, 0) & " " & unit.Symbol & ").", BaseFramework.enumSeverity.Errors, 19, BaseFramework.BaseEquipmentType.NONE))
                    Compressor.IsValid = False

                End If
            Else

                ' Add error to list if value is not a valid number
                ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_COMPRESSOR_CAPACITY_INVALID), BaseFramework.enumSeverity.Errors, 19, BaseFramework.BaseEquipmentType.NONE))
                Compressor.IsValid = False
            End If
            ''Refrigeration Reduction
            If Compressor.IsCalculBasedOnBaseCase Then
                If UnitUtil.IsValidNumber(Compressor.RefrigerationLoadReduction) Then

                    Dim unit = UnitUtil.SymbolToUnit(Compressor.RefrigerationLoadReduction.CurrentUnitSymbol, CoolingLoad.Unit.BaseUnit)
                    CompressorEfficiencyMin = New CoolingLoad(0, CoolingLoad.Unit.TonRefrigeration).Value(unit)
                    CompressorEfficiencyMax = New CoolingLoad(100000, CoolingLoad.Unit.TonRefrigeration).Value(unit)


                    ' Add error to list if value is outside indicated limits
                    If Compressor.RefrigerationLoadReduction.Value(unit) < CompressorEfficiencyMin Or Compressor.RefrigerationLoadReduction.Value(unit) > CompressorEfficiencyMax Then

                        ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_REFRIGERATION_LOAD_REDUCTION_OUTSIDE_EXPECTED_RANGE_OPERATION) & FormatNumber(CompressorEfficiencyMin, 0) & LanguageResources.ResourcesUtil.GetString(994) & FormatNumber(CompressorEfficiencyMax, 0) & " " & unit.Symbol & ").", BaseFramework.enumSeverity.Errors, 27, BaseFramework.BaseEquipmentType.NONE))
                        Compressor.IsValid = False

                    End If
                Else

                    ' Add error to list if value is not a valid number
                    ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_REFRIGERATION_LOAD_REDUCTION_IS_INVALID), BaseFramework.enumSeverity.Errors, 27, BaseFramework.BaseEquipmentType.NONE))
                    Compressor.IsValid = False

                End If
            End If
            If Compressor.IsCalculBasedOnBaseCase Then
                ' For base-case compressors the average load is derived by name rather than read
                ' from input. Above 100 is reported against capacity (19), below 0 against the
                ' load reduction (27), and an invalid result adds nothing.
                Dim result As Decimal = CompressorAverageLoadBasedOnBaseCase(Compressor.Name)
                If IsValidNumber(result) Then
                    If result > 100 Then
                        ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_COMPRESSOR_CAPACITY_IS_TOO_LOW), BaseFramework.enumSeverity.Errors, 19, BaseFramework.BaseEquipmentType.NONE))
                        Compressor.IsValid = False
                    ElseIf result < 0 Then
                        ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_REFRIGERATION_LOAD_REDUCTION_IS_TOO_HIGH), BaseFramework.enumSeverity.Errors, 27, BaseFramework.BaseEquipmentType.NONE))
                        Compressor.IsValid = False

                    End If
                End If
            Else
                ' Compressors not based on a base case must supply AverageLoad directly, and it
                ' must lie within 0 to 100 inclusive.
                If IsValidNumber(Compressor.AverageLoad) Then

                    CompressorEfficiencyMin = 0
                    CompressorEfficiencyMax = 100

                    ' Add error to list if value is outside indicated limits
                    If Compressor.AverageLoad < CompressorEfficiencyMin Or Compressor.AverageLoad > CompressorEfficiencyMax Then

                        ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_AVERAGE_LOAD_OUTSIDE_EXPECTED_RANGE_OPERATION) & FormatNumber(CompressorEfficiencyMin, 0) & LanguageResources.ResourcesUtil.GetString(994) & FormatNumber(CompressorEfficiencyMax, 0) & ").", BaseFramework.enumSeverity.Errors, 7, BaseFramework.BaseEquipmentType.NONE))
                        Compressor.IsValid = False

                    End If
                Else

                    ' Add error to list if value is not a valid number
                    ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_AVERAGE_LOAD_INVALID), BaseFramework.enumSeverity.Errors, 7, BaseFramework.BaseEquipmentType.NONE))
                    Compressor.IsValid = False
                End If

            End If

            ' Operating hours are a plain number compared with 0 and 8784 inclusive, with no unit
            ' conversion.
            If IsValidNumber(Compressor.OperatingHours) Then

                CompressorEfficiencyMin = 0
                CompressorEfficiencyMax = 8784

                ' Add error to list if value is outside indicated limits
                If Compressor.OperatingHours < CompressorEfficiencyMin Or Compressor.OperatingHours > CompressorEfficiencyMax Then

                    ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_OPERATING_HOURS_OUTSIDE_EXPECTED_RANGE_OPERATION) & FormatNumber(CompressorEfficiencyMin, 0) & LanguageResources.ResourcesUtil.GetString(994) & FormatNumber(CompressorEfficiencyMax, 0) & ").", BaseFramework.enumSeverity.Errors, 8, BaseFramework.BaseEquipmentType.NONE))
                    Compressor.IsValid = False

                End If
            Else

                ' Add error to list if value is not a valid number
                ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_HOUR_OPERATION_INVALID), BaseFramework.enumSeverity.Errors, 8, BaseFramework.BaseEquipmentType.NONE))
                Compressor.IsValid = False
            End If

            ' Evaporator suction pressure
            If UnitUtil.IsValidNumber(Compressor.SuctionPressure) Then
                ' The refrigerant's kilopascal limits are converted into the suction pressure's
                ' unit. The message shows them with one decimal place.
                Dim unit = UnitUtil.SymbolToUnit(Compressor.SuctionPressure.CurrentUnitSymbol, Pressure.Unit.Baseunit)
                CompressorEfficiencyMin = PressureMinAllowedByRefrigerant.Value(unit)
                CompressorEfficiencyMax = PressureMaxAllowedByRefrigerant.Value(unit)

                ' When the refrigerant limits are not valid numbers, the range test is skipped and
                ' a valid suction pressure is accepted as it stands.
                If UnitUtil.AreValidNumbers(PressureMaxAllowedByRefrigerant, PressureMinAllowedByRefrigerant) AndAlso
                (Compressor.SuctionPressure.Value(unit) < CompressorEfficiencyMin Or Compressor.SuctionPressure.Value(unit) > CompressorEfficiencyMax) Then

                    ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_SUCTION_PRESSURE_OUTSIDE_EXPECTED_RANGE_OPERATION) & FormatNumber(CompressorEfficiencyMin, 1) & LanguageResources.ResourcesUtil.GetString(994) & FormatNumber(CompressorEfficiencyMax, 1) & " " & unit.Symbol & ").", BaseFramework.enumSeverity.Errors, 9, BaseFramework.BaseEquipmentType.NONE))
                    Compressor.IsValid = False

                End If


            Else

                ' Add error to list if value is not a valid number
                ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_SUCTION_PRESSURE_INVALID), BaseFramework.enumSeverity.Errors, 9, BaseFramework.BaseEquipmentType.NONE))
                Compressor.IsValid = False
            End If

            ' Evaporator superhet
            If UnitUtil.IsValidNumber(Compressor.EvaporatorSuperheat) Then
                ' Superheat is a temperature difference, so the 0 to 5000 °C span is built as
                ' DeltaTemperature and converted into the entered unit.
                Dim unit = UnitUtil.SymbolToUnit(Compressor.EvaporatorSuperheat.CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit)
                CompressorEfficiencyMin = New DeltaTemperature(0, DeltaTemperature.Unit.Celsius).Value(unit)
                CompressorEfficiencyMax = New DeltaTemperature(5000, DeltaTemperature.Unit.Celsius).Value(unit)


                If Compressor.EvaporatorSuperheat.Value(unit) < CompressorEfficiencyMin Or Compressor.EvaporatorSuperheat.Value(unit) > CompressorEfficiencyMax Then

                    ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_EVAPURATOR_SUPERHEAT_USEFUL_OUTSIDE_EXPECTED_RANGE_OPERATION) & FormatNumber(CompressorEfficiencyMin, 0) & LanguageResources.ResourcesUtil.GetString(994) & FormatNumber(CompressorEfficiencyMax, 0) & " " & unit.Symbol & ").", BaseFramework.enumSeverity.Errors, 10, BaseFramework.BaseEquipmentType.NONE))
                    Compressor.IsValid = False

                End If

            Else

                ' Add error to list if value is not a valid number
                ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_EVAPURATOR_SUPERHEAT_USEFUL_INVALID), BaseFramework.enumSeverity.Errors, 10, BaseFramework.BaseEquipmentType.NONE))
                Compressor.IsValid = False

            End If

            ' Pressure drop suction line
            If UnitUtil.IsValidNumber(Compressor.PaSuctionLosses) Then
                ' Suction line losses must lie within 0 to 5000 psi, converted into the unit the
                ' losses were entered in.
                Dim unit = UnitUtil.SymbolToUnit(Compressor.PaSuctionLosses.CurrentUnitSymbol, PressureDrop.Unit.Baseunit)
                CompressorEfficiencyMin = New PressureDrop(0, PressureDrop.Unit.psi).Value(unit)
                CompressorEfficiencyMax = New PressureDrop(5000, PressureDrop.Unit.psi).Value(unit)


                If Compressor.PaSuctionLosses.Value(unit) < CompressorEfficiencyMin Or Compressor.PaSuctionLosses.Value(unit) > CompressorEfficiencyMax Then

                    ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_PRESSURE_DROP_SUCTION_LINE_OUTSIDE_EXPECTED_RANGE_OPERATION) & FormatNumber(CompressorEfficiencyMin, 0) & LanguageResources.ResourcesUtil.GetString(994) & FormatNumber(CompressorEfficiencyMax, 0) & " " & unit.Symbol & ").", BaseFramework.enumSeverity.Errors, 11, BaseFramework.BaseEquipmentType.NONE))
                    Compressor.IsValid = False

                End If

            Else

                ' Add error to list if value is not a valid number
                ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_PRESSURE_DROP_SUCTION_LINE_INVALID), BaseFramework.enumSeverity.Errors, 11, BaseFramework.BaseEquipmentType.NONE))
                Compressor.IsValid = False

            End If

            ' Heat ingress
            If UnitUtil.IsValidNumber(Compressor.HeatIngress) Then

                ' Heat ingress is handled as a DeltaTemperature with the same 0 to 5000 °C span as
                ' superheat, and its messages carry 12.
                Dim unit = UnitUtil.SymbolToUnit(Compressor.HeatIngress.CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit)
                CompressorEfficiencyMin = New DeltaTemperature(0, DeltaTemperature.Unit.Celsius).Value(unit)
                CompressorEfficiencyMax = New DeltaTemperature(5000, DeltaTemperature.Unit.Celsius).Value(unit)


                If Compressor.HeatIngress.Value(unit) < CompressorEfficiencyMin Or Compressor.HeatIngress.Value(unit) > CompressorEfficiencyMax Then

                    ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_HEAT_INGRESS_OUTSIDE_EXPECTED_RANGE_OPERATION) & FormatNumber(CompressorEfficiencyMin, 0) & LanguageResources.ResourcesUtil.GetString(994) & FormatNumber(CompressorEfficiencyMax, 0) & " " & unit.Symbol & ").", BaseFramework.enumSeverity.Errors, 12, BaseFramework.BaseEquipmentType.NONE))
                    Compressor.IsValid = False

                End If

            Else

                ' Add error to list if value is not a valid number
                ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_HEAT_INGRESS_INVALID), BaseFramework.enumSeverity.Errors, 12, BaseFramework.BaseEquipmentType.NONE))
                Compressor.IsValid = False

            End If

            ' Condenser pressure
            If UnitUtil.IsValidNumber(Compressor.CondenserPressure) Then
                ' This uses the same refrigerant limits as suction pressure, converted into the
                ' condenser pressure's unit.
                Dim unit = UnitUtil.SymbolToUnit(Compressor.CondenserPressure.CurrentUnitSymbol, Pressure.Unit.Baseunit)
                CompressorEfficiencyMin = PressureMinAllowedByRefrigerant.Value(unit)
                CompressorEfficiencyMax = PressureMaxAllowedByRefrigerant.Value(unit)

                If UnitUtil.AreValidNumbers(PressureMaxAllowedByRefrigerant, PressureMinAllowedByRefrigerant) AndAlso
                (Compressor.CondenserPressure.Value(unit) < CompressorEfficiencyMin Or Compressor.CondenserPressure.Value(unit) > CompressorEfficiencyMax) Then

                    ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_CONDENSER_PRESSURE_OUTSIDE_EXPECTED_RANGE_OPERATION) & FormatNumber(CompressorEfficiencyMin, 1) & LanguageResources.ResourcesUtil.GetString(994) & FormatNumber(CompressorEfficiencyMax, 1) & " " & unit.Symbol & ").", BaseFramework.enumSeverity.Errors, 13, BaseFramework.BaseEquipmentType.NONE))
                    Compressor.IsValid = False
                ElseIf UnitUtil.IsValidNumber(Compressor.PaDischLosses) Then
                    If Compressor.SuctionPressure.Value(unit) > Compressor.CondenserPressure.Value(unit) + Compressor.PaDischLosses.Value(unit) Then
                        ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_DISCHARGE_PRESSURE_MUST_BY_HIGHER_THAN_SUCTION_PRESSURE), BaseFramework.enumSeverity.Errors, 13, BaseFramework.BaseEquipmentType.NONE))
                        Compressor.IsValid = False
                        ' Clearing this flag stops the subcooling range check below, because the
                        ' subcooling maximum is computed from this compressor's state.
                        IsCondenserPressureWithinLimits = False
                    End If
                End If

            Else

                ' Add error to list if value is not a valid number
                ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_CONDENSER_PRESSURE_INVALID), BaseFramework.enumSeverity.Errors, 13, BaseFramework.BaseEquipmentType.NONE))
                Compressor.IsValid = False
                ' A missing condenser pressure also stops the subcooling range check.
                IsCondenserPressureWithinLimits = False
            End If

            'Discharge temperature
            If UnitUtil.IsValidNumber(Compressor.DischargeTemperature) Or Compressor.CompressorType = BaseFramework.Parser.CompressorType.Reciprocating Then
                ' Reciprocating compressors skip the discharge temperature range entirely. For
                ' other types it is checked only when all six inputs below are valid; otherwise
                ' it is silently skipped.
                If Compressor.CompressorType <> BaseFramework.Parser.CompressorType.Reciprocating Then
                    If UnitUtil.IsValidNumber(Compressor.SuctionPressure) And UnitUtil.IsValidNumber(Compressor.PaDischLosses) And
                        UtilModule.IsValidNumber(Compressor.T2) And
                        UtilModule.IsValidNumber(Compressor.CondensingTemperature) And UnitUtil.IsValidNumber(Compressor.CondenserPressure) And UnitUtil.IsValidNumber(Compressor.CondenserSubcooling) Then

                        ' The lower bound is the condensing temperature and the upper bound is T2,
                        ' both given in Celsius and converted into the discharge temperature's
                        ' unit.
                        Dim unit = UnitUtil.SymbolToUnit(Compressor.DischargeTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                        CompressorEfficiencyMin = New Temperature(Compressor.CondensingTemperature, Temperature.Unit.Celsius).Value(unit)
                        CompressorEfficiencyMax = New Temperature(Compressor.T2, Temperature.Unit.Celsius).Value(unit)

                        ' In VB, And binds tighter than Or, so this reads as ((upper bound above
                        ' lower AndAlso discharge above T2) And suction below condenser plus
                        ' losses) Or discharge below condensing temperature. With condensing 40
                        ' and T2 90, a discharge of 95 fails only when suction is below condenser
                        ' plus losses, and a discharge of 35 always fails. When T2 is not above
                        ' the condensing temperature, no upper limit applies.
                        If (CompressorEfficiencyMax > CompressorEfficiencyMin AndAlso
                            Compressor.DischargeTemperature.Value(unit) > CompressorEfficiencyMax) And
                         Compressor.SuctionPressure.Value(Pressure.Unit.psiG) < Compressor.CondenserPressure.Value(Pressure.Unit.psiG) + Compressor.PaDischLosses.Value(Pressure.Unit.psi) _
                        Or Compressor.DischargeTemperature.Value(unit) < CompressorEfficiencyMin Then

                            ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_COMPRESSOR_DISCHARGE_TEMP_OUTSIDE_EXPECTED_RANGE_OPERATION) & FormatNumber(CompressorEfficiencyMin, 1) & LanguageResources.ResourcesUtil.GetString(994) & FormatNumber(CompressorEfficiencyMax, 1) & " " & unit.Symbol & ").", BaseFramework.enumSeverity.Errors, 15, BaseFramework.BaseEquipmentType.NONE))
                            Compressor.IsValid = False
                            ' This failure also stops the subcooling range check.
                            IsTemperatureOutletCondenserWithinLimits = False

                        End If
                    End If

                End If
            Else

                ' Add error to list if value is not a valid number
                ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_COMPRESSOR_DISCHARGE_TEMP_INVALID), BaseFramework.enumSeverity.Errors, 15, BaseFramework.BaseEquipmentType.NONE))
                Compressor.IsValid = False
                ' A missing discharge temperature therefore also suppresses the subcooling range check
                ' below.
                IsTemperatureOutletCondenserWithinLimits = False
            End If

            ' Pressure drop discharge line
            If UnitUtil.IsValidNumber(Compressor.PaDischLosses) Then
                ' Discharge line losses share the suction line's 0 to 5000 psi span. They are
                ' range-checked here after already being used above in the condenser and discharge
                ' temperature tests.
                Dim unit = UnitUtil.SymbolToUnit(Compressor.PaDischLosses.CurrentUnitSymbol, PressureDrop.Unit.Baseunit)
                CompressorEfficiencyMin = New PressureDrop(0, PressureDrop.Unit.psi).Value(unit)
                CompressorEfficiencyMax = New PressureDrop(5000, PressureDrop.Unit.psi).Value(unit)


                ' Add error to list if value is outside indicated limits
                If Compressor.PaDischLosses.Value(unit) < CompressorEfficiencyMin Or Compressor.PaDischLosses.Value(unit) > CompressorEfficiencyMax Then

                    ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_PRESSURE_DROP_IN_DISCHARGE_LINE_OUTSIDE_EXPECTED_RANGE_OPERATION) & FormatNumber(CompressorEfficiencyMin, 0) & LanguageResources.ResourcesUtil.GetString(994) & FormatNumber(CompressorEfficiencyMax, 0) & " " & unit.Symbol & ").", BaseFramework.enumSeverity.Errors, 14, BaseFramework.BaseEquipmentType.NONE))
                    Compressor.IsValid = False

                End If

            Else

                ' Add error to list if value is not a valid number
                ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_PRESSURE_DROP_IN_DISCHARGE_LINE_INVALID), BaseFramework.enumSeverity.Errors, 14, BaseFramework.BaseEquipmentType.NONE))
                Compressor.IsValid = False

            End If

            ' Condenser subcooling
            If UnitUtil.IsValidNumber(Compressor.CondenserSubcooling) Then
                ' Subcooling is range-checked only when both earlier flags are still True.
                ' Otherwise a valid subcooling value is accepted without a range test. And
                ' evaluates both flags, which has no effect here.
                If IsCondenserPressureWithinLimits And IsTemperatureOutletCondenserWithinLimits Then

                    Dim unit = UnitUtil.SymbolToUnit(Compressor.CondenserSubcooling.CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit)
                    CompressorEfficiencyMin = New DeltaTemperature(0, DeltaTemperature.Unit.Celsius).Value(unit)
                    ' The upper limit is computed per compressor by DeltaTSubcoolingBorneMax in
                    ' Celsius and converted into the subcooling's unit, while the lower limit
                    ' stays at zero.
                    CompressorEfficiencyMax = New DeltaTemperature(DeltaTSubcoolingBorneMax(Compressor), DeltaTemperature.Unit.Celsius).Value(unit)

                    ' Add error to list if value is outside indicated limits
                    If Compressor.CondenserSubcooling.Value(unit) < CompressorEfficiencyMin Or Compressor.CondenserSubcooling.Value(unit) > CompressorEfficiencyMax Then

                        ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_CONDENSER_SUBCOOLING_OUTSIDE_EXPECTED_RANGE_OPERATION) & FormatNumber(CompressorEfficiencyMin, 1) & LanguageResources.ResourcesUtil.GetString(994) & FormatNumber(CompressorEfficiencyMax, 1) & " " & unit.Symbol & ").", BaseFramework.enumSeverity.Errors, 16, BaseFramework.BaseEquipmentType.NONE))
                        Compressor.IsValid = False

                    End If
                End If
            Else

                ' Add error to list if value is not a valid number
                ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_CONDENSER_SUBCOOLING_INVALID), BaseFramework.enumSeverity.Errors, 16, BaseFramework.BaseEquipmentType.NONE))
                Compressor.IsValid = False

            End If

            ' Oil return temperature
            If UnitUtil.IsValidNumber(Compressor.OilReturnTemperature) Then
                ' For reciprocating compressors a valid oil return temperature is accepted without
                ' any range test.
                If Compressor.CompressorType <> BaseFramework.Parser.CompressorType.Reciprocating Then
                    Dim unit = UnitUtil.SymbolToUnit(Compressor.OilReturnTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                    CompressorEfficiencyMin = New Temperature(0, Temperature.Unit.Celsius).Value(unit)
                    CompressorEfficiencyMax = New Temperature(5000, Temperature.Unit.Celsius).Value(unit)


                    ' Add error to list if value is outside indicated limits
                    If Compressor.OilReturnTemperature.Value(unit) < CompressorEfficiencyMin Or Compressor.OilReturnTemperature.Value(unit) > CompressorEfficiencyMax Then

                        ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_OIL_RETURN_TEMP_OUTSIDE_EXPECTED_RANGE_OPERATION) & FormatNumber(CompressorEfficiencyMin, 0) & LanguageResources.ResourcesUtil.GetString(994) & FormatNumber(CompressorEfficiencyMax, 0) & " " & unit.Symbol & ").", BaseFramework.enumSeverity.Errors, 17, BaseFramework.BaseEquipmentType.NONE))
                        Compressor.IsValid = False

                    ElseIf Compressor.DischargeTemperature.Value(unit) < Compressor.OilReturnTemperature.Value(unit) And Compressor.Oil_Cooling <> BaseFramework.Parser.OilcoolingType.LiquidInjection Then

                        ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_AVERAGE_DISCHARGE_TEMP_TOO_LOW_OR_OIL_RETURN_TEMP_TOO_HIGH), BaseFramework.enumSeverity.Errors, 15, BaseFramework.BaseEquipmentType.NONE))
                        Compressor.IsValid = False

                    End If
                End If
            Else

                ' Add error to list if value is not a valid number
                ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_OIL_RETURN_TEMP_INVALID), BaseFramework.enumSeverity.Errors, 17, BaseFramework.BaseEquipmentType.NONE))
                Compressor.IsValid = False

            End If


            ' Motor efficiency
            If UtilModule.IsValidNumber(Compressor.MotorEff) Then

                ' Motor efficiency is a plain percentage and must lie within 1 to 100 inclusive,
                ' so zero is rejected here even though other percentages allow it.
                CompressorEfficiencyMin = 1
                CompressorEfficiencyMax = 100

                ' Add error to list if value is outside indicated limits
                If Compressor.MotorEff < CompressorEfficiencyMin Or Compressor.MotorEff > CompressorEfficiencyMax Then

                    ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_MOTOR_EFFICIENCY_OUTSIDE_EXPECTED_RANGE_OPERATION) & FormatNumber(CompressorEfficiencyMin, 0) & LanguageResources.ResourcesUtil.GetString(994) & FormatNumber(CompressorEfficiencyMax, 0) & ").", BaseFramework.enumSeverity.Errors, 18, BaseFramework.BaseEquipmentType.NONE))
                    Compressor.IsValid = False

                End If
            Else

                ' Add error to list if value is not a valid number
                ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_MOTOR_EFFICIENCY_INVALID), BaseFramework.enumSeverity.Errors, 18, BaseFramework.BaseEquipmentType.NONE))
                Compressor.IsValid = False

            End If

            ' Motor size 
            If UnitUtil.IsValidNumber(Compressor.MotorSize) Then
                ' Motor size must lie within 0 to 5000 horsepower, converted into the unit the
                ' size was entered in.
                Dim unit = UnitUtil.SymbolToUnit(Compressor.MotorSize.CurrentUnitSymbol, ElectricPower.Unit.BaseUnit)
                CompressorEfficiencyMin = New ElectricPower(0, ElectricPower.Unit.HorsePower).Value(unit)
                CompressorEfficiencyMax = New ElectricPower(5000, ElectricPower.Unit.HorsePower).Value(unit)


                ' Add error to list if value is outside indicated limits
                If Compressor.MotorSize.Value(unit) < CompressorEfficiencyMin Or Compressor.MotorSize.Value(unit) > CompressorEfficiencyMax Then
                    ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_MOTOR_SIZE_OUTSIDE_EXPECTED_RANGE_OPERATION) & FormatNumber(CompressorEfficiencyMin, 0) & LanguageResources.ResourcesUtil.GetString(994) & FormatNumber(CompressorEfficiencyMax, 0) & " " & unit.Symbol & ").", BaseFramework.enumSeverity.Errors, 20, BaseFramework.BaseEquipmentType.NONE))
                    Compressor.IsValid = False
                End If
            Else

                ' Add error to list if value is not a valid number
                ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_MOTOR_SIZE_INVALID), BaseFramework.enumSeverity.Errors, 20, BaseFramework.BaseEquipmentType.NONE))
                Compressor.IsValid = False
            End If

            ' This pushes a Warning, which leaves IsValid unchanged. It is issued only when every
            ' check above passed. VB And does not short-circuit, so
            ' IsLiquidDropletsGeneratedInCompressor is still called when IsValid is False.
            If Compressor.IsValid And IsLiquidDropletsGeneratedInCompressor(Compressor) Then
                ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", LanguageResources.ResourcesUtil.GetString(Me.STR_LIQUID_DROPLETS_IN_COMPRESSOR), BaseFramework.enumSeverity.Warning, 25, BaseFramework.BaseEquipmentType.NONE))

            End If

            ' This item carries only the label and equipment type. It is pushed for every non-null
            ' compressor, so the returned stack is never empty, and it is the first item a caller
            ' pops.
            ErrorStack.Push(New BaseFramework.ValidationItem(Compressor.Name & " (" & NameSuffix & ")", BaseFramework.BaseEquipmentType.NONE))
            ' The declared return type is Object, so callers must cast the result back to Stack(Of
            ' ValidationItem) to use it.
            Return ErrorStack
        End Function


    End Class

End Namespace
