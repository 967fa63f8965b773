' Shows the process streams of a design network in an editable grid and keeps the grid and the
' network in step in both directions. The constructor fills _Streams from the network and
' subscribes to both sides. When the grid adds or removes a row, HandleStreamsCollectionChanged
' writes that change into Network. When the network adds or removes an item,
' HandleNetworkItemsCollectionChanged rebuilds the whole list through UpdateStreams. The flags
' _TableChanged, _IsUpdatingStreams and _IsManualEditCommmit stop each side from echoing the
' other's change back. Cell commits go through HandleCellEditEnding, which checks names for
' uniqueness and recalculates MCp or duty.
#Region "Imports"
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Controls
Imports System.Windows.Data
Imports GalviNor.CustomControls

Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Util.Form
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util.Collections

#End Region


Namespace HeatExchange.PinchII.NetworkForm
Partial Public Class StreamsTable
    Implements INetworkView
    Implements IStreamsTable
    Implements INotifyPropertyChanged

#Region "Class Memeber Declarations"

    ''' <summary>
    ''' Set at the end of Dispose(Boolean) so the managed cleanup runs at most once.
    ''' </summary>
    Private _DisposedValue As Boolean
    ''' <summary>
    ''' True while HandleCellEditEnding performs its own row commit. That commit can raise
    ''' CellEditEnding again, and this flag turns the nested call into a no-op.
    ''' HandleStreamsCollectionChanged also ignores collection changes while it is set.
    ''' </summary>
    Private _IsManualEditCommmit As Boolean
    ''' <summary>
    ''' Holds the SortMemberPath of the column being committed, such as "MCp" or "Duty", which
    ''' CalculateMCpOrDuty uses to choose the unknown. It is reset to empty after each commit, so
    ''' the Add path normally passes an empty header and nothing is recalculated.
    ''' </summary>
    Private _ModifiedCellHeader As String = ""
    ''' <summary>
    ''' Set while this control pushes a row change into Network, so the resulting NetworkItems
    ''' notification does not rebuild _Streams in the middle of the change.
    ''' </summary>
    Private _TableChanged As Boolean = False
    ''' <summary>
    ''' Set while UpdateStreams refills _Streams, so its Clear and AddRange are not written back to
    ''' the network as removals and additions.
    ''' </summary>
    Private _IsUpdatingStreams As Boolean = False



    ''' <summary>
    ''' Resource id of the duplicate-name message; the message is formatted with the rejected name.
    ''' </summary>
    Private Const STR_INVALID_NAME As Integer = 14136 'Le nom {0} est déjà utilisé par un autre courant, veuillez choisir entrer un nom unique

#End Region

#Region "Constructors"

    ''' <summary>
    ''' The fields must be assigned before AddEventHandlers runs, because it checks Network and
    ''' _Streams. UpdateStreams runs after the handlers are attached, and its own flag keeps the
    ''' initial fill from reaching the network. The DTMin column visibility is set once here;
    ''' HandlePropertyChanged updates it later.
    ''' </summary>
    Public Sub New(ByVal network As ADesignNetwork, ByVal unitManager As PinchIIUnitManager)
        InitializeComponent()
        DataContext = Me
        _UnitManager = unitManager
        _Network = network
        _Streams = New CustomObservableCollection(Of ProcessStreamGroup)
        AddEventHandlers()
        Me.UpdateStreams()
        DTMinCol.Visibility = Me.DTMinColumnVisibility

    End Sub

#End Region

