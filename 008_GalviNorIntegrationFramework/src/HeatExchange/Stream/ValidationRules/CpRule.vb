' Checks the specific heat of a substance against a fixed range and returns a localized error
' text, or Nothing when there is nothing to report. ValidateError accepts only an ASubstance. Each
' call builds a BoundedMeasureRule from the two bounds and two message texts, runs it on Cp and
' passes on any non-empty result.
Imports GalviNor.Integration.Framework.BaseFramework.WpfBinding
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Substance
Imports GalviNor.Util
Imports GalviNor.Units
Namespace HeatExchange.Stream.ValidationRules


    Public Class CpRule
        Inherits HeatRecoveryStreamPropertyRule

        ''' <summary>
        ''' Resource identifiers that GetString turns into message text.
        ''' </summary>
        Private Const STR_AND As Integer = 994
        Private Const STR_SPECIFIC_HEAT_OUTSIDE_EXPECTED_RANGE_OF_OPERATON As Integer = 9406
        Private Const STR_SPECIFIC_HEAT_IS_INVALID As Integer = 9407


        Public Sub New()
        End Sub


        Public Shared Function GetValidator() As CpRule
            Return New CpRule()
        End Function


        Public Overrides Function ValidateError(ByRef Value As Object) As String
            ' Any other value, including Nothing, falls through to the final Return Nothing and so
            ' raises no error.
            If TypeOf Value Is ASubstance Then

                Dim AStream As ASubstance = CType(Value, ASubstance)
                ' The bounds run from 0 to 5000 kJ per kilogram per degree Celsius, and
                ' BoundedMeasureRule decides how values at the edges are treated.
                Dim lowerBoundary As New SpecificHeat(0, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                Dim higherBoundary As New SpecificHeat(5000, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)

                Dim sMessage As String

                sMessage = BoundedMeasureRule.GetValidator(lowerBoundary, higherBoundary, GetString(STR_SPECIFIC_HEAT_IS_INVALID), GetString(STR_SPECIFIC_HEAT_OUTSIDE_EXPECTED_RANGE_OF_OPERATON)).Validate(AStream.Cp)

                If Not IsNullOrEmptyString(sMessage) Then
                    Return sMessage
                End If

            End If

            Return Nothing
        End Function

    End Class

End Namespace
