' Builds the main form's localized menu bar, hooks the standard toolbar buttons to the same click
' handlers, and starts a new project. InitializeMenuBar clears MenuBar2 and rebuilds the File,
' View, Tools, Window and Help menus from resource strings. It keeps the View items and the last
' Tools item in class fields so other code can reach them after the build.
' InitializeToolBarEventHandlers routes the toolbar buttons to the handlers the menu items use, so
' both paths run the same code. NewProject and OpenProject call those handlers directly with a
' Nothing sender. NewMenu_Click asks about saving, tears down the current project, reinitializes
' every controller and refreshes the UI.
#Region "Imports"

Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.BoilerSteamSystem
Imports GalviNor.Integration.CompressedAir
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.ProjectBasicInformations
Imports GalviNor.Integration.Refrigeration
Imports GalviNor.Integration.SteamSystem
Imports GalviNor.Integration.ThermalEquipment
Imports GalviNor.ppEnerSave.Framework
Imports TD.SandBar

#End Region

Partial Public Class MainController : Inherits BaseMainController : Implements IDisposable

#Region "Class members"

#End Region

#Region "String constants references"


    ''' <summary>
    ''' Resource id passed to ResourcesUtil.GetString; it supplies the tooltip of the print toolbar
    ''' button further down.
    ''' </summary>
    Private Const STR_PRINT_PREVIEW As Int32 = 596

#End Region

