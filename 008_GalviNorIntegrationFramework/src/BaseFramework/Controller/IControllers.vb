' Declares the contracts that views, results builders and module controllers program against.
' IController and ITunnel are empty markers, and the tunnel interfaces derive from ITunnel. The
' rest are separate capabilities (equipment, reports, UI, base/proposed, utility, streams), so a
' controller takes on only the ones it offers. Equipment, forms and streams are addressed by name
' strings. Many members take an IsProposed flag that picks the proposed case when True and the
' base case otherwise. The three Namespace blocks all add to the same namespace.
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Util.Form

Namespace BaseFramework.Controller

    ''' <summary>
    ''' A controller of the program: the main controller and each module controller under it.
    ''' Callers only test and cast it to the controller interfaces below.
    ''' </summary>
    Public Interface IController
    End Interface

    ''' <summary>
    ''' A way between two module controllers, handed out by the main controller's
    ''' GetInterControllerTunnel(From, To).
    ''' </summary>
    Public Interface IInterControllerTunnel
        Inherits ITunnel
    End Interface

    ''' <summary>
    ''' What a module's results builder may ask of its controller.
    ''' </summary>
    Public Interface IUtilityResultsBuilderToControllerTunnel
        Inherits IResultsBuilderToControllerTunnel
        ''' <summary>
        ''' One model per case, both settable, matching the base/proposed pairing used by
        ''' IBaseProposedController.
        ''' </summary>
        Property ModelBase() As Model.AUtilityModel
        Property ModelProposed() As Model.AUtilityModel
    End Interface

    ''' <summary>
    ''' A controller that owns a collection of equipment: validation, delete, rename, show and
    ''' equipment reports.
    ''' </summary>
    Public Interface IEquipmentsController
        ''' <summary>
        ''' Carries only the new equipment's name; the event of the same name on IControllerStream
        ''' also carries the equipment, the current form and a flag.
        ''' </summary>
        Event NewEquipmentCreated(ByVal Name As String)
        Property ResultsBuilder() As AResultsBuilder
        Property UnitManager() As AUnitManager
        ''' <summary>
        ''' ErrorStack is optional and is Nothing when omitted; the result has the type AddErrorLog
        ''' takes, so validation items can be handed straight on to it.
        ''' </summary>
        Function ValidateAll(Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)
        Sub AddErrorLog(ByVal ValidationItems As Stack(Of ValidationItem))
        Function ContainEquipment(ByVal Name As String) As Boolean
        Sub Delete(ByVal Name As String)
        Sub DeleteAll()
        Sub DeleteCollection(ByVal CollectionType As BaseEquipmentType)
        Function IsEquipmentTabVisibile(ByVal EquipmentName As String) As Boolean
        ''' <summary>
        ''' The one-argument overload receives no new name, so the implementation must get it some
        ''' other way.
        ''' </summary>
        Sub Rename(ByVal OldName As String)
        Sub Rename(ByVal OldName As String, ByVal NewName As String)
        Sub ShowEquipment(ByVal EquipmentName As String)
    End Interface

    Public Interface IReportController
        ''' <summary>
        ''' Document is passed ByRef and is also the return value, so the implementation may replace
        ''' the caller's variable as well as return a document.
        ''' </summary>
        Function BuildReport(ByRef Document As MigraDocCore.DocumentObjectModel.Document) As MigraDocCore.DocumentObjectModel.Document
        Sub PrintReport()
        Sub ShowPdfReport()
    End Interface

    Public Interface IReportEquipmentsController
        Function BuildEquipmentReport(ByRef Document As MigraDocCore.DocumentObjectModel.Document, ByVal EquipmentName As String) As MigraDocCore.DocumentObjectModel.Document
        ''' <summary>
        ''' Reports every equipment of one BaseEquipmentType, where BuildEquipmentReport covers one
        ''' equipment by name.
        ''' </summary>
        Function BuildEquipmentsReport(ByRef Document As MigraDocCore.DocumentObjectModel.Document, ByVal EquipmentType As BaseEquipmentType) As MigraDocCore.DocumentObjectModel.Document
        Sub ShowEquipmentPdfReport(ByVal EquipmentName As String)
        Sub PrintEquipmentReport(ByVal EquipmentName As String)
    End Interface

    Public Interface IUIController
        ''' <summary>
        ''' Gives the ColorThemeType that themed forms pass to ColorTheme, as ModeMessageBox does
        ''' when it is shown.
        ''' </summary>
        Function ColorTheme() As ColorThemeType
    End Interface

    Public Interface IUIToolboxController
        ''' <summary>
        ''' Reinitialize defaults to False when the caller leaves it out.
        ''' </summary>
        Function CreateControllerToolBox(Optional ByVal Reinitialize As Boolean = False) As ucToolBox
        Sub RefreshControllerToolBox()
        Sub ToolBoxItem_Click(ByVal ItemName As String)
    End Interface

    Public Interface IUITreeController
        Event ControllerTreeChanged()
        ''' <summary>
        ''' Tree nodes are kept by string, so the expanded set can be stored and then restored by
        ''' ExpandTreeNodes.
        ''' </summary>
        Property ExpandedTreeNodes() As List(Of String)
        Sub ExpandTreeNodes()
        Function InitializeControllerTree() As Control
        ''' <summary>
        ''' Has the shape of a TreeView event handler, so it can be wired directly to the tree's
        ''' expand and collapse events.
        ''' </summary>
        Sub RefreshExpandedTreeNodesList(ByVal sender As Object, ByVal e As TreeViewEventArgs)
        ''' <summary>
        ''' Has the shape of a plain event handler; the overload below takes the item's name and
        ''' type as strings instead, plus OpenBeside.
        ''' </summary>
        Sub ShowControllerTreeItem(ByVal sender As Object, ByVal e As EventArgs)
        Sub ShowControllerTreeItem(ByVal ItemName As String, ByVal ItemType As String, ByVal OpenBeside As Boolean)
    End Interface

    Public Interface IUIFormManagerController
        Event FormFocused(ByVal Form As Form)
        Function ContainForm(ByVal FormName As String) As Boolean
        ''' <summary>
        ''' FormFocus takes the form, while FormFocused reports the focused form to listeners.
        ''' </summary>
        Sub FormFocus(ByVal frm As Form)
    End Interface

    Public Interface IUIToolbarController
        ''' <summary>
        ''' CurrentToolBar is optional and ByRef, so the implementation may hand back the toolbar
        ''' through it as well as return one.
        ''' </summary>
        Function CreateControllerToolBar(ByVal DisplayName As Boolean, ByVal DisplaySeparator As Boolean, Optional ByRef CurrentToolBar As CustomControl.Divelements.SandBar.ToolBar = Nothing) As CustomControl.Divelements.SandBar.ToolBar
    End Interface

    ''' <summary>
    ''' A controller whose equipment stands in a base case and a proposed case, with copies
    ''' between them.
    ''' </summary>
    Public Interface IBaseProposedController
        Function ContainEquipment(ByVal Name As String, ByVal IsProposed As Boolean) As Boolean
        Sub CopyAsNewEquipment(ByVal EquipmentName As String)
        ''' <summary>
        ''' CopyHeatRecovery decides whether heat-recovery data goes with a whole-case copy.
        ''' </summary>
        Sub CopyBaseToProposed(ByVal CopyHeatRecovery As Boolean)
        Sub CopyProposedToBase(ByVal CopyHeatRecovery As Boolean)
        ''' <summary>
        ''' isBulkCopying separates a copy that is part of a whole-case copy from a single one.
        ''' </summary>
        Sub CopyEquipmentBaseToProposed(ByVal EquipmentName As String, ByVal isBulkCopying As Boolean)
        Sub CopyEquipmentProposedToBase(ByVal EquipmentName As String, ByVal isBulkCopying As Boolean)
        ''' <summary>
        ''' The two flags have the same meaning as IsBase and IsProposed in StructModeMessageBox,
        ''' the answer of the delete question.
        ''' </summary>
        Sub Delete(ByVal Name As String, ByVal DeleteInBase As Boolean, ByVal DeleteInProposed As Boolean)
        Function GetEquipment(ByVal Name As String, ByVal IsProposed As Boolean) As BaseEquipment
        Function IsNameAlreadyUsed(ByVal Name As String, ByVal IsProposed As Boolean) As Boolean
        Function IsValidName(ByVal Name As String, ByVal IsProposed As Boolean) As Boolean
        ''' <summary>
        ''' CheckIfEqual defaults to True when omitted.
        ''' </summary>
        Sub UpdateEquipment(ByVal Equipment As BaseEquipment, ByVal IsProposed As Boolean, Optional ByVal CheckIfEqual As Boolean = True)
    End Interface

    ''' <summary>
    ''' A module whose equipment gives heat to the heat-recovery streams.
    ''' </summary>
    Public Interface IUtilityController
        ''' <summary>
        ''' Raised with a stream name and its case, as OnHeatRecoveryStreamUpdated receives them.
        ''' </summary>
        Event UpdateStream(ByVal StreamName As String, ByVal IsProposed As Boolean)
        ''' <summary>
        ''' Temperatures come back as Units.Temperature values.
        ''' </summary>
        Function CalculateTMax(ByVal StreamName As String, ByVal EquipmentName As String, ByVal IsProposedCase As Boolean) As Units.Temperature
        Function CalculateNTU_EquipmentTout(ByVal EquipmentName As String) As Units.Temperature
        Function CalculateNTU_StreamTout(ByVal EquipmentName As String) As Units.Temperature
        Function GenerateAvailableHeatingEquipments(ByVal IsProposed As Boolean) As List(Of HeatExchange.Stream.Exchanger.AHRExchanger)
        Function GenerateHeatExchangers(ByVal IsProposed As Boolean) As HeatExchange.HeatExchanger.ExchangerList
        Function GenerateHeatRecoveryStreamsNames(ByVal IsProposed As Boolean) As List(Of String)
        Function GenerateUtilityEquipmentList(ByVal StreamName As String, ByVal IsProposedCase As Boolean) As List(Of String)
        Sub OnHeatRecoveryStreamUpdated(ByVal Name As String, ByVal Stream As HeatExchange.Stream.HeatRecoveryStream, ByVal IsProposed As Boolean)
        Sub ShowDefaultForm()
    End Interface

    ''' <summary>
    ''' The least an equipment sub-form needs from its controller: theme, help file and units.
    ''' </summary>
    Public Interface IMinimumUIFormController
        Inherits IUIController
        ''' <summary>
        ''' Read-only, unlike UnitManager, which forms may also set.
        ''' </summary>
        ReadOnly Property HelpFilePath() As String
        Property UnitManager() As AUnitManager
    End Interface

End Namespace

Namespace BaseFramework.Controller

    ''' <summary>
    ''' The controller of the process streams of the base and proposed cases.
    ''' </summary>
    Public Interface IControllerStream
        Inherits IDisposable
        ''' <summary>
        ''' Stream controller for both cases; it is IDisposable, unlike the other controller
        ''' interfaces.
        ''' </summary>
        Event ArborescenceChanged()
        Event FormFocused(ByVal SelectedForm As View.IForm)
        Event NewEquipmentCreated(ByVal Name As String, ByVal Equipment As BaseEquipment, ByVal CurrentForm As View.IForm, ByVal KeepInitalValue As Boolean)
        Property BaseStreams() As HeatExchange.Stream.ProcessStreams
        Property ProposedStreams() As HeatExchange.Stream.ProcessStreams
        ''' <summary>
        ''' An integer index, readable and settable by callers.
        ''' </summary>
        Property NewDivisionIndex() As Integer
        Function ContainEquipment(ByVal Name As String) As Boolean
        ''' <summary>
        ''' One overload deletes by form name; the next one deletes by equipment name within one
        ''' case.
        ''' </summary>
        Sub Delete(ByVal frmName As String)
        Sub Delete(ByVal Name As String, ByVal IsProposed As Boolean)
        Sub FormFocus(ByVal myFrm As View.IForm)
        ''' <summary>
        ''' Gives the forms whose stream exists in only one of the two cases.
        ''' </summary>
        Function GenerateExistOnlyInBaseList() As List(Of Form)
        Function GenerateExistOnlyInProposedList() As List(Of Form)
        Function GetEquipment(ByVal Name As String, ByVal IsProposed As Boolean) As BaseEquipment
        ''' <summary>
        ''' A parameterless pair of subs that attach and detach the controller's event handlers.
        ''' </summary>
        Sub InitializedControllerEventHandlers()
        Function IsContainForm(ByVal frmName As String) As Boolean
        Function IsValidName(ByVal Name As String, ByVal isProposed As Boolean) As Boolean
        Sub RemoveControllerEventHandlers()
        Sub Rename(ByVal frmName As String)
        Sub Rename(ByVal OldName As String, ByVal NewName As String, ByVal IsProposed As Boolean)
        Sub ShowHeatRecoveryEquipment(ByVal EquipmentName As String)
        ''' <summary>
        ''' NewName is passed with the stream, so an update can also carry a rename within the given
        ''' case.
        ''' </summary>
        Sub UpdateStream(ByVal NewName As String, ByVal Stream As HeatExchange.Stream.ProcessStream, ByVal IsProposed As Boolean)
    End Interface

End Namespace

Namespace BaseFramework.Controller

    ''' <summary>
    ''' A way from a model, view or builder to its controller.
    ''' </summary>
    Public Interface ITunnel
    End Interface

    ''' <summary>
    ''' What a results builder may ask of its controller.
    ''' </summary>
    Public Interface IResultsBuilderToControllerTunnel
        Inherits ITunnel
    End Interface

End Namespace
