' Builds a ribbon menu button with the framework's common look. It shows the title and
' description, sizes itself to its content, and draws a transparent background until it is hovered
' or pressed.
Namespace BaseFramework
Public Module ButtonBuilder

    ''' <summary>
    ''' Create a default ribbon button for the Framework
    ''' </summary>
    ''' <param name="Title">The button title</param>
    ''' <param name="Description">The button description (popup)</param>
    ''' <returns>A default RibbonStyle.RibbonMenuButton</returns>
    Public Function CreateRibbonButton(Title As String, Description As String, ColorTheme As GalviNor.Util.Form.ColorThemeType) As RibbonStyle.RibbonMenuButton
        Dim ribbonbutton As New RibbonStyle.RibbonMenuButton

        ribbonbutton = New RibbonStyle.RibbonMenuButton()
        ribbonbutton.Title = Title
        ribbonbutton.Text = Description
        ribbonbutton.MaxImageSize = New Point(0, 0)
        ribbonbutton.ImageLocation = RibbonStyle.RibbonMenuButton.e_imagelocation.Middle
        ribbonbutton.AutoSize = True
        ribbonbutton.AutoSizeMode = AutoSizeMode.GrowAndShrink
        ' Only the text color follows ColorTheme; the hover and press colors below are the same
        ' for every theme.
        ribbonbutton.ForeColor = GalviNor.Util.Form.ColorTheme.TreeView_ForeColor(ColorTheme)
        ribbonbutton.ColorBase = Color.Transparent
        ribbonbutton.ColorBaseStroke = Color.Transparent
        ribbonbutton.ColorOn = Color.FromArgb(&HFF, &HD6, &H4E)
        ribbonbutton.ColorOnStroke = Color.FromArgb(&HC4, &HB1, &H76)
        ribbonbutton.ColorPress = Color.FromArgb(&HFF, &H80, &H0)
        ribbonbutton.ColorPressStroke = Color.FromArgb(&H80, &H40, &H0)
        ' Width 0 lets AutoSize shrink the button sideways. The height captured at creation stops
        ' GrowAndShrink from making it shorter than that.
        ribbonbutton.MinimumSize = New Size(0, ribbonbutton.Height)
        Return ribbonbutton
    End Function

End Module
End Namespace
