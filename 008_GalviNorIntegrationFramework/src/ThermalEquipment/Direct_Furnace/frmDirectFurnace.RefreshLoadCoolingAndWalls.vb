' Fills the direct-furnace form from two furnace objects, the base one in mobjBaseDirectFurnace
' and the proposed one in mobjProposedDirectFurnace, covering material load, cooling circuits and
' walls. Each displayed quantity is converted into the unit currently selected in its unit
' control, and the quantity's base unit is used when nothing is selected. Cooling circuits are
' shown through ten fixed circuit controls: RefreshCoolingCircuitInformation picks which are
' visible from the larger of the two circuit counts, then calls per-slot base and proposed refresh
' methods. Those methods bind the circuit object and initialize the control with mobjController
' the first time it is reached. Wall data has one base refresher and one proposed refresher, and
' both share the same unit selectors and the single emissivity control.
#Region " Imports "

Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System.View
Imports GalviNor.Integration.Framework.Main_Form.Main_Form_IHM.View
Imports GalviNor.Integration.Framework.ThermalEquipment.Fuel.View
Imports GalviNor.Integration.Framework.ResourcesManager
Imports GalviNor.Physics.Combustion.ResourcesManager
Imports GalviNor.Physics.Refrigeration.ResourcesManager
Imports GalviNor.Util

Imports Northwoods.Go
Imports Northwoods.Go.Xml

Imports GalviNor.Units
Imports GalviNor.Combustion
Imports GalviNor.Integration.Framework.ThermalEquipment.Fuel
Imports GalviNor.Util.Options

#End Region

Namespace ThermalEquipment.Direct_Furnace

    Partial Public Class frmDirectFurnace
        Inherits System.Windows.Forms.Form
        Implements IBoilerForm(Of DirectFurnace), IForm, IMultiLangualForm, IHelpForm

#Region " Methods "

#Region " Refresh Information "

