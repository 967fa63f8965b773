' Validates the two existing temperature differences of an exchanger being edited. ValidateError
' rejects a negative value in either one. ValidateMessage, only for an OriginalNetwork, compares
' each against the DTmin stored for the exchanger's cold and hot stream groups and returns a text
' when one falls below it. Each method returns the first text that applies, or an empty string,
' and GetValidator hands out one shared instance.
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.WpfBinding
Imports GalviNor.Units

Namespace HeatExchange.PinchII.Model.ValidationRules
Public Class ExchangerDTRule
    Inherits PropertyValidationRule

#Region "String Table Indices"

    ''' <summary>
    ''' Resource keys for ResourcesUtil.GetString; the first is returned by ValidateMessage, the
    ''' second by ValidateError.
    ''' </summary>
    Private Const STR_EXISTING_DT_LOWER_THAN_SELECTED As Int32 = 14037
    Private Const STR_EXISTING_DT_HIGHER_THAN_ZERO As Int32 = 14038

#End Region

    ' The implementation follows the singleton pattern
    Private Shared _Instance As ExchangerDTRule = Nothing

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Lazily creates the single instance and returns it on every call.
    ''' </summary>
    Public Shared Function GetValidator() As ExchangerDTRule
        If _Instance Is Nothing Then
            _Instance = New ExchangerDTRule
        End If
        Return _Instance
    End Function

    ''' <summary>
    ''' Validates the given element.
    ''' </summary>
    ''' <returns>Empty string if the value is valid, the error message otherwise</returns>
    Public Overrides Function ValidateError(ByRef Value As Object) As String
        Dim x As ExchangerEditorCalculator = TryCast(Value, ExchangerEditorCalculator)
        If x Is Nothing Then Return String.Empty
        If x.Network Is Nothing Then Return String.Empty

        'Only accept positive value for the dt
        If UnitUtil.IsValidNumber(x.ExistingDT1) Then
            ' Zero passes; only a strictly negative Celsius difference is rejected, and
            ' ExistingDT1 is checked before ExistingDT2.
            If x.ExistingDT1.Value(DeltaTemperature.Unit.Celsius) < 0 Then
                Return ResourcesUtil.GetString(STR_EXISTING_DT_HIGHER_THAN_ZERO)
            End If
        End If

        If UnitUtil.IsValidNumber(x.ExistingDT2) Then
            If x.ExistingDT2.Value(DeltaTemperature.Unit.Celsius) < 0 Then
                Return ResourcesUtil.GetString(STR_EXISTING_DT_HIGHER_THAN_ZERO)
            End If
        End If

        Return String.Empty
    End Function

    Public Overrides Function ValidateMessage(value As Object) As String

        Dim x As ExchangerEditorCalculator = TryCast(value, ExchangerEditorCalculator)
        If x Is Nothing Then Return String.Empty
        If x.Network Is Nothing Then Return String.Empty
        ' Other network types get no DTmin comparison.
        If TypeOf x.Network Is OriginalNetwork = False Then Return String.Empty

        Dim coldStream As StreamGroup = Nothing
        Dim hotStream As StreamGroup = Nothing

        x.Network.NetworkItems.TryGetValue(x.HotStream.StreamGroupId, hotStream)
        x.Network.NetworkItems.TryGetValue(x.ColdStream.StreamGroupId, coldStream)
        ' Both groups must be found by TryGetValue, since the matrix is keyed by their GUIDs.
        If hotStream Is Nothing OrElse coldStream Is Nothing Then Return String.Empty
        'If no DTMin, then we don t compare with anything
        If x.Network.DTMinMatrix.ContainsKey(coldStream.GUID) = False Then Return String.Empty
        ' The matrix is indexed by cold GUID first, then hot GUID; checking both keys first means
        ' the indexer below is only reached with keys that are present.
        If x.Network.DTMinMatrix(coldStream.GUID).ContainsKey(hotStream.GUID) = False Then Return String.Empty

        'Retreive a copy of the DT
        Dim currentDTmin = CType(x.Network.DTMinMatrix(coldStream.GUID)(hotStream.GUID).Clone, DeltaTemperature)
        If Not UnitUtil.IsValidNumber(currentDTmin) Then Return String.Empty

        'Validate the Existing DT. Cant be lower than the DTMin
        If UnitUtil.IsValidNumber(x.ExistingDT1) Then
            ' Compared at one decimal: an existing DT of 9.96 rounds to 10.0 and passes a DTmin of
            ' 10.0, while 9.94 rounds to 9.9 and returns the message.
            If Math.Round(x.ExistingDT1.Value(DeltaTemperature.Unit.Celsius), 1) < Math.Round(currentDTmin.Value(DeltaTemperature.Unit.Celsius), 1) Then
                Return ResourcesUtil.GetString(STR_EXISTING_DT_LOWER_THAN_SELECTED)
            End If
        End If

        'Validate the Existing DT. Cant be lower than the DTMin
        If UnitUtil.IsValidNumber(x.ExistingDT2) Then
            If Math.Round(x.ExistingDT2.Value(DeltaTemperature.Unit.Celsius), 1) < Math.Round(currentDTmin.Value(DeltaTemperature.Unit.Celsius), 1) Then
                Return ResourcesUtil.GetString(STR_EXISTING_DT_LOWER_THAN_SELECTED)
            End If
        End If

        Return String.Empty

    End Function

    Public Overrides Function ValidateWarning(ByVal value As Object) As String
        Return String.Empty
    End Function
End Class
End Namespace
