' Builds and keeps up the main window's docking layout, its navigation pane of module bands, the
' equipment trees and the error list. InitializerDockingMenu places the error log form in its
' dockable window. InitializeNavigationPane builds the bands from each module controller's
' toolbox, copy box and tree, creating any controller that is still Nothing. Tree change events
' from the controllers lead to RefreshTrees, which rebuilds each module tree and then the global
' tree held by the general information controller. Validation results come in through AddErrorLog
' as stacks and become list rows tagged with their equipment type, after which the tab title count
' and the tab icon are worked out again. Two flags stop the event handlers from acting while the
' menu is being set up or while code selects a band.
Imports System.Windows.Forms
Imports GalviNor.Integration.BoilerRoomController
Imports GalviNor.Integration.ErrorLogMgr
Imports GalviNor.Integration.Framework
Imports GalviNor.Integration.Framework.Boiler_Room
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Compression
Imports GalviNor.Integration.Framework.GeneralInfo
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery
Imports GalviNor.Integration.Framework.HeatExchange.PinchII
Imports GalviNor.Integration.Framework.Refrigeration
Imports GalviNor.Integration.Framework.ToolsOptions
Imports Northwoods.GoWPF
Imports GalviNor.Integration.Framework.BaseFramework.ImagesManager
Imports System.windows.media
Imports GalviNor.Integration.Framework.Controller
Imports GalviNor.Integration.Framework.ThermalEquipment
Imports GalviNor.Integration.Framework.ThermalEquipmentApplicationForm
Imports Guifreaks.NavigationBar
Imports GalviNor.Integration.Framework.ThermalEquipmentNetwork
Imports TD.SandBar
Imports TD.SandDock
Imports System.Drawing
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.Controller.Comments

Partial Public Class MainController
    Inherits BaseMainController
    Implements IDisposable


#Region "Contollers"
    'Utility Controller

#End Region

#Region "Docking Menu"
    ''' <summary>
    ''' Wires the error log into the error list window and hooks the closing handlers; the layout is
    ''' loaded from the docking config first.
    ''' </summary>
    Private Sub InitializerDockingMenu()
        ' While this flag is set, OnHiddingContent ignores Closing events, so windows closed while
        ' the layout is set up do not change the saved visibility.
        mboolIsInitializingMenu = True
        'If there no information about which dockcontrol was docked and where, load the default docking.
        LoadDockingConfigFile()
        ' The error log form is created on demand here, so the window below always has a form to
        ' host.
        If mfrmErrorLog Is Nothing Then
            'The error log should not be null until the program is terminating.
            InitializerErrorLog()
        End If
        mfrmErrorLog.Dock = DockStyle.Fill

        ' Clearing first leaves the error log as the only control in the window, even when this
        ' runs more than once.
        mfrmMain.DockableWindowErrorList.Controls.Clear()
        mfrmMain.DockableWindowErrorList.Controls.Add(mfrmErrorLog)
        'Set init visiblity

        AddHandler mfrmMain.DockableWindowCase.Closing, AddressOf OnHiddingContent
        AddHandler mfrmMain.DockableWindowErrorList.Closing, AddressOf OnHiddingContent
        ' The menu check mark starts from the stored visibility, so it matches what
        ' RefreshDockingVisibility will show.
        mobjMenuErrorListItem.Checked = mobjVisibilityManager.ErrorListVisible
        mfrmMain.DockableWindowCase.Select()
        mboolIsInitializingMenu = False
    End Sub


    ''' <summary>
    ''' Turns a user closing a dockable window into a visibility setting, which
    ''' RefreshDockingVisibility and the menu check mark read back later.
    ''' </summary>
    Private Sub OnHiddingContent(sender As Object, e As DockControlClosingEventArgs)
        ' Events raised during InitializerDockingMenu are skipped so the setup itself cannot
        ' change the settings.
        If TypeOf sender Is DockableWindow AndAlso Not mboolIsInitializingMenu Then
            If sender.Equals(mfrmMain.DockableWindowCase) Then
                mobjVisibilityManager.PlantTreeVisible = True
            ElseIf sender.Equals(mfrmMain.DockableWindowErrorList) Then
                mobjVisibilityManager.ErrorListVisible = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Applies the visibility manager to the windows: the case window is opened on every call, and
    ''' the error list is opened or closed to match ErrorListVisible.
    ''' </summary>
    Private Sub RefreshDockingVisibility()
        If mfrmMain IsNot Nothing AndAlso mobjVisibilityManager IsNot Nothing Then
            mfrmMain.DockableWindowCase.Open()
            If mobjVisibilityManager.ErrorListVisible Then
                mfrmMain.DockableWindowErrorList.Open()
            Else
                mfrmMain.DockableWindowErrorList.Close()
            End If
            ' The menu item can still be Nothing early in startup, so it is only synced once it
            ' exists.
            If mobjMenuErrorListItem IsNot Nothing Then
                mobjMenuErrorListItem.Checked = mobjVisibilityManager.ErrorListVisible
            End If
        End If

    End Sub

    Private Sub ActiveTabbedDocumentChanged(ByVal TabName As String)
    End Sub