#Region "Initialization"

    ''' <summary>
    ''' Initializes menu bar of the main form
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeMenuBar()
        ' Without the main form there is nothing to attach menus to, so the whole build is skipped
        ' and the menu bar is left as it was.
        If mfrmMain IsNot Nothing Then
            ' These three locals are reused for every item. Each new item replaces the reference
            ' only after the previous one has been added to its parent, so the order of Add and
            ' New matters.
            Dim objMenuItemLevel1 As MenuBarItem = Nothing
            Dim objMenuItemLevel2 As MenuButtonItem = Nothing
            Dim objMenuItemLevel3 As MenuButtonItem = Nothing
            ' Clearing first makes a repeated call rebuild the menu bar instead of appending a
            ' second set of top-level menus.
            mfrmMain.MenuBar2.Items.Clear()

            'File
            objMenuItemLevel1 = New MenuBarItem(ResourcesUtil.GetString(STR_MENU_FILE, 0))

            'new
            objMenuItemLevel2 = New MenuButtonItem(ResourcesUtil.GetString(STR_MENU_NEW, 0))
            ' NewMenu_Click is also reached from the cmdNew toolbar button and from NewProject, so
            ' every path behaves the same.
            AddHandler objMenuItemLevel2.Activate, AddressOf NewMenu_Click
            objMenuItemLevel2.Image = Framework.My.Resources.ImagesIcone.Document_16x16px
            objMenuItemLevel2.Shortcut = Shortcut.CtrlN
            objMenuItemLevel1.Items.Add(objMenuItemLevel2)

            'Open 
            objMenuItemLevel2 = New MenuButtonItem(ResourcesUtil.GetString(STR_MENU_OPEN, 0))
            AddHandler objMenuItemLevel2.Activate, AddressOf OpenMenu_Click
            objMenuItemLevel2.Image = Framework.My.Resources.ImagesIcone.open_16x16px
            objMenuItemLevel2.Shortcut = Shortcut.CtrlO
            objMenuItemLevel1.Items.Add(objMenuItemLevel2)

            'Recently opened files
            objMenuItemLevel2 = New MenuButtonItem(ResourcesUtil.GetString(STR_MENU_RECENT_FILES, 0))
            ' The recent-files submenu is built from up to four settings slots, File1 to File4, in
            ' that order. An empty string marks an unused slot. For example, with File1 and File3
            ' set and the others empty, the submenu shows two entries, File1 then File3.
            objMenuItemLevel2.Image = Framework.My.Resources.ImagesIcone.Document_16x16px
            ' The parent stays enabled even when all four slots are empty, in which case its
            ' submenu has no entries.
            objMenuItemLevel2.Enabled = True
            Dim strFileName As String = My.Settings.File1
            If strFileName <> "" Then
                ' The caption shows only the extracted file name, while Tag keeps the full path.
                ' Every entry shares OpenPreviousFile_Click and differs only by its Tag.
                objMenuItemLevel3 = New MenuButtonItem(BaseMainController.ExtractFileName(strFileName))
                ' Only the File1 entry gets BeginGroup. If File1 is empty, no recent-file entry
                ' starts a group.
                objMenuItemLevel3.BeginGroup = True
                objMenuItemLevel3.Tag = strFileName
                objMenuItemLevel3.Image = Framework.My.Resources.ImagesIcone.Document_16x16px
                objMenuItemLevel3.Enabled = True
                AddHandler objMenuItemLevel3.Activate, AddressOf OpenPreviousFile_Click
                objMenuItemLevel2.Items.Add(objMenuItemLevel3)
            End If
            strFileName = My.Settings.File2
            If strFileName <> "" Then
                objMenuItemLevel3 = New MenuButtonItem(BaseMainController.ExtractFileName(strFileName))
                objMenuItemLevel3.Tag = strFileName
                objMenuItemLevel3.Image = Framework.My.Resources.ImagesIcone.Document_16x16px
                objMenuItemLevel3.Enabled = True
                AddHandler objMenuItemLevel3.Activate, AddressOf OpenPreviousFile_Click
                objMenuItemLevel2.Items.Add(objMenuItemLevel3)
            End If
            strFileName = My.Settings.File3
            If strFileName <> "" Then
                objMenuItemLevel3 = New MenuButtonItem(BaseMainController.ExtractFileName(strFileName))
                objMenuItemLevel3.Tag = strFileName
                objMenuItemLevel3.Image = Framework.My.Resources.ImagesIcone.Document_16x16px
                objMenuItemLevel3.Enabled = True
                AddHandler objMenuItemLevel3.Activate, AddressOf OpenPreviousFile_Click
                objMenuItemLevel2.Items.Add(objMenuItemLevel3)
            End If
            strFileName = My.Settings.File4
            If strFileName <> "" Then
                objMenuItemLevel3 = New MenuButtonItem(BaseMainController.ExtractFileName(strFileName))
                objMenuItemLevel3.Tag = strFileName
                objMenuItemLevel3.Image = Framework.My.Resources.ImagesIcone.Document_16x16px
                objMenuItemLevel3.Enabled = True
                AddHandler objMenuItemLevel3.Activate, AddressOf OpenPreviousFile_Click
                objMenuItemLevel2.Items.Add(objMenuItemLevel3)
            End If
            ' The Recent Files item is added to File only after its children are filled in.
            objMenuItemLevel1.Items.Add(objMenuItemLevel2)

            'Save
            objMenuItemLevel2 = New MenuButtonItem(ResourcesUtil.GetString(STR_MENU_SAVE, 0))
            objMenuItemLevel2.BeginGroup = True
            AddHandler objMenuItemLevel2.Activate, AddressOf SaveMenu_Click
            objMenuItemLevel2.Image = Framework.My.Resources.ImagesIcone.save_16x16px
            objMenuItemLevel2.Shortcut = Shortcut.CtrlS
            objMenuItemLevel1.Items.Add(objMenuItemLevel2)

            'Save As
            objMenuItemLevel2 = New MenuButtonItem(ResourcesUtil.GetString(STR_SAVE_AS, 0))
            AddHandler objMenuItemLevel2.Activate, AddressOf SaveAsMenu_Click
            objMenuItemLevel1.Items.Add(objMenuItemLevel2)

            'Import
            objMenuItemLevel2 = New MenuButtonItem(ResourcesUtil.GetString(STR_IMPORT, 0))
            ' The Tag strings on items are plain identifiers and are not shown to the user.
            objMenuItemLevel2.Tag = "Import"
            objMenuItemLevel1.Items.Add(objMenuItemLevel2)
            objMenuItemLevel2.BeginGroup = True

            'Import, level 3 "Heat Exchangers" 
            objMenuItemLevel3 = New MenuButtonItem(ResourcesUtil.GetString(STR_HEAT_EXCHANGERS_DOTS, 0))
            objMenuItemLevel2.Items.Add(objMenuItemLevel3)
            objMenuItemLevel3.Tag = "ImportHeatExchangers"
            ' The heat-exchanger import starts disabled. The unmatched-streams import below sets
            ' no Enabled value and so keeps the control's default.
            objMenuItemLevel3.Enabled = False
            AddHandler objMenuItemLevel3.Activate, AddressOf ImportExchangers_Click

            'Import, level 3 "Unmatched Streams" 
            objMenuItemLevel3 = New MenuButtonItem(ResourcesUtil.GetString(STR_UNMATCHED_STREAMS_DOTS, 0))
            objMenuItemLevel2.Items.Add(objMenuItemLevel3)
            objMenuItemLevel3.Tag = "ImportUnmatchedStreams"

            AddHandler objMenuItemLevel3.Activate, AddressOf ImportStreams_Click

            'Print
            objMenuItemLevel2 = New MenuButtonItem(ResourcesUtil.GetString(STR_MENU_PRINT, 0))
            objMenuItemLevel2.BeginGroup = True
            objMenuItemLevel2.Shortcut = Shortcut.CtrlP
            AddHandler objMenuItemLevel2.Activate, AddressOf PrintMenu_Click
            objMenuItemLevel2.Image = Framework.My.Resources.ImagesIcone.Print_16x16px
            ' mboolIsPrintable is read only at build time. The menu item and the cmdPrint toolbar
            ' button get the same value, so they start out consistent.
            objMenuItemLevel2.Enabled = mboolIsPrintable
            objMenuItemLevel1.Items.Add(objMenuItemLevel2)
            mfrmMain.cmdPrint.Enabled = mboolIsPrintable

            'Print Preview
            objMenuItemLevel2 = New MenuButtonItem(ResourcesUtil.GetString(STR_PRINT_PREVIEW_SHORTCUT, 0))
            AddHandler objMenuItemLevel2.Activate, AddressOf PrintPreviewMenu_Click
            objMenuItemLevel2.Image = Framework.My.Resources.ImagesIcone.PrintPreview_16x16px
            objMenuItemLevel2.Enabled = mboolIsPrintable
            objMenuItemLevel1.Items.Add(objMenuItemLevel2)
            ' ButtonItem5 is the toolbar button that InitializeToolBarEventHandlers routes to
            ' PrintPreviewMenu_Click, so it mirrors the menu item's enabled state.
            mfrmMain.ButtonItem5.Enabled = mboolIsPrintable

            'Exit
            objMenuItemLevel2 = New MenuButtonItem(ResourcesUtil.GetString(STR_EXIT, 0))
            AddHandler objMenuItemLevel2.Activate, AddressOf ExitMenu_Click
            objMenuItemLevel1.Items.Add(objMenuItemLevel2)

            mfrmMain.MenuBar2.Items.Add(objMenuItemLevel1)

            'load information about open tollbars
            mfrmMain.SandBarManager1.GetToolBars()

            ' View menu. Its Tag "View" identifies it among the top-level items.
            objMenuItemLevel1 = New MenuBarItem(ResourcesUtil.GetString(STR_MENU_VIEW, 0))

            objMenuItemLevel1.Tag = "View"
            mfrmMain.MenuBar2.Items.Add(objMenuItemLevel1)

            ' Held in a field so the check mark can be changed after the build. It starts from the
            ' visibility manager's current error-list state.
            mobjMenuErrorListItem = New MenuButtonItem(ResourcesUtil.GetString(STR_MENU_ERROR_LIST, 0))
            mobjMenuErrorListItem.Checked = mobjVisibilityManager.ErrorListVisible
            objMenuItemLevel1.Items.Add(mobjMenuErrorListItem)
            ' Every View and Toolbars item shares MenuViewItemClick. The items differ only by
            ' their Tag values, such as "objErrorList" and "objStandard".
            AddHandler mobjMenuErrorListItem.Activate, AddressOf MenuViewItemClick
            mobjMenuErrorListItem.Tag = "objErrorList"

            objMenuItemLevel2 = New MenuButtonItem(ResourcesUtil.GetString(STR_TOOLBARS, 0))
            objMenuItemLevel1.Items.Add(objMenuItemLevel2)
            objMenuItemLevel2.BeginGroup = True
            objMenuItemLevel2.Tag = "Toolbars"

            mobjMenuStandardItem = New MenuButtonItem(ResourcesUtil.GetString(STR_STANDARD, 0))
            objMenuItemLevel2.Items.Add(mobjMenuStandardItem)
            mobjMenuStandardItem.Tag = "objStandard"
            ' The toolbar items start checked whatever the toolbars' actual visibility is.
            ' Visibility changes are reported through the VisibleChanged handlers wired in
            ' InitializeToolBarEventHandlers.
            mobjMenuStandardItem.Checked = True
            AddHandler mobjMenuStandardItem.Activate, AddressOf MenuViewItemClick


            mobjMenuBoilerItem = New MenuButtonItem(ResourcesUtil.GetString(STR_MENU_BOILER, 0))
            objMenuItemLevel2.Items.Add(mobjMenuBoilerItem)
            mobjMenuBoilerItem.Tag = "objBoiler"
            mobjMenuBoilerItem.Checked = True
            AddHandler mobjMenuBoilerItem.Activate, AddressOf MenuViewItemClick


            mobjMenuCompressedAirItem = New MenuButtonItem(ResourcesUtil.GetString(STR_MENU_COMPRESSED_AIR, 0))
            objMenuItemLevel2.Items.Add(mobjMenuCompressedAirItem)
            mobjMenuCompressedAirItem.Tag = "objCompressedAir"
            mobjMenuCompressedAirItem.Checked = True
            AddHandler mobjMenuCompressedAirItem.Activate, AddressOf MenuViewItemClick

            mobjMenuRefrigerationItem = New MenuButtonItem(ResourcesUtil.GetString(STR_MENU_REFRIGERATION, 0))
            objMenuItemLevel2.Items.Add(mobjMenuRefrigerationItem)
            mobjMenuRefrigerationItem.Tag = "objRefrigeration"
            mobjMenuRefrigerationItem.Checked = True
            AddHandler mobjMenuRefrigerationItem.Activate, AddressOf MenuViewItemClick

            ' GetString is called here without the second argument used on most other items.
            mobjMenuThermalEquipmentItem = New MenuButtonItem(ResourcesUtil.GetString(STR_THERMAL_EQUIPMENT))
            objMenuItemLevel2.Items.Add(mobjMenuThermalEquipmentItem)
            mobjMenuThermalEquipmentItem.Tag = "objThermalEquipment"
            mobjMenuThermalEquipmentItem.Checked = True
            mobjMenuThermalEquipmentItem.Visible = True
            ' The later assignment wins, so the thermal-equipment toolbar item ends up hidden even
            ' though it is checked and wired.
            mobjMenuThermalEquipmentItem.Visible = False
            AddHandler mobjMenuThermalEquipmentItem.Activate, AddressOf MenuViewItemClick


            objMenuItemLevel2 = New MenuButtonItem(ResourcesUtil.GetString(STR_START_PAGE, 0))
            objMenuItemLevel2.BeginGroup = True
            objMenuItemLevel1.Items.Add(objMenuItemLevel2)
            ' ShowStartPage serves both as this item's handler and as a direct call from
            ' NewMenu_Click.
            AddHandler objMenuItemLevel2.Activate, AddressOf ShowStartPage
            objMenuItemLevel2.Tag = "objStartPage"

            'tools
            objMenuItemLevel1 = New MenuBarItem(ResourcesUtil.GetString(STR_MENU_TOOLS, 0))
            mfrmMain.MenuBar2.Items.Add(objMenuItemLevel1)
            objMenuItemLevel1.Tag = "Tools"

            'Plant Information button
            mobjInsertMenuItem = New MenuButtonItem(ResourcesUtil.GetString(STR_MENU_PLANT_INFORMATION_DOTS, 0))
            AddHandler mobjInsertMenuItem.Activate, AddressOf PlantInformation_Click
            mobjInsertMenuItem.Tag = "PlantInformations"
            mobjInsertMenuItem.Image = Framework.My.Resources.ImagesIcone.GeneralInformation_16x16px
            objMenuItemLevel1.Items.Add(mobjInsertMenuItem)

            mobjInsertMenuItem = New MenuButtonItem(ResourcesUtil.GetString(STR_GENERATE_REPORT, 0))
            mobjInsertMenuItem.BeginGroup = True
            mobjInsertMenuItem.Tag = "Generate Project Report"
            AddHandler mobjInsertMenuItem.Activate, AddressOf GenerateProjectReport_Click
            mobjInsertMenuItem.Image = Framework.My.Resources.ImagesIcone.pdf_16x16px
            objMenuItemLevel1.Items.Add(mobjInsertMenuItem)

            mobjInsertMenuItem = New MenuButtonItem(ResourcesUtil.GetString(STR_OPTIONS_DOTS, 0))
            mobjInsertMenuItem.BeginGroup = True
            mobjInsertMenuItem.Tag = "Options"
            AddHandler mobjInsertMenuItem.Activate, AddressOf ShowOptionsDialog
            objMenuItemLevel1.Items.Add(mobjInsertMenuItem)

            'window
            objMenuItemLevel1 = New MenuBarItem(ResourcesUtil.GetString(STR_MENU_WINDOW, 0))
            mfrmMain.MenuBar2.Items.Add(objMenuItemLevel1)

            'close all
            objMenuItemLevel2 = New MenuButtonItem(ResourcesUtil.GetString(STR_MENU_CLOSE_ALL, 0))
            ' This handler belongs to the form itself, not to the controller.
            AddHandler objMenuItemLevel2.Activate, AddressOf mfrmMain.CloseAll_OnClick
            objMenuItemLevel1.Items.Add(objMenuItemLevel2)

            ' The Help menu is filled before it is added to the menu bar. It is the last top-level
            ' menu.
            objMenuItemLevel1 = New MenuBarItem(ResourcesUtil.GetString(STR_MENU_HELP, 0))
            objMenuItemLevel1.Visible = True

            objMenuItemLevel2 = New MenuButtonItem(ResourcesUtil.GetString(STR_INTEGRATION_HELP, 0))
            ' The help icon comes from this project's own resources, unlike the Framework icons
            ' used elsewhere.
            objMenuItemLevel2.Image = My.Resources.Help
            objMenuItemLevel2.Shortcut = Shortcut.F1
            AddHandler objMenuItemLevel2.Activate, AddressOf IntegrationHelp_OnClick
            objMenuItemLevel1.Items.Add(objMenuItemLevel2)


            objMenuItemLevel2 = New MenuButtonItem(ResourcesUtil.GetString(STR_MENU_ABOUT, 0))
            AddHandler objMenuItemLevel2.Activate, AddressOf About_OnClick
            objMenuItemLevel1.Items.Add(objMenuItemLevel2)


            mfrmMain.MenuBar2.Items.Add(objMenuItemLevel1)

            'set the language of the interface items
            'controls on the main form
            mfrmMain.DockableWindowCase.Text = ResourcesUtil.GetString(STR_NAVIGATION_PANE)
            mfrmMain.DockableWindowErrorList.Text = ResourcesUtil.GetString(STR_ERROR_LIST)

            'toolbar buttons in the standard toolbar
            mfrmMain.cmdNew.ToolTipText = ResourcesUtil.GetString(STR_NEW, 0)
            mfrmMain.cmdOpen.ToolTipText = ResourcesUtil.GetString(STR_OPEN, 0)
            mfrmMain.cmdSave.ToolTipText = ResourcesUtil.GetString(STR_SAVE, 0)
            ' The print button's tooltip is read through the STR_PRINT_PREVIEW id declared in this
            ' file.
            mfrmMain.cmdPrint.ToolTipText = ResourcesUtil.GetString(STR_PRINT_PREVIEW, 0)
            mfrmMain.cmdHelp.ToolTipText = ResourcesUtil.GetString(STR_INTEGRATION_HELP)

            'Set initial disabled equipment visibility
            RefreshEnabledStatusInMenuEquipment()
        End If
    End Sub

    ''' <summary>
    ''' Initializes FileOpenHandlers of the main form
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeToolBarEventHandlers()
        ' Like InitializeMenuBar, this does nothing until the main form exists.
        If mfrmMain IsNot Nothing Then
            ' The toolbar buttons share the menu items' handlers, so a button and its menu item
            ' run identical code. AddHandler adds a further subscription on each call, so this
            ' method is meant to run once per form.
            AddHandler mfrmMain.cmdNew.Activate, AddressOf NewMenu_Click
            AddHandler mfrmMain.cmdOpen.Activate, AddressOf OpenMenu_Click
            AddHandler mfrmMain.cmdSave.Activate, AddressOf SaveMenu_Click
            AddHandler mfrmMain.cmdPrint.Activate, AddressOf PrintMenu_Click
            AddHandler mfrmMain.ButtonItem5.Activate, AddressOf PrintPreviewMenu_Click
            ' Each toolbar's VisibleChanged event has its own handler in this controller.
            AddHandler mfrmMain.ToolBarStandard.VisibleChanged, AddressOf StandardToolbar_VisibilityChanged
            AddHandler mfrmMain.ToolBarBoiler.VisibleChanged, AddressOf BoilerToolbar_VisibilityChanged
            AddHandler mfrmMain.ToolBarRefrigeration.VisibleChanged, AddressOf RefrigerationToolbar_VisibilityChanged
            AddHandler mfrmMain.ToolBarCompressedAir.VisibleChanged, AddressOf CompressedAirToolbar_VisibilityChanged
            AddHandler mfrmMain.ToolBarThermalEquipment.VisibleChanged, AddressOf ThermalEquipment_VisibilityChanged
        End If
    End Sub

