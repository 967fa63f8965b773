' Provides the row-level editing for the exchanger grid: adding a blank row, deleting selected
' rows after confirmation, inserting or updating rows from diagnosis results, and reading a row
' back into a structExchanger. The column layout depends on menumExchangerGridMode, so almost
' every method branches on it. Unknown modes fall through and do nothing. marrNames caches each
' row's exchanger, hot-stream and cold-stream names, keyed by row index. RefreshArrayNames
' therefore has to run again whenever rows are removed and the indices shift. Numeric cells that
' fail to parse become Decimal.MaxValue, the same value EnableDTMin writes into the DTMin box when
' it is disabled.
Imports System.Windows.Forms
Imports GalviNor.Integration.Framework.UserSettingHelper
Imports System.Text
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.WindowAvailable.Troubleshooting
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchangerDiagnose
Imports GalviNor.Integration.Framework.HeatExchange.AnalysisType
Imports GalviNor.Util
Imports GalviNor.Util.Form.DefaultBehavior

Namespace HeatExchange.PinchI
Partial Public Class ExchangerGrid
    Inherits System.Windows.Forms.UserControl
    Implements GalviNor.Util.Form.IRenderControl

#Region "Data"

#End Region

#Region "Method's"

    ''' <summary>
    ''' Appends an empty row for the current mode and puts column 1 (the name) into edit mode. If an
    ''' unnamed row already exists, it focuses that row instead, so the user can never pile up
    ''' several blank exchangers.
    ''' </summary>
    Private Sub AddNewRow()

        ' Skips adding while the grid is being loaded programmatically, so loading code does not
        ' trigger editor rows.
        If mboolIsLoading = True Then Exit Sub

        ' Creates the table model on demand, because a cleared or uninitialised grid may not have
        ' one yet.
        If HxGrid.TableModel Is Nothing Then HxGrid.TableModel = New XPTable.Models.TableModel

        HxGrid.Focus()

        ' A new row is added only if the name cache has no empty key and no row has an empty name
        ' cell. Otherwise the else branch reuses the existing blank row.
        If marrNames.ContainsKey("") = False And ContainEmptyExchanger() = False Then
            Select Case menumExchangerGridMode
                Case enumExchangerGridMode.Data_WithoutDTMin, enumExchangerGridMode.Extraction
                    ' Builds 12 cells: a checkbox, the name, the duty, 4 hot-stream cells (name,
                    ' inlet, outlet, type) in the hot colour, 4 cold-stream cells in the cold
                    ' colour, and a comment icon cell. This matches the columns ParseRow reads for
                    ' these modes.
                    Dim newrow As XPTable.Models.Row = New XPTable.Models.Row(New XPTable.Models.Cell() {New XPTable.Models.Cell("", True),
                                                                      New XPTable.Models.Cell(""),
                                                                      New XPTable.Models.Cell(""),
                                                                      New XPTable.Models.Cell("", FORE_COLOR, HOT_STREAM_COLOR, Control.DefaultFont),
                                                                      New XPTable.Models.Cell("", FORE_COLOR, HOT_STREAM_COLOR, Control.DefaultFont),
                                                                      New XPTable.Models.Cell("", FORE_COLOR, HOT_STREAM_COLOR, Control.DefaultFont),
                                                                      New XPTable.Models.Cell("", FORE_COLOR, HOT_STREAM_COLOR, Control.DefaultFont),
                                                                      New XPTable.Models.Cell("", FORE_COLOR, COLD_STREAM_COLOR, Control.DefaultFont),
                                                                      New XPTable.Models.Cell("", FORE_COLOR, COLD_STREAM_COLOR, Control.DefaultFont),
                                                                      New XPTable.Models.Cell("", FORE_COLOR, COLD_STREAM_COLOR, Control.DefaultFont),
                                                                      New XPTable.Models.Cell("", FORE_COLOR, COLD_STREAM_COLOR, Control.DefaultFont),
                                                                       New XPTable.Models.Cell("", My.Resources.ImagesIcone.comments_16x16px)})
                    newrow.Alignment = XPTable.Models.RowAlignment.Center
                    HxGrid.TableModel.Rows.Add(newrow)
                ' The DTMin layout has 14 cells, with one extra DTMin column on each side, giving
                ' 5 hot and 5 cold cells before the comment cell.
                Case enumExchangerGridMode.Data_WithDTMin
                    Dim newrow As XPTable.Models.Row = New XPTable.Models.Row(New XPTable.Models.Cell() {New XPTable.Models.Cell("", True),
                                                                        New XPTable.Models.Cell(""),
                                                                        New XPTable.Models.Cell(""),
                                                                        New XPTable.Models.Cell("", FORE_COLOR, HOT_STREAM_COLOR, Control.DefaultFont),
                                                                        New XPTable.Models.Cell("", FORE_COLOR, HOT_STREAM_COLOR, Control.DefaultFont),
                                                                        New XPTable.Models.Cell("", FORE_COLOR, HOT_STREAM_COLOR, Control.DefaultFont),
                                                                        New XPTable.Models.Cell("", FORE_COLOR, HOT_STREAM_COLOR, Control.DefaultFont),
                                                                        New XPTable.Models.Cell("", FORE_COLOR, HOT_STREAM_COLOR, Control.DefaultFont),
                                                                        New XPTable.Models.Cell("", FORE_COLOR, COLD_STREAM_COLOR, Control.DefaultFont),
                                                                        New XPTable.Models.Cell("", FORE_COLOR, COLD_STREAM_COLOR, Control.DefaultFont),
                                                                        New XPTable.Models.Cell("", FORE_COLOR, COLD_STREAM_COLOR, Control.DefaultFont),
                                                                        New XPTable.Models.Cell("", FORE_COLOR, COLD_STREAM_COLOR, Control.DefaultFont),
                                                                        New XPTable.Models.Cell("", FORE_COLOR, COLD_STREAM_COLOR, Control.DefaultFont),
                                                                        New XPTable.Models.Cell("", My.Resources.ImagesIcone.comments_16x16px)})
                    newrow.Alignment = XPTable.Models.RowAlignment.Center
                    HxGrid.TableModel.Rows.Add(newrow)
                ' Analysis rows are never created here, so this branch adds nothing and the focus
                ' below targets whatever row is already last.
                Case enumExchangerGridMode.Analysis

            End Select
            ' Focuses and edits the name column of the newly appended last row, then highlights it
            ' so it is visible to the user.
            HxGrid.FocusedCell = New XPTable.Models.CellPos(HxGrid.TableModel.Rows.Count - 1, 1)
            HxGrid.EditCell(HxGrid.TableModel.Rows.Count - 1, 1)
            HighlightRow(HxGrid.TableModel.Rows.Count - 1)
        Else
            Dim indx As Integer
            ' Finds the row whose name cell is exactly empty, which is the row that blocked adding
            ' a new one.
            indx = GridIndexOf("")
            HxGrid.FocusedCell = New XPTable.Models.CellPos(indx, 1)
            HxGrid.EditCell(indx, 1)
        End If

        ' Set on both paths, so the flag records that an add was requested even when an existing
        ' blank row was reused.
        mboolAddNewRow = True

    End Sub

    ''' <summary>
    ''' Deletes the selected rows after a localized Yes/No confirmation. Any answer other than Yes
    ''' leaves the grid untouched.
    ''' </summary>
    Private Sub RemoveSelectedRows()
        If HxGrid.SelectedItems.Length = 0 Then Exit Sub
        Dim res As DialogResult
        res = MessageBox.Show(LanguageResources.ResourcesUtil.GetString(STR_MESSBOX_ARE_YOU_SURE_YOU_WANT_REMOVE_THESE_HEAT_EXCHANGERS, LanguageResources.LanguageSelection.CurrentLanguage), LanguageResources.ResourcesUtil.GetString(STR_REMOVE, LanguageResources.LanguageSelection.CurrentLanguage), MessageBoxButtons.YesNo)
        If res <> DialogResult.Yes Then Exit Sub
        ' RowDeleted is raised with each row's name before the removal, while the rows and their
        ' text still exist for handlers to read.
        For Each CurrentItem As XPTable.Models.Row In HxGrid.SelectedItems
            RaiseEvent RowDeleted(CurrentItem.Cells(1).Text)
        Next
        HxGrid.TableModel.Rows.RemoveRange(HxGrid.SelectedItems)
        ' Row indices shift after removal, so the index-keyed name cache is rebuilt from scratch.
        RefreshArrayNames()
    End Sub

    ''' <summary>
    ''' Raises ShowExchangerHxDetails once per selected row, passing the name in column 1. In
    ''' Extraction and Analysis modes the click is ignored.
    ''' </summary>
    Private Sub ShowExchangerHxDetails_Click(sender As Object, e As EventArgs)
        If HxGrid Is Nothing Then Exit Sub
        If HxGrid.TableModel Is Nothing Then Exit Sub

        For Each CurrentItem As Integer In HxGrid.SelectedIndicies
            Select Case menumExchangerGridMode
                Case enumExchangerGridMode.Data_WithDTMin
                    RaiseEvent ShowExchangerHxDetails(HxGrid.TableModel.Rows(CurrentItem).Cells(1).Text)
                Case enumExchangerGridMode.Data_WithoutDTMin
                    RaiseEvent ShowExchangerHxDetails(HxGrid.TableModel.Rows(CurrentItem).Cells(1).Text)
            End Select
        Next
    End Sub


    ''' <summary>
    ''' Works as an upsert by name. If the first row whose name cell matches the diagnosis name is
    ''' found, it is overwritten through UpdateRow. If no row matches, the diagnosis is handed to
    ''' AddExchanger.
    ''' </summary>
    Public Sub UpdateExchanger(ExchangerDiagnostic As structExchangerDiagnosis)
        Dim exchanger As structExchanger
        exchanger = ExchangerDiagnostic.ToStructExchanger

        For Each CurrentItem As XPTable.Models.Row In CType(HxGrid.TableModel.Rows, IEnumerable)
            If CurrentItem.Cells(1).Text = ExchangerDiagnostic.Name Then
                UpdateRow(CurrentItem.Index, exchanger)
                ' Stops at the first match, so if names are duplicated only the earliest row is
                ' updated.
                Exit Sub
            End If
        Next
        AddExchanger(ExchangerDiagnostic)
    End Sub

    ''' <summary>
    ''' Removes the first row whose name matches the diagnosis name, only in the two data modes. In
    ''' Extraction and Analysis modes nothing is removed.
    ''' </summary>
    Public Sub RemoveExchanger(ExchangerDiagnostic As structExchangerDiagnosis)
        Dim exchanger As structExchanger
        exchanger = ExchangerDiagnostic.ToStructExchanger
        ' -1 means no row was found. It also keeps the cache refresh below from running when
        ' nothing changed.
        Dim RowToRemove As Integer = -1

        Select Case menumExchangerGridMode
            Case enumExchangerGridMode.Data_WithoutDTMin
                For Each CurrentItem As XPTable.Models.Row In CType(HxGrid.TableModel.Rows, IEnumerable)
                    If CurrentItem.Cells(1).Text = ExchangerDiagnostic.Name Then
                        RowToRemove = CurrentItem.Index
                        Exit For
                    End If
                Next
                If RowToRemove > -1 Then HxGrid.TableModel.Rows.RemoveAt(RowToRemove)
            Case enumExchangerGridMode.Data_WithDTMin
                For Each CurrentItem As XPTable.Models.Row In CType(HxGrid.TableModel.Rows, IEnumerable)
                    If CurrentItem.Cells(1).Text = ExchangerDiagnostic.Name Then
                        RowToRemove = CurrentItem.Index
                        Exit For
                    End If
                Next
                If RowToRemove > -1 Then HxGrid.TableModel.Rows.RemoveAt(RowToRemove)
        End Select
        ' Rebuilds the name cache only if a row was actually removed, since removing a row shifts
        ' the later indices.
        If RowToRemove > -1 Then RefreshArrayNames()
    End Sub

    ''' <summary>
    ''' Converts one grid row into a structExchanger using the column layout of the current mode.
    ''' Fields that a mode does not show keep their default values.
    ''' </summary>
    Private Function ParseRow(RowIndex As Integer) As structExchanger
        Dim item As structExchanger = New structExchanger
        ' A missing row yields a default structExchanger rather than an error.
        If HxGrid.TableModel.Rows(RowIndex) Is Nothing Then Return item
        ' Reused as the TryParse output buffer for every numeric cell in the row.
        Dim IsNumeric As Decimal


        Select Case menumExchangerGridMode

            Case enumExchangerGridMode.Data_WithoutDTMin
                item.Selected = HxGrid.TableModel.Rows(RowIndex).Cells(0).Checked
                item.ExchangerName = If(Me.HxGrid.TableModel.Rows(RowIndex).Cells(1).Text, "")
                ' Each numeric cell treats Nothing as "" and parses with Decimal.TryParse. Empty
                ' or non-numeric text, such as "" or "abc", stores Decimal.MaxValue as a "no
                ' value" marker instead of 0, so it cannot be mistaken for a real zero.
                If Decimal.TryParse(If(Me.HxGrid.TableModel.Rows(RowIndex).Cells(2).Text, ""), IsNumeric) = False Then
                    item.Duty = Decimal.MaxValue
                Else : item.Duty = IsNumeric
                End If

                item.HotStreamName = If(Me.HxGrid.TableModel.Rows(RowIndex).Cells(3).Text, "")
                If Decimal.TryParse(If(Me.HxGrid.TableModel.Rows(RowIndex).Cells(4).Text, ""), IsNumeric) = False Then
                    item.HotInitialTemperature = Decimal.MaxValue
                Else : item.HotInitialTemperature = IsNumeric
                End If
                If Decimal.TryParse(If(Me.HxGrid.TableModel.Rows(RowIndex).Cells(5).Text, ""), IsNumeric) = False Then
                    item.HotFinalTemperature = Decimal.MaxValue
                Else : item.HotFinalTemperature = IsNumeric
                End If
                ' The fluid type is parsed from the cell text by StreamType.ParseStreamType, again
                ' treating a null text as "".
                item.HotFluidType = GalviNor.Integration.Framework.HeatExchange.Stream.StreamType.ParseStreamType(If(Me.HxGrid.TableModel.Rows(RowIndex).Cells(6).Text, ""))

                item.ColdStreamName = If(Me.HxGrid.TableModel.Rows(RowIndex).Cells(7).Text, "")
                If Decimal.TryParse(If(Me.HxGrid.TableModel.Rows(RowIndex).Cells(8).Text, ""), IsNumeric) = False Then
                    item.ColdInitialTemperature = Decimal.MaxValue
                Else : item.ColdInitialTemperature = IsNumeric
                End If
                If Decimal.TryParse(If(Me.HxGrid.TableModel.Rows(RowIndex).Cells(9).Text, ""), IsNumeric) = False Then
                    item.ColdFinalTemperature = Decimal.MaxValue
                Else : item.ColdFinalTemperature = IsNumeric
                End If
                item.ColdFluidType = GalviNor.Integration.Framework.HeatExchange.Stream.StreamType.ParseStreamType(If(Me.HxGrid.TableModel.Rows(RowIndex).Cells(10).Text, ""))

                ' The comment is kept in the cell's Tag rather than its Text. Concatenating with
                ' "" turns a Nothing tag into an empty string.
                item.Comment = Me.HxGrid.TableModel.Rows(RowIndex).Cells(11).Tag & ""

            ' In this layout the hot and cold sides each gain a DTMin column (6 and 11), which
            ' pushes the hot type to column 7 and the cold name to column 8.
            Case enumExchangerGridMode.Data_WithDTMin
                item.Selected = HxGrid.TableModel.Rows(RowIndex).Cells(0).Checked
                item.ExchangerName = If(Me.HxGrid.TableModel.Rows(RowIndex).Cells(1).Text, "")
                If Decimal.TryParse(If(Me.HxGrid.TableModel.Rows(RowIndex).Cells(2).Text, ""), IsNumeric) = False Then
                    item.Duty = Decimal.MaxValue
                Else : item.Duty = IsNumeric
                End If

                item.HotStreamName = If(Me.HxGrid.TableModel.Rows(RowIndex).Cells(3).Text, "")
                If Decimal.TryParse(If(Me.HxGrid.TableModel.Rows(RowIndex).Cells(4).Text, ""), IsNumeric) = False Then
                    item.HotInitialTemperature = Decimal.MaxValue
                Else : item.HotInitialTemperature = IsNumeric
                End If

                If Decimal.TryParse(If(Me.HxGrid.TableModel.Rows(RowIndex).Cells(5).Text, ""), IsNumeric) = False Then
                    item.HotFinalTemperature = Decimal.MaxValue
                Else : item.HotFinalTemperature = IsNumeric
                End If

                If Decimal.TryParse(If(Me.HxGrid.TableModel.Rows(RowIndex).Cells(6).Text, ""), IsNumeric) = False Then
                    item.HotDTMin = Decimal.MaxValue
                Else : item.HotDTMin = IsNumeric
                End If
                item.HotFluidType = GalviNor.Integration.Framework.HeatExchange.Stream.StreamType.ParseStreamType(If(Me.HxGrid.TableModel.Rows(RowIndex).Cells(7).Text, ""))

                item.ColdStreamName = If(Me.HxGrid.TableModel.Rows(RowIndex).Cells(8).Text, "")
                If Decimal.TryParse(If(Me.HxGrid.TableModel.Rows(RowIndex).Cells(9).Text, ""), IsNumeric) = False Then
                    item.ColdInitialTemperature = Decimal.MaxValue
                Else : item.ColdInitialTemperature = IsNumeric
                End If
                If Decimal.TryParse(If(Me.HxGrid.TableModel.Rows(RowIndex).Cells(10).Text, ""), IsNumeric) = False Then
                    item.ColdFinalTemperature = Decimal.MaxValue
                Else : item.ColdFinalTemperature = IsNumeric
                End If
                If Decimal.TryParse(If(Me.HxGrid.TableModel.Rows(RowIndex).Cells(11).Text, ""), IsNumeric) = False Then
                    item.ColdDTMin = Decimal.MaxValue
                Else : item.ColdDTMin = IsNumeric
                End If
                ' The cold type and the comment use named index constants rather than literal
                ' column numbers.
                item.ColdFluidType = GalviNor.Integration.Framework.HeatExchange.Stream.StreamType.ParseStreamType(If(Me.HxGrid.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITH_COLDSTREAMTYPE).Text, ""))

                item.Comment = Me.HxGrid.TableModel.Rows(RowIndex).Cells(INDEX_DATA_WITH_COMMENT).Tag & ""


            ' Extraction uses the same 12-column layout as Data_WithoutDTMin, but no comment is
            ' read back.
            Case enumExchangerGridMode.Extraction
                item.Selected = HxGrid.TableModel.Rows(RowIndex).Cells(0).Checked
                item.ExchangerName = If(Me.HxGrid.TableModel.Rows(RowIndex).Cells(1).Text, "")
                If Decimal.TryParse(If(Me.HxGrid.TableModel.Rows(RowIndex).Cells(2).Text, ""), IsNumeric) = False Then
                    item.Duty = Decimal.MaxValue
                Else : item.Duty = IsNumeric
                End If

                item.HotStreamName = If(Me.HxGrid.TableModel.Rows(RowIndex).Cells(3).Text, "")
                If Decimal.TryParse(If(Me.HxGrid.TableModel.Rows(RowIndex).Cells(4).Text, ""), IsNumeric) = False Then
                    item.HotInitialTemperature = Decimal.MaxValue
                Else : item.HotInitialTemperature = IsNumeric
                End If
                If Decimal.TryParse(If(Me.HxGrid.TableModel.Rows(RowIndex).Cells(5).Text, ""), IsNumeric) = False Then
                    item.HotFinalTemperature = Decimal.MaxValue
                Else : item.HotFinalTemperature = IsNumeric
                End If

                item.HotFluidType = GalviNor.Integration.Framework.HeatExchange.Stream.StreamType.ParseStreamType(If(Me.HxGrid.TableModel.Rows(RowIndex).Cells(6).Text, ""))

                item.ColdStreamName = If(Me.HxGrid.TableModel.Rows(RowIndex).Cells(7).Text, "")
                If Decimal.TryParse(If(Me.HxGrid.TableModel.Rows(RowIndex).Cells(8).Text, ""), IsNumeric) = False Then
                    item.ColdInitialTemperature = Decimal.MaxValue
                Else : item.ColdInitialTemperature = IsNumeric
                End If
                If Decimal.TryParse(If(Me.HxGrid.TableModel.Rows(RowIndex).Cells(9).Text, ""), IsNumeric) = False Then
                    item.ColdFinalTemperature = Decimal.MaxValue
                Else : item.ColdFinalTemperature = IsNumeric
                End If

                item.ColdFluidType = GalviNor.Integration.Framework.HeatExchange.Stream.StreamType.ParseStreamType(If(Me.HxGrid.TableModel.Rows(RowIndex).Cells(10).Text, ""))

            ' Analysis rows yield only the checkbox state and the name.
            Case enumExchangerGridMode.Analysis
                item.Selected = HxGrid.TableModel.Rows(RowIndex).Cells(0).Checked
                item.ExchangerName = Me.HxGrid.TableModel.Rows(RowIndex).Cells(1).Text
                ' Strips one leading asterisk, so a cell showing "*E1" yields the name "E1". This
                ' lets names marked in the grid still match the real exchanger name.
                If item.ExchangerName.StartsWith("*") Then item.ExchangerName = item.ExchangerName.Substring(1)

        End Select

        Return item
    End Function

    ''' <summary>
    ''' Reports whether any row has a null or empty name cell. It only scans in the two data modes
    ''' and returns False for the others or when no table model exists.
    ''' </summary>
    Private Function ContainEmptyExchanger() As Boolean
        If HxGrid.TableModel Is Nothing Then Return False
        Select Case menumExchangerGridMode
            Case enumExchangerGridMode.Data_WithoutDTMin
                For Each CurrentExchanger As XPTable.Models.Row In HxGrid.TableModel.Rows
                    If IsNullOrEmptyString(CurrentExchanger.Cells(1).Text) Then
                        Return True
                    End If
                Next
            Case enumExchangerGridMode.Data_WithDTMin
                For Each CurrentExchanger As XPTable.Models.Row In HxGrid.TableModel.Rows
                    If IsNullOrEmptyString(CurrentExchanger.Cells(1).Text) Then
                        Return True
                    End If
                Next
        End Select

        Return False
    End Function

    ''' <summary>
    ''' Returns the index of the first row whose name equals ExchangerName, using an exact
    ''' String.Equals comparison. It returns -1 when nothing matches and always returns -1 in
    ''' Extraction and Analysis modes.
    ''' </summary>
    Private Function GridIndexOf(ExchangerName As String) As Integer
        Select Case menumExchangerGridMode
            Case enumExchangerGridMode.Data_WithoutDTMin
                For Each CurrentExchanger As XPTable.Models.Row In HxGrid.TableModel.Rows
                    If CurrentExchanger.Cells(1).Text.Equals(ExchangerName) Then
                        Return CurrentExchanger.Index
                    End If
                Next
            Case enumExchangerGridMode.Data_WithDTMin
                For Each CurrentExchanger As XPTable.Models.Row In HxGrid.TableModel.Rows
                    If CurrentExchanger.Cells(1).Text.Equals(ExchangerName) Then
                        Return CurrentExchanger.Index
                    End If
                Next
        End Select
        Return -1
    End Function

    'construit un dictionary avec les nom pour des validations
    Private Sub RefreshArrayNames()
        ' Rebuilds the name cache, keyed by row index. Row 2, for example, gives key 2 for the
        ' exchanger name, "2h" for the hot stream and "2c" for the cold stream.
        If HxGrid.TableModel Is Nothing Then Exit Sub
        ' Clearing first is required because the keys are positional, and stale entries would
        ' collide with the Add calls below.
        marrNames.Clear()

        Select Case menumExchangerGridMode
            Case enumExchangerGridMode.Data_WithoutDTMin, enumExchangerGridMode.Extraction
                For Each ExchangerItem As XPTable.Models.Row In HxGrid.TableModel.Rows

                    marrNames.Add(ExchangerItem.Index, ExchangerItem.Cells(1).Text)
                    marrNames.Add(ExchangerItem.Index & "h", ExchangerItem.Cells(3).Text)
                    marrNames.Add(ExchangerItem.Index & "c", ExchangerItem.Cells(7).Text)

                Next

            Case enumExchangerGridMode.Data_WithDTMin

                For Each ExchangerItem As XPTable.Models.Row In HxGrid.TableModel.Rows

                    marrNames.Add(ExchangerItem.Index, ExchangerItem.Cells(1).Text)
                    marrNames.Add(ExchangerItem.Index & "h", ExchangerItem.Cells(3).Text)
                    ' With DTMin columns the cold stream name sits in column 8 instead of 7.
                    marrNames.Add(ExchangerItem.Index & "c", ExchangerItem.Cells(8).Text)

                Next

            Case enumExchangerGridMode.Analysis
                For Each ExchangerItem As XPTable.Models.Row In HxGrid.TableModel.Rows

                    ' Analysis rows use a compact layout in which the cold stream name is in
                    ' column 4.
                    marrNames.Add(ExchangerItem.Index, ExchangerItem.Cells(1).Text)
                    marrNames.Add(ExchangerItem.Index & "h", ExchangerItem.Cells(3).Text)
                    marrNames.Add(ExchangerItem.Index & "c", ExchangerItem.Cells(4).Text)

                Next
        End Select
    End Sub

    ''' <summary>
    ''' Places the grid under PanelTop, lets it fill the rest of the control's height, and shows the
    ''' panels and buttons that the current mode needs.
    ''' </summary>
    Private Sub RefreshControlStatus()
        HxGrid.Top = PanelTop.Top + PanelTop.Height
        Select Case menumExchangerGridMode
            Case enumExchangerGridMode.Data_WithoutDTMin, enumExchangerGridMode.Data_WithDTMin
                cmdAdd.Visible = True
                cmdRemove.Visible = True
                cmdHeatExchangerDetails.Visible = True
                PanelImport.Visible = True
                PanelDTMin.Visible = False
                HxGrid.Height = Me.Height - HxGrid.Top
                ' Remove is enabled only when the name cache holds entries and at least one row is
                ' selected.
                If marrNames IsNot Nothing AndAlso marrNames.Count > 0 Then
                    If HxGrid.SelectedIndicies.Length > 0 Then
                        cmdRemove.Enabled = True
                    Else : cmdRemove.Enabled = False
                    End If
                Else : cmdRemove.Enabled = False
                End If
                ' Details needs only a selection; it does not check the name cache.
                If HxGrid.SelectedIndicies.Length > 0 Then
                    cmdHeatExchangerDetails.Enabled = True
                Else : cmdHeatExchangerDetails.Enabled = False
                End If
            ' Extraction hides Add and Remove but leaves the details button's visibility and
            ' enabled state as they were.
            Case enumExchangerGridMode.Extraction
                cmdAdd.Visible = False
                cmdRemove.Visible = False
                PanelImport.Visible = True
                PanelDTMin.Visible = False
                HxGrid.Height = Me.Height - HxGrid.Top
            ' Analysis is the only mode that shows the DTMin panel, and it hides the import panel.
            Case enumExchangerGridMode.Analysis
                cmdAdd.Visible = False
                cmdRemove.Visible = False
                PanelImport.Visible = False
                PanelDTMin.Visible = True
                HxGrid.Height = Me.Height - HxGrid.Top
        End Select
    End Sub

    ''' <summary>
    ''' Passes the sort straight to the grid control; the column index and order are used as given.
    ''' </summary>
    Public Sub Sort(ColumnIndex As Integer, SortOrder As System.Windows.Forms.SortOrder)
        HxGrid.Sort(ColumnIndex, SortOrder)
    End Sub

    ''' <summary>
    ''' Clears the grid by re-running full grid initialisation.
    ''' </summary>
    Public Sub ClearList()
        InitializeGrid()
    End Sub

#End Region

    ''' <summary>
    ''' Enables or disables the DTMin label and both DTMin inputs together.
    ''' </summary>
    Public Sub EnableDTMin(Enabled As Boolean)
        lbDTMin.Enabled = Enabled
        UcCoolDTMin.Enabled = Enabled
        tbDTMin.Enabled = Enabled
        ' Disabling writes the formatted Decimal.MaxValue into the box. This is the same "no
        ' value" marker that ParseRow uses for unparsable numbers.
        If Enabled = False Then tbDTMin.Text = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
    End Sub

End Class
End Namespace