#Region "Event Handlers Registration"

    ''' <summary>
    ''' Removes any existing subscriptions first, so calling this twice does not subscribe twice.
    ''' </summary>
    Private Sub AddEventHandlers() Implements INetworkView.AddEventHandlers
        RemoveEventHandlers()
        AddHandler Me.PropertyChanged, AddressOf HandlePropertyChanged
        If Network IsNot Nothing Then
            AddHandler Network.PropertyChanged, AddressOf HandleNetworkPropertyChanged
            AddHandler Network.NetworkItems.CollectionChanged, AddressOf HandleNetworkItemsCollectionChanged
        End If
        If _Streams IsNot Nothing Then
            AddHandler _Streams.CollectionChanged, AddressOf HandleStreamsCollectionChanged
        End If
    End Sub

    ''' <summary>
    ''' Works with a null Network or a null NetworkItems. Removing a handler that was never added
    ''' has no effect in .NET.
    ''' </summary>
    Private Sub RemoveEventHandlers() Implements INetworkView.RemoveEventHandlers
        RemoveHandler Me.PropertyChanged, AddressOf HandlePropertyChanged
        If Network IsNot Nothing Then
            RemoveHandler Network.PropertyChanged, AddressOf HandleNetworkPropertyChanged
            If Network.NetworkItems IsNot Nothing Then
                RemoveHandler Network.NetworkItems.CollectionChanged, AddressOf HandleNetworkItemsCollectionChanged
            End If
        End If
        If _Streams IsNot Nothing Then
            RemoveHandler _Streams.CollectionChanged, AddressOf HandleStreamsCollectionChanged
        End If
    End Sub

#End Region

#Region "IDisposable Support"
    ''' <summary>
    ''' Unsubscribes from the network and the collection, then disposes the collection and any
    ''' disposable converter resources.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not _DisposedValue Then
            If disposing Then
                RemoveEventHandlers()
                If _Streams IsNot Nothing Then
                    ' Errors from disposing or clearing the collection are swallowed, so the
                    ' converter resources below are still disposed.
                    Try
                        _Streams.Dispose()
                        _Streams.Clear()
                    Catch
                    End Try
                End If
                ' Looks up each resource by key. It is disposed only if it is found and implements
                ' IDisposable.
                DisposeResource("MeasureMultiConverterHighPrecision")
                DisposeResource("MeasureMultiConverterLowPrecision")
            End If
        End If

        ' This runs even when the control is already disposed and when disposing is False.
        Me.StreamsDataGrid = Nothing

        _DisposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private Sub DisposeResource(ByVal resourceName As String)
        Dim resource As IDisposable = TryCast(TryFindResource(resourceName), IDisposable)
        If (resource IsNot Nothing) Then resource.Dispose()
        resource = Nothing
    End Sub
#End Region


#Region "Interface Implementation IStreamTable"
    ''' <summary>
    ''' Returns a new list, so later changes to _Streams do not alter what the caller received.
    ''' </summary>
    Private Function GetStreams() As IEnumerable(Of StreamGroup) Implements IStreamsTable.GetStreams
        Return _Streams.Cast(Of StreamGroup)().ToList()
    End Function
#End Region

#Region "Events"

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#Region "Private EventHandler Methods"

    ''' <summary>
    ''' Marks exactly one quantity as unknown so the stream's calculator solves it from the others.
    ''' For example, header "Duty" clears the unknown set, turns Duty on and calls
    ''' CalculateUnknowns. Any other header, such as "Name", leaves the stream untouched.
    ''' </summary>
    Private Shared Sub CalculateMCpOrDuty(ByVal modifiedCellHeader As String, ByVal currentStream As StreamGroup)

        If currentStream Is Nothing Then Return

        If modifiedCellHeader = "MCp" Then
            currentStream.UnknownCalculator.Unknowns.Clear()
            currentStream.UnknownCalculator.Unknowns.SetOn(UnknownCalculatorID.MCp)
        ElseIf modifiedCellHeader = "Duty" Then
            currentStream.UnknownCalculator.Unknowns.Clear()
            currentStream.UnknownCalculator.Unknowns.SetOn(UnknownCalculatorID.Duty)
        End If

        If modifiedCellHeader = "MCp" OrElse modifiedCellHeader = "Duty" Then
            currentStream.UnknownCalculator.CalculateUnknowns()
        End If
    End Sub

    Private Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
