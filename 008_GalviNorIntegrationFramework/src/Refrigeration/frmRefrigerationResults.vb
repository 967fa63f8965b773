' Shows the refrigeration results summary next to editable project information. Result lines
' include cooling load, COP, condenser load, power, heat recovered, remaining energy, electricity
' cost and CO2. RefreshForm does the full refresh only when the controller reports this tab
' visible. Otherwise it sets mboolMustBeRefresh to record that the display is stale.
' RefreshResults asks the controller's ResultsBuilder for each line by a numeric index. It skips
' the rebuild when a shared decimal cache holds a marker for the current combined hash of the
' rooms, general information and process streams. The project text boxes write back to the shared
' GeneralInformations object, and the unit-change handlers store units under the same line
' indices.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Util
Imports GalviNor.Util.Form
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Units


Namespace Refrigeration

Public Class frmRefrigerationResults
    Inherits BaseFramework.View.AResultsForm
    Implements IRefrigerationForm


    ''' <summary>
    ''' Labels and help keywords are updated on every call, even when the tab is hidden. Results,
    ''' project fields and the color theme are refreshed only when the tab is visible.
    ''' </summary>
    Public Overrides Sub RefreshForm()
        UpdateFormLabels()
        UpdateHelpInfo()

        If mobjController.IsEquipmentTabVisibile(Me.Name) Then
            If Me.IsDisposed Then Exit Sub

            RefreshResults()
            RefreshGeneralInformations()

            ' Cleared only after a complete visible refresh, so a hidden pass leaves the stale
            ' flag set.
            mboolMustBeRefresh = False

            'Color theme
            ColorTheme.RefreshControlBackColor(CType(Me, Control), mobjRefrigerationController.MainController.ColorTheme)
        Else
            mboolMustBeRefresh = True
        End If

    End Sub

    ''' <summary>
    ''' mboolSavingPourcentageChanged is true only for the duration of this RefreshResults call and
    ''' false again once it returns.
    ''' </summary>
    Private Sub RefreshSavingPourcentage()
        mboolSavingPourcentageChanged = True
        RefreshResults()
        mboolSavingPourcentageChanged = False
    End Sub

    ''' <summary>
    ''' Recharge les informations générales du projet.
    ''' </summary>
    Public Sub RefreshGeneralInformations()
        ' While this flag is set, UpdateGeneralInformations returns at once. Filling the boxes
        ' here therefore neither writes back to the model nor raises GeneralInformationChanged.
        mboolIsDisplaying = True

        tbProjectName.Text = mobjRefrigerationController.MainController.GeneralInformations.ProjectName
        tbPreparedFor.Text = mobjRefrigerationController.MainController.GeneralInformations.PreparedFor
        tbScenario.Text = mobjRefrigerationController.MainController.GeneralInformations.ScenarioName
        tbPreparedBy.Text = mobjRefrigerationController.MainController.GeneralInformations.PreparedBy
        tbLocation.Text = mobjRefrigerationController.MainController.GeneralInformations.Location
        mboolIsDisplaying = False
    End Sub

    ''' <summary>
    ''' Copies all five boxes at once rather than only the one that changed, then notifies listeners
    ''' through the main controller.
    ''' </summary>
    Private Sub UpdateGeneralInformations(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsDisplaying Then Exit Sub

        mobjRefrigerationController.MainController.GeneralInformations.ProjectName = tbProjectName.Text
        mobjRefrigerationController.MainController.GeneralInformations.PreparedFor = tbPreparedFor.Text
        mobjRefrigerationController.MainController.GeneralInformations.ScenarioName = tbScenario.Text
        mobjRefrigerationController.MainController.GeneralInformations.PreparedBy = tbPreparedBy.Text
        mobjRefrigerationController.MainController.GeneralInformations.Location = tbLocation.Text

        mobjRefrigerationController.MainController.RaiseGeneralInformationChanged()
    End Sub

    Public Overrides Sub RefreshResults()
        If Me.IsDisposed Then Exit Sub

        ' The cache key is the method name, the form name and the state hash. A stored non-zero
        ' value means the lines were already built for that state, so a cache miss must yield zero
        ' for the rebuild to run.
        Dim intHC As Integer = CalculateHashCode()
        Dim decCachedValue As Decimal = marrDecimalCache.GetValue("RefreshResults", Me.Name, intHC)
        If decCachedValue <> Decimal.Zero Then Exit Sub

        ' The numbers passed to BuildLine are the same indices the unit handlers below give to
        ' SetUnitFor. For example, cooling load is 1 in both places and electricity cost is 10.
        LineCoolingLoad.Node = mobjRefrigerationController.ResultsBuilder.BuildLine(1, "")
        LineCOP.Node = mobjRefrigerationController.ResultsBuilder.BuildLine(2, "")
        LineMainCondenser.Node = mobjRefrigerationController.ResultsBuilder.BuildLine(3, "")
        LinePowerUsage.Node = mobjRefrigerationController.ResultsBuilder.BuildLine(4, "")
        LinePowerUsageAtCompShaft.Node = mobjRefrigerationController.ResultsBuilder.BuildLine(5, "")
        LineElectricityCost.Node = mobjRefrigerationController.ResultsBuilder.BuildLine(10, "")
        LineElectricityCO2Emissions.Node = mobjRefrigerationController.ResultsBuilder.BuildLine(11, "")
        If Not mboolHeatRecoveryHasBeenCalculated Then
            mboolHeatRecoveryHasBeenCalculated = True
            LineHeatRecovered.Node = mobjRefrigerationController.ResultsBuilder.BuildLine(6, "")
            mboolHeatRecoveryHasBeenCalculated = False
        End If

        LineRemainingEnergyAvailable.Node = mobjRefrigerationController.ResultsBuilder.BuildLine(7, "")
        ' The key is taken again after the build, so the marker is stored against the state as it
        ' stands once all lines exist. The next call with unchanged state then returns early.
        intHC = CalculateHashCode()
        marrDecimalCache.SetValue("RefreshResults", Me.Name, intHC, Decimal.One)
    End Sub

    ''' <summary>
    ''' Every caption is looked up for LanguageSelection.Current, so calling this after a language
    ''' change relabels the whole form. The label named for industrial sector shows the scenario
    ''' string.
    ''' </summary>
    Public Overrides Sub UpdateFormLabels()
        UcCollapsiblePanel4.HeaderTitle = ResourcesUtil.GetString(STR_PROJECT_INFORMATIONS, LanguageSelection.Current)
        lblXProjectName.Text = ResourcesUtil.GetString(STR_PROJECT_NAME, LanguageSelection.Current)
        lblXPreparedFor.Text = ResourcesUtil.GetString(STR_PREPARED_FOR, LanguageSelection.Current)
        lblXIndustrialSector.Text = ResourcesUtil.GetString(STR_SCENARIO, LanguageSelection.Current)
        lblXPreparedBy.Text = ResourcesUtil.GetString(STR_PREPARED_BY, LanguageSelection.Current)
        lblXLocation.Text = ResourcesUtil.GetString(STR_LOCATION, LanguageSelection.Current)

        PanelResults.HeaderTitle = ResourcesUtil.GetString(STR_RESULTS, LanguageSelection.Current)
        PanelResults.HeaderCol1 = ResourcesUtil.GetString(STR_UNIT, LanguageSelection.Current)
        PanelResults.HeaderCol2 = ResourcesUtil.GetString(STR_BASE, LanguageSelection.Current)
        PanelResults.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED, LanguageSelection.Current)
        PanelResults.HeaderCol4 = ResourcesUtil.GetString(STR_DIFFERENCE, LanguageSelection.Current)


    End Sub

    ''' <summary>
    ''' Each project box gets Topic navigation with a localized keyword. The results panel instead
    ''' carries its keyword in Tag, which ShowHelp reads when the panel is the sender.
    ''' </summary>
    Public Overrides Sub UpdateHelpInfo()

        'Fichier d'aide
        HelpProvider1.HelpNamespace = mobjRefrigerationController.MainController.GetHelpFilePath()

        HelpProvider1.SetHelpNavigator(tbProjectName, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(tbProjectName, ResourcesUtil.GetString(STR_HELP_PROJECT_NAME, LanguageSelection.Current))

        HelpProvider1.SetHelpNavigator(tbPreparedFor, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(tbPreparedFor, ResourcesUtil.GetString(STR_HELP_PREPARED_FOR, LanguageSelection.Current))

        HelpProvider1.SetHelpNavigator(tbScenario, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(tbScenario, ResourcesUtil.GetString(STR_HELP_SCENARIO, LanguageSelection.Current))

        HelpProvider1.SetHelpNavigator(tbPreparedBy, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(tbPreparedBy, ResourcesUtil.GetString(STR_HELP_PREPARED_BY, LanguageSelection.Current))

        HelpProvider1.SetHelpNavigator(tbLocation, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(tbLocation, ResourcesUtil.GetString(STR_HELP_LOCATION, LanguageSelection.Current))

        PanelResults.Tag = ResourcesUtil.GetString(STR_HELP_RESULTS, LanguageSelection.Current)

    End Sub

    ''' <summary>
    ''' Combines hash codes with XOR, so the result does not depend on order. Equal codes cancel
    ''' out: 5 Xor 3 gives 6, but 5 Xor 5 gives 0. Stream lists that are Nothing are left out rather
    ''' than hashed.
    ''' </summary>
    Private Function CalculateHashCode() As Integer
        Dim intHC As Integer = mobjModelBase.Room.GetHashCode() Xor
            mobjModelProposed.Room.GetHashCode() Xor
            mobjRefrigerationController.MainController.GeneralInformations.GetHashCode()

        If mobjRefrigerationController.MainController.ProcessStreamController.BaseStreams IsNot Nothing Then intHC = intHC Xor mobjRefrigerationController.MainController.ProcessStreamController.BaseStreams.GetHashCode()
        If mobjRefrigerationController.MainController.ProcessStreamController.ProposedStreams IsNot Nothing Then intHC = intHC Xor mobjRefrigerationController.MainController.ProcessStreamController.ProposedStreams.GetHashCode()

        Return intHC
    End Function

    ''' <summary>
    ''' The help topic comes only from the Tag of a PictureBox or a ucCollapsiblePanel sender. Any
    ''' other sender, or a missing or empty Tag, leaves the selector empty and nothing opens.
    ''' </summary>
    Public Overrides Sub ShowHelp(sender As Object, e As EventArgs)

        Dim strSelector As String = ""
        Dim strNamespace As String = ""

        If TypeOf (sender) Is PictureBox Then
            Dim picHelp As PictureBox = CType(sender, PictureBox)
            If picHelp.Tag Is Nothing Then Exit Sub
            strSelector = picHelp.Tag.ToString()
        ElseIf TypeOf (sender) Is ucCollapsiblePanel Then
            Dim ucCollapis As ucCollapsiblePanel = CType(sender, ucCollapsiblePanel)
            If ucCollapis.Tag Is Nothing Then Exit Sub
            strSelector = ucCollapis.Tag.ToString

        End If

        If UtilModule.IsNullOrEmptyString(strSelector) Then Exit Sub

        strNamespace = mobjRefrigerationController.MainController.GetHelpFilePath()
        Help.ShowHelp(Me, strNamespace, HelpNavigator.Topic, strSelector)

    End Sub

#Region "Ecuip render"
    ''' <summary>
    ''' Declared Shadows rather than Overrides, so a call through a base-class reference runs only
    ''' the base version. The two extra panels are then not themed.
    ''' </summary>
    Public Shadows Sub ChangeRender(ByVal ColorTheme As ColorThemeType)
        MyBase.ChangeRender(ColorTheme)
        Global.GalviNor.Util.Form.ColorTheme.ApplyThemeTo(FlowLayoutPanel2, ColorTheme)
        Global.GalviNor.Util.Form.ColorTheme.ApplyThemeTo(UcEquipmentBar1, ColorTheme)
    End Sub
#End Region

#Region "Results Events"

    Private Sub CoolingLoadUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.RESULTS_SUMMARY, 1, Unit)
    End Sub

    Private Sub COPUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.RESULTS_SUMMARY, 2, Unit)
    End Sub

    Private Sub MainCondenserLoadUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.RESULTS_SUMMARY, 3, Unit)
    End Sub

    Private Sub PowerUsageIncludingMotorEfficiencyUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.RESULTS_SUMMARY, 4, Unit)
    End Sub

    Private Sub PowerUsageAtCompressorShaftUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.RESULTS_SUMMARY, 5, Unit)
    End Sub

    Private Sub HeatRecoveredUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.RESULTS_SUMMARY, 6, Unit)
    End Sub

    Private Sub RemainingEnergyAvailableUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.RESULTS_SUMMARY, 7, Unit)
    End Sub

    Private Sub ElectricityCostUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjRefrigerationController.UnitManager.SetUnitFor(BaseEquipmentType.RESULTS_SUMMARY, 10, Unit)
    End Sub
#End Region

    ''' <summary>
    ''' Passes the clicked equipment name straight to the inherited ShowEquipment.
    ''' </summary>
    Private Sub EquipmentLinkClicked(ByVal Name As String)
        ShowEquipment(Name)
    End Sub

    ''' <summary>
    ''' Any equipment change triggers a full RefreshForm. When the tab is hidden, that only marks
    ''' the form as needing a refresh.
    ''' </summary>
    Private Sub OnEquipmentChanged(ByVal sender As Object, ByVal e As BaseFramework.Model.EquipmentChangedEventArgs)
        RefreshForm()
    End Sub


End Class
End Namespace
