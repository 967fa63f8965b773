' Hosts a targeting analysis view for one network, made of a diagnosis table, a targeting results
' panel and two curve viewers: composite on the left and grand composite on the right. The
' constructor builds these children from the network and unit manager and chooses which panels
' appear from the network's input data format. It then subscribes to the network's PropertyChanged
' and runs the effluent refresh once. That refresh recomputes the diagnostic exchanger list from
' the selected filter, pushes the include-effluent check state into both curve view models and
' hands the network to the results panel. Network changes become a new NetworkHashCode on the UI
' thread, and Dispose releases the children and unsubscribes.
Imports System.ComponentModel
Imports GalviNor.Integration.Framework.HeatExchange.PinchII
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkForm
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkForm.UI

Partial Public Class Analysis
    Implements System.IDisposable
    Implements INetworkView

#Region "Fields"

    Private _DisposedValue As Boolean  ' To detect redundant calls  IDisposable

    Private _DiagnosisTable As DiagnosisTable
    Private _TargetingResults As NetworkForm.TargetingResults
    Private _UnitManager As PinchIIUnitManager

    ''' <summary>
    ''' Registered as a dependency property owned by Analysis, so XAML bindings against this control
    ''' can reach Network, since the constructor makes the control its own DataContext.
    ''' </summary>
    Private Shared ReadOnly NetworkProperty As DependencyProperty = _
    DependencyProperty.Register("Network", _
        GetType(ANetwork), GetType(Analysis))

    ''' <summary>
    ''' Acts as a change signal: it is rewritten with the network's hash code whenever the network
    ''' raises PropertyChanged, so bindings on it re-evaluate.
    ''' </summary>
    Private Shared ReadOnly NetworkHashCodeProperty As DependencyProperty = _
    DependencyProperty.Register("NetworkHashCode", _
        GetType(Integer), GetType(Analysis))


#End Region

#Region "Properties"

    Public Property Network As ANetwork
        Get
            ' Any exception from GetValue is swallowed, and callers then see Nothing instead of an
            ' error.
            Try
                Return GetValue(NetworkProperty)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
        Set(value As ANetwork)
            SetValue(NetworkProperty, value)
        End Set
    End Property

    Public Property NetworkHashCode As Integer
        Get
            Return GetValue(NetworkHashCodeProperty)
        End Get
        Set(value As Integer)
            SetValue(NetworkHashCodeProperty, Value)
        End Set
    End Property
#End Region

