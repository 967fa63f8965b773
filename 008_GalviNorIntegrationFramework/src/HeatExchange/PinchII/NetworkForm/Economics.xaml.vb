' Code-behind for a WPF view that edits the economics of a heat-exchange network: its capital
' costs, its utility streams, and a matrix that assigns a capital cost to each cold/hot stream
' pair. The constructor takes the network's EconomicsTool, fills the utility list and the matrix
' through UpdateNetwork, and binds the view to itself. Changes flow both ways. Events from the
' EconomicsTool and the network rebuild the lists, the matrix or the read-only state, while combo
' box and button handlers write assignments back into EconomicsTool.ExchangerCosts. Handlers are
' detached before each rebuild and reattached after it, and the _IsUpdating and _IsApplyingToAll
' flags stop handlers from reacting to changes the view makes itself.
Imports System.ComponentModel
Imports System.Windows.Controls
Imports System.Collections.Specialized
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Util.Form
Imports MatrixLib.Matrix
Imports GalviNor.Util.Collections
Imports GalviNor.CustomControls
Imports System.Windows
Namespace HeatExchange.PinchII.NetworkForm
    Partial Public Class Economics
        Implements INotifyPropertyChanged, IDisposable, INetworkView

#Region "Members"

        Private _DisposedValue As Boolean
        ''' <summary>
        ''' True only while HandleApplyAllClicked runs; during that time, property changes from the
        ''' EconomicsTool do not trigger a full UpdateNetwork.
        ''' </summary>
        Private _IsApplyingToAll As Boolean = False
        ''' <summary>
        ''' True while UpdateNetwork rebuilds the view, so HandleSelectionChanged ignores combo
        ''' boxes filling in and does not write those values into ExchangerCosts.
        ''' </summary>
        Private _IsUpdating As Boolean = False
        Private _Network As ANetwork
        Private _UnitManager As PinchIIUnitManager
        Private _EconomicsMatrix As EconomicsMatrix
        Private _UtilityStreams As CustomObservableCollection(Of UtilityStream)
        ''' <summary>
        ''' Dependency property backing EconomicsTool so XAML bindings can reach the tool; it is
        ''' registered without a default, so it reads Nothing until the constructor sets it.
        ''' </summary>
        Private Shared ReadOnly EconomicsToolProperty As DependencyProperty = DependencyProperty.Register("EconomicsTool", GetType(EconomicsTool), GetType(Economics))

#End Region 'Members

#Region "Event Handlers"

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#End Region 'Event Handlers

#Region "Properties"

        Public ReadOnly Property Network As ANetwork
            Get
                Return _Network
            End Get
        End Property

        Public ReadOnly Property UtilityStreams As CustomObservableCollection(Of UtilityStream)
            Get
                Return Me._UtilityStreams
            End Get
        End Property


#Region "Shared Properties"

        Private Property EconomicsTool As EconomicsTool
            Get
                Return CType(GetValue(EconomicsToolProperty), EconomicsTool)
            End Get
            Set(ByVal value As EconomicsTool)
                SetValue(EconomicsToolProperty, value)
            End Set
        End Property
#End Region 'Shared Properties

        Private Property EconomicMatrix As EconomicsMatrix
            Get
                Return _EconomicsMatrix
            End Get
            Set(value As EconomicsMatrix)
                _EconomicsMatrix = value
            End Set
        End Property
#End Region 'Properties

        Public ReadOnly Property MatrixItems As IEnumerable(Of MatrixItemBase)
            Get
                ' Handed out again after each UpdateMatrixItems, which raises a change for this
                ' name once a new matrix is built.
                Return EconomicMatrix.MatrixItems
            End Get
        End Property

        Public ReadOnly Property UnitManager As PinchIIUnitManager
            Get
                Return _UnitManager
            End Get
        End Property

        Public ReadOnly Property IsReadOnly As Boolean
            Get
                ' A missing or locked network makes the view read-only;
                ' HandleNetworkPropertyChanged re-raises this property after any network property
                ' change.
                If Network Is Nothing Then Return True
                If Network.IsLocked Then Return True
                Return False
            End Get
        End Property

