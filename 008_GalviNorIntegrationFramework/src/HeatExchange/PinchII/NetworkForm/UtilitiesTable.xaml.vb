' Code-behind for a data grid that lists a design network's utility streams and keeps that list
' and the network's item collection in step in both directions. The view is its own data context;
' the constructor hooks the network's property and collection events and the local list's changes,
' then loads the current streams. Grid edits, the add commands and the delete command change the
' list or network, and the collection handlers forward each change to the other side. The flags
' _TableChanged, _IsUpdatingStreams and _IsManualEditCommmit stop echoes and reentry. Network
' property changes are relayed to bound properties and the DTMin column.
Imports System.ComponentModel
Imports GalviNor.CustomControls
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.CustomCommands
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util.Collections
Imports GalviNor.Util.Form
Imports GalaSoft.MvvmLight.Command
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Data
Imports System.Windows.Input

Namespace HeatExchange.PinchII.NetworkForm
Partial Public Class UtilitiesTable
    Implements IDisposable
    Implements INetworkView
    Implements INotifyPropertyChanged

#Region "Members"
    Private _DisposedValue As Boolean

    ''' <summary>
    ''' Set while HandleCellEditEnding runs its own commit, so the nested CellEditEnding it raises
    ''' is skipped and list changes during the commit are not forwarded to the network.
    ''' </summary>
    Private _IsManualEditCommmit As Boolean
    ''' <summary>
    ''' True only while UpdateStreams reloads the list, so its Clear and AddRange are not sent back
    ''' into the network.
    ''' </summary>
    Private _IsUpdatingStreams As Boolean = False
    ''' <summary>
    ''' Set while a local change is being written to the network, so the network's resulting
    ''' collection event is not mirrored back into the list.
    ''' </summary>
    Private _TableChanged As Boolean = False
    ''' <summary>
    ''' Local list of the network's utility streams bound to the grid; created once in the
    ''' constructor and disposed in Dispose.
    ''' </summary>
    Private _UtilityStreams As CustomObservableCollection(Of UtilityStream)
    Private _UtilitiesCollectionView As ListCollectionView = Nothing
    Private ReadOnly _UnitManager As PinchIIUnitManager
    Private ReadOnly _Network As ADesignNetwork
    Private _AddColdUtilityStreamCommand As ICommand
    Private _AddHotUtilityStreamCommand As ICommand
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Private Const STR_NAME As Integer = 6102
    Private Const STR_INVALID_NAME As Integer = 14136
#End Region

