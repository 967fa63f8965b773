Imports System.IO
Imports System.IO.Compression
Imports System.Xml.Serialization
Imports GalviNor.Util
Imports GalviNor.Integration.Framework
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.Boiler_Room
Imports GalviNor.Integration.Framework.Compression
Imports GalviNor.Integration.Framework.GeneralInfo
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery
Imports GalviNor.Integration.Framework.HeatExchange.PinchII
Imports GalviNor.Integration.Framework.Refrigeration
Imports GalviNor.Integration.Framework.ThermalEquipment
Imports GalviNor.Integration.LanguageResources
Imports Ionic.Zip

''' <summary>
''' The project as a whole: saving and reading the .hra file, the workspace beside it, the check
''' for unsaved changes, the copies of the whole project between base and proposed, and the end
''' of the application.
''' </summary>
Partial Public Class MainController
    Inherits BaseMainController
    Implements IDisposable

#Region "Constants"

    ''' <summary>
    ''' The gzip XML of the project inside the workspace; the .hra file is the zip of the
    ''' workspace.
    ''' </summary>
    Private Const WORKSPACE_PROJECT_FILENAME As String = "LocalFile.hra"

#End Region

#Region "Serialization"

    Private Shared Function GetSerializer() As XmlSerializer
        If _Serializer Is Nothing Then
            _Serializer = New XmlSerializer(GetType(MainController))
        End If
        Return _Serializer
    End Function

    ''' <summary>
    ''' Writes the project into the workspace as the gzip XML that Deserialize reads, then zips the
    ''' workspace (with the HX Tool's files beside it) into the project file.
    ''' </summary>
    Public Overrides Sub Serialize()
        Dim boolPutBackReadOnly As Boolean = False

        ' A read-only project file is written only once the user agrees to lift the attribute.
        If VerifyFileIsReadOnly(mstrDefaultFilePath) Then
            If MessageBox.Show(ResourcesUtil.GetString(STR_ERROR_FILE_READONLY), ResourcesUtil.GetString(STR_ERROR_FILE_READONLY_TITLE),
                               MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> DialogResult.Yes Then
                Return
            End If
            File.SetAttributes(mstrDefaultFilePath, File.GetAttributes(mstrDefaultFilePath) And Not FileAttributes.ReadOnly)
            boolPutBackReadOnly = MessageBox.Show(ResourcesUtil.GetString(STR_PUT_BACK_READ_ONLY), ResourcesUtil.GetString(STR_READ_ONLY),
                                                  MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes
        End If

        InitializedLoadingProgressBar(ResourcesUtil.GetString(STR_MENU_SAVING_DOTS))
        Try
            ' The tabs open now are opened again when the file is read.
            marrOpenTabs = New List(Of String)
            If mobjSandDockWrapper IsNot Nothing Then
                For Each objControl As TD.SandDock.DockControl In mobjSandDockWrapper.GetDockControls()
                    If TypeOf objControl Is TD.SandDock.TabbedDocument AndAlso objControl.Text <> ResourcesUtil.GetString(STR_START_PAGE) Then
                        marrOpenTabs.Add(objControl.Text)
                    End If
                Next
            End If

            CreateWorkspaceDirectory()
            Using objFileStream As New FileStream(GetWorkspacePath() & Path.DirectorySeparatorChar & WORKSPACE_PROJECT_FILENAME, FileMode.Create)
                Using objGzipStream As New GZipStream(objFileStream, CompressionMode.Compress)
                    Serialize(objGzipStream)
                End Using
            End Using

            Using objZipFile As New Ionic.Zip.ZipFile()
                objZipFile.AddDirectory(GetWorkspacePath())
                objZipFile.Save(mstrDefaultFilePath)
            End Using

            If boolPutBackReadOnly Then
                File.SetAttributes(mstrDefaultFilePath, File.GetAttributes(mstrDefaultFilePath) Or FileAttributes.ReadOnly)
            End If
            UpdateApplicationMainTitle()
        Catch ex As Exception
            ExceptionAppend(ex)
            MessageBox.Show(ResourcesUtil.GetString(STR_ERROR_WRITING_FILE), ResourcesUtil.GetString(STR_IHRTOOL), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            RemoveLoadingProgressBar()
        End Try
    End Sub

    ''' <summary>
    ''' The heat-recovery and Pinch II models write their streams through their serialization
    ''' lists only while the manual serialization flag is set.
    ''' </summary>
    Private Overloads Sub Serialize(ByVal objStream As Stream)
        Try
            GalviNor.Integration.Framework.HeatExchange.HeatRecovery.HeatRecoveryController.SetManualSerialization(True)
            GetSerializer().Serialize(objStream, Me)
        Finally
            GalviNor.Integration.Framework.HeatExchange.HeatRecovery.HeatRecoveryController.SetManualSerialization(False)
        End Try
    End Sub

    ''' <summary>
    ''' Reads a project and rebuilds every module controller on this main controller from the
    ''' data read, the same way the copy constructors of the modules take it over.
    ''' </summary>
    Private Overloads Sub Deserialize(ByVal objStream As Stream)
        Dim objDeserialization As MainController

        ' The module controllers drop what they show of the project being replaced.
        OnDeserializing()

        Try
            GalviNor.Integration.Framework.HeatExchange.HeatRecovery.HeatRecoveryController.SetManualSerialization(True)
            objDeserialization = CType(GetSerializer().Deserialize(objStream), MainController)
            objDeserialization.HeatRecoveryController.ReconciliateLists()
        Finally
            GalviNor.Integration.Framework.HeatExchange.HeatRecovery.HeatRecoveryController.SetManualSerialization(False)
            objStream.Close()
        End Try

        If mobjGeneralInformations IsNot Nothing Then mobjGeneralInformations.Dispose()
        mobjGeneralInformations = New GeneralInformations(objDeserialization.GeneralInformations, Me)

        If mobjBoilerController IsNot Nothing Then mobjBoilerController.Dispose()
        mobjBoilerController = New BoilerRoomController(objDeserialization.BoilerController, Me)

        If mobjRefrigerationController IsNot Nothing Then mobjRefrigerationController.Dispose()
        mobjRefrigerationController = New RefrigerationController(objDeserialization.RefrigerationController, Me)

        If mobjCompressionController IsNot Nothing Then mobjCompressionController.Dispose()
        mobjCompressionController = New CompressionController(objDeserialization.CompressionController, Me)

        If mobjThermalEquipmentController IsNot Nothing Then mobjThermalEquipmentController.Dispose()
        mobjThermalEquipmentController = New ThermalEquipmentController(objDeserialization.ThermalEquipmentController, Me)

        If mobjHeatRecoveryController IsNot Nothing Then mobjHeatRecoveryController.Dispose()
        mobjHeatRecoveryController = New HeatRecoveryController(objDeserialization.HeatRecoveryController, Me)

        If mobjProcessStreamController IsNot Nothing Then mobjProcessStreamController.RemoveControllerEventHandlers()
        mobjProcessStreamController = New ProcessStreamController(objDeserialization.ProcessStreamController, Me)

        If mobjPinchIIController IsNot Nothing Then mobjPinchIIController.Dispose()
        mobjPinchIIController = New PinchIIController(objDeserialization.PinchIIController, Me)

        If mobjModuleGlobalController IsNot Nothing Then mobjModuleGlobalController.RemoveControllerEventHandlers()
        mobjModuleGlobalController = New GalviNor.Integration.Framework.HeatExchange.PinchI.AnalyseGlobaleController(objDeserialization.ModuleGlobalController, Me)

        marrOpenTabs = objDeserialization.OpenTabs

        OnDeserialized()

        ' The navigation pane and the tool bars hold the controls of the replaced controllers.
        If mfrmMain IsNot Nothing AndAlso mfrmMain.NaviBar1 IsNot Nothing Then
            Dim intValue As Integer = mfrmMain.NaviBar1.VisibleLargeButtons
            InitializeNavigationPane(True)
            mfrmMain.NaviBar1.VisibleLargeButtons = intValue
        End If
        RefreshTrees()
        InitializeEquipmentToolBar()
    End Sub

    ''' <summary>
    ''' Opens again the tabs that were open when the file was saved.
    ''' </summary>
    Private Sub OpenTabsFromThisFile()
        If marrOpenTabs Is Nothing Then Return
        For Each strTabName As String In New List(Of String)(marrOpenTabs)
            ShowForm(strTabName)
        Next
    End Sub

    ''' <summary>
    ''' Shows the navigation band of the first module, in the order of the bands, that holds
    ''' equipment; the plant information band when none does.
    ''' </summary>
    Private Sub SelectFirstNonEmptyModule()
        If mfrmMain Is Nothing Then Return
        If mobjBoilerController IsNot Nothing AndAlso mobjBoilerController.ContainAtLeastOneBoiler Then
            SelectNavigationPaneTab(enumModuleType.Boiler)
        ElseIf mobjRefrigerationController IsNot Nothing AndAlso mobjRefrigerationController.ContainAtLeastOneCompressor Then
            SelectNavigationPaneTab(enumModuleType.Refrigeration)
        ElseIf mobjCompressionController IsNot Nothing AndAlso mobjCompressionController.ContainAtLeastOneCompressor Then
            SelectNavigationPaneTab(enumModuleType.CompressedAir)
        Else
            SelectNavigationPaneTab(enumModuleType.GeneralInformations)
        End If
    End Sub

#End Region

#Region "Unsaved changes"

    ''' <summary>
    ''' The project's state as the module controllers and the plant information hash it; equal
    ''' values mean nothing was changed since the last new, open or save.
    ''' </summary>
    Private Function GetApplicationHashCode() As Integer
        Dim intHashCode As Integer = 0
        If mobjGeneralInformations IsNot Nothing Then intHashCode = mobjGeneralInformations.GetHashCode()
        If mobjProcessStreamController IsNot Nothing Then intHashCode = intHashCode Xor mobjProcessStreamController.GetHashCode()
        For Each objController As IController In GetAllControllers()
            intHashCode = intHashCode Xor objController.GetHashCode()
        Next
        Return intHashCode
    End Function

    ''' <summary>
    ''' Asks to save a changed project. Yes saves it (Save As when it has no file yet), No goes on
    ''' without saving, Cancel stops what the user was doing; an unchanged project gives No.
    ''' </summary>
    Public Overrides Function NeedSaving() As System.Windows.Forms.DialogResult
        If Not mboolIsHxToolAltered AndAlso mintApplicationHashCode = GetApplicationHashCode() Then
            Return DialogResult.No
        End If

        Dim strMessage As String
        If UtilModule.IsNullOrEmptyString(mstrDefaultFilePath) Then
            strMessage = ResourcesUtil.GetString(STR_SAVE_CHANGE_TO_PROJECT)
        Else
            strMessage = ResourcesUtil.GetString(STR_SAVE_CHANGE_TO_FILE) & " " & ExtractFileName(mstrDefaultFilePath)
        End If

        Dim enumResult As DialogResult = MessageBox.Show(strMessage, ResourcesUtil.GetString(STR_IHRTOOL), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
        If enumResult = DialogResult.Yes Then
            SaveMenu_Click(Nothing, EventArgs.Empty)
            ' A Save As dialog closed without a file leaves the changes unsaved.
            If mboolIsHxToolAltered OrElse mintApplicationHashCode <> GetApplicationHashCode() Then
                enumResult = DialogResult.Cancel
            End If
        End If
        Return enumResult
    End Function

#End Region

#Region "Workspace"

    ''' <summary>
    ''' Empties the workspace before another project is made or opened, so that nothing of the
    ''' previous one is saved with it.
    ''' </summary>
    Private Sub CleanWorkspace()
        RemoveWorkspace()
        CreateWorkspaceDirectory()
    End Sub

    ''' <summary>
    ''' Deletes this instance's workspace folder when the application ends.
    ''' </summary>
    Public Sub RemoveWorkspace()
        Try
            If Directory.Exists(GetWorkspacePath()) Then
                Directory.Delete(GetWorkspacePath(), True)
            End If
        Catch ex As Exception
            ExceptionAppend(ex)
        End Try
    End Sub

#End Region

#Region "Project"

    ''' <summary>
    ''' The module controllers created so far, in the order of the project report.
    ''' </summary>
    Private Function GetAllControllers() As List(Of IController)
        Dim lstControllers As New List(Of IController)
        If mobjBoilerController IsNot Nothing Then lstControllers.Add(mobjBoilerController)
        If mobjRefrigerationController IsNot Nothing Then lstControllers.Add(mobjRefrigerationController)
        If mobjCompressionController IsNot Nothing Then lstControllers.Add(mobjCompressionController)
        If mobjThermalEquipmentController IsNot Nothing Then lstControllers.Add(mobjThermalEquipmentController)
        If mobjHeatRecoveryController IsNot Nothing Then lstControllers.Add(mobjHeatRecoveryController)
        If mobjPinchIIController IsNot Nothing Then lstControllers.Add(mobjPinchIIController)
        Return lstControllers
    End Function

    ''' <summary>
    ''' A node opened from a tree, the error list or a context menu is shown by the module
    ''' controller that holds it.
    ''' </summary>
    Private Sub MainController_NodeMouseClick(ByVal NodeName As String, ByVal NodeTag As String, ByVal OpenBeside As Boolean) Handles MyBase.NodeMouseClick
        For Each objController As IController In GetAllControllers()
            If TypeOf objController Is IUITreeController Then
                CType(objController, IUITreeController).ShowControllerTreeItem(NodeName, NodeTag, OpenBeside)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each module copies its equipment; the heat-recovery controller, after the utility
    ''' modules, copies all the streams.
    ''' </summary>
    Public Overrides Sub CopyProjectBaseToProposed()
        If MessageBox.Show(ResourcesUtil.GetString(STR_MESSBOX_COPY_PROJECT_BASE_CASE_TO_PROPOSE_CASE), ResourcesUtil.GetString(STR_MESSBOX_COPY_PROJECT_BASE_CASE_TO_PROPOSE_CASE_TITLE),
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            For Each objController As IController In GetAllControllers()
                If TypeOf objController Is IBaseProposedController Then
                    CType(objController, IBaseProposedController).CopyBaseToProposed(False)
                End If
            Next
            RaiseCopyBaseToProposedEvent()
            RefreshTrees()
        End If
    End Sub

    Public Overrides Sub CopyProjectProposedToBase()
        If MessageBox.Show(ResourcesUtil.GetString(STR_MESSBOX_COPY_PROJECT_PROPOSE_CASE_TO_BASE_CASE), ResourcesUtil.GetString(STR_MESSBOX_COPY_PROJECT_PROPOSE_CASE_TO_BASE_CASE_TITLE),
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            For Each objController As IController In GetAllControllers()
                If TypeOf objController Is IBaseProposedController Then
                    CType(objController, IBaseProposedController).CopyProposedToBase(False)
                End If
            Next
            RaiseCopyProposedToBaseEvent()
            RefreshTrees()
        End If
    End Sub

    ''' <summary>
    ''' The module of the equipment type creates it, as its own tool box does.
    ''' </summary>
    Public Overrides Sub CreateNewEquipment(ByVal EquipmentType As BaseEquipmentType)
        Select Case EquipmentType
            Case BaseEquipmentType.BOILER, BaseEquipmentType.WATERHEATER, BaseEquipmentType.HOT_WATER_BOILER, BaseEquipmentType.THERMAL_OIL_BOILER,
                 BaseEquipmentType.BLOWDOWN, BaseEquipmentType.DEAERATOR, BaseEquipmentType.ECONOMIZER, BaseEquipmentType.FLASHCONDENSER
                If mobjBoilerController Is Nothing Then InitializeBoilerController()
                mobjBoilerController.AddNewEquipment(EquipmentType)
            Case BaseEquipmentType.COMPRESSORREFRIGERATION, BaseEquipmentType.DESUPERHEATER, BaseEquipmentType.OILCOOLERREFRIGERATION,
                 BaseEquipmentType.SUBCOOLER, BaseEquipmentType.SUPERCHARGER
                If mobjRefrigerationController Is Nothing Then InitializeRefrigerationController()
                mobjRefrigerationController.NewEquipment(EquipmentType, True)
            Case BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, BaseEquipmentType.COOLINGSYSTEM
                If mobjCompressionController Is Nothing Then InitializeCompressedAirController()
                mobjCompressionController.NewEquipment(EquipmentType, True)
            Case BaseEquipmentType.DIRECTFURNANCE, BaseEquipmentType.INDIRECTFURNACE, BaseEquipmentType.DIRECTDRYER, BaseEquipmentType.INDIRECTDRYER
                If mobjThermalEquipmentController Is Nothing Then InitializeThermalEquipmentController()
                mobjThermalEquipmentController.NewEquipment(EquipmentType, True)
        End Select
    End Sub

    ''' <summary>
    ''' The recently used files, most recent last, as the File menu lists them.
    ''' </summary>
    Public Overrides Function GetRecentProjectsList() As List(Of String)
        Dim lstFiles As New List(Of String)
        For Each strFileName As String In {My.Settings.File1, My.Settings.File2, My.Settings.File3, My.Settings.File4}
            If Not UtilModule.IsNullOrEmptyString(strFileName) Then lstFiles.Add(strFileName)
        Next
        Return lstFiles
    End Function

    ''' <summary>
    ''' The help file of the language chosen, as ShowHelpFile opens it.
    ''' </summary>
    Public Overrides Function GetHelpFilePath() As String
        Select Case My.Settings.DefaultLanguage
            Case 2 : Return My.Application.Info.DirectoryPath & ("\IHRToolFR.chm")
            Case Else : Return My.Application.Info.DirectoryPath & ("\IHRTool.chm")
        End Select
    End Function

    ''' <summary>
    ''' The splash image of the language chosen, as the splash screen shows it.
    ''' </summary>
    Private Function GetSplashScreen() As System.Drawing.Image
        If My.Settings.DefaultLanguage = LanguageSelection.French Then
            Return My.Resources.FR_SplashScreen
        End If
        Return My.Resources.EN_SplashScreen
    End Function

#End Region

#Region "End of the application"

    ''' <summary>
    ''' Once the main window's own closing has not been cancelled, its size, place and state
    ''' (read while it still stands), the docking and tool bar layouts and the bars' visibility
    ''' are kept for the next start.
    ''' </summary>
    Private Sub ApplicationClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        If e.Cancel Then Return
        SaveUserSettings()
        SaveConfigFile(sender, e)
        If mobjVisibilityManager IsNot Nothing Then
            mobjVisibilityManager.SaveConfigFile(Application.UserAppDataPath & "\" & Application.ProductName)
        End If
    End Sub

    ''' <summary>
    ''' Releases the module controllers and the options controller.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not mboolDisposed Then
            If disposing Then
                RemoveVisibilityEventHandlers()
                If mobjToolsOptionsController IsNot Nothing Then
                    mobjToolsOptionsController.RemoveControllerEventHandlers()
                    mobjToolsOptionsController.Dispose()
                End If
                For Each objController As IController In GetAllControllers()
                    If TypeOf objController Is IDisposable Then CType(objController, IDisposable).Dispose()
                Next
                If mobjGeneralInformations IsNot Nothing Then mobjGeneralInformations.Dispose()
            End If
            mboolDisposed = True
        End If
    End Sub

#End Region

End Class
