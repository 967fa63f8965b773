' Holds the state, public properties, construction sequence and row-adding helpers of the
' ExchangerGrid user control, which lists heat exchangers in the XPTable grid HxGrid. The
' constructor wires the grid, button, filter and DTMin textbox events, builds menus, combos and
' colours, then creates the name, stream, exchanger and default-unit collections before building
' the grid. Every AddExchanger overload turns its input into a HeatExchanger.structExchanger and
' appends it as a new row through UpdateRow, with mboolIsLoading raised around that call.
' marrNames maps row-index keys to the exchanger name and, with the suffixes h and c, to the hot
' and cold stream names.
Imports GalviNor.Util.Form.DefaultBehavior
Imports GalviNor.Util.Form
Imports GalviNor.Util.Collections

Imports GalviNor.Units

Imports GalviNor.Integration.Framework.HeatExchange.Stream

Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Streams


Imports GalviNor.Util
Imports GalviNor.Integration.Framework.BaseFramework.Parser

Imports GalviNor.Units.EnergyUnit
Imports GalviNor.Units.VolumeFlowUnit
Imports GalviNor.Units.Temperature
Imports GalviNor.Units.DeltaTemperature
Imports GalviNor.Units.Enthalpy
Imports GalviNor.Units.Concentration
Imports GalviNor.Units.SpecificHeatFlow
Imports System.Windows.Documents
Imports XPTable
Imports GalviNor.Integration.Framework.BaseFramework.XPTable
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.Streams.GridHelper
Imports System.Xml.Serialization

Namespace HeatExchange.PinchI
Partial Public Class ExchangerGrid
    Inherits System.Windows.Forms.UserControl
    Implements IRenderControl

#Region "Events..."


    Private CurrentHorizontalScrollingOffSet As Integer = 0
#End Region

#Region "Global variables: defaults.."
    Public FORE_COLOR As System.Drawing.Color = SystemColors.WindowText
    Public DEFAULT_FONT As System.Drawing.Font = GalviNor.Util.Constants.DEFAULT_FONT
#End Region

