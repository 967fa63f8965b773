' Builds the boiler room result rows that compare a base boiler room with a proposed one: flash
' steam energy remaining, combustion air heater energy recovered, steam to process, steam cost,
' and water heater efficiency and flue gas figures. Each Generate function reads the rooms held in
' mobjBoilerRoomProject and returns a header node with room totals, often with one child row per
' equipment item. Items are paired across the two rooms by Name. A first loop covers base items,
' and a second loop adds items found only in the proposed room. A side with no matching or usable
' item gets a placeholder: Decimal.MaxValue in most rows, or the Null value of the unit type in
' the flue gas rows.
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.Boiler_Room.Economizer_System
Imports GalviNor.Integration.Framework.Boiler_Room.FlashCondenser_System
Imports GalviNor.Integration.Framework.Boiler_Room.WaterHeater_System
Imports GalviNor.Units
Imports GalviNor.Util

Namespace Boiler_Room
#Region "Additional Boiler Room Controller region"
    ''' <summary>
    ''' Boiler room controller.
    ''' </summary>
    Partial Public Class BoilerRoomController
        Inherits BaseFramework.Controller.AUtilityController
        Implements IHRToBoilerTunnel

#Region "IDeaerator Implementation"
        Implements IDeaeratorFormController
#End Region

#Region "IEconomizer Implementation"
        Implements IEconomizerFormController
#End Region

#Region "IBoiler Implementation"
        Implements IBoilerFormController
#End Region

#Region "IWaterHeater Implementation"
        Implements IWaterheaterFormController
#End Region

#Region "IFlashCondenser Implementation"
        Implements IFlashCondenserFormController
#End Region

#Region "Boiler room Results Controller"
        ''' <summary>
        ''' Returns a heat load tree for flash steam. The header holds the totals of both rooms, and
        ''' each flash condenser gets a child row. Every row uses precision 0 and unit id 30, and
        ''' its Tag repeats that id.
        ''' </summary>
        Public Function GenerateRemainingEnergyAvailable_FlashSteam() As MeasureLineNode
            Dim lintPrecision As Integer = 0
            Dim lValue As MeasureLineNode
            ' The header node holds room-wide totals. The per-condenser rows built below are added
            ' to its Nodes collection.
            Dim lControlTree As MeasureLineNode = New MeasureLineNode("Heat load")
            Dim flashCondenser As IFlashCondenser = Nothing

            lControlTree.Topic = ResourcesUtil.GetString(STR_FLASH_STEAM)
            lControlTree.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 30)
            lControlTree.DecimalPrecision = lintPrecision
            lControlTree.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
            lControlTree.Tag = 30
            ' Room totals and per-item values are always requested with False for the base room
            ' and True for the proposed room. Each pair of calls in this file follows that same
            ' pattern.
            lControlTree.Base = mobjBoilerRoomProject.BaseBoilerroom.FlashCondenserEnergyRemaining(False)
            lControlTree.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.FlashCondenserEnergyRemaining(True)

            ' The first pass goes over base condensers, so rows keep the base room's order. Each
            ' row is added to the tree before its properties are filled in.
            For Each flashCond In mobjBoilerRoomProject.BaseBoilerroom.FlashCondensers
                lValue = New MeasureLineNode("Heat load")
                lControlTree.Nodes.Add(lValue)
                lValue.Topic = flashCond.Name
                lValue.TopicLinked = True
                lValue.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 30)
                lValue.DecimalPrecision = lintPrecision
                lValue.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
                lValue.Tag = 30
                lValue.Base = mobjBoilerRoomProject.BaseBoilerroom.FlashCondenserEnergyRemaining(flashCond, False)
                ' Find looks up the proposed condenser by name and gives Nothing when the proposed
                ' room has no condenser of that name.
                flashCondenser = mobjBoilerRoomProject.ProposedBoilerroom.FlashCondensers.Find(flashCond.Name)
                If flashCondenser Is Nothing Then
                    ' A base condenser with no proposed counterpart gets Decimal.MaxValue in its
                    ' Proposed cell instead of a computed heat load.
                    lValue.Proposed = New GalviNor.Units.HeatLoad(Decimal.MaxValue)
                Else
                    lValue.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.FlashCondenserEnergyRemaining(flashCondenser, True)
                End If

            Next

            ' The second pass adds only condensers whose names are absent from the base room. A
            ' name present in both rooms therefore yields one row. For example, base {A, B} and
            ' proposed {B, C} give rows A, B, C, and C has Decimal.MaxValue as its Base.
            For Each flashCond In mobjBoilerRoomProject.ProposedBoilerroom.FlashCondensers
                If (Not mobjBoilerRoomProject.BaseBoilerroom.FlashCondensers.Contains(flashCond.Name)) Then
                    lValue = New MeasureLineNode("Heat load")
                    lControlTree.Nodes.Add(lValue)
                    lValue.Topic = flashCond.Name
                    lValue.TopicLinked = True
                    lValue.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 30)
                    lValue.DecimalPrecision = lintPrecision
                    lValue.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
                    lValue.Tag = 30
                    lValue.Base = New GalviNor.Units.HeatLoad(Decimal.MaxValue)
                    lValue.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.FlashCondenserEnergyRemaining(flashCond, True)
                End If

            Next

            Return lControlTree
        End Function

        ''' <summary>
        ''' Returns a heat load tree for combustion air heater energy recovered, using unit id 26.
        ''' It pairs boilers by name in the same way as the flash steam tree. It also substitutes
        ''' Decimal.MaxValue for any boiler whose fuel is electric, on either side.
        ''' </summary>
        Public Function GenerateAirHeaterEnergyRecovered() As MeasureLineNode
            Dim lintPrecision As Integer = 0
            Dim lValue As MeasureLineNode
            Dim lControlTree As MeasureLineNode = New MeasureLineNode("Heat load")
            Dim lboiler As IBoiler = Nothing

            lControlTree.Topic = ResourcesUtil.GetString(STR_AIR_HEATER)
            lControlTree.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 26)
            lControlTree.DecimalPrecision = lintPrecision
            lControlTree.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
            lControlTree.Tag = 26
            lControlTree.Base = mobjBoilerRoomProject.BaseBoilerroom.CombustionAirHeaterEconomizerEnergyRecovered(False)
            lControlTree.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.CombustionAirHeaterEconomizerEnergyRecovered(True)

            For Each lIBoiler In mobjBoilerRoomProject.BaseBoilerroom.Boilers
                lValue = New MeasureLineNode("Heat load")
                lControlTree.Nodes.Add(lValue)
                lValue.Topic = lIBoiler.Name
                lValue.TopicLinked = True
                lValue.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 26)
                lValue.DecimalPrecision = lintPrecision
                lValue.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
                lValue.Tag = 26
                ' Electric boilers are not passed to CombustionAirHeaterEconomizerEnergyRecovered.
                ' Their cell gets the Decimal.MaxValue placeholder instead.
                If Fuels.IsFuelElectric(lIBoiler.Fuel) Then
                    lValue.Base = New GalviNor.Units.HeatLoad(Decimal.MaxValue)
                Else
                    lValue.Base = mobjBoilerRoomProject.BaseBoilerroom.CombustionAirHeaterEconomizerEnergyRecovered(lIBoiler, False)
                End If

                ' The proposed boiler is checked twice. A missing match and an electric fuel both
                ' lead to the same placeholder.
                lboiler = mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Find(lIBoiler.Name)
                If lboiler Is Nothing Then
                    lValue.Proposed = New GalviNor.Units.HeatLoad(Decimal.MaxValue)
                Else
                    If Fuels.IsFuelElectric(lboiler.Fuel) Then
                        lValue.Proposed = New GalviNor.Units.HeatLoad(Decimal.MaxValue)
                    Else
                        lValue.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.CombustionAirHeaterEconomizerEnergyRecovered(lboiler, True)
                    End If
                End If
            Next

            ' These boilers exist only in the proposed room. Base is always the placeholder, and
            ' Proposed is computed unless the fuel is electric.
            For Each lIBoiler In mobjBoilerRoomProject.ProposedBoilerroom.Boilers
                If Not mobjBoilerRoomProject.BaseBoilerroom.Boilers.Contains(lIBoiler.Name) Then
                    lValue = New MeasureLineNode("Heat load")
                    lControlTree.Nodes.Add(lValue)
                    lValue.Topic = lIBoiler.Name
                    lValue.TopicLinked = True
                    lValue.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 26)
                    lValue.DecimalPrecision = lintPrecision
                    lValue.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
                    lValue.Tag = 26
                    lValue.Base = New GalviNor.Units.HeatLoad(Decimal.MaxValue)
                    If Fuels.IsFuelElectric(lIBoiler.Fuel) Then
                        lValue.Proposed = New GalviNor.Units.HeatLoad(Decimal.MaxValue)
                    Else
                        lValue.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.CombustionAirHeaterEconomizerEnergyRecovered(lIBoiler, True)
                    End If
                End If

            Next

            Return lControlTree
        End Function

        ''' <summary>
        ''' Returns a single steam production node with no child rows. It holds total steam to
        ''' process for both rooms, shown with 2 decimals and using unit id 1.
        ''' </summary>
        Public Function GenerateSteamDeliveredtoProcess() As MeasureLineNode
            Dim lintPrecision As Integer = 2
            Dim lControlTree As MeasureLineNode = New MeasureLineNode("Steam production")

            lControlTree.Topic = ResourcesUtil.GetString(STR_STEAM_DELIVERED_TO_PROCESS)
            lControlTree.DecimalPrecision = lintPrecision
            lControlTree.UnitsList = SteamProduction.Unit.BaseUnit.Grouping(2)
            ' The Tag matches the unit id passed to GetUnitFor on the next line, as in the other
            ' nodes here.
            lControlTree.Tag = 1
            lControlTree.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 1)
            lControlTree.Base = mobjBoilerRoomProject.BaseBoilerroom.TotalSteamToProcess(False)
            lControlTree.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.TotalSteamToProcess(True)

            Return lControlTree

        End Function

        ''' <summary>
        ''' Returns a single node for the steam to process cost, using unit id 32 and precision 0.
        ''' Unlike the other nodes, no Tag is set here.
        ''' </summary>
        Public Function GenerateSteamToProcessCostPerTonOnAnnualBase() As MeasureLineNode
            Dim lControlTree As MeasureLineNode = New MeasureLineNode("Mass Cost Time")

            lControlTree.Topic = ResourcesUtil.GetString(STR_STEAM_TO_PROCESS_COST_PER_TON_ON_ANNUAL_BASE)
            lControlTree.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 32)
            lControlTree.UnitsList = MassCostTime.Unit.BaseUnit.Grouping(2)
            lControlTree.Base = mobjBoilerRoomProject.BaseBoilerroom.RoomSteamToProcessCost(False)
            lControlTree.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.RoomSteamToProcessCost(True)
            lControlTree.DecimalPrecision = 0
            Return lControlTree
        End Function

        ''' <summary>
        ''' Returns water heater fuel-to-steam efficiencies as preformatted string rows in percent,
        ''' with one decimal. The header holds room totals and each child row holds one water
        ''' heater.
        ''' </summary>
        Public Function GenerateWaterheaterEfficiency() As StringLineNode
            Dim lEfficiencyHeader As StringLineNode
            Dim lEfficiencyValue As StringLineNode
            Dim lBaseBoilerroom As Boilerroom = mobjBoilerRoomProject.BaseBoilerroom
            Dim lProposedBoilerroom = mobjBoilerRoomProject.ProposedBoilerroom
            ' The totals are computed first for the header. lBase and lProposed are then reused as
            ' per-heater values inside the loops.
            Dim lBase As Decimal = lBaseBoilerroom.CalculateWaterheaterTotalEfficiency()
            Dim lProposed As Decimal = lProposedBoilerroom.CalculateWaterheaterTotalEfficiency()

            ' The header cells are already formatted text. The difference column comes from
            ' FormatDifferenceResults applied to the same two decimals.
            lEfficiencyHeader = New StringLineNode(ResourcesUtil.GetString(1905), "%",
                                                   UtilModule.FormatNumber(lBase, 1),
                                                   UtilModule.FormatNumber(lProposed, 1),
                                                   FormatDifferenceResults(lBase, lProposed, 1),
                                                   1)

            Dim lWaterheater As IWaterHeater

            ' Loops over base heaters. An invalid heater gets Decimal.MaxValue in place of an
            ' efficiency.
            For Each lWaterheater In lBaseBoilerroom.WaterHeaters
                If lWaterheater.IsValid Then
                    ' For a valid base heater, three steps run before FuelToSteamEfficiency is
                    ' read. The radiation ratio is set from CalculateRadiationLosses, the
                    ' atomization ratio is set to zero, and the fuel property ratios are
                    ' recalculated. The value read therefore reflects these inputs.
                    lWaterheater.Combustion.RatioRayonnement = lWaterheater.CalculateRadiationLosses()
                    lWaterheater.Combustion.AtomizationRatioPerKgOfFuel = 0
                    lWaterheater.Combustion.CalculateFuelPropertiesRatios()
                    lBase = lWaterheater.Combustion.Efficiency.FuelToSteamEfficiency
                Else
                    lBase = Decimal.MaxValue
                End If

                Dim lepw As IWaterHeater = lProposedBoilerroom.WaterHeaters.Find(lWaterheater.Name)
                ' The proposed heater must both exist by name and be valid. Otherwise its cell
                ' gets the placeholder. Its efficiency is read directly, without the recalculation
                ' done for the base heater.
                If lepw IsNot Nothing AndAlso lepw.IsValid Then
                    Dim properties = lepw.Fuel.Properties
                    lProposed = lepw.Combustion.Efficiency.FuelToSteamEfficiency
                Else
                    lProposed = Decimal.MaxValue
                End If

                lEfficiencyValue = New StringLineNode(lWaterheater.Name, "%",
                                UtilModule.FormatNumber(lBase, 1),
                                UtilModule.FormatNumber(lProposed, 1),
                                FormatDifferenceResults(lBase, lProposed, 1),
                                1)

                lEfficiencyValue.TopicLinked = True
                lEfficiencyHeader.Nodes.Add(lEfficiencyValue)
            Next

            ' Adds rows for heaters present only in the proposed room, skipping names already
            ' covered by the base loop.
            For Each lProposedWaterheater In lProposedBoilerroom.WaterHeaters
                If Not lBaseBoilerroom.WaterHeaters.Contains(lProposedWaterheater.Name) Then
                    If lProposedWaterheater.IsValid Then
                        Dim properties = lProposedWaterheater.Fuel.Properties
                        lProposed = lProposedWaterheater.Combustion.Efficiency.FuelToSteamEfficiency
                    Else
                        lProposed = Decimal.MaxValue
                    End If

                    ' The base column and the difference are formatted from Decimal.MaxValue
                    ' directly, because no base heater exists for this name.
                    lEfficiencyValue = New StringLineNode(lProposedWaterheater.Name, "%",
                                        UtilModule.FormatNumber(Decimal.MaxValue, 1),
                                        UtilModule.FormatNumber(lProposed, 1),
                                        FormatDifferenceResults(Decimal.MaxValue, lProposed, 1),
                                        1)

                    lEfficiencyValue.TopicLinked = True
                    lEfficiencyHeader.Nodes.Add(lEfficiencyValue)
                End If
            Next

            Return lEfficiencyHeader
        End Function

        ''' <summary>
        ''' Returns flue gas energy available per water heater under a heat load header using unit
        ''' id 40. It then appends a mass flow node using unit id 41, which carries the total flue
        ''' gas flow rate and per-heater flow rows.
        ''' </summary>
        Public Function GenerateWaterheaterEnergyFluegas() As MeasureLineNode
            Dim lintPrecision As Integer = 1
            Dim lHeatLoadHeader As MeasureLineNode = New MeasureLineNode("Heat load")
            Dim lUnitField As AUnit
            Dim lbase As Boilerroom = mobjBoilerRoomProject.BaseBoilerroom
            Dim lProposed As Boilerroom = mobjBoilerRoomProject.ProposedBoilerroom
            ' Room totals are calculated before any rows are built. They feed the header
            ' constructor.
            Dim lBaseHeatload As HeatLoad = lbase.CalculateWaterheaterTotalEnergyAvailableInFluegas
            Dim lProposedHeatload As HeatLoad = lProposed.CalculateWaterheaterTotalEnergyAvailableInFluegas

            lUnitField = UnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 40)
            ' The header topic is built by joining resource string 1243 with the literal text
            ' "20°C)".
            lHeatLoadHeader = New MeasureLineNode(ResourcesUtil.GetString(1243) & "20°C)",
                                                    lUnitField,
                                                    lBaseHeatload,
                                                    lProposedHeatload,
                                                    0, lUnitField.Denotation)

            lHeatLoadHeader.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
            lHeatLoadHeader.Tag = 40


            Dim lValue As MeasureLineNode
            Dim lProposedWaterheater As IWaterHeater

            ' Each base heater gets a heat load row. Its Proposed value comes from the heater with
            ' the same name in the proposed room.
            For Each lWaterheater In lbase.WaterHeaters
                lValue = New MeasureLineNode("Heat load")
                lValue.Topic = lWaterheater.Name
                lValue.TopicLinked = True
                lValue.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
                lValue.Unit = lUnitField
                lValue.DecimalPrecision = lintPrecision
                lValue.Tag = 40

                lBaseHeatload = lbase.WaterheaterTotalEnergyAvailableInFluegas(lWaterheater)
                lValue.Base = lBaseHeatload

                lProposedWaterheater = lProposed.WaterHeaters.Find(lWaterheater.Name)

                If lProposedWaterheater IsNot Nothing Then
                    lProposedHeatload = lProposed.WaterheaterTotalEnergyAvailableInFluegas(lProposedWaterheater)
                Else
                    ' These rows use HeatLoad.Null when no match exists, where the other trees use
                    ' Decimal.MaxValue.
                    lProposedHeatload = GalviNor.Units.HeatLoad.Null
                End If
                lValue.Proposed = lProposedHeatload
                lHeatLoadHeader.Nodes.Add(lValue)
            Next

            For Each lProposedWaterheater In lProposed.WaterHeaters
                If Not lbase.WaterHeaters.Contains(lProposedWaterheater.Name) Then
                    lValue = New MeasureLineNode("Heat load")
                    lValue.Topic = lProposedWaterheater.Name
                    lValue.TopicLinked = True
                    lValue.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
                    lValue.Unit = lUnitField
                    lValue.DecimalPrecision = lintPrecision
                    lValue.Tag = 40
                    ' Base is HeatLoad.Null for a heater that exists only in the proposed room.
                    lValue.Base = GalviNor.Units.HeatLoad.Null
                    lProposedHeatload = lProposed.WaterheaterTotalEnergyAvailableInFluegas(lProposedWaterheater)
                    lValue.Proposed = lProposedHeatload
                    lHeatLoadHeader.Nodes.Add(lValue)
                End If
            Next

            ' lUnitField is switched to unit id 41 here. The flow rate node and all per-heater
            ' flow rows below share this unit.
            lUnitField = UnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 41)
            Dim lbaseFlowrate As MassFlow = lbase.CalculateWaterheaterTotalFluegasFlowrate
            Dim lproposedFlowrate As MassFlow = lProposed.CalculateWaterheaterTotalFluegasFlowrate
            ' lValue is reassigned to the total flow rate node. The per-heater loops below attach
            ' their rows to this node.
            lValue = New MeasureLineNode(ResourcesUtil.GetString(1244),
                                                   lUnitField,
                                                   lbaseFlowrate,
                                                   lproposedFlowrate,
                                                   0, lUnitField.Denotation)

            lValue.UnitsList = MassFlow.Unit.BaseUnit.Grouping(2)
            lValue.Tag = 41

            ' The flow rate node is added as the last child of the heat load header. The header's
            ' children are therefore the per-heater heat load rows, followed by this one flow
            ' node.
            lHeatLoadHeader.Nodes.Add(lValue)

            Dim lWaterheaterHeader As MeasureLineNode

            ' Per-heater flow rows are nested under the flow rate node, not under the header. They
            ' use the same name pairing as the heat load rows above.
            For Each lbaseWaterheater In lbase.WaterHeaters
                lWaterheaterHeader = New MeasureLineNode("Heat load")
                lWaterheaterHeader.Topic = lbaseWaterheater.Name
                lWaterheaterHeader.TopicLinked = True
                lWaterheaterHeader.UnitsList = MassFlow.Unit.BaseUnit.Grouping(2)
                lWaterheaterHeader.Unit = lUnitField
                lWaterheaterHeader.DecimalPrecision = lintPrecision
                lWaterheaterHeader.Tag = 41

                lbaseFlowrate = lbase.WaterheaterFluegasFlowrate(lbaseWaterheater)
                lWaterheaterHeader.Base = lbaseFlowrate

                lProposedWaterheater = lProposed.WaterHeaters.Find(lbaseWaterheater.Name)

                If lProposedWaterheater IsNot Nothing Then
                    lproposedFlowrate = lProposed.WaterheaterFluegasFlowrate(lProposedWaterheater)
                Else
                    ' A base heater with no proposed counterpart shows MassFlow.Null as its
                    ' proposed flow rate.
                    lproposedFlowrate = MassFlow.Null
                End If

                lWaterheaterHeader.Proposed = lproposedFlowrate
                lValue.Nodes.Add(lWaterheaterHeader)
            Next

            ' Heaters found only in the proposed room get a flow row whose Base is MassFlow.Null.
            For Each lProposedWaterheater In lProposed.WaterHeaters
                If Not lbase.WaterHeaters.Contains(lProposedWaterheater.Name) Then
                    lWaterheaterHeader = New MeasureLineNode("Heat load")
                    lWaterheaterHeader.Topic = lProposedWaterheater.Name
                    lWaterheaterHeader.TopicLinked = True
                    lWaterheaterHeader.UnitsList = MassFlow.Unit.BaseUnit.Grouping(2)
                    lWaterheaterHeader.Unit = lUnitField
                    lWaterheaterHeader.DecimalPrecision = lintPrecision
                    lWaterheaterHeader.Tag = 41
                    lWaterheaterHeader.Base = MassFlow.Null

                    lproposedFlowrate = lProposed.WaterheaterFluegasFlowrate(lProposedWaterheater)
                    lWaterheaterHeader.Proposed = lproposedFlowrate
                    lValue.Nodes.Add(lWaterheaterHeader)
                End If
            Next

            ' The returned header contains the heat load rows directly, and the flow rates one
            ' level deeper under the flow node.
            Return lHeatLoadHeader
        End Function

#End Region
    End Class
#End Region
End Namespace
