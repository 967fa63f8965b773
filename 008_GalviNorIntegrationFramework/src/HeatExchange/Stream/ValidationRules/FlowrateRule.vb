' Validates the mass flow rate of an AStream against a fixed range and returns the error text
' found, or Nothing. ValidateError builds a new BoundedMeasureRule on every call from the bounds
' and two localized texts, then checks FlowRate with it.
Imports GalviNor.Integration.Framework.BaseFramework.WpfBinding
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Units
Imports GalviNor.Util
Namespace HeatExchange.Stream.ValidationRules


    Public Class FlowrateRule
        Inherits HeatRecoveryStreamPropertyRule

        Private Const STR_AND As Integer = 994
        Private Const STR_FLOW_INVALID As Integer = 1123
        Private Const STR_FLOW_RATE_OUTSIDE_EXPECTED_RANGE_OF_OPERATON As Integer = 9403

        Public Sub New()
        End Sub


        Public Shared Function GetValidator() As FlowrateRule
            Return New FlowrateRule()
        End Function


        Public Overrides Function ValidateError(ByRef Value As Object) As String
            ' Values that are not an AStream skip the check and yield Nothing, which means no
            ' error.
            If TypeOf Value Is AStream Then

                Dim AStream As AStream = CType(Value, AStream)
                ' The range runs from 0 to 5000 kilograms per second.
                Dim lowerBoundary As New MassFlow(0, MassFlow.Unit.KiloPerSecond)
                Dim HigherBoundary As New MassFlow(5000, MassFlow.Unit.KiloPerSecond)

                Dim sMessage As String

                sMessage = BoundedMeasureRule.GetValidator(lowerBoundary, HigherBoundary, GetString(STR_FLOW_INVALID), GetString(STR_FLOW_RATE_OUTSIDE_EXPECTED_RANGE_OF_OPERATON)).Validate(AStream.FlowRate)

                ' A null or empty text from the bounded rule means FlowRate passed.
                If Not IsNullOrEmptyString(sMessage) Then
                    Return sMessage
                End If

            End If

            Return Nothing
        End Function

    End Class

End Namespace
