' Module of helpers for XPTable grids. It decides which keys may start a cell edit, moves the
' focus on Tab, sizes columns by percentage, copies selected rows to the clipboard as
' tab-separated text, and selects or checks rows. Grid_KeyDown links two of these helpers: on Tab
' it asks SelectedCell for the first selected cell, reads that cell's row and column index, and
' passes them to GotoNextCell, which moves the selection and focus onward. Most helpers read the
' grid's SelectedItems, so they act only on the rows the user has selected.
Imports XPTable.Events
Imports XPTable.Models
Imports GalviNor.Util
Public Module GridHelper
    ''' <summary>
    ''' Returns False for Shift, Ctrl, Alt (Menu), F1 to F24, Caps Lock, the right Windows key and
    ''' the Apps key. Every other key returns True, including letters, digits and Enter.
    ''' </summary>
    Public Function IsValidKeyForEditing(ByVal e As CellKeyEventArgs) As Boolean
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.ShiftKey, System.Windows.Forms.Keys.ControlKey, System.Windows.Forms.Keys.Menu
                Return False
            Case System.Windows.Forms.Keys.F1, System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.F3, System.Windows.Forms.Keys.F4, System.Windows.Forms.Keys.F5, System.Windows.Forms.Keys.F6,
                 System.Windows.Forms.Keys.F7, System.Windows.Forms.Keys.F8, System.Windows.Forms.Keys.F9, System.Windows.Forms.Keys.F10, System.Windows.Forms.Keys.F11, System.Windows.Forms.Keys.F12,
                 System.Windows.Forms.Keys.F13, System.Windows.Forms.Keys.F14, System.Windows.Forms.Keys.F15, System.Windows.Forms.Keys.F16, System.Windows.Forms.Keys.F17, System.Windows.Forms.Keys.F18,
                 System.Windows.Forms.Keys.F19, System.Windows.Forms.Keys.F20, System.Windows.Forms.Keys.F21, System.Windows.Forms.Keys.F22, System.Windows.Forms.Keys.F23, System.Windows.Forms.Keys.F24
                Return False
            Case System.Windows.Forms.Keys.Capital
                Return False
            Case System.Windows.Forms.Keys.RWin
                Return False
            Case System.Windows.Forms.Keys.Apps
                Return False
            Case Else
                Return True
        End Select
    End Function
    ''' <summary>
    ''' Moves the selection and focus one cell to the right. Disabled cells are skipped by calling
    ''' itself with the next column. Past the last cell of a row, it wraps to column 0 of the next
    ''' row without checking whether that cell is enabled. Example: at row 2, column 3, with column
    ''' 4 disabled and column 5 enabled, the recursive call made from column 4 selects (2, 5). Any
    ''' exception from the lookups goes to UtilModule.ExceptionAppend and does not reach the caller.
    ''' </summary>
    Public Sub GotoNextCell(ByRef Grid As Table,
                            ByVal CurrentRow As Int32,
                            ByVal CurrentCol As Int32)
        Try
            If Grid.TableModel.Rows(CurrentRow) Is Nothing Then Exit Sub
            If Grid.TableModel.Rows(CurrentRow).Cells(CurrentCol) Is Nothing Then Exit Sub
            ' The selection is cleared before the next cell is found, so when there is no next row
            ' the grid is left with nothing selected.
            Grid.TableModel.Selections.Clear()
            If Grid.TableModel.Rows(CurrentRow).Cells(CurrentCol + 1) Is Nothing Then
                If Grid.TableModel.Rows(CurrentRow + 1) Is Nothing Then Exit Sub
                Grid.TableModel.Selections.SelectCell(CurrentRow + 1, 0)
                Grid.FocusedCell = New CellPos(CurrentRow + 1, 0)
            Else
                If Grid.TableModel.Rows(CurrentRow).Cells(CurrentCol + 1).Enabled Then
                    Grid.TableModel.Selections.SelectCell(CurrentRow, CurrentCol + 1)
                    Grid.FocusedCell = New CellPos(CurrentRow, CurrentCol + 1)
                Else
                    GotoNextCell(Grid, CurrentRow, CurrentCol + 1)
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            UtilModule.ExceptionAppend(ex)
        End Try
    End Sub
    Public Sub SetCursor(ByVal Cursor As Windows.Forms.Cursor,
                         ByVal CursorContainer As System.Windows.Forms.Control)
        CursorContainer.Cursor = Cursor
    End Sub
    ''' <summary>
    ''' Widths are percentages of the grid width minus 5 pixels, given in column order, and columns
    ''' that do not exist are skipped. Example: a 405-pixel grid with widths 25 and 75 gives columns
    ''' of CInt(0.25 * 400) = 100 and 300 pixels.
    ''' </summary>
    Public Sub UpdateColumnsWidth(ByRef Grid As Table,
                                  ByVal ParamArray Widths() As Int32)
        If Grid Is Nothing Then Exit Sub
        Dim intTableWidth As Integer = Grid.Width - 5
        For i As Integer = 0 To Widths.Length - 1
            If Grid.ColumnModel.Columns(i) Is Nothing Then Continue For
            Grid.ColumnModel.Columns(i).Width = CInt(Widths(i) / 100 * intTableWidth)
        Next
    End Sub
    ''' <summary>
    ''' Builds text with a tab after each copied cell and a line feed after each row, then places it
    ''' on the clipboard. Check-box and image columns are left out, judged by the column at the same
    ''' index in the column model.
    ''' </summary>
    Public Sub CopySelectedRows(ByRef Grid As Table)
        Dim chrSeparatorChar As Char = System.Convert.ToChar(9)
        Dim chrEndCase As Char = System.Convert.ToChar(10)
        Dim strClipBoard As String = ""
        If Grid Is Nothing Then Exit Sub
        If Grid.SelectedItems.Length = 0 Then Exit Sub
        For Each objRow As Row In Grid.SelectedItems
            For ii As Integer = 0 To objRow.Cells.Count - 1
                If Not TypeOf (Grid.ColumnModel.Columns(ii)) Is XPTable.Models.CheckBoxColumn And Not TypeOf (Grid.ColumnModel.Columns(ii)) Is XPTable.Models.ImageColumn Then
                    strClipBoard &= objRow.Cells(ii).Text & chrSeparatorChar
                End If
            Next
            strClipBoard &= chrEndCase
        Next
        ' Removes the final tab and line feed. Example: a single row with cells a and b gives a,
        ' tab, b, tab, line feed, which is trimmed to a, tab, b. Earlier rows keep their trailing
        ' tab before their line feed.
        If strClipBoard.Length >= 2 Then
            strClipBoard = strClipBoard.Remove(strClipBoard.Length - 2, 2)
        End If
        UtilModule.AddToClipboard(strClipBoard)
    End Sub
    ''' <summary>
    ''' Selects the block from the first cell to the last row, using the cell count of row 0 as the
    ''' column count for every row. A missing grid or model, or one with no rows, does nothing.
    ''' </summary>
    Public Sub SelectAll(ByRef Grid As Table)
        If Grid Is Nothing Then Exit Sub
        If Grid.TableModel Is Nothing Then Exit Sub
        If Not Grid.TableModel.Rows.Count > 0 Then Exit Sub
        Grid.TableModel.Selections.SelectCells(0, 0, Grid.TableModel.Rows.Count - 1, Grid.TableModel.Rows(0).Cells.Count - 1)
    End Sub
    ''' <summary>
    ''' Returns the first selected cell of the first selected row that has one, or Nothing when no
    ''' cell is selected. Grid_KeyDown stops when it gets Nothing.
    ''' </summary>
    Public Function SelectedCell(ByRef Grid As Table) As Cell
        For Each objRow As Row In Grid.SelectedItems
            For Each objCell As Cell In objRow.SelectedItems
                Return objCell
            Next
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Reads the text in column ColumnIndex of each selected row, in the order SelectedItems gives
    ''' the rows.
    ''' </summary>
    Public Function SelectedRows(ByRef Grid As Table,
                                 ByVal ColumnIndex As Integer) As List(Of String)
        'Returns a list of Strings containing the selected rows
        Dim ReturnValue As New List(Of String)
        For Each objRow As Row In Grid.SelectedItems
            ReturnValue.Add(objRow.Cells(ColumnIndex).Text)
        Next
        Return ReturnValue
    End Function
    ''' <summary>
    ''' Sets the check box in column 0 of every selected row. UncheckSelectedRows clears the same
    ''' cell, so both expect the check box to be in column 0.
    ''' </summary>
    Public Sub CheckSelectedRows(ByRef Grid As Table)
        For Each objRow As Row In Grid.SelectedItems
            objRow.Cells(0).Checked = True
        Next
    End Sub
    Public Sub UncheckSelectedRows(ByRef Grid As Table)
        For Each objRow As Row In Grid.SelectedItems
            objRow.Cells(0).Checked = False
        Next
    End Sub
    ''' <summary>
    ''' Handles KeyDown for a Table. On Tab, it takes the selected cell's row index and its position
    ''' among that row's cells, then moves to the next cell. Other keys and other senders are
    ''' ignored, and e.Handled is not set.
    ''' </summary>
    Public Sub Grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If TypeOf sender Is Table Then
            If e.KeyCode = System.Windows.Forms.Keys.Tab Then
                Dim Grid As Table = CType(sender, Table)
                Dim SelectedCell As XPTable.Models.Cell = GalviNor.Integration.Framework.SelectedCell(Grid)
                Dim intRow As Int32 = -1
                Dim intCol As Int32 = -1
                If SelectedCell Is Nothing Then Exit Sub
                intRow = SelectedCell.Row.Index
                intCol = SelectedCell.Row.Cells.IndexOf(SelectedCell)
                GalviNor.Integration.Framework.GotoNextCell(Grid, intRow, intCol)
            End If
        End If

    End Sub
End Module
