' Restores the main window's placement from user settings, creates or recreates the per-module
' controllers, and manages the tabbed documents held by the docking wrapper. Each controller lives
' in a field. The Show methods create a controller only when its field is Nothing. The Initialize
' methods tear down any existing instance before building a new one, either by detaching its event
' handlers or by disposing it. Focus tracking keeps one FormClosing subscription on the current
' form so the equipment menu can be refreshed. Docking and toolbar layouts are saved to files in
' the per-user application data folder and later read back. Equipment lookups and name checks are
' spread across the controllers returned by GetAllControllers.
Imports System.IO
Imports GalviNor.Integration.Framework
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.Boiler_Room
Imports GalviNor.Integration.Framework.Compression
Imports GalviNor.Integration.Framework.GeneralInfo
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery
Imports GalviNor.Integration.Framework.HeatExchange.PinchII
Imports GalviNor.Integration.Framework.Refrigeration
Imports GalviNor.Integration.Framework.Reports
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util
Imports GalviNor.Util.MathUtil

Partial Public Class MainController
    Inherits BaseMainController

#Region " Declaration "

    ''' <summary>
    ''' Caption put back on the error list window just before the docking layout is serialized in
    ''' SaveConfigFile, so the saved layout carries a zero count.
    ''' </summary>
    Private Const DEFAULT_ERRORLIST_NAME As String = "Error List (0)"
    ''' <summary>
    ''' Resource id for the title text that UpdateApplicationMainTitle puts before the file name.
    ''' </summary>
    Private Const STR_IHRTOOL As Integer = 501
    ''' <summary>
    ''' Tag text that identifies the thermal equipment toolbar when the saved toolbar layout is
    ''' restored.
    ''' </summary>
    Private Const STR_THERMAL_EQUIPMENT As String = "Thermal Equipment"

#End Region

#Region " LoadUserSettings "

    ''' <summary>
    ''' A Nothing form is ignored. The window state is applied first because location and size are
    ''' restored only when the resulting state is Normal, so a window saved as maximized keeps its
    ''' default bounds.
    ''' </summary>
    Public Sub LoadUserSettings(ByVal frm As System.Windows.Forms.Form)
        If frm IsNot Nothing Then
            Dim intSettingWindowState As Integer = My.Settings.MainWindowState
            ' Only values from Normal (0) to Maximized (2) are accepted, so an out-of-range stored
            ' value leaves the form's own state untouched. Minimized falls inside this range and
            ' is applied too.
            If intSettingWindowState >= FormWindowState.Normal And intSettingWindowState <= FormWindowState.Maximized Then
                frm.WindowState = intSettingWindowState
            End If

            ' load the location 
            Dim intSettingLocationX As Integer = My.Settings.MainWindowLocationX
            Dim intSettingLocationY As Integer = My.Settings.MainWindowLocationY
            ' A negative coordinate is taken to mean no stored location. StartPosition must be
            ' Manual, otherwise Windows Forms ignores the assigned Location and uses its own start
            ' position.
            If intSettingLocationX >= 0 And intSettingLocationY >= 0 And frm.WindowState = FormWindowState.Normal Then
                frm.Location = New Point(intSettingLocationX, intSettingLocationY)
                frm.StartPosition = FormStartPosition.Manual
            End If

            ' load the form's size
            Dim intSettingHeight As Integer = My.Settings.MainWindowSizeHeight
            Dim intSettingWidth As Integer = My.Settings.MainWindowSizeWidth
            ' Both dimensions must be positive. For example, a stored height of 0 skips the resize
            ' and keeps the designer size.
            If intSettingHeight > 0 And intSettingWidth > 0 And frm.WindowState = FormWindowState.Normal Then
                ' the following line is required or we would end up with errors
                ' when we try to set the size of the form. I have no idea why, but
                ' referencing the handle of the form somehow fixes the problem
                frm.Handle.ToString()
                frm.Size = New Size(intSettingWidth, intSettingHeight)
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Event-handler-shaped overload, so it can be wired to menu or toolbar events. It ignores its
    ''' arguments and forwards to the parameterless override.
    ''' </summary>
    Private Overloads Sub ShowModuleGlobal(ByVal sender As Object, ByVal e As EventArgs)
        ShowModuleGlobal()
    End Sub

    Public Overrides Sub ShowModuleGlobal()
        ModuleGlobalController.ShowDataForm()
    End Sub

    Public Overrides Sub ShowPlantInformation()
        ' Reuses the click handler with Nothing for sender and arguments, so that handler has to
        ' work without either.
        PlantInformation_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The controller is built only when the field is Nothing. Calling this again on an existing
    ''' controller changes nothing, unlike InitializeBoilerController, which always rebuilds.
    ''' </summary>
    Public Overrides Sub ShowBoiler()
        If mobjBoilerController Is Nothing Then
            InitializeBoilerController()
        End If
    End Sub

    Public Overrides Sub ShowProcessHeaters()
        If mobjThermalEquipmentController Is Nothing Then
            InitializeThermalEquipmentController()
        End If
    End Sub

    Public Overrides Sub ShowRefrigeration()
        If mobjRefrigerationController Is Nothing Then
            InitializeRefrigerationController()
        End If
    End Sub

    Public Overrides Sub ShowProcessStream()
        If mobjProcessStreamController Is Nothing Then
            InitializeProcessStreamController()
        End If
    End Sub

    Public Overrides Sub ShowCompressedAir()
        If mobjCompressionController Is Nothing Then
            InitializeCompressedAirController()
        End If
    End Sub

    ''' <summary>
    ''' Makes sure a General Informations object exists, then shows it modally at the requested tab.
    ''' Only on OK does the field take the dialog's object. The fuel list is then rebuilt, an
    ''' existing boiler controller refreshes its allowed fuels and clears its cache for both flag
    ''' values, and listeners are notified. Cancel leaves the earlier object in place. The dialog is
    ''' disposed on both paths.
    ''' </summary>
    Public Overrides Sub ShowGeneralInformations(Optional ByVal TabIndex As Integer = 0)
        If mobjGeneralInformations Is Nothing Then
            InitializeGeneralInformations()
        End If

        mobjGeneralInformations.GetHashCode()
        Dim frm As New frmGeneralInformation(Me, TabIndex, menumColorTheme)
        If frm.ShowDialog() = DialogResult.OK Then
            mobjGeneralInformations = frm.GeneralInformations
            mobjGeneralInformations.SetFuelList()
            If Not mobjBoilerController Is Nothing Then
                mobjBoilerController.UpdateAllowedFuelList()
                mobjBoilerController.ResetCache(False)
                mobjBoilerController.ResetCache(True)
            End If
            RaiseGeneralInformationChanged()
        End If
        frm.Dispose()
    End Sub

    Private Sub UpdateApplicationMainTitle()
        Dim str As String = ""
        If Not UtilModule.IsNullOrEmptyString(mstrDefaultFilePath) Then
            ' Replace removes every case-sensitive ".hra" in the name. For a path ending in
            ' Plant.hra the suffix becomes " - Plant", while Plant.HRA would keep its extension.
            str = " - " & ExtractFileName(mstrDefaultFilePath).Replace(".hra", "") 'Remove .hra from name
        Else
            ' With no current file path, the title shows resource 576 in place of a file name.
            str = " - " & ResourcesUtil.GetString(576)
        End If

        ' The title is only written once the main form exists, so calling this earlier has no
        ' effect.
        If Not mfrmMain Is Nothing Then
            mfrmMain.Text = ResourcesUtil.GetString(STR_IHRTOOL) + str
        End If
    End Sub

    Public Sub InitializeProcessStreamController()
        ' The old process stream controller only has its event handlers detached. This stops it
        ' from still reacting to events after it is replaced.
        If Not mobjProcessStreamController Is Nothing Then
            mobjProcessStreamController.RemoveControllerEventHandlers()
        End If
        mobjProcessStreamController = New ProcessStreamController(Me)
    End Sub

    Public Sub InitializeCompressedAirController()
        If Not mobjCompressionController Is Nothing Then
            mobjCompressionController.Dispose()
        End If
        mobjCompressionController = New CompressionController(Me)
    End Sub

    ''' <summary>
    ''' The field is cleared before construction. If the new controller's constructor throws, the
    ''' field then holds Nothing instead of a disposed instance.
    ''' </summary>
    Public Sub InitializeBoilerController()
        If Not mobjBoilerController Is Nothing Then
            mobjBoilerController.Dispose()
            mobjBoilerController = Nothing
        End If
        mobjBoilerController = New BoilerRoomController(Me)
    End Sub

    Public Sub InitializeRefrigerationController()
        If Not mobjRefrigerationController Is Nothing Then
            mobjRefrigerationController.Dispose()
        End If
        mobjRefrigerationController = New RefrigerationController(Me)
    End Sub

    Public Sub InitializeThermalEquipmentController()
        If Not mobjThermalEquipmentController Is Nothing Then
            mobjThermalEquipmentController.Dispose()
        End If
        mobjThermalEquipmentController = New ThermalEquipment.ThermalEquipmentController(Me, True)
    End Sub

    ''' <summary>
    ''' Same replace pattern as the boiler: dispose, clear the field, then construct.
    ''' </summary>
    Private Sub InitializeHeatRecoveryController()
        If Not mobjHeatRecoveryController Is Nothing Then
            mobjHeatRecoveryController.Dispose()
            mobjHeatRecoveryController = Nothing
        End If
        mobjHeatRecoveryController = New HeatRecoveryController(Me)
    End Sub

    Private Sub InitializeModuleGlobalController()
        ' The global module controller is replaced after detaching the old one's handlers, and is
        ' not disposed.
        If Not mobjModuleGlobalController Is Nothing Then mobjModuleGlobalController.RemoveControllerEventHandlers()
        mobjModuleGlobalController = New GalviNor.Integration.Framework.HeatExchange.PinchI.AnalyseGlobaleController(Me)
    End Sub

    Private Sub InitializePinchIIController()
        If Not mobjPinchIIController Is Nothing Then
            mobjPinchIIController.Dispose()
        End If
        mobjPinchIIController = New PinchIIController(Me)
    End Sub

    Public Sub InitializeGeneralInformations()
        If Not mobjGeneralInformations Is Nothing Then
            mobjGeneralInformations.Dispose()
        End If
        mobjGeneralInformations = New GeneralInfo.GeneralInformations(Me, True)
    End Sub

    ''' <summary>
    ''' The tools options controller is the one controller here that both detaches its event
    ''' handlers and is disposed before being replaced.
    ''' </summary>
    Public Sub InitializeToolsOptionsController()
        If Not mobjToolsOptionsController Is Nothing Then
            mobjToolsOptionsController.RemoveControllerEventHandlers()
            mobjToolsOptionsController.Dispose()
        End If
        mobjToolsOptionsController = New ToolsOptions.ToolsOptionsController(Me)

    End Sub

    ''' <summary>
    ''' Form must not be Nothing. The first controller whose forms include this form's Name is
    ''' returned, and Nothing if none does. Each element is cast to AEquipmentsController, the
    ''' class that holds ContainForm.
    ''' </summary>
    Public Overrides Function FindFocusOwner(ByVal Form As System.Windows.Forms.Form) As BaseFramework.Controller.IController
        For Each objController As AEquipmentsController In GetAllControllers()
            If objController.ContainForm(Form.Name) Then
                Return objController
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' IsPrintable defaults to False. Focusing a form through this overload therefore turns
    ''' printing off and rebuilds the menu bar if it had been on.
    ''' </summary>
    Public Overrides Sub FocusFormChanged(ByVal Form As System.Windows.Forms.Form)
        FocusFormChanged(Form, False)
    End Sub

    ''' <summary>
    ''' The FormClosing subscription moves from the previous focus form to the new one, so at most
    ''' one form is watched. Passing Nothing clears the focus. The menu bar is rebuilt only when the
    ''' printable flag actually changes, but the equipment menu's enabled state is refreshed on
    ''' every call.
    ''' </summary>
    Public Overrides Sub FocusFormChanged(ByVal Form As System.Windows.Forms.Form, ByVal IsPrintable As Boolean)
        If Not mCurrentFocusForm Is Nothing Then
            RemoveHandler mCurrentFocusForm.FormClosing, AddressOf OnFocusFormClosing
        End If
        mCurrentFocusForm = Form
        If Not Form Is Nothing Then
            AddHandler mCurrentFocusForm.FormClosing, AddressOf OnFocusFormClosing
        End If
        If mboolIsPrintable <> IsPrintable Then
            mboolIsPrintable = IsPrintable
            InitializeMenuBar()
        End If
        RefreshEnabledStatusInMenuEquipment()
    End Sub

    ''' <summary>
    ''' Runs when the tracked form closes. It forgets the form so that menu items depending on a
    ''' focused form are disabled by the refresh.
    ''' </summary>
    Public Sub OnFocusFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        mCurrentFocusForm = Nothing
        RefreshEnabledStatusInMenuEquipment()
    End Sub

    ''' <summary>
    ''' Strips the base and proposed marker words from a name. Replace is case-sensitive, so the
    ''' lowercased marker is removed first and the marker as stored second. Surrounding spaces are
    ''' left as they are.
    ''' </summary>
    Private Function TrimEquipmentName(ByVal Name As String) As String
        Name = Name.Replace(ResourcesUtil.GetString(STR_BASE_SMALL).ToLower(), "")
        Name = Name.Replace(ResourcesUtil.GetString(STR_PROPOSED_SMALL).ToLower(), "")
        Name = Name.Replace(ResourcesUtil.GetString(STR_BASE_SMALL), "")
        Name = Name.Replace(ResourcesUtil.GetString(STR_PROPOSED_SMALL), "")
        Return Name
    End Function

    ''' <summary>
    ''' Renames make-up streams after a language switch. It reads the suffix in the language other
    ''' than the default, sets the resource language to the default, and then renames base and
    ''' proposed streams ending with the old suffix so they end with the new one. Any default other
    ''' than EN is handled as FR.
    ''' </summary>
    Private Sub TranslateMakeup()
        If Not mobjHeatRecoveryController Is Nothing Then
            Dim MakeupDefaultName As String
            If My.Settings.DefaultLanguage = LanguageSelection.EN Then
                MakeupDefaultName = ResourcesUtil.GetString(HeatExchange.Stream.BoilerStreams.MakeUpStream.MAKEUP_SUFFIX, LanguageSelection.FR)
                ' The language must be set before the unqualified GetString below, so the new
                ' suffix comes back in the default language.
                ResourcesUtil.SetLanguage(LanguageSelection.EN)
            Else
                MakeupDefaultName = ResourcesUtil.GetString(HeatExchange.Stream.BoilerStreams.MakeUpStream.MAKEUP_SUFFIX, LanguageSelection.EN)
                ResourcesUtil.SetLanguage(LanguageSelection.FR)
            End If

            If Not mobjHeatRecoveryController.ModelBase Is Nothing Then
                For Each objEquipment As IEquipment In mobjHeatRecoveryController.ModelBase.Equipments
                    If TypeOf objEquipment Is HeatExchange.Stream.BoilerStreams.MakeUpStream AndAlso objEquipment.Name.EndsWith(MakeupDefaultName) Then
                        ' Keeps the name minus the old suffix's length, then appends the current
                        ' suffix. For example, a name of 10 characters with a 6-character old
                        ' suffix keeps its first 4 characters.
                        Dim StrNewName As String = objEquipment.Name.Substring(0, objEquipment.Name.Length - MakeupDefaultName.Length) & ResourcesUtil.GetString(HeatExchange.Stream.BoilerStreams.MakeUpStream.MAKEUP_SUFFIX)
                        mobjHeatRecoveryController.Rename(objEquipment.Name, StrNewName)
                    End If
                Next
            End If
            ' The proposed model is handled the same way; either model may be Nothing and is then
            ' skipped.
            If Not mobjHeatRecoveryController.ModelProposed Is Nothing Then
                For Each objEquipment As IEquipment In mobjHeatRecoveryController.ModelProposed.Equipments
                    If TypeOf objEquipment Is HeatExchange.Stream.BoilerStreams.MakeUpStream AndAlso objEquipment.Name.EndsWith(MakeupDefaultName) Then
                        Dim StrNewName As String = objEquipment.Name.Substring(0, objEquipment.Name.Length - MakeupDefaultName.Length) & ResourcesUtil.GetString(HeatExchange.Stream.BoilerStreams.MakeUpStream.MAKEUP_SUFFIX)
                        mobjHeatRecoveryController.Rename(objEquipment.Name, StrNewName)
                    End If
                Next
            End If

        End If
    End Sub

    ''' <summary>
    ''' The node type defaults to equipment. It becomes a stream when the heat recovery controller
    ''' rejects the name for either base or proposed. Or evaluates both calls. Names that the boiler
    ''' controller reports as steam turbines raise no click at all. With no boiler controller, every
    ''' name is raised.
    ''' </summary>
    Public Sub ShowForm(ByVal Name As String, Optional ByVal OpenBeside As Boolean = False)
        Dim strType As String = "equipmentNode"
        If Not mobjHeatRecoveryController Is Nothing Then
            If Not mobjHeatRecoveryController.IsValidName(Name, False) Or Not mobjHeatRecoveryController.IsValidName(Name, True) Then
                strType = "streamNode"
            End If
        End If
        If mobjBoilerController Is Nothing OrElse mobjBoilerController.GetEquipmentType(Name) <> BaseEquipmentType.Steam_Turbine Then
            RaiseNodeMouseClick(Name, strType, OpenBeside)
        End If
    End Sub

    ''' <summary>
    ''' True only when every base/proposed controller accepts the name; other controllers are not
    ''' consulted. With no such controllers the result is True.
    ''' </summary>
    Public Overrides Function IsValidName(ByVal Name As String, ByVal IsProposed As Boolean) As Boolean
        For Each objController As IController In GetAllControllers()
            If TypeOf objController Is ABaseProposedController Then
                If Not CType(objController, ABaseProposedController).IsValidName(Name, IsProposed) Then
                    Return False
                End If
            End If
        Next
        Return True
    End Function

