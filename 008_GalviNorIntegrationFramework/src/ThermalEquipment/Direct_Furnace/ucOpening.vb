' Edits one furnace opening side by side, for a base case and a proposed case, keeping a reference
' to each IDirectFurnaceOpening and writing user input straight back into it. Initialize must run
' first: it stores the controller, fills the three unit combo boxes from the controller's unit
' manager, wires every handler and loads the localized labels. RefreshBase and RefreshProposed
' format an opening's values into the text boxes, in the units the unit manager holds.
' ValidateBase and ValidateProposed parse the text back, using the units selected in the combo
' boxes and storing -1 for unparsable fields, after which ObjectUpdated tells listeners which side
' changed. The shared mboolIsLoading flag stops these paths from triggering each other while code
' is changing text or unit selections.
Imports GalviNor.Util
Imports GalviNor.Util.Collections
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Util.Form
Imports GalviNor.Units

Imports GalviNor.Integration.LanguageResources
Imports Constants = GalviNor.Util.Constants


Namespace ThermalEquipment.Direct_Furnace
''' <summary>
''' Each field exists twice, once per side (the txtBase... and txtProposed... boxes), while the
''' three unit combo boxes and the five help icons are shared by both sides.
''' </summary>
<CLSCompliant(True)> _
Public Class ucOpening
    Inherits System.Windows.Forms.UserControl
    Implements IMultiLangualForm, IDForm(Of IDirectFurnaceOpening)

#Region "Control Labels"
    ''' <summary>
    ''' Resource string IDs passed to ResourcesUtil.GetString with the current language in
    ''' UpdateFormLabels; the STR_TITLE text gets the opening's index appended to it.
    ''' </summary>
    Public Const STR_TITLE As Integer = 10912

    Public Const STR_SURFACE As Integer = 10913
    Public Const STR_TEMPERATURE_INSIDE As Integer = 10914
    Public Const STR_AMBIENT_TEMPERATURE As Integer = 10915
    Public Const STR_FORM_FACTOR As Integer = 10917
    Public Const STR_PERCENTAGE_TIME_OPEN As Integer = 10918
#End Region

