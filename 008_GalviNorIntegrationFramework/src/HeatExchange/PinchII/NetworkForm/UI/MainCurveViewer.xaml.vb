' Opens one of three details popups (exchanger, hot stream or cold stream) when a list item gets a
' preview mouse-up, and closes them again through separate handlers. The popups' IsOpen flags are
' the only state the open and close handlers share.
Namespace HeatExchange.PinchII.NetworkForm.UI
Partial Public Class MainCurveViewer
    Inherits System.Windows.Controls.UserControl
    ''----------------------------------------------------------------------------------------------------------------------------------------
    '' EVENT HANDLER.
    ''----------------------------------------------------------------------------------------------------------------------------------------
#Region "EVENT HANDLER"
#Region "KNOWEN EXCHANGERS"
    ''' <summary>
    ''' Opens the exchanger popup. It stays open until the lost-focus or left-button handler closes
    ''' it.
    ''' </summary>
    Private Sub HandleListBoxItemPreviewMouseUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        ExchangerDetailsPopUp.IsOpen = True
    End Sub
    ''' <summary>
    ''' Closes only the exchanger popup. The IsOpen check makes a call on an already closed popup do
    ''' nothing.
    ''' </summary>
    Private Sub HandleClosingPopUpOnLostFocus(sender As Object, e As System.Windows.RoutedEventArgs)
        If ExchangerDetailsPopUp.IsOpen Then
            ExchangerDetailsPopUp.IsOpen = False
        End If
    End Sub
    ''' <summary>
    ''' Closes every popup that is open, so one left-button release clears all three.
    ''' </summary>
    Private Sub HandleClosingPopUpOnMouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        If ExchangerDetailsPopUp.IsOpen Then
            ExchangerDetailsPopUp.IsOpen = False
        End If
        If HotStreamDetailsPopUp.IsOpen Then
            HotStreamDetailsPopUp.IsOpen = False
        End If
        If ColdStreamDetailsPopUp.IsOpen Then
            ColdStreamDetailsPopUp.IsOpen = False
        End If

    End Sub

#End Region
#Region "KNOWEN HOT and COLD STREAMS"
    Private Sub HandleHotStreamsListBoxItemPreviewMouseUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        HotStreamDetailsPopUp.IsOpen = True
    End Sub
    ''' <summary>
    ''' Closes only the hot stream popup and leaves the other two as they are.
    ''' </summary>
    Private Sub HandleClosingHotStreamsListBoxItemPreviewMouseUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        If HotStreamDetailsPopUp.IsOpen Then
            HotStreamDetailsPopUp.IsOpen = False
        End If
    End Sub
    ''' <summary>
    ''' Opens the cold stream popup. Either its own closing handler or the shared left-button
    ''' handler closes it.
    ''' </summary>
    Private Sub HandleColdStreamsListBoxItemPreviewMouseUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        ColdStreamDetailsPopUp.IsOpen = True
    End Sub
    Private Sub HandleClosingColdStreamsListBoxItemPreviewMouseUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        If ColdStreamDetailsPopUp.IsOpen Then
            ColdStreamDetailsPopUp.IsOpen = False
        End If
    End Sub

#End Region
#End Region
End Class
End Namespace
