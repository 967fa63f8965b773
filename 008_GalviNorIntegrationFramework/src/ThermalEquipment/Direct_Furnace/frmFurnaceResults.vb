' Shows a results summary for a thermal equipment room as a column of line controls, each bound to
' a node from the controller's summary report. LoadTreeData asks the ThermalEquipmentController
' for that report, hands its nodes to the lines and sets which lines are visible. The constructor,
' RefreshBase, RefreshProposed and ReloadObject all lead there. Clicking a line sends its name
' back to the controller's ShowEquipment. Editing any project text box copies all five boxes into
' the main controller's general informations and raises its change notice.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.ThermalEquipment.ThermalEquipment_Room
Imports GalviNor.Util
Imports GalviNor.Util.Form
Namespace ThermalEquipment.Direct_Furnace
<CLSCompliant(True)>
Public Partial Class frmFurnaceResults
    Implements IBoilerForm(Of ThermalEquipment.ThermalEquipment_Room.ThermalEquipmentRoom)
    Implements IMultiLangualForm
    Implements IHelpForm

    ''' <summary>
    ''' Carries one node per summary line; CalculateActualSummaryReport fills it and LoadTreeData
    ''' reads it field by field. It holds twelve nodes, and the energy-required-for-processing and
    ''' heat-recovered lines have no field here, so LoadTreeData hides those lines instead of
    ''' binding them.
    ''' </summary>
    Structure ThermalEquipmentSummaryReport
        Public LineProduction As AbstractLineNode
        Public LineEnergyConsumption As AbstractLineNode
        Public LineSpecificEnergyConsumption As AbstractLineNode
        Public LineEnergyConsumptionPerSource As AbstractLineNode
        Public LineEnergyUsageEfficiency As AbstractLineNode
        Public LineEnergyAvailable As AbstractLineNode
        Public LineWallsLosses As AbstractLineNode
        Public LineOpeningsLosses As AbstractLineNode
        Public LineCO2Emissions As AbstractLineNode
        Public LinespecificCO2Emissions As AbstractLineNode
        Public LineEnergyAnnualCost As AbstractLineNode
        Public LineEnergyAnnualCostPerSource As AbstractLineNode
    End Structure

