' Turns a base and a proposed set of water heater results into display line nodes that put the two
' cases side by side with their difference. Either constructor reads the same-named figures from
' both result structures, looks up each displayed unit through the controller's unit manager, and
' builds one node per headline figure. Related figures are attached as child nodes under a parent.
' The six public fields then hold the finished nodes for whatever view shows them.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Util

Namespace Boiler_Room
''' <summary>
''' Each instance owns only the nodes its constructor builds; nothing is recomputed later, so new
''' results need a new instance.
''' </summary>
Public Structure structWaterHeaterLineNodes

    ''' <summary>
    ''' Holds the text "20", while the energy-available label below writes its own literal "20°C)"
    ''' instead of reading this constant.
    ''' </summary>
    Private Const STR_FLUEGAS_LOWER_TEMPERATURE As String = "20"


    ''' <summary>
    ''' Integer keys for ResourcesUtil.GetString, which supplies localized labels and, for the cost
    ''' row, the localized unit text.
    ''' </summary>
    Private Const STR_COST_PER_YR As Integer = 109
    Private Const STR_EFFICIENCY As Integer = 1905
    Private Const STR_LATENTHEAT As Integer = 1906
    Private Const STR_HEAT_LOSS As Integer = 1234
    Private Const STR_DRY_FLUE_GAS_LOSS As Integer = 1235
    Private Const STR_RADIATION_CONVECTION_LOSS As Integer = 1237
    Private Const STR_ASHES_LOSS As Integer = 1239
    Private Const STR_FUEL_USAGE As Integer = 1240
    Private Const STR_ENERGY_AVAILABLE_FLUE_GAS As Integer = 1243
    Private Const STR_FLUE_GAS_FLOW_RATE As Integer = 1244
    Private Const STR_FLUE_GAS_WATER_DEW_POINT As Integer = 1246
    Private Const STR_CO2_EMISSIONS As Integer = 1253
    Private Const STR_ANNUAL_FUEL_COST As Integer = 1254
    Private Const STR_ANNUAL_FUEL_CONSUMPTION As Integer = 1241
    Private Const STR_CONDENSATE As Integer = 1973

    ''' <summary>
    ''' Each field holds a top-level node, and some of them carry child nodes. A field stays at its
    ''' default, Nothing, if the constructor used does not assign it.
    ''' </summary>
    Public Efficiency As AbstractLineNode
    Public FuelConsumption As AbstractLineNode 'Fuel consumption 
    Public TotalEnergyAvailable As AbstractLineNode 'Energy available in fluegas

    Public CO2Emission As AbstractLineNode
    Public AnnualCost As AbstractLineNode
    Public Condensate As AbstractLineNode

    ''' <summary>
    ''' Builds all six nodes for one water heater. Efficiency and annual cost are pre-formatted text
    ''' rows, and the other four are measure rows that keep raw values plus a unit so they can be
    ''' shown in other units.
    ''' </summary>
    Public Sub New(Base As structWaterHeaterActualResults, Proposed As structWaterHeaterActualResults, Controller As IWaterheaterFormController)
        Dim linenode As StringLineNode
        Dim linenodemeasure As MeasureLineNode
        Dim linenodemeasuresub As MeasureLineNode
        Dim unit As Units.AMeasure.Unit


        ' Efficiency is formatted to one decimal for base, proposed and their difference, with "%"
        ' as a fixed unit. Being a StringLineNode, it cannot be switched to another unit.
        linenode = New StringLineNode(ResourcesUtil.GetString(STR_EFFICIENCY), "%",
                                                  UtilModule.FormatNumber(Base.Efficiency, 1),
                                                  UtilModule.FormatNumber(Proposed.Efficiency, 1), FormatDifferenceResults(Base.Efficiency, Proposed.Efficiency, 1), 1)
        Efficiency = linenode


        ' The number passed to GetUnitFor is repeated as the node's Tag below (17 here), so each
        ' node records which unit slot it was built from.
        unit = Controller.UnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 17)
        linenodemeasure = New MeasureLineNode(ResourcesUtil.GetString(STR_FUEL_USAGE), unit,
                                                          Base.FuelConsumptionKW, Proposed.FuelConsumptionKW, 0, "Heat load")
        ' The units a user may pick for this row come from the base heat-load unit's Grouping(2).
        ' Child rows use the grouping of their own quantity instead.
        linenodemeasure.UnitsList = GalviNor.Units.HeatLoad.Unit.BaseUnit.Grouping(2)
        ' Tag matches the GetUnitFor key above, so code handling a unit change on this node can
        ' find the matching setting.
        linenodemeasure.Tag = 17


        unit = Controller.UnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 18)
        linenodemeasuresub = New MeasureLineNode(ResourcesUtil.GetString(STR_FUEL_USAGE), unit,
                                                          Base.FuelConsumptionMass, Proposed.FuelConsumptionMass, 1, "Mass flow")
        linenodemeasuresub.UnitsList = GalviNor.Units.MassFlow.Unit.BaseUnit.Grouping(3)
        linenodemeasuresub.Tag = 18

        ' The mass-flow fuel usage becomes the first child of the heat-load fuel usage row. Both
        ' rows use the same localized label and differ only in quantity and unit.
        linenodemeasure.Nodes.Add(linenodemeasuresub)


        'Annual fuel consumption (kg/year) or (m3/year)
        unit = Controller.UnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 29)
        ' Reusing the linenodemeasuresub variable is harmless because New creates a separate
        ' object each time, and the earlier one is already held in the parent's Nodes.
        linenodemeasuresub = New MeasureLineNode(ResourcesUtil.GetString(STR_ANNUAL_FUEL_CONSUMPTION), unit,
                                                          Base.AnnualFuelConsumption, Proposed.AnnualFuelConsumption, 0, "Fuel consumption")
        linenodemeasuresub.UnitsList = GalviNor.Units.FuelConsumption.Unit.BaseUnit.Grouping(1)
        linenodemeasuresub.Tag = 29

        linenodemeasure.Nodes.Add(linenodemeasuresub)
        ' FuelConsumption ends up as the heat-load row with two children, in the order added:
        ' mass-flow fuel usage, then annual fuel consumption.
        FuelConsumption = linenodemeasure

        unit = Controller.UnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 19)
        ' The label is the localized text followed by the literal "20°C)". Unlike the fuel rows,
        ' the last argument is the chosen unit's Denotation rather than a quantity name.
        linenodemeasure = New MeasureLineNode(ResourcesUtil.GetString(STR_ENERGY_AVAILABLE_FLUE_GAS) & "20°C)", unit,
                                              Base.TotalEnergyAvailableInFluegas, Proposed.TotalEnergyAvailableInFluegas, 0, unit.Denotation)
        linenodemeasure.UnitsList = GalviNor.Units.HeatLoad.Unit.BaseUnit.Grouping(2)
        linenodemeasure.Tag = 19

        'Flue gas flow rate (kg/s)
        unit = Controller.UnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 20)
        ' Flue gas flow rate is the first child of the energy-available row, offered from the
        ' mass-flow Grouping(1) list.
        linenodemeasuresub = New MeasureLineNode(ResourcesUtil.GetString(STR_FLUE_GAS_FLOW_RATE), unit,
                                                          Base.FluegasFlowRate, Proposed.FluegasFlowRate, 0, unit.Denotation)
        linenodemeasuresub.UnitsList = GalviNor.Units.MassFlow.Unit.BaseUnit.Grouping(1)
        linenodemeasuresub.Tag = 20

        linenodemeasure.Nodes.Add(linenodemeasuresub)


        'Fluegas water dew point (°C)
        unit = Controller.UnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 21)
        linenodemeasuresub = New MeasureLineNode(ResourcesUtil.GetString(STR_FLUE_GAS_WATER_DEW_POINT), unit,
                                                          Base.FluegasWaterDewPoint, Proposed.FluegasWaterDewPoint, 0, unit.Denotation)
        linenodemeasuresub.UnitsList = GalviNor.Units.Temperature.Unit.BaseUnit.Grouping(1)
        linenodemeasuresub.Tag = 21

        ' Adding the dew point makes it the second child, after flow rate. The totals constructor
        ' adds only the flow rate child.
        linenodemeasure.Nodes.Add(linenodemeasuresub)

        TotalEnergyAvailable = linenodemeasure

        'CO2 emissions (kg/s) or (m3/s)
        unit = Controller.UnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 22)
        ' CO2 emission is a stand-alone measure row with no children, offered in mass-flow units
        ' from Grouping(2).
        linenodemeasure = New MeasureLineNode(ResourcesUtil.GetString(STR_CO2_EMISSIONS), unit,
                                              Base.CO2Emission, Proposed.CO2Emission, 1, "Mass flow")

        linenodemeasure.UnitsList = GalviNor.Units.MassFlow.Unit.BaseUnit.Grouping(2)
        linenodemeasure.Tag = 22
        CO2Emission = linenodemeasure

        'Annual fuel cost ($/yr)

        unit = Controller.UnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 23)
        ' Annual cost is a text row rounded to whole numbers, with its unit label taken from
        ' resource key 109. The unit fetched just above for key 23 is not passed to it.
        linenode = New StringLineNode(ResourcesUtil.GetString(STR_ANNUAL_FUEL_COST), ResourcesUtil.GetString(STR_COST_PER_YR),
                                                  UtilModule.FormatNumber(Base.AnnualCost, 0),
                                                  UtilModule.FormatNumber(Proposed.AnnualCost, 0), FormatDifferenceResults(Base.AnnualCost, Proposed.AnnualCost, 0), 0)
        AnnualCost = linenode

        unit = Controller.UnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 31)
        ' Condensate is a stand-alone volumetric (liquid) flow row and is set only by this
        ' single-heater constructor.
        linenodemeasure = New MeasureLineNode(ResourcesUtil.GetString(STR_CONDENSATE), unit,
                                              Base.Condensate, Proposed.Condensate, 1, "Volumetric flow (liquid)")

        linenodemeasure.UnitsList = GalviNor.Units.AbstractVolumeFlow.Unit.BaseUnit.Grouping(1)
        linenodemeasure.Tag = 31
        Condensate = linenodemeasure


    End Sub

    ''' <summary>
    ''' Builds the same rows from the combined totals of several water heaters, reading differently
    ''' named total fields. Condensate is not assigned here, and the energy-available row gets no
    ''' dew point child.
    ''' </summary>
    Public Sub New(Base As structWaterHeatersTotalActualResults, Proposed As structWaterHeatersTotalActualResults, Controller As IWaterheaterFormController)
        Dim linenode As StringLineNode
        Dim linenodemeasure As MeasureLineNode
        Dim linenodemeasuresub As MeasureLineNode
        Dim unit As Units.AMeasure.Unit


        ' Same one-decimal efficiency formatting as the single-heater row, so both views show
        ' matching precision.
        linenode = New StringLineNode(ResourcesUtil.GetString(STR_EFFICIENCY), "%",
                                                  UtilModule.FormatNumber(Base.Efficiency, 1),
                                                  UtilModule.FormatNumber(Proposed.Efficiency, 1), FormatDifferenceResults(Base.Efficiency, Proposed.Efficiency, 1), 1)
        Efficiency = linenode


        unit = Controller.UnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 17)
        ' The parent fuel usage row takes AnnualFuelEnergyConsumption from the totals, where the
        ' single-heater version reads FuelConsumptionKW.
        linenodemeasure = New MeasureLineNode(ResourcesUtil.GetString(STR_FUEL_USAGE), unit,
                                                          Base.AnnualFuelEnergyConsumption, Proposed.AnnualFuelEnergyConsumption, 0, "Heat load")
        linenodemeasure.UnitsList = GalviNor.Units.HeatLoad.Unit.BaseUnit.Grouping(2)
        linenodemeasure.Tag = 17


        unit = Controller.UnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 18)
        ' The mass-flow child reads FuelFlow from the totals and keeps Tag 18, so unit handling
        ' stays the same as for one heater.
        linenodemeasuresub = New MeasureLineNode(ResourcesUtil.GetString(STR_FUEL_USAGE), unit,
                                                          Base.FuelFlow, Proposed.FuelFlow, 1, "Mass flow")
        linenodemeasuresub.UnitsList = GalviNor.Units.MassFlow.Unit.BaseUnit.Grouping(3)
        linenodemeasuresub.Tag = 18
        linenodemeasure.Nodes.Add(linenodemeasuresub)


        'Annual fuel consumption (kg/year) or (m3/year)
        unit = Controller.UnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 29)
        ' The annual consumption child reads the totals' FuelConsumption field under the same
        ' label and Tag 29 as the single-heater row.
        linenodemeasuresub = New MeasureLineNode(ResourcesUtil.GetString(STR_ANNUAL_FUEL_CONSUMPTION), unit,
                                                          Base.FuelConsumption, Proposed.FuelConsumption, 0, "Fuel consumption")
        linenodemeasuresub.UnitsList = GalviNor.Units.FuelConsumption.Unit.BaseUnit.Grouping(1)
        linenodemeasuresub.Tag = 29
        linenodemeasure.Nodes.Add(linenodemeasuresub)

        FuelConsumption = linenodemeasure

        unit = Controller.UnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 19)
        ' Built with the same appended "20°C)" label and heat-load grouping as the single-heater
        ' row, but fed from EnergyAvailableInFluegas.
        linenodemeasure = New MeasureLineNode(ResourcesUtil.GetString(STR_ENERGY_AVAILABLE_FLUE_GAS) & "20°C)", unit,
                                              Base.EnergyAvailableInFluegas, Proposed.EnergyAvailableInFluegas, 0, unit.Denotation)
        linenodemeasure.UnitsList = GalviNor.Units.HeatLoad.Unit.BaseUnit.Grouping(2)
        linenodemeasure.Tag = 19

        'Flue gas flow rate (kg/s)
        unit = Controller.UnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 20)
        linenodemeasuresub = New MeasureLineNode(ResourcesUtil.GetString(STR_FLUE_GAS_FLOW_RATE), unit,
                                                          Base.FluegasFlow, Proposed.FluegasFlow, 0, unit.Denotation)
        linenodemeasuresub.UnitsList = GalviNor.Units.MassFlow.Unit.BaseUnit.Grouping(1)
        linenodemeasuresub.Tag = 20

        linenodemeasure.Nodes.Add(linenodemeasuresub)

        ' This row carries only the flow rate child, because no dew point node is built from the
        ' totals.
        TotalEnergyAvailable = linenodemeasure

        'CO2 emissions (kg/s) or (m3/s)
        unit = Controller.UnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 22)
        ' Reads CO2Emissions, the plural total field, into the same single-level mass-flow row
        ' with Tag 22.
        linenodemeasure = New MeasureLineNode(ResourcesUtil.GetString(STR_CO2_EMISSIONS), unit,
                                              Base.CO2Emissions, Proposed.CO2Emissions, 1, "Mass flow")

        linenodemeasure.UnitsList = GalviNor.Units.MassFlow.Unit.BaseUnit.Grouping(2)
        linenodemeasure.Tag = 22
        CO2Emission = linenodemeasure

        'Annual fuel cost ($/yr)

        unit = Controller.UnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 23)
        ' Annual cost is formatted to whole numbers from AnnualFuelCost, and its difference comes
        ' from FormatDifferenceResults at zero decimals.
        linenode = New StringLineNode(ResourcesUtil.GetString(STR_ANNUAL_FUEL_COST), ResourcesUtil.GetString(STR_COST_PER_YR),
                     UtilModule.FormatNumber(Base.AnnualFuelCost, 0),
                     UtilModule.FormatNumber(Proposed.AnnualFuelCost, 0), FormatDifferenceResults(Base.AnnualFuelCost, Proposed.AnnualFuelCost, 0), 0)
        AnnualCost = linenode

    End Sub

End Structure

End Namespace
