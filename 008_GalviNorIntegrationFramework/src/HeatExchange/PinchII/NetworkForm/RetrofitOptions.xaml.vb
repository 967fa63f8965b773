' A WPF user control for editing the retrofit settings of a design heat exchanger network and
' launching the retrofit wizard. The constructor stores the network, the network creator, the lock
' delegate and the unit manager in dependency properties, and sets the control as its own
' DataContext so the XAML can bind to them. Checkbox and radio-button handlers then write retrofit
' change flags and the optimization mode into the NetworkCreator. Three popups each host an editor
' that is rebuilt around the current Network every time it opens. The constructor must set
' NetworkCreator before AddEventHandlers runs, and Dispose detaches the handlers and disposes that
' creator.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Text
Imports System.Windows
Imports System.Windows.Controls
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkWizard
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkForm
Imports GalviNor.Units

Namespace HeatExchange.PinchII.NetworkForm
    Partial Public Class RetrofitOptions
        Inherits System.Windows.Controls.UserControl
        Implements INetworkView
        Implements IDisposable


#Region "Constants"

        ''' <summary>
        ''' Resource identifier for the title of the retrofit wizard window built in
        ''' GenerateRetrofitOptions.
        ''' </summary>
        Private Const STR_RETROFIT_CALCULATIONS As Integer = 14119

#End Region

