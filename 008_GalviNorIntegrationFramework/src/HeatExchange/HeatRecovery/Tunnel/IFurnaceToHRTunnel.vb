' Furnace-side access to heat-recovery streams: for a furnace name and case it creates, and later
' returns, the combustion-air, furnace-load and other-air streams. The Create subs return nothing,
' so the new stream is reached through the matching Get function.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.Stream.FurnaceStreams

Namespace HeatExchange.HeatRecovery.Tunnel
    Public Interface IFurnaceToHRTunnel
        Inherits IUtilityControllerToHRTunnel

        Sub CreateNewCombustionAirStream(ByVal FurnaceName As String, ByVal IsProposed As Boolean)
        Sub CreateNewFurnaceLoadStream(ByVal FurnaceName As String, ByVal IsProposed As Boolean)
        Sub CreateNewOtherAirStream(ByVal FurnaceName As String, ByVal IsProposed As Boolean)

        Function GetCombustionAirStream(ByVal FurnaceName As String, ByVal IsProposed As Boolean) As CombustionAirStream
        Function GetFurnaceLoadStream(ByVal FurnaceName As String, ByVal IsProposed As Boolean) As FurnaceLoadStream
        Function GetOtherAirStream(ByVal FurnaceName As String, ByVal IsProposed As Boolean) As OtherAirStream

    End Interface
End Namespace
