Option Explicit On 

Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util

Public NotInheritable Class frmAboutUs
    Implements IMultiLangualForm
    ''' <summary>
    ''' Can be Nothing; in that case UpdateFormLabels leaves the expiration label untouched.
    ''' </summary>
    Private mobjController As MainController
    ''' <summary>
    ''' Numeric resource ids passed to ResourcesUtil.GetString, not display text.
    ''' </summary>
    Private Const STR_DESCRIPTION As Integer = 141
    Private Const STR_WEBSITE_URL As Integer = 142
    Private Const STR_COPYRIGHT As Integer = 143
    Private Const STR_LISCENCE_AGREEMENT As Integer = 144
    Private Const STR_SEND_COMMENTS As Integer = 145
    Private Const STR_TOOL_PURPOSE As Integer = 146
    Private Const STR_EXPIRATION_DATE As Integer = 99698
    Private Const STR_EMAIL_ADRESS As String = "tool@contact.example"
    ''' <summary>
    ''' One resource id per calendar month, read only by writeMonth for months 1 through 12.
    ''' </summary>
    Private Const STR_JANVIER As Integer = 9969901
    Private Const STR_FEVRIER As Integer = 9969902
    Private Const STR_MARS As Integer = 9969903
    Private Const STR_AVRIL As Integer = 9969904
    Private Const STR_MAI As Integer = 9969905
    Private Const STR_JUIN As Integer = 9969906
    Private Const STR_JUILLET As Integer = 9969907
    Private Const STR_AOUT As Integer = 9969908
    Private Const STR_SEPTEMBRE As Integer = 9969909
    Private Const STR_OCTOBRE As Integer = 9969910
    Private Const STR_NOVEMBRE As Integer = 9969911
    Private Const STR_DECEMBRE As Integer = 9969912

    Public Sub New(ByRef controller As MainController)
        mobjController = controller
        Me.Font = New Font("Tahoma", 8)
        InitializeComponent()

        'Invisible for version V2
        lbEmail.Visible = False
        lbSendComments.Visible = False

        'Add any initialization after the InitializeComponent() call.
        AddEventHandlers()
        ' Must come after InitializeComponent, because it writes to label controls that the call
        ' creates.
        UpdateFormLabels()
    End Sub

    Private Sub AddEventHandlers() Implements IForm.AddEventHandlers
        AddHandler Me.Load, AddressOf AboutUs_Load
        AddHandler OKButton.Click, AddressOf OKButton_Click
        AddHandler lbURLZaldeza.LinkClicked, AddressOf ShowZaldezaURL
        AddHandler lbLiscenceAgreement.LinkClicked, AddressOf ViewLiscenceAgreement
        AddHandler lbEmail.LinkClicked, AddressOf SendEmailTo
    End Sub

    Private Sub RemoveEventHandlers() Implements IForm.RemoveEventHandlers
    End Sub

    ''' <summary>
    ''' The title is two resource strings joined by a single space, and the product label reuses the
    ''' second string.
    ''' </summary>
    Private Sub AboutUs_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim assemblyTitle = ResourcesUtil.GetString(121)
        Me.Text = ResourcesUtil.GetString(128) + " " + ResourcesUtil.GetString(501)
        lbProductName.Text = ResourcesUtil.GetString(501)
        lbVersion.Text = String.Format(ResourcesUtil.GetString(129) + " {0}", My.Application.Info.Version.ToString)
        lbCopyright.Text = ResourcesUtil.GetString(STR_COPYRIGHT)
    End Sub

    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub ShowZaldezaURL(ByVal sender As Object, ByVal e As EventArgs)
        ' The address opened comes from resource 147, while the link's visible text comes from
        ' STR_WEBSITE_URL, so the two can differ.
        System.Diagnostics.Process.Start(ResourcesUtil.GetString(147))
    End Sub

    Private Sub ViewLiscenceAgreement(ByVal sender As Object, ByVal e As EventArgs)
        Dim frmLiscenceAgreement As New frmLiscenceAgreement
        ' Modal, so this handler does not return until the licence form is closed.
        frmLiscenceAgreement.ShowDialog()
    End Sub

    Private Sub SendEmailTo(ByVal sender As Object, ByVal e As EventArgs)
        System.Diagnostics.Process.Start("mailto:feedback@contact.example")
    End Sub

    ''' <summary>
    ''' Re-reads every language-dependent label through UpdateFormLabels.
    ''' </summary>
    Public Sub RefreshForm() Implements IMultiLangualForm.RefreshForm
        UpdateFormLabels()
    End Sub

    Public Sub UpdateFormLabels() Implements IMultiLangualForm.UpdateFormLabels
        lbDescription.Text = ResourcesUtil.GetString(STR_DESCRIPTION)
        lbURLZaldeza.Text = ResourcesUtil.GetString(STR_WEBSITE_URL)
        lbCopyright.Text = ResourcesUtil.GetString(STR_COPYRIGHT)
        lbLiscenceAgreement.Text = ResourcesUtil.GetString(STR_LISCENCE_AGREEMENT)
        lbSendComments.Text = ResourcesUtil.GetString(STR_SEND_COMMENTS)
        lbToolPurpose.Text = ResourcesUtil.GetString(STR_TOOL_PURPOSE)
        lbEmail.Text = STR_EMAIL_ADRESS

        If mobjController IsNot Nothing Then
            ' For example, month 3 gives the STR_MARS string followed by a space and the year. An
            ' out-of-range month gives an empty name, which leaves two spaces before the year.
            lbExpirationDate.Text = ResourcesUtil.GetString(STR_EXPIRATION_DATE) & " : " & writeMonth(mobjController.expirationMonth) & " " & mobjController.expirationYear.ToString
        End If

    End Sub
    ''' <summary>
    ''' Maps 1 to 12 to a localized month name; any other value, including 0 or negative, returns an
    ''' empty string.
    ''' </summary>
    Private Function writeMonth(ByVal month As Integer) As String
        Dim monthReturn As String
        Select Case month
            Case 1
                monthReturn = ResourcesUtil.GetString(STR_JANVIER)
            Case 2
                monthReturn = ResourcesUtil.GetString(STR_FEVRIER)
            Case 3
                monthReturn = ResourcesUtil.GetString(STR_MARS)
            Case 4
                monthReturn = ResourcesUtil.GetString(STR_AVRIL)
            Case 5
                monthReturn = ResourcesUtil.GetString(STR_MAI)
            Case 6
                monthReturn = ResourcesUtil.GetString(STR_JUIN)
            Case 7
                monthReturn = ResourcesUtil.GetString(STR_JUILLET)
            Case 8
                monthReturn = ResourcesUtil.GetString(STR_AOUT)
            Case 9
                monthReturn = ResourcesUtil.GetString(STR_SEPTEMBRE)
            Case 10
                monthReturn = ResourcesUtil.GetString(STR_OCTOBRE)
            Case 11
                monthReturn = ResourcesUtil.GetString(STR_NOVEMBRE)
            Case 12
                monthReturn = ResourcesUtil.GetString(STR_DECEMBRE)
            Case Else
                monthReturn = ""
        End Select
        Return monthReturn
    End Function

    ''' <summary>
    ''' Colors the form itself first, then lets RefreshControlBackColor apply the theme to its
    ''' controls.
    ''' </summary>
    Public Sub ChangeRender(ByVal ColorTheme As Util.Form.ColorThemeType)
        Me.BackColor = Util.Form.ColorTheme.WindowColor(ColorTheme)
        Me.ForeColor = Util.Form.ColorTheme.ForeColor(ColorTheme)
        Util.Form.ColorTheme.RefreshControlBackColor(Me, ColorTheme)
    End Sub

End Class
