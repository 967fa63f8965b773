' Handles the main window's menu, toolbar and tree context-menu commands for a project file.
' Opening, Save and Save As each finish by clearing mboolIsHxToolAltered and storing
' GetApplicationHashCode as the new baseline, and Open and Save As also update
' mstrDefaultFilePath. The recent-file list lives in four My.Settings slots and is kept by
' AddRecentlyUsedFile. Equipment commands read the clicked item's Tag, pick the boiler,
' refrigeration or compressed-air controller by matching module text, and create that controller
' on first use. Toolbar visibility handlers copy each bar's Visible state into
' mobjVisibilityManager, except while mboolIsRefreshingVisibility is set.
#Region "Imports"
Imports System
Imports System.Collections.Generic
Imports System.IO
Imports System.Windows.Forms

Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Util.UtilModule

Imports GalviNor.Integration.Framework
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.Serialization
Imports GalviNor.Integration.Framework.GeneralInfo
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Integration.Framework.Boiler_Room
Imports GalviNor.Integration.Framework.Refrigeration
Imports GalviNor.Integration.Framework.Compression
Imports GalviNor.Integration.Framework.HeatExchange.CascadeLink
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery
Imports GalviNor.Integration.Framework.HeatExchange.PinchII
Imports GalviNor.Integration.Forms.GUIs

Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports SandDock
Imports TD.SandBar
Imports Guifreaks.NavigationBar
#End Region

Partial Public Class MainController
    Inherits BaseFramework.BaseMainController

#Region "Fields"


#Region "Modules Controllers"
#End Region


#Region "Project variables"
#End Region

#End Region

#Region "Properties"

#End Region

