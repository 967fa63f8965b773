' Shows and edits one numbered cooling circuit of a direct furnace as two parallel sets of text
' boxes, base and proposed, each holding flowrate, inlet temperature and outlet temperature.
' Initialize must run first with a controller: it fills the three unit combo boxes from the
' controller's unit manager, attaches the handlers, applies the colour theme and sets the labels.
' A user edit goes from a text box (on Validating or Enter) through ValidateBase or
' ValidateProposed, which parse all three boxes into unit-bearing values in the currently selected
' units, and then ObjectUpdated is raised. Stored values come back to the screen through
' RefreshBase and RefreshProposed, which convert them into the selected units and format them. The
' mboolIsLoading flag is shared by all of these paths, so text and combo changes made by the
' control itself are not taken as user edits.
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Util
Imports Constants = GalviNor.Util.Constants


Namespace ThermalEquipment.Direct_Furnace
''' <summary>
''' Implements IForm for handler wiring and refresh, and IMultiLangualForm so the label texts can be
''' fetched again from the language resources.
''' </summary>
<System.CLSCompliant(True)> _
Public Class ucCoolingCircuit
    Implements IForm
    Implements IMultiLangualForm

    ''' <summary>
    ''' Keys passed to ResourcesUtil.GetString to fetch the label texts; the title text is followed
    ''' by a space and the one-based circuit number.
    ''' </summary>
    Public Const STR_TITLE As Int32 = 10706
    Private Const STR_DESCRIPTION As Int32 = 10707
    Public Const STR_TEMPERATURE_IN As Int32 = 10708
    Public Const STR_FLOWRATE As Int32 = 10709
    Public Const STR_TEMPERATURE_OUT As Int32 = 10710

    ''' <summary>
    ''' Each method that sets this flag clears it again before it returns. The refresh methods
    ''' return early when they find it already set.
    ''' </summary>
    Private mboolIsLoading As Boolean = False 'Flag telling us if we're in the process of displaying the form

    ''' <summary>
    ''' Either circuit may be Nothing until the owner assigns one or until the first edit makes
    ''' ValidateBase or ValidateProposed create one.
    ''' </summary>
    Private mobjBaseCoolingCircuit As IDirectFurnaceCoolingCircuit = Nothing
    Private mobjProposedCoolingCircuit As IDirectFurnaceCoolingCircuit = Nothing
    Private mobjController As IMinimumUIFormController = Nothing
    ''' <summary>
    ''' Zero-based position of this circuit, with -1 meaning none given yet. The number shown in the
    ''' title and the Index written onto an edited circuit are both mintIndex + 1.
    ''' </summary>
    Private mintIndex As Int32 = -1

    ''' <summary>
    ''' When a side is disabled, its text boxes are disabled and its refresh blanks them, even if a
    ''' circuit is assigned.
    ''' </summary>
    Private mboolEnableBase As Boolean = True
    Private mboolEnableProposed As Boolean = True

    ''' <summary>
    ''' Raised after a user edit has been parsed into a circuit. The args carry the zero-based
    ''' index, the circuit object, and True for the proposed side or False for the base side.
    ''' </summary>
    Public Event ObjectUpdated As EventHandler(Of CoolingCircuitUpdateEventArgs)

    ''' <summary>
    ''' The related base cooling circuit
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Property Base() As IDirectFurnaceCoolingCircuit
        Get
            Return mobjBaseCoolingCircuit
        End Get
        Set(ByVal value As IDirectFurnaceCoolingCircuit)
            ' Assigning a circuit does not redraw anything; the caller must call RefreshBase or
            ' RefreshForm to show the new values.
            mobjBaseCoolingCircuit = value
        End Set
    End Property

    ''' <summary>
    ''' The related proposed cooling circuit
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Property Proposed() As IDirectFurnaceCoolingCircuit
        Get
            Return mobjProposedCoolingCircuit
        End Get
        Set(ByVal value As IDirectFurnaceCoolingCircuit)
            ' As with Base, the new circuit appears on screen only after RefreshProposed or
            ' RefreshForm.
            mobjProposedCoolingCircuit = value
        End Set
    End Property

    Public Property Index() As Int32
        Get
            Return mintIndex
        End Get
        Set(ByVal value As Int32)
            ' Only the base side and the title are redrawn here; the proposed boxes keep their
            ' text until RefreshProposed runs.
            mintIndex = value
            ' During Initialize the loading flag is set, so a new index stored then is not drawn
            ' until a later refresh.
            If Not mboolIsLoading Then
                RefreshBase()
            End If
        End Set
    End Property

    Public Property Controller() As IMinimumUIFormController
        Get
            Return mobjController
        End Get
        Set(ByVal value As IMinimumUIFormController)
            mobjController = value
        End Set
    End Property

    Public Property EnableBase() As Boolean
        Get
            Return mboolEnableBase
        End Get
        Set(ByVal value As Boolean)
            ' The flag is stored before the refresh because RefreshBase reads it to decide whether
            ' to blank the boxes.
            mboolEnableBase = value
            SetEnableBase(value)
            RefreshBase()
        End Set
    End Property

    Public Property EnableProposed() As Boolean
        Get
            Return mboolEnableProposed
        End Get
        Set(ByVal value As Boolean)
            ' Same order as EnableBase: store the flag, enable or disable the boxes and recolour
            ' them, then redraw with the new flag.
            mboolEnableProposed = value
            SetEnableProposed(value)
            RefreshProposed()
        End Set
    End Property

    ''' <summary>
    ''' Default constructor for ucCoolingCircuit
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization code after InitializeComponent() is called.
        Me.Font = Constants.DEFAULT_FONT
    End Sub
    ''' <summary>
    ''' Initializes the Control to display the Equipment
    ''' </summary>
    ''' <param name="Controller"></param>
    ''' <remarks></remarks>
    Public Sub Initialize(ByVal Controller As IMinimumUIFormController, ByVal Index As Int32)
        ' The flag stays set for the whole setup, so any handler triggered by the steps below
        ' exits at once.
        Me.mboolIsLoading = True
        Me.mintIndex = Index
        ' Initialize does not put any circuit values on screen; RefreshForm must be called
        ' afterwards to fill the text boxes.
        mobjController = Controller


        ' The combos are filled before AddEventHandlers runs, so their initial selection never
        ' reaches the unit-changed handlers. Each call to AddEventHandlers attaches every handler
        ' again, so calling Initialize twice makes each handler run twice per event.
        InitializeCboUnits()
        AddEventHandlers()

        ' Without a controller there is no theme, and the control keeps its designer colours.
        If Not mobjController Is Nothing Then ChangeRender(mobjController.ColorTheme)
        UpdateFormLabels()
        Me.mboolIsLoading = False
    End Sub

#Region "Events"
    ''' <summary>
    ''' Adds Event handlers to the form
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AddEventHandlers() Implements View.IForm.AddEventHandlers
        ' Validating fires when focus leaves a box, so leaving any base field commits all three
        ' base fields.
        AddHandler txtBaseCoolingCircuit1Flowrate.Validating, AddressOf Me.BaseEquipmentChanged
        AddHandler txtBaseCoolingCircuit1TemperatureIn.Validating, AddressOf Me.BaseEquipmentChanged
        AddHandler txtBaseCoolingCircuit1TemperatureOut.Validating, AddressOf Me.BaseEquipmentChanged

        ' KeyPress both filters out unwanted characters and turns Enter into an immediate commit.
        AddHandler txtBaseCoolingCircuit1Flowrate.KeyPress, AddressOf Me.BaseKey_Pressed
        AddHandler txtBaseCoolingCircuit1TemperatureIn.KeyPress, AddressOf Me.BaseKey_Pressed
        AddHandler txtBaseCoolingCircuit1TemperatureOut.KeyPress, AddressOf Me.BaseKey_Pressed

        ' The proposed side is wired exactly like the base side but to its own handlers, so the
        ' two circuits never share an edit path.
        AddHandler txtProposedCoolingCircuit1Flowrate.Validating, AddressOf Me.ProposedEquipmentChanged
        AddHandler txtProposedCoolingCircuit1TemperatureIn.Validating, AddressOf Me.ProposedEquipmentChanged
        AddHandler txtProposedCoolingCircuit1TemperatureOut.Validating, AddressOf Me.ProposedEquipmentChanged

        AddHandler txtProposedCoolingCircuit1Flowrate.KeyPress, AddressOf Me.ProposedKey_Pressed
        AddHandler txtProposedCoolingCircuit1TemperatureIn.KeyPress, AddressOf Me.ProposedKey_Pressed
        AddHandler txtProposedCoolingCircuit1TemperatureOut.KeyPress, AddressOf Me.ProposedKey_Pressed

        ' The help icons only change the cursor and open help; they do not touch the circuits.
        AddHandler cmdHelpCoolingCircuit1TemperatureIn.MouseEnter, AddressOf Me.ShowHandCursor
        AddHandler cmdHelpCoolingCircuit1FlowRate.MouseEnter, AddressOf Me.ShowHandCursor
        AddHandler cmdHelpCoolingCircuit1TemperatureOut.MouseEnter, AddressOf Me.ShowHandCursor

        AddHandler cmdHelpCoolingCircuit1TemperatureIn.MouseLeave, AddressOf Me.ShowDefaultCursor
        AddHandler cmdHelpCoolingCircuit1FlowRate.MouseLeave, AddressOf Me.ShowDefaultCursor
        AddHandler cmdHelpCoolingCircuit1TemperatureOut.MouseLeave, AddressOf Me.ShowDefaultCursor

        AddHandler cmdHelpCoolingCircuit1TemperatureIn.Click, AddressOf Me.ShowHelp
        AddHandler cmdHelpCoolingCircuit1FlowRate.Click, AddressOf Me.ShowHelp
        AddHandler cmdHelpCoolingCircuit1TemperatureOut.Click, AddressOf Me.ShowHelp

        ' The handlers are attached to the inner ComboBox1 of each unit selector, since the
        ' selection change is raised there.
        AddHandler UcCoolCoolingCircuit1FlowrateUnit.ComboBox1.SelectedValueChanged, AddressOf Me.CoolingCircuitFlowrate_UnitChanged
        AddHandler UcCoolCoolingCircuit1TemperatureInUnit.ComboBox1.SelectedValueChanged, AddressOf Me.CoolingCircuitTemperatureIn_UnitChanged
        AddHandler UcCoolCoolingCircuit1TemperatureOutUnit.ComboBox1.SelectedValueChanged, AddressOf Me.CoolingCircuitTemperatureOut_UnitChanged
    End Sub
    ''' <summary>
    ''' Removes the event handlers of the form
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RemoveEventHandlers() Implements View.IForm.RemoveEventHandlers

    End Sub

    ''' <summary>
    ''' Base Cooling Circuit value changed
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BaseEquipmentChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Skipped while the control is writing its own text, so a refresh does not parse its own
        ' output back into the circuit.
        If mboolIsLoading Then Exit Sub
        'Validate the entered values
        Me.ValidateBase()

        'Tell our owner to look for the change
        mobjBaseCoolingCircuit.Index = mintIndex + 1

        ' The circuit's own Index was just set one-based (mintIndex 0 gives Index 1), while the
        ' args carry the zero-based mintIndex; False marks the base side.
        Dim args As CoolingCircuitUpdateEventArgs = New CoolingCircuitUpdateEventArgs(mintIndex, mobjBaseCoolingCircuit, False)
        ' sender is the text box that triggered the commit, not this control.
        RaiseEvent ObjectUpdated(sender, args)
    End Sub

    ''' <summary>
    ''' Proposed cooling circuit value changed
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ProposedEquipmentChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Same guard as the base path: text written by RefreshProposed is not parsed back as an
        ' edit.
        If mboolIsLoading Then Exit Sub
        'Validate the entered values
        Me.ValidateProposed()

        'Tell our owner to look for the change
        mobjProposedCoolingCircuit.Index = mintIndex + 1
        ' True marks the proposed side. The object passed is the same instance this control keeps,
        ' so the owner and the control share it.
        Dim args As CoolingCircuitUpdateEventArgs = New CoolingCircuitUpdateEventArgs(mintIndex, mobjProposedCoolingCircuit, True)
        RaiseEvent ObjectUpdated(sender, args)
    End Sub

    Private Sub BaseKey_Pressed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Enter is marked handled so the character is not passed on to the text box. The side is
        ' committed and focus moves forward in tab order, wrapping at the end.
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            ' Moving focus next also raises Validating on this box, so the same values are parsed
            ' again and ObjectUpdated fires a second time.
            BaseEquipmentChanged(sender, e)
            If TypeOf (sender) Is Control Then
                Dim ctl As Control = CType(sender, Control)
                Me.SelectNextControl(ctl, True, True, True, True)
            End If
        Else
            ' Every non-Enter character that IsValidDigit rejects is swallowed, so it never
            ' reaches the text box.
            If Not IsValidDigit(e.KeyChar) Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub ProposedKey_Pressed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Mirrors BaseKey_Pressed for the proposed boxes, committing through
        ' ProposedEquipmentChanged.
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            ProposedEquipmentChanged(sender, e)
            If TypeOf (sender) Is Control Then
                Dim ctl As Control = CType(sender, Control)
                Me.SelectNextControl(ctl, True, True, True, True)
            End If
        Else
            If Not IsValidDigit(e.KeyChar) Then
                e.Handled = True
            End If
        End If
    End Sub

#End Region

#Region "Units Initialization and validation"
    ''' <summary>
    ''' Initializes the combobox to display the available units
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeCboUnits()
        ' Without a controller there is no unit manager, so the combos are left empty.
        If mobjController Is Nothing Then Exit Sub

        Dim objCurrentUnit As AbstractVolumeFlow.Unit
        Dim objCurrentTUnit As Temperature.Unit

        ' The unit stored for each property is read back, and the base unit is used when none has
        ' been stored yet.
        objCurrentUnit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.CoolingCircuitFlowrate)
        If objCurrentUnit Is Nothing Then objCurrentUnit = AbstractVolumeFlow.Unit.BaseUnit
        objCurrentTUnit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.CoolingCircuitTemperatureIn)
        If objCurrentTUnit Is Nothing Then objCurrentTUnit = Temperature.Unit.BaseUnit
        Dim objCurrentTOUnit As Temperature.Unit
        objCurrentTOUnit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.CoolingCircuitTemperatureOut)
        If objCurrentTOUnit Is Nothing Then objCurrentTOUnit = Temperature.Unit.BaseUnit

        ' Each combo is given the units for its quantity, with the currently stored unit passed in
        ' as the one to preselect.
        UnitsHelper.FeedUnitsToComboBox(Me.UcCoolCoolingCircuit1FlowrateUnit.ComboBox1, VolumeFlowLiquid.Unit.BaseUnit, 2, objCurrentUnit)
        UnitsHelper.FeedUnitsToComboBox(Me.UcCoolCoolingCircuit1TemperatureInUnit.ComboBox1, Temperature.Unit.BaseUnit, 0, objCurrentTUnit)
        UnitsHelper.FeedUnitsToComboBox(Me.UcCoolCoolingCircuit1TemperatureOutUnit.ComboBox1, Temperature.Unit.BaseUnit, 0, objCurrentTOUnit)


    End Sub

    ''' <summary>
    ''' Validates the Base Cooling Circuit, initializing it
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ValidateBase()
        ' Units are read fresh from the unit manager, so typed numbers are taken in whatever unit
        ' is selected at this moment. A controller must already be set before this runs.
        Dim objCurrentUnit As AbstractVolumeFlow.Unit
        Dim objCurrentTUnit As Temperature.Unit
        objCurrentUnit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.CoolingCircuitFlowrate)
        If objCurrentUnit Is Nothing Then objCurrentUnit = AbstractVolumeFlow.Unit.BaseUnit
        objCurrentTUnit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.CoolingCircuitTemperatureIn)
        If objCurrentTUnit Is Nothing Then objCurrentTUnit = Temperature.Unit.BaseUnit
        Dim objCurrentTOUnit As Temperature.Unit
        objCurrentTOUnit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.CoolingCircuitTemperatureOut)
        If objCurrentTOUnit Is Nothing Then objCurrentTOUnit = Temperature.Unit.BaseUnit

        Dim dblValue As Decimal
        dblValue = 0D

        ' When no base circuit exists, one is created here, so the first edit on an empty side
        ' produces the object that ObjectUpdated then hands to the owner.
        If mobjBaseCoolingCircuit Is Nothing Then mobjBaseCoolingCircuit = New DirectFurnaceCoolingCircuit()

        ' All three boxes are re-read on every commit, not only the one the user changed. Empty or
        ' non-numeric text is stored as Decimal.MaxValue in the selected unit.
        If Decimal.TryParse(txtBaseCoolingCircuit1TemperatureIn.Text, dblValue) Then
            mobjBaseCoolingCircuit.TemperatureIn = New Temperature(dblValue, objCurrentTUnit)
        Else
            mobjBaseCoolingCircuit.TemperatureIn = New Temperature(Decimal.MaxValue, objCurrentTUnit)
        End If

        If Decimal.TryParse(txtBaseCoolingCircuit1Flowrate.Text, dblValue) Then
            ' The flowrate is built with a water density generated at 25 °C. For example, text 3.5
            ' with unit U stored gives VolumeFlowLiquid(3.5, that density, U).
            mobjBaseCoolingCircuit.Flowrate = New VolumeFlowLiquid(dblValue, Density.GenerateWaterDensity(New Temperature(25D, Temperature.Unit.Celsius)), objCurrentUnit)
        Else
            mobjBaseCoolingCircuit.Flowrate = New VolumeFlowLiquid(Decimal.MaxValue, Density.GenerateWaterDensity(New Temperature(25D, Temperature.Unit.Celsius)), objCurrentUnit)
        End If

        ' dblValue is reused, but each TryParse assigns it, so a value from an earlier box never
        ' carries over.
        If Decimal.TryParse(txtBaseCoolingCircuit1TemperatureOut.Text, dblValue) Then
            mobjBaseCoolingCircuit.TemperatureOut = New Temperature(dblValue, objCurrentTOUnit)
        Else
            mobjBaseCoolingCircuit.TemperatureOut = New Temperature(Decimal.MaxValue, objCurrentTOUnit)
        End If

    End Sub

    ''' <summary>
    ''' Validates the Proposed Cooling Circuit, initializing it
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ValidateProposed()
        ' Same steps as ValidateBase, applied to the proposed boxes and the proposed circuit.
        Dim objCurrentUnit As AbstractVolumeFlow.Unit
        Dim objCurrentTUnit As Temperature.Unit
        objCurrentUnit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.CoolingCircuitFlowrate)
        If objCurrentUnit Is Nothing Then objCurrentUnit = AbstractVolumeFlow.Unit.BaseUnit
        objCurrentTUnit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.CoolingCircuitTemperatureIn)
        If objCurrentTUnit Is Nothing Then objCurrentTUnit = Temperature.Unit.BaseUnit
        Dim objCurrentTOUnit As Temperature.Unit
        objCurrentTOUnit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.CoolingCircuitTemperatureOut)
        If objCurrentTOUnit Is Nothing Then objCurrentTOUnit = Temperature.Unit.BaseUnit

        Dim dblValue As Decimal
        dblValue = 0D

        ' A missing proposed circuit is created on the first proposed edit, independently of the
        ' base side.
        If mobjProposedCoolingCircuit Is Nothing Then mobjProposedCoolingCircuit = New DirectFurnaceCoolingCircuit()

        If Decimal.TryParse(txtProposedCoolingCircuit1TemperatureIn.Text, dblValue) Then
            mobjProposedCoolingCircuit.TemperatureIn = New Temperature(dblValue, objCurrentTUnit)
        Else
            mobjProposedCoolingCircuit.TemperatureIn = New Temperature(Decimal.MaxValue, objCurrentTUnit)
        End If

        ' The proposed flowrate uses the same 25 °C water density as the base side.
        If Decimal.TryParse(txtProposedCoolingCircuit1Flowrate.Text, dblValue) Then
            mobjProposedCoolingCircuit.Flowrate = New VolumeFlowLiquid(dblValue, Density.GenerateWaterDensity(New Temperature(25D, Temperature.Unit.Celsius)), objCurrentUnit)
        Else
            mobjProposedCoolingCircuit.Flowrate = New VolumeFlowLiquid(Decimal.MaxValue, Density.GenerateWaterDensity(New Temperature(25D, Temperature.Unit.Celsius)), objCurrentUnit)
        End If

        If Decimal.TryParse(txtProposedCoolingCircuit1TemperatureOut.Text, dblValue) Then
            mobjProposedCoolingCircuit.TemperatureOut = New Temperature(dblValue, objCurrentTOUnit)
        Else
            mobjProposedCoolingCircuit.TemperatureOut = New Temperature(Decimal.MaxValue, objCurrentTOUnit)
        End If


    End Sub

#End Region

#Region "Helper Methods"


    ''' <summary>
    ''' Animates the Hand Cursor on MouseEnter
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ShowHandCursor(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The cursor is set on the whole control, not on the icon, and ShowDefaultCursor puts it
        ' back on MouseLeave.
        Me.Cursor = Cursors.Hand
    End Sub

    ''' <summary>
    ''' Sets the Cursor as Default
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ShowDefaultCursor(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Shows the proper help for a given pictureBox
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ShowHelp(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The help topic name comes from the Tag of the sender, which may be a PictureBox or a
        ' ucCollapsiblePanel. Any other sender type leaves the name empty.
        Dim strName As String = ""
        Dim strFile As String = ""

        If TypeOf (sender) Is PictureBox Then
            Dim pctBox As PictureBox
            pctBox = CType(sender, PictureBox)
            ' When the Tag is Nothing, no help is shown.
            If pctBox.Tag Is Nothing Then Exit Sub
            strName = pctBox.Tag.ToString()
        ElseIf TypeOf (sender) Is ucCollapsiblePanel Then
            Dim pnl As ucCollapsiblePanel
            pnl = CType(sender, ucCollapsiblePanel)
            If pnl.Tag Is Nothing Then Exit Sub
            strName = pnl.Tag.ToString()
        End If

        ' Returns when no topic name was found, so help is never opened without a topic.
        If UtilModule.IsNullOrEmptyString(strName) Then Exit Sub

        ' The help file path comes from the controller, so this handler needs a controller set.
        strFile = mobjController.HelpFilePath

        ' The Windows Forms help viewer opens that file at the topic named by the Tag.
        Windows.Forms.Help.ShowHelp(Me, strFile, HelpNavigator.Topic, strName)

    End Sub
#End Region


#Region "Methods for the Screen's Components"
    ''' <summary>
    ''' Updates the Screen's information on the screen.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RefreshForm() Implements BaseFramework.View.IForm.RefreshForm

        ' Base is drawn before proposed, and each call sets the title again.
        Me.RefreshBase()
        Me.RefreshProposed()
    End Sub

    Public Sub RefreshBase()

        ' The title is updated before the loading guard, so it changes even when the rest of the
        ' refresh is skipped. For example, mintIndex 2 gives the title text followed by " 3".
        If mintIndex > -1 Then
            Me.lblXTitle.Text = ResourcesUtil.GetString(STR_TITLE) + " " + UtilModule.FormatNumber(mintIndex + 1, 0)
        End If
        ' If the flag is already set, this returns after the title. Otherwise it sets the flag so
        ' that the text written below does not run BaseEquipmentChanged.
        If mboolIsLoading Then Exit Sub
        mboolIsLoading = True

        ' With no circuit, or with the side disabled, the boxes are blanked. Placeholder words
        ' appear only when there is no controller and the side is enabled.
        If mobjBaseCoolingCircuit Is Nothing Or (Not mboolEnableBase) Then
            If (mobjController Is Nothing) And mboolEnableBase Then
                Me.txtBaseCoolingCircuit1Flowrate.Text = "flowrate"
                Me.txtBaseCoolingCircuit1TemperatureIn.Text = "in"
                Me.txtBaseCoolingCircuit1TemperatureOut.Text = "out"
            Else
                Me.txtBaseCoolingCircuit1Flowrate.Text = ""
                Me.txtBaseCoolingCircuit1TemperatureIn.Text = ""
                Me.txtBaseCoolingCircuit1TemperatureOut.Text = ""
            End If
        Else
            ' Stored values are converted into the currently selected units. Flowrate is formatted
            ' with 2 decimal places and temperatures with 0.
            Dim objCurrentUnit As AbstractVolumeFlow.Unit
            Dim objCurrentTUnit As Temperature.Unit
            objCurrentUnit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.CoolingCircuitFlowrate)
            If objCurrentUnit Is Nothing Then objCurrentUnit = AbstractVolumeFlow.Unit.BaseUnit
            objCurrentTUnit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.CoolingCircuitTemperatureIn)
            If objCurrentTUnit Is Nothing Then objCurrentTUnit = Temperature.Unit.BaseUnit
            Dim objCurrentTOUnit As Temperature.Unit
            objCurrentTOUnit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.CoolingCircuitTemperatureOut)
            If objCurrentTOUnit Is Nothing Then objCurrentTOUnit = Temperature.Unit.BaseUnit
            ' ValidateBase re-reads all three boxes on the next commit, so after any edit the
            ' circuit holds these formatted values.
            Me.txtBaseCoolingCircuit1Flowrate.Text = UtilModule.FormatNumber(mobjBaseCoolingCircuit.Flowrate.Value(objCurrentUnit), 2)
            Me.txtBaseCoolingCircuit1TemperatureIn.Text = UtilModule.FormatNumber(mobjBaseCoolingCircuit.TemperatureIn.Value(objCurrentTUnit), 0)
            Me.txtBaseCoolingCircuit1TemperatureOut.Text = UtilModule.FormatNumber(mobjBaseCoolingCircuit.TemperatureOut.Value(objCurrentTOUnit), 0)

        End If
        ' Cleared here so that later user edits and unit changes are handled again.
        mboolIsLoading = False
    End Sub
    Public Sub RefreshProposed()
        ' Mirrors RefreshBase for the proposed side, with the same title update and the same
        ' loading guard.
        If mintIndex > -1 Then
            Me.lblXTitle.Text = ResourcesUtil.GetString(STR_TITLE) + " " + UtilModule.FormatNumber(mintIndex + 1, 0)
        End If
        If mboolIsLoading Then Exit Sub
        mboolIsLoading = True

        ' Blanking follows the same rule as the base side, but uses the proposed enable flag.
        If mobjProposedCoolingCircuit Is Nothing Or (Not mboolEnableProposed) Then
            If (mobjController Is Nothing) And mboolEnableProposed Then
                Me.txtProposedCoolingCircuit1Flowrate.Text = "flowrate"
                Me.txtProposedCoolingCircuit1TemperatureIn.Text = "in"
                Me.txtProposedCoolingCircuit1TemperatureOut.Text = "out"
            Else
                Me.txtProposedCoolingCircuit1Flowrate.Text = ""
                Me.txtProposedCoolingCircuit1TemperatureIn.Text = ""
                Me.txtProposedCoolingCircuit1TemperatureOut.Text = ""
            End If
        Else
            Dim objCurrentUnit As AbstractVolumeFlow.Unit
            Dim objCurrentTUnit As Temperature.Unit
            objCurrentUnit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.CoolingCircuitFlowrate)
            If objCurrentUnit Is Nothing Then objCurrentUnit = AbstractVolumeFlow.Unit.BaseUnit
            objCurrentTUnit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.CoolingCircuitTemperatureIn)
            If objCurrentTUnit Is Nothing Then objCurrentTUnit = Temperature.Unit.BaseUnit
            Dim objCurrentTOUnit As Temperature.Unit
            objCurrentTOUnit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.CoolingCircuitTemperatureOut)
            If objCurrentTOUnit Is Nothing Then objCurrentTOUnit = Temperature.Unit.BaseUnit
            ' The proposed values use the same stored units and decimal places as the base side,
            ' so both columns always show the same units.
            Me.txtProposedCoolingCircuit1Flowrate.Text = UtilModule.FormatNumber(mobjProposedCoolingCircuit.Flowrate.Value(objCurrentUnit), 2)
            Me.txtProposedCoolingCircuit1TemperatureIn.Text = UtilModule.FormatNumber(mobjProposedCoolingCircuit.TemperatureIn.Value(objCurrentTUnit), 0)
            Me.txtProposedCoolingCircuit1TemperatureOut.Text = UtilModule.FormatNumber(mobjProposedCoolingCircuit.TemperatureOut.Value(objCurrentTOUnit), 0)

        End If
        mboolIsLoading = False
    End Sub

    ''' <summary>
    ''' (Re)Renders the Theme for this user control
    ''' </summary>
    ''' <param name="Theme"></param>
    ''' <remarks></remarks>
    Public Sub ChangeRender(ByVal Theme As Util.Form.ColorThemeType)
        ' The control's own back and fore colours come from the theme. The six text boxes are then
        ' recoloured one by one.
        Me.BackColor = Util.Form.ColorTheme.WindowColor(Theme)
        Me.ForeColor = Util.Form.ColorTheme.ForeColor(Theme)

        ' SetEnableBase and SetEnableProposed call this again after changing Enabled, so the text
        ' box colours are re-applied after each enable change.
        Util.Form.ColorTheme.RefreshControlBackColor(txtBaseCoolingCircuit1Flowrate, Theme)
        Util.Form.ColorTheme.RefreshControlBackColor(txtBaseCoolingCircuit1TemperatureIn, Theme)
        Util.Form.ColorTheme.RefreshControlBackColor(txtBaseCoolingCircuit1TemperatureOut, Theme)

        Util.Form.ColorTheme.RefreshControlBackColor(txtProposedCoolingCircuit1Flowrate, Theme)
        Util.Form.ColorTheme.RefreshControlBackColor(txtProposedCoolingCircuit1TemperatureIn, Theme)
        Util.Form.ColorTheme.RefreshControlBackColor(txtProposedCoolingCircuit1TemperatureOut, Theme)
    End Sub


    ''' <summary>
    ''' Changes the enabled status of the main Base component of the user control
    ''' </summary>
    ''' <param name="Enabled"></param>
    ''' <remarks></remarks>
    Private Sub SetEnableBase(ByVal Enabled As Boolean)
        ' Only the text boxes are disabled; the unit combos and help icons stay usable.
        txtBaseCoolingCircuit1Flowrate.Enabled = Enabled

        txtBaseCoolingCircuit1TemperatureIn.Enabled = Enabled
        txtBaseCoolingCircuit1TemperatureOut.Enabled = Enabled

        ' Recoloured only when a controller supplies a theme.
        If Not mobjController Is Nothing Then ChangeRender(mobjController.ColorTheme)
    End Sub

    ''' <summary>
    ''' Changes the enabled status of the main proposed component of the user control
    ''' </summary>
    ''' <param name="Enabled"></param>
    ''' <remarks></remarks>
    Private Sub SetEnableProposed(ByVal Enabled As Boolean)
        ' Same as SetEnableBase, but for the proposed boxes.
        txtProposedCoolingCircuit1Flowrate.Enabled = Enabled
        txtProposedCoolingCircuit1TemperatureIn.Enabled = Enabled
        txtProposedCoolingCircuit1TemperatureOut.Enabled = Enabled

        If Not mobjController Is Nothing Then ChangeRender(mobjController.ColorTheme)
    End Sub

    Private Sub UpdateFormLabels() Implements IMultiLangualForm.UpdateFormLabels
        ' Unlike the refresh methods, this does not check mintIndex, so an unset index of -1 shows
        ' as 0 in the title.
        Me.lblXTitle.Text = ResourcesUtil.GetString(STR_TITLE) + " " + UtilModule.FormatNumber(mintIndex + 1, 0)
        Me.lblXCoolingCircuit1Flowrate.Text = ResourcesUtil.GetString(STR_FLOWRATE)
        Me.lblXCoolingCircuit1TemperatureIn.Text = ResourcesUtil.GetString(STR_TEMPERATURE_IN)
        Me.lblXCoolingCircuit1TemperatureOut.Text = ResourcesUtil.GetString(STR_TEMPERATURE_OUT)
    End Sub

    ''' <summary>
    ''' Raised when the Flowrate unit changes
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CoolingCircuitFlowrate_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Ignored while the control is loading or has no controller. The flag is set so that
        ' storing the unit cannot start another refresh.
        If mboolIsLoading Or mobjController Is Nothing Then Exit Sub
        mboolIsLoading = True

        ' The selected combo item is taken as the unit object itself; an empty selection falls
        ' back to the base unit.
        Dim objCurrentUnit As AbstractVolumeFlow.Unit = CType(Me.UcCoolCoolingCircuit1FlowrateUnit.ComboBox1.SelectedItem, AbstractVolumeFlow.Unit)

        If objCurrentUnit Is Nothing Then objCurrentUnit = AbstractVolumeFlow.Unit.BaseUnit

        ' The choice is saved in the controller's unit manager, which every unit lookup in this
        ' control reads, so later parsing and display both use it.
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.CoolingCircuitFlowrate, objCurrentUnit)

        ' The flag must be cleared before the refreshes, because RefreshBase and RefreshProposed
        ' return early while it is set.
        mboolIsLoading = False

        ' Only sides that have a circuit are redrawn. Stored values are converted rather than
        ' re-parsed, so the quantity stays the same and only its displayed number changes.
        If Not mobjBaseCoolingCircuit Is Nothing Then RefreshBase()
        If Not mobjProposedCoolingCircuit Is Nothing Then RefreshProposed()

    End Sub

    ''' <summary>
    ''' Running when the temperature inlet unit changes
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CoolingCircuitTemperatureIn_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Same sequence as the flowrate handler, for the inlet temperature unit.
        If mboolIsLoading Or mobjController Is Nothing Then Exit Sub
        mboolIsLoading = True

        Dim objCurrentUnit As Temperature.Unit = CType(Me.UcCoolCoolingCircuit1TemperatureInUnit.ComboBox1.SelectedItem, Temperature.Unit)

        If objCurrentUnit Is Nothing Then objCurrentUnit = Temperature.Unit.BaseUnit

        ' The new inlet unit affects both the base and the proposed side, because both read the
        ' same stored unit.
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.CoolingCircuitTemperatureIn, objCurrentUnit)

        mboolIsLoading = False

        If Not mobjBaseCoolingCircuit Is Nothing Then RefreshBase()
        If Not mobjProposedCoolingCircuit Is Nothing Then RefreshProposed()

    End Sub
    ''' <summary>
    ''' Running when the temperature outlet unit changes
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CoolingCircuitTemperatureOut_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Same sequence as the flowrate handler, for the outlet temperature unit.
        If mboolIsLoading Or mobjController Is Nothing Then Exit Sub
        mboolIsLoading = True

        Dim objCurrentTOUnit As Temperature.Unit = CType(Me.UcCoolCoolingCircuit1TemperatureOutUnit.ComboBox1.SelectedItem, Temperature.Unit)

        If objCurrentTOUnit Is Nothing Then objCurrentTOUnit = Temperature.Unit.BaseUnit

        ' Both sides read this stored outlet unit on their next parse or refresh.
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.CoolingCircuitTemperatureOut, objCurrentTOUnit)

        mboolIsLoading = False

        If Not mobjBaseCoolingCircuit Is Nothing Then RefreshBase()
        If Not mobjProposedCoolingCircuit Is Nothing Then RefreshProposed()

    End Sub


    ''' <summary>
    ''' All three base boxes are first reset to the valid colour. With no circuit they stay that
    ''' way.
    ''' </summary>
    Public Sub RefreshValidationBase()
        Me.txtBaseCoolingCircuit1Flowrate.ForeColor = Constants.VALID_FORECOLOR
        Me.txtBaseCoolingCircuit1TemperatureIn.ForeColor = Constants.VALID_FORECOLOR
        Me.txtBaseCoolingCircuit1TemperatureOut.ForeColor = Constants.VALID_FORECOLOR
        If mobjBaseCoolingCircuit Is Nothing Then Exit Sub
        ' The circuit must implement IValidateEquipment. Every reported item is popped until the
        ' stack is empty, and only items whose PropertyID matches one of the three fields change a
        ' colour.
        Dim objList As Stack(Of ValidationItem) = CType(mobjBaseCoolingCircuit, IValidateEquipment).ValidateEquipment("", Nothing)
        Dim item As ValidationItem = Nothing
        Do While objList.Count > 0
            item = objList.Pop()
            ' The pop order does not matter, because each item only marks its own box with the
            ' invalid colour.
            Select Case item.PropertyID
                Case enumDirectFurnace.CoolingCircuitFlowrate
                    Me.txtBaseCoolingCircuit1Flowrate.ForeColor = Constants.INVALID_FORECOLOR
                Case enumDirectFurnace.CoolingCircuitTemperatureIn
                    Me.txtBaseCoolingCircuit1TemperatureIn.ForeColor = Constants.INVALID_FORECOLOR
                Case enumDirectFurnace.CoolingCircuitTemperatureOut
                    Me.txtBaseCoolingCircuit1TemperatureOut.ForeColor = Constants.INVALID_FORECOLOR
            End Select
        Loop
    End Sub

    ''' <summary>
    ''' Same as RefreshValidationBase, but for the proposed circuit and its boxes.
    ''' </summary>
    Public Sub RefreshValidationProposed()
        Me.txtProposedCoolingCircuit1Flowrate.ForeColor = Constants.VALID_FORECOLOR
        Me.txtProposedCoolingCircuit1TemperatureIn.ForeColor = Constants.VALID_FORECOLOR
        Me.txtProposedCoolingCircuit1TemperatureOut.ForeColor = Constants.VALID_FORECOLOR
        If mobjProposedCoolingCircuit Is Nothing Then Exit Sub
        ' Items for properties other than the three shown here are popped and ignored.
        Dim objList As Stack(Of ValidationItem) = CType(mobjProposedCoolingCircuit, IValidateEquipment).ValidateEquipment("", Nothing)
        Dim item As ValidationItem = Nothing
        Do While objList.Count > 0
            item = objList.Pop()
            Select Case item.PropertyID
                Case enumDirectFurnace.CoolingCircuitFlowrate
                    Me.txtProposedCoolingCircuit1Flowrate.ForeColor = Constants.INVALID_FORECOLOR
                Case enumDirectFurnace.CoolingCircuitTemperatureIn
                    Me.txtProposedCoolingCircuit1TemperatureIn.ForeColor = Constants.INVALID_FORECOLOR
                Case enumDirectFurnace.CoolingCircuitTemperatureOut
                    Me.txtProposedCoolingCircuit1TemperatureOut.ForeColor = Constants.INVALID_FORECOLOR
            End Select
        Loop
    End Sub


#End Region

End Class
End Namespace
