' Provides a Windows Forms editor for one furnace economizer, shown side by side for a base case
' and a proposed case, with all model work delegated to a ThermalEquipmentController. The Base and
' Proposed setters store the economizers and enable or clear each column. RefreshForm rebuilds
' labels, help keys and stream links, then asks the controller for results once and pushes them
' into the display lines. Checking boilers or economizers raises link events and runs
' ValidateForm, which publishes validation items and the edited objects through events. A shared
' loading flag (mboolIsLoading) mutes validation and change handlers while the form itself writes
' controls or raises events, so callers keep it balanced around such work.
Imports System.Windows.Forms

Imports GalviNor.Util
Imports GalviNor.Util.Form
Imports GalviNor.Util.Form.DefaultBehavior
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.BaseFramework.Globalisation
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.Heater
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger.NTU
Imports GalviNor.Integration.Framework.Boiler_Room.Heater.Economizer


Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework.Resources

Namespace ThermalEquipment.Economizer
''' <summary>
''' The form serves the generic IBoilerForm(Of FurnaceEconomizer) contract plus the link, refresh,
''' language and help interfaces, so the controller drives it only through those members and events.
''' </summary>
<CLSCompliant(True)> _
Public Class frmEconomizer
    Implements IBoilerForm, IBoilerForm(Of FurnaceEconomizer), IBoilerLinkForm, IEconomizerLinkForm, IForm, IMultiLangualForm, IHelpForm

#Region "Member Variables"
#Region "String constants"


    ''' <summary>
    ''' Numeric keys looked up through ResourcesUtil.GetString; the two here label the context menu
    ''' items built in InitializeContextMenu.
    ''' </summary>
    Private Const STR_DELETE As Int32 = 557
    Private Const STR_RENAME As Int32 = 563

    '----------Boiler Connectors---------

    Private Const STR_ECONOMIZER As Integer = 1092
    Public Const STR_HEAT_RECOVERY As Integer = 1093
    Private Const STR_UNIT As Integer = 1201
    Private Const STR_BASE_CASE As Integer = 1202
    Private Const STR_PROPOSED_CASE As Integer = 1203
    Public Const STR_CONNECTION As Integer = 1225
    Private Const STR_BASE As Integer = 1230
    Private Const STR_PROPOSED As Integer = 1231
    Private Const STR_DIFFERENCE As Integer = 1232
    Private Const STR_FLUE_GAS_FLOW_RATE As Integer = 1244
    Private Const STR_FLUE_GAS_WATER_DEW_POINT As Integer = 1246
    Private Const STR_DEFINE_HX_TO_BE_REUSE As Integer = 1310
    Private Const STR_HX_TYPE As Integer = 1311
    Public Const STR_HEAT_RECOVERY_POTENTIAL As Integer = 1315
    Private Const STR_PROCESS_STREAM_INIT_TEMP As Integer = 1319
    Private Const STR_PROCESS_STREAM_FINAL_TEMP As Integer = 1320
    Private Const STR_PROCESS_STREAM_FLOW_RATE As Integer = 1321
    Public Const STR_STREAM_NAME As Integer = 1324
    Public Const STR_FURNACE_CONNECTED_TO_ECONOMIZER As Integer = 11023
    Public Const STR_ECONOMIZER_ASSOCIATE_TO_CONDENSING_ECONOMIZER As Integer = 1601
    Public Const STR_HEAT_RECOVERY_INFORMATION As Integer = 1602
    Public Const STR_FLUE_GAS_INITIAL_TEMP As Integer = 1603
    Public Const STR_ENERGY_AVAILABLE_FLUE_GAS_ABOVE_DEW_POINT As Integer = 1604
    Public Const STR_TOTAL_ENERGY_AVAILABLE_FLUE_GAS_COOLED_TO_20 As Integer = 1605
    Public Const STR_HEAT_RECOVERED_ABOVE_DEW_POINT As Int32 = 1606
    Public Const STR_HEAT_RECOVERED_BELOW_DEW_POINT As Int32 = 1607
    Public Const STR_FLUE_GAS_OUTLET_TEMP As Int32 = 1608
    Public Const STR_REMAINING_ENERGY_AVAILABLE_COOLED_TO_20 As Int32 = 1609

    'Help strings
    Public Const STR_HELP_BOILER_CONNECT_TO_CONDENSING_ECONOMIZER As Integer = 20042
    ''' <summary>
    ''' These keys resolve to help topic keywords that UpdateHelpInfo stores on panels and on button
    ''' or panel Tags, where ShowHelp reads them back.
    ''' </summary>
    Public Const STR_HELP_ECONOMIZER_ASSOCIATE_TO_CONDENSING_ECONOMIZER As Integer = 20043
    Public Const STR_HELP_STREAM_NAME As Integer = 20044
    Public Const STR_HELP_DEFINE_HX_TO_BE_REUSE As Integer = 20045
    Public Const STR_HELP_ECONOMIZER_HEAT_RECOVERY_POTENTIAL As Integer = 20147
    Public Const STR_HELP_ECONOMIZER_HEAT_RECOVERY As Integer = 20148


#End Region

