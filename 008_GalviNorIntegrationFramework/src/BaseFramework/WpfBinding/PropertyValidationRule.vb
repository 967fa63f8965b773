Namespace BaseFramework.WpfBinding

    ''' <summary>
    ''' Use them to put specific validation to proprities
    ''' </summary> 
    Public MustInherit Class PropertyValidationRule

        ''' <summary>
        ''' Validate the value and return the error message if the validation fail.
        ''' </summary> 
        ''' <param name="Value">The value to validate</param> 
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public MustOverride Function ValidateError(ByRef Value As Object) As String

        ''' <summary>
        ''' Validate the value. If the validation fail an error will be shown.
        ''' </summary>
        ''' <param name="value"></param> 
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public MustOverride Function ValidateMessage(ByVal value As Object) As String

        ''' <summary>
        ''' Validate the value. If the validation fail an warning will be shown
        ''' </summary>
        ''' <param name="value"></param> 
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public MustOverride Function ValidateWarning(ByVal value As Object) As String

    End Class

End Namespace
