' Stand-in for XPTable.Models.Table: a painted grid over a TableModel and a ColumnModel, with selection, sorting, cell editing and the cell events.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Globalization
Imports System.Windows.Forms
Imports XPTable.Editors
Imports XPTable.Events

Namespace XPTable.Models

    ''' <summary>
    ''' Shows the rows of its TableModel in the columns of its ColumnModel under a header. A click
    ''' selects a cell (or its row with FullRowSelect; Ctrl and Shift add to it), flips an editable
    ''' check box and reports CellClick; a click on a header sorts by that column. A double click, a
    ''' click on a list cell's arrow, F2 or EditCell opens the cell's editor; Enter or leaving it
    ''' stores the value, Escape drops it.
    ''' </summary>
    Public Class Table
        Inherits Control
        Implements ISupportInitialize

        Private Const ARROW_WIDTH As Integer = 16

        Private mobjTableModel As TableModel
        Private mobjColumnModel As ColumnModel
        Private mblnFullRowSelect As Boolean
        Private menumGridLines As GridLines = GridLines.None
        Private mobjGridColor As Color = SystemColors.Control
        Private mblnHideSelection As Boolean
        Private mblnMultiSelect As Boolean
        Private mstrNoItemsText As String = ""
        Private menumSelectionStyle As SelectionStyle = SelectionStyle.ListView
        Private mobjSortedColumnBackColor As Color = Color.Transparent
        Private mblnEnableToolTips As Boolean
        Private mblnScrollable As Boolean = True
        Private mblnBlockMouseWheel As Boolean
        Private mblnInitializing As Boolean

        Private mobjFocusedCell As CellPos = CellPos.Empty
        Private mobjAnchor As CellPos = CellPos.Empty
        Private mobjHover As CellPos = CellPos.Empty
        Private mobjEditor As CellEditor
        Private mobjEditCell As Cell
        Private mobjEditPos As CellPos
        Private mintSortColumn As Integer = -1
        Private menumSortOrder As SortOrder = SortOrder.None
        Friend LastSelectedIndicies As Integer() = New Integer() {}

        Private ReadOnly mobjVScroll As New VScrollBar()
        Private ReadOnly mobjHScroll As New HScrollBar()
        Private ReadOnly mobjToolTip As New ToolTip()

        Public Event BeginEditing As CellEditEventHandler
        Public Event EditingStopped As CellEditEventHandler
        Public Event EditingCancelled As CellEditEventHandler
        Public Event CellCheckChanged As CellCheckBoxEventHandler
        Public Event CellSelectedIndexChanged As CellEventHandler
        Public Event CellPropertyChanged As CellEventHandler
        Public Event CellClick As CellMouseEventHandler
        Public Event CellDoubleClick As CellMouseEventHandler
        Public Event CellMouseEnter As CellMouseEventHandler
        Public Event CellMouseLeave As CellMouseEventHandler
        Public Event CellGotFocus As CellFocusEventHandler
        Public Event CellLostFocus As CellFocusEventHandler
        Public Event CellKeyDown As CellKeyEventHandler
        Public Event CellEnterKeyPressed As CellEnterKeyPressedEventHandler
        Public Event HeaderClick As HeaderMouseEventHandler
        Public Event SelectionChanged As SelectionEventHandler
        Public Event EndSort As EventHandler

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            BackColor = SystemColors.Window
            ForeColor = SystemColors.WindowText
            mobjVScroll.Visible = False
            mobjHScroll.Visible = False
            AddHandler mobjVScroll.ValueChanged, Sub(sender, e) ScrollChanged()
            AddHandler mobjHScroll.ValueChanged, Sub(sender, e) ScrollChanged()
            Controls.Add(mobjVScroll)
            Controls.Add(mobjHScroll)
        End Sub

#Region "Properties"

        Public Property TableModel() As TableModel
            Get
                Return mobjTableModel
            End Get
            Set(ByVal value As TableModel)
                CancelEditing()
                If mobjTableModel IsNot Nothing Then mobjTableModel.Table = Nothing
                mobjTableModel = value
                If mobjTableModel IsNot Nothing Then mobjTableModel.Table = Me
                mobjFocusedCell = CellPos.Empty
                mobjAnchor = CellPos.Empty
                LastSelectedIndicies = SelectedIndicies
                ModelChanged()
            End Set
        End Property

        Public Property ColumnModel() As ColumnModel
            Get
                Return mobjColumnModel
            End Get
            Set(ByVal value As ColumnModel)
                CancelEditing()
                If mobjColumnModel IsNot Nothing Then mobjColumnModel.Table = Nothing
                mobjColumnModel = value
                If mobjColumnModel IsNot Nothing Then mobjColumnModel.Table = Me
                mintSortColumn = -1
                ModelChanged()
            End Set
        End Property

        Public Property FullRowSelect() As Boolean
            Get
                Return mblnFullRowSelect
            End Get
            Set(ByVal value As Boolean)
                mblnFullRowSelect = value
                Invalidate()
            End Set
        End Property

        Public Property GridLines() As GridLines
            Get
                Return menumGridLines
            End Get
            Set(ByVal value As GridLines)
                menumGridLines = value
                Invalidate()
            End Set
        End Property

        Public Property GridColor() As Color
            Get
                Return mobjGridColor
            End Get
            Set(ByVal value As Color)
                mobjGridColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Whether the selection is drawn only while the table has the focus.</summary>
        Public Property HideSelection() As Boolean
            Get
                Return mblnHideSelection
            End Get
            Set(ByVal value As Boolean)
                mblnHideSelection = value
                Invalidate()
            End Set
        End Property

        Public Property MultiSelect() As Boolean
            Get
                Return mblnMultiSelect
            End Get
            Set(ByVal value As Boolean)
                mblnMultiSelect = value
            End Set
        End Property

        ''' <summary>The text shown when the table has no rows.</summary>
        Public Property NoItemsText() As String
            Get
                Return mstrNoItemsText
            End Get
            Set(ByVal value As String)
                mstrNoItemsText = value
                Invalidate()
            End Set
        End Property

        Public Property SelectionStyle() As SelectionStyle
            Get
                Return menumSelectionStyle
            End Get
            Set(ByVal value As SelectionStyle)
                menumSelectionStyle = value
                Invalidate()
            End Set
        End Property

        Public Property SortedColumnBackColor() As Color
            Get
                Return mobjSortedColumnBackColor
            End Get
            Set(ByVal value As Color)
                mobjSortedColumnBackColor = value
                Invalidate()
            End Set
        End Property

        Public Property EnableToolTips() As Boolean
            Get
                Return mblnEnableToolTips
            End Get
            Set(ByVal value As Boolean)
                mblnEnableToolTips = value
            End Set
        End Property

        ''' <summary>Whether scroll bars are shown when the rows or columns do not fit.</summary>
        Public Property Scrollable() As Boolean
            Get
                Return mblnScrollable
            End Get
            Set(ByVal value As Boolean)
                mblnScrollable = value
                ModelChanged()
            End Set
        End Property

        ''' <summary>While set, the mouse wheel does not scroll the table.</summary>
        Public Property BlockMouseWheel() As Boolean
            Get
                Return mblnBlockMouseWheel
            End Get
            Set(ByVal value As Boolean)
                mblnBlockMouseWheel = value
            End Set
        End Property

        ''' <summary>The horizontal scroll offset, in pixels.</summary>
        Public Property ScrollBarHPosition() As Integer
            Get
                Return If(mobjHScroll.Visible, mobjHScroll.Value, 0)
            End Get
            Set(ByVal value As Integer)
                SetScrollValue(mobjHScroll, value)
            End Set
        End Property

        ''' <summary>The cell that has the keyboard focus (Empty when none).</summary>
        Public Property FocusedCell() As CellPos
            Get
                Return mobjFocusedCell
            End Get
            Set(ByVal value As CellPos)
                If value.Row = mobjFocusedCell.Row AndAlso value.Column = mobjFocusedCell.Column Then Return
                Dim objOld As CellPos = mobjFocusedCell
                mobjFocusedCell = value
                Dim objOldCell As Cell = CellAt(objOld)
                If objOldCell IsNot Nothing Then RaiseEvent CellLostFocus(Me, New CellFocusEventArgs(objOldCell, objOld.Row, objOld.Column))
                Dim objNewCell As Cell = CellAt(value)
                If objNewCell IsNot Nothing Then
                    EnsureVisible(value.Row, value.Column)
                    RaiseEvent CellGotFocus(Me, New CellFocusEventArgs(objNewCell, value.Row, value.Column))
                End If
                Invalidate()
            End Set
        End Property

        Public ReadOnly Property IsEditing() As Boolean
            Get
                Return mobjEditor IsNot Nothing
            End Get
        End Property

        ''' <summary>The indices of the rows that hold a selected cell.</summary>
        Public ReadOnly Property SelectedIndicies() As Integer()
            Get
                If mobjTableModel Is Nothing Then Return New Integer() {}
                Return mobjTableModel.Selections.SelectedIndicies()
            End Get
        End Property

        ''' <summary>The rows that hold a selected cell.</summary>
        Public ReadOnly Property SelectedItems() As Row()
            Get
                Return SelectedIndicies.Select(Function(i) mobjTableModel.Rows(i)).ToArray()
            End Get
        End Property

