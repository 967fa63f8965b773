' Manages the main window's Equipment menu state, the options and language switch, the HXTool
' launch, help and about actions, the equipment toolbars and a status-bar progress bar. Menu items
' are located by walking MenuBar2 for a top menu tagged "Equipment" and then its sub-items by
' their Tag strings, so these methods rely on those tags rather than on item positions. A language
' change goes through English_Click or French_Click, which set the resource language first and
' then rebuild menus, toolbars and panes through UpdateLanguage. HXTool runs synchronously against
' a temp workspace folder keyed by process id, and the size of its Integration.hxt before and
' after the run decides whether mboolIsHxToolAltered is set. The progress-bar helpers work on the
' first ProgressBarItem they find in StatusBar1, while StatusBarItem1 carries the status text.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.View.Main
Imports GalviNor.Integration.My
Imports GalviNor.Integration.Framework.BaseFramework.Error
Imports GalviNor.Integration.Framework.BaseFramework.Reporting
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl.WeifenLuo.WinFormsUI.Docking
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl.Divelements.SandDock
Imports System.Drawing.Drawing2D
Imports GalviNor.Integration.Framework.BaseFramework.Helper
Imports GalviNor.Integration.Framework.Document_Manager.Documents
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.BaseFramework.DockingHelper
Imports GalviNor.Integration.Framework.Boiler_Room
Imports GalviNor.Integration.Framework.Snapshot
Imports GalviNor.Integration.Framework.Compression
Imports GalviNor.Integration.Framework.Refrigeration
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.LanguageResources
Imports Northwoods.Go
Imports System.IO
Imports GalviNor.Integration.Framework.BaseFramework.Dialog
Imports TD.SandBar

Partial Public Class MainController
    Inherits BaseMainController
    Implements IDisposable


