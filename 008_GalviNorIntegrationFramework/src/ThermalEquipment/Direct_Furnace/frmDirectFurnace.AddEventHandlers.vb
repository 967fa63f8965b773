' Connects the direct furnace form's controls to the handlers that react to edits, unit changes,
' help requests and toolbar actions. Its one method, AddEventHandlers, works through the form's
' sections in order: general data, electric and steam energy, furnace load material, air and
' oxygen injection, cooling circuits, walls, openings and flue gases. After those come the help
' buttons, the material dialogs, the equipment toolbar and the result lines. Most inputs follow
' one pattern: a text box commits on Validating to a base or proposed change handler, sends
' keystrokes to a matching key handler, and has a unit combo whose SelectedValueChanged reaches
' one handler for that quantity.
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Util.Exceptions
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.LanguageResources
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.BaseFramework

Namespace ThermalEquipment.Direct_Furnace
    Partial Public Class frmDirectFurnace
        Inherits System.Windows.Forms.Form
        Implements IBoilerForm(Of DirectFurnace), IForm, IMultiLangualForm, IHelpForm

#Region "Presentation Handlers and Eventhandlers"
        ''' <summary>
        ''' Attaches every runtime handler of the form. AddHandler does not check for an existing
        ''' subscription, so calling this method a second time would attach each handler again, and
        ''' every event would then run its handler twice. Call it once per form instance. It must
        ''' run after the designer code has created the controls, because each line dereferences a
        ''' control field. No handler wired here fires before this call, so values written into the
        ''' controls earlier do not reach the equipment handlers.
        ''' </summary>
        Public Sub AddEventHandlers() Implements BaseFramework.View.IForm.AddEventHandlers

            'BASE EQUIPMENT DATA
            'txt
            AddHandler Me.txtBaseDescription.Validating, AddressOf Me.BaseEquipmentChanged
            ' Validating is raised when focus leaves the text box, not on each keystroke. The
            ' model therefore sees an edit only once the user moves on from the field.
            AddHandler Me.txtBaseFurnaceTemperature.Validating, AddressOf Me.BaseEquipmentChanged
            ' Operating hours commits through the same base handler as the description and furnace
            ' temperature. That handler therefore receives every base field of this section, and
            ' any field-specific work in it can only come from the sender or from reading the
            ' controls. If the handler sets Cancel on the CancelEventArgs it is given, focus stays
            ' in this box.
            AddHandler Me.txtBaseOperatingHours.Validating, AddressOf Me.BaseEquipmentChanged
            ' KeyPress handlers go on the value fields only. The description text box above gets
            ' Validating but no BaseKey_Pressed, so whatever that handler does to keystrokes does
            ' not apply to descriptions.
            AddHandler Me.txtBaseFurnaceTemperature.KeyPress, AddressOf Me.BaseKey_Pressed
            ' KeyPress is raised before the typed character reaches the box. BaseKey_Pressed can
            ' therefore act on a keystroke, for instance through the Handled flag, before
            ' Validating ever sees the finished text.
            AddHandler Me.txtBaseOperatingHours.KeyPress, AddressOf Me.BaseKey_Pressed
            ' ValueChanged is raised for changes made in code as well as by the user. Setting the
            ' fuel count while loading also runs this handler.
            AddHandler Me.txtBaseNbFossilFuel.ValueChanged, AddressOf Me.txtBaseNbFossilFuel_ValueChanged
            ' Unlike the text fields, which share one handler per column, the base and proposed
            ' fuel counts each have their own ValueChanged handler. Changing one count never runs
            ' the other count's handler.
            AddHandler Me.txtProposedNbFossilFuel.ValueChanged, AddressOf Me.txtProposedNbFossilFuel_ValueChanged
            ' The count selector uses the shared mouse-wheel handler that the combos on this form
            ' also use, so wheel behaviour over these controls is set in that one place.
            AddHandler Me.txtBaseNbFossilFuel.MouseWheel, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel
            ' Wheel input over the proposed fuel count goes through the same library handler as
            ' the base count, so both spinners respond to the wheel in the same way.
            AddHandler Me.txtProposedNbFossilFuel.MouseWheel, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel
            ' The check boxes use Click rather than CheckedChanged. Click follows a user toggle,
            ' by mouse or space bar, after Checked has already changed. It is not raised when
            ' Checked is set in code, so loading a model into the boxes does not run the change
            ' handler.
            AddHandler Me.chkBaseHasWalls.Click, AddressOf Me.BaseCboEquipmentChanged
            'PROPOSED EQUIPMENT DATA
            'txt
            AddHandler Me.txtProposedDescription.Validating, AddressOf Me.ProposedEquipmentChanged
            ' The proposed furnace temperature pairs with the base one. Both commit on Validating,
            ' but this one goes into ProposedEquipmentChanged rather than BaseEquipmentChanged,
            ' which keeps an edit in one column from reaching the other column's handler.
            AddHandler Me.txtProposedFurnaceTemperature.Validating, AddressOf Me.ProposedEquipmentChanged
            ' Each proposed box here mirrors a base box wired above. A field added to one column
            ' without its counterpart in the other is handled in that column only.
            AddHandler Me.txtProposedOperatingHours.Validating, AddressOf Me.ProposedEquipmentChanged
            ' Proposed fields have their own key and change handlers, so a base and proposed pair
            ' for the same quantity never shares one.
            AddHandler Me.txtProposedFurnaceTemperature.KeyPress, AddressOf Me.ProposedKey_Pressed
            ' As on the base side, every proposed value box in this section gets both KeyPress and
            ' Validating, and the proposed description gets Validating alone.
            AddHandler Me.txtProposedOperatingHours.KeyPress, AddressOf Me.ProposedKey_Pressed
            'cho
            AddHandler Me.chkProposedHasWalls.Click, AddressOf Me.ProposedCboEquipmentChanged
            ' This check box exists on the proposed side only. It goes through the same change
            ' handler as the proposed wall, fusing and injection check boxes.
            AddHandler Me.chkProposedSameMainEnergySource.Click, AddressOf Me.ProposedCboEquipmentChanged

            'EventHandler for the UnitychangedCombos because the Unitychandedevent is supressed.
            AddHandler UcCoolFurnaceTemperature.ComboBox1.SelectedValueChanged, AddressOf Me.FurnaceTemperature_UnitChanged

            ' Add handlers Generate Warning 
            AddHandler UcFossilFuel1.ObjectUpdated, AddressOf Me.ucFossilFuel_ObjectUpdate
            ' The three fuel controls share one handler for each event, so any per-fuel treatment
            ' has to come from the sender passed in.
            AddHandler UcFossilFuel2.ObjectUpdated, AddressOf Me.ucFossilFuel_ObjectUpdate
            ' This method wires all three fuel controls whatever the current fuel count is. The
            ' count spinners' handlers are separate subscriptions and add or remove none of these.
            AddHandler UcFossilFuel3.ObjectUpdated, AddressOf Me.ucFossilFuel_ObjectUpdate

            ' Add handler Inlet CO adjustment
            AddHandler UcFossilFuel1.HumidityUpdated, AddressOf Me.ucFossilFuel_HumidityUpdated
            ' HumidityUpdated is a separate event from ObjectUpdated, so each fuel control reaches
            ' the form through two handlers. A change on which a control raises both events runs
            ' both handlers, in the order the control raises them.
            AddHandler UcFossilFuel2.HumidityUpdated, AddressOf Me.ucFossilFuel_HumidityUpdated
            ' All three fuels share ucFossilFuel_HumidityUpdated, as they share the object-update
            ' handler. The sender is what identifies the fuel whose humidity changed.
            AddHandler UcFossilFuel3.HumidityUpdated, AddressOf Me.ucFossilFuel_HumidityUpdated

            ' Add handlers
            AddHandler UcFossilFuel1.ShowPreheating, AddressOf Me.OnCombustionAirPreheatingClick
            ' All three fuels open combustion air preheating through one handler. The other-air
            ' and furnace-load preheating buttons above are likewise shared between the base and
            ' proposed sides.
            AddHandler UcFossilFuel2.ShowPreheating, AddressOf Me.OnCombustionAirPreheatingClick
            ' ShowPreheating is an event of the fuel control, not a button Click on the form. The
            ' control decides when preheating is requested, and the form supplies only the handler
            ' that responds.
            AddHandler UcFossilFuel3.ShowPreheating, AddressOf Me.OnCombustionAirPreheatingClick

            ' Add emissivity window modified
            AddHandler UcEmissivityWall.ObjectUpdated, AddressOf Me.UcEmissivityWall_ObjectUpdate

            '----------------------------------------------------------------------------------

            'ELECTRIC/STEAM

            ' ELECTRIC/STEAM ENERGY
            'txt
            AddHandler Me.txtBaseElectricRatedPower.Validating, AddressOf Me.BaseEquipmentChanged
            ' The percentage and efficiency boxes have no unit combo below. Only rated power,
            ' steam flow, pressure, superheat and other energy are hooked for unit changes.
            AddHandler Me.txtBaseElectricRatedPowerPercentage.Validating, AddressOf Me.BaseEquipmentChanged
            ' Steam flow rate commits through the base handler like the electric fields. All base
            ' inputs of the electric and steam group therefore end in BaseEquipmentChanged, the
            ' same method the general section uses.
            AddHandler Me.txtBaseSteamFlowrate.Validating, AddressOf Me.BaseEquipmentChanged
            AddHandler Me.txtBaseSteamPressure.Validating, AddressOf Me.BaseEquipmentChanged
            AddHandler Me.txtBaseSteamProductionEfficiency.Validating, AddressOf Me.BaseEquipmentChanged
            AddHandler Me.txtBaseSteamSuperheat.Validating, AddressOf Me.BaseEquipmentChanged
            ' Other energy is the last of seven base boxes in this group. Each of the seven gets
            ' exactly one Validating subscription here and one KeyPress subscription in the list
            ' that follows.
            AddHandler Me.txtBaseOtherEnergy.Validating, AddressOf Me.BaseEquipmentChanged

            ' The KeyPress list repeats the Validating list in the same order, so comparing the
            ' two blocks line by line shows at once whether a box has only one of the two
            ' subscriptions.
            AddHandler Me.txtBaseElectricRatedPower.KeyPress, AddressOf Me.BaseKey_Pressed
            AddHandler Me.txtBaseElectricRatedPowerPercentage.KeyPress, AddressOf Me.BaseKey_Pressed
            AddHandler Me.txtBaseSteamFlowrate.KeyPress, AddressOf Me.BaseKey_Pressed
            AddHandler Me.txtBaseSteamPressure.KeyPress, AddressOf Me.BaseKey_Pressed
            AddHandler Me.txtBaseSteamProductionEfficiency.KeyPress, AddressOf Me.BaseKey_Pressed
            AddHandler Me.txtBaseSteamSuperheat.KeyPress, AddressOf Me.BaseKey_Pressed
            AddHandler Me.txtBaseOtherEnergy.KeyPress, AddressOf Me.BaseKey_Pressed

            'txt
            AddHandler Me.txtProposedElectricRatedPower.Validating, AddressOf Me.ProposedEquipmentChanged
            ' Proposed electric and steam fields commit to ProposedEquipmentChanged, seven boxes
            ' to match the seven base ones above.
            AddHandler Me.txtProposedElectricRatedPowerPercentage.Validating, AddressOf Me.ProposedEquipmentChanged
            AddHandler Me.txtProposedSteamFlowrate.Validating, AddressOf Me.ProposedEquipmentChanged
            AddHandler Me.txtProposedSteamPressure.Validating, AddressOf Me.ProposedEquipmentChanged
            AddHandler Me.txtProposedSteamProductionEfficiency.Validating, AddressOf Me.ProposedEquipmentChanged
            AddHandler Me.txtProposedSteamSuperheat.Validating, AddressOf Me.ProposedEquipmentChanged
            AddHandler Me.txtProposedOtherEnergy.Validating, AddressOf Me.ProposedEquipmentChanged

            ' Keystrokes in the proposed electric and steam boxes go to ProposedKey_Pressed. Any
            ' difference in key handling between the two columns has to come from the two key
            ' handlers, since the wiring itself is symmetric.
            AddHandler Me.txtProposedElectricRatedPower.KeyPress, AddressOf Me.ProposedKey_Pressed
            AddHandler Me.txtProposedElectricRatedPowerPercentage.KeyPress, AddressOf Me.ProposedKey_Pressed
            AddHandler Me.txtProposedSteamFlowrate.KeyPress, AddressOf Me.ProposedKey_Pressed
            AddHandler Me.txtProposedSteamPressure.KeyPress, AddressOf Me.ProposedKey_Pressed
            AddHandler Me.txtProposedSteamProductionEfficiency.KeyPress, AddressOf Me.ProposedKey_Pressed
            AddHandler Me.txtProposedSteamSuperheat.KeyPress, AddressOf Me.ProposedKey_Pressed
            AddHandler Me.txtProposedOtherEnergy.KeyPress, AddressOf Me.ProposedKey_Pressed

            ' One unit combo per quantity serves both the base and the proposed text box, so each
            ' quantity has a single handler with no base/proposed split. The handlers hang on the
            ' inner ComboBox1 because the control's own unit-changed event is suppressed.
            ' SelectedValueChanged is also raised when the selection is set in code, for instance
            ' while the combo is being bound.
            AddHandler UcCoolElectricRatedPowerUnit.ComboBox1.SelectedValueChanged, AddressOf Me.ElectricRatedPower_UnitChanged
            ' Steam flow rate has its own unit combo and handler. A change there runs only
            ' SteamFlowrate_UnitChanged and none of the electric, pressure or superheat handlers.
            AddHandler UcCoolSteamFlowrate.ComboBox1.SelectedValueChanged, AddressOf Me.SteamFlowrate_UnitChanged
            ' The pressure handler's name is written Unitchanged with a lower-case c. VB matches
            ' identifiers without regard to case, so this binds to the declared method whichever
            ' case the declaration uses.
            AddHandler UcCoolSteamPressure.ComboBox1.SelectedValueChanged, AddressOf Me.SteamPressure_Unitchanged
            AddHandler UcCoolSteamSuperheat.ComboBox1.SelectedValueChanged, AddressOf Me.SteamSuperheat_UnitChanged
            ' The other energy combo closes the group, giving five unit handlers for the seven
            ' input quantities of each column.
            AddHandler UcCoolOtherEnergyUnit.ComboBox1.SelectedValueChanged, AddressOf Me.OtherEnergy_UnitChanged

            '---------------------------------------------------------------------------------------------------------------------
            'MATERIAL TAB


            ' BASE EQUIPMENT DATA
            'txt
            AddHandler Me.txtBaseMaterialDescription.Validating, AddressOf Me.BaseEquipmentChanged
            ' Fusing latent heat and fusing temperature are wired unconditionally, whether or not
            ' the fusing check box is set. The check box only adds its own Click subscription
            ' further down.
            AddHandler Me.txtBaseFusingLatentHeat.Validating, AddressOf Me.BaseEquipmentChanged
            AddHandler Me.txtBaseFusingTemperature.Validating, AddressOf Me.BaseEquipmentChanged
            ' Load flow in and out are separate boxes, each with its own unit handler below. The
            ' inlet and outlet values are therefore edited and handled independently.
            AddHandler Me.txtBaseLoadFlowIn.Validating, AddressOf Me.BaseEquipmentChanged
            AddHandler Me.txtBaseLoadFlowOut.Validating, AddressOf Me.BaseEquipmentChanged
            ' Inlet and outlet temperature follow the same in/out split as the flow, humidity and
            ' specific heat boxes. Every inlet box in this list is wired next to its outlet
            ' partner.
            AddHandler Me.txtBaseTemperatureIn.Validating, AddressOf Me.BaseEquipmentChanged
            AddHandler Me.txtBaseTemperatureOut.Validating, AddressOf Me.BaseEquipmentChanged
            AddHandler Me.txtBaseHumidityIn.Validating, AddressOf Me.BaseEquipmentChanged
            AddHandler Me.txtBaseHumidityOut.Validating, AddressOf Me.BaseEquipmentChanged
            AddHandler Me.txtBaseCpIn.Validating, AddressOf Me.BaseEquipmentChanged
            AddHandler Me.txtBaseCpOut.Validating, AddressOf Me.BaseEquipmentChanged
            ' Reacting percentage and energy released both commit through the base handler. Of the
            ' two, only energy released has a unit combo hooked at the end of this section.
            AddHandler Me.txtBaseMaterialReactingPercentage.Validating, AddressOf Me.BaseEquipmentChanged
            AddHandler Me.txtBaseMaterialEnergyReleased.Validating, AddressOf Me.BaseEquipmentChanged
            ' The three released-gas boxes, for CO2, CO and O2, commit through the base handler.
            ' Like the reacting percentage, none of them has a unit combo wired in this method.
            AddHandler Me.txtBaseCO2Released.Validating, AddressOf Me.BaseEquipmentChanged
            AddHandler Me.txtBaseCOReleased.Validating, AddressOf Me.BaseEquipmentChanged
            AddHandler Me.txtBaseO2Released.Validating, AddressOf Me.BaseEquipmentChanged

            ' The material description above is left out here in the same way as the equipment
            ' description, with Validating only and no KeyPress handler.
            AddHandler Me.txtBaseFusingLatentHeat.KeyPress, AddressOf Me.BaseKey_Pressed
            ' The base material KeyPress list covers fifteen boxes, one fewer than the sixteen
            ' Validating subscriptions above. The box left out is the material description.
            AddHandler Me.txtBaseFusingTemperature.KeyPress, AddressOf Me.BaseKey_Pressed
            AddHandler Me.txtBaseLoadFlowIn.KeyPress, AddressOf Me.BaseKey_Pressed
            AddHandler Me.txtBaseLoadFlowOut.KeyPress, AddressOf Me.BaseKey_Pressed
            AddHandler Me.txtBaseTemperatureIn.KeyPress, AddressOf Me.BaseKey_Pressed
            AddHandler Me.txtBaseTemperatureOut.KeyPress, AddressOf Me.BaseKey_Pressed
            AddHandler Me.txtBaseHumidityIn.KeyPress, AddressOf Me.BaseKey_Pressed
            AddHandler Me.txtBaseHumidityOut.KeyPress, AddressOf Me.BaseKey_Pressed
            AddHandler Me.txtBaseCpIn.KeyPress, AddressOf Me.BaseKey_Pressed
            AddHandler Me.txtBaseCpOut.KeyPress, AddressOf Me.BaseKey_Pressed
            AddHandler Me.txtBaseMaterialReactingPercentage.KeyPress, AddressOf Me.BaseKey_Pressed
            AddHandler Me.txtBaseMaterialEnergyReleased.KeyPress, AddressOf Me.BaseKey_Pressed
            AddHandler Me.txtBaseCO2Released.KeyPress, AddressOf Me.BaseKey_Pressed
            AddHandler Me.txtBaseCOReleased.KeyPress, AddressOf Me.BaseKey_Pressed
            AddHandler Me.txtBaseO2Released.KeyPress, AddressOf Me.BaseKey_Pressed


            'txt
            AddHandler Me.txtProposedMaterialDescription.Validating, AddressOf Me.ProposedEquipmentChanged
            ' The proposed material column repeats the base list field for field: sixteen
            ' Validating subscriptions to ProposedEquipmentChanged, starting with the description.
            AddHandler Me.txtProposedFusingLatentHeat.Validating, AddressOf Me.ProposedEquipmentChanged
            AddHandler Me.txtProposedFusingTemperature.Validating, AddressOf Me.ProposedEquipmentChanged
            AddHandler Me.txtProposedLoadFlowIn.Validating, AddressOf Me.ProposedEquipmentChanged
            AddHandler Me.txtProposedLoadFlowOut.Validating, AddressOf Me.ProposedEquipmentChanged
            AddHandler Me.txtProposedTemperatureIn.Validating, AddressOf Me.ProposedEquipmentChanged
            AddHandler Me.txtProposedTemperatureOut.Validating, AddressOf Me.ProposedEquipmentChanged
            AddHandler Me.txtProposedHumidityIn.Validating, AddressOf Me.ProposedEquipmentChanged
            AddHandler Me.txtProposedHumidityOut.Validating, AddressOf Me.ProposedEquipmentChanged
            AddHandler Me.txtProposedCpIn.Validating, AddressOf Me.ProposedEquipmentChanged
            AddHandler Me.txtProposedCpOut.Validating, AddressOf Me.ProposedEquipmentChanged
            AddHandler Me.txtProposedMaterialReactingPercentage.Validating, AddressOf Me.ProposedEquipmentChanged
            AddHandler Me.txtProposedMaterialEnergyReleased.Validating, AddressOf Me.ProposedEquipmentChanged
            AddHandler Me.txtProposedCO2Released.Validating, AddressOf Me.ProposedEquipmentChanged
            AddHandler Me.txtProposedCOReleased.Validating, AddressOf Me.ProposedEquipmentChanged
            AddHandler Me.txtProposedO2Released.Validating, AddressOf Me.ProposedEquipmentChanged

            ' Fifteen proposed KeyPress subscriptions match the fifteen base ones, and the
            ' proposed material description is again absent from the list.
            AddHandler Me.txtProposedFusingLatentHeat.KeyPress, AddressOf Me.ProposedKey_Pressed
            AddHandler Me.txtProposedFusingTemperature.KeyPress, AddressOf Me.ProposedKey_Pressed
            AddHandler Me.txtProposedLoadFlowIn.KeyPress, AddressOf Me.ProposedKey_Pressed
            AddHandler Me.txtProposedLoadFlowOut.KeyPress, AddressOf Me.ProposedKey_Pressed
            AddHandler Me.txtProposedTemperatureIn.KeyPress, AddressOf Me.ProposedKey_Pressed
            AddHandler Me.txtProposedTemperatureOut.KeyPress, AddressOf Me.ProposedKey_Pressed
            AddHandler Me.txtProposedHumidityIn.KeyPress, AddressOf Me.ProposedKey_Pressed
            AddHandler Me.txtProposedHumidityOut.KeyPress, AddressOf Me.ProposedKey_Pressed
            AddHandler Me.txtProposedCpIn.KeyPress, AddressOf Me.ProposedKey_Pressed
            AddHandler Me.txtProposedCpOut.KeyPress, AddressOf Me.ProposedKey_Pressed
            AddHandler Me.txtProposedMaterialReactingPercentage.KeyPress, AddressOf Me.ProposedKey_Pressed
            AddHandler Me.txtProposedMaterialEnergyReleased.KeyPress, AddressOf Me.ProposedKey_Pressed
            AddHandler Me.txtProposedCO2Released.KeyPress, AddressOf Me.ProposedKey_Pressed
            AddHandler Me.txtProposedCOReleased.KeyPress, AddressOf Me.ProposedKey_Pressed
            AddHandler Me.txtProposedO2Released.KeyPress, AddressOf Me.ProposedKey_Pressed


            '---------------------------------------------------------------------------------------------------------------------
            ' PREHEATING OTHER AIR
            AddHandler cmdBaseOtherAirPreheating.Click, AddressOf Me.OnOtherAirPreheatingClick


            ' PREHEATING THE FURNACE LOAD
            AddHandler cmdBaseFurnaceLoadPreheating.Click, AddressOf Me.OnFurnaceLoadPreheatingClick

            'cbo
            AddHandler cboBaseMaterialType.SelectedValueChanged, AddressOf Me.BaseCboEquipmentChanged
            ' Toggling fusing runs the same handler as a change of material type.
            AddHandler chkBaseIsFusing.Click, AddressOf Me.BaseCboEquipmentChanged

            ' PREHEATING THE FURNACE LOAD
            AddHandler cmdProposedFurnaceLoadPreheating.Click, AddressOf Me.OnFurnaceLoadPreheatingClick

            ' PREHEATING OF OTHER AIR
            AddHandler cmdProposedOtherAirPreheating.Click, AddressOf Me.OnOtherAirPreheatingClick


            'cbo
            AddHandler cboProposedMaterialType.SelectedValueChanged, AddressOf Me.ProposedCboEquipmentChanged
            ' Proposed fusing and the proposed material type share ProposedCboEquipmentChanged,
            ' mirroring the base pair. Which column changed is fixed by which of the two handlers
            ' runs, not by anything passed in.
            AddHandler chkProposedIsFusing.Click, AddressOf Me.ProposedCboEquipmentChanged

            '   EventHandler for the UnitychangedCombos because the Unitychandedevent is supressed.
            AddHandler UcCoolFusingLatentHeat.ComboBox1.SelectedValueChanged, AddressOf Me.FusingLatentHeat_UnitChanged
            ' Eleven unit combos are hooked on the material tab, from fusing latent heat through
            ' energy released, and each one has its own handler.
            AddHandler UcCoolFusingTemperature.ComboBox1.SelectedValueChanged, AddressOf Me.FusingTemperature_UnitChanged
            ' Inlet and outlet flow have separate unit handlers, so changing the inlet unit never
            ' runs the outlet handler, and the reverse holds as well.
            AddHandler UcCoolLoadFlowrateIn.ComboBox1.SelectedValueChanged, AddressOf Me.LoadFlowrateIn_Unitchanged
            AddHandler UcCoolLoadFlowrateOut.ComboBox1.SelectedValueChanged, AddressOf Me.LoadFlowrateOut_UnitChanged
            AddHandler UcCoolTemperatureIn.ComboBox1.SelectedValueChanged, AddressOf Me.TemperatureIn_UnitChanged
            AddHandler UcCoolTemperatureOut.ComboBox1.SelectedValueChanged, AddressOf Me.TemperatureOut_UnitChanged
            ' Humidity in and out likewise have one unit handler each, following the same split as
            ' the flow and temperature pairs above.
            AddHandler UcCoolHumidityIn.ComboBox1.SelectedValueChanged, AddressOf Me.HumidityIn_UnitChanged
            AddHandler UcCoolHumidityOut.ComboBox1.SelectedValueChanged, AddressOf Me.HumidityOut_UnitChanged
            AddHandler UcCoolCpIn.ComboBox1.SelectedValueChanged, AddressOf Me.CpIn_Unitchanged
            AddHandler UcCoolCpOut.ComboBox1.SelectedValueChanged, AddressOf Me.CpOut_UnitChanged
            AddHandler UcCoolMaterialEnergyReleased.ComboBox1.SelectedValueChanged, AddressOf Me.MaterialEnergyReleased_UnitChanged
            ' The material type combos take the shared wheel handler, the same one used by the
            ' fuel, cooling circuit and opening count spinners.
            AddHandler cboBaseMaterialType.MouseWheel, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel
            AddHandler cboProposedMaterialType.MouseWheel, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel

            AddHandler cboBaseMaterialType.SelectedValueChanged, AddressOf Me.BaseCboEquipmentChanged
            AddHandler cboProposedMaterialType.SelectedValueChanged, AddressOf Me.ProposedCboEquipmentChanged

            '---------------------------------------------------------------------------------------------------------------------
            ' AIR AND O2

            ' BASE EQUIPMENT DATA
            'txt
            AddHandler Me.txtBaseAirInjectionAbsoluteHumidity.Validating, AddressOf Me.BaseEquipmentChanged
            ' Air injection flow, temperature and humidity, and O2 injection flow, purity and
            ' temperature, all commit through the base handler. Each of the six boxes also gets a
            ' KeyPress subscription below.
            AddHandler Me.txtBaseAirInjectionFlowrate.Validating, AddressOf Me.BaseEquipmentChanged
            AddHandler Me.txtBaseAirInjectionTemperature.Validating, AddressOf Me.BaseEquipmentChanged
            AddHandler Me.txtBaseO2InjectionFlowrate.Validating, AddressOf Me.BaseEquipmentChanged
            ' O2 purity is the only injection field without a unit combo among the handlers wired
            ' at the end of this section.
            AddHandler Me.txtBaseO2InjectionPurity.Validating, AddressOf Me.BaseEquipmentChanged
            AddHandler Me.txtBaseO2InjectionTemperature.Validating, AddressOf Me.BaseEquipmentChanged

            ' Base injection keystrokes go through BaseKey_Pressed, listed in the same order as
            ' the Validating subscriptions above.
            AddHandler Me.txtBaseAirInjectionAbsoluteHumidity.KeyPress, AddressOf Me.BaseKey_Pressed
            AddHandler Me.txtBaseAirInjectionFlowrate.KeyPress, AddressOf Me.BaseKey_Pressed
            AddHandler Me.txtBaseAirInjectionTemperature.KeyPress, AddressOf Me.BaseKey_Pressed
            AddHandler Me.txtBaseO2InjectionFlowrate.KeyPress, AddressOf Me.BaseKey_Pressed
            AddHandler Me.txtBaseO2InjectionPurity.KeyPress, AddressOf Me.BaseKey_Pressed
            AddHandler Me.txtBaseO2InjectionTemperature.KeyPress, AddressOf Me.BaseKey_Pressed

            'cbo
            AddHandler Me.chkBaseIsAirInjected.Click, AddressOf Me.BaseCboEquipmentChanged
            ' The injection toggles run the base change handler, while the injection fields above
            ' stay wired whether or not injection is checked.
            AddHandler Me.chkBaseIsO2Injected.Click, AddressOf Me.BaseCboEquipmentChanged

            'PROPOSED EQUIPMENT DATA
            'txt
            AddHandler Me.txtProposedAirInjectionAbsoluteHumidity.Validating, AddressOf Me.ProposedEquipmentChanged
            ' The proposed injection boxes commit through ProposedEquipmentChanged, six of them to
            ' match the six base ones.
            AddHandler Me.txtProposedAirInjectionFlowrate.Validating, AddressOf Me.ProposedEquipmentChanged
            AddHandler Me.txtProposedAirInjectionTemperature.Validating, AddressOf Me.ProposedEquipmentChanged
            ' These proposed fields are spelled O2injection with a lower-case i, while the base
            ' fields use O2Injection. VB resolves names without regard to case, so each spelling
            ' only has to agree with its field declaration up to case.
            AddHandler Me.txtProposedO2injectionFlowrate.Validating, AddressOf Me.ProposedEquipmentChanged
            AddHandler Me.txtProposedO2injectionPurity.Validating, AddressOf Me.ProposedEquipmentChanged
            AddHandler Me.txtProposedO2injectionTemperature.Validating, AddressOf Me.ProposedEquipmentChanged

            AddHandler Me.txtProposedAirInjectionAbsoluteHumidity.KeyPress, AddressOf Me.ProposedKey_Pressed
            AddHandler Me.txtProposedAirInjectionFlowrate.KeyPress, AddressOf Me.ProposedKey_Pressed
            AddHandler Me.txtProposedAirInjectionTemperature.KeyPress, AddressOf Me.ProposedKey_Pressed
            AddHandler Me.txtProposedO2injectionFlowrate.KeyPress, AddressOf Me.ProposedKey_Pressed
            AddHandler Me.txtProposedO2injectionPurity.KeyPress, AddressOf Me.ProposedKey_Pressed
            AddHandler Me.txtProposedO2injectionTemperature.KeyPress, AddressOf Me.ProposedKey_Pressed

            'cbo
            AddHandler Me.chkProposedIsAirInjected.Click, AddressOf Me.ProposedCboEquipmentChanged
            ' The proposed O2 toggle uses the proposed change handler, so a click here never runs
            ' BaseCboEquipmentChanged.
            AddHandler Me.chkProposedIsO2Injected.Click, AddressOf Me.ProposedCboEquipmentChanged

            '   EventHandler for the UnitychangedCombos because the Unitychandedevent is supressed.
            AddHandler UcCoolAirInjectionTemperature.ComboBox1.SelectedValueChanged, AddressOf Me.AirInjectionTemperature_UnitChanged
            ' Together with the temperature handler above, the air injection flow handler covers
            ' the air side. The next two lines cover the O2 side.
            AddHandler UcCoolAirInjectionFlowrate.ComboBox1.SelectedValueChanged, AddressOf Me.AirInjectionFlowrate_UnitChanged
            AddHandler UcCoolO2InjectionTemperature.ComboBox1.SelectedValueChanged, AddressOf Me.O2InjectionTemperature_UnitChanged
            AddHandler UcCoolO2InjectionFlowrate.ComboBox1.SelectedValueChanged, AddressOf Me.O2InjectionFlowrate_UnitChanged
            ' Absolute humidity of the injected air has its own unit handler, making five unit
            ' handlers for the six injection fields.
            AddHandler UcCoolAirInjectionAbsoluteHumidity.ComboBox1.SelectedValueChanged, AddressOf Me.AirInjectionAbsoluteHumidity_UnitChanged

            '---------------------------------------------------------------------------------------------------------------------
            'COOLING CIRCUITS

            ' Add handlers
            AddHandler UcCoolingCircuit1.ObjectUpdated, AddressOf Me.ucCoolingCircuit_ObjectUpdated
            ' All ten circuit controls are wired whatever count the spinners below select. A
            ' circuit beyond the chosen count can still raise ObjectUpdated into the shared
            ' handler.
            AddHandler UcCoolingCircuit2.ObjectUpdated, AddressOf Me.ucCoolingCircuit_ObjectUpdated
            ' Circuits two to ten raise ObjectUpdated into the same handler as circuit one, so the
            ' sender is the only thing that tells them apart.
            AddHandler UcCoolingCircuit3.ObjectUpdated, AddressOf Me.ucCoolingCircuit_ObjectUpdated
            AddHandler UcCoolingCircuit4.ObjectUpdated, AddressOf Me.ucCoolingCircuit_ObjectUpdated
            AddHandler UcCoolingCircuit5.ObjectUpdated, AddressOf Me.ucCoolingCircuit_ObjectUpdated
            AddHandler UcCoolingCircuit6.ObjectUpdated, AddressOf Me.ucCoolingCircuit_ObjectUpdated
            AddHandler UcCoolingCircuit7.ObjectUpdated, AddressOf Me.ucCoolingCircuit_ObjectUpdated
            AddHandler UcCoolingCircuit8.ObjectUpdated, AddressOf Me.ucCoolingCircuit_ObjectUpdated
            AddHandler UcCoolingCircuit9.ObjectUpdated, AddressOf Me.ucCoolingCircuit_ObjectUpdated
            ' Circuit ten is the last of ten circuit controls, each subscribed once to the shared
            ' handler.
            AddHandler UcCoolingCircuit10.ObjectUpdated, AddressOf Me.ucCoolingCircuit_ObjectUpdated

            ' As with the fuel counts, each column's circuit count has its own ValueChanged
            ' handler, and setting a count while a model is loaded runs that handler.
            AddHandler txtBaseNbCoolingCircuit.ValueChanged, AddressOf Me.BaseNbCoolingCircuit_ValueChanged
            AddHandler txtProposedNbCoolingCircuit.ValueChanged, AddressOf Me.ProposedNbCoolingCircuit_ValueChanged

            ' The circuit count spinners take the shared wheel handler, matching the fuel and
            ' opening count spinners.
            AddHandler txtBaseNbCoolingCircuit.MouseWheel, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel
            AddHandler txtProposedNbCoolingCircuit.MouseWheel, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel

            ''---------------------------------------------------------------------------------------------------------------------
            'WALLS
            'txt
            AddHandler Me.txtBaseWallsCoveringSurface.Validating, AddressOf Me.BaseEquipmentChanged
            ' Average surface temperature and ambient temperature commit through the base handler
            ' together with the covering surface, so all three base wall values end in the same
            ' method.
            AddHandler Me.txtBaseWallsAverageTemperatureSurface.Validating, AddressOf Me.BaseEquipmentChanged
            AddHandler Me.txtBaseWallsAmbientTemperature.Validating, AddressOf Me.BaseEquipmentChanged

            ' Each of the three base wall boxes has KeyPress as well as Validating, so no wall box
            ' is left with only one of the two.
            AddHandler Me.txtBaseWallsCoveringSurface.KeyPress, AddressOf Me.BaseKey_Pressed
            AddHandler Me.txtBaseWallsAverageTemperatureSurface.KeyPress, AddressOf Me.BaseKey_Pressed
            AddHandler Me.txtBaseWallsAmbientTemperature.KeyPress, AddressOf Me.BaseKey_Pressed


            'txt
            AddHandler Me.txtProposedWallsCoveringSurface.Validating, AddressOf Me.ProposedEquipmentChanged
            ' The proposed wall boxes commit to the proposed handler, three to match the three
            ' base ones.
            AddHandler Me.txtProposedWallsAverageTemperatureSurface.Validating, AddressOf Me.ProposedEquipmentChanged
            AddHandler Me.txtProposedWallsAmbientTemperature.Validating, AddressOf Me.ProposedEquipmentChanged

            ' Proposed wall keystrokes go to ProposedKey_Pressed, mirroring the base wall wiring
            ' above.
            AddHandler Me.txtProposedWallsCoveringSurface.KeyPress, AddressOf Me.ProposedKey_Pressed
            AddHandler Me.txtProposedWallsAverageTemperatureSurface.KeyPress, AddressOf Me.ProposedKey_Pressed
            AddHandler Me.txtProposedWallsAmbientTemperature.KeyPress, AddressOf Me.ProposedKey_Pressed

            ' EventHandler for the Unitychanged Combos because the Unitychanged event is suppressed.
            AddHandler UcCoolWallsAverageTemperatureSurfaceUnit.ComboBox1.SelectedValueChanged, AddressOf Me.AverageTemperatureSurface_UnitChanged
            ' The ambient temperature combo has its own handler, separate from the average surface
            ' temperature handler, so the two temperatures are handled independently.
            AddHandler UcCoolWallsAmbientTemperatureUnit.ComboBox1.SelectedValueChanged, AddressOf Me.AmbientTemperature_UnitChanged
            ' The combo named for the total average surface is the one hooked to
            ' CoveringSurface_UnitChanged, which matches the covering surface boxes above. No
            ' combo carrying a covering-surface name is wired here.
            AddHandler UcCoolWallsTotalAverageSurfaceUnit.ComboBox1.SelectedValueChanged, AddressOf Me.CoveringSurface_UnitChanged

            '---------------------------------------------------------------------------------------------------------------------
            'OPENINGS

            AddHandler UcOpening1.ObjectUpdated, AddressOf Me.ucOpening_ObjectUpdated
            ' As with the cooling circuits, all ten opening controls are wired regardless of the
            ' opening count selected below, and they share one handler.
            AddHandler UcOpening2.ObjectUpdated, AddressOf Me.ucOpening_ObjectUpdated
            ' Openings two to ten share ucOpening_ObjectUpdated with opening one, so that handler
            ' identifies the opening only from its sender.
            AddHandler UcOpening3.ObjectUpdated, AddressOf Me.ucOpening_ObjectUpdated
            AddHandler UcOpening4.ObjectUpdated, AddressOf Me.ucOpening_ObjectUpdated
            AddHandler UcOpening5.ObjectUpdated, AddressOf Me.ucOpening_ObjectUpdated
            AddHandler UcOpening6.ObjectUpdated, AddressOf Me.ucOpening_ObjectUpdated
            AddHandler UcOpening7.ObjectUpdated, AddressOf Me.ucOpening_ObjectUpdated
            AddHandler UcOpening8.ObjectUpdated, AddressOf Me.ucOpening_ObjectUpdated
            AddHandler UcOpening9.ObjectUpdated, AddressOf Me.ucOpening_ObjectUpdated
            AddHandler UcOpening10.ObjectUpdated, AddressOf Me.ucOpening_ObjectUpdated

            ' Opening counts follow the same pattern as circuit counts, with one ValueChanged
            ' handler for each column.
            AddHandler txtBaseNbOpening.ValueChanged, AddressOf Me.txtBaseNbOpening_ValueChanged
            AddHandler txtProposedNbOpening.ValueChanged, AddressOf Me.txtProposedNbOpening_ValueChanged


            ' The opening count spinners take the shared wheel handler, like every other count
            ' spinner and the material type combos on this form.
            AddHandler txtBaseNbOpening.MouseWheel, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel
            AddHandler txtProposedNbOpening.MouseWheel, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel

            '---------------------------------------------------------------------------------------------------------------------
            'FLUEGASES TAB
            'txt
            AddHandler Me.txtBaseFluegasO2.Validating, AddressOf Me.BaseFluegasInformation_Changed
            ' Flue gas fields go to BaseFluegasInformation_Changed rather than
            ' BaseEquipmentChanged. An edit here runs that handler instead of the general
            ' equipment one.
            AddHandler Me.txtBaseFluegasCO.Validating, AddressOf Me.BaseFluegasInformation_Changed
            ' CO, H2 and temperature commit together with O2 through the flue gas handler, so all
            ' four base flue gas boxes end in one method.
            AddHandler Me.txtBaseFluegasH2.Validating, AddressOf Me.BaseFluegasInformation_Changed
            AddHandler Me.txtBaseFluegasTemperature.Validating, AddressOf Me.BaseFluegasInformation_Changed

            ' Flue gas boxes still use the general BaseKey_Pressed for keystrokes. Only their
            ' commit handler differs from the one on the other tabs.
            AddHandler Me.txtBaseFluegasO2.KeyPress, AddressOf Me.BaseKey_Pressed
            AddHandler Me.txtBaseFluegasCO.KeyPress, AddressOf Me.BaseKey_Pressed
            AddHandler Me.txtBaseFluegasH2.KeyPress, AddressOf Me.BaseKey_Pressed
            AddHandler Me.txtBaseFluegasTemperature.KeyPress, AddressOf Me.BaseKey_Pressed


            'txt

            AddHandler Me.txtProposedFluegasO2.Validating, AddressOf Me.ProposedFluegasInformation_Changed
            ' The proposed flue gas boxes commit to ProposedFluegasInformation_Changed, four of
            ' them to match the four base ones.
            AddHandler Me.txtProposedFluegasCO.Validating, AddressOf Me.ProposedFluegasInformation_Changed
            AddHandler Me.txtProposedFluegasH2.Validating, AddressOf Me.ProposedFluegasInformation_Changed
            AddHandler Me.txtProposedFluegasTemperature.Validating, AddressOf Me.ProposedFluegasInformation_Changed

            ' Proposed flue gas keystrokes go to ProposedKey_Pressed, matching the base side.
            AddHandler Me.txtProposedFluegasO2.KeyPress, AddressOf Me.ProposedKey_Pressed
            AddHandler Me.txtProposedFluegasCO.KeyPress, AddressOf Me.ProposedKey_Pressed
            AddHandler Me.txtProposedFluegasH2.KeyPress, AddressOf Me.ProposedKey_Pressed
            AddHandler Me.txtProposedFluegasTemperature.KeyPress, AddressOf Me.ProposedKey_Pressed

            ' Only the flue gas temperature has a unit combo; the O2, CO and H2 fields are wired
            ' without one.
            AddHandler UcCoolFluegasTemperature.ComboBox1.SelectedValueChanged, AddressOf Me.FluegasTemperature_UnitChanged


            '---------------------------------------------------------------------------------------------------------------------
            'HELP
            AddHandler Me.cmdHelpDescription.MouseEnter, AddressOf ShowHandCursor
            ' Every help button gets a MouseEnter and MouseLeave pair. A button given
            ' ShowHandCursor without ShowDefaultCursor would keep the hand cursor after the
            ' pointer moves off it.
            AddHandler Me.cmdHelpFurnaceTemperature.MouseEnter, AddressOf ShowHandCursor
            ' The first six general help buttons cover description, furnace temperature, operating
            ' hours, air injection, fuel count and O2 injection. The block after the blank line
            ' covers the seven electric and steam buttons.
            AddHandler Me.cmdHelpOperatingHours.MouseEnter, AddressOf ShowHandCursor
            AddHandler Me.cmdHelpHasAirInjected.MouseEnter, AddressOf ShowHandCursor
            AddHandler cmdHelpNumberFossilFuel.MouseEnter, AddressOf ShowHandCursor
            AddHandler cmdHelpHasO2Injected.MouseEnter, AddressOf ShowHandCursor

            AddHandler cmdHelpElectricRatedPower.MouseEnter, AddressOf ShowHandCursor
            AddHandler cmdHelpElectricRatedPowerPercentage.MouseEnter, AddressOf ShowHandCursor
            AddHandler cmdHelpSteamFlowRate.MouseEnter, AddressOf ShowHandCursor
            AddHandler cmdHelpSteamPressure.MouseEnter, AddressOf ShowHandCursor
            AddHandler cmdHelpSteamSuperheat.MouseEnter, AddressOf ShowHandCursor
            AddHandler cmdHelpSteamProductionEfficiency.MouseEnter, AddressOf ShowHandCursor
            AddHandler cmdHelpEnergyConsumed.MouseEnter, AddressOf ShowHandCursor

            ' All help buttons share ShowHelp, so that handler has to tell the buttons apart by
            ' the sender it receives.
            AddHandler Me.cmdHelpDescription.Click, AddressOf ShowHelp
            ' Each of the thirteen general help buttons gets one Click subscription, listed in the
            ' same order as its MouseEnter line.
            AddHandler Me.cmdHelpFurnaceTemperature.Click, AddressOf ShowHelp
            AddHandler Me.cmdHelpOperatingHours.Click, AddressOf ShowHelp
            AddHandler Me.cmdHelpHasAirInjected.Click, AddressOf ShowHelp
            AddHandler cmdHelpNumberFossilFuel.Click, AddressOf ShowHelp
            AddHandler cmdHelpHasO2Injected.Click, AddressOf ShowHelp

            AddHandler cmdHelpElectricRatedPower.Click, AddressOf ShowHelp
            AddHandler cmdHelpElectricRatedPowerPercentage.Click, AddressOf ShowHelp
            AddHandler cmdHelpSteamFlowRate.Click, AddressOf ShowHelp
            AddHandler cmdHelpSteamPressure.Click, AddressOf ShowHelp
            AddHandler cmdHelpSteamSuperheat.Click, AddressOf ShowHelp
            AddHandler cmdHelpSteamProductionEfficiency.Click, AddressOf ShowHelp
            AddHandler cmdHelpEnergyConsumed.Click, AddressOf ShowHelp

            ' MouseLeave restores the default cursor for the same thirteen buttons, completing the
            ' enter, click and leave set for each of them.
            AddHandler Me.cmdHelpDescription.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler Me.cmdHelpFurnaceTemperature.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler Me.cmdHelpOperatingHours.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler Me.cmdHelpHasAirInjected.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpNumberFossilFuel.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpHasO2Injected.MouseLeave, AddressOf ShowDefaultCursor

            AddHandler cmdHelpElectricRatedPower.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpElectricRatedPowerPercentage.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpSteamFlowRate.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpSteamPressure.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpSteamSuperheat.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpSteamProductionEfficiency.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpEnergyConsumed.MouseLeave, AddressOf ShowDefaultCursor
            '---------------------------------------------------------------------------------------------------------------------

            'Product
            AddHandler Me.cmdHelpFurnaceLoadCO2Released.MouseEnter, AddressOf ShowHandCursor
            ' The furnace load help block lists nineteen buttons, each wired three times over: for
            ' MouseEnter, Click and MouseLeave.
            AddHandler Me.cmdHelpFurnaceLoadCOReleased.MouseEnter, AddressOf ShowHandCursor
            AddHandler Me.cmdHelpFurnaceLoadCPIn.MouseEnter, AddressOf ShowHandCursor
            AddHandler Me.cmdHelpFurnaceLoadCPOut.MouseEnter, AddressOf ShowHandCursor
            AddHandler Me.cmdHelpFurnaceLoadEnergyReleased.MouseEnter, AddressOf ShowHandCursor
            AddHandler Me.cmdHelpFurnaceLoadFlowIn.MouseEnter, AddressOf ShowHandCursor
            AddHandler Me.cmdHelpFurnaceLoadFlowOut.MouseEnter, AddressOf ShowHandCursor
            AddHandler Me.cmdHelpFurnaceLoadFusingLatentHeat.MouseEnter, AddressOf ShowHandCursor
            AddHandler Me.cmdHelpFurnaceLoadFusingTemperature.MouseEnter, AddressOf ShowHandCursor
            AddHandler Me.cmdHelpFurnaceLoadHumidityIn.MouseEnter, AddressOf ShowHandCursor
            AddHandler Me.cmdHelpFurnaceLoadHumidityOut.MouseEnter, AddressOf ShowHandCursor
            AddHandler Me.cmdHelpFurnaceLoadIsFusing.MouseEnter, AddressOf ShowHandCursor
            AddHandler Me.cmdHelpFurnaceLoadMaterialDescription.MouseEnter, AddressOf ShowHandCursor
            AddHandler Me.cmdHelpFurnaceLoadMaterialReacting.MouseEnter, AddressOf ShowHandCursor
            AddHandler Me.cmdHelpFurnaceLoadMaterialType.MouseEnter, AddressOf ShowHandCursor
            AddHandler Me.cmdHelpFurnaceLoadO2Released.MouseEnter, AddressOf ShowHandCursor
            AddHandler Me.cmdHelpFurnaceLoadPreheating.MouseEnter, AddressOf ShowHandCursor
            AddHandler Me.cmdHelpFurnaceLoadTemperatureIn.MouseEnter, AddressOf ShowHandCursor
            AddHandler Me.cmdHelpFurnaceLoadTemperatureOut.MouseEnter, AddressOf ShowHandCursor


            AddHandler Me.cmdHelpFurnaceLoadCO2Released.Click, AddressOf ShowHelp
            AddHandler Me.cmdHelpFurnaceLoadCOReleased.Click, AddressOf ShowHelp
            AddHandler Me.cmdHelpFurnaceLoadCPIn.Click, AddressOf ShowHelp
            AddHandler Me.cmdHelpFurnaceLoadCPOut.Click, AddressOf ShowHelp
            AddHandler Me.cmdHelpFurnaceLoadEnergyReleased.Click, AddressOf ShowHelp
            AddHandler Me.cmdHelpFurnaceLoadFlowIn.Click, AddressOf ShowHelp
            ' CmdHelpFurnaceLoadFlowOut with a capital C names the same control as
            ' cmdHelpFurnaceLoadFlowOut in the MouseEnter list, because VB identifiers are not
            ' case-sensitive.
            AddHandler Me.CmdHelpFurnaceLoadFlowOut.Click, AddressOf ShowHelp
            ' Some lines omit Me. Inside the form, a bare control name resolves to the same field,
            ' so both styles wire the same button.
            AddHandler cmdHelpFurnaceLoadFusingLatentHeat.Click, AddressOf ShowHelp
            AddHandler cmdHelpFurnaceLoadFusingTemperature.Click, AddressOf ShowHelp
            AddHandler Me.cmdHelpFurnaceLoadHumidityIn.Click, AddressOf ShowHelp
            AddHandler Me.cmdHelpFurnaceLoadHumidityOut.Click, AddressOf ShowHelp
            AddHandler Me.cmdHelpFurnaceLoadIsFusing.Click, AddressOf ShowHelp
            AddHandler Me.cmdHelpFurnaceLoadMaterialDescription.Click, AddressOf ShowHelp
            AddHandler Me.cmdHelpFurnaceLoadMaterialReacting.Click, AddressOf ShowHelp
            AddHandler Me.cmdHelpFurnaceLoadMaterialType.Click, AddressOf ShowHelp
            AddHandler Me.cmdHelpFurnaceLoadO2Released.Click, AddressOf ShowHelp
            AddHandler Me.cmdHelpFurnaceLoadPreheating.Click, AddressOf ShowHelp
            AddHandler Me.cmdHelpFurnaceLoadTemperatureIn.Click, AddressOf ShowHelp
            AddHandler Me.cmdHelpFurnaceLoadTemperatureOut.Click, AddressOf ShowHelp

            ' The leave list for the furnace load buttons runs in the same order as the enter and
            ' click lists, nineteen entries each.
            AddHandler Me.cmdHelpFurnaceLoadCO2Released.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler Me.cmdHelpFurnaceLoadCOReleased.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler Me.cmdHelpFurnaceLoadCPIn.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler Me.cmdHelpFurnaceLoadCPOut.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler Me.cmdHelpFurnaceLoadEnergyReleased.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler Me.cmdHelpFurnaceLoadFlowIn.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler Me.CmdHelpFurnaceLoadFlowOut.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpFurnaceLoadFusingLatentHeat.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpFurnaceLoadFusingTemperature.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler Me.cmdHelpFurnaceLoadHumidityIn.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler Me.cmdHelpFurnaceLoadHumidityOut.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler Me.cmdHelpFurnaceLoadIsFusing.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler Me.cmdHelpFurnaceLoadMaterialDescription.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler Me.cmdHelpFurnaceLoadMaterialReacting.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler Me.cmdHelpFurnaceLoadMaterialType.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler Me.cmdHelpFurnaceLoadO2Released.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler Me.cmdHelpFurnaceLoadPreheating.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler Me.cmdHelpFurnaceLoadTemperatureIn.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler Me.cmdHelpFurnaceLoadTemperatureOut.MouseLeave, AddressOf ShowDefaultCursor
            '---------------------------------------------------------------------------------------------------------------------
            'Fluegases
            AddHandler cmdHelpFlueGasesTemperature.MouseEnter, AddressOf ShowHandCursor
            ' The CO2 and H2O help buttons have no matching input fields wired in this method;
            ' only their cursor and help handlers are attached.
            AddHandler cmdHelpFlueGasesO2.MouseEnter, AddressOf ShowHandCursor
            ' The six flue gas help buttons each get enter, click and leave handlers, in three
            ' parallel lists.
            AddHandler cmdHelpFlueGasesCO.MouseEnter, AddressOf ShowHandCursor
            AddHandler cmdHelpFlueGasesCO2.MouseEnter, AddressOf ShowHandCursor
            AddHandler cmdHelpFlueGasesH2.MouseEnter, AddressOf ShowHandCursor
            AddHandler cmdHelpFlueGasesH2O.MouseEnter, AddressOf ShowHandCursor

            AddHandler cmdHelpFlueGasesTemperature.Click, AddressOf ShowHelp
            AddHandler cmdHelpFlueGasesO2.Click, AddressOf ShowHelp
            AddHandler cmdHelpFlueGasesCO.Click, AddressOf ShowHelp
            AddHandler cmdHelpFlueGasesCO2.Click, AddressOf ShowHelp
            AddHandler cmdHelpFlueGasesH2.Click, AddressOf ShowHelp
            AddHandler cmdHelpFlueGasesH2O.Click, AddressOf ShowHelp

            AddHandler cmdHelpFlueGasesTemperature.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpFlueGasesO2.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpFlueGasesCO.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpFlueGasesCO2.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpFlueGasesH2.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpFlueGasesH2O.MouseLeave, AddressOf ShowDefaultCursor
            '---------------------------------------------------------------------------------------------------------------------
            'AIRINJECTION - O2INJECTION
            'air
            AddHandler cmdHelpAirInjectionTemperature.MouseEnter, AddressOf ShowHandCursor
            ' The four air injection help buttons are temperature, preheating, absolute humidity
            ' and flow rate, and each gets enter, leave and click handlers in the blocks below.
            AddHandler cmdHelpAirInjectionPreheating.MouseEnter, AddressOf ShowHandCursor
            AddHandler cmdHelpAirInjectionAbsoluteHumidity.MouseEnter, AddressOf ShowHandCursor
            AddHandler cmdHelpAirInjectionFlowRate.MouseEnter, AddressOf ShowHandCursor

            'O2
            AddHandler cmdHelpO2InjectionPurity.MouseEnter, AddressOf ShowHandCursor
            ' The O2 injection help buttons are purity, temperature and flow rate, and they follow
            ' the same three-handler pattern.
            AddHandler cmdHelpO2InjectionTemperature.MouseEnter, AddressOf ShowHandCursor
            AddHandler cmdHelpO2InjectionFlowRate.MouseEnter, AddressOf ShowHandCursor

            ' Leaving any air injection help button returns the cursor through the same
            ' ShowDefaultCursor used everywhere else on the form.
            AddHandler cmdHelpAirInjectionTemperature.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpAirInjectionPreheating.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpAirInjectionAbsoluteHumidity.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpAirInjectionFlowRate.MouseLeave, AddressOf ShowDefaultCursor

            'O2
            AddHandler cmdHelpO2InjectionPurity.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpO2InjectionTemperature.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpO2InjectionFlowRate.MouseLeave, AddressOf ShowDefaultCursor
            '''''''''''''''''''''''''''''''''' AIR
            AddHandler cmdHelpAirInjectionTemperature.Click, AddressOf ShowHelp
            ' Clicks on the air help buttons go to ShowHelp, like every other help button on the
            ' form.
            AddHandler cmdHelpAirInjectionPreheating.Click, AddressOf ShowHelp

            AddHandler cmdHelpAirInjectionAbsoluteHumidity.Click, AddressOf ShowHelp
            AddHandler cmdHelpAirInjectionFlowRate.Click, AddressOf ShowHelp
            'O2
            AddHandler cmdHelpO2InjectionPurity.Click, AddressOf ShowHelp
            AddHandler cmdHelpO2InjectionTemperature.Click, AddressOf ShowHelp
            AddHandler cmdHelpO2InjectionFlowRate.Click, AddressOf ShowHelp
            '---------------------------------------------------------------------------------------------------------------------

            AddHandler cmdBaseAdditionalMaterial.Click, AddressOf Me.ShowAdditionalMaterial
            AddHandler cmdProposedAdditionalMaterial.Click, AddressOf Me.ShowAdditionalMaterial


            ' The base and proposed buttons share ShowByProducts, as they share
            ' ShowAdditionalMaterial above, so the side comes from the sender.
            AddHandler cmdBaseByProducts.Click, AddressOf Me.ShowByProducts
            AddHandler cmdProposedByProducts.Click, AddressOf Me.ShowByProducts

            ' The two view help buttons follow the same cursor and help wiring as the field help
            ' buttons.
            AddHandler Me.cmdHelpViewAdditionalMaterial.MouseEnter, AddressOf ShowHandCursor
            AddHandler Me.cmdHelpViewByProducts.MouseEnter, AddressOf ShowHandCursor

            AddHandler Me.cmdHelpViewAdditionalMaterial.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler Me.cmdHelpViewByProducts.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler Me.cmdHelpViewAdditionalMaterial.Click, AddressOf ShowHelp
            AddHandler Me.cmdHelpViewByProducts.Click, AddressOf ShowHelp
            '---------------------------------------------------------------------------------------------------------------------
            'Walls/openings
            AddHandler Me.cmdHelpHasWalls.MouseEnter, AddressOf ShowHandCursor
            ' The wall and count help buttons cover the walls check box, the number of cooling
            ' circuits and the number of openings.
            AddHandler Me.cmdHelpNbCoolingCircuits.MouseEnter, AddressOf ShowHandCursor
            AddHandler Me.cmdHelpNbOpenings.MouseEnter, AddressOf ShowHandCursor

            AddHandler Me.cmdHelpHasWalls.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler Me.cmdHelpNbCoolingCircuits.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler Me.cmdHelpNbOpenings.MouseLeave, AddressOf ShowDefaultCursor


            AddHandler Me.cmdHelpHasWalls.Click, AddressOf ShowHelp
            AddHandler Me.cmdHelpNbCoolingCircuits.Click, AddressOf ShowHelp
            AddHandler Me.cmdHelpNbOpenings.Click, AddressOf ShowHelp

            ' The wall temperature and surface help buttons get their enter handlers here, and
            ' their leave and click handlers follow further down.
            AddHandler Me.cmdHelpWallAmbientTemperature.MouseEnter, AddressOf ShowHandCursor
            AddHandler Me.cmdHelpWallAverageTemperatureSurface.MouseEnter, AddressOf ShowHandCursor
            AddHandler Me.cmdHelpWallTotalAverageSurface.MouseEnter, AddressOf ShowHandCursor

            'Added thermal losses detailed breakdown
            AddHandler Me.cmdHelpTotalLosses.MouseEnter, AddressOf ShowHandCursor
            ' The loss breakdown help buttons cover total, CO, H2 and flue gas losses, four in
            ' all.
            AddHandler Me.cmdHelpCOLosses.MouseEnter, AddressOf ShowHandCursor
            AddHandler Me.cmdHelpH2Losses.MouseEnter, AddressOf ShowHandCursor
            AddHandler Me.cmdHelpFluegasLosses.MouseEnter, AddressOf ShowHandCursor
            '''''''''''''''''''''

            AddHandler Me.cmdHelpWallAmbientTemperature.MouseLeave, AddressOf ShowDefaultCursor
            ' Leave handlers for the wall help buttons mirror their enter handlers above.
            AddHandler Me.cmdHelpWallAverageTemperatureSurface.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler Me.cmdHelpWallTotalAverageSurface.MouseLeave, AddressOf ShowDefaultCursor

            'Added thermal losses detailed breakdown
            AddHandler Me.cmdHelpTotalLosses.MouseLeave, AddressOf ShowDefaultCursor
            ' Leave handlers for the four loss help buttons complete their enter and leave pairs.
            AddHandler Me.cmdHelpCOLosses.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler Me.cmdHelpH2Losses.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler Me.cmdHelpFluegasLosses.MouseLeave, AddressOf ShowDefaultCursor
            '''''''''''''''''''''


            AddHandler Me.cmdHelpWallAmbientTemperature.Click, AddressOf ShowHelp
            ' Wall help clicks and loss help clicks are listed together, seven ShowHelp
            ' subscriptions in all.
            AddHandler Me.cmdHelpWallAverageTemperatureSurface.Click, AddressOf ShowHelp
            AddHandler Me.cmdHelpWallTotalAverageSurface.Click, AddressOf ShowHelp
            AddHandler Me.cmdHelpTotalLosses.Click, AddressOf ShowHelp
            AddHandler Me.cmdHelpCOLosses.Click, AddressOf ShowHelp
            AddHandler Me.cmdHelpH2Losses.Click, AddressOf ShowHelp
            AddHandler Me.cmdHelpFluegasLosses.Click, AddressOf ShowHelp


            '---------------------------------


            'UcEquipmentBar Event
            '-----------------------------------------------------
            AddHandler UcEquipmentBar1.CopyBaseToProposed, AddressOf Me.CopyBaseToProposed
            ' These toolbar events are the form's entry points for copying between the base and
            ' proposed columns, deleting, printing and the PDF report.
            AddHandler UcEquipmentBar1.CopyProposedToBase, AddressOf Me.CopyProposedToBase
            ' The bar's Delete event is routed to the form's own Delete method.
            AddHandler UcEquipmentBar1.Delete, AddressOf Me.Delete
            ' Print is routed to the form's Print method, separate from the PDF report route that
            ' follows.
            AddHandler UcEquipmentBar1.Print, AddressOf Me.Print
            ' The PDF report event goes to PrintPDF, which is separate from the plain Print
            ' handler.
            AddHandler UcEquipmentBar1.ShowPdfReport, AddressOf Me.PrintPDF

            ' All ten result lines share one unit handler, so it is reached with whichever line
            ' raised UnitChanged as the sender.
            AddHandler LineEfficiency.UnitChanged, AddressOf Me.ucLineNode_UnitChanged
            ' The energy losses, energy consumption and annual fuel consumption lines raise
            ' UnitChanged into the same handler as the efficiency line.
            AddHandler LineEnergyLosses.UnitChanged, AddressOf Me.ucLineNode_UnitChanged
            AddHandler LineEnergyConsumption.UnitChanged, AddressOf Me.ucLineNode_UnitChanged
            AddHandler LineAnnualFuelConsumption.UnitChanged, AddressOf Me.ucLineNode_UnitChanged
            AddHandler LineFluegasEnergy.UnitChanged, AddressOf Me.ucLineNode_UnitChanged
            AddHandler LineEnergyProduct.UnitChanged, AddressOf Me.ucLineNode_UnitChanged
            AddHandler LineByProductEnergy.UnitChanged, AddressOf Me.ucLineNode_UnitChanged
            AddHandler LineOperationCost.UnitChanged, AddressOf Me.ucLineNode_UnitChanged
            AddHandler LineCO2Emissions.UnitChanged, AddressOf Me.ucLineNode_UnitChanged
            ' LineLosses is the tenth result line wired, separate from LineEnergyLosses above, and
            ' both share the unit handler.
            AddHandler LineLosses.UnitChanged, AddressOf Me.ucLineNode_UnitChanged
        End Sub

#End Region


    End Class
End Namespace
