' Holds the validation rules for the utility-exchanger and exchanger editors. Each rule is a
' PropertyValidationRule obtained through its shared GetValidator instance. Its ValidateError,
' ValidateMessage and ValidateWarning receive the editor calculator as an Object and return
' localized text from ResourcesUtil, or an empty string when there is nothing to report. The inlet
' and outlet temperature rules find the process stream's group in the network, branch on whether
' that group is hot, and run a fixed sequence of comparisons in Celsius; the first failure ends
' the check. The DT rule checks the two existing temperature differences for sign and against the
' minimum from the network's DTMinMatrix, while the duty and area rules require a value unless it
' is flagged unknown.
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.BaseFramework.WpfBinding
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model.ValidationRules
Imports GalviNor.Integration.LanguageResources

Namespace HeatExchange.PinchII.Model.ValidationRules

    ''' <summary>
    ''' Validates the process-side inlet temperature of a utility exchanger. Messages are integer
    ''' resource ids resolved by ResourcesUtil.GetString. Most failures have a plain id and a
    ''' _CALCULATED id, and which one is returned depends on whether the Tin unknown flag is on in
    ''' the calculator.
    ''' </summary>
    Public Class UtilityExchangerTinRule
        Inherits PropertyValidationRule

#Region " Error Messagae "

        'Inet and Touts
        Const STR_INLET_HOTSIDE_HIGHER_THAN_OUTLET As Integer = 14057
        Const STR_INLET_COLDSIDE_HIGHER_THAN_INITIAL_TEMPERATURE As Integer = 14051
        Const STR_INLET_COLDSIDE_HIGHER_THAN_INITIAL_TEMPERATURE_CALCULATED As Integer = 14052
        Const STR_INLET_COLDSIDE_HIGHER_THAN_LIMIT As Integer = 14053
        Const STR_INLET_COLDSIDE_HIGHER_THAN_LIMIT_CALCULATED As Integer = 14054
        Const STR_INLET_COLDSIDE_LOWER_THAN_OUTLET As Integer = 14055
        Const STR_INLET_COLDSIDE_LOWER_THAN_OUTLET_CALCULATED As Integer = 14056
        Const STR_INLET_HOTSIDE_HIGHER_THAN_OUTLET_CALCULATED As Integer = 14058
        Const STR_INLET_HOTSIDE_LOWER_THAN_INITIAL_TEMPERATURE As Integer = 14059
        Const STR_INLET_HOTSIDE_LOWER_THAN_INITIAL_TEMPERATURE_CALCULATED As Integer = 14060
        Const STR_INLET_HOTSIDE_LOWER_THAN_LIMIT As Integer = 14061
        Const STR_INLET_HOTSIDE_LOWER_THAN_LIMIT_CALCULATED As Integer = 14062

