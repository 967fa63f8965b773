' Sets up a form that shows one compressor, either its base-case or its proposed-case version, in
' a single set of editable fields. The constructor stores the controller, the compressor form and
' both models, and builds its own Compressor objects from the ones passed in. It then fills the
' unit combo boxes and picks the case to show, fills the fixed choice lists, and either clears and
' disables the fields or enables them. Finally it refreshes the chosen case, applies the
' controller's colour theme and hides the equipment bar icons. The display flag is raised around
' each bulk write to the controls and lowered afterwards.
#Region "Imports"

Imports System.Windows.Forms

Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Util.Form.DefaultBehavior
Imports MigraDocCore.DocumentObjectModel

#End Region ' Imports

Partial Public Class frmDiagramViewerRef
    Inherits System.Windows.Forms.Form
    Implements BaseFramework.View.IForm
    Implements BaseFramework.View.IMultiLangualForm

#Region "Controls"

#End Region ' Controls

#Region "Attributes"

    ''' <summary>
    ''' The compressor form passed to the constructor; this part of the class only stores it.
    ''' </summary>
    Private mobjFormCompressor As Refrigeration.frmCompressor = Nothing

    ''' <summary>
    ''' True shows the base case and False the proposed case; InitializeCboUnits overwrites it
    ''' before the constructor reads it.
    ''' </summary>
    Private showBase As Boolean = True

    ' Indicates if we are currently modifiying the UI (need to reload the values from the model)
    Private mboolIsDisplayingInBase As Boolean = False

    ' Indicates if we are changing values in the UI (need to update values in the model)
    Private mboolSomethingChangingInBase As Boolean = False

    ' Indicates if we are renaming
    Private mboolIsRenaming As Boolean = False

#End Region ' Attributes

#Region "Constructors"

    ''' <summary>
    ''' Call order matters here: the equipment fields must be set before InitializeCboUnits, and the
    ''' lists must be filled before any refresh writes values into the controls.
    ''' </summary>
    Public Sub New(ByRef Controller As Refrigeration.RefrigerationController,
                   ByRef FormCompressor As Refrigeration.frmCompressor,
                   ByRef ModelBase As Refrigeration.RefrigerationModel,
                   ByRef ModelProposed As Refrigeration.RefrigerationModel,
                   EquipBase As Refrigeration.Compressor,
                   EquipProposed As Refrigeration.Compressor)

        ' Runs before InitializeComponent, so it acts on the form before the designer controls are
        ' created.
        InitializeForm(Me)

        InitializeComponent()

        mobjRefrigerationController = Controller

        mobjFormCompressor = FormCompressor

        mobjModelBase = ModelBase

        mobjModelProposed = ModelProposed

        mobjHighlightManager = New GalviNor.Util.Form.HighlightManager()

        ' The window name comes from the base compressor first and from the proposed one
        ' otherwise; if both are Nothing the form keeps the name set by the designer.
        If EquipBase IsNot Nothing Then
            Me.Name = EquipBase.Name
        ElseIf EquipProposed IsNot Nothing Then
            Me.Name = EquipProposed.Name
        End If

        If EquipBase IsNot Nothing Then
            ' The form keeps new Compressor objects built from the arguments (second argument
            ' True); all later code in this file reads these fields, not the arguments.
            mobjBaseEquip = New Refrigeration.Compressor(EquipBase, True)
        End If
        If EquipProposed IsNot Nothing Then
            mobjProposedEquip = New Refrigeration.Compressor(EquipProposed, True)
        End If

        ' Must follow the two assignments above, because it checks which equipment fields are set
        ' to enable the radio buttons and choose showBase.
        InitializeCboUnits()

        ' Fills the compressor type, refrigerant, method and oil cooling lists, and the context
        ' menu.
        Init()

        ' Example: base is Nothing and proposed is given, so InitializeCboUnits left showBase
        ' False; proposed exists, so the fields are enabled and RefreshProposedEquipment runs. If
        ' both are Nothing, showBase is False and the fields are cleared and disabled.
        If showBase Then
            If EquipBase Is Nothing Then
                mobjBaseEquip = Nothing
                Call InitializeControls()
                Call SetControlsEnableStatus(False)
            Else
                Call SetControlsEnableStatus(True)
            End If
        Else
            If EquipProposed Is Nothing Then
                mobjProposedEquip = Nothing
                Call InitializeControls()
                Call SetControlsEnableStatus(False)
            Else
                Call SetControlsEnableStatus(True)
            End If
        End If

        ' Only the chosen case is loaded into the controls; the two tests are exclusive, so
        ' exactly one refresh method runs.
        If showBase Then
            RefreshBaseEquipment()
        End If

        If Not showBase Then
            RefreshProposedEquipment()
        End If

        ' Reads the theme from the stored controller, so the Controller argument must not be
        ' Nothing.
        ChangeRender(mobjRefrigerationController.ColorTheme())

        ' The bar is used for display only here, so its copy, delete, diagram, PDF and print icons
        ' and the separator are all hidden.
        UcEquipmentBar1.ShowCopyIcon = False
        UcEquipmentBar1.ShowDeleteIcon = False
        UcEquipmentBar1.ShowDiagramIcon = False
        UcEquipmentBar1.ShowPdfIcon = False
        UcEquipmentBar1.ShowPrintIcon = False
        UcEquipmentBar1.ShowSeparator = False

    End Sub

#End Region ' Constructors

#Region "Methods"

    ''' <summary>
    ''' Binds each quantity box's unit list to the base unit of its quantity. The third argument
    ''' varies by quantity: 4 for cooling load and pressure, 1 for temperature and delta
    ''' temperature, 2 for electric power, and 0 for pressure drop and specific consumption. It also
    ''' sets up the base/proposed radio buttons.
    ''' </summary>
    Private Sub InitializeCboUnits()

        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolCompressorCapacity.ComboBox1, CoolingLoad.Unit.BaseUnit, 4, Nothing)
        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolRefrigerationLoadReduction.ComboBox1, CoolingLoad.Unit.BaseUnit, 4, Nothing)

        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolEvaporatorSuperheat.ComboBox1, DeltaTemperature.Unit.BaseUnit, 1, Nothing)

        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolHeatIngress.ComboBox1, DeltaTemperature.Unit.BaseUnit, 1, Nothing)

        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolDischargeTemperature.ComboBox1, Temperature.Unit.BaseUnit, 1, Nothing)

        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolCondenserSubcooling.ComboBox1, DeltaTemperature.Unit.BaseUnit, 1, Nothing)

        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolOilReturnTemperature.ComboBox1, Temperature.Unit.BaseUnit, 1, Nothing)

        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolSuctionPressure.ComboBox1, Pressure.Unit.Baseunit, 4, Nothing)
        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolCondenserPressure.ComboBox1, Pressure.Unit.Baseunit, 4, Nothing)

        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolSaturatedEvaporatorTemperature.ComboBox1, Temperature.Unit.BaseUnit, 1, Nothing)
        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolTemperatureAtCompressorInlet.ComboBox1, Temperature.Unit.BaseUnit, 1, Nothing)
        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolCondensingTemperature.ComboBox1, Temperature.Unit.BaseUnit, 1, Nothing)
        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolEvaporatorPressure.ComboBox1, Pressure.Unit.Baseunit, 4, Nothing)
        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolDischargePressure.ComboBox1, Pressure.Unit.Baseunit, 4, Nothing)

        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolMotorSize.ComboBox1, ElectricPower.Unit.BaseUnit, 2, Nothing)

        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolPressureDropInDischargeLine.ComboBox1, PressureDrop.Unit.Baseunit, 0, Nothing)
        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolPressureDropInSuctionLine.ComboBox1, PressureDrop.Unit.Baseunit, 0, Nothing)

        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolSpecificConsumption.ComboBox1, SpecificConsumptionRefrigeration.Unit.BaseUnit, 0, Nothing)

        ' The radio labels are always read in English, whatever language the form uses elsewhere.
        rbShowBase.Text = ResourcesUtil.GetString(STR_BASE_CASE, LanguageSelection.English)
        ' A case with no equipment gets a disabled radio button, so the user cannot switch to an
        ' empty case.
        If mobjBaseEquip Is Nothing Then rbShowBase.Enabled = False
        rbShowProposed.Text = ResourcesUtil.GetString(STR_PROPOSED_CASE, LanguageSelection.English)
        If mobjProposedEquip Is Nothing Then rbShowProposed.Enabled = False
        ' Base is preferred whenever it exists; otherwise proposed is checked, even when the
        ' proposed equipment is also Nothing.
        If mobjBaseEquip IsNot Nothing Then
            rbShowBase.Checked = True
            showBase = True
        Else
            rbShowProposed.Checked = True
            showBase = False
        End If
    End Sub

    ''' <summary>
    ''' Blanks every field: a SelectedIndex of -1 leaves a combo box with no item selected, and text
    ''' boxes get an empty string. The flag is held True for the whole reset, so these writes are
    ''' marked as display changes rather than user edits.
    ''' </summary>
    Public Sub InitializeControls()

        Dim sEmpty = ""
        mboolIsDisplayingInBase = True
        ' Initialize all to empty string
        cboBaseCompressorType.SelectedIndex = -1
        cboBaseRefrigerant.SelectedIndex = -1
        cboBaseOilCoolingType.SelectedIndex = -1
        cboBaseCalculationMethod.SelectedIndex = -1
        tbBaseIsentropicEfficiency.Text = sEmpty
        tbBaseSpecificConsumption.Text = sEmpty
        tbBaseCompressorCapacity.Text = sEmpty
        tbBaseAverageLoad.Text = sEmpty
        tbBaseOperatingHours.Text = sEmpty
        tbBaseMotorEfficiency.Text = sEmpty
        tbBaseMotorSize.Text = sEmpty
        tbBaseSuctionPressure.Text = sEmpty
        tbBaseEvaporatorSuperheat.Text = sEmpty
        tbBasePressureDropInSuctionLine.Text = sEmpty
        tbBaseHeatIngress.Text = sEmpty
        tbBaseEvaporatorPressure.Text = sEmpty
        txtBaseSaturatedEvaporatorTemp.Text = sEmpty
        tbBaseTemperatureCompressorInlet.Text = sEmpty
        tbBaseCondenserPressure.Text = sEmpty
        txtBaseCondensingTemperature.Text = sEmpty
        tbBasePressureDropInDischargeLine.Text = sEmpty
        tbBaseDischargePressure.Text = sEmpty
        tbBaseDischargeTemperature.Text = sEmpty
        tbBaseCondenserSubcooling.Text = sEmpty
        tbBaseOilReturnTemp.Text = sEmpty
        ' The proposed load-reduction box is cleared along with the base fields, because this form
        ' shows one case through the same controls.
        tbProposedRefrigerationLoadReduction.Text = sEmpty

        mboolIsDisplayingInBase = False
    End Sub

    ''' <summary>
    ''' Enables or disables the same controls that InitializeControls clears, plus the automatic
    ''' calculation button, with the display flag raised during the change.
    ''' </summary>
    Public Sub SetControlsEnableStatus(ByVal IsEnabled As Boolean)
        mboolIsDisplayingInBase = True
        cboBaseCompressorType.Enabled = IsEnabled
        cboBaseRefrigerant.Enabled = IsEnabled
        cboBaseOilCoolingType.Enabled = IsEnabled
        cboBaseCalculationMethod.Enabled = IsEnabled
        tbBaseIsentropicEfficiency.Enabled = IsEnabled
        cmdBaseCalculAuto.Enabled = IsEnabled
        tbBaseSpecificConsumption.Enabled = IsEnabled
        tbBaseCompressorCapacity.Enabled = IsEnabled
        tbBaseMotorSize.Enabled = IsEnabled
        tbBaseAverageLoad.Enabled = IsEnabled
        tbBaseOperatingHours.Enabled = IsEnabled
        tbBaseMotorEfficiency.Enabled = IsEnabled
        tbBaseSuctionPressure.Enabled = IsEnabled
        tbBaseEvaporatorSuperheat.Enabled = IsEnabled
        tbBasePressureDropInSuctionLine.Enabled = IsEnabled
        tbBaseHeatIngress.Enabled = IsEnabled
        tbBaseEvaporatorPressure.Enabled = IsEnabled
        txtBaseSaturatedEvaporatorTemp.Enabled = IsEnabled
        tbBaseTemperatureCompressorInlet.Enabled = IsEnabled
        tbBaseCondenserPressure.Enabled = IsEnabled
        txtBaseCondensingTemperature.Enabled = IsEnabled
        tbBasePressureDropInDischargeLine.Enabled = IsEnabled
        tbBaseDischargePressure.Enabled = IsEnabled
        tbBaseDischargeTemperature.Enabled = IsEnabled
        tbBaseCondenserSubcooling.Enabled = IsEnabled
        tbBaseOilReturnTemp.Enabled = IsEnabled
        ' As in InitializeControls, the proposed load-reduction box follows the same state as the
        ' base fields.
        tbProposedRefrigerationLoadReduction.Enabled = IsEnabled
        mboolIsDisplayingInBase = False
    End Sub

    ''' <summary>
    ''' populate the comboboxes and fields
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Init()

        ' Each list is cleared before it is filled, so calling Init again does not duplicate
        ' entries. Item positions follow the order of the Add calls.
        cboBaseCompressorType.Items.Clear()
        cboBaseCompressorType.Items.Add(BaseFramework.Parser.CompressorTypeToString(BaseFramework.Parser.CompressorType.Reciprocating))
        cboBaseCompressorType.Items.Add(BaseFramework.Parser.CompressorTypeToString(BaseFramework.Parser.CompressorType.SingleScrew))
        cboBaseCompressorType.Items.Add(BaseFramework.Parser.CompressorTypeToString(BaseFramework.Parser.CompressorType.TwinScrew))
        ' Sizes the drop-down of each list after it is filled, so the width can take its entries
        ' into account.
        AdjustDropDownWidth(cboBaseCompressorType)

        cboBaseRefrigerant.Items.Clear()
        ' The refrigerant list is fixed to the entries added here, in this exact order, and each
        ' display text comes from the parser's conversion.
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R11))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R123))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R1234yf))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R12))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R1270))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R124))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R125))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R134a))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R152a))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R22))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R40))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R401A))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R401B))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R401C))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R402A))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R402B))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R403A))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R404A))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R407C))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R410A))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R600a))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R600))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R717))
        AdjustDropDownWidth(cboBaseRefrigerant)

        ' Offers three efficiency calculation methods: isentropic efficiency, specific
        ' consumption, and a method based on motor size.
        cboBaseCalculationMethod.Items.Clear()
        cboBaseCalculationMethod.Items.Add(BaseFramework.Parser.CompressorEfficiencyCalculationToString(BaseFramework.Parser.CompressorEfficiencyCalculation.IsentropicEfficiency))
        cboBaseCalculationMethod.Items.Add(BaseFramework.Parser.CompressorEfficiencyCalculationToString(BaseFramework.Parser.CompressorEfficiencyCalculation.SpecificConsumption))
        cboBaseCalculationMethod.Items.Add(BaseFramework.Parser.CompressorEfficiencyCalculationToString(BaseFramework.Parser.CompressorEfficiencyCalculation.BasedOnMotorSize))
        AdjustDropDownWidth(cboBaseCalculationMethod)

        cboBaseOilCoolingType.Items.Clear()
        cboBaseOilCoolingType.Items.Add(BaseFramework.Parser.OilcoolingTypeToString(BaseFramework.Parser.OilcoolingType.Thermosiphon))
        cboBaseOilCoolingType.Items.Add(BaseFramework.Parser.OilcoolingTypeToString(BaseFramework.Parser.OilcoolingType.ExternalCooler))
        cboBaseOilCoolingType.Items.Add(BaseFramework.Parser.OilcoolingTypeToString(BaseFramework.Parser.OilcoolingType.LiquidInjection))
        AdjustDropDownWidth(cboBaseOilCoolingType)

        ' The form-wide context menu holds a single Copy item, with an English label.
        Dim contextMenu As New ContextMenuStrip()
        contextMenu.Items.Add(ResourcesUtil.GetString(STR_COPY, LanguageSelection.English))
        ' The item is found by index 0 because it is the only item added; its name is set so it
        ' can also be looked up by name.
        contextMenu.Items(0).Name = "cmdCopy"
        Me.ContextMenuStrip = contextMenu
        ' The handler is attached after the menu is assigned to the form; clicking Copy calls
        ' MenuItem_Copy.
        AddHandler contextMenu.Items(0).Click, AddressOf MenuItem_Copy

    End Sub

#End Region ' Methods

End Class
