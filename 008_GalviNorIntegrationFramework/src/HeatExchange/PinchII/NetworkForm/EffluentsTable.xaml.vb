' Shows the effluent stream groups of a design network in an editable WPF grid and keeps the grid
' and the network in step in both directions. The constructor fills a local observable collection
' from the network and subscribes to network property changes, network item changes and changes to
' that local collection. Network adds and removes rebuild the local list, while rows added or
' removed in the grid are written back into the network. Three flags stop each side from echoing a
' change back to where it came from. Cell edits check name uniqueness and recalculate MCp or duty,
' and buttons open a default HTC popup or the segments dialog.
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports GalviNor.CustomControls
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Editor.SegmentsEditor

Namespace HeatExchange.PinchII.NetworkForm

    ''' <summary>
    ''' Interaction logic for EffluentsTable.xaml
    ''' </summary>

    Partial Public Class EffluentsTable : Implements INetworkView, IStreamsTable, INotifyPropertyChanged

#Region "Properties"

        ''' <summary>
        ''' True while HandleCellEditEnding commits the row itself, so the nested CellEditEnding
        ''' raised by CommitEdit and any collection notifications during the commit are ignored.
        ''' </summary>
        Private _IsManualEditCommmit As Boolean
        ''' <summary>
        ''' SortMemberPath of the column being edited, compared with PROPERTY_MCP and PROPERTY_DUTY
        ''' to choose what to recalculate; it is reset to empty after every edit.
        ''' </summary>
        Private _ModifiedCellHeader As String = ""
        ''' <summary>
        ''' True while a grid change is being written into the network, so the network's resulting
        ''' item notification does not rebuild the grid during the same event.
        ''' </summary>
        Private _TableChanged As Boolean = False
        ''' <summary>
        ''' True while UpdateStreams reloads _Streams, so its Clear and AddRange notifications are
        ''' not treated as user adds or removes.
        ''' </summary>
        Private _IsUpdatingStreams As Boolean = False
        Private ReadOnly _UnitManager As PinchIIUnitManager
        Private ReadOnly _Network As Model.ADesignNetwork
        Private ReadOnly _Streams As GalviNor.Util.Collections.CustomObservableCollection(Of Model.EffluentStreamGroup)

        ''' <summary>
        ''' True when there is no network or the network is locked; bindings see the new value after
        ''' HandleNetworkPropertyChanged raises it.
        ''' </summary>
        Public ReadOnly Property IsReadOnly As Boolean
            Get
                If Network Is Nothing Then Return True
                If Network.IsLocked Then Return True
                Return False
            End Get
        End Property

        Public ReadOnly Property Network As Model.ADesignNetwork Implements IStreamsTable.Network
            Get
                Return _Network
            End Get
        End Property

        ''' <summary>
        ''' Raised after grid changes reach the network so bindings on it re-evaluate; 0 when there
        ''' is no network.
        ''' </summary>
        Public ReadOnly Property NetworkHashCode As Integer
            Get
                If Network Is Nothing Then Return 0
                Return Network.GetHashCode()
            End Get
        End Property

        Public ReadOnly Property UnitManager As PinchIIUnitManager Implements IStreamsTable.UnitManager
            Get
                Return _UnitManager
            End Get
        End Property

        Public ReadOnly Property Streams As GalviNor.Util.Collections.CustomObservableCollection(Of Model.EffluentStreamGroup)
            Get
                Return _Streams
            End Get
        End Property

        ''' <summary>
        ''' Only an OriginalNetwork shows the temperature flexibility column; every other network
        ''' type collapses it.
        ''' </summary>
        Public ReadOnly Property TemperatureFlexibilityColumnVisibility As Visibility
            Get
                If TypeOf Network Is Model.OriginalNetwork Then
                    Return Visibility.Visible
                End If
                Return Visibility.Collapsed
            End Get
        End Property

        ''' <summary>
        ''' Hidden when there is no network, so the column keeps its space; Collapsed for global
        ''' contribution and Visible for individual contribution.
        ''' </summary>
        Public ReadOnly Property DTMinColumnVisibility As Visibility
            Get
                If Network Is Nothing Then
                    Return Visibility.Hidden
                Else
                    Select Case Network.DTMinType
                        Case GalviNor.Integration.Framework.HeatExchange.PinchII.Model.DTMinType.GlobalContribution
                            Return Visibility.Collapsed
                        Case GalviNor.Integration.Framework.HeatExchange.PinchII.Model.DTMinType.IndividualContribution
                            Return Visibility.Visible
                    End Select
                End If
            End Get
        End Property

#End Region

#Region "Constructor"

        ''' <summary>
        ''' InitializeComponent must run before DTMinCol is touched, and DataContext is set to Me so
        ''' the XAML binds to these properties. Handlers are attached before UpdateStreams, which
        ''' relies on _IsUpdatingStreams to mute its own notifications.
        ''' </summary>
        Public Sub New(network As Model.ADesignNetwork, unitManager As PinchIIUnitManager)
            InitializeComponent()
            DataContext = Me
            _UnitManager = unitManager
            _Network = network
            _Streams = New GalviNor.Util.Collections.CustomObservableCollection(Of Model.EffluentStreamGroup)

            AddEventHandlers()

            UpdateStreams()
            ' Set directly, because HandlePropertyChanged only updates this column when the
            ' property is raised later.
            DTMinCol.Visibility = DTMinColumnVisibility
        End Sub

