' Validates the final temperature of an AStream in the same two stages as TinRule. First a
' BoundedMeasureRule checks the range from -273.15 to 5000 degrees Celsius, then the value is
' compared with the initial temperature. It returns the first failing text, or Nothing when both
' stages pass or the value is not an AStream.
Imports GalviNor.Integration.Framework.BaseFramework.WpfBinding
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Units
Imports GalviNor.Util
Namespace HeatExchange.Stream.ValidationRules


    Public Class ToutRule
        Inherits HeatRecoveryStreamPropertyRule

        Private Const STR_AND As Integer = 994
        Private Const STR_FINAL_TEMP_OUTSIDE_EXPECTED_RANGE_OF_OPERATON As Integer = 7158
        Private Const STR_FINAL_TEMP_IS_INVALIDE As Integer = 7159
        Private Const STR_FINAL_TEMP_MUST_BE_LOWER_THAN_INIT_TEMP As Integer = 9402


        Public Sub New()
        End Sub


        Public Shared Function GetValidator() As ToutRule
            Return New ToutRule()
        End Function


        Public Overrides Function ValidateError(ByRef Value As Object) As String
            If TypeOf Value Is AStream Then

                ' The local has the same name as its type, so AStream below refers to this
                ' instance.
                Dim AStream As AStream = CType(Value, AStream)
                Dim lowerBoundary As New Temperature(-273.15, Temperature.Unit.Celsius)
                Dim higherBoundary As New Temperature(5000, Temperature.Unit.Celsius)
                Dim sMessage As String

                sMessage = BoundedMeasureRule.GetValidator(lowerBoundary, higherBoundary, GetString(STR_FINAL_TEMP_IS_INVALIDE), GetString(STR_FINAL_TEMP_OUTSIDE_EXPECTED_RANGE_OF_OPERATON)).Validate(AStream.FinalTemperature)

                If Not IsNullOrEmptyString(sMessage) Then
                    ' A range error returns at once, so the ordering check runs only on an
                    ' in-range final temperature.
                    Return sMessage
                End If


                'verify init temp is lower than final temp
                If Units.UnitUtil.IsValidNumber(AStream.InitialTemperature) Then

                    ' The comparison runs only when the initial temperature is a valid number.
                    ' Values are rounded to 3 decimals in Celsius, so a final 60 with an initial
                    ' 80 returns the message, while 79.9996 against 80.0001 both round to 80.000
                    ' and pass.
                    If (Math.Round(AStream.FinalTemperature.Value(Units.Temperature.Unit.Celsius), 3) < Math.Round(AStream.InitialTemperature.Value(Units.Temperature.Unit.Celsius), 3)) Then

                        Return GetString(STR_FINAL_TEMP_MUST_BE_LOWER_THAN_INIT_TEMP)

                    End If

                End If

            End If

            Return Nothing
        End Function

    End Class

End Namespace
