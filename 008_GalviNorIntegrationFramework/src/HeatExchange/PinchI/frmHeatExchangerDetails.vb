' Provides a dialog for editing one heat exchanger together with its hot and cold streams. The
' user picks a calculation method and which quantities are unknown, and an
' ExchangerDetailsCalculator fills those quantities in. Edits flow from the text boxes and combos
' through ValidateTextBox and ValidateCombobox into the form's exchanger and stream objects, then
' into the calculator. CalculateUnknowns writes the computed values back, and RefreshControlStatus
' decides what is editable and whether OK is enabled. Three flags (initializing, loading,
' updating) are shared by the handlers so that control changes made by code do not start nested
' recalculations. Results leave through the ExchangerChanged and ExchangerValidated events.
Option Strict On
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.HeatExchange.PinchI.AnalyseGlobaleController
Imports GalviNor.Units
Imports GalviNor.Util.Form.DefaultBehavior
Imports GalviNor.Util
Imports GalviNor.Util.Constants

' Linked between front-end and back-end
Namespace HeatExchange.PinchI
''' <summary>
''' Owns the exchanger and both stream objects, built in the public constructor, for as long as the
''' dialog is open. Callers only see these objects again through the ExchangerChanged event raised
''' by Save_Click.
''' </summary>
Public Class frmHeatExchangerDetails
    ' The heat exchanger instance to edit
    Private mobjHeatExchanger As HeatExchanger.HeatExchanger
    ' The hot stream instance to edit
    Private mobjHotStream As ProcessStream
    ' The cold stream instance to edit
    Private mobjColdStream As ProcessStream
    ' The calculator of exchanger details
    Private mobjExchangerDetails As New ExchangerDetailsCalculator
    ' Trace is we are currently updating (modifying fields)
    Private mboolIsUpdating As Boolean = False
    ''' <summary>
    ''' Set while RefreshForm or the public constructor writes stored values into the controls.
    ''' EquipmentChanged returns at once while it is True, so those writes neither recalculate nor
    ''' rebuild the fluid lists.
    ''' </summary>
    Private mboolIsLoading As Boolean = False
    ''' <summary>
    ''' Set while defaults are applied. While it is True, RefreshControlStatus returns early and
    ''' IsFeatureNotAvailableYet reports False, so no popup appears during construction.
    ''' </summary>
    Private mboolIsInitializing As Boolean = False

    ''' <summary>
    ''' Resource keys passed to ResourcesUtil.GetString by UpdateFormLabels, one for each caption or
    ''' button text.
    ''' </summary>
    Private Const STR_DUTY As Integer = 956
    Private Const STR_EFFICIENCY As Integer = 957
    Private Const STR_HOT_STREAM As Integer = 966
    Private Const STR_COLD_STREAM As Integer = 967
    Private Const STR_INIT_TEMP As Integer = 1304
    Private Const STR_FLOW_RATE As Integer = 1306
    Private Const STR_STREAM_NAME As Integer = 1324
    Private Const STR_FINAL_TEMP As Integer = 1413
    Private Const STR_OK As Integer = 3604
    Private Const STR_CANCEL As Integer = 3605
    Private Const STR_FLUID_TYPE_SMALL As Integer = 4200
    Private Const STR_FLUID As Integer = 4201
    Private Const STR_SPECIFIC_HEAT As Integer = 4202
    Private Const STR_STEAM_PRESSURE As Integer = 4203
    Private Const STR_HEAT_EXCHANGER As Integer = 7500
    Private Const STR_CALCULATION As Integer = 7501
    Private Const STR_UNKNOW As Integer = 7502
    Private Const STR_LMTD As Integer = 7503
    Private Const STR_CALCULATION_METHOD As Integer = 7504
    Private Const STR_STATE As Integer = 7505

    'Module variables used to load the physical properties only once instead of doing a DB query each time
    Private marrLiquidPhysicalProperties As PhysicalProperty() = ModuleStream.LiquidFluidList
    ''' <summary>
    ''' Field initializers run when the form is constructed, before InitializeComponent, so each
    ''' dialog reads these lists once. HotFluidChanged and ColdFluidChanged index them by the fluid
    ''' combo's SelectedIndex, so their order has to match the order used when the fluid combos were
    ''' filled.
    ''' </summary>
    Private marrGasPhysicalProperties As PhysicalProperty() = ModuleStream.GasFluidList
    Private marrSolidPhysicalProperties As PhysicalProperty() = ModuleStream.SolidFluidList
    ''' <summary>
    ''' The hot utility list feeds only the HotUtility branch. The boiler feed water list below
    ''' feeds only the cold BoilerFeedWater branch.
    ''' </summary>
    Private marrHotUtilityPhysicalProperties As PhysicalProperty() = ModuleStream.fctHotUtilityList()
    Private marrBoilerFeedWaterPhysicalProperties As PhysicalProperty() = ModuleStream.fctBoilerFeedWaterList()

    ''' <summary>
    ''' Private, so it only runs through Me.New in the public constructor. Handlers are attached
    ''' before the defaults are set, so the selections below fire them. Setting cboCalculationMethod
    ''' runs CalculationMethodChanged, which fills the three unknown combos for DutyKnown. Only
    ''' after that do the cboInconnue1 and cboInconnue2 assignments find their items.
    ''' </summary>
    Private Sub New()
        InitializeComponent()
        ' The form is initializing
        mboolIsInitializing = True
        ' Attach the event handler
        InitializeEventHandler()
        ' Add the data item to the combo box
        InitializeCombobox()
        ' Set the title color
        PanelHot.HeaderBackColor1 = DefaultBehavior.HOT_STREAM_COLOR
        ' The header colours come from DefaultBehavior and are set only here. RefreshForm does not
        ' set them again.
        PanelCold.HeaderBackColor1 = DefaultBehavior.COLD_STREAM_COLOR
        ' Set the default value
        cboCalculationMethod.SelectedItem = Parser.ExchangerCalculationMethodToString(Parser.enumExchangerCalculationMethod.DutyKnown)

        ' Under DutyKnown, cboInconnue1 lists the hot temperatures and the hot flow rate, and
        ' cboInconnue2 lists the cold ones. HotFlowRate and ColdFlowRate can therefore be selected
        ' here.
        cboInconnue1.SelectedItem = Parser.ExchangerUnknownInputToString(Parser.enumExchangerUnknownInput.HotFlowRate)
        cboInconnue2.SelectedItem = Parser.ExchangerUnknownInputToString(Parser.enumExchangerUnknownInput.ColdFlowRate)

        ' Sets the calculator's unknowns directly, matching the combo selections and the single
        ' Efficiency item that DutyKnown puts into cboInconnue3, before any handler has copied
        ' them with ValidateCombobox.
        mobjExchangerDetails.Unknown1 = Parser.enumExchangerUnknownInput.HotFlowRate
        mobjExchangerDetails.Unknown2 = Parser.enumExchangerUnknownInput.ColdFlowRate
        mobjExchangerDetails.Unknown3 = Parser.enumExchangerUnknownInput.Efficiency
        ' Looks like by default we have a "process fluid"
        cboHotFluidType.SelectedIndex = 0
        cboColdFluidType.SelectedIndex = 0

        ' InitializeCombobox adds the states in the order Gas, Liquid, Solid, so index 0 selects
        ' Gas.
        cboHotState.SelectedIndex = 0
        cboColdState.SelectedIndex = 0

        ' The initialisation is completed
        mboolIsInitializing = False
    End Sub

    ''' <summary>
    ''' Display the form for a given exchanger and its link streams
    ''' </summary>
    Public Sub New(ByVal HeatExchanger As HeatExchanger.HeatExchanger, ByVal HotStream As ProcessStream, ByVal ColdStream As ProcessStream)
        ' Runs the private constructor first, so the controls, combo lists and default selections
        ' exist before any stream value is written into them.
        Me.New()

        ' Replacing Nothing with default objects lets the rest of the form dereference the three
        ' fields without checks, for example mobjHeatExchanger.Name in Exchanger_Validated and
        ' Cancel_Click.
        If HeatExchanger Is Nothing Then HeatExchanger = New HeatExchanger.HeatExchanger()
        If HotStream Is Nothing Then HotStream = New ProcessStream()
        If ColdStream Is Nothing Then ColdStream = New ProcessStream()

        ' The fields hold new objects built from the arguments, not the argument references. The
        ' edited values reach the caller as the event arguments of ExchangerChanged.
        mobjHeatExchanger = New HeatExchanger.HeatExchanger(HeatExchanger)
        mobjHotStream = New ProcessStream(HotStream, True)
        mobjColdStream = New ProcessStream(ColdStream, True)

        ' RefreshForm sets mboolIsLoading, so the combo and text assignments it makes do not
        ' recalculate. The fluid lists are then rebuilt while loading, the stored fluid and
        ' specific heat are put back, and the explicit EquipmentChanged call pushes the loaded
        ' values into the objects and the calculator in one pass. Its sender is Nothing, so no
        ' fluid list is rebuilt again.
        RefreshForm()
        ' To avoid a lot of popup, the update should be done once
        mboolIsInitializing = True
        mboolIsLoading = True
        ' Each rebuild selects index 0, which raises HotFluidChanged or ColdFluidChanged and
        ' writes that fluid's default specific heat. The nested EquipmentChanged returns at once
        ' because loading is set, and IsFeatureNotAvailableYet returns False because initializing
        ' is set.
        UpdateHotFluidList()
        UpdateColdFluidList()
        ' The rebuilt lists select their first fluid, so the stored fluid and specific heat are restored.
        If mobjHotStream.Fluid >= 0 AndAlso mobjHotStream.Fluid < cboHotFluid.Items.Count Then
            cboHotFluid.SelectedIndex = mobjHotStream.Fluid
            tbHotCp.Text = UnitUtil.FormatNumber(mobjHotStream.SpecificHeat)
        End If
        If mobjColdStream.Fluid >= 0 AndAlso mobjColdStream.Fluid < cboColdFluid.Items.Count Then
            cboColdFluid.SelectedIndex = mobjColdStream.Fluid
            tbColdCp.Text = UnitUtil.FormatNumber(mobjColdStream.SpecificHeat)
        End If
        mboolIsLoading = False
        mboolIsInitializing = False
        ' Passing Nothing as sender skips the fluid-type branches in EquipmentChanged, so the
        ' lists and selections restored above stay as they are.
        EquipmentChanged(Nothing, EventArgs.Empty)

        ' Runs after all flags are cleared, so the read-only state, OK button and enabled controls
        ' reflect the loaded data.
        RefreshControlStatus()
    End Sub

    ''' <summary>
    ''' Attach the event handler
    ''' </summary>
    Private Sub InitializeEventHandler()
        ' Only cboCalculationMethod goes to CalculationMethodChanged. The combos that method
        ' refills route to EquipmentChanged, so changing the method recalculates through the new
        ' unknown selections.
        AddHandler cboCalculationMethod.SelectedIndexChanged, AddressOf CalculationMethodChanged

        ' The calculator reports validation results through this event. Exchanger_Validated
        ' colours the affected text boxes and raises the form's own ExchangerValidated with the
        ' same stack.
        AddHandler mobjExchangerDetails.ExchangerValidated, AddressOf Exchanger_Validated

        AddHandler cboInconnue1.SelectedIndexChanged, AddressOf EquipmentChanged
        AddHandler cboInconnue2.SelectedIndexChanged, AddressOf EquipmentChanged
        AddHandler cboInconnue3.SelectedIndexChanged, AddressOf EquipmentChanged

        AddHandler cboHotFluidType.SelectedIndexChanged, AddressOf EquipmentChanged
        AddHandler cboHotFluid.SelectedIndexChanged, AddressOf HotFluidChanged
        ' cboHotState has two handlers, which run in the order attached. EquipmentChanged rebuilds
        ' the hot fluid list for the new state. HotStateChanged runs afterwards.
        AddHandler cboHotState.SelectedIndexChanged, AddressOf EquipmentChanged
        AddHandler cboHotState.SelectedIndexChanged, AddressOf HotStateChanged

        AddHandler cboColdFluidType.SelectedIndexChanged, AddressOf EquipmentChanged
        AddHandler cboColdFluid.SelectedIndexChanged, AddressOf ColdFluidChanged
        AddHandler cboColdState.SelectedIndexChanged, AddressOf EquipmentChanged

        ' Add the mouse wheel handler
        AddHandler cboCalculationMethod.MouseWheel, AddressOf Combobox_MouseWheel
        AddHandler cboInconnue1.MouseWheel, AddressOf Combobox_MouseWheel
        AddHandler cboInconnue2.MouseWheel, AddressOf Combobox_MouseWheel
        AddHandler cboInconnue3.MouseWheel, AddressOf Combobox_MouseWheel

        ' Validating has CancelEventArgs, which the relaxed delegate passes to EquipmentChanged as
        ' EventArgs. Cancel is never set there, so focus always leaves the box.
        AddHandler tbHotName.Validating, AddressOf EquipmentChanged

        ' The name boxes get no KeyPress handler, so they accept any character and Return does not
        ' recalculate from them. The numeric boxes below filter keys through Key_Pressed.
        AddHandler tbHotCp.Validating, AddressOf EquipmentChanged
        AddHandler tbHotSteamPressure.Validating, AddressOf EquipmentChanged
        AddHandler tbHotInitialTemperature.Validating, AddressOf EquipmentChanged
        AddHandler tbHotFinalTemperature.Validating, AddressOf EquipmentChanged
        AddHandler tbHotFlowRate.Validating, AddressOf EquipmentChanged

        AddHandler tbColdName.Validating, AddressOf EquipmentChanged

        AddHandler tbColdCp.Validating, AddressOf EquipmentChanged
        AddHandler tbColdInitialTemperature.Validating, AddressOf EquipmentChanged
        AddHandler tbColdFinalTemperature.Validating, AddressOf EquipmentChanged
        AddHandler tbColdFlowRate.Validating, AddressOf EquipmentChanged

        AddHandler tbDuty.Validating, AddressOf EquipmentChanged
        AddHandler tbEfficiency.Validating, AddressOf EquipmentChanged

        AddHandler tbHotCp.KeyPress, AddressOf Key_Pressed
        AddHandler tbHotSteamPressure.KeyPress, AddressOf Key_Pressed
        AddHandler tbHotInitialTemperature.KeyPress, AddressOf Key_Pressed
        AddHandler tbHotFinalTemperature.KeyPress, AddressOf Key_Pressed
        AddHandler tbHotFlowRate.KeyPress, AddressOf Key_Pressed

        AddHandler tbColdCp.KeyPress, AddressOf Key_Pressed
        AddHandler tbColdInitialTemperature.KeyPress, AddressOf Key_Pressed
        AddHandler tbColdFinalTemperature.KeyPress, AddressOf Key_Pressed
        AddHandler tbColdFlowRate.KeyPress, AddressOf Key_Pressed

        AddHandler tbDuty.KeyPress, AddressOf Key_Pressed
        AddHandler tbEfficiency.KeyPress, AddressOf Key_Pressed
    End Sub

    ''' <summary>
    ''' Add the data items to the combo box
    ''' </summary>
    Private Sub InitializeCombobox()
        ' The item strings are parsed back by Parser and StreamType later, so the same
        ' ToString/Parse pair must describe each item, or the parse will not match.
        Me.cboCalculationMethod.Items.Clear()
        cboCalculationMethod.Items.Add(Parser.ExchangerCalculationMethodToString(Parser.enumExchangerCalculationMethod.DutyKnown))
        cboCalculationMethod.Items.Add(Parser.ExchangerCalculationMethodToString(Parser.enumExchangerCalculationMethod.DutyUnknown))
        cboCalculationMethod.Items.Add(Parser.ExchangerCalculationMethodToString(Parser.enumExchangerCalculationMethod.EfficiencyKnown))

        Dim arrHotStreamType As List(Of String) = AnalyseGlobaleController.InitializeHeatExchangerStreamHotFluidType()
        cboHotFluidType.Items.Clear()
        For Each item As String In arrHotStreamType
            cboHotFluidType.Items.Add(item)
        Next
        ' The variable is reused for the cold side, which can offer a different set of types from
        ' the hot side.
        arrHotStreamType = AnalyseGlobaleController.InitializeHeatExchangerStreamColdFluidType()
        cboColdFluidType.Items.Clear()
        For Each item As String In arrHotStreamType
            cboColdFluidType.Items.Add(item)
        Next
        ' The index order Gas, Liquid, Solid is relied on by the constructor's SelectedIndex = 0
        ' default. The selected text is parsed with Parser.ParseFluidState wherever the state is
        ' read.
        cboHotState.Items.Clear()
        cboHotState.Items.Add(Parser.FluidStateToString(Parser.enumFluidState.Gas))
        cboHotState.Items.Add(Parser.FluidStateToString(Parser.enumFluidState.Liquid))
        cboHotState.Items.Add(Parser.FluidStateToString(Parser.enumFluidState.Solid))
        cboColdState.Items.Clear()
        cboColdState.Items.Add(Parser.FluidStateToString(Parser.enumFluidState.Gas))
        cboColdState.Items.Add(Parser.FluidStateToString(Parser.enumFluidState.Liquid))
        cboColdState.Items.Add(Parser.FluidStateToString(Parser.enumFluidState.Solid))
    End Sub

    ''' <summary>
    ''' Enable or diable control according to unkown values
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RefreshControlStatus()
        ' The form is initializing, we can not read the combobox yet
        If mboolIsInitializing Then Exit Sub
        ' cboInconnue3 is not checked here. Under every method it is filled by
        ' CalculationMethodChanged in the same pass as the other two.
        If cboInconnue1.SelectedItem Is Nothing Then Exit Sub
        If cboInconnue2.SelectedItem Is Nothing Then Exit Sub

        ' Enable and disable according to unknown
        If ((Parser.ParseExchangerUnknownInput(CStr(cboInconnue1.SelectedItem)) = Parser.enumExchangerUnknownInput.HotInitialTemperature) _
           Or (Parser.ParseExchangerUnknownInput(CStr(cboInconnue2.SelectedItem)) = Parser.enumExchangerUnknownInput.HotInitialTemperature) _
           Or (Parser.ParseExchangerUnknownInput(CStr(cboInconnue3.SelectedItem)) = Parser.enumExchangerUnknownInput.HotInitialTemperature)) Then
            tbHotInitialTemperature.ReadOnly = True
        Else
            tbHotInitialTemperature.ReadOnly = False
        End If

        If ((Parser.ParseExchangerUnknownInput(CStr(cboInconnue1.SelectedItem)) = Parser.enumExchangerUnknownInput.HotFinalTemperature) _
            Or (Parser.ParseExchangerUnknownInput(CStr(cboInconnue2.SelectedItem)) = Parser.enumExchangerUnknownInput.HotFinalTemperature) _
            Or (Parser.ParseExchangerUnknownInput(CStr(cboInconnue3.SelectedItem)) = Parser.enumExchangerUnknownInput.HotFinalTemperature)) Then
            tbHotFinalTemperature.ReadOnly = True
        Else
            tbHotFinalTemperature.ReadOnly = False
        End If

        If ((Parser.ParseExchangerUnknownInput(CStr(cboInconnue1.SelectedItem)) = Parser.enumExchangerUnknownInput.HotFlowRate) _
            Or (Parser.ParseExchangerUnknownInput(CStr(cboInconnue2.SelectedItem)) = Parser.enumExchangerUnknownInput.HotFlowRate) _
            Or (Parser.ParseExchangerUnknownInput(CStr(cboInconnue3.SelectedItem)) = Parser.enumExchangerUnknownInput.HotFlowRate)) Then
            tbHotFlowRate.ReadOnly = True
        Else
            tbHotFlowRate.ReadOnly = False
        End If

        If ((Parser.ParseExchangerUnknownInput(CStr(cboInconnue1.SelectedItem)) = Parser.enumExchangerUnknownInput.ColdInitialTemperature) _
            Or (Parser.ParseExchangerUnknownInput(CStr(cboInconnue2.SelectedItem)) = Parser.enumExchangerUnknownInput.ColdInitialTemperature) _
            Or (Parser.ParseExchangerUnknownInput(CStr(cboInconnue3.SelectedItem)) = Parser.enumExchangerUnknownInput.ColdInitialTemperature)) Then
            tbColdInitialTemperature.ReadOnly = True
        Else
            tbColdInitialTemperature.ReadOnly = False
        End If

        If ((Parser.ParseExchangerUnknownInput(CStr(cboInconnue1.SelectedItem)) = Parser.enumExchangerUnknownInput.ColdFinalTemperature) _
            Or (Parser.ParseExchangerUnknownInput(CStr(cboInconnue2.SelectedItem)) = Parser.enumExchangerUnknownInput.ColdFinalTemperature) _
            Or (Parser.ParseExchangerUnknownInput(CStr(cboInconnue3.SelectedItem)) = Parser.enumExchangerUnknownInput.ColdFinalTemperature)) Then
            tbColdFinalTemperature.ReadOnly = True
        Else
            tbColdFinalTemperature.ReadOnly = False
        End If

        If ((Parser.ParseExchangerUnknownInput(CStr(cboInconnue1.SelectedItem)) = Parser.enumExchangerUnknownInput.ColdFlowRate) _
            Or (Parser.ParseExchangerUnknownInput(CStr(cboInconnue2.SelectedItem)) = Parser.enumExchangerUnknownInput.ColdFlowRate) _
            Or (Parser.ParseExchangerUnknownInput(CStr(cboInconnue3.SelectedItem)) = Parser.enumExchangerUnknownInput.ColdFlowRate)) Then
            tbColdFlowRate.ReadOnly = True
        Else
            tbColdFlowRate.ReadOnly = False
        End If

        If ((Parser.ParseExchangerUnknownInput(CStr(cboInconnue1.SelectedItem)) = Parser.enumExchangerUnknownInput.Duty) _
            Or (Parser.ParseExchangerUnknownInput(CStr(cboInconnue2.SelectedItem)) = Parser.enumExchangerUnknownInput.Duty) _
            Or (Parser.ParseExchangerUnknownInput(CStr(cboInconnue3.SelectedItem)) = Parser.enumExchangerUnknownInput.Duty)) Then
            tbDuty.ReadOnly = True
        Else
            tbDuty.ReadOnly = False
        End If

        If ((Parser.ParseExchangerUnknownInput(CStr(cboInconnue1.SelectedItem)) = Parser.enumExchangerUnknownInput.Efficiency) _
            Or (Parser.ParseExchangerUnknownInput(CStr(cboInconnue2.SelectedItem)) = Parser.enumExchangerUnknownInput.Efficiency) _
            Or (Parser.ParseExchangerUnknownInput(CStr(cboInconnue3.SelectedItem)) = Parser.enumExchangerUnknownInput.Efficiency)) Then
            tbEfficiency.ReadOnly = True
        Else
            tbEfficiency.ReadOnly = False
        End If

        ' Runs validation on the calculator's current state. The IsValid result read next is the
        ' only thing that enables OK, so the dialog cannot be confirmed with input the calculator
        ' rejects.
        mobjExchangerDetails.Validate("", Nothing)

        If mobjExchangerDetails.IsValid Then
            cmdOK.Enabled = True
        Else
            cmdOK.Enabled = False
        End If

        ' For steam, both hot temperatures are forced read-only after the unknown checks above and
        ' override them. CalculateUnknowns fills both temperatures from the calculator, and
        ' specific heat is replaced by steam pressure.
        If mobjExchangerDetails.IsSteamFluid Then
            tbHotCp.Enabled = False
            lbHotCpCaption.Enabled = False
            cmdHotCpUnit.Enabled = False
            tbHotSteamPressure.Enabled = True
            lbHotSteamPressureCaption.Enabled = True
            cmdHotSteamPressureUnit.Enabled = True
            tbHotInitialTemperature.ReadOnly = True
            tbHotFinalTemperature.ReadOnly = True
        Else
            tbHotCp.Enabled = True
            lbHotCpCaption.Enabled = True
            cmdHotCpUnit.Enabled = True
            tbHotSteamPressure.Enabled = False
            lbHotSteamPressureCaption.Enabled = False
            cmdHotSteamPressureUnit.Enabled = False
        End If

        ' cboInconnue3 is hidden under all three methods, but its selection still reaches the
        ' calculator through ValidateCombobox. DutyUnknown locks cboInconnue2 to its single Duty
        ' item, and EfficiencyKnown locks both, each of which holds a single item.
        Select Case mobjExchangerDetails.CalculationMethod
            Case Parser.enumExchangerCalculationMethod.DutyKnown
                cboInconnue1.Enabled = True
                cboInconnue2.Enabled = True
                cboInconnue3.Visible = False
            Case Parser.enumExchangerCalculationMethod.DutyUnknown
                cboInconnue1.Enabled = True
                cboInconnue2.Enabled = False
                cboInconnue3.Visible = False
            Case Parser.enumExchangerCalculationMethod.EfficiencyKnown
                cboInconnue1.Enabled = False
                cboInconnue2.Enabled = False
                cboInconnue3.Visible = False
        End Select

        lbUnknown1.Enabled = cboInconnue1.Enabled
        lbUnknown2.Enabled = cboInconnue2.Enabled
        lbUnknown3.Visible = cboInconnue3.Visible

        ' The state choice applies only to UtilityWasteHeat, the only hot type whose fluid list
        ' depends on it. This reads the combo Text rather than SelectedItem.
        If StreamType.ParseStreamType(cboHotFluidType.Text) = StreamType.enumStreamType.UtilityWasteHeat Then
            cboHotState.Enabled = True
        Else
            cboHotState.Enabled = False
        End If
        lbHotState.Enabled = cboHotState.Enabled

        If StreamType.ParseStreamType(cboColdFluidType.Text) = StreamType.enumStreamType.UtilityWasteHeat Then
            cboColdState.Enabled = True
        Else
            cboColdState.Enabled = False
        End If
        lbColdState.Enabled = cboColdState.Enabled
    End Sub

    ''' <summary>
    ''' Display the data using the object
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RefreshForm()
        ' Every control write below fires handlers. EquipmentChanged returns early while this flag
        ' is set, so the stored values are displayed without being read back or recalculated in
        ' between.
        mboolIsLoading = True

        ' Refresh data for heat exchanger unit
        If mobjHeatExchanger IsNot Nothing Then
            Me.Text = mobjHeatExchanger.Name
            tbDuty.Text = UnitUtil.FormatNumber(mobjHeatExchanger.Duty)
        End If

        ' Refresh data for hot stream
        If mobjHotStream IsNot Nothing Then
            tbHotName.Text = mobjHotStream.Name
            ' With loading set, this selection does not rebuild cboHotFluid, which is why the
            ' public constructor calls UpdateHotFluidList and UpdateColdFluidList afterwards.
            cboHotFluidType.SelectedItem = StreamType.StreamTypeToString(mobjHotStream.FluidType)
            tbHotInitialTemperature.Text = UnitUtil.FormatNumber(mobjHotStream.InitialTemperature)
            tbHotFinalTemperature.Text = UnitUtil.FormatNumber(mobjHotStream.FinalTemperature)
            tbHotFlowRate.Text = UnitUtil.FormatNumber(mobjHotStream.FlowRate)
            ' SteamPressure is a plain Decimal (ValidateTextBox parses into it directly), so it
            ' uses UtilModule.FormatNumber instead of the unit-aware UnitUtil formatter.
            tbHotSteamPressure.Text = UtilModule.FormatNumber(mobjHotStream.SteamPressure)
        End If

        ' Refresh data for cold stream
        If mobjColdStream IsNot Nothing Then
            tbColdName.Text = mobjColdStream.Name
            cboColdFluidType.SelectedItem = StreamType.StreamTypeToString(mobjColdStream.FluidType)
            tbColdInitialTemperature.Text = UnitUtil.FormatNumber(mobjColdStream.InitialTemperature)
            tbColdFinalTemperature.Text = UnitUtil.FormatNumber(mobjColdStream.FinalTemperature)
            tbColdFlowRate.Text = UnitUtil.FormatNumber(mobjColdStream.FlowRate)
        End If

        ' Compute unknown values of the selected calculation approach
        If Not mobjExchangerDetails Is Nothing Then
            ' Efficiency and LMTD are shown here whether or not they are unknown. The private
            ' CalculateUnknowns below then runs the calculator again and overwrites only the
            ' fields flagged unknown.
            mobjExchangerDetails.CalculateUnknowns()
            tbEfficiency.Text = UtilModule.FormatNumber(mobjExchangerDetails.Efficiency)
            tbLMTD.Text = UtilModule.FormatNumber(mobjExchangerDetails.LMTD)
        End If

        CalculateUnknowns()
        ' Refresh the drawing
        RefreshExchangerPicture()
        ' Labels are fetched again on every refresh, so a language change shows up the next time
        ' RefreshForm runs.
        UpdateFormLabels()

        mboolIsLoading = False
    End Sub

    ''' <summary>
    ''' Refresh exchanger picture
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RefreshExchangerPicture()
        ' Decimal.MaxValue marks an unreadable entry here, the same way ValidateTextBox marks one.
        ' Every temperature label gets °C because the text boxes are read as Celsius.
        Dim decTemperature As Decimal = Decimal.MaxValue

        ' Refresh picture with temperature
        If Not mobjHotStream Is Nothing Then
            ' Each TryParse overwrites decTemperature. The explicit reset replaces the 0 that a
            ' failed TryParse leaves, so empty text shows the MaxValue marker rather than 0 °C.
            If Not Decimal.TryParse(tbHotInitialTemperature.Text, decTemperature) Then decTemperature = Decimal.MaxValue
            lbHotTin.Text = UtilModule.FormatNumber(decTemperature) & " °C"
            If Not Decimal.TryParse(tbHotFinalTemperature.Text, decTemperature) Then decTemperature = Decimal.MaxValue
            lbHotTout.Text = UtilModule.FormatNumber(decTemperature) & " °C"
        End If

        If Not mobjColdStream Is Nothing Then
            If Not Decimal.TryParse(tbColdInitialTemperature.Text, decTemperature) Then decTemperature = Decimal.MaxValue
            lbColdTin.Text = UtilModule.FormatNumber(decTemperature) & " °C"
            If Not Decimal.TryParse(tbColdFinalTemperature.Text, decTemperature) Then decTemperature = Decimal.MaxValue
            lbColdTout.Text = UtilModule.FormatNumber(decTemperature) & " °C"
        End If
    End Sub

    ''' <summary>
    ''' Compute unknown values of the selected calculation approach
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CalculateUnknowns()
        ' Only quantities the calculator flags as unknown are written back, so values the user
        ' typed as knowns are never replaced. For example, with HotFlowRate unknown, only
        ' tbHotFlowRate, among the hot inputs, changes.
        mobjExchangerDetails.CalculateUnknowns()

        If mobjExchangerDetails.IsDutyUnknown Then
            tbDuty.Text = UtilModule.FormatNumber(mobjExchangerDetails.Duty)
        End If

        If mobjExchangerDetails.IsEfficiencyUnknown Then
            tbEfficiency.Text = UtilModule.FormatNumber(mobjExchangerDetails.Efficiency)
        End If

        If mobjExchangerDetails.IsHotTinUnknown Then
            tbHotInitialTemperature.Text = UtilModule.FormatNumber(mobjExchangerDetails.HotTin)
        End If

        If mobjExchangerDetails.IsHotToutUnknown Then
            tbHotFinalTemperature.Text = UtilModule.FormatNumber(mobjExchangerDetails.HotTout)
        End If

        If mobjExchangerDetails.IsHotFlowRateUnknown Then
            tbHotFlowRate.Text = UtilModule.FormatNumber(mobjExchangerDetails.HotFlowRate)
        End If

        If mobjExchangerDetails.IsColdTinUnknown Then
            tbColdInitialTemperature.Text = UtilModule.FormatNumber(mobjExchangerDetails.ColdTin)
        End If

        If mobjExchangerDetails.IsColdToutUnknown Then
            tbColdFinalTemperature.Text = UtilModule.FormatNumber(mobjExchangerDetails.ColdTout)
        End If

        If mobjExchangerDetails.IsColdFlowRateUnknown Then
            tbColdFlowRate.Text = UtilModule.FormatNumber(mobjExchangerDetails.ColdFlowRate)
        End If

        ' For steam, both hot temperatures are written from the calculator even when neither is a
        ' selected unknown, which matches RefreshControlStatus locking those boxes.
        If mobjExchangerDetails.IsSteamFluid Then
            tbHotInitialTemperature.Text = UtilModule.FormatNumber(mobjExchangerDetails.HotTin)
            tbHotFinalTemperature.Text = UtilModule.FormatNumber(mobjExchangerDetails.HotTout)
        End If

        ' LMTD is not an input. It is always shown from the calculator after each computation.
        tbLMTD.Text = UtilModule.FormatNumber(mobjExchangerDetails.LMTD)
    End Sub

#Region "Update object"
    ''' <summary>
    ''' Update the unit and stream according to the UI
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ValidateTextBox()
        ' Units are fixed: duty in kW, specific heat in kJ/(kg·°C), temperatures in °C and flow in
        ' kg/s. Any text that fails Decimal.TryParse (current culture) is stored as
        ' Decimal.MaxValue through the single-argument constructors, so the calculator receives a
        ' marker rather than 0.
        Dim decValue As Decimal
        ' Update data for heat exchanger unit
        If mobjHeatExchanger IsNot Nothing Then
            If Not Decimal.TryParse(tbDuty.Text, decValue) Then
                mobjHeatExchanger.Duty = New HeatLoad(Decimal.MaxValue)
            Else
                mobjHeatExchanger.Duty = New HeatLoad(decValue, HeatLoad.Unit.KiloWatt)
            End If
        End If

        ' Update data for hot stream
        If mobjHotStream IsNot Nothing Then
            mobjHotStream.Name = tbHotName.Text
            If Not Decimal.TryParse(tbHotCp.Text, decValue) Then
                mobjHotStream.SpecificHeat = New SpecificHeat(Decimal.MaxValue)
            Else
                mobjHotStream.SpecificHeat = New SpecificHeat(decValue, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
            End If
            ' VB passes a property ByRef by copying it back after the call, so SteamPressure
            ' receives the parsed value. On failure TryParse writes 0, which the next line
            ' replaces with MaxValue.
            If Not Decimal.TryParse(tbHotSteamPressure.Text, mobjHotStream.SteamPressure) Then
                mobjHotStream.SteamPressure = Decimal.MaxValue
            End If
            If Not Decimal.TryParse(tbHotInitialTemperature.Text, decValue) Then
                mobjHotStream.InitialTemperature = New Temperature(Decimal.MaxValue)
            Else
                mobjHotStream.InitialTemperature = New Temperature(decValue, Temperature.Unit.Celsius)
            End If

            If Not Decimal.TryParse(tbHotFinalTemperature.Text, decValue) Then
                mobjHotStream.FinalTemperature = New Temperature(Decimal.MaxValue)
            Else
                mobjHotStream.FinalTemperature = New Temperature(decValue, Temperature.Unit.Celsius)
            End If

            If Not Decimal.TryParse(tbHotFlowRate.Text, decValue) Then
                mobjHotStream.FlowRate = New MassFlow(Decimal.MaxValue)
            Else
                mobjHotStream.FlowRate = New MassFlow(decValue, MassFlow.Unit.KiloPerSecond)
            End If
        End If

        ' Update data for cold stream
        If mobjColdStream IsNot Nothing Then
            mobjColdStream.Name = tbColdName.Text
            If Not Decimal.TryParse(tbColdCp.Text, decValue) Then
                mobjColdStream.SpecificHeat = New SpecificHeat(Decimal.MaxValue)
            Else
                mobjColdStream.SpecificHeat = New SpecificHeat(decValue, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
            End If

            If Not Decimal.TryParse(tbColdInitialTemperature.Text, decValue) Then
                mobjColdStream.InitialTemperature = New Temperature(Decimal.MaxValue)
            Else
                mobjColdStream.InitialTemperature = New Temperature(decValue, Temperature.Unit.Celsius)
            End If

            If Not Decimal.TryParse(tbColdFinalTemperature.Text, decValue) Then
                mobjColdStream.FinalTemperature = New Temperature(Decimal.MaxValue)
            Else
                mobjColdStream.FinalTemperature = New Temperature(decValue, Temperature.Unit.Celsius)
            End If

            If Not Decimal.TryParse(tbColdFlowRate.Text, decValue) Then
                mobjColdStream.FlowRate = New MassFlow(Decimal.MaxValue)
            Else
                mobjColdStream.FlowRate = New MassFlow(decValue, MassFlow.Unit.KiloPerSecond)
            End If
        End If

        ' Update data of exchanger details
        If Not mobjExchangerDetails Is Nothing Then
            ' Same ByRef write-back as SteamPressure. Efficiency lives only on the calculator, not
            ' on the exchanger or streams.
            If Not Decimal.TryParse(tbEfficiency.Text, mobjExchangerDetails.Efficiency) Then
                mobjExchangerDetails.Efficiency = Decimal.MaxValue
            End If
        End If
    End Sub

    ''' <summary>
    ''' Update the unit and stream according to the UI
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ValidateCombobox()
        ' Fluid is stored as a position in the current fluid list, not as a name. The public
        ' constructor restores it by the same index, so it depends on the list order produced by
        ' UpdateHotFluidList and UpdateColdFluidList.
        If mobjHotStream IsNot Nothing Then
            mobjHotStream.FluidType = StreamType.ParseStreamType(CStr(cboHotFluidType.SelectedItem))
            mobjHotStream.Fluid = cboHotFluid.SelectedIndex
        End If

        If Not mobjColdStream Is Nothing Then
            mobjColdStream.FluidType = StreamType.ParseStreamType(CStr(cboColdFluidType.SelectedItem))
            mobjColdStream.Fluid = cboColdFluid.SelectedIndex
        End If

        If Not mobjExchangerDetails Is Nothing Then
            ' The method and all three unknowns are copied on every pass, including the hidden
            ' cboInconnue3, so the calculator always matches the visible selections.
            mobjExchangerDetails.CalculationMethod = Parser.ParseExchangerCalculationMethod(CStr(cboCalculationMethod.SelectedItem))
            mobjExchangerDetails.Unknown1 = Parser.ParseExchangerUnknownInput(CStr(cboInconnue1.SelectedItem))
            mobjExchangerDetails.Unknown2 = Parser.ParseExchangerUnknownInput(CStr(cboInconnue2.SelectedItem))
            mobjExchangerDetails.Unknown3 = Parser.ParseExchangerUnknownInput(CStr(cboInconnue3.SelectedItem))
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Add the hot fluid to the list according to the fluid type
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateHotFluidList()
        ' Enabled is reset first because only the WasteFlashSteam branch disables the combo.
        ' Without the reset, the combo would stay locked after switching away from that type.
        cboHotFluid.Enabled = True
        Select Case StreamType.ParseStreamType(CStr(cboHotFluidType.SelectedItem))
            Case StreamType.enumStreamType.ProcessLiquid, StreamType.enumStreamType.LiquidEffluent
                cboHotFluid.Items.Clear()
                For Each objPhysicalProp As PhysicalProperty In marrLiquidPhysicalProperties
                    cboHotFluid.Items.Add(objPhysicalProp.Name)
                Next
                ' Clearing leaves SelectedIndex at -1, so selecting 0 always raises
                ' SelectedIndexChanged and HotFluidChanged with cboHotFluid as sender.
                cboHotFluid.SelectedIndex = 0
            Case StreamType.enumStreamType.ProcessGas, StreamType.enumStreamType.GasEffluent
                cboHotFluid.Items.Clear()
                For Each objPhysicalProp As PhysicalProperty In marrGasPhysicalProperties
                    cboHotFluid.Items.Add(objPhysicalProp.Name)
                Next
                cboHotFluid.SelectedIndex = 0
            Case StreamType.enumStreamType.ProcessSolid, StreamType.enumStreamType.SolidEffluent
                cboHotFluid.Items.Clear()
                For Each objPhysicalProp As PhysicalProperty In marrSolidPhysicalProperties
                    cboHotFluid.Items.Add(objPhysicalProp.Name)
                Next
                cboHotFluid.SelectedIndex = 0
            Case StreamType.enumStreamType.HotUtility
                cboHotFluid.Items.Clear()
                For Each objPhysicalProp As PhysicalProperty In marrHotUtilityPhysicalProperties
                    cboHotFluid.Items.Add(objPhysicalProp.Name)
                Next
                cboHotFluid.SelectedIndex = 0
            Case StreamType.enumStreamType.WasteFlashSteam
                cboHotFluid.Items.Clear()
                For Each objPhysicalProp As PhysicalProperty In marrGasPhysicalProperties
                    cboHotFluid.Items.Add(objPhysicalProp.Name)
                Next
                ' Waste flash steam reuses the gas list but fixes the selection at the steam entry
                ' found by ModuleStream and locks the combo. HotFluidChanged therefore reads Cp
                ' from marrGasPhysicalProperties at that index.
                cboHotFluid.SelectedIndex = ModuleStream.GetGasSteamFluidIndex()
                cboHotFluid.Enabled = False
            Case StreamType.enumStreamType.UtilityWasteHeat
                ' This type takes its list from cboHotState: Gas, Liquid or Solid chooses the
                ' matching ModuleStream list. HotFluidChanged must index the cached array for the
                ' same state.
                Dim arrSourcePhysical As PhysicalProperty() = Nothing

                cboHotFluid.Items.Clear()
                Select Case Parser.ParseFluidState(CStr(Me.cboHotState.SelectedItem))
                    Case Parser.enumFluidState.Gas
                        arrSourcePhysical = ModuleStream.GasFluidList()
                    Case Parser.enumFluidState.Liquid
                        arrSourcePhysical = ModuleStream.LiquidFluidList()
                    Case Parser.enumFluidState.Solid
                        arrSourcePhysical = ModuleStream.SolidFluidList()
                End Select

                For Each objPhysicalProp As PhysicalProperty In arrSourcePhysical
                    cboHotFluid.Items.Add(objPhysicalProp.Name)
                Next
                cboHotFluid.SelectedIndex = 0
        End Select
        ' Called with sender Nothing so Cp and the stream are refreshed even for a type that no
        ' branch handles, and so EquipmentChanged does not treat the call as a fluid-type change
        ' and rebuild the list again.
        HotFluidChanged(Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Add the hot fluid to the list according to the fluid type
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateColdFluidList()
        ' Only ProcessLiquid, ProcessGas and BoilerFeedWater fill the cold list. For the other
        ' listed types the list keeps its previous items, and ColdFluidChanged leaves tbColdCp
        ' unchanged.
        Select Case StreamType.ParseStreamType(CStr(cboColdFluidType.SelectedItem))
            Case StreamType.enumStreamType.ProcessLiquid
                cboColdFluid.Items.Clear()
                For Each objPhysicalProp As PhysicalProperty In marrLiquidPhysicalProperties
                    cboColdFluid.Items.Add(objPhysicalProp.Name)
                Next
                cboColdFluid.SelectedIndex = 0
            Case StreamType.enumStreamType.ProcessGas
                cboColdFluid.Items.Clear()
                For Each objPhysicalProp As PhysicalProperty In marrGasPhysicalProperties
                    cboColdFluid.Items.Add(objPhysicalProp.Name)
                Next
                cboColdFluid.SelectedIndex = 0
            Case StreamType.enumStreamType.BoilerFeedWater
                cboColdFluid.Items.Clear()
                For Each objPhysicalProp As PhysicalProperty In marrBoilerFeedWaterPhysicalProperties
                    cboColdFluid.Items.Add(objPhysicalProp.Name)
                Next
                cboColdFluid.SelectedIndex = 0
            Case StreamType.enumStreamType.Environment
            Case StreamType.enumStreamType.ColdUtility
            Case StreamType.enumStreamType.LiquidEffluent
            Case StreamType.enumStreamType.GasEffluent
        End Select
        ' Like the hot side, this runs with sender Nothing, so the Cp and the recalculation
        ' refresh without rebuilding the list again.
        ColdFluidChanged(Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Update label according to the selected language
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateFormLabels()
        ' Labels are matched to keys purely by position in the designer layout, so renaming or
        ' moving a label means updating its line here.
        UcCollapsiblePanel4.HeaderTitle = ResourcesUtil.GetString(STR_CALCULATION)
        Label16.Text = ResourcesUtil.GetString(STR_CALCULATION_METHOD)
        lbUnknown1.Text = ResourcesUtil.GetString(STR_UNKNOW) & " 1"
        lbUnknown2.Text = ResourcesUtil.GetString(STR_UNKNOW) & " 2"
        lbUnknown3.Text = ResourcesUtil.GetString(STR_UNKNOW) & " 3"

        PanelHot.HeaderTitle = ResourcesUtil.GetString(STR_HOT_STREAM)
        Label22.Text = ResourcesUtil.GetString(STR_STREAM_NAME)
        Label18.Text = ResourcesUtil.GetString(STR_FLUID_TYPE_SMALL)
        lbHotState.Text = ResourcesUtil.GetString(STR_STATE)
        Label14.Text = ResourcesUtil.GetString(STR_FLUID)
        lbHotCpCaption.Text = ResourcesUtil.GetString(STR_SPECIFIC_HEAT)
        lbHotSteamPressureCaption.Text = ResourcesUtil.GetString(STR_STEAM_PRESSURE)
        Label6.Text = ResourcesUtil.GetString(STR_INIT_TEMP)
        Label5.Text = ResourcesUtil.GetString(STR_FINAL_TEMP)
        Label2.Text = ResourcesUtil.GetString(STR_FLOW_RATE)

        PanelCold.HeaderTitle = ResourcesUtil.GetString(STR_COLD_STREAM)
        Label31.Text = ResourcesUtil.GetString(STR_STREAM_NAME)
        Label30.Text = ResourcesUtil.GetString(STR_FLUID_TYPE_SMALL)
        lbColdState.Text = ResourcesUtil.GetString(STR_STATE)
        Label28.Text = ResourcesUtil.GetString(STR_FLUID)
        Label29.Text = ResourcesUtil.GetString(STR_SPECIFIC_HEAT)
        Label26.Text = ResourcesUtil.GetString(STR_INIT_TEMP)
        Label25.Text = ResourcesUtil.GetString(STR_FINAL_TEMP)
        Label24.Text = ResourcesUtil.GetString(STR_FLOW_RATE)

        Label4.Text = ResourcesUtil.GetString(STR_DUTY)
        Label12.Text = ResourcesUtil.GetString(STR_EFFICIENCY)
        Label3.Text = ResourcesUtil.GetString(STR_LMTD)
        cmdCancel.Text = ResourcesUtil.GetString(STR_CANCEL)
        cmdOK.Text = ResourcesUtil.GetString(STR_OK)
    End Sub

    ''' <summary>
    ''' Show if the calculation is not completed about the combinaison fluid, hotutility, env or coldutility
    ''' </summary>
    ''' <returns></returns>
    Private Function IsFeatureNotAvailableYet() As Boolean
        ' The hot check reads the stored FluidType, which ValidateCombobox sets, and the fluid
        ' combo's index. The cold check reads the combo directly, because EquipmentChanged calls
        ' this before ValidateCombobox stores the new cold type. For example, choosing Environment
        ' or ColdUtility for the cold stream returns True.
        If mboolIsInitializing Then Return False
        If mobjHotStream Is Nothing Then Return False
        If mobjHotStream.FluidType = StreamType.enumStreamType.HotUtility Then
            If cboHotFluid.SelectedIndex = 2 Or cboHotFluid.SelectedIndex = 3 Then
                Return True
            End If
        End If
        If StreamType.ParseStreamType(CStr(cboColdFluidType.SelectedItem)) = StreamType.enumStreamType.Environment Or StreamType.ParseStreamType(CStr(cboColdFluidType.SelectedItem)) = StreamType.enumStreamType.ColdUtility Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Central recalculation handler, reached from text validation, Return keys, combo changes and
    ''' the fluid handlers. Its own control writes fire handlers that call back in, and the updating
    ''' flag turns those nested calls into no-ops, so each user action leads to exactly one pass.
    ''' </summary>
    Private Sub EquipmentChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsUpdating Then Exit Sub
        If mboolIsLoading Then Exit Sub

        ' Show a pop up to avoid wrong selection being done
        ' If we are on the form, we are updating the data so we should not popup
        mboolIsUpdating = True

        ' If the user changed the fluid type or hot utility state manually, it has to be updated here
        If Not sender Is Nothing Then
            ' test is the user wish an utility and unutility at the same point stream
            If sender.Equals(cboColdFluidType) Then
                If IsFeatureNotAvailableYet() Then
                    ShowFeatureNotAvailableYet()
                    ' Puts the combo back to the stream's stored type, which ValidateCombobox has
                    ' not yet overwritten. The resulting SelectedIndexChanged returns early
                    ' because updating is set. The list is then rebuilt below for the restored
                    ' type, since sender is still cboColdFluidType.
                    cboColdFluidType.SelectedItem = StreamType.StreamTypeToString(mobjColdStream.FluidType)
                End If
            End If
            If sender.Equals(cboHotFluidType) Or sender.Equals(cboHotState) Then
                ' UpdateHotFluidList ends in HotFluidChanged, which calls back here. That nested
                ' call is blocked by the updating flag, so the Cp it wrote is picked up by
                ' ValidateTextBox just below.
                UpdateHotFluidList()
            End If
            If sender.Equals(cboColdFluidType) Or sender.Equals(cboColdState) Then
                UpdateColdFluidList()
            End If
        End If

        ' Text boxes are read before combos, and both are read before the objects are handed to
        ' the calculator, so CalculateUnknowns always sees this pass's input.
        ValidateTextBox()
        ValidateCombobox()

        If Not sender Is Nothing Then
            If sender.Equals(cboHotFluid) Then
                ValidateCombobox()
            End If
        End If

        ' Calculate the unknowns
        mobjExchangerDetails.HeatExchanger = mobjHeatExchanger
        ' The same objects are assigned on every pass. HotFluidState comes straight from the
        ' combo, because the streams do not carry it.
        mobjExchangerDetails.HotStream = mobjHotStream
        mobjExchangerDetails.ColdStream = mobjColdStream
        mobjExchangerDetails.HotFluidState = Parser.ParseFluidState(CStr(Me.cboHotState.SelectedItem))
        ' The order matters: compute, write the unknowns into the text boxes, redraw the
        ' temperature labels from those boxes, and then validate and toggle the controls.
        CalculateUnknowns()
        RefreshExchangerPicture()
        RefreshControlStatus()

        mboolIsUpdating = False
    End Sub

    ''' <summary>
    ''' Rebuilds the candidate unknowns for the chosen method. Selecting index 0 in each combo fires
    ''' EquipmentChanged, which copies the new selections into the calculator. For a steam hot
    ''' fluid, the hot temperatures are left out because the calculator derives them anyway.
    ''' </summary>
    Private Sub CalculationMethodChanged(ByVal sender As Object, ByVal e As EventArgs)
        cboInconnue1.Items.Clear()
        cboInconnue2.Items.Clear()
        cboInconnue3.Items.Clear()
        Select Case Parser.ParseExchangerCalculationMethod(CStr(cboCalculationMethod.SelectedItem))
            ' Each combo gets a single item, so the unknowns are fixed at the hot outlet, the cold
            ' outlet and duty. RefreshControlStatus disables cboInconnue1 and cboInconnue2 for
            ' this method.
            Case Parser.enumExchangerCalculationMethod.EfficiencyKnown
                cboInconnue1.Items.Add(Parser.ExchangerUnknownInputToString(Parser.enumExchangerUnknownInput.HotFinalTemperature))
                cboInconnue2.Items.Add(Parser.ExchangerUnknownInputToString(Parser.enumExchangerUnknownInput.ColdFinalTemperature))
                cboInconnue3.Items.Add(Parser.ExchangerUnknownInputToString(Parser.enumExchangerUnknownInput.Duty))
            ' Unknown 1 may be any hot or cold temperature or flow, and Unknown 2 is fixed to
            ' Duty. Without steam, cboInconnue1 has six items; with steam it has four.
            Case Parser.enumExchangerCalculationMethod.DutyUnknown
                If Not mobjExchangerDetails.IsSteamFluid Then
                    cboInconnue1.Items.Add(Parser.ExchangerUnknownInputToString(Parser.enumExchangerUnknownInput.HotInitialTemperature))
                    cboInconnue1.Items.Add(Parser.ExchangerUnknownInputToString(Parser.enumExchangerUnknownInput.HotFinalTemperature))
                End If
                cboInconnue1.Items.Add(Parser.ExchangerUnknownInputToString(Parser.enumExchangerUnknownInput.HotFlowRate))
                cboInconnue1.Items.Add(Parser.ExchangerUnknownInputToString(Parser.enumExchangerUnknownInput.ColdInitialTemperature))
                cboInconnue1.Items.Add(Parser.ExchangerUnknownInputToString(Parser.enumExchangerUnknownInput.ColdFinalTemperature))
                cboInconnue1.Items.Add(Parser.ExchangerUnknownInputToString(Parser.enumExchangerUnknownInput.ColdFlowRate))
                cboInconnue2.Items.Add(Parser.ExchangerUnknownInputToString(Parser.enumExchangerUnknownInput.Duty))
                cboInconnue3.Items.Add(Parser.ExchangerUnknownInputToString(Parser.enumExchangerUnknownInput.Efficiency))
            ' Unknown 1 is taken from the hot side and Unknown 2 from the cold side, with
            ' Efficiency as the third. Without steam this gives three and three candidates; with
            ' steam, only the hot flow rate on the hot side.
            Case Parser.enumExchangerCalculationMethod.DutyKnown
                If Not mobjExchangerDetails.IsSteamFluid Then
                    cboInconnue1.Items.Add(Parser.ExchangerUnknownInputToString(Parser.enumExchangerUnknownInput.HotInitialTemperature))
                    cboInconnue1.Items.Add(Parser.ExchangerUnknownInputToString(Parser.enumExchangerUnknownInput.HotFinalTemperature))
                End If
                cboInconnue1.Items.Add(Parser.ExchangerUnknownInputToString(Parser.enumExchangerUnknownInput.HotFlowRate))
                cboInconnue2.Items.Add(Parser.ExchangerUnknownInputToString(Parser.enumExchangerUnknownInput.ColdInitialTemperature))
                cboInconnue2.Items.Add(Parser.ExchangerUnknownInputToString(Parser.enumExchangerUnknownInput.ColdFinalTemperature))
                cboInconnue2.Items.Add(Parser.ExchangerUnknownInputToString(Parser.enumExchangerUnknownInput.ColdFlowRate))
                cboInconnue3.Items.Add(Parser.ExchangerUnknownInputToString(Parser.enumExchangerUnknownInput.Efficiency))
        End Select
        ' The guard leaves a combo unselected when no method branch matched and the lists stayed
        ' empty.
        If cboInconnue1.Items.Count > 0 Then cboInconnue1.SelectedIndex = 0
        If cboInconnue2.Items.Count > 0 Then cboInconnue2.SelectedIndex = 0
        If cboInconnue3.Items.Count > 0 Then cboInconnue3.SelectedIndex = 0
    End Sub

    Private Sub HotFluidChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' On a disallowed combination the dialog warns and selects the stored fluid index again.
        ' That selection raises this handler once more, with the same check.
        If IsFeatureNotAvailableYet() Then
            ShowFeatureNotAvailableYet()
            cboHotFluid.SelectedIndex = mobjHotStream.Fluid
        End If

        Select Case StreamType.ParseStreamType(CStr(cboHotFluidType.SelectedItem))
            Case StreamType.enumStreamType.ProcessLiquid, StreamType.enumStreamType.LiquidEffluent
                ' Specific heat is taken from the cached array that matches how UpdateHotFluidList
                ' filled the combo, rounded to 2 decimals. For example, a liquid at index 3 shows
                ' marrLiquidPhysicalProperties(3).PropertyCoefficient.
                tbHotCp.Text = UnitUtil.FormatNumber(marrLiquidPhysicalProperties(cboHotFluid.SelectedIndex).PropertyCoefficient, 2)
            Case StreamType.enumStreamType.ProcessGas, StreamType.enumStreamType.GasEffluent, StreamType.enumStreamType.WasteFlashSteam
                tbHotCp.Text = UnitUtil.FormatNumber(marrGasPhysicalProperties(cboHotFluid.SelectedIndex).PropertyCoefficient, 2)
            Case StreamType.enumStreamType.ProcessSolid, StreamType.enumStreamType.SolidEffluent
                tbHotCp.Text = UnitUtil.FormatNumber(marrSolidPhysicalProperties(cboHotFluid.SelectedIndex).PropertyCoefficient, 2)
            Case StreamType.enumStreamType.HotUtility
                tbHotCp.Text = UnitUtil.FormatNumber(marrHotUtilityPhysicalProperties(cboHotFluid.SelectedIndex).PropertyCoefficient, 2)
            Case StreamType.enumStreamType.UtilityWasteHeat
                Select Case Parser.ParseFluidState(CStr(Me.cboHotState.SelectedItem))
                    Case Parser.enumFluidState.Gas
                        tbHotCp.Text = UnitUtil.FormatNumber(marrGasPhysicalProperties(cboHotFluid.SelectedIndex).PropertyCoefficient, 2)
                    Case Parser.enumFluidState.Liquid
                        tbHotCp.Text = UnitUtil.FormatNumber(marrLiquidPhysicalProperties(cboHotFluid.SelectedIndex).PropertyCoefficient, 2)
                    Case Parser.enumFluidState.Solid
                        tbHotCp.Text = UnitUtil.FormatNumber(marrSolidPhysicalProperties(cboHotFluid.SelectedIndex).PropertyCoefficient, 2)
                End Select
        End Select

        ' The original sender is passed on, so a change made by the user on cboHotFluid is treated
        ' as such by EquipmentChanged, while calls from the list rebuilds arrive with Nothing.
        EquipmentChanged(sender, e)
    End Sub

    Private Sub ColdFluidChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Only the three cold types that UpdateColdFluidList fills get a Cp from a list. For the
        ' others, tbColdCp keeps whatever was typed or loaded.
        Select Case StreamType.ParseStreamType(CStr(cboColdFluidType.SelectedItem))
            Case StreamType.enumStreamType.ProcessLiquid
                tbColdCp.Text = UnitUtil.FormatNumber(marrLiquidPhysicalProperties(cboColdFluid.SelectedIndex).PropertyCoefficient, 2)
            Case StreamType.enumStreamType.ProcessGas
                tbColdCp.Text = UnitUtil.FormatNumber(marrGasPhysicalProperties(cboColdFluid.SelectedIndex).PropertyCoefficient, 2)
            Case StreamType.enumStreamType.BoilerFeedWater
                tbColdCp.Text = UnitUtil.FormatNumber(marrBoilerFeedWaterPhysicalProperties(cboColdFluid.SelectedIndex).PropertyCoefficient, 2)
        End Select
        EquipmentChanged(sender, e)
    End Sub

    Private Sub HotStateChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' The state's effect on the fluid list is handled by EquipmentChanged, which is attached
        ' to cboHotState before this handler and rebuilds the hot list when the state changes.
        Select Case Parser.ParseFluidState(CStr(Me.cboHotState.SelectedItem))
            Case Parser.enumFluidState.Gas
            Case Parser.enumFluidState.Liquid
            Case Parser.enumFluidState.Solid
        End Select
    End Sub

    ''' <summary>
    ''' All validated text boxes are reset to the valid colour, and then only items whose Name
    ''' equals this exchanger's name turn their box red. Each PropertyID from 1 to 11 selects one
    ''' text box. Items for other names are kept but colour nothing.
    ''' </summary>
    Private Sub Exchanger_Validated(ByVal ErrorStack As Stack(Of ValidationItem))
        Dim Tmp As New Stack(Of ValidationItem)
        Dim objValidationItem As New ValidationItem
        tbDuty.ForeColor = VALID_FORECOLOR
        tbEfficiency.ForeColor = VALID_FORECOLOR
        tbHotInitialTemperature.ForeColor = VALID_FORECOLOR
        tbHotFinalTemperature.ForeColor = VALID_FORECOLOR
        tbHotFlowRate.ForeColor = VALID_FORECOLOR
        tbHotCp.ForeColor = VALID_FORECOLOR
        tbHotSteamPressure.ForeColor = VALID_FORECOLOR
        tbColdInitialTemperature.ForeColor = VALID_FORECOLOR
        tbColdFinalTemperature.ForeColor = VALID_FORECOLOR
        tbColdFlowRate.ForeColor = VALID_FORECOLOR
        tbColdCp.ForeColor = VALID_FORECOLOR

        ' Popping into Tmp and pushing back restores the original order. With a stack of A on top
        ' of B, Tmp holds B on top of A, and pushing back yields A on top again. Listeners of the
        ' re-raised event see the same stack the calculator sent.
        While ErrorStack.Count > 0
            objValidationItem = ErrorStack.Pop
            Tmp.Push(objValidationItem)
            If objValidationItem.Name = mobjHeatExchanger.Name Then
                Select Case objValidationItem.PropertyID
                    Case 1
                        tbDuty.ForeColor = INVALID_FORECOLOR
                    Case 2
                        tbEfficiency.ForeColor = INVALID_FORECOLOR
                    Case 3
                        tbHotInitialTemperature.ForeColor = INVALID_FORECOLOR
                    Case 4
                        tbHotFinalTemperature.ForeColor = INVALID_FORECOLOR
                    Case 5
                        tbHotFlowRate.ForeColor = INVALID_FORECOLOR
                    Case 6
                        tbHotCp.ForeColor = INVALID_FORECOLOR
                    Case 7
                        tbHotSteamPressure.ForeColor = INVALID_FORECOLOR
                    Case 8
                        tbColdInitialTemperature.ForeColor = INVALID_FORECOLOR
                    Case 9
                        tbColdFinalTemperature.ForeColor = INVALID_FORECOLOR
                    Case 10
                        tbColdFlowRate.ForeColor = INVALID_FORECOLOR
                    Case 11
                        tbColdCp.ForeColor = INVALID_FORECOLOR
                End Select
            End If
        End While
        While Tmp.Count > 0
            ErrorStack.Push(Tmp.Pop)
        End While
        ' Moved validation to the method so it can be called from proc
        RaiseEvent ExchangerValidated(ErrorStack)
    End Sub