#Region "Global variables: controls"
    Private mboolIsLoading As Boolean = False
    Private mboolIsUpdating As Boolean = False
    Private mboolAddNewRow As Boolean = False
    Private mboolIsValid As Boolean = True
    Private mboolIsCancelled As Boolean = False
    Private mboolIncludeEffluent As Boolean = True
    Private mboolIsModifyingCheckedStatus As Boolean = False

    Private menumExchangerGridMode As enumExchangerGridMode = enumExchangerGridMode.Data_WithoutDTMin
    Private menumFilterMode As enumStreamDiagnosisFilter = enumStreamDiagnosisFilter.All
    ''' <summary>
    ''' Starts at Decimal.MaxValue and keeps that value until the DTMin property assigns one.
    ''' </summary>
    Private mdecDTMin As DeltaTemperature = New DeltaTemperature(Decimal.MaxValue)

#End Region

#Region "Global variables: Data"

    Private mstrNameBeforeEdition As String = ""
#End Region

    ''' <summary>
    ''' The loading flag is raised only around the control, menu and combo setup, so handlers fired
    ''' by that setup can see it; it is cleared again before the collections and the grid are built.
    ''' </summary>
    Public Sub New()
        Me.mboolIsLoading = True

        InitializeComponent()
        AddEventsHandler()
        InitializeContextMenu()
        InitializeCombobox()
        InitializeCboUnits()

        ' Selects the All filter text in the combo, which matches the initial value of
        ' menumFilterMode.
        cboFilter.SelectedItem = BaseFramework.Parser.StreamDiagnosisFilterToString(enumStreamDiagnosisFilter.All)

        panelHot.BackColor = GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.HOT_STREAM_COLOR()
        panelHot2.BackColor = GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.HOT_STREAM_COLOR()
        panelCold.BackColor = GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.COLD_STREAM_COLOR()
        panelCold2.BackColor = GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.COLD_STREAM_COLOR()
        ' Field initializers run before this constructor body, so mobjEffluentColor already holds
        ' ForestGreen here.
        PanelEffluent.BackColor = mobjEffluentColor

        Me.mboolIsLoading = False

        marrNames = New Dictionary(Of String, String)
        marrAllStreams = New List(Of String)
        marrHeatExchangers = New List(Of String)
        ' AddExchanger passes marrDefaultUnits into each new structExchanger, so this list has to
        ' exist before any row is added.
        marrDefaultUnits = New SerializableSortedList(Of enumUnitType, AUnit)(UnitUtil.InitializeDefaultUnits())

        UtilModule.InitializeUserControl(Me, DEFAULT_FONT)

        ' Runs after the collections above are created, so grid setup and label updates can use
        ' them.
        InitializeGrid()
        UpdateFormLabels()

        cmdHeatExchangerDetails.Visible = False
    End Sub

#Region "Public Properties..."

    Private mobjDisabledForeColor As System.Drawing.Color = SystemColors.GrayText
    Private mobjDisabledBackColor As System.Drawing.Color = SystemColors.Control
    Private mobjEffluentColor As Color = Color.ForestGreen


    Private mintActualSelectedRowIndex As Integer = -1

    Public Property FilterMode As enumStreamDiagnosisFilter
        Get
            Return menumFilterMode
        End Get
        Set(ByVal value As enumStreamDiagnosisFilter)
            menumFilterMode = value

            ' Setting SelectedItem raises cboFilter.SelectedIndexChanged, and so Filter_Changed,
            ' whenever the selected index actually changes.
            cboFilter.SelectedItem = BaseFramework.Parser.StreamDiagnosisFilterToString(value)
        End Set
    End Property

    Public Property Mode As enumExchangerGridMode
        Get
            Return menumExchangerGridMode
        End Get
        Set(ByVal value As enumExchangerGridMode)
            ' The mode is stored first because the context menu, control status and grid are
            ' rebuilt next and read menumExchangerGridMode.
            Me.menumExchangerGridMode = value
            InitializeContextMenu()
            RefreshControlStatus()
            Me.InitializeGrid()
        End Set
    End Property

    Public Property DTMin As DeltaTemperature
        Get
            Return mdecDTMin
        End Get
        Set(ByVal value As DeltaTemperature)
            ' Stores a new DeltaTemperature built from the value instead of the caller's instance.
            mdecDTMin = New DeltaTemperature(value)
            ' The textbox is refreshed only when its text differs from the new value, so assigning
            ' the value the textbox already shows causes no refresh.
            If Not value.ToString.Equals(Me.tbDTMin.Text) Then
                RefreshDTMin()
            End If
        End Set
    End Property

    Public Property AllStreams As List(Of String)
        Get
            Return marrAllStreams
        End Get
        Set(ByVal value As List(Of String))
            ' Keeps the caller's list instance, so later changes made by the caller show up here.
            marrAllStreams = value
        End Set
    End Property

    Public Property HeatExchangers As List(Of String)
        Get
            Return marrHeatExchangers
        End Get
        Set(ByVal value As List(Of String))
            marrHeatExchangers = value
        End Set
    End Property

    Private mobjColorTheme As ColorThemeType = ColorThemeType.Default

    ''' <value>
    ''' Cette propriété permet la configuration par défaut des unité d'affichage
    ''' </value>
    ''' <remarks>SerializableSortedList(Of enumUnitType, AUnit)</remarks>
    <XmlIgnoreAttribute()>
    Public Property DefaultUnits() As SerializableSortedList(Of enumUnitType, AUnit)
        Get
            Return Me.marrDefaultUnits
        End Get
        Set(ByVal value As SerializableSortedList(Of enumUnitType, AUnit))
            Me.marrDefaultUnits = value
        End Set
    End Property


#End Region

    Private Sub AddEventsHandler()
        AddHandler HxGrid.BeginEditing, AddressOf InitializeTableComboBox
        AddHandler HxGrid.CellGotFocus, AddressOf CellGotFocus
        AddHandler HxGrid.CellKeyDown, AddressOf CellKeyDown
        AddHandler HxGrid.CellEnterKeyPressed, AddressOf CellEnterKeyPressed
        AddHandler HxGrid.CellClick, AddressOf CellClick
        AddHandler HxGrid.CellMouseEnter, AddressOf CellMouseEnter
        AddHandler HxGrid.CellMouseLeave, AddressOf CellMouseLeave
        ' marrNames is keyed by row index, so a sort changes which row each key refers to; the end
        ' of a sort is routed to RefreshArrayNames.
        AddHandler HxGrid.EndSort, AddressOf RefreshArrayNames
        AddHandler HxGrid.HeaderClick, AddressOf GridHeaderClick
        AddHandler HxGrid.CellSelectedIndexChanged, AddressOf CellSelectedIndexChanged
        AddHandler HxGrid.KeyDown, AddressOf GridHelper.Grid_KeyDown

        AddHandler cmdAdd.Click, AddressOf AddNewRow
        AddHandler cmdRemove.Click, AddressOf RemoveSelectedRows
        AddHandler cmdHeatExchangerDetails.Click, AddressOf ShowExchangerHxDetails_Click

        AddHandler cboFilter.SelectedIndexChanged, AddressOf Filter_Changed
        AddHandler cboFilter.MouseWheel, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel

        ' DTMin is read on Validated, after the textbox loses focus, rather than on every
        ' keystroke.
        AddHandler tbDTMin.Validated, AddressOf tbDTMinChanged
        AddHandler tbDTMin.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler tbDTMin.KeyPress, AddressOf Key_Pressed

        AddHandler UcCoolDTMin.ComboBox1.SelectedIndexChanged, AddressOf DeltaTHXUnitChanged
    End Sub


#Region "Ultility Function used in Huxplexin and Huxsplexin"

    ''' <summary>
    ''' Converts a diagnosis record with ToStructExchanger and adds it through the structExchanger
    ''' overload.
    ''' </summary>
    Public Sub AddExchanger(ByVal ExchangerDiagnostic As AnalysisType.structExchangerDiagnosis)

        Dim ExchangerInfo As HeatExchanger.structExchanger = ExchangerDiagnostic.ToStructExchanger

        Me.AddExchanger(ExchangerInfo)
        Return

    End Sub

    Public Sub AddExchanger(ByVal Exchanger As HeatExchanger.HeatExchanger,
                            Optional HotStream As ProcessStream = Nothing,
                            Optional ColdStream As ProcessStream = Nothing)

        ' HotStream and ColdStream may stay Nothing; they are handed to the structExchanger
        ' constructor together with the current default units.
        Dim objExchangerInfo As New HeatExchanger.structExchanger(Exchanger, HotStream, ColdStream, Me.marrDefaultUnits)
        Me.AddExchanger(objExchangerInfo)
        Return


    End Sub

    Public Sub AddExchanger(ByVal ExchangerInfo As HeatExchanger.structExchanger)


        ' Using the current row count as the index places the new exchanger after the last
        ' existing row; for an empty table it is 0.
        Dim intRowIndex As Integer = Me.HxGrid.TableModel.Rows.Count
        If intRowIndex <= -1 Then intRowIndex = 0

        ' This avoids the message yes/no if gained into process temps
        Me.mboolIsLoading = True

        UpdateRow(intRowIndex, ExchangerInfo)

        ' Only Analysis and Extraction modes clear the loading flag here; in every other mode it
        ' is still True when this method returns, so later code that checks mboolIsLoading still
        ' sees the loading state.
        If menumExchangerGridMode = enumExchangerGridMode.Analysis _
            Or menumExchangerGridMode = enumExchangerGridMode.Extraction Then
            Me.mboolIsLoading = False
        End If
        Return

    End Sub

    ''' <summary>
    ''' Name cells are columns 1, 3 and 7, and only in rows that have an entry in marrNames; the
    ''' integer row index is looked up as a string key, for example row 4 as "4".
    ''' </summary>
    Private Function IsNameCell(ByVal ColumnIndex As Integer, ByVal RowIndex As Integer) As Boolean
        'allow for all streams 1 and 3 mixer and 7 Source-Sink
        Return (ColumnIndex = 1 _
                Or ColumnIndex = 3 _
                Or ColumnIndex = 7) _
            And Me.marrNames.ContainsKey(RowIndex)

    End Function

    ''' <summary>
    ''' Utility function used to compare information before cell contains with 
    ''' </summary>
    Private Function IsInfoNameDifferent(ByVal Info As HeatExchanger.structExchanger, ByVal RowIndex As Integer) As Boolean
        ' For row 2 the keys read are "2", "2h" and "2c"; Dictionary.Item throws
        ' KeyNotFoundException if any is missing, and because Or does not short-circuit, all three
        ' lookups always run. Equals is case-sensitive, so names that differ only in case count as
        ' different and make this return True.
        Return (Not Info.ExchangerName.Equals(Me.marrNames.Item(RowIndex)) _
        Or Not Info.HotStreamName.Equals(Me.marrNames.Item(RowIndex & "h")) _
        Or Not Info.ColdStreamName.Equals(Me.marrNames.Item(RowIndex & "c")))
    End Function

#End Region

End Class
End Namespace
