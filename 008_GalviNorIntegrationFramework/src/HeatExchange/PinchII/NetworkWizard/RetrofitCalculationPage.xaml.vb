Imports System.Windows.Controls.Primitives
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkForm
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util
Imports GalviNor.Units
Imports System.ComponentModel
Imports System.IO
Imports System.Threading
Imports System.Windows
Imports System.Windows.Navigation
Imports System.Threading.Tasks
Imports GalviNor.Util.UtilModule

Namespace HeatExchange.PinchII.NetworkWizard
    ''' <summary>
    ''' Provides the capabilities to interact with the user the changes
    ''' to be applied on the initial network.
    ''' This page will display the results of the optimization process.
    ''' When the user will interact with this page, it will define the InitialNetwork
    ''' and the RetrofitChange for the NetworkCreator.
    ''' </summary>
    Partial Public Class RetrofitCalculationPage
        Inherits PageFunction(Of NetworkCreator)
        Implements INetworkView

        ''' <summary>
        ''' Hold ID to internal strings
        ''' </summary>
        Private Const STR_RETROFIT_OPTIONS As Integer = 13212
        Private Const STR_ERROR As Integer = 14009
        Private Const STR_OPTIMIZING As Integer = 13350
        Private Const STR_OPTIMIZINGv2 As Integer = 13352
        Private Const STR_BLANK_OPTIMIZING As Integer = 13352

        Private _BackgroundWorker As BackgroundWorker
        Private _DisposedValue As Boolean ' To detect redundant calls
        Private _NetworkCreator As NetworkCreator
        Private _NextPage As RetrofitResultsPage
        Private _ProgressBarStatus As ProgressBarStatus
        Private _UnitManager As PinchIIUnitManager = Nothing
        Private _WorkingDirectory As String = ""

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <param name="networkCreator">the NetworkCreator that will provide Inputs and receive Results</param>
        ''' <param name="unitManager">Provides conversion from system units.</param>
        Public Sub New(networkCreator As NetworkCreator, unitManager As PinchIIUnitManager)
            MyBase.New()

            InitializeComponent()
            _NetworkCreator = networkCreator
            _UnitManager = unitManager

            Try
                _BackgroundWorker = DirectCast(FindResource("backgroundWorker"), BackgroundWorker)

            Catch ex As Exception
                ' A failed resource lookup goes through the completion handler with the exception
                ' as Error, so the user sees the message and the caller gets Nothing. The
                ' constructor then stops before the worker could start.
                Me.HandleBackgroundWorkerRunWorkerCompleted(Nothing, New RunWorkerCompletedEventArgs(Nothing, ex, False))
                Return
            End Try

            ' All solver runs work in subfolders of this directory under the user's temp path.
            ' EmptyWorkingDirectory clears it after the work ends.
            _WorkingDirectory = Path.GetTempPath() & PinchIIController.GAMSTempDirectory

            If Not Directory.Exists(_WorkingDirectory) Then
                Directory.CreateDirectory(_WorkingDirectory)
            End If

            _ProgressBarStatus = New ProgressBarStatus
            ' The Searching, Optimizing and Validating text blocks bind to this object.
            gridStatus.DataContext = _ProgressBarStatus

            ' This text shows until the first progress report that carries a message.
            tbOptimizingStatus.Text = ResourcesUtil.GetString(STR_OPTIMIZINGv2)

            _BackgroundWorker.RunWorkerAsync(networkCreator)

            ' _NextPage is still Nothing here, so nothing is attached yet. The Return handler is
            ' attached once the results page is created on completion.
            AddEventHandlers()
        End Sub

        ''' <summary>
        ''' Detects if some heat exchangers have 0 area coefficient or 0 duty.
        ''' </summary>
        ''' <param name="networkCreator">The network to verify with.</param>
        ''' <param name="initialNetworkId">The exchanger's properties may change if the NetworkCreator have a different initial network id.</param>
        ''' <param name="e">Maintains state on cancellation and events.</param>
        ''' <remarks>
        ''' Exchanger's missing areas are defined if Shell and HeatLoss are defined. This is
        ''' done to minimize temperature difference as much as possible.
        ''' *Side Note : Unlike for other page, this class have validator on every element. This is
        ''' because HeatLoss, ShellHTC and TubeHTC can be modified by the GAMS Solver.</remarks>
        Private Sub DefinesMissingInputs(networkCreator As NetworkCreator, initialNetworkId As Guid, e As DoWorkEventArgs)
            Dim currentOptionIndex As Integer = 0
            Dim message As String = ""

            'Solve the NetworkCreator and defines missing inputs for each retrofit option.
            _ProgressBarStatus.OptimizingStatus = ActionStatus.InProgress
            ' The first message reports 0 of the total option count.
            message = ResourcesUtil.GetString(STR_OPTIMIZING, currentOptionIndex.ToString, networkCreator.RetrofitOptions.Count.ToString)
            _BackgroundWorker.ReportProgress(0, message)

            ' Options are solved in parallel. Cancellation is checked once per option, before its
            ' solve starts. A GAMS solve already running is not interrupted. Return only skips
            ' this option, and each remaining iteration skips itself the same way.
            Parallel.ForEach(networkCreator.RetrofitOptions, _
                Sub(currentOption)
                    If (_BackgroundWorker.CancellationPending) Then
                        e.Cancel = True
                        Return
                    End If

                    currentOption.RetrofitNetwork.OptimizationMode = networkCreator.OptimizationMode
                    ' InitialNetworkId is set only when the creator has an initial network for
                    ' retrofit options. DirectCast throws InvalidCastException if the option's
                    ' network is not a RetrofitNetwork.
                    If (networkCreator.InitialNetworkForRetrofitOptions IsNot Nothing) Then
                        DirectCast(currentOption.RetrofitNetwork, RetrofitNetwork).InitialNetworkId = initialNetworkId
                    End If

                    ' Each solve gets its own random subfolder, so parallel GAMS runs never share
                    ' input or output files.
                    Dim tempDirectory As String = _WorkingDirectory & "\" & Path.GetRandomFileName
                    Directory.CreateDirectory(tempDirectory)
                    Dim solverService As New GAMSSolverService(currentOption, networkCreator)
                    solverService.DefinesMissingInputs(tempDirectory)
                    currentOptionIndex = currentOptionIndex + 1
                    message = ResourcesUtil.GetString(STR_OPTIMIZING, currentOptionIndex.ToString, networkCreator.RetrofitOptions.Count.ToString)

                    If networkCreator.RetrofitOptions.Count = 0 Then
                        _BackgroundWorker.ReportProgress(100, message)
                    Else
                        ' / is floating-point division, and CInt rounds half to even. For example,
                        ' 3 of 8 options done gives 37.5, which shows as 38.
                        _BackgroundWorker.ReportProgress(CInt(currentOptionIndex / networkCreator.RetrofitOptions.Count * 100), message)
                    End If
                End Sub)

            _ProgressBarStatus.OptimizingStatus = ActionStatus.Done
        End Sub

        ''' <summary>
        ''' Empty the working directory
        ''' </summary>
        ''' <remarks>This actually assumes that working directory is the default working directory used</remarks>
        Private Sub EmptyWorkingDirectory()
            Dim success As Boolean = True
            Dim attempts As Integer = 0
            ' success is True while another attempt is still needed. Each failed attempt waits 5
            ' seconds. The loop ends only when EmptyDirectory returns without throwing. attempts
            ' is counted but never limits the loop.
            While success
                Try
                    success = False
                    GalviNor.Util.IO.IO.EmptyDirectory(_WorkingDirectory, False)
                Catch ex As Exception
                    success = True ' So it retries
                    attempts += 1
                    Thread.Sleep(5000)
                End Try
            End While
        End Sub

        ''' <summary>
        ''' Dispose the current object
        ''' </summary>
        ''' <param name="disposing">Call the dispose of inherited objects</param>
        ''' <remarks>This is part of the disposable pattern</remarks>
        Protected Overridable Overloads Sub Dispose(disposing As Boolean)
            ' Event handlers are removed before the results page is disposed. Cancellation of the
            ' worker is requested whether or not disposing is True.
            If Not _DisposedValue Then
                If disposing Then
                    ' Dispose other managed objects here
                    RemoveEventHandlers()
                    If _NextPage IsNot Nothing Then
                        _NextPage.Dispose()
                    End If
                End If

                ' Set large fields to null
                If _BackgroundWorker IsNot Nothing Then
                    _BackgroundWorker.CancelAsync()
                    _BackgroundWorker.Dispose()
                End If

                _NextPage = Nothing
            End If
            ' Setting the flag makes any later call do nothing.
            _DisposedValue = True
        End Sub

        ''' <summary>
        ''' Dispose the current object
        ''' </summary>
        ''' <remarks>This is part of the disposable pattern</remarks>
        Public Overloads Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        ''' <summary>
        ''' Finds all the possibles retrofitOptionNetwork.
        ''' </summary>
        ''' <remarks>
        ''' Any NetworkCreator preprocessing should be made. This method can be threaded for better performances.
        ''' </remarks>
        Private Sub FindRetrofitOptions(networkCreator As NetworkCreator, pinchingExchangersId As List(Of Guid), e As DoWorkEventArgs)
            _ProgressBarStatus.SearchingStatus = ActionStatus.InProgress
            ' The ProgressChanged handler turns any value above 100 into an indeterminate bar.
            ' Integer.MaxValue is used only as that signal while the search has no countable
            ' steps.
            _BackgroundWorker.ReportProgress(Integer.MaxValue)
            ' On cancellation the method returns without marking the search Done.
            If _BackgroundWorker.CancellationPending Then
                e.Cancel = True
                Return
            End If

            ' The list is cleared first, so every call, including those on clones in later passes,
            ' starts from an empty list.
            networkCreator.RetrofitOptions.Clear()

            'Load Redistribution
            If (networkCreator.RetrofitChanges And RetrofitChanges.LoadRedistribution) <> CType(0, RetrofitChanges) Then
                networkCreator.RetrofitOptions.AddRange(LoadDistributionDetector.GetInstance().DetectsChanges(networkCreator.InitialNetworkForRetrofitOptions, pinchingExchangersId))
            End If
            If _BackgroundWorker.CancellationPending Then
                e.Cancel = True
                Return
            End If

            'Add Exchanger
            If (networkCreator.RetrofitChanges And RetrofitChanges.AddExchanger) <> CType(0, RetrofitChanges) Then
                networkCreator.RetrofitOptions.AddRange(AddExchangerDetector.GetInstance().DetectsChanges(networkCreator.InitialNetworkForRetrofitOptions, pinchingExchangersId))
            End If
            If _BackgroundWorker.CancellationPending Then
                e.Cancel = True
                Return
            End If

            'Relocates Exchanger
            If (networkCreator.RetrofitChanges And RetrofitChanges.RelocateExchanger) <> CType(0, RetrofitChanges) Then
                networkCreator.RetrofitOptions.AddRange(RelocateExchangerDetector.GetInstance().DetectsChanges(networkCreator.InitialNetworkForRetrofitOptions, pinchingExchangersId))
            End If
            If _BackgroundWorker.CancellationPending Then
                e.Cancel = True
                Return
            End If

            If _BackgroundWorker.CancellationPending Then
                e.Cancel = True
                Return
            End If

            'Split Stream
            If (networkCreator.RetrofitChanges And RetrofitChanges.SplitStream) <> CType(0, RetrofitChanges) Then
                networkCreator.RetrofitOptions.AddRange(SplitStreamDetector.GetInstance().DetectsChanges(networkCreator.InitialNetworkForRetrofitOptions, pinchingExchangersId))
            End If
            If _BackgroundWorker.CancellationPending Then
                e.Cancel = True
                Return
            End If

            _ProgressBarStatus.SearchingStatus = ActionStatus.Done
        End Sub

        ''' <summary>
        ''' Allow to add and remove requesters for the INetworkView. In this page, must be call
        ''' in the page and the Wizard has NetworkForm's Perspective classes
        ''' </summary>
        ''' <remarks>Avoid to add and remove event handler on Page that is not used</remarks>
        Private Sub AddEventHandlers() Implements INetworkView.AddEventHandlers
            ' Removing first means repeated calls never attach the Return handler twice.
            RemoveEventHandlers()
            If _NextPage IsNot Nothing Then
                AddHandler _NextPage.Return, AddressOf HandleNextPageReturn
            End If
        End Sub

        ''' <summary>
        ''' Allow to add and remove requesters for the INetworkView. In this page, must be call
        ''' in the page and the Wizard has NetworkForm's Perspective classes
        ''' </summary>
        ''' <remarks>Avoid to add and remove event handler on Page that is not used</remarks>
        Private Sub RemoveEventHandlers() Implements INetworkView.RemoveEventHandlers
            If _NextPage IsNot Nothing Then
                RemoveHandler _NextPage.Return, AddressOf HandleNextPageReturn
            End If
        End Sub

        ''' <summary>
        ''' Detects if there is invalid retrofit options.
        ''' </summary>
        ''' <remarks>
        ''' Some added exchanger may results in the until badly placed.
        ''' </remarks>
        Private Sub FilterRetrofitOptions(networkCreator As NetworkCreator)
            _ProgressBarStatus.ValidatingStatus = ActionStatus.InProgress
            ' The loop runs backwards so RemoveAt never shifts an index not yet visited.
            For i As Integer = networkCreator.RetrofitOptions.Count - 1 To 0 Step -1
                'If the network is not correct
                If Not networkCreator.RetrofitOptions(i).IsValidRetrofitNetwork Then
                    networkCreator.RetrofitOptions.RemoveAt(i)
                    Continue For
                End If

                'Check if the solution is better then initial network
                If networkCreator.OptimizationMode = OptimizationMode.enumOptimizationMode.Thermodynamic Then
                    If HasHxWithNullDuty(networkCreator.RetrofitOptions(i).RetrofitNetwork) Then
                        networkCreator.RetrofitOptions.RemoveAt(i)
                    ElseIf HotUtilityIsImproved(i, networkCreator) = False Then
                        networkCreator.RetrofitOptions.RemoveAt(i)
                    Else
                        networkCreator.RetrofitOptions(i).RetrofitNetwork.Name = _NetworkCreator.GetNetworkDefaultName(_NetworkCreator.Name)
                    End If
                Else
                    If TotalAnnualizedCostHasImproved(i, networkCreator) = False Then
                        networkCreator.RetrofitOptions.RemoveAt(i)
                    Else
                        networkCreator.RetrofitOptions(i).RetrofitNetwork.Name = _NetworkCreator.GetNetworkDefaultName(_NetworkCreator.Name)
                    End If
                End If
            Next
            _ProgressBarStatus.ValidatingStatus = ActionStatus.Done
        End Sub

        ''' <summary>
        ''' Return a boolean telling if our network contains an added exchanger with null duty
        ''' </summary>
        ''' <param name="network">Network to be tested</param>
        ''' <returns>Telling if there are Exchanger like that</returns>
        ''' <remarks>To optimize, the GAMS solve should never returns Exchanger like that</remarks>
        Private Function HasHxWithNullDuty(network As ANetwork) As Boolean
            Dim hasNoffValue As Boolean = False
            ' Once an added exchanger with near-zero duty is found, Stop prevents further
            ' iterations from starting. The result is True if any such exchanger is found.
            ' Exchangers that were not added are ignored.
            Parallel.For(0, network.NetworkItems.Count,
                Sub(i, loopState)
                    Dim hx As Exchanger = TryCast(network.NetworkItems.Values(i), Exchanger)
                    If hx IsNot Nothing Then
                        If hx.WasAdded Then
                            If AreAlmostEqual(hx.Duty.Value(HeatLoad.Unit.KiloWatt), 0D, 1) Then
                                loopState.Stop()
                                hasNoffValue = True
                            End If
                        Else
                            'Nothing to do
                        End If
                    Else
                        'Nothing to do
                    End If
                End Sub)

            Return hasNoffValue
        End Function

        ''' <summary>
        ''' Return a boolean telling if the an Add Exchanger was made
        ''' </summary>
        ''' <returns>Telling if Add Exchanger was tested</returns>
        Private Function ContainAddExchangerOption(retrofitOptions As IList(Of RetrofitOption)) As Boolean
            For Each currentOption In retrofitOptions
                ' This is equality, not a flag test. Only options whose change is exactly
                ' AddExchanger count.
                If currentOption.RetrofitChange = RetrofitChanges.AddExchanger Then
                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' Returns a value indicating if evaluating child index Retrofit Option's Hot Utility is worse than initial network.
        ''' </summary>
        Private Shared Function HotUtilityOfChildHigherThanParent(childIndex As Integer, networkCreator As NetworkCreator)
            Dim childNetworkColdUtility As Double = networkCreator.RetrofitOptions(childIndex).NetworkResults.HotUtility.Value(HeatLoad.Unit.KiloWatt)
            Dim parentNetworkColdUtility As Double = networkCreator.InitialNetwork.DesignComparisonsTool.CalculateResults().HotUtility.Value(HeatLoad.Unit.KiloWatt)
            If Not IsValidNumber(childNetworkColdUtility) Then
                Return False
            End If
            If Not IsValidNumber(parentNetworkColdUtility) Then
                Return False
            End If

            ' Both values are rounded to one decimal first. For example, 100.04 and 100.01 both
            ' become 100.0, so the child is not higher.
            Return Math.Round(childNetworkColdUtility, 1) > Math.Round(parentNetworkColdUtility, 1)
        End Function

        ''' <summary>
        ''' Returns a value indicating if evaluating child index Retrofit Option's Hot Utility is improved vs initial network.
        ''' </summary>
        ''' <returns>Boolean telling if Hot Utility had improved.</returns>
        Private Shared Function HotUtilityIsImproved(childIndex As Integer, networkCreator As NetworkCreator) As Boolean
            If childIndex <= -1 Then Return False
            If networkCreator Is Nothing Then Return False

            Dim childNetworkColdUtility As Double = networkCreator.RetrofitOptions(childIndex).NetworkResults.HotUtility.Value(HeatLoad.Unit.KiloWatt)
            Dim parentNetworkColdUtility As Double = networkCreator.InitialNetwork.DesignComparisonsTool.CalculateResults().HotUtility.Value(HeatLoad.Unit.KiloWatt)

            If Not IsValidNumber(childNetworkColdUtility) Then Return False
            If Not IsValidNumber(parentNetworkColdUtility) Then Return False

            ' The improvement must be at least 0.01% of the initial value. For example, with a
            ' parent of 1000 kW, a child of 999.95 kW fails and 999.9 kW passes. A child that uses
            ' more than the parent gives a negative ratio and fails.
            If (parentNetworkColdUtility - childNetworkColdUtility) / parentNetworkColdUtility < 0.0001 Then Return False

            Return True
        End Function

        ''' <summary>
        ''' Returns a value indicating if evaluating child index Retrofit Option's Total Annualized Cost is improved vs initial network.
        ''' </summary>
        ''' <returns>Boolean telling if Total Annualized Cost had improved.</returns>
        Private Shared Function TotalAnnualizedCostHasImproved(childIndex As Integer, networkCreator As NetworkCreator) As Boolean
            If childIndex <= -1 Then Return False
            If networkCreator Is Nothing Then Return False

            Dim childNetworkTotalAnnualCost As Double = networkCreator.RetrofitOptions(childIndex).NetworkResults.TotalAnnualCost
            Dim parentNetworkTotalAnnualCost As Double = networkCreator.InitialNetwork.DesignComparisonsTool.CalculateResults().TotalAnnualCost

            If Not IsValidNumber(childNetworkTotalAnnualCost) Then Return False
            If Not IsValidNumber(parentNetworkTotalAnnualCost) Then Return False

            ' This uses the same 0.01% relative rule as hot utility. For example, with a parent of
            ' 50000, the child must cost 49995 or less.
            If (parentNetworkTotalAnnualCost - childNetworkTotalAnnualCost) / parentNetworkTotalAnnualCost < 0.0001 Then Return False

            Return True
        End Function


        ''' <summary>
        ''' Returns a value indicating if evaluating child index Retrofit Option's Cold Utility is improved vs initial network.
        ''' </summary>
        ''' <returns>Boolean telling if Cold Utility had improved.</returns>
        Private Shared Function ColdUtilityIsImproved(childIndex As Integer, networkCreator As NetworkCreator) As Boolean
            Dim childNetworkColdUtility As Double = networkCreator.RetrofitOptions(childIndex).NetworkResults.ColdUtility.Value(HeatLoad.Unit.KiloWatt)
            Dim parentNetworkColdUtility As Double = networkCreator.InitialNetwork.DesignComparisonsTool.CalculateResults().ColdUtility.Value(HeatLoad.Unit.KiloWatt)

            If Not IsValidNumber(childNetworkColdUtility) Then Return False
            If Not IsValidNumber(parentNetworkColdUtility) Then Return False

            ' Math.Abs means a change of 0.1% in either direction counts, including an increase.
            ' For example, with a parent of 500 kW, any child outside 499.5 to 500.5 kW returns
            ' True.
            If Math.Abs(parentNetworkColdUtility - childNetworkColdUtility) / parentNetworkColdUtility < 0.001 Then Return False

            Return True
        End Function

        ''' <summary>
        ''' BackgroundWorker DoWork Event Handler
        ''' </summary>
        ''' <param name="sender">Sender control.</param>
        ''' <param name="e">Event arguments.</param>
        Private Sub HandleBackgroundWorkerDoWork(sender As Object, e As DoWorkEventArgs)
            Try
                _ProgressBarStatus.SearchingStatus = ActionStatus.InProgress
                Dim networkCreator As NetworkCreator = TryCast(e.Argument, NetworkCreator)
                If networkCreator Is Nothing Then
                    e.Result = Nothing
                    Return
                End If

                'Initializes networkCreator.
                networkCreator.PreparesBeforeRetrofitting()

                'Model the initial network. The unit is only available to NetworkCreator.
                Dim solverService As New GAMSSolverService(networkCreator.InitialNetworkForRetrofitOptions, networkCreator)

                'Creates the pinching exchangers.
                networkCreator.PinchingExchangers.Clear()
                ' Pinching exchangers are found by a solve in a subfolder of their own. Their ids
                ' limit where the detectors look for changes.
                Dim tempDirectory As String = _WorkingDirectory & "\" & Path.GetRandomFileName
                Directory.CreateDirectory(tempDirectory)
                networkCreator.PinchingExchangers.AddRange(solverService.GetPinchingExchangers(tempDirectory))

                Dim pinchingExchangersId As New List(Of Guid)
                For Each exchanger As Exchanger In networkCreator.PinchingExchangers
                    pinchingExchangersId.Add(exchanger.GUID)
                Next

                'Find the Retrofit Options
                FindRetrofitOptions(networkCreator, pinchingExchangersId, e)

                'The initial network only in temporary tests in the NetworkCreator.
                DefinesMissingInputs(networkCreator, networkCreator.InitialNetworkForRetrofitOptions.GUID, e)

                'Keep track of the fact that Add Exchanger has been tested, found it and return if is positive
                'This option will avoid unnecessary second calls in the second pass.
                Dim addExchangerFound As Boolean = False

                'Filter the retrofit options.
                _ProgressBarStatus.ValidatingStatus = ActionStatus.InProgress
                FilterRetrofitOptions(networkCreator)
                addExchangerFound = ContainAddExchangerOption(networkCreator.RetrofitOptions)
                _ProgressBarStatus.ValidatingStatus = ActionStatus.Done

                'If cooler heater installation is not allowed and add exchanger did not exist, try without fixing an arbitrary temperature.
                If networkCreator.AllowCoolerHeaterInstallation = False Then
                    If (networkCreator.RetrofitChanges And RetrofitChanges.AddExchanger) <> CType(0, RetrofitChanges) AndAlso addExchangerFound = False Then
                        'Reset status in case there was an add exchanger.
                        System.Threading.Thread.Sleep(500)
                        ' The bar and the status rows are reset so the second pass shows its own
                        ' progress.
                        _BackgroundWorker.ReportProgress(0, ResourcesUtil.GetString(STR_OPTIMIZINGv2))
                        _ProgressBarStatus.ResetStatus()
                        _ProgressBarStatus.SearchingStatus = ActionStatus.InProgress

                        _BackgroundWorker.ReportProgress(Integer.MaxValue)

                        'Creates a network that will fake the fix.
                        Dim defaultAddExchangerNetwork As NetworkCreator = networkCreator.Clone()
                        defaultAddExchangerNetwork.RetrofitChanges = RetrofitChanges.AddExchanger
                        defaultAddExchangerNetwork.AllowCoolerHeaterInstallation = True
                        defaultAddExchangerNetwork.PreparesBeforeFakeRetrofitting()

                        'Find the Retrofit Options
                        FindRetrofitOptions(defaultAddExchangerNetwork, pinchingExchangersId, e)

                        'The initial network only in temporary tests in the NetworkCreator.
                        DefinesMissingInputs(defaultAddExchangerNetwork, defaultAddExchangerNetwork.InitialNetworkForRetrofitOptions.GUID, e)

                        'Validates the detected retrofitOption network.
                        Dim validNetwork As Boolean = True
                        Dim isRetrofitImproved As Boolean = False
                        ' This loop runs backwards, so RemoveAt does not shift indexes not yet
                        ' visited. An option that is not worse but misses the improvement
                        ' threshold stays in the clone. It becomes a candidate for the look-ahead
                        ' below.
                        For i As Integer = defaultAddExchangerNetwork.RetrofitOptions.Count - 1 To 0 Step -1
                            validNetwork = True
                            For Each networkItem As INetworkItem In defaultAddExchangerNetwork.RetrofitOptions(i).RetrofitNetwork.NetworkItems.Values
                                '---Verify that there is no new UtilityExchanger
                                If (TypeOf networkItem Is UtilityExchangerConnector) AndAlso (defaultAddExchangerNetwork.InitialNetwork.NetworkItems.ContainsKey(networkItem.GUID) = False) Then
                                    validNetwork = False
                                End If
                            Next

                            ' The initial network's results are recalculated on every iteration.
                            Dim parentResults As DesignComparisonsResults = defaultAddExchangerNetwork.InitialNetwork.DesignComparisonsTool.CalculateResults()

                            If Not validNetwork OrElse Not defaultAddExchangerNetwork.RetrofitOptions(i).IsValidRetrofitNetwork Then
                                defaultAddExchangerNetwork.RetrofitOptions.RemoveAt(i)
                            Else
                                If defaultAddExchangerNetwork.OptimizationMode = OptimizationMode.enumOptimizationMode.Thermodynamic Then
                                    ' Options strictly worse than the initial network are dropped.
                                    ' An equal option, or one improved by less than 0.01%, is kept
                                    ' in the clone.
                                    If defaultAddExchangerNetwork.RetrofitOptions(i).NetworkResults.HotUtility > parentResults.HotUtility Then
                                        defaultAddExchangerNetwork.RetrofitOptions.RemoveAt(i)
                                    ElseIf HotUtilityIsImproved(i, defaultAddExchangerNetwork) Then
                                        networkCreator.RetrofitOptions.Add(defaultAddExchangerNetwork.RetrofitOptions(i))
                                        ' The name is set after Add. The same object is now in
                                        ' networkCreator's list, so that entry gets the name.
                                        defaultAddExchangerNetwork.RetrofitOptions(i).RetrofitNetwork.Name = networkCreator.GetNetworkDefaultName(_NetworkCreator.Name)
                                        defaultAddExchangerNetwork.RetrofitOptions.RemoveAt(i)
                                        isRetrofitImproved = True
                                    End If
                                Else
                                    If defaultAddExchangerNetwork.RetrofitOptions(i).NetworkResults.TotalAnnualCost > parentResults.TotalAnnualCost Then
                                        defaultAddExchangerNetwork.RetrofitOptions.RemoveAt(i)
                                    ElseIf TotalAnnualizedCostHasImproved(i, defaultAddExchangerNetwork) Then
                                        networkCreator.RetrofitOptions.Add(defaultAddExchangerNetwork.RetrofitOptions(i))
                                        defaultAddExchangerNetwork.RetrofitOptions(i).RetrofitNetwork.Name = networkCreator.GetNetworkDefaultName(_NetworkCreator.Name)
                                        defaultAddExchangerNetwork.RetrofitOptions.RemoveAt(i)
                                        isRetrofitImproved = True
                                    End If
                                End If
                            End If
                        Next

                        'If no heater/cooler installation solution is better than already found solution continue with the heater/cooler.
                        If Not isRetrofitImproved Then
                            For i As Integer = defaultAddExchangerNetwork.RetrofitOptions.Count - 1 To 0 Step -1
                                Dim retrofitOptionFromCurrentNetwork As RetrofitOption = defaultAddExchangerNetwork.RetrofitOptions.ElementAt(i)
                                If WillBeBetterInTheFuture(retrofitOptionFromCurrentNetwork, defaultAddExchangerNetwork, e) Then
                                    networkCreator.RetrofitOptions.Add(retrofitOptionFromCurrentNetwork)
                                    retrofitOptionFromCurrentNetwork.RetrofitNetwork.Name = networkCreator.GetNetworkDefaultName(_NetworkCreator.Name) & "*"
                                Else
                                    defaultAddExchangerNetwork.RetrofitOptions.RemoveAt(i)
                                End If
                            Next
                        End If
                    End If
                End If
                ' The result is set even after cancellation. The completion handler ignores it in
                ' that case.
                e.Result = networkCreator

            Catch ex As Exception
                ' The exception is rethrown. BackgroundWorker delivers it to RunWorkerCompleted as
                ' e.Error, where it is shown in a message box.
                Throw

            Finally
                'Cleaning temp directories is done asynchronious on a worker thread
                Dim cleaner As System.Threading.Thread = New System.Threading.Thread(AddressOf EmptyWorkingDirectory)
                cleaner.Start()
            End Try
        End Sub

        ''' <summary>
        ''' Verifies if an option will be better if the optimization has more time with one more find option node added to the network
        ''' </summary>
        ''' <param name="retrofitOption">retrofitOption to test</param>
        ''' <param name="parentNetworkCreator">network from whom the retrofitOption is on.</param>
        ''' <param name="e">Event arguments.</param>
        ''' <returns>Whether an option will be better if computed longer</returns>
        Private Function WillBeBetterInTheFuture(retrofitOption As RetrofitOption, parentNetworkCreator As NetworkCreator, e As DoWorkEventArgs) As Boolean
            ' Both arguments are required. The exceptions carry no parameter name.
            If retrofitOption Is Nothing Then Throw New ArgumentNullException
            If parentNetworkCreator Is Nothing Then Throw New ArgumentNullException

            ' The tested option's retrofitted network becomes the initial network of a clone. The
            ' clone is restricted to Add Exchanger, with heaters and coolers allowed.
            Dim currentNetwork As NetworkCreator = parentNetworkCreator.Clone()
            currentNetwork.InitialNetwork = retrofitOption.RetrofitNetwork
            currentNetwork.RetrofitChanges = RetrofitChanges.AddExchanger
            currentNetwork.AllowCoolerHeaterInstallation = True
            currentNetwork.PreparesBeforeFakeRetrofitting()

            'Create the pinching exchangers.
            Dim solverService As New GAMSSolverService(currentNetwork.InitialNetworkForRetrofitOptions, currentNetwork)
            Dim tempDirectory As String = _WorkingDirectory & "\" & Path.GetRandomFileName
            Directory.CreateDirectory(tempDirectory)
            currentNetwork.PinchingExchangers.AddRange(solverService.GetPinchingExchangers(tempDirectory))
            Dim pinchingExchangersId As New List(Of Guid)
            For Each exchanger As Exchanger In currentNetwork.PinchingExchangers
                pinchingExchangersId.Add(exchanger.GUID)
            Next

            'Find the Retrofit Options
            FindRetrofitOptions(currentNetwork, pinchingExchangersId, e)

            'The initial network only in temporary tests in the NetworkCreator.
            DefinesMissingInputs(currentNetwork, currentNetwork.InitialNetworkForRetrofitOptions.GUID, e)
            ' With no candidate options there is nothing to test, so the second solve is skipped.
            If currentNetwork.RetrofitOptions.Count = 0 Then
                Return False
            End If

            ' The same options are solved again, this time with the InitialNetworkId stored on the
            ' option under test.
            DefinesMissingInputs(currentNetwork, DirectCast(retrofitOption.RetrofitNetwork, RetrofitNetwork).InitialNetworkId, e)

            Dim validRetrofitOption As Boolean = True
            For Each cRetrofitOption As RetrofitOption In currentNetwork.RetrofitOptions
                validRetrofitOption = True
                For Each networkItem As INetworkItem In cRetrofitOption.RetrofitNetwork.NetworkItems.Values
                    If TypeOf networkItem Is UtilityExchangerConnector AndAlso currentNetwork.InitialNetwork.NetworkItems.ContainsKey(networkItem.GUID) = False Then
                        validRetrofitOption = False
                    End If
                Next

                Dim hotUtilityWithRetrofit As Double = cRetrofitOption.NetworkResults.HotUtility.Value(HeatLoad.Unit.KiloWatt)
                Dim hotUtilityWithoutRetrofit As Double = currentNetwork.InitialNetwork.DesignComparisonsTool.CalculateResults().HotUtility.Value(HeatLoad.Unit.KiloWatt)

                ' This look-ahead always judges on hot utility, whatever the OptimizationMode. It
                ' needs a relative drop above 0.1%. For example, with 1000 kW before, the option
                ' needs less than 999 kW.
                If validRetrofitOption AndAlso cRetrofitOption.IsValidRetrofitNetwork AndAlso ((hotUtilityWithoutRetrofit - hotUtilityWithRetrofit) / hotUtilityWithoutRetrofit > 0.001) Then
                    Return True
                End If
            Next

            Return False
        End Function


        ''' <summary>
        ''' BackgroundWorker ProgressChanged Event Handler.
        ''' </summary>
        ''' <param name="sender">Sender control.</param>
        ''' <param name="e">Event arguments.</param>
        Private Sub HandleBackgroundWorkerProgressChanged(sender As Object, e As ProgressChangedEventArgs)
            ' A missing or empty message leaves the previous text in place. The Integer.MaxValue
            ' reports rely on this.
            If e.UserState IsNot Nothing AndAlso String.IsNullOrEmpty(e.UserState.ToString) = False Then
                tbOptimizingStatus.Text = e.UserState.ToString
            End If

            ' Any value above 100 switches the bar to indeterminate. Values from 0 to 100 show as
            ' a normal percentage.
            If e.ProgressPercentage > 100 Then
                progressBar.IsIndeterminate = True
            Else
                progressBar.IsIndeterminate = False
                progressBar.Value = e.ProgressPercentage
            End If
        End Sub

        ''' <summary>
        ''' BackgroundWorker RunWorkerCompleted Event Handler
        ''' </summary>
        ''' <param name="sender">Sender control.</param>
        ''' <param name="e">Event arguments.</param>
        Private Sub HandleBackgroundWorkerRunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs)
            If e IsNot Nothing Then
                If e.Error IsNot Nothing Then
                    System.Windows.MessageBox.Show(e.Error.Message, ResourcesUtil.GetString(STR_ERROR))
                    ' Returning Nothing tells the caller that no retrofit result is available.
                    OnReturn(New ReturnEventArgs(Of NetworkCreator)(Nothing))
                    Return
                ElseIf e.Cancelled Then
                    OnReturn(New ReturnEventArgs(Of NetworkCreator)(Nothing))
                    Return
                End If
            End If

            ' This is reached only when the work finished without error or cancellation.
            _NetworkCreator = TryCast(e.Result, NetworkCreator)
            For Each currentOption In _NetworkCreator.RetrofitOptions
                ' Grid diagrams are rebuilt only after all background solving has finished.
                currentOption.RetrofitNetwork.RebuiltGridDiagramModel()
            Next

            ' The results page exists now, so AddEventHandlers attaches its Return event and that
            ' return is forwarded.
            _NextPage = New RetrofitResultsPage(_NetworkCreator, _UnitManager)
            AddEventHandlers()

            If Me.Parent IsNot Nothing AndAlso TypeOf (Me.Parent) Is NavigationWindow Then
                DirectCast(Me.Parent, NavigationWindow).Title = ResourcesUtil.GetString(STR_RETROFIT_OPTIONS)
            End If
            Me.NavigationService.Navigate(_NextPage)
        End Sub

        ''' <summary>
        ''' Cancel click event handler.
        ''' </summary>
        ''' <param name="sender">Sender control.</param>
        ''' <param name="e">Event arguments.</param>
        Private Sub HandleCancelClick(sender As Object, e As RoutedEventArgs)
            If _BackgroundWorker IsNot Nothing Then
                ' CancelAsync only sets CancellationPending. The work stops at its next check,
                ' after any running GAMS solve has finished.
                _BackgroundWorker.CancelAsync()
            End If
        End Sub

        ''' <summary>
        ''' Progress next page return
        ''' </summary>
        ''' <param name="sender">Sender control.</param>
        ''' <param name="e">Event arguments.</param>
        Private Sub HandleNextPageReturn(sender As Object, e As ReturnEventArgs(Of NetworkCreator))
            ' The results page is disposed before its return value is passed on to this page's
            ' caller.
            If _NextPage IsNot Nothing Then
                _NextPage.Dispose()
                _NextPage = Nothing
            End If

            MyBase.OnReturn(e)
        End Sub


    End Class
End Namespace
