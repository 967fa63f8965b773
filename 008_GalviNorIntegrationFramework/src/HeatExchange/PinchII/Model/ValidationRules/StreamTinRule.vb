Imports GalviNor.Integration.Framework.BaseFramework.WpfBinding
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units

Namespace HeatExchange.PinchII.Model.ValidationRules

    ''' <summary>
    ''' This class will validate the value entered for the
    ''' stream InitialTemperature
    ''' </summary>
    ''' <remarks></remarks>
    Public Class StreamTinRule
        Inherits PropertyValidationRule
#Region "constants"
        'Error
        Private Const STR_INITIAL_TEMPERATURE_MUST_BE_DIFFERENT As Integer = 14128
        Private Const STR_SPEFIFY_INITIAL_TEMPERATURE As Integer = 14151

#End Region

#Region "Properties"
        Private Shared _Instance As StreamTinRule = Nothing
#End Region


        Private Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Get validator (Singleton)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function GetValidator() As StreamTinRule
            If _Instance Is Nothing Then
                _Instance = New StreamTinRule()
            End If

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
            Dim tmpStream As PinchStream = TryCast(Value, PinchStream)
            If tmpStream Is Nothing Then Return "" ' by default we do not send an error.
            ' Equality is tested only when both temperatures are valid numbers. It comes first, so
            ' equal inlet and outlet take priority over the missing-value message. A missing
            ' FinalTemperature on its own gives no error here.
            If UnitUtil.AreValidNumbers(New AMeasure() {tmpStream.InitialTemperature, tmpStream.FinalTemperature}) AndAlso
                tmpStream.InitialTemperature.Equals(tmpStream.FinalTemperature) Then
                Return ResourcesUtil.GetString(STR_INITIAL_TEMPERATURE_MUST_BE_DIFFERENT)
            ElseIf Not UnitUtil.IsValidNumber(tmpStream.InitialTemperature) Then
                Return ResourcesUtil.GetString(STR_SPEFIFY_INITIAL_TEMPERATURE)
            End If
            Return ""
        End Function

        Public Overrides Function ValidateMessage(value As Object) As String
            Return ""
        End Function

        ''' <summary>
        ''' Returns the same missing-value text as ValidateError, so a missing initial temperature
        ''' is reported by both methods.
        ''' </summary>
        Public Overrides Function ValidateWarning(value As Object) As String
            Dim tmpStream As PinchStream = TryCast(value, PinchStream)
            If tmpStream Is Nothing Then Return "" ' by default we do not send an error.

            If Not UnitUtil.IsValidNumber(tmpStream.InitialTemperature) Then
                Return ResourcesUtil.GetString(STR_SPEFIFY_INITIAL_TEMPERATURE)
            End If
            Return ""
        End Function


    End Class
End Namespace