#Region "Private And Public ThermalEquipmentRoom Members"

    Public Event ValidationError As EventHandler(Of ValidationArgs) Implements IBoilerForm(Of ThermalEquipment.ThermalEquipment_Room.ThermalEquipmentRoom).ValidationError
    <CLSCompliant(False)>
    Private Event UpdateObject As EventHandler(Of UpdateEquipmentArg(Of ThermalEquipmentRoom)) Implements IBoilerForm(Of ThermalEquipment.ThermalEquipment_Room.ThermalEquipmentRoom).ValueUpdated

    ''' <summary>
    ''' Back the Base and Proposed properties, which store and return the given reference as is.
    ''' </summary>
    Private mobjBaseThermalEquipmentRoom As ThermalEquipmentRoom = Nothing
    Private mobjProposedThermalEquipmentRoom As ThermalEquipmentRoom = Nothing
    Private mintBasethermalEquipmentRoomIndex As Integer = -1
    Private mintProposedThermalEquipmentRoomIndex As Integer = -1
    Private mboolIsBaseValid As Boolean = True
    Private mboolIsProposedValid As Boolean = True
    Private mIsChange As Boolean
    Private mobjController As ThermalEquipmentController
    Private mobjMainController As BaseMainController

#End Region

#Region "Private Properties"

    ''' <summary>
    ''' Set through IsLoading; while True, UpdateGeneralInformations returns at once, so Validating
    ''' events raised during a load write nothing back to the main controller.
    ''' </summary>
    Private mboolIsLoading As Boolean

    Private marrDecimalCache As CachedValue(Of Integer) = New CachedValue(Of Integer)
#End Region

#Region "Public Properties"

#Region "ThermalEquipmentRoom Properties"
    ''' <summary>
    ''' The getter returns -1 whatever was assigned and the setter keeps nothing; ProposedRoomIndex
    ''' below behaves the same way.
    ''' </summary>
    Public Property BaseRoomIndex() As Integer Implements IBoilerForm(Of ThermalEquipment.ThermalEquipment_Room.ThermalEquipmentRoom).BaseRoomIndex
        Get
            Return -1
        End Get
        Set(ByVal value As Integer)

        End Set
    End Property

    Public Property ProposedRoomIndex() As Integer Implements IBoilerForm(Of ThermalEquipment.ThermalEquipment_Room.ThermalEquipmentRoom).ProposedRoomIndex
        Get
            Return -1
        End Get
        Set(ByVal value As Integer)

        End Set
    End Property

    ''' <summary>
    ''' Always True, as is IsProposedValid.
    ''' </summary>
    Public ReadOnly Property IsBaseValid() As Boolean Implements IBoilerForm(Of ThermalEquipment.ThermalEquipment_Room.ThermalEquipmentRoom).IsBaseValid
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property IsProposedValid() As Boolean Implements IBoilerForm(Of ThermalEquipment.ThermalEquipment_Room.ThermalEquipmentRoom).IsProposedValid
        Get
            Return True
        End Get
    End Property

    Public Property Base() As ThermalEquipmentRoom Implements IBoilerForm(Of ThermalEquipment.ThermalEquipment_Room.ThermalEquipmentRoom).Base
        Get
            Return mobjBaseThermalEquipmentRoom
        End Get
        Set(ByVal value As ThermalEquipmentRoom)
            mobjBaseThermalEquipmentRoom = value
        End Set
    End Property

    Public Property Proposed() As ThermalEquipmentRoom Implements IBoilerForm(Of ThermalEquipment.ThermalEquipment_Room.ThermalEquipmentRoom).Proposed
        Get
            Return mobjProposedThermalEquipmentRoom
        End Get
        Set(ByVal value As ThermalEquipmentRoom)
            mobjProposedThermalEquipmentRoom = value
        End Set
    End Property

    ''' <summary>
    ''' Exposes the flag that gates UpdateGeneralInformations to the IBoilerForm host.
    ''' </summary>
    Public Property IsLoading() As Boolean Implements IBoilerForm(Of ThermalEquipment.ThermalEquipment_Room.ThermalEquipmentRoom).IsLoading
        Get
            Return mboolIsLoading
        End Get
        Set(ByVal Value As Boolean)
            mboolIsLoading = Value
        End Set
    End Property
#End Region

#Region "Class Property"
    Private mboolMustBeRefresh As Boolean = False
    Private mboolIsPrintable As Boolean = True
    ''' <summary>
    ''' Reports mboolIsPrintable, which starts True, to the IBoilerForm host.
    ''' </summary>
    Public ReadOnly Property IsPrintable() As Boolean Implements IBoilerForm(Of ThermalEquipment.ThermalEquipment_Room.ThermalEquipmentRoom).IsPrintable
        Get
            Return mboolIsPrintable
        End Get
    End Property
#End Region

#End Region

#Region "Public Sub"

#Region "Constructor(s)"
    ''' <summary>
    ''' Builds the form, stores both controllers, applies a theme and binds the report lines. The
    ''' controller's theme is used when a controller is given, and blue is used otherwise.
    ''' LoadTreeData then reads the report from the controller, so a controller must be supplied for
    ''' construction to finish.
    ''' </summary>
    <CLSCompliant(False)>
    Public Sub New(ByVal Controller As ThermalEquipmentController, ByVal MainController As BaseMainController)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        mobjController = Controller
        mobjMainController = MainController

        DefaultBehavior.DefaultBehavior.InitializeForm(Me)
        If mobjController IsNot Nothing Then
            Me.ChangeRender(mobjController.ColorTheme)
        Else
            Me.ChangeRender(ColorThemeType.Blue)
        End If

        LoadTreeData()

        ' Joined once the lines hold their nodes, so loading raises nothing.
        AddEventHandlers()
    End Sub
