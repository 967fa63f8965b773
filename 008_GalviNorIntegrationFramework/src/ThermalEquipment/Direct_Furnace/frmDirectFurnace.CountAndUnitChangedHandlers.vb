' Keeps the direct-furnace form's Base and Proposed furnace models in step with its count spinners
' and unit combo boxes, and toggles the Proposed material inputs. The count handlers grow or
' shrink the Burners, CoolingCircuits and Openings lists of one furnace to match a spinner, then
' call that side's refresh and equipment-changed routines. The unit handlers read the unit
' selected in a ucCoolCombobox and store it through mobjController under an enumDirectFurnace key.
' They then refresh and notify each furnace that is present, so a single unit choice applies to
' both Base and Proposed. The shared mboolIsLoading flag gates every handler, and the unit
' handlers hold it True only while the new unit is being stored.
Imports GalviNor.Util.UtilModule
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Event_Combustion
Imports GalviNor.Integration.Framework.BaseFramework.Event_Unit
Imports GalviNor.Integration.Framework.Economic_Evaluation
Imports GalviNor.Integration.Framework.Economic_Evaluation.Event_Economic
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports System.Windows.Forms
Imports GalviNor.Integration.LanguageResources.frmEquipementLang

Namespace ThermalEquipment.Direct_Furnace
Partial Public Class frmDirectFurnace
    Inherits Form
    Implements IBoilerForm(Of DirectFurnace), BaseFramework.View.IForm, BaseFramework.View.IMultiLangualForm, BaseFramework.View.IHelpForm

#Region "Enable Material Control"

    ''' <summary>
    ''' Turns the Proposed material inputs on or off together: the text boxes, the fusing check box,
    ''' both preheating buttons, the material type combo, and the additional-material and by-product
    ''' buttons. When True is passed, the fusing latent heat and temperature boxes are re-enabled
    ''' too, whatever the state of chkProposedIsFusing.
    ''' </summary>
    Private Sub SetEnableProposedMaterial(ByVal Enabled As Boolean)

        txtProposedMaterialDescription.Enabled = Enabled
        txtProposedLoadFlowIn.Enabled = Enabled
        txtProposedLoadFlowOut.Enabled = Enabled
        txtProposedTemperatureIn.Enabled = Enabled
        txtProposedTemperatureOut.Enabled = Enabled
        txtProposedHumidityIn.Enabled = Enabled
        txtProposedHumidityOut.Enabled = Enabled
        txtProposedCpIn.Enabled = Enabled
        txtProposedCpOut.Enabled = Enabled
        txtProposedMaterialReactingPercentage.Enabled = Enabled
        txtProposedMaterialEnergyReleased.Enabled = Enabled
        txtProposedCOReleased.Enabled = Enabled
        txtProposedCO2Released.Enabled = Enabled
        txtProposedO2Released.Enabled = Enabled

        chkProposedIsFusing.Enabled = Enabled
        cmdProposedFurnaceLoadPreheating.Enabled = Enabled
        cmdProposedOtherAirPreheating.Enabled = Enabled

        cboProposedMaterialType.Enabled = Enabled

        ' The two Proposed fusing boxes take the same flag as the other inputs.
        SetEnableProposedMaterialFusing(Enabled)

        'Additional Materials
        cmdProposedAdditionalMaterial.Enabled = Enabled
        'Products
        cmdProposedByProducts.Enabled = Enabled

    End Sub

    ''' <summary>
    ''' Touches only the two Base fusing boxes. The rest of the Base material inputs are not changed
    ''' here.
    ''' </summary>
    Private Sub SetEnableBaseMaterialFusing(ByVal Enabled As Boolean)
        txtBaseFusingLatentHeat.Enabled = Enabled
        txtBaseFusingTemperature.Enabled = Enabled
    End Sub

    ''' <summary>
    ''' Enables or disables only the Proposed fusing latent heat and temperature boxes.
    ''' SetEnableProposedMaterial calls it with its own flag.
    ''' </summary>
    Private Sub SetEnableProposedMaterialFusing(ByVal Enabled As Boolean)
        txtProposedFusingLatentHeat.Enabled = Enabled
        txtProposedFusingTemperature.Enabled = Enabled
    End Sub

#End Region

