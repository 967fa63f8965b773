' Provides a modal dialog that asks for a name, one entry from a list of choices, and whether the
' result applies to the base case, the proposed case or both. The shared GetInputAndCaseType is
' the only public entry point. It builds the dialog through the private constructor, adjusts the
' combo box, shows the dialog and packs the answers into a StructInputChoice. While the dialog is
' open, the radio-button and text-change handlers keep two flags in step and enable OK only when a
' case is chosen and the name is not empty. Prompt and button texts are loaded from localized
' resources keyed by integer constants.
Imports GalviNor.Util
Imports GalviNor.Integration.LanguageResources

Namespace BaseFramework.CustomControl
    ''' <summary>
    ''' Carries the dialog result: the typed name, the two case flags and the chosen entry.
    ''' </summary>
    Public Structure StructInputChoice
        Dim Name As String
        Dim IsBase As Boolean
        Dim IsProposed As Boolean
        Dim Choice As String

        ''' <summary>
        ''' Copies only Name, IsBase and IsProposed; Choice is not carried over.
        ''' </summary>
        Public Function ToStructInput() As StructInput
            Return New StructInput With {
                .IsBase = Me.IsBase,
                .IsProposed = Me.IsProposed,
                .Name = Me.Name
            }
        End Function
    End Structure


    Public Class ChoiceInputBox
#Region " InputBox Prompt Strings "
        ''' <summary>
        ''' Resource keys passed to ResourcesUtil.GetString to load localized prompt and button
        ''' texts.
        ''' </summary>
        Private Const STR_CREATE_IN As Int32 = 870
        Private Const STR_BASE_CASE_ONLY As Int32 = 871
        Private Const STR_PROPOSED_CASE_ONLY As Int32 = 872
        Private Const STR_BASE_CASE_AND_PROPOSED_CASE As Int32 = 873
#Region "button"
        Private Const STR_OK As Int32 = 3604
        Private Const STR_CANCEL As Int32 = 3605
