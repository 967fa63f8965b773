' Builds the rows of a boiler results table that sets a base case beside a proposed case, from two
' structBoilerActualResults and a BoilerRoomController. The constructor turns each result quantity
' into a line node that holds a localized label, a unit, both values and a decimal count. Some
' rows get child rows added to their Nodes, which forms a tree. Each finished root row is stored
' in one of the public fields, which are filled only by the constructor. Efficiency and annual
' fuel cost become preformatted text rows, while every other row keeps measure values that the
' node can show in the units listed in its UnitsList.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Util.UtilModule

Namespace Boiler_Room

	Public Structure structBoilerLineNodes
		Public Const STR_FLUEGAS_LOWER_TEMPERATURE As String = "20"

		Public Const STR_GJ_PER_YR As Integer = 106
		Public Const STR_COST_PER_T_YR As Integer = 107
		Public Const STR_COST_PER_YR As Integer = 109

		''' <summary>
		''' Integer resource ids that ResourcesUtil.GetString turns into row labels.
		''' </summary>
		Public Const STR_STEAM_PRODUCTION As Integer = 1207
		Public Const STR_BOILER_EFFICIENCY As Integer = 1233
		Public Const STR_HEAT_LOSS As Integer = 1234
		Public Const STR_DRY_FLUE_GAS_LOSS As Integer = 1235
		Public Const STR_FLUE_GAS_LOSS_MOISTURE As Integer = 1236
		Public Const STR_RADIATION_CONVECTION_LOSS As Integer = 1237
		Public Const STR_CO_LOSS As Integer = 1238
		Public Const STR_ASHES_LOSS As Integer = 1239
		Public Const STR_AIR_CREDIT As Integer = 1281
		Public Const STR_ATOMIZATION_CREDIT As Integer = 1296
		Public Const STR_FUEL_USAGE As Integer = 1240
		Public Const STR_ANNUAL_FUEL_USAGE As Integer = 1241
		Public Const STR_COMBUSTION_AIR_FLOW_RATE As Integer = 1242
		Public Const STR_ENERGY_AVAILABLE_FLUE_GAS As Integer = 1243
		Public Const STR_FLUE_GAS_FLOW_RATE As Integer = 1244
		Public Const STR_FLUE_GAS_TEMP As Integer = 1245
		Public Const STR_FLUE_GAS_WATER_DEW_POINT As Integer = 1246
		Public Const STR_HEAT_RECOVERY_FEEDWATER_ECONOMIZER As Integer = 1247
		Public Const STR_ENERGY_AVAILABLE_BLOWDOWN As Integer = 1248
		Public Const STR_BLOWDOWN_FLOW_RATE As Integer = 1249
		Public Const STR_BLOWDOWN_TEMPERATURE As Integer = 1250
		Public Const STR_STEAM_COST As Integer = 1251
		Public Const STR_STEAM_COST_ANNUAL_COST As Integer = 1252
		Public Const STR_CO2_EMISSIONS As Integer = 1253
		Public Const STR_ANNUAL_FUEL_COST As Integer = 1254
		Public Const STR_FLUE_GAS As Integer = 1255

		''' <summary>
		''' Resource ids for the labels of the total steam users row and its five child rows.
		''' </summary>
		Public Const STR_LINE_TOTAL_STEAM_USERS As Integer = 1289
		Public Const STR_LINE_AIRPREHEATING As Integer = 1290
		Public Const STR_LINE_WATERPREHEATING As Integer = 1291
		Public Const STR_LINE_SOOTHBLOWING As Integer = 1292
		Public Const STR_LINE_ATOMIZATION As Integer = 1293
		Public Const STR_LINE_OTHER_STEAM_USERS As Integer = 1294

		''' <summary>
		''' Text-only row: its values are formatted to strings in the constructor, so it has no unit
		''' list.
		''' </summary>
		Public BoilerFuelToSteamEfficiency As AbstractLineNode

		''' <summary>
		''' Each of these fields holds the root of one row subtree. Child rows are reached through
		''' the root's Nodes, not through a field of their own.
		''' </summary>
		Public SteamProductionResults As AbstractLineNode
		Public AnnualFuelConsumption As AbstractLineNode
		Public CombustionAirFlowRate As AbstractLineNode
		Public EnergyFlueGas As AbstractLineNode
		Public EnergyBlowdown As AbstractLineNode
		Public SteamCost As AbstractLineNode
		Public CO2Emissions As AbstractLineNode
		Public AnnualFuelCost As AbstractLineNode
		Public SteamUsers As AbstractLineNode

		''' <summary>
		''' Reads every result field from both cases and calls Controller.UnitManager once for each
		''' unit lookup, so Controller must be set. Flue gas temperature is the only value that is
		''' checked for Nothing before it is used.
		''' </summary>
		Public Sub New(ByVal BaseActualResults As structBoilerActualResults, ByVal ProposedActualResults As structBoilerActualResults, ByVal Controller As BoilerRoomController)

			' Both values and their difference use one decimal, so the three columns line up. The
			' unit is the literal percent sign, not a converted measure.
			BoilerFuelToSteamEfficiency = New StringLineNode( _
			ResourcesUtil.GetString(STR_BOILER_EFFICIENCY), _
			"%", _
			FormatNumber(BaseActualResults.BoilerFuelToSteamEfficiency, 1, Nothing), _
			FormatNumber(ProposedActualResults.BoilerFuelToSteamEfficiency, 1, Nothing), _
			FormatDifferenceResults(BaseActualResults.BoilerFuelToSteamEfficiency, ProposedActualResults.BoilerFuelToSteamEfficiency, 1), _
			1)

			' DefaultLineNode holds the parent row being built and SubLine the child row being
			' built. Both are reassigned for each new row, so every node must be stored or added
			' to Nodes before its variable is reused.
			Dim DefaultLineNode As MeasureLineNode
			Dim SubLine As MeasureLineNode
			Dim DefUnit As AMeasure.Unit

			' The number passed to GetUnitFor is also written to Tag. For example, lookup 2 gives
			' Tag 2, which pairs the row with its boiler unit setting.
			DefUnit = Controller.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 2)
			DefaultLineNode = New MeasureLineNode( _
			ResourcesUtil.GetString(STR_STEAM_PRODUCTION), _
			DefUnit, _
			BaseActualResults.SteamProduction, _
			ProposedActualResults.SteamProduction, _
			1, _
			"Steam production")
			' UnitsList takes the unit choices from the SteamProduction grouping 1.
			' VariablePrecision is switched on for this row, as it is for the fuel usage row and
			' all the steam user rows.
			DefaultLineNode.UnitsList = SteamProduction.Unit.BaseUnit.Grouping(1)
			DefaultLineNode.VariablePrecision = True
			DefaultLineNode.Tag = 2
			' The field takes the reference now, because DefaultLineNode is pointed at a new node
			' two steps later.
			SteamProductionResults = DefaultLineNode

			' The fuel usage parent row shows heat load from FuelConsumptionKW. Its two children
			' show the volumetric flow and the annual consumption.
			DefUnit = Controller.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 18)
			DefaultLineNode = New MeasureLineNode( _
			ResourcesUtil.GetString(STR_FUEL_USAGE), _
			DefUnit, _
			BaseActualResults.FuelConsumptionKW, _
			ProposedActualResults.FuelConsumptionKW, _
			1, _
			"Heat load")
			DefaultLineNode.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
			DefaultLineNode.VariablePrecision = True
			DefaultLineNode.Tag = 18

			' This child uses the same STR_FUEL_USAGE label as its parent and differs from it only
			' in unit kind and values.
			DefUnit = Controller.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 50)
			SubLine = New MeasureLineNode( _
			ResourcesUtil.GetString(STR_FUEL_USAGE), _
			DefUnit, _
			BaseActualResults.FuelVolumeFlow, _
			ProposedActualResults.FuelVolumeFlow, _
			1, _
			"Volumetric flow (liquid)")
			SubLine.UnitsList = AbstractVolumeFlow.Unit.BaseUnit.Grouping(1)
			SubLine.Tag = 50
			DefaultLineNode.Nodes.Add(SubLine)

			' The annual consumption row uses zero decimals and takes its unit choices from the
			' FuelConsumption grouping 0.
			DefUnit = Controller.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 38)
			SubLine = New MeasureLineNode( _
			ResourcesUtil.GetString(STR_ANNUAL_FUEL_USAGE), _
			DefUnit, _
			BaseActualResults.AnnualFuelConsumption, _
			ProposedActualResults.AnnualFuelConsumption, _
			0, _
			"Fuel consumption")
			SubLine.UnitsList = FuelConsumption.Unit.BaseUnit.Grouping(0)
			SubLine.Tag = 38
			DefaultLineNode.Nodes.Add(SubLine)
			' AnnualFuelConsumption holds the fuel usage parent (Tag 18). The annual consumption
			' row itself is reached through that parent's Nodes.
			AnnualFuelConsumption = DefaultLineNode

			DefUnit = Controller.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 20)
			DefaultLineNode = New MeasureLineNode( _
			ResourcesUtil.GetString(STR_COMBUSTION_AIR_FLOW_RATE), _
			DefUnit, _
			BaseActualResults.CombustionAirFlowRate, _
			ProposedActualResults.CombustionAirFlowRate, _
			0, _
			"Mass flow")
			DefaultLineNode.UnitsList = MassFlow.Unit.BaseUnit.Grouping(5)
			DefaultLineNode.Tag = 20
			CombustionAirFlowRate = DefaultLineNode

			' The unit from lookup 49 is used by this parent and by all five children below, since
			' no new lookup is made between them. The children carry tags 46, 47, 42, 43 and 48,
			' which differ from the lookup number.
			DefUnit = Controller.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 49)
			DefaultLineNode = New MeasureLineNode( _
			ResourcesUtil.GetString(STR_LINE_TOTAL_STEAM_USERS), _
			DefUnit, _
			BaseActualResults.TotalSteamUsers, _
			ProposedActualResults.TotalSteamUsers, _
			1, _
			"Steam production")
			DefaultLineNode.UnitsList = SteamProduction.Unit.BaseUnit.Grouping(1)
			DefaultLineNode.VariablePrecision = True
			DefaultLineNode.Tag = 49

			' The children are added in this order: air preheating, water preheating, soot
			' blowing, atomization and other users.
			SubLine = New MeasureLineNode( _
			ResourcesUtil.GetString(STR_LINE_AIRPREHEATING), _
			DefUnit, _
			BaseActualResults.AirPreheaterConsumption, _
			ProposedActualResults.AirPreheaterConsumption, _
			1, _
			"Steam production")
			SubLine.UnitsList = SteamProduction.Unit.BaseUnit.Grouping(1)
			SubLine.VariablePrecision = True
			SubLine.Tag = 46
			DefaultLineNode.Nodes.Add(SubLine)

			SubLine = New MeasureLineNode( _
			ResourcesUtil.GetString(STR_LINE_WATERPREHEATING), _
			DefUnit, _
			BaseActualResults.WaterPreheaterConsumption, _
			ProposedActualResults.WaterPreheaterConsumption, _
			1, _
			"Steam production")
			SubLine.UnitsList = SteamProduction.Unit.BaseUnit.Grouping(1)
			SubLine.VariablePrecision = True
			SubLine.Tag = 47
			DefaultLineNode.Nodes.Add(SubLine)

			SubLine = New MeasureLineNode( _
			ResourcesUtil.GetString(STR_LINE_SOOTHBLOWING), _
			DefUnit, _
			BaseActualResults.SoothBlowingConsumption, _
			ProposedActualResults.SoothBlowingConsumption, _
			1, _
			"Steam production")
			SubLine.UnitsList = SteamProduction.Unit.BaseUnit.Grouping(1)
			SubLine.VariablePrecision = True
			SubLine.Tag = 42
			DefaultLineNode.Nodes.Add(SubLine)

			SubLine = New MeasureLineNode( _
			ResourcesUtil.GetString(STR_LINE_ATOMIZATION), _
			DefUnit, _
			BaseActualResults.AtomizationConsumption, _
			ProposedActualResults.AtomizationConsumption, _
			1, _
			"Steam production")
			SubLine.UnitsList = SteamProduction.Unit.BaseUnit.Grouping(1)
			SubLine.VariablePrecision = True
			SubLine.Tag = 43
			DefaultLineNode.Nodes.Add(SubLine)

			SubLine = New MeasureLineNode( _
			ResourcesUtil.GetString(STR_LINE_OTHER_STEAM_USERS), _
			DefUnit, _
			BaseActualResults.OtherSteamConsumption, _
			ProposedActualResults.OtherSteamConsumption, _
			1, _
			"Steam production")
			SubLine.UnitsList = SteamProduction.Unit.BaseUnit.Grouping(1)
			SubLine.VariablePrecision = True
			SubLine.Tag = 48
			DefaultLineNode.Nodes.Add(SubLine)

			' SteamUsers is set only after all five children have been added.
			SteamUsers = DefaultLineNode

			DefUnit = Controller.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 21)
			' The literal "20°C)" is appended directly to the resource text with no separator, so
			' the localized string must lead into it.
			DefaultLineNode = New MeasureLineNode( _
			ResourcesUtil.GetString(STR_ENERGY_AVAILABLE_FLUE_GAS) & "20°C)", _
			DefUnit, _
			BaseActualResults.EnergyAvailableInFlueGas, _
			ProposedActualResults.EnergyAvailableInFlueGas, _
			0, _
			"Heat load")
			DefaultLineNode.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
			DefaultLineNode.Tag = 21
			DefUnit = Controller.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 22)
			SubLine = New MeasureLineNode( _
			ResourcesUtil.GetString(STR_FLUE_GAS_FLOW_RATE), _
			DefUnit, _
			BaseActualResults.FlueGasFlowRate, _
			ProposedActualResults.FlueGasFlowRate, _
			0, _
			"Mass flow")
			SubLine.UnitsList = MassFlow.Unit.BaseUnit.Grouping(5)
			SubLine.Tag = 22
			DefaultLineNode.Nodes.Add(SubLine)

			DefUnit = Controller.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 23)
			' With both temperatures present, a normal row is added. With only one present, the
			' missing side gets a new Temperature built from Decimal.MaxValue. With neither
			' present, no row is added, so the flue gas parent then has three children instead of
			' four.
			If Not BaseActualResults.FlueGasTemperature Is Nothing And Not ProposedActualResults.FlueGasTemperature Is Nothing Then
				SubLine = New MeasureLineNode( _
				ResourcesUtil.GetString(STR_FLUE_GAS_TEMP), _
				DefUnit, _
				BaseActualResults.FlueGasTemperature, _
				ProposedActualResults.FlueGasTemperature, _
				0, _
				"Temperature")
				SubLine.UnitsList = Temperature.Unit.BaseUnit.Grouping(1)
				SubLine.Tag = 23
				DefaultLineNode.Nodes.Add(SubLine)
			ElseIf Not BaseActualResults.FlueGasTemperature Is Nothing Then
				SubLine = New MeasureLineNode( _
				ResourcesUtil.GetString(STR_FLUE_GAS_TEMP), _
				DefUnit, _
				BaseActualResults.FlueGasTemperature, _
				New Temperature(Decimal.MaxValue), _
				0, _
				"Temperature")
				SubLine.UnitsList = Temperature.Unit.BaseUnit.Grouping(1)
				SubLine.Tag = 23
				DefaultLineNode.Nodes.Add(SubLine)
			ElseIf Not ProposedActualResults.FlueGasTemperature Is Nothing Then
				SubLine = New MeasureLineNode( _
				ResourcesUtil.GetString(STR_FLUE_GAS_TEMP), _
				DefUnit, _
				New Temperature(Decimal.MaxValue), _
				ProposedActualResults.FlueGasTemperature, _
				0, _
				"Temperature")
				SubLine.UnitsList = Temperature.Unit.BaseUnit.Grouping(1)
				SubLine.Tag = 23
				DefaultLineNode.Nodes.Add(SubLine)
			End If

			' Dew point uses one decimal, while flue gas temperature uses none.
			DefUnit = Controller.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 24)
			SubLine = New MeasureLineNode( _
			ResourcesUtil.GetString(STR_FLUE_GAS_WATER_DEW_POINT), _
			DefUnit, _
			BaseActualResults.FlueGasWaterDewPoint, _
			ProposedActualResults.FlueGasWaterDewPoint, _
			1, _
			"Temperature")
			SubLine.UnitsList = Temperature.Unit.BaseUnit.Grouping(1)
			SubLine.Tag = 24
			DefaultLineNode.Nodes.Add(SubLine)

			DefUnit = Controller.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 25)
			SubLine = New MeasureLineNode( _
			ResourcesUtil.GetString(STR_HEAT_RECOVERY_FEEDWATER_ECONOMIZER), _
			DefUnit, _
			BaseActualResults.StandardEconomizerHeatrecovery, _
			ProposedActualResults.StandardEconomizerHeatrecovery, _
			0, _
			"Heat load")
			SubLine.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
			SubLine.Tag = 25
			DefaultLineNode.Nodes.Add(SubLine)
			' EnergyFlueGas is set once the flow, temperature, dew point and economizer recovery
			' children are in place.
			EnergyFlueGas = DefaultLineNode

			' The blowdown energy row (Tag 26) gets two children: flow rate with one decimal and
			' temperature with none.
			DefUnit = Controller.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 26)
			DefaultLineNode = New MeasureLineNode( _
			ResourcesUtil.GetString(STR_ENERGY_AVAILABLE_BLOWDOWN), _
			DefUnit, _
			BaseActualResults.EnergyAvailableInBlowdown, _
			ProposedActualResults.EnergyAvailableInBlowdown, _
			0, _
			"Heat load")
			DefaultLineNode.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
			DefaultLineNode.Tag = 26

			DefUnit = Controller.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 27)
			SubLine = New MeasureLineNode( _
			ResourcesUtil.GetString(STR_BLOWDOWN_FLOW_RATE), _
			DefUnit, _
			BaseActualResults.BlowdownFlowRate, _
			ProposedActualResults.BlowdownFlowRate, _
			1, _
			"Mass flow")
			SubLine.UnitsList = MassFlow.Unit.BaseUnit.Grouping(5)
			SubLine.Tag = 27
			DefaultLineNode.Nodes.Add(SubLine)

			DefUnit = Controller.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 28)
			SubLine = New MeasureLineNode( _
			ResourcesUtil.GetString(STR_BLOWDOWN_TEMPERATURE), _
			DefUnit, _
			BaseActualResults.BlowdownTemperature, _
			ProposedActualResults.BlowdownTemperature, _
			0, _
			"Temperature")
			SubLine.UnitsList = Temperature.Unit.BaseUnit.Grouping(1)
			SubLine.Tag = 28
			DefaultLineNode.Nodes.Add(SubLine)
			EnergyBlowdown = DefaultLineNode

			' Steam cost per mass uses two decimals. Its annual-base child uses zero and its own
			' unit lookup (36).
			DefUnit = Controller.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 35)
			DefaultLineNode = New MeasureLineNode( _
			ResourcesUtil.GetString(STR_STEAM_COST), _
			DefUnit, _
			BaseActualResults.SteamCost, _
			ProposedActualResults.SteamCost, _
			2, _
			"Mass Cost")
			DefaultLineNode.UnitsList = MassCost.Unit.BaseUnit.Grouping(0)
			DefaultLineNode.Tag = 35
			DefUnit = Controller.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 36)
			SubLine = New MeasureLineNode( _
			ResourcesUtil.GetString(STR_STEAM_COST_ANNUAL_COST), _
			DefUnit, _
			BaseActualResults.SteamCostOnAnnualBase, _
			ProposedActualResults.SteamCostOnAnnualBase, _
			0, _
			"Mass Cost Time")
			SubLine.UnitsList = MassCostTime.Unit.BaseUnit.Grouping(0)
			SubLine.Tag = 36
			DefaultLineNode.Nodes.Add(SubLine)
			SteamCost = DefaultLineNode

			' CO2 emissions use the MassFlow grouping 2, while the other mass flow rows use
			' grouping 5, so this row offers a different set of units.
			DefUnit = Controller.UnitManager.GetUnitFor(BaseEquipmentType.BOILER, 29)
			DefaultLineNode = New MeasureLineNode( _
			ResourcesUtil.GetString(STR_CO2_EMISSIONS), _
			DefUnit, _
			BaseActualResults.CO2Emissions, _
			ProposedActualResults.CO2Emissions, _
			0, _
			"Mass flow")
			DefaultLineNode.UnitsList = MassFlow.Unit.BaseUnit.Grouping(2)
			DefaultLineNode.Tag = 29
			CO2Emissions = DefaultLineNode

			' The unit caption comes from resource id 109, and the values and difference are
			' rounded to whole numbers.
			AnnualFuelCost = New StringLineNode( _
			ResourcesUtil.GetString(STR_ANNUAL_FUEL_COST), _
			ResourcesUtil.GetString(STR_COST_PER_YR), _
			FormatNumber(BaseActualResults.AnnualFuelCost, 0, Nothing), _
			FormatNumber(ProposedActualResults.AnnualFuelCost, 0, Nothing), _
			FormatDifferenceResults(BaseActualResults.AnnualFuelCost, ProposedActualResults.AnnualFuelCost, 0), _
			0)

		End Sub

	End Structure
End Namespace
