' Supplies the IDialogView used to show view models as dialogs.
Namespace HeatExchange.PinchII.NetworkForm
    Public Interface IDialogService
        Function GetDialogView() As IDialogView
    End Interface
End Namespace
