' Extends the utility controller tunnel with lookups a furnace needs. Given a stream name and a
' flag that selects the proposed or the base case, it returns the load stream type, initial
' temperature, flow, substance or heat recovery stream. It also reports whether a stream may be
' copied between base and proposed, adds a heat recovery stream and shows one by name.
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery.Tunnel
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.Stream.StreamType
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Substance
Imports GalviNor.Units

Namespace ThermalEquipment
    Public Interface IHRToFurnaceTunnel
        Inherits IHRToUtilityControllerTunnel


        Function GetFurnaceLoadStreamType(Name As String, IsProposed As Boolean) As enumStreamType
        Function GetStreamInitialTemperature(Name As String, IsProposed As Boolean) As Temperature
        Function GetStreamFlowRate(Name As String, IsProposed As Boolean) As MassFlow
        Function GetStreamSubstance(Name As String, IsProposed As Boolean) As ASubstance
        Function CanCopyStreamFromBaseToProposed(ByVal StreamName As String) As Boolean
        Function CanCopyStreamFromProposedToBase(ByVal StreamName As String) As Boolean

        Function GetHeatRecoveryStream(Name As String, IsProposed As Boolean) As HeatExchange.Stream.HeatRecoveryStream
        Sub AddNewHeatRecoveryStream()
        Sub ShowHeatRecovery(Name As String)
    End Interface

End Namespace
