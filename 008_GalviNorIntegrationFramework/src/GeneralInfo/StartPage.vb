' Start page user control that offers buttons to create each equipment type, links to start or
' open a project, entry points to the pinch analysis screens, and a list of recent projects. The
' public constructor runs the private one, which tags every equipment button with its type, sets
' its icon and wires the click handlers. It then stores the main controller, which every handler
' and refresh routine reads. Every user action is forwarded to that controller. The controller's
' UpdateDisabledEquipments event calls back into RefreshEnableStatus, so button enabling tracks
' the project's contents.
Option Explicit On
Imports System.Windows.Forms
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.HeatExchange.PinchI
Imports GalviNor.Util.Form
Imports GalviNor.Integration.LanguageResources


Namespace GeneralInfo
Public Class StartPage
    Inherits UserControl
    Implements IForm
    Implements IMultiLangualForm

    ''' <summary>
    ''' Private, so it runs only through the public constructor; it prepares the controls that do
    ''' not need a controller.
    ''' </summary>
    Private Sub New()
        InitializeComponent()
        ' Left empty here so that the controller is set in one place; handlers wired below only
        ' touch it once clicked, after the public constructor has assigned it.
        mobjMainController = Nothing
        Me.AddEventHandlers()
        ' The Tag carries the equipment type that NewEquipment_Click reads back and passes to
        ' CreateNewEquipment, so changing a Tag changes what gets created and which icon is shown.
        Me.cmdBoiler.Tag = BaseFramework.BaseEquipmentType.BOILER
        Me.cmdBlowdown.Tag = BaseFramework.BaseEquipmentType.BLOWDOWN
        Me.cmdEconomizer.Tag = BaseFramework.BaseEquipmentType.ECONOMIZER
        Me.cmdFlashRecovery.Tag = BaseFramework.BaseEquipmentType.FLASHCONDENSER
        Me.cmdCompressorRefri.Tag = BaseFramework.BaseEquipmentType.COMPRESSORREFRIGERATION
        Me.cmdDesuperheater.Tag = BaseFramework.BaseEquipmentType.DESUPERHEATER
        Me.cmdOilcooler.Tag = BaseFramework.BaseEquipmentType.OILCOOLERREFRIGERATION
        Me.cmdSubcooler.Tag = BaseFramework.BaseEquipmentType.SUBCOOLER
        Me.cmdSupercharger.Tag = BaseFramework.BaseEquipmentType.SUPERCHARGER
        Me.cmdCompressorCompression.Tag = BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR
        Me.cmdCoolingSystem.Tag = BaseFramework.BaseEquipmentType.COOLINGSYSTEM
        ' This button's click goes to NewPinchProject_Click rather than NewEquipment_Click, so its
        ' tag is used here only to pick the icon.
        Me.cmdNewPinchProject.Tag = BaseFramework.BaseEquipmentType.ANALYSEDATA

        ' Every button icon is requested at the same 16x16 size.
        Dim objImageSize As BaseFramework.enumImageSize = BaseFramework.enumImageSize._16x16pixel
        ' Each image is looked up from the button's Tag, so these lines must stay after the Tag
        ' assignments above.
        cmdBoiler.Image = BaseFramework.BaseMainController.EquipmentTypetoImage(CType(cmdBoiler.Tag, BaseFramework.BaseEquipmentType), objImageSize)
        cmdBlowdown.Image = BaseFramework.BaseMainController.EquipmentTypetoImage(CType(cmdBlowdown.Tag, BaseFramework.BaseEquipmentType), objImageSize)
        cmdEconomizer.Image = BaseFramework.BaseMainController.EquipmentTypetoImage(CType(cmdEconomizer.Tag, BaseFramework.BaseEquipmentType), objImageSize)
        cmdFlashRecovery.Image = BaseFramework.BaseMainController.EquipmentTypetoImage(CType(cmdFlashRecovery.Tag, BaseFramework.BaseEquipmentType), objImageSize)
        cmdCompressorRefri.Image = BaseFramework.BaseMainController.EquipmentTypetoImage(CType(cmdCompressorRefri.Tag, BaseFramework.BaseEquipmentType), objImageSize)
        cmdDesuperheater.Image = BaseFramework.BaseMainController.EquipmentTypetoImage(CType(cmdDesuperheater.Tag, BaseFramework.BaseEquipmentType), objImageSize)
        cmdOilcooler.Image = BaseFramework.BaseMainController.EquipmentTypetoImage(CType(cmdOilcooler.Tag, BaseFramework.BaseEquipmentType), objImageSize)
        cmdSubcooler.Image = BaseFramework.BaseMainController.EquipmentTypetoImage(CType(cmdSubcooler.Tag, BaseFramework.BaseEquipmentType), objImageSize)
        cmdSupercharger.Image = BaseFramework.BaseMainController.EquipmentTypetoImage(CType(cmdSupercharger.Tag, BaseFramework.BaseEquipmentType), objImageSize)

        cmdCompressorCompression.Image = BaseFramework.BaseMainController.EquipmentTypetoImage(CType(cmdCompressorCompression.Tag, BaseFramework.BaseEquipmentType), objImageSize)
        cmdCoolingSystem.Image = BaseFramework.BaseMainController.EquipmentTypetoImage(CType(cmdCoolingSystem.Tag, BaseFramework.BaseEquipmentType), objImageSize)

        cmdNewPinchProject.Image = BaseFramework.BaseMainController.EquipmentTypetoImage(CType(cmdNewPinchProject.Tag, BaseFramework.BaseEquipmentType), objImageSize)

    End Sub

    ''' <summary>
    ''' Constructor with a MainController.
    ''' </summary>
    ''' <param name="Controller">Main controller</param>
    Public Sub New(ByVal Controller As BaseFramework.BaseMainController)
        ' Runs the private constructor first, so tags, icons and click handlers exist before
        ' anything here reads the controller.
        Me.New()
        mobjMainController = Controller
        ' The controller raises this event when equipment availability may have changed, and the
        ' dependent buttons are then re-enabled or disabled without reloading the page.
        AddHandler mobjMainController.UpdateDisabledEquipments, AddressOf Me.RefreshEnableStatus
        ' Must come after the controller is stored, since both label and enable refresh
        ' dereference it.
        Me.RefreshForm()
        ChangeRender(Controller.ColorTheme)
        RefreshRecentProject()

        'Set the banner depending on the language selected
        Select Case ResourcesUtil.GetLanguage()
            Case LanguageSelection.EN
                pbBanner.Image = My.Resources.ImagesIcone.EN_StartPage
            Case LanguageSelection.FR
                pbBanner.Image = My.Resources.ImagesIcone.FR_StartPage
        End Select


    End Sub