#End Region

    ''' <summary>
    ''' Resource ids passed to ResourcesUtil.GetString; the captions built from them also act as the
    ''' keys that NavigationPane_TabChanged matches against.
    ''' </summary>
    Private Const STR_COMPRESSED_AIR As Integer = 524
    Private Const STR_REFRIGERATION As Integer = 525
    Private Const STR_PLANT_INFORMATION As Integer = 556
    'copy controls
    Private Const STR_COPY As Integer = 558
    Private Const STR_PINCH_ANALYSIS As Integer = 8019

#Region "Navigation Pane "

    ''' <summary>
    ''' Creates one band per module in a fixed order: plant information, boilers, refrigeration,
    ''' compressed air, pinch analysis. SelectNavigationPaneTab depends on these positions (0 to 4).
    ''' With Reinitialize set, the old bands are removed and disposed first, and the controllers are
    ''' asked to rebuild their boxes.
    ''' </summary>
    Private Sub InitializeNavigationPane(Optional Reinitialize As Boolean = False)
        ' Returns without doing anything if the form or its bar does not exist yet.
        If mfrmMain Is Nothing OrElse mfrmMain.NaviBar1 Is Nothing Then
            Exit Sub
        End If
        If Reinitialize Then
            Dim NavigationPaneTab As NaviBand = Nothing
            If mfrmMain.NaviBar1.Bands IsNot Nothing Then
                ' Works from the last band to the first, so removing a band does not shift the
                ' index of the bands still to be removed.
                For I As Integer = mfrmMain.NaviBar1.Bands.Count - 1 To 0 Step -1
                    NavigationPaneTab = mfrmMain.NaviBar1.Bands(I)
                    mfrmMain.NaviBar1.RemoveBand(NavigationPaneTab)
                    NavigationPaneTab.Dispose()
                Next
            End If
        End If
        ' Runs on both paths, so a first build also starts from an empty bar.
        mfrmMain.NaviBar1.Bands.Clear()

        ' Each module controller is created only when it is missing; once created it is reused,
        ' and a rebuild only asks it for new boxes.
        If mobjGeneralInformations Is Nothing Then InitializeGeneralInformations()
        Dim lstResult As New List(Of Control)
        ' Each band holds the same three group boxes (toolbox, copy box, tree); the Size values
        ' set the height each group box starts with.
        lstResult.Add(NavigationPaneBuilder.CreateGroupBox(ResourcesUtil.GetString(6410), mobjGeneralInformations.CreateControllerToolBox(Reinitialize), New Size(100, 130)))
        lstResult.Add(NavigationPaneBuilder.CreateGroupBox(ResourcesUtil.GetString(STR_COPY), mobjGeneralInformations.CreateControllerCopyBox(Reinitialize), New Size(100, 85)))
        lstResult.Add(NavigationPaneBuilder.CreateGroupBox(ResourcesUtil.GetString(30001), mobjGeneralInformations.InitializeControllerTree(), New Size(100, 100)))
        NavigationPaneBuilder.CreateNavigationPaneTab(mfrmMain.NaviBar1, ResourcesUtil.GetString(STR_PLANT_INFORMATION), EquipmentTypetoImage(BaseEquipmentType.GeneralInformations, enumImageSize.SIZE_16x16), EquipmentTypetoImage(BaseEquipmentType.GeneralInformations, enumImageSize.SIZE_32x32), lstResult)

        If mobjBoilerController Is Nothing Then InitializeBoilerController()
        lstResult = New List(Of Control)
        lstResult.Add(NavigationPaneBuilder.CreateGroupBox(ResourcesUtil.GetString(30000), mobjBoilerController.CreateControllerToolBox(Reinitialize), New Size(100, 210)))
        lstResult.Add(NavigationPaneBuilder.CreateGroupBox(ResourcesUtil.GetString(STR_COPY), mobjBoilerController.CreateControllerCopyBox(Reinitialize), New Size(100, 85)))
        lstResult.Add(NavigationPaneBuilder.CreateGroupBox(ResourcesUtil.GetString(30001), mobjBoilerController.PopulateControllerTree(), New Size(100, 300)))
        NavigationPaneBuilder.CreateNavigationPaneTab(mfrmMain.NaviBar1, ResourcesUtil.GetString(STR_BOILERS), EquipmentTypetoImage(BaseEquipmentType.Boiler, enumImageSize.SIZE_16x16), EquipmentTypetoImage(BaseEquipmentType.Boiler, enumImageSize.SIZE_32x32), lstResult)

        If mobjRefrigerationController Is Nothing Then InitializeRefrigerationController()
        lstResult = New List(Of Control)
        lstResult.Add(NavigationPaneBuilder.CreateGroupBox(ResourcesUtil.GetString(30000), mobjRefrigerationController.CreateControllerToolBox(Reinitialize), New Size(100, 210)))
        lstResult.Add(NavigationPaneBuilder.CreateGroupBox(ResourcesUtil.GetString(STR_COPY), mobjRefrigerationController.CreateControllerCopyBox(Reinitialize), New Size(100, 85)))
        lstResult.Add(NavigationPaneBuilder.CreateGroupBox(ResourcesUtil.GetString(30001), mobjRefrigerationController.PopulateControllerTree(), New Size(100, 300)))
        NavigationPaneBuilder.CreateNavigationPaneTab(mfrmMain.NaviBar1, ResourcesUtil.GetString(STR_REFRIGERATION), EquipmentTypetoImage(BaseEquipmentType.RefrigerationSystem, enumImageSize.SIZE_16x16), EquipmentTypetoImage(BaseEquipmentType.RefrigerationSystemPhysicalStructure, enumImageSize.SIZE_32x32), lstResult)

        If mobjCompressionController Is Nothing Then InitializeCompressedAirController()
        lstResult = New List(Of Control)
        lstResult.Add(NavigationPaneBuilder.CreateGroupBox(ResourcesUtil.GetString(30000), mobjCompressionController.CreateControllerToolBox(Reinitialize), New Size(100, 210)))
        lstResult.Add(NavigationPaneBuilder.CreateGroupBox(ResourcesUtil.GetString(STR_COPY), mobjCompressionController.CreateControllerCopyBox(Reinitialize), New Size(100, 85)))
        lstResult.Add(NavigationPaneBuilder.CreateGroupBox(ResourcesUtil.GetString(30001), mobjCompressionController.PopulateControllerTree(), New Size(100, 300)))
        NavigationPaneBuilder.CreateNavigationPaneTab(mfrmMain.NaviBar1, ResourcesUtil.GetString(STR_COMPRESSED_AIR), EquipmentTypetoImage(BaseEquipmentType.CompressedAirSystem, enumImageSize.SIZE_16x16), EquipmentTypetoImage(BaseEquipmentType.CompressedAirPhysicalStructure, enumImageSize.SIZE_32x32), lstResult)

        'pinch Analysis
        If mobjPinchIIController Is Nothing Then InitializePinchIIController()
        lstResult = New List(Of Control)
        ' The pinch band differs from the others: it has a projects box, an "others" box and a
        ' networks tree in place of toolbox and copy box.
        lstResult.Add(NavigationPaneBuilder.CreateGroupBox(ResourcesUtil.GetString(7134), mobjPinchIIController.CreateProjectsBox(Reinitialize), New Size(100, 100)))
        lstResult.Add(NavigationPaneBuilder.CreateGroupBox(ResourcesUtil.GetString(30005), mobjPinchIIController.CreateOthersBox(Reinitialize), New Size(100, 80)))
        Dim objNetworksTree As Control = Nothing
        Try
            objNetworksTree = mobjPinchIIController.CreateNetworksTree
        Catch ex As IO.FileNotFoundException
            ' The networks tree is a WPF control: without WPF (Mono) its group stays empty.
        End Try
        ' When the networks tree could not be built, objNetworksTree is still Nothing and is
        ' passed on as it is.
        lstResult.Add(NavigationPaneBuilder.CreateGroupBox(ResourcesUtil.GetString(13021), objNetworksTree, New Size(100, 300)))
        NavigationPaneBuilder.CreateNavigationPaneTab(mfrmMain.NaviBar1, ResourcesUtil.GetString(STR_PINCH_ANALYSIS), EquipmentTypetoImage(BaseEquipmentType.PinchProject, enumImageSize.SIZE_16x16), EquipmentTypetoImage(BaseEquipmentType.PinchAnalysis, enumImageSize.SIZE_32x32), lstResult)

        'End pinch analysis
        If Reinitialize = False Then PopulateGlobalTree()

        ' A module that adds, renames or removes equipment tells it through ControllerTreeChanged:
        ' the trees of the pane are drawn again.
        For Each objController As Framework.BaseFramework.Controller.IController In GetAllControllers()
            ' Removing the handler before adding it means repeated calls still leave one
            ' subscription, so one tree change triggers RefreshTrees only once.
            If TypeOf objController Is Framework.BaseFramework.Controller.IUITreeController Then
                RemoveHandler CType(objController, Framework.BaseFramework.Controller.IUITreeController).ControllerTreeChanged, AddressOf RefreshTrees
                AddHandler CType(objController, Framework.BaseFramework.Controller.IUITreeController).ControllerTreeChanged, AddressOf RefreshTrees
            End If
        Next

        ' Band 0 is the plant information band, the first one added above.
        mfrmMain.NaviBar1.ActiveBand = mfrmMain.NaviBar1.Bands(0)
        mfrmMain.ChangeRender()

    End Sub

    ''' <summary>
    ''' Builds the plant-wide tree: a root node for each of boilers, refrigeration and compressed
    ''' air, each with a room-level context menu, followed by the heat recovery node. The list is
    ''' handed to the general information controller to show.
    ''' </summary>
    Private Sub PopulateGlobalTree()
        Dim lstTreeNodes = New List(Of TreeNode)
        If mobjGeneralInformations Is Nothing Then InitializeGeneralInformations()

        'Boilers 
        Dim rootBoiler As New TreeNode
        lstTreeNodes.Add(rootBoiler)
        rootBoiler.Text = ResourcesUtil.GetString(STR_BOILERS)
        rootBoiler.ContextMenuStrip = GenerateContextMenu_LevelRoom(BaseEquipmentType.BoilerRoom)
        ' A module controller that does not exist yet still gets its root node, just with no
        ' children; only the heat recovery controller is created here if missing.
        If mobjBoilerController IsNot Nothing Then
            TreeViewHelper.AddRangeTo(rootBoiler, mobjBoilerController.PopulateControllerNodes(False))
        End If
        'Refrigeration 
        Dim rootRefrigeration As New TreeNode
        lstTreeNodes.Add(rootRefrigeration)
        rootRefrigeration.Text = ResourcesUtil.GetString(STR_REFRIGERATION)
        rootRefrigeration.ContextMenuStrip = GenerateContextMenu_LevelRoom(BaseEquipmentType.RefrigerationRoom)
        If mobjRefrigerationController IsNot Nothing Then
            TreeViewHelper.AddRangeTo(rootRefrigeration, mobjRefrigerationController.PopulateControllerNodes(False))
        End If

        'Compression 
        Dim rootCompression As New TreeNode
        lstTreeNodes.Add(rootCompression)
        rootCompression.Text = ResourcesUtil.GetString(STR_COMPRESSED_AIR)
        rootCompression.ContextMenuStrip = GenerateContextMenu_LevelRoom(BaseEquipmentType.MainRoom)
        If mobjCompressionController IsNot Nothing Then
            TreeViewHelper.AddRangeTo(rootCompression, mobjCompressionController.PopulateControllerNodes(False))
        End If
        'heat Recovery nodes
        lstTreeNodes.Add(GetUtilityHeatRecoveryNode)


        mobjGeneralInformations.UpdateControllerTree(lstTreeNodes)
    End Sub

    ''' <summary>
    ''' Creates the heat recovery controller on first use, so the global tree always gets a heat
    ''' recovery node.
    ''' </summary>
    Public Overrides Function GetUtilityHeatRecoveryNode() As TreeNode
        If mobjHeatRecoveryController Is Nothing Then
            InitializeHeatRecoveryController()
        End If
        Return mobjHeatRecoveryController.PopulateHeatRecoveryNode()
    End Function

    Private Sub InitializerArborescence()
        RefreshTrees()
    End Sub


    ''' <summary>
    ''' Rebuilds each module's own tree first, then the global tree, which is built from those same
    ''' controllers' nodes. The thermal equipment controller is only created here; its tree is not
    ''' populated.
    ''' </summary>
    Public Overrides Sub RefreshTrees()
        If mobjBoilerController Is Nothing Then InitializeBoilerController()
        mobjBoilerController.PopulateControllerTree()
        If mobjRefrigerationController Is Nothing Then
            InitializeRefrigerationController()
        End If
        mobjRefrigerationController.PopulateControllerTree()
        If mobjCompressionController Is Nothing Then
            InitializeCompressedAirController()
        End If
        mobjCompressionController.PopulateControllerTree()
        If mobjThermalEquipmentController Is Nothing Then
            InitializeThermalEquipmentController()
        End If
        PopulateGlobalTree()
    End Sub


    ''' <summary>
    ''' Shows the default form of the module whose band the user chose. The band is identified by
    ''' its localized caption, so each case must use the same resource id as its band in
    ''' InitializeNavigationPane.
    ''' </summary>
    Private Sub NavigationPane_TabChanged(ByVal SelectedTab As String)
        ' Returns at once while SelectNavigationPaneTab is changing the band, so selecting a band
        ' from code does not also open the module's default form.
        If mboolIsSelectingNavigationPaneTab Then Return
        Select Case SelectedTab
            ' The plant information band opens no form.
            Case ResourcesUtil.GetString(STR_PLANT_INFORMATION)
            Case ResourcesUtil.GetString(STR_REFRIGERATION)
                If mobjRefrigerationController IsNot Nothing Then mobjRefrigerationController.ShowDefaultForm()
            Case ResourcesUtil.GetString(STR_BOILERS) 'Boiler
                If mobjBoilerController IsNot Nothing Then mobjBoilerController.ShowDefaultForm()
            Case ResourcesUtil.GetString(STR_COMPRESSED_AIR)
                If mobjCompressionController IsNot Nothing Then mobjCompressionController.ShowDefaultForm()
            Case ResourcesUtil.GetString(STR_PINCH_ANALYSIS)
                ' For pinch analysis the global module view is shown, not a default form from the
                ' controller.
                If mobjPinchIIController IsNot Nothing Then ShowModuleGlobal()
            Case ResourcesUtil.GetString(STR_THERMAL_EQUIPMENT)
                If mobjThermalEquipmentController IsNot Nothing Then
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Maps a module to the index of its band, following the order in InitializeNavigationPane; for
    ''' example Refrigeration is index 2 because it was the third band added.
    ''' </summary>
    Public Overrides Sub SelectNavigationPaneTab(ByVal Tab As enumModuleType)
        ' The flag is set around the change of ActiveBand so that NavigationPane_TabChanged
        ' ignores the switch.
        mboolIsSelectingNavigationPaneTab = True
        Select Case Tab
            Case enumModuleType.GeneralInformations
                mfrmMain.NaviBar1.ActiveBand = mfrmMain.NaviBar1.Bands(0)
            Case enumModuleType.Refrigeration
                mfrmMain.NaviBar1.ActiveBand = mfrmMain.NaviBar1.Bands(2)
            Case enumModuleType.Boilers
                mfrmMain.NaviBar1.ActiveBand = mfrmMain.NaviBar1.Bands(1)
            Case enumModuleType.CompressedAirSystem
                mfrmMain.NaviBar1.ActiveBand = mfrmMain.NaviBar1.Bands(3)
            Case enumModuleType.PinchAnalysis
                mfrmMain.NaviBar1.ActiveBand = mfrmMain.NaviBar1.Bands(4)
            Case enumModuleType.ThermalEquipmentConfig
                ' The thermal equipment has no band of its own among the five built: the pane stays
                ' on the band shown.
                If mfrmMain.NaviBar1.Bands.Count > 5 Then mfrmMain.NaviBar1.ActiveBand = mfrmMain.NaviBar1.Bands(5)
        End Select
        mboolIsSelectingNavigationPaneTab = False
    End Sub

#End Region

#Region "Error Log"
    ''' <summary>
    ''' Reads the stack as groups: an item with an empty Comment names an object, and the items
    ''' popped after it are that object's messages. For example, with H1, E1, E2, H2, E3 from the
    ''' top: rows whose name column equals H1's name are removed, then E1 and E2 are added; H2 is
    ''' pushed back, so its rows are replaced by E3. The header items themselves never become rows.
    ''' </summary>
    Public Overrides Sub AddErrorLog(ByVal ValidationItems As Stack(Of ValidationItem))
        ' Without the error log form the stack is left as it was passed in.
        If mfrmErrorLog Is Nothing Then Return
        While ValidationItems.Count > 0
            Dim ValidatorItem As ValidationItem
            ValidatorItem = ValidationItems.Pop
            'Delete errors with identical name error object type.
            Dim itemRemove As ListViewItem
            For Each itemRemove In mfrmErrorLog.lvErrorLog.Items
                ' Column 1 holds the object name, so only earlier messages for this same object
                ' are replaced; other objects' rows stay.
                If itemRemove.SubItems(1).Text.Equals(ValidatorItem.Name) Then
                    itemRemove.Remove()
                End If
            Next
            'add new errors
            While ValidationItems.Count > 0
                ValidatorItem = ValidationItems.Pop
                If ValidatorItem.Comment = "" Then
                    'When comment equal "", the error belong to global program execution.
                    ValidationItems.Push(ValidatorItem)
                    ' The next header ends this group; the outer loop pops it again and starts a
                    ' new group.
                    Exit While
                End If
                ' The severity is used as the image index. RefreshErrorListIcon reads ImageIndex
                ' back as an enumSeverity value, so the two must stay in step.
                Dim lviNewErrorLogItem = New ListViewItem("", ValidatorItem.Severity)
                ' The equipment type stored in Tag is what CleanUpErrorLog and
                ' IsErrorLogContainErrorFrom compare against.
                lviNewErrorLogItem.Tag = ValidatorItem.ObjectType
                lviNewErrorLogItem.SubItems.AddRange(ValidatorItem.ToSubItems)
                mfrmErrorLog.lvErrorLog.Items.Add(lviNewErrorLogItem)
            End While

        End While

        ' The title count and the tab icon are worked out again from the whole list, not only from
        ' the rows just added.
        RefreshErrorListTitle()
        RefreshErrorListIcon()
    End Sub

    ''' <summary>
    ''' Removes every row added for the given equipment type, then updates the title and icon. Rows
    ''' with no Tag are kept.
    ''' </summary>
    Public Overrides Sub CleanUpErrorLog(ByVal ObjectType As BaseEquipmentType)
        If mfrmErrorLog IsNot Nothing Then
            Dim lviItem As ListViewItem
            For Each lviItem In mfrmErrorLog.lvErrorLog.Items
                If lviItem.Tag IsNot Nothing AndAlso lviItem.Tag.Equals(ObjectType) Then
                    lviItem.Remove()
                End If
            Next
            RefreshErrorListTitle()
            RefreshErrorListIcon()
        End If
    End Sub

    ''' <summary>
    ''' Removes rows whose name column contains Name as a substring, so "Boiler1" also matches
    ''' "Boiler10". Unlike the other overload, it does not update the title or icon.
    ''' </summary>
    Private Overloads Sub CleanUpErrorLog(ByVal Name As String, ByVal IsProposed As Boolean)
        If mfrmErrorLog IsNot Nothing Then
            Dim lviItem As ListViewItem
            For Each lviItem In mfrmErrorLog.lvErrorLog.Items
                If lviItem IsNot Nothing AndAlso lviItem.SubItems(1).Text.Contains(Name) Then
                    lviItem.Remove()
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Empties the list without updating the title count or the tab icon.
    ''' </summary>
    Private Sub ClearErrorList()
        If mfrmErrorLog IsNot Nothing Then
            mfrmErrorLog.lvErrorLog.Items.Clear()
        End If
    End Sub

