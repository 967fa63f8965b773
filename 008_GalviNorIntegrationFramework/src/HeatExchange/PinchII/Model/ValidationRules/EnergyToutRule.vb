' Checks the outlet temperature Tout of a heat-exchanger energy entry against its stream group's
' final temperature and its own inlet Tin. When the stream does not precede a merging point, it
' also checks Tout against a network bound from GetStreamToutBound. Hot groups require Tout to be
' no lower than the final temperature, no higher than Tin and no lower than the bound; every other
' group requires the reverse. Each failed comparison chooses between two resource ids depending on
' whether Tin is flagged as an unknown, and only the first failure is returned. No exception
' handling wraps these checks.
Imports GalviNor.Integration.Framework.BaseFramework.WpfBinding
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units

Namespace HeatExchange.PinchII.Model.ValidationRules

    ''' <summary>
    ''' This class will validate the value entered for the
    ''' Tout
    ''' </summary>
    ''' <remarks></remarks>
    Public Class EnergyToutRule
        Inherits PropertyValidationRule
#Region "constants"
        'Error
        Private Const STR_COLDSIDE_HIGHER_THAN_INLET As Integer = 14063
        ''' <summary>
        ''' Messages come in pairs. The _CALCULATED id is used when tmpValue.Unknowns has Tin
        ''' switched on, and the plain id is used otherwise.
        ''' </summary>
        Private Const STR_COLDSIDE_HIGHER_THAN_INLET_CALCULATED As Integer = 14064
        Private Const STR_COLDSIDE_LOWER_THAN_FINAL_TEMPERATURE As Integer = 14065
        Private Const STR_COLDSIDE_LOWER_THAN_FINAL_TEMPERATURE_CALCULATED As Integer = 14066
        Private Const STR_COLDSIDE_LOWER_THAN_LIMIT As Integer = 14067
        Private Const STR_COLDSIDE_LOWER_THAN_LIMIT_CALCULATED As Integer = 14068

        Private Const STR_HOTSIDE_HIGHER_THAN_FINAL_TEMPERATURE As Integer = 14069
        Private Const STR_HOTSIDE_HIGHER_THAN_FINAL_TEMPERATURE_CALCULATED As Integer = 14070
        Private Const STR_HOTSIDE_HIGHER_THAN_LIMIT As Integer = 14071
        Private Const STR_HOTSIDE_HIGHER_THAN_LIMIT_CALCULATED As Integer = 14072
        Private Const STR_HOTSIDE_LOWER_THAN_INLET As Integer = 14073
        Private Const STR_HOTSIDE_LOWER_THAN_INLET_CALCULATED As Integer = 14074

        ''' <summary>
        ''' Returned only when Tout is not a valid number and no earlier check has already returned.
        ''' </summary>
        Private Const STR_SPECIFY_VALUE As Integer = 14156

#End Region

