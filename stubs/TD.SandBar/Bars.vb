' Stand-in for the TD.SandBar bars: ToolBar (a ToolStrip), MenuBar (a MenuStrip) and StatusBar (a StatusStrip).
Imports System.Windows.Forms

Namespace TD.SandBar

    ''' <summary>What a bar shows when its items do not fit.</summary>
    Public Enum ToolBarOverflow
        None
        CanCustomize
    End Enum

    ''' <summary>
    ''' A tool bar. A ToolBarContainer places its visible bars in rows by DockLine, then DockOffset.
    ''' </summary>
    Public Class ToolBar
        Inherits ToolStrip

        Private ReadOnly mcolItems As ToolbarItemCollection
        Private mobjGuid As Guid = Guid.NewGuid()
        Private mintDockLine As Integer
        Private mintDockOffset As Integer
        Private mblnDrawActionsButton As Boolean = True
        Private mblnAddRemoveButtonsVisible As Boolean = True
        Private mblnClosable As Boolean = True
        Private mblnMovable As Boolean = True
        Friend IsShown As Boolean = True

        Public Sub New()
            MyBase.New()
            mcolItems = New ToolbarItemCollection(MyBase.Items, Me)
            Me.Dock = DockStyle.None
            Me.GripStyle = ToolStripGripStyle.Hidden
            Me.AutoSize = False
        End Sub

        Public Shadows ReadOnly Property Items() As ToolbarItemCollection
            Get
                Return mcolItems
            End Get
        End Property

        Public Property Guid() As Guid
            Get
                Return mobjGuid
            End Get
            Set(ByVal value As Guid)
                mobjGuid = value
            End Set
        End Property

        ''' <summary>The row of the container the bar sits in.</summary>
        Public Property DockLine() As Integer
            Get
                Return mintDockLine
            End Get
            Set(ByVal value As Integer)
                mintDockLine = value
                If Parent IsNot Nothing Then Parent.PerformLayout()
            End Set
        End Property

        ''' <summary>The order of the bar within its row.</summary>
        Public Property DockOffset() As Integer
            Get
                Return mintDockOffset
            End Get
            Set(ByVal value As Integer)
                mintDockOffset = value
                If Parent IsNot Nothing Then Parent.PerformLayout()
            End Set
        End Property

        Public Property DrawActionsButton() As Boolean
            Get
                Return mblnDrawActionsButton
            End Get
            Set(ByVal value As Boolean)
                mblnDrawActionsButton = value
            End Set
        End Property

        Public Property AddRemoveButtonsVisible() As Boolean
            Get
                Return mblnAddRemoveButtonsVisible
            End Get
            Set(ByVal value As Boolean)
                mblnAddRemoveButtonsVisible = value
            End Set
        End Property

        Public Property Closable() As Boolean
            Get
                Return mblnClosable
            End Get
            Set(ByVal value As Boolean)
                mblnClosable = value
            End Set
        End Property

        Public Property Movable() As Boolean
            Get
                Return mblnMovable
            End Get
            Set(ByVal value As Boolean)
                mblnMovable = value
            End Set
        End Property

        Protected Overrides Sub SetVisibleCore(ByVal value As Boolean)
            ' Kept apart from Visible, which reads False while the form is not shown yet.
            IsShown = value
            MyBase.SetVisibleCore(value)
            If Parent IsNot Nothing Then Parent.PerformLayout()
        End Sub

    End Class

    ''' <summary>The menu bar: a row of MenuBarItems.</summary>
    Public Class MenuBar
        Inherits MenuStrip

        Private ReadOnly mcolItems As ToolbarItemCollection
        Private mobjGuid As Guid = Guid.NewGuid()
        Private mblnAllowRightToLeft As Boolean = True
        Private mblnMovable As Boolean = True
        Private menumOverflow As ToolBarOverflow
        Private mobjOwnerForm As Form
        Friend IsShown As Boolean = True

        Public Sub New()
            mcolItems = New ToolbarItemCollection(MyBase.Items, Me)
            Me.Dock = DockStyle.None
            Me.AutoSize = False
        End Sub

        Public Shadows ReadOnly Property Items() As ToolbarItemCollection
            Get
                Return mcolItems
            End Get
        End Property

        Public Property Guid() As Guid
            Get
                Return mobjGuid
            End Get
            Set(ByVal value As Guid)
                mobjGuid = value
            End Set
        End Property

        Public Property AllowRightToLeft() As Boolean
            Get
                Return mblnAllowRightToLeft
            End Get
            Set(ByVal value As Boolean)
                mblnAllowRightToLeft = value
            End Set
        End Property

        Public Property Movable() As Boolean
            Get
                Return mblnMovable
            End Get
            Set(ByVal value As Boolean)
                mblnMovable = value
            End Set
        End Property

        Public Property Overflow() As ToolBarOverflow
            Get
                Return menumOverflow
            End Get
            Set(ByVal value As ToolBarOverflow)
                menumOverflow = value
            End Set
        End Property

        ''' <summary>The form whose main menu this bar is.</summary>
        Public Property OwnerForm() As Form
            Get
                Return mobjOwnerForm
            End Get
            Set(ByVal value As Form)
                mobjOwnerForm = value
                If value IsNot Nothing Then value.MainMenuStrip = Me
            End Set
        End Property

        Protected Overrides Sub SetVisibleCore(ByVal value As Boolean)
            IsShown = value
            MyBase.SetVisibleCore(value)
            If Parent IsNot Nothing Then Parent.PerformLayout()
        End Sub

    End Class

    ''' <summary>The status bar at the foot of a form.</summary>
    Public Class StatusBar
        Inherits StatusStrip

        Private ReadOnly mcolItems As ToolbarItemCollection
        Private mobjGuid As Guid = Guid.NewGuid()
        Private mobjOwnerForm As Form

        Public Sub New()
            mcolItems = New ToolbarItemCollection(MyBase.Items, Me)
        End Sub

        Public Shadows ReadOnly Property Items() As ToolbarItemCollection
            Get
                Return mcolItems
            End Get
        End Property

        Public Property Guid() As Guid
            Get
                Return mobjGuid
            End Get
            Set(ByVal value As Guid)
                mobjGuid = value
            End Set
        End Property

        Public Property OwnerForm() As Form
            Get
                Return mobjOwnerForm
            End Get
            Set(ByVal value As Form)
                mobjOwnerForm = value
            End Set
        End Property

    End Class

End Namespace