#Region "Fossil Fuel"

    ''' <summary>
    ''' Makes the Base burner list as long as the spinner value. Nothing happens when no Base
    ''' furnace is attached or while the form is loading, so values written into the spinner during
    ''' a load never add or drop burners.
    ''' </summary>
    Private Sub txtBaseNbFossilFuel_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If (mobjBaseDirectFurnace Is Nothing) Then Exit Sub
        If (mboolIsLoading) Then Exit Sub

        ' Grows the list by appending blank BurnerInformation entries. For example, 2 burners and
        ' a spinner value of 4 appends two entries.
        While txtBaseNbFossilFuel.Value > mobjBaseDirectFurnace.Burners.Count
            mobjBaseDirectFurnace.Burners.Add(New BurnerInformation())
        End While

        ' Shrinks the list from the end, so the first entries keep their data. For example, 4
        ' burners and a value of 1 removes the last three. At most one of the two loops does any
        ' work on a call.
        While txtBaseNbFossilFuel.Value < mobjBaseDirectFurnace.Burners.Count
            mobjBaseDirectFurnace.Burners.RemoveAt(mobjBaseDirectFurnace.Burners.Count - 1)
        End While

        ' Runs only after the list has its final size, so the refresh and the change notification
        ' both see the new burner count.
        Call RefreshBase()

        Call BaseEquipmentChanged(sender, e)

    End Sub

    ''' <summary>
    ''' Does the same resize, refresh and notify as the Base handler, on the Proposed furnace's
    ''' Burners, with RefreshProposed and ProposedEquipmentChanged.
    ''' </summary>
    Private Sub txtProposedNbFossilFuel_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If (mobjProposedDirectFurnace Is Nothing) Then Exit Sub
        If (mboolIsLoading) Then Exit Sub

        While txtProposedNbFossilFuel.Value > mobjProposedDirectFurnace.Burners.Count
            mobjProposedDirectFurnace.Burners.Add(New BurnerInformation())
        End While

        While txtProposedNbFossilFuel.Value < mobjProposedDirectFurnace.Burners.Count
            mobjProposedDirectFurnace.Burners.RemoveAt(mobjProposedDirectFurnace.Burners.Count - 1)
        End While

        Call RefreshProposed()

        Call ProposedEquipmentChanged(sender, e)

    End Sub

#End Region

#Region "Cooling Circuit"

    ''' <summary>
    ''' Resizes the Base cooling circuit list to match txtBaseNbCoolingCircuit, using the same
    ''' loading and null guards as the burner handlers.
    ''' </summary>
    Private Sub BaseNbCoolingCircuit_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If (mobjBaseDirectFurnace Is Nothing) Then Exit Sub
        If (mboolIsLoading) Then Exit Sub

        While txtBaseNbCoolingCircuit.Value > mobjBaseDirectFurnace.CoolingCircuits.Count
            ' Each new circuit is built with Count + 1, a one-based position: with 2 circuits the
            ' next one gets 3, then 4. Removals always take the last item, so circuits numbered 1
            ' to N stay numbered 1 to N as the list grows and shrinks.
            mobjBaseDirectFurnace.CoolingCircuits.Add(New DirectFurnaceCoolingCircuit(mobjBaseDirectFurnace.CoolingCircuits.Count + 1))
        End While

        While txtBaseNbCoolingCircuit.Value < mobjBaseDirectFurnace.CoolingCircuits.Count
            mobjBaseDirectFurnace.CoolingCircuits.RemoveAt(mobjBaseDirectFurnace.CoolingCircuits.Count - 1)
        End While

        ' Refresh comes before BaseEquipmentChanged, as in every handler in this file.
        Call RefreshBase()

        Call BaseEquipmentChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Applies the same resize to the Proposed furnace's cooling circuits, with one-based positions
    ''' for new circuits.
    ''' </summary>
    Private Sub ProposedNbCoolingCircuit_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If (mobjProposedDirectFurnace Is Nothing) Then Exit Sub

        If (mboolIsLoading) Then Exit Sub

        While txtProposedNbCoolingCircuit.Value > mobjProposedDirectFurnace.CoolingCircuits.Count
            ' With 0 circuits and a value of 2, this adds circuits built with 1 and then 2.
            mobjProposedDirectFurnace.CoolingCircuits.Add(New DirectFurnaceCoolingCircuit(mobjProposedDirectFurnace.CoolingCircuits.Count + 1))
        End While

        While txtProposedNbCoolingCircuit.Value < mobjProposedDirectFurnace.CoolingCircuits.Count
            mobjProposedDirectFurnace.CoolingCircuits.RemoveAt(mobjProposedDirectFurnace.CoolingCircuits.Count - 1)
        End While

        Call RefreshProposed()

        Call ProposedEquipmentChanged(sender, e)

    End Sub

#End Region

#Region "Opening"

    ''' <summary>
    ''' Resizes the Base openings list. New DirectFurnaceOpening items get Count + 1: with 3
    ''' openings, the next gets 4.
    ''' </summary>
    Private Sub txtBaseNbOpening_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If (mobjBaseDirectFurnace Is Nothing) Then Exit Sub
        If (mboolIsLoading) Then Exit Sub

        While txtBaseNbOpening.Value > mobjBaseDirectFurnace.Openings.Count
            mobjBaseDirectFurnace.Openings.Add(New DirectFurnaceOpening(mobjBaseDirectFurnace.Openings.Count + 1))
        End While

        ' Removes from the tail, so the remaining openings keep their positions and data.
        While txtBaseNbOpening.Value < mobjBaseDirectFurnace.Openings.Count
            mobjBaseDirectFurnace.Openings.RemoveAt(mobjBaseDirectFurnace.Openings.Count - 1)
        End While

        Call RefreshBase()

        Call BaseEquipmentChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Applies the same opening resize to the Proposed furnace, then refreshes and notifies the
    ''' Proposed side only.
    ''' </summary>
    Private Sub txtProposedNbOpening_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If (mobjProposedDirectFurnace Is Nothing) Then Exit Sub
        If (mboolIsLoading) Then Exit Sub

        While txtProposedNbOpening.Value > mobjProposedDirectFurnace.Openings.Count
            mobjProposedDirectFurnace.Openings.Add(New DirectFurnaceOpening(mobjProposedDirectFurnace.Openings.Count + 1))
        End While

        While txtProposedNbOpening.Value < mobjProposedDirectFurnace.Openings.Count
            mobjProposedDirectFurnace.Openings.RemoveAt(mobjProposedDirectFurnace.Openings.Count - 1)
        End While

        Call RefreshProposed()

        Call ProposedEquipmentChanged(sender, e)

    End Sub

#End Region

#Region "Stream1"

    ''' <summary>
    ''' Stores the furnace temperature unit. Every unit handler in this file follows the same steps:
    ''' exit if loading, set the flag, read the unit, store it, clear the flag, then refresh and
    ''' notify each furnace that exists.
    ''' </summary>
    Private Sub FurnaceTemperature_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If mboolIsLoading Then Exit Sub

        ' While the flag is True, any handler in this file raised during the store below returns
        ' at its guard, so no count or unit handler runs in the middle of it.
        mboolIsLoading = True

        ' A combo box with no selection yields Nothing, and the next line then falls back to
        ' Temperature.Unit.BaseUnit.
        Dim unit = CType(UcCoolFurnaceTemperature.ComboBox1.SelectedItem, Temperature.Unit)
        If unit Is Nothing Then unit = Temperature.Unit.BaseUnit


        ' The unit is kept by the controller under the FurnaceTemperature key, not on either
        ' furnace object, so Base and Proposed share it.
        mobjController.SetDirectFurnaceUnits(enumDirectFurnace.FurnaceTemperature, unit)
        ' The flag is cleared before the refresh and notify calls, so those calls run as normal
        ' edits rather than as loading.
        mboolIsLoading = False
        ' Each side is refreshed and notified only if its furnace exists, so a form with just a
        ' Base furnace still records the unit.
        If mobjBaseDirectFurnace IsNot Nothing Then
            Call RefreshBase()
            Call BaseEquipmentChanged(sender, e)
        End If

        If mobjProposedDirectFurnace IsNot Nothing Then
            Call RefreshProposed()
            Call ProposedEquipmentChanged(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Stores the air injection temperature unit with the same steps, and falls back to
    ''' Temperature.Unit.BaseUnit when nothing is selected.
    ''' </summary>
    Private Sub AirInjectionTemperature_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If mboolIsLoading Then Exit Sub

        mboolIsLoading = True

        Dim unit = CType(UcCoolAirInjectionTemperature.ComboBox1.SelectedItem, Temperature.Unit)
        If unit Is Nothing Then unit = Temperature.Unit.BaseUnit


        mobjController.SetDirectFurnaceUnits(enumDirectFurnace.AirInjectionTemperature, unit)
        mboolIsLoading = False
        If mobjBaseDirectFurnace IsNot Nothing Then
            Call RefreshBase()
            Call BaseEquipmentChanged(sender, e)
        End If

        If mobjProposedDirectFurnace IsNot Nothing Then
            Call RefreshProposed()
            Call ProposedEquipmentChanged(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Stores the absolute humidity unit directly with UnitManager.SetUnitFor, keyed by
    ''' BaseEquipmentType.DIRECTFURNANCE and AirInjectionAbsoluteHumidity. It then rebuilds the
    ''' stored humidity values in the new unit.
    ''' </summary>
    Private Sub AirInjectionAbsoluteHumidity_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If (mboolIsLoading) Then Exit Sub

        mboolIsLoading = True

        Dim unit As AirSteam.Units.Humidity.Unit = CType(UcCoolAirInjectionAbsoluteHumidity.ComboBox1.SelectedItem, AirSteam.Units.Humidity.Unit)
        ' With no selection, the humidity base unit is used.
        If (unit Is Nothing) Then unit = AirSteam.Units.Humidity.Unit.BaseUnit

        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.AirInjectionAbsoluteHumidity, unit)

        mboolIsLoading = False

        ' The flag has just been cleared, and the update method sets it again and clears it on its
        ' own. The update method also raises both equipment-changed notifications, so this handler
        ' does not call them itself.
        UpdateAirInjectionHumidityUnit(unit)

        ' Refreshing after the conversion shows each side's humidity in the new unit.
        If (mobjBaseDirectFurnace IsNot Nothing) Then Call RefreshBase()
        If (mobjProposedDirectFurnace IsNot Nothing) Then Call RefreshProposed()

    End Sub

    ''' <summary>
    ''' Public. Rebuilds each present furnace's AirInjectionAbsoluteHumidity from its own value read
    ''' in the given unit, together with that unit and the same side's AirInjectionTemperature. It
    ''' shows the number in the matching text box and raises that side's changed notification.
    ''' </summary>
    Public Sub UpdateAirInjectionHumidityUnit(ByVal Value As AirSteam.Units.Humidity.Unit)


        ' Holding the flag True makes the guarded handlers in this file return at once while the
        ' models and text boxes are rewritten.
        mboolIsLoading = True

        If mobjBaseDirectFurnace IsNot Nothing Then
            ' The value passed in is the old humidity read in the new unit, so the rebuilt object
            ' carries that number along with the new unit.
            mobjBaseDirectFurnace.AirInjectionAbsoluteHumidity = New AirSteam.Units.Humidity(mobjBaseDirectFurnace.AirInjectionAbsoluteHumidity.Value(Value), Value, mobjBaseDirectFurnace.AirInjectionTemperature)
            ' FormatNumber with 2 digits rounds and groups according to the current culture. For
            ' example, 1234.567 shows as 1,234.57 under en-US settings, and 0.004 shows as 0.00.
            Me.txtBaseAirInjectionAbsoluteHumidity.Text = FormatNumber(mobjBaseDirectFurnace.AirInjectionAbsoluteHumidity.Value(Value), 2)

            ' Raised while the flag is still True, with Me as the sender and no event args.
            Call BaseEquipmentChanged(Me, Nothing)
        End If

        If mobjProposedDirectFurnace IsNot Nothing Then
            ' The Proposed furnace gets the same rebuild, using its own air injection temperature.
            mobjProposedDirectFurnace.AirInjectionAbsoluteHumidity = New AirSteam.Units.Humidity(mobjProposedDirectFurnace.AirInjectionAbsoluteHumidity.Value(Value), Value, mobjProposedDirectFurnace.AirInjectionTemperature)
            Me.txtProposedAirInjectionAbsoluteHumidity.Text = FormatNumber(mobjProposedDirectFurnace.AirInjectionAbsoluteHumidity.Value(Value), 2)
            Call ProposedEquipmentChanged(Me, Nothing)
        End If

        ' Cleared here whatever the flag held on entry, so a caller that had it True finds it
        ' False afterwards.
        mboolIsLoading = False

    End Sub

    ''' <summary>
    ''' Stores the air injection flow rate unit as a MassFlow unit. An empty selection falls back to
    ''' the mass-flow base unit.
    ''' </summary>
    Private Sub AirInjectionFlowrate_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub

        mboolIsLoading = True

        Dim unit = CType(UcCoolAirInjectionFlowrate.ComboBox1.SelectedItem, MassFlow.Unit)
        If unit Is Nothing Then unit = MassFlow.Unit.BaseUnit

        mobjController.SetDirectFurnaceUnits(enumDirectFurnace.AirInjectionFlowrate, unit)

        mboolIsLoading = False

        If mobjBaseDirectFurnace IsNot Nothing Then
            Call RefreshBase()
            Call BaseEquipmentChanged(sender, e)
        End If

        If mobjProposedDirectFurnace IsNot Nothing Then
            Call RefreshProposed()
            Call ProposedEquipmentChanged(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Stores the O2 injection temperature unit under its own key, separate from the air injection
    ''' and furnace temperature keys.
    ''' </summary>
    Private Sub O2InjectionTemperature_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub

        mboolIsLoading = True

        Dim unit = CType(UcCoolO2InjectionTemperature.ComboBox1.SelectedItem, Temperature.Unit)
        If unit Is Nothing Then unit = Temperature.Unit.BaseUnit

        mobjController.SetDirectFurnaceUnits(enumDirectFurnace.O2InjectionTemperature, unit)

        mboolIsLoading = False

        If mobjBaseDirectFurnace IsNot Nothing Then
            Call RefreshBase()
            Call BaseEquipmentChanged(sender, e)
        End If

        If mobjProposedDirectFurnace IsNot Nothing Then
            Call RefreshProposed()
            Call ProposedEquipmentChanged(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Stores the O2 injection flow rate unit as a MassFlow unit, with the same steps as the air
    ''' flow rate handler.
    ''' </summary>
    Private Sub O2InjectionFlowrate_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub

        mboolIsLoading = True

        Dim unit = CType(UcCoolO2InjectionFlowrate.ComboBox1.SelectedItem, MassFlow.Unit)
        If unit Is Nothing Then unit = MassFlow.Unit.BaseUnit

        mobjController.SetDirectFurnaceUnits(enumDirectFurnace.O2InjectionFlowrate, unit)

        mboolIsLoading = False

        If mobjBaseDirectFurnace IsNot Nothing Then
            Call RefreshBase()
            Call BaseEquipmentChanged(sender, e)
        End If

        If mobjProposedDirectFurnace IsNot Nothing Then
            Call RefreshProposed()
            Call ProposedEquipmentChanged(sender, e)
        End If
    End Sub

#End Region

#Region "Stream 3"


    ''' <summary>
    ''' Stores the fusing latent heat unit as a LatentHeat unit. The single controller key covers
    ''' both the Base and Proposed sides.
    ''' </summary>
    Private Sub FusingLatentHeat_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If mboolIsLoading Then Exit Sub

        mboolIsLoading = True

        Dim unit = CType(UcCoolFusingLatentHeat.ComboBox1.SelectedItem, LatentHeat.Unit)
        If unit Is Nothing Then unit = LatentHeat.Unit.BaseUnit

        mobjController.SetDirectFurnaceUnits(enumDirectFurnace.FusingLatentHeat, unit)

        mboolIsLoading = False

        If mobjBaseDirectFurnace IsNot Nothing Then
            Call RefreshBase()
            Call BaseEquipmentChanged(sender, e)
        End If

        If mobjProposedDirectFurnace IsNot Nothing Then
            Call RefreshProposed()
            Call ProposedEquipmentChanged(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Stores the fusing temperature unit, then refreshes and notifies each furnace that is
    ''' present.
    ''' </summary>
    Private Sub FusingTemperature_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If mboolIsLoading Then Exit Sub

        mboolIsLoading = True

        Dim unit = CType(UcCoolFusingTemperature.ComboBox1.SelectedItem, Temperature.Unit)
        If unit Is Nothing Then unit = Temperature.Unit.BaseUnit


        mobjController.SetDirectFurnaceUnits(enumDirectFurnace.FusingTemperature, unit)

        mboolIsLoading = False

        If mobjBaseDirectFurnace IsNot Nothing Then
            Call RefreshBase()
            Call BaseEquipmentChanged(sender, e)
        End If

        If mobjProposedDirectFurnace IsNot Nothing Then
            Call RefreshProposed()
            Call ProposedEquipmentChanged(sender, e)
        End If
    End Sub

#End Region

#Region "Product"

    ''' <summary>
    ''' Stores the unit for the load flow rate coming in. Inlet and outlet have separate keys, so
    ''' each can show a different mass-flow unit.
    ''' </summary>
    Private Sub LoadFlowrateIn_Unitchanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub

        mboolIsLoading = True

        Dim unit = CType(UcCoolLoadFlowrateIn.ComboBox1.SelectedItem, MassFlow.Unit)
        If unit Is Nothing Then unit = MassFlow.Unit.BaseUnit

        mobjController.SetDirectFurnaceUnits(enumDirectFurnace.LoadFlowrateIn, unit)

        mboolIsLoading = False

        If mobjBaseDirectFurnace IsNot Nothing Then
            Call RefreshBase()
            Call BaseEquipmentChanged(sender, e)
        End If

        If mobjProposedDirectFurnace IsNot Nothing Then
            Call RefreshProposed()
            Call ProposedEquipmentChanged(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Stores the outlet load flow rate unit, independent of the inlet unit.
    ''' </summary>
    Private Sub LoadFlowrateOut_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub

        mboolIsLoading = True

        Dim unit = CType(UcCoolLoadFlowrateOut.ComboBox1.SelectedItem, MassFlow.Unit)
        If unit Is Nothing Then unit = MassFlow.Unit.BaseUnit


        mobjController.SetDirectFurnaceUnits(enumDirectFurnace.LoadFlowrateOut, unit)

        mboolIsLoading = False

        If mobjBaseDirectFurnace IsNot Nothing Then
            Call RefreshBase()
            Call BaseEquipmentChanged(sender, e)
        End If

        If mobjProposedDirectFurnace IsNot Nothing Then
            Call RefreshProposed()
            Call ProposedEquipmentChanged(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Stores the inlet temperature unit under TemperatureIn.
    ''' </summary>
    Private Sub TemperatureIn_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub

        mboolIsLoading = True

        Dim unit = CType(UcCoolTemperatureIn.ComboBox1.SelectedItem, Temperature.Unit)
        If unit Is Nothing Then unit = Temperature.Unit.BaseUnit


        mobjController.SetDirectFurnaceUnits(enumDirectFurnace.TemperatureIn, unit)

        mboolIsLoading = False

        If mobjBaseDirectFurnace IsNot Nothing Then
            Call RefreshBase()
            Call BaseEquipmentChanged(sender, e)
        End If

        If mobjProposedDirectFurnace IsNot Nothing Then
            Call RefreshProposed()
            Call ProposedEquipmentChanged(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Stores the outlet temperature unit under TemperatureOut.
    ''' </summary>
    Private Sub TemperatureOut_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub

        mboolIsLoading = True

        Dim unit = CType(UcCoolTemperatureOut.ComboBox1.SelectedItem, Temperature.Unit)
        If unit Is Nothing Then unit = Temperature.Unit.BaseUnit


        mobjController.SetDirectFurnaceUnits(enumDirectFurnace.TemperatureOut, unit)

        mboolIsLoading = False

        If mobjBaseDirectFurnace IsNot Nothing Then
            Call RefreshBase()
            Call BaseEquipmentChanged(sender, e)
        End If

        If mobjProposedDirectFurnace IsNot Nothing Then
            Call RefreshProposed()
            Call ProposedEquipmentChanged(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Stores the inlet humidity unit, read as a DryWet unit rather than the AirSteam humidity unit
    ''' used for air injection.
    ''' </summary>
    Private Sub HumidityIn_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub

        mboolIsLoading = True

        ' CType throws InvalidCastException if the selected item is a different reference type.
        ' Only Nothing falls back to DryWet.Unit.BaseUnit.
        Dim unit = CType(UcCoolHumidityIn.ComboBox1.SelectedItem, DryWet.Unit)
        If unit Is Nothing Then unit = DryWet.Unit.BaseUnit


        mobjController.SetDirectFurnaceUnits(enumDirectFurnace.HumidityIn, unit)

        mboolIsLoading = False

        If mobjBaseDirectFurnace IsNot Nothing Then
            Call RefreshBase()
            Call BaseEquipmentChanged(sender, e)
        End If

        If mobjProposedDirectFurnace IsNot Nothing Then
            Call RefreshProposed()
            Call ProposedEquipmentChanged(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Stores the outlet humidity unit as a DryWet unit.
    ''' </summary>
    Private Sub HumidityOut_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub

        mboolIsLoading = True

        Dim unit = CType(UcCoolHumidityOut.ComboBox1.SelectedItem, DryWet.Unit)
        If unit Is Nothing Then unit = DryWet.Unit.BaseUnit


        mobjController.SetDirectFurnaceUnits(enumDirectFurnace.HumidityOut, unit)

        mboolIsLoading = False

        If mobjBaseDirectFurnace IsNot Nothing Then
            Call RefreshBase()
            Call BaseEquipmentChanged(sender, e)
        End If

        If mobjProposedDirectFurnace IsNot Nothing Then
            Call RefreshProposed()
            Call ProposedEquipmentChanged(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Stores the inlet specific heat unit as a SpecificHeat unit.
    ''' </summary>
    Private Sub CpIn_Unitchanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub

        mboolIsLoading = True

        Dim unit = CType(UcCoolCpIn.ComboBox1.SelectedItem, SpecificHeat.Unit)
        If unit Is Nothing Then unit = SpecificHeat.Unit.BaseUnit

        mobjController.SetDirectFurnaceUnits(enumDirectFurnace.CpIn, unit)

        mboolIsLoading = False

        If mobjBaseDirectFurnace IsNot Nothing Then
            Call RefreshBase()
            Call BaseEquipmentChanged(sender, e)
        End If

        If mobjProposedDirectFurnace IsNot Nothing Then
            Call RefreshProposed()
            Call ProposedEquipmentChanged(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Stores the outlet specific heat unit, separate from the inlet one.
    ''' </summary>
    Private Sub CpOut_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub

        mboolIsLoading = True

        Dim unit = CType(UcCoolCpOut.ComboBox1.SelectedItem, SpecificHeat.Unit)
        If unit Is Nothing Then unit = SpecificHeat.Unit.BaseUnit

        mobjController.SetDirectFurnaceUnits(enumDirectFurnace.CpOut, unit)

        mboolIsLoading = False

        If mobjBaseDirectFurnace IsNot Nothing Then
            Call RefreshBase()
            Call BaseEquipmentChanged(sender, e)
        End If

        If mobjProposedDirectFurnace IsNot Nothing Then
            Call RefreshProposed()
            Call ProposedEquipmentChanged(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Stores the unit for the material's released energy, using the LatentHeat unit type, the same
    ''' type as the fusing latent heat.
    ''' </summary>
    Private Sub MaterialEnergyReleased_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub

        mboolIsLoading = True

        Dim unit = CType(UcCoolMaterialEnergyReleased.ComboBox1.SelectedItem, LatentHeat.Unit)
        If unit Is Nothing Then unit = LatentHeat.Unit.BaseUnit

        mobjController.SetDirectFurnaceUnits(enumDirectFurnace.MaterialEnergyReleased, unit)

        mboolIsLoading = False

        If mobjBaseDirectFurnace IsNot Nothing Then
            Call RefreshBase()
            Call BaseEquipmentChanged(sender, e)
        End If

        If mobjProposedDirectFurnace IsNot Nothing Then
            Call RefreshProposed()
            Call ProposedEquipmentChanged(sender, e)
        End If

    End Sub

#End Region

#Region "Additional Material"

    ''' <summary>
    ''' Reads the unit from whichever ucCoolCombobox raised the event rather than from a named
    ''' control, so this handler can serve several combo boxes. Every one of them writes to the
    ''' single AdditionalMaterialFusingLatentHeat key.
    ''' </summary>
    Private Sub AdditionalMaterialFusingLatentHeat_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If (mboolIsLoading) Then Exit Sub

        mboolIsLoading = True

        ' A sender of any other type ends the handler here, before any unit is stored or any side
        ' is refreshed.
        If TypeOf (sender) IsNot ucCoolCombobox Then Exit Sub

        Dim cb As ucCoolCombobox = CType(sender, ucCoolCombobox)
        Dim unit = CType(cb.ComboBox1.SelectedItem, LatentHeat.Unit)
        If unit Is Nothing Then unit = LatentHeat.Unit.BaseUnit


        mobjController.SetDirectFurnaceUnits(enumDirectFurnace.AdditionalMaterialFusingLatentHeat, unit)

        mboolIsLoading = False

        If mobjBaseDirectFurnace IsNot Nothing Then
            Call RefreshBase()
            Call BaseEquipmentChanged(sender, e)
        End If

        If mobjProposedDirectFurnace IsNot Nothing Then
            Call RefreshProposed()
            Call ProposedEquipmentChanged(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Does the same as the latent heat handler, for the additional material fusing temperature.
    ''' </summary>
    Private Sub AdditionalMaterialFusingTemperature_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If (mboolIsLoading) Then Exit Sub

        mboolIsLoading = True

        If TypeOf (sender) IsNot ucCoolCombobox Then Exit Sub

        Dim cb As ucCoolCombobox = CType(sender, ucCoolCombobox)
        Dim unit = CType(cb.ComboBox1.SelectedItem, Temperature.Unit)
        If unit Is Nothing Then unit = Temperature.Unit.BaseUnit


        mobjController.SetDirectFurnaceUnits(enumDirectFurnace.AdditionalMaterialFusingTemperature, unit)

        mboolIsLoading = False

        If mobjBaseDirectFurnace IsNot Nothing Then
            Call RefreshBase()
            Call BaseEquipmentChanged(sender, e)
        End If

        If mobjProposedDirectFurnace IsNot Nothing Then
            Call RefreshProposed()
            Call ProposedEquipmentChanged(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Stores the additional material flow rate unit from the sending combo box as a MassFlow unit.
    ''' </summary>
    Private Sub AdditionalMaterialFlowrate_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If mboolIsLoading Then Exit Sub

        mboolIsLoading = True

        If TypeOf (sender) IsNot ucCoolCombobox Then Exit Sub

        Dim cb As ucCoolCombobox = CType(sender, ucCoolCombobox)

        Dim unit = CType(cb.ComboBox1.SelectedItem, MassFlow.Unit)
        If unit Is Nothing Then unit = MassFlow.Unit.BaseUnit


        mobjController.SetDirectFurnaceUnits(enumDirectFurnace.AdditionalMaterialFlowrate, unit)

        mboolIsLoading = False

        If mobjBaseDirectFurnace IsNot Nothing Then
            Call RefreshBase()
            Call BaseEquipmentChanged(sender, e)
        End If

        If mobjProposedDirectFurnace IsNot Nothing Then
            Call RefreshProposed()
            Call ProposedEquipmentChanged(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Stores the additional material temperature unit from the sending combo box, then refreshes
    ''' and notifies each furnace that exists.
    ''' </summary>
    Private Sub AdditionalMaterialTemperature_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If mboolIsLoading Then Exit Sub

        mboolIsLoading = True

        If TypeOf (sender) IsNot ucCoolCombobox Then Exit Sub

        Dim cb As ucCoolCombobox = CType(sender, ucCoolCombobox)

        Dim unit = CType(cb.ComboBox1.SelectedItem, Temperature.Unit)
        If unit Is Nothing Then unit = Temperature.Unit.BaseUnit

        mobjController.SetDirectFurnaceUnits(enumDirectFurnace.AdditionalMaterialTemperature, unit)

        mboolIsLoading = False

        If mobjBaseDirectFurnace IsNot Nothing Then
            Call RefreshBase()

            Call BaseEquipmentChanged(sender, e)

        End If

        If mobjProposedDirectFurnace IsNot Nothing Then
            Call RefreshProposed()

            Call ProposedEquipmentChanged(sender, e)
        End If
    End Sub

#End Region

End Class
End Namespace