#Region "Closing Form"

    ''' <summary>
    ''' Disposes each document that Close left undisposed. The boiler controller's list of open
    ''' windows is then reset, since those windows were closed outside of it.
    ''' </summary>
    Public Overrides Sub CloseAllTabbedDocument()
        If Not mobjSandDockWrapper Is Nothing Then
            For Each objControl As TD.SandDock.DockControl In mobjSandDockWrapper.GetDockControls()
                If TypeOf objControl Is TD.SandDock.TabbedDocument Then
                    objControl.Close()
                    If objControl.IsDisposed = False Then
                        objControl.Dispose()
                    End If
                    'No Exit For here, because more than one window may have to be closed
                End If
            Next

            'Update of the Boiler controller CashOpenWindows List
            If Not mobjBoilerController Is Nothing Then
                mobjBoilerController.ResetOpenWindows()
            End If

        End If
    End Sub

    ''' <summary>
    ''' The document caption acts as its key. Only the first document with an exact, case-sensitive
    ''' match is closed, and unlike CloseAllTabbedDocument it is not disposed here.
    ''' </summary>
    Public Overrides Sub CloseTabbedDocument(ByVal Name As String)
        If Not mobjSandDockWrapper Is Nothing Then
            For Each objControl As TD.SandDock.DockControl In mobjSandDockWrapper.GetDockControls()
                If TypeOf objControl Is TD.SandDock.TabbedDocument Then
                    If CType(objControl, TD.SandDock.TabbedDocument).Text = Name Then
                        objControl.Close()
                        Exit For
                    End If
                End If
            Next
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Only the caption changes. Later lookups by name in CloseTabbedDocument and
    ''' IsTabbedDocumentOpen must then use NewName.
    ''' </summary>
    Public Overrides Sub RenameTabbedDocument(ByVal OldName As String, ByVal NewName As String)
        If Not mobjSandDockWrapper Is Nothing Then
            For Each objControl As TD.SandDock.DockControl In mobjSandDockWrapper.GetDockControls()
                If TypeOf objControl Is TD.SandDock.TabbedDocument Then
                    If CType(objControl, TD.SandDock.TabbedDocument).Text = OldName Then
                        CType(objControl, TD.SandDock.TabbedDocument).Text = NewName
                        Exit For
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Works only when the controller owning the name implements IBaseProposedController. An empty
    ''' name skips the copy but still refreshes the menu. Any other controller, or none, does
    ''' nothing.
    ''' </summary>
    Private Sub CopyAsNewEquipment(ByVal Name As String)
        Dim objController As IController = Nothing

        objController = FindEquipmentController(Name)
        If TypeOf objController Is IBaseProposedController Then
            If Not String.IsNullOrEmpty(Name) Then
                CType(objController, IBaseProposedController).CopyAsNewEquipment(Name)
            End If
            RefreshEnabledStatusInMenuEquipment()
        End If
    End Sub

    ''' <summary>
    ''' Same dispatch as CopyAsNewEquipment, copying the base equipment into the proposed model.
    ''' </summary>
    Private Sub CopyBaseToProposedEquipment(ByVal Name As String)
        Dim objController As IController = Nothing

        objController = FindEquipmentController(Name)
        If TypeOf objController Is IBaseProposedController Then
            If Not String.IsNullOrEmpty(Name) Then
                CType(objController, IBaseProposedController).CopyEquipmentBaseToProposed(Name, False)
            End If

            RefreshEnabledStatusInMenuEquipment()
        End If
    End Sub

    ''' <summary>
    ''' Same dispatch, copying the proposed equipment back into the base model.
    ''' </summary>
    Private Sub CopyProposedToBaseEquipment(ByVal Name As String)
        Dim objController As IController = Nothing

        objController = FindEquipmentController(Name)
        If TypeOf objController Is IBaseProposedController Then
            If Not String.IsNullOrEmpty(Name) Then
                CType(objController, IBaseProposedController).CopyEquipmentProposedToBase(Name, False)
            End If
            RefreshEnabledStatusInMenuEquipment()
        End If
    End Sub

    Public Overrides Function IsTabbedDocumentVisible(ByVal TabName As String) As Boolean
        If mobjSandDockWrapper Is Nothing Then
            Return False
        Else
            For Each objControl As TD.SandDock.DockControl In mobjSandDockWrapper.GetDockControls()
                If TypeOf objControl Is TD.SandDock.TabbedDocument Then
                    If CType(objControl, TD.SandDock.TabbedDocument).Text = TabName Then
                        ' A DataBindings collection's Control is the control that owns it, so this
                        ' returns the tabbed document's own Visible flag.
                        Return CType(objControl, TD.SandDock.TabbedDocument).DataBindings.Control.Visible
                    End If
                End If
            Next
            Return False
        End If
    End Function

    ''' <summary>
    ''' Reports only whether a document with that exact caption exists, whatever its visibility.
    ''' </summary>
    Public Function IsTabbedDocumentOpen(ByVal TabName As String) As Boolean
        If mobjSandDockWrapper Is Nothing Then
            Return False
        Else
            For Each objControl As TD.SandDock.DockControl In mobjSandDockWrapper.GetDockControls()
                If TypeOf objControl Is TD.SandDock.TabbedDocument Then
                    If CType(objControl, TD.SandDock.TabbedDocument).Text = TabName Then
                        Return True
                    End If
                End If
            Next
            Return False
        End If
    End Function

    ''' <summary>
    ''' Event-handler-shaped so it can be wired to an event. It creates the per-user folder if
    ''' needed. The menu bar is shown before GetLayout so the captured toolbar layout records it as
    ''' visible. The docking layout goes to DockingConfig.xml and the toolbar layout text to
    ''' ToolBarConfig.xml. Any exception is passed to ExceptionAppend and not rethrown.
    ''' </summary>
    Private Sub SaveConfigFile(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Not Directory.Exists(Application.UserAppDataPath & "\" & Application.ProductName) Then
                Directory.CreateDirectory(Application.UserAppDataPath & "\" & Application.ProductName)
            End If

            If Not mfrmMain Is Nothing Then
                'Set the Error List to Zero (0) 
                mfrmMain.DockableWindowErrorList.Text = DEFAULT_ERRORLIST_NAME
                mfrmMain.DockableWindowErrorList.TabText = DEFAULT_ERRORLIST_NAME
                mfrmMain.MenuBar2.Show()
                mfrmMain.MenuBar2.Visible = True


                Dim strLayout As String = mfrmMain.SandBarManager1.GetLayout
                Dim ConfigFileName As String = Application.UserAppDataPath & "\" & Application.ProductName & "\DockingConfig.xml"
                Dim ToolBARConfigFileName As String = Application.UserAppDataPath & "\" & Application.ProductName & "\ToolBarConfig.xml"

                mobjSandDockWrapper.Serialize(ConfigFileName)

                If File.Exists(ToolBARConfigFileName) Then
                    File.Delete(ToolBARConfigFileName)
                End If
                File.WriteAllText(ToolBARConfigFileName, strLayout)
            End If
        Catch ex As Exception
            ExceptionAppend(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False when there is no main form or when deserializing throws; the exception is
    ''' logged through ExceptionAppend. Otherwise it returns True.
    ''' </summary>
    Private Function LoadDockingConfigFile() As Boolean
        Try
            If mfrmMain Is Nothing Then
                Return False
            End If

            Dim ConfigFileName As String = Application.UserAppDataPath & "\" & Application.ProductName & "\DockingConfig.xml"

            mobjSandDockWrapper.Deserialize(ConfigFileName)

        Catch ex As Exception
            ExceptionAppend(ex)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' A missing toolbar file still returns True and leaves the layout unchanged. After SetLayout,
    ''' the main form's toolbar fields are pointed at the restored toolbars by matching each Tag
    ''' exactly and case-sensitively; "standard" is lowercase. Toolbars without a Tag are skipped.
    ''' </summary>
    Private Function LoadToolBarConfigFile() As Boolean
        Try
            If mfrmMain Is Nothing Then
                Return False
            End If

            Dim strLayout As String = ""
            Dim ToolBARConfigFileName As String = Application.UserAppDataPath + "\" + Application.ProductName + "\ToolBarConfig.xml"

            If File.Exists(ToolBARConfigFileName) Then
                strLayout = File.ReadAllText(ToolBARConfigFileName)
                mfrmMain.SandBarManager1.SetLayout(strLayout)
                For Each objToolBar As TD.SandBar.ToolBar In mfrmMain.SandBarManager1.GetToolBars()
                    If Not objToolBar.Tag Is Nothing Then
                        If objToolBar.Tag.ToString.Equals("Boiler") Then
                            mfrmMain.ToolBarBoiler = objToolBar
                        End If
                        If objToolBar.Tag.ToString.Equals("Refrigeration") Then
                            mfrmMain.ToolBarRefrigeration = objToolBar
                        End If
                        If objToolBar.Tag.ToString.Equals(STR_THERMAL_EQUIPMENT) Then
                            mfrmMain.ToolBarThermalEquipment = objToolBar
                        End If
                        If objToolBar.Tag.ToString.Equals("Compressed Air") Then
                            mfrmMain.ToolBarCompressedAir = objToolBar
                        End If
                        If objToolBar.Tag.ToString.Equals("standard") Then
                            mfrmMain.ToolBarStandard = objToolBar
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            ExceptionAppend(ex)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' True only if Config.xml exists in the per-user folder. This name differs from the two files
    ''' written by SaveConfigFile.
    ''' </summary>
    Private Function IsConfigFileExist() As Boolean
        Dim strFileToCheck As String = Application.UserAppDataPath + "\" + Application.ProductName + "\Config.xml"
        If File.Exists(strFileToCheck) Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Overrides Function GetEquipmentFrom(ByVal ModuleType As enumModuleType, ByVal EquipmentName As String, ByVal IsProposed As Boolean) As BaseEquipment

        ' For an enum, Nothing converts to 0, so a module type whose value is 0 returns Nothing
        ' here.
        If ModuleType.Equals(Nothing) Then
            Return Nothing
        End If

        ' Dispatches to the module's controller. It returns Nothing when that controller has not
        ' been created or when the type is not one of these six cases.
        Select Case ModuleType
            Case ModuleType.Boiler
                If Not mobjBoilerController Is Nothing Then
                    Return mobjBoilerController.GetEquipment(EquipmentName, IsProposed)
                End If
            Case ModuleType.Refrigeration
                If Not mobjRefrigerationController Is Nothing Then
                    Return mobjRefrigerationController.GetEquipment(EquipmentName, IsProposed)
                End If
            Case ModuleType.CompressedAir
                If Not mobjCompressionController Is Nothing Then
                    Return mobjCompressionController.GetEquipment(EquipmentName, IsProposed)
                End If
            Case ModuleType.SteamSystem
                If Not mobjProcessStreamController Is Nothing Then
                    Return mobjProcessStreamController.GetEquipment(EquipmentName, IsProposed)
                End If
            Case ModuleType.HeatRecovery
                If Not mobjHeatRecoveryController Is Nothing Then
                    Return mobjHeatRecoveryController.GetEquipment(EquipmentName, IsProposed)
                End If
            Case ModuleType.ThermalEquipment
                If Not mobjThermalEquipmentController Is Nothing Then
                    Return mobjThermalEquipmentController.GetEquipment(EquipmentName, IsProposed)
                End If
        End Select
        Return Nothing

    End Function

    ''' <summary>
    ''' The first utility controller that contains the name serves the lookup. The For Each cast
    ''' expects every element to be an AMainControllerChild. When no controller holds the name, the
    ''' result is Nothing.
    ''' </summary>
    Public Overrides Function GetEquipment(ByVal Name As String, ByVal IsProposed As Boolean) As BaseEquipment
        For Each objController As AMainControllerChild In GetAllControllers()
            If TypeOf objController Is AUtilityController AndAlso CType(objController, AUtilityController).ContainEquipment(Name) Then
                Return (CType(objController, AUtilityController)).GetEquipment(Name, IsProposed)
            End If
        Next
        Return Nothing
    End Function

End Class