#Region "Properties"
        ''' <summary>
        ''' Shared instance, built on the first GetValidator call and handed to every later caller.
        ''' </summary>
        Private Shared _Instance As EnergyToutRule = Nothing

#End Region


        Private Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Get validator (Singleton)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function GetValidator() As EnergyToutRule
            ' The constructor is private, so this lazy creation is the only way to obtain the
            ' rule.
            If _Instance Is Nothing Then
                _Instance = New EnergyToutRule()
            End If

            Return _Instance
        End Function

        ''' <summary>
        ''' This function should return the error string used
        ''' as priority 2 when Isvalid is False
        ''' </summary>
        ''' <param name="value"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function ValidateError(ByRef Value As Object) As String
            ' The rule stays silent for incomplete data. A value that is not an
            ' EnergyEditorCalculator, a missing process stream, or a stream group id not found in
            ' NetworkItems each yield an empty string.
            Dim tmpValue As EnergyEditorCalculator = TryCast(Value, EnergyEditorCalculator)
            If tmpValue Is Nothing Then Return "" ' by default we do not send an error.
            If tmpValue.ProcessStream Is Nothing Then Return ""
            Dim tmpStreamGroup As StreamGroup = Nothing
            ' TryGetValue leaves tmpStreamGroup as Nothing when the id is absent, which the next
            ' line turns into no error.
            tmpValue.Network.NetworkItems.TryGetValue(tmpValue.ProcessStream.StreamGroupId, tmpStreamGroup)
            If tmpStreamGroup Is Nothing Then Return ""
            ' Only groups marked Hot take this branch; cold and undefined groups share the Else
            ' branch.
            If tmpStreamGroup.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then
                If UnitUtil.AreValidNumbers(New AMeasure() {tmpStreamGroup.FinalTemperature, tmpValue.Tout}) Then
                    ' Values are compared in Celsius, rounded to five decimals. For a hot group
                    ' with a final temperature of 40 °C, a Tout of 35 °C gives 35 < 40 and returns
                    ' the final-temperature error. A Tout of 39.999999 rounds to 40.00000 and
                    ' passes.
                    If Math.Round(tmpValue.Tout.Value(Temperature.Unit.Celsius), 5) < Math.Round(tmpStreamGroup.FinalTemperature.Value(
                        Temperature.Unit.Celsius), 5) Then
                        ' The choice between the two strings depends only on whether Tin is an
                        ' unknown, not on which value failed.
                        If tmpValue.Unknowns.IsOn(EnergyUnknowns.Unknown.Tin) Then
                            Return ResourcesUtil.GetString(STR_HOTSIDE_HIGHER_THAN_FINAL_TEMPERATURE_CALCULATED)
                        Else
                            Return ResourcesUtil.GetString(STR_HOTSIDE_HIGHER_THAN_FINAL_TEMPERATURE)
                        End If
                    End If
                End If
                ' A hot stream cannot leave hotter than it enters; a Tin of 120 °C with a Tout of
                ' 130 °C fails here.
                If UnitUtil.AreValidNumbers(New AMeasure() {tmpValue.Tin, tmpValue.Tout}) Then
                    If Math.Round(tmpValue.Tin.Value(Temperature.Unit.Celsius), 5) < Math.Round(tmpValue.Tout.Value(
                        Temperature.Unit.Celsius), 5) Then
                        If tmpValue.Unknowns.IsOn(EnergyUnknowns.Unknown.Tin) Then
                            Return ResourcesUtil.GetString(STR_HOTSIDE_LOWER_THAN_INLET_CALCULATED)
                        Else
                            Return ResourcesUtil.GetString(STR_HOTSIDE_LOWER_THAN_INLET)
                        End If
                    End If
                End If
                ' The bound check is skipped for streams that precede a merging point.
                If Not tmpValue.Network.PrecedesMergingPoint(tmpValue.ProcessStream) Then
                    Dim sourceTemp As Temperature = tmpValue.Network.GetStreamToutBound(tmpValue.ProcessStream.GUID)
                    If UnitUtil.AreValidNumbers(New AMeasure() {tmpValue.Tout, sourceTemp}) Then
                        ' On the hot side, Tout must not fall below the bound.
                        If Math.Round(tmpValue.Tout.Value(Temperature.Unit.Celsius), 5) < Math.Round(sourceTemp.Value(
                            Temperature.Unit.Celsius), 5) Then
                            If tmpValue.Unknowns.IsOn(EnergyUnknowns.Unknown.Tin) Then
                                Return ResourcesUtil.GetString(STR_HOTSIDE_HIGHER_THAN_LIMIT_CALCULATED)
                            Else
                                Return ResourcesUtil.GetString(STR_HOTSIDE_HIGHER_THAN_LIMIT)
                            End If
                        End If
                    End If
                End If
            Else
                ' Cold or undefined groups must not end above the group's final temperature; a
                ' final temperature of 90 °C with a Tout of 95 °C fails here.
                If UnitUtil.AreValidNumbers(New AMeasure() {tmpStreamGroup.FinalTemperature, tmpValue.Tout}) Then
                    If Math.Round(tmpValue.Tout.Value(Temperature.Unit.Celsius), 5) > Math.Round(tmpStreamGroup.FinalTemperature.Value(
                        Temperature.Unit.Celsius), 5) Then
                        If tmpValue.Unknowns.IsOn(EnergyUnknowns.Unknown.Tin) Then
                            Return ResourcesUtil.GetString(STR_COLDSIDE_LOWER_THAN_FINAL_TEMPERATURE_CALCULATED)
                        Else
                            Return ResourcesUtil.GetString(STR_COLDSIDE_LOWER_THAN_FINAL_TEMPERATURE)
                        End If
                    End If
                End If

                ' Mirror of the hot-side check: here a Tin above Tout is the error.
                If UnitUtil.AreValidNumbers(New AMeasure() {tmpValue.Tin, tmpValue.Tout}) Then
                    If Math.Round(tmpValue.Tin.Value(Temperature.Unit.Celsius), 5) > Math.Round(tmpValue.Tout.Value(
                        Temperature.Unit.Celsius), 5) Then
                        If tmpValue.Unknowns.IsOn(EnergyUnknowns.Unknown.Tin) Then
                            Return ResourcesUtil.GetString(STR_COLDSIDE_HIGHER_THAN_INLET_CALCULATED)
                        Else
                            Return ResourcesUtil.GetString(STR_COLDSIDE_HIGHER_THAN_INLET)
                        End If
                    End If
                End If
                ' On the cold side the bound is applied when the stream does not precede a
                ' merging point, the same test used on the hot side.
                If Not tmpValue.Network.PrecedesMergingPoint(tmpValue.ProcessStream) Then
                    Dim sinkTemp As Temperature = tmpValue.Network.GetStreamToutBound(tmpValue.ProcessStream.GUID)
                    If UnitUtil.AreValidNumbers(New AMeasure() {tmpValue.Tout, sinkTemp}) Then
                        ' Cold side: a Tout above the bound is the error, the reverse of the
                        ' hot-side bound test.
                        If Math.Round(sinkTemp.Value(Temperature.Unit.Celsius), 5) < Math.Round(tmpValue.Tout.Value(
                            Temperature.Unit.Celsius), 5) Then
                            If tmpValue.Unknowns.IsOn(EnergyUnknowns.Unknown.Tin) Then
                                Return ResourcesUtil.GetString(STR_COLDSIDE_LOWER_THAN_LIMIT_CALCULATED)
                            Else
                                Return ResourcesUtil.GetString(STR_COLDSIDE_LOWER_THAN_LIMIT)
                            End If
                        End If
                    End If
                End If
            End If

            ' Every guarded comparison includes Tout, so an invalid Tout skips them all and
            ' reaches this missing-value message.
            If Not UnitUtil.IsValidNumber(tmpValue.Tout) Then
                Return ResourcesUtil.GetString(STR_SPECIFY_VALUE)
            End If
            Return ""
        End Function

        ''' <summary>
        ''' This rule produces only errors; the message and warning overrides always return empty
        ''' strings.
        ''' </summary>
        Public Overrides Function ValidateMessage(value As Object) As String
            Return ""
        End Function

        Public Overrides Function ValidateWarning(value As Object) As String
            Return ""
        End Function


    End Class
End Namespace
