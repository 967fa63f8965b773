' Shared base for the stream property rules in this namespace. It answers every message and
' warning request with an empty string, so its subclasses report problems only through
' ValidateError.
Imports GalviNor.Integration.Framework.BaseFramework.WpfBinding
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Namespace HeatExchange.Stream.ValidationRules


    Public MustInherit Class HeatRecoveryStreamPropertyRule
        Inherits PropertyValidationRule

        Public Overrides Function ValidateMessage(ByVal value As Object) As String
            Return ""
        End Function


        Public Overrides Function ValidateWarning(ByVal value As Object) As String

            Return ""
        End Function

    End Class

End Namespace