#End Region

#Region "Private event Handlers for Xaml Events"

    ''' <summary>
    ''' Acts only on commits. It finds the editing TextBox, validates a renamed stream, commits the
    ''' whole row and then recalculates MCp or Duty for that row. The flag makes the nested
    ''' CellEditEnding raised by CommitEdit return at once.
    ''' </summary>
    Private Sub HandleCellEditEnding(ByVal sender As Object, ByVal e As DataGridCellEditEndingEventArgs)
        Try
            If e.EditAction <> DataGridEditAction.Commit Then Return
            If _IsManualEditCommmit = False Then
                _IsManualEditCommmit = True
                _ModifiedCellHeader = e.Column.SortMemberPath

                Dim editingTextBox As TextBox = Nothing

                ' Templated cells wrap the editor in a Grid, and the first TextBox child found is
                ' used.
                If TypeOf (e.EditingElement) Is Grid Then
                    For Each ctrl As Control In CType(e.EditingElement, Grid).Children

                        If TypeOf (ctrl) Is TextBox Then
                            editingTextBox = CType(ctrl, TextBox)
                            Exit For
                        End If

                    Next


                ElseIf TypeOf (e.EditingElement) Is TextBox Then
                    editingTextBox = CType(e.EditingElement, TextBox)

                End If
                If _ModifiedCellHeader = NameOf(StreamGroup.Name) Then
                    Dim streamg As ProcessStreamGroup = TryCast(e.EditingElement.DataContext, ProcessStreamGroup)
                    If streamg IsNot Nothing Then
                        ' Only a changed name is checked. On a clash the edit is cancelled, the
                        ' message is shown and the text is restored from the network item with the
                        ' same GUID.
                        If streamg.Name <> editingTextBox.Text Then
                            If Not Network.IsNameAvailable(editingTextBox.Text, streamg) Then
                                e.Cancel = True
                                MessageBox.Show(ResourcesUtil.GetString(STR_INVALID_NAME, editingTextBox.Text))
                                editingTextBox.Text = Network.NetworkItems(streamg.GUID).Name
                            End If
                        End If
                    End If

                End If

                ' With a single row, the TextBox binding is pushed to its source explicitly before
                ' the row commit, unless the edit was cancelled.
                If _Streams.Count = 1 Then
                    Dim be As BindingExpression
                    be = editingTextBox.GetBindingExpression(TextBox.TextProperty)
                    If be IsNot Nothing AndAlso e.Cancel = False Then be.UpdateSource()
                End If
                If e.Cancel = False Then
                    ' The row is committed before the recalculation, so the calculator sees the
                    ' committed value of the edited cell.
                    StreamsDataGrid.CommitEdit(DataGridEditingUnit.Row, True)
                    Dim currentStream As StreamGroup = TryCast(e.Row.DataContext, StreamGroup)
                    CalculateMCpOrDuty(_ModifiedCellHeader, currentStream)
                End If
                _ModifiedCellHeader = ""
                _IsManualEditCommmit = False
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub HandleCopyToClipboard(ByVal sender As Object, ByVal e As RoutedEventArgs)
        StreamsDataGrid.CopyToClipBoard()
    End Sub

    Private Sub HandleDefaultHtcClick(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' The default HTC editor opens only on an editable network, and never for a
        ' RetrofitNetwork.
        If IsReadOnly OrElse Network.IsLocked OrElse TypeOf Network Is RetrofitNetwork Then Return

        Dim currentStreamButton As Button = TryCast(sender, Button)
        If (currentStreamButton Is Nothing) Then Return
        ' The button's Tag carries the stream the button belongs to.
        Dim currentStream As PinchStream = TryCast(currentStreamButton.Tag, PinchStream)
        If (currentStream Is Nothing) Then Return
        Try
            Dim htcTable As DefaultHtcTable = New DefaultHtcTable(currentStream, UnitManager)
            ' The table is hosted inside the popup. HandleHtcPopupClose later unsubscribes and
            ' disposes it.
            DefaultHtcHoster.Children.Add(htcTable)
            AddHandler htcTable.Closing, AddressOf HandleDefaultHtcTableClosing
        Catch ex As Exception
            Throw
        End Try
        DefaultHtcPopup.PlacementTarget = currentStreamButton
        DefaultHtcPopup.IsOpen = True
    End Sub


    ''' <summary>
    ''' The table's own Closing only closes the popup; the table is disposed in HandleHtcPopupClose.
    ''' </summary>
    Private Sub HandleDefaultHtcTableClosing(ByVal sender As Object, ByVal e As System.EventArgs)
        DefaultHtcPopup.IsOpen = False
    End Sub

    ''' <summary>
    ''' Asks for confirmation with the stream's name and removes the item from Network by its GUID.
    ''' Because _TableChanged is False here, HandleNetworkItemsCollectionChanged then rebuilds the
    ''' grid's list.
    ''' </summary>
    Private Sub HandleDeleteStreamCommandExecuted(ByVal sender As Object, ByVal e As ExecutedRoutedEventArgs)
        Dim DataGridCell As DataGridCell = TryCast(e.OriginalSource, DataGridCell)
        If DataGridCell IsNot Nothing Then


            If DataGridCell.DataContext IsNot Nothing Then
                Dim current As ProcessStreamGroup = TryCast(DataGridCell.DataContext, ProcessStreamGroup)
                If current IsNot Nothing Then
                    If MessageBox.Show(String.Format(ResourcesUtil.GetString(13353), current.Name), ResourcesUtil.GetString(557), MessageBoxButton.YesNo, MessageBoxImage.Question) = MessageBoxResult.Yes Then
                        Network.NetworkItems.Remove(current.GUID)
                    End If
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Disabled on a locked network. On a cell, the command is enabled only for process-stream
    ''' rows. When the source is not a cell, the command is enabled, but Executed then does nothing.
    ''' </summary>
    Private Sub HandleDeleteStreamCommandCanExecute(ByVal sender As Object, ByVal e As CanExecuteRoutedEventArgs)
        If Network IsNot Nothing AndAlso Network.IsLocked Then
            e.CanExecute = False
            Return
        End If
        Dim DataGridCell As DataGridCell = TryCast(e.OriginalSource, DataGridCell)
        If DataGridCell IsNot Nothing Then
            If TypeOf DataGridCell.DataContext Is ProcessStreamGroup Then
                e.CanExecute = True
            Else
                e.CanExecute = False
            End If

        Else
            e.CanExecute = True
        End If
    End Sub

    Private Sub HandleExportDataGridToImage(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ClipBoardHelper.CopyFrameworkElementToClipboard(Me.StreamsDataGrid)
    End Sub

    ''' <summary>
    ''' Unsubscribes each hosted table before disposing it, then empties the host so the next button
    ''' click starts with a new table.
    ''' </summary>
    Private Sub HandleHtcPopupClose(ByVal sender As Object, ByVal e As EventArgs)
        For Each child As Object In DefaultHtcHoster.Children
            Dim htcTable As DefaultHtcTable = TryCast(child, DefaultHtcTable)
            If htcTable IsNot Nothing Then
                RemoveHandler htcTable.Closing, AddressOf HandleDefaultHtcTableClosing
                htcTable.Dispose()
            End If
        Next
        DefaultHtcHoster.Children.Clear()

    End Sub
    Private Sub HandleHtcPopupCloseButtonClick(ByVal sender As Object, ByVal e As RoutedEventArgs)
        DefaultHtcPopup.IsOpen = False
    End Sub


    ''' <summary>
    ''' The Tag carries the row's ProcessStreamGroup. The segments dialog receives the current
    ''' read-only state.
    ''' </summary>
    Private Sub HandleSegmentButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim currentButton As FrameworkElement = TryCast(sender, FrameworkElement)
        If currentButton Is Nothing Then Return
        Dim PinchStreamGroup As ProcessStreamGroup = TryCast(currentButton.Tag, ProcessStreamGroup)
        If PinchStreamGroup Is Nothing Then Return
        Editor.SegmentsEditor.ShowDialog(PinchStreamGroup, Me.Network, Me.UnitManager, Me.IsReadOnly)
    End Sub
    ''' <summary>
    ''' Applies column visibility when this control raises its own notifications, such as after a
    ''' network change or an UpdateStreams call.
    ''' </summary>
    Private Sub HandlePropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        If e.PropertyName = NameOf(Me.DTMinColumnVisibility) Then
            DTMinCol.Visibility = Me.DTMinColumnVisibility
        End If
        Select Case e.PropertyName
            Case NameOf(Me.DTMinColumnVisibility)
                DTMinCol.Visibility = Me.DTMinColumnVisibility
            Case NameOf(Me.TemperatureFlexibilityColumnVisibility)
                colTemperatureFlexibility.Visibility = Me.TemperatureFlexibilityColumnVisibility
        End Select
    End Sub
    ''' <summary>
    ''' Queues the notifications on the application dispatcher, so the bindings re-read the derived
    ''' properties there after any network property change.
    ''' </summary>
    Private Sub HandleNetworkPropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        Application.Current.Dispatcher.BeginInvoke(Sub()
                                                       RaisePropertyChanged(NameOf(Me.NetworkHashCode))
                                                       RaisePropertyChanged(NameOf(Me.DTMinColumnVisibility))
                                                       RaisePropertyChanged(NameOf(Me.IsReadOnly))
                                                   End Sub)
    End Sub
    ''' <summary>
    ''' Writes row additions and removals made through the grid into Network. It handles only the
    ''' first item of NewItems or OldItems, and it is skipped while any guard flag is set.
    ''' </summary>
    Private Sub HandleStreamsCollectionChanged(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If _TableChanged Then Return
        If _IsUpdatingStreams Then Return
        If _IsManualEditCommmit Then Return
        Select Case e.Action
            Case Is = NotifyCollectionChangedAction.Add

                If e.NewItems.Count < 1 Then Return
                Dim mStream As StreamGroup = TryCast(e.NewItems(0), StreamGroup)

                ' While set, the network's resulting NetworkItems notification is ignored, so
                ' _Streams is not rebuilt during the add.
                _TableChanged = True
                If mStream IsNot Nothing Then
                    CalculateMCpOrDuty(_ModifiedCellHeader, mStream)
                    Network.AddOrUpdateNetworkItem(mStream)
                    RaisePropertyChanged(NameOf(Me.NetworkHashCode))
                End If
                _TableChanged = False

            Case Is = NotifyCollectionChangedAction.Remove
                _TableChanged = True
                If e.OldItems.Count < 1 Then Return
                Dim pStream As StreamGroup = TryCast(e.OldItems(0), StreamGroup)

                ' The stream is removed from the network by its GUID. The guard flag keeps the
                ' resulting notification from rebuilding _Streams.
                Network.NetworkItems.Remove(pStream.GUID)
                _TableChanged = False
                RaisePropertyChanged(NameOf(Me.NetworkHashCode))
        End Select

    End Sub
    ''' <summary>
    ''' Any addition or removal on the network rebuilds the whole list, unless this control started
    ''' the change. The utility cost visibility is raised again because the utility stream counts
    ''' may have changed.
    ''' </summary>
    Private Sub HandleNetworkItemsCollectionChanged(ByVal sender As Object, ByVal e As CustomNotifyCollectionChangedEventArgs)
        If _TableChanged Then Return
        If e.Action = NotifyCollectionChangedAction.Add Or e.Action = NotifyCollectionChangedAction.Remove Then
            Me.UpdateStreams()
            RaisePropertyChanged(NameOf(Me.UtilitiesCostVisibility))
        End If

    End Sub


