' Handles the boiler form's commands, its unit combo boxes and what happens when the user changes
' a unit. The controller in mobjController carries the commands: copying between the base and
' proposed scenarios, delete, print and diagram loading. The form's Name is the key it passes to
' the controller for this equipment. Each unit combo box is filled from the controller's
' UnitManager, which is keyed by an equipment type and a slot number. Its change handler writes
' the chosen unit back to the same slot and then refreshes whichever boilers exist. The shared
' mboolIsLoading flag is raised around programmatic changes so that these handlers exit early
' instead of reacting to the form's own updates.
Imports GalviNor.Units
Imports GalviNor.Util.UtilModule
Imports GalviNor.Combustion
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Boiler_Room.Diagram_Viewer
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.Boiler_Room.BoilerCombustion_System

Namespace Boiler_Room.Boiler_System
    Partial Public Class frmBoiler
        Inherits System.Windows.Forms.Form
        Implements IBoilerForm(Of Boiler)
        Implements IBoilerForm(Of BoilerCombustion)

#Region " Implements IForm "

        Private Sub RemoveEventHandlers() Implements IForm.RemoveEventHandlers

        End Sub

#End Region

#Region "New Boiler Event"

        ''' <summary>
        ''' Stores Unit in the BOILER slot given by Tag. A negative Tag or a missing controller
        ''' skips the write. The flag is held while the write runs so that any of this form's unit
        ''' handlers fired meanwhile return at once. Because the condition uses And rather than
        ''' AndAlso, both sides are always evaluated.
        ''' </summary>
        Private Sub LineNode_UnitChanged(ByVal Unit As Units.AUnit, ByVal Tag As Integer)
            If mobjController IsNot Nothing And Tag >= 0 Then
                mboolIsLoading = True
                mobjController.UnitManager.SetUnitFor(BaseEquipmentType.BOILER, Tag, Unit)
                mboolIsLoading = False
            End If
        End Sub

#End Region

