' A user control whose lock and unlock commands pass the bound network to delegates supplied by
' the host. The network and both delegates are dependency properties so they can be bound, and the
' handlers read them at the moment a command runs or is queried. Locking is enabled only while the
' network reports itself balanced, and unlocking is always enabled.
Imports System.ComponentModel
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm
    Partial Public Class LockUnlockButton
        Inherits System.Windows.Controls.UserControl

        ''' <summary>
        ''' Each registration name matches its CLR wrapper below, and each wrapper only forwards to
        ''' GetValue and SetValue.
        ''' </summary>
        Private Shared ReadOnly LockNetworkFctProperty As System.Windows.DependencyProperty = System.Windows.DependencyProperty.Register("LockNetworkFct", GetType(PinchIIDelegates.LockNetworkDelegate), GetType(LockUnlockButton))
        Private Shared ReadOnly NetworkProperty As System.Windows.DependencyProperty = System.Windows.DependencyProperty.Register("Network", GetType(ANetwork), GetType(LockUnlockButton))
        Private Shared ReadOnly UnlockNetworkFctProperty As System.Windows.DependencyProperty = System.Windows.DependencyProperty.Register("UnlockNetworkFct", GetType(PinchIIDelegates.UnlockNetworkDelegate), GetType(LockUnlockButton))

        Public Property LockNetworkFct() As PinchIIDelegates.LockNetworkDelegate
            Get
                Return CType(Me.GetValue(LockNetworkFctProperty), PinchIIDelegates.LockNetworkDelegate)
            End Get
            Set(ByVal value As PinchIIDelegates.LockNetworkDelegate)
                SetValue(LockNetworkFctProperty, value)
            End Set
        End Property
        Public Property Network() As ANetwork
            Get
                Return CType(Me.GetValue(NetworkProperty), ANetwork)
            End Get
            Set(ByVal value As ANetwork)
                SetValue(NetworkProperty, value)
            End Set
        End Property

        Public Property UnlockNetworkFct() As PinchIIDelegates.UnlockNetworkDelegate
            Get
                Return CType(Me.GetValue(UnlockNetworkFctProperty), PinchIIDelegates.UnlockNetworkDelegate)
            End Get
            Set(ByVal value As PinchIIDelegates.UnlockNetworkDelegate)
                SetValue(UnlockNetworkFctProperty, value)
            End Set
        End Property

        Public Sub New()
            Me.InitializeComponent()
        End Sub

        Private Sub HandleLockCommandExecuted(ByVal sender As Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)
            If LockNetworkFct Is Nothing Then Return
            ' With no delegate the command does nothing. Network must be an ADesignNetwork or
            ' Nothing, otherwise the cast throws.
            LockNetworkFct.Invoke(CType(Network, ADesignNetwork))
        End Sub

        Private Sub HandleLockCommandCanExecute(ByVal sender As Object, ByVal e As System.Windows.Input.CanExecuteRoutedEventArgs)
            ' With no network, CanExecute keeps its default of False, so locking stays disabled
            ' until a network is bound.
            If Network Is Nothing Then Return
            If Network.Balanced Then
                e.CanExecute = True
            Else
                e.CanExecute = False
            End If
        End Sub

        Private Sub HandleUnlockCommandExecuted(ByVal sender As Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)
            If UnlockNetworkFct Is Nothing Then Return
            ' Same pattern as locking: no delegate means no action, and the network is passed on
            ' as an ADesignNetwork.
            UnlockNetworkFct.Invoke(CType(Network, ADesignNetwork))
        End Sub

        Private Sub HandleUnlockCommandCanExecute(ByVal sender As Object, ByVal e As System.Windows.Input.CanExecuteRoutedEventArgs)
            ' Unlocking is allowed whatever the network's state, even when no network is bound.
            e.CanExecute = True
        End Sub

    End Class
End Namespace
