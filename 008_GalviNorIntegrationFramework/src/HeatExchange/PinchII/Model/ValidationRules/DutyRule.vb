' Validates the duty of a PinchStream for WPF binding and reports only errors, since the message
' and warning checks always return an empty string. Callers take the shared instance from
' GetValidator and read an empty result from ValidateError as a pass.
Option Strict On
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework.WpfBinding
Imports GalviNor.Integration.LanguageResources

Namespace HeatExchange.PinchII.Model.ValidationRules
Public Class DutyRule
    Inherits PropertyValidationRule

    Const STR_DUTY_MUST_BE_POSITIVE As Integer = 14024
    Const STR_DUTY_SPECIFY_VALUE As Integer = 14149

    Private Shared _Instance As DutyRule = Nothing

    Private Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Builds the one instance lazily on the first call. The private constructor leaves this as the
    ''' only way to get one.
    ''' </summary>
    Public Shared Function GetValidator() As DutyRule
        If _Instance Is Nothing Then
            _Instance = New DutyRule()
        End If
        Return _Instance
    End Function
    Public Overrides Function ValidateError(ByRef Value As Object) As String
        Dim s As PinchStream = TryCast(Value, PinchStream)
        If (s Is Nothing) Then
            Return ""
        End If
        If UnitUtil.IsValidNumber(s.Duty) Then
            ' Zero passes here, unlike in HtcRule: a duty of 0 kW returns an empty string, while
            ' -5 kW returns the STR_DUTY_MUST_BE_POSITIVE text.
            If s.Duty.Value(HeatLoad.Unit.KiloWatt) < 0 Then
                Return ResourcesUtil.GetString(STR_DUTY_MUST_BE_POSITIVE, LanguageSelection.Default)
            End If
        Else
            Return ResourcesUtil.GetString(STR_DUTY_SPECIFY_VALUE, LanguageSelection.Default)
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
