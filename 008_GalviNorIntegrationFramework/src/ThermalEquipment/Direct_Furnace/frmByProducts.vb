' Edits the by-product data of two direct furnaces side by side, a base case and a proposed case,
' each held as an IDirectFurnace set through the Base and Proposed properties. Model values flow
' into the text boxes in the Refresh*ByProductInformation methods and back out in the
' Validate*ByProductInformation methods, which run when a box loses focus, when the checkbox is
' clicked or when the category changes. After each edit the furnace is revalidated and
' RefreshingValidation is raised with the resulting stack. One row of unit comboboxes serves both
' columns: each chosen unit is saved in the controller's UnitManager under a numeric ID from 66 to
' 71 and used for conversion in both directions, and the same IDs decide which box
' RefreshValidationByProduct colors as invalid. The shared mboolIsLoading flag keeps control
' changes made by code from being written back into the model, and values set through Base and
' Proposed appear only after a refresh, the first of which the Shown handler performs.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util
Imports GalviNor.Util.Form
Imports GalviNor.Units
Imports GalviNor.Util.Form.DefaultBehavior
Imports Constants = GalviNor.Util.Constants


Namespace ThermalEquipment.Direct_Furnace


''' <summary>
''' Implements IMultiLangualForm, so UpdateFormLabels can be called again at any time to re-read
''' every caption from the language resources; RefreshForm and the add and remove handler methods
''' are bound to IForm members.
''' </summary>
Public Class frmByProducts
    Implements IMultiLangualForm
#Region " Events"
    ''' <summary>
    ''' Raised after the user edits a field in either column, carrying a stack freshly built by
    ''' ValidateBase or ValidateProposed; the sender passed on is the control that triggered the
    ''' edit, not the form.
    ''' </summary>
    Public Event RefreshingValidation As EventHandler(Of ValidationStackEventArgs)