#End Region

#End Region

#Region "Properties"

    ''' <summary>
    ''' True when there is no network or the network is locked; the edit handlers and the segments
    ''' dialog read it.
    ''' </summary>
    Public ReadOnly Property IsReadOnly As Boolean
        Get
            If [Network] Is Nothing Then
                Return True
            ElseIf [Network].IsLocked Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Private ReadOnly _Network As ADesignNetwork
    Public ReadOnly Property Network As ADesignNetwork Implements IStreamsTable.Network
        Get
            Return _Network
        End Get

    End Property
    ''' <summary>
    ''' Gives bindings an integer that is re-raised whenever the network or its rows change, so
    ''' dependent bindings re-evaluate. It is 0 when there is no network.
    ''' </summary>
    Public ReadOnly Property NetworkHashCode As Integer
        Get
            If [Network] Is Nothing Then Return 0
            Return [Network].GetHashCode()

        End Get
    End Property
    Private ReadOnly _UnitManager As PinchIIUnitManager
    Public ReadOnly Property UnitManager As PinchIIUnitManager Implements IStreamsTable.UnitManager
        Get
            Return _UnitManager
        End Get

    End Property
    Private ReadOnly _Streams As CustomObservableCollection(Of ProcessStreamGroup)
    Public ReadOnly Property Streams As CustomObservableCollection(Of ProcessStreamGroup)
        Get
            Return _Streams
        End Get
    End Property
    ''' <summary>
    ''' Visible only for an OriginalNetwork, and Collapsed otherwise, including when there is no
    ''' network.
    ''' </summary>
    ReadOnly Property TemperatureFlexibilityColumnVisibility As Visibility
        Get
            If TypeOf [Network] Is OriginalNetwork Then
                Return Visibility.Visible
            End If
            Return Visibility.Collapsed
        End Get
    End Property
    ''' <summary>
    ''' Hidden when there is no network, which keeps the column's layout space, unlike Collapsed. It
    ''' is Collapsed for global DTMin contribution and Visible for individual contribution.
    ''' </summary>
    ReadOnly Property DTMinColumnVisibility As Visibility
        Get
            If [Network] Is Nothing Then Return Visibility.Hidden
            Dim vis = [Network].DTMinType
            Select Case vis
                Case DTMinType.GlobalContribution
                    Return Visibility.Collapsed
                Case DTMinType.IndividualContribution
                    Return Visibility.Visible
            End Select


        End Get
    End Property
    ''' <summary>
    ''' Visible when the network has at least one cold or hot utility stream. The hot streams are
    ''' counted only if there are no cold ones.
    ''' </summary>
    ReadOnly Property UtilitiesCostVisibility As Visibility
        Get
            If [Network] Is Nothing Then Return Visibility.Hidden
            Dim coldutilitiesCount = [Network].GetColdUtilityStreams().Count
            If coldutilitiesCount > 0 Then Return Visibility.Visible
            Dim hotutilitiesCount = [Network].GetHotUtilityStreams().Count
            If hotutilitiesCount > 0 Then Return Visibility.Visible
            Return Visibility.Collapsed
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Rebuilds the list from every ProcessStreamGroup item in the network and does nothing when
    ''' there is no network. The flag keeps HandleStreamsCollectionChanged from writing the rebuild
    ''' back to the network.
    ''' </summary>
    Private Sub UpdateStreams()
        If Network Is Nothing Then Return
        _IsUpdatingStreams = True
        _Streams.Clear()
        _Streams.AddRange(Network.GetNetworkItems(Of ProcessStreamGroup))
        RaisePropertyChanged(NameOf(Me.TemperatureFlexibilityColumnVisibility))
        _IsUpdatingStreams = False
    End Sub
#End Region

End Class
End Namespace
