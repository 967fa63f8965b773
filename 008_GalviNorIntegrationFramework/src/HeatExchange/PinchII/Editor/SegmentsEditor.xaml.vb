' Hosts a data grid for editing the segments of one stream group in a modal window. ShowDialog is
' the only way in from outside: it builds the editor through the private constructor, which stores
' the group, network and unit manager in dependency properties and makes the editor its own
' DataContext. Committed edits of MCp or Duty reset the stream's unknowns, recompute them and
' publish the network's new hash code, and network property changes publish it too. After the
' dialog closes the editor is disposed, which detaches the handlers it attached.
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Navigation
Imports System.Windows.Threading
Imports GalviNor.CustomControls
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkForm
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util.Collections
Imports GalviNor.Util.Form

Namespace HeatExchange.PinchII.Editor

    Public Class SegmentsEditor
        Implements INetworkView

#Region "Constants"
        ''' <summary>
        ''' Resource id resolved by ResourcesUtil.GetString for the window title.
        ''' </summary>
        Private Const STR_SEGMENT_EDITOR = 14123 'Segments
        ''' <summary>
        ''' Resolved through ResourcesUtil.GetString and compared with a column's SortMemberPath to
        ''' tell which column was edited.
        ''' </summary>
        Private Const HEADER_MCP = "MCp"
        Private Const HEADER_DUTY = "Duty"
#End Region

#Region "Fields"
        Private _DisposedValue As Boolean ' To detect redundant calls
        ''' <summary>
        ''' Set while HandleCellEditEnding commits the row itself, so the CellEditEnding raised
        ''' again by that commit is ignored instead of recursing.
        ''' </summary>
        Private _IsManualEditCommmit As Boolean
#End Region

#Region "Properties"

        ''' <summary>
        ''' ShowDialog sets this from the caller's flag combined with the network's lock; it is
        ''' reachable by bindings because DataContext is the editor itself.
        ''' </summary>
        Private Shared ReadOnly IsReadOnlyProperty As DependencyProperty = DependencyProperty.Register(NameOf(IsReadOnly), GetType(Boolean), GetType(SegmentsEditor))
        Public Property IsReadOnly As Boolean
            Get
                Return CBool(GetValue(IsReadOnlyProperty))
            End Get
            Set(value As Boolean)
                SetValue(IsReadOnlyProperty, value)
            End Set
        End Property

        Private Shared ReadOnly NetworkProperty As DependencyProperty = DependencyProperty.Register(NameOf(Network), GetType(ANetwork), GetType(SegmentsEditor))
        Private Property Network As ANetwork
            Get
                Return DirectCast(GetValue(NetworkProperty), ANetwork)
            End Get
            Set(value As ANetwork)
                SetValue(NetworkProperty, value)
            End Set
        End Property

        ''' <summary>
        ''' Holds the network's last hash code; setting a dependency property raises a change only
        ''' when the number differs, so dependents see an update only when the network's hash
        ''' changed.
        ''' </summary>
        Private Shared ReadOnly NetworkHashCodeProperty As DependencyProperty = DependencyProperty.Register(NameOf(NetworkHashCode), GetType(Integer), GetType(SegmentsEditor))
        Private Property NetworkHashCode As Integer
            Get
                Return CInt(GetValue(NetworkHashCodeProperty))
            End Get
            Set(ByVal value As Integer)
                SetValue(NetworkHashCodeProperty, value)
            End Set
        End Property

        Private Shared ReadOnly StreamGroupProperty As DependencyProperty = DependencyProperty.Register(NameOf(StreamGroup), GetType(StreamGroup), GetType(SegmentsEditor))
        Private Property StreamGroup As StreamGroup
            Get
                Return DirectCast(GetValue(StreamGroupProperty), StreamGroup)
            End Get
            Set(value As StreamGroup)
                SetValue(StreamGroupProperty, value)
            End Set
        End Property

        Private Shared ReadOnly UnitManagerProperty As DependencyProperty = DependencyProperty.Register(NameOf(UnitManager), GetType(PinchIIUnitManager), GetType(SegmentsEditor))
        Private Property UnitManager As PinchIIUnitManager
            Get
                Return DirectCast(GetValue(UnitManagerProperty), PinchIIUnitManager)
            End Get
            Set(value As PinchIIUnitManager)
                SetValue(UnitManagerProperty, value)
            End Set
        End Property

#End Region


