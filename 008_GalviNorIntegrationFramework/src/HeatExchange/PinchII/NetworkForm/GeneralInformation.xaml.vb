' Shows the general information of a heat-exchange network in a WPF view that is its own
' DataContext, so the XAML binds to the network, root network and unit manager held here as
' dependency properties. The constructor sets the unit manager before filling the unit combo boxes
' from its defaults, then attaches the network and shows either the optimization-mode or the
' input-data-format block depending on whether the network is a design network. While attached,
' every PropertyChanged from the network recomputes NetworkHashCode on the UI dispatcher, which
' gives bindings a value that changes when the network does. The attachment buttons forward their
' Tag to the network's attachment methods.
Imports System.Windows
Imports GalviNor.Integration.Framework.BaseFramework.UnitsHelper
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Units

Namespace HeatExchange.PinchII.NetworkForm
    Public Class GeneralInformation
        Implements INetworkView

#Region "Declarations"

        Private _DisposedValue As Boolean
        Private Const STR_DT_MIN As Integer = 13034

        Private Shared ReadOnly NetworkProperty As DependencyProperty = DependencyProperty.Register("Network", GetType(ANetwork), GetType(GeneralInformation))
        Private Shared ReadOnly NetworkHashCodeProperty As DependencyProperty = DependencyProperty.Register("NetworkHashCode", GetType(Integer), GetType(GeneralInformation))
        Private Shared ReadOnly RootNetworkProperty As DependencyProperty = DependencyProperty.Register("RootNetwork", GetType(OriginalNetwork), GetType(GeneralInformation))
        Private Shared ReadOnly UnitManagerProperty As DependencyProperty = DependencyProperty.Register("UnitManager", GetType(PinchIIUnitManager), GetType(GeneralInformation))

        Public Sub New(ByVal network As ANetwork, ByVal rootNetwork As OriginalNetwork, ByVal unitManager As PinchIIUnitManager)
            ' Runs first so the named controls used below exist.
            Me.InitializeComponent()
            Me.cboOptimizationMode.ItemsSource = OptimizationMode.GetOptimizationModes()
            ' Bindings in the XAML resolve against the dependency properties of this view.
            Me.DataContext = Me
            Me.RootNetwork = rootNetwork
            ' Must come before InitializeUnits, which reads the default units from the manager.
            Me.UnitManager = unitManager
            Me.InitializeUnits()
            Me.UpdateNetwork(network)

            If TypeOf network Is ADesignNetwork Then
                Me.lbOptimizationMode.Visibility = Visibility.Visible
                Me.lbInputDataFormat.Visibility = Visibility.Collapsed
                ' Auto height shows the utility cost row for design networks, while a zero pixel
                ' height hides it for the others.
                Me.UtilityCost.Height = New GridLength(0, GridUnitType.Auto)
            Else
                Me.lbOptimizationMode.Visibility = Visibility.Collapsed
                Me.lbInputDataFormat.Visibility = Visibility.Visible
                Me.UtilityCost.Height = New GridLength(0, GridUnitType.Pixel)
            End If

            ' Safe to repeat after UpdateNetwork because AddEventHandlers removes the handler
            ' before adding it, so the network holds one subscription.
            Me.AddEventHandlers()
        End Sub
        
#Region "INetworkView"
        Private Sub AddEventHandlers() Implements INetworkView.AddEventHandlers
            ' Unsubscribing first keeps repeated calls from attaching the handler twice.
            Me.RemoveEventHandlers()

            If Me.Network IsNot Nothing Then
                AddHandler Me.Network.PropertyChanged, AddressOf Me.HandleNetworkPropertyChanged
            End If
        End Sub

        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If Not Me._DisposedValue Then
                ' Only the explicit Dispose path unhooks the network event, so the network's
                ' delegate no longer references this view.
                If disposing Then
                    Dim myConverter As IDisposable = CType(Me.TryFindResource("MonConverter"), IDisposable)
                    Me.RemoveEventHandlers()
                End If

                Me.UnitManager = Nothing
                Me.RootNetwork = Nothing
                Me.Network = Nothing
            End If
            Me._DisposedValue = True
        End Sub

        ' Ne modifiez pas ce code. Placez le code de nettoyage dans Dispose(disposing As Boolean).
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Ne modifiez pas ce code. Placez le code de nettoyage dans Dispose(disposing As Boolean).
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        Private Sub RemoveEventHandlers() Implements INetworkView.RemoveEventHandlers
            If Me.Network IsNot Nothing Then
                RemoveHandler Me.Network.PropertyChanged, AddressOf Me.HandleNetworkPropertyChanged
            End If
        End Sub