#Region "Event Handler"
    ' Capture keypress to validate the input for each textbox
    Private Sub Key_Pressed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Return is consumed so the box neither beeps nor acts as a default button. The form then
        ' recalculates and moves focus to the next tab stop, wrapping at the end. Leaving the box
        ' raises Validating, which calls EquipmentChanged a second time.
        If e.KeyChar = ChrW(Keys.Return) Then
            e.Handled = True
            EquipmentChanged(sender, e)
            If TypeOf sender Is System.Windows.Forms.Control Then
                Dim ctl As System.Windows.Forms.Control = DirectCast(sender, System.Windows.Forms.Control)
                Me.SelectNextControl(ctl, True, True, True, True)
            End If
        ElseIf Not UtilModule.IsValidDigit(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        ' Update the result stack
        Dim objValidationStack As New Stack(Of ValidationItem)
        ' Listeners get a stack with a single item for this exchanger, typed
        ' BaseEquipmentType.NONE. ExchangerChanged is not raised, so the edits in the form's
        ' objects go nowhere.
        objValidationStack.Push(New ValidationItem(mobjHeatExchanger.Name, BaseEquipmentType.NONE))
        RaiseEvent ExchangerValidated(objValidationStack)
        Me.Close()
    End Sub

    Private Sub Save_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        Dim st As New structExchanger
        ' Notify it has been modified in module Exchangers
        mobjHeatExchanger.EditedInModuleExchanger = True
        RaiseEvent ExchangerChanged(mobjHeatExchanger, mobjHotStream, mobjColdStream)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Raised by Exchanger_Validated whenever the calculator reports, and by Cancel_Click when the
    ''' dialog is dismissed.
    ''' </summary>
    Public Event ExchangerValidated(ByVal ErrorStack As Stack(Of ValidationItem))
    ''' <summary>
    ''' Raised only by Save_Click and carries the form's own exchanger and stream objects, which
    ''' hold the values last read from the controls.
    ''' </summary>
    Public Event ExchangerChanged(ByVal Exchanger As HeatExchanger.HeatExchanger, ByVal HotStream As ProcessStream, ByVal ColdStream As ProcessStream)
#End Region
End Class
End Namespace
