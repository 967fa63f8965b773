' Start page of the integration framework. It offers buttons that create equipment, links that
' create or open projects, a list of recent projects, and entry points for pinch analysis, and
' every action is handed to a main controller. The public constructor first runs the private one,
' which wires the handlers and tags each equipment button with its equipment type and icon. It
' then stores the controller, subscribes to its equipment updates, fills in labels and enable
' states, applies the theme, lists recent projects and picks a banner by language.
' RefreshEnableStatus reads the controller, so the controller must be set before RefreshForm runs.
Imports GalviNor.Integration.LanguageResources

Namespace GeneralInfo
Public Class StartPageAvecFour
    Implements BaseFramework.View.IForm, BaseFramework.View.IMultiLangualForm


#Region "Private Variables"

    ''' <summary>
    ''' Main controller that receives every user action and answers the enable-state queries. It is
    ''' Nothing only while the private constructor runs, and every handler and refresh method
    ''' dereferences it.
    ''' </summary>
    Private mobjMainController As BaseFramework.BaseMainController

    ''' <summary>
    ''' Numeric resource ids passed to ResourcesUtil.GetString for captions, tooltips and labels.
    ''' Some values are shared: 2200 serves both compressor captions, and 1092 serves both
    ''' economizer captions.
    ''' </summary>
    Private Const STR_INTEGRATION_PURPOSE As Integer = 141
    Private Const STR_ABOUT_TEXT As Integer = 146
    Private Const STR_BOILER As Integer = 606
    Private Const STR_DEAERATOR As Integer = 1090
    Private Const STR_FEEDWATER As Integer = 1091
    Private Const STR_BLOWDOWN As Integer = 1076
    Private Const STR_ECONOMIZER As Integer = 1092

    Private Const STR_FLASH_RECOVERY As Integer = 984

    Private Const STR_COMPRESSOR_REFRI As Integer = 2200
    Private Const STR_DESUPERHEATER As Integer = 2061
    Private Const STR_OILCOOLER As Integer = 2062
    Private Const STR_SUBCOOLER As Integer = 2063
    Private Const STR_SUPERCHARGER As Integer = 2064

    Private Const STR_COMPRESSOR_COMPRESSION As Integer = 2200

    Private Const STR_COOLING_SYSTEM As Integer = 3074

    Private Const STR_REFRIGERATION As Integer = 525
    Private Const STR_COMPRESSION As Integer = 524

    Private Const STR_PINCH_ANALYSIS As Integer = 8019

    ''' <summary>
    ''' String values, unlike the numeric ids around them, but handed to ResourcesUtil.GetString in
    ''' the same way by UpdateFormLabels.
    ''' </summary>
    Private Const STR_CREATE_PROJECT As String = "New project"
    Private Const STR_DESIGN_COMPARISONS As String = "Design comparisons"

    Private Const STR_IMPORT_FROM_EXCEL As Integer = 30056
    Private Const STR_IMPORT_FROM_UTILITY_SYSTEM As Integer = 30055

    Private Const STR_RECENT_PROJECTS As Integer = 30051
    Private Const STR_NEW_PROJECT As Integer = 30052
    Private Const STR_OPEN As Integer = 562

    Private Const STR_ABOUT As Integer = 128

    Private Const STR_CREATE_A_NEW_PROJECT As Integer = 30054

    Private Const STR_HEAT_RECOVERY As Integer = 1093

    Private Const STR_FURNACE As Integer = 11003
    Private Const STR_FURNACEECONOMIZER As Integer = 1092
    Private Const STR_THERMALEQUIPMENT As Integer = 11005

