' Builds two comparison lines for one cooling system in the compression results: a tree of LMTD
' values and a tree of equipment-not-required names, each with a base column and a proposed
' column. The LMTD builder scans the base model and the proposed model for four kinds of cooled
' item: compressor intercooler stages, compressor aftercoolers, centralized aftercoolers and
' compressor oil coolers. An item counts when it is tied to the cooling system by name, and each
' counted item becomes one child line. Every category runs a base pass first and then a proposed
' pass; the proposed pass skips items whose base counterpart is on the same cooling system, so
' such an item appears only once, with both columns filled. Both builders read the class members
' mobjUnitManager and mobjControllerTunnel, and -1 fills any column that has no value.
Imports System.Text
Imports GalviNor.Combustion
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Util.Collections
Imports GalviNor.Util.UtilModule
Imports MigraDocCore.DocumentObjectModel
Namespace Compression
    Partial Public Class CompressionResultsBuilder
        Inherits AResultsBuilder

#Region " Class Variables "
#End Region

#Region " Overridding Members "

#End Region

#Region " Private Functions "
        ''' <summary>
        ''' Returns a parent line whose own columns hold the LMTD of the base and proposed cooling
        ''' systems, with one child per cooled item. Either argument may be Nothing. A missing side
        ''' gets -1 in its parent column and its passes are skipped. A side's passes add children
        ''' only when its cooling system is direct heat recovery and IsEnergyRemainingNull is set.
        ''' Neither ByRef parameter is reassigned, so the caller's references are left as they were.
        ''' </summary>
        Private Function BuildCoolingSystem_LMTDLine(ByRef BaseEquip As CoolingSystem, ByRef ProposedEquip As CoolingSystem) As AbstractLineNode
            ' The display unit comes from the unit manager for the cooling-system equipment type.
            ' The parent and every child below reuse this unit and this list of selectable
            ' delta-temperature units, so the whole tree shows values in one consistent unit.
            Dim l_DeltaTemperatureUnit As DeltaTemperature.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.COOLINGSYSTEM, 70)
            Dim l_DeltaTemperatureList As List(Of AUnit) = UnitUtil.GetUnitsList(CType(DeltaTemperature.Unit.BaseUnit, AUnit), 1)


            Dim l_MeasureLineNode As MeasureLineNode
            Dim l_DTLMTDParentNode As New MeasureLineNode("Delta temperature")
            ' When both sides are present, the proposed name overwrites the base name, so every
            ' later match compares item cooling-system names against the proposed system's name.
            ' When both are Nothing, no pass below runs, because each pass first checks its own
            ' side for Nothing.
            Dim l_CoolingSystemName As String = ""
            If BaseEquip IsNot Nothing Then l_CoolingSystemName = BaseEquip.Name
            If ProposedEquip IsNot Nothing Then l_CoolingSystemName = ProposedEquip.Name

            'Find LMTD for direct heat recovery.
            'Loop in this functions compare the cooling system name of each stage to decide wether the LMTD should be displayed
            l_DTLMTDParentNode.Topic = ResourcesUtil.GetString(3099, LanguageSelection.Default)
            l_DTLMTDParentNode.Unit = l_DeltaTemperatureUnit
            l_DTLMTDParentNode.UnitsList = l_DeltaTemperatureList
            ' The parent and every child use one decimal place, which keeps the columns aligned in
            ' format.
            l_DTLMTDParentNode.DecimalPrecision = 1

            ' The parent's columns carry the cooling systems' own LMTD values. -1 marks an absent
            ' side, the same marker the child lines use for a column that has no value.
            If BaseEquip IsNot Nothing Then
                l_DTLMTDParentNode.Base = New DeltaTemperature(BaseEquip.LMTD)
            Else
                l_DTLMTDParentNode.Base = New DeltaTemperature(-1)
            End If

            If ProposedEquip IsNot Nothing Then
                l_DTLMTDParentNode.Proposed = New DeltaTemperature(ProposedEquip.LMTD)
            Else
                l_DTLMTDParentNode.Proposed = New DeltaTemperature(-1)
            End If

            'Compressor inter-cooler

            'Base base
            'Display base lmtd if cooling system is base and if it is direct heat recovery equipment
            If BaseEquip IsNot Nothing Then
                ' Both flags are evaluated because the operator is And. Base-side children are
                ' built only when both flags are true; otherwise the parent keeps only its own two
                ' values and the base passes add nothing.
                If BaseEquip.IsDirectHeatRecovery And BaseEquip.IsEnergyRemainingNull Then
                    ' Every compressor in the base model is scanned, not only those known to use
                    ' this cooling system. The link is decided stage by stage, by comparing
                    ' cooling-system names.
                    For Each l_BaseEquip As BaseEquipment In mobjControllerTunnel.ModelBase.Equipments
                        If TypeOf l_BaseEquip Is Compressor Then
                            Dim l_Compressor As Compressor = CType(l_BaseEquip, Compressor)
                            Dim l_CoolingSystemFound As Boolean = False

                            ' Each stage key other than -1 and -2 whose stage names this cooling
                            ' system yields one intercooler line. A compressor with three such
                            ' stages therefore adds three children.
                            For Each l_Position As Integer In l_Compressor.CompressorStage.Keys
                                ' The flag is reset for each stage. Without the reset, a proposed
                                ' match found for an earlier stage would stop the later stage from
                                ' receiving its -1 proposed value.
                                l_CoolingSystemFound = False
                                If l_Compressor.CompressorStage.Item(l_Position).CoolingSystemName = l_CoolingSystemName And l_Position <> -1 And l_Position <> -2 Then
                                    l_MeasureLineNode = New MeasureLineNode("Delta temperature")
                                    l_DTLMTDParentNode.Nodes.Add(l_MeasureLineNode)
                                    ' The topic joins the compressor name, a localized resource
                                    ' string, the stage key and a closing parenthesis. For
                                    ' example, compressor "C1" with stage key 2 gives "C1" +
                                    ' resource text + "2" + ")".
                                    l_MeasureLineNode.Topic = l_Compressor.Name & ResourcesUtil.GetString(3117, LanguageSelection.Default) & CStr(l_Position) & ")"
                                    l_MeasureLineNode.TopicLinked = True
                                    l_MeasureLineNode.Unit = l_DeltaTemperatureUnit
                                    l_MeasureLineNode.UnitsList = l_DeltaTemperatureList
                                    l_MeasureLineNode.DecimalPrecision = 1
                                    ' The base LMTD is computed by the base model's room, cast to
                                    ' CompressionRoom. CType throws InvalidCastException if that
                                    ' room is not a CompressionRoom.
                                    l_MeasureLineNode.Base = New DeltaTemperature(CType(mobjControllerTunnel.ModelBase.Room, CompressionRoom).CalculateLMTD(l_Compressor, BaseEquipmentType.INTERCOOLER, l_Position))

                                    'Display proposed values if cooling system is proposed
                                    If ProposedEquip IsNot Nothing Then
                                        ' The counterpart compressor is looked up in the proposed
                                        ' model by name. If nothing is found, or the equipment is
                                        ' not a Compressor, the TypeOf test is False (TypeOf
                                        ' Nothing is always False), so the flag stays False and
                                        ' the proposed column falls back to -1.
                                        Dim l_ProposedEquip As BaseEquipment = mobjControllerTunnel.ModelProposed.Equipments.Find(l_Compressor.Name)
                                        If TypeOf l_ProposedEquip Is Compressor Then
                                            Dim l_ProposedCompressor As Compressor = CType(l_ProposedEquip, Compressor)
                                            'This class is not called when intercooler is activated or deactivated.
                                            'Therefore the CompressorStage Key is always found in both base and proposed models.
                                            'However, this verification validates that the baseequip and the proposedequip intercooler cooling systems in are the same in order to display the corresponding values.
                                            Dim l_IsCompressorStageExisting As Boolean = l_ProposedCompressor.CompressorStage.ContainsKey(l_Position)
                                            ' ContainsKey guards the Item lookup. The name
                                            ' comparison then ensures the proposed stage is still
                                            ' on this cooling system; a stage moved to another
                                            ' system leaves the proposed column at -1.
                                            If l_IsCompressorStageExisting Then
                                                If l_ProposedCompressor.CompressorStage.Item(l_Position).CoolingSystemName = l_CoolingSystemName Then
                                                    ' The proposed value is computed by the proposed
                                                    ' model's room for the proposed compressor at the
                                                    ' same stage key, so both columns describe the same
                                                    ' physical stage.
                                                    l_MeasureLineNode.Proposed = New DeltaTemperature(CType(mobjControllerTunnel.ModelProposed.Room, CompressionRoom).CalculateLMTD(l_ProposedCompressor, BaseEquipmentType.INTERCOOLER, l_Position))
                                                    l_CoolingSystemFound = True
                                                End If
                                            End If
                                        End If

                                    End If
                                    'Hide proposed values if cooling system is not found
                                    If l_CoolingSystemFound = False Then
                                        ' Any case that leaves the flag False ends here:
                                        ' ProposedEquip is Nothing, no same-named compressor
                                        ' exists, the stage is missing, or the stage is cooled
                                        ' elsewhere.
                                        l_MeasureLineNode.Proposed = New DeltaTemperature(-1)
                                    End If

                                End If
                            Next
                        End If
                    Next
                End If
            End If

            'Base proposed
            If ProposedEquip IsNot Nothing Then
                ' This pass mirrors the base pass over the proposed model. It exists only to add
                ' stages that are on this cooling system in the proposed model and have no
                ' matching base stage.
                If ProposedEquip.IsDirectHeatRecovery And ProposedEquip.IsEnergyRemainingNull Then
                    For Each l_ProposedEquip As BaseEquipment In mobjControllerTunnel.ModelProposed.Equipments
                        If TypeOf l_ProposedEquip Is Compressor Then
                            Dim l_Compressor As Compressor = CType(l_ProposedEquip, Compressor)

                            ' The flag is declared once per compressor and reset for every stage
                            ' key below. A match for one stage therefore never suppresses the line
                            ' for another stage.
                            Dim l_CoolingSystemFound As Boolean = False
                            For Each l_Position As Integer In l_Compressor.CompressorStage.Keys
                                l_CoolingSystemFound = False
                                ' The stage filter is the same as in the base pass: skip keys -1
                                ' and -2, and require the stage's cooling-system name to equal the
                                ' target name.
                                If l_Compressor.CompressorStage.Item(l_Position).CoolingSystemName = l_CoolingSystemName And l_Position <> -1 And l_Position <> -2 Then

                                    'Use the position index in the base model to display the corresponding values in the proposed column
                                    'Display proposed value only if cooling system has changed

                                    If BaseEquip IsNot Nothing Then
                                        ' The same-named base compressor is checked only to decide
                                        ' whether the base pass already produced this line. When
                                        ' BaseEquip is Nothing, this block is skipped, the flag
                                        ' stays False, and every matching proposed stage gets its
                                        ' own line.
                                        Dim l_BaseEquip As BaseEquipment = mobjControllerTunnel.ModelBase.Equipments.Find(l_Compressor.Name)
                                        If TypeOf l_BaseEquip Is Compressor Then
                                            Dim l_BaseCompressor As Compressor = CType(l_BaseEquip, Compressor)
                                            'This class is not called when intercooler is activated or deactivated.
                                            'Therefore the CompressorStage Key is always found in both base and proposed models.
                                            'However, this verification validates that the baseequip and the proposedequip intercooler cooling systems in are the same in order to display the corresponding values.
                                            Dim l_IsCompressorStageExisting As Boolean = l_BaseCompressor.CompressorStage.ContainsKey(l_Position)
                                            If l_IsCompressorStageExisting Then
                                                If l_BaseCompressor.CompressorStage.Item(l_Position).CoolingSystemName = l_CoolingSystemName Then
                                                    ' Only the flag is set here and no value is written.
                                                    ' The line for this stage already exists from the
                                                    ' base pass, with both columns filled.
                                                    l_CoolingSystemFound = True
                                                End If
                                            End If

                                        End If
                                    End If

                                    ' A line is added with base -1 and the proposed LMTD. For
                                    ' example, if stage 3 of compressor C1 uses this system only
                                    ' in the proposed model, the base pass made no line for it,
                                    ' and this adds one whose topic ends in "3)".
                                    If l_CoolingSystemFound = False Then

                                        l_MeasureLineNode = New MeasureLineNode("Delta temperature")
                                        l_DTLMTDParentNode.Nodes.Add(l_MeasureLineNode)
                                        l_MeasureLineNode.Topic = l_Compressor.Name & ResourcesUtil.GetString(3117, LanguageSelection.Default) & CStr(l_Position) & ")"
                                        l_MeasureLineNode.TopicLinked = True
                                        l_MeasureLineNode.Unit = l_DeltaTemperatureUnit
                                        l_MeasureLineNode.UnitsList = l_DeltaTemperatureList
                                        l_MeasureLineNode.DecimalPrecision = 1

                                        l_MeasureLineNode.Base = New DeltaTemperature(-1)
                                        l_MeasureLineNode.Proposed = New DeltaTemperature(CType(mobjControllerTunnel.ModelProposed.Room, CompressionRoom).CalculateLMTD(l_Compressor, BaseEquipmentType.INTERCOOLER, l_Position))
                                    End If
                                End If
                            Next
                        End If
                    Next
                End If
            End If
            'Aftercooler Equipments
            'base base
            'Display base values if cooling systeme is base
            Dim l_IndexAftercooler As Integer = -3

            ' Aftercooler passes. A compressor qualifies when its stage collection has the
            ' AFTERCOOLER_INDEX key and that stage names this cooling system. The LMTD is then
            ' requested for the AFTERCOOLER type with position l_IndexAftercooler, which is -3,
            ' rather than with AFTERCOOLER_INDEX itself.
            If BaseEquip IsNot Nothing Then
                If BaseEquip.IsDirectHeatRecovery And BaseEquip.IsEnergyRemainingNull Then
                    For Each l_BaseEquip As BaseEquipment In mobjControllerTunnel.ModelBase.Equipments
                        If TypeOf l_BaseEquip Is Compressor Then
                            Dim l_Compressor As Compressor = CType(l_BaseEquip, Compressor)
                            Dim l_CoolingSystemFound As Boolean = False

                            ' AndAlso reads Item only after ContainsKey succeeds. Unlike the
                            ' intercooler pass, this yields at most one aftercooler line per
                            ' compressor.
                            If l_Compressor.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) AndAlso CType(l_Compressor.CompressorStage.Item(AFTERCOOLER_INDEX), CompressorStage).CoolingSystemName = l_CoolingSystemName Then
                                l_MeasureLineNode = New MeasureLineNode("Delta temperature")
                                l_DTLMTDParentNode.Nodes.Add(l_MeasureLineNode)

                                ' The topic is the compressor name followed by a fixed English
                                ' suffix, not a localized resource string.
                                l_MeasureLineNode.Topic = l_Compressor.Name & " (Aftercooler)"
                                l_MeasureLineNode.TopicLinked = True
                                l_MeasureLineNode.Unit = l_DeltaTemperatureUnit
                                l_MeasureLineNode.UnitsList = l_DeltaTemperatureList
                                l_MeasureLineNode.DecimalPrecision = 1
                                If l_Compressor.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then
                                    ' The base model's room computes the value for the base
                                    ' compressor, using the same -3 position that the proposed
                                    ' side uses below.
                                    l_MeasureLineNode.Base = New DeltaTemperature(CType(mobjControllerTunnel.ModelBase.Room, CompressionRoom).CalculateLMTD(l_Compressor, BaseEquipmentType.AFTERCOOLER, l_IndexAftercooler))
                                Else
                                    l_MeasureLineNode.Base = New DeltaTemperature(-1)
                                End If

                                ' When ProposedEquip is Nothing, this block is skipped and the
                                ' check after it writes -1 into the proposed column.
                                If ProposedEquip IsNot Nothing Then
                                    Dim l_ProposedEquip As BaseEquipment = mobjControllerTunnel.ModelProposed.Equipments.Find(l_Compressor.Name)
                                    If TypeOf l_ProposedEquip Is Compressor Then
                                        Dim l_ProposedCompressor As Compressor = CType(l_ProposedEquip, Compressor)
                                        ' The proposed column is filled only when the same-named
                                        ' proposed compressor also has its aftercooler stage on
                                        ' this cooling system. Otherwise the flag stays False and
                                        ' the proposed column gets -1.
                                        If l_ProposedCompressor.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) AndAlso CType(l_ProposedCompressor.CompressorStage.Item(AFTERCOOLER_INDEX), CompressorStage).CoolingSystemName = l_CoolingSystemName Then
                                            'Display proposed values if cooling system is proposed
                                            If l_ProposedCompressor.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then
                                                l_MeasureLineNode.Proposed = New DeltaTemperature(CType(mobjControllerTunnel.ModelProposed.Room, CompressionRoom).CalculateLMTD(l_ProposedCompressor, BaseEquipmentType.AFTERCOOLER, l_IndexAftercooler))
                                            Else
                                                l_MeasureLineNode.Proposed = New DeltaTemperature(-1)
                                            End If
                                            l_CoolingSystemFound = True
                                        End If
                                    End If
                                End If
                                ' This covers every path that did not fill the proposed column: no
                                ' proposed side, no same-named compressor, no aftercooler stage,
                                ' or an aftercooler cooled by another system.
                                If l_CoolingSystemFound = False Then
                                    l_MeasureLineNode.Proposed = New DeltaTemperature(-1)
                                End If
                            End If
                        End If
                    Next
                End If
            End If

            'Base proposed
            If ProposedEquip IsNot Nothing Then
                ' The proposed aftercooler pass adds only compressors whose base counterpart does
                ' not have its aftercooler on this cooling system.
                If ProposedEquip.IsDirectHeatRecovery And ProposedEquip.IsEnergyRemainingNull Then
                    For Each l_ProposedEquip As BaseEquipment In mobjControllerTunnel.ModelProposed.Equipments
                        If TypeOf l_ProposedEquip Is Compressor Then
                            Dim l_Compressor As Compressor = CType(l_ProposedEquip, Compressor)
                            Dim l_CoolingSystemFound As Boolean = False
                            If l_Compressor.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) AndAlso CType(l_Compressor.CompressorStage.Item(AFTERCOOLER_INDEX), CompressorStage).CoolingSystemName = l_CoolingSystemName Then
                                ' Matching is by name. A compressor renamed between the models is
                                ' not found, so it produces one base-only line and one
                                ' proposed-only line.
                                Dim l_BaseEquip As BaseEquipment = mobjControllerTunnel.ModelBase.Equipments.Find(l_Compressor.Name)
                                If TypeOf l_BaseEquip Is Compressor Then
                                    Dim l_BaseCompressor As Compressor = CType(l_BaseEquip, Compressor)
                                    If l_BaseCompressor.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) AndAlso CType(l_BaseCompressor.CompressorStage.Item(AFTERCOOLER_INDEX), CompressorStage).CoolingSystemName = l_CoolingSystemName Then
                                        l_CoolingSystemFound = True
                                    End If
                                End If

                                ' The line gets base -1 and the proposed aftercooler LMTD,
                                ' calculated with the same -3 position as the base pass.
                                If l_CoolingSystemFound = False Then
                                    l_MeasureLineNode = New MeasureLineNode("Delta temperature")
                                    l_DTLMTDParentNode.Nodes.Add(l_MeasureLineNode)

                                    l_MeasureLineNode.Topic = l_Compressor.Name & " (Aftercooler)"
                                    l_MeasureLineNode.TopicLinked = True
                                    l_MeasureLineNode.Unit = l_DeltaTemperatureUnit
                                    l_MeasureLineNode.UnitsList = l_DeltaTemperatureList
                                    l_MeasureLineNode.DecimalPrecision = 1
                                    l_MeasureLineNode.Base = New DeltaTemperature(-1)
                                    If l_Compressor.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then
                                        l_MeasureLineNode.Proposed = New DeltaTemperature(CType(mobjControllerTunnel.ModelProposed.Room, CompressionRoom).CalculateLMTD(l_Compressor, BaseEquipmentType.AFTERCOOLER, l_IndexAftercooler))
                                    Else
                                        l_MeasureLineNode.Proposed = New DeltaTemperature(-1)
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            End If

            'Centralized Aftercooler
            'Base base
            If BaseEquip IsNot Nothing Then
                ' Centralized aftercooler passes. Standalone CentralizedAftercooler equipment is
                ' matched by its own CoolingSystemName, with no stage lookup. Its LMTD comes from
                ' the room overload that takes only the equipment.
                If BaseEquip.IsDirectHeatRecovery And BaseEquip.IsEnergyRemainingNull Then
                    For Each l_BaseEquip As BaseEquipment In mobjControllerTunnel.ModelBase.Equipments
                        If TypeOf l_BaseEquip Is CentralizedAftercooler Then
                            Dim l_CentralizedAftercooler As CentralizedAftercooler = CType(l_BaseEquip, CentralizedAftercooler)
                            Dim l_CoolingSystemFound As Boolean = False

                            If l_CentralizedAftercooler.CoolingSystemName = l_CoolingSystemName Then

                                l_MeasureLineNode = New MeasureLineNode("Delta temperature")
                                l_DTLMTDParentNode.Nodes.Add(l_MeasureLineNode)

                                ' The topic is just the equipment name, since the item is a piece
                                ' of equipment in its own right and not a stage of a compressor.
                                l_MeasureLineNode.Topic = l_CentralizedAftercooler.Name
                                l_MeasureLineNode.TopicLinked = True
                                l_MeasureLineNode.Unit = l_DeltaTemperatureUnit
                                l_MeasureLineNode.UnitsList = l_DeltaTemperatureList
                                l_MeasureLineNode.DecimalPrecision = 1
                                l_MeasureLineNode.Base = New DeltaTemperature(CType(mobjControllerTunnel.ModelBase.Room, CompressionRoom).CalculateLMTD(l_CentralizedAftercooler))

                                If ProposedEquip IsNot Nothing Then
                                    ' The proposed counterpart must have the same name, be a
                                    ' CentralizedAftercooler, and use the same cooling system;
                                    ' otherwise its column is -1.
                                    Dim l_ProposedEquip As BaseEquipment = mobjControllerTunnel.ModelProposed.Equipments.Find(l_CentralizedAftercooler.Name)
                                    If TypeOf l_ProposedEquip Is CentralizedAftercooler Then
                                        Dim l_ProposedCA As CentralizedAftercooler = CType(l_ProposedEquip, CentralizedAftercooler)
                                        If l_ProposedCA.CoolingSystemName = l_CoolingSystemName Then
                                            l_MeasureLineNode.Proposed = New DeltaTemperature(CType(mobjControllerTunnel.ModelProposed.Room, CompressionRoom).CalculateLMTD(l_ProposedCA))
                                            l_CoolingSystemFound = True
                                        End If
                                    End If
                                End If
                                ' This is reached when ProposedEquip is Nothing, when no
                                ' same-named proposed equipment of this type exists, or when that
                                ' equipment is cooled by another system.
                                If l_CoolingSystemFound = False Then
                                    l_MeasureLineNode.Proposed = New DeltaTemperature(-1)
                                End If
                            End If
                        End If
                    Next
                End If

            End If

            'Base proposed
            If ProposedEquip IsNot Nothing Then
                ' The proposed pass for centralized aftercoolers adds lines only for units not
                ' already matched on the base side.
                If ProposedEquip.IsDirectHeatRecovery And ProposedEquip.IsEnergyRemainingNull Then
                    For Each l_ProposedEquip As BaseEquipment In mobjControllerTunnel.ModelProposed.Equipments
                        If TypeOf l_ProposedEquip Is CentralizedAftercooler Then
                            Dim l_ProposedCA As CentralizedAftercooler = CType(l_ProposedEquip, CentralizedAftercooler)
                            Dim l_CoolingSystemFound As Boolean = False
                            If l_ProposedCA.CoolingSystemName = l_CoolingSystemName Then
                                ' The base lookup by name sets the flag only when the base unit is
                                ' on this cooling system too, meaning the base pass already
                                ' produced its line.
                                Dim l_BaseEquip As BaseEquipment = mobjControllerTunnel.ModelBase.Equipments.Find(l_ProposedCA.Name)
                                If TypeOf l_BaseEquip Is CentralizedAftercooler Then
                                    Dim l_BaseCA As CentralizedAftercooler = CType(l_BaseEquip, CentralizedAftercooler)
                                    If l_BaseCA.CoolingSystemName = l_CoolingSystemName Then
                                        l_CoolingSystemFound = True
                                    End If
                                End If
                                ' This is a unit that is new to this cooling system in the
                                ' proposed model, so the line's base column shows -1.
                                If l_CoolingSystemFound = False Then
                                    l_MeasureLineNode = New MeasureLineNode("Delta temperature")
                                    l_DTLMTDParentNode.Nodes.Add(l_MeasureLineNode)

                                    l_MeasureLineNode.Topic = l_ProposedCA.Name
                                    l_MeasureLineNode.TopicLinked = True
                                    l_MeasureLineNode.Unit = l_DeltaTemperatureUnit
                                    l_MeasureLineNode.UnitsList = l_DeltaTemperatureList
                                    l_MeasureLineNode.DecimalPrecision = 1
                                    l_MeasureLineNode.Base = New DeltaTemperature(-1)
                                    l_MeasureLineNode.Proposed = New DeltaTemperature(CType(mobjControllerTunnel.ModelProposed.Room, CompressionRoom).CalculateLMTD(l_ProposedCA))
                                End If
                            End If
                        End If
                    Next
                End If
            End If


            'Compressor Oil Cooler
            'Base base
            If BaseEquip IsNot Nothing Then
                ' Oil cooler passes. A compressor's OILCOOLER_INDEX stage is checked with nested
                ' Ifs, so Item is read only after ContainsKey succeeds. The LMTD is requested for
                ' the OILCOOLERCOMPRESSEDAIR type with position -3.
                If BaseEquip.IsDirectHeatRecovery And BaseEquip.IsEnergyRemainingNull Then
                    For Each l_BaseEquip As BaseEquipment In mobjControllerTunnel.ModelBase.Equipments
                        If TypeOf l_BaseEquip Is Compressor Then
                            Dim l_Compressor As Compressor = CType(l_BaseEquip, Compressor)
                            Dim l_CoolingSystemFound As Boolean = False
                            If l_Compressor.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                                If CType(l_Compressor.CompressorStage.Item(OILCOOLER_INDEX), CompressorStage).CoolingSystemName = l_CoolingSystemName Then
                                    l_MeasureLineNode = New MeasureLineNode("Delta temperature")
                                    l_DTLMTDParentNode.Nodes.Add(l_MeasureLineNode)

                                    ' The topic is the compressor name followed by a localized
                                    ' resource string.
                                    l_MeasureLineNode.Topic = l_Compressor.Name & ResourcesUtil.GetString(910, LanguageSelection.Default)
                                    l_MeasureLineNode.TopicLinked = True
                                    l_MeasureLineNode.Unit = l_DeltaTemperatureUnit
                                    l_MeasureLineNode.UnitsList = l_DeltaTemperatureList
                                    l_MeasureLineNode.DecimalPrecision = 1
                                    l_MeasureLineNode.Base = New DeltaTemperature(CType(mobjControllerTunnel.ModelBase.Room, CompressionRoom).CalculateLMTD(l_Compressor, BaseEquipmentType.OILCOOLERCOMPRESSEDAIR, -3))

                                    ' The proposed value is filled only when the same-named
                                    ' proposed compressor has an oil cooler stage on this cooling
                                    ' system.
                                    If ProposedEquip IsNot Nothing Then
                                        Dim l_ProposedEquip As BaseEquipment = mobjControllerTunnel.ModelProposed.Equipments.Find(l_Compressor.Name)
                                        If TypeOf l_ProposedEquip Is Compressor Then
                                            Dim l_ProposedCompressor As Compressor = CType(l_ProposedEquip, Compressor)
                                            If l_ProposedCompressor.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                                                If CType(l_ProposedCompressor.CompressorStage.Item(OILCOOLER_INDEX), CompressorStage).CoolingSystemName = l_CoolingSystemName Then
                                                    l_MeasureLineNode.Proposed = New DeltaTemperature(CType(mobjControllerTunnel.ModelProposed.Room, CompressionRoom).CalculateLMTD(l_ProposedCompressor, BaseEquipmentType.OILCOOLERCOMPRESSEDAIR, -3))
                                                    l_CoolingSystemFound = True
                                                End If
                                            End If
                                        End If
                                    End If
                                    ' Any unmatched proposed side leaves -1 here, just as in the
                                    ' other base passes.
                                    If l_CoolingSystemFound = False Then
                                        l_MeasureLineNode.Proposed = New DeltaTemperature(-1)
                                    End If
                                End If
                            End If


                        End If
                    Next
                End If
            End If

            'Proposed
            If ProposedEquip IsNot Nothing Then
                ' This pass adds oil cooler lines only for compressors whose base counterpart is
                ' missing, is not a Compressor, lacks the stage, or cools it with another system.
                If ProposedEquip.IsDirectHeatRecovery And ProposedEquip.IsEnergyRemainingNull Then
                    For Each l_ProposedEquip As BaseEquipment In mobjControllerTunnel.ModelProposed.Equipments
                        If TypeOf l_ProposedEquip Is Compressor Then
                            Dim l_Compressor As Compressor = CType(l_ProposedEquip, Compressor)
                            Dim l_CoolingSystemFound As Boolean = False
                            If l_Compressor.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                                If CType(l_Compressor.CompressorStage.Item(OILCOOLER_INDEX), CompressorStage).CoolingSystemName = l_CoolingSystemName Then
                                    ' When the base counterpart matches, its line already exists
                                    ' from the base pass. Only the flag is set, and no second line
                                    ' is created.
                                    Dim l_BaseEquip As BaseEquipment = mobjControllerTunnel.ModelBase.Equipments.Find(l_Compressor.Name)
                                    If TypeOf l_BaseEquip Is Compressor Then
                                        Dim l_BaseCompressor As Compressor = CType(l_BaseEquip, Compressor)
                                        If l_BaseCompressor.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                                            If CType(l_BaseCompressor.CompressorStage.Item(OILCOOLER_INDEX), CompressorStage).CoolingSystemName = l_CoolingSystemName Then
                                                l_CoolingSystemFound = True
                                            End If
                                        End If
                                    End If

                                    ' The line gets base -1 and the proposed oil cooler LMTD,
                                    ' computed by the proposed model's room.
                                    If l_CoolingSystemFound = False Then
                                        l_MeasureLineNode = New MeasureLineNode("Delta temperature")
                                        l_DTLMTDParentNode.Nodes.Add(l_MeasureLineNode)

                                        l_MeasureLineNode.Topic = l_Compressor.Name & ResourcesUtil.GetString(910, LanguageSelection.Default)
                                        l_MeasureLineNode.TopicLinked = True
                                        l_MeasureLineNode.Unit = l_DeltaTemperatureUnit
                                        l_MeasureLineNode.UnitsList = l_DeltaTemperatureList
                                        l_MeasureLineNode.DecimalPrecision = 1
                                        l_MeasureLineNode.Base = New DeltaTemperature(-1)
                                        l_MeasureLineNode.Proposed = New DeltaTemperature(CType(mobjControllerTunnel.ModelProposed.Room, CompressionRoom).CalculateLMTD(l_Compressor, BaseEquipmentType.OILCOOLERCOMPRESSEDAIR, -3))

                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            End If
            ' Children are added in category order: intercoolers, aftercoolers, centralized
            ' aftercoolers, then oil coolers. Within each category, base-pass lines come before
            ' proposed-only lines. The parent is returned even when it has no children.
            Return l_DTLMTDParentNode
        End Function

        ''' <summary>
        ''' Returns a parent line of text children listing equipment names from each side's
        ''' EquipmentNotRequiredList. A name on both lists becomes one child showing it in both
        ''' columns; a name on only one list shows -1 in the other column. Either argument may be
        ''' Nothing, and that side then contributes nothing.
        ''' </summary>
        Private Function BuildCoolingSystem_EquipmentNotRequiredLine(ByRef BaseEquip As CoolingSystem, ByRef ProposedEquip As CoolingSystem) As AbstractLineNode
            ' This first instance is never added to the parent. Each loop replaces it with a fresh
            ' node before use.
            Dim l_MeasureNode As New StringLineNode
            Dim l_ParentNode As New StringLineNode

            Dim l_IsAlreadyListed As Boolean = False
            Dim l_IsAlreadyOnBaseList As Boolean = False

            'Equipment not required
            l_ParentNode.Topic = ResourcesUtil.GetString(3100, LanguageSelection.Default)
            l_ParentNode.Unit = ""
            l_ParentNode.UnitVisible = False
            ' FormatNumber(-1, 1, Nothing) gives -1 as text with one decimal place. These text
            ' columns thus carry the same -1 marker that the numeric lines use.
            l_ParentNode.Base = FormatNumber(-1, 1, Nothing)
            l_ParentNode.Proposed = FormatNumber(-1, 1, Nothing)
            l_ParentNode.DifferenceVisible = False

            If BaseEquip IsNot Nothing Then
                ' Each base name becomes one child. Its proposed column repeats the name when the
                ' proposed list contains it, and otherwise gets the formatted -1.
                For Each l_Equip As String In BaseEquip.EquipmentNotRequiredList
                    l_MeasureNode = New StringLineNode
                    l_ParentNode.Nodes.Add(l_MeasureNode)
                    ' The topic is the entry's position in the base list, converted to text, and
                    ' it is hidden by TopicVisible below. IndexOf returns the first matching
                    ' position, so a name listed twice gets two children with the same topic.
                    l_MeasureNode.Topic = BaseEquip.EquipmentNotRequiredList.IndexOf(l_Equip)
                    l_MeasureNode.Unit = ""
                    l_MeasureNode.UnitVisible = False
                    l_MeasureNode.TopicVisible = False
                    l_MeasureNode.DifferenceVisible = False
                    l_MeasureNode.Base = l_Equip
                    ' The flag is reset for each name, so one shared name does not mark the next
                    ' name as shared.
                    l_IsAlreadyListed = False
                    If ProposedEquip IsNot Nothing Then
                        If ProposedEquip.EquipmentNotRequiredList.Contains(l_Equip) Then
                            l_IsAlreadyListed = True
                        End If
                    End If
                    If l_IsAlreadyListed Then
                        l_MeasureNode.Proposed = l_Equip
                    Else
                        l_MeasureNode.Proposed = FormatNumber(-1, 1, Nothing)
                    End If
                Next
            End If

            If ProposedEquip IsNot Nothing Then
                ' Proposed names are emitted only when the base list lacks them. A name on both
                ' lists was already emitted by the loop above with both columns filled, so
                ' skipping it here avoids a duplicate child.
                For Each l_Equip As String In ProposedEquip.EquipmentNotRequiredList
                    l_IsAlreadyOnBaseList = False
                    If BaseEquip IsNot Nothing Then
                        If BaseEquip.EquipmentNotRequiredList.Contains(l_Equip) Then
                            l_IsAlreadyOnBaseList = True
                        End If
                    End If
                    If Not l_IsAlreadyOnBaseList Then
                        l_MeasureNode = New StringLineNode
                        l_ParentNode.Nodes.Add(l_MeasureNode)
                        ' This topic is the position in the proposed list, so base-only and
                        ' proposed-only children may share a topic number.
                        l_MeasureNode.Topic = ProposedEquip.EquipmentNotRequiredList.IndexOf(l_Equip)
                        l_MeasureNode.Unit = ""
                        l_MeasureNode.UnitVisible = False
                        l_MeasureNode.TopicVisible = False
                        l_MeasureNode.DifferenceVisible = False
                        ' The base column is -1 because this name is absent from the base list, or
                        ' because there is no base cooling system.
                        l_MeasureNode.Base = FormatNumber(-1, 1, Nothing)
                        l_MeasureNode.Proposed = l_Equip
                    End If
                Next
            End If

            ' With no children at all, the parent shows -1 in both columns, which are made visible
            ' explicitly. For example, base {A, B} and proposed {B, C} give three children: A/-1,
            ' B/B and -1/C. With both lists empty, only the parent's -1/-1 appears.
            If l_ParentNode.Nodes.Count = 0 Then
                l_ParentNode.BaseVisible = True
                l_ParentNode.ProposedVisible = True
                l_ParentNode.Base = FormatNumber(-1, 1, Nothing)
                l_ParentNode.Proposed = FormatNumber(-1, 1, Nothing)
            End If
            ' The parent is returned whether or not it has children, so the caller always receives
            ' a line for this section.
            Return l_ParentNode
        End Function
#End Region
    End Class

End Namespace
