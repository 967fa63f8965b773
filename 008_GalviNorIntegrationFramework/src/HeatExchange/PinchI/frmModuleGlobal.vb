' A Windows Forms view edits the heat-exchanger and unmatched-stream data of a pinch analysis and
' the minimum temperature approach that goes with it; an AnalyseGlobaleController holds the data.
' Grid and control events become controller calls, and the controller's update events flow back
' into the grids, the delta T box and the labels. Two flags shared by every handler stop those
' round trips from looping: mboolIsLoading marks programmatic refreshes, and mboolFormUpdating
' marks edits that started in a grid. The constructor must wire handlers and fill the combo boxes
' while mboolIsLoading is still True, and only then run the first refresh.
Imports GalviNor.Util
Imports GalviNor.Util.Form
Imports System.Windows.Forms
Imports System.Windows.Forms.DockStyle
Imports GalviNor.Util.Form.DefaultBehavior
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.View

Namespace HeatExchange.PinchI
''' <summary>
''' Works as a tabbed module view (IForm) and as a report source (IReportBuilderForm), and passes
''' both report actions straight to the controller.
''' </summary>
Public Class frmModuleGlobal
    Implements IForm, IReportBuilderForm

#Region "Fields"
    Private Const FONT_NAME As String = "Tahoma"
    ''' <summary>
    ''' Shown in the delta T box in place of a number while the individual-contribution method is
    ''' selected, and the box is then disabled.
    ''' </summary>
    Private Const TRESHOLD As String = "---"
    Private Const KW As String = "Kw"
    Private Const Kw_ENTETE As String = "kW   "
    Private Const TEMPERATURE_ENTETE As String = "°C    "
    Private Const MINIMUM_DECIMAL As Integer = 0
    ''' <summary>
    ''' Passed to UtilModule.FormatNumber every time the delta T value is written into txtDT, so the
    ''' constructor, a refresh and a method switch all format the number the same way.
    ''' </summary>
    Private Const MINIMUM_DECIMAL_TEMPERATURE As Integer = 1

    ''' <summary>
    ''' Given to PublishUpdate as the name of the form that caused a change.
    ''' </summary>
    Public Const FORM_NAME As String = "frmModuleGlobal"

    ''' <summary>
    ''' The single source of data for this form. Nearly every handler reads or writes through it,
    ''' and its events drive the grids.
    ''' </summary>
    Private mobjController As AnalyseGlobaleController

    Private position As String ' Utilisée pour plusieur type de choix

    Private positionMenu As String
    Private positionAction As String

    ''' <summary>
    ''' Re-entrancy guard. It starts True so that the handlers wired in the constructor ignore the
    ''' combo box changes made during setup. RefreshForm and the change handlers raise it while they
    ''' set controls, so that handlers fired by those settings return at once.
    ''' </summary>
    Private mboolIsLoading As Boolean = True
    ''' <summary>
    ''' True only while a grid edit is being pushed to the controller.
    ''' Controller_ModuleInformationUpdated then refreshes name lists and button states but skips
    ''' the full RefreshForm, so the grid the user is editing is not rebuilt under them.
    ''' </summary>
    Private mboolFormUpdating As Boolean

#End Region

#Region "String Constant"
    ''' <summary>
    ''' Resource keys for LanguageResources.ResourcesUtil.GetString, each resolved in the current
    ''' language whenever a label or title is set.
    ''' </summary>
    Private Const STR_MINIMUM_TEMP_APPROACH_TMIN As Integer = 3508
    Private Const STR_VIEW_ALL_STREAMS As Integer = 7019
    Private Const STR_HEAT_EXCHANGERS As Integer = 7100
    Private Const STR_LIST_OF_STREAMS As Integer = 7135
    Private Const STR_ANALYSIS As Integer = 7137
    Private Const STR_STREAM_DATA As Integer = 7182
    Private Const STR_FILTER_TYPE As Integer = 7197
    Private Const STR_EXCHANGER_LIST As Integer = 7207
    Private Const STR_HEAT_EXCHANGER As Integer = 7500
    Private Const STR_UNMATCHED_STREAMS As Integer = 7602
    Private Const STR_UNMATCHED_STREAM_DATA As Integer = 7800
    Private Const STR_HEAT_EXCHANGERS_DATA As Integer = 7801
    Private Const STR_PROCESS_HEATING_AND_COOLING_INFORMATIONS As Integer = 7802
    Private Const STR_TMIN_TYPE As Integer = 7804
    Private Const STR_CHANGE_MODE_TO_STREAMS_ONLY_WANT_TO_SAVE_BEFORE_CONTINUE As Integer = 7805
    Private Const STR_CHANGE_MODE_TO_HEAT_EXCHANGERS_WANT_TO_SAVE_BEFORE_CONTINUE As Integer = 7806
    Private Const STR_UNMATCHED_STREAM_LIST As Integer = 7807
    Private Const STR_UNMATCHED_STREAM_TITLE As Integer = 7808
    Private Const STR_UNITS_SELECTION As Integer = 7809
    Private Const STR_ENERGY As Integer = 7810
    Private Const STR_PROCESS_HEATING_AND_COOLING As Integer = 8019
#End Region

#Region "Properties"
    ''' <summary>
    ''' Lets other code see whether the form is in a programmatic refresh, when control change
    ''' events are to be ignored.
    ''' </summary>
    Public ReadOnly Property IsLoading() As Boolean
        Get
            Return mboolIsLoading
        End Get

    End Property

#End Region

#Region "Methods"
    ''' <summary>
    ''' Order matters here: handlers are attached before the combo boxes are filled, and the loading
    ''' guard is dropped only after setup. RefreshForm returns at once while the guard is up, so it
    ''' can only do its work at the end.
    ''' </summary>
    Public Sub New(ByVal Controller As AnalyseGlobaleController)

        InitializeForm(Me)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        Me.InitializeCboUnits()
        Me.Name = LanguageResources.ResourcesUtil.GetString(STR_PROCESS_HEATING_AND_COOLING, LanguageResources.LanguageSelection.Current)

        ' Initialisation du controller
        mobjController = Controller

        ' Uses mobjController straight away to subscribe to its events, so the controller has to
        ' be assigned before this call.
        AddEventHandlers()

        ' Initialize while loading is true
        InitializeComboBoxes()

        If Not mobjController Is Nothing Then
            ChangeRender(mobjController.MainController.ColorTheme)
        Else
            ChangeRender(ColorThemeType.Classic)
        End If

        ' From here on, user changes to the combo boxes and the delta T box reach the controller.
        mboolIsLoading = False
        mboolFormUpdating = False

        ' These are starting modes only. RefreshForm, called next, switches both grids to the
        ' DTMin or non-DTMin layout according to the controller's GlobalDeltaT.
        ExchangerGrid.Mode = enumExchangerGridMode.Data_WithoutDTMin
        UnmatchedGrid.Mode = enumStreamGridMode.DataStreamMode_WithoutDTMin
        RefreshForm()
        RefreshControlStatus()
    End Sub

    ''' <summary>
    ''' Connects three event paths. Control events go to the form's handlers. Grid edit events go to
    ''' wrappers that set mboolFormUpdating, while check and uncheck events go straight to the
    ''' controller. Controller events go back to the grids and the delta T box.
    ''' </summary>
    Private Sub AddEventHandlers() Implements BaseFramework.View.IForm.AddEventHandlers
        AddHandler UcEquipmentBar1.ShowPdfReport, AddressOf ShowPdfReport
        AddHandler UcEquipmentBar1.Print, AddressOf PrintReport

        AddHandler cboDTType.SelectedValueChanged, AddressOf cboDTType_TextChanged
        AddHandler cboDTType.MouseWheel, AddressOf Combobox_MouseWheel

        AddHandler cboFilterType.SelectedValueChanged, AddressOf cboFilterType_TextChanged
        AddHandler cboFilterType.MouseWheel, AddressOf Combobox_MouseWheel

        AddHandler cmdViewAllStreams.Click, AddressOf ViewAllStreams
        AddHandler cmdAnalysis.Click, AddressOf ShowAnalysis

        AddHandler txtDT.Validated, AddressOf txtDT_TextChanged
        AddHandler txtDT.TextChanged, AddressOf Textbox_TextChanged
        AddHandler txtDT.KeyPress, AddressOf Key_Pressed
        AddHandler UcCoolDTMin.ComboBox1.SelectedIndexChanged, AddressOf DTMinUnitChanged

        AddHandler panelHeatExchangers.FullScreen, AddressOf ShowFullScreen_Exchanger
        AddHandler panelStreams.FullScreen, AddressOf ShowFullScreen_Streams

        AddHandler Me.ExchangerGrid.ValidationError, AddressOf HeatExchangerList_ValidationError
        AddHandler Me.ExchangerGrid.RowAdded, AddressOf HeatExchangerList_RowAdded
        AddHandler Me.ExchangerGrid.RowUpdated, AddressOf HeatExchangerList_RowUpdated
        AddHandler Me.ExchangerGrid.RowDeleted, AddressOf HeatExchangerList_RowDeleted
        AddHandler Me.ExchangerGrid.RowRenamed, AddressOf HeatExchangerList_RowRenamed
        AddHandler Me.ExchangerGrid.RowDoubleClicked, AddressOf HeatExchangerList_RowDoubleClicked
        AddHandler Me.ExchangerGrid.ImportHeatExchanger, AddressOf ImportHeatExchangers
        AddHandler Me.ExchangerGrid.ExtractFromUtilitySystem, AddressOf ExtractFromUtilitySystem
        AddHandler Me.ExchangerGrid.ShowExchangerHxDetails, AddressOf ShowExchangerHxDetails

        ' Lets the controller push a changed comment straight into the grid row, without a full
        ' refresh.
        AddHandler mobjController.ExchangerCommentChanged, AddressOf Me.ExchangerGrid.UpdateExchangerComment

        'Check and uncheck mutliple rows
        AddHandler Me.ExchangerGrid.CheckRowsEvent, AddressOf mobjController.CheckExchangers
        AddHandler Me.ExchangerGrid.UncheckRowsEvent, AddressOf mobjController.UncheckExchangers

        AddHandler Me.UnmatchedGrid.ValidationError, AddressOf StreamList_ValidationError
        AddHandler Me.UnmatchedGrid.RowAdded, AddressOf StreamList_RowAdded
        AddHandler Me.UnmatchedGrid.RowUpdated, AddressOf StreamList_RowUpdated
        AddHandler Me.UnmatchedGrid.RowDeleted, AddressOf StreamList_RowDeleted
        AddHandler Me.UnmatchedGrid.RowRenamed, AddressOf StreamList_RowRenamed
        AddHandler Me.UnmatchedGrid.ImportStreams, AddressOf ImportStreams
        AddHandler Me.UnmatchedGrid.ExtractFromUtilitySystem, AddressOf ExtractFromUtilitySystem
        AddHandler Me.UnmatchedGrid.CheckRowsEvent, AddressOf mobjController.CheckStreams
        AddHandler Me.UnmatchedGrid.UncheckRowsEvent, AddressOf mobjController.UncheckStreams

        'Event raised when a the controller registers a change
        AddHandler Me.mobjController.ModuleInformationUpdated, AddressOf Controller_ModuleInformationUpdated
        ' Validation results go straight to the grid that owns the rows in question, while delta T
        ' errors recolour txtDT through UpdateInvalidTextbox.
        AddHandler Me.mobjController.ExchangerValidated, AddressOf Me.ExchangerGrid.UpdateInvalidTextbox
        AddHandler Me.mobjController.UnmatchedStreamValidated, AddressOf Me.UnmatchedGrid.UpdateInvalidTextbox
        AddHandler Me.mobjController.DeltaTUpdated, AddressOf Me.RefreshDeltaT
        AddHandler Me.mobjController.DeltaTValidated, AddressOf Me.UpdateInvalidTextbox
        AddHandler Me.mobjController.HeatExchangersUpdated, AddressOf Me.ExchangerGrid.SetHeatExchangersCollection
        AddHandler Me.mobjController.StreamsUpdated, AddressOf Me.UnmatchedGrid.SetUnmatchedStreams

        ' Removing the main-controller subscriptions just before adding them means a second call
        ' to this method will not subscribe RefreshForm and AnalysisTypeChanged twice.
        ' RemoveHandler on a delegate that is not subscribed does nothing.
        RemoveEventHandlers()

        'Event raised when the main controller registers a change
        If mobjController.MainController IsNot Nothing Then

            AddHandler mobjController.MainController.GeneralInformationChanged, AddressOf RefreshForm
            AddHandler mobjController.MainController.SettingOptionsChanged, AddressOf Me.RefreshForm
            AddHandler mobjController.AnalasisTypeChanged, AddressOf AnalysisTypeChanged

        End If
    End Sub

    Private Sub RemoveEventHandlers() Implements BaseFramework.View.IForm.RemoveEventHandlers
        'Event raised when the main controller registers a change
        If mobjController.MainController IsNot Nothing Then

            RemoveHandler mobjController.MainController.GeneralInformationChanged, AddressOf RefreshForm
            RemoveHandler mobjController.MainController.SettingOptionsChanged, AddressOf Me.RefreshForm
            RemoveHandler mobjController.AnalasisTypeChanged, AddressOf AnalysisTypeChanged

        End If
    End Sub

    ''' <summary>
    ''' Fills the method and filter lists with the display strings that AnalysisType.ParseDutyType
    ''' and ParseExtractionFilter later turn back into enum values. Items are matched by those
    ''' strings, so both directions must use the same text.
    ''' </summary>
    Private Sub InitializeComboBoxes()
        ' TYPES PLAGES ETUDES
        Me.cboDTType.Items.Clear()
        Me.cboDTType.Items.Add(AnalysisType.DutyTypeToString(AnalysisType.enumDutyType.GlobalContribution))
        Me.cboDTType.Items.Add(AnalysisType.DutyTypeToString(AnalysisType.enumDutyType.IndividualContribution))
        AdjustDropDownWidth(cboDTType)

        Me.cboFilterType.Items.Clear()
        Me.cboFilterType.Items.Add(AnalysisType.ExtractionFilterToString(AnalysisType.enumExtractionFilter.None))
        Me.cboFilterType.Items.Add(AnalysisType.ExtractionFilterToString(AnalysisType.enumExtractionFilter.ShowOnlyExtractedUtilities))
        Me.cboFilterType.Items.Add(AnalysisType.ExtractionFilterToString(AnalysisType.enumExtractionFilter.HideExtractedUtilities))

        ' Runs while mboolIsLoading is still True, so cboFilterType_TextChanged returns early and
        ' does not write the filter straight back to the controller.
        Me.cboFilterType.SelectedItem = AnalysisType.ExtractionFilterToString(Me.mobjController.ExtractionFilter)
        AdjustDropDownWidth(cboFilterType)
    End Sub

    ''' <summary>
    ''' The unit selector for delta T is filled once, starting from the delta temperature base unit,
    ''' and then locked. Only RefreshDeltaT and the global-method branch of cboDTType_TextChanged
    ''' unlock it briefly to show the default unit.
    ''' </summary>
    Private Sub InitializeCboUnits()
        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolDTMin.ComboBox1,
                                                        Units.DeltaTemperature.Unit.BaseUnit,
                                                        1, Nothing)
        UcCoolDTMin.ReadOnly = True
    End Sub


    ''' <summary>
    ''' Runs on every controller change. The stream-name and exchanger-name lists are rebuilt and
    ''' the same list objects are given to both grids. The full RefreshForm is skipped when the
    ''' change came from this form's own grid edit.
    ''' </summary>
    Private Sub Controller_ModuleInformationUpdated(ByVal UpdatingFormName As String)
        Dim names As List(Of String)

        names = Me.mobjController.Generate_StreamNameList()
        Me.ExchangerGrid.AllStreams = names
        Me.UnmatchedGrid.AllStreams = names

        names = Me.mobjController.Generate_HeatExchangerNameList
        Me.ExchangerGrid.HeatExchangers = names
        Me.UnmatchedGrid.HeatExchangers = names

        Me.RefreshControlStatus()

        If mboolFormUpdating Then Exit Sub

        RefreshForm()
    End Sub

    ''' <summary>
    ''' Brings every control into line with the controller. The guard stays raised for the whole
    ''' refresh, so selection and text changes made here do not call back into the controller.
    ''' </summary>
    Public Sub RefreshForm() Implements IForm.RefreshForm
        If Me.mboolIsLoading Then Exit Sub

        Me.mboolIsLoading = True

        Me.ExchangerGrid.DefaultUnits = mobjController.DefaultUnits
        Me.UnmatchedGrid.DefaultUnits = mobjController.DefaultUnits

        Me.RefreshDeltaT()
        Me.RefreshContributionMethod()
        Me.SetStreamListVisibility()

        ' The grid mode is changed only when it differs, so a refresh does not switch a grid's
        ' layout needlessly. A global delta T hides the per-row DTMin column, and the individual
        ' method shows it.
        If Me.mobjController.GlobalDeltaT And Not (Me.ExchangerGrid.Mode = enumExchangerGridMode.Data_WithoutDTMin) Then
            Me.ExchangerGrid.Mode = enumExchangerGridMode.Data_WithoutDTMin
        ElseIf Not Me.mobjController.GlobalDeltaT And Not (Me.ExchangerGrid.Mode = enumExchangerGridMode.Data_WithDTMin) Then
            Me.ExchangerGrid.Mode = enumExchangerGridMode.Data_WithDTMin
        End If

        If Me.mobjController.GlobalDeltaT And Not (UnmatchedGrid.Mode = enumStreamGridMode.DataStreamMode_WithoutDTMin) Then
            UnmatchedGrid.Mode = enumStreamGridMode.DataStreamMode_WithoutDTMin
        ElseIf Not Me.mobjController.GlobalDeltaT And Not (UnmatchedGrid.Mode = enumStreamGridMode.DataStreamMode_WithDTMin) Then
            UnmatchedGrid.Mode = enumStreamGridMode.DataStreamMode_WithDTMin
        End If

        ' Both grids get the full stream list. The exchanger grid also needs the streams to show
        ' the hot and cold side of each exchanger.
        Me.ExchangerGrid.SetHeatExchangersCollection(mobjController.HeatExchangers, mobjController.AllStreams)
        UnmatchedGrid.SetUnmatchedStreams(mobjController.AllStreams)

        UpdateFormLabels()

        Me.mboolIsLoading = False
    End Sub

    ''' <summary>
    ''' Exactly one panel is visible: unmatched streams in stream-only mode, heat exchangers
    ''' otherwise. The analysis and view-all buttons are enabled only when the controller holds at
    ''' least one stream.
    ''' </summary>
    Private Sub RefreshControlStatus()
        If Me.mobjController.IsStreamOnly Then
            Me.panelHeatExchangers.Visible = False
            Me.panelStreams.Visible = True
        Else
            Me.panelHeatExchangers.Visible = True
            Me.panelStreams.Visible = False
        End If

        If Me.mobjController.AllStreams.Count = 0 Then
            Me.cmdAnalysis.Enabled = False
            Me.cmdViewAllStreams.Enabled = False
        Else
            Me.cmdAnalysis.Enabled = True
            Me.cmdViewAllStreams.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The unit control is kept read-only. It is unlocked only long enough to show the default
    ''' temperature-difference unit. The value is converted into that same unit before formatting, so the
    ''' number and the symbol always agree.
    ''' </summary>
    Private Sub RefreshDeltaT()
        UcCoolDTMin.ReadOnly = False
        UcCoolDTMin.Button.Text = Me.mobjController.DefaultUnits(enumUnitType.DeltaTemperature).Symbol
        UcCoolDTMin.ComboBox1.SelectedItem = Me.mobjController.DefaultUnits(enumUnitType.DeltaTemperature)
        UcCoolDTMin.ReadOnly = True
        ' The value is read in the default unit before formatting. For example, a stored 10 °C
        ' difference with a default unit of °F is passed to FormatNumber as 18, while the selector
        ' shows °F.
        Me.txtDT.Text = UtilModule.FormatNumber(Me.mobjController.DeltaT.Value(Me.mobjController.DefaultUnits(enumUnitType.DeltaTemperature)), MINIMUM_DECIMAL_TEMPERATURE, Nothing)
    End Sub

    ''' <summary>
    ''' Setting SelectedItem fires cboDTType's change event. The handler does nothing only because
    ''' RefreshForm has raised mboolIsLoading before calling this method.
    ''' </summary>
    Private Sub RefreshContributionMethod()
        If Me.mobjController.GlobalDeltaT Then
            Me.cboDTType.SelectedItem = AnalysisType.DutyTypeToString(AnalysisType.enumDutyType.GlobalContribution)
        Else
            Me.cboDTType.SelectedItem = AnalysisType.DutyTypeToString(AnalysisType.enumDutyType.IndividualContribution)
        End If
    End Sub

    ''' <summary>
    ''' Sets the window caption for the current analysis type. In exchanger mode the unmatched grid
    ''' is forced to its non-DTMin layout; when called from RefreshForm, that layout is then reset
    ''' from GlobalDeltaT.
    ''' </summary>
    Private Sub SetStreamListVisibility()
        If Me.mobjController.IsStreamOnly Then

            Me.Text = LanguageResources.ResourcesUtil.GetString(STR_UNMATCHED_STREAM_DATA, LanguageResources.LanguageSelection.Current)

        Else

            Me.UnmatchedGrid.Mode = enumStreamGridMode.DataStreamMode_WithoutDTMin
            Me.Text = LanguageResources.ResourcesUtil.GetString(STR_HEAT_EXCHANGERS_DATA, LanguageResources.LanguageSelection.Current)

        End If

        ' Called on every refresh so that the controller's menu matches the analysis type just
        ' applied.
        mobjController.ReloadMenu()
    End Sub

    ''' <summary>
    ''' Refills the unmatched grid from scratch with only the streams that
    ''' ProcessStreams.IsNotInExchanger accepts. The guard is raised so that grid changes made while
    ''' loading are not handled as edits.
    ''' </summary>
    Private Sub chargementDataListViewUnmatchStream()
        'on filtre pour obtenir les "streamProcess" qui ne sont pas dans le système HE et on rempli le listview Originaire
        Me.mboolIsLoading = True

        Me.UnmatchedGrid.ClearList()
        Me.UnmatchedGrid.AddStreams(mobjController.AllStreams.Filter(AddressOf ProcessStreams.IsNotInExchanger))

        Me.mboolIsLoading = False
    End Sub

    ''' <summary>
    ''' Puts edited objects back into the controller's collections by name. Each lookup that returns
    ''' -1 leaves that collection as it is. A stream is replaced in both AllStreams and
    ''' SelectedStreams, wherever its name is found. The grid is then cleared and reloaded from the
    ''' updated collections.
    ''' </summary>
    Private Sub mfrmProcessStreamManagement_HeatExchangerUpdated(ByVal Exchanger As HeatExchange.HeatExchanger.HeatExchanger,
                                                                  ByVal HotStream As Stream.ProcessStream,
                                                                  ByVal ColdStream As Stream.ProcessStream)
        Dim index As Integer = -1

        index = mobjController.HeatExchangers.IndexOf(Exchanger.Name)
        If index > -1 Then
            mobjController.HeatExchangers(index) = Exchanger
        End If

        index = mobjController.AllStreams.IndexOf(HotStream.Name)
        If index > -1 Then
            mobjController.AllStreams(index) = HotStream
        End If

        index = mobjController.SelectedStreams.IndexOf(HotStream.Name)
        If index > -1 Then
            mobjController.SelectedStreams(index) = HotStream
        End If
        index = mobjController.AllStreams.IndexOf(ColdStream.Name)
        If index > -1 Then
            mobjController.AllStreams(index) = ColdStream
        End If
        index = mobjController.SelectedStreams.IndexOf(ColdStream.Name)
        If index > -1 Then
            mobjController.SelectedStreams(index) = ColdStream
        End If

        Me.ExchangerGrid.ClearList()
        Me.ExchangerGrid.SetHeatExchangersCollection(mobjController.HeatExchangers, mobjController.AllStreams)
    End Sub

    ''' <summary>
    ''' The colour is reset to valid first, and only an item named "Process Heating and Cooling"
    ''' with PropertyID 1 marks txtDT invalid. Items are popped into a temporary stack to be read,
    ''' because a Stack cannot be searched in place.
    ''' </summary>
    Private Sub UpdateInvalidTextbox(ByVal ErrorStack As Stack(Of BaseFramework.ValidationItem))
        Dim tempStack As New Stack(Of ValidationItem)
        Dim ValidationError As ValidationItem = New ValidationItem
        txtDT.ForeColor = Global.GalviNor.Util.Constants.VALID_FORECOLOR

        While ErrorStack.Count > 0
            ValidationError = ErrorStack.Pop
            tempStack.Push(ValidationError)

            Select Case ValidationError.Name
                Case "Process Heating and Cooling"
                    Select Case ValidationError.PropertyID
                        Case 1
                            txtDT.ForeColor = Global.GalviNor.Util.Constants.INVALID_FORECOLOR
                        Case Else
                    End Select
            End Select
        End While

        ' Popping the temporary stack back restores the caller's stack to its first order, so
        ' other subscribers to DeltaTValidated still see every error in order.
        While tempStack.Count > 0
            ErrorStack.Push(tempStack.Pop)
        End While
    End Sub

    ''' <summary>
    ''' Takes the ExchangerChanged event from the details dialog and hands the edited exchanger and
    ''' both of its streams to the controller.
    ''' </summary>
    Private Sub UpdateHeatExchanger(ByVal Exchanger As HeatExchange.HeatExchanger.HeatExchanger,
                                     ByVal HotStream As Stream.ProcessStream,
                                     ByVal ColdStream As Stream.ProcessStream)
        mobjController.UpdateExchanger(Exchanger, HotStream, ColdStream)
    End Sub

    ''' <summary>
    ''' Re-reads every caption from the resource table in the current language. The equipment bar
    ''' title also depends on stream-only mode, and Form_Enter uses that title as the tab key.
    ''' </summary>
    Private Sub UpdateFormLabels()
        Me.UcCollapsiblePanel1.HeaderTitle = LanguageResources.ResourcesUtil.GetString(STR_PROCESS_HEATING_AND_COOLING_INFORMATIONS, LanguageResources.LanguageSelection.Current)

        If Not Me.mobjController.IsStreamOnly Then
            Me.UcEquipmentBar1.Title = LanguageResources.ResourcesUtil.GetString(STR_HEAT_EXCHANGERS_DATA, LanguageResources.LanguageSelection.Current)

        Else
            Me.UcEquipmentBar1.Title = LanguageResources.ResourcesUtil.GetString(STR_STREAM_DATA, LanguageResources.LanguageSelection.Current)

        End If

        lblXDTType.Text = LanguageResources.ResourcesUtil.GetString(STR_TMIN_TYPE, LanguageResources.LanguageSelection.Current)
        lbDTMin.Text = LanguageResources.ResourcesUtil.GetString(STR_MINIMUM_TEMP_APPROACH_TMIN, LanguageResources.LanguageSelection.Current)
        Me.lblXFilterType.Text = LanguageResources.ResourcesUtil.GetString(STR_FILTER_TYPE, LanguageResources.LanguageSelection.Current)

        Me.panelHeatExchangers.HeaderTitle = LanguageResources.ResourcesUtil.GetString(STR_HEAT_EXCHANGERS, LanguageResources.LanguageSelection.Current)
        Me.panelStreams.HeaderTitle = LanguageResources.ResourcesUtil.GetString(STR_UNMATCHED_STREAMS, LanguageResources.LanguageSelection.Current)
        Me.cmdAnalysis.Text = LanguageResources.ResourcesUtil.GetString(STR_ANALYSIS, LanguageResources.LanguageSelection.Current) & "..."
        Me.cmdViewAllStreams.Text = LanguageResources.ResourcesUtil.GetString(STR_VIEW_ALL_STREAMS, LanguageResources.LanguageSelection.Current) & "..."
    End Sub

    ''' <summary>
    ''' Applies the window colours first, then themes the named panel and equipment bar, then walks
    ''' the child controls so their backgrounds match the theme.
    ''' </summary>
    Public Sub ChangeRender(ByVal ColorTheme As ColorThemeType)
        Me.BackColor = Global.GalviNor.Util.Form.ColorTheme.WindowColor(ColorTheme)
        Me.ForeColor = Global.GalviNor.Util.Form.ColorTheme.ForeColor(ColorTheme)

        Global.GalviNor.Util.Form.ColorTheme.ApplyThemeTo(Me.Panel3, ColorTheme)
        Global.GalviNor.Util.Form.ColorTheme.ApplyThemeTo(Me.UcEquipmentBar1, ColorTheme)
        Global.GalviNor.Util.Form.ColorTheme.RefreshControlBackColor(Me, ColorTheme)
    End Sub

    ''' <summary>
    ''' After the import the menu is reloaded only if the controller then holds at least one stream.
    ''' </summary>
    Private Sub ImportHeatExchangers()
        mobjController.ImportExchangers("", False)

        If mobjController.AllStreams.Count > 0 Then
            mobjController.ReloadMenu()
        End If
    End Sub

    Private Sub ImportStreams()
        mobjController.ImportStreams("", False)

        If mobjController.AllStreams.Count > 0 Then
            mobjController.ReloadMenu()
        End If
    End Sub

    Private Sub ExtractFromUtilitySystem()
        mobjController.ExtractDataFromUtilitySystem()
    End Sub

    ''' <summary>
    ''' Validation errors from the exchanger grid are logged by the main controller, not shown by
    ''' this form.
    ''' </summary>
    Private Sub HeatExchangerList_ValidationError(ByVal ValidationError As Stack(Of ValidationItem))
        mobjController.MainController.AddErrorLog(ValidationError)
    End Sub

    ''' <summary>
    ''' Raising mboolFormUpdating around the controller call keeps the ModuleInformationUpdated
    ''' event it may raise from rebuilding this grid mid-edit. The update, delete and rename
    ''' handlers below use the same pattern.
    ''' </summary>
    Private Sub HeatExchangerList_RowAdded(ByVal Exchanger As HeatExchange.HeatExchanger.structExchanger)
        mboolFormUpdating = True
        mobjController.AddNewExchanger(Exchanger)
        mboolFormUpdating = False
    End Sub

    Private Sub HeatExchangerList_RowUpdated(ByVal Exchanger As HeatExchange.HeatExchanger.structExchanger)
        mboolFormUpdating = True
        mobjController.UpdateExchanger(Exchanger)
        mboolFormUpdating = False
    End Sub

    Private Sub HeatExchangerList_RowDeleted(ByVal Name As String)
        mboolFormUpdating = True
        mobjController.DeleteExchanger(Name)
        mboolFormUpdating = False
    End Sub

    Private Sub HeatExchangerList_RowRenamed(ByVal OldName As String, ByVal Info As HeatExchange.HeatExchanger.structExchanger)
        mboolFormUpdating = True
        mobjController.RenameExchanger(OldName, Info)
        mboolFormUpdating = False
    End Sub

    Private Sub HeatExchangerList_RowDoubleClicked(ByVal ExchangerInfo As HeatExchange.HeatExchanger.structExchanger)
        Dim Exchanger As HeatExchange.HeatExchanger.HeatExchanger
        Dim HotStream As Stream.ProcessStream
        Dim ColdStream As Stream.ProcessStream

    End Sub

    ''' <summary>
    ''' Same path as exchanger-grid errors: the whole error stack goes to the main controller's log.
    ''' </summary>
    Private Sub StreamList_ValidationError(ByVal ValidationError As Stack(Of ValidationItem))
        mobjController.MainController.AddErrorLog(ValidationError)
    End Sub

    Private Sub StreamList_RowAdded(ByVal Stream As Stream.ProcessStream)
        mboolFormUpdating = True
        mobjController.AddNewUnmatchedStream(Stream)
        mboolFormUpdating = False
    End Sub

    Private Sub StreamList_RowUpdated(ByVal Stream As Stream.ProcessStream)
        mboolFormUpdating = True
        mobjController.UpdateUnmatchedStream(Stream)
        mboolFormUpdating = False
    End Sub

    Private Sub StreamList_RowDeleted(ByVal Name As String)
        mboolFormUpdating = True
        mobjController.DeleteUnmatchedStream(Name)
        mboolFormUpdating = False
    End Sub

    Private Sub StreamList_RowRenamed(ByVal OldName As String, ByVal NewName As String)
        mboolFormUpdating = True
        mobjController.RenameUnmatchedStream(OldName, NewName)
        mboolFormUpdating = False
    End Sub

    ''' <summary>
    ''' Opens a second, larger exchanger grid in a modal dialog. Unlike the embedded grid, its row
    ''' events go straight to the controller without setting mboolFormUpdating, so any module update
    ''' they trigger also refreshes this form.
    ''' </summary>
    Private Sub ShowFullScreen_Exchanger()

        Dim ExchangerList As New ExchangerGrid

        'Add event handlers
        AddHandler ExchangerList.ValidationError, AddressOf HeatExchangerList_ValidationError
        ' With relaxed delegate binding, the grid's RowAdded and related events can be wired
        ' straight to the controller's methods.
        AddHandler ExchangerList.RowAdded, AddressOf mobjController.AddNewExchanger
        AddHandler ExchangerList.RowUpdated, AddressOf mobjController.UpdateExchanger
        AddHandler ExchangerList.RowDeleted, AddressOf mobjController.DeleteExchanger
        AddHandler ExchangerList.RowRenamed, AddressOf mobjController.RenameExchanger
        AddHandler ExchangerList.RowDoubleClicked, AddressOf HeatExchangerList_RowDoubleClicked
        AddHandler ExchangerList.ImportHeatExchanger, AddressOf ImportHeatExchangers
        AddHandler ExchangerList.ExtractFromUtilitySystem, AddressOf ExtractFromUtilitySystem
        AddHandler ExchangerList.ShowExchangerHxDetails, AddressOf ShowExchangerHxDetails

        AddHandler mobjController.HeatExchangersUpdated, AddressOf ExchangerList.SetHeatExchangersCollection
        AddHandler mobjController.ExchangerValidated, AddressOf ExchangerList.UpdateInvalidTextbox

        Dim Finisher As BaseFramework.CustomControl.FinishDialogBox = New BaseFramework.CustomControl.FinishDialogBox(LanguageResources.ResourcesUtil.GetString(STR_HEAT_EXCHANGER, LanguageResources.LanguageSelection.Current) _
                                                                                                                         , ExchangerList _
                                                                                                                         , mobjController.MainController.ColorTheme, False)
        ' The dialog grid copies the embedded grid's mode, so it shows or hides the DTMin column
        ' the same way.
        ExchangerList.Mode = Me.ExchangerGrid.Mode
        ExchangerList.DefaultUnits = mobjController.DefaultUnits
        ExchangerList.SetHeatExchangersCollection(mobjController.HeatExchangers, mobjController.AllStreams)
        Finisher.ShowDialog()

        ' After the dialog closes, the controller-side subscriptions are removed so the controller
        ' no longer calls into the discarded grid.
        RemoveHandler mobjController.HeatExchangersUpdated, AddressOf ExchangerList.SetHeatExchangersCollection
        RemoveHandler mobjController.ExchangerValidated, AddressOf ExchangerList.UpdateInvalidTextbox

    End Sub

    ''' <summary>
    ''' Same pattern as ShowFullScreen_Exchanger, for unmatched streams: edits go straight to the
    ''' controller, and the controller's stream events feed the dialog grid only while it is open.
    ''' </summary>
    Private Sub ShowFullScreen_Streams()
        Dim StreamList As New StreamGrid(enumStreamGridMode.DataStreamMode_WithoutDTMin)

        'Add event handlers
        AddHandler StreamList.ValidationError, AddressOf StreamList_ValidationError
        AddHandler StreamList.RowAdded, AddressOf mobjController.AddNewUnmatchedStream
        AddHandler StreamList.RowUpdated, AddressOf mobjController.UpdateUnmatchedStream
        AddHandler StreamList.RowDeleted, AddressOf mobjController.DeleteUnmatchedStream
        AddHandler StreamList.RowRenamed, AddressOf mobjController.RenameUnmatchedStream
        AddHandler StreamList.ImportStreams, AddressOf ImportStreams
        AddHandler StreamList.ExtractFromUtilitySystem, AddressOf ExtractFromUtilitySystem

        AddHandler mobjController.StreamsUpdated, AddressOf StreamList.SetUnmatchedStreams
        AddHandler mobjController.UnmatchedStreamValidated, AddressOf StreamList.UpdateInvalidTextbox

        Dim Finisher As BaseFramework.CustomControl.FinishDialogBox = New BaseFramework.CustomControl.FinishDialogBox(LanguageResources.ResourcesUtil.GetString(STR_UNMATCHED_STREAM_TITLE, LanguageResources.LanguageSelection.Current) _
                                                                                                                         , StreamList _
                                                                                                                         , mobjController.MainController.ColorTheme, False)
        ' The mode set at construction is replaced here by the embedded grid's current mode.
        StreamList.Mode = UnmatchedGrid.Mode
        StreamList.DefaultUnits = mobjController.DefaultUnits
        StreamList.SetUnmatchedStreams(mobjController.AllStreams)
        Finisher.ShowDialog()

        RemoveHandler mobjController.StreamsUpdated, AddressOf StreamList.SetUnmatchedStreams
        RemoveHandler mobjController.UnmatchedStreamValidated, AddressOf StreamList.UpdateInvalidTextbox

    End Sub

#Region "Show sub form"
    ''' <summary>
    ''' Shows a wait cursor while the controller builds and shows the analysis form, then restores
    ''' the default cursor.
    ''' </summary>
    Private Sub ShowAnalysis(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        mobjController.ShowAnalysisForm()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens the details dialog only when the exchanger and both of its streams are found;
    ''' otherwise it does nothing. The streams are looked up by exchanger name together with the
    ''' stream name.
    ''' </summary>
    Private Sub ShowExchangerHxDetails(ExchangerName As String)
        Dim Exchanger As HeatExchange.HeatExchanger.HeatExchanger = mobjController.HeatExchangers.Find(ExchangerName)
        Dim HotStream As ProcessStream = Nothing
        Dim ColdStream As ProcessStream = Nothing
        Dim frmHxDetails As frmHeatExchangerDetails

        If Exchanger Is Nothing Then Exit Sub

        HotStream = mobjController.AllStreams.Find(ExchangerName, Exchanger.HotStreamName)
        ColdStream = mobjController.AllStreams.Find(ExchangerName, Exchanger.ColdStreamName)

        If HotStream Is Nothing Or ColdStream Is Nothing Then Exit Sub

        ' The dialog gets new objects built from the controller's exchanger and streams. Changes
        ' reach the controller only through the ExchangerChanged event and UpdateHeatExchanger.
        frmHxDetails = New frmHeatExchangerDetails(New HeatExchange.HeatExchanger.HeatExchanger(Exchanger) _
                                                   , New ProcessStream(HotStream, True) _
                                                   , New ProcessStream(ColdStream, True))

        AddHandler frmHxDetails.ExchangerChanged, AddressOf UpdateHeatExchanger
        AddHandler frmHxDetails.ExchangerValidated, AddressOf mobjController.AddErrorLog

        frmHxDetails.ShowDialog()
    End Sub