#End Region

#Region "Shared Methods"

        ''' <summary>
        ''' Replaces the contents rather than the collection instance, so the grid binding and the
        ''' CollectionChanged subscription on _Streams stay valid.
        ''' </summary>
        Private Sub UpdateStreams()
            If Me.Network Is Nothing Then Return

            _IsUpdatingStreams = True
            _Streams.Clear()
            _Streams.AddRange(Me.Network.GetNetworkItems(Of Model.EffluentStreamGroup)())

            ' HandlePropertyChanged reacts to this name by updating colTemperatureFlexibility.
            RaisePropertyChanged("TemperatureFlexibilityColumnVisibility")
            _IsUpdatingStreams = False
        End Sub

        ''' <summary>
        ''' Removing first means a repeated call does not subscribe the same handlers twice.
        ''' </summary>
        Private Sub AddEventHandlers() Implements INetworkView.AddEventHandlers
            RemoveEventHandlers()
            AddHandler Me.PropertyChanged, AddressOf HandlePropertyChanged
            If Network IsNot Nothing Then
                AddHandler Network.PropertyChanged, AddressOf HandleNetworkPropertyChanged
                AddHandler Network.NetworkItems.CollectionChanged, AddressOf HandleNetworkItemsCollectionChanged
            End If

            If _Streams IsNot Nothing Then AddHandler _Streams.CollectionChanged, AddressOf HandleEffluentsCollectionChanged
        End Sub

        Private Sub RemoveEventHandlers() Implements INetworkView.RemoveEventHandlers
            RemoveHandler Me.PropertyChanged, AddressOf HandlePropertyChanged
            If Network IsNot Nothing Then
                RemoveHandler Network.PropertyChanged, AddressOf HandleNetworkPropertyChanged
                If Network.NetworkItems IsNot Nothing Then _
                    RemoveHandler Network.NetworkItems.CollectionChanged, AddressOf HandleNetworkItemsCollectionChanged
            End If

            If _Streams IsNot Nothing Then
                RemoveHandler _Streams.CollectionChanged, AddressOf HandleEffluentsCollectionChanged
            End If
        End Sub

        ''' <summary>
        ''' For an MCp or Duty header, clears the unknown set, switches on only the matching ID and
        ''' recalculates. For any other header, such as "Name" or an empty string, nothing is
        ''' changed or recalculated.
        ''' </summary>
        Private Shared Sub CalculateMCpOrDuty(modifiedCellHeader As String, currentStream As Model.StreamGroup)
            If currentStream Is Nothing Then Return
            If modifiedCellHeader = PROPERTY_MCP Then
                currentStream.UnknownCalculator.Unknowns.Clear()
                currentStream.UnknownCalculator.Unknowns.SetOn(Model.UnknownCalculatorID.MCp)
            ElseIf modifiedCellHeader = PROPERTY_DUTY Then
                currentStream.UnknownCalculator.Unknowns.Clear()
                currentStream.UnknownCalculator.Unknowns.SetOn(Model.UnknownCalculatorID.Duty)
            End If
            If modifiedCellHeader = PROPERTY_MCP OrElse modifiedCellHeader = PROPERTY_DUTY Then _
                currentStream.UnknownCalculator.CalculateUnknowns()
        End Sub

#End Region

#Region "Dispose"

        ''' <summary>
        ''' Unsubscribes from the network and the collection and disposes the collection; calls
        ''' after the first do nothing.
        ''' </summary>
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not _DisposedValue Then
                If disposing Then
                    RemoveEventHandlers()
                    If _Streams IsNot Nothing Then _Streams.Dispose()
                End If
            End If
            _DisposedValue = True
        End Sub

        Private _DisposedValue As Boolean
        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

