' Builds the cooling-water flow result line for one cooling system as a tree of mass-flow nodes,
' setting a base value and a proposed value on each node. The root holds the system's total flow
' and gets three group children in a fixed order: intercooler, aftercooler and oil cooler, each
' with its own system-level flow. Under each group, matching equipment is listed in two passes:
' first from the base model, then from the proposed model for items the base pass did not already
' show. Equipment matches when its cooling system name equals one chosen system name, and items
' are paired across the two models by equipment name. Every node the method creates gets the same
' unit, units list and one-decimal precision.
Imports System.Windows.Forms.DataVisualization.Charting
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Combustion
Imports GalviNor.Physics
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Util.Collections
Imports GalviNor.Util
Imports GAMS

Namespace Compression

    Partial Public Class CompressionResultsBuilder
        Inherits AResultsBuilder

#Region "Attributes"

#End Region

#Region "Methods"

#Region "Line methods"

        ''' <summary>
        ''' Either argument may be Nothing, meaning the cooling system exists in only one model, and
        ''' the missing side gets -1 flows on the rows this method fills. Both arguments are ByRef
        ''' but are never reassigned here. Equipment lists are read from
        ''' mobjControllerTunnel.ModelBase and ModelProposed, so both models must be loaded before
        ''' the call.
        ''' </summary>
        Private Function BuildCoolingSystem_CoolingWaterAirFlowRateLine(ByRef BaseEquip As CoolingSystem, ByRef ProposedEquip As CoolingSystem) As AbstractLineNode
            ' The display unit is the one the unit manager keeps for this cooling system field. It
            ' is handed to every node below, so all rows of the line read in the same unit.
            Dim lenuUnit As MassFlow.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.HR_CoolingWaterAirFlowRate)
            ' This one list object is assigned to every node in the tree; no node gets its own
            ' copy.
            Dim llstUnit As List(Of AUnit) = UnitUtil.GetUnitsList(MassFlow.Unit.BaseUnit, 5)
            Dim lobjRet As MeasureLineNode = New MeasureLineNode("Mass flow")
            ' lstrValue is the name compared with each stage's or cooler's CoolingSystemName in
            ' every pass below. When both systems are given, the proposed name wins: base "CS1"
            ' with proposed "CS2" makes every pass, including the base-model passes, look for
            ' "CS2". If both are Nothing, no equipment pass runs, so the default is never
            ' compared.
            Dim lstrValue As String = ""
            If (BaseEquip IsNot Nothing) Then
                lstrValue = BaseEquip.Name
            End If
            If (ProposedEquip IsNot Nothing) Then
                lstrValue = ProposedEquip.Name
            End If
            ' The root row carries the whole system's flow on each side, and the group rows below
            ' carry the intercooler, aftercooler and oil cooler shares.
            lobjRet.Topic = ResourcesUtil.GetString("ProcessCoolingWater") 'Cooling water
            lobjRet.Unit = lenuUnit
            lobjRet.UnitsList = llstUnit
            lobjRet.DecimalPrecision = 1
            ' A missing side is written as a MassFlow of -1 instead of being left unset. The same
            ' convention fills every other row whose side has no counterpart.
            If (BaseEquip IsNot Nothing) Then
                lobjRet.Base = New MassFlow(BaseEquip.CoolingWaterAirFlowRate)
            Else
                lobjRet.Base = New MassFlow(-1.0F)
            End If
            If (ProposedEquip IsNot Nothing) Then
                lobjRet.Proposed = New MassFlow(ProposedEquip.CoolingWaterAirFlowRate)
            Else
                lobjRet.Proposed = New MassFlow(-1.0F)
            End If
            'Intercooler
            Dim InterCoolerNode = New MeasureLineNode("Mass flow")
            ' The group node is attached to the root before its values are set. The object in the
            ' tree is the one filled in below, and the stage rows are added under it later.
            lobjRet.Nodes.Add(InterCoolerNode)
            InterCoolerNode.Topic = ResourcesUtil.GetString("IntercoolerMsg") 'Intercooler
            InterCoolerNode.Unit = lenuUnit
            InterCoolerNode.UnitsList = llstUnit
            InterCoolerNode.DecimalPrecision = 1
            If (BaseEquip IsNot Nothing) Then
                InterCoolerNode.Base = New MassFlow(BaseEquip.CoolingWaterAirFlowRateInIntercooler)
            Else
                InterCoolerNode.Base = New MassFlow(-1.0F)
            End If
            If (ProposedEquip IsNot Nothing) Then
                InterCoolerNode.Proposed = New MassFlow(ProposedEquip.CoolingWaterAirFlowRateInIntercooler)
            Else
                InterCoolerNode.Proposed = New MassFlow(-1.0F)
            End If
            'Compressor stage
            If (BaseEquip IsNot Nothing) Then
                ' The base pass gives a row to each qualifying stage of every base compressor on
                ' this cooling system. The proposed value comes from the proposed compressor with
                ' the same name, when that compressor has the same stage key.
                For Each compr In mobjControllerTunnel.ModelBase.Equipments
                    If (TypeOf compr Is Compressor) Then
                        Dim compressor = CType(compr, Compressor)
                        Dim found As Boolean = False
                        ' found is reset for each key, so each stage row decides its own proposed
                        ' value without carrying over a match from the previous key.
                        For Each i In compressor.CompressorStage.Keys
                            found = False
                            ' Keys -2 and -1 are excluded, so only the remaining keys are listed
                            ' here as intercooler stages. The And evaluates both comparisons.
                            If ((i <> -2) And (i <> -1)) Then

                                If (compressor.CompressorStage.Item(i).CoolingSystemName = lstrValue) Then
                                    Dim CompStageNode = New MeasureLineNode("Mass flow")
                                    InterCoolerNode.Nodes.Add(CompStageNode)
                                    ' The topic joins the compressor name, the localized stage
                                    ' text, the key and a closing parenthesis. For compressor "C1"
                                    ' and key 2, the topic ends in "2)".
                                    CompStageNode.Topic = compressor.Name & ResourcesUtil.GetString("CompressorStage") & CStr(i) & ")" 'stage
                                    CompStageNode.TopicLinked = True
                                    CompStageNode.Unit = lenuUnit
                                    CompStageNode.UnitsList = llstUnit
                                    CompStageNode.DecimalPrecision = 1

                                    ' When the base system uses direct heat recovery or has no
                                    ' stream name, the stage row shows MassFlow.Null() instead of
                                    ' the stage's own flow. VB's Or evaluates both sides, so
                                    ' StreamName is read even when IsDirectHeatRecovery is True.
                                    If (BaseEquip.IsDirectHeatRecovery Or UtilModule.IsNullOrEmptyString(BaseEquip.StreamName)) Then
                                        CompStageNode.Base = MassFlow.Null()
                                    Else
                                        CompStageNode.Base = New MassFlow(compressor.CompressorStage.Item(i).CoolingWaterAirFlowRate)
                                    End If
                                    If (ProposedEquip IsNot Nothing) Then
                                        ' Compressors are paired across models only by name. Only
                                        ' the stage key is tested on the proposed compressor; its
                                        ' stage's cooling system name is not compared here.
                                        Dim equip = mobjControllerTunnel.ModelProposed.Equipments.Find(compressor.Name)
                                        If (TypeOf equip Is Compressor) Then
                                            Dim comp As Compressor = CType(equip, Compressor)
                                            If (comp.CompressorStage.ContainsKey(i)) Then
                                                If (ProposedEquip.IsDirectHeatRecovery Or UtilModule.IsNullOrEmptyString(ProposedEquip.StreamName)) Then
                                                    CompStageNode.Proposed = MassFlow.Null()
                                                Else
                                                    CompStageNode.Proposed = New MassFlow(comp.CompressorStage.Item(i).CoolingWaterAirFlowRate)
                                                End If
                                                ' found becomes True only when a same-named proposed
                                                ' Compressor holds this key. A missing item, an item
                                                ' of another type or a missing key all leave it
                                                ' False, and the proposed side then becomes -1.
                                                found = True
                                            End If
                                        End If
                                    End If
                                    If (found = False) Then
                                        CompStageNode.Proposed = New MassFlow(-1.0F)
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
            End If
            'New compressor stages
            If (ProposedEquip IsNot Nothing) Then
                ' The proposed pass adds rows only for proposed stages that the base pass has not
                ' already shown, so a stage present in both models appears once. It runs even when
                ' BaseEquip is Nothing; in that case the base pass did not run and every matching
                ' stage counts as new.
                For Each compressor In mobjControllerTunnel.ModelProposed.Equipments
                    If (TypeOf compressor Is Compressor) Then
                        Dim comp = CType(compressor, Compressor)
                        Dim found As Boolean = False
                        For Each i In comp.CompressorStage.Keys
                            found = False
                            If ((i <> -2) And (i <> -1)) Then
                                If (comp.CompressorStage.Item(i).CoolingSystemName = lstrValue) Then
                                    ' With no base cooling system, found stays False here, so
                                    ' every stage on the chosen system is added.
                                    If (BaseEquip IsNot Nothing) Then
                                        Dim equip = mobjControllerTunnel.ModelBase.Equipments.Find(comp.Name)
                                        If (TypeOf equip Is Compressor) Then
                                            Dim comp2 As Compressor = CType(equip, Compressor)
                                            ' A base compressor with the same name and stage key
                                            ' on this same cooling system was shown by the base pass.
                                            If (comp2.CompressorStage.ContainsKey(i) AndAlso comp2.CompressorStage.Item(i).CoolingSystemName = lstrValue) Then
                                                found = True
                                            End If
                                        End If
                                    End If
                                    ' A new stage has no base counterpart on this system, so its
                                    ' base is -1. For example, proposed compressor "C2" stage 3
                                    ' with no base "C2" gets base -1 and, when the system has heat
                                    ' recovery through a stream, its own stage flow as proposed.
                                    If (found = False) Then
                                        Dim CompStageNode = New MeasureLineNode("Mass flow")
                                        InterCoolerNode.Nodes.Add(CompStageNode)
                                        CompStageNode.Topic = comp.Name & ResourcesUtil.GetString("CompressorStage") & CStr(i) & ")"
                                        CompStageNode.TopicLinked = True
                                        CompStageNode.Unit = lenuUnit
                                        CompStageNode.UnitsList = llstUnit
                                        CompStageNode.DecimalPrecision = 1
                                        CompStageNode.Base = New MassFlow(-1.0F)
                                        If (ProposedEquip.IsDirectHeatRecovery Or UtilModule.IsNullOrEmptyString(ProposedEquip.StreamName)) Then
                                            CompStageNode.Proposed = MassFlow.Null()
                                        Else
                                            CompStageNode.Proposed = New MassFlow(comp.CompressorStage.Item(i).CoolingWaterAirFlowRate)
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
            End If
            'Aftercooler
            InterCoolerNode = New MeasureLineNode("Mass flow")
            ' The InterCoolerNode variable is reused for the aftercooler group. The intercooler
            ' node stays in the root's Nodes, and every child added from here until the oil cooler
            ' goes under the aftercooler.
            lobjRet.Nodes.Add(InterCoolerNode)
            InterCoolerNode.Topic = ResourcesUtil.GetString("AftercoolerMsg") 'Aftercooler
            InterCoolerNode.Unit = lenuUnit
            InterCoolerNode.UnitsList = llstUnit
            InterCoolerNode.DecimalPrecision = 1
            If (BaseEquip IsNot Nothing) Then
                InterCoolerNode.Base = New MassFlow(BaseEquip.CoolingWaterAirFlowRateInAftercooler)
            Else
                InterCoolerNode.Base = New MassFlow(-1.0F)
            End If
            If (ProposedEquip IsNot Nothing) Then
                InterCoolerNode.Proposed = New MassFlow(ProposedEquip.CoolingWaterAirFlowRateInAftercooler)
            Else
                InterCoolerNode.Proposed = New MassFlow(-1.0F)
            End If
            'Compressor aftercooler
            If (BaseEquip IsNot Nothing) Then
                ' The base pass over compressor aftercoolers adds one row per base compressor
                ' whose AFTERCOOLER_INDEX entry is on this cooling system. Each row is titled by
                ' the compressor name alone, with no stage suffix.
                For Each compr In mobjControllerTunnel.ModelBase.Equipments
                    If (TypeOf compr Is Compressor) Then
                        Dim compressor = CType(compr, Compressor)
                        Dim found As Boolean = False
                        ' Every compressor reaching this line must hold an AFTERCOOLER_INDEX
                        ' entry, because Item is read before any ContainsKey test.
                        If (compressor.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingSystemName = lstrValue) Then
                            Dim CompStageNode = New MeasureLineNode("Mass flow")
                            InterCoolerNode.Nodes.Add(CompStageNode)
                            CompStageNode.Topic = compressor.Name
                            CompStageNode.TopicLinked = True
                            CompStageNode.Unit = lenuUnit
                            CompStageNode.UnitsList = llstUnit
                            CompStageNode.DecimalPrecision = 1

                            ' Unlike the stage and oil cooler rows, an excluded aftercooler value
                            ' is written as -1 rather than MassFlow.Null(). A value is excluded
                            ' when the system uses direct heat recovery or has no stream name.
                            If (compressor.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) And BaseEquip.IsDirectHeatRecovery <> True And Not UtilModule.IsNullOrEmptyString(BaseEquip.StreamName)) Then
                                CompStageNode.Base = New MassFlow(compressor.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingWaterAirFlowRate)
                            Else
                                CompStageNode.Base = New MassFlow(-1.0F)
                            End If
                            If (ProposedEquip IsNot Nothing) Then
                                Dim equip = mobjControllerTunnel.ModelProposed.Equipments.Find(compressor.Name)
                                If (TypeOf equip Is Compressor) Then
                                    Dim comp As Compressor = CType(equip, Compressor)
                                    ' Here, unlike the stage pass, the proposed compressor must
                                    ' also have its aftercooler on this same cooling system before
                                    ' found is set. Otherwise the row's proposed side stays -1.
                                    If (comp.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingSystemName = lstrValue) Then
                                        If (comp.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) And ProposedEquip.IsDirectHeatRecovery <> True And Not UtilModule.IsNullOrEmptyString(ProposedEquip.StreamName)) Then
                                            CompStageNode.Proposed = New MassFlow(comp.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingWaterAirFlowRate)
                                        Else
                                            CompStageNode.Proposed = New MassFlow(-1.0F)
                                        End If
                                        found = True
                                    End If
                                End If
                            End If
                            If (found = False) Then
                                CompStageNode.Proposed = New MassFlow(-1.0F)
                            End If
                        End If
                    End If
                Next
            End If
            'New compressor aftercooler
            If (ProposedEquip IsNot Nothing) Then
                ' The proposed aftercooler pass skips compressors whose same-named base compressor
                ' already has its aftercooler on this system, because the base pass showed them.
                For Each compressor In mobjControllerTunnel.ModelProposed.Equipments
                    If (TypeOf compressor Is Compressor) Then
                        Dim comp = CType(compressor, Compressor)
                        Dim found As Boolean = False
                        If (comp.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingSystemName = lstrValue) Then
                            ' The node is created before the check but is attached and filled only
                            ' when found stays False. When the compressor was already shown, the
                            ' node is dropped.
                            Dim CompStageNode = New MeasureLineNode("Mass flow")
                            ' If Find returns something that is not a Compressor, including
                            ' Nothing, TypeOf is False and found stays False, so the compressor
                            ' counts as new. This lookup also runs when BaseEquip is Nothing.
                            Dim equip = mobjControllerTunnel.ModelBase.Equipments.Find(comp.Name)
                            If (TypeOf equip Is Compressor) Then
                                Dim comp2 As Compressor = CType(equip, Compressor)
                                If (comp2.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingSystemName = lstrValue) Then
                                    found = True
                                End If
                            End If
                            If (found = False) Then
                                InterCoolerNode.Nodes.Add(CompStageNode)
                                CompStageNode.Topic = comp.Name
                                CompStageNode.TopicLinked = True
                                CompStageNode.Unit = lenuUnit
                                CompStageNode.UnitsList = llstUnit
                                CompStageNode.DecimalPrecision = 1
                                CompStageNode.Base = New MassFlow(-1.0F)
                                If (comp.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) And ProposedEquip.IsDirectHeatRecovery <> True And Not UtilModule.IsNullOrEmptyString(ProposedEquip.StreamName)) Then
                                    CompStageNode.Proposed = New MassFlow(comp.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingWaterAirFlowRate)
                                Else
                                    CompStageNode.Proposed = New MassFlow(-1.0F)
                                End If
                            End If
                        End If
                    End If
                Next
            End If
            'Central cooler
            If (BaseEquip IsNot Nothing) Then
                ' Central coolers are standalone CentralizedAftercooler equipment, matched by
                ' their own CoolingSystemName. Their rows go under the aftercooler group, after
                ' the compressor aftercooler rows.
                For Each equipment In mobjControllerTunnel.ModelBase.Equipments
                    If (TypeOf equipment Is CentralizedAftercooler) Then
                        Dim cooler = CType(equipment, CentralizedAftercooler)
                        Dim found As Boolean = False
                        If (cooler.CoolingSystemName = lstrValue) Then
                            Dim CompStageNode = New MeasureLineNode("Mass flow")
                            InterCoolerNode.Nodes.Add(CompStageNode)
                            CompStageNode.Topic = cooler.Name
                            CompStageNode.TopicLinked = True
                            CompStageNode.Unit = lenuUnit
                            CompStageNode.UnitsList = llstUnit
                            CompStageNode.DecimalPrecision = 1
                            ' Excluded values use MassFlow.Null() here, as the stage rows do, and
                            ' not the -1 of the compressor aftercooler rows.
                            If (BaseEquip.IsDirectHeatRecovery Or UtilModule.IsNullOrEmptyString(BaseEquip.StreamName)) Then
                                CompStageNode.Base = MassFlow.Null()
                            Else
                                CompStageNode.Base = New MassFlow(cooler.CoolingWaterAirFlowRate)
                            End If
                            If (ProposedEquip IsNot Nothing) Then
                                Dim equip = mobjControllerTunnel.ModelProposed.Equipments.Find(cooler.Name)
                                If (TypeOf equip Is CentralizedAftercooler) Then
                                    Dim cooler2 As CentralizedAftercooler = CType(equip, CentralizedAftercooler)
                                    ' A proposed cooler counts as the counterpart only when it has
                                    ' the same name and sits on the same cooling system. Otherwise
                                    ' the proposed side becomes -1 below.
                                    If (cooler2.CoolingSystemName = lstrValue) Then
                                        If (ProposedEquip.IsDirectHeatRecovery Or UtilModule.IsNullOrEmptyString(ProposedEquip.StreamName)) Then
                                            CompStageNode.Proposed = MassFlow.Null()
                                        Else
                                            CompStageNode.Proposed = New MassFlow(cooler2.CoolingWaterAirFlowRate)
                                        End If
                                        found = True
                                    End If
                                End If
                            End If
                            If (found = False) Then
                                CompStageNode.Proposed = New MassFlow(-1.0F)
                            End If
                        End If
                    End If
                Next
            End If
            'New central cooler
            If (ProposedEquip IsNot Nothing) Then
                ' Proposed central coolers without a same-named base cooler on this system are
                ' added with base -1. Those that have one were already shown by the base pass.
                For Each equipment In mobjControllerTunnel.ModelProposed.Equipments
                    If (TypeOf equipment Is CentralizedAftercooler) Then
                        Dim cooler = CType(equipment, CentralizedAftercooler)
                        Dim found As Boolean = False
                        If (cooler.CoolingSystemName = lstrValue) Then
                            Dim equip = mobjControllerTunnel.ModelBase.Equipments.Find(cooler.Name)
                            If (TypeOf equip Is CentralizedAftercooler) Then
                                Dim cooler2 As CentralizedAftercooler = CType(equip, CentralizedAftercooler)
                                If (cooler2.CoolingSystemName = lstrValue) Then
                                    found = True
                                End If
                            End If
                            If (found = False) Then
                                Dim CompStageNode = New MeasureLineNode("Mass flow")
                                InterCoolerNode.Nodes.Add(CompStageNode)
                                CompStageNode.Topic = cooler.Name
                                CompStageNode.TopicLinked = True
                                CompStageNode.Unit = lenuUnit
                                CompStageNode.UnitsList = llstUnit
                                CompStageNode.DecimalPrecision = 1
                                CompStageNode.Base = New MassFlow(-1.0F)
                                If (ProposedEquip.IsDirectHeatRecovery Or UtilModule.IsNullOrEmptyString(ProposedEquip.StreamName)) Then
                                    CompStageNode.Proposed = MassFlow.Null()
                                Else
                                    CompStageNode.Proposed = New MassFlow(cooler.CoolingWaterAirFlowRate)
                                End If
                            End If
                        End If
                    End If
                Next
            End If
            'Oilcooler
            InterCoolerNode = New MeasureLineNode("Mass flow")
            ' The variable is reused a second time for the oil cooler group, so the remaining rows
            ' attach here.
            lobjRet.Nodes.Add(InterCoolerNode)
            InterCoolerNode.Topic = ResourcesUtil.GetString("OilcoolerMsg") 'Oilcooler
            InterCoolerNode.Unit = lenuUnit
            InterCoolerNode.UnitsList = llstUnit
            InterCoolerNode.DecimalPrecision = 1
            If (BaseEquip IsNot Nothing) Then
                InterCoolerNode.Base = New MassFlow(BaseEquip.CoolingWaterAirFlowRateInOilcooler)
            Else
                InterCoolerNode.Base = New MassFlow(-1.0F)
            End If
            If (ProposedEquip IsNot Nothing) Then
                InterCoolerNode.Proposed = New MassFlow(ProposedEquip.CoolingWaterAirFlowRateInOilcooler)
            Else
                InterCoolerNode.Proposed = New MassFlow(-1.0F)
            End If
            'Compressor lube oil cooler
            If (BaseEquip IsNot Nothing) Then
                For Each compr In mobjControllerTunnel.ModelBase.Equipments
                    If (TypeOf compr Is Compressor) Then
                        Dim compressor = CType(compr, Compressor)
                        Dim found As Boolean = False
                        ' Unlike the aftercooler passes, OILCOOLER_INDEX is tested with
                        ' ContainsKey before Item is read, so compressors without an oil cooler
                        ' entry are skipped.
                        If (compressor.CompressorStage.ContainsKey(OILCOOLER_INDEX)) Then
                            If (compressor.CompressorStage.Item(OILCOOLER_INDEX).CoolingSystemName = lstrValue) Then
                                Dim CompStageNode = New MeasureLineNode("Mass flow")
                                InterCoolerNode.Nodes.Add(CompStageNode)
                                CompStageNode.Topic = compressor.Name
                                CompStageNode.TopicLinked = True
                                CompStageNode.Unit = lenuUnit
                                CompStageNode.UnitsList = llstUnit
                                CompStageNode.DecimalPrecision = 1
                                If (BaseEquip.IsDirectHeatRecovery Or UtilModule.IsNullOrEmptyString(BaseEquip.StreamName)) Then
                                    CompStageNode.Base = MassFlow.Null()
                                Else
                                    CompStageNode.Base = New MassFlow(compressor.CompressorStage.Item(OILCOOLER_INDEX).CoolingWaterAirFlowRate)
                                End If
                                If (ProposedEquip IsNot Nothing) Then
                                    Dim equip = mobjControllerTunnel.ModelProposed.Equipments.Find(compressor.Name)
                                    If (TypeOf equip Is Compressor) Then
                                        Dim comp As Compressor = CType(equip, Compressor)
                                        If (comp.CompressorStage.ContainsKey(OILCOOLER_INDEX)) Then
                                            If (comp.CompressorStage.Item(OILCOOLER_INDEX).CoolingSystemName = lstrValue) Then
                                                If (ProposedEquip.IsDirectHeatRecovery Or UtilModule.IsNullOrEmptyString(ProposedEquip.StreamName)) Then
                                                    CompStageNode.Proposed = MassFlow.Null()
                                                Else
                                                    CompStageNode.Proposed = New MassFlow(comp.CompressorStage.Item(OILCOOLER_INDEX).CoolingWaterAirFlowRate)
                                                End If
                                                found = True
                                            End If
                                        End If
                                    End If
                                End If
                                If (found = False) Then
                                    CompStageNode.Proposed = New MassFlow(-1.0F)
                                End If
                            End If
                        End If
                    End If
                Next
            End If
            'New compressor hydraulic station
            If (ProposedEquip IsNot Nothing) Then
                ' A proposed compressor's oil cooler counts as new when its base namesake is
                ' missing, lacks the key, or has its oil cooler on another system.
                For Each compressor In mobjControllerTunnel.ModelProposed.Equipments
                    If (TypeOf compressor Is Compressor) Then
                        Dim comp = CType(compressor, Compressor)
                        Dim found As Boolean = False
                        If (comp.CompressorStage.ContainsKey(OILCOOLER_INDEX)) Then
                            If (comp.CompressorStage.Item(OILCOOLER_INDEX).CoolingSystemName = lstrValue) Then
                                Dim equip = mobjControllerTunnel.ModelBase.Equipments.Find(comp.Name)
                                If (TypeOf equip Is Compressor) Then
                                    Dim comp2 As Compressor = CType(equip, Compressor)
                                    If (comp2.CompressorStage.ContainsKey(OILCOOLER_INDEX)) Then
                                        If (comp2.CompressorStage.Item(OILCOOLER_INDEX).CoolingSystemName = lstrValue) Then
                                            found = True
                                        End If
                                    End If
                                End If
                                If (found = False) Then
                                    Dim CompStageNode = New MeasureLineNode("Mass flow")
                                    InterCoolerNode.Nodes.Add(CompStageNode)
                                    CompStageNode.Topic = comp.Name
                                    CompStageNode.TopicLinked = True
                                    CompStageNode.Unit = lenuUnit
                                    CompStageNode.UnitsList = llstUnit
                                    CompStageNode.DecimalPrecision = 1
                                    CompStageNode.Base = New MassFlow(-1.0F)
                                    If (ProposedEquip.IsDirectHeatRecovery Or UtilModule.IsNullOrEmptyString(ProposedEquip.StreamName)) Then
                                        ' MassFlow.Null without parentheses calls the same member
                                        ' as MassFlow.Null() elsewhere, because VB lets an empty
                                        ' argument list be omitted.
                                        CompStageNode.Proposed = MassFlow.Null
                                    Else
                                        CompStageNode.Proposed = New MassFlow(comp.CompressorStage.Item(OILCOOLER_INDEX).CoolingWaterAirFlowRate)
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            End If
            ' The root is returned with exactly three group children, in the order intercooler,
            ' aftercooler, oil cooler, whichever inputs were Nothing. Only the equipment rows
            ' under the groups vary.
            Return lobjRet
        End Function

#End Region

#End Region

    End Class

End Namespace