#End Region
    ''' <summary>
    ''' Private so that the form is always built through the public constructor with a controller.
    ''' Tags are assigned before the images because each image lookup reads the button's Tag.
    ''' </summary>
    Private Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        mobjMainController = Nothing
        AddEventHandlers()

        ' NewEquipment_Click reads these Tag values back to decide which equipment the controller
        ' should create.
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

        Me.cmdFurnace.Tag = BaseFramework.BaseEquipmentType.DIRECTFURNANCE
        Me.cmdFurnaceEconomizer.Tag = BaseFramework.BaseEquipmentType.FURNACEECONOMIZER

        ' cmdExchangerData's click goes to ShowCreateNewProject rather than NewEquipment_Click, so
        ' this Tag is used only to look up its icon.
        Me.cmdExchangerData.Tag = BaseFramework.BaseEquipmentType.ANALYSEDATA


        ' Every equipment button gets a 16x16 icon chosen from its equipment-type Tag.
        Dim size = BaseFramework.enumImageSize._16x16pixel
        Me.cmdBoiler.Image = BaseFramework.BaseMainController.EquipmentTypetoImage(Me.cmdBoiler.Tag, size)
        Me.cmdBlowdown.Image = BaseFramework.BaseMainController.EquipmentTypetoImage(Me.cmdBlowdown.Tag, size)
        Me.cmdEconomizer.Image = BaseFramework.BaseMainController.EquipmentTypetoImage(Me.cmdEconomizer.Tag, size)
        Me.cmdFlashRecovery.Image = BaseFramework.BaseMainController.EquipmentTypetoImage(Me.cmdFlashRecovery.Tag, size)
        Me.cmdCompressorRefri.Image = BaseFramework.BaseMainController.EquipmentTypetoImage(Me.cmdCompressorRefri.Tag, size)
        Me.cmdDesuperheater.Image = BaseFramework.BaseMainController.EquipmentTypetoImage(Me.cmdDesuperheater.Tag, size)
        Me.cmdOilcooler.Image = BaseFramework.BaseMainController.EquipmentTypetoImage(Me.cmdOilcooler.Tag, size)
        Me.cmdSubcooler.Image = BaseFramework.BaseMainController.EquipmentTypetoImage(Me.cmdSubcooler.Tag, size)
        Me.cmdSupercharger.Image = BaseFramework.BaseMainController.EquipmentTypetoImage(Me.cmdSupercharger.Tag, size)
        Me.cmdCompressorCompression.Image = BaseFramework.BaseMainController.EquipmentTypetoImage(Me.cmdCompressorCompression.Tag, size)
        Me.cmdCoolingSystem.Image = BaseFramework.BaseMainController.EquipmentTypetoImage(Me.cmdCoolingSystem.Tag, size)
        Me.cmdExchangerData.Image = BaseFramework.BaseMainController.EquipmentTypetoImage(Me.cmdExchangerData.Tag, size)
        Me.cmdFurnace.Image = BaseFramework.BaseMainController.EquipmentTypetoImage(Me.cmdFurnace.Tag, size)
        Me.cmdFurnaceEconomizer.Image = BaseFramework.BaseMainController.EquipmentTypetoImage(Me.cmdFurnaceEconomizer.Tag, size)
    End Sub

    ''' <summary>
    ''' The steps run in order: designer setup and wiring, then storing the controller, then the
    ''' subscription, then the refreshes that depend on it. RefreshForm must not move above the
    ''' assignment, or RefreshEnableStatus would dereference Nothing.
    ''' </summary>
    Public Sub New(ByVal Controller As BaseFramework.BaseMainController)
        Me.New()
        mobjMainController = Controller
        ' Whenever the controller raises UpdateDisabledEquipments, the enable state of the
        ' dependent equipment buttons is recomputed.
        AddHandler mobjMainController.UpdateDisabledEquipments, AddressOf Me.RefreshEnableStatus
        RefreshForm()
        ChangeRender(Controller.ColorTheme)
        RefreshRecentProject()
        ' Only English and French set a banner. Any other language keeps whatever image the
        ' designer assigned.
        Select Case ResourcesUtil.GetLanguage()
            Case LanguageSelection.English
                pbBanner.Image = My.Resources.ImagesIcone.EN_StartPage
            Case LanguageSelection.French
                pbBanner.Image = My.Resources.ImagesIcone.FR_StartPage
        End Select

    End Sub

#Region "IForm"
    ''' <summary>
    ''' All equipment buttons share one click handler that tells them apart by Tag. The two pinch
    ''' buttons use lambdas that ignore sender and arguments. cmdImportFromUtility gets no handler
    ''' here.
    ''' </summary>
    Private Sub AddEventHandlers() Implements BaseFramework.View.IForm.AddEventHandlers
        AddHandler cmdNewProject.LinkClicked, AddressOf NewProject_Click
        AddHandler cmdOpenProject.LinkClicked, AddressOf OpenProject_Click
        AddHandler cmdBoiler.Click, AddressOf NewEquipment_Click
        AddHandler cmdBlowdown.Click, AddressOf NewEquipment_Click
        AddHandler cmdEconomizer.Click, AddressOf NewEquipment_Click
        AddHandler cmdFlashRecovery.Click, AddressOf NewEquipment_Click

        AddHandler cmdCompressorRefri.Click, AddressOf NewEquipment_Click
        AddHandler cmdDesuperheater.Click, AddressOf NewEquipment_Click
        AddHandler cmdOilcooler.Click, AddressOf NewEquipment_Click
        AddHandler cmdSubcooler.Click, AddressOf NewEquipment_Click
        AddHandler cmdSupercharger.Click, AddressOf NewEquipment_Click

        AddHandler cmdCompressorCompression.Click, AddressOf NewEquipment_Click
        AddHandler cmdCoolingSystem.Click, AddressOf NewEquipment_Click

        AddHandler cmdFurnace.Click, AddressOf NewEquipment_Click
        AddHandler cmdFurnaceEconomizer.Click, AddressOf NewEquipment_Click

        AddHandler cmdImportFromExcel.LinkClicked, AddressOf Me.ImportFromExcel_Click

        ' cmdExchangerData opens the new-network wizard and cmdStreamData opens design
        ' comparisons, both through the PinchII controller.
        AddHandler cmdExchangerData.Click, Sub() ShowCreateNewProject()
        AddHandler cmdStreamData.Click, Sub() ShowDesignComparisons()
    End Sub

    ''' <summary>
    ''' Detaches nothing, so the handlers above and the controller subscription remain attached for
    ''' as long as those objects live.
    ''' </summary>
    Private Sub RemoveEventHandlers() Implements BaseFramework.View.IForm.RemoveEventHandlers

    End Sub

    ''' <summary>
    ''' Only the window background follows the colour theme.
    ''' </summary>
    Public Sub ChangeRender(ByVal Theme As Util.Form.ColorThemeType)
        Me.BackColor = Util.Form.ColorTheme.WindowColor(Theme)
    End Sub

    ''' <summary>
    ''' A dependent equipment button is enabled only while its parent equipment exists. For example,
    ''' with no boiler in the project, Blowdown, Economizer and Flash Recovery are disabled. Adding
    ''' a boiler and raising UpdateDisabledEquipments re-enables them. The boiler, both compressors
    ''' and the furnace are never disabled here.
    ''' </summary>
    Private Sub RefreshEnableStatus()

        Dim canEnable = mobjMainController.BoilerController.ContainAtLeastOneBoiler

        Me.cmdBlowdown.Enabled = canEnable
        Me.cmdEconomizer.Enabled = canEnable
        Me.cmdFlashRecovery.Enabled = canEnable

        canEnable = mobjMainController.RefrigerationController.ContainAtLeastOneCompressor()
        Me.cmdDesuperheater.Enabled = canEnable
        Me.cmdOilcooler.Enabled = canEnable
        Me.cmdSubcooler.Enabled = canEnable
        Me.cmdSupercharger.Enabled = canEnable

        canEnable = mobjMainController.CompressionController.ContainAtLeastOneCompressor()
        Me.cmdCoolingSystem.Enabled = canEnable

        ' The furnace economizer depends on thermal equipment being present, as the economizer
        ' depends on a boiler.
        canEnable = mobjMainController.ThermalEquipmentController.ContainAtLeastOneThermalEquipment()
        cmdFurnaceEconomizer.Enabled = canEnable

        Me.cmdImportFromUtility.Visible = False
    End Sub

#Region "IForm"
    ''' <summary>
    ''' Labels are set first, then enable states. Both steps need the controller to be assigned.
    ''' </summary>
    Private Sub RefreshForm() Implements BaseFramework.View.IForm.RefreshForm
        UpdateFormLabels()
        RefreshEnableStatus()
    End Sub
