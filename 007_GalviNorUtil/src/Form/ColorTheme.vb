Imports System.Drawing
Imports System.Windows.Forms

Namespace Form

    ''' <summary>
    ''' Colors of each ColorThemeType, and the passes that give a theme to a form's controls.
    ''' </summary>
    Public NotInheritable Class ColorTheme

        Private Sub New()
        End Sub

#Region "Palettes"

        ''' <summary>
        ''' Position of each color in a palette.
        ''' </summary>
        Private Enum Part
            Window
            Fore
            TreeViewFore
            ButtonFore
            Heading1Fore
            Heading1Back1
            Heading1Back2
            Heading2Fore
            Heading2Back1
            Heading2Back2
            Heading2Border
            MenuBarBack1
            MenuBarBack2
            ToolBarBack1
            ToolBarBack2
            ToolBarContainerBack1
            ToolBarContainerBack2
            StatusBarBack1
            StatusBarBack2
        End Enum

        Private Shared mcolPalettes As Dictionary(Of ColorThemeType, Color())

        ''' <summary>
        ''' One line per theme, colors in the order of Part. The system theme names system colors,
        ''' so it follows the colors set in Windows.
        ''' </summary>
        Private Shared Function CreatePalettes() As Dictionary(Of ColorThemeType, Color())
            Dim colPalettes As New Dictionary(Of ColorThemeType, Color())
            colPalettes.Add(ColorThemeType.Default_Theme, ToColors("White Black Black Black Black #F5F5F5 #D4D4D4 Black #FAFAFA #E1E1E1 #A0A0A0 White #F0F0F0 #FAFAFA #DCDCDC #F0F0F0 #F0F0F0 #F0F0F0 #DCDCDC"))
            colPalettes.Add(ColorThemeType.Outlook_2003_Blue, ToColors("#DDECFE Black #000080 Black White #5987D6 #033A94 Black #E3EFFF #9EBEF5 #3B619C #9EBEF5 #C4DAFA #E3EFFF #7BA4E0 #9EBEF5 #C4DAFA #9EBEF5 #5987D6"))
            colPalettes.Add(ColorThemeType.Outlook_2003_Silver, ToColors("#EEEEF4 Black Black Black White #A8A7BF #706F91 Black #F3F4FA #D7D7E5 #7C7C94 #D7D7E5 #F3F3F7 #F3F4FA #9997B5 #D7D7E5 #F3F3F7 #D7D7E5 #A8A7BF"))
            colPalettes.Add(ColorThemeType.Outlook_2007_Silver, ToColors("#EEF0F3 #4C535C #4C535C #4C535C #3B3B3B #E0E3E8 #A9B0BC #4C535C #F3F4F6 #D6DAE1 #A5ACB5 #DDE0E5 #F3F4F6 #F3F4F6 #C4C8D4 #DDE0E5 #F3F4F6 #DDE0E5 #A9B0BC"))
            colPalettes.Add(ColorThemeType.Outlook_2007_Blue, ToColors("#DFE9F5 #15428B #15428B #15428B #15428B #E3EFFF #AFD2FF #15428B #F5F9FF #C8DCFA #8DB2E3 #BFDBFF #E3EFFF #E3EFFF #ADD1FF #BFDBFF #E3EFFF #BFDBFF #8DB2E3"))
            colPalettes.Add(ColorThemeType.Outlook_2007_Black, ToColors("#D6D6D6 Black Black White White #595959 #0A0A0A White #7D7D7D #3E3E3E #2B2B2B #3E3E3E #535353 #787878 #2E2E2E #3E3E3E #535353 #535353 #2E2E2E"))
            colPalettes.Add(ColorThemeType.System, ToColors("Control ControlText WindowText ControlText ActiveCaptionText ActiveCaption GradientActiveCaption ControlText ControlLightLight Control ControlDark Control ControlLight ControlLightLight Control Control Control Control ControlDark"))
            Return colPalettes
        End Function

        Private Shared Function ToColors(ByVal Names As String) As Color()
            Return Array.ConvertAll(Names.Split(" "c), Function(Name As String) ColorTranslator.FromHtml(Name))
        End Function

        ''' <summary>
        ''' Color of the given part in the theme. A value outside the enumeration gets the default
        ''' theme's color.
        ''' </summary>
        Private Shared Function GetColor(ByVal Theme As ColorThemeType, ByVal Part As Part) As Color
            If mcolPalettes Is Nothing Then mcolPalettes = CreatePalettes()
            If Not mcolPalettes.ContainsKey(Theme) Then Theme = ColorThemeType.Default_Theme
            Return mcolPalettes(Theme)(Part)
        End Function

#End Region

