' Builds and fills the heat-exchanger grid: its columns, right-click menu, filter list and ΔTmin
' unit box all follow the current value of menumExchangerGridMode. InitializeGrid rebuilds the
' column model for one of four modes. InitializeTableComboBox fills the fluid-type drop-downs by
' column index, so its indices must match the column order set in InitializeGrid.
' SetHeatExchangersCollection rebuilds the grid and then adds one row per exchanger through
' AddExchanger. It also records exchanger and stream names in marrNames under index-based keys.
' mboolIsLoading is held True while rows and columns are being rebuilt.
Imports XPTable.Models
Imports XPTable.Events
Imports XPTable.Renderers
Imports XPTable.Editors
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Util.Collections
Imports GalviNor.Util.Form
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.LanguageResources
Namespace HeatExchange.PinchI
Partial Public Class ExchangerGrid
    Inherits UserControl
    Implements IRenderControl




    ''' <summary>
    ''' Resets the grid to an empty table and builds the columns for the current mode. Sets
    ''' mboolIsLoading to True at the start and back to False at the end, so callers that load rows
    ''' afterwards must set it again.
    ''' </summary>
    Private Sub InitializeGrid()
        mboolIsLoading = True
        ' The name map is recreated on every rebuild, so names from an earlier load are dropped.
        ' SetHeatExchangersCollection refills it.
        marrNames = New Dictionary(Of String, String)()
        HxGrid.Clear()
        ' A new TableModel discards all existing rows before the columns are replaced.
        HxGrid.TableModel = New TableModel()

        ' Both suffixes have the form " (symbol)", taken from the default unit for each unit type,
        ' and are added to the column headers below.
        Dim strUnitDegreeSymbol As String = " (" + marrDefaultUnits(enumUnitType.Temperature).Symbol + ")"
        Dim strDeltaTDegreeUnitSymbol As String = " (" + marrDefaultUnits(enumUnitType.DeltaTemperature).Symbol + ")"


        ' Each case sets its own column model. A mode not listed here runs none of them and sets
        ' no column model.
        Select Case menumExchangerGridMode
            Case enumExchangerGridMode.Data_WithoutDTMin
                HxGrid.Scrollable = True
                HxGrid.FullRowSelect = False
                HxGrid.GridColor = SystemColors.ActiveBorder

                ' Column index 0 in both Data modes is the row check box.
                Dim chkSelected As New CheckBoxColumn("")
                Dim txtExchangerName As New TextColumn(ResourcesUtil.GetString(STR_EXCHANGER_NAME_SMALL))
                Dim txtQH As New TextColumn(ResourcesUtil.GetString(STR_DUTY) + strUnitDegreeSymbol)
                Dim txtHotStream As New TextColumn(ResourcesUtil.GetString(STR_HOT_STREAM))
                Dim txtTin As New TextColumn(ResourcesUtil.GetString(STR_TIN) + strDeltaTDegreeUnitSymbol)
                Dim txtTout As New TextColumn(ResourcesUtil.GetString(STR_TOUT) + strDeltaTDegreeUnitSymbol)
                ' This column lands at index 6, which InitializeTableComboBox checks to offer hot
                ' fluid types.
                Dim cboStreamHotFluidType As New ComboBoxColumn(ResourcesUtil.GetString(STR_FLUID_TYPE))


                Dim txtColdStream As New TextColumn(ResourcesUtil.GetString(STR_COLD_STREAM))
                Dim txtTinCold As New TextColumn(ResourcesUtil.GetString(STR_TIN) + strDeltaTDegreeUnitSymbol)
                Dim txtToutCold As New TextColumn(ResourcesUtil.GetString(STR_TOUT) + strDeltaTDegreeUnitSymbol)
                ' Lands at index 10, the cold fluid type column checked in InitializeTableComboBox
                ' for this mode.
                Dim cboStreamColdFluidType As New ComboBoxColumn(ResourcesUtil.GetString(STR_FLUID_TYPE))

                Dim icoDiagnose As New ImageColumn("")
                txtQH.Alignment = ColumnAlignment.Right
                txtTin.Alignment = ColumnAlignment.Right
                txtTout.Alignment = ColumnAlignment.Right
                txtTinCold.Alignment = ColumnAlignment.Right
                txtToutCold.Alignment = ColumnAlignment.Right

                txtExchangerName.Editable = True
                ' The order of this array fixes every column index used elsewhere: 12 columns,
                ' from the check box at 0 to the diagnosis image at 11.
                HxGrid.ColumnModel = New ColumnModel(New Column() _
                                                     {chkSelected, txtExchangerName, txtQH, txtHotStream, txtTin, txtTout, cboStreamHotFluidType, txtColdStream, txtTinCold, txtToutCold, cboStreamColdFluidType, icoDiagnose})
                ' One width entry per column, in the same order as the column array; a column
                ' added or removed needs a matching change here.
                GridHelper.UpdateColumnsWidth(HxGrid, {2, INDEX_DATA_WITH_COLDSTREAMTYPE, 9, 10, 8, 8, 10, 10, 8, 8, 10, 2})

            Case enumExchangerGridMode.Data_WithDTMin
                HxGrid.FullRowSelect = False
                HxGrid.GridColor = SystemColors.ActiveBorder

                Dim chkSelected As New CheckBoxColumn("")
                Dim txtExchangerName As New TextColumn(ResourcesUtil.GetString(STR_EXCHANGER_NAME_SMALL))
                Dim txtQH As New TextColumn(ResourcesUtil.GetString(STR_DUTY) + strUnitDegreeSymbol)
                Dim txtHotStream As New TextColumn(ResourcesUtil.GetString(STR_HOT_STREAM))
                Dim txtTin As New TextColumn(ResourcesUtil.GetString(STR_TIN) + strDeltaTDegreeUnitSymbol)
                Dim txtTout As New TextColumn(ResourcesUtil.GetString(STR_TOUT) + strDeltaTDegreeUnitSymbol)
                ' Adding this ΔTmin/2 column after hot Tout shifts the hot fluid combo to index 7.
                ' With the matching cold column, the cold fluid combo moves to index 12.
                Dim txtDTMinH As New TextColumn("ΔTmin/2" + strDeltaTDegreeUnitSymbol)
                Dim cboStreamHotFluidType As New ComboBoxColumn(ResourcesUtil.GetString(STR_FLUID_TYPE))


                Dim txtColdStream As New TextColumn(ResourcesUtil.GetString(STR_COLD_STREAM))
                Dim txtTinCold As New TextColumn(ResourcesUtil.GetString(STR_TIN) + strDeltaTDegreeUnitSymbol)
                Dim txtToutCold As New TextColumn(ResourcesUtil.GetString(STR_TOUT) + strDeltaTDegreeUnitSymbol)
                Dim txtDTMinC As New TextColumn("ΔTmin/2" + strDeltaTDegreeUnitSymbol)
                Dim cboStreamColdFluidType As New ComboBoxColumn(ResourcesUtil.GetString(STR_FLUID_TYPE))
                Dim icoDiagnose As New ImageColumn("")
                txtQH.Alignment = ColumnAlignment.Right
                txtTin.Alignment = ColumnAlignment.Right
                txtTout.Alignment = ColumnAlignment.Right
                txtDTMinH.Alignment = ColumnAlignment.Right

                txtTinCold.Alignment = ColumnAlignment.Right
                txtToutCold.Alignment = ColumnAlignment.Right
                txtDTMinC.Alignment = ColumnAlignment.Right
                txtExchangerName.Editable = True
                ' 14 columns in this mode; the diagnosis image is at index 13.
                HxGrid.ColumnModel = New ColumnModel(New Column() _
                                                     {chkSelected, txtExchangerName, txtQH, txtHotStream, txtTin, txtTout, txtDTMinH, cboStreamHotFluidType, txtColdStream, txtTinCold, txtToutCold, txtDTMinC, cboStreamColdFluidType, icoDiagnose})
                ' Fourteen widths, one per column of this mode.
                GridHelper.UpdateColumnsWidth(HxGrid, {2, 11, 8, 9, 6, 6, 8, 8, 9, 6, 6, 8, 8, 2})

            ' Extraction passes fixed widths to the column constructors instead of calling
            ' UpdateColumnsWidth. Fluid types are shown as plain text columns rather than combos
            ' here.
            Case enumExchangerGridMode.Extraction
                HxGrid.FullRowSelect = True
                HxGrid.GridColor = SystemColors.ActiveBorder
                Dim chkSelected As New CheckBoxColumn("", 15)

                Dim txtExchangerName As New TextColumn(ResourcesUtil.GetString(STR_EXCHANGER_NAME_SMALL), 125)
                Dim txtQH As New TextColumn(ResourcesUtil.GetString(STR_DUTY) + strUnitDegreeSymbol, 60)
                Dim txtHotStream As New TextColumn(ResourcesUtil.GetString(STR_HOT_STREAM), 125)
                Dim txtTin As New TextColumn(ResourcesUtil.GetString(STR_TIN) + strDeltaTDegreeUnitSymbol, 60)
                Dim txtTout As New TextColumn(ResourcesUtil.GetString(STR_TOUT) + strDeltaTDegreeUnitSymbol, 60)
                Dim txtStremHotFluidType As New TextColumn(ResourcesUtil.GetString(STR_FLUID_TYPE), 90)

                Dim txtColdStream As New TextColumn(ResourcesUtil.GetString(STR_COLD_STREAM), 125)
                Dim txtTinCold As New TextColumn(ResourcesUtil.GetString(STR_TIN) + strDeltaTDegreeUnitSymbol, 60)
                Dim txtToutCold As New TextColumn(ResourcesUtil.GetString(STR_TOUT) + strDeltaTDegreeUnitSymbol, 60)
                Dim txtStremColdFluidType As New TextColumn(ResourcesUtil.GetString(STR_FLUID_TYPE), 90)


                ' Only the check box stays editable in this mode, so rows can be picked but their
                ' values cannot be changed.
                chkSelected.Editable = True
                txtExchangerName.Editable = False
                txtQH.Editable = False
                txtHotStream.Editable = False
                txtTin.Editable = False
                txtTout.Editable = False
                txtStremHotFluidType.Editable = False
                txtColdStream.Editable = False
                txtTinCold.Editable = False
                txtToutCold.Editable = False
                txtStremColdFluidType.Editable = False
                txtQH.Alignment = ColumnAlignment.Right
                HxGrid.ColumnModel = New ColumnModel(New Column() _
                                                     {chkSelected, txtExchangerName, txtQH, txtHotStream, txtTin, txtTout, txtStremHotFluidType, txtColdStream, txtTinCold, txtToutCold, txtStremColdFluidType})

            ' Analysis shows cross-pinch and match-penalty values per exchanger in 7 columns. The
            ' text columns are read-only; the diagnosis icon column is set editable.
            Case enumExchangerGridMode.Analysis
                HxGrid.FullRowSelect = True
                HxGrid.GridColor = SystemColors.ActiveBorder
                Dim chkSelected As New CheckBoxColumn("")

                Dim txTExchangerName As New TextColumn(ResourcesUtil.GetString(STR_EXCHANGER_NAME_SMALL))
                Dim txtCrossPinch As New TextColumn(ResourcesUtil.GetString(STR_CROSS_PINCH) + strUnitDegreeSymbol)
                Dim txtHotStream As New TextColumn(ResourcesUtil.GetString(STR_HOT_STREAM))
                Dim txtColdStream As New TextColumn(ResourcesUtil.GetString(STR_COLD_STREAM))
                Dim txtPenality As New TextColumn(ResourcesUtil.GetString(STR_MATCH_PENALITY) + strUnitDegreeSymbol)
                Dim icoDiag As New ImageColumn("")


                txTExchangerName.Editable = False
                txtCrossPinch.Editable = False
                txtHotStream.Editable = False
                txtColdStream.Editable = False
                txtPenality.Editable = False
                icoDiag.Editable = True
                txtCrossPinch.Alignment = ColumnAlignment.Right
                txtPenality.Alignment = ColumnAlignment.Right
                HxGrid.ColumnModel = New ColumnModel(New Column() _
                                                     {chkSelected, txTExchangerName, txtCrossPinch, txtHotStream, txtColdStream, txtPenality, icoDiag})
                GridHelper.UpdateColumnsWidth(HxGrid, {2, 20, 18, 20, 20, 18, 2})
        End Select
        ' Runs while mboolIsLoading is still True; the flag is cleared only after it returns.
        RefreshControlStatus()
        mboolIsLoading = False
    End Sub

    ''' <summary>
    ''' Handles the start of a cell edit and loads the fluid-type choices into a combo editor just
    ''' before it opens. The list depends on which column is being edited.
    ''' </summary>
    Private Sub InitializeTableComboBox(sender As Object, e As CellEditEventArgs)
        ' Analysis mode has no combo columns, and Extraction shows fluid types as text, so only
        ' the two Data modes reach the column checks below.
        If menumExchangerGridMode = enumExchangerGridMode.Analysis Then
            Exit Sub
        End If
        If Not TypeOf e.Editor Is ComboBoxCellEditor Then
            Exit Sub
        End If
        Select Case menumExchangerGridMode
            Case enumExchangerGridMode.Data_WithoutDTMin
                ' The editor's items are cleared before filling so repeated edits do not pile up
                ' duplicates. The list is fetched fresh from the controller each time.
                If e.Column.Equals(6) Then
                    CType(e.Editor, ComboBoxCellEditor).Items.Clear()
                    Dim lstFluidType As List(Of String) = AnalyseGlobaleController.InitializeHeatExchangerStreamHotFluidType()
                    For Each fluid As String In lstFluidType
                        CType(e.Editor, ComboBoxCellEditor).Items.Add(fluid)
                    Next
                ElseIf e.Column.Equals(10) Then
                    CType(e.Editor, ComboBoxCellEditor).Items.Clear()
                    Dim lstFluidType As List(Of String) = AnalyseGlobaleController.InitializeHeatExchangerStreamColdFluidType()
                    For Each fluid As String In lstFluidType
                        CType(e.Editor, ComboBoxCellEditor).Items.Add(fluid)
                    Next
                End If
                Exit Select
            Case enumExchangerGridMode.Data_WithDTMin
                ' In the ΔTmin mode the hot and cold fluid combos sit at 7 and 12, because of the
                ' two added ΔTmin/2 columns.
                If e.Column.Equals(7) Then
                    CType(e.Editor, ComboBoxCellEditor).Items.Clear()
                    Dim lstFluidType As List(Of String) = AnalyseGlobaleController.InitializeHeatExchangerStreamHotFluidType()
                    For Each fluid As String In lstFluidType
                        CType(e.Editor, ComboBoxCellEditor).Items.Add(fluid)
                    Next
                ElseIf e.Column.Equals(12) Then
                    CType(e.Editor, ComboBoxCellEditor).Items.Clear()
                    Dim lstFluidType As List(Of String) = AnalyseGlobaleController.InitializeHeatExchangerStreamColdFluidType()
                    For Each fluid As String In lstFluidType
                        CType(e.Editor, ComboBoxCellEditor).Items.Add(fluid)
                    Next
                End If
                Exit Select
        End Select

    End Sub


    ''' <summary>
    ''' Fills the diagnosis filter list in a fixed order: All, then CrossPinch, then MatchPenalty.
    ''' The display text comes from Parser.
    ''' </summary>
    Private Sub InitializeCombobox()
        cboFilter.Items.Clear()
        cboFilter.Items.Add(Parser.StreamDiagnosisFilterToString(Parser.enumStreamDiagnosisFilter.All))
        cboFilter.Items.Add(Parser.StreamDiagnosisFilterToString(Parser.enumStreamDiagnosisFilter.CrossPinch))
        cboFilter.Items.Add(Parser.StreamDiagnosisFilterToString(Parser.enumStreamDiagnosisFilter.MatchPenalty))
        ' Called after the items are added, so the drop-down width is adjusted to the entries just
        ' inserted.
        Call AdjustDropDownWidth(cboFilter)
    End Sub

    ''' <summary>
    ''' Builds a new right-click menu for the grid that suits the current mode.
    ''' </summary>
    Private Sub InitializeContextMenu()
        ' The old menu is detached first. A mode with no case below leaves the grid with no menu,
        ' since cms stays Nothing.
        HxGrid.ContextMenuStrip = Nothing
        Dim cms As ContextMenuStrip = Nothing
        Dim menuItem As ToolStripMenuItem
        Select Case menumExchangerGridMode
            ' Both Data modes get the full editing menu. It offers add, remove, import, extract,
            ' copy, and check or uncheck of rows, with separators between the groups.
            Case enumExchangerGridMode.Data_WithoutDTMin, enumExchangerGridMode.Data_WithDTMin
                cms = New ContextMenuStrip()
                menuItem = New ToolStripMenuItem(ResourcesUtil.GetString(STR_ADD))
                ' The lambdas call the instance methods when the item is clicked, so they act on
                ' the grid's state at click time.
                AddHandler menuItem.Click, Sub() AddNewRow()
                cms.Items.Add(menuItem)
                menuItem = New ToolStripMenuItem(ResourcesUtil.GetString(STR_REMOVE))
                AddHandler menuItem.Click, Sub() RemoveSelectedRows()
                cms.Items.Add(menuItem)
                cms.Items.Add(New ToolStripSeparator())
                menuItem = New ToolStripMenuItem(ResourcesUtil.GetString(STR_IMPORT_HEAT_EXCHANGERS_DOTS))
                cms.Items.Add(menuItem)
                AddHandler menuItem.Click, AddressOf ImportHeatExchanger_Click
                menuItem = New ToolStripMenuItem(ResourcesUtil.GetString(STR_EXTRACT_DATA_FROM_UTILITY_SYSTEMS) + "...")
                cms.Items.Add(menuItem)
                AddHandler menuItem.Click, AddressOf Extract_Click
                cms.Items.Add(New ToolStripSeparator())

                menuItem = New ToolStripMenuItem(ResourcesUtil.GetString(STR_COPY))
                cms.Items.Add(menuItem)
                AddHandler menuItem.Click, Sub() CopySelectedRows()

                cms.Items.Add(New ToolStripSeparator())

                menuItem = New ToolStripMenuItem(ResourcesUtil.GetString(STR_CHECK_ROWS))
                cms.Items.Add(menuItem)
                AddHandler menuItem.Click, Sub() OnCheckRows()

                menuItem = New ToolStripMenuItem(ResourcesUtil.GetString(STR_UNCHECK_ROWS))
                cms.Items.Add(menuItem)
                AddHandler menuItem.Click, Sub() OnUncheckRows()
                Exit Select
            ' Extraction is read-only apart from the check box, so its menu offers only Copy.
            Case enumExchangerGridMode.Extraction
                cms = New ContextMenuStrip()

                menuItem = New ToolStripMenuItem(ResourcesUtil.GetString(STR_COPY))
                cms.Items.Add(menuItem)
                AddHandler menuItem.Click, Sub() CopySelectedRows()
                Exit Select
            ' Analysis allows copying and checking or unchecking rows, but not adding, removing or
            ' importing.
            Case enumExchangerGridMode.Analysis
                cms = New ContextMenuStrip()

                menuItem = New ToolStripMenuItem(ResourcesUtil.GetString(STR_COPY))
                cms.Items.Add(menuItem)
                AddHandler menuItem.Click, Sub() CopySelectedRows()

                cms.Items.Add(New ToolStripSeparator())

                menuItem = New ToolStripMenuItem(ResourcesUtil.GetString(STR_CHECK_ROWS))
                cms.Items.Add(menuItem)
                AddHandler menuItem.Click, Sub() OnCheckRows()

                menuItem = New ToolStripMenuItem(ResourcesUtil.GetString(STR_UNCHECK_ROWS))
                cms.Items.Add(menuItem)
                AddHandler menuItem.Click, Sub() OnUncheckRows()

                Exit Select
        End Select
        ' Assigned once at the end, so the grid never holds a half-built menu.
        HxGrid.ContextMenuStrip = cms
    End Sub

    Private Sub InitializeCboUnits()
        ' Fills the ΔTmin unit box with delta-temperature units starting from the base unit. The
        ' box is then made read-only.
        UnitsHelper.FeedUnitsToComboBox(Me.UcCoolDTMin.ComboBox1, DeltaTemperature.Unit.BaseUnit, 1)
        Me.UcCoolDTMin.ReadOnly = True
    End Sub

    ''' <summary>
    ''' Rebuilds the grid for the current mode, then adds one row per exchanger, paired with its hot
    ''' and cold streams looked up from Streams.
    ''' </summary>
    Public Sub SetHeatExchangersCollection(HeatExchangers As HeatExchangers, Streams As ProcessStreams)

        InitializeGrid()
        ' InitializeGrid clears mboolIsLoading when it finishes, so the flag is set again here for
        ' the whole row load.
        mboolIsLoading = True
        Dim streamHot As ProcessStream = Nothing
        Dim streamCold As ProcessStream = Nothing
        Dim indexExchanger As Integer = -1
        For Each currHeatExchanger As HeatExchanger.HeatExchanger In HeatExchangers
            ' Streams are looked up by exchanger name together with stream name. A failed lookup
            ' leaves the variable Nothing, and the loop carries on.
            streamHot = Streams.Find(currHeatExchanger.Name, currHeatExchanger.HotStreamName)
            streamCold = Streams.Find(currHeatExchanger.Name, currHeatExchanger.ColdStreamName)
            ' IndexOf by name gives the key base for marrNames. A value of -1 skips the name
            ' bookkeeping, but the row is still added below.
            indexExchanger = HeatExchangers.IndexOf(currHeatExchanger.Name)
            If indexExchanger > -1 Then
                ' Dictionary.Add throws on a duplicate key. If an entry for this index already
                ' exists, its three keys are removed first and then re-added.
                If marrNames.ContainsKey(indexExchanger) Then
                    marrNames.Remove(indexExchanger)
                    marrNames.Remove(indexExchanger & "h")
                    marrNames.Remove(indexExchanger & "c")
                End If
                ' The integer index becomes the string key. For example, index 3 stores keys "3",
                ' "3h" and "3c" for the exchanger, hot stream and cold stream names.
                marrNames.Add(indexExchanger, currHeatExchanger.Name)
                ' The found stream's Name is preferred. Without a match, the stream name recorded
                ' on the exchanger is stored instead, so all three keys exist for every indexed
                ' exchanger.
                If Not streamHot Is Nothing Then
                    marrNames.Add(indexExchanger & "h", streamHot.Name)
                Else
                    marrNames.Add(indexExchanger & "h", currHeatExchanger.HotStreamName)
                End If
                If Not streamCold Is Nothing Then
                    marrNames.Add(indexExchanger & "c", streamCold.Name)
                Else
                    marrNames.Add(indexExchanger & "c", currHeatExchanger.ColdStreamName)
                End If

            End If

            ' Called for every exchanger, even when IndexOf failed; streamHot or streamCold may be
            ' Nothing here.
            AddExchanger(currHeatExchanger, streamHot, streamCold)
        Next

        ' The loading flag is cleared only after all rows are in. The control is then refreshed
        ' once rather than after each row.
        mboolIsLoading = False
        Refresh()
    End Sub

End Class
End Namespace