#End Region

#Region "ITreamsTable"

        ''' <summary>
        ''' Returns a new list, so later changes to _Streams do not alter what a caller already
        ''' holds.
        ''' </summary>
        Function GetStreams() As IEnumerable(Of Model.StreamGroup) Implements IStreamsTable.GetStreams
            Return _Streams.Cast(Of Model.EffluentStreamGroup).ToList()
        End Function

#End Region

#Region "INotifyPropertyChanges"

        Private Sub RaisePropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) _
            Implements INotifyPropertyChanged.PropertyChanged

#End Region

#Region "CopyCurrent button method"

        Private Sub HandleCopyToClipboard(sender As Object, e As RoutedEventArgs)
            Me.StreamsDataGrid.CopyToClipBoard()
        End Sub

#End Region

#Region "Edit Rows"

        ''' <summary>
        ''' Finds the editing TextBox, rejects a name already used in the network, commits the whole
        ''' row and then recalculates MCp or duty when one of those columns was edited. A cancelled
        ''' edit does nothing.
        ''' </summary>
        Private Sub HandleCellEditEnding(sender As Object, e As DataGridCellEditEndingEventArgs)
            If e.EditAction = DataGridEditAction.Cancel Then Return
            If Not _IsManualEditCommmit Then
                _IsManualEditCommmit = True
                _ModifiedCellHeader = e.Column.SortMemberPath
                Dim t As TextBox = Nothing

                ' Template columns host their editor inside a Grid, and the first TextBox child is
                ' taken. Plain text columns edit through a TextBox directly.
                If TypeOf e.EditingElement Is Grid Then
                    For Each c As Control In CType(e.EditingElement, Grid).Children
                        If TypeOf c Is TextBox Then
                            t = CType(c, TextBox)
                            Exit For
                        End If
                    Next
                Else
                    If TypeOf e.EditingElement Is TextBox Then
                        t = CType(e.EditingElement, TextBox)
                    End If
                End If
                If _ModifiedCellHeader = PROPERTY_NAME Then
                    Dim editedStream As Model.EffluentStreamGroup = TryCast(e.EditingElement.DataContext, Model.EffluentStreamGroup)
                    If editedStream IsNot Nothing Then
                        ' Rejected only when the text differs from the current name and the
                        ' network reports it unavailable. Keeping the same name always passes, and
                        ' after a rejection the text is restored from the stored item found by
                        ' GUID.
                        If editedStream.Name <> t.Text AndAlso Network.IsNameAvailable(t.Text, editedStream) = False Then
                            e.Cancel = True
                            MessageBox.Show(LanguageResources.ResourcesUtil.GetString(STR_INVALID_NAME, t.Text))
                            t.Text = Network.NetworkItems(editedStream.GUID).Name
                        End If
                    End If
                End If
                If Not e.Cancel Then
                    ' CommitEdit raises CellEditEnding again, and the nested call is skipped
                    ' because _IsManualEditCommmit is already true.
                    StreamsDataGrid.CommitEdit(DataGridEditingUnit.Row, True)

                    Dim currentStreamGroup As Model.StreamGroup = TryCast(e.Row.DataContext, Model.StreamGroup)

                    CalculateMCpOrDuty(_ModifiedCellHeader, currentStreamGroup)
                End If
                ' Cleared so later collection notifications never see a stale column header.
                _ModifiedCellHeader = ""
                _IsManualEditCommmit = False
            End If
        End Sub

#End Region

#Region "DefaultTemp Table"

        ''' <summary>
        ''' Does nothing for a locked network or a RetrofitNetwork. The clicked button's Tag must
        ''' carry the PinchStream.
        ''' </summary>
        Private Sub HandleDefaultHtcClick(sender As Object, e As RoutedEventArgs)
            If Network.IsLocked OrElse TypeOf Network Is Model.RetrofitNetwork Then Return
            Dim currentButton As Button = TryCast(sender, Button)
            If currentButton Is Nothing Then Return
            Dim currentStream As Model.PinchStream = Nothing
            currentStream = TryCast(currentButton.Tag, Model.PinchStream)
            If currentStream Is Nothing Then Return
            Try
                Dim defaultHtcTable As New DefaultHtcTable(currentStream, UnitManager)
                ' The table's Closing closes the popup, and the popup's close handler then
                ' disposes every hosted table.
                DefaultHtcHoster.Children.Add(defaultHtcTable)
                AddHandler defaultHtcTable.Closing, AddressOf HandleDefaultHtcTableClosing
            Catch ex As Exception
                Throw

            End Try
            DefaultHtcPopup.PlacementTarget = currentButton
            DefaultHtcPopup.IsOpen = True

        End Sub

        Private Sub HandleDefaultHtcTableClosing(sender As Object, e As EventArgs)
            DefaultHtcPopup.IsOpen = False
        End Sub

#End Region

#Region "Image Export Method"

        Private Sub HandleExportDataGridToImage(sender As Object, e As RoutedEventArgs)
            Util.Form.ClipBoardHelper.CopyFrameworkElementToClipboard(StreamsDataGrid)
        End Sub

#End Region

#Region "HTC Popup Close"

        ''' <summary>
        ''' Unsubscribes and disposes each hosted DefaultHtcTable and then empties the host, so the
        ''' next click starts with a single fresh table.
        ''' </summary>
        Private Sub HandleHtcPopupClose(sender As Object, e As EventArgs)
            For Each o As Object In DefaultHtcHoster.Children
                Dim defaultHtcTable As DefaultHtcTable = TryCast(o, DefaultHtcTable)
                If defaultHtcTable IsNot Nothing Then
                    RemoveHandler defaultHtcTable.Closing, AddressOf HandleDefaultHtcTableClosing
                    defaultHtcTable.Dispose()
                End If
            Next
            DefaultHtcHoster.Children.Clear()
        End Sub

        Private Sub HandleHtcPopupCloseButtonClick(sender As Object, e As RoutedEventArgs)
            DefaultHtcPopup.IsOpen = False
        End Sub

#End Region

#Region "Network events"

        ''' <summary>
        ''' Only Add and Remove rebuild the grid; other actions leave it unchanged. Changes caused
        ''' by this table's own writes are skipped through _TableChanged.
        ''' </summary>
        Private Sub HandleNetworkItemsCollectionChanged(sender As Object, e As Model.CustomNotifyCollectionChangedEventArgs)
            If _TableChanged Then Return
            If e.Action = Specialized.NotifyCollectionChangedAction.Add Or e.Action = Specialized.NotifyCollectionChangedAction.Remove Then
                UpdateStreams()
            End If
        End Sub

        ''' <summary>
        ''' Queued on the application dispatcher with BeginInvoke, so the three notifications are
        ''' raised on the UI thread after the current work, even if the network changed elsewhere.
        ''' </summary>
        Private Sub HandleNetworkPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
            Application.Current.Dispatcher.BeginInvoke(
                Sub()
                    RaisePropertyChanged("NetworkHashCode")
                    RaisePropertyChanged("DTMinColumnVisibility")
                    RaisePropertyChanged("IsReadOnly")
                End Sub
            )
        End Sub

#End Region

#Region "Segment Dialog"

        Private Sub HandleSegmentButtonClick(sender As Object, e As RoutedEventArgs)

            ' The button's Tag carries the row's effluent group, which is passed with the network
            ' and unit manager to ShowDialog.
            Dim s As FrameworkElement = TryCast(sender, FrameworkElement)
            If s Is Nothing Then Return
            Dim selectedStream As Model.EffluentStreamGroup = TryCast(s.Tag, Model.EffluentStreamGroup)
            If selectedStream Is Nothing Then Return
            ShowDialog(selectedStream, Network, UnitManager, False)

        End Sub

#End Region

#Region "Table Edits"

        ''' <summary>
        ''' Pushes rows added or removed in the grid into the network. It is ignored while the list
        ''' is reloaded, while an edit is committed, or while this handler is already writing.
        ''' </summary>
        Private Sub HandleEffluentsCollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
            If _TableChanged OrElse _IsUpdatingStreams OrElse _IsManualEditCommmit Then Return
            Select Case e.Action
                Case NotifyCollectionChangedAction.Add
                    If e.NewItems.Count < 1 Then Return
                    If _TableChanged Then Return
                    ' Only the first new item is handled. It is added to or updated in the
                    ' network, and NetworkHashCode is raised so bindings refresh.
                    Dim addedStream As Model.StreamGroup = TryCast(e.NewItems(0), Model.StreamGroup)
                    ' Set before writing, so the network's CollectionChanged from
                    ' AddOrUpdateNetworkItem does not call UpdateStreams and clear the grid
                    ' mid-event.
                    _TableChanged = True
                    If addedStream IsNot Nothing Then
                        CalculateMCpOrDuty(_ModifiedCellHeader, addedStream)
                        Network.AddOrUpdateNetworkItem(addedStream)
                        RaisePropertyChanged("NetworkHashCode")
                    End If
                    _TableChanged = False
                Case System.Collections.Specialized.NotifyCollectionChangedAction.Remove
                    _TableChanged = True
                    If e.OldItems.Count < 1 Then Return
                    Dim removedStream As Model.StreamGroup = TryCast(e.OldItems(0), Model.StreamGroup)
                    ' Network items are keyed by GUID, so the removed row's GUID identifies the
                    ' item to drop.
                    Network.NetworkItems.Remove(removedStream.GUID)
                    _TableChanged = False
                    RaisePropertyChanged("NetworkHashCode")
            End Select
        End Sub

#End Region

#Region "Stream manual edit"

        Private Const PROPERTY_NAME As String = "Name"
        Private Const PROPERTY_MCP As String = "MCp"
        Private Const PROPERTY_DUTY As String = "Duty"

        ''' <summary>
        ''' Resource ID of the invalid-name message, formatted with the rejected text.
        ''' </summary>
        Private Const STR_INVALID_NAME As Integer = 14136

        ''' <summary>
        ''' Asks a yes/no question built from resource strings and the stream name, and removes the
        ''' stream from the network by GUID only on Yes. The grid then drops the row through
        ''' HandleNetworkItemsCollectionChanged and UpdateStreams.
        ''' </summary>
        Private Sub HandleDeleteStreamCommandExecuted(sender As Object, e As ExecutedRoutedEventArgs)
            Dim s As DataGridCell = TryCast(e.OriginalSource, DataGridCell)
            If s Is Nothing OrElse s.DataContext Is Nothing Then Return
            Dim selectedStream As Model.EffluentStreamGroup = TryCast(s.DataContext, Model.EffluentStreamGroup)
            If selectedStream Is Nothing Then Return
            If MessageBox.Show(
                String.Format(LanguageResources.ResourcesUtil.GetString(13353), _
                    selectedStream.Name), _
                    LanguageResources.ResourcesUtil.GetString(557),
                    MessageBoxButton.YesNo, MessageBoxImage.Question) = MessageBoxResult.Yes _
            Then Network.NetworkItems.Remove(selectedStream.GUID)

        End Sub


        ''' <summary>
        ''' Disabled on a locked network. When the source is not a cell the command is enabled,
        ''' while a cell is enabled only if its row holds an effluent group, so a row with any other
        ''' DataContext, such as the new-row placeholder, cannot be deleted.
        ''' </summary>
        Private Sub HandleDeleteStreamCommandCanExecute(sender As Object, e As CanExecuteRoutedEventArgs)
            If Not Network Is Nothing AndAlso Network.IsLocked Then
                e.CanExecute = False
                Return
            End If
            Dim s As DataGridCell = TryCast(e.OriginalSource, DataGridCell)
            If s Is Nothing Then
                e.CanExecute = True
                Return
            End If
            If TryCast(s.DataContext, Model.EffluentStreamGroup) Is Nothing Then
                e.CanExecute = False
            Else
                e.CanExecute = True
            End If
        End Sub

        ''' <summary>
        ''' DataGrid columns are not in the visual tree and cannot pick up this DataContext, so
        ''' visibility notifications are copied onto the columns here.
        ''' </summary>
        Private Sub HandlePropertyChanged(sender As Object, e As PropertyChangedEventArgs)
            If e.PropertyName = "DTMinColumnVisibility" Then DTMinCol.Visibility = DTMinColumnVisibility
            Select Case e.PropertyName
                Case "DTMinColumnVisibility"
                    DTMinCol.Visibility = DTMinColumnVisibility
                Case "TemperatureFlexibilityColumnVisibility"
                    colTemperatureFlexibility.Visibility = TemperatureFlexibilityColumnVisibility
            End Select
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Convert shows True as "=" and False as "&gt;". ConvertBack returns False only for "&gt;" and
    ''' True for any other string.
    ''' </summary>
    Public Class IsTemperatureBoundConverter : Implements System.Windows.Data.IValueConverter

        Public Function Convert(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
            Dim b As Boolean = CType(value, Boolean)
            If b Then Return "=" Else Return ">"
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
            Dim s As String = CType(value, String)
            If s = ">" Then Return False Else Return True
        End Function
    End Class

End Namespace
