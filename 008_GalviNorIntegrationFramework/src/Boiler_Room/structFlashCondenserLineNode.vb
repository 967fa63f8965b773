' Builds the result rows that compare base and proposed flash condenser figures for one condenser.
' The constructor fills the five public nodes. For each measured quantity it fetches the display
' unit from the controller's UnitManager under the FLASHCONDENSER equipment type and a numeric
' key. It then creates a MeasureLineNode with a localized label, the base and proposed values, and
' a quantity kind. The stream-name row is a StringLineNode that has the process stream's inlet
' temperature, outlet temperature and flow rows nested under it.
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.Boiler_Room.FlashCondenser_System
Imports GalviNor.Integration.Framework.HeatExchange

Namespace Boiler_Room
    Public Structure structFlashCondenserLineNode

        ''' <summary>
        ''' Each of these fields is assigned exactly once by the constructor. StreamName holds the
        ''' string row together with its three child rows.
        ''' </summary>
        Public EnergyAvailableInFlashSteam, SteamFlowRate, StreamName, HeatRecovery, RemainingEnergy As BaseFramework.CustomControl.AbstractLineNode

        Private Const STR_ENERGY_AVAILABLE_FLASH_STEAM As Integer = 1316
        Private Const STR_STREAM_OR_DEAERATOR_NAME As Integer = 1318
        Private Const STR_PROCESS_STREAM_INIT_TEMP As Integer = 1319
        Private Const STR_PROCESS_STREAM_FINAL_TEMP As Integer = 1320
        Private Const STR_PROCESS_STREAM_FLOW_RATE As Integer = 1321
        Private Const STR_REMAINING_ENERGY_AVAILABLE_FLASH_STEAM As Integer = 1323
        Private Const STR_STREAM_NAME As Integer = 1324
        Private Const STR_HEAT_RECOVERED As Integer = 1803
        Private Const STR_STEAM_FLOW_RATE As Integer = 1805

        ''' <summary>
        ''' Both result sets have the same structure type. mobjController must not be Nothing,
        ''' because its UnitManager is read for every row.
        ''' </summary>
        Public Sub New(ByVal BaseResults As structFlashCondenserActualResults, ByVal ProposedResults As structFlashCondenserActualResults, ByVal mobjController As BoilerRoomController)
            Dim oUnit As Units.AMeasure.Unit
            ' CType throws if GetUnitFor returns an object that is not an AMeasure.Unit. Each unit
            ' key matches the Tag set on the same row, for example key 2 and Tag 2 here.
            oUnit = CType(mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.FLASHCONDENSER, 2), Units.AMeasure.Unit)
            Dim objNode As New BaseFramework.CustomControl.MeasureLineNode(ResourcesUtil.GetString(STR_ENERGY_AVAILABLE_FLASH_STEAM), oUnit, BaseResults.EnergyInFlash, ProposedResults.EnergyInFlash, 0, "Heat load")
            objNode.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(2)
            ' The Tag repeats the unit key used for this row, so changing one without the other
            ' puts the row out of step with its unit lookup.
            objNode.Tag = 2
            Me.EnergyAvailableInFlashSteam = objNode

            oUnit = CType(mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.FLASHCONDENSER, 3), Units.AMeasure.Unit)
            objNode = New BaseFramework.CustomControl.MeasureLineNode(ResourcesUtil.GetString(STR_STEAM_FLOW_RATE), oUnit, BaseResults.FlashFlow, ProposedResults.FlashFlow, 2, "Steam production")
            objNode.UnitsList = Units.SteamProduction.Unit.BaseUnit.Grouping(2)
            objNode.Tag = 3

            Me.SteamFlowRate = objNode

            Dim StringNode = New BaseFramework.CustomControl.StringLineNode(ResourcesUtil.GetString(STR_STREAM_OR_DEAERATOR_NAME), "", BaseResults.FlashStreamName, ProposedResults.FlashStreamName)
            ' A stream name of exactly "---" marks that column as not linked. Any other text,
            ' including an empty string, sets the flag to True, so base "---" with proposed
            ' "Stream A" gives BaseLinked False and ProposedLinked True.
            StringNode.BaseLinked = BaseResults.FlashStreamName <> "---"
            StringNode.ProposedLinked = ProposedResults.FlashStreamName <> "---"

            ' The row shows only names, so there is no difference or unit to display.
            StringNode.DifferenceVisible = False
            StringNode.UnitVisible = False

            oUnit = CType(mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.FLASHCONDENSER, 5), Units.AMeasure.Unit)
            Dim NodeHin = New BaseFramework.CustomControl.MeasureLineNode(ResourcesUtil.GetString(STR_PROCESS_STREAM_INIT_TEMP), oUnit, BaseResults.FlashStreamTemperatureIn, ProposedResults.FlashStreamTemperatureIn, 1, "Temperature")
            NodeHin.UnitsList = Units.Temperature.Unit.BaseUnit.Grouping(2)
            NodeHin.Tag = 5

            ' The child rows are added in this order: inlet temperature (key 5), outlet
            ' temperature (key 6), then flow (key 7).
            StringNode.Nodes.Add(NodeHin)

            oUnit = CType(mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.FLASHCONDENSER, 6), Units.AMeasure.Unit)
            Dim NodeHout = New BaseFramework.CustomControl.MeasureLineNode(ResourcesUtil.GetString(STR_PROCESS_STREAM_FINAL_TEMP), oUnit, BaseResults.FlashStreamTemperatureOut, ProposedResults.FlashStreamTemperatureOut, 1, "Temperature")
            NodeHout.UnitsList = Units.Temperature.Unit.BaseUnit.Grouping(2)
            NodeHout.Tag = 6

            StringNode.Nodes.Add(NodeHout)

            oUnit = CType(mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.FLASHCONDENSER, 7), Units.AMeasure.Unit)
            Dim NodeFlow = New BaseFramework.CustomControl.MeasureLineNode(ResourcesUtil.GetString(STR_PROCESS_STREAM_FLOW_RATE), oUnit, BaseResults.FlashStreamFlow, ProposedResults.FlashStreamFlow, 1, "Mass flow")
            NodeFlow.UnitsList = Units.MassFlow.Unit.BaseUnit.Grouping(2)
            NodeFlow.Tag = 7

            StringNode.Nodes.Add(NodeFlow)

            ' The string node is published only after all three child rows are attached.
            Me.StreamName = StringNode

            ' The heat recovered row (key 4) and the remaining energy row (key 8) use the same
            ' HeatLoad unit grouping as the energy available row.
            oUnit = CType(mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.FLASHCONDENSER, 4), Units.AMeasure.Unit)
            objNode = New BaseFramework.CustomControl.MeasureLineNode(ResourcesUtil.GetString(STR_HEAT_RECOVERED), oUnit, BaseResults.FlashHeatRecovery, ProposedResults.FlashHeatRecovery, 0, "Heat load")
            objNode.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(2)
            objNode.Tag = 4
            Me.HeatRecovery = objNode

            oUnit = CType(mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.FLASHCONDENSER, 8), Units.AMeasure.Unit)
            objNode = New BaseFramework.CustomControl.MeasureLineNode(ResourcesUtil.GetString(STR_REMAINING_ENERGY_AVAILABLE_FLASH_STEAM), oUnit, BaseResults.FlashRemainingEnergy, ProposedResults.FlashRemainingEnergy, 0, "Heat load")
            objNode.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(2)
            objNode.Tag = 8
            Me.RemainingEnergy = objNode
        End Sub
    End Structure
End Namespace
