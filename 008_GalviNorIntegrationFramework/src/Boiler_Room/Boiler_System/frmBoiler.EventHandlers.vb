' Connects the boiler form's inputs, unit selectors, help buttons, toolbar and result lines to
' their handlers in a single routine. Inputs come in two parallel columns, base and proposed, and
' each column has its own family of change handlers. Navigation buttons, unit selectors, help
' buttons and result lines share one handler per action across both columns. Each numeric text box
' gets three subscriptions: a KeyPress filter, the shared TextChanged behavior, and a Validating
' handler that reports the edit. Nothing is unsubscribed here, so the routine is meant to run once
' per form instance, after the designer controls and the highlight manager exist.
Namespace Boiler_Room.Boiler_System
Partial Class frmBoiler
    Inherits System.Windows.Forms.Form
    Implements Boilerroom_System.IBoilerForm, BaseFramework.View.IForm

#Region "Event Handlers"
    ''' <summary>
    ''' This method is Private, but callers that hold the form as an IForm still reach it through
    ''' BaseFramework.View.IForm.AddEventHandlers. AddHandler does not check for an existing
    ''' subscription. A second call would attach every handler again, and each event would then run
    ''' its handlers twice. Every control named below must already be assigned when this runs,
    ''' because subscribing to an event of Nothing raises NullReferenceException.
    ''' </summary>
    Private Sub AddEventHandlers() Implements BaseFramework.View.IForm.AddEventHandlers
        ' Validating is raised when focus leaves the box, or when validation is requested in code,
        ' and not on each keystroke. The change handler therefore runs once per finished edit
        ' rather than once per character. It receives CancelEventArgs, and setting Cancel to True
        ' would keep focus in the box.
        AddHandler Me.txtBaseBoilerCapacity.Validating, AddressOf BaseEquipmentChanged
        AddHandler Me.txtBaseOperatingPressure.Validating, AddressOf BaseEquipmentChanged
        AddHandler Me.txtBaseSteamProduced.Validating, AddressOf BaseEquipmentChanged
        AddHandler Me.txtBaseExcessAir.Validating, AddressOf BaseEquipmentChanged
        AddHandler Me.txtBaseBlowdownPercent.Validating, AddressOf BaseEquipmentChanged
        ' The final flue gas temperature and the temperature before the feedwater economizer go to
        ' BaseCboEquipmentChanged, not to BaseEquipmentChanged. The before-air-heater temperature
        ' further down does the same. This is the same handler used by the feedwater selection and
        ' the water heater checkbox, so moving a field between the two groups changes which update
        ' path runs when it loses focus.
        AddHandler Me.txtBaseFlueGasFinalTemperature.Validating, AddressOf BaseCboEquipmentChanged
        AddHandler Me.txtBaseFlueGasTemperatureBeforeFeedwater.Validating, AddressOf BaseCboEquipmentChanged
        ' The base fuel type selection goes to BaseEquipmentChanged, while the proposed fuel type
        ' goes to ProposedCboEquipmentChanged. SelectedIndexChanged is also raised when the index
        ' is set from code, so filling or restoring this combo after this routine runs the handler
        ' too.
        AddHandler Me.cboBaseFuelType.SelectedIndexChanged, AddressOf BaseEquipmentChanged
        ' All combo MouseWheel events in both columns go to one static
        ' DefaultBehavior.Combobox_MouseWheel. A change there affects every combo on the form at
        ' once.
        AddHandler Me.cboBaseFuelType.MouseWheel, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel
        AddHandler Me.txtBaseOperatingHours.Validating, AddressOf BaseEquipmentChanged
        ' Each column's economizer checkbox has its own dedicated handler. Click is used instead
        ' of CheckedChanged, so setting Checked from code does not raise it; only user interaction
        ' does.
        AddHandler Me.chkBaseEconomizerInstalled.Click, AddressOf BaseChkEconomiserEquipmentChanged
        AddHandler Me.txtBaseCombustionAirInitialTemperature.Validating, AddressOf BaseEquipmentChanged
        AddHandler Me.txtBaseCombustionAirHumidity.Validating, AddressOf BaseEquipmentChanged
        ' Each column gives the deaerator selection its own handler. The feedwater selection
        ' instead shares the column's Cbo equipment handler with the flue gas temperatures and the
        ' water heater checkbox.
        AddHandler Me.cboBaseDeaeratorName.SelectedIndexChanged, AddressOf BaseCboDeaeratorChanged
        AddHandler Me.cboBaseFeedWaterName.SelectedIndexChanged, AddressOf BaseCboEquipmentChanged
        AddHandler Me.cboBaseDeaeratorName.MouseWheel, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel
        AddHandler Me.cboBaseFeedWaterName.MouseWheel, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel
        ' ShowDeaerator, ShowFeedwater, ShowMakeup, ShowGeneralInformation and
        ' ShowCombustionAirPreheating are each subscribed by both a base button and a proposed
        ' button. Any column-specific behavior in them has to come from the sender argument or
        ' from other form state. The heat recovery sequence buttons route to ShowMakeup.
        AddHandler Me.cmdBaseShowDeaerator.Click, AddressOf ShowDeaerator
        AddHandler Me.cmdBaseShowFeedWater.Click, AddressOf ShowFeedwater
        AddHandler Me.cmdBaseHeatRecoverySequence.Click, AddressOf ShowMakeup
        ' The water heater checkbox uses Click and the Cbo handler. The water heater target
        ' temperature box below uses Validating and the plain change handler. Toggling the heater
        ' and editing its target therefore take different update paths.
        AddHandler Me.chkBaseHasWaterHeater.Click, AddressOf BaseCboEquipmentChanged
        AddHandler Me.txtBaseWaterHeaterTargetTemperature.Validating, AddressOf BaseEquipmentChanged
        AddHandler Me.txtBaseSoothBlowing.Validating, AddressOf BaseEquipmentChanged
        AddHandler Me.txtBasePulverization.Validating, AddressOf BaseEquipmentChanged
        AddHandler Me.txtBaseOtherConstantSteamUsage.Validating, AddressOf BaseEquipmentChanged
        AddHandler Me.txtBaseOtherRelativeSteamUsage.Validating, AddressOf BaseEquipmentChanged
        AddHandler Me.cmdBaseShowGeneralInfo.Click, AddressOf ShowGeneralInformation
        AddHandler Me.txtBaseDeaeratorOperatingTemperature.Validating, AddressOf BaseEquipmentChanged
        AddHandler Me.txtBaseDeaeratorPressure.Validating, AddressOf BaseEquipmentChanged
        AddHandler Me.cmdBaseShowCombustionAirPreheating.Click, AddressOf ShowCombustionAirPreheating
        AddHandler Me.cmdProposedShowCombustionAirPreheating.Click, AddressOf ShowCombustionAirPreheating
        ' Each column's temperature and pressure radio buttons go to that column's general change
        ' handler. Radios in one container clear each other automatically, but only the clicked
        ' radio raises Click. The handler therefore gets one event per user choice, not one per
        ' button whose state changed.
        AddHandler Me.radioBaseTemperature.Click, AddressOf BaseEquipmentChanged
        AddHandler Me.radioBasePressure.Click, AddressOf BaseEquipmentChanged
        AddHandler Me.radioProposedTemperature.Click, AddressOf ProposedEquipmentChanged
        AddHandler Me.radioProposedPressure.Click, AddressOf ProposedEquipmentChanged
        AddHandler Me.txtBaseSuperheat.Validating, AddressOf BaseEquipmentChanged
        AddHandler Me.txtBaseCO.Validating, AddressOf BaseEquipmentChanged
        AddHandler Me.txtBaseFlueGasTemperatureBeforeAirHeater.Validating, AddressOf BaseCboEquipmentChanged
        AddHandler Me.txtBaseMakeUpWaterInitialTemp.Validating, AddressOf BaseEquipmentChanged
        AddHandler Me.txtBaseMakeupPercent.Validating, AddressOf BaseEquipmentChanged
        AddHandler Me.txtBaseCondensateTemperature.Validating, AddressOf BaseEquipmentChanged

        ' Each base numeric box sends TextChanged to the static
        ' DefaultBehavior.Textbox_TextChanged. Unlike Validating, TextChanged is raised for every
        ' character and for every Text assignment from code. It therefore also runs when values
        ' are loaded into the boxes after this routine. Every base box with a Validating handler
        ' above has a TextChanged handler here and a KeyPress handler below, and a new numeric
        ' field needs all three.
        AddHandler Me.txtBaseBoilerCapacity.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler Me.txtBaseOperatingPressure.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler Me.txtBaseSteamProduced.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler Me.txtBaseExcessAir.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler Me.txtBaseBlowdownPercent.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler Me.txtBaseFlueGasFinalTemperature.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler Me.txtBaseFlueGasTemperatureBeforeFeedwater.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged

        AddHandler Me.txtBaseOperatingHours.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler Me.txtBaseCombustionAirInitialTemperature.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler Me.txtBaseCombustionAirHumidity.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged

        AddHandler Me.txtBaseSuperheat.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler Me.txtBaseCO.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler Me.txtBaseFlueGasTemperatureBeforeAirHeater.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler Me.txtBaseDeaeratorOperatingTemperature.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler Me.txtBaseDeaeratorPressure.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler Me.txtBaseMakeUpWaterInitialTemp.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler Me.txtBaseMakeupPercent.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler Me.txtBaseCondensateTemperature.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler Me.txtBaseWaterHeaterTargetTemperature.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler Me.txtBaseSoothBlowing.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler Me.txtBasePulverization.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler Me.txtBaseOtherConstantSteamUsage.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler Me.txtBaseOtherRelativeSteamUsage.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged


        ' BaseKey_Pressed sees each typed character before it reaches the box. Setting e.Handled
        ' to True in a KeyPress handler discards the character, so TextChanged is never raised for
        ' it. For a typed digit the order is KeyPress, then TextChanged, then Validating when
        ' focus leaves.
        AddHandler Me.txtBaseBoilerCapacity.KeyPress, AddressOf BaseKey_Pressed
        AddHandler Me.txtBaseOperatingPressure.KeyPress, AddressOf BaseKey_Pressed
        AddHandler Me.txtBaseSteamProduced.KeyPress, AddressOf BaseKey_Pressed
        AddHandler Me.txtBaseExcessAir.KeyPress, AddressOf BaseKey_Pressed
        AddHandler Me.txtBaseBlowdownPercent.KeyPress, AddressOf BaseKey_Pressed
        AddHandler Me.txtBaseFlueGasFinalTemperature.KeyPress, AddressOf BaseKey_Pressed
        AddHandler Me.txtBaseFlueGasTemperatureBeforeFeedwater.KeyPress, AddressOf BaseKey_Pressed

        AddHandler Me.txtBaseOperatingHours.KeyPress, AddressOf BaseKey_Pressed
        AddHandler Me.txtBaseCombustionAirInitialTemperature.KeyPress, AddressOf BaseKey_Pressed
        AddHandler Me.txtBaseCombustionAirHumidity.KeyPress, AddressOf BaseKey_Pressed

        AddHandler Me.txtBaseSuperheat.KeyPress, AddressOf BaseKey_Pressed
        AddHandler Me.txtBaseCO.KeyPress, AddressOf BaseKey_Pressed
        AddHandler Me.txtBaseFlueGasTemperatureBeforeAirHeater.KeyPress, AddressOf BaseKey_Pressed
        AddHandler Me.txtBaseDeaeratorOperatingTemperature.KeyPress, AddressOf BaseKey_Pressed
        AddHandler Me.txtBaseDeaeratorPressure.KeyPress, AddressOf BaseKey_Pressed

        AddHandler Me.txtBaseMakeUpWaterInitialTemp.KeyPress, AddressOf BaseKey_Pressed
        AddHandler Me.txtBaseMakeupPercent.KeyPress, AddressOf BaseKey_Pressed
        AddHandler Me.txtBaseCondensateTemperature.KeyPress, AddressOf BaseKey_Pressed
        AddHandler Me.txtBaseWaterHeaterTargetTemperature.KeyPress, AddressOf BaseKey_Pressed
        AddHandler Me.txtBaseSoothBlowing.KeyPress, AddressOf BaseKey_Pressed
        AddHandler Me.txtBasePulverization.KeyPress, AddressOf BaseKey_Pressed
        AddHandler Me.txtBaseOtherConstantSteamUsage.KeyPress, AddressOf BaseKey_Pressed
        AddHandler Me.txtBaseOtherRelativeSteamUsage.KeyPress, AddressOf BaseKey_Pressed

        ' The proposed column repeats the base wiring with the Proposed* handlers. Names written
        ' without Me. refer to the same form fields as those written with it.
        AddHandler txtProposedBoilerCapacity.Validating, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedOperatingPressure.Validating, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedSteamProduced.Validating, AddressOf ProposedEquipmentChanged
        ' Process steam reduction is a text box in the proposed column only. Its unit selector,
        ' ucCoolProcessSteamReduction, is still registered below with the shared unit handlers.
        AddHandler txtProposedProcessSteamReduction.Validating, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedExcessAir.Validating, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedBlowdownPercent.Validating, AddressOf ProposedEquipmentChanged
        ' As in the base column, the final flue gas temperature, the before-feedwater temperature
        ' and, further down, the before-air-heater temperature go to the Cbo variant of the change
        ' handler.
        AddHandler txtProposedFlueGasFinalTemperature.Validating, AddressOf ProposedCboEquipmentChanged
        AddHandler txtProposedFlueGasTemperatureBeforeFeedwater.Validating, AddressOf ProposedCboEquipmentChanged
        AddHandler txtProposedCO.Validating, AddressOf ProposedEquipmentChanged
        ' The proposed fuel type goes to ProposedCboEquipmentChanged, whereas the base fuel type
        ' goes to the plain BaseEquipmentChanged.
        AddHandler cboProposedFuelType.SelectedIndexChanged, AddressOf ProposedCboEquipmentChanged
        AddHandler Me.cboProposedFuelType.MouseWheel, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel
        AddHandler txtProposedOperatingHours.Validating, AddressOf ProposedEquipmentChanged
        AddHandler chkProposedEconomizerInstalled.Click, AddressOf ProposedChkEconomizerEquipmentChanged
        ' The load variation checkbox exists only in the proposed column. Like the water heater
        ' checkbox, it uses Click and the Cbo handler, so it fires only on user interaction.
        AddHandler chkProposedLoadVariation.Click, AddressOf ProposedCboEquipmentChanged
        AddHandler txtProposedCombustionAirInitialTemperature.Validating, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedCombustionAirHumidity.Validating, AddressOf ProposedEquipmentChanged
        ' The proposed deaerator selection has its own handler, parallel to
        ' BaseCboDeaeratorChanged. The proposed feedwater selection shares
        ' ProposedCboEquipmentChanged.
        AddHandler cboProposedDeaeratorName.SelectedIndexChanged, AddressOf ProposedCboDeaeratorChanged
        AddHandler cboProposedFeedWaterName.SelectedIndexChanged, AddressOf ProposedCboEquipmentChanged
        AddHandler cboProposedDeaeratorName.MouseWheel, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel
        AddHandler cboProposedFeedWaterName.MouseWheel, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel
        AddHandler cmdProposedShowDeaerator.Click, AddressOf ShowDeaerator
        AddHandler cmdProposedShowFeedWater.Click, AddressOf ShowFeedwater
        AddHandler cmdProposedShowGeneralInfo.Click, AddressOf ShowGeneralInformation
        AddHandler cmdProposedHeatRecoverySequence.Click, AddressOf ShowMakeup
        AddHandler Me.txtProposedDeaeratorOperatingTemperature.Validating, AddressOf ProposedEquipmentChanged
        AddHandler Me.txtProposedDeaeratorPressure.Validating, AddressOf ProposedEquipmentChanged
        AddHandler Me.txtProposedMakeUpWaterInitialTemp.Validating, AddressOf ProposedEquipmentChanged
        AddHandler Me.txtProposedMakeupPercent.Validating, AddressOf ProposedEquipmentChanged
        AddHandler Me.txtProposedCondensateTemperature.Validating, AddressOf ProposedEquipmentChanged
        AddHandler Me.chkProposedHasWaterHeater.Click, AddressOf ProposedCboEquipmentChanged
        AddHandler Me.txtProposedWaterHeaterTargetTemperature.Validating, AddressOf ProposedEquipmentChanged
        AddHandler Me.txtProposedSoothBlowing.Validating, AddressOf ProposedEquipmentChanged
        AddHandler Me.txtProposedPulverization.Validating, AddressOf ProposedEquipmentChanged
        AddHandler Me.txtProposedOtherConstantSteamUsage.Validating, AddressOf ProposedEquipmentChanged
        AddHandler Me.txtProposedOtherRelativeSteamUsage.Validating, AddressOf ProposedEquipmentChanged
        AddHandler Me.txtProposedSuperheat.Validating, AddressOf ProposedEquipmentChanged
        AddHandler Me.txtProposedCO.Validating, AddressOf ProposedEquipmentChanged
        AddHandler Me.txtProposedFlueGasTemperatureBeforeAirHeater.Validating, AddressOf ProposedCboEquipmentChanged


        ' The proposed boxes use the same static Textbox_TextChanged as the base boxes. The
        ' default text behavior is therefore identical in both columns, and only the KeyPress and
        ' Validating handlers differ by column.
        AddHandler txtProposedBoilerCapacity.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtProposedOperatingPressure.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtProposedSteamProduced.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtProposedProcessSteamReduction.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtProposedExcessAir.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtProposedBlowdownPercent.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtProposedFlueGasFinalTemperature.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtProposedFlueGasTemperatureBeforeFeedwater.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged

        AddHandler txtProposedCO.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtProposedOperatingHours.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtProposedCombustionAirInitialTemperature.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtProposedCombustionAirHumidity.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged

        AddHandler txtProposedSuperheat.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtProposedCO.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler Me.txtProposedFlueGasTemperatureBeforeAirHeater.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler Me.txtProposedDeaeratorOperatingTemperature.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler Me.txtProposedDeaeratorPressure.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged

        AddHandler Me.txtProposedMakeUpWaterInitialTemp.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler Me.txtProposedMakeupPercent.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler Me.txtProposedCondensateTemperature.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler Me.txtProposedWaterHeaterTargetTemperature.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler Me.txtProposedSoothBlowing.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler Me.txtProposedPulverization.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler Me.txtProposedOtherConstantSteamUsage.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler Me.txtProposedOtherRelativeSteamUsage.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged

        ' ProposedKey_Pressed filters keystrokes for the proposed boxes, just as BaseKey_Pressed
        ' does for the base column. Together with TextChanged and Validating, each proposed
        ' numeric box keeps the same three-layer wiring as the base boxes.
        AddHandler txtProposedBoilerCapacity.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler txtProposedOperatingPressure.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler txtProposedSteamProduced.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler txtProposedProcessSteamReduction.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler txtProposedExcessAir.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler txtProposedBlowdownPercent.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler txtProposedFlueGasFinalTemperature.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler txtProposedFlueGasTemperatureBeforeFeedwater.KeyPress, AddressOf ProposedKey_Pressed

        AddHandler txtProposedCO.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler txtProposedOperatingHours.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler txtProposedCombustionAirInitialTemperature.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler txtProposedCombustionAirHumidity.KeyPress, AddressOf ProposedKey_Pressed

        AddHandler txtProposedSuperheat.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler txtProposedCO.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler Me.txtProposedFlueGasTemperatureBeforeAirHeater.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler Me.txtProposedDeaeratorOperatingTemperature.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler Me.txtProposedDeaeratorPressure.KeyPress, AddressOf ProposedKey_Pressed

        AddHandler Me.txtProposedMakeUpWaterInitialTemp.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler Me.txtProposedMakeupPercent.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler Me.txtProposedCondensateTemperature.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler Me.txtProposedWaterHeaterTargetTemperature.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler Me.txtProposedSoothBlowing.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler Me.txtProposedPulverization.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler Me.txtProposedOtherConstantSteamUsage.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler Me.txtProposedOtherRelativeSteamUsage.KeyPress, AddressOf ProposedKey_Pressed


        ' Enter is raised each time focus moves into the form as a control, so Form_Enter can run
        ' on every re-entry and not just once.
        AddHandler Me.Enter, AddressOf Form_Enter

        ' Each unit selector is a user control that exposes an inner ComboBox1, and its handler
        ' attaches to that inner combo's SelectedValueChanged. None of these selectors has a Base
        ' or Proposed prefix, and each is registered once, so one unit change raises one handler
        ' call whichever column is being edited. SelectedValueChanged is also raised when the
        ' value is set from code or when data binding fills the combo.
        AddHandler ucCoolDeaeratorOperatingPressureUnit.ComboBox1.SelectedValueChanged, AddressOf DeaeratorPressure_UnitChanged
        AddHandler ucCoolDeaeratorOperatingTemperatureUnit.ComboBox1.SelectedValueChanged, AddressOf DeaeratorTemperature_UnitChanged
        AddHandler UcCoolBoilerCapacityUnit.ComboBox1.SelectedValueChanged, AddressOf Capacity_UnitChanged
        AddHandler ucCoolSteamProductionUnit.ComboBox1.SelectedValueChanged, AddressOf Production_UnitChanged
        AddHandler ucCoolProcessSteamReduction.ComboBox1.SelectedValueChanged, AddressOf ProcessSteamReduction_UnitChanged
        AddHandler ucCoolOperatingPressureUnit.ComboBox1.SelectedValueChanged, AddressOf OperatingPressure_UnitChanged
        AddHandler ucCoolSuperheatUnit.ComboBox1.SelectedValueChanged, AddressOf Superheat_UnitChanged
        AddHandler ucCoolSaturationTemperatureUnit.ComboBox1.SelectedValueChanged, AddressOf SaturationTemperature_UnitChanged
        AddHandler ucCoolWaterHeaterTargetTemperatureUnit.ComboBox1.SelectedValueChanged, AddressOf WaterHeaterTargetTemperature_UnitChanged
        AddHandler ucCoolSoothBlowingUnit.ComboBox1.SelectedValueChanged, AddressOf Soothblowing_UnitChanged
        AddHandler ucCoolOtherConstantSteamUsageUnit.ComboBox1.SelectedValueChanged, AddressOf OtherConstantSteamUsage_UnitChanged
        AddHandler ucCoolPulverizationUnit.ComboBox1.SelectedValueChanged, AddressOf Pulverization_UnitChanged
        AddHandler ucCoolMakeupWaterInitialTemperature.ComboBox1.SelectedValueChanged, AddressOf MakeupWaterInitialTemperature_UnitChanged
        AddHandler ucCoolCondensateReturnTemperature.ComboBox1.SelectedValueChanged, AddressOf CondensateReturnTemperature_UnitChanged
        AddHandler ucCoolCombustionAirInitialTemperatureUnit.ComboBox1.SelectedValueChanged, AddressOf CombustionAirInitialTemperature_UnitChanged
        AddHandler ucCoolFlueGasTemperatureBeforeFeedwaterUnit.ComboBox1.SelectedValueChanged, AddressOf TemperatureBeforeFeedwaterEconomizer_UnitChanged
        AddHandler ucCoolFlueGasFinalTemperatureUnit.ComboBox1.SelectedValueChanged, AddressOf FluegasFinalTemperature_UnitChanged
        AddHandler ucCoolCombustionAirHumidityUnit.ComboBox1.SelectedValueChanged, AddressOf Humidity_Unitchanged
        AddHandler ucCoolFlueGasTemperatureBeforeAirHeaterUnit.ComboBox1.SelectedValueChanged, AddressOf FlueGasTemperatureBeforeAirHeater_UnitChanged

        ' The excess air unit and the CO type selectors route to cboExcessAir_Changed and
        ' cboCO_Changed, outside the *_UnitChanged naming. Both still listen to the inner
        ' ComboBox1 value change.
        AddHandler ucCoolExcessAirUnit.ComboBox1.SelectedValueChanged, AddressOf cboExcessAir_Changed
        AddHandler Me.cboCOType.ComboBox1.SelectedValueChanged, AddressOf cboCO_Changed

        ' For the CO type selector, the wheel handler is attached to the outer cboCOType control.
        ' For excess air, it is attached to the inner ComboBox1. The sender that
        ' Combobox_MouseWheel receives therefore differs in kind between the two.
        AddHandler Me.cboCOType.MouseWheel, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel
        AddHandler ucCoolExcessAirUnit.ComboBox1.MouseWheel, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel


        AddHandler Me.cboBaseFuelType.MouseWheel, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel
        AddHandler Me.cboProposedFuelType.MouseWheel, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel


        ' Each help button takes three subscriptions: MouseEnter to ShowHandCursor, MouseLeave to
        ' ShowDefaultCursor, and Click to ShowHelp. A new help button needs all three so that the
        ' cursor changes stay paired. The help buttons are not split by column; one button serves
        ' both base and proposed inputs for a field.
        AddHandler Me.cmdHelpSteamLoadVariationAppliedToThisBoiler.MouseEnter, AddressOf ShowHandCursor
        AddHandler Me.cmdHelpFuelType.MouseEnter, AddressOf ShowHandCursor
        AddHandler Me.cmdHelpBoilerCapacity.MouseEnter, AddressOf ShowHandCursor
        AddHandler Me.cmdHelpSteamProduction.MouseEnter, AddressOf ShowHandCursor
        AddHandler Me.cmdHelpOperatingPressure.MouseEnter, AddressOf ShowHandCursor
        AddHandler Me.cmdHelpSuperHeat.MouseEnter, AddressOf ShowHandCursor

        AddHandler Me.cmdHelpSteamTemp.MouseEnter, AddressOf ShowHandCursor

        AddHandler Me.cmdHelpBlowdownRate.MouseEnter, AddressOf ShowHandCursor
        AddHandler Me.cmdHelpOperatingHours.MouseEnter, AddressOf ShowHandCursor
        AddHandler Me.cmdHelpCombustionAirInitialTemp.MouseEnter, AddressOf ShowHandCursor
        AddHandler Me.cmdHelpRelativeHumidityAtInitialTemp.MouseEnter, AddressOf ShowHandCursor

        AddHandler Me.cmdHelpBaseExcessAir.MouseEnter, AddressOf ShowHandCursor
        AddHandler Me.cmdHelpBaseCO.MouseEnter, AddressOf ShowHandCursor
        AddHandler Me.cmdHelpEconomizerForFeedwaterPreheating.MouseEnter, AddressOf ShowHandCursor
        AddHandler Me.cmdHelpTempBeforeFeedwaterEconomizer.MouseEnter, AddressOf ShowHandCursor
        AddHandler Me.cmdHelpFlueGasTempBeforeAirHeater.MouseEnter, AddressOf ShowHandCursor
        AddHandler Me.cmdHelpFlueGasFinalTemp.MouseEnter, AddressOf ShowHandCursor
        AddHandler Me.cmdHelpDeaeratorName.MouseEnter, AddressOf ShowHandCursor
        AddHandler Me.cmdHelpFeedwaterName.MouseEnter, AddressOf ShowHandCursor
        AddHandler Me.cmdHelpDeaeratorOperatingPressure.MouseEnter, AddressOf ShowHandCursor
        AddHandler Me.cmdHelpDeaeratorOperatingTemperature.MouseEnter, AddressOf ShowHandCursor
        AddHandler Me.cmdHelpMakeupWaterInitialTemp.MouseEnter, AddressOf ShowHandCursor
        AddHandler Me.cmdHelpCondensateReturnTemp.MouseEnter, AddressOf ShowHandCursor
        AddHandler Me.cmdHelpPercentageOfMakeupWater.MouseEnter, AddressOf ShowHandCursor
        AddHandler Me.cmdHelpViewHeatRecoverySequence.MouseEnter, AddressOf ShowHandCursor
        ' This MouseLeave group matches the MouseEnter group above button for button. Removing a
        ' button from only one of the two groups would leave its cursor change unpaired.
        AddHandler Me.cmdHelpSteamLoadVariationAppliedToThisBoiler.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler Me.cmdHelpFuelType.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler Me.cmdHelpBoilerCapacity.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler Me.cmdHelpSteamProduction.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler Me.cmdHelpOperatingPressure.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler Me.cmdHelpSuperHeat.MouseLeave, AddressOf ShowDefaultCursor

        AddHandler Me.cmdHelpSteamTemp.MouseLeave, AddressOf ShowDefaultCursor

        AddHandler Me.cmdHelpBlowdownRate.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler Me.cmdHelpOperatingHours.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler Me.cmdHelpCombustionAirInitialTemp.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler Me.cmdHelpRelativeHumidityAtInitialTemp.MouseLeave, AddressOf ShowDefaultCursor

        AddHandler Me.cmdHelpBaseExcessAir.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler Me.cmdHelpBaseCO.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler Me.cmdHelpEconomizerForFeedwaterPreheating.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler Me.cmdHelpTempBeforeFeedwaterEconomizer.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler Me.cmdHelpFlueGasTempBeforeAirHeater.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler Me.cmdHelpFlueGasFinalTemp.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler Me.cmdHelpDeaeratorName.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler Me.cmdHelpFeedwaterName.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler Me.cmdHelpDeaeratorOperatingPressure.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler Me.cmdHelpDeaeratorOperatingTemperature.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler Me.cmdHelpMakeupWaterInitialTemp.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler Me.cmdHelpCondensateReturnTemp.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler Me.cmdHelpPercentageOfMakeupWater.MouseLeave, AddressOf ShowDefaultCursor
        AddHandler Me.cmdHelpViewHeatRecoverySequence.MouseLeave, AddressOf ShowDefaultCursor

        ' ShowHelp is the one target for every help button's Click and for the collapsible panel's
        ' Show_Help below. It must therefore work out which topic to show from its sender or event
        ' arguments.
        AddHandler Me.cmdHelpSteamLoadVariationAppliedToThisBoiler.Click, AddressOf ShowHelp
        AddHandler Me.cmdHelpFuelType.Click, AddressOf ShowHelp
        AddHandler Me.cmdHelpBoilerCapacity.Click, AddressOf ShowHelp
        AddHandler Me.cmdHelpSteamProduction.Click, AddressOf ShowHelp
        AddHandler Me.cmdHelpOperatingPressure.Click, AddressOf ShowHelp
        AddHandler Me.cmdHelpSuperHeat.Click, AddressOf ShowHelp

        AddHandler Me.cmdHelpSteamTemp.Click, AddressOf ShowHelp

        AddHandler Me.cmdHelpBlowdownRate.Click, AddressOf ShowHelp
        AddHandler Me.cmdHelpOperatingHours.Click, AddressOf ShowHelp
        AddHandler Me.cmdHelpCombustionAirInitialTemp.Click, AddressOf ShowHelp
        AddHandler Me.cmdHelpRelativeHumidityAtInitialTemp.Click, AddressOf ShowHelp

        AddHandler Me.cmdHelpBaseExcessAir.Click, AddressOf ShowHelp
        AddHandler Me.cmdHelpBaseCO.Click, AddressOf ShowHelp
        AddHandler Me.cmdHelpEconomizerForFeedwaterPreheating.Click, AddressOf ShowHelp
        AddHandler Me.cmdHelpTempBeforeFeedwaterEconomizer.Click, AddressOf ShowHelp
        AddHandler Me.cmdHelpFlueGasTempBeforeAirHeater.Click, AddressOf ShowHelp
        AddHandler Me.cmdHelpFlueGasFinalTemp.Click, AddressOf ShowHelp
        AddHandler Me.cmdHelpDeaeratorName.Click, AddressOf ShowHelp
        AddHandler Me.cmdHelpFeedwaterName.Click, AddressOf ShowHelp
        AddHandler Me.cmdHelpDeaeratorOperatingPressure.Click, AddressOf ShowHelp
        AddHandler Me.cmdHelpDeaeratorOperatingTemperature.Click, AddressOf ShowHelp
        AddHandler Me.cmdHelpMakeupWaterInitialTemp.Click, AddressOf ShowHelp
        AddHandler Me.cmdHelpCondensateReturnTemp.Click, AddressOf ShowHelp
        AddHandler Me.cmdHelpPercentageOfMakeupWater.Click, AddressOf ShowHelp
        AddHandler Me.cmdHelpViewHeatRecoverySequence.Click, AddressOf ShowHelp


        ' ShowHelp is also subscribed to this custom Show_Help event, so its parameter list has to
        ' be convertible to both this event's delegate and the Click EventHandler.
        AddHandler UcCollapsiblePanel6.Show_Help, AddressOf ShowHelp

        ' The equipment bar's toolbar events route to form-level actions: copying base to proposed
        ' or proposed to base, delete, print, PDF report and diagram.
        AddHandler UcEquipmentBar1.CopyBaseToProposed, AddressOf CopyBaseToProposed
        AddHandler UcEquipmentBar1.CopyProposedToBase, AddressOf CopyProposedToBase
        AddHandler UcEquipmentBar1.Delete, AddressOf Delete
        AddHandler UcEquipmentBar1.Print, AddressOf Print
        AddHandler UcEquipmentBar1.ShowPdfReport, AddressOf PrintPDF
        AddHandler UcEquipmentBar1.ShowDiagram, AddressOf ShowDiagram

        ' Each result line raises UnitChanged into the single LineNode_UnitChanged, which has to
        ' tell the lines apart by sender. A new result line needs its own subscription here, or
        ' its unit changes go unhandled.
        AddHandler Me.LineAnnualFuelCost.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler Me.LineBoilerFuelToSteamEfficiency.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler Me.LineCO2Emissions.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler Me.LineCombustionAirFlowRate.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler Me.LineEnergyBlowdown.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler Me.LineEnergyFlueGas.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler Me.LineFuelConsumption.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler Me.LineSteamCost.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler Me.LineSteamProduction.UnitChanged, AddressOf LineNode_UnitChanged

        ' The highlight manager receives the input panels in one array. mobjHighlightManager must
        ' be non-Nothing when this runs. This call comes last, so if it throws, every handler
        ' above is already attached and stays attached.
        Me.mobjHighlightManager.AddControlsToHighlight(New Control() {Me.PanelStreamLoadVariation, Me.PanelFuelType, Me.PanelCombustionAirInitialTemperature, Me.PanelBoilerCapacity, Me.PanelSteamProduction, Me.PanelOperatingTemperature, Me.PanelSaturationTemperature, Me.PanelFlueGasO2, Me.PanelFlueGasCO, Me.PanelBlowdownRate, Me.PanelRelativeHumidityAtInitialTemperature, Me.PanelOperatingHours, Me.PanelBlowdownRate, Me.PanelEcomonizerForFeedwaterPreheating, Me.PanelTemperatureBeforeFeedwaterEconomizer, Me.PanelFlueGasFinalTemperature, Me.PanelDeaeratorName, Me.PanelFeedwaterName, Me.PanelSuperheat, Me.PanelFlueGasTemperatureBeforeAirHeater, Me.PanelProcessSteamReduction})
    End Sub

#End Region

End Class
End Namespace
