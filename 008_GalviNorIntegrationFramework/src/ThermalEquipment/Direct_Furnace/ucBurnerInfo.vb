' Edits one burner's fuel settings for a base case and a proposed case side by side, each held in
' an IBurnerInformation object that the host supplies through Base and Proposed. The host sets the
' controller, calls Initialize once to fill the unit, oxidizer and fuel lists and attach handlers,
' then calls RefreshForm to show the objects in the units stored in the controller's UnitManager.
' User edits flow back through ValidateBase or ValidateProposed, which parse every box of that
' side into the object, and then through ObjectUpdated. The unit combos are shared by both sides:
' a change stores the unit in UnitManager and redraws both sides. The shared mboolIsLoading flag
' keeps programmatic writes to boxes and combos from being handled as user input.
Imports GalviNor.Util
Imports GalviNor.Integration.LanguageResources

Namespace ThermalEquipment.Direct_Furnace
''' <summary>
''' AddEventHandlers, RemoveEventHandlers and RefreshForm implement members of
''' BaseFramework.View.IForm while only IMultiLangualForm is listed in Implements, so
''' IMultiLangualForm inherits IForm and both contracts are met here.
''' </summary>
<System.CLSCompliant(True)> _
Public Class ucBurnerInfo
    Inherits System.Windows.Forms.UserControl
    Implements BaseFramework.View.IMultiLangualForm
    ''' <summary>
    ''' The event carries the index, the changed object and whether it is the proposed case.
    ''' </summary>
    Public Event ObjectUpdated As EventHandler(Of BurnerUpdatedEventArgs)
    ''' <summary>
    ''' Raised only by AbsoluteHumidity_UnitChanged, after both objects have been converted to the
    ''' new unit; the args carry mintIndex and the unit that was chosen.
    ''' </summary>
    Public Event HumidityUpdated As EventHandler(Of HumidityUpdatedEventArgs)
    ''' <summary>
    ''' Raised from either information button, and only when a controller is set; the args are the
    ''' button's own click args.
    ''' </summary>
    Public Event ShowGeneralInformationFuels As EventHandler
    ''' <summary>
    ''' Raised from either preheating button; the BaseProposedEventArgs flag says which side was
    ''' clicked.
    ''' </summary>
    Public Event ShowPreheating As EventHandler(Of BaseFramework.BaseProposedEventArgs)

#Region "constants"
#Region "Language constants"
    ''' <summary>
    ''' Resource ids passed to ResourcesUtil.GetString by UpdateFormLabels; STR_TITLE is also used
    ''' by RefreshBase and RefreshProposed to build the numbered title. Changing a value changes
    ''' which text is shown, not any logic.
    ''' </summary>
    Public Const STR_TITLE As Int32 = 10614
    Public Const STR_FUEL_TYPE As Int32 = 10615
    Public Const STR_FUEL_TEMPERATURE As Int32 = 10616
    Public Const STR_FUEL_OXIDIZER As Int32 = 10617
    Public Const STR_FUEL_O2_PERCENTAGE As Int32 = 10618
    Public Const STR_FUEL_OXIDIZER_TEMPERATURE As Int32 = 10619
    Public Const STR_FUEL_OXIDIZER_PREHEATING As Int32 = 10620
    Public Const STR_FUEL_MASS_RATIO As Int32 = 10621
    Public Const STR_FUEL_BURNER_RATED_POWER As Int32 = 10622
    Public Const STR_FUEL_BURNER_RATED_POWER_PERCENTAGE As Int32 = 10623
    ''' <summary>
    ''' Used only for the humidity label; it is the one id outside the run of fuel ids above.
    ''' </summary>
    Public Const STR_HUMIDITY As Int32 = 11030
#End Region
#End Region

#Region "Variables"
    ''' <summary>
    ''' While True, every change handler returns at once. The flag is set around programmatic
    ''' updates so that filling boxes and combos never counts as user input.
    ''' </summary>
    Private mboolIsLoading As Boolean = False
    ''' <summary>
    ''' ValidateBase writes the parsed values into this object's properties, and ObjectUpdated hands
    ''' on this same reference, so the host sees every change through the object it set. Nothing
    ''' means the base side has no object: its boxes are blanked and nothing is written.
    ''' </summary>
    Private mobjBaseFuelInfo As IBurnerInformation = Nothing
    ''' <summary>
    ''' Kept apart from the base object; only the proposed boxes and handlers read or write it.
    ''' Nothing blanks the proposed side and makes ValidateProposed a no-op.
    ''' </summary>
    Private mobjProposedFuelInfo As IBurnerInformation = Nothing
    ''' <summary>
    ''' Source of UnitManager for every stored unit, of HelpFilePath for help and of ColorTheme for
    ''' colors. InitializeCboUnits and InitializeFossilFuels leave their lists empty while it is
    ''' Nothing.
    ''' </summary>
    Private mobjController As BaseFramework.Controller.IMinimumUIFormController = Nothing
    ''' <summary>
    ''' A value of -1 means no index yet; the title then carries no number.
    ''' </summary>
    Private mintIndex As Integer = -1
    ''' <summary>
    ''' Read by RefreshBase: when False the base boxes are blanked even though Base is set.
    ''' </summary>
    Private mboolEnableBase As Boolean = True
    Private mboolEnableProposed As Boolean = True
    ''' <summary>
    ''' Read only by SetEnableProposed, where it decides whether the proposed rated power percentage
    ''' box is enabled. No base box has such an override.
    ''' </summary>
    Private mboolEnableRatedPowerPercentage As Boolean = True
#End Region