#End Region
#End Region

#Region "Methods"
    ''' <summary>
    ''' Rebuilds the list from scratch on each call, so repeated calls do not duplicate entries.
    ''' Each entry shows the extracted file name and keeps the full path in its Tag.
    ''' </summary>
    Private Sub RefreshRecentProject()
        Me.PanelRecentProjects.Controls.Clear()

        Dim lnkLabelProject As BaseFramework.CustomControl.IconLabel
        For Each strFile In mobjMainController.GetRecentProjectsList
            lnkLabelProject = New BaseFramework.CustomControl.IconLabel(BaseFramework.BaseMainController.ExtractFileName(strFile), My.Resources.ImagesEquipment.Application_16x16px)
            lnkLabelProject.Tag = strFile
            ' Fixed 16-pixel rows, 3 pixels narrower than the panel; AutoSize is turned off so
            ' this size holds.
            lnkLabelProject.Size = New System.Drawing.Size(Me.PanelRecentProjects.Width - 3, 16)
            lnkLabelProject.AutoSize = False
            lnkLabelProject.Cursor = Cursors.Hand
            ' Every entry shares one handler. The clicked label arrives as sender, which is how
            ' its Tag path can be reached.
            AddHandler lnkLabelProject.Click, AddressOf RecentProject_Click
            Me.PanelRecentProjects.Controls.Add(lnkLabelProject)
        Next
    End Sub

    Private Sub ShowCreateNewProject()
        mobjMainController.PinchIIController.ShowNewNetworkWizard()
    End Sub

    Private Sub ShowDesignComparisons()
        mobjMainController.PinchIIController.ShowDesignComparisons()
    End Sub

    ''' <summary>
    ''' Captions, tooltips and labels are rewritten from the current resource language. The method
    ''' only assigns values, so calling it again after a language change relabels the page in place.
    ''' </summary>
    Public Sub UpdateFormLabels() Implements BaseFramework.View.IMultiLangualForm.UpdateFormLabels
        Me.cmdBoiler.Caption = ResourcesUtil.GetString(STR_BOILER)
        Me.cmdBlowdown.Caption = ResourcesUtil.GetString(STR_BLOWDOWN)
        Me.cmdEconomizer.Caption = ResourcesUtil.GetString(STR_ECONOMIZER)
        Me.cmdFlashRecovery.Caption = ResourcesUtil.GetString(STR_FLASH_RECOVERY)


        Me.cmdBoiler.ToolTip = ResourcesUtil.GetString(STR_BOILER)
        Me.cmdBlowdown.ToolTip = ResourcesUtil.GetString(STR_BLOWDOWN)
        Me.cmdEconomizer.ToolTip = ResourcesUtil.GetString(STR_ECONOMIZER)
        Me.cmdFlashRecovery.ToolTip = ResourcesUtil.GetString(STR_FLASH_RECOVERY)

        Me.lbBoiler.Text = ResourcesUtil.GetString(STR_BOILER)

        Me.cmdCompressorRefri.Caption = ResourcesUtil.GetString(STR_COMPRESSOR_REFRI)
        Me.cmdDesuperheater.Caption = ResourcesUtil.GetString(STR_DESUPERHEATER)
        Me.cmdOilcooler.Caption = ResourcesUtil.GetString(STR_OILCOOLER)
        Me.cmdSubcooler.Caption = ResourcesUtil.GetString(STR_SUBCOOLER)
        Me.cmdSupercharger.Caption = ResourcesUtil.GetString(STR_SUPERCHARGER)

        Me.cmdCompressorRefri.ToolTip = ResourcesUtil.GetString(STR_COMPRESSOR_REFRI)
        Me.cmdDesuperheater.ToolTip = ResourcesUtil.GetString(STR_DESUPERHEATER)
        Me.cmdOilcooler.ToolTip = ResourcesUtil.GetString(STR_OILCOOLER)
        Me.cmdSubcooler.ToolTip = ResourcesUtil.GetString(STR_SUBCOOLER)
        Me.cmdSupercharger.ToolTip = ResourcesUtil.GetString(STR_SUPERCHARGER)

        Me.lbRefrigeration.Text = ResourcesUtil.GetString(STR_REFRIGERATION)

        ' Uses the same id, 2200, as the refrigeration compressor, so both compressor buttons show
        ' the same text.
        Me.cmdCompressorCompression.Caption = ResourcesUtil.GetString(STR_COMPRESSOR_COMPRESSION)
        Me.cmdCoolingSystem.Caption = ResourcesUtil.GetString(STR_COOLING_SYSTEM)

        Me.cmdCompressorCompression.ToolTip = ResourcesUtil.GetString(STR_COMPRESSOR_COMPRESSION)
        Me.cmdCoolingSystem.ToolTip = ResourcesUtil.GetString(STR_COOLING_SYSTEM)

        Me.lbCompression.Text = ResourcesUtil.GetString(STR_COMPRESSION)

        Me.cmdFurnace.Caption = ResourcesUtil.GetString(STR_FURNACE)
        ' Uses id 1092, the same one as the boiler economizer, so both economizer buttons share
        ' their caption.
        Me.cmdFurnaceEconomizer.Caption = ResourcesUtil.GetString(STR_FURNACEECONOMIZER)
        Me.lblFurnace.Text = ResourcesUtil.GetString(STR_THERMALEQUIPMENT)

        Me.lbPinchAnalysis.Text = ResourcesUtil.GetString(STR_PINCH_ANALYSIS)
        Me.cmdExchangerData.Caption = ResourcesUtil.GetString(STR_CREATE_PROJECT)
        Me.cmdExchangerData.ToolTip = ResourcesUtil.GetString(STR_CREATE_PROJECT)

        Me.cmdStreamData.Caption = ResourcesUtil.GetString(STR_DESIGN_COMPARISONS)
        Me.cmdStreamData.ToolTip = ResourcesUtil.GetString(STR_DESIGN_COMPARISONS)
        Me.cmdImportFromExcel.Text = ResourcesUtil.GetString(STR_IMPORT_FROM_EXCEL)
        ' The import-from-utility link stays hidden. It is hidden here and again in
        ' RefreshEnableStatus, though its text is still set.
        Me.cmdImportFromUtility.Visible = False
        Me.cmdImportFromUtility.Text = ResourcesUtil.GetString(STR_IMPORT_FROM_UTILITY_SYSTEM)
        Me.lbRecentProjects.Text = ResourcesUtil.GetString(STR_RECENT_PROJECTS)
        Me.cmdNewProject.Text = ResourcesUtil.GetString(STR_NEW_PROJECT)
        Me.cmdOpenProject.Text = ResourcesUtil.GetString(STR_OPEN)

        Me.lbAbout.Text = ResourcesUtil.GetString(STR_ABOUT)
        Me.lbAboutText.Text = ResourcesUtil.GetString(STR_ABOUT_TEXT)
        Me.lbIntegrationPurpose.Text = ResourcesUtil.GetString(STR_INTEGRATION_PURPOSE)

        Me.lbHeatRecovery.Text = ResourcesUtil.GetString(STR_HEAT_RECOVERY)
    End Sub

    Private Sub ImportFromExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mobjMainController.PinchIIController.ShowImportationDialog()
    End Sub

#End Region

#Region "Events"
    Private Sub NewEquipment_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Acts only when sender is a control whose Tag holds an equipment type; any other click is
        ' ignored. For example, a click on cmdBlowdown reads the Tag BLOWDOWN and calls
        ' CreateNewEquipment(BLOWDOWN).
        If TypeOf sender Is Control AndAlso TypeOf (DirectCast(sender, Control).Tag) Is BaseFramework.BaseEquipmentType Then
            Dim equipmentType = CType(DirectCast(sender, Control).Tag, BaseFramework.BaseEquipmentType)
            mobjMainController.CreateNewEquipment(equipmentType)
        End If
    End Sub


    Private Sub NewProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mobjMainController.NewProject()
    End Sub

    Private Sub OpenProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mobjMainController.OpenProject()
    End Sub

    ''' <summary>
    ''' Passes the clicked recent-project label and the event arguments to the controller unchanged.
    ''' </summary>
    Private Sub RecentProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mobjMainController.OpenPreviousFile_Click(sender, e)
    End Sub

#End Region


End Class
End Namespace
