' Checks two form utilities: the colour theme pass over a form's nested controls, and the removal
' of every event handler from a control. A panel that records the theme it is told to render and a
' button whose click can be raised directly give the checks what they need.
Imports System.Drawing
Imports System.Windows.Forms
Imports GalviNor.Util.Form

Public Class FormTests

    Private Class RenderedPanel
        Inherits Panel
        Implements IRenderControl
        ''' <summary>
        ''' Starts at the value -1 so that the assertion can tell ChangeRender set it.
        ''' </summary>
        Public Theme As ColorThemeType = CType(-1, ColorThemeType)
        Public Sub ChangeRender(Theme As ColorThemeType) Implements IRenderControl.ChangeRender
            Me.Theme = Theme
        End Sub
    End Class

    Private Class ClickableButton
        Inherits Button
        Public Sub RaiseClick()
            OnClick(EventArgs.Empty)
        End Sub
    End Class

    <Fact>
    Public Sub AppliesThemeToFormControls()
        Using form As New System.Windows.Forms.Form()
            Dim tabs As New TabControl()
            Dim page As New TabPage()
            Dim rendered As New RenderedPanel()
            Dim editable As New TextBox()
            Dim readOnlyBox As New TextBox() With {.ReadOnly = True}
            Dim disabledCombo As New ComboBox() With {.Enabled = False}
            page.Controls.AddRange(New Control() {rendered, editable, readOnlyBox, disabledCombo})
            tabs.TabPages.Add(page)
            form.Controls.Add(tabs)

            ' Blue is the theme applied, yet the panel receives Outlook_2003_Blue and the controls
            ' get its window colour, so the pass handles Blue as that theme.
            ColorTheme.ApplyThemeTo(form, ColorThemeType.Blue)
            ColorTheme.RefreshControlBackColor(form, ColorThemeType.Blue)

            Dim window As Color = ColorTheme.WindowColor(ColorThemeType.Outlook_2003_Blue)
            Assert.Equal(ColorThemeType.Outlook_2003_Blue, rendered.Theme)
            Assert.Equal(window, page.BackColor)
            ' Editable text boxes keep the system window colour, while read-only and disabled
            ' controls take the theme's window colour, as the tab page does.
            Assert.Equal(SystemColors.Window, editable.BackColor)
            Assert.Equal(window, readOnlyBox.BackColor)
            Assert.Equal(window, disabledCombo.BackColor)
        End Using
    End Sub

    <Fact>
    Public Sub RemovesAllHandlersOfAControl()
        Dim clicks As Integer = 0
        Using button As New ClickableButton()
            AddHandler button.Click, Sub(sender, e) clicks += 1
            ' The handler is removed before the click is raised, so the counter must stay at zero.
            GalviNor.Util.UtilModule.RemoveAllHandlers(button)
            button.RaiseClick()
        End Using
        Assert.Equal(0, clicks)
    End Sub

End Class
