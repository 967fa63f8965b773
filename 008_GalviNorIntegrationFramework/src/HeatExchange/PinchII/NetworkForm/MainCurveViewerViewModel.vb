' Drives a pinch-curve viewer that shows one of three plotters (composite, grand composite, target
' range) for a heat-exchange network and keeps it in step with the network, the unit manager and a
' shared temperature interval. The constructor builds the stream list through GetStreams, creates
' the three plotters from the calculator services, subscribes to network, targeting-tool,
' unit-manager and interval events, and then picks the starting plotter. When a calculation ends
' on a balanced network, the stream list is rebuilt and the current plotter is redrawn. Selection
' setters either highlight the chosen exchanger or streams on the full composite curves, or plot
' only those streams, depending on ViewSelectedChecked. Maximize opens a second instance in a
' dialog that shares the network, the services and the interval.
Imports System.Windows.Input
Imports System.Windows
Imports GalaSoft.MvvmLight.Command
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util
Imports GalviNor.Util.Collections
Imports GalviNor.Units
Imports GalaSoft.MvvmLight

Namespace HeatExchange.PinchII.NetworkForm

    ''' <summary>
    ''' Inherits RaisePropertyChanged from ViewModelBase, and every setter below uses it to notify
    ''' bindings. Implements IDisposable because it holds calculator services and plotters that it
    ''' disposes.
    ''' </summary>
    Public Class MainCurveViewerViewModel
        Inherits ViewModelBase
        Implements IDisposable
#Region "Private"
        ''' <summary>
        ''' Resource ids passed to ResourcesUtil.GetString: the dialog title used by Maximize and
        ''' the view-all and view-selected radio labels used by UpdateSelectedPanelProperties.
        ''' </summary>
        Private Const STR_PINCH_CURVE_VIEWER As Integer = 7000005
        Private Const STR_VIEW_ALL_EXCHANGERS As Integer = 7024
        Private Const STR_VIEW_ALL_STREAMS As Integer = 7019
        Private Const STR_VIEW_SELECTED_EXCHANGER As Integer = 7023
        Private Const STR_VIEW_SELECTED_STREAM As Integer = 7018
        ''' <summary>
        ''' Indices of the two tabs in the selection panel, compared against _SelectedIndex. The
        ''' SelectedIndex getter forces StreamsTabIndex when the network is a streams-only targeting
        ''' network.
        ''' </summary>
        Private Const ExchangersTabIndex As Integer = 0
        Private Const StreamsTabIndex As Integer = 1

        ''' <summary>
        ''' Replaced only through UpdateNetwork, so the event subscriptions move together with the
        ''' network reference.
        ''' </summary>
        Private Property _Network As Model.ANetwork
        ''' <summary>
        ''' Holds one of the three plotter fields below and is set through the CurrentPlotter
        ''' property, which also redraws and resets the selection.
        ''' </summary>
        Private Property _CurrentPlotter As ClientModel.IPlotter
        ''' <summary>
        ''' Both stream lists are rebuilt on each GetStreams call. They leave out utility streams
        ''' and hold one entry for each stream group in place of the group's members.
        ''' </summary>
        Private _ColdStreams As List(Of StreamItemViewModel)
        Private _HotStreams As List(Of StreamItemViewModel)
        ''' <summary>
        ''' Starts as True. It is passed to every UpdateCurves call and to the stream-list
        ''' generation in GetStreams.
        ''' </summary>
        Private _IncludeWastedHeat As Boolean = True
        Private _InheritingWastedHeat As Boolean
        Private _SelectedHiglightColdStream As StreamItemViewModel
        Private _SelectedHiglightHotStream As StreamItemViewModel
        Private _SelectedExchanger As ExchangerItemViewModel
        Private _SelectedIndex As Integer
        Private _UnitManager As PinchIIUnitManager
        ''' <summary>
        ''' May be the same object as the one in the maximized dialog instance, because Maximize
        ''' passes it into the new instance. Both instances then handle its PropertyChanged.
        ''' </summary>
        Private _Intervale As IntervalTemperture
        ''' <summary>
        ''' The view starts in "view all" mode. The selection setters read ViewSelectedChecked to
        ''' choose between highlighting and plotting only the selected streams.
        ''' </summary>
        Private _ViewSelectedChecked As Boolean = False
        Private _ViewSelectedLabel As String
        Private _ViewAllChecked As Boolean = True
        Private _ViewAllLabel As String

        ''' <summary>
        ''' Linear search by GUID over the network's units. It returns the first match, or Nothing
        ''' when no unit has that GUID.
        ''' </summary>
        Private Shared Function GetExchanger(ByVal GUID As Guid, ByVal ExchangerList As CustomObservableCollection(Of Model.IUnit)) As Model.IUnit
            For Each UnitItem As Model.IUnit In ExchangerList
                If UnitItem.GUID.Equals(GUID) Then
                    Return UnitItem
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Returns Nothing when there is no network. Otherwise it returns the full generated list,
        ''' with utilities and group members still in it. As a side effect it rebuilds _HotStreams
        ''' and _ColdStreams, which the stream selectors bind to through HotStreams and ColdStreams.
        ''' </summary>
        Public Function GetStreams() As IList(Of Model.PinchStreamInfo)
            If _Network Is Nothing Then
                Return Nothing
            End If
            Dim TmpStreamList As New List(Of Model.PinchStreamInfo)()

            ' The diagnosis is recalculated first because the list below is generated from
            ' DiagnosisList. ExchangersList also enumerates DiagnosisList, so this call refreshes
            ' that list too.
            _Network.TargetingTool.CalculateDiagnosisExchangers()

            TmpStreamList = Model.TargetingTool.GenerateStreamsListOld(_Network, _Network.TargetingTool.DiagnosisList, Me.IncludeWastedHeat)

            _HotStreams = New List(Of StreamItemViewModel)()
            _ColdStreams = New List(Of StreamItemViewModel)()

            ' Records the groups that already have an entry, so a group whose three member streams
            ' all appear in the list still adds only one item to the hot or cold list.
            Dim DoneGroup As New List(Of Model.StreamGroup)

            For Each StreamItem As Model.PinchStreamInfo In TmpStreamList
                ' A plain stream that has no group yet gets one resolved from NetworkItems by its
                ' StreamGroupId. The assignment changes the PinchStreamInfo inside the list that
                ' is returned.
                If StreamItem.Group Is Nothing Then
                    If TypeOf (StreamItem.Stream) Is Model.Stream Then
                        Dim tmpStream As Model.Stream = CType(StreamItem.Stream, Model.Stream)
                        StreamItem.Group = CType(_Network.NetworkItems(tmpStream.StreamGroupId), Model.StreamGroup)
                    End If
                End If
                ' A stream that is still ungrouped is listed on its own side. Utility streams are
                ' skipped, and a stream that is neither hot nor cold goes into neither list.
                If StreamItem.Group Is Nothing Then
                    If StreamItem.IsHotStream = True And Not (TypeOf StreamItem.Stream Is Model.UtilityStream) Then
                        _HotStreams.Add(New StreamItemViewModel(_UnitManager, StreamItem))
                    ElseIf StreamItem.IsColdStream = True And Not (TypeOf StreamItem.Stream Is Model.UtilityStream) Then
                        _ColdStreams.Add(New StreamItemViewModel(_UnitManager, StreamItem))
                    End If
                Else
                    If DoneGroup.Contains(StreamItem.Group) Then
                        Continue For
                    End If
                    ' Builds one PinchStreamInfo for the whole group from the group's duty and
                    ' DTMin. Its hot flag is True only when the group is Hot, so an Undefined
                    ' group lands in the cold list in the branch below.
                    Dim tempGroup As New Model.PinchStreamInfo(CType(StreamItem.Group, Model.PinchStream), StreamItem.Group.Duty, StreamItem.Group.DTMin, CType(StreamItem.Group, Model.PinchStream).IsHotColdOrUndefined = Framework.HeatExchange.Stream.HotColdOrUndefined.Hot)
                    If CType(StreamItem.Group, Model.PinchStream).IsHotColdOrUndefined = Framework.HeatExchange.Stream.HotColdOrUndefined.Hot Then
                        _HotStreams.Add(New StreamItemViewModel(_UnitManager, tempGroup))
                    Else
                        _ColdStreams.Add(New StreamItemViewModel(_UnitManager, tempGroup))
                    End If
                    DoneGroup.Add(StreamItem.Group)
                End If
            Next

            Return TmpStreamList
        End Function
        ''' <summary>
        ''' Opens a modal copy of this viewer that reuses the network, the unit manager, the current
        ''' plotter's type, all three calculator services and the same _Intervale object. Interval
        ''' edits made in the dialog therefore reach this instance through the shared object's
        ''' PropertyChanged.
        ''' </summary>
        Private Sub Maximize()
            Dim View As IDialogView = UI.DialogService.Instance.GetDialogView()
            Dim NextViewModel As New MainCurveViewerViewModel(_Network, _UnitManager, _CurrentPlotter.GetPlotterType, _CompositeCalculatorService, _GrandCompositeCalculatorService, _TargetCalculatorService, True, _Intervale)
            NextViewModel.IsMaximized = True
            ' Copies the wasted-heat toggle's visibility and value so the dialog opens in the same
            ' state as this view.
            NextViewModel.IncludeWastedHeatControlsVisibility = IncludeWastedHeatControlsVisibility
            NextViewModel.IncludeWastedHeat = IncludeWastedHeat
            View.ShowDialog(NextViewModel, ResourcesUtil.GetString(STR_PINCH_CURVE_VIEWER))
            ' Runs once ShowDialog returns. It detaches the dialog instance from the network, the
            ' unit manager and the shared interval so it stops redrawing. The interval handler is
            ' removed separately because RemoveEventHandlers does not touch it.
            NextViewModel.RemoveEventHandlers()
            RemoveHandler NextViewModel._Intervale.PropertyChanged, AddressOf NextViewModel.HandleIntervalTemperaturePropertyChanged

        End Sub
        ''' <summary>
        ''' Starts by removing the same handlers, because AddHandler would otherwise attach a second
        ''' copy when this runs more than once for the same objects. It listens for network property
        ''' changes, the end of a calculation, the targeting tool's IncludeEffluent change and unit
        ''' changes.
        ''' </summary>
        Private Sub AddEventHandlers()
            RemoveEventHandlers()

            If _Network IsNot Nothing Then
                AddHandler _Network.PropertyChanged, AddressOf HandleNetworkPropertyChanged
                AddHandler _Network.EndCalculating, AddressOf HandleNetworkEndCalculating

                If _Network IsNot Nothing Then
                    AddHandler _Network.TargetingTool.PropertyChanged, AddressOf HandleIncludeEffluentChanged
                End If
            End If

            If _UnitManager IsNot Nothing Then
                AddHandler _UnitManager.PropertyChanged, AddressOf HandleUnitManagerPropertyChanged
            End If
        End Sub

        ''' <summary>
        ''' Mirrors AddEventHandlers handler for handler. It checks TargetingTool for Nothing before
        ''' detaching from it.
        ''' </summary>
        Private Sub RemoveEventHandlers()
            If _Network IsNot Nothing Then
                RemoveHandler _Network.PropertyChanged, AddressOf HandleNetworkPropertyChanged
                RemoveHandler _Network.EndCalculating, AddressOf HandleNetworkEndCalculating
                If _Network.TargetingTool IsNot Nothing Then
                    RemoveHandler _Network.TargetingTool.PropertyChanged, AddressOf HandleIncludeEffluentChanged
                End If
            End If

            If _UnitManager IsNot Nothing Then
                RemoveHandler _UnitManager.PropertyChanged, AddressOf HandleUnitManagerPropertyChanged
            End If
        End Sub

        ''' <summary>
        ''' Redraws only the current plotter. The other plotters are redrawn when they are selected,
        ''' because the CurrentPlotter setter calls UpdateCurves.
        ''' </summary>
        Private Sub UpdatePlotter()
            _CurrentPlotter.UpdateCurves(IncludeWastedHeat)
        End Sub

        ''' <summary>
        ''' A Nothing network, or the same network again, leaves everything unchanged. Otherwise it
        ''' detaches from the old network before storing the new one and attaching to it.
        ''' </summary>
        Private Sub UpdateNetwork(ByVal newNetwork As Model.ANetwork)
            If newNetwork Is Nothing Then
                Exit Sub
            End If

            If newNetwork.Equals(_Network) Then
                Exit Sub
            End If

            RemoveEventHandlers()

            _Network = newNetwork

            AddEventHandlers()
        End Sub

#End Region
#Region "Commands"

        ''' <summary>
        ''' Works only on the composite plotter. It clears every highlight and then adds one band
        ''' for each non-utility side of the selected exchanger and one for each selected hot or
        ''' cold stream item. Hot bands are passed as (final, initial) and cold bands as (initial,
        ''' final), with the flag True for hot. A hot stream cooling from 150 to 60 therefore gives
        ''' CreateHighlight(60, 150, True, its DTMin), with all values in the unit manager's default
        ''' units.
        ''' </summary>
        Private Sub DisplayAllExchangersOrStreamsHighlight()

            If Not (TypeOf CurrentPlotter Is CompositePlotterViewModel) Then
                Exit Sub
            End If

            Dim ExchangersList As CustomObservableCollection(Of Model.IUnit) = _Network.GetIUnits()

            Dim TmpExchanger As Model.IUnit = Nothing
            Dim TmpStreamHot As Model.PinchStream = Nothing
            Dim TmpSreamCold As Model.PinchStream = Nothing
            ' With no exchanger selected, the three stream variables stay Nothing and only the
            ' stream-item selections below produce highlights.
            If _SelectedExchanger IsNot Nothing Then
                TmpExchanger = GetExchanger(_SelectedExchanger.Id, ExchangersList)
                TmpStreamHot = _Network.FindIUnitHotStream(TmpExchanger)
                TmpSreamCold = _Network.FindIUnitColdStream(TmpExchanger)
            End If

            Dim tmpPlotterVM As CompositePlotterViewModel = TryCast(CurrentPlotter, CompositePlotterViewModel)
            If tmpPlotterVM IsNot Nothing Then
                tmpPlotterVM.ClearAllHighlights()
            End If

            If TmpStreamHot IsNot Nothing And tmpPlotterVM IsNot Nothing Then
                If Not TmpStreamHot.IsUtility Then
                    tmpPlotterVM.CreateHighlight(Convert.ToDouble(TmpStreamHot.FinalTemperature.Value(UnitManager.DefaultTemperatureUnit)), Convert.ToDouble(TmpStreamHot.InitialTemperature.Value(UnitManager.DefaultTemperatureUnit)), True, Convert.ToDouble(TmpStreamHot.DTMin.Value(UnitManager.DefaultDeltaTemperatureUnit)))
                End If
            End If
            If TmpSreamCold IsNot Nothing And tmpPlotterVM IsNot Nothing Then
                If Not TmpSreamCold.IsUtility Then
                    tmpPlotterVM.CreateHighlight(Convert.ToDouble(TmpSreamCold.InitialTemperature.Value(UnitManager.DefaultTemperatureUnit)), Convert.ToDouble(TmpSreamCold.FinalTemperature.Value(UnitManager.DefaultTemperatureUnit)), False, Convert.ToDouble(TmpSreamCold.DTMin.Value(UnitManager.DefaultDeltaTemperatureUnit)))
                End If
            End If

            If _SelectedHiglightHotStream IsNot Nothing Then
                If _SelectedHiglightHotStream.Stream IsNot Nothing Then
                    CType(CurrentPlotter, CompositePlotterViewModel).CreateHighlight(Convert.ToDouble(_SelectedHiglightHotStream.Stream.FinalTemperature.Value(UnitManager.DefaultTemperatureUnit)), Convert.ToDouble(_SelectedHiglightHotStream.Stream.InitialTemperature.Value(UnitManager.DefaultTemperatureUnit)), True, Convert.ToDouble(_SelectedHiglightHotStream.Stream.DTMin.Value(UnitManager.DefaultDeltaTemperatureUnit)))
                End If
            End If

            If _SelectedHiglightColdStream IsNot Nothing Then
                If _SelectedHiglightColdStream.Stream IsNot Nothing Then
                    CType(CurrentPlotter, CompositePlotterViewModel).CreateHighlight(Convert.ToDouble(_SelectedHiglightColdStream.Stream.InitialTemperature.Value(UnitManager.DefaultTemperatureUnit)), Convert.ToDouble(_SelectedHiglightColdStream.Stream.FinalTemperature.Value(UnitManager.DefaultTemperatureUnit)), False, Convert.ToDouble(_SelectedHiglightColdStream.Stream.DTMin.Value(UnitManager.DefaultDeltaTemperatureUnit)))
                End If
            End If
            ' Zoom is reset after every highlight change.
            ResetPlotterZoom()
        End Sub

        ''' <summary>
        ''' Replaces the full composite curves with curves built only from the chosen streams. Each
        ''' side of a selected exchanger is plotted with the exchanger's own DTMin for that side. A
        ''' selected hot and cold stream pair is plotted after the exchanger's call, and a single
        ''' stream on its own adds nothing here.
        ''' </summary>
        Private Sub DisplaySelectedStreams()
            If _CurrentPlotter Is Nothing Then
                Exit Sub
            End If
            If Not TypeOf CurrentPlotter Is CompositePlotterViewModel Then
                Exit Sub
            End If

            ' An exchanger item whose Id equals Guid.Empty is treated as no selection here and in
            ' both can-execute checks.
            If _SelectedExchanger IsNot Nothing Then
                If Not _SelectedExchanger.Id = Guid.Empty Then
                    Dim ExchangersList As CustomObservableCollection(Of Model.IUnit) = _Network.GetIUnits()

                    Dim TmpExchanger As Model.IUnit = Nothing
                    Dim TmpStreamHot As Model.PinchStream = Nothing
                    Dim TmpSreamCold As Model.PinchStream = Nothing
                    Dim StreamInfoCold As New Model.PinchStreamInfo
                    Dim StreamInfoHot As New Model.PinchStreamInfo

                    TmpExchanger = GetExchanger(_SelectedExchanger.Id, ExchangersList)
                    TmpStreamHot = _Network.FindIUnitHotStream(TmpExchanger)
                    TmpSreamCold = _Network.FindIUnitColdStream(TmpExchanger)

                    ' If the exchanger has neither a hot nor a cold stream, no curves are created.
                    If TmpStreamHot IsNot Nothing Or TmpSreamCold IsNot Nothing Then
                        If TmpStreamHot IsNot Nothing Then
                            ' The third argument is the exchanger's DTmin on that side, by which
                            ' the curve is shifted with individual contributions. A side the
                            ' exchanger lacks stays a default PinchStreamInfo.
                            StreamInfoHot = New Model.PinchStreamInfo(TmpStreamHot, TmpStreamHot.Duty, _Network.GetIUnitDTMin(TmpExchanger, True), True)

                        End If
                        If TmpSreamCold IsNot Nothing Then
                            StreamInfoCold = New Model.PinchStreamInfo(TmpSreamCold, TmpSreamCold.Duty, _Network.GetIUnitDTMin(TmpExchanger, False), False)

                        End If

                        CType(CurrentPlotter, CompositePlotterViewModel).CreateCurvesFromStreams(StreamInfoHot, StreamInfoCold)
                    End If
                End If
            End If

            ' Both the hot and the cold item must hold a stream. Their prepared PinchStreamInfo
            ' objects are passed as they are.
            If _SelectedHiglightHotStream IsNot Nothing And _SelectedHiglightColdStream IsNot Nothing Then
                If _SelectedHiglightHotStream.Stream IsNot Nothing And _SelectedHiglightColdStream.Stream IsNot Nothing Then
                    CType(CurrentPlotter, CompositePlotterViewModel).CreateCurvesFromStreams(_SelectedHiglightHotStream.PinchStreamInfo, _SelectedHiglightColdStream.PinchStreamInfo)
                End If
            End If
            ResetPlotterZoom()
        End Sub

        ''' <summary>
        ''' Matches the two paths in DisplaySelectedStreams: it is enabled by a real exchanger
        ''' selection, or by a hot and a cold stream selected together.
        ''' </summary>
        Private Function DisplaySelectedStreamsCanExecute() As Boolean

            If (_SelectedExchanger IsNot Nothing AndAlso Not _SelectedExchanger.Id = Guid.Empty) Or (_SelectedHiglightHotStream IsNot Nothing AndAlso _SelectedHiglightHotStream.Stream IsNot Nothing AndAlso _SelectedHiglightColdStream IsNot Nothing AndAlso _SelectedHiglightColdStream.Stream IsNot Nothing) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' The cast relies on the current plotter being a PlotterViewModel, as all three plotters
        ''' must be for the IsMaximized setter to work. The same holds for the next two methods.
        ''' </summary>
        Private Sub OpenPrintPreview()
            If _CurrentPlotter IsNot Nothing Then
                CType(_CurrentPlotter, PlotterViewModel).OpenPrintPreview()
            End If
        End Sub
        Private Sub PlotterCopyScreenshotToClipboard()
            If _CurrentPlotter IsNot Nothing Then
                CType(_CurrentPlotter, PlotterViewModel).CopyScreenshotToClipboard()
            End If
        End Sub

        Private Sub ResetPlotterZoom()
            If _CurrentPlotter IsNot Nothing Then
                CType(_CurrentPlotter, PlotterViewModel).ResetPlotterZoom()
            End If
        End Sub

        ''' <summary>
        ''' Restores the full composite curves and clears the highlights, then clears each
        ''' selection, and each of those setters redraws in the current mode. Setting ViewAllChecked
        ''' to True last redraws the full curves again, so the view ends with the full curves, no
        ''' highlights and the "view all" mode selected.
        ''' </summary>
        Private Sub Unselect()
            If TypeOf CurrentPlotter Is CompositePlotterViewModel Then
                TryCast(CurrentPlotter, CompositePlotterViewModel).UpdateCurves(IncludeWastedHeat)
                TryCast(CurrentPlotter, CompositePlotterViewModel).ClearAllHighlights()
            End If

            SelectedExchanger = Nothing
            SelectedHiglightColdStream = Nothing
            SelectedHiglightHotStream = Nothing
            ViewAllChecked = True
            ViewSelectedChecked = False

            ResetPlotterZoom()
        End Sub

        ''' <summary>
        ''' Looser than DisplaySelectedStreamsCanExecute: any one selection, whether an exchanger, a
        ''' hot stream or a cold stream, enables Unselect.
        ''' </summary>
        Private Function CanUnselect() As Boolean
            If (_SelectedExchanger IsNot Nothing AndAlso Not _SelectedExchanger.Id = Guid.Empty) Or (_SelectedHiglightHotStream IsNot Nothing AndAlso _SelectedHiglightHotStream.Stream IsNot Nothing) Or (_SelectedHiglightColdStream IsNot Nothing AndAlso _SelectedHiglightColdStream.Stream IsNot Nothing) Then
                Return True
            End If

            Return False
        End Function

#End Region

#Region "Private methods"
        ''' <summary>
        ''' Reacts only to GlobalDT and DTMinType, which are compared in lower case, and to
        ''' IsLocked, which is compared exactly. A redraw happens only on a balanced network. A
        ''' design network needs both its stream and its grid validation balanced, a targeting
        ''' network uses its own Balanced flag, and any other network type never redraws here.
        ''' </summary>
        Private Sub HandleNetworkPropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
            If Not (e.PropertyName.ToLower = "globaldt" OrElse e.PropertyName.ToLower = "dtmintype" OrElse e.PropertyName = "IsLocked") Then
                Return
            End If

            Dim Balanced As Boolean = False
            If TypeOf _Network Is Model.ADesignNetwork Then
                Dim CastNetwork As Model.ADesignNetwork = TryCast(_Network, Model.ADesignNetwork)
                If CastNetwork.StreamsValidationTool.Balanced AndAlso CastNetwork.GridValidationTool.Balanced Then
                    Balanced = True
                End If
            ElseIf TypeOf _Network Is Model.TargetingNetwork Then
                If _Network.Balanced Then
                    Balanced = True
                End If
            End If

            If Balanced Then

                Me.RaisePropertyChanged("MinimumTemperature")
                UpdatePlotter()
            End If

            ' The DTmin input binds its read-only state to IsDTMinReadOnly, which follows the
            ' network's lock.
            If e.PropertyName = "IsLocked" Then
                Me.RaisePropertyChanged("IsDTMinReadOnly")
            End If

            ' The exact name "DTMinType" is needed here. The plotter list is rebuilt, because
            ' under individual contribution the target range plotter is left out, and the current
            ' plotter is reset to the list's first entry so a plotter no longer offered is not
            ' left showing.
            If e.PropertyName = "DTMinType" Then
                Me.RaisePropertyChanged("PlotterTypesDictionary")
                Me.CurrentPlotter = PlotterTypesDictionary.First().Value
            End If
        End Sub

        Private Sub HandleNetworkItemsChanged(ByVal sender As Object, ByVal e As Model.CustomNotifyCollectionChangedEventArgs)
            If Not _Network.Balanced Then
                Return
            End If
            _Streams = Nothing
            _CompositePlotterVM.Streams = GetStreams()
            UpdatePlotter()
            If Me.IsMaximized Then
                Me.RaisePropertyChanged("ExchangersList")

                Me.RaisePropertyChanged("ColdStreams")
                Me.RaisePropertyChanged("HotStreams")
            End If
        End Sub

        ''' <summary>
        ''' After a calculation on a balanced network, the cached list is dropped and a fresh one is
        ''' passed to the composite plotter. Only the composite plotter receives the new list here.
        ''' When maximized, the selection lists are re-announced so their bindings re-read them.
        ''' </summary>
        Private Sub HandleNetworkEndCalculating(ByVal sender As Object, ByVal e As System.EventArgs)

            If Not _Network.Balanced Then
                Return
            End If
            ' _Streams stays Nothing after this point. The Streams getter refills it on its next
            ' read.
            _Streams = Nothing
            _CompositePlotterVM.Streams = GetStreams()
            UpdatePlotter()
            If Me.IsMaximized Then
                Me.RaisePropertyChanged("ExchangersList")

                Me.RaisePropertyChanged("ColdStreams")
                Me.RaisePropertyChanged("HotStreams")
            End If
        End Sub

        ''' <summary>
        ''' Only temperature and heat-load unit changes count. The current plotter is redrawn and
        ''' each of the three plotters is handed the unit manager.
        ''' </summary>
        Private Sub HandleUnitManagerPropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
            If e.PropertyName.Equals("DefaultTemperatureUnit") Or e.PropertyName.Equals("DefaultHeatLoadUnit") Then
                UpdatePlotter()
                CType(_CompositePlotterVM, PlotterViewModel).UnitManager = UnitManager
                CType(_GrandCompositePlotterVM, PlotterViewModel).UnitManager = UnitManager
                CType(_TargetRangePlotterVM, PlotterViewModel).UnitManager = UnitManager
            End If
        End Sub

        ''' <summary>
        ''' Redraws the current plotter when the targeting tool's IncludeEffluent flag changes.
        ''' </summary>
        Private Sub HandleIncludeEffluentChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
            If e.PropertyName.Equals("IncludeEffluent") Then
                UpdatePlotter()
            End If
        End Sub

        ''' <summary>
        ''' Forwards the interval's three properties as this view model's own, so bindings in every
        ''' instance that shares the interval refresh. Any property change on the interval, named or
        ''' not, triggers a redraw.
        ''' </summary>
        Private Sub HandleIntervalTemperaturePropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
            If e.PropertyName.Equals("DeltaTMinimum") Then
                Me.RaisePropertyChanged("DeltaTMinimum")
            End If

            If e.PropertyName.Equals("DeltaTMaximum") Then
                Me.RaisePropertyChanged("DeltaTMaximum")
            End If

            If e.PropertyName.Equals("DeltaSteps") Then
                Me.RaisePropertyChanged("DeltaSteps")
            End If

            UpdatePlotter()
        End Sub

        ''' <summary>
        ''' True only for a targeting network whose input format is StreamsOnly. In that case there
        ''' are no exchangers, so the exchanger tab and the selected panel are hidden.
        ''' </summary>
        Private Function IsTargetingStreamsOnly() As Boolean
            If TypeOf _Network Is Model.TargetingNetwork Then
                If CType(_Network, Model.TargetingNetwork).InputDataFormat = Model.InputDataFormatUtil.InputDataFormat.StreamsOnly Then
                    Return True
                End If
            End If
            Return False
        End Function
