Imports GalviNor.Integration.Framework.BaseFramework.WpfBinding
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units

Namespace HeatExchange.PinchII.Model.ValidationRules

    ''' <summary>
    ''' This class will validate the value entered for the
    ''' duty only when not calculated
    ''' </summary>
    ''' <remarks></remarks>
    Public Class EnergyDutyRule
        Inherits PropertyValidationRule
#Region "constants"
        'Error
        Private Const STR_DUTY_SPECIFY_VALUE As Integer = 14149
#End Region

#Region "Properties"
        Private Shared _Instance As EnergyDutyRule = Nothing
#End Region


        Private Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Get validator (Singleton)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function GetValidator() As EnergyDutyRule
            If _Instance Is Nothing Then
                _Instance = New EnergyDutyRule()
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
            Dim tmpValue As EnergyEditorCalculator = TryCast(Value, EnergyEditorCalculator)
            If tmpValue Is Nothing Then Return "" ' by default we do not send an error.
            ' When Duty is among the unknowns it will be calculated, so an empty value is expected
            ' and is not reported.
            If tmpValue.Unknowns.IsOn(EnergyUnknowns.Unknown.Duty) Then
                Return ""
            End If
            ' Only a duty the user has to enter must be a valid number; no range is checked.
            If Not UnitUtil.IsValidNumber(tmpValue.Duty) Then
                Return ResourcesUtil.GetString(STR_DUTY_SPECIFY_VALUE)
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
