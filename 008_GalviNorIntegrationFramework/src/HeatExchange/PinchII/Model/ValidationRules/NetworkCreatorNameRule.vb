Imports GalviNor.Integration.Framework.BaseFramework.WpfBinding
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model.NetworkOptimization
Imports GalviNor.Integration.LanguageResources

Namespace HeatExchange.PinchII.Model.ValidationRules

    ''' <summary>
    ''' This class will validate the NetworkCreator name
    ''' </summary>
    ''' <remarks></remarks>
    Public Class NetworkCreatorNameRule
        Inherits PropertyValidationRule
#Region "constants"
        'Error
        Private Const STR_ALREADY_EXISTS As Integer = 14005
#End Region

#Region "Properties"
        ''' <summary>
        ''' Shared by all callers, so the delegate below is the one passed by whoever called
        ''' GetValidator last.
        ''' </summary>
        Private Shared _Instance As NetworkCreatorNameRule = Nothing
        ''' <summary>
        ''' Reference to the function that will check if the name
        ''' is already coming from another stream
        ''' </summary>
        ''' <remarks></remarks>
        Protected Property NameAlreadyExistsFct As PinchIIDelegates.NameAlreadyExistsDelegate
#End Region


        Private Sub New(nameExistsFct As PinchIIDelegates.NameAlreadyExistsDelegate)
            MyBase.New()
            _NameAlreadyExistsFct = nameExistsFct
        End Sub

        ''' <summary>
        ''' Get validator (Singleton)
        ''' </summary>
        ''' <param name="NameAlreadyExistsFct"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function GetValidator(nameAlreadyExistsFct As PinchIIDelegates.NameAlreadyExistsDelegate) As NetworkCreatorNameRule
            If _Instance Is Nothing Then
                _Instance = New NetworkCreatorNameRule(nameAlreadyExistsFct)
            End If
            ' Reassigned on every call, even when the instance already exists, so each caller's
            ' name check replaces the previous one.
            _Instance.NameAlreadyExistsFct = nameAlreadyExistsFct
            Return _Instance
        End Function

        ''' <summary>
        ''' This function should return the error string used
        ''' as priority 2 when Isvalid is False
        ''' </summary>
        ''' <param name="value"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function ValidateError(ByRef Value As Object) As String
            Dim tmpStream As NetworkCreator = TryCast(Value, NetworkCreator)
            If tmpStream Is Nothing Then Return "" ' by default we do not send an error.

            ' With no delegate set, any name is accepted.
            If _NameAlreadyExistsFct Is Nothing Then ' this case should not exists, but not to block application, let's return no error
                Return ""
            End If

            ' And does not short-circuit, so the delegate is called even for an empty or Nothing
            ' name; the error is returned only when the name is non-empty and the delegate returns
            ' True.
            If Not String.IsNullOrEmpty(tmpStream.Name) And
                _NameAlreadyExistsFct(tmpStream.Name) Then
                Return ResourcesUtil.GetString(STR_ALREADY_EXISTS)
            End If
            Return ""
        End Function

        Public Overrides Function ValidateMessage(value As Object) As String
            Return ""
        End Function

        Public Overrides Function ValidateWarning(value As Object) As String
            Return ""
        End Function

    End Class
End Namespace
