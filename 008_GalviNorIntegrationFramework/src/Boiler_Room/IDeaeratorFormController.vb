' Declares what the deaerator form needs from its controller. It covers feedwater handling, stream
' viewing, generic equipment commands, boiler lookup by index and deaerator results. Most members
' take IsProposed to choose between the proposed and base sets. Importing System.Windows.Forms and
' naming frmDeaerator ties this contract to that Windows Forms form.
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Units
Imports System.Windows.Forms
Namespace Boiler_Room
Public Interface IDeaeratorFormController
    Inherits ICanAddNewFeedwater, IStreamViewer, IGenericFormController
    Sub Deaerator_FeedWaterLinkUpdated(ByVal IsProposed As Boolean)
    Function BoilerName(ByVal Index As Integer, ByVal IsProposed As Boolean) As String

    ''' <summary>
    ''' Besides the deaerator and the set, takes whether at least one boiler is checked.
    ''' </summary>
    Function DeaeratorCalculateActualResults(ByVal Deaerator As IDeaerator, ByVal AtLeastOneBoilerChecked As Boolean, ByVal IsProposed As Boolean) As structDeaeratorActualResults

    ''' <summary>
    ''' Copies a feedwater between the two sets by name, one method for each direction.
    ''' </summary>
    Sub CopyFeedwaterBaseToProposed(ByVal Name As String)
    Sub CopyFeedwaterProposedToBase(ByVal Name As String)

    Sub UpdateBoilerList(ByVal frm As frmDeaerator, ByVal IsProposed As Boolean)


    ''' <summary>
    ''' Returns the concrete Boiler class, while CalculateBoilerFeedwaterFinalTemperature accepts
    ''' any IBoiler.
    ''' </summary>
    Function GetBoiler(ByVal Index As Integer, ByVal IsProposed As Boolean) As Boiler_System.Boiler
    Function GenerateDeaeratorNameList(ByVal IsProposed As Boolean) As IEnumerable(Of String)
    Function CalculateBoilerFeedwaterFinalTemperature(ByVal Boiler As IBoiler, ByVal IsProposed As Boolean) As Temperature
    Function GetFeedWaterIndex(ByVal Name As String, ByVal IsProposed As Boolean) As Integer
    ''' <summary>
    ''' Default property: controller(True) gives the proposed deaerators, controller(False) the base ones.
    ''' </summary>
    Default ReadOnly Property Deaerators(ByVal IsProposed As Boolean) As Deaerators
End Interface
End Namespace
