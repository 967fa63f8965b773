Imports System.Windows.Forms.Integration

''' <summary>
''' Summary of frmMainMDI.
''' </summary>
Public Partial Class frmMainMDI
#Region "Declaration"

    'used to store last active windows 
    Private mobjLastActivatedWindow As TD.SandDock.DockControl = Nothing

    'event used to indicate that a tab changed
    Public Event ActiveTabbedDocumentChanged(ByVal TabName As String)

    'event used to indicate that the navigation pane changed
    Public Event NavigationPaneTabChanged(ByVal SelectedTab As String)

    'main controller of the application
    Dim mobjController As MainController

    'the toolbar container
    Private mobjToolBarContainer As Integration.Framework.BaseFramework.CustomControl.Divelements.SandBar.ToolBarContainer


    'constante definition
    Private Const STR_FEATURE_NOT_AVAILABLE As Integer = 136
    ''' <summary>
    ''' Resource string id for the HX tool tooltip; its value 500 is also used as the restart delay
    ''' in milliseconds.
    ''' </summary>
    Const STR_OPEN_HXTOOL As Integer = 500
#End Region

#Region "Properties"

    Dim WithEvents cmdHXTool As TD.SandBar.ButtonItem
    Dim WithEvents cmdGettingStarted As TD.SandBar.ButtonItem

    ''' <summary>
    ''' Assigning a new manager moves the Handles-based handlers to it, but the DockControlClosing
    ''' handler added in AddEventHandlers stays on the old manager.
    ''' </summary>
    Public Property SandDockManager() As TD.SandDock.SandDockManager
        Get
            Return Me.SandDockManager1
        End Get
        Set(ByVal value As TD.SandDock.SandDockManager)
            Me.SandDockManager1 = value
        End Set
    End Property

    Public ReadOnly Property HelpProvider() As System.Windows.Forms.HelpProvider
        Get
            Return CNetHelpProvider
        End Get
    End Property
#End Region

#Region "Methods"

    ''' <summary>
    ''' Standard Creator.
    ''' </summary>
    ''' <remarks>Create an instance of frmMainMDI.</remarks>
    Public Sub New(ByVal Controller As MainController)

        ' Reading Handle forces the native window to be created before InitializeComponent and
        ' before the controller loads user settings into this form.
        Dim i As IntPtr = Me.Handle

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me.DockableWindowCase.DockingRules.AllowFloat = False
        Me.DockableWindowErrorList.DockingRules.AllowFloat = False

        'set buttonitem visible false 
        Me.cmdTheme1.Visible = False
        Me.cmdTheme2.Visible = False
        Me.cmdTheme3.Visible = False
        Me.cmdTheme4.Visible = False
        Me.cmdTheme5.Visible = False
        Me.cmdTheme6.Visible = False

        'Getting started button, beside the help button of the standard toolbar
        Me.cmdGettingStarted = New TD.SandBar.ButtonItem()
        Me.cmdGettingStarted.Text = "Getting Started"
        Me.ToolBarStandard.Items.Add(Me.cmdGettingStarted)

        'store mainController 
        Me.mobjController = Controller
        mobjController.LoadUserSettings(Me)

        InitializeButtonThemeColor()

        AddEventHandlers()

    End Sub

    ''' <summary>
    ''' Add any event handlers local to this class.
    ''' </summary>
    Private Sub AddEventHandlers()
        ' Removing first keeps HandleTabClosing from being attached twice if this runs again;
        ' RemoveHandler on a handler that is not attached does nothing.
        RemoveEventHandlers()

        AddHandler SandDockManager1.DockControlClosing, AddressOf HandleTabClosing
    End Sub

    ''' <summary>
    ''' Remove any event handlers local to this class.
    ''' </summary>
    Private Sub RemoveEventHandlers()
        RemoveHandler SandDockManager1.DockControlClosing, AddressOf HandleTabClosing
    End Sub

    ''' <summary>
    ''' Change render colors
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ChangeRender()

        ' The container is Nothing until InitializeToolBar runs in Form_Load.
        If Not Me.mobjToolBarContainer Is Nothing Then
            Me.mobjToolBarContainer.ColorTheme = mobjController.ColorTheme
        End If

        Me.MenuBar2.ColorTheme = Me.mobjController.ColorTheme
        Me.ToolBarStandard.ColorTheme = Me.mobjController.ColorTheme
        Me.ToolBarBoiler.ColorTheme = Me.mobjController.ColorTheme
        Me.ToolBarRefrigeration.ColorTheme = Me.mobjController.ColorTheme
        Me.ToolBarCompressedAir.ColorTheme = Me.mobjController.ColorTheme
        Me.ToolBarThermalEquipment.ColorTheme = Me.mobjController.ColorTheme

        Me.StatusBar1.ColorTheme = Me.mobjController.ColorTheme

        'navigationBar is general so it is always automatically called
        Select Case Me.mobjController.ColorTheme
            Case Util.Form.ColorThemeType.Blue
                Me.NaviBar1.LayoutStyle = Guifreaks.NavigationBar.NaviLayoutStyle.NavigationBarLayout

            Case Util.Form.ColorThemeType.Bark
                Me.NaviBar1.LayoutStyle = Guifreaks.NavigationBar.NaviLayoutStyle.SimpleLayout

            Case Util.Form.ColorThemeType.Field
                Me.NaviBar1.LayoutStyle = Guifreaks.NavigationBar.NaviLayoutStyle.OfficeXPLayout

            Case Util.Form.ColorThemeType.Slate
                Me.NaviBar1.LayoutStyle = Guifreaks.NavigationBar.NaviLayoutStyle.NavigationPaneLayout

            Case Util.Form.ColorThemeType.Safety
                Me.NaviBar1.LayoutStyle = Guifreaks.NavigationBar.NaviLayoutStyle.OutlookXPLayout

            Case Util.Form.ColorThemeType.Weather
                Me.NaviBar1.LayoutStyle = Guifreaks.NavigationBar.NaviLayoutStyle.OfficeXPLayout

            Case Else
                Me.NaviBar1.LayoutStyle = Guifreaks.NavigationBar.NaviLayoutStyle.NavigationPaneLayout

        End Select

    End Sub

    ''' <summary>
    ''' Initialise Toolbar
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeToolBar()

        'dock toolbar to top
        Me.mobjToolBarContainer = New Integration.Framework.BaseFramework.CustomControl.Divelements.SandBar.ToolBarContainer(Me.SandBarManager1, mobjController.ColorTheme)
        Me.Controls.Add(Me.mobjToolBarContainer)
        Me.mobjToolBarContainer.Dock = DockStyle.Top


        'Dock toolbar to toolbar container
        Me.mobjToolBarContainer.Controls.Clear()
        Me.mobjToolBarContainer.Controls.Add(MenuBar2)
        Me.mobjToolBarContainer.Controls.Add(ToolBarStandard)
        Me.mobjToolBarContainer.Controls.Add(ToolBarBoiler)
        Me.mobjToolBarContainer.Controls.Add(ToolBarRefrigeration)
        Me.mobjToolBarContainer.Controls.Add(ToolBarCompressedAir)
        Me.mobjToolBarContainer.Controls.Add(ToolBarThermalEquipment)

        ' Assigning the WithEvents field is what connects cmdHXTool_Activate; the button is
        ' Nothing until this runs.
        Me.cmdHXTool = New TD.SandBar.ButtonItem()
        Me.cmdHXTool.BeginGroup = True
        Me.cmdHXTool.ToolTipText = Global.GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_OPEN_HXTOOL, LanguageResources.LanguageSelection.Default_Language)
        Me.cmdHXTool.Image = Global.GalviNor.Integration.My.Resources.Resources.HXTool

        Dim ToolBarTools As New Framework.BaseFramework.CustomControl.Divelements.SandBar.ToolBar()
        ToolBarTools.ColorTheme = Util.Form.ColorThemeType.Slate
        ToolBarTools.Dock = System.Windows.Forms.DockStyle.None
        ToolBarTools.DockLine = 1
        ToolBarTools.DrawActionsButton = False
        ToolBarTools.Guid = New System.Guid("5917beb8-b5b1-44ed-8974-0374c03fc23f")
        ToolBarTools.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.cmdHXTool})
        ToolBarTools.Location = New System.Drawing.Point(2, 23)
        ToolBarTools.Name = "ToolBarTools"
        ToolBarTools.Size = New System.Drawing.Size(343, 26)
        ToolBarTools.TabIndex = 58
        ToolBarTools.Text = "Tools"
        ToolBarTools.Closable = False
        Me.mobjToolBarContainer.Controls.Add(ToolBarTools)

        ' The designer's left container holds no toolbars.
        Me.ToolBarContainer1.Dispose()


    End Sub


    Private Sub InitializeButtonThemeColor()
        ' All six buttons share one handler that tells them apart by sender; the buttons are
        ' hidden in the constructor.
        AddHandler Me.cmdTheme1.Activate, AddressOf Me.ColorThemeChanged
        AddHandler Me.cmdTheme2.Activate, AddressOf Me.ColorThemeChanged
        AddHandler Me.cmdTheme3.Activate, AddressOf Me.ColorThemeChanged
        AddHandler Me.cmdTheme4.Activate, AddressOf Me.ColorThemeChanged
        AddHandler Me.cmdTheme5.Activate, AddressOf Me.ColorThemeChanged
        AddHandler Me.cmdTheme6.Activate, AddressOf Me.ColorThemeChanged
    End Sub

    Private Sub ColorThemeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If sender Is cmdTheme1 Then
            ' The controller theme must be set before ChangeRender, which reads it back to colour
            ' every bar.
            mobjController.ColorTheme = Util.Form.ColorThemeType.Blue
            Util.Form.ColorTheme.ApplyThemeTo(Me, Util.Form.ColorThemeType.Blue)
            NaviBar1.LayoutStyle = Guifreaks.NavigationBar.NaviLayoutStyle.NavigationBarLayout
        ElseIf sender Is cmdTheme2 Then
            mobjController.ColorTheme = Util.Form.ColorThemeType.Bark
            Util.Form.ColorTheme.ApplyThemeTo(Me, Util.Form.ColorThemeType.Bark)
            NaviBar1.LayoutStyle = Guifreaks.NavigationBar.NaviLayoutStyle.SimpleLayout
        ElseIf sender Is cmdTheme3 Then
            mobjController.ColorTheme = Util.Form.ColorThemeType.Safety
            Util.Form.ColorTheme.ApplyThemeTo(Me, Util.Form.ColorThemeType.Safety)
            NaviBar1.LayoutStyle = Guifreaks.NavigationBar.NaviLayoutStyle.OutlookXPLayout
        ElseIf sender Is cmdTheme4 Then
            mobjController.ColorTheme = Util.Form.ColorThemeType.Slate
            Util.Form.ColorTheme.ApplyThemeTo(Me, Util.Form.ColorThemeType.Slate)
            NaviBar1.LayoutStyle = Guifreaks.NavigationBar.NaviLayoutStyle.NavigationPaneLayout
        ElseIf sender Is cmdTheme5 Then
            mobjController.ColorTheme = Util.Form.ColorThemeType.Field
            Util.Form.ColorTheme.ApplyThemeTo(Me, Util.Form.ColorThemeType.Field)
            NaviBar1.LayoutStyle = Guifreaks.NavigationBar.NaviLayoutStyle.OfficeXPLayout
        ElseIf sender Is cmdTheme6 Then
            mobjController.ColorTheme = Util.Form.ColorThemeType.Weather
            Util.Form.ColorTheme.ApplyThemeTo(Me, Util.Form.ColorThemeType.Weather)
            NaviBar1.LayoutStyle = Guifreaks.NavigationBar.NaviLayoutStyle.OfficeXPLayout
        End If
        ChangeRender()
    End Sub

    Public Sub CopyProjectBaseToProposed_OnClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Public so the controller or menus can attach it; the copy logic lives in the controller.
        mobjController.CopyProjectBaseToProposed()
    End Sub

    Public Sub CopyProjectProposedToBase_OnClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mobjController.CopyProjectProposedToBase()
    End Sub

    Public Sub CopyRoomBaseToProposed_OnClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mobjController.BoilerController.CopyRoomBaseToProposed()
    End Sub

    Public Sub CopyRoomProposedToBase_OnClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mobjController.BoilerController.CopyRoomProposedToBase()
    End Sub

    Public Sub CopyEquipmentTypeBaseToProposed_OnClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Only shows the localized "not available" message; nothing is copied.
        MessageBox.Show(Global.GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_FEATURE_NOT_AVAILABLE, LanguageResources.LanguageSelection.Default_Language))
    End Sub

    Public Sub CopyEquipmentTypeProposedToBase_OnClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MessageBox.Show(Global.GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_FEATURE_NOT_AVAILABLE, LanguageResources.LanguageSelection.Default_Language))
    End Sub


    Public Sub CloseAll_OnClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mobjController.CloseAllTabbedDocument()
    End Sub


    ''' <summary>
    ''' This subroutine is called when the form is initialized.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' If the bar or its bands are missing, neither the toolbar container nor the theme is set
        ' up.
        If Not NaviBar1 Is Nothing AndAlso Not NaviBar1.Bands Is Nothing Then
            Me.DockableWindowCase.Collapsed = False
            ' Shows every band as a large button, e.g. 4 bands give 4 large buttons.
            Me.NaviBar1.VisibleLargeButtons = NaviBar1.Bands.Count

            'initialize toolbar
            Me.InitializeToolBar()
            ' Runs after InitializeToolBar so the new container gets the current theme.
            Me.ChangeRender()

            'text box to validate if a char is valid
            Try
                AddTestHost()
            Catch ex As Exception
                ' Without WPF (Mono) there is no host to add; the window goes on without it.
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Kept apart from Form_Load so that the WPF interop types load only when this runs.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Private Sub AddTestHost()
        Dim TestHost As New ElementHost
        ' 1x1 keeps the host practically invisible; panelBottom grows and shrinks to fit it.
        TestHost.Size = New Size(1, 1)
        Me.panelBottom.Controls.Add(TestHost)
    End Sub


    Private Sub Form_Closing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        'if we move from English to French or French to other , and open a project
        'no need to ask to save project, it is not modified
        If mobjController.IsRestarting = True Then
            mobjController.IsRestarting = False
            Return
        End If

        ' Cancel keeps the form open and also drops any pending restart request, so a cancelled
        ' restart does not fire on the next close.
        If mobjController.NeedSaving() = Windows.Forms.DialogResult.Cancel Then
            mobjController.IsRestartProcessActivated = False
            e.Cancel = True
        Else
            ' The workspace is removed only after the user has not cancelled saving.
            mobjController.RemoveWorkspace()

            If mobjController.IsRestartProcessActivated = True Then
                mobjController.IsRestartProcessActivated = False
                mobjController.IsRestarting = True
                ' Waits 500 ms, the value of STR_OPEN_HXTOOL, before Application.Restart closes
                ' this instance and starts a new one.
                System.Threading.Thread.Sleep(STR_OPEN_HXTOOL)

                Application.Restart()
            End If
        End If

    End Sub


    Private Sub NavigationPane_TabChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NaviBar1.ActiveBandChanged
        ' ActiveBand starts as Nothing, so the event is raised only once a band is selected.
        If Not NaviBar1.ActiveBand Is Nothing Then
            RaiseEvent NavigationPaneTabChanged(NaviBar1.ActiveBand.Text)
        End If
    End Sub

    ''' <summary>
    ''' This event handler is used to free ressources before a tab is closed
    ''' </summary>
    ''' <param name="sender">Sender object of the original event.</param>
    ''' <param name="e">Event arguments associated with the original event.</param>
    ''' <remarks></remarks>
    Private Sub HandleTabClosing(ByVal sender As Object, ByVal e As TD.SandDock.DockControlClosingEventArgs)
        'cast DockControl to TabbedDocument to be able to close controls
        Dim tabDocument As TD.SandDock.TabbedDocument = TryCast(e.DockControl, TD.SandDock.TabbedDocument)
        'clean and dispose all ressources used in all controls of the tab
        If Not tabDocument Is Nothing Then
            Dim ctrls(tabDocument.Controls.Count - 1) As Control
            tabDocument.Controls.CopyTo(ctrls, 0)
            For Each ctrl As Control In ctrls
                If Not ctrl Is Nothing Then
                    ctrl.Dispose()
                End If
            Next
        End If

    End Sub

    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)
        MyBase.OnShown(e)
        ' The equipment toolbars start hidden, so their visibility is set once the form is on
        ' screen.
        mobjController.RefreshToolBarVisibility()
    End Sub

    Private Sub SandDockManager1_ShowControlContextMenu(ByVal sender As Object, ByVal e As TD.SandDock.ShowControlContextMenuEventArgs) Handles SandDockManager1.ShowControlContextMenu
        ' The menu opens over the dock control that was right-clicked, at the reported position.
        ctxWindow.Show(e.DockControl, e.Position)
    End Sub

    Private Sub SandDockManager1_ActiveTabbedDocumentChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SandDockManager1.ActiveTabbedDocumentChanged
        If TypeOf (sender) Is TD.SandDock.SandDockManager Then
            Dim SDM As TD.SandDock.SandDockManager
            SDM = DirectCast(sender, TD.SandDock.SandDockManager)
            ' Stored even when Nothing, so Close and Split do nothing once no tabbed document is
            ' active.
            Me.mobjLastActivatedWindow = SDM.ActiveTabbedDocument

            If Not SDM.ActiveTabbedDocument Is Nothing Then
                RaiseEvent ActiveTabbedDocumentChanged(SDM.ActiveTabbedDocument.TabText)
            End If
        End If
    End Sub

    '****************************************************************************
    ' The following events handlers take action on the currently
    ' selected DockControl.  The currently selected DockControl can
    ' be manually selected by the user, or automatically selected by
    ' SandDock due to focus jumps between child windows.
    '****************************************************************************
    Private Sub CloseCurrentTab(ByVal sender As Object, ByVal e As EventArgs) Handles mnuWindowClose.Click
        If Not Me.mobjLastActivatedWindow Is Nothing Then
            Me.mobjLastActivatedWindow.Close()
        End If
    End Sub

    Private Sub NewHorizontalTabGroup(ByVal sender As Object, ByVal e As EventArgs) Handles mnuWindowNewHorizontalTabGroup.Click
        If Not Me.mobjLastActivatedWindow Is Nothing Then
            ' Splits only when the window's group holds two or more controls; otherwise the click
            ' does nothing.
            If Me.mobjLastActivatedWindow.LayoutSystem.Controls.Count >= 2 Then
                Me.mobjLastActivatedWindow.Split(TD.SandDock.DockSide.Bottom)
            End If
        End If
    End Sub

    Private Sub NewVerticalTabGroup(ByVal sender As Object, ByVal e As EventArgs) Handles mnuWindowNewVerticalTabGroup.Click
        If Not Me.mobjLastActivatedWindow Is Nothing Then
            If Me.mobjLastActivatedWindow.LayoutSystem.Controls.Count >= 2 Then
                Me.mobjLastActivatedWindow.Split(TD.SandDock.DockSide.Right)
            End If
        End If
    End Sub

    ''' <summary>
    ''' this event handler is used to open a pdf containing the "Getting Started" document
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdGettingStarted_Activate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGettingStarted.Activate

        ' The current directory depends on how the process was started, not on where the
        ' executable is.
        Dim directory As String = My.Computer.FileSystem.CurrentDirectory

        If IO.File.Exists(directory + "\IHRTool 0.4_Getting_Started.pdf") Then
            System.Diagnostics.Process.Start(directory + "\IHRTool 0.4_Getting_Started.pdf")
        ElseIf IO.File.Exists(directory + "\..\..\GettingStarted\IHRTool 0.4_Getting_Started.pdf") Then
            System.Diagnostics.Process.Start(directory + "\..\..\GettingStarted\IHRTool 0.4_Getting_Started.pdf")
        End If
    End Sub

    ''' <summary>
    ''' Open Help of the application
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdHelp_Activate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Activate
        ' The controller decides which help file to show.
        mobjController.ShowHelpFile()
    End Sub

    ''' <summary>
    ''' This method asks the controller to open the HXTool
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdHXTool_Activate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHXTool.Activate
        ' The controller opens the HX tool; this form only forwards the click.
        mobjController.OpenHXTool()
    End Sub

#End Region

End Class