#Region "Functions"
#Region "Public"
    ''' <summary>
    ''' Handlers are attached before UpdateStreams, and _IsUpdatingStreams keeps that initial load
    ''' from being pushed back to the network. The DTMin column is set directly once, since no
    ''' property change has been raised yet.
    ''' </summary>
    Public Sub New(ByVal network As ADesignNetwork, ByVal unitManager As PinchIIUnitManager)
        InitializeComponent()
        DataContext = Me
        _UnitManager = unitManager
        _Network = network

        _UtilityStreams = New CustomObservableCollection(Of UtilityStream)()
        DirectCast(Me, INetworkView).AddEventHandlers()
        UpdateStreams()
        DTMinCol.Visibility = DTMinColumnVisibility
    End Sub


    ''' <summary>
    ''' Rebuilds the list from the network's current UtilityStream items, and does nothing when
    ''' there is no network.
    ''' </summary>
    Private Sub UpdateStreams()
        If IsNothing(Network) Then
            Return
        End If

        _IsUpdatingStreams = True
        _UtilityStreams.Clear()
        _UtilityStreams.AddRange(Network.GetNetworkItems(Of UtilityStream)())

        RaisePropertyChanged("TemperatureFlexibilityColumnVisibility")
        _IsUpdatingStreams = False
    End Sub

    ''' <summary>
    ''' Removes the handlers first, so calling this more than once never leaves duplicate
    ''' subscriptions. The view listens to its own PropertyChanged so that raising
    ''' DTMinColumnVisibility updates the column.
    ''' </summary>
    Private Sub AddEventHandlers() Implements INetworkView.AddEventHandlers
        DirectCast(Me, INetworkView).RemoveEventHandlers()
        AddHandler PropertyChanged, AddressOf HandlePropertyChanged

        If Not IsNothing(Network) Then
            AddHandler Network.PropertyChanged, AddressOf HandleNetworkPropertyChanged
            AddHandler Network.NetworkItems.CollectionChanged, AddressOf HandleNetworkItemsCollectionChanged
        End If
        If Not IsNothing(_UtilityStreams) Then
            AddHandler _UtilityStreams.CollectionChanged, AddressOf HandleUtilityStreamsCollectionChanged
        End If
    End Sub

    Private Sub RemoveEventHandlers() Implements INetworkView.RemoveEventHandlers
        RemoveHandler PropertyChanged, AddressOf HandlePropertyChanged

        If Not IsNothing(Network) Then
            RemoveHandler Network.PropertyChanged, AddressOf HandleNetworkPropertyChanged
            If Not IsNothing(Network.NetworkItems) Then
                RemoveHandler Network.NetworkItems.CollectionChanged, AddressOf HandleNetworkItemsCollectionChanged
            End If
        End If
        If Not IsNothing(_UtilityStreams) Then
            RemoveHandler _UtilityStreams.CollectionChanged, AddressOf HandleUtilityStreamsCollectionChanged
        End If
    End Sub


    ''' <summary>
    ''' Only the first call with disposing True detaches the handlers and disposes the list. The
    ''' flag is set on every call, so any later call does nothing.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If (Not _DisposedValue) Then
            If (disposing) Then
                RemoveEventHandlers()
                _UtilityStreams.Dispose()
            End If
        End If
        Me._DisposedValue = True
    End Sub


    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(disposing:=True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#Region "Private"
    ''' <summary>
    ''' Uses the same mapping as DTMinColumnVisibility but writes the column directly; any other
    ''' DTMinType leaves the column as it is.
    ''' </summary>
    Private Sub UpdateColumnsVisibility()
        If IsNothing(Network) Then
            Return
        End If

        Select Case Network.DTMinType
            Case DTMinType.GlobalContribution
                DTMinCol.Visibility = Visibility.Collapsed
            Case DTMinType.IndividualContribution
                DTMinCol.Visibility = Visibility.Visible
        End Select
    End Sub

    Private Sub RaisePropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
#End Region

#Region "Callbacks"
    ''' <summary>
    ''' Adding to UtilityStreams raises its CollectionChanged, which
    ''' HandleUtilityStreamsCollectionChanged turns into Network.AddOrUpdateNetworkItem.
    ''' </summary>
    Private Sub AddColdUtilityStream()
        Dim NewUtility As New UtilityStream()
        NewUtility.IsHotColdOrUndefined = HotColdOrUndefined.Cold
        UtilityStreams.Add(NewUtility)
    End Sub

    Private Sub AddHotUtilityStream()
        Dim NewUtility As New UtilityStream()
        NewUtility.IsHotColdOrUndefined = HotColdOrUndefined.Hot
        UtilityStreams.Add(NewUtility)
    End Sub

    ''' <summary>
    ''' Checks name edits against the network and forces the edit through to the row. CommitEdit
    ''' raises CellEditEnding again, so _IsManualEditCommmit makes the nested call skip all work,
    ''' and the Finally always clears the flag.
    ''' </summary>
    Private Sub HandleCellEditEnding(sender As System.Object, e As System.Windows.Controls.DataGridCellEditEndingEventArgs)
        If e.EditAction = Controls.DataGridEditAction.Commit Then
            Try
                If Not _IsManualEditCommmit Then
                    _IsManualEditCommmit = True
                    Try
                    ' The editing element is either a TextBox or a Grid, and in the Grid case the
                    ' first TextBox child holds the text.
                    Dim TextBox As TextBox = Nothing
                    If TypeOf e.EditingElement Is TextBox Then
                        TextBox = DirectCast(e.EditingElement, TextBox)
                    ElseIf TypeOf e.EditingElement Is Grid Then
                        Dim EditingGrid As Grid = DirectCast(e.EditingElement, Grid)
                        For Each Child As Control In EditingGrid.Children
                            If TypeOf Child Is TextBox Then
                                TextBox = CType(Child, TextBox)
                                Exit For
                            End If
                        Next
                    End If

                    ' Only the Name column is checked. A changed name the network rejects for this
                    ' stream cancels the edit, shows a message built from the resource string and
                    ' the rejected name, and restores the text from the network item looked up by
                    ' GUID.
                    Select Case e.Column.SortMemberPath
                        Case "Name"
                            Dim UtilityStream = TryCast(e.EditingElement.DataContext, UtilityStream)
                            If (UtilityStream IsNot Nothing) Then
                                If UtilityStream.Name <> TextBox.Text Then
                                    Dim CheckName As String = TextBox.Text

                                    If Not Network.IsNameAvailable(CheckName, UtilityStream) Then
                                        e.Cancel = True
                                        MessageBox.Show(ResourcesUtil.GetString(STR_INVALID_NAME, CheckName))
                                        TextBox.Text = Network.NetworkItems(UtilityStream.GUID).Name
                                    End If
                                End If
                            End If


                    End Select

                    'This happen only when no changes were done to the cell but need to force value 
                    'update.  
                    If _UtilityStreams.Count = 1 Then
                        Dim txtBinding = TextBox.GetBindingExpression(TextBox.TextProperty)

                        If txtBinding IsNot Nothing And Not e.Cancel Then
                            txtBinding.UpdateSource()
                        End If
                    End If
                    ' A cancelled edit is not committed, so the cell stays in edit mode with the
                    ' restored text.
                    If Not e.Cancel Then
                        StreamsDataGrid.CommitEdit(DataGridEditingUnit.Row, True)
                    End If
                    Finally
                    _IsManualEditCommmit = False
                    End Try
                End If


            Catch exception As Exception
                Throw
            End Try
        End If
    End Sub

    Private Sub HandleCopyToClipboard(sender As System.Object, e As System.Windows.RoutedEventArgs)
        StreamsDataGrid.CopyToClipBoard()
    End Sub

    ''' <summary>
    ''' Opens the default utility popup for the PinchStream held in the clicked button's Tag.
    ''' Nothing happens on a locked network, on a RetrofitNetwork, or when the sender is not a
    ''' button carrying such a tag.
    ''' </summary>
    Private Sub HandleDefaultUtilityClick(sender As System.Object, e As System.Windows.RoutedEventArgs)
        If (Network.IsLocked OrElse TypeOf Network Is RetrofitNetwork) Then
            Return
        End If
        Dim Button As Button = TryCast(sender, Button)
        If (Button Is Nothing) Then
            Return
        End If
        Dim ReferenceStream As PinchStream = Nothing
        ReferenceStream = TryCast(Button.Tag, PinchStream)
        If (ReferenceStream Is Nothing) Then
            Return
        End If

        Try
            ' The table's Closing event closes the popup, and HandleUtilityPopupClose disposes the
            ' table and empties the hoster.
            Dim NewDefaultUtilityTable As New DefaultUtilityTable(ReferenceStream, UnitManager, Network.OptimizationMode)
            DefaultUtilityHoster.Children.Add(NewDefaultUtilityTable)
            DefaultUtilityHoster.Width = 400
            AddHandler NewDefaultUtilityTable.Closing, AddressOf HandleDefaultUtilityTableClosing
        Catch ex As Exception
            Throw
        End Try
        ' Anchors the popup to the clicked button before opening it.
        DefaultUtilityPopup.PlacementTarget = Button
        DefaultUtilityPopup.IsOpen = True
    End Sub

    Private Sub HandleExportDataGridToImage(sender As System.Object, e As System.Windows.RoutedEventArgs)
        ClipBoardHelper.CopyFrameworkElementToClipboard(StreamsDataGrid)
    End Sub

    ''' <summary>
    ''' Mirrors network-side adds and removes into the list, and is skipped while _TableChanged is
    ''' set because the change then came from this list. Only the event's first item is examined,
    ''' only UtilityStream items are copied, and removing a stream that is not in the list is
    ''' ignored.
    ''' </summary>
    Private Sub HandleNetworkItemsCollectionChanged(ByVal sender As Object, ByVal e As CustomNotifyCollectionChangedEventArgs)
        If _TableChanged Then
            Return
        End If

        Select Case e.Action
            Case System.Collections.Specialized.NotifyCollectionChangedAction.Remove
                If e.OldItems Is Nothing OrElse e.OldItems.Count = 0 Then
                    Return
                End If
                If TypeOf (e.OldItems(0)) Is UtilityStream Then
                    If Not _UtilityStreams.Contains(e.OldItems(0)) Then
                        Return
                    End If
                    _UtilityStreams.Remove(e.OldItems(0))

                End If
            Case System.Collections.Specialized.NotifyCollectionChangedAction.Add
                If e.NewItems Is Nothing OrElse e.NewItems.Count = 0 Then
                    Return
                End If
                If TypeOf e.NewItems(0) Is UtilityStream Then
                    _UtilityStreams.Add(e.NewItems(0))
                End If


        End Select
    End Sub

    ''' <summary>
    ''' Detaches and disposes each DefaultUtilityTable in the hoster before clearing it, so
    ''' discarded tables no longer call back into this view.
    ''' </summary>
    Private Sub HandleUtilityPopupClose(sender As Object, e As EventArgs)

        For Each Child In DefaultUtilityHoster.Children
            Dim DefaultUtilityTable = TryCast(Child, DefaultUtilityTable)
            If DefaultUtilityTable IsNot Nothing Then
                RemoveHandler DefaultUtilityTable.Closing, AddressOf HandleDefaultUtilityTableClosing
                DefaultUtilityTable.Dispose()
                DefaultUtilityTable = Nothing
            End If
        Next
        DefaultUtilityHoster.Children.Clear()
    End Sub

    Private Sub HandleDefaultUtilityTableClosing(sender As Object, e As EventArgs)
        DefaultUtilityPopup.IsOpen = False
    End Sub

    ''' <summary>
    ''' Queues the notifications on the application dispatcher, so they and the resulting DTMin
    ''' column update run on the UI thread whatever thread raised the network event.
    ''' </summary>
    Private Sub HandleNetworkPropertyChanged(sender As System.Object, e As System.ComponentModel.PropertyChangedEventArgs)
        System.Windows.Application.Current.Dispatcher.BeginInvoke(Sub()
                                                                      RaisePropertyChanged("NetworkHashCode")
                                                                      RaisePropertyChanged("DTMinColumnVisibility")
                                                                      RaisePropertyChanged("IsReadOnly")
                                                                  End Sub)
    End Sub



    Private Sub HandleUtilityPopupCloseButtonClick(sender As Object, e As RoutedEventArgs)
        DefaultUtilityPopup.IsOpen = False
    End Sub

    ''' <summary>
    ''' Forwards local adds and removes to the network, ignoring changes made while reloading,
    ''' during a manual commit, or while already forwarding. _TableChanged is held around the
    ''' network call so HandleNetworkItemsCollectionChanged does not apply the same change back to
    ''' the list. Only the first new or old item is handled.
    ''' </summary>
    Private Sub HandleUtilityStreamsCollectionChanged(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If _TableChanged Then
            Return
        End If
        If _IsManualEditCommmit Then
            Return
        End If

        If _IsUpdatingStreams Then
            Return
        End If
        Select Case e.Action
            Case System.Collections.Specialized.NotifyCollectionChangedAction.Add
                If e.NewItems.Count < 1 Then
                    Return
                End If
                Dim UtilityStream = TryCast(e.NewItems(0), UtilityStream)
                _TableChanged = True
                If UtilityStream IsNot Nothing Then
                    Network.AddOrUpdateNetworkItem(UtilityStream)
                    RaisePropertyChanged("NetworkHashCode")
                End If


                _TableChanged = False
            Case System.Collections.Specialized.NotifyCollectionChangedAction.Remove
                If e.OldItems.Count < 1 Then
                    Return
                End If
                Dim UtilityStream = TryCast(e.OldItems(0), UtilityStream)
                _TableChanged = True
                ' Removal uses the GUID, the same key used to index NetworkItems when a rejected
                ' name is restored.
                Network.NetworkItems.Remove(UtilityStream.GUID)
                RaisePropertyChanged("NetworkHashCode")
                _TableChanged = False
        End Select
    End Sub


    ''' <summary>
    ''' Removes the stream from the network only after a Yes answer. The list entry is then removed
    ''' through HandleNetworkItemsCollectionChanged rather than here.
    ''' </summary>
    Private Sub HandleDeleteStreamCommandExecuted(sender As System.Object, e As System.Windows.Input.ExecutedRoutedEventArgs)
        Dim Cell = TryCast(e.OriginalSource, DataGridCell)

        If (Cell IsNot Nothing AndAlso Cell.DataContext IsNot Nothing) Then
            Dim Stream = TryCast(Cell.DataContext, UtilityStream)
            If (Stream IsNot Nothing) Then
                Dim Result = MessageBox.Show(String.Format(ResourcesUtil.GetString(13353), Stream.Name), ResourcesUtil.GetString(557), MessageBoxButton.YesNo, MessageBoxImage.Question)
                If Result = MessageBoxResult.Yes Then
                    Network.NetworkItems.Remove(Stream.GUID)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Disabled on a locked network. Otherwise it is allowed for a cell bound to a UtilityStream,
    ''' refused for any other cell, and allowed when the source is not a cell.
    ''' </summary>
    Private Sub HandleDeleteStreamCommandCanExecute(sender As System.Object, e As System.Windows.Input.CanExecuteRoutedEventArgs)
        If Not Network Is Nothing AndAlso Network.IsLocked Then
            e.CanExecute = False
            Return
        End If

        Dim Cell = TryCast(e.OriginalSource, DataGridCell)
        If (Cell IsNot Nothing) Then
            If (TypeOf Cell.DataContext Is UtilityStream) Then
                e.CanExecute = True
            Else
                e.CanExecute = False
            End If
        Else
            e.CanExecute = True
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Reached through the view's own PropertyChanged subscription, so raising
    ''' DTMinColumnVisibility from HandleNetworkPropertyChanged applies the new visibility to the
    ''' column.
    ''' </summary>
    Private Sub HandlePropertyChanged(sender As System.Object, e As System.ComponentModel.PropertyChangedEventArgs)
        If e.PropertyName = "DTMinColumnVisibility" Then
            DTMinCol.Visibility = DTMinColumnVisibility
        End If
        Select Case e.PropertyName
            Case "DTMinColumnVisibility"
                DTMinCol.Visibility = DTMinColumnVisibility
        End Select
    End Sub