#End Region
#End Region

        ''' <summary>
        ''' Both flags start False, so OK stays disabled on the base/proposed panel until a radio
        ''' button handler sets one of them.
        ''' </summary>
        Private mboolIsBaseON As Boolean = False
        Private mboolIsProposedON As Boolean = False

        ''' <summary>
        ''' Choices must not be Nothing. When Choices has items, startingIndex must be a valid
        ''' index, because Choices(startingIndex) is read directly.
        ''' </summary>
        Private Sub New(ByVal Caption As String, ByVal Title As String, ByVal DefaultValue As String, _
              ByVal Choices As List(Of String), Optional ByVal IsBaseProposedVisible As Boolean = False, Optional ByVal ColorTheme As Util.Form.ColorThemeType = Util.Form.ColorThemeType.Default _
              , Optional ByVal startingIndex As Integer = 0)
            InitializeComponent()
            Me.Font = New Font("Tahoma", 8)
            AddHandler OK_Button.Click, AddressOf OK_Button_Click
            AddHandler Cancel_Button.Click, AddressOf Cancel_Button_Click
            ChangeRender(ColorTheme)
            Me.TextBox1.Focus()
            Me.TextBox1.Text = DefaultValue

            Me.Label2.Text = GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_CREATE_IN)

            Me.rbBaseCase.Text = GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_BASE_CASE_ONLY)
            Me.rbProposedCase.Text = GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_PROPOSED_CASE_ONLY)
            Me.rbBoth.Text = GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_BASE_CASE_AND_PROPOSED_CASE)

            Me.OK_Button.Text = GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_OK)
            Me.Cancel_Button.Text = GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_CANCEL)

            ' The combo box is enabled whenever there is at least one choice; GetInputAndCaseType
            ' later raises this to more than one.
            Me.cboChoices.Items.Clear()
            If Choices.Count > 0 Then
                cboChoices.Enabled = True
                For Each item As String In Choices
                    Me.cboChoices.Items.Add(item)
                Next
                Me.cboChoices.SelectedItem = Choices(startingIndex)
            Else
                cboChoices.Enabled = False
            End If
            ' Sizes the box from the drop-down width set by AdjustDropDownWidth, plus 10.
            UtilModule.AdjustDropDownWidth(Me.cboChoices)
            Me.cboChoices.Width = Me.cboChoices.DropDownWidth + 10

            Me.Text = Title
            Label1.Text = Caption
            Me.panelBaseProposed.Visible = IsBaseProposedVisible


            ' With the panel shown, OK is evaluated now and starts disabled because both flags are
            ' False. With the panel hidden, the form shrinks to a height of 160 and the OK state
            ' is left untouched.
            If IsBaseProposedVisible Then
                Me.UpdateOKButtonEnabledStatus()
            Else
                Me.Height = 160
            End If


        End Sub

        ''' <summary>
        ''' Setting DialogResult makes ShowDialog return OK to GetInputAndCaseType.
        ''' </summary>
        Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs)
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End Sub

        Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs)
            DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End Sub

        Public Shared Function GetInputAndCaseType(ByVal Caption As String, ByVal Title As String, ByVal Choices As List(Of String), Optional ByVal DefaultValue As String = "", Optional ByVal startingIndex As Integer = 0) As StructInputChoice
            ' Always shows the base/proposed panel, so OK depends on both a case choice and a
            ' non-empty name.
            Dim dlg As New ChoiceInputBox(Caption, Title, DefaultValue, Choices, True, startingIndex:=startingIndex)
            If DefaultValue.Length > 0 Then
                dlg.TextBox1.SelectionStart = 0
                dlg.TextBox1.SelectionLength = DefaultValue.Length
            End If
            ' With a single choice there is nothing to pick, so the box is disabled; for example,
            ' Choices {"A"} gives a disabled box and Choice "A" on OK.
            If dlg.cboChoices.Items.Count > 1 Then
                dlg.cboChoices.Enabled = True
            Else
                dlg.cboChoices.Enabled = False
            End If
            dlg.TextBox1.Focus()

            Dim structInput As New StructInputChoice
            If DialogResult.OK.Equals(dlg.ShowDialog()) Then
                structInput.Name = dlg.TextBox1.Text
                structInput.IsBase = dlg.IsBaseOn
                structInput.IsProposed = dlg.IsProposedOn
                ' A disabled box falls back to its first item, or to an empty string when it has
                ' no items.
                If dlg.cboChoices.Enabled Then
                    structInput.Choice = dlg.cboChoices.SelectedItem.ToString()
                Else
                    If dlg.cboChoices.Items.Count > 0 Then
                        structInput.Choice = dlg.cboChoices.Items(0).ToString()
                    Else
                        structInput.Choice = ""
                    End If
                End If
            Else
                ' On cancel only Name is set, to empty; IsBase and IsProposed stay False and
                ' Choice stays Nothing. OK is enabled only with a non-empty name, so an empty Name
                ' marks this path.
                structInput.Name = ""
            End If
            ' Disposed only after the text box and combo box have been read.
            dlg.Dispose()
            Return structInput
        End Function

        Private Sub ChangeRender(ByVal ColorTheme As Util.Form.ColorThemeType)
            Me.BackColor = Util.Form.ColorTheme.WindowColor(ColorTheme)
            Util.Form.ColorTheme.ApplyThemeTo(Me, ColorTheme)
        End Sub
        ''' <summary>
        ''' Runs both for the button being unchecked and for the one being checked. Each run
        ''' recomputes both flags from all three buttons, so the final state is right whatever order
        ''' the events arrive in. rbBoth turns both flags on.
        ''' </summary>
        Private Sub RadioButton_Click(sender As System.Object, e As System.EventArgs) Handles rbBoth.CheckedChanged, rbProposedCase.CheckedChanged, rbBaseCase.CheckedChanged


            If rbBaseCase.Checked Then
                mboolIsBaseON = True
            Else
                mboolIsBaseON = False
            End If

            If rbProposedCase.Checked Then
                mboolIsProposedON = True
            Else
                mboolIsProposedON = False
            End If
            If rbBoth.Checked Then
                mboolIsBaseON = True
                mboolIsProposedON = True
            End If

            UpdateOKButtonEnabledStatus()
        End Sub

        Private Sub UpdateOKButtonEnabledStatus()
            ' And binds tighter than Or, so this reads as (no case chosen) Or (name empty); for
            ' example, base chosen with an empty name still disables OK.
            If mboolIsBaseON = False And mboolIsProposedON = False Or Me.TextBox1.Text = "" Then
                Me.OK_Button.Enabled = False
            Else
                Me.OK_Button.Enabled = True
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
        ''' Re-evaluates only while the panel is shown; with the panel hidden, this handler never
        ''' changes the OK state.
        ''' </summary>
        Private Sub TextBox1_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox1.TextChanged

            If panelBaseProposed.Visible Then
                UpdateOKButtonEnabledStatus()
            End If
        End Sub

    End Class
End Namespace