#End Region
#Region " Properties"
    ''' <summary>
    ''' Supplies UnitManager, ColorTheme and HelpFilePath; the unit, theme and help code read it
    ''' without a Nothing check, so those paths need it set.
    ''' </summary>
    Private mobjController As IMinimumUIFormController = Nothing ' Load the controller    

    ' Contains the BaseEquipment of the BaseFramework
    Private mobjBaseDirectFurnace As IDirectFurnace = Nothing

    ' Contains the BaseEquipment of the BaseFramework
    Private mobjProposedDirectFurnace As IDirectFurnace

    'The form is loading
    Private mboolIsLoading As Boolean = False

    ''' <summary>
    ''' Resource string IDs passed to ResourcesUtil.GetString in UpdateFormLabels for the column
    ''' headers and the two buttons.
    ''' </summary>
    Const STR_UNIT As Integer = 1201
    Const STR_BASE_CASE As Integer = 1202
    Const STR_PROPOSED_CASE As Integer = 1203
    Const STR_OK As Integer = 3604
    Const STR_CANCEL As Integer = 3605
    ' By product
    Public Const STR_BYPRODUCT_TITLE As Integer = 10192
    ''' <summary>
    ''' Public so other code can look up the same by-product captions; STR_BYPRODUCT_TITLE is used
    ''' with a furnace name as its argument.
    ''' </summary>
    Public Const STR_HAS_BYPRODUCTS As Integer = 10193
    Public Const STR_BYPRODUCT_DESCRIPTION As Integer = 10194
    Public Const STR_BYPRODUCT_CATEGORY As Integer = 10195
    Public Const STR_BYPRODUCT_TEMPERATURE As Integer = 10196
    Public Const STR_BYPRODUCT_CP_SOLID As Integer = 10197
    Public Const STR_BYPRODUCT_FLOWRATE As Integer = 10198
    Public Const STR_BYPRODUCT_LATENTHEAT_FUSION As Integer = 10199
    Public Const STR_BYPRODUCT_TEMPERATURE_FUSION As Integer = 10200
    Public Const STR_BYPRODUCT_CP_OUTLET As Integer = 10201


    ''' <summary>
    ''' Setting the furnace does not repaint the form; its values show on the next RefreshBase,
    ''' RefreshForm or Shown event.
    ''' </summary>
    Public Property Base() As IDirectFurnace
        Get
            Return mobjBaseDirectFurnace
        End Get
        Set(ByVal Value As IDirectFurnace)
            mobjBaseDirectFurnace = Value

        End Set
    End Property
    ''' <summary>
    ''' Like Base, assigning here does not refresh the proposed column by itself.
    ''' </summary>
    Public Property Proposed() As IDirectFurnace
        Get
            Return mobjProposedDirectFurnace
        End Get
        Set(ByVal Value As IDirectFurnace)
            mobjProposedDirectFurnace = Value

        End Set
    End Property
#End Region
#Region " Constructors"
    ''' <summary>
    ''' Defines a new instance of the by product form.
    ''' </summary>
    ''' <remarks>
    ''' 
    ''' </remarks>
    Public Sub New(ByVal Controller As IMinimumUIFormController)
        MyBase.New()
        ' Do not remove this code. Form Designer warning
        InitializeComponent()
        ' Held True through setup and released at the end; handlers are attached only later by
        ' AddEventHandlers, so filling the comboboxes here cannot start a validation.
        mboolIsLoading = True
        InitializeForm(Me)
        mobjController = Controller
        ' With no controller, setup stops here: no unit or category lists, no handlers, captions
        ' or theme.
        If Controller Is Nothing Then Exit Sub
        ' Both the unit lists and the category lists are filled only when a UnitManager exists;
        ' without one the comboboxes stay empty and every later unit read falls back to the
        ' quantity's BaseUnit.
        If mobjController.UnitManager IsNot Nothing Then
            InitializeCboUnits()
            InitializeComboboxCategory()

        End If
        ' Handlers are attached after the comboboxes are filled, so populating them does not fire
        ' the unit-change handlers.
        AddEventHandlers()
        UpdateFormLabels()
        ChangeRender(mobjController.ColorTheme)

        ' Add any initialization after the InitializeComponent() call.
        mboolIsLoading = False
    End Sub
#End Region
#Region " Public Methods"
    ''' <summary>
    ''' Refresh the Bases
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RefreshBase()
        ' Returns when a fill is already in progress; otherwise holds the flag so that setting
        ' Checked, SelectedItem and Text during the refresh does not loop back through the change
        ' handlers.
        If mboolIsLoading = True Then Exit Sub
        mboolIsLoading = True
        RefreshBaseByProductInformation()
        mboolIsLoading = False
    End Sub
    ''' <summary>
    ''' Same guard as RefreshBase, for the proposed column.
    ''' </summary>
    Public Sub RefreshProposed()
        If mboolIsLoading = True Then Exit Sub
        mboolIsLoading = True
        RefreshProposedByProductInformation()
        mboolIsLoading = False
    End Sub
    ''' <summary>
    ''' Refresh the form
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Sub RefreshForm() Implements BaseFramework.View.IForm.RefreshForm
        ' Base is filled first and Proposed second; both refresh methods set the window title, so
        ' when both furnaces exist the proposed furnace's name is the one left in the title.
        RefreshBase()
        RefreshProposed()

    End Sub
    ''' <summary>
    ''' Applies window colors, the collapsible panel theme and each editable control's back color;
    ''' SetEnableBaseByProduct and SetEnableProposedByProduct call it again after changing Enabled
    ''' flags, so colors are re-applied to the new state.
    ''' </summary>
    Public Sub ChangeRender(ByVal Theme As ColorThemeType)
        Me.BackColor = ColorTheme.WindowColor(Theme)
        Me.ForeColor = ColorTheme.ForeColor(Theme)
        ColorTheme.ApplyThemeTo(UcCollapsiblePanelByProduct, Theme)
        ColorTheme.RefreshControlBackColor(txtBaseByProductDescription, Theme)
        ColorTheme.RefreshControlBackColor(cboBaseByProductCategory, Theme)
        ColorTheme.RefreshControlBackColor(txtBaseByProductTemperature, Theme)
        ColorTheme.RefreshControlBackColor(txtBaseByProductSpecificHeatSolid, Theme)
        ColorTheme.RefreshControlBackColor(txtBaseByProductFlowrate, Theme)
        ColorTheme.RefreshControlBackColor(txtBaseByProductFusingLatentHeat, Theme)
        ColorTheme.RefreshControlBackColor(txtBaseByProductFusingTemperature, Theme)
        ColorTheme.RefreshControlBackColor(txtBaseByProductSpecificHeatOutlet, Theme)
        ColorTheme.RefreshControlBackColor(txtProposedByProductDescription, Theme)
        ColorTheme.RefreshControlBackColor(cboProposedByProductCategory, Theme)
        ColorTheme.RefreshControlBackColor(txtProposedByProductTemperature, Theme)
        ColorTheme.RefreshControlBackColor(txtProposedByProductSpecificHeatSolid, Theme)
        ColorTheme.RefreshControlBackColor(txtProposedByProductFlowrate, Theme)
        ColorTheme.RefreshControlBackColor(txtProposedByProductFusingLatentHeat, Theme)
        ColorTheme.RefreshControlBackColor(txtProposedByProductFusingTemperature, Theme)
        ColorTheme.RefreshControlBackColor(txtProposedByProductSpecificHeatOutlet, Theme)
    End Sub
#End Region
#Region " UI_Methods"
    ''' <summary>
    ''' Defines the title of the form
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Sub UpdateFormLabels() Implements IMultiLangualForm.UpdateFormLabels
        ' The title prefers the base furnace's name, then the proposed one's, and otherwise shows
        ' the bare STR_HAS_BYPRODUCTS text; from the constructor both fields are still Nothing, so
        ' that fallback is taken and the name appears once a refresh runs.
        If mobjBaseDirectFurnace IsNot Nothing Then
            Me.Text = ResourcesUtil.GetString(STR_BYPRODUCT_TITLE, mobjBaseDirectFurnace.Name)
        ElseIf mobjProposedDirectFurnace IsNot Nothing Then
            Me.Text = ResourcesUtil.GetString(STR_BYPRODUCT_TITLE, mobjProposedDirectFurnace.Name)
        Else
            Me.Text = ResourcesUtil.GetString(STR_HAS_BYPRODUCTS)
        End If
        ' Column headers in order: unit column, base case, proposed case.
        UcCollapsiblePanelByProduct.HeaderTitle = ResourcesUtil.GetString(STR_HAS_BYPRODUCTS)
        UcCollapsiblePanelByProduct.HeaderCol1 = ResourcesUtil.GetString(STR_UNIT)
        UcCollapsiblePanelByProduct.HeaderCol2 = ResourcesUtil.GetString(STR_BASE_CASE)
        UcCollapsiblePanelByProduct.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED_CASE)
        lblXHasByProduct.Text = ResourcesUtil.GetString(STR_HAS_BYPRODUCTS)
        lblXByProductDescription.Text = ResourcesUtil.GetString(STR_BYPRODUCT_DESCRIPTION)
        lblXByProductCategory.Text = ResourcesUtil.GetString(STR_BYPRODUCT_CATEGORY)
        lblXByProductTemperature.Text = ResourcesUtil.GetString(STR_BYPRODUCT_TEMPERATURE)
        lblXByProductSpecificHeatSolid.Text = ResourcesUtil.GetString(STR_BYPRODUCT_CP_SOLID)
        lblXByProductFlowrate.Text = ResourcesUtil.GetString(STR_BYPRODUCT_FLOWRATE)
        lblXByProductFusingLatentHeat.Text = ResourcesUtil.GetString(STR_BYPRODUCT_LATENTHEAT_FUSION)
        lblXByProductFusingTemperature.Text = ResourcesUtil.GetString(STR_BYPRODUCT_TEMPERATURE_FUSION)
        lblXByProductSpecificHeatOutlet.Text = ResourcesUtil.GetString(STR_BYPRODUCT_CP_OUTLET)
        cmdOK.Text = ResourcesUtil.GetString(STR_OK)
        cmdCancel.Text = ResourcesUtil.GetString(STR_CANCEL)
    End Sub

    ''' <summary>
    ''' Ok button, closing the form.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Setting DialogResult before Close lets a caller that opened the form with ShowDialog
        ' read OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Only the dialog result differs from OK; values already written to the furnaces as fields
        ' lost focus stay written.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub Me_Shown(ByVal sender As Object, ByVal e As EventArgs)
        ' Layout is suspended while RefreshForm rewrites every control and resumed with an
        ' immediate layout pass; this is where values assigned to Base and Proposed first reach
        ' the screen.
        Me.SuspendLayout()
        RefreshForm()

        Me.ResumeLayout(True)
    End Sub
    ''' <summary>
    ''' Initialize the Cbos unit
    ''' </summary>
    ''' <remarks>
    ''' Temperature, SpecificHeat, MassFlow
    ''' </remarks>
    Private Sub InitializeCboUnits()
        ' Each field's unit is read from UnitManager under its own ID; CType keeps a Nothing
        ' result as Nothing, which the next line replaces with the base unit. IDs 66 and 70 are
        ' both temperatures but stored separately, so the two temperature fields can use different
        ' units.
        Dim objTemperatureUnit As Temperature.Unit = CType(mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 66), Temperature.Unit)
        If objTemperatureUnit Is Nothing Then objTemperatureUnit = Temperature.Unit.BaseUnit
        Dim objSpecificHeatSolidUnit As SpecificHeat.Unit = CType(mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 67), SpecificHeat.Unit)
        If objSpecificHeatSolidUnit Is Nothing Then objSpecificHeatSolidUnit = SpecificHeat.Unit.BaseUnit
        Dim objMassFlowUnit As MassFlow.Unit = CType(mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 68), MassFlow.Unit)
        If objMassFlowUnit Is Nothing Then objMassFlowUnit = MassFlow.Unit.BaseUnit
        Dim objLatentHeatUnit As LatentHeat.Unit = CType(mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 69), LatentHeat.Unit)
        If objLatentHeatUnit Is Nothing Then objLatentHeatUnit = LatentHeat.Unit.BaseUnit
        Dim objTemperatureFusionUnit As Temperature.Unit = CType(mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 70), Temperature.Unit)
        If objTemperatureFusionUnit Is Nothing Then objTemperatureFusionUnit = Temperature.Unit.BaseUnit
        Dim objSpecificHeatOutletUnit As SpecificHeat.Unit = CType(mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 71), SpecificHeat.Unit)
        If objSpecificHeatOutletUnit Is Nothing Then objSpecificHeatOutletUnit = SpecificHeat.Unit.BaseUnit

        ' Feed the units to the combobox
        UnitsHelper.FeedUnitsToComboBox(UcCoolByProductTemperature.ComboBox1, Temperature.Unit.BaseUnit, 0, objTemperatureUnit)
        ' Every list is built from its quantity's BaseUnit with the saved unit passed as the
        ' selection; one combobox per row serves both the base and the proposed column.
        UnitsHelper.FeedUnitsToComboBox(UcCoolByProductHeatCapacitySolid.ComboBox1, SpecificHeat.Unit.BaseUnit, 0, objSpecificHeatSolidUnit)
        UnitsHelper.FeedUnitsToComboBox(UcCoolByProductFlowrate.ComboBox1, MassFlow.Unit.BaseUnit, 0, objMassFlowUnit)
        UnitsHelper.FeedUnitsToComboBox(UcCoolByProductFusingLatentHeat.ComboBox1, LatentHeat.Unit.BaseUnit, 0, objLatentHeatUnit)
        UnitsHelper.FeedUnitsToComboBox(UcCoolByProductMeltingPoint.ComboBox1, Temperature.Unit.BaseUnit, 0, objTemperatureFusionUnit)
        UnitsHelper.FeedUnitsToComboBox(UcCoolByProductHeatCapacityOutlet.ComboBox1, SpecificHeat.Unit.BaseUnit, 0, objSpecificHeatOutletUnit)

    End Sub
#End Region
#Region "Event Handlers"
    ''' <summary>
    ''' Must run once per form: AddHandler does not check for an existing subscription, so a second
    ''' call would run each handler twice.
    ''' </summary>
    Private Sub AddEventHandlers() Implements IForm.AddEventHandlers
        AddHandler cmdCancel.Click, AddressOf cmdCancel_Click
        AddHandler cmdOK.Click, AddressOf cmdOK_Click
        AddHandler Shown, AddressOf Me_Shown

        ' Recalculate on validating
        AddHandler chkBaseHasByProduct.Click, AddressOf BaseCboEquipmentChanged
        ' Checkbox clicks and category changes go through the Cbo handlers, which validate and
        ' then redraw the column so enabled boxes and reset values show at once; text boxes only
        ' validate.
        AddHandler chkProposedHasByProduct.Click, AddressOf ProposedCboEquipmentChanged
        AddHandler cboBaseByProductCategory.SelectedValueChanged, AddressOf BaseCboEquipmentChanged

        ' Bases
        AddHandler txtBaseByProductDescription.Validating, AddressOf BaseEquipmentChanged
        ' Validating fires when a box loses focus, so the model is updated field by field as the
        ' user tabs through; the description box is included here but gets no KeyPress filter
        ' below, so it accepts any text.
        AddHandler txtBaseByProductTemperature.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseByProductSpecificHeatSolid.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseByProductFlowrate.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseByProductFusingLatentHeat.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseByProductFusingTemperature.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseByProductSpecificHeatOutlet.Validating, AddressOf BaseEquipmentChanged


        ' Adding events for the Bases(text boxes). When the User type enter -> Selects the next textbox.
        AddHandler txtBaseByProductTemperature.KeyPress, AddressOf BaseKey_Pressed
        ' Enter handling and character filtering apply to the six numeric boxes of the base
        ' column.
        AddHandler txtBaseByProductSpecificHeatSolid.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseByProductFlowrate.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseByProductFusingLatentHeat.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseByProductFusingTemperature.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseByProductSpecificHeatOutlet.KeyPress, AddressOf BaseKey_Pressed

        ' Adding events for the Case(Combobox). When the user change the value.
        AddHandler cboProposedByProductCategory.SelectedValueChanged, AddressOf ProposedCboEquipmentChanged

        ' Proposed
        AddHandler txtProposedByProductDescription.Validating, AddressOf ProposedEquipmentChanged
        ' Same focus-loss wiring as the base column, each edit reaching only the proposed furnace.
        AddHandler txtProposedByProductTemperature.Validating, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedByProductSpecificHeatSolid.Validating, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedByProductFlowrate.Validating, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedByProductFusingLatentHeat.Validating, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedByProductFusingTemperature.Validating, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedByProductSpecificHeatOutlet.Validating, AddressOf ProposedEquipmentChanged

        ' Adding events for the Proposeds(text boxes). When the User type Enter -> Selects the next textbox.
        AddHandler txtProposedByProductTemperature.KeyPress, AddressOf ProposedKey_Pressed
        ' Same Enter and character filtering for the proposed numeric boxes.
        AddHandler txtProposedByProductSpecificHeatSolid.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler txtProposedByProductFlowrate.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler txtProposedByProductFusingLatentHeat.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler txtProposedByProductFusingTemperature.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler txtProposedByProductSpecificHeatOutlet.KeyPress, AddressOf ProposedKey_Pressed


        ' Change unit
        AddHandler UcCoolByProductFlowrate.ComboBox1.SelectedValueChanged, AddressOf ByProductFlowrate_Unitchanged
        ' A unit change stores the new unit and redisplays both columns; the quantities held by
        ' the furnaces are not rewritten.
        AddHandler UcCoolByProductTemperature.ComboBox1.SelectedValueChanged, AddressOf ByProductTemperature_UnitChanged
        AddHandler UcCoolByProductHeatCapacitySolid.ComboBox1.SelectedValueChanged, AddressOf ByProductSpecificHeatSolid_UnitChanged
        AddHandler UcCoolByProductFusingLatentHeat.ComboBox1.SelectedValueChanged, AddressOf ByProductFusingSpecificHeat_Unitchanged
        AddHandler UcCoolByProductMeltingPoint.ComboBox1.SelectedValueChanged, AddressOf ByProductFusingTemperature_UnitChanged
        AddHandler UcCoolByProductHeatCapacityOutlet.ComboBox1.SelectedValueChanged, AddressOf ByProductSpecificHeatOutlet_UnitChanged

        'Help Pictures
        AddHandler cmdHelpHasByProduct.MouseEnter, AddressOf ShowHandCursor
        ' Each help picture shows a hand cursor on hover and restores the default on leave; a
        ' click opens the topic named by that control's Tag.
        AddHandler cmdHelpByProductDescription.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpByProductCategory.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpByProductTemperature.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpByProductSpecificHeat.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpByProductFlowRate.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpByProductFusingLatentHeat.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpByProductFusingTemperature.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpByProductSolidSpecificHeat.MouseEnter, AddressOf ShowHandCursor

        AddHandler cmdHelpHasByProduct.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpByProductDescription.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpByProductCategory.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpByProductTemperature.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpByProductSpecificHeat.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpByProductFlowRate.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpByProductFusingLatentHeat.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpByProductFusingTemperature.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpByProductSolidSpecificHeat.MouseLeave, AddressOf ShowDefaultCursor

        AddHandler cmdHelpHasByProduct.Click, AddressOf ShowHelp
        AddHandler cmdHelpByProductDescription.Click, AddressOf ShowHelp
        AddHandler cmdHelpByProductCategory.Click, AddressOf ShowHelp
        AddHandler cmdHelpByProductTemperature.Click, AddressOf ShowHelp
        AddHandler cmdHelpByProductSpecificHeat.Click, AddressOf ShowHelp
        AddHandler cmdHelpByProductFlowRate.Click, AddressOf ShowHelp
        AddHandler cmdHelpByProductFusingLatentHeat.Click, AddressOf ShowHelp
        AddHandler cmdHelpByProductFusingTemperature.Click, AddressOf ShowHelp
        AddHandler cmdHelpByProductSolidSpecificHeat.Click, AddressOf ShowHelp
    End Sub
    Private Sub RemoveEventHandlers() Implements IForm.RemoveEventHandlers
    End Sub
    Private Sub InitializeComboboxCategory()
        ' Both category comboboxes get the same list; the refresh code selects entries by the
        ' string FurnaceMaterialFusionTypeToString returns, and the validate code parses the
        ' selected item back with ParseFurnaceMaterialFusionType.
        DirectFurnaceEnumFunctions.FeedFurnaceMaterialFusionTypeToCombobox(cboBaseByProductCategory)
        DirectFurnaceEnumFunctions.FeedFurnaceMaterialFusionTypeToCombobox(cboProposedByProductCategory)

    End Sub
    ''' <summary>
    ''' Shows hand cursor
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ShowHandCursor(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.Hand
    End Sub

    ''' <summary>
    ''' Shows default cursor
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ShowDefaultCursor(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Shows help if x is clicked
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ShowHelp(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim hlp As String = ""
        Dim strHelp As String = ""
        ' Only a PictureBox or ucCollapsiblePanel sender is read; any other sender leaves hlp
        ' empty and the method returns below without opening help.
        If TypeOf (sender) Is PictureBox Then
            Dim pic As PictureBox = CType(sender, PictureBox)
            If pic.Tag Is Nothing Then Exit Sub
            hlp = pic.Tag.ToString()
        ElseIf TypeOf (sender) Is ucCollapsiblePanel Then
            Dim pic As ucCollapsiblePanel = CType(sender, ucCollapsiblePanel)
            If pic.Tag Is Nothing Then Exit Sub
            hlp = pic.Tag.ToString()
        End If
        ' A missing Tag exits above, and an empty Tag string exits here.
        If IsNullOrEmptyString(hlp) Then Exit Sub
        ' The Tag text is used as a topic inside the help file whose path the controller supplies.
        strHelp = mobjController.HelpFilePath
        Help.ShowHelp(Me, strHelp, HelpNavigator.Topic, hlp)

    End Sub
    ''' <summary>
    ''' User changed a value of the proposed or the base. 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    '''-Revalidate the furnace
    ''' </remarks>
    Private Sub BaseEquipmentChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Ignored while code is filling controls and when no base furnace is loaded.
        If mboolIsLoading Then Exit Sub
        If mobjBaseDirectFurnace Is Nothing Then Exit Sub
        ' The base column is copied into the furnace first, so the ValidateBase call on the next
        ' line checks the new values; ValidateBase runs with no stack, returns a fresh one and
        ' also recolors the base boxes.
        ValidateBaseByProductInformation()
        ' False here and True in ProposedEquipmentChanged, matching the IsProposed value used for
        ' the proposed column in the validation code.
        Dim model As New ValidationStackEventArgs(ValidateBase, False)
        RaiseEvent RefreshingValidation(sender, model)


    End Sub
    Private Sub ProposedEquipmentChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub
        If mobjProposedDirectFurnace Is Nothing Then Exit Sub
        ' Same order as the base handler: copy the proposed column into its furnace, then
        ' validate, recolor and raise the event.
        ValidateProposedByProductInformation()
        Dim model As New ValidationStackEventArgs(ValidateProposed, True)
        RaiseEvent RefreshingValidation(sender, model)
    End Sub

#End Region
#Region " Cbo_BaseChanged"

    ''' <summary>
    ''' Validate the By product information
    ''' </summary>
    ''' <remarks>Interactivity UI -> Model</remarks>
    Private Sub ValidateBaseByProductInformation()
        ' Reads the six shared unit comboboxes so each typed number is stored in the unit the user
        ' sees; with no selection the quantity's base unit is used.
        If mobjBaseDirectFurnace Is Nothing Then Exit Sub
        Dim objTemperatureUnit As Temperature.Unit = DirectCast(UcCoolByProductTemperature.ComboBox1.SelectedItem, Temperature.Unit)
        If objTemperatureUnit Is Nothing Then objTemperatureUnit = Temperature.Unit.BaseUnit
        Dim objSpecificHeatSolidUnit As SpecificHeat.Unit = DirectCast(UcCoolByProductHeatCapacitySolid.ComboBox1.SelectedItem, SpecificHeat.Unit)
        If objSpecificHeatSolidUnit Is Nothing Then objSpecificHeatSolidUnit = SpecificHeat.Unit.BaseUnit
        Dim objMassFlowUnit As MassFlow.Unit = DirectCast(UcCoolByProductFlowrate.ComboBox1.SelectedItem, MassFlow.Unit)
        If objMassFlowUnit Is Nothing Then objMassFlowUnit = MassFlow.Unit.BaseUnit
        Dim objLatentHeatUnit As LatentHeat.Unit = DirectCast(UcCoolByProductFusingLatentHeat.ComboBox1.SelectedItem, LatentHeat.Unit)
        If objLatentHeatUnit Is Nothing Then objLatentHeatUnit = LatentHeat.Unit.BaseUnit
        Dim objFusionTemperatureUnit As Temperature.Unit = DirectCast(UcCoolByProductMeltingPoint.ComboBox1.SelectedItem, Temperature.Unit)
        If objFusionTemperatureUnit Is Nothing Then objFusionTemperatureUnit = Temperature.Unit.BaseUnit
        Dim objSpecificHeatOutletUnit As SpecificHeat.Unit = DirectCast(UcCoolByProductHeatCapacityOutlet.ComboBox1.SelectedItem, SpecificHeat.Unit)
        If objSpecificHeatOutletUnit Is Nothing Then objSpecificHeatOutletUnit = SpecificHeat.Unit.BaseUnit

        Dim decValue As Decimal = 0
        Dim wasByproducts As Boolean = False
        Dim wasFusing As Boolean = False
        ' Turning by-products on, with the model still False and the box now checked, resets the
        ' stored by-product values before anything is read from the boxes.
        If mobjBaseDirectFurnace.HasByProduct = False And chkBaseHasByProduct.Checked Then
            wasByproducts = True
            mobjBaseDirectFurnace.ResetByProductsValues()
        End If

        If chkBaseHasByProduct.Checked Then
            mobjBaseDirectFurnace.HasByProduct = True
        End If
        ' The model flag now follows the checkbox either way; unchecking only clears HasByProduct,
        ' and the stored values stay as they were because the write-back block at the end is
        ' skipped.
        mobjBaseDirectFurnace.HasByProduct = chkBaseHasByProduct.Checked
        ' After a reset the column is redrawn from the model under the flag, so the redraw does
        ' not re-enter here; the boxes then hold the reset values, which the write-back block
        ' reads instead of the old text.
        If wasByproducts Then
            mboolIsLoading = True
            RefreshBaseByProductInformation()
            mboolIsLoading = False
        End If

        ' Detects a switch into Fusion, with the model not yet Fusion and the combobox now Fusion.
        ' Only then are the fusion values reset, e.g. a user picking Fusion from another category
        ' sets wasFusing and the fusion boxes receive the reset values.
        If mobjBaseDirectFurnace.ByProductCategory <> enumFurnaceMaterialFusionType.Fusion And DirectFurnaceEnumFunctions.ParseFurnaceMaterialFusionType(cboBaseByProductCategory.SelectedItem) = enumFurnaceMaterialFusionType.Fusion Then
            ' Category was not fusing. Check if is now fusing.
            wasFusing = True
            mobjBaseDirectFurnace.ResetByProductsFusingValues()
        End If

        If DirectFurnaceEnumFunctions.ParseFurnaceMaterialFusionType(cboBaseByProductCategory.SelectedItem) = enumFurnaceMaterialFusionType.Fusion Then
            ' The category must be Fusion in the model before the redraw, because
            ' RefreshBaseByProductInformation picks which boxes to enable and fill from the
            ' model's category, not from the combobox.
            mobjBaseDirectFurnace.ByProductCategory = enumFurnaceMaterialFusionType.Fusion
            If wasFusing = True Then
                mboolIsLoading = True
                RefreshBaseByProductInformation()
                mboolIsLoading = False
            End If

        End If
        ' Fields are written only while by-products are on. Decimal.TryParse follows the current
        ' culture, and text it rejects, including an empty box, is stored as -1 in the selected
        ' unit: "850" becomes Temperature(850, unit), "abc" becomes Temperature(-1, unit).
        If mobjBaseDirectFurnace.HasByProduct = True Then
            mobjBaseDirectFurnace.ByProductDescription = txtBaseByProductDescription.Text
            ' Category is re-read for every case here, so a switch away from Fusion also reaches
            ' the model.
            mobjBaseDirectFurnace.ByProductCategory = DirectFurnaceEnumFunctions.ParseFurnaceMaterialFusionType(cboBaseByProductCategory.SelectedItem)
            If Decimal.TryParse(txtBaseByProductTemperature.Text, decValue) Then
                mobjBaseDirectFurnace.ByProductTemperature = New Temperature(decValue, objTemperatureUnit)
            Else
                mobjBaseDirectFurnace.ByProductTemperature = New Temperature(-1, objTemperatureUnit)
            End If
            If Decimal.TryParse(txtBaseByProductSpecificHeatSolid.Text, decValue) Then
                mobjBaseDirectFurnace.ByProductHeatCapacitySolid = New SpecificHeat(decValue, objSpecificHeatSolidUnit)
            Else
                mobjBaseDirectFurnace.ByProductHeatCapacitySolid = New SpecificHeat(-1, objSpecificHeatSolidUnit)
            End If
            If Decimal.TryParse(txtBaseByProductFlowrate.Text, decValue) Then
                mobjBaseDirectFurnace.ByProductFlowrate = New MassFlow(decValue, objMassFlowUnit)
            Else
                mobjBaseDirectFurnace.ByProductFlowrate = New MassFlow(-1, objMassFlowUnit)
            End If
            ' The fusion fields are written even when disabled; for a category other than Fusion
            ' the refresh has emptied those boxes, so they are stored as -1.
            If Decimal.TryParse(txtBaseByProductFusingLatentHeat.Text, decValue) Then
                mobjBaseDirectFurnace.ByProductFusingLatentHeat = New LatentHeat(decValue, objLatentHeatUnit)
            Else
                mobjBaseDirectFurnace.ByProductFusingLatentHeat = New LatentHeat(-1, objLatentHeatUnit)
            End If
            If Decimal.TryParse(txtBaseByProductFusingTemperature.Text, decValue) Then
                mobjBaseDirectFurnace.ByProductFusionTemperature = New Temperature(decValue, objFusionTemperatureUnit)
            Else
                mobjBaseDirectFurnace.ByProductFusionTemperature = New Temperature(-1, objFusionTemperatureUnit)
            End If
            If Decimal.TryParse(txtBaseByProductSpecificHeatOutlet.Text, decValue) Then
                mobjBaseDirectFurnace.ByProductHeatCapacityOutlet = New SpecificHeat(decValue, objSpecificHeatOutletUnit)
            Else
                mobjBaseDirectFurnace.ByProductHeatCapacityOutlet = New SpecificHeat(-1, objSpecificHeatOutletUnit)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Mirror of ValidateBaseByProductInformation for the proposed column, using the same shared
    ''' unit comboboxes; the reset, redraw and -1 rules are identical.
    ''' </summary>
    Private Sub ValidateProposedByProductInformation()
        If mobjProposedDirectFurnace Is Nothing Then Exit Sub
        Dim objTemperatureUnit As Temperature.Unit = DirectCast(UcCoolByProductTemperature.ComboBox1.SelectedItem, Temperature.Unit)
        If objTemperatureUnit Is Nothing Then objTemperatureUnit = Temperature.Unit.BaseUnit
        Dim objSpecificHeatSolidUnit As SpecificHeat.Unit = DirectCast(UcCoolByProductHeatCapacitySolid.ComboBox1.SelectedItem, SpecificHeat.Unit)
        If objSpecificHeatSolidUnit Is Nothing Then objSpecificHeatSolidUnit = SpecificHeat.Unit.BaseUnit
        Dim objMassFlowUnit As MassFlow.Unit = DirectCast(UcCoolByProductFlowrate.ComboBox1.SelectedItem, MassFlow.Unit)
        If objMassFlowUnit Is Nothing Then objMassFlowUnit = MassFlow.Unit.BaseUnit
        Dim objLatentHeatUnit As LatentHeat.Unit = DirectCast(UcCoolByProductFusingLatentHeat.ComboBox1.SelectedItem, LatentHeat.Unit)
        If objLatentHeatUnit Is Nothing Then objLatentHeatUnit = LatentHeat.Unit.BaseUnit
        Dim objFusionTemperatureUnit As Temperature.Unit = DirectCast(UcCoolByProductMeltingPoint.ComboBox1.SelectedItem, Temperature.Unit)
        If objFusionTemperatureUnit Is Nothing Then objFusionTemperatureUnit = Temperature.Unit.BaseUnit
        Dim objSpecificHeatOutletUnit As SpecificHeat.Unit = DirectCast(UcCoolByProductHeatCapacityOutlet.ComboBox1.SelectedItem, SpecificHeat.Unit)
        If objSpecificHeatOutletUnit Is Nothing Then objSpecificHeatOutletUnit = SpecificHeat.Unit.BaseUnit

        Dim decValue As Decimal = 0
        Dim wasByproducts As Boolean = False
        Dim wasFusing As Boolean = False
        ' Switching by-products on for the proposed furnace resets its values before the boxes are
        ' read.
        If mobjProposedDirectFurnace.HasByProduct = False And chkProposedHasByProduct.Checked Then
            wasByproducts = True
            mobjProposedDirectFurnace.ResetByProductsValues()
        End If

        If chkProposedHasByProduct.Checked Then
            mobjProposedDirectFurnace.HasByProduct = True
        End If
        mobjProposedDirectFurnace.HasByProduct = chkProposedHasByProduct.Checked
        ' Redraw after a reset so the write-back below reads the reset values, not the old text.
        If wasByproducts Then
            mboolIsLoading = True
            RefreshProposedByProductInformation()
            mboolIsLoading = False
        End If

        ' Switch into Fusion resets the proposed furnace's fusion values; the model category is
        ' set to Fusion before the redraw below.
        If mobjProposedDirectFurnace.ByProductCategory <> enumFurnaceMaterialFusionType.Fusion And DirectFurnaceEnumFunctions.ParseFurnaceMaterialFusionType(cboProposedByProductCategory.SelectedItem) = enumFurnaceMaterialFusionType.Fusion Then
            wasFusing = True
            mobjProposedDirectFurnace.ResetByProductsFusingValues()
        End If

        If DirectFurnaceEnumFunctions.ParseFurnaceMaterialFusionType(cboProposedByProductCategory.SelectedItem) = enumFurnaceMaterialFusionType.Fusion Then
            mobjProposedDirectFurnace.ByProductCategory = enumFurnaceMaterialFusionType.Fusion
            If wasFusing = True Then
                mboolIsLoading = True
                RefreshProposedByProductInformation()
                mboolIsLoading = False
            End If

        End If
        ' Write-back of every field, with -1 for text that does not parse.
        If mobjProposedDirectFurnace.HasByProduct = True Then
            mobjProposedDirectFurnace.ByProductDescription = txtProposedByProductDescription.Text
            mobjProposedDirectFurnace.ByProductCategory = DirectFurnaceEnumFunctions.ParseFurnaceMaterialFusionType(cboProposedByProductCategory.SelectedItem)
            If Decimal.TryParse(txtProposedByProductTemperature.Text, decValue) Then
                mobjProposedDirectFurnace.ByProductTemperature = New Temperature(decValue, objTemperatureUnit)
            Else
                mobjProposedDirectFurnace.ByProductTemperature = New Temperature(-1, objTemperatureUnit)
            End If
            If Decimal.TryParse(txtProposedByProductSpecificHeatSolid.Text, decValue) Then
                mobjProposedDirectFurnace.ByProductHeatCapacitySolid = New SpecificHeat(decValue, objSpecificHeatSolidUnit)
            Else
                mobjProposedDirectFurnace.ByProductHeatCapacitySolid = New SpecificHeat(-1, objSpecificHeatSolidUnit)
            End If
            If Decimal.TryParse(txtProposedByProductFlowrate.Text, decValue) Then
                mobjProposedDirectFurnace.ByProductFlowrate = New MassFlow(decValue, objMassFlowUnit)
            Else
                mobjProposedDirectFurnace.ByProductFlowrate = New MassFlow(-1, objMassFlowUnit)
            End If
            If Decimal.TryParse(txtProposedByProductFusingLatentHeat.Text, decValue) Then
                mobjProposedDirectFurnace.ByProductFusingLatentHeat = New LatentHeat(decValue, objLatentHeatUnit)
            Else
                mobjProposedDirectFurnace.ByProductFusingLatentHeat = New LatentHeat(-1, objLatentHeatUnit)
            End If
            If Decimal.TryParse(txtProposedByProductFusingTemperature.Text, decValue) Then
                mobjProposedDirectFurnace.ByProductFusionTemperature = New Temperature(decValue, objFusionTemperatureUnit)
            Else
                mobjProposedDirectFurnace.ByProductFusionTemperature = New Temperature(-1, objFusionTemperatureUnit)
            End If
            If Decimal.TryParse(txtProposedByProductSpecificHeatOutlet.Text, decValue) Then
                mobjProposedDirectFurnace.ByProductHeatCapacityOutlet = New SpecificHeat(decValue, objSpecificHeatOutletUnit)
            Else
                mobjProposedDirectFurnace.ByProductHeatCapacityOutlet = New SpecificHeat(-1, objSpecificHeatOutletUnit)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Validates the base column and then redraws it, so toggling the checkbox or changing the
    ''' category enables or disables boxes immediately; both steps are skipped while the flag is
    ''' set.
    ''' </summary>
    Private Sub BaseCboEquipmentChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub

        BaseEquipmentChanged(sender, e)

        ' refresh the UI
        RefreshBase()
    End Sub
    ''' <summary>
    ''' Same validate-then-redraw sequence for the proposed column.
    ''' </summary>
    Private Sub ProposedCboEquipmentChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub
        ProposedEquipmentChanged(sender, e)
        RefreshProposed()
    End Sub
#End Region
#Region " KeyPress"
    ''' <summary>
    ''' When the user presses 'Enter' -> Select the next control.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>When the key press is 'Enter' the next textbox is selected</remarks>
    Private Sub BaseKey_Pressed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Enter is swallowed and focus moves to the next tab stop, descending into containers and
        ' wrapping at the end; any other character that IsValidDigit rejects is swallowed so it
        ' never reaches the box.
        If e.KeyChar = ControlChars.Cr Then
            ' Do not execute default instructions for the 'Enter' button
            e.Handled = True
            If TypeOf (sender) Is Control Then
                Dim ctrl As Control = CType(sender, Control)
                SelectNextControl(ctrl, True, True, True, True)
            End If
        ElseIf IsValidDigit(e.KeyChar) = False Then
            e.Handled = True
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Identical to BaseKey_Pressed; kept separate only by which boxes it is attached to.
    ''' </summary>
    Private Sub ProposedKey_Pressed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ControlChars.Cr Then
            ' Do not execute default instructions for the 'Enter' button
            e.Handled = True
            If TypeOf (sender) Is Control Then
                Dim ctrl As Control = CType(sender, Control)
                SelectNextControl(ctrl, True, True, True, True)
            End If
        ElseIf IsValidDigit(e.KeyChar) = False Then
            e.Handled = True
            Exit Sub
        End If
    End Sub
