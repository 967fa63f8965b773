' A Windows Forms user control that lists heat-exchange process streams in an XPTable grid, in one
' of five layouts chosen by enumStreamGridMode. The two data layouts, with and without a ΔTMin/2
' column, are editable; the extraction layout allows only checking; the two view-all layouts are
' read-only. InitializeGrid builds the columns for the current mode, UpdateRow writes a stream
' into a row, and ParseRow reads a row back as a structStreamGridInfo in the current DefaultUnits.
' User edits flow from the grid events through CellValidating, which validates the row and raises
' RowAdded, RowRenamed or RowUpdated to the host, while removals raise RowDeleted. Shared state is
' marrNames, which maps row position to committed stream name, plus the mboolIsLoading and
' mboolIsUpdating flags, which programmatic changes set so the event handlers ignore them.
Option Explicit On
Imports System
Imports System.Text
Imports System.Drawing
Imports System.Windows.Forms
Imports System.IO
Imports XPTable.Models
Imports XPTable.Editors
Imports XPTable.Events
Imports GalviNor.Util.Form
Imports GalviNor.Util
Imports GalviNor.Units
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Integration.Framework.BaseFramework
Imports Constants = GalviNor.Util.Constants

Namespace HeatExchange.PinchI
Partial Public Class StreamGrid : Inherits UserControl : Implements IRenderControl
#Region "Decimal format"
    Private CurrentHorizontalScrollingOffSet As Integer = 0
#End Region
#Region "Constantes"
    ''' <summary>
    ''' Column positions for the editable data layout without ΔTMin/2, in the same order
    ''' InitializeGrid builds the columns. The name column is at 1 here and in every other layout,
    ''' so GridIndexOf, CellDoubleClick and the check/uncheck menu handlers can use
    ''' INDEX_DATA_WITHOUT_STREAMNAME whatever the current mode.
    ''' </summary>
    Public Const INDEX_DATA_WITHOUT_SELECTED As Integer = 0
    Public Const INDEX_DATA_WITHOUT_STREAMNAME As Integer = 1
    Private Const INDEX_DATA_WITHOUT_DUTY As Integer = 2
    Private Const INDEX_DATA_WITHOUT_INITIALTEMPERATURE As Integer = 3
    Private Const INDEX_DATA_WITHOUT_FINALTEMPERATURE As Integer = 4
    Private Const INDEX_DATA_WITHOUT_FLUIDTYPE As Integer = 5
    Private Const INDEX_DATA_WITHOUT_COMMENT As Integer = 6

    ''' <summary>
    ''' Column positions for the data layout with ΔTMin/2. The extra column at 5 pushes fluid type
    ''' and comment one place right of their positions in the layout above, so each access must use
    ''' the constant set that matches menumStreamGridMode.
    ''' </summary>
    Private Const INDEX_DATA_WITH_SELECTED As Integer = 0
    Private Const INDEX_DATA_WITH_STREAMNAME As Integer = 1
    Private Const INDEX_DATA_WITH_DUTY As Integer = 2
    Private Const INDEX_DATA_WITH_INITIALTEMPERATURE As Integer = 3
    Private Const INDEX_DATA_WITH_FINALTEMPERATURE As Integer = 4
    Private Const INDEX_DATA_WITH_DTMIN As Integer = 5
    Private Const INDEX_DATA_WITH_FLUIDTYPE As Integer = 6
    Private Const INDEX_DATA_WITH_COMMENT As Integer = 7

    ''' <summary>
    ''' Column positions for ExtractionMode, whose rows have six cells and no comment column.
    ''' </summary>
    Private Const INDEX_SELECTED_EXTRACTIONMODE As Integer = 0
    Private Const INDEX_STREAMNAME_EXTRACTIONMODE As Integer = 1
    Private Const INDEX_DUTY_EXTRACTIONMODE As Integer = 2
    Private Const INDEX_INITIALTEMPERATURE_EXTRACTIONMODE As Integer = 3
    Private Const INDEX_FINALTEMPERATURE_EXTRACTIONMODE As Integer = 4
    Private Const INDEX_FLUIDTYPE_EXTRACTIONMODE As Integer = 5


    'INDEX_COLUMN_HEAT_EXCHANGERS_VIEWALLSTREAMSWITHOUTDTMIN
    Private Const INDEX_VIEWALLSTREAMWITHOUT_SELECTED As Integer = 0
    ''' <summary>
    ''' In the view-all layouts, temperatures come before duty and heat rate, and the last column
    ''' holds the name of the exchanger the stream is associated with.
    ''' </summary>
    Private Const INDEX_VIEWALLSTREAMWITHOUT_STREAMNAME As Integer = 1
    Private Const INDEX_VIEWALLSTREAMWITHOUT_TIN As Integer = 2
    Private Const INDEX_VIEWALLSTREAMWITHOUT_TOUT As Integer = 3
    Private Const INDEX_VIEWALLSTREAMWITHOUT_DUTY As Integer = 4
    Private Const INDEX_VIEWALLSTREAMWITHOUT_HEATRATE As Integer = 5
    Private Const INDEX_VIEWALLSTREAMWITHOUT_FLUIDTYPE As Integer = 6
    Private Const INDEX_VIEWALLSTREAMWITHOUT_EXCHANGER_ASSOCIATED As Integer = 7

    'INDEX_COLUMN_HEAT_EXCHANGERS_VIEWALLSTREAMSWITHDTMIN
    Private Const INDEX_VIEWALLSTREAMWITH_SELECTED As Integer = 0
    ''' <summary>
    ''' With ΔTMin/2, the extra column sits right after Tout at 4, shifting duty, heat rate, fluid
    ''' type and exchanger one place right of the layout above.
    ''' </summary>
    Private Const INDEX_VIEWALLSTREAMWITH_STREAMNAME As Integer = 1
    Private Const INDEX_VIEWALLSTREAMWITH_TIN As Integer = 2
    Private Const INDEX_VIEWALLSTREAMWITH_TOUT As Integer = 3
    Private Const INDEX_VIEWALLSTREAMWITH_DTMIN As Integer = 4
    Private Const INDEX_VIEWALLSTREAMWITH_DUTY As Integer = 5
    Private Const INDEX_VIEWALLSTREAMWITH_HEATRATE As Integer = 6
    Private Const INDEX_VIEWALLSTREAMWITH_FLUIDTYPE As Integer = 7
    Private Const INDEX_VIEWALLSTREAMWITH_EXCHANGER_ASSOCIATED As Integer = 8


    Private Const INDEX_STREAMNAME_TEMPERATUREMODE As Integer = 0
    Private Const INDEX_INITIALTEMPERATURE_TEMPERATUREMODE As Integer = 1
    Private Const INDEX_FINALTEMPERATURE_TEMPERATUREMODE As Integer = 2
    Private Const INDEX_DUTY_TEMPERATUREMODE As Integer = 3
    Private Const INDEX_FLUIDTYPE_TEMPERATUREMODE As Integer = 4
    Private Const INDEX_TEMPERATURECONTRIBUTION_TEMPERATUREMODE As Integer = 5
    Private Const INDEX_INCLUDED_TEMPERATUREMODE As Integer = 6
    Private Const INDEX_EXCHANGER_ASSOCIATED_TEMPERATUREMODE As Integer = 7

    Private Const CBO_TYPE_WIDTH = 105
#End Region
#Region "Private variables"
    Private FORE_COLOR As Color = SystemColors.WindowText
    Private DEFAULT_FONT As Font = Nothing
    'Fields
    Private Const STR_IMPORT As Integer = 509
    ''' <summary>
    ''' Resource identifiers. Each is passed to ResourcesUtil.GetString to fetch the localized text
    ''' for a header, label, tooltip, menu item or message box, so every number here must exist in
    ''' the resource tables that ResourcesUtil reads.
    ''' </summary>
    Private Const STR_COPY As Integer = 558
    Private Const STR_DUTY As Integer = 956
    Private Const STR_HOT_STREAM As Integer = 966
    Private Const STR_COLD_STREAM As Integer = 967
    Private Const STR_TOUT As Integer = 4100
    Private Const STR_MESSBOX_ARE_YOU_SURE_YOU_WANT_DELETING_THIS_ROW As Integer = 7201
    Private Const STR_MESSBOX_DELETING_ROW_TITLE As Integer = 7202
    Private Const STR_COMMENT As Integer = 7203
    Private Const STR_INSERT_NAME As Integer = 7204
    Private Const STR_TIN As Integer = 7218
    Private Const STR_ADD As Integer = 7220
    Private Const STR_REMOVE As Integer = 7221
    Private Const STR_FLUID_TYPE As Integer = 7224
    Private Const STR_EXTRACT_DATA_FROM_UTILITY_SYSTEMS_SMALL As Integer = 7238
    Private Const STR_CHECK_ROWS As Integer = 7241
    Private Const STR_UNCHECK_ROWS As Integer = 7242
    Private Const STR_HEAT_EXCHANGER As Integer = 7500
    Private Const STR_STREAM_NAME_MISSING_FILL_SOME_BASIC_INFORMATIONS As Integer = 8100
    Private Const STR_STREAM_LIST As Integer = 8101
    Private Const STR_STREAM_NAME_IS_INVALID As Integer = 8102
    Private Const STR_STREAM_NAME_ALREADY_EXIST As Integer = 8103
    Private Const STR_ADD_STREAM As Integer = 8104
    Private Const STR_REMOVE_STREAM As Integer = 8105
    Private Const STR_PROCESS_LIQUID_STREAM As Integer = 8106
    Private Const STR_STREAM_NAME As Integer = 8107
    Private Const STR_HEAT_RATE As Integer = 8108
    Private Const STR_IMPORT_UNMATCHED_STREAMS_DOTS As Integer = 8109
    Private Const STR_MESSBOX_WANT_TO_REMOVE_THESE_STREAMS As Integer = 8110
    Private Const STR_SPACE_HOT_STREAMS_SMALL As Integer = 8111
    Private Const STR_SPACE_COLD_STREAMS_SMALL As Integer = 8112
    Private Const STR_SPACE_UNSELECTED_STREAMS_SMALL As Integer = 8113
    Private Const STR_MESSBOX_A_STREAM_OR_HEAT_EXCHANGER_WITH_THE_NAME_ALREADY_EXIST_SPECIFY_A_DIFFERENT_STREAM_NAME As Integer = 8114
    Private Const STR_MESSBOX_ERROR_RENAMING_STREAM_TITLE As Integer = 8115
    Private Const STR_MESSBOX_ERROR_NAMING_STREAM_TITLE As Integer = 8116
    Private Const STR_IMPORT_STREAMS_FROM_EXCEL As Integer = 8117
    Private Const STR_EXTRACT_DOTS As Integer = 8118
    Private Const STR_THERE_ARE_NO_STREAMS As Integer = 8119

    ''' <summary>
    ''' Decimal places for duty cells: one when the heat-load unit is the kilowatt, two for any
    ''' other unit. Heat rate always uses two. For example, a duty of 1234.56 shown in kilowatts is
    ''' written with one decimal, 1234.6.
    ''' </summary>
    Private Const DUTY_DECIMALES_SI = 1
    Private Const DUTY_DECIMALES_HEATRATE_SI = 2
    Private Const DUTY_DECIMALES_IMPERIAL = 2


#End Region

    Private mboolTemperatureContributionReadOnly As Boolean = True
    ''' <summary>
    ''' Set while the control fills or rewrites cells itself. CellValidating, AddNewRow,
    ''' CellCheckChanged and CellSelectedIndexChanged return early while it is True, so programmatic
    ''' changes are not reported back to the host as user edits.
    ''' </summary>
    Private mboolIsLoading As Boolean = False
    ''' <summary>
    ''' Held only for the duration of UpdateRow, so the Checked assignment there does not reach
    ''' CellValidating through CellCheckChanged.
    ''' </summary>
    Private mboolIsUpdating As Boolean = False
    ''' <summary>
    ''' Set by AddNewRow and cleared by CellValidating once the new row is committed. While True,
    ''' the first valid commit of a row whose position is not yet in marrNames raises RowAdded
    ''' instead of RowUpdated.
    ''' </summary>
    Private mboolAddNewRow As Boolean = False
    ''' <summary>
    ''' Result of the last ValidateRow2 call. CellValidating reads it right after calling
    ''' ValidateRow2 to decide whether any event is raised.
    ''' </summary>
    Private mboolIsValid As Boolean = True
    ''' <summary>
    ''' Row position to committed stream name, filled only in the two data layouts. It is the
    ''' reference for duplicate-name checks, rename detection and mapping validation items back to
    ''' rows. Because keys are positions, the map must be rebuilt whenever rows move, which happens
    ''' after a sort or a removal.
    ''' </summary>
    Private marrNames As Dictionary(Of String, String) = Nothing
    ''' <summary>
    ''' Replaced by a new stack on each ValidateRow2 call; grid1_RowValidating hands it to
    ''' ValidationError subscribers.
    ''' </summary>
    Private mValidationErrors As Stack(Of ValidationItem) = Nothing
    Private menumStreamGridMode As enumStreamGridMode = enumStreamGridMode.DataStreamMode_WithoutDTMin
    Private marrAllStreams As List(Of String) = Nothing
    ''' <summary>
    ''' Names of heat exchangers. ValidateName rejects any stream name found here, so a stream
    ''' cannot share a name with an exchanger.
    ''' </summary>
    Private marrHeatExchangers As List(Of String) = Nothing
    ''' <summary>
    ''' Shown only by the stats panel, which is visible in the view-all layouts. The control never
    ''' counts these itself; the host sets them through the properties below.
    ''' </summary>
    Private mintHotStreamCount As Integer = 0
    Private mintColdStreamCount As Integer = 0
    Private mintUnselectedStreamCount As Integer = 0

    ''' <summary>
    ''' Cell text captured when editing begins. CellEditingStopped passes it to CellValidating as
    ''' the old name, so a rejected rename can be put back.
    ''' </summary>
    Private mstrNameBeforeEdition As String = ""
    ''' <summary>
    ''' Fore colour treated as disabled. UpdateInvalidTextbox never overwrites a cell drawn in this
    ''' colour, and GetCellForeColor preserves it when rows are highlighted or unlit.
    ''' </summary>
    Private mobjDisabledForeColor As Color = SystemColors.GrayText
    Private marrDefaultUnits As Util.Collections.SerializableSortedList(Of Units.enumUnitType, Units.AUnit)
    ''' <summary>
    ''' Last theme passed to ChangeRender. It is forwarded to the comment input box so the dialog
    ''' matches the grid.
    ''' </summary>
    Private mobjColorTheme As ColorThemeType = 0

#Region "Propriétés"
    Public Event ValidationError(ByVal ValidationItems As Stack(Of ValidationItem))


    ''' <summary>
    ''' Return the number of checked streams
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CountSelected() As Integer
        Dim count As Integer = 0
        For index = 0 To StreamsGrid1.TableModel.Rows.Count - 1
            If StreamsGrid1.TableModel.Rows(index).Cells(0).Checked = True Then
                count += 1
            End If
        Next
        Return count
    End Function

    ''' <summary>
    ''' Setting the units rebuilds the grid from scratch, which removes every row and clears
    ''' marrNames. The host has to add its streams again, and they are then formatted, and later
    ''' parsed, in the new units.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()>
    Public Property DefaultUnits As Util.Collections.SerializableSortedList(Of Units.enumUnitType, Units.AUnit)
        Get
            Return marrDefaultUnits
        End Get
        Set(value As Util.Collections.SerializableSortedList(Of Units.enumUnitType, Units.AUnit))
            marrDefaultUnits = value
            InitializeGrid()
        End Set
    End Property

