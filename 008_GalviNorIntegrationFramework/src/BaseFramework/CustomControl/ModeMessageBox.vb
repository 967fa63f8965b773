' Builds the delete question in code and shows it as a modal dialog, with optional radio buttons
' for base only, proposed only or both cases. Show is the only way in: it creates the form, shows
' it, reads the buttons and radio states before disposing of it, and returns them as
' StructModeMessageBox. Texts come from language resources by number, and colors come from
' ColorTheme.
Imports GalviNor.Util.Form

Imports GalviNor.Integration.LanguageResources.ResourcesUtil

Namespace BaseFramework.CustomControl

    ''' <summary>
    ''' Answer of ModeMessageBox: Yes or No, and the cases (base, proposed) the answer applies to.
    ''' </summary>
    Public Structure StructModeMessageBox
        ''' <summary>
        ''' Only Yes or No, because Show maps every other dialog result to No.
        ''' </summary>
        Dim Result As DialogResult
        ''' <summary>
        ''' Both case flags keep their default of False unless Result is Yes.
        ''' </summary>
        Dim IsBase As Boolean
        Dim IsProposed As Boolean
    End Structure

    ''' <summary>
    ''' Yes / No question asked before a delete. When the case choice is shown, the user also
    ''' picks the cases the answer applies to (base only, proposed only, or both); without it, Yes
    ''' applies to both cases.
    ''' </summary>
    Public Class ModeMessageBox
        Inherits Form

        ''' <summary>
        ''' Resource numbers that GetString turns into the dialog texts.
        ''' </summary>
        Const STR_BASE_CASE_ONLY As Integer = 871
        Const STR_PROPOSED_CASE_ONLY As Integer = 872
        Const STR_BASE_CASE_AND_PROPOSED_CASE As Integer = 873
        Const STR_YES As Integer = 982
        Const STR_NO As Integer = 983

        Private lblMessage As New Label
        Private rbBaseCase As New RadioButton
        Private rbProposedCase As New RadioButton
        Private rbBoth As New RadioButton
        Private cmdYes As New Button
        Private cmdNo As New Button

        ''' <summary>
        ''' Private, so only Show creates the form and is responsible for disposing of it.
        ''' </summary>
        Private Sub New(ByVal Text As String, ByVal Caption As String, ByVal ShowCaseChoice As Boolean, ByVal ColorTheme As ColorThemeType)
            Me.Text = Caption
            Font = New Drawing.Font("Tahoma", 8)
            FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterParent
            MaximizeBox = False
            MinimizeBox = False
            ShowInTaskbar = False
            ' The radio rows sit at tops 56, 78 and 100, so the 170 height puts the buttons at
            ' 136, below them. With 100, the buttons sit at 66, just under the message label (12 +
            ' 40 = 52).
            ClientSize = New Size(360, If(ShowCaseChoice, 170, 100))

            lblMessage.Text = Text
            lblMessage.SetBounds(12, 12, 336, 40)
            Controls.Add(lblMessage)

            Dim intTop As Integer = 56
            ' Hidden radios are still added, so Show can read their Checked state in every case.
            For Each rb As RadioButton In New RadioButton() {rbBaseCase, rbProposedCase, rbBoth}
                rb.SetBounds(24, intTop, 320, 20)
                rb.Visible = ShowCaseChoice
                Controls.Add(rb)
                intTop += 22
            Next
            rbBaseCase.Text = GetString(STR_BASE_CASE_ONLY)
            rbProposedCase.Text = GetString(STR_PROPOSED_CASE_ONLY)
            rbBoth.Text = GetString(STR_BASE_CASE_AND_PROPOSED_CASE)
            ' Radio buttons in one container exclude each other, so only one is checked; Yes with
            ' no change applies to both cases.
            rbBoth.Checked = True

            cmdYes.Text = GetString(STR_YES)
            ' A button's DialogResult closes the modal form with that result.
            cmdYes.DialogResult = Windows.Forms.DialogResult.Yes
            cmdYes.SetBounds(192, ClientSize.Height - 34, 75, 23)
            cmdNo.Text = GetString(STR_NO)
            cmdNo.DialogResult = Windows.Forms.DialogResult.No
            cmdNo.SetBounds(273, ClientSize.Height - 34, 75, 23)
            Controls.Add(cmdYes)
            Controls.Add(cmdNo)
            ' Enter answers Yes and Esc answers No.
            AcceptButton = cmdYes
            CancelButton = cmdNo

            ' Set here because ApplyThemeTo gives the window color only to tab pages and otherwise
            ' just passes the theme down to child controls.
            BackColor = Global.GalviNor.Util.Form.ColorTheme.WindowColor(ColorTheme)
            Global.GalviNor.Util.Form.ColorTheme.ApplyThemeTo(Me, ColorTheme)
        End Sub

        ''' <summary>
        ''' Shows the question modally. Closing the box counts as No.
        ''' </summary>
        Public Overloads Shared Function Show(ByVal Text As String, ByVal Caption As String, ByVal ShowCaseChoice As Boolean, ByVal ColorTheme As ColorThemeType) As StructModeMessageBox
            Dim retval As New StructModeMessageBox
            ' A form shown with ShowDialog is not disposed on close, so Using disposes it; the
            ' radio states are read before that happens.
            Using box As New ModeMessageBox(Text, Caption, ShowCaseChoice, ColorTheme)
                ' Closing the box or pressing Esc gives a result other than Yes, so it counts as
                ' No.
                retval.Result = If(box.ShowDialog() = Windows.Forms.DialogResult.Yes, Windows.Forms.DialogResult.Yes, Windows.Forms.DialogResult.No)
                If retval.Result = Windows.Forms.DialogResult.Yes Then
                    ' Without the case choice, both flags are True. With it, choosing proposed
                    ' only gives IsBase False and IsProposed True.
                    retval.IsBase = Not ShowCaseChoice OrElse box.rbBaseCase.Checked OrElse box.rbBoth.Checked
                    retval.IsProposed = Not ShowCaseChoice OrElse box.rbProposedCase.Checked OrElse box.rbBoth.Checked
                End If
            End Using
            ' On No, IsBase and IsProposed are both False.
            Return retval
        End Function

    End Class

End Namespace
