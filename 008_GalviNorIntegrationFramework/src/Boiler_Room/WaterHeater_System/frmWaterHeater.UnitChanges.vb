' Keeps the water heater form's display units and result lines in step with what the user selects.
' Each unit-change handler reads the unit picked in one unit combo box, falls back to the base
' unit when nothing is selected, and stores it in the controller's unit manager under the
' water-heater equipment type and a field key. It then refreshes whichever of the base and
' proposed heaters exist. The shared mboolIsloading flag makes a handler return at once while
' another handler is inside its unit manager call. CalculateActualResults rebuilds the six result
' lines from both heaters, and the key handlers commit a value on Enter and block other non-digit
' keys.
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.Boiler_Room.BoilerCombustion_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Base_Equipment_System
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.UnitsSystem


Namespace Boiler_Room.WaterHeater_System
    Partial Public Class frmWaterHeater
        Inherits System.Windows.Forms.Form
#Region "Implements IHelpForm"

#End Region

#Region "Implements IForm"

        Implements IBoilerForm, IBoilerForm(Of WaterHeater), IBoilerForm(Of BoilerCombustion), IForm, IMultiLangualForm, IHelpForm

#End Region

#Region "Members"

#End Region

#Region "Property"

        ''' <summary>
        ''' The flow key and fallback unit depend on ContentType: water stores a volume-flow unit
        ''' under WaterFlow, and any other content stores a mass-flow unit under Flow. The selection
        ''' is cast only to the general AUnit, so either family of unit passes the cast.
        ''' </summary>
        Private Sub Flow_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
            If mboolIsloading Then
                Return
            End If
            ' Set before the unit manager call so that any unit-change event raised during the
            ' call hits the guard above and is ignored instead of writing a second unit.
            mboolIsloading = True
            Dim CurrentUnit = CType(ucCoolFlowUnit.ComboBox1.SelectedItem, Units.AUnit)
            If ContentType = enumWaterHeaterContentType.Water Then
                ' An empty combo box (SelectedItem is Nothing) still records a unit, the base
                ' volume-flow unit, so the manager never gets Nothing for this key.
                If CurrentUnit Is Nothing Then CurrentUnit = Units.AbstractVolumeFlow.Unit.BaseUnit
                mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.WATERHEATER, enumWaterHeater.WaterFlow, CurrentUnit)
            Else
                If CurrentUnit Is Nothing Then CurrentUnit = Units.MassFlow.Unit.BaseUnit
                mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.WATERHEATER, enumWaterHeater.Flow, CurrentUnit)
            End If
            ' Cleared before the refreshes, so handlers fired while RefreshBase or RefreshProposed
            ' runs are not suppressed.
            mboolIsloading = False
            ' Either heater may be Nothing, and each is refreshed only if it exists, so a form
            ' holding just a base heater refreshes only the base side.
            If mobjBaseWaterHeater IsNot Nothing Then
                RefreshBase()
            End If
            If mobjProposedWaterHeater IsNot Nothing Then
                RefreshProposed()
            End If
        End Sub
        ''' <summary>
        ''' Same pattern as the flow handler, but with one fixed key, FlowTemperatureIn. CType to
        ''' Temperature.Unit throws InvalidCastException if the combo box holds an item of another
        ''' type.
        ''' </summary>
        Private Sub TemperatureIn_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
            If mboolIsloading Then
                Return
            End If
            mboolIsloading = True
            Dim CurrentUnit = CType(ucCoolTemperatureInUnit.ComboBox1.SelectedItem, Units.Temperature.Unit)
            If CurrentUnit Is Nothing Then CurrentUnit = Units.Temperature.Unit.BaseUnit
            mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.WATERHEATER, enumWaterHeater.FlowTemperatureIn, CurrentUnit)
            mboolIsloading = False
            If mobjBaseWaterHeater IsNot Nothing Then
                RefreshBase()
            End If
            If mobjProposedWaterHeater IsNot Nothing Then
                RefreshProposed()
            End If
        End Sub

        ''' <summary>
        ''' Stores the outlet temperature unit under FlowTemperatureOut, with the base temperature
        ''' unit when nothing is selected.
        ''' </summary>
        Private Sub TemperatureOut_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
            If mboolIsloading Then
                Return
            End If
            mboolIsloading = True
            Dim CurrentUnit = CType(ucCoolTemperatureOutUnit.ComboBox1.SelectedItem, Units.Temperature.Unit)
            If CurrentUnit Is Nothing Then CurrentUnit = Units.Temperature.Unit.BaseUnit
            mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.WATERHEATER, enumWaterHeater.FlowTemperatureOut, CurrentUnit)
            mboolIsloading = False
            If mobjBaseWaterHeater IsNot Nothing Then
                RefreshBase()
            End If
            If mobjProposedWaterHeater IsNot Nothing Then
                RefreshProposed()
            End If
        End Sub

        ''' <summary>
        ''' Specific-heat counterpart for the inlet side, stored under FlowCpIn, with the base
        ''' specific-heat unit as the fallback.
        ''' </summary>
        Private Sub CpIn_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
            If mboolIsloading Then
                Return
            End If
            mboolIsloading = True
            Dim CurrentUnit = CType(ucCoolCpInUnit.ComboBox1.SelectedItem, Units.SpecificHeat.Unit)
            If CurrentUnit Is Nothing Then CurrentUnit = Units.SpecificHeat.Unit.BaseUnit
            mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.WATERHEATER, enumWaterHeater.FlowCpIn, CurrentUnit)
            mboolIsloading = False
            If mobjBaseWaterHeater IsNot Nothing Then
                RefreshBase()
            End If
            If mobjProposedWaterHeater IsNot Nothing Then
                RefreshProposed()
            End If
        End Sub

        ''' <summary>
        ''' Specific-heat unit for the outlet side, stored under FlowCpOut.
        ''' </summary>
        Private Sub CpOut_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
            If mboolIsloading Then
                Return
            End If
            mboolIsloading = True
            Dim CurrentUnit = CType(ucCoolCpOutUnit.ComboBox1.SelectedItem, Units.SpecificHeat.Unit)
            If CurrentUnit Is Nothing Then CurrentUnit = Units.SpecificHeat.Unit.BaseUnit
            mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.WATERHEATER, enumWaterHeater.FlowCpOut, CurrentUnit)
            mboolIsloading = False
            If mobjBaseWaterHeater IsNot Nothing Then
                RefreshBase()
            End If
            If mobjProposedWaterHeater IsNot Nothing Then
                RefreshProposed()
            End If
        End Sub

        ''' <summary>
        ''' Temperature unit for the final flue gas temperature, stored under
        ''' FluegasFinalTemperature.
        ''' </summary>
        Private Sub FlueGasFinalTemperature_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
            If mboolIsloading Then
                Return
            End If
            mboolIsloading = True
            Dim CurrentUnit = CType(ucCoolFlueGasFinalTemperatureUnit.ComboBox1.SelectedItem, Units.Temperature.Unit)
            If CurrentUnit Is Nothing Then CurrentUnit = Units.Temperature.Unit.BaseUnit
            mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.WATERHEATER, enumWaterHeater.FluegasFinalTemperature, CurrentUnit)
            mboolIsloading = False
            If mobjBaseWaterHeater IsNot Nothing Then
                RefreshBase()
            End If
            If mobjProposedWaterHeater IsNot Nothing Then
                RefreshProposed()
            End If
        End Sub

        ''' <summary>
        ''' Area unit for the radiation surface, stored under RadiationSurface, with the base
        ''' surface unit when nothing is selected.
        ''' </summary>
        Private Sub RadiationSurface_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
            If mboolIsloading Then
                Return
            End If
            mboolIsloading = True
            Dim CurrentUnit = CType(UcCoolRadiationsurfaceUnit.ComboBox1.SelectedItem, Units.Surface.Unit)
            If CurrentUnit Is Nothing Then CurrentUnit = Units.Surface.Unit.Baseunit
            mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.WATERHEATER, enumWaterHeater.RadiationSurface, CurrentUnit)
            mboolIsloading = False
            If mobjBaseWaterHeater IsNot Nothing Then
                RefreshBase()
            End If
            If mobjProposedWaterHeater IsNot Nothing Then
                RefreshProposed()
            End If
        End Sub

        ''' <summary>
        ''' Temperature unit for the radiation surface temperature, stored under
        ''' RadiationTemperature.
        ''' </summary>
        Private Sub RadiationSurfaceTemperature_Unitchanged(ByVal sender As Object, ByVal e As EventArgs)
            If mboolIsloading Then
                Return
            End If
            mboolIsloading = True
            Dim CurrentUnit = CType(UcCoolRadiationTemperatureUnit.ComboBox1.SelectedItem, Units.Temperature.Unit)
            If CurrentUnit Is Nothing Then CurrentUnit = Units.Temperature.Unit.BaseUnit
            mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.WATERHEATER, enumWaterHeater.RadiationTemperature, CurrentUnit)
            mboolIsloading = False
            If mobjBaseWaterHeater IsNot Nothing Then
                RefreshBase()
            End If
            If mobjProposedWaterHeater IsNot Nothing Then
                RefreshProposed()
            End If

        End Sub

        ''' <summary>
        ''' Temperature unit for the ambient temperature, stored under the AmbiantTemperature key as
        ''' that enum spells it.
        ''' </summary>
        Private Sub AmbientTemperature_Unitchanged(ByVal sender As Object, ByVal e As EventArgs)
            If mboolIsloading Then
                Return
            End If
            mboolIsloading = True
            Dim CurrentUnit = CType(UcCoolAmbientTemperatureUnit.ComboBox1.SelectedItem, Units.Temperature.Unit)
            If CurrentUnit Is Nothing Then CurrentUnit = Units.Temperature.Unit.BaseUnit
            mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.WATERHEATER, enumWaterHeater.AmbiantTemperature, CurrentUnit)
            mboolIsloading = False
            If mobjBaseWaterHeater IsNot Nothing Then
                RefreshBase()
            End If
            If mobjProposedWaterHeater IsNot Nothing Then
                RefreshProposed()
            End If

        End Sub

        ''' <summary>
        ''' Temperature unit for the combustion air temperature, stored under
        ''' CombustionAirTemperature.
        ''' </summary>
        Private Sub CombustionAirTemperature_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
            If mboolIsloading Then
                Return
            End If
            mboolIsloading = True
            Dim CurrentUnit = CType(UcCoolCombustionAirTemperatureUnit.ComboBox1.SelectedItem, Units.Temperature.Unit)
            If CurrentUnit Is Nothing Then CurrentUnit = Units.Temperature.Unit.BaseUnit
            mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.WATERHEATER, enumWaterHeater.CombustionAirTemperature, CurrentUnit)
            mboolIsloading = False
            If mobjBaseWaterHeater IsNot Nothing Then
                RefreshBase()
            End If
            If mobjProposedWaterHeater IsNot Nothing Then
                RefreshProposed()
            End If

        End Sub

        ''' <summary>
        ''' Gets the unit and its field key directly from a result line rather than from a combo
        ''' box. Unlike the other handlers it refreshes neither heater. The flag is still raised
        ''' around the call so the combo-box handlers ignore any events it triggers.
        ''' </summary>
        Private Sub LineNode_UnitChanged(Unit As Units.AUnit, Tag As Integer)
            ' A negative Tag means the line has no field key, so nothing is stored.
            If mobjController IsNot Nothing And Tag >= 0 Then
                mboolIsloading = True
                mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.WATERHEATER, Tag, Unit)
                mboolIsloading = False
            End If
        End Sub
        ''' <summary>
        ''' Computes results for the base heater (flag False) and the proposed heater (flag True),
        ''' then combines both sides into one set of line nodes, one node per result line.
        ''' </summary>
        Public Sub CalculateActualResults()
            Dim actualBase As structWaterHeaterActualResults = mobjController.WaterheaterCalculateActualResults(mobjBaseWaterHeater, False)
            Dim actualProposed As structWaterHeaterActualResults = mobjController.WaterheaterCalculateActualResults(mobjProposedWaterHeater, True)
            Dim actual As New structWaterHeaterLineNodes(actualBase, actualProposed, mobjController)
            ' If the new nodes equal the stored mstructResults, the method returns before touching
            ' any control, so an unchanged result causes no wait cursor and no relayout.
            If (mstructResults.Equals(actual)) Then
                Return
            End If
            ' The wait cursor is shown only once an update is certain and is reset at the end of
            ' the method.
            Me.Cursor = Cursors.WaitCursor

            ' Layout of all six lines is suspended before their nodes are swapped, so each line
            ' lays out once on resume instead of once per assignment.
            LineEfficiency.SuspendLayout()
            LineFuelConsumption.SuspendLayout()
            LineEnergyFlueGas.SuspendLayout()
            LineCO2Emissions.SuspendLayout()
            LineAnnualFuelCost.SuspendLayout()
            LineCondensate.SuspendLayout()
            LineEfficiency.Node = actual.Efficiency
            LineFuelConsumption.Node = actual.FuelConsumption
            LineEnergyFlueGas.Node = actual.TotalEnergyAvailable
            LineCO2Emissions.Node = actual.CO2Emission
            LineAnnualFuelCost.Node = actual.AnnualCost

            ' The condensate line gets its node and is shown by default. It is then hidden if
            ' either heater holds oil. For example, a water base with an oil proposal hides it,
            ' and two water heaters keep it visible.
            LineCondensate.Node = actual.Condensate
            LineCondensate.Visible = True
            If mobjBaseWaterHeater IsNot Nothing Then
                If mobjBaseWaterHeater.ContentType = enumWaterHeaterContentType.Oil Then
                    LineCondensate.Visible = False
                End If
            End If
            If mobjProposedWaterHeater IsNot Nothing Then
                If mobjProposedWaterHeater.ContentType = enumWaterHeaterContentType.Oil Then
                    LineCondensate.Visible = False
                End If
            End If

            ' ResumeLayout(True) runs the layout that was held back while the nodes changed, in
            ' the same order the lines were suspended.
            LineEfficiency.ResumeLayout(True)
            LineFuelConsumption.ResumeLayout(True)
            LineEnergyFlueGas.ResumeLayout(True)
            LineCO2Emissions.ResumeLayout(True)
            LineAnnualFuelCost.ResumeLayout(True)
            LineCondensate.ResumeLayout(True)
            Me.Cursor = Cursors.Default
        End Sub
        ''' <summary>
        ''' Enter is checked before digit filtering, so it is never blocked. It is marked handled so
        ''' the control does not also process it, it commits the base value through
        ''' BaseEquipmentChanged, and it moves focus forward among tab-stop controls, including
        ''' nested ones, wrapping at the end.
        ''' </summary>
        Private Sub BaseKey_Pressed(sender As Object, e As KeyPressEventArgs)
            If (e.KeyChar = ChrW(Keys.Enter)) Then
                e.Handled = True
                BaseEquipmentChanged(sender, e)
                If TypeOf sender Is Control Then
                    Dim ctrl As Control = CType(sender, Control)
                    SelectNextControl(ctrl, True, True, True, True)
                End If
            ElseIf Not IsValidDigit(e.KeyChar) Then
                e.Handled = True
            End If
        End Sub

        ''' <summary>
        ''' Mirror of BaseKey_Pressed for proposed inputs. Enter commits through
        ''' ProposedEquipmentChanged instead, then moves focus the same way.
        ''' </summary>
        Private Sub ProposedKey_Pressed(sender As Object, e As KeyPressEventArgs)
            If (e.KeyChar = ChrW(Keys.Enter)) Then
                e.Handled = True
                ProposedEquipmentChanged(sender, e)
                If TypeOf sender Is Control Then
                    Dim ctrl As Control = CType(sender, Control)
                    SelectNextControl(ctrl, True, True, True, True)
                End If
            ElseIf Not IsValidDigit(e.KeyChar) Then
                e.Handled = True
            End If
        End Sub
#End Region


    End Class
End Namespace