#Region "Combobox initialization"
    ''' <summary>
    ''' Fills a standard DataGridView combo cell with fluid types: unmatched-stream types for both
    ''' data layouts and grass-root types for the view-all layout without ΔTMin/2. For the other
    ''' modes the list is left empty after clearing.
    ''' </summary>
    Private Sub InitializeCboStream(ByVal cboBox As DataGridViewComboBoxCell)
        Dim Types As List(Of String)
        cboBox.Items.Clear()
        Select Case menumStreamGridMode
            Case enumStreamGridMode.DataStreamMode_WithoutDTMin
                Types = AnalyseGlobaleController.InitializeUnmatchStreamFluidType
                For Each Type As String In Types
                    cboBox.Items.Add(Type)
                Next

            Case enumStreamGridMode.DataStreamMode_WithDTMin
                Types = AnalyseGlobaleController.InitializeUnmatchStreamFluidType
                For Each Type As String In Types
                    cboBox.Items.Add(Type)
                Next

            Case enumStreamGridMode.ViewAllStreamsMode_WithoutDTMin
                Types = AnalyseGlobaleController.InitializeGrassRootStreamFluidType
                For Each Type As String In Types
                    cboBox.Items.Add(Type)
                Next

            Case enumStreamGridMode.ExtractionMode

        End Select
    End Sub
#End Region
#End Region

#Region "Delegates"
#End Region

#Region "Public methods"
    ''' <summary>
    ''' Removes every row and resets marrNames by rebuilding the columns for the current mode. After
    ''' a Mode change this also brings the column model in line with the new layout.
    ''' </summary>
    Public Sub ClearList()
        InitializeGrid()
    End Sub
#End Region

#Region "Event Handlers"
    ''' <summary>
    ''' Raised by CellDoubleClick with the parsed contents of the clicked row.
    ''' </summary>
    Public Delegate Sub StreamDoubleClickEventHandler(ByVal StreamInfo As structStreamGridInfo)
    Public Event StreamDoubleClick As StreamDoubleClickEventHandler

    Public Delegate Sub TemperatureContributionUpdatedEventHandler(ByVal StreamName As String, ByVal Temperature As Decimal)
    Public Event TemperatureContributionUpdated As TemperatureContributionUpdatedEventHandler

    ''' <summary>
    ''' Raised by CellValidating after a valid edit of an existing row, by CellClick after the
    ''' comment changes, and by every commit in ExtractionMode.
    ''' </summary>
    Public Delegate Sub RowUpdatedEventHandler(ByVal Stream As ProcessStream)
    Public Event RowUpdated As RowUpdatedEventHandler


    ''' <summary>
    ''' Raised once per new row: the first time CellValidating commits it with a valid, non-empty
    ''' name while mboolAddNewRow is set.
    ''' </summary>
    Public Delegate Sub RowAddedEventHandler(ByVal Stream As ProcessStream)
    Public Event RowAdded As RowAddedEventHandler

    ''' <summary>
    ''' Receives the name cell text of each row removed by RemoveSelectedRows. It is raised before
    ''' the rows leave the table.
    ''' </summary>
    Public Delegate Sub RowDeletedEventHandler(ByVal Name As String)
    ''' <summary>
    ''' Row deleted event
    ''' </summary>
    ''' <remarks></remarks>
    Public Event RowDeleted As RowDeletedEventHandler

    ''' <summary>
    ''' Raised by CellValidating with the name recorded in marrNames and the new cell text, just
    ''' before RowUpdated for the same edit.
    ''' </summary>
    Public Delegate Sub RowRenamedEventHandler(ByVal OldName As String, ByVal NewName As String)
    ''' <summary>
    ''' Row renamed event
    ''' </summary>
    ''' <remarks></remarks>
    Public Event RowRenamed As RowRenamedEventHandler

    ''' <summary>
    ''' Raised only by the context-menu item, with no arguments. The grid does no import work
    ''' itself.
    ''' </summary>
    Public Delegate Sub ImportStreamsEventHandler()
    ''' <summary>
    ''' Import streams from excel file
    ''' </summary>
    ''' <remarks></remarks>
    Public Event ImportStreams As ImportStreamsEventHandler

    ''' <summary>
    ''' Raised only by the context-menu item that asks for data from utility systems.
    ''' </summary>
    Public Delegate Sub ExtractFromUtilitySystemEventHandler()
    Public Event ExtractFromUtilitySystem As ExtractFromUtilitySystemEventHandler

#End Region

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Appends the stream after the last row. The index equals the row count, so UpdateRow finds no
    ''' row at that position and inserts a new one. The loading flag keeps the insert from being
    ''' taken for a user edit. The name is not recorded in marrNames here; SetUnmatchedStreams does
    ''' that itself, and RefreshArrayNames picks up other rows after a sort or removal.
    ''' </summary>
    Private Sub AddStream(ByVal StreamInfo As structStreamGridInfo)
        mboolIsLoading = True
        Dim index As Integer = StreamsGrid1.TableModel.Rows.Count
        If index = -1 Then index = 0
        UpdateRow(index, StreamInfo)
        mboolIsLoading = False
    End Sub

    ''' <summary>
    ''' Converts a process stream to the grid's row structure and appends it.
    ''' </summary>
    Public Sub AddStream(ByVal Stream As ProcessStream)
        Dim StreamInfo As New structStreamGridInfo(Stream)
        AddStream(StreamInfo)
    End Sub

    ''' <summary>
    ''' Converts an exchanger description to the grid's row structure and appends it as a stream
    ''' row.
    ''' </summary>
    Public Sub AddStream(ByVal ExchangerInfo As structExchanger)
        Dim StreamInfo As New structStreamGridInfo(ExchangerInfo)
        AddStream(StreamInfo)
    End Sub

    ''' <summary>
    ''' Appends each stream in list order without clearing existing rows. An empty list leaves the
    ''' grid unchanged.
    ''' </summary>
    Public Sub AddStreams(ByVal Streams As IList(Of ProcessStream))
        Dim StreamInfo As structStreamGridInfo
        For Each Stream As ProcessStream In Streams
            StreamInfo = New structStreamGridInfo(Stream)
            AddStream(StreamInfo)
        Next
    End Sub

    ''' <summary>
    ''' Replaces the grid content with only the streams that ProcessStreams.IsNotInExchanger
    ''' accepts, recording each name at the row it is about to occupy. For example, with two such
    ''' streams S1 and S2 the map ends as "0" to S1 and "1" to S2, which later duplicate and rename
    ''' checks compare against.
    ''' </summary>
    Public Sub SetUnmatchedStreams(ByVal Streams As ProcessStreams)
        Dim index As Integer = -1
        mboolIsLoading = True
        InitializeGrid()
        For Each Stream As ProcessStream In Streams.Filter(AddressOf ProcessStreams.IsNotInExchanger)
            index = StreamsGrid1.TableModel.Rows.Count
            If marrNames.ContainsKey(index) Then
                marrNames.Remove(index)
            End If
            ' marrNames maps a row number, stored as text, to a stream name: index 3 becomes key
            ' "3". Here the index is the grid row that AddStream fills next. Any existing key is
            ' removed first because Dictionary.Add throws on a duplicate key.
            marrNames.Add(index, Stream.Name)
            AddStream(Stream)
        Next
        mboolIsLoading = False
    End Sub

    ''' <summary>
    ''' Finds the first row whose name cell equals Name exactly, case included, and returns its
    ''' check state. A leading asterisk is dropped first, so "*S1" is looked up as "S1". Returns
    ''' False when no row matches, and for the two layouts not listed below: data with ΔTMin/2 and
    ''' view-all with ΔTMin/2.
    ''' </summary>
    Public Function IsStreamSelected(ByVal Name As String) As Boolean
        If Name.StartsWith("*") Then Name = Name.Substring(1)
        Dim rows As RowCollection = StreamsGrid1.TableModel.Rows
        Select Case menumStreamGridMode
            Case enumStreamGridMode.DataStreamMode_WithoutDTMin
                For Each row As Row In rows
                    If row.Cells(INDEX_DATA_WITHOUT_STREAMNAME).Text = Name Then
                        Return row.Cells(INDEX_DATA_WITHOUT_SELECTED).Checked
                    End If
                Next
            Case enumStreamGridMode.ViewAllStreamsMode_WithoutDTMin
                For Each row As Row In rows
                    If row.Cells(INDEX_VIEWALLSTREAMWITHOUT_STREAMNAME).Text = Name Then
                        Return row.Cells(INDEX_VIEWALLSTREAMWITHOUT_SELECTED).Checked
                    End If
                Next
            Case enumStreamGridMode.ExtractionMode
                For Each row As Row In rows
                    If row.Cells(INDEX_STREAMNAME_EXTRACTIONMODE).Text = Name Then
                        Return row.Cells(INDEX_SELECTED_EXTRACTIONMODE).Checked
                    End If
                Next
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Thin wrapper kept so callers go through one name; all rules are in ValidateRow2.
    ''' </summary>
    Private Function ValidateRow(ByVal rowIndex As Integer) As Boolean
        Return ValidateRow2(rowIndex)
    End Function

    ''' <summary>
    ''' While rows are being loaded, nothing is validated and the row change is allowed. Otherwise
    ''' the change is cancelled when the row fails validation. ValidationError is raised after every
    ''' such check, valid or not, carrying whatever stack ValidateRow2 left in mValidationErrors.
    ''' </summary>
    Private Sub grid1_RowValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs)

        If mboolIsLoading Then
            e.Cancel = False
        Else
            e.Cancel = Not ValidateRow(e.RowIndex)
            RaiseEvent ValidationError(mValidationErrors)
        End If
    End Sub
