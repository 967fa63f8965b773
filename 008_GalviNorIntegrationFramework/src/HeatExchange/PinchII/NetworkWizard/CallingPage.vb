' Page that starts the network wizard inside a NavigationWindow. On Loaded it builds a
' WizardLauncher from the given NetworkCreator and unit manager, subscribes to its Return event
' and navigates to it. When the launcher returns, the page drops its reference and closes the
' hosting window. Dispose unhooks the handler and disposes the launcher.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Navigation

Namespace HeatExchange.PinchII.NetworkWizard
    Public Class CallingPage
        Inherits Page
        Implements IDisposable

        Public Delegate Sub NewNetworkCreatedEventHandler(ByVal Network As HeatExchange.PinchII.Model.ANetwork)
        Public Event NewNetworkCreated As NewNetworkCreatedEventHandler

        ''' <summary>
        ''' Window that holds this page; it is closed when the wizard returns.
        ''' </summary>
        Private _HostingContainer As NavigationWindow
        Private _NetworkCreator As HeatExchange.PinchII.Model.NetworkCreator
        Private _UnitManager As PinchIIUnitManager = Nothing
        ''' <summary>
        ''' The launcher this page currently owns and disposes; it is replaced each time the page
        ''' loads.
        ''' </summary>
        Private _WizardLauncher As WizardLauncher

        Sub New(hostingContainer As NavigationWindow, networkCreator As Model.NetworkCreator, unitManager As PinchIIUnitManager)
            _NetworkCreator = networkCreator
            _HostingContainer = hostingContainer
            _UnitManager = unitManager
        End Sub

        Private Sub AddEventHandlers()
            ' Removing first keeps the handler from being attached twice when this runs for a
            ' launcher that is already subscribed.
            RemoveEventHandlers()
            If _WizardLauncher IsNot Nothing Then AddHandler _WizardLauncher.Return, AddressOf HandleNextPageReturn
        End Sub

        Private Sub RemoveEventHandlers()
            If _WizardLauncher IsNot Nothing Then RemoveHandler _WizardLauncher.Return, AddressOf HandleNextPageReturn
        End Sub

        Private Sub HandleNextPageReturn(sender As Object, e As ReturnEventArgs(Of HeatExchange.PinchII.Model.NetworkCreator))
            ' The NetworkCreator in e is not read here. The page only drops its launcher reference
            ' and closes the hosting window, which ends the wizard.
            If _WizardLauncher IsNot Nothing Then _WizardLauncher = Nothing
            _HostingContainer.Close()
        End Sub

        ''' <summary>
        ''' Loaded can fire more than once. The old launcher is unhooked and disposed before a new
        ''' one is built, so only one launcher is ever subscribed.
        ''' </summary>
        Private Sub HandlePageLoaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
            RemoveEventHandlers()
            If _WizardLauncher IsNot Nothing Then _WizardLauncher.Dispose()
            _WizardLauncher = New WizardLauncher(_NetworkCreator, _UnitManager)
            AddEventHandlers()
            ' Handlers are attached before navigating, so the launcher's Return cannot arrive
            ' while nothing is listening.
            NavigationService.Navigate(_WizardLauncher)

        End Sub

#Region "IDisposable Support"
        Private disposedValue As Boolean ' To detect redundant calls

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            ' Makes repeated Dispose calls harmless; only the first call does any cleanup.
            If Not Me.disposedValue Then
                If disposing Then
                    RemoveEventHandlers()

                    ' The launcher is disposed only on an explicit Dispose, not from a finalizer
                    ' path.
                    If _WizardLauncher IsNot Nothing Then _WizardLauncher.Dispose()
                End If

                ' The reference is cleared even when disposing is False.
                _WizardLauncher = Nothing

            End If
            Me.disposedValue = True
        End Sub

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class
End Namespace
