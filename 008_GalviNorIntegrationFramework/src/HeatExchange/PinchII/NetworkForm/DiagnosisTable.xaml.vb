' Shows a table of exchanger GUIDs that the network's targeting tool returns for the filter chosen
' in a combo box, and keeps that table current. The constructor fills the filter first, then sets
' the unit manager and the network, and binds the view to itself. Changes on the network or unit
' manager arrive through PropertyChanged handlers and rebuild the list through
' UpdateDataGridItemsSource. Handlers are always removed before they are added, and Dispose
' removes them.
Imports System.ComponentModel
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Util.Collections
Imports System.Windows
Imports System.Windows.Controls
Imports GalviNor.Util.Form
Imports GalviNor.CustomControls
Namespace HeatExchange.PinchII.NetworkForm

    Partial Public Class DiagnosisTable
        Implements INetworkView

        ''' <summary>
        ''' Set by Dispose(Boolean) so that the teardown runs once.
        ''' </summary>
        Private _DisposedValue As Boolean

#Region "PropertyName"
        ''' <summary>
        ''' Compared with PropertyChangedEventArgs.PropertyName in HandleNetworkPropertyChanged; the
        ''' prefix is joined with "DiagnosisRecalculated" to match
        ''' "TargetingTool.DiagnosisRecalculated".
        ''' </summary>
        Private Const PROPERTY_NETWORK_ITEMS As String = "NetworkItems"
        Private Const PROPERTY_TARGETING_TOOL_PREFIX As String = "TargetingTool."
#End Region

#Region "Constants"
        Private Const EnabledMatchPenalty As Boolean = False
#End Region
#Region "Dependency Properties"
        ''' <summary>
        ''' Holds the list from TargetingTool.CalculateDiagnosticList; each refresh replaces the
        ''' whole list rather than editing it, and DataContext = Me lets the XAML reach it.
        ''' </summary>
        Private Shared ReadOnly DiagnosisExchangersProperty As DependencyProperty = DependencyProperty.Register("DiagnosisExchangers", GetType(CustomList(Of Guid)), GetType(DiagnosisTable))
        Friend Property DiagnosisExchangers As CustomList(Of Guid)
            Get
                Return GetValue(DiagnosisExchangersProperty)
            End Get
            Set(value As CustomList(Of Guid))
                SetValue(DiagnosisExchangersProperty, value)
            End Set
        End Property


        Private Shared ReadOnly NetworkProperty As DependencyProperty = DependencyProperty.Register("Network", GetType(ANetwork), GetType(DiagnosisTable))
        ''' <summary>
        ''' Any exception from GetValue, such as a read from a thread that does not own the control,
        ''' yields Nothing, so callers treat it as "no network".
        ''' </summary>
        Private Property Network As ANetwork
            Get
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
        ''' <summary>
        ''' Reset to the network's GetHashCode whenever UpdateNetwork runs and after each network
        ''' property change, so it changes when that hash does.
        ''' </summary>
        Private Shared ReadOnly NetworkHashCodeProperty As DependencyProperty = DependencyProperty.Register("NetworkHashCode", GetType(Integer), GetType(DiagnosisTable))
        Private Property NetworkHashCode As Integer
            Get
                Return GetValue(NetworkHashCodeProperty)
            End Get
            Set(value As Integer)
                SetValue(NetworkHashCodeProperty, value)
            End Set
        End Property

        Private Shared ReadOnly UnitManagerProperty As DependencyProperty = DependencyProperty.Register("UnitManager", GetType(PinchIIUnitManager), GetType(DiagnosisTable))
        Private Property UnitManager As PinchIIUnitManager
            Get
                Return GetValue(UnitManagerProperty)
            End Get
            Set(value As PinchIIUnitManager)
                SetValue(UnitManagerProperty, value)
            End Set
        End Property
#End Region

