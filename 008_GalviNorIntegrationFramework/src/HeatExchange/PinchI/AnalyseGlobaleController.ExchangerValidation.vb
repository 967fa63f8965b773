' Checks one heat exchanger and its hot and cold process streams, pushing a ValidationItem onto a
' stack for each problem and setting IsValid flags on the exchanger and streams. It also copies
' utility temperature limits from the pinch object into fields. ValidateExchanger runs in a fixed
' order: find the exchanger, look up its streams in mobjAllStreams, reset all flags to valid,
' check duty, check hot-stream fields, check cold-stream fields, compare the two streams, then
' copy the stream flags onto matching entries in mobjSelectedStreams. The hot/cold comparison
' depends on every earlier failure having already cleared both stream flags.
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports System.Xml.Serialization
Imports System.Reflection
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Integration.Framework.HeatExchange.Refrigerants
Imports GAMS

Namespace HeatExchange.PinchI
    Partial Public Class AnalyseGlobaleController
        Inherits AUIController
        Implements IComparer(Of ProcessStream)


#Region "Module Event"
        ''' <summary>
        ''' Copy PINCH Minimum utility values into local MinimumUtility module variable  
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub CopyMinimumUtility()
            ' The hot-utility temperature limit is copied only when IsTreshold returns False for
            ' the minimum hot utility. Otherwise the field keeps its previous value.
            If Not IsTreshold(DllCanPinch.MinimumHotUtility) Then
                ' Reads the limit from the mobjDllCanPinch field, although the guard above tests
                ' DllCanPinch.
                mdecMinTemperatureForHotUtilityUsage = mobjDllCanPinch.MinTemperatureForHotUtilityUsage
            End If

            ' Same rule for the cold side: the maximum cold-utility temperature is copied only
            ' when IsTreshold returns False for the minimum cold utility.
            If Not IsTreshold(DllCanPinch.MinimumColdUtility) Then
                mdecMaxTemperatureForColdUtilityUsage = mobjDllCanPinch.MaxTemperatureForColdUtilityUsage
            End If
        End Sub

#End Region