#End Region

#Region "Unit changes"
    ''' <summary>
    ''' Defines the new temperature unit and refresh the UI
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' </remarks>
    Private Sub ByProductTemperature_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The flag is held only while the unit is stored and released before refreshing, because
        ' RefreshBase and RefreshProposed return at once while it is set.
        If mboolIsLoading Then Exit Sub
        mboolIsLoading = True
        Dim obj As Temperature.Unit = DirectCast(UcCoolByProductTemperature.ComboBox1.SelectedItem, Temperature.Unit)
        If obj Is Nothing Then obj = Temperature.Unit.BaseUnit
        ' ID 66 also keys this setting in InitializeCboUnits and marks the temperature box in
        ' RefreshValidationByProduct; the furnaces keep their quantities, and the refresh below
        ' shows them again through Value with the new unit.
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 66, obj)
        mboolIsLoading = False
        If mobjBaseDirectFurnace IsNot Nothing Then RefreshBase()
        If mobjProposedDirectFurnace IsNot Nothing Then RefreshProposed()

    End Sub

    ''' <summary>
    ''' Defines the new specificHeat unit and refresh the UI for the solid
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' </remarks>
    Private Sub ByProductSpecificHeatSolid_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Same sequence as the temperature handler, for the solid heat-capacity unit under ID 67.
        If mboolIsLoading Then Exit Sub
        mboolIsLoading = True
        Dim obj As SpecificHeat.Unit = DirectCast(UcCoolByProductHeatCapacitySolid.ComboBox1.SelectedItem, SpecificHeat.Unit)
        If obj Is Nothing Then obj = SpecificHeat.Unit.BaseUnit
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 67, obj)
        mboolIsLoading = False
        If mobjBaseDirectFurnace IsNot Nothing Then RefreshBase()
        If mobjProposedDirectFurnace IsNot Nothing Then RefreshProposed()

    End Sub
    ''' <summary>
    ''' Same sequence, for the flow-rate unit under ID 68.
    ''' </summary>
    Private Sub ByProductFlowrate_Unitchanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub
        mboolIsLoading = True
        Dim obj As MassFlow.Unit = DirectCast(UcCoolByProductFlowrate.ComboBox1.SelectedItem, MassFlow.Unit)
        If obj Is Nothing Then obj = MassFlow.Unit.BaseUnit
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 68, obj)
        mboolIsLoading = False
        If mobjBaseDirectFurnace IsNot Nothing Then RefreshBase()
        If mobjProposedDirectFurnace IsNot Nothing Then RefreshProposed()

    End Sub
    ''' <summary>
    ''' Same sequence, for the latent-heat combobox under ID 69.
    ''' </summary>
    Private Sub ByProductFusingSpecificHeat_Unitchanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub
        mboolIsLoading = True
        Dim obj As LatentHeat.Unit = DirectCast(UcCoolByProductFusingLatentHeat.ComboBox1.SelectedItem, LatentHeat.Unit)
        If obj Is Nothing Then obj = LatentHeat.Unit.BaseUnit
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 69, obj)
        mboolIsLoading = False
        If mobjBaseDirectFurnace IsNot Nothing Then RefreshBase()
        If mobjProposedDirectFurnace IsNot Nothing Then RefreshProposed()

    End Sub
    ''' <summary>
    ''' Same sequence, for the melting-point combobox under ID 70, stored apart from the temperature
    ''' unit.
    ''' </summary>
    Private Sub ByProductFusingTemperature_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub
        mboolIsLoading = True
        Dim obj As Temperature.Unit = DirectCast(UcCoolByProductMeltingPoint.ComboBox1.SelectedItem, Temperature.Unit)
        If obj Is Nothing Then obj = Temperature.Unit.BaseUnit
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 70, obj)
        mboolIsLoading = False
        If mobjBaseDirectFurnace IsNot Nothing Then RefreshBase()
        If mobjProposedDirectFurnace IsNot Nothing Then RefreshProposed()

    End Sub
    ''' <summary>
    ''' Same sequence, for the outlet heat-capacity unit under ID 71.
    ''' </summary>
    Private Sub ByProductSpecificHeatOutlet_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub
        mboolIsLoading = True
        Dim obj As SpecificHeat.Unit = DirectCast(UcCoolByProductHeatCapacityOutlet.ComboBox1.SelectedItem, SpecificHeat.Unit)
        If obj Is Nothing Then obj = SpecificHeat.Unit.BaseUnit
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 71, obj)
        mboolIsLoading = False
        If mobjBaseDirectFurnace IsNot Nothing Then RefreshBase()
        If mobjProposedDirectFurnace IsNot Nothing Then RefreshProposed()

    End Sub

#End Region

#Region "Validations"
    ''' <summary>
    ''' Validates the base equipment and changes the textbox forecolor
    ''' </summary>
    ''' <remarks></remarks>
    Public Function ValidateBase(Optional ByVal ValidationItems As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)

        ' A Nothing argument starts a new stack; the furnace's ValidateEquipment adds its items
        ' with the label from resource 900 and returns the stack passed on.
        If ValidationItems Is Nothing Then ValidationItems = New Stack(Of ValidationItem)
        If mobjBaseDirectFurnace IsNot Nothing Then
            ValidationItems = mobjBaseDirectFurnace.ValidateEquipment(ResourcesUtil.GetString(900), ValidationItems)
            ' RefreshValidationByProduct pops every item it is given, so it receives the result of
            ' CloneValidationItems and the stack returned to the caller is the one from
            ' ValidateEquipment.
            RefreshValidationByProduct(frmDirectFurnace.CloneValidationItems(ValidationItems), False)
        End If
        ' With no base furnace the stack comes back as passed in, or empty if none was passed.
        Return ValidationItems
    End Function
    Public Function ValidateForm(Optional ByVal ValidationItems As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)
        ' The stack returned by ValidateBase is passed on to ValidateProposed, and its result is
        ' returned, so with no stack passed in this function still returns the items found.
        ValidationItems = ValidateBase(ValidationItems)
        ValidationItems = ValidateProposed(ValidationItems)
        Return ValidationItems
    End Function
    Public Function ValidateProposed(Optional ByVal ValidationItems As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)
        If ValidationItems Is Nothing Then ValidationItems = New Stack(Of ValidationItem)
        If mobjProposedDirectFurnace IsNot Nothing Then
            ' Resource 901 supplies the label for the proposed furnace, and the recoloring targets
            ' the proposed column.
            ValidationItems = mobjProposedDirectFurnace.ValidateEquipment(ResourcesUtil.GetString(901), ValidationItems)
            RefreshValidationByProduct(frmDirectFurnace.CloneValidationItems(ValidationItems), True)
        End If
        Return ValidationItems
    End Function

    ''' <summary>
    ''' Validates and refreshes the Form
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RefreshValidationByProduct(ByVal ErrorStack As Stack(Of ValidationItem), ByVal IsProposed As Boolean)
        ' A Nothing stack leaves the colors as they are; an empty one marks all six boxes valid.
        If ErrorStack Is Nothing Then Exit Sub
        Dim er As New ValidationItem
        If IsProposed Then
            ' All six numeric boxes are first reset to the valid color and only those named by an
            ' item turn invalid, so a field fixed since the last check loses its mark; the
            ' description box is never colored.
            txtProposedByProductFlowrate.ForeColor = Constants.VALID_FORECOLOR
            txtProposedByProductFusingLatentHeat.ForeColor = Constants.VALID_FORECOLOR
            txtProposedByProductFusingTemperature.ForeColor = Constants.VALID_FORECOLOR
            txtProposedByProductSpecificHeatOutlet.ForeColor = Constants.VALID_FORECOLOR
            txtProposedByProductSpecificHeatSolid.ForeColor = Constants.VALID_FORECOLOR
            txtProposedByProductTemperature.ForeColor = Constants.VALID_FORECOLOR

            ' Check invalids
            While ErrorStack.Count > 0
                ' Drains the stack: each popped PropertyID picks one box, IDs outside 66 to 71
                ' change nothing and repeats set the same color again. Example: items 68 and 70
                ' turn the flow-rate and fusing-temperature boxes invalid and leave the other four
                ' valid.
                er = ErrorStack.Pop
                Select Case er.PropertyID
                    Case 68
                        txtProposedByProductFlowrate.ForeColor = Constants.INVALID_FORECOLOR
                    Case 69
                        txtProposedByProductFusingLatentHeat.ForeColor = Constants.INVALID_FORECOLOR
                    Case 70
                        txtProposedByProductFusingTemperature.ForeColor = Constants.INVALID_FORECOLOR
                    Case 71
                        txtProposedByProductSpecificHeatOutlet.ForeColor = Constants.INVALID_FORECOLOR
                    Case 67
                        txtProposedByProductSpecificHeatSolid.ForeColor = Constants.INVALID_FORECOLOR
                    Case 66
                        txtProposedByProductTemperature.ForeColor = Constants.INVALID_FORECOLOR
                End Select
            End While
        Else
            ' Same reset and drain for the base column.
            txtBaseByProductFlowrate.ForeColor = Constants.VALID_FORECOLOR
            txtBaseByProductFusingLatentHeat.ForeColor = Constants.VALID_FORECOLOR
            txtBaseByProductFusingTemperature.ForeColor = Constants.VALID_FORECOLOR
            txtBaseByProductSpecificHeatOutlet.ForeColor = Constants.VALID_FORECOLOR
            txtBaseByProductSpecificHeatSolid.ForeColor = Constants.VALID_FORECOLOR
            txtBaseByProductTemperature.ForeColor = Constants.VALID_FORECOLOR

            ' Check invalids
            While ErrorStack.Count > 0
                er = ErrorStack.Pop
                Select Case er.PropertyID
                    Case 68
                        txtBaseByProductFlowrate.ForeColor = Constants.INVALID_FORECOLOR
                    Case 69
                        txtBaseByProductFusingLatentHeat.ForeColor = Constants.INVALID_FORECOLOR
                    Case 70
                        txtBaseByProductFusingTemperature.ForeColor = Constants.INVALID_FORECOLOR
                    Case 71
                        txtBaseByProductSpecificHeatOutlet.ForeColor = Constants.INVALID_FORECOLOR
                    Case 67
                        txtBaseByProductSpecificHeatSolid.ForeColor = Constants.INVALID_FORECOLOR
                    Case 66
                        txtBaseByProductTemperature.ForeColor = Constants.INVALID_FORECOLOR
                End Select
            End While
        End If

    End Sub
#End Region
#Region " RefreshInformation"
    ''' <summary>
    ''' Refresh the Bases By product information
    ''' </summary>
    ''' <remarks>Model->GUI</remarks>
    Private Sub RefreshBaseByProductInformation()
        ' With no base furnace every box is cleared and the checkbox and inputs are disabled, so
        ' nothing can be typed into a column that has no model.
        If mobjBaseDirectFurnace Is Nothing Then
            txtBaseByProductDescription.Text = ""
            txtBaseByProductTemperature.Text = ""
            txtBaseByProductSpecificHeatSolid.Text = ""
            txtBaseByProductFlowrate.Text = ""
            txtBaseByProductFusingLatentHeat.Text = ""
            txtBaseByProductFusingTemperature.Text = ""
            txtBaseByProductSpecificHeatOutlet.Text = ""
            chkBaseHasByProduct.Enabled = False
            SetEnableBaseByProduct(False)
            Exit Sub
        End If
        chkBaseHasByProduct.Enabled = True
        ' The window title is set to this furnace's name on each refresh.
        Me.Text = ResourcesUtil.GetString(STR_BYPRODUCT_TITLE, mobjBaseDirectFurnace.Name)
        ' Setting Checked in code does not raise Click, and the later SelectedItem assignment can
        ' raise SelectedValueChanged, which the held flag stops from validating.
        chkBaseHasByProduct.Checked = mobjBaseDirectFurnace.HasByProduct
        ' All inputs follow the by-product flag here; the fusion branch below then disables three
        ' boxes for other categories, so this call must come first.
        SetEnableBaseByProduct(mobjBaseDirectFurnace.HasByProduct)
        ' Conversion uses the same shared unit comboboxes as the validate path, so values
        ' round-trip in the unit the user sees.
        Dim objTemperatureUnit As Temperature.Unit = DirectCast(UcCoolByProductTemperature.ComboBox1.SelectedItem, Temperature.Unit)
        If objTemperatureUnit Is Nothing Then objTemperatureUnit = Temperature.Unit.BaseUnit
        Dim objSpecificHeatSolidUnit As SpecificHeat.Unit = DirectCast(UcCoolByProductHeatCapacitySolid.ComboBox1.SelectedItem, SpecificHeat.Unit)
        If objSpecificHeatSolidUnit Is Nothing Then objSpecificHeatSolidUnit = SpecificHeat.Unit.BaseUnit
        Dim objMassFlowUnit As MassFlow.Unit = DirectCast(UcCoolByProductFlowrate.ComboBox1.SelectedItem, MassFlow.Unit)
        If objMassFlowUnit Is Nothing Then objMassFlowUnit = MassFlow.Unit.BaseUnit
        Dim objLatentHeatUnit As LatentHeat.Unit = DirectCast(UcCoolByProductFusingLatentHeat.ComboBox1.SelectedItem, LatentHeat.Unit)
        If objLatentHeatUnit Is Nothing Then objLatentHeatUnit = LatentHeat.Unit.BaseUnit
        Dim objFusionTemperatureUnit As Temperature.Unit = DirectCast(UcCoolByProductMeltingPoint.ComboBox1.SelectedItem, Temperature.Unit)
        If objFusionTemperatureUnit Is Nothing Then objFusionTemperatureUnit = Temperature.Unit.BaseUnit
        Dim objSpecificHeatOutletUnit As SpecificHeat.Unit = DirectCast(UcCoolByProductHeatCapacityOutlet.ComboBox1.SelectedItem, SpecificHeat.Unit)
        If objSpecificHeatOutletUnit Is Nothing Then objSpecificHeatOutletUnit = SpecificHeat.Unit.BaseUnit


        ' With by-products off the boxes are emptied but the category selection is left unchanged.
        If mobjBaseDirectFurnace.HasByProduct = False Then
            txtBaseByProductDescription.Text = ""
            txtBaseByProductTemperature.Text = ""
            txtBaseByProductSpecificHeatSolid.Text = ""
            txtBaseByProductFlowrate.Text = ""
            txtBaseByProductFusingLatentHeat.Text = ""
            txtBaseByProductFusingTemperature.Text = ""
            txtBaseByProductSpecificHeatOutlet.Text = ""
        Else
            txtBaseByProductDescription.Text = mobjBaseDirectFurnace.ByProductDescription
            ' The combobox holds strings, so the enum is turned into its display string to select
            ' the matching entry.
            cboBaseByProductCategory.SelectedItem = DirectFurnaceEnumFunctions.FurnaceMaterialFusionTypeToString(mobjBaseDirectFurnace.ByProductCategory)
            ' Temperatures are formatted with 0 decimals and the other quantities with 2, per the
            ' second argument to UtilModule.FormatNumber.
            txtBaseByProductTemperature.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.ByProductTemperature.Value(objTemperatureUnit), 0)
            txtBaseByProductSpecificHeatOutlet.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.ByProductHeatCapacityOutlet.Value(objSpecificHeatOutletUnit), 2)
            txtBaseByProductFlowrate.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.ByProductFlowrate.Value(objMassFlowUnit), 2)
            ' Solid heat capacity, fusing latent heat and fusion temperature are shown and
            ' editable only for the Fusion category; for any other category they are disabled and
            ' blank, and that blank text is later stored as -1.
            If mobjBaseDirectFurnace.ByProductCategory = enumFurnaceMaterialFusionType.Fusion Then
                txtBaseByProductFusingLatentHeat.Enabled = True
                txtBaseByProductFusingTemperature.Enabled = True
                txtBaseByProductSpecificHeatSolid.Enabled = True
                txtBaseByProductFusingLatentHeat.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.ByProductFusingLatentHeat.Value(objLatentHeatUnit), 2)
                txtBaseByProductFusingTemperature.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.ByProductFusionTemperature.Value(objFusionTemperatureUnit), 0)
                txtBaseByProductSpecificHeatSolid.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.ByProductHeatCapacitySolid.Value(objSpecificHeatSolidUnit), 2)
            Else
                txtBaseByProductFusingLatentHeat.Enabled = False
                txtBaseByProductFusingTemperature.Enabled = False
                txtBaseByProductSpecificHeatSolid.Enabled = False
                txtBaseByProductFusingLatentHeat.Text = ""
                txtBaseByProductFusingTemperature.Text = ""
                txtBaseByProductSpecificHeatSolid.Text = ""
            End If
        End If
    End Sub
    Private Sub RefreshProposedByProductInformation()

        ' Mirror of RefreshBaseByProductInformation for the proposed column.
        If mobjProposedDirectFurnace Is Nothing Then
            txtProposedByProductDescription.Text = ""
            txtProposedByProductTemperature.Text = ""
            txtProposedByProductSpecificHeatSolid.Text = ""
            txtProposedByProductFlowrate.Text = ""
            txtProposedByProductFusingLatentHeat.Text = ""
            txtProposedByProductFusingTemperature.Text = ""
            txtProposedByProductSpecificHeatOutlet.Text = ""
            chkProposedHasByProduct.Enabled = False
            SetEnableProposedByProduct(False)
            Exit Sub
        End If
        chkProposedHasByProduct.Enabled = True
        ' In RefreshForm this runs after the base refresh, so this title replaces the base one.
        Me.Text = ResourcesUtil.GetString(STR_BYPRODUCT_TITLE, mobjProposedDirectFurnace.Name)
        chkProposedHasByProduct.Checked = mobjProposedDirectFurnace.HasByProduct
        ' Must come before the fusion branch below, which disables three boxes again for
        ' categories other than Fusion.
        SetEnableProposedByProduct(mobjProposedDirectFurnace.HasByProduct)
        Dim objTemperatureUnit As Temperature.Unit = DirectCast(UcCoolByProductTemperature.ComboBox1.SelectedItem, Temperature.Unit)
        If objTemperatureUnit Is Nothing Then objTemperatureUnit = Temperature.Unit.BaseUnit
        Dim objSpecificHeatSolidUnit As SpecificHeat.Unit = DirectCast(UcCoolByProductHeatCapacitySolid.ComboBox1.SelectedItem, SpecificHeat.Unit)
        If objSpecificHeatSolidUnit Is Nothing Then objSpecificHeatSolidUnit = SpecificHeat.Unit.BaseUnit
        Dim objMassFlowUnit As MassFlow.Unit = DirectCast(UcCoolByProductFlowrate.ComboBox1.SelectedItem, MassFlow.Unit)
        If objMassFlowUnit Is Nothing Then objMassFlowUnit = MassFlow.Unit.BaseUnit
        Dim objLatentHeatUnit As LatentHeat.Unit = DirectCast(UcCoolByProductFusingLatentHeat.ComboBox1.SelectedItem, LatentHeat.Unit)
        If objLatentHeatUnit Is Nothing Then objLatentHeatUnit = LatentHeat.Unit.BaseUnit
        Dim objFusionTemperatureUnit As Temperature.Unit = DirectCast(UcCoolByProductMeltingPoint.ComboBox1.SelectedItem, Temperature.Unit)
        If objFusionTemperatureUnit Is Nothing Then objFusionTemperatureUnit = Temperature.Unit.BaseUnit
        Dim objSpecificHeatOutletUnit As SpecificHeat.Unit = DirectCast(UcCoolByProductHeatCapacityOutlet.ComboBox1.SelectedItem, SpecificHeat.Unit)
        If objSpecificHeatOutletUnit Is Nothing Then objSpecificHeatOutletUnit = SpecificHeat.Unit.BaseUnit

        If mobjProposedDirectFurnace.HasByProduct = False Then
            txtProposedByProductDescription.Text = ""
            txtProposedByProductTemperature.Text = ""
            txtProposedByProductSpecificHeatSolid.Text = ""
            txtProposedByProductFlowrate.Text = ""
            txtProposedByProductFusingLatentHeat.Text = ""
            txtProposedByProductFusingTemperature.Text = ""
            txtProposedByProductSpecificHeatOutlet.Text = ""
        Else
            txtProposedByProductDescription.Text = mobjProposedDirectFurnace.ByProductDescription
            ' Selects the category by its display string, as in the base column.
            cboProposedByProductCategory.SelectedItem = DirectFurnaceEnumFunctions.FurnaceMaterialFusionTypeToString(mobjProposedDirectFurnace.ByProductCategory)
            txtProposedByProductTemperature.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.ByProductTemperature.Value(objTemperatureUnit), 0)
            txtProposedByProductSpecificHeatOutlet.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.ByProductHeatCapacityOutlet.Value(objSpecificHeatOutletUnit), 2)
            txtProposedByProductFlowrate.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.ByProductFlowrate.Value(objMassFlowUnit), 2)
            ' Fusion-only fields are enabled and filled for Fusion and blanked otherwise.
            If mobjProposedDirectFurnace.ByProductCategory = enumFurnaceMaterialFusionType.Fusion Then
                txtProposedByProductFusingLatentHeat.Enabled = True
                txtProposedByProductFusingTemperature.Enabled = True
                txtProposedByProductSpecificHeatSolid.Enabled = True
                txtProposedByProductFusingLatentHeat.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.ByProductFusingLatentHeat.Value(objLatentHeatUnit), 2)
                txtProposedByProductFusingTemperature.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.ByProductFusionTemperature.Value(objFusionTemperatureUnit), 0)
                txtProposedByProductSpecificHeatSolid.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.ByProductHeatCapacitySolid.Value(objSpecificHeatSolidUnit), 2)
            Else
                txtProposedByProductFusingLatentHeat.Enabled = False
                txtProposedByProductFusingTemperature.Enabled = False
                txtProposedByProductSpecificHeatSolid.Enabled = False
                txtProposedByProductFusingLatentHeat.Text = ""
                txtProposedByProductFusingTemperature.Text = ""
                txtProposedByProductSpecificHeatSolid.Text = ""
            End If
        End If
    End Sub
#End Region


#Region " SetEnableEquipment"
    ''' <summary>
    ''' Enables or Disables the Base Textboxes and Unit comboboxes
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetEnableBaseByProduct(ByVal Enabled As Boolean)
        ' Covers the description, category and six numeric boxes but not the has-by-product
        ' checkbox, which the refresh methods enable separately.
        txtBaseByProductDescription.Enabled = Enabled
        cboBaseByProductCategory.Enabled = Enabled
        txtBaseByProductTemperature.Enabled = Enabled
        txtBaseByProductSpecificHeatSolid.Enabled = Enabled
        txtBaseByProductFlowrate.Enabled = Enabled
        txtBaseByProductFusingLatentHeat.Enabled = Enabled
        txtBaseByProductFusingTemperature.Enabled = Enabled
        txtBaseByProductSpecificHeatOutlet.Enabled = Enabled

        ' Theme colors are re-applied after the Enabled change; this reads
        ' mobjController.ColorTheme.
        ChangeRender(mobjController.ColorTheme)
    End Sub

    ''' <summary>
    ''' Enables or Disables the Proposed Textboxes and Unit comboboxes
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetEnableProposedByProduct(ByVal enabled As Boolean)
        ' Same set of controls as SetEnableBaseByProduct, for the proposed column, followed by the
        ' same theme re-application.
        txtProposedByProductDescription.Enabled = enabled
        cboProposedByProductCategory.Enabled = enabled
        txtProposedByProductTemperature.Enabled = enabled
        txtProposedByProductSpecificHeatSolid.Enabled = enabled
        txtProposedByProductFlowrate.Enabled = enabled
        txtProposedByProductFusingLatentHeat.Enabled = enabled
        txtProposedByProductFusingTemperature.Enabled = enabled
        txtProposedByProductSpecificHeatOutlet.Enabled = enabled
        ChangeRender(mobjController.ColorTheme)
    End Sub
#End Region


End Class
End Namespace
