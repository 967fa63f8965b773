' Calls the heat-recovery view makes on its controller. It asks whether a stream can be copied
' between the base and proposed cases and lists exchangers. It reads and changes which boilers and
' deaerators are linked to a feedwater stream, and fetches make-up and condensate-return streams.
Imports System.Collections.Generic
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger

Namespace HeatExchange.HeatRecovery.Tunnel
    Public Interface IHRViewToControllerTunnel
        Inherits Controller.ITunnel

        Function CanCopyFromBaseToProposed(ByVal StreamName As String) As Boolean
        Function CanCopyFromProposedToBase(ByVal StreamName As String) As Boolean
        ''' <summary>
        ''' Two overloads: one reads a given model, passed ByRef so the callee may replace it; the
        ''' other picks the model by case flag.
        ''' </summary>
        Function GetAllExchangers(ByRef Model As HeatRecoveryModel) As List(Of AHRExchanger)
        Function GetAllExchangers(ByVal IsProposed As Boolean) As List(Of AHRExchanger)
        Function GetLinkedBoilersInfo(ByVal FeedwaterName As String, ByVal Model As HeatRecoveryModel) As Dictionary(Of String, LinkedEquipmentInfo)
        Function GetLinkedDeaeratorsInfo(ByVal FeedwaterName As String, ByVal Model As HeatRecoveryModel) As Dictionary(Of String, LinkedEquipmentInfo)
        Sub LinkEquipmentToFeedwater(ByVal EquipmentName As String, ByVal FeedwaterName As String, ByVal IsLinked As Boolean, ByVal Model As HeatRecoveryModel)
        Function GetMakeUpStream(ByVal IsProposed As Boolean, Optional ByVal MakeUpName As String = "", Optional ByVal FeedwaterName As String = "") As Stream.BoilerStreams.MakeUpStream
        Function GetCondensateReturnStream(ByVal IsProposed As Boolean, Optional ByVal CondensateReturnName As String = "", Optional ByVal FeedwaterName As String = "") As Stream.BoilerStreams.CondensateReturnStream

    End Interface
End Namespace
