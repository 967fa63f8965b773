' Builds the base-versus-proposed comparison rows for direct furnaces in a thermal equipment room,
' covering energy usage efficiency, wall losses and opening losses. Each method reads the base and
' proposed rooms from the controller's two models and puts a room-wide total on a top line node.
' It then adds one child node per direct furnace, keyed by equipment name, which is used both to
' look up results in the caller's hashtables and to match a base furnace with its proposed
' counterpart. Base furnaces are listed first, followed by furnaces that exist only in the
' proposed room. Decimal.MaxValue fills any side that has no equipment or no result.
Imports System.Windows.Forms
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.ThermalEquipment.Boiler
Imports GalviNor.Integration.Framework.ThermalEquipment.ThermalEquipment_Room
Imports GalviNor.Integration.Framework.Utility
Imports GalviNor.Physics.Air
Imports System.Diagnostics.CodeAnalysis
Imports GalviNor.Physics.Material

Namespace ThermalEquipment

    Partial Public Class ThermalEquipmentController
        Inherits GalviNor.Integration.Framework.BaseFramework.Controller.AComplexUtilityController
        Implements GalviNor.Integration.Framework.ThermalEquipment.IHRToFurnaceTunnel

#Region "Language String ID"

#End Region

#Region "Public Framework Methods"

        ''' <summary>
        ''' Returns a text-valued tree of energy usage efficiencies in percent. The charge and
        ''' energy hashtables for each side must be keyed by furnace name and hold
        ''' FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial and
        ''' FurnaceEnergyBalance_EnergyAndGasStreamsInputs values; DirectCast throws
        ''' InvalidCastException if a stored value has another type.
        ''' </summary>
        Public Function GenerateEnergyUsageEfficiencyResults(ByVal HashTableChargeBase As System.Collections.Hashtable, ByVal HashTableChargeProposed As System.Collections.Hashtable, ByVal HashTableEnergyBase As System.Collections.Hashtable, ByVal HashTableEnergyProposed As System.Collections.Hashtable) As AbstractLineNode

            Dim lintPrecision As Integer = 1
            Dim lobjTempNode As StringLineNode
            Dim lobjLineItem As New StringLineNode

            Dim lequipmentBase As IDirectFurnace = Nothing
            Dim lequipmentProposed As IDirectFurnace = Nothing
            ' These two variables are reused: first for the room totals, then for each furnace.
            ' Every branch below reassigns them before use, so no value from an earlier furnace
            ' carries over into a later row.
            Dim lWeightedEnergyUsageEfficiencyBase As Decimal = Decimal.MaxValue
            Dim lWeightedEnergyUsageEfficiencyProposed As Decimal = Decimal.MaxValue

            ' DirectCast throws if either model's room is not a ThermalEquipmentRoom, so these
            ' methods only work with thermal equipment models.
            Dim lobjModelBaseRoom As ThermalEquipmentRoom = DirectCast(mobjModelBase.Room, ThermalEquipmentRoom)
            Dim lobjModelProposedRoom As ThermalEquipmentRoom = DirectCast(mobjModelProposed.Room, ThermalEquipmentRoom)

            lobjLineItem.Topic = ResourcesUtil.GetString(STR_ENERGY_USAGE_EFFICIENCY)
            lobjLineItem.Unit = "%"

            ' The room computes the weighted total from the whole hashtables, so the top line does
            ' not depend on the per-furnace rows built below.
            lWeightedEnergyUsageEfficiencyBase = lobjModelBaseRoom.CalculateTotalEnergyUsageEfficiency(HashTableChargeBase, HashTableEnergyBase)
            lWeightedEnergyUsageEfficiencyProposed = lobjModelProposedRoom.CalculateTotalEnergyUsageEfficiency(HashTableChargeProposed, HashTableEnergyProposed)

            ' StringLineNode holds text, so the numbers are formatted here to one decimal place,
            ' and the node keeps no numeric value.
            lobjLineItem.Base = UtilModule.FormatNumber(lWeightedEnergyUsageEfficiencyBase, 1)
            lobjLineItem.Proposed = UtilModule.FormatNumber(lWeightedEnergyUsageEfficiencyProposed, 1)

            ' Rows follow the order of the base room's direct furnaces. Example: base holds A and
            ' B, proposed holds B and C. This loop adds A and B, and the second loop adds C, so B
            ' appears only once.
            For Each lequipmentBase In lobjModelBaseRoom.Equipments.Filter(AddressOf DirectFurnace.IsFilter)

                lobjTempNode = New StringLineNode
                lobjLineItem.Nodes.Add(lobjTempNode)
                lobjTempNode.Topic = lequipmentBase.Name
                lobjTempNode.TopicLinked = True
                lobjTempNode.Unit = "%"


                'LoadData for Base Equipment
                If HashTableChargeBase.ContainsKey(lequipmentBase.Name) And HashTableEnergyBase.ContainsKey(lequipmentBase.Name) Then
                    ' A result is computed only when both the charge table and the energy table
                    ' contain this name. If either one is missing, the row gets Decimal.MaxValue
                    ' rather than a partial calculation.
                    lWeightedEnergyUsageEfficiencyBase = ThermalEquipmentRoom.CalculateDirectFurnaceOverallEfficiency(lequipmentBase, DirectCast(HashTableChargeBase(lequipmentBase.Name), FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial), DirectCast(HashTableEnergyBase(lequipmentBase.Name), FurnaceEnergyBalance_EnergyAndGasStreamsInputs))
                Else
                    lWeightedEnergyUsageEfficiencyBase = Decimal.MaxValue
                End If
                lobjTempNode.Base = UtilModule.FormatNumber(lWeightedEnergyUsageEfficiencyBase, lintPrecision)
                lobjTempNode.DecimalPrecision = lintPrecision

                'LoadData for Proposed Equipment
                lequipmentProposed = DirectCast(lobjModelProposedRoom.Equipments.Find(lequipmentBase.Name), IDirectFurnace)

                ' Find matches by name, so a furnace that has been removed in the proposed model
                ' (A in the example above) comes back as Nothing, and its proposed cell gets
                ' Decimal.MaxValue.
                If lequipmentProposed Is Nothing Then
                    lobjTempNode.Proposed = UtilModule.FormatNumber(Decimal.MaxValue, lintPrecision)
                Else
                    If HashTableChargeProposed.ContainsKey(lequipmentBase.Name) And HashTableEnergyProposed.ContainsKey(lequipmentBase.Name) Then
                        ' The proposed equipment object is used, while the lookup key is still the
                        ' base name. This is only consistent because Find matched on that same
                        ' name.
                        lWeightedEnergyUsageEfficiencyProposed = ThermalEquipmentRoom.CalculateDirectFurnaceOverallEfficiency(lequipmentProposed, DirectCast(HashTableChargeProposed(lequipmentBase.Name), FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial), DirectCast(HashTableEnergyProposed(lequipmentBase.Name), FurnaceEnergyBalance_EnergyAndGasStreamsInputs))
                    Else
                        lWeightedEnergyUsageEfficiencyProposed = Decimal.MaxValue
                    End If
                    lobjTempNode.Proposed = UtilModule.FormatNumber(lWeightedEnergyUsageEfficiencyProposed, lintPrecision)
                End If
            Next

            ' The second pass adds furnaces that exist only in the proposed room. The name check
            ' against the base room keeps furnaces that appear in both rooms from being listed
            ' twice.
            For Each lequipmentProposed In lobjModelProposedRoom.Equipments.Filter(AddressOf DirectFurnace.IsFilter)
                If mobjModelBase.Room.Equipments.Contains(lequipmentProposed.Name) = False Then

                    lobjTempNode = New StringLineNode
                    lobjLineItem.Nodes.Add(lobjTempNode)
                    lobjTempNode.Topic = lequipmentProposed.Name
                    lobjTempNode.TopicLinked = True
                    lobjTempNode.Unit = "%"
                    ' These furnaces have no base counterpart, so the base cell always gets
                    ' Decimal.MaxValue.
                    lobjTempNode.Base = UtilModule.FormatNumber(Decimal.MaxValue, lintPrecision)

                    If HashTableChargeProposed.ContainsKey(lequipmentProposed.Name) And HashTableEnergyProposed.ContainsKey(lequipmentProposed.Name) Then
                        lWeightedEnergyUsageEfficiencyProposed = ThermalEquipmentRoom.CalculateDirectFurnaceOverallEfficiency(lequipmentProposed, DirectCast(HashTableChargeProposed(lequipmentProposed.Name), FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial), DirectCast(HashTableEnergyProposed(lequipmentProposed.Name), FurnaceEnergyBalance_EnergyAndGasStreamsInputs))
                    Else
                        lWeightedEnergyUsageEfficiencyProposed = Decimal.MaxValue
                    End If
                    lobjTempNode.Proposed = UtilModule.FormatNumber(lWeightedEnergyUsageEfficiencyProposed, lintPrecision)
                End If
            Next

            ' The caller receives the top node, with base rows first and proposed-only rows after
            ' them.
            Return lobjLineItem

        End Function

        ''' <summary>
        ''' Returns a tree of wall heat losses as HeatLoad measures. Each hashtable maps a furnace
        ''' name to a FurnaceLossesEvaluation, and its Losses_Walls value is read in kilowatts.
        ''' </summary>
        Public Function GenerateWallsLossesResults(ByVal HashTableLossesEvaluationBase As System.Collections.Hashtable, ByVal HashTableLossesEvaluationProposed As System.Collections.Hashtable) As AbstractLineNode
            Dim lintPrecision As Integer = 1
            Dim lobjTempNode As MeasureLineNode
            ' MeasureLineNode holds HeatLoad objects rather than preformatted text, together with
            ' a unit and a list of selectable units.
            Dim lobjLineItem As New MeasureLineNode("Heat load")

            Dim lequipmentBase As IDirectFurnace = Nothing
            Dim lequipmentProposed As IDirectFurnace = Nothing
            Dim lHeatLoadBase As New HeatLoad(Decimal.MaxValue)
            Dim lHeatLoadProposed As New HeatLoad(Decimal.MaxValue)

            Dim lobjLossesEvaluation As FurnaceLossesEvaluation

            Dim lobjModelBaseRoom As ThermalEquipmentRoom = DirectCast(mobjModelBase.Room, ThermalEquipmentRoom)
            Dim lobjModelProposedRoom As ThermalEquipmentRoom = DirectCast(mobjModelProposed.Room, ThermalEquipmentRoom)

            lobjLineItem.Topic = ResourcesUtil.GetString(STR_WALLS_LOSSES)
            ' Every node in this tree gets the same unit, unit list and tag settings, so the top
            ' line and its child rows stay consistent.
            lobjLineItem.Unit = GetThermalEquipmentResultsUnits(enumThermalEquipmentResults.EnergyConsumption)
            lobjLineItem.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
            lobjLineItem.Tag = 1

            ' The room totals the wall losses over the whole hashtable. The per-furnace rows below
            ' are read straight from each evaluation and are not summed here.
            lHeatLoadBase = lobjModelBaseRoom.CalculateTotalWallsLosses(HashTableLossesEvaluationBase)
            lHeatLoadProposed = lobjModelProposedRoom.CalculateTotalWallsLosses(HashTableLossesEvaluationProposed)

            lobjLineItem.Base = lHeatLoadBase
            lobjLineItem.Proposed = lHeatLoadProposed

            For Each lequipmentBase In lobjModelBaseRoom.Equipments.Filter(AddressOf DirectFurnace.IsFilter)

                lobjTempNode = New MeasureLineNode("Heat load")
                lobjLineItem.Nodes.Add(lobjTempNode)
                lobjTempNode.Topic = lequipmentBase.Name
                lobjTempNode.TopicLinked = True
                lobjTempNode.Unit = GetThermalEquipmentResultsUnits(enumThermalEquipmentResults.EnergyConsumption)
                lobjTempNode.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
                lobjTempNode.Tag = 1

                'LoadData for Base Equipment
                If HashTableLossesEvaluationBase.ContainsKey(lequipmentBase.Name) Then
                    lobjLossesEvaluation = DirectCast(HashTableLossesEvaluationBase(lequipmentBase.Name), FurnaceLossesEvaluation)
                    ' Losses_Walls is taken to be in kilowatts. If the evaluation reports it in
                    ' another unit, the value must be converted before it is wrapped.
                    lHeatLoadBase = New HeatLoad(lobjLossesEvaluation.Losses_Walls, HeatLoad.Unit.KiloWatt)
                Else
                    lHeatLoadBase = New HeatLoad(Decimal.MaxValue)
                End If
                lobjTempNode.Base = lHeatLoadBase
                lobjTempNode.DecimalPrecision = lintPrecision

                'LoadData for Proposed Equipment
                lequipmentProposed = DirectCast(lobjModelProposedRoom.Equipments.Find(lequipmentBase.Name), IDirectFurnace)
                ' As in the efficiency method, a base furnace with no proposed match by name gets
                ' a proposed HeatLoad of Decimal.MaxValue.
                If lequipmentProposed Is Nothing Then
                    lobjTempNode.Proposed = New HeatLoad(Decimal.MaxValue)
                Else
                    If HashTableLossesEvaluationProposed.ContainsKey(lequipmentBase.Name) Then
                        ' The key check uses the base name and the lookup uses the proposed name.
                        ' Both are the same string because Find matched on it.
                        lobjLossesEvaluation = DirectCast(HashTableLossesEvaluationProposed(lequipmentProposed.Name), FurnaceLossesEvaluation)
                        lHeatLoadProposed = New HeatLoad(lobjLossesEvaluation.Losses_Walls, HeatLoad.Unit.KiloWatt)
                    Else
                        lHeatLoadProposed = New HeatLoad(Decimal.MaxValue)
                    End If
                    lobjTempNode.Proposed = lHeatLoadProposed
                End If
            Next

            ' Adds the proposed-only furnaces after all the base rows, skipping any name that the
            ' base room already contains.
            For Each lequipmentProposed In lobjModelProposedRoom.Equipments.Filter(AddressOf DirectFurnace.IsFilter)
                If mobjModelBase.Room.Equipments.Contains(lequipmentProposed.Name) = False Then

                    lobjTempNode = New MeasureLineNode("Heat load")
                    lobjLineItem.Nodes.Add(lobjTempNode)
                    lobjTempNode.Topic = lequipmentProposed.Name
                    lobjTempNode.TopicLinked = True
                    lobjTempNode.Unit = GetThermalEquipmentResultsUnits(enumThermalEquipmentResults.EnergyConsumption)
                    lobjTempNode.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
                    lobjTempNode.Tag = 1

                    ' There is no base equipment for these rows, so the base side is always
                    ' Decimal.MaxValue.
                    lobjTempNode.Base = New HeatLoad(Decimal.MaxValue)

                    If HashTableLossesEvaluationProposed.ContainsKey(lequipmentProposed.Name) Then
                        lobjLossesEvaluation = DirectCast(HashTableLossesEvaluationProposed(lequipmentProposed.Name), FurnaceLossesEvaluation)
                        lHeatLoadProposed = New HeatLoad(lobjLossesEvaluation.Losses_Walls, HeatLoad.Unit.KiloWatt)
                    Else
                        lHeatLoadProposed = New HeatLoad(Decimal.MaxValue)
                    End If
                    lobjTempNode.Proposed = lHeatLoadProposed
                End If
            Next

            ' The top node returned here carries both room totals and one child per distinct
            ' furnace name across the two rooms.
            Return lobjLineItem

        End Function

        ''' <summary>
        ''' Mirrors the walls method step for step, but reads Losses_Openings_Total for each furnace
        ''' and CalculateTotalOpeningsLosses for the top line. A change to one method's row layout
        ''' usually has to be made in the other as well.
        ''' </summary>
        Public Function GenerateOpeningsLossesResults(ByVal HashTableLossesEvaluationBase As System.Collections.Hashtable, ByVal HashTableLossesEvaluationProposed As System.Collections.Hashtable) As AbstractLineNode
            Dim lintPrecision As Integer = 1
            Dim lobjTempNode As MeasureLineNode
            Dim lobjLineItem As New MeasureLineNode("Heat load")

            Dim lequipmentBase As IDirectFurnace = Nothing
            Dim lequipmentProposed As IDirectFurnace = Nothing
            Dim lHeatLoadBase As New HeatLoad(Decimal.MaxValue)
            Dim lHeatLoadProposed As New HeatLoad(Decimal.MaxValue)

            Dim lobjLossesEvaluation As FurnaceLossesEvaluation

            Dim lobjModelBaseRoom As ThermalEquipmentRoom = DirectCast(mobjModelBase.Room, ThermalEquipmentRoom)
            Dim lobjModelProposedRoom As ThermalEquipmentRoom = DirectCast(mobjModelProposed.Room, ThermalEquipmentRoom)

            lobjLineItem.Topic = ResourcesUtil.GetString(STR_OPENING_LOSSES)
            lobjLineItem.Unit = GetThermalEquipmentResultsUnits(enumThermalEquipmentResults.EnergyConsumption)
            lobjLineItem.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
            lobjLineItem.Tag = 1

            lHeatLoadBase = lobjModelBaseRoom.CalculateTotalOpeningsLosses(HashTableLossesEvaluationBase)
            lHeatLoadProposed = lobjModelProposedRoom.CalculateTotalOpeningsLosses(HashTableLossesEvaluationProposed)

            lobjLineItem.Base = lHeatLoadBase
            lobjLineItem.Proposed = lHeatLoadProposed

            For Each lequipmentBase In lobjModelBaseRoom.Equipments.Filter(AddressOf DirectFurnace.IsFilter)

                lobjTempNode = New MeasureLineNode("Heat load")
                lobjLineItem.Nodes.Add(lobjTempNode)
                lobjTempNode.Topic = lequipmentBase.Name
                lobjTempNode.TopicLinked = True
                lobjTempNode.Unit = GetThermalEquipmentResultsUnits(enumThermalEquipmentResults.EnergyConsumption)
                lobjTempNode.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
                lobjTempNode.Tag = 1

                'LoadData for Base Equipment
                If HashTableLossesEvaluationBase.ContainsKey(lequipmentBase.Name) Then
                    lobjLossesEvaluation = DirectCast(HashTableLossesEvaluationBase(lequipmentBase.Name), FurnaceLossesEvaluation)
                    ' The opening total is wrapped as kilowatts, the same as the wall losses, so
                    ' both trees can be shown in the same unit.
                    lHeatLoadBase = New HeatLoad(lobjLossesEvaluation.Losses_Openings_Total, HeatLoad.Unit.KiloWatt)
                Else
                    lHeatLoadBase = New HeatLoad(Decimal.MaxValue)
                End If
                lobjTempNode.Base = lHeatLoadBase
                lobjTempNode.DecimalPrecision = lintPrecision

                'LoadData for Proposed Equipment
                lequipmentProposed = DirectCast(lobjModelProposedRoom.Equipments.Find(lequipmentBase.Name), IDirectFurnace)
                If lequipmentProposed Is Nothing Then
                    lobjTempNode.Proposed = New HeatLoad(Decimal.MaxValue)
                Else
                    If HashTableLossesEvaluationProposed.ContainsKey(lequipmentBase.Name) Then
                        lobjLossesEvaluation = DirectCast(HashTableLossesEvaluationProposed(lequipmentProposed.Name), FurnaceLossesEvaluation)
                        lHeatLoadProposed = New HeatLoad(lobjLossesEvaluation.Losses_Openings_Total, HeatLoad.Unit.KiloWatt)
                    Else
                        lHeatLoadProposed = New HeatLoad(Decimal.MaxValue)
                    End If
                    lobjTempNode.Proposed = lHeatLoadProposed
                End If
            Next

            ' Proposed-only furnaces are appended last, so the row order matches the other two
            ' result trees for the same pair of rooms.
            For Each lequipmentProposed In lobjModelProposedRoom.Equipments.Filter(AddressOf DirectFurnace.IsFilter)
                If mobjModelBase.Room.Equipments.Contains(lequipmentProposed.Name) = False Then

                    lobjTempNode = New MeasureLineNode("Heat load")
                    lobjLineItem.Nodes.Add(lobjTempNode)
                    lobjTempNode.Topic = lequipmentProposed.Name
                    lobjTempNode.TopicLinked = True
                    lobjTempNode.Unit = GetThermalEquipmentResultsUnits(enumThermalEquipmentResults.EnergyConsumption)
                    lobjTempNode.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
                    lobjTempNode.Tag = 1

                    lobjTempNode.Base = New HeatLoad(Decimal.MaxValue)

                    If HashTableLossesEvaluationProposed.ContainsKey(lequipmentProposed.Name) Then
                        lobjLossesEvaluation = DirectCast(HashTableLossesEvaluationProposed(lequipmentProposed.Name), FurnaceLossesEvaluation)
                        lHeatLoadProposed = New HeatLoad(lobjLossesEvaluation.Losses_Openings_Total, HeatLoad.Unit.KiloWatt)
                    Else
                        lHeatLoadProposed = New HeatLoad(Decimal.MaxValue)
                    End If
                    lobjTempNode.Proposed = lHeatLoadProposed
                End If
            Next

            ' Returns the openings tree, built in the same shape as the walls tree so the two can
            ' be presented side by side.
            Return lobjLineItem

        End Function

#End Region

    End Class


End Namespace