#End Region

#Region "Public methods"

        ''' <summary>Removes every row and column.</summary>
        Public Sub Clear()
            CancelEditing()
            If mobjTableModel IsNot Nothing Then mobjTableModel.Rows.Clear()
            If mobjColumnModel IsNot Nothing Then mobjColumnModel.Columns.Clear()
            mobjFocusedCell = CellPos.Empty
            ModelChanged()
        End Sub

        Public Sub EditCell(ByVal CellPos As CellPos)
            EditCell(CellPos.Row, CellPos.Column)
        End Sub

        ''' <summary>Opens the editor of a text or list cell that may be edited; BeginEditing may cancel it.</summary>
        Public Sub EditCell(ByVal Row As Integer, ByVal Column As Integer)
            If IsEditing Then StopEditing()
            Dim objCell As Cell = CellAt(New CellPos(Row, Column))
            If objCell Is Nothing OrElse Not IsCellEditable(Row, Column) Then Return
            Dim objEditor As CellEditor
            ' Only text and list columns get an editor in this stub, and each time a new default
            ' one. XPTable's Table asks its ColumnModel for the column's cell editor instead, so
            ' an editor set on the column model is used there.
            If TypeOf mobjColumnModel.Columns(Column) Is TextColumn Then
                objEditor = New TextCellEditor()
            ElseIf TypeOf mobjColumnModel.Columns(Column) Is ComboBoxColumn Then
                objEditor = New ComboBoxCellEditor()
            Else
                Return
            End If
            Dim objArgs As New CellEditEventArgs(objCell, objEditor, Row, Column)
            RaiseEvent BeginEditing(Me, objArgs)
            If objArgs.Cancel Then Return

            EnsureVisible(Row, Column)
            mobjEditor = objEditor
            mobjEditCell = objCell
            mobjEditPos = New CellPos(Row, Column)
            Dim objControl As Control = objEditor.EditControl
            objControl.Font = If(objCell.Font, Font)
            objEditor.Value = objCell.Text
            Dim objBounds As Rectangle = CellBounds(Row, Column)
            objBounds.Inflate(-1, -1)
            objControl.Bounds = objBounds
            Controls.Add(objControl)
            objControl.BringToFront()
            AddHandler objControl.KeyDown, AddressOf Editor_KeyDown
            AddHandler objControl.Leave, AddressOf Editor_Leave
            If TypeOf objEditor Is ComboBoxCellEditor Then
                Dim objCombo As ComboBox = CType(objEditor, ComboBoxCellEditor).ComboBox
                AddHandler objCombo.SelectedIndexChanged, AddressOf Editor_SelectedIndexChanged
                AddHandler objCombo.DropDownClosed, AddressOf Editor_DropDownClosed
                objControl.Focus()
                objCombo.DroppedDown = True
            Else
                objControl.Focus()
            End If
        End Sub

        ''' <summary>Stores the editor's value in the cell and closes the editor.</summary>
        Public Sub StopEditing()
            If Not IsEditing Then Return
            Dim objEditor As CellEditor = mobjEditor
            mobjEditor = Nothing
            Dim strValue As String = objEditor.Value
            If strValue IsNot Nothing Then mobjEditCell.Text = strValue
            CloseEditor(objEditor)
            RaiseEvent EditingStopped(Me, New CellEditEventArgs(mobjEditCell, objEditor, mobjEditPos.Row, mobjEditPos.Column))
        End Sub

        ''' <summary>Closes the editor and leaves the cell as it was.</summary>
        Public Sub CancelEditing()
            If Not IsEditing Then Return
            Dim objEditor As CellEditor = mobjEditor
            mobjEditor = Nothing
            CloseEditor(objEditor)
            RaiseEvent EditingCancelled(Me, New CellEditEventArgs(mobjEditCell, objEditor, mobjEditPos.Row, mobjEditPos.Column))
        End Sub

        ''' <summary>Sorts the rows by a column (numbers by value, else text), then raises EndSort.</summary>
        Public Sub Sort(ByVal Column As Integer, ByVal SortOrder As SortOrder)
            If mobjTableModel Is Nothing OrElse SortOrder = SortOrder.None Then Return
            StopEditing()
            ' In this stub every column is ordered by this one comparer, which reads two cells as
            ' numbers when both parse. XPTable chooses a comparer from the column's own type, so
            ' its text columns compare their text as strings even when the text holds numbers.
            Dim objComparer As New CellComparer(Column)
            Dim lstRows As List(Of Row)
            If SortOrder = SortOrder.Ascending Then
                lstRows = mobjTableModel.Rows.OrderBy(Function(r) r, objComparer).ToList()
            Else
                lstRows = mobjTableModel.Rows.OrderByDescending(Function(r) r, objComparer).ToList()
            End If
            mobjTableModel.Rows.Reorder(lstRows)
            LastSelectedIndicies = SelectedIndicies
            mintSortColumn = Column
            menumSortOrder = SortOrder
            ModelChanged()
            RaiseEvent EndSort(Me, EventArgs.Empty)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            mblnInitializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            mblnInitializing = False
            ModelChanged()
        End Sub

#End Region

#Region "Model notifications"

        Friend Sub ModelChanged()
            If mblnInitializing Then Return
            UpdateScrollBars()
            Invalidate()
        End Sub

        Friend Sub OnCellPropertyChanged(ByVal Cell As Cell, ByVal OldValue As Object)
            Invalidate()
            Dim objPos As CellPos = PositionOf(Cell)
            RaiseEvent CellPropertyChanged(Me, New CellEventArgs(Cell, objPos.Row, objPos.Column, OldValue))
        End Sub

        Friend Sub OnCellCheckChanged(ByVal Cell As Cell)
            Invalidate()
            Dim objPos As CellPos = PositionOf(Cell)
            RaiseEvent CellCheckChanged(Me, New CellCheckBoxEventArgs(Cell, objPos.Row, objPos.Column))
        End Sub

        Friend Sub OnSelectionChanged(ByVal OldSelectedIndicies() As Integer, ByVal NewSelectedIndicies() As Integer)
            LastSelectedIndicies = NewSelectedIndicies
            Invalidate()
            RaiseEvent SelectionChanged(Me, New SelectionEventArgs(If(OldSelectedIndicies, New Integer() {}), NewSelectedIndicies))
        End Sub

#End Region

#Region "Geometry"

        Private ReadOnly Property RowHeight() As Integer
            Get
                Return Font.Height + 5
            End Get
        End Property

        Private ReadOnly Property HeaderHeight() As Integer
            Get
                Return Font.Height + 7
            End Get
        End Property

        Private ReadOnly Property RowCount() As Integer
            Get
                Return If(mobjTableModel Is Nothing, 0, mobjTableModel.Rows.Count)
            End Get
        End Property

        Private ReadOnly Property ColumnCount() As Integer
            Get
                Return If(mobjColumnModel Is Nothing, 0, mobjColumnModel.Columns.Count)
            End Get
        End Property

        Private Function ColumnLeft(ByVal Column As Integer) As Integer
            Dim intLeft As Integer = 0
            For intIndex As Integer = 0 To Column - 1
                If mobjColumnModel.Columns(intIndex).Visible Then intLeft += mobjColumnModel.Columns(intIndex).Width
            Next
            Return intLeft
        End Function

        Private ReadOnly Property TotalWidth() As Integer
            Get
                Return If(ColumnCount = 0, 0, ColumnLeft(ColumnCount))
            End Get
        End Property

        ''' <summary>The area the rows are drawn in, under the header and beside the scroll bars.</summary>
        Private ReadOnly Property RowsArea() As Rectangle
            Get
                Dim intWidth As Integer = ClientSize.Width - If(mobjVScroll.Visible, mobjVScroll.Width, 0)
                Dim intHeight As Integer = ClientSize.Height - HeaderHeight - If(mobjHScroll.Visible, mobjHScroll.Height, 0)
                Return New Rectangle(0, HeaderHeight, Math.Max(intWidth, 0), Math.Max(intHeight, 0))
            End Get
        End Property

        Private ReadOnly Property OffsetX() As Integer
            Get
                Return If(mobjHScroll.Visible, mobjHScroll.Value, 0)
            End Get
        End Property

        Private ReadOnly Property OffsetY() As Integer
            Get
                Return If(mobjVScroll.Visible, mobjVScroll.Value, 0)
            End Get
        End Property

        Private Function CellBounds(ByVal Row As Integer, ByVal Column As Integer) As Rectangle
            Return New Rectangle(ColumnLeft(Column) - OffsetX, HeaderHeight + Row * RowHeight - OffsetY, mobjColumnModel.Columns(Column).Width, RowHeight)
        End Function

        ''' <summary>The column under an x position, or -1.</summary>
        Private Function ColumnAt(ByVal X As Integer) As Integer
            Dim intLeft As Integer = -OffsetX
            For intIndex As Integer = 0 To ColumnCount - 1
                Dim objColumn As Column = mobjColumnModel.Columns(intIndex)
                If Not objColumn.Visible Then Continue For
                If X >= intLeft AndAlso X < intLeft + objColumn.Width Then Return intIndex
                intLeft += objColumn.Width
            Next
            Return -1
        End Function

        ''' <summary>The row under a y position: -1 over the header, -2 outside the rows.</summary>
        Private Function RowAt(ByVal Y As Integer) As Integer
            If Y < HeaderHeight Then Return -1
            If Not RowsArea.Contains(0, Y) Then Return -2
            Dim intRow As Integer = (Y - HeaderHeight + OffsetY) \ RowHeight
            Return If(intRow < RowCount, intRow, -2)
        End Function

        Private Function CellAt(ByVal Pos As CellPos) As Cell
            If mobjTableModel Is Nothing OrElse mobjTableModel.Rows(Pos.Row) Is Nothing Then Return Nothing
            Return mobjTableModel.Rows(Pos.Row).Cells(Pos.Column)
        End Function

        Private Function PositionOf(ByVal Cell As Cell) As CellPos
            If Cell.Row Is Nothing Then Return CellPos.Empty
            Return New CellPos(Cell.Row.Index, Cell.Index)
        End Function

        Private Function IsCellEditable(ByVal Row As Integer, ByVal Column As Integer) As Boolean
            Dim objCell As Cell = CellAt(New CellPos(Row, Column))
            Dim objColumn As Column = If(mobjColumnModel Is Nothing, Nothing, mobjColumnModel.Columns(Column))
            Return objCell IsNot Nothing AndAlso objColumn IsNot Nothing AndAlso objColumn.Editable AndAlso objCell.Editable AndAlso objCell.Enabled
        End Function

