' Builds the rows of an economizer results comparison. The constructor takes a base and a proposed
' set of economizer results, wraps each matching pair of values in a line node, and stores the
' nodes in the structure's public fields. Each measured row looks up its display unit from the
' unit manager by an economizer index, records that same index as its Tag, and gets a list of
' selectable units grouped by quantity. The linked process stream is a text row, and its three
' stream measurements are attached to it as child nodes rather than stored in fields. Labels come
' from GetString using the integer resource IDs declared at the end.
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework

Namespace Boiler_Room
    Public Structure structEconomizerLineNodes
        ''' <summary>
        ''' Ten row slots, one per displayed result; the constructor assigns every one of them, and
        ''' StreamInfo holds the parent text row that carries the stream's child rows.
        ''' </summary>
        Public FluegasInletTemperature, FlueGasFlowRate, FlueGasWaterDewpoint, EnergyAvailableInFluegasAboveDewpoint, TotalEnergyAvailableFluegas, StreamInfo, HeatRecoveredAboveDewpoint, HeatRecoveryBelowDewpoint, FinalFlueGasTemperature, RemainingHeat As AbstractLineNode

        ''' <summary>
        ''' Both result sets are read field by field in the same order, so each row shows the base
        ''' value beside the proposed value. UnitManager must not be Nothing, since every measured
        ''' row calls it before building its node.
        ''' </summary>
        Sub New(ByVal BaseActualResults As structEconomizerActualResults, ByVal ProposedActualResults As structEconomizerActualResults, ByVal UnitManager As IUnitManager)
            Dim DataField As String = "Value"
            Dim Header As String = ""
            Dim ParentHeader As String = ""
            Dim IndentDepth As Integer = 0
            ' Unit and MeasureLineNode are overwritten for every row, so each node must be stored
            ' into its field or parent before the next row is built.
            Dim Unit As Units.AMeasure.Unit

            Dim LineNode As AbstractLineNode
            Dim MeasureLineNode As MeasureLineNode

            ' Flue gas initial temperature
            Unit = UnitManager.GetUnitFor(BaseEquipmentType.ECONOMIZER, 0)
            ' Index 0 is both the key passed to GetUnitFor and the Tag set below; every measured
            ' row pairs its lookup and Tag with the same number (0 to 4 and 6 to 12), and 5 is not
            ' used here.
            MeasureLineNode = New MeasureLineNode(GetString(STR_FLUE_GAS_INITIAL_TEMP), Unit, BaseActualResults.InletFlueGasTemperature, ProposedActualResults.InletFlueGasTemperature, 0, "Temperature")
            ' Throughout this constructor, temperature rows take unit grouping 1, mass flow rows
            ' take grouping 5 and heat load rows take grouping 2.
            MeasureLineNode.UnitsList = Temperature.Unit.BaseUnit.Grouping(1)
            MeasureLineNode.Tag = 0
            FluegasInletTemperature = MeasureLineNode

            ' Total flue gas flow rate
            Unit = UnitManager.GetUnitFor(BaseEquipmentType.ECONOMIZER, 1)
            MeasureLineNode = New MeasureLineNode(GetString(STR_FLUE_GAS_FLOW_RATE), Unit, BaseActualResults.TotalFlueGasFlow, ProposedActualResults.TotalFlueGasFlow, 0, "Mass flow")
            MeasureLineNode.UnitsList = MassFlow.Unit.BaseUnit.Grouping(5)
            MeasureLineNode.Tag = 1
            FlueGasFlowRate = MeasureLineNode

            ' Flue gas water dewpoint
            Unit = UnitManager.GetUnitFor(BaseEquipmentType.ECONOMIZER, 2)
            MeasureLineNode = New MeasureLineNode(GetString(STR_FLUE_GAS_WATER_DEW_POINT), Unit, BaseActualResults.DewPoint, ProposedActualResults.DewPoint, 0, "Temperature")
            MeasureLineNode.UnitsList = Temperature.Unit.BaseUnit.Grouping(1)
            MeasureLineNode.Tag = 2
            FlueGasWaterDewpoint = MeasureLineNode

            ' Energy available in flue gas above dewpoint
            Unit = UnitManager.GetUnitFor(BaseEquipmentType.ECONOMIZER, 3)
            MeasureLineNode = New MeasureLineNode(GetString(STR_ENERGY_AVAILABLE_FLUE_GAS_ABOVE_DEW_POINT), Unit, BaseActualResults.EnergyAboveDewpoint, ProposedActualResults.EnergyAboveDewpoint, 0, "Heat load")
            MeasureLineNode.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
            MeasureLineNode.Tag = 3
            EnergyAvailableInFluegasAboveDewpoint = MeasureLineNode

            ' Total energy available in the flue gas cooled to 20
            Unit = UnitManager.GetUnitFor(BaseEquipmentType.ECONOMIZER, 4)
            MeasureLineNode = New MeasureLineNode(GetString(STR_TOTAL_ENERGY_AVAILABLE_FLUE_GAS_COOLED_TO_20), Unit, BaseActualResults.TotalEnergy, ProposedActualResults.TotalEnergy, 0, "Heat load")
            MeasureLineNode.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
            MeasureLineNode.Tag = 4
            TotalEnergyAvailableFluegas = MeasureLineNode

            ' Process stream linked
            LineNode = New StringLineNode(GetString(STR_STREAM_NAME), "", BaseActualResults.StreamName, ProposedActualResults.StreamName)
            ' A stream name of exactly "---" marks that side as not linked; any other text,
            ' including an empty string, counts as linked, and the base and proposed sides are
            ' judged independently.
            LineNode.BaseLinked = (BaseActualResults.StreamName <> "---")
            LineNode.ProposedLinked = (ProposedActualResults.StreamName <> "---")
            ' The row holds a name, not a number, so no difference is shown for it; its unit is
            ' hidden as well, after the children are added.
            LineNode.DifferenceVisible = False

            ' Process stream Initial temperature
            Unit = UnitManager.GetUnitFor(BaseEquipmentType.ECONOMIZER, 10)
            ' Added to LineNode.Nodes instead of a field, so these stream rows are reached only
            ' through StreamInfo.
            MeasureLineNode = New MeasureLineNode(GetString(STR_PROCESS_STREAM_INIT_TEMP), Unit, BaseActualResults.StreamTemperatureIn, ProposedActualResults.StreamTemperatureIn, 1, "Temperature")
            MeasureLineNode.UnitsList = Temperature.Unit.BaseUnit.Grouping(1)
            MeasureLineNode.Tag = 10
            LineNode.Nodes.Add(MeasureLineNode)

            ' Process stream Final temperature
            Unit = UnitManager.GetUnitFor(BaseEquipmentType.ECONOMIZER, 11)
            MeasureLineNode = New MeasureLineNode(GetString(STR_PROCESS_STREAM_FINAL_TEMP), Unit, BaseActualResults.StreamTemperatureOut, ProposedActualResults.StreamTemperatureOut, 1, "Temperature")
            MeasureLineNode.UnitsList = Temperature.Unit.BaseUnit.Grouping(1)
            MeasureLineNode.Tag = 11
            LineNode.Nodes.Add(MeasureLineNode)

            ' Process stream Flow rate
            Unit = UnitManager.GetUnitFor(BaseEquipmentType.ECONOMIZER, 12)
            MeasureLineNode = New MeasureLineNode(GetString(STR_PROCESS_STREAM_FLOW_RATE), Unit, BaseActualResults.StreamFlow, ProposedActualResults.StreamFlow, 0, "Mass flow")
            MeasureLineNode.UnitsList = MassFlow.Unit.BaseUnit.Grouping(5)
            MeasureLineNode.Tag = 12
            LineNode.Nodes.Add(MeasureLineNode)

            LineNode.UnitVisible = False
            ' StreamInfo is assigned only after its three children are attached, and LineNode is
            ' not reused after this point, so the remaining rows are built through MeasureLineNode
            ' only.
            StreamInfo = LineNode
            ' Energy recovered in fluegas above dewpoint
            Unit = UnitManager.GetUnitFor(BaseEquipmentType.ECONOMIZER, 6)
            ' Indices 6 to 9 cover recovered heat, the outlet temperature and the remaining heat;
            ' they come after StreamInfo in build order even though their indices are lower than
            ' the stream's 10 to 12.
            MeasureLineNode = New MeasureLineNode(GetString(STR_HEAT_RECOVERED_ABOVE_DEW_POINT), Unit, BaseActualResults.HeatRecoveredAboveDewpoint, ProposedActualResults.HeatRecoveredAboveDewpoint, 0, "Heat load")
            MeasureLineNode.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
            MeasureLineNode.Tag = 6
            HeatRecoveredAboveDewpoint = MeasureLineNode

            ' Energy recovered in fluegas below dewpoint
            Unit = UnitManager.GetUnitFor(BaseEquipmentType.ECONOMIZER, 7)
            MeasureLineNode = New MeasureLineNode(GetString(STR_HEAT_RECOVERED_BELOW_DEW_POINT), Unit, BaseActualResults.HeatRecoveredBelowDewPoint, ProposedActualResults.HeatRecoveredBelowDewPoint, 0, "Heat load")
            MeasureLineNode.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
            MeasureLineNode.Tag = 7
            HeatRecoveryBelowDewpoint = MeasureLineNode

            ' Final fluegas temperature
            Unit = UnitManager.GetUnitFor(BaseEquipmentType.ECONOMIZER, 8)
            MeasureLineNode = New MeasureLineNode(GetString(STR_FLUE_GAS_OUTLET_TEMP), Unit, BaseActualResults.OutletTemperature, ProposedActualResults.OutletTemperature, 1, "Temperature")
            MeasureLineNode.UnitsList = Temperature.Unit.BaseUnit.Grouping(1)
            MeasureLineNode.Tag = 8
            FinalFlueGasTemperature = MeasureLineNode

            ' Remaining energy available cooled to 20
            Unit = UnitManager.GetUnitFor(BaseEquipmentType.ECONOMIZER, 9)
            MeasureLineNode = New MeasureLineNode(GetString(STR_REMAINING_ENERGY_AVAILABLE_COOLED_TO_20), Unit, BaseActualResults.RemainingHeat, ProposedActualResults.RemainingHeat, 0, "Heat load")
            MeasureLineNode.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
            MeasureLineNode.Tag = 9
            RemainingHeat = MeasureLineNode

        End Sub

#Region "LANGUAGE RESOURCES"
        ' DO NOT CHANGE ANY OF THESE VALUES!!!!
        ' This must match with the XML documents for Translations
        ' The strings are in Integration.Framework.EquipmentStringResources.xml
        Private Const STR_BOILER_CONNECT_TO_CONDENSING_ECONOMIZER As Integer = 1600
        Private Const STR_ECONOMIZER_ASSOCIATE_TO_CONDENSING_ECONOMIZER As Integer = 1601
        Private Const STR_HEAT_RECOVERY_INFORMATION As Integer = 1602
        Private Const STR_FLUE_GAS_INITIAL_TEMP As Integer = 1603
        Private Const STR_ENERGY_AVAILABLE_FLUE_GAS_ABOVE_DEW_POINT As Integer = 1604
        Private Const STR_TOTAL_ENERGY_AVAILABLE_FLUE_GAS_COOLED_TO_20 As Integer = 1605
        Private Const STR_HEAT_RECOVERED_ABOVE_DEW_POINT As Integer = 1606
        Private Const STR_HEAT_RECOVERED_BELOW_DEW_POINT As Integer = 1607
        Private Const STR_FLUE_GAS_OUTLET_TEMP As Integer = 1608
        Private Const STR_REMAINING_ENERGY_AVAILABLE_COOLED_TO_20 As Integer = 1609

        ''' <summary>
        ''' These IDs lie outside the 1600 to 1609 block above, and GetString resolves them the same
        ''' way.
        ''' </summary>
        Private Const STR_FLUE_GAS_FLOW_RATE As Integer = 1244
        Private Const STR_FLUE_GAS_WATER_DEW_POINT As Integer = 1246
        Private Const STR_PROCESS_STREAM_INIT_TEMP As Integer = 1319
        Private Const STR_PROCESS_STREAM_FINAL_TEMP As Integer = 1320
        Private Const STR_PROCESS_STREAM_FLOW_RATE As Integer = 1321
        Private Const STR_STREAM_NAME As Integer = 1324
#End Region
    End Structure
End Namespace
