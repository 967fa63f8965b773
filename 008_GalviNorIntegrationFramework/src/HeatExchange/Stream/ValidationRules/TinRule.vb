' Validates the initial temperature of an AStream in two stages. First a BoundedMeasureRule checks
' the range from -273.15 to 5000 degrees Celsius, then the value is compared with the final
' temperature. The text of the first failing stage is returned, and Nothing means both stages
' passed or the value was not an AStream.
Imports GalviNor.Integration.Framework.BaseFramework.WpfBinding
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Units
Imports GalviNor.Util
Namespace HeatExchange.Stream.ValidationRules


    Public Class TinRule
        Inherits HeatRecoveryStreamPropertyRule

        Private Const STR_AND As Integer = 994
        Private Const STR_INIT_TEMP_OUTSIDE_EXPECTED_RANGE_OF_OPERATON As Integer = 7156
        Private Const STR_INIT_TEMP_IS_INVALID As Integer = 7157
        Private Const STR_FINAL_TEMP_MUST_BE_LOWER_THAN_INIT_TEMP As Integer = 9402


        Public Sub New()
        End Sub


        Public Shared Function GetValidator() As TinRule
            Return New TinRule()
        End Function


        Public Overrides Function ValidateError(ByRef Value As Object) As String
            If TypeOf Value Is AStream Then

                Dim streamValue As AStream = CType(Value, AStream)
                ' -273.15 degrees Celsius is absolute zero.
                Dim lowerBoundary As New Temperature(-273.15, Temperature.Unit.Celsius)
                Dim higherBoundary As New Temperature(5000, Temperature.Unit.Celsius)
                Dim sMessage As String

                sMessage = BoundedMeasureRule.GetValidator(lowerBoundary, higherBoundary, GetString(STR_INIT_TEMP_IS_INVALID), GetString(STR_INIT_TEMP_OUTSIDE_EXPECTED_RANGE_OF_OPERATON)).Validate(streamValue.InitialTemperature)

                ' Returning here skips the comparison, so a range error hides any ordering error.
                If Not IsNullOrEmptyString(sMessage) Then
                    Return sMessage
                End If

                ' verify init temp is lower than final temp
                If UnitUtil.IsValidNumber(streamValue.FinalTemperature) Then
                    ' The comparison runs only when the final temperature is a valid number. Both
                    ' sides are rounded to 3 decimals in Celsius, so 80.0004 against 80.0001
                    ' compares 80.000 with 80.000 and is not flagged, whereas an initial 90
                    ' against a final 80 returns the message.
                    If (Math.Round(streamValue.InitialTemperature.Value(Temperature.Unit.Celsius), 3) > Math.Round(streamValue.FinalTemperature.Value(Temperature.Unit.Celsius), 3)) Then
                        Return GetString(STR_FINAL_TEMP_MUST_BE_LOWER_THAN_INIT_TEMP)

                    End If
                End If

            End If

            Return Nothing
        End Function

    End Class

End Namespace