#End Region

#Region "Scrolling"

        Private Sub UpdateScrollBars()
            Dim intContentHeight As Integer = RowCount * RowHeight
            Dim intContentWidth As Integer = TotalWidth
            Dim blnV As Boolean = False
            Dim blnH As Boolean = False
            If mblnScrollable Then
                For intPass As Integer = 1 To 2
                    Dim intWidth As Integer = ClientSize.Width - If(blnV, mobjVScroll.Width, 0)
                    Dim intHeight As Integer = ClientSize.Height - HeaderHeight - If(blnH, mobjHScroll.Height, 0)
                    blnV = intContentHeight > intHeight
                    blnH = intContentWidth > intWidth
                Next
            End If
            mobjVScroll.Visible = blnV
            mobjHScroll.Visible = blnH
            Dim objArea As Rectangle = RowsArea
            If blnV Then
                mobjVScroll.SetBounds(ClientSize.Width - mobjVScroll.Width, 0, mobjVScroll.Width, ClientSize.Height - If(blnH, mobjHScroll.Height, 0))
                SetRange(mobjVScroll, intContentHeight, objArea.Height, RowHeight)
            Else
                mobjVScroll.Value = 0
            End If
            If blnH Then
                mobjHScroll.SetBounds(0, ClientSize.Height - mobjHScroll.Height, objArea.Width, mobjHScroll.Height)
                SetRange(mobjHScroll, intContentWidth, objArea.Width, 20)
            Else
                mobjHScroll.Value = 0
            End If
        End Sub

        Private Shared Sub SetRange(ByVal Bar As ScrollBar, ByVal Content As Integer, ByVal View As Integer, ByVal SmallChange As Integer)
            Bar.Minimum = 0
            Bar.Maximum = Math.Max(Content - 1, 0)
            Bar.LargeChange = Math.Max(View, 1)
            Bar.SmallChange = SmallChange
            If Bar.Value > Math.Max(Content - View, 0) Then Bar.Value = Math.Max(Content - View, 0)
        End Sub

        Private Shared Sub SetScrollValue(ByVal Bar As ScrollBar, ByVal Value As Integer)
            Dim intMax As Integer = Math.Max(Bar.Maximum - Bar.LargeChange + 1, 0)
            Bar.Value = Math.Max(0, Math.Min(Value, intMax))
        End Sub

        Private Sub ScrollChanged()
            If IsEditing Then StopEditing()
            Invalidate()
        End Sub

        Private Sub EnsureVisible(ByVal Row As Integer, ByVal Column As Integer)
            If ColumnCount = 0 OrElse mobjColumnModel.Columns(Column) Is Nothing Then Return
            Dim objArea As Rectangle = RowsArea
            Dim intTop As Integer = Row * RowHeight
            If mobjVScroll.Visible Then
                If intTop < mobjVScroll.Value Then
                    SetScrollValue(mobjVScroll, intTop)
                ElseIf intTop + RowHeight > mobjVScroll.Value + objArea.Height Then
                    SetScrollValue(mobjVScroll, intTop + RowHeight - objArea.Height)
                End If
            End If
            Dim intLeft As Integer = ColumnLeft(Column)
            Dim intWidth As Integer = mobjColumnModel.Columns(Column).Width
            If mobjHScroll.Visible Then
                If intLeft < mobjHScroll.Value Then
                    SetScrollValue(mobjHScroll, intLeft)
                ElseIf intLeft + intWidth > mobjHScroll.Value + objArea.Width Then
                    SetScrollValue(mobjHScroll, intLeft + intWidth - objArea.Width)
                End If
            End If
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            UpdateScrollBars()
        End Sub

        Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
            MyBase.OnFontChanged(e)
            UpdateScrollBars()
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If mblnBlockMouseWheel OrElse Not mobjVScroll.Visible Then Return
            SetScrollValue(mobjVScroll, mobjVScroll.Value - (e.Delta \ 120) * 3 * RowHeight)
        End Sub