#Region "Validation"

        ''' <summary>
        ''' Pass an existing ErrorStack to collect results from several exchangers in one stack;
        ''' otherwise a new one is created. Every check pushes its own item, so one call can add
        ''' several errors.
        ''' </summary>
        Public Function ValidateExchanger(ByVal ExchangerName As String, Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)
            ' Because of this default, the method never returns Nothing, even when the exchanger
            ' is missing.
            If ErrorStack Is Nothing Then ErrorStack = New Stack(Of ValidationItem)

            Dim objHx As HeatExchanger.HeatExchanger = Nothing
            Dim objHotStrm As ProcessStream = Nothing
            Dim objColdStrm As ProcessStream = Nothing

            Dim objMin As AMeasure = Nothing
            Dim objMax As AMeasure = Nothing

            ' When no exchanger has this name, the stack is returned unchanged. The closing item
            ' pushed at the end of the method is not added in that case.
            objHx = mobjHeatExchangers.Find(ExchangerName)
            If objHx Is Nothing Then Return ErrorStack

            ' Streams are looked up by exchanger name and stream name together, so streams with
            ' the same name on different exchangers do not collide.
            objHotStrm = mobjAllStreams.Find(objHx.Name, objHx.HotStreamName)
            objColdStrm = mobjAllStreams.Find(objHx.Name, objHx.ColdStreamName)

            ' All flags are set back to True before any checks run, so a result from an earlier
            ' validation never carries over. After this, only a failed check can make a flag
            ' False.
            If objHotStrm IsNot Nothing Then objHotStrm.IsValid = True
            If objColdStrm IsNot Nothing Then objColdStrm.IsValid = True
            objHx.IsValid = True

            ' A duty that is not a valid number goes to the Else branch and gets the "invalid"
            ' message instead of the range message.
            If UnitUtil.IsValidNumber(CType(objHx.Duty, AMeasure)) Then
                ' The accepted duty range is -10,000,000 kW to +10,000,000 kW inclusive. A
                ' negative duty passes as long as it is inside this range.
                objMin = New HeatLoad(-10000000D, HeatLoad.Unit.KiloWatt)
                objMax = New HeatLoad(10000000D, HeatLoad.Unit.KiloWatt)

                ' The comparison is done on AMeasure values, so a duty entered in another unit is
                ' checked against the same physical limits.
                If CType(objHx.Duty, AMeasure) < objMin Or CType(objHx.Duty, AMeasure) > objMax Then
                    ' The limits in the message are shown in the duty's own unit, found from its
                    ' current symbol, with BaseUnit as the fallback. For a duty entered in kW, the
                    ' message reads prefix, "-10,000,000", "kW", resource text 994, "10,000,000",
                    ' "kW", then ").". FormatNumber is called with zero decimal places.
                    Dim objU As HeatLoad.Unit = UnitUtil.SymbolToUnit(CType(objHx.Duty, AMeasure).CurrentUnitSymbol, HeatLoad.Unit.BaseUnit)
                    ErrorStack.Push(New ValidationItem(ExchangerName, ResourcesUtil.GetString(STR_DUTY_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) & FormatNumber(objMin.Value(objU), 0) & objU.Symbol & ResourcesUtil.GetString(994) & FormatNumber(objMax.Value(objU), 0) & objU.Symbol & ").", enumSeverity.Errors, 1, BaseEquipmentType.ANALYSEGLOBALE))

                    ' A duty failure invalidates the exchanger and both streams. Each later check
                    ' follows this same rule, so one bad field marks the whole pair invalid.
                    objHx.IsValid = False
                    If objHotStrm IsNot Nothing Then objHotStrm.IsValid = False
                    If objColdStrm IsNot Nothing Then objColdStrm.IsValid = False

                End If
            Else
                ' A duty that is not a number is reported with the same fourth argument (1) as a
                ' duty out of range.
                ErrorStack.Push(New ValidationItem(ExchangerName, ResourcesUtil.GetString(STR_DUTY_IS_INVALID), enumSeverity.Errors, 1, BaseEquipmentType.ANALYSEGLOBALE))
                objHx.IsValid = False
                If objHotStrm IsNot Nothing Then objHotStrm.IsValid = False
                If objColdStrm IsNot Nothing Then objColdStrm.IsValid = False

            End If

            ' A stream that exists but has an empty name is treated like a missing stream and goes
            ' to the "not defined" branch.
            If Not objHotStrm Is Nothing AndAlso Not IsNullOrEmptyString(objHotStrm.Name) Then
                ' Utility fluid streams skip the initial/final temperature checks and their
                ' ordering check. The FluidType check below still applies to them.
                If Not objHotStrm.IsUtilityFluidType Then
                    '<-- Valid InitialTemperature
                    If UnitUtil.IsValidNumber(CType(objHotStrm.InitialTemperature, AMeasure)) Then
                        ' Hot stream temperatures must lie between -500 °C and 5000 °C.
                        ' Out-of-range limits are shown in the stream's unit, with Celsius as the
                        ' fallback.
                        objMin = New Temperature(-500D, Temperature.Unit.Celsius)
                        objMax = New Temperature(5000D, Temperature.Unit.Celsius)

                        ' Errors for the hot initial temperature use 3 as the fourth argument. The
                        ' later ordering check and the cold-final-versus-hot-initial check reuse
                        ' that same 3.
                        If CType(objHotStrm.InitialTemperature, AMeasure) < objMin Or CType(objHotStrm.InitialTemperature, AMeasure) > objMax Then
                            Dim objU As Temperature.Unit = UnitUtil.SymbolToUnit(CType(objHotStrm.InitialTemperature, AMeasure).CurrentUnitSymbol, Temperature.Unit.Celsius)
                            ErrorStack.Push(New ValidationItem(ExchangerName, ResourcesUtil.GetString(STR_HOT_INITIAL_TEMP_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) & FormatNumber(objMin.Value(objU), 0) & objU.Symbol & ResourcesUtil.GetString(994) & FormatNumber(objMax.Value(objU), 0) & objU.Symbol & ").", enumSeverity.Errors, 3, BaseEquipmentType.ANALYSEGLOBALE))

                            objHx.IsValid = False
                            objHotStrm.IsValid = False
                            If Not objColdStrm Is Nothing Then objColdStrm.IsValid = False
                        End If
                    Else
                        ErrorStack.Push(New ValidationItem(ExchangerName, ResourcesUtil.GetString(STR_HOT_INITIAL_TEMP_IS_INVALID), enumSeverity.Errors, 3, BaseEquipmentType.ANALYSEGLOBALE))

                        objHx.IsValid = False
                        objHotStrm.IsValid = False
                        If Not objColdStrm Is Nothing Then objColdStrm.IsValid = False
                    End If

                    '<-- Valid FinalTemperature
                    If IsValidNumber(objHotStrm.FinalTemperature.Value(Temperature.Unit.Celsius)) Then
                        ' This range test comes after a validity check that first converts the
                        ' final temperature to Celsius. For the initial temperature, the validity
                        ' check is done on the measure itself.
                        objMin = New Temperature(-500D, Temperature.Unit.Celsius)
                        objMax = New Temperature(5000D, Temperature.Unit.Celsius)

                        ' Hot final temperature errors use 4 as the fourth argument.
                        If CType(objHotStrm.FinalTemperature, AMeasure) < objMin Or CType(objHotStrm.FinalTemperature, AMeasure) > objMax Then
                            Dim objU As Temperature.Unit = UnitUtil.SymbolToUnit(CType(objHotStrm.FinalTemperature, AMeasure).CurrentUnitSymbol, Temperature.Unit.Celsius)
                            ErrorStack.Push(New ValidationItem(ExchangerName, ResourcesUtil.GetString(STR_HOT_FINAL_TEMP_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) & FormatNumber(objMin.Value(objU), 0) & objU.Symbol & ResourcesUtil.GetString(994) & FormatNumber(objMax.Value(objU), 0) & objU.Symbol & ").", enumSeverity.Errors, 4, BaseEquipmentType.ANALYSEGLOBALE))

                            objHx.IsValid = False
                            objHotStrm.IsValid = False
                            If Not objColdStrm Is Nothing Then objColdStrm.IsValid = False
                        End If
                    Else
                        ErrorStack.Push(New ValidationItem(ExchangerName, ResourcesUtil.GetString(STR_HOT_FINAL_TEMP_IS_INVALID), enumSeverity.Errors, 4, BaseEquipmentType.ANALYSEGLOBALE))

                        objHx.IsValid = False
                        objHotStrm.IsValid = False
                        If Not objColdStrm Is Nothing Then objColdStrm.IsValid = False
                    End If

                    '<-- Valid InitialTemperature > FinalTemperature
                    If objHx.IsValid AndAlso objHotStrm.InitialTemperature <= objHotStrm.FinalTemperature Then
                        ' The ordering check runs only when objHx.IsValid is still True. A failure
                        ' in duty or in either hot temperature skips it, so it never compares
                        ' values that were already rejected. The hot stream must cool, and equal
                        ' values fail: 150 °C to 150 °C is rejected.
                        ErrorStack.Push(New ValidationItem(ExchangerName, ResourcesUtil.GetString(STR_HOT_INIT_TEMP_MUST_BE_HIGHER_THEN_HOT_FINAL_TEMP), enumSeverity.Errors, 3, BaseEquipmentType.ANALYSEGLOBALE))

                        objHx.IsValid = False
                        objHotStrm.IsValid = False
                        If Not objColdStrm Is Nothing Then objColdStrm.IsValid = False
                    End If

                End If

                '<-- Valid TemperatureContribution
                If Not mboolGlobalDeltaT Then
                    ' Per-stream temperature contributions are checked only when mboolGlobalDeltaT
                    ' is False, and only for non-utility streams. A contribution within -500 to
                    ' 5000 degrees of difference passes, and zero or negative values are accepted.
                    If Not objHotStrm.IsUtilityFluidType Then
                        If UnitUtil.IsValidNumber(CType(objHotStrm.TemperatureContribution, AMeasure)) Then
                            objMin = New DeltaTemperature(-500D, DeltaTemperature.Unit.Celsius)
                            objMax = New DeltaTemperature(5000D, DeltaTemperature.Unit.Celsius)

                            ' The range test uses DeltaTemperature, so limits are compared as
                            ' temperature differences, not absolute temperatures. In the message,
                            ' BaseUnit is the fallback unit.
                            If CType(objHotStrm.TemperatureContribution, AMeasure) < objMin Or CType(objHotStrm.TemperatureContribution, AMeasure) > objMax Then
                                Dim objU As DeltaTemperature.Unit = UnitUtil.SymbolToUnit(CType(objHotStrm.TemperatureContribution, AMeasure).CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit)
                                ErrorStack.Push(New ValidationItem(ExchangerName, ResourcesUtil.GetString(STR_TMIN_2_HOT_STREAM_OUTSIDE_EXPECTED_RANGE_OF_OPERATON) & FormatNumber(objMin.Value(objU), 0) & objU.Symbol & ResourcesUtil.GetString(994) & FormatNumber(objMax.Value(objU), 0) & objU.Symbol & ").", enumSeverity.Errors, 5, BaseEquipmentType.ANALYSEGLOBALE))

                                objHx.IsValid = False
                                objHotStrm.IsValid = False
                                If Not objColdStrm Is Nothing Then objColdStrm.IsValid = False
                            End If
                        Else
                            ErrorStack.Push(New ValidationItem(ExchangerName, ResourcesUtil.GetString(STR_TMIN_2_HOT_STREAM_IS_INVALID), enumSeverity.Errors, 5, BaseEquipmentType.ANALYSEGLOBALE))

                            objHx.IsValid = False
                            objHotStrm.IsValid = False
                            If Not objColdStrm Is Nothing Then objColdStrm.IsValid = False
                        End If
                    End If
                End If

                '<-- Valid FluidType
                If objHotStrm.FluidType = StreamType.enumStreamType.Other Then
                    ' A FluidType of Other counts as undefined and is rejected for every hot
                    ' stream, utility or not.
                    ErrorStack.Push(New ValidationItem(ExchangerName, ResourcesUtil.GetString(STR_FLUID_TYPE_HOT_STREAM_NOT_DEFINE), enumSeverity.Errors, 6, BaseEquipmentType.ANALYSEGLOBALE))

                    objHx.IsValid = False
                    objHotStrm.IsValid = False
                    If Not objColdStrm Is Nothing Then objColdStrm.IsValid = False
                End If

            Else
                ' A missing or unnamed hot stream is reported with -1 as the fourth argument. Only
                ' the exchanger and the cold stream can be flagged here, because there is no
                ' usable hot stream object.
                ErrorStack.Push(New ValidationItem(ExchangerName, ResourcesUtil.GetString(STR_HOT_STREAM_NOT_DEFINE), enumSeverity.Errors, -1, BaseEquipmentType.ANALYSEGLOBALE))

                objHx.IsValid = False
                If Not objColdStrm Is Nothing Then objColdStrm.IsValid = False
            End If

            '--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            If Not objColdStrm Is Nothing AndAlso Not IsNullOrEmptyString(objColdStrm.Name) Then
                ' The cold stream goes through the same checks as the hot stream. Its
                ' fourth-argument values are 8 to 11 instead of 1 to 6.
                If Not objColdStrm.IsUtilityFluidType Then
                    '<-- Valid InitialTemperature
                    If UnitUtil.IsValidNumber(CType(objColdStrm.InitialTemperature, AMeasure)) Then
                        objMin = New Temperature(-500D, Temperature.Unit.Celsius)
                        objMax = New Temperature(5000D, Temperature.Unit.Celsius)

                        ' Same -500 °C to 5000 °C range as the hot side. Here the message falls
                        ' back to Temperature BaseUnit, not Celsius.
                        If CType(objColdStrm.InitialTemperature, AMeasure) < objMin Or CType(objColdStrm.InitialTemperature, AMeasure) > objMax Then
                            ' The unit comes from the cold stream's own current symbol, so the
                            ' limits in the message match the units the user entered.
                            Dim objU As Temperature.Unit = UnitUtil.SymbolToUnit(CType(objColdStrm.InitialTemperature, AMeasure).CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                            ErrorStack.Push(New ValidationItem(ExchangerName, ResourcesUtil.GetString(STR_COLD_INITIAL_TEMP_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) & FormatNumber(objMin.Value(objU), 0) & objU.Symbol & ResourcesUtil.GetString(994) & FormatNumber(objMax.Value(objU), 0) & objU.Symbol & ").", enumSeverity.Errors, 8, BaseEquipmentType.ANALYSEGLOBALE))

                            objHx.IsValid = False
                            objColdStrm.IsValid = False
                            If Not objHotStrm Is Nothing Then objHotStrm.IsValid = False
                        End If
                    Else
                        ErrorStack.Push(New ValidationItem(ExchangerName, ResourcesUtil.GetString(STR_COLD_INITIAL_TEMP_IS_INVALID), enumSeverity.Errors, 8, BaseEquipmentType.ANALYSEGLOBALE))

                        objHx.IsValid = False
                        objColdStrm.IsValid = False
                        If Not objHotStrm Is Nothing Then objHotStrm.IsValid = False
                    End If

                    '<-- Valid FinalTemperature
                    If UnitUtil.IsValidNumber(CType(objColdStrm.FinalTemperature, AMeasure)) Then
                        ' The cold final temperature uses the same limits, and its errors use 9 as
                        ' the fourth argument.
                        objMin = New Temperature(-500D, Temperature.Unit.Celsius)
                        objMax = New Temperature(5000D, Temperature.Unit.Celsius)

                        If CType(objColdStrm.FinalTemperature, AMeasure) < objMin Or CType(objColdStrm.FinalTemperature, AMeasure) > objMax Then
                            Dim objU As Temperature.Unit = UnitUtil.SymbolToUnit(CType(objColdStrm.FinalTemperature, AMeasure).CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                            ErrorStack.Push(New ValidationItem(ExchangerName, ResourcesUtil.GetString(STR_COLD_FINAL_TEMP_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) & FormatNumber(objMin.Value(objU), 0) & objU.Symbol & ResourcesUtil.GetString(994) & FormatNumber(objMax.Value(objU), 0) & objU.Symbol & ").", enumSeverity.Errors, 9, BaseEquipmentType.ANALYSEGLOBALE))

                            objHx.IsValid = False
                            objColdStrm.IsValid = False

                            If Not objHotStrm Is Nothing Then objHotStrm.IsValid = False
                        End If
                    Else
                        ErrorStack.Push(New ValidationItem(ExchangerName, ResourcesUtil.GetString(STR_COLD_FINAL_TEMP_IS_INVALID), enumSeverity.Errors, 9, BaseEquipmentType.ANALYSEGLOBALE))

                        objHx.IsValid = False
                        objColdStrm.IsValid = False
                        If Not objHotStrm Is Nothing Then objHotStrm.IsValid = False
                    End If

                    '<-- Valid FinalTemperature > InitialTemperature
                    If objHx.IsValid AndAlso objColdStrm.InitialTemperature >= objColdStrm.FinalTemperature Then
                        ' The cold stream must heat up: its initial temperature must be strictly
                        ' below its final one. For example, 40 °C to 40 °C fails. Like the hot
                        ' check, it is skipped once any earlier failure has cleared objHx.IsValid.
                        ErrorStack.Push(New ValidationItem(ExchangerName, ResourcesUtil.GetString(STR_INIT_TEMP_MUST_BE_HIGHER_THEN_FINAL_TEMP_COLD_STREAM), enumSeverity.Errors, 8, BaseEquipmentType.ANALYSEGLOBALE))

                        objHx.IsValid = False
                        objColdStrm.IsValid = False
                        If Not objHotStrm Is Nothing Then objHotStrm.IsValid = False
                    End If

                End If

                '<-- Valid TemperatureContribution
                If Not mboolGlobalDeltaT Then
                    ' Runs under the same conditions as the hot-side check: no global delta T and
                    ' not a utility stream.
                    If Not objColdStrm.IsUtilityFluidType Then
                        If UnitUtil.IsValidNumber(CType(objColdStrm.TemperatureContribution, AMeasure)) Then
                            objMin = New DeltaTemperature(-500D, DeltaTemperature.Unit.Celsius)
                            objMax = New DeltaTemperature(5000D, DeltaTemperature.Unit.Celsius)

                            If CType(objColdStrm.TemperatureContribution, AMeasure) < objMin Or CType(objColdStrm.TemperatureContribution, AMeasure) > objMax Then
                                Dim objU As DeltaTemperature.Unit = UnitUtil.SymbolToUnit(CType(objColdStrm.TemperatureContribution, AMeasure).CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit)
                                ErrorStack.Push(New ValidationItem(ExchangerName, ResourcesUtil.GetString(STR_TMIN_2_COLD_STREAM_OUTSIDE_EXPECTED_RANGE_OF_OPERATON) & FormatNumber(objMin.Value(objU), 0) & objU.Symbol & ResourcesUtil.GetString(994) & FormatNumber(objMax.Value(objU), 0) & objU.Symbol & ").", enumSeverity.Errors, 10, BaseEquipmentType.ANALYSEGLOBALE))

                                objHx.IsValid = False
                                objColdStrm.IsValid = False
                                If Not objHotStrm Is Nothing Then objHotStrm.IsValid = False
                            End If
                        Else
                            ErrorStack.Push(New ValidationItem(ExchangerName, ResourcesUtil.GetString(STR_TMIN_2_COLD_STREAM_IS_INVALID), enumSeverity.Errors, 10, BaseEquipmentType.ANALYSEGLOBALE))

                            objHx.IsValid = False
                            objColdStrm.IsValid = False
                            If Not objHotStrm Is Nothing Then objHotStrm.IsValid = False
                        End If
                    End If
                End If

                '<-- Valid FluidType
                If objColdStrm.FluidType = StreamType.enumStreamType.Other Then
                    ' An undefined cold fluid type uses 11 as the fourth argument, and it applies
                    ' to utility cold streams too.
                    ErrorStack.Push(New ValidationItem(ExchangerName, ResourcesUtil.GetString(STR_FLUID_TYPE_COLD_STREAM_NOT_DEFINE), enumSeverity.Errors, 11, BaseEquipmentType.ANALYSEGLOBALE))

                    objHx.IsValid = False
                    objColdStrm.IsValid = False
                    If Not objHotStrm Is Nothing Then objHotStrm.IsValid = False
                End If

            Else
                ' A missing or unnamed cold stream uses -1, the same value as a missing hot
                ' stream.
                ErrorStack.Push(New ValidationItem(ExchangerName, ResourcesUtil.GetString(STR_COLD_STREAM_NOT_DEFINE), enumSeverity.Errors, -1, BaseEquipmentType.ANALYSEGLOBALE))

                objHx.IsValid = False
                If Not objHotStrm Is Nothing Then objHotStrm.IsValid = False
            End If
            '--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------

            If Not objHotStrm Is Nothing And Not objColdStrm Is Nothing Then
                ' Every failure above clears both stream flags. So this comparison runs only if no
                ' error has been pushed for either stream or for the duty.
                If objHotStrm.IsValid And objColdStrm.IsValid Then
                    ' Utility streams have no checked temperatures, so the comparison is limited
                    ' to pairs where both are process streams.
                    If (Not objColdStrm.IsUtilityFluidType And Not objHotStrm.IsUtilityFluidType) Then
                        ' The cold inlet may not be hotter than the hot outlet, but equal values
                        ' pass. Example: hot 150→80 °C with cold 90 °C inlet fails, because 90 >
                        ' 80. With a cold inlet of 80 °C it passes.
                        If objColdStrm.InitialTemperature > objHotStrm.FinalTemperature Then
                            ErrorStack.Push(New ValidationItem(ExchangerName, ResourcesUtil.GetString(STR_INIT_TEMP_COLD_STREAM_MUST_BE_LOWER_OR_EQUAL_THEN_FINAL_TEMP_HOT_STREAM), enumSeverity.Errors, 8, BaseEquipmentType.ANALYSEGLOBALE))

                            objHx.IsValid = False
                            objColdStrm.IsValid = False
                            If Not objHotStrm Is Nothing Then objHotStrm.IsValid = False
                        End If

                        ' The cold outlet may not be hotter than the hot inlet. This check is
                        ' independent of the one above, so both errors can be pushed for the same
                        ' exchanger.
                        If objColdStrm.FinalTemperature > objHotStrm.InitialTemperature Then
                            ErrorStack.Push(New ValidationItem(ExchangerName, ResourcesUtil.GetString(STR_INIT_TEMP_HOT_STREAM_MUST_BE_HIGHER_OR_EQUAL_THEN_FINAL_TEMP_COLD_STREAM), enumSeverity.Errors, 3, BaseEquipmentType.ANALYSEGLOBALE))

                            objHx.IsValid = False
                            objColdStrm.IsValid = False
                            If Not objHotStrm Is Nothing Then objHotStrm.IsValid = False
                        End If
                    End If
                End If
            End If

            ' Stream flags are copied onto the selected-stream collection so that it shows the
            ' same validity as mobjAllStreams.
            If Not objHx Is Nothing Then
                ' These lookups use the ExchangerName argument, while the earlier lookups used
                ' objHx.Name. A selected stream is updated only if it is found under that key.
                Dim objHotSelectStrm As ProcessStream = mobjSelectedStreams.Find(ExchangerName, objHx.HotStreamName)
                Dim objColdSelectStrm As ProcessStream = mobjSelectedStreams.Find(ExchangerName, objHx.ColdStreamName)

                ' If either the selected entry or the source stream is missing, the selected entry
                ' keeps its current flag.
                If Not objHotSelectStrm Is Nothing And Not objHotStrm Is Nothing Then
                    objHotSelectStrm.IsValid = objHotStrm.IsValid
                End If

                If Not objColdSelectStrm Is Nothing And Not objColdStrm Is Nothing Then
                    objColdSelectStrm.IsValid = objColdStrm.IsValid
                End If
            End If

            ' This item, with no message, is pushed last, so in this LIFO stack it is the first
            ' one a caller pops for this exchanger. It is added whether or not any errors were
            ' found.
            ErrorStack.Push(New ValidationItem(ExchangerName, BaseEquipmentType.ANALYSEGLOBALE))

            ' The exchanger's overall result is in objHx.IsValid. The returned stack holds the
            ' errors in reverse order of detection.
            Return ErrorStack

        End Function

#End Region
    End Class
End Namespace
