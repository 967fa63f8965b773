Imports System.Windows.Forms
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Util.Form
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.BaseFramework.Reporting
Imports GalviNor.Integration.Framework.BaseFramework.Service


Namespace BaseFramework.Controller
<Xml.Serialization.XmlInclude(GetType(HeatExchange.PinchII.PinchIIController))> _
Partial Public MustInherit Class AUIController
    Inherits AMainControllerChild
    Implements IReportController
    Implements IUIToolboxController
    Implements IUITreeController
    Implements IUIController

    ''' <summary>
    ''' Names of the expanded tree nodes. ExpandTreeNodes reapplies them to the tree, and
    ''' RefreshExpandedTreeNodesList reloads them from the tree.
    ''' </summary>
    Protected marrExpandedTreeNodes As List(Of String)
    Protected mobjControllerToolBox As ucToolBox
    Protected mobjControllerTree As TreeView

    Protected mobjDockingManager As TD.SandDock.SandDockManager

    ''' <summary>
    ''' The documents and windows open in the main window's dock manager; none before the main window exists (a
    ''' controller used without the program's window, as the tests use it, has no forms to refresh).
    ''' </summary>
    Protected Function OpenDockControls() As TD.SandDock.DockControl()
        If mobjDockingManager Is Nothing Then Return New TD.SandDock.DockControl() {}
        Return mobjDockingManager.GetDockControls()
    End Function


#Region " Class Property Declarations "
    ''' <summary>
    ''' Return the 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    Public Property ExpandedTreeNodes() As List(Of String) Implements IUITreeController.ExpandedTreeNodes
        Get
            Return marrExpandedTreeNodes
        End Get
        Set(value As List(Of String))
            marrExpandedTreeNodes = value
        End Set
    End Property



#End Region

    ''' <summary>
    ''' Create the controller report
    ''' </summary>
    ''' <param name="Document"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public MustOverride Function BuildReport(ByRef Document As MigraDocCore.DocumentObjectModel.Document) As MigraDocCore.DocumentObjectModel.Document Implements IReportController.BuildReport
    Public MustOverride Function CreateControllerToolBox(Optional ByVal Reinitialize As Boolean = False) As ucToolBox Implements IUIToolboxController.CreateControllerToolBox
    Public MustOverride Function InitializeControllerTree() As Control Implements IUITreeController.InitializeControllerTree
    Public MustOverride Sub RefreshControllerToolBox() Implements IUIToolboxController.RefreshControllerToolBox
    Public MustOverride Sub ShowControllerTreeItem(ItemName As String, ItemType As String, OpenBeside As Boolean) Implements IUITreeController.ShowControllerTreeItem
    Public MustOverride Sub ToolBoxItem_Click(ItemName As String) Implements IUIToolboxController.ToolBoxItem_Click

    ''' <summary>
    ''' The expanded-node list starts empty, so ExpandTreeNodes always gets a list until Dispose
    ''' clears it.
    ''' </summary>
    Protected Sub New(ByRef MainController As BaseMainController)
        MyBase.New(MainController)
        marrExpandedTreeNodes = New List(Of String)()
    End Sub


#Region " Class Event Declarations "

    ''' <summary>
    ''' The 
    ''' </summary>
    ''' <remarks></remarks>
    Public Event ControllerTreeChanged() Implements IUITreeController.ControllerTreeChanged

#End Region

