' Fills the direct furnace form's other-energy, fossil fuel and load material sections from two
' furnace objects, a base case and a proposed case, either of which may be Nothing. Each display
' routine reads the unit picked in a unit combo box, falls back to that unit type's BaseUnit when
' nothing is selected, converts the stored quantity to that unit and writes it as formatted text.
' The routines also enable or disable fields according to which case exists. The fossil fuel
' routine shows up to three burner controls. On first use it initializes each one with the shared
' controller and wires its events to the handlers here, then gives it burner data from each case.
' mboolIsLoading is raised while the burner counts are written to their inputs and then restored.
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.ThermalEquipment
Imports GalviNor.Units
Imports GalviNor.Units.Temperature
Imports GalviNor.Util

Namespace ThermalEquipment.Direct_Furnace
    Partial Public Class frmDirectFurnace
        Inherits System.Windows.Forms.Form
        Implements IBoilerForm(Of DirectFurnace)
        Implements IForm
        Implements IMultiLangualForm
        Implements IHelpForm

#Region " Windows Form Designer generated code "

#End Region
#Region " displays fonctions "

        'refresh other energy sources info
        Private Sub RefreshOtherEnergySourcesInformation()
            ' The panel is forced visible, expanded and 250 high on every refresh, so a collapse
            ' made by the user is undone whenever this runs.
            UcCollapsiblePanelOther.Visible = True
            Me.UcCollapsiblePanelOther.IsExpanded = True
            Me.UcCollapsiblePanelOther.Height = 250
            ' A case's fields are enabled only when that furnace object exists. When it is
            ' Nothing, the If blocks below skip it, so its disabled text boxes keep whatever text
            ' they last held rather than being cleared.
            Dim IsBaseEnabled As Boolean = mobjBaseDirectFurnace IsNot Nothing
            Dim IsProposedEnabled As Boolean = mobjProposedDirectFurnace IsNot Nothing
            Me.SetEnableBaseElectricity(IsBaseEnabled)
            Me.SetEnableBaseSteam(IsBaseEnabled)
            Me.SetEnableBaseOtherEnergySource(IsBaseEnabled)

            Me.SetEnableProposedElectricity(IsProposedEnabled)
            Me.SetEnableProposedSteam(IsProposedEnabled)
            Me.SetEnableProposedOtherenergySource(IsProposedEnabled)


            ' When a unit combo has no selection, SelectedItem is Nothing and so is the DirectCast
            ' result, so the base unit is used and Value(...) always receives a unit. Base and
            ' proposed share one unit per quantity, so both columns show the same unit.
            Dim EURate_Elect As Units.HeatLoad.Unit = DirectCast(ucCoolElectricRatedPowerUnit.ComboBox1.SelectedItem, HeatLoad.Unit)
            If EURate_Elect Is Nothing Then EURate_Elect = HeatLoad.Unit.BaseUnit

            Dim EU_Steamflow As MassFlow.Unit = DirectCast(UcCoolSteamFlowrate.ComboBox1.SelectedItem, MassFlow.Unit)
            If EU_Steamflow Is Nothing Then EU_Steamflow = MassFlow.Unit.BaseUnit
            Dim EUPressureBigBoiler As Pressure.Unit = DirectCast(UcCoolSteamPressure.ComboBox1.SelectedItem, Pressure.Unit)
            If EUPressureBigBoiler Is Nothing Then EUPressureBigBoiler = Pressure.Unit.Baseunit
            Dim EUTemperatureDelta As DeltaTemperature.Unit = DirectCast(UcCoolSteamSuperheat.ComboBox1.SelectedItem, DeltaTemperature.Unit)
            If EUTemperatureDelta Is Nothing Then EUTemperatureDelta = DeltaTemperature.Unit.BaseUnit
            Dim EUEnergyRate As Units.HeatLoad.Unit = DirectCast(UcCoolOtherEnergyUnit.ComboBox1.SelectedItem, HeatLoad.Unit)
            If EUEnergyRate Is Nothing Then EUEnergyRate = HeatLoad.Unit.BaseUnit

            ' Rated power and steam flow get 0 decimals plus the unit's DecimalPrecisionBonus; for
            ' example, a bonus of 2 shows two decimals. Pressure and superheat use a fixed 0,
            ' other energy a fixed 2, and percentages and efficiency use FormatNumber's default.
            If mobjBaseDirectFurnace IsNot Nothing Then
                'Electricity
                txtBaseElectricRatedPower.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.ElectricRatedPower.Value(EURate_Elect), 0 + EURate_Elect.DecimalPrecisionBonus)
                txtBaseElectricRatedPowerPercentage.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.ElectricRatedPowerPercentage)
                'Steam
                txtBaseSteamFlowrate.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.SteamFlowRate.Value(EU_Steamflow), 0 + EU_Steamflow.DecimalPrecisionBonus)
                ' Pressure and superheat ignore DecimalPrecisionBonus, so a unit with a bonus
                ' still shows whole numbers here.
                txtBaseSteamPressure.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.SteamPressure.Value(EUPressureBigBoiler), 0)
                txtBaseSteamSuperheat.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.SteamSuperheat.Value(EUTemperatureDelta), 0)
                txtBaseSteamProductionEfficiency.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.SteamEfficiency)

                'Other
                txtBaseOtherEnergy.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.OtherEnergySources.Value(EUEnergyRate), 2)
            End If

            ' Uses the same units and decimal rules as the base block, so the two columns line up
            ' digit for digit.
            If mobjProposedDirectFurnace IsNot Nothing Then
                'Electricity
                txtProposedElectricRatedPower.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.ElectricRatedPower.Value(EURate_Elect), 0 + EURate_Elect.DecimalPrecisionBonus)
                txtProposedElectricRatedPowerPercentage.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.ElectricRatedPowerPercentage)
                'Steam
                txtProposedSteamFlowrate.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.SteamFlowRate.Value(EU_Steamflow), 0 + EU_Steamflow.DecimalPrecisionBonus)
                txtProposedSteamPressure.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.SteamPressure.Value(EUPressureBigBoiler), 0)
                txtProposedSteamSuperheat.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.SteamSuperheat.Value(EUTemperatureDelta), 0)
                txtProposedSteamProductionEfficiency.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.SteamEfficiency)

                'Other
                txtProposedOtherEnergy.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.OtherEnergySources.Value(EUEnergyRate), 2)

            End If
        End Sub

        'refresh fossil fuels info
        Private Sub RefreshFossilFuelInformation()
            ' The count is 0 when either the furnace or its Burners list is Nothing; otherwise it
            ' is the list's Count.
            Dim NbFossilFuelBase As Integer = 0
            If mobjBaseDirectFurnace Is Nothing OrElse mobjBaseDirectFurnace.Burners Is Nothing Then
                NbFossilFuelBase = 0
            Else
                NbFossilFuelBase = mobjBaseDirectFurnace.Burners.Count
            End If

            Dim NbFossilFuelProposed As Integer = 0
            If mobjProposedDirectFurnace Is Nothing OrElse mobjProposedDirectFurnace.Burners Is Nothing Then
                NbFossilFuelProposed = 0
            Else
                NbFossilFuelProposed = mobjProposedDirectFurnace.Burners.Count
            End If

            ' The count input is enabled only for a case that exists, and a missing case always
            ' displays 0.
            If mobjBaseDirectFurnace Is Nothing Then
                txtBaseNbFossilFuel.Enabled = False
                NbFossilFuelBase = 0
            Else
                txtBaseNbFossilFuel.Enabled = True
            End If

            If mobjProposedDirectFurnace Is Nothing Then
                txtProposedNbFossilFuel.Enabled = False
                NbFossilFuelProposed = 0
            Else
                txtProposedNbFossilFuel.Enabled = True
            End If

            ' The previous flag value is saved and restored rather than simply reset to False. A
            ' call made while an outer load is running therefore leaves the flag True for that
            ' outer load.
            Dim wasloading As Boolean = mboolIsLoading
            mboolIsLoading = True

            txtBaseNbFossilFuel.Value = NbFossilFuelBase
            txtProposedNbFossilFuel.Value = NbFossilFuelProposed

            mboolIsLoading = wasloading

            ' The number of burner controls shown is the larger of the two counts. For example,
            ' base 1 and proposed 3 gives 3, so all three controls appear, and UcFossilFuel2 and
            ' UcFossilFuel3 are enabled only on the proposed side.
            Dim NbFossilFuelMax As Integer = Math.Max(NbFossilFuelBase, NbFossilFuelProposed)

            ' The fuel name list is built on every call, but a control uses it only when it is
            ' first initialized below.
            Dim FuelNameList As List(Of String) = CType(Fuels.GenerateFuelNameList(True, False), List(Of String))
            ' Any count of 3 or more takes the last case, which shows three controls and reads
            ' burner items 0 to 2 only. Burners beyond the third have no control here.
            Select Case NbFossilFuelMax
                ' With no burners on either side, the whole fossil fuel panel and all three
                ' controls are hidden. Controls that were already initialized keep their
                ' controller and handlers for a later refresh.
                Case Is <= 0
                    UcCollapsiblePanelFossilFuel1.Visible = False
                    UcFossilFuel1.Visible = False
                    UcFossilFuel2.Visible = False
                    UcFossilFuel3.Visible = False
                Case 1
                    UcCollapsiblePanelFossilFuel1.Visible = True
                    UcFossilFuel1.Visible = True
                    UcFossilFuel2.Visible = False
                    UcFossilFuel3.Visible = False
                    ' Each side of a control is enabled only if that side has a burner at this
                    ' control's position.
                    UcFossilFuel1.EnableBase = NbFossilFuelBase > 0
                    UcFossilFuel1.EnableProposed = NbFossilFuelProposed > 0
                    ' A Nothing Controller marks a control that has not been used yet. Initialize
                    ' and the two AddHandler calls therefore run once per control, so later
                    ' refreshes do not attach the same handlers a second time.
                    If UcFossilFuel1.Controller Is Nothing Then
                        mobjController.GetHashCode()
                        UcFossilFuel1.Initialize(mobjController, FuelNameList, 0)
                        AddHandler UcFossilFuel1.ShowGeneralInformationFuels, AddressOf ShowGeneralInformationFuels
                        AddHandler UcFossilFuel1.ShowPreheating, AddressOf ShowCombustionAirPreheating

                    End If
                    ' Base is assigned before RefreshBase is called, so the refresh shows the
                    ' newly assigned burner. The count check keeps Item(0) from being read on an
                    ' empty list.
                    If NbFossilFuelBase > 0 Then
                        UcFossilFuel1.Base = DirectCast(mobjBaseDirectFurnace.Burners.Item(0).Clone, IBurnerInformation)
                        UcFossilFuel1.RefreshBase()
                    End If

                    ' The proposed side follows the same assign-then-refresh order, guarded by its
                    ' own count, so a side with fewer burners leaves this control's data for that
                    ' side unchanged.
                    If NbFossilFuelProposed > 0 Then
                        UcFossilFuel1.Proposed = DirectCast(mobjProposedDirectFurnace.Burners.Item(0).Clone, IBurnerInformation)
                        UcFossilFuel1.RefreshProposed()
                    End If

                ' With two burners, control 1 is handled exactly as in the single-burner case, and
                ' control 2 is set up for burner index 1.
                Case 2
                    UcCollapsiblePanelFossilFuel1.Visible = True
                    UcFossilFuel1.Visible = True
                    UcFossilFuel2.Visible = True
                    UcFossilFuel3.Visible = False
                    UcFossilFuel1.EnableBase = NbFossilFuelBase > 0
                    UcFossilFuel1.EnableProposed = NbFossilFuelProposed > 0
                    UcFossilFuel2.EnableBase = NbFossilFuelBase > 1
                    UcFossilFuel2.EnableProposed = NbFossilFuelProposed > 1
                    If UcFossilFuel1.Controller Is Nothing Then
                        UcFossilFuel1.Initialize(mobjController, fuelnamelist, 0)
                        AddHandler UcFossilFuel1.ShowGeneralInformationFuels, AddressOf ShowGeneralInformationFuels

                        AddHandler UcFossilFuel1.ShowPreheating, AddressOf ShowCombustionAirPreheating
                    End If

                    If NbFossilFuelBase > 0 Then
                        UcFossilFuel1.Base = DirectCast(mobjBaseDirectFurnace.Burners.Item(0).Clone, IBurnerInformation)
                        UcFossilFuel1.RefreshBase()
                    End If
                    If NbFossilFuelProposed > 0 Then
                        UcFossilFuel1.Proposed = DirectCast(mobjProposedDirectFurnace.Burners.Item(0).Clone, IBurnerInformation)
                        UcFossilFuel1.RefreshProposed()
                    End If

                    ' The index passed to Initialize, 1, matches the Burners item read below, so
                    ' the control and the burner position stay paired.
                    If UcFossilFuel2.Controller Is Nothing Then
                        UcFossilFuel2.Initialize(mobjController, fuelnamelist, 1)

                        AddHandler UcFossilFuel2.ShowGeneralInformationFuels, AddressOf ShowGeneralInformationFuels

                        AddHandler UcFossilFuel2.ShowPreheating, AddressOf ShowCombustionAirPreheating
                    End If
                    ' Burner 1 is read only when the base count is at least 2. For example, base 1
                    ' and proposed 2 fills only the proposed side of this control.
                    If NbFossilFuelBase > 1 Then
                        UcFossilFuel2.Base = DirectCast(mobjBaseDirectFurnace.Burners.Item(1).Clone, IBurnerInformation)
                        UcFossilFuel2.RefreshBase()
                    End If
                    If NbFossilFuelProposed > 1 Then
                        UcFossilFuel2.Proposed = DirectCast(mobjProposedDirectFurnace.Burners.Item(1).Clone, IBurnerInformation)
                        UcFossilFuel2.RefreshProposed()
                    End If
                ' Three or more burners: all three controls are shown. Each one's sides are
                ' enabled by comparing the count with that control's position, 0, 1 or 2.
                Case Is >= 3
                    UcCollapsiblePanelFossilFuel1.Visible = True
                    UcFossilFuel1.Visible = True
                    UcFossilFuel2.Visible = True
                    UcFossilFuel3.Visible = True
                    UcFossilFuel1.EnableBase = NbFossilFuelBase > 0
                    UcFossilFuel1.EnableProposed = NbFossilFuelProposed > 0
                    UcFossilFuel2.EnableBase = NbFossilFuelBase > 1
                    UcFossilFuel2.EnableProposed = NbFossilFuelProposed > 1
                    UcFossilFuel3.EnableBase = NbFossilFuelBase > 2
                    UcFossilFuel3.EnableProposed = NbFossilFuelProposed > 2
                    If UcFossilFuel1.Controller Is Nothing Then
                        UcFossilFuel1.Initialize(mobjController, fuelnamelist, 0)
                        AddHandler UcFossilFuel1.ShowGeneralInformationFuels, AddressOf ShowGeneralInformationFuels
                        AddHandler UcFossilFuel1.ShowPreheating, AddressOf ShowCombustionAirPreheating
                    End If
                    If NbFossilFuelBase > 0 Then
                        UcFossilFuel1.Base = DirectCast(mobjBaseDirectFurnace.Burners.Item(0).Clone, IBurnerInformation)
                        UcFossilFuel1.RefreshBase()
                    End If
                    If NbFossilFuelProposed > 0 Then
                        UcFossilFuel1.Proposed = DirectCast(mobjProposedDirectFurnace.Burners.Item(0).Clone, IBurnerInformation)
                        UcFossilFuel1.RefreshProposed()
                    End If

                    ' Control 2 is initialized with index 1 and fed burner item 1 under the same
                    ' once-only setup and count guards as control 1.
                    If UcFossilFuel2.Controller Is Nothing Then
                        UcFossilFuel2.Initialize(mobjController, fuelnamelist, 1)
                        AddHandler UcFossilFuel2.ShowGeneralInformationFuels, AddressOf ShowGeneralInformationFuels
                        AddHandler UcFossilFuel2.ShowPreheating, AddressOf ShowCombustionAirPreheating
                    End If
                    If NbFossilFuelBase > 1 Then
                        UcFossilFuel2.Base = DirectCast(mobjBaseDirectFurnace.Burners.Item(1).Clone, IBurnerInformation)
                        UcFossilFuel2.RefreshBase()
                    End If
                    If NbFossilFuelProposed > 1 Then
                        UcFossilFuel2.Proposed = DirectCast(mobjProposedDirectFurnace.Burners.Item(1).Clone, IBurnerInformation)
                        UcFossilFuel2.RefreshProposed()
                    End If

                    ' Control 3 is paired with index 2 and burner item 2. It is filled only when a
                    ' side has at least three burners.
                    If UcFossilFuel3.Controller Is Nothing Then
                        UcFossilFuel3.Initialize(mobjController, fuelnamelist, 2)
                        AddHandler UcFossilFuel3.ShowGeneralInformationFuels, AddressOf ShowGeneralInformationFuels
                        AddHandler UcFossilFuel3.ShowPreheating, AddressOf ShowCombustionAirPreheating
                    End If
                    If NbFossilFuelBase > 2 Then
                        UcFossilFuel3.Base = DirectCast(mobjBaseDirectFurnace.Burners.Item(2).Clone, IBurnerInformation)
                        UcFossilFuel3.RefreshBase()
                    End If
                    If NbFossilFuelProposed > 2 Then
                        UcFossilFuel3.Proposed = DirectCast(mobjProposedDirectFurnace.Burners.Item(2).Clone, IBurnerInformation)
                        UcFossilFuel3.RefreshProposed()
                    End If


            End Select


        End Sub
        ''' <summary>
        ''' This is attached to the controls' ShowGeneralInformationFuels event. VB's relaxed
        ''' delegate conversion allows a handler with no parameters. It returns quietly when there
        ''' is no controller and otherwise passes the fixed value 1 to the main controller.
        ''' </summary>
        Private Sub ShowGeneralInformationFuels()
            If mobjController Is Nothing Then Exit Sub
            Me.mobjController.MainController.ShowGeneralInformations(1)
        End Sub

#Region " Preheating "
        ''' <summary>
        ''' Handles a control's ShowPreheating event. e.IsProposed tells the controller which case
        ''' to open, and the furnace is identified by GetFurnaceName.
        ''' </summary>
        Private Sub ShowCombustionAirPreheating(sender As Object, e As BaseProposedEventArgs)
            mobjController.ShowCombustionAirPreheating(
            GetFurnaceName(),
            e.IsProposed)
        End Sub
        ''' <summary>
        ''' Follows the same pattern for other-air preheating, but the caller passes the case as a
        ''' plain Boolean instead of event arguments.
        ''' </summary>
        Private Sub ShowOtherairPreheating(IsProposed As Boolean)
            mobjController.ShowOtherairPreheating(
            GetFurnaceName(),
            IsProposed)
        End Sub

        ''' <summary>
        ''' Load preheating is opened for the named furnace, with the case given directly as a
        ''' Boolean.
        ''' </summary>
        Private Sub ShowLoadPreheating(IsProposed As Boolean)
            mobjController.ShowLoadPreheating(
            GetFurnaceName(),
            IsProposed)
        End Sub
#End Region

        'refresh load material 
        Private Sub RefreshBaseMaterialLoadInformation()
            ' With no base furnace, the listed text boxes are blanked and the base material
            ' section is disabled. The fusing boxes, the fusing checkbox and the material type
            ' combo are not touched in this branch.
            If mobjBaseDirectFurnace Is Nothing Then
                txtBaseMaterialDescription.Text = ""
                txtBaseLoadFlowIn.Text = ""
                txtBaseLoadFlowOut.Text = ""


                txtBaseTemperatureIn.Text = ""
                txtBaseTemperatureOut.Text = ""
                txtBaseHumidityIn.Text = ""
                txtBaseHumidityOut.Text = ""

                txtBaseCpIn.Text = ""
                txtBaseCpOut.Text = ""

                txtBaseMaterialReactingPercentage.Text = ""
                txtBaseMaterialEnergyReleased.Text = ""
                txtBaseCOReleased.Text = ""
                txtBaseCO2Released.Text = ""
                txtBaseO2Released.Text = ""

                Me.SetEnableBaseMaterial(False)

            Else
                Me.SetEnableBaseMaterial(True)

                ' Each unit is read from its own combo, with a BaseUnit fallback, so inlet and
                ' outlet can use different units. Fusing latent heat and energy released both use
                ' LatentHeat units.
                Dim H_Unit_Base As LatentHeat.Unit = DirectCast(UcCoolFusingLatentHeat.ComboBox1.SelectedItem, LatentHeat.Unit)
                If H_Unit_Base Is Nothing Then H_Unit_Base = LatentHeat.Unit.BaseUnit

                Dim TEMPERATURE_Unit_Base As Temperature.Unit = DirectCast(UcCoolFusingTemperature.ComboBox1.SelectedItem, Temperature.Unit)
                If TEMPERATURE_Unit_Base Is Nothing Then TEMPERATURE_Unit_Base = Temperature.Unit.BaseUnit

                Dim Massflow_Unit_BaseIn As MassFlow.Unit = DirectCast(UcCoolLoadFlowrateIn.ComboBox1.SelectedItem, MassFlow.Unit)
                If Massflow_Unit_BaseIn Is Nothing Then Massflow_Unit_BaseIn = MassFlow.Unit.BaseUnit
                Dim Massflow_Unit_BaseOut As MassFlow.Unit = DirectCast(UcCoolLoadFlowrateOut.ComboBox1.SelectedItem, MassFlow.Unit)
                If Massflow_Unit_BaseOut Is Nothing Then Massflow_Unit_BaseOut = MassFlow.Unit.BaseUnit

                Dim Temp_Unit_BaseIn As Temperature.Unit = DirectCast(UcCoolTemperatureIn.ComboBox1.SelectedItem, Temperature.Unit)
                If Temp_Unit_BaseIn Is Nothing Then Temp_Unit_BaseIn = Temperature.Unit.BaseUnit
                Dim Temp_Unit_BaseOut As Temperature.Unit = DirectCast(UcCoolTemperatureOut.ComboBox1.SelectedItem, Temperature.Unit)
                If Temp_Unit_BaseOut Is Nothing Then Temp_Unit_BaseOut = Temperature.Unit.BaseUnit

                Dim H_Unit_BaseIn As DryWet.Unit = DirectCast(UcCoolHumidityIn.ComboBox1.SelectedItem, DryWet.Unit)
                If H_Unit_BaseIn Is Nothing Then H_Unit_BaseIn = DryWet.Unit.BaseUnit
                Dim H_Unit_BaseOut As DryWet.Unit = DirectCast(UcCoolHumidityOut.ComboBox1.SelectedItem, DryWet.Unit)
                If H_Unit_BaseOut Is Nothing Then H_Unit_BaseOut = DryWet.Unit.BaseUnit

                Dim Cp_Unit_Base_In As SpecificHeat.Unit = DirectCast(UcCoolCpIn.ComboBox1.SelectedItem, SpecificHeat.Unit)
                If Cp_Unit_Base_In Is Nothing Then Cp_Unit_Base_In = SpecificHeat.Unit.BaseUnit

                Dim Cp_Unit_Base_Out As SpecificHeat.Unit = DirectCast(UcCoolCpOut.ComboBox1.SelectedItem, SpecificHeat.Unit)
                If Cp_Unit_Base_Out Is Nothing Then Cp_Unit_Base_Out = SpecificHeat.Unit.BaseUnit


                Dim EnergyRate_Unit_Base As LatentHeat.Unit = DirectCast(UcCoolMaterialEnergyReleased.ComboBox1.SelectedItem, LatentHeat.Unit)
                If EnergyRate_Unit_Base Is Nothing Then EnergyRate_Unit_Base = LatentHeat.Unit.BaseUnit

                txtBaseMaterialDescription.Text = mobjBaseDirectFurnace.MaterialDescription
                ' The material type is shown by selecting its string form, so the combo's items
                ' must match the strings returned by FurnaceMaterialTypeToString.
                cboBaseMaterialType.SelectedItem = DirectFurnaceEnumFunctions.FurnaceMaterialTypeToString(mobjBaseDirectFurnace.MaterialType)

                ' The fusing checkbox is enabled only for solids. For a liquid, IsFusing is
                ' written False on the furnace object itself, so this refresh changes data as well
                ' as the display. Any other type keeps its stored IsFusing value while the
                ' checkbox stays disabled.
                Me.chkBaseIsFusing.Enabled = mobjBaseDirectFurnace.MaterialType = enumFurnaceMaterialType.Solid
                If mobjBaseDirectFurnace.MaterialType = enumFurnaceMaterialType.Liquid Then mobjBaseDirectFurnace.IsFusing = False

                ' The checkbox and the fusing field enablement both follow the furnace's IsFusing
                ' value after the liquid rule above has been applied.
                Me.chkBaseIsFusing.Checked = mobjBaseDirectFurnace.IsFusing
                Me.SetEnableBaseMaterialFusing(mobjBaseDirectFurnace.IsFusing)
                ' Fusing values are filled only when fusing, with latent heat at 2 decimals and
                ' temperature at 0. Otherwise both boxes are cleared, so stale values never remain
                ' visible.
                If mobjBaseDirectFurnace.IsFusing Then
                    txtBaseFusingLatentHeat.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.FusingLatentHeat.Value(H_Unit_Base), 2)
                    txtBaseFusingTemperature.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.FusingTemperature.Value(TEMPERATURE_Unit_Base), 0)


                Else
                    txtBaseFusingLatentHeat.Text = ""
                    txtBaseFusingTemperature.Text = ""
                End If
                ' Flows get 2 decimals plus the unit's precision bonus, temperatures get 0, and
                ' humidity, Cp and energy released get 2.
                txtBaseLoadFlowIn.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.FlowLoadIn.Value(Massflow_Unit_BaseIn), 2 + Massflow_Unit_BaseIn.DecimalPrecisionBonus)
                txtBaseLoadFlowOut.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.FlowLoadOut.Value(Massflow_Unit_BaseOut), 2 + Massflow_Unit_BaseOut.DecimalPrecisionBonus)
                txtBaseTemperatureIn.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.TemperatureIn.Value(Temp_Unit_BaseIn), 0)

                txtBaseTemperatureOut.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.TemperatureOut.Value(Temp_Unit_BaseOut), 0)
                txtBaseHumidityIn.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.HumidityIn.Value(H_Unit_BaseIn), 2)
                txtBaseHumidityOut.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.HumidityOut.Value(H_Unit_BaseOut), 2)
                txtBaseCpIn.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.CpIn.Value(Cp_Unit_Base_In), 2)
                txtBaseCpOut.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.CpOut.Value(Cp_Unit_Base_Out), 2)
                ' The reacting percentage and the CO, CO2 and O2 values use FormatNumber's default
                ' precision and no unit conversion.
                txtBaseMaterialReactingPercentage.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.MaterialPercentageReacting)
                txtBaseMaterialEnergyReleased.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.MaterialEnergyReleased.Value(EnergyRate_Unit_Base), 2)
                txtBaseCOReleased.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.COReleased)
                txtBaseCO2Released.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.CO2Released)
                txtBaseO2Released.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.O2Released)
                ' The energy-exchanged fields are enabled only when the reacting percentage is
                ' above 0. A value of 0 or below disables them, though their text is still written
                ' above.
                Me.SetEnableBaseEnergyExchanged(mobjBaseDirectFurnace.MaterialPercentageReacting > 0)

            End If

        End Sub


#End Region


    End Class
End Namespace
