' Sets up and exposes a user control that shows one additional material in two side-by-side
' columns, a base one and a proposed one, each bound to an
' IDirectFurnaceAdditionalMaterialInformation object. Initialize must run once, after construction
' and with a controller that is not Nothing. It stores the controller and index, fills the unit
' and material-type combos, wires every event, applies the colour theme and updates labels, all
' while mboolIsLoading is True. After that, assigning Base, Proposed, Index or the Enable flags
' pushes data to the screen through RefreshBase or RefreshProposed, and mboolIsLoading stops one
' refresh from starting inside another. Help buttons open topics from the controller's help file,
' keyed by each button's Tag.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Util

Namespace ThermalEquipment.Direct_Furnace
    Partial Public Class ucAdditionalMaterial
        Inherits System.Windows.Forms.UserControl
        Implements IMultiLangualForm

#Region "Controls"

#End Region

#Region "Events"

#End Region

#Region "ProjectData"

        ''' <summary>
        ''' Guard flag shared by Initialize, the property setters and the refresh paths. While it is
        ''' True, the Base and Proposed setters only store the new object and the Index setter skips
        ''' its refresh, so assignments made during a load or refresh do not start another one.
        ''' </summary>
        Private mboolIsLoading As Boolean = False
        ''' <summary>
        ''' Position passed to Initialize or Index; it stays -1 until one of them sets it.
        ''' </summary>
        Private mintIndex As Integer = -1

        ''' <summary>
        ''' Backing value for EnableBase. The getter reports it, but the controls themselves only
        ''' change when the setter runs SetEnableBase.
        ''' </summary>
        Private mboolEnableBase As Boolean = True
        ''' <summary>
        ''' Backing value for EnableProposed, with the same split between the stored flag and the
        ''' controls as the base one.
        ''' </summary>
        Private mboolEnableProposed As Boolean = True

#End Region