#End Region

        Private Sub UpdateNetwork(ByVal newNetwork As ANetwork)
            ' An equal network keeps the existing subscription and hash code untouched.
            If Me.Network IsNot Nothing AndAlso Me.Network.Equals(newNetwork) Then
                Return
            End If

            Me.RemoveEventHandlers()

            ' A Nothing argument removes the handler but leaves the previous Network and
            ' NetworkHashCode values in place.
            If newNetwork IsNot Nothing Then
                Me.NetworkHashCode = newNetwork.GetHashCode
                Me.Network = newNetwork
                Me.AddEventHandlers()
            End If
        End Sub

        Private Sub InitializeUnits()
            ' Each unit combo is filled from the unit type's base unit, with the unit manager's
            ' default as the initial choice.
            FeedUnitsToComboBox(Me.cboAreaUnit, Surface.Unit.Baseunit, 1, Me.UnitManager.DefaultAreaUnit)
            FeedUnitsToComboBox(Me.cboHeatLoadUnit, HeatLoad.Unit.BaseUnit, 1, Me.UnitManager.DefaultHeatLoadUnit)
            FeedUnitsToComboBox(Me.cboTemperatureUnit, Temperature.Unit.BaseUnit, 2, Me.UnitManager.DefaultTemperatureUnit)
            GalviNor.Units.EnergyCost.FeedUnitsToComboBox(Me.cboUtilityCostUnit, 4, Me.UnitManager.DefaultEnergyCostUnit, False)
            FeedUnitsToComboBox(Me.cboHtcUnit, HeatTransferCoefficient.Unit.BaseUnit, 1, Me.UnitManager.DefaultHeatTransferCoefficientUnit)
            FeedUnitsToComboBox(Me.cboMCpUnit, HeatCapacityFlowRate.Unit.BaseUnit, 4, Me.UnitManager.DefaultHeatCapacityFlowrateUnit)
        End Sub

#End Region

#Region "Properties"
        Private Property Network As ANetwork
            Get
                Try
                    ' Any failure while reading or casting the stored value yields Nothing, so the
                    ' callers' IsNot Nothing checks handle it.
                    Return CType(Me.GetValue(NetworkProperty), ANetwork)
                Catch ex As Exception
                    Return Nothing
                End Try
            End Get
            Set(ByVal value As ANetwork)
                Me.SetValue(NetworkProperty, value)
            End Set
        End Property

        Private Property NetworkHashCode As Integer
            Get
                Return CInt(Me.GetValue(NetworkHashCodeProperty))
            End Get
            Set(ByVal value As Integer)
                Try
                    Me.SetValue(NetworkHashCodeProperty, value)
                Catch ex As Exception
                End Try
            End Set
        End Property

        Private Property RootNetwork As OriginalNetwork
            Get
                Return CType(Me.GetValue(RootNetworkProperty), OriginalNetwork)
            End Get
            Set(ByVal value As OriginalNetwork)
                Me.SetValue(RootNetworkProperty, value)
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

#End Region

        Private Property AreaUnit As Surface.Unit

#Region "Event Handlers"

        Private Sub HandleNetworkPropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
            ' The event may be raised off the UI thread, and SetValue must run on the dispatcher
            ' thread that owns this view.
            System.Windows.Application.Current.Dispatcher.BeginInvoke(
                Sub()
                    ' Resetting to 0 first forces a change notification even when the new hash
                    ' equals the old one: if GetHashCode returns 42 both before and after, the
                    ' value goes 42 to 0 to 42 and the bindings re-evaluate.
                    Me.NetworkHashCode = 0
                    If Me.Network IsNot Nothing Then
                        Me.NetworkHashCode = Me.Network.GetHashCode
                    End If
                End Sub
            )
        End Sub

        Private Sub HandleAddAttachmentFileClick(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
            Me.Network.AddAttachmentFile()
        End Sub

        Private Sub HandleDownloadAttachmentFileClick(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
            ' The button's Tag carries the attachment identifier as a string, and senders that are
            ' not buttons are ignored.
            Dim clickedButton As System.Windows.Controls.Button = TryCast(sender, System.Windows.Controls.Button)
            If clickedButton Is Nothing Then
                Return
            End If
            Me.Network.DownloadAttachmentFile(CStr(clickedButton.Tag))
        End Sub

        Private Sub HandleDeleteAttachmentFileClick(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
            Dim clickedButton As System.Windows.Controls.Button = TryCast(sender, System.Windows.Controls.Button)
            If clickedButton Is Nothing Then
                Return
            End If
            Me.Network.DeleteAttachmentFile(CStr(clickedButton.Tag))
        End Sub

#End Region

    End Class

End Namespace
