' Shows a modal, themed dialog that asks for a line of text and, optionally, whether it applies to
' the base case, the proposed case or both. Callers use the shared GetInput or
' GetInputAndCaseType, which build the form, preselect any default text, show it modally and
' dispose it afterwards. The radio buttons and the text box update two flags, and
' UpdateOKButtonEnabledStatus uses them to enable or disable OK while the case panel is visible.
Imports GalviNor.Util.Form

Imports GalviNor.Integration.LanguageResources.ResourcesUtil

Namespace BaseFramework.CustomControl
Public Class InputBox
    ''' <summary>
    ''' Resource ids passed to GetString so the labels, radio buttons and buttons show localized
    ''' text.
    ''' </summary>
    Const STR_CREATE_IN As Integer = 870
    Const STR_BASE_CASE_ONLY As Integer = 871
    Const STR_PROPOSED_CASE_ONLY = 872
    Const STR_BASE_CASE_AND_PROPOSED_CASE = 873
    Const STR_OK = 3604
    Const STR_CANCEL = 3605

    ''' <summary>
    ''' Case flags exposed through IsBaseOn and IsProposedOn. Both start False, so with the case
    ''' panel shown, OK stays disabled until a radio button is checked.
    ''' </summary>
    Dim mboolIsBaseON As Boolean = False
    Dim mboolIsProposedON As Boolean = False


    ''' <summary>
    ''' Private, so dialogs are created only through the shared functions, which also show and
    ''' dispose them.
    ''' </summary>
    Private Sub New(ByVal Caption As String, ByVal Title As String, ByVal DefaultValue As String,
                    Optional IsBaseProposedVisible As Boolean = False,
                    Optional ColorTheme As ColorThemeType = ColorThemeType.RedLove)


        Font = New Drawing.Font("Tahoma", 8)

        InitializeComponent()

        AddHandler OK_Button.Click, AddressOf OK_Button_Click
        AddHandler Cancel_Button.Click, AddressOf Cancel_Button_Click
        ChangeRender(ColorTheme)

        TextBox1.Focus()
        TextBox1.Text = DefaultValue

        Label2.Text = GetString(STR_CREATE_IN)

        rbBaseCase.Text = GetString(STR_BASE_CASE_ONLY)
        rbProposedCase.Text = GetString(STR_PROPOSED_CASE_ONLY)
        rbBoth.Text = GetString(STR_BASE_CASE_AND_PROPOSED_CASE)

        OK_Button.Text = GetString(STR_OK)
        Cancel_Button.Text = GetString(STR_CANCEL)

        Text = Title
        Label1.Text = Caption

        ' With the panel shown, OK is evaluated now from the flags and the default text to set its
        ' starting state. Without the panel, the form is shortened to drop the panel area.
        panelBaseProposed.Visible = IsBaseProposedVisible
        If (IsBaseProposedVisible) Then
            UpdateOKButtonEnabledStatus()
        Else
            Height = 160
        End If
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns the entered text on OK and an empty string otherwise. While the case panel is shown,
    ''' OK is disabled for empty text, so an empty result then means the dialog was cancelled.
    ''' </summary>
    Public Shared Function GetInput(ByVal Caption As String, ByVal Title As String,
                                    Optional ByVal DefaultValue As String = "", Optional ByVal ShowBaseProposed As Boolean = True,
                                    Optional ByVal ColorTheme As ColorThemeType = ColorThemeType.RedLove) As String
        Dim iBox As InputBox = New InputBox(Caption, Title, DefaultValue, ShowBaseProposed, ColorTheme)
        If (DefaultValue.Length > 0) Then
            iBox.TextBox1.SelectionStart = 0
            iBox.TextBox1.SelectionLength = DefaultValue.Length
        End If
        iBox.TextBox1.Focus()

        Try
            If Windows.Forms.DialogResult.OK.Equals(iBox.ShowDialog()) Then

                Return iBox.TextBox1.Text
            Else
                Return ""
            End If
        Finally
            ' Disposes the form on both return paths and when an exception is thrown.
            iBox.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Always shows the case panel. On OK, the name and both flags are returned; on cancel, only
    ''' Name is set, to an empty string.
    ''' </summary>
    Public Shared Function GetInputAndCaseType(ByVal Caption As String, ByVal Title As String,
                                    Optional ByVal DefaultValue As String = "") As StructInput
        Dim iBox As InputBox = New InputBox(Caption, Title, DefaultValue, True)

        If (DefaultValue.Length > 0) Then
            iBox.TextBox1.SelectionStart = 0
            iBox.TextBox1.SelectionLength = DefaultValue.Length
        End If
        iBox.TextBox1.Focus()
        Dim retval As StructInput = New StructInput()
        Try
            If Windows.Forms.DialogResult.OK.Equals(iBox.ShowDialog()) Then
                retval.Name = iBox.TextBox1.Text
                retval.IsBase = iBox.IsBaseOn
                retval.IsProposed = iBox.IsProposedOn
                Return retval
            Else
                retval.Name = ""
                Return retval
            End If
        Finally
            iBox.Dispose()
        End Try
    End Function

    Private Sub ChangeRender(ByVal ColorTheme As ColorThemeType)

        BackColor = Global.GalviNor.Util.Form.ColorTheme.WindowColor(ColorTheme)

        ' Apply a theme to all the controls
        ' contains in the Parent Control.
        Global.GalviNor.Util.Form.ColorTheme.ApplyThemeTo(Me, ColorTheme)
    End Sub
    '<summary>
    '   RadioButton_Click
    '</summary>
    Private Sub RadioButton_Click(sender As Object, e As EventArgs) _
        Handles rbBoth.CheckedChanged, rbProposedCase.CheckedChanged, rbBaseCase.CheckedChanged
        ' Recomputes both flags from all three buttons on each CheckedChanged, so the two events
        ' raised when the selection switches leave consistent values. Example: with rbBoth
        ' checked, the first two tests clear both flags, then the last block sets both to True.
        If (rbBaseCase.Checked) Then
            mboolIsBaseON = True
        Else
            mboolIsBaseON = False
        End If
        If (rbProposedCase.Checked) Then
            mboolIsProposedON = True
        Else
            mboolIsProposedON = False
        End If
        If (rbBoth.Checked) Then
            mboolIsBaseON = True
            mboolIsProposedON = True
        End If

        UpdateOKButtonEnabledStatus()
    End Sub

    Private Sub UpdateOKButtonEnabledStatus()

        ' OK needs at least one case flag and non-empty text; for example, rbBaseCase checked with
        ' text "" leaves OK disabled.
        If ((mboolIsBaseON = False And mboolIsProposedON = False) Or
           (TextBox1.Text = "")) Then
            OK_Button.Enabled = False
        Else
            OK_Button.Enabled = True
        End If
    End Sub

    Public ReadOnly Property IsBaseOn() As Boolean
        Get
            Return mboolIsBaseON
        End Get
    End Property

    Public ReadOnly Property IsProposedOn() As Boolean
        Get
            Return mboolIsProposedON
        End Get
    End Property
    ''' <summary>
    ''' Runs the check only while the case panel is visible, since the flags apply only then.
    ''' </summary>
    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        If panelBaseProposed.Visible Then
            UpdateOKButtonEnabledStatus()
        End If
    End Sub
End Class
End Namespace
