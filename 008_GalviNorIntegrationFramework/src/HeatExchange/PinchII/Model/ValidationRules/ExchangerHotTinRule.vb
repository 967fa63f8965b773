' Checks the hot-side inlet temperature of an exchanger being edited and returns the first
' localized error text that applies, or an empty string. After resolving the hot stream group from
' the network, ValidateError compares the inlet with the group's initial temperature, with the hot
' outlet and with a network bound. It reports a missing value only once these checks pass.
' Messages switch to a calculated variant when the hot inlet is flagged unknown.
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework
Imports System.Runtime.InteropServices
Imports GalviNor.Integration.Framework.BaseFramework.WpfBinding
Imports GalviNor.Units

Namespace HeatExchange.PinchII.Model.ValidationRules
Public Class ExchangerHotTinRule
    Inherits PropertyValidationRule

#Region "String Table Indices"

    ''' <summary>
    ''' Resource keys read through ResourcesUtil.GetString; each _CALCULATED key is chosen when
    ''' x.Unknowns has the HotTin flag on.
    ''' </summary>
    Private Const STR_SPECIFY_VALUE_INLET_HOT_STREAM As Int32 = 14154

    Private Const STR_INLET_HOTSIDE_HIGHER_THAN_OUTLET As Int32 = 14057
    Private Const STR_INLET_HOTSIDE_HIGHER_THAN_OUTLET_CALCULATED As Int32 = 14058

    Private Const STR_INLET_HOTSIDE_LOWER_THAN_HOT_STREAM As Int32 = 14059
    Private Const STR_INLET_HOTSIDE_LOWER_THAN_HOT_STREAM_CALCULATED As Int32 = 14060

    Private Const STR_INLET_HOTSIDE_LOWER_THAN_LIMIT As Int32 = 14061
    Private Const STR_INLET_HOTSIDE_LOWER_THAN_LIMIT_CALCULATED As Int32 = 14062

#End Region

    ' The implementation follows the singleton pattern
    Private Shared _Instance As ExchangerHotTinRule = Nothing

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Returns the one shared instance, creating it on first use.
    ''' </summary>
    Public Shared Function GetValidator() As ExchangerHotTinRule
        If _Instance Is Nothing Then
            _Instance = New ExchangerHotTinRule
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
        ' Anything other than an ExchangerEditorCalculator with a network produces no error.
        If x Is Nothing Then Return String.Empty
        If x.Network Is Nothing Then Return String.Empty

        Dim hotStream As StreamGroup = Nothing
        x.Network.NetworkItems.TryGetValue(x.HotStream.StreamGroupId, hotStream)
        ' A hot stream group id missing from NetworkItems ends validation with no error, so even
        ' an empty inlet is not reported.
        If hotStream Is Nothing Then Return String.Empty

        'Make sure that the inlet is not higher than the stream initial temperature
        If UnitUtil.AreValidNumbers(hotStream.InitialTemperature, x.HotTin) Then
            ' Fails when the inlet exceeds the group's initial temperature after both are rounded
            ' to five decimals in Celsius; 150.000004 against 150.0 rounds equal and passes.
            If Math.Round(x.HotTin.Value(Temperature.Unit.Celsius), 5) > Math.Round(hotStream.InitialTemperature.Value(Temperature.Unit.Celsius), 5) Then
                If x.Unknowns.IsOn(ExchangerEditorUknowns.UnknownFlags.HotTin) Then
                    Return ResourcesUtil.GetString(STR_INLET_HOTSIDE_LOWER_THAN_HOT_STREAM_CALCULATED)
                Else
                    Return ResourcesUtil.GetString(STR_INLET_HOTSIDE_LOWER_THAN_HOT_STREAM)
                End If
            End If
        End If

        'Validate the two end of the streams
        If UnitUtil.AreValidNumbers(x.HotTin, x.HotTout) Then
            ' An inlet below the hot outlet is an error; equal rounded values are accepted.
            If Math.Round(x.HotTin.Value(Temperature.Unit.Celsius), 5) < Math.Round(x.HotTout.Value(Temperature.Unit.Celsius), 5) Then
                If x.Unknowns.IsOn(ExchangerEditorUknowns.UnknownFlags.HotTin) Then
                    Return ResourcesUtil.GetString(STR_INLET_HOTSIDE_HIGHER_THAN_OUTLET_CALCULATED)
                Else
                    Return ResourcesUtil.GetString(STR_INLET_HOTSIDE_HIGHER_THAN_OUTLET)
                End If
            End If
        End If

        ' Streams that follow a splitting point skip the network bound check.
        If Not x.Network.FollowsSplittingPoint(x.HotStream) Then
            Dim minimalTempLimit As Temperature = x.Network.GetStreamTinBound(x.HotStream.GUID)
            'If matrix containes a DTmin, we can define the boundary limit, otherwise, we have no limit
            If UnitUtil.AreValidNumbers(x.HotTin, minimalTempLimit) Then
                ' Errors when the inlet rises above the bound from GetStreamTinBound.
                If Math.Round(minimalTempLimit.Value(Temperature.Unit.Celsius), 5) < Math.Round(x.HotTin.Value(Temperature.Unit.Celsius), 5) Then
                    If x.Unknowns.IsOn(ExchangerEditorUknowns.UnknownFlags.HotTin) Then
                        Return ResourcesUtil.GetString(STR_INLET_HOTSIDE_LOWER_THAN_LIMIT_CALCULATED)
                    Else
                        Return ResourcesUtil.GetString(STR_INLET_HOTSIDE_LOWER_THAN_LIMIT)
                    End If
                End If
            End If
        End If

        ' Checked last, so any comparison failure above is reported in preference to the request
        ' for a value.
        If Not UnitUtil.IsValidNumber(x.HotTin) Then
            Return ResourcesUtil.GetString(STR_SPECIFY_VALUE_INLET_HOT_STREAM)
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
