' Checks that the UtilityOperatingHours of a HeatRecoveryStream is a valid, non-negative number
' and returns the matching localized text, or Nothing when it passes or the value is not a
' HeatRecoveryStream.
Imports GalviNor.Integration.Framework.BaseFramework.WpfBinding
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Units
Imports GalviNor.Util
Namespace HeatExchange.Stream.ValidationRules


    Public Class UtilityOperatingHoursRule
        Inherits HeatRecoveryStreamPropertyRule

        Private Const STR_AND As Integer = 994
        Private Const STR_UTILITY_OPERATINGHOURS_INVALID As Integer = 7245
        Private Const STR_UTILITY_OPERATINGHOURS_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 7246


        Public Sub New()
        End Sub

        Public Shared Function GetValidator() As UtilityOperatingHoursRule
            Return New UtilityOperatingHoursRule()
        End Function


        Public Overrides Function ValidateError(ByRef Value As Object) As String


            If TypeOf Value Is HeatRecoveryStream Then

                Dim streamValue As HeatRecoveryStream = CType(Value, HeatRecoveryStream)
                ' There is only a lower bound, so any large count such as 10000 hours passes.
                Dim lowerBoundary As Decimal = 0

                If IsValidNumber(streamValue.UtilityOperatingHours) Then

                    If streamValue.UtilityOperatingHours < lowerBoundary Then
                        ' For -5 the result is the out-of-range text, "0" and ")."; zero itself
                        ' passes.
                        Return GetString(STR_UTILITY_OPERATINGHOURS_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) & UtilModule.FormatNumber(lowerBoundary, 0) & ")."
                    End If
                Else
                    ' Invalid numbers are reported here, so the range check never runs for them.
                    Return GetString(STR_UTILITY_OPERATINGHOURS_INVALID)

                End If

            End If

            Return Nothing
        End Function

    End Class

End Namespace
