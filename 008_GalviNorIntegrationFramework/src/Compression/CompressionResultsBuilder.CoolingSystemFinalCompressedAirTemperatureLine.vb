' Builds a tree of result rows that compares one cooling system's compressed-air temperatures
' between the base model and the proposed model. The root row holds the system's final air
' temperature and has two child groups, intercooler and aftercooler, each filled with one row per
' compressor or centralized aftercooler tied to this cooling system by name. Each kind of
' equipment gets two passes: the base pass pairs every base item with the same-named proposed
' item, and the proposed pass adds only proposed items that have no matching base item, so no name
' appears twice. A side with no value is filled with Decimal.MaxValue.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.Compression
Imports GalviNor.Units
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl

Namespace Compression
    Partial Public Class CompressionResultsBuilder
        Inherits AResultsBuilder

        ''' <summary>
        ''' Returns the root row; all other rows are reached through its Nodes. Either argument may
        ''' be Nothing, and that side's values then become Decimal.MaxValue, while the equipment
        ''' loops for that side are skipped entirely.
        ''' </summary>
        Private Function BuildCoolingSystem_FinalCompressedAirTemperatureLine(ByRef BaseEquip As CoolingSystem,
                                                                              ByRef ProposedEquip As CoolingSystem) As AbstractLineNode

            Dim FinalCompressedAirTemperature_PL As MeasureLineNode
            Dim FinalCompressedAirTemperatureInIntercooler_PL As MeasureLineNode
            ' One variable is reused for every per-equipment row, including the rows placed under
            ' the aftercooler group. Each New replaces it only after the previous row has been
            ' added to its parent, so the reuse loses nothing.
            Dim CompressorAirTemperatureAfterIntercoolers_PL As MeasureLineNode
            Dim FinalCompressedAirTemperatureInAftercooler_PL As MeasureLineNode

            Dim MeasuredTemperaute_Unit As Units.Temperature.Unit
            Dim TemperaureUnitsList As List(Of AUnit)

            ' All rows share this one unit and the same units list, so the whole tree shows
            ' temperatures in a single unit.
            MeasuredTemperaute_Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.HRP_FinalCompressedAirTemperature)
            TemperaureUnitsList = UnitUtil.GetUnitsList(Temperature.Unit.BaseUnit, 1)

            FinalCompressedAirTemperature_PL = New MeasureLineNode("Temperature")
            ' This name is the key compared against CoolingSystemName in every loop below. If both
            ' sides exist the proposed name wins, so with base "CS-A" and proposed "CS-B" both
            ' models are searched for "CS-B". If both are Nothing no loop runs, so the empty
            ' default is never compared.
            Dim sCoolingSystem As String = ""
            If BaseEquip IsNot Nothing Then sCoolingSystem = BaseEquip.Name
            If ProposedEquip IsNot Nothing Then sCoolingSystem = ProposedEquip.Name

            FinalCompressedAirTemperature_PL.Topic = ResourcesUtil.GetString(ResourcesString.temperature)
            FinalCompressedAirTemperature_PL.Unit = MeasuredTemperaute_Unit
            FinalCompressedAirTemperature_PL.UnitsList = TemperaureUnitsList
            FinalCompressedAirTemperature_PL.DecimalPrecision = 1
            ' Base and Proposed are each set on every summary row, with Decimal.MaxValue standing
            ' in for a missing side. The same pattern repeats for the intercooler and aftercooler
            ' summary rows.
            If BaseEquip IsNot Nothing Then
                FinalCompressedAirTemperature_PL.Base = New Units.Temperature(BaseEquip.FinalAirTemperature)
            Else
                FinalCompressedAirTemperature_PL.Base = New Units.Temperature(Decimal.MaxValue)
            End If
            If ProposedEquip IsNot Nothing Then
                FinalCompressedAirTemperature_PL.Proposed = New Units.Temperature(ProposedEquip.FinalAirTemperature)
            Else
                FinalCompressedAirTemperature_PL.Proposed = New Units.Temperature(Decimal.MaxValue)
            End If

            ' final compressed air temperature in intercooler
            FinalCompressedAirTemperatureInIntercooler_PL = New MeasureLineNode("Temperature")
            ' The intercooler group is added before the aftercooler group at the later Add, which
            ' fixes their order in the root's Nodes.
            FinalCompressedAirTemperature_PL.Nodes.Add(FinalCompressedAirTemperatureInIntercooler_PL)
            FinalCompressedAirTemperatureInIntercooler_PL.Topic = ResourcesUtil.GetString(ResourcesString.IntercoolerCompressedAirTemperature)
            FinalCompressedAirTemperatureInIntercooler_PL.Unit = MeasuredTemperaute_Unit
            FinalCompressedAirTemperatureInIntercooler_PL.UnitsList = TemperaureUnitsList
            FinalCompressedAirTemperatureInIntercooler_PL.DecimalPrecision = 1
            If BaseEquip IsNot Nothing Then
                FinalCompressedAirTemperatureInIntercooler_PL.Base = New Units.Temperature(BaseEquip.FinalAirTemperatureInIntercooler)
            Else
                FinalCompressedAirTemperatureInIntercooler_PL.Base = New Units.Temperature(Decimal.MaxValue)
            End If
            If ProposedEquip IsNot Nothing Then
                FinalCompressedAirTemperatureInIntercooler_PL.Proposed = New Units.Temperature(ProposedEquip.FinalAirTemperatureInIntercooler)
            Else
                FinalCompressedAirTemperatureInIntercooler_PL.Proposed = New Units.Temperature(Decimal.MaxValue)
            End If

            ' compressor air temperature after intercooler
            ' measure
            If BaseEquip IsNot Nothing Then
                ' Base pass for intercoolers. Every compressor in the base model is checked, and a
                ' row is added when one of its stages is on this cooling system.
                For Each air_comp As BaseEquipment In mobjControllerTunnel.ModelBase.Equipments
                    If TypeOf air_comp Is Compressor Then
                        Dim basecompressor As Compressor = CType(air_comp, Compressor)
                        Dim IsProposedExisting As Boolean = False
                        ' Keys -2 and -1 are skipped, and every other key is treated as an
                        ' intercooler stage. The proposed-side loops below skip the same two keys,
                        ' so both sides judge a match by the same set of stages.
                        For Each stageId As Integer In basecompressor.CompressorStage.Keys
                            If Not stageId = -2 And Not stageId = -1 Then
                                If basecompressor.CompressorStage(stageId).CoolingSystemName = sCoolingSystem Then
                                    CompressorAirTemperatureAfterIntercoolers_PL = New MeasureLineNode("Temperature")
                                    FinalCompressedAirTemperatureInIntercooler_PL.Nodes.Add(CompressorAirTemperatureAfterIntercoolers_PL)
                                    ' The resource text is appended directly after the compressor
                                    ' name, with no separator added here.
                                    CompressorAirTemperatureAfterIntercoolers_PL.Topic = basecompressor.Name & ResourcesUtil.GetString(ResourcesString.CompressorAirTemperatureAfterIntercoolers)
                                    CompressorAirTemperatureAfterIntercoolers_PL.TopicLinked = True
                                    CompressorAirTemperatureAfterIntercoolers_PL.Unit = MeasuredTemperaute_Unit
                                    CompressorAirTemperatureAfterIntercoolers_PL.UnitsList = TemperaureUnitsList
                                    CompressorAirTemperatureAfterIntercoolers_PL.DecimalPrecision = 1
                                    CompressorAirTemperatureAfterIntercoolers_PL.Base = New Units.Temperature(basecompressor.TemperatureAfterIntercoolers)
                                    If ProposedEquip IsNot Nothing Then
                                        ' The proposed compressor is found by name. TryCast yields
                                        ' Nothing if the found item is not a Compressor, and
                                        ' TypeOf Nothing Is Compressor is False, so the next check
                                        ' guards both cases.
                                        Dim proposedcompressor As Compressor = TryCast(mobjControllerTunnel.ModelProposed.Equipments.Find(basecompressor.Name), Compressor)
                                        If TypeOf proposedcompressor Is Compressor Then
                                            ' The proposed compressor matches if any of its
                                            ' intercooler stages uses this cooling system.
                                            For Each propStgID As Integer In proposedcompressor.CompressorStage.Keys
                                                If Not propStgID = -2 And Not propStgID = -1 Then
                                                    If proposedcompressor.CompressorStage(propStgID).CoolingSystemName = sCoolingSystem Then
                                                        IsProposedExisting = True
                                                    End If
                                                End If
                                            Next
                                            ' Proposed is set here only on a match; the check
                                            ' after this block supplies Decimal.MaxValue
                                            ' otherwise.
                                            If IsProposedExisting Then CompressorAirTemperatureAfterIntercoolers_PL.Proposed = New Units.Temperature(proposedcompressor.TemperatureAfterIntercoolers)
                                        End If
                                    End If
                                    ' This covers every way the proposed side can fail to match:
                                    ' no proposed system, no compressor with that name, or no
                                    ' intercooler stage on this cooling system.
                                    If Not IsProposedExisting Then CompressorAirTemperatureAfterIntercoolers_PL.Proposed = New Units.Temperature(Decimal.MaxValue)
                                    ' This gives one line per compressor even if several stages
                                    ' use this cooling system. The proposed compressor is matched
                                    ' on any of its stages on this cooling system.
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                Next
            End If
            ' proposed
            If ProposedEquip IsNot Nothing Then
                ' Proposed pass for intercoolers. It adds rows only for compressors the base pass
                ' could not have shown. Example: "C1" exists in both models with an intercooler
                ' stage on this system, so it already has a row and is skipped here. "C2" exists
                ' only in the proposed model, so it gets a row with an empty base side.
                For Each air_comp As BaseEquipment In mobjControllerTunnel.ModelProposed.Equipments
                    Dim proposedcompressor As Compressor
                    If TypeOf (air_comp) Is Compressor Then
                        proposedcompressor = CType(air_comp, Compressor)
                        Dim IsbaseExisting As Boolean = False
                        ' If the base counterpart exists, no row is added and the loop goes on
                        ' through the remaining stages. Each later matching stage repeats the same
                        ' base lookup with the same result, so still no row is added.
                        For Each StgID As Integer In proposedcompressor.CompressorStage.Keys
                            If Not StgID = -2 And Not StgID = -1 Then
                                If proposedcompressor.CompressorStage(StgID).CoolingSystemName = sCoolingSystem Then
                                    ' With no base cooling system the base pass never ran, so
                                    ' IsbaseExisting stays False and every matching proposed
                                    ' compressor gets its own row here.
                                    If BaseEquip IsNot Nothing Then
                                        Dim basecompressor As Compressor = TryCast(mobjControllerTunnel.ModelBase.Equipments.Find(proposedcompressor.Name), Compressor)
                                        If TypeOf basecompressor Is Compressor Then
                                            For Each baseStgID As Integer In basecompressor.CompressorStage.Keys
                                                If Not baseStgID = -2 And Not baseStgID = -1 Then
                                                    ' The base compressor counts as existing if any of
                                                    ' its stages, other than -2 and -1, is on this
                                                    ' cooling system. This mirrors the proposed-side
                                                    ' test in the base pass.
                                                    If basecompressor.CompressorStage(baseStgID).CoolingSystemName = sCoolingSystem Then
                                                        IsbaseExisting = True
                                                    End If
                                                End If
                                            Next
                                        End If
                                    End If
                                    If Not IsbaseExisting Then
                                        CompressorAirTemperatureAfterIntercoolers_PL = New MeasureLineNode("Temperature")
                                        FinalCompressedAirTemperatureInIntercooler_PL.Nodes.Add(CompressorAirTemperatureAfterIntercoolers_PL)
                                        CompressorAirTemperatureAfterIntercoolers_PL.Topic = proposedcompressor.Name & ResourcesUtil.GetString(ResourcesString.CompressorAirTemperatureAfterIntercoolers)
                                        CompressorAirTemperatureAfterIntercoolers_PL.TopicLinked = True
                                        CompressorAirTemperatureAfterIntercoolers_PL.Unit = MeasuredTemperaute_Unit
                                        CompressorAirTemperatureAfterIntercoolers_PL.UnitsList = TemperaureUnitsList
                                        CompressorAirTemperatureAfterIntercoolers_PL.DecimalPrecision = 1
                                        ' There is no base counterpart on this cooling system, so
                                        ' the base side gets Decimal.MaxValue.
                                        CompressorAirTemperatureAfterIntercoolers_PL.Base = New Units.Temperature(Decimal.MaxValue)
                                        CompressorAirTemperatureAfterIntercoolers_PL.Proposed = New Units.Temperature(proposedcompressor.TemperatureAfterIntercoolers)
                                        ' Exit For stops after the first matching stage, so each
                                        ' proposed-only compressor gets one row.
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
            End If

            ' final compressed air temperature in aftercooler
            FinalCompressedAirTemperatureInAftercooler_PL = New MeasureLineNode("Temperature")
            ' The aftercooler group is the second child of the root. It receives the compressor
            ' aftercooler rows and then the centralized aftercooler rows, in that order.
            FinalCompressedAirTemperature_PL.Nodes.Add(FinalCompressedAirTemperatureInAftercooler_PL)
            FinalCompressedAirTemperatureInAftercooler_PL.Topic = ResourcesUtil.GetString(ResourcesString.AftercoolerCompressedAirTemperature)
            FinalCompressedAirTemperatureInAftercooler_PL.Unit = MeasuredTemperaute_Unit
            FinalCompressedAirTemperatureInAftercooler_PL.UnitsList = TemperaureUnitsList
            FinalCompressedAirTemperatureInAftercooler_PL.DecimalPrecision = 1
            If BaseEquip IsNot Nothing Then
                FinalCompressedAirTemperatureInAftercooler_PL.Base = New Units.Temperature(BaseEquip.FinalAirTemperatureInAftercooler)
            Else
                FinalCompressedAirTemperatureInAftercooler_PL.Base = New Units.Temperature(Decimal.MaxValue)
            End If
            If ProposedEquip IsNot Nothing Then
                FinalCompressedAirTemperatureInAftercooler_PL.Proposed = New Units.Temperature(ProposedEquip.FinalAirTemperatureInAftercooler)
            Else
                FinalCompressedAirTemperatureInAftercooler_PL.Proposed = New Units.Temperature(Decimal.MaxValue)
            End If
            ' compressor air temperature after aftercooler
            ' measure
            If BaseEquip IsNot Nothing Then
                ' Base pass for compressor aftercoolers. Unlike the intercooler pass, only the
                ' single stage keyed by AFTERCOOLER_INDEX is checked, so no Exit For is needed to
                ' keep one row per compressor.
                For Each air_comp As BaseEquipment In mobjControllerTunnel.ModelBase.Equipments
                    Dim basecompressor As Compressor
                    If TypeOf (air_comp) Is Compressor Then
                        basecompressor = CType(air_comp, Compressor)
                        Dim IsProposedExisting As Boolean = False
                        If basecompressor.CompressorStage(AFTERCOOLER_INDEX).CoolingSystemName = sCoolingSystem Then
                            CompressorAirTemperatureAfterIntercoolers_PL = New MeasureLineNode("Temperature")
                            FinalCompressedAirTemperatureInAftercooler_PL.Nodes.Add(CompressorAirTemperatureAfterIntercoolers_PL)
                            ' These rows carry only the compressor name. The intercooler rows add
                            ' resource text after the name.
                            CompressorAirTemperatureAfterIntercoolers_PL.Topic = basecompressor.Name
                            CompressorAirTemperatureAfterIntercoolers_PL.TopicLinked = True
                            CompressorAirTemperatureAfterIntercoolers_PL.Unit = MeasuredTemperaute_Unit
                            CompressorAirTemperatureAfterIntercoolers_PL.UnitsList = TemperaureUnitsList
                            CompressorAirTemperatureAfterIntercoolers_PL.DecimalPrecision = 1
                            ' The base value comes from TemperatureAfterAftercooler, not the
                            ' intercooler temperature, even though the row variable keeps the
                            ' intercooler name.
                            CompressorAirTemperatureAfterIntercoolers_PL.Base = New Units.Temperature(basecompressor.TemperatureAfterAftercooler)
                            If ProposedEquip IsNot Nothing Then
                                ' A proposed match needs a same-named Compressor whose aftercooler
                                ' stage is on this same cooling system. A same-named compressor
                                ' whose aftercooler is on another system counts as no match.
                                Dim proposedcompressor As Compressor = TryCast(mobjControllerTunnel.ModelProposed.Equipments.Find(basecompressor.Name), Compressor)
                                If TypeOf proposedcompressor Is Compressor Then
                                    If proposedcompressor.CompressorStage(AFTERCOOLER_INDEX).CoolingSystemName = sCoolingSystem Then
                                        CompressorAirTemperatureAfterIntercoolers_PL.Proposed = New Units.Temperature(proposedcompressor.TemperatureAfterAftercooler)
                                        IsProposedExisting = True
                                    End If
                                End If
                            End If
                            ' This fills the proposed side in all three failure cases: no proposed
                            ' system, no same-named compressor, or an aftercooler on another
                            ' system.
                            If Not IsProposedExisting Then CompressorAirTemperatureAfterIntercoolers_PL.Proposed = New Units.Temperature(Decimal.MaxValue)
                        End If
                    End If
                Next
            End If
            ' proposed
            If ProposedEquip IsNot Nothing Then
                ' Proposed pass for compressor aftercoolers. A row is added only when the
                ' same-named base compressor is missing or its aftercooler stage is on another
                ' system. These are exactly the cases the base pass did not cover.
                For Each air_comp As BaseEquipment In mobjControllerTunnel.ModelProposed.Equipments
                    Dim proposedcompressor As Compressor
                    If TypeOf (air_comp) Is Compressor Then
                        proposedcompressor = CType(air_comp, Compressor)
                        Dim IsBaseExisting As Boolean = False
                        If proposedcompressor.CompressorStage(AFTERCOOLER_INDEX).CoolingSystemName = sCoolingSystem Then
                            ' Unlike the intercooler proposed pass, this lookup is not guarded by
                            ' BaseEquip. Because BaseEquip is ignored here, a same-named base
                            ' compressor on this system name still suppresses the row even when
                            ' BaseEquip is Nothing.
                            Dim basecompressor As Compressor = TryCast(mobjControllerTunnel.ModelBase.Equipments.Find(proposedcompressor.Name), Compressor)
                            If TypeOf basecompressor Is Compressor Then
                                If basecompressor.CompressorStage(AFTERCOOLER_INDEX).CoolingSystemName = sCoolingSystem Then
                                    IsBaseExisting = True
                                End If
                            End If
                            If Not IsBaseExisting Then
                                CompressorAirTemperatureAfterIntercoolers_PL = New MeasureLineNode("Temperature")
                                FinalCompressedAirTemperatureInAftercooler_PL.Nodes.Add(CompressorAirTemperatureAfterIntercoolers_PL)
                                CompressorAirTemperatureAfterIntercoolers_PL.Topic = proposedcompressor.Name
                                CompressorAirTemperatureAfterIntercoolers_PL.TopicLinked = True
                                CompressorAirTemperatureAfterIntercoolers_PL.Unit = MeasuredTemperaute_Unit
                                CompressorAirTemperatureAfterIntercoolers_PL.UnitsList = TemperaureUnitsList
                                CompressorAirTemperatureAfterIntercoolers_PL.DecimalPrecision = 1
                                ' The row exists only because there is no base counterpart, so the
                                ' base side gets Decimal.MaxValue.
                                CompressorAirTemperatureAfterIntercoolers_PL.Base = New Units.Temperature(Decimal.MaxValue)
                                CompressorAirTemperatureAfterIntercoolers_PL.Proposed = New Units.Temperature(proposedcompressor.TemperatureAfterAftercooler)
                            End If
                        End If
                    End If
                Next
            End If

            ' final compressed air temperature in centralized aftercooler
            If BaseEquip IsNot Nothing Then
                ' Base pass for centralized aftercoolers. These are standalone equipment items
                ' matched through their own CoolingSystemName rather than through a stage. Their
                ' rows go after the compressor aftercooler rows in the same group.
                For Each cen_intc As BaseEquipment In mobjControllerTunnel.ModelBase.Equipments
                    If TypeOf cen_intc Is CentralizedAftercooler Then
                        ' TypeOf has already been checked, so this TryCast always succeeds.
                        Dim basecomp As CentralizedAftercooler = TryCast(cen_intc, CentralizedAftercooler)
                        Dim IsProposedExisting As Boolean = False
                        If basecomp.CoolingSystemName = sCoolingSystem Then
                            CompressorAirTemperatureAfterIntercoolers_PL = New MeasureLineNode("Temperature")
                            FinalCompressedAirTemperatureInAftercooler_PL.Nodes.Add(CompressorAirTemperatureAfterIntercoolers_PL)
                            CompressorAirTemperatureAfterIntercoolers_PL.Topic = basecomp.Name
                            CompressorAirTemperatureAfterIntercoolers_PL.TopicLinked = True
                            CompressorAirTemperatureAfterIntercoolers_PL.Unit = MeasuredTemperaute_Unit
                            CompressorAirTemperatureAfterIntercoolers_PL.UnitsList = TemperaureUnitsList
                            CompressorAirTemperatureAfterIntercoolers_PL.DecimalPrecision = 1
                            ' The base value is the centralized aftercooler's outlet temperature,
                            ' ToutCentralizedAftercooler.
                            CompressorAirTemperatureAfterIntercoolers_PL.Base = New Units.Temperature(basecomp.ToutCentralizedAftercooler)
                            If ProposedEquip IsNot Nothing Then
                                ' The proposed side is found by the same name and must also be a
                                ' CentralizedAftercooler on this cooling system. Otherwise the
                                ' check after this block sets Decimal.MaxValue.
                                Dim proposedcom As CentralizedAftercooler = TryCast(mobjControllerTunnel.ModelProposed.Equipments.Find(basecomp.Name), CentralizedAftercooler)
                                If TypeOf proposedcom Is CentralizedAftercooler Then
                                    If proposedcom.CoolingSystemName = sCoolingSystem Then
                                        CompressorAirTemperatureAfterIntercoolers_PL.Proposed = New Units.Temperature(proposedcom.ToutCentralizedAftercooler)
                                        IsProposedExisting = True
                                    End If
                                End If
                            End If
                            If Not IsProposedExisting Then CompressorAirTemperatureAfterIntercoolers_PL.Proposed = New Units.Temperature(Decimal.MaxValue)
                        End If
                    End If
                Next
            End If
            ' proposed
            If ProposedEquip IsNot Nothing Then
                ' Proposed pass for centralized aftercoolers, following the same skip-if-paired
                ' rule as the compressor passes. As in the aftercooler compressor pass, the base
                ' lookup is not guarded by BaseEquip.
                For Each comp_cen_intc As BaseEquipment In mobjControllerTunnel.ModelProposed.Equipments
                    If TypeOf comp_cen_intc Is CentralizedAftercooler Then
                        Dim proposedcompressor As CentralizedAftercooler = TryCast(comp_cen_intc, CentralizedAftercooler)
                        Dim IsBaseExisting As Boolean = False
                        If proposedcompressor.CoolingSystemName = sCoolingSystem Then
                            Dim basecompressor As CentralizedAftercooler = TryCast(mobjControllerTunnel.ModelBase.Equipments.Find(proposedcompressor.Name), CentralizedAftercooler)
                            If TypeOf basecompressor Is CentralizedAftercooler Then
                                ' A match needs the same name, the CentralizedAftercooler type and
                                ' the same cooling system name, which are the conditions the base
                                ' pass used to pair the two.
                                If basecompressor.CoolingSystemName = sCoolingSystem Then IsBaseExisting = True
                            End If
                            If Not IsBaseExisting Then
                                CompressorAirTemperatureAfterIntercoolers_PL = New MeasureLineNode("Temperature")
                                FinalCompressedAirTemperatureInAftercooler_PL.Nodes.Add(CompressorAirTemperatureAfterIntercoolers_PL)
                                CompressorAirTemperatureAfterIntercoolers_PL.Topic = proposedcompressor.Name
                                CompressorAirTemperatureAfterIntercoolers_PL.TopicLinked = True
                                CompressorAirTemperatureAfterIntercoolers_PL.Unit = MeasuredTemperaute_Unit
                                CompressorAirTemperatureAfterIntercoolers_PL.UnitsList = TemperaureUnitsList
                                CompressorAirTemperatureAfterIntercoolers_PL.DecimalPrecision = 1
                                ' The base side gets Decimal.MaxValue because this item has no
                                ' base counterpart on this cooling system.
                                CompressorAirTemperatureAfterIntercoolers_PL.Base = New Units.Temperature(Decimal.MaxValue)
                                CompressorAirTemperatureAfterIntercoolers_PL.Proposed = New Units.Temperature(proposedcompressor.ToutCentralizedAftercooler)
                            End If
                        End If
                    End If
                Next
            End If

            ' The root row carries the summary values and owns both groups. The per-equipment rows
            ' are reachable only through those groups' Nodes.
            Return FinalCompressedAirTemperature_PL
        End Function

    End Class
End Namespace
