' Shows the licence agreement in the current interface language and returns the user's answer
' through DialogResult. The constructor applies the shared form setup, takes the title from
' resource string 130, and fills the text box with the English or French agreement.
Imports GalviNor.Util.Form.DefaultBehavior
Imports GalviNor.Integration.LanguageResources

Public Class frmLiscenceAgreement
    Private Const STR_LISCENCE_AGREEMENT As Integer = 130

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        DefaultBehavior.InitializeForm(Me)
        Me.Text = GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_LISCENCE_AGREEMENT)
        ' Any language other than French, including an unrecognised one, gets the English text.
        Select Case ResourcesUtil.GetLanguage()
            Case LanguageSelection.English
                Me.RichTextBox1.Text = My.Resources.EN_LiscenceAgreement
            Case LanguageSelection.French
                Me.RichTextBox1.Text = My.Resources.FR_LiscenceAgreement
            Case Else
                Me.RichTextBox1.Text = My.Resources.EN_LiscenceAgreement
        End Select
    End Sub
    ''' <summary>
    ''' Handles the OK button.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' DialogResult is set before Close so that a caller using ShowDialog reads OK as
        ' acceptance.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
