' A modal dialog that asks one question and returns the zero-based index of the choice the user
' picked. The constructor stores the title, question and choices, then InitializerForm builds one
' radio button per choice. The buttons are stacked down panelChoice, wide ones are wrapped, and
' the form is sized and locked around them. Each button's Click handler turns the button's name
' back into an index in mintSelectedIndex. GetSelectedIndex shows the form and returns that field
' once it closes.
Imports GalviNor.Integration.LanguageResources

Namespace BaseFramework.CustomControl
Public Class DescisionDialogBox

   Private mstrTitle As String
   Private mstrQuestion As String
   Private mstrChoiceList As New List(Of String)

   ''' <summary>
   ''' Width in pixels beyond which a choice stops auto-sizing and wraps onto several lines.
   ''' </summary>
   Private Const MAX_WIDTH As Integer = 432
   ''' <summary>
   ''' Starts at 0 to match the first button, which is checked by default, so closing without a
   ''' click returns 0.
   ''' </summary>
   Private mintSelectedIndex As Integer = 0

#Region "Language Code"
   Private Const STR_THE_LABEL As Integer = 850
   Private Const STR_OK As Integer = 3604

#End Region

   Public Sub New(ByVal Title As String, ByVal Question As String, ByVal ChoiceList As List(Of String))
      MyBase.New()
      InitializeComponent()

      mstrTitle = Title
      mstrQuestion = Question
      mstrChoiceList = ChoiceList

      InitializerForm()

   End Sub


   Private Sub InitializerForm()

      Me.Text = mstrTitle
      Me.rtbQuestion.Text = mstrQuestion
      Me.Label1.Text = ResourcesUtil.GetString(STR_THE_LABEL, LanguageSelection.Current)
      Me.cmdOK.Text = ResourcesUtil.GetString(STR_OK, LanguageSelection.Current)

      Dim YPos As Integer = 5

      ' With an empty list no buttons are made and the designer layout and size stay as they are.
      If mstrChoiceList.Count > 0 Then
         Dim t As String
         Dim idx As Integer = 0
         For Each t In mstrChoiceList

            Dim choiceButton As New RadioButton()
            AddHandler choiceButton.Click, AddressOf Me.SelectedIndexChanged
            panelChoice.Controls.Add(choiceButton)
            Me.Refresh()
            ' Each entry gets the index and name of its own position, even when a choice text
            ' repeats.
            If idx = 0 Then

               choiceButton.Checked = True
            End If
            choiceButton.AutoSize = True
            choiceButton.Name = "rb" & CType(idx, String)
            choiceButton.Text = t
            choiceButton.Left = 0

            choiceButton.Top = YPos

            ' We need to recalculate the width of the label
            If choiceButton.Width > MAX_WIDTH Then

               ' Ceiling division of the natural width by MAX_WIDTH. For example, a width of 1000
               ' gives 1000 \ 432 = 2 with remainder 136, so 3 lines and a height of 3 * 17 = 51.
               Dim LineCount As Integer = choiceButton.Width \ MAX_WIDTH
               If (choiceButton.Width Mod MAX_WIDTH) > 0 Then
                  LineCount = LineCount + 1
               End If
               choiceButton.AutoSize = False
               choiceButton.Width = MAX_WIDTH
               choiceButton.Height = LineCount * 17
            End If
            ' The next button starts 5 pixels below this one. The first starts at 5, so a 17-high
            ' first button puts the second at 27.
            YPos = (choiceButton.Height + choiceButton.Top + 5)
            panelChoice.Height = choiceButton.Top + choiceButton.Height + 2
            idx = idx + 1
         Next
         Me.Refresh()
         cmdOK.Top = panelChoice.Top + panelChoice.Height + 5
         ' Setting the maximum and minimum to the same size stops the user from resizing the
         ' dialog.
         Me.Height = panelChoice.Top + panelChoice.Height + 70
         Me.MaximumSize = New Point(Me.Width, Me.Height)
         Me.MinimumSize = New Point(Me.Width, Me.Height)
      End If

   End Sub

   Private Sub SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

      If Not sender Is Nothing Then

            If TypeOf sender Is RadioButton Then

               Dim radio As RadioButton = CType(sender, RadioButton)

            ' Names are "rb" followed by the index, so "rb3" gives 3.
            Dim str As String = radio.Name.ToString.Replace("rb", "")

            mintSelectedIndex = Integer.Parse(str)
            End If
         End If

   End Sub


   Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
      Me.Close()
   End Sub

   Public Function GetSelectedIndex() As Integer

      ' Blocks until the form closes, by OK or any other way, then returns the last index clicked.
      Me.ShowDialog()
      Return mintSelectedIndex

   End Function

End Class
End Namespace