#End Region

#Region "Painting"

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            Dim objArea As Rectangle = RowsArea
            Using objBack As New SolidBrush(BackColor)
                g.FillRectangle(objBack, ClientRectangle)
            End Using
            If ColumnCount = 0 Then Return

            If RowCount = 0 AndAlso Not String.IsNullOrEmpty(mstrNoItemsText) Then
                TextRenderer.DrawText(g, mstrNoItemsText, Font, New Rectangle(objArea.X, objArea.Y + 4, objArea.Width, RowHeight), SystemColors.GrayText, TextFormatFlags.HorizontalCenter Or TextFormatFlags.Top)
            End If

            Dim blnShowSelection As Boolean = Not mblnHideSelection OrElse Focused OrElse ContainsFocus
            g.SetClip(objArea)
            If RowCount > 0 Then
                Dim intFirst As Integer = Math.Max(OffsetY \ RowHeight, 0)
                Dim intLast As Integer = Math.Min((OffsetY + objArea.Height) \ RowHeight, RowCount - 1)
                For intRow As Integer = intFirst To intLast
                    Dim objRow As Row = mobjTableModel.Rows(intRow)
                    Dim blnRowSelected As Boolean = objRow.Cells.Any(Function(c) mobjTableModel.Selections.IsSelected(c))
                    For intColumn As Integer = 0 To ColumnCount - 1
                        If Not mobjColumnModel.Columns(intColumn).Visible Then Continue For
                        Dim blnSelected As Boolean
                        If mblnFullRowSelect OrElse menumSelectionStyle = SelectionStyle.ListView Then
                            blnSelected = blnRowSelected
                        Else
                            blnSelected = objRow.Cells(intColumn) IsNot Nothing AndAlso mobjTableModel.Selections.IsSelected(objRow.Cells(intColumn))
                        End If
                        PaintCell(g, intRow, intColumn, objRow.Cells(intColumn), blnSelected AndAlso blnShowSelection)
                    Next
                Next
                If Focused AndAlso CellAt(mobjFocusedCell) IsNot Nothing AndAlso Not IsEditing Then
                    Dim objFocus As Rectangle = CellBounds(mobjFocusedCell.Row, mobjFocusedCell.Column)
                    objFocus.Inflate(-1, -1)
                    ControlPaint.DrawFocusRectangle(g, objFocus)
                End If
            End If
            PaintGridLines(g, objArea)
            g.ResetClip()
            PaintHeader(g)
        End Sub

        Private Sub PaintCell(ByVal g As Graphics, ByVal Row As Integer, ByVal Column As Integer, ByVal Cell As Cell, ByVal Selected As Boolean)
            Dim objBounds As Rectangle = CellBounds(Row, Column)
            Dim objColumn As Column = mobjColumnModel.Columns(Column)
            If Column = mintSortColumn AndAlso mobjSortedColumnBackColor.A > 0 Then
                Using objBrush As New SolidBrush(mobjSortedColumnBackColor)
                    g.FillRectangle(objBrush, objBounds)
                End Using
            End If
            If Cell Is Nothing Then Return
            If Cell.BackColor.A > 0 Then
                Using objBrush As New SolidBrush(Cell.BackColor)
                    g.FillRectangle(objBrush, objBounds)
                End Using
            End If
            If Selected Then
                Using objBrush As New SolidBrush(Color.FromArgb(70, SystemColors.Highlight))
                    g.FillRectangle(objBrush, objBounds)
                End Using
            End If

            Dim objFore As Color = If(Cell.ForeColor.IsEmpty, ForeColor, Cell.ForeColor)
            If Not Cell.Enabled Then objFore = SystemColors.GrayText
            Dim objText As Rectangle = Rectangle.Inflate(objBounds, -3, 0)

            If TypeOf objColumn Is CheckBoxColumn Then
                Dim objBox As New Rectangle(objBounds.X + 3, objBounds.Y + (objBounds.Height - 13) \ 2, 13, 13)
                If objColumn.Alignment = ColumnAlignment.Center AndAlso String.IsNullOrEmpty(Cell.Text) Then objBox.X = objBounds.X + (objBounds.Width - 13) \ 2
                ControlPaint.DrawCheckBox(g, objBox, If(Cell.Checked, ButtonState.Checked, ButtonState.Normal) Or If(Cell.Enabled AndAlso objColumn.Editable, ButtonState.Normal, ButtonState.Inactive) Or ButtonState.Flat)
                objText = New Rectangle(objBox.Right + 3, objBounds.Y, Math.Max(objBounds.Right - objBox.Right - 3, 0), objBounds.Height)
            ElseIf TypeOf objColumn Is ImageColumn OrElse (Cell.Image IsNot Nothing AndAlso String.IsNullOrEmpty(Cell.Text)) Then
                If Cell.Image IsNot Nothing Then
                    Dim intSize As Integer = Math.Min(Math.Min(Cell.Image.Width, objBounds.Height - 2), objBounds.Width)
                    g.DrawImage(Cell.Image, objBounds.X + (objBounds.Width - intSize) \ 2, objBounds.Y + (objBounds.Height - intSize) \ 2, intSize, intSize)
                End If
                Return
            ElseIf TypeOf objColumn Is ComboBoxColumn Then
                objText.Width = Math.Max(objText.Width - ARROW_WIDTH, 0)
                If objColumn.Editable AndAlso Cell.Editable AndAlso Cell.Enabled Then PaintArrow(g, New Rectangle(objBounds.Right - ARROW_WIDTH, objBounds.Y, ARROW_WIDTH, objBounds.Height))
            End If

            Dim enumFlags As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.SingleLine Or TextFormatFlags.NoPrefix
            Select Case objColumn.Alignment
                Case ColumnAlignment.Center : enumFlags = enumFlags Or TextFormatFlags.HorizontalCenter
                Case ColumnAlignment.Right : enumFlags = enumFlags Or TextFormatFlags.Right
                Case Else : enumFlags = enumFlags Or TextFormatFlags.Left
            End Select
            TextRenderer.DrawText(g, Cell.Text, If(Cell.Font, Font), objText, objFore, enumFlags)
        End Sub

        Private Shared Sub PaintArrow(ByVal g As Graphics, ByVal Bounds As Rectangle)
            Dim intX As Integer = Bounds.X + Bounds.Width \ 2
            Dim intY As Integer = Bounds.Y + Bounds.Height \ 2 - 1
            g.FillPolygon(SystemBrushes.ControlText, New Point() {New Point(intX - 4, intY - 2), New Point(intX + 4, intY - 2), New Point(intX, intY + 2)})
        End Sub

        Private Sub PaintGridLines(ByVal g As Graphics, ByVal Area As Rectangle)
            If menumGridLines = GridLines.None OrElse RowCount = 0 Then Return
            Dim intBottom As Integer = Math.Min(HeaderHeight + RowCount * RowHeight - OffsetY, Area.Bottom)
            Dim intRight As Integer = Math.Min(TotalWidth - OffsetX, Area.Right)
            Using objPen As New Pen(mobjGridColor)
                If menumGridLines = GridLines.Rows OrElse menumGridLines = GridLines.Both Then
                    For intRow As Integer = 1 To RowCount
                        Dim intY As Integer = HeaderHeight + intRow * RowHeight - OffsetY - 1
                        If intY > Area.Bottom Then Exit For
                        If intY >= Area.Top Then g.DrawLine(objPen, 0, intY, intRight, intY)
                    Next
                End If
                If menumGridLines = GridLines.Columns OrElse menumGridLines = GridLines.Both Then
                    For intColumn As Integer = 1 To ColumnCount
                        Dim intX As Integer = ColumnLeft(intColumn) - OffsetX - 1
                        g.DrawLine(objPen, intX, Area.Top, intX, intBottom)
                    Next
                End If
            End Using
        End Sub

        Private Sub PaintHeader(ByVal g As Graphics)
            Dim objHeader As New Rectangle(0, 0, ClientSize.Width, HeaderHeight)
            g.FillRectangle(SystemBrushes.Control, objHeader)
            For intColumn As Integer = 0 To ColumnCount - 1
                Dim objColumn As Column = mobjColumnModel.Columns(intColumn)
                If Not objColumn.Visible Then Continue For
                Dim objBounds As New Rectangle(ColumnLeft(intColumn) - OffsetX, 0, objColumn.Width, HeaderHeight)
                ControlPaint.DrawBorder3D(g, objBounds, Border3DStyle.Etched, Border3DSide.Right Or Border3DSide.Bottom)
                Dim objText As Rectangle = Rectangle.Inflate(objBounds, -3, 0)
                If intColumn = mintSortColumn Then
                    objText.Width = Math.Max(objText.Width - 10, 0)
                    Dim intX As Integer = objBounds.Right - 10
                    Dim intY As Integer = objBounds.Y + objBounds.Height \ 2
                    Dim arrPoints() As Point
                    If menumSortOrder = SortOrder.Ascending Then
                        arrPoints = New Point() {New Point(intX - 3, intY + 2), New Point(intX + 3, intY + 2), New Point(intX, intY - 2)}
                    Else
                        arrPoints = New Point() {New Point(intX - 3, intY - 2), New Point(intX + 3, intY - 2), New Point(intX, intY + 2)}
                    End If
                    g.FillPolygon(SystemBrushes.ControlDark, arrPoints)
                End If
                TextRenderer.DrawText(g, objColumn.Text, Font, objText, SystemColors.ControlText, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.SingleLine Or TextFormatFlags.Left)
            Next
        End Sub

