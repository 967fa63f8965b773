Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework
Imports System.Runtime.InteropServices
Imports GalviNor.Integration.Framework.BaseFramework.WpfBinding
Imports GalviNor.Units

Namespace HeatExchange.PinchII.Model.ValidationRules
''' <summary>
''' Validates an exchanger's cold-side outlet temperature. Checks run in a fixed order and the first
''' one that fails supplies the message, so the user sees one error at a time.
''' </summary>
Public Class ExchangerColdToutRule
    Inherits PropertyValidationRule

#Region "String Table Indices"

    Private Const STR_SPECIFY_VALUE_OUTLET_COLDSIDE As Int32 = 14157

    Private Const STR_OUTLET_COLDSIDE_HIGHER_THAN_INLET As Int32 = 14063
    Private Const STR_OUTLET_COLDSIDE_HIGHER_THAN_INLET_CALCULATED As Int32 = 14064

    Private Const STR_OUTLET_COLDSIDE_LOWER_THAN_FINAL As Int32 = 14065
    Private Const STR_OUTLET_COLDSIDE_LOWER_THAN_FINAL_CALCULATED As Int32 = 14066

    Private Const STR_OUTLET_COLDSIDE_LOWER_THAN_LIMIT As Int32 = 14067
    Private Const STR_OUTLET_COLDSIDE_LOWER_THAN_LIMIT_CALCULATED As Int32 = 14068

#End Region

    ' The implementation follows the singleton pattern
    Private Shared _Instance As ExchangerColdToutRule = Nothing

    ''' <summary>
    ''' Private so that GetValidator is the only way to obtain an instance.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Returns the shared instance, creating it on the first call.
    ''' </summary>
    Public Shared Function GetValidator() As ExchangerColdToutRule
        If _Instance Is Nothing Then
            _Instance = New ExchangerColdToutRule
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
        ' Anything that is not an exchanger editor with a network is not judged here and passes.
        If x Is Nothing Then Return String.Empty
        If x.Network Is Nothing Then Return String.Empty

        Dim coldStream As StreamGroup = Nothing
        ' TryGetValue leaves coldStream as Nothing when the group id is not in the network, and
        ' the rule then passes instead of reporting.
        x.Network.NetworkItems.TryGetValue(x.ColdStream.StreamGroupId, coldStream)
        If coldStream Is Nothing Then Return String.Empty

        'Cold outlet shouldnt be higher than the stream final temperature!
        'Normally enthalpy balance will make sure that value is respected, but take it in consideration anyway.
        If UnitUtil.AreValidNumbers(coldStream.FinalTemperature, x.ColdTout) Then
            ' Both sides are rounded to 5 decimals in Celsius so values that differ only past that
            ' count as equal. For example, 80.0000001 and 80.0 both become 80 and pass.
            If Math.Round(x.ColdTout.Value(Temperature.Unit.Celsius), 5) > Math.Round(coldStream.FinalTemperature.Value(Temperature.Unit.Celsius), 5) Then
                ' When ColdTout is flagged in Unknowns, the _CALCULATED variant of the message is
                ' returned instead.
                If x.Unknowns.IsOn(ExchangerEditorUknowns.UnknownFlags.ColdTout) Then
                    Return ResourcesUtil.GetString(STR_OUTLET_COLDSIDE_LOWER_THAN_FINAL_CALCULATED)
                Else
                    Return ResourcesUtil.GetString(STR_OUTLET_COLDSIDE_LOWER_THAN_FINAL)
                End If
            End If
        End If

        'Check that we re higher than inlet, even in batch!
        If UnitUtil.AreValidNumbers(x.ColdTin, x.ColdTout) Then
            ' Outlet below inlet is rejected, while an equal inlet and outlet pass.
            If Math.Round(x.ColdTin.Value(Temperature.Unit.Celsius), 5) > Math.Round(x.ColdTout.Value(Temperature.Unit.Celsius), 5) Then
                If x.Unknowns.IsOn(ExchangerEditorUknowns.UnknownFlags.ColdTout) Then
                    Return ResourcesUtil.GetString(STR_OUTLET_COLDSIDE_HIGHER_THAN_INLET_CALCULATED)
                Else
                    Return ResourcesUtil.GetString(STR_OUTLET_COLDSIDE_HIGHER_THAN_INLET)
                End If
            End If
        End If

        ' The network bound is only checked when the cold stream does not precede a merging
        ' point.
        If Not x.Network.PrecedesMergingPoint(x.ColdStream) Then
            Dim minimalTempLimit As Temperature = x.Network.GetStreamToutBound(x.ColdStream.GUID)
            'If the matrix containes a minimum Delta T between those two streams, we can verify the limits of this stream
            'otherwise, we do not have access temperature limit, reaction stream for example
            If UnitUtil.AreValidNumbers(x.ColdTout, minimalTempLimit) Then
                ' Fails only when the outlet is strictly above the bound from GetStreamToutBound.
                If Math.Round(minimalTempLimit.Value(Temperature.Unit.Celsius), 5) < Math.Round(x.ColdTout.Value(Temperature.Unit.Celsius), 5) Then
                    If x.Unknowns.IsOn(ExchangerEditorUknowns.UnknownFlags.ColdTout) Then
                        Return ResourcesUtil.GetString(STR_OUTLET_COLDSIDE_LOWER_THAN_LIMIT_CALCULATED)
                    Else
                        Return ResourcesUtil.GetString(STR_OUTLET_COLDSIDE_LOWER_THAN_LIMIT)
                    End If
                End If
            End If
        End If

        ' Runs last because every comparison above needs ColdTout to be valid. An empty outlet
        ' skips them all and is reported here.
        If Not UnitUtil.IsValidNumber(x.ColdTout) Then
            Return ResourcesUtil.GetString(STR_SPECIFY_VALUE_OUTLET_COLDSIDE)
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