#Region "Attributes"
    ''' <summary>
    ''' Main controller shared by every handler; it is Nothing until the public constructor assigns
    ''' it.
    ''' </summary>
    Private mobjMainController As BaseFramework.BaseMainController

#End Region

#Region "Constant"
    ''' <summary>
    ''' Resource string identifiers passed to ResourcesUtil.GetString to fetch localized text; only
    ''' some of them are read in this class.
    ''' </summary>
    Const STR_INTEGRATION_PURPOSE As Integer = 141
    Const STR_ABOUT_TEXT As Integer = 146
    Const STR_BOILER As Integer = 606
    Const STR_DEAERATOR As Integer = 1090
    Const STR_FEEDWATER As Integer = 1091
    Const STR_BLOWDOWN As Integer = 1076
    Const STR_ECONOMIZER As Integer = 1092
    Const STR_FLASH_RECOVERY As Integer = 984
    Const STR_COMPRESSOR_REFRI As Integer = 2200
    Const STR_DESUPERHEATER As Integer = 2061
    Const STR_OILCOOLER As Integer = 2062
    Const STR_SUBCOOLER As Integer = 2063
    Const STR_SUPERCHARGER As Integer = 2064
    Const STR_COMPRESSOR_COMPRESSION As Integer = 2200
    Const STR_COOLING_SYSTEM As Integer = 3074
    Const STR_REFRIGERATION As Integer = 525
    Const STR_COMPRESSION As Integer = 524
    Const STR_PINCH_ANALYSIS As Integer = 8019
    Const STR_HEAT_EXCHANGER_DATA As Integer = 7801
    Const STR_STREAM_DATA As Integer = 7182
    Const STR_IMPORT_FROM_EXCEL As Integer = 30056
    Const STR_NEW_PINCH_PROJECT As Integer = 576
    Const STR_IMPORT_FROM_UTILITY_SYSTEM As Integer = 30055
    Const STR_RECENT_PROJECTS As Integer = 30051
    Const STR_NEW_PROJECT As Integer = 30052
    Const STR_OPEN As Integer = 562
    Const STR_ABOUT As Integer = 128
    Const STR_CREATE_A_NEW_PROJECT As Integer = 30054
    Const STR_HEAT_RECOVERY As Integer = 1093
