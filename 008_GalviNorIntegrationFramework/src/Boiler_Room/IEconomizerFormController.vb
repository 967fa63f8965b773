' Declares what the economizer form needs from its controller. It covers generic commands and
' stream viewing, adding economizers, listing and showing heat-recovery streams and economizer
' results. IsProposed picks the proposed or base set.
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.Boiler_Room.Economizer_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System

Namespace Boiler_Room
Public Interface IEconomizerFormController
    Inherits IGenericFormController, IStreamViewer
    Function AddNewEconomizer() As BaseFramework.CustomControl.StructInput
    Sub AddNextEconomizer(ByVal Name As String, ByVal frm As IBoilerForm, ByVal IsProposed As Boolean)
    ''' <summary>
    ''' Picks the stream by name alone, with no IsProposed flag; OpenBeside defaults to False.
    ''' </summary>
    Sub ShowHeatRecovery(ByVal StreamName As String, Optional ByVal OpenBeside As Boolean = False)
    Function GenerateHeatRecoveryStreamsNames(ByVal IsProposed As Boolean) As IEnumerable(Of String)

    Function EconomizerCalculateActualResults(ByVal Economizer As IEconomizer, ByVal Stream As HeatRecoveryStream, ByVal BoilerOrDeaeratorChecked As Boolean, ByVal IsProposed As Boolean) As structEconomizerActualResults
    Function IsEconomizerLinkedToConnector(ByVal Economizer As IEconomizer, ByVal IsProposed As Boolean) As Boolean

    ''' <summary>
    ''' Not a default property, unlike Deaerators, so callers must name Economizers(IsProposed).
    ''' </summary>
    ReadOnly Property Economizers(ByVal IsProposed As Boolean) As Economizers
End Interface
End Namespace
