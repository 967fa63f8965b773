' Builds the tabbed view for one heat-exchange network and picks its child views by the network's
' runtime type. An OriginalNetwork or another ADesignNetwork gets the design tables, grid,
' retrofit options and design error bars, and only an OriginalNetwork gets economics. A
' TargetingNetwork gets one targeting table and its error bar, chosen by the analysis type. Views
' that are never created stay Nothing, so their hosts stay empty. After the network is stored in a
' dependency property, the constructor attaches network event handlers that drive the wait cursor
' and refresh NetworkHashCode, and Dispose detaches them before it clears the network.
#Region "Imports"

Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.LanguageResources

#End Region

Namespace HeatExchange.PinchII.NetworkForm
''' <summary>
''' Interaction logic for NetworkMain.xaml
''' </summary>
Partial Public Class NetworkMain : Inherits UserControl : Implements INetworkView

#Region "Constants"
    ''' <summary>
    ''' Resource string keys passed to ResourcesUtil.GetString with the default language to caption
    ''' the error bars; STR_STREAMS captions both the design and the targeting stream bars.
    ''' </summary>
    Const STR_GRID As Integer = 13096
    Const STR_STREAMS As Integer = 14179
    Const STR_EXCHANGERS As Integer = 14131
    Const STR_ECONOMIC_DATA As Integer = 13258
#End Region

#Region "Fields"
    ''' <summary>
    ''' Created for every network type, together with the general information tab; every other view
    ''' depends on the network type.
    ''' </summary>
    Private _Analysis As Analysis
    Private _DisposedValue As Boolean ' To detect redundant calls.

    ''' <summary>
    ''' General information tab
    ''' </summary>
    Private _GeneralInformation As GeneralInformation

    ''' <summary>
    ''' Economics tab
    ''' </summary>
    Private _Economics As Economics

    ''' <summary>
    ''' Effluents tab
    ''' </summary>
    Private _EffluentsTable As ActualOrOriginalStreamsTable

    ''' <summary>
    ''' Error views
    ''' </summary>
    Private _ErrorBarEconomic As ErrorViews.ErrorBar
    ''' <summary>
    ''' Design networks fill the economic, streams and grid bars, while a targeting network fills at
    ''' most one of the two targeting bars.
    ''' </summary>
    Private _ErrorBarStreams As ErrorViews.ErrorBar
    Private _ErrorBarGrid As ErrorViews.ErrorBar
    Private _ErrorBarTargetingExchangers As ErrorViews.ErrorBar
    Private _ErrorBarTargetingStreams As ErrorViews.ErrorBar

    ''' <summary>
    ''' Exchangers views
    ''' </summary>
    Private _ExchangersTable As ExchangersTable

    ''' <summary>
    ''' Only a design network creates this; HandleTabSelectionChanged calls Relayout on it.
    ''' </summary>
    Private _NetworkGrid As NetworkGrid
    Private _RetrofitOptions As RetrofitOptions

    ''' <summary>
    ''' Streams views
    ''' </summary>
    Private _StreamsTable As ActualOrOriginalStreamsTable
    ''' <summary>
    ''' At most one of the two targeting tables exists, chosen in the constructor by
    ''' TargetingTool.GetAnalysisType.
    ''' </summary>
    Private _TargetingStreamsTable As TargetingStreamsTable
    Private _UtilitiesTable As UtilitiesTable
#End Region


