' Shows the stream-mode items of a pinch network in an editable data grid, keeps grid and network
' in step, and colours cells whose values are unknown. The constructor calls UpdateNetwork, which
' copies each item passing PinchStream.IsStreamModeStream from Network.NetworkItems into a fresh
' Streams collection and binds it through a ListCollectionView, then subscribes to network
' property changes and Streams collection changes. Adding through the combo box and deleting
' through the command both change Network.NetworkItems first and then rebuild Streams with
' UpdateNetwork. Rows the grid itself removes flow the other way, from Streams into the network.
' The flags _TableChanged, _NewStreamAdded and _IsManualEditCommmit stop these paths from
' re-entering each other.
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Input

Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Util.Collections
Imports GalviNor.Util.Form
Imports GalviNor.Integration.LanguageResources

Imports Microsoft.VisualBasic.CompilerServices

Namespace HeatExchange.PinchII.NetworkForm
    Public Class TargetingStreamsTable
        Implements INetworkView
        Implements IDisposable


#Region "Properties"
        ''' <summary>
        ''' Set by Dispose(Boolean) so that a second call does nothing.
        ''' </summary>
        Private _DisposedValue As Boolean
        ''' <summary>
        ''' True only while the add handler inserts a new item, so HandlePropertyChanged skips its
        ''' work during that time.
        ''' </summary>
        Private _NewStreamAdded As Boolean = False
        ''' <summary>
        ''' True only while HandleStreamsChanged removes a grid row's item from the network;
        ''' UpdateNetwork exits while it is set.
        ''' </summary>
        Private _TableChanged As Boolean = False
        ''' <summary>
        ''' Guards HandleCellEditEnding against the recursive CellEditEnding raised by its own
        ''' CommitEdit call.
        ''' </summary>
        Private _IsManualEditCommmit As Boolean = False
        Private Const STR_HEADER_STREAM_NAME As Integer = 8107
        ''' <summary>
        ''' Resource id of the warning text, formatted with the rejected name when a rename is
        ''' refused.
        ''' </summary>
        Private Const STR_WARNING_INVALID_NAME As Integer = 14136


#Region "Dependancy Properties"
        ''' <summary>
        ''' Registered as dependency properties so bindings can reach them once DataContext is set
        ''' to this control in the constructor.
        ''' </summary>
        Private Shared ReadOnly StreamsProperty As DependencyProperty = DependencyProperty.Register(NameOf(Streams), GetType(CustomObservableCollection(Of PinchStream)), GetType(TargetingStreamsTable))
        Private Shared ReadOnly NetworkProperty As DependencyProperty = DependencyProperty.Register(NameOf(Network), GetType(ANetwork), GetType(TargetingStreamsTable))
        ''' <summary>
        ''' Holds the hash code of the last non-null network passed to UpdateNetwork.
        ''' </summary>
        Private Shared ReadOnly NetworkHashCodeProperty As DependencyProperty = DependencyProperty.Register(NameOf(NetworkHashCode), GetType(Integer), GetType(TargetingStreamsTable))
        Private Shared ReadOnly UnitManagerProperty As DependencyProperty = DependencyProperty.Register(NameOf(UnitManager), GetType(PinchIIUnitManager), GetType(TargetingStreamsTable))

        Private Property Streams As CustomObservableCollection(Of PinchStream)
            Get
                Return GetValue(StreamsProperty)
            End Get
            Set(value As CustomObservableCollection(Of PinchStream))
                SetValue(StreamsProperty, value)
            End Set
        End Property


        Private Property Network As ANetwork
            Get
                Return GetValue(NetworkProperty)
            End Get
            Set(value As ANetwork)
                SetValue(NetworkProperty, value)
            End Set
        End Property
        Private Property NetworkHashCode As Integer
            Get
                Return GetValue(NetworkHashCodeProperty)
            End Get
            Set(value As Integer)
                SetValue(NetworkHashCodeProperty, value)
            End Set
        End Property
        Private Property UnitManager As PinchIIUnitManager
            Get
                Return GetValue(UnitManagerProperty)
            End Get
            Set(value As PinchIIUnitManager)
                SetValue(UnitManagerProperty, value)
            End Set
        End Property
#End Region


#End Region


