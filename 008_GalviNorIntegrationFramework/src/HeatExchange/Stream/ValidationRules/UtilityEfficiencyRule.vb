' Checks the UtilityEfficiency of a HeatRecoveryStream against an inclusive range of 0 to 100,
' using a plain comparison rather than BoundedMeasureRule. An invalid number yields the invalid
' text, an out-of-range one yields a text built from the bounds, and anything else yields Nothing.
Imports GalviNor.Integration.Framework.BaseFramework.WpfBinding
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Units
Imports GalviNor.Util
Namespace HeatExchange.Stream.ValidationRules


    Public Class UtilityEfficiencyRule
        Inherits HeatRecoveryStreamPropertyRule

        Private Const STR_AND As Integer = 994
        Private Const STR_UTILITY_EFFICIENCY_INVALID As Integer = 7243
        Private Const STR_UTILITY_EFFICIENCY_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 7244


        Public Sub New()
        End Sub

        Public Shared Function GetValidator() As UtilityEfficiencyRule
            Return New UtilityEfficiencyRule()
        End Function


        Public Overrides Function ValidateError(ByRef Value As Object) As String


            ' Only HeatRecoveryStream values are checked; any other value returns Nothing.
            If TypeOf Value Is HeatRecoveryStream Then

                Dim streamValue As HeatRecoveryStream = CType(Value, HeatRecoveryStream)

                Dim lowerBoundary As Decimal = 0
                Dim higherBoundary As Decimal = 100

                If (IsValidNumber(streamValue.UtilityEfficiency)) Then

                    If streamValue.UtilityEfficiency < lowerBoundary OrElse streamValue.UtilityEfficiency > higherBoundary Then
                        ' For 120 the result is the out-of-range text, "0", the and text, "100"
                        ' and ")."; exactly 0 or 100 passes.
                        Return GetString(STR_UTILITY_EFFICIENCY_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) & UtilModule.FormatNumber(lowerBoundary, 0) & GetString(STR_AND) & UtilModule.FormatNumber(higherBoundary, 0) & ")."
                    End If
                Else
                    ' Invalid numbers are reported here, so the range check never runs for them.
                    Return GetString(STR_UTILITY_EFFICIENCY_INVALID)

                End If

            End If

            Return Nothing
        End Function
    End Class

End Namespace