#Region "Constants"


    ''' <summary>
    ''' Resource identifier for the file-type filter text; both the open and the save dialogs use
    ''' it.
    ''' </summary>
    Private Const STR_DIALOGBOX_HEAT_RECOVERY_FILE_ANALYSIS As Integer = 548
    ''' <summary>
    ''' Resource identifier for the default project name. SaveAsMenu_Click compares the current
    ''' project name against this text to decide whether the project name is worth proposing as a
    ''' file name.
    ''' </summary>
    Private Const STR_DEFAULT_PROJECT_NAME As Integer = 1401

#End Region

#Region "Opening File Events"
    ''' <summary>
    ''' Opens a recently used file. Its path is the Tag of the clicked item, which may be a SandBar
    ''' MenuButtonItem or any WinForms control.
    ''' </summary>
    Public Overrides Sub OpenPreviousFile_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A Cancel answer to the save question stops here, before anything in the workspace is
        ' touched.
        If NeedSaving() = DialogResult.Cancel Then Return

        CleanWorkspace()
        ' If the sender is neither type, FilePath stays "", File.Exists returns False, and the
        ' missing-file warning is shown.
        Dim FilePath As String = ""
        If TypeOf sender Is MenuButtonItem Then
            FilePath = CType(sender, MenuButtonItem).Tag.ToString
        ElseIf TypeOf sender Is Control Then
            FilePath = CType(sender, Control).Tag.ToString()
        End If
        ' The warning's text and caption come from resource strings, and the method returns
        ' without loading anything.
        If Not File.Exists(FilePath) Then
            MessageBox.Show(ResourcesUtil.GetString(598),
                            ResourcesUtil.GetString(599),
                             MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        ' The path is remembered and written to settings, so the next Open dialog proposes this
        ' file.
        mstrDefaultFilePath = FilePath
        My.Settings.DefaultFilename = mstrDefaultFilePath
        Me.Deserialize()
        ' Reset after loading so the loaded state counts as unchanged. The stored hash is the
        ' reference for later change checks.
        mboolIsHxToolAltered = False
        mintApplicationHashCode = Me.GetApplicationHashCode()
    End Sub

    '''' <summary>
    '''' Procedures handling the events "OnClick"
    '''' of the Open menu.
    '''' </summary>
    '''' <param name="sender"></param>
    '''' <param name="e"></param>
    '''' <remarks></remarks>
    Private Sub OpenMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The save question is asked before the dialog opens. Cancel leaves the current project
        ' loaded.
        If NeedSaving() = DialogResult.Cancel Then Return

        Dim objOpenFileDialog As New OpenFileDialog
        objOpenFileDialog.CheckPathExists = True
        objOpenFileDialog.CheckFileExists = True
        ' The dialog title is the Open menu text with accelerator ampersands removed, e.g. "&Open"
        ' becomes "Open".
        objOpenFileDialog.Title = ResourcesUtil.GetString(STR_MENU_OPEN).Replace("&", "")
        objOpenFileDialog.DefaultExt = "*.hra"
        objOpenFileDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        objOpenFileDialog.Filter = ResourcesUtil.GetString(STR_DIALOGBOX_HEAT_RECOVERY_FILE_ANALYSIS)
        objOpenFileDialog.FilterIndex = 0
        ' Preselects the last opened or saved file.
        objOpenFileDialog.FileName = mstrDefaultFilePath

        'Prompts the user to select a path name of a XML file. 
        If DialogResult.OK.Equals(objOpenFileDialog.ShowDialog(mfrmMain)) Then
            ' The workspace is cleared only after the user confirms a file, so cancelling the
            ' dialog keeps the current project intact.
            CleanWorkspace()
            mstrDefaultFilePath = objOpenFileDialog.FileName
            My.Settings.DefaultFilename = mstrDefaultFilePath
            ' Puts the opened file into the four-slot recent-file list kept in My.Settings.
            AddRecentlyUsedFile(mstrDefaultFilePath)

            ' clears all the data and serialization and refresh all trees
            Deserialize()
            ' Runs after Deserialize so the toolbar reflects the loaded equipment. Each call
            ' rebuilds the equipment toolbar and raises the disabled-equipment update.
            RefreshDisabledEquipment(BaseEquipmentType.HeatRejection)
            RefreshDisabledEquipment(BaseEquipmentType.WaterSource)
            RefreshDisabledEquipment(BaseEquipmentType.AirCompressor)
            RefreshDisabledEquipment(BaseEquipmentType.HeatRecoveryExchanger)
            ' The title is updated after loading so it names the newly opened project.
            UpdateApplicationMainTitle()
            ' Same baseline reset as after any load: the freshly loaded project counts as
            ' unchanged.
            mboolIsHxToolAltered = False
            mintApplicationHashCode = Me.GetApplicationHashCode()
        End If
        ' The dialog is disposed whether the user confirmed or cancelled.
        objOpenFileDialog.Dispose()
        objOpenFileDialog = Nothing
    End Sub

    '''' <summary>
    '''' Procedures handling the events "OnClick"
    '''' of the Save menu.
    '''' </summary>
    '''' <param name="sender"></param>
    '''' <param name="e"></param>
    '''' <remarks></remarks>
    Private Sub SaveMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' With no file chosen yet, Save behaves as Save As. The baseline reset then happens there,
        ' and only if the user confirms a path.
        If String.IsNullOrEmpty(mstrDefaultFilePath) Then
            SaveAsMenu_Click(Nothing, Nothing)
            Return
        End If

        ' Writes the project to the existing path without a dialog, then marks the state as saved.
        Serialize()
        mboolIsHxToolAltered = False
        mintApplicationHashCode = Me.GetApplicationHashCode()
    End Sub

    ''' <summary>
    ''' Proposes a file name, asks for a destination and serializes there. Cancelling the dialog
    ''' changes neither the path nor the altered flag.
    ''' </summary>
    Private Sub SaveAsMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim objSaveFileDialog As New SaveFileDialog
        objSaveFileDialog.CheckPathExists = True
        ' CheckFileExists is False so that a new, not yet existing file name can be entered.
        objSaveFileDialog.CheckFileExists = False
        objSaveFileDialog.Title = ResourcesUtil.GetString(STR_MENU_SAVE).Replace("&", "")
        objSaveFileDialog.DefaultExt = "*.hra"
        objSaveFileDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        objSaveFileDialog.Filter = ResourcesUtil.GetString(STR_DIALOGBOX_HEAT_RECOVERY_FILE_ANALYSIS)
        objSaveFileDialog.FilterIndex = 0

        ' Name choice when no file is open: a project named "Plant A" proposes "Plant A.hra". If
        ' there is no general information, or the name still equals the default project name text,
        ' the product name followed by " Sauvegarde.hra" is proposed. Otherwise the current path
        ' is proposed.
        If mstrDefaultFilePath = "" Then
            If Not mobjGeneralInformations Is Nothing AndAlso Not mobjGeneralInformations.ProjectName.Equals(ResourcesUtil.GetString(STR_DEFAULT_PROJECT_NAME)) Then
                objSaveFileDialog.FileName = String.Concat(mobjGeneralInformations.ProjectName, ".hra")
            Else
                objSaveFileDialog.FileName = String.Concat(My.Application.Info.ProductName, " Sauvegarde.hra")
            End If
        Else
            objSaveFileDialog.FileName = mstrDefaultFilePath
        End If

        'Prompts the user to select a path name of a XML file. 
        If DialogResult.OK.Equals(objSaveFileDialog.ShowDialog(mfrmMain)) Then
            ' The chosen path becomes the current path before Serialize runs, so later Save clicks
            ' skip the dialog and write to it.
            mstrDefaultFilePath = objSaveFileDialog.FileName
            Serialize()
            mboolIsHxToolAltered = False
            mintApplicationHashCode = Me.GetApplicationHashCode()
        End If
    End Sub

    '''' <summary>
    '''' Shows the Save File Dialog Box 
    '''' </summary>
    '''' <remarks></remarks>
    Public Overrides Sub SaveDialog()
        ' Opens the Save As dialog, with no sender or event arguments.
        SaveAsMenu_Click(Nothing, Nothing)
    End Sub

    Private Sub ImportExchangers_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The PinchII controller is created on first use, before AddressOf reads it, so the
        ' delegate is bound to a live instance.
        If mobjPinchIIController Is Nothing Then Me.InitializePinchIIController()
        ShowWpfScreen(AddressOf mobjPinchIIController.ShowImportationDialog)
    End Sub

    Private Sub ImportStreams_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Same importation dialog as ImportExchangers_Click: importing streams and importing
        ' exchangers both lead to it.
        If mobjPinchIIController Is Nothing Then Me.InitializePinchIIController()
        ShowWpfScreen(AddressOf mobjPinchIIController.ShowImportationDialog)
    End Sub

    Public Overrides Sub ImportModules_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Builds one selection per module whose controller exists. All base (False) entries come
        ' first, then all proposed (True) entries.
        Dim lstModules As New List(Of Parser.structModuleSelection)
        ' Example: if only the boiler and refrigeration controllers exist, the list is
        ' Boiler/False, Refrigeration/False, Boiler/True, Refrigeration/True.
        For Each blnIsProposed As Boolean In {False, True}
            If mobjBoilerController IsNot Nothing Then lstModules.Add(New Parser.structModuleSelection(Parser.enumHeatRecoveryModule.Boiler, blnIsProposed))
            If mobjCompressionController IsNot Nothing Then lstModules.Add(New Parser.structModuleSelection(Parser.enumHeatRecoveryModule.CompressedAir, blnIsProposed))
            If mobjRefrigerationController IsNot Nothing Then lstModules.Add(New Parser.structModuleSelection(Parser.enumHeatRecoveryModule.Refrigeration, blnIsProposed))
            If mobjHeatRecoveryController IsNot Nothing Then lstModules.Add(New Parser.structModuleSelection(Parser.enumHeatRecoveryModule.HeatRecovery, blnIsProposed))
        Next
        ModuleGlobalController.ImportModules(lstModules)
    End Sub

    ''' <summary>
    ''' Returns a list of Heat Exchangers from modules
    ''' </summary>
    Public Overrides Function ExtractHeatExchangers(ByVal EnabledModules As List(Of structModuleSelection)) As ExchangerList

        ' Exchangers are appended in the order of EnabledModules. Each selection's IsProposed flag
        ' is passed to its module controller's GenerateHeatExchangers.
        Dim objList As New ExchangerList()

        ' An empty selection list, or selections whose controller does not exist, give an empty
        ' ExchangerList.
        For Each objItem In EnabledModules
            Select Case objItem.HeatRecoveryModule
                Case enumHeatRecoveryModule.Boiler
                    If Not mobjBoilerController Is Nothing Then objList.AddRange(mobjBoilerController.GenerateHeatExchangers(objItem.IsProposed))
                Case enumHeatRecoveryModule.CompressedAir
                    If Not mobjCompressionController Is Nothing Then objList.AddRange(mobjCompressionController.GenerateHeatExchangers(objItem.IsProposed))
                Case enumHeatRecoveryModule.Refrigeration
                    If Not mobjRefrigerationController Is Nothing Then objList.AddRange(mobjRefrigerationController.GenerateHeatExchangers(objItem.IsProposed))
                Case enumHeatRecoveryModule.HeatRecovery
                    If Not mobjHeatRecoveryController Is Nothing Then objList.AddRange(mobjHeatRecoveryController.GenerateHeatExchangers(objItem.IsProposed))
                ' Selections of None add nothing.
                Case enumHeatRecoveryModule.None
            End Select
        Next
        Return objList
    End Function

