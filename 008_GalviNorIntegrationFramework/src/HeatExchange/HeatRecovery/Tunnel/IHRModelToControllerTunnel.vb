' Calls the heat-recovery model makes on its controller. Per stream and case, it asks for the
' maximum temperature, initial temperature, flow rate, type and substance. It also covers NTU
' calculation and calculator refresh by equipment name, logging from a validation stack, and
' lookups by name and case. CalculateStreamFlowrate returns Object, so callers convert the result
' themselves.
Imports System.Collections.Generic
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Substance
Imports GalviNor.Units

Namespace HeatExchange.HeatRecovery.Tunnel
    Public Interface IHRModelToControllerTunnel
        Inherits Controller.ITunnel

        Function CalculateMaxTemperature(ByVal StreamName As String, ByVal EquipmentName As String, ByVal IsProposed As Boolean) As Temperature
        Function CalculateNTU(ByVal EquipmentName As String) As Temperature
        Function CalculateStreamFlowrate(ByVal Stream As HeatRecoveryStream, ByVal IsProposed As Boolean) As Object
        Function GetStreamInitialTemperature(ByVal Stream As HeatRecoveryStream, ByVal IsProposed As Boolean) As Temperature
        Function GetStreamType(ByVal Stream As HeatRecoveryStream, ByVal IsProposed As Boolean) As StreamType.enumStreamType
        Function GetStreamSubstance(ByVal Stream As HeatRecoveryStream, ByVal IsProposed As Boolean) As ASubstance
        Sub AddErrorLog(ByVal ValidationItems As Stack(Of ValidationItem))
        Sub UpdateNTUCalculator(ByVal EquipmentName As String)
        ''' <summary>
        ''' This has the same signature as GetHeatingEquipmentDelegate, so the method can be passed
        ''' where that delegate is expected.
        ''' </summary>
        Function GetHeatingEquipment(ByVal Name As String, ByVal IsProposed As Boolean) As BaseEquipment
        Function GetHeatRecoveryStream(ByVal Name As String, ByVal IsProposed As Boolean) As BaseEquipment

    End Interface
End Namespace
