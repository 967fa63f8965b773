Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports System.Collections.Generic
Imports GalviNor.Integration.Framework.HeatExchange.Stream

Namespace HeatExchange.HeatRecovery.Tunnel

    ''' <summary>
    ''' Boiler side of the link to heat recovery. The inherited model hash code shows when generated
    ''' feedwater lists are out of date.
    ''' </summary>
    Public Interface IBoilerToHRTunnel
        Inherits IUtilityControllerToHRTunnel

        Function CreateNewFeedwaterStream() As BaseFramework.CustomControl.StructInput
        Function GenerateFeedwaterStreamNames(ByVal IsProposed As Boolean) As List(Of String)
        ''' <summary>
        ''' Generation takes the case flag, while CreateNewFeedwaterStream does not.
        ''' </summary>
        Function GenerateHeatExchangers(ByVal IsProposed As Boolean) As ExchangerList

        ''' <summary>
        ''' The feedwater stream of a name and its make-up and condensate-return streams (by their
        ''' own name or their feedwater's); Nothing when the case has none.
        ''' </summary>
        Function GetFeedwaterStream(ByVal Name As String, ByVal IsProposed As Boolean) As BoilerStreams.FeedwaterStream
        Function GetMakeUpStream(ByVal IsProposed As Boolean, Optional ByVal MakeUpName As String = "", Optional ByVal FeedwaterName As String = "") As BoilerStreams.MakeUpStream
        Function GetCondensateReturnStream(ByVal IsProposed As Boolean, Optional ByVal CondensateReturnName As String = "", Optional ByVal FeedwaterName As String = "") As BoilerStreams.CondensateReturnStream

    End Interface

End Namespace
