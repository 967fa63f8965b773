' Stand-in for the XPTable.Events argument types and delegates of the table's cell, header and selection events.
Imports System.Windows.Forms
Imports XPTable.Editors
Imports XPTable.Models

Namespace XPTable.Events

    Public Delegate Sub CellEventHandler(ByVal sender As Object, ByVal e As CellEventArgs)
    Public Delegate Sub CellEditEventHandler(ByVal sender As Object, ByVal e As CellEditEventArgs)
    Public Delegate Sub CellCheckBoxEventHandler(ByVal sender As Object, ByVal e As CellCheckBoxEventArgs)
    Public Delegate Sub CellMouseEventHandler(ByVal sender As Object, ByVal e As CellMouseEventArgs)
    Public Delegate Sub CellFocusEventHandler(ByVal sender As Object, ByVal e As CellFocusEventArgs)
    Public Delegate Sub CellKeyEventHandler(ByVal sender As Object, ByVal e As CellKeyEventArgs)
    Public Delegate Sub HeaderMouseEventHandler(ByVal sender As Object, ByVal e As HeaderMouseEventArgs)
    Public Delegate Sub SelectionEventHandler(ByVal sender As Object, ByVal e As SelectionEventArgs)
    ''' <summary>Enter pressed in a cell editor, with the cell's row and column.</summary>
    Public Delegate Sub CellEnterKeyPressedEventHandler(ByVal Row As Integer, ByVal Column As Integer)

    ''' <summary>A cell and its place; OldValue is the value a change replaced.</summary>
    Public Class CellEventArgs
        Inherits EventArgs

        Private ReadOnly mobjCell As Cell
        Private ReadOnly mintRow As Integer
        Private ReadOnly mintColumn As Integer
        Private ReadOnly mobjOldValue As Object

        Public Sub New(ByVal Cell As Cell, ByVal Row As Integer, ByVal Column As Integer, ByVal OldValue As Object)
            mobjCell = Cell
            mintRow = Row
            mintColumn = Column
            mobjOldValue = OldValue
        End Sub

        Public ReadOnly Property Cell() As Cell
            Get
                Return mobjCell
            End Get
        End Property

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

        Public ReadOnly Property CellPos() As CellPos
            Get
                Return New CellPos(mintRow, mintColumn)
            End Get
        End Property

        Public ReadOnly Property OldValue() As Object
            Get
                Return mobjOldValue
            End Get
        End Property
    End Class

    Public Class CellCheckBoxEventArgs
        Inherits CellEventArgs

        Public Sub New(ByVal Cell As Cell, ByVal Row As Integer, ByVal Column As Integer)
            MyBase.New(Cell, Row, Column, Not Cell.Checked)
        End Sub
    End Class

    Public Class CellFocusEventArgs
        Inherits CellEventArgs

        Public Sub New(ByVal Cell As Cell, ByVal Row As Integer, ByVal Column As Integer)
            MyBase.New(Cell, Row, Column, Nothing)
        End Sub
    End Class

    ''' <summary>An edit of a cell; at BeginEditing, Cancel stops it and the editor may be prepared.</summary>
    Public Class CellEditEventArgs
        Inherits CellEventArgs

        Private ReadOnly mobjEditor As CellEditor
        Private mblnCancel As Boolean

        Public Sub New(ByVal Cell As Cell, ByVal Editor As CellEditor, ByVal Row As Integer, ByVal Column As Integer)
            MyBase.New(Cell, Row, Column, Nothing)
            mobjEditor = Editor
        End Sub

        Public ReadOnly Property Editor() As CellEditor
            Get
                Return mobjEditor
            End Get
        End Property

        Public Property Cancel() As Boolean
            Get
                Return mblnCancel
            End Get
            Set(ByVal value As Boolean)
                mblnCancel = value
            End Set
        End Property
    End Class

    ''' <summary>A mouse event over a cell (row -1 over the header).</summary>
    Public Class CellMouseEventArgs
        Inherits MouseEventArgs

        Private ReadOnly mobjCell As Cell
        Private ReadOnly mintRow As Integer
        Private ReadOnly mintColumn As Integer

        Public Sub New(ByVal Cell As Cell, ByVal Row As Integer, ByVal Column As Integer, ByVal e As MouseEventArgs)
            MyBase.New(e.Button, e.Clicks, e.X, e.Y, e.Delta)
            mobjCell = Cell
            mintRow = Row
            mintColumn = Column
        End Sub

        Public ReadOnly Property Cell() As Cell
            Get
                Return mobjCell
            End Get
        End Property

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

        Public ReadOnly Property CellPos() As CellPos
            Get
                Return New CellPos(mintRow, mintColumn)
            End Get
        End Property
    End Class

    ''' <summary>A key pressed while a cell has the focus; Handled stops the table's own handling.</summary>
    Public Class CellKeyEventArgs
        Inherits KeyEventArgs

        Private ReadOnly mobjCell As Cell
        Private ReadOnly mintRow As Integer
        Private ReadOnly mintColumn As Integer

        Public Sub New(ByVal Cell As Cell, ByVal Row As Integer, ByVal Column As Integer, ByVal KeyData As Keys)
            MyBase.New(KeyData)
            mobjCell = Cell
            mintRow = Row
            mintColumn = Column
        End Sub

        Public ReadOnly Property Cell() As Cell
            Get
                Return mobjCell
            End Get
        End Property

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

        Public ReadOnly Property CellPos() As CellPos
            Get
                Return New CellPos(mintRow, mintColumn)
            End Get
        End Property
    End Class

    ''' <summary>A mouse event over a column header.</summary>
    Public Class HeaderMouseEventArgs
        Inherits MouseEventArgs

        Private ReadOnly mobjColumn As Column
        Private ReadOnly mintIndex As Integer

        Public Sub New(ByVal Column As Column, ByVal Index As Integer, ByVal e As MouseEventArgs)
            MyBase.New(e.Button, e.Clicks, e.X, e.Y, e.Delta)
            mobjColumn = Column
            mintIndex = Index
        End Sub

        Public ReadOnly Property Column() As Column
            Get
                Return mobjColumn
            End Get
        End Property

        Public ReadOnly Property Index() As Integer
            Get
                Return mintIndex
            End Get
        End Property
    End Class

    ''' <summary>The selected rows before and after a change of selection.</summary>
    Public Class SelectionEventArgs
        Inherits EventArgs

        Private ReadOnly marrOld() As Integer
        Private ReadOnly marrNew() As Integer

        Public Sub New(ByVal OldSelectedIndicies() As Integer, ByVal NewSelectedIndicies() As Integer)
            marrOld = OldSelectedIndicies
            marrNew = NewSelectedIndicies
        End Sub

        Public ReadOnly Property OldSelectedIndicies() As Integer()
            Get
                Return marrOld
            End Get
        End Property

        Public ReadOnly Property NewSelectedIndicies() As Integer()
            Get
                Return marrNew
            End Get
        End Property
    End Class

End Namespace