#Region "Public Sub New"
    Public Sub New(ByVal network As ANetwork, ByVal networkCreator As NetworkCreator, ByVal lockNetworkFct As PinchIIDelegates.LockNetworkDelegate,
                   ByVal unlockNetworkFct As PinchIIDelegates.UnlockNetworkDelegate, ByVal unitManager As PinchIIUnitManager)

        InitializeComponent()
        ' Markup bindings resolve against this control, so its private dependency properties (for
        ' example NetworkHashCode) are the binding sources.
        DataContext = Me

        ' Network must be set before AddEventHandlers runs at the end, because the handlers are
        ' attached to this property's value.
        Me.Network = network
        Me.UnitManager = unitManager
        Me.LockNetworkFct = lockNetworkFct
        Me.UnlockNetworkFct = unlockNetworkFct

        ' The creator receives this network as its initial network and takes over its name.
        networkCreator.InitialNetwork = network
        networkCreator.Name = network.Name

        ' Get root and current networks
        Dim currentNetwork As ADesignNetwork = Nothing
        ' For an OriginalNetwork, rootNetwork is the network itself and currentNetwork stays
        ' Nothing. For any other design network, currentNetwork is the network and rootNetwork
        ' comes from GetRootNetworkFct. For non-design networks both stay Nothing.
        Dim rootNetwork As ADesignNetwork = Nothing

        If TypeOf network Is ADesignNetwork Then
            If TypeOf network Is OriginalNetwork Then
                rootNetwork = CType(network, ADesignNetwork)
            Else
                currentNetwork = CType(network, ADesignNetwork)
                rootNetwork = networkCreator.GetRootNetworkFct.Invoke(currentNetwork)
            End If
        End If
        ' Runs before any child view is constructed, so each view is built after the network and
        ' its tools are synchronized.
        network.SynchronizeNetworkAndTools()

       
        ' Add tabs
        _GeneralInformation = New GeneralInformation(network, networkCreator.GetRootNetworkFct.Invoke(network), unitManager)
        _Analysis = New Analysis(network, unitManager)
        ' Only an OriginalNetwork gets economics, so for a derived design network economicHoster
        ' receives Nothing.
        If TypeOf network Is OriginalNetwork Then
            _Economics = New Economics(CType(network, ADesignNetwork), unitManager)
        End If

        If TypeOf network Is ADesignNetwork Then
            Dim designNetwork As ADesignNetwork = CType(network, ADesignNetwork)
            ' Each ActualOrOriginalStreamsTable pairs a table over the root network with one over
            ' the current network. For an OriginalNetwork the second table is built with Nothing,
            ' because currentNetwork was never assigned.
            _EffluentsTable = New ActualOrOriginalStreamsTable(New EffluentsTable(rootNetwork, unitManager), New EffluentsTable(currentNetwork, unitManager))
            ' Each bar wraps one of the design network's validation tools together with a
            ' localized caption.
            _ErrorBarEconomic = New ErrorViews.ErrorBar(designNetwork.EconomicValidationTool, ResourcesUtil.GetString(STR_ECONOMIC_DATA, LanguageSelection.Default))
            _ErrorBarStreams = New ErrorViews.ErrorBar(designNetwork.StreamsValidationTool, ResourcesUtil.GetString(STR_STREAMS, LanguageSelection.Default))
            _ErrorBarGrid = New ErrorViews.ErrorBar(designNetwork.GridValidationTool, ResourcesUtil.GetString(STR_GRID, LanguageSelection.Default))
            _NetworkGrid = New NetworkGrid(CType(network, ADesignNetwork), unitManager)
            _StreamsTable = New ActualOrOriginalStreamsTable(New StreamsTable(rootNetwork, unitManager), New StreamsTable(currentNetwork, unitManager))
            _UtilitiesTable = New UtilitiesTable(CType(network, ADesignNetwork), unitManager)
            _RetrofitOptions = New RetrofitOptions(CType(network, ADesignNetwork), networkCreator, lockNetworkFct, unlockNetworkFct, unitManager)
        End If

        If TypeOf network Is TargetingNetwork Then
            ' HeatExchangers creates the exchangers table and StreamsOnly creates the targeting
            ' streams table, each sharing the network's single ValidationTool. Any other analysis
            ' type creates neither, leaving only general information and analysis.
            Select Case TargetingTool.GetAnalysisType(network)
                Case InputDataFormatUtil.InputDataFormat.HeatExchangers
                    _ExchangersTable = New ExchangersTable(network, unitManager)
                    _ErrorBarTargetingExchangers = New ErrorViews.ErrorBar(CType(network, TargetingNetwork).ValidationTool, ResourcesUtil.GetString(STR_EXCHANGERS, LanguageSelection.Default))
                Case InputDataFormatUtil.InputDataFormat.StreamsOnly
                    _TargetingStreamsTable = New TargetingStreamsTable(network, unitManager)
                    _ErrorBarTargetingStreams = New ErrorViews.ErrorBar(CType(network, TargetingNetwork).ValidationTool, ResourcesUtil.GetString(STR_STREAMS, LanguageSelection.Default))
            End Select
        End If

        ' Add views
        errorBarEconomicHoster.Content = _ErrorBarEconomic
        ' Unconstructed views are Nothing here, which leaves their hosts empty. For example, a
        ' TargetingNetwork with StreamsOnly fills only targetingStreamsHoster,
        ' errorBarTargetingStreamsHoster, general information and analysis.
        errorBarStreamsHoster.Content = _ErrorBarStreams
        errorBarGridHoster.Content = _ErrorBarGrid
        errorBarTargetingExchangersHoster.Content = _ErrorBarTargetingExchangers
        errorBarTargetingStreamsHoster.Content = 
         _ErrorBarTargetingStreams
        economicHoster.Content = _Economics
        tabEffluentStreams.Content = _EffluentsTable
        tabGeneralInformation.Content = _GeneralInformation
        gridHoster.Content = _NetworkGrid
        tabProcessStreams.Content = _StreamsTable
        tabRetrofitOptions.Content = _RetrofitOptions
        tabUtilityStreams.Content = _UtilitiesTable
        targetingExchangersHoster.Content = _ExchangersTable
        targetingStreamsHoster.Content = _TargetingStreamsTable
        tabAnalysis.Content = _Analysis


        ' Subscribes last, once Network and every view exist, so a handler never runs against a
        ' half-built control.
        AddEventHandlers()
    End Sub