#Region "Procedure"

        ''' <summary>
        ''' Copies in order: the boiler under the form's Name, then its deaerator, then the
        ''' feedwater. The names are copied onto the proposed boiler so it points at the same linked
        ''' equipment. If there is no base boiler, only the boiler copy runs and the proposed side
        ''' is not refreshed.
        ''' </summary>
        Private Sub CopyBaseToProposed()
            mobjController.CopyEquipmentBaseToProposed(Me.Name, False)

            If mobjBaseBoiler IsNot Nothing Then
                'copy deaerator base to proposed
                If Not IsNullOrEmptyString(mobjBaseBoiler.DeaeratorName) Then
                    mobjController.CopyEquipmentBaseToProposed(mobjBaseBoiler.DeaeratorName, False)

                    If mobjProposedBoiler IsNot Nothing Then mobjProposedBoiler.DeaeratorName = mobjBaseBoiler.DeaeratorName
                End If

                'copy feedwater base to proposed
                If Not IsNullOrEmptyString(mobjBaseBoiler.FeedWaterName) Then
                    mobjController.CopyFeedwaterBaseToProposed(mobjBaseBoiler.FeedWaterName)

                    If mobjProposedBoiler IsNot Nothing Then mobjProposedBoiler.FeedWaterName = mobjBaseBoiler.FeedWaterName
                ElseIf mobjBaseDeaerator IsNot Nothing Then
                    If Not IsNullOrEmptyString(mobjBaseDeaerator.FeedWaterName) Then
                        mobjController.CopyFeedwaterBaseToProposed(mobjBaseDeaerator.FeedWaterName)

                        If mobjProposedBoiler IsNot Nothing Then mobjProposedBoiler.FeedWaterName = mobjBaseDeaerator.FeedWaterName
                    End If
                End If
                ' The refresh comes after the links are set, so the proposed display shows the
                ' copied deaerator and feedwater.
                RefreshProposed()
            End If
            ' Runs even when no copy took place, so the equipment bar's copy choices always
            ' reflect which of the two boilers currently exists.
            UcEquipmentBar1.UpdateCopyCombobox(Not mobjBaseBoiler Is Nothing, Not mobjProposedBoiler Is Nothing)
        End Sub

        ''' <summary>
        ''' Mirror of CopyBaseToProposed in the other direction. The proposed boiler's deaerator and
        ''' feedwater go to the base, with the proposed deaerator's feedwater as the fallback. The
        ''' base side is refreshed only when a proposed boiler exists.
        ''' </summary>
        Private Sub CopyProposedToBase()
            mobjController.CopyEquipmentProposedtoBase(Me.Name, False)

            If mobjProposedBoiler IsNot Nothing Then
                'copy deaerator proposed to base
                If Not IsNullOrEmptyString(mobjProposedBoiler.DeaeratorName) Then
                    mobjController.CopyEquipmentProposedtoBase(mobjProposedBoiler.DeaeratorName, False)

                    If mobjBaseBoiler IsNot Nothing Then mobjBaseBoiler.DeaeratorName = mobjProposedBoiler.DeaeratorName
                End If

                'copy feedwater proposed to base
                If Not IsNullOrEmptyString(mobjProposedBoiler.FeedWaterName) Then
                    mobjController.CopyFeedwaterProposedToBase(mobjProposedBoiler.FeedWaterName)

                    If mobjBaseBoiler IsNot Nothing Then mobjBaseBoiler.FeedWaterName = mobjProposedBoiler.FeedWaterName
                ElseIf mobjProposedDeaerator IsNot Nothing Then
                    If Not IsNullOrEmptyString(mobjProposedDeaerator.FeedWaterName) Then
                        mobjController.CopyFeedwaterProposedToBase(mobjProposedDeaerator.FeedWaterName)

                        If mobjBaseBoiler IsNot Nothing Then mobjBaseBoiler.FeedWaterName = mobjProposedDeaerator.FeedWaterName
                    End If
                End If
                RefreshBase()
            End If
            UcEquipmentBar1.UpdateCopyCombobox(Not mobjBaseBoiler Is Nothing, Not mobjProposedBoiler Is Nothing)
        End Sub

        ''' <summary>
        ''' Delete, Print and PrintPDF only hand the form's Name to the controller. Delete is also
        ''' wired to the context menu below.
        ''' </summary>
        Private Sub Delete()
            mobjController.Delete(Me.Name)
        End Sub

        Private Sub [Print]()
            mobjController.Print(Me.Name)
        End Sub

        Private Sub PrintPDF()
            mobjController.PrintPDF(Me.Name)
        End Sub

        Private Sub ShowDiagram()
            ' Passes this form and all six equipment objects, base then proposed, so the diagram
            ' viewer can show both scenarios and call back into the public Diagram methods that
            ' follow.
            mobjController.LoadDiagram(diagramViewerForm, Me.Name, Me, mobjBaseBoiler, mobjBaseDeaerator, mobjBaseFeedwater, mobjProposedBoiler, mobjProposedDeaerator, mobjProposedFeedwater)
        End Sub

        ''' <summary>
        ''' Refreshes both sides, base first, for when the diagram reports a change.
        ''' </summary>
        Public Sub UpdateDiagram()
            RefreshBase()
            RefreshProposed()
        End Sub

        ''' <summary>
        ''' DiagramIsLoading and DiagramIsNotLoading set the IsLoading property, not the
        ''' mboolIsLoading field that the unit handlers here check.
        ''' </summary>
        Public Sub DiagramIsLoading()
            Me.IsLoading = True
        End Sub

        Public Sub DiagramIsNotLoading()
            Me.IsLoading = False
        End Sub

        Public Sub DiagramBoilerUpdated(ByVal sender As Object, ByVal BaseInfo As Object)
            ' Re-raises the diagram's change as this form's BoilerUpdated event. DirectCast throws
            ' if BaseInfo is not an UpdateEquipmentArg(Of Boiler).
            RaiseEvent BoilerUpdated(sender, DirectCast(BaseInfo, UpdateEquipmentArg(Of Boiler)))
        End Sub

        Public Sub DiagramShowHelp(ByVal sender As Object, ByVal e As System.EventArgs)
            Me.ShowHelp(sender, e)
        End Sub

        Private Sub Form_Enter(sender As Object, e As EventArgs)
            ' Treats entering the form like gaining focus, so whatever OnGotFocus does also runs
            ' on Enter.
            Me.OnGotFocus(e)
        End Sub

        Private Sub InitializerForm()

            ' Fills the fuel type, unit, excess air and CO combo boxes in that order.
            InitializeCboFuelType()
            InitializeCboUnits()
            InitializeCboExcessAir()
            InitializeCboCO()

        End Sub

        Private Sub InitializeContextMenu()
            ' create context menu
            Dim mnuSandBar As New System.Windows.Forms.ContextMenuStrip()
            mnuSandBar.Items.Add(ResourcesUtil.GetString(STR_RENAME))
            mnuSandBar.Items.Add(ResourcesUtil.GetString(STR_DELETE))
            ' Items are addressed by position, so indexes 0 and 1 must match the order of the Add
            ' calls above.
            mnuSandBar.Items.Item(0).Name = "cmdRename"
            mnuSandBar.Items.Item(1).Name = "cmdDelete"

            ' Assign the ContextMenuStrip to the form (for when the form is right-clicked)
            Me.ContextMenuStrip = mnuSandBar

            ' Handle the Click event of each ToolStripMenuItem
            AddHandler mnuSandBar.Items(0).Click, AddressOf Rename
            ' Delete takes no arguments; VB's relaxed delegate conversion lets it handle Click
            ' directly.
            AddHandler mnuSandBar.Items(1).Click, AddressOf Delete
        End Sub

        Private Sub InitializeCboUnits()
            ' The flag stays raised while the combo boxes are filled, so selection changes made
            ' here do not reach the UnitChanged handlers.
            mboolIsLoading = True
            'Boiler section
            UnitsHelper.FeedUnitsToComboBox(Me.ucCoolSaturationTemperatureUnit.ComboBox1, Temperature.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 30))
            UnitsHelper.FeedUnitsToComboBox(Me.ucCoolFlueGasTemperatureBeforeFeedwaterUnit.ComboBox1, Temperature.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 11))
            UnitsHelper.FeedUnitsToComboBox(Me.ucCoolFlueGasFinalTemperatureUnit.ComboBox1, Temperature.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 12))
            UnitsHelper.FeedUnitsToComboBox(Me.ucCoolCombustionAirInitialTemperatureUnit.ComboBox1, Temperature.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 6))
            UnitsHelper.FeedUnitsToComboBox(Me.ucCoolOperatingPressureUnit.ComboBox1, Pressure.Unit.Baseunit, 2, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 3))
            UnitsHelper.FeedUnitsToComboBox(UcCoolBoilerCapacityUnit.ComboBox1, SteamProduction.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 1))
            UnitsHelper.FeedUnitsToComboBox(Me.ucCoolSteamProductionUnit.ComboBox1, SteamProduction.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 2))
            ' Uses slot 37 and passes 3 as the numeric argument, where the other steam rows pass 1
            ' or 2.
            UnitsHelper.FeedUnitsToComboBox(Me.ucCoolProcessSteamReduction.ComboBox1, SteamProduction.Unit.BaseUnit, 3, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 37))
            UnitsHelper.FeedUnitsToComboBox(Me.ucCoolSuperheatUnit.ComboBox1, DeltaTemperature.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 4))
            UnitsHelper.FeedUnitsToComboBox(Me.ucCoolFlueGasTemperatureBeforeAirHeaterUnit.ComboBox1, Temperature.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 34))
            ' The two deaerator rows use slots 0 and 1 under the DEAERATOR equipment type, not
            ' BOILER.
            UnitsHelper.FeedUnitsToComboBox(Me.ucCoolDeaeratorOperatingTemperatureUnit.ComboBox1, Temperature.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DEAERATOR, 0))
            UnitsHelper.FeedUnitsToComboBox(Me.ucCoolDeaeratorOperatingPressureUnit.ComboBox1, Pressure.Unit.Baseunit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DEAERATOR, 1))
            UnitsHelper.FeedUnitsToComboBox(Me.ucCoolMakeupWaterInitialTemperature.ComboBox1, Temperature.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 39))
            UnitsHelper.FeedUnitsToComboBox(Me.ucCoolCondensateReturnTemperature.ComboBox1, Temperature.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 40))
            UnitsHelper.FeedUnitsToComboBox(Me.ucCoolCombustionAirHumidityUnit.ComboBox1, AirSteam.Units.Humidity.Unit.BaseUnit, 0, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 14))
            UnitsHelper.FeedUnitsToComboBox(Me.ucCoolWaterHeaterTargetTemperatureUnit.ComboBox1, Temperature.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 41))
            UnitsHelper.FeedUnitsToComboBox(Me.ucCoolSoothBlowingUnit.ComboBox1, SteamProduction.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 42))
            UnitsHelper.FeedUnitsToComboBox(Me.ucCoolOtherConstantSteamUsageUnit.ComboBox1, SteamProduction.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 45))

            ' Patch for powder consumption in combustion
            With Me.ucCoolPulverizationUnit.ComboBox1
                ' The pulverization combo holds plain strings rather than unit objects.
                ' Pulverization_UnitChanged reads these strings back, and "kg/kg" is also its
                ' fallback.
                .Items.Clear()
                .Items.Add("kg/kg")
                .Items.Add("lb/lb")
                .SelectedItem = "kg/kg"
            End With

            mboolIsLoading = False
        End Sub

        Private Sub InitializeCboExcessAir()
            With Me.ucCoolExcessAirUnit.ComboBox1
                .Items.Clear()
                ' Offers three ways to state excess air, in this order: excess air itself, O2 in
                ' dry flue gas and O2 in wet flue gas.
                .Items.Add(CombustionUtil.ExcessAirCalculationToShortString(ExcessAirCalculation.ExcessAir))
                .Items.Add(CombustionUtil.ExcessAirCalculationToShortString(ExcessAirCalculation.O2InFlueGasDry))
                .Items.Add(CombustionUtil.ExcessAirCalculationToShortString(ExcessAirCalculation.O2InFlueGasWet))
            End With
            ' The drop-down width is adjusted after the items are added, so it is based on the
            ' final list.
            AdjustDropDownWidth(Me.ucCoolExcessAirUnit.ComboBox1)
        End Sub

        Private Sub InitializeCboCO()
            With Me.cboCOType.ComboBox1
                .Items.Clear()
                ' Offers two CO choices, dry flue gas first, then wet.
                .Items.Add(CombustionUtil.CombustionairCOToShortString(CombustionAirCO.COInFlueGasDry))
                .Items.Add(CombustionUtil.CombustionairCOToShortString(CombustionAirCO.COInFlueGasWet))
            End With
            AdjustDropDownWidth(Me.cboCOType.ComboBox1)
        End Sub
