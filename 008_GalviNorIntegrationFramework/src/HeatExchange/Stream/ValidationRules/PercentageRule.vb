' Checks that a Decimal percentage lies between 0 and 100 and builds an error text that starts
' with the property name given to GetValidator. Unlike the other rules here it derives directly
' from PropertyValidationRule, so it overrides the message and warning checks itself, returning
' empty strings from both.
Imports GalviNor.Integration.Framework.BaseFramework.WpfBinding
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Util
Namespace HeatExchange.Stream.ValidationRules


    Public Class PercentageRule
        Inherits PropertyValidationRule


        Private Const STR_AND As Integer = 994
        Private Const STR_IS_INVALID As Integer = 3202
        Private Const STR_MUST_BE_BETWEEN As Integer = 50000


        ''' <summary>
        ''' Prefix for both error texts, set once in the constructor.
        ''' </summary>
        Private mstrPropertyName As String


        ''' <summary>
        ''' The constructor is private, so instances come only from GetValidator.
        ''' </summary>
        Private Sub New(ByVal PropertyName As String)
            mstrPropertyName = PropertyName
        End Sub


        Public Shared Function GetValidator(ByVal PropertyName As String) As PercentageRule
            Return New PercentageRule(PropertyName)
        End Function


        Public Overrides Function ValidateError(ByRef Value As Object) As String


            ' Only a boxed Decimal is checked; a Double, an Integer or Nothing returns Nothing.
            If (TypeOf Value Is Decimal) Then
                Dim dblValue As Decimal = CType(Value, Decimal)
                Dim lowerBoundary As Decimal = New Decimal(0)
                Dim HigherBoundary As Decimal = New Decimal(100)

                If (IsValidNumber(dblValue)) Then

                    ' Both bounds are inclusive, so 0 and 100 pass, while 150 returns the name,
                    ' the between text, "0", the and text, "100" and a period.
                    If (dblValue < lowerBoundary OrElse dblValue > HigherBoundary) Then
                        Return mstrPropertyName & GetString(STR_MUST_BE_BETWEEN) & UtilModule.FormatNumber(lowerBoundary, 0) & GetString(STR_AND) & UtilModule.FormatNumber(HigherBoundary, 0) & "."
                    End If

                Else
                    ' Reached when IsValidNumber rejects the value, so the range check never runs
                    ' for it.
                    Return mstrPropertyName & GetString(STR_IS_INVALID)
                End If

            End If

            Return Nothing
        End Function


        Public Overrides Function ValidateMessage(ByVal value As Object) As String
            Return ""
        End Function


        Public Overrides Function ValidateWarning(ByVal value As Object) As String

            Return ""
        End Function

    End Class
End Namespace
