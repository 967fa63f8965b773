' Holds a base and a proposed deaerator, writes each one's values into its own column of controls,
' and switches each column on or off depending on whether a deaerator is present. The constructor
' fills the unit, estimation and diameter lists and then calls RefreshForm. RefreshForm refreshes
' and validates the base side, then the proposed side, and runs CalculateActualResults once at the
' end. The mboolIsLoading flag is raised whenever the form itself writes to controls. The Base and
' Proposed setters save that flag and put it back around SetEnabledStatus, because
' SetEnabledStatus always leaves it False.
#Region "Imports"

Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Util

#End Region

Namespace Boiler_Room.Deaerator_System
Partial Public Class frmDeaerator
    Inherits System.Windows.Forms.Form
    Implements IBoilerForm(Of Deaerator), IBoilerLinkForm, IForm, View.IMultiLangualForm, IHelpForm

#Region "Variables"

    ''' <summary>
    ''' When True, RefreshBase and RefreshProposed skip the title, unit, radio and value-box updates
    ''' and refresh only the feed water selection.
    ''' </summary>
    Private mboolIsUpdating As Boolean = False
    ''' <summary>
    ''' Both room indexes start at -1 and are only stored and returned through BaseRoomIndex and
    ''' ProposedRoomIndex.
    ''' </summary>
    Private mintBaseBoilerRoomIndex As Integer = -1
    Private mintProposedBoilerRoomIndex As Integer = -1

    Private mintBoilersChecked As Integer = 0
    Private mintProposedBoilersChecked As Integer = 0
    ''' <summary>
    ''' RefreshForm clears this flag so that RefreshBase and RefreshProposed do not each run
    ''' CalculateActualResults; it is set again before the single calculation at the end.
    ''' </summary>
    Private mboolRefreshCalculations As Boolean = True
    Private mboolInactivePanelBase As Boolean = False
    Private mboolInactivePanelProposed As Boolean = False

#End Region 'Variables

#Region "Events"


#End Region 'Events

#Region "Properties"

    ''' <summary>
    ''' Only ever set to True here; IsPrintable returns it unchanged.
    ''' </summary>
    Private mboolIsPrintable As Boolean = True
    ''' <summary>
    ''' Reading this property calls ValidateBase first, so the getter has side effects. It returns
    ''' False when no base deaerator is held.
    ''' </summary>
    Public ReadOnly Property IsBaseValid As Boolean Implements IBoilerForm(Of Deaerator).IsBaseValid
        Get
            ValidateBase(Nothing)
            If mobjBaseDeaerator Is Nothing Then Return False
            Return mobjBaseDeaerator.IsValid
        End Get
    End Property

    ''' <summary>
    ''' Mirrors IsBaseValid for the proposed side: ValidateProposed runs first, and Nothing gives
    ''' False.
    ''' </summary>
    Public ReadOnly Property IsProposedValid As Boolean Implements IBoilerForm(Of Deaerator).IsProposedValid
        Get
            ValidateProposed(Nothing)
            If mobjProposedDeaerator Is Nothing Then Return False
            Return mobjProposedDeaerator.IsValid
        End Get
    End Property

    ''' <summary>
    ''' Get returns the form's own instance. That is not the object passed to Set, because Set
    ''' stores a New Deaerator built from Value.
    ''' </summary>
    Public Property Base As Deaerator Implements IBoilerForm(Of Deaerator).Base
        Get
            Return mobjBaseDeaerator
        End Get
        Set(Value As Deaerator)
            If Value Is Nothing Then
                ' SetEnabledStatus ends by setting mboolIsLoading to False, so the caller's value
                ' is saved here and restored afterwards. For example, a caller that set IsLoading
                ' to True keeps True after assigning Base.
                Dim boolIsLoading As Boolean = mboolIsLoading
                mobjBaseDeaerator = Value
                ' Assigning Nothing clears the base column and disables its inputs.
                ResetControls(False)
                SetEnabledStatus(False, False)
                mboolIsLoading = boolIsLoading
            Else
                Dim boolIsLoading As Boolean = mboolIsLoading
                ' The setter does not refresh the controls; the new values only appear after
                ' RefreshBase or RefreshForm.
                mobjBaseDeaerator = New Deaerator(Value, True)
                SetEnabledStatus(True, False)
                mboolIsLoading = boolIsLoading
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same save, store and restore sequence as Base, but it passes True as the IsProposed argument
    ''' so only the proposed column is reset or enabled.
    ''' </summary>
    Public Property Proposed As Deaerator Implements IBoilerForm(Of Deaerator).Proposed
        Get
            Return mobjProposedDeaerator
        End Get
        Set(Value As Deaerator)
            If Value Is Nothing Then
                Dim boolIsLoading As Boolean = mboolIsLoading
                mobjProposedDeaerator = Value
                ResetControls(True)
                SetEnabledStatus(False, True)
                mboolIsLoading = boolIsLoading

            Else
                Dim boolIsLoading As Boolean = mboolIsLoading
                mobjProposedDeaerator = New Deaerator(Value, True)
                SetEnabledStatus(True, True)
                mboolIsLoading = boolIsLoading
            End If
        End Set
    End Property

    ''' <summary>
    ''' Plain storage with no range check; the value stays -1 until a caller sets it.
    ''' </summary>
    Public Property BaseRoomIndex As Integer Implements IBoilerForm(Of Deaerator).BaseRoomIndex
        Get
            Return mintBaseBoilerRoomIndex
        End Get
        Set(Value As Integer)
            mintBaseBoilerRoomIndex = Value
        End Set
    End Property

    Public Property ProposedRoomIndex As Integer Implements IBoilerForm(Of Deaerator).ProposedRoomIndex
        Get
            Return mintProposedBoilerRoomIndex
        End Get
        Set(Value As Integer)
            mintProposedBoilerRoomIndex = Value
        End Set
    End Property

    ''' <summary>
    ''' Exposes the same flag the form's own methods raise and clear, so a value written here is
    ''' overwritten by the next refresh or enable call.
    ''' </summary>
    Public Property IsLoading As Boolean Implements IBoilerForm(Of Deaerator).IsLoading
        Get
            Return mboolIsLoading
        End Get
        Set(boolValue As Boolean)
            mboolIsLoading = boolValue
        End Set
    End Property

    Public ReadOnly Property IsPrintable As Boolean Implements IBoilerForm(Of Deaerator).IsPrintable
        Get
            Return mboolIsPrintable
        End Get
    End Property
