' Declares what a boiler form needs from its controller: boiler calculations, deaerator and
' feedwater lookups, copies between the base and proposed cases, and loading of the diagram. Many
' members take an IsProposed flag, which picks the proposed case when True and the base case when
' False. The form receives deaerators either by position or by name within the chosen case.
Imports GalviNor.Combustion
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.Boiler_Room.Diagram_Viewer
Imports GalviNor.Integration.Framework.HeatExchange.Stream.BoilerStreams
Imports GalviNor.Units

Namespace Boiler_Room

    ''' <summary>
    ''' What the boiler form asks of its controller: the boiler's results, its deaerator and
    ''' feedwater, copies between the cases and the diagram.
    ''' </summary>
    Public Interface IBoilerFormController
        Inherits IGenericFormController
        Function AddNewDeaerator(Optional ByVal FeedwaterName As String = "") As BaseFramework.CustomControl.StructInput
        Function BoilerCalculateActualResult(ByVal Boiler As IBoiler, ByVal IsProposed As Boolean) As structBoilerActualResults
        Sub BoilerChildForm_LinkUpdated(ByVal LinkName As String, ByVal IsProposed As Boolean)
        Sub BoilerConvertCO(ByVal Boiler As Boiler_System.IBoiler, ByVal NewValue As CombustionAirCO)
        Function BoilerFeedWaterTemperatureFromDeaeratorIfPresent(ByVal Boiler As IBoiler, ByVal IsProposed As Boolean) As Temperature
        Function CalculateBoilerFeedwaterFinalTemperature(ByVal Boiler As IBoiler, ByVal IsProposed As Boolean) As Temperature
        Function CalculateBoilerFuelFlow(ByVal Boiler As IBoiler, ByVal IsProposed As Boolean) As MassFlow
        ''' <summary>
        ''' Copies the named feedwater stream from the base case to the proposed case. The next
        ''' member copies in the opposite direction.
        ''' </summary>
        Sub CopyFeedwaterBaseToProposed(ByVal Name As String)
        Sub CopyFeedwaterProposedToBase(ByVal Name As String)
        Function GenerateDeaeratorNameList(ByVal IsProposed As Boolean) As IEnumerable(Of String)
        Function GenerateFeedwaterStreamNames(ByVal IsProposed As Boolean) As List(Of String)
        ''' <summary>
        ''' Returns the concrete Boiler type, while the calculation members take the IBoiler
        ''' interface.
        ''' </summary>
        Function GetBoiler(ByVal Index As Integer, ByVal IsProposed As Boolean) As Boiler_System.Boiler
        ''' <summary>
        ''' Deaerators can be fetched by index or by name within one case. GetDeaeratorIndex turns a
        ''' name into the index this overload expects.
        ''' </summary>
        Function GetDeaerator(ByVal index As Integer, ByVal IsProposed As Boolean) As Deaerator
        Function GetDeaerator(ByVal Name As String, ByVal IsProposed As Boolean) As Deaerator
        Function GetDeaeratorIndex(ByVal Name As String, ByVal IsProposed As Boolean) As Integer
        ReadOnly Property HeatRecoveryTunnel As HeatExchange.HeatRecovery.Tunnel.IBoilerToHRTunnel
        Sub LoadDeaerator(ByVal Name As String, Optional ByVal open As Boolean = True)
        ''' <summary>
        ''' Every object parameter is ByRef, so the implementation can assign the viewer, the form
        ''' and both cases' boiler, deaerator and feedwater back into the caller's variables.
        ''' </summary>
        Sub LoadDiagram(ByRef diagramViewer As frmDiagramViewer, ByVal Name As String, ByRef boilerFrm As frmBoiler, ByRef baseBoiler As IBoiler, ByRef baseDeaerator As IDeaerator, ByRef BaseFeedwater As FeedwaterStream, ByRef ProposedBoiler As IBoiler, ByRef ProposedDeaerator As IDeaerator, ByRef ProposedFeedwater As FeedwaterStream)
        Sub ResetBoilerResultCache()
        Sub ShowGeneralInformation(ByVal TabIndex As Integer)
        Sub ShowHeatRecoveryStream(ByVal Name As String)
        Sub NewStream()
    End Interface

End Namespace
