' Changes the behaviour of every WPF TextBox in the application by registering class-level
' handlers. Enter moves focus to the next control. A first click on an unfocused box focuses it
' instead of placing the caret. Gaining keyboard focus selects all text. InitializeContentControl
' ignores its argument and only calls ConfigureTextBoxBehaviour.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Namespace Form.WPF

    Public Module WpfDefaultBehaviour
        Public Sub InitializeContentControl(ByRef ContentControl As ContentControl)
            ConfigureTextBoxBehaviour()
        End Sub

#Region "Change default textbox behaviour"

        Public Sub ConfigureTextBoxBehaviour()
            ' Class handlers apply to every TextBox instance, including ones created later, so no
            ' per-control wiring is needed.
            EventManager.RegisterClassHandler(GetType(TextBox), TextBox.KeyUpEvent, New RoutedEventHandler(AddressOf OnTextBoxKeyUp))
            EventManager.RegisterClassHandler(GetType(TextBox), TextBox.PreviewMouseLeftButtonDownEvent, New RoutedEventHandler(AddressOf OnPreviewMouseLeftButtonDown))
            EventManager.RegisterClassHandler(GetType(TextBox), TextBox.GotKeyboardFocusEvent, New RoutedEventHandler(AddressOf OnTextBoxGotKeyboardFocus))
        End Sub

        Private Sub OnTextBoxKeyUp(ByVal sender As Object, ByVal e As KeyEventArgs)
            If e.Key = Key.Return Then
                ' Enter moves focus to the next control as if Tab were pressed. Focus moves in
                ' tab order from the text box.
                CType(sender, UIElement).MoveFocus(New TraversalRequest(FocusNavigationDirection.Next))
                ' Marking the event handled stops KeyUp from routing further up the element tree.
                e.Handled = True
            End If
        End Sub

        Private Sub OnPreviewMouseLeftButtonDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs)
            If TypeOf sender Is TextBox Then
                If CType(sender, TextBox).IsKeyboardFocusWithin = False Then
                    ' Only a click on the inner text area, whose element type is named
                    ' TextBoxView, is swallowed. That keeps the caret from being placed, so the
                    ' Focus call below and the select-all on focus leave the whole text selected.
                    If e.OriginalSource.[GetType]().Name.Equals("TextBoxView") Then
                        e.Handled = True
                        CType(sender, TextBox).Focus()
                    End If
                End If
            End If
        End Sub

        Private Sub OnTextBoxGotKeyboardFocus(ByVal sender As Object, ByVal e As RoutedEventArgs)
            If TypeOf sender Is TextBox Then
                CType(sender, TextBox).SelectAll()
            End If
        End Sub


#End Region

    End Module
End Namespace