#Region ".     ................ Copy Item Menu State .... .."

    ''' <summary>
    ''' Sets the Equipment menu items from whatever form has focus. With no focused form, Delete,
    ''' Rename and both equipment copy items are disabled and Insert is enabled. With a focused form
    ''' that is not an IEquipmentForm, the same three groups are disabled but Insert is left as it
    ''' was. With a focused IEquipmentForm, nothing after the first line changes, so those items
    ''' keep their earlier state.
    ''' </summary>
    Sub RefreshEnabledStatusInMenuEquipment()
        ' The Copy > ProposedToBase item is enabled in every case, before the focus checks.
        EnabledCopyProposedToBaseMenuItem(True)

        'Equipment
        If mCurrentFocusForm Is Nothing Then
            EnabledDeleteAndRenameMenuItem(False)
            EnabledCopyEquipmentBaseToProposedMenuItem(False)
            EnabledCopyEquipmentProposedToBaseMenuItem(False)
            EnabledInsertMenuItem(True)
            Exit Sub
        Else
            Dim EquipForm As IEquipmentForm = Nothing
            ' TypeOf is tested before CType, so a non-equipment form leaves EquipForm as Nothing
            ' instead of throwing an invalid cast.
            If TypeOf mCurrentFocusForm Is IEquipmentForm Then EquipForm = CType(mCurrentFocusForm, IEquipmentForm)
            If EquipForm Is Nothing Then
                EnabledDeleteAndRenameMenuItem(False)
                EnabledCopyEquipmentBaseToProposedMenuItem(False)
                EnabledCopyEquipmentProposedToBaseMenuItem(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the single-item helpers below, this one keeps scanning after a match because it sets
    ''' two items in one pass. It stops after the first menu tagged "Equipment", so a second menu
    ''' with that tag is never visited.
    ''' </summary>
    Sub EnabledDeleteAndRenameMenuItem(ByVal Enabled As Boolean)
        If mfrmMain IsNot Nothing Then
            'Launch the Equipment menu 
            For Each ToolBarMenu As MenuBarItem In mfrmMain.MenuBar2.Items
                ' Tags are compared with String.Equals, which is ordinal and case-sensitive, so
                ' "equipment" would not match.
                If Not ToolBarMenu.Tag Is Nothing AndAlso ToolBarMenu.Tag.ToString.Equals("Equipment") Then
                    'Launch the sub menu 
                    For Each SubToolBarMenu As MenuButtonItem In ToolBarMenu.Items
                        If Not SubToolBarMenu.Tag Is Nothing Then
                            Select Case SubToolBarMenu.Tag.ToString
                                Case "Delete" : SubToolBarMenu.Enabled = Enabled
                                Case "Rename" : SubToolBarMenu.Enabled = Enabled
                            End Select
                        End If
                    Next
                    ' Leaves after the first Equipment menu whether or not Delete or Rename was
                    ' found there.
                    Exit Sub
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Looks for the direct child tagged "Insert" under the first Equipment menu. If no such child
    ''' exists, nothing changes and no error is raised.
    ''' </summary>
    Sub EnabledInsertMenuItem(ByVal Enabled As Boolean)
        If mfrmMain IsNot Nothing Then
            'Launch the Equipment menu 
            Dim Equipment As MenuBarItem
            For Each ToolBarMenu As MenuBarItem In mfrmMain.MenuBar2.Items
                If Not ToolBarMenu.Tag Is Nothing AndAlso ToolBarMenu.Tag.ToString.Equals("Equipment") Then
                    Equipment = ToolBarMenu
                    'Launch the Insert Toolbar
                    For Each SubToolBarMenu As MenuButtonItem In Equipment.Items
                        If Not SubToolBarMenu.Tag Is Nothing AndAlso SubToolBarMenu.Tag.ToString.Equals("Insert") Then
                            SubToolBarMenu.Enabled = Enabled
                            Exit Sub
                        End If
                    Next
                    Exit Sub
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Walks three levels: the Equipment menu, its "Copy" submenu, then the
    ''' "EquipmentBaseToProposed" item. Each level exits the whole Sub after its first match, so
    ''' only the first Copy submenu is searched.
    ''' </summary>
    Sub EnabledCopyEquipmentBaseToProposedMenuItem(ByVal Enabled As Boolean)
        If mfrmMain IsNot Nothing Then
            'Launch the Equipment menu 
            Dim Equipment As MenuBarItem
            For Each ToolBarMenu As MenuBarItem In mfrmMain.MenuBar2.Items
                If Not ToolBarMenu.Tag Is Nothing AndAlso ToolBarMenu.Tag.ToString.Equals("Equipment") Then
                    Equipment = ToolBarMenu
                    'Launch the copy menu
                    For Each SubMenu As MenuButtonItem In Equipment.Items
                        If Not SubMenu.Tag Is Nothing AndAlso SubMenu.Tag.ToString.Equals("Copy") Then
                            'Launch Equipment Base to Proposed Menu Item
                            For Each Item As MenuButtonItem In SubMenu.Items
                                If Not Item.Tag Is Nothing AndAlso Item.Tag.ToString.Equals("EquipmentBaseToProposed") Then
                                    Item.Enabled = Enabled
                                    Exit Sub
                                End If
                            Next
                            Exit Sub
                        End If
                    Next
                    Exit Sub
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same three-level walk as the method above, targeting the "EquipmentProposedToBase" item
    ''' under the first Copy submenu.
    ''' </summary>
    Sub EnabledCopyEquipmentProposedToBaseMenuItem(ByVal Enabled As Boolean)
        If mfrmMain IsNot Nothing Then
            'Launch the Equipment menu 
            Dim Equipment As MenuBarItem
            For Each ToolBarMenu As MenuBarItem In mfrmMain.MenuBar2.Items
                If Not ToolBarMenu.Tag Is Nothing AndAlso ToolBarMenu.Tag.ToString.Equals("Equipment") Then
                    Equipment = ToolBarMenu
                    'Launch the copy menu
                    For Each SubMenu As MenuButtonItem In Equipment.Items
                        If Not SubMenu.Tag Is Nothing AndAlso SubMenu.Tag.ToString.Equals("Copy") Then
                            'Launch Equipment Proposed to Base Menu Item
                            For Each Item As MenuButtonItem In SubMenu.Items
                                If Not Item.Tag Is Nothing AndAlso Item.Tag.ToString.Equals("EquipmentProposedToBase") Then
                                    Item.Enabled = Enabled
                                    Exit Sub
                                End If
                            Next
                            Exit Sub
                        End If
                    Next
                    Exit Sub
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same walk again, targeting the "ProposedToBase" item. RefreshEnabledStatusInMenuEquipment
    ''' calls this with True on every refresh.
    ''' </summary>
    Sub EnabledCopyProposedToBaseMenuItem(ByVal enabled As Boolean)
        If mfrmMain IsNot Nothing Then
            'Launch the Equipment menu 
            Dim Equipment As MenuBarItem
            For Each ToolBarMenu As MenuBarItem In mfrmMain.MenuBar2.Items
                If Not ToolBarMenu.Tag Is Nothing AndAlso ToolBarMenu.Tag.ToString.Equals("Equipment") Then
                    Equipment = ToolBarMenu
                    'Launch the copy menu
                    For Each SubMenu As MenuButtonItem In Equipment.Items
                        If Not SubMenu.Tag Is Nothing AndAlso SubMenu.Tag.ToString.Equals("Copy") Then
                            For Each Item As MenuButtonItem In SubMenu.Items
                                If Not Item.Tag Is Nothing AndAlso Item.Tag.ToString.Equals("ProposedToBase") Then
                                    Item.Enabled = enabled
                                    Exit Sub
                                End If
                            Next
                            Exit Sub
                        End If
                    Next
                    Exit Sub
                End If
            Next
        End If
    End Sub

#End Region

    ''' <summary>
    ''' The options controller is created lazily on first use. The language is recorded before the
    ''' options form is shown so the value after the form can be compared with it.
    ''' </summary>
    Public Overrides Sub ShowOptionsDialog(sender As Object, e As EventArgs)
        If IsNothing(mobjToolsOptionsController) Then
            InitializeToolsOptionsController()
        End If
        'store language
        Dim currentlanguage As LanguageResources.LanguageSelection = Language

        mobjToolsOptionsController.ShowOptionsForm()

        ' Prompts for a restart only when the language changed during this dialog and also differs
        ' from InitialLanguageSelected. For example, with initial en: picking fr prompts. Later
        ' switching back from fr to en differs from the snapshot but equals the initial language,
        ' so there is no prompt.
        If Not currentlanguage.Equals(Language) And Not InitialLanguageSelected.Equals(Language) Then
            If MessageBox.Show(ResourcesUtil.GetString(STR_RESTART_NOW), ResourcesUtil.GetString(STR_IHRTOOL),
                MessageBoxButtons.YesNo) = DialogResult.Yes Then
                ' Answering Yes sets the restart flag and then closes the main window. Answering
                ' No leaves the new language active without a restart.
                IsRestartProcessActivated = True
                mfrmMain.Close()
            End If
        End If
        ' Clears a restart flag set earlier if the user has since returned to the language the
        ' session started with.
        If InitialLanguageSelected.Equals(Language) Then IsRestartProcessActivated = False
    End Sub


    ''' <summary>
    ''' Directory.CreateDirectory builds every missing folder in the temp path and does nothing if
    ''' the folder already exists.
    ''' </summary>
    Public Sub CreateWorkspaceDirectory()
        Directory.CreateDirectory(GetWorkspacePath() & Path.DirectorySeparatorChar)
    End Sub

    Private Sub GenerateProjectReport_Click(ByVal sender As Object, ByVal e As EventArgs)
        ShowPdfReport(enumReportType.FullReport, "")
    End Sub

    ''' <summary>
    ''' Runs HXTool from the HXTool subfolder of the startup directory. The arguments take the form
    ''' integration fr-CA "&lt;workspace&gt;" or integration en-CA "&lt;workspace&gt;".
    ''' </summary>
    Public Sub OpenHXTool()
        Dim HXToolPath As String = System.Windows.Forms.Application.StartupPath & Path.DirectorySeparatorChar & "HXTool" & Path.DirectorySeparatorChar
        Dim HXToolFilename As String = "HXTool.exe"
        ' The workspace path is quoted so that a temp folder with spaces reaches the tool as one
        ' argument.
        Dim Arguments As String = "integration " & GetLanguageResources() & " """ & GetWorkspacePath() & """"

        ' If the executable is missing, a message box is shown and no process is started.
        If File.Exists(HXToolPath & HXToolFilename) Then
            Dim Filename As String = GetWorkspacePath() & Path.DirectorySeparatorChar & "Integration.hxt"
            ' A missing Integration.hxt counts as length 0, so a run that creates a non-empty file
            ' counts as a change.
            Dim FileSize1 As Long = If(File.Exists(Filename), My.Computer.FileSystem.GetFileInfo(Filename).Length(), 0)
            ' StartHXTool blocks until the tool exits, so the second size is read only after
            ' HXTool has finished writing.
            StartHXTool(HXToolPath, HXToolFilename, Arguments)
            Dim FileSize2 As Long = If(File.Exists(Filename), My.Computer.FileSystem.GetFileInfo(Filename).Length(), 0)

            ' Only the file length is compared. The flag is only ever set here, never cleared, so
            ' one changed run keeps it True.
            If Not mboolIsHxToolAltered And FileSize1 <> FileSize2 Then
                mboolIsHxToolAltered = True
            End If
        Else
            MessageBox.Show(ResourcesUtil.GetString(STR_HXTOOL_NOT_INSTALLED_ERROR), ResourcesUtil.GetString(STR_HXTOOL_TITLE_ERROR), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Only LanguageSelection.fr maps to "fr-CA"; every other value, including any future language,
    ''' falls back to "en-CA".
    ''' </summary>
    Private Function GetLanguageResources() As String
        Dim FileName As String

        Select Case ResourcesUtil.GetLanguage
            Case LanguageSelection.fr : FileName = "fr-CA"
            Case Else : FileName = "en-CA"
        End Select

        Return FileName
    End Function

    ''' <summary>
    ''' Launches the process and blocks the calling thread until it exits. The main window therefore
    ''' receives no messages while HXTool runs.
    ''' </summary>
    Private Sub StartHXTool(ByVal directory As String, ByVal filename As String, ByVal arguments As String)
        Dim iProcess As New Process
        ' The full path is given: only Windows' shell looks for a bare file name in the working
        ' directory, Mono's does not.
        iProcess.StartInfo.WorkingDirectory = directory
        iProcess.StartInfo.FileName = directory & filename
        iProcess.StartInfo.Arguments = arguments
        iProcess.Start()
        iProcess.WaitForExit()
        Try
            ' Mouse and keyboard messages queued on this thread while the tool ran are discarded
            ' here, so they are not delivered to the main window once it resumes.
            FlushMouseAndKeyBoardMessages()
        Catch ex As TypeLoadException
            ' Without user32 (Mono) there is no Windows message queue to empty.
        End Try
    End Sub

    ''' <summary>
    ''' Empties the calling thread's queue of mouse and keyboard messages; the last PeekMessage
    ''' argument PM_REMOVE removes each message, and each loop runs until none in its range is left.
    ''' </summary>
    Private Sub FlushMouseAndKeyBoardMessages()
        '-- Debounce button, make sure that no mouse button is down at this point
        Dim msg As NativeMessage

        ' Read all mouse/button down messages
        While PeekMessage(msg, IntPtr.Zero, WM_MOUSEFIRST, WM_MOUSELAST, PM_REMOVE)

        End While

        ' Read all keyboard messages
        While PeekMessage(msg, IntPtr.Zero, WM_KeyFIRST, WM_KeyLAST, PM_REMOVE)

        End While
    End Sub

    ''' <summary>
    ''' Example: temp "C:\Temp\" and process id 4312 give
    ''' "C:\Temp\GalviNor\INTEGRATION\&lt;Major.Minor.Build.Revision&gt;\4312". GetTempPath already
    ''' ends with a separator, so none is added before GalviNor. The process id gives each running
    ''' instance its own folder.
    ''' </summary>
    Private Function GetWorkspacePath() As String
        Return String.Format("{0}GalviNor{1}INTEGRATION{2}{3}{4}{5}", _
                             Path.GetTempPath(), Path.DirectorySeparatorChar, Path.DirectorySeparatorChar, GetVersion(), Path.DirectorySeparatorChar, Process.GetCurrentProcess().Id)

    End Function

    ''' <summary>
    ''' GetEntryAssembly can return Nothing when the code is hosted from unmanaged code. In that
    ''' case the assembly containing this code supplies the version. All four version parts are
    ''' always written, so the workspace folder name has four dot-separated numbers.
    ''' </summary>
    Private Function GetVersion() As String
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetEntryAssembly()
        If asm Is Nothing Then asm = System.Reflection.Assembly.GetExecutingAssembly()
        Dim ver As System.Version = asm.GetName().Version
        Return String.Format("{0}.{1}.{2}.{3}", ver.Major, ver.Minor, ver.Build, ver.Revision)
    End Function

    ''' <summary>
    ''' Language values other than en and fr reach only ClearErrorList. The handlers already clear
    ''' the error list, so for en and fr it is cleared twice.
    ''' </summary>
    Public Overrides Sub SetLanguage(ByVal Language As LanguageResources.LanguageSelection)
        Select Case Language
            Case LanguageSelection.en
                English_Click(Nothing, EventArgs.Empty)
            Case LanguageSelection.fr
                French_Click(Nothing, EventArgs.Empty)
        End Select
        ClearErrorList()
    End Sub

    ''' <summary>
    ''' Open tabbed documents are closed and errors are cleared before the switch, so no view is
    ''' left showing text in the old language. ResourcesUtil is set before TranslateMakeup and
    ''' UpdateLanguage so the rebuilt menus and panes read the new strings.
    ''' </summary>
    Private Sub English_Click(ByVal sender As Object, ByVal e As EventArgs)
        CloseAllTabbedDocument()
        ClearErrorList()
        ResourcesUtil.SetLanguage(LanguageSelection.en)

        ' The previous language passed to listeners is read from My.Settings.DefaultLanguage, not
        ' from ResourcesUtil.
        MyBase.RaiseLanguageChanged(CType(My.Settings.DefaultLanguage, LanguageResources.LanguageSelection), LanguageResources.LanguageSelection.en)

        ' The Units library keeps its own language setting, so it is switched separately from
        ' ResourcesUtil.
        GalviNor.Units.Language.SetLanguage(GalviNor.Units.LanguageSelection.en)

        TranslateMakeup()
        UpdateLanguage()
    End Sub

    ''' <summary>
    ''' Mirror of English_Click with fr; the steps run in the same order for the same reasons.
    ''' </summary>
    Private Sub French_Click(ByVal sender As Object, ByVal e As EventArgs)
        CloseAllTabbedDocument()
        ClearErrorList()
        ResourcesUtil.SetLanguage(LanguageSelection.fr)

        MyBase.RaiseLanguageChanged(CType(My.Settings.DefaultLanguage, LanguageResources.LanguageSelection), LanguageResources.LanguageSelection.fr)

        GalviNor.Units.Language.SetLanguage(GalviNor.Units.LanguageSelection.fr)

        TranslateMakeup()
        UpdateLanguage()
    End Sub

    Public Overrides Sub ShowHelpFile()
        Dim HelpPath As String

        ' A DefaultLanguage setting of 2 selects IHRToolFR.chm, and any other value selects
        ' IHRTool.chm, both taken from the application folder.
        Select Case My.Settings.DefaultLanguage
            Case 2 : HelpPath = My.Application.Info.DirectoryPath & ("\IHRToolFR.chm")
            Case Else : HelpPath = My.Application.Info.DirectoryPath & ("\IHRTool.chm")
        End Select

        If IO.File.Exists(HelpPath) Then
            ' Process.Start on a .chm path opens it with the shell's file association for that
            ' type.
            Process.Start(HelpPath)
        Else
            mfrmMain.StatusBarItem1.Text = "Impossible de trouver " & HelpPath
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds every language-dependent part of the main window. It does nothing when the main
    ''' form does not exist yet.
    ''' </summary>
    Private Sub UpdateLanguage()
        If mfrmMain IsNot Nothing Then
            InitializeMenuBar()
            InitializeEquipmentToolBar()
            InitializerDockingMenu()
            RefreshErrorListTitle()
            RefreshErrorListIcon()
            RefreshStatusBar()
            UpdateApplicationMainTitle()
            RefreshTrees()
            If mfrmMain.NaviBar1 IsNot Nothing Then
                ' The number of visible large buttons is saved before
                ' InitializeNavigationPane(True) and restored afterwards, so the user's pane
                ' layout survives the rebuild.
                Dim VisibleLargeButtons As Integer = mfrmMain.NaviBar1.VisibleLargeButtons
                InitializeNavigationPane(True)
                mfrmMain.NaviBar1.VisibleLargeButtons = VisibleLargeButtons
            End If
        End If
    End Sub


    Private Sub PlantInformation_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Taken as the navigation pane takes it, with the fuel list the project saves.
        ShowGeneralInformations(GalviNor.Integration.Framework.GeneralInfo.frmGeneralInformation.NewProjectTab.OPTION_NONE)
    End Sub

    Sub HowDoI_OnClick(ByVal sender As Object, ByVal e As EventArgs)
        NotfunctionalYet()
    End Sub

    Sub Search_OnClick(ByVal sender As Object, ByVal e As EventArgs)
        NotfunctionalYet()
    End Sub
    Sub Content_OnClick(ByVal sender As Object, ByVal e As EventArgs)
        NotfunctionalYet()
    End Sub

    Sub Index_OnClick(ByVal sender As Object, ByVal e As EventArgs)
        NotfunctionalYet()
    End Sub

    Sub About_OnClick(ByVal sender As Object, ByVal e As EventArgs)
        ' The form is disposed explicitly because a form shown with ShowDialog is hidden, not
        ' disposed, when it closes.
        Dim frmAboutUs As frmAboutUs = New frmAboutUs(Me)
        frmAboutUs.ShowDialog()
        frmAboutUs.Dispose()
    End Sub

    Private Sub NotFunctionYet_Click(ByVal sender As Object, ByVal e As EventArgs)
        NotfunctionalYet()
    End Sub

    Private Sub NotfunctionalYet()
        MessageBox.Show(ResourcesUtil.GetString(STR_MESSBOX_FEATURE_NOT_AVAILABLE), ResourcesUtil.GetString(STR_MESSBOX_FEATURE_NOT_AVAILABLE_TITLE))
    End Sub

    Private Sub IntegrationHelp_OnClick(ByVal sender As Object, ByVal e As EventArgs)
        ShowHelpFile()
    End Sub