#End Region 'Properties

#Region "Constructor"

    ''' <summary>
    ''' The controller is stored before InitializeCboUnits and ChangeRender, because both read from
    ''' mobjController. RefreshForm runs last with both deaerators Nothing. Of the two sides, only
    ''' RefreshProposed disables its column in that case.
    ''' </summary>
    Public Sub New(ByVal Controller As IDeaeratorFormController)

        GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.InitializeForm(Me)
        mobjController = Controller

        InitializeComponent()
        InitializeContextMenu()
        InitializeCboUnits()
        ChangeRender(mobjController.ColorTheme)
        mobjHighlightManager = New GalviNor.Util.Form.HighlightManager
        mboolIsLoading = True

        'Add any initialization after the InitializeComponent() call.
        mobjBaseDeaerator = Nothing
        mobjProposedDeaerator = Nothing
        mintBaseBoilerRoomIndex = -1
        Me.Text = Me.Name
        Me.Name = Me.Name
        mboolIsPrintable = True
        mintBoilersChecked = 0
        ucCollapsiblePanel1.ShowHelp = True
        mboolIsLoading = False
        RefreshForm()
    End Sub

    ''' <summary>
    ''' Fills the unit combos, selecting the unit manager's current unit for each deaerator field.
    ''' Both columns share these unit combos. The vent diameter, vent length, orifice diameter and
    ''' specific value inputs of both columns start disabled, and both estimation combos start at
    ''' None.
    ''' </summary>
    Private Sub InitializeCboUnits()
        mboolIsLoading = True

        UnitsHelper.FeedUnitsToComboBox(ucCoolOperatingTemperature.ComboBox1, CType(Temperature.Unit.BaseUnit, AUnit), 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DEAERATOR, enumDeaerator.OperatingTemperature))
        UnitsHelper.FeedUnitsToComboBox(ucCoolOperatingPressure.ComboBox1, CType(Pressure.Unit.Baseunit, AUnit), 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DEAERATOR, enumDeaerator.OperatingPressure))
        UnitsHelper.FeedUnitsToComboBox(ucCoolVentLengthUnit.ComboBox1, CType(Length.Unit.BaseUnit, AUnit), 2, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DEAERATOR, enumDeaerator.VentLength))
        FeedVentFlowEstimationToComboBox(cboBaseEstimation, VentFlowEstimation.None)
        FeedSteamRatioToComboBox(ucCoolSpecificValueUnit.ComboBox1)
        cboBaseVentDiametre.Enabled = False
        txtBaseVentLength.Enabled = False
        cboBaseOrificeDiametre.Enabled = False
        txtBaseSpecificValue.Enabled = False

        FeedVentFlowEstimationToComboBox(cboProposedEstimation, VentFlowEstimation.None)

        cboProposedVentDiametre.Enabled = False
        txtProposedVentLength.Enabled = False
        cboProposedOrificeDiametre.Enabled = False
        txtProposedSpecificValue.Enabled = False

        FeedOrificeDiametre(cboBaseVentDiametre, DeaeratorOrificeDiametre.UnQuart, DeaeratorOrificeDiametre.Dix, DeaeratorOrificeDiametre.Un)
        FeedOrificeDiametre(cboProposedVentDiametre, DeaeratorOrificeDiametre.UnQuart, DeaeratorOrificeDiametre.Dix, DeaeratorOrificeDiametre.Un)
        FeedOrificeDiametre(cboBaseOrificeDiametre, DeaeratorOrificeDiametre.UnQuart, DeaeratorOrificeDiametre.TroisQuart, DeaeratorOrificeDiametre.TroisQuart)
        FeedOrificeDiametre(cboProposedOrificeDiametre, DeaeratorOrificeDiametre.UnQuart, DeaeratorOrificeDiametre.TroisQuart, DeaeratorOrificeDiametre.TroisQuart)
        mboolIsLoading = False
    End Sub

    ''' <summary>
    ''' Adds one display string per VentFlowEstimation value, in the order Enum.GetValues returns
    ''' them. The default is then selected by matching that same string.
    ''' </summary>
    Private Shared Sub FeedVentFlowEstimationToComboBox(ByVal combo As ComboBox, Optional DefaultValue As VentFlowEstimation = VentFlowEstimation.None)
        combo.Items.Clear()


        For Each level As VentFlowEstimation In System.Enum.GetValues(GetType(VentFlowEstimation))
            combo.Items.Add(VentFlowEstimationToString(level))
        Next

        combo.SelectedItem = VentFlowEstimationToString(DefaultValue)
    End Sub

    ''' <summary>
    ''' Adds the two steam ratio unit labels in the primary language and leaves the selection unset.
    ''' </summary>
    Private Shared Sub FeedSteamRatioToComboBox(ByVal combo As ComboBox)
        combo.Items.Clear()

        combo.Items.Add(ResourcesUtil.GetString(STR_KILO_PER_TON, LanguageSelection.Primary))
        combo.Items.Add(ResourcesUtil.GetString(STR_POUND_PER_THOUSAND_POUND, LanguageSelection.Primary))

    End Sub

    ''' <summary>
    ''' Keeps the enum values whose underlying numbers lie between MinimumValue and MaximumValue
    ''' inclusive. A DefaultValue above MaximumValue is lowered to MaximumValue. A DefaultValue
    ''' below MinimumValue is left as it is, and its string is then not among the items.
    ''' </summary>
    Private Shared Sub FeedOrificeDiametre(ByVal combo As ComboBox, Optional MinimumValue As DeaeratorOrificeDiametre = DeaeratorOrificeDiametre.UnQuart,
                                           Optional MaximumValue As DeaeratorOrificeDiametre = DeaeratorOrificeDiametre.Dix,
                                           Optional DefaultValue As DeaeratorOrificeDiametre = DeaeratorOrificeDiametre.UnQuart)
        combo.Items.Clear()


        For Each level As DeaeratorOrificeDiametre In System.Enum.GetValues(GetType(DeaeratorOrificeDiametre))

            If level <= MaximumValue And level >= MinimumValue Then combo.Items.Add(OrificeDiametreToString(level))
        Next

        ' Removes the None entry in case it fell inside the range; when it was not added, the
        ' removal has no effect.
        combo.Items.Remove(OrificeDiametreToString(DeaeratorOrificeDiametre.None))

        If DefaultValue > MaximumValue Then DefaultValue = MaximumValue

        ' A None default leaves the combo without a selection.
        If DefaultValue <> DeaeratorOrificeDiametre.None Then
            combo.SelectedItem = OrificeDiametreToString(DefaultValue)
        Else
            combo.SelectedItem = Nothing
        End If

    End Sub

#End Region 'Constructor

#Region "Methods"

    ''' <summary>
    ''' Labels and help text are updated first. Each side is then refreshed and validated with
    ''' calculations held off. Once both sides are loaded, CalculateActualResults runs a single
    ''' time.
    ''' </summary>
    Public Sub RefreshForm() Implements IBoilerForm(Of Deaerator).RefreshForm
        mboolRefreshCalculations = False
        UpdateFormLabels()
        UpdateHelpInfo()
        RefreshBase()
        ValidateBase(Nothing)
        RefreshProposed()
        ValidateProposed(Nothing)
        mboolRefreshCalculations = True
        CalculateActualResults()

        ' The copy choices on the equipment bar are told which of the two sides currently hold a
        ' deaerator.
        ucEquipmentbar1.UpdateCopyCombobox(Not mobjBaseDeaerator Is Nothing, Not mobjProposedDeaerator Is Nothing)
    End Sub

    ''' <summary>
    ''' Rebuilds the base feed water list first, which also clears its selection. It then writes the
    ''' deaerator's values into the base column.
    ''' </summary>
    Public Sub RefreshBase() Implements Boiler_Room.Boilerroom_System.IBoilerForm.RefreshBase
        mboolIsLoading = True
        RefreshBaseFeedWaterList()

        If Not mobjBaseDeaerator Is Nothing Then
            ValidateBase(Nothing)
            If Not mboolIsUpdating Then
                Me.Text = mobjBaseDeaerator.Name

                ' Each unit falls back when the unit manager returns Nothing: the temperature base
                ' unit, KiloPascalG, or Metre. The pressure unit is passed through MakeGaugeUnit,
                ' so pressures are shown as gauge values.
                Dim TemperatureUnit As Temperature.Unit = CType(mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DEAERATOR, enumDeaerator.OperatingTemperature), Temperature.Unit)
                If TemperatureUnit Is Nothing Then TemperatureUnit = Temperature.Unit.BaseUnit

                Dim PressureUnit As Pressure.Unit = Pressure.MakeGaugeUnit(CType(mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DEAERATOR, enumDeaerator.OperatingPressure), Pressure.Unit))
                If PressureUnit Is Nothing Then PressureUnit = Pressure.Unit.KiloPascalG
                Dim LengthUnit As Length.Unit = CType(mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DEAERATOR, enumDeaerator.VentLength), Length.Unit)
                If LengthUnit Is Nothing Then LengthUnit = Length.Unit.Metre

                ' The shared unit combo is only reassigned when it differs from the resolved unit,
                ' and mboolIsLoading is raised first so the change is marked as coming from the
                ' form.
                If Not ucCoolOperatingTemperature.ComboBox1.SelectedItem.Equals(TemperatureUnit) Then
                    mboolIsLoading = True
                    ucCoolOperatingTemperature.ComboBox1.SelectedItem = TemperatureUnit
                End If

                If Not PressureUnit.Equals(ucCoolOperatingPressure.ComboBox1.SelectedItem) Then
                    mboolIsLoading = True
                    ucCoolOperatingPressure.ComboBox1.SelectedItem = PressureUnit
                End If

                ' IsTemperatureSelected decides which single input is active. When it is True, the
                ' temperature radio is checked and its box is enabled while the pressure box is
                ' disabled; when it is False, the reverse applies.
                mboolIsLoading = True
                radioBaseTemperature.Checked = mobjBaseDeaerator.IsTemperatureSelected
                txtBaseOperatingTemperature.Enabled = mobjBaseDeaerator.IsTemperatureSelected
                radioBasePressure.Checked = Not mobjBaseDeaerator.IsTemperatureSelected
                txtBasePressure.Enabled = Not mobjBaseDeaerator.IsTemperatureSelected
                ' BaseEstimation is given the same string that was just selected, so the controls
                ' that depend on the estimation method are set before their values are written
                ' below.
                cboBaseEstimation.SelectedItem = VentFlowEstimationToString(mobjBaseDeaerator.VentEstimationMethod)
                BaseEstimation(CStr(cboBaseEstimation.SelectedItem))

                cboBaseVentDiametre.SelectedItem = OrificeDiametreToString(mobjBaseDeaerator.VentDiametre)
                cboBaseOrificeDiametre.SelectedItem = OrificeDiametreToString(mobjBaseDeaerator.OrificeDiametre)
                ' Values are converted to the resolved units and rounded: specific value and vent
                ' length to 1 decimal, temperature to 0, and pressure to 2. With no stored
                ' pressure unit, the pressure is shown in kPa gauge.
                txtBaseSpecificValue.Text = UtilModule.FormatNumber(mobjBaseDeaerator.SpecificValue, 1, Nothing)
                txtBaseVentLength.Text = UtilModule.FormatNumber(mobjBaseDeaerator.VentLength.Value(LengthUnit), 1, Nothing)
                txtBaseOperatingTemperature.Text = UtilModule.FormatNumber(mobjBaseDeaerator.Temperature.Value(TemperatureUnit), 0, Nothing)
                txtBasePressure.Text = UtilModule.FormatNumber(mobjBaseDeaerator.Pressure.Value(PressureUnit), 2, Nothing)

            End If

            ' This part runs even while mboolIsUpdating is True. A null or empty name clears the
            ' selection; otherwise the name must match an entry in the list rebuilt at the top.
            If Not UtilModule.IsNullOrEmptyString(mobjBaseDeaerator.FeedWaterName) Then
                cboBaseFeedWaterName.SelectedItem = mobjBaseDeaerator.FeedWaterName
            Else
                cboBaseFeedWaterName.SelectedItem = Nothing
            End If

        End If
        ' The flag is cleared before calculating. The calculation is skipped when the call comes
        ' from RefreshForm, which calculates once itself.
        mboolIsLoading = False
        If mboolRefreshCalculations Then CalculateActualResults()
        GalviNor.Util.Form.ColorTheme.RefreshControlBackColor(Me, mobjController.ColorTheme)
    End Sub

    ''' <summary>
    ''' Follows the same steps as RefreshBase for the proposed column. Unlike RefreshBase, it
    ''' disables its column when no proposed deaerator is held.
    ''' </summary>
    Public Sub RefreshProposed() Implements Boiler_Room.Boilerroom_System.IBoilerForm.RefreshProposed
        mboolIsLoading = True


        RefreshproposedFeedWaterList()

        If Not mobjProposedDeaerator Is Nothing Then
            ValidateProposed(Nothing)


            If Not mboolIsUpdating Then
                Me.Text = mobjProposedDeaerator.Name

                Dim TemperatureUnit As Temperature.Unit = CType(mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DEAERATOR, enumDeaerator.OperatingTemperature), Temperature.Unit)
                If TemperatureUnit Is Nothing Then TemperatureUnit = Temperature.Unit.BaseUnit

                Dim PressureUnit As Pressure.Unit = Pressure.MakeGaugeUnit(CType(mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DEAERATOR, enumDeaerator.OperatingPressure), Pressure.Unit))
                If PressureUnit Is Nothing Then PressureUnit = Pressure.Unit.KiloPascalG
                Dim LengthUnit As Length.Unit = CType(mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DEAERATOR, enumDeaerator.VentLength), Length.Unit)
                If LengthUnit Is Nothing Then LengthUnit = Length.Unit.Metre


                If Not ucCoolOperatingTemperature.ComboBox1.SelectedItem.Equals(TemperatureUnit) Then
                    mboolIsLoading = True
                    ucCoolOperatingTemperature.ComboBox1.SelectedItem = TemperatureUnit
                End If

                If Not PressureUnit.Equals(ucCoolOperatingPressure.ComboBox1.SelectedItem) Then
                    mboolIsLoading = True
                    ucCoolOperatingPressure.ComboBox1.SelectedItem = PressureUnit
                End If


                mboolIsLoading = True
                radioProposedTemperature.Checked = mobjProposedDeaerator.IsTemperatureSelected
                txtProposedOperatingTemperature.Enabled = mobjProposedDeaerator.IsTemperatureSelected
                radioProposedPressure.Checked = Not mobjProposedDeaerator.IsTemperatureSelected
                txtProposedPressure.Enabled = Not mobjProposedDeaerator.IsTemperatureSelected

                cboProposedEstimation.SelectedItem = VentFlowEstimationToString(mobjProposedDeaerator.VentEstimationMethod)
                ProposedEstimation(CStr(cboProposedEstimation.SelectedItem))

                cboProposedVentDiametre.SelectedItem = OrificeDiametreToString(mobjProposedDeaerator.VentDiametre)
                cboProposedOrificeDiametre.SelectedItem = OrificeDiametreToString(mobjProposedDeaerator.OrificeDiametre)
                txtProposedSpecificValue.Text = UtilModule.FormatNumber(mobjProposedDeaerator.SpecificValue, 1, Nothing)
                txtProposedVentLength.Text = UtilModule.FormatNumber(mobjProposedDeaerator.VentLength.Value(LengthUnit), 1, Nothing)
                txtProposedOperatingTemperature.Text = UtilModule.FormatNumber(mobjProposedDeaerator.Temperature.Value(TemperatureUnit), 0, Nothing)
                txtProposedPressure.Text = UtilModule.FormatNumber(mobjProposedDeaerator.Pressure.Value(PressureUnit), 2, Nothing)
            End If

            If Not UtilModule.IsNullOrEmptyString(mobjProposedDeaerator.FeedWaterName) Then
                cboProposedFeedWaterName.SelectedItem = mobjProposedDeaerator.FeedWaterName
            Else
                cboProposedFeedWaterName.SelectedItem = Nothing
            End If


        Else
            SetEnabledStatus(False, True)
        End If
        mboolIsLoading = False
        If mboolRefreshCalculations Then CalculateActualResults()
        GalviNor.Util.Form.ColorTheme.RefreshControlBackColor(Me, mobjController.ColorTheme)
    End Sub

    ''' <summary>
    ''' Clearing the items drops any current selection, so callers must choose the feed water again
    ''' afterwards, as RefreshBase does. Passing False asks the controller for the base stream
    ''' names.
    ''' </summary>
    Public Sub RefreshBaseFeedWaterList()
        Dim names As List(Of String)

        cboBaseFeedWaterName.Items.Clear()
        ' The New entry (it makes a feed water) and the Unassigned entry come first, and the base
        ' stream names follow them.
        cboBaseFeedWaterName.Items.Add(ResourcesUtil.GetString(902, LanguageSelection.Default))
        cboBaseFeedWaterName.Items.Add(ResourcesUtil.GetString(903, LanguageSelection.Primary))

        names = mobjController.GenerateFeedwaterStreamNames(False)

        For Each item As String In names
            cboBaseFeedWaterName.Items.Add(item)
        Next item

    End Sub

    ''' <summary>
    ''' Same list layout as the base list, but passing True asks the controller for the proposed
    ''' stream names.
    ''' </summary>
    Public Sub RefreshproposedFeedWaterList()
        Dim names As List(Of String)

        cboProposedFeedWaterName.Items.Clear()
        cboProposedFeedWaterName.Items.Add(ResourcesUtil.GetString(902, LanguageSelection.Default))
        cboProposedFeedWaterName.Items.Add(ResourcesUtil.GetString(903, LanguageSelection.Primary))
        names = mobjController.GenerateFeedwaterStreamNames(True)

        For Each item As String In names
            cboProposedFeedWaterName.Items.Add(item)
        Next item
    End Sub

    ''' <summary>
    ''' Turns one column's inputs on or off. The diameter, vent length and specific value inputs are
    ''' not set directly here. When a column is disabled, its estimation is reset through
    ''' BaseEstimation or ProposedEstimation with the None string. The method ends by setting
    ''' mboolIsLoading to False whatever it was before.
    ''' </summary>
    Private Sub SetEnabledStatus(ByVal IsEnabled As Boolean, ByVal IsProposed As Boolean)
        mboolIsLoading = True

        If Not IsProposed Then

            BaseBoilers.Enabled = IsEnabled
            txtBaseOperatingTemperature.Enabled = IsEnabled
            txtBasePressure.Enabled = IsEnabled
            cmdBaseShowFeedWater.Enabled = IsEnabled
            cboBaseFeedWaterName.Enabled = IsEnabled
            cboBaseFeedWaterName.Enabled = IsEnabled

            cboBaseEstimation.Enabled = IsEnabled
            radioBasePressure.Enabled = IsEnabled
            radioBaseTemperature.Enabled = IsEnabled
            If Not IsEnabled Then BaseEstimation(VentFlowEstimationToString(VentFlowEstimation.None))


        Else
            ProposedBoilers.Enabled = IsEnabled
            txtProposedOperatingTemperature.Enabled = IsEnabled
            txtProposedPressure.Enabled = IsEnabled
            cmdProposedShowFeedWater.Enabled = IsEnabled
            cboProposedFeedWaterName.Enabled = IsEnabled
            cboProposedFeedWaterName.Enabled = IsEnabled

            cboProposedEstimation.Enabled = IsEnabled
            radioProposedPressure.Enabled = IsEnabled
            radioProposedTemperature.Enabled = IsEnabled
            If Not IsEnabled Then ProposedEstimation(VentFlowEstimationToString(VentFlowEstimation.None))
        End If
        mboolIsLoading = False
    End Sub

#End Region 'Methods



End Class
End Namespace