#Region "Colors"

        ''' <summary>
        ''' Back color of the forms and panels.
        ''' </summary>
        Public Shared Function WindowColor(ByVal Theme As ColorThemeType) As Color
            Return GetColor(Theme, Part.Window)
        End Function

        ''' <summary>
        ''' Fore color of the forms and panels.
        ''' </summary>
        Public Shared Function ForeColor(ByVal Theme As ColorThemeType) As Color
            Return GetColor(Theme, Part.Fore)
        End Function

        ''' <summary>
        ''' Fore color of the navigation trees and the buttons beside them.
        ''' </summary>
        Public Shared Function TreeView_ForeColor(ByVal Theme As ColorThemeType) As Color
            Return GetColor(Theme, Part.TreeViewFore)
        End Function

        Public Shared Function Button_ForeColor(ByVal Theme As ColorThemeType) As Color
            Return GetColor(Theme, Part.ButtonFore)
        End Function

        ''' <summary>
        ''' Heading 1: the title bar of an equipment form, a vertical gradient from color 1 to 2.
        ''' </summary>
        Public Shared Function Heading1_ForeColor(ByVal Theme As ColorThemeType) As Color
            Return GetColor(Theme, Part.Heading1Fore)
        End Function

        Public Shared Function Heading1_BackColor1(ByVal Theme As ColorThemeType) As Color
            Return GetColor(Theme, Part.Heading1Back1)
        End Function

        Public Shared Function Heading1_BackColor2(ByVal Theme As ColorThemeType) As Color
            Return GetColor(Theme, Part.Heading1Back2)
        End Function

        ''' <summary>
        ''' Heading 2: the header of a collapsible panel, and the buttons drawn like it.
        ''' </summary>
        Public Shared Function Heading2_ForeColor(Optional ByVal Theme As ColorThemeType = ColorThemeType.Default_Theme) As Color
            Return GetColor(Theme, Part.Heading2Fore)
        End Function

        Public Shared Function Heading2_BackColor1(ByVal Theme As ColorThemeType) As Color
            Return GetColor(Theme, Part.Heading2Back1)
        End Function

        Public Shared Function Heading2_BackColor2(ByVal Theme As ColorThemeType) As Color
            Return GetColor(Theme, Part.Heading2Back2)
        End Function

        Public Shared Function Heading2_BorderColor(ByVal Theme As ColorThemeType) As Color
            Return GetColor(Theme, Part.Heading2Border)
        End Function

        ''' <summary>
        ''' Gradients of the menu bar (and docked windows), toolbars, toolbar container and status bar.
        ''' </summary>
        Public Shared Function MenuBar_BackColor1(ByVal Theme As ColorThemeType) As Color
            Return GetColor(Theme, Part.MenuBarBack1)
        End Function

        Public Shared Function MenuBar_BackColor2(ByVal Theme As ColorThemeType) As Color
            Return GetColor(Theme, Part.MenuBarBack2)
        End Function

        Public Shared Function ToolBar_BackColor1(ByVal Theme As ColorThemeType) As Color
            Return GetColor(Theme, Part.ToolBarBack1)
        End Function

        Public Shared Function ToolBar_BackColor2(ByVal Theme As ColorThemeType) As Color
            Return GetColor(Theme, Part.ToolBarBack2)
        End Function

        Public Shared Function ToolBarContainer_BackColor1(ByVal Theme As ColorThemeType) As Color
            Return GetColor(Theme, Part.ToolBarContainerBack1)
        End Function

        Public Shared Function ToolBarContainer_BackColor2(ByVal Theme As ColorThemeType) As Color
            Return GetColor(Theme, Part.ToolBarContainerBack2)
        End Function

        Public Shared Function StatusBar_BackColor1(ByVal Theme As ColorThemeType) As Color
            Return GetColor(Theme, Part.StatusBarBack1)
        End Function

        Public Shared Function StatusBar_BackColor2(ByVal Theme As ColorThemeType) As Color
            Return GetColor(Theme, Part.StatusBarBack2)
        End Function

#End Region

#Region "Apply"

        ''' <summary>
        ''' Give the theme to a control: a control that renders itself (IRenderControl) does so;
        ''' any other control hands the theme on to the controls it holds, and a tab page takes the
        ''' window color so it matches the form.
        ''' </summary>
        ''' <param name="Control">Control, container or form to theme.</param>
        ''' <param name="Theme">Theme to apply.</param>
        Public Shared Sub ApplyThemeTo(ByVal Control As Control, ByVal Theme As ColorThemeType)
            If Control Is Nothing Then Exit Sub

            If TypeOf Control Is IRenderControl Then
                CType(Control, IRenderControl).ChangeRender(Theme)
            Else
                If TypeOf Control Is TabPage Then
                    Control.BackColor = WindowColor(Theme)
                End If
                For Each objChild As Control In Control.Controls
                    ApplyThemeTo(objChild, Theme)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Set the back colors that depend on the state of the controls, so it is called again
        ''' after controls are enabled, disabled or made read-only. A text box or list that can be
        ''' edited shows the system window color; one that is read-only or disabled takes the
        ''' theme's window color, so it reads as a result rather than a field. Controls marked
        ''' IRefreshBackColor take the theme's window color. The controls held by the given
        ''' control are refreshed too.
        ''' </summary>
        ''' <param name="Control">Control, container or form to refresh.</param>
        ''' <param name="Theme">Theme in use.</param>
        Public Shared Sub RefreshControlBackColor(ByVal Control As Control, ByVal Theme As ColorThemeType)
            If Control Is Nothing Then Exit Sub

            If TypeOf Control Is TextBoxBase Then
                Dim objTextBox As TextBoxBase = CType(Control, TextBoxBase)
                If objTextBox.Enabled AndAlso Not objTextBox.ReadOnly Then
                    objTextBox.BackColor = SystemColors.Window
                Else
                    objTextBox.BackColor = WindowColor(Theme)
                End If
            ElseIf TypeOf Control Is ListControl Then
                If Control.Enabled Then
                    Control.BackColor = SystemColors.Window
                Else
                    Control.BackColor = WindowColor(Theme)
                End If
            ElseIf TypeOf Control Is IRefreshBackColor Then
                Control.BackColor = WindowColor(Theme)
            End If

            For Each objChild As Control In Control.Controls
                RefreshControlBackColor(objChild, Theme)
            Next
        End Sub

#End Region

    End Class

End Namespace