#Region "Constructor"
        ''' <summary>
        ''' UpdateNetwork runs before the type check, and it makes AddGrid visible. For any network
        ''' that is not a TargetingNetwork, the check then collapses AddGrid again and forbids row
        ''' deletion. A targeting network gets deletable rows, but new rows come only from the add
        ''' combo box and never from the grid.
        ''' </summary>
        Public Sub New(ByVal Network As ANetwork, ByVal manager As PinchIIUnitManager)
            MyBase.New()

            ' This call is required by the designer.
            InitializeComponent()
            UnitManager = manager
            ' Add any initialization after the InitializeComponent() call.
            UpdateNetwork(Network)
            If TypeOf Network Is TargetingNetwork Then
                StreamsDataGrid.CanUserDeleteRows = True
                StreamsDataGrid.CanUserAddRows = False
                AddGrid.Visibility = Visibility.Visible
            Else
                StreamsDataGrid.CanUserDeleteRows = False
                AddGrid.Visibility = Visibility.Collapsed
            End If
            Me.DataContext = Me
            InitializeColumnReadOnlyProperty()
            ' AddEventHandlers removes the handlers first, so the subscriptions UpdateNetwork
            ' already made are not doubled.
            AddEventHandlers()
        End Sub

        'This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) below.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        ''' <summary>
        ''' Handlers are detached before Streams is disposed, so no collection event reaches this
        ''' control during or after disposal.
        ''' </summary>
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If Not _DisposedValue Then
                If disposing Then
                    'dispose managed resources
                    RemoveEventHandlers()
                    Streams.Dispose()
                End If
            End If
            _DisposedValue = True
        End Sub

        Private Sub InitializeColumnReadOnlyProperty()
            colStreamType.IsReadOnly = True
        End Sub

        ''' <summary>
        ''' Detaching first lets this run any number of times while keeping at most one subscription
        ''' per event. Removing a delegate that was never added has no effect.
        ''' </summary>
        Private Sub AddEventHandlers() Implements INetworkView.AddEventHandlers

            RemoveEventHandlers()

            If Network IsNot Nothing Then
                AddHandler Network.PropertyChanged, AddressOf HandlePropertyChanged
            End If
            If Streams IsNot Nothing Then
                AddHandler Streams.CollectionChanged, AddressOf HandleStreamsChanged
            End If

        End Sub

        Private Sub RemoveEventHandlers() Implements INetworkView.RemoveEventHandlers
            If Network IsNot Nothing Then
                RemoveHandler Network.PropertyChanged, AddressOf HandlePropertyChanged
            End If
            If Streams IsNot Nothing Then
                RemoveHandler Streams.CollectionChanged, AddressOf HandleStreamsChanged
            End If
        End Sub

#End Region

#Region "Methods"

        ''' <summary>
        ''' The DT column is shown only when the network's DTMinType is not GlobalContribution. It
        ''' is re-evaluated on every network property change.
        ''' </summary>
        Private Sub UpdateColumnVibility()
            If Network.DTMinType = DTMinType.GlobalContribution Then
                colDT.Visibility = Visibility.Collapsed
            Else
                colDT.Visibility = Visibility.Visible
            End If
        End Sub

        ''' <summary>
        ''' Nothing changes when newNetwork is Nothing. Otherwise the old network and collection are
        ''' unsubscribed, a new Streams is built in NetworkItems.Keys order, and the handlers are
        ''' attached to the new instances.
        ''' </summary>
        Private Sub UpdateNetwork(ByVal newNetwork As ANetwork)
            If _TableChanged Then
                Exit Sub
            End If
            If newNetwork IsNot Nothing Then
                NetworkHashCode = newNetwork.GetHashCode
            End If
            RemoveEventHandlers()
            If newNetwork IsNot Nothing Then
                Network = newNetwork
                ' A new collection is built each time, which is why the handlers on the old one
                ' were removed at 162.
                Streams = New CustomObservableCollection(Of PinchStream)
                For Each key As Guid In Network.NetworkItems.Keys
                    If PinchStream.IsStreamModeStream(Network.NetworkItems.Item(key)) Then

                        Streams.Add(Network.NetworkItems.Item(key))
                    End If
                Next
                Dim collectionView As New ListCollectionView(Streams)
                StreamsDataGrid.ItemsSource = collectionView
                UpdateColumnVibility()
                AddGrid.Visibility = Visibility.Visible
                AddEventHandlers()
            End If

        End Sub
#End Region


