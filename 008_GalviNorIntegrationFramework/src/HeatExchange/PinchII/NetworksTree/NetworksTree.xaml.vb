Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Util.Form.WPF

Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Namespace HeatExchange.PinchII.NetworksTree

Partial Public Class ag : Inherits UserControl : Implements IDisposable

#Region " Class Variables & Properties "

    Private _Controller As PinchIIController
    Private _DisposedValue As Boolean
    ''' <summary>
    ''' GUIDs of networks whose nodes were open at the last refresh. Nodes are rebuilt as new
    ''' objects on every update, so open state is matched by GUID rather than by node.
    ''' </summary>
    Private _ExpandedNetworks As New List(Of Guid)
    Private _Model As PinchIIModel

#End Region

#Region "   Class Constructors and Destructors   "

    Public Sub New(ByVal controller As PinchIIController, ByVal model As PinchIIModel)
        MyBase.New()

        Me.InitializeComponent()

        _Controller = controller
        _Model = model

        Me.AddEventHandlers()
        Me.UpdateNetworks()
        ' doing this here takes care of the case when there are a 0 networks.
        Me.DataContext = Me
    End Sub

#End Region

#Region "   Class Methods   "

    Private Sub AddNetwork()

        If _Controller Is Nothing Then Return

        ' Show a new network wizard.
        _Controller.ShowNewNetworkWizard()
    End Sub

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not _DisposedValue Then
            ' Handlers are removed whether or not disposing is set. The controller is disposed
            ' only on an explicit Dispose, while the model is disposed in both cases.
            Me.RemoveEventHandlers()

            If disposing Then
                If _Controller IsNot Nothing Then _Controller.Dispose()
            End If

            ' Dispose the model being held
            If _Model IsNot Nothing Then _Model.Dispose()

            _Model = Nothing
            _ExpandedNetworks = Nothing

            _Controller = Nothing
        End If
        ' Set after the first pass so any later call does nothing.
        _DisposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private Sub ExpandsNetworks(ByVal node As TreeViewItem)
        Dim network As ANetwork = TryCast(node.Header, ANetwork)
        If network IsNot Nothing AndAlso _ExpandedNetworks.Contains(network.GUID) Then node.IsExpanded = True

        ' Next, determine if this nodes children should be expanded,
        ' if they were expanded when the tree was refreshed.
        For Each child As TreeViewItem In node.Items
            ' Recurses so nested retrofit nodes are restored along with their parents.
            ExpandsNetworks(child)
        Next
    End Sub

    ''' <summary>
    ''' Depth-first walk that returns the GUID of each expanded node holding a network, with the
    ''' parent listed before its children.
    ''' </summary>
    Private Function GetExpandedNetworkIds(ByVal node As TreeViewItem) As List(Of Guid)
        Dim IDs As New List(Of Guid)
        If node.IsExpanded Then
            Dim selectedNetwork As ANetwork = TryCast(node.Header, ANetwork)
            If selectedNetwork IsNot Nothing Then IDs.Add(selectedNetwork.GUID)
        End If

        For Each child As TreeViewItem In node.Items
            IDs.AddRange(GetExpandedNetworkIds(child))
        Next

        Return IDs
    End Function

    Private Function GetSelectedNetwork() As ANetwork
        Dim item As TreeViewItem = GetSelectedTreeViewItem()

        If item Is Nothing Then Return Nothing
        Return TryCast(item.Header, ANetwork)
    End Function

    Private Function GetSelectedTreeViewItem() As TreeViewItem
        ' Nodes are added directly as TreeViewItems, not through ItemsSource, so SelectedItem is
        ' the node itself and its Header is the network.
        Return TryCast(Me.NetworksTree.SelectedItem, TreeViewItem)
    End Function

    Private Function PopulateTreeViewItem(ByVal network As ANetwork) As TreeViewItem
        If network Is Nothing Then Return Nothing

        ' Create a new node in the tree for this network
        Dim networkNode As New TreeViewItem With {
            .Header = network
        }

        Dim networkTreeItem As TreeViewItem = networkNode

        ' If the network is a design network, check for attached retrofit networks.
        If TypeOf network Is ADesignNetwork Then
            ' Each design network scans the whole equipment list for retrofits that point back to
            ' its GUID.
            Dim retrofitNetworks = _Model.Equipments
            For Each equipment As ANetwork In retrofitNetworks
                ' Check to make sure the network in the list of networks is in fact a retrofit.
                Dim retrofitNetwork As RetrofitNetwork = TryCast(equipment, RetrofitNetwork)
                If retrofitNetwork Is Nothing Then Continue For

                ' We then check that the retrofit network being checked is indeed based on the design network being processed.
                If retrofitNetwork.InitialNetworkId <> network.GUID Then Continue For

                ' We then add the retrofit network as a child of the processed design network
                networkTreeItem.Items.Add(PopulateTreeViewItem(retrofitNetwork))
            Next
        End If

        ' Children are sorted the same way as root nodes, by comparing the network objects held in
        ' Header.
        networkTreeItem.Items.SortDescriptions.Clear()
        networkTreeItem.Items.SortDescriptions.Add(New SortDescription("Header", ListSortDirection.Ascending))
        Return networkTreeItem
    End Function

    ''' <summary>
    ''' Maintain the expanded state of the tree view when it is updated.
    ''' </summary>
    Private Sub RefreshExpandedNetworks()
        ' iterate the tree, expand each item that should be expanded.
        For Each child As TreeViewItem In Me.NetworksTree.Items
            ExpandsNetworks(child)
        Next
    End Sub

    Private Sub RemoveSelectedNetwork()
        If _Model Is Nothing Then Return

        Dim network As ANetwork = GetSelectedNetwork()

        If network Is Nothing Then Return

        ' Deletion is keyed by GUID; the tree is rebuilt by the model-changed handler.
        _Controller.Delete(network.GUID)
    End Sub

    Private Sub UpdateExpandedNetworkIds()
        ' Make sure the expanded network ids are initialized.
        If _ExpandedNetworks Is Nothing Then _ExpandedNetworks = New List(Of Guid)

        ' Need to clear the network IDs so we don't
        ' get an exception trying to add an existing ID.
        _ExpandedNetworks.Clear()

        ' Make sure the correct networks are expanded, by using the guid to match them up.
        For Each child As TreeViewItem In Me.NetworksTree.Items
            ' Collects open IDs from every root subtree into one list.
            _ExpandedNetworks.AddRange(GetExpandedNetworkIds(child))
        Next
    End Sub

    ''' <summary>
    ''' Helper method for clearing the selection on a tree.
    ''' </summary>
    ''' <param name="treeView">The tree to clear.</param>
    Public Shared Sub ClearSelection(ByVal treeView As TreeView)
        If treeView Is Nothing Then Return
        ClearSelection(treeView.Items, treeView.ItemContainerGenerator)
    End Sub

    ''' <summary>
    ''' Helper method for clearing the selection of a tree node.
    ''' </summary>
    ''' <param name="collection">The item collection to iterate.</param>
    ''' <param name="generator">The container generator for the collection.</param>
    Private Shared Sub ClearSelection(ByVal collection As ItemCollection, ByVal generator As ItemContainerGenerator)
        If collection Is Nothing Or generator Is Nothing Then Return
        For i = 0 To collection.Count - 1
            ' ContainerFromIndex returns Nothing for an index with no generated container, and
            ' those entries are skipped.
            Dim itm As TreeViewItem = CType(generator.ContainerFromIndex(i), TreeViewItem)
            If itm IsNot Nothing Then
                ' Children are cleared before their parent, so no node below keeps a selection.
                ClearSelection(itm.Items, itm.ItemContainerGenerator)
                'Deselects node
                itm.IsSelected = False
                'Unbinds node from model item
                itm.DataContext = Nothing
            End If
        Next
    End Sub

    Private Sub UpdateNetworks()
        ' Nothing to show without a model and its networks.
        If _Model Is Nothing Then
            Return
        End If
        ' With no model or equipment list, the tree keeps whatever items it already shows.
        If _Model.Equipments Is Nothing Then
            Return
        End If

        ' Save which nodes are open before the tree is cleared, because the saved state is read
        ' from the current nodes' IsExpanded flags. Once the items are removed there is nothing
        ' left to read.
        UpdateExpandedNetworkIds()

        ' Clear the selection of the tree before its items are removed.
        ClearSelection(Me.NetworksTree)

        ' remove all the root level items.
        Me.NetworksTree.Items.Clear()

        ' Only original and targeting networks become root nodes. Retrofits appear only as
        ' children of the design network named by their InitialNetworkId.
        For Each networkInModel As ANetwork In _Model.Equipments
            If TypeOf networkInModel IsNot OriginalNetwork AndAlso
               TypeOf networkInModel IsNot TargetingNetwork Then Continue For

            Me.NetworksTree.Items.Add(PopulateTreeViewItem(networkInModel))
        Next

        ' The root collection survives across updates, so old sort descriptions are cleared first
        ' to avoid stacking duplicates. Sorting compares the Header values, which are the network
        ' objects themselves.
        Me.NetworksTree.Items.SortDescriptions.Clear()
        Me.NetworksTree.Items.SortDescriptions.Add(New SortDescription("Header", ListSortDirection.Ascending))

        ' Expand all the networks that were previously expanded.
        For Each child As TreeViewItem In Me.NetworksTree.Items
            Dim selectedNetwork As ANetwork = TryCast(child.Header, ANetwork)
            If selectedNetwork Is Nothing Then Continue For

            If _ExpandedNetworks.Contains(selectedNetwork.GUID) Then child.IsExpanded = True
        Next

        ' Reopen saved nodes at every depth, including retrofit children nested under design
        ' networks.
        RefreshExpandedNetworks()
    End Sub

