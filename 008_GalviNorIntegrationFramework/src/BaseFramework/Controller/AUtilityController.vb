Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.Reporting
Imports GalviNor.Integration.Framework.BaseFramework.Service


Namespace BaseFramework.Controller
''' <summary>
''' Base class of the utility controllers
''' </summary>
''' <remarks></remarks>
<Serializable()> _
Public MustInherit Class AUtilityController
    Inherits ABaseProposedController
    Implements IUtilityController


#Region " Class Property Declaration "

#End Region

#Region " Class Constructor Declaration "

    ''' <summary>
    ''' Create a new instance of the AUtilityController
    ''' </summary>
    ''' <param name="MainController">This instance of the controller parent of the module</param>
    ''' <remarks></remarks>
    Protected Sub New(ByRef MainController As BaseMainController)
        MyBase.New(MainController)
    End Sub

#End Region

#Region " Class Methods Implementations "

    ''' <summary>
    ''' Return the max temperature on the basics and proposed case
    ''' </summary>
    ''' <param name="StreamName"></param>
    ''' <param name="EquipmentName"></param>
    ''' <param name="IsProposedCase"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>

    Public MustOverride Function CalculateTMax(StreamName As String, EquipmentName As String, IsProposedCase As Boolean) As Units.Temperature Implements IUtilityController.CalculateTMax
    ''' <summary>
    ''' Outlet temperatures from the NTU calculator. The AComplexUtilityController implementations
    ''' return Decimal.MaxValue when they have no result.
    ''' </summary>
    Public MustOverride Function CalculateNTU_EquipmentTout(EquipmentName As String) As Units.Temperature Implements IUtilityController.CalculateNTU_EquipmentTout
    Public MustOverride Function CalculateNTU_StreamTout(EquipmentName As String) As Units.Temperature Implements IUtilityController.CalculateNTU_StreamTout
    ''' <summary>
    ''' AUtilityController method used to find all equipments and create hxloop(exchanger) for NTUhxloop 
    ''' </summary>
    ''' <param name="IsProposed"></param>
    ''' <remarks></remarks>
    Public MustOverride Function GenerateHeatExchangers(IsProposed As Boolean) As HeatExchange.HeatExchanger.ExchangerList Implements IUtilityController.GenerateHeatExchangers

    ''' <summary>
    '''  Returns a list of available heating equipment with defined NTU Calculator as an AHRExchanger
    ''' </summary>
    ''' <param name="IsProposed"></param>
    ''' <returns>a list of AHRExchanger</returns>
    ''' <remarks></remarks>
    Public MustOverride Function GenerateAvailableHeatingEquipments(IsProposed As Boolean) As List(Of HeatExchange.Stream.Exchanger.AHRExchanger) Implements IUtilityController.GenerateAvailableHeatingEquipments

    ''' <summary>
    ''' Returns a List of String representing this utility Equipment available stream name that match the specified HeatRecoveryStream
    ''' </summary>
    ''' <param name="StreamName">Stream to match for StreamName</param>
    ''' <param name="IsProposedCase"></param>
    ''' <returns>List of String</returns>
    ''' <remarks>see GalviNor.Integration.Framework.Heatexchange.HeatExchanger.ExchangerList.GetFilteredListByMatchingStream</remarks>
    Public MustOverride Function GenerateUtilityEquipmentList(StreamName As String, IsProposedCase As Boolean) As List(Of String) Implements IUtilityController.GenerateUtilityEquipmentList
    ''' <summary>
    ''' Called when a heat recovery stream changes. IsProposed selects the proposed case when True
    ''' and the base case when False.
    ''' </summary>
    Public MustOverride Sub OnHeatRecoveryStreamUpdated(Name As String, Stream As HeatExchange.Stream.HeatRecoveryStream, IsProposed As Boolean) Implements IUtilityController.OnHeatRecoveryStreamUpdated
#End Region

#Region "  Class Event Declarations "

    ''' <summary>
    ''' Raised when a stream is updated on this utility models
    ''' </summary>
    ''' <remarks></remarks>
    Public Event UpdateStream(StreamName As String, IsProposed As Boolean) Implements IUtilityController.UpdateStream

#End Region

#Region " Class Method Declarations "

    ''' <summary>
    ''' Shows the default form
    ''' </summary>
    ''' <remarks></remarks>
    Public MustOverride Sub ShowDefaultForm() Implements IUtilityController.ShowDefaultForm

    ''' <summary>
    ''' Returns the names of Heat Recovery Streams from the Main Controller for the requested case
    ''' </summary>
    ''' <param name="IsProposed"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GenerateHeatRecoveryStreamsNames(IsProposed As Boolean) As List(Of String) Implements IUtilityController.GenerateHeatRecoveryStreamsNames
        ' Needs _MainController to be set. This method does not check for Nothing, unlike the
        ' AUIController members.
        Return _MainController.GenerateHeatRecoveryStreamsNames(IsProposed)
    End Function

    ''' <summary>
    ''' A VB event can only be raised by its declaring class, so subclasses raise UpdateStream
    ''' through this method.
    ''' </summary>
    Protected Sub RaiseUpdateStream(StreamName As String, IsProposed As Boolean)
        RaiseEvent UpdateStream(StreamName, IsProposed)
    End Sub


#End Region


End Class

End Namespace