#Region "Properties"
    ''' <summary>
    ''' Setting Base or Proposed does not redraw the panel. Call RefreshForm, RefreshBase or
    ''' RefreshProposed afterwards.
    ''' </summary>
    Public Property Base() As IBurnerInformation
        Get
            Return mobjBaseFuelInfo
        End Get
        Set(ByVal Value As IBurnerInformation)
            mobjBaseFuelInfo = Value
        End Set
    End Property
    Public Property Proposed() As IBurnerInformation
        Get
            Return mobjProposedFuelInfo
        End Get
        Set(ByVal Value As IBurnerInformation)
            mobjProposedFuelInfo = Value
        End Set
    End Property
    ''' <summary>
    ''' Index feeds both the title number and every event args object raised here.
    ''' </summary>
    Public Property Index() As Int32
        Get
            Return mintIndex
        End Get
        Set(ByVal Value As Int32)
            mintIndex = Value
            ' Only the base side refreshes, and that also rewrites the title number. The refresh
            ' is skipped while loading.
            If Not mboolIsLoading Then
                RefreshBase()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting this later does not fill the unit or fuel lists; Initialize fills them from the
    ''' controller it is given, so that controller is the one that decides which lists exist.
    ''' </summary>
    Public Property Controller() As BaseFramework.Controller.IMinimumUIFormController
        Get
            Return mobjController
        End Get
        Set(ByVal Value As BaseFramework.Controller.IMinimumUIFormController)
            mobjController = Value
        End Set
    End Property
    Public Property EnableBase() As Boolean
        Get
            Return mboolEnableBase
        End Get
        Set(ByVal Value As Boolean)
            ' The field is stored first because SetEnableBase reads it back through Me.EnableBase.
            mboolEnableBase = Value
            SetEnableBase(Value)
            ' RefreshBase checks mboolEnableBase itself, so turning the side off blanks its boxes
            ' at once and turning it on refills them from Base.
            RefreshBase()
        End Set
    End Property
    Public Property EnableProposed() As Boolean
        Get
            Return mboolEnableProposed
        End Get
        Set(ByVal Value As Boolean)
            mboolEnableProposed = Value
            SetEnableProposed(Value)
            ' Same order as EnableBase: field, then enabling, then redraw of the proposed side
            ' only.
            RefreshProposed()
        End Set
    End Property
    Public Property EnableRatedPowerPercentage() As Boolean
        Get
            Return mboolEnableRatedPowerPercentage
        End Get
        Set(ByVal Value As Boolean)
            mboolEnableRatedPowerPercentage = Value
            ' The proposed state is re-applied from whether a Proposed object exists, not from
            ' EnableProposed. Setting this property therefore enables the proposed inputs whenever
            ' Proposed is set.
            SetEnableProposed(mobjProposedFuelInfo IsNot Nothing)
        End Set
    End Property
#End Region
#Region "GUI Functions"
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' The default font is applied after InitializeComponent. The title label keeps its
        ' explicitly set bold font.
        Me.Font = Util.Constants.DEFAULT_FONT
    End Sub
    ''' <summary>
    ''' Call this once per instance. AddEventHandlers only adds and RemoveEventHandlers is empty, so
    ''' a second call would attach every handler twice.
    ''' </summary>
    Public Sub Initialize(ByVal Controller As BaseFramework.Controller.IMinimumUIFormController, ByVal FuelNames As List(Of String), ByVal Index As Int32)
        ' The flag is raised first so that any refresh reached during setup returns early, apart
        ' from the title write.
        mboolIsLoading = True
        ' Stored before the list setup because InitializeCboUnits and InitializeFossilFuels both
        ' return without filling anything when the controller is Nothing.
        mobjController = Controller
        ' Written to the field directly rather than through Index, so no RefreshBase runs during
        ' setup.
        mintIndex = Index
        InitializeCboUnits()
        InitializeCboOxidizer()
        InitializeFossilFuels(FuelNames)
        ' Handlers are attached only after every combo is filled, so the selections made while
        ' filling reach no handler of this class.
        AddEventHandlers()
        ' Without a controller no theme is applied and the designer colors stay.
        If mobjController IsNot Nothing Then ChangeRender(mobjController.ColorTheme())
        ' UpdateFormLabels writes the bare title without the burner number. The number appears on
        ' the next RefreshBase or RefreshProposed.
        UpdateFormLabels()
        ' No refresh runs here, so Base and Proposed are not shown until the caller runs
        ' RefreshForm or one of the side refreshes.
        mboolIsLoading = False
    End Sub

    ''' <summary>
    ''' The cursor is set on this whole panel, not on the help picture; ShowDefaultCursor puts it
    ''' back when the mouse leaves.
    ''' </summary>
    Private Sub ShowHandCursor(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.Hand
    End Sub
    Private Sub ShowDefaultCursor(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub ShowHelp(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim aHelpTopic As String = ""
        Dim ahelpPath As String = ""
        If TypeOf sender Is PictureBox Then
            Dim aPictureBox As PictureBox = DirectCast(sender, PictureBox)
            ' The help topic comes from the clicked control's Tag. A missing or empty Tag shows
            ' nothing. Only PictureBoxes are wired to this handler here.
            If aPictureBox.Tag Is Nothing Then Return
            aHelpTopic = aPictureBox.Tag.ToString
        ElseIf TypeOf sender Is BaseFramework.CustomControl.ucCollapsiblePanel Then
            Dim aPanel As BaseFramework.CustomControl.ucCollapsiblePanel = DirectCast(sender, BaseFramework.CustomControl.ucCollapsiblePanel)
            If aPanel.Tag Is Nothing Then Return
            aHelpTopic = aPanel.Tag.ToString
        End If
        ' A sender of any other type leaves the topic as the empty string and ends here too.
        If IsNullOrEmptyString(aHelpTopic) Then Return

        ' Controller must be set by now; HelpFilePath is read without a check.
        ahelpPath = mobjController.HelpFilePath

        ' Opens the help file at the controller's path on the topic named by the Tag text, with
        ' this panel as the parent.
        Help.ShowHelp(Me, ahelpPath, HelpNavigator.Topic, aHelpTopic)

    End Sub

#Region "EventHandlers"

    ''' <summary>
    ''' Runs from Validating on every base text box and from BaseKey_Pressed on Enter. ValidateBase
    ''' reparses all seven base boxes, not only the edited one, so the object in the args reflects
    ''' the whole side as shown.
    ''' </summary>
    Private Sub BaseEquipmentChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Return
        ' Text edits validate without redrawing, so the box keeps the text as typed.
        ValidateBase()

        ' False marks the base case and True the proposed case, in this and every other
        ' BurnerUpdatedEventArgs.
        Dim args As New BurnerUpdatedEventArgs(mintIndex, mobjBaseFuelInfo, False)
        RaiseEvent ObjectUpdated(Me, args)
    End Sub

    ''' <summary>
    ''' With Proposed set to Nothing, ValidateProposed returns at once and the event is still
    ''' raised, carrying Nothing as the object.
    ''' </summary>
    Private Sub ProposedEquipmentChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Return
        ValidateProposed()

        Dim args As New BurnerUpdatedEventArgs(mintIndex, mobjProposedFuelInfo, True)
        RaiseEvent ObjectUpdated(Me, args)
    End Sub

    ''' <summary>
    ''' Any character that IsValidDigit rejects is swallowed by setting Handled, so it never reaches
    ''' the box; which characters count as valid is decided there, not here.
    ''' </summary>
    Private Sub BaseKey_Pressed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(Keys.Enter) Then
            e.Handled = True
            ' Enter commits at once, because Validating only fires when focus leaves. Moving focus
            ' next then fires that box's Validating too, so one Enter can raise ObjectUpdated
            ' twice.
            BaseEquipmentChanged(sender, e)
            If TypeOf sender Is Windows.Forms.Control Then
                Dim tempcontrol As Windows.Forms.Control
                tempcontrol = DirectCast(sender, Windows.Forms.Control)
                ' Moves focus as Tab would: forward, tab stops only, into nested controls, and
                ' wrapping from the last control back to the first.
                Me.SelectNextControl(tempcontrol, True, True, True, True)
            End If
        ElseIf Not IsValidDigit(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same as BaseKey_Pressed, but Enter commits the proposed side only.
    ''' </summary>
    Private Sub ProposedKey_Pressed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(Keys.Enter) Then
            e.Handled = True
            ProposedEquipmentChanged(sender, e)
            If TypeOf sender Is Windows.Forms.Control Then
                Dim tempcontrol As Windows.Forms.Control
                tempcontrol = DirectCast(sender, Windows.Forms.Control)
                Me.SelectNextControl(tempcontrol, True, True, True, True)
            End If
        ElseIf Not IsValidDigit(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Runs when the rated power unit combo changes. No model value is touched: the quantity stays
    ''' in the object and the refresh re-expresses it through RatedPower.Value in the new unit, so
    ''' only the displayed figure and its unit change.
    ''' </summary>
    Private Sub Fuel1BurnerRatedPower_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Or mobjController Is Nothing Then Return
        ' The flag is raised only around SetUnitFor and dropped before the refreshes. RefreshBase
        ' and RefreshProposed return at once while it is set, so moving the reset below them would
        ' leave the boxes showing numbers in the old unit.
        mboolIsLoading = True
        Dim aUnit As Units.HeatLoad.Unit = DirectCast(UcCoolFuel1BurnersRatedPower.ComboBox1.SelectedItem, Units.HeatLoad.Unit)
        ' An empty selection is stored as the base unit.
        If aUnit Is Nothing Then aUnit = Units.HeatLoad.Unit.BaseUnit
        ' Stored under DIRECTFURNANCE and the property id, the same key that InitializeCboUnits,
        ' RefreshBase and RefreshProposed read back.
        mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.FuelBurnerRatedPower, aUnit)
        mboolIsLoading = False
        ' One unit combo serves both sides, so both are redrawn; a side without an object is
        ' skipped.
        If mobjBaseFuelInfo IsNot Nothing Then
            RefreshBase()
        End If
        If mobjProposedFuelInfo IsNot Nothing Then
            RefreshProposed()
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as the rated power handler, for the oxidizer temperature combo and key.
    ''' </summary>
    Private Sub Fuel1OxidizerTemperature_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Or mobjController Is Nothing Then Return
        mboolIsLoading = True
        Dim aUnit As Units.Temperature.Unit = DirectCast(UcCoolFuel1OxidizerTemperature.ComboBox1.SelectedItem, Units.Temperature.Unit)
        If aUnit Is Nothing Then aUnit = Units.Temperature.Unit.BaseUnit
        mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.FuelOxidizerTemperature, aUnit)
        mboolIsLoading = False
        If mobjBaseFuelInfo IsNot Nothing Then
            RefreshBase()
        End If
        If mobjProposedFuelInfo IsNot Nothing Then
            RefreshProposed()
        End If
    End Sub
    ''' <summary>
    ''' Same pattern again, for the fuel temperature combo and key.
    ''' </summary>
    Private Sub Fuel1Temperature_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Or mobjController Is Nothing Then Return
        mboolIsLoading = True
        Dim aUnit As Units.Temperature.Unit = DirectCast(UcCoolFuel1Temperature.ComboBox1.SelectedItem, Units.Temperature.Unit)
        If aUnit Is Nothing Then aUnit = Units.Temperature.Unit.BaseUnit
        mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.FuelTemperature, aUnit)
        mboolIsLoading = False
        If mobjBaseFuelInfo IsNot Nothing Then
            RefreshBase()
        End If
        If mobjProposedFuelInfo IsNot Nothing Then
            RefreshProposed()
        End If
    End Sub
