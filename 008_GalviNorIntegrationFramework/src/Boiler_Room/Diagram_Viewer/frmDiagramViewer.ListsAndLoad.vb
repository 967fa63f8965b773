' Builds and drives the boiler-room diagram viewer for one of two scenarios, base or proposed,
' chosen by the showBase flag. The constructor stores the controller, the parent boiler form and
' the base and proposed boiler, deaerator and feedwater objects. It then themes the form, builds
' its panel and fixes its size before the first refresh. The list methods fill the deaerator and
' feedwater combo boxes from controller-generated names, passing False for base and True for
' proposed, and select the entry that matches the scenario's boiler. The two radio-button handlers
' set showBase and call RefreshForm, so later reads of showBase follow the user's choice.
Imports GalviNor.Integration.Framework.Util
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Util.Form.DefaultBehavior

Namespace Boiler_Room.Diagram_Viewer
Partial Public Class frmDiagramViewer
    Inherits System.Windows.Forms.Form
    Implements BaseFramework.View.IForm, BaseFramework.View.IMultiLangualForm

    ''' <summary>
    ''' Both index fields start at -1, the value list controls use for no selection.
    ''' </summary>
    Private mintBaseDeaeratorIndex As Integer = -1
    Private mintProposedDeaeratorIndex As Integer = -1
    ''' <summary>
    ''' True shows the base scenario and False the proposed one; the constructor and
    ''' CalculateActualResults read it, and the radio handlers write it.
    ''' </summary>
    Dim showBase As Boolean = True

    ''' <summary>
    ''' The fields must be assigned before InitializeCboShowBase, ChangeRender and InitializePanel
    ''' run, because those steps read the controller and boilers; a null controller falls back to
    ''' the dark theme.
    ''' </summary>
    Public Sub New(ByRef Controller As BoilerRoomController, ByRef Boiler As Boiler_System.frmBoiler,
                   ByRef BaseBoiler As Boiler_System.IBoiler, ByRef baseDeaerator As Deaerator_System.IDeaerator, ByRef BaseFeedwater As HeatExchange.Stream.BoilerStreams.FeedwaterStream,
                   ByRef ProposedBoiler As Boiler_System.IBoiler, ByRef ProposedDeaerator As Deaerator_System.IDeaerator, ByRef ProposedFeedwater As HeatExchange.Stream.BoilerStreams.FeedwaterStream)
        DefaultBehavior.InitializeForm(Me)
        '--Initialize Components
        InitializeComponent()
        '--Set type values
        mobjController = Controller
        BoilerForm = Boiler
        mobjBaseBoiler = BaseBoiler
        mobjBaseDeaerator = baseDeaerator
        mobjBaseFeedwater = BaseFeedwater
        mobjProposedBoiler = ProposedBoiler
        mobjProposedDeaerator = ProposedDeaerator
        mobjProposedFeedwater = ProposedFeedwater
        '--Initialize combo boxes
        InitializeCboShowBase()
        '--Change render to controller color theme
        If mobjController IsNot Nothing Then
            ChangeRender(mobjController.ColorTheme)
        Else
            ChangeRender(Form.ColorThemeType.Dark)
        End If
        ' showBase is still True at this point, so the panel is built from the base boiler, and
        ' its argument tells whether that boiler's combustion uses a load preheater; a null boiler
        ' leaves the panel uninitialised.
        If showBase Then
            If mobjBaseBoiler IsNot Nothing Then
                InitializePanel(mobjBaseBoiler IsNot Nothing And mobjBaseBoiler.Combustion.IsUsingLoadPreheater)
            End If
        Else
            If mobjProposedBoiler IsNot Nothing Then
                InitializePanel(mobjProposedBoiler IsNot Nothing And mobjProposedBoiler.Combustion.IsUsingLoadPreheater)
            End If
        End If

        ' Setting both size limits to the current size, with a fixed border and no maximise box,
        ' keeps the form at its designed size.
        MaximumSize = Size
        MinimumSize = Size
        FormBorderStyle = FormBorderStyle.FixedSingle
        MaximizeBox = False

        Label1.Text = ResourcesUtil.GetString(STR_STEAM_REDUCTION_IN_PROCESS)
        Label2.Text = ResourcesUtil.GetString(1204)
        mobjHighlightManager = New Form.HighlightManager
        InitializerForm()
        RefreshForm()
        ' The copy, delete, PDF and print icons and the separator are hidden only after the first
        ' refresh has run.
        UcEquipmentBar1.ShowCopyIcon = False
        UcEquipmentBar1.ShowDeleteIcon = False
        UcEquipmentBar1.ShowPdfIcon = False
        UcEquipmentBar1.ShowPrintIcon = False
        UcEquipmentBar1.ShowSeparator = False
    End Sub

    ''' <summary>
    ''' Both scenario results are computed on every call, but only the one chosen by showBase is
    ''' displayed, and both cases write to lblBaseSteamTemperature; this method reads mobjController
    ''' without a null check.
    ''' </summary>
    Public Sub CalculateActualResults()

        Dim resultUnit As Temperature.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, 30)

        ' When the unit manager returns no unit for this boiler setting, the temperature's base
        ' unit is used.
        If resultUnit Is Nothing Then
            resultUnit = Temperature.Unit.BaseUnit
        End If

        Dim steamBaseResult = mobjController.BoilerCalculateActualResult(mobjBaseBoiler, False)
        Dim steamProposedResult = mobjController.BoilerCalculateActualResult(mobjProposedBoiler, True)
        Dim urStruct = New structBoilerLineNodes(steamBaseResult, steamProposedResult, mobjController)

        If showBase And mobjBaseBoiler IsNot Nothing Then
            If steamBaseResult.SteamTemperature IsNot Nothing Then
                ' If the computed steam temperature is not a valid number, the boiler's saturation
                ' steam temperature is shown instead; either value is formatted with zero decimal
                ' places.
                If Not UnitUtil.IsValidNumber(steamBaseResult.SteamTemperature) Then
                    lblBaseSteamTemperature.Text = UtilModule.FormatNumber(mobjBaseBoiler.SaturationSteamTemperature.value(resultUnit), 0)
                Else
                    lblBaseSteamTemperature.Text = UtilModule.FormatNumber(steamBaseResult.SteamTemperature.value(resultUnit), 0)
                End If
            End If
        End If
        If showBase = False And mobjProposedBoiler IsNot Nothing Then
            If steamProposedResult.SteamTemperature IsNot Nothing Then
                If Not UnitUtil.IsValidNumber(steamProposedResult.SteamTemperature) Then
                    lblBaseSteamTemperature.Text = UtilModule.FormatNumber(mobjProposedBoiler.SaturationSteamTemperature.value(resultUnit), 0)
                Else
                    lblBaseSteamTemperature.Text = UtilModule.FormatNumber(steamProposedResult.SteamTemperature.value(resultUnit), 0)
                End If
            End If
        End If

        ' The parent boiler form then recalculates its own results, keeping it in step with this
        ' viewer.
        BoilerForm.CalculateActualResults()
    End Sub

    ''' <summary>
    ''' The list order is fixed: resource entries 902 and 903 at indexes 0 and 1, then the
    ''' controller's base deaerator names.
    ''' </summary>
    Public Sub InitializeBaseDeaeratorList()
        cboBaseDeaeratorName.Items.Clear()
        cboBaseDeaeratorName.Items.Add(ResourcesUtil.GetString(902))
        cboBaseDeaeratorName.Items.Add(ResourcesUtil.GetString(903))
        For Each curDeaeratorName As String In mobjController.GenerateDeaeratorNameList(False)
            cboBaseDeaeratorName.Items.Add(curDeaeratorName)
        Next
        'deaerator name should be the same name for all deaerator associated
        'like the feedwater stream
        If mobjBaseBoiler IsNot Nothing AndAlso mobjBaseBoiler.HasDeaeratorInPlace Then
            cboBaseDeaeratorName.SelectedItem = mobjBaseBoiler.DeaeratorName
        Else
            cboBaseDeaeratorName.SelectedItem = ResourcesUtil.GetString(903)
        End If
        AdjustDropDownWidth(cboBaseDeaeratorName)
        ' The label mirrors whatever the combo box ended up selecting.
        LblDeaeratorName.Text = cboBaseDeaeratorName.SelectedItem
    End Sub

    ''' <summary>
    ''' Fills the same cboBaseDeaeratorName box as the base version, but with proposed names (True)
    ''' and the proposed boiler's selection, so the box holds whichever list was built last.
    ''' </summary>
    Public Sub InitializeProposedDeaeratorList()
        cboBaseDeaeratorName.Items.Clear()
        cboBaseDeaeratorName.Items.Add(ResourcesUtil.GetString(902))
        cboBaseDeaeratorName.Items.Add(ResourcesUtil.GetString(903))
        For Each curDeaeratorName As String In mobjController.GenerateDeaeratorNameList(True)
            cboBaseDeaeratorName.Items.Add(curDeaeratorName)
        Next
        'deaerator name should be the same name for all deaerator associated
        'like the feedwater stream
        If mobjProposedBoiler IsNot Nothing AndAlso mobjProposedBoiler.HasDeaeratorInPlace Then
            cboBaseDeaeratorName.SelectedItem = mobjProposedBoiler.DeaeratorName
        Else
            cboBaseDeaeratorName.SelectedItem = ResourcesUtil.GetString(903)
        End If
        AdjustDropDownWidth(cboBaseDeaeratorName)
        LblDeaeratorName.Text = cboBaseDeaeratorName.SelectedItem
    End Sub

    Public Sub RefreshBaseFeedWaterList()
        cboBaseFeedWaterName.Items.Clear()

        cboBaseFeedWaterName.Items.Add(ResourcesUtil.GetString(902))
        For Each curFeedWater In mobjController.GenerateFeedwaterStreamNames(False)
            cboBaseFeedWaterName.Items.Add(curFeedWater)
        Next
        ' Without a deaerator the boiler's own feedwater name is selected; with one, the
        ' deaerator's feedwater name is used. If neither branch applies, nothing is selected after
        ' the clear.
        If mobjBaseBoiler IsNot Nothing AndAlso Not mobjBaseBoiler.HasDeaeratorInPlace Then
            cboBaseFeedWaterName.SelectedItem = mobjBaseBoiler.FeedWaterName
        ElseIf mobjBaseDeaerator IsNot Nothing And mobjBaseBoiler IsNot Nothing AndAlso mobjBaseBoiler.HasDeaeratorInPlace Then
            cboBaseFeedWaterName.SelectedItem = mobjBaseDeaerator.FeedWaterName
        End If
        AdjustDropDownWidth(cboBaseFeedWaterName)
    End Sub

    Public Sub RefreshProposedFeedWaterList()
        ' Uses the same cboBaseFeedWaterName box as the base list and replaces its contents.
        cboBaseFeedWaterName.Items.Clear()

        cboBaseFeedWaterName.Items.Add(ResourcesUtil.GetString(902))
        For Each curFeedWater In mobjController.GenerateFeedwaterStreamNames(True)
            cboBaseFeedWaterName.Items.Add(curFeedWater)
        Next
        If mobjProposedBoiler IsNot Nothing AndAlso Not mobjProposedBoiler.HasDeaeratorInPlace Then
            cboBaseFeedWaterName.SelectedItem = mobjProposedBoiler.FeedWaterName
        ElseIf mobjProposedDeaerator IsNot Nothing And mobjProposedBoiler IsNot Nothing AndAlso mobjProposedBoiler.HasDeaeratorInPlace Then
            cboBaseFeedWaterName.SelectedItem = mobjProposedDeaerator.FeedWaterName
        End If
        AdjustDropDownWidth(cboBaseFeedWaterName)
    End Sub

    Public Sub ChangeRender(ByVal Theme As Form.ColorThemeType)

        BackColor = Form.ColorTheme.WindowColor(Theme)
        ForeColor = Form.ColorTheme.ForeColor(Theme)
        Form.ColorTheme.ApplyThemeTo(UcEquipmentBar1, Theme)
        Form.ColorTheme.ApplyThemeTo(UcCollapsiblePanel1, Theme)
        Form.ColorTheme.ApplyThemeTo(UcCollapsiblePanel2, Theme)
        Form.ColorTheme.ApplyThemeTo(UcCollapsiblePanel3, Theme)
        Form.ColorTheme.ApplyThemeTo(UcCollapsiblePanel4, Theme)
        Form.ColorTheme.ApplyThemeTo(UcCollapsiblePanel5, Theme)
        Form.ColorTheme.ApplyThemeTo(UcCollapsiblePanel6, Theme)
        Form.ColorTheme.ApplyThemeTo(UcCollapsiblePanel7, Theme)
        Form.ColorTheme.ApplyThemeTo(UcCollapsiblePanel8, Theme)
        ' The radio buttons take the form's TransparencyKey colour as their background.
        rbShowBase.BackColor = TransparencyKey
        rbShowProposed.BackColor = TransparencyKey

        ' The form-wide back colour refresh runs after the individual controls have been themed.
        Form.ColorTheme.RefreshControlBackColor(Me, Theme)
    End Sub

    Public Sub RefreshCboFuelType()
        ' The loading flag stays raised while the fuel type list is rebuilt and the previously
        ' selected item is set again by value.
        mboolIsLoading = True
        Dim StrSelectedItem As String = cboBaseFuelType.SelectedItem
        InitializeCboFuelType()
        cboBaseFuelType.SelectedItem = StrSelectedItem
        mboolIsLoading = False
    End Sub

    Private Sub frmDiagramViewer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitializerForm()
        ' Event handlers are attached while the loading flag is raised, and RefreshForm runs only
        ' after the flag is cleared.
        mboolIsLoading = True
        AddEventHandlers()
        mboolIsLoading = False
        RefreshForm()
    End Sub

    Private Sub ShowBaseRbChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Setting the other button to the opposite state keeps the pair mutually exclusive; for
        ' example, checking rbShowBase makes showBase True and unchecks rbShowProposed.
        showBase = rbShowBase.Checked
        rbShowProposed.Checked = Not showBase
        RefreshForm()

    End Sub

    Private Sub ShowProposedRbChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Mirrors ShowBaseRbChanged: checking rbShowProposed makes showBase False and unchecks
        ' rbShowBase before the refresh.
        showBase = Not rbShowProposed.Checked
        rbShowBase.Checked = showBase
        RefreshForm()
    End Sub
End Class
End Namespace