#End Region

#Region "Mouse"

        ''' <summary>The cells a click selects: the cell, or its whole row.</summary>
        Private Function CellsToSelect(ByVal Row As Integer, ByVal Column As Integer) As List(Of Cell)
            Dim objRow As Row = mobjTableModel.Rows(Row)
            If mblnFullRowSelect Then Return objRow.Cells.ToList()
            Return New List(Of Cell) From {objRow.Cells(Column)}
        End Function

        Private Sub SelectAt(ByVal Row As Integer, ByVal Column As Integer, ByVal Modifiers As Keys)
            Dim objSelections As Selection = mobjTableModel.Selections
            If mblnMultiSelect AndAlso (Modifiers And Keys.Control) = Keys.Control Then
                objSelections.Toggle(CellsToSelect(Row, Column))
                mobjAnchor = New CellPos(Row, Column)
            ElseIf mblnMultiSelect AndAlso (Modifiers And Keys.Shift) = Keys.Shift AndAlso Not mobjAnchor.IsEmpty Then
                Dim objAnchor As CellPos = mobjAnchor
                Dim intLastColumn As Integer = mobjTableModel.Rows(Row).Cells.Count - 1
                objSelections.Change(Sub()
                                         objSelections.ClearCells()
                                         If mblnFullRowSelect Then
                                             objSelections.AddCells(objAnchor.Row, 0, Row, intLastColumn)
                                         Else
                                             objSelections.AddCells(objAnchor.Row, objAnchor.Column, Row, Column)
                                         End If
                                     End Sub)
            Else
                Dim lstCells As List(Of Cell) = CellsToSelect(Row, Column)
                objSelections.Change(Sub()
                                         objSelections.ClearCells()
                                         objSelections.AddCells(Row, If(mblnFullRowSelect, 0, Column), Row, If(mblnFullRowSelect, lstCells.Count - 1, Column))
                                     End Sub)
                mobjAnchor = New CellPos(Row, Column)
            End If
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            If Not Focused Then Focus()
            If IsEditing Then StopEditing()
            MyBase.OnMouseDown(e)
            If ColumnCount = 0 Then Return
            Dim intColumn As Integer = ColumnAt(e.X)
            Dim intRow As Integer = RowAt(e.Y)
            If intRow = -1 Then
                If intColumn < 0 Then Return
                Dim objColumn As Column = mobjColumnModel.Columns(intColumn)
                RaiseEvent HeaderClick(Me, New HeaderMouseEventArgs(objColumn, intColumn, e))
                If e.Button = MouseButtons.Left AndAlso objColumn.Sortable AndAlso Not TypeOf objColumn Is ImageColumn Then
                    Sort(intColumn, If(intColumn = mintSortColumn AndAlso menumSortOrder = SortOrder.Ascending, SortOrder.Descending, SortOrder.Ascending))
                End If
                Return
            End If
            If intRow < 0 OrElse intColumn < 0 OrElse CellAt(New CellPos(intRow, intColumn)) Is Nothing Then Return

            Dim objCell As Cell = CellAt(New CellPos(intRow, intColumn))
            ' A right click on a selected cell keeps the selection for the context menu.
            If Not (e.Button = MouseButtons.Right AndAlso mobjTableModel.Selections.IsSelected(objCell)) Then SelectAt(intRow, intColumn, ModifierKeys)
            FocusedCell = New CellPos(intRow, intColumn)

            If e.Button <> MouseButtons.Left OrElse Not IsCellEditable(intRow, intColumn) Then Return
            Dim objColumnAt As Column = mobjColumnModel.Columns(intColumn)
            If TypeOf objColumnAt Is CheckBoxColumn Then
                objCell.Checked = Not objCell.Checked
            ElseIf TypeOf objColumnAt Is ComboBoxColumn AndAlso e.X >= CellBounds(intRow, intColumn).Right - ARROW_WIDTH Then
                BeginInvoke(New Action(Sub() EditCell(intRow, intColumn)))
            End If
        End Sub

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim objPos As New CellPos(RowAt(e.Y), ColumnAt(e.X))
            Dim objCell As Cell = CellAt(objPos)
            If objCell IsNot Nothing Then RaiseEvent CellClick(Me, New CellMouseEventArgs(objCell, objPos.Row, objPos.Column, e))
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            Dim intRow As Integer = RowAt(e.Y)
            Dim intColumn As Integer = ColumnAt(e.X)
            If intRow = -1 Then
                RaiseEvent CellDoubleClick(Me, New CellMouseEventArgs(Nothing, -1, intColumn, e))
                Return
            End If
            Dim objCell As Cell = CellAt(New CellPos(intRow, intColumn))
            If objCell Is Nothing Then Return
            RaiseEvent CellDoubleClick(Me, New CellMouseEventArgs(objCell, intRow, intColumn, e))
            If e.Button = MouseButtons.Left AndAlso Not IsEditing AndAlso Not TypeOf mobjColumnModel.Columns(intColumn) Is CheckBoxColumn Then EditCell(intRow, intColumn)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim objPos As New CellPos(RowAt(e.Y), ColumnAt(e.X))
            If CellAt(objPos) Is Nothing Then objPos = CellPos.Empty
            If objPos.Row = mobjHover.Row AndAlso objPos.Column = mobjHover.Column Then Return
            Dim objOld As CellPos = mobjHover
            mobjHover = objPos
            Dim objOldCell As Cell = CellAt(objOld)
            If objOldCell IsNot Nothing Then RaiseEvent CellMouseLeave(Me, New CellMouseEventArgs(objOldCell, objOld.Row, objOld.Column, e))
            Dim objNewCell As Cell = CellAt(objPos)
            If objNewCell IsNot Nothing Then RaiseEvent CellMouseEnter(Me, New CellMouseEventArgs(objNewCell, objPos.Row, objPos.Column, e))
            If mblnEnableToolTips Then mobjToolTip.SetToolTip(Me, If(objNewCell Is Nothing, "", If(objNewCell.ToolTipText, "")))
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)
            Dim objOldCell As Cell = CellAt(mobjHover)
            If objOldCell IsNot Nothing Then RaiseEvent CellMouseLeave(Me, New CellMouseEventArgs(objOldCell, mobjHover.Row, mobjHover.Column, New MouseEventArgs(MouseButtons.None, 0, 0, 0, 0)))
            mobjHover = CellPos.Empty
        End Sub

#End Region

#Region "Keyboard"

        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Tab, Keys.Enter, Keys.Escape
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        ''' <summary>CellKeyDown first, then KeyDown, then the table's own keys (arrows, space, F2).</summary>
        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            Dim objCell As Cell = CellAt(mobjFocusedCell)
            If objCell IsNot Nothing Then
                Dim objArgs As New CellKeyEventArgs(objCell, mobjFocusedCell.Row, mobjFocusedCell.Column, e.KeyData)
                RaiseEvent CellKeyDown(Me, objArgs)
                If objArgs.Handled Then
                    e.Handled = True
                    Return
                End If
            End If
            MyBase.OnKeyDown(e)
            If e.Handled OrElse IsEditing OrElse RowCount = 0 OrElse ColumnCount = 0 Then Return

            Dim intRow As Integer = Math.Max(mobjFocusedCell.Row, 0)
            Dim intColumn As Integer = Math.Max(mobjFocusedCell.Column, 0)
            Select Case e.KeyCode
                Case Keys.Up : intRow = Math.Max(intRow - 1, 0)
                Case Keys.Down : intRow = Math.Min(intRow + 1, RowCount - 1)
                Case Keys.Left : intColumn = Math.Max(intColumn - 1, 0)
                Case Keys.Right : intColumn = Math.Min(intColumn + 1, ColumnCount - 1)
                Case Keys.Space
                    If objCell IsNot Nothing AndAlso TypeOf mobjColumnModel.Columns(mobjFocusedCell.Column) Is CheckBoxColumn AndAlso IsCellEditable(mobjFocusedCell.Row, mobjFocusedCell.Column) Then objCell.Checked = Not objCell.Checked
                    Return
                Case Keys.F2
                    EditCell(mobjFocusedCell)
                    Return
                Case Else
                    Return
            End Select
            e.Handled = True
            If CellAt(New CellPos(intRow, intColumn)) Is Nothing Then Return
            SelectAt(intRow, intColumn, e.Modifiers)
            FocusedCell = New CellPos(intRow, intColumn)
        End Sub

