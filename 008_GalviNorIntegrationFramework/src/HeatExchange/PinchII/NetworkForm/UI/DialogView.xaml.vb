' Code-behind for a modal dialog window that hosts any view model as its DataContext. Each
' ShowDialog overload sets the DataContext and the title, then blocks in Window.ShowDialog until
' the window closes. The exit button and IDialogView.Close both end in Window.Close.
Imports System.Windows
Imports System.Windows.Controls

Namespace HeatExchange.PinchII.NetworkForm.UI
    Partial Public Class DialogView
        Inherits Window
        Implements IDialogView

        Public Sub New()
            Me.InitializeComponent()
        End Sub

        Public Overloads Sub Close() Implements IDialogView.Close
            MyBase.Close()
        End Sub

        Public Overloads Sub ShowDialog(ByVal viewModel As GalaSoft.MvvmLight.ViewModelBase) Implements IDialogView.ShowDialog
            MyBase.DataContext = viewModel
            ' The overload without a title clears it to the empty string.
            Me.Title = ""
            MyBase.ShowDialog()
        End Sub

        Public Overloads Sub ShowDialog(ByVal viewModel As GalaSoft.MvvmLight.ViewModelBase, ByVal title As String) Implements IDialogView.ShowDialog
            MyBase.DataContext = viewModel
            Me.Title = title
            MyBase.ShowDialog()
        End Sub
        Public Overloads Sub ShowDialog(ByVal viewModel As GalaSoft.MvvmLight.ViewModelBase, ByVal title As String, ByVal displayCloseButton As Boolean) Implements IDialogView.ShowDialog
            MyBase.DataContext = viewModel
            Me.Title = title
            ' The exit button is only ever hidden here, never shown again, so hiding it lasts for
            ' the life of this window.
            If Not displayCloseButton Then
                Me.btnExit.Visibility = Visibility.Collapsed
            End If
            MyBase.ShowDialog()
        End Sub

        ''' <summary>
        ''' Routes through the IDialogView Close above, which calls Window.Close.
        ''' </summary>
        Private Sub btnExit_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btnExit.Click
            Me.Close()
        End Sub
    End Class
End Namespace