#Region "Constructor"
        Public Sub New(ByVal network As ADesignNetwork, unitManager As PinchIIUnitManager)
            InitializeComponent()
            _UnitManager = unitManager
            ' EconomicsTool and _Network must both be set before UpdateNetwork, which reads them
            ' and hooks their events.
            EconomicsTool = network.EconomicsTool
            _Network = network
            _UtilityStreams = New CustomObservableCollection(Of UtilityStream)
            UpdateNetwork(network)
            ' The view is its own binding source, so XAML binds to the properties declared here.
            Me.DataContext = Me
            ' UpdateNetwork has already attached the handlers; AddEventHandlers removes them
            ' first, so this call does not attach them a second time.
            AddEventHandlers()
            ' Fills ComboAll once at start, because CollectionChanged only fires on later changes;
            ' the handler ignores its arguments, so Nothing is passed.
            HandleCapitalCostsCollectionChanged(Nothing, Nothing)
        End Sub
#End Region 'Constructor

#Region "Methods"

#Region "Public"

        Private Sub AddEventHandlers() Implements INetworkView.AddEventHandlers
            ' Removing before adding keeps each handler attached once, however often this runs; in
            ' VB, RemoveHandler on a delegate that is not attached does nothing.
            RemoveEventHandlers()
            If EconomicsTool IsNot Nothing Then
                AddHandler EconomicsTool.PropertyChanged, AddressOf HandleEconomicsToolPropertyChanged
                AddHandler EconomicsTool.RemovedCapitalCost, AddressOf HandleRemovedCapitalCost
                AddHandler EconomicsTool.CapitalCosts.CollectionChanged, AddressOf HandleCapitalCostsCollectionChanged
            End If
            If Network IsNot Nothing Then
                AddHandler Network.PropertyChanged, AddressOf HandleNetworkPropertyChanged
                AddHandler Network.NetworkItems.CollectionChanged, AddressOf HandleNetworkItemsCollectionChanged
            End If
        End Sub

        Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
            If Not Me._DisposedValue Then
                If disposing Then
                    RemoveEventHandlers()
                    If EconomicMatrix IsNot Nothing Then EconomicMatrix.Dispose()
                    If UtilityStreams IsNot Nothing Then UtilityStreams.Dispose()
                    ' The converter is looked up by key and disposed only if it is found and
                    ' implements IDisposable.
                    Dim Disposable As IDisposable = TryCast(TryFindResource("EnergyCostMultiConverter"), IDisposable)
                    If Disposable IsNot Nothing Then Disposable.Dispose()
                End If
                ' Cleared even when disposing is False, so the dependency property no longer holds
                ' the tool.
                EconomicsTool = Nothing
            End If
            Me._DisposedValue = True
        End Sub

        Public Overloads Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        Private Sub RemoveEventHandlers() Implements INetworkView.RemoveEventHandlers
            If EconomicsTool IsNot Nothing Then
                RemoveHandler EconomicsTool.PropertyChanged, AddressOf HandleEconomicsToolPropertyChanged
                RemoveHandler EconomicsTool.RemovedCapitalCost, AddressOf HandleRemovedCapitalCost
                RemoveHandler EconomicsTool.CapitalCosts.CollectionChanged, AddressOf HandleCapitalCostsCollectionChanged
            End If
            If Network IsNot Nothing Then
                RemoveHandler Network.PropertyChanged, AddressOf HandleNetworkPropertyChanged
                If Network.NetworkItems IsNot Nothing Then RemoveHandler Network.NetworkItems.CollectionChanged, AddressOf HandleNetworkItemsCollectionChanged
            End If
        End Sub

#End Region 'Public

