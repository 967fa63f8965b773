' Stand-in for the XPTable.Models data types: CellPos, Cell, Row, the column types, ColumnModel, TableModel and its Selection.
Imports System.Collections.ObjectModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace XPTable.Models

    Public Enum ColumnAlignment
        Left
        Center
        Right
    End Enum

    Public Enum RowAlignment
        Top
        Center
        Bottom
    End Enum

    Public Enum GridLines
        None
        Columns
        Rows
        Both
    End Enum

    ''' <summary>Grid highlights the selected cells only; ListView highlights their whole rows.</summary>
    Public Enum SelectionStyle
        ListView
        Grid
    End Enum

    ''' <summary>The position of a cell: row index and column index.</summary>
    Public Structure CellPos
        Public Shared ReadOnly Empty As New CellPos(-1, -1)
        Private ReadOnly mintRow As Integer
        Private ReadOnly mintColumn As Integer

        Public Sub New(ByVal Row As Integer, ByVal Column As Integer)
            mintRow = Row
            mintColumn = Column
        End Sub

        Public ReadOnly Property Row() As Integer
            Get
                Return mintRow
            End Get
        End Property

        Public ReadOnly Property Column() As Integer
            Get
                Return mintColumn
            End Get
        End Property

        Public ReadOnly Property IsEmpty() As Boolean
            Get
                Return mintRow < 0 OrElse mintColumn < 0
            End Get
        End Property
    End Structure

    ''' <summary>One cell: text, check state, image, colours. A change is shown at once and reported by the table.</summary>
    Public Class Cell
        Private mstrText As String
        Private mblnChecked As Boolean
        Private mobjImage As Image
        Private mobjForeColor As Color = Color.Empty
        Private mobjBackColor As Color = Color.Empty
        Private mobjFont As Font
        Private mblnEnabled As Boolean = True
        Private mblnEditable As Boolean = True
        Private mobjTag As Object
        Private mstrToolTipText As String
        Friend OwnerRow As Row

        Public Sub New()
            Me.New("")
        End Sub

        Public Sub New(ByVal Text As String)
            mstrText = Text
        End Sub

        Public Sub New(ByVal Text As String, ByVal Checked As Boolean)
            mstrText = Text
            mblnChecked = Checked
        End Sub

        Public Sub New(ByVal Text As String, ByVal Image As Image)
            mstrText = Text
            mobjImage = Image
        End Sub

        Public Sub New(ByVal Text As String, ByVal ForeColor As Color, ByVal BackColor As Color, ByVal Font As Font)
            mstrText = Text
            mobjForeColor = ForeColor
            mobjBackColor = BackColor
            mobjFont = Font
        End Sub

        Public ReadOnly Property Row() As Row
            Get
                Return OwnerRow
            End Get
        End Property

        ''' <summary>The index of the cell in its row, or -1.</summary>
        Public ReadOnly Property Index() As Integer
            Get
                If OwnerRow Is Nothing Then Return -1
                Return OwnerRow.Cells.IndexOf(Me)
            End Get
        End Property

        Public Property Text() As String
            Get
                Return mstrText
            End Get
            Set(ByVal value As String)
                If value = mstrText Then Return
                Dim strOld As String = mstrText
                mstrText = value
                Changed(strOld)
            End Set
        End Property

        Public Property Checked() As Boolean
            Get
                Return mblnChecked
            End Get
            Set(ByVal value As Boolean)
                If value = mblnChecked Then Return
                mblnChecked = value
                Dim objTable As Table = OwnerTable()
                If objTable IsNot Nothing Then objTable.OnCellCheckChanged(Me)
                Changed(Not value)
            End Set
        End Property

        Public Property Image() As Image
            Get
                Return mobjImage
            End Get
            Set(ByVal value As Image)
                Dim objOld As Image = mobjImage
                mobjImage = value
                Changed(objOld)
            End Set
        End Property

        Public Property ForeColor() As Color
            Get
                Return mobjForeColor
            End Get
            Set(ByVal value As Color)
                If value = mobjForeColor Then Return
                Dim objOld As Color = mobjForeColor
                mobjForeColor = value
                Changed(objOld)
            End Set
        End Property

        Public Property BackColor() As Color
            Get
                Return mobjBackColor
            End Get
            Set(ByVal value As Color)
                If value = mobjBackColor Then Return
                Dim objOld As Color = mobjBackColor
                mobjBackColor = value
                Changed(objOld)
            End Set
        End Property

        Public Property Font() As Font
            Get
                Return mobjFont
            End Get
            Set(ByVal value As Font)
                Dim objOld As Font = mobjFont
                mobjFont = value
                Changed(objOld)
            End Set
        End Property

        Public Property Enabled() As Boolean
            Get
                Return mblnEnabled
            End Get
            Set(ByVal value As Boolean)
                If value = mblnEnabled Then Return
                mblnEnabled = value
                Changed(Not value)
            End Set
        End Property

        ''' <summary>Whether this cell may be edited (its column must allow it too).</summary>
        Public Property Editable() As Boolean
            Get
                Return mblnEditable
            End Get
            Set(ByVal value As Boolean)
                mblnEditable = value
            End Set
        End Property

        Public Property Tag() As Object
            Get
                Return mobjTag
            End Get
            Set(ByVal value As Object)
                mobjTag = value
            End Set
        End Property

        Public Property ToolTipText() As String
            Get
                Return mstrToolTipText
            End Get
            Set(ByVal value As String)
                mstrToolTipText = value
            End Set
        End Property

        Friend Function OwnerTable() As Table
            If OwnerRow Is Nothing OrElse OwnerRow.OwnerModel Is Nothing Then Return Nothing
            Return OwnerRow.OwnerModel.Table
        End Function

        Private Sub Changed(ByVal OldValue As Object)
            Dim objTable As Table = OwnerTable()
            If objTable IsNot Nothing Then objTable.OnCellPropertyChanged(Me, OldValue)
        End Sub
    End Class

    ''' <summary>The cells of a row. Reading past the end gives Nothing.</summary>
    Public Class CellCollection
        Inherits Collection(Of Cell)

        Private ReadOnly mobjRow As Row

        Friend Sub New(ByVal Row As Row)
            mobjRow = Row
        End Sub

        Default Public Shadows ReadOnly Property Item(ByVal Index As Integer) As Cell
            Get
                If Index < 0 OrElse Index >= Count Then Return Nothing
                Return MyBase.Item(Index)
            End Get
        End Property

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Cell)
            item.OwnerRow = mobjRow
            MyBase.InsertItem(index, item)
            mobjRow.Changed()
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As Cell)
            MyBase.Item(index).OwnerRow = Nothing
            item.OwnerRow = mobjRow
            MyBase.SetItem(index, item)
            mobjRow.Changed()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.Item(index).OwnerRow = Nothing
            MyBase.RemoveItem(index)
            mobjRow.Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each objCell As Cell In Me
                objCell.OwnerRow = Nothing
            Next
            MyBase.ClearItems()
            mobjRow.Changed()
        End Sub
    End Class

    ''' <summary>A row of cells.</summary>
    Public Class Row
        Private ReadOnly mcolCells As CellCollection
        Private menumAlignment As RowAlignment = RowAlignment.Center
        Private mobjTag As Object
        Friend OwnerModel As TableModel

        Public Sub New()
            mcolCells = New CellCollection(Me)
        End Sub

        Public Sub New(ByVal Cells() As Cell)
            Me.New()
            For Each objCell As Cell In Cells
                mcolCells.Add(objCell)
            Next
        End Sub

        Public ReadOnly Property Cells() As CellCollection
            Get
                Return mcolCells
            End Get
        End Property

        ''' <summary>The index of the row in its table model, or -1.</summary>
        Public ReadOnly Property Index() As Integer
            Get
                If OwnerModel Is Nothing Then Return -1
                Return OwnerModel.Rows.IndexOf(Me)
            End Get
        End Property

        Public ReadOnly Property TableModel() As TableModel
            Get
                Return OwnerModel
            End Get
        End Property

        Public Property Alignment() As RowAlignment
            Get
                Return menumAlignment
            End Get
            Set(ByVal value As RowAlignment)
                menumAlignment = value
                Changed()
            End Set
        End Property

        Public Property Tag() As Object
            Get
                Return mobjTag
            End Get
            Set(ByVal value As Object)
                mobjTag = value
            End Set
        End Property

        ''' <summary>The selected cells of this row.</summary>
        Public ReadOnly Property SelectedItems() As Cell()
            Get
                If OwnerModel Is Nothing Then Return New Cell() {}
                Return mcolCells.Where(Function(c) OwnerModel.Selections.IsSelected(c)).ToArray()
            End Get
        End Property

        Friend Sub Changed()
            If OwnerModel IsNot Nothing AndAlso OwnerModel.Table IsNot Nothing Then OwnerModel.Table.ModelChanged()
        End Sub
    End Class

    ''' <summary>The rows of a table model. Reading past the end gives Nothing.</summary>
    Public Class RowCollection
        Inherits Collection(Of Row)

        Private ReadOnly mobjModel As TableModel

        Friend Sub New(ByVal Model As TableModel)
            mobjModel = Model
        End Sub

        Default Public Shadows ReadOnly Property Item(ByVal Index As Integer) As Row
            Get
                If Index < 0 OrElse Index >= Count Then Return Nothing
                Return MyBase.Item(Index)
            End Get
        End Property

        Public Sub AddRange(ByVal Rows() As Row)
            For Each objRow As Row In Rows
                Add(objRow)
            Next
        End Sub

        Public Sub RemoveRange(ByVal Rows() As Row)
            For Each objRow As Row In Rows.ToList()
                Remove(objRow)
            Next
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Row)
            item.OwnerModel = mobjModel
            MyBase.InsertItem(index, item)
            mobjModel.RowsChanged(False)
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As Row)
            MyBase.Item(index).OwnerModel = Nothing
            item.OwnerModel = mobjModel
            MyBase.SetItem(index, item)
            mobjModel.RowsChanged(True)
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.Item(index).OwnerModel = Nothing
            MyBase.RemoveItem(index)
            mobjModel.RowsChanged(True)
        End Sub

        Protected Overrides Sub ClearItems()
            For Each objRow As Row In Me
                objRow.OwnerModel = Nothing
            Next
            MyBase.ClearItems()
            mobjModel.RowsChanged(True)
        End Sub

        ''' <summary>Puts the rows in a new order (sorting) without other notice.</summary>
        Friend Sub Reorder(ByVal Ordered As List(Of Row))
            Items.Clear()
            For Each objRow As Row In Ordered
                Items.Add(objRow)
            Next
        End Sub
    End Class

    ''' <summary>The selected cells of a table model.</summary>
    Public Class Selection
        Private ReadOnly mobjModel As TableModel
        Private ReadOnly mcolCells As New HashSet(Of Cell)

        Friend Sub New(ByVal Model As TableModel)
            mobjModel = Model
        End Sub

        Friend Function IsSelected(ByVal Cell As Cell) As Boolean
            Return mcolCells.Contains(Cell)
        End Function

        ''' <summary>The indices of the rows that hold a selected cell, in order.</summary>
        Friend Function SelectedIndicies() As Integer()
            Dim lstIndices As New List(Of Integer)
            For intRow As Integer = 0 To mobjModel.Rows.Count - 1
                If mobjModel.Rows(intRow).Cells.Any(Function(c) mcolCells.Contains(c)) Then lstIndices.Add(intRow)
            Next
            Return lstIndices.ToArray()
        End Function

        Public Sub Clear()
            Change(Sub() mcolCells.Clear())
        End Sub

        Friend Sub ClearCells()
            mcolCells.Clear()
        End Sub

        Public Sub SelectCell(ByVal Row As Integer, ByVal Column As Integer)
            Change(Sub()
                       mcolCells.Clear()
                       AddCells(Row, Column, Row, Column)
                   End Sub)
        End Sub

        Public Sub SelectCells(ByVal Row1 As Integer, ByVal Column1 As Integer, ByVal Row2 As Integer, ByVal Column2 As Integer)
            Change(Sub()
                       mcolCells.Clear()
                       AddCells(Row1, Column1, Row2, Column2)
                   End Sub)
        End Sub

        Friend Sub AddCells(ByVal Row1 As Integer, ByVal Column1 As Integer, ByVal Row2 As Integer, ByVal Column2 As Integer)
            For intRow As Integer = Math.Min(Row1, Row2) To Math.Max(Row1, Row2)
                Dim objRow As Row = mobjModel.Rows(intRow)
                If objRow Is Nothing Then Continue For
                For intColumn As Integer = Math.Min(Column1, Column2) To Math.Max(Column1, Column2)
                    If objRow.Cells(intColumn) IsNot Nothing Then mcolCells.Add(objRow.Cells(intColumn))
                Next
            Next
        End Sub

        Friend Sub Toggle(ByVal Cells As IEnumerable(Of Cell))
            Dim lstCells As List(Of Cell) = Cells.ToList()
            Change(Sub()
                       If lstCells.All(Function(c) mcolCells.Contains(c)) Then
                           For Each objCell As Cell In lstCells
                               mcolCells.Remove(objCell)
                           Next
                       Else
                           For Each objCell As Cell In lstCells
                               mcolCells.Add(objCell)
                           Next
                       End If
                   End Sub)
        End Sub

        ''' <summary>Forgets cells no longer in the model; reports whether any was selected.</summary>
        Friend Function Prune() As Boolean
            Return mcolCells.RemoveWhere(Function(c) c.OwnerRow Is Nothing OrElse c.OwnerRow.OwnerModel IsNot mobjModel) > 0
        End Function

        ''' <summary>Runs a change and tells the table the selected rows before and after.</summary>
        Friend Sub Change(ByVal Action As Action)
            Dim arrOld() As Integer = SelectedIndicies()
            Action()
            If mobjModel.Table IsNot Nothing Then mobjModel.Table.OnSelectionChanged(arrOld, SelectedIndicies())
        End Sub
    End Class

    ''' <summary>The rows of a table and their selection.</summary>
    Public Class TableModel
        Private ReadOnly mcolRows As RowCollection
        Private ReadOnly mobjSelections As Selection
        Friend Table As Table

        Public Sub New()
            mcolRows = New RowCollection(Me)
            mobjSelections = New Selection(Me)
        End Sub

        Public ReadOnly Property Rows() As RowCollection
            Get
                Return mcolRows
            End Get
        End Property

        Public ReadOnly Property Selections() As Selection
            Get
                Return mobjSelections
            End Get
        End Property

        Friend Sub RowsChanged(ByVal Removed As Boolean)
            If Removed Then
                Dim arrOld() As Integer = Nothing
                If Table IsNot Nothing Then arrOld = Table.LastSelectedIndicies
                If mobjSelections.Prune() AndAlso Table IsNot Nothing Then Table.OnSelectionChanged(arrOld, mobjSelections.SelectedIndicies())
            End If
            If Table IsNot Nothing Then Table.ModelChanged()
        End Sub
    End Class

    ''' <summary>A column of the table: header text, width, alignment and whether its cells may be edited.</summary>
    Public MustInherit Class Column
        Private mstrText As String
        Private mintWidth As Integer = 75
        Private mblnEditable As Boolean = True
        Private mblnVisible As Boolean = True
        Private mblnSortable As Boolean = True
        Private menumAlignment As ColumnAlignment = ColumnAlignment.Left
        Friend OwnerModel As ColumnModel

        Protected Sub New(ByVal Text As String)
            mstrText = Text
        End Sub

        Protected Sub New(ByVal Text As String, ByVal Width As Integer)
            mstrText = Text
            mintWidth = Width
        End Sub

        Public Property Text() As String
            Get
                Return mstrText
            End Get
            Set(ByVal value As String)
                mstrText = value
                Changed()
            End Set
        End Property

        Public Property Width() As Integer
            Get
                Return mintWidth
            End Get
            Set(ByVal value As Integer)
                mintWidth = Math.Max(value, 0)
                Changed()
            End Set
        End Property

        Public Property Editable() As Boolean
            Get
                Return mblnEditable
            End Get
            Set(ByVal value As Boolean)
                mblnEditable = value
            End Set
        End Property

        Public Property Visible() As Boolean
            Get
                Return mblnVisible
            End Get
            Set(ByVal value As Boolean)
                mblnVisible = value
                Changed()
            End Set
        End Property

        Public Property Sortable() As Boolean
            Get
                Return mblnSortable
            End Get
            Set(ByVal value As Boolean)
                mblnSortable = value
            End Set
        End Property

        Public Property Alignment() As ColumnAlignment
            Get
                Return menumAlignment
            End Get
            Set(ByVal value As ColumnAlignment)
                menumAlignment = value
                Changed()
            End Set
        End Property

        Private Sub Changed()
            If OwnerModel IsNot Nothing AndAlso OwnerModel.Table IsNot Nothing Then OwnerModel.Table.ModelChanged()
        End Sub
    End Class

    ''' <summary>A column of text cells, edited in a text box.</summary>
    Public Class TextColumn
        Inherits Column

        Public Sub New(ByVal Text As String)
            MyBase.New(Text)
        End Sub

        Public Sub New(ByVal Text As String, ByVal Width As Integer)
            MyBase.New(Text, Width)
        End Sub
    End Class

    ''' <summary>A column of check boxes; a click on an editable cell flips it.</summary>
    Public Class CheckBoxColumn
        Inherits Column

        Public Sub New(ByVal Text As String)
            MyBase.New(Text)
        End Sub

        Public Sub New(ByVal Text As String, ByVal Width As Integer)
            MyBase.New(Text, Width)
        End Sub
    End Class

    ''' <summary>A column of text cells chosen from a drop-down list.</summary>
    Public Class ComboBoxColumn
        Inherits Column

        Public Sub New(ByVal Text As String)
            MyBase.New(Text)
        End Sub

        Public Sub New(ByVal Text As String, ByVal Width As Integer)
            MyBase.New(Text, Width)
        End Sub
    End Class

    ''' <summary>A column that shows each cell's image.</summary>
    Public Class ImageColumn
        Inherits Column

        Public Sub New(ByVal Text As String)
            MyBase.New(Text)
        End Sub

        Public Sub New(ByVal Text As String, ByVal Width As Integer)
            MyBase.New(Text, Width)
        End Sub
    End Class

    ''' <summary>The columns of a column model. Reading past the end gives Nothing.</summary>
    Public Class ColumnCollection
        Inherits Collection(Of Column)

        Private ReadOnly mobjModel As ColumnModel

        Friend Sub New(ByVal Model As ColumnModel)
            mobjModel = Model
        End Sub

        Default Public Shadows ReadOnly Property Item(ByVal Index As Integer) As Column
            Get
                If Index < 0 OrElse Index >= Count Then Return Nothing
                Return MyBase.Item(Index)
            End Get
        End Property

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Column)
            item.OwnerModel = mobjModel
            MyBase.InsertItem(index, item)
            mobjModel.Changed()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.Item(index).OwnerModel = Nothing
            MyBase.RemoveItem(index)
            mobjModel.Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each objColumn As Column In Me
                objColumn.OwnerModel = Nothing
            Next
            MyBase.ClearItems()
            mobjModel.Changed()
        End Sub
    End Class

    ''' <summary>The columns of a table.</summary>
    Public Class ColumnModel
        Private ReadOnly mcolColumns As ColumnCollection
        Friend Table As Table

        Public Sub New()
            mcolColumns = New ColumnCollection(Me)
        End Sub

        Public Sub New(ByVal Columns() As Column)
            Me.New()
            For Each objColumn As Column In Columns
                mcolColumns.Add(objColumn)
            Next
        End Sub

        Public ReadOnly Property Columns() As ColumnCollection
            Get
                Return mcolColumns
            End Get
        End Property

        Friend Sub Changed()
            If Table IsNot Nothing Then Table.ModelChanged()
        End Sub
    End Class

End Namespace
