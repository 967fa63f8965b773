' Dialog for choosing which heat-recovery modules to extract, for either the base or the proposed
' case. The caller's list of enabled module/case pairs is kept as the form's list, and a checkbox
' is enabled only when its module paired with the current case is in that list. Clicking a radio
' button flips the case flag and re-evaluates the checkboxes. OK replaces the list's contents with
' the checked modules for the chosen case; Cancel empties it. Either way the form only hides, and
' the caller reads SelectedModules afterwards.
#Region "Imports"
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Integration.LanguageResources
#End Region
Namespace HeatExchange.PinchI
Public Class frmModuleSelection
#Region "Constants"
    ''' <summary>
    ''' Resource identifiers resolved through GetString in the current language by UpdateFormLabels
    ''' and radioChanged.
    ''' </summary>
    Private Const STR_BOILER As Integer = 523
    Private Const STR_REFRIGERATION As Integer = 525
    Private Const STR_OTHER_HEAT_RECOVERY As Integer = 7709
    Private Const STR_COMPRESSED_AIR_SMALL As Integer = 990
    Private Const STR_BASE As Integer = 1202
    Private Const STR_PROPOSED As Integer = 1203
    Private Const STR_OK As Integer = 3604
    Private Const STR_CANCEL As Integer = 3605
    Private Const STR_MODULE_EXTRACTION As Integer = 7900
    Private Const STR_SELECT_MODULE_FOR_EXTRACTION As Integer = 7901
#End Region
#Region "Attributes"
    ''' <summary>
    ''' Holds the enabled pairs on entry and the selected pairs on exit; it is the caller's own list
    ''' object, so Clear here also empties the caller's list.
    ''' </summary>
    Private lstModules As New List(Of structModuleSelection)
    Private mboolIsProposed As Boolean = False
    Private mboolToutExtractionPartLoad As Boolean = True