#End Region

#Region "Error list GUI initialize and refresher Procesure"
    ''' <summary>
    ''' Opens the form of each selected row's object, using the trimmed name from column 1, which is
    ''' the column AddErrorLog matches on.
    ''' </summary>
    Private Sub ErrorLog_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If TypeOf sender Is System.Windows.Forms.ListView Then
            Dim lvisender As ListView = sender
            Dim lviItem As ListViewItem
            For Each lviItem In lvisender.SelectedItems
                Dim Name As String = TrimEquipmentName(lviItem.SubItems(1).Text)

                ShowForm(Name, False)
            Next
        End If
    End Sub

    ''' <summary>
    ''' The handler is detached from the old form before it is replaced, so the old list no longer
    ''' sends double-clicks here and each list has one subscription.
    ''' </summary>
    Private Sub InitializerErrorLog()
        If mfrmErrorLog IsNot Nothing Then RemoveHandler mfrmErrorLog.lvErrorLog.MouseDoubleClick, AddressOf ErrorLog_MouseDoubleClick
        mfrmErrorLog = New frmErrorLog
        AddHandler mfrmErrorLog.lvErrorLog.MouseDoubleClick, AddressOf ErrorLog_MouseDoubleClick
    End Sub

    ''' <summary>
    ''' Reports whether any row was added for the given module type, using the Tag set in
    ''' AddErrorLog. It reads mfrmErrorLog directly, so the form has to exist when this is called.
    ''' </summary>
    Public Overrides Function IsErrorLogContainErrorFrom(ByVal ModuleType As BaseEquipmentType) As Boolean
        Dim lviError As ListViewItem
        For Each lviError In mfrmErrorLog.lvErrorLog.Items
            If lviError.Tag.Equals(ModuleType) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Shows the row count in the window title, for example three rows give the localized error
    ''' list text followed by "(3)". The tab text copies it, and the column headers are localized
    ''' again on each refresh.
    ''' </summary>
    Private Sub RefreshErrorListTitle()
        If mfrmErrorLog IsNot Nothing AndAlso mfrmMain IsNot Nothing AndAlso mfrmMain.DockableWindowErrorList IsNot Nothing Then
            Dim errorCount As Integer
            errorCount = mfrmErrorLog.lvErrorLog.Items.Count


            mfrmMain.DockableWindowErrorList.Text = ResourcesUtil.GetString(STR_ERROR_LIST) + "(" + errorCount.ToString() + ")"
            mfrmMain.DockableWindowErrorList.TabText = mfrmMain.DockableWindowErrorList.Text
            'Localized text
            mfrmErrorLog.colHead2.Text = ResourcesUtil.GetString(131)
            mfrmErrorLog.colHead3.Text = ResourcesUtil.GetString(132)
        End If
    End Sub

    ''' <summary>
    ''' Picks the tab icon for the most severe entry in the list: error before warning before info,
    ''' and no icon when the list is empty. Severity comes from ImageIndex, which AddErrorLog set
    ''' from ValidationItem.Severity.
    ''' </summary>
    Private Sub RefreshErrorListIcon()
        If mfrmErrorLog IsNot Nothing AndAlso mfrmMain IsNot Nothing AndAlso mfrmMain.DockableWindowErrorList IsNot Nothing Then
            ' A form that is closing cannot take a new tab image, so this returns before reading
            ' the list.
            If mfrmMain.Disposing OrElse mfrmMain.IsDisposed Then Return
            Dim errorFlag = False
            Dim warningFlag = False
            Dim infoFlag = False
            Dim itemList As ListViewItem
            For Each itemList In mfrmErrorLog.lvErrorLog.Items
                Select Case itemList.ImageIndex
                    Case enumSeverity.Errors
                        errorFlag = True
                    Case enumSeverity.Infos
                        infoFlag = True
                    Case enumSeverity.Warning
                        warningFlag = True
                End Select
            Next
            If errorFlag Then
                Dim errorImage As Bitmap
                ' Each refresh makes a new 16x16 bitmap from the icon resource for the tab.
                errorImage = New Bitmap(Framework.My.Resources.ImagesIcone._error.ToBitmap, 16, 16)
                mfrmMain.DockableWindowErrorList.TabImage = errorImage
            ElseIf warningFlag Then
                Dim warningImage As Bitmap
                warningImage = New Bitmap(Framework.My.Resources.ImagesIcone.warning.ToBitmap, 16, 16)
                mfrmMain.DockableWindowErrorList.TabImage = warningImage
            ElseIf infoFlag Then
                Dim infoImage As Bitmap
                infoImage = New Bitmap(Framework.My.Resources.ImagesIcone.info.ToBitmap, 16, 16)
                mfrmMain.DockableWindowErrorList.TabImage = infoImage
            Else
                mfrmMain.DockableWindowErrorList.TabImage = Nothing
            End If
        End If
    End Sub
#End Region

End Class