#Region ".   ....... Equipment tool Bar initialization (Form unique at a time) .... .."

    ''' <summary>
    ''' Rebuilds the boiler, refrigeration and compressed-air toolbars in that order.
    ''' </summary>
    Private Sub InitializeEquipmentToolBar()
        InitializeBoilerToolBar()
        InitializeRefrigerationToolBar()
        InitializeCompressedAirToolBar()
    End Sub

    Private Sub ToolBarGeneralInfo_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Calls the overload without arguments, unlike PlantInformation_Click, which passes
        ' OPTION_NONE.
        ShowGeneralInformations()
    End Sub

    ''' <summary>
    ''' The controller is created on first use. The form's current toolbar is handed to
    ''' CreateControllerToolBar and the returned toolbar replaces it, then the controller refreshes
    ''' its toolbox.
    ''' </summary>
    Private Sub InitializeBoilerToolBar()
        If mfrmMain IsNot Nothing Then
            If IsNothing(mobjBoilerController) Then InitializeBoilerController()
            mfrmMain.ToolBarBoiler = mobjBoilerController.CreateControllerToolBar(False, False, mfrmMain.ToolBarBoiler)
            mobjBoilerController.RefreshControllerToolBox()
        End If
    End Sub

    Private Sub InitializeRefrigerationToolBar()
        If mfrmMain IsNot Nothing Then
            If IsNothing(mobjRefrigerationController) Then InitializeRefrigerationController()
            mfrmMain.ToolBarRefrigeration = mobjRefrigerationController.CreateControllerToolBar(False, False, mfrmMain.ToolBarRefrigeration)
            mobjRefrigerationController.RefreshControllerToolBox()
        End If
    End Sub

    ''' <summary>
    ''' Same lazy-create, rebuild and refresh pattern, for the thermal-equipment controller and
    ''' ToolBarThermalEquipment.
    ''' </summary>
    Private Sub InitializeThermalEquipmentToolBar()
        If mfrmMain IsNot Nothing Then
            If IsNothing(mobjThermalEquipmentController) Then InitializeThermalEquipmentController()
            mfrmMain.ToolBarThermalEquipment = mobjThermalEquipmentController.CreateControllerToolBar(False, False, mfrmMain.ToolBarThermalEquipment)
            mobjThermalEquipmentController.RefreshControllerToolBox()
        End If
    End Sub

    Private Sub InitializeCompressedAirToolBar()
        If mfrmMain IsNot Nothing Then
            If IsNothing(mobjCompressionController) Then InitializeCompressedAirController()
            mfrmMain.ToolBarCompressedAir = mobjCompressionController.CreateControllerToolBar(False, False, mfrmMain.ToolBarCompressedAir)
            mobjCompressionController.RefreshControllerToolBox()
        End If
    End Sub

