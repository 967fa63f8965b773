Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.LanguageResources
Imports System.Runtime.InteropServices
Imports GalviNor.Integration.Framework.BaseFramework.WpfBinding
Imports GalviNor.Units

Namespace HeatExchange.PinchII.Model.ValidationRules
''' <summary>
''' Validates an exchanger's hot-side outlet temperature. The first failing check returns its
''' message, and the remaining checks are skipped.
''' </summary>
Public Class ExchangerHotToutRule
    Inherits PropertyValidationRule

#Region "String Table Indices"

    Private Const STR_SPECIFY_VALUE_HOT_STREAM As Int32 = 14158

    Private Const STR_OUTLET_HOTSIDE_HIGHER_FINAL_TEMPERATURE As Int32 = 14069
    Private Const STR_OUTLET_HOTSIDE_HIGHER_FINAL_TEMPERATURE_CALCULATED As Int32 = 14070

    Private Const STR_OUTLET_HOTSIDE_HIGHER_THAN_LIMIT As Int32 = 14071
    Private Const STR_OUTLET_HOTSIDE_HIGHER_THAN_LIMIT_CALCULATED As Int32 = 14072

    Private Const STR_OUTLET_HOTSIDE_LOWER_THAN_INLET As Int32 = 14073
    Private Const STR_OUTLET_HOTSIDE_LOWER_THAN_INLET_CALCULATED As Int32 = 14074

#End Region

    ' The implementation follows the singleton pattern
    Private Shared _Instance As ExchangerHotToutRule = Nothing

    Private Sub New()
    End Sub

    Public Shared Function GetValidator() As ExchangerHotToutRule
        If _Instance Is Nothing Then
            _Instance = New ExchangerHotToutRule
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
        If x Is Nothing Then Return String.Empty
        If x.Network Is Nothing Then Return String.Empty

        Dim hotStream As StreamGroup = Nothing
        ' Unlike the other exchanger rules, a missing hot stream group does not end validation
        ' here. Only the final-temperature check below is skipped.
        x.Network.NetworkItems.TryGetValue(x.HotStream.StreamGroupId, hotStream)

        'Hot outlet shouldnt be lower than the stream final temperature!
        'Normally enthalpy balance will make sure that value is respected, but take it in consideration anyway.
        If hotStream IsNot Nothing Then
            If UnitUtil.AreValidNumbers(hotStream.FinalTemperature, x.HotTout) Then
                ' An outlet below the stream's final temperature fails, with both values compared
                ' at 5 decimals in Celsius.
                If Math.Round(x.HotTout.Value(Temperature.Unit.Celsius), 5) < Math.Round(hotStream.FinalTemperature.Value(Temperature.Unit.Celsius), 5) Then
                    ' When HotTout is flagged in Unknowns, the _CALCULATED message variant is
                    ' returned.
                    If x.Unknowns.IsOn(ExchangerEditorUknowns.UnknownFlags.HotTout) Then
                        Return ResourcesUtil.GetString(STR_OUTLET_HOTSIDE_HIGHER_FINAL_TEMPERATURE_CALCULATED)
                    Else
                        Return ResourcesUtil.GetString(STR_OUTLET_HOTSIDE_HIGHER_FINAL_TEMPERATURE)
                    End If
                End If
            End If
        End If
        If UnitUtil.AreValidNumbers(x.HotTin, x.HotTout) Then
            ' An outlet above the inlet fails, while an equal inlet and outlet pass.
            If Math.Round(x.HotTin.Value(Temperature.Unit.Celsius), 5) < Math.Round(x.HotTout.Value(Temperature.Unit.Celsius), 5) Then
                If x.Unknowns.IsOn(ExchangerEditorUknowns.UnknownFlags.HotTout) Then
                    Return ResourcesUtil.GetString(STR_OUTLET_HOTSIDE_LOWER_THAN_INLET_CALCULATED)
                Else
                    Return ResourcesUtil.GetString(STR_OUTLET_HOTSIDE_LOWER_THAN_INLET)
                End If
            End If
        End If

        ' This check is guarded by PrecedesMergingPoint, as in the cold outlet rule; the inlet
        ' rules use FollowsSplittingPoint.
        If Not x.Network.PrecedesMergingPoint(x.HotStream) Then
            Dim minimalTempLimit As Temperature = x.Network.GetStreamToutBound(x.HotStream.GUID)
            'If the matrix containes a minimum Delta T between those two streams, we can verify the limits of this stream
            'otherwise, we do not have access temperature limit, reaction stream for example
            If UnitUtil.AreValidNumbers(x.HotTout, minimalTempLimit) Then
                ' The outlet fails only when it is strictly below the bound from
                ' GetStreamToutBound.
                If Math.Round(x.HotTout.Value(Temperature.Unit.Celsius), 5) < Math.Round(minimalTempLimit.Value(Temperature.Unit.Celsius), 5) Then
                    If x.Unknowns.IsOn(ExchangerEditorUknowns.UnknownFlags.HotTout) Then
                        Return ResourcesUtil.GetString(STR_OUTLET_HOTSIDE_HIGHER_THAN_LIMIT_CALCULATED)
                    Else
                        Return ResourcesUtil.GetString(STR_OUTLET_HOTSIDE_HIGHER_THAN_LIMIT)
                    End If
                End If
            End If
        End If

        ' Runs last because every check above requires a valid HotTout. An empty outlet reaches
        ' this point and is reported.
        If Not UnitUtil.IsValidNumber(x.HotTout) Then
            Return ResourcesUtil.GetString(STR_SPECIFY_VALUE_HOT_STREAM)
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
