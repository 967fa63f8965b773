' Opens a modal editor on a heat-exchange stream group that edits the live object directly and
' restores a snapshot when the edit is abandoned. ShowDialog resets the shared close flags, builds
' the editor inside a fresh NavigationWindow and blocks until it closes, then disposes the editor
' to drop its PropertyChanged subscription. The constructor takes a clone of the stream before any
' edit. Cancel copies that clone back, and the shared Closing handler does the same when neither
' OK nor Cancel set its flag, so only OK keeps the changes. While the editor is open, a change to
' MCp or Duty triggers a recalculation of the stream's unknowns.
Imports System.Windows
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkForm
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.ErrorViews

Namespace HeatExchange.PinchII.Editor

    Partial Public Class StreamEditor
        Inherits System.Windows.Navigation.PageFunction(Of Model.StreamGroup)
        Implements NetworkForm.INetworkView
        Implements IDisposable

#Region "Members"

        ''' <summary>
        ''' Set by the first Dispose call so that later calls do nothing.
        ''' </summary>
        Private _DisposedValue As Boolean

        ''' <summary>
        ''' Shared and WithEvents: assigning a new window here moves the Closing handler to that
        ''' window, so only the most recently opened editor window is watched.
        ''' </summary>
        Private Shared WithEvents _HostingWindow As System.Windows.Navigation.NavigationWindow
        ''' <summary>
        ''' Re-entrancy guard for HandleStreamPropertyChanged; it is true only while
        ''' CalculateUnknowns runs.
        ''' </summary>
        Private _IsCalculatingUnknown As Boolean = False
        Private _Network As Model.ANetwork
        ''' <summary>
        ''' Clone taken in the constructor before any edit; Cancel, or a window close without OK,
        ''' copies it back onto Stream.
        ''' </summary>
        Private _StreamInitialState As StreamGroup

        Private Const STR_STREAM_EDITOR As Integer = 13168
        Private Const STR_STREAM As Integer = 14126
        Private Const PROPERTY_MCP As String = "MCp"
        Private Const PROPERTY_DUTY As String = "Duty"

        Private Shared ReadOnly IsReadOnlyProperty As System.Windows.DependencyProperty = System.Windows.DependencyProperty.Register("IsReadOnly", GetType(System.Boolean), GetType(StreamEditor))
        Private Shared ReadOnly StreamProperty As System.Windows.DependencyProperty = System.Windows.DependencyProperty.Register("Stream", GetType(StreamGroup), GetType(StreamEditor))
        Private Shared ReadOnly UnitManagerProperty As System.Windows.DependencyProperty = System.Windows.DependencyProperty.Register("UnitManager", GetType(PinchIIUnitManager), GetType(StreamEditor))
        Private Shared ReadOnly ValidationToolProperty As System.Windows.DependencyProperty = System.Windows.DependencyProperty.Register("ValidationTool", GetType(StreamsValidationTool), GetType(StreamEditor))

        ''' <summary>
        ''' Shared flags that the shared Closing handler reads to tell an OK or Cancel close from a
        ''' close through the window frame; ShowDialog clears both before each dialog.
        ''' </summary>
        Private Shared _WasClosedViaOKButton As Boolean = False
        Private Shared _WasClosedViaCancelButton As Boolean = False

#End Region

#Region "Properties"

        ''' <summary>
        ''' Backed by a dependency property so the page's bindings can read it, since DataContext is
        ''' the page itself; ShowDialog sets it from the caller's flag or from a locked network.
        ''' </summary>
        Public Property IsReadOnly As Boolean
            Get
                Return CType(GetValue(IsReadOnlyProperty), Boolean)
            End Get
            Set(ByVal value As Boolean)
                SetValue(IsReadOnlyProperty, value)
            End Set
        End Property

        ''' <summary>
        ''' The stream being edited in place, not a copy, so every bound edit reaches the caller's
        ''' object at once.
        ''' </summary>
        Private Property Stream As StreamGroup
            Get
                Return CType(GetValue(StreamProperty), StreamGroup)
            End Get
            Set(value As StreamGroup)
                SetValue(StreamProperty, value)
            End Set
        End Property

        Private Property UnitManager As PinchIIUnitManager
            Get
                Return CType(GetValue(UnitManagerProperty), PinchIIUnitManager)
            End Get
            Set(ByVal value As PinchIIUnitManager)
                SetValue(UnitManagerProperty, value)
            End Set
        End Property

        Private Property ValidationTool As StreamsValidationTool
            Get
                Return CType(GetValue(ValidationToolProperty), StreamsValidationTool)
            End Get
            Set(value As StreamsValidationTool)
                SetValue(ValidationToolProperty, value)
            End Set
        End Property

#End Region

#Region "Constructor"

        ''' <summary>
        ''' Both stream and unitManager must be non-null, and network must be an ADesignNetwork
        ''' because its validation tool is read through that cast.
        ''' </summary>
        Private Sub New(ByVal stream As StreamGroup, ByVal network As ANetwork, ByVal unitManager As PinchIIUnitManager)
            If stream Is Nothing Then Throw New ArgumentNullException()
            If unitManager Is Nothing Then Throw New ArgumentNullException()
            InitializeComponent()
            ' Binding against the page itself lets the XAML reach Stream, UnitManager,
            ' ValidationTool and IsReadOnly.
            DataContext = Me
            Me.Stream = stream
            Me.UnitManager = unitManager
            ValidationTool = CType(network, ADesignNetwork).StreamsValidationTool
            _Network = network

            ' The snapshot is taken before the handlers are attached, so it holds the state from
            ' before any edit made in this dialog.
            _StreamInitialState = CType(stream.Clone(), StreamGroup)

            ' The error bar is given the validation tool, this stream's GUID and the localized
            ' stream caption.
            errorBarHoster.Content = New ErrorBar(CType(Me.ValidationTool, Model.ValidationTool), stream.GUID, LanguageResources.ResourcesUtil.GetString(STR_STREAM, LanguageResources.LanguageSelection.Default))
            Me.AddEventHandlers()
        End Sub

        Public Sub AddEventHandlers() Implements Framework.HeatExchange.PinchII.NetworkForm.INetworkView.AddEventHandlers
            ' Unsubscribing first keeps a repeated call from subscribing the handler twice.
            RemoveEventHandlers()
            If Stream IsNot Nothing Then
                AddHandler Stream.PropertyChanged, AddressOf HandleStreamPropertyChanged
            End If
        End Sub

#End Region

#Region "Methods"

        ''' <summary>
        ''' Closes the hosting window only when the page's parent is a Window; otherwise the call
        ''' does nothing.
        ''' </summary>
        Private Sub Close()
            Dim win As Window
            win = TryCast(Parent, Window)
            If win Is Nothing Then Return
            win.Close()
        End Sub

        ''' <summary>
        ''' Only the disposing path removes the stream subscription, and the flag makes repeated
        ''' calls return at once.
        ''' </summary>
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If _DisposedValue Then Return
            If disposing Then
                Me.RemoveEventHandlers()
            End If

            _DisposedValue = True
        End Sub

        Public Sub Dispose() Implements System.IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        Public Sub RemoveEventHandlers() Implements Framework.HeatExchange.PinchII.NetworkForm.INetworkView.RemoveEventHandlers
            If Stream IsNot Nothing Then
                RemoveHandler Stream.PropertyChanged, AddressOf HandleStreamPropertyChanged
            End If
        End Sub

        ''' <summary>
        ''' Runs modally and returns only after the window closes, by which point the stream holds
        ''' either the kept edits or its restored snapshot. The dialog is read-only when the caller
        ''' asks for it or when the network is locked.
        ''' </summary>
        Public Shared Sub ShowDialog(streamGroup As StreamGroup, network As ANetwork, unitManager As PinchIIUnitManager, isReadOnly As Boolean)
            _WasClosedViaOKButton = False
            _WasClosedViaCancelButton = False
            _HostingWindow = New System.Windows.Navigation.NavigationWindow()
            Dim editor As New StreamEditor(streamGroup, network, unitManager) With {.IsReadOnly = (isReadOnly Or network.IsLocked)}
            _HostingWindow.Content = editor
            _HostingWindow.Title = LanguageResources.ResourcesUtil.GetString(STR_STREAM_EDITOR, LanguageResources.LanguageSelection.Default)
            _HostingWindow.ShowsNavigationUI = False
            _HostingWindow.Width = 430
            _HostingWindow.Height = 420
            _HostingWindow.MinWidth = _HostingWindow.Width
            _HostingWindow.MinHeight = _HostingWindow.Height
            _HostingWindow.ShowDialog()
            ' Disposing detaches the PropertyChanged handler, so the edited stream no longer holds
            ' a reference to this editor.
            editor.Dispose()
            editor = Nothing
        End Sub