#End Region
#Region "Combobox functions"
    ''' <summary>
    ''' Each unit is read from UnitManager and falls back to its family's base unit when nothing is
    ''' stored. FeedUnitsToComboBox then gets the combo, the family's base unit, 0 and the unit to
    ''' select, so the stored choice shows as selected.
    ''' </summary>
    Private Sub InitializeCboUnits()
        ' Without a controller the unit combos stay empty, and every unit read later falls back to
        ' the base unit.
        If mobjController Is Nothing Then Exit Sub

        'adding possible units and set selected values
        Dim objTempUnit As Units.Temperature.Unit = DirectCast(mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.FuelTemperature), Units.Temperature.Unit)
        If objTempUnit Is Nothing Then objTempUnit = Units.Temperature.Unit.BaseUnit
        Dim objOxidizerTempUnit As Units.Temperature.Unit = DirectCast(mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.FuelOxidizerTemperature), Units.Temperature.Unit)
        If objOxidizerTempUnit Is Nothing Then objOxidizerTempUnit = Units.Temperature.Unit.BaseUnit
        Dim objPressureUnit As Units.Pressure.Unit = DirectCast(mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.FuelOxidizerPressure), Units.Pressure.Unit)
        If objPressureUnit Is Nothing Then objPressureUnit = Units.Pressure.Unit.Baseunit
        Dim objBurnerRatedPowerPerUnit As Units.HeatLoad.Unit = DirectCast(mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.FuelBurnerRatedPower), Units.HeatLoad.Unit)
        If objBurnerRatedPowerPerUnit Is Nothing Then objBurnerRatedPowerPerUnit = Units.HeatLoad.Unit.BaseUnit
        Dim objO2PercentageUnit As Units.DryWet.Unit = CType(mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.FuelO2Percentage), Units.DryWet.Unit)
        If objO2PercentageUnit Is Nothing Then objO2PercentageUnit = CType(Units.DryWet.Unit.BaseUnit, Units.DryWet.Unit)
        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolFuel1Temperature.ComboBox1, Units.Temperature.Unit.BaseUnit, 0, objTempUnit)
        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolFuel1OxidizerTemperature.ComboBox1, Units.Temperature.Unit.BaseUnit, 0, objOxidizerTempUnit)
        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolFuel1BurnersRatedPower.ComboBox1, Units.HeatLoad.Unit.BaseUnit, 0, objBurnerRatedPowerPerUnit)
        ' The O2 combo gets no SelectedValueChanged handler, so its choice is not stored in
        ' UnitManager and is only read when a value is validated.
        BaseFramework.UnitsHelper.FeedUnitsToComboBox(UcCoolFuel1O2Percentage.ComboBox1, Units.DryWet.Unit.BaseUnit, 0, objO2PercentageUnit)

        ' Read without a cast; the humidity combo is filled through the AirSteam humidity library
        ' rather than UnitsHelper.
        Dim objAbsoluteHumidityUnit As AirSteam.Units.Humidity.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.FuelHumidity)
        If objAbsoluteHumidityUnit Is Nothing Then objAbsoluteHumidityUnit = AirSteam.Units.Humidity.Unit.BaseUnit
        AirSteam.Units.HumidityLibrary.FeedHumidityToCombobox(UcCoolFuel1AbsoluteHumidityUnit.ComboBox1, 0, objAbsoluteHumidityUnit)

    End Sub

    ''' <summary>
    ''' Text boxes commit on Validating or on Enter; unit combos go to their UnitChanged handlers;
    ''' fuel type and oxidizer combos go to the Cbo handlers; buttons and help pictures only raise
    ''' events, open help or change the cursor.
    ''' </summary>
    Private Sub AddEventHandlers() Implements BaseFramework.View.IForm.AddEventHandlers
        '***********************************base fuel textboxes
        AddHandler Me.txtBaseFuel1AbsoluteHumidity.Validating, AddressOf BaseEquipmentChanged
        ' Validating passes CancelEventArgs, but the handler never sets Cancel, so focus always
        ' leaves the box whether or not the value is valid.
        AddHandler Me.txtBaseFuel1BurnersRatedPower.Validating, AddressOf BaseEquipmentChanged
        AddHandler Me.txtBaseFuel1O2Percentage.Validating, AddressOf BaseEquipmentChanged
        AddHandler Me.txtBaseFuel1OxidizerTemperature.Validating, AddressOf BaseEquipmentChanged
        AddHandler Me.txtBaseFuel1Temperature.Validating, AddressOf BaseEquipmentChanged
        AddHandler Me.txtBaseFuel1RatedPowerPercentage.Validating, AddressOf BaseEquipmentChanged
        AddHandler Me.txtBaseFuel1MassRatio.Validating, AddressOf BaseEquipmentChanged
        ' Every text box on this side filters its keys, the humidity box included.
        AddHandler Me.txtBaseFuel1AbsoluteHumidity.KeyPress, AddressOf BaseKey_Pressed
        AddHandler Me.txtBaseFuel1BurnersRatedPower.KeyPress, AddressOf BaseKey_Pressed
        AddHandler Me.txtBaseFuel1O2Percentage.KeyPress, AddressOf BaseKey_Pressed
        AddHandler Me.txtBaseFuel1OxidizerTemperature.KeyPress, AddressOf BaseKey_Pressed
        AddHandler Me.txtBaseFuel1Temperature.KeyPress, AddressOf BaseKey_Pressed
        AddHandler Me.txtBaseFuel1MassRatio.KeyPress, AddressOf BaseKey_Pressed
        AddHandler Me.txtBaseFuel1RatedPowerPercentage.KeyPress, AddressOf BaseKey_Pressed
        '***********************************proposed fuel textboxes
        AddHandler Me.txtProposedFuel1AbsoluteHumidity.Validating, AddressOf ProposedEquipmentChanged
        AddHandler Me.txtProposedFuel1BurnersRatedPower.Validating, AddressOf ProposedEquipmentChanged
        AddHandler Me.txtProposedFuel1O2Percentage.Validating, AddressOf ProposedEquipmentChanged
        AddHandler Me.txtProposedFuel1OxidizerTemperature.Validating, AddressOf ProposedEquipmentChanged
        AddHandler Me.txtProposedFuel1Temperature.Validating, AddressOf ProposedEquipmentChanged
        AddHandler Me.txtProposedFuel1RatedPowerPercentage.Validating, AddressOf ProposedEquipmentChanged
        AddHandler Me.txtProposedFuel1MassRatio.Validating, AddressOf ProposedEquipmentChanged
        AddHandler Me.txtProposedFuel1AbsoluteHumidity.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler Me.txtProposedFuel1BurnersRatedPower.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler Me.txtProposedFuel1O2Percentage.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler Me.txtProposedFuel1OxidizerTemperature.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler Me.txtProposedFuel1Temperature.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler Me.txtProposedFuel1RatedPowerPercentage.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler Me.txtProposedFuel1MassRatio.KeyPress, AddressOf ProposedKey_Pressed

        '***********************************events for combobox
        '********************************************************************unitchanged
        'fuel
        AddHandler Me.UcCoolFuel1BurnersRatedPower.ComboBox1.SelectedValueChanged, AddressOf Fuel1BurnerRatedPower_UnitChanged
        AddHandler Me.UcCoolFuel1OxidizerTemperature.ComboBox1.SelectedValueChanged, AddressOf Fuel1OxidizerTemperature_UnitChanged
        AddHandler Me.UcCoolFuel1Temperature.ComboBox1.SelectedValueChanged, AddressOf Fuel1Temperature_UnitChanged
        '***********************************************************************fuel changed
        'fuel1
        AddHandler Me.cboBaseFuel1Oxidizer.SelectedValueChanged, AddressOf BaseCboEquipmentChanged
        AddHandler Me.cboBaseFuel1Type.SelectedValueChanged, AddressOf BaseCboEquipmentChanged
        AddHandler Me.cboProposedFuel1Oxidizer.SelectedValueChanged, AddressOf ProposedCboEquipmentchanged
        AddHandler Me.cboProposedFuel1Type.SelectedValueChanged, AddressOf ProposedCboEquipmentchanged
        ' Both information buttons share one handler; the button is passed on as sender.
        AddHandler Me.cmdBaseFuel1Information.Click, AddressOf ShowFuelInfo
        AddHandler Me.cmdProposedFuel1Information.Click, AddressOf ShowFuelInfo
        '***********************************************************************unitchanged
        AddHandler UcCoolFuel1AbsoluteHumidityUnit.ComboBox1.SelectedValueChanged, AddressOf AbsoluteHumidity_UnitChanged
        '***********************************help events
        'Help Events
        AddHandler cmdHelpFuel1Temperature.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpFuel1FuelType.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpFuel1O2Percentage.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpFuel1AbsoluteHumidity.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpFuel1MassRatioOxidizer.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpFuel1OxidizerPreheating.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpFuel1OxidizerTemperature.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpFuel1OxidizerType.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpFuel1BurnerRatedPower.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpFuel1BurnerRatedPowerPercentage.MouseEnter, AddressOf ShowHandCursor
        '************************************
        AddHandler cmdHelpFuel1Temperature.Click, AddressOf ShowHelp
        AddHandler cmdHelpFuel1FuelType.Click, AddressOf ShowHelp
        AddHandler cmdHelpFuel1O2Percentage.Click, AddressOf ShowHelp
        AddHandler cmdHelpFuel1AbsoluteHumidity.Click, AddressOf ShowHelp
        AddHandler cmdHelpFuel1MassRatioOxidizer.Click, AddressOf ShowHelp
        AddHandler cmdHelpFuel1OxidizerPreheating.Click, AddressOf ShowHelp
        AddHandler cmdHelpFuel1OxidizerTemperature.Click, AddressOf ShowHelp
        AddHandler cmdHelpFuel1OxidizerType.Click, AddressOf ShowHelp
        AddHandler cmdHelpFuel1BurnerRatedPower.Click, AddressOf ShowHelp
        AddHandler cmdHelpFuel1BurnerRatedPowerPercentage.Click, AddressOf ShowHelp
        '******************************
        AddHandler cmdHelpFuel1Temperature.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpFuel1FuelType.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpFuel1O2Percentage.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpFuel1AbsoluteHumidity.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpFuel1MassRatioOxidizer.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpFuel1OxidizerPreheating.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpFuel1OxidizerTemperature.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpFuel1OxidizerType.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpFuel1BurnerRatedPower.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpFuel1BurnerRatedPowerPercentage.MouseLeave, AddressOf ShowDefaultCursor

        'Mouse Wheel 
        AddHandler cboBaseFuel1Oxidizer.MouseWheel, AddressOf Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel
        AddHandler cboBaseFuel1Type.MouseWheel, AddressOf Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel
        AddHandler cboProposedFuel1Oxidizer.MouseWheel, AddressOf Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel
        AddHandler cboProposedFuel1Type.MouseWheel, AddressOf Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel

        ' Both preheating buttons share one handler, which tells them apart by comparing the
        ' sender.
        AddHandler cmdBaseCombustionAirPreheating.Click, AddressOf OnPreheatingClick
        AddHandler cmdProposedCombustionAirPreheating.Click, AddressOf OnPreheatingClick

    End Sub
    Private Sub RemoveEventHandlers() Implements BaseFramework.View.IForm.RemoveEventHandlers
    End Sub
    ''' <summary>
    ''' Runs whether or not a controller is set, unlike the fuel and unit lists.
    ''' </summary>
    Private Sub InitializeCboOxidizer()
        DirectFurnaceEnumFunctions.FeedOxidizerToCombobox(cboBaseFuel1Oxidizer)
        DirectFurnaceEnumFunctions.FeedOxidizerToCombobox(cboProposedFuel1Oxidizer)
    End Sub
    Private Sub ShowFuelInfo(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The sender stays the clicked button, so a listener tells base from proposed by comparing
        ' it.
        If mobjController IsNot Nothing Then RaiseEvent ShowGeneralInformationFuels(sender, e)
    End Sub
    Private Sub BaseCboEquipmentChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Return
        ValidateBase()
        ' Unlike text edits, a combo change redraws this side after validating, so every field is
        ' reformatted in the current units.
        RefreshBase()

        Dim args As New BurnerUpdatedEventArgs(mintIndex, mobjBaseFuelInfo, False)
        RaiseEvent ObjectUpdated(Me, args)
    End Sub
    ''' <summary>
    ''' Mirror of BaseCboEquipmentChanged for the proposed combos, raising the event with True.
    ''' </summary>
    Private Sub ProposedCboEquipmentchanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Return
        ValidateProposed()
        RefreshProposed()

        Dim args As New BurnerUpdatedEventArgs(mintIndex, mobjProposedFuelInfo, True)
        RaiseEvent ObjectUpdated(Me, args)
    End Sub

    ''' <summary>
    ''' Order matters: the unit is stored first, then both objects are converted by
    ''' UpdateHumidityUnit, then HumidityUpdated is raised, then both sides are redrawn from
    ''' UnitManager and finally ObjectUpdated is raised again per side.
    ''' </summary>
    Private Sub AbsoluteHumidity_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub
        mboolIsLoading = True
        Dim aUnit As AirSteam.Units.Humidity.Unit = DirectCast(UcCoolFuel1AbsoluteHumidityUnit.ComboBox1.SelectedItem, AirSteam.Units.Humidity.Unit)
        If aUnit Is Nothing Then aUnit = AirSteam.Units.Humidity.Unit.BaseUnit
        ' Controller must be set: UnitManager is read here without a check.
        mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.FuelHumidity, aUnit)
        mboolIsLoading = False
        ' UpdateHumidityUnit already raises ObjectUpdated for each side present. The block below
        ' raises it again after the refresh, so listeners get two updates per unit change.
        UpdateHumidityUnit(aUnit)

        ' Raised after the objects already hold humidity in the new unit, so a listener reading
        ' them sees the converted values.
        Dim objEvent As New HumidityUpdatedEventArgs(mintIndex, aUnit)
        ' The sender passed on is the unit combo box, not this panel.
        RaiseEvent HumidityUpdated(sender, objEvent)

        ' The redraw reads the unit just stored in UnitManager, so every box and combo of each
        ' side is put in line with it.
        If mobjBaseFuelInfo IsNot Nothing Then
            RefreshBase()
        End If
        If mobjProposedFuelInfo IsNot Nothing Then
            RefreshProposed()
        End If

        Dim beventArgs As BurnerUpdatedEventArgs = Nothing
        If mobjBaseFuelInfo IsNot Nothing Then
            beventArgs = New BurnerUpdatedEventArgs(mintIndex, mobjBaseFuelInfo, False)
            RaiseEvent ObjectUpdated(Me, beventArgs)
        End If
        If mobjProposedFuelInfo IsNot Nothing Then
            beventArgs = New BurnerUpdatedEventArgs(mintIndex, mobjProposedFuelInfo, True)
            RaiseEvent ObjectUpdated(Me, beventArgs)
        End If
    End Sub
    ''' <summary>
    ''' Public, so a host can push a humidity unit into this panel. It writes neither UnitManager
    ''' nor the humidity combo; AbsoluteHumidity_UnitChanged sets UnitManager before calling here,
    ''' and a later refresh sets the combo from UnitManager.
    ''' </summary>
    Public Sub UpdateHumidityUnit(ByVal Value As AirSteam.Units.Humidity.Unit)
        ' On exit the flag is always False, whatever it was on entry. Calling this from inside a
        ' loading section ends that section early.
        mboolIsLoading = True
        If mobjBaseFuelInfo IsNot Nothing Then
            ' The stored humidity is re-expressed in the new unit against the current oxidizer
            ' temperature. The quantity stays the same; only the unit it is held in changes.
            mobjBaseFuelInfo.Humidity = New AirSteam.Units.Humidity(mobjBaseFuelInfo.Humidity.Value(Value), Value, mobjBaseFuelInfo.OxidizerTemperature)
            ' Shown with the unit's own DecimalPrecisionBonus as the number of decimals, so the
            ' precision follows the chosen unit.
            Me.txtBaseFuel1AbsoluteHumidity.Text = FormatNumber(mobjBaseFuelInfo.Humidity.Value(Value), Value.DecimalPrecisionBonus, Nothing)

            Dim objEventArgs As New BurnerUpdatedEventArgs(mintIndex, mobjBaseFuelInfo, False)
            RaiseEvent ObjectUpdated(Me, objEventArgs)
        End If
        If mobjProposedFuelInfo IsNot Nothing Then
            ' Same conversion for the proposed object, anchored to its own oxidizer temperature
            ' rather than the base one.
            mobjProposedFuelInfo.Humidity = New AirSteam.Units.Humidity(mobjProposedFuelInfo.Humidity.Value(Value), Value, mobjProposedFuelInfo.OxidizerTemperature)
            Me.txtProposedFuel1AbsoluteHumidity.Text = FormatNumber(mobjProposedFuelInfo.Humidity.Value(Value), Value.DecimalPrecisionBonus, Nothing)

            ' Each side present raises its own ObjectUpdated, base before proposed.
            Dim objEventArgs As New BurnerUpdatedEventArgs(mintIndex, mobjProposedFuelInfo, True)
            RaiseEvent ObjectUpdated(Me, objEventArgs)
        End If
        mboolIsLoading = False
    End Sub
    ''' <summary>
    ''' Public, so the list can be filled again after setup. Both lists are cleared first, so a
    ''' repeated call replaces the names instead of adding them twice; the next refresh reselects
    ''' each side's fuel by name.
    ''' </summary>
    Public Sub InitializeFossilFuels(ByVal FuelNames As List(Of String))
        ' Without a controller both fuel lists stay empty, so SearchFuel later gets no selection.
        If mobjController Is Nothing Then Return
        Me.cboBaseFuel1Type.Items.Clear()
        Me.cboProposedFuel1Type.Items.Clear()
        ' The same names go into both lists in the same order. SearchFuel looks fuels up by this
        ' text.
        For Each TempFuel As String In FuelNames
            Me.cboBaseFuel1Type.Items.Add(TempFuel)
            Me.cboProposedFuel1Type.Items.Add(TempFuel)
        Next
        AdjustDropDownWidth(cboBaseFuel1Type)
        AdjustDropDownWidth(cboProposedFuel1Type)
    End Sub
#End Region

    ''' <summary>
    ''' Each half checks the loading flag on its own, so a call made while loading only rewrites the
    ''' title.
    ''' </summary>
    Public Sub RefreshForm() Implements BaseFramework.View.IForm.RefreshForm
        RefreshBase()
        RefreshProposed()
    End Sub
    Public Sub RefreshBase()
        If mintIndex > -1 Then
            ' The title counts from 1: Index 0 shows the title text followed by "1", and Index 2
            ' shows "3". This runs before the loading check, so the number is written even
            ' mid-load.
            lblXTitle.Text = ResourcesUtil.GetString(STR_TITLE) & " " & FormatNumber(CDec(mintIndex + 1), 0, Nothing)
        End If
        If mboolIsLoading Then Return
        ' Held for the whole redraw, so setting SelectedItem on the type and oxidizer combos does
        ' not run the Cbo handlers and validate the side back from half-filled boxes.
        mboolIsLoading = True
        ' A disabled side is blanked even when an object is set; the object itself is left
        ' untouched.
        If mobjBaseFuelInfo Is Nothing Or mboolEnableBase = False Then
            ' Without a controller the boxes get fixed sample numbers. They never reach a model:
            ' this branch runs only when Base is Nothing, and ValidateBase returns early in that
            ' case.
            If mobjController Is Nothing And mboolEnableBase Then
                Me.txtBaseFuel1AbsoluteHumidity.Text = "1.0"
                Me.txtBaseFuel1BurnersRatedPower.Text = "2.0"
                Me.txtBaseFuel1O2Percentage.Text = "3.0"
                Me.txtBaseFuel1OxidizerTemperature.Text = "5.0"
                Me.txtBaseFuel1MassRatio.Text = "6.0"
                Me.txtBaseFuel1RatedPowerPercentage.Text = "7.0"
                Me.txtBaseFuel1Temperature.Text = "8.0"
                Me.cboBaseFuel1Oxidizer.SelectedItem = "9.0"
                Me.cboBaseFuel1Type.SelectedItem = Nothing
            Else
                Me.txtBaseFuel1AbsoluteHumidity.Text = ""
                Me.txtBaseFuel1BurnersRatedPower.Text = ""
                Me.txtBaseFuel1O2Percentage.Text = ""
                Me.txtBaseFuel1OxidizerTemperature.Text = ""
                Me.txtBaseFuel1MassRatio.Text = ""
                Me.txtBaseFuel1RatedPowerPercentage.Text = ""
                Me.txtBaseFuel1Temperature.Text = ""
                Me.cboBaseFuel1Oxidizer.SelectedItem = ""
                Me.cboBaseFuel1Type.SelectedItem = Nothing
                Me.cboBaseFuel1Oxidizer.SelectedItem = Nothing
            End If
        Else
            'UPDATE UNITS
            Dim objUnit As Units.Temperature.Unit = DirectCast(mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.FuelTemperature), Units.Temperature.Unit)
            If objUnit Is Nothing Then objUnit = Units.Temperature.Unit.BaseUnit
            ' A unit is assigned only when it differs from the current selection, so an unchanged
            ' combo raises no selection event.
            If Not Me.UcCoolFuel1Temperature.ComboBox1.SelectedItem.Equals(objUnit) Then
                mboolIsLoading = True
                Me.UcCoolFuel1Temperature.ComboBox1.SelectedItem = objUnit
                mboolIsLoading = False
            End If
            Dim objOxidizerTempUnit As Units.Temperature.Unit = DirectCast(mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.FuelOxidizerTemperature), Units.Temperature.Unit)
            If objOxidizerTempUnit Is Nothing Then objOxidizerTempUnit = Units.Temperature.Unit.BaseUnit
            If Not Me.UcCoolFuel1OxidizerTemperature.ComboBox1.SelectedItem.Equals(objOxidizerTempUnit) Then
                mboolIsLoading = True
                Me.UcCoolFuel1OxidizerTemperature.ComboBox1.SelectedItem = objOxidizerTempUnit
                mboolIsLoading = False
            End If
            Dim objRatedPowerUnit As Units.HeatLoad.Unit = DirectCast(mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.FuelBurnerRatedPower), Units.HeatLoad.Unit)
            If objRatedPowerUnit Is Nothing Then objRatedPowerUnit = Units.HeatLoad.Unit.BaseUnit
            If Not Me.UcCoolFuel1BurnersRatedPower.ComboBox1.SelectedItem.Equals(objRatedPowerUnit) Then
                mboolIsLoading = True
                Me.UcCoolFuel1BurnersRatedPower.ComboBox1.SelectedItem = objRatedPowerUnit
                mboolIsLoading = False
            End If
            Dim objAbsoluteHumidity As AirSteam.Units.Humidity.Unit = DirectCast(mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.FuelHumidity), AirSteam.Units.Humidity.Unit)
            If objAbsoluteHumidity Is Nothing Then objAbsoluteHumidity = AirSteam.Units.Humidity.Unit.BaseUnit
            If Not Me.UcCoolFuel1AbsoluteHumidityUnit.ComboBox1.SelectedItem.Equals(objAbsoluteHumidity) Then
                mboolIsLoading = True
                Me.UcCoolFuel1AbsoluteHumidityUnit.ComboBox1.SelectedItem = objAbsoluteHumidity
                mboolIsLoading = False
            End If

            'UPDATE VALUES
            Me.txtBaseFuel1AbsoluteHumidity.Text = FormatNumber(mobjBaseFuelInfo.Humidity.Value(objAbsoluteHumidity), objAbsoluteHumidity.DecimalPrecisionBonus, Nothing)
            ' Precision on display is 2 decimals for rated power, mass ratio and rated power
            ' percentage, 1 for O2, 0 for temperatures, and per unit for humidity. A later
            ' Validating on a box stores the displayed digits, not the unrounded figure.
            Me.txtBaseFuel1BurnersRatedPower.Text = FormatNumber(mobjBaseFuelInfo.RatedPower.Value(objRatedPowerUnit), 2, Nothing)
            ' O2 goes through Units.UnitUtil.FormatNumber with the DryWet object itself rather
            ' than a Value call in a unit, unlike the fields around it.
            Me.txtBaseFuel1O2Percentage.Text = Units.UnitUtil.FormatNumber(mobjBaseFuelInfo.O2Percentage, 1, Nothing)
            Me.txtBaseFuel1OxidizerTemperature.Text = FormatNumber(mobjBaseFuelInfo.OxidizerTemperature.Value(objOxidizerTempUnit), 0, Nothing)
            Me.txtBaseFuel1MassRatio.Text = FormatNumber(mobjBaseFuelInfo.MassRatio, 2, Nothing)
            Me.txtBaseFuel1RatedPowerPercentage.Text = FormatNumber(mobjBaseFuelInfo.RatedPowerPercentage, 2, Nothing)
            Me.txtBaseFuel1Temperature.Text = FormatNumber(mobjBaseFuelInfo.FuelTemperature.Value(objUnit), 0, Nothing)
            ' Selected by the fuel's Name text, which is matched against the strings added in
            ' InitializeFossilFuels.
            Me.cboBaseFuel1Type.SelectedItem = mobjBaseFuelInfo.Fuel.Name
        End If
        ' Cleared last so that every write above counts as programmatic.
        mboolIsLoading = False
    End Sub
    ''' <summary>
    ''' Mirror of RefreshBase for the proposed column. It moves the same shared unit combos, so a
    ''' proposed refresh can change the units shown beside the base boxes too.
    ''' </summary>
    Public Sub RefreshProposed()
        If mintIndex > -1 Then
            lblXTitle.Text = ResourcesUtil.GetString(STR_TITLE) & " " & FormatNumber(CDec(mintIndex + 1), 0, Nothing)
        End If

        If mboolIsLoading Then Return
        mboolIsLoading = True
        If mobjProposedFuelInfo Is Nothing Or mboolEnableProposed = False Then
            If mobjController Is Nothing And mboolEnableProposed Then
                Me.txtProposedFuel1AbsoluteHumidity.Text = "1.0"
                Me.txtProposedFuel1BurnersRatedPower.Text = "2.0"
                Me.txtProposedFuel1O2Percentage.Text = "3.0"
                Me.txtProposedFuel1OxidizerTemperature.Text = "5.0"
                Me.txtProposedFuel1MassRatio.Text = "6.0"
                Me.txtProposedFuel1RatedPowerPercentage.Text = "7.0"
                Me.txtProposedFuel1Temperature.Text = "8.0"
                Me.cboProposedFuel1Oxidizer.SelectedItem = "9.0"
                Me.cboProposedFuel1Type.SelectedItem = Nothing
            Else
                Me.txtProposedFuel1AbsoluteHumidity.Text = ""
                Me.txtProposedFuel1BurnersRatedPower.Text = ""
                Me.txtProposedFuel1O2Percentage.Text = ""
                Me.txtProposedFuel1OxidizerTemperature.Text = ""
                Me.txtProposedFuel1MassRatio.Text = ""
                Me.txtProposedFuel1RatedPowerPercentage.Text = ""
                Me.txtProposedFuel1Temperature.Text = ""
                Me.cboProposedFuel1Oxidizer.SelectedItem = ""
                Me.cboProposedFuel1Type.SelectedItem = Nothing
                Me.cboProposedFuel1Oxidizer.SelectedItem = Nothing
            End If
        Else

            'UPDATE UNITS
            Dim objUnit As Units.Temperature.Unit = DirectCast(mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.FuelTemperature), Units.Temperature.Unit)
            If objUnit Is Nothing Then objUnit = Units.Temperature.Unit.BaseUnit
            If Not Me.UcCoolFuel1Temperature.ComboBox1.SelectedItem.Equals(objUnit) Then
                mboolIsLoading = True
                Me.UcCoolFuel1Temperature.ComboBox1.SelectedItem = objUnit
                mboolIsLoading = False
            End If
            Dim objOxidizerTempUnit As Units.Temperature.Unit = DirectCast(mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.FuelOxidizerTemperature), Units.Temperature.Unit)
            If objOxidizerTempUnit Is Nothing Then objOxidizerTempUnit = Units.Temperature.Unit.BaseUnit
            If Not Me.UcCoolFuel1OxidizerTemperature.ComboBox1.SelectedItem.Equals(objOxidizerTempUnit) Then
                mboolIsLoading = True
                Me.UcCoolFuel1OxidizerTemperature.ComboBox1.SelectedItem = objOxidizerTempUnit
                mboolIsLoading = False
            End If
            Dim objRatedPowerUnit As Units.HeatLoad.Unit = DirectCast(mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.FuelBurnerRatedPower), Units.HeatLoad.Unit)
            If objRatedPowerUnit Is Nothing Then objRatedPowerUnit = Units.HeatLoad.Unit.BaseUnit
            If Not Me.UcCoolFuel1BurnersRatedPower.ComboBox1.SelectedItem.Equals(objRatedPowerUnit) Then
                mboolIsLoading = True
                Me.UcCoolFuel1BurnersRatedPower.ComboBox1.SelectedItem = objRatedPowerUnit
                mboolIsLoading = False
            End If
            Dim objAbsoluteHumidity As AirSteam.Units.Humidity.Unit = DirectCast(mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.FuelHumidity), AirSteam.Units.Humidity.Unit)
            If objAbsoluteHumidity Is Nothing Then objAbsoluteHumidity = AirSteam.Units.Humidity.Unit.BaseUnit
            If Not Me.UcCoolFuel1AbsoluteHumidityUnit.ComboBox1.SelectedItem.Equals(objAbsoluteHumidity) Then
                mboolIsLoading = True
                Me.UcCoolFuel1AbsoluteHumidityUnit.ComboBox1.SelectedItem = objAbsoluteHumidity
                mboolIsLoading = False
            End If

            'UPDATE VALUES
            Me.txtProposedFuel1AbsoluteHumidity.Text = FormatNumber(mobjProposedFuelInfo.Humidity.Value(objAbsoluteHumidity), objAbsoluteHumidity.DecimalPrecisionBonus, Nothing)
            Me.txtProposedFuel1BurnersRatedPower.Text = FormatNumber(mobjProposedFuelInfo.RatedPower.Value(objRatedPowerUnit), 2, Nothing)
            Me.txtProposedFuel1O2Percentage.Text = Units.UnitUtil.FormatNumber(mobjProposedFuelInfo.O2Percentage, 1, Nothing)
            Me.txtProposedFuel1OxidizerTemperature.Text = FormatNumber(mobjProposedFuelInfo.OxidizerTemperature.Value(objOxidizerTempUnit), 0, Nothing)
            Me.txtProposedFuel1MassRatio.Text = FormatNumber(mobjProposedFuelInfo.MassRatio, 2, Nothing)
            Me.txtProposedFuel1RatedPowerPercentage.Text = FormatNumber(mobjProposedFuelInfo.RatedPowerPercentage, 2, Nothing)
            Me.txtProposedFuel1Temperature.Text = FormatNumber(mobjProposedFuelInfo.FuelTemperature.Value(objUnit), 0, Nothing)
            Me.cboProposedFuel1Type.SelectedItem = mobjProposedFuelInfo.Fuel.Name
        End If
        mboolIsLoading = False
    End Sub
    ''' <summary>
    ''' Every base input and both base buttons follow Enabled. ChangeRender runs after the Enabled
    ''' changes, so the theme colors are applied to the controls in their new state.
    ''' </summary>
    Private Sub SetEnableBase(ByVal Enabled As Boolean)
        Me.txtBaseFuel1AbsoluteHumidity.Enabled = Enabled
        Me.txtBaseFuel1BurnersRatedPower.Enabled = Enabled
        Me.txtBaseFuel1O2Percentage.Enabled = Enabled
        Me.txtBaseFuel1OxidizerTemperature.Enabled = Enabled
        Me.txtBaseFuel1RatedPowerPercentage.Enabled = Enabled
        Me.txtBaseFuel1MassRatio.Enabled = Enabled
        Me.txtBaseFuel1Temperature.Enabled = Enabled
        Me.cboBaseFuel1Oxidizer.Enabled = Enabled
        ' This reads the property, not the argument. The two agree only because EnableBase stores
        ' its field before calling here.
        Me.cmdBaseFuel1Information.Enabled = Me.EnableBase
        Me.cmdBaseCombustionAirPreheating.Enabled = Enabled
        Me.cboBaseFuel1Type.Enabled = Enabled
        If mobjController IsNot Nothing Then ChangeRender(mobjController.ColorTheme())
    End Sub
    ''' <summary>
    ''' Mirror of SetEnableBase for the proposed column, with the rated power percentage override at
    ''' the end.
    ''' </summary>
    Private Sub SetEnableProposed(ByVal Enabled As Boolean)
        Me.txtProposedFuel1AbsoluteHumidity.Enabled = Enabled
        Me.txtProposedFuel1BurnersRatedPower.Enabled = Enabled
        Me.txtProposedFuel1O2Percentage.Enabled = Enabled
        Me.txtProposedFuel1OxidizerTemperature.Enabled = Enabled
        Me.txtProposedFuel1RatedPowerPercentage.Enabled = Enabled
        Me.txtProposedFuel1MassRatio.Enabled = Enabled
        Me.txtProposedFuel1Temperature.Enabled = Enabled
        Me.cboProposedFuel1Oxidizer.Enabled = Enabled
        Me.cmdProposedCombustionAirPreheating.Enabled = Enabled
        Me.cboProposedFuel1Type.Enabled = Enabled
        ' When called from EnableRatedPowerPercentage, Enabled and EnableProposed can differ. The
        ' information button always follows EnableProposed.
        Me.cmdProposedFuel1Information.Enabled = Me.EnableProposed
        If mobjController IsNot Nothing Then ChangeRender(mobjController.ColorTheme())
        ' This must stay after the Enabled assignments above. It overrides the rated power
        ' percentage box, and only when the proposed side is being enabled.
        If Enabled Then Me.txtProposedFuel1RatedPowerPercentage.Enabled = mboolEnableRatedPowerPercentage
    End Sub


    ''' <summary>
    ''' The model is overwritten field by field from the boxes, so ValidateBase brings the object
    ''' fully in line with what is shown. For example, "150" in the oxidizer temperature box with °C
    ''' selected stores Temperature(150, Celsius), and an empty mass ratio box stores
    ''' Decimal.MaxValue.
    ''' </summary>
    Public Sub ValidateBase()
        ' Units are read from the combo boxes as displayed, not from UnitManager, so typed numbers
        ' are taken in the unit shown beside them. A combo with nothing selected falls back to the
        ' base unit.
        Dim objRatedPowerUnit As Units.HeatLoad.Unit = DirectCast(UcCoolFuel1BurnersRatedPower.ComboBox1.SelectedItem, Units.HeatLoad.Unit)
        If objRatedPowerUnit Is Nothing Then objRatedPowerUnit = Units.HeatLoad.Unit.BaseUnit
        Dim objOxidizerTemperatureUnit As Units.Temperature.Unit = DirectCast(UcCoolFuel1OxidizerTemperature.ComboBox1.SelectedItem, Units.Temperature.Unit)
        If objOxidizerTemperatureUnit Is Nothing Then objOxidizerTemperatureUnit = Units.Temperature.Unit.BaseUnit
        Dim objKeytemperatureUnit As Units.Temperature.Unit = DirectCast(UcCoolFuel1Temperature.ComboBox1.SelectedItem, Units.Temperature.Unit)
        If objKeytemperatureUnit Is Nothing Then objKeytemperatureUnit = Units.Temperature.Unit.BaseUnit
        Dim objAbsoluteHumidityUnit As AirSteam.Units.Humidity.Unit = DirectCast(UcCoolFuel1AbsoluteHumidityUnit.ComboBox1.SelectedItem, AirSteam.Units.Humidity.Unit)
        If objAbsoluteHumidityUnit Is Nothing Then objAbsoluteHumidityUnit = AirSteam.Units.Humidity.Unit.BaseUnit
        Dim objO2percentageUnit As Units.DryWet.Unit = CType(UcCoolFuel1O2Percentage.ComboBox1.SelectedItem, Units.DryWet.Unit)
        If objO2percentageUnit Is Nothing Then objO2percentageUnit = CType(Units.DryWet.Unit.BaseUnit, Units.DryWet.Unit)

        ' Reused for every parse. TryParse sets it to zero on failure, so no earlier number
        ' carries over into the next field.
        Dim objValue As Decimal = 0.0

        ' The unit lookups above run even without a Base object; only the model writes are
        ' skipped.
        If mobjBaseFuelInfo Is Nothing Then Return
        'VALUES
        If Decimal.TryParse(Me.txtBaseFuel1BurnersRatedPower.Text, objValue) Then
            mobjBaseFuelInfo.RatedPower = New Units.HeatLoad(objValue, objRatedPowerUnit)
        Else
            ' Text that does not parse, including an empty box, is stored as Decimal.MaxValue in
            ' the shown unit. The previous value is not kept, so the model never holds a number
            ' the box no longer shows.
            mobjBaseFuelInfo.RatedPower = New Units.HeatLoad(Decimal.MaxValue, objRatedPowerUnit)
        End If
        If Decimal.TryParse(Me.txtBaseFuel1O2Percentage.Text, objValue) Then
            mobjBaseFuelInfo.O2Percentage = New Units.DryWet(objValue, objO2percentageUnit)
        Else
            mobjBaseFuelInfo.O2Percentage = New Units.DryWet(Decimal.MaxValue, objO2percentageUnit)
        End If
        ' Oxidizer temperature must be parsed before humidity. The humidity below is built against
        ' the temperature stored here, not the previous one.
        If Decimal.TryParse(Me.txtBaseFuel1OxidizerTemperature.Text, objValue) Then
            mobjBaseFuelInfo.OxidizerTemperature = New Units.Temperature(objValue, objOxidizerTemperatureUnit)
        Else
            mobjBaseFuelInfo.OxidizerTemperature = New Units.Temperature(Decimal.MaxValue, objOxidizerTemperatureUnit)
        End If
        If Decimal.TryParse(Me.txtBaseFuel1AbsoluteHumidity.Text, objValue) Then
            ' If the oxidizer temperature just stored fails IsValidNumber, humidity is anchored to
            ' 25 °C instead, so a typed humidity is still kept.
            If Units.UnitUtil.IsValidNumber(mobjBaseFuelInfo.OxidizerTemperature) Then
                mobjBaseFuelInfo.Humidity = New AirSteam.Units.Humidity(objValue, objAbsoluteHumidityUnit, mobjBaseFuelInfo.OxidizerTemperature)
            Else
                mobjBaseFuelInfo.Humidity = New AirSteam.Units.Humidity(objValue, objAbsoluteHumidityUnit, New Units.Temperature(25, Units.Temperature.Unit.Celsius))
            End If
        Else
            ' If humidity does not parse, both the humidity and its reference temperature get
            ' Decimal.MaxValue.
            mobjBaseFuelInfo.Humidity = New AirSteam.Units.Humidity(Decimal.MaxValue, objAbsoluteHumidityUnit, New Units.Temperature(Decimal.MaxValue))
        End If
        ' Mass ratio and rated power percentage are stored as plain Decimals with no unit, so no
        ' combo affects them.
        If Decimal.TryParse(Me.txtBaseFuel1MassRatio.Text, objValue) Then
            mobjBaseFuelInfo.MassRatio = objValue
        Else
            mobjBaseFuelInfo.MassRatio = Decimal.MaxValue
        End If
        If Decimal.TryParse(Me.txtBaseFuel1Temperature.Text, objValue) Then
            mobjBaseFuelInfo.FuelTemperature = New Units.Temperature(objValue, objKeytemperatureUnit)
        Else
            mobjBaseFuelInfo.FuelTemperature = New Units.Temperature(Decimal.MaxValue, objKeytemperatureUnit)
        End If
        If Decimal.TryParse(Me.txtBaseFuel1RatedPowerPercentage.Text, objValue) Then
            mobjBaseFuelInfo.RatedPowerPercentage = objValue
        Else
            mobjBaseFuelInfo.RatedPowerPercentage = Decimal.MaxValue
        End If

        ' The fuel is looked up by the selected text. The oxidizer combos are never read here, so
        ' their selection does not reach the model.
        mobjBaseFuelInfo.Fuel = Combustion.Fuel.Fuels.SearchFuel(Me.cboBaseFuel1Type.SelectedItem)

    End Sub
    ''' <summary>
    ''' Mirror of ValidateBase for the proposed boxes. It reads the same shared unit combos, so both
    ''' sides are always parsed in the same units.
    ''' </summary>
    Public Sub ValidateProposed()
        Dim objRatedPowerUnit As Units.HeatLoad.Unit = DirectCast(UcCoolFuel1BurnersRatedPower.ComboBox1.SelectedItem, Units.HeatLoad.Unit)
        If objRatedPowerUnit Is Nothing Then objRatedPowerUnit = Units.HeatLoad.Unit.BaseUnit
        Dim objOxidizerTemperatureUnit As Units.Temperature.Unit = DirectCast(UcCoolFuel1OxidizerTemperature.ComboBox1.SelectedItem, Units.Temperature.Unit)
        If objOxidizerTemperatureUnit Is Nothing Then objOxidizerTemperatureUnit = Units.Temperature.Unit.BaseUnit
        Dim objKeytemperatureUnit As Units.Temperature.Unit = DirectCast(UcCoolFuel1Temperature.ComboBox1.SelectedItem, Units.Temperature.Unit)
        If objKeytemperatureUnit Is Nothing Then objKeytemperatureUnit = Units.Temperature.Unit.BaseUnit
        Dim objAbsoluteHumidityUnit As AirSteam.Units.Humidity.Unit = DirectCast(UcCoolFuel1AbsoluteHumidityUnit.ComboBox1.SelectedItem, AirSteam.Units.Humidity.Unit)
        If objAbsoluteHumidityUnit Is Nothing Then objAbsoluteHumidityUnit = AirSteam.Units.Humidity.Unit.BaseUnit
        Dim objO2percentageUnit As Units.DryWet.Unit = CType(UcCoolFuel1O2Percentage.ComboBox1.SelectedItem, Units.DryWet.Unit)
        If objO2percentageUnit Is Nothing Then objO2percentageUnit = CType(Units.DryWet.Unit.BaseUnit, Units.DryWet.Unit)

        Dim objValue As Decimal = 0.0

        If mobjProposedFuelInfo Is Nothing Then Return
        'VALUES
        If Decimal.TryParse(Me.txtProposedFuel1BurnersRatedPower.Text, objValue) Then
            mobjProposedFuelInfo.RatedPower = New Units.HeatLoad(objValue, objRatedPowerUnit)
        Else
            mobjProposedFuelInfo.RatedPower = New Units.HeatLoad(Decimal.MaxValue, objRatedPowerUnit)
        End If
        If Decimal.TryParse(Me.txtProposedFuel1O2Percentage.Text, objValue) Then
            mobjProposedFuelInfo.O2Percentage = New Units.DryWet(objValue, objO2percentageUnit)
        Else
            mobjProposedFuelInfo.O2Percentage = New Units.DryWet(Decimal.MaxValue, objO2percentageUnit)
        End If
        If Decimal.TryParse(Me.txtProposedFuel1OxidizerTemperature.Text, objValue) Then
            mobjProposedFuelInfo.OxidizerTemperature = New Units.Temperature(objValue, objOxidizerTemperatureUnit)
        Else
            mobjProposedFuelInfo.OxidizerTemperature = New Units.Temperature(Decimal.MaxValue, objOxidizerTemperatureUnit)
        End If
        If Decimal.TryParse(Me.txtProposedFuel1AbsoluteHumidity.Text, objValue) Then
            If Units.UnitUtil.IsValidNumber(mobjProposedFuelInfo.OxidizerTemperature) Then
                mobjProposedFuelInfo.Humidity = New AirSteam.Units.Humidity(objValue, objAbsoluteHumidityUnit, mobjProposedFuelInfo.OxidizerTemperature)
            Else
                mobjProposedFuelInfo.Humidity = New AirSteam.Units.Humidity(objValue, objAbsoluteHumidityUnit, New Units.Temperature(25, Units.Temperature.Unit.Celsius))
            End If
        Else
            mobjProposedFuelInfo.Humidity = New AirSteam.Units.Humidity(Decimal.MaxValue, objAbsoluteHumidityUnit, New Units.Temperature(Decimal.MaxValue))
        End If
        If Decimal.TryParse(Me.txtProposedFuel1MassRatio.Text, objValue) Then
            mobjProposedFuelInfo.MassRatio = objValue
        Else
            mobjProposedFuelInfo.MassRatio = Decimal.MaxValue
        End If
        If Decimal.TryParse(Me.txtProposedFuel1Temperature.Text, objValue) Then
            mobjProposedFuelInfo.FuelTemperature = New Units.Temperature(objValue, objKeytemperatureUnit)
        Else
            mobjProposedFuelInfo.FuelTemperature = New Units.Temperature(Decimal.MaxValue, objKeytemperatureUnit)
        End If
        If Decimal.TryParse(Me.txtProposedFuel1RatedPowerPercentage.Text, objValue) Then
            mobjProposedFuelInfo.RatedPowerPercentage = objValue
        Else
            mobjProposedFuelInfo.RatedPowerPercentage = Decimal.MaxValue
        End If

        mobjProposedFuelInfo.Fuel = Combustion.Fuel.Fuels.SearchFuel(Me.cboProposedFuel1Type.SelectedItem)
    End Sub
    ''' <summary>
    ''' Sets the panel's own colors, then passes each base and proposed input and information button
    ''' to RefreshControlBackColor. The preheating buttons and help pictures are not passed, so they
    ''' keep their own colors.
    ''' </summary>
    Public Sub ChangeRender(ByVal Theme As Util.Form.ColorThemeType)
        Me.BackColor = Util.Form.ColorTheme.WindowColor(Theme)
        Me.ForeColor = Util.Form.ColorTheme.ForeColor(Theme)
        Util.Form.ColorTheme.RefreshControlBackColor(txtBaseFuel1AbsoluteHumidity, Theme)
        Util.Form.ColorTheme.RefreshControlBackColor(txtBaseFuel1BurnersRatedPower, Theme)
        Util.Form.ColorTheme.RefreshControlBackColor(txtBaseFuel1O2Percentage, Theme)
        Util.Form.ColorTheme.RefreshControlBackColor(txtBaseFuel1OxidizerTemperature, Theme)
        Util.Form.ColorTheme.RefreshControlBackColor(txtBaseFuel1RatedPowerPercentage, Theme)
        Util.Form.ColorTheme.RefreshControlBackColor(txtBaseFuel1MassRatio, Theme)
        Util.Form.ColorTheme.RefreshControlBackColor(txtBaseFuel1Temperature, Theme)
        Util.Form.ColorTheme.RefreshControlBackColor(cboBaseFuel1Oxidizer, Theme)
        Util.Form.ColorTheme.RefreshControlBackColor(cboBaseFuel1Type, Theme)
        Util.Form.ColorTheme.RefreshControlBackColor(cmdBaseFuel1Information, Theme)

        Util.Form.ColorTheme.RefreshControlBackColor(txtProposedFuel1AbsoluteHumidity, Theme)
        Util.Form.ColorTheme.RefreshControlBackColor(txtProposedFuel1BurnersRatedPower, Theme)
        Util.Form.ColorTheme.RefreshControlBackColor(txtProposedFuel1O2Percentage, Theme)
        Util.Form.ColorTheme.RefreshControlBackColor(txtProposedFuel1OxidizerTemperature, Theme)
        Util.Form.ColorTheme.RefreshControlBackColor(txtProposedFuel1RatedPowerPercentage, Theme)
        Util.Form.ColorTheme.RefreshControlBackColor(txtProposedFuel1MassRatio, Theme)
        Util.Form.ColorTheme.RefreshControlBackColor(txtProposedFuel1Temperature, Theme)
        Util.Form.ColorTheme.RefreshControlBackColor(cboProposedFuel1Oxidizer, Theme)
        Util.Form.ColorTheme.RefreshControlBackColor(cboProposedFuel1Type, Theme)
        Util.Form.ColorTheme.RefreshControlBackColor(cmdProposedFuel1Information, Theme)


    End Sub
    ''' <summary>
    ''' Rewrites each label and both preheating buttons from the resource ids above. Unit names and
    ''' fuel names in the combos are not touched here.
    ''' </summary>
    Public Sub UpdateFormLabels() Implements BaseFramework.View.IMultiLangualForm.UpdateFormLabels
        lblXTitle.Text = ResourcesUtil.GetString(STR_TITLE)
        lblXFuel1FuelType.Text = ResourcesUtil.GetString(STR_FUEL_TYPE)
        lblXFuel1Temperature.Text = ResourcesUtil.GetString(STR_FUEL_TEMPERATURE)
        lblXFuel1Oxidizer.Text = ResourcesUtil.GetString(STR_FUEL_OXIDIZER)
        lblXFuel1O2Percentage.Text = ResourcesUtil.GetString(STR_FUEL_O2_PERCENTAGE)
        lblXFuel1OxidizerTemperature.Text = ResourcesUtil.GetString(STR_FUEL_OXIDIZER_TEMPERATURE)
        lblXHumidity.Text = ResourcesUtil.GetString(STR_HUMIDITY)
        cmdBaseCombustionAirPreheating.Text = ResourcesUtil.GetString(STR_FUEL_OXIDIZER_PREHEATING)
        cmdProposedCombustionAirPreheating.Text = ResourcesUtil.GetString(STR_FUEL_OXIDIZER_PREHEATING)
        lblXFuel1MassRatio.Text = ResourcesUtil.GetString(STR_FUEL_MASS_RATIO)
        lblXFuel1BurnersRatedPower.Text = ResourcesUtil.GetString(STR_FUEL_BURNER_RATED_POWER)
        lblXFuel1RatedPowerPercentage.Text = ResourcesUtil.GetString(STR_FUEL_BURNER_RATED_POWER_PERCENTAGE)
    End Sub

    ''' <summary>
    ''' All base inputs and buttons are reset to the valid color, then the object's own
    ''' ValidateEquipment decides which boxes turn invalid. For example, a stack holding
    ''' FuelMassRatio and FuelTemperature items colors just those two boxes with INVALID_FORECOLOR.
    ''' </summary>
    Public Sub RefreshValidationBase()
        Me.txtBaseFuel1AbsoluteHumidity.ForeColor = VALID_FORECOLOR
        Me.txtBaseFuel1BurnersRatedPower.ForeColor = VALID_FORECOLOR
        Me.txtBaseFuel1O2Percentage.ForeColor = VALID_FORECOLOR
        Me.txtBaseFuel1OxidizerTemperature.ForeColor = VALID_FORECOLOR
        Me.txtBaseFuel1RatedPowerPercentage.ForeColor = VALID_FORECOLOR
        Me.txtBaseFuel1MassRatio.ForeColor = VALID_FORECOLOR
        Me.txtBaseFuel1Temperature.ForeColor = VALID_FORECOLOR

        Me.cboBaseFuel1Oxidizer.ForeColor = VALID_FORECOLOR
        Me.cmdBaseFuel1Information.ForeColor = VALID_FORECOLOR
        Me.cmdBaseCombustionAirPreheating.ForeColor = VALID_FORECOLOR
        Me.cboBaseFuel1Type.ForeColor = VALID_FORECOLOR
        ' The reset runs before this check, so with no Base every field shows as valid.
        If mobjBaseFuelInfo Is Nothing Then Return


        ' All fields are reset to valid first; only properties in the returned stack are then
        ' marked invalid.
        Dim validationeStack As Stack(Of BaseFramework.ValidationItem) = CType(mobjBaseFuelInfo, BaseFramework.IValidateEquipment).ValidateEquipment("", Nothing)
        Dim validationItem As New BaseFramework.ValidationItem
        While validationeStack.Count > 0
            validationItem = validationeStack.Pop
            Select Case validationItem.PropertyID
                Case enumDirectFurnace.FuelHumidity
                    Me.txtBaseFuel1AbsoluteHumidity.ForeColor = INVALID_FORECOLOR
                Case enumDirectFurnace.FuelBurnerRatedPower
                    Me.txtBaseFuel1BurnersRatedPower.ForeColor = INVALID_FORECOLOR
                Case enumDirectFurnace.FuelO2Percentage
                    Me.txtBaseFuel1O2Percentage.ForeColor = INVALID_FORECOLOR
                Case enumDirectFurnace.FuelOxidizerTemperature
                    Me.txtBaseFuel1OxidizerTemperature.ForeColor = INVALID_FORECOLOR
                Case enumDirectFurnace.FuelMassRatio
                    Me.txtBaseFuel1MassRatio.ForeColor = INVALID_FORECOLOR
                Case enumDirectFurnace.FuelBurnerRatedPowerPercentage
                    Me.txtBaseFuel1RatedPowerPercentage.ForeColor = INVALID_FORECOLOR
                Case enumDirectFurnace.FuelTemperature
                    Me.txtBaseFuel1Temperature.ForeColor = INVALID_FORECOLOR
                ' Property ids with no box in this panel are ignored, so the oxidizer and fuel
                ' type combos never turn invalid here.
                Case Else
            End Select
        End While


    End Sub
    ''' <summary>
    ''' Unlike the base version, only the seven proposed text boxes are reset; the proposed combos
    ''' and buttons keep whatever color they had.
    ''' </summary>
    Public Sub RefreshValidationProposed()
        Me.txtProposedFuel1AbsoluteHumidity.ForeColor = VALID_FORECOLOR
        Me.txtProposedFuel1BurnersRatedPower.ForeColor = VALID_FORECOLOR
        Me.txtProposedFuel1O2Percentage.ForeColor = VALID_FORECOLOR
        Me.txtProposedFuel1OxidizerTemperature.ForeColor = VALID_FORECOLOR
        Me.txtProposedFuel1MassRatio.ForeColor = VALID_FORECOLOR
        Me.txtProposedFuel1RatedPowerPercentage.ForeColor = VALID_FORECOLOR
        Me.txtProposedFuel1Temperature.ForeColor = VALID_FORECOLOR

        ' With no proposed object the seven boxes stay in the valid color.
        If mobjProposedFuelInfo Is Nothing Then Return

        ' Each popped item names one property; an id may come up more than once, and repeats just
        ' color the same box again.
        Dim validationeStack As Stack(Of BaseFramework.ValidationItem) = CType(mobjProposedFuelInfo, BaseFramework.IValidateEquipment).ValidateEquipment("", Nothing)
        Dim validationItem As New BaseFramework.ValidationItem
        While validationeStack.Count > 0
            validationItem = validationeStack.Pop
            Select Case validationItem.PropertyID
                Case enumDirectFurnace.FuelHumidity
                    Me.txtProposedFuel1AbsoluteHumidity.ForeColor = INVALID_FORECOLOR
                Case enumDirectFurnace.FuelBurnerRatedPower
                    Me.txtProposedFuel1BurnersRatedPower.ForeColor = INVALID_FORECOLOR
                Case enumDirectFurnace.FuelO2Percentage
                    Me.txtProposedFuel1O2Percentage.ForeColor = INVALID_FORECOLOR
                Case enumDirectFurnace.FuelOxidizerTemperature
                    Me.txtProposedFuel1OxidizerTemperature.ForeColor = INVALID_FORECOLOR
                Case enumDirectFurnace.FuelMassRatio
                    Me.txtProposedFuel1MassRatio.ForeColor = INVALID_FORECOLOR
                Case enumDirectFurnace.FuelBurnerRatedPowerPercentage
                    Me.txtProposedFuel1RatedPowerPercentage.ForeColor = INVALID_FORECOLOR
                Case enumDirectFurnace.FuelTemperature
                    Me.txtProposedFuel1Temperature.ForeColor = INVALID_FORECOLOR
                Case Else
            End Select
        End While
    End Sub
#End Region

    ''' <summary>
    ''' The sender is matched against the two preheating buttons with Equals; any other sender
    ''' raises nothing.
    ''' </summary>
    Private Sub OnPreheatingClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim objEvent As BaseFramework.BaseProposedEventArgs = Nothing
        If sender.Equals(cmdBaseCombustionAirPreheating) Then
            ' False is the base case and True the proposed case, matching BurnerUpdatedEventArgs.
            objEvent = New BaseFramework.BaseProposedEventArgs(False)
            RaiseEvent ShowPreheating(sender, objEvent)
        ElseIf sender.Equals(cmdProposedCombustionAirPreheating) Then
            objEvent = New BaseFramework.BaseProposedEventArgs(True)
            RaiseEvent ShowPreheating(sender, objEvent)
        End If
    End Sub
End Class
End Namespace
