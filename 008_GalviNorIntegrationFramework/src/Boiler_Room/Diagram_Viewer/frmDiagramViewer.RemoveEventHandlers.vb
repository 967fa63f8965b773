' Detaches this form's event handlers from its buttons, check boxes, radio buttons, combo boxes,
' text boxes and unit selectors. RemoveEventHandlers is the form's IForm implementation, so code
' that holds the form as IForm can call it even though it is declared Friend. Each RemoveHandler
' unhooks a delegate only if it equals one attached earlier: the same method on this form
' instance, or the same shared DefaultBehavior method. With the standard .NET event accessors,
' removing a pair that is not attached changes nothing and raises no error, so a second call is
' harmless. The lines do not depend on each other, so their order has no effect.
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

    ''' <summary>
    ''' Leaves the handlers AddEventHandlers joined.
    ''' </summary>
    Friend Sub RemoveEventHandlers() Implements IForm.RemoveEventHandlers
        ' Each of these five buttons has a Click handler of its own, so each line removes exactly
        ' one subscription. cmdBaseHeatRecoverySequence is paired with ShowMakeup. If either name
        ' is changed, the attach side and this line must still name the same method.
        RemoveHandler cmdBaseShowCombustionAirPreheating.Click, AddressOf ShowCombustionAirPreheating
        RemoveHandler cmdBaseHeatRecoverySequence.Click, AddressOf ShowMakeup
        RemoveHandler cmdBaseShowDeaerator.Click, AddressOf ShowDeaerator
        RemoveHandler cmdBaseShowFeedWater.Click, AddressOf ShowFeedwater
        RemoveHandler cmdBaseShowGeneralInfo.Click, AddressOf ShowGeneralInformation
        ' A unit selector raises its event from its inner ComboBox1, so the handler is detached
        ' from ComboBox1 and not from the outer control. This selector is handled apart from the
        ' block of unit selectors further down.
        RemoveHandler ucCoolProcessSteamReduction.ComboBox1.SelectedValueChanged, AddressOf ProcessSteamReduction_UnitChanged
        ' These are the 25 help buttons, and all of them share ShowHelp. Each button still holds
        ' its own delegate entry, so each one needs its own removal line. Removing ShowHelp from
        ' one button leaves it attached on the others. The same 25 buttons appear again, in the
        ' same order, in the MouseEnter and MouseLeave blocks below.
        RemoveHandler cmdHelpFuelType.Click, AddressOf ShowHelp
        RemoveHandler cmdHelpOperatingHours.Click, AddressOf ShowHelp
        RemoveHandler cmdHelpSteamProduction.Click, AddressOf ShowHelp
        RemoveHandler cmdHelpBoilerCapacity.Click, AddressOf ShowHelp
        RemoveHandler cmdHelpFlueGasFinalTemp.Click, AddressOf ShowHelp
        RemoveHandler cmdHelpBaseCO.Click, AddressOf ShowHelp
        RemoveHandler cmdHelpBaseExcessAir.Click, AddressOf ShowHelp
        RemoveHandler cmdHelpOperatingPressure.Click, AddressOf ShowHelp
        RemoveHandler cmdHelpSuperHeat.Click, AddressOf ShowHelp
        RemoveHandler cmdHelpSteamTemp.Click, AddressOf ShowHelp
        RemoveHandler cmdHelpDeaeratorName.Click, AddressOf ShowHelp
        RemoveHandler cmdHelpDeaeratorOperatingTemperature.Click, AddressOf ShowHelp
        RemoveHandler cmdHelpDeaeratorOperatingPressure.Click, AddressOf ShowHelp
        RemoveHandler cmdHelpFeedwaterName.Click, AddressOf ShowHelp
        RemoveHandler cmdHelpCondensateReturnTemp.Click, AddressOf ShowHelp
        RemoveHandler cmdHelpBlowdownRate.Click, AddressOf ShowHelp
        RemoveHandler cmdHelpCombustionAirInitialTemp.Click, AddressOf ShowHelp
        RemoveHandler cmdHelpRelativeHumidityAtInitialTemp.Click, AddressOf ShowHelp
        RemoveHandler cmdHelpAirPreheatingSequence.Click, AddressOf ShowHelp
        RemoveHandler cmdHelpMakeupWaterInitialTemp.Click, AddressOf ShowHelp
        RemoveHandler cmdHelpPercentageOfMakeupWater.Click, AddressOf ShowHelp
        RemoveHandler cmdHelpViewHeatRecoverySequence.Click, AddressOf ShowHelp
        RemoveHandler cmdHelpFlueGasTempBeforeAirHeater.Click, AddressOf ShowHelp
        RemoveHandler cmdHelpTempBeforeFeedwaterEconomizer.Click, AddressOf ShowHelp
        RemoveHandler cmdHelpEconomizerForFeedwaterPreheating.Click, AddressOf ShowHelp
        ' The economizer check box has its own handler, separate from BaseEquipmentChanged. It
        ' listens to Click, not CheckedChanged. The combustion refresh routines set Checked from
        ' code, and that does not raise Click, so those assignments never reach this handler,
        ' whether it is attached or not.
        RemoveHandler chkBaseEconomizerInstalled.Click, AddressOf BaseChkEconomiserEquipmentChanged
        ' The load variation box shares BaseEquipmentChanged with most value boxes.
        ' RefreshProposedGeneralDescription sets its Checked state from IsSpecialCase, which does
        ' not raise Click.
        RemoveHandler chkProposedLoadVariation.Click, AddressOf BaseEquipmentChanged
        ' MouseEnter and MouseLeave are paired on each help button, one setting the hand cursor
        ' and one the default. Both blocks cover the same 25 buttons, so neither handler stays
        ' attached once its partner is gone.
        RemoveHandler cmdHelpFuelType.MouseEnter, AddressOf ShowHandCursor
        RemoveHandler cmdHelpOperatingHours.MouseEnter, AddressOf ShowHandCursor
        RemoveHandler cmdHelpSteamProduction.MouseEnter, AddressOf ShowHandCursor
        RemoveHandler cmdHelpBoilerCapacity.MouseEnter, AddressOf ShowHandCursor
        RemoveHandler cmdHelpFlueGasFinalTemp.MouseEnter, AddressOf ShowHandCursor
        RemoveHandler cmdHelpBaseCO.MouseEnter, AddressOf ShowHandCursor
        RemoveHandler cmdHelpBaseExcessAir.MouseEnter, AddressOf ShowHandCursor
        RemoveHandler cmdHelpOperatingPressure.MouseEnter, AddressOf ShowHandCursor
        RemoveHandler cmdHelpSuperHeat.MouseEnter, AddressOf ShowHandCursor
        RemoveHandler cmdHelpSteamTemp.MouseEnter, AddressOf ShowHandCursor
        RemoveHandler cmdHelpDeaeratorName.MouseEnter, AddressOf ShowHandCursor
        RemoveHandler cmdHelpDeaeratorOperatingTemperature.MouseEnter, AddressOf ShowHandCursor
        RemoveHandler cmdHelpDeaeratorOperatingPressure.MouseEnter, AddressOf ShowHandCursor
        RemoveHandler cmdHelpFeedwaterName.MouseEnter, AddressOf ShowHandCursor
        RemoveHandler cmdHelpCondensateReturnTemp.MouseEnter, AddressOf ShowHandCursor
        RemoveHandler cmdHelpBlowdownRate.MouseEnter, AddressOf ShowHandCursor
        RemoveHandler cmdHelpCombustionAirInitialTemp.MouseEnter, AddressOf ShowHandCursor
        RemoveHandler cmdHelpRelativeHumidityAtInitialTemp.MouseEnter, AddressOf ShowHandCursor
        RemoveHandler cmdHelpAirPreheatingSequence.MouseEnter, AddressOf ShowHandCursor
        RemoveHandler cmdHelpMakeupWaterInitialTemp.MouseEnter, AddressOf ShowHandCursor
        RemoveHandler cmdHelpPercentageOfMakeupWater.MouseEnter, AddressOf ShowHandCursor
        RemoveHandler cmdHelpViewHeatRecoverySequence.MouseEnter, AddressOf ShowHandCursor
        RemoveHandler cmdHelpFlueGasTempBeforeAirHeater.MouseEnter, AddressOf ShowHandCursor
        RemoveHandler cmdHelpTempBeforeFeedwaterEconomizer.MouseEnter, AddressOf ShowHandCursor
        RemoveHandler cmdHelpEconomizerForFeedwaterPreheating.MouseEnter, AddressOf ShowHandCursor
        ' This is the MouseLeave half of the cursor pairs, in the same button order as the
        ' MouseEnter block above.
        RemoveHandler cmdHelpFuelType.MouseLeave, AddressOf ShowDefaultCursor
        RemoveHandler cmdHelpOperatingHours.MouseLeave, AddressOf ShowDefaultCursor
        RemoveHandler cmdHelpSteamProduction.MouseLeave, AddressOf ShowDefaultCursor
        RemoveHandler cmdHelpBoilerCapacity.MouseLeave, AddressOf ShowDefaultCursor
        RemoveHandler cmdHelpFlueGasFinalTemp.MouseLeave, AddressOf ShowDefaultCursor
        RemoveHandler cmdHelpBaseCO.MouseLeave, AddressOf ShowDefaultCursor
        RemoveHandler cmdHelpBaseExcessAir.MouseLeave, AddressOf ShowDefaultCursor
        RemoveHandler cmdHelpOperatingPressure.MouseLeave, AddressOf ShowDefaultCursor
        RemoveHandler cmdHelpSuperHeat.MouseLeave, AddressOf ShowDefaultCursor
        RemoveHandler cmdHelpSteamTemp.MouseLeave, AddressOf ShowDefaultCursor
        RemoveHandler cmdHelpDeaeratorName.MouseLeave, AddressOf ShowDefaultCursor
        RemoveHandler cmdHelpDeaeratorOperatingTemperature.MouseLeave, AddressOf ShowDefaultCursor
        RemoveHandler cmdHelpDeaeratorOperatingPressure.MouseLeave, AddressOf ShowDefaultCursor
        RemoveHandler cmdHelpFeedwaterName.MouseLeave, AddressOf ShowDefaultCursor
        RemoveHandler cmdHelpCondensateReturnTemp.MouseLeave, AddressOf ShowDefaultCursor
        RemoveHandler cmdHelpBlowdownRate.MouseLeave, AddressOf ShowDefaultCursor
        RemoveHandler cmdHelpCombustionAirInitialTemp.MouseLeave, AddressOf ShowDefaultCursor
        RemoveHandler cmdHelpRelativeHumidityAtInitialTemp.MouseLeave, AddressOf ShowDefaultCursor
        RemoveHandler cmdHelpAirPreheatingSequence.MouseLeave, AddressOf ShowDefaultCursor
        RemoveHandler cmdHelpMakeupWaterInitialTemp.MouseLeave, AddressOf ShowDefaultCursor
        RemoveHandler cmdHelpPercentageOfMakeupWater.MouseLeave, AddressOf ShowDefaultCursor
        RemoveHandler cmdHelpViewHeatRecoverySequence.MouseLeave, AddressOf ShowDefaultCursor
        RemoveHandler cmdHelpFlueGasTempBeforeAirHeater.MouseLeave, AddressOf ShowDefaultCursor
        RemoveHandler cmdHelpTempBeforeFeedwaterEconomizer.MouseLeave, AddressOf ShowDefaultCursor
        RemoveHandler cmdHelpEconomizerForFeedwaterPreheating.MouseLeave, AddressOf ShowDefaultCursor
        ' The fuel type combo shares BaseEquipmentChanged. The deaerator and feedwater combos each
        ' have their own handler. SelectedIndexChanged also fires when code picks a different
        ' item, as RefreshBaseConnection, RefreshProposedConnection and
        ' RefreshProposedGeneralDescription do. While attached, these handlers run on those
        ' assignments too.
        RemoveHandler cboBaseFuelType.SelectedIndexChanged, AddressOf BaseEquipmentChanged
        RemoveHandler cboBaseDeaeratorName.SelectedIndexChanged, AddressOf BaseCboDeaeratorChanged
        RemoveHandler cboBaseFeedWaterName.SelectedIndexChanged, AddressOf BaseCboEquipmentChanged
        ' Combobox_MouseWheel is reached through its type name rather than an instance, so its
        ' delegate carries no target object. The removal matches on the method alone, and the same
        ' shared method is removed from each of the three combos.
        RemoveHandler cboBaseFuelType.MouseWheel, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel
        RemoveHandler cboBaseDeaeratorName.MouseWheel, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel
        RemoveHandler cboBaseFeedWaterName.MouseWheel, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel
        ' Validating is raised when focus leaves a box that validates. It serves 18 value boxes
        ' here, plus the process steam reduction box at the end. The two flue gas temperatures
        ' before the air heater and before the feedwater go to BaseCboEquipmentChanged. Most of
        ' the others go to BaseEquipmentChanged.
        RemoveHandler txtBaseFlueGasTemperatureBeforeAirHeater.Validating, AddressOf BaseCboEquipmentChanged
        RemoveHandler txtBaseFlueGasTemperatureBeforeFeedwater.Validating, AddressOf BaseCboEquipmentChanged
        RemoveHandler txtBaseBoilerCapacity.Validating, AddressOf BaseEquipmentChanged
        RemoveHandler txtBaseSteamProduced.Validating, AddressOf BaseEquipmentChanged
        RemoveHandler txtBaseOperatingHours.Validating, AddressOf BaseEquipmentChanged
        RemoveHandler txtBaseExcessAir.Validating, AddressOf BaseEquipmentChanged
        RemoveHandler txtBaseCO.Validating, AddressOf BaseEquipmentChanged
        ' The final flue gas temperature also uses BaseCboEquipmentChanged, even though it sits
        ' among the BaseEquipmentChanged lines. A handler is detached only if the method named
        ' here is the one that was attached.
        RemoveHandler txtBaseFlueGasFinalTemperature.Validating, AddressOf BaseCboEquipmentChanged
        RemoveHandler txtBaseOperatingPressure.Validating, AddressOf BaseEquipmentChanged
        RemoveHandler txtBaseSuperheat.Validating, AddressOf BaseEquipmentChanged
        RemoveHandler txtBaseDeaeratorOperatingTemperature.Validating, AddressOf BaseEquipmentChanged
        RemoveHandler txtBaseDeaeratorPressure.Validating, AddressOf BaseEquipmentChanged
        ' These two radios use Click rather than Validating. RefreshBaseDeaeratorInformation sets
        ' Checked on both of them, with mboolIsLoading set to True, and that does not raise Click.
        RemoveHandler radioBaseTemperature.Click, AddressOf BaseEquipmentChanged
        RemoveHandler radioBasePressure.Click, AddressOf BaseEquipmentChanged
        RemoveHandler txtBaseCondensateTemperature.Validating, AddressOf BaseEquipmentChanged
        RemoveHandler txtBaseBlowdownPercent.Validating, AddressOf BaseEquipmentChanged
        RemoveHandler txtBaseCombustionAirInitialTemperature.Validating, AddressOf BaseEquipmentChanged
        RemoveHandler txtBaseCombustionAirHumidity.Validating, AddressOf BaseEquipmentChanged
        RemoveHandler txtBaseMakeUpWaterInitialTemp.Validating, AddressOf BaseEquipmentChanged
        RemoveHandler txtBaseMakeupPercent.Validating, AddressOf BaseEquipmentChanged
        ' One shared Textbox_TextChanged method serves the same 18 value boxes that have
        ' Validating handlers. TextChanged fires on each change to Text. While attached, it also
        ' runs for the formatted values that the refresh routines write into these boxes.
        RemoveHandler txtBaseFlueGasTemperatureBeforeAirHeater.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        RemoveHandler txtBaseBoilerCapacity.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        RemoveHandler txtBaseSteamProduced.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        RemoveHandler txtBaseOperatingHours.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        RemoveHandler txtBaseExcessAir.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        RemoveHandler txtBaseCO.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        RemoveHandler txtBaseFlueGasFinalTemperature.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        RemoveHandler txtBaseOperatingPressure.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        RemoveHandler txtBaseSuperheat.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        RemoveHandler txtBaseDeaeratorOperatingTemperature.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        RemoveHandler txtBaseDeaeratorPressure.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        RemoveHandler txtBaseCondensateTemperature.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        RemoveHandler txtBaseBlowdownPercent.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        RemoveHandler txtBaseCombustionAirInitialTemperature.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        RemoveHandler txtBaseCombustionAirHumidity.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        RemoveHandler txtBaseMakeUpWaterInitialTemp.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        RemoveHandler txtBaseMakeupPercent.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        RemoveHandler txtBaseFlueGasTemperatureBeforeFeedwater.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        ' BaseKey_Pressed is attached to the same 18 boxes, listed in a different order: the two
        ' flue gas temperatures before the air heater and before the feedwater come last here.
        RemoveHandler txtBaseBoilerCapacity.KeyPress, AddressOf BaseKey_Pressed
        RemoveHandler txtBaseSteamProduced.KeyPress, AddressOf BaseKey_Pressed
        RemoveHandler txtBaseOperatingHours.KeyPress, AddressOf BaseKey_Pressed
        RemoveHandler txtBaseExcessAir.KeyPress, AddressOf BaseKey_Pressed
        RemoveHandler txtBaseCO.KeyPress, AddressOf BaseKey_Pressed
        RemoveHandler txtBaseFlueGasFinalTemperature.KeyPress, AddressOf BaseKey_Pressed
        RemoveHandler txtBaseOperatingPressure.KeyPress, AddressOf BaseKey_Pressed
        RemoveHandler txtBaseSuperheat.KeyPress, AddressOf BaseKey_Pressed
        RemoveHandler txtBaseDeaeratorOperatingTemperature.KeyPress, AddressOf BaseKey_Pressed
        RemoveHandler txtBaseDeaeratorPressure.KeyPress, AddressOf BaseKey_Pressed
        RemoveHandler txtBaseCondensateTemperature.KeyPress, AddressOf BaseKey_Pressed
        RemoveHandler txtBaseBlowdownPercent.KeyPress, AddressOf BaseKey_Pressed
        RemoveHandler txtBaseCombustionAirInitialTemperature.KeyPress, AddressOf BaseKey_Pressed
        RemoveHandler txtBaseCombustionAirHumidity.KeyPress, AddressOf BaseKey_Pressed
        RemoveHandler txtBaseMakeUpWaterInitialTemp.KeyPress, AddressOf BaseKey_Pressed
        RemoveHandler txtBaseMakeupPercent.KeyPress, AddressOf BaseKey_Pressed
        RemoveHandler txtBaseFlueGasTemperatureBeforeAirHeater.KeyPress, AddressOf BaseKey_Pressed
        RemoveHandler txtBaseFlueGasTemperatureBeforeFeedwater.KeyPress, AddressOf BaseKey_Pressed
        ' Every unit selector here has a handler of its own, attached to its inner ComboBox1. The
        ' refresh routines change SelectedItem on these combos only when the unit differs, and
        ' only while mboolIsLoading is True. So when attached, these handlers run with the flag
        ' set during those assignments.
        RemoveHandler UcCoolBoilerCapacityUnit.ComboBox1.SelectedValueChanged, AddressOf Capacity_UnitChanged
        RemoveHandler ucCoolSteamProductionUnit.ComboBox1.SelectedValueChanged, AddressOf Production_UnitChanged
        RemoveHandler ucCoolExcessAirUnit.ComboBox1.SelectedValueChanged, AddressOf cboExcessAir_UnitChanged
        ' cboCOType has a cbo prefix but is a unit selector like the ucCool controls, so its event
        ' is also taken from ComboBox1. The combustion refresh routines set its item from the CO
        ' level type short string.
        RemoveHandler cboCOType.ComboBox1.SelectedValueChanged, AddressOf cboCO_UnitChanged
        RemoveHandler ucCoolFlueGasFinalTemperatureUnit.ComboBox1.SelectedValueChanged, AddressOf FluegasFinalTemperature_UnitChanged
        RemoveHandler ucCoolOperatingPressureUnit.ComboBox1.SelectedValueChanged, AddressOf OperatingPressure_UnitChanged
        RemoveHandler ucCoolSuperheatUnit.ComboBox1.SelectedValueChanged, AddressOf Superheat_UnitChanged
        ' RefreshProposedGeneralDescription reads this combo's selection back as the unit for the
        ' steam temperature label. It writes the combo only when the combo had no selection.
        RemoveHandler ucCoolSaturationTemperatureUnit.ComboBox1.SelectedValueChanged, AddressOf SaturationTemperature_UnitChanged
        RemoveHandler ucCoolDeaeratorOperatingTemperatureUnit.ComboBox1.SelectedValueChanged, AddressOf DeaeratorTemperature_UnitChanged
        ' RefreshBaseDeaeratorInformation swaps kPa for kPaG and psi for psiG before it selects
        ' the unit. So this combo only ever receives the gauge form of those two units from that
        ' routine.
        RemoveHandler ucCoolDeaeratorOperatingPressureUnit.ComboBox1.SelectedValueChanged, AddressOf DeaeratorPressure_UnitChanged
        RemoveHandler ucCoolCondensateReturnTemperature.ComboBox1.SelectedValueChanged, AddressOf CondensateReturnTemperature_UnitChanged
        RemoveHandler ucCoolCombustionAirInitialTemperatureUnit.ComboBox1.SelectedValueChanged, AddressOf CombustionAirInitialTemperature_UnitChanged
        RemoveHandler ucCoolCombustionAirHumidityUnit.ComboBox1.SelectedValueChanged, AddressOf Humidity_Unitchanged
        RemoveHandler ucCoolMakeupWaterInitialTemperature.ComboBox1.SelectedValueChanged, AddressOf MakeupWaterInitialTemperature_UnitChanged
        RemoveHandler ucCoolFlueGasTemperatureBeforeAirHeaterUnit.ComboBox1.SelectedValueChanged, AddressOf FlueGasTemperatureBeforeAirHeater_UnitChanged
        RemoveHandler ucCoolFlueGasTemperatureBeforeFeedwaterUnit.ComboBox1.SelectedValueChanged, AddressOf TemperatureBeforeFeedwaterEconomizer_UnitChanged
        ' The base and proposed view radios have separate CheckedChanged handlers. Within one
        ' radio group, checking one button unchecks the other, so a single switch raises
        ' CheckedChanged on both.
        RemoveHandler rbShowBase.CheckedChanged, AddressOf ShowBaseRbChanged
        RemoveHandler rbShowProposed.CheckedChanged, AddressOf ShowProposedRbChanged
        ' The process steam reduction box gets the same three handlers as the base value boxes:
        ' Validating to BaseEquipmentChanged, the shared TextChanged handler, and BaseKey_Pressed.
        ' RefreshProposedGeneralDescription enables this box only in the special case, where it
        ' also fills in its text.
        RemoveHandler txtProposedProcessSteamReduction.Validating, AddressOf BaseEquipmentChanged
        RemoveHandler txtProposedProcessSteamReduction.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        RemoveHandler txtProposedProcessSteamReduction.KeyPress, AddressOf BaseKey_Pressed
    End Sub

End Class
End Namespace
