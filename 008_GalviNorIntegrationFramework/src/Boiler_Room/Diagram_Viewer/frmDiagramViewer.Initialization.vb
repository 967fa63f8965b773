' Wires up and initializes the boiler diagram viewer form: it attaches handlers to the help
' buttons, input text boxes, checkboxes, equipment combo boxes and unit selectors, then fills the
' fuel list and the unit combo boxes. InitializerForm fills the fuel types first, then the units,
' excess air, CO and context menu. resetForm picks the base or proposed boiler from showBase,
' rebuilds the panel from that boiler and then refreshes the form. The methods share the form
' fields mobjBaseBoiler, mobjProposedBoiler, showBase, mobjController and mboolIsLoading. The fuel
' list reads the proposed boiler whenever the base boiler is Nothing, so at least one of the two
' must be assigned before InitializerForm runs.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Combustion
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Units
Imports GalviNor.Util
Imports AirSteam.Units

Imports GalviNor.Combustion.EquipmentProperties
Imports GalviNor.Combustion.EquipmentControl
Imports GalviNor.Combustion.EquipmentView
Imports GalviNor.Combustion.Calculator
Imports Northwoods.GoXam
Imports Northwoods.GoXam.Layout
Imports Northwoods.GoXam.Model

Namespace Boiler_Room.Diagram_Viewer
Partial Public Class frmDiagramViewer
    Inherits System.Windows.Forms.Form
    Implements IForm, IMultiLangualForm