#End Region

#Region "   Event Handlers   "

    Private Sub HandleDesignComparisonsClick(ByVal sender As Object, ByVal e As RoutedEventArgs)
        _Controller.ShowDesignComparisons()
    End Sub

    Private Sub AddEventHandlers()
        If _Model IsNot Nothing Then AddHandler DirectCast(_Model, IEquipmentsModel).EquipmentUpdated, AddressOf HandleModelChanged
    End Sub

    Private Sub RemoveEventHandlers()
        If _Model IsNot Nothing Then RemoveHandler DirectCast(_Model, IEquipmentsModel).EquipmentUpdated, AddressOf HandleModelChanged
    End Sub

    Private Sub HandleModelChanged(ByVal sender As Object, ByVal e As EquipmentChangedEventArgs)
        UpdateNetworks()
    End Sub

    Private Sub HandleNetworksTreeDoubleClick(ByVal sender As Object, ByVal e As MouseButtonEventArgs)
        Dim network = GetSelectedNetwork()

        If network IsNot Nothing Then
            ' Show the wait cursor while the controller opens the network.
            Mouse.OverrideCursor = Cursors.Wait
            _Controller.ShowEquipment(network.Name)
            Mouse.OverrideCursor = Nothing
        End If

        e.Handled = True
    End Sub

    Private Sub HandleNetworksTreeRightClick(ByVal sender As Object, ByVal e As MouseButtonEventArgs)
        Dim obj As DependencyObject = CType(e.OriginalSource, DependencyObject)
        'Need to use the VisualTreeUtility method,
        'because of the polymorphism of the tree.
        Dim tvi As TreeViewItem = CType(WpfHelper.VisualUpwardSearch(Of TreeViewItem)(obj), TreeViewItem)
        If tvi Is Nothing Then Return
        tvi.Focus()
        e.Handled = True
    End Sub

    Private Sub HandleNetworksTreeSelectedItemChanged(ByVal sender As Object, ByVal e As RoutedPropertyChangedEventArgs(Of Object))
        Dim selected As TreeViewItem = TryCast(Me.NetworksTree.SelectedItem, TreeViewItem)
        If selected Is Nothing Then
            TreeViewContextMenu.DataContext = Nothing
        Else
            ' The header (the model object) is
            ' the data Context of the context menu.
            TreeViewContextMenu.DataContext = selected.Header
        End If
    End Sub

    Private Sub HandleDeleteNetworkCommandCanExecute(ByVal sender As Object, ByVal e As CanExecuteRoutedEventArgs)
        ' If the tree is not yet available, CanExecute stays at its default of false.
        If Me.NetworksTree Is Nothing Then Return
        If Me.NetworksTree.SelectedItem Is Nothing Then
            e.CanExecute = False
        Else
            e.CanExecute = True
        End If
    End Sub

    Private Sub HandleDeleteNetworkCommandExecuted(ByVal sender As Object, ByVal e As ExecutedRoutedEventArgs)
        RemoveSelectedNetwork()
    End Sub

    Private Sub HandleDuplicateNetworkCommandCanExecute(ByVal sender As Object, ByVal e As CanExecuteRoutedEventArgs)
        If Me.NetworksTree Is Nothing Then Return
        If Me.NetworksTree.SelectedItem Is Nothing Then
            e.CanExecute = False
        Else
            e.CanExecute = True
        End If
    End Sub

    Private Sub HandleDuplicateNetworkCommandExecuted(ByVal sender As Object, ByVal e As ExecutedRoutedEventArgs)
        If _Controller Is Nothing Then Return

        _Controller.DuplicateNetwork(Me.GetSelectedNetwork())
    End Sub

    Private Sub HandleImportNetworkCommandExecuted(ByVal sender As Object, ByVal e As ExecutedRoutedEventArgs)
        _Controller.ShowImportationDialog()
    End Sub

    Private Sub HandleLockNetworkCommandCanExecute(ByVal sender As Object, ByVal e As CanExecuteRoutedEventArgs)
        Dim network As ANetwork = GetSelectedNetwork()

        If network Is Nothing Then
            e.CanExecute = False
        Else
            ' Can't lock an already-locked network.
            If network.IsLocked Then
                e.CanExecute = False
            Else
                ' Only balanced networks can be locked.
                If network.Balanced() Then
                    e.CanExecute = True
                Else
                    e.CanExecute = False
                End If
            End If
        End If
    End Sub

    Private Sub HandleLockNetworkCommandExecuted(ByVal sender As Object, ByVal e As ExecutedRoutedEventArgs)
        If _Controller Is Nothing Then Return

        Dim network As ANetwork = GetSelectedNetwork()

        ' The lock is applied only to design networks; other network types are ignored.
        If TypeOf network Is ADesignNetwork Then
            _Controller.LockNetwork(CType(network, ADesignNetwork))
        End If
    End Sub

    Private Sub HandleNewNetworkCommandExecuted(ByVal sender As Object, ByVal e As ExecutedRoutedEventArgs)
        AddNetwork()
    End Sub

    Private Sub HandleOpenNetworkCommandExecute(ByVal sender As Object, ByVal e As ExecutedRoutedEventArgs)
        Dim network As ANetwork = GetSelectedNetwork()
        If network Is Nothing Then Return
        _Controller.ShowEquipment(network.Name)
    End Sub

    Private Sub HandleOpenNetworkCommandCanExecute(ByVal sender As Object, ByVal e As CanExecuteRoutedEventArgs)
        If GetSelectedNetwork() Is Nothing Then
            e.CanExecute = False
        Else
            e.CanExecute = True
        End If
    End Sub

    Private Sub HandleRenameNetworkCommandExecuted(ByVal sender As Object, ByVal e As ExecutedRoutedEventArgs)
        Dim network As ANetwork = GetSelectedNetwork()
        If network Is Nothing Then Return

        _Controller.Rename(network.Name)
    End Sub
    Private Sub HandleUnlockNetworkCommandCanExecute(ByVal sender As Object, ByVal e As CanExecuteRoutedEventArgs)
        Dim network As ANetwork = GetSelectedNetwork()

        If network Is Nothing Then
            e.CanExecute = False
        Else
            If Not network.IsLocked Then
                e.CanExecute = False
            Else
                e.CanExecute = True
            End If
        End If
    End Sub

    Private Sub HandleUnlockNetworkCommandExecuted(ByVal sender As Object, ByVal e As ExecutedRoutedEventArgs)
        If _Controller Is Nothing Then Return

        _Controller.UnlockNetwork(CType(GetSelectedNetwork(), ADesignNetwork))

        ' Rebuild the tree so the unlocked state is shown, keeping open nodes open.
        UpdateNetworks()
    End Sub

    Private Sub HandlePrintNetworkCommandExecuted(ByVal sender As Object, ByVal e As ExecutedRoutedEventArgs)
        If _Controller Is Nothing Then Return
        Dim network = GetSelectedNetwork()
        If network Is Nothing Then Return
        _Controller.ShowEquipmentPdfReport(network.Name)
    End Sub

    Private Sub HandlePrintNetworkCommandCanExecute(ByVal sender As Object, ByVal e As CanExecuteRoutedEventArgs)
        ' Without a controller, CanExecute stays false.
        If _Controller Is Nothing Then Return
        ' We can print any selected network - let the controller figure out what kind of report to show.
        If GetSelectedNetwork() Is Nothing Then Return

        e.CanExecute = True
    End Sub

    Private Sub HandleShowPDFNetworkCommandExecuted(ByVal sender As Object, ByVal e As ExecutedRoutedEventArgs)
        If _Controller Is Nothing Then Return
        Dim network = GetSelectedNetwork()
        If network Is Nothing Then Return
        _Controller.ShowEquipmentPdfReport(network.Name)
    End Sub

    Private Sub HandleShowPDFNetworkCommandCanExecute(ByVal sender As Object, ByVal e As CanExecuteRoutedEventArgs)
        ' Without a controller, CanExecute stays false.
        If _Controller Is Nothing Then Return
        ' We can print any selected network - let the controller figure out what kind of report to show.
        If GetSelectedNetwork() Is Nothing Then Return

        e.CanExecute = True
    End Sub

    Private Sub HandleCopyAsNewRootCommandCanExecute(ByVal sender As Object, ByVal e As CanExecuteRoutedEventArgs)
        If GetSelectedNetwork() Is Nothing Then
            e.CanExecute = False
        Else
            e.CanExecute = True
        End If
    End Sub

    Private Sub HandleCopyAsNewRootCommandExecuted(ByVal sender As Object, ByVal e As ExecutedRoutedEventArgs)
        If _Controller Is Nothing Then Return
        _Controller.CopyAsNewRoot(GetSelectedNetwork())
    End Sub

    Private Sub Button_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Dim network As ANetwork = _Controller.Model.Networks(0)
        _Controller.Delete(network.GUID)
    End Sub

    Private Sub HandleTreeViewItemMouseUp(ByVal sender As Object, ByVal e As MouseButtonEventArgs)
        If e.ButtonState <> MouseButtonState.Released Then
            ' The button was not released.
            Return
        ElseIf e.ChangedButton <> MouseButton.Left Then
            ' It was released, but with the wrong button.
            Return
        End If
        ' We got a release with the left button.
        Dim item As TreeViewItem = CType(Me.NetworksTree.SelectedItem, TreeViewItem)
        If item Is Nothing Then Return

        ' Toggle its expanded state:
        ' if it is expanded, collapse it,
        ' else expand its subtree.
        If item.IsExpanded Then
            item.IsExpanded = False
            Return
        End If
        ' Opens every descendant level, not just the first.
        item.ExpandSubtree()
    End Sub

#End Region

End Class

End Namespace
