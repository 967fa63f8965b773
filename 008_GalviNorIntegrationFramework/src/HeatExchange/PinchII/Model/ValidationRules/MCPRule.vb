' Validates a PinchStream's MCp for WPF binding in the same shape as DutyRule. It uses a lazily
' created shared instance from GetValidator, and only ValidateError reports errors, where an empty
' string means the value passes.
Option Strict On
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework.WpfBinding
Imports GalviNor.Integration.LanguageResources

Namespace HeatExchange.PinchII.Model.ValidationRules
Public Class MCPRule
    Inherits PropertyValidationRule

    Const STR_MCP_MUST_BE_POSITIVE As Integer = 14099
    Const STR_SPECIFY_MCP As Integer = 14147

    Private Shared _Instance As MCPRule = Nothing

    Private Sub New()
        MyBase.New()
    End Sub

    Public Shared Function GetValidator() As MCPRule
        If _Instance Is Nothing Then
            _Instance = New MCPRule()
        End If
        Return _Instance
    End Function
    ''' <summary>
    ''' Value is passed ByRef but is only read here and is never reassigned.
    ''' </summary>
    Public Overrides Function ValidateError(ByRef Value As Object) As String
        Dim m As PinchStream = TryCast(Value, PinchStream)
        If (m Is Nothing) Then
            Return ""
        End If
        If UnitUtil.IsValidNumber(m.MCp) Then
            ' The value is compared in kilowatts per degree Celsius. As with duty, zero is
            ' accepted, so 0 passes and -1 returns the STR_MCP_MUST_BE_POSITIVE text.
            If m.MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius) < 0 Then
                Return ResourcesUtil.GetString(STR_MCP_MUST_BE_POSITIVE, LanguageSelection.Default)
            End If
        Else
            Return ResourcesUtil.GetString(STR_SPECIFY_MCP, LanguageSelection.Default)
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
