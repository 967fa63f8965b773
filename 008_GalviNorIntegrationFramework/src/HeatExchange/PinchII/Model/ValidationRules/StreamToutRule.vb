Imports GalviNor.Integration.Framework.BaseFramework.WpfBinding
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units

Namespace HeatExchange.PinchII.Model.ValidationRules

    ''' <summary>
    ''' This class will validate the value entered for the
    ''' stream FinalTemperature
    ''' </summary>
    ''' <remarks></remarks>
    Public Class StreamToutRule
        Inherits PropertyValidationRule
#Region "constants"
        'Error
        Private Const STR_INLET_MUST_BE_HIGHER_THAN_OUTLET As Integer = 14135
        Private Const STR_SPECIFY_FINAL_TEMPERATURE As Integer = 14150
#End Region


#Region "Properties"
        Private Shared _Instance As StreamToutRule = Nothing
#End Region


        Private Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Get validator (Singleton)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function GetValidator() As StreamToutRule
            If _Instance Is Nothing Then
                _Instance = New StreamToutRule()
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
            Dim tmpStream As PinchStream = TryCast(Value, PinchStream)
            If tmpStream Is Nothing Then Return "" ' by default we do not send an error.
            ' Only effluent stream groups are held to a final temperature no higher than the
            ' initial one. All other streams are checked only for a missing value.
            If TypeOf (tmpStream) Is EffluentStreamGroup Then
                If UnitUtil.AreValidNumbers(New AMeasure() {tmpStream.InitialTemperature, tmpStream.FinalTemperature}) Then
                    ' Compared in Celsius without rounding, so equal temperatures pass and any
                    ' excess, however small, is reported.
                    If tmpStream.FinalTemperature.Value(Temperature.Unit.Celsius) > tmpStream.InitialTemperature.Value(Temperature.Unit.Celsius) Then
                        Return ResourcesUtil.GetString(STR_INLET_MUST_BE_HIGHER_THAN_OUTLET)
                    End If
                End If
            End If

            ' The range check above needs both numbers to be valid, so a missing final temperature
            ' always reaches this line.
            If Not UnitUtil.IsValidNumber(tmpStream.FinalTemperature) Then
                Return ResourcesUtil.GetString(STR_SPECIFY_FINAL_TEMPERATURE)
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
