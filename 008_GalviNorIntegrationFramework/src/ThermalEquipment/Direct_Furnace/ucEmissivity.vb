' A WinForms user control for editing two parallel sets of furnace wall values, base and proposed,
' each made of a convection coefficient, a material and an emissivity. Values flow in through the
' properties and RefreshBase/RefreshProposed, which format the fields into the text boxes and
' combos. Values flow out through the Validating, Enter-key and combo-selection handlers, which
' parse the controls back into the fields and raise ObjectUpdated with a flag naming the side. The
' shared mboolIsLoading flag keeps writes to the controls made by code from re-entering those
' handlers. Values are shown only after Initialize has supplied a controller, which also supplies
' the colour theme and the help file.
Imports System.ComponentModel
Imports GalviNor.Util.Form

Namespace ThermalEquipment.Direct_Furnace
Public Class ucEmissivity
    Inherits UserControl
    Implements BaseFramework.View.IMultiLangualForm

#Region "Constant"     
    ''' <summary>
    ''' Resource ids passed to ResourcesUtil.GetString by UpdateFormLabels to get the label
    ''' captions.
    ''' </summary>
    Public Const STR_EMISSIVITY = 10800
    Public Const STR_CONVECTION_COEFFICIENT = 10801
    ''' <summary>
    ''' Fixed text for the read-only unit box; ChrW(178) is the superscript two character.
    ''' </summary>
    Public Const STR_COEFFICIENT_UNIT = "W/K m" & ChrW(178)
#End Region

#Region "Declarations"
    ''' <summary>
    ''' Raised after each user commit; the last constructor argument of EmissivityUpdateArgs is
    ''' False for the base side and True for the proposed side.
    ''' </summary>
    Public Event ObjectUpdated As EventHandler(Of EmissivityUpdateArgs)
    Private mobjController As BaseFramework.Controller.IMinimumUIFormController = Nothing
    ''' <summary>
    ''' Re-entrancy guard. While it is True, Refresh, Validate and the change handlers all return at
    ''' once, so text and SelectedItem assignments made by code are not read back as user edits.
    ''' </summary>
    Private mboolIsLoading As Boolean
    ''' <summary>
    ''' Set only by ValidateBase/ValidateProposed, so both stay False until the first user commit on
    ''' that side.
    ''' </summary>
    Private mboolBaseIsValid As Boolean
    Private mboolProposedIsValid As Boolean
    ''' <summary>
    ''' Default emissivity used until a setter or a validation replaces it.
    ''' </summary>
    Private mdecBaseEmissivity As Decimal = 0.94D
    Private mdecProposedEmissivity As Decimal = 0.94D
    Private mdecBaselConvectionCoefficient As Decimal = 0
    Private mdecProposedConvectionCoefficient As Decimal = 0
    Private menumBaseEmissivity As enumEmissivity = enumEmissivity.Material1
    Private menumProposedEmissivity As enumEmissivity = enumEmissivity.Material1
    Private mboolBaseEnabled As Boolean = True
    Private mboolProposedEnabled As Boolean = True
    Private mboolShowConvectionCoefficient As Boolean = True
#End Region