#Region "New constructors"
    ''' <summary>
    ''' Order matters here. RefreshControlStatus runs before marrNames exists and tolerates that
    ''' through its Nothing check. marrDefaultUnits must be filled before InitializeGrid, which
    ''' reads the heat-load and temperature unit symbols for the headers. The grid is first built
    ''' for the default mode, data without ΔTMin/2.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        '
        AddEventsHandler()
        InitializeContextMenu()

        ' The hot and cold swatches beside the labels use the same colours that GetRowBackColor
        ' gives hot and cold rows.
        panelHot.BackColor = DefaultBehavior.HOT_STREAM_COLOR
        panelCold.BackColor = DefaultBehavior.COLD_STREAM_COLOR

        RefreshControlStatus()
        marrAllStreams = New List(Of String)
        marrHeatExchangers = New List(Of String)
        marrNames = New Dictionary(Of String, String)
        marrDefaultUnits = New Util.Collections.SerializableSortedList(Of Units.enumUnitType, Units.AUnit)(Units.UnitUtil.InitializeDefaultUnits)
        Util.InitializeUserControl(Me, DEFAULT_FONT)

        InitializeGrid()
        UpdateFormLabels()
    End Sub

    ''' <summary>
    ''' Chains to the parameterless constructor, then rebuilds the layout, stats labels, columns and
    ''' context menu for GridMode, because the chained call built them for the default mode.
    ''' </summary>
    Public Sub New(ByVal GridMode As enumStreamGridMode)
        Me.New()
        menumStreamGridMode = GridMode
        RefreshControlStatus()
        RefreshStreamsCount()
        InitializeGrid()
        InitializeContextMenu()
    End Sub
#End Region

#Region "Propriétés"
    ''' <summary>
    ''' Setting Mode refreshes only the context menu and the button and panel layout. The column
    ''' model and rows stay as built for the previous mode until InitializeGrid runs again, for
    ''' instance through ClearList or the DefaultUnits setter.
    ''' </summary>
    Public Property Mode() As enumStreamGridMode
        Get
            Return menumStreamGridMode
        End Get
        Set(ByVal Value As enumStreamGridMode)
            menumStreamGridMode = Value
            InitializeContextMenu()
            RefreshControlStatus()
        End Set
    End Property

    Public Property AllStreams() As List(Of String)
        Get
            Return marrAllStreams
        End Get
        Set(ByVal Value As List(Of String))
            marrAllStreams = Value
        End Set
    End Property

    ''' <summary>
    ''' The list is kept by reference and read by ValidateName on every name check. Later changes
    ''' the host makes to that same list therefore apply without setting the property again.
    ''' </summary>
    Public Property HeatExchangers() As List(Of String)
        Get
            Return marrHeatExchangers
        End Get
        Set(ByVal Value As List(Of String))
            marrHeatExchangers = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting any of the three counts rewrites all three stats labels immediately.
    ''' </summary>
    Public Property HotStreamCount() As Integer
        Get
            Return mintHotStreamCount
        End Get
        Set(ByVal Value As Integer)
            mintHotStreamCount = Value
            RefreshStreamsCount()
        End Set
    End Property

    Public Property ColdStreamCount() As Integer
        Get
            Return mintColdStreamCount
        End Get
        Set(ByVal Value As Integer)
            mintColdStreamCount = Value
            RefreshStreamsCount()
        End Set
    End Property

    Public Property UnselectedStreamCount() As Integer
        Get
            Return mintUnselectedStreamCount
        End Get
        Set(ByVal Value As Integer)
            mintUnselectedStreamCount = Value
            RefreshStreamsCount()
        End Set
    End Property
#End Region

#Region "Private methods"
#Region "Initialization methods"
    ''' <summary>
    ''' Handlers wired at runtime rather than with Handles. EndSort rebuilds marrNames because
    ''' sorting changes row positions, which are the map's keys. BeginEditing has two subscribers:
    ''' InitializeTableComboBox here, and CellBeginEditing through its Handles clause.
    ''' </summary>
    Private Sub AddEventsHandler()
        AddHandler StreamsGrid1.BeginEditing, AddressOf InitializeTableComboBox
        AddHandler StreamsGrid1.EndSort, Sub() RefreshArrayNames()
        AddHandler StreamsGrid1.CellClick, AddressOf CellClick
        AddHandler StreamsGrid1.CellMouseEnter, AddressOf CellMouseEnter
        AddHandler StreamsGrid1.CellMouseLeave, AddressOf CellMouseLeave
        AddHandler StreamsGrid1.CellKeyDown, AddressOf CellKeyDown
        AddHandler StreamsGrid1.CellEnterKeyPressed, AddressOf CellEnterKeyPressed
        AddHandler StreamsGrid1.KeyDown, AddressOf GridHelper.Grid_KeyDown
        AddHandler cmdAdd.Click, Sub() AddNewRow()
        AddHandler cmdRemove.Click, Sub() RemoveSelectedRows()

    End Sub
    ''' <summary>
    ''' Discards all rows and columns and builds the column model for the current mode. The row map
    ''' is cleared too, so a host keeping names in step must add its streams again. Header units
    ''' come from DefaultUnits: duty takes the heat-load symbol in parentheses; temperatures and
    ''' ΔTMin/2 take the temperature symbol; heat rate takes the heat-load symbol, a slash, then the
    ''' temperature symbol.
    ''' </summary>
    Private Sub InitializeGrid()
        mboolIsLoading = True
        If marrNames Is Nothing Then
            marrNames = New Dictionary(Of String, String)
        End If

        marrNames.Clear()

        StreamsGrid1.Clear()
        StreamsGrid1.TableModel = New TableModel
        Dim strTemperatureUnit As String = " (" & DefaultUnits(Units.enumUnitType.HeatLoad).Symbol & ")"
        Dim strDTMinUnit As String = " (" & DefaultUnits(Units.enumUnitType.Temperature).Symbol & ")"
        Dim strHeatRateUnit As String = " (" & DefaultUnits(Units.enumUnitType.HeatLoad).Symbol & "/" & DefaultUnits(Units.enumUnitType.Temperature).Symbol & ")"

        Select Case menumStreamGridMode
            ' Data layout without ΔTMin/2. Every column except the trailing comment image column
            ' is editable. Fluid type uses a combo box whose items InitializeTableComboBox fills
            ' each time editing starts.
            Case enumStreamGridMode.DataStreamMode_WithoutDTMin
                StreamsGrid1.FullRowSelect = False
                StreamsGrid1.GridColor = System.Drawing.SystemColors.ActiveBorder

                Dim col1 As CheckBoxColumn = New CheckBoxColumn("")
                Dim col2 As TextColumn = New TextColumn(ResourcesUtil.GetString(STR_STREAM_NAME))
                Dim col3 As TextColumn = New TextColumn(ResourcesUtil.GetString(STR_DUTY) & strTemperatureUnit)
                Dim col4 As TextColumn = New TextColumn(ResourcesUtil.GetString(STR_TIN) & strDTMinUnit)
                Dim col5 As TextColumn = New TextColumn(ResourcesUtil.GetString(STR_TOUT) & strDTMinUnit)
                Dim col6 As ComboBoxColumn = New ComboBoxColumn(ResourcesUtil.GetString(STR_FLUID_TYPE))
                Dim col7 As New ImageColumn("")


                col1.Editable = True
                col2.Editable = True
                col3.Editable = True
                col4.Editable = True
                col5.Editable = True
                col6.Editable = True

                StreamsGrid1.ColumnModel = New ColumnModel(New Column() {col1, col2, col3, col4, col5, col6, col7})
                ' One relative width per column, in column order: seven entries for the seven
                ' columns above.
                GridHelper.UpdateColumnsWidth(StreamsGrid1, New Integer() {2, 20, 17, 17, 20, 20, 2})
            ' Data layout with ΔTMin/2. Same as above plus an editable ΔTMin/2 column; its header
            ' text is fixed rather than taken from resources.
            Case enumStreamGridMode.DataStreamMode_WithDTMin
                StreamsGrid1.FullRowSelect = False
                StreamsGrid1.GridColor = System.Drawing.SystemColors.ActiveBorder
                Dim col1 As CheckBoxColumn = New CheckBoxColumn("")
                Dim col2 As TextColumn = New TextColumn(ResourcesUtil.GetString(STR_STREAM_NAME))
                Dim col3 As TextColumn = New TextColumn(ResourcesUtil.GetString(STR_DUTY) & strTemperatureUnit)
                Dim col4 As TextColumn = New TextColumn(ResourcesUtil.GetString(STR_TIN) & strDTMinUnit)
                Dim col5 As TextColumn = New TextColumn(ResourcesUtil.GetString(STR_TOUT) & strDTMinUnit)
                Dim col6 As TextColumn = New TextColumn("ΔTMin/2" & strDTMinUnit)
                Dim col7 As ComboBoxColumn = New ComboBoxColumn(ResourcesUtil.GetString(STR_FLUID_TYPE))
                Dim col8 As New ImageColumn("")

                col1.Editable = True
                col2.Editable = True
                col3.Editable = True
                col4.Editable = True
                col5.Editable = True
                col7.Editable = True
                col6.Editable = True

                StreamsGrid1.ColumnModel = New ColumnModel(New Column() {col1, col2, col3, col4, col5, col6, col7, col8})
                GridHelper.UpdateColumnsWidth(StreamsGrid1, New Integer() {2, 19, 15, 10, 10, 20, 20, 2})
            ' Extraction layout. Only the check column is editable, fluid type is plain text,
            ' full-row selection is on, and widths are fixed in pixels when the columns are
            ' constructed.
            Case enumStreamGridMode.ExtractionMode
                StreamsGrid1.FullRowSelect = True
                StreamsGrid1.GridColor = System.Drawing.SystemColors.ActiveBorder

                Dim col1 As New CheckBoxColumn("", 15)
                Dim col2 As New TextColumn(ResourcesUtil.GetString(STR_STREAM_NAME), 200)
                Dim col3 As New TextColumn(ResourcesUtil.GetString(STR_DUTY) & strTemperatureUnit, 110)
                Dim col4 As New TextColumn(ResourcesUtil.GetString(STR_TIN) & strDTMinUnit, 110)
                Dim col5 As New TextColumn(ResourcesUtil.GetString(STR_TOUT) & strDTMinUnit, 110)
                Dim col6 As New TextColumn(ResourcesUtil.GetString(STR_FLUID_TYPE), 150)

                col1.Editable = True
                col2.Editable = False
                col3.Editable = False
                col4.Editable = False
                col5.Editable = False
                col6.Editable = False

                StreamsGrid1.ColumnModel = New ColumnModel(New Column() {col1, col2, col3, col4, col5, col6})
            ' View-all layout without ΔTMin/2. Every column, including the check column, is
            ' read-only, so check states only reflect what UpdateRow writes.
            Case enumStreamGridMode.ViewAllStreamsMode_WithoutDTMin
                StreamsGrid1.FullRowSelect = True
                StreamsGrid1.GridColor = System.Drawing.SystemColors.ActiveBorder

                Dim col1 As CheckBoxColumn = New CheckBoxColumn("")
                Dim col2 As TextColumn = New TextColumn(ResourcesUtil.GetString(STR_STREAM_NAME))
                Dim col3 As TextColumn = New TextColumn(ResourcesUtil.GetString(STR_TIN) & strDTMinUnit)
                Dim col4 As TextColumn = New TextColumn(ResourcesUtil.GetString(STR_TOUT) & strDTMinUnit)
                Dim col5 As TextColumn = New TextColumn(ResourcesUtil.GetString(STR_DUTY) & strTemperatureUnit)
                Dim col6 As TextColumn = New TextColumn(ResourcesUtil.GetString(STR_HEAT_RATE) & strHeatRateUnit)
                Dim col7 As TextColumn = New TextColumn(ResourcesUtil.GetString(STR_FLUID_TYPE))
                Dim col8 As TextColumn = New TextColumn(ResourcesUtil.GetString(STR_HEAT_EXCHANGER))

                col2.Editable = False
                col3.Editable = False
                col4.Editable = False
                col5.Editable = False
                col6.Editable = False
                col7.Editable = False
                col1.Editable = False
                col8.Editable = False

                col3.Alignment = ColumnAlignment.Center
                col4.Alignment = ColumnAlignment.Center
                col5.Alignment = ColumnAlignment.Center
                col6.Alignment = ColumnAlignment.Center
                col7.Editable = False
                col1.Alignment = ColumnAlignment.Center
                col8.Editable = False

                StreamsGrid1.ColumnModel = New ColumnModel(New Column() {col1, col2, col3, col4, col5, col6, col7, col8})
                GridHelper.UpdateColumnsWidth(StreamsGrid1, New Integer() {2, 20, 9, 9, 8, 12, 20, 20})
            ' View-all layout with ΔTMin/2. Pixel widths are given at construction and then
            ' overridden by the relative widths applied below.
            Case enumStreamGridMode.ViewAllStreamsMode_WithDTMin
                StreamsGrid1.FullRowSelect = True
                StreamsGrid1.GridColor = System.Drawing.SystemColors.ActiveBorder

                Dim col1 As CheckBoxColumn = New CheckBoxColumn("", 15)
                Dim col2 As TextColumn = New TextColumn(ResourcesUtil.GetString(STR_STREAM_NAME), 160)
                Dim col3 As TextColumn = New TextColumn(ResourcesUtil.GetString(STR_TIN) & strDTMinUnit, 80)
                Dim col4 As TextColumn = New TextColumn(ResourcesUtil.GetString(STR_TOUT) & strDTMinUnit, 80)
                Dim col5 As TextColumn = New TextColumn("ΔTMin/2" & strDTMinUnit, 85)
                Dim col6 As TextColumn = New TextColumn(ResourcesUtil.GetString(STR_DUTY) & strTemperatureUnit, 80)
                Dim col7 As TextColumn = New TextColumn(ResourcesUtil.GetString(STR_HEAT_RATE) & strHeatRateUnit, 110)
                Dim col8 As TextColumn = New TextColumn(ResourcesUtil.GetString(STR_FLUID_TYPE), 110)
                Dim col9 As TextColumn = New TextColumn(ResourcesUtil.GetString(STR_HEAT_EXCHANGER), 160)

                col2.Editable = False
                col3.Editable = False
                col4.Editable = False
                col5.Editable = False
                col6.Editable = False
                col7.Editable = False
                col8.Editable = False

                col1.Editable = False
                col9.Editable = False
                col3.Alignment = ColumnAlignment.Center
                col4.Alignment = ColumnAlignment.Center
                col5.Alignment = ColumnAlignment.Center
                col6.Alignment = ColumnAlignment.Center
                col7.Alignment = ColumnAlignment.Center
                col8.Editable = False
                col1.Alignment = ColumnAlignment.Center
                col9.Editable = False

                StreamsGrid1.ColumnModel = New ColumnModel(New Column() {col1, col2, col3, col4, col5, col6, col7, col8, col9})
                GridHelper.UpdateColumnsWidth(StreamsGrid1, New Integer() {2, 18, 9, 9, 9, 8, 12, 16, 17})
        End Select

        ' Re-evaluates the remove button now that the rows and the name map are empty.
        RefreshControlStatus()
        mboolIsLoading = False
    End Sub

    ''' <summary>
    ''' Refills the combo editor each time editing starts on the fluid-type column of a data layout,
    ''' so the list always reflects what AnalyseGlobaleController returns at that moment. That
    ''' column is 5 without ΔTMin/2 and 6 with it. Other editors, columns and modes are left
    ''' untouched.
    ''' </summary>
    Private Sub InitializeTableComboBox(ByVal sender As Object, ByVal e As CellEditEventArgs)
        If Not TypeOf e.Editor Is ComboBoxCellEditor Then Exit Sub

        Select Case menumStreamGridMode
            Case enumStreamGridMode.DataStreamMode_WithoutDTMin
                If e.Column.Equals(INDEX_DATA_WITHOUT_FLUIDTYPE) Then
                    CType(e.Editor, ComboBoxCellEditor).Items.Clear()
                    Dim Types As List(Of String)
                    Types = AnalyseGlobaleController.InitializeUnmatchStreamFluidType
                    For Each Type As String In Types
                        CType(e.Editor, ComboBoxCellEditor).Items.Add(Type)
                    Next
                End If
            Case enumStreamGridMode.DataStreamMode_WithDTMin
                If e.Column.Equals(INDEX_DATA_WITH_FLUIDTYPE) Then
                    CType(e.Editor, ComboBoxCellEditor).Items.Clear()
                    Dim Types As List(Of String)
                    Types = AnalyseGlobaleController.InitializeUnmatchStreamFluidType
                    For Each Type As String In Types
                        CType(e.Editor, ComboBoxCellEditor).Items.Add(Type)
                    Next
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the context menu for the current mode. Data layouts get add, remove, import,
    ''' extract, copy, check and uncheck. Extraction and view-all without ΔTMin/2 get copy only.
    ''' View-all with ΔTMin/2 ends with no menu, because objContextMenu stays Nothing. Each call
    ''' creates new items with their own handlers, so repeated calls do not stack handlers on one
    ''' item.
    ''' </summary>
    Private Sub InitializeContextMenu()
        StreamsGrid1.ContextMenuStrip = Nothing
        Dim objContextMenu As ContextMenuStrip = Nothing
        Dim MenuItem As ToolStripMenuItem
        Select Case menumStreamGridMode
            Case enumStreamGridMode.DataStreamMode_WithoutDTMin, enumStreamGridMode.DataStreamMode_WithDTMin
                objContextMenu = New ContextMenuStrip

                MenuItem = New ToolStripMenuItem(ResourcesUtil.GetString(STR_ADD))
                AddHandler MenuItem.Click, Sub() AddNewRow()
                objContextMenu.Items.Add(MenuItem)

                MenuItem = New ToolStripMenuItem(ResourcesUtil.GetString(STR_REMOVE))
                AddHandler MenuItem.Click, Sub() RemoveSelectedRows()
                objContextMenu.Items.Add(MenuItem)

                objContextMenu.Items.Add(New ToolStripSeparator)
                MenuItem = New ToolStripMenuItem(ResourcesUtil.GetString(STR_IMPORT_UNMATCHED_STREAMS_DOTS))
                objContextMenu.Items.Add(MenuItem)
                AddHandler MenuItem.Click, AddressOf ImportStreams_Click

                MenuItem = New ToolStripMenuItem(ResourcesUtil.GetString(STR_EXTRACT_DATA_FROM_UTILITY_SYSTEMS_SMALL) & "...")
                objContextMenu.Items.Add(MenuItem)
                AddHandler MenuItem.Click, AddressOf Extract_Click

                objContextMenu.Items.Add(New ToolStripSeparator)
                MenuItem = New ToolStripMenuItem(ResourcesUtil.GetString(STR_COPY))
                objContextMenu.Items.Add(MenuItem)
                AddHandler MenuItem.Click, Sub() CopySelectedRows()

                objContextMenu.Items.Add(New ToolStripSeparator)
                MenuItem = New ToolStripMenuItem(ResourcesUtil.GetString(STR_CHECK_ROWS))
                objContextMenu.Items.Add(MenuItem)
                AddHandler MenuItem.Click, Sub() OnCheckRows()

                MenuItem = New ToolStripMenuItem(ResourcesUtil.GetString(STR_UNCHECK_ROWS))
                objContextMenu.Items.Add(MenuItem)
                AddHandler MenuItem.Click, Sub() OnUncheckRows()

            Case enumStreamGridMode.ExtractionMode, enumStreamGridMode.ViewAllStreamsMode_WithoutDTMin
                objContextMenu = New ContextMenuStrip

                MenuItem = New ToolStripMenuItem(ResourcesUtil.GetString(STR_COPY))
                objContextMenu.Items.Add(MenuItem)
                AddHandler MenuItem.Click, Sub() CopySelectedRows()

        End Select

        StreamsGrid1.ContextMenuStrip = objContextMenu
    End Sub

#End Region