#End Region

#Region "Properties"
        ''' <summary>
        ''' Clearing the three selections first makes each setter redraw with nothing selected. The
        ''' radio labels then follow the active tab, and the mode returns to "view all". An index
        ''' other than the two tab constants leaves the labels and modes as they are.
        ''' </summary>
        Private Sub UpdateSelectedPanelProperties()
            SelectedExchanger = Nothing
            SelectedHiglightColdStream = Nothing
            SelectedHiglightHotStream = Nothing

            If _SelectedIndex = StreamsTabIndex Then
                ViewSelectedLabel = ResourcesUtil.GetString(STR_VIEW_SELECTED_STREAM)
                ViewAllLabel = ResourcesUtil.GetString(STR_VIEW_ALL_STREAMS)
                ViewAllChecked = True
                ViewSelectedChecked = False
            ElseIf _SelectedIndex = ExchangersTabIndex Then
                ViewSelectedLabel = ResourcesUtil.GetString(STR_VIEW_SELECTED_EXCHANGER)
                ViewAllLabel = ResourcesUtil.GetString(STR_VIEW_ALL_EXCHANGERS)
                ViewAllChecked = True
                ViewSelectedChecked = False
            End If
        End Sub
#End Region

#Region "Constructor"
        ''' <summary>
        ''' A viewer of the network's own curves: its composite, grand composite and target
        ''' calculators are made here, counting the effluents as the network's targeting tool does.
        ''' </summary>
        Public Sub New(ByVal network As Framework.HeatExchange.PinchII.Model.ANetwork, ByVal unitManager As PinchIIUnitManager, ByVal defaultType As CurvesEnum.PlotterType, ByVal isMaximized As Boolean)
            ' Passing Nothing for the interval makes the main constructor create a fresh
            ' IntervalTemperture, so this instance shares it with no one.
            Me.New(network, unitManager, defaultType,
                   New CompositePointsCalculatorService(network, unitManager, network.TargetingTool.IncludeEffluent),
                   New GrandCompositePointsCalculatorService(network, unitManager, network.TargetingTool.IncludeEffluent),
                   New TargetPointsCalculatorService(network, unitManager, network.TargetingTool.IncludeEffluent),
                   isMaximized, Nothing)
        End Sub

        ''' <summary>
        ''' The order matters. The network must be set before GetStreams, which returns Nothing
        ''' without it. The services and stream list must exist before the plotters are built. The
        ''' plotters must exist before CurrentPlotter and IsMaximized are set, since both use them.
        ''' The selection reset comes last because its setters reach the current plotter. The ByRef
        ''' interval is only read, so the caller's variable is never replaced.
        ''' </summary>
        Public Sub New(ByVal network As Framework.HeatExchange.PinchII.Model.ANetwork, ByVal unitManager As PinchIIUnitManager, ByVal defaultType As CurvesEnum.PlotterType, ByVal compositeCalculatorService As ClientModel.IPointsCalculatorService, ByVal grandCompositeCalculatorService As ClientModel.IPointsCalculatorService, ByVal targetCalculatorService As ClientModel.IPointsCalculatorService, ByVal isMaximized As Boolean, ByRef intervaleTemperature As IntervalTemperture)

            Me._UnitManager = unitManager
            If intervaleTemperature Is Nothing Then
                Me._Intervale = New IntervalTemperture()
            Else
                Me._Intervale = intervaleTemperature
            End If

            UpdateNetwork(network)
            Me._CompositeCalculatorService = compositeCalculatorService
            Me._GrandCompositeCalculatorService = grandCompositeCalculatorService
            Me._TargetCalculatorService = targetCalculatorService
            ' A new instance has no cached list yet, so this fills _Streams. The composite and
            ' grand composite plotters both receive this list.
            If _Streams Is Nothing Then
                _Streams = GetStreams()
            End If

            ' Each plotter is told whether the network uses individual DTmin contributions, based
            ' on its DTMinType at construction.
            Me._CompositePlotterVM = New CompositePlotterViewModel(_CompositeCalculatorService, _Streams, unitManager, network.DTMinType = Model.DTMinType.IndividualContribution)
            Me._GrandCompositePlotterVM = New GrandCompositePlotterViewModel(_GrandCompositeCalculatorService, _Streams, unitManager, network.DTMinType = Model.DTMinType.IndividualContribution)
            Me._TargetRangePlotterVM = New RangeTargetPlotterViewModel(_TargetCalculatorService, unitManager, network.DTMinType = Model.DTMinType.IndividualContribution)

            ' This subscription lives outside AddEventHandlers, so RemoveEventHandlers and Dispose
            ' leave it in place. Maximize removes it from the dialog instance itself.
            AddHandler _Intervale.PropertyChanged, AddressOf HandleIntervalTemperaturePropertyChanged

            ' Composite and grand composite plots show heat load across and temperature up. The
            ' target range plot swaps the two axes.
            _CompositePlotterVM.HorizontalAxisUnit = unitManager.DefaultHeatLoadUnit.ToString()
            _CompositePlotterVM.VerticalAxisUnit = unitManager.DefaultTemperatureUnit.ToString()

            _GrandCompositePlotterVM.HorizontalAxisUnit = unitManager.DefaultHeatLoadUnit.ToString()
            _GrandCompositePlotterVM.VerticalAxisUnit = unitManager.DefaultTemperatureUnit.ToString()

            _TargetRangePlotterVM.HorizontalAxisUnit = unitManager.DefaultTemperatureUnit.ToString()
            _TargetRangePlotterVM.VerticalAxisUnit = unitManager.DefaultHeatLoadUnit.ToString()

            ' Any type other than Composite or GrandComposite selects the target range plotter.
            ' Going through the setter also redraws, sets the panel visibilities and runs
            ' Unselect.
            If defaultType = CurvesEnum.PlotterType.Composite Then
                Me.CurrentPlotter = _CompositePlotterVM
            ElseIf defaultType = CurvesEnum.PlotterType.GrandComposite Then
                Me.CurrentPlotter = _GrandCompositePlotterVM
            Else
                Me.CurrentPlotter = _TargetRangePlotterVM
            End If

            ' Set only after the plotters exist, because the setter pushes the value into each of
            ' them.
            Me.IsMaximized = isMaximized

            UpdateSelectedPanelProperties()
        End Sub