#End Region

#Region "Project management : new, open, save"

    ''' <summary>
    ''' Creates a new HeatRecovery project
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub NewProject()
        'uses the protocol of handling events with an empty EventArgs input
        NewMenu_Click(Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Opens a project by reusing the menu handler. A Nothing sender and EventArgs.Empty stand in
    ''' for a real menu event.
    ''' </summary>
    Public Overrides Sub OpenProject()
        'uses the protocol of handling events with an empty EventArgs input
        OpenMenu_Click(Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Handles the event arguments of the Click event of the New item in the menu bar.
    ''' This procedure creates a new empty window. 
    ''' </summary>
    ''' <param name="sender">The object from which the procecedure is called</param>
    ''' <param name="e">The information transported by an Object which informs that a new project must be created.</param>
    ''' <remarks></remarks>
    Private Sub NewMenu_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Any answer other than Cancel continues, so choosing not to save still discards the
        ' current project and starts a new one.
        If NeedSaving() <> DialogResult.Cancel Then
            ' The old workspace and its tabbed documents are torn down before any controller is
            ' reinitialized, so no window of the previous project stays open on the new state.
            CleanWorkspace()
            CloseAllTabbedDocument()
            ' Clearing the path leaves the new project unbound to the previously opened file.
            mstrDefaultFilePath = ""
            'Initialize the General Information form
            InitializeGeneralInformations()
            InitializePinchIIController()
            InitializeModuleGlobalController()
            InitializeHeatRecoveryController()
            InitializeProcessStreamController()
            InitializeRefrigerationController()
            InitializeBoilerController()
            InitializeCompressedAirController()
            InitializeThermalEquipmentController()
            If Not mfrmMain.NaviBar1 Is Nothing Then 'Do not change the navigation to ALL... when calling New Menu
                Dim intValue As Integer
                ' InitializeNavigationPane(True) can change how many large buttons are shown, so
                ' the current count is saved and restored. For example, if 3 large buttons were
                ' visible before, 3 are visible afterwards. The NaviBar1 check skips this when the
                ' bar does not exist.
                intValue = mfrmMain.NaviBar1.VisibleLargeButtons
                InitializeNavigationPane(True)
                mfrmMain.NaviBar1.VisibleLargeButtons = intValue
            End If
            ' Trees, title and error list are refreshed only after all controllers are rebuilt, so
            ' they show the new empty project.
            RefreshTrees()
            UpdateApplicationMainTitle()
            ClearErrorList()
            ' Disabled-equipment state is recomputed for each of the five equipment types.
            RefreshDisabledEquipment(Integration.Framework.BaseFramework.BaseEquipmentType.Refrigeration)
            RefreshDisabledEquipment(Integration.Framework.BaseFramework.BaseEquipmentType.BoilerSteamSystem)
            RefreshDisabledEquipment(Integration.Framework.BaseFramework.BaseEquipmentType.CompressedAir)
            RefreshDisabledEquipment(Integration.Framework.BaseFramework.BaseEquipmentType.ThermalEquipment)
            RefreshDisabledEquipment(Integration.Framework.BaseFramework.BaseEquipmentType.Materials)
            'Initial system of units
            RestoreDefaultUnitsSetting()
            ' The start page is shown first, then General Information at index 0.
            ShowStartPage(Nothing, EventArgs.Empty)
            ShowGeneralInformations(0)
            ' The hash code is taken last, after every reset step, so it reflects the fresh
            ' project. The HX-tool altered flag is cleared together with it.
            mboolIsHxToolAltered = False
            mintApplicationHashCode = Me.GetApplicationHashCode()
            ' A full collection is forced after the previous project's objects have been dropped.
            System.GC.Collect()
        End If
    End Sub
#End Region

End Class
