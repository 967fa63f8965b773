' Stand-in for the XPTable.Editors cell editors: a text box and a drop-down list shown over the edited cell.
Imports System.Windows.Forms

Namespace XPTable.Editors

    ''' <summary>The control shown over a cell while it is edited.</summary>
    Public MustInherit Class CellEditor
        Friend MustOverride ReadOnly Property EditControl() As Control
        Friend MustOverride Property Value() As String
    End Class

    Public Class TextCellEditor
        Inherits CellEditor

        Private ReadOnly mobjTextBox As New TextBox() With {.BorderStyle = BorderStyle.None}

        Friend Overrides ReadOnly Property EditControl() As Control
            Get
                Return mobjTextBox
            End Get
        End Property

        Friend Overrides Property Value() As String
            Get
                Return mobjTextBox.Text
            End Get
            Set(ByVal value As String)
                mobjTextBox.Text = value
                mobjTextBox.SelectionStart = mobjTextBox.TextLength
            End Set
        End Property
    End Class

    ''' <summary>A drop-down list; its Items are filled by the BeginEditing handler.</summary>
    Public Class ComboBoxCellEditor
        Inherits CellEditor

        Private ReadOnly mobjComboBox As New ComboBox() With {.DropDownStyle = ComboBoxStyle.DropDownList}

        Public ReadOnly Property Items() As ComboBox.ObjectCollection
            Get
                Return mobjComboBox.Items
            End Get
        End Property

        Friend ReadOnly Property ComboBox() As ComboBox
            Get
                Return mobjComboBox
            End Get
        End Property

        Friend Overrides ReadOnly Property EditControl() As Control
            Get
                Return mobjComboBox
            End Get
        End Property

        Friend Overrides Property Value() As String
            Get
                If mobjComboBox.SelectedItem Is Nothing Then Return Nothing
                Return mobjComboBox.SelectedItem.ToString()
            End Get
            Set(ByVal value As String)
                mobjComboBox.SelectedIndex = mobjComboBox.Items.IndexOf(value)
            End Set
        End Property
    End Class

End Namespace
