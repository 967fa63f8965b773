' Keeps the direct furnace form's unit choices and typed inputs in step with the controller and
' with the base and proposed furnace models. Each unit-changed handler reads the newly selected
' unit from a combo box and falls back to that measure's base unit when nothing is selected. It
' then stores the unit through mobjController.SetDirectFurnaceUnits under an enumDirectFurnace
' key, and refreshes and re-raises the change for whichever of the two models exists. The shared
' mboolIsLoading flag blocks re-entry while a unit is being stored and while the injection fields
' are redrawn. The validation routines copy text-box entries into one model using the units shown
' in the shared unit combos, and write Decimal.MaxValue wherever a box does not parse as a number.
Option Strict Off

Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.Boiler_Room.Boileroom_Common
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Combustion
Imports GalviNor.Energy.Refrigeration.Compression.Components

Namespace ThermalEquipment.Direct_Furnace
    Partial Public Class frmDirectFurnace
        Inherits Form

        Implements IBoilerForm(Of DirectFurnace)

        ''' <summary>
        ''' Additional material specific heat unit changed
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub AdditionalMaterialCp_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
            ' Leaves at once while the form is loading or while another handler in this file holds
            ' the flag, so programmatic changes to the combo do not store units or trigger
            ' recalculation.
            If mboolIsLoading Then Exit Sub
            ' This handler takes its combo from sender, so any other sender type is ignored rather
            ' than failing in the cast below.
            If Not TypeOf sender Is BaseFramework.CustomControl.ucCoolCombobox Then Exit Sub
            ' Raising the flag before storing the unit makes any unit-changed event fired as a
            ' side effect of SetDirectFurnaceUnits return early instead of recursing.
            mboolIsLoading = True
            Dim cbo As BaseFramework.CustomControl.ucCoolCombobox = CType(sender, BaseFramework.CustomControl.ucCoolCombobox)
            ' CType of a missing selection gives Nothing, which the next check turns into the base
            ' unit; a selected item of a different unit type would fail this cast.
            Dim unit As Units.SpecificHeat.Unit = CType(cbo.ComboBox1.SelectedItem, Units.SpecificHeat.Unit)
            If unit Is Nothing Then
                unit = Units.SpecificHeat.Unit.BaseUnit
            End If
            ' The unit is recorded once in the controller for this field, and the same unit is
            ' shared by the base and proposed columns.
            mobjController.SetDirectFurnaceUnits(enumDirectFurnace.AdditionalMaterialCp, unit)
            ' The flag is lowered before the refreshes below, so events raised while the base and
            ' proposed views are redrawn are not suppressed by this handler.
            mboolIsLoading = False
            ' Base and proposed are handled independently: either model may be absent, and only
            ' the ones present are refreshed and recalculated, base first.
            If Not mobjBaseDirectFurnace Is Nothing Then
                RefreshBase()
                Call BaseEquipmentChanged(sender, e)
            End If
            ' The proposed side is refreshed after the base side, so the proposed recalculation
            ' sees the unit already stored by the controller.
            If Not mobjProposedDirectFurnace Is Nothing Then
                RefreshProposed()
                Call ProposedEquipmentChanged(sender, e)
            End If
        End Sub

        ''' <summary>
        ''' Additional material reaction energy unit changed
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub AdditionalMaterialEnergyReactingMaterial_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
            ' Same guard, stored unit and refresh order as the specific heat handler, but for the
            ' reacting material energy field with a latent heat unit.
            If mboolIsLoading Then Exit Sub
            If Not TypeOf sender Is BaseFramework.CustomControl.ucCoolCombobox Then Exit Sub
            mboolIsLoading = True
            Dim cbo As BaseFramework.CustomControl.ucCoolCombobox = CType(sender, BaseFramework.CustomControl.ucCoolCombobox)
            ' A missing selection falls back to the latent heat base unit before it is stored.
            Dim unit As Units.LatentHeat.Unit = CType(cbo.ComboBox1.SelectedItem, Units.LatentHeat.Unit)
            If unit Is Nothing Then
                unit = Units.LatentHeat.Unit.BaseUnit
            End If
            mobjController.SetDirectFurnaceUnits(enumDirectFurnace.AdditionalMaterialEnergyReactingMaterial, unit)
            mboolIsLoading = False
            If Not mobjBaseDirectFurnace Is Nothing Then
                RefreshBase()
                Call BaseEquipmentChanged(sender, e)
            End If
            If Not mobjProposedDirectFurnace Is Nothing Then
                RefreshProposed()
                Call ProposedEquipmentChanged(sender, e)
            End If
        End Sub

        ''' <summary>
        ''' Unlike the sender-based handlers, this one reads a fixed combo field, so it behaves the
        ''' same whichever control raised the event.
        ''' </summary>
        Private Sub AverageTemperatureSurface_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
            If mboolIsLoading Then Exit Sub
            mboolIsLoading = True

            ' The unit comes from UcCoolWallsAverageTemperatureSurfaceUnit even when sender is
            ' some other control.
            Dim unit As Units.Temperature.Unit = CType(UcCoolWallsAverageTemperatureSurfaceUnit.ComboBox1.SelectedItem, Units.Temperature.Unit)
            If unit Is Nothing Then unit = Units.Temperature.Unit.BaseUnit

            mobjController.SetDirectFurnaceUnits(enumDirectFurnace.WallsAverageTemperatureSurface, unit)

            mboolIsLoading = False

            If Not mobjBaseDirectFurnace Is Nothing Then
                RefreshBase()
                Call BaseEquipmentChanged(sender, e)
            End If
            If Not mobjProposedDirectFurnace Is Nothing Then
                RefreshProposed()
                Call ProposedEquipmentChanged(sender, e)
            End If
        End Sub

        ''' <summary>
        ''' Stores the wall ambient temperature unit from its fixed combo and then refreshes both
        ''' models in the same order as the other handlers.
        ''' </summary>
        Private Sub AmbientTemperature_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
            If mboolIsLoading Then Exit Sub
            mboolIsLoading = True

            Dim unit As Units.Temperature.Unit = CType(UcCoolWallsAmbientTemperatureUnit.ComboBox1.SelectedItem, Units.Temperature.Unit)
            If unit Is Nothing Then unit = Units.Temperature.Unit.BaseUnit

            mobjController.SetDirectFurnaceUnits(enumDirectFurnace.WallsAmbientTemperature, unit)

            mboolIsLoading = False

            If Not mobjBaseDirectFurnace Is Nothing Then
                RefreshBase()
                Call BaseEquipmentChanged(sender, e)
            End If
            If Not mobjProposedDirectFurnace Is Nothing Then
                RefreshProposed()
                Call ProposedEquipmentChanged(sender, e)
            End If
        End Sub

        ''' <summary>
        ''' Stores the unit for the walls covering surface key, although it reads the combo named
        ''' for the total average surface.
        ''' </summary>
        Private Sub CoveringSurface_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
            If mboolIsLoading Then Exit Sub
            mboolIsLoading = True

            Dim unit As Units.Surface.Unit = CType(UcCoolWallsTotalAverageSurfaceUnit.ComboBox1.SelectedItem, Units.Surface.Unit)
            ' The surface and pressure unit types expose their fallback as Baseunit, spelled
            ' differently from the other measures.
            If unit Is Nothing Then unit = Units.Surface.Unit.Baseunit

            mobjController.SetDirectFurnaceUnits(enumDirectFurnace.WallsCoveringSurface, unit)

            mboolIsLoading = False

            If Not mobjBaseDirectFurnace Is Nothing Then
                RefreshBase()
                Call BaseEquipmentChanged(sender, e)
            End If
            If Not mobjProposedDirectFurnace Is Nothing Then
                RefreshProposed()
                Call ProposedEquipmentChanged(sender, e)
            End If
        End Sub

        ''' <summary>
        ''' Combo-from-sender handler for the opening surface; the early exits for loading and for a
        ''' wrong sender type both come before the flag is raised.
        ''' </summary>
        Private Sub OpeningSurface_Unitchanged(ByVal sender As Object, ByVal e As EventArgs)
            If mboolIsLoading Then Exit Sub

            ' Checked only after the loading guard, so an event during loading returns without the
            ' type test.
            If Not TypeOf sender Is BaseFramework.CustomControl.ucCoolCombobox Then Exit Sub
            mboolIsLoading = True
            Dim cbo As BaseFramework.CustomControl.ucCoolCombobox = CType(sender, BaseFramework.CustomControl.ucCoolCombobox)
            Dim unit As Units.Surface.Unit = CType(cbo.ComboBox1.SelectedItem, Units.Surface.Unit)
            If unit Is Nothing Then unit = Units.Surface.Unit.Baseunit

            mobjController.SetDirectFurnaceUnits(enumDirectFurnace.OpeningSurface, unit)

            mboolIsLoading = False

            If Not mobjBaseDirectFurnace Is Nothing Then
                RefreshBase()
                Call BaseEquipmentChanged(sender, e)
            End If
            If Not mobjProposedDirectFurnace Is Nothing Then
                RefreshProposed()
                Call ProposedEquipmentChanged(sender, e)
            End If
        End Sub

        ''' <summary>
        ''' Follows the same sender-based pattern for the temperature inside the opening, with a
        ''' Celsius-style temperature unit type rather than a delta.
        ''' </summary>
        Private Sub OpeningTemperatureInside_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
            If mboolIsLoading Then Exit Sub

            If Not TypeOf sender Is BaseFramework.CustomControl.ucCoolCombobox Then Exit Sub
            mboolIsLoading = True
            Dim cbo As BaseFramework.CustomControl.ucCoolCombobox = CType(sender, BaseFramework.CustomControl.ucCoolCombobox)
            Dim unit As Units.Temperature.Unit = CType(cbo.ComboBox1.SelectedItem, Units.Temperature.Unit)
            If unit Is Nothing Then unit = Units.Temperature.Unit.BaseUnit

            mobjController.SetDirectFurnaceUnits(enumDirectFurnace.OpeningTemperatureInside, unit)

            mboolIsLoading = False

            If Not mobjBaseDirectFurnace Is Nothing Then
                RefreshBase()
                Call BaseEquipmentChanged(sender, e)
            End If
            If Not mobjProposedDirectFurnace Is Nothing Then
                RefreshProposed()
                Call ProposedEquipmentChanged(sender, e)
            End If
        End Sub

        ''' <summary>
        ''' Follows the same sender-based pattern for the ambient temperature at the opening.
        ''' </summary>
        Private Sub OpeningAmbientTemperature_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
            If mboolIsLoading Then Exit Sub
            If Not TypeOf sender Is BaseFramework.CustomControl.ucCoolCombobox Then Exit Sub
            mboolIsLoading = True
            Dim cbo As BaseFramework.CustomControl.ucCoolCombobox = CType(sender, BaseFramework.CustomControl.ucCoolCombobox)
            Dim unit As Units.Temperature.Unit = CType(cbo.ComboBox1.SelectedItem, Units.Temperature.Unit)
            If unit Is Nothing Then unit = Units.Temperature.Unit.BaseUnit
            mobjController.SetDirectFurnaceUnits(enumDirectFurnace.OpeningAmbientTemperature, unit)
            mboolIsLoading = False
            If Not mobjBaseDirectFurnace Is Nothing Then
                RefreshBase()
                Call BaseEquipmentChanged(sender, e)
            End If
            If Not mobjProposedDirectFurnace Is Nothing Then
                RefreshProposed()
                Call ProposedEquipmentChanged(sender, e)
            End If
        End Sub

        ''' <summary>
        ''' Electric rated power uses a heat-load unit; ValidateBaseOtherEnergySourcesInformation
        ''' and its proposed twin read the same combo when converting the typed power.
        ''' </summary>
        Private Sub ElectricRatedPower_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
            If mboolIsLoading Then Exit Sub
            mboolIsLoading = True

            Dim unit As Units.HeatLoad.Unit = CType(ucCoolElectricRatedPowerUnit.ComboBox1.SelectedItem, Units.HeatLoad.Unit)
            If unit Is Nothing Then unit = Units.HeatLoad.Unit.BaseUnit

            mobjController.SetDirectFurnaceUnits(enumDirectFurnace.ElectricRatedPower, unit)

            mboolIsLoading = False

            If Not mobjBaseDirectFurnace Is Nothing Then
                RefreshBase()
                Call BaseEquipmentChanged(sender, e)
            End If
            If Not mobjProposedDirectFurnace Is Nothing Then
                RefreshProposed()
                Call ProposedEquipmentChanged(sender, e)
            End If
        End Sub

        ''' <summary>
        ''' Stores the steam flow unit read from UcCoolSteamFlowrate, which both validation routines
        ''' also use to build the SteamFlowRate values.
        ''' </summary>
        Private Sub SteamFlowrate_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
            If mboolIsLoading Then Exit Sub
            mboolIsLoading = True

            Dim unit As Units.MassFlow.Unit = CType(UcCoolSteamFlowrate.ComboBox1.SelectedItem, Units.MassFlow.Unit)
            If unit Is Nothing Then unit = Units.MassFlow.Unit.BaseUnit

            mobjController.SetDirectFurnaceUnits(enumDirectFurnace.SteamFlowrate, unit)

            mboolIsLoading = False

            If Not mobjBaseDirectFurnace Is Nothing Then
                RefreshBase()
                Call BaseEquipmentChanged(sender, e)
            End If
            If Not mobjProposedDirectFurnace Is Nothing Then
                RefreshProposed()
                Call ProposedEquipmentChanged(sender, e)
            End If
        End Sub

        ''' <summary>
        ''' Stores the steam pressure unit read from UcCoolSteamPressure; the fallback uses the
        ''' Baseunit spelling of the pressure type.
        ''' </summary>
        Private Sub SteamPressure_Unitchanged(ByVal sender As Object, ByVal e As EventArgs)
            If mboolIsLoading Then Exit Sub
            mboolIsLoading = True

            Dim unit As Units.Pressure.Unit = CType(UcCoolSteamPressure.ComboBox1.SelectedItem, Units.Pressure.Unit)
            If unit Is Nothing Then unit = Units.Pressure.Unit.Baseunit

            mobjController.SetDirectFurnaceUnits(enumDirectFurnace.SteamPressure, unit)

            mboolIsLoading = False

            If Not mobjBaseDirectFurnace Is Nothing Then
                RefreshBase()
                Call BaseEquipmentChanged(sender, e)
            End If
            If Not mobjProposedDirectFurnace Is Nothing Then
                RefreshProposed()
                Call ProposedEquipmentChanged(sender, e)
            End If
        End Sub

        ''' <summary>
        ''' Superheat is a temperature difference, so it uses the delta temperature unit type rather
        ''' than the temperature type.
        ''' </summary>
        Private Sub SteamSuperheat_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
            If mboolIsLoading Then Exit Sub
            mboolIsLoading = True

            Dim unit As Units.DeltaTemperature.Unit = CType(UcCoolSteamSuperheat.ComboBox1.SelectedItem, Units.DeltaTemperature.Unit)
            If unit Is Nothing Then unit = Units.DeltaTemperature.Unit.BaseUnit

            mobjController.SetDirectFurnaceUnits(enumDirectFurnace.SteamSuperheat, unit)

            mboolIsLoading = False

            If Not mobjBaseDirectFurnace Is Nothing Then
                RefreshBase()
                Call BaseEquipmentChanged(sender, e)
            End If
            If Not mobjProposedDirectFurnace Is Nothing Then
                RefreshProposed()
                Call ProposedEquipmentChanged(sender, e)
            End If
        End Sub

        ''' <summary>
        ''' Stores the unit for the other energy sources field from UcCoolOtherEnergyUnit.
        ''' </summary>
        Private Sub OtherEnergy_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
            If mboolIsLoading Then Exit Sub
            mboolIsLoading = True

            Dim unit As Units.HeatLoad.Unit = CType(UcCoolOtherEnergyUnit.ComboBox1.SelectedItem, Units.HeatLoad.Unit)
            If unit Is Nothing Then unit = Units.HeatLoad.Unit.BaseUnit

            ' The enumDirectFurnace key is OtherEnergySource, while the model property set during
            ' validation is OtherEnergySources.
            mobjController.SetDirectFurnaceUnits(enumDirectFurnace.OtherEnergySource, unit)

            mboolIsLoading = False

            If Not mobjBaseDirectFurnace Is Nothing Then
                RefreshBase()
                Call BaseEquipmentChanged(sender, e)
            End If
            If Not mobjProposedDirectFurnace Is Nothing Then
                RefreshProposed()
                Call ProposedEquipmentChanged(sender, e)
            End If
        End Sub

        ''' <summary>
        ''' Flue gas temperature is stored under the FluegasTemperature_Form key, which keeps this
        ''' form's unit apart from any other entry for that quantity.
        ''' </summary>
        Private Sub FluegasTemperature_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
            If mboolIsLoading Then Exit Sub
            mboolIsLoading = True

            Dim unit As Units.Temperature.Unit = CType(UcCoolFluegasTemperature.ComboBox1.SelectedItem, Units.Temperature.Unit)
            If unit Is Nothing Then unit = Units.Temperature.Unit.BaseUnit

            mobjController.SetDirectFurnaceUnits(enumDirectFurnace.FluegasTemperature_Form, unit)

            mboolIsLoading = False

            If Not mobjBaseDirectFurnace Is Nothing Then
                RefreshBase()
                Call BaseEquipmentChanged(sender, e)
            End If
            If Not mobjProposedDirectFurnace Is Nothing Then
                RefreshProposed()
                Call ProposedEquipmentChanged(sender, e)
            End If
        End Sub

        ''' <summary>
        ''' Monitors the unit changed when used.
        ''' </summary>
        ''' <param name="Unit">The new unit received from the child</param>
        ''' <param name="Tag">The position of the unit in the form; only positive positions are stored</param>
        ''' <remarks></remarks>
        Private Sub ucLineNode_UnitChanged(ByVal Unit As Units.AMeasure.Unit, ByVal Tag As Integer)
            ' Both tests are evaluated because And does not short-circuit; a missing unit or a tag
            ' of zero or below is dropped without storing anything.
            If Not Unit Is Nothing And Tag > 0 Then
                ' Records the unit in the controller's unit manager for the direct furnace
                ' equipment type under the tag position, with no refresh of either model.
                mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Tag, Unit)
            End If
        End Sub

        ''' <summary>
        ''' Each fuel routine passes validation to its fossil fuel control; base and proposed are
        ''' separate calls, so a caller must make both for each fuel in use.
        ''' </summary>
        Private Sub ValidateBaseFuel1Information()
            UcFossilFuel1.ValidateBase()
        End Sub
        Private Sub ValidateProposedFuel1Information()
            UcFossilFuel1.ValidateProposed()
        End Sub
        Private Sub ValidateBaseFuel2Information()
            UcFossilFuel2.ValidateBase()
        End Sub
        Private Sub ValidateProposedFuel2Information()
            UcFossilFuel2.ValidateProposed()

        End Sub
        Private Sub ValidateBaseFuel3Information()
            UcFossilFuel3.ValidateBase()
        End Sub
        Private Sub ValidateProposedFuel3Information()
            UcFossilFuel3.ValidateProposed()
        End Sub
        ''' <summary>
        ''' Requires mobjBaseDirectFurnace to be set, since each field below writes to it without a
        ''' null test.
        ''' </summary>
        Private Sub ValidateBaseOtherEnergySourcesInformation()
            ' Units are read from the shared unit combos, so the base and proposed values for one
            ' quantity are always converted with the same unit.
            Dim unitElectric As Units.HeatLoad.Unit = CType(ucCoolElectricRatedPowerUnit.ComboBox1.SelectedItem, Units.HeatLoad.Unit)
            If unitElectric Is Nothing Then unitElectric = Units.HeatLoad.Unit.BaseUnit
            Dim unitSteamFlowrate As Units.MassFlow.Unit = CType(UcCoolSteamFlowrate.ComboBox1.SelectedItem, Units.MassFlow.Unit)
            If unitSteamFlowrate Is Nothing Then unitSteamFlowrate = Units.MassFlow.Unit.BaseUnit
            Dim unitSteamPressure As Units.Pressure.Unit = CType(UcCoolSteamPressure.ComboBox1.SelectedItem, Units.Pressure.Unit)
            If unitSteamPressure Is Nothing Then unitSteamPressure = Units.Pressure.Unit.Baseunit
            Dim unitSteamSuperHeat As Units.DeltaTemperature.Unit = CType(UcCoolSteamSuperheat.ComboBox1.SelectedItem, Units.DeltaTemperature.Unit)
            If unitSteamSuperHeat Is Nothing Then unitSteamSuperHeat = Units.DeltaTemperature.Unit.BaseUnit
            Dim unitOtherEnergy As Units.HeatLoad.Unit = CType(UcCoolOtherEnergyUnit.ComboBox1.SelectedItem, Units.HeatLoad.Unit)
            If unitOtherEnergy Is Nothing Then unitOtherEnergy = Units.HeatLoad.Unit.BaseUnit
            ' Reused for each field; when TryParse fails it leaves zero here, but that value is
            ' never used because the failure branch stores MaxValue.
            Dim value As Decimal = 0
            ' Parsing follows the current culture, so for example "12.5" gives 12.5 in the
            ' selected unit, while an empty box or "abc" fails and stores Decimal.MaxValue.
            If Decimal.TryParse(txtBaseElectricRatedPower.Text, value) Then
                mobjBaseDirectFurnace.ElectricRatedPower = New Units.HeatLoad(value, unitElectric)
            Else
                ' Decimal.MaxValue marks the field as not entered, keeping the selected unit so
                ' the model still holds a quantity of the right type.
                mobjBaseDirectFurnace.ElectricRatedPower = New Units.HeatLoad(Decimal.MaxValue, unitElectric)
            End If
            ' The percentage is stored as a plain decimal with no unit, and a failed parse stores
            ' Decimal.MaxValue like the measured fields.
            If Decimal.TryParse(txtBaseElectricRatedPowerPercentage.Text, value) Then
                mobjBaseDirectFurnace.ElectricRatedPowerPercentage = value
            Else
                mobjBaseDirectFurnace.ElectricRatedPowerPercentage = Decimal.MaxValue
            End If
            If Decimal.TryParse(txtBaseSteamFlowrate.Text, value) Then
                mobjBaseDirectFurnace.SteamFlowRate = New Units.MassFlow(value, unitSteamFlowrate)
            Else
                mobjBaseDirectFurnace.SteamFlowRate = New Units.MassFlow(Decimal.MaxValue, unitSteamFlowrate)
            End If
            If Decimal.TryParse(txtBaseSteamPressure.Text, value) Then
                mobjBaseDirectFurnace.SteamPressure = New Units.Pressure(value, unitSteamPressure)
            Else
                mobjBaseDirectFurnace.SteamPressure = New Units.Pressure(Decimal.MaxValue, unitSteamPressure)
            End If
            If Decimal.TryParse(txtBaseSteamSuperheat.Text, value) Then
                mobjBaseDirectFurnace.SteamSuperheat = New Units.DeltaTemperature(value, unitSteamSuperHeat)
            Else
                mobjBaseDirectFurnace.SteamSuperheat = New Units.DeltaTemperature(Decimal.MaxValue, unitSteamSuperHeat)
            End If
            ' Steam production efficiency is also unitless and takes the same MaxValue marker on
            ' bad input.
            If Decimal.TryParse(txtBaseSteamProductionEfficiency.Text, value) Then
                mobjBaseDirectFurnace.SteamEfficiency = value
            Else
                mobjBaseDirectFurnace.SteamEfficiency = Decimal.MaxValue
            End If
            If Decimal.TryParse(txtBaseOtherEnergy.Text, value) Then
                mobjBaseDirectFurnace.OtherEnergySources = New Units.HeatLoad(value, unitOtherEnergy)
            Else
                mobjBaseDirectFurnace.OtherEnergySources = New Units.HeatLoad(Decimal.MaxValue, unitOtherEnergy)
            End If

        End Sub
        ''' <summary>
        ''' Mirror of the base routine for the proposed model, reading the proposed text boxes but
        ''' the same shared unit combos; mobjProposedDirectFurnace must be set.
        ''' </summary>
        Private Sub ValidateProposedOtherEnergySourcesInformation()
            ' Unit selection and fallbacks are identical to the base routine, so changing a unit
            ' here would desynchronise the two columns.
            Dim unitElectric As Units.HeatLoad.Unit = CType(ucCoolElectricRatedPowerUnit.ComboBox1.SelectedItem, Units.HeatLoad.Unit)
            If unitElectric Is Nothing Then unitElectric = Units.HeatLoad.Unit.BaseUnit
            Dim unitSteamFlowrate As Units.MassFlow.Unit = CType(UcCoolSteamFlowrate.ComboBox1.SelectedItem, Units.MassFlow.Unit)
            If unitSteamFlowrate Is Nothing Then unitSteamFlowrate = Units.MassFlow.Unit.BaseUnit
            Dim unitSteamPressure As Units.Pressure.Unit = CType(UcCoolSteamPressure.ComboBox1.SelectedItem, Units.Pressure.Unit)
            If unitSteamPressure Is Nothing Then unitSteamPressure = Units.Pressure.Unit.Baseunit
            Dim unitSteamSuperHeat As Units.DeltaTemperature.Unit = CType(UcCoolSteamSuperheat.ComboBox1.SelectedItem, Units.DeltaTemperature.Unit)
            If unitSteamSuperHeat Is Nothing Then unitSteamSuperHeat = Units.DeltaTemperature.Unit.BaseUnit
            Dim unitOtherEnergy As Units.HeatLoad.Unit = CType(UcCoolOtherEnergyUnit.ComboBox1.SelectedItem, Units.HeatLoad.Unit)
            If unitOtherEnergy Is Nothing Then unitOtherEnergy = Units.HeatLoad.Unit.BaseUnit
            Dim value As Decimal = 0
            If Decimal.TryParse(txtProposedElectricRatedPower.Text, value) Then
                mobjProposedDirectFurnace.ElectricRatedPower = New Units.HeatLoad(value, unitElectric)
            Else
                mobjProposedDirectFurnace.ElectricRatedPower = New Units.HeatLoad(Decimal.MaxValue, unitElectric)
            End If
            If Decimal.TryParse(txtProposedElectricRatedPowerPercentage.Text, value) Then
                mobjProposedDirectFurnace.ElectricRatedPowerPercentage = value
            Else
                mobjProposedDirectFurnace.ElectricRatedPowerPercentage = Decimal.MaxValue
            End If
            If Decimal.TryParse(txtProposedSteamFlowrate.Text, value) Then
                mobjProposedDirectFurnace.SteamFlowRate = New Units.MassFlow(value, unitSteamFlowrate)
            Else
                mobjProposedDirectFurnace.SteamFlowRate = New Units.MassFlow(Decimal.MaxValue, unitSteamFlowrate)
            End If
            If Decimal.TryParse(txtProposedSteamPressure.Text, value) Then
                mobjProposedDirectFurnace.SteamPressure = New Units.Pressure(value, unitSteamPressure)
            Else
                mobjProposedDirectFurnace.SteamPressure = New Units.Pressure(Decimal.MaxValue, unitSteamPressure)
            End If
            If Decimal.TryParse(txtProposedSteamSuperheat.Text, value) Then
                mobjProposedDirectFurnace.SteamSuperheat = New Units.DeltaTemperature(value, unitSteamSuperHeat)
            Else
                mobjProposedDirectFurnace.SteamSuperheat = New Units.DeltaTemperature(Decimal.MaxValue, unitSteamSuperHeat)
            End If
            If Decimal.TryParse(txtProposedSteamProductionEfficiency.Text, value) Then
                mobjProposedDirectFurnace.SteamEfficiency = value
            Else
                mobjProposedDirectFurnace.SteamEfficiency = Decimal.MaxValue
            End If
            If Decimal.TryParse(txtProposedOtherEnergy.Text, value) Then
                mobjProposedDirectFurnace.OtherEnergySources = New Units.HeatLoad(value, unitOtherEnergy)
            Else
                mobjProposedDirectFurnace.OtherEnergySources = New Units.HeatLoad(Decimal.MaxValue, unitOtherEnergy)
            End If
        End Sub

        ''' <summary>
        ''' Updates the base model's air and O2 injection flags and values from the form, resetting
        ''' injection data when a flag is off or has just been switched on.
        ''' </summary>
        Private Sub ValidateBaseInjectionInformation()
            Dim unitAirAbsoluteHumidty As AirSteam.Units.Humidity.Unit = CType(UcCoolAirInjectionAbsoluteHumidity.ComboBox1.SelectedItem, AirSteam.Units.Humidity.Unit)
            ' Humidity falls back to gram per gram of dry air instead of a base unit.
            If unitAirAbsoluteHumidty Is Nothing Then unitAirAbsoluteHumidty = AirSteam.Units.Humidity.Unit.GramPerGramDry
            Dim unitAirInjectionTemperature As Units.Temperature.Unit = CType(UcCoolAirInjectionTemperature.ComboBox1.SelectedItem, Units.Temperature.Unit)
            If unitAirInjectionTemperature Is Nothing Then unitAirInjectionTemperature = Units.Temperature.Unit.BaseUnit
            Dim unitAirInjectionFlowrate As Units.MassFlow.Unit = CType(UcCoolAirInjectionFlowrate.ComboBox1.SelectedItem, Units.MassFlow.Unit)
            If unitAirInjectionFlowrate Is Nothing Then unitAirInjectionFlowrate = Units.MassFlow.Unit.BaseUnit
            Dim unitO2InjectionTemperature As Units.Temperature.Unit = CType(UcCoolO2InjectionTemperature.ComboBox1.SelectedItem, Units.Temperature.Unit)
            If unitO2InjectionTemperature Is Nothing Then unitO2InjectionTemperature = Units.Temperature.Unit.BaseUnit
            Dim unitO2InjectionFlowrate As Units.MassFlow.Unit = CType(UcCoolO2InjectionFlowrate.ComboBox1.SelectedItem, Units.MassFlow.Unit)
            If unitO2InjectionFlowrate Is Nothing Then unitO2InjectionFlowrate = Units.MassFlow.Unit.BaseUnit
            Dim value As Decimal = 0
            Dim resetAirInjection As Boolean = False
            Dim resetO2Injection As Boolean = False
            ' A reset is wanted unless both the stored flag and the checkbox are on; for example
            ' stored False and checked True (newly enabled) resets, as does stored True and
            ' unchecked.
            If Not (mobjBaseDirectFurnace.IsInjectingAir And chkBaseIsAirInjected.Checked) Then resetAirInjection = True
            ' The O2 reset test uses the same rule, so both flags off still counts as a reset.
            If Not (mobjBaseDirectFurnace.IsInjectingO2 And chkBaseIsO2Injected.Checked) Then resetO2Injection = True

            ' The stored flags are overwritten only after both reset decisions are made, because
            ' the tests above compare the old flags with the checkboxes.
            mobjBaseDirectFurnace.IsInjectingAir = chkBaseIsAirInjected.Checked
            mobjBaseDirectFurnace.IsInjectingO2 = chkBaseIsO2Injected.Checked

            ' Runs the resets before redrawing so the gas injection fields show the cleared
            ' values.
            If resetAirInjection Or resetO2Injection Then
                If resetAirInjection Then
                    mobjBaseDirectFurnace.ResetInjectingAirValues()
                End If
                If resetO2Injection Then
                    mobjBaseDirectFurnace.ResetInjectingO2Values()
                End If
                ' Loading is raised around the redraw so change events from the refreshed
                ' injection controls return early instead of writing back into the model.
                mboolIsLoading = True
                Call RefreshGasInjectionInformation()
                mboolIsLoading = False
            End If

            ' Air values are parsed only while air injection is on; when it is off they are left
            ' as they are after any reset, unlike the O2 branch below.
            If mobjBaseDirectFurnace.IsInjectingAir = True Then


                If Decimal.TryParse(txtBaseAirInjectionTemperature.Text, value) Then
                    mobjBaseDirectFurnace.AirInjectionTemperature = New Units.Temperature(value, unitAirInjectionTemperature)
                Else
                    mobjBaseDirectFurnace.AirInjectionTemperature = New Units.Temperature(Decimal.MaxValue, unitAirInjectionTemperature)
                End If
                If Decimal.TryParse(txtBaseAirInjectionFlowrate.Text, value) Then
                    mobjBaseDirectFurnace.AirInjectionFlowrate = New Units.MassFlow(value, unitAirInjectionFlowrate)
                Else
                    mobjBaseDirectFurnace.AirInjectionFlowrate = New Units.MassFlow(Decimal.MaxValue, unitAirInjectionFlowrate)
                End If
                ' The temperature must be assigned before this point, since the humidity is built
                ' with the model's AirInjectionTemperature just set above.
                If Decimal.TryParse(txtBaseAirInjectionAbsoluteHumidity.Text, value) Then
                    mobjBaseDirectFurnace.AirInjectionAbsoluteHumidity = New AirSteam.Units.Humidity(value, unitAirAbsoluteHumidty, mobjBaseDirectFurnace.AirInjectionTemperature)
                Else
                    mobjBaseDirectFurnace.AirInjectionAbsoluteHumidity = New AirSteam.Units.Humidity(Decimal.MaxValue, unitAirAbsoluteHumidty, mobjBaseDirectFurnace.AirInjectionTemperature)
                End If
            End If
            ' When O2 injection is on, its temperature, flow and unitless purity are parsed with
            ' the same MaxValue marker for bad input.
            If mobjBaseDirectFurnace.IsInjectingO2 = True Then

                If Decimal.TryParse(txtBaseO2InjectionTemperature.Text, value) Then
                    mobjBaseDirectFurnace.O2InjectionTemperature = New Units.Temperature(value, unitO2InjectionTemperature)
                Else
                    mobjBaseDirectFurnace.O2InjectionTemperature = New Units.Temperature(Decimal.MaxValue, unitO2InjectionTemperature)
                End If

                If Decimal.TryParse(txtBaseO2InjectionFlowrate.Text, value) Then
                    mobjBaseDirectFurnace.O2InjectionFlowrate = New Units.MassFlow(value, unitO2InjectionFlowrate)
                Else
                    mobjBaseDirectFurnace.O2InjectionFlowrate = New Units.MassFlow(Decimal.MaxValue, unitO2InjectionFlowrate)
                End If
                If Decimal.TryParse(txtBaseO2InjectionPurity.Text, value) Then
                    mobjBaseDirectFurnace.O2InjectionPurity = value
                Else
                    mobjBaseDirectFurnace.O2InjectionPurity = Decimal.MaxValue
                End If
            Else
                ' With O2 injection off, all three O2 values are set to the not-entered marker,
                ' keeping the selected units for the two measured ones.
                mobjBaseDirectFurnace.O2InjectionFlowrate = New Units.MassFlow(Decimal.MaxValue, unitO2InjectionFlowrate)
                mobjBaseDirectFurnace.O2InjectionTemperature = New Units.Temperature(Decimal.MaxValue, unitO2InjectionTemperature)
                mobjBaseDirectFurnace.O2InjectionPurity = Decimal.MaxValue
            End If

            ' These resets run after parsing, so on a call where a reset flag is set, the values
            ' just parsed for that injection are replaced by whatever the reset routine sets; a
            ' later call with the flag and checkbox both on keeps them.
            If resetAirInjection Then
                mobjBaseDirectFurnace.ResetInjectingAirValues()
            End If
            If resetO2Injection Then
                mobjBaseDirectFurnace.ResetInjectingO2Values()
            End If
        End Sub


    End Class
End Namespace
