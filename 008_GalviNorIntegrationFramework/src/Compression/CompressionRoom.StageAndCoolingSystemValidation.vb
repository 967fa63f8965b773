' Validates the user-entered cooling inputs of a compression room: the inlet and outlet cooling
' water/air temperatures of a single compressor stage, and the heat-recovery shares and
' temperatures of a cooling system. Each problem found becomes a ValidationItem pushed onto a
' caller-supplied stack, and the object's IsValid flag is cleared; a closing item carrying only
' the label and BaseEquipmentType.NONE is pushed last. The name-based overload looks up the
' compressor in marrEquipments and hands the stage to the object-based overload. Within a stage,
' the inlet checks run first, then the outlet checks, and the inlet-below-outlet cross check runs
' only when both have passed.
Imports System.Text
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.CoolingWater
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util
Imports GalviNor.Units

Imports cc = GalviNor.CustomControls
Imports GalviNor.Util.Collections
Imports GalviNor.Units.Temperature.Unit


Namespace Compression
    Partial Public Class CompressionRoom
        Inherits AEquipmentRoom

#Region "Validation"
        ''' <summary>
        ''' Entry point for callers that only know the compressor's name and stage index; it
        ''' resolves the stage and delegates, so every message and IsValid update comes from the
        ''' object-based overload below.
        ''' </summary>
        Public Function ValidateCompressorStage(CompressorName As String,
                                                StageIndex As Integer,
                                                NameSuffix As String,
                                                Optional ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)

            ' Creating the stack here lets a caller start a fresh validation by omitting
            ' ErrorStack, or chain several validations into one stack by passing the same instance
            ' each time.
            If ErrorStack Is Nothing Then ErrorStack = New Stack(Of ValidationItem)
            Dim oCompressor As BaseEquipment = marrEquipments.Find(CompressorName)
            ' A name that is not found, or that belongs to equipment other than a Compressor, ends
            ' validation silently: the stack comes back exactly as it was passed in, with no item
            ' pushed for that stage.
            If Not (TypeOf oCompressor Is Compressor) Then Return ErrorStack
            Dim oCompressorStage As CompressorStage
            oCompressorStage = CType(oCompressor, Compressor).CompressorStage(StageIndex)

            Return ValidateCompressorStage(oCompressorStage, NameSuffix, ErrorStack)
        End Function

        ''' <summary>
        ''' Checks one stage's TinCoolingStage and ToutCoolingStage against fixed ranges and against
        ''' temperatures of the parent compressor or cooling system, recording each failure on
        ''' ErrorStack and in CompressorStage.IsValid.
        ''' </summary>
        Public Function ValidateCompressorStage(ByRef CompressorStage As CompressorStage,
                                                NameSuffix As String,
                                                Optional ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)

            ' A missing stage yields a new empty stack rather than the ErrorStack passed in, so a
            ' caller chaining results must keep its own reference to the stack it supplied.
            If CompressorStage Is Nothing Then Return New Stack(Of ValidationItem)
            If ErrorStack Is Nothing Then ErrorStack = New Stack(Of ValidationItem)

            Dim dec_Min As Decimal = Decimal.MaxValue, dec_Max As Decimal = Decimal.MaxValue
            Dim oUnit As AUnit
            Dim Name As String = ""
            Dim Ending As String = ""

            ' IsValid starts as True on every call, so a stage that failed earlier becomes valid
            ' again once its values are corrected; each failing check below sets it back to False.
            CompressorStage.IsValid = True

            ' The label and message ending depend on whether the stage has a cooling system:
            ' without one, items are labeled with the stage name and the text ends with "."; with
            ' one, items are labeled with the cooling system name and the ending adds the STR_FOR
            ' text and the stage name.
            If IsNullOrEmptyString(CompressorStage.CoolingSystemName) Then
                Name = CompressorStage.Name
                Ending = "."
            Else
                Name = CompressorStage.CoolingSystemName
                Ending = ResourcesUtil.GetString(STR_FOR) & CompressorStage.Name & "."
            End If

            ' TinCoolingStage is a plain Decimal, so its bounds are written directly in degrees
            ' Celsius with no unit conversion, unlike the outlet temperature below.
            If IsValidNumber(CompressorStage.TinCoolingStage) Then
                ' Air cooling accepts inlets down to -273.15 °C, while water cooling must be at
                ' least 0 °C; for example, a water inlet of -2 °C fails and the message shows the
                ' range as 0 to 5,000, since both bounds are formatted with no decimals.
                If CompressorStage.CoolingType = enumCoolingType.Air Then dec_Min = -273.15@ Else dec_Min = 0
                dec_Max = 5000.0@
                If CompressorStage.TinCoolingStage < dec_Min Or CompressorStage.TinCoolingStage > dec_Max Then
                    ErrorStack.Push(New ValidationItem(Name & " (" & NameSuffix & ")",
                                                       ResourcesUtil.GetString(STR_TIN_COOLING_WATER_AIR_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) &
                                                       FormatNumber(dec_Min, 0) &
                                                       ResourcesUtil.GetString(994) &
                                                       FormatNumber(dec_Max, 0) &
                                                       " " & Temperature.Unit.Celsius.Symbol & ")." & Ending,
                                                       enumSeverity.Errors,
                                                       1))

                    CompressorStage.IsValid = False
                Else
                    ' The upper limit from the compressed-air or oil side is applied only when the
                    ' stage has no cooling system name, and only after the inlet has passed the
                    ' fixed range.
                    If IsNullOrEmptyString(CompressorStage.CoolingSystemName) Then
                        Dim dec_Tmax As Decimal = Decimal.MaxValue
                        Dim InitialCoolingTemp As String = ""
                        ' The stage name decides which compressor temperature caps the inlet:
                        ' names containing " (Aftercooler)" use the temperature after the
                        ' aftercoolers, names containing the resource 910 text use the oil return
                        ' temperature, and all other names use the temperature after the
                        ' intercoolers.
                        If CompressorStage.Name.Contains(" (Aftercooler)") Then
                            dec_Tmax = GetTemperatureAfterAftercoolers(CompressorStage.ExtractCompressorName(CompressorStage.Name))
                            InitialCoolingTemp = ResourcesUtil.GetString(STR_COMPRESSED_AIR_TEMP_AFTER_AFTERCOOLERS)
                        ElseIf CompressorStage.Name.Contains(ResourcesUtil.GetString(910)) Then
                            dec_Tmax = GetTemperatureOilReturn(CompressorStage.ExtractCompressorName(CompressorStage.Name))
                            InitialCoolingTemp = ResourcesUtil.GetString(STR_OIL_RETURN_TEMP_SMALL)
                        Else
                            dec_Tmax = GetTemperatureAfterIntercoolers(CompressorStage.ExtractCompressorName(CompressorStage.Name))
                            InitialCoolingTemp = ResourcesUtil.GetString(STR_COMPRESSED_AIR_TEMP_AFTER_INTERCOOLERS)
                        End If
                        ' When the helper does not return a valid number, no upper limit applies
                        ' and this stage passes the check.
                        If IsValidNumber(dec_Tmax) Then
                            If CompressorStage.TinCoolingStage > dec_Tmax Then
                                ErrorStack.Push(New ValidationItem(Name & " (" & NameSuffix & ")",
                                                                  ResourcesUtil.GetString(STR_TIN_COOLING_WATER_AIR_MUST_BE_LOWER) &
                                                                      InitialCoolingTemp &
                                                                      Ending,
                                                                       enumSeverity.Errors,
                                                                       1))
                                CompressorStage.IsValid = False
                            End If
                        End If
                    End If

                End If
            Else
                ' An invalid inlet still lets the outlet checks run, so one call can report
                ' problems with both values.
                ErrorStack.Push(New ValidationItem(Name & " (" & NameSuffix & ")",
                                                   ResourcesUtil.GetString(STR_TIN_COOLING_WATER_AIR_INVALID),
                                                   enumSeverity.Errors,
                                                   1))
                CompressorStage.IsValid = False
            End If

            If UnitUtil.IsValidNumber(CompressorStage.ToutCoolingStage) Then
                Dim oParentCompressor As Compressor
                oParentCompressor = CType(marrEquipments.Find(CompressorStage.ExtractCompressorName(CompressorStage.Name)), Compressor)

                ' Bounds are converted into the unit the user entered the outlet temperature in,
                ' so the comparison and the numbers shown in the message share that unit.
                oUnit = UnitUtil.SymbolToUnit(CType(CompressorStage.ToutCoolingStage, AMeasure).CurrentUnitSymbol, Temperature.Unit.BaseUnit)

                dec_Min = New Temperature(-5.0@, Temperature.Unit.Celsius).Value(oUnit)
                ' The upper bound sits 10 °C below the stage's part-load outlet temperature; for
                ' example, with ToutPartLoad at 80 °C the accepted range is -5 °C to 70 °C, each
                ' converted into oUnit.
                dec_Max = New Temperature(CompressorStage.ToutPartLoad.Value(Temperature.Unit.Celsius) - 10, Temperature.Unit.Celsius).Value(oUnit)
                If CompressorStage.ToutCoolingStage.Value(oUnit) < dec_Min Or CompressorStage.ToutCoolingStage.Value(oUnit) > dec_Max Then
                    ErrorStack.Push(New ValidationItem(Name & " (" & NameSuffix & ")",
                                                       ResourcesUtil.GetString(STR_TOUT_COOLING_WATER_AIR_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) &
                                                       FormatNumber(dec_Min, 1) &
                                                       ResourcesUtil.GetString(994) &
                                                       FormatNumber(dec_Max, 1) &
                                                       " " & oUnit.Symbol & ") " & Ending,
                                                       enumSeverity.Errors,
                                                       2))
                    CompressorStage.IsValid = False
                Else
                    ' Once the outlet is within the general range, the lower bound is raised to
                    ' Cooling_Temperature for this stage. Water and air stages are then checked
                    ' separately against this bound; the message repeats the upper bound from the
                    ' range check above.
                    dec_Min = New Temperature(Cooling_Temperature(CompressorStage),
                                              Temperature.Unit.Celsius).Value(oUnit)
                    ' This check applies only to water cooling; a stage of any other cooling type
                    ' moves on to the air check that follows.
                    If CompressorStage.CoolingType = enumCoolingType.Water And
                          CompressorStage.ToutCoolingStage.Value(oUnit) < dec_Min Then
                        ErrorStack.Push(New ValidationItem(Name & " (" & NameSuffix & ")",
                                                           ResourcesUtil.GetString(STR_TOUT_COOLING_WATER_AIR_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) &
                                                           FormatNumber(dec_Min, 1) &
                                                           ResourcesUtil.GetString(994) &
                                                           FormatNumber(dec_Max, 1) &
                                                           " " & oUnit.Symbol & ")" & Ending,
                                                           enumSeverity.Errors,
                                                           2))
                        CompressorStage.IsValid = False
                    Else
                        dec_Min = New Temperature(Cooling_Temperature(CompressorStage),
                                                  Temperature.Unit.Celsius).Value(oUnit)
                        ' The air case applies the same Cooling_Temperature lower bound as the
                        ' water case, with its own branch and message.
                        If CompressorStage.CoolingType = enumCoolingType.Air And
                           CompressorStage.ToutCoolingStage.Value(oUnit) < dec_Min Then
                            ErrorStack.Push(New ValidationItem(Name & " (" & NameSuffix & ")",
                                                               ResourcesUtil.GetString(STR_TOUT_COOLING_WATER_AIR_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) &
                                                               FormatNumber(dec_Min, 1) &
                                                               ResourcesUtil.GetString(994) &
                                                               FormatNumber(dec_Max, 1) &
                                                               " " & oUnit.Symbol & ") " & Ending,
                                                               enumSeverity.Errors,
                                                               2))
                            CompressorStage.IsValid = False
                        End If
                    End If
                End If
            Else
                ' An invalid outlet temperature clears IsValid, which also skips the cross check
                ' below.
                ErrorStack.Push(New ValidationItem(Name & " (" & NameSuffix & ")",
                                                   ResourcesUtil.GetString(STR_TOUT_COOLING_WATER_AIR_INVALID) & Ending,
                                                   enumSeverity.Errors,
                                                   2))
                CompressorStage.IsValid = False
            End If

            ' The cross check runs only when every earlier check passed, so both temperatures are
            ' known to be valid numbers inside their ranges. Tin, held in Celsius, is compared
            ' with Tout converted to Celsius; for example, Tin 30 with Tout 25 °C fails.
            If CompressorStage.IsValid = True Then
                If CompressorStage.TinCoolingStage > CompressorStage.ToutCoolingStage.Value(Temperature.Unit.Celsius) Then
                    ErrorStack.Push(New ValidationItem(Name & " (" & NameSuffix & ")",
                                                       ResourcesUtil.GetString(STR_TIN_COOLING_WATER_AIR_MUST_BE_LOWER_TOUT_COOLING_WATER_AIR) & Ending,
                                                       enumSeverity.Errors,
                                                       1))
                    CompressorStage.IsValid = False
                End If
            End If

            ' This item is pushed whether or not any error was found. Because a stack returns its
            ' newest item first, it is the first item a consumer pops for this stage and marks the
            ' end of that stage's entries.
            ErrorStack.Push(New ValidationItem(Name & " (" & NameSuffix & ")",
                                               BaseEquipmentType.NONE))

            Return ErrorStack
        End Function

        ''' <summary>
        ''' Checks one cooling system's percentage shares, its heat-exchanger temperature difference
        ''' and its initial cooling water/air temperature. It follows the same pattern as the stage
        ''' validation: report to ErrorStack, clear IsValid on any failure, and finish with a NONE
        ''' marker item.
        ''' </summary>
        Private Function ValidateCoolingSystem(ByRef CoolingSystem As CoolingSystem,
                                            NameSuffix As String,
                                            Optional ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)

            ' As in the stage overload, a missing cooling system returns a new empty stack instead
            ' of the ErrorStack that was passed in.
            If CoolingSystem Is Nothing Then Return New Stack(Of ValidationItem)
            If ErrorStack Is Nothing Then ErrorStack = New Stack(Of ValidationItem)

            Dim dec_Min As Decimal = Decimal.MaxValue, dec_Max As Decimal = Decimal.MaxValue
            Dim oUnit As AUnit

            ' Resetting IsValid first means the flag reflects only the checks made in this call.
            CoolingSystem.IsValid = True

            ' BuildingHeating
            If IsValidNumber(CoolingSystem.BuildingHeating) Then
                ' BuildingHeating is treated as a percentage in 0 to 100; its items carry 2 as the
                ' final argument, CombustionAir uses 3, DeltaTHX 4 and the initial temperature 5.
                dec_Min = 0
                dec_Max = 100
                If CoolingSystem.BuildingHeating < dec_Min Or CoolingSystem.BuildingHeating > dec_Max Then
                    ErrorStack.Push(New ValidationItem(CoolingSystem.Name & " (" & NameSuffix & ")",
                                                       ResourcesUtil.GetString(STR_BUILDING_HEATING_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) &
                                                       FormatNumber(dec_Min, 0) &
                                                       ResourcesUtil.GetString(994) &
                                                       FormatNumber(dec_Max, 0) &
                                                       ").",
                                                       enumSeverity.Errors,
                                                        2))
                    CoolingSystem.IsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(CoolingSystem.Name & " (" & NameSuffix & ")",
                                                   ResourcesUtil.GetString(STR_BUILDING_HEATING_INVALID),
                                                   enumSeverity.Errors,
                                                    2))
                CoolingSystem.IsValid = False
            End If

            ' CombustionAir
            If IsValidNumber(CoolingSystem.CombustionAir) Then
                ' CombustionAir is checked on its own here; the combined limit with
                ' BuildingHeating comes right after.
                dec_Min = 0
                dec_Max = 100
                If CoolingSystem.CombustionAir < dec_Min Or CoolingSystem.CombustionAir > dec_Max Then
                    ErrorStack.Push(New ValidationItem(CoolingSystem.Name & " (" & NameSuffix & ")",
                                                       ResourcesUtil.GetString(STR_COMBUSTION_AIR_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) &
                                                       FormatNumber(dec_Min, 0) &
                                                       ResourcesUtil.GetString(994) &
                                                       FormatNumber(dec_Max, 0) &
                                                       ").",
                                                       enumSeverity.Errors,
                                                        3))
                    CoolingSystem.IsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(CoolingSystem.Name & " (" & NameSuffix & ")",
                                                   ResourcesUtil.GetString(STR_COMBUSTION_AIR_INVALID),
                                                   enumSeverity.Errors,
                                                    3))
                CoolingSystem.IsValid = False
            End If

            ' The sum check needs both shares to be valid numbers, but it runs even when one of
            ' them failed its own range check. Two shares can each be valid yet fail together: 60
            ' + 50 = 110 exceeds 100 and pushes this error.
            If IsValidNumber(CoolingSystem.CombustionAir) And IsValidNumber(CoolingSystem.BuildingHeating) Then
                If CoolingSystem.CombustionAir + CoolingSystem.BuildingHeating > 100 Then
                    ErrorStack.Push(New ValidationItem(CoolingSystem.Name & " (" & NameSuffix & ")",
                                                     ResourcesUtil.GetString(STR_THE_SUM_BUILDING_HEATING_AND_COMBUSTION_AIR_MUST_BE_LOWER_THAN_100),
                                                     enumSeverity.Errors,
                                                      2))
                    CoolingSystem.IsValid = False
                End If
            End If


            ' DeltaTHX
            If CoolingSystem.IsDirectHeatRecovery = False Then
                If UnitUtil.IsValidNumber(CoolingSystem.DeltaTHX) Then
                    ' DeltaTHX is a temperature difference, so it is resolved against
                    ' DeltaTemperature units rather than Temperature units; the 0 to 5,000 bounds
                    ' are stated in Celsius differences and then converted into the user's unit.
                    oUnit = UnitUtil.SymbolToUnit(CoolingSystem.DeltaTHX.CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit)

                    dec_Min = New DeltaTemperature(0, DeltaTemperature.Unit.Celsius).Value(oUnit)
                    dec_Max = New DeltaTemperature(5000.0@, DeltaTemperature.Unit.Celsius).Value(oUnit)
                    If CoolingSystem.DeltaTHX.Value(oUnit) < dec_Min Or CoolingSystem.DeltaTHX.Value(oUnit) > dec_Max Then
                        ErrorStack.Push(New ValidationItem(CoolingSystem.Name & " (" & NameSuffix & ")",
                                                           ResourcesUtil.GetString(STR_DELTA_TMIN_HX_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) &
                                                           FormatNumber(dec_Min, 0) &
                                                           ResourcesUtil.GetString(994) &
                                                           FormatNumber(dec_Max, 0) &
                                                           " " & oUnit.Symbol & ").",
                                                           enumSeverity.Errors,
                                                           4))
                        CoolingSystem.IsValid = False
                    End If
                Else
                    ErrorStack.Push(New ValidationItem(CoolingSystem.Name & " (" & NameSuffix & ")",
                                                       ResourcesUtil.GetString(STR_DELTA_TMIN_HX_INVALID),
                                                       enumSeverity.Errors,
                                                       4))
                    CoolingSystem.IsValid = False
                End If
            End If
            ' InintialCoolingWaterTemp
            If UnitUtil.IsValidNumber(CoolingSystem.CoolingWaterAirTemp) Then
                oUnit = UnitUtil.SymbolToUnit(CoolingSystem.CoolingWaterAirTemp.CurrentUnitSymbol,
                                              Units.Temperature.Unit.BaseUnit
                                              )
                ' The first pass only rejects physically implausible values, from -273.15 °C to
                ' 5,000 °C in the user's unit; the tighter limit comes in the Else branch.
                dec_Min = New Temperature(-273.15@, Temperature.Unit.Celsius).Value(oUnit)
                dec_Max = New Temperature(5000.0@, Temperature.Unit.Celsius).Value(oUnit)
                If CoolingSystem.CoolingWaterAirTemp.Value(oUnit) < dec_Min Or CoolingSystem.CoolingWaterAirTemp.Value(oUnit) > dec_Max Then
                    ErrorStack.Push(New ValidationItem(CoolingSystem.Name & " (" & NameSuffix & ")",
                                                       ResourcesUtil.GetString(STR_INIT_COOLING_WATER_AIR_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) &
                                                       FormatNumber(dec_Min, 0) &
                                                       ResourcesUtil.GetString(994) &
                                                       FormatNumber(dec_Max, 0) &
                                                       " " & oUnit.Symbol & ").",
                                                       enumSeverity.Errors,
                                                       5))
                    CoolingSystem.IsValid = False
                Else
                    ' Only the upper bound is tightened, to InitialCoolingTemperatureMin for this
                    ' system; the message reuses the -273.15 °C lower bound from the first pass,
                    ' now shown with one decimal.
                    dec_Max = New Temperature(InitialCoolingTemperatureMin(CoolingSystem),
                                              Temperature.Unit.Celsius).Value(oUnit)
                    If CoolingSystem.CoolingWaterAirTemp.Value(oUnit) > dec_Max Then
                        ErrorStack.Push(New ValidationItem(CoolingSystem.Name & " (" & NameSuffix & ")",
                                                           ResourcesUtil.GetString(STR_INIT_COOLING_WATER_AIR_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) &
                                                           FormatNumber(dec_Min, 1) &
                                                           ResourcesUtil.GetString(994) &
                                                           FormatNumber(dec_Max, 1) &
                                                           " " & oUnit.Symbol & ").",
                                                           enumSeverity.Errors,
                                                           5))
                        CoolingSystem.IsValid = False
                    End If
                End If
            Else
                ' A missing or invalid initial temperature is reported whatever
                ' IsDirectHeatRecovery is, unlike DeltaTHX.
                ErrorStack.Push(New ValidationItem(CoolingSystem.Name & " (" & NameSuffix & ")",
                                                   ResourcesUtil.GetString(STR_INIT_COOLING_WATER_AIR_INVALID),
                                                   enumSeverity.Errors,
                                                   5))
                CoolingSystem.IsValid = False
            End If

            ' As in the stage validation, this marker item is pushed on every call, so it is the
            ' newest item for this cooling system on the returned stack.
            ErrorStack.Push(New ValidationItem(CoolingSystem.Name & " (" & NameSuffix & ")",
                                               BaseEquipmentType.NONE))

            Return ErrorStack
        End Function
#End Region
    End Class
End Namespace