#End Region

#Region "INetworkView implementation"
    ''' <summary>
    ''' Removing first keeps repeated calls from subscribing twice; RemoveHandler on a handler that
    ''' was never attached has no effect.
    ''' </summary>
    Private Sub AddEventHandlers() Implements INetworkView.AddEventHandlers
        RemoveEventHandlers()
        AddHandler Network.PropertyChanged, AddressOf HandleNetworkPropertyChanged
        AddHandler Network.BeginCalculating, AddressOf HandleBeginCalculating
        AddHandler Network.EndCalculating, AddressOf HandleEndCalculating
    End Sub

#Region "Dispose Pattern"
    ''' <summary>
    ''' With disposing True, it detaches the network events, disposes each child view that was
    ''' created and drops the tab references. In either case it then clears every dependency
    ''' property and view field. A second call does nothing because _DisposedValue is already set.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me._DisposedValue Then
            If disposing Then
                ' This must run while Network is still set, because RemoveEventHandlers reads
                ' Network to detach from it.
                RemoveEventHandlers()
                If _Analysis IsNot Nothing Then _Analysis.Dispose()
                If _GeneralInformation IsNot Nothing Then _GeneralInformation.Dispose()
                If _Economics IsNot Nothing Then _Economics.Dispose()
                If _EffluentsTable IsNot Nothing Then _EffluentsTable.Dispose()
                If _ErrorBarEconomic IsNot Nothing Then _ErrorBarEconomic.Dispose()
                If _ErrorBarStreams IsNot Nothing Then _ErrorBarStreams.Dispose()
                If _ErrorBarGrid IsNot Nothing Then _ErrorBarGrid.Dispose()
                If _ErrorBarTargetingExchangers IsNot Nothing Then _ErrorBarTargetingExchangers.Dispose()
                If _ErrorBarTargetingStreams IsNot Nothing Then _ErrorBarTargetingStreams.Dispose()
                If _ExchangersTable IsNot Nothing Then _ExchangersTable.Dispose()
                If _NetworkGrid IsNot Nothing Then _NetworkGrid.Dispose()
                If _RetrofitOptions IsNot Nothing Then _RetrofitOptions.Dispose()
                If _StreamsTable IsNot Nothing Then _StreamsTable.Dispose()
                If _TargetingStreamsTable IsNot Nothing Then _TargetingStreamsTable.Dispose()
                If _UtilitiesTable IsNot Nothing Then _UtilitiesTable.Dispose()
                tabAnalysis = Nothing
                tabEconomicData = Nothing
                tabEffluentStreams = Nothing
                tabGeneralInformation = Nothing
                tabGrid = Nothing
                tabProcessStreams = Nothing
                tabRetrofitOptions = Nothing
                tabTargetingExchangersTable = Nothing
                tabTargetingStreamsTable = Nothing
                tabUtilityStreams = Nothing
                DataContext = Nothing
                Network = Nothing
                UnitManager = Nothing
                LockNetworkFct = Nothing
                UnlockNetworkFct = Nothing
            End If

            ' Runs whether or not disposing is True, so every reference is released even on the
            ' non-disposing path.
            DataContext = Nothing
            Network = Nothing
            UnitManager = Nothing
            LockNetworkFct = Nothing
            UnlockNetworkFct = Nothing
            _Analysis = Nothing
            _GeneralInformation = Nothing
            _Economics = Nothing
            _EffluentsTable = Nothing
            _ErrorBarEconomic = Nothing
            _ErrorBarStreams = Nothing
            _ErrorBarGrid = Nothing
            _ErrorBarTargetingExchangers = Nothing
            _ErrorBarTargetingStreams = Nothing
            _ExchangersTable = Nothing
            _NetworkGrid = Nothing
            _RetrofitOptions = Nothing
            _StreamsTable = Nothing
            _TargetingStreamsTable = Nothing
            _UtilitiesTable = Nothing

        End If
        ' Set on every call, including repeat calls, after the guarded block.
        Me._DisposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' Finalization is suppressed after a full dispose, so a finalizer, if one exists, will not
        ' repeat the cleanup.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    ''' <summary>
    ''' Needs a non-null Network, so callers must invoke it before Network is cleared.
    ''' </summary>
    Private Sub RemoveEventHandlers() Implements INetworkView.RemoveEventHandlers
        RemoveHandler Network.PropertyChanged, AddressOf HandleNetworkPropertyChanged
        RemoveHandler Network.BeginCalculating, AddressOf HandleBeginCalculating
        RemoveHandler Network.EndCalculating, AddressOf HandleEndCalculating
    End Sub
#End Region

