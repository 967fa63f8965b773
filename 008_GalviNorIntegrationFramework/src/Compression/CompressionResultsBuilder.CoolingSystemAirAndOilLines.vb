' Builds three comparison rows for a cooling system: air mass flow, initial oil temperature and
' oil return temperature. Each row is returned as a MeasureLineNode tree. Every function puts the
' cooling system's own base and proposed values on a root node, then walks the compressors of
' mobjControllerTunnel.ModelBase and of mobjControllerTunnel.ModelProposed, adding a child leaf
' for each compressor whose stage names this cooling system. The base pass runs first and creates
' leaves for compressors linked in the base model. The proposed pass then adds only compressors
' linked in the proposed model whose base namesake is not linked, so the two passes never add the
' same compressor twice. A side with no equipment or no link gets a value built from
' Decimal.MaxValue.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Units
Imports GalviNor.Integration.LanguageResources

Namespace Compression
    Partial Public Class CompressionResultsBuilder
        Inherits AResultsBuilder

#Region "Storage"

#End Region

#Region "Cooling System Line"

        'Air
        Private Function BuildCoolingSystem_AirFlowRateLine(ByRef BaseEquip As CoolingSystem, ByRef ProposedEquip As CoolingSystem) As AbstractLineNode

            'Main Node
            Dim mainNode As MeasureLineNode
            ' rootNode is the one summary row returned to the caller, while mainNode is reassigned
            ' for each compressor leaf appended to rootNode.Nodes.
            Dim rootNode As MeasureLineNode


            'Units
            Dim Unite As MassFlow.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.HRP_AirFlowRate)
            ' The unit and unit list are fetched once and handed to the root and to every leaf, so
            ' all rows of this tree share the same unit and the same unit choices.
            Dim UniteList As List(Of Units.AUnit) = UnitUtil.GetUnitsList(MassFlow.Unit.BaseUnit, 5)

            'Create Air Flow Rate Summary Node per Cooling System and linked to Compressor

            rootNode = New MeasureLineNode("Mass flow")
            ' One flag serves every link test in both passes; it is reset to False before each
            ' test, because a True left over from an earlier compressor would otherwise mark the
            ' next one as linked.
            Dim IsLinkedToCoolingSystem As Boolean = False

            ' This is the name that compressor stages must match. When both cooling systems are
            ' given, the proposed one's name overrides the base one, and that single name is then
            ' compared against compressors of both models.
            Dim tempName As String = ""
            If BaseEquip IsNot Nothing Then
                tempName = BaseEquip.Name
            End If

            If ProposedEquip IsNot Nothing Then
                tempName = ProposedEquip.Name
            End If
            'Create one real Summary Node per base sample
            rootNode.Topic = ResourcesUtil.GetString(ResourcesString.COMP_AirFlowRate)
            rootNode.Unit = Unite
            rootNode.UnitsList = UniteList
            ' Mass flow rows use two decimals on the root and on every leaf; the temperature rows
            ' below use one.
            rootNode.DecimalPrecision = 2

            If BaseEquip IsNot Nothing Then
                'Map Value
                rootNode.Base = New MassFlow(BaseEquip.AirFlowRate)
            Else
                ' A missing base cooling system still yields a row; its base side is a MassFlow of
                ' Decimal.MaxValue, the same value this file puts on any side that has nothing to
                ' show.
                rootNode.Base = New MassFlow(Decimal.MaxValue)
            End If

            If ProposedEquip IsNot Nothing Then
                'Map Value
                rootNode.Proposed = New MassFlow(ProposedEquip.AirFlowRate)
            Else
                rootNode.Proposed = New MassFlow(Decimal.MaxValue)
            End If

            ' The base pass runs only when a base cooling system is given; it follows the base
            ' model's equipment order, so its leaves come before any leaf the proposed pass adds.
            If BaseEquip IsNot Nothing Then
                'Create a leaf node for every compressor that references the current sample name
                For Each TempEquip As BaseEquipment In mobjControllerTunnel.ModelBase.Equipments
                    ' Non-compressor equipment is skipped, because only compressors carry the
                    ' stages whose CoolingSystemName is tested.
                    If TypeOf TempEquip Is Compressor Then
                        Dim TempCompressor As Compressor = DirectCast(TempEquip, Compressor)
                        Dim TempProposedCompressor As BaseEquipment
                        Dim ReferenceFound As Boolean = False
                        IsLinkedToCoolingSystem = False
                        'Check if the compressor point to the cooling system
                        If TempCompressor.CompressorStage.ContainsKey(CType(CompressorStageType.Main, Integer)) AndAlso TempCompressor.CompressorStage.Item(CompressorStageType.Main).CoolingSystemName = tempName Then
                            IsLinkedToCoolingSystem = True
                        ElseIf TempCompressor.CompressorStage.ContainsKey(CType(CompressorStageType.Booster, Integer)) AndAlso TempCompressor.CompressorStage.Item(CompressorStageType.Booster).CoolingSystemName = tempName Then
                            IsLinkedToCoolingSystem = True
                        Else
                            ' This loop is reached when Main and Booster are absent or name
                            ' another cooling system, and it scans every remaining stage key. As a
                            ' result, a link on any stage counts. Example: Main linked to "A", no
                            ' Booster, a third stage linked to "B" while tempName is "B": the
                            ' first two tests fail, this loop sets the flag.
                            For Each StageKey As Integer In TempCompressor.CompressorStage.Keys
                                If StageKey <> CompressorStageType.Booster And StageKey <> CompressorStageType.Main Then
                                    If TempCompressor.CompressorStage.Item(StageKey).CoolingSystemName = tempName Then IsLinkedToCoolingSystem = True
                                End If
                            Next
                        End If

                        ' Only linked compressors get a leaf; an unlinked compressor adds nothing
                        ' to the tree.
                        If IsLinkedToCoolingSystem Then

                            mainNode = New MeasureLineNode("Mass flow")
                            rootNode.Nodes.Add(mainNode)

                            'Create Leaf
                            mainNode.Topic = TempCompressor.Name
                            ' TopicLinked is set on compressor leaves, never on the root node.
                            mainNode.TopicLinked = True
                            mainNode.Unit = Unite
                            mainNode.UnitsList = UniteList
                            mainNode.DecimalPrecision = 2

                            'Map Base Value
                            mainNode.Base = New MassFlow(TempCompressor.CompressorResults.AirDelivery)
                            ' The proposed side is preset to Decimal.MaxValue. It keeps that value
                            ' when no proposed cooling system is given, when no same-named
                            ' proposed equipment exists, or when the match is not a Compressor;
                            ' the branch below only overwrites it.
                            mainNode.Proposed = New MassFlow(Decimal.MaxValue)

                            If ProposedEquip IsNot Nothing Then
                                'Map Proposed Value
                                TempProposedCompressor = mobjControllerTunnel.ModelProposed.Equipments.Find(TempCompressor.Name)
                                ' Find looks the compressor up by name; TypeOf ... Is yields False
                                ' for Nothing as well as for other equipment types, so both cases
                                ' leave the preset value in place.
                                If TypeOf TempProposedCompressor Is Compressor Then

                                    Dim ProposedCompressor As Compressor = DirectCast(TempProposedCompressor, Compressor)
                                    'Check if the compressor point to the cooling system
                                    IsLinkedToCoolingSystem = False
                                    ' Applies the same Main, Booster and other-stage test as the
                                    ' base side, now to the proposed namesake and against the same
                                    ' tempName; the flag was cleared first so the base result
                                    ' cannot leak in.
                                    If ProposedCompressor.CompressorStage.ContainsKey(CType(CompressorStageType.Main, Integer)) AndAlso ProposedCompressor.CompressorStage.Item(CompressorStageType.Main).CoolingSystemName = tempName Then
                                        IsLinkedToCoolingSystem = True
                                    ElseIf ProposedCompressor.CompressorStage.ContainsKey(CType(CompressorStageType.Booster, Integer)) AndAlso ProposedCompressor.CompressorStage.Item(CompressorStageType.Booster).CoolingSystemName = tempName Then
                                        IsLinkedToCoolingSystem = True
                                    Else
                                        For Each StageKey As Integer In ProposedCompressor.CompressorStage.Keys
                                            If StageKey <> CompressorStageType.Booster And StageKey <> CompressorStageType.Main Then
                                                If ProposedCompressor.CompressorStage.Item(StageKey).CoolingSystemName = tempName Then IsLinkedToCoolingSystem = True
                                            End If
                                        Next
                                    End If

                                    ' A proposed compressor of the same name that now feeds a
                                    ' different cooling system shows Decimal.MaxValue on the
                                    ' proposed side instead of its AirDelivery.
                                    If IsLinkedToCoolingSystem Then
                                        mainNode.Proposed = New MassFlow(ProposedCompressor.CompressorResults.AirDelivery)

                                    Else : mainNode.Proposed = New MassFlow(Decimal.MaxValue)
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            ' This pass adds leaves the base pass could not have made. Example: base links C1 and
            ' C3, proposed links C1 and C2. The base pass gives C1 with both values and C3 with a
            ' Decimal.MaxValue proposed side; this pass adds only C2, with a Decimal.MaxValue base
            ' side.
            If ProposedEquip IsNot Nothing Then
                'Check if there is new related compressor
                For Each TempProposedEquip As BaseEquipment In mobjControllerTunnel.ModelProposed.Equipments
                    If TypeOf TempProposedEquip Is Compressor Then
                        Dim TempProposedCompressor As Compressor = DirectCast(TempProposedEquip, Compressor)
                        Dim TempBaseCompressor As BaseEquipment
                        Dim ReferenceFound As Boolean = False
                        ' Cleared per proposed compressor for the same reason as in the base pass.
                        IsLinkedToCoolingSystem = False
                        'Check if the compressor point to the cooling system
                        If TempProposedCompressor.CompressorStage.ContainsKey(CType(CompressorStageType.Main, Integer)) AndAlso TempProposedCompressor.CompressorStage.Item(CompressorStageType.Main).CoolingSystemName = tempName Then
                            IsLinkedToCoolingSystem = True
                        ElseIf TempProposedCompressor.CompressorStage.ContainsKey(CType(CompressorStageType.Booster, Integer)) AndAlso TempProposedCompressor.CompressorStage.Item(CompressorStageType.Booster).CoolingSystemName = tempName Then
                            IsLinkedToCoolingSystem = True
                        Else
                            For Each StageKey As Integer In TempProposedCompressor.CompressorStage.Keys
                                If StageKey <> CompressorStageType.Booster And StageKey <> CompressorStageType.Main Then
                                    If TempProposedCompressor.CompressorStage.Item(StageKey).CoolingSystemName = tempName Then IsLinkedToCoolingSystem = True
                                End If
                            Next
                        End If

                        ' Only proposed-linked compressors reach the base lookup; the rest are
                        ' ignored by this pass.
                        If IsLinkedToCoolingSystem Then
                            'Check if new or cooling system change
                            TempBaseCompressor = mobjControllerTunnel.ModelBase.Equipments.Find(TempProposedCompressor.Name)
                            ' A leaf is added in this pass when the base model holds no
                            ' Compressor of the same name, or one that is not linked to this
                            ' cooling system.
                            Dim IsBaseLinkedToCoolingSystem As Boolean = False
                            ' When the base model has no equipment of this name, or it is not a
                            ' Compressor, IsBaseLinkedToCoolingSystem stays False and a leaf is
                            ' added.
                            If TypeOf TempBaseCompressor Is Compressor Then
                                Dim BaseCompressor As Compressor = DirectCast(TempBaseCompressor, Compressor)
                                'Check if the compressor point to the cooling system
                                If BaseCompressor.CompressorStage.ContainsKey(CType(CompressorStageType.Main, Integer)) AndAlso BaseCompressor.CompressorStage.Item(CompressorStageType.Main).CoolingSystemName = tempName Then
                                    IsBaseLinkedToCoolingSystem = True
                                ElseIf BaseCompressor.CompressorStage.ContainsKey(CType(CompressorStageType.Booster, Integer)) AndAlso BaseCompressor.CompressorStage.Item(CompressorStageType.Booster).CoolingSystemName = tempName Then
                                    IsBaseLinkedToCoolingSystem = True
                                Else
                                    For Each StageKey As Integer In BaseCompressor.CompressorStage.Keys
                                        If StageKey <> CompressorStageType.Booster And StageKey <> CompressorStageType.Main Then
                                            If BaseCompressor.CompressorStage.Item(StageKey).CoolingSystemName = tempName Then IsBaseLinkedToCoolingSystem = True
                                        End If
                                    Next
                                End If

                            End If

                            If Not IsBaseLinkedToCoolingSystem Then
                                'New reference add new compressor node
                                mainNode = New MeasureLineNode("Mass flow")
                                rootNode.Nodes.Add(mainNode)

                                'Create Leaf
                                mainNode.Topic = TempProposedCompressor.Name
                                mainNode.TopicLinked = True
                                mainNode.Unit = Unite
                                mainNode.UnitsList = UniteList
                                mainNode.DecimalPrecision = 2
                                ' For this leaf the base side is Decimal.MaxValue, because no base
                                ' compressor of this name feeds this cooling system.
                                mainNode.Base = New MassFlow(Decimal.MaxValue)
                                'Map Proposed Value
                                mainNode.Proposed = New MassFlow(TempProposedCompressor.CompressorResults.AirDelivery)
                            End If
                        End If
                    End If
                Next
            End If


            ' The root is returned even when no compressor matched, in which case its Nodes
            ' collection is empty.
            Return rootNode

        End Function

        'Oil System
        Private Function BuildCoolingSystem_InitialOilTemperatureLine(ByRef BaseEquip As CoolingSystem, ByRef ProposedEquip As CoolingSystem) As AbstractLineNode

            'Main Node
            Dim mainNode As MeasureLineNode
            ' Uses the same root-and-leaves layout as the air flow row, but a compressor counts as
            ' linked only through its StageOil stage; Main, Booster and other stages are not
            ' examined here.
            Dim rootNode As MeasureLineNode

            'Units
            Dim Unite As Temperature.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.HRP_InitialOilTemperature)
            Dim UniteList As List(Of Units.AUnit) = UnitUtil.GetUnitsList(Temperature.Unit.BaseUnit, 1)

            'Create Initial Oil temperature Summary Node per Cooling System and linked to Compressor

            rootNode = New MeasureLineNode("Temperature")

            ' Same rule as the air flow row: when both cooling systems are given, the proposed
            ' name wins and is matched in both models.
            Dim TempName As String = ""
            If BaseEquip IsNot Nothing Then
                TempName = BaseEquip.Name
            End If

            If ProposedEquip IsNot Nothing Then
                TempName = ProposedEquip.Name
            End If

            'Create one real Summary Node per base sample
            rootNode.Topic = ResourcesUtil.GetString(ResourcesString.COMP_Temperature)
            rootNode.Unit = Unite
            rootNode.UnitsList = UniteList
            rootNode.DecimalPrecision = 1

            ' The root reads InitialOilTemperature from the cooling systems, whereas each
            ' compressor leaf below reads that compressor's CompressorDischargeTemperature.
            If BaseEquip IsNot Nothing Then
                'Map Value
                rootNode.Base = New Temperature(BaseEquip.InitialOilTemperature)
            Else
                rootNode.Base = New Temperature(Decimal.MaxValue)
            End If


            If ProposedEquip IsNot Nothing Then
                'Map Value

                rootNode.Proposed = New Temperature(ProposedEquip.InitialOilTemperature)
            Else
                rootNode.Proposed = New Temperature(Decimal.MaxValue)
            End If


            ' The base pass runs only with a base cooling system, and adds one leaf per base
            ' compressor whose StageOil stage names TempName.
            If BaseEquip IsNot Nothing Then


                'Create a leaf node for every compressor that references the current sample name
                For Each TempEquip As BaseEquipment In mobjControllerTunnel.ModelBase.Equipments
                    If TypeOf TempEquip Is Compressor Then
                        Dim TempCompressor As Compressor = DirectCast(TempEquip, Compressor)
                        Dim TempProposedCompressor As BaseEquipment
                        Dim ReferenceFound As Boolean = False
                        ' The ContainsKey check guards the Item lookup below; a compressor without
                        ' a StageOil stage adds no leaf in this pass.
                        If TempCompressor.CompressorStage.ContainsKey(CType(CompressorStageType.StageOil, Integer)) Then
                            If TempCompressor.CompressorStage.Item(CompressorStageType.StageOil).CoolingSystemName = TempName Then

                                mainNode = New MeasureLineNode("Temperature")
                                rootNode.Nodes.Add(mainNode)

                                'Create Leaf
                                mainNode.Topic = TempCompressor.Name
                                mainNode.TopicLinked = True
                                mainNode.Unit = Unite
                                mainNode.UnitsList = UniteList
                                mainNode.DecimalPrecision = 1

                                'Map Base Value
                                mainNode.Base = New Temperature(TempCompressor.CompressorDischargeTemperature)

                                ' Unlike the air flow row, no proposed value is preset here.
                                ' ReferenceFound records whether the proposed namesake exists, is
                                ' a Compressor, and still has its StageOil stage on this cooling
                                ' system, and the fallback after this block depends on it.
                                If ProposedEquip IsNot Nothing Then
                                    'Map Proposed Value
                                    TempProposedCompressor = mobjControllerTunnel.ModelProposed.Equipments.Find(TempCompressor.Name)
                                    If TypeOf TempProposedCompressor Is Compressor Then

                                        Dim ProposedCompressor As Compressor = DirectCast(TempProposedCompressor, Compressor)
                                        If ProposedCompressor.CompressorStage.ContainsKey(CType(CompressorStageType.StageOil, Integer)) Then
                                            If ProposedCompressor.CompressorStage.Item(CompressorStageType.StageOil).CoolingSystemName = TempName Then
                                                mainNode.Proposed = New Temperature(ProposedCompressor.CompressorDischargeTemperature)

                                                ReferenceFound = True
                                            End If
                                        End If

                                    End If
                                End If

                                ' Any step above that fails leaves ReferenceFound False, and so
                                ' does a missing proposed cooling system. In those cases the
                                ' proposed side falls back to Decimal.MaxValue.
                                If Not ReferenceFound Then mainNode.Proposed = New Temperature(Decimal.MaxValue)

                            End If
                        End If
                    End If
                Next
            End If

            ' Adds a leaf only for a proposed compressor whose StageOil names TempName while the
            ' same-named base compressor's StageOil does not.
            If ProposedEquip IsNot Nothing Then
                'Check if there is new related compressor
                For Each TempProposedEquip As BaseEquipment In mobjControllerTunnel.ModelProposed.Equipments
                    If TypeOf TempProposedEquip Is Compressor Then
                        Dim TempProposedCompressor As Compressor = DirectCast(TempProposedEquip, Compressor)
                        Dim TempBaseCompressor As BaseEquipment
                        Dim ReferenceFound As Boolean = False
                        If TempProposedCompressor.CompressorStage.ContainsKey(CType(CompressorStageType.StageOil, Integer)) Then
                            If TempProposedCompressor.CompressorStage.Item(CompressorStageType.StageOil).CoolingSystemName = TempName Then
                                TempBaseCompressor = mobjControllerTunnel.ModelBase.Equipments.Find(TempProposedCompressor.Name)

                                ' Here ReferenceFound means the base namesake's StageOil already
                                ' points to this cooling system, so the compressor is treated as
                                ' covered and no leaf is added.
                                If TypeOf TempBaseCompressor Is Compressor Then

                                    Dim BaseCompressor As Compressor = DirectCast(TempBaseCompressor, Compressor)
                                    If BaseCompressor.CompressorStage.ContainsKey(CType(CompressorStageType.StageOil, Integer)) Then
                                        If BaseCompressor.CompressorStage.Item(CompressorStageType.StageOil).CoolingSystemName = TempName Then ReferenceFound = True
                                    End If
                                End If

                                If Not ReferenceFound Then
                                    'New reference add new compressor node

                                    mainNode = New MeasureLineNode("Temperature")
                                    rootNode.Nodes.Add(mainNode)

                                    'Create Leaf
                                    mainNode.Topic = TempProposedCompressor.Name
                                    mainNode.TopicLinked = True
                                    mainNode.Unit = Unite
                                    mainNode.UnitsList = UniteList
                                    mainNode.DecimalPrecision = 1

                                    ' The base side is Decimal.MaxValue, since the base model has
                                    ' no compressor of this name whose StageOil feeds this cooling
                                    ' system.
                                    mainNode.Base = New Temperature(Decimal.MaxValue)

                                    'Map Proposed Value
                                    mainNode.Proposed = New Temperature(TempProposedCompressor.CompressorDischargeTemperature)
                                End If


                            End If
                        End If
                    End If
                Next
            End If

            ' The root is returned even when it has no leaves.
            Return rootNode

        End Function

        'Oil System
        Private Function BuildCoolingSystem_OilReturnTemperatureLine(ByRef BaseEquip As CoolingSystem, ByRef ProposedEquip As CoolingSystem) As AbstractLineNode

            'Main Node
            Dim mainNode As MeasureLineNode
            ' Follows the initial oil temperature function step for step, including StageOil-only
            ' linking. The difference is the value read: the root reads OilReturnTemperature from
            ' each cooling system, and each leaf reads OilReturnTemperature from its compressor.
            Dim rootNode As MeasureLineNode


            'Units
            Dim Unite As Temperature.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.HRP_OilReturnTemperature)
            Dim UniteList As List(Of Units.AUnit) = UnitUtil.GetUnitsList(Temperature.Unit.BaseUnit, 1)

            'Create OIl_Return temperature Summary Node per Cooling System and linked to Compressor

            rootNode = New MeasureLineNode("Temperature")

            ' The proposed cooling system's name overrides the base one when both exist, and is
            ' compared against compressors in both models.
            Dim TempName As String = ""
            If BaseEquip IsNot Nothing Then
                TempName = BaseEquip.Name
            End If

            If ProposedEquip IsNot Nothing Then
                TempName = ProposedEquip.Name
            End If

            'Create one real Summary Node per base sample
            rootNode.Topic = ResourcesUtil.GetString(ResourcesString.COMP_OilReturnTemperature)
            rootNode.Unit = Unite
            rootNode.UnitsList = UniteList
            rootNode.DecimalPrecision = 1

            ' Without a base cooling system the root's base side becomes Decimal.MaxValue and the
            ' base pass below is skipped.
            If BaseEquip IsNot Nothing Then
                'Map Value
                rootNode.Base = New Temperature(BaseEquip.OilReturnTemperature)
            Else
                rootNode.Base = New Temperature(Decimal.MaxValue)
            End If

            If ProposedEquip IsNot Nothing Then
                'Map Value
                rootNode.Proposed = New Temperature(ProposedEquip.OilReturnTemperature)
            Else
                rootNode.Proposed = New Temperature(Decimal.MaxValue)
            End If


            ' The base pass walks base-model equipment in order and adds one leaf per compressor
            ' whose StageOil stage names TempName.
            If BaseEquip IsNot Nothing Then


                'Create a leaf node for every compressor that references the current sample name
                For Each TempEquip As BaseEquipment In mobjControllerTunnel.ModelBase.Equipments
                    If TypeOf TempEquip Is Compressor Then
                        Dim TempCompressor As Compressor = DirectCast(TempEquip, Compressor)
                        Dim TempProposedCompressor As BaseEquipment
                        Dim ReferenceFound As Boolean = False
                        ' The key check guards the Item lookup; compressors lacking StageOil are
                        ' passed over.
                        If TempCompressor.CompressorStage.ContainsKey(CType(CompressorStageType.StageOil, Integer)) Then
                            If TempCompressor.CompressorStage.Item(CompressorStageType.StageOil).CoolingSystemName = TempName Then

                                mainNode = New MeasureLineNode("Temperature")
                                rootNode.Nodes.Add(mainNode)

                                'Create Leaf
                                mainNode.Topic = TempCompressor.Name
                                mainNode.TopicLinked = True
                                mainNode.Unit = Unite
                                mainNode.UnitsList = UniteList
                                mainNode.DecimalPrecision = 1

                                'Map Base Value
                                mainNode.Base = New Temperature(TempCompressor.OilReturnTemperature)

                                ' The proposed value is taken only when the same-named proposed
                                ' compressor's StageOil still names TempName, and ReferenceFound
                                ' carries that outcome to the fallback below.
                                If ProposedEquip IsNot Nothing Then
                                    'Map Proposed Value
                                    TempProposedCompressor = mobjControllerTunnel.ModelProposed.Equipments.Find(TempCompressor.Name)
                                    If TypeOf TempProposedCompressor Is Compressor Then

                                        Dim ProposedCompressor As Compressor = DirectCast(TempProposedCompressor, Compressor)
                                        If ProposedCompressor.CompressorStage.ContainsKey(CType(CompressorStageType.StageOil, Integer)) Then
                                            If ProposedCompressor.CompressorStage.Item(CompressorStageType.StageOil).CoolingSystemName = TempName Then
                                                mainNode.Proposed = New Temperature(ProposedCompressor.OilReturnTemperature)
                                                ReferenceFound = True
                                            End If
                                        End If

                                    End If
                                End If

                                ' A missing proposed side, a missing namesake, or a namesake
                                ' linked elsewhere leaves the proposed side at Decimal.MaxValue.
                                If Not ReferenceFound Then mainNode.Proposed = New Temperature(Decimal.MaxValue)

                            End If
                        End If
                    End If
                Next
            End If

            ' Adds leaves only for compressors whose StageOil link to this cooling system is found
            ' in the proposed model but not in the base model.
            If ProposedEquip IsNot Nothing Then
                'Check if there is new related compressor
                For Each TempProposedEquip As BaseEquipment In mobjControllerTunnel.ModelProposed.Equipments
                    If TypeOf TempProposedEquip Is Compressor Then
                        Dim TempProposedCompressor As Compressor = DirectCast(TempProposedEquip, Compressor)
                        Dim TempBaseCompressor As BaseEquipment
                        Dim ReferenceFound As Boolean = False
                        If TempProposedCompressor.CompressorStage.ContainsKey(CType(CompressorStageType.StageOil, Integer)) Then
                            If TempProposedCompressor.CompressorStage.Item(CompressorStageType.StageOil).CoolingSystemName = TempName Then
                                TempBaseCompressor = mobjControllerTunnel.ModelBase.Equipments.Find(TempProposedCompressor.Name)

                                If TypeOf TempBaseCompressor Is Compressor Then

                                    Dim BaseCompressor As Compressor = DirectCast(TempBaseCompressor, Compressor)
                                    If BaseCompressor.CompressorStage.ContainsKey(CType(CompressorStageType.StageOil, Integer)) Then
                                        ' A base namesake whose StageOil already names TempName
                                        ' marks the compressor as covered, so no second leaf is
                                        ' created for it.
                                        If BaseCompressor.CompressorStage.Item(CompressorStageType.StageOil).CoolingSystemName = TempName Then ReferenceFound = True
                                    End If

                                End If

                                ' Only compressors newly linked in the proposed model reach this
                                ' branch and get a leaf.
                                If Not ReferenceFound Then
                                    'New reference add new compressor node

                                    mainNode = New MeasureLineNode("Temperature")
                                    rootNode.Nodes.Add(mainNode)

                                    'Create Leaf
                                    mainNode.Topic = TempProposedCompressor.Name
                                    mainNode.TopicLinked = True
                                    mainNode.Unit = Unite
                                    mainNode.UnitsList = UniteList
                                    mainNode.DecimalPrecision = 1

                                    ' The base side is Decimal.MaxValue, because no base
                                    ' compressor of this name returns oil to this cooling system.
                                    mainNode.Base = New Temperature(Decimal.MaxValue)

                                    'Map Proposed Value
                                    mainNode.Proposed = New Temperature(TempProposedCompressor.OilReturnTemperature)

                                End If
                            End If
                        End If
                    End If
                Next
            End If

            ' The root is returned whether or not any compressor leaf was attached.
            Return rootNode

        End Function


#End Region

    End Class

End Namespace