#Region "Public Events"
    ''' <summary>
    ''' Raised after a side's opening has been changed from the UI. The OpeningUpdateArgs carry the
    ''' changed opening and True for the proposed side or False for the base side, and the sender
    ''' passed on is the originating control's sender, not this user control.
    ''' </summary>
    Public Event ObjectUpdated As EventHandler(Of OpeningUpdateArgs)
#End Region

#Region "Protected Variables"
    ''' <summary>
    ''' Re-entrancy guard: while it is True, the Refresh methods return at once and the Validating,
    ''' Enter-key and unit-change handlers do nothing, so values that code writes into text boxes or
    ''' combo boxes are not parsed back into the openings or pushed to the unit manager.
    ''' </summary>
    Private mboolIsLoading As Boolean = False

    ''' <summary>
    ''' Edited in place: ValidateBase and ValidateProposed assign parsed values onto these objects,
    ''' so any other holder of the same reference already sees the change before ObjectUpdated is
    ''' raised.
    ''' </summary>
    Private mobjBaseOpening As IDirectFurnaceOpening = Nothing
    Private mobjProposedOpening As IDirectFurnaceOpening = Nothing

    ''' <summary>
    ''' When False, that side's text boxes are disabled and RefreshBase or RefreshProposed blanks
    ''' them instead of showing the object's values.
    ''' </summary>
    Private mboolEnableBase As Boolean = True
    Private mboolEnableProposed As Boolean = True

    ''' <summary>
    ''' Supplies the unit manager, colour theme and help file path; while it is Nothing the Refresh
    ''' methods show designer dummy text and the unit combo boxes stay unfilled.
    ''' </summary>
    Private mobjController As IMinimumUIFormController = Nothing
#End Region

#Region "Public Property"

    ''' <summary>
    ''' Base and Proposed only store the reference; after assigning them the caller must call
    ''' RefreshForm, or the side's Refresh method, for the text boxes to show the new values.
    ''' </summary>
    Public Property Base() As IDirectFurnaceOpening               Implements IDForm(Of IDirectFurnaceOpening).Base
        Get
            Return mobjBaseOpening
        End Get
        Set(ByVal Value As IDirectFurnaceOpening)
            mobjBaseOpening = Value
        End Set
    End Property
    Public Property Proposed() As IDirectFurnaceOpening           Implements IDForm(Of IDirectFurnaceOpening).Proposed
        Get
            Return mobjProposedOpening
        End Get
        Set(ByVal Value As IDirectFurnaceOpening)
            mobjProposedOpening = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting this only stores the reference; units, theme and handlers are set up by Initialize,
    ''' which receives its own controller argument.
    ''' </summary>
    Public Property Controller() As IMinimumUIFormController
        Get
            Return mobjController
        End Get
        Set(ByVal Value As IMinimumUIFormController)
            mobjController = Value
        End Set
    End Property
    ''' <summary>
    ''' The order matters: the flag is stored before RefreshBase runs, because RefreshBase reads
    ''' mboolEnableBase to choose between showing values and clearing the boxes.
    ''' </summary>
    Public Property EnableBase() As Boolean
        Get
            Return mboolEnableBase
        End Get
        Set(ByVal Value As Boolean)
            mboolEnableBase = Value
            SetEnabledBase(Value)
            RefreshBase()
        End Set
    End Property
    ''' <summary>
    ''' Same sequence as EnableBase, applied to the proposed side's boxes and flag.
    ''' </summary>
    Public Property EnableProposed() As Boolean
        Get
            Return mboolEnableProposed
        End Get
        Set(ByVal Value As Boolean)
            mboolEnableProposed = Value
            SetEnabledProposed(Value)
            RefreshProposed()
        End Set
    End Property
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' The default font is assigned after InitializeComponent, so it replaces any font the designer
    ''' code set on this control.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Font = GalviNor.Util.Constants.DEFAULT_FONT
    End Sub

    ''' <summary>
    ''' Call this once before showing data, since a second call would attach every handler again.
    ''' The loading flag stays raised for the whole setup, so a RefreshBase or RefreshProposed
    ''' reached during setup returns early. The unit-change handlers are attached only after
    ''' InitializeCboUnits has chosen the default units, so filling the combos does not write back
    ''' to the unit manager. No data is drawn here; RefreshForm does that.
    ''' </summary>
    Public Sub Initialize(ByVal Controller As IMinimumUIFormController, ByVal Index As Integer)
        mboolIsLoading = True
        mobjController = Controller

        InitializeCboUnits()
        AddEventHandlers()

        If Not mobjController Is Nothing Then
            ChangeRender(mobjController.ColorTheme)
        End If

        UpdateFormLabels()

        mboolIsLoading = False
    End Sub

    ''' <summary>
    ''' Implements IForm.RefreshForm by redrawing both sides; each side decides on its own whether
    ''' to show values, blanks or designer dummies.
    ''' </summary>
    Public Sub RefreshForm() Implements IForm.RefreshForm
        RefreshBase()
        RefreshProposed()
    End Sub
    ''' <summary>
    ''' There are three outcomes. With an opening and the side enabled, the values are formatted in
    ''' the units stored in the unit manager. With no controller and the side enabled, fixed dummy
    ''' text fills the boxes. In every other case, meaning no opening or the side disabled, all five
    ''' boxes are emptied; for example, Base Nothing with a controller set and EnableBase True gives
    ''' five empty boxes.
    ''' </summary>
    Public Sub RefreshBase()
        If mboolIsLoading Then Return
        mboolIsLoading = True

        If mobjBaseOpening Is Nothing Or mboolEnableBase = False Then
            If mobjController Is Nothing And mboolEnableBase = True Then
                'Dummy data for designer
                txtBaseOpening1AmbientTemperature.Text = "1.0"
                txtBaseOpening1FormFactor.Text = "2.0"
                txtBaseOpening1PercentageTimeOpen.Text = "3.0"
                txtBaseOpening1Surface.Text = "4.0"
                txtBaseOpening1TemperatureInside.Text = "5.0"
            Else
                txtBaseOpening1AmbientTemperature.Text = String.Empty
                txtBaseOpening1FormFactor.Text = String.Empty
                txtBaseOpening1PercentageTimeOpen.Text = String.Empty
                txtBaseOpening1Surface.Text = String.Empty
                txtBaseOpening1TemperatureInside.Text = String.Empty

            End If
        Else
            'Formating the output to the user:
            Dim objTemperatureUnit As Temperature.Unit = CType(mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 83), Temperature.Unit)
            ' This branch dereferences the controller, so an opening must not be shown before a
            ' controller is set. Each unit is looked up under the same property ID that
            ' RefreshValidationBase maps to the matching box (83 ambient, 81 surface, 82 inside
            ' temperature), and a Nothing result falls back to the base unit so Value always
            ' receives a unit.
            If objTemperatureUnit Is Nothing Then objTemperatureUnit = Temperature.Unit.BaseUnit

            Dim objSurfaceUnit As Surface.Unit = CType(mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 81), Surface.Unit)
            If objSurfaceUnit Is Nothing Then objSurfaceUnit = Surface.Unit.Baseunit

            Dim objOpeningTemperatureInsideUnit As Temperature.Unit = CType(mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 82), Temperature.Unit)
            If objOpeningTemperatureInsideUnit Is Nothing Then objOpeningTemperatureInsideUnit = Temperature.Unit.BaseUnit


            ' The second FormatNumber argument differs per field: 0 for both temperatures and the
            ' percentage, 1 for the surface and 2 for the form factor. Form factor and percentage
            ' time open have no unit and are formatted as stored.
            txtBaseOpening1AmbientTemperature.Text = UtilModule.FormatNumber(mobjBaseOpening.AmbientTemperature.Value(objTemperatureUnit), 0, Nothing)
            txtBaseOpening1FormFactor.Text = UtilModule.FormatNumber(mobjBaseOpening.FormFactor, 2, Nothing)
            txtBaseOpening1Surface.Text = UtilModule.FormatNumber(mobjBaseOpening.OpeningSurface.Value(objSurfaceUnit), 1, Nothing)
            txtBaseOpening1PercentageTimeOpen.Text = UtilModule.FormatNumber(mobjBaseOpening.PercentageTimeOpen, 0, Nothing)
            txtBaseOpening1TemperatureInside.Text = UtilModule.FormatNumber(mobjBaseOpening.TemperatureInside.Value(objOpeningTemperatureInsideUnit), 0, Nothing)
        End If


        ' Reset once the boxes hold their new text, so later user edits are handled again.
        mboolIsLoading = False
    End Sub
    ''' <summary>
    ''' Mirror of RefreshBase for the proposed boxes, using the same unit-manager lookups, so both
    ''' sides display in the same units.
    ''' </summary>
    Public Sub RefreshProposed()
        If mboolIsLoading Then Return
        mboolIsLoading = True

        If mobjProposedOpening Is Nothing Or mboolEnableProposed = False Then
            If mobjController Is Nothing And mboolEnableProposed = True Then
                'Dummy data for designer
                txtProposedOpening1AmbientTemperature.Text = "1.0"
                txtProposedOpening1FormFactor.Text = "2.0"
                txtProposedOpening1PercentageTimeOpen.Text = "3.0"
                txtProposedOpening1Surface.Text = "4.0"
                txtProposedOpening1TemperatureInside.Text = "5.0"
            Else
                txtProposedOpening1AmbientTemperature.Text = String.Empty
                txtProposedOpening1FormFactor.Text = String.Empty
                txtProposedOpening1PercentageTimeOpen.Text = String.Empty
                txtProposedOpening1Surface.Text = String.Empty
                txtProposedOpening1TemperatureInside.Text = String.Empty
            End If
        Else
            'Formating the output to the user:
            Dim objTemperatureUnit As Temperature.Unit = CType(mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 83), Temperature.Unit)
            If objTemperatureUnit Is Nothing Then objTemperatureUnit = Temperature.Unit.BaseUnit

            Dim objSurfaceUnit As Surface.Unit = CType(mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 81), Surface.Unit)
            If objSurfaceUnit Is Nothing Then objSurfaceUnit = Surface.Unit.Baseunit

            Dim objOpeningTemperatureInsideUnit As Temperature.Unit = CType(mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 82), Temperature.Unit)
            If objOpeningTemperatureInsideUnit Is Nothing Then objOpeningTemperatureInsideUnit = Temperature.Unit.BaseUnit


            ' Same per-field FormatNumber arguments as the base side, so both columns line up in
            ' precision.
            txtProposedOpening1AmbientTemperature.Text = UtilModule.FormatNumber(mobjProposedOpening.AmbientTemperature.Value(objTemperatureUnit), 0, Nothing)
            txtProposedOpening1FormFactor.Text = UtilModule.FormatNumber(mobjProposedOpening.FormFactor, 2, Nothing)
            txtProposedOpening1Surface.Text = UtilModule.FormatNumber(mobjProposedOpening.OpeningSurface.Value(objSurfaceUnit), 1, Nothing)
            txtProposedOpening1PercentageTimeOpen.Text = UtilModule.FormatNumber(mobjProposedOpening.PercentageTimeOpen, 0, Nothing)
            txtProposedOpening1TemperatureInside.Text = UtilModule.FormatNumber(mobjProposedOpening.TemperatureInside.Value(objOpeningTemperatureInsideUnit), 0, Nothing)
        End If

        mboolIsLoading = False
    End Sub

    ''' <summary>
    ''' Parses every base box into the base opening, not only the one just edited, and ignores the
    ''' loading flag. It expects mobjBaseOpening to be set; BaseEquipmentChanged checks this before
    ''' calling. Units come from the combo boxes, which the unit-change handlers keep equal to the
    ''' unit-manager units used for display, so a number is re-read in the unit it was shown in.
    ''' Text that Decimal.TryParse rejects under the current culture, including an empty box, is
    ''' stored as -1; a blank form factor box, for example, sets FormFactor to -1.
    ''' </summary>
    Public Sub ValidateBase()

        Dim objAmbientTemperatureUnit As Temperature.Unit = CType(UcCoolOpening1AmbientTemperature.ComboBox1.SelectedItem, Temperature.Unit)
        If objAmbientTemperatureUnit Is Nothing Then objAmbientTemperatureUnit = Temperature.Unit.BaseUnit
        Dim objOpeningSurfaceUnit As Surface.Unit = CType(UcCoolOpening1Surface.ComboBox1.SelectedItem, Surface.Unit)
        If objOpeningSurfaceUnit Is Nothing Then objOpeningSurfaceUnit = Surface.Unit.Baseunit
        Dim objOpeningTemperatureInsideUnit As Temperature.Unit = CType(UcCoolOpening1TemperatureInside.ComboBox1.SelectedItem, Temperature.Unit)
        If objOpeningTemperatureInsideUnit Is Nothing Then objOpeningTemperatureInsideUnit = Temperature.Unit.BaseUnit

        Dim decValue As Decimal

        If Decimal.TryParse(txtBaseOpening1AmbientTemperature.Text, decValue) Then
            ' Temperature and Surface are rebuilt in the selected unit on each parse; the -1
            ' fallbacks use the constructor without a unit argument.
            mobjBaseOpening.AmbientTemperature = New Temperature(decValue, objAmbientTemperatureUnit)
        Else
            mobjBaseOpening.AmbientTemperature = New Temperature(-1D)
        End If
        If Decimal.TryParse(txtBaseOpening1FormFactor.Text, decValue) Then
            mobjBaseOpening.FormFactor = decValue
        Else
            mobjBaseOpening.FormFactor = -1D
        End If
        If Decimal.TryParse(txtBaseOpening1PercentageTimeOpen.Text, decValue) Then
            mobjBaseOpening.PercentageTimeOpen = decValue
        Else
            mobjBaseOpening.PercentageTimeOpen = -1D
        End If
        If Decimal.TryParse(txtBaseOpening1Surface.Text, decValue) Then
            mobjBaseOpening.OpeningSurface = New Surface(decValue, objOpeningSurfaceUnit)
        Else
            mobjBaseOpening.OpeningSurface = New Surface(-1D)
        End If
        If Decimal.TryParse(txtBaseOpening1TemperatureInside.Text, decValue) Then
            mobjBaseOpening.TemperatureInside = New Temperature(decValue, objOpeningTemperatureInsideUnit)
        Else
            mobjBaseOpening.TemperatureInside = New Temperature(-1D)
        End If

    End Sub
    ''' <summary>
    ''' Same parsing and -1 fallbacks as ValidateBase, reading the same three shared unit combo
    ''' boxes and writing into the proposed opening.
    ''' </summary>
    Public Sub ValidateProposed()

        Dim objAmbientTemperatureUnit As Temperature.Unit = CType(UcCoolOpening1AmbientTemperature.ComboBox1.SelectedItem, Temperature.Unit)
        If objAmbientTemperatureUnit Is Nothing Then objAmbientTemperatureUnit = Temperature.Unit.BaseUnit
        Dim objOpeningSurfaceUnit As Surface.Unit = CType(UcCoolOpening1Surface.ComboBox1.SelectedItem, Surface.Unit)
        If objOpeningSurfaceUnit Is Nothing Then objOpeningSurfaceUnit = Surface.Unit.Baseunit
        Dim objOpeningTemperatureInsideUnit As Temperature.Unit = CType(UcCoolOpening1TemperatureInside.ComboBox1.SelectedItem, Temperature.Unit)
        If objOpeningTemperatureInsideUnit Is Nothing Then objOpeningTemperatureInsideUnit = Temperature.Unit.BaseUnit

        Dim decValue As Decimal

        If Decimal.TryParse(txtProposedOpening1AmbientTemperature.Text, decValue) Then
            mobjProposedOpening.AmbientTemperature = New Temperature(decValue, objAmbientTemperatureUnit)
        Else
            mobjProposedOpening.AmbientTemperature = New Temperature(-1D)
        End If
        If Decimal.TryParse(txtProposedOpening1FormFactor.Text, decValue) Then
            mobjProposedOpening.FormFactor = decValue
        Else
            mobjProposedOpening.FormFactor = -1D
        End If
        If Decimal.TryParse(txtProposedOpening1PercentageTimeOpen.Text, decValue) Then
            mobjProposedOpening.PercentageTimeOpen = decValue
        Else
            mobjProposedOpening.PercentageTimeOpen = -1D
        End If
        If Decimal.TryParse(txtProposedOpening1Surface.Text, decValue) Then
            mobjProposedOpening.OpeningSurface = New Surface(decValue, objOpeningSurfaceUnit)
        Else
            mobjProposedOpening.OpeningSurface = New Surface(-1D)
        End If
        If Decimal.TryParse(txtProposedOpening1TemperatureInside.Text, decValue) Then
            mobjProposedOpening.TemperatureInside = New Temperature(decValue, objOpeningTemperatureInsideUnit)
        Else
            mobjProposedOpening.TemperatureInside = New Temperature(-1D)
        End If

    End Sub
#End Region

#Region "Renders"
    ''' <summary>
    ''' Enables or disables all five base boxes together, then reapplies the colour theme so their
    ''' back colours are recomputed for the new Enabled state; without a controller only the Enabled
    ''' flags change.
    ''' </summary>
    Private Sub SetEnabledBase(ByVal Enabled As Boolean)
        txtBaseOpening1Surface.Enabled = Enabled
        txtBaseOpening1TemperatureInside.Enabled = Enabled
        txtBaseOpening1AmbientTemperature.Enabled = Enabled
        txtBaseOpening1FormFactor.Enabled = Enabled
        txtBaseOpening1PercentageTimeOpen.Enabled = Enabled

        If Not mobjController Is Nothing Then
            ChangeRender(mobjController.ColorTheme)
        End If
    End Sub
    ''' <summary>
    ''' Proposed-side counterpart of SetEnabledBase.
    ''' </summary>
    Private Sub SetEnabledProposed(ByVal Enabled As Boolean)
        txtProposedOpening1Surface.Enabled = Enabled
        txtProposedOpening1TemperatureInside.Enabled = Enabled
        txtProposedOpening1AmbientTemperature.Enabled = Enabled
        txtProposedOpening1FormFactor.Enabled = Enabled
        txtProposedOpening1PercentageTimeOpen.Enabled = Enabled

        If Not mobjController Is Nothing Then
            ChangeRender(mobjController.ColorTheme)
        End If
    End Sub

    ''' <summary>
    ''' Applies the theme's window and fore colours to this control and refreshes the back colour of
    ''' all ten text boxes, whichever side is enabled; it runs from Initialize and after every
    ''' enable change.
    ''' </summary>
    Public Sub ChangeRender(ByVal Theme As GalviNor.Util.Form.ColorThemeType)
        Me.BackColor = ColorTheme.WindowColor(Theme)
        Me.ForeColor = ColorTheme.ForeColor(Theme)

        ColorTheme.RefreshControlBackColor(txtBaseOpening1AmbientTemperature, Theme)
        ColorTheme.RefreshControlBackColor(txtBaseOpening1FormFactor, Theme)
        ColorTheme.RefreshControlBackColor(txtBaseOpening1PercentageTimeOpen, Theme)
        ColorTheme.RefreshControlBackColor(txtBaseOpening1Surface, Theme)
        ColorTheme.RefreshControlBackColor(txtBaseOpening1TemperatureInside, Theme)

        ColorTheme.RefreshControlBackColor(txtProposedOpening1AmbientTemperature, Theme)
        ColorTheme.RefreshControlBackColor(txtProposedOpening1FormFactor, Theme)
        ColorTheme.RefreshControlBackColor(txtProposedOpening1PercentageTimeOpen, Theme)
        ColorTheme.RefreshControlBackColor(txtProposedOpening1Surface, Theme)
        ColorTheme.RefreshControlBackColor(txtProposedOpening1TemperatureInside, Theme)

    End Sub