#Region "Load--Initializers"
    ''' <summary>
    ''' Attaches every event handler for the form's inputs. Most text inputs get three handlers:
    ''' Validating to push the value into the model, TextChanged for the shared default text box
    ''' behavior, and KeyPress for BaseKey_Pressed. AddHandler does not check for a handler that is
    ''' already attached, so each extra call to this method attaches a second copy and every event
    ''' then runs its handler twice. Call it once per form instance.
    ''' </summary>
    Friend Sub AddEventHandlers() Implements IForm.AddEventHandlers

        ' These buttons move to other sections of the viewer instead of changing any input value.
        AddHandler cmdBaseShowCombustionAirPreheating.Click, AddressOf ShowCombustionAirPreheating
        AddHandler cmdBaseHeatRecoverySequence.Click, AddressOf ShowMakeup


        'Flow Chart Hot Link!!!
        AddHandler cmdBaseShowDeaerator.Click, AddressOf ShowDeaerator
        ' Feedwater and general information are opened the same way as the deaerator, each through
        ' its own Show method.
        AddHandler cmdBaseShowFeedWater.Click, AddressOf ShowFeedwater
        AddHandler cmdBaseShowGeneralInfo.Click, AddressOf ShowGeneralInformation

        ' The process steam reduction unit selector is wired here, apart from the other unit
        ' selectors further down.
        AddHandler ucCoolProcessSteamReduction.ComboBox1.SelectedValueChanged, AddressOf ProcessSteamReduction_UnitChanged


        'Help Events
        'Base
        AddHandler cmdHelpFuelType.Click, AddressOf ShowHelp
        ' All help buttons share one ShowHelp handler, which receives the clicked button as the
        ' event sender. A new help button needs a line in this block and in the MouseEnter and
        ' MouseLeave blocks below.
        AddHandler cmdHelpOperatingHours.Click, AddressOf ShowHelp
        AddHandler cmdHelpSteamProduction.Click, AddressOf ShowHelp
        AddHandler cmdHelpBoilerCapacity.Click, AddressOf ShowHelp
        AddHandler cmdHelpFlueGasFinalTemp.Click, AddressOf ShowHelp
        AddHandler cmdHelpBaseCO.Click, AddressOf ShowHelp
        AddHandler cmdHelpBaseExcessAir.Click, AddressOf ShowHelp
        AddHandler cmdHelpOperatingPressure.Click, AddressOf ShowHelp
        AddHandler cmdHelpSuperHeat.Click, AddressOf ShowHelp
        AddHandler cmdHelpSteamTemp.Click, AddressOf ShowHelp
        AddHandler cmdHelpDeaeratorName.Click, AddressOf ShowHelp
        AddHandler cmdHelpDeaeratorOperatingTemperature.Click, AddressOf ShowHelp
        AddHandler cmdHelpDeaeratorOperatingPressure.Click, AddressOf ShowHelp
        AddHandler cmdHelpFeedwaterName.Click, AddressOf ShowHelp
        AddHandler cmdHelpCondensateReturnTemp.Click, AddressOf ShowHelp
        AddHandler cmdHelpBlowdownRate.Click, AddressOf ShowHelp
        AddHandler cmdHelpCombustionAirInitialTemp.Click, AddressOf ShowHelp
        AddHandler cmdHelpRelativeHumidityAtInitialTemp.Click, AddressOf ShowHelp
        AddHandler cmdHelpAirPreheatingSequence.Click, AddressOf ShowHelp
        AddHandler cmdHelpMakeupWaterInitialTemp.Click, AddressOf ShowHelp
        AddHandler cmdHelpPercentageOfMakeupWater.Click, AddressOf ShowHelp
        AddHandler cmdHelpViewHeatRecoverySequence.Click, AddressOf ShowHelp
        AddHandler cmdHelpFlueGasTempBeforeAirHeater.Click, AddressOf ShowHelp
        AddHandler cmdHelpTempBeforeFeedwaterEconomizer.Click, AddressOf ShowHelp
        AddHandler cmdHelpEconomizerForFeedwaterPreheating.Click, AddressOf ShowHelp

        'Checkboxes
        AddHandler chkBaseEconomizerInstalled.Click, AddressOf BaseChkEconomiserEquipmentChanged
        ' The load variation checkbox uses the same BaseEquipmentChanged path as most text inputs.
        ' The economizer checkbox above has its own handler.
        AddHandler chkProposedLoadVariation.Click, AddressOf BaseEquipmentChanged
        'Mouse Enter Events

        'Base
        AddHandler cmdHelpFuelType.MouseEnter, AddressOf ShowHandCursor
        ' Each help button gets a hand cursor on MouseEnter. The MouseLeave block below restores
        ' the default cursor, so the two lists must name the same buttons.
        AddHandler cmdHelpOperatingHours.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpSteamProduction.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpBoilerCapacity.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpFlueGasFinalTemp.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpBaseCO.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpBaseExcessAir.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpOperatingPressure.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpSuperHeat.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpSteamTemp.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpDeaeratorName.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpDeaeratorOperatingTemperature.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpDeaeratorOperatingPressure.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpFeedwaterName.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpCondensateReturnTemp.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpBlowdownRate.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpCombustionAirInitialTemp.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpRelativeHumidityAtInitialTemp.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpAirPreheatingSequence.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpMakeupWaterInitialTemp.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpPercentageOfMakeupWater.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpViewHeatRecoverySequence.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpFlueGasTempBeforeAirHeater.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpTempBeforeFeedwaterEconomizer.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdHelpEconomizerForFeedwaterPreheating.MouseEnter, AddressOf ShowHandCursor

        'Mouse Leave Events

        'Base
        AddHandler cmdHelpFuelType.MouseLeave, AddressOf ShowDefaultCursor
        ' This list mirrors the MouseEnter list one for one. A button missing here would keep the
        ' hand cursor after the mouse leaves it.
        AddHandler cmdHelpOperatingHours.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpSteamProduction.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpBoilerCapacity.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpFlueGasFinalTemp.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpBaseCO.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpBaseExcessAir.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpOperatingPressure.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpSuperHeat.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpSteamTemp.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpDeaeratorName.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpDeaeratorOperatingTemperature.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpDeaeratorOperatingPressure.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpFeedwaterName.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpCondensateReturnTemp.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpBlowdownRate.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpCombustionAirInitialTemp.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpRelativeHumidityAtInitialTemp.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpAirPreheatingSequence.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpMakeupWaterInitialTemp.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpPercentageOfMakeupWater.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpViewHeatRecoverySequence.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpFlueGasTempBeforeAirHeater.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpTempBeforeFeedwaterEconomizer.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler cmdHelpEconomizerForFeedwaterPreheating.MouseLeave, AddressOf ShowDefaultCursor

        'Combo boxes
        AddHandler cboBaseFuelType.SelectedIndexChanged, AddressOf BaseEquipmentChanged
        ' The deaerator combo has its own handler, and the feedwater combo goes to
        ' BaseCboEquipmentChanged, while fuel type goes to BaseEquipmentChanged.
        AddHandler cboBaseDeaeratorName.SelectedIndexChanged, AddressOf BaseCboDeaeratorChanged
        AddHandler cboBaseFeedWaterName.SelectedIndexChanged, AddressOf BaseCboEquipmentChanged


        ' The three equipment combo boxes share one library handler for mouse wheel events.
        AddHandler cboBaseFuelType.MouseWheel, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel
        AddHandler cboBaseDeaeratorName.MouseWheel, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel
        AddHandler cboBaseFeedWaterName.MouseWheel, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel

        'Textboxes
        'BASE 
        AddHandler txtBaseFlueGasTemperatureBeforeAirHeater.Validating, AddressOf BaseCboEquipmentChanged
        AddHandler txtBaseFlueGasTemperatureBeforeFeedwater.Validating, AddressOf BaseCboEquipmentChanged
        AddHandler txtBaseBoilerCapacity.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseSteamProduced.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseOperatingHours.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseExcessAir.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseCO.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseFlueGasFinalTemperature.Validating, AddressOf BaseCboEquipmentChanged
        AddHandler txtBaseOperatingPressure.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseSuperheat.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseDeaeratorOperatingTemperature.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseDeaeratorPressure.Validating, AddressOf BaseEquipmentChanged
        ' The two radio buttons trigger the update on Click, because a radio button has no typed
        ' text to validate.
        AddHandler radioBaseTemperature.Click, AddressOf BaseEquipmentChanged
        AddHandler radioBasePressure.Click, AddressOf BaseEquipmentChanged
        AddHandler txtBaseCondensateTemperature.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseBlowdownPercent.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseCombustionAirInitialTemperature.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseCombustionAirHumidity.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseMakeUpWaterInitialTemp.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseMakeupPercent.Validating, AddressOf BaseEquipmentChanged


        ' Every text box that has a Validating handler above also gets the shared TextChanged
        ' behavior. The before-feedwater temperature comes last in this list instead of first.
        AddHandler txtBaseFlueGasTemperatureBeforeAirHeater.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtBaseBoilerCapacity.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtBaseSteamProduced.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtBaseOperatingHours.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtBaseExcessAir.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtBaseCO.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtBaseFlueGasFinalTemperature.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtBaseOperatingPressure.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtBaseSuperheat.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtBaseDeaeratorOperatingTemperature.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtBaseDeaeratorPressure.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtBaseCondensateTemperature.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtBaseBlowdownPercent.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtBaseCombustionAirInitialTemperature.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtBaseCombustionAirHumidity.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtBaseMakeUpWaterInitialTemp.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtBaseMakeupPercent.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtBaseFlueGasTemperatureBeforeFeedwater.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged

        ' The same text boxes route every key press through BaseKey_Pressed before the character
        ' reaches the box.
        AddHandler txtBaseBoilerCapacity.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseSteamProduced.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseOperatingHours.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseExcessAir.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseCO.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseFlueGasFinalTemperature.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseOperatingPressure.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseSuperheat.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseDeaeratorOperatingTemperature.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseDeaeratorPressure.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseCondensateTemperature.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseBlowdownPercent.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseCombustionAirInitialTemperature.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseCombustionAirHumidity.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseMakeUpWaterInitialTemp.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseMakeupPercent.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseFlueGasTemperatureBeforeAirHeater.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseFlueGasTemperatureBeforeFeedwater.KeyPress, AddressOf BaseKey_Pressed


        'Cool.
        AddHandler UcCoolBoilerCapacityUnit.ComboBox1.SelectedValueChanged, AddressOf Capacity_UnitChanged
        AddHandler ucCoolSteamProductionUnit.ComboBox1.SelectedValueChanged, AddressOf Production_UnitChanged
        AddHandler ucCoolExcessAirUnit.ComboBox1.SelectedValueChanged, AddressOf cboExcessAir_UnitChanged
        ' cboCOType is wired through its ComboBox1 in the same way as the ucCool selectors, even
        ' though its name differs.
        AddHandler cboCOType.ComboBox1.SelectedValueChanged, AddressOf cboCO_UnitChanged
        AddHandler ucCoolFlueGasFinalTemperatureUnit.ComboBox1.SelectedValueChanged, AddressOf FluegasFinalTemperature_UnitChanged
        AddHandler ucCoolOperatingPressureUnit.ComboBox1.SelectedValueChanged, AddressOf OperatingPressure_UnitChanged
        AddHandler ucCoolSuperheatUnit.ComboBox1.SelectedValueChanged, AddressOf Superheat_UnitChanged
        AddHandler ucCoolSaturationTemperatureUnit.ComboBox1.SelectedValueChanged, AddressOf SaturationTemperature_UnitChanged
        AddHandler ucCoolDeaeratorOperatingTemperatureUnit.ComboBox1.SelectedValueChanged, AddressOf DeaeratorTemperature_UnitChanged
        AddHandler ucCoolDeaeratorOperatingPressureUnit.ComboBox1.SelectedValueChanged, AddressOf DeaeratorPressure_UnitChanged
        AddHandler ucCoolCondensateReturnTemperature.ComboBox1.SelectedValueChanged, AddressOf CondensateReturnTemperature_UnitChanged
        AddHandler ucCoolCombustionAirInitialTemperatureUnit.ComboBox1.SelectedValueChanged, AddressOf CombustionAirInitialTemperature_UnitChanged
        AddHandler ucCoolCombustionAirHumidityUnit.ComboBox1.SelectedValueChanged, AddressOf Humidity_Unitchanged
        AddHandler ucCoolMakeupWaterInitialTemperature.ComboBox1.SelectedValueChanged, AddressOf MakeupWaterInitialTemperature_UnitChanged

        ' The two pre-heater flue gas temperatures are wired last, after the makeup water
        ' temperature.
        AddHandler ucCoolFlueGasTemperatureBeforeAirHeaterUnit.ComboBox1.SelectedValueChanged, AddressOf FlueGasTemperatureBeforeAirHeater_UnitChanged
        AddHandler ucCoolFlueGasTemperatureBeforeFeedwaterUnit.ComboBox1.SelectedValueChanged, AddressOf TemperatureBeforeFeedwaterEconomizer_UnitChanged

        ' These two radio buttons switch between the base and proposed views. resetForm reads
        ' showBase to decide which boiler fills the panel.
        AddHandler rbShowBase.CheckedChanged, AddressOf ShowBaseRbChanged
        AddHandler rbShowProposed.CheckedChanged, AddressOf ShowProposedRbChanged

        ' The proposed process steam reduction box reuses the base Validating, TextChanged and
        ' KeyPress handlers. Its edits therefore go through BaseEquipmentChanged like the base
        ' inputs.
        AddHandler txtProposedProcessSteamReduction.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtProposedProcessSteamReduction.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtProposedProcessSteamReduction.KeyPress, AddressOf BaseKey_Pressed

        ' Registers the input panels with the highlight manager. The array is given inline, so a
        ' new input panel must be added to this list to take part in highlighting.
        mobjHighlightManager.AddControlsToHighlight(New Control() {PanelFuelType, PanelCombustionAirInitialTemperature,
                                                  PanelBoilerCapacity, PanelSteamProduction, PanelOperatingTemperature, PanelSaturationTemperature, PanelFlueGasO2,
                                                    PanelFlueGasCO, PanelBlowdownRate, PanelRelativeHumidityAtInitialTemperature, PanelOperatingHours, PanelBlowdownRate,
                                                    PanelFlueGasFinalTemperature, PanelDeaeratorName, PanelFeedwaterName, PanelSuperheat, PanelDeaeratorOperatingTemperature, PanelDeaeratorOperatingPressure,
                                                    PanelCondensateReturnTemperature, PanelAirPreheatingSequence, PanelMakeupWaterInitialTemperature, PanelPercentageOfMakeupWater,
                                                    PanelViewHeatRecoverySequence, PanelFlueGasTemperatureBeforeAirHeater, PanelTemperatureBeforeFeedwaterEconomizer, PanelEcomonizerForFeedwaterPreheating})
    End Sub

    ''' <summary>
    ''' The fuel combo is filled first. It also updates the diagram and reads the boiler objects, so
    ''' those must be set by this point.
    ''' </summary>
    Private Sub InitializerForm()

        InitializeCboFuelType()
        InitializeCboUnits()
        InitializeCboExcessAir()
        InitializeCboCO()
        InitializeContextMenu()
    End Sub
    ''' <summary>
    ''' Rebuilds the input panel for whichever case is visible. If the selected boiler is Nothing,
    ''' the panel is not rebuilt, but RefreshForm still runs.
    ''' </summary>
    Private Sub resetForm()

        If showBase Then

            If mobjBaseBoiler IsNot Nothing Then
                ' The outer If already excludes Nothing, so the left operand is True here and the
                ' argument equals IsUsingLoadPreheater. VB's And evaluates both operands, so it is
                ' the outer check that keeps the right operand from reading a Nothing boiler.
                InitializePanel(mobjBaseBoiler IsNot Nothing And mobjBaseBoiler.Combustion.IsUsingLoadPreheater)

            End If

        Else

            If mobjProposedBoiler IsNot Nothing Then
                ' Same as the base branch: with the proposed boiler not Nothing, the argument
                ' reduces to its IsUsingLoadPreheater flag.
                InitializePanel(mobjProposedBoiler IsNot Nothing And mobjProposedBoiler.Combustion.IsUsingLoadPreheater)

            End If


        End If
        ' The refresh runs after the panel branch, whatever showBase or the boiler fields hold.
        RefreshForm()

    End Sub

    ''' <summary>
    ''' Fills the fuel combo from the fuel name list, sizes its drop-down and selects the current
    ''' boiler's fuel.
    ''' </summary>
    Private Sub InitializeCboFuelType()
        Dim listFuelType As List(Of String)
        Dim FuelList As String
        Dim ToolTipText As String

        ' Clearing first keeps a repeated call from doubling the fuel list.
        cboBaseFuelType.Items.Clear()

        'Populate the Fuel type in the ComboBox for Base Case.

        listFuelType = Fuels.GenerateFuelNameList
        ' FuelList starts empty and each name is appended after three spaces. For example, fuels A
        ' and B give "   A   B".
        FuelList = ""
        For Each Fuel As String In listFuelType
            cboBaseFuelType.Items.Add(Fuel)
            FuelList &= "   " & Fuel
        Next
        ToolTipText = FuelList

        ' The width is adjusted after all names are added, so it can account for every entry.
        AdjustDropDownWidth(cboBaseFuelType)

        ' The base boiler's fuel is preferred, and the proposed boiler's fuel is used only when
        ' the base boiler is Nothing. If this changes the selected index, the combo raises
        ' SelectedIndexChanged, which reaches BaseEquipmentChanged once AddEventHandlers has run.
        If mobjBaseBoiler IsNot Nothing Then cboBaseFuelType.SelectedItem = mobjBaseBoiler.Fuel.Name Else cboBaseFuelType.SelectedItem = mobjProposedBoiler.Fuel.Name
        ' BoilerForm is asked to update its diagram after the fuel selection is set.
        BoilerForm.UpdateDiagram()
    End Sub

    ''' <summary>
    ''' Fills each unit selector with the units of its quantity. The selected unit comes from the
    ''' controller's UnitManager, keyed by equipment type and field enum. The third argument is 2
    ''' for operating pressure, 0 for humidity, 3 for process steam reduction and 1 for the rest.
    ''' </summary>
    Private Sub InitializeCboUnits()
        ' The flag stays True until the last combo is filled, and only the final line clears it.
        ' If any FeedUnitsToComboBox call throws, the flag stays True.
        mboolIsLoading = True
        UnitsHelper.FeedUnitsToComboBox(ucCoolFlueGasTemperatureBeforeFeedwaterUnit.ComboBox1, Temperature.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, Boiler_System.enumBoiler.FlueGasTempBeforeFeedwaterEcono))

        UnitsHelper.FeedUnitsToComboBox(ucCoolSaturationTemperatureUnit.ComboBox1, Temperature.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, Boiler_System.enumBoiler.SaturationTemperature))

        UnitsHelper.FeedUnitsToComboBox(ucCoolFlueGasFinalTemperatureUnit.ComboBox1, Temperature.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, Boiler_System.enumBoiler.FluegasFinalTemperature))

        UnitsHelper.FeedUnitsToComboBox(ucCoolCombustionAirInitialTemperatureUnit.ComboBox1, Temperature.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, Boiler_System.enumBoiler.CombustionAirInitialTemperature))

        ' Operating pressure is the only selector here that passes 2 as the third argument.
        UnitsHelper.FeedUnitsToComboBox(ucCoolOperatingPressureUnit.ComboBox1, Pressure.Unit.Baseunit, 2, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, Boiler_System.enumBoiler.OperatingPressure))

        ' Boiler capacity and steam production both use SteamProduction units, but each has its
        ' own UnitManager entry and can show a different unit.
        UnitsHelper.FeedUnitsToComboBox(UcCoolBoilerCapacityUnit.ComboBox1, SteamProduction.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, Boiler_System.enumBoiler.BoilerCapacity))

        UnitsHelper.FeedUnitsToComboBox(ucCoolSteamProductionUnit.ComboBox1, SteamProduction.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, Boiler_System.enumBoiler.SteamProduction))

        ' Superheat is a temperature difference, so it uses DeltaTemperature units, not
        ' Temperature units.
        UnitsHelper.FeedUnitsToComboBox(ucCoolSuperheatUnit.ComboBox1, DeltaTemperature.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, Boiler_System.enumBoiler.Superheat))

        ' The two deaerator fields are looked up under the DEAERATOR equipment type with the
        ' deaerator enum. Every other field here uses BOILER.
        UnitsHelper.FeedUnitsToComboBox(ucCoolDeaeratorOperatingTemperatureUnit.ComboBox1, Temperature.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DEAERATOR, Deaerator_System.enumDeaerator.OperatingTemperature))

        UnitsHelper.FeedUnitsToComboBox(ucCoolDeaeratorOperatingPressureUnit.ComboBox1, Pressure.Unit.Baseunit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DEAERATOR, Deaerator_System.enumDeaerator.OperatingPressure))

        UnitsHelper.FeedUnitsToComboBox(ucCoolMakeupWaterInitialTemperature.ComboBox1, Temperature.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, Boiler_System.enumBoiler.FeedwaterMakeupInitialTemperature))

        UnitsHelper.FeedUnitsToComboBox(ucCoolCondensateReturnTemperature.ComboBox1, Temperature.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, Boiler_System.enumBoiler.CondensateReturnTemperature))

        ' Humidity passes 0 as the third argument, unlike the temperature fields.
        UnitsHelper.FeedUnitsToComboBox(ucCoolCombustionAirHumidityUnit.ComboBox1, Humidity.Unit.BaseUnit, 0, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, Boiler_System.enumBoiler.HumidityAtInitialTemp))

        UnitsHelper.FeedUnitsToComboBox(ucCoolFlueGasTemperatureBeforeAirHeaterUnit.ComboBox1, Temperature.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, Boiler_System.enumBoiler.FluegasTemperatureBeforeAirHeater))

        ' Process steam reduction uses SteamProduction units and its own BOILER enum entry, and
        ' passes 3 as the third argument.
        UnitsHelper.FeedUnitsToComboBox(ucCoolProcessSteamReduction.ComboBox1, SteamProduction.Unit.BaseUnit, 3, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, Boiler_System.enumBoiler.ProcessSteamReduction))
        mboolIsLoading = False

    End Sub

#End Region
End Class
End Namespace
