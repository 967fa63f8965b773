' Stand-in for TD.SandBar.ToolBarContainer and SandBarManager: the docked strip that holds bars in rows, and the manager of their layout.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace TD.SandBar

    ''' <summary>
    ''' Holds menu and tool bars: each MenuBar on a row of its own, then the ToolBars in rows by
    ''' DockLine and, within a row, by DockOffset. Its height follows its rows (0 when empty).
    ''' </summary>
    Public Class ToolBarContainer
        Inherits Panel

        Private mobjManager As SandBarManager
        Private mobjGuid As Guid = Guid.NewGuid()

        Public Property Manager() As SandBarManager
            Get
                Return mobjManager
            End Get
            Set(ByVal value As SandBarManager)
                If mobjManager IsNot Nothing Then mobjManager.Containers.Remove(Me)
                mobjManager = value
                If mobjManager IsNot Nothing AndAlso Not mobjManager.Containers.Contains(Me) Then mobjManager.Containers.Add(Me)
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

        Friend Shared Function IsShown(ByVal Bar As Control) As Boolean
            If TypeOf Bar Is ToolBar Then Return CType(Bar, ToolBar).IsShown
            If TypeOf Bar Is MenuBar Then Return CType(Bar, MenuBar).IsShown
            Return Bar.Visible
        End Function

        ''' <summary>The height of a menu row: its tallest item (a menu strip left undocked asks for more).</summary>
        Private Shared Function MenuHeight(ByVal Menu As Control) As Integer
            Dim objStrip As ToolStrip = TryCast(Menu, ToolStrip)
            If objStrip Is Nothing Then Return Menu.GetPreferredSize(Size.Empty).Height
            Dim intHeight As Integer = Menu.Font.Height + 6
            For Each objItem As ToolStripItem In objStrip.Items
                intHeight = Math.Max(intHeight, objItem.GetPreferredSize(Size.Empty).Height + objItem.Margin.Vertical)
            Next
            Return intHeight + objStrip.Padding.Vertical
        End Function

        Protected Overrides Sub OnLayout(ByVal levent As LayoutEventArgs)
            Dim lstMenus As New List(Of Control)
            Dim lstBars As New List(Of ToolBar)
            For Each objControl As Control In Controls
                If Not IsShown(objControl) Then Continue For
                If TypeOf objControl Is ToolBar Then
                    lstBars.Add(CType(objControl, ToolBar))
                Else
                    lstMenus.Add(objControl)
                End If
            Next
            ' Stable order: line, then offset, then the order the bars were added in.
            Dim lstOrdered As List(Of ToolBar) = lstBars.OrderBy(Function(b) b.DockLine).ThenBy(Function(b) b.DockOffset).ThenBy(Function(b) Controls.IndexOf(b)).ToList()

            Dim intTop As Integer = 0
            Dim intWidth As Integer = Math.Max(ClientSize.Width, 1)
            For Each objMenu As Control In lstMenus
                Dim intHeight As Integer = MenuHeight(objMenu)
                objMenu.SetBounds(0, intTop, intWidth, intHeight)
                intTop += intHeight
            Next
            Dim intIndex As Integer = 0
            While intIndex < lstOrdered.Count
                Dim intLine As Integer = lstOrdered(intIndex).DockLine
                Dim intLeft As Integer = 2
                Dim intRowHeight As Integer = 0
                While intIndex < lstOrdered.Count AndAlso lstOrdered(intIndex).DockLine = intLine
                    Dim objBar As ToolBar = lstOrdered(intIndex)
                    Dim objSize As Size = objBar.GetPreferredSize(Size.Empty)
                    Dim intBarWidth As Integer = objSize.Width
                    If objBar.Stretch Then intBarWidth = Math.Max(intWidth - intLeft - 2, objSize.Width)
                    objBar.SetBounds(intLeft, intTop, intBarWidth, objSize.Height)
                    intLeft += intBarWidth + 2
                    intRowHeight = Math.Max(intRowHeight, objSize.Height)
                    intIndex += 1
                End While
                intTop += intRowHeight
            End While

            If Dock = DockStyle.Left OrElse Dock = DockStyle.Right Then
                If Controls.Count = 0 AndAlso Width <> 0 Then Width = 0
            ElseIf Height <> intTop Then
                Height = intTop
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Knows the bar containers of a form. Its layout string records, for every bar, its container,
    ''' row, order and visibility.
    ''' </summary>
    Public Class SandBarManager
        Inherits Component

        Friend ReadOnly Containers As New List(Of ToolBarContainer)
        Private mobjOwnerForm As Form
        Private mblnEnableContextMenu As Boolean = True
        Private mobjRenderer As ToolStripRenderer

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Property OwnerForm() As Form
            Get
                Return mobjOwnerForm
            End Get
            Set(ByVal value As Form)
                mobjOwnerForm = value
            End Set
        End Property

        Public Property EnableContextMenu() As Boolean
            Get
                Return mblnEnableContextMenu
            End Get
            Set(ByVal value As Boolean)
                mblnEnableContextMenu = value
            End Set
        End Property

        Public Property Renderer() As ToolStripRenderer
            Get
                Return mobjRenderer
            End Get
            Set(ByVal value As ToolStripRenderer)
                mobjRenderer = value
            End Set
        End Property

        Private Function LiveContainers() As List(Of ToolBarContainer)
            Return Containers.Where(Function(c) Not c.IsDisposed).ToList()
        End Function

        Public Function GetToolBars() As ToolBar()
            Dim lstBars As New List(Of ToolBar)
            For Each objContainer As ToolBarContainer In LiveContainers()
                For Each objControl As Control In objContainer.Controls
                    If TypeOf objControl Is ToolBar Then lstBars.Add(CType(objControl, ToolBar))
                Next
            Next
            Return lstBars.ToArray()
        End Function

        Public Function GetLayout() As String
            Dim xmlLayout As New XElement("SandBarLayout")
            For Each objContainer As ToolBarContainer In LiveContainers()
                For Each objControl As Control In objContainer.Controls
                    Dim xmlBar As New XElement("Bar",
                                               New XAttribute("Name", objControl.Name),
                                               New XAttribute("Container", objContainer.Guid.ToString()),
                                               New XAttribute("Visible", ToolBarContainer.IsShown(objControl)))
                    If TypeOf objControl Is ToolBar Then
                        Dim objBar As ToolBar = CType(objControl, ToolBar)
                        xmlBar.Add(New XAttribute("Guid", objBar.Guid.ToString()),
                                   New XAttribute("DockLine", objBar.DockLine),
                                   New XAttribute("DockOffset", objBar.DockOffset))
                    ElseIf TypeOf objControl Is MenuBar Then
                        xmlBar.Add(New XAttribute("Guid", CType(objControl, MenuBar).Guid.ToString()))
                    End If
                    xmlLayout.Add(xmlBar)
                Next
            Next
            Return xmlLayout.ToString()
        End Function

        Public Sub SetLayout(ByVal Layout As String)
            If String.IsNullOrEmpty(Layout) Then Return
            Dim xmlLayout As XElement = XElement.Parse(Layout)
            Dim lstContainers As List(Of ToolBarContainer) = LiveContainers()
            For Each xmlBar As XElement In xmlLayout.Elements("Bar")
                Dim strName As String = CStr(xmlBar.Attribute("Name"))
                Dim strGuid As String = CStr(xmlBar.Attribute("Guid"))
                Dim objBar As Control = Nothing
                ' Bars are found by name first, as several bars may share one Guid.
                For Each objContainer As ToolBarContainer In lstContainers
                    For Each objControl As Control In objContainer.Controls
                        If Not String.IsNullOrEmpty(strName) AndAlso objControl.Name = strName Then objBar = objControl
                    Next
                Next
                If objBar Is Nothing AndAlso Not String.IsNullOrEmpty(strGuid) Then
                    objBar = GetToolBars().FirstOrDefault(Function(b) b.Guid.ToString() = strGuid)
                End If
                If objBar Is Nothing Then Continue For

                Dim objTarget As ToolBarContainer = lstContainers.FirstOrDefault(Function(c) c.Guid.ToString() = CStr(xmlBar.Attribute("Container")))
                If objTarget IsNot Nothing AndAlso objBar.Parent IsNot objTarget Then objTarget.Controls.Add(objBar)
                If TypeOf objBar Is ToolBar Then
                    CType(objBar, ToolBar).DockLine = CInt(xmlBar.Attribute("DockLine"))
                    CType(objBar, ToolBar).DockOffset = CInt(xmlBar.Attribute("DockOffset"))
                End If
                objBar.Visible = CBool(xmlBar.Attribute("Visible"))
            Next
        End Sub

    End Class

    ''' <summary>The Office-like look of the bars.</summary>
    Public Class WhidbeyRenderer
        Inherits ToolStripProfessionalRenderer
    End Class

End Namespace
