' Builds the water-heater rows of the boiler-room results form and sends equipment report requests
' to the right generator. Each Generate method reads the base and proposed boilerrooms from
' mobjBoilerRoomProject and builds a parent row from their totals. It then adds one child row per
' water heater in two passes. The first pass walks the base heaters and finds the proposed heater
' with the same Name. The second pass adds heaters found only in the proposed room. A side with no
' heater gets a placeholder value. The report region walks equipment in the same
' base-then-proposed-only order and dispatches each name by its equipment type.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.Reporting
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.ISubBoilerroomCtrl
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Integration.LanguageResources
Imports MigraDocCore.DocumentObjectModel

Namespace Boiler_Room
Partial Public Class BoilerRoomController
    Inherits AUtilityController
    Implements IHRToBoilerTunnel, IDeaeratorFormController, IEconomizerFormController, IBoilerFormController, IWaterheaterFormController, IFlashCondenserFormController
#Region "IWaterheaterFormController"
    ''' <summary>
    ''' Returns a heat-load tree. For each heater it holds one child row, then a fuel mass-flow
    ''' subtree, then a fuel-consumption subtree. Example: base heaters A and B and proposed heaters
    ''' B and C give heat-load children A (proposed Null), B (both values) and C (base Null). The
    ''' mass-flow node and the fuel-consumption node follow, each holding A, B and C in the same
    ''' order.
    ''' </summary>
    Public Function GenerateWaterheaterFuelConsumption() As MeasureLineNode Implements IWaterheaterFormController.GenerateWaterheaterFuelConsumption
        Dim _heatLoadNode As New MeasureLineNode(ResourcesUtil.GetString(STR_HEAT_LOAD))
        Dim DECIMAL_PRECISION As Integer = 0
        ' Both rooms are read once, so every row in this method compares the same pair of
        ' boilerroom objects.
        Dim BaseBoilerroom As Boiler_Room.Boilerroom_System.Boilerroom = Me.mobjBoilerRoomProject.BaseBoilerroom
        Dim ProposedBoilerroom As Boiler_Room.Boilerroom_System.Boilerroom = Me.mobjBoilerRoomProject.ProposedBoilerroom

        ' The parent row takes its totals from the Calculate methods, not by summing the child
        ' rows. Parent and children therefore only agree if those methods agree.
        Dim baseBoilerroom_WaterheaterFuelEnergy As HeatLoad = BaseBoilerroom.CalculateWaterheaterTotalFuelEnergy
        Dim proposedProposedBoilerroom_WaterheaterFuelEnergy As HeatLoad = ProposedBoilerroom.CalculateWaterheaterTotalFuelEnergy

        ' The same number is passed to GetUnitFor and stored in Tag on the parent and on every
        ' child. Change both together so the looked-up unit and the tag stay paired.
        Dim bHealoadUnit As AUnit = Me.mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 42)
        _heatLoadNode = New MeasureLineNode(ResourcesUtil.GetString(STR_HEAT_LOAD), bHealoadUnit, baseBoilerroom_WaterheaterFuelEnergy, proposedProposedBoilerroom_WaterheaterFuelEnergy, , "Heat load")
        ' Heat-load rows offer the units from Grouping(2). The mass-flow and fuel-consumption rows
        ' below use other groupings, so the unit list choices differ per quantity.
        _heatLoadNode.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
        _heatLoadNode.Tag = 42
        ' Base pass: one row per base heater, in the base collection's order. Heaters are paired
        ' across rooms only by Name, so renaming a heater on one side splits it into two rows.
        For Each baseWaterheater As WaterHeater_System.WaterHeater In BaseBoilerroom.WaterHeaters
            Dim _baseHeatLoadNode As New MeasureLineNode(ResourcesUtil.GetString(STR_HEAT_LOAD))
            _baseHeatLoadNode.Topic = baseWaterheater.Name
            _baseHeatLoadNode.TopicLinked = True
            _baseHeatLoadNode.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
            _baseHeatLoadNode.Unit = bHealoadUnit
            _baseHeatLoadNode.DecimalPrecision = DECIMAL_PRECISION
            _baseHeatLoadNode.Tag = 42
            'Base
            baseBoilerroom_WaterheaterFuelEnergy = BaseBoilerroom.WaterheaterFuelEnergy(baseWaterheater)
            ' The per-heater base value reuses the variable that held the base total. This is safe
            ' because the parent node was already built from the total at construction.
            _baseHeatLoadNode.Base = baseBoilerroom_WaterheaterFuelEnergy

            'Proposed
            Dim proposedWatereater As WaterHeater_System.IWaterHeater = ProposedBoilerroom.WaterHeaters.Find(baseWaterheater.Name)
            ' When no proposed heater shares the name, HeatLoad.Null fills the proposed side. The
            ' row still appears with a base value only.
            If proposedWatereater IsNot Nothing Then
                proposedProposedBoilerroom_WaterheaterFuelEnergy = ProposedBoilerroom.WaterheaterFuelEnergy(proposedWatereater)
            Else
                proposedProposedBoilerroom_WaterheaterFuelEnergy = HeatLoad.Null
            End If
            _baseHeatLoadNode.Proposed = proposedProposedBoilerroom_WaterheaterFuelEnergy
            _heatLoadNode.Nodes.Add(_baseHeatLoadNode)
        Next
        'add waterheaters that are only present at Proposed
        For Each proposedWatereater As WaterHeater_System.IWaterHeater In ProposedBoilerroom.WaterHeaters
            ' Skips names already emitted by the base pass, so each heater name yields one row.
            ' Only proposed-only heaters get past this check.
            If BaseBoilerroom.WaterHeaters.Contains(proposedWatereater.Name) Then Continue For
            Dim _baseHeatLoadNode As New MeasureLineNode(ResourcesUtil.GetString(STR_HEAT_LOAD))
            _baseHeatLoadNode.Topic = proposedWatereater.Name
            _baseHeatLoadNode.TopicLinked = True
            _baseHeatLoadNode.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
            _baseHeatLoadNode.Unit = bHealoadUnit
            _baseHeatLoadNode.DecimalPrecision = DECIMAL_PRECISION
            _baseHeatLoadNode.Tag = 42
            'Base
            _baseHeatLoadNode.Base = HeatLoad.Null

            'Proposed
            proposedProposedBoilerroom_WaterheaterFuelEnergy = ProposedBoilerroom.WaterheaterFuelEnergy(proposedWatereater)
            _baseHeatLoadNode.Proposed = proposedProposedBoilerroom_WaterheaterFuelEnergy
            _heatLoadNode.Nodes.Add(_baseHeatLoadNode)
        Next

        'Calculations
        Dim baseboilerroomFuelFlow As MassFlow = BaseBoilerroom.CalculateWaterHeaterTotalFuelFlow
        ' Fuel-flow totals for the mass-flow subtree, computed in the same way as the heat-load
        ' totals above.
        Dim proposedBoilerroomFuelFlow As MassFlow = ProposedBoilerroom.CalculateWaterHeaterTotalFuelFlow

        Dim bMassUnit = Me.mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 43)
        ' This node is built with the literal title "Mass flow" as its last argument, while its
        ' first argument comes from the resource string STR_FUEL_USAGE.
        Dim _massFlowNode = New MeasureLineNode(ResourcesUtil.GetString(STR_FUEL_USAGE), bMassUnit, baseboilerroomFuelFlow, proposedBoilerroomFuelFlow, 1, "Mass flow")
        _massFlowNode.Unit = bMassUnit
        _massFlowNode.UnitsList = MassFlow.Unit.BaseUnit.Grouping(3)
        _massFlowNode.Tag = 43

        For Each baseWaterheater As WaterHeater_System.WaterHeater In BaseBoilerroom.WaterHeaters
            Dim _baseMassFlowNode As New MeasureLineNode("Mass flow")
            _baseMassFlowNode.Topic = baseWaterheater.Name
            _baseMassFlowNode.TopicLinked = True
            _baseMassFlowNode.UnitsList = MassFlow.Unit.BaseUnit.Grouping(3)
            _baseMassFlowNode.Unit = bMassUnit
            ' Mass-flow child rows show one more decimal than the heat-load and fuel-consumption
            ' rows. Both derive from DECIMAL_PRECISION: 0 + 1 = 1.
            _baseMassFlowNode.DecimalPrecision = DECIMAL_PRECISION + 1
            _baseMassFlowNode.Tag = 43
            'Base
            baseboilerroomFuelFlow = BaseBoilerroom.WaterHeaterFuelFlow(baseWaterheater)
            _baseMassFlowNode.Base = baseboilerroomFuelFlow

            'Proposed
            Dim MATCHING_proposedBoilerroomFuelFlow As WaterHeater_System.IWaterHeater = ProposedBoilerroom.WaterHeaters.Find(baseWaterheater.Name)
            ' The lookup here is the same name lookup as in the heat-load pass. A missing match
            ' gives MassFlow.Null() for the proposed side.
            If MATCHING_proposedBoilerroomFuelFlow Is Nothing Then
                proposedBoilerroomFuelFlow = MassFlow.Null()
            Else
                proposedBoilerroomFuelFlow = ProposedBoilerroom.WaterHeaterFuelFlow(MATCHING_proposedBoilerroomFuelFlow)
            End If
            _baseMassFlowNode.Proposed = proposedBoilerroomFuelFlow
            _massFlowNode.Nodes.Add(_baseMassFlowNode)
        Next
        'add waterheaters that are only present at Proposed
        For Each proposedWatereater As WaterHeater_System.IWaterHeater In ProposedBoilerroom.WaterHeaters
            If BaseBoilerroom.WaterHeaters.Contains(proposedWatereater.Name) Then Continue For
            Dim _baseMassFlowNode As New MeasureLineNode("Mass flow")
            _baseMassFlowNode.Topic = proposedWatereater.Name
            _baseMassFlowNode.TopicLinked = True
            _baseMassFlowNode.UnitsList = MassFlow.Unit.BaseUnit.Grouping(3)
            _baseMassFlowNode.Unit = bMassUnit
            _baseMassFlowNode.DecimalPrecision = DECIMAL_PRECISION + 1
            _baseMassFlowNode.Tag = 43
            'Base
            _baseMassFlowNode.Base = MassFlow.Null()

            'Proposed
            proposedBoilerroomFuelFlow = ProposedBoilerroom.WaterHeaterFuelFlow(proposedWatereater)
            _baseMassFlowNode.Proposed = proposedBoilerroomFuelFlow
            _massFlowNode.Nodes.Add(_baseMassFlowNode)
        Next
        ' The mass-flow subtree is nested under the heat-load node, after all per-heater heat-load
        ' rows. It is not returned as a separate result.
        _heatLoadNode.Nodes.Add(_massFlowNode)

        'Calculation
        Dim baseboilerroomFuelConsumption As FuelConsumption = BaseBoilerroom.CalculateWaterheaterAnnualFuelEnergy
        ' Annual fuel-consumption totals. Unlike the heat-load and mass-flow rows, this section
        ' fills missing sides with New FuelConsumption(-1), not a Null value.
        Dim proposedboilerroomFuelConsumption As FuelConsumption = ProposedBoilerroom.CalculateWaterheaterAnnualFuelEnergy

        'Make FuelConsomuption Node
        Dim bfuelConsumptionUnit As AUnit = Me.mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 44)
        Dim _fuelConsumptionNode As New MeasureLineNode(ResourcesUtil.GetString(STR_FUEL_CONSOMUPTION), bfuelConsumptionUnit, baseboilerroomFuelConsumption, proposedboilerroomFuelConsumption, , "Fuel consumption")
        _fuelConsumptionNode.UnitsList = FuelConsumption.Unit.BaseUnit.Grouping(1)
        _fuelConsumptionNode.Tag = 44
        For Each baseWaterheater As WaterHeater_System.WaterHeater In BaseBoilerroom.WaterHeaters
            Dim _baseFuelConsumptionNode As New MeasureLineNode("Fuel consumption")
            _baseFuelConsumptionNode.Topic = baseWaterheater.Name
            _baseFuelConsumptionNode.TopicLinked = True
            _baseFuelConsumptionNode.UnitsList = FuelConsumption.Unit.BaseUnit.Grouping(1)
            _baseFuelConsumptionNode.Unit = bfuelConsumptionUnit
            _baseFuelConsumptionNode.DecimalPrecision = DECIMAL_PRECISION
            _baseFuelConsumptionNode.Tag = 44
            'Base
            baseboilerroomFuelConsumption = BaseBoilerroom.WaterheaterAnnualFuelEnergy(baseWaterheater)
            _baseFuelConsumptionNode.Base = baseboilerroomFuelConsumption

            'Proposed
            Dim matchingProposedWaterheater As WaterHeater_System.IWaterHeater = ProposedBoilerroom.WaterHeaters.Find(baseWaterheater.Name)
            If matchingProposedWaterheater Is Nothing Then
                ' A proposed side with no matching heater is filled with a FuelConsumption of -1.
                proposedboilerroomFuelConsumption = New FuelConsumption(-1)
            Else
                proposedboilerroomFuelConsumption = ProposedBoilerroom.WaterheaterAnnualFuelEnergy(matchingProposedWaterheater)
            End If
            _baseFuelConsumptionNode.Proposed = proposedboilerroomFuelConsumption
            _fuelConsumptionNode.Nodes.Add(_baseFuelConsumptionNode)
        Next
        ' Second pass for fuel consumption. It uses the same name check as the earlier sections,
        ' so heater order stays the same across all three subtrees.
        For Each proposedWatereater As WaterHeater_System.IWaterHeater In ProposedBoilerroom.WaterHeaters
            If BaseBoilerroom.WaterHeaters.Contains(proposedWatereater.Name) Then Continue For
            Dim _baseFuelConsumptionNode As New MeasureLineNode("Fuel consumption")
            _baseFuelConsumptionNode.Topic = proposedWatereater.Name
            _baseFuelConsumptionNode.TopicLinked = True
            _baseFuelConsumptionNode.UnitsList = FuelConsumption.Unit.BaseUnit.Grouping(1)
            _baseFuelConsumptionNode.Unit = bfuelConsumptionUnit
            _baseFuelConsumptionNode.DecimalPrecision = DECIMAL_PRECISION
            _baseFuelConsumptionNode.Tag = 44
            'Base
            _baseFuelConsumptionNode.Base = New FuelConsumption(-1)

            'Proposed
            proposedboilerroomFuelConsumption = ProposedBoilerroom.WaterheaterAnnualFuelEnergy(proposedWatereater)
            _baseFuelConsumptionNode.Proposed = proposedboilerroomFuelConsumption
            _fuelConsumptionNode.Nodes.Add(_baseFuelConsumptionNode)
        Next

        ' Appended last, so the returned tree lists heat-load children first, then the mass-flow
        ' subtree, then this one.
        _heatLoadNode.Nodes.Add(_fuelConsumptionNode)

        Return _heatLoadNode
    End Function
    ''' <summary>
    ''' Returns a standalone CO2 tree. The parent holds total annual emissions for each room and has
    ''' one child per heater name. Emissions are carried as MassFlow values.
    ''' </summary>
    Public Function GenerateWaterheaterCO2Emission() As MeasureLineNode Implements IWaterheaterFormController.GenerateWaterheaterCO2Emission

        Dim mflownode As New MeasureLineNode("Mass flow")
        Dim decimalPrecision As Integer = 1
        Dim BaseBoilerroom As Boiler_Room.Boilerroom_System.Boilerroom = Me.mobjBoilerRoomProject.BaseBoilerroom
        Dim ProposedBoiler As Boiler_Room.Boilerroom_System.Boilerroom = Me.mobjBoilerRoomProject.ProposedBoilerroom

        ' Totals for the parent CO2 row come from the room-level Calculate method, not from the
        ' children.
        Dim _baseCO2Emission As MassFlow = BaseBoilerroom.CalculateWaterHeaterTotalAnnualCO2Emissions
        Dim _proposedCO2Emision As MassFlow = ProposedBoiler.CalculateWaterHeaterTotalAnnualCO2Emissions

        'Make Co2 Node
        Dim bMassUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 45)
        mflownode = New MeasureLineNode(ResourcesUtil.GetString(STR_CO2_EMISSIONS), bMassUnit, _baseCO2Emission, _proposedCO2Emision, 1, "Mass flow")
        ' CO2 rows offer the units from Grouping(2), while the fuel mass-flow rows above use
        ' Grouping(3), even though both hold MassFlow values.
        mflownode.UnitsList = MassFlow.Unit.BaseUnit.Grouping(2)
        mflownode.Tag = 45
        mflownode.Unit = bMassUnit
        mflownode.DecimalPrecision = decimalPrecision
        For Each baseWaterheater As WaterHeater_System.WaterHeater In BaseBoilerroom.WaterHeaters
            Dim childCO2node As MeasureLineNode = New MeasureLineNode("Mass flow")
            ' The child is attached before its properties are set. Every later assignment changes
            ' the node already inside mflownode.
            mflownode.AddChild(childCO2node)
            childCO2node.Topic = baseWaterheater.Name
            childCO2node.TopicLinked = True
            childCO2node.UnitsList = MassFlow.Unit.BaseUnit.Grouping(2)
            childCO2node.Unit = bMassUnit
            childCO2node.DecimalPrecision = decimalPrecision
            childCO2node.Tag = 45
            'Provide value
            'Base
            childCO2node.Base = BaseBoilerroom.WaterHeaterAnnualCO2Emissions(baseWaterheater)
            'Proposed
            Dim MATCHING_Proposed As WaterHeater_System.IWaterHeater = ProposedBoiler.WaterHeaters.Find(baseWaterheater.Name)
            ' A missing proposed heater gives MassFlow.Null on the proposed side. A proposed-only
            ' heater gets MassFlow.Null on the base side in the next loop.
            If MATCHING_Proposed IsNot Nothing Then
                childCO2node.Proposed = ProposedBoiler.WaterHeaterAnnualCO2Emissions(MATCHING_Proposed)
            Else
                childCO2node.Proposed = MassFlow.Null
            End If
        Next
        'add waterheaters that are only present at Proposed
        For Each proposedWatereater As WaterHeater_System.IWaterHeater In ProposedBoiler.WaterHeaters
            ' Same name-based skip as in the other sections, so a heater present in both rooms is
            ' listed once.
            If BaseBoilerroom.WaterHeaters.Contains(proposedWatereater.Name) Then Continue For
            Dim childCO2node As MeasureLineNode = New MeasureLineNode("Mass flow")
            mflownode.AddChild(childCO2node)
            childCO2node.Topic = proposedWatereater.Name
            childCO2node.TopicLinked = True
            childCO2node.UnitsList = MassFlow.Unit.BaseUnit.Grouping(2)
            childCO2node.Unit = bMassUnit
            childCO2node.DecimalPrecision = decimalPrecision
            childCO2node.Tag = 45
            'Provide value
            'Base
            childCO2node.Base = MassFlow.Null
            'Proposed
            childCO2node.Proposed = ProposedBoiler.WaterHeaterAnnualCO2Emissions(proposedWatereater)

        Next
        Return mflownode
    End Function
    ''' <summary>
    ''' Returns annual fuel cost as preformatted strings, not as measured values. It uses a
    ''' cost-per-year label, FormatNumber for each side and FormatDifferenceResults for the change.
    ''' A side with no valid heater is passed to the formatters as -1.
    ''' </summary>
    Public Function GenerateWaterheaterAnnualFuelCost() As StringLineNode Implements IWaterheaterFormController.GenerateWaterheaterAnnualFuelCost
        Dim _annualFuelCostNodes As New StringLineNode

        Dim BaseBoilerroom As Boiler_Room.Boilerroom_System.Boilerroom = Me.mobjBoilerRoomProject.BaseBoilerroom
        Dim ProposedBoilerroom As Boiler_Room.Boilerroom_System.Boilerroom = Me.mobjBoilerRoomProject.ProposedBoilerroom

        Dim _baseAnnualFuelCost As Decimal = BaseBoilerroom.CalculateWaterheaterTotalAnnualFuelcost
        Dim _proposedAnnualFuelCost As Decimal = ProposedBoilerroom.CalculateWaterheaterTotalAnnualFuelcost

        'Make annual fuel cost Node
        _annualFuelCostNodes = New StringLineNode(ResourcesUtil.GetString(STR_ANNUAL_FUEL_COST), ResourcesUtil.GetString(STR_COST_PER_YR), UtilModule.FormatNumber(_baseAnnualFuelCost), UtilModule.FormatNumber(_proposedAnnualFuelCost), FormatDifferenceResults(_baseAnnualFuelCost, _proposedAnnualFuelCost), )

        ' For each base heater the two decimals are recomputed from scratch. The totals they held
        ' earlier were already baked into the parent node's strings.
        For Each baseWaterheater As WaterHeater_System.WaterHeater In BaseBoilerroom.WaterHeaters
            'baseboilerroomAnnualFuelCost
            If baseWaterheater.IsValid Then
                ' The heater's fuel cost is converted with ToMassCost before the annual cost is
                ' computed. This only happens when IsValid is true, so Fuel is never read from an
                ' invalid heater here.
                Dim baseWaterheaterFuelCost = baseWaterheater.Fuel.Cost.ToMassCost
                _baseAnnualFuelCost = BaseBoilerroom.WaterheaterAnnualFuelcost(baseWaterheater, baseWaterheaterFuelCost)
            Else
                ' An invalid base heater still gets a row, with -1 as its base cost.
                _baseAnnualFuelCost = -1
            End If

            Dim MATCHING_PROPOSED_watereater As WaterHeater_System.IWaterHeater = ProposedBoilerroom.WaterHeaters.Find(baseWaterheater.Name)
            ' OrElse stops before IsValid when no match exists. A missing heater and an invalid
            ' heater both give -1. Example: base A valid at 1200 and proposed A invalid gives the
            ' pair (1200, -1) for formatting.
            If MATCHING_PROPOSED_watereater Is Nothing OrElse Not MATCHING_PROPOSED_watereater.IsValid Then
                _proposedAnnualFuelCost = -1
            Else
                Dim proposedWaterheaterFuelCost = MATCHING_PROPOSED_watereater.Fuel.Cost.toMasscost
                _proposedAnnualFuelCost = ProposedBoilerroom.WaterheaterAnnualFuelcost(MATCHING_PROPOSED_watereater, proposedWaterheaterFuelCost)
            End If
            ' The row title is the heater name, taken from the base heater. TopicLinked is set
            ' after construction, as in the measure rows.
            Dim _waterheaterAnnualFuelCostNode = New StringLineNode(baseWaterheater.Name, ResourcesUtil.GetString(STR_COST_PER_YR), UtilModule.FormatNumber(_baseAnnualFuelCost), UtilModule.FormatNumber(_proposedAnnualFuelCost), FormatDifferenceResults(_baseAnnualFuelCost, _proposedAnnualFuelCost), )
            _waterheaterAnnualFuelCostNode.TopicLinked = True
            _annualFuelCostNodes.Nodes.Add(_waterheaterAnnualFuelCostNode)
        Next
        'add waterheaters that are only present at Proposed
        For Each proposedWatereater As WaterHeater_System.IWaterHeater In ProposedBoilerroom.WaterHeaters
            If BaseBoilerroom.WaterHeaters.Contains(proposedWatereater.Name) Then Continue For
            ' A proposed-only heater always has base cost -1. Its proposed cost is computed only
            ' when the heater is valid.
            _baseAnnualFuelCost = -1
            If proposedWatereater.IsValid Then
                Dim massCostProposed = proposedWatereater.Fuel.Cost.ToMassCost
                _proposedAnnualFuelCost = ProposedBoilerroom.WaterheaterAnnualFuelcost(proposedWatereater, massCostProposed)
            Else
                _proposedAnnualFuelCost = -1
            End If
            Dim _waterheaterAnnualFuelNode = New StringLineNode(proposedWatereater.Name, ResourcesUtil.GetString(STR_COST_PER_YR), UtilModule.FormatNumber(_baseAnnualFuelCost), UtilModule.FormatNumber(_proposedAnnualFuelCost), FormatDifferenceResults(_baseAnnualFuelCost, _proposedAnnualFuelCost), )
            _waterheaterAnnualFuelNode.TopicLinked = True
            _annualFuelCostNodes.Nodes.Add(_waterheaterAnnualFuelNode)
        Next

        Return _annualFuelCostNodes
    End Function


    ''' <summary>
    ''' Returns the condensate volume-flow tree: room totals on the parent and one child per heater
    ''' name, built in the same two passes as the other sections. Missing sides use a zero flow with
    ''' zero density instead of a Null value.
    ''' </summary>
    Public Function GenerateWaterCondensate() As AbstractLineNode Implements IWaterheaterFormController.GenerateWaterCondensate

        Dim baseBoilerroom As Boiler_Room.Boilerroom_System.Boilerroom = Me.mobjBoilerRoomProject.BaseBoilerroom
        Dim ProposedBoilerroom As Boiler_Room.Boilerroom_System.Boilerroom = Me.mobjBoilerRoomProject.ProposedBoilerroom

        ' These variables hold the total condensate flows, not nodes, whatever their names
        ' suggest. They feed the parent row only.
        Dim _baseCondensateNode As VolumeFlowLiquid = baseBoilerroom.CalculateWaterheaterTotalCondensate
        Dim _proposedCondensateNode As VolumeFlowLiquid = ProposedBoilerroom.CalculateWaterheaterTotalCondensate

        'Make waterheater flow node
        Dim decimalPrecision As Integer = 1
        ' Unit lookup and Tag share one number here, as in the other sections.
        Dim bVolFlowLiquidUnit = Me.mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 46)
        Dim _condensateNode = New MeasureLineNode(ResourcesUtil.GetString(STR_CONDENSATE), bVolFlowLiquidUnit, _baseCondensateNode, _proposedCondensateNode, decimalPrecision, "Volumetric flow (liquid)")
        _condensateNode.UnitsList = VolumeFlowLiquid.Unit.BaseUnit.Grouping(1)
        _condensateNode.Tag = 46
        _condensateNode.Unit = bVolFlowLiquidUnit
        _condensateNode.DecimalPrecision = decimalPrecision
        For Each baseWaterheater As WaterHeater_System.WaterHeater In baseBoilerroom.WaterHeaters
            Dim childNode = New MeasureLineNode("Volumetric flow (liquid)")
            _condensateNode.AddChild(childNode)
            childNode.Topic = baseWaterheater.Name
            childNode.TopicLinked = True
            childNode.UnitsList = VolumeFlowLiquid.Unit.BaseUnit.Grouping(1)
            childNode.Unit = bVolFlowLiquidUnit
            childNode.DecimalPrecision = decimalPrecision
            childNode.Tag = 46
            'Provide value
            'Base
            childNode.Base = baseBoilerroom.WaterheaterCondensateResults(baseWaterheater)
            'Proposed
            Dim Matching_proposed_Boiler As WaterHeater_System.IWaterHeater = ProposedBoilerroom.WaterHeaters.Find(baseWaterheater.Name)
            If Matching_proposed_Boiler IsNot Nothing Then
                childNode.Proposed = ProposedBoilerroom.WaterheaterCondensateResults(Matching_proposed_Boiler)
            Else
                ' A proposed side with no matching heater gets New VolumeFlowLiquid(0, New
                ' Density(0)), a zero flow, not a Null marker.
                childNode.Proposed = New VolumeFlowLiquid(0, New Density(0))
            End If
        Next
        'add waterheaters that are only present at Proposed
        For Each proposedWatereater As WaterHeater_System.IWaterHeater In ProposedBoilerroom.WaterHeaters
            ' Proposed-only heaters are added after all base heaters, with the same zero-flow
            ' placeholder on the base side.
            If baseBoilerroom.WaterHeaters.Contains(proposedWatereater.Name) Then Continue For
            Dim childNode = New MeasureLineNode("Volumetric flow (liquid)")
            _condensateNode.AddChild(childNode)
            childNode.Topic = proposedWatereater.Name
            childNode.TopicLinked = True
            childNode.UnitsList = VolumeFlowLiquid.Unit.BaseUnit.Grouping(1)
            childNode.Unit = bVolFlowLiquidUnit
            childNode.DecimalPrecision = decimalPrecision
            childNode.Tag = 46
            'Provide value
            'Base
            childNode.Base = New VolumeFlowLiquid(0, New Density(0))
            'Proposed
            childNode.Proposed = ProposedBoilerroom.WaterheaterCondensateResults(proposedWatereater)
        Next
        Return _condensateNode
    End Function

#End Region
#Region "Report Building"
    ''' <summary>
    ''' Adds one equipment report per name of the given type: base equipment first, then names
    ''' present only in the proposed room. Document is passed ByRef and is also reassigned from each
    ''' call's return value, so the same reference flows through every call in order.
    ''' </summary>
    Public Overrides Function BuildEquipmentsReport(ByRef Document As Document, ByVal EquipmentType As BaseEquipmentType) As Document

        'Get Each Boiler Report
        For Each baseBEquip As IEquipment In mobjBoilerRoomProject.BaseBoilerroom.Item(EquipmentType)
            ' Each base name is sent to BuildEquipmentReport. That method works out the type again
            ' from the name and does not use EquipmentType.
            Document = BuildEquipmentReport(Document, baseBEquip.Name)
        Next
        'Add User defined equipment only present at Proposed.
        For Each propEquip As IEquipment In mobjBoilerRoomProject.ProposedBoilerroom.Item(EquipmentType)
            ' Names already reported from the base room are skipped, so equipment present in both
            ' rooms gets one report.
            If mobjBoilerRoomProject.BaseBoilerroom.Item(EquipmentType).Contains(propEquip.Name) Then Continue For
            Document = BuildEquipmentReport(Document, propEquip.Name)
        Next

        Return Document

    End Function
    ''' <summary>
    ''' Picks a report generator for a single equipment name. The results-summary title is handled
    ''' first by string comparison. Other names are resolved to a type by searching the base room,
    ''' then the proposed room, and the matching generator is called with
    ''' enumReportType.EquipmentReport.
    ''' </summary>
    Public Overrides Function BuildEquipmentReport(ByRef Document As Document, ByVal EquipmentName As String) As Document

        ' The name is compared with the localized summary title, so this branch depends on the
        ' current resource string. It returns before any equipment lookup.
        If EquipmentName.Equals(ResourcesUtil.GetString(STR_RESULTS_SUMMARY)) Then
            DefineResultsSummaryReport(Document, EquipmentName, enumReportType.EquipmentReport)
            Return Document
        End If
        'Check Base to determine equipment type
        Dim EType As BaseEquipmentType = mobjBoilerRoomProject.BaseBoilerroom.FindEquipmentType(EquipmentName)
        'If Equipment not found use Proposed
        If EType = BaseEquipmentType.NONE Then
            EType = mobjBoilerRoomProject.ProposedBoilerroom.FindEquipmentType(EquipmentName)
        End If

        'Select EquipmentType
        Select Case EType
            Case BaseEquipmentType.BOILER
                BoilerGenerateReport(Document, EquipmentName, enumReportType.EquipmentReport)
            Case BaseEquipmentType.BLOWDOWN
                BlowdownGenerateReport(Document, EquipmentName, enumReportType.EquipmentReport)
            Case BaseEquipmentType.DEAERATOR
                DeaeratorGenerateReport(Document, EquipmentName, enumReportType.EquipmentReport)
            Case BaseEquipmentType.ECONOMIZER
                EconomizerGenerateReport(Document, EquipmentName, enumReportType.EquipmentReport)
            Case BaseEquipmentType.WATERHEATER
                WaterheaterGenerateReport(Document, EquipmentName, enumReportType.EquipmentReport)
            Case BaseEquipmentType.FLASHCONDENSER
                FlashCondenserGenerateReport(Document, EquipmentName, enumReportType.EquipmentReport)
            Case BaseEquipmentType.BOILERROOMRESULTS
                DefineResultsSummaryReport(Document, EquipmentName, enumReportType.EquipmentReport)
            ' Feedwater, boilerroom and scenario types have no generator here. For them, and for a
            ' name found in neither room, no generator is called and Document is returned as
            ' passed.
            Case BaseEquipmentType.FEEDWATER
            Case BaseEquipmentType.BOILERROOM
            Case BaseEquipmentType.BOILERROOMSCENARIO
        End Select
        Return Document
    End Function

#End Region

End Class
End Namespace