#End Region
#Region "3. Properties Base/Proposed, ...)"
    ''' <summary>
    ''' Returns the live list rather than a copy; after OK every entry carries the same case flag,
    ''' and after Cancel it is empty.
    ''' </summary>
    Public ReadOnly Property SelectedModules() As Collections.Generic.List(Of structModuleSelection)
        Get
            Return lstModules
        End Get
    End Property

    Public ReadOnly Property IsProposed() As Boolean
        Get
            Return mboolIsProposed
        End Get
    End Property

    Public ReadOnly Property CompressorToutExtractionPartLoad() As Boolean
        Get
            Return mboolToutExtractionPartLoad
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Base is checked before InitializeRadioButtons so the checkboxes start on the base case,
    ''' matching mboolIsProposed's initial False; setting Checked in code raises no Click, so
    ''' radioChanged does not run here.
    ''' </summary>
    Public Sub New(ByVal EnabledModules As List(Of structModuleSelection), _
                   Optional ByVal ColorTheme As GalviNor.Util.Form.ColorThemeType = GalviNor.Util.Form.ColorThemeType.None)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        lstModules = EnabledModules

        radioBase.Checked = True

        ' Add any initialization after the InitializeComponent() call.
        UpdateFormLabels()
        InitializeEventHandlers()

        ' Must follow the assignment of lstModules, because it queries the enabled pairs.
        InitializeRadioButtons()

        GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.InitializeForm(Me)

        ChangeRender(ColorTheme)

    End Sub
    Private Sub UpdateFormLabels()
        Me.Text = GetString(STR_MODULE_EXTRACTION, LanguageSelection.Current)
        gbSelectModule.Text = GetString(STR_SELECT_MODULE_FOR_EXTRACTION, LanguageSelection.Current)
        radioBase.Text = GetString(STR_BASE, LanguageSelection.Current)
        radioProposed.Text = GetString(STR_PROPOSED, LanguageSelection.Current)
        cmdOK.Text = GetString(STR_OK, LanguageSelection.Current)
        cmdCancel.Text = GetString(STR_CANCEL, LanguageSelection.Current)

        chkBoiler.Text = GetString(STR_BOILER, LanguageSelection.Current)
        chkCompressedAir.Text = GetString(STR_COMPRESSED_AIR_SMALL, LanguageSelection.Current)
        chkRefrigeration.Text = GetString(STR_REFRIGERATION, LanguageSelection.Current)
        chkHeatRecovery.Text = GetString(STR_OTHER_HEAT_RECOVERY, LanguageSelection.Current)
    End Sub

    Private Sub InitializeEventHandlers()
        AddHandler cmdOK.Click, AddressOf cmdOK_Click
        AddHandler cmdCancel.Click, AddressOf cmdCancel_Click
        AddHandler radioBase.Click, AddressOf radioChanged
        AddHandler radioProposed.Click, AddressOf radioChanged
    End Sub

    ''' <summary>
    ''' Identifies the button by its displayed text, so it depends on UpdateFormLabels having set
    ''' the same localized strings; clicking the button that is already selected changes nothing.
    ''' </summary>
    Private Sub radioChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If sender.text = GetString(STR_BASE, LanguageSelection.Current) And mboolIsProposed = True Then
            mboolIsProposed = False
            InitializeRadioButtons()
        ElseIf sender.text = GetString(STR_PROPOSED, LanguageSelection.Current) And mboolIsProposed = False Then
            mboolIsProposed = True
            InitializeRadioButtons()
        End If
    End Sub

    Private Sub InitializeRadioButtons()

        ' Example: if the list holds only (Boiler, False), the base case enables chkBoiler, while
        ' the proposed case disables it.
        If lstModules.Contains(New structModuleSelection(enumHeatRecoveryModule.Boiler, mboolIsProposed)) Then
            chkBoiler.Enabled = True
        Else
            chkBoiler.Enabled = False
            ' Unchecking matters, because otherwise GetSelectedModules would still return a module
            ' that is not enabled for the current case.
            chkBoiler.Checked = False
        End If

        If lstModules.Contains(New structModuleSelection(enumHeatRecoveryModule.CompressedAir, mboolIsProposed)) Then
            chkCompressedAir.Enabled = True
        Else
            chkCompressedAir.Enabled = False
            chkCompressedAir.Checked = False
        End If

        If lstModules.Contains(New structModuleSelection(enumHeatRecoveryModule.Refrigeration, mboolIsProposed)) Then
            chkRefrigeration.Enabled = True
        Else
            chkRefrigeration.Enabled = False
            chkRefrigeration.Checked = False
        End If

        If lstModules.Contains(New structModuleSelection(enumHeatRecoveryModule.HeatRecovery, mboolIsProposed)) Then
            chkHeatRecovery.Enabled = True
        Else
            chkHeatRecovery.Enabled = False
            chkHeatRecovery.Checked = False
        End If

    End Sub

    Protected Overrides Sub DefWndProc(ByRef m As System.Windows.Forms.Message)
        MyBase.DefWndProc(m)
    End Sub
    ''' <summary>
    ''' Collects the selection before hiding, so that SelectedModules is already filled when the
    ''' caller resumes.
    ''' </summary>
    Private Sub cmdOK_Click()
        GetSelectedModules()
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub
    Private Sub cmdCancel_Click()
        lstModules.Clear()
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub GetSelectedModules()
        ' The enabled pairs are discarded here, so the list cannot be reused to rebuild this
        ' form's state. Example: on the proposed case with Boiler and Refrigeration checked, the
        ' list becomes (Boiler, True), (Refrigeration, True), always in this fixed order.
        lstModules.Clear()
        Dim mboolProposed As Boolean = radioProposed.Checked
        If chkBoiler.Checked Then lstModules.Add(New structModuleSelection(enumHeatRecoveryModule.Boiler, mboolProposed))
        If chkCompressedAir.Checked Then lstModules.Add(New structModuleSelection(enumHeatRecoveryModule.CompressedAir, mboolProposed))
        If chkRefrigeration.Checked Then lstModules.Add(New structModuleSelection(enumHeatRecoveryModule.Refrigeration, mboolProposed))
        If chkHeatRecovery.Checked Then lstModules.Add(New structModuleSelection(enumHeatRecoveryModule.HeatRecovery, mboolProposed))
    End Sub

    Private Sub ChangeRender(ByVal ColorTheme As GalviNor.Util.Form.ColorThemeType)
        Me.BackColor = GalviNor.Util.Form.ColorTheme.WindowColor(ColorTheme)
        GalviNor.Util.Form.ColorTheme.ApplyThemeTo(Me, ColorTheme)
    End Sub

End Class
End Namespace