#End Region

    Public Sub UpdateFormLabels() Implements BaseFramework.View.IMultiLangualForm.UpdateFormLabels

    End Sub

    Public Sub UpdateHelpInfo() Implements BaseFramework.View.IHelpForm.UpdateHelpInfo

    End Sub

    Public Sub ShowHelp(sender As Object, e As EventArgs) Implements BaseFramework.View.IHelpForm.ShowHelp

    End Sub

    Public Sub RefreshForm() Implements BaseFramework.View.IForm.RefreshForm

    End Sub

#Region "Form Event Functions"

    ''' <summary>
    ''' All fourteen line controls route LinkClicked to HyperLink_Click, including the two that
    ''' LoadTreeData hides. The five project text boxes share one Validating handler.
    ''' </summary>
    Private Sub AddEventHandlers() Implements IForm.AddEventHandlers
        ' Validating fires when a box is about to lose focus, so general informations update per
        ' edited field rather than per keystroke.
        AddHandler txtProjectName.Validating, AddressOf UpdateGeneralInformations
        AddHandler txtPreparedFor.Validating, AddressOf UpdateGeneralInformations
        AddHandler txtScenario.Validating, AddressOf UpdateGeneralInformations
        AddHandler txtPreparedBy.Validating, AddressOf UpdateGeneralInformations
        AddHandler txtLocation.Validating, AddressOf UpdateGeneralInformations

        AddHandler LineProduction.LinkClicked, AddressOf HyperLink_Click
        AddHandler LineEnergyConsumption.LinkClicked, AddressOf HyperLink_Click
        AddHandler LineSpecificEnergyConsumption.LinkClicked, AddressOf HyperLink_Click
        AddHandler LineEnergyConsumptionPerSource.LinkClicked, AddressOf HyperLink_Click
        AddHandler LineEnergyRequiredForProcessing.LinkClicked, AddressOf HyperLink_Click
        AddHandler LineEnergyUsageEfficiency.LinkClicked, AddressOf HyperLink_Click
        AddHandler LineHeatRecovered.LinkClicked, AddressOf HyperLink_Click
        AddHandler LineEnergyAvailable.LinkClicked, AddressOf HyperLink_Click
        AddHandler LineWallsLosses.LinkClicked, AddressOf HyperLink_Click
        AddHandler LineOpeningsLosses.LinkClicked, AddressOf HyperLink_Click
        AddHandler LineCO2Emissions.LinkClicked, AddressOf HyperLink_Click
        AddHandler LinespecificCO2Emissions.LinkClicked, AddressOf HyperLink_Click
        AddHandler LineEnergyAnnualCost.LinkClicked, AddressOf HyperLink_Click
        AddHandler LineEnergyAnnualCostPerSource.LinkClicked, AddressOf HyperLink_Click

        ' The collapsible panel's help request and the equipment bar's print and PDF requests go
        ' to the IHelpForm and report members of this form.
        AddHandler UcCollapsiblePanel1.Show_Help, AddressOf ShowHelp

        AddHandler UcEquipmentBar1.Print, AddressOf PrintReport

        AddHandler UcEquipmentBar1.ShowPdfReport, AddressOf ShowPdfReport

    End Sub

    Private Sub RemoveEventHandlers() Implements IForm.RemoveEventHandlers
    End Sub

#End Region