#Region " Class Method Declarations "

    ''' <summary>
    ''' Return the color theme in MainController
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ColorTheme() As ColorThemeType Implements IUIController.ColorTheme
        ' Falls back to Office2007Black when no main controller is attached, for example after
        ' Dispose has cleared _MainController.
        Return If(_MainController IsNot Nothing, _MainController.ColorTheme, ColorThemeType.Office2007Black)
    End Function

    ''' <summary>
    ''' Restore the expand state of the treeview 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ExpandTreeNodes() Implements IUITreeController.ExpandTreeNodes
        TreeViewHelper.ExpandNodes(mobjControllerTree, marrExpandedTreeNodes)
    End Sub

    ''' <summary>
    '''  Print ProjectReport to physical print device
    ''' </summary>
    ''' <remarks>Cannot be use using nunit due to MigraDoc function problems</remarks>
    Public Sub PrintReport() Implements IReportController.PrintReport
        ' Does nothing when no main controller is attached. The same guard is used in
        ' ShowPdfReport.
        If (_MainController Is Nothing) Then Return
        _MainController.PrintReport(enumReportType.ProjectReport, "")
    End Sub

    ''' <summary>
    ''' Raise the ControllerTreeChanged event.
    ''' Must be called when add/delete node from the treeview.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub RaiseControllerTreeChanged()
        RaiseEvent ControllerTreeChanged()
    End Sub

    Public Sub RefreshExpandedTreeNodesList(sender As Object, e As TreeViewEventArgs) Implements IUITreeController.RefreshExpandedTreeNodesList
        ' Replaces the whole list instead of merging into it, so the list matches the tree as it
        ' was at the last event. Its signature fits a TreeViewEventArgs handler.
        marrExpandedTreeNodes = TreeViewHelper.ListExpandedNodes(mobjControllerTree)
    End Sub

    ''' <summary>
    ''' Event-handler overload. It returns without action unless a tree is attached, a node is
    ''' selected and that node's Tag is a String.
    ''' </summary>
    Public Sub ShowControllerTreeItem(sender As Object, e As EventArgs) Implements IUITreeController.ShowControllerTreeItem

        'Check if linked to a windows form
        If (mobjControllerTree Is Nothing) Then Return
        If (mobjControllerTree.SelectedNode Is Nothing) Then Return
        ' The Tag string becomes ItemType and the node text becomes ItemName. Items are never
        ' opened beside from here.
        If Not (TypeOf (mobjControllerTree.SelectedNode.Tag) Is String) Then Return

        'Show the selected item in the controller tree
        ShowControllerTreeItem(mobjControllerTree.SelectedNode.Text, mobjControllerTree.SelectedNode.Tag.ToString(), False)

    End Sub

    ''' <summary>
    ''' Display ProjectReport in a PDF document
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowPdfReport() Implements IReportController.ShowPdfReport
        If (_MainController Is Nothing) Then Return
        _MainController.ShowPdfReport(enumReportType.ProjectReport, "")
    End Sub

#End Region

    ''' <summary>
    ''' Drops the controller tree as soon as the main controller starts deserializing.
    ''' </summary>
    Protected Overrides Sub OnMainControllerDeserializing(sender As Object, e As EventArgs)
        DestroyControllerTree()
    End Sub

    ''' <summary>
    ''' Empties the controller tree and lets InitializeControllerTree build the next one.
    ''' </summary>
    Protected Sub DestroyControllerTree()
        If mobjControllerTree Is Nothing Then Return
        mobjControllerTree.Nodes.Clear()
        mobjControllerTree = Nothing
    End Sub

#Region " IDisposable Support "


    ''' <summary>
    ''' flag for ensuring Dispose logic is performed only once
    ''' </summary>
    Private Disposed As Boolean = False

    ''' <summary>
    ''' Dispose the object
    ''' </summary>
    ''' <param name="disposing"><b>True</b> to release both managed and unmanaged resources; False to release only unmanaged resources.</param>
    Protected Overrides Sub Dispose(disposing As Boolean)
        'Do nothing if the object has already been disposed
        If Disposed Then Return

        ' Handlers are removed only on an explicit Dispose call, not when disposing is False.
        If (disposing) Then
            'Remove all event handlers from nested object to prevent memory leak
            Me.RemoveEventHandlers()
        End If

        ' References are cleared on both paths. With _MainController cleared, ColorTheme,
        ' PrintReport and ShowPdfReport take their no-controller paths.
        marrExpandedTreeNodes = Nothing
        mobjControllerToolBox = Nothing
        mobjControllerTree = Nothing
        mobjDockingManager = Nothing
        _MainController = Nothing
        
        MyBase.Dispose(disposing)
        ' The flag is set after the base dispose, so any repeated call returns at the guard above.
        Disposed = True
    End Sub

#End Region

End Class
End Namespace
