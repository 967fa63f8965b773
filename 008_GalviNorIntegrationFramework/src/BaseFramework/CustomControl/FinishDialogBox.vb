' Hosts a caller-supplied control in a dialog with a single finish button that closes the form
' with an OK result. The private constructor builds the form and wires the button, and the public
' constructor chains to it, then docks the control, sizes the panel around the button and applies
' the colour theme.
Imports GalviNor.Util.Form
Imports GalviNor.Util.Form.DefaultBehavior
Imports GalviNor.Integration.LanguageResources

Namespace BaseFramework.CustomControl
Public Class FinishDialogBox
  Implements IRenderControl
#Region "Constructors"

  Private Sub New()
    InitializeComponent()
    InitializeForm(Me)
    AddHandler cmdFinish.Click, AddressOf OK_Button_Click
  End Sub
  Public Sub New(ByVal Title As String,
                 ByRef MainControl As Control,
                 ColorTheme As ColorThemeType,
                 Optional FinishButtonOverControl As Boolean = True)
    Me.New
    Me.Text = Title
    cmdFinish.Text = ResourcesUtil.GetString(STR_OK)
    MainControl.Dock = DockStyle.Fill
    Me.Panel1.Controls.Add(MainControl)
    ' The dialog takes its size limits from the hosted control, so the control is never stretched
    ' past its own bounds.
    Me.MinimumSize = MainControl.MinimumSize
    Me.MaximumSize = MainControl.MaximumSize
    If FinishButtonOverControl Then
      ' Leaves 35 pixels at the bottom, so the button can overlap the control's area.
      Me.Panel1.Height = Me.Height - 35
    Else
      ' This reduces to cmdFinish.Top - 10; with the button's top at 360, the panel is 350 high.
      Me.Panel1.Height = Me.Height - (Me.Height - cmdFinish.Top + 10)
    End If
    ' Keeps the button drawn above the control when they overlap.
    cmdFinish.BringToFront()
    MainControl.SendToBack()
    MainControl.Refresh()
    ChangeRender(ColorTheme)
  End Sub
#End Region
  Public Sub RenameForm(Name As String)
    Me.Text = Name
  End Sub
  
  Public Sub ChangeRender(Theme As ColorThemeType) Implements IRenderControl.ChangeRender
    ColorTheme.ApplyThemeTo(Panel1, Theme)
    Me.cmdFinish.ChangeRender(Theme)
    Me.BackColor = ColorTheme.WindowColor(Theme)
  End Sub

  Private Sub OK_Button_Click(sender As Object, e As EventArgs)
    Me.DialogResult = System.Windows.Forms.DialogResult.OK
    Me.Close()
  End Sub

End Class
End Namespace