#Region " Material Heat Load "

        ''' <summary>
        ''' Shows the proposed furnace's material load. With no proposed furnace, the load text
        ''' boxes are blanked and the section is disabled. Otherwise every unit is resolved first,
        ''' and then each value is written as formatted text in that unit.
        ''' </summary>
        Private Sub RefreshProposedMaterialLoadInformation()
            If mobjProposedDirectFurnace Is Nothing Then
                txtProposedMaterialDescription.Text = ""
                txtProposedLoadFlowIn.Text = ""
                txtProposedLoadFlowOut.Text = ""
                txtProposedTemperatureIn.Text = ""
                txtProposedTemperatureOut.Text = ""
                txtProposedHumidityIn.Text = ""
                txtProposedHumidityOut.Text = ""
                txtProposedCpIn.Text = ""
                txtProposedCpOut.Text = ""
                txtProposedMaterialReactingPercentage.Text = ""
                txtProposedMaterialEnergyReleased.Text = ""
                txtProposedCOReleased.Text = ""
                txtProposedCO2Released.Text = ""
                txtProposedO2Released.Text = ""
                SetEnableProposedMaterial(False)
            Else
                SetEnableProposedMaterial(True)
                ' CType gives Nothing when the combo has no selected item, so each unit falls back
                ' to its BaseUnit and every Value call below receives a unit.
                Dim objEnthalpyFusingLatentHeatUnit As LatentHeat.Unit = CType(UcCoolFusingLatentHeat.ComboBox1.SelectedItem, LatentHeat.Unit)
                If objEnthalpyFusingLatentHeatUnit Is Nothing Then objEnthalpyFusingLatentHeatUnit = LatentHeat.Unit.BaseUnit
                Dim objTemperatureFusingUnit As Temperature.Unit = CType(UcCoolFusingTemperature.ComboBox1.SelectedItem, Temperature.Unit)
                If objTemperatureFusingUnit Is Nothing Then objTemperatureFusingUnit = Temperature.Unit.BaseUnit
                Dim objFlowLoadInUnit As MassFlow.Unit = CType(UcCoolLoadFlowrateIn.ComboBox1.SelectedItem, MassFlow.Unit)
                If objFlowLoadInUnit Is Nothing Then objFlowLoadInUnit = MassFlow.Unit.BaseUnit
                Dim objFlowLoadOutUnit As MassFlow.Unit = CType(UcCoolLoadFlowrateOut.ComboBox1.SelectedItem, MassFlow.Unit)
                If objFlowLoadOutUnit Is Nothing Then objFlowLoadOutUnit = MassFlow.Unit.BaseUnit
                Dim objTemperatureInUnit As Temperature.Unit = CType(UcCoolTemperatureIn.ComboBox1.SelectedItem, Temperature.Unit)
                If objTemperatureInUnit Is Nothing Then objTemperatureInUnit = Temperature.Unit.BaseUnit
                Dim objTemperatureOutUnit As Temperature.Unit = CType(UcCoolTemperatureOut.ComboBox1.SelectedItem, Temperature.Unit)
                If objTemperatureOutUnit Is Nothing Then objTemperatureOutUnit = Temperature.Unit.BaseUnit
                Dim objHumidityLoadInUnit As DryWet.Unit = CType(UcCoolHumidityIn.ComboBox1.SelectedItem, DryWet.Unit)
                If objHumidityLoadInUnit Is Nothing Then objHumidityLoadInUnit = DryWet.Unit.BaseUnit
                Dim objHumidityLoadOutUnit As DryWet.Unit = CType(UcCoolHumidityOut.ComboBox1.SelectedItem, DryWet.Unit)
                If objHumidityLoadOutUnit Is Nothing Then objHumidityLoadOutUnit = DryWet.Unit.BaseUnit
                Dim objCpInUnit As SpecificHeat.Unit = CType(UcCoolCpIn.ComboBox1.SelectedItem, SpecificHeat.Unit)
                If objCpInUnit Is Nothing Then objCpInUnit = SpecificHeat.Unit.BaseUnit
                Dim objCpOutUnit As SpecificHeat.Unit = CType(UcCoolCpOut.ComboBox1.SelectedItem, SpecificHeat.Unit)
                If objCpOutUnit Is Nothing Then objCpOutUnit = SpecificHeat.Unit.BaseUnit
                Dim objEnthalpyMaterialEnergyReleasedUnit As LatentHeat.Unit = CType(UcCoolMaterialEnergyReleased.ComboBox1.SelectedItem, LatentHeat.Unit)
                If objEnthalpyMaterialEnergyReleasedUnit Is Nothing Then objEnthalpyMaterialEnergyReleasedUnit = LatentHeat.Unit.BaseUnit

                txtProposedMaterialDescription.Text = mobjProposedDirectFurnace.MaterialDescription
                ' The combo is selected by the display string of the material type, so the string
                ' must match an item already in the combo's list.
                cboProposedMaterialType.SelectedItem = DirectFurnaceEnumFunctions.FurnaceMaterialTypeToString(mobjProposedDirectFurnace.MaterialType)
                ' The fusing checkbox is enabled only for Solid. Any other type disables the
                ' checkbox.
                chkProposedIsFusing.Enabled = (mobjProposedDirectFurnace.MaterialType = enumFurnaceMaterialType.Solid) '--> The material can fuse only if it is solid.
                ' This line writes to the model, not only to the screen. A liquid material has its
                ' IsFusing flag cleared before the checkbox is set, so the checkbox and the fusing
                ' fields show False. Only Liquid clears the flag; any other non-solid type keeps
                ' its stored value.
                If mobjProposedDirectFurnace.MaterialType = enumFurnaceMaterialType.Liquid Then mobjProposedDirectFurnace.IsFusing = False
                chkProposedIsFusing.Checked = mobjProposedDirectFurnace.IsFusing
                SetEnableProposedMaterialFusing(mobjProposedDirectFurnace.IsFusing)
                ' The latent heat and fusing temperature are shown only while fusing is on.
                ' Otherwise both boxes are blanked, so a stale value is not left behind when
                ' fusing is switched off.
                If mobjProposedDirectFurnace.IsFusing Then
                    ' The second argument to FormatNumber is 2 for most quantities and 0 for
                    ' temperatures, in this method and in the wall methods alike.
                    txtProposedFusingLatentHeat.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.FusingLatentHeat.Value(objEnthalpyFusingLatentHeatUnit), 2)
                    txtProposedFusingTemperature.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.FusingTemperature.Value(objTemperatureFusingUnit), 0)
                Else
                    txtProposedFusingLatentHeat.Text = ""
                    txtProposedFusingTemperature.Text = ""
                End If

                ' Inlet and outlet flow, temperature, humidity and Cp each have their own unit
                ' selector, so the inlet and outlet values can be shown in different units.
                txtProposedLoadFlowIn.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.FlowLoadIn.Value(objFlowLoadInUnit), 2)
                txtProposedLoadFlowOut.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.FlowLoadOut.Value(objFlowLoadOutUnit), 2)
                txtProposedTemperatureIn.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.TemperatureIn.Value(objTemperatureInUnit), 0)
                txtProposedTemperatureOut.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.TemperatureOut.Value(objTemperatureOutUnit), 0)

                txtProposedHumidityIn.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.HumidityIn.Value(objHumidityLoadInUnit), 2)
                txtProposedHumidityOut.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.HumidityOut.Value(objHumidityLoadOutUnit), 2)

                txtProposedCpIn.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.CpIn.Value(objCpInUnit), 2)
                txtProposedCpOut.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.CpOut.Value(objCpOutUnit), 2)

                ' The reacting percentage and the CO, CO2 and O2 released values are formatted as
                ' plain numbers, with no unit conversion.
                txtProposedMaterialReactingPercentage.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.MaterialPercentageReacting, 2)
                txtProposedMaterialEnergyReleased.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.MaterialEnergyReleased.Value(objEnthalpyMaterialEnergyReleasedUnit), 2)
                txtProposedCOReleased.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.COReleased, 2)
                txtProposedCO2Released.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.CO2Released, 2)
                txtProposedO2Released.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.O2Released, 2)

                ' The energy-exchanged fields are enabled only when the reacting percentage is
                ' strictly above zero. For example, 0 disables them and 0.5 enables them. This
                ' check runs after the fields are filled, so their text is set even when they end
                ' up disabled.
                SetEnableProposedEnergyExchanged(mobjProposedDirectFurnace.MaterialPercentageReacting > 0D)

            End If
        End Sub

#End Region '--> Material Heat Load.

#Region " Cooling Circuit Information "

        ''' <summary>
        ''' Shows up to ten cooling-circuit controls, one slot for each circuit index. Slot n is
        ''' visible when either furnace has at least n circuits. Each side of slot n is refreshed
        ''' and enabled only if that furnace has at least n circuits of its own. Circuits beyond the
        ''' tenth are never shown.
        ''' </summary>
        Private Sub RefreshCoolingCircuitInformation()
            ' The flag is True throughout this method. It is read only when deciding whether the
            ' collapsible panel stays visible.
            Dim blnIsLoading As Boolean = True

            ' The counts default to 0 when a furnace is missing, so the comparisons below can
            ' treat a missing furnace as a furnace with no circuits.
            Dim intBaseNbCoolingCircuits As Integer = 0
            If mobjBaseDirectFurnace IsNot Nothing Then intBaseNbCoolingCircuits = mobjBaseDirectFurnace.CoolingCircuits.Count
            Dim intProposedNbCoolingCircuits As Integer = 0
            If mobjProposedDirectFurnace IsNot Nothing Then intProposedNbCoolingCircuits = mobjProposedDirectFurnace.CoolingCircuits.Count

            ' A missing furnace also disables its circuit-count box, so the user cannot add
            ' circuits to a side that does not exist.
            If mobjBaseDirectFurnace Is Nothing Then
                txtBaseNbCoolingCircuit.Enabled = False
                intBaseNbCoolingCircuits = 0
            Else
                txtBaseNbCoolingCircuit.Enabled = True
            End If
            If mobjProposedDirectFurnace Is Nothing Then
                txtProposedNbCoolingCircuit.Enabled = False
                intProposedNbCoolingCircuits = 0
            Else
                txtProposedNbCoolingCircuit.Enabled = True
            End If

            ' Visibility follows the larger count, and each side's enabling follows its own count.
            ' For example, with base 3 and proposed 1, the maximum is 3. Slot 1 has both sides
            ' enabled, slots 2 and 3 have only the base side enabled, and slots 4 to 10 are
            ' hidden.
            Dim intMaxNbCoolingCircuits As Integer = Math.Max(intBaseNbCoolingCircuits, intProposedNbCoolingCircuits)
            ' The count boxes are written before any slot is refreshed, so they show the counts
            ' even when every slot ends up hidden.
            txtBaseNbCoolingCircuit.Value = intBaseNbCoolingCircuits
            txtProposedNbCoolingCircuit.Value = intProposedNbCoolingCircuits
            ' Slot 1 and the collapsible panel are shown when either side has at least one
            ' circuit.
            If intMaxNbCoolingCircuits > 0 Then
                UcCoolingCircuit1.Visible = True
                UcCollapsiblePanelCoolingCircuit.Visible = True

                ' A side with no circuit at this index is disabled but not refreshed. Its control
                ' therefore keeps whatever object it was last bound to.
                If intBaseNbCoolingCircuits > 0 Then
                    RefreshBaseCoolingCircuit1Information()
                    UcCoolingCircuit1.EnableBase = True
                Else
                    UcCoolingCircuit1.EnableBase = False
                End If

                If intProposedNbCoolingCircuits > 0 Then
                    RefreshProposedCoolingCircuit1Information()
                    UcCoolingCircuit1.EnableProposed = True
                Else
                    UcCoolingCircuit1.EnableProposed = False
                End If
            End If
            ' With no circuits on either side, slot 1 is hidden. The panel's visibility is set
            ' from blnIsLoading, which is True here, so the panel stays shown and the count boxes
            ' inside it remain reachable.
            If intMaxNbCoolingCircuits < 1 Then
                UcCoolingCircuit1.Visible = False
                UcCollapsiblePanelCoolingCircuit.Visible = blnIsLoading
            End If
            ' Slot 2 uses the same pattern as slot 1, one index higher. It is shown when the
            ' maximum exceeds 1, and each side is refreshed when its own count exceeds 1.
            If intMaxNbCoolingCircuits > 1 Then
                UcCoolingCircuit2.Visible = True

                If intBaseNbCoolingCircuits > 1 Then
                    RefreshBaseCoolingCircuit2Information()
                    UcCoolingCircuit2.EnableBase = True
                Else
                    UcCoolingCircuit2.EnableBase = False
                End If

                If intProposedNbCoolingCircuits > 1 Then
                    RefreshProposedCoolingCircuit2Information()
                    UcCoolingCircuit2.EnableProposed = True
                Else
                    UcCoolingCircuit2.EnableProposed = False
                End If
            End If
            ' Each slot has a "greater than n-1" check and a "less than n" check. Together they
            ' cover every maximum, so every call sets each slot's visibility either way.
            If intMaxNbCoolingCircuits < 2 Then UcCoolingCircuit2.Visible = False
            If intMaxNbCoolingCircuits > 2 Then
                UcCoolingCircuit3.Visible = True

                If intBaseNbCoolingCircuits > 2 Then
                    RefreshBaseCoolingCircuit3Information()
                    UcCoolingCircuit3.EnableBase = True
                Else
                    UcCoolingCircuit3.EnableBase = False
                End If

                If intProposedNbCoolingCircuits > 2 Then
                    RefreshProposedCoolingCircuit3Information()
                    UcCoolingCircuit3.EnableProposed = True
                Else
                    UcCoolingCircuit3.EnableProposed = False
                End If
            End If
            ' When the maximum drops, for example from 5 to 2 after circuits are removed, these
            ' checks hide the trailing slots that were shown before.
            If intMaxNbCoolingCircuits < 3 Then UcCoolingCircuit3.Visible = False
            If intMaxNbCoolingCircuits > 3 Then
                UcCoolingCircuit4.Visible = True

                If intBaseNbCoolingCircuits > 3 Then
                    RefreshBaseCoolingCircuit4Information()
                    UcCoolingCircuit4.EnableBase = True
                Else
                    UcCoolingCircuit4.EnableBase = False
                End If

                If intProposedNbCoolingCircuits > 3 Then
                    RefreshProposedCoolingCircuit4Information()
                    UcCoolingCircuit4.EnableProposed = True
                Else
                    UcCoolingCircuit4.EnableProposed = False
                End If
            End If
            If intMaxNbCoolingCircuits < 4 Then UcCoolingCircuit4.Visible = False
            If intMaxNbCoolingCircuits > 4 Then
                UcCoolingCircuit5.Visible = True

                If intBaseNbCoolingCircuits > 4 Then
                    RefreshBaseCoolingCircuit5Information()
                    UcCoolingCircuit5.EnableBase = True
                Else
                    UcCoolingCircuit5.EnableBase = False
                End If

                If intProposedNbCoolingCircuits > 4 Then
                    RefreshProposedCoolingCircuit5Information()
                    UcCoolingCircuit5.EnableProposed = True
                Else
                    UcCoolingCircuit5.EnableProposed = False
                End If
            End If
            If intMaxNbCoolingCircuits < 5 Then UcCoolingCircuit5.Visible = False

            ' Slots 6 to 10 repeat the pattern with thresholds 5 to 9. The threshold is always one
            ' less than the slot number, and it matches the zero-based collection index the slot
            ' binds to.
            If intMaxNbCoolingCircuits > 5 Then
                UcCoolingCircuit6.Visible = True

                If intBaseNbCoolingCircuits > 5 Then
                    RefreshBaseCoolingCircuit6Information()
                    UcCoolingCircuit6.EnableBase = True
                Else
                    UcCoolingCircuit6.EnableBase = False
                End If

                If intProposedNbCoolingCircuits > 5 Then
                    RefreshProposedCoolingCircuit6Information()
                    UcCoolingCircuit6.EnableProposed = True
                Else
                    UcCoolingCircuit6.EnableProposed = False
                End If
            End If
            If intMaxNbCoolingCircuits < 6 Then UcCoolingCircuit6.Visible = False

            If intMaxNbCoolingCircuits > 6 Then
                UcCoolingCircuit7.Visible = True

                If intBaseNbCoolingCircuits > 6 Then
                    RefreshBaseCoolingCircuit7Information()
                    UcCoolingCircuit7.EnableBase = True
                Else
                    UcCoolingCircuit7.EnableBase = False
                End If

                If intProposedNbCoolingCircuits > 6 Then
                    RefreshProposedCoolingCircuit7Information()
                    UcCoolingCircuit7.EnableProposed = True
                Else
                    UcCoolingCircuit7.EnableProposed = False
                End If
            End If
            If intMaxNbCoolingCircuits < 7 Then UcCoolingCircuit7.Visible = False

            If intMaxNbCoolingCircuits > 7 Then
                UcCoolingCircuit8.Visible = True

                If intBaseNbCoolingCircuits > 7 Then
                    RefreshBaseCoolingCircuit8Information()
                    UcCoolingCircuit8.EnableBase = True
                Else
                    UcCoolingCircuit8.EnableBase = False
                End If

                If intProposedNbCoolingCircuits > 7 Then
                    RefreshProposedCoolingCircuit8Information()
                    UcCoolingCircuit8.EnableProposed = True
                Else
                    UcCoolingCircuit8.EnableProposed = False
                End If
            End If
            If intMaxNbCoolingCircuits < 8 Then UcCoolingCircuit8.Visible = False

            If intMaxNbCoolingCircuits > 8 Then
                UcCoolingCircuit9.Visible = True

                If intBaseNbCoolingCircuits > 8 Then
                    RefreshBaseCoolingCircuit9Information()
                    UcCoolingCircuit9.EnableBase = True
                Else
                    UcCoolingCircuit9.EnableBase = False
                End If

                If intProposedNbCoolingCircuits > 8 Then
                    RefreshProposedCoolingCircuit9Information()
                    UcCoolingCircuit9.EnableProposed = True
                Else
                    UcCoolingCircuit9.EnableProposed = False
                End If
            End If
            If intMaxNbCoolingCircuits < 9 Then UcCoolingCircuit9.Visible = False

            If intMaxNbCoolingCircuits > 9 Then
                UcCoolingCircuit10.Visible = True

                If intBaseNbCoolingCircuits > 9 Then
                    RefreshBaseCoolingCircuit10Information()
                    UcCoolingCircuit10.EnableBase = True
                Else
                    UcCoolingCircuit10.EnableBase = False
                End If

                If intProposedNbCoolingCircuits > 9 Then
                    RefreshProposedCoolingCircuit10Information()
                    UcCoolingCircuit10.EnableProposed = True
                Else
                    UcCoolingCircuit10.EnableProposed = False
                End If
            End If
            ' Slot 10 is the last one. A furnace with more than ten circuits has the extra
            ' circuits counted in the count box, but they are never displayed.
            If intMaxNbCoolingCircuits < 10 Then UcCoolingCircuit10.Visible = False

        End Sub

#Region " Base "

        ''' <summary>
        ''' Binds base circuit 0 to slot 1 and redraws that slot's base side. The count check guards
        ''' the index even though the caller already checked it, so the method can also be called
        ''' directly.
        ''' </summary>
        Private Sub RefreshBaseCoolingCircuit1Information()
            If mobjBaseDirectFurnace Is Nothing Then Exit Sub
            If mobjBaseDirectFurnace.CoolingCircuits.Count > 0 Then
                UcCoolingCircuit1.Base = mobjBaseDirectFurnace.CoolingCircuits(0)
            End If
            ' The control is initialized only once, with the shared controller and its zero-based
            ' circuit index. Whichever of the base or proposed refresh reaches the slot first
            ' performs this step.
            If UcCoolingCircuit1.Controller Is Nothing Then UcCoolingCircuit1.Initialize(mobjController, 0)
            ' RefreshBase runs on every call, including when no circuit was bound just above. In
            ' that case it redraws the object from an earlier assignment, if there is one.
            UcCoolingCircuit1.RefreshBase()
        End Sub

        ''' <summary>
        ''' Slot 2 binds index 1. The index passed to Initialize must equal the collection index, so
        ''' the control and the circuit refer to the same position.
        ''' </summary>
        Private Sub RefreshBaseCoolingCircuit2Information()
            If mobjBaseDirectFurnace Is Nothing Then Exit Sub
            If mobjBaseDirectFurnace.CoolingCircuits.Count > 1 Then
                UcCoolingCircuit2.Base = mobjBaseDirectFurnace.CoolingCircuits(1)
            End If
            If UcCoolingCircuit2.Controller Is Nothing Then UcCoolingCircuit2.Initialize(mobjController, 1)
            UcCoolingCircuit2.RefreshBase()
        End Sub

        Private Sub RefreshBaseCoolingCircuit3Information()
            If mobjBaseDirectFurnace Is Nothing Then Exit Sub
            If mobjBaseDirectFurnace.CoolingCircuits.Count > 2 Then
                UcCoolingCircuit3.Base = mobjBaseDirectFurnace.CoolingCircuits(2)
            End If
            If UcCoolingCircuit3.Controller Is Nothing Then UcCoolingCircuit3.Initialize(mobjController, 2)
            UcCoolingCircuit3.RefreshBase()
        End Sub

        Private Sub RefreshBaseCoolingCircuit4Information()
            If mobjBaseDirectFurnace Is Nothing Then Exit Sub
            If mobjBaseDirectFurnace.CoolingCircuits.Count > 3 Then
                UcCoolingCircuit4.Base = mobjBaseDirectFurnace.CoolingCircuits(3)
            End If
            If UcCoolingCircuit4.Controller Is Nothing Then UcCoolingCircuit4.Initialize(mobjController, 3)
            UcCoolingCircuit4.RefreshBase()
        End Sub

        Private Sub RefreshBaseCoolingCircuit5Information()
            If mobjBaseDirectFurnace Is Nothing Then Exit Sub
            If mobjBaseDirectFurnace.CoolingCircuits.Count > 4 Then
                UcCoolingCircuit5.Base = mobjBaseDirectFurnace.CoolingCircuits(4)
            End If
            If UcCoolingCircuit5.Controller Is Nothing Then UcCoolingCircuit5.Initialize(mobjController, 4)
            UcCoolingCircuit5.RefreshBase()
        End Sub

        ''' <summary>
        ''' Slot 6 binds base index 5 and otherwise follows the same steps as the other base slots.
        ''' </summary>
        Private Sub RefreshBaseCoolingCircuit6Information()
            If mobjBaseDirectFurnace Is Nothing Then Exit Sub
            If mobjBaseDirectFurnace Is Nothing Then Exit Sub
            If mobjBaseDirectFurnace.CoolingCircuits.Count > 5 Then
                UcCoolingCircuit6.Base = mobjBaseDirectFurnace.CoolingCircuits(5)
            End If
            If UcCoolingCircuit6.Controller Is Nothing Then UcCoolingCircuit6.Initialize(mobjController, 5)
            UcCoolingCircuit6.RefreshBase()
        End Sub

        Private Sub RefreshBaseCoolingCircuit7Information()
            If mobjBaseDirectFurnace Is Nothing Then Exit Sub
            If mobjBaseDirectFurnace.CoolingCircuits.Count > 6 Then
                UcCoolingCircuit7.Base = mobjBaseDirectFurnace.CoolingCircuits(6)
            End If
            If UcCoolingCircuit7.Controller Is Nothing Then UcCoolingCircuit7.Initialize(mobjController, 6)
            UcCoolingCircuit7.RefreshBase()
        End Sub

        Private Sub RefreshBaseCoolingCircuit8Information()
            If mobjBaseDirectFurnace Is Nothing Then Exit Sub
            If mobjBaseDirectFurnace.CoolingCircuits.Count > 7 Then
                UcCoolingCircuit8.Base = mobjBaseDirectFurnace.CoolingCircuits(7)
            End If
            If UcCoolingCircuit8.Controller Is Nothing Then UcCoolingCircuit8.Initialize(mobjController, 7)
            UcCoolingCircuit8.RefreshBase()
        End Sub

        Private Sub RefreshBaseCoolingCircuit9Information()
            If mobjBaseDirectFurnace Is Nothing Then Exit Sub
            If mobjBaseDirectFurnace.CoolingCircuits.Count > 8 Then
                UcCoolingCircuit9.Base = mobjBaseDirectFurnace.CoolingCircuits(8)
            End If
            If UcCoolingCircuit9.Controller Is Nothing Then UcCoolingCircuit9.Initialize(mobjController, 8)
            UcCoolingCircuit9.RefreshBase()
        End Sub

        ''' <summary>
        ''' Slot 10 binds index 9, the highest circuit position this form can show.
        ''' </summary>
        Private Sub RefreshBaseCoolingCircuit10Information()
            If mobjBaseDirectFurnace Is Nothing Then Exit Sub
            If mobjBaseDirectFurnace.CoolingCircuits.Count > 9 Then
                UcCoolingCircuit10.Base = mobjBaseDirectFurnace.CoolingCircuits(9)
            End If
            If UcCoolingCircuit10.Controller Is Nothing Then UcCoolingCircuit10.Initialize(mobjController, 9)
            UcCoolingCircuit10.RefreshBase()
        End Sub