#End Region

#Region "Editor"

        Private Sub CloseEditor(ByVal Editor As CellEditor)
            Dim objControl As Control = Editor.EditControl
            RemoveHandler objControl.KeyDown, AddressOf Editor_KeyDown
            RemoveHandler objControl.Leave, AddressOf Editor_Leave
            If TypeOf Editor Is ComboBoxCellEditor Then
                RemoveHandler CType(Editor, ComboBoxCellEditor).ComboBox.SelectedIndexChanged, AddressOf Editor_SelectedIndexChanged
                RemoveHandler CType(Editor, ComboBoxCellEditor).ComboBox.DropDownClosed, AddressOf Editor_DropDownClosed
            End If
            Dim blnHadFocus As Boolean = objControl.ContainsFocus
            Controls.Remove(objControl)
            objControl.Dispose()
            If blnHadFocus Then Focus()
            Invalidate()
        End Sub

        Private Sub Editor_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            If e.KeyCode = Keys.Enter Then
                e.Handled = True
                e.SuppressKeyPress = True
                Dim objPos As CellPos = mobjEditPos
                StopEditing()
                RaiseEvent CellEnterKeyPressed(objPos.Row, objPos.Column)
            ElseIf e.KeyCode = Keys.Escape Then
                e.Handled = True
                e.SuppressKeyPress = True
                CancelEditing()
            End If
        End Sub

        Private Sub Editor_Leave(ByVal sender As Object, ByVal e As EventArgs)
            StopEditing()
        End Sub

        ''' <summary>A choice in the list is stored at once and reported by CellSelectedIndexChanged.</summary>
        Private Sub Editor_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
            If Not IsEditing Then Return
            Dim strValue As String = mobjEditor.Value
            If strValue Is Nothing OrElse strValue = mobjEditCell.Text Then Return
            Dim strOld As String = mobjEditCell.Text
            mobjEditCell.Text = strValue
            RaiseEvent CellSelectedIndexChanged(Me, New CellEventArgs(mobjEditCell, mobjEditPos.Row, mobjEditPos.Column, strOld))
        End Sub

        Private Sub Editor_DropDownClosed(ByVal sender As Object, ByVal e As EventArgs)
            If IsHandleCreated Then BeginInvoke(New Action(AddressOf StopEditing))
        End Sub

#End Region

        ''' <summary>Orders rows by one cell: check state, else number when both read as numbers, else text.</summary>
        Private Class CellComparer
            Implements IComparer(Of Row)

            Private ReadOnly mintColumn As Integer

            Public Sub New(ByVal Column As Integer)
                mintColumn = Column
            End Sub

            Public Function Compare(ByVal x As Row, ByVal y As Row) As Integer Implements IComparer(Of Row).Compare
                Dim objX As Cell = x.Cells(mintColumn)
                Dim objY As Cell = y.Cells(mintColumn)
                If objX Is Nothing OrElse objY Is Nothing Then Return If(objX Is Nothing, 0, 1) - If(objY Is Nothing, 0, 1)
                Dim strX As String = If(objX.Text, "")
                Dim strY As String = If(objY.Text, "")
                If strX = "" AndAlso strY = "" AndAlso objX.Checked <> objY.Checked Then Return If(objX.Checked, 1, -1)
                Dim dblX, dblY As Double
                If Double.TryParse(strX, NumberStyles.Any, CultureInfo.CurrentCulture, dblX) AndAlso Double.TryParse(strY, NumberStyles.Any, CultureInfo.CurrentCulture, dblY) Then
                    Return dblX.CompareTo(dblY)
                End If
                Return String.Compare(strX, strY, StringComparison.CurrentCultureIgnoreCase)
            End Function
        End Class

    End Class

End Namespace
