' Stand-in for TD.SandDock.DockControl, DockableWindow and TabbedDocument: the windows a SandDockManager docks or shows as tabs.
Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms

Namespace TD.SandDock

    ''' <summary>
    ''' A window the manager shows: a dockable window in a DockContainer, or a tabbed document in
    ''' the document area. Its Controls hold its content.
    ''' </summary>
    Public Class DockControl
        Inherits ContainerControl

        Private mobjManager As SandDockManager
        Private mobjGuid As Guid = Guid.NewGuid()
        Private mstrTabText As String
        Private mobjTabImage As Image
        Private mblnAllowClose As Boolean = True
        Private mblnShowOptions As Boolean = True
        Private mblnCollapsed As Boolean
        Private ReadOnly mobjDockingRules As New DockingRules()
        Friend LayoutSystemInternal As ControlLayoutSystem
        ''' <summary>Open: shown in its container or in a tab group.</summary>
        Friend IsOpen As Boolean

        Public Event Closing As DockControlClosingEventHandler
        Public Event Closed As EventHandler

        Public Property Manager() As SandDockManager
            Get
                If mobjManager Is Nothing AndAlso TypeOf Parent Is DockContainer Then Return CType(Parent, DockContainer).Manager
                Return mobjManager
            End Get
            Set(ByVal value As SandDockManager)
                mobjManager = value
            End Set
        End Property

        Public Property Guid() As Guid
            Get
                Return mobjGuid
            End Get
            Set(ByVal value As Guid)
                mobjGuid = value
            End Set
        End Property

        ''' <summary>The text of the tab; the control's Text when not set.</summary>
        Public Property TabText() As String
            Get
                If mstrTabText Is Nothing Then Return Text
                Return mstrTabText
            End Get
            Set(ByVal value As String)
                mstrTabText = value
                RefreshView()
            End Set
        End Property

        Public Property TabImage() As Image
            Get
                Return mobjTabImage
            End Get
            Set(ByVal value As Image)
                mobjTabImage = value
                RefreshView()
            End Set
        End Property

        Public Property AllowClose() As Boolean
            Get
                Return mblnAllowClose
            End Get
            Set(ByVal value As Boolean)
                mblnAllowClose = value
                RefreshView()
            End Set
        End Property

        Public Property ShowOptions() As Boolean
            Get
                Return mblnShowOptions
            End Get
            Set(ByVal value As Boolean)
                mblnShowOptions = value
            End Set
        End Property

        ''' <summary>Whether the window is hidden at the edge of the form until pointed at.</summary>
        Public Property Collapsed() As Boolean
            Get
                Return mblnCollapsed
            End Get
            Set(ByVal value As Boolean)
                mblnCollapsed = value
            End Set
        End Property

        Public ReadOnly Property DockingRules() As DockingRules
            Get
                Return mobjDockingRules
            End Get
        End Property

        ''' <summary>The group this control is shown in.</summary>
        Public ReadOnly Property LayoutSystem() As ControlLayoutSystem
            Get
                Return LayoutSystemInternal
            End Get
        End Property

        Public Sub Open()
            OpenCore()
        End Sub

        Public Sub Open(ByVal Method As WindowOpenMethod)
            OpenCore()
        End Sub

        Public Sub OpenDocument(ByVal Method As WindowOpenMethod)
            OpenCore()
        End Sub

        ''' <summary>Brings the control forward, as Open does.</summary>
        Public Shadows Sub Show()
            MyBase.Show()
            OpenCore()
        End Sub

        ''' <summary>
        ''' Raises Closing and the manager's DockControlClosing (either may cancel), then closes
        ''' the control and raises Closed.
        ''' </summary>
        Public Sub Close()
            If IsDisposed Then Return
            Dim e As New DockControlClosingEventArgs(Me, False)
            BeforeClose()
            RaiseEvent Closing(Me, e)
            If Not e.Cancel AndAlso Manager IsNot Nothing Then Manager.OnDockControlClosing(e)
            If e.Cancel Then Return
            CloseCore()
            RaiseEvent Closed(Me, EventArgs.Empty)
            AfterClose()
        End Sub

        ''' <summary>Moves the control into a new tab group on the given side of its group.</summary>
        Public Sub Split(ByVal Side As DockSide)
            If Manager IsNot Nothing Then Manager.SplitDocument(Me, Side)
        End Sub

        Friend Overridable Sub OpenCore()
        End Sub

        ''' <summary>
        ''' Activates the window, as the library does when it opens one or its tab is chosen: on Windows
        ''' the focus coming in raises Enter on what the window hosts. Mono raises none for a form hosted
        ''' in another, so that Enter is raised here.
        ''' </summary>
        Friend Sub Activate()
            If Not CanFocus OrElse ContainsFocus OrElse Controls.Count = 0 Then Return
            GetType(Control).GetMethod("OnEnter", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Controls(0), New Object() {EventArgs.Empty})
        End Sub

        Friend Overridable Sub BeforeClose()
        End Sub

        Friend Overridable Sub CloseCore()
        End Sub

        Friend Overridable Sub AfterClose()
        End Sub

        ''' <summary>Shows a changed text, tab text or image where the control is shown.</summary>
        Friend Overridable Sub RefreshView()
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            RefreshView()
        End Sub

    End Class

    ''' <summary>A tool window docked at an edge of the form, in a DockContainer.</summary>
    Public Class DockableWindow
        Inherits DockControl

        Public Sub New()
            IsOpen = True
        End Sub

        Private ReadOnly Property Container() As DockContainer
            Get
                Return TryCast(Parent, DockContainer)
            End Get
        End Property

        Friend Overrides Sub OpenCore()
            Visible = True
            If Container IsNot Nothing Then Container.UpdateState()
        End Sub

        Friend Overrides Sub CloseCore()
            Visible = False
        End Sub

        Friend Overrides Sub RefreshView()
            If Container IsNot Nothing Then Container.UpdateState()
        End Sub

        Protected Overrides Sub SetVisibleCore(ByVal value As Boolean)
            IsOpen = value
            MyBase.SetVisibleCore(value)
            If Container IsNot Nothing Then Container.UpdateState()
        End Sub

    End Class

    ''' <summary>
    ''' A document shown as a tab of the document area. It hosts a control or a form, which fills it.
    ''' Closing it closes the hosted forms (their FormClosing / FormClosed run) and disposes it.
    ''' </summary>
    Public Class TabbedDocument
        Inherits DockControl

        Public Sub New()
        End Sub

        Public Sub New(ByVal Manager As SandDockManager, ByVal Control As Control, ByVal Text As String)
            Me.Manager = Manager
            Me.Text = Text
            If TypeOf Control Is Form Then
                Dim frmHosted As Form = CType(Control, Form)
                frmHosted.TopLevel = False
                frmHosted.FormBorderStyle = FormBorderStyle.None
                AddHandler frmHosted.EnabledChanged, AddressOf HostedForm_EnabledChanged
            End If
            Control.Dock = DockStyle.Fill
            Controls.Add(Control)
            Control.Visible = True
        End Sub

        ''' <summary>
        ''' Mono's ShowDialog disables every open form, one hosted in a tab too, until that dialog
        ''' ends (for the main window: the program's end); a hosted form follows its window instead.
        ''' </summary>
        Private Sub HostedForm_EnabledChanged(ByVal sender As Object, ByVal e As EventArgs)
            Dim frmHosted As Form = CType(sender, Form)
            If Not frmHosted.Enabled AndAlso frmHosted.TopLevelControl IsNot Nothing AndAlso frmHosted.TopLevelControl.Enabled Then frmHosted.Enabled = True
        End Sub

        Friend Overrides Sub OpenCore()
            If Manager Is Nothing Then Return
            Manager.OpenDocument(Me)
            Activate()
        End Sub

        Friend Overrides Sub BeforeClose()
            ' A hosted form runs its closing events only while shown, so its tab comes forward first.
            If Manager IsNot Nothing AndAlso IsOpen Then Manager.OpenDocument(Me)
            For Each objControl As Control In Controls.Cast(Of Control)().ToList()
                If TypeOf objControl Is Form AndAlso Not objControl.IsDisposed Then CType(objControl, Form).Close()
            Next
        End Sub

        Friend Overrides Sub CloseCore()
            If Manager IsNot Nothing Then Manager.CloseDocument(Me)
        End Sub

        Friend Overrides Sub AfterClose()
            If Not IsDisposed Then Dispose()
        End Sub

        Friend Overrides Sub RefreshView()
            If Manager IsNot Nothing Then Manager.RefreshDocument(Me)
        End Sub

    End Class

End Namespace