#Region "Property Getters"
    ''' <summary>
    ''' Public, so a host can suppress refreshing and change handling; leaving it True blocks every
    ''' refresh and commit.
    ''' </summary>
    Public Property IsLoading() As Boolean
        Get
            Return mboolIsLoading
        End Get
        Set(ByVal value As Boolean)
            mboolIsLoading = value
        End Set
    End Property
    ''' <summary>
    ''' Unlike the coefficient and material setters, this one does not redraw, so the new value
    ''' appears only on the next RefreshBase or RefreshForm.
    ''' </summary>
    Public Property BaseEmissivity() As Decimal
        Get
            Return mdecBaseEmissivity
        End Get
        Set(ByVal value As Decimal)
            mdecBaseEmissivity = value
        End Set
    End Property

    ''' <summary>
    ''' Redraws the base side, but only after Initialize has set a controller; before that the value
    ''' is just stored.
    ''' </summary>
    Public Property BaseConvectionCoefficient() As Decimal
        Get
            Return mdecBaselConvectionCoefficient
        End Get
        Set(ByVal value As Decimal)
            mdecBaselConvectionCoefficient = value
            If mobjController IsNot Nothing Then
                RefreshBase()
            End If
        End Set
    End Property

    Public Property BaseMaterialEmissivity() As enumEmissivity
        Get
            Return menumBaseEmissivity
        End Get
        Set(ByVal value As enumEmissivity)
            menumBaseEmissivity = value
            If mobjController IsNot Nothing Then
                RefreshBase()
            End If
        End Set
    End Property

    Public Property ProposedEmissivity() As Decimal
        Get
            Return mdecProposedEmissivity
        End Get
        Set(ByVal value As Decimal)
            mdecProposedEmissivity = value
        End Set
    End Property

    Public Property ProposedConvectionCoefficient() As Decimal
        Get
            Return mdecProposedConvectionCoefficient
        End Get
        Set(ByVal value As Decimal)
            mdecProposedConvectionCoefficient = value
            If mobjController IsNot Nothing Then
                RefreshProposed()
            End If
        End Set
    End Property

    Public Property ProposedMaterialEmissivity() As enumEmissivity
        Get
            Return menumProposedEmissivity
        End Get
        Set(ByVal value As enumEmissivity)
            menumProposedEmissivity = value
            If mobjController IsNot Nothing Then
                RefreshProposed()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reflects the last parse of the controls, not values assigned through the properties.
    ''' </summary>
    Public ReadOnly Property IsBaseValid() As Boolean
        Get
            Return mboolBaseIsValid
        End Get
    End Property

    Public ReadOnly Property IsProposedValid() As Boolean
        Get
            Return mboolProposedIsValid
        End Get
    End Property

    Public ReadOnly Property Controller() As BaseFramework.Controller.IMinimumUIFormController
        Get
            Return mobjController
        End Get
    End Property

    ''' <summary>
    ''' Enables or disables the three base inputs, reapplies the theme, then redraws. A disabled
    ''' side is shown blank, but its fields keep their values.
    ''' </summary>
    Public Property BaseEnabled() As Boolean
        Get
            Return mboolBaseEnabled
        End Get
        Set(ByVal value As Boolean)
            mboolBaseEnabled = value
            SetEnableBase(mboolBaseEnabled)
            If mobjController IsNot Nothing Then
                RefreshBase()
            End If
        End Set
    End Property

    Public Property ProposedEnabled() As Boolean
        Get
            Return mboolProposedEnabled
        End Get
        Set(ByVal value As Boolean)
            mboolProposedEnabled = value
            SetEnableProposed(mboolProposedEnabled)
            If mobjController IsNot Nothing Then
                RefreshProposed()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Hides or shows every coefficient-related control. While hidden, validation skips the
    ''' coefficient, so its stored value stays as it was and does not affect validity.
    ''' </summary>
    Public Property ShowConvectionCoefficient As Boolean
        Get
            Return mboolShowConvectionCoefficient
        End Get
        Set(value As Boolean)
            mboolShowConvectionCoefficient = value
            ToggleConvectionCoefficient()
        End Set
    End Property
#End Region

    Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Font = Util.Constants.DEFAULT_FONT
        ' The loading flag stays True while the combos are filled and the handlers are attached,
        ' so no handler can run on a half-built control.
        mboolIsLoading = True
        mobjController = Nothing
        InitializeCboEmissivity()
        'Set the convection Coefficient
        UcCoolWallsConvectionCoefficientUnit.DefaultValue = STR_COEFFICIENT_UNIT
        UcCoolWallsConvectionCoefficientUnit.ReadOnly = True

        AddEventHandlers()
        UpdateFormLabels()
        mboolIsLoading = False
    End Sub

    ''' <summary>
    ''' The combos copy the back and fore colours of the emissivity text box on the same side, so
    ''' each material picker matches its numeric boxes.
    ''' </summary>
    Public Sub ChangeRender(ByVal Theme As Util.Form.ColorThemeType)
        BackColor = Util.Form.ColorTheme.WindowColor(Theme)
        ForeColor = Util.Form.ColorTheme.ForeColor(Theme)

        ColorTheme.RefreshControlBackColor(txtBaseWallsConvectionCoefficient, Theme)
        ColorTheme.RefreshControlBackColor(txtBaseWallsEmissivity, Theme)
        ColorTheme.RefreshControlBackColor(cboBaseMaterial, Theme)
        cboBaseMaterial.BackColor = txtBaseWallsEmissivity.BackColor
        cboBaseMaterial.ForeColor = txtBaseWallsEmissivity.ForeColor


        ColorTheme.RefreshControlBackColor(txtProposedWallsConvectionCoefficient, Theme)
        ColorTheme.RefreshControlBackColor(txtProposedWallsEmissivity, Theme)
        ColorTheme.RefreshControlBackColor(cboProposedMaterial, Theme)
        cboProposedMaterial.BackColor = txtProposedWallsEmissivity.BackColor
        cboProposedMaterial.ForeColor = txtProposedWallsEmissivity.ForeColor
    End Sub

    ''' <summary>
    ''' Stores the controller and applies its theme. It does not redraw, so a caller needs
    ''' RefreshForm afterwards to see the values.
    ''' </summary>
    Public Sub Initialize(ByVal Controller As BaseFramework.Controller.IMinimumUIFormController)
        mobjController = Controller
        If mobjController IsNot Nothing Then
            ChangeRender(mobjController.ColorTheme)
        End If
    End Sub

    ''' <summary>
    ''' Visibility for the coefficient column of both sides; RefreshBase/RefreshProposed also
    ''' reapply it to the text boxes.
    ''' </summary>
    Private Sub ToggleConvectionCoefficient()
        UcCoolWallsConvectionCoefficientUnit.Visible = mboolShowConvectionCoefficient
        lblXWallsConvectionCoefficient.Visible = mboolShowConvectionCoefficient
        cmdHelpWallConvectionCoefficient.Visible = mboolShowConvectionCoefficient
        txtBaseWallsConvectionCoefficient.Visible = mboolShowConvectionCoefficient
        txtProposedWallsConvectionCoefficient.Visible = mboolShowConvectionCoefficient

    End Sub


    Public Sub RefreshForm() Implements BaseFramework.View.IForm.RefreshForm
        RefreshBase()
        RefreshProposed()
    End Sub
    ''' <summary>
    ''' Writes the base fields into the controls. The loading flag is set around the writes so that
    ''' setting SelectedItem does not fire BaseCboChanged and overwrite the emissivity. If no
    ''' controller exists or the side is disabled, the inputs are emptied instead.
    ''' </summary>
    Public Sub RefreshBase()
        If mboolIsLoading Then Return
        mboolIsLoading = True
        txtBaseWallsConvectionCoefficient.Visible = mboolShowConvectionCoefficient
        If mobjController Is Nothing OrElse Not mboolBaseEnabled Then
            txtBaseWallsConvectionCoefficient.Text = ""
            ' An index of -1 leaves the combo with no selection.
            cboBaseMaterial.SelectedIndex = -1
            txtBaseWallsEmissivity.Text = ""
            mboolIsLoading = False
        Else
            txtBaseWallsConvectionCoefficient.Text = Util.FormatNumber(mdecBaselConvectionCoefficient, 2)
            ' Selection by string works because the items were created by the same
            ' EmissivityToString calls in InitializeCboEmissivity.
            cboBaseMaterial.SelectedItem = EmissivityToString(menumBaseEmissivity)
            txtBaseWallsEmissivity.Text = Util.FormatNumber(mdecBaseEmissivity, 2)
            mboolIsLoading = False
        End If
    End Sub

    ''' <summary>
    ''' Same steps as RefreshBase, applied to the proposed controls and fields.
    ''' </summary>
    Public Sub RefreshProposed()
        If mboolIsLoading Then Return
        mboolIsLoading = True
        txtProposedWallsConvectionCoefficient.Visible = mboolShowConvectionCoefficient
        If mobjController Is Nothing OrElse Not mboolProposedEnabled Then
            txtProposedWallsConvectionCoefficient.Text = ""
            cboProposedMaterial.SelectedIndex = -1
            txtProposedWallsEmissivity.Text = ""
            mboolIsLoading = False
        Else
            txtProposedWallsConvectionCoefficient.Text = Util.FormatNumber(mdecProposedConvectionCoefficient, 2)
            cboProposedMaterial.SelectedItem = EmissivityToString(menumProposedEmissivity)
            txtProposedWallsEmissivity.Text = Util.FormatNumber(mdecProposedEmissivity, 2)
            mboolIsLoading = False
        End If
    End Sub

    ''' <summary>
    ''' The theme is reapplied after the change because RefreshControlBackColor is given controls
    ''' whose Enabled state has just changed.
    ''' </summary>
    Private Sub SetEnableBase(ByVal Enabled As Boolean)
        txtBaseWallsConvectionCoefficient.Enabled = Enabled
        cboBaseMaterial.Enabled = Enabled
        txtBaseWallsEmissivity.Enabled = Enabled
        If mobjController IsNot Nothing Then
            ChangeRender(mobjController.ColorTheme)
        End If
    End Sub

    Private Sub SetEnableProposed(ByVal Enabled As Boolean)
        txtProposedWallsConvectionCoefficient.Enabled = Enabled
        cboProposedMaterial.Enabled = Enabled
        txtProposedWallsEmissivity.Enabled = Enabled
        If mobjController IsNot Nothing Then
            ChangeRender(mobjController.ColorTheme)
        End If
    End Sub

    ''' <summary>
    ''' Both combos hold the same three strings in the same order; ParseEmissivity turns a selected
    ''' string back into the enum.
    ''' </summary>
    Private Sub InitializeCboEmissivity()
        cboBaseMaterial.Items.Clear()
        cboBaseMaterial.Items.Add(EmissivityToString(enumEmissivity.Material1))
        cboBaseMaterial.Items.Add(EmissivityToString(enumEmissivity.Material2))
        cboBaseMaterial.Items.Add(EmissivityToString(enumEmissivity.Material3))
        cboProposedMaterial.Items.Clear()
        cboProposedMaterial.Items.Add(EmissivityToString(enumEmissivity.Material1))
        cboProposedMaterial.Items.Add(EmissivityToString(enumEmissivity.Material2))
        cboProposedMaterial.Items.Add(EmissivityToString(enumEmissivity.Material3))
    End Sub

    ''' <summary>
    ''' Text boxes commit when they lose focus (Validating) or on Enter; combos commit on
    ''' SelectedValueChanged. The three help buttons share the cursor and help handlers.
    ''' </summary>
    Private Sub AddEventHandlers() Implements BaseFramework.View.IForm.AddEventHandlers
        AddHandler txtBaseWallsConvectionCoefficient.Validating, AddressOf BaseChanged
        AddHandler txtBaseWallsConvectionCoefficient.KeyPress, AddressOf Base_KeyPress
        AddHandler txtBaseWallsEmissivity.Validating, AddressOf BaseChanged
        AddHandler txtBaseWallsEmissivity.KeyPress, AddressOf Base_KeyPress
        AddHandler cboBaseMaterial.SelectedValueChanged, AddressOf BaseCboChanged

        AddHandler txtProposedWallsConvectionCoefficient.Validating, AddressOf ProposedChanged
        AddHandler txtProposedWallsConvectionCoefficient.KeyPress, AddressOf Proposed_KeyPress
        AddHandler cboProposedMaterial.SelectedValueChanged, AddressOf ProposedCboChanged
        AddHandler txtProposedWallsEmissivity.Validating, AddressOf ProposedChanged
        AddHandler txtProposedWallsEmissivity.KeyPress, AddressOf Proposed_KeyPress

        AddHandler cmdHelpWallEmissivityCbo.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpWallEmissivity.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpWallConvectionCoefficient.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpWallEmissivityCbo.Click, AddressOf ShowHelp
        AddHandler cmdHelpWallEmissivity.Click, AddressOf ShowHelp
        AddHandler cmdHelpWallConvectionCoefficient.Click, AddressOf ShowHelp

        AddHandler cmdHelpWallEmissivityCbo.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpWallEmissivity.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpWallConvectionCoefficient.MouseLeave, AddressOf ShowDefaultCursor
    End Sub

    Private Sub RemoveEventHandlers() Implements BaseFramework.View.IForm.RemoveEventHandlers

    End Sub

    ''' <summary>
    ''' Parses every base control into the fields, then reports them. The event is raised even when
    ''' parsing fails, carrying Decimal.MaxValue in the bad field while IsBaseValid is False.
    ''' </summary>
    Private Sub BaseChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Return
        ValidateBase()
        Dim obj As New EmissivityUpdateArgs(mdecBaselConvectionCoefficient, menumBaseEmissivity, mdecBaseEmissivity, False)
        RaiseEvent ObjectUpdated(sender, obj)
    End Sub

    ''' <summary>
    ''' Mirror of BaseChanged for the proposed side; the True argument marks the proposed values.
    ''' </summary>
    Private Sub ProposedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Return
        ValidateProposed()
        Dim obj As New EmissivityUpdateArgs(mdecProposedConvectionCoefficient, menumProposedEmissivity, mdecProposedEmissivity, True)
        RaiseEvent ObjectUpdated(sender, obj)
    End Sub

    ''' <summary>
    ''' Enter commits at once and moves focus to the next tab stop, wrapping at the end. Leaving the
    ''' box also raises Validating, which commits again. Any other key that Util.IsValidDigit
    ''' rejects is swallowed.
    ''' </summary>
    Private Sub Base_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ChrW(Keys.Return) Then
            e.Handled = True
            BaseChanged(sender, e)
            If TypeOf sender Is Control Then
                Dim tmp As Control = CType(sender, Control)
                Me.SelectNextControl(tmp, True, True, True, True)
            End If
        ElseIf Not Util.IsValidDigit(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same key handling as Base_KeyPress, committing the proposed side.
    ''' </summary>
    Private Sub Proposed_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ChrW(Keys.Return) Then
            e.Handled = True
            ProposedChanged(sender, e)
            If TypeOf sender Is Control Then
                Dim tmp As Control = CType(sender, Control)
                Me.SelectNextControl(tmp, True, True, True, True)
            End If
        ElseIf Not Util.IsValidDigit(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' A material change recalculates the emissivity from the material instead of reading the text
    ''' box, then redraws so the box shows the new value before listeners are told. For example,
    ''' picking Material3 replaces the base emissivity with CalculateEmissivity(Material3),
    ''' discarding whatever was typed.
    ''' </summary>
    Private Sub BaseCboChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Return
        ValidateBase(True)
        RefreshBase()
        Dim obj As New EmissivityUpdateArgs(mdecBaselConvectionCoefficient, menumBaseEmissivity, mdecBaseEmissivity, False)
        RaiseEvent ObjectUpdated(sender, obj)
    End Sub

    ''' <summary>
    ''' Mirror of BaseCboChanged for the proposed side.
    ''' </summary>
    Private Sub ProposedCboChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Return
        ValidateProposed(True)
        RefreshProposed()
        Dim obj As New EmissivityUpdateArgs(mdecProposedConvectionCoefficient, menumProposedEmissivity, mdecProposedEmissivity, True)
        RaiseEvent ObjectUpdated(sender, obj)
    End Sub

    ''' <summary>
    ''' Validity starts True and becomes False only when a parse fails. Decimal.TryParse uses the
    ''' current culture, and empty text fails too. A failed field is set to Decimal.MaxValue as a
    ''' marker. The loading flag set during parsing keeps nested handlers from running.
    ''' </summary>
    Private Sub ValidateBase(Optional ByVal RecalculateEmissivity As Boolean = False)
        If mboolIsLoading Then Return
        mboolBaseIsValid = True
        mboolIsLoading = True
        Dim dec As Decimal = 0

        menumBaseEmissivity = ParseEmissivity(cboBaseMaterial.SelectedItem)
        If mboolShowConvectionCoefficient Then
            If Decimal.TryParse(txtBaseWallsConvectionCoefficient.Text, dec) Then
                mdecBaselConvectionCoefficient = dec
            Else
                mdecBaselConvectionCoefficient = Decimal.MaxValue
                mboolBaseIsValid = False
            End If
        End If

        ' RecalculateEmissivity is True only when called from a combo handler; in that case the
        ' emissivity text box is ignored.
        If Not RecalculateEmissivity Then
            If Decimal.TryParse(txtBaseWallsEmissivity.Text, dec) Then
                mdecBaseEmissivity = dec
            Else
                mdecBaseEmissivity = Decimal.MaxValue
                mboolBaseIsValid = False
            End If
        Else
            mdecBaseEmissivity = CalculateEmissivity(menumBaseEmissivity)
        End If
        mboolIsLoading = False
    End Sub

    ''' <summary>
    ''' Same parsing rules as ValidateBase, applied to the proposed controls and fields.
    ''' </summary>
    Private Sub ValidateProposed(Optional ByVal RecalculateEmissivity As Boolean = False)
        If mboolIsLoading Then Return
        mboolProposedIsValid = True
        mboolIsLoading = True
        Dim dec As Decimal = 0
        menumProposedEmissivity = ParseEmissivity(cboProposedMaterial.SelectedItem)
        If mboolShowConvectionCoefficient Then
            If Decimal.TryParse(txtProposedWallsConvectionCoefficient.Text, dec) Then
                mdecProposedConvectionCoefficient = dec
            Else
                mdecProposedConvectionCoefficient = Decimal.MaxValue
                mboolProposedIsValid = False
            End If
        End If

        If Not RecalculateEmissivity Then
            If Decimal.TryParse(txtProposedWallsEmissivity.Text, dec) Then
                mdecProposedEmissivity = dec
            Else
                mdecProposedEmissivity = Decimal.MaxValue
                mboolProposedIsValid = False
            End If
        Else
            mdecProposedEmissivity = CalculateEmissivity(menumProposedEmissivity)
        End If
        mboolIsLoading = False
    End Sub


    ''' <summary>
    ''' Only the emissivity and coefficient captions are localized; the unit text is fixed.
    ''' </summary>
    Private Sub UpdateFormLabels() Implements BaseFramework.View.IMultiLangualForm.UpdateFormLabels
        lblXWallsEmissivity2.Text = LanguageResources.ResourcesUtil.GetString(STR_EMISSIVITY)
        lblXWallsConvectionCoefficient.Text = LanguageResources.ResourcesUtil.GetString(STR_CONVECTION_COEFFICIENT)
    End Sub
    ''' <summary>
    ''' The cursor is set on the whole user control, so ShowDefaultCursor on MouseLeave is needed to
    ''' restore it.
    ''' </summary>
    Private Sub ShowHandCursor(sender As Object, e As EventArgs)
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub ShowDefaultCursor(sender As Object, e As EventArgs)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The help topic comes from the Tag of the clicked PictureBox or ucCollapsiblePanel. Any other
    ''' sender, a missing Tag or an empty topic exits without showing help.
    ''' </summary>
    Private Sub ShowHelp(sender As Object, e As EventArgs)
        Dim strTopic As String = ""
        Dim strHelpFile As String = ""

        If TypeOf (sender) Is PictureBox Then
            Dim tmpPicture As PictureBox = CType(sender, PictureBox)
            If tmpPicture.Tag Is Nothing Then Exit Sub
            strTopic = tmpPicture.Tag.ToString
        ElseIf TypeOf (sender) Is BaseFramework.CustomControl.ucCollapsiblePanel Then
            Dim tmpC As BaseFramework.CustomControl.ucCollapsiblePanel = CType(sender, BaseFramework.CustomControl.ucCollapsiblePanel)
            If tmpC.Tag Is Nothing Then Exit Sub
            strTopic = tmpC.Tag.ToString()
        End If

        If Util.IsNullOrEmptyString(strTopic) Then Exit Sub
        ' Dereferences the controller, so a help button clicked before Initialize has supplied a
        ' controller throws here.
        strHelpFile = mobjController.HelpFilePath

        ' Opens the controller's help file at the topic named by the Tag, with this control as the
        ' parent.
        Help.ShowHelp(Me, strHelpFile, HelpNavigator.Topic, strTopic)

    End Sub
End Class


End Namespace
