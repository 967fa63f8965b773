Imports GalviNor.Integration.LanguageResources

''' <summary>
''' Options dialog that builds one tab page per ATabOption over a shared OptionSettings instance.
''' </summary>
Public Class frmOptions

#Region "Integration LanguageResources Id"

    Const STR_CANCEL As Int32 = 3605

#End Region

#Region "Private members"

    ''' <summary>
    ''' Option settings controller
    ''' </summary>
    ''' <remarks></remarks>
    Private mobjController As ToolsOptionsController

    ''' <summary>
    ''' Option Settings; passed by reference; modified by form
    ''' </summary>
    ''' <remarks></remarks>
    Private mobjOptions As OptionSettings

    ''' <summary>
    ''' Dictionary of tab options
    ''' </summary>
    ''' <remarks></remarks>
    Private marrTabs As Dictionary(Of Int32, ATabOption)

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Constructor with no arguments
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        UpdateFormLabels()
        marrTabs = New Dictionary(Of Int32, ATabOption)
        AddEventHandlers()

    End Sub

    ''' <summary>
    ''' Constructor with arguments
    ''' </summary>
    ''' <param name="Controller">Option settings controller</param>
    ''' <param name="Options">Options to display</param>
    ''' <param name="Tabs">Option settings tabs</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Controller As ToolsOptionsController, ByVal Options As OptionSettings, _
        ByVal Tabs As Dictionary(Of Int32, ATabOption), _
        Optional ByVal ColorTheme As Util.Form.ColorThemeType = Util.Form.ColorThemeType.ColorTheme_XP)
        Me.New()
        mobjController = Controller
        ' Tabs are bound to this new instance rather than to Options, so edits reach the caller
        ' only through ApplySettingOptions on OK.
        mobjOptions = New OptionSettings(Options)
        ' This replaces the empty dictionary created by New(). Tabs is kept as passed, so the tab
        ' controls are re-parented onto this form's pages.
        marrTabs = Tabs

        ' Clear tab pages
        Me.TabControl1.TabPages.Clear()

        ' Attach tabs
        Dim page As TabPage
        ' Pages appear in the order the dictionary enumerates its keys.
        For Each intKey As Int32 In Me.marrTabs.Keys
            ' Each tab receives the settings before it is placed on its page.
            Me.marrTabs(intKey).SetOptionSettings(Me.mobjOptions)
            page = New TabPage(Me.marrTabs(intKey).TabName)
            page.Controls.Add(Me.marrTabs(intKey))
            Me.TabControl1.TabPages.Add(page)
            Me.marrTabs(intKey).Location = New Point(0, 0)
            Me.marrTabs(intKey).Width = page.Width
        Next

        ' An empty Tabs leaves the control with no pages.
        If TabControl1.TabPages.Count > 0 Then
            TabControl1.TabPages(0).Select()
        End If

        ' This must run after the tabs are attached; called earlier, it would colour only the
        ' designer pages that were just cleared.
        ChangeRender(ColorTheme)

    End Sub

#End Region

#Region "Private methods"

    ''' <summary>
    ''' Attach Event Handlers
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AddEventHandlers()
        AddHandler Me.OK_Button.Click, AddressOf Me.OK_Button_Click
        AddHandler Me.Cancel_Button.Click, AddressOf Me.Cancel_Button_Click
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Change window components to match current window theme
    ''' </summary>
    Private Sub ChangeRender(ByVal colorTheme As Util.Form.ColorThemeType)
        Me.BackColor = Util.Form.ColorTheme.WindowColor(colorTheme)
        Util.Form.ColorTheme.ApplyThemeTo(Me, colorTheme)

        For Each tabPage As TabPage In Me.TabControl1.TabPages
            tabPage.BackColor = Util.Form.ColorTheme.WindowColor(colorTheme)
        Next
    End Sub

    ''' <summary>
    ''' Update Form Labels 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateFormLabels()
        ' Only the Cancel caption is localised; OK keeps its designer text.
        Me.Cancel_Button.Text = ResourcesUtil.GetString(STR_CANCEL, LanguageSelection.Default)
    End Sub

#End Region

#Region "Component Events"

    ''' <summary>
    ''' OK Button Click Event
    ''' </summary>
    ''' <param name="sender">Sender of the event</param>
    ''' <param name="e">Event Args</param>
    ''' <remarks></remarks>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' With no controller, OK still closes with DialogResult.OK, but nothing is applied.
        If Me.mobjController IsNot Nothing Then
            Me.mobjController.ApplySettingOptions(Me.mobjOptions)
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel Button Click Event
    ''' </summary>
    ''' <param name="sender">Sender of the event</param>
    ''' <param name="e">Event Args</param>
    ''' <remarks></remarks>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

#End Region

End Class