#End Region

#Region "Add/Remove Event Listeners"
    ''' <summary>
    ''' Wires the same set of handlers for both sides. KeyPress filters characters and commits on
    ''' Enter, Validating commits when focus leaves a box, the help icons get a hand cursor and open
    ''' help, and the three unit combo boxes write their selection to the unit manager.
    ''' </summary>
    Private Overloads Sub AddEventHandlers() Implements IForm.AddEventHandlers
        AddHandler txtBaseOpening1AmbientTemperature.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseOpening1FormFactor.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseOpening1PercentageTimeOpen.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseOpening1Surface.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseOpening1TemperatureInside.KeyPress, AddressOf BaseKey_Pressed

        ' Validating fires when focus leaves a box, so a typed value reaches the opening and
        ' ObjectUpdated even without pressing Enter.
        AddHandler txtBaseOpening1AmbientTemperature.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseOpening1FormFactor.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseOpening1PercentageTimeOpen.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseOpening1Surface.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseOpening1TemperatureInside.Validating, AddressOf BaseEquipmentChanged

        AddHandler txtProposedOpening1AmbientTemperature.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler txtProposedOpening1FormFactor.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler txtProposedOpening1PercentageTimeOpen.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler txtProposedOpening1Surface.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler txtProposedOpening1TemperatureInside.KeyPress, AddressOf ProposedKey_Pressed

        AddHandler txtProposedOpening1AmbientTemperature.Validating, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedOpening1FormFactor.Validating, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedOpening1PercentageTimeOpen.Validating, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedOpening1Surface.Validating, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedOpening1TemperatureInside.Validating, AddressOf ProposedEquipmentChanged

        AddHandler cmdHelpOpening1AmbientTemperature.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpOpening1FormFactor.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpOpening1PercentageTimeOpen.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpOpening1TemperatureInside.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpOpening1Surface.MouseEnter, AddressOf ShowHandCursor

        AddHandler cmdHelpOpening1AmbientTemperature.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpOpening1FormFactor.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpOpening1PercentageTimeOpen.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpOpening1TemperatureInside.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpOpening1Surface.MouseLeave, AddressOf ShowDefaultCursor

        AddHandler cmdHelpOpening1AmbientTemperature.Click, AddressOf ShowHelp
        AddHandler cmdHelpOpening1FormFactor.Click, AddressOf ShowHelp
        AddHandler cmdHelpOpening1PercentageTimeOpen.Click, AddressOf ShowHelp
        AddHandler cmdHelpOpening1TemperatureInside.Click, AddressOf ShowHelp
        AddHandler cmdHelpOpening1Surface.Click, AddressOf ShowHelp

        ' Only three combos are wired because form factor and percentage time open are stored
        ' without units.
        AddHandler UcCoolOpening1AmbientTemperature.ComboBox1.SelectedValueChanged, AddressOf OpeningAmbientTemperature_UnitChanged
        AddHandler UcCoolOpening1Surface.ComboBox1.SelectedValueChanged, AddressOf OpeningSurface_UnitChanged
        AddHandler UcCoolOpening1TemperatureInside.ComboBox1.SelectedValueChanged, AddressOf OpeningTemperatureInside_UnitChanged

    End Sub
    Private Overloads Sub RemoveEventHandlers() Implements IForm.RemoveEventHandlers

    End Sub
#End Region

#Region "Private Function"
    ''' <summary>
    ''' Without a controller nothing is filled and the combos stay empty, so ValidateBase and
    ''' ValidateProposed then fall back to base units because SelectedItem is Nothing. Each combo
    ''' receives its unit family through the base unit and, as the default, the unit the unit
    ''' manager holds under the same property ID the Refresh methods use, so input and display start
    ''' out in the same unit.
    ''' </summary>
    Private Sub InitializeCboUnits()
        If mobjController Is Nothing Then Return

        Dim objTemperatureUnit As Temperature.Unit = CType(mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 83), Temperature.Unit)
        If objTemperatureUnit Is Nothing Then objTemperatureUnit = Temperature.Unit.BaseUnit
        Dim objSurfaceUnit As Surface.Unit = CType(mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 81), Surface.Unit)
        If objSurfaceUnit Is Nothing Then objSurfaceUnit = Surface.Unit.Baseunit
        Dim objOpeningTemperatureInsideUnit As Temperature.Unit = CType(mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 82), Temperature.Unit)
        If objOpeningTemperatureInsideUnit Is Nothing Then objOpeningTemperatureInsideUnit = Temperature.Unit.BaseUnit


        'Sets the available unit and default accordingly
        UnitsHelper.FeedUnitsToComboBox(UcCoolOpening1AmbientTemperature.ComboBox1, Temperature.Unit.BaseUnit, 0, objTemperatureUnit)
        UnitsHelper.FeedUnitsToComboBox(UcCoolOpening1Surface.ComboBox1, Surface.Unit.Baseunit, 0, objSurfaceUnit)
        UnitsHelper.FeedUnitsToComboBox(UcCoolOpening1TemperatureInside.ComboBox1, Temperature.Unit.BaseUnit, 0, objOpeningTemperatureInsideUnit)

    End Sub

    ''' <summary>
    ''' Commits the base side. It is skipped while loading or when there is no base opening.
    ''' Otherwise it parses all five boxes into the opening and raises ObjectUpdated with False as
    ''' the side flag. It is reached both from Validating and from Enter in BaseKey_Pressed.
    ''' </summary>
    Private Sub BaseEquipmentChanged(ByVal sender As Object, ByVal e As EventArgs)
        If (mboolIsLoading) OrElse mobjBaseOpening Is Nothing Then Return

        ValidateBase()
        Dim objArg As OpeningUpdateArgs = New OpeningUpdateArgs(mobjBaseOpening, False)
        RaiseEvent ObjectUpdated(sender, objArg)
    End Sub
    ''' <summary>
    ''' Proposed-side counterpart, which passes True as the second OpeningUpdateArgs argument so
    ''' listeners can tell the sides apart.
    ''' </summary>
    Private Sub ProposedEquipmentChanged(ByVal sender As Object, ByVal e As EventArgs)
        If (mboolIsLoading) OrElse mobjProposedOpening Is Nothing Then Return

        ValidateProposed()
        Dim objArg As OpeningUpdateArgs = New OpeningUpdateArgs(mobjProposedOpening, True)
        RaiseEvent ObjectUpdated(sender, objArg)
    End Sub

    ''' <summary>
    ''' Copies the emissivity and convection coefficient from the EmissivityUpdateArgs into the
    ''' opening that e.IsProposed selects, then raises ObjectUpdated for that side. Nothing happens
    ''' while loading or when that side has no opening, and no text box is touched.
    ''' </summary>
    Private Sub ucEmissivity_ObjectChanged(ByVal sender As Object, ByVal e As EmissivityUpdateArgs)
        If (mboolIsLoading) Then Return

        If e.IsProposed Then
            If mobjProposedOpening Is Nothing Then Return
            mobjProposedOpening.EmissivityEnum = e.MaterialEmissivity
            mobjProposedOpening.ConvectionCoefficient = e.WallConvectionCoefficient

            Dim objArg As OpeningUpdateArgs = New OpeningUpdateArgs(mobjProposedOpening, True)
            RaiseEvent ObjectUpdated(sender, objArg)
        Else
            If mobjBaseOpening Is Nothing Then Return
            mobjBaseOpening.EmissivityEnum = e.MaterialEmissivity
            mobjBaseOpening.ConvectionCoefficient = e.WallConvectionCoefficient

            Dim objArg As OpeningUpdateArgs = New OpeningUpdateArgs(mobjBaseOpening, False)
            RaiseEvent ObjectUpdated(sender, objArg)
        End If
    End Sub

    ''' <summary>
    ''' Enter is marked handled so the text box does not process it, the base side is committed at
    ''' once, and focus moves forward to the next tab stop, searching nested controls and wrapping
    ''' at the end. Any other character that IsValidDigit rejects is marked handled, so it never
    ''' reaches the box.
    ''' </summary>
    Private Sub BaseKey_Pressed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            e.Handled = True
            BaseEquipmentChanged(sender, e)
            If (TypeOf sender Is Control) Then
                Dim ctl As Control = CType(sender, Control)
                Me.SelectNextControl(ctl, True, True, True, True)
            End If
        ElseIf (Not IsValidDigit(e.KeyChar)) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same Enter handling and character filtering as BaseKey_Pressed, but it commits the proposed
    ''' side.
    ''' </summary>
    Private Sub ProposedKey_Pressed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            e.Handled = True
            ProposedEquipmentChanged(sender, e)
            If (TypeOf sender Is Control) Then
                Dim ctl As Control = CType(sender, Control)
                Me.SelectNextControl(ctl, True, True, True, True)
            End If
        ElseIf (Not IsValidDigit(e.KeyChar)) Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' The title takes the base opening's index when that index is above 0, otherwise the proposed
    ''' opening's; if neither is set with a positive index, the title label keeps its current text.
    ''' For example, base Index 0 and proposed Index 2 give the title string followed by "2". The
    ''' five field labels are reloaded for the current language on every call.
    ''' </summary>
    Private Sub UpdateFormLabels() Implements IMultiLangualForm.UpdateFormLabels
        If mobjBaseOpening IsNot Nothing AndAlso mobjBaseOpening.Index > 0 Then
            lblXTitle.Text = ResourcesUtil.GetString(STR_TITLE, LanguageSelection.Current) & UtilModule.FormatNumber(mobjBaseOpening.Index, 0, Nothing)
        ElseIf mobjProposedOpening IsNot Nothing AndAlso mobjProposedOpening.Index > 0 Then
            lblXTitle.Text = ResourcesUtil.GetString(STR_TITLE, LanguageSelection.Current) & UtilModule.FormatNumber(mobjProposedOpening.Index, 0, Nothing)
        End If

        lblXOpening1Surface.Text = ResourcesUtil.GetString(STR_SURFACE, LanguageSelection.Current)
        lblXOpening1TemperatureInside.Text = ResourcesUtil.GetString(STR_TEMPERATURE_INSIDE, LanguageSelection.Current)
        lblXOpening1AmbientTemperature.Text = ResourcesUtil.GetString(STR_AMBIENT_TEMPERATURE, LanguageSelection.Current)
        lblXOpening1FormFactor.Text = ResourcesUtil.GetString(STR_FORM_FACTOR, LanguageSelection.Current)
        lblXOpening1PercentageTimeOpen.Text = ResourcesUtil.GetString(STR_PERCENTAGE_TIME_OPEN, LanguageSelection.Current)


    End Sub

    ''' <summary>
    ''' Ignored while loading or without a controller. The flag is raised only around SetUnitFor and
    ''' dropped before the refreshes, because RefreshBase and RefreshProposed return at once while
    ''' it is True. Storing the new unit first is what makes the refresh show the stored Temperature
    ''' converted through Value(newUnit), instead of reinterpreting the typed number in the new
    ''' unit.
    ''' </summary>
    Private Sub OpeningTemperatureInside_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsLoading Or mobjController Is Nothing Then Return
        mboolIsLoading = True
        Dim objTemperatureUnit As Temperature.Unit = CType(UcCoolOpening1TemperatureInside.ComboBox1.SelectedItem, Temperature.Unit)
        If objTemperatureUnit Is Nothing Then objTemperatureUnit = Temperature.Unit.BaseUnit
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 82, objTemperatureUnit)
        mboolIsLoading = False

        'Refresh data so that the user data get's modified
        If Not mobjBaseOpening Is Nothing Then RefreshBase()
        If Not mobjProposedOpening Is Nothing Then RefreshProposed()

    End Sub
    ''' <summary>
    ''' Same sequence as the inside-temperature handler, applied to the surface combo and its ID 81.
    ''' </summary>
    Private Sub OpeningSurface_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsLoading Or mobjController Is Nothing Then Return
        mboolIsLoading = True
        Dim objSurfaceUnit As Surface.Unit = CType(UcCoolOpening1Surface.ComboBox1.SelectedItem, Surface.Unit)
        If objSurfaceUnit Is Nothing Then objSurfaceUnit = Surface.Unit.Baseunit
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 81, objSurfaceUnit)
        mboolIsLoading = False

        'Refresh data so that the user data get's modified
        If Not mobjBaseOpening Is Nothing Then RefreshBase()
        If Not mobjProposedOpening Is Nothing Then RefreshProposed()

    End Sub
    ''' <summary>
    ''' Ambient-temperature version: the chosen unit is stored under the ID that the Refresh methods
    ''' use for both ambient boxes, so both sides redraw in it.
    ''' </summary>
    Private Sub OpeningAmbientTemperature_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsLoading Or mobjController Is Nothing Then Return
        mboolIsLoading = True
        Dim objTemperatureUnit As Temperature.Unit = CType(UcCoolOpening1AmbientTemperature.ComboBox1.SelectedItem, Temperature.Unit)
        If objTemperatureUnit Is Nothing Then objTemperatureUnit = Temperature.Unit.BaseUnit
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 83, objTemperatureUnit)

        mboolIsLoading = False

        'Refresh data so that the user data get's modified
        If Not mobjBaseOpening Is Nothing Then RefreshBase()
        If Not mobjProposedOpening Is Nothing Then RefreshProposed()

    End Sub

    ''' <summary>
    ''' The cursor is set on the whole user control, not on the icon, and ShowDefaultCursor restores
    ''' it on MouseLeave.
    ''' </summary>
    Private Sub ShowHandCursor(ByVal sender As Object, ByVal e As EventArgs)
        Me.Cursor = Cursors.Hand
    End Sub
    Private Sub ShowDefaultCursor(ByVal sender As Object, ByVal e As EventArgs)
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Opens the help topic named by the sender's Tag when the sender is a PictureBox or
    ''' ucCollapsiblePanel. Any other sender type, a Nothing Tag or an empty tag string returns
    ''' without showing help. The help file path is read from the controller, so a controller must
    ''' be set.
    ''' </summary>
    Private Sub ShowHelp(ByVal sender As Object, ByVal e As EventArgs)
        Dim strTag As String = ""
        Dim strHelpFile As String = ""

        If TypeOf sender Is PictureBox Then
            Dim cbxHelpButton As PictureBox = CType(sender, PictureBox)
            If cbxHelpButton.Tag Is Nothing Then Return
            strTag = cbxHelpButton.Tag.ToString
        ElseIf TypeOf sender Is ucCollapsiblePanel Then
            Dim ucCollapse As ucCollapsiblePanel = CType(sender, ucCollapsiblePanel)
            If ucCollapse.Tag Is Nothing Then Return
            strTag = ucCollapse.Tag.ToString
        End If
        If IsNullOrEmptyString(strTag) Then Return

        strHelpFile = mobjController.HelpFilePath
        Help.ShowHelp(Me, strHelpFile, HelpNavigator.Topic, strTag)

    End Sub

    ''' <summary>
    ''' To be implemented in all ucFrom to add an indication of invalid data.
    ''' 
    ''' It should verify if entrance are valid. </summary>
    ''' <remarks></remarks>
    Public Sub RefreshValidationBase()

        'Set Validate Color
        txtBaseOpening1Surface.ForeColor = Constants.VALID_FORECOLOR
        txtBaseOpening1TemperatureInside.ForeColor = Constants.VALID_FORECOLOR
        txtBaseOpening1AmbientTemperature.ForeColor = Constants.VALID_FORECOLOR
        txtBaseOpening1FormFactor.ForeColor = Constants.VALID_FORECOLOR
        txtBaseOpening1PercentageTimeOpen.ForeColor = Constants.VALID_FORECOLOR


        ' Every box is reset to the valid colour before checking, so a field corrected since the
        ' last call loses its invalid colour; with no opening, all five stay valid-coloured.
        If mobjBaseOpening Is Nothing Then Return

        ' The opening must also implement IValidateEquipment, or this CType throws
        ' InvalidCastException.
        Dim stackValidation As Stack(Of ValidationItem) = CType(mobjBaseOpening, IValidateEquipment).ValidateEquipment("", Nothing)

        Dim valItem As ValidationItem = Nothing
        ' Pops every item until the stack is empty and maps its PropertyID to a box: 81 surface,
        ' 82 inside temperature, 83 ambient temperature, 85 form factor and 86 percentage time
        ' open. Other IDs are ignored, and repeated IDs just recolour the same box.
        While stackValidation.Count > 0
            valItem = stackValidation.Pop
            Select Case valItem.PropertyID
                Case 81
                    txtBaseOpening1Surface.ForeColor = Constants.INVALID_FORECOLOR
                Case 82
                    txtBaseOpening1TemperatureInside.ForeColor = Constants.INVALID_FORECOLOR
                Case 83
                    txtBaseOpening1AmbientTemperature.ForeColor = Constants.INVALID_FORECOLOR
                Case 85
                    txtBaseOpening1FormFactor.ForeColor = Constants.INVALID_FORECOLOR
                Case 86
                    txtBaseOpening1PercentageTimeOpen.ForeColor = Constants.INVALID_FORECOLOR
            End Select
        End While
    End Sub
    ''' <summary>
    ''' Proposed-side counterpart of RefreshValidationBase, with the same colour reset, Nothing
    ''' handling and ID-to-box mapping.
    ''' </summary>
    Public Sub RefreshValidationProposed()
        'Set Validate Color
        txtProposedOpening1Surface.ForeColor = Constants.VALID_FORECOLOR
        txtProposedOpening1TemperatureInside.ForeColor = Constants.VALID_FORECOLOR
        txtProposedOpening1AmbientTemperature.ForeColor = Constants.VALID_FORECOLOR
        txtProposedOpening1FormFactor.ForeColor = Constants.VALID_FORECOLOR
        txtProposedOpening1PercentageTimeOpen.ForeColor = Constants.VALID_FORECOLOR


        If mobjProposedOpening Is Nothing Then Return

        ' As on the base side, the proposed opening must implement IValidateEquipment for this
        ' cast to succeed.
        Dim stackValidation As Stack(Of ValidationItem) = CType(mobjProposedOpening, IValidateEquipment).ValidateEquipment("", Nothing)

        Dim valItem As ValidationItem = Nothing
        While stackValidation.Count > 0
            valItem = stackValidation.Pop
            Select Case valItem.PropertyID
                Case 81
                    txtProposedOpening1Surface.ForeColor = Constants.INVALID_FORECOLOR
                Case 82
                    txtProposedOpening1TemperatureInside.ForeColor = Constants.INVALID_FORECOLOR
                Case 83
                    txtProposedOpening1AmbientTemperature.ForeColor = Constants.INVALID_FORECOLOR
                Case 85
                    txtProposedOpening1FormFactor.ForeColor = Constants.INVALID_FORECOLOR
                Case 86
                    txtProposedOpening1PercentageTimeOpen.ForeColor = Constants.INVALID_FORECOLOR
            End Select
        End While

    End Sub

#End Region
End Class
End Namespace
