' Gives access by name to feedwater stream names and heat-recovery streams, using IsProposed to
' pick the set. ShowHeatRecoveryStream alone takes no such flag.
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Units

Namespace Boiler_Room
    Public Interface IStreamViewer
        Function GenerateFeedwaterStreamNames(ByVal IsProposed As Boolean) As List(Of String)

        Sub UpdateHeatRecoveryStream(ByVal Name As String, ByVal IsProposed As Boolean)
        Sub ShowHeatRecoveryStream(ByVal Name As String)

        Function GetHeatRecoveryStream(ByVal Name As String, ByVal IsProposed As Boolean) As HeatRecoveryStream

    End Interface

End Namespace