#End Region


#Region ".    ................ Progress bar loading ... Status .... .."

    ''' <summary>
    ''' Replaces any existing progress bar with the one given. Only the first ProgressBarItem found
    ''' is removed, so as long as bars are added through this method the status bar holds one at a
    ''' time.
    ''' </summary>
    Public Overrides Sub AddLoadingProgressBar(ByVal ProgressBar As ProgressBarItem, ByVal StatusValue As String)
        If mfrmMain IsNot Nothing Then
            Me.mfrmMain.StatusBarItem1.Text = StatusValue

            For Each bar As ToolbarItemBase In mfrmMain.StatusBar1.Items
                If TypeOf bar Is ProgressBarItem Then
                    mfrmMain.StatusBar1.Items.Remove(bar)
                    ' Leaving the loop right after Remove avoids continuing to enumerate a
                    ' collection that has just changed.
                    Exit For
                End If
            Next

            mfrmMain.StatusBar1.Items.Add(ProgressBar)
            mfrmMain.StatusBar1.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Removes only the given bar and only if it is still present. The status text is reset to the
    ''' default either way.
    ''' </summary>
    Public Overrides Sub RemoveLoadingProgressBar(ByVal ProgressBar As ProgressBarItem)
        If mfrmMain IsNot Nothing Then
            If mfrmMain.StatusBar1.Items.Contains(ProgressBar) Then mfrmMain.StatusBar1.Items.Remove(ProgressBar)
            mfrmMain.StatusBarItem1.Text = ResourcesUtil.GetString(STR_STATUS)
            mfrmMain.StatusBar1.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' The range is 0 to 100, so the amounts given to UpdateLoadingProgressBar act as percentage
    ''' points. The tag is not used by the lookups here; they find the bar by its type.
    ''' </summary>
    Private Sub InitializedLoadingProgressBar(ByVal StatusValue As String)
        Dim ProgressBar As New ProgressBarItem
        ProgressBar.Tag = "ToolStripProgressBar"

        ProgressBar.Minimum = 0
        ProgressBar.Maximum = 100
        ProgressBar.Value = 0

        AddLoadingProgressBar(ProgressBar, StatusValue)

        ' Sets the wait cursor, which the parameterless RemoveLoadingProgressBar sets back to the
        ' default.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        If mfrmMain IsNot Nothing Then mfrmMain.StatusBar1.Refresh()
    End Sub

    ''' <summary>
    ''' Removes whichever ProgressBarItem comes first rather than a given instance, then restores
    ''' the status text and the default cursor.
    ''' </summary>
    Private Overloads Sub RemoveLoadingProgressBar()
        If mfrmMain IsNot Nothing Then
            For Each bar As ToolbarItemBase In mfrmMain.StatusBar1.Items
                If TypeOf bar Is ProgressBarItem Then
                    mfrmMain.StatusBar1.Items.Remove(bar)
                    Exit For
                End If
            Next
            mfrmMain.StatusBarItem1.Text = ResourcesUtil.GetString(STR_STATUS)

            System.Windows.Forms.Cursor.Current = Cursors.Default
            mfrmMain.StatusBar1.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Acts on the first ProgressBarItem in the status bar and does nothing if none is present.
    ''' </summary>
    Private Sub UpdateLoadingProgressBar(ByVal IncreaseValue As Decimal)
        If mfrmMain IsNot Nothing Then
            Dim CurrentProgressBar As ProgressBarItem = Nothing
            For Each bar As ToolbarItemBase In mfrmMain.StatusBar1.Items
                If TypeOf bar Is ProgressBarItem Then
                    CurrentProgressBar = CType(bar, ProgressBarItem)
                    Exit For
                End If
            Next

            If CurrentProgressBar IsNot Nothing Then
                ' Clamps at the maximum. For example, with Value 95 and an increase of 10, 105
                ' exceeds 100, so Value becomes 100.
                If IncreaseValue + CurrentProgressBar.Value > CurrentProgressBar.Maximum Then
                    CurrentProgressBar.Value = CurrentProgressBar.Maximum
                Else
                    ' Convert.ToInt32 rounds to the nearest integer, with halves going to the even
                    ' value. From 40, an increase of 2.5 gives 42 and 3.5 gives 44.
                    CurrentProgressBar.Value += Convert.ToInt32(IncreaseValue)
                End If

                mfrmMain.StatusBar1.Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Restores the default status text, as both removal methods do.
    ''' </summary>
    Private Sub RefreshStatusBar()
        If mfrmMain IsNot Nothing Then
            Me.mfrmMain.StatusBarItem1.Text = ResourcesUtil.GetString(STR_STATUS)
            Me.mfrmMain.StatusBar1.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Sets arbitrary status text and repaints at once, so the text shows even during long work on
    ''' the UI thread.
    ''' </summary>
    Private Sub ChangeStatusBarText(ByVal Text As String)
        If mfrmMain IsNot Nothing Then
            Me.mfrmMain.StatusBarItem1.Text = Text
            Me.mfrmMain.StatusBar1.Refresh()
        End If
    End Sub

#End Region

End Class
