' Builds the plant tree's right-click menus at the plant, room, collection and equipment levels,
' keeps toolbar and menu check states in step with a visibility manager, and hands boiler flow,
' maximum temperature and heat recovery stream work to the module sub-controllers. Each menu item
' carries its routing data in its Tag: an equipment name, a module type, or two concatenated
' equipment type strings. Click handlers on this controller or on the main form pick these up.
' Most paths create a sub-controller on first use. The boiler flow calculations instead return
' zero when no boiler controller exists. The visibility handlers are detached before they are
' attached, so the attach routine can run more than once.
Imports GalviNor.Integration.Util.Constants
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Boiler_Room
Imports GalviNor.Integration.Framework.Refrigeration
Imports GalviNor.Integration.Framework.Compression
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Util.Batch
Imports GalviNor.Util
Imports GalviNor.Util.Form
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Physics
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Util.Form
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.Fuel_Cell
Imports GalviNor.Integration.Framework.Heat_Pump

Partial Public Class MainController : Inherits BaseMainController : Implements IDisposable

#Region "Class variables - Forms object"

#End Region

#Region "Class variable - Other"

#End Region

#Region "Language constantes"
    ''' <summary>
    ''' Resource ids for the localized "New ..." label, which takes the equipment type string as its
    ''' argument. GenerateContextMenu_LevelCollection chooses between the two by collection type.
    ''' </summary>
    Private Const STR_NEW_MASCULINE As Integer = 701
    Private Const STR_NEW_FEMININE As Integer = 702
