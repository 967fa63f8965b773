Imports System.Drawing
Imports System.Windows.Forms

Namespace Form.DefaultBehavior

    Public Module DefaultBehavior

        ''' <summary>
        ''' Ensure that all forms of the application are created with the same
        ''' default behavior.
        ''' </summary>
        ''' <param name="Form">Form to initialize.</param>
        Public Sub InitializeForm(ByRef Form As System.Windows.Forms.Form)
            Form.Font = Constants.DEFAULT_FONT
        End Sub

        ''' <summary>
        ''' Marking the wheel event handled stops a combo box from changing its selection when the
        ''' wheel scrolls over it. The cast relies on the handled mouse arguments passed with
        ''' MouseWheel.
        ''' </summary>
        Public Sub Combobox_MouseWheel(sender As Object, e As MouseEventArgs)
            CType(e, HandledMouseEventArgs).Handled = True
        End Sub

        ''' <summary>
        ''' Ensure that all textboxes turn to the color black once a text has been entered
        ''' </summary>
        ''' <param name="sender">Control sender of the calling event</param>
        ''' <param name="e">Event arguments</param>
        Public Sub Textbox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim objTxtBox As TextBox

            If TypeOf sender Is TextBox Then
                objTxtBox = CType(sender, TextBox)
                ' Only the invalid color is switched. Any other fore color set by a form is left
                ' as it is.
                If objTxtBox.ForeColor = Constants.INVALID_FORECOLOR Then
                    objTxtBox.ForeColor = Constants.VALID_FORECOLOR
                End If
            End If
        End Sub

        ''' <summary>
        ''' Color cannot be declared Const, so these shared colors are exposed as functions.
        ''' </summary>
        Public Function PANEL_HEADER_COLOR() As Color
            Return SystemColors.ControlDark
        End Function

        Public Function HOT_STREAM_COLOR() As Color
            ' These stream and curve colors are fixed values and do not follow the system theme,
            ' unlike the panel header color.
            Return ColorTranslator.FromHtml("#e4b1b1")
        End Function

        Public Function COLD_STREAM_COLOR() As Color
            Return ColorTranslator.FromHtml("#c8daf9")
        End Function

        Public Function HOT_CURVE_COLOR() As Color
            Return Color.FromArgb(246, 61, 65)
        End Function

        Public Function COLD_CURVE_COLOR() As Color
            Return Color.FromArgb(70, 92, 253)
        End Function

    End Module

End Namespace
