' Hosts a modal editor page for one environment connector of a heat-exchange network and its
' linked effluent stream, exposing both as dependency properties that the XAML binds to through
' DataContext = Me. ShowDialog is the entry point: it builds the page, derives read-only mode,
' shows it in a NavigationWindow and disposes it when the dialog ends. While open, a
' PropertyChanged subscription on the connector rejects names the network reports as unavailable
' and rolls them back to the last accepted name. OK raises Return with the network and closes, and
' two clipboard handlers export the data as tab-separated text or as an image.
#Region "Imports"

Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkForm
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util.Form
Imports System.Windows.Navigation

Imports Modeling = GalviNor.Integration.Framework.HeatExchange.PinchII.Model

#End Region 'Imports

Namespace HeatExchange.PinchII.EnvironmentEditor
    Partial Public Class EnvironmentEditor
        Inherits PageFunction(Of ANetwork)
        Implements INetworkView

#Region "Fields"

        Private Const STR_INVALID_NAME As Integer = 14136
        Private Const STR_EDITOR_ENVIRONMENT As Integer = 14034

        ''' <summary>
        ''' Last name that passed the network's availability check; a rejected rename is rolled back
        ''' to this value.
        ''' </summary>
        Private _CurrentName As String = ""
        Private _Network As ADesignNetwork
        Private _DisposedValue As Boolean

#End Region 'Fields

#Region "Constructors"

        Private Sub New(ByVal environmentId As Guid, ByVal network As ANetwork, ByVal manager As PinchIIUnitManager)
            InitializeComponent()

            If network Is Nothing Then Throw New ArgumentNullException("You have to specify a value for the network argument")

            _Network = network
            ' The lookup result is written back through the EnvironmentConnector property setter,
            ' so the connector lands in the dependency property and the XAML bindings see it.
            _Network.NetworkItems.TryGetValue(environmentId, EnvironmentConnector)
            Me.UnitManager = manager

            ' With no matching item the connector stays Nothing, the stream lookup and name
            ' tracking are skipped, and no PropertyChanged handler is attached.
            If Me.EnvironmentConnector IsNot Nothing Then
                _Network.NetworkItems.TryGetValue(Me.EnvironmentConnector.StreamId, Me.EffluenttStream)
                _CurrentName = EnvironmentConnector.Name
            End If

            ' Binding paths in the XAML resolve against this page's own dependency properties.
            Me.DataContext = Me
            AddEventHandlers()

        End Sub

#End Region 'Constructors

#Region "Events"

        ''' <summary>
        ''' Shadows the inherited PageFunction Return event; HandleOKClick raises it with the edited
        ''' network as the result.
        ''' </summary>
        Public Shadows Event [Return](ByVal sender As Object, ByVal e As ReturnEventArgs(Of ANetwork))

#End Region 'Events

#Region "Properties"

        Private Shared ReadOnly EffluentStreamProperty As DependencyProperty = DependencyProperty.Register("EffluentStream", GetType(Model.Stream), GetType(EnvironmentEditor))

        Private Shared ReadOnly EnvironmentConnectorProperty As DependencyProperty = DependencyProperty.Register("EnvironmentConnector", GetType(EnvironmentConnector), GetType(EnvironmentEditor))

        Private Shared ReadOnly IsReadOnlyProperty As DependencyProperty = DependencyProperty.Register("IsReadOnly", GetType(Boolean), GetType(EnvironmentEditor))

        Private Shared ReadOnly UnitManagerProperty As DependencyProperty = DependencyProperty.Register("UnitManager", GetType(PinchIIUnitManager), GetType(EnvironmentEditor))

        Public Property EffluenttStream As Modeling.Stream
            Get
                Return CType(Me.GetValue(EffluentStreamProperty), Modeling.Stream)
            End Get
            Set(ByVal value As Modeling.Stream)
                Me.SetValue(EffluentStreamProperty, value)
            End Set
        End Property

        Public Property EnvironmentConnector As EnvironmentConnector
            Get
                Return CType(Me.GetValue(EnvironmentConnectorProperty), EnvironmentConnector)
            End Get
            Set(ByVal value As EnvironmentConnector)
                Me.SetValue(EnvironmentConnectorProperty, value)
            End Set
        End Property

        Public Property IsReadOnly As Boolean
            Get
                Return CBool(Me.GetValue(IsReadOnlyProperty))
            End Get
            Set(ByVal value As Boolean)
                Me.SetValue(IsReadOnlyProperty, value)
            End Set
        End Property

        Private Property UnitManager As PinchIIUnitManager
            Get
                Return CType(Me.GetValue(UnitManagerProperty), PinchIIUnitManager)
            End Get
            Set(ByVal value As PinchIIUnitManager)
                Me.SetValue(UnitManagerProperty, value)
            End Set
        End Property

