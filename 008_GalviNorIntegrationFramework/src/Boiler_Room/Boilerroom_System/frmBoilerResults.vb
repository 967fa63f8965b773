' Shows a boiler room project's base and proposed results side by side as a stack of line controls
' built from the controller's ResultsSummaryLines. Every refresh path, whether base, proposed,
' reload or form refresh, does the same full rebuild. A unit picked on a line is stored in the
' controller's unit manager before the lines are rebuilt. Link clicks and the equipment bar's
' print and PDF buttons are passed to the controller. The loading flag keeps unit events raised
' during a rebuild from being handled as user choices.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.View

Namespace Boiler_Room.Boilerroom_System
''' <summary>
''' The base versus proposed results summary of the boiler room: one line control per line of
''' the controller's ResultsSummaryLines. A line's unit is kept by the controller's unit manager
''' under the line's Tag; a linked line opens its equipment.
''' </summary>
<CLSCompliant(False)>
Partial Public Class frmBoilerResults
    Implements IBoilerForm(Of Boilerroom)
    Implements IMultiLangualForm

#Region "Members"
    Public Event ValidationError As EventHandler(Of ValidationArgs) Implements IBoilerForm(Of Boilerroom).ValidationError
    Private Event UpdateObject As EventHandler(Of UpdateEquipmentArg(Of Boilerroom)) Implements IBoilerForm(Of Boilerroom).ValueUpdated

    Private mobjController As BoilerRoomController
    Private mobjMainController As BaseMainController
    Private mobjProject As BoilerroomProject
    Private mobjBaseBoilerroom As Boilerroom
    Private mobjProposedBoilerroom As Boilerroom
    ''' <summary>
    ''' True only while RefreshTreeListView rebuilds the lines, so Line_UnitChanged ignores unit
    ''' events raised by controls being created.
    ''' </summary>
    Private mboolIsLoading As Boolean
#End Region

#Region "Constructor"
    ''' <summary>
    ''' InitializeComponent must run first because AddEventHandlers uses UcEquipmentBar1 and
    ''' RefreshTreeListView uses flpLines; the controller must be stored before the first rebuild,
    ''' or that rebuild exits without adding lines.
    ''' </summary>
    Public Sub New(ByVal Project As BoilerroomProject, ByVal Controller As BoilerRoomController, ByVal MainController As BaseMainController)
        InitializeComponent()
        mobjProject = Project
        mobjController = Controller
        mobjMainController = MainController
        AddEventHandlers()
        RefreshTreeListView()
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' The project whose rooms the summary reads; RefreshTreeListView rebuilds the lines from it.
    ''' </summary>
    Public Property Project As BoilerroomProject
        Get
            Return mobjProject
        End Get
        Set(ByVal value As BoilerroomProject)
            mobjProject = value
        End Set
    End Property

    Public Property Base As Boilerroom Implements IBoilerForm(Of Boilerroom).Base
        Get
            Return mobjBaseBoilerroom
        End Get
        Set(ByVal value As Boilerroom)
            mobjBaseBoilerroom = value
        End Set
    End Property

    Public Property Proposed As Boilerroom Implements IBoilerForm(Of Boilerroom).Proposed
        Get
            Return mobjProposedBoilerroom
        End Get
        Set(ByVal value As Boilerroom)
            mobjProposedBoilerroom = value
        End Set
    End Property

    ''' <summary>
    ''' The summary is not tied to one equipment of a room.
    ''' </summary>
    Public Property BaseRoomIndex As Integer Implements IBoilerForm(Of Boilerroom).BaseRoomIndex
        Get
            ' The setter discards any value, so reading back always gives -1 whatever a caller
            ' assigned.
            Return -1
        End Get
        Set(ByVal value As Integer)
        End Set
    End Property

    Public Property ProposedRoomIndex As Integer Implements IBoilerForm(Of Boilerroom).ProposedRoomIndex
        Get
            Return -1
        End Get
        Set(ByVal value As Integer)
        End Set
    End Property

    Public Property IsLoading As Boolean Implements IBoilerForm(Of Boilerroom).IsLoading
        Get
            Return mboolIsLoading
        End Get
        Set(ByVal value As Boolean)
            mboolIsLoading = value
        End Set
    End Property

    Public ReadOnly Property IsPrintable As Boolean Implements IBoilerForm(Of Boilerroom).IsPrintable
        Get
            ' Always true, so the report actions are always offered for the summary.
            Return True
        End Get
    End Property

    ''' <summary>
    ''' The summary has no input of its own to validate.
    ''' </summary>
    Public ReadOnly Property IsBaseValid As Boolean Implements IBoilerForm(Of Boilerroom).IsBaseValid
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property IsProposedValid As Boolean Implements IBoilerForm(Of Boilerroom).IsProposedValid
        Get
            Return True
        End Get
    End Property
#End Region

#Region "Methods"
    ''' <summary>
    ''' Rebuilds the line controls from the controller's summary lines.
    ''' </summary>
    Public Sub RefreshTreeListView()
        ' With no controller nothing is rebuilt and the lines already shown stay as they are.
        If mobjController Is Nothing Then Exit Sub
        mboolIsLoading = True
        flpLines.SuspendLayout()
        ' The cast assumes every child of flpLines is a ucLineNode; only this method adds
        ' children, so that holds as long as nothing else does.
        For Each ctrl As Control In flpLines.Controls
            ' Handlers are detached before the controls are cleared, so removed lines can no
            ' longer call back into this form.
            RemoveHandler CType(ctrl, ucLineNode).LinkClicked, AddressOf Line_LinkClicked
            RemoveHandler CType(ctrl, ucLineNode).UnitChanged, AddressOf Line_UnitChanged
        Next
        flpLines.Controls.Clear()
        For Each objLine As AbstractLineNode In mobjController.ResultsSummaryLines()
            ' Nothing entries are skipped, so the number of line controls can be smaller than the
            ' number of summary lines.
            If objLine Is Nothing Then Continue For
            Dim ucLine As New ucLineNode(objLine)
            AddHandler ucLine.LinkClicked, AddressOf Line_LinkClicked
            AddHandler ucLine.UnitChanged, AddressOf Line_UnitChanged
            flpLines.Controls.Add(ucLine)
        Next
        ' Layout was suspended during the adds, so it is performed once here for all the new lines
        ' rather than once per line.
        flpLines.ResumeLayout(True)
        mboolIsLoading = False
    End Sub

    Public Sub RefreshBase() Implements IBoilerForm(Of Boilerroom).RefreshBase
        RefreshTreeListView()
    End Sub

    Public Sub RefreshProposed() Implements IBoilerForm(Of Boilerroom).RefreshProposed
        RefreshTreeListView()
    End Sub

    Public Sub ReloadObject(ByVal IsProposed As Boolean) Implements IBoilerForm(Of Boilerroom).ReloadObject
        ' IsProposed is not used, because the summary always rebuilds both sides together.
        RefreshTreeListView()
    End Sub

    Public Sub RefreshForm() Implements IForm.RefreshForm
        ' Labels are updated before the lines, so the window title follows the current language
        ' even when the controller is missing and the rebuild exits early.
        UpdateFormLabels()
        RefreshTreeListView()
    End Sub

    Public Sub UpdateFormLabels() Implements IMultiLangualForm.UpdateFormLabels
        Me.Text = LanguageResources.ResourcesUtil.GetString(BoilerRoomController.STR_RESULTS_SUMMARY)
    End Sub

    Public Function ValidateForm(Optional ByVal ValidationItems As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem) Implements IBoilerForm(Of Boilerroom).ValidateForm
        ' There is nothing to check, so the caller's stack is returned unchanged, or Nothing when
        ' none was passed.
        Return ValidationItems
    End Function

    Public Function ValidateBase(Optional ByVal ValidationItems As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem) Implements IBoilerForm(Of Boilerroom).ValidateBase
        Return ValidationItems
    End Function

    Public Function ValidateProposed(Optional ByVal ValidationItems As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem) Implements IBoilerForm(Of Boilerroom).ValidateProposed
        Return ValidationItems
    End Function

    Public Sub PrintReport() Implements IReportBuilderForm.PrintReport
        ' The form's Name tells the controller which report to print; ShowPdfReport passes it the
        ' same way.
        mobjController.PrintEquipmentReport(Me.Name)
    End Sub

    Public Sub ShowPdfReport() Implements IReportBuilderForm.ShowPdfReport
        mobjController.ShowEquipmentPdfReport(Me.Name)
    End Sub

    ''' <summary>
    ''' Must stay paired with RemoveEventHandlers, which detaches exactly these delegates.
    ''' </summary>
    Private Sub AddEventHandlers() Implements IForm.AddEventHandlers
        AddHandler UcEquipmentBar1.Print, AddressOf PrintReport
        AddHandler UcEquipmentBar1.ShowPdfReport, AddressOf ShowPdfReport
    End Sub

    Private Sub RemoveEventHandlers() Implements IForm.RemoveEventHandlers
        RemoveHandler UcEquipmentBar1.Print, AddressOf PrintReport
        RemoveHandler UcEquipmentBar1.ShowPdfReport, AddressOf ShowPdfReport
    End Sub

    ''' <summary>
    ''' A linked line names an equipment of the room; the controller opens it.
    ''' </summary>
    Private Sub Line_LinkClicked(ByVal Name As String)
        mobjController.ShowEquipment(Name)
    End Sub

    ''' <summary>
    ''' The unit picked on a line is kept for the results under the line's Tag, then the summary
    ''' is drawn again in it.
    ''' </summary>
    Private Sub Line_UnitChanged(ByVal Unit As GalviNor.Units.AMeasure.Unit, ByVal Tag As Integer)
        ' Skipped during a rebuild, so creating a line control cannot write a unit back into the
        ' unit manager.
        If mboolIsLoading Then Exit Sub
        ' For example, a line whose Tag is 3 stores its unit under the results equipment type and
        ' key 3, so the next rebuild reads that unit for that line.
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, Tag, Unit)
        ' The rebuild removes the very control that raised this event, so no code after this call
        ' may touch that control.
        RefreshTreeListView()
    End Sub
#End Region

End Class
End Namespace
