' Gives a controller over a named collection of equipment two helpers, a results builder and a
' unit manager, which are created lazily through subclass hooks the first time their properties
' are read. Error logging, printing, PDF reports and form focus are handed on to the main
' controller held by the base class, and each of these does nothing when that controller is
' Nothing. Subclasses announce new equipment and focused forms through protected raise methods,
' because VB events can only be raised by their declaring class. Dispose runs the base disposal
' first and then releases the unit manager.
Option Strict On

Namespace BaseFramework.Controller
    ''' <summary>
    ''' Base controller for a collection of equipments
    ''' </summary>
    ''' <remarks></remarks>
    <System.Xml.Serialization.XmlInclude(GetType(HeatExchange.PinchII.PinchIIController))> _
    Public MustInherit Class AEquipmentsController
        Inherits AUIController
        Implements IEquipmentsController
        Implements IReportEquipmentsController
        Implements IUIFormManagerController
        Implements IMinimumUIFormController

        ''' <summary>
        ''' Holds the results builder created on demand; InitializeResultsBuilder must assign this
        ''' field, or the getter keeps returning Nothing and calls the initializer again on every
        ''' read.
        ''' </summary>
        Protected mobjResultsBuilder As AResultsBuilder
        ''' <summary>
        ''' Holds the unit manager created on demand through InitializeUnitManager; this class
        ''' disposes it in Dispose(True).
        ''' </summary>
        Protected mobjUnitManager As AUnitManager
        ''' <summary>
        ''' Keeps its own disposed flag, separate from the base class flag, so the cleanup in this
        ''' class runs at most once.
        ''' </summary>
        Dim Disposed As Boolean

#Region "Constructors"
        Protected Sub New(ByRef MainController As BaseMainController)
            MyBase.New(MainController)
            Disposed = False
        End Sub
#End Region

        ''' <summary>
        ''' Validate all objects and return a stack containing all errors
        ''' </summary>
        ''' <param name="ErrorStack"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public MustOverride Function ValidateAll(Optional ByVal ErrorStack As System.Collections.Generic.Stack(Of ValidationItem) = Nothing) As System.Collections.Generic.Stack(Of ValidationItem) _
                Implements BaseFramework.Controller.IEquipmentsController.ValidateAll

        Public MustOverride Function BuildEquipmentReport(ByRef Document As MigraDocCore.DocumentObjectModel.Document, ByVal EquipmentName As String) As MigraDocCore.DocumentObjectModel.Document Implements BaseFramework.Controller.IReportEquipmentsController.BuildEquipmentReport

        Public MustOverride Function BuildEquipmentsReport(ByRef Document As MigraDocCore.DocumentObjectModel.Document, ByVal EquipmentType As BaseFramework.BaseEquipmentType) As MigraDocCore.DocumentObjectModel.Document Implements BaseFramework.Controller.IReportEquipmentsController.BuildEquipmentsReport

        Public MustOverride Sub DeleteAll() Implements BaseFramework.Controller.IEquipmentsController.DeleteAll
        Public MustOverride Sub DeleteCollection(ByVal CollectionType As BaseFramework.BaseEquipmentType) Implements BaseFramework.Controller.IEquipmentsController.DeleteCollection
        Public MustOverride Sub Delete(ByVal Name As String) Implements BaseFramework.Controller.IEquipmentsController.Delete
        Public MustOverride Sub Rename(ByVal OldName As String, ByVal NewName As String) Implements BaseFramework.Controller.IEquipmentsController.Rename
        Public MustOverride Sub Rename(ByVal OldName As String) Implements BaseFramework.Controller.IEquipmentsController.Rename

        Public MustOverride Function ContainForm(ByVal FormName As String) As Boolean Implements BaseFramework.Controller.IUIFormManagerController.ContainForm
        Public MustOverride Function ContainEquipment(ByVal Name As String) As Boolean Implements BaseFramework.Controller.IEquipmentsController.ContainEquipment
        Public MustOverride Sub ShowEquipment(ByVal EquipmentName As String) Implements BaseFramework.Controller.IEquipmentsController.ShowEquipment
        Public MustOverride Function IsEquipmentTabVisibile(ByVal EquipmentName As String) As Boolean Implements BaseFramework.Controller.IEquipmentsController.IsEquipmentTabVisibile

#Region "MustOverride Methods"

        ''' <summary>
        ''' These hooks have to fill mobjUnitManager and mobjResultsBuilder, because the property
        ''' getters return the fields directly after calling them.
        ''' </summary>
        Protected MustOverride Sub InitializeUnitManager()
        Protected MustOverride Sub InitializeResultsBuilder()

#End Region

#Region "Properties"

        ''' <summary>
        ''' XmlIgnore keeps the results builder out of XML serialization, so after deserialization
        ''' the field is Nothing and is rebuilt the first time the property is read. UnitManager
        ''' below has no such attribute.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()> _
        Public Property ResultsBuilder() As AResultsBuilder Implements GalviNor.Integration.Framework.BaseFramework.Controller.IEquipmentsController.ResultsBuilder
            Get
                If mobjResultsBuilder Is Nothing Then
                    Me.InitializeResultsBuilder()
                End If

                Return mobjResultsBuilder
            End Get

            Set(ByVal value As AResultsBuilder)
                mobjResultsBuilder = value
            End Set
        End Property

        ''' <summary>
        ''' One property serves both IEquipmentsController.UnitManager and
        ''' IMinimumUIFormController.UnitManager, so both interfaces get the same lazily created
        ''' instance.
        ''' </summary>
        Public Property UnitManager() As AUnitManager Implements Controller.IEquipmentsController.UnitManager, IMinimumUIFormController.UnitManager
            Get
                If mobjUnitManager Is Nothing Then
                    Me.InitializeUnitManager()
                End If

                Return mobjUnitManager
            End Get

            Set(ByVal value As AUnitManager)
                mobjUnitManager = value
            End Set
        End Property

        Public ReadOnly Property HelpFilePath() As String Implements IMinimumUIFormController.HelpFilePath
            Get
                ' Returns an empty string rather than throwing when there is no main controller,
                ' for example after Dispose has cleared it in the base class.
                If _MainController Is Nothing Then
                    Return ""
                Else
                    Return _MainController.GetHelpFilePath()
                End If
            End Get
        End Property