#Region "Fields"

        ''' <summary>
        ''' Set by Dispose(Boolean) so that the cleanup inside it runs at most once.
        ''' </summary>
        Private _DisposedValue As Boolean
        ''' <summary>
        ''' Supplied by the constructor's caller; HandleLockClick invokes it with the current
        ''' Network.
        ''' </summary>
        Private _LockNetworkFct As PinchIIDelegates.LockNetworkDelegate
        Private _UnlockNetworkFct As PinchIIDelegates.UnlockNetworkDelegate

#End Region

#Region "Properties"

        ''' <summary>
        ''' Registered as a dependency property, like the others below, so bindings against
        ''' DataContext = Me are notified when it is replaced.
        ''' </summary>
        Private Shared ReadOnly NetworkProperty As DependencyProperty = DependencyProperty.Register("Network", GetType(ANetwork), GetType(RetrofitOptions))
        Public Property Network As ANetwork
            Get
                Return GetValue(NetworkProperty)
            End Get
            Set(value As ANetwork)
                SetValue(NetworkProperty, value)
            End Set
        End Property

        Private Shared ReadOnly NetworkCreatorProperty As DependencyProperty = DependencyProperty.Register("NetworkCreator", GetType(NetworkCreator), GetType(RetrofitOptions))
        Public Property NetworkCreator As NetworkCreator
            Get
                Return GetValue(NetworkCreatorProperty)
            End Get
            Set(value As NetworkCreator)
                SetValue(NetworkCreatorProperty, value)
            End Set
        End Property

        ''' <summary>
        ''' HandlePropertyChanged writes the creator's GetHashCode here each time the creator raises
        ''' PropertyChanged.
        ''' </summary>
        Private Shared ReadOnly NetworkCreatorHashCodeProperty As DependencyProperty = DependencyProperty.Register("NetworkCreatorHashCode", GetType(Integer), GetType(RetrofitOptions))
        Public Property NetworkCreatorHashCode As Integer
            Get
                Return GetValue(NetworkCreatorHashCodeProperty)
            End Get
            Set(value As Integer)
                SetValue(NetworkCreatorHashCodeProperty, value)
            End Set
        End Property

        Private Shared ReadOnly UnitManagerProperty As DependencyProperty = DependencyProperty.Register("UnitManager", GetType(PinchIIUnitManager), GetType(RetrofitOptions))
        Public Property UnitManager As PinchIIUnitManager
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
        ''' The order matters. InitializeComponent creates the named controls, and the DataContext
        ''' must be set before the properties so the bindings resolve against them. Network and
        ''' NetworkCreator must be assigned before AddEventHandlers, which subscribes to both.
        ''' </summary>
        Public Sub New(network As ADesignNetwork, networkCreator As NetworkCreator, lockNetworkFct As PinchIIDelegates.LockNetworkDelegate, unlockNetworkFct As PinchIIDelegates.UnlockNetworkDelegate, unitManager As PinchIIUnitManager)


            Me.InitializeComponent()

            Me.DataContext = Me

            Me.UnitManager = unitManager

            Me.Network = network
            Me.NetworkCreator = networkCreator


            Me._LockNetworkFct = lockNetworkFct

            Me._UnlockNetworkFct = unlockNetworkFct

            ' The options-number combo box offers only the values 1 to 4.
            cboOptionsNumber.ItemsSource = New ObservableCollection(Of Integer)({1, 2, 3, 4})

            Me.AddEventHandlers()
        End Sub

#End Region

#Region "Methods"
        ''' <summary>
        ''' Removing first prevents a second subscription if this is called again. RemoveHandler on
        ''' a handler that is not attached does nothing.
        ''' </summary>
        Private Sub AddEventHandlers() Implements INetworkView.AddEventHandlers
            Me.RemoveEventHandlers()
            AddHandler Me.NetworkCreator.PropertyChanged, AddressOf Me.HandlePropertyChanged
            AddHandler Me.Network.PropertyChanged, AddressOf Me.HandleNetworkPropertyChanged
        End Sub
        ''' <summary>
        ''' Managed cleanup, which detaches handlers and disposes the creator, runs only when
        ''' disposing is True. NetworkCreator is cleared on any first call, and later calls skip the
        ''' whole block.
        ''' </summary>
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me._DisposedValue Then
                If disposing Then
                    Me.RemoveEventHandlers()
                    If Me.NetworkCreator IsNot Nothing Then
                        Me.NetworkCreator.Dispose()
                    End If
                End If

                Me.NetworkCreator = Nothing
            End If
            Me._DisposedValue = True
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            ' 请勿更改此代码。将清理代码放入上面的 Dispose(disposing As Boolean)中。
            Me.Dispose(True)
            ' Cleanup has already run, so finalization is suppressed.
            GC.SuppressFinalize(Me)
        End Sub
        ''' <summary>
        ''' Network is null-checked because it may have been replaced by Nothing through its public
        ''' setter.
        ''' </summary>
        Private Sub RemoveEventHandlers() Implements INetworkView.RemoveEventHandlers
            RemoveHandler Me.NetworkCreator.PropertyChanged, AddressOf Me.HandlePropertyChanged
            If Me.Network IsNot Nothing Then
                RemoveHandler Me.Network.PropertyChanged, AddressOf Me.HandleNetworkPropertyChanged
            End If
        End Sub

        ''' <summary>
        ''' Checking the option reuses the click handler, so the heater/cooler constraints popup
        ''' opens immediately.
        ''' </summary>
        Private Sub HandleAllowCoolerHeaterInstallationChecked(sender As Object, e As RoutedEventArgs)
            Me.HandleHeaterCoolerInstallationClick(Nothing, Nothing)
        End Sub

        Private Sub HandleFixTemperaturesClick(sender As Object, e As RoutedEventArgs)
            ' Clearing first keeps a single editor in the host; each open builds a fresh editor
            ' from the current Network.
            Me.FixTemperaturesHoster.Children.Clear()
            Me.FixTemperaturesHoster.Children.Add(New FixTemperaturesEditor(Me.Network))
            Me.FixTemperaturesPopup.IsOpen = True
        End Sub

        Private Sub HandleFixTemperaturesPopupCloseButtonClick(sender As Object, e As RoutedEventArgs)
            Me.FixTemperaturesPopup.IsOpen = False
        End Sub

        Private Sub HandleGenerateRetrofitOptionsClick(sender As Object, e As RoutedEventArgs)
            '   Call of the network wizard to perform retrofit analysis
            '   Check that some Improvements are possible
            If Me.HasImprovementPossible Then
                Me.GenerateRetrofitOptions()
            Else
                Me.ShowImprovementImpossibleDialog()
            End If
        End Sub

        ''' <summary>
        ''' Only an ADesignNetwork in Thermodynamic mode can be rejected. For example, a scope
        ''' including effluent of 0 kW returns False, while 150 kW returns True. Economic mode and
        ''' other network types always return True.
        ''' </summary>
        Private Function HasImprovementPossible() As Boolean
            If TypeOf Me.Network Is ADesignNetwork Then
                Dim Cast As ADesignNetwork = TryCast(Me.Network, ADesignNetwork)

                If Cast.OptimizationMode = OptimizationMode.enumOptimizationMode.Thermodynamic Then
                    ' The scope is read in kilowatts, so the zero comparison does not depend on
                    ' the display unit.
                    If (Cast.TargetingTool.TargetingResults.ScopeIncludingEffluent.Value(HeatLoad.Unit.KiloWatt) <= Decimal.Zero) Then
                        Return False
                    End If
                End If
            End If

            Return True
        End Function

        ''' <summary>
        ''' Runs the wizard modally. The Closing handler disposes the window's content while the
        ''' window closes. After ShowDialog returns, the handler is detached and the calling page is
        ''' disposed explicitly.
        ''' </summary>
        Private Sub GenerateRetrofitOptions()

            '   Create the navigation window
            Dim HostingWindow As New System.Windows.Navigation.NavigationWindow()

            Dim WizardCallingPage As New CallingPage(HostingWindow, Me.NetworkCreator, Me.UnitManager)

            '   set the window title
            HostingWindow.Title = ResourcesUtil.GetString(STR_RETROFIT_CALCULATIONS, LanguageSelection.Default)

            '   Set the window content
            HostingWindow.Content = WizardCallingPage

            HostingWindow.ShowInTaskbar = True
            ' Hides the back and forward navigation bar, so the wizard pages control their own
            ' navigation.
            HostingWindow.ShowsNavigationUI = False

            AddHandler HostingWindow.Closing, AddressOf Me.HandleHostingWindowClosing

            ' Blocks until the wizard window closes.
            HostingWindow.ShowDialog()

            RemoveHandler HostingWindow.Closing, AddressOf Me.HandleHostingWindowClosing

            HostingWindow = Nothing

            WizardCallingPage.Dispose()

        End Sub

        Private Sub ShowImprovementImpossibleDialog()
            ' Message body and caption come from the language resources, using the default
            ' language selection.
            Dim DialogContent As String = ResourcesUtil.GetString(14188, LanguageSelection.Default)
            Dim DialogTitle As String = ResourcesUtil.GetString(14189, LanguageSelection.Default)

            System.Windows.MessageBox.Show(DialogContent, DialogTitle, MessageBoxButton.OK, MessageBoxImage.Asterisk)

        End Sub

        ''' <summary>
        ''' The sender is the hosting NavigationWindow, which is a ContentControl. Its content, such
        ''' as the CallingPage, is disposed here if it implements IDisposable.
        ''' </summary>
        Private Sub HandleHostingWindowClosing(sender As Object, e As CancelEventArgs)
            Dim Cast As ContentControl = TryCast(sender, ContentControl)
            If Cast Is Nothing Then Exit Sub
            Dim PossibleDisposable As IDisposable = TryCast(Cast.Content, IDisposable)
            If PossibleDisposable IsNot Nothing Then PossibleDisposable.Dispose()
        End Sub

        Private Sub HandleHeaterCoolerInstallationClick(sender As Object, e As RoutedEventArgs)
            Me.HeaterCoolerInstallationHoster.Children.Clear()
            ' The table receives the unit manager as well as the network, so its values can be
            ' shown in the selected units.
            Me.HeaterCoolerInstallationHoster.Children.Add(New HeaterCoolerInstallationConstraintsTable(Me.Network, Me.UnitManager))
            Me.HeaterCoolerInstallationPopup.IsOpen = True
        End Sub

        Private Sub HandleHeaterCoolerInstallationPopupCloseButtonClick(sender As Object, e As RoutedEventArgs)
            Me.HeaterCoolerInstallationPopup.IsOpen = False
        End Sub

        Private Sub HandleLockClick(sender As Object, e As RoutedEventArgs)
            ' Passes whatever Network currently holds, not necessarily the one given to the
            ' constructor.
            Me._LockNetworkFct.Invoke(Me.Network)
        End Sub

        Private Sub HandleMatchConstraintsClick(sender As Object, e As RoutedEventArgs)
            Me.MatchConstraintsHoster.Children.Clear()
            Me.MatchConstraintsHoster.Children.Add(New MatchConstraintsTable(Me.Network))
            Me.MatchPenaltyPopup.IsOpen = True
        End Sub

        Private Sub HandleMatchConstraintsPopupCloseButtonClick(sender As Object, e As RoutedEventArgs)
            Me.MatchPenaltyPopup.IsOpen = False
        End Sub

        Private Sub HandleOptimizationModeChecked(sender As Object, e As RoutedEventArgs)
            ' Checked can be raised while the XAML is still loading, before both radio buttons are
            ' assigned, so the handler exits until they exist.
            If Me.rbEconomic Is Nothing Or Me.rbThermodynamic Is Nothing Then Exit Sub

            ' If neither button is checked, the creator's mode is left unchanged.
            If rbEconomic.IsChecked.GetValueOrDefault Then
                Me.NetworkCreator.OptimizationMode = OptimizationMode.enumOptimizationMode.Economic
            ElseIf Me.rbThermodynamic.IsChecked.GetValueOrDefault Then
                Me.NetworkCreator.OptimizationMode = OptimizationMode.enumOptimizationMode.Thermodynamic
            End If
        End Sub

        Private Sub HandlePropertyChanged(sender As Object, e As PropertyChangedEventArgs)
            ' Refreshes the bound hash code whenever any creator property changes, whatever the
            ' property name.
            Me.NetworkCreatorHashCode = Me.NetworkCreator.GetHashCode
        End Sub

        Private Sub HandleNetworkPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
            ' Syncing runs only toward Thermodynamic. If the network switches to Economic, the
            ' creator keeps its current mode.
            If e.PropertyName.Equals("OptimizationMode") Then
                '   Update the network creator Optimization mode
                Dim CastNetwork As ADesignNetwork = CType(sender, ADesignNetwork)

                If CastNetwork IsNot Nothing And (CastNetwork.OptimizationMode = OptimizationMode.enumOptimizationMode.Thermodynamic) Then
                    Me.NetworkCreator.OptimizationMode = OptimizationMode.enumOptimizationMode.Thermodynamic
                End If
            End If
        End Sub

        ''' <summary>
        ''' RetrofitChanges is treated as a bit set: Or sets one flag and And Not clears it, leaving
        ''' the others intact. For example, with AddExchanger and SplitStream set, unchecking
        ''' cbSplitStream leaves only AddExchanger. A sender that matches none of the four boxes
        ''' changes nothing.
        ''' </summary>
        Private Sub HandleRetrofitChangeCheckedChange(sender As Object, e As RoutedEventArgs)
            If sender.Equals(Me.cbAddExchanger) Then

                If Me.cbAddExchanger.IsChecked.GetValueOrDefault Then
                    Me.NetworkCreator.RetrofitChanges = Me.NetworkCreator.RetrofitChanges Or RetrofitChanges.AddExchanger
                Else
                    Me.NetworkCreator.RetrofitChanges = Me.NetworkCreator.RetrofitChanges And (Not RetrofitChanges.AddExchanger)
                End If

            ElseIf sender.Equals(Me.cbRelocateExchanger) Then

                If Me.cbRelocateExchanger.IsChecked.GetValueOrDefault Then
                    Me.NetworkCreator.RetrofitChanges = Me.NetworkCreator.RetrofitChanges Or RetrofitChanges.RelocateExchanger
                Else
                    Me.NetworkCreator.RetrofitChanges = Me.NetworkCreator.RetrofitChanges And (Not RetrofitChanges.RelocateExchanger)
                End If

            ElseIf sender.Equals(Me.cbSplitStream) Then

                If Me.cbSplitStream.IsChecked.GetValueOrDefault Then
                    Me.NetworkCreator.RetrofitChanges = Me.NetworkCreator.RetrofitChanges Or RetrofitChanges.SplitStream
                Else
                    Me.NetworkCreator.RetrofitChanges = Me.NetworkCreator.RetrofitChanges And (Not RetrofitChanges.SplitStream)
                End If

            ElseIf sender.Equals(Me.cbLoadRedistribution) Then

                If Me.cbLoadRedistribution.IsChecked.GetValueOrDefault Then
                    Me.NetworkCreator.RetrofitChanges = Me.NetworkCreator.RetrofitChanges Or RetrofitChanges.LoadRedistribution
                Else
                    Me.NetworkCreator.RetrofitChanges = Me.NetworkCreator.RetrofitChanges And (Not RetrofitChanges.LoadRedistribution)
                End If
            End If
        End Sub

        Private Sub Button_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)

        End Sub

        ''' <summary>
        ''' Sets all four change-type boxes to checked. A box that was already checked does not
        ''' change state.
        ''' </summary>
        Private Sub btnSelectAllTypes_Click(sender As Object, e As RoutedEventArgs)
            cbLoadRedistribution.IsChecked = True
            cbAddExchanger.IsChecked = True
            cbRelocateExchanger.IsChecked = True
            cbSplitStream.IsChecked = True
        End Sub

#End Region

    End Class
End Namespace