#Region "EventHandlers"
        Private Sub HandleAddButtonClick(sender As Object, e As RoutedEventArgs)
            ' The button only opens the drop-down; the chosen entry is handled in
            ' HandleAddComboboxSelectionChanged.
            cboAdd.IsDropDownOpen = True
        End Sub

        Private Sub HandleAddComboboxDropDownClosed(sender As Object, e As EventArgs)
            ' Resetting to -1 lets the same entry be picked again. The reset itself raises
            ' SelectionChanged with no selected item, and the handler returns at 204.
            cboAdd.SelectedIndex = -1
        End Sub

        Private Sub HandleAddComboboxSelectionChanged(sender As Object, e As SelectionChangedEventArgs)
            If Network Is Nothing Then
                Exit Sub
            End If
            Dim selectedItem As ComboBoxItem = Nothing
            ' The selected item is taken from the sender, then from the original source, and
            ' finally from cboAdd.
            If TypeOf sender Is ComboBox Then
                selectedItem = CType(CType(sender, ComboBox).SelectedItem, ComboBoxItem)
            ElseIf TypeOf e.OriginalSource Is ComboBox Then
                selectedItem = CType(CType(e.OriginalSource, ComboBox).SelectedItem, ComboBoxItem)
            Else
                selectedItem = CType(cboAdd.SelectedItem, ComboBoxItem)
            End If
            If selectedItem Is Nothing Then
                Exit Sub
            End If
            If selectedItem.Tag Is Nothing Then
                Exit Sub
            End If
            ' Suppresses HandlePropertyChanged while the item is added to the network.
            _NewStreamAdded = True
            Select Case selectedItem.Tag.ToString
                Case "AddProcessStream"
                    ' Process stream groups may change hot/cold state. Effluent groups are created
                    ' as hot with their state locked.
                    Network.NetworkItems.Add(New ProcessStreamGroup With {
                                             .CanChangeState = True})
                Case "AddEffluentStream"
                    Network.NetworkItems.Add(New EffluentStreamGroup With {
                                             .CanChangeState = False,
                                             .IsHotColdOrUndefined = Stream.HotColdOrUndefined.Hot})
                Case Else
                    Exit Sub
            End Select
            _NewStreamAdded = False
            ' Rebuilds Streams from the network so the new item appears in the grid.
            UpdateNetwork(Network)
        End Sub

        Private Sub HandleCopyToClipboard(sender As Object, e As RoutedEventArgs)
            StreamsDataGrid.CopyToClipBoard()
        End Sub

        Private Sub HandleExportDataGridToImage(sender As Object, e As RoutedEventArgs)
            ClipBoardHelper.CopyFrameworkElementToClipboard(Me.StreamsDataGrid)
        End Sub

        Private Sub HandleStreamsChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
            Select Case e.Action
                ' Added rows reach Streams only through UpdateNetwork, so nothing is pushed back
                ' to the network here.
                Case NotifyCollectionChangedAction.Add

                Case NotifyCollectionChangedAction.Remove
                    If e.OldItems.Count < 1 Then
                        Exit Sub
                    End If
                    ' Only the first removed item is mirrored into the network.
                    Dim selectedStream As PinchStream = TryCast(e.OldItems(0), PinchStream)
                    ' Keeps UpdateNetwork from rebuilding Streams if it is reached while the
                    ' network removes the item.
                    _TableChanged = True
                    Network.NetworkItems.Remove(selectedStream.GUID)
                    _TableChanged = False

            End Select
        End Sub

        Private Sub HandlePropertyChanged(sender As Object, e As PropertyChangedEventArgs)
            If _NewStreamAdded Then
                Exit Sub
            End If
            UpdateColumnVibility()
        End Sub

        Private Sub HandleCellEditEnding(sender As Object, e As DataGridCellEditEndingEventArgs)
            ' Calling CommitEdit below raises CellEditEnding again; the flag makes that nested
            ' call a no-op.
            If e.EditAction = DataGridEditAction.Commit AndAlso Not _IsManualEditCommmit Then
                _IsManualEditCommmit = True
                ' The column is identified by its SortMemberPath, so the name check runs only for
                ' the column bound to Name.
                Dim columnHeader As String = e.Column.SortMemberPath
                Dim editedTextBox As TextBox = Nothing

                If TypeOf e.EditingElement Is TextBox Then
                    editedTextBox = DirectCast(e.EditingElement, TextBox)
                End If
                If columnHeader = "Name" And editedTextBox IsNot Nothing Then
                    Dim stream As INetworkItem = TryCast(e.EditingElement.DataContext, INetworkItem)
                    If stream IsNot Nothing Then
                        ' An unchanged name is always accepted. Renaming "H1" to a name that
                        ' IsNameAvailable rejects, such as another item's "C1", cancels the edit,
                        ' shows the warning and restores "H1" from the network item.
                        If stream.Name <> editedTextBox.Text AndAlso Not Network.IsNameAvailable(editedTextBox.Text, stream) Then
                            e.Cancel = True
                            MessageBox.Show(ResourcesUtil.GetString(STR_WARNING_INVALID_NAME, editedTextBox.Text))
                            editedTextBox.Text = Network.NetworkItems(stream.GUID).Name
                        End If
                    End If
                End If
                If Not e.Cancel Then
                    ' Commits the whole row at once, so an accepted cell edit reaches the bound
                    ' item without waiting for the user to leave the row.
                    StreamsDataGrid.CommitEdit(DataGridEditingUnit.Row, True)
                End If
                _IsManualEditCommmit = False
            End If
        End Sub

        Private Sub HandleStreamCheckChanged(sender As Object, e As RoutedEventArgs)
            Dim chk As CheckBox = TryCast(sender, CheckBox)
            If chk Is Nothing Then
                Exit Sub
            End If
            Dim target As PinchStream = TryCast(chk.DataContext, PinchStream)
            If target Is Nothing Then
                Exit Sub
            End If
            ' A checked box means the stream is targeted, so its GUID is taken off IgnoreList.
            ' Unchecking adds it. The Contains checks keep the list free of duplicates.
            If chk.IsChecked.GetValueOrDefault() Then
                If Network.TargetingTool.IgnoreList.Contains(target.GUID) Then
                    Network.TargetingTool.IgnoreList.Remove(target.GUID)
                End If
            Else
                If Not Network.TargetingTool.IgnoreList.Contains(target.GUID) Then
                    Network.TargetingTool.IgnoreList.Add(target.GUID)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Removes the clicked row's item from the network by GUID and then rebuilds the grid. The
        ''' rebuild also runs when the cell's DataContext is not a PinchStream.
        ''' </summary>
        Private Sub HandleDeleteIUnitCommandExecuted(sender As Object, e As RoutedEventArgs)
            Dim dgCell As DataGridCell = TryCast(e.OriginalSource, DataGridCell)
            If dgCell Is Nothing Then
                Exit Sub
            End If
            If dgCell.DataContext Is Nothing Then
                Exit Sub
            End If
            Dim selectedStream As PinchStream = TryCast(dgCell.DataContext, PinchStream)
            If selectedStream IsNot Nothing Then
                Network.NetworkItems.Remove(selectedStream.GUID)
            End If
            UpdateNetwork(Network)
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Multi-value converter that returns the highlight brush for a stream with an unknown value
    ''' and black otherwise.
    ''' </summary>
    Public Class UnknownColorConverter
        Implements System.Windows.Data.IMultiValueConverter

        Private UnknownColor As Media.Brush = New Media.SolidColorBrush(Media.Color.FromRgb(CByte(63), CByte(162), CByte(183)))
        ''' <summary>
        ''' Selects which unknown flag this converter instance tests.
        ''' </summary>
        Public Property CurrentProperty As StreamUnknown.UnknownFlags

        Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IMultiValueConverter.Convert
            Dim stream As PinchStream = Nothing
            ' If several values are PinchStreams, the last one wins. With none, the result is
            ' black.
            For Each value In values
                If TypeOf value Is PinchStream Then
                    stream = DirectCast(value, PinchStream)
                End If
            Next

            If stream Is Nothing Then
                Return Media.Brushes.Black
            End If

            Dim g As ProcessStreamGroup = TryCast(stream, ProcessStreamGroup)
            If g IsNot Nothing Then
                ' A process stream group that contains segments is always highlighted, whatever
                ' CurrentProperty is.
                If g.ContainsSegments Then
                    Return UnknownColor
                End If
            End If


            If stream.UnknownCalculator.Unknowns.IsOn(CurrentProperty) Then
                Return UnknownColor
            Else
                Return Media.Brushes.Black
            End If
        End Function

        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As Globalization.CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Return Nothing
        End Function
    End Class

End Namespace