#Region "IBoilerForm(T) region"

    ''' <summary>
    ''' Both indices stay -1 until the owner sets them; ReloadObject indexes the model's Equipments
    ''' list with them and UpdateEquipmentArg carries them, so they must be set before either is
    ''' used.
    ''' </summary>
    Private mintBaseRoomIndex As Integer = -1
    Private mintProposedRoomIndex As Integer = -1
    ''' <summary>
    ''' Raised only by a ValidateForm call that created its own stack, carrying every item pushed
    ''' for both cases.
    ''' </summary>
    Public Event ValidationError As EventHandler(Of ValidationArgs) Implements IBoilerForm(Of FurnaceEconomizer).ValidationError
    ''' <summary>
    ''' Publishes the edited economizer with its room index and case flag; the form raises it with
    ''' the loading flag set so handlers that call back into validation return early.
    ''' </summary>
    Private Event UpdateObject As EventHandler(Of UpdateEquipmentArg(Of FurnaceEconomizer)) Implements IBoilerForm(Of FurnaceEconomizer).ValueUpdated
#Region "Property"
    Public Property BaseRoomIndex() As Integer Implements IBoilerForm(Of FurnaceEconomizer).BaseRoomIndex
        Get
            Return mintBaseRoomIndex
        End Get
        Set(ByVal value As Integer)
            mintBaseRoomIndex = value
        End Set
    End Property

    Public Property ProposedRoomIndex() As Integer Implements IBoilerForm(Of FurnaceEconomizer).ProposedRoomIndex
        Get
            Return mintProposedRoomIndex
        End Get
        Set(ByVal value As Integer)
            mintProposedRoomIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Reading this property runs ValidateBase first, so it resets IsValid and forces the
    ''' economizer type; while loading, ValidateBase returns at once and the previously stored
    ''' IsValid is returned.
    ''' </summary>
    Public ReadOnly Property IsBaseValid() As Boolean Implements IBoilerForm(Of FurnaceEconomizer).IsBaseValid
        Get
            ValidateBase()
            If mobjBaseEconomizer Is Nothing Then
                Return False
            Else
                Return mobjBaseEconomizer.IsValid
            End If
        End Get
    End Property

    Public ReadOnly Property IsProposedValid() As Boolean Implements IBoilerForm(Of FurnaceEconomizer).IsProposedValid
        Get
            ValidateProposed()
            If mobjProposedEconomizer Is Nothing Then
                Return False
            Else
                Return mobjProposedEconomizer.IsValid
            End If
        End Get
    End Property

    ''' <summary>
    ''' A Nothing value empties the base checklists and disables base controls; otherwise a new
    ''' FurnaceEconomizer is built from the value, so the getter returns that new instance and not
    ''' the object passed in. Neither branch refreshes labels or streams, so RefreshBase or
    ''' RefreshForm has to follow.
    ''' </summary>
    Public Property Base() As FurnaceEconomizer Implements IBoilerForm(Of FurnaceEconomizer).Base
        Get
            Return CType(mobjBaseEconomizer, FurnaceEconomizer)
        End Get
        Set(ByVal value As FurnaceEconomizer)
            If value Is Nothing Then
                mobjBaseEconomizer = value
                ResetControls(False)
                SetEnabledStatus(False, False)
            Else
                mobjBaseEconomizer = New FurnaceEconomizer(value, True)
                SetEnabledStatus(True, False)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Mirrors Base for the proposed column; clearing it also unchecks the reuse-exchanger box, and
    ''' enabling covers the heat exchanger checkbox and button.
    ''' </summary>
    Public Property Proposed() As FurnaceEconomizer Implements IBoilerForm(Of FurnaceEconomizer).Proposed
        Get
            Return CType(mobjProposedEconomizer, FurnaceEconomizer)
        End Get
        Set(ByVal value As FurnaceEconomizer)
            If value Is Nothing Then
                mobjProposedEconomizer = value
                ResetControls(True)
                SetEnabledStatus(False, True)
            Else
                mobjProposedEconomizer = New FurnaceEconomizer(value, True)
                SetEnabledStatus(True, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Exposes the shared guard flag so the owner can mute validation and change handlers while it
    ''' loads data into the form.
    ''' </summary>
    Public Property IsLoading() As Boolean Implements IBoilerForm(Of FurnaceEconomizer).IsLoading
        Get
            Return mboolIsLoading
        End Get
        Set(ByVal value As Boolean)
            mboolIsLoading = value
        End Set
    End Property
#End Region
#End Region

#Region "Boiler link Form"
    ''' <summary>
    ''' Starts True and is held True by the constructor and Load; every place that raises
    ''' UpdateObject or writes controls sets it True first and False after, and the Validate methods
    ''' and ProposedEquipmentChanged return early while it is set.
    ''' </summary>
    Private mboolIsLoading As Boolean = True
    ''' <summary>
    ''' Per-case total of checked furnaces plus checked economizers; the constructor sets 0, and
    ''' validation reports an error only when the count is exactly 0, so the initial -1 raises none.
    ''' </summary>
    Private mintFurnacesChecked As Integer = -1
    Private mintProposedFurnacesChecked As Integer = -1
    ''' <summary>
    ''' Raised from the list status handlers once for each case that has an economizer, carrying
    ''' that case's checked names, the economizer name and the case flag.
    ''' </summary>
    Public Event FurnaceLinkUpdated As EventHandler(Of LinkUpdatedArg)
    Public Event EconomizerLinkUpdated As EventHandler(Of LinkUpdatedArg)

#End Region

#Region "Boiler controls"

    ''' <summary>
    ''' Nothing means that case has no economizer; most methods test these before touching the
    ''' case's controls.
    ''' </summary>
    Private mobjBaseEconomizer As IFurnaceEconomizer
    Private mobjProposedEconomizer As IFurnaceEconomizer
#End Region

#Region "Controller Remarks"
    ''' <summary>
    ''' Supplies visibility, streams, calculations, units, help path and every add, rename, delete,
    ''' copy and report action, each keyed by this form's Name.
    ''' </summary>
    Private mobjController As ThermalEquipmentController
#End Region

#Region "Process Stream"
    ''' <summary>
    ''' Resolved by stream name in RefreshBase and RefreshProposed and handed to the controller's
    ''' result calculation; only assigned while the matching economizer exists.
    ''' </summary>
    Private mobjBaseProcessStream As HeatRecoveryStream
    Private mobjProposedProcessStream As HeatRecoveryStream

#End Region

#Region "Calculations"
    ''' <summary>
    ''' RefreshForm clears this so RefreshBase and RefreshProposed skip their own calculation, then
    ''' sets it back and calculates once for both cases.
    ''' </summary>
    Private mboolRefreshCalculations As Boolean = True
#End Region

#Region "Panels Visibility parameter"
    Private mboolInactivePanelBase As Boolean = False
    Private mboolInactivePanelProposed As Boolean = False

#End Region

#Region "Highlight Management"
    ''' <summary>
    ''' Receives the four connection and heat-recovery panels in AddEventHandlers.
    ''' </summary>
    Private mobjHighlightManager As GalviNor.Util.Form.HighlightManager
#End Region

#End Region

#Region "IPrintable"
    ''' <summary>
    ''' Nothing in this class changes it, so IsPrintable reports True.
    ''' </summary>
    Private mboolIsPrintable As Boolean = True
    Public ReadOnly Property IsPrintable As Boolean Implements Boiler_Room.Boilerroom_System.IBoilerForm.IsPrintable
        Get
            Return mboolIsPrintable
        End Get
    End Property
#End Region


#Region "Initialization"
    ''' <summary>
    ''' Load the economizer form
    ''' </summary>
    ''' <remarks></remarks>
    <CLSCompliant(False)> _
    Public Sub New(ByVal Controller As ThermalEquipmentController)


        ' Cet appel est requis par le concepteur.
        InitializeForm(Me)
        InitializeComponent()

        ' RefreshForm at the end of construction calls into the controller without a check, so a
        ' controller is required here; only the theme step has a fallback to theme 0.
        mobjController = Controller

        'Context menu

        InitializeContextMenu()

        mobjHighlightManager = New HighlightManager


        ' Held True for the whole constructor so control changes made during setup reach no
        ' validation; both economizers start as Nothing, which makes the stream list refresh exit
        ' early for each case.
        mboolIsLoading = True
        mobjBaseEconomizer = Nothing
        mobjProposedEconomizer = Nothing
        ' Setting 0 rather than leaving -1 lets a later validation with nothing checked report the
        ' missing boilers or economizers.
        mintFurnacesChecked = 0
        mintProposedFurnacesChecked = 0

        If mobjController IsNot Nothing Then
            ChangeRender(mobjController.ColorTheme)
        Else
            ChangeRender(0)
        End If

        RefreshForm()

        mboolIsLoading = False
    End Sub

    ''' <summary>
    ''' Does nothing unless the controller reports this form's tab visible. Order matters: labels
    ''' and help first, then both cases with calculation suppressed, then a single calculation, and
    ''' finally the copy combobox enabled per existing case.
    ''' </summary>
    Public Sub RefreshForm() Implements IForm.RefreshForm

        If mobjController.IsEquipmentTabVisibile(Me.Name) Then
            mboolRefreshCalculations = False
            UpdateFormLabels()
            UpdateHelpInfo()

            ' RefreshBase and RefreshProposed each end by setting mboolIsLoading to False,
            ' whatever it was before the call.
            RefreshBase()
            RefreshProposed()

            mboolRefreshCalculations = True
            CalculateActualResults()

            ' Copy options depend only on which cases currently hold an economizer.
            UcEquipmentBar1.UpdateCopyCombobox(mobjBaseEconomizer IsNot Nothing, mobjProposedEconomizer IsNot Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Sets the title from the base economizer, relinks its process stream by name, optionally
    ''' recalculates, reloads the stream list and reapplies theme colors. Both cases' control states
    ''' are updated because the proposed heat exchanger controls depend on the base economizer and
    ''' its stream.
    ''' </summary>
    Public Sub RefreshBase() Implements Boiler_Room.Boilerroom_System.IBoilerForm.RefreshBase
        If mobjController.IsEquipmentTabVisibile(Me.Name) Then
            mboolIsLoading = True
            If mobjBaseEconomizer IsNot Nothing Then
                ' When both cases exist, RefreshForm runs RefreshProposed after this, so the
                ' proposed name ends up in the window text.
                Me.Text = mobjBaseEconomizer.Name
                'Link with base process stream
                mobjBaseProcessStream = mobjController.GetHeatRecoveryStream(mobjBaseEconomizer.StreamName, False)

            End If
            'Calculate Results
            If mboolRefreshCalculations Then
                CalculateActualResults()
            End If

            RefreshStreamList(False)

            mboolIsLoading = False

            UpdateControlsStatus(False)
            UpdateControlsStatus(True)

            ColorTheme.RefreshControlBackColor(Me, mobjController.ColorTheme)
        End If
    End Sub

    ''' <summary>
    ''' Same sequence as RefreshBase for the proposed column, plus syncing the reuse-exchanger
    ''' checkbox from the economizer's UseNTUMethod flag.
    ''' </summary>
    Public Sub RefreshProposed() Implements Boiler_Room.Boilerroom_System.IBoilerForm.RefreshProposed
        If mobjController.IsEquipmentTabVisibile(Me.Name) Then
            mboolIsLoading = True
            If mobjProposedEconomizer IsNot Nothing Then
                Me.Text = mobjProposedEconomizer.Name
                'Link with proposed process stream
                mobjProposedProcessStream = mobjController.GetHeatRecoveryStream(mobjProposedEconomizer.StreamName, True)

                ' The loading flag is set here, so the CheckedChanged handler
                ' ProposedEquipmentChanged returns early and does not write the value back or
                ' raise UpdateObject.
                cbDefineHxToBeReuse.Checked = mobjProposedEconomizer.UseNTUMethod
            End If

            'Calculate Results
            If mboolRefreshCalculations Then
                CalculateActualResults()
            End If

            RefreshStreamList(True)

            mboolIsLoading = False

            UpdateControlsStatus(False)
            UpdateControlsStatus(True)

            ColorTheme.RefreshControlBackColor(Me, mobjController.ColorTheme)
        End If
    End Sub

    ''' <summary>
    ''' Leaves a case's stream control untouched when that case has no economizer; otherwise the
    ''' controller's stream names for that case are loaded before the current stream name is
    ''' selected.
    ''' </summary>
    Private Sub RefreshStreamList(ByVal IsProposed As Boolean)
        If Not IsProposed Then
            If mobjBaseEconomizer Is Nothing Then
                Exit Sub
            End If
            'Get the streams
            UcBaseStreamLink.StreamsList = mobjController.GenerateHeatRecoveryStreamsNames(False)

            'Set the current stream
            UcBaseStreamLink.StreamName = mobjBaseEconomizer.StreamName

        Else
            If mobjProposedEconomizer Is Nothing Then
                Exit Sub
            End If
            'Get the streams
            UcProposedStreamLink.StreamsList = mobjController.GenerateHeatRecoveryStreamsNames(True)

            'Set the current stream
            UcProposedStreamLink.StreamName = mobjProposedEconomizer.StreamName
        End If
    End Sub

    ''' <summary>
    ''' Toggles only the controls of the requested column; the proposed column also covers the heat
    ''' exchanger checkbox and button. The loading flag ends False.
    ''' </summary>
    Private Sub SetEnabledStatus(ByVal IsEnabled As Boolean, ByVal IsProposed As Boolean)
        mboolIsLoading = True
        If Not IsProposed Then

            BaseFurnaces.Enabled = IsEnabled
            BaseEconomizers.Enabled = IsEnabled
            UcBaseStreamLink.Enabled = IsEnabled

        Else
            ProposedFurnaces.Enabled = IsEnabled
            ProposedEconomizers.Enabled = IsEnabled
            UcProposedStreamLink.Enabled = IsEnabled
            cbDefineHxToBeReuse.Enabled = IsEnabled
            cmdHxDefinition.Enabled = IsEnabled


        End If
        mboolIsLoading = False
    End Sub

    ''' <summary>
    ''' Replaces the checklist contents with new empty lists; for the proposed case the reuse box is
    ''' unchecked under the loading flag so ProposedEquipmentChanged ignores the change.
    ''' </summary>
    Private Sub ResetControls(ByVal IsProposed As Boolean)

        mboolIsLoading = True
        If Not IsProposed Then
            BaseFurnaces.AllItems = New List(Of String)
            BaseEconomizers.AllItems = New List(Of String)
        Else

            ProposedFurnaces.AllItems = New List(Of String)
            ProposedEconomizers.AllItems = New List(Of String)
            cbDefineHxToBeReuse.Checked = False

        End If
        mboolIsLoading = False
    End Sub

    ''' <summary>
    ''' The base branch does nothing; all logic is for the proposed column. The heat exchanger
    ''' button needs UseNTUMethod and a base economizer, and both reuse controls are then disabled
    ''' when the base is missing or either stream name is empty. Example: base stream named,
    ''' proposed stream empty, UseNTUMethod True gives a disabled checkbox and button.
    ''' </summary>
    Private Sub UpdateControlsStatus(ByVal IsProposed As Boolean)

        If Not IsProposed Then

        Else
            If mobjProposedEconomizer Is Nothing Then Exit Sub
            'Update the heat exchanger button
            If mobjProposedEconomizer.UseNTUMethod And mobjBaseEconomizer IsNot Nothing Then
                cmdHxDefinition.Enabled = True
            Else
                cmdHxDefinition.Enabled = False
            End If


            'Update the base case checkbox
            If (mobjBaseEconomizer Is Nothing OrElse IsNullOrEmptyString(mobjBaseEconomizer.StreamName)) Or _
                IsNullOrEmptyString(mobjProposedEconomizer.StreamName) Then
                ' OrElse keeps the base stream name from being read when the base is Nothing; the
                ' proposed economizer was already checked at the top.
                cbDefineHxToBeReuse.Enabled = False
                cmdHxDefinition.Enabled = False
            Else
                cbDefineHxToBeReuse.Enabled = True
            End If


        End If
    End Sub

    Private Function NewEconomizer() As StructInput
        Return mobjController.AddNewEconomizer()
    End Function

    ''' <summary>
    ''' The handlers are attached by item index, so the Add order (rename at 0, delete at 1) must
    ''' match the indices used for names and Click handlers below.
    ''' </summary>
    Private Sub InitializeContextMenu()


        'Construct Boiler form menu
        Dim mobjContextMenu As New ContextMenuStrip

        ' Rename and Delete
        mobjContextMenu.Items.Add(ResourcesUtil.GetString(STR_RENAME))
        mobjContextMenu.Items.Add(ResourcesUtil.GetString(STR_DELETE))

        mobjContextMenu.Items(0).Name = "cmdRename"
        mobjContextMenu.Items(1).Name = "cmdDelete"

        ' Creating the context menu

        Me.ContextMenuStrip = mobjContextMenu

        AddHandler mobjContextMenu.Items(0).Click, AddressOf Rename
        AddHandler mobjContextMenu.Items(1).Click, AddressOf Delete
    End Sub

    ''' <summary>
    ''' Reads the economizer straight from the model at the stored room index and assigns the field
    ''' directly, bypassing the Base and Proposed setters, so no new instance is built and enabled
    ''' states are unchanged before the refresh.
    ''' </summary>
    Public Sub ReloadObject(ByVal IsProposed As Boolean) Implements IBoilerForm(Of FurnaceEconomizer).ReloadObject
        If Not IsProposed Then
            mobjBaseEconomizer = CType(mobjController.ModelBase.Equipments(mintBaseRoomIndex), IFurnaceEconomizer)
            RefreshBase()
        Else
            mobjProposedEconomizer = CType(mobjController.ModelProposed.Equipments(mintProposedRoomIndex), IFurnaceEconomizer)
            RefreshProposed()
        End If
    End Sub

#End Region

#Region "Validation"

    ''' <summary>
    ''' While loading, returns the given stack unchanged, which is Nothing when called without one.
    ''' Otherwise the base economizer is marked valid, then invalid with one Errors item if nothing
    ''' is linked, and its type is set to DirectContact. Example: count 0 and no economizer checked
    ''' pushes one item and sets IsValid False.
    ''' </summary>
    Public Function ValidateBase(Optional ByVal ValidationItems As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem) Implements IBoilerForm(Of FurnaceEconomizer).ValidateBase
        If mboolIsLoading Then
            Return ValidationItems
        Else
            If ValidationItems Is Nothing Then ValidationItems = New Stack(Of ValidationItem)

            If mobjBaseEconomizer IsNot Nothing Then
                mobjBaseEconomizer.IsValid = True
                If mintFurnacesChecked.Equals(0) And BaseEconomizers.CheckedItems.Count.Equals(0) Then
                    ValidationItems.Push(New ValidationItem(mobjBaseEconomizer.Name, "No boilers or economizers selected for this economizer.", enumSeverity.Errors, -1, BaseEquipmentType.NONE))
                    mobjBaseEconomizer.IsValid = False
                End If
                mobjBaseEconomizer.EconomizerType = enumFurnaceEconomizerType.DirectContact
            End If

            Return ValidationItems
        End If
    End Function

    ''' <summary>
    ''' Same rules as ValidateBase applied to the proposed counter, checklist and economizer.
    ''' </summary>
    Public Function ValidateProposed(Optional ByVal ValidationItems As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem) Implements IBoilerForm(Of FurnaceEconomizer).ValidateProposed
        If mboolIsLoading Then
            Return ValidationItems
        Else
            If ValidationItems Is Nothing Then ValidationItems = New Stack(Of ValidationItem)

            If mobjProposedEconomizer IsNot Nothing Then
                mobjProposedEconomizer.IsValid = True
                If mintProposedFurnacesChecked.Equals(0) And ProposedEconomizers.CheckedItems.Count.Equals(0) Then
                    ValidationItems.Push(New ValidationItem(mobjProposedEconomizer.Name, "No boilers or economizers selected for this proposed economizer.", enumSeverity.Errors, -1, BaseEquipmentType.NONE))
                    mobjProposedEconomizer.IsValid = False
                End If
                mobjProposedEconomizer.EconomizerType = enumFurnaceEconomizerType.DirectContact
            End If

            Return ValidationItems
        End If
    End Function

    ''' <summary>
    ''' Only the outermost call, the one that created the stack, publishes results: it raises
    ''' ValidationError and one UpdateObject per existing case under the loading flag. Calls given a
    ''' stack just accumulate and return it.
    ''' </summary>
    Public Function ValidateForm(Optional ByVal ValidationItems As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem) Implements IBoilerForm(Of FurnaceEconomizer).ValidateForm
        If mboolIsLoading Then
            Return ValidationItems
        Else
            Dim IsNewList As Boolean = False
            If ValidationItems Is Nothing Then
                IsNewList = True
                ValidationItems = New Stack(Of ValidationItem)
            End If

            ValidationItems = ValidateBase(ValidationItems)
            ValidationItems = ValidateProposed(ValidationItems)

            If IsNewList Then
                mboolIsLoading = True
                ' Pushed after both cases' items, so this form-level item sits on top of the stack
                ' and is the first one a consumer pops.
                ValidationItems.Push(New ValidationItem(Me.Name, BaseEquipmentType.NONE))

                Dim e As UpdateEquipmentArg(Of FurnaceEconomizer)
                RaiseEvent ValidationError(Me, New ValidationArgs(ValidationItems))

                If mobjBaseEconomizer IsNot Nothing Then
                    e = New UpdateEquipmentArg(Of FurnaceEconomizer)(mintBaseRoomIndex, mobjBaseEconomizer, False)
                    RaiseEvent UpdateObject(Me, e)
                End If

                If mobjProposedEconomizer IsNot Nothing Then
                    e = New UpdateEquipmentArg(Of FurnaceEconomizer)(mintProposedRoomIndex, mobjProposedEconomizer, True)
                    RaiseEvent UpdateObject(Me, e)
                End If
                mboolIsLoading = False
            End If

            Return ValidationItems
        End If
    End Function

#End Region

#Region "Refresh form"


    ''' <summary>
    ''' Attached to Enter in AddEventHandlers alongside frmEconomizer_Enter, and forwards the event
    ''' as a got-focus notification.
    ''' </summary>
    Private Sub Form_Enter(ByVal sender As Object, ByVal e As EventArgs)

        OnGotFocus(e)
    End Sub

    ''' <summary>
    ''' Records that this form has called SuspendLayout so repeated hidden Enter events do not nest
    ''' further suspensions.
    ''' </summary>
    Private mboolIsLayoutSuspended As Boolean = False

    ''' <summary>
    ''' While the tab is hidden, layout is suspended once and no refresh happens; on entering a
    ''' visible tab, layout resumes and the whole form is refreshed.
    ''' </summary>
    Private Sub frmEconomizer_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Enter

        If Not mobjController.IsEquipmentTabVisibile(Me.Name) Then
            'No update
            If Not mboolIsLayoutSuspended Then Me.SuspendLayout()
            mboolIsLayoutSuspended = True
        Else
            'Refresh form
            Me.ResumeLayout()
            mboolIsLayoutSuspended = False
            RefreshForm()
        End If

    End Sub

    ''' <summary>
    ''' The controller identifies the closed form by its Name.
    ''' </summary>
    Private Sub Form_Closed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        mobjController.FormClosed(Me.Name)
    End Sub

    ''' <summary>
    ''' A case counts as linked when any furnace or economizer is checked in its lists; for example
    ''' one checked base furnace and no economizers gives BaseHasEquipmentLinked True. Both cases
    ''' are sent to the controller even when an economizer is Nothing, and the combined results,
    ''' converted through the unit manager, feed every display line.
    ''' </summary>
    Private Sub CalculateActualResults()

        Dim BaseHasEquipmentLinked As Boolean = ((BaseFurnaces.CheckedItems.Count <> 0) Or (BaseEconomizers.CheckedItems.Count <> 0))
        Dim ProposedHasEquipmentLinked As Boolean = ((ProposedFurnaces.CheckedItems.Count <> 0) Or (ProposedEconomizers.CheckedItems.Count <> 0))


#Region "Call to the controller"
        Dim BaseActualResults As structEconomizerActualResults
        Dim ProposedActualResults As structEconomizerActualResults

        BaseActualResults = mobjController.EconomizerCalculateActualResults(mobjBaseEconomizer, mobjBaseProcessStream, BaseHasEquipmentLinked, False)


        ProposedActualResults = mobjController.EconomizerCalculateActualResults(mobjProposedEconomizer, mobjProposedProcessStream, ProposedHasEquipmentLinked, True)
#End Region

        Dim EconomizerLineNodes As New structEconomizerLineNodes(BaseActualResults, ProposedActualResults, mobjController.UnitManager)

        'UcCollapsiblePanel1..Line nodes
        LineFluegasInletTemperature.Node = EconomizerLineNodes.FluegasInletTemperature
        LineFlueGasFlowRate.Node = EconomizerLineNodes.FlueGasFlowRate
        LineFlueGasWaterDewpoint.Node = EconomizerLineNodes.FlueGasWaterDewpoint
        LineEnergyAvailableInFluegasAboveDewpoint.Node = EconomizerLineNodes.EnergyAvailableInFluegasAboveDewpoint
        LineTotalEnergyAvailableFluegas.Node = EconomizerLineNodes.TotalEnergyAvailableFluegas
        LineStreamInfo.Node = EconomizerLineNodes.StreamInfo

        LineHeatRecoveredAboveDewpoint.Node = EconomizerLineNodes.HeatRecoveredAboveDewpoint
        LineHeatRecoveryBelowDewpoint.Node = EconomizerLineNodes.HeatRecoveryBelowDewpoint
        LineFinalFlueGasTemperature.Node = EconomizerLineNodes.FinalFlueGasTemperature
        LineRemainingHeat.Node = EconomizerLineNodes.RemainingHeat

    End Sub

#End Region

#Region "IMultiLangualFrom"
    ''' <summary>
    ''' The title uses the base name, falls back to the proposed name, and with neither gets the
    ''' resource text followed by " - " and nothing.
    ''' </summary>
    Private Sub UpdateFormLabels() Implements IMultiLangualForm.UpdateFormLabels
        Dim EconomizerName As String = ""

        If Not mobjBaseEconomizer Is Nothing Then
            EconomizerName = mobjBaseEconomizer.Name
        ElseIf Not mobjProposedEconomizer Is Nothing Then
            EconomizerName = mobjProposedEconomizer.Name
        End If

        UcEquipmentBar1.Title = ResourcesUtil.GetString(STR_ECONOMIZER) + " - " + EconomizerName

        'Boiler Thermal equipment -> Connection
        UcCollapsiblePanel2.HeaderTitle = ResourcesUtil.GetString(STR_CONNECTION)
        UcCollapsiblePanel2.HeaderCol2 = ResourcesUtil.GetString(STR_BASE_CASE)
        UcCollapsiblePanel2.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED_CASE)

        Label15.Text = ResourcesUtil.GetString(STR_FURNACE_CONNECTED_TO_ECONOMIZER)
        Label4.Text = ResourcesUtil.GetString(STR_ECONOMIZER_ASSOCIATE_TO_CONDENSING_ECONOMIZER)

        'Economizer -> Heat recovery information
        UcCollapsiblePanel4.HeaderTitle = ResourcesUtil.GetString(STR_HEAT_RECOVERY_INFORMATION)
        UcCollapsiblePanel4.HeaderCol2 = ResourcesUtil.GetString(STR_BASE_CASE)
        UcCollapsiblePanel4.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED_CASE)
        Label36.Text = ResourcesUtil.GetString(STR_STREAM_NAME)
        Label6.Text = ResourcesUtil.GetString(STR_DEFINE_HX_TO_BE_REUSE)
        cmdHxDefinition.Text = ResourcesUtil.GetString(STR_HX_TYPE)

        'Economizer -> Heat recovery potential
        UcCollapsiblePanel1.HeaderTitle = ResourcesUtil.GetString(STR_HEAT_RECOVERY_POTENTIAL)
        UcCollapsiblePanel1.HeaderCol1 = ResourcesUtil.GetString(STR_UNIT)
        UcCollapsiblePanel1.HeaderCol2 = ResourcesUtil.GetString(STR_BASE)
        UcCollapsiblePanel1.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED)
        UcCollapsiblePanel1.HeaderCol4 = ResourcesUtil.GetString(STR_DIFFERENCE)

        'Economizer -> Heat recovery
        UcCollapsiblePanel6.HeaderTitle = ResourcesUtil.GetString(STR_HEAT_RECOVERY)
        UcCollapsiblePanel6.HeaderCol1 = ResourcesUtil.GetString(STR_UNIT)
        UcCollapsiblePanel6.HeaderCol2 = ResourcesUtil.GetString(STR_BASE)
        UcCollapsiblePanel6.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED)
        UcCollapsiblePanel6.HeaderCol4 = ResourcesUtil.GetString(STR_DIFFERENCE)

    End Sub

#End Region

#Region "IHelpForm"

    ''' <summary>
    ''' Each panel gets an F1 topic keyword through HelpProvider, and the matching help button's Tag
    ''' gets the same keyword so ShowHelp can open it on click; the two collapsible panels get only
    ''' a Tag.
    ''' </summary>
    Private Sub UpdateHelpInfo() Implements IHelpForm.UpdateHelpInfo

        HelpProvider1.HelpNamespace = mobjController.HelpFilePath

        'Furnace connected to condensing economizer
        HelpProvider1.SetHelpNavigator(PanelBoilersConnectedToThisCondensingEconomizer, Windows.Forms.HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(PanelBoilersConnectedToThisCondensingEconomizer, ResourcesUtil.GetString(STR_HELP_BOILER_CONNECT_TO_CONDENSING_ECONOMIZER))
        cmdHelpBoilerConnectedToCondensingEconomizer.Tag = ResourcesUtil.GetString(STR_HELP_BOILER_CONNECT_TO_CONDENSING_ECONOMIZER)

        'Economizer associated with this condensing economizer
        HelpProvider1.SetHelpNavigator(PanelEconomizersAssociatedWithThisCondensingEconomizer, Windows.Forms.HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(PanelEconomizersAssociatedWithThisCondensingEconomizer, ResourcesUtil.GetString(STR_HELP_ECONOMIZER_ASSOCIATE_TO_CONDENSING_ECONOMIZER))
        cmdHelpEconomizerAssociatedWithThisCondensingEconomizer.Tag = ResourcesUtil.GetString(STR_HELP_ECONOMIZER_ASSOCIATE_TO_CONDENSING_ECONOMIZER)

        'Stream name 
        HelpProvider1.SetHelpNavigator(UcBaseStreamLink, Windows.Forms.HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(UcBaseStreamLink, ResourcesUtil.GetString(STR_HELP_STREAM_NAME))

        HelpProvider1.SetHelpNavigator(UcProposedStreamLink, Windows.Forms.HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(UcProposedStreamLink, ResourcesUtil.GetString(STR_HELP_STREAM_NAME))
        cmdHelpStreamName.Tag = ResourcesUtil.GetString(STR_HELP_STREAM_NAME)

        ' Define Hx to be reuse 
        HelpProvider1.SetHelpNavigator(PanelUseBaseCaseHeatExchanger, Windows.Forms.HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(PanelUseBaseCaseHeatExchanger, ResourcesUtil.GetString(STR_HELP_DEFINE_HX_TO_BE_REUSE))
        cmdHelpUseBaseCase.Tag = ResourcesUtil.GetString(STR_HELP_DEFINE_HX_TO_BE_REUSE)

        'economizer -> Heat recovery potential
        UcCollapsiblePanel1.Tag = ResourcesUtil.GetString(STR_HELP_ECONOMIZER_HEAT_RECOVERY_POTENTIAL)

        'economizer -> Heat recovery
        UcCollapsiblePanel6.Tag = ResourcesUtil.GetString(STR_HELP_ECONOMIZER_HEAT_RECOVERY)

    End Sub


#End Region

#Region "Controller link"

    ''' <summary>
    ''' Rename and delete requests identify this equipment by the form Name; the context menu items
    ''' from InitializeContextMenu call these.
    ''' </summary>
    Private Sub Rename(ByVal sender As Object, ByVal e As EventArgs)
        mobjController.Rename(Me.Name)
    End Sub

    ''' <summary>
    ''' Delete the object reference on the Model
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Delete(ByVal sender As Object, ByVal e As EventArgs)
        mobjController.Delete(Me.Name)
    End Sub

#End Region

#Region "Theme"
    ''' <summary>
    ''' Sets the form colors first, then themes the main panel and toolbar, and finally refreshes
    ''' control back colors across the form.
    ''' </summary>
    Public Sub ChangeRender(ByVal ColorTheme As ColorThemeType)
        Me.BackColor = GalviNor.Util.Form.ColorTheme.WindowColor(ColorTheme)
        Me.ForeColor = GalviNor.Util.Form.ColorTheme.ForeColor(ColorTheme)

        GalviNor.Util.Form.ColorTheme.ApplyThemeTo(FlowLayoutPanel3, ColorTheme)
        GalviNor.Util.Form.ColorTheme.ApplyThemeTo(UcEquipmentBar1, ColorTheme)
        GalviNor.Util.Form.ColorTheme.RefreshControlBackColor(Me, ColorTheme)

    End Sub

#End Region

#Region "Controler links"

    Private Sub AddBaseEconomizer(ByVal sender As Object, ByVal e As EventArgs)
        AddNextEconomizer(False)
    End Sub

    Private Sub AddProposedEconomizer(ByVal sender As Object, ByVal e As EventArgs)
        AddNextEconomizer(True)
    End Sub

    ''' <summary>
    ''' The name is used only as a guard: nothing happens until at least one case holds an
    ''' economizer. The controller receives this form and the case flag to add the next economizer.
    ''' </summary>
    Private Sub AddNextEconomizer(ByVal IsProposed As Boolean)
        Dim EconomizerName As String = ""

        If Not mobjBaseEconomizer Is Nothing Then
            EconomizerName = mobjBaseEconomizer.Name
        ElseIf Not mobjProposedEconomizer Is Nothing Then
            EconomizerName = mobjProposedEconomizer.Name
        End If
        If EconomizerName = "" Then Exit Sub

        mobjController.AddNextEconomizer(Me.Name, Me, IsProposed)
    End Sub


#End Region

#Region "Control Events -> Connections"

    ''' <summary>
    ''' Layout is suspended and flagged so the first visible Enter resumes it. Control handlers are
    ''' attached here rather than in the constructor, so the refresh done during construction
    ''' triggers none of them.
    ''' </summary>
    Private Sub frmEconomizer_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.SuspendLayout()
        mboolIsLayoutSuspended = True
        mboolIsLoading = True

        AddEventHandlers()

        ValidateForm()

        mboolIsLoading = False
    End Sub

    ''' <summary>
    ''' Both furnace lists share this handler, so both cases are recounted whatever list fired.
    ''' Example: two furnaces and one economizer checked in the base gives a count of 3. A Nothing
    ''' furnace list sets 0 without reading the economizer list. It then raises one link event per
    ''' existing case, validates, and refreshes the whole form so results follow the new links.
    ''' </summary>
    Private Sub FurnaceList_StatusChanged()

        'Base case
        Dim BaseChecked As List(Of String) = BaseFurnaces.CheckedItems
        If BaseChecked Is Nothing Then
            mintFurnacesChecked = 0
        Else
            mintFurnacesChecked = BaseFurnaces.CheckedItems.Count + BaseEconomizers.CheckedItems.Count
        End If

        'Proposed case
        Dim ProposedChecked As List(Of String) = ProposedFurnaces.CheckedItems
        If ProposedChecked Is Nothing Then
            mintProposedFurnacesChecked = 0
        Else
            mintProposedFurnacesChecked = ProposedFurnaces.CheckedItems.Count + ProposedEconomizers.CheckedItems.Count
        End If
        If mobjBaseEconomizer IsNot Nothing Then
            Dim [event] As New LinkUpdatedArg(BaseChecked, mobjBaseEconomizer.Name, False)
            RaiseEvent FurnaceLinkUpdated(Me, [event])
        End If

        If mobjProposedEconomizer IsNot Nothing Then
            Dim [event] As New LinkUpdatedArg(ProposedChecked, mobjProposedEconomizer.Name, True)
            RaiseEvent FurnaceLinkUpdated(Me, [event])
        End If


        ValidateForm()

        'Refresh the form
        RefreshForm()
    End Sub


    ''' <summary>
    ''' Same counting as the furnace handler, keyed off the economizer lists, raising
    ''' EconomizerLinkUpdated with the checked economizer names; it validates but does not call
    ''' RefreshForm, so the result lines are not recalculated here.
    ''' </summary>
    Private Sub mEconomizerListForm_StatusChanged()

        Dim BaseChecked As List(Of String) = BaseEconomizers.CheckedItems
        If BaseChecked Is Nothing Then
            mintFurnacesChecked = 0

        Else
            mintFurnacesChecked = BaseFurnaces.CheckedItems.Count + BaseEconomizers.CheckedItems.Count
        End If

        Dim ProposedChecked As List(Of String) = ProposedEconomizers.CheckedItems
        If ProposedChecked Is Nothing Then
            mintProposedFurnacesChecked = 0
        Else
            mintProposedFurnacesChecked = ProposedFurnaces.CheckedItems.Count + ProposedEconomizers.CheckedItems.Count
        End If

        If mobjBaseEconomizer IsNot Nothing Then
            Dim [event] As New LinkUpdatedArg(BaseChecked, mobjBaseEconomizer.Name, False)
            RaiseEvent EconomizerLinkUpdated(Me, [event])
        End If

        If mobjProposedEconomizer IsNot Nothing Then
            Dim [event] As New LinkUpdatedArg(ProposedChecked, mobjProposedEconomizer.Name, True)
            RaiseEvent EconomizerLinkUpdated(Me, [event])
        End If


        ValidateForm()

    End Sub

    Private Sub BaseEquipmentChanged(ByVal sender As Object, ByVal e As EventArgs)
        UpdateControlsStatus(False)
        UpdateControlsStatus(True)

    End Sub

    ''' <summary>
    ''' Wired to the reuse checkbox. Changes made by the form itself under the loading flag are
    ''' ignored; a user change writes UseNTUMethod, publishes the proposed economizer with the
    ''' checkbox as sender, then updates control states so the heat exchanger button follows the new
    ''' flag.
    ''' </summary>
    Private Sub ProposedEquipmentChanged(ByVal sender As Object, ByVal e As EventArgs)

        If mboolIsLoading Then Exit Sub

        If mobjProposedEconomizer IsNot Nothing Then mobjProposedEconomizer.UseNTUMethod = cbDefineHxToBeReuse.Checked

        mboolIsLoading = True
        If Not mobjProposedEconomizer Is Nothing Then
            Dim e1 As New UpdateEquipmentArg(Of FurnaceEconomizer)(mintProposedRoomIndex, mobjProposedEconomizer, True)
            RaiseEvent UpdateObject(sender, e1)
        End If

        mboolIsLoading = False

        UpdateControlsStatus(False)
        UpdateControlsStatus(True)
    End Sub

    ''' <summary>
    ''' Shared by the stream line link and both stream link controls; text equal to resource entry
    ''' 902 adds a new heat recovery stream, and any other text is treated as an existing stream
    ''' name to open.
    ''' </summary>
    Private Sub Stream_HyperLinkClick(ByVal StreamName As String)

        Select Case StreamName

            Case ResourcesUtil.GetString(902)
                mobjController.AddNewHeatRecoveryStream()

            Case Else
                mobjController.ShowHeatRecovery(StreamName)

        End Select

    End Sub

    Private Sub ShowEquipment(ByVal Name As String)
        mobjController.ShowEquipment(Name)
    End Sub

    ''' <summary>
    ''' Opens a modal dialog on the proposed economizer's NTU calculator; edits come back through
    ''' NTUCalculatorChanged while the dialog is open, and the dialog is disposed once it closes.
    ''' </summary>
    Private Sub ShowHxDefinition(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mobjProposedEconomizer Is Nothing Then Exit Sub

        Dim frm As New frmHxDefinition(mobjProposedEconomizer.NTUCalculator)
        AddHandler frm.NTUCalculatorChanged, AddressOf NTUCalculatorChanged

        frm.ShowDialog()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Ignores a Nothing calculator or a missing proposed economizer; otherwise stores a new
    ''' NTUCalculator constructed from the one received and publishes the economizer under the
    ''' loading flag.
    ''' </summary>
    Private Sub NTUCalculatorChanged(ByVal NTUCalculator As GalviNor.Integration.Framework.HeatExchange.HeatExchanger.NTU.NTUCalculator)

        If NTUCalculator Is Nothing Then Exit Sub
        If mobjProposedEconomizer Is Nothing Then Exit Sub


        mobjProposedEconomizer.NTUCalculator = New NTUCalculator(NTUCalculator)


        mboolIsLoading = True
        'Update data
        Dim e As New UpdateEquipmentArg(Of FurnaceEconomizer)(mintProposedRoomIndex, mobjProposedEconomizer, True)
        RaiseEvent UpdateObject(Me, e)
        mboolIsLoading = False

    End Sub

    Private Sub ShowHandCursor(ByVal sender As Object, ByVal e As System.EventArgs)

        Me.Cursor = Cursors.Hand

    End Sub

    Private Sub ShowDefaultCursor(ByVal sender As Object, ByVal e As System.EventArgs)

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' The topic keyword comes from the Tag of a picture box button or collapsible panel set in
    ''' UpdateHelpInfo; any other sender, a missing Tag or an empty keyword does nothing, and
    ''' otherwise the topic opens in the controller's help file.
    ''' </summary>
    Private Sub ShowHelp(ByVal sender As System.Object, ByVal e As System.EventArgs) Implements IHelpForm.ShowHelp

        Dim strHelp As String = ""
        Dim strFilePath As String = ""

        If TypeOf sender Is PictureBox Then
            Dim btn As PictureBox = CType(sender, PictureBox)
            If btn.Tag Is Nothing Then Exit Sub
            strHelp = btn.Tag.ToString

        ElseIf TypeOf sender Is ucCollapsiblePanel Then
            Dim btn As ucCollapsiblePanel = CType(sender, ucCollapsiblePanel)
            If btn.Tag Is Nothing Then Exit Sub
            strHelp = btn.Tag.ToString
        End If

        If IsNullOrEmptyString(strHelp) Then Exit Sub

        strFilePath = mobjController.HelpFilePath
        Help.ShowHelp(Me, strFilePath, HelpNavigator.Topic, strHelp)
    End Sub

#End Region

#Region "Toolbar Options -> IPrintable"

    ''' <summary>
    ''' Report actions are keyed by form Name; the toolbar's Print and PrintPDF handlers make the
    ''' same controller calls.
    ''' </summary>
    Public Sub PrintReport() Implements BaseFramework.View.IReportBuilderForm.PrintReport
        mobjController.PrintEquipmentReport(Me.Name)

    End Sub

    Public Sub ShowPdfReport() Implements BaseFramework.View.IReportBuilderForm.ShowPdfReport
        mobjController.ShowEquipmentPdfReport(Me.Name)

    End Sub

#End Region

#Region "Toolbar options - ucEquipmentBar"

    ''' <summary>
    ''' Copy requests go to the controller by form Name; RefreshForm sets which copy options the
    ''' toolbar offers from the cases that exist.
    ''' </summary>
    Private Sub CopyBaseToProposed()
        mobjController.CopyEquipmentBaseToProposed(Me.Name, False)
    End Sub

    Private Sub CopyProposedToBase()
        mobjController.CopyEquipmentProposedToBase(Me.Name, False)
    End Sub

    ''' <summary>
    ''' Parameterless overload for the toolbar Delete event, doing the same as the context-menu
    ''' Delete.
    ''' </summary>
    Private Sub Delete()
        mobjController.Delete(Me.Name)
    End Sub

    Private Sub Print()
        mobjController.PrintEquipmentReport(Me.Name)
    End Sub

    Private Sub PrintPDF()
        mobjController.ShowEquipmentPdfReport(Me.Name)
    End Sub

#End Region

#Region "Unit changes"
    ''' <summary>
    ''' Only acts when a controller exists and the line's Tag is zero or more, storing the chosen
    ''' unit for this equipment type under that Tag; both operands of And are safe to evaluate, and
    ''' no recalculation happens here.
    ''' </summary>
    Private Sub LineNode_UnitChanged(ByVal Unit As Units.AUnit, ByVal Tag As Integer)

        If mobjController IsNot Nothing And Tag >= 0 Then
            mboolIsLoading = True
            mobjController.UnitManager.SetUnitFor(BaseEquipmentType.FURNACEECONOMIZER, Tag, Unit)
            mboolIsLoading = False

        End If


    End Sub


#End Region


#Region "Highlight"


    ''' <summary>
    ''' Join the control events and mark controls to highlight
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AddEventHandlers() Implements IForm.AddEventHandlers
        ' Enter now reaches both Form_Enter and the Handles-based frmEconomizer_Enter. Base and
        ' proposed lists of the same kind share one status handler, which is why those handlers
        ' recount both cases.
        AddHandler Me.Enter, AddressOf Form_Enter
        AddHandler LineStreamInfo.LinkClicked, AddressOf Stream_HyperLinkClick
        AddHandler cmdHxDefinition.Click, AddressOf ShowHxDefinition

        'Base case
        AddHandler BaseFurnaces.StatusChanged, AddressOf FurnaceList_StatusChanged
        AddHandler BaseEconomizers.StatusChanged, AddressOf mEconomizerListForm_StatusChanged
        AddHandler UcBaseStreamLink.ShowStreamClicked, AddressOf Stream_HyperLinkClick
        AddHandler BaseFurnaces.LinkClicked, AddressOf ShowEquipment
        AddHandler BaseEconomizers.LinkClicked, AddressOf ShowEquipment
        AddHandler cmdAddBaseEconomizer.Click, AddressOf AddBaseEconomizer

        'Proposed case
        AddHandler ProposedFurnaces.StatusChanged, AddressOf FurnaceList_StatusChanged
        AddHandler ProposedEconomizers.StatusChanged, AddressOf mEconomizerListForm_StatusChanged
        AddHandler UcProposedStreamLink.ShowStreamClicked, AddressOf Stream_HyperLinkClick
        AddHandler ProposedFurnaces.LinkClicked, AddressOf ShowEquipment
        AddHandler ProposedEconomizers.LinkClicked, AddressOf ShowEquipment
        ' Only the proposed column has a reuse-exchanger checkbox, so only it feeds
        ' ProposedEquipmentChanged.
        AddHandler cbDefineHxToBeReuse.CheckedChanged, AddressOf ProposedEquipmentChanged
        AddHandler cmdAddProposedEconomizer.Click, AddressOf AddProposedEconomizer

        'Help
        AddHandler cmdHelpBoilerConnectedToCondensingEconomizer.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpEconomizerAssociatedWithThisCondensingEconomizer.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpStreamName.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpUseBaseCase.MouseEnter, AddressOf ShowHandCursor

        AddHandler cmdHelpBoilerConnectedToCondensingEconomizer.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpEconomizerAssociatedWithThisCondensingEconomizer.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpStreamName.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpUseBaseCase.MouseLeave, AddressOf ShowDefaultCursor

        AddHandler cmdHelpBoilerConnectedToCondensingEconomizer.Click, AddressOf ShowHelp
        AddHandler cmdHelpEconomizerAssociatedWithThisCondensingEconomizer.Click, AddressOf ShowHelp
        AddHandler cmdHelpStreamName.Click, AddressOf ShowHelp
        AddHandler cmdHelpUseBaseCase.Click, AddressOf ShowHelp
        AddHandler UcCollapsiblePanel1.Show_Help, AddressOf ShowHelp
        AddHandler UcCollapsiblePanel6.Show_Help, AddressOf ShowHelp

        'Toolbar
        AddHandler UcEquipmentBar1.CopyBaseToProposed, AddressOf CopyBaseToProposed
        AddHandler UcEquipmentBar1.CopyProposedToBase, AddressOf CopyProposedToBase
        AddHandler UcEquipmentBar1.Delete, AddressOf Delete
        AddHandler UcEquipmentBar1.Print, AddressOf Print
        AddHandler UcEquipmentBar1.ShowPdfReport, AddressOf PrintPDF

        'Unit changes
        AddHandler LineEnergyAvailableInFluegasAboveDewpoint.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler LineFinalFlueGasTemperature.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler LineFlueGasFlowRate.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler LineFluegasInletTemperature.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler LineFlueGasWaterDewpoint.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler LineHeatRecoveredAboveDewpoint.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler LineHeatRecoveryBelowDewpoint.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler LineRemainingHeat.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler LineStreamInfo.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler LineTotalEnergyAvailableFluegas.UnitChanged, AddressOf LineNode_UnitChanged

        'Highlight
        Dim obj() As Control = {PanelBoilersConnectedToThisCondensingEconomizer, _
            PanelEconomizersAssociatedWithThisCondensingEconomizer, _
        PanelStreamName, _
        PanelUseBaseCaseHeatExchanger}
        ' These four panels are handed to the highlight manager as one array.
        mobjHighlightManager.AddControlsToHighlight(obj)
    End Sub

    ''' <summary>
    ''' Remove the marked control to highlight
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RemoveEventHandlers() Implements IForm.RemoveEventHandlers
    End Sub

#End Region
End Class
End Namespace
