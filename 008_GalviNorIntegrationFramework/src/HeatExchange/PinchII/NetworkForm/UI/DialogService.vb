' Provides a single shared dialog service, created lazily on first access to Instance. The private
' constructor keeps other code from creating more instances.
Namespace HeatExchange.PinchII.NetworkForm.UI
    Public Class DialogService
        Implements IDialogService
        Private Shared _Instance As DialogService

        Public Shared ReadOnly Property Instance As IDialogService
            Get
                If _Instance Is Nothing Then
                    _Instance = New DialogService()
                End If
                Return _Instance
            End Get
        End Property

        Private Sub New()

        End Sub

        ''' <summary>
        ''' A new window is created on every call, because a WPF window cannot be shown again once
        ''' it has been closed.
        ''' </summary>
        Public Function GetDialogView() As IDialogView Implements IDialogService.GetDialogView
            Return New DialogView()
        End Function
    End Class
End Namespace
