' Stand-in for TD.SandDock.SandDockManager: keeps the docked windows and the document area (tab groups that can be split), and raises their events.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace TD.SandDock

    ''' <summary>
    ''' Manages the dockable windows of the DockContainers and the tabbed documents of the form's
    ''' document area. The area holds tab groups; a group split off takes half of its group's place,
    ''' and a group that loses its last document gives its place back.
    ''' </summary>
    Public Class SandDockManager
        Inherits Component

        Friend ReadOnly Containers As New List(Of DockContainer)
        Private ReadOnly mlstGroups As New List(Of DocumentGroup)
        Private mobjDockSystemContainer As Control
        Private mobjDocumentArea As Panel
        Private mobjActiveGroup As DocumentGroup
        Private mobjActiveDocument As DockControl
        Private mobjOwnerForm As Form
        Private mblnIntegralClose As Boolean

        Public Event DockControlClosing As DockControlClosingEventHandler
        Public Event ShowControlContextMenu As ShowControlContextMenuEventHandler
        Public Event ActiveTabbedDocumentChanged As EventHandler

        ''' <summary>The control whose middle, left by the docked containers, shows the documents.</summary>
        Public Property DockSystemContainer() As Control
            Get
                Return mobjDockSystemContainer
            End Get
            Set(ByVal value As Control)
                mobjDockSystemContainer = value
                If value Is Nothing Then Return
                If mobjDocumentArea Is Nothing Then mobjDocumentArea = New Panel() With {.Dock = DockStyle.Fill}
                value.Controls.Add(mobjDocumentArea)
                ' At the front, so it is docked last and fills what the edges leave.
                mobjDocumentArea.BringToFront()
                ' The documents take the place of an MDI form's client area, which would cover them.
                For Each objClient As MdiClient In value.Controls.OfType(Of MdiClient)()
                    objClient.Visible = False
                Next
                AddHandler value.ControlAdded, AddressOf DockSystemContainer_ControlAdded
            End Set
        End Property

        Private Sub DockSystemContainer_ControlAdded(ByVal sender As Object, ByVal e As ControlEventArgs)
            If TypeOf e.Control Is MdiClient Then e.Control.Visible = False
        End Sub

        Public Property OwnerForm() As Form
            Get
                Return mobjOwnerForm
            End Get
            Set(ByVal value As Form)
                mobjOwnerForm = value
            End Set
        End Property

        Public Property IntegralClose() As Boolean
            Get
                Return mblnIntegralClose
            End Get
            Set(ByVal value As Boolean)
                mblnIntegralClose = value
            End Set
        End Property

        ''' <summary>The selected document of the active tab group.</summary>
        Public ReadOnly Property ActiveTabbedDocument() As DockControl
            Get
                Return mobjActiveDocument
            End Get
        End Property

        ''' <summary>The dockable windows, then the open documents.</summary>
        Public Function GetDockControls() As DockControl()
            Dim lstControls As New List(Of DockControl)
            For Each objContainer As DockContainer In Containers
                If Not objContainer.IsDisposed Then lstControls.AddRange(objContainer.Windows())
            Next
            For Each objGroup As DocumentGroup In mlstGroups
                lstControls.AddRange(objGroup.Documents())
            Next
            Return lstControls.ToArray()
        End Function

        ''' <summary>The layout of the dockable windows: which are open and the size of their container.</summary>
        Public Function GetLayout() As String
            ' The saved layout holds only each window's Guid, whether it is open, and its
            ' container's ContentSize, unlike SandDock, whose layout also records where each
            ' window is docked; a layout saved by this stub therefore cannot bring back windows
            ' that were moved to another side or floated.
            Dim xmlLayout As New XElement("SandDockLayout")
            For Each objContainer As DockContainer In Containers
                If objContainer.IsDisposed Then Continue For
                For Each objWindow As DockControl In objContainer.Windows()
                    xmlLayout.Add(New XElement("Window",
                                               New XAttribute("Guid", objWindow.Guid.ToString()),
                                               New XAttribute("Open", objWindow.IsOpen),
                                               New XAttribute("ContentSize", objContainer.ContentSize)))
                Next
            Next
            Return xmlLayout.ToString()
        End Function

        Public Sub SetLayout(ByVal Layout As String)
            If String.IsNullOrEmpty(Layout) Then Return
            Dim xmlLayout As XElement = XElement.Parse(Layout)
            For Each xmlWindow As XElement In xmlLayout.Elements("Window")
                For Each objContainer As DockContainer In Containers
                    If objContainer.IsDisposed Then Continue For
                    For Each objWindow As DockControl In objContainer.Windows()
                        If objWindow.Guid.ToString() <> CStr(xmlWindow.Attribute("Guid")) Then Continue For
                        objContainer.ContentSize = CInt(xmlWindow.Attribute("ContentSize"))
                        ' No Closing event: a layout only restores what was shown.
                        objWindow.Visible = CBool(xmlWindow.Attribute("Open"))
                    Next
                Next
            Next
        End Sub

        Friend Sub OnDockControlClosing(ByVal e As DockControlClosingEventArgs)
            RaiseEvent DockControlClosing(Me, e)
        End Sub

        Friend Sub OnShowControlContextMenu(ByVal e As ShowControlContextMenuEventArgs)
            RaiseEvent ShowControlContextMenu(Me, e)
        End Sub

        Private Function GroupOf(ByVal Document As DockControl) As DocumentGroup
            Return mlstGroups.FirstOrDefault(Function(g) g.HasDocument(Document))
        End Function

        Private Function CreateGroup() As DocumentGroup
            Dim objGroup As New DocumentGroup(Me)
            mlstGroups.Add(objGroup)
            Return objGroup
        End Function

        ''' <summary>Shows a document: selects it where it is, or adds it to the active group.</summary>
        Friend Sub OpenDocument(ByVal Document As DockControl)
            Dim objGroup As DocumentGroup = GroupOf(Document)
            If objGroup Is Nothing Then
                If mobjDocumentArea Is Nothing Then DockSystemContainer = OwnerForm
                If mobjDocumentArea Is Nothing Then Throw New InvalidOperationException("The manager has no DockSystemContainer to show documents in.")
                objGroup = If(mobjActiveGroup, mlstGroups.FirstOrDefault())
                If objGroup Is Nothing Then
                    objGroup = CreateGroup()
                    mobjDocumentArea.Controls.Add(objGroup)
                End If
                ' Shown first: a form added to a hidden group loads before it can be seen.
                objGroup.Visible = True
                objGroup.AddDocument(Document)
            End If
            mobjActiveGroup = objGroup
            objGroup.SelectDocument(Document)
            SetActiveDocument(Document)
        End Sub

        Friend Sub CloseDocument(ByVal Document As DockControl)
            Dim objGroup As DocumentGroup = GroupOf(Document)
            If objGroup Is Nothing Then Return
            objGroup.RemoveDocument(Document)
            If objGroup.Count = 0 Then RemoveGroup(objGroup)
            If mobjActiveGroup Is Nothing OrElse Not mlstGroups.Contains(mobjActiveGroup) Then mobjActiveGroup = mlstGroups.FirstOrDefault()
            SetActiveDocument(If(mobjActiveGroup Is Nothing, Nothing, mobjActiveGroup.SelectedDocument))
        End Sub

        Friend Sub RefreshDocument(ByVal Document As DockControl)
            Dim objGroup As DocumentGroup = GroupOf(Document)
            If objGroup IsNot Nothing Then objGroup.RefreshTabs()
        End Sub

        ''' <summary>Moves a document into a new group beside its own (Bottom / Top: one above the other).</summary>
        Friend Sub SplitDocument(ByVal Document As DockControl, ByVal Side As DockSide)
            Dim objGroup As DocumentGroup = GroupOf(Document)
            If objGroup Is Nothing OrElse objGroup.Count < 2 Then Return
            Dim objHost As Control = objGroup.Parent
            Dim objSplit As New SplitContainer()
            objSplit.Dock = DockStyle.Fill
            objSplit.Orientation = If(Side = DockSide.Top OrElse Side = DockSide.Bottom, Orientation.Horizontal, Orientation.Vertical)
            Dim objNewGroup As DocumentGroup = CreateGroup()

            objHost.SuspendLayout()
            objHost.Controls.Remove(objGroup)
            objHost.Controls.Add(objSplit)
            If Side = DockSide.Bottom OrElse Side = DockSide.Right Then
                objSplit.Panel1.Controls.Add(objGroup)
                objSplit.Panel2.Controls.Add(objNewGroup)
            Else
                objSplit.Panel1.Controls.Add(objNewGroup)
                objSplit.Panel2.Controls.Add(objGroup)
            End If
            objHost.ResumeLayout()
            Dim intLength As Integer = If(objSplit.Orientation = Orientation.Horizontal, objSplit.Height, objSplit.Width)
            If intLength > 2 * objSplit.Panel1MinSize Then objSplit.SplitterDistance = intLength \ 2

            objGroup.RemoveDocument(Document)
            objNewGroup.AddDocument(Document)
            mobjActiveGroup = objNewGroup
            objNewGroup.SelectDocument(Document)
            SetActiveDocument(Document)
        End Sub

        ''' <summary>An empty group gives its place to the group beside it; the last one only hides.</summary>
        Private Sub RemoveGroup(ByVal Group As DocumentGroup)
            Dim objPanel As SplitterPanel = TryCast(Group.Parent, SplitterPanel)
            If objPanel Is Nothing Then
                Group.Visible = False
                Return
            End If
            Dim objSplit As SplitContainer = CType(objPanel.Parent, SplitContainer)
            Dim objOther As SplitterPanel = If(objPanel Is objSplit.Panel1, objSplit.Panel2, objSplit.Panel1)
            Dim objSibling As Control = objOther.Controls(0)
            Dim objHost As Control = objSplit.Parent
            objHost.SuspendLayout()
            objOther.Controls.Remove(objSibling)
            objHost.Controls.Remove(objSplit)
            objHost.Controls.Add(objSibling)
            objHost.ResumeLayout()
            mlstGroups.Remove(Group)
            objSplit.Dispose()
            Group.Dispose()
        End Sub

        Friend Sub GroupActivated(ByVal Group As DocumentGroup)
            mobjActiveGroup = Group
            SetActiveDocument(Group.SelectedDocument)
        End Sub

        Private Sub SetActiveDocument(ByVal Document As DockControl)
            If Document Is mobjActiveDocument Then Return
            mobjActiveDocument = Document
            RaiseEvent ActiveTabbedDocumentChanged(Me, EventArgs.Empty)
        End Sub

    End Class

    ''' <summary>One tab group of the document area, with a button that closes its selected document.</summary>
    Friend Class DocumentGroup
        Inherits Panel

        Private ReadOnly mobjManager As SandDockManager
        Private ReadOnly mobjTabs As New TabControl()
        Private ReadOnly mobjImages As New ImageList()
        Private ReadOnly mobjCloseButton As New CloseGlyph()
        Private ReadOnly mobjLayout As New ControlLayoutSystem()
        Private mblnChanging As Boolean

        Friend Sub New(ByVal Manager As SandDockManager)
            mobjManager = Manager
            Dock = DockStyle.Fill
            mobjImages.ColorDepth = ColorDepth.Depth32Bit
            mobjImages.ImageSize = New Size(16, 16)
            mobjTabs.Dock = DockStyle.Fill
            mobjTabs.ImageList = mobjImages
            Controls.Add(mobjTabs)
            Controls.Add(mobjCloseButton)
            AddHandler mobjTabs.SelectedIndexChanged, AddressOf Tabs_SelectedIndexChanged
            AddHandler mobjTabs.Enter, Sub(sender, e) mobjManager.GroupActivated(Me)
            AddHandler mobjTabs.MouseUp, AddressOf Tabs_MouseUp
            AddHandler mobjCloseButton.Click, AddressOf CloseButton_Click
        End Sub

        Protected Overrides Sub OnResize(ByVal eventargs As EventArgs)
            MyBase.OnResize(eventargs)
            mobjCloseButton.Location = New Point(Width - mobjCloseButton.Width - 2, 2)
            mobjCloseButton.BringToFront()
        End Sub

        Friend ReadOnly Property Count() As Integer
            Get
                Return mobjLayout.Controls.Count
            End Get
        End Property

        Friend Function HasDocument(ByVal Document As DockControl) As Boolean
            Return mobjLayout.Controls.Contains(Document)
        End Function

        Friend Function Documents() As List(Of DockControl)
            Return New List(Of DockControl)(mobjLayout.Controls)
        End Function

        Friend ReadOnly Property SelectedDocument() As DockControl
            Get
                If mobjTabs.SelectedIndex < 0 OrElse mobjTabs.SelectedIndex >= mobjTabs.TabPages.Count Then Return Nothing
                If mobjTabs.SelectedTab Is Nothing OrElse mobjTabs.SelectedTab.Controls.Count = 0 Then Return Nothing
                Return TryCast(mobjTabs.SelectedTab.Controls(0), DockControl)
            End Get
        End Property

        Friend Sub AddDocument(ByVal Document As DockControl)
            Dim objPage As New TabPage(Document.TabText)
            Document.Dock = DockStyle.Fill
            objPage.Controls.Add(Document)
            mobjLayout.Controls.Add(Document)
            Document.LayoutSystemInternal = mobjLayout
            Document.IsOpen = True
            mblnChanging = True
            mobjTabs.TabPages.Add(objPage)
            mblnChanging = False
            RefreshTabs()
        End Sub

        Friend Sub RemoveDocument(ByVal Document As DockControl)
            Dim objPage As TabPage = TryCast(Document.Parent, TabPage)
            mobjLayout.Controls.Remove(Document)
            Document.LayoutSystemInternal = Nothing
            Document.IsOpen = False
            If objPage IsNot Nothing Then
                mblnChanging = True
                objPage.Controls.Remove(Document)
                mobjTabs.TabPages.Remove(objPage)
                mblnChanging = False
                objPage.Dispose()
            End If
            ' The page left selected is shown again (Mono leaves it blank after a removal).
            If mobjTabs.SelectedIndex >= 0 AndAlso mobjTabs.SelectedIndex < mobjTabs.TabPages.Count AndAlso mobjTabs.SelectedTab IsNot Nothing Then mobjTabs.SelectedTab.Show()
            RefreshTabs()
        End Sub

        Friend Sub SelectDocument(ByVal Document As DockControl)
            Dim objPage As TabPage = TryCast(Document.Parent, TabPage)
            mblnChanging = True
            If objPage IsNot Nothing Then mobjTabs.SelectedTab = objPage
            mblnChanging = False
            mobjLayout.SelectedControl = Document
        End Sub

        ''' <summary>Shows each document's tab text and image.</summary>
        Friend Sub RefreshTabs()
            mobjImages.Images.Clear()
            For Each objPage As TabPage In mobjTabs.TabPages
                If objPage.Controls.Count = 0 Then Continue For
                Dim objDocument As DockControl = TryCast(objPage.Controls(0), DockControl)
                If objDocument Is Nothing Then Continue For
                objPage.Text = objDocument.TabText
                If objDocument.TabImage IsNot Nothing Then
                    mobjImages.Images.Add(objDocument.TabImage)
                    objPage.ImageIndex = mobjImages.Images.Count - 1
                Else
                    objPage.ImageIndex = -1
                End If
            Next
        End Sub

        ''' <summary>A tab the user selects activates its document.</summary>
        Private Sub Tabs_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
            If mblnChanging Then Return
            mobjManager.GroupActivated(Me)
            If SelectedDocument IsNot Nothing Then SelectedDocument.Activate()
        End Sub

        Private Sub CloseButton_Click(ByVal sender As Object, ByVal e As EventArgs)
            If SelectedDocument IsNot Nothing Then SelectedDocument.Close()
        End Sub

        ''' <summary>A right click on a tab selects it and asks for its context menu; a middle click closes it.</summary>
        Private Sub Tabs_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
            For intIndex As Integer = 0 To mobjTabs.TabCount - 1
                If Not mobjTabs.GetTabRect(intIndex).Contains(e.Location) Then Continue For
                Dim objPage As TabPage = mobjTabs.TabPages(intIndex)
                Dim objDocument As DockControl = If(objPage.Controls.Count = 0, Nothing, TryCast(objPage.Controls(0), DockControl))
                If objDocument Is Nothing Then Return
                If e.Button = MouseButtons.Right Then
                    mobjTabs.SelectedTab = objPage
                    mobjManager.GroupActivated(Me)
                    Dim objPosition As Point = objDocument.PointToClient(mobjTabs.PointToScreen(e.Location))
                    mobjManager.OnShowControlContextMenu(New ShowControlContextMenuEventArgs(objDocument, objPosition))
                ElseIf e.Button = MouseButtons.Middle Then
                    objDocument.Close()
                End If
                Return
            Next
        End Sub

    End Class

End Namespace