#End Region 'Properties

#Region "Methods"

        Private Sub AddEventHandlers() Implements INetworkView.AddEventHandlers

            ' Removing before adding keeps the connector handler subscribed at most once if this
            ' is called again.
            RemoveEventHandlers()
            If Me.EnvironmentConnector IsNot Nothing Then AddHandler Me.EnvironmentConnector.PropertyChanged, AddressOf HandleEnvironmentConnectorPropertyChanged

        End Sub

        ''' <summary>
        ''' Only acts when the direct parent is a Window; otherwise nothing is closed or disposed
        ''' here.
        ''' </summary>
        Public Sub Close()
            Dim parentWindow As Window
            parentWindow = TryCast(Parent, Window)
            If parentWindow Is Nothing Then Return
            parentWindow.Close()
            Dispose()

        End Sub

        ''' <summary>
        ''' The _DisposedValue flag makes repeated calls harmless, which matters because both Close
        ''' and ShowDialog call Dispose.
        ''' </summary>
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If Not Me._DisposedValue Then
                If disposing Then
                    Me.RemoveEventHandlers()
                End If
            End If
            Me._DisposedValue = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        Private Sub RemoveEventHandlers() Implements INetworkView.RemoveEventHandlers
            If Me.EnvironmentConnector IsNot Nothing Then RemoveHandler Me.EnvironmentConnector.PropertyChanged, AddressOf HandleEnvironmentConnectorPropertyChanged
        End Sub

        ''' <summary>
        ''' Blocks until the dialog window closes, then disposes the editor so the connector handler
        ''' is detached even when the window was closed without OK.
        ''' </summary>
        Public Shared Sub ShowDialog(ByVal unitId As Guid, ByVal network As Modeling.ANetwork, ByVal unitManager As PinchIIUnitManager, ByVal isReadOnly As Boolean)
            Dim window As NavigationWindow
            Dim editor As EnvironmentEditor

            window = New NavigationWindow
            editor = New EnvironmentEditor(unitId, network, unitManager)
            ' Read-only when the caller asks for it or the network is locked; Or evaluates both
            ' operands, but a null network has already thrown in the constructor.
            editor.IsReadOnly = isReadOnly Or network.IsLocked
            window.Title = ResourcesUtil.GetString(STR_EDITOR_ENVIRONMENT, LanguageSelection.Default)
            window.Content = editor
            window.ShowsNavigationUI = False
            window.Width = 750
            window.Height = 330
            window.MinWidth = 600
            window.MinHeight = 100
            window.ShowDialog()
            editor.Dispose()
            editor = Nothing
        End Sub

        ''' <summary>
        ''' Builds lines of label, unit symbol and value separated by tabs, for example a duty line
        ''' reads label, tab, the duty's current unit symbol, tab, its value; both the connector and
        ''' the effluent stream must be non-null or the member accesses throw.
        ''' </summary>
        Private Sub HandleCopyToClipboard(ByVal sender As Object, ByVal e As RoutedEventArgs)

            Dim msg As String = ""
            Dim nameSTR = ResourcesUtil.GetString(6102, ResourcesUtil.GetLanguage)
            Dim dutySTR = ResourcesUtil.GetString(13049, ResourcesUtil.GetLanguage)
            Dim cStreamSTR = ResourcesUtil.GetString(13103, ResourcesUtil.GetLanguage)
            Dim streamOutSTR = ResourcesUtil.GetString(13104, ResourcesUtil.GetLanguage)
            Dim tempSTR = ResourcesUtil.GetString(7503, ResourcesUtil.GetLanguage)
            Dim effluentSTR = ResourcesUtil.GetString(13105, ResourcesUtil.GetLanguage)
            Dim inTempSTR = ResourcesUtil.GetString(7218, ResourcesUtil.GetLanguage)
            Dim outTempSTR = ResourcesUtil.GetString(4100, ResourcesUtil.GetLanguage)
            Dim infoSTR = ResourcesUtil.GetString(13106, ResourcesUtil.GetLanguage)


            msg &= nameSTR & vbTab & EnvironmentConnector.Name
            msg &= Environment.NewLine

            msg &= dutySTR & vbTab & EnvironmentConnector.Duty.CurrentUnitSymbol & vbTab & EnvironmentConnector.Duty.Value.ToString
            msg &= Environment.NewLine
            msg &= effluentSTR
            msg &= Environment.NewLine

            msg &= nameSTR & vbTab & EffluenttStream.Name
            msg &= Environment.NewLine
            msg &= inTempSTR & vbTab & EffluenttStream.InitialTemperature.CurrentUnitSymbol & vbTab & EffluenttStream.InitialTemperature.Value.ToString
            msg &= Environment.NewLine
            msg &= outTempSTR & vbTab & EffluenttStream.FinalTemperature.CurrentUnitSymbol & vbTab & EffluenttStream.FinalTemperature.Value.ToString
            msg &= Environment.NewLine

            Clipboard.SetText(msg)

        End Sub

        ''' <summary>
        ''' The grid is captured on a plain white background and the cloned original brush is then
        ''' restored; the order matters, since capturing before the swap would copy the page's own
        ''' background.
        ''' </summary>
        Private Sub HandleCopyImageToClipboard(ByVal sender As Object, ByVal e As RoutedEventArgs)
            Dim originalBrush As Brush = MiddleGrid.Background.Clone
            MiddleGrid.Background = New SolidColorBrush(Color.FromRgb(255, 255, 255))
            ClipBoardHelper.CopyFrameworkElementToClipboard(MiddleGrid)
            MiddleGrid.Background = originalBrush
        End Sub

        ''' <summary>
        ''' Example: with _CurrentName "A", renaming to "B" that the network reports as taken shows
        ''' the message and sets the name back to "A"; an accepted name becomes the new
        ''' _CurrentName.
        ''' </summary>
        Private Sub HandleEnvironmentConnectorPropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)

            If e.PropertyName = NameOf(Me.EnvironmentConnector.Name) Then
                ' The connector itself is passed so the check can exclude it and not flag its own
                ' current name.
                If Not _Network.IsNameAvailable(Me.EnvironmentConnector.Name, Me.EnvironmentConnector) Then
                    MessageBox.Show(ResourcesUtil.GetString(STR_INVALID_NAME, Me.EnvironmentConnector.Name))
                    Me.EnvironmentConnector.Name = _CurrentName
                End If
                _CurrentName = Me.EnvironmentConnector.Name
            End If

        End Sub

        Private Sub HandleOKClick(ByVal sender As Object, ByVal e As RoutedEventArgs)

            ' Moving focus onto the button takes it off any text box still being edited, so a
            ' binding that updates on lost focus commits its value before the network is returned.
            If TypeOf sender Is Button Then
                CType(sender, Button).Focus()
            End If

            RaiseEvent [Return](Me, New ReturnEventArgs(Of Modeling.ANetwork)(_Network))
            Close()

        End Sub

        ''' <summary>
        ''' Selecting all text on focus lets typed input replace the whole field.
        ''' </summary>
        Private Sub HandleTextBoxFocus(ByVal sender As Object, ByVal e As EventArgs)

            If Not TypeOf sender Is TextBox Then Return
            CType(sender, TextBox).SelectAll()

        End Sub

#End Region 'Methods

    End Class
End Namespace
