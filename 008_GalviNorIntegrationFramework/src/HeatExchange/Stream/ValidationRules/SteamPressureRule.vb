' Validates the steam pressure of an AStream against a range of 0 to 5000 psi. Each ValidateError
' call builds a BoundedMeasureRule from those bounds and the texts of the constants declared
' below, checks SteamPressure and returns the text when it is non-empty, otherwise Nothing.
Imports GalviNor.Integration.Framework.BaseFramework.WpfBinding
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Units
Imports GalviNor.Util
Namespace HeatExchange.Stream.ValidationRules


    Public Class SteamPressureRule
        Inherits HeatRecoveryStreamPropertyRule

        Private Const STR_AND As Integer = 994
        Private Const STR_FLOW_RATE_OUTSIDE_EXPECTED_RANGE_OF_OPERATON As Integer = 9403
        Private Const STR_FLOW_INVALID As Integer = 1123


        Public Sub New()
        End Sub


        Public Shared Function GetValidator() As SteamPressureRule
            Return New SteamPressureRule()
        End Function


        Public Overrides Function ValidateError(ByRef Value As Object) As String
            ' Any value that is not an AStream passes without a check.
            If TypeOf Value Is AStream Then

                Dim streamValue As AStream = CType(Value, AStream)
                ' The bounds are built in psi, and comparing them with SteamPressure is left to
                ' BoundedMeasureRule.
                Dim lowerBoundary As New Pressure(0, Pressure.Unit.psi)
                Dim higherBoundary As New Pressure(5000, Pressure.Unit.psi)

                Dim sMessage As String

                sMessage = BoundedMeasureRule.GetValidator(lowerBoundary, higherBoundary, GetString(STR_FLOW_INVALID), GetString(STR_FLOW_RATE_OUTSIDE_EXPECTED_RANGE_OF_OPERATON)).Validate(streamValue.SteamPressure)

                If Not IsNullOrEmptyString(sMessage) Then
                    Return sMessage
                End If

            End If

            Return Nothing
        End Function

    End Class

End Namespace