#Region "Properties"

        ''' <summary>
        ''' Base-column material. Setting it stores the object and then, unless a load is already
        ''' under way, raises mboolIsLoading around RefreshBase so code that checks the flag during
        ''' the refresh sees a load in progress. If a load is already running, only the field
        ''' changes and the screen is left as it was.
        ''' </summary>
        Public Property Base() As IDirectFurnaceAdditionalMaterialInformation
            Get
                Return mobjBaseAdditionalMaterial
            End Get
            Set(ByVal Value As IDirectFurnaceAdditionalMaterialInformation)
                mobjBaseAdditionalMaterial = Value
                If Not mboolIsLoading Then
                    mboolIsLoading = True
                    RefreshBase()
                    mboolIsLoading = False
                End If
            End Set


        End Property


        ''' <summary>
        ''' Same contract as Base, for the proposed column and RefreshProposed.
        ''' </summary>
        Public Property Proposed() As IDirectFurnaceAdditionalMaterialInformation
            Get
                Return mobjProposedAdditionalMaterial
            End Get
            Set(ByVal Value As IDirectFurnaceAdditionalMaterialInformation)
                mobjProposedAdditionalMaterial = Value
                If Not mboolIsLoading Then
                    mboolIsLoading = True
                    RefreshProposed()
                    mboolIsLoading = False
                End If
            End Set
        End Property

        ''' <summary>
        ''' Setting Index updates mintIndex and, outside a load, calls RefreshBase only, so the
        ''' proposed column is not redrawn. This setter does not raise mboolIsLoading itself, so
        ''' that refresh runs with the flag False.
        ''' </summary>
        Public Property Index() As Integer
            Get
                Return mintIndex
            End Get
            Set(ByVal Value As Integer)
                mintIndex = Value
                If Not mboolIsLoading Then
                    RefreshBase()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Only swaps the stored controller. Unit combos, theme and labels stay as Initialize set
        ''' them up, while later theme changes from SetEnableBase or SetEnableProposed and help
        ''' lookups in ShowHelp use the new controller.
        ''' </summary>
        Public Property Controller() As IMinimumUIFormController
            Get
                Return mobjController
            End Get
            Set(ByVal value As IMinimumUIFormController)
                mobjController = value
            End Set
        End Property

        ''' <summary>
        ''' Setting EnableBase enables or disables the base inputs, re-themes, then redraws the base
        ''' column with mboolIsLoading True. Unlike Base, it does not check the flag first and
        ''' always sets it back to False afterwards, so assigning it while Initialize is running
        ''' would end the loading state early.
        ''' </summary>
        Public Property EnableBase() As Boolean
            Get
                Return mboolEnableBase
            End Get
            Set(ByVal Value As Boolean)
                ' SetEnableBase runs before the refresh, so RefreshBase already sees the controls
                ' in their new enabled state.
                mboolEnableBase = Value
                SetEnableBase(Value)
                mboolIsLoading = True
                RefreshBase()
                mboolIsLoading = False
            End Set
        End Property

        ''' <summary>
        ''' Mirror of EnableBase for the proposed column, with the same unconditional raise and
        ''' clear of mboolIsLoading.
        ''' </summary>
        Public Property EnableProposed() As Boolean
            Get
                Return mboolEnableProposed
            End Get
            Set(ByVal Value As Boolean)
                mboolEnableProposed = Value
                SetEnableProposed(Value)
                mboolIsLoading = True
                RefreshProposed()
                mboolIsLoading = False
            End Set
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' Applying the shared default font after InitializeComponent overrides the designer font,
        ''' and child controls that do not set their own font inherit it. Units, handlers and theme
        ''' are left for Initialize.
        ''' </summary>
        Public Sub New()

            ' This call is required by the Windows Form Designer.
            InitializeComponent()


            ' Add any initialization after the InitializeComponent() call.
            Me.Font = GalviNor.Util.Constants.DEFAULT_FONT

        End Sub
        ''' <summary>
        ''' Must be called once before the control is used, with a controller that is not Nothing,
        ''' because InitializeCboUnits reads mobjController.UnitManager without a check. A second
        ''' call would attach every handler again, so each event would run its handler twice. The
        ''' combos are filled before AddEventHandlers, so selection changes made while filling them
        ''' reach none of this control's handlers.
        ''' </summary>
        Public Sub Initialize(ByVal Controller As GalviNor.Integration.Framework.BaseFramework.Controller.IMinimumUIFormController, ByVal Index As Integer)
            mboolIsLoading = True
            mobjController = Controller
            mintIndex = Index
            InitializeCboUnits()
            InitializeCboMaterialType()
            AddEventHandlers()
            If Not Controller Is Nothing Then
                ChangeRender(Controller.ColorTheme)
            End If
            UpdateFormLabels()
            mboolIsLoading = False

        End Sub
        ''' <summary>
        ''' Resolves a display unit for each quantity from the controller's unit manager, keyed by
        ''' the furnace equipment type and a numeric slot. Whenever the manager returns Nothing, it
        ''' falls back to that quantity's base unit. For example, if the lookup with slot 52 returns
        ''' Nothing, the fusing temperature combo is fed with Temperature BaseUnit as its chosen
        ''' unit.
        ''' </summary>
        Private Sub InitializeCboUnits()

            ' Initialize Result comboboxes
            Dim lobjUnitResultLatentHeat As Units.LatentHeat.Unit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 51)
            If lobjUnitResultLatentHeat Is Nothing Then
                lobjUnitResultLatentHeat = Units.LatentHeat.Unit.BaseUnit

            End If
            Dim lobjUnitResultTemperature As Units.Temperature.Unit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 52)
            If lobjUnitResultTemperature Is Nothing Then
                lobjUnitResultTemperature = Units.Temperature.Unit.BaseUnit

            End If
            Dim lobjUnitResultMassFlow As Units.MassFlow.Unit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 53)
            If lobjUnitResultMassFlow Is Nothing Then
                lobjUnitResultMassFlow = Units.MassFlow.Unit.BaseUnit

            End If
            Dim lobjUnitResultTemperatureReactingIn As Units.Temperature.Unit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 54)
            If lobjUnitResultTemperatureReactingIn Is Nothing Then
                lobjUnitResultTemperatureReactingIn = Units.Temperature.Unit.BaseUnit

            End If
            ' The lookups are not in slot order: 56 and 58 are read before 55, which supplies the
            ' humidity unit. Keep each slot paired with its own variable and combo when
            ' reordering.
            Dim lobjUnitResultCp As Units.SpecificHeat.Unit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 56)
            If lobjUnitResultCp Is Nothing Then
                lobjUnitResultCp = Units.SpecificHeat.Unit.BaseUnit

            End If

            Dim lobjUnitResultEnergyReactingMaterial As Units.LatentHeat.Unit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 58)
            If lobjUnitResultEnergyReactingMaterial Is Nothing Then
                lobjUnitResultEnergyReactingMaterial = Units.LatentHeat.Unit.BaseUnit

            End If
            Dim lobjUnitResultHumidity As Units.DryWet.Unit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 55)
            If lobjUnitResultHumidity Is Nothing Then
                lobjUnitResultHumidity = Units.DryWet.Unit.BaseUnit
            End If


            ' Each combo receives the list built from its quantity's base unit together with the
            ' resolved unit. Latent heat feeds two combos, fusing latent heat and energy of
            ' reacting material, and temperature feeds two, each from its own slot. These combos
            ' carry no base or proposed prefix, and SetEnableBase and SetEnableProposed leave them
            ' alone.
            UnitsHelper.FeedUnitsToComboBox(UcCoolFusingLatentHeat.ComboBox1, GalviNor.Units.LatentHeat.Unit.BaseUnit, 0, lobjUnitResultLatentHeat)
            UnitsHelper.FeedUnitsToComboBox(UcCoolFusingTemperature.ComboBox1, GalviNor.Units.Temperature.Unit.BaseUnit, 0, lobjUnitResultTemperature)
            UnitsHelper.FeedUnitsToComboBox(UcCoolFlowrate.ComboBox1, GalviNor.Units.MassFlow.Unit.BaseUnit, 0, lobjUnitResultMassFlow)
            UnitsHelper.FeedUnitsToComboBox(UcCoolTemperature.ComboBox1, GalviNor.Units.Temperature.Unit.BaseUnit, 0, lobjUnitResultTemperatureReactingIn)
            UnitsHelper.FeedUnitsToComboBox(UcCoolCp.ComboBox1, GalviNor.Units.SpecificHeat.Unit.BaseUnit, 0, lobjUnitResultCp)
            UnitsHelper.FeedUnitsToComboBox(UcCoolEnergyReactingMaterial.ComboBox1, GalviNor.Units.LatentHeat.Unit.BaseUnit, 0, lobjUnitResultEnergyReactingMaterial)
            UnitsHelper.FeedUnitsToComboBox(UcCoolHumidity.ComboBox1, GalviNor.Units.DryWet.Unit.BaseUnit, 0, lobjUnitResultHumidity)
        End Sub
        ''' <summary>
        ''' Both columns get the same material-type list, filled separately so each combo keeps its
        ''' own selection.
        ''' </summary>
        Private Sub InitializeCboMaterialType()
            DirectFurnaceEnumFunctions.FeedFurnaceMaterialTypeToCombobox(cboBaseCategory)
            DirectFurnaceEnumFunctions.FeedFurnaceMaterialTypeToCombobox(cboProposedCategory)
        End Sub

        ''' <summary>
        ''' Wires the unit combos, text-box validation, key presses, category and fusing controls,
        ''' and help buttons. Text edits are handled on Validating, which fires when focus leaves
        ''' the box rather than on every keystroke.
        ''' </summary>
        Private Sub AddEventHandlers() Implements GalviNor.Integration.Framework.BaseFramework.View.IForm.AddEventHandlers


            AddHandler UcCoolFusingLatentHeat.ComboBox1.SelectedValueChanged, AddressOf AdditionalMaterialFusingLatentHeat_UnitChanged
            AddHandler UcCoolFusingTemperature.ComboBox1.SelectedValueChanged, AddressOf AdditionalMaterialFusingTemperature_UnitChanged
            AddHandler UcCoolFlowrate.ComboBox1.SelectedValueChanged, AddressOf AdditionalMaterialFlowrate_UnitChanged
            AddHandler UcCoolTemperature.ComboBox1.SelectedValueChanged, AddressOf AdditionalMaterialTemperature_UnitChanged
            AddHandler UcCoolCp.ComboBox1.SelectedValueChanged, AddressOf AdditionalMaterialCp_UnitChanged
            AddHandler UcCoolEnergyReactingMaterial.ComboBox1.SelectedValueChanged, AddressOf AdditionalMaterialEnergyReactingMaterial_UnitChanged
            AddHandler txtBaseDescription.Validating, AddressOf BaseEquipmentchanged
            AddHandler txtBaseFusingLatentHeat.Validating, AddressOf BaseEquipmentchanged
            AddHandler txtBaseFusingTemperature.Validating, AddressOf BaseEquipmentchanged
            AddHandler txtBaseFlowrate.Validating, AddressOf BaseEquipmentchanged
            AddHandler txtBaseTemperature.Validating, AddressOf BaseEquipmentchanged
            AddHandler txtBaseHumidity.Validating, AddressOf BaseEquipmentchanged
            AddHandler txtBaseCp.Validating, AddressOf BaseEquipmentchanged
            ' Validating on the material reacting percentage box goes to BaseCboEquipmentChanged,
            ' the same handler used by the category combo and the fusing checkbox, not
            ' BaseEquipmentchanged.
            AddHandler txtBaseMaterialReactingPercentage.Validating, AddressOf BaseCboEquipmentChanged
            AddHandler txtBaseEnergyReactingMaterial.Validating, AddressOf BaseEquipmentchanged
            AddHandler txtBasePercentageFoundInEndProduct.Validating, AddressOf BaseEquipmentchanged
            AddHandler txtBaseCOReleased.Validating, AddressOf BaseEquipmentchanged
            AddHandler txtBaseCO2Released.Validating, AddressOf BaseEquipmentchanged
            AddHandler txtBaseO2Released.Validating, AddressOf BaseEquipmentchanged

            AddHandler txtProposedDescription.Validating, AddressOf ProposedEquipmentChanged
            AddHandler txtProposedFusingLatentHeat.Validating, AddressOf ProposedEquipmentChanged
            AddHandler txtProposedFusingTemperature.Validating, AddressOf ProposedEquipmentChanged
            AddHandler txtProposedFlowrate.Validating, AddressOf ProposedEquipmentChanged
            AddHandler txtProposedTemperature.Validating, AddressOf ProposedEquipmentChanged
            AddHandler txtProposedHumidity.Validating, AddressOf ProposedEquipmentChanged
            AddHandler txtProposedCp.Validating, AddressOf ProposedEquipmentChanged
            ' As on the base side, the material reacting percentage box is routed to the Cbo
            ' handler.
            AddHandler txtProposedMaterialReactingPercentage.Validating, AddressOf ProposedCboEquipmentChanged
            AddHandler txtProposedEnergyReactingMaterial.Validating, AddressOf ProposedEquipmentChanged
            AddHandler txtProposedPercentageFoundInEndProduct.Validating, AddressOf ProposedEquipmentChanged
            AddHandler txtProposedCOReleased.Validating, AddressOf ProposedEquipmentChanged
            AddHandler txtProposedCO2Released.Validating, AddressOf ProposedEquipmentChanged
            AddHandler txtProposedO2Released.Validating, AddressOf ProposedEquipmentChanged

            ' KeyPress handlers go only on the numeric fields; the description boxes are left out.
            AddHandler txtBaseFusingLatentHeat.KeyPress, AddressOf BaseKey_Pressed
            AddHandler txtBaseFusingTemperature.KeyPress, AddressOf BaseKey_Pressed
            AddHandler txtBaseFlowrate.KeyPress, AddressOf BaseKey_Pressed
            AddHandler txtBaseTemperature.KeyPress, AddressOf BaseKey_Pressed
            AddHandler txtBaseHumidity.KeyPress, AddressOf BaseKey_Pressed
            AddHandler txtBaseCp.KeyPress, AddressOf BaseKey_Pressed
            AddHandler txtBaseMaterialReactingPercentage.KeyPress, AddressOf BaseKey_Pressed
            AddHandler txtBaseEnergyReactingMaterial.KeyPress, AddressOf BaseKey_Pressed
            AddHandler txtBasePercentageFoundInEndProduct.KeyPress, AddressOf BaseKey_Pressed
            AddHandler txtBaseCOReleased.KeyPress, AddressOf BaseKey_Pressed
            AddHandler txtBaseCO2Released.KeyPress, AddressOf BaseKey_Pressed
            AddHandler txtBaseO2Released.KeyPress, AddressOf BaseKey_Pressed

            AddHandler txtProposedFusingLatentHeat.KeyPress, AddressOf ProposedKey_Pressed
            AddHandler txtProposedFusingTemperature.KeyPress, AddressOf ProposedKey_Pressed
            AddHandler txtProposedFlowrate.KeyPress, AddressOf ProposedKey_Pressed
            AddHandler txtProposedTemperature.KeyPress, AddressOf ProposedKey_Pressed
            AddHandler txtProposedHumidity.KeyPress, AddressOf ProposedKey_Pressed
            AddHandler txtProposedCp.KeyPress, AddressOf ProposedKey_Pressed
            AddHandler txtProposedMaterialReactingPercentage.KeyPress, AddressOf ProposedKey_Pressed
            AddHandler txtProposedEnergyReactingMaterial.KeyPress, AddressOf ProposedKey_Pressed
            AddHandler txtProposedPercentageFoundInEndProduct.KeyPress, AddressOf ProposedKey_Pressed
            AddHandler txtProposedCOReleased.KeyPress, AddressOf ProposedKey_Pressed
            AddHandler txtProposedCO2Released.KeyPress, AddressOf ProposedKey_Pressed
            AddHandler txtProposedO2Released.KeyPress, AddressOf ProposedKey_Pressed

            AddHandler cboBaseCategory.SelectedValueChanged, AddressOf BaseCboEquipmentChanged
            AddHandler cboProposedCategory.SelectedValueChanged, AddressOf ProposedCboEquipmentChanged

            ' The fusing checkboxes react on Click, so each user click reaches the Cbo handler.
            AddHandler chkBaseIsFusing.Click, AddressOf BaseCboEquipmentChanged
            AddHandler chkProposedIsFusing.Click, AddressOf ProposedCboEquipmentChanged

            ' Both category combos share the common mouse-wheel behaviour from the utility
            ' library.
            AddHandler cboBaseCategory.MouseWheel, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel
            AddHandler cboProposedCategory.MouseWheel, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel

            ' The humidity unit combo is wired apart from the other unit combos, to its own
            ' handler.
            AddHandler UcCoolHumidity.ComboBox1.SelectedValueChanged, AddressOf AbsoluteHumidity_UnitChanged


            ' Every help button gets the same three handlers: hand cursor on enter, help on click,
            ' and default cursor on leave.
            AddHandler cmdHelpDescription.MouseEnter, AddressOf ShowHandCursor
            AddHandler cmdHelpMaterialType.MouseEnter, AddressOf ShowHandCursor
            AddHandler cmdHelpIsFusing.MouseEnter, AddressOf ShowHandCursor
            AddHandler cmdHelpFusingLatentHeat.MouseEnter, AddressOf ShowHandCursor
            AddHandler cmdHelpFusingTemperature.MouseEnter, AddressOf ShowHandCursor
            AddHandler cmdHelpFlowRateIn.MouseEnter, AddressOf ShowHandCursor
            AddHandler cmdHelpTemperatureIn.MouseEnter, AddressOf ShowHandCursor
            AddHandler cmdHelpHumidityIn.MouseEnter, AddressOf ShowHandCursor
            AddHandler cmdHelpCPIn.MouseEnter, AddressOf ShowHandCursor
            AddHandler cmdHelpMaterialReacting.MouseEnter, AddressOf ShowHandCursor
            AddHandler cmdHelpEnergyReleased.MouseEnter, AddressOf ShowHandCursor
            AddHandler cmdHelpMaterialInEndProduct.MouseEnter, AddressOf ShowHandCursor
            AddHandler cmdHelpCOReleased.MouseEnter, AddressOf ShowHandCursor
            AddHandler cmdHelpCO2Released.MouseEnter, AddressOf ShowHandCursor
            AddHandler cmdHelpO2Released.MouseEnter, AddressOf ShowHandCursor

            AddHandler cmdHelpDescription.Click, AddressOf ShowHelp
            AddHandler cmdHelpMaterialType.Click, AddressOf ShowHelp
            AddHandler cmdHelpIsFusing.Click, AddressOf ShowHelp
            AddHandler cmdHelpFusingLatentHeat.Click, AddressOf ShowHelp
            AddHandler cmdHelpFusingTemperature.Click, AddressOf ShowHelp
            AddHandler cmdHelpFlowRateIn.Click, AddressOf ShowHelp
            AddHandler cmdHelpTemperatureIn.Click, AddressOf ShowHelp
            AddHandler cmdHelpHumidityIn.Click, AddressOf ShowHelp
            AddHandler cmdHelpCPIn.Click, AddressOf ShowHelp
            AddHandler cmdHelpMaterialReacting.Click, AddressOf ShowHelp
            AddHandler cmdHelpEnergyReleased.Click, AddressOf ShowHelp
            AddHandler cmdHelpMaterialInEndProduct.Click, AddressOf ShowHelp
            AddHandler cmdHelpCOReleased.Click, AddressOf ShowHelp
            AddHandler cmdHelpCO2Released.Click, AddressOf ShowHelp
            AddHandler cmdHelpO2Released.Click, AddressOf ShowHelp

            AddHandler cmdHelpDescription.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpMaterialType.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpIsFusing.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpFusingLatentHeat.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpFusingTemperature.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpFlowRateIn.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpTemperatureIn.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpHumidityIn.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpCPIn.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpMaterialReacting.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpEnergyReleased.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpMaterialInEndProduct.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpCOReleased.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpCO2Released.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpO2Released.MouseLeave, AddressOf ShowDefaultCursor
        End Sub
        Private Sub RemoveEventHandlers() Implements GalviNor.Integration.Framework.BaseFramework.View.IForm.RemoveEventHandlers

        End Sub

        ''' <summary>
        ''' Sets the cursor of the whole user control, not of the button. The button shows it
        ''' because child controls without their own cursor inherit the parent's.
        ''' </summary>
        Private Sub ShowHandCursor(ByVal sender As Object, ByVal e As EventArgs)
            Cursor = Cursors.Hand
        End Sub
        Private Sub ShowDefaultCursor(ByVal sender As Object, ByVal e As EventArgs)
            Cursor = Cursors.Default
        End Sub
        ''' <summary>
        ''' Opens the help topic named by the sender's Tag in the controller's help file. Only
        ''' PictureBox and ucCollapsiblePanel senders are read; any other sender, a missing Tag or
        ''' blank tag text ends the call before the help file is touched.
        ''' </summary>
        Private Sub ShowHelp(ByVal sender As Object, ByVal e As EventArgs)
            Dim lstrTag As String = ""
            Dim lstrHelpFilePath As String = ""
            If TypeOf sender Is PictureBox Then
                Dim lobjChildcontrol As PictureBox = CType(sender, PictureBox)
                If lobjChildcontrol.Tag Is Nothing Then
                    Exit Sub
                Else
                    lstrTag = lobjChildcontrol.Tag.ToString()
                End If
            ElseIf TypeOf sender Is BaseFramework.CustomControl.ucCollapsiblePanel Then
                Dim lobjChildcontrol As BaseFramework.CustomControl.ucCollapsiblePanel = CType(sender, BaseFramework.CustomControl.ucCollapsiblePanel)
                If lobjChildcontrol.Tag Is Nothing Then
                    Exit Sub
                Else
                    lstrTag = lobjChildcontrol.Tag.ToString()
                End If
            End If
            If UtilModule.IsNullOrEmptyString(lstrTag) Then Exit Sub
            lstrHelpFilePath = mobjController.HelpFilePath
            ' HelpNavigator.Topic makes the Tag text the topic to open within the file at
            ' HelpFilePath, with this control as the parent window.
            Help.ShowHelp(Me, lstrHelpFilePath, HelpNavigator.Topic, lstrTag)
        End Sub

        ''' <summary>
        ''' Toggles the thirteen base text boxes, the category combo and the fusing checkbox, then
        ''' reapplies the theme when a controller is set. The unit combos and help buttons stay
        ''' enabled either way.
        ''' </summary>
        Private Sub SetEnableBase(ByVal Enabled As Boolean)
            txtBaseCO2Released.Enabled = Enabled
            txtBaseCOReleased.Enabled = Enabled
            txtBaseCp.Enabled = Enabled
            txtBaseDescription.Enabled = Enabled
            txtBaseEnergyReactingMaterial.Enabled = Enabled
            txtBaseFlowrate.Enabled = Enabled
            txtBaseFusingLatentHeat.Enabled = Enabled
            txtBaseFusingTemperature.Enabled = Enabled
            txtBaseHumidity.Enabled = Enabled
            txtBaseMaterialReactingPercentage.Enabled = Enabled
            txtBaseO2Released.Enabled = Enabled
            txtBasePercentageFoundInEndProduct.Enabled = Enabled
            txtBaseTemperature.Enabled = Enabled
            cboBaseCategory.Enabled = Enabled
            chkBaseIsFusing.Enabled = Enabled
            If Not mobjController Is Nothing Then ChangeRender(mobjController.ColorTheme)
        End Sub

        ''' <summary>
        ''' Same as SetEnableBase, for the proposed inputs.
        ''' </summary>
        Private Sub SetEnableProposed(ByVal Enabled As Boolean)
            txtProposedCO2Released.Enabled = Enabled
            txtProposedCOReleased.Enabled = Enabled
            txtProposedCp.Enabled = Enabled
            txtProposedDescription.Enabled = Enabled
            txtProposedEnergyReactingMaterial.Enabled = Enabled
            txtProposedFlowrate.Enabled = Enabled
            txtProposedFusingLatentHeat.Enabled = Enabled
            txtProposedFusingTemperature.Enabled = Enabled
            txtProposedHumidity.Enabled = Enabled
            txtProposedMaterialReactingPercentage.Enabled = Enabled
            txtProposedO2Released.Enabled = Enabled
            txtProposedPercentageFoundInEndProduct.Enabled = Enabled
            txtProposedTemperature.Enabled = Enabled
            cboProposedCategory.Enabled = Enabled
            chkProposedIsFusing.Enabled = Enabled
            If Not mobjController Is Nothing Then ChangeRender(mobjController.ColorTheme)
        End Sub

        ''' <summary>
        ''' Colours only this control. Child controls that do not set their own BackColor or
        ''' ForeColor pick these up, since Windows Forms passes both on from the parent. It is
        ''' called from Initialize and after each enable change.
        ''' </summary>
        Public Sub ChangeRender(ByVal Theme As GalviNor.Util.Form.ColorThemeType)
            Me.BackColor = GalviNor.Util.Form.ColorTheme.WindowColor(Theme)
            Me.ForeColor = GalviNor.Util.Form.ColorTheme.ForeColor(Theme)
        End Sub

#End Region

    End Class
End Namespace
