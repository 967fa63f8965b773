' Builds the tree of rows that a comparison chart shows for a direct furnace, pairing each
' base-case result with the matching proposed-case result. The constructor turns every result
' value into a line node: percentages and money become StringLineNode rows whose base, proposed
' and difference texts are formatted up front, while physical quantities become MeasureLineNode
' rows that keep the raw numbers along with a unit from the unit manager and a list of other units
' to choose from. Related rows are attached as children under eight root nodes held in the public
' fields, and Equals compares those roots pair by pair. The unit manager is called while the
' constructor runs, so it must be a live object before the structure is built.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Util

Namespace ThermalEquipment.Direct_Furnace
    ''' <summary>
    ''' Structure containing the line nodes displayed in the comparison chart of the Direct Furnace model
    ''' </summary>
    <System.CLSCompliant(True)> _
    Public Structure structDirectFurnaceLineNodes

        'Line Nodes
        Public OverallEfficiency As AbstractLineNode
        ''' <summary>
        ''' Each public field is the root of one chart group, and its detail rows live in its Nodes
        ''' collection. The fields stay Nothing until the parameterized constructor fills them, so a
        ''' structure made with the default constructor has no rows.
        ''' </summary>
        Public EnergyLosses As AbstractLineNode
        Public EnergyConsumption As AbstractLineNode
        Public EnergyAvailableInFluegas As AbstractLineNode
        Public EnergyAvailableInProduct As AbstractLineNode
        Public EnergyAvailableInByProduct As AbstractLineNode
        Public OperatingCost As AbstractLineNode
        Public CO2Emission As AbstractLineNode

        'Localized Strings
        Private Const STR_OVERALL_EFFICIENCY As Integer = 10008
        Private Const STR_ENERGY_LOSSES As Integer = 10009
        Private Const STR_DRYGAS_LOSSES As Integer = 10010
        Private Const STR_WETGAS_LOSSES As Integer = 10011
        Private Const STR_CO_LOSSES As Integer = 10012
        Private Const STR_H2_LOSSES As Integer = 10013
        Private Const STR_COOLINGCIRCUIT_LOSSES As Integer = 11029
        Private Const STR_WALLS_LOSSES As Integer = 10014
        Private Const STR_OPENING_LOSSES As Integer = 10015
        Private Const STR_OTHER_LOSSES As Integer = 11037
        Private Const STR_OVERALL_ENERGY_CONSUMPTION As Integer = 10016
        Private Const STR_FOSSILFUEL_CONSUMPTION As Integer = 10017
        Private Const STR_ELECTRICITY_CONSUMPTION As Integer = 10018
        Private Const STR_STEAM_CONSUMPTION As Integer = 10019
        Private Const STR_OTHERFUEL_CONSUMPTION As Integer = 10020
        Private Const STR_OVERALL_ANNUAL_ENERGY_CONSUMPTION As Integer = 10021
        Private Const STR_ANNUAL_FOSSILFUEL_CONSUMPTION As Integer = 10022
        Private Const STR_ANNUAL_ELECTRICITY_CONSUMPTION As Integer = 10023
        Private Const STR_ANNUAL_STEAM_CONSUMPTION As Integer = 10024
        Private Const STR_ANNUAL_OTHERFUEL_CONSUMPTION As Integer = 10025
        Private Const STR_ENERGY_AVAILABLE_IN_FLUEGAS As Integer = 10026
        Private Const STR_FLUEGAS_FLOWRATE As Integer = 10027
        Private Const STR_FLUEGAS_PRESSURE As String = "Flue gas pressure"
        Private Const STR_FLUEGAS_TEMPERATURE As Integer = 10028
        Private Const STR_FLUEGAS_ABSOLUTE_HUMIDITY As Integer = 10029
        Private Const STR_FLEUGAS_DEWPOINT As Integer = 10030
        Private Const STR_ENERGY_AVAILABLE_IN_PRODUCT As Integer = 10031
        Private Const STR_PRODUCT_FLOWRATE As Integer = 10032
        Private Const STR_PRODUCT_TEMPERATURE As Integer = 10033
        Private Const STR_ENERGY_AVAILABLE_IN_BYPRODUCT As Integer = 10034
        Private Const STR_BYPRODUCT_FLOWRATE As Integer = 10035
        Private Const STR_BYPRODUCT_TEMPERATURE As Integer = 10036
        Private Const STR_OPERATION_COST As Integer = 10037
        Private Const STR_FOSSILFUEL_COST As Integer = 10038
        Private Const STR_ELECTRICITY_COST As Integer = 10039
        Private Const STR_STEAM_COST As Integer = 11042
        Private Const STR_COST_PER_TON As Integer = 10040
        ''' <summary>
        ''' Besides serving as a label ID, this value is also passed as a unit ID and stored as a
        ''' Tag in the product-energy block below, so changing it changes that row too.
        ''' </summary>
        Private Const STR_DOLLAR_PER_YEAR As Integer = 109
        Private Const STR_CO2EMISSION As Integer = 10041
        Private Const STR_CO2EMISSION_PER_TON As Integer = 10042
        Private Const STR_TON_PER_TON As Integer = 11024
        Private Const STR_OPENING_LOSSES_NUMBER As Integer = 11044

        ''' <summary>
        ''' Treats the result data of an analysis to build the line nodes of the Direct furnace results
        ''' </summary>
        ''' <param name="Baseresults">Base case results</param>
        ''' <param name="ProposedResults">Proposed case results</param>
        ''' <param name="UnitManager">Unit manager</param>
        <System.CLSCompliant(False)> _
        Public Sub New(ByVal Baseresults As structDirectFurnaceActualResults, ByVal ProposedResults As structDirectFurnaceActualResults, ByVal UnitManager As GalviNor.Integration.Framework.BaseFramework.Controller.AUnitManager)

            'Results
            OverallEfficiency = New StringLineNode(ResourcesUtil.GetString(STR_OVERALL_EFFICIENCY), "%", UtilModule.FormatNumber(Baseresults.OverallEfficiency, 1), UtilModule.FormatNumber(ProposedResults.OverallEfficiency, 1), FormatDifferenceResults(Baseresults.OverallEfficiency, ProposedResults.OverallEfficiency, 1), 1)

            ' The eight loss rows below are added in source order, and that order is the order of
            ' EnergyLosses.Nodes. The same precision (2) goes to both FormatNumber calls, to
            ' FormatDifferenceResults and to the node's last argument, so the base, proposed and
            ' difference columns all show the same number of decimals.
            EnergyLosses = New StringLineNode(ResourcesUtil.GetString(STR_ENERGY_LOSSES), "%", UtilModule.FormatNumber(Baseresults.PercentageEnergyLosses, 2), UtilModule.FormatNumber(ProposedResults.PercentageEnergyLosses, 2), FormatDifferenceResults(Baseresults.PercentageEnergyLosses, ProposedResults.PercentageEnergyLosses, 2), 2)
            ' One variable is reused for every new node. AbstractLineNode is a class, so Nodes.Add
            ' stores a reference, and later reassigning tmp leaves the rows already added
            ' unchanged.
            Dim tmp As AbstractLineNode
            tmp = New StringLineNode(ResourcesUtil.GetString(STR_DRYGAS_LOSSES), "%", UtilModule.FormatNumber(Baseresults.PercentageDryGasLosses, 2), UtilModule.FormatNumber(ProposedResults.PercentageDryGasLosses, 2), FormatDifferenceResults(Baseresults.PercentageDryGasLosses, ProposedResults.PercentageDryGasLosses, 2), 2)
            EnergyLosses.Nodes.Add(tmp)

            tmp = New StringLineNode(ResourcesUtil.GetString(STR_WETGAS_LOSSES), "%", UtilModule.FormatNumber(Baseresults.PercentageWetGasLosses, 2), UtilModule.FormatNumber(ProposedResults.PercentageWetGasLosses, 2), FormatDifferenceResults(Baseresults.PercentageWetGasLosses, ProposedResults.PercentageWetGasLosses, 2), 2)
            EnergyLosses.Nodes.Add(tmp)

            tmp = New StringLineNode(ResourcesUtil.GetString(STR_CO_LOSSES), "%", UtilModule.FormatNumber(Baseresults.PercentageCOLosses, 2), UtilModule.FormatNumber(ProposedResults.PercentageCOLosses, 2), FormatDifferenceResults(Baseresults.PercentageCOLosses, ProposedResults.PercentageCOLosses, 2), 2)
            EnergyLosses.Nodes.Add(tmp)

            tmp = New StringLineNode(ResourcesUtil.GetString(STR_H2_LOSSES), "%", UtilModule.FormatNumber(Baseresults.PercentageH2Losses, 2), UtilModule.FormatNumber(ProposedResults.PercentageH2Losses, 2), FormatDifferenceResults(Baseresults.PercentageH2Losses, ProposedResults.PercentageH2Losses, 2), 2)
            EnergyLosses.Nodes.Add(tmp)

            tmp = New StringLineNode(ResourcesUtil.GetString(STR_COOLINGCIRCUIT_LOSSES), "%", UtilModule.FormatNumber(Baseresults.PercentageCoolingCircuitLosses, 2), UtilModule.FormatNumber(ProposedResults.PercentageCoolingCircuitLosses, 2), FormatDifferenceResults(Baseresults.PercentageCoolingCircuitLosses, ProposedResults.PercentageCoolingCircuitLosses, 2), 2)
            EnergyLosses.Nodes.Add(tmp)

            tmp = New StringLineNode(ResourcesUtil.GetString(STR_WALLS_LOSSES), "%", UtilModule.FormatNumber(Baseresults.PercentageWallsLosses, 2), UtilModule.FormatNumber(ProposedResults.PercentageWallsLosses, 2), FormatDifferenceResults(Baseresults.PercentageWallsLosses, ProposedResults.PercentageWallsLosses, 2), 2)
            EnergyLosses.Nodes.Add(tmp)

            tmp = New StringLineNode(ResourcesUtil.GetString(STR_OPENING_LOSSES), "%", UtilModule.FormatNumber(Baseresults.PercentageOpeningLosses, 2), UtilModule.FormatNumber(ProposedResults.PercentageOpeningLosses, 2), FormatDifferenceResults(Baseresults.PercentageOpeningLosses, ProposedResults.PercentageOpeningLosses, 2), 2)
            EnergyLosses.Nodes.Add(tmp)

            ' This row reads OtherLosses rather than a Percentage field, but it uses the same "%"
            ' caption and precision 2 as its siblings.
            tmp = New StringLineNode(ResourcesUtil.GetString(STR_OTHER_LOSSES), "%", UtilModule.FormatNumber(Baseresults.OtherLosses, 2), UtilModule.FormatNumber(ProposedResults.OtherLosses, 2), FormatDifferenceResults(Baseresults.OtherLosses, ProposedResults.OtherLosses, 2), 2)
            EnergyLosses.Nodes.Add(tmp)

            ' From here on, quantities with physical units are built as MeasureLineNode. The
            ' number passed to GetUnitFor picks the user's chosen unit for this row, and the raw
            ' base and proposed values are handed over unformatted so the node can convert them.
            ' The trailing string names the quantity category ("Heat load"), and it must agree
            ' with the UnitsList assigned next.
            tmp = New MeasureLineNode(ResourcesUtil.GetString(STR_OVERALL_ENERGY_CONSUMPTION), UnitManager.GetUnitFor( _
                                                         Framework.BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 94), Baseresults.OverallEnergyConsumption, ProposedResults.OverallEnergyConsumption, 1, "Heat load")
            ' tmp is declared as AbstractLineNode, so MeasureLineNode members need DirectCast. The
            ' cast would throw InvalidCastException if tmp held a StringLineNode, so keep each
            ' cast next to the matching constructor call. Grouping(2) of the heat-load base unit
            ' supplies the units the row can be switched to.
            DirectCast(tmp, MeasureLineNode).UnitsList = GalviNor.Units.HeatLoad.Unit.BaseUnit.Grouping(2)
            ' The Tag repeats the ID given to GetUnitFor, which ties the row back to its unit
            ' setting. Whenever the ID in the GetUnitFor call is changed, change this Tag to
            ' match.
            DirectCast(tmp, MeasureLineNode).Tag = 94

            ' The four consumption rows (fossil fuel, electricity, steam, other fuel) become
            ' children of the overall-consumption node, each with its own unit ID and a Tag equal
            ' to that ID.
            Dim subtmp As AbstractLineNode
            subtmp = New MeasureLineNode(ResourcesUtil.GetString(STR_FOSSILFUEL_CONSUMPTION), UnitManager.GetUnitFor( _
                                Framework.BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 90), Baseresults.FossilFuelConsumption, ProposedResults.FossilFuelConsumption, 1, "Heat load")
            DirectCast(subtmp, MeasureLineNode).UnitsList = GalviNor.Units.HeatLoad.Unit.BaseUnit.Grouping(2)
            DirectCast(subtmp, MeasureLineNode).Tag = 90
            tmp.Nodes.Add(subtmp)

            subtmp = New MeasureLineNode(ResourcesUtil.GetString(STR_ELECTRICITY_CONSUMPTION), UnitManager.GetUnitFor( _
                                Framework.BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 91), Baseresults.ElectricityConsumption, ProposedResults.ElectricityConsumption, 1, "Heat load")
            DirectCast(subtmp, MeasureLineNode).UnitsList = GalviNor.Units.HeatLoad.Unit.BaseUnit.Grouping(2)
            DirectCast(subtmp, MeasureLineNode).Tag = 91
            tmp.Nodes.Add(subtmp)

            subtmp = New MeasureLineNode(ResourcesUtil.GetString(STR_STEAM_CONSUMPTION), UnitManager.GetUnitFor( _
                    Framework.BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 92), Baseresults.SteamConsumption, ProposedResults.SteamConsumption, 1, "Heat load")
            DirectCast(subtmp, MeasureLineNode).UnitsList = GalviNor.Units.HeatLoad.Unit.BaseUnit.Grouping(2)
            DirectCast(subtmp, MeasureLineNode).Tag = 92
            tmp.Nodes.Add(subtmp)

            subtmp = New MeasureLineNode(ResourcesUtil.GetString(STR_OTHERFUEL_CONSUMPTION), UnitManager.GetUnitFor( _
                                 Framework.BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 93), Baseresults.OtherFuelConsumption, ProposedResults.OtherFuelConsumption, 1, "Heat load")
            DirectCast(subtmp, MeasureLineNode).UnitsList = GalviNor.Units.HeatLoad.Unit.BaseUnit.Grouping(2)
            DirectCast(subtmp, MeasureLineNode).Tag = 93
            tmp.Nodes.Add(subtmp)
            ' EnergyConsumption must be assigned before tmp is reused for the flue-gas block.
            ' After that point tmp no longer refers to the consumption root.
            EnergyConsumption = tmp

            ' Flue-gas block: the energy row is the parent, and its children are flowrate (mass
            ' flow), temperature, humidity and dewpoint, each with a UnitsList drawn from its own
            ' quantity family.
            tmp = New MeasureLineNode(ResourcesUtil.GetString(STR_ENERGY_AVAILABLE_IN_FLUEGAS), UnitManager.GetUnitFor( _
                             Framework.BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 99), Baseresults.EnergyAvailableInFluegas, ProposedResults.EnergyAvailableInFluegas, 1, "Heat load")
            DirectCast(tmp, MeasureLineNode).UnitsList = GalviNor.Units.HeatLoad.Unit.BaseUnit.Grouping(2)
            DirectCast(tmp, MeasureLineNode).Tag = 99

            subtmp = New MeasureLineNode(ResourcesUtil.GetString(STR_FLUEGAS_FLOWRATE), UnitManager.GetUnitFor( _
                                           Framework.BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 100), Baseresults.FluegasFlow, ProposedResults.FluegasFlow, 1, "Mass flow")
            DirectCast(subtmp, MeasureLineNode).UnitsList = GalviNor.Units.MassFlow.Unit.BaseUnit.Grouping(2)
            DirectCast(subtmp, MeasureLineNode).Tag = 100
            tmp.Nodes.Add(subtmp)

            subtmp = New MeasureLineNode(ResourcesUtil.GetString(STR_FLUEGAS_TEMPERATURE), UnitManager.GetUnitFor( _
                                                 Framework.BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 102), Baseresults.FluegasTemperature, ProposedResults.FluegasTemperature, 1, "Temperature")
            DirectCast(subtmp, MeasureLineNode).UnitsList = GalviNor.Units.Temperature.Unit.BaseUnit.Grouping(2)
            DirectCast(subtmp, MeasureLineNode).Tag = 102
            tmp.Nodes.Add(subtmp)

            ' Despite its name, subsubtmp is added straight to the flue-gas parent, not under a
            ' child. That makes humidity a sibling of flowrate, temperature and dewpoint, placed
            ' third because of the order of the Add calls.
            Dim subsubtmp As AbstractLineNode
            ' Humidity is shown as a percentage with two decimals. It is a StringLineNode, so the
            ' user cannot convert its units.
            subsubtmp = New StringLineNode(ResourcesUtil.GetString(STR_FLUEGAS_ABSOLUTE_HUMIDITY), "%", UtilModule.FormatNumber(Baseresults.FluegasAbsoluteHumidity, 2), _
                        UtilModule.FormatNumber(ProposedResults.FluegasAbsoluteHumidity, 2), FormatDifferenceResults(Baseresults.FluegasAbsoluteHumidity, ProposedResults.FluegasAbsoluteHumidity, 2), 2)
            tmp.Nodes.Add(subsubtmp)

            subtmp = New MeasureLineNode(ResourcesUtil.GetString(STR_FLEUGAS_DEWPOINT), UnitManager.GetUnitFor( _
                                                                  Framework.BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 103), Baseresults.FluegasDewpoint, ProposedResults.FluegasDewpoint, 1, "Temperature")
            DirectCast(subtmp, MeasureLineNode).UnitsList = GalviNor.Units.Temperature.Unit.BaseUnit.Grouping(2)
            DirectCast(subtmp, MeasureLineNode).Tag = 103
            tmp.Nodes.Add(subtmp)

            EnergyAvailableInFluegas = tmp

            ' The product block follows the same pattern: a heat-load parent with flowrate and
            ' temperature children. Its unit lookup and Tag both use the STR_DOLLAR_PER_YEAR
            ' constant as the ID, so the two stay in step.
            tmp = New MeasureLineNode(ResourcesUtil.GetString(STR_ENERGY_AVAILABLE_IN_PRODUCT), UnitManager.GetUnitFor( _
                 Framework.BaseFramework.BaseEquipmentType.DIRECTFURNANCE, STR_DOLLAR_PER_YEAR), Baseresults.ProductEnergy, ProposedResults.ProductEnergy, 1, "Heat load")
            DirectCast(tmp, MeasureLineNode).UnitsList = GalviNor.Units.HeatLoad.Unit.BaseUnit.Grouping(2)
            DirectCast(tmp, MeasureLineNode).Tag = STR_DOLLAR_PER_YEAR

            subtmp = New MeasureLineNode(ResourcesUtil.GetString(STR_PRODUCT_FLOWRATE), UnitManager.GetUnitFor( _
                                           Framework.BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 110), Baseresults.ProductFlowrate, ProposedResults.ProductFlowrate, 1, "Mass flow")
            DirectCast(subtmp, MeasureLineNode).UnitsList = GalviNor.Units.MassFlow.Unit.BaseUnit.Grouping(2)
            DirectCast(subtmp, MeasureLineNode).Tag = 110
            tmp.Nodes.Add(subtmp)

            subtmp = New MeasureLineNode(ResourcesUtil.GetString(STR_PRODUCT_TEMPERATURE), UnitManager.GetUnitFor( _
                                                         Framework.BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 111), Baseresults.ProductTemperature, ProposedResults.ProductTemperature, 1, "Temperature")
            DirectCast(subtmp, MeasureLineNode).UnitsList = GalviNor.Units.Temperature.Unit.BaseUnit.Grouping(2)
            DirectCast(subtmp, MeasureLineNode).Tag = 111
            tmp.Nodes.Add(subtmp)

            ' The product root is stored before tmp is reused for the by-product block.
            EnergyAvailableInProduct = tmp

            ' The by-product block mirrors the product block with its own IDs, 112 to 114. As
            ' elsewhere, each ID appears twice, once in GetUnitFor and once in Tag.
            tmp = New MeasureLineNode(ResourcesUtil.GetString(STR_ENERGY_AVAILABLE_IN_BYPRODUCT), UnitManager.GetUnitFor( _
                 Framework.BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 112), Baseresults.ByProductEnergy, ProposedResults.ByProductEnergy, 1, "Heat load")
            DirectCast(tmp, MeasureLineNode).UnitsList = GalviNor.Units.HeatLoad.Unit.BaseUnit.Grouping(2)
            DirectCast(tmp, MeasureLineNode).Tag = 112

            subtmp = New MeasureLineNode(ResourcesUtil.GetString(STR_BYPRODUCT_FLOWRATE), UnitManager.GetUnitFor( _
                                           Framework.BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 113), Baseresults.ByProductFlowrate, ProposedResults.ByProductFlowrate, 1, "Mass flow")
            DirectCast(subtmp, MeasureLineNode).UnitsList = GalviNor.Units.MassFlow.Unit.BaseUnit.Grouping(2)
            DirectCast(subtmp, MeasureLineNode).Tag = 113
            tmp.Nodes.Add(subtmp)

            subtmp = New MeasureLineNode(ResourcesUtil.GetString(STR_BYPRODUCT_TEMPERATURE), UnitManager.GetUnitFor( _
                                                         Framework.BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 114), Baseresults.ByProductTemperature, ProposedResults.ByProductTemperature, 1, "Temperature")
            DirectCast(subtmp, MeasureLineNode).UnitsList = GalviNor.Units.Temperature.Unit.BaseUnit.Grouping(2)
            DirectCast(subtmp, MeasureLineNode).Tag = 114
            tmp.Nodes.Add(subtmp)

            EnergyAvailableInByProduct = tmp

            ' Operating cost and its parts are StringLineNode rows captioned with the localized
            ' per-year text. Their amounts are formatted with precision 0 for every column, so
            ' they cannot be converted to other units.
            tmp = New StringLineNode(ResourcesUtil.GetString(STR_OPERATION_COST), ResourcesUtil.GetString(STR_DOLLAR_PER_YEAR), UtilModule.FormatNumber(Baseresults.CostAnnualOperating, 0), UtilModule.FormatNumber(ProposedResults.CostAnnualOperating, 0), FormatDifferenceResults(Baseresults.CostAnnualOperating, ProposedResults.CostAnnualOperating, 0), 0)

            ' The fossil-fuel cost row takes its label from the consumption resource ID, while
            ' electricity and steam use their own cost IDs.
            subtmp = New StringLineNode(ResourcesUtil.GetString(STR_FOSSILFUEL_CONSUMPTION), ResourcesUtil.GetString(STR_DOLLAR_PER_YEAR), _
                    UtilModule.FormatNumber(Baseresults.CostAnnualFossilFuel, 0), UtilModule.FormatNumber(ProposedResults.CostAnnualFossilFuel, 0), FormatDifferenceResults(Baseresults.CostAnnualFossilFuel, ProposedResults.CostAnnualFossilFuel, 0), 0)
            tmp.Nodes.Add(subtmp)

            subtmp = New StringLineNode(ResourcesUtil.GetString(STR_ELECTRICITY_COST), ResourcesUtil.GetString(STR_DOLLAR_PER_YEAR), _
                    UtilModule.FormatNumber(Baseresults.CostAnnualElectricity, 0), UtilModule.FormatNumber(ProposedResults.CostAnnualElectricity, 0), FormatDifferenceResults(Baseresults.CostAnnualElectricity, ProposedResults.CostAnnualElectricity, 0), 0)
            tmp.Nodes.Add(subtmp)

            subtmp = New StringLineNode(ResourcesUtil.GetString(STR_STEAM_COST), ResourcesUtil.GetString(STR_DOLLAR_PER_YEAR), _
                    UtilModule.FormatNumber(Baseresults.CostAnnualSteam, 0), UtilModule.FormatNumber(ProposedResults.CostAnnualSteam, 0), FormatDifferenceResults(Baseresults.CostAnnualSteam, ProposedResults.CostAnnualSteam, 0), 0)
            tmp.Nodes.Add(subtmp)

            ' Cost per ton is the only cost row that is a MeasureLineNode, and it is added
            ' directly under the operating-cost root as the fourth child. Its constructor
            ' precision comes from the mass-cost unit's DecimalPrecisionBonus.
            subsubtmp = New MeasureLineNode(ResourcesUtil.GetString(STR_COST_PER_TON), UnitManager.GetUnitFor( _
                                    Framework.BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 115), Baseresults.CostPerTonOfProduct, ProposedResults.CostPerTonOfProduct, GalviNor.Units.MassCost.Unit.BaseUnit.DecimalPrecisionBonus, "Mass Cost")
            ' This overrides the constructor precision with a fixed 2, and VariablePrecision is
            ' switched on.
            DirectCast(subsubtmp, MeasureLineNode).DecimalPrecision = 2
            DirectCast(subsubtmp, MeasureLineNode).VariablePrecision = True
            DirectCast(subsubtmp, MeasureLineNode).UnitsList = GalviNor.Units.MassCost.Unit.BaseUnit.Grouping(2)
            ' This reassigns the same unit that was already passed to the constructor, using the
            ' same lookup ID as the Tag below (115).
            DirectCast(subsubtmp, MeasureLineNode).Unit = UnitManager.GetUnitFor(Framework.BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 115)
            DirectCast(subsubtmp, MeasureLineNode).Tag = 115
            tmp.Nodes.Add(subsubtmp)

            OperatingCost = tmp

            ' The CO2 root is a mass-flow measure. The following assignments set Topic, Base,
            ' Proposed, DecimalPrecision and Unit to the same values given to the constructor, and
            ' Tag is set to 116, the ID used in both GetUnitFor calls.
            tmp = New MeasureLineNode(ResourcesUtil.GetString(STR_CO2EMISSION), UnitManager.GetUnitFor( _
                    Framework.BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 116), Baseresults.EmissionCO2, ProposedResults.EmissionCO2, 1, "Mass flow")
            DirectCast(tmp, MeasureLineNode).Topic = ResourcesUtil.GetString(STR_CO2EMISSION)
            DirectCast(tmp, MeasureLineNode).Tag = 116
            DirectCast(tmp, MeasureLineNode).Base = Baseresults.EmissionCO2
            DirectCast(tmp, MeasureLineNode).Proposed = ProposedResults.EmissionCO2
            DirectCast(tmp, MeasureLineNode).DecimalPrecision = 1
            DirectCast(tmp, MeasureLineNode).Unit = UnitManager.GetUnitFor(Framework.BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 116)
            ' The units offered for CO2 come from the mass-flow family, which matches the "Mass
            ' flow" category given to the constructor.
            DirectCast(tmp, MeasureLineNode).UnitsList = GalviNor.Units.MassFlow.Unit.BaseUnit.Grouping(2)
            ' CO2 per ton of product is a formatted text row with two decimals and the localized
            ' per-ton caption, and it is the only child of the CO2 root.
            subtmp = New StringLineNode(ResourcesUtil.GetString(STR_CO2EMISSION_PER_TON), ResourcesUtil.GetString(STR_TON_PER_TON), _
                        UtilModule.FormatNumber(Baseresults.EmissionCO2PerTonOfProduct, 2), UtilModule.FormatNumber(ProposedResults.EmissionCO2PerTonOfProduct, 2), FormatDifferenceResults(Baseresults.EmissionCO2PerTonOfProduct, ProposedResults.EmissionCO2PerTonOfProduct, 2), 2)
            tmp.Nodes.Add(subtmp)

            ' CO2Emission is the last root assigned, and after this every public field refers to a
            ' fully built subtree.
            CO2Emission = tmp

        End Sub

        ''' <summary>
        ''' Determines if an object is equal to this structDirectFurnaceLineNodes structure
        ''' </summary>
        ''' <param name="Value">Object to compare</param>
        ''' <returns>True if the object is equal, false otherwise</returns>
        Public Overloads Function Equals(ByVal Value As structDirectFurnaceLineNodes) As Boolean

            ' The eight roots are compared in declaration order, and the method returns False at
            ' the first pair that differs. Each comparison is handed to the node's own Equals, so
            ' how deep the check goes depends on AbstractLineNode. If a root on this instance is
            ' Nothing, the method returns False without calling Equals.
            If Not (OverallEfficiency IsNot Nothing AndAlso OverallEfficiency.Equals(Value.OverallEfficiency)) Then
                Return False
            ElseIf Not (EnergyLosses IsNot Nothing AndAlso EnergyLosses.Equals(Value.EnergyLosses)) Then
                Return False
            ElseIf Not (EnergyConsumption IsNot Nothing AndAlso EnergyConsumption.Equals(Value.EnergyConsumption)) Then
                Return False
            ElseIf Not (EnergyAvailableInFluegas IsNot Nothing AndAlso EnergyAvailableInFluegas.Equals(Value.EnergyAvailableInFluegas)) Then
                Return False
            ElseIf Not (EnergyAvailableInProduct IsNot Nothing AndAlso EnergyAvailableInProduct.Equals(Value.EnergyAvailableInProduct)) Then
                Return False
            ElseIf Not (EnergyAvailableInByProduct IsNot Nothing AndAlso EnergyAvailableInByProduct.Equals(Value.EnergyAvailableInByProduct)) Then
                Return False
            ElseIf Not (OperatingCost IsNot Nothing AndAlso OperatingCost.Equals(Value.OperatingCost)) Then
                Return False
            ElseIf Not (CO2Emission IsNot Nothing AndAlso CO2Emission.Equals(Value.CO2Emission)) Then
                Return False
            Else
                ' This is reached only when all eight root comparisons succeed. Because this
                ' method is an Overloads taking the structure type, it does not replace the
                ' Equals(Object) inherited from ValueType.
                Return True
            End If
        End Function

    End Structure
End Namespace
