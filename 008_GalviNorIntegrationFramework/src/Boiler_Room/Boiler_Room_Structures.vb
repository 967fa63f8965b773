' Stores blowdown heat-recovery results and turns a base/proposed pair of them into display line
' nodes. structBlowdownActualResults holds the energies, flows, temperatures and per-stream
' figures. Its Reset fills every measure with Decimal.MaxValue and Equals compares it field by
' field. structBlowdownLineNodes takes a base and a proposed result plus a BoilerRoomController
' and builds one node per quantity. Each node uses the unit that the controller's UnitManager
' returns for the BLOWDOWN equipment type and that node's tag, and ToNodeList hands the
' non-Nothing nodes back in a fixed order.
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Namespace Boiler_Room

    ''' <summary>
    ''' One set of blowdown results, so two instances (base and proposed) can be shown side by side.
    ''' Measures use Units types, except EnergyRecovered, which is a bare Decimal.
    ''' </summary>
    Public Structure structBlowdownActualResults
        Public EnergyInFlash As Units.HeatLoad
        Public EnergyInLiquid As Units.HeatLoad
        Public Flow As Units.MassFlow
        Public BlowdownTemperatureOut As Units.Temperature
        Public LMTD As Units.Temperature
        ''' <summary>
        ''' Reference-typed stream objects; Equals treats Nothing on these as a real state rather
        ''' than an error.
        ''' </summary>
        Public FlashStream As HeatRecoveryStream
        Public LiquidStream As HeatRecoveryStream
        ''' <summary>
        ''' Plain Decimal with no unit wrapper, so Equals compares it exactly instead of through the
        ''' tolerant Units overload.
        ''' </summary>
        Public EnergyRecovered As Decimal


        ''' <summary>
        ''' Name shown in the flash stream node; the node constructor treats the exact text "---" as
        ''' meaning the base or proposed side is not linked.
        ''' </summary>
        Public FlashStreamName As String
        Public FlashStreamFlow As Units.MassFlow
        Public FlashStreamTemperatureIn As Units.Temperature
        Public FlashStreamTemperatureOut As Units.Temperature
        Public FlashHeatRecovery As Units.HeatLoad
        Public FlashRemainingEnergy As Units.HeatLoad

        Public LiquidStreamName As String
        Public LiquidStreamFlow As Units.MassFlow
        Public LiquidStreamTemperatureIn As Units.Temperature
        Public LiquidStreamTemperatureOut As Units.Temperature
        Public LiquidHeatRecovery As Units.HeatLoad
        Public LiquidRemainingEnergy As Units.HeatLoad

        ''' <summary>
        ''' Builds a fresh result in which every measure is Decimal.MaxValue, both names are empty
        ''' strings and both streams are Nothing. A reset result therefore differs from one whose
        ''' values are genuinely zero, and the names are never Nothing after a reset.
        ''' </summary>
        Public Shared Function Reset() As structBlowdownActualResults
            Dim ret As New structBlowdownActualResults
            ret.EnergyInFlash = New Units.HeatLoad(Decimal.MaxValue)
            ret.EnergyInLiquid = New Units.HeatLoad(Decimal.MaxValue)
            ret.Flow = New Units.MassFlow(Decimal.MaxValue)
            ret.BlowdownTemperatureOut = New Units.Temperature(Decimal.MaxValue)
            ret.LMTD = New Units.Temperature(Decimal.MaxValue)
            ret.FlashStream = Nothing
            ret.LiquidStream = Nothing
            ret.EnergyRecovered = Decimal.MaxValue
            ret.FlashStreamName = ""
            ret.FlashStreamFlow = New Units.MassFlow(Decimal.MaxValue)
            ret.FlashStreamTemperatureIn = New Units.Temperature(Decimal.MaxValue)
            ret.FlashStreamTemperatureOut = New Units.Temperature(Decimal.MaxValue)
            ret.FlashHeatRecovery = New Units.HeatLoad(Decimal.MaxValue)
            ret.FlashRemainingEnergy = New Units.HeatLoad(Decimal.MaxValue)
            ret.LiquidStreamName = ""
            ret.LiquidStreamFlow = New Units.MassFlow(Decimal.MaxValue)
            ret.LiquidStreamTemperatureIn = New Units.Temperature(Decimal.MaxValue)
            ret.LiquidStreamTemperatureOut = New Units.Temperature(Decimal.MaxValue)
            ret.LiquidHeatRecovery = New Units.HeatLoad(Decimal.MaxValue)
            ret.LiquidRemainingEnergy = New Units.HeatLoad(Decimal.MaxValue)
            Return ret
        End Function

        ''' <summary>
        ''' Overload taking this structure type rather than Object. It returns False at the first
        ''' field that differs, checking top-level measures, then EnergyRecovered, then the two
        ''' stream objects, then the flash and liquid detail fields. Every Units measure uses its
        ''' Equals overload with the same arguments 5 and True, so all measures are compared by one
        ''' rule.
        ''' </summary>
        Public Function Equals(other As structBlowdownActualResults) As Boolean
            If Not EnergyInFlash.Equals(other.EnergyInFlash, 5, True) Then Return False
            If Not EnergyInLiquid.Equals(other.EnergyInLiquid, 5, True) Then Return False
            If Not Flow.Equals(other.Flow, 5, True) Then Return False
            If Not BlowdownTemperatureOut.Equals(other.BlowdownTemperatureOut, 5, True) Then Return False


            ' LMTD is compared like the other temperatures, with the same 5/True arguments.
            If Not LMTD.Equals(other.LMTD, 5, True) Then Return False


            ' Decimal.Equals is exact, so two results whose EnergyRecovered differ only in the
            ' last digit are reported unequal even when every Units field matches.
            If Not EnergyRecovered.Equals(other.EnergyRecovered) Then Return False
            ' Null-aware stream check: both Nothing counts as equal, exactly one Nothing is
            ' unequal, and only when both are set is the stream's own Equals consulted. CObj
            ' forces the Object overload of that Equals.
            If Not FlashStream Is Nothing Then
                If Not other.FlashStream Is Nothing Then
                    If Not FlashStream.Equals(CObj(other.FlashStream)) Then Return False
                Else
                    Return False
                End If
            Else
                If Not other.FlashStream Is Nothing Then Return False
            End If

            ' Same three-way Nothing handling as the flash stream above, applied to the liquid
            ' stream.
            If Not LiquidStream Is Nothing Then
                If Not other.LiquidStream Is Nothing Then
                    If Not LiquidStream.Equals(CObj(other.LiquidStream)) Then Return False
                Else
                    Return False
                End If
            Else
                If Not other.LiquidStream Is Nothing Then Return False
            End If

            ' The shared String.Equals accepts Nothing on either side and compares ordinally, so
            ' "" and Nothing are unequal.
            If Not String.Equals(FlashStreamName, other.FlashStreamName) Then Return False
            If Not FlashStreamFlow.Equals(other.FlashStreamFlow, 5, True) Then Return False
            If Not FlashStreamTemperatureIn.Equals(other.FlashStreamTemperatureIn, 5, True) Then Return False
            If Not FlashStreamTemperatureOut.Equals(other.FlashStreamTemperatureOut, 5, True) Then Return False
            If Not FlashHeatRecovery.Equals(other.FlashHeatRecovery, 5, True) Then Return False
            If Not FlashRemainingEnergy.Equals(other.FlashRemainingEnergy, 5, True) Then Return False

            ' Unlike the flash name, this calls Equals on LiquidStreamName itself, so it needs
            ' LiquidStreamName to be non-Nothing. Reset guarantees that by setting it to "".
            If Not LiquidStreamName.Equals(other.LiquidStreamName) Then Return False
            If Not LiquidStreamFlow.Equals(other.LiquidStreamFlow, 5, True) Then Return False
            If Not LiquidStreamTemperatureIn.Equals(other.LiquidStreamTemperatureIn, 5, True) Then Return False
            If Not LiquidStreamTemperatureOut.Equals(other.LiquidStreamTemperatureOut, 5, True) Then Return False
            If Not LiquidHeatRecovery.Equals(other.LiquidHeatRecovery, 5, True) Then Return False

            ' Last field checked; reaching the Return below means every field matched.
            If Not LiquidRemainingEnergy.Equals(other.LiquidRemainingEnergy, 5, True) Then Return False


            Return True
        End Function
    End Structure

    ''' <summary>
    ''' Holds the tree of line nodes shown for blowdown results. Every field is assigned by the
    ''' constructor, but a structure created without arguments has all of them Nothing, which
    ''' ToNodeList handles.
    ''' </summary>
    Public Structure structBlowdownLineNodes
        Implements INodeList
        ''' <summary>
        ''' Top-level rows. FlashStreamDeaeratorNameNode and LiquidStreamNode are string rows that
        ''' carry their own child measure rows.
        ''' </summary>
        Public BlowdownFlowRateNode As BaseFramework.CustomControl.AbstractLineNode
        Public EnergyAvailableInFlashSteamNode As BaseFramework.CustomControl.AbstractLineNode
        Public EnergyAvailableInBlowdownWaterNode As BaseFramework.CustomControl.AbstractLineNode
        Public FlashStreamDeaeratorNameNode As BaseFramework.CustomControl.AbstractLineNode
        Public FlashHeatRecoveryNode As BaseFramework.CustomControl.AbstractLineNode
        Public FlashRemainingEnergyNode As BaseFramework.CustomControl.AbstractLineNode
        Public LiquidStreamNode As BaseFramework.CustomControl.AbstractLineNode
        Public LiquidHeatRecoveryNode As BaseFramework.CustomControl.AbstractLineNode
        Public LiquidRemainingenergyNode As BaseFramework.CustomControl.AbstractLineNode
        Public LMTDNode As BaseFramework.CustomControl.AbstractLineNode
        Public BlowdownFinalTemperatureNode As BaseFramework.CustomControl.AbstractLineNode

        ''' <summary>
        ''' Integer keys into the language resources, passed to ResourcesUtil.GetString with the
        ''' default language selection to get each row's label.
        ''' </summary>
        Private Const STR_BLOWDOWN_FLOW_RATE As Integer = 1249
        Private Const STR_BLOWDOWN_OULTET_TEMP As Integer = 1300
        Private Const STR_BOILER_CONNECT_TO_BLOWDOWN As Integer = 1301
        Private Const STR_BLOWDOWN_INFORMATION As Integer = 1302
        Private Const STR_PIPE_INSULATED As Integer = 1303
        Private Const STR_INIT_TEMP As Integer = 1304
        Private Const STR_TEMP_BEFORE_HEAT_RECOVERY As Integer = 1305
        Private Const STR_FLOW_RATE As Integer = 1306
        Private Const STR_FLASH_HEAT_RECOVERY As Integer = 1307


        Private Const STR_FLASH_STEAM_HEAT_RECOVERY As Integer = 1308
        Private Const STR_STREAM_NAME_FLASH_STEAM As Integer = 1309
        Private Const STR_DEFINE_HX_TO_BE_REUSE As Integer = 1310
        Private Const STR_HX_TYPE As Integer = 1311
        Private Const STR_LIQUID_HEAT_RECOVERY As Integer = 1312
        Private Const STR_ENERGY_RECOVERY_LIQUID As Integer = 1313
        Private Const STR_STREAM_NAME_LIQUID As Integer = 1314
        Private Const STR_HEAT_RECOVERY_POTENTIAL As Integer = 1315

        Private Const STR_ENERGY_AVAILABLE_FLASH_STEAM As Integer = 1316
        Private Const STR_ENERGY_AVAILABLE_BLOWDOWN_AFTER_FLASH As Integer = 1317
        Private Const STR_STREAM_OR_DEAERATOR_NAME As Integer = 1318
        Private Const STR_PROCESS_STREAM_INIT_TEMP As Integer = 1319
        Private Const STR_PROCESS_STREAM_FINAL_TEMP As Integer = 1320
        Private Const STR_PROCESS_STREAM_FLOW_RATE As Integer = 1321
        Private Const STR_HEAT_RECOVERY_FLASH_STEAM As Integer = 1322
        Private Const STR_REMAINING_ENERGY_AVAILABLE_FLASH_STEAM As Integer = 1323
        Private Const STR_STREAM_NAME As Integer = 1324
        Private Const STR_HEAT_RECOVERY_BLOWDOWN_WATER As Integer = 1325

        Private Const STR_REMAINING_ENERGY_AVAILABLE_BLOWDOWN_WATER As Integer = 1326
        Private Const STR_LMTD_BLOWDOWN_HEAT_EXCHANGER As Integer = 1327

        ''' <summary>
        ''' For each quantity it looks up a unit with GetUnitFor(BLOWDOWN, n), builds a node from
        ''' the matching base and proposed fields, and sets the node's Tag to that same n. The tag
        ''' and the unit lookup stay paired, and changing one without the other would show a value
        ''' under another row's unit.
        ''' </summary>
        Public Sub New(BaseActualResults As structBlowdownActualResults, ProposedActualResults As structBlowdownActualResults, Controller As BoilerRoomController)
            Dim mdl As BaseFramework.CustomControl.MeasureLineNode
            Dim strln As BaseFramework.CustomControl.StringLineNode
            Dim unit As Units.AMeasure.Unit
            Dim sdln As BaseFramework.CustomControl.MeasureLineNode

            ' Unit index 3 pairs with Tag 3 set on the flow node below.
            unit = Controller.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BLOWDOWN, 3)

            ' Arguments are the label, the unit, the base value, the proposed value, 0, and the
            ' quantity type name. Base and proposed always come from the same field of the two
            ' results.
            mdl = New BaseFramework.CustomControl.MeasureLineNode(LanguageResources.ResourcesUtil.GetString(STR_BLOWDOWN_FLOW_RATE, LanguageResources.LanguageSelection.Default), unit, BaseActualResults.Flow, ProposedActualResults.Flow, 0, "Mass flow")
            ' The selectable units come from the base unit's Grouping. Mass-flow nodes always use
            ' group 5, heat-load nodes 2 and temperature nodes 1 throughout this constructor.
            mdl.UnitsList = Units.MassFlow.Unit.BaseUnit.Grouping(5)
            mdl.Tag = 3
            Me.BlowdownFlowRateNode = mdl

            unit = Controller.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BLOWDOWN, 4)

            mdl = New BaseFramework.CustomControl.MeasureLineNode(LanguageResources.ResourcesUtil.GetString(STR_ENERGY_AVAILABLE_FLASH_STEAM, LanguageResources.LanguageSelection.Default), unit, BaseActualResults.EnergyInFlash, ProposedActualResults.EnergyInFlash, 0, "Heat load")
            mdl.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(2)
            mdl.Tag = 4
            Me.EnergyAvailableInFlashSteamNode = mdl

            unit = Controller.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BLOWDOWN, 5)

            mdl = New BaseFramework.CustomControl.MeasureLineNode(LanguageResources.ResourcesUtil.GetString(STR_ENERGY_AVAILABLE_BLOWDOWN_AFTER_FLASH, LanguageResources.LanguageSelection.Default), unit, BaseActualResults.EnergyInLiquid, ProposedActualResults.EnergyInLiquid, 0, "Heat load")
            mdl.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(2)
            mdl.Tag = 5
            Me.EnergyAvailableInBlowdownWaterNode = mdl


            ' String row for the flash stream name. Linked is False only when the name is exactly
            ' "---", so base "---" with proposed "HX1" gives BaseLinked False and ProposedLinked
            ' True. An empty name still counts as linked.
            strln = New BaseFramework.CustomControl.StringLineNode(LanguageResources.ResourcesUtil.GetString(STR_STREAM_OR_DEAERATOR_NAME, LanguageResources.LanguageSelection.Default), "", BaseActualResults.FlashStreamName, ProposedActualResults.FlashStreamName, "", 0)
            strln.BaseLinked = BaseActualResults.FlashStreamName <> "---"
            strln.ProposedLinked = ProposedActualResults.FlashStreamName <> "---"
            ' A name has no unit and no numeric difference, so both columns are hidden for this
            ' row.
            strln.UnitVisible = False
            strln.DifferenceVisible = False

            ' The child rows use tags 13, 14 and 15, and the liquid stream row below reuses the
            ' same three. Flash and liquid children with the same tag therefore always get the
            ' same unit.
            unit = Controller.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BLOWDOWN, 13)

            ' Child rows are added to strln.Nodes, not to a structure field, so ToNodeList reaches
            ' them only through their parent string node.
            sdln = New BaseFramework.CustomControl.MeasureLineNode(LanguageResources.ResourcesUtil.GetString(STR_PROCESS_STREAM_INIT_TEMP, LanguageResources.LanguageSelection.Default), unit, BaseActualResults.FlashStreamTemperatureIn, ProposedActualResults.FlashStreamTemperatureIn, 1, "Temperature")
            sdln.UnitsList = Units.Temperature.Unit.BaseUnit.Grouping(1)
            sdln.Tag = 13
            strln.Nodes.Add(sdln)

            unit = Controller.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BLOWDOWN, 14)
            sdln = New BaseFramework.CustomControl.MeasureLineNode(LanguageResources.ResourcesUtil.GetString(STR_PROCESS_STREAM_FINAL_TEMP, LanguageResources.LanguageSelection.Default), unit, BaseActualResults.FlashStreamTemperatureOut, ProposedActualResults.FlashStreamTemperatureOut, 1, "Temperature")
            sdln.UnitsList = Units.Temperature.Unit.BaseUnit.Grouping(1)
            sdln.Tag = 14
            strln.Nodes.Add(sdln)

            unit = Controller.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BLOWDOWN, 15)
            sdln = New BaseFramework.CustomControl.MeasureLineNode(LanguageResources.ResourcesUtil.GetString(STR_PROCESS_STREAM_FLOW_RATE, LanguageResources.LanguageSelection.Default), unit, BaseActualResults.FlashStreamFlow, ProposedActualResults.FlashStreamFlow, 0, "Mass flow")
            sdln.UnitsList = Units.MassFlow.Unit.BaseUnit.Grouping(5)
            sdln.Tag = 15
            strln.Nodes.Add(sdln)

            ' Assigned only after all three children are attached, so the stored node is complete.
            Me.FlashStreamDeaeratorNameNode = strln

            ' Tags 6 and 7 are the flash recovery and flash remaining-energy rows that follow the
            ' flash stream group.
            unit = Controller.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BLOWDOWN, 6)

            mdl = New BaseFramework.CustomControl.MeasureLineNode(LanguageResources.ResourcesUtil.GetString(STR_HEAT_RECOVERY_FLASH_STEAM, LanguageResources.LanguageSelection.Default), unit, BaseActualResults.FlashHeatRecovery, ProposedActualResults.FlashHeatRecovery, 0, "Heat load")
            mdl.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(2)
            mdl.Tag = 6
            Me.FlashHeatRecoveryNode = mdl


            unit = Controller.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BLOWDOWN, 7)

            mdl = New BaseFramework.CustomControl.MeasureLineNode(LanguageResources.ResourcesUtil.GetString(STR_REMAINING_ENERGY_AVAILABLE_FLASH_STEAM, LanguageResources.LanguageSelection.Default), unit, BaseActualResults.FlashRemainingEnergy, ProposedActualResults.FlashRemainingEnergy, 0, "Heat load")
            mdl.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(2)
            mdl.Tag = 7
            Me.FlashRemainingEnergyNode = mdl

            ' Liquid stream group, built the same way as the flash group with the same "---"
            ' linking rule and the same 13/14/15 child tags.
            strln = New BaseFramework.CustomControl.StringLineNode(LanguageResources.ResourcesUtil.GetString(STR_STREAM_NAME, LanguageResources.LanguageSelection.Default), "", BaseActualResults.LiquidStreamName, ProposedActualResults.LiquidStreamName, "", 0)
            strln.BaseLinked = BaseActualResults.LiquidStreamName <> "---"
            strln.ProposedLinked = ProposedActualResults.LiquidStreamName <> "---"
            strln.UnitVisible = False
            strln.DifferenceVisible = False

            ' The unit is fetched again for tag 13 rather than reused from the flash group, since
            ' the variable now holds the tag 15 unit.
            unit = Controller.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BLOWDOWN, 13)
            sdln = New BaseFramework.CustomControl.MeasureLineNode(LanguageResources.ResourcesUtil.GetString(STR_PROCESS_STREAM_INIT_TEMP, LanguageResources.LanguageSelection.Default), unit, BaseActualResults.LiquidStreamTemperatureIn, ProposedActualResults.LiquidStreamTemperatureIn, 1, "Temperature")
            sdln.UnitsList = Units.Temperature.Unit.BaseUnit.Grouping(1)
            sdln.Tag = 13
            strln.Nodes.Add(sdln)

            unit = Controller.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BLOWDOWN, 14)
            sdln = New BaseFramework.CustomControl.MeasureLineNode(LanguageResources.ResourcesUtil.GetString(STR_PROCESS_STREAM_FINAL_TEMP, LanguageResources.LanguageSelection.Default), unit, BaseActualResults.LiquidStreamTemperatureOut, ProposedActualResults.LiquidStreamTemperatureOut, 1, "Temperature")
            sdln.UnitsList = Units.Temperature.Unit.BaseUnit.Grouping(1)
            sdln.Tag = 14
            strln.Nodes.Add(sdln)

            unit = Controller.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BLOWDOWN, 15)
            sdln = New BaseFramework.CustomControl.MeasureLineNode(LanguageResources.ResourcesUtil.GetString(STR_PROCESS_STREAM_FLOW_RATE, LanguageResources.LanguageSelection.Default), unit, BaseActualResults.LiquidStreamFlow, ProposedActualResults.LiquidStreamFlow, 0, "Mass flow")
            sdln.UnitsList = Units.MassFlow.Unit.BaseUnit.Grouping(5)
            sdln.Tag = 15
            strln.Nodes.Add(sdln)

            Me.LiquidStreamNode = strln

            ' Liquid recovery uses tag 8 and liquid remaining energy uses tag 10.
            unit = Controller.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BLOWDOWN, 8)

            mdl = New BaseFramework.CustomControl.MeasureLineNode(LanguageResources.ResourcesUtil.GetString(STR_HEAT_RECOVERY_BLOWDOWN_WATER, LanguageResources.LanguageSelection.Default), unit, BaseActualResults.LiquidHeatRecovery, ProposedActualResults.LiquidHeatRecovery, 0, "Heat load")
            mdl.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(2)
            mdl.Tag = 8
            Me.LiquidHeatRecoveryNode = mdl


            unit = Controller.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BLOWDOWN, 10)

            mdl = New BaseFramework.CustomControl.MeasureLineNode(LanguageResources.ResourcesUtil.GetString(STR_REMAINING_ENERGY_AVAILABLE_BLOWDOWN_WATER, LanguageResources.LanguageSelection.Default), unit, BaseActualResults.LiquidRemainingEnergy, ProposedActualResults.LiquidRemainingEnergy, 0, "Heat load")
            mdl.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(2)
            mdl.Tag = 10
            Me.LiquidRemainingenergyNode = mdl


            ' The LMTD row is a temperature difference but uses the same temperature grouping 1 as
            ' the absolute temperatures.
            unit = Controller.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BLOWDOWN, 12)

            mdl = New BaseFramework.CustomControl.MeasureLineNode(LanguageResources.ResourcesUtil.GetString(STR_LMTD_BLOWDOWN_HEAT_EXCHANGER, LanguageResources.LanguageSelection.Default), unit, BaseActualResults.LMTD, ProposedActualResults.LMTD, 0, "Temperature")
            mdl.UnitsList = Units.Temperature.Unit.BaseUnit.Grouping(1)
            mdl.Tag = 12
            Me.LMTDNode = mdl


            ' The blowdown outlet temperature has tag 0 yet is built last. Its position in
            ' ToNodeList also puts it last, because order follows the Add calls and not the tag.
            unit = Controller.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BLOWDOWN, 0)
            mdl = New BaseFramework.CustomControl.MeasureLineNode(LanguageResources.ResourcesUtil.GetString(STR_BLOWDOWN_OULTET_TEMP, LanguageResources.LanguageSelection.Default), unit, BaseActualResults.BlowdownTemperatureOut, ProposedActualResults.BlowdownTemperatureOut, 0, "Temperature")
            mdl.UnitsList = Units.Temperature.Unit.BaseUnit.Grouping(1)
            mdl.Tag = 0
            Me.BlowdownFinalTemperatureNode = mdl


        End Sub

        ''' <summary>
        ''' Returns the top-level rows in a fixed display order, skipping any that are Nothing. A
        ''' structure created without the constructor yields an empty list, and child rows are not
        ''' flattened into the result.
        ''' </summary>
        Public Function ToNodeList() As List(Of BaseFramework.CustomControl.AbstractLineNode) Implements INodeList.ToNodeList
            Dim ret As New List(Of BaseFramework.CustomControl.AbstractLineNode)

            If Not Me.BlowdownFlowRateNode Is Nothing Then ret.Add(Me.BlowdownFlowRateNode)

            If Not Me.EnergyAvailableInFlashSteamNode Is Nothing Then ret.Add(Me.EnergyAvailableInFlashSteamNode)

            If Not Me.EnergyAvailableInBlowdownWaterNode Is Nothing Then ret.Add(Me.EnergyAvailableInBlowdownWaterNode)

            ' The flash stream string node enters the list with its three children still nested
            ' under it.
            If Not Me.FlashStreamDeaeratorNameNode Is Nothing Then ret.Add(Me.FlashStreamDeaeratorNameNode)


            If Not Me.FlashHeatRecoveryNode Is Nothing Then ret.Add(Me.FlashHeatRecoveryNode)


            If Not Me.FlashRemainingEnergyNode Is Nothing Then ret.Add(Me.FlashRemainingEnergyNode)

            ' The liquid stream group sits after the two flash energy rows and before the liquid
            ' energy rows.
            If Not Me.LiquidStreamNode Is Nothing Then ret.Add(Me.LiquidStreamNode)


            If Not Me.LiquidHeatRecoveryNode Is Nothing Then ret.Add(Me.LiquidHeatRecoveryNode)


            If Not Me.LiquidRemainingenergyNode Is Nothing Then ret.Add(Me.LiquidRemainingenergyNode)

            If Not Me.LMTDNode Is Nothing Then ret.Add(Me.LMTDNode)


            ' Added last, so the outlet temperature is always the final row regardless of its tag
            ' 0.
            If Not Me.BlowdownFinalTemperatureNode Is Nothing Then ret.Add(Me.BlowdownFinalTemperatureNode)

            Return ret
        End Function

    End Structure
End Namespace
