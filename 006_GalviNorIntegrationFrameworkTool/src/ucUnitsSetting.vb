' Lets the user pick a default unit for each of seventeen physical quantities in an options tab,
' and keeps every combo box in step with the matching default-unit entry of an OptionSettings
' object. The constructor fills the combo boxes with units and then attaches their
' SelectedIndexChanged handlers. SetOptionSettings later supplies the settings object, and
' RefreshSettings selects each combo item from the unit symbol stored there. Each change handler
' writes a new zero-valued quantity in the chosen unit back into the settings, so that object is
' the one state shared by the lists and the three preset buttons. The preset buttons overwrite
' every default unit, including delta temperature, which has no list of its own, and then call
' RefreshSettings so the lists show the new units.
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util.Form
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Units

''' <summary>
''' This class represents the properties of GroupBox of Default Units in the tab units Options.
''' </summary>
Public Class ucUnitsSetting
    Implements IMultiLangualForm

#Region "Properties"
    ''' <summary>
    ''' Keys passed to ResourcesUtil.GetString to fetch localized captions for the tab title,
    ''' labels, group boxes and buttons. They are resource identifiers, not quantities, and Int32
    ''' and Integer are the same type here.
    ''' </summary>
    Private Const STR_TEMPERATURE As Int32 = 7171
    ''' <summary>
    ''' Key for the tab title returned by TabName, kept apart from the label keys below.
    ''' </summary>
    Private Const STR_UNITS_SETTING As Integer = 6419
    Private Const STR_PRESSURE As Integer = 6500
    Private Const STR_PRESSURE_DROP As Integer = 6501
    Private Const STR_MASS_FLOW As Integer = 6502
    Private Const STR_VOLUMETRIC_FLOW_LIQUID As Integer = 6503
    Private Const STR_VOLUMETRIC_FLOW_GAS As Integer = 6504
    Private Const STR_ELECTRIC_POWER As Integer = 6505
    Private Const STR_DENSITY As Integer = 6129
    Private Const STR_STEAM_PRODUCTION As Integer = 1207
    Private Const STR_SPECIFIC_CONSUMPTION_REFRIGERATION As Integer = 6507
    Private Const STR_SPECIFIC_CONSUMPTION_COMPRESSED_AIR As Integer = 6508

    Private Const STR_HEAT_LOAD As Integer = 7001
    Private Const STR_COOLING_LOAD As Integer = 2037
    Private Const STR_MOLECULAR_WEIGHT As Integer = 3404
    Private Const STR_SPECIFIC_HEAT As Integer = 4202

    ''' <summary>
    ''' Keys for the three preset buttons and the two group box captions, applied in
    ''' UpdateFormLabels.
    ''' </summary>
    Private Const STR_IMPERIAL As Integer = 6510
    Private Const STR_SI As Integer = 6509
    Private Const STR_DEFAULT_SETTING As Integer = 6511
    Private Const STR_MASS_COST As Int32 = 6512
    Private Const STR_MASS_COST_TIME As Int32 = 6513
    Private Const STR_UNIT_SELECTION As Int32 = 6515
    Private Const STR_PREDEFINED_UNITS As Int32 = 6516

    'Property of the tab.
    Public Overrides ReadOnly Property TabName() As String
        Get
            ' The string is looked up on every read, so the tab title follows the current language
            ' without a cached copy.
            Return ResourcesUtil.GetString(STR_UNITS_SETTING)
        End Get
    End Property

    'The holder of the options that will be set in the user control.
    'Any update to the units will directly affect the OptionsSettings.
    Dim _mobjOptions As OptionSettings

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Order matters here. The lists are filled before any handler is attached, so selections made
    ''' while filling them never reach handlers that write into _mobjOptions, which stays Nothing
    ''' until SetOptionSettings runs.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        InitializeUnitsList()

        'Add event handler
        AddEventHandlers()

        ' Gives the tab its 32-pixel unit-setting icon from the project resources.
        ImageLogo = My.Resources.Icon.unit_setting_32x32px
    End Sub
#End Region

#Region " Methods "
    ''' <summary>
    ''' Add all the event handlers. When a tab is created, you need to add all the event handler correcponding to the tab.
    ''' </summary>
    Private Sub AddEventHandlers() Implements IForm.AddEventHandlers
        ' Each of the seventeen lists is paired with exactly one handler. A new list needs its own
        ' line here, or its choice never reaches the settings. The handlers assign into
        ' _mobjOptions without checking for Nothing, so the settings must be supplied before the
        ' user can change a selection.
        AddHandler cboTemperature.SelectedIndexChanged, AddressOf TemperatureUnit_Changed
        AddHandler cboPressure.SelectedIndexChanged, AddressOf PressureUnit_Changed
        AddHandler cboPressureDrop.SelectedIndexChanged, AddressOf PressureDropUnit_Changed
        AddHandler cboDensity.SelectedIndexChanged, AddressOf DensityUnit_Changed
        AddHandler cboElectricPower.SelectedIndexChanged, AddressOf ElectricPowerUnit_Changed
        AddHandler cboCoolingLoad.SelectedIndexChanged, AddressOf CoolingLoadUnit_Changed
        AddHandler cboMassFlow.SelectedIndexChanged, AddressOf MassFlowUnit_Changed
        AddHandler cboMolecularWeight.SelectedIndexChanged, AddressOf MolecularWeightUnit_Changed
        AddHandler cboHeatLoad.SelectedIndexChanged, AddressOf HeatLoadUnit_Changed
        AddHandler cboSpecificHeat.SelectedIndexChanged, AddressOf SpecificHeatUnit_Changed
        AddHandler cboSpecificConsumptionCompressedAir.SelectedIndexChanged, AddressOf SpecificConsumptionCompressedAirUnit_Changed
        AddHandler cboSteamProduction.SelectedIndexChanged, AddressOf SteamProductionUnit_Changed
        AddHandler cboSpecificConsumptionRefrigeration.SelectedIndexChanged, AddressOf SpecificConsumptionRefrigerationUnit_Changed
        AddHandler cboVolumetricFlowLiquid.SelectedIndexChanged, AddressOf VolumeFlowLiquidUnit_Changed
        AddHandler cboVolumetricFlowGas.SelectedIndexChanged, AddressOf VolumeFlowGasUnit_Changed
        AddHandler cboMassCost.SelectedIndexChanged, AddressOf MassCostUnit_Changed
        AddHandler cboMassCostTime.SelectedIndexChanged, AddressOf MassCostTimeUnit_Changed
        ' The three buttons replace all default units at once from a named unit set; unlike the
        ' list handlers, each one checks for a settings object first.
        AddHandler cmdDefaultSetting.Click, AddressOf DefaultSetting_Click
        AddHandler cmdSI.Click, AddressOf SI_Click
        AddHandler cmdImperial.Click, AddressOf Imperial_Click
    End Sub

    Private Sub RemoveEventHandlers() Implements IForm.RemoveEventHandlers

    End Sub
    ''' <summary>
    ''' Add all the available units for the units used in a defined sequence for looksI
    ''' </summary>
    Private Sub InitializeUnitsList()
        ' Each call fills one list with the units of one quantity, found from that quantity's base
        ' unit. The third argument differs per list and is passed through unchanged, so keep each
        ' list's value when reordering or adding lines. The list items are unit objects, which is
        ' what RefreshSettings matches and what the handlers pass to the quantity constructors.
        UnitsHelper.FeedUnitsToComboBox(cboTemperature, Temperature.Unit.BaseUnit, 1)
        UnitsHelper.FeedUnitsToComboBox(cboPressure, Pressure.Unit.Baseunit, 4)
        UnitsHelper.FeedUnitsToComboBox(cboPressureDrop, PressureDrop.Unit.Baseunit, 0)
        UnitsHelper.FeedUnitsToComboBox(cboMassFlow, MassFlow.Unit.BaseUnit, 5)
        UnitsHelper.FeedUnitsToComboBox(cboElectricPower, ElectricPower.Unit.BaseUnit, 2)
        UnitsHelper.FeedUnitsToComboBox(cboDensity, Density.Unit.BaseUnit, 0)
        UnitsHelper.FeedUnitsToComboBox(cboCoolingLoad, CoolingLoad.Unit.BaseUnit, 4)
        UnitsHelper.FeedUnitsToComboBox(cboMolecularWeight, MolecularWeight.Unit.BaseUnit, 0)
        UnitsHelper.FeedUnitsToComboBox(cboHeatLoad, HeatLoad.Unit.BaseUnit, 2)
        UnitsHelper.FeedUnitsToComboBox(cboSpecificHeat, SpecificHeat.Unit.BaseUnit, 0)
        UnitsHelper.FeedUnitsToComboBox(cboSpecificConsumptionCompressedAir, SpecificConsumptionCompressedAir.Unit.BaseUnit, 0)
        UnitsHelper.FeedUnitsToComboBox(cboSpecificConsumptionRefrigeration, SpecificConsumptionRefrigeration.Unit.BaseUnit, 0)
        UnitsHelper.FeedUnitsToComboBox(cboSteamProduction, SteamProduction.Unit.BaseUnit, 0)
        UnitsHelper.FeedUnitsToComboBox(cboVolumetricFlowLiquid, VolumeFlowLiquid.Unit.BaseUnit, 1)
        UnitsHelper.FeedUnitsToComboBox(cboVolumetricFlowGas, VolumeFlowGas.Unit.BaseUnit, 1)
        UnitsHelper.FeedUnitsToComboBox(cboMassCost, MassCost.Unit.BaseUnit, 1)
        UnitsHelper.FeedUnitsToComboBox(cboMassCostTime, MassCostTime.Unit.BaseUnit, 1)
    End Sub
    ''' <summary>
    ''' This method is responsable to render the color that will be applied on the window.
    ''' </summary>
    Public Overrides Sub ChangeRender(ByVal selectedTheme As ColorThemeType)

        ' The control background takes the theme's window color, and both group boxes are
        ' recolored through ColorTheme.ApplyThemeTo. A new group box needs its own ApplyThemeTo
        ' call to match the theme.
        Me.BackColor = ColorTheme.WindowColor(selectedTheme)

        'GroupBox
        ColorTheme.ApplyThemeTo(gbUnitSelection, selectedTheme)
        ColorTheme.ApplyThemeTo(gbSetting, selectedTheme)
    End Sub
    ''' <summary>
    ''' Refresh the form by updating the settings with the right values.
    ''' </summary>
    Public Sub RefreshForm() Implements IMultiLangualForm.RefreshForm
        ' RefreshSettings already calls UpdateFormLabels when settings are present. The second
        ' call makes sure labels are translated even when no settings object has been given yet.
        RefreshSettings()
        UpdateFormLabels()
    End Sub
    ''' <summary>
    ''' For each unit type, update the control with the actual unit used in the option settings.
    ''' </summary>
    Private Sub RefreshSettings()

        ' With no settings object there is nothing to show, so the lists keep whatever selection
        ' they already have.
        If _mobjOptions IsNot Nothing Then
            UpdateFormLabels()
            ' Each stored default is turned back into a unit object by its symbol within the
            ' quantity's own unit family, and assigning that object as SelectedItem picks the
            ' matching entry. If the index actually changes, the list raises SelectedIndexChanged.
            ' Its handler then writes a fresh zero-valued quantity in the same unit back into the
            ' settings, so a refresh can also rewrite settings entries.
            cboPressure.SelectedItem = UnitUtil.SymbolToUnit(_mobjOptions.DefaultUnitPressure.CurrentUnitSymbol, Pressure.Unit.Baseunit)
            cboPressureDrop.SelectedItem = UnitUtil.SymbolToUnit(_mobjOptions.DefaultUnitPressureDrop.CurrentUnitSymbol, PressureDrop.Unit.Baseunit)
            cboDensity.SelectedItem = UnitUtil.SymbolToUnit(_mobjOptions.DefaultUnitDensity.CurrentUnitSymbol, Density.Unit.BaseUnit)
            cboElectricPower.SelectedItem = UnitUtil.SymbolToUnit(_mobjOptions.DefaultUnitElectricPower.CurrentUnitSymbol, ElectricPower.Unit.BaseUnit)

            cboCoolingLoad.SelectedItem = UnitUtil.SymbolToUnit(_mobjOptions.DefaultUnitCoolingLoad.CurrentUnitSymbol, CoolingLoad.Unit.BaseUnit)
            cboMassFlow.SelectedItem = UnitUtil.SymbolToUnit(_mobjOptions.DefaultUnitMassFlow.CurrentUnitSymbol, MassFlow.Unit.BaseUnit)
            cboMolecularWeight.SelectedItem = UnitUtil.SymbolToUnit(_mobjOptions.DefaultUnitMolecularWeight.CurrentUnitSymbol, MolecularWeight.Unit.BaseUnit)
            cboHeatLoad.SelectedItem = UnitUtil.SymbolToUnit(_mobjOptions.DefaultUnitHeatLoad.CurrentUnitSymbol, HeatLoad.Unit.BaseUnit)
            cboSpecificHeat.SelectedItem = UnitUtil.SymbolToUnit(_mobjOptions.DefaultUnitSpecificHeat.CurrentUnitSymbol, SpecificHeat.Unit.BaseUnit)
            cboSpecificConsumptionCompressedAir.SelectedItem = UnitUtil.SymbolToUnit(_mobjOptions.DefaultUnitSpecificConsumptionCompressedAir.CurrentUnitSymbol, SpecificConsumptionCompressedAir.Unit.BaseUnit)
            cboSteamProduction.SelectedItem = UnitUtil.SymbolToUnit(_mobjOptions.DefaultUnitSteamProduction.CurrentUnitSymbol, SteamProduction.Unit.BaseUnit)
            ' When the temperature index changes, TemperatureUnit_Changed also resets the
            ' delta-temperature default to the unit with the same symbol. That replaces any
            ' delta-temperature unit a preset has just stored.
            cboTemperature.SelectedItem = UnitUtil.SymbolToUnit(_mobjOptions.DefaultUnitTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
            cboSpecificConsumptionRefrigeration.SelectedItem = UnitUtil.SymbolToUnit(_mobjOptions.DefaultUnitSpecificConsumptionRefrigeration.CurrentUnitSymbol, SpecificConsumptionRefrigeration.Unit.BaseUnit)
            cboVolumetricFlowLiquid.SelectedItem = UnitUtil.SymbolToUnit(_mobjOptions.DefaultUnitVolumeFlowLiquid.CurrentUnitSymbol, VolumeFlowLiquid.Unit.BaseUnit)
            cboVolumetricFlowGas.SelectedItem = UnitUtil.SymbolToUnit(_mobjOptions.DefaultUnitVolumeFlowGas.CurrentUnitSymbol, VolumeFlowGas.Unit.BaseUnit)
            cboMassCost.SelectedItem = UnitUtil.SymbolToUnit(_mobjOptions.DefaultUnitMassCost.CurrentUnitSymbol, MassCost.Unit.BaseUnit)
            cboMassCostTime.SelectedItem = UnitUtil.SymbolToUnit(_mobjOptions.DefaultUnitMassCostTime.CurrentUnitSymbol, MassCostTime.Unit.BaseUnit)

        End If

    End Sub
    ''' <summary>
    ''' Pass the option settings, store the value of interest in a local holder and refresh the settings.
    ''' </summary>
    Public Overrides Sub SetOptionSettings(ByRef optionSettings As OptionSettings)
        ' The list handlers and the preset buttons write their changes into the object held in
        ' this field.
        _mobjOptions = optionSettings
        ' Runs at once so the lists show the stored units. Any change handlers this fires now have
        ' a settings object to write to.
        RefreshSettings()
    End Sub
    ''' <summary>
    ''' Update the language in the form.
    ''' </summary>
    Public Sub UpdateFormLabels() Implements IMultiLangualForm.UpdateFormLabels
        ' Every caption is fetched again from the resources, so calling this after a language
        ' switch relabels the whole control; the tab title comes separately through TabName.
        lbTemperature.Text = ResourcesUtil.GetString(STR_TEMPERATURE)
        lbPressure.Text = ResourcesUtil.GetString(STR_PRESSURE)
        lbPressureDrop.Text = ResourcesUtil.GetString(STR_PRESSURE_DROP)
        lbMassFlow.Text = ResourcesUtil.GetString(STR_MASS_FLOW)
        lbVolumetricFlowLiquid.Text = ResourcesUtil.GetString(STR_VOLUMETRIC_FLOW_LIQUID)
        lbVolumetricFlowGas.Text = ResourcesUtil.GetString(STR_VOLUMETRIC_FLOW_GAS)
        lbElectricPower.Text = ResourcesUtil.GetString(STR_ELECTRIC_POWER)
        lbDensity.Text = ResourcesUtil.GetString(STR_DENSITY)
        lbSteamProduction.Text = ResourcesUtil.GetString(STR_STEAM_PRODUCTION)
        lbSpecificConsumptionRefrigeration.Text = ResourcesUtil.GetString(STR_SPECIFIC_CONSUMPTION_REFRIGERATION)
        lbSpecificConsumptionCompressedAir.Text = ResourcesUtil.GetString(STR_SPECIFIC_CONSUMPTION_COMPRESSED_AIR)
        lbHeatLoad.Text = ResourcesUtil.GetString(STR_HEAT_LOAD)
        lbCoolingLoad.Text = ResourcesUtil.GetString(STR_COOLING_LOAD)
        lbMolecularWeight.Text = ResourcesUtil.GetString(STR_MOLECULAR_WEIGHT)
        lbSpecificHeat.Text = ResourcesUtil.GetString(STR_SPECIFIC_HEAT)
        lblMassCost.Text = ResourcesUtil.GetString(STR_MASS_COST)
        lblMassCostTime.Text = ResourcesUtil.GetString(STR_MASS_COST_TIME)
        gbSetting.Text = ResourcesUtil.GetString(STR_PREDEFINED_UNITS)
        gbUnitSelection.Text = ResourcesUtil.GetString(STR_UNIT_SELECTION)
        cmdSI.Text = ResourcesUtil.GetString(STR_SI)
        cmdImperial.Text = ResourcesUtil.GetString(STR_IMPERIAL)
        cmdDefaultSetting.Text = ResourcesUtil.GetString(STR_DEFAULT_SETTING)

    End Sub

    ''' <summary>
    ''' Builds a zero-valued Temperature only to carry the chosen unit, then derives the
    ''' delta-temperature default from it so that both follow the same scale. If the chosen
    ''' temperature unit has symbol S, the delta-temperature default becomes the DeltaTemperature
    ''' unit whose symbol is S.
    ''' </summary>
    Private Sub TemperatureUnit_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        _mobjOptions.DefaultUnitTemperature = New Temperature(0, cboTemperature.SelectedItem)
        ' SymbolToUnit is given the DeltaTemperature base unit so the symbol is resolved among
        ' delta-temperature units rather than among temperatures.
        Dim deltaTempuCorrespond = UnitUtil.SymbolToUnit(_mobjOptions.DefaultUnitTemperature.CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit)
        _mobjOptions.DefaultUnitDeltaTemperature = New DeltaTemperature(0, deltaTempuCorrespond)
    End Sub

    Private Sub PressureUnit_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Like the other single-unit handlers, this replaces the whole settings entry instead of
        ' editing it. The value 0 only carries the unit, since this file reads back nothing but
        ' CurrentUnitSymbol from these entries.
        _mobjOptions.DefaultUnitPressure = New Pressure(0, cboPressure.SelectedItem)
    End Sub
    Private Sub PressureDropUnit_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        _mobjOptions.DefaultUnitPressureDrop = New PressureDrop(0, cboPressureDrop.SelectedItem)
    End Sub

    Private Sub DensityUnit_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        _mobjOptions.DefaultUnitDensity = New Density(0, cboDensity.SelectedItem)
    End Sub
    Private Sub ElectricPowerUnit_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        _mobjOptions.DefaultUnitElectricPower = New ElectricPower(0, cboElectricPower.SelectedItem)
    End Sub

    Private Sub CoolingLoadUnit_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        _mobjOptions.DefaultUnitCoolingLoad = New CoolingLoad(0, cboCoolingLoad.SelectedItem)
    End Sub
    Private Sub MassFlowUnit_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        _mobjOptions.DefaultUnitMassFlow = New MassFlow(0, cboMassFlow.SelectedItem)
    End Sub
    Private Sub MolecularWeightUnit_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        _mobjOptions.DefaultUnitMolecularWeight = New MolecularWeight(0, cboMolecularWeight.SelectedItem)
    End Sub
    Private Sub HeatLoadUnit_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        _mobjOptions.DefaultUnitHeatLoad = New HeatLoad(0, cboHeatLoad.SelectedItem)
    End Sub

    Private Sub SpecificHeatUnit_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        _mobjOptions.DefaultUnitSpecificHeat = New SpecificHeat(0, cboSpecificHeat.SelectedItem)
    End Sub
    Private Sub SpecificConsumptionCompressedAirUnit_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        _mobjOptions.DefaultUnitSpecificConsumptionCompressedAir = New SpecificConsumptionCompressedAir(0, cboSpecificConsumptionCompressedAir.SelectedItem)
    End Sub
    Private Sub SteamProductionUnit_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Same pattern, but this constructor takes a fixed 2257 between the value and the unit.
        ' The preset buttons use a different constructor that takes the unit alone, so keep the
        ' two forms distinct when editing.
        _mobjOptions.DefaultUnitSteamProduction = New SteamProduction(0, 2257, cboSteamProduction.SelectedItem)
    End Sub

    Private Sub SpecificConsumptionRefrigerationUnit_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        _mobjOptions.DefaultUnitSpecificConsumptionRefrigeration = New SpecificConsumptionRefrigeration(0, cboSpecificConsumptionRefrigeration.SelectedItem)
    End Sub

    Private Sub VolumeFlowLiquidUnit_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A liquid volume flow is built with a zero-valued Density beside the zero value; only the
        ' unit comes from the list.
        _mobjOptions.DefaultUnitVolumeFlowLiquid = New VolumeFlowLiquid(0, New Density(0), cboVolumetricFlowLiquid.SelectedItem)
    End Sub
    Private Sub VolumeFlowGasUnit_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The gas volume flow gets a zero Density, a MolecularWeight of Decimal.MaxValue and
        ' Decimal.MaxValue as fixed arguments. Only the last argument, the unit, comes from the
        ' list.
        _mobjOptions.DefaultUnitVolumeFlowGas = New VolumeFlowGas(0, New Density(0), New MolecularWeight(Decimal.MaxValue), Decimal.MaxValue, cboVolumetricFlowGas.SelectedItem)
    End Sub
    Private Sub MassCostUnit_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        _mobjOptions.DefaultUnitMassCost = New MassCost(0, cboMassCost.SelectedItem)
    End Sub
    Private Sub MassCostTimeUnit_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        _mobjOptions.DefaultUnitMassCostTime = New MassCostTime(0, cboMassCostTime.SelectedItem)
    End Sub

#End Region

#Region "Events Handlers"

    ''' <summary>
    ''' When the default setting is selected, reset all the units to the default units.
    ''' </summary>
    Private Sub DefaultSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Each default is rebuilt from its unit alone, unlike the handlers, which also pass a
        ' value. Delta temperature is reset here as well, since it has no list of its own to set
        ' it.
        If _mobjOptions IsNot Nothing Then
            _mobjOptions.DefaultUnitTemperature = New Temperature(Setting.DefaultUnits.TemperatureUnit)
            _mobjOptions.DefaultUnitDeltaTemperature = New DeltaTemperature(Setting.DefaultUnits.DeltaTemperatureUnit)
            _mobjOptions.DefaultUnitPressure = New Pressure(Setting.DefaultUnits.PressureUnit)
            _mobjOptions.DefaultUnitPressureDrop = New PressureDrop(Setting.DefaultUnits.PressureDropUnit)
            _mobjOptions.DefaultUnitDensity = New Density(Setting.DefaultUnits.DensityUnit)
            _mobjOptions.DefaultUnitElectricPower = New ElectricPower(Setting.DefaultUnits.ElectricPowerUnit)
            _mobjOptions.DefaultUnitCoolingLoad = New CoolingLoad(Setting.DefaultUnits.CoolingLoadUnit)
            _mobjOptions.DefaultUnitMassFlow = New MassFlow(Setting.DefaultUnits.MassFlowUnit)
            _mobjOptions.DefaultUnitMolecularWeight = New MolecularWeight(Setting.DefaultUnits.MolecularWeightUnit)
            _mobjOptions.DefaultUnitHeatLoad = New HeatLoad(Setting.DefaultUnits.HeatLoadUnit)
            _mobjOptions.DefaultUnitSpecificHeat = New SpecificHeat(Setting.DefaultUnits.SpecificHeatUnit)
            _mobjOptions.DefaultUnitSteamProduction = New SteamProduction(Setting.DefaultUnits.SteamProductionUnit)
            _mobjOptions.DefaultUnitSpecificConsumptionCompressedAir = New SpecificConsumptionCompressedAir(Setting.DefaultUnits.SpecificConsumptionCompressedAirUnit)
            _mobjOptions.DefaultUnitSpecificConsumptionRefrigeration = New SpecificConsumptionRefrigeration(Setting.DefaultUnits.SpecificConsumptionRefrigerationUnit)
            _mobjOptions.DefaultUnitVolumeFlowLiquid = New VolumeFlowLiquid(Setting.DefaultUnits.VolumeFlowLiquidUnit)
            _mobjOptions.DefaultUnitVolumeFlowGas = New VolumeFlowGas(Setting.DefaultUnits.VolumeFlowGasUnit)
            _mobjOptions.DefaultUnitMassCost = New MassCost(Setting.DefaultUnits.MassCostUnit)
            _mobjOptions.DefaultUnitMassCostTime = New MassCostTime(Setting.DefaultUnits.MassCostTimeUnit)
            ' Pushing the new units into the lists fires the change handler for every list whose
            ' index moves. When the temperature list moves, delta temperature is derived again
            ' from the temperature symbol.
            RefreshSettings()
        End If
    End Sub

    ''' <summary>
    ''' Same steps as DefaultSetting_Click, but with the SI unit set. A quantity added to the
    ''' settings must be added to all three preset handlers, or one preset will leave it unchanged.
    ''' </summary>
    Private Sub SI_Click(sender As Object, e As EventArgs)
        'PREDEFINED SET SI 27 04 2020
        If _mobjOptions IsNot Nothing Then
            _mobjOptions.DefaultUnitTemperature = New Temperature(Setting.SIUnits.TemperatureUnit)
            _mobjOptions.DefaultUnitDeltaTemperature = New DeltaTemperature(Setting.SIUnits.DeltaTemperatureUnit)
            _mobjOptions.DefaultUnitPressure = New Pressure(Setting.SIUnits.PressureUnit)
            _mobjOptions.DefaultUnitPressureDrop = New PressureDrop(Setting.SIUnits.PressureDropUnit)
            _mobjOptions.DefaultUnitDensity = New Density(Setting.SIUnits.DensityUnit)
            _mobjOptions.DefaultUnitElectricPower = New ElectricPower(Setting.SIUnits.ElectricPowerUnit)
            _mobjOptions.DefaultUnitCoolingLoad = New CoolingLoad(Setting.SIUnits.CoolingLoadUnit)
            _mobjOptions.DefaultUnitMassFlow = New MassFlow(Setting.SIUnits.MassFlowUnit)
            _mobjOptions.DefaultUnitMolecularWeight = New MolecularWeight(Setting.SIUnits.MolecularWeightUnit)
            _mobjOptions.DefaultUnitHeatLoad = New HeatLoad(Setting.SIUnits.HeatLoadUnit)
            _mobjOptions.DefaultUnitSpecificHeat = New SpecificHeat(Setting.SIUnits.SpecificHeatUnit)
            _mobjOptions.DefaultUnitSteamProduction = New SteamProduction(Setting.SIUnits.SteamProductionUnit)
            _mobjOptions.DefaultUnitSpecificConsumptionCompressedAir = New SpecificConsumptionCompressedAir(Setting.SIUnits.SpecificConsumptionCompressedAirUnit)
            _mobjOptions.DefaultUnitSpecificConsumptionRefrigeration = New SpecificConsumptionRefrigeration(Setting.SIUnits.SpecificConsumptionRefrigerationUnit)
            _mobjOptions.DefaultUnitVolumeFlowLiquid = New VolumeFlowLiquid(Setting.SIUnits.VolumeFlowLiquidUnit)
            _mobjOptions.DefaultUnitVolumeFlowGas = New VolumeFlowGas(Setting.SIUnits.VolumeFlowGasUnit)
            _mobjOptions.DefaultUnitMassCost = New MassCost(Setting.SIUnits.MassCostUnit)
            _mobjOptions.DefaultUnitMassCostTime = New MassCostTime(Setting.SIUnits.MassCostTimeUnit)
            RefreshSettings()
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the other two presets, using the imperial unit set; the eighteen assignments
    ''' cover the same entries in the same order.
    ''' </summary>
    Private Sub Imperial_Click(sender As Object, e As EventArgs)

        'PREDEFINED SET Imperial 04 2020
        If _mobjOptions IsNot Nothing Then
            _mobjOptions.DefaultUnitTemperature = New Temperature(Setting.ImperialUnits.TemperatureUnit)
            _mobjOptions.DefaultUnitDeltaTemperature = New DeltaTemperature(Setting.ImperialUnits.DeltaTemperatureUnit)
            _mobjOptions.DefaultUnitPressure = New Pressure(Setting.ImperialUnits.PressureUnit)
            _mobjOptions.DefaultUnitPressureDrop = New PressureDrop(Setting.ImperialUnits.PressureDropUnit)
            _mobjOptions.DefaultUnitDensity = New Density(Setting.ImperialUnits.DensityUnit)
            _mobjOptions.DefaultUnitElectricPower = New ElectricPower(Setting.ImperialUnits.ElectricPowerUnit)
            _mobjOptions.DefaultUnitCoolingLoad = New CoolingLoad(Setting.ImperialUnits.CoolingLoadUnit)
            _mobjOptions.DefaultUnitMassFlow = New MassFlow(Setting.ImperialUnits.MassFlowUnit)
            _mobjOptions.DefaultUnitMolecularWeight = New MolecularWeight(Setting.ImperialUnits.MolecularWeightUnit)
            _mobjOptions.DefaultUnitHeatLoad = New HeatLoad(Setting.ImperialUnits.HeatLoadUnit)
            _mobjOptions.DefaultUnitSpecificHeat = New SpecificHeat(Setting.ImperialUnits.SpecificHeatUnit)
            _mobjOptions.DefaultUnitSteamProduction = New SteamProduction(Setting.ImperialUnits.SteamProductionUnit)
            _mobjOptions.DefaultUnitSpecificConsumptionCompressedAir = New SpecificConsumptionCompressedAir(Setting.ImperialUnits.SpecificConsumptionCompressedAirUnit)
            _mobjOptions.DefaultUnitSpecificConsumptionRefrigeration = New SpecificConsumptionRefrigeration(Setting.ImperialUnits.SpecificConsumptionRefrigerationUnit)
            _mobjOptions.DefaultUnitVolumeFlowLiquid = New VolumeFlowLiquid(Setting.ImperialUnits.VolumeFlowLiquidUnit)
            _mobjOptions.DefaultUnitVolumeFlowGas = New VolumeFlowGas(Setting.ImperialUnits.VolumeFlowGasUnit)
            _mobjOptions.DefaultUnitMassCost = New MassCost(Setting.ImperialUnits.MassCostUnit)
            _mobjOptions.DefaultUnitMassCostTime = New MassCostTime(Setting.ImperialUnits.MassCostTimeUnit)

            ' Called once after all eighteen assignments, so the lists are refreshed a single time
            ' from the finished set.
            RefreshSettings()

        End If

    End Sub

#End Region

End Class