#Region "UI methods"
    ''' <summary>
    ''' Applies localized text to the hot and cold labels, the empty-grid message and the add and
    ''' remove tooltips.
    ''' </summary>
    Private Sub UpdateFormLabels()
        Label1.Text = ResourcesUtil.GetString(STR_HOT_STREAM)
        Label2.Text = ResourcesUtil.GetString(STR_COLD_STREAM)
        StreamsGrid1.NoItemsText = ResourcesUtil.GetString(STR_THERE_ARE_NO_STREAMS)
        ToolTip1.SetToolTip(cmdAdd, ResourcesUtil.GetString(STR_ADD_STREAM))
        ToolTip1.SetToolTip(cmdRemove, ResourcesUtil.GetString(STR_REMOVE_STREAM))
    End Sub

    ''' <summary>
    ''' Writes one stream into row RowIndex, first inserting a blank row with the layout's cell
    ''' count when no row exists at that position. Values are converted to DefaultUnits before
    ''' formatting: temperatures and ΔTMin/2 get one decimal in the data and extraction layouts, and
    ''' whole numbers in the view-all layouts. mboolIsUpdating is held for the whole write, so the
    ''' Checked assignment is not treated as a user toggle.
    ''' </summary>
    Private Sub UpdateRow(ByVal RowIndex As Integer, ByVal Stream As structStreamGridInfo)
        mboolIsUpdating = True
        If StreamsGrid1.TableModel Is Nothing Then StreamsGrid1.TableModel = New XPTable.Models.TableModel
        Dim backcolor As Color = Color.White
        Select Case menumStreamGridMode
            Case enumStreamGridMode.DataStreamMode_WithoutDTMin
                If StreamsGrid1.TableModel.Rows(RowIndex) Is Nothing Then
                    ' The first cell is created checked and then overwritten by Stream.Selected
                    ' below. The last cell carries the grey comment icon until a comment is known.
                    Dim row As New Row(New Cell() {New Cell("", True),
                                               New Cell(""),
                                               New Cell(""),
                                               New Cell(""),
                                               New Cell(""),
                                                New Cell(""),
                                               New Cell("", My.Resources.ImagesIcone.comments_16x16px)
                                                })
                    row.Alignment = RowAlignment.Center
                    StreamsGrid1.TableModel.Rows.Insert(RowIndex, row)
                End If
                RefreshCellsEnableStatus(RowIndex, Stream)
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITHOUT_SELECTED).Checked = Stream.Selected
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITHOUT_STREAMNAME).Text = Stream.StreamName
                ' Duty precision depends only on whether the heat-load unit symbol is the
                ' kilowatt's: one decimal if so, two otherwise.
                If DefaultUnits(Units.enumUnitType.HeatLoad).Symbol = Units.HeatLoad.Unit.KiloWatt.Symbol Then
                    StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITHOUT_DUTY).Text = UtilModule.FormatNumber(CType(Stream.Duty, GalviNor.Units.AMeasure).Value(DefaultUnits(Units.enumUnitType.HeatLoad)), DUTY_DECIMALES_SI)
                Else
                    StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITHOUT_DUTY).Text = UtilModule.FormatNumber(CType(Stream.Duty, GalviNor.Units.AMeasure).Value(DefaultUnits(Units.enumUnitType.HeatLoad)), GalviNor.Integration.Framework.HeatExchange.PinchI.StreamGrid.DUTY_DECIMALES_IMPERIAL)
                End If
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITHOUT_INITIALTEMPERATURE).Text = GalviNor.Util.UtilModule.FormatNumber(CType(Stream.InitialTemperature, GalviNor.Units.AMeasure).Value(DefaultUnits(Units.enumUnitType.Temperature)), 1)
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITHOUT_FINALTEMPERATURE).Text = GalviNor.Util.UtilModule.FormatNumber(CType(Stream.FinalTemperature, GalviNor.Units.AMeasure).Value(DefaultUnits(Units.enumUnitType.Temperature)), 1)
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITHOUT_FLUIDTYPE).Text = StreamType.StreamTypeToString(Stream.FluidType)
                ' The comment is kept in the comment cell's Tag, not in its text. ParseRow and
                ' CellClick read it back from there.
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITHOUT_COMMENT).Tag = Stream.Comment

                ' Row colour: the hot colour when Tin is above Tout, the cold colour when it is
                ' below, white when they are equal. For example, Tin 150 and Tout 40 give the hot
                ' colour.
                backcolor = GetRowBackColor(Stream.InitialTemperature, Stream.FinalTemperature)


                ' Grey icon when there is no comment, green when there is one. The comment also
                ' becomes the tooltip of every cell in the row.
                If Util.IsNullOrEmptyString(Stream.Comment) Then
                    StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITHOUT_COMMENT).Image = My.Resources.ImagesIcone.comments_16x16px
                Else
                    StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITHOUT_COMMENT).Image = My.Resources.ImagesIcone.commentsGreen_16x16px
                End If

                For Each cell As Cell In StreamsGrid1.TableModel.Rows(RowIndex).Cells
                    cell.ToolTipText = Stream.Comment
                    cell.BackColor = backcolor
                Next
            Case enumStreamGridMode.DataStreamMode_WithDTMin
                If StreamsGrid1.TableModel.Rows(RowIndex) Is Nothing Then
                    Dim row As New Row(New Cell() {New Cell("", True),
                                               New Cell(""),
                                               New Cell(""),
                                               New Cell(""),
                                               New Cell(""),
                                               New Cell(""),
                                               New Cell(""),
                                               New Cell("", My.Resources.ImagesIcone.comments_16x16px)
                                               })
                    row.Alignment = RowAlignment.Center
                    StreamsGrid1.TableModel.Rows.Insert(RowIndex, row)
                End If
                RefreshCellsEnableStatus(RowIndex, Stream)
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITH_SELECTED).Checked = Stream.Selected
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITH_STREAMNAME).Text = Stream.StreamName
                If DefaultUnits(Units.enumUnitType.HeatLoad).Symbol = Units.HeatLoad.Unit.KiloWatt.Symbol Then
                    StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITH_DUTY).Text = UtilModule.FormatNumber(CType(Stream.Duty, GalviNor.Units.AMeasure).Value(DefaultUnits(Units.enumUnitType.HeatLoad)), DUTY_DECIMALES_SI)
                Else
                    StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITH_DUTY).Text = UtilModule.FormatNumber(CType(Stream.Duty, GalviNor.Units.AMeasure).Value(DefaultUnits(Units.enumUnitType.HeatLoad)), GalviNor.Integration.Framework.HeatExchange.PinchI.StreamGrid.DUTY_DECIMALES_IMPERIAL)
                End If
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITH_INITIALTEMPERATURE).Text = GalviNor.Util.UtilModule.FormatNumber(CType(Stream.InitialTemperature, GalviNor.Units.AMeasure).Value(DefaultUnits(Units.enumUnitType.Temperature)), 1)
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITH_FINALTEMPERATURE).Text = GalviNor.Util.UtilModule.FormatNumber(CType(Stream.FinalTemperature, GalviNor.Units.AMeasure).Value(DefaultUnits(Units.enumUnitType.Temperature)), 1)
                ' ΔTMin/2 is converted with the delta-temperature unit, not the plain temperature
                ' unit used for Tin and Tout.
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITH_DTMIN).Text = GalviNor.Util.UtilModule.FormatNumber(CType(Stream.TemperatureContribution, GalviNor.Units.AMeasure).Value(DefaultUnits(Units.enumUnitType.DeltaTemperature)), 1)
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITH_FLUIDTYPE).Text = StreamType.StreamTypeToString(Stream.FluidType)
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITH_COMMENT).Tag = Stream.Comment

                backcolor = GetRowBackColor(Stream.InitialTemperature, Stream.FinalTemperature)

                If Util.IsNullOrEmptyString(Stream.Comment) Then
                    StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITH_COMMENT).Image = My.Resources.ImagesIcone.comments_16x16px
                Else
                    StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITH_COMMENT).Image = My.Resources.ImagesIcone.commentsGreen_16x16px
                End If

                For Each cell As Cell In StreamsGrid1.TableModel.Rows(RowIndex).Cells
                    cell.ToolTipText = Stream.Comment
                    cell.BackColor = backcolor
                Next

            Case enumStreamGridMode.ExtractionMode
                If StreamsGrid1.TableModel.Rows(RowIndex) Is Nothing Then
                    ' Extraction rows have six plain cells, with no comment icon and no background
                    ' colouring.
                    Dim row As New Row(New Cell() {New Cell(""),
                                               New Cell(""),
                                               New Cell(""),
                                               New Cell(""),
                                               New Cell(""),
                                               New Cell("")
                                                })
                    row.Alignment = RowAlignment.Center
                    StreamsGrid1.TableModel.Rows.Insert(RowIndex, row)
                End If
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_SELECTED_EXTRACTIONMODE).Checked = Stream.Selected
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_STREAMNAME_EXTRACTIONMODE).Text = Stream.StreamName
                If DefaultUnits(Units.enumUnitType.HeatLoad).Symbol = Units.HeatLoad.Unit.KiloWatt.Symbol Then
                    StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DUTY_EXTRACTIONMODE).Text = UtilModule.FormatNumber(CType(Stream.Duty, GalviNor.Units.AMeasure).Value(DefaultUnits(Units.enumUnitType.HeatLoad)), DUTY_DECIMALES_SI)
                Else
                    StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DUTY_EXTRACTIONMODE).Text = UtilModule.FormatNumber(CType(Stream.Duty, GalviNor.Units.AMeasure).Value(DefaultUnits(Units.enumUnitType.HeatLoad)), GalviNor.Integration.Framework.HeatExchange.PinchI.StreamGrid.DUTY_DECIMALES_IMPERIAL)
                End If
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_INITIALTEMPERATURE_EXTRACTIONMODE).Text = GalviNor.Util.UtilModule.FormatNumber(CType(Stream.InitialTemperature, GalviNor.Units.AMeasure).Value(DefaultUnits(Units.enumUnitType.Temperature)), 1)
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_FINALTEMPERATURE_EXTRACTIONMODE).Text = GalviNor.Util.UtilModule.FormatNumber(CType(Stream.FinalTemperature, GalviNor.Units.AMeasure).Value(DefaultUnits(Units.enumUnitType.Temperature)), 1)
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_FLUIDTYPE_EXTRACTIONMODE).Text = StreamType.StreamTypeToString(Stream.FluidType)


            Case enumStreamGridMode.ViewAllStreamsMode_WithoutDTMin
                If StreamsGrid1.TableModel.Rows(RowIndex) Is Nothing Then
                    ' View-all rows take their colour from IsColdStream instead of comparing
                    ' temperatures, and only the listed cells are coloured.
                    Dim row As New Row(New Cell() {New Cell(""),
                                               New Cell(""),
                                               New Cell(""),
                                               New Cell(""),
                                               New Cell(""),
                                               New Cell(""),
                                               New Cell(""),
                                               New Cell(""),
                                               New Cell("")
                                                })
                    row.Alignment = RowAlignment.Center
                    StreamsGrid1.TableModel.Rows.Insert(RowIndex, row)
                End If
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITHOUT_SELECTED).Checked = Stream.Selected
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITHOUT_STREAMNAME).Text = Stream.StreamName
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITHOUT_TIN).Text = GalviNor.Util.UtilModule.FormatNumber(CType(Stream.InitialTemperature, GalviNor.Units.AMeasure).Value(DefaultUnits(Units.enumUnitType.Temperature)), 0)
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITHOUT_TOUT).Text = GalviNor.Util.UtilModule.FormatNumber(CType(Stream.FinalTemperature, GalviNor.Units.AMeasure).Value(DefaultUnits(Units.enumUnitType.Temperature)), 0)
                If DefaultUnits(Units.enumUnitType.HeatLoad).Symbol = GalviNor.Units.HeatLoad.Unit.KiloWatt.Symbol Then
                    StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITHOUT_DUTY).Text = UtilModule.FormatNumber(CType(Stream.Duty, GalviNor.Units.AMeasure).Value(DefaultUnits(Units.enumUnitType.HeatLoad)), DUTY_DECIMALES_SI)
                    ' Heat rate comes from Stream.HeatRate in the current temperature and
                    ' heat-load units, with two decimals in both branches.
                    StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITHOUT_HEATRATE).Text = UtilModule.FormatNumber(Stream.HeatRate(DefaultUnits(Units.enumUnitType.Temperature), DefaultUnits(Units.enumUnitType.HeatLoad)), DUTY_DECIMALES_HEATRATE_SI)
                Else
                    StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITHOUT_DUTY).Text = UtilModule.FormatNumber(CType(Stream.Duty, GalviNor.Units.AMeasure).Value(DefaultUnits(Units.enumUnitType.HeatLoad)), GalviNor.Integration.Framework.HeatExchange.PinchI.StreamGrid.DUTY_DECIMALES_IMPERIAL)
                    StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITHOUT_HEATRATE).Text = UtilModule.FormatNumber(Stream.HeatRate(DefaultUnits(Units.enumUnitType.Temperature), DefaultUnits(Units.enumUnitType.HeatLoad)), DUTY_DECIMALES_HEATRATE_SI)
                End If

                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITHOUT_FLUIDTYPE).Text = StreamType.StreamTypeToString(Stream.FluidType)
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITHOUT_EXCHANGER_ASSOCIATED).Text = Stream.ExchangerName
                Dim streamcolor As Color
                streamcolor = System.Drawing.SystemColors.Control
                ' Any stream that is not cold gets the hot colour, including one whose
                ' temperatures are equal, so the initial Control colour is always replaced.
                If Stream.IsColdStream Then
                    streamcolor = DefaultBehavior.COLD_STREAM_COLOR
                Else
                    streamcolor = DefaultBehavior.HOT_STREAM_COLOR
                End If

                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITHOUT_STREAMNAME).BackColor = streamcolor
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITHOUT_TIN).BackColor = streamcolor
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITHOUT_TOUT).BackColor = streamcolor
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITHOUT_DUTY).BackColor = streamcolor
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITHOUT_HEATRATE).BackColor = streamcolor
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITHOUT_FLUIDTYPE).BackColor = streamcolor
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITHOUT_SELECTED).BackColor = streamcolor
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITHOUT_EXCHANGER_ASSOCIATED).BackColor = streamcolor
            Case enumStreamGridMode.ViewAllStreamsMode_WithDTMin
                If StreamsGrid1.TableModel.Rows(RowIndex) Is Nothing Then
                    Dim row As New Row(New Cell() {New Cell(""),
                                               New Cell(""),
                                               New Cell(""),
                                               New Cell(""),
                                               New Cell(""),
                                               New Cell(""),
                                               New Cell(""),
                                               New Cell(""),
                                               New Cell(""),
                                               New Cell("")
                                                })
                    row.Alignment = RowAlignment.Center
                    StreamsGrid1.TableModel.Rows.Insert(RowIndex, row)
                End If
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITH_SELECTED).Checked = Stream.Selected
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITH_STREAMNAME).Text = Stream.StreamName
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITH_TIN).Text = GalviNor.Util.UtilModule.FormatNumber(CType(Stream.InitialTemperature, GalviNor.Units.AMeasure).Value(DefaultUnits(Units.enumUnitType.Temperature)), 0)
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITH_TOUT).Text = GalviNor.Util.UtilModule.FormatNumber(CType(Stream.FinalTemperature, GalviNor.Units.AMeasure).Value(DefaultUnits(Units.enumUnitType.Temperature)), 0)
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITH_DTMIN).Text = GalviNor.Util.UtilModule.FormatNumber(CType(Stream.TemperatureContribution, GalviNor.Units.AMeasure).Value(DefaultUnits(Units.enumUnitType.DeltaTemperature)), 0)
                If DefaultUnits(Units.enumUnitType.HeatLoad).Symbol = GalviNor.Units.HeatLoad.Unit.KiloWatt.Symbol Then
                    StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITH_DUTY).Text = UtilModule.FormatNumber(CType(Stream.Duty, GalviNor.Units.AMeasure).Value(DefaultUnits(Units.enumUnitType.HeatLoad)), DUTY_DECIMALES_SI)
                    StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITH_HEATRATE).Text = UtilModule.FormatNumber(Stream.HeatRate(DefaultUnits(Units.enumUnitType.Temperature), DefaultUnits(Units.enumUnitType.HeatLoad)), DUTY_DECIMALES_HEATRATE_SI)
                Else
                    StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITH_DUTY).Text = UtilModule.FormatNumber(CType(Stream.Duty, GalviNor.Units.AMeasure).Value(DefaultUnits(Units.enumUnitType.HeatLoad)), DUTY_DECIMALES_IMPERIAL)
                    StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITH_HEATRATE).Text = UtilModule.FormatNumber(Stream.HeatRate(DefaultUnits(Units.enumUnitType.Temperature), DefaultUnits(Units.enumUnitType.HeatLoad)), DUTY_DECIMALES_HEATRATE_SI)
                End If

                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITH_FLUIDTYPE).Text = StreamType.StreamTypeToString(Stream.FluidType)
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITH_EXCHANGER_ASSOCIATED).Text = Stream.ExchangerName
                Dim streamcolor As Color
                streamcolor = System.Drawing.SystemColors.Control
                If Stream.IsColdStream Then
                    streamcolor = DefaultBehavior.COLD_STREAM_COLOR
                Else
                    streamcolor = DefaultBehavior.HOT_STREAM_COLOR
                End If

                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITH_STREAMNAME).BackColor = streamcolor
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITH_TIN).BackColor = streamcolor
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITH_TOUT).BackColor = streamcolor
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITH_DTMIN).BackColor = streamcolor
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITH_DUTY).BackColor = streamcolor
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITH_HEATRATE).BackColor = streamcolor
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITH_FLUIDTYPE).BackColor = streamcolor
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITH_SELECTED).BackColor = streamcolor
                StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_VIEWALLSTREAMWITH_EXCHANGER_ASSOCIATED).BackColor = streamcolor
        End Select
        mboolIsUpdating = False
        ' Re-evaluates the remove button, which depends on the row map and the selection.
        RefreshControlStatus()
    End Sub

    ''' <summary>
    ''' Only one unnamed row may exist at a time. If none exists, a blank row is appended and its
    ''' name cell is focused, opened for editing and highlighted. Otherwise focus returns to the
    ''' existing blank row found by GridIndexOf(""). The read-only layouts add nothing. Past the
    ''' loading check, mboolAddNewRow is set in every case, so the next valid commit of an unmapped
    ''' row raises RowAdded.
    ''' </summary>
    Private Sub AddNewRow()
        If mboolIsLoading Then Exit Sub

        If StreamsGrid1.TableModel Is Nothing Then StreamsGrid1.TableModel = New XPTable.Models.TableModel
        StreamsGrid1.Focus()
        If Not marrNames.ContainsKey("") And Not ContainEmptyStream() Then
            Select Case menumStreamGridMode
                Case enumStreamGridMode.DataStreamMode_WithoutDTMin
                    Dim row As New Row(New Cell() {New Cell("", True),
                                                   New Cell(""),
                                                   New Cell(""),
                                                   New Cell(""),
                                                   New Cell(""),
                                                   New Cell(""),
                                                   New Cell("", My.Resources.ImagesIcone.comments_16x16px)
                                                   })
                    row.Alignment = RowAlignment.Center
                    StreamsGrid1.TableModel.Rows.Add(row)
                    StreamsGrid1.FocusedCell = New CellPos(StreamsGrid1.TableModel.Rows.Count - 1, INDEX_DATA_WITHOUT_STREAMNAME)
                    StreamsGrid1.EditCell(StreamsGrid1.TableModel.Rows.Count - 1, INDEX_DATA_WITHOUT_STREAMNAME)
                    HighlightRow(StreamsGrid1.TableModel.Rows.Count - 1)
                Case enumStreamGridMode.DataStreamMode_WithDTMin
                    Dim row As New Row(New Cell() {New Cell("", True),
                                                   New Cell(""),
                                                   New Cell(""),
                                                   New Cell(""),
                                                   New Cell(""),
                                                   New Cell(""),
                                                   New Cell(""),
                                                   New Cell("", My.Resources.ImagesIcone.comments_16x16px)
                                                   })
                    row.Alignment = RowAlignment.Center
                    StreamsGrid1.TableModel.Rows.Add(row)
                    StreamsGrid1.FocusedCell = New CellPos(StreamsGrid1.TableModel.Rows.Count - 1, INDEX_DATA_WITH_STREAMNAME)
                    StreamsGrid1.EditCell(StreamsGrid1.TableModel.Rows.Count - 1, INDEX_DATA_WITH_STREAMNAME)
                    HighlightRow(StreamsGrid1.TableModel.Rows.Count - 1)

                Case enumStreamGridMode.ViewAllStreamsMode_WithoutDTMin

                Case enumStreamGridMode.ViewAllStreamsMode_WithDTMin

                Case enumStreamGridMode.ExtractionMode

            End Select
        Else
            Select Case menumStreamGridMode
                Case enumStreamGridMode.DataStreamMode_WithoutDTMin
                    Dim index As Integer = GridIndexOf("")
                    StreamsGrid1.FocusedCell = New CellPos(index, INDEX_DATA_WITHOUT_STREAMNAME)
                    StreamsGrid1.EditCell(index, INDEX_DATA_WITHOUT_STREAMNAME)
                Case enumStreamGridMode.DataStreamMode_WithDTMin
                    Dim index As Integer = GridIndexOf("")
                    StreamsGrid1.FocusedCell = New CellPos(index, INDEX_DATA_WITH_STREAMNAME)
                    StreamsGrid1.EditCell(index, INDEX_DATA_WITH_STREAMNAME)
                Case enumStreamGridMode.ViewAllStreamsMode_WithoutDTMin

                Case enumStreamGridMode.ExtractionMode

            End Select
        End If
        mboolAddNewRow = True
    End Sub

    ''' <summary>
    ''' Asks for confirmation and stops unless the answer is Yes. In the data layouts, RowDeleted is
    ''' raised for each selected row while the row is still present, so handlers can read its name
    ''' before removal.
    ''' </summary>
    Private Sub RemoveSelectedRows()
        If StreamsGrid1.SelectedItems.Length = 0 Then Exit Sub
        Dim result As DialogResult
        result = MessageBox.Show(ResourcesUtil.GetString(STR_MESSBOX_WANT_TO_REMOVE_THESE_STREAMS), ResourcesUtil.GetString(STR_REMOVE), MessageBoxButtons.YesNo)
        If result <> DialogResult.Yes Then Exit Sub

        Select Case menumStreamGridMode
            Case enumStreamGridMode.DataStreamMode_WithoutDTMin
                For Each row As Row In StreamsGrid1.SelectedItems
                    RaiseEvent RowDeleted(row.Cells(INDEX_DATA_WITHOUT_STREAMNAME).Text)
                Next
            Case enumStreamGridMode.DataStreamMode_WithDTMin
                For Each row As Row In StreamsGrid1.SelectedItems
                    RaiseEvent RowDeleted(row.Cells(INDEX_DATA_WITH_STREAMNAME).Text)
                Next
        End Select

        ' Keys in marrNames are positions, so rows below a removed row must be re-keyed. For
        ' example, rows A, B, C, D with B removed leave "0" to A, "1" to C and "2" to D.
        StreamsGrid1.TableModel.Rows.RemoveRange(StreamsGrid1.SelectedItems)
        RefreshArrayNames()
    End Sub

    ''' <summary>
    ''' Reads a row back into a structStreamGridInfo for the current layout. Numbers are interpreted
    ''' in the current DefaultUnits, so the round trip through UpdateRow holds only while the units
    ''' are unchanged. The view-all layouts return the default, empty structure.
    ''' </summary>
    Private Function ParseRow(ByVal RowIndex As Integer) As structStreamGridInfo
        Dim InfoStream As New structStreamGridInfo
        Dim value As Decimal
        Select Case menumStreamGridMode
            Case enumStreamGridMode.DataStreamMode_WithoutDTMin
                InfoStream.Selected = StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITHOUT_SELECTED).Checked
                InfoStream.StreamName = If(StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITHOUT_STREAMNAME).Text, "")
                ' Text is parsed with Decimal.TryParse under the current culture and tagged with
                ' the current temperature unit. Text that does not parse, including an empty cell,
                ' becomes a Temperature of Decimal.MaxValue built without a unit, the same marker
                ' that GetRowBackColor's string overload and CellValidating use.
                If Decimal.TryParse(If(StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITHOUT_INITIALTEMPERATURE).Text, ""), value) Then
                    InfoStream.InitialTemperature = New Units.Temperature(value, DefaultUnits(Units.enumUnitType.Temperature))
                Else
                    InfoStream.InitialTemperature = New Units.Temperature(Decimal.MaxValue)
                End If
                If Decimal.TryParse(If(StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITHOUT_FINALTEMPERATURE).Text, ""), value) Then
                    InfoStream.FinalTemperature = New Units.Temperature(value, DefaultUnits(Units.enumUnitType.Temperature))
                Else
                    InfoStream.FinalTemperature = New Units.Temperature(Decimal.MaxValue)
                End If
                If Decimal.TryParse(If(StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITHOUT_DUTY).Text, ""), value) Then
                    InfoStream.Duty = New Units.HeatLoad(value, DefaultUnits(Units.enumUnitType.HeatLoad))
                Else
                    InfoStream.Duty = New Units.HeatLoad(Decimal.MaxValue)
                End If
                InfoStream.FluidType = StreamType.ParseStreamType(StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITHOUT_FLUIDTYPE).Text)
                ' Appending an empty string turns a missing Tag into "", so Comment is never
                ' Nothing.
                InfoStream.Comment = StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITHOUT_COMMENT).Tag & ""

            Case enumStreamGridMode.DataStreamMode_WithDTMin
                InfoStream.Selected = StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITH_SELECTED).Checked
                InfoStream.StreamName = If(StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITH_STREAMNAME).Text, "")
                If Decimal.TryParse(If(StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITH_INITIALTEMPERATURE).Text, ""), value) Then
                    InfoStream.InitialTemperature = New Units.Temperature(value, DefaultUnits(Units.enumUnitType.Temperature))
                Else
                    InfoStream.InitialTemperature = New Units.Temperature(Decimal.MaxValue)
                End If
                If Decimal.TryParse(If(StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITH_FINALTEMPERATURE).Text, ""), value) Then
                    InfoStream.FinalTemperature = New Units.Temperature(value, DefaultUnits(Units.enumUnitType.Temperature))
                Else
                    InfoStream.FinalTemperature = New Units.Temperature(Decimal.MaxValue)
                End If
                ' ΔTMin/2 is read with the delta-temperature unit; an unparsable cell gives the
                ' Decimal.MaxValue marker, as for the other numbers.
                If Decimal.TryParse(If(StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITH_DTMIN).Text, ""), value) Then
                    InfoStream.TemperatureContribution = New DeltaTemperature(value, DefaultUnits(Units.enumUnitType.DeltaTemperature))
                Else
                    InfoStream.TemperatureContribution = New DeltaTemperature(Decimal.MaxValue)
                End If
                If Decimal.TryParse(If(StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITH_DUTY).Text, ""), value) Then
                    InfoStream.Duty = New Units.HeatLoad(value, DefaultUnits(Units.enumUnitType.HeatLoad))
                Else
                    InfoStream.Duty = New Units.HeatLoad(Decimal.MaxValue)
                End If
                InfoStream.FluidType = StreamType.ParseStreamType(StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITH_FLUIDTYPE).Text)
                InfoStream.Comment = StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITH_COMMENT).Tag & ""


            ' The extraction layout has no ΔTMin/2 or comment, so those fields keep their
            ' defaults.
            Case enumStreamGridMode.ExtractionMode
                InfoStream.Selected = StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_SELECTED_EXTRACTIONMODE).Checked
                InfoStream.StreamName = If(StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_STREAMNAME_EXTRACTIONMODE).Text, "")
                If Decimal.TryParse(If(StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_INITIALTEMPERATURE_EXTRACTIONMODE).Text, ""), value) Then
                    InfoStream.InitialTemperature = New Units.Temperature(value, DefaultUnits(Units.enumUnitType.Temperature))
                Else
                    InfoStream.InitialTemperature = New Units.Temperature(Decimal.MaxValue)
                End If
                If Decimal.TryParse(If(StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_FINALTEMPERATURE_EXTRACTIONMODE).Text, ""), value) Then
                    InfoStream.FinalTemperature = New Units.Temperature(value, DefaultUnits(Units.enumUnitType.Temperature))
                Else
                    InfoStream.FinalTemperature = New Units.Temperature(Decimal.MaxValue)
                End If
                If Decimal.TryParse(If(StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_DUTY_EXTRACTIONMODE).Text, ""), value) Then
                    InfoStream.Duty = New Units.HeatLoad(value, DefaultUnits(Units.enumUnitType.HeatLoad))
                Else
                    InfoStream.Duty = New Units.HeatLoad(Decimal.MaxValue)
                End If
                InfoStream.FluidType = StreamType.ParseStreamType(StreamsGrid1.TableModel.Rows(RowIndex).Cells(INDEX_FLUIDTYPE_EXTRACTIONMODE).Text)
            Case enumStreamGridMode.ViewAllStreamsMode_WithoutDTMin


            Case enumStreamGridMode.ViewAllStreamsMode_WithDTMin


        End Select
        Return InfoStream
    End Function

    ''' <summary>
    ''' Validates a row's name in the data layouts and records the outcome in mboolIsValid and a new
    ''' mValidationErrors stack. A row that does not exist counts as valid and leaves both fields as
    ''' they were. The other layouts only receive the closing item pushed at the end.
    ''' </summary>
    Private Function ValidateRow2(ByVal rowIndex As Integer) As Boolean
        If StreamsGrid1.TableModel.Rows(rowIndex) Is Nothing Then Return True
        mboolIsValid = True
        mValidationErrors = New Stack(Of ValidationItem)
        Select Case menumStreamGridMode
            Case enumStreamGridMode.DataStreamMode_WithoutDTMin
                ' The name is invalid when it is empty or equals the localized insert-name
                ' placeholder.
                If StreamsGrid1.TableModel.Rows(rowIndex).Cells(INDEX_DATA_WITHOUT_STREAMNAME).Text = ResourcesUtil.GetString(STR_INSERT_NAME) _
                               Or StreamsGrid1.TableModel.Rows(rowIndex).Cells(INDEX_DATA_WITHOUT_STREAMNAME).Text = "" Then
                    mboolIsValid = False
                    mValidationErrors.Push(New ValidationItem(ResourcesUtil.GetString(STR_STREAM_LIST), ResourcesUtil.GetString(STR_STREAM_NAME_IS_INVALID), INDEX_DATA_WITHOUT_STREAMNAME, BaseEquipmentType.NONE))
                End If
                ' Duplicate check against committed names. If row 1 is recorded as B and its text
                ' is now A while row 0 is recorded as A, then B differs from A and A is among the
                ' values, so the error is pushed. A row with no recorded name skips this check.
                If marrNames.ContainsKey(rowIndex) Then
                    If Not marrNames(rowIndex).Equals(StreamsGrid1.TableModel.Rows(rowIndex).Cells(INDEX_DATA_WITHOUT_STREAMNAME).Text) Then
                        If marrNames.ContainsValue(StreamsGrid1.TableModel.Rows(rowIndex).Cells(INDEX_DATA_WITHOUT_STREAMNAME).Text) Then
                            mboolIsValid = False
                            mValidationErrors.Push(New ValidationItem(ResourcesUtil.GetString(STR_STREAM_LIST), ResourcesUtil.GetString(STR_STREAM_NAME_ALREADY_EXIST), INDEX_DATA_WITHOUT_STREAMNAME, BaseEquipmentType.NONE))
                        End If
                    End If
                End If
                For row As Integer = 0 To StreamsGrid1.TableModel.Rows.Count - 1
                    If row <> rowIndex Then
                        If StreamsGrid1.TableModel.Rows(row).Cells(INDEX_DATA_WITHOUT_STREAMNAME).Text = StreamsGrid1.TableModel.Rows(rowIndex).Cells(INDEX_DATA_WITHOUT_STREAMNAME).Text Then

                        End If
                    End If
                Next
            Case enumStreamGridMode.DataStreamMode_WithDTMin
                If StreamsGrid1.TableModel.Rows(rowIndex).Cells(INDEX_DATA_WITH_STREAMNAME).Text = ResourcesUtil.GetString(STR_INSERT_NAME) _
                               Or StreamsGrid1.TableModel.Rows(rowIndex).Cells(INDEX_DATA_WITH_STREAMNAME).Text = "" Then
                    mboolIsValid = False
                    mValidationErrors.Push(New ValidationItem(ResourcesUtil.GetString(STR_STREAM_LIST), ResourcesUtil.GetString(STR_STREAM_NAME_IS_INVALID), INDEX_DATA_WITH_STREAMNAME, BaseEquipmentType.NONE))
                End If
                If marrNames.ContainsKey(rowIndex) Then
                    If Not marrNames(rowIndex).Equals(StreamsGrid1.TableModel.Rows(rowIndex).Cells(INDEX_DATA_WITH_STREAMNAME).Text) Then
                        If marrNames.ContainsValue(StreamsGrid1.TableModel.Rows(rowIndex).Cells(INDEX_DATA_WITH_STREAMNAME).Text) Then
                            mboolIsValid = False
                            mValidationErrors.Push(New ValidationItem(ResourcesUtil.GetString(STR_STREAM_LIST), ResourcesUtil.GetString(STR_STREAM_NAME_ALREADY_EXIST), INDEX_DATA_WITH_STREAMNAME, BaseEquipmentType.NONE))
                        End If
                    End If
                End If
                For row As Integer = 0 To StreamsGrid1.TableModel.Rows.Count - 1
                    If row <> rowIndex Then
                        If StreamsGrid1.TableModel.Rows(row).Cells(INDEX_DATA_WITH_STREAMNAME).Text = StreamsGrid1.TableModel.Rows(rowIndex).Cells(INDEX_DATA_WITH_STREAMNAME).Text Then

                        End If
                    End If
                Next
            Case enumStreamGridMode.ExtractionMode

            Case enumStreamGridMode.ViewAllStreamsMode_WithoutDTMin

            Case enumStreamGridMode.ViewAllStreamsMode_WithDTMin


        End Select
        ' Pushed after the mode checks, so this item sits on top of the stack and is the first one
        ' popped by UpdateInvalidTextbox.
        mValidationErrors.Push(New ValidationItem(ResourcesUtil.GetString(STR_STREAM_LIST), BaseEquipmentType.NONE))

        Return mboolIsValid
    End Function
#End Region

#Region "Active form methods"
    ''' <summary>
    ''' Places the grid directly under the top panel and fills the remaining height, then shows the
    ''' buttons or stats panel that belong to the mode.
    ''' </summary>
    Private Sub RefreshControlStatus()
        StreamsGrid1.Top = PanelTop.Top + PanelTop.Height
        Select Case menumStreamGridMode
            Case enumStreamGridMode.DataStreamMode_WithoutDTMin, enumStreamGridMode.DataStreamMode_WithDTMin
                cmdAdd.Visible = True
                cmdRemove.Visible = True
                PanelStreamStats.Visible = False
                PanelTop.Visible = True
                StreamsGrid1.Height = Me.Height - StreamsGrid1.Top
                ' Remove is enabled only when the map holds names and at least one row is
                ' selected.
                If Not marrNames Is Nothing AndAlso marrNames.Count > 0 Then
                    If StreamsGrid1.SelectedIndicies.Length > 0 Then
                        cmdRemove.Enabled = True
                    Else
                        cmdRemove.Enabled = False
                    End If
                Else
                    cmdRemove.Enabled = False
                End If
            Case enumStreamGridMode.ExtractionMode
                cmdAdd.Visible = False
                cmdRemove.Visible = False
                PanelStreamStats.Visible = False
                PanelTop.Visible = False
                StreamsGrid1.Height = Me.Height - StreamsGrid1.Top
            Case enumStreamGridMode.ViewAllStreamsMode_WithoutDTMin, enumStreamGridMode.ViewAllStreamsMode_WithDTMin
                cmdAdd.Visible = False
                cmdRemove.Visible = False
                PanelStreamStats.Visible = True
                PanelTop.Visible = True
                StreamsGrid1.Height = Me.Height - StreamsGrid1.Top
        End Select
    End Sub


    ''' <summary>
    ''' Rebuilds the row map from the table in the data layouts, keying each name by the row's
    ''' current Index. Positions are unique, so Add cannot collide after Clear, while duplicate
    ''' names are kept as separate values.
    ''' </summary>
    Private Sub RefreshArrayNames()
        If StreamsGrid1.TableModel Is Nothing Then Exit Sub
        marrNames.Clear()
        Select Case menumStreamGridMode
            Case enumStreamGridMode.DataStreamMode_WithoutDTMin
                For Each row As Row In StreamsGrid1.TableModel.Rows
                    marrNames.Add(row.Index, row.Cells(INDEX_DATA_WITHOUT_STREAMNAME).Text)
                Next
            Case enumStreamGridMode.DataStreamMode_WithDTMin
                For Each row As Row In StreamsGrid1.TableModel.Rows
                    marrNames.Add(row.Index, row.Cells(INDEX_DATA_WITH_STREAMNAME).Text)
                Next
            Case enumStreamGridMode.ViewAllStreamsMode_WithoutDTMin

            Case enumStreamGridMode.ViewAllStreamsMode_WithDTMin

            Case enumStreamGridMode.ExtractionMode

        End Select
    End Sub

    ''' <summary>
    ''' Each label is the count followed directly by its localized suffix.
    ''' </summary>
    Private Sub RefreshStreamsCount()
        lbHotStream.Text = mintHotStreamCount.ToString & ResourcesUtil.GetString(STR_SPACE_HOT_STREAMS_SMALL)
        lbColdStream.Text = mintColdStreamCount.ToString & ResourcesUtil.GetString(STR_SPACE_COLD_STREAMS_SMALL)
        lbUnselectedStream.Text = mintUnselectedStreamCount.ToString & ResourcesUtil.GetString(STR_SPACE_UNSELECTED_STREAMS_SMALL)
    End Sub

    ''' <summary>
    ''' True when any row's name cell is Nothing or empty in the data layouts. In other layouts, and
    ''' without a table model, the result is False.
    ''' </summary>
    Private Function ContainEmptyStream() As Boolean
        If StreamsGrid1.TableModel Is Nothing Then Return False
        Select Case menumStreamGridMode
            Case enumStreamGridMode.DataStreamMode_WithoutDTMin
                For Each row As Row In StreamsGrid1.TableModel.Rows
                    If Util.IsNullOrEmptyString(row.Cells(INDEX_DATA_WITHOUT_STREAMNAME).Text) Then Return True
                Next
            Case enumStreamGridMode.DataStreamMode_WithDTMin
                For Each row As Row In StreamsGrid1.TableModel.Rows
                    If Util.IsNullOrEmptyString(row.Cells(INDEX_DATA_WITH_STREAMNAME).Text) Then Return True
                Next
            Case enumStreamGridMode.ViewAllStreamsMode_WithoutDTMin

            Case enumStreamGridMode.ViewAllStreamsMode_WithDTMin

            Case enumStreamGridMode.ExtractionMode

        End Select
        Return False
    End Function

    ''' <summary>
    ''' Returns the first row whose name cell (column 1 in every layout) equals StreamName,
    ''' case-sensitively; -1 when none matches.
    ''' </summary>
    Private Function GridIndexOf(ByVal StreamName As String) As Integer
        For Each row As Row In StreamsGrid1.TableModel.Rows
            If row.Cells(INDEX_DATA_WITHOUT_STREAMNAME).Text.Equals(StreamName) Then Return row.Index
        Next
        Return -1
    End Function

    ''' <summary>
    ''' False if any name in marrNames equals Name, the row's own current name included. The
    ''' row-based ValidateName therefore returns early when the name is unchanged. The comparison is
    ''' case-sensitive, so "s1" passes when "S1" exists.
    ''' </summary>
    Private Function IsValidStreamName(ByVal Name As String) As Boolean
        For Each key As String In marrNames.Keys
            If marrNames(key).Equals(Name) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' True when Row is among the grid's selected indices. A missing grid or selection gives False.
    ''' </summary>
    Private Function IsRowSelected(ByVal Row As Integer) As Boolean
        If StreamsGrid1 Is Nothing Then Return False
        If StreamsGrid1.SelectedIndicies Is Nothing Then Return False
        For Each index In StreamsGrid1.SelectedIndicies
            If index.Equals(Row) Then Return True
        Next
        Return False
    End Function

#End Region

#Region "Validation methods"
    ''' <summary>
    ''' Recolours the data cells of rows named in ErrorStack: valid fore colour first, then the
    ''' invalid colour on the duty, temperature and ΔTMin/2 cells that the items point to. The stack
    ''' is emptied while walking and then refilled, so the caller gets it back in its original
    ''' order. The loading flag keeps the colour changes from being taken as edits.
    ''' </summary>
    Public Sub UpdateInvalidTextbox(ByVal ErrorStack As Stack(Of ValidationItem))

        If Not menumStreamGridMode = enumStreamGridMode.DataStreamMode_WithoutDTMin And Not menumStreamGridMode = enumStreamGridMode.DataStreamMode_WithDTMin Then Exit Sub
        If StreamsGrid1.TableModel Is Nothing Then Exit Sub
        mboolIsLoading = True
        Dim TempStack As New Stack(Of ValidationItem)
        Dim Item As New ValidationItem
        Dim row As Integer = -1
        Dim PreviousRow As Integer = -1
        While ErrorStack.Count > 0
            Item = ErrorStack.Pop
            TempStack.Push(Item)
            ' Each item's Name is looked up among the recorded stream names to find its row. Items
            ' whose name is not recorded are skipped. When two rows carry the same name, the first
            ' key enumerated wins.
            If marrNames.ContainsValue(Item.Name) Then
                For Each key As String In marrNames.Keys
                    If marrNames(key).Equals(Item.Name) Then
                        Integer.TryParse(key, row)
                        Exit For
                    End If
                Next
                If row >= 0 Then

                    Dim Color As Color
                    ' Selected rows keep white text so they stay readable on the highlight colour.
                    If IsRowSelected(row) Then
                        Color = Drawing.Color.White
                    Else
                        Color = Util.Constants.VALID_FORECOLOR
                    End If
                    ' The reset happens only when the row differs from the previous item's row.
                    ' Consecutive items for one stream therefore accumulate invalid cells, while a
                    ' row revisited after another row is reset again first.
                    If row <> PreviousRow Then
                        If row >= 0 And row <= StreamsGrid1.TableModel.Rows.Count - 1 Then
                            Select Case menumStreamGridMode
                                Case enumStreamGridMode.DataStreamMode_WithoutDTMin
                                    If StreamsGrid1.TableModel.Rows(row).Cells(INDEX_DATA_WITHOUT_STREAMNAME).ForeColor <> mobjDisabledForeColor Then StreamsGrid1.TableModel.Rows(row).Cells(INDEX_DATA_WITHOUT_STREAMNAME).ForeColor = Color
                                    If StreamsGrid1.TableModel.Rows(row).Cells(INDEX_DATA_WITHOUT_DUTY).ForeColor <> mobjDisabledForeColor Then StreamsGrid1.TableModel.Rows(row).Cells(INDEX_DATA_WITHOUT_DUTY).ForeColor = Color
                                    If StreamsGrid1.TableModel.Rows(row).Cells(INDEX_DATA_WITHOUT_INITIALTEMPERATURE).ForeColor <> mobjDisabledForeColor Then StreamsGrid1.TableModel.Rows(row).Cells(INDEX_DATA_WITHOUT_INITIALTEMPERATURE).ForeColor = Color
                                    If StreamsGrid1.TableModel.Rows(row).Cells(INDEX_DATA_WITHOUT_FINALTEMPERATURE).ForeColor <> mobjDisabledForeColor Then StreamsGrid1.TableModel.Rows(row).Cells(INDEX_DATA_WITHOUT_FINALTEMPERATURE).ForeColor = Color
                                    If StreamsGrid1.TableModel.Rows(row).Cells(INDEX_DATA_WITHOUT_FLUIDTYPE).ForeColor <> mobjDisabledForeColor Then StreamsGrid1.TableModel.Rows(row).Cells(INDEX_DATA_WITHOUT_FLUIDTYPE).ForeColor = Color
                                Case enumStreamGridMode.DataStreamMode_WithDTMin
                                    If StreamsGrid1.TableModel.Rows(row).Cells(INDEX_DATA_WITH_STREAMNAME).ForeColor <> mobjDisabledForeColor Then StreamsGrid1.TableModel.Rows(row).Cells(INDEX_DATA_WITH_STREAMNAME).ForeColor = Color
                                    If StreamsGrid1.TableModel.Rows(row).Cells(INDEX_DATA_WITH_DUTY).ForeColor <> mobjDisabledForeColor Then StreamsGrid1.TableModel.Rows(row).Cells(INDEX_DATA_WITH_DUTY).ForeColor = Color
                                    If StreamsGrid1.TableModel.Rows(row).Cells(INDEX_DATA_WITH_INITIALTEMPERATURE).ForeColor <> mobjDisabledForeColor Then StreamsGrid1.TableModel.Rows(row).Cells(INDEX_DATA_WITH_INITIALTEMPERATURE).ForeColor = Color
                                    If StreamsGrid1.TableModel.Rows(row).Cells(INDEX_DATA_WITH_FINALTEMPERATURE).ForeColor <> mobjDisabledForeColor Then StreamsGrid1.TableModel.Rows(row).Cells(INDEX_DATA_WITH_FINALTEMPERATURE).ForeColor = Color
                                    If StreamsGrid1.TableModel.Rows(row).Cells(INDEX_DATA_WITH_DTMIN).ForeColor <> mobjDisabledForeColor Then StreamsGrid1.TableModel.Rows(row).Cells(INDEX_DATA_WITH_DTMIN).ForeColor = Color
                                    If StreamsGrid1.TableModel.Rows(row).Cells(INDEX_DATA_WITH_FLUIDTYPE).ForeColor <> mobjDisabledForeColor Then StreamsGrid1.TableModel.Rows(row).Cells(INDEX_DATA_WITH_FLUIDTYPE).ForeColor = Color
                            End Select
                        End If

                    End If
                    PreviousRow = row
                    Select Case menumStreamGridMode
                        Case enumStreamGridMode.DataStreamMode_WithoutDTMin
                            ' Only duty, Tin, Tout and, with ΔTMin/2, that column are painted
                            ' invalid. Items about the name or fluid type only cause the reset
                            ' above.
                            If Item.PropertyID = INDEX_DATA_WITHOUT_DUTY Then StreamsGrid1.TableModel.Rows(row).Cells(INDEX_DATA_WITHOUT_DUTY).ForeColor = Constants.INVALID_FORECOLOR
                            If Item.PropertyID = INDEX_DATA_WITHOUT_INITIALTEMPERATURE Then StreamsGrid1.TableModel.Rows(row).Cells(INDEX_DATA_WITHOUT_INITIALTEMPERATURE).ForeColor = Constants.INVALID_FORECOLOR
                            If Item.PropertyID = INDEX_DATA_WITHOUT_FINALTEMPERATURE Then StreamsGrid1.TableModel.Rows(row).Cells(INDEX_DATA_WITHOUT_FINALTEMPERATURE).ForeColor = Constants.INVALID_FORECOLOR
                        Case enumStreamGridMode.DataStreamMode_WithDTMin
                            If Item.PropertyID = INDEX_DATA_WITH_DUTY Then StreamsGrid1.TableModel.Rows(row).Cells(INDEX_DATA_WITH_DUTY).ForeColor = Constants.INVALID_FORECOLOR
                            If Item.PropertyID = INDEX_DATA_WITH_INITIALTEMPERATURE Then StreamsGrid1.TableModel.Rows(row).Cells(INDEX_DATA_WITH_INITIALTEMPERATURE).ForeColor = Constants.INVALID_FORECOLOR
                            If Item.PropertyID = INDEX_DATA_WITH_FINALTEMPERATURE Then StreamsGrid1.TableModel.Rows(row).Cells(INDEX_DATA_WITH_FINALTEMPERATURE).ForeColor = Constants.INVALID_FORECOLOR
                            If Item.PropertyID = INDEX_DATA_WITH_DTMIN Then StreamsGrid1.TableModel.Rows(row).Cells(INDEX_DATA_WITH_DTMIN).ForeColor = Constants.INVALID_FORECOLOR
                    End Select
                End If


            End If
        End While
        ' Popping TempStack back reverses the earlier reversal, leaving the caller's stack in its
        ' original order.
        While TempStack.Count > 0
            ErrorStack.Push(TempStack.Pop)
        End While
        mboolIsLoading = False
    End Sub

    ''' <summary>
    ''' Rejects a new name that belongs to a heat exchanger or to any recorded stream. It shows an
    ''' error, restores e.OldValue under the loading flag so the restore is not validated in turn,
    ''' and reopens the cell. Or evaluates both checks. Only the name column of the data layouts is
    ''' checked; everything else returns True.
    ''' </summary>
    Private Function ValidateName(ByVal e As CellEventArgs) As Boolean
        Select Case menumStreamGridMode
            Case enumStreamGridMode.DataStreamMode_WithoutDTMin
                Select Case e.Column
                    Case INDEX_DATA_WITHOUT_STREAMNAME
                        If marrHeatExchangers.Contains(e.Cell.Text) Or Not IsValidStreamName(e.Cell.Text) Then
                            MessageBox.Show(ResourcesUtil.GetString(STR_MESSBOX_A_STREAM_OR_HEAT_EXCHANGER_WITH_THE_NAME_ALREADY_EXIST_SPECIFY_A_DIFFERENT_STREAM_NAME), ResourcesUtil.GetString(STR_MESSBOX_ERROR_RENAMING_STREAM_TITLE), MessageBoxButtons.OK, MessageBoxIcon.Error)
                            mboolIsLoading = True
                            StreamsGrid1.TableModel.Rows(e.Row).Cells(e.Column).Text = e.OldValue.ToString
                            mboolIsLoading = False
                            StreamsGrid1.EditCell(e.CellPos)
                            Return False
                        End If
                End Select
            Case enumStreamGridMode.DataStreamMode_WithDTMin
                Select Case e.Column
                    Case INDEX_DATA_WITH_STREAMNAME
                        If marrHeatExchangers.Contains(e.Cell.Text) Or Not IsValidStreamName(e.Cell.Text) Then
                            MessageBox.Show(ResourcesUtil.GetString(STR_MESSBOX_A_STREAM_OR_HEAT_EXCHANGER_WITH_THE_NAME_ALREADY_EXIST_SPECIFY_A_DIFFERENT_STREAM_NAME), ResourcesUtil.GetString(STR_MESSBOX_ERROR_RENAMING_STREAM_TITLE), MessageBoxButtons.OK, MessageBoxIcon.Error)
                            mboolIsLoading = True
                            StreamsGrid1.TableModel.Rows(e.Row).Cells(e.Column).Text = e.OldValue.ToString
                            mboolIsLoading = False
                            StreamsGrid1.EditCell(e.CellPos)
                            Return False
                        End If
                End Select
            Case enumStreamGridMode.ViewAllStreamsMode_WithoutDTMin

            Case enumStreamGridMode.ViewAllStreamsMode_WithDTMin

            Case enumStreamGridMode.ExtractionMode

        End Select
        Return True
    End Function

    ''' <summary>
    ''' Returns True at once when the name did not change. This is also the path for check and combo
    ''' commits, where both arguments default to "". For example, renaming A to HX1 while HX1 is in
    ''' HeatExchangers shows the message, puts A back and reopens the editor.
    ''' </summary>
    Private Function ValidateName(ByVal Row As Integer, ByVal Column As Integer, ByVal Name As String, ByVal OldName As String) As Boolean
        If OldName.Equals(Name) Then Return True
        Select Case menumStreamGridMode
            Case enumStreamGridMode.DataStreamMode_WithoutDTMin
                Select Case Column
                    Case INDEX_DATA_WITHOUT_STREAMNAME
                        If marrHeatExchangers.Contains(Name) Or Not IsValidStreamName(Name) Then
                            MessageBox.Show(ResourcesUtil.GetString(STR_MESSBOX_A_STREAM_OR_HEAT_EXCHANGER_WITH_THE_NAME_ALREADY_EXIST_SPECIFY_A_DIFFERENT_STREAM_NAME), ResourcesUtil.GetString(STR_MESSBOX_ERROR_RENAMING_STREAM_TITLE), MessageBoxButtons.OK, MessageBoxIcon.Error)
                            mboolIsLoading = True
                            StreamsGrid1.TableModel.Rows(Row).Cells(Column).Text = OldName
                            mboolIsLoading = False
                            StreamsGrid1.EditCell(Row, Column)
                            Return False
                        End If
                End Select
            Case enumStreamGridMode.DataStreamMode_WithDTMin
                Select Case Column
                    Case INDEX_DATA_WITH_STREAMNAME
                        If marrHeatExchangers.Contains(Name) Or Not IsValidStreamName(Name) Then
                            MessageBox.Show(ResourcesUtil.GetString(STR_MESSBOX_A_STREAM_OR_HEAT_EXCHANGER_WITH_THE_NAME_ALREADY_EXIST_SPECIFY_A_DIFFERENT_STREAM_NAME), ResourcesUtil.GetString(STR_MESSBOX_ERROR_RENAMING_STREAM_TITLE), MessageBoxButtons.OK, MessageBoxIcon.Error)
                            mboolIsLoading = True
                            StreamsGrid1.TableModel.Rows(Row).Cells(Column).Text = OldName
                            mboolIsLoading = False
                            StreamsGrid1.EditCell(Row, Column)
                            Return False
                        End If
                End Select
            Case enumStreamGridMode.ViewAllStreamsMode_WithoutDTMin

            Case enumStreamGridMode.ViewAllStreamsMode_WithDTMin

            Case enumStreamGridMode.ExtractionMode

        End Select
        Return True
    End Function

    ''' <summary>
    ''' Guards the name column of the data layouts against empty names and returns False to stop
    ''' CellValidating. Without ΔTMin/2, clearing an existing name shows a message and restores the
    ''' old one, while a blank row left blank is rejected silently. With ΔTMin/2, any empty name
    ''' shows the message and restores the old text, even when that old text was empty too.
    ''' </summary>
    Private Function ValidateEmptyStreamName(ByVal Row As Integer, ByVal Column As Integer, ByVal Name As String, ByVal OldName As String)
        Select Case menumStreamGridMode
            Case enumStreamGridMode.DataStreamMode_WithoutDTMin
                If Column = INDEX_DATA_WITHOUT_STREAMNAME Then
                    If Util.IsNullOrEmptyString(Name) And Not Util.IsNullOrEmptyString(OldName) Then
                        MessageBox.Show(ResourcesUtil.GetString(STR_STREAM_NAME_IS_INVALID), ResourcesUtil.GetString(STR_MESSBOX_ERROR_NAMING_STREAM_TITLE), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        StreamsGrid1.TableModel.Rows(Row).Cells(Column).Text = OldName
                        StreamsGrid1.FocusedCell = New CellPos(Row, Column)
                        StreamsGrid1.EditCell(Row, Column)
                        Return False
                    ElseIf Util.IsNullOrEmptyString(Name) And Util.IsNullOrEmptyString(OldName) Then
                        Return False
                    End If
                End If
            Case enumStreamGridMode.DataStreamMode_WithDTMin
                If Column = INDEX_DATA_WITH_STREAMNAME Then
                    If Util.IsNullOrEmptyString(Name) Then
                        MessageBox.Show(ResourcesUtil.GetString(STR_STREAM_NAME_IS_INVALID), ResourcesUtil.GetString(STR_MESSBOX_ERROR_NAMING_STREAM_TITLE), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        StreamsGrid1.TableModel.Rows(Row).Cells(Column).Text = OldName
                        StreamsGrid1.EditCell(Row, Column)
                        Return False
                    ElseIf Util.IsNullOrEmptyString(Name) And Util.IsNullOrEmptyString(OldName) Then
                        Return False
                    End If
                End If
            Case enumStreamGridMode.ViewAllStreamsMode_WithoutDTMin

            Case enumStreamGridMode.ViewAllStreamsMode_WithDTMin

            Case enumStreamGridMode.ExtractionMode

        End Select
        Return True
    End Function

#End Region

#Region "Cell management"
    ''' <summary>
    ''' Paints every cell of the row with the selection colour at alpha 190. It walks columns from 0
    ''' until the row's cell indexer yields Nothing, so it fits any layout. Fore colours come from
    ''' GetCellForeColor, so invalid and disabled colours survive the highlight.
    ''' </summary>
    Private Sub HighlightRow(ByVal Row As Integer)
        If StreamsGrid1.TableModel.Rows(Row) Is Nothing Then Exit Sub
        Dim column As Integer = -1
        Dim backcolor As Color = Color.FromArgb(190, SystemColors.Highlight)
        Dim forecolor As Color = Color.White
        column = INDEX_DATA_WITHOUT_SELECTED
        While Not StreamsGrid1.TableModel.Rows(Row).Cells(column) Is Nothing
            forecolor = GetCellForeColor(Row, column)
            StreamsGrid1.TableModel.Rows(Row).Cells(column).BackColor = backcolor
            StreamsGrid1.TableModel.Rows(Row).Cells(column).ForeColor = forecolor
            column += 1
        End While

    End Sub

    ''' <summary>
    ''' Restores a row's normal look after deselection. The background is recomputed from the row's
    ''' Tin and Tout text in the data layouts and stays white otherwise. Fore colours again come
    ''' from GetCellForeColor.
    ''' </summary>
    Private Sub UnlightRow(ByVal Row As Integer)
        If StreamsGrid1.TableModel.Rows(Row) Is Nothing Then Exit Sub
        Dim column As Integer = -1
        Dim backcolor As Color = Color.White
        Dim forecolor As Color = Color.Black
        column = INDEX_DATA_WITHOUT_SELECTED
        While Not StreamsGrid1.TableModel.Rows(Row).Cells(column) Is Nothing
            Select Case menumStreamGridMode
                Case enumStreamGridMode.DataStreamMode_WithoutDTMin
                    backcolor = GetRowBackColor(StreamsGrid1.TableModel.Rows(Row).Cells(INDEX_DATA_WITHOUT_INITIALTEMPERATURE).Text.ToString, StreamsGrid1.TableModel.Rows(Row).Cells(INDEX_DATA_WITHOUT_FINALTEMPERATURE).Text.ToString)
                Case enumStreamGridMode.DataStreamMode_WithDTMin
                    backcolor = GetRowBackColor(StreamsGrid1.TableModel.Rows(Row).Cells(INDEX_DATA_WITH_INITIALTEMPERATURE).Text.ToString, StreamsGrid1.TableModel.Rows(Row).Cells(INDEX_DATA_WITH_FINALTEMPERATURE).Text.ToString)
            End Select
            forecolor = GetCellForeColor(Row, column)
            StreamsGrid1.TableModel.Rows(Row).Cells(column).BackColor = backcolor
            StreamsGrid1.TableModel.Rows(Row).Cells(column).ForeColor = forecolor
            column += 1
        End While

    End Sub

    ''' <summary>
    ''' Keeps the invalid and disabled colours as they are. Otherwise it returns white for a
    ''' selected row and black for other rows. A missing row or cell ends the function without a
    ''' value, which gives the default Color.
    ''' </summary>
    Private Function GetCellForeColor(ByVal Row As Integer, ByVal Column As Integer) As Color
        If StreamsGrid1.TableModel.Rows(Row) Is Nothing Then Exit Function
        If StreamsGrid1.TableModel.Rows(Row).Cells(Column) Is Nothing Then Exit Function
        If StreamsGrid1.TableModel.Rows(Row).Cells(Column).ForeColor = Constants.INVALID_FORECOLOR Then
            Return Constants.INVALID_FORECOLOR
        ElseIf StreamsGrid1.TableModel.Rows(Row).Cells(Column).ForeColor = mobjDisabledForeColor Then
            Return mobjDisabledForeColor
        Else
            If IsRowSelected(Row) Then
                Return Color.White
            Else
                Return Color.Black
            End If
        End If
    End Function

    ''' <summary>
    ''' Hot colour when the initial temperature is above the final one, cold colour when it is
    ''' below. White when they are equal or when either fails UnitUtil.IsValidNumber.
    ''' </summary>
    Private Function GetRowBackColor(ByVal InitialTemperature As Units.Temperature, ByVal FinalTemperature As Units.Temperature) As Color
        If UnitUtil.IsValidNumber(InitialTemperature) And UnitUtil.IsValidNumber(FinalTemperature) Then
            If InitialTemperature > FinalTemperature Then
                Return DefaultBehavior.HOT_STREAM_COLOR
            ElseIf InitialTemperature < FinalTemperature Then
                Return DefaultBehavior.COLD_STREAM_COLOR
            End If
        End If
        Return Color.White
    End Function

    ''' <summary>
    ''' Parses the cell texts, using Decimal.MaxValue for anything unparsable. When both texts fail,
    ''' the two values are equal and the row is white.
    ''' </summary>
    Private Function GetRowBackColor(ByVal InitialTemperature As String, ByVal FinalTemperature As String) As Color
        Dim Tin, Tout As Decimal
        If Not Decimal.TryParse(InitialTemperature, Tin) Then Tin = Decimal.MaxValue
        If Not Decimal.TryParse(FinalTemperature, Tout) Then Tout = Decimal.MaxValue
        Return GetRowBackColor(New Units.Temperature(Tin), New Units.Temperature(Tout))
    End Function


    ''' <summary>
    ''' Default ΔTMin/2 for a fluid type, taken from ProcessStream. CellValidating uses it to fill
    ''' an empty ΔTMin/2 cell when a non-utility fluid type is chosen.
    ''' </summary>
    Private Function GetDefaultDTMin(ByVal FluidType As StreamType.enumStreamType) As DeltaTemperature
        Return ProcessStream.GetDefaultTemperatureContribution(FluidType)
    End Function

    ''' <summary>
    ''' Delegates to GridHelper, which copies the grid's selected rows.
    ''' </summary>
    Private Sub CopySelectedRows()
        GridHelper.CopySelectedRows(StreamsGrid1)
    End Sub
#End Region

    ''' <summary>
    ''' Stores the theme for the comment dialog. The read-only layouts take the theme's window
    ''' colour as background; the editable data layouts stay white.
    ''' </summary>
    Public Sub ChangeRender(Theme As ColorThemeType) Implements IRenderControl.ChangeRender
        mobjColorTheme = Theme
        Select Case menumStreamGridMode
            Case enumStreamGridMode.ExtractionMode, enumStreamGridMode.ViewAllStreamsMode_WithDTMin, enumStreamGridMode.ViewAllStreamsMode_WithoutDTMin
                StreamsGrid1.BackColor = ColorTheme.WindowColor(Theme)
            Case Else
                StreamsGrid1.BackColor = Color.White
        End Select
    End Sub

#Region "Grid specific method"
    Private Sub RefreshCellsEnableStatus(ByVal Row As Integer, ByRef Stream As structStreamGridInfo)
        If StreamsGrid1 Is Nothing Then Exit Sub
        If StreamsGrid1.TableModel Is Nothing Then Exit Sub
        Select Case menumStreamGridMode
            Case enumStreamGridMode.DataStreamMode_WithoutDTMin
            Case enumStreamGridMode.DataStreamMode_WithDTMin
        End Select
    End Sub

    ''' <summary>
    ''' Returning False for Tab skips the base handling, which would pass the key up to the
    ''' container for focus movement, so Tab does not move focus out of this control.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        If keyData = Keys.Tab Then
            Return False
        Else : Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function
#End Region

#Region "Grid events"
    ''' <summary>
    ''' Commits an edit. It validates the row, then runs the empty-name and duplicate-name guards,
    ''' parses the row and raises RowAdded for a new row, or RowRenamed and RowUpdated for an
    ''' existing one. Check and combo commits pass no names; both default to "", so the name guards
    ''' pass them through. The wait cursor is restored on every exit.
    ''' </summary>
    Private Sub CellValidating(ByVal Row As Integer, ByVal Column As Integer, Optional ByVal Name As String = "", Optional ByVal OldName As String = "")
        If mboolIsLoading Then Exit Sub
        Dim InfoStream As ProcessStream = Nothing
        Dim StruInfo As New structStreamGridInfo
        GridHelper.SetCursor(Cursors.WaitCursor, Me)

        ' Refreshes mboolIsValid and mValidationErrors before the mode checks, which decide what
        ' to raise from mboolIsValid.
        ValidateRow2(Row)
        Select Case menumStreamGridMode
            Case enumStreamGridMode.DataStreamMode_WithoutDTMin
                If Not ValidateEmptyStreamName(Row, Column, Name, OldName) Then
                    GridHelper.SetCursor(Cursors.Default, Me)
                    Exit Sub
                End If
                If Not ValidateName(Row, Column, Name, OldName) Then
                    GridHelper.SetCursor(Cursors.Default, Me)
                    Exit Sub
                End If
                ' A row still without a name is never reported to the host, whatever column
                ' changed.
                If Util.IsNullOrEmptyString(StreamsGrid1.TableModel.Rows(Row).Cells(INDEX_DATA_WITHOUT_STREAMNAME).Text) Then
                    GridHelper.SetCursor(Cursors.Default, Me)
                    Exit Sub
                End If
                StruInfo = ParseRow(Row)

                InfoStream = New ProcessStream(StruInfo)

                RefreshCellsEnableStatus(Row, StruInfo)
                ' Example: after AddNewRow, row 4 is named S5 and no key "4" exists, so the key is
                ' added and RowAdded fires once. Any later valid edit of row 4 goes to the Else
                ' branch.
                If mboolAddNewRow And mboolIsValid And Not marrNames.ContainsKey(Row) Then
                    mboolAddNewRow = False
                    marrNames.Add(Row, InfoStream.Name)
                    RaiseEvent RowAdded(InfoStream)
                Else
                    If mboolIsValid Then
                        ' Rename: the recorded name differs from the new text, so RowRenamed gets
                        ' the old and new names and the map is updated before RowUpdated. Edits to
                        ' other columns skip straight to RowUpdated.
                        If Column = INDEX_DATA_WITHOUT_STREAMNAME And marrNames.ContainsKey(Row) Then
                            If Not InfoStream.Name.Equals(marrNames(Row)) Then
                                RaiseEvent RowRenamed(marrNames(Row), InfoStream.Name)
                                marrNames(Row) = InfoStream.Name
                            End If
                        End If
                        RaiseEvent RowUpdated(InfoStream)
                    End If
                End If
            Case enumStreamGridMode.DataStreamMode_WithDTMin
                If Not ValidateEmptyStreamName(Row, Column, Name, OldName) Then
                    GridHelper.SetCursor(Cursors.Default, Me)
                    Exit Sub
                End If
                If Not ValidateName(Row, Column, Name, OldName) Then
                    GridHelper.SetCursor(Cursors.Default, Me)
                    Exit Sub
                End If
                If Util.IsNullOrEmptyString(StreamsGrid1.TableModel.Rows(Row).Cells(INDEX_DATA_WITH_STREAMNAME).Text) Then
                    GridHelper.SetCursor(Cursors.Default, Me)
                    Exit Sub
                End If
                StruInfo = ParseRow(Row)
                InfoStream = New ProcessStream(StruInfo)
                RefreshCellsEnableStatus(Row, StruInfo)
                ' Choosing a fluid type fills ΔTMin/2. A non-utility type with no valid value gets
                ' the default for that type, written back to the cell with one decimal. A utility
                ' type gets the Decimal.MaxValue marker in the stream sent to the host, while the
                ' cell text is left as it is.
                If Column = INDEX_DATA_WITH_FLUIDTYPE Then
                    If Not InfoStream.IsUtilityFluidType Then
                        If Not UnitUtil.IsValidNumber(InfoStream.TemperatureContribution) Then
                            InfoStream.TemperatureContribution = GetDefaultDTMin(InfoStream.FluidType)
                            StreamsGrid1.TableModel.Rows(Row).Cells(INDEX_DATA_WITH_DTMIN).Text = UnitUtil.FormatNumber(InfoStream.TemperatureContribution, 1)
                        End If
                    Else
                        InfoStream.TemperatureContribution = New DeltaTemperature(Decimal.MaxValue)
                    End If
                End If
                If mboolAddNewRow And mboolIsValid And Not marrNames.ContainsKey(Row) Then
                    mboolAddNewRow = False
                    marrNames.Add(Row, InfoStream.Name)
                    RaiseEvent RowAdded(InfoStream)
                Else
                    If mboolIsValid Then
                        If Column = INDEX_DATA_WITH_STREAMNAME And marrNames.ContainsKey(Row) Then
                            If Not InfoStream.Name.Equals(marrNames(Row)) Then
                                RaiseEvent RowRenamed(marrNames(Row), InfoStream.Name)
                                marrNames(Row) = InfoStream.Name
                            End If
                        End If
                        RaiseEvent RowUpdated(InfoStream)
                    End If
                End If

            ' Extraction commits skip validation and always raise RowUpdated, so every check
            ' toggle reaches the host.
            Case enumStreamGridMode.ExtractionMode
                StruInfo = ParseRow(Row)
                InfoStream = New ProcessStream(StruInfo)
                RaiseEvent RowUpdated(InfoStream)
            Case enumStreamGridMode.ViewAllStreamsMode_WithoutDTMin


            Case enumStreamGridMode.ViewAllStreamsMode_WithDTMin


        End Select
        RefreshControlStatus()
        GridHelper.SetCursor(Cursors.Default, Me)
    End Sub

    ''' <summary>
    ''' Only user toggles are committed. Rows being loaded or rewritten by UpdateRow are ignored,
    ''' and a toggle during an edit is left to the end-of-edit commit.
    ''' </summary>
    Private Sub CellCheckChanged(ByVal sender As Object, ByVal e As CellCheckBoxEventArgs) Handles StreamsGrid1.CellCheckChanged
        If mboolIsLoading Then Exit Sub
        If mboolIsUpdating Then Exit Sub
        If StreamsGrid1.IsEditing Then Exit Sub
        CellValidating(e.Row, e.Column)
    End Sub

    ''' <summary>
    ''' A combo selection is committed at once, through the same path as the end of an edit.
    ''' </summary>
    Private Sub CellSelectedIndexChanged(sender As Object, e As CellEventArgs) Handles StreamsGrid1.CellSelectedIndexChanged
        If mboolIsLoading Then Exit Sub
        CellValidating(e.Row, e.Column)
        Console.WriteLine("La combobox vient d'être modifiée")
    End Sub

    ''' <summary>
    ''' Clicking the comment cell of a data layout opens an input box with the comment stored in the
    ''' cell's Tag. The text "?           " is removed from it first. The result is written back to
    ''' the Tag, every cell's tooltip and the icon colour, and the row is sent to the host as
    ''' RowUpdated.
    ''' </summary>
    Private Sub CellClick(ByVal sender As Object, ByVal e As CellMouseEventArgs)
        If sender Is Nothing Then Exit Sub
        If StreamsGrid1.TableModel Is Nothing Then Exit Sub
        Dim InfoStream As structStreamGridInfo
        Select Case menumStreamGridMode
            Case enumStreamGridMode.DataStreamMode_WithoutDTMin
                If e.Column = INDEX_DATA_WITHOUT_COMMENT Then
                    Dim comment As String = StreamsGrid1.TableModel.Rows(e.Row).Cells(e.Column).Tag & ""
                    comment = comment.Replace("?           ", "")
                    comment = BaseFramework.CustomControl.InputBox.GetInput(ResourcesUtil.GetString(STR_COMMENT), ResourcesUtil.GetString(STR_COMMENT), comment, False, mobjColorTheme)
                    StreamsGrid1.TableModel.Rows(e.Row).Cells(e.Column).Tag = comment
                    For Each cell As Cell In StreamsGrid1.TableModel.Rows(e.Row).Cells
                        cell.ToolTipText = comment
                    Next
                    If Util.IsNullOrEmptyString(comment) Then
                        StreamsGrid1.TableModel.Rows(e.Row).Cells(INDEX_DATA_WITHOUT_COMMENT).Image = My.Resources.ImagesIcone.comments_16x16px
                    Else
                        StreamsGrid1.TableModel.Rows(e.Row).Cells(INDEX_DATA_WITHOUT_COMMENT).Image = My.Resources.ImagesIcone.commentsGreen_16x16px
                    End If
                    InfoStream = ParseRow(e.Row)
                    RaiseEvent RowUpdated(New ProcessStream(InfoStream))
                End If
            Case enumStreamGridMode.DataStreamMode_WithDTMin
                If e.Column = INDEX_DATA_WITH_COMMENT Then
                    Dim comment As String = StreamsGrid1.TableModel.Rows(e.Row).Cells(e.Column).Tag & ""
                    comment = comment.Replace("?           ", "")
                    comment = BaseFramework.CustomControl.InputBox.GetInput(ResourcesUtil.GetString(STR_COMMENT), ResourcesUtil.GetString(STR_COMMENT), comment, False, mobjColorTheme)
                    StreamsGrid1.TableModel.Rows(e.Row).Cells(e.Column).Tag = comment

                    For Each cell As Cell In StreamsGrid1.TableModel.Rows(e.Row).Cells
                        cell.ToolTipText = comment
                    Next
                    If Util.IsNullOrEmptyString(comment) Then
                        StreamsGrid1.TableModel.Rows(e.Row).Cells(INDEX_DATA_WITH_COMMENT).Image = My.Resources.ImagesIcone.comments_16x16px
                    Else
                        StreamsGrid1.TableModel.Rows(e.Row).Cells(INDEX_DATA_WITH_COMMENT).Image = My.Resources.ImagesIcone.commentsGreen_16x16px
                    End If
                    InfoStream = ParseRow(e.Row)
                    RaiseEvent RowUpdated(New ProcessStream(InfoStream))
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Double-clicking a row in the data layout without ΔTMin/2 or in the extraction layout sends
    ''' the parsed row to StreamDoubleClick. A row whose name cell is Nothing shows a message
    ''' instead. Header double-clicks report row -1 and are ignored.
    ''' </summary>
    Private Sub CellDoubleClick(ByVal sender As Object, ByVal e As CellMouseEventArgs) Handles StreamsGrid1.CellDoubleClick
        If e.Row = -1 Then Exit Sub
        Select Case menumStreamGridMode
            Case enumStreamGridMode.DataStreamMode_WithoutDTMin, enumStreamGridMode.ExtractionMode
                If Not StreamsGrid1.TableModel.Rows(e.Row).Cells(INDEX_DATA_WITHOUT_STREAMNAME).Text Is Nothing Then RaiseEvent StreamDoubleClick(ParseRow(e.Row)) Else MessageBox.Show(ResourcesUtil.GetString(STR_STREAM_NAME_MISSING_FILL_SOME_BASIC_INFORMATIONS))
        End Select
    End Sub

    ''' <summary>
    ''' Shows a hand cursor over the comment column of the data layouts, hinting that a click opens
    ''' the comment editor.
    ''' </summary>
    Private Sub CellMouseEnter(ByVal sender As Object, ByVal e As CellMouseEventArgs)
        If sender Is Nothing Then Exit Sub
        If StreamsGrid1.TableModel Is Nothing Then Exit Sub
        Select Case menumStreamGridMode
            Case enumStreamGridMode.DataStreamMode_WithoutDTMin
                If e.Column = INDEX_DATA_WITHOUT_COMMENT Then
                    Cursor.Current = Cursors.Hand
                    StreamsGrid1.Cursor = Cursors.Hand

                End If
            Case enumStreamGridMode.DataStreamMode_WithDTMin
                If e.Column = INDEX_DATA_WITH_COMMENT Then
                    Cursor.Current = Cursors.Hand
                    StreamsGrid1.Cursor = Cursors.Hand

                End If
        End Select
    End Sub

    ''' <summary>
    ''' Restores the grid's default cursor when leaving the comment column.
    ''' </summary>
    Private Sub CellMouseLeave(ByVal sender As Object, ByVal e As CellMouseEventArgs)
        If sender Is Nothing Then Exit Sub
        If StreamsGrid1.TableModel Is Nothing Then Exit Sub
        Select Case menumStreamGridMode
            Case enumStreamGridMode.DataStreamMode_WithoutDTMin
                If e.Column = INDEX_DATA_WITHOUT_COMMENT Then
                    Cursor.Current = Cursors.Hand
                    StreamsGrid1.Cursor = Cursors.Default
                End If
            Case enumStreamGridMode.DataStreamMode_WithDTMin
                If e.Column = INDEX_DATA_WITH_COMMENT Then
                    Cursor.Current = Cursors.Hand
                    StreamsGrid1.Cursor = Cursors.Default
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Highlighting is drawn by hand in the data layouts only. Newly selected rows are highlighted,
    ''' and rows that were selected before but not now are unlit. The loading flag keeps the colour
    ''' changes from being taken as edits, and the remove button is re-evaluated afterwards.
    ''' </summary>
    Private Sub CellSelected(ByVal sender As Object, ByVal e As SelectionEventArgs) Handles StreamsGrid1.SelectionChanged
        If StreamsGrid1 Is Nothing Then Exit Sub
        If menumStreamGridMode = enumStreamGridMode.ExtractionMode Or menumStreamGridMode = enumStreamGridMode.ViewAllStreamsMode_WithDTMin Or menumStreamGridMode = enumStreamGridMode.ViewAllStreamsMode_WithoutDTMin Then Exit Sub
        Dim list As New List(Of Integer)
        mboolIsLoading = True
        For Each row As Integer In e.NewSelectedIndicies
            HighlightRow(row)
            list.Add(row)
        Next
        For Each row As Integer In e.OldSelectedIndicies
            If Not list.Contains(row) Then UnlightRow(row)
        Next
        mboolIsLoading = False
        RefreshControlStatus()
    End Sub

    Private Sub CellPropertyChanged(ByVal sender As Object, ByVal e As CellEventArgs) Handles StreamsGrid1.CellPropertyChanged
    End Sub

    Private Sub CellGotFocus(ByVal sender As Object, ByVal e As CellFocusEventArgs) Handles StreamsGrid1.CellGotFocus
    End Sub

    Private Sub CellLostFocus(ByVal sender As Object, ByVal e As CellFocusEventArgs) Handles StreamsGrid1.CellLostFocus
    End Sub

    ''' <summary>
    ''' Ctrl+C copies and Ctrl+A selects all in any layout. Escape is left to the grid. In the data
    ''' layouts, another key on an editable text cell that is not being edited starts an edit: Enter
    ''' moves to the next cell, and a key that GridHelper accepts replaces the cell text with that
    ''' character and opens the editor.
    ''' </summary>
    Private Sub CellKeyDown(ByVal sender As Object, ByVal e As CellKeyEventArgs)
        If e Is Nothing Then Exit Sub

        Select Case e.KeyData
            ' KeyData carries the key and its modifiers as flags, so this case matches only Ctrl
            ' plus C with no other modifier.
            Case Keys.C Or Keys.Control
                CopySelectedRows()
                e.Handled = True

            Case Keys.A Or Keys.Control
                GridHelper.SelectAll(StreamsGrid1)
                e.Handled = True
            Case Keys.Escape

            Case Else
                If menumStreamGridMode = enumStreamGridMode.ExtractionMode Or menumStreamGridMode = enumStreamGridMode.ViewAllStreamsMode_WithDTMin Or menumStreamGridMode = enumStreamGridMode.ViewAllStreamsMode_WithoutDTMin Then Exit Sub
                If StreamsGrid1.IsEditing Then Exit Sub
                If Not e.Cell.Editable Then Exit Sub
                If Not TypeOf (StreamsGrid1.ColumnModel.Columns(e.Column)) Is XPTable.Models.TextColumn Then Exit Sub
                mboolIsLoading = True
                If Not GridHelper.IsValidKeyForEditing(e) Then
                    e.Handled = True
                ElseIf e.KeyData = Keys.Enter Then
                    GridHelper.GotoNextCell(StreamsGrid1, e.Row, e.Column)
                    e.Handled = True
                Else
                    ' The typed character replaces the whole cell text before the editor opens, so
                    ' typing over a cell starts from that character. The loading flag keeps the
                    ' write from being committed on its own.
                    Dim str As String = UtilModule.ConvertToChar(e.KeyCode)
                    StreamsGrid1.TableModel.Rows(e.Row).Cells(e.Column).Text = str
                    StreamsGrid1.EditCell(e.CellPos)
                End If
                mboolIsLoading = False
        End Select
    End Sub

    ''' <summary>
    ''' Moves to the next cell after Enter; any exception is passed to ExceptionAppend rather than
    ''' raised to the grid.
    ''' </summary>
    Private Sub CellEnterKeyPressed(ByVal Row As Integer, ByVal Col As Integer)
        Try
            GridHelper.GotoNextCell(StreamsGrid1, Row, Col)
        Catch ex As Exception
            ExceptionAppend(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Remembers the text before editing, for the rename and empty-name checks when editing ends.
    ''' The mouse wheel stays blocked until CellEditingStopped releases it.
    ''' </summary>
    Private Sub CellBeginEditing(sender As Object, e As CellEditEventArgs) Handles StreamsGrid1.BeginEditing
        Console.WriteLine("Commence a éditer")
        StreamsGrid1.BlockMouseWheel = True
        mstrNameBeforeEdition = e.Cell.Text
    End Sub

    ''' <summary>
    ''' Both a completed and a cancelled edit are committed through CellValidating with the current
    ''' text and the remembered text. On a cancel the two are usually equal, so the name guards let
    ''' it through.
    ''' </summary>
    Private Sub CellEditingStopped(sender As Object, e As CellEditEventArgs) Handles StreamsGrid1.EditingStopped, StreamsGrid1.EditingCancelled
        Console.WriteLine("Fini d'éditer")
        CellValidating(e.Row, e.Column, e.Cell.Text, mstrNameBeforeEdition)
        StreamsGrid1.BlockMouseWheel = False
    End Sub

#End Region


#Region "Context Menu"
    ''' <summary>
    ''' Raised with the names of the rows that the context menu just checked or unchecked.
    ''' </summary>
    Public Delegate Sub CheckRowsEventEventHandler(Rows As List(Of String))
    Public Event CheckRowsEvent As CheckRowsEventEventHandler

    Public Delegate Sub UncheckRowsEventEventHandler(Rows As List(Of String))
    Public Event UncheckRowsEvent As UncheckRowsEventEventHandler
    ''' <summary>
    ''' Context-menu handler; only forwards the request to ImportStreams subscribers.
    ''' </summary>
    Private Sub ImportStreams_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent ImportStreams()
    End Sub


    ''' <summary>
    ''' Context-menu handler; only forwards the request to ExtractFromUtilitySystem subscribers.
    ''' </summary>
    Private Sub Extract_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent ExtractFromUtilitySystem()
    End Sub


    ''' <summary>
    ''' Checks every selected row through GridHelper, then reports their names, read from column 1,
    ''' to the host. Rows changed here do not go through CellValidating one by one.
    ''' </summary>
    Protected Sub OnCheckRows()
        GridHelper.CheckSelectedRows(StreamsGrid1)
        RaiseEvent CheckRowsEvent(GridHelper.SelectedRows(StreamsGrid1, INDEX_DATA_WITHOUT_STREAMNAME))
    End Sub


    ''' <summary>
    ''' Mirror of OnCheckRows: unchecks the selected rows, then reports their names through
    ''' UncheckRowsEvent.
    ''' </summary>
    Protected Sub OnUncheckRows()
        GridHelper.UncheckSelectedRows(StreamsGrid1)
        RaiseEvent UncheckRowsEvent(GridHelper.SelectedRows(StreamsGrid1, INDEX_DATA_WITHOUT_STREAMNAME))
    End Sub
#End Region
#End Region

End Class

End Namespace
