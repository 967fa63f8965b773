' Checks the inlet temperature Tin of a heat-exchanger energy entry and returns either one
' localized error string or an empty string. Tin is compared with its stream group's initial
' temperature and with its own outlet Tout. When the stream does not follow a splitting point, Tin
' is also compared with a network bound. The direction of every comparison flips between Hot
' groups and all other groups. Each comparison runs only when both temperatures are valid numbers,
' so a missing Tin skips them all and falls through to the final missing-value message.
Imports GalviNor.Integration.Framework.BaseFramework.WpfBinding
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units

Namespace HeatExchange.PinchII.Model.ValidationRules

    ''' <summary>
    ''' This class will validate the value entered for the
    ''' Tin
    ''' </summary>
    ''' <remarks></remarks>
    Public Class EnergyTinRule
        Inherits PropertyValidationRule
#Region "constants"
        'Error
        Private Const STR_INLET_HOT_SIDE_SHOULD_BE_LOWER As Integer = 14059
        ''' <summary>
        ''' Resource ids passed to ResourcesUtil.GetString; each failing check returns the localized
        ''' string for its id.
        ''' </summary>
        Private Const STR_INLET_HOT_SIDE_SHOULD_BE_HIGHER As Integer = 14057
        Private Const STR_INLET_HOT_SIDE_SHOULD_BE_LOWER_THAN_LIMIT As Integer = 14061
        Private Const STR_INLET_COLD_SIDE_SHOULD_BE_HIGHER As Integer = 14051
        Private Const STR_INLET_COLD_SIDE_SHOULD_BE_LOWER As Integer = 14055
        Private Const STR_INLET_COLDE_SIDE_SHOULD_BE_HIGHER_THAN_LIMIT As Integer = 14053
        Private Const STR_SPECIFY_VALUE_FOR_INLET_TEMPERATURE As Integer = 14152

#End Region

#Region "Properties"
        ''' <summary>
        ''' Shared instance, created by GetValidator on its first call and reused by every later
        ''' call.
        ''' </summary>
        Private Shared _Instance As EnergyTinRule = Nothing

#End Region


        Private Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Get validator (Singleton)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function GetValidator() As EnergyTinRule
            ' The constructor is private, so this lazy creation is the only way to obtain the
            ' rule, and every caller gets the same instance.
            If _Instance Is Nothing Then
                _Instance = New EnergyTinRule()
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
            ' Checks run in a fixed order and the first failing one returns, so at most one
            ' message is produced. Any exception raised while checking is swallowed by the Catch,
            ' and the method then returns an empty string.
            Try
                Dim tmpValue As EnergyEditorCalculator = TryCast(Value, EnergyEditorCalculator)
                If tmpValue Is Nothing Then Return "" ' by default we do not send an error.
                If tmpValue.ProcessStream Is Nothing Then Return ""
                Dim tmpStreamGroup As StreamGroup = Nothing
                ' Looks up the stream group by id; if the id is absent, tmpStreamGroup stays
                ' Nothing and no error is reported.
                tmpValue.Network.NetworkItems.TryGetValue(tmpValue.ProcessStream.StreamGroupId, tmpStreamGroup)
                If tmpStreamGroup Is Nothing Then Return ""
                ' A Hot group must have a Tin no higher than the group's initial temperature and
                ' no lower than Tout. Any group not marked Hot, including undefined ones, takes
                ' the opposite branch.
                If tmpStreamGroup.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then
                    If UnitUtil.AreValidNumbers(New AMeasure() {tmpStreamGroup.InitialTemperature, tmpValue.Tin}) Then
                        ' Both sides are converted to Celsius and rounded to five decimals before
                        ' comparing. For example, a Tin of 150.000004 against an initial
                        ' temperature of 150.000002 rounds to equal values and passes. A Tin of
                        ' 151 against 150 returns the hot-side error.
                        If Math.Round(tmpValue.Tin.Value(Temperature.Unit.Celsius), 5) > Math.Round(tmpStreamGroup.InitialTemperature.Value(
                        Temperature.Unit.Celsius), 5) Then
                            Return ResourcesUtil.GetString(STR_INLET_HOT_SIDE_SHOULD_BE_LOWER)
                        End If
                    End If

                    If UnitUtil.AreValidNumbers(New AMeasure() {tmpValue.Tin, tmpValue.Tout}) Then
                        If Math.Round(tmpValue.Tin.Value(Temperature.Unit.Celsius), 5) < Math.Round(tmpValue.Tout.Value(
                        Temperature.Unit.Celsius), 5) Then
                            Return ResourcesUtil.GetString(STR_INLET_HOT_SIDE_SHOULD_BE_HIGHER)
                        End If
                    End If

                    ' The network bound from GetStreamTinBound applies only when the stream does
                    ' not follow a splitting point; for a hot stream, Tin must not be above it.
                    If Not tmpValue.Network.FollowsSplittingPoint(tmpValue.ProcessStream) Then
                        Dim sinkTemp As Temperature = tmpValue.Network.GetStreamTinBound(tmpValue.ProcessStream.GUID)
                        If UnitUtil.AreValidNumbers(New AMeasure() {tmpValue.Tin, sinkTemp}) Then
                            If Math.Round(sinkTemp.Value(Temperature.Unit.Celsius), 5) < Math.Round(tmpValue.Tin.Value(
                                Temperature.Unit.Celsius), 5) Then
                                Return ResourcesUtil.GetString(STR_INLET_HOT_SIDE_SHOULD_BE_LOWER_THAN_LIMIT)
                            End If
                        End If
                    End If
                Else
                    ' Cold or undefined groups need a Tin of at least the group's initial
                    ' temperature; an initial temperature of 20 °C with a Tin of 15 °C returns the
                    ' cold-side error.
                    If UnitUtil.AreValidNumbers(New AMeasure() {tmpStreamGroup.InitialTemperature, tmpValue.Tin}) Then
                        If Math.Round(tmpValue.Tin.Value(Temperature.Unit.Celsius), 5) < Math.Round(tmpStreamGroup.InitialTemperature.Value(
                        Temperature.Unit.Celsius), 5) Then
                            Return ResourcesUtil.GetString(STR_INLET_COLD_SIDE_SHOULD_BE_HIGHER)
                        End If
                    End If

                    ' Mirror of the hot-side check: here a Tin above Tout is rejected.
                    If UnitUtil.AreValidNumbers(New AMeasure() {tmpValue.Tin, tmpValue.Tout}) Then
                        If Math.Round(tmpValue.Tin.Value(Temperature.Unit.Celsius), 5) > Math.Round(tmpValue.Tout.Value(
                        Temperature.Unit.Celsius), 5) Then
                            Return ResourcesUtil.GetString(STR_INLET_COLD_SIDE_SHOULD_BE_LOWER)
                        End If
                    End If
                    If Not tmpValue.Network.FollowsSplittingPoint(tmpValue.ProcessStream) Then
                        ' Same bound lookup as the hot branch, but here a Tin below the bound is
                        ' the error.
                        Dim sourceTemp As Temperature = tmpValue.Network.GetStreamTinBound(tmpValue.ProcessStream.GUID)
                        If UnitUtil.AreValidNumbers(New AMeasure() {tmpValue.Tin, sourceTemp}) Then
                            If Math.Round(tmpValue.Tin.Value(Temperature.Unit.Celsius), 5) < Math.Round(sourceTemp.Value(
                                Temperature.Unit.Celsius), 5) Then
                                Return ResourcesUtil.GetString(STR_INLET_COLDE_SIDE_SHOULD_BE_HIGHER_THAN_LIMIT)
                            End If
                        End If
                    End If
                End If
                ' Runs last so that a specific relational message takes priority. An invalid Tin
                ' makes every guarded comparison above skip, so it lands here once the stream
                ' group has been found.
                If Not UnitUtil.IsValidNumber(tmpValue.Tin) Then
                    Return ResourcesUtil.GetString(STR_SPECIFY_VALUE_FOR_INLET_TEMPERATURE)
                End If
            Catch ex As Exception

            End Try
            Return ""
        End Function

        ''' <summary>
        ''' This rule reports only errors; the message and warning overrides return empty strings.
        ''' </summary>
        Public Overrides Function ValidateMessage(value As Object) As String
            Return ""
        End Function

        Public Overrides Function ValidateWarning(value As Object) As String
            Return ""
        End Function


    End Class
End Namespace
