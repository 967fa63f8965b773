' Offers one load-redistribution retrofit option for any network. It ignores the pinching
' exchangers and wraps a clone of the network, so the caller's network is not edited. The option
' carries Guid.Empty in place of an exchanger GUID. Callers reach the single instance through
' GetInstance.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.Model
    Partial Public Class LoadDistributionDetector
        Inherits ChangeDetector
        Private Shared _Instance As LoadDistributionDetector
        Private Sub New()
        End Sub

        Public Overrides Function DetectsChanges(ByVal network As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.ADesignNetwork, ByVal pinchingExchangers As IEnumerable(Of System.Guid)) As IEnumerable(Of GalviNor.Integration.Framework.HeatExchange.PinchII.Model.RetrofitOption)
            Dim retrofitOptions As New List(Of RetrofitOption)
            Dim net As ADesignNetwork = CloneNetwork(network)
            Return New List(Of GalviNor.Integration.Framework.HeatExchange.PinchII.Model.RetrofitOption)({New RetrofitOption(net, RetrofitChanges.LoadRedistribution, Guid.Empty)})


        End Function
        ''' <summary>
        ''' Creates the only instance on the first call and returns that same object afterwards; the
        ''' private constructor leaves no other way to get one.
        ''' </summary>
        Public Shared Function GetInstance() As LoadDistributionDetector
            If _Instance Is Nothing Then
                _Instance = New LoadDistributionDetector
            End If
            Return _Instance
        End Function
    End Class
End Namespace