#End Region

#Region "Newly Created File Events"

    Public Overrides Function SetFileAssociation() As Boolean
        ' The expected executable path is the application directory, a backslash, then the
        ' assembly name with ".exe" appended.
        Dim strExecutableName As String = My.Application.Info.DirectoryPath + "\" + My.Application.Info.AssemblyName + ".exe"

        ' If no file exists at that path, the method returns False without touching the registry.
        If (File.Exists(strExecutableName) = True) Then
            Return SetFileAssociation(strExecutableName)
        End If

        Return False
    End Function

    ''' <summary>
    ''' Associate an executable to a file
    ''' </summary>
    ''' <param name="Path"></param>
    ''' <remarks></remarks>
    Private Overloads Function SetFileAssociation(ByVal Path As String) As Boolean

        ' Write access to the classes root is checked first. Without it the method returns False
        ' before creating any key.
        Dim objRegistryAccessPoller As New RegistryAccessPoller

        objRegistryAccessPoller.Poll(Microsoft.Win32.Registry.ClassesRoot.ToString())

        If (objRegistryAccessPoller.CanWrite = False) Then
            Return False
        End If

        Try

            Dim objRegistry As Microsoft.Win32.RegistryKey
            Dim objSubRegistry As Microsoft.Win32.RegistryKey

            Dim objLinkDimFilesKey As Microsoft.Win32.RegistryKey

            Dim objShellKey As Microsoft.Win32.RegistryKey
            Dim objOpenKey As Microsoft.Win32.RegistryKey
            Dim objCommandKey As Microsoft.Win32.RegistryKey

            Dim objCompassCEDefaultIconKey As Microsoft.Win32.RegistryKey

            objRegistry = Microsoft.Win32.Registry.ClassesRoot
            objSubRegistry = objRegistry.OpenSubKey(".hra", True)

            ' CreateSubKey opens the key if it exists or creates it. The extension's default value
            ' names the class key "heatrecovery.file", which is filled in next.
            objSubRegistry = objRegistry.CreateSubKey(".hra")
            objSubRegistry.SetValue("", "heatrecovery.file")

            ' The class key's default value is the description Windows shows for this file type.
            objLinkDimFilesKey = objRegistry.CreateSubKey("heatrecovery.file")
            objLinkDimFilesKey.SetValue("", "Heat recovery information file")

            ' The shell\Open\command chain defines what runs when a file of this type is opened.
            objShellKey = objLinkDimFilesKey.CreateSubKey("shell")
            objOpenKey = objShellKey.CreateSubKey("Open")
            objOpenKey.SetValue("", "&Open document")
            objCommandKey = objOpenKey.CreateSubKey("command")
            ' Windows replaces %1 with the opened file's path. The quotes keep a path containing
            ' spaces as one argument.
            objCommandKey.SetValue("", Path + " ""%1""")
            objCompassCEDefaultIconKey = objLinkDimFilesKey.CreateSubKey("DefaultIcon")
            ' "path,0" makes the first icon resource of the executable the file type's icon.
            objCompassCEDefaultIconKey.SetValue("", Path + ",0")

            ' Reached only if every key and value was written.
            Return True

        Catch

        End Try

        ' Any exception while writing keys is swallowed by the empty Catch and ends up here as
        ' False.
        Return False

    End Function

    ''' <summary>
    ''' Does nothing when no form can print a report.
    ''' </summary>
    Private Sub PrintMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The printable form prints its own report (PrintReport).
        Dim objForm As BaseFramework.View.IReportBuilderForm = CurrentReportForm()
        If objForm IsNot Nothing Then objForm.PrintReport()
    End Sub

    ''' <summary>
    ''' Like printing, this does nothing when CurrentReportForm returns Nothing.
    ''' </summary>
    Private Sub PrintPreviewMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The preview of that report is its PDF (ShowPdfReport).
        Dim objForm As BaseFramework.View.IReportBuilderForm = CurrentReportForm()
        If objForm IsNot Nothing Then objForm.ShowPdfReport()
    End Sub

    ''' <summary>
    ''' The form that has the focus or, when none has told it (a hosted form raises no Enter under
    ''' Mono), the form of the active tab; Nothing when that form has no report.
    ''' </summary>
    Private Function CurrentReportForm() As BaseFramework.View.IReportBuilderForm
        ' The form that last took focus wins. The active tab's first control is used only when no
        ' focused form is recorded.
        Dim objForm As Control = mCurrentFocusForm
        Dim objTab As TD.SandDock.DockControl = mfrmMain.SandDockManager1.ActiveTabbedDocument
        ' A tab with no child controls leaves objForm Nothing, so both menus do nothing.
        If objForm Is Nothing AndAlso objTab IsNot Nothing AndAlso objTab.Controls.Count > 0 Then objForm = objTab.Controls(0)
        ' TryCast yields Nothing for a form that is not an IReportBuilderForm, rather than
        ' throwing.
        Return TryCast(objForm, BaseFramework.View.IReportBuilderForm)
    End Function

#End Region

#Region "Close File Events"

    Private Sub ExitMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Closing the main form asks to save the project (Cancel keeps the application open) and
        ' removes the workspace, so the question is asked once.
        ' Close the mdi form
        mfrmMain.Close()
    End Sub
#End Region

    ''' <summary>
    ''' Keeps four recent-file slots, File1 to File4. Value goes into the first empty slot unless it
    ''' already sits in an earlier slot; otherwise the slots shift up, File1 is dropped, and Value
    ''' goes into File4.
    ''' </summary>
    Private Sub AddRecentlyUsedFile(ByVal Value As String)
        Dim strFirstFile As String = My.Settings.File1
        Dim strSecondFile As String = My.Settings.File2
        Dim strThirdFile As String = My.Settings.File3
        Dim strFourthFile As String = My.Settings.File4

        ' Example: File1 = A, File2 = B, others empty, Value = C gives File3 = C.
        If IsNullOrEmptyString(strFirstFile) Then
            My.Settings.File1 = Value
        ElseIf IsNullOrEmptyString(strSecondFile) And strFirstFile <> Value Then
            My.Settings.File1 = strFirstFile
            My.Settings.File2 = Value
        ElseIf IsNullOrEmptyString(strThirdFile) And strFirstFile <> Value And strSecondFile <> Value Then
            My.Settings.File1 = strFirstFile
            My.Settings.File2 = strSecondFile
            My.Settings.File3 = Value
        ElseIf IsNullOrEmptyString(strFourthFile) And strThirdFile <> Value And strSecondFile <> Value And strFirstFile <> Value Then
            My.Settings.File1 = strFirstFile
            My.Settings.File2 = strSecondFile
            My.Settings.File3 = strThirdFile
            My.Settings.File4 = Value
        Else
            My.Settings.File1 = strSecondFile
            My.Settings.File2 = strThirdFile
            My.Settings.File3 = strFourthFile
            My.Settings.File4 = Value
        End If
        ' Persists the slots so the list survives a restart.
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Gère le changement de visibilité (à partir du menu Vue) d'un mdiformtoolbar
    '''passé en paramètre.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub MenuViewItemClick(ByVal sender As Object, ByVal e As EventArgs)

        Dim strItem As String

        ' Clicks are ignored while the menu is being built or when no visibility manager exists,
        ' so setting up checkmarks causes no visibility changes.
        If Not mboolIsInitializingMenu AndAlso Not mobjVisibilityManager Is Nothing Then
            If TypeOf sender Is MenuButtonItem Then
                Dim mnuItem As MenuButtonItem = CType(sender, MenuButtonItem)
                ' The checkmark is toggled first, so every Checked value read below is the new
                ' state.
                mnuItem.Checked = Not mnuItem.Checked
                If Not mnuItem.Tag Is Nothing Then

                    strItem = mnuItem.Tag.ToString

                    Select Case strItem

                        ' The plant tree is always set visible, whatever the checkmark says.
                        Case "objCase"
                            mobjVisibilityManager.PlantTreeVisible = True

                        Case "objErrorList"
                            mobjVisibilityManager.ErrorListVisible = mnuItem.Checked

                        Case "objStandard"
                            mobjVisibilityManager.StandardBarVisible = mnuItem.Checked

                        Case "objBoiler"
                            mobjVisibilityManager.BoilerBarVisible = mnuItem.Checked

                        Case "objCompressedAir"
                            mobjVisibilityManager.CompressedAirBarVisible = mnuItem.Checked

                        Case "objRefrigeration"
                            mobjVisibilityManager.RefrigerationBarVisible = mnuItem.Checked

                        Case "objThermalEquipment"
                            mobjVisibilityManager.ThermalEquipmentBarVisible = mnuItem.Checked

                        ' Unknown tags change no setting, but the two refreshes below still run.
                        Case Else

                    End Select
                End If

            End If

            ' Reapplies docking and toolbar visibility from the manager after every click that
            ' passes the guard.
            RefreshDockingVisibility()
            RefreshToolBarVisibility()
        End If

    End Sub

    Private Sub StandardToolbar_VisibilityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Skipped while a visibility refresh is running, so changes made by the refresh itself are
        ' not written back into the manager.
        If (Not mboolIsRefreshingVisibility) Then
            If Not mfrmMain Is Nothing AndAlso Not mobjVisibilityManager Is Nothing Then
                ' The manager is written only when its value differs from the toolbar's actual
                ' state.
                If Not mobjVisibilityManager.StandardBarVisible = mfrmMain.ToolBarStandard.Visible Then
                    mobjVisibilityManager.StandardBarVisible = mfrmMain.ToolBarStandard.Visible
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same synchronisation as the standard toolbar, for the boiler toolbar.
    ''' </summary>
    Private Sub BoilerToolbar_VisibilityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If (Not mboolIsRefreshingVisibility) Then
            If Not mfrmMain Is Nothing AndAlso Not mobjVisibilityManager Is Nothing Then
                If Not mobjVisibilityManager.BoilerBarVisible = mfrmMain.ToolBarBoiler.Visible Then
                    mobjVisibilityManager.BoilerBarVisible = mfrmMain.ToolBarBoiler.Visible
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same synchronisation, with the two guards checked in the other order. The outcome is the
    ''' same because both must hold.
    ''' </summary>
    Private Sub RefrigerationToolbar_VisibilityChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If Not mfrmMain Is Nothing AndAlso Not mobjVisibilityManager Is Nothing Then
            If Not mboolIsRefreshingVisibility Then
                If Not mobjVisibilityManager.RefrigerationBarVisible = mfrmMain.ToolBarRefrigeration.Visible Then
                    mobjVisibilityManager.RefrigerationBarVisible = mfrmMain.ToolBarRefrigeration.Visible
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Copies the thermal equipment toolbar's Visible state into the manager, like the other
    ''' toolbar handlers.
    ''' </summary>
    Private Sub ThermalEquipmentToolBar_VisibilityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If (Not mboolIsRefreshingVisibility) Then
            If Not mfrmMain Is Nothing AndAlso Not mobjVisibilityManager Is Nothing Then
                If Not mobjVisibilityManager.ThermalEquipmentBarVisible = mfrmMain.ToolBarThermalEquipment.Visible Then
                    mobjVisibilityManager.ThermalEquipmentBarVisible = mfrmMain.ToolBarThermalEquipment.Visible
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same synchronisation for the compressed-air toolbar.
    ''' </summary>
    Private Sub CompressedAirToolbar_VisibilityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If (Not mboolIsRefreshingVisibility) Then
            If Not mfrmMain Is Nothing AndAlso Not mobjVisibilityManager Is Nothing Then
                If Not mobjVisibilityManager.CompressedAirBarVisible = mfrmMain.ToolBarCompressedAir.Visible Then
                    mobjVisibilityManager.CompressedAirBarVisible = mfrmMain.ToolBarCompressedAir.Visible
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does the same work as ThermalEquipmentToolBar_VisibilityChanged, on the same toolbar and the
    ''' same manager property.
    ''' </summary>
    Private Sub ThermalEquipment_VisibilityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If (Not mboolIsRefreshingVisibility) Then
            If Not mfrmMain Is Nothing AndAlso Not mobjVisibilityManager Is Nothing Then
                If Not mobjVisibilityManager.ThermalEquipmentBarVisible = mfrmMain.ToolBarThermalEquipment.Visible Then
                    mobjVisibilityManager.ThermalEquipmentBarVisible = mfrmMain.ToolBarThermalEquipment.Visible
                End If
            End If
        End If
    End Sub

#Region "Tree View Nodes Events"

    ''' <summary>
    ''' The Tag holds a module's equipment-type text plus, for refrigeration and compression, a kind
    ''' name. The module is found with Contains, testing boiler first, then refrigeration, then
    ''' compression.
    ''' </summary>
    Public Sub NewEquipment_OnClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf sender Is ToolStripMenuItem Then
            Dim objItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            If objItem.Tag Is Nothing = False Then
                Dim EquipType As String = objItem.Tag.ToString
                If EquipType.ToString.Contains(EquipmentTypeToString(BaseEquipmentType.BoilerEquipment)) Then
                    ' The boiler controller is created on first use. The kind of boiler comes from
                    ' the parent menu's Tag, not from this item's Tag.
                    If mobjBoilerController Is Nothing Then InitializeBoilerController()
                    ' Parent Tags containing "WaterHeater" or "OilHeater" pick those types; any
                    ' other parent creates a generic boiler.
                    If objItem.GetCurrentParent.Tag.ToString.Contains("WaterHeater") Then
                        CreateNewEquipment(BaseEquipmentType.WaterHeater)
                    ElseIf objItem.GetCurrentParent.Tag.ToString.Contains("OilHeater") Then
                        CreateNewEquipment(BaseEquipmentType.OilHeater)
                    Else
                        CreateNewEquipment(BaseEquipmentType.BoilerEquipment)
                    End If
                ElseIf EquipType.ToString.Contains(EquipmentTypeToString(BaseEquipmentType.RefrigerationEquipment)) Then
                    If mobjRefrigerationController Is Nothing Then InitializeRefrigerationController()
                    ' The module text is removed from the Tag, and the remaining text is parsed
                    ' into the equipment type, e.g. "<module text><kind>" leaves "<kind>".
                    EquipType = EquipType.Replace(EquipmentTypeToString(BaseEquipmentType.RefrigerationEquipment), "")
                    mobjRefrigerationController.NewEquipment(ParseEquipementType(EquipType), True)
                ElseIf EquipType.ToString.Contains(EquipmentTypeToString(BaseEquipmentType.CompressionEquipment)) Then
                    If mobjCompressionController Is Nothing Then InitializeCompressedAirController()
                    EquipType = EquipType.Replace(EquipmentTypeToString(BaseEquipmentType.CompressionEquipment), "")
                    mobjCompressionController.NewEquipment(ParseEquipementType(EquipType), True)
                End If
            End If
            ' After creation, a click on the tree node named by the Tag is simulated, as for an
            ' equipment node.
            MyBase.RaiseNodeMouseClick(objItem.Tag.ToString, "equipmentNode", False)
        End If

    End Sub

    ''' <summary>
    ''' Opens the equipment by simulating a click on its tree node. The Tag carries the node's
    ''' identifier.
    ''' </summary>
    Public Sub OpenEquipment_OnClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf sender Is ToolStripMenuItem Then
            Dim objItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            MyBase.RaiseNodeMouseClick(objItem.Tag.ToString, "equipmentNode", False)
        End If
    End Sub

    ''' <summary>
    ''' Asks each controller from GetAllControllers in turn. The first proposed-capable controller
    ''' that contains the ID deletes it, and the search stops.
    ''' </summary>
    Public Sub DeleteEquipment_OnClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf sender Is ToolStripMenuItem Then
            Dim objItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            If objItem.Tag Is Nothing = False Then
                Dim EquipId As String = objItem.Tag.ToString
                For Each objController As IController In Me.GetAllControllers()
                    ' Controllers that are not ABaseProposedController are skipped. If no
                    ' controller contains the ID, nothing is deleted.
                    If TypeOf objController Is ABaseProposedController AndAlso CType(objController, ABaseProposedController).ContainEquipment(EquipId) Then
                        CType(objController, ABaseProposedController).Delete(EquipId)
                        Return
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' The module is found by Contains in the order boiler, refrigeration, compression, and only
    ''' the first match acts.
    ''' </summary>
    Public Sub DeleteCollection_OnClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf sender Is ToolStripMenuItem Then
            Dim objItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            If objItem.Tag Is Nothing = False Then
                Dim EquipmentType As String = objItem.Tag.ToString
                If EquipmentType.ToString.Contains(EquipmentTypeToString(BaseEquipmentType.BoilerEquipment)) Then
                    If mobjBoilerController Is Nothing Then InitializeBoilerController()
                    ' What is left after removing the module text names the collection's equipment
                    ' type.
                    EquipmentType = EquipmentType.Replace(EquipmentTypeToString(BaseEquipmentType.BoilerEquipment), "")
                    ' The steam boilers' collection has the module's own text: its menu's Tag tells
                    ' it, as for a new boiler.
                    If EquipmentType = "" AndAlso "Steam".Equals(objItem.GetCurrentParent.Tag) Then
                        mobjBoilerController.DeleteCollection(BaseEquipmentType.BOILER)
                        Return
                    End If
                    ' Any other boiler collection is parsed from the leftover Tag text.
                    mobjBoilerController.DeleteCollection(ParseEquipementType(EquipmentType))
                    Return
                End If
                If EquipmentType.ToString.Contains(EquipmentTypeToString(BaseEquipmentType.RefrigerationEquipment)) Then
                    If mobjRefrigerationController Is Nothing Then InitializeRefrigerationController()
                    EquipmentType = EquipmentType.Replace(EquipmentTypeToString(BaseEquipmentType.RefrigerationEquipment), "")
                    ' Same pattern for refrigeration: module text removed, rest parsed into the
                    ' collection's type.
                    mobjRefrigerationController.DeleteCollection(ParseEquipementType(EquipmentType))
                    Return
                End If
                If EquipmentType.ToString.Contains(EquipmentTypeToString(BaseEquipmentType.CompressionEquipment)) Then
                    If mobjCompressionController Is Nothing Then InitializeCompressedAirController()
                    EquipmentType = EquipmentType.Replace(EquipmentTypeToString(BaseEquipmentType.CompressionEquipment), "")
                    mobjCompressionController.DeleteCollection(ParseEquipementType(EquipmentType))
                    Return
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes every item of the module named in the Tag. The controller is created first if
    ''' needed, so DeleteAll always has a target.
    ''' </summary>
    Public Sub DeleteRoom_OnClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf sender Is ToolStripMenuItem Then
            Dim objItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            If objItem.Tag Is Nothing = False Then
                Dim EquipmentType As String = objItem.Tag.ToString
                ' Module checks run in the same order as in DeleteCollection_OnClick, and only the
                ' first match acts.
                If EquipmentType.ToString.Contains(EquipmentTypeToString(BaseEquipmentType.BoilerEquipment)) Then
                    If mobjBoilerController Is Nothing Then InitializeBoilerController()
                    mobjBoilerController.DeleteAll()
                    Return
                End If
                If EquipmentType.ToString.Contains(EquipmentTypeToString(BaseEquipmentType.RefrigerationEquipment)) Then
                    If mobjRefrigerationController Is Nothing Then InitializeRefrigerationController()
                    mobjRefrigerationController.DeleteAll()
                    Return
                End If
                If EquipmentType.ToString.Contains(EquipmentTypeToString(BaseEquipmentType.CompressionEquipment)) Then
                    If mobjCompressionController Is Nothing Then InitializeCompressedAirController()
                    mobjCompressionController.DeleteAll()
                    Return
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The Tag carries the equipment ID, which is passed as is to the copy routine. Items without a
    ''' Tag do nothing.
    ''' </summary>
    Private Sub OnCopyAsNewEquipmentClick(ByVal sender As Object, ByVal e As EventArgs)
        If TypeOf sender Is ToolStripMenuItem Then
            Dim mnuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            If Not mnuItem.Tag Is Nothing Then
                Dim equipmentID As String = mnuItem.Tag.ToString
                CopyAsNewEquipment(equipmentID)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern: the ID in the Tag selects the base equipment to copy into the proposed side.
    ''' </summary>
    Private Sub OnCopyBaseToProposedEquipmentClick(ByVal sender As Object, ByVal e As EventArgs)
        If TypeOf sender Is ToolStripMenuItem Then
            Dim mnuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            If Not mnuItem.Tag Is Nothing Then
                Dim equipmentID As String = mnuItem.Tag.ToString
                CopyBaseToProposedEquipment(equipmentID)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern in the opposite direction, from proposed to base.
    ''' </summary>
    Private Sub OnCopyProposedToBaseEquipmentClick(ByVal sender As Object, ByVal e As EventArgs)
        If TypeOf sender Is ToolStripMenuItem Then
            Dim mnuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            If Not mnuItem.Tag Is Nothing Then
                Dim equipmentID As String = mnuItem.Tag.ToString
                CopyProposedToBaseEquipment(equipmentID)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Finds the owning controller the same way DeleteEquipment_OnClick does, and only the first
    ''' controller holding the ID renames it.
    ''' </summary>
    Private Sub OnRenameEquipmentClick(ByVal sender As Object, ByVal e As EventArgs)
        If TypeOf sender Is ToolStripMenuItem Then
            Dim mnuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            If Not mnuItem.Tag Is Nothing Then
                Dim equipmentID As String = mnuItem.Tag.ToString
                For Each objController As IController In Me.GetAllControllers()
                    If TypeOf objController Is ABaseProposedController AndAlso CType(objController, ABaseProposedController).ContainEquipment(equipmentID) Then
                        CType(objController, ABaseProposedController).Rename(equipmentID)
                        Return
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refresh the EquipmentmenuRefrigeration ToolBar for disabled equipments.
    ''' </summary>
    Public Overrides Sub RefreshDisabledEquipment(ByVal FromModule As BaseFramework.BaseEquipmentType)
        ' Rebuilds the equipment toolbar, then raises the base class's disabled-equipment update
        ' so listeners refresh after the rebuild.
        InitializeEquipmentToolBar()
        MyBase.RaiseUpdateDisabledEquipments()
    End Sub
#End Region

End Class