#End Region

    ''' <summary>
    ''' Calls AddErrorLog once for each name variant, each time with a single validation item that
    ''' has an empty message and -1 for both the number and the equipment type. The bare name is
    ''' always sent. The base-suffixed and proposed-suffixed names are sent only when their flags
    ''' are True. For example, Name "B1" with both flags left at their default gives three calls:
    ''' "B1", then "B1" plus the base suffix, then "B1" plus the proposed suffix.
    ''' </summary>
    Public Overrides Sub RemoveItemFromErrorLog(ByVal Name As String, Optional ByVal InBase As Boolean = True, Optional ByVal InProposed As Boolean = True)
        Dim args As New Stack(Of Framework.BaseFramework.ValidationItem)

        args.Push(New Framework.BaseFramework.ValidationItem(Name, "", -1, CType(-1, BaseEquipmentType)))
        AddErrorLog(args)

        If InBase = True Then
            ' A fresh stack is created for each call, so AddErrorLog never receives an item from
            ' an earlier call.
            args = New Stack(Of Framework.BaseFramework.ValidationItem)
            args.Push(New Framework.BaseFramework.ValidationItem(Name & LanguageResources.ResourcesUtil.GetString(STR_BASE_SMALL), "", -1, CType(-1, BaseEquipmentType)))
            AddErrorLog(args)
        End If

        If InProposed = True Then
            args = New Stack(Of Framework.BaseFramework.ValidationItem)
            args.Push(New Framework.BaseFramework.ValidationItem(Name & LanguageResources.ResourcesUtil.GetString(STR_PROPOSED_SMALL), "", -1, CType(-1, BaseEquipmentType)))
            AddErrorLog(args)
        End If
    End Sub

    ''' <summary>
    ''' Generates the context menu.
    ''' </summary>
    ''' <returns>CustomContextMenuStrip.</returns>
    Public Function GenerateContextMenu_PlantLevel() As CustomContextMenuStrip
        ' The plant-level menu is returned with no items.
        Dim oReturn As New CustomContextMenuStrip()

        Return oReturn

    End Function

    ''' <summary>
    ''' Generates the context menu.
    ''' </summary>
    ''' <param name="RoomType">Type of room to generate context menu for.</param>
    ''' <returns>CustomContextMenuStrip.</returns>
    Public Overrides Function GenerateContextMenu_LevelRoom(ByVal RoomType As BaseEquipmentType) As CustomContextMenuStrip
        ' Lets the module controller that matches the room type fill the strip, creating that
        ' controller first if needed. It then appends a Delete item and a Copy submenu that copies
        ' the whole module between base and proposed. Room types other than the three handled here
        ' get only the Delete and Copy items.
        Dim oItem As System.Windows.Forms.ToolStripMenuItem
        Dim oReturn As New CustomContextMenuStrip()

        ' Stays Plant when the room type matches no case. That value then reaches the copy items'
        ' Tag.
        Dim oModuleType As enumModuleType = enumModuleType.Plant

        Select Case RoomType
            Case BaseEquipmentType.KB_Room
                If mobjBoilerController Is Nothing = True Then InitializeBoilerController()
                ' The sub-controller receives the empty strip and returns the strip to use, which
                ' replaces oReturn. Items it adds therefore come before the separator below.
                oReturn = mobjBoilerController.GenerateContextMenu_LevelRoom(oReturn)
                oModuleType = enumModuleType.Boiler
            Case BaseEquipmentType.RS_Room
                If mobjRefrigerationController Is Nothing = True Then InitializeRefrigerationController()
                oReturn = mobjRefrigerationController.GenerateContextMenu_LevelRoom(oReturn)
                oModuleType = enumModuleType.Refrigeration
            Case BaseEquipmentType.Air_Room
                If mobjCompressionController Is Nothing = True Then InitializeCompressedAirController()
                oReturn = mobjCompressionController.GenerateContextMenu_LevelRoom(oReturn)
                oModuleType = enumModuleType.CompressedAir
        End Select

        oReturn.Items.Add(New System.Windows.Forms.ToolStripSeparator)

        oItem = New System.Windows.Forms.ToolStripMenuItem(LanguageResources.ResourcesUtil.GetString(STR_DELETE))
        ' Uses the same two-part "type & module" layout as the collection menu tags, with the room
        ' type in both positions. For KB_Room the tag is the KB_Room type string written twice.
        oItem.Tag = Parser.EquipmentTypeToString(RoomType) & Parser.EquipmentTypeToString(RoomType)
        oItem.Image = Framework.My.Resources.ImagesIcone.DeleteHS
        oReturn.Items.Add(oItem)
        AddHandler oItem.Click, AddressOf DeleteRoom_OnClick

        oReturn.Items.Add(New System.Windows.Forms.ToolStripSeparator)

        oItem = New System.Windows.Forms.ToolStripMenuItem(LanguageResources.ResourcesUtil.GetString(STR_COPY))
        oItem.Image = Framework.My.Resources.ImagesIcone.CopyIco_16x16px
        oReturn.Items.Add(oItem)
        Dim oSubItem As System.Windows.Forms.ToolStripMenuItem
        oSubItem = New System.Windows.Forms.ToolStripMenuItem(LanguageResources.ResourcesUtil.GetString(STR_BASE_TO_PROPOSE))
        ' The form's copy handlers get the module to copy from this Tag. For unmatched room types
        ' they get Plant.
        oSubItem.Tag = oModuleType
        ' Without a main form the copy submenu items are still shown, but no click handler is
        ' attached to them.
        If mfrmMain IsNot Nothing Then
            AddHandler oSubItem.Click, AddressOf mfrmMain.CopyProjectBaseToProposed_OnClick
        End If

        oItem.DropDownItems.Add(oSubItem)
        oSubItem = New System.Windows.Forms.ToolStripMenuItem(LanguageResources.ResourcesUtil.GetString(STR_PROPOSE_TO_BASE))
        oSubItem.Tag = oModuleType
        If mfrmMain IsNot Nothing Then
            AddHandler oSubItem.Click, AddressOf mfrmMain.CopyProjectProposedToBase_OnClick
        End If
        oItem.DropDownItems.Add(oSubItem)

        Return oReturn
    End Function

    ''' <summary>
    ''' Generates the context menu.
    ''' </summary>
    ''' <param name="CollectionType">Type of collection to generate context menu for.</param>
    ''' <param name="ModuleType"></param>
    ''' <returns>CustomContextMenuStrip.</returns>
    Public Overrides Function GenerateContextMenu_LevelCollection(ByVal CollectionType As BaseEquipmentType, ByVal ModuleType As BaseEquipmentType) As CustomContextMenuStrip
        ' Builds a strip with New and Delete items for one equipment collection, followed by a
        ' Copy submenu whose base/proposed handlers live on the main form.
        Dim oItem As System.Windows.Forms.ToolStripMenuItem
        Dim oReturn As New CustomContextMenuStrip()

        Select Case CollectionType
            ' Matches on the enum's numeric values. These three collection types take the feminine
            ' "New" string and every other type takes the masculine one.
            Case 0, 1, 18
                oItem = New System.Windows.Forms.ToolStripMenuItem(LanguageResources.ResourcesUtil.GetString(STR_NEW_FEMININE, {Parser.EquipmentTypeToString(CollectionType)}))
            Case Else
                oItem = New System.Windows.Forms.ToolStripMenuItem(LanguageResources.ResourcesUtil.GetString(STR_NEW_MASCULINE, {Parser.EquipmentTypeToString(CollectionType)}))
        End Select
        ' The New and Delete items share one tag: the collection type string followed by the
        ' module type string.
        oItem.Tag = Parser.EquipmentTypeToString(CollectionType) & Parser.EquipmentTypeToString(ModuleType)
        ' The New item's icon comes from the collection type at medium size.
        oItem.Image = EquipmentTypetoImage(CollectionType, enumImageSize.Medium)
        oReturn.Items.Add(oItem)
        AddHandler oItem.Click, AddressOf NewEquipment_OnClick

        oItem = New System.Windows.Forms.ToolStripMenuItem(LanguageResources.ResourcesUtil.GetString(STR_DELETE))
        oItem.Tag = Parser.EquipmentTypeToString(CollectionType) & Parser.EquipmentTypeToString(ModuleType)
        oItem.Image = Framework.My.Resources.ImagesIcone.DeleteHS
        oReturn.Items.Add(oItem)
        AddHandler oItem.Click, AddressOf DeleteCollection_OnClick

        oReturn.Items.Add(New System.Windows.Forms.ToolStripSeparator)

        oItem = New System.Windows.Forms.ToolStripMenuItem(LanguageResources.ResourcesUtil.GetString(STR_COPY))
        oItem.Image = Framework.My.Resources.ImagesIcone.CopyIco_16x16px
        oReturn.Items.Add(oItem)
        Dim oSubItem As System.Windows.Forms.ToolStripMenuItem
        ' Unlike the room menu, these copy items get no Tag.
        oSubItem = New System.Windows.Forms.ToolStripMenuItem(LanguageResources.ResourcesUtil.GetString(STR_BASE_TO_PROPOSE))
        If mfrmMain IsNot Nothing Then
            AddHandler oSubItem.Click, AddressOf mfrmMain.CopyEquipmentTypeBaseToProposed_OnClick
        End If
        oItem.DropDownItems.Add(oSubItem)
        oSubItem = New System.Windows.Forms.ToolStripMenuItem(LanguageResources.ResourcesUtil.GetString(STR_PROPOSE_TO_BASE))
        If mfrmMain IsNot Nothing Then
            AddHandler oSubItem.Click, AddressOf mfrmMain.CopyEquipmentTypeProposedToBase_OnClick
        End If
        oItem.DropDownItems.Add(oSubItem)

        Return oReturn
    End Function

    ''' <summary>
    ''' Generates the context menu.
    ''' </summary>
    ''' <param name="EquipmentName">Name of the equipement to generate context menu for.</param>
    ''' <param name="ModuleType"></param>
    ''' <returns>CustomContextMenuStrip.</returns>
    Public Overrides Function GenerateContextMenu_LevelEquipment(ByVal EquipmentName As String, ByVal ModuleType As BaseEquipmentType, Optional ByVal IsRenameEnabled As Boolean = True) As CustomContextMenuStrip
        ' Every actionable item is tagged with EquipmentName, so all the handlers act on the
        ' equipment that was right-clicked.
        Dim oItem As System.Windows.Forms.ToolStripMenuItem
        Dim oReturn As New CustomContextMenuStrip()

        oItem = New System.Windows.Forms.ToolStripMenuItem(LanguageResources.ResourcesUtil.GetString(STR_OPEN_DOTS))
        oItem.Tag = EquipmentName
        oReturn.Items.Add(oItem)
        AddHandler oItem.Click, AddressOf OpenEquipment_OnClick

        oReturn.Items.Add(New System.Windows.Forms.ToolStripSeparator)

        oItem = New System.Windows.Forms.ToolStripMenuItem(LanguageResources.ResourcesUtil.GetString(STR_DELETE))
        oItem.Image = Framework.My.Resources.ImagesIcone.DeleteHS
        oItem.Tag = EquipmentName
        oReturn.Items.Add(oItem)
        AddHandler oItem.Click, AddressOf DeleteEquipment_OnClick

        oItem = New System.Windows.Forms.ToolStripMenuItem(LanguageResources.ResourcesUtil.GetString(STR_RENAME))
        oItem.Tag = EquipmentName
        ' When renaming is not allowed, the item is still shown and its handler attached, but it
        ' is disabled, so it cannot be clicked.
        oItem.Enabled = IsRenameEnabled
        oReturn.Items.Add(oItem)
        AddHandler oItem.Click, AddressOf OnRenameEquipmentClick

        oReturn.Items.Add(New System.Windows.Forms.ToolStripSeparator)

        oItem = New System.Windows.Forms.ToolStripMenuItem(LanguageResources.ResourcesUtil.GetString(STR_COPY))
        oItem.Image = Framework.My.Resources.ImagesIcone.CopyIco_16x16px
        oReturn.Items.Add(oItem)
        Dim oSubItem As System.Windows.Forms.ToolStripMenuItem
        oSubItem = New System.Windows.Forms.ToolStripMenuItem(LanguageResources.ResourcesUtil.GetString(STR_AS_NEW_EQUIPMENT))
        oSubItem.Tag = EquipmentName
        ' The handler is on this controller, yet it is attached only when a main form exists. The
        ' two base/proposed handlers below are attached unconditionally.
        If mfrmMain IsNot Nothing Then
            AddHandler oSubItem.Click, AddressOf OnCopyAsNewEquipmentClick
        End If
        oItem.DropDownItems.Add(oSubItem)
        ' Separates "as new equipment" from the two base/proposed copy directions.
        oItem.DropDownItems.Add(New System.Windows.Forms.ToolStripSeparator)
        oSubItem = New System.Windows.Forms.ToolStripMenuItem(LanguageResources.ResourcesUtil.GetString(STR_BASE_TO_PROPOSE))
        oSubItem.Tag = EquipmentName
        AddHandler oSubItem.Click, AddressOf OnCopyBaseToProposedEquipmentClick
        oItem.DropDownItems.Add(oSubItem)
        oSubItem = New System.Windows.Forms.ToolStripMenuItem(LanguageResources.ResourcesUtil.GetString(STR_PROPOSE_TO_BASE))
        oSubItem.Tag = EquipmentName
        AddHandler oSubItem.Click, AddressOf OnCopyProposedToBaseEquipmentClick
        oItem.DropDownItems.Add(oSubItem)

        Return oReturn
    End Function

    ''' <summary>
    ''' Creates the visibility manager on first use, then subscribes each of its change events to
    ''' the matching setter. It also subscribes this controller's own SettingOptionsChanged event to
    ''' a full toolbar refresh.
    ''' </summary>
    Private Sub AddVisibilityEventHandler()
        If Me.mobjVisibilityManager Is Nothing Then
            Me.mobjVisibilityManager = New VisibilityManager()
        End If
        ' Detaching first means a second call leaves exactly one subscription per event. Otherwise
        ' each visibility change would run its setter twice.
        RemoveVisibilityEventHandlers()
        AddHandler Me.mobjVisibilityManager.StandardBarVisibilityChanged, AddressOf SetStandardBarVisibility
        AddHandler Me.mobjVisibilityManager.BoilerBarVisibilityChanged, AddressOf SetBoilerBarVisibility
        AddHandler Me.mobjVisibilityManager.CompressedAirBarVisibilityChanged, AddressOf SetCompressedAirBarVisibility
        AddHandler Me.mobjVisibilityManager.RefrigerationBarVisibilityChanged, AddressOf SetRefrigerationBarVisibility
        AddHandler Me.mobjVisibilityManager.ThermalEquipmentVisibilityChanged, AddressOf SetThermalEquipmentBarVisibility
        AddHandler Me.mobjVisibilityManager.ErrorListVisibilityChanged, AddressOf SetErrorListVisibility
        AddHandler Me.mobjVisibilityManager.PlantTreeVisibilityChanged, AddressOf SetPlantTreeVisibility
        ' A settings change reapplies every toolbar flag at once rather than one bar at a time.
        AddHandler Me.SettingOptionsChanged, AddressOf Me.RefreshToolBarVisibility
    End Sub

    ''' <summary>
    ''' RemoveHandler does nothing for a delegate that was never attached. That lets this run before
    ''' the first attach.
    ''' </summary>
    Private Sub RemoveVisibilityEventHandlers()
        ' This event belongs to the controller itself, so it is detached even when no manager
        ' exists.
        RemoveHandler Me.SettingOptionsChanged, AddressOf Me.RefreshToolBarVisibility
        If Me.mobjVisibilityManager IsNot Nothing Then
            RemoveHandler Me.mobjVisibilityManager.StandardBarVisibilityChanged, AddressOf SetStandardBarVisibility
            RemoveHandler Me.mobjVisibilityManager.BoilerBarVisibilityChanged, AddressOf SetBoilerBarVisibility
            RemoveHandler Me.mobjVisibilityManager.CompressedAirBarVisibilityChanged, AddressOf SetCompressedAirBarVisibility
            RemoveHandler Me.mobjVisibilityManager.RefrigerationBarVisibilityChanged, AddressOf SetRefrigerationBarVisibility
            RemoveHandler Me.mobjVisibilityManager.ThermalEquipmentVisibilityChanged, AddressOf SetThermalEquipmentBarVisibility
            RemoveHandler Me.mobjVisibilityManager.ErrorListVisibilityChanged, AddressOf SetErrorListVisibility
            RemoveHandler Me.mobjVisibilityManager.PlantTreeVisibilityChanged, AddressOf SetPlantTreeVisibility
        End If

    End Sub

    ''' <summary>
    ''' Runs only when both the main form and the manager exist and the form is visible. For each of
    ''' the five toolbars, it applies the manager's flag to the bar and mirrors it onto the menu
    ''' check item, when that item has been created. The error list and plant tree are not touched
    ''' here and change only through their event setters.
    ''' </summary>
    Public Sub RefreshToolBarVisibility()
        If mfrmMain Is Nothing = False AndAlso Me.mobjVisibilityManager Is Nothing = False Then
            Try
                ' Stays True while toolbars and check items change, so that other code can tell
                ' this refresh from a user toggle. The Finally block resets it even if an
                ' exception occurs.
                mboolIsRefreshingVisibility = True

                If mfrmMain.Visible = True Then
                    mfrmMain.MenuBar2.Show()

                    'Toolbar Standard
                    If Me.mobjVisibilityManager.StandardBarVisible = True Then
                        mfrmMain.ToolBarStandard.Show()
                    Else
                        mfrmMain.ToolBarStandard.Hide()
                    End If
                    'If the MenuButtonItemToolbar has been created
                    If mobjMenuStandardItem Is Nothing = False Then
                        mobjMenuStandardItem.Checked = Me.mobjVisibilityManager.StandardBarVisible
                    End If


                    'Toolbar Boiler
                    If Me.mobjVisibilityManager.BoilerBarVisible = True Then
                        mfrmMain.ToolBarBoiler.Show()
                    Else
                        mfrmMain.ToolBarBoiler.Hide()
                    End If
                    'If the MenuButtonItemToolbar has been created
                    If mobjMenuBoilerItem Is Nothing = False Then
                        mobjMenuBoilerItem.Checked = Me.mobjVisibilityManager.BoilerBarVisible
                    End If

                    'Toolbar Compression
                    If Me.mobjVisibilityManager.CompressedAirBarVisible = True Then
                        mfrmMain.ToolBarCompressedAir.Show()
                    Else
                        mfrmMain.ToolBarCompressedAir.Hide()
                    End If
                    'If the MenuButtonItemToolbar has been created
                    If mobjMenuCompressedAirItem Is Nothing = False Then
                        mobjMenuCompressedAirItem.Checked = Me.mobjVisibilityManager.CompressedAirBarVisible
                    End If

                    'Toolbar Refrigeration
                    If Me.mobjVisibilityManager.RefrigerationBarVisible = True Then
                        mfrmMain.ToolBarRefrigeration.Show()
                    Else
                        mfrmMain.ToolBarRefrigeration.Hide()
                    End If
                    'If the MenuButtonItemToolbar has been created
                    If mobjMenuRefrigerationItem Is Nothing = False Then
                        mobjMenuRefrigerationItem.Checked = Me.mobjVisibilityManager.RefrigerationBarVisible
                    End If

                    'Toolbar Thermal Equipments
                    If Me.mobjVisibilityManager.ThermalEquipmentBarVisible = True Then
                        mfrmMain.ToolBarThermalEquipment.Show()
                    Else
                        mfrmMain.ToolBarThermalEquipment.Hide()
                    End If
                    'If the MenuButtonItemToolbar has been created
                    If mobjMenuThermalEquipmentItem Is Nothing = False Then
                        mobjMenuThermalEquipmentItem.Checked = Me.mobjVisibilityManager.ThermalEquipmentBarVisible
                    End If
                    ' Runs after the flag-based show/hide above, so the thermal equipment toolbar
                    ' always ends up hidden here. Its menu check item still reflects the manager's
                    ' flag.
                    mfrmMain.ToolBarThermalEquipment.Hide()

                End If

            Catch ex As Exception
                ' Exceptions are collected through ExceptionAppend instead of being passed on to
                ' the caller.
                ExceptionAppend(ex)
            Finally
                mboolIsRefreshingVisibility = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Each setter writes a check state or visibility only when it differs from the requested
    ''' value. The null checks let the setter run before the menu items or the form's controls
    ''' exist.
    ''' </summary>
    Private Sub SetStandardBarVisibility(ByVal Visible As Boolean)
        If Me.mobjMenuStandardItem IsNot Nothing Then
            If Me.mobjMenuStandardItem.Checked = Not Visible Then
                Me.mobjMenuStandardItem.Checked = Visible
            End If
        End If
        If Me.mfrmMain IsNot Nothing AndAlso Me.mfrmMain.ToolBarStandard IsNot Nothing Then
            If mfrmMain.ToolBarStandard.Visible = Not Visible Then
                mfrmMain.ToolBarStandard.Visible = Visible
            End If
        End If
    End Sub

    Private Sub SetBoilerBarVisibility(ByVal Visible As Boolean)
        If Me.mobjMenuBoilerItem IsNot Nothing Then
            If Me.mobjMenuBoilerItem.Checked = Not Visible Then
                Me.mobjMenuBoilerItem.Checked = Visible
            End If
        End If
        If Me.mfrmMain IsNot Nothing AndAlso Me.mfrmMain.ToolBarBoiler IsNot Nothing Then
            If mfrmMain.ToolBarBoiler.Visible = Not Visible Then
                mfrmMain.ToolBarBoiler.Visible = Visible
            End If
        End If
    End Sub

    Private Sub SetCompressedAirBarVisibility(ByVal Visible As Boolean)
        If Me.mobjMenuCompressedAirItem IsNot Nothing Then
            If Me.mobjMenuCompressedAirItem.Checked = Not Visible Then
                Me.mobjMenuCompressedAirItem.Checked = Visible
            End If
        End If
        If Me.mfrmMain IsNot Nothing AndAlso Me.mfrmMain.ToolBarCompressedAir IsNot Nothing Then
            If mfrmMain.ToolBarCompressedAir.Visible = Not Visible Then
                mfrmMain.ToolBarCompressedAir.Visible = Visible
            End If
        End If
    End Sub

    Private Sub SetRefrigerationBarVisibility(ByVal Visible As Boolean)
        If Me.mobjMenuRefrigerationItem IsNot Nothing Then
            If Me.mobjMenuRefrigerationItem.Checked = Not Visible Then
                Me.mobjMenuRefrigerationItem.Checked = Visible
            End If
        End If
        If Me.mfrmMain IsNot Nothing AndAlso Me.mfrmMain.ToolBarRefrigeration IsNot Nothing Then
            If mfrmMain.ToolBarRefrigeration.Visible = Not Visible Then
                mfrmMain.ToolBarRefrigeration.Visible = Visible
            End If
        End If
    End Sub

    Private Sub SetThermalEquipmentBarVisibility(ByVal Visible As Boolean)
        If Me.mobjMenuThermalEquipmentItem IsNot Nothing Then
            If Me.mobjMenuThermalEquipmentItem.Checked = Not Visible Then
                Me.mobjMenuThermalEquipmentItem.Checked = Visible
            End If
        End If
        If Me.mfrmMain IsNot Nothing AndAlso Me.mfrmMain.ToolBarThermalEquipment IsNot Nothing Then
            If mfrmMain.ToolBarThermalEquipment.Visible = Not Visible Then
                mfrmMain.ToolBarThermalEquipment.Visible = Visible
            End If
        End If
    End Sub

    ''' <summary>
    ''' The same pattern as the toolbar setters, but it targets the dockable error list window and
    ''' its menu item.
    ''' </summary>
    Private Sub SetErrorListVisibility(ByVal Visible As Boolean)
        If Me.mobjMenuErrorListItem IsNot Nothing Then
            If Me.mobjMenuErrorListItem.Checked = Not Visible Then
                Me.mobjMenuErrorListItem.Checked = Visible
            End If
        End If
        If Me.mfrmMain IsNot Nothing AndAlso Me.mfrmMain.DockableWindowErrorList IsNot Nothing Then
            If mfrmMain.DockableWindowErrorList.Visible = Not Visible Then
                mfrmMain.DockableWindowErrorList.Visible = Visible
            End If
        End If
    End Sub

    ''' <summary>
    ''' The plant tree window has no menu check item to keep in step, so only the dockable window is
    ''' updated.
    ''' </summary>
    Private Sub SetPlantTreeVisibility(ByVal Visible As Boolean)
        If Me.mfrmMain IsNot Nothing AndAlso Me.mfrmMain.DockableWindowCase IsNot Nothing Then
            If mfrmMain.DockableWindowCase.Visible = Not Visible Then
                mfrmMain.DockableWindowCase.Visible = Visible
            End If
        End If
    End Sub

    ''' <summary>
    ''' Combustion air flow comes only from the boiler controller. This call does not create that
    ''' controller. When the controller is absent, the result is 0 kg/s, not an error.
    ''' </summary>
    Public Overrides Function CalculateCombustionAirFlow(StreamName As String, IsProposed As Boolean) As MassFlow
        If Me.mobjBoilerController IsNot Nothing Then
            Return Me.mobjBoilerController.CalculateCombustionAirFlow(StreamName, IsProposed)
        Else
            Return New MassFlow(0D, MassFlow.Unit.KiloPerSecond)
        End If
    End Function

    ''' <summary>
    ''' Same fallback as combustion air: 0 kg/s when no boiler controller exists.
    ''' </summary>
    Public Overrides Function CalculateFeedWaterFlow(StreamName As String, IsProposed As Boolean) As MassFlow
        If Me.mobjBoilerController IsNot Nothing Then
            Return Me.mobjBoilerController.CalculateFeedwaterFlow(StreamName, IsProposed)
        Else
            Return New MassFlow(0D, MassFlow.Unit.KiloPerSecond)
        End If
    End Function

    ''' <summary>
    ''' Same fallback as combustion air: 0 kg/s when no boiler controller exists.
    ''' </summary>
    Public Overrides Function CalculateFeedWaterMakeupFlow(StreamName As String, IsProposed As Boolean) As MassFlow
        If Me.mobjBoilerController IsNot Nothing Then
            Return Me.mobjBoilerController.CalculateFeedwaterMakeupFlow(StreamName, IsProposed)
        Else
            Return New MassFlow(0D, MassFlow.Unit.KiloPerSecond)
        End If
    End Function

    ''' <summary>
    ''' Decimal.MaxValue acts as a "no answer" sentinel. Each utility controller is asked in
    ''' GetAllControllers order, and the first result that differs from the sentinel is returned at
    ''' once; later controllers are not asked. If none answers, the sentinel itself is returned. For
    ''' example, if the first controller returns the sentinel and the second returns 80, the result
    ''' is 80.
    ''' </summary>
    Public Overrides Function CalculateMaxTemperature(ByVal StreamName As String, ByVal EquipmentName As String, ByVal IsProposed As Boolean) As Units.Temperature
        Dim retVal As New GalviNor.Units.Temperature(Decimal.MaxValue)
        For Each oController As Framework.BaseFramework.Controller.AUIController In Me.GetAllControllers()
            ' Controllers that are not utility controllers are skipped and cannot supply a maximum
            ' temperature.
            If TypeOf oController Is AUtilityController Then
                retVal = DirectCast(oController, AUtilityController).CalculateTMax(StreamName, EquipmentName, IsProposed)
                If retVal.Equals(Decimal.MaxValue) = False Then
                    Return retVal
                End If
            End If
        Next
        Return retVal
    End Function

    ''' <summary>
    ''' Creates the heat recovery controller if needed, then delegates the copy of the named stream
    ''' to it. The reverse direction below follows the same pattern.
    ''' </summary>
    Public Overrides Sub CopyStreamBaseToProposed(StreamName As String)
        If Me.mobjHeatRecoveryController Is Nothing Then
            InitializeHeatRecoveryController()
        End If
        Me.mobjHeatRecoveryController.CopyEquipmentBaseToProposed(StreamName, False)
    End Sub

    Public Overrides Sub CopyStreamProposedToBase(StreamName As String)
        If Me.mobjHeatRecoveryController Is Nothing Then
            InitializeHeatRecoveryController()
        End If
        Me.mobjHeatRecoveryController.CopyEquipmentProposedToBase(StreamName, False)
    End Sub

    ''' <summary>
    ''' New streams are always created through the heat recovery controller, which is created first
    ''' if absent.
    ''' </summary>
    Public Overrides Sub CreateNewHeatRecoveryStream()
        If Me.mobjHeatRecoveryController Is Nothing Then
            InitializeHeatRecoveryController()
        End If
        Me.mobjHeatRecoveryController.CreateNewStream()
    End Sub


    ''' <summary>
    ''' Notifies listeners with a Nothing stream for this name, then clears that name's error log
    ''' entries for the given side. The order keeps the error log cleanup after the dependents have
    ''' been told.
    ''' </summary>
    Public Overrides Sub DeleteHeatRecoveryStream(ByVal StreamName As String, ByVal IsProposed As Boolean)
        HeatRecoveryStreamUpdated(StreamName, Nothing, IsProposed)
        CleanUpErrorLog(StreamName, IsProposed)
    End Sub

    ''' <summary>
    ''' Notifies listeners with a Nothing stream, as a delete does, but leaves the error log
    ''' untouched.
    ''' </summary>
    Public Overrides Sub OnHeatRecoveryStreamDeleted(ByVal StreamName As String, ByVal IsProposed As Boolean)
        HeatRecoveryStreamUpdated(StreamName, Nothing, IsProposed)
    End Sub

    ''' <summary>
    ''' Gets the stream now stored under NewName from the heat recovery controller, creating that
    ''' controller first if needed. Each utility controller then receives the old name together with
    ''' that stream for the given side.
    ''' </summary>
    Public Overrides Sub OnHeatRecoveryStreamRenamed(ByVal OldName As String, ByVal NewName As String, ByVal IsProposed As Boolean)
        If Me.mobjHeatRecoveryController Is Nothing Then
            InitializeHeatRecoveryController()
        End If
        ' The stream lookup runs inside the loop, once for each utility controller, rather than
        ' once before it.
        For Each oController As AMainControllerChild In Me.GetAllControllers()
            If TypeOf oController Is AUtilityController Then
                DirectCast(oController, AUtilityController).OnHeatRecoveryStreamUpdated(OldName, DirectCast(Me.mobjHeatRecoveryController.GetEquipment(NewName, IsProposed), HeatRecoveryStream), IsProposed)
            End If
        Next
    End Sub

End Class
