' Validates a PinchStream's Htc the same way DutyRule checks duty, through a lazily created shared
' instance from GetValidator. Only ValidateError can fail, since the message and warning checks
' always return an empty string.
Option Strict On
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework.WpfBinding
Imports GalviNor.Integration.LanguageResources

Namespace HeatExchange.PinchII.Model.ValidationRules
Public Class HtcRule
    Inherits PropertyValidationRule

    Const STR_H_MUST_BE_POSITIVE As Integer = 14049
    Const STR_SPECIFY_H As Integer = 14146

    Private Shared _Instance As HtcRule = Nothing

    Private Sub New()
        MyBase.New()
    End Sub

    Public Shared Function GetValidator() As HtcRule
        If _Instance Is Nothing Then
            _Instance = New HtcRule()
        End If
        Return _Instance
    End Function
    Public Overrides Function ValidateError(ByRef Value As Object) As String
        Dim m As PinchStream = TryCast(Value, PinchStream)
        ' Any value that is not a PinchStream, Nothing included, yields no error rather than a
        ' failure.
        If (m Is Nothing) Then
            Return ""
        End If
        ' A missing or invalid number gets the STR_SPECIFY_H text before the sign is ever checked,
        ' so the two errors never appear together.
        If UnitUtil.IsValidNumber(m.Htc) Then
            ' Only a value above zero passes; zero or below fails.
            If m.Htc.Value(HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius) <= 0 Then
                Return ResourcesUtil.GetString(STR_H_MUST_BE_POSITIVE, LanguageSelection.Default)
            End If
        Else
            Return ResourcesUtil.GetString(STR_SPECIFY_H, LanguageSelection.Default)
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
