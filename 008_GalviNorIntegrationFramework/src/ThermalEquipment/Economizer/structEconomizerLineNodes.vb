' Builds the labelled rows for a furnace economizer, each holding a base and a proposed value side
' of the results. The constructor takes two structEconomizerActualResults and an IUnitManager and
' turns each pair of result fields into a CustomControl line node with a localized label. Each
' numeric row gets its display unit from the unit manager by equipment type FURNACEECONOMIZER and
' an index, and stores that same index as its Tag. The stream row holds the stream's inlet
' temperature, outlet temperature and flow rate as child rows. Equals compares the stored nodes
' one by one.
Imports GalviNor.Integration.Framework.BaseFramework

Namespace ThermalEquipment.Economizer

    ''' <summary>
    ''' XmlSerializer writes this type under the name structFurnaceEconomizerLineNodes, so saved XML
    ''' uses that name rather than the structure's own.
    ''' </summary>
    <System.Xml.Serialization.XmlType(TypeName:="structFurnaceEconomizerLineNodes")> Public Structure structEconomizerLineNodes

        ''' <summary>
        ''' Every node field is set by the constructor below; a default value of the structure
        ''' leaves them all Nothing.
        ''' </summary>
        Public FluegasInletTemperature As CustomControl.AbstractLineNode
        Public FlueGasFlowRate As CustomControl.AbstractLineNode
        Public FlueGasWaterDewpoint As CustomControl.AbstractLineNode
        Public EnergyAvailableInFluegasAboveDewpoint As CustomControl.AbstractLineNode
        Public TotalEnergyAvailableFluegas As CustomControl.AbstractLineNode
        ''' <summary>
        ''' A text row for the linked stream; its three numeric rows are reachable only through its
        ''' Nodes collection.
        ''' </summary>
        Public StreamInfo As CustomControl.AbstractLineNode
        Public HeatRecoveredAboveDewpoint As CustomControl.AbstractLineNode 'Equivalent to Xit multi resuts
        Public HeatRecoveryBelowDewpoint As CustomControl.AbstractLineNode
        Public FinalFlueGasTemperature As CustomControl.AbstractLineNode 'Equivalent to Xit multi resuts
        Public RemainingHeat As CustomControl.AbstractLineNode

        ''' <summary>
        ''' Resource keys passed to ResourcesUtil.GetString to fetch the localized row labels.
        ''' </summary>
        Private Const STR_ECONOMIZER_ASSOCIATE_TO_CONDENSING_ECONOMIZER As Integer = 1601
        Private Const STR_HEAT_RECOVERY_INFORMATION As Integer = 1602
        Private Const STR_FLUE_GAS_INITIAL_TEMP As Integer = 1603
        Private Const STR_ENERGY_AVAILABLE_FLUE_GAS_ABOVE_DEW_POINT As Integer = 1604
        Private Const STR_TOTAL_ENERGY_AVAILABLE_FLUE_GAS_COOLED_TO_20 As Integer = 1605
        Private Const STR_HEAT_RECOVERED_ABOVE_DEW_POINT As Integer = 1606
        Private Const STR_HEAT_RECOVERED_BELOW_DEW_POINT As Integer = 1607
        Private Const STR_FLUE_GAS_OUTLET_TEMP As Integer = 1608
        Private Const STR_REMAINING_ENERGY_AVAILABLE_COOLED_TO_20 As Integer = 1609
        Private Const STR_FLUE_GAS_FLOW_RATE As Integer = 1244
        Private Const STR_FLUE_GAS_WATER_DEW_POINT As Integer = 1246
        Private Const STR_PROCESS_STREAM_INIT_TEMP As Integer = 1319
        Private Const STR_PROCESS_STREAM_FINAL_TEMP As Integer = 1320
        Private Const STR_PROCESS_STREAM_FLOW_RATE As Integer = 1321
        Private Const STR_STREAM_NAME As Integer = 1324

        ''' <summary>
        ''' Every row takes the same field from both result sets, base first and proposed second, so
        ''' one node carries both values.
        ''' </summary>
        Public Sub New(ByVal BaseActualResults As structEconomizerActualResults, ByVal ProposedActualResults As structEconomizerActualResults, ByVal UnitManager As IUnitManager)
            Dim Unit As Units.AMeasure.Unit
            Dim NewNodeNumeric As CustomControl.MeasureLineNode
            Dim Node As CustomControl.AbstractLineNode

            ' The index passed to GetUnitFor is also stored as the Tag, and each later block
            ' repeats this with its own index, so a row's Tag names its unit slot.
            Unit = UnitManager.GetUnitFor(BaseEquipmentType.FURNACEECONOMIZER, 0)
            ' The arguments are the label, the unit, the base and proposed values, 0 and the
            ' measure kind "Temperature".
            NewNodeNumeric = New CustomControl.MeasureLineNode(LanguageResources.ResourcesUtil.GetString(STR_FLUE_GAS_INITIAL_TEMP), Unit, BaseActualResults.InletFlueGasTemperature, ProposedActualResults.InletFlueGasTemperature, 0, "Temperature")
            ' Temperature rows take unit grouping 1, mass-flow rows grouping 5 and heat-load rows
            ' grouping 1, as each block sets.
            NewNodeNumeric.UnitsList = Units.Temperature.Unit.BaseUnit.Grouping(1)
            NewNodeNumeric.Tag = 0
            FluegasInletTemperature = NewNodeNumeric

            Unit = UnitManager.GetUnitFor(BaseEquipmentType.FURNACEECONOMIZER, 1)
            ' Flow rate uses index 1 and the "Mass flow" kind, so it takes grouping 5.
            NewNodeNumeric = New CustomControl.MeasureLineNode(LanguageResources.ResourcesUtil.GetString(STR_FLUE_GAS_FLOW_RATE), Unit, BaseActualResults.TotalFlueGasFlow, ProposedActualResults.TotalFlueGasFlow, 0, "Mass flow")
            NewNodeNumeric.UnitsList = Units.MassFlow.Unit.BaseUnit.Grouping(5)
            NewNodeNumeric.Tag = 1
            FlueGasFlowRate = NewNodeNumeric

            Unit = UnitManager.GetUnitFor(BaseEquipmentType.FURNACEECONOMIZER, 2)
            NewNodeNumeric = New CustomControl.MeasureLineNode(LanguageResources.ResourcesUtil.GetString(STR_FLUE_GAS_WATER_DEW_POINT), Unit, BaseActualResults.DewPoint, ProposedActualResults.DewPoint, 0, "Temperature")
            NewNodeNumeric.UnitsList = Units.Temperature.Unit.BaseUnit.Grouping(1)
            NewNodeNumeric.Tag = 2
            FlueGasWaterDewpoint = NewNodeNumeric

            Unit = UnitManager.GetUnitFor(BaseEquipmentType.FURNACEECONOMIZER, 3)
            ' Energy rows use the "Heat load" kind.
            NewNodeNumeric = New CustomControl.MeasureLineNode(LanguageResources.ResourcesUtil.GetString(STR_ENERGY_AVAILABLE_FLUE_GAS_ABOVE_DEW_POINT), Unit, BaseActualResults.EnergyAboveDewpoint, ProposedActualResults.EnergyAboveDewpoint, 0, "Heat load")
            NewNodeNumeric.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(1)
            NewNodeNumeric.Tag = 3
            EnergyAvailableInFluegasAboveDewpoint = NewNodeNumeric

            Unit = UnitManager.GetUnitFor(BaseEquipmentType.FURNACEECONOMIZER, 4)
            NewNodeNumeric = New CustomControl.MeasureLineNode(LanguageResources.ResourcesUtil.GetString(STR_TOTAL_ENERGY_AVAILABLE_FLUE_GAS_COOLED_TO_20), Unit, BaseActualResults.TotalEnergy, ProposedActualResults.TotalEnergy, 0, "Heat load")
            NewNodeNumeric.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(1)
            NewNodeNumeric.Tag = 4
            TotalEnergyAvailableFluegas = NewNodeNumeric

            ' The stream row is a StringLineNode holding the two stream names, with an empty
            ' string as its second argument.
            Node = New CustomControl.StringLineNode(LanguageResources.ResourcesUtil.GetString(STR_STREAM_NAME), "", BaseActualResults.StreamName, ProposedActualResults.StreamName)
            ' Each side counts as linked unless its name is exactly "---"; for example, base "A"
            ' with proposed "---" gives BaseLinked True and ProposedLinked False.
            Node.BaseLinked = BaseActualResults.StreamName <> "---"
            Node.ProposedLinked = ProposedActualResults.StreamName <> "---"
            ' The difference display is turned off for this name row.
            Node.DifferenceVisible = False

            ' Indices 10 to 12 belong to the stream's child rows, which go into Node.Nodes instead
            ' of a field of their own.
            Unit = UnitManager.GetUnitFor(BaseEquipmentType.FURNACEECONOMIZER, 10)
            NewNodeNumeric = New CustomControl.MeasureLineNode(LanguageResources.ResourcesUtil.GetString(STR_PROCESS_STREAM_INIT_TEMP), Unit, BaseActualResults.StreamTemperatureIn, ProposedActualResults.StreamTemperatureIn, 1, "Temperature")
            NewNodeNumeric.UnitsList = Units.Temperature.Unit.BaseUnit.Grouping(1)
            NewNodeNumeric.Tag = 10
            Node.Nodes.Add(NewNodeNumeric)

            Unit = UnitManager.GetUnitFor(BaseEquipmentType.FURNACEECONOMIZER, 11)
            NewNodeNumeric = New CustomControl.MeasureLineNode(LanguageResources.ResourcesUtil.GetString(STR_PROCESS_STREAM_FINAL_TEMP), Unit, BaseActualResults.StreamTemperatureOut, ProposedActualResults.StreamTemperatureOut, 1, "Temperature")
            NewNodeNumeric.UnitsList = Units.Temperature.Unit.BaseUnit.Grouping(1)
            NewNodeNumeric.Tag = 11
            Node.Nodes.Add(NewNodeNumeric)

            Unit = UnitManager.GetUnitFor(BaseEquipmentType.FURNACEECONOMIZER, 12)
            ' The stream flow uses the mass-flow grouping 5 like the flue gas flow row.
            NewNodeNumeric = New CustomControl.MeasureLineNode(LanguageResources.ResourcesUtil.GetString(STR_PROCESS_STREAM_FLOW_RATE), Unit, BaseActualResults.StreamFlow, ProposedActualResults.StreamFlow, 0, "Mass flow")
            NewNodeNumeric.UnitsList = Units.MassFlow.Unit.BaseUnit.Grouping(5)
            NewNodeNumeric.Tag = 12
            Node.Nodes.Add(NewNodeNumeric)

            ' The unit column is hidden on the parent name row only; the child rows were built
            ' with their own units.
            Node.UnitVisible = False
            ' The stream row is stored only after its three children are attached.
            StreamInfo = Node

            ' The rows after the stream block use indices 6 to 9, each with a matching Tag.
            Unit = UnitManager.GetUnitFor(BaseEquipmentType.FURNACEECONOMIZER, 6)
            NewNodeNumeric = New CustomControl.MeasureLineNode(LanguageResources.ResourcesUtil.GetString(STR_HEAT_RECOVERED_ABOVE_DEW_POINT), Unit, BaseActualResults.HeatRecoveredAboveDewpoint, ProposedActualResults.HeatRecoveredAboveDewpoint, 0, "Heat load")
            NewNodeNumeric.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(1)
            NewNodeNumeric.Tag = 6
            HeatRecoveredAboveDewpoint = NewNodeNumeric

            Unit = UnitManager.GetUnitFor(BaseEquipmentType.FURNACEECONOMIZER, 7)
            ' This row, the outlet temperature row and the two stream temperature rows pass 1
            ' instead of 0 as the fifth argument.
            NewNodeNumeric = New CustomControl.MeasureLineNode(LanguageResources.ResourcesUtil.GetString(STR_HEAT_RECOVERED_BELOW_DEW_POINT), Unit, BaseActualResults.HeatRecoveredBelowDewPoint, ProposedActualResults.HeatRecoveredBelowDewPoint, 1, "Heat load")
            NewNodeNumeric.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(1)
            NewNodeNumeric.Tag = 7
            HeatRecoveryBelowDewpoint = NewNodeNumeric

            Unit = UnitManager.GetUnitFor(BaseEquipmentType.FURNACEECONOMIZER, 8)
            NewNodeNumeric = New CustomControl.MeasureLineNode(LanguageResources.ResourcesUtil.GetString(STR_FLUE_GAS_OUTLET_TEMP), Unit, BaseActualResults.OutletTemperature, ProposedActualResults.OutletTemperature, 1, "Temperature")
            NewNodeNumeric.UnitsList = Units.Temperature.Unit.BaseUnit.Grouping(1)
            NewNodeNumeric.Tag = 8
            FinalFlueGasTemperature = NewNodeNumeric

            Unit = UnitManager.GetUnitFor(BaseEquipmentType.FURNACEECONOMIZER, 9)
            ' The remaining-heat row closes the list with index 9 and the heat-load grouping.
            NewNodeNumeric = New CustomControl.MeasureLineNode(LanguageResources.ResourcesUtil.GetString(STR_REMAINING_ENERGY_AVAILABLE_COOLED_TO_20), Unit, BaseActualResults.RemainingHeat, ProposedActualResults.RemainingHeat, 0, "Heat load")
            NewNodeNumeric.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(1)
            NewNodeNumeric.Tag = 9
            RemainingHeat = NewNodeNumeric
        End Sub

        ''' <summary>
        ''' Compares the ten node fields in declaration order using each node's own Equals and
        ''' returns False at the first mismatch; this is an overload taking the structure, not an
        ''' override of Object.Equals.
        ''' </summary>
        Public Function Equals(ByVal Value As structEconomizerLineNodes) As Boolean
            If Not FluegasInletTemperature.Equals(Value.FluegasInletTemperature) Then Return False
            If Not FlueGasFlowRate.Equals(Value.FlueGasFlowRate) Then Return False
            If Not FlueGasWaterDewpoint.Equals(Value.FlueGasWaterDewpoint) Then Return False
            If Not EnergyAvailableInFluegasAboveDewpoint.Equals(Value.EnergyAvailableInFluegasAboveDewpoint) Then Return False
            If Not TotalEnergyAvailableFluegas.Equals(Value.TotalEnergyAvailableFluegas) Then Return False
            If Not StreamInfo.Equals(Value.StreamInfo) Then Return False
            If Not HeatRecoveredAboveDewpoint.Equals(Value.HeatRecoveredAboveDewpoint) Then Return False
            If Not HeatRecoveryBelowDewpoint.Equals(Value.HeatRecoveryBelowDewpoint) Then Return False
            If Not FinalFlueGasTemperature.Equals(Value.FinalFlueGasTemperature) Then Return False
            If Not RemainingHeat.Equals(Value.RemainingHeat) Then Return False

            ' Reached only when all ten nodes matched.
            Return True
        End Function
    End Structure

End Namespace