#Region "Methods"

    Public Sub New(ByVal network As ANetwork, ByVal unitManager As PinchIIUnitManager)
        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        DataContext = Me
        Me.Network = network
        Me._UnitManager = unitManager

        ' Both child panels get the same network and unit manager that the curve viewers receive
        ' below.
        _DiagnosisTable = New DiagnosisTable(network, _UnitManager)

        _TargetingResults = New NetworkForm.TargetingResults(network, _UnitManager)

        ' Stream-only targeting networks hide the diagnosis expander entirely.
        If TypeOf Network Is TargetingNetwork And
            TargetingTool.GetAnalysisType(Network) = InputDataFormatUtil.InputDataFormat.StreamsOnly Then
            expDiagnosisTable.Visibility = Visibility.Collapsed
        End If

        ' The diagnosis table is placed in the expander only for heat-exchanger input, so other
        ' formats that are not collapsed show the expander without that content.
        If TargetingTool.GetAnalysisType(Network) = InputDataFormatUtil.InputDataFormat.HeatExchangers Then expDiagnosisTable.Content = _DiagnosisTable

        expResults.Content = _TargetingResults

        AddEventHandlers()

        ' NET MAXIMUM ENERGY TARGET:
        _CurveL.DataContext = New MainCurveViewerViewModel(network, unitManager, CurvesEnum.PlotterType.Composite, False)

        ' GRAND COMPOSITE:
        _CurveR.DataContext = New MainCurveViewerViewModel(network, unitManager, CurvesEnum.PlotterType.GrandComposite, False)

        ' Runs once at construction so the diagnosis list and curve settings match the initial
        ' filter and check state.
        HandleIncludeEffluentSelectionChanged()
    End Sub

    Private Sub AddEventHandlers() Implements INetworkView.AddEventHandlers
        ' Removing first keeps a repeated call from attaching the handler twice.
        RemoveEventHandlers()
        AddHandler Network.PropertyChanged, AddressOf HandleNetworkPropertyChanged
    End Sub

    Private Sub RemoveEventHandlers() Implements INetworkView.RemoveEventHandlers
        RemoveHandler Network.PropertyChanged, AddressOf HandleNetworkPropertyChanged
    End Sub

    Private Sub HandleNetworkPropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' The update is queued on the application dispatcher because PropertyChanged may be raised
        ' off the UI thread, and dependency properties must be set on their owning thread.
        System.Windows.Application.Current.Dispatcher.BeginInvoke(
            Sub()
                ' Network is re-read when the queued delegate runs, so a network cleared in the
                ' meantime is skipped.
                If Network IsNot Nothing Then _
                    NetworkHashCode = Network.GetHashCode()
            End Sub)
    End Sub

    Private Sub HandleIncludeEffluentSelectionChanged()
        If Network Is Nothing Then Exit Sub
        ' Nothing is recomputed until a filter is selected.
        If _DiagnosisTable.FilterType.SelectedItem Is Nothing Then Exit Sub

        Me.Cursor = System.Windows.Input.Cursors.Wait

        Dim sKey As String
        ' The selected item is read as a string key, then parsed into the diagnosis filter enum
        ' used by the targeting tool.
        sKey = _DiagnosisTable.FilterType.SelectedItem
        Dim enumStreamDiagnosisFilter As Parser.enumStreamDiagnosisFilter
        enumStreamDiagnosisFilter = Parser.ParseStreamDiagnosisFilter(sKey)
        _DiagnosisTable.DiagnosisExchangers = Network.TargetingTool.CalculateDiagnosticList(enumStreamDiagnosisFilter)

        ' NET MAXIMUM ENERGY TARGET:
        If _CurveL.DataContext IsNot Nothing And _CurveR.DataContext IsNot Nothing Then
            ' Both curve view models always receive the same include-wasted-heat flag, keeping the
            ' two plots consistent.
            CType(_CurveL.DataContext, MainCurveViewerViewModel).IncludeWastedHeat = IncludeEffluent.IsChecked.Value
            CType(_CurveR.DataContext, MainCurveViewerViewModel).IncludeWastedHeat = IncludeEffluent.IsChecked.Value

            If IncludeEffluent.IsChecked Then
                CType(_CurveL.DataContext, MainCurveViewerViewModel).IncludeWastedHeatControlsVisibility = Visibility.Visible
                CType(_CurveR.DataContext, MainCurveViewerViewModel).IncludeWastedHeatControlsVisibility = Visibility.Visible
            Else
                CType(_CurveL.DataContext, MainCurveViewerViewModel).IncludeWastedHeatControlsVisibility = Visibility.Collapsed
                CType(_CurveR.DataContext, MainCurveViewerViewModel).IncludeWastedHeatControlsVisibility = Visibility.Collapsed
            End If
        End If

        Me.Cursor = System.Windows.Input.Cursors.Arrow

        ' The results panel is updated last, after the diagnosis list and curve settings have been
        ' refreshed.
        _TargetingResults.UpdateNetwork(Network)
    End Sub

#End Region

#Region "IDisposable Support"

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Ne modifiez pas ce code. Ajoutez du code de nettoyage dans Dispose(ByVal disposing As Boolean).
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Child panels and curve view models are disposed only when called through Dispose, while
    ''' unsubscribing and clearing the curve references also happen in the other path.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not _DisposedValue Then
            If disposing Then
                If _DiagnosisTable IsNot Nothing Then

                    _DiagnosisTable.Dispose()
                End If

                If _TargetingResults IsNot Nothing Then _TargetingResults.Dispose()

                If _CurveL IsNot Nothing Then
                    Dim disposable As IDisposable = TryCast(_CurveL.DataContext, MainCurveViewerViewModel)
                    If disposable IsNot Nothing Then
                        disposable.Dispose()
                    End If
                End If

                If _CurveR IsNot Nothing Then
                    Dim disposable As IDisposable = TryCast(_CurveR.DataContext, MainCurveViewerViewModel)
                    If disposable IsNot Nothing Then
                        disposable.Dispose()
                    End If
                End If
            End If

            ' Detaches from the network so its PropertyChanged no longer reaches this control
            ' after disposal.
            RemoveEventHandlers()

            _TargetingResults = Nothing

            If _CurveL IsNot Nothing Then
                _CurveL.DataContext = Nothing
                _CurveL = Nothing
            End If

            If _CurveR IsNot Nothing Then
                _CurveR.DataContext = Nothing
                _CurveR = Nothing
            End If
        End If
        _DisposedValue = True
    End Sub

#End Region

End Class
