' Validates a process stream group's temperature flexibility, returning a localized error when it
' is missing or negative and an empty string otherwise; GetValidator supplies one shared instance.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.WpfBinding
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units

Namespace HeatExchange.PinchII.Model.ValidationRules
Public Class TemperatureFlexibilityRule
    Inherits PropertyValidationRule

#Region "String Table Entries"

    ''' <summary>
    ''' Resource keys resolved by ResourcesUtil.GetString for the negative and missing cases.
    ''' </summary>
    Private Const STR_FLEXIBILITY_MUST_BE_POSITIVE As Int32 = 14134

    Private Const STR_SPECIFY_FLEXIBILITY As Int32 = 14159

#End Region

    ' The implementation follows the singleton pattern
    Private Shared _Instance As TemperatureFlexibilityRule = Nothing

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Creates the instance on the first call and reuses it afterward.
    ''' </summary>
    Public Shared Function GetValidator() As TemperatureFlexibilityRule
        If _Instance Is Nothing Then
            _Instance = New TemperatureFlexibilityRule
        End If
        Return _Instance
    End Function

    ''' <summary>
    ''' Validates the given element.
    ''' </summary>
    ''' <returns>Empty string if the value is valid, the error message otherwise</returns>
    Public Overrides Function ValidateError(ByRef Value As Object) As String

        'Get the edited stream
        Dim group As ProcessStreamGroup = TryCast(Value, ProcessStreamGroup)
        ' Input that is not a ProcessStreamGroup is not validated.
        If group Is Nothing Then Return String.Empty

        ' A value that fails IsValidNumber gets the missing-value text; a valid one is rejected
        ' only when strictly below zero in Celsius, so zero flexibility is allowed.
        If UnitUtil.IsValidNumber(group.TemperatureFlexibility) Then
            If group.TemperatureFlexibility.Value(DeltaTemperature.Unit.Celsius) < 0 Then
                Return ResourcesUtil.GetString(STR_FLEXIBILITY_MUST_BE_POSITIVE)
            End If
        Else
            Return ResourcesUtil.GetString(STR_SPECIFY_FLEXIBILITY)
        End If

        Return String.Empty
    End Function

    Public Overrides Function ValidateMessage(value As Object) As String
        Return String.Empty
    End Function
    Public Overrides Function ValidateWarning(ByVal value As Object) As String
        Return String.Empty
    End Function

End Class
End Namespace