#Region "Constructor"
        ''' <summary>
        ''' Order matters: the filter must have a selected item and UnitManager must be set before
        ''' UpdateNetwork, because UpdateNetwork builds the list and attaches handlers to both
        ''' sources.
        ''' </summary>
        Public Sub New(diagnosedNetwork As ANetwork, pinchUnitManager As PinchIIUnitManager)
            InitializeComponent()
            InitializeFilterComboBox()
            Me.UnitManager = pinchUnitManager
            UpdateNetwork(diagnosedNetwork)
            ' The selection column is hidden in this view.
            columnIsSelected.Visibility = Visibility.Collapsed
            DataContext = Me
            ' Safe to repeat after UpdateNetwork, because AddEventHandlers first detaches, so each
            ' handler stays attached once.
            AddEventHandlers()
        End Sub
#End Region
#Region "INetworkView"

        Private Sub AddEventHandlers() Implements INetworkView.AddEventHandlers
            ' Detaching first keeps repeated calls from subscribing the same handler twice.
            RemoveEventHandlers()
            If Not Network Is Nothing Then
                AddHandler Network.PropertyChanged, AddressOf HandleNetworkPropertyChanged
            End If
            If Not UnitManager Is Nothing Then
                AddHandler UnitManager.PropertyChanged, AddressOf HandleUnitManagerPropertyChanged
            End If
        End Sub

        ''' <summary>
        ''' With disposing True, the handlers are detached, so the network and the unit manager no
        ''' longer hold delegates that point at this view.
        ''' </summary>
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not _DisposedValue Then
                If disposing Then
                    RemoveEventHandlers()
                End If
            End If
            _DisposedValue = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        Private Sub RemoveEventHandlers() Implements INetworkView.RemoveEventHandlers
            If Not Network Is Nothing Then
                RemoveHandler Network.PropertyChanged, AddressOf HandleNetworkPropertyChanged
            End If
            If Not UnitManager Is Nothing Then
                RemoveHandler UnitManager.PropertyChanged, AddressOf HandleUnitManagerPropertyChanged
            End If
        End Sub

#End Region



#Region "Initialisation"
        ''' <summary>
        ''' Offers only the All and CrossPinch filters, as display strings from Parser, and selects
        ''' All so that the first refresh has a filter to parse.
        ''' </summary>
        Private Sub InitializeFilterComboBox()
            FilterType.Items.Clear()
            FilterType.Items.Add(Parser.StreamDiagnosisFilterToString(Parser.enumStreamDiagnosisFilter.All))
            FilterType.Items.Add(Parser.StreamDiagnosisFilterToString(Parser.enumStreamDiagnosisFilter.CrossPinch))
            FilterType.SelectedItem = Parser.StreamDiagnosisFilterToString(Parser.enumStreamDiagnosisFilter.All)
        End Sub
        ''' <summary>
        ''' If newNetwork is Nothing, the handlers are detached but the old Network stays and the
        ''' list is not rebuilt; if it equals the current network, nothing but the hash code
        ''' changes.
        ''' </summary>
        Private Sub UpdateNetwork(newNetwork As ANetwork)
            If Not newNetwork Is Nothing Then
                NetworkHashCode = newNetwork.GetHashCode
            End If
            If Not Network Is Nothing AndAlso Network.Equals(newNetwork) Then
                Return
            End If

            ' Detaches from the old network before Network is replaced, so the old instance stops
            ' calling into this view.
            RemoveEventHandlers()

            If Not newNetwork Is Nothing Then
                Network = newNetwork
                UpdateDataGridItemsSource()
                AddEventHandlers()
            End If
        End Sub
        ''' <summary>
        ''' Does nothing until both a network and a filter selection exist.
        ''' </summary>
        Private Sub UpdateDataGridItemsSource()
            If Network Is Nothing Then
                Return
            End If
            If FilterType.SelectedItem Is Nothing Then
                Return
            End If
            Dim filterName As String = FilterType.SelectedItem
            ' The combo text is mapped back to the enum, for example the All string gives
            ' enumStreamDiagnosisFilter.All.
            Dim filter As Parser.enumStreamDiagnosisFilter = Parser.ParseStreamDiagnosisFilter(filterName)
            DiagnosisExchangers = Network.TargetingTool.CalculateDiagnosticList(filter)
        End Sub
#End Region
#Region "Event Handler"
        Private Sub HandleComboboxFilterSelectionChanged(sender As Object, e As SelectionChangedEventArgs)
            UpdateDataGridItemsSource()
        End Sub
        Private Sub HandleCopyToClipboard(sender As Object, e As RoutedEventArgs)
            DiagnosisDataGrid.CopyToClipBoard()
        End Sub
        Private Sub HandleExportDataGridToImage(sender As Object, e As RoutedEventArgs)
            ClipBoardHelper.CopyFrameworkElementToClipboard(Me.DiagnosisDataGrid)
        End Sub
        Private Sub HandleIncludeEffluentSelectionChanged(sender As Object, e As RoutedEventArgs)
            UpdateDataGridItemsSource()
        End Sub

        Private Sub HandleNetworkPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
            ' Both updates are queued on the application dispatcher, so the dependency properties
            ' change on that thread whatever thread raised the event.
            Application.Current.Dispatcher.BeginInvoke(New Action(Sub() NetworkHashCode = Network.GetHashCode))
            ' Only "NetworkItems" or "TargetingTool.DiagnosisRecalculated" rebuild the list; any
            ' other name only refreshes the hash code.
            If e.PropertyName.Equals(PROPERTY_NETWORK_ITEMS) Or e.PropertyName.Equals(PROPERTY_TARGETING_TOOL_PREFIX & "DiagnosisRecalculated") Then
                Application.Current.Dispatcher.BeginInvoke(New Action(AddressOf UpdateDataGridItemsSource))
            End If
        End Sub

        Private Sub HandleUnitManagerPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
            ' Only a change of DefaultHeatLoadUnit rebuilds the list, and it does so at once on
            ' the calling thread.
            Select Case e.PropertyName
                Case "DefaultHeatLoadUnit"
                    UpdateDataGridItemsSource()
            End Select
        End Sub
#End Region
    End Class
End Namespace