#Region "Event handlers"
    Private Sub HandleBeginCalculating(sender As Object, e As EventArgs)
        ' Sets the cursor for the whole application until HandleEndCalculating resets the
        ' override.
        Mouse.OverrideCursor = Cursors.Wait
    End Sub

    Private Sub HandleEndCalculating(sender As Object, e As EventArgs)
        Mouse.OverrideCursor = Nothing
    End Sub

    Private Sub HandleNetworkPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        ' A dependency property may only be set on the thread that owns the control, so the update
        ' is queued on the application dispatcher. The Nothing check covers a Dispose that runs
        ' before the queued delegate.
        Application.Current.Dispatcher.BeginInvoke(Sub()
                                                       If Network Is Nothing Then Exit Sub
                                                       ' A dependency property raises a change notification
                                                       ' only when the new value differs from the stored
                                                       ' one, so bindings on NetworkHashCode update only
                                                       ' when the hash actually changes.
                                                       NetworkHashCode  = Network.GetHashCode
                                                   End Sub)
    End Sub

    ''' <summary>
    ''' SelectionChanged is a routed event that also bubbles up from nested selectors inside the
    ''' tabs, so the Source check reacts only to the main tabControl.
    ''' </summary>
    Private Sub HandleTabSelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        If e.Source Is tabControl Then
            ' The wait cursor shown here is cleared when HandleTabLayoutUpdated next runs.
            Mouse.OverrideCursor = Cursors.Wait
            If CType(e.Source, TabControl).SelectedIndex = 4 Then
                ' Grid
                _NetworkGrid.Relayout()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears any cursor override after the tab layout updates, including one set by
    ''' HandleTabSelectionChanged.
    ''' </summary>
    Private Sub HandleTabLayoutUpdated(sender As Object, e As EventArgs)
        Mouse.OverrideCursor = Nothing
    End Sub

#End Region

#Region "Dependency properties"
    ''' <summary>
    ''' Registered without metadata, so the reference-typed properties default to Nothing; Dispose
    ''' sets them back to Nothing.
    ''' </summary>
    Private Shared ReadOnly LockNetworkFctProperty As DependencyProperty = DependencyProperty.Register("LockNetworkFct", GetType(PinchIIDelegates.LockNetworkDelegate), GetType(NetworkMain))
    Private Property LockNetworkFct As PinchIIDelegates.LockNetworkDelegate
        Get
            Return CType(GetValue(LockNetworkFctProperty), PinchIIDelegates.LockNetworkDelegate)
        End Get
        Set(ByVal value As PinchIIDelegates.LockNetworkDelegate)
            SetValue(LockNetworkFctProperty, value)
        End Set
    End Property

    Private Shared ReadOnly NetworkProperty As DependencyProperty = DependencyProperty.Register("Network", GetType(ANetwork), GetType(NetworkMain))
    Private Property Network As ANetwork
        Get
            Return CType(GetValue(NetworkProperty), ANetwork)
        End Get
        Set(ByVal value As ANetwork)
            SetValue(NetworkProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' The registration gives no metadata, so the value starts at 0 until the first property change
    ''' of the network is handled.
    ''' </summary>
    Private Shared ReadOnly NetworkHashCodeProperty As DependencyProperty = DependencyProperty.Register("NetworkHashCode", GetType(Integer), GetType(NetworkMain))
    Private Property NetworkHashCode As Integer
        Get
            Return CInt(GetValue(NetworkHashCodeProperty))
        End Get
        Set(ByVal value As Integer)
            SetValue(NetworkHashCodeProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Passed to every child view in the constructor; this property keeps the same manager for
    ''' bindings until Dispose clears it.
    ''' </summary>
    Private Shared ReadOnly UnitManagerProperty As DependencyProperty = DependencyProperty.Register("UnitManager", GetType(PinchIIUnitManager), GetType(NetworkMain))
    Private Property UnitManager As PinchIIUnitManager
        Get
            Return CType(GetValue(UnitManagerProperty), PinchIIUnitManager)
        End Get
        Set(ByVal value As PinchIIUnitManager)
            SetValue(UnitManagerProperty, value)
        End Set
    End Property

    Private Shared ReadOnly UnlockNetworkFctProperty As DependencyProperty = DependencyProperty.Register("UnlockNetworkFct", GetType(PinchIIDelegates.UnlockNetworkDelegate), GetType(NetworkMain))
    Private Property UnlockNetworkFct As PinchIIDelegates.UnlockNetworkDelegate
        Get
            Return CType(GetValue(UnlockNetworkFctProperty), PinchIIDelegates.UnlockNetworkDelegate)
        End Get
        Set(ByVal value As PinchIIDelegates.UnlockNetworkDelegate)
            SetValue(UnlockNetworkFctProperty, value)
        End Set
    End Property

#End Region


End Class
End Namespace
