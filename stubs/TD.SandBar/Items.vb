' Stand-in for the TD.SandBar items: ButtonItem, MenuBarItem, MenuButtonItem, ComboBoxItem, ProgressBarItem, StatusBarItem.
Imports System.Windows.Forms

Namespace TD.SandBar

    ''' <summary>A tool bar button. A click raises Activate.</summary>
    Public Class ButtonItem
        Inherits ToolbarItemBase

        Private WithEvents mobjButton As New ToolStripButton()

        Public Event Activate As EventHandler

        Protected Overrides ReadOnly Property MainItem() As ToolStripItem
            Get
                Return mobjButton
            End Get
        End Property

        Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mobjButton.Click
            RaiseEvent Activate(Me, EventArgs.Empty)
        End Sub

    End Class

    ''' <summary>A menu item: its Items open as a drop-down; a click raises Activate.</summary>
    Public Class MenuButtonItem
        Inherits ToolbarItemBase

        Private WithEvents mobjMenuItem As New ToolStripMenuItem()
        Private ReadOnly mcolItems As ToolbarItemCollection

        Public Event Activate As EventHandler

        Public Sub New()
            mcolItems = New ToolbarItemCollection(mobjMenuItem.DropDownItems, Nothing)
        End Sub

        Public Sub New(ByVal Text As String)
            Me.New()
            Me.Text = Text
        End Sub

        Protected Overrides ReadOnly Property MainItem() As ToolStripItem
            Get
                Return mobjMenuItem
            End Get
        End Property

        Public ReadOnly Property Items() As ToolbarItemCollection
            Get
                Return mcolItems
            End Get
        End Property

        Public Property Checked() As Boolean
            Get
                Return mobjMenuItem.Checked
            End Get
            Set(ByVal value As Boolean)
                mobjMenuItem.Checked = value
            End Set
        End Property

        Public Property Shortcut() As Shortcut
            Get
                Return CType(mobjMenuItem.ShortcutKeys, Shortcut)
            End Get
            Set(ByVal value As Shortcut)
                mobjMenuItem.ShortcutKeys = CType(value, Keys)
            End Set
        End Property

        Private Sub MenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mobjMenuItem.Click
            RaiseEvent Activate(Me, EventArgs.Empty)
        End Sub

    End Class

    ''' <summary>A top-level menu of a menu bar.</summary>
    Public Class MenuBarItem
        Inherits ToolbarItemBase

        Private ReadOnly mobjMenuItem As New ToolStripMenuItem()
        Private ReadOnly mcolItems As ToolbarItemCollection
        Private mblnMdiWindowList As Boolean

        Public Sub New()
            mcolItems = New ToolbarItemCollection(mobjMenuItem.DropDownItems, Nothing)
        End Sub

        Public Sub New(ByVal Text As String)
            Me.New()
            Me.Text = Text
        End Sub

        Protected Overrides ReadOnly Property MainItem() As ToolStripItem
            Get
                Return mobjMenuItem
            End Get
        End Property

        Public ReadOnly Property Items() As ToolbarItemCollection
            Get
                Return mcolItems
            End Get
        End Property

        ''' <summary>Marks the menu that lists the open windows of an MDI form.</summary>
        Public Property MdiWindowList() As Boolean
            Get
                Return mblnMdiWindowList
            End Get
            Set(ByVal value As Boolean)
                mblnMdiWindowList = value
            End Set
        End Property

        Friend ReadOnly Property MenuItem() As ToolStripMenuItem
            Get
                Return mobjMenuItem
            End Get
        End Property

    End Class

    ''' <summary>A labelled combo box on a tool bar: Text is the label, ControlText the combo's text.</summary>
    Public Class ComboBoxItem
        Inherits ToolbarItemBase

        Private ReadOnly mobjLabel As New ToolStripLabel()
        Private ReadOnly mobjCombo As New ToolStripComboBox()
        Private mintControlHeight As Integer
        Private mintMinimumSize As Integer

        Protected Overrides ReadOnly Property MainItem() As ToolStripItem
            Get
                Return mobjLabel
            End Get
        End Property

        Friend Overrides Function Parts() As ToolStripItem()
            Return New ToolStripItem() {mobjLabel, mobjCombo}
        End Function

        Public ReadOnly Property ComboBox() As ComboBox
            Get
                Return mobjCombo.ComboBox
            End Get
        End Property

        Public ReadOnly Property Items() As ComboBox.ObjectCollection
            Get
                Return mobjCombo.Items
            End Get
        End Property

        Public Property DropDownStyle() As ComboBoxStyle
            Get
                Return mobjCombo.DropDownStyle
            End Get
            Set(ByVal value As ComboBoxStyle)
                mobjCombo.DropDownStyle = value
            End Set
        End Property

        Public Property ControlText() As String
            Get
                Return mobjCombo.Text
            End Get
            Set(ByVal value As String)
                mobjCombo.Text = value
            End Set
        End Property

        Public Property ControlHeight() As Integer
            Get
                Return mintControlHeight
            End Get
            Set(ByVal value As Integer)
                mintControlHeight = value
            End Set
        End Property

        Public Property MinimumControlWidth() As Integer
            Get
                Return mobjCombo.Width
            End Get
            Set(ByVal value As Integer)
                If mobjCombo.Width < value Then mobjCombo.Width = value
            End Set
        End Property

        ''' <summary>The least width of label and combo together.</summary>
        Public Property MinimumSize() As Integer
            Get
                Return mintMinimumSize
            End Get
            Set(ByVal value As Integer)
                mintMinimumSize = value
                Dim intComboWidth As Integer = value - mobjLabel.Width
                If mobjCombo.Width < intComboWidth Then mobjCombo.Width = intComboWidth
            End Set
        End Property

    End Class

    ''' <summary>A progress bar on a status bar.</summary>
    Public Class ProgressBarItem
        Inherits ToolbarItemBase

        Private ReadOnly mobjProgress As New ToolStripProgressBar()

        Protected Overrides ReadOnly Property MainItem() As ToolStripItem
            Get
                Return mobjProgress
            End Get
        End Property

        Public Property Minimum() As Integer
            Get
                Return mobjProgress.Minimum
            End Get
            Set(ByVal value As Integer)
                mobjProgress.Minimum = value
            End Set
        End Property

        Public Property Maximum() As Integer
            Get
                Return mobjProgress.Maximum
            End Get
            Set(ByVal value As Integer)
                mobjProgress.Maximum = value
            End Set
        End Property

        Public Property Value() As Integer
            Get
                Return mobjProgress.Value
            End Get
            Set(ByVal value As Integer)
                mobjProgress.Value = value
            End Set
        End Property

    End Class

    ''' <summary>A text panel of a status bar; Stretch makes it take the free width.</summary>
    Public Class StatusBarItem
        Inherits ToolbarItemBase

        Private ReadOnly mobjLabel As New ToolStripStatusLabel() With {.TextAlign = Drawing.ContentAlignment.MiddleLeft}

        Protected Overrides ReadOnly Property MainItem() As ToolStripItem
            Get
                Return mobjLabel
            End Get
        End Property

        Public Property Stretch() As Boolean
            Get
                Return mobjLabel.Spring
            End Get
            Set(ByVal value As Boolean)
                mobjLabel.Spring = value
            End Set
        End Property

    End Class

End Namespace
