' Checks the cold-side inlet temperature of an exchanger being edited and returns the first
' localized error text that applies, or an empty string. ValidateError looks up the exchanger's
' cold stream group in the network. It then runs ordered checks against the group's initial
' temperature, the cold outlet and a network bound, and asks for a missing value last.
' GetValidator hands out one shared instance.
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework
Imports System.Runtime.InteropServices
Imports GalviNor.Integration.Framework.BaseFramework.WpfBinding
Imports GalviNor.Units

Namespace HeatExchange.PinchII.Model.ValidationRules
Public Class ExchangerColdTinRule
    Inherits PropertyValidationRule

#Region "String Table Indices"

    ''' <summary>
    ''' Resource keys passed to ResourcesUtil.GetString; each _CALCULATED key is returned instead of
    ''' its plain twin when x.Unknowns has the ColdTin flag on.
    ''' </summary>
    Private Const STR_SPECIFY_VALUE_INLET_COLD_STREAM As Int32 = 14153

    Private Const STR_INLET_COLDSIDE_HIGHER_THAN_FINAL_TEMPERATURE As Int32 = 14051
    Private Const STR_INLET_COLDSIDE_HIGHER_THAN_FINAL_TEMPERATURE_CALCULATED As Int32 = 14052

    Private Const STR_INLET_COLDSIDE_HIGHER_THAN_LIMIT As Int32 = 14053
    Private Const STR_INLET_COLDSIDE_HIGHER_THAN_LIMIT_CALCULATED As Int32 = 14054

    Private Const STR_INLET_COLDSIDE_LOWER_THAN_OUTLET As Int32 = 14055
    Private Const STR_INLET_COLDSIDE_LOWER_THAN_OUTLET_CALCULATED As Int32 = 14056

#End Region

    ' The implementation follows the singleton pattern
    Private Shared _Instance As ExchangerColdTinRule = Nothing

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Creates the instance on the first call and returns that same object on every later call.
    ''' </summary>
    Public Shared Function GetValidator() As ExchangerColdTinRule
        If _Instance Is Nothing Then
            _Instance = New ExchangerColdTinRule
        End If
        Return _Instance
    End Function

    ''' <summary>
    ''' Validates the given element.
    ''' </summary>
    ''' <returns>Empty string if the value is valid, the error message otherwise</returns>
    Public Overrides Function ValidateError(ByRef Value As Object) As String

        'Get the edited heat exchanger
        Dim x As ExchangerEditorCalculator = TryCast(Value, ExchangerEditorCalculator)
        ' Input that is not an ExchangerEditorCalculator, or one without a network, yields no
        ' error.
        If x Is Nothing Then Return String.Empty
        If x.Network Is Nothing Then Return String.Empty

        Dim coldStream As StreamGroup = Nothing
        ' TryGetValue leaves coldStream as Nothing when the group id is absent, and the early
        ' return then skips every check, including the missing-value one at the end.
        x.Network.NetworkItems.TryGetValue(x.ColdStream.StreamGroupId, coldStream)
        If coldStream Is Nothing Then Return String.Empty

        'Make sure that the inlet is not lower than the stream initial temperature
        If UnitUtil.AreValidNumbers(coldStream.InitialTemperature, x.ColdTin) Then
            ' Both sides are rounded to five decimals in Celsius, so tiny differences are ignored:
            ' an inlet of 19.999996 rounds to 20.0 and passes against an initial temperature of
            ' 20.0.
            If Math.Round(x.ColdTin.Value(Temperature.Unit.Celsius), 5) < Math.Round(coldStream.InitialTemperature.Value(Temperature.Unit.Celsius), 5) Then
                If x.Unknowns.IsOn(ExchangerEditorUknowns.UnknownFlags.ColdTin) Then
                    Return ResourcesUtil.GetString(STR_INLET_COLDSIDE_HIGHER_THAN_FINAL_TEMPERATURE_CALCULATED)
                Else
                    Return ResourcesUtil.GetString(STR_INLET_COLDSIDE_HIGHER_THAN_FINAL_TEMPERATURE)
                End If
            End If
        End If

        If UnitUtil.AreValidNumbers(x.ColdTin, x.ColdTout) Then
            ' Flags an inlet above the cold outlet; equal rounded values pass.
            If Math.Round(x.ColdTin.Value(Temperature.Unit.Celsius), 5) > Math.Round(x.ColdTout.Value(Temperature.Unit.Celsius), 5) Then
                If x.Unknowns.IsOn(ExchangerEditorUknowns.UnknownFlags.ColdTin) Then
                    Return ResourcesUtil.GetString(STR_INLET_COLDSIDE_LOWER_THAN_OUTLET_CALCULATED)
                Else
                    Return ResourcesUtil.GetString(STR_INLET_COLDSIDE_LOWER_THAN_OUTLET)
                End If
            End If
        End If

        ' The network bound is compared only when the cold stream does not follow a splitting
        ' point.
        If Not x.Network.FollowsSplittingPoint(x.ColdStream) Then
            Dim maximalTempLimit As Temperature = x.Network.GetStreamTinBound(x.ColdStream.GUID)
            'If matrix containes a DTmin, we can define the boundary limit, otherwise, we have no limit
            If UnitUtil.AreValidNumbers(x.ColdTin, maximalTempLimit) Then
                ' Errors when the inlet is below the bound returned by GetStreamTinBound.
                If Math.Round(x.ColdTin.Value(Temperature.Unit.Celsius), 5) < Math.Round(maximalTempLimit.Value(Temperature.Unit.Celsius), 5) Then
                    If x.Unknowns.IsOn(ExchangerEditorUknowns.UnknownFlags.ColdTin) Then
                        Return ResourcesUtil.GetString(STR_INLET_COLDSIDE_HIGHER_THAN_LIMIT_CALCULATED)
                    Else
                        Return ResourcesUtil.GetString(STR_INLET_COLDSIDE_HIGHER_THAN_LIMIT)
                    End If
                End If
            End If
        End If

        ' Runs only after every comparison has passed or been skipped, so a comparison error takes
        ' precedence over this message.
        If Not UnitUtil.IsValidNumber(x.ColdTin) Then
            Return ResourcesUtil.GetString(STR_SPECIFY_VALUE_INLET_COLD_STREAM)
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