#End Region

    ''' <summary>
    ''' Removing first makes the call repeatable: VB ignores RemoveHandler for a handler that is not
    ''' attached, and without it a second call would attach every handler twice and fire each action
    ''' twice per click.
    ''' </summary>
    Private Sub AddEventHandlers() Implements IForm.AddEventHandlers
        RemoveEventHandlers()
        AddHandler cmdNewProject.LinkClicked, AddressOf Me.NewProject_Click
        AddHandler cmdOpenProject.LinkClicked, AddressOf Me.OpenProject_Click
        ' All equipment buttons share one handler, which tells them apart by their Tag.
        AddHandler cmdBoiler.Click, AddressOf Me.NewEquipment_Click
        AddHandler cmdBlowdown.Click, AddressOf Me.NewEquipment_Click
        AddHandler cmdEconomizer.Click, AddressOf Me.NewEquipment_Click
        AddHandler cmdFlashRecovery.Click, AddressOf Me.NewEquipment_Click
        AddHandler cmdCompressorRefri.Click, AddressOf Me.NewEquipment_Click
        AddHandler cmdDesuperheater.Click, AddressOf Me.NewEquipment_Click
        AddHandler cmdOilcooler.Click, AddressOf Me.NewEquipment_Click
        AddHandler cmdSubcooler.Click, AddressOf Me.NewEquipment_Click
        AddHandler cmdSupercharger.Click, AddressOf Me.NewEquipment_Click
        AddHandler cmdCompressorCompression.Click, AddressOf Me.NewEquipment_Click
        AddHandler cmdCoolingSystem.Click, AddressOf Me.NewEquipment_Click
        AddHandler cmdImportFromExcel.LinkClicked, AddressOf Me.ImportFromExcel_Click
        AddHandler cmdNewPinchProject.Click, AddressOf Me.NewPinchProject_Click
    End Sub

    ''' <summary>
    ''' Detaches exactly the handlers AddEventHandlers attaches; the two lists must be kept in step.
    ''' </summary>
    Private Sub RemoveEventHandlers() Implements IForm.RemoveEventHandlers
        RemoveHandler cmdNewProject.LinkClicked, AddressOf Me.NewProject_Click
        RemoveHandler cmdOpenProject.LinkClicked, AddressOf Me.OpenProject_Click
        RemoveHandler cmdBoiler.Click, AddressOf Me.NewEquipment_Click
        RemoveHandler cmdBlowdown.Click, AddressOf Me.NewEquipment_Click
        RemoveHandler cmdEconomizer.Click, AddressOf Me.NewEquipment_Click
        RemoveHandler cmdFlashRecovery.Click, AddressOf Me.NewEquipment_Click
        RemoveHandler cmdCompressorRefri.Click, AddressOf Me.NewEquipment_Click
        RemoveHandler cmdDesuperheater.Click, AddressOf Me.NewEquipment_Click
        RemoveHandler cmdOilcooler.Click, AddressOf Me.NewEquipment_Click
        RemoveHandler cmdSubcooler.Click, AddressOf Me.NewEquipment_Click
        RemoveHandler cmdSupercharger.Click, AddressOf Me.NewEquipment_Click
        RemoveHandler cmdCompressorCompression.Click, AddressOf Me.NewEquipment_Click
        RemoveHandler cmdCoolingSystem.Click, AddressOf Me.NewEquipment_Click
        RemoveHandler cmdImportFromExcel.LinkClicked, AddressOf Me.ImportFromExcel_Click
        RemoveHandler cmdNewPinchProject.Click, AddressOf Me.NewPinchProject_Click
    End Sub

    ''' <summary>
    ''' Only the background colour follows the theme; the buttons keep their own rendering.
    ''' </summary>
    Public Sub ChangeRender(ByVal Theme As ColorThemeType)
        Me.BackColor = ColorTheme.WindowColor(Theme)
    End Sub

    ''' <summary>
    ''' Dependent equipment can only be added once its parent exists. For example, with no boiler
    ''' the blowdown, economizer and flash recovery buttons are disabled. The boiler, both
    ''' compressor and pinch buttons are never changed here and stay enabled. The same local is
    ''' reused for the refrigeration and compression checks.
    ''' </summary>
    Private Sub RefreshEnableStatus()
        Dim tmpBoiler As Boolean = mobjMainController.BoilerController.ContainAtLeastOneBoiler AndAlso True
        Me.cmdBlowdown.Enabled = tmpBoiler
        Me.cmdEconomizer.Enabled = tmpBoiler
        Me.cmdFlashRecovery.Enabled = tmpBoiler

        tmpBoiler = mobjMainController.RefrigerationController.ContainAtLeastOneCompressor AndAlso True
        Me.cmdDesuperheater.Enabled = tmpBoiler
        Me.cmdOilcooler.Enabled = tmpBoiler
        Me.cmdSubcooler.Enabled = tmpBoiler
        Me.cmdSupercharger.Enabled = tmpBoiler

        ' Only the cooling system depends on a compressed-air compressor.
        tmpBoiler = mobjMainController.CompressionController.ContainAtLeastOneCompressor AndAlso True
        Me.cmdCoolingSystem.Enabled = tmpBoiler

    End Sub

    ''' <summary>
    ''' Called once from the constructor; language text first, then enabling.
    ''' </summary>
    Private Sub RefreshForm() Implements IForm.RefreshForm
        UpdateFormLabels()
        RefreshEnableStatus()
    End Sub

    ''' <summary>
    ''' Rebuilds the recent project list from scratch on each call, so earlier labels do not pile
    ''' up. Each label shows the extracted file name but keeps the full path in its Tag for
    ''' RecentProject_Click.
    ''' </summary>
    Private Sub RefreshRecentProject()
        Dim _obj As BaseFramework.CustomControl.IconLabel
        PanelRecentProjects.Controls.Clear()

        For Each _file As String In mobjMainController.GetRecentProjectsList()
            _obj = New BaseFramework.CustomControl.IconLabel(BaseFramework.BaseMainController.ExtractFileName(_file), My.Resources.ImagesEquipment.Application_16x16px)
            _obj.Tag = _file
            ' Panel width minus 3 keeps the label inside the panel. For example, a 200-pixel panel
            ' gives 197 by 16 labels; AutoSize is turned off next so this size is not overridden.
            _obj.Size = New Size(PanelRecentProjects.Width - 3, 16)
            _obj.AutoSize = False
            _obj.Cursor = Cursors.Hand
            ' Every label uses one handler, which relies on the clicked label being passed on as
            ' sender.
            AddHandler _obj.Click, AddressOf Me.RecentProject_Click
            PanelRecentProjects.Controls.Add(_obj)
        Next
    End Sub


    ''' <summary>
    ''' The controller method is passed as a delegate so ShowWpfScreen decides how and when the WPF
    ''' wizard is opened.
    ''' </summary>
    Private Sub NewPinchProject_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        BaseFramework.BaseMainController.ShowWpfScreen(AddressOf mobjMainController.PinchIIController.ShowNewNetworkWizard)
    End Sub


    ''' <summary>
    ''' The analysis mode is switched to streams only before the data form is shown, so the form
    ''' opens with that setting already in place.
    ''' </summary>
    Private Sub ShowStreamsData(ByVal sender As Object, ByVal e As System.EventArgs)
        mobjMainController.ModuleGlobalController.ChangeAnalysisBasedOn(AnalysisType.enumAnalysisType.StreamOnly)
        mobjMainController.ModuleGlobalController.ShowDataForm(False)
    End Sub

    ''' <summary>
    ''' Refills every visible text from the resource table in the current language. Buttons use one
    ''' identifier for both caption and tooltip, so the two always match.
    ''' </summary>
    Public Sub UpdateFormLabels() Implements IMultiLangualForm.UpdateFormLabels

        cmdBoiler.Caption = ResourcesUtil.GetString(STR_BOILER, LanguageSelection.Dynamic)
        cmdBlowdown.Caption = ResourcesUtil.GetString(STR_BLOWDOWN, LanguageSelection.Dynamic)
        cmdEconomizer.Caption = ResourcesUtil.GetString(STR_ECONOMIZER, LanguageSelection.Dynamic)
        cmdFlashRecovery.Caption = ResourcesUtil.GetString(STR_FLASH_RECOVERY, LanguageSelection.Dynamic)

        cmdBoiler.ToolTip = ResourcesUtil.GetString(STR_BOILER, LanguageSelection.Dynamic)
        cmdBlowdown.ToolTip = ResourcesUtil.GetString(STR_BLOWDOWN, LanguageSelection.Dynamic)
        cmdEconomizer.ToolTip = ResourcesUtil.GetString(STR_ECONOMIZER, LanguageSelection.Dynamic)
        cmdFlashRecovery.ToolTip = ResourcesUtil.GetString(STR_FLASH_RECOVERY, LanguageSelection.Dynamic)

        lbBoiler.Text = ResourcesUtil.GetString(STR_BOILER, LanguageSelection.Dynamic)

        cmdCompressorRefri.Caption = ResourcesUtil.GetString(STR_COMPRESSOR_REFRI, LanguageSelection.Dynamic)
        cmdDesuperheater.Caption = ResourcesUtil.GetString(STR_DESUPERHEATER, LanguageSelection.Dynamic)
        cmdOilcooler.Caption = ResourcesUtil.GetString(STR_OILCOOLER, LanguageSelection.Dynamic)
        cmdSubcooler.Caption = ResourcesUtil.GetString(STR_SUBCOOLER, LanguageSelection.Dynamic)
        cmdSupercharger.Caption = ResourcesUtil.GetString(STR_SUPERCHARGER, LanguageSelection.Dynamic)

        cmdCompressorRefri.ToolTip = ResourcesUtil.GetString(STR_COMPRESSOR_REFRI, LanguageSelection.Dynamic)
        cmdDesuperheater.ToolTip = ResourcesUtil.GetString(STR_DESUPERHEATER, LanguageSelection.Dynamic)
        cmdOilcooler.ToolTip = ResourcesUtil.GetString(STR_OILCOOLER, LanguageSelection.Dynamic)
        cmdSubcooler.ToolTip = ResourcesUtil.GetString(STR_SUBCOOLER, LanguageSelection.Dynamic)
        cmdSupercharger.ToolTip = ResourcesUtil.GetString(STR_SUPERCHARGER, LanguageSelection.Dynamic)


        lbRefrigeration.Text = ResourcesUtil.GetString(STR_REFRIGERATION, LanguageSelection.Dynamic)

        cmdCompressorCompression.Caption = ResourcesUtil.GetString(STR_COMPRESSOR_COMPRESSION, LanguageSelection.Dynamic)
        cmdCoolingSystem.Caption = ResourcesUtil.GetString(STR_COOLING_SYSTEM, LanguageSelection.Dynamic)

        cmdCompressorCompression.ToolTip = ResourcesUtil.GetString(STR_COMPRESSOR_COMPRESSION, LanguageSelection.Dynamic)
        cmdCoolingSystem.ToolTip = ResourcesUtil.GetString(STR_COOLING_SYSTEM, LanguageSelection.Dynamic)

        lbCompression.Text = ResourcesUtil.GetString(STR_COMPRESSION, LanguageSelection.Dynamic)
        lbPinchAnalysis.Text = ResourcesUtil.GetString(STR_PINCH_ANALYSIS, LanguageSelection.Dynamic)

        cmdNewPinchProject.Caption = ResourcesUtil.GetString(STR_NEW_PINCH_PROJECT, LanguageSelection.Dynamic)
        cmdNewPinchProject.ToolTip = ResourcesUtil.GetString(STR_NEW_PINCH_PROJECT, LanguageSelection.Dynamic)
        cmdImportFromExcel.Text = ResourcesUtil.GetString(STR_IMPORT_FROM_EXCEL, LanguageSelection.Dynamic)

        cmdNewPinchProject.Text = ResourcesUtil.GetString(STR_NEW_PINCH_PROJECT, LanguageSelection.Dynamic)

        lbRecentProjects.Text = ResourcesUtil.GetString(STR_RECENT_PROJECTS, LanguageSelection.Dynamic)
        cmdNewProject.Text = ResourcesUtil.GetString(STR_NEW_PROJECT, LanguageSelection.Dynamic)
        cmdOpenProject.Text = ResourcesUtil.GetString(STR_OPEN, LanguageSelection.Dynamic)

        lbAbout.Text = ResourcesUtil.GetString(STR_ABOUT, LanguageSelection.Dynamic)
        lbAboutText.Text = ResourcesUtil.GetString(STR_ABOUT_TEXT, LanguageSelection.Dynamic)
        lbIntegrationPurpose.Text = ResourcesUtil.GetString(STR_INTEGRATION_PURPOSE, LanguageSelection.Dynamic)

        lbHeatRecovery.Text = ResourcesUtil.GetString(STR_HEAT_RECOVERY, LanguageSelection.Dynamic)

        ' Exactly one background image is visible. English shows the English one and every other
        ' language shows the French one. This reads the controller's Language, while the
        ' constructor's banner reads ResourcesUtil.GetLanguage.
        If mobjMainController.Language = LanguageSelection.EN Then
            imgBackgroundIntegrationFR.Visible = False
            imgBackgroundIntegrationEN.Visible = True
        Else
            imgBackgroundIntegrationFR.Visible = True
            imgBackgroundIntegrationEN.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Same delegate pattern as NewPinchProject_Click, opening the import dialog instead of the new
    ''' network wizard.
    ''' </summary>
    Private Sub ImportFromExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        BaseFramework.BaseMainController.ShowWpfScreen(AddressOf mobjMainController.PinchIIController.ShowImportationDialog)
    End Sub

    ''' <summary>
    ''' Hands the extraction to the module controller; nothing on this page changes afterwards.
    ''' </summary>
    Private Sub ImportFromUtilitySystem_Click(sender As Object, e As EventArgs)
        Me.mobjMainController.ModuleGlobalController.ExtractDataFromUtilitySystem()
    End Sub


    ''' <summary>
    ''' Does nothing unless the sender is a control whose Tag holds an equipment type. Any untagged
    ''' or differently tagged control wired here is ignored rather than raising a cast error.
    ''' </summary>
    Private Sub NewEquipment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If TypeOf sender Is Control Then
            If TypeOf CType(sender, Control).Tag Is BaseFramework.BaseEquipmentType Then
                Dim objType As BaseFramework.BaseEquipmentType = CType(CType(sender, Control).Tag, BaseFramework.BaseEquipmentType)
                mobjMainController.CreateNewEquipment(objType)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Project creation is left entirely to the controller.
    ''' </summary>
    Private Sub NewProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mobjMainController.NewProject()
    End Sub
    ''' <summary>
    ''' Project opening is left entirely to the controller.
    ''' </summary>
    Private Sub OpenProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mobjMainController.OpenProject()
    End Sub

    ''' <summary>
    ''' The sender and event arguments are passed through unchanged, so the controller receives the
    ''' clicked label whose Tag holds the full file path set in RefreshRecentProject.
    ''' </summary>
    Private Sub RecentProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mobjMainController.OpenPreviousFile_Click(sender, e)
    End Sub


End Class
End Namespace
