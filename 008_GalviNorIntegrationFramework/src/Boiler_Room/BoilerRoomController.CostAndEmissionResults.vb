' Builds the result rows that compare a base boiler room with a proposed one: fuel heat load,
' annual fuel cost, steam cost per ton, CO2 emissions and feed water. Each generator first fills a
' parent row with room-level values. It then adds one child row per equipment item: it walks the
' base room's items, looks up each proposed counterpart by name, and finally adds the
' proposed-only items. A side where an item has no counterpart is filled with -1 instead of a
' computed value. Every method reads the shared mobjBoilerRoomProject and mobjUnitManager fields,
' so both must be set before any generator runs. Room and boiler calculations take False for the
' base side and True for the proposed side.
Option Explicit On

Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Units
Imports GalviNor.Util
Namespace Boiler_Room
    ''' <summary>
    '''  Boiler steam producer
    ''' </summary>
    Partial Public Class BoilerRoomController : Inherits AUtilityController
        Implements IHRToBoilerTunnel, IDeaeratorFormController, IEconomizerFormController, IBoilerFormController, IWaterheaterFormController, IFlashCondenserFormController

#Region "Boiler Room Operating costs"

        ''' <summary>
        ''' Produces a heat-load tree whose parent holds room fuel usage and whose children hold
        ''' each boiler's fuel energy. The parent and every child use key 7 for both the unit lookup
        ''' and Tag, and share the same unit list, so all rows of this tree display in one unit.
        ''' </summary>
        Public Function GenerateFuelUsageKW() As MeasureLineNode
            Dim FuelKW As MeasureLineNode
            Dim FuelUsageKW As New MeasureLineNode("Heat load")
            Dim Boiler As Boiler_System.IBoiler = Nothing
            Dim BaseBoiler As Boiler_System.IBoiler
            FuelUsageKW.Topic = LanguageResources.ResourcesUtil.GetString(STR_FUEL_USAGE) &
                " (kW)"
            FuelUsageKW.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILERROOMRESULTS, 7)
            FuelUsageKW.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(2)
            FuelUsageKW.DecimalPrecision = 2
            FuelUsageKW.Tag = 7
            ' The Boolean passed to each room selects the base (False) or proposed (True)
            ' calculation, matching the room it is called on; swapping it would mix the two
            ' scenarios.
            FuelUsageKW.Base = mobjBoilerRoomProject.BaseBoilerroom.FuelUsageKW(False)
            FuelUsageKW.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.FuelUsageKW(True)

            ' First pass: one child per base boiler. Matching is by name only, so a boiler renamed
            ' in the proposed room yields two rows, a base-only row here and a proposed-only row
            ' in the second pass.
            For Each BaseBoiler In mobjBoilerRoomProject.BaseBoilerroom.Boilers
                FuelKW = New MeasureLineNode("Heat load")
                FuelUsageKW.Nodes.Add(FuelKW)
                FuelKW.Topic = BaseBoiler.Name
                FuelKW.TopicLinked = True
                FuelKW.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILERROOMRESULTS, 7)
                FuelKW.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(2)
                FuelKW.DecimalPrecision = 2
                FuelKW.Tag = 7
                FuelKW.Base = mobjBoilerRoomProject.BaseBoilerroom.BoilerFuelEnergy(BaseBoiler, False, Nothing)
                Boiler = mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Find(BaseBoiler.Name)
                If Boiler Is Nothing Then
                    ' No proposed boiler has this name, so -1 fills the proposed column instead of
                    ' a computed energy.
                    FuelKW.Proposed = New Units.HeatLoad(-1)
                Else
                    FuelKW.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.BoilerFuelEnergy(Boiler, True, Nothing)
                End If
            Next
            ' Second pass reuses the Boiler variable as its loop variable and adds only proposed
            ' boilers whose names are not in the base room. Boilers present in both rooms were
            ' already emitted above, so each name appears once.
            For Each Boiler In mobjBoilerRoomProject.ProposedBoilerroom.Boilers
                If mobjBoilerRoomProject.BaseBoilerroom.Boilers.Contains(Boiler.Name) = False Then 'check if objects exist in BASE project
                    FuelKW = New MeasureLineNode("Heat load")
                    FuelUsageKW.Nodes.Add(FuelKW)
                    FuelKW.Topic = Boiler.Name
                    FuelKW.TopicLinked = True
                    FuelKW.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILERROOMRESULTS, 7)
                    FuelKW.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(2)
                    FuelKW.Tag = 7
                    ' This boiler has no base counterpart, so the base column gets -1.
                    FuelKW.Base = New Units.HeatLoad(-1)
                    FuelKW.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.BoilerFuelEnergy(Boiler, True, Nothing)
                End If
            Next
            Return FuelUsageKW
        End Function

        ''' <summary>
        ''' Sums CalculateBoilerAnnualFuelCost over every boiler of the room chosen by IsProposed.
        ''' It returns -1 when the room has no boiler collection or an empty one. It also returns
        ''' -1, discarding any partial sum, as soon as one boiler reports IsValid False. Any
        ''' exception is passed to ExceptionAppend and likewise yields -1. Example: two valid
        ''' boilers costing 1200 and 800 return 2000; if the second were invalid the result would be
        ''' -1.
        ''' </summary>
        Public Function RoomFuelCostPerYear(ByVal IsProposed As Boolean) As Decimal
            Try
                Dim Room As Boilerroom_System.Boilerroom = mobjBoilerRoomProject(IsProposed)
                If Room.Boilers Is Nothing Then Return -1
                If Room.Boilers.Count <= 0 Then Return -1
                Dim roomCost As Decimal = 0
                For Each RoomBoiler As Boiler_System.IBoiler In Room.Boilers
                    If RoomBoiler.IsValid = False Then Return -1
                    ' If IsValidNumber rejects the running total, the total restarts at zero
                    ' before the next boiler's cost is added.
                    If UtilModule.IsValidNumber(roomCost) = False Then roomCost = 0
                    roomCost += CalculateBoilerAnnualFuelCost(RoomBoiler, IsProposed)
                Next
                Return roomCost
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Function

        ''' <summary>
        ''' Produces pre-formatted text rows for annual fuel cost: a room total with a difference
        ''' column, then one child per boiler. Computed values are formatted with Format 0, while
        ''' placeholder -1 values are formatted with 1.
        ''' </summary>
        Public Function GenerateAnnualFuelCost() As StringLineNode
            Dim Format As Integer = 0
            Dim FuelCost As New StringLineNode
            Dim FuelAnnualCost As New StringLineNode
            Dim Boiler As Boiler_System.IBoiler = Nothing
            Dim BaseBoiler As Boiler_System.IBoiler
            FuelAnnualCost.Topic = LanguageResources.ResourcesUtil.GetString(STR_ANNUAL_FUEL_COST)
            FuelAnnualCost.Unit = LanguageResources.ResourcesUtil.GetString(STR_COST_PER_YR)
            ' RoomFuelCostPerYear is evaluated again for the Difference column instead of reusing
            ' these results. Both evaluations must therefore see the same project state to stay
            ' consistent.
            FuelAnnualCost.Base = UtilModule.FormatNumber(Me.RoomFuelCostPerYear(False), Format, Nothing)
            FuelAnnualCost.Proposed = UtilModule.FormatNumber(Me.RoomFuelCostPerYear(True), Format, Nothing)
            ' FormatDifferenceResults receives the base value first and the proposed value second;
            ' the same argument order is used for the per-boiler rows.
            FuelAnnualCost.Difference = FormatDifferenceResults(Me.RoomFuelCostPerYear(False), Me.RoomFuelCostPerYear(True), Format)

            For Each BaseBoiler In mobjBoilerRoomProject.BaseBoilerroom.Boilers
                FuelCost = New StringLineNode
                FuelAnnualCost.Nodes.Add(FuelCost)
                FuelCost.Topic = BaseBoiler.Name
                FuelCost.TopicLinked = True
                FuelCost.Unit = LanguageResources.ResourcesUtil.GetString(STR_COST_PER_YR)

                FuelCost.Base = UtilModule.FormatNumber(Me.CalculateBoilerAnnualFuelCost(BaseBoiler, False), Format, Nothing)
                Boiler = mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Find(BaseBoiler.Name)
                If (Boiler Is Nothing) Then
                    ' Without a proposed counterpart, both the proposed and the difference columns
                    ' show the formatted -1 placeholder.
                    FuelCost.Proposed = UtilModule.FormatNumber(-1, 1, Nothing)
                    FuelCost.Difference = UtilModule.FormatNumber(-1, 1, Nothing)
                Else
                    FuelCost.Proposed = UtilModule.FormatNumber(Me.CalculateBoilerAnnualFuelCost(Boiler, True), Format, Nothing)
                    ' Each boiler's annual cost is recalculated here for the difference rather
                    ' than taken from the strings already written to Base and Proposed.
                    FuelCost.Difference = FormatDifferenceResults(Me.CalculateBoilerAnnualFuelCost(BaseBoiler, False), Me.CalculateBoilerAnnualFuelCost(Boiler, True), Format)
                End If
            Next
            ' Adds proposed-only boilers, whose base and difference columns both get the -1
            ' placeholder.
            For Each Boiler In mobjBoilerRoomProject.ProposedBoilerroom.Boilers
                If mobjBoilerRoomProject.BaseBoilerroom.Boilers.Contains(Boiler.Name) = False Then 'check if objects exist in BASE project
                    FuelCost = New StringLineNode
                    FuelAnnualCost.Nodes.Add(FuelCost)
                    FuelCost.Topic = Boiler.Name
                    FuelCost.TopicLinked = True
                    FuelCost.Unit = LanguageResources.ResourcesUtil.GetString(STR_COST_PER_YR)
                    FuelCost.Base = UtilModule.FormatNumber(-1, 1, Nothing)
                    FuelCost.Proposed = UtilModule.FormatNumber(Me.CalculateBoilerAnnualFuelCost(Boiler, True), Format, Nothing)
                    FuelCost.Difference = UtilModule.FormatNumber(-1, 1, Nothing)
                End If
            Next
            Return FuelAnnualCost
        End Function

        ''' <summary>
        ''' Produces a mass-cost tree with the room's steam cost per ton as parent and each boiler's
        ''' net steam cost per ton as children. Values are shown with two decimals, and key 33
        ''' selects the unit.
        ''' </summary>
        Public Function GenerateSteamCost() As MeasureLineNode
            Dim Format As Integer = 2
            Dim BoilerCostperTon As MeasureLineNode
            Dim SteamCostperTon As New MeasureLineNode("Mass Cost")
            Dim Boiler As Boiler_System.IBoiler = Nothing
            Dim BaseBoiler As Boiler_System.IBoiler
            SteamCostperTon.Topic = LanguageResources.ResourcesUtil.GetString(STR_STEAM_COST)
            SteamCostperTon.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILERROOMRESULTS, 33)
            ' The unit is compared by Denotation. Any configured unit denoted like dollar per kilo
            ' is therefore shown as dollar per metric ton instead, and the parent and children
            ' each repeat this swap so that they match.
            If SteamCostperTon.Unit.Denotation = Units.MassCost.Unit.DollarPerKilo.Denotation Then SteamCostperTon.Unit = Units.MassCost.Unit.DollarPerMetricTon 'display the correct units
            SteamCostperTon.UnitsList = Units.MassCost.Unit.BaseUnit.Grouping(2)
            ' The parent uses BoilerSteamCostPerTon for the room, while the children below use
            ' BoilerNetSteamCostPerTon per boiler.
            SteamCostperTon.Base = Me.BoilerSteamCostPerTon(False)
            SteamCostperTon.Proposed = Me.BoilerSteamCostPerTon(True)
            SteamCostperTon.DecimalPrecision = Format
            For Each BaseBoiler In mobjBoilerRoomProject.BaseBoilerroom.Boilers
                BoilerCostperTon = New MeasureLineNode("Mass Cost")
                SteamCostperTon.Nodes.Add(BoilerCostperTon)
                BoilerCostperTon.Topic = BaseBoiler.Name
                BoilerCostperTon.TopicLinked = True
                BoilerCostperTon.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILERROOMRESULTS, 33)
                If BoilerCostperTon.Unit.Denotation = Units.MassCost.Unit.DollarPerKilo.Denotation Then BoilerCostperTon.Unit = Units.MassCost.Unit.DollarPerMetricTon
                BoilerCostperTon.UnitsList = Units.MassCost.Unit.BaseUnit.Grouping(2)
                BoilerCostperTon.Base = Me.BoilerNetSteamCostPerTon(BaseBoiler, False)
                BoilerCostperTon.DecimalPrecision = Format
                Boiler = mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Find(BaseBoiler.Name)
                If (Boiler Is Nothing) Then
                    ' No proposed boiler shares this name, so the proposed column holds
                    ' MassCost(-1).
                    BoilerCostperTon.Proposed = New Units.MassCost(-1)
                Else
                    BoilerCostperTon.Proposed = Me.BoilerNetSteamCostPerTon(Boiler, True)
                End If
            Next
            ' Proposed-only boilers get a MassCost(-1) base and their own net steam cost as
            ' proposed.
            For Each Boiler In mobjBoilerRoomProject.ProposedBoilerroom.Boilers
                If mobjBoilerRoomProject.BaseBoilerroom.Boilers.Contains(Boiler.Name) = False Then 'check if objects exist in BASE project
                    BoilerCostperTon = New MeasureLineNode("Mass Cost")
                    SteamCostperTon.Nodes.Add(BoilerCostperTon)
                    BoilerCostperTon.Topic = Boiler.Name
                    BoilerCostperTon.TopicLinked = True
                    BoilerCostperTon.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILERROOMRESULTS, 33)
                    If BoilerCostperTon.Unit.Denotation = Units.MassCost.Unit.DollarPerKilo.Denotation Then BoilerCostperTon.Unit = Units.MassCost.Unit.DollarPerMetricTon
                    BoilerCostperTon.UnitsList = Units.MassCost.Unit.BaseUnit.Grouping(2)
                    BoilerCostperTon.Base = New Units.MassCost(-1)
                    BoilerCostperTon.Proposed = Me.BoilerNetSteamCostPerTon(Boiler, True)
                    BoilerCostperTon.DecimalPrecision = Format
                End If
            Next
            Return SteamCostperTon
        End Function

        ''' <summary>
        ''' Produces text rows for annual CO2: a room total followed by children in a fixed order.
        ''' The children are base boilers, then proposed-only boilers, then base water heaters, then
        ''' proposed-only water heaters, all matched by name within their own kind.
        ''' </summary>
        Public Function GenerateCO2Emissions() As StringLineNode
            Dim Format As Integer = 0
            Dim BoilerCO2Rate As New StringLineNode
            Dim CO2Rate As New StringLineNode
            Dim Boiler As Boiler_System.IBoiler = Nothing
            Dim BaseBoiler As Boiler_System.IBoiler
            Dim WaterHeater As WaterHeater_System.IWaterHeater = Nothing
            Dim BaseWaterHeater As WaterHeater_System.IWaterHeater
            CO2Rate.Topic = LanguageResources.ResourcesUtil.GetString(STR_CO2_EMISSIONS)
            CO2Rate.Unit = LanguageResources.ResourcesUtil.GetString(STR_T_PER_YR)
            ' Room emissions are converted to metric tons per year before formatting, so the
            ' numbers agree with the STR_T_PER_YR label whatever unit the emissions object
            ' carries.
            CO2Rate.Base = UtilModule.FormatNumber(mobjBoilerRoomProject.BaseBoilerroom.CO2Emissions(False).Value(Units.MassFlow.Unit.MetricTonPerYear), Format, Nothing)
            CO2Rate.Proposed = UtilModule.FormatNumber(mobjBoilerRoomProject.ProposedBoilerroom.CO2Emissions(True).Value(Units.MassFlow.Unit.MetricTonPerYear), Format, Nothing)
            CO2Rate.Difference = FormatDifferenceResults(Me.mobjBoilerRoomProject.BaseBoilerroom.CO2Emissions(False).Value(Units.MassFlow.Unit.MetricTonPerYear), Me.mobjBoilerRoomProject.ProposedBoilerroom.CO2Emissions(True).Value(Units.MassFlow.Unit.MetricTonPerYear), Format)

            For Each BaseBoiler In mobjBoilerRoomProject.BaseBoilerroom.Boilers
                BoilerCO2Rate = New StringLineNode
                CO2Rate.Nodes.Add(BoilerCO2Rate)
                BoilerCO2Rate.Topic = BaseBoiler.Name
                BoilerCO2Rate.TopicLinked = True
                BoilerCO2Rate.Unit = LanguageResources.ResourcesUtil.GetString(STR_T_PER_YR)
                ' Per-item values are passed to UnitUtil.FormatNumber as measures, not as
                ' converted numbers, unlike the room totals above.
                BoilerCO2Rate.Base = UnitUtil.FormatNumber(mobjBoilerRoomProject.BaseBoilerroom.BoilerAnnualCO2Emissions(BaseBoiler, False), Format, Nothing)
                Boiler = mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Find(BaseBoiler.Name)
                If (Boiler Is Nothing) Then
                    BoilerCO2Rate.Proposed = UtilModule.FormatNumber(-1, 1, Nothing)
                    BoilerCO2Rate.Difference = UtilModule.FormatNumber(-1, 1, Nothing)
                Else
                    BoilerCO2Rate.Proposed = UnitUtil.FormatNumber(mobjBoilerRoomProject.ProposedBoilerroom.BoilerAnnualCO2Emissions(Boiler, True), Format, Nothing)
                    ' The per-boiler difference calls Substract on the proposed emissions with the
                    ' base emissions as argument. This differs from the room row, which uses
                    ' FormatDifferenceResults.
                    BoilerCO2Rate.Difference = UnitUtil.FormatNumber(mobjBoilerRoomProject.ProposedBoilerroom.BoilerAnnualCO2Emissions(Boiler, True).Substract(mobjBoilerRoomProject.BaseBoilerroom.BoilerAnnualCO2Emissions(BaseBoiler, False)), Format, Nothing)
                End If
            Next
            ' Adds proposed boilers missing from the base room, with -1 placeholders for base and
            ' difference.
            For Each Boiler In mobjBoilerRoomProject.ProposedBoilerroom.Boilers
                If mobjBoilerRoomProject.BaseBoilerroom.Boilers.Contains(Boiler.Name) = False Then 'check if objects exist in BASE project
                    BoilerCO2Rate = New StringLineNode
                    CO2Rate.Nodes.Add(BoilerCO2Rate)
                    BoilerCO2Rate.Topic = Boiler.Name
                    BoilerCO2Rate.TopicLinked = True
                    BoilerCO2Rate.Unit = LanguageResources.ResourcesUtil.GetString(STR_T_PER_YR)
                    BoilerCO2Rate.Base = UtilModule.FormatNumber(-1, 1, Nothing)
                    BoilerCO2Rate.Proposed = UnitUtil.FormatNumber(mobjBoilerRoomProject.ProposedBoilerroom.BoilerAnnualCO2Emissions(Boiler, True), Format, Nothing)
                    BoilerCO2Rate.Difference = UtilModule.FormatNumber(-1, 1, Nothing)
                End If
            Next
            ' Water heater emissions are taken without a base or proposed flag; the scenario is
            ' fixed only by which room's method is called.
            For Each BaseWaterHeater In mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters
                BoilerCO2Rate = New StringLineNode
                CO2Rate.Nodes.Add(BoilerCO2Rate)
                BoilerCO2Rate.Topic = BaseWaterHeater.Name
                BoilerCO2Rate.TopicLinked = True
                BoilerCO2Rate.Unit = LanguageResources.ResourcesUtil.GetString(STR_T_PER_YR)
                BoilerCO2Rate.Base = UnitUtil.FormatNumber(mobjBoilerRoomProject.BaseBoilerroom.WaterHeaterAnnualCO2Emissions(BaseWaterHeater), Format, Nothing)
                ' Water heaters are matched across rooms by name, the same way boilers are.
                WaterHeater = mobjBoilerRoomProject.ProposedBoilerroom.WaterHeaters.Find(BaseWaterHeater.Name)
                If (WaterHeater Is Nothing) Then
                    BoilerCO2Rate.Proposed = UtilModule.FormatNumber(-1, 1, Nothing)
                    BoilerCO2Rate.Difference = UtilModule.FormatNumber(-1, 1, Nothing)
                Else
                    BoilerCO2Rate.Proposed = UnitUtil.FormatNumber(mobjBoilerRoomProject.ProposedBoilerroom.WaterHeaterAnnualCO2Emissions(WaterHeater), Format, Nothing)
                    ' The water heater difference is formed with Substract on the proposed value,
                    ' just like the boiler rows.
                    BoilerCO2Rate.Difference = UnitUtil.FormatNumber(mobjBoilerRoomProject.ProposedBoilerroom.WaterHeaterAnnualCO2Emissions(WaterHeater).Substract(Me.mobjBoilerRoomProject.BaseBoilerroom.WaterHeaterAnnualCO2Emissions(BaseWaterHeater)), Format, Nothing)
                End If
            Next
            ' Adds proposed-only water heaters with -1 placeholders for base and difference.
            For Each WaterHeater In mobjBoilerRoomProject.ProposedBoilerroom.WaterHeaters
                If mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters.Contains(WaterHeater.Name) = False Then 'check if objects exist in BASE project
                    BoilerCO2Rate = New StringLineNode
                    CO2Rate.Nodes.Add(BoilerCO2Rate)
                    BoilerCO2Rate.Topic = WaterHeater.Name
                    BoilerCO2Rate.TopicLinked = True
                    BoilerCO2Rate.Unit = LanguageResources.ResourcesUtil.GetString(STR_T_PER_YR)
                    BoilerCO2Rate.Base = UtilModule.FormatNumber(-1, 1, Nothing)
                    BoilerCO2Rate.Proposed = UnitUtil.FormatNumber(mobjBoilerRoomProject.ProposedBoilerroom.WaterHeaterAnnualCO2Emissions(WaterHeater), Format, Nothing)
                    BoilerCO2Rate.Difference = UtilModule.FormatNumber(-1, 1, Nothing)
                End If
            Next
            Return CO2Rate
        End Function

#End Region


        ''' <summary>
        ''' Produces the feed-water tree: room total feed-water mass flow on the parent, using key
        ''' 10 and one decimal. Five child nodes follow, each built by its own helper.
        ''' </summary>
        Public Function GenerateFeedWater() As MeasureLineNode
            Dim Format As Integer = 1
            Dim FeedWaterFlow As MeasureLineNode
            Dim FeedWaterTotalFlowRateBoilerRoom As New MeasureLineNode("Mass flow")
            FeedWaterTotalFlowRateBoilerRoom.Topic = LanguageResources.ResourcesUtil.GetString(STR_FEEDWATER)
            FeedWaterTotalFlowRateBoilerRoom.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILERROOMRESULTS, 10)
            FeedWaterTotalFlowRateBoilerRoom.DecimalPrecision = Format
            FeedWaterTotalFlowRateBoilerRoom.UnitsList = Units.MassFlow.Unit.BaseUnit.Grouping(1)
            FeedWaterTotalFlowRateBoilerRoom.Tag = 10
            ' Base uses False and proposed uses True, following the same scenario convention as
            ' the other generators.
            FeedWaterTotalFlowRateBoilerRoom.Base = mobjBoilerRoomProject.BaseBoilerroom.FeedWaterTotalFlowRate(False)
            FeedWaterTotalFlowRateBoilerRoom.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.FeedWaterTotalFlowRate(True)

            'Feed water = total flow

            FeedWaterFlow = New MeasureLineNode("Mass flow")
            ' Each child is exactly the node the helper returns, so its quantity type, unit and
            ' values come from that helper.
            FeedWaterFlow = GenerateFeedWater_TotalFlowRate()
            FeedWaterTotalFlowRateBoilerRoom.Nodes.Add(FeedWaterFlow)

            'make-up
            FeedWaterFlow = New MeasureLineNode("Mass flow")
            ' Children are added in a fixed order: total flow, make-up, condensate return, heat
            ' recovery, final temperature. This order is the order they appear under the parent.
            FeedWaterFlow = GenerateFeedWater_MakeUpFlowRate()
            FeedWaterTotalFlowRateBoilerRoom.Nodes.Add(FeedWaterFlow)

            'cond
            FeedWaterFlow = New MeasureLineNode("Mass flow")
            FeedWaterFlow = GenerateFeedWater_CondReturnFlowRate()
            FeedWaterTotalFlowRateBoilerRoom.Nodes.Add(FeedWaterFlow)

            'HeatRecovery
            FeedWaterFlow = New MeasureLineNode("Heat load")
            ' Heat recovery is a heat-load row and final temperature is a temperature row, so the
            ' parent's children do not all share its mass-flow units.
            FeedWaterFlow = GenerateFeedWater_HeatRecovery()
            FeedWaterTotalFlowRateBoilerRoom.Nodes.Add(FeedWaterFlow)

            'Fin. temp
            FeedWaterFlow = New MeasureLineNode("Temperature")
            FeedWaterFlow = GenerateFeedWater_FinalTemperature()
            FeedWaterTotalFlowRateBoilerRoom.Nodes.Add(FeedWaterFlow)

            Return FeedWaterTotalFlowRateBoilerRoom
        End Function
    End Class
End Namespace