#End Region

    ''' <summary>
    ''' Enter (character 13) commits the delta T at once and moves focus to the next control. Any
    ''' key that IsValidDigit rejects is swallowed, so it never reaches the text box.
    ''' </summary>
    Private Sub Key_Pressed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            txtDT_TextChanged()

            If TypeOf sender Is Control Then
                Dim c As Control = DirectCast(sender, Control)
                Me.SelectNextControl(c, True, True, True, True)
            End If

            Exit Sub
        End If

        If Not IsValidDigit(e.KeyChar) Then
            e.Handled = True
            Exit Sub
        End If


    End Sub

    ''' <summary>
    ''' Shows every stream in a read-only style grid whose DTMin column follows the contribution
    ''' method. The header counts come from filtering the stream list: selected hot, selected cold,
    ''' and streams not checked for this module.
    ''' </summary>
    Private Sub ViewAllStreams(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim frmView As StreamGrid
        If Me.mobjController.GlobalDeltaT Then
            frmView = New StreamGrid(enumStreamGridMode.ViewAllStreamsMode_WithoutDTMin)
        Else
            frmView = New StreamGrid(enumStreamGridMode.ViewAllStreamsMode_WithDTMin)
        End If

        Dim Finisher As BaseFramework.CustomControl.FinishDialogBox = New BaseFramework.CustomControl.FinishDialogBox(LanguageResources.ResourcesUtil.GetString(STR_LIST_OF_STREAMS, LanguageResources.LanguageSelection.Current) _
                                                                                                                         , frmView _
                                                                                                                         , mobjController.MainController.ColorTheme, False)


        Dim lstStreams As ProcessStreams = Me.mobjController.GenerateListOfStreams

        frmView.DefaultUnits = Me.mobjController.DefaultUnits
        ' For example, a list with 3 selected hot streams, 2 selected cold streams and 1 unchecked
        ' stream gives counts of 3, 2 and 1.
        frmView.HotStreamCount = lstStreams.Filter(AddressOf ProcessStreams.IsSelectedHotStream).Count
        frmView.ColdStreamCount = lstStreams.Filter(AddressOf ProcessStreams.IsSelectedColdStream).Count
        frmView.UnselectedStreamCount = lstStreams.Filter(AddressOf ProcessStreams.IsNotModuleGlobalChecked).Count

        frmView.AddStreams(Me.mobjController.GenerateListOfStreams)

        Finisher.ShowDialog()
    End Sub

    ''' <summary>
    ''' Runs when the box loses focus after validation, or when Enter is pressed. It turns the text
    ''' into the controller's DeltaT in the unit shown, then publishes the change. The guard stops
    ''' the publish from re-entering here.
    ''' </summary>
    Private Sub txtDT_TextChanged()
        If mboolIsLoading Then Exit Sub
        Me.mboolIsLoading = True

        Dim objPinchPointsCollection As PinchPoint.PinchPointCollection = New PinchPoint.PinchPointCollection

        Dim decDT As Decimal = 0

        ' Stale pinch results are cleared when no streams are selected: either the selection list
        ' is Nothing or it holds no items.
        If mobjController.SelectedStreams Is Nothing Then
            mobjController.ClearPinchResults()
        End If

        If Me.mobjController.SelectedStreams IsNot Nothing AndAlso Me.mobjController.SelectedStreams.Count <= 0 Then
            mobjController.ClearPinchResults()
        End If

        ' If no unit is selected, Celsius is used to read the number.
        Dim CurrentUnit As AUnit = Me.UcCoolDTMin.ComboBox1.SelectedItem
        If CurrentUnit Is Nothing Then CurrentUnit = DeltaTemperature.Unit.Celsius

        Dim newDT As Decimal = 0
        ' Text that does not parse under the current culture is stored as a DeltaTemperature of
        ' Decimal.MaxValue; the last good value is not kept. Valid text such as "12.5" with °C
        ' selected becomes DeltaTemperature(12.5, Celsius).
        If Not Decimal.TryParse(txtDT.Text, newDT) Then
            mobjController.DeltaT = New DeltaTemperature(Decimal.MaxValue)

        Else
            mobjController.DeltaT = New DeltaTemperature(newDT, CurrentUnit)

        End If

        ' Tells every listener that this form changed the data.
        ' Controller_ModuleInformationUpdated then refreshes the grids and the buttons.
        Me.mobjController.PublishUpdate(FORM_NAME)

        Me.mboolIsLoading = False

    End Sub

    ''' <summary>
    ''' Switching the method resets delta T. The global method sets 10 °C and shows it in the
    ''' default unit. The individual method sets 0 °C, shows the placeholder and disables the box.
    ''' </summary>
    Private Sub cboDTType_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub
        Me.mboolIsLoading = True

        Select Case AnalysisType.ParseDutyType(Me.cboDTType.SelectedItem)
            Case AnalysisType.enumDutyType.GlobalContribution
                mobjController.GlobalDeltaT = True
                txtDT.Enabled = True
                ' The unit selector is unlocked only to show the default unit, then locked again,
                ' as RefreshDeltaT does.
                mobjController.DeltaT = New DeltaTemperature(10, DeltaTemperature.Unit.Celsius)

                Me.UcCoolDTMin.ReadOnly = False
                Me.UcCoolDTMin.Button.Text = Me.mobjController.DefaultUnits(enumUnitType.DeltaTemperature).Symbol
                Me.UcCoolDTMin.ComboBox1.SelectedItem = Me.mobjController.DefaultUnits(enumUnitType.DeltaTemperature)
                Me.UcCoolDTMin.ReadOnly = True


                Me.txtDT.Text = UtilModule.FormatNumber(Me.mobjController.DeltaT.Value(Me.mobjController.DefaultUnits(enumUnitType.DeltaTemperature)), MINIMUM_DECIMAL_TEMPERATURE, Nothing)


            Case AnalysisType.enumDutyType.IndividualContribution

                mobjController.GlobalDeltaT = False
                ' Zero is stored so the controller holds a definite value while the user enters
                ' DTMin values row by row.
                mobjController.DeltaT = New DeltaTemperature(0, DeltaTemperature.Unit.Celsius)
                Me.txtDT.Text = TRESHOLD
                txtDT.Enabled = False

        End Select

        Me.mobjController.PublishUpdate(FORM_NAME)

        ' The guard must come down before RefreshForm, because RefreshForm returns at once while
        ' mboolIsLoading is True. Switching the grid modes depends on that refresh.
        Me.mboolIsLoading = False
        RefreshForm()
    End Sub


    ''' <summary>
    ''' Stores the parsed extraction filter on the controller, publishes the change, then refreshes
    ''' once the guard is down so the grids show the filtered streams.
    ''' </summary>
    Private Sub cboFilterType_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub
        Me.mboolIsLoading = True

        mobjController.ExtractionFilter = AnalysisType.ParseExtractionFilter(Me.cboFilterType.SelectedItem)

        Me.mobjController.PublishUpdate(FORM_NAME)

        Me.mboolIsLoading = False
        RefreshForm()
    End Sub


    ''' <summary>
    ''' Tracks whether this form holds a pending SuspendLayout, so Form_Enter suspends at most once
    ''' and a single ResumeLayout releases it.
    ''' </summary>
    Private mboolIsLayoutSuspended As Boolean = False

    ''' <summary>
    ''' Layout work is put off while the form's tab, found by the equipment bar title, is hidden.
    ''' The first Enter with the tab visible resumes layout and raises GotFocus.
    ''' </summary>
    Private Sub Form_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter

        If Not mobjController.MainController.IsTabbedDocumentVisible(UcEquipmentBar1.Title) Then
            If Not mboolIsLayoutSuspended Then Me.SuspendLayout()
            mboolIsLayoutSuspended = True
            Exit Sub
        End If

        Me.ResumeLayout()
        mboolIsLayoutSuspended = False
        Me.OnGotFocus(e)

    End Sub

    ''' <summary>
    ''' The form starts with layout suspended. Form_Enter resumes it once the tab is actually
    ''' visible.
    ''' </summary>
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.SuspendLayout()
        mboolIsLayoutSuspended = True
    End Sub



    ''' <summary>
    ''' When the controller changes the analysis type, both grids are emptied, and the unmatched
    ''' grid is reloaded with streams not used by any exchanger. Only then is the change published
    ''' and the bar title set to match the new type.
    ''' </summary>
    Private Sub AnalysisTypeChanged(AnalysisType As AnalysisType.enumAnalysisType)
        If mboolIsLoading Then Exit Sub

        Me.ExchangerGrid.ClearList()
        Me.UnmatchedGrid.ClearList()

        SetStreamListVisibility()

        chargementDataListViewUnmatchStream()

        Me.mobjController.PublishUpdate(FORM_NAME)

        Select Case AnalysisType
            Case PinchI.AnalysisType.enumAnalysisType.ExistingPlant
                UcEquipmentBar1.Title = LanguageResources.ResourcesUtil.GetString(STR_HEAT_EXCHANGERS_DATA, LanguageResources.LanguageSelection.Current)
            Case PinchI.AnalysisType.enumAnalysisType.StreamOnly
                UcEquipmentBar1.Title = LanguageResources.ResourcesUtil.GetString(STR_STREAM_DATA, LanguageResources.LanguageSelection.Current)
        End Select

    End Sub


    ''' <summary>
    ''' Re-expresses the stored delta T in the newly chosen unit. The amount is converted before the
    ''' unit is swapped, so the physical difference stays the same.
    ''' </summary>
    Private Sub DTMinUnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.mboolIsLoading Then Exit Sub

        Dim CurrentUnit As AUnit = Me.UcCoolDTMin.ComboBox1.SelectedItem
        If CurrentUnit Is Nothing Then CurrentUnit = DeltaTemperature.Unit.BaseUnit

        ' For example, 10 in °C becomes 18 in °F, or 10 in K, because a temperature difference has
        ' no offset.
        Me.mobjController.DeltaT = New DeltaTemperature(Me.mobjController.DeltaT.Value(CurrentUnit), CurrentUnit)

    End Sub

    Private Sub ShowHandCursor(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub ShowDefaultCursor(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Report output is built entirely by the controller; the view only passes on the equipment
    ''' bar's Print and PDF requests.
    ''' </summary>
    Public Sub PrintReport() Implements BaseFramework.View.IReportBuilderForm.PrintReport
        mobjController.PrintReport()
    End Sub

    Public Sub ShowPdfReport() Implements BaseFramework.View.IReportBuilderForm.ShowPdfReport
        mobjController.ShowPdfReport()
    End Sub

#End Region

End Class
End Namespace
