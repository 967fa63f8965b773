' Declares the tunnel a heat recovery controller uses to reach boiler room data: feedwater flows
' and linked boilers and deaerators, equipment lookup and linking by name, feedwater temperature
' for a boiler, and blowdown heat exchange results. Every member declared here takes an IsProposed
' flag, so callers choose the case on each call.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery.Tunnel
Imports GalviNor.Units

Namespace Boiler_Room
''' <summary>
''' Feedwater queries are keyed by feedwater name and case. Linked equipment is returned as a
''' dictionary keyed by string.
''' </summary>
Public Interface IHRToBoilerTunnel
    Inherits IHRToUtilityControllerTunnel

    ''' <summary>
    ''' Returns linked equipment keyed by string, with LinkedEquipmentInfo per entry;
    ''' GetDeaeratorsLinkedToFeedwaterInfo has the same shape.
    ''' </summary>
    Function GetBoilersLinkedToFeedwaterInfo(ByVal FeedwaterName As String, ByVal IsProposed As Boolean) As Dictionary(Of String, LinkedEquipmentInfo)
    Function GetCondensateReturnFlowrate(ByVal FeedwaterName As String, ByVal IsProposed As Boolean) As Units.MassFlow
    Function GetDeaeratorsLinkedToFeedwaterInfo(ByVal FeedwaterName As String, ByVal IsProposed As Boolean) As Dictionary(Of String, LinkedEquipmentInfo)
    Function GetMakeUpFlowrate(ByVal FeedwaterName As String, ByVal IsProposed As Boolean) As Units.MassFlow
    ''' <summary>
    ''' IsLinked chooses whether the equipment is linked to or unlinked from the feedwater.
    ''' </summary>
    Sub LinkEquipmentToFeedwater(ByVal EquipmentName As String, ByVal FeedwaterName As String, ByVal IsLinked As Boolean, ByVal IsProposed As Boolean)
    Function GetEquipment(ByVal Name As String, ByVal IsProposed As Boolean) As BaseEquipment
    Sub LinkUpdated(ByVal LinkName As String, ByVal IsProposed As Boolean)
    Function BoilerFeedWaterTemperatureFromDeaeratorIfPresent(ByVal Boiler As IBoiler, ByVal IsProposed As Boolean) As Temperature
    ''' <summary>
    ''' Flash and liquid heat exchanges are separate calls, like IBlowdown's BlowdownFlash and
    ''' BlowdownLiquid properties; all three blowdown members take the same MaxTemperature flag.
    ''' </summary>
    Function BlowdownFlashHeatExchange(ByVal Blowdown As Blowdown_System.IBlowdown, ByVal IsProposed As Boolean, ByVal MaxTemperature As Boolean) As Combustion.HeatExchangerCalculationResults
    Function BlowdownColdStreamTemperatureOut(ByVal Blowdown As Blowdown_System.IBlowdown, ByVal IsProposed As Boolean, ByVal MaxTemperature As Boolean) As Decimal
    Function BlowdownLiquidHeatExchange(ByVal Blowdown As Blowdown_System.IBlowdown, ByVal IsProposed As Boolean, ByVal MaxTemperature As Boolean) As Combustion.HeatExchangerCalculationResults
End Interface
End Namespace