#End Region

#Region "Handlers"

        Private Sub HandleCopyToClipboard(sender As Object, e As RoutedEventArgs)
            System.Windows.Clipboard.Clear()
            System.Windows.Clipboard.SetText("TODO")
        End Sub

        Private Sub HandleCopyImageToClipboard(sender As Object, e As RoutedEventArgs)
            ' The original brush is kept so the on-screen look returns after the capture.
            Dim originalBackground As System.Windows.Media.Brush = MiddleGrid.Background.Clone
            ' A white backdrop is put in place only for the image copied to the clipboard.
            MiddleGrid.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(255, 255, 255))
            GalviNor.Util.Form.ClipBoardHelper.CopyFrameworkElementToClipboard(MiddleGrid)
            MiddleGrid.Background = originalBackground
        End Sub

        Private Sub HandleOKClick(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
            ' Set before closing so that the Closing handler leaves the edits in place.
            _WasClosedViaOKButton = True
            Me.Close()
        End Sub

        ''' <summary>
        ''' Runs on every close of the hosting window, including closes started by OK and Cancel,
        ''' and the flags decide whether to restore the snapshot. Cancel has already restored it, so
        ''' it is skipped here too.
        ''' </summary>
        Private Shared Sub HandleNavigationWindowClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _HostingWindow.Closing
            If Not _WasClosedViaCancelButton And Not _WasClosedViaOKButton Then
                'If the Window was closed using the upper right "X" (close window) then undo the changes made to the Stream
                Dim navigationWindow As System.Windows.Navigation.NavigationWindow = TryCast(sender, System.Windows.Navigation.NavigationWindow)
                If navigationWindow Is Nothing Then Exit Sub

                Dim streamEditor As StreamEditor = TryCast(navigationWindow.Content, StreamEditor)
                If streamEditor Is Nothing Then Exit Sub

                'Copy the values saved before editing began back onto the Stream. This undoes
                ' the modifications that were made to the Stream while the StreamEditor was open.
                streamEditor.Stream.CopyObjectProperties(streamEditor._StreamInitialState)

            End If
        End Sub

        Private Sub HandleSegmentationsClick(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
            ' Opens the segments editor modally on the same stream, network and unit manager,
            ' passing on this dialog's read-only state.
            SegmentsEditor.ShowDialog(Stream, _Network, UnitManager, Me.IsReadOnly)
        End Sub

        Private Sub HandleStreamPropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
            ' Ignores notifications raised while CalculateUnknowns runs, so changes it makes to
            ' the stream do not restart the calculation.
            If _IsCalculatingUnknown Then Return

            ' 1. Request a new calculation without the affected property
            Select Case e.PropertyName
                Case PROPERTY_MCP
                    ' The unknown set is reset to the single entry 8 for an MCp change, and to 16
                    ' for a Duty change below.
                    Stream.UnknownCalculator.Unknowns.Clear()
                    Stream.UnknownCalculator.Unknowns.SetOn(8)
                Case PROPERTY_DUTY
                    Stream.UnknownCalculator.Unknowns.Clear()
                    Stream.UnknownCalculator.Unknowns.SetOn(16)
                Case Else
                    ' Nothing to do here.
            End Select
            ' For example, editing MCp clears the unknowns, sets entry 8 and recalculates, while
            ' editing any other property returns without a recalculation.
            If e.PropertyName = PROPERTY_MCP OrElse e.PropertyName = PROPERTY_DUTY Then
                _IsCalculatingUnknown = True
                Stream.UnknownCalculator.CalculateUnknowns()
                _IsCalculatingUnknown = False
            End If
        End Sub

        Private Sub HandleCancelClick(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
            _WasClosedViaCancelButton = True
            ' Restores the snapshot before closing; the flag set just above makes the Closing
            ' handler skip a second restore.
            Stream.CopyObjectProperties(_StreamInitialState)
            Me.Close()
        End Sub

#End Region

    End Class

End Namespace