#End Region

#Region " Event "
        ''' <summary>
        ''' Pattern shared by the unit handlers below. It ignores changes made while loading, reads
        ''' the chosen unit, and falls back to the base unit when nothing is selected. It then
        ''' stores the unit in slot 41 and refreshes each boiler that exists. The flag is cleared
        ''' before refreshing, so the refresh runs as a normal update.
        ''' </summary>
        Private Sub WaterHeaterTargetTemperature_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            If mboolIsLoading Then
                Exit Sub
            End If

            mboolIsLoading = True
            ' DirectCast throws if the selected item is of another type; Nothing passes through
            ' and is replaced below.
            Dim tUnit As Temperature.Unit = DirectCast(Me.ucCoolWaterHeaterTargetTemperatureUnit.ComboBox1.SelectedItem, Temperature.Unit)

            If tUnit Is Nothing Then
                tUnit = Temperature.Unit.BaseUnit
            End If

            mobjController.UnitManager.SetUnitFor(BaseEquipmentType.BOILER, 41, tUnit)
            mboolIsLoading = False

            If Not mobjBaseBoiler Is Nothing Then
                RefreshBase()
            End If

            If Not mobjProposedBoiler Is Nothing Then
                RefreshProposed()
            End If
        End Sub

        ''' <summary>
        ''' Same pattern for slot 42. The fallback is the SteamProduction base unit.
        ''' </summary>
        Private Sub Soothblowing_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            If mboolIsLoading Then
                Exit Sub
            End If

            mboolIsLoading = True
            Dim tUnit As SteamProduction.Unit = DirectCast(Me.ucCoolSoothBlowingUnit.ComboBox1.SelectedItem, SteamProduction.Unit)

            If tUnit Is Nothing Then
                tUnit = SteamProduction.Unit.BaseUnit
            End If

            mobjController.UnitManager.SetUnitFor(BaseEquipmentType.BOILER, 42, tUnit)
            mboolIsLoading = False

            If Not mobjBaseBoiler Is Nothing Then
                RefreshBase()
            End If

            If Not mobjProposedBoiler Is Nothing Then
                RefreshProposed()
            End If
        End Sub

        ''' <summary>
        ''' Unlike the other handlers, this one does not touch the UnitManager or raise the flag. It
        ''' writes the chosen string into each existing boiler's PulverizationRatioUnit, so the unit
        ''' travels with the equipment data.
        ''' </summary>
        Private Sub Pulverization_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            If mboolIsLoading Then
                Exit Sub
            End If

            Dim tUnit As String = CType(Me.ucCoolPulverizationUnit.ComboBox1.SelectedItem, String)

            If IsNullOrEmptyString(tUnit) Then
                tUnit = "kg/kg"
            End If

            If Not mobjBaseBoiler Is Nothing Then
                mobjBaseBoiler.PulverizationRatioUnit = tUnit
                ' Calls the normal base change handler so the new ratio unit is processed like any
                ' other base edit.
                BaseEquipmentChanged(sender, e)
            End If


            If Not mobjProposedBoiler Is Nothing Then
                mobjProposedBoiler.PulverizationRatioUnit = tUnit
                ' Same for the proposed boiler. When both boilers exist, both change handlers run,
                ' base first.
                ProposedEquipmentChanged(sender, e)
            End If
        End Sub

        ''' <summary>
        ''' Same pattern as the water heater handler, using slot 45 with a SteamProduction unit.
        ''' </summary>
        Private Sub OtherConstantSteamUsage_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            If mboolIsLoading Then
                Exit Sub
            End If

            mboolIsLoading = True
            Dim tUnit As SteamProduction.Unit = DirectCast(Me.ucCoolOtherConstantSteamUsageUnit.ComboBox1.SelectedItem, SteamProduction.Unit)

            If tUnit Is Nothing Then
                tUnit = SteamProduction.Unit.BaseUnit
            End If

            mobjController.UnitManager.SetUnitFor(BaseEquipmentType.BOILER, 45, tUnit)
            mboolIsLoading = False

            If Not mobjBaseBoiler Is Nothing Then
                RefreshBase()
            End If

            If Not mobjProposedBoiler Is Nothing Then
                RefreshProposed()
            End If
        End Sub

        ''' <summary>
        ''' Same pattern for slot 39, the makeup water initial temperature, with the temperature
        ''' base unit as the fallback.
        ''' </summary>
        Private Sub MakeupWaterInitialTemperature_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            If mboolIsLoading Then
                Exit Sub
            End If

            mboolIsLoading = True
            Dim tUnit As Temperature.Unit = DirectCast(Me.ucCoolMakeupWaterInitialTemperature.ComboBox1.SelectedItem, Temperature.Unit)

            If tUnit Is Nothing Then
                tUnit = Temperature.Unit.BaseUnit
            End If

            mobjController.UnitManager.SetUnitFor(BaseEquipmentType.BOILER, 39, tUnit)
            mboolIsLoading = False

            If Not mobjBaseBoiler Is Nothing Then
                RefreshBase()
            End If

            If Not mobjProposedBoiler Is Nothing Then
                RefreshProposed()
            End If
        End Sub

        ''' <summary>
        ''' Same pattern for slot 40, the condensate return temperature.
        ''' </summary>
        Private Sub CondensateReturnTemperature_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            If mboolIsLoading Then
                Exit Sub
            End If

            mboolIsLoading = True
            Dim tUnit As Temperature.Unit = DirectCast(Me.ucCoolCondensateReturnTemperature.ComboBox1.SelectedItem, Temperature.Unit)

            If tUnit Is Nothing Then
                tUnit = Temperature.Unit.BaseUnit
            End If

            mobjController.UnitManager.SetUnitFor(BaseEquipmentType.BOILER, 40, tUnit)
            mboolIsLoading = False

            If Not mobjBaseBoiler Is Nothing Then
                RefreshBase()
            End If

            If Not mobjProposedBoiler Is Nothing Then
                RefreshProposed()
            End If
        End Sub

        ''' <summary>
        ''' Stores the unit in slot 30, then recalculates instead of refreshing.
        ''' CalculateActualResults runs once for each boiler present, so twice when both exist.
        ''' </summary>
        Private Sub SaturationTemperature_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            If mboolIsLoading Then
                Exit Sub
            End If

            mboolIsLoading = True
            Dim tUnit As Temperature.Unit = DirectCast(Me.ucCoolSaturationTemperatureUnit.ComboBox1.SelectedItem, Temperature.Unit)

            If tUnit Is Nothing Then
                tUnit = Temperature.Unit.BaseUnit
            End If

            mobjController.UnitManager.SetUnitFor(BaseEquipmentType.BOILER, 30, tUnit)
            mboolIsLoading = False

            If Not mobjBaseBoiler Is Nothing Then
                CalculateActualResults()
            End If

            If Not mobjProposedBoiler Is Nothing Then
                CalculateActualResults()
            End If
        End Sub

        ''' <summary>
        ''' Same pattern for slot 6, the combustion air initial temperature.
        ''' </summary>
        Private Sub CombustionAirInitialTemperature_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            If mboolIsLoading Then
                Exit Sub
            End If

            mboolIsLoading = True
            Dim tUnit As Temperature.Unit = DirectCast(Me.ucCoolCombustionAirInitialTemperatureUnit.ComboBox1.SelectedItem, Temperature.Unit)

            If tUnit Is Nothing Then
                tUnit = Temperature.Unit.BaseUnit
            End If

            mobjController.UnitManager.SetUnitFor(BaseEquipmentType.BOILER, 6, tUnit)
            mboolIsLoading = False

            If Not mobjBaseBoiler Is Nothing Then
                RefreshBase()
            End If

            If Not mobjProposedBoiler Is Nothing Then
                RefreshProposed()
            End If
        End Sub

        ''' <summary>
        ''' Same pattern for slot 11.
        ''' </summary>
        Private Sub TemperatureBeforeFeedwaterEconomizer_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            If mboolIsLoading Then
                Exit Sub
            End If

            mboolIsLoading = True
            Dim tUnit As Temperature.Unit = DirectCast(Me.ucCoolFlueGasTemperatureBeforeFeedwaterUnit.ComboBox1.SelectedItem, Temperature.Unit)

            If tUnit Is Nothing Then
                tUnit = Temperature.Unit.BaseUnit
            End If

            mobjController.UnitManager.SetUnitFor(BaseEquipmentType.BOILER, 11, tUnit)
            mboolIsLoading = False

            If Not mobjBaseBoiler Is Nothing Then
                RefreshBase()
            End If

            If Not mobjProposedBoiler Is Nothing Then
                RefreshProposed()
            End If
        End Sub

        ''' <summary>
        ''' Same pattern for slot 12.
        ''' </summary>
        Private Sub FluegasFinalTemperature_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            If mboolIsLoading Then
                Exit Sub
            End If

            mboolIsLoading = True
            Dim tUnit As Temperature.Unit = DirectCast(Me.ucCoolFlueGasFinalTemperatureUnit.ComboBox1.SelectedItem, Temperature.Unit)

            If tUnit Is Nothing Then
                tUnit = Temperature.Unit.BaseUnit
            End If

            mobjController.UnitManager.SetUnitFor(BaseEquipmentType.BOILER, 12, tUnit)
            mboolIsLoading = False

            If Not mobjBaseBoiler Is Nothing Then
                RefreshBase()
            End If

            If Not mobjProposedBoiler Is Nothing Then
                RefreshProposed()
            End If
        End Sub

        ''' <summary>
        ''' Slot 3. Unlike most handlers, the fallback is KiloPascalG rather than the pressure base
        ''' unit.
        ''' </summary>
        Private Sub OperatingPressure_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            If mboolIsLoading Then
                Exit Sub
            End If

            mboolIsLoading = True
            Dim tUnit As Pressure.Unit = DirectCast(Me.ucCoolOperatingPressureUnit.ComboBox1.SelectedItem, Pressure.Unit)

            If tUnit Is Nothing Then
                tUnit = Pressure.Unit.KiloPascalG
            End If

            mobjController.UnitManager.SetUnitFor(BaseEquipmentType.BOILER, 3, tUnit)
            mboolIsLoading = False

            If Not mobjBaseBoiler Is Nothing Then
                RefreshBase()
            End If

            If Not mobjProposedBoiler Is Nothing Then
                RefreshProposed()
            End If
        End Sub

        ''' <summary>
        ''' Slot 4 holds a temperature difference, so the DeltaTemperature unit type is used here,
        ''' not Temperature.
        ''' </summary>
        Private Sub Superheat_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            If mboolIsLoading Then
                Exit Sub
            End If

            mboolIsLoading = True
            Dim tUnit As DeltaTemperature.Unit = DirectCast(Me.ucCoolSuperheatUnit.ComboBox1.SelectedItem, DeltaTemperature.Unit)

            If tUnit Is Nothing Then
                tUnit = DeltaTemperature.Unit.BaseUnit
            End If

            mobjController.UnitManager.SetUnitFor(BaseEquipmentType.BOILER, 4, tUnit)
            mboolIsLoading = False

            If Not mobjBaseBoiler Is Nothing Then
                RefreshBase()
            End If

            If Not mobjProposedBoiler Is Nothing Then
                RefreshProposed()
            End If
        End Sub

        ''' <summary>
        ''' Slot 14, using the humidity unit type from the AirSteam units.
        ''' </summary>
        Private Sub Humidity_Unitchanged(ByVal sender As Object, ByVal e As System.EventArgs)
            If mboolIsLoading Then
                Exit Sub
            End If

            mboolIsLoading = True
            Dim tUnit As AirSteam.Units.Humidity.Unit = DirectCast(Me.ucCoolCombustionAirHumidityUnit.ComboBox1.SelectedItem, AirSteam.Units.Humidity.Unit)

            If tUnit Is Nothing Then
                tUnit = AirSteam.Units.Humidity.Unit.BaseUnit
            End If

            mobjController.UnitManager.SetUnitFor(BaseEquipmentType.BOILER, 14, tUnit)
            mboolIsLoading = False

            If Not mobjBaseBoiler Is Nothing Then
                RefreshBase()
            End If

            If Not mobjProposedBoiler Is Nothing Then
                RefreshProposed()
            End If
        End Sub

        ''' <summary>
        ''' Same pattern for slot 34.
        ''' </summary>
        Private Sub FlueGasTemperatureBeforeAirHeater_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            If mboolIsLoading Then
                Exit Sub
            End If

            mboolIsLoading = True
            Dim tUnit As Temperature.Unit = DirectCast(Me.ucCoolFlueGasTemperatureBeforeAirHeaterUnit.ComboBox1.SelectedItem, Temperature.Unit)

            If tUnit Is Nothing Then
                tUnit = Temperature.Unit.BaseUnit
            End If

            mobjController.UnitManager.SetUnitFor(BaseEquipmentType.BOILER, 34, tUnit)
            mboolIsLoading = False

            If Not mobjBaseBoiler Is Nothing Then
                RefreshBase()
            End If

            If Not mobjProposedBoiler Is Nothing Then
                RefreshProposed()
            End If
        End Sub

        ''' <summary>
        ''' Slot 1, with MetricTonPerHour as the fallback. Besides storing the unit, it rebuilds
        ''' each boiler's Capacity in the new unit. Value(tUnit) converts the amount and the same
        ''' Enthalpie is kept, so the quantity is unchanged and only its stored unit changes.
        ''' </summary>
        Private Sub Capacity_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            If mboolIsLoading Then
                Exit Sub
            End If

            mboolIsLoading = True
            Dim tUnit As SteamProduction.Unit = DirectCast(Me.UcCoolBoilerCapacityUnit.ComboBox1.SelectedItem, SteamProduction.Unit)

            If tUnit Is Nothing Then
                tUnit = SteamProduction.Unit.MetricTonPerHour
            End If

            mobjController.UnitManager.SetUnitFor(BaseEquipmentType.BOILER, 1, tUnit)
            mboolIsLoading = False

            If Not mobjBaseBoiler Is Nothing Then
                mobjBaseBoiler.Capacity = New SteamProduction(mobjBaseBoiler.Capacity.Value(tUnit), mobjBaseBoiler.Capacity.Enthalpie, tUnit)
                mboolIsLoading = True
                ' The text box is rewritten with the flag raised, so handlers that check the flag
                ' ignore this programmatic text change.
                Me.txtBaseBoilerCapacity.Text = FormatNumber(mobjBaseBoiler.Capacity.Value(tUnit))
                mboolIsLoading = False
                RefreshBase()
            End If

            If Not mobjProposedBoiler Is Nothing Then
                ' Same conversion for the proposed boiler, so both sides end up holding Capacity
                ' in the same unit.
                mobjProposedBoiler.Capacity = New SteamProduction(mobjProposedBoiler.Capacity.Value(tUnit), mobjProposedBoiler.Capacity.Enthalpie, tUnit)
                mboolIsLoading = True
                Me.txtProposedBoilerCapacity.Text = FormatNumber(mobjProposedBoiler.Capacity.Value(tUnit))
                mboolIsLoading = False
                RefreshProposed()
            End If
        End Sub

        ''' <summary>
        ''' Same as Capacity_UnitChanged, but for slot 2 and each boiler's SteamProduced. It
        ''' converts the value, keeps its Enthalpie, rewrites the text boxes with the flag raised,
        ''' then refreshes.
        ''' </summary>
        Private Sub Production_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            If mboolIsLoading Then
                Exit Sub
            End If

            mboolIsLoading = True
            Dim tUnit As SteamProduction.Unit = DirectCast(Me.ucCoolSteamProductionUnit.ComboBox1.SelectedItem, SteamProduction.Unit)

            If tUnit Is Nothing Then
                tUnit = SteamProduction.Unit.MetricTonPerHour
            End If

            mobjController.UnitManager.SetUnitFor(BaseEquipmentType.BOILER, 2, tUnit)
            mboolIsLoading = False

            If Not mobjBaseBoiler Is Nothing Then
                mobjBaseBoiler.SteamProduced = New SteamProduction(mobjBaseBoiler.SteamProduced.Value(tUnit), mobjBaseBoiler.SteamProduced.Enthalpie, tUnit)
                mboolIsLoading = True
                Me.txtBaseSteamProduced.Text = FormatNumber(mobjBaseBoiler.SteamProduced.Value(tUnit))
                mboolIsLoading = False
                RefreshBase()
            End If

            If Not mobjProposedBoiler Is Nothing Then
                mobjProposedBoiler.SteamProduced = New SteamProduction(mobjProposedBoiler.SteamProduced.Value(tUnit), mobjProposedBoiler.SteamProduced.Enthalpie, tUnit)
                mboolIsLoading = True
                Me.txtProposedSteamProduced.Text = FormatNumber(mobjProposedBoiler.SteamProduced.Value(tUnit))
                mboolIsLoading = False
                RefreshProposed()
            End If
        End Sub

#End Region

    End Class
End Namespace