#Region "Updating Functions"

    Public Sub PrintReport() Implements BaseFramework.View.IReportBuilderForm.PrintReport

    End Sub

    Public Sub ShowPdfReport() Implements BaseFramework.View.IReportBuilderForm.ShowPdfReport

    End Sub

    ''' <summary>
    ''' Returns the incoming stack without adding items, so a call with no argument yields Nothing.
    ''' ValidateProposed and ValidateForm behave the same way.
    ''' </summary>
    Public Function ValidateBase(Optional ValidationItems As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem) Implements IBoilerForm(Of ThermalEquipment.ThermalEquipment_Room.ThermalEquipmentRoom).ValidateBase
        Return ValidationItems
    End Function

    Public Function ValidateProposed(Optional ValidationItems As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem) Implements IBoilerForm(Of ThermalEquipment.ThermalEquipment_Room.ThermalEquipmentRoom).ValidateProposed
        Return ValidationItems
    End Function

    Public Function ValidateForm(Optional ValidationItems As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem) Implements IBoilerForm(Of ThermalEquipment.ThermalEquipment_Room.ThermalEquipmentRoom).ValidateForm
        Return ValidationItems
    End Function

    ''' <summary>
    ''' Sets the form's own back and fore colours, themes the flow panel and equipment bar directly,
    ''' and then lets RefreshControlBackColor bring the remaining controls to the same theme. The
    ''' constructor calls this before any node is bound.
    ''' </summary>
    Public Sub ChangeRender(ByVal Theme As ColorThemeType)
        Me.BackColor = ColorTheme.WindowColor(Theme)
        Me.ForeColor = ColorTheme.ForeColor(Theme)

        ' The flow panel and equipment bar are themed by name before the general refresh of the
        ' form's controls.
        ColorTheme.ApplyThemeTo(Me.FlowLayoutPanel1, Theme)
        ColorTheme.ApplyThemeTo(Me.UcEquipmentBar1, Theme)
        ColorTheme.RefreshControlBackColor(Me, Theme)
    End Sub

    ''' <summary>
    ''' Base and proposed refreshes both rebuild the whole summary from a freshly calculated
    ''' controller report.
    ''' </summary>
    Public Sub RefreshBase() Implements IBoilerForm(Of ThermalEquipment.ThermalEquipment_Room.ThermalEquipmentRoom).RefreshBase
        LoadTreeData()
    End Sub

    Public Sub RefreshProposed() Implements IBoilerForm(Of ThermalEquipment.ThermalEquipment_Room.ThermalEquipmentRoom).RefreshProposed
        LoadTreeData()
    End Sub

    ''' <summary>
    ''' IsProposed is not consulted; either side reloads the full summary.
    ''' </summary>
    Public Sub ReloadObject(ByVal IsProposed As Boolean) Implements IBoilerForm(Of ThermalEquipment.ThermalEquipment_Room.ThermalEquipmentRoom).ReloadObject
        LoadTreeData()
    End Sub

    ''' <summary>
    ''' Whichever box fired, all five text values are copied to GeneralInformations before a single
    ''' RaiseGeneralInformationChanged, so listeners are notified once per edit. For example,
    ''' leaving txtScenario after editing it also writes ProjectName again with its unchanged text.
    ''' </summary>
    Private Sub UpdateGeneralInformations(sender As Object, e As EventArgs)
        If mboolIsLoading Then Exit Sub
        mobjMainController.GeneralInformations.ProjectName = txtProjectName.Text
        mobjMainController.GeneralInformations.PreparedFor = txtPreparedFor.Text
        mobjMainController.GeneralInformations.ScenarioName = txtScenario.Text
        mobjMainController.GeneralInformations.PreparedBy = txtPreparedBy.Text
        mobjMainController.GeneralInformations.Location = txtLocation.Text
        ' Raised only after all five fields are assigned, so a handler never reads a half-updated
        ' set.
        mobjMainController.RaiseGeneralInformationChanged()
    End Sub

    ''' <summary>
    ''' Receives the clicked line's name from LinkClicked and passes it unchanged to the controller,
    ''' which chooses the equipment view to show.
    ''' </summary>
    Private Sub HyperLink_Click(ByVal Name As String)
        mobjController.ShowEquipment(Name)
    End Sub

#End Region

#End Region

#Region "Private Sub"

    ''' <summary>
    ''' Rebuilds every result line from a newly calculated report; it runs at construction and on
    ''' each refresh or reload.
    ''' </summary>
    Private Sub LoadTreeData()
        ' Layout of all fourteen lines is suspended first, so assigning nodes and changing
        ' visibility does not lay each control out again after every change.
        LineProduction.SuspendLayout()
        LineEnergyConsumption.SuspendLayout()
        LineSpecificEnergyConsumption.SuspendLayout()
        LineEnergyConsumptionPerSource.SuspendLayout()
        LineEnergyRequiredForProcessing.SuspendLayout()
        LineEnergyUsageEfficiency.SuspendLayout()
        LineHeatRecovered.SuspendLayout()
        LineEnergyAvailable.SuspendLayout()
        LineWallsLosses.SuspendLayout()
        LineOpeningsLosses.SuspendLayout()
        LineCO2Emissions.SuspendLayout()
        LinespecificCO2Emissions.SuspendLayout()
        LineEnergyAnnualCost.SuspendLayout()
        LineEnergyAnnualCostPerSource.SuspendLayout()

        ' A new report is calculated on every call, and its twelve nodes replace whatever the
        ' lines held before.
        Dim ActualSummaryReport As ThermalEquipmentSummaryReport = mobjController.CalculateActualSummaryReport()
        LineProduction.Node = ActualSummaryReport.LineProduction
        LineEnergyConsumption.Node = ActualSummaryReport.LineEnergyConsumption
        LineEnergyConsumptionPerSource.Node = ActualSummaryReport.LineEnergyConsumptionPerSource
        LineEnergyUsageEfficiency.Node = ActualSummaryReport.LineEnergyUsageEfficiency
        LineEnergyAvailable.Node = ActualSummaryReport.LineEnergyAvailable
        LineWallsLosses.Node = ActualSummaryReport.LineWallsLosses
        LineOpeningsLosses.Node = ActualSummaryReport.LineOpeningsLosses
        LineCO2Emissions.Node = ActualSummaryReport.LineCO2Emissions
        LinespecificCO2Emissions.Node = ActualSummaryReport.LinespecificCO2Emissions
        LineEnergyAnnualCost.Node = ActualSummaryReport.LineEnergyAnnualCost
        LineEnergyAnnualCostPerSource.Node = ActualSummaryReport.LineEnergyAnnualCostPerSource
        LineSpecificEnergyConsumption.Node = ActualSummaryReport.LineSpecificEnergyConsumption

        ' Visibility is set on every load, so after a refresh the specific consumption line is
        ' shown and the two lines without a report field stay hidden.
        LineSpecificEnergyConsumption.Visible = True
        LineEnergyRequiredForProcessing.Visible = False
        LineHeatRecovered.Visible = False

        ' ResumeLayout(True) performs the pending layout right away, once for each of the fourteen
        ' lines, the hidden ones included.
        LineProduction.ResumeLayout(True)
        LineEnergyConsumption.ResumeLayout(True)
        LineSpecificEnergyConsumption.ResumeLayout(True)
        LineEnergyConsumptionPerSource.ResumeLayout(True)
        LineEnergyRequiredForProcessing.ResumeLayout(True)
        LineEnergyUsageEfficiency.ResumeLayout(True)
        LineHeatRecovered.ResumeLayout(True)
        LineEnergyAvailable.ResumeLayout(True)
        LineWallsLosses.ResumeLayout(True)
        LineOpeningsLosses.ResumeLayout(True)
        LineCO2Emissions.ResumeLayout(True)
        LinespecificCO2Emissions.ResumeLayout(True)
        LineEnergyAnnualCost.ResumeLayout(True)
        LineEnergyAnnualCostPerSource.ResumeLayout(True)

    End Sub

#End Region

End Class
End Namespace
