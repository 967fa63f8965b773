' Shows the compressed-air results summary for a project: editable project details above a table
' of result lines with unit, base, proposed and difference columns. RefreshForm drives the update;
' it always refreshes localized labels and help, then rebuilds the data only when this form's tab
' is visible. Otherwise it sets mboolMustBeRefresh to record a pending refresh. Project details
' flow both ways between the text boxes and the main controller's shared GeneralInformations. Each
' unit-change handler stores its unit under the same index that RefreshResults passes to
' BuildLine.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.LanguageResources.ResourcesUtil

Namespace Compression
Public Class frmCompressionResults
    Inherits AResultsForm
    Implements ICompressionForm

    ''' <summary>
    ''' Refresh view and UI components
    ''' </summary>
    Public Overrides Sub RefreshForm()
        ' Labels and help text are refreshed even when the tab is hidden, so the localized text
        ' stays current whether or not the data is rebuilt.
        Me.UpdateFormLabels()
        Me.UpdateHelpInfo()

        ' When the tab is hidden, the rebuild is skipped and only the pending-refresh flag is set.
        If Not mobjCompressionController.MainController.IsTabbedDocumentVisible(Me.Name) Then
            mboolMustBeRefresh = True
        Else
            ' RefreshResults checks visibility again. On this path the tab is visible, so it
            ' rebuilds every result line and clears the flag itself.
            Me.RefreshResults()
            RefreshGeneralInformations()
            mboolMustBeRefresh = False
            ' The theme is applied last, after the result lines and text boxes have been refilled.
            GalviNor.Util.Form.ColorTheme.RefreshControlBackColor(Me, mobjCompressionController.MainController.ColorTheme)
        End If
    End Sub

#Region "General Informations"
    ''' <summary>
    ''' Copies the shared project details into the text boxes. This is the reverse of
    ''' UpdateGeneralInformations.
    ''' </summary>
    Private Sub RefreshGeneralInformations()
        Me.tbProjectName.Text = mobjCompressionController.MainController.GeneralInformations.ProjectName
        Me.tbPreparedFor.Text = mobjCompressionController.MainController.GeneralInformations.PreparedFor
        ' The scenario box shows the stored ScenarioName.
        Me.tbScenario.Text = mobjCompressionController.MainController.GeneralInformations.ScenarioName
        Me.tbPreparedBy.Text = mobjCompressionController.MainController.GeneralInformations.PreparedBy
        Me.tbLocation.Text = mobjCompressionController.MainController.GeneralInformations.Location
    End Sub

    Private Sub UpdateGeneralInformations(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' While mboolIsDisplaying is set, the handler returns without writing. Text set by the
        ' form itself then is not pushed back into the model and raises no change notification.
        If mboolIsDisplaying Then Exit Sub
        ' All five fields are copied on every call, whichever box changed.
        mobjCompressionController.MainController.GeneralInformations.ProjectName = Me.tbProjectName.Text
        mobjCompressionController.MainController.GeneralInformations.PreparedFor = Me.tbPreparedFor.Text
        mobjCompressionController.MainController.GeneralInformations.ScenarioName = Me.tbScenario.Text
        mobjCompressionController.MainController.GeneralInformations.PreparedBy = Me.tbPreparedBy.Text
        mobjCompressionController.MainController.GeneralInformations.Location = Me.tbLocation.Text
        ' The notification is raised only after all five fields are assigned, so listeners see a
        ' consistent set of details.
        mobjCompressionController.MainController.RaiseGeneralInformationChanged()
    End Sub
#End Region

#Region "Results"
    Public Overrides Sub RefreshResults()
        If Not mobjCompressionController.MainController.IsTabbedDocumentVisible(Me.Name) Then
            mboolMustBeRefresh = True
        Else
            ' Each result line is built from a fixed index from 2 to 9. For example, the air
            ' delivery line is BuildLine(2), and its unit handler stores a chosen unit under index
            ' 2 of RESULTS_SUMMARY.
            Me.LineAirDeliveryCFM.Node = mobjCompressionController.ResultsBuilder.BuildLine(2)
            Me.LineAveragePowerUsage.Node = mobjCompressionController.ResultsBuilder.BuildLine(3)
            Me.LineEnergyAvailableInAir.Node = mobjCompressionController.ResultsBuilder.BuildLine(4)
            Me.LineEnergyAvailableInOil.Node = mobjCompressionController.ResultsBuilder.BuildLine(5)
            Me.LineHeatRecovered.Node = mobjCompressionController.ResultsBuilder.BuildLine(6)
            Me.LineRemainingEnergyAvailable.Node = mobjCompressionController.ResultsBuilder.BuildLine(7)
            Me.LineElectricityCost.Node = mobjCompressionController.ResultsBuilder.BuildLine(8)
            Me.LineElectricityCO2emissions.Node = mobjCompressionController.ResultsBuilder.BuildLine(9)

            ' The flag is cleared only on the visible path, after every line has been rebuilt.
            mboolMustBeRefresh = False
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Set labels of all subitems displayed to the user.
    ''' If we need to display some text to the user, setting the label here
    ''' </summary>
    Public Overrides Sub UpdateFormLabels()
        ' Each caption is looked up through GetString with a resource key, so the captions follow
        ' the current language.
        Me.UcCollapsiblePanel4.HeaderTitle = GetString(STR_PROJECT_INFORMATIONS)
        Me.Label1.Text = GetString(STR_PROJECT_NAME)
        Me.Label4.Text = GetString(STR_PREPARED_FOR)
        Me.Label7.Text = GetString(STR_SCENARIO)
        Me.Label2.Text = GetString(STR_PREPARED_BY)
        Me.Label5.Text = GetString(STR_LOCATION)

        Me.PanelResults.HeaderTitle = GetString(STR_RESULTS)
        ' The four column headers name the unit and the base, proposed and difference values shown
        ' on each result line.
        Me.PanelResults.HeaderCol1 = GetString(STR_UNIT)
        Me.PanelResults.HeaderCol2 = GetString(STR_BASE)
        Me.PanelResults.HeaderCol3 = GetString(STR_PROPOSED)
        Me.PanelResults.HeaderCol4 = GetString(STR_DIFFERENCE)
    End Sub

    ''' <summary>
    ''' Change background color of directly inherited controls as ucPanel, UserControl, etc.
    ''' </summary>
    ''' <remarks>Change Render on all tab changed</remarks>
    Public Sub ChangeRender(ByVal ColorTheme As GalviNor.Util.Form.ColorThemeType)
        ' The form's own colors are set first. The theme is then applied to the two named
        ' containers, and back colors are refreshed across the whole form.
        Me.BackColor = GalviNor.Util.Form.ColorTheme.WindowColor(ColorTheme)
        Me.ForeColor = GalviNor.Util.Form.ColorTheme.ForeColor(ColorTheme)

        GalviNor.Util.Form.ColorTheme.ApplyThemeTo(Me.FlowLayoutPanel2, ColorTheme)
        GalviNor.Util.Form.ColorTheme.ApplyThemeTo(Me.UcEquipmentBar1, ColorTheme)
        GalviNor.Util.Form.ColorTheme.RefreshControlBackColor(Me, ColorTheme)
    End Sub

#Region "Help"
    ''' <summary>
    ''' Set shared help file path on the mainform and set Help Strings for all controls
    ''' </summary>
    Public Overrides Sub UpdateHelpInfo()
        ' The help file path is read from the main controller on every call.
        HelpProvider1.HelpNamespace = mobjCompressionController.MainController.GetHelpFilePath()

        ' The help topic is stored in the panel's Tag, where ShowHelp reads it when the panel is
        ' the sender.
        Me.PanelResults.Tag = GetString(STR_HELP_COMPRESSED_AIR_RESULTS)
    End Sub
    ''' <summary>
    ''' Show the contextual help of control with a F1
    ''' </summary>
    ''' <remarks>General handler to connect to help control</remarks>
    Public Overrides Sub ShowHelp(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim strHelpStr As String = ""
        Dim strHelpFileName As String = ""

        ' Only PictureBox and ucCollapsiblePanel senders supply a topic. Any other sender leaves
        ' strHelpStr empty, and the method returns at the empty-string check.
        If TypeOf sender Is PictureBox Then
            Dim ctrl As PictureBox = CType(sender, PictureBox)
            If ctrl.Tag Is Nothing Then Exit Sub
            strHelpStr = ctrl.Tag.ToString
        ElseIf TypeOf sender Is ucCollapsiblePanel Then
            Dim ctrl As ucCollapsiblePanel = CType(sender, ucCollapsiblePanel)
            If ctrl.Tag Is Nothing Then Exit Sub
            strHelpStr = ctrl.Tag.ToString
        End If

        If GalviNor.Util.UtilModule.IsNullOrEmptyString(strHelpStr) Then Exit Sub
        ' The help file path is read again here, when help is requested.
        strHelpFileName = mobjCompressionController.MainController.GetHelpFilePath()
        Help.ShowHelp(Me, strHelpFileName, HelpNavigator.Topic, strHelpStr)
    End Sub
#End Region

#Region "Controls Events"
    Private Sub AirDeliveryCFMUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
        ' Index 2 matches BuildLine(2), the air delivery line. The Tag argument is not used.
        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.RESULTS_SUMMARY, 2, Unit)
    End Sub

    Private Sub AveragePowerUsageUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.RESULTS_SUMMARY, 3, Unit)
    End Sub

    Private Sub EnergyAvailableInAirUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.RESULTS_SUMMARY, 4, Unit)
    End Sub

    Private Sub EnergyAvailableInOilUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.RESULTS_SUMMARY, 5, Unit)
    End Sub

    Private Sub HeatRecoveredUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.RESULTS_SUMMARY, 6, Unit)
    End Sub

    Private Sub RemainingEnergyAvailableUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.RESULTS_SUMMARY, 7, Unit)
    End Sub

    Private Sub ElectricityCostUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
        mobjCompressionController.UnitManager.SetUnitFor(BaseEquipmentType.RESULTS_SUMMARY, 8, Unit)
    End Sub

    Private Sub EquipmentLinkClicked(ByVal Name As String)
        ' The clicked equipment name is passed to the controller, which shows that equipment.
        mobjCompressionController.ShowEquipment(Name)
    End Sub

    Private Sub OnEquipmentChanged(ByVal sender As System.Object, ByVal e As Integration.Framework.BaseFramework.Model.EquipmentChangedEventArgs)
        ' Any equipment change runs the full RefreshForm. If this tab is hidden, that only marks
        ' the form for a later refresh.
        RefreshForm()
    End Sub
#End Region
End Class
End Namespace
