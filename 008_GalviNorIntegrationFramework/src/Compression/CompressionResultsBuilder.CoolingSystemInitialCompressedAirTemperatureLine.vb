' Builds a three-level result tree that compares the base and proposed models' initial
' compressed-air temperatures for one cooling system. The top node holds the system-level value.
' It has two children, the intercooler and the aftercooler nodes. Each child gets one row per
' compressor stage or centralized aftercooler that the cooling system serves, matched by equipment
' name across the two models. Every group of rows is filled in two passes: base-model equipment
' first, paired with proposed values where possible, then equipment found only in the proposed
' model. Decimal.MaxValue fills whichever side has nothing. The method reads mobjUnitManager,
' mobjControllerTunnel and AFTERCOOLER_INDEX from the rest of the partial class.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.LanguageResources

Namespace Compression
    Partial Public Class CompressionResultsBuilder
        Inherits AResultsBuilder

        ''' <summary>
        ''' Either argument may be Nothing when the cooling system exists in only one model; the
        ''' matching side of every row then gets Decimal.MaxValue. Neither argument is reassigned
        ''' despite ByRef.
        ''' </summary>
        Private Function BuildCoolingSystem_InitialCompressedAirTemperatureLine(ByRef BaseEquip As CoolingSystem,
                                                                                ByRef ProposedEquip As CoolingSystem) As AbstractLineNode

            ' One unit and one units list are fetched once and shared by every node created below,
            ' so all rows display and convert alike.
            Dim unit As Units.Temperature.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.COOLINGSYSTEM, 31)
            Dim unitslist As List(Of Units.AUnit) = Units.UnitUtil.GetUnitsList(unit.BaseUnit, 1)

            Dim temperatureline As MeasureLineNode
            Dim vLines As MeasureLineNode
            Dim vline2 As MeasureLineNode

            temperatureline = New MeasureLineNode("Temperature")
            ' When both models have the system, the proposed name overwrites the base name. This
            ' single name is the key every stage and centralized aftercooler is matched against,
            ' in both models.
            Dim coolingSystemName As String = ""
            If BaseEquip IsNot Nothing Then
                coolingSystemName = BaseEquip.Name
            End If
            If ProposedEquip IsNot Nothing Then
                coolingSystemName = ProposedEquip.Name
            End If

            temperatureline.Topic = ResourcesUtil.GetString(3092, LanguageSelection.Current)

            temperatureline.Unit = unit
            temperatureline.UnitsList = unitslist
            temperatureline.DecimalPrecision = 1

            ' Each side is filled independently, so a system present in only one model still
            ' produces a line with the other side set to Decimal.MaxValue.
            If BaseEquip IsNot Nothing Then
                temperatureline.Base = New Units.Temperature(BaseEquip.InitialAirTemperature)
            Else
                temperatureline.Base = New Units.Temperature(Decimal.MaxValue)
            End If
            If ProposedEquip IsNot Nothing Then
                temperatureline.Proposed = New Units.Temperature(ProposedEquip.InitialAirTemperature)
            Else
                temperatureline.Proposed = New Units.Temperature(Decimal.MaxValue)
            End If

            'Intercooler
            vLines = New MeasureLineNode("Temperature")
            ' The intercooler node is attached to the top node here; its per-stage rows are added
            ' to it by the two compressor passes that follow.
            temperatureline.Nodes.Add(vLines)
            vLines.Topic = ResourcesUtil.GetString(987, LanguageSelection.Current)

            vLines.Unit = unit
            vLines.UnitsList = unitslist
            vLines.DecimalPrecision = 1

            If BaseEquip IsNot Nothing Then
                vLines.Base = New Units.Temperature(BaseEquip.InitialAirTemperatureInIntercooler)
            Else
                vLines.Base = New Units.Temperature(Decimal.MaxValue)
            End If
            If ProposedEquip IsNot Nothing Then
                vLines.Proposed = New Units.Temperature(ProposedEquip.InitialAirTemperatureInIntercooler)
            Else
                vLines.Proposed = New Units.Temperature(Decimal.MaxValue)
            End If

            ' First intercooler pass: walks every compressor in the base model and adds a row for
            ' each of its stages cooled by this system, looking up a proposed value for the same
            ' compressor and stage.
            If BaseEquip IsNot Nothing Then
                Dim baseeq As Compressor

                For Each equip As BaseEquipment In mobjControllerTunnel.ModelBase.Equipments

                    If TypeOf equip Is Compressor Then

                        baseeq = CType(equip, Compressor)

                        For Each stage As Integer In baseeq.CompressorStage.Keys
                            ' Reset for every stage so a proposed match found for one stage cannot
                            ' leak into the next.
                            Dim ProposedCompressorExist As Boolean = False

                            ' Stage keys -2 and -1 are excluded from the intercooler rows; the
                            ' aftercooler stage is handled separately below through
                            ' AFTERCOOLER_INDEX.
                            If Not stage = -2 And Not stage = -1 Then
                                If baseeq.CompressorStage(stage).CoolingSystemName = coolingSystemName Then

                                    vline2 = New MeasureLineNode("Temperature")
                                    vLines.Nodes.Add(vline2)
                                    ' Topic is the compressor name, a localized text, the stage
                                    ' number and a closing parenthesis, e.g. compressor "C1",
                                    ' stage 2 gives "C1" + text + "2)".
                                    vline2.Topic = baseeq.Name & ResourcesUtil.GetString(3117, LanguageSelection.Current) & stage & ")"
                                    vline2.TopicLinked = True
                                    vline2.Unit = unit
                                    vline2.UnitsList = unitslist
                                    vline2.DecimalPrecision = 1

                                    vline2.Base = New Units.Temperature(baseeq.CompressorStage(stage).ToutPartLoad)

                                    If ProposedEquip IsNot Nothing Then

                                        ' Find by name returns a BaseEquipment; if nothing is
                                        ' found, the TypeOf test is False and the row keeps
                                        ' Decimal.MaxValue on the proposed side.
                                        Dim propeq As BaseEquipment = mobjControllerTunnel.ModelProposed.Equipments.Find(baseeq.Name)
                                        If TypeOf (propeq) Is Compressor Then

                                            Dim prcompr As Compressor = CType(propeq, Compressor)
                                            ' The proposed value is used only when the same stage
                                            ' exists and is served by this same cooling system; a
                                            ' stage moved to another system counts as absent here.
                                            If prcompr.CompressorStage.ContainsKey(stage) Then
                                                If prcompr.CompressorStage(stage).CoolingSystemName = coolingSystemName Then
                                                    vline2.Proposed = New Units.Temperature(prcompr.CompressorStage(stage).ToutPartLoad)
                                                    ProposedCompressorExist = True
                                                End If
                                            End If

                                        End If
                                    End If

                                    If ProposedCompressorExist = False Then
                                        vline2.Proposed = New Units.Temperature(Decimal.MaxValue)
                                    End If

                                End If
                            End If

                        Next

                    End If
                Next

            End If

            ' Second intercooler pass: walks proposed compressors and adds rows only for stages
            ' the first pass did not already emit. It repeats the first pass's matching test from
            ' the other side, so each compressor-and-stage pair appears once. For example, C1
            ' stage 1 on this system in both models gets one row from the first pass; C2 stage 1
            ' only in the proposed model gets a row here with Base set to Decimal.MaxValue.
            If ProposedEquip IsNot Nothing Then
                Dim proeq As Compressor

                For Each equip As BaseEquipment In mobjControllerTunnel.ModelProposed.Equipments

                    If TypeOf equip Is Compressor Then

                        proeq = CType(equip, Compressor)

                        For Each stage As Integer In proeq.CompressorStage.Keys
                            Dim baseCompressorExist As Boolean = False

                            If Not stage = -2 And Not stage = -1 Then
                                If proeq.CompressorStage(stage).CoolingSystemName = coolingSystemName Then

                                    ' Without a base cooling system the first pass added nothing,
                                    ' so every matching proposed stage must get its own row.
                                    If BaseEquip IsNot Nothing Then

                                        Dim beq As BaseEquipment = mobjControllerTunnel.ModelBase.Equipments.Find(proeq.Name)
                                        If TypeOf (beq) Is Compressor Then

                                            Dim becompr As Compressor = CType(beq, Compressor)
                                            If becompr.CompressorStage.ContainsKey(stage) Then
                                                If becompr.CompressorStage(stage).CoolingSystemName = coolingSystemName Then
                                                    baseCompressorExist = True
                                                End If
                                            End If

                                        End If
                                    End If

                                    If baseCompressorExist = False Then
                                        vline2 = New MeasureLineNode("Temperature")
                                        vLines.Nodes.Add(vline2)
                                        vline2.Topic = proeq.Name & ResourcesUtil.GetString(3117, LanguageSelection.Current) & stage & ")"
                                        vline2.TopicLinked = True
                                        vline2.Unit = unit
                                        vline2.UnitsList = unitslist
                                        vline2.DecimalPrecision = 1

                                        ' A proposed-only stage has no base value, so the base
                                        ' side is filled with Decimal.MaxValue.
                                        vline2.Base = New Units.Temperature(Decimal.MaxValue)

                                        vline2.Proposed = New Units.Temperature(proeq.CompressorStage(stage).ToutPartLoad)
                                    End If

                                End If
                            End If

                        Next

                    End If
                Next

            End If

            ' vLines is reused for the aftercooler node; the intercooler node stays reachable
            ' through temperatureline.Nodes.
            vLines = New MeasureLineNode("Temperature")
            temperatureline.Nodes.Add(vLines)
            vLines.Topic = ResourcesUtil.GetString(988, LanguageSelection.Current)
            vLines.Unit = unit
            vLines.UnitsList = unitslist
            vLines.DecimalPrecision = 1


            ' Same per-side filling as the top line, but with the aftercooler initial temperature.
            If BaseEquip IsNot Nothing Then
                vLines.Base = New Units.Temperature(BaseEquip.InitialAirTemperatureInAftercooler)
            Else
                vLines.Base = New Units.Temperature(Decimal.MaxValue)

            End If
            If ProposedEquip IsNot Nothing Then
                vLines.Proposed = New Units.Temperature(ProposedEquip.InitialAirTemperatureInAftercooler)
            Else
                vLines.Proposed = New Units.Temperature(Decimal.MaxValue)

            End If


            ' First aftercooler pass over base compressors. Only the AFTERCOOLER_INDEX stage
            ' counts, so each compressor gives at most one row, titled with its bare name.
            If BaseEquip IsNot Nothing Then
                Dim baseeq As Compressor

                For Each equip As BaseEquipment In mobjControllerTunnel.ModelBase.Equipments

                    If TypeOf equip Is Compressor Then

                        baseeq = CType(equip, Compressor)

                        ' Declared per compressor so each compressor's proposed match is judged on
                        ' its own.
                        Dim ProposedCompressorExist As Boolean = False

                        ' AndAlso makes sure the dictionary lookup runs only when the key exists.
                        If baseeq.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) AndAlso baseeq.CompressorStage(AFTERCOOLER_INDEX).CoolingSystemName = coolingSystemName Then

                            vline2 = New MeasureLineNode("Temperature")
                            vLines.Nodes.Add(vline2)
                            vline2.Topic = baseeq.Name
                            vline2.TopicLinked = True
                            vline2.Unit = unit
                            vline2.UnitsList = unitslist
                            vline2.DecimalPrecision = 1

                            If baseeq.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then
                                vline2.Base = New Units.Temperature(baseeq.CompressorStage(AFTERCOOLER_INDEX).ToutPartLoad)
                            Else
                                vline2.Base = New Units.Temperature(Decimal.MaxValue)
                            End If
                            ' The proposed value is taken only from a same-named proposed
                            ' compressor whose aftercooler stage is cooled by this system;
                            ' otherwise the check below fills Decimal.MaxValue.
                            If ProposedEquip IsNot Nothing Then

                                Dim propeq As BaseEquipment = mobjControllerTunnel.ModelProposed.Equipments.Find(baseeq.Name)
                                If TypeOf (propeq) Is Compressor Then

                                    Dim prcompr As Compressor = CType(propeq, Compressor)
                                    If prcompr.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) AndAlso prcompr.CompressorStage(AFTERCOOLER_INDEX).CoolingSystemName = coolingSystemName Then

                                        If prcompr.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then
                                            vline2.Proposed = New Units.Temperature(prcompr.CompressorStage(AFTERCOOLER_INDEX).ToutPartLoad)
                                        Else
                                            vline2.Proposed = New Units.Temperature(Decimal.MaxValue)
                                        End If
                                        ProposedCompressorExist = True

                                    End If
                                End If
                            End If
                            If ProposedCompressorExist = False Then
                                vline2.Proposed = New Units.Temperature(Decimal.MaxValue)
                            End If

                        End If

                    End If
                Next

            End If

            ' Second aftercooler pass: adds rows for proposed compressors whose aftercooler stage
            ' is on this system and that have no matching base compressor on the same system.
            If ProposedEquip IsNot Nothing Then
                Dim proeq As Compressor

                For Each equip As BaseEquipment In mobjControllerTunnel.ModelProposed.Equipments

                    If TypeOf equip Is Compressor Then

                        proeq = CType(equip, Compressor)

                        Dim baseCompressorExist As Boolean = False

                        If proeq.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) AndAlso proeq.CompressorStage(AFTERCOOLER_INDEX).CoolingSystemName = coolingSystemName Then


                            ' This base lookup runs even when BaseEquip is Nothing. The name and
                            ' cooling-system tests then decide whether the first pass already
                            ' produced this row.
                            Dim beq As BaseEquipment = mobjControllerTunnel.ModelBase.Equipments.Find(proeq.Name)
                            If TypeOf (beq) Is Compressor Then

                                Dim becompr As Compressor = CType(beq, Compressor)
                                If becompr.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) AndAlso becompr.CompressorStage(AFTERCOOLER_INDEX).CoolingSystemName = coolingSystemName Then
                                    baseCompressorExist = True
                                End If

                            End If

                            If baseCompressorExist = False Then

                                vline2 = New MeasureLineNode("Temperature")
                                vLines.Nodes.Add(vline2)
                                vline2.Topic = proeq.Name
                                vline2.TopicLinked = True
                                vline2.Unit = unit
                                vline2.UnitsList = unitslist
                                vline2.DecimalPrecision = 1

                                ' Base side is Decimal.MaxValue because no matching base
                                ' compressor aftercooler exists.
                                vline2.Base = New Units.Temperature(Decimal.MaxValue)
                                If proeq.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then
                                    vline2.Proposed = New Units.Temperature(proeq.CompressorStage(AFTERCOOLER_INDEX).ToutPartLoad)
                                Else
                                    vline2.Proposed = New Units.Temperature(Decimal.MaxValue)
                                End If

                            End If

                        End If

                    End If
                Next

            End If


            ' Centralized aftercoolers are matched by their own CoolingSystemName and report
            ' TinCentralizedAftercooler. Their rows go under the same aftercooler node, after the
            ' compressor rows.
            If BaseEquip IsNot Nothing Then

                For Each equip As BaseEquipment In mobjControllerTunnel.ModelBase.Equipments

                    If TypeOf equip Is CentralizedAftercooler Then

                        Dim cenAfterCooler As CentralizedAftercooler = CType(equip, CentralizedAftercooler)

                        ' Reset for each centralized aftercooler so a match found for one does not
                        ' mark the next as present.
                        Dim ProposedCentralAftercoolerExist As Boolean = False

                        If cenAfterCooler.CoolingSystemName = coolingSystemName Then
                            vline2 = New MeasureLineNode("Temperature")
                            vLines.Nodes.Add(vline2)
                            vline2.Topic = cenAfterCooler.Name
                            vline2.TopicLinked = True
                            vline2.Unit = unit
                            vline2.UnitsList = unitslist
                            vline2.DecimalPrecision = 1
                            vline2.Base = New Units.Temperature(cenAfterCooler.TinCentralizedAftercooler)

                            If ProposedEquip IsNot Nothing Then

                                ' The proposed counterpart must share the name, be a
                                ' CentralizedAftercooler, and use this cooling system; any other
                                ' outcome leaves the proposed side at Decimal.MaxValue.
                                Dim propeq As BaseEquipment = mobjControllerTunnel.ModelProposed.Equipments.Find(cenAfterCooler.Name)
                                If TypeOf (propeq) Is CentralizedAftercooler Then

                                    Dim prcenAftercooler As CentralizedAftercooler = CType(propeq, CentralizedAftercooler)
                                    If prcenAftercooler.CoolingSystemName = coolingSystemName Then
                                        vline2.Proposed = New Units.Temperature(prcenAftercooler.TinCentralizedAftercooler)
                                        ProposedCentralAftercoolerExist = True
                                    End If

                                End If
                            End If
                            If ProposedCentralAftercoolerExist = False Then
                                vline2.Proposed = New Units.Temperature(Decimal.MaxValue)
                            End If
                        End If
                    End If
                Next

            End If

            ' Adds centralized aftercoolers present only in the proposed model, or present in the
            ' base model but on another cooling system. This follows the same two-pass pattern as
            ' the compressor rows.
            If ProposedEquip IsNot Nothing Then
                For Each equip As BaseEquipment In mobjControllerTunnel.ModelProposed.Equipments

                    If TypeOf equip Is CentralizedAftercooler Then

                        Dim cenAfterCooler As CentralizedAftercooler = CType(equip, CentralizedAftercooler)

                        Dim baseCentralAftercoolerExist As Boolean = False

                        If cenAfterCooler.CoolingSystemName = coolingSystemName Then

                            ' If the name is missing from the base model, TypeOf on the Nothing
                            ' result is False, so the aftercooler is treated as proposed-only.
                            Dim beq As BaseEquipment = mobjControllerTunnel.ModelBase.Equipments.Find(cenAfterCooler.Name)
                            If TypeOf (beq) Is CentralizedAftercooler Then

                                Dim becenAftercooler As CentralizedAftercooler = CType(beq, CentralizedAftercooler)
                                If becenAftercooler.CoolingSystemName = coolingSystemName Then
                                    baseCentralAftercoolerExist = True
                                End If

                            End If

                            If baseCentralAftercoolerExist = False Then
                                vline2 = New MeasureLineNode("Temperature")
                                vLines.Nodes.Add(vline2)
                                vline2.Topic = cenAfterCooler.Name
                                vline2.TopicLinked = True
                                vline2.Unit = unit
                                vline2.UnitsList = unitslist
                                vline2.DecimalPrecision = 1

                                ' Proposed-only rows carry Decimal.MaxValue on the base side and
                                ' the proposed inlet temperature on the other.
                                vline2.Base = New Units.Temperature(Decimal.MaxValue)

                                vline2.Proposed = New Units.Temperature(cenAfterCooler.TinCentralizedAftercooler)
                            End If
                        End If
                    End If
                Next

            End If

            ' Returns the top node with the intercooler node first and the aftercooler node
            ' second. Within each node, rows from base-model passes come before proposed-only
            ' rows, in each model's equipment enumeration order.
            Return temperatureline

        End Function


    End Class


End Namespace
