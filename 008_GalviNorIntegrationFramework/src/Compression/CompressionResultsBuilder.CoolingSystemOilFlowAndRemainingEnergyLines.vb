' Builds two comparison result lines for a cooling system, each holding a base-model value and a
' proposed-model value. The oil flow line takes its parent value from the cooling system and adds
' one child per compressor whose oil cooler stage names that cooling system. It scans the base
' model first, then the proposed model for compressors tagged only there. Wherever a side has no
' equipment, Decimal.MaxValue is written as the value. The remaining energy line is a single node
' with no children. Both methods read the display unit from mobjUnitManager and the two models
' from mobjControllerTunnel.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units

Namespace Compression
Partial Public Class CompressionResultsBuilder
    Inherits AResultsBuilder

#Region "Fields - Precalculated results variables"

#End Region

#Region "Methods - Build"

    ''' <summary>Build results lines related to cooling oil flow rate</summary>
    ''' <param name="BaseEquip">Coolingsystem base equipment from which get results</param>
    ''' <param name="ProposedEquip">Coolingsystem proposed equipment from which get results</param>
    ''' <returns>Cooling oil flow rate result line</returns>
    ''' <remarks>Compressors tagged with the cooling system are listed as child lines</remarks>
    Private Function BuildCoolingSystem_OilFlowRateLine(ByRef BaseEquip As CoolingSystem, ByRef ProposedEquip As CoolingSystem) As AbstractLineNode
        ' The unit is looked up by equipment type and a numeric key, and the CType cast requires
        ' the manager to return a volume-flow unit for that key.
        Dim unit As AbstractVolumeFlow.Unit
        Dim units As List(Of AUnit)

        ' Init units
        unit = CType(mobjUnitManager.GetUnitFor(BaseEquipmentType.COOLINGSYSTEM, 37), AbstractVolumeFlow.Unit)
        ' The selectable units are derived from the liquid volume-flow base unit and are shared by
        ' the parent and every child line.
        units = UnitUtil.GetUnitsList(VolumeFlowLiquid.Unit.BaseUnit, 1)
        ' Compute results
        Dim lineParent As New MeasureLineNode("Volumetric flow (liquid)")
        Dim lineController As MeasureLineNode
        ' This name is the key that decides which compressors become children in both scans below.
        Dim CstmName As String = ""

        ' Get unique custom name
        If BaseEquip IsNot Nothing Then
            CstmName = BaseEquip.Name
        End If
        If ProposedEquip IsNot Nothing Then
            ' The proposed name overrides the base name when both exist, so if base is named CS1
            ' and proposed CS2, both scans match compressors tagged CS2. If both are Nothing the
            ' name stays empty and both scans are skipped.
            CstmName = ProposedEquip.Name
        End If
        ' Init with base equipment data
        ' Line Parent
        lineParent.Topic = ResourcesUtil.GetString(2405, LanguageSelection.Userselection)
        lineParent.Unit = unit
        lineParent.UnitsList = units
        lineParent.DecimalPrecision = 2
        If BaseEquip IsNot Nothing Then
            lineParent.Base = New VolumeFlowLiquid(BaseEquip.OilFlowRate)
        Else
            ' With no base cooling system, Decimal.MaxValue is written for both the flow and its
            ' density.
            lineParent.Base = New VolumeFlowLiquid(Decimal.MaxValue, New Density(Decimal.MaxValue))
        End If

        If ProposedEquip IsNot Nothing Then
            lineParent.Proposed = New VolumeFlowLiquid(ProposedEquip.OilFlowRate)
        Else
            lineParent.Proposed = New VolumeFlowLiquid(Decimal.MaxValue, New Density(Decimal.MaxValue))
        End If

        ' Children
        If BaseEquip IsNot Nothing Then
            ' The first scan adds one child per base compressor tagged with this cooling system,
            ' in the order of the base equipment collection.
            For Each baseEquipmentItem As BaseEquipment In mobjControllerTunnel.ModelBase.Equipments
                If TypeOf (baseEquipmentItem) Is Compressor Then
                    Dim baseComp As Compressor = CType(baseEquipmentItem, Compressor)
                    Dim bfound As Boolean = False
                    ' The key check comes before the indexer, so compressors without an oil cooler
                    ' stage are skipped instead of throwing.
                    If baseComp.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                        If baseComp.CompressorStage(OILCOOLER_INDEX).CoolingSystemName = CstmName Then
                            lineController = New MeasureLineNode("Volumetric flow (liquid)")
                            lineParent.Nodes.Add(lineController)
                            lineController.Topic = baseComp.Name
                            lineController.TopicLinked = True
                            lineController.Unit = unit
                            lineController.UnitsList = units
                            lineController.DecimalPrecision = 2
                            lineController.Base = New VolumeFlowLiquid(baseComp.CompressorResults.OilFlowRate)
                            If ProposedEquip IsNot Nothing Then
                                ' The proposed counterpart is matched by compressor name. If Find
                                ' yields no compressor, TypeOf is False and bfound stays False.
                                Dim propEquip As BaseEquipment = mobjControllerTunnel.ModelProposed.Equipments.Find(baseComp.Name)
                                If TypeOf (propEquip) Is Compressor Then
                                    Dim propComp As Compressor = CType(propEquip, Compressor)
                                    If propComp.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                                        If propComp.CompressorStage(OILCOOLER_INDEX).CoolingSystemName = CstmName Then
                                            lineController.Proposed = New VolumeFlowLiquid(propComp.CompressorResults.OilFlowRate)
                                            bfound = True
                                        End If

                                    End If
                                End If
                            End If
                            ' bfound is still False when there is no proposed cooling system, no
                            ' same-named compressor, or that compressor is tagged to another
                            ' cooling system. In each case the proposed side gets
                            ' Decimal.MaxValue.
                            If (bfound = False) Then
                                lineController.Proposed = New VolumeFlowLiquid(Decimal.MaxValue, New Density(Decimal.MaxValue))
                            End If

                        End If
                    End If
                End If
            Next
        End If

        ' The second scan adds compressors tagged only in the proposed model. Any compressor also
        ' tagged in the base model sets bfound, so it is not added a second time.
        If ProposedEquip IsNot Nothing Then
            ' Get deleted nodes in proposed model
            For Each proposedEquipment As BaseEquipment In mobjControllerTunnel.ModelProposed.Equipments
                If TypeOf (proposedEquipment) Is Compressor Then
                    Dim propComp As Compressor = CType(proposedEquipment, Compressor)
                    Dim bfound As Boolean = False
                    If propComp.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                        If propComp.CompressorStage(OILCOOLER_INDEX).CoolingSystemName = CstmName Then
                            Dim baseEquipmentItem As BaseEquipment = mobjControllerTunnel.ModelBase.Equipments.Find(propComp.Name)
                            If TypeOf (baseEquipmentItem) Is Compressor Then
                                Dim baseComp As Compressor = CType(baseEquipmentItem, Compressor)
                                If baseComp.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                                    If baseComp.CompressorStage(OILCOOLER_INDEX).CoolingSystemName = CstmName Then
                                        bfound = True

                                    End If
                                End If

                            End If
                            ' Only proposed compressors with no tagged base counterpart reach this
                            ' point, so their base side has no value of its own.
                            If (bfound = False) Then
                                lineController = New MeasureLineNode("Volumetric flow (liquid)")
                                lineParent.Nodes.Add(lineController)

                                lineController.Topic = propComp.Name
                                lineController.TopicLinked = True
                                lineController.Unit = unit
                                lineController.UnitsList = units
                                lineController.DecimalPrecision = 2
                                ' Decimal.MaxValue fills the base side, mirroring what the first
                                ' scan writes for a missing proposed side.
                                lineController.Base = New VolumeFlowLiquid(Decimal.MaxValue, New Density(Decimal.MaxValue))
                                lineController.Proposed = New VolumeFlowLiquid(propComp.CompressorResults.OilFlowRate)
                            End If
                        End If
                    End If
                End If
            Next
        End If
        ' Children appear in this order: base-model matches first, then proposed-only compressors.
        Return lineParent
    End Function

    ''' <summary>Build results line related to remaining energy available</summary>
    ''' <param name="BaseEquip">Coolingsystem base equipment from which get results</param>
    ''' <param name="ProposedEquip">Coolingsystem proposed equipment from which get results</param>
    ''' <returns>Remaining energy available result line</returns>
    Private Function BuildCoolingSystem_RemainingEnergyAvailableLine(ByRef BaseEquip As CoolingSystem, ByRef ProposedEquip As CoolingSystem) As AbstractLineNode
        Dim unit As HeatLoad.Unit                    ' Unit
        Dim units As List(Of AUnit)                  ' Units

        ' Init units
        unit = CType(mobjUnitManager.GetUnitFor(BaseEquipmentType.COOLINGSYSTEM, 61), HeatLoad.Unit)
        ' Here the units list is built with argument 2, where the flow line uses 1.
        units = UnitUtil.GetUnitsList(HeatLoad.Unit.BaseUnit, 2)

        ' Compute results
        Dim lineHeatLoad As New MeasureLineNode("Heat load")
        Dim Custmname As String = ""
        ' Get unique custom name
        If BaseEquip IsNot Nothing Then
            Custmname = BaseEquip.Name
        End If
        If ProposedEquip IsNot Nothing Then
            Custmname = ProposedEquip.Name
        End If
        ' Init with base equipment data
        lineHeatLoad.Topic = ResourcesUtil.GetString(2042, LanguageSelection.Userselection)
        lineHeatLoad.Unit = unit
        lineHeatLoad.UnitsList = units
        ' Heat load is shown with one decimal place, against two for the flow lines.
        lineHeatLoad.DecimalPrecision = 1
        If BaseEquip IsNot Nothing Then
            lineHeatLoad.Base = New HeatLoad(BaseEquip.EnergyRemaining)
        Else
            ' A missing side is filled with Decimal.MaxValue, the same convention as the flow
            ' line, but without a density argument.
            lineHeatLoad.Base = New HeatLoad(Decimal.MaxValue)
        End If

        If ProposedEquip IsNot Nothing Then
            lineHeatLoad.Proposed = New HeatLoad(ProposedEquip.EnergyRemaining)
        Else
            lineHeatLoad.Proposed = New HeatLoad(Decimal.MaxValue)
        End If
        ' Unlike the flow line, this node gets no per-compressor children.
        Return lineHeatLoad
    End Function
#End Region

End Class
End Namespace