#End Region

#Region "Properties"

    Public ReadOnly Property Network As ADesignNetwork
        Get
            Return _Network
        End Get
    End Property

    ''' <summary>
    ''' Raised after each forwarded stream change and each network property change; with no network
    ''' the Integer result is 0.
    ''' </summary>
    Public ReadOnly Property NetworkHashCode As Integer
        Get
            If (Network Is Nothing) Then
                Return Nothing
            End If
            Return Network.GetHashCode()
        End Get
    End Property


    Public ReadOnly Property UnitManager() As PinchIIUnitManager
        Get
            Return _UnitManager
        End Get
    End Property

    ''' <summary>
    ''' Returns Hidden with no network, Collapsed for a global DTMin contribution and Visible for
    ''' individual contributions.
    ''' </summary>
    Public ReadOnly Property DTMinColumnVisibility() As Visibility
        Get
            If (Network Is Nothing) Then
                Return Visibility.Hidden
            End If

            Select Case Network.DTMinType
                Case DTMinType.GlobalContribution
                    Return Visibility.Collapsed
                Case DTMinType.IndividualContribution
                    Return Visibility.Visible
            End Select

        End Get
    End Property

    Public ReadOnly Property UtilityStreams As CustomObservableCollection(Of UtilityStream)
        Get
            Return _UtilityStreams
        End Get
    End Property

    ''' <summary>
    ''' Created on first access and cached, so every read returns the same command instance; the hot
    ''' stream command below works the same way.
    ''' </summary>
    Public ReadOnly Property AddColdUtilityStreamCommand As ICommand
        Get
            If (_AddColdUtilityStreamCommand Is Nothing) Then
                _AddColdUtilityStreamCommand = New RelayCommand(AddressOf AddColdUtilityStream)

            End If
            Return _AddColdUtilityStreamCommand
        End Get
    End Property
    Public ReadOnly Property AddHotUtilityStreamCommand As ICommand
        Get
            If (_AddHotUtilityStreamCommand Is Nothing) Then
                _AddHotUtilityStreamCommand = New RelayCommand(AddressOf AddHotUtilityStream)

            End If
            Return _AddHotUtilityStreamCommand
        End Get
    End Property

#End Region
End Class
End Namespace