#End Region

        ''' <summary>
        ''' Returned only at the end, after every comparison has passed; each comparison is skipped
        ''' when ProcessTin is not a valid number, so a missing inlet falls through to this message.
        ''' </summary>
        Const STR_SPECIFY_INLET_TEMPERATURE As Integer = 14152

        ''' <summary>
        ''' The one shared instance, created on the first GetValidator call; the private constructor
        ''' leaves GetValidator as the only way to obtain it.
        ''' </summary>
        Private Shared _Instance As UtilityExchangerTinRule = Nothing

        Private Sub New()

            MyBase.New()

        End Sub

        ''' <summary>
        ''' Repeated calls return the same object; this class adds no instance fields, so one
        ''' instance can serve every binding that uses it.
        ''' </summary>
        Public Shared Function GetValidator() As UtilityExchangerTinRule
            If _Instance Is Nothing Then _Instance = New UtilityExchangerTinRule()
            Return _Instance
        End Function

        ''' <summary>
        ''' Runs the checks for the stream's side in order and returns the first failing message.
        ''' When the calculator, its network or the stream group is missing, it returns an empty
        ''' string, so no error is shown.
        ''' </summary>
        Public Overrides Function ValidateError(ByRef Value As Object) As String

            ' A value that is not a UtilityExchangerEditorCalculator is not validated at all.
            Dim calculator = TryCast(Value, UtilityExchangerEditorCalculator)
            If calculator Is Nothing Then Return ""
            If calculator.Network Is Nothing Then Return ""

            Dim processStreamGroup As StreamGroup = Nothing
            ' TryGetValue leaves processStreamGroup as Nothing when the group id is not in
            ' NetworkItems, and the next line then ends validation with no error.
            calculator.Network.NetworkItems.TryGetValue(calculator.ProcessStream.StreamGroupId, processStreamGroup)
            If processStreamGroup Is Nothing Then Return ""

            'Basic checks:
            If DirectCast(processStreamGroup, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then
                ' Hot branch, reached when the group cast to PinchStream reports Hot (DirectCast
                ' throws if the group is not a PinchStream). Three things fail here: Tin above the
                ' group's initial temperature, Tin below Tout, and Tin above the network's inlet
                ' bound.
                If processStreamGroup IsNot Nothing Then
                    If UnitUtil.AreValidNumbers(processStreamGroup.InitialTemperature, calculator.ProcessTin) Then
                        ' Both sides are rounded to five decimals in Celsius before comparing, so
                        ' 120.000004 and 120.0 both become 120.00000 and pass; the comparison is
                        ' strict, so equal values also pass.
                        If Math.Round(calculator.ProcessTin.Value(Temperature.Unit.Celsius), 5) >
                           Math.Round(processStreamGroup.InitialTemperature.Value(Temperature.Unit.Celsius), 5) Then
                            ' The _CALCULATED message is chosen when Tin is an unknown in the
                            ' calculator's flags, and the plain one when Tin was entered.
                            If calculator.Unknowns.IsOn(UtilityExchangerEditorUnknowns.UnknownFlags.Tin) Then
                                Return ResourcesUtil.GetString(STR_INLET_HOTSIDE_LOWER_THAN_INITIAL_TEMPERATURE_CALCULATED)
                            Else
                                Return ResourcesUtil.GetString(STR_INLET_HOTSIDE_LOWER_THAN_INITIAL_TEMPERATURE)
                            End If
                        End If
                    End If
                End If
                ' On the hot side the inlet must not be colder than the outlet; for example, Tin
                ' 150 °C with Tout 160 °C fails here.
                If UnitUtil.AreValidNumbers(calculator.ProcessTin, calculator.ProcessTout) Then
                    If Math.Round(calculator.ProcessTin.Value(Temperature.Unit.Celsius), 5) <
                       Math.Round(calculator.ProcessTout.Value(Temperature.Unit.Celsius), 5) Then
                        If calculator.Unknowns.IsOn(UtilityExchangerEditorUnknowns.UnknownFlags.Tin) Then
                            Return ResourcesUtil.GetString(STR_INLET_HOTSIDE_HIGHER_THAN_OUTLET_CALCULATED)
                        Else
                            Return ResourcesUtil.GetString(STR_INLET_HOTSIDE_HIGHER_THAN_OUTLET)
                        End If
                    End If
                End If
                ' The inlet bound applies only when the process stream does not follow a splitting
                ' point. GetStreamTinBound looks the bound up by the stream's GUID, and a bound
                ' that is not a valid number skips the check.
                If Not calculator.Network.FollowsSplittingPoint(calculator.ProcessStream) Then
                    Dim limit As Temperature = calculator.Network.GetStreamTinBound(calculator.ProcessStream.GUID)
                    If UnitUtil.AreValidNumbers(calculator.ProcessTin, limit) Then
                        ' Fails when the bound is below Tin; for example, a bound of 180 °C with
                        ' Tin 185 °C fails, while Tin 180 °C passes.
                        If Math.Round(limit.Value(Temperature.Unit.Celsius), 5) <
                           Math.Round(calculator.ProcessTin.Value(Temperature.Unit.Celsius), 5) Then
                            If calculator.Unknowns.IsOn(UtilityExchangerEditorUnknowns.UnknownFlags.Tin) Then
                                Return ResourcesUtil.GetString(STR_INLET_HOTSIDE_LOWER_THAN_LIMIT_CALCULATED)
                            Else
                                Return ResourcesUtil.GetString(STR_INLET_HOTSIDE_LOWER_THAN_LIMIT)
                            End If
                        End If
                    End If
                End If
            Else
                ' Cold branch, taken for any group that is not Hot, including undefined ones. It
                ' mirrors the hot checks: Tin below the initial temperature, Tin above Tout and
                ' Tin below the inlet bound each fail.
                If processStreamGroup IsNot Nothing Then
                    If UnitUtil.AreValidNumbers(processStreamGroup.InitialTemperature, calculator.ProcessTin) Then
                        If Math.Round(calculator.ProcessTin.Value(Temperature.Unit.Celsius), 5) <
                           Math.Round(processStreamGroup.InitialTemperature.Value(Temperature.Unit.Celsius), 5) Then
                            If calculator.Unknowns.IsOn(UtilityExchangerEditorUnknowns.UnknownFlags.Tin) Then
                                Return ResourcesUtil.GetString(STR_INLET_COLDSIDE_HIGHER_THAN_INITIAL_TEMPERATURE_CALCULATED)
                            Else
                                Return ResourcesUtil.GetString(STR_INLET_COLDSIDE_HIGHER_THAN_INITIAL_TEMPERATURE)
                            End If
                        End If
                    End If
                End If
                ' On the cold side the inlet must not exceed the outlet; for example, Tin 40 °C
                ' with Tout 30 °C fails here.
                If UnitUtil.AreValidNumbers(calculator.ProcessTin, calculator.ProcessTout) Then
                    If Math.Round(calculator.ProcessTin.Value(Temperature.Unit.Celsius), 5) >
                       Math.Round(calculator.ProcessTout.Value(Temperature.Unit.Celsius), 5) Then
                        If calculator.Unknowns.IsOn(UtilityExchangerEditorUnknowns.UnknownFlags.Tin) Then
                            Return ResourcesUtil.GetString(STR_INLET_COLDSIDE_LOWER_THAN_OUTLET_CALCULATED)
                        Else
                            Return ResourcesUtil.GetString(STR_INLET_COLDSIDE_LOWER_THAN_OUTLET)
                        End If
                    End If
                End If
                ' Same splitting-point condition as the hot branch, but the comparison runs the
                ' other way: the cold inlet fails when it is below the bound.
                If Not calculator.Network.FollowsSplittingPoint(calculator.ProcessStream) Then
                    Dim limit As Temperature = calculator.Network.GetStreamTinBound(calculator.ProcessStream.GUID)
                    If UnitUtil.AreValidNumbers(calculator.ProcessTin, limit) Then
                        If Math.Round(calculator.ProcessTin.Value(Temperature.Unit.Celsius), 5) <
                           Math.Round(limit.Value(Temperature.Unit.Celsius), 5) Then
                            If calculator.Unknowns.IsOn(UtilityExchangerEditorUnknowns.UnknownFlags.Tin) Then
                                Return ResourcesUtil.GetString(STR_INLET_COLDSIDE_HIGHER_THAN_LIMIT_CALCULATED)
                            Else
                                Return ResourcesUtil.GetString(STR_INLET_COLDSIDE_HIGHER_THAN_LIMIT)
                            End If
                        End If
                    End If
                End If
            End If

            ' An invalid Tin never reached any comparison, so this is where a missing inlet
            ' temperature is reported.
            If Not UnitUtil.IsValidNumber(calculator.ProcessTin) Then Return ResourcesUtil.GetString(STR_SPECIFY_INLET_TEMPERATURE)
            Return ""

        End Function

        ''' <summary>
        ''' No message-level check exists for the inlet; an empty string reports nothing.
        ''' </summary>
        Public Overrides Function ValidateMessage(ByVal value As Object) As String

            Return ""

        End Function

        ''' <summary>
        ''' No warning-level check exists for the inlet.
        ''' </summary>
        Public Overrides Function ValidateWarning(ByVal value As Object) As String

            Return ""

        End Function

    End Class

    ''' <summary>
    ''' Validates the process-side outlet temperature, mirroring the inlet rule. It uses the group's
    ''' final temperature and the network's outlet bound, and it keeps the same five-decimal Celsius
    ''' rounding and first-failure return. As written, the plain and _CALCULATED variants are chosen
    ''' by the Tin unknown flag.
    ''' </summary>
    Public Class UtilityExchangerToutRule
        Inherits PropertyValidationRule

#Region " Error Messagae "

        'Touts
        Const STR_OUTLET_HOTSIDE_HIGHER_THAN_FINAL_TEMPERATURE As Integer = 14069
        Const STR_OUTLET_COLDSIDE_HIGHER_THAN_INLET As Integer = 14063
        Const STR_OUTLET_COLDSIDE_HIGHER_THAN_INLET_CALCULATED As Integer = 14064
        Const STR_OUTLET_COLDSIDE_LOWER_THAN_FINAL_TEMPERATURE As Integer = 14065
        Const STR_OUTLET_COLDSIDE_LOWER_THAN_FINAL_TEMPERATURE_CALCULATED As Integer = 14066
        Const STR_OUTLET_COLDSIDE_LOWER_THAN_LIMIT As Integer = 14067
        Const STR_OUTLET_COLDSIDE_LOWER_THAN_LIMIT_CALCULATED As Integer = 14068
        Const STR_OUTLET_HOTSIDE_HIGHER_THAN_FINAL_TEMPERATURE_CALCULATED As Integer = 14070
        Const STR_OUTLET_HOTSIDE_HIGHER_THAN_LIMIT As Integer = 14071
        Const STR_OUTLET_HOTSIDE_HIGHER_THAN_LIMIT_CALCULATED As Integer = 14072
        Const STR_OUTLET_HOTSIDE_LOWER_THAN_INLET As Integer = 14073
        Const STR_OUTLET_HOTSIDE_LOWER_THAN_INLET_CALCULATED As Integer = 14074

#End Region

        ''' <summary>
        ''' Reached only after all comparisons pass, because each comparison needs a valid
        ''' ProcessTout.
        ''' </summary>
        Const STR_SPECIFY_OUTLET_TEMPERATURE As Integer = 14156

        ''' <summary>
        ''' Shared instance, created on the first GetValidator call.
        ''' </summary>
        Private Shared _Instance As UtilityExchangerToutRule = Nothing

        Private Sub New()

            MyBase.New()

        End Sub

        Public Shared Function GetValidator() As UtilityExchangerToutRule
            If _Instance Is Nothing Then _Instance = New UtilityExchangerToutRule()
            Return _Instance
        End Function

        ''' <summary>
        ''' Same preconditions as the inlet rule: a calculator, a network and a stream group found
        ''' by id, otherwise an empty string.
        ''' </summary>
        Public Overrides Function ValidateError(ByRef Value As Object) As String

            Dim calculator = TryCast(Value, UtilityExchangerEditorCalculator)
            If calculator Is Nothing Then Return ""
            If calculator.Network Is Nothing Then Return ""

            Dim processStreamGroup As StreamGroup = Nothing
            calculator.Network.NetworkItems.TryGetValue(calculator.ProcessStream.StreamGroupId, processStreamGroup)
            If processStreamGroup Is Nothing Then Return ""

            'Basic checks:
            If DirectCast(processStreamGroup, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then
                ' Hot branch: Tout below the group's final temperature fails, Tin below Tout
                ' fails, and Tout below the outlet bound fails.
                If processStreamGroup IsNot Nothing Then
                    If UnitUtil.AreValidNumbers(processStreamGroup.FinalTemperature, calculator.ProcessTout) Then
                        ' For example, a final temperature of 60 °C with Tout 55 °C fails; Tout
                        ' 60.000003 °C rounds to 60 and passes.
                        If Math.Round(calculator.ProcessTout.Value(Temperature.Unit.Celsius), 5) <
                           Math.Round(processStreamGroup.FinalTemperature.Value(Temperature.Unit.Celsius), 5) Then
                            If calculator.Unknowns.IsOn(UtilityExchangerEditorUnknowns.UnknownFlags.Tin) Then
                                Return ResourcesUtil.GetString(STR_OUTLET_HOTSIDE_HIGHER_THAN_FINAL_TEMPERATURE_CALCULATED)
                            Else
                                Return ResourcesUtil.GetString(STR_OUTLET_HOTSIDE_HIGHER_THAN_FINAL_TEMPERATURE)
                            End If
                        End If
                    End If
                End If
                ' Same inlet-versus-outlet order as the inlet rule, so swapping Tin and Tout is
                ' reported by whichever rule is validated, each with its own text.
                If UnitUtil.AreValidNumbers(calculator.ProcessTin, calculator.ProcessTout) Then
                    If Math.Round(calculator.ProcessTin.Value(Temperature.Unit.Celsius), 5) <
                       Math.Round(calculator.ProcessTout.Value(Temperature.Unit.Celsius), 5) Then
                        If calculator.Unknowns.IsOn(UtilityExchangerEditorUnknowns.UnknownFlags.Tin) Then
                            Return ResourcesUtil.GetString(STR_OUTLET_HOTSIDE_LOWER_THAN_INLET_CALCULATED)
                        Else
                            Return ResourcesUtil.GetString(STR_OUTLET_HOTSIDE_LOWER_THAN_INLET)
                        End If
                    End If
                End If
                ' The outlet bound is skipped when the stream precedes a merging point, on the
                ' hot side as on the cold side below.
                If Not calculator.Network.PrecedesMergingPoint(calculator.ProcessStream) Then
                    ' GetStreamToutBound is looked up by the stream's GUID; the check runs only
                    ' when both this bound and Tout are valid numbers.
                    Dim limit As Temperature = calculator.Network.GetStreamToutBound(calculator.ProcessStream.GUID)
                    If UnitUtil.AreValidNumbers(calculator.ProcessTout, limit) Then
                        If Math.Round(calculator.ProcessTout.Value(Temperature.Unit.Celsius), 5) <
                           Math.Round(limit.Value(Temperature.Unit.Celsius), 5) Then
                            If calculator.Unknowns.IsOn(UtilityExchangerEditorUnknowns.UnknownFlags.Tin) Then
                                Return ResourcesUtil.GetString(STR_OUTLET_HOTSIDE_HIGHER_THAN_LIMIT_CALCULATED)
                            Else
                                Return ResourcesUtil.GetString(STR_OUTLET_HOTSIDE_HIGHER_THAN_LIMIT)
                            End If
                        End If
                    End If
                End If
            Else
                ' Cold branch, for any group that is not Hot: Tout above the final temperature
                ' fails, Tin above Tout fails, and Tout above the outlet bound fails.
                If processStreamGroup IsNot Nothing Then
                    If UnitUtil.AreValidNumbers(processStreamGroup.FinalTemperature, calculator.ProcessTout) Then
                        If Math.Round(calculator.ProcessTout.Value(Temperature.Unit.Celsius), 5) >
                           Math.Round(processStreamGroup.FinalTemperature.Value(Temperature.Unit.Celsius), 5) Then
                            If calculator.Unknowns.IsOn(UtilityExchangerEditorUnknowns.UnknownFlags.Tin) Then
                                Return ResourcesUtil.GetString(STR_OUTLET_COLDSIDE_LOWER_THAN_FINAL_TEMPERATURE_CALCULATED)
                            Else
                                Return ResourcesUtil.GetString(STR_OUTLET_COLDSIDE_LOWER_THAN_FINAL_TEMPERATURE)
                            End If
                        End If
                    End If
                End If
                If UnitUtil.AreValidNumbers(calculator.ProcessTin, calculator.ProcessTout) Then
                    If Math.Round(calculator.ProcessTin.Value(Temperature.Unit.Celsius), 5) >
                       Math.Round(calculator.ProcessTout.Value(Temperature.Unit.Celsius), 5) Then
                        If calculator.Unknowns.IsOn(UtilityExchangerEditorUnknowns.UnknownFlags.Tin) Then
                            Return ResourcesUtil.GetString(STR_OUTLET_COLDSIDE_HIGHER_THAN_INLET_CALCULATED)
                        Else
                            Return ResourcesUtil.GetString(STR_OUTLET_COLDSIDE_HIGHER_THAN_INLET)
                        End If
                    End If
                End If
                If Not calculator.Network.PrecedesMergingPoint(calculator.ProcessStream) Then
                    Dim limit As Temperature = calculator.Network.GetStreamToutBound(calculator.ProcessStream.GUID)
                    If UnitUtil.AreValidNumbers(calculator.ProcessTout, limit) Then
                        ' The comparison is reversed from the hot branch; for example, a bound of
                        ' 90 °C with Tout 95 °C fails.
                        If Math.Round(limit.Value(Temperature.Unit.Celsius), 5) <
                           Math.Round(calculator.ProcessTout.Value(Temperature.Unit.Celsius), 5) Then
                            If calculator.Unknowns.IsOn(UtilityExchangerEditorUnknowns.UnknownFlags.Tin) Then
                                Return ResourcesUtil.GetString(STR_OUTLET_COLDSIDE_LOWER_THAN_LIMIT_CALCULATED)
                            Else
                                Return ResourcesUtil.GetString(STR_OUTLET_COLDSIDE_LOWER_THAN_LIMIT)
                            End If
                        End If
                    End If
                End If
            End If

            ' A missing outlet is reported only here, since every comparison above needs a valid
            ' Tout.
            If Not UnitUtil.IsValidNumber(calculator.ProcessTout) Then Return ResourcesUtil.GetString(STR_SPECIFY_OUTLET_TEMPERATURE)
            Return ""

        End Function

        Public Overrides Function ValidateMessage(ByVal value As Object) As String

            Return ""

        End Function

        Public Overrides Function ValidateWarning(ByVal value As Object) As String

            Return ""

        End Function

    End Class

    ''' <summary>
    ''' Checks the two existing temperature differences of a utility exchanger. Negative values are
    ''' errors, and values below the network's minimum approach for this utility/process pair are
    ''' reported through ValidateMessage.
    ''' </summary>
    Public Class UtilityExchangerDTRule
        Inherits PropertyValidationRule

#Region " Error Messagae "

        Const STR_EXISTING_DT_SHOULD_BE_HIGHER_THAN_ZERO As Integer = 14038
        Const STR_EXISTING_DT_IS_LOWER As Integer = 14037

#End Region

        ''' <summary>
        ''' Shared instance, created on the first GetValidator call.
        ''' </summary>
        Private Shared _Instance As UtilityExchangerDTRule = Nothing

        Private Sub New()

            MyBase.New()

        End Sub

        Public Shared Function GetValidator() As UtilityExchangerDTRule
            If _Instance Is Nothing Then _Instance = New UtilityExchangerDTRule()
            Return _Instance
        End Function

        ''' <summary>
        ''' Each difference that is a valid number must not be negative; zero passes because the
        ''' test is strict. ExistingDT1 is checked before ExistingDT2, and both failures return the
        ''' same message.
        ''' </summary>
        Public Overrides Function ValidateError(ByRef Value As Object) As String

            Dim calculator = TryCast(Value, UtilityExchangerEditorCalculator)
            If calculator Is Nothing Then Return ""
            If calculator.Network Is Nothing Then Return ""

            If UnitUtil.IsValidNumber(calculator.ExistingDT1) Then
                If calculator.ExistingDT1.Value(DeltaTemperature.Unit.Celsius) < 0 Then
                    Return ResourcesUtil.GetString(STR_EXISTING_DT_SHOULD_BE_HIGHER_THAN_ZERO)
                End If
            End If
            If UnitUtil.IsValidNumber(calculator.ExistingDT2) Then
                If calculator.ExistingDT2.Value(DeltaTemperature.Unit.Celsius) < 0 Then
                    Return ResourcesUtil.GetString(STR_EXISTING_DT_SHOULD_BE_HIGHER_THAN_ZERO)
                End If
            End If

            Return ""

        End Function

        Public Overrides Function ValidateMessage(ByVal value As Object) As String

            ' Returns STR_EXISTING_DT_IS_LOWER when a valid existing difference is below DTMin for
            ' the pair; a missing calculator, network, stream group, utility stream or matrix
            ' entry yields an empty string.
            Dim calculator = TryCast(value, UtilityExchangerEditorCalculator)
            If calculator Is Nothing Then Return ""
            If calculator.Network Is Nothing Then Return ""

            Dim processStreamGroup As StreamGroup = Nothing
            calculator.Network.NetworkItems.TryGetValue(calculator.ProcessStream.StreamGroupId, processStreamGroup)
            If processStreamGroup Is Nothing Then Return ""
            ' The utility stream is needed both to choose the matrix orientation and as one of the
            ' matrix keys.
            If calculator.UtilityStream Is Nothing Then Return ""

            ' Stays Null when no matrix entry is found, and the check at the end of the lookup
            ' then exits without a message.
            Dim DTMin As DeltaTemperature = DeltaTemperature.Null()

            ' DTMinMatrix is a two-level lookup. When the utility is hot, the outer key is the
            ' process group's GUID and the inner key is the utility's GUID; otherwise the keys are
            ' swapped. Each level is tested with ContainsKey first so that a missing pair returns
            ' an empty string instead of failing on the indexer.
            If DirectCast(calculator.UtilityStream, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then
                If Not calculator.Network.DTMinMatrix.ContainsKey(processStreamGroup.GUID) Then Return ""
                If Not calculator.Network.DTMinMatrix(processStreamGroup.GUID).ContainsKey(calculator.UtilityStream.GUID) Then Return ""
                ' The entry's Clone is cast back to DeltaTemperature; the cast fails if the clone
                ' is of another type.
                DTMin = DirectCast(calculator.Network.DTMinMatrix(processStreamGroup.GUID)(calculator.UtilityStream.GUID).Clone, DeltaTemperature)
            Else
                If Not calculator.Network.DTMinMatrix.ContainsKey(calculator.UtilityStream.GUID) Then Return ""
                If Not calculator.Network.DTMinMatrix(calculator.UtilityStream.GUID).ContainsKey(processStreamGroup.GUID) Then Return ""
                DTMin = DirectCast(calculator.Network.DTMinMatrix(calculator.UtilityStream.GUID)(processStreamGroup.GUID).Clone, DeltaTemperature)
            End If
            ' A matrix entry that holds no valid number disables the comparison.
            If Not UnitUtil.IsValidNumber(DTMin) Then Return ""

            'Basic checks:
            If UnitUtil.IsValidNumber(calculator.ExistingDT1) Then
                ' Compared in Celsius without rounding; for example, DTMin 10 °C with ExistingDT1
                ' 8 °C is reported, and ExistingDT1 12 °C with ExistingDT2 9 °C is reported on the
                ' second test.
                If calculator.ExistingDT1.Value(DeltaTemperature.Unit.Celsius) < DTMin.Value(DeltaTemperature.Unit.Celsius) Then
                    Return ResourcesUtil.GetString(STR_EXISTING_DT_IS_LOWER)
                End If
            End If
            If UnitUtil.IsValidNumber(calculator.ExistingDT2) Then
                If calculator.ExistingDT2.Value(DeltaTemperature.Unit.Celsius) < DTMin.Value(DeltaTemperature.Unit.Celsius) Then
                    Return ResourcesUtil.GetString(STR_EXISTING_DT_IS_LOWER)
                End If
            End If

            Return ""

        End Function

        ''' <summary>
        ''' No warning-level check exists for the existing differences.
        ''' </summary>
        Public Overrides Function ValidateWarning(ByVal value As Object) As String

            Return ""

        End Function

    End Class

    ''' <summary>
    ''' Requires a utility exchanger's duty to be a valid number unless duty is flagged unknown in
    ''' the calculator.
    ''' </summary>
    Public Class UtilityExchangerDutyRule
        Inherits PropertyValidationRule

#Region " Error Messagae "

#End Region

        Const STR_SPECIFY_DUTY As Integer = 14149

        ''' <summary>
        ''' Shared instance, created on the first GetValidator call.
        ''' </summary>
        Private Shared _Instance As UtilityExchangerDutyRule = Nothing

        Private Sub New()

            MyBase.New()

        End Sub

        Public Shared Function GetValidator() As UtilityExchangerDutyRule
            If _Instance Is Nothing Then _Instance = New UtilityExchangerDutyRule()
            Return _Instance
        End Function

        ''' <summary>
        ''' Unlike the temperature rules, this rule does not need a network or stream group.
        ''' </summary>
        Public Overrides Function ValidateError(ByRef Value As Object) As String

            Dim calculator = TryCast(Value, UtilityExchangerEditorCalculator)
            If calculator Is Nothing Then Return ""

            ' With the Duty unknown flag on, no error is raised regardless of the current Duty
            ' value.
            If calculator.Unknowns.IsOn(UtilityExchangerEditorUnknowns.UnknownFlags.Duty) Then Return ""

            ''Duty must be specified or calculated:
            If Not UnitUtil.IsValidNumber(calculator.Duty) Then Return ResourcesUtil.GetString(STR_SPECIFY_DUTY)

            'No error found:
            Return ""

        End Function

        ''' <summary>
        ''' No message-level check exists for the duty.
        ''' </summary>
        Public Overrides Function ValidateMessage(ByVal value As Object) As String

            Return ""

        End Function

        ''' <summary>
        ''' No warning-level check exists for the duty.
        ''' </summary>
        Public Overrides Function ValidateWarning(ByVal value As Object) As String

            Return ""

        End Function

    End Class

    ''' <summary>
    ''' Validates the area of an exchanger editor's calculator. It applies to
    ''' ExchangerEditorCalculator, not the utility calculator, so other values return an empty
    ''' string.
    ''' </summary>
    Public Class ExchangerAreaRule
        Inherits PropertyValidationRule

#Region " Error Messagae "

        Const STR_AREA_MUST_BE_POSITIVE As Integer = 14011
        Const STR_AREA_MUST_BE_POSITIVE_CALCULATED As Integer = 14012

#End Region

        Const STR_SPECIFY_VALUE_AREA As Integer = 14148

        ''' <summary>
        ''' Shared instance, created on the first GetValidator call.
        ''' </summary>
        Private Shared _Instance As ExchangerAreaRule = Nothing

        Private Sub New()

            MyBase.New()

        End Sub

        Public Shared Function GetValidator() As ExchangerAreaRule
            If _Instance Is Nothing Then _Instance = New ExchangerAreaRule()
            Return _Instance
        End Function

        ''' <summary>
        ''' The area must be a valid number that is not negative. Unlike the duty rules, the unknown
        ''' flag only selects the message variant and never skips the check.
        ''' </summary>
        Public Overrides Function ValidateError(ByRef Value As Object) As String

            Dim Calculator As ExchangerEditorCalculator = TryCast(Value, ExchangerEditorCalculator)
            If Calculator Is Nothing Then Return ""

            ' Converted to square metres before the sign test; zero passes because only values
            ' below zero fail.
            If UnitUtil.IsValidNumber(Calculator.Area) Then
                If Calculator.Area.Value(Surface.Unit.SquareMetre) < 0 Then
                    ' The _CALCULATED text is returned when Area is an unknown, the plain text
                    ' when it was entered.
                    If Calculator.Unknowns.IsOn(ExchangerEditorUknowns.UnknownFlags.Area) Then
                        Return ResourcesUtil.GetString(STR_AREA_MUST_BE_POSITIVE_CALCULATED)
                    Else
                        Return ResourcesUtil.GetString(STR_AREA_MUST_BE_POSITIVE)
                    End If
                End If
            Else
                ' An invalid area is reported even when Area is flagged unknown, since this branch
                ' does not look at the flags.
                Return ResourcesUtil.GetString(STR_SPECIFY_VALUE_AREA)
            End If

            Return ""

        End Function

        ''' <summary>
        ''' No message-level check exists for the area.
        ''' </summary>
        Public Overrides Function ValidateMessage(ByVal value As Object) As String

            Return ""

        End Function

        ''' <summary>
        ''' No warning-level check exists for the area.
        ''' </summary>
        Public Overrides Function ValidateWarning(ByVal value As Object) As String

            Return ""

        End Function

    End Class

    ''' <summary>
    ''' Same duty requirement as UtilityExchangerDutyRule, applied to ExchangerEditorCalculator and
    ''' its own unknown flags.
    ''' </summary>
    Public Class ExchangerDutyRule
        Inherits PropertyValidationRule

#Region " Error Messagae "

#End Region

        Const STR_SPECIFY_DUTY As Integer = 14149

        ''' <summary>
        ''' Shared instance, created on the first GetValidator call.
        ''' </summary>
        Private Shared _Instance As ExchangerDutyRule = Nothing

        Private Sub New()

            MyBase.New()

        End Sub

        Public Shared Function GetValidator() As ExchangerDutyRule
            If _Instance Is Nothing Then _Instance = New ExchangerDutyRule()
            Return _Instance
        End Function

        ''' <summary>
        ''' Returns the specify-duty message only when Duty is not flagged unknown and is not a
        ''' valid number.
        ''' </summary>
        Public Overrides Function ValidateError(ByRef Value As Object) As String

            Dim calculator = TryCast(Value, ExchangerEditorCalculator)
            If calculator Is Nothing Then Return ""

            ' The flag enum here is ExchangerEditorUknowns, not the utility editor's, so the two
            ' duty rules read different calculators' flags.
            If calculator.Unknowns.IsOn(ExchangerEditorUknowns.UnknownFlags.Duty) Then Return ""

            ''Duty must be specified or calculated:
            If Not UnitUtil.IsValidNumber(calculator.Duty) Then Return ResourcesUtil.GetString(STR_SPECIFY_DUTY)

            'No error found:
            Return ""

        End Function

        ''' <summary>
        ''' No message-level check exists for the exchanger duty.
        ''' </summary>
        Public Overrides Function ValidateMessage(ByVal value As Object) As String

            Return ""

        End Function

        ''' <summary>
        ''' No warning-level check exists for the exchanger duty.
        ''' </summary>
        Public Overrides Function ValidateWarning(ByVal value As Object) As String

            Return ""

        End Function

    End Class

End Namespace