#Region "Private"

        ''' <summary>
        ''' newNetwork is only tested for Nothing; the rebuild steps read the stored Network.
        ''' Handlers stay detached during the rebuild, so the clear-and-refill steps do not re-enter
        ''' them.
        ''' </summary>
        Private Sub UpdateNetwork(newNetwork As ANetwork)
            _IsUpdating = True
            RemoveEventHandlers()
            If newNetwork IsNot Nothing Then
                UpdateUtilityStreams()
                UpdateMatrixItems()
                ' The checkbox is inverted: checked means the factor is not calculated.
                ' HandleFinancialParametersCheckChanged maps it back the same way, so any write it
                ' makes here stores the value it already read.
                If (EconomicsTool.IsAnnualizationFactorCalculated) Then
                    cbAnnualization.IsChecked = False
                Else
                    cbAnnualization.IsChecked = True
                End If
            End If
            AddEventHandlers()
            _IsUpdating = False
        End Sub

        Private Sub UpdateUtilityStreams()
            UtilityStreams.Clear()
            ' The existing collection is refilled rather than replaced, so bindings to
            ' UtilityStreams keep the same instance.
            UtilityStreams.AddRange(Network.GetNetworkItems(Of UtilityStream)())
        End Sub

        Private Sub UpdateMatrixItems()
            ' The new matrix is built and announced before the old one is disposed, so the view
            ' moves to the new items first. The CType requires the network to be an
            ' OriginalNetwork, or it throws InvalidCastException.
            Dim OldMatrix As EconomicsMatrix = _EconomicsMatrix
            _EconomicsMatrix = New EconomicsMatrix(CType(Network, OriginalNetwork).EconomicsTool.GetEconomicsMatrixItems)
            RaisePropertyChanged("MatrixItems")
            If OldMatrix IsNot Nothing Then OldMatrix.Dispose()
        End Sub

        Private Sub RaisePropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

#Region "EventHandlers"

        ''' <summary>
        ''' Assigns the capital cost in the clicked button's Tag to every hot-stream entry of every
        ''' cold-stream line. Example: lines A{h1:c1, h2:c2} and B{h3:c1}, clicked with c3, become
        ''' A{h1:c3, h2:c3} and B{h3:c3}.
        ''' </summary>
        Private Sub HandleApplyAllClicked(sender As Object, e As RoutedEventArgs)
            _IsApplyingToAll = True
            Try
                Dim LineGUIDs As New List(Of Guid)
                Dim CurrentLineGUIDs As List(Of Guid) = Nothing
                Dim ExchangerCostList As SerializableDictionnaryList(Of Guid, Guid) = Nothing
                Dim ExchangerCostSerializableList As List(Of SerializableDictionnaryList(Of Guid, Guid)) = New List(Of SerializableDictionnaryList(Of Guid, Guid))
                Dim StopLooking As Boolean = True
                Dim SerializableDictionnariesArray() As SerializableDictionnaryList(Of Guid, Guid) = Nothing
                Dim GuidArray() As Guid = Nothing
                ' New lists are collected first because ExchangerCosts cannot change while it is
                ' enumerated; it is cleared and refilled afterwards.
                For Each ExchangerCostSerializableDictionnary As KeyValuePair(Of Guid, SerializableDictionnaryList(Of Guid, Guid)) In DirectCast(Network, OriginalNetwork).EconomicsTool.ExchangerCosts
                    CurrentLineGUIDs = New List(Of Guid)
                    ExchangerCostList = New SerializableDictionnaryList(Of Guid, Guid)
                    For Each CapitalCostUtilityPair As KeyValuePair(Of Guid, Guid) In ExchangerCostSerializableDictionnary.Value
                        CurrentLineGUIDs.Add(CapitalCostUtilityPair.Key)
                    Next
                    For Each CurrentLineGUID As Guid In CurrentLineGUIDs
                        ExchangerCostList.Add(CurrentLineGUID, DirectCast(DirectCast(sender, System.Windows.Controls.Button).Tag, CapitalCost).GUID)
                    Next
                    LineGUIDs.Add(ExchangerCostSerializableDictionnary.Key)
                    ExchangerCostSerializableList.Add(ExchangerCostList)
                Next
                DirectCast(Network, OriginalNetwork).EconomicsTool.ExchangerCosts.Clear()
                ' Each loop pass adds one key and one list, so the counts match and index i pairs
                ' each cold-stream key with its rebuilt list.
                If LineGUIDs.Count = ExchangerCostSerializableList.Count Then
                    SerializableDictionnariesArray = ExchangerCostSerializableList.ToArray
                    GuidArray = LineGUIDs.ToArray
                    For index As Integer = 0 To LineGUIDs.Count - 1
                        DirectCast(Network, OriginalNetwork).EconomicsTool.ExchangerCosts.Add(GuidArray(index), SerializableDictionnariesArray(index))
                    Next
                End If
                ' Indexes CapitalCosts(0), so at least one capital cost must exist. Any exception
                ' leaves the method through the empty Catch.
                EconomicMatrix.Synchronise(DirectCast(Network, OriginalNetwork).EconomicsTool.GetEconomicsMatrixItems, DirectCast(Network, OriginalNetwork).EconomicsTool.CapitalCosts(0))
            Catch ex As Exception

            End Try
            ' Reset outside the Try, so the flag clears even after an exception.
            _IsApplyingToAll = False
        End Sub


        ''' <summary>
        ''' Copies into a fresh List so ComboAll receives a new ItemsSource instance and refreshes.
        ''' </summary>
        Private Sub HandleCapitalCostsCollectionChanged(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            Dim NewSource As New List(Of CapitalCost)
            For Each element As CapitalCost In EconomicsTool.CapitalCosts
                NewSource.Add(element)
            Next
            ComboAll.ItemsSource = NewSource
        End Sub

        Private Sub HandleCapitalCostDeleteClick(sender As Object, e As RoutedEventArgs)
            Dim btn As System.Windows.Controls.Button = TryCast(sender, System.Windows.Controls.Button)
            If btn Is Nothing Then Exit Sub
            Dim CapitalCost As CapitalCost = TryCast(btn.Tag, CapitalCost)
            If CapitalCost Is Nothing Then Exit Sub
            ' A default capital cost cannot be deleted. Removing one raises CollectionChanged,
            ' which refreshes ComboAll.
            If CapitalCost.IsDefault Then Exit Sub
            If EconomicsTool.CapitalCosts.Contains(CapitalCost) Then
                EconomicsTool.CapitalCosts.Remove(CapitalCost)
            End If
        End Sub

        Private Sub HandleCapitalCostDataGridCopyToClipboard(sender As Object, e As RoutedEventArgs)
            dataGridCapitalCosts.CopyToClipBoard
        End Sub
        Private Sub HandleUtilityDataGridCopyToClipboard(sender As Object, e As RoutedEventArgs)
            UtilityDataGrid.CopyToClipBoard
        End Sub

        Private Sub HandleEconomicsToolPropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
            ' Apart from the apply-all case, any property change on the tool rebuilds the utility
            ' list, the matrix and the checkbox.
            If _IsApplyingToAll Then Exit Sub
            UpdateNetwork(Network)
        End Sub

        Private Sub HandleCapitalCostExportDataGridToImage(ByVal sender As Object, ByVal e As RoutedEventArgs)
            ClipBoardHelper.CopyFrameworkElementToClipboard(dataGridCapitalCosts)
        End Sub

        Private Sub HandleUtilityDataGridExportDataGridToImage(ByVal sender As Object, ByVal e As RoutedEventArgs)
            ClipBoardHelper.CopyFrameworkElementToClipboard(UtilityDataGrid)
        End Sub

        Private Sub HandleNetworkPropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
            ' BeginInvoke posts the notification to the UI dispatcher, so the network may raise
            ' its change from another thread.
            System.Windows.Application.Current.Dispatcher.BeginInvoke(Sub() Me.RaisePropertyChanged("IsReadOnly"))
        End Sub

        Private Sub HandleNetworkItemsCollectionChanged(ByVal sender As Object, ByVal e As CustomNotifyCollectionChangedEventArgs)
            ' Additions and removals refresh the utility list. A Reset whose ItemPropertyName is
            ' "Name" rebuilds the matrix so renamed streams show up; all other actions are
            ' ignored.
            If e.Action = NotifyCollectionChangedAction.Add Or e.Action = System.Collections.Specialized.NotifyCollectionChangedAction.Remove Then
                UpdateUtilityStreams()
            ElseIf e.Action = NotifyCollectionChangedAction.Reset Then
                If e.ItemPropertyName = "Name" Then
                    UpdateMatrixItems()
                End If
            End If
        End Sub

        Private Sub HandleSelectionChanged(sender As Object, e As SelectionChangedEventArgs)
            If _IsUpdating Then Exit Sub
            ' The combo box Tag holds the MatrixCellItem for its cell, whose Value is an
            ' EconomicsMatrixItem; these casts sit outside the Try, so a different sender or Tag
            ' throws.
            Dim item As Object = TryCast(sender, System.Windows.Controls.ComboBox).Tag
            Dim ColdStream As PinchStream = CType(CType(item, MatrixCellItem).Value, EconomicsMatrixItem).ColdStream
            Dim HotStream As PinchStream = CType(CType(item, MatrixCellItem).Value, EconomicsMatrixItem).HotStream
            Dim CapitalCost As CapitalCost = CType(CType(item, MatrixCellItem).Value, EconomicsMatrixItem).CapitalCost
            Try
                Dim TempExchanger As SerializableDictionnaryList(Of Guid, Guid) = Nothing
                Dim TempUtility As Guid
                If ColdStream Is Nothing Then Exit Sub
                ' A cell without a capital cost falls back to the first capital cost in the tool.
                If CapitalCost Is Nothing Then CapitalCost = CType(Network, OriginalNetwork).EconomicsTool.CapitalCosts(0)
                ' Finds the cold stream's line, then the hot stream's entry. The same cost leaves
                ' it unchanged; a different cost replaces the entry. Example: line C{h1:c1},
                ' choosing c2 for (C, h1), gives C{h1:c2}. If the hot stream is not in the line,
                ' the method exits without adding it.
                For Each element As KeyValuePair(Of Guid, SerializableDictionnaryList(Of Guid, Guid)) In CType(Network, OriginalNetwork).EconomicsTool.ExchangerCosts
                    If element.Key = ColdStream.GUID Then
                        For Each KeyValuepair As KeyValuePair(Of Guid, Guid) In element.Value
                            If KeyValuepair.Key = HotStream.GUID Then
                                If KeyValuepair.Value = CapitalCost.GUID Then
                                    Exit Sub
                                Else
                                    ' Removes the old entry before adding, since Add on a key that
                                    ' is already present may be rejected.
                                    element.Value.Remove(HotStream.GUID)
                                    element.Value.Add(HotStream.GUID, CapitalCost.GUID)
                                    Exit Sub
                                End If
                            End If
                        Next
                        Exit Sub
                    End If
                Next
            Catch ex As Exception

            End Try
        End Sub

        Private Sub HandleRemovedCapitalCost()
            ' The count guard makes sure CapitalCosts(0) exists before it is passed to
            ' Synchronise; ComboAll then returns to its first entry.
            If DirectCast(Network, OriginalNetwork).EconomicsTool.CapitalCosts.Count > 0 Then EconomicMatrix.Synchronise(DirectCast(Network, OriginalNetwork).EconomicsTool.GetEconomicsMatrixItems, DirectCast(Network, OriginalNetwork).EconomicsTool.CapitalCosts(0))
            ComboAll.SelectedIndex = 0
        End Sub

        Private Sub HandleFinancialParametersCheckChanged(sender As Object, e As System.Windows.RoutedEventArgs)
            ' GetValueOrDefault treats an indeterminate (Nothing) state as unchecked, which sets
            ' the factor to calculated. The resulting tool property change runs UpdateNetwork.
            If cbAnnualization.IsChecked.GetValueOrDefault Then
                EconomicsTool.IsAnnualizationFactorCalculated = False
            Else
                EconomicsTool.IsAnnualizationFactorCalculated = True
            End If
        End Sub

        Private Sub HandleCapitalCostQuestionMarkClick(sender As Object, e As System.Windows.RoutedEventArgs)
            ' The explanation popup stays open until HandleCapitalCostPopupCloseButtonClick sets
            ' IsOpen back to False.
            capitalCostPopup.IsOpen = True
        End Sub

        Private Sub HandleCapitalCostPopupCloseButtonClick(sender As Object, e As System.Windows.RoutedEventArgs)
            capitalCostPopup.IsOpen = False
        End Sub
#End Region 'EventHandlers
#End Region 'Private

#End Region 'Methods

    End Class

End Namespace