#End Region


#Region "Public Properties "
        ''' <summary>
        ''' The three plotters and their calculator services are created in the constructor and
        ''' released in Dispose.
        ''' </summary>
        Private _CompositePlotterVM As ClientModel.IPlotter
        Private _GrandCompositePlotterVM As ClientModel.IPlotter
        Private _TargetRangePlotterVM As ClientModel.IPlotter
        Private _CompositeCalculatorService As ClientModel.IPointsCalculatorService
        Private _GrandCompositeCalculatorService As ClientModel.IPointsCalculatorService
        Private _TargetCalculatorService As ClientModel.IPointsCalculatorService
        Private _MaximizeCommand As ICommand
        Private _OpenPrintPreviewCommand As ICommand
        Private _PlotterCopyScreenshotToClipboardCommand As ICommand
        Private _ResetPlotterZoomCommand As ICommand
        Private _SelectedCommand As ICommand
        Private _UnselectCommand As ICommand


        ''' <summary>
        ''' Each command below, apart from SelectedCommand and UnselectCommand, is created on first
        ''' read and reused after that.
        ''' </summary>
        Public ReadOnly Property MaximizeCommand() As ICommand
            Get
                If _MaximizeCommand Is Nothing Then
                    _MaximizeCommand = New RelayCommand(New Action(AddressOf Maximize))
                End If
                Return _MaximizeCommand
            End Get
        End Property

        Public ReadOnly Property OpenPrintPreviewCommand As ICommand
            Get
                If _OpenPrintPreviewCommand Is Nothing Then
                    _OpenPrintPreviewCommand = New RelayCommand(New Action(AddressOf OpenPrintPreview))
                End If
                Return _OpenPrintPreviewCommand
            End Get
        End Property
        Public ReadOnly Property PlotterCopyScreenshotToClipboardCommand As ICommand
            Get
                If _PlotterCopyScreenshotToClipboardCommand Is Nothing Then
                    _PlotterCopyScreenshotToClipboardCommand = New RelayCommand(New Action(AddressOf PlotterCopyScreenshotToClipboard))
                End If
                Return _PlotterCopyScreenshotToClipboardCommand
            End Get
        End Property

        Public ReadOnly Property ResetPlotterZoomCommand As ICommand
            Get
                If _ResetPlotterZoomCommand Is Nothing Then
                    _ResetPlotterZoomCommand = New RelayCommand(New Action(AddressOf ResetPlotterZoom))
                End If
                Return _ResetPlotterZoomCommand
            End Get
        End Property

        ''' <summary>
        ''' A new RelayCommand is created on every read, paired with its can-execute check, and the
        ''' field keeps only the latest one. UnselectCommand below works the same way.
        ''' </summary>
        Public ReadOnly Property SelectedCommand As ICommand
            Get
                _SelectedCommand = New RelayCommand(New Action(AddressOf DisplaySelectedStreams), AddressOf DisplaySelectedStreamsCanExecute)
                Return _SelectedCommand
            End Get
        End Property
        Public ReadOnly Property UnselectCommand As ICommand
            Get
                _UnselectCommand = New RelayCommand(New Action(AddressOf Unselect), AddressOf CanUnselect)
                Return _UnselectCommand
            End Get
        End Property

        Private _CompositeControlsVisibility As Visibility
        ''' <summary>
        ''' The setter raises every property derived from this flag, including the labels, so the
        ''' panels that depend on it refresh together.
        ''' </summary>
        Public Property CompositeControlsVisibility As Visibility
            Get
                Return _CompositeControlsVisibility
            End Get
            Set(ByVal value As Visibility)
                _CompositeControlsVisibility = value
                Me.RaisePropertyChanged("CompositeControlsVisibility")
                Me.RaisePropertyChanged("VisibleOnlyIfCompositeIsMaximized")
                Me.RaisePropertyChanged("VisibleOnlyIfCompositeIsNotMaximized")
                Me.RaisePropertyChanged("VisibleOnlyIfNotTargetIsMaximized")
                Me.RaisePropertyChanged("ViewSelectedPanelVisibility")
                Me.RaisePropertyChanged("ViewSelectedLabel")
                Me.RaisePropertyChanged("ViewAllLabel")
            End Set
        End Property

        ''' <summary>
        ''' Visible only when the composite controls are shown in the non-maximized view. The next
        ''' property is its counterpart for the maximized view.
        ''' </summary>
        Public ReadOnly Property VisibleOnlyIfCompositeIsNotMaximized As Visibility
            Get
                If Me.CompositeControlsVisibility = Visibility.Visible And Not Me._IsMaximized Then
                    Return Visibility.Visible
                Else
                    Return Visibility.Collapsed
                End If
            End Get
        End Property

        Public ReadOnly Property VisibleOnlyIfCompositeIsMaximized As Visibility
            Get
                If Me.CompositeControlsVisibility = Visibility.Visible And Me._IsMaximized Then
                    Return Visibility.Visible
                Else
                    Return Visibility.Collapsed
                End If
            End Get
        End Property

        Private _GrandCompositeControlsVisibility As Visibility
        ''' <summary>
        ''' Also raises VisibleOnlyIfNotTargetIsMaximized, which takes its value from
        ''' TargetControlsVisibility.
        ''' </summary>
        Public Property GrandCompositeControlsVisibility As Visibility
            Get
                Return _GrandCompositeControlsVisibility
            End Get
            Set(ByVal value As Visibility)
                _GrandCompositeControlsVisibility = value
                Me.RaisePropertyChanged("GrandCompositeControlsVisibility")
                Me.RaisePropertyChanged("VisibleOnlyIfNotTargetIsMaximized")
            End Set
        End Property

        Private _IncludeWastedHeatControlsVisibility As Visibility
        Public Property IncludeWastedHeatControlsVisibility As Visibility
            Get
                Return _IncludeWastedHeatControlsVisibility
            End Get
            Set(ByVal value As Visibility)
                _IncludeWastedHeatControlsVisibility = value
                Me.RaisePropertyChanged("IncludeWastedHeatControlsVisibility")
            End Set
        End Property

        Private _IsMaximized As Boolean = False
        ''' <summary>
        ''' The value is pushed into all three plotters, so none of them can be Nothing when this is
        ''' set.
        ''' </summary>
        Public Property IsMaximized As Boolean
            Get
                Return _IsMaximized
            End Get
            Set(ByVal value As Boolean)
                _IsMaximized = value
                CType(Me._CompositePlotterVM, PlotterViewModel).IsMaximized = value
                CType(Me._GrandCompositePlotterVM, PlotterViewModel).IsMaximized = value
                CType(Me._TargetRangePlotterVM, PlotterViewModel).IsMaximized = value
                Me.RaisePropertyChanged("IsMaximized")

            End Set
        End Property

        ''' <summary>
        ''' Read from the plotter that is current at the time of the read.
        ''' </summary>
        Public ReadOnly Property PlotterBackgroundColor As String
            Get
                Return CType(Me._CurrentPlotter, PlotterViewModel).PlotterBackgroundColor
            End Get
        End Property

        Private _TargetControlsVisibility As Visibility
        ''' <summary>
        ''' Also raises DTMinVisibility, which depends on VisibleOnlyIfNotTargetIsMaximized.
        ''' </summary>
        Public Property TargetControlsVisibility As Visibility
            Get
                Return _TargetControlsVisibility
            End Get
            Set(ByVal value As Visibility)
                _TargetControlsVisibility = value
                Me.RaisePropertyChanged("TargetControlsVisibility")
                Me.RaisePropertyChanged("VisibleOnlyIfTargetIsMaximized")
                Me.RaisePropertyChanged("VisibleOnlyIfTargetIsNotMaximized")
                Me.RaisePropertyChanged("VisibleOnlyIfNotTargetIsMaximized")
                Me.RaisePropertyChanged("DTMinVisibility")

            End Set
        End Property

        Public ReadOnly Property VisibleOnlyIfTargetIsNotMaximized As Visibility
            Get
                If Me.TargetControlsVisibility = Visibility.Visible And Not Me._IsMaximized Then
                    Return Visibility.Visible
                Else
                    Return Visibility.Collapsed
                End If
            End Get
        End Property

        Public ReadOnly Property VisibleOnlyIfTargetIsMaximized As Visibility
            Get
                If Me.TargetControlsVisibility = Visibility.Visible And Me._IsMaximized Then
                    Return Visibility.Visible
                Else
                    Return Visibility.Collapsed
                End If
            End Get
        End Property

        ''' <summary>
        ''' Not applies to the comparison before And. The result is visible in the maximized view
        ''' while the composite or grand composite plotter is showing.
        ''' </summary>
        Public ReadOnly Property VisibleOnlyIfNotTargetIsMaximized As Visibility
            Get
                If Not Me.TargetControlsVisibility = Visibility.Visible And Me._IsMaximized Then
                    Return Visibility.Visible
                Else
                    Return Visibility.Collapsed
                End If
            End Get
        End Property


        ''' <summary>
        ''' Always hidden under individual DTmin contributions. Otherwise it follows
        ''' VisibleOnlyIfNotTargetIsMaximized.
        ''' </summary>
        Public ReadOnly Property DTMinVisibility As Visibility

            Get
                If _Network.DTMinType = Framework.HeatExchange.PinchII.Model.DTMinType.IndividualContribution Then
                    Return Visibility.Collapsed
                Else
                    Return VisibleOnlyIfNotTargetIsMaximized
                End If
            End Get
        End Property

        Public ReadOnly Property VisibleOnlyIfNotMaximized As Visibility
            Get
                If Me._IsMaximized Then
                    Return Visibility.Collapsed
                Else
                    Return Visibility.Visible
                End If
            End Get
        End Property

        Public ReadOnly Property VisibleOnlyIfMaximized As Visibility
            Get
                If Me._IsMaximized Then
                    Return Visibility.Visible
                Else
                    Return Visibility.Collapsed
                End If
            End Get
        End Property

        ''' <summary>
        ''' Streams-only targeting networks have no exchangers, so their tab is hidden.
        ''' </summary>
        Public ReadOnly Property ExchangersTabVisibility As Visibility
            Get
                If IsTargetingStreamsOnly() Then
                    Return Visibility.Collapsed
                Else
                    Return Visibility.Visible
                End If
            End Get
        End Property

        ''' <summary>
        ''' Hidden for streams-only targeting. Otherwise it shows only when the composite plotter is
        ''' shown maximized.
        ''' </summary>
        Public ReadOnly Property ViewSelectedPanelVisibility As Visibility
            Get
                If IsTargetingStreamsOnly() Then
                    Return Visibility.Collapsed
                Else
                    Return VisibleOnlyIfCompositeIsMaximized
                End If
            End Get
        End Property
        ''' <summary>
        ''' Nothing is ignored. A new plotter is redrawn first. The tracker is left as it is only
        ''' for the composite plotter in the maximized view and is disabled in every other case.
        ''' Exactly one group of controls is made visible to match the plotter's type. Unselect then
        ''' clears any selection carried over from the previous plotter.
        ''' </summary>
        Public Property CurrentPlotter As ClientModel.IPlotter
            Get
                Return _CurrentPlotter
            End Get
            Set(ByVal value As ClientModel.IPlotter)
                If value Is Nothing Then
                    Exit Property
                End If

                _CurrentPlotter = value
                Me._CurrentPlotter.UpdateCurves(Me.IncludeWastedHeat)
                Me.RaisePropertyChanged("CurrentPlotter")

                If TypeOf Me._CurrentPlotter Is CompositePlotterViewModel And Me.IsMaximized Then
                    Me.CurrentPlotter.SelectedTrackerOrientation = Me.CurrentPlotter.SelectedTrackerOrientation

                Else
                    Me.CurrentPlotter.SelectedTrackerOrientation = CurvesEnum.TrackerOrientation.Disabled
                End If

                If TypeOf Me._CurrentPlotter Is CompositePlotterViewModel Then
                    CompositeControlsVisibility = Visibility.Visible
                    GrandCompositeControlsVisibility = Visibility.Collapsed
                    TargetControlsVisibility = Visibility.Collapsed
                ElseIf TypeOf Me._CurrentPlotter Is GrandCompositePlotterViewModel Then
                    CompositeControlsVisibility = Visibility.Collapsed
                    GrandCompositeControlsVisibility = Visibility.Visible
                    TargetControlsVisibility = Visibility.Collapsed
                ElseIf TypeOf Me._CurrentPlotter Is RangeTargetPlotterViewModel Then
                    CompositeControlsVisibility = Visibility.Collapsed
                    GrandCompositeControlsVisibility = Visibility.Collapsed
                    TargetControlsVisibility = Visibility.Visible
                End If
                Unselect()

            End Set
        End Property

        ''' <summary>
        ''' Lists the plotter names that the type picker offers, in the order of
        ''' PlotterTypesDictionary. The target range name is absent under individual contributions.
        ''' </summary>
        Public ReadOnly Property CurveTypes As List(Of String)
            Get
                Dim TmpList As New List(Of String)
                For Each KeyItem As String In PlotterTypesDictionary.Keys
                    TmpList.Add(KeyItem)
                Next
                Return TmpList
            End Get
        End Property

        Public ReadOnly Property ColdStreams As IList(Of StreamItemViewModel)
            Get
                Return _ColdStreams
            End Get
        End Property

        ''' <summary>
        ''' The setter writes the value into both the target calculator service (as a Decimal) and
        ''' the shared interval. The interval's PropertyChanged then re-raises this property and
        ''' redraws.
        ''' </summary>
        Public Property DeltaTMinimum As Double
            Get
                Return _Intervale.DeltaTMinimum
            End Get
            Set(ByVal value As Double)
                TryCast(_TargetCalculatorService, TargetPointsCalculatorService).DeltaTMinimum.Value = New Decimal(value)
                _Intervale.DeltaTMinimum = value
            End Set
        End Property

        Public Property DeltaTMaximum As Double
            Get
                Return _Intervale.DeltaTMaximum
            End Get
            Set(ByVal value As Double)
                TryCast(_TargetCalculatorService, TargetPointsCalculatorService).DeltaTMaximum.Value = New Decimal(value)
                _Intervale.DeltaTMaximum = value
            End Set
        End Property

        ''' <summary>
        ''' Values below 1 are raised to 1, so 0 or -3 becomes a single step, before reaching the
        ''' service and the interval.
        ''' </summary>
        Public Property DeltaSteps As Integer
            Get
                Return CInt(_Intervale.DeltaSteps)
            End Get
            Set(ByVal value As Integer)
                If value < 1 Then
                    value = 1
                End If
                TryCast(_TargetCalculatorService, TargetPointsCalculatorService).DeltaTSteps = value
                _Intervale.DeltaSteps = value
            End Set
        End Property

        Public ReadOnly Property HotStreams As IList(Of StreamItemViewModel)
            Get
                Return _HotStreams
            End Get
        End Property

        ''' <summary>
        ''' Built afresh from the diagnosis list on every read, and only in the maximized view. In
        ''' the normal view it is an empty list.
        ''' </summary>
        Public ReadOnly Property ExchangersList As IList(Of ExchangerItemViewModel)
            Get
                Dim TmpList As New List(Of ExchangerItemViewModel)
                If Me.IsMaximized Then
                    For Each ExchangerItem As Framework.HeatExchange.PinchII.Model.ExchangerDiagnosis In _Network.TargetingTool.DiagnosisList

                        TmpList.Add(New ExchangerItemViewModel(_UnitManager, ExchangerItem))
                    Next
                End If
                Return TmpList
            End Get
        End Property

        ''' <summary>
        ''' Every set redraws the current plotter, even when the value has not changed.
        ''' </summary>
        Public Property IncludeWastedHeat As Boolean
            Get
                Return _IncludeWastedHeat
            End Get
            Set(ByVal value As Boolean)
                _IncludeWastedHeat = value
                Me.RaisePropertyChanged("IncludeWastedHeat")
                UpdatePlotter()
            End Set
        End Property

        ''' <summary>
        ''' True shows the wasted-heat toggle and turns wasted heat on. False hides the toggle and
        ''' turns it off, and each case redraws through IncludeWastedHeat.
        ''' </summary>
        Public Property InheritingWastedHeatProperty As Boolean
            Get
                Return _InheritingWastedHeat
            End Get
            Set(ByVal value As Boolean)
                If value Then
                    IncludeWastedHeatControlsVisibility = Visibility.Visible
                    Me.IncludeWastedHeat = True
                Else
                    IncludeWastedHeatControlsVisibility = Visibility.Collapsed
                    Me.IncludeWastedHeat = False
                End If

            End Set
        End Property

        Public ReadOnly Property IsDTMinReadOnly As Boolean

            Get
                If _Network.IsLocked Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property


        ''' <summary>
        ''' Reads the network's global DTmin in the default delta-temperature unit. The setter
        ''' writes a new DeltaTemperature in that unit back to the network and then redraws.
        ''' </summary>
        Public Property MinimumTemperature As Double
            Get
                Return Convert.ToDouble(_Network.GlobalDt.Value(UnitManager.DefaultDeltaTemperatureUnit))
            End Get
            Set(ByVal value As Double)
                _Network.GlobalDt = New DeltaTemperature(New Decimal(value), UnitManager.DefaultDeltaTemperatureUnit)
                Me.RaisePropertyChanged("MinimumTemperature")
                UpdatePlotter()
            End Set
        End Property

        ''' <summary>
        ''' Built afresh on each read and keyed by the plotter's Name, so two plotters with the same
        ''' name would make Add throw. The target range plotter is added only when the network does
        ''' not use individual contributions.
        ''' </summary>
        Public ReadOnly Property PlotterTypesDictionary As Dictionary(Of String, ClientModel.IPlotter)
            Get
                Dim map As New Dictionary(Of String, ClientModel.IPlotter)

                map.Add(_CompositePlotterVM.Name, _CompositePlotterVM)
                map.Add(_GrandCompositePlotterVM.Name, _GrandCompositePlotterVM)
                If Not _Network.DTMinType = Framework.HeatExchange.PinchII.Model.DTMinType.IndividualContribution Then
                    map.Add(_TargetRangePlotterVM.Name, _TargetRangePlotterVM)
                End If


                Return map
            End Get
        End Property

        ''' <summary>
        ''' Each change redraws at once: it highlights on the full curves in "view all" mode, or
        ''' plots only the selected streams in "view selected" mode. The hot-stream setter below
        ''' works the same way.
        ''' </summary>
        Public Property SelectedHiglightColdStream As StreamItemViewModel
            Get
                Return _SelectedHiglightColdStream
            End Get
            Set(ByVal value As StreamItemViewModel)
                _SelectedHiglightColdStream = value
                Me.RaisePropertyChanged("SelectedHiglightColdStream")

                If Not ViewSelectedChecked Then
                    DisplayAllExchangersOrStreamsHighlight()
                ElseIf ViewSelectedChecked Then
                    DisplaySelectedStreams()
                End If
            End Set
        End Property

        Public Property SelectedHiglightHotStream As StreamItemViewModel
            Get
                Return _SelectedHiglightHotStream
            End Get
            Set(ByVal value As StreamItemViewModel)
                _SelectedHiglightHotStream = value
                Me.RaisePropertyChanged("SelectedHiglightHotStream")

                If Not ViewSelectedChecked Then
                    DisplayAllExchangersOrStreamsHighlight()
                ElseIf ViewSelectedChecked Then
                    DisplaySelectedStreams()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Redraws in the current mode before raising its change, unlike the two stream setters,
        ''' which notify first.
        ''' </summary>
        Public Property SelectedExchanger As ExchangerItemViewModel
            Get
                Return _SelectedExchanger
            End Get
            Set(ByVal value As ExchangerItemViewModel)
                _SelectedExchanger = value
                If Not ViewSelectedChecked Then
                    DisplayAllExchangersOrStreamsHighlight()
                ElseIf ViewSelectedChecked Then
                    DisplaySelectedStreams()
                End If
                Me.RaisePropertyChanged("SelectedExchanger")
            End Set
        End Property

        Public ReadOnly Property TemperatureUnit As String
            Get
                Return _UnitManager.DefaultTemperatureUnit.ToString()
            End Get
        End Property

        ''' <summary>
        ''' The getter forces the streams tab for streams-only targeting, since the exchanger tab is
        ''' hidden then. The setter restores the full composite curves, clears the highlights, and
        ''' then clears the selections and relabels the panel.
        ''' </summary>
        Public Property SelectedIndex() As Integer
            Get
                If IsTargetingStreamsOnly() Then
                    _SelectedIndex = StreamsTabIndex
                End If
                Return _SelectedIndex
            End Get
            Set(ByVal value As Integer)
                _SelectedIndex = value
                Me.RaisePropertyChanged("SelectedIndex")

                If TypeOf CurrentPlotter Is CompositePlotterViewModel Then
                    TryCast(CurrentPlotter, CompositePlotterViewModel).UpdateCurves(IncludeWastedHeat)
                    TryCast(CurrentPlotter, CompositePlotterViewModel).ClearAllHighlights()
                End If

                UpdateSelectedPanelProperties()

            End Set
        End Property

        ''' <summary>
        ''' Cache behind Streams. It is filled lazily and cleared after each recalculation.
        ''' </summary>
        Private Property _Streams As List(Of Model.PinchStreamInfo)

        Public ReadOnly Property Streams As List(Of Model.PinchStreamInfo)
            Get
                If _Streams Is Nothing Then
                    _Streams = GetStreams()
                End If
                Return _Streams
            End Get
        End Property

        Public Property UnitManager() As PinchIIUnitManager
            Get
                Return _UnitManager
            End Get
            Set(ByVal value As PinchIIUnitManager)
                _UnitManager = value
                Me.RaisePropertyChanged("UnitManager")
            End Set
        End Property

        ''' <summary>
        ''' Only stores the mode and notifies. Setting it does not redraw, and the next selection
        ''' change uses the new mode.
        ''' </summary>
        Public Property ViewSelectedChecked As Boolean
            Get
                Return _ViewSelectedChecked
            End Get
            Set(ByVal value As Boolean)
                _ViewSelectedChecked = value
                Me.RaisePropertyChanged("ViewSelectedChecked")
            End Set
        End Property

        Public Property ViewSelectedLabel As String
            Get
                Return _ViewSelectedLabel
            End Get
            Set(ByVal value As String)
                _ViewSelectedLabel = value
                Me.RaisePropertyChanged("ViewSelectedLabel")
            End Set
        End Property

        ''' <summary>
        ''' Switching to "view all" on the composite plotter restores the full curves, clears the
        ''' highlights and reapplies the highlights for whatever is still selected.
        ''' </summary>
        Public Property ViewAllChecked As Boolean
            Get
                Return _ViewAllChecked
            End Get
            Set(ByVal value As Boolean)
                _ViewAllChecked = value
                Me.RaisePropertyChanged("ViewAllChecked")
                If _ViewAllChecked Then
                    If TypeOf CurrentPlotter Is CompositePlotterViewModel Then
                        TryCast(CurrentPlotter, CompositePlotterViewModel).UpdateCurves(IncludeWastedHeat)
                        TryCast(CurrentPlotter, CompositePlotterViewModel).ClearAllHighlights()
                        DisplayAllExchangersOrStreamsHighlight()
                    End If
                End If
            End Set
        End Property

        Public Property ViewAllLabel As String
            Get
                Return _ViewAllLabel
            End Get
            Set(ByVal value As String)
                _ViewAllLabel = value
                Me.RaisePropertyChanged("ViewAllLabel")
            End Set
        End Property

#End Region

#Region "IDisposable"
        ' To detect redundant calls

        Private disposedValue As Boolean


        ' IDisposable
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            ' With disposing True, this detaches the network and unit-manager handlers and
            ' disposes the three services and three plotters. The references are then cleared in
            ' either case, and later calls do nothing.
            If Not disposedValue Then
                If disposing Then
                    RemoveEventHandlers()
                    If _CompositeCalculatorService IsNot Nothing Then
                        _CompositeCalculatorService.Dispose()
                    End If
                    If _GrandCompositeCalculatorService IsNot Nothing Then
                        _GrandCompositeCalculatorService.Dispose()
                    End If
                    If _CompositePlotterVM IsNot Nothing Then
                        _CompositePlotterVM.Dispose()
                    End If
                    If _GrandCompositePlotterVM IsNot Nothing Then
                        _GrandCompositePlotterVM.Dispose()
                    End If
                    If _TargetRangePlotterVM IsNot Nothing Then
                        _TargetRangePlotterVM.Dispose()
                    End If
                    If _TargetCalculatorService IsNot Nothing Then
                        _TargetCalculatorService.Dispose()
                    End If
                End If
                Me._HotStreams = Nothing
                Me._ColdStreams = Nothing
                Me._CompositePlotterVM = Nothing
                Me._GrandCompositePlotterVM = Nothing
                Me._TargetRangePlotterVM = Nothing
                Me._CompositeCalculatorService = Nothing
                Me._GrandCompositeCalculatorService = Nothing
                Me._TargetCalculatorService = Nothing
                _UnitManager = Nothing
                _Intervale = Nothing
                Me._Network = Nothing
                Me._CurrentPlotter = Nothing
                ' Assigning Nothing to a Boolean field sets it to False.
                Me._IncludeWastedHeat = Nothing
                Me._InheritingWastedHeat = Nothing
                Me._SelectedHiglightHotStream = Nothing
                Me._SelectedHiglightColdStream = Nothing
                Me._SelectedExchanger = Nothing
                Me._Streams = Nothing
            End If
            Me.disposedValue = True
        End Sub


        ''' <summary>
        ''' Runs the full cleanup and tells the garbage collector that no finalizer call is needed.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class
End Namespace
