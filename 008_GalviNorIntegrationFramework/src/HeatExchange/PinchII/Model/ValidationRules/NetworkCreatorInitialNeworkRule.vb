Imports GalviNor.Integration.Framework.BaseFramework.WpfBinding
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model.NetworkOptimization
Imports GalviNor.Integration.LanguageResources

Namespace HeatExchange.PinchII.Model.ValidationRules

    ''' <summary>
    ''' This class will validate the initial network
    ''' selected for the network creator
    ''' </summary>
    ''' <remarks></remarks>
    Public Class NetworkCreatorInitialNeworkRule
        Inherits PropertyValidationRule
#Region "constants"
        'Error
        Private Const STR_INITIAL_NETWORK_NOT_BALANCED As Integer = 14089
#End Region

#Region "Properties"
        ''' <summary>
        ''' One shared instance serves every binding; the rule keeps no state besides this field, so
        ''' sharing it is enough.
        ''' </summary>
        Private Shared _Instance As NetworkCreatorInitialNeworkRule = Nothing

#End Region


        Private Sub New()
            MyBase.New()

        End Sub

        ''' <summary>
        ''' Get validator (Singleton)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function GetValidator() As NetworkCreatorInitialNeworkRule
            If _Instance Is Nothing Then
                _Instance = New NetworkCreatorInitialNeworkRule()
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
            Dim tmpStream As NetworkCreator = TryCast(Value, NetworkCreator)
            If tmpStream Is Nothing Then Return "" ' by default we do not send an error.

            ' An initial network that has not been chosen is accepted; only a chosen network that
            ' is not balanced is reported.
            If tmpStream.InitialNetworkForRetrofitOptions Is Nothing Then
                Return ""
            End If
            If Not tmpStream.InitialNetworkForRetrofitOptions.Balanced Then
                Return ResourcesUtil.GetString(STR_INITIAL_NETWORK_NOT_BALANCED)
            End If
            Return ""
        End Function

        ''' <summary>
        ''' This rule reports nothing at message or warning level, so only ValidateError can flag
        ''' the initial network.
        ''' </summary>
        Public Overrides Function ValidateMessage(value As Object) As String
            Return ""
        End Function

        Public Overrides Function ValidateWarning(value As Object) As String
            Return ""
        End Function

    End Class
End Namespace