#Region "Methods"

        ' Protects the signature but hides it in intellisense
        Protected Sub New()
            InitializeComponent()
        End Sub

        ''' <summary>
        ''' Private so that instances come only from ShowDialog; the fields are set before
        ''' AddEventHandlers because it reads StreamGroup and Network.
        ''' </summary>
        Private Sub New(ByVal streamGroup As StreamGroup, ByVal network As ANetwork, ByVal unitManager As PinchIIUnitManager)
            MyBase.New()
            Me.InitializeComponent()
            Me.StreamGroup = streamGroup
            Me.Network = network
            Me.UnitManager = unitManager
            Me.DataContext = Me
            Me.AddEventHandlers()
        End Sub

        ''' <summary>
        ''' Removing first keeps a second call from attaching each handler twice; removing a handler
        ''' that was never attached has no effect.
        ''' </summary>
        Private Sub AddEventHandlers() Implements NetworkForm.INetworkView.AddEventHandlers

            Me.RemoveEventHandlers()

            If Me.StreamGroup IsNot Nothing Then
                AddHandler Me.StreamGroup.Segments.CollectionChanged, AddressOf Me.HandleSegmentsChanged
                AddHandler Me.StreamGroup.PropertyChanged, AddressOf Me.HandleStreamGroupPropertyChanged
            End If


            If Me.Network IsNot Nothing Then
                AddHandler Me.Network.PropertyChanged, AddressOf Me.HandleNetworkPropertyChanged
            End If

        End Sub

        ''' <summary>
        ''' Closes the hosting window only when the editor's Parent is a Window; otherwise the call
        ''' does nothing.
        ''' </summary>
        Private Sub Close()
            Dim parentWindow = TryCast(Me.Parent, Window)
            If parentWindow IsNot Nothing Then
                parentWindow.Close()
            End If
        End Sub

        ''' <summary>
        ''' Handlers are removed before Network and StreamGroup are cleared, because
        ''' RemoveEventHandlers finds the event sources through those properties; later calls do
        ''' nothing more.
        ''' </summary>
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If Not Me._DisposedValue Then
                If disposing Then
                    Me.RemoveEventHandlers()
                    Me.Network = Nothing
                    Me.StreamGroup = Nothing
                End If
            End If
            Me._DisposedValue = True
        End Sub

        Public Sub Dispose() Implements System.IDisposable.Dispose
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        Private Sub RemoveEventHandlers() Implements NetworkForm.INetworkView.RemoveEventHandlers

            If Me.StreamGroup IsNot Nothing Then
                RemoveHandler Me.StreamGroup.Segments.CollectionChanged, AddressOf Me.HandleSegmentsChanged
                RemoveHandler Me.StreamGroup.PropertyChanged, AddressOf Me.HandleStreamGroupPropertyChanged
            End If

            If Me.Network IsNot Nothing Then
                RemoveHandler Me.Network.PropertyChanged, AddressOf Me.HandleNetworkPropertyChanged
            End If
        End Sub

        ''' <summary>
        ''' Network must be non-null, since its IsLocked is read here, and a locked network forces
        ''' read-only whatever the caller passed. ShowDialog blocks until the window closes; the
        ''' editor is then disposed so the group and network no longer hold its handlers.
        ''' </summary>
        Public Shared Sub ShowDialog(ByVal streamGroup As StreamGroup, ByVal network As ANetwork, ByVal unitManager As PinchIIUnitManager, ByVal isReadOnly As Boolean)

            Dim navigationWindow = New NavigationWindow()
            Dim segmentsEditor = New SegmentsEditor(streamGroup, network, unitManager) With {
                .IsReadOnly = isReadOnly Or network.IsLocked
            }
            navigationWindow.Content = segmentsEditor
            navigationWindow.Title = ResourcesUtil.GetString(STR_SEGMENT_EDITOR, LanguageResources.LanguageSelection.Default)
            navigationWindow.ShowsNavigationUI = False
            ' The window opens at 275 by 300 and cannot be shrunk below that size.
            navigationWindow.Width = 275
            navigationWindow.Height = 300
            navigationWindow.MinWidth = navigationWindow.Width
            navigationWindow.MinHeight = navigationWindow.Height
            navigationWindow.ShowDialog()
            segmentsEditor.Dispose()
            segmentsEditor = Nothing

        End Sub

        Private Sub HandleCellEditEnding(ByVal sender As Object, ByVal e As DataGridCellEditEndingEventArgs)
            'We call update automaticaly when the unknowns are calculated
            If e.EditAction <> DataGridEditAction.Commit Then Return

            ' On a user's commit, the edited column picks the single unknown (MCp or Duty) the
            ' stream's calculator gets, and other columns leave the unknown set as it is; the row
            ' is then committed so the new value reaches the stream before CalculateUnknowns runs.
            If Not Me._IsManualEditCommmit Then
                Dim editedStream = TryCast(e.Row.DataContext, Model.Stream)
                If editedStream Is Nothing Then Return
                If e.Column.SortMemberPath = ResourcesUtil.GetString(HEADER_MCP) Then
                    editedStream.UnknownCalculator.Unknowns.Clear()
                    editedStream.UnknownCalculator.Unknowns.SetOn(UnknownCalculatorID.MCp)
                ElseIf e.Column.SortMemberPath = ResourcesUtil.GetString(HEADER_DUTY) Then
                    editedStream.UnknownCalculator.Unknowns.Clear()
                    editedStream.UnknownCalculator.Unknowns.SetOn(UnknownCalculatorID.Duty)
                End If

                Me._IsManualEditCommmit = True
                ' This commit raises CellEditEnding again; the flag set just above makes that
                ' nested call skip this block.
                Me.SegmentDataGrid.CommitEdit(DataGridEditingUnit.Row, True)
                Me._IsManualEditCommmit = False

                'Calculate Unknows and update network hash
                editedStream.UnknownCalculator.CalculateUnknowns()

                ' Publishing the hash code after recalculation lets anything depending on
                ' NetworkHashCode see the changed network.
                Me.NetworkHashCode = Me.Network.GetHashCode
            End If
        End Sub

        Private Sub HandleCopyToClipboard(ByVal sender As Object, ByVal e As RoutedEventArgs)
            Me.SegmentDataGrid.CopyToClipBoard()
        End Sub

        ''' <summary>
        ''' Deletes the stream of the cell the command came from; when the source is not a cell
        ''' holding a stream, nothing is removed.
        ''' </summary>
        Private Sub HandleDeleteStreamCommandExecuted(ByVal sender As Object, ByVal e As ExecutedRoutedEventArgs)
            Dim cell = TryCast(e.OriginalSource, DataGridCell)
            If cell IsNot Nothing AndAlso cell.DataContext IsNot Nothing Then
                Dim selectedStream = TryCast(cell.DataContext, Model.Stream)
                If selectedStream IsNot Nothing Then
                    Me.StreamGroup.Segments.Remove(selectedStream)
                End If
            End If
        End Sub

        Private Sub HandleDeleteStreamCommandCanExecute(ByVal sender As Object, ByVal e As CanExecuteRoutedEventArgs)

            ' Deletion is allowed only for an OriginalNetwork that is not locked and whose group
            ' contains segments; TypeOf also yields False when Network is Nothing.
            If Not TypeOf Me.Network Is OriginalNetwork Then
                e.CanExecute = False
                Return
            End If
            If Me.Network IsNot Nothing AndAlso Me.Network.IsLocked Then
                e.CanExecute = False
                Return
            End If
            If Not Me.StreamGroup.ContainsSegments Then
                e.CanExecute = False
                Return
            End If

            Dim cell = TryCast(e.OriginalSource, DataGridCell)

            ' From a cell, the row must hold a stream; a source that is not a cell still enables
            ' the command, though the Executed handler then removes nothing.
            If cell IsNot Nothing Then
                If TypeOf cell.DataContext Is Model.Stream Then
                    e.CanExecute = True
                Else
                    e.CanExecute = False
                End If
            Else
                e.CanExecute = True
            End If
        End Sub

        Private Sub HandleExportDataGridToImage(ByVal sender As Object, ByVal e As RoutedEventArgs)
            ClipBoardHelper.CopyFrameworkElementToClipboard(Me.SegmentDataGrid)
        End Sub

        Private Sub HandleNetworkPropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
            ' Any network property change refreshes NetworkHashCode, whichever property it was.
            Me.NetworkHashCode = Me.Network.GetHashCode
        End Sub

        ''' <summary>
        ''' OK only closes the window; it neither saves nor reverts anything itself.
        ''' </summary>
        Private Sub HandleOKClick(sender As Object, e As RoutedEventArgs)
            Me.Close()
            Return
        End Sub

        Private Sub HandleSegmentsChanged(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            Select Case e.Action
                Case Is = NotifyCollectionChangedAction.Remove
                    Return
                Case Is = NotifyCollectionChangedAction.Add
                    Return
            End Select

            Return

        End Sub

        Private Sub HandleStreamGroupPropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)

        End Sub


#End Region

    End Class


End Namespace
