' A WPF panel that shows a network's pinch targeting results and can copy them to the clipboard as
' tab-separated text. The constructor stores the unit manager, loads the network through
' UpdateNetwork and makes the control its own DataContext, so bindings in the control resolve
' against its own dependency properties. UpdateNetwork is the single path that changes state: it
' moves the PropertyChanged subscription to the given network, refreshes BaseResults and shows or
' hides the effluent and utility rows by analysis type. The network's recalculation notification
' runs UpdateNetwork again, and Dispose detaches the subscription.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Input
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Util

Namespace HeatExchange.PinchII.NetworkForm
    Partial Public Class TargetingResults
        Implements IDisposable

        ''' <summary>
        ''' Registered with no metadata, so it has no default value and no change callback;
        ''' assigning it only raises WPF's own change notification to bindings.
        ''' </summary>
        Private Shared ReadOnly BaseResultsProperty As DependencyProperty =
            DependencyProperty.Register("BaseResults",
                                        GetType(Model.TargetingResults),
                                        GetType(TargetingResults))

        ''' <summary>
        ''' Also registered with no metadata; it supplies the units used both for display and for
        ''' the values copied to the clipboard.
        ''' </summary>
        Private Shared ReadOnly UnitManagerProperty As DependencyProperty =
            DependencyProperty.Register("UnitManager",
                                        GetType(PinchIIUnitManager),
                                        GetType(TargetingResults))

        ''' <summary>
        ''' Stays Nothing until UpdateNetwork first receives a network whose targeting results are
        ''' set.
        ''' </summary>
        Private Property BaseResults As Model.TargetingResults
            Get
                Return DirectCast(GetValue(BaseResultsProperty), Model.TargetingResults)
            End Get
            Set(value As Model.TargetingResults)
                SetValue(BaseResultsProperty, value)
            End Set
        End Property

        ''' <summary>
        ''' Set once in the constructor and never changed afterwards in the code shown.
        ''' </summary>
        Private Property UnitManager As PinchIIUnitManager
            Get
                Return DirectCast(GetValue(UnitManagerProperty), PinchIIUnitManager)
            End Get
            Set(value As PinchIIUnitManager)
                SetValue(UnitManagerProperty, value)
            End Set
        End Property

        ''' <summary>
        ''' Makes a second Dispose call do nothing.
        ''' </summary>
        Private _DisposedValue As Boolean

        ''' <summary>
        ''' The one network whose PropertyChanged this panel listens to; each reassignment goes
        ''' through RemoveEventHandlers first, so at most one handler is attached.
        ''' </summary>
        Private _Network As ANetwork
        Private Const PROPERTY_NETWORK_ITEMS As String = "NetworkItems"
        Private Const PROPERTY_TARGETING_TOOL_PREFIX As String = "TargetingTool."

        ''' <summary>
        ''' UpdateNetwork already subscribes to the network; the later AddEventHandlers call removes
        ''' before adding, so the handler still ends up attached only once.
        ''' </summary>
        Public Sub New(network As ANetwork, pinchUnitManager As PinchIIUnitManager)
            MyBase.New()

            InitializeComponent()
            Me.UnitManager = pinchUnitManager
            UpdateNetwork(network)
            DataContext = Me
            AddEventHandlers()
        End Sub

        ''' <summary>
        ''' Remove-then-add keeps repeated calls from stacking duplicate handlers; with a null
        ''' network nothing is attached.
        ''' </summary>
        Private Sub AddEventHandlers()
            RemoveEventHandlers()
            If _Network IsNot Nothing Then AddHandler _Network.PropertyChanged, AddressOf HandleNetworkPropertyChanged
        End Sub

        ''' <summary>
        ''' The handler is removed only on an explicit Dispose; the network reference is cleared in
        ''' both cases, so later Remove or Add calls find nothing to act on.
        ''' </summary>
        Protected Overridable Overloads Sub Dispose(disposing As Boolean)
            If Not _DisposedValue Then
                If disposing Then
                    RemoveEventHandlers()
                End If
                _Network = Nothing
            End If
            _DisposedValue = True
        End Sub

        Public Overloads Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        ''' <summary>
        ''' Removing a handler that was never added leaves the event unchanged, which is why
        ''' AddEventHandlers can call this unconditionally.
        ''' </summary>
        Private Sub RemoveEventHandlers()
            If _Network IsNot Nothing Then RemoveHandler _Network.PropertyChanged, AddressOf HandleNetworkPropertyChanged
        End Sub

        ''' <summary>
        ''' The old handler is removed before the field changes; otherwise it would stay attached to
        ''' a network this panel no longer tracks, and that network's recalculations would keep
        ''' reaching the panel.
        ''' </summary>
        Public Sub UpdateNetwork(newNetwork As ANetwork)
            RemoveEventHandlers()
            _Network = newNetwork
            ' For a null network or missing results this re-subscribes and returns, so the panel
            ' keeps its previous BaseResults and row visibility.
            If newNetwork Is Nothing OrElse newNetwork.TargetingTool.TargetingResults Is Nothing Then
                AddEventHandlers()
                Exit Sub
            End If
            ' Assigns only when the results differ under Model.TargetingResults.Equals, so an
            ' unchanged result does not raise a property change.
            If Not newNetwork.TargetingTool.TargetingResults.Equals(BaseResults) Then
                BaseResults = newNetwork.TargetingTool.TargetingResults
            End If
            ' Streams-only input hides rows 7 to 11 and the scope message. The other input formats
            ' show rows 7 to 11 and the scope message again.
            If Model.TargetingTool.GetAnalysisType(newNetwork) = InputDataFormatUtil.InputDataFormat.StreamsOnly Then
                Me.ScopeMessage.Visibility = Windows.Visibility.Collapsed
                Me.HeaderPotentialIncEffluents.Visibility = Windows.Visibility.Collapsed
                Me.PotentialIncEffluentsUnits.Visibility = Windows.Visibility.Collapsed
                Me.PotentialIncEffluentsBase.Visibility = Windows.Visibility.Collapsed
                Me.HeaderPotentialExcEffluents.Visibility = Windows.Visibility.Collapsed
                Me.PotentialExcEffluentsUnits.Visibility = Windows.Visibility.Collapsed
                Me.PotentialExcEffluentsBase.Visibility = Windows.Visibility.Collapsed
                Me.HeaderHeatRecovered.Visibility = Windows.Visibility.Collapsed
                Me.HeatRecoveredUnits.Visibility = Windows.Visibility.Collapsed
                Me.HeatRecoveredBase.Visibility = Windows.Visibility.Collapsed
                Me.HeaderHotUtilityConsumption.Visibility = Windows.Visibility.Collapsed
                Me.HotUtilityConsumptionUnits.Visibility = Windows.Visibility.Collapsed
                Me.HotUtilityConsumptionBase.Visibility = Windows.Visibility.Collapsed
                Me.HeaderColdUtilityConsumption.Visibility = Windows.Visibility.Collapsed
                Me.ColdUtilityConsumptionUnits.Visibility = Windows.Visibility.Collapsed
                Me.ColdUtilityConsumptionBase.Visibility = Windows.Visibility.Collapsed
            Else
                Me.ScopeMessage.Visibility = Windows.Visibility.Visible
                Me.HeaderPotentialIncEffluents.Visibility = Windows.Visibility.Visible
                Me.PotentialIncEffluentsUnits.Visibility = Windows.Visibility.Visible
                Me.PotentialIncEffluentsBase.Visibility = Windows.Visibility.Visible
                Me.HeaderPotentialExcEffluents.Visibility = Windows.Visibility.Visible
                Me.PotentialExcEffluentsUnits.Visibility = Windows.Visibility.Visible
                Me.PotentialExcEffluentsBase.Visibility = Windows.Visibility.Visible
                Me.HeaderHeatRecovered.Visibility = Windows.Visibility.Visible
                Me.HeatRecoveredUnits.Visibility = Windows.Visibility.Visible
                Me.HeatRecoveredBase.Visibility = Windows.Visibility.Visible
                Me.HeaderHotUtilityConsumption.Visibility = Windows.Visibility.Visible
                Me.HotUtilityConsumptionUnits.Visibility = Windows.Visibility.Visible
                Me.HotUtilityConsumptionBase.Visibility = Windows.Visibility.Visible
                Me.HeaderColdUtilityConsumption.Visibility = Windows.Visibility.Visible
                Me.ColdUtilityConsumptionUnits.Visibility = Windows.Visibility.Visible
                Me.ColdUtilityConsumptionBase.Visibility = Windows.Visibility.Visible
            End If
            ' Reattaches the handler to the network stored above, completing the swap that started
            ' with RemoveEventHandlers.
            AddEventHandlers()
        End Sub

        ''' <summary>
        ''' Needs BaseResults and UnitManager set; if no network with results has been loaded yet,
        ''' the first value read fails. All labels are fetched in the current language before any
        ''' row is built.
        ''' </summary>
        Private Sub HandleCopyToClipboard(sender As Object, e As RoutedEventArgs)
            Dim clipboardValue As String = ""

            Dim translatedResultMinimumTemperatureApproach As String = ResourcesUtil.GetString(3508, ResourcesUtil.GetLanguage())  '"Minimum temperature approach"
            Dim translatedResultPinchTemperature As String = ResourcesUtil.GetString(8002, ResourcesUtil.GetLanguage())  '"Pinch temperature (hot side)"
            Dim translatedResultHotPinchTemperature As String = ResourcesUtil.GetString(8003, ResourcesUtil.GetLanguage())  '"Hot pinch temperature"
            Dim translatedResultColdPinchTemperature As String = ResourcesUtil.GetString(8004, ResourcesUtil.GetLanguage())  '"Cold pinch temperature"
            Dim translatedResultMinimumHotUtilityConsumption As String = ResourcesUtil.GetString(8009, ResourcesUtil.GetLanguage())  '"Minumum hot utility consumption"
            Dim translatedResultMinimumColdUtilityConsumption As String = ResourcesUtil.GetString(7007, ResourcesUtil.GetLanguage())  '"Minimum cold utility consumption"
            Dim translatedResultHeatRecoveryPotentialFromEffluents As String = ResourcesUtil.GetString(8011, ResourcesUtil.GetLanguage())  '"Heat recovery potential from total effluents"
            Dim translatedResultScopeIncludingEffluent As String = ResourcesUtil.GetString(8014, ResourcesUtil.GetLanguage())  '"Potential for heat recovery from effluent streams not part of the current heat recovery network"
            Dim translatedResultScopeExcludingEffluent As String = ResourcesUtil.GetString(8013, ResourcesUtil.GetLanguage())  '"Potential for heat recovery from effluent streams already part of the current heat recovery network"
            Dim translatedCurrentHeatRecovered As String = ResourcesUtil.GetString(1803, ResourcesUtil.GetLanguage())  '"Heat recovery by current HEX"
            Dim translatedHotUtilityConsumption As String = ResourcesUtil.GetString(13208, ResourcesUtil.GetLanguage())  '"Hot utility consumption"
            Dim translatedColdUtilityConsumption As String = ResourcesUtil.GetString(13209, ResourcesUtil.GetLanguage())  '"Cold utility consumption"
            Dim translatedHotStreamLoad As String = ResourcesUtil.GetString(8017, ResourcesUtil.GetLanguage())  '"Total hot stream load"
            Dim translatedColdStreamLoad As String = ResourcesUtil.GetString(8018, ResourcesUtil.GetLanguage())  '"Total cold stream load"

            ' Each row has the same shape: translated label, tab, unit symbol, tab, value
            ' converted to that unit and formatted by FormatNumber with 13 as its second argument.
            ' For example, a temperature row becomes the label, a tab, the default temperature
            ' symbol, a tab, then the number.
            clipboardValue += translatedResultMinimumTemperatureApproach + vbTab + UnitManager.DefaultTemperatureUnit.Symbol + vbTab + UtilModule.FormatNumber(BaseResults.MinimumTemperatureApproach.Value(UnitManager.DefaultDeltaTemperatureUnit), 13, Nothing)
            clipboardValue += Environment.NewLine
            ' The three pinch temperature rows convert with DefaultTemperatureUnit and print that
            ' unit's symbol.
            clipboardValue += translatedResultPinchTemperature + vbTab + UnitManager.DefaultTemperatureUnit.Symbol + vbTab + UtilModule.FormatNumber(BaseResults.PinchTemperature.Value(UnitManager.DefaultTemperatureUnit), 13, Nothing)
            clipboardValue += Environment.NewLine
            clipboardValue += translatedResultHotPinchTemperature + vbTab + UnitManager.DefaultTemperatureUnit.Symbol + vbTab + UtilModule.FormatNumber(BaseResults.HotPinchTemperature.Value(UnitManager.DefaultTemperatureUnit), 13, Nothing)
            clipboardValue += Environment.NewLine
            clipboardValue += translatedResultColdPinchTemperature + vbTab + UnitManager.DefaultTemperatureUnit.Symbol + vbTab + UtilModule.FormatNumber(BaseResults.ColdPinchTemperature.Value(UnitManager.DefaultTemperatureUnit), 13, Nothing)
            clipboardValue += Environment.NewLine
            ' From here on, every row converts the value with DefaultHeatLoadUnit and prints that
            ' same unit's symbol.
            clipboardValue += translatedResultMinimumHotUtilityConsumption + vbTab + UnitManager.DefaultHeatLoadUnit.Symbol + vbTab + UtilModule.FormatNumber(BaseResults.MinimumHotUtility.Value(UnitManager.DefaultHeatLoadUnit), 13, Nothing)
            clipboardValue += Environment.NewLine
            clipboardValue += translatedResultMinimumColdUtilityConsumption + vbTab + UnitManager.DefaultHeatLoadUnit.Symbol + vbTab + UtilModule.FormatNumber(BaseResults.MinimumColdUtility.Value(UnitManager.DefaultHeatLoadUnit), 13, Nothing)
            clipboardValue += Environment.NewLine
            ' The next two rows come from ScopeIncludingEffluent and ScopeExcludingEffluent, and
            ' their labels come from resources 8014 and 8013, in that order.
            clipboardValue += translatedResultHeatRecoveryPotentialFromEffluents + vbTab + UnitManager.DefaultHeatLoadUnit.Symbol + vbTab + UtilModule.FormatNumber(BaseResults.HeatRecoveryPotentialFromEffluent.Value(UnitManager.DefaultHeatLoadUnit), 13, Nothing)
            clipboardValue += Environment.NewLine
            clipboardValue += translatedResultScopeIncludingEffluent + vbTab + UnitManager.DefaultHeatLoadUnit.Symbol + vbTab + UtilModule.FormatNumber(BaseResults.ScopeIncludingEffluent.Value(UnitManager.DefaultHeatLoadUnit), 13, Nothing)
            clipboardValue += Environment.NewLine
            clipboardValue += translatedResultScopeExcludingEffluent + vbTab + UnitManager.DefaultHeatLoadUnit.Symbol + vbTab + UtilModule.FormatNumber(BaseResults.ScopeExcludingEffluent.Value(UnitManager.DefaultHeatLoadUnit), 13, Nothing)
            clipboardValue += Environment.NewLine
            ' These three rows hold the values that are hidden on screen for streams-only input;
            ' the clipboard text includes them regardless of analysis type.
            clipboardValue += translatedCurrentHeatRecovered + vbTab + UnitManager.DefaultHeatLoadUnit.Symbol + vbTab + UtilModule.FormatNumber(BaseResults.CurrentHeatRecovered.Value(UnitManager.DefaultHeatLoadUnit), 13, Nothing)
            clipboardValue += Environment.NewLine
            clipboardValue += translatedHotUtilityConsumption + vbTab + UnitManager.DefaultHeatLoadUnit.Symbol + vbTab + UtilModule.FormatNumber(BaseResults.HotUtilityLoad.Value(UnitManager.DefaultHeatLoadUnit), 13, Nothing)
            clipboardValue += Environment.NewLine
            clipboardValue += translatedColdUtilityConsumption + vbTab + UnitManager.DefaultHeatLoadUnit.Symbol + vbTab + UtilModule.FormatNumber(BaseResults.ColdUtilityLoad.Value(UnitManager.DefaultHeatLoadUnit), 13, Nothing)
            clipboardValue += Environment.NewLine
            clipboardValue += translatedHotStreamLoad + vbTab + UnitManager.DefaultHeatLoadUnit.Symbol + vbTab + UtilModule.FormatNumber(BaseResults.TotalHotStreamLoad.Value(UnitManager.DefaultHeatLoadUnit), 13, Nothing)
            clipboardValue += Environment.NewLine
            clipboardValue += translatedColdStreamLoad + vbTab + UnitManager.DefaultHeatLoadUnit.Symbol + vbTab + UtilModule.FormatNumber(BaseResults.TotalColdStreamLoad.Value(UnitManager.DefaultHeatLoadUnit), 13, Nothing)
            ' Every one of the fourteen rows, the last included, ends with Environment.NewLine, so
            ' the copied text ends with a line break.
            clipboardValue += Environment.NewLine
            ' Replaces whatever text the clipboard held before; the string is pasted into a
            ' spreadsheet as three columns because of the tab separators.
            Windows.Clipboard.SetText(clipboardValue)
        End Sub

        ''' <summary>
        ''' Only an exact match on this name causes a refresh; every other property change on the
        ''' network is ignored.
        ''' </summary>
        Private Sub HandleNetworkPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
            If e.PropertyName.Equals("TargetingTool.DiagnosisRecalculated") Then
                ' Reloads the same network, which removes and reattaches this handler and picks up
                ' the recalculated results and the current analysis type.
                UpdateNetwork(_Network)
            End If
        End Sub

        Private Sub HeaderMinimumApproachTemperature_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles HeaderMinimumApproachTemperature.MouseDown

        End Sub
    End Class
End Namespace