#End Region

#Region "Event Handlers"

        Public Event NewEquipmentCreated(ByVal Name As String) Implements Controller.IEquipmentsController.NewEquipmentCreated

        ''' <summary>
        ''' Subclasses call this after adding equipment, because they cannot raise
        ''' NewEquipmentCreated directly.
        ''' </summary>
        Protected Sub RaiseNewEquipmentCreated(ByVal Name As String)
            RaiseEvent NewEquipmentCreated(Name)
        End Sub

#Region "IUIFormManagerController"
        Public Event FormFocused(ByVal Form As Form) Implements Controller.IUIFormManagerController.FormFocused

        Protected Sub RaiseFormFocused(ByVal Form As Form)
            RaiseEvent FormFocused(Form)
        End Sub

#End Region

#End Region

        ''' <summary>
        ''' Does nothing when the main controller is Nothing; otherwise the whole stack is passed on
        ''' unchanged.
        ''' </summary>
        Public Sub AddErrorLog(ByVal ValidationItems As System.Collections.Generic.Stack(Of ValidationItem)) Implements Controller.IEquipmentsController.AddErrorLog
            If _MainController Is Nothing Then
                Exit Sub
            End If

            _MainController.AddErrorLog(ValidationItems)
        End Sub

        ''' <summary>
        ''' Prints through the main controller as an EquipmentReport for the given name, and does
        ''' nothing without a main controller.
        ''' </summary>
        Public Sub PrintEquipmentReport(ByVal EquipmentName As String) Implements Controller.IReportEquipmentsController.PrintEquipmentReport
            If _MainController Is Nothing Then
                Exit Sub
            End If

            _MainController.PrintReport(Reporting.enumReportType.EquipmentReport, EquipmentName)
        End Sub

        ''' <summary>
        ''' Forwards focus changes to the main controller, starting IsNewFrm as False.
        ''' </summary>
        Public Sub FormFocus(ByVal frm As System.Windows.Forms.Form) Implements Controller.IUIFormManagerController.FormFocus
            If _MainController Is Nothing Then
                Exit Sub
            End If

            Dim IsNewFrm As Boolean = False
            _MainController.FocusFormChanged(frm, IsNewFrm)
        End Sub

        Public Sub ShowEquipmentPdfReport(ByVal EquipmentName As String) Implements Controller.IReportEquipmentsController.ShowEquipmentPdfReport
            If _MainController Is Nothing Then
                Exit Sub
            End If

            _MainController.ShowPdfReport(Reporting.enumReportType.EquipmentReport, EquipmentName)
        End Sub

        ''' <summary>
        ''' If class is being disposed
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' When disposing is False the base Dispose is not called, so the base class keeps its
            ' event handlers, but both fields are still cleared. Disposed is set after the block,
            ' so a later call skips all of this.
            If Not Me.Disposed Then
                ' Si notre méthode Dispose est appelée par le destructeur alors la propriété disposing sera égale à False
                ' Donc dans ce cas, ne pas toucher aux autres objets, ceux-ci étant eux-mêmes déjà automatiquement éligible au ramasse miettes.
                ' Par contre si disposing est égale à True alors notre objet est détruit de force....
                If disposing Then
                    ' The base call comes first, which removes the Deserializing handler and
                    ' clears _MainController before the unit manager is released.
                    Call MyBase.Dispose(disposing)
                    If Not Me.mobjUnitManager Is Nothing Then
                        Call Me.mobjUnitManager.Dispose()
                    End If

                End If
                ' Libérer ici les ressources non managées 
                ' ex: FileStream.Dispose()

                mobjUnitManager = Nothing
                ' After these fields are cleared, reading ResultsBuilder or UnitManager again
                ' would run the initialize hooks and create new instances.
                mobjResultsBuilder = Nothing
            End If

            Me.Disposed = True
        End Sub
    End Class
End Namespace