#End Region '--> Base

#Region " Proposed "

        ''' <summary>
        ''' Mirrors the base version for the proposed side. It assigns Proposed and calls
        ''' RefreshProposed on the same slot control, so one control shows base circuit 0 and
        ''' proposed circuit 0 side by side.
        ''' </summary>
        Private Sub RefreshProposedCoolingCircuit1Information()
            If mobjProposedDirectFurnace Is Nothing Then Exit Sub
            If mobjProposedDirectFurnace.CoolingCircuits.Count > 0 Then
                UcCoolingCircuit1.Proposed = mobjProposedDirectFurnace.CoolingCircuits(0)
            End If
            ' The base and proposed sides share this Initialize guard and pass the same index. A
            ' slot is therefore set up the same way whichever side refreshes it first.
            If UcCoolingCircuit1.Controller Is Nothing Then UcCoolingCircuit1.Initialize(mobjController, 0)
            UcCoolingCircuit1.RefreshProposed()
        End Sub

        ''' <summary>
        ''' Slot 2 binds proposed index 1. The other proposed slots follow the same steps with
        ''' indices 2 to 9.
        ''' </summary>
        Private Sub RefreshProposedCoolingCircuit2Information()
            If mobjProposedDirectFurnace Is Nothing Then Exit Sub
            If mobjProposedDirectFurnace.CoolingCircuits.Count > 1 Then
                UcCoolingCircuit2.Proposed = mobjProposedDirectFurnace.CoolingCircuits(1)
            End If
            If UcCoolingCircuit2.Controller Is Nothing Then UcCoolingCircuit2.Initialize(mobjController, 1)
            UcCoolingCircuit2.RefreshProposed()
        End Sub

        Private Sub RefreshProposedCoolingCircuit3Information()
            If mobjProposedDirectFurnace Is Nothing Then Exit Sub
            If mobjProposedDirectFurnace.CoolingCircuits.Count > 2 Then
                UcCoolingCircuit3.Proposed = mobjProposedDirectFurnace.CoolingCircuits(2)
            End If
            If UcCoolingCircuit3.Controller Is Nothing Then UcCoolingCircuit3.Initialize(mobjController, 2)
            UcCoolingCircuit3.RefreshProposed()
        End Sub

        Private Sub RefreshProposedCoolingCircuit4Information()
            If mobjProposedDirectFurnace Is Nothing Then Exit Sub
            If mobjProposedDirectFurnace.CoolingCircuits.Count > 3 Then
                UcCoolingCircuit4.Proposed = mobjProposedDirectFurnace.CoolingCircuits(3)
            End If
            If UcCoolingCircuit4.Controller Is Nothing Then UcCoolingCircuit4.Initialize(mobjController, 3)
            UcCoolingCircuit4.RefreshProposed()
        End Sub

        Private Sub RefreshProposedCoolingCircuit5Information()
            If mobjProposedDirectFurnace Is Nothing Then Exit Sub
            If mobjProposedDirectFurnace.CoolingCircuits.Count > 4 Then
                UcCoolingCircuit5.Proposed = mobjProposedDirectFurnace.CoolingCircuits(4)
            End If
            If UcCoolingCircuit5.Controller Is Nothing Then UcCoolingCircuit5.Initialize(mobjController, 4)
            UcCoolingCircuit5.RefreshProposed()
        End Sub

        Private Sub RefreshProposedCoolingCircuit6Information()
            If mobjProposedDirectFurnace Is Nothing Then Exit Sub
            If mobjProposedDirectFurnace.CoolingCircuits.Count > 5 Then
                UcCoolingCircuit6.Proposed = mobjProposedDirectFurnace.CoolingCircuits(5)
            End If
            If UcCoolingCircuit6.Controller Is Nothing Then UcCoolingCircuit6.Initialize(mobjController, 5)
            UcCoolingCircuit6.RefreshProposed()
        End Sub

        Private Sub RefreshProposedCoolingCircuit7Information()
            If mobjProposedDirectFurnace Is Nothing Then Exit Sub
            If mobjProposedDirectFurnace.CoolingCircuits.Count > 6 Then
                UcCoolingCircuit7.Proposed = mobjProposedDirectFurnace.CoolingCircuits(6)
            End If
            If UcCoolingCircuit7.Controller Is Nothing Then UcCoolingCircuit7.Initialize(mobjController, 6)
            UcCoolingCircuit7.RefreshProposed()
        End Sub

        Private Sub RefreshProposedCoolingCircuit8Information()
            If mobjProposedDirectFurnace Is Nothing Then Exit Sub
            If mobjProposedDirectFurnace.CoolingCircuits.Count > 7 Then
                UcCoolingCircuit8.Proposed = mobjProposedDirectFurnace.CoolingCircuits(7)
            End If
            If UcCoolingCircuit8.Controller Is Nothing Then UcCoolingCircuit8.Initialize(mobjController, 7)
            UcCoolingCircuit8.RefreshProposed()
        End Sub

        Private Sub RefreshProposedCoolingCircuit9Information()
            If mobjProposedDirectFurnace Is Nothing Then Exit Sub
            If mobjProposedDirectFurnace.CoolingCircuits.Count > 8 Then
                UcCoolingCircuit9.Proposed = mobjProposedDirectFurnace.CoolingCircuits(8)
            End If
            If UcCoolingCircuit9.Controller Is Nothing Then UcCoolingCircuit9.Initialize(mobjController, 8)
            UcCoolingCircuit9.RefreshProposed()
        End Sub

        ''' <summary>
        ''' Slot 10 binds proposed index 9, matching the limit of ten slots used in
        ''' RefreshCoolingCircuitInformation.
        ''' </summary>
        Private Sub RefreshProposedCoolingCircuit10Information()
            If mobjProposedDirectFurnace Is Nothing Then Exit Sub
            If mobjProposedDirectFurnace.CoolingCircuits.Count > 9 Then
                UcCoolingCircuit10.Proposed = mobjProposedDirectFurnace.CoolingCircuits(9)
            End If
            If UcCoolingCircuit10.Controller Is Nothing Then UcCoolingCircuit10.Initialize(mobjController, 9)
            UcCoolingCircuit10.RefreshProposed()
        End Sub

#End Region '--> Proposed.

#End Region ' --> Cooling Circuit.

#Region " Walls "

#Region " Base "

        ''' <summary>
        ''' Shows the base walls. A missing base furnace, or one whose HasWalls is False, blanks the
        ''' three wall text boxes. The emissivity control is left as it was in that case.
        ''' </summary>
        Private Sub RefreshBaseWallsInformation()
            If mobjBaseDirectFurnace Is Nothing OrElse Not mobjBaseDirectFurnace.HasWalls Then
                txtBaseWallsCoveringSurface.Text = ""
                txtBaseWallsAverageTemperatureSurface.Text = ""
                txtBaseWallsAmbientTemperature.Text = ""
            Else
                ' These unit selectors are shared with the proposed walls refresher, so both
                ' columns always show the same units.
                Dim objSurfaceTotalUnit As Surface.Unit = CType(UcCoolWallsTotalAverageSurfaceUnit.ComboBox1.SelectedItem, Surface.Unit)
                If objSurfaceTotalUnit Is Nothing Then objSurfaceTotalUnit = Surface.Unit.Baseunit
                Dim objSurfaceAverageUnit As Temperature.Unit = CType(UcCoolWallsAverageTemperatureSurfaceUnit.ComboBox1.SelectedItem, Temperature.Unit)
                If objSurfaceAverageUnit Is Nothing Then objSurfaceAverageUnit = Temperature.Unit.BaseUnit
                Dim objAmbientTemperatureUnit As Temperature.Unit = CType(UcCoolWallsAmbientTemperatureUnit.ComboBox1.SelectedItem, Temperature.Unit)
                If objAmbientTemperatureUnit Is Nothing Then objAmbientTemperatureUnit = Temperature.Unit.BaseUnit

                ' The covering surface is passed 2 to FormatNumber, and the two temperatures are
                ' passed 0.
                txtBaseWallsCoveringSurface.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.WallsCoveringSurface.Value(objSurfaceTotalUnit), 2)
                txtBaseWallsAverageTemperatureSurface.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.WallsAverageTemperatureSurface.Value(objSurfaceAverageUnit), 0)
                txtBaseWallsAmbientTemperature.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.WallsAmbientTemperature.Value(objAmbientTemperatureUnit), 0)

                ' The shared emissivity control is initialized with the controller the first time
                ' either wall refresher reaches it.
                If UcEmissivityWall.Controller Is Nothing Then UcEmissivityWall.Initialize(mobjController)
                ' The three base values are assigned while IsLoading is True, and the flag is
                ' lowered before RefreshBase. The redraw therefore runs with the flag off. Moving
                ' RefreshBase above the reset would run it with the flag still raised.
                UcEmissivityWall.IsLoading = True
                UcEmissivityWall.BaseConvectionCoefficient = mobjBaseDirectFurnace.WallsConvectionCoefficient
                UcEmissivityWall.BaseMaterialEmissivity = mobjBaseDirectFurnace.WallsMaterialEmissivity
                UcEmissivityWall.BaseEmissivity = mobjBaseDirectFurnace.WallsEmissivity
                UcEmissivityWall.IsLoading = False
                ' Only the base side is redrawn here. The proposed values held by the control are
                ' not touched.
                UcEmissivityWall.RefreshBase()
            End If
        End Sub

#End Region '--> Base

#Region " Proposed "

        ''' <summary>
        ''' Mirrors the base walls refresher for the proposed furnace, using the same three unit
        ''' selectors and the same emissivity control.
        ''' </summary>
        Private Sub RefreshProposedWallInformation()
            ' A missing proposed furnace, or one without walls, blanks only the proposed wall
            ' boxes. The base column and the emissivity control stay as they were.
            If mobjProposedDirectFurnace Is Nothing OrElse Not mobjProposedDirectFurnace.HasWalls Then
                txtProposedWallsCoveringSurface.Text = ""
                txtProposedWallsAverageTemperatureSurface.Text = ""
                txtProposedWallsAmbientTemperature.Text = ""
            Else
                Dim objSurfaceTotalUnit As Surface.Unit = CType(UcCoolWallsTotalAverageSurfaceUnit.ComboBox1.SelectedItem, Surface.Unit)
                If objSurfaceTotalUnit Is Nothing Then objSurfaceTotalUnit = Surface.Unit.Baseunit
                Dim objSurfaceAverageUnit As Temperature.Unit = CType(UcCoolWallsAverageTemperatureSurfaceUnit.ComboBox1.SelectedItem, Temperature.Unit)
                If objSurfaceAverageUnit Is Nothing Then objSurfaceAverageUnit = Temperature.Unit.BaseUnit
                Dim objAmbientTemperatureUnit As Temperature.Unit = CType(UcCoolWallsAmbientTemperatureUnit.ComboBox1.SelectedItem, Temperature.Unit)
                If objAmbientTemperatureUnit Is Nothing Then objAmbientTemperatureUnit = Temperature.Unit.BaseUnit

                txtProposedWallsCoveringSurface.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.WallsCoveringSurface.Value(objSurfaceTotalUnit), 2)
                txtProposedWallsAverageTemperatureSurface.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.WallsAverageTemperatureSurface.Value(objSurfaceAverageUnit), 0)
                txtProposedWallsAmbientTemperature.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.WallsAmbientTemperature.Value(objAmbientTemperatureUnit), 0)

                ' The shared emissivity control gets the same one-time initialization here, so it
                ' works whichever walls refresher runs first.
                If UcEmissivityWall.Controller Is Nothing Then UcEmissivityWall.Initialize(mobjController)
                ' Only the Proposed properties are written, inside the same IsLoading
                ' raise-and-lower sequence as the base side, so the base values already in the
                ' control are kept.
                UcEmissivityWall.IsLoading = True
                UcEmissivityWall.ProposedConvectionCoefficient = mobjProposedDirectFurnace.WallsConvectionCoefficient
                UcEmissivityWall.ProposedMaterialEmissivity = mobjProposedDirectFurnace.WallsMaterialEmissivity
                UcEmissivityWall.ProposedEmissivity = mobjProposedDirectFurnace.WallsEmissivity
                UcEmissivityWall.IsLoading = False
                ' RefreshProposed redraws just the proposed side, after IsLoading has been
                ' lowered.
                UcEmissivityWall.RefreshProposed()
            End If
        End Sub

#End Region '--> Proposed.

#End Region '--> Walls

#End Region '--> Refresh Information.

#End Region '--> Methods.

    End Class

End Namespace
