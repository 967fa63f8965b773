' Shows a view model as a dialog and closes it. The longer overloads add a title and a
' close-button flag.
Namespace HeatExchange.PinchII.NetworkForm
    Public Interface IDialogView

        Sub Close()
        Sub ShowDialog(ByVal viewModel As GalaSoft.MvvmLight.ViewModelBase)
        Sub ShowDialog(ByVal viewModel As GalaSoft.MvvmLight.ViewModelBase, ByVal title As String)
        Sub ShowDialog(ByVal viewModel As GalaSoft.MvvmLight.ViewModelBase, ByVal title As String, ByVal displayCloseButton As Boolean)
    End Interface
End Namespace
