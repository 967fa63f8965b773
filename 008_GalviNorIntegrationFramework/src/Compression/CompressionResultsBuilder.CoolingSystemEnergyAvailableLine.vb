' Builds the report subtree that compares the heat made available by a base and a proposed cooling
' system, broken down by the equipment that supplies that heat in the base and proposed models.
' The single function returns a root MeasureLineNode whose Base and Proposed hold each system's
' EnergyAvailable, with three child total lines for intercooler, aftercooler and oil cooler
' energy. Under each total it adds rows for compressor stages, compressors or
' CentralizedAftercooler units wired to the cooling system. It walks
' mobjControllerTunnel.ModelBase first and then ModelProposed, so equipment matched by name in
' both models yields one row, and equipment present on one side only gets Decimal.MaxValue on the
' other. Every node shares the unit, unit list and one-decimal precision set up at the start.
Imports System.Collections.Generic
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.Optimization
Imports GalviNor.Integration.Framework.BaseFramework.Report
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Units.HeatLoad
Imports GalviNor.Util.Collections
Imports GalviNor.Integration.Framework.Compression.Report
Imports GalviNor.Integration.Framework.Compression.Optimization

Namespace Compression
    Partial Public Class CompressionResultsBuilder
        Inherits AResultsBuilder

#Region "methods"

#Region "Synthesis"

#Region "cooling system"

        ''' <summary>
        ''' Builds the result lines EnergyAvailable
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function BuildCoolingSystem_EnergyAvailableLine(ByRef BaseEquip As CoolingSystem, ByRef ProposedEquip As CoolingSystem) As AbstractLineNode
            ' One heat-load unit object is fetched here and assigned to every node below, so all
            ' rows display in the same unit; DirectCast throws if the unit manager returns an
            ' object that is not a HeatLoad.Unit.
            Dim lobjUnit As HeatLoad.Unit = DirectCast(Me.mobjUnitManager.GetUnitFor(BaseEquipmentType.COOLINGSYSTEM, 30), HeatLoad.Unit)
            ' The list of selectable heat-load units is built from HeatLoad.Unit.BaseUnit and,
            ' like the unit, is shared by every node in the tree.
            Dim lstrUnitList As List(Of Units.AUnit) = UnitUtil.GetUnitsList(HeatLoad.Unit.BaseUnit, 2)
            Dim lobjLineNode As MeasureLineNode
            Dim objYearNode As MeasureLineNode
            ' Root node of the returned tree. Its Base and Proposed carry each cooling system's
            ' overall EnergyAvailable, and the three total lines are added to it as children in
            ' the order intercooler, aftercooler, oil cooler.
            Dim lobjSolutionLineNode As MeasureLineNode = New MeasureLineNode("Heat load")
            ' lstr is the cooling system name that every equipment row below is matched against,
            ' in the base model as well as the proposed one.
            Dim lstr As String = ""
            If Not BaseEquip Is Nothing Then
                lstr = BaseEquip.Name
            End If
            ' The proposed name is assigned second, so when both systems exist it overrides the
            ' base name. With a base system named CS1 and a proposed system named CS2, only
            ' equipment wired to CS2 is listed, even when scanning the base model.
            If Not ProposedEquip Is Nothing Then
                lstr = ProposedEquip.Name
            End If

            ' Topic texts come from the language resources for the current language, so the labels
            ' follow the selected language.
            lobjSolutionLineNode.Topic = ResourcesUtil.GetString(3091, LanguageSelection.CurrentLanguage)
            lobjSolutionLineNode.Unit = lobjUnit
            lobjSolutionLineNode.UnitsList = lstrUnitList
            lobjSolutionLineNode.DecimalPrecision = 1
            ' A missing side is stored as Decimal.MaxValue, not zero. The same marker is used for
            ' every absent value in this method, which keeps a real zero load distinct from having
            ' no equipment on that side.
            If Not BaseEquip Is Nothing Then
                lobjSolutionLineNode.Base = New HeatLoad(BaseEquip.EnergyAvailable)
            Else
                lobjSolutionLineNode.Base = New HeatLoad(Decimal.MaxValue)
            End If
            If Not ProposedEquip Is Nothing Then
                lobjSolutionLineNode.Proposed = New HeatLoad(ProposedEquip.EnergyAvailable)
            Else
                lobjSolutionLineNode.Proposed = New HeatLoad(Decimal.MaxValue)
            End If

            'Total line
            lobjLineNode = New MeasureLineNode("Heat load")
            ' The intercooler total is attached to the root before it is filled. lobjLineNode is
            ' later reassigned to the next total, and this is harmless because the root already
            ' holds a reference to this one.
            lobjSolutionLineNode.Nodes.Add(lobjLineNode)
            lobjLineNode.Topic = ResourcesUtil.GetString(987, LanguageSelection.CurrentLanguage)
            lobjLineNode.Unit = lobjUnit
            lobjLineNode.UnitsList = lstrUnitList
            lobjLineNode.DecimalPrecision = 1
            ' The total comes from the cooling system's own EnergyAvailableInIntercooler, not from
            ' summing the rows that are added beneath it.
            If Not BaseEquip Is Nothing Then
                lobjLineNode.Base = New HeatLoad(BaseEquip.EnergyAvailableInIntercooler)
            Else
                lobjLineNode.Base = New HeatLoad(Decimal.MaxValue)
            End If
            If Not ProposedEquip Is Nothing Then
                lobjLineNode.Proposed = New HeatLoad(ProposedEquip.EnergyAvailableInIntercooler)
            Else
                lobjLineNode.Proposed = New HeatLoad(Decimal.MaxValue)
            End If
            ' First pass, over the base model. Every compressor stage wired to lstr gets a row
            ' with its base load. The same-named compressor in the proposed model supplies the
            ' proposed value only if its matching stage is wired to lstr as well.
            If Not BaseEquip Is Nothing Then
                ' Equipment that is not a Compressor is skipped by the TypeOf test, so pumps or
                ' other units in the model add nothing here.
                For Each lobjEquipment As BaseEquipment In mobjControllerTunnel.ModelBase.Equipments
                    If TypeOf (lobjEquipment) Is Compressor Then
                        Dim lobjcompresssor As Compressor = DirectCast(lobjEquipment, Compressor)
                        Dim lblnFound As Boolean = False
                        ' Each qualifying stage key becomes a separate row, so a compressor with
                        ' three stages wired to lstr contributes three rows under the intercooler
                        ' total.
                        For Each li As Integer In lobjcompresssor.CompressorStage.Keys
                            ' Keys -2 and -1 are excluded, so only the remaining stage keys
                            ' produce intercooler rows.
                            If Not li = -2 Then
                                If Not li = -1 Then
                                    If lobjcompresssor.CompressorStage(li).CoolingSystemName = lstr Then
                                        objYearNode = New MeasureLineNode("Heat load")
                                        lobjLineNode.Nodes.Add(objYearNode)
                                        ' The row label joins the compressor name, a localized
                                        ' text, the stage key and a closing bracket. For stage 2
                                        ' of compressor C1, it starts with C1 and ends in 2).
                                        objYearNode.Topic = lobjcompresssor.Name & ResourcesUtil.GetString(3117, LanguageSelection.CurrentLanguage) & CStr(li) & ")"
                                        objYearNode.TopicLinked = True
                                        objYearNode.Unit = lobjUnit
                                        objYearNode.UnitsList = lstrUnitList
                                        objYearNode.DecimalPrecision = 1
                                        ' The base value is the stage's QAirAverageLoad taken from
                                        ' the base-model compressor.
                                        objYearNode.Base = New HeatLoad(lobjcompresssor.CompressorStage(li).QAirAverageLoad)
                                        ' The flag is declared once per compressor, so it is reset
                                        ' for each stage; otherwise a stage matched earlier would
                                        ' leave it True for later stages.
                                        lblnFound = False
                                        If Not ProposedEquip Is Nothing Then
                                            ' The proposed counterpart is looked up by compressor
                                            ' name. If the lookup yields no Compressor, the TypeOf
                                            ' test is False and the row ends up with
                                            ' Decimal.MaxValue as its proposed value.
                                            Dim lobjCompProposed As BaseEquipment = mobjControllerTunnel.ModelProposed.Equipments.Find(lobjcompresssor.Name)
                                            If TypeOf (lobjCompProposed) Is Compressor Then
                                                Dim lobjcompresssorProposed As Compressor = DirectCast(lobjCompProposed, Compressor)
                                                ' The stage key must also exist in the proposed
                                                ' compressor and be wired to the same cooling
                                                ' system. A stage moved to another cooling system
                                                ' therefore counts as missing on the proposed side.
                                                If lobjcompresssorProposed.CompressorStage.ContainsKey(li) Then
                                                    If lobjcompresssorProposed.CompressorStage(li).CoolingSystemName = lstr Then
                                                        objYearNode.Proposed = New HeatLoad(lobjcompresssorProposed.CompressorStage(li).QAirAverageLoad)
                                                        lblnFound = True
                                                    End If
                                                End If
                                            End If
                                        End If
                                        ' Any condition that failed above leaves the flag False,
                                        ' so the proposed side is marked absent.
                                        If lblnFound = False Then
                                            objYearNode.Proposed = New HeatLoad(Decimal.MaxValue)
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
            End If
            ' Second pass, over the proposed model. It adds only rows the first pass did not
            ' produce: stages wired to lstr whose same-named base compressor lacks that stage key
            ' or wires it to another system.
            If Not ProposedEquip Is Nothing Then
                For Each lobjEquipment As BaseEquipment In mobjControllerTunnel.ModelProposed.Equipments
                    If TypeOf (lobjEquipment) Is Compressor Then
                        Dim lobjcompresssor As Compressor = DirectCast(lobjEquipment, Compressor)
                        Dim lblnFound As Boolean = False
                        ' The same stage filter as in the first pass applies, so keys -2 and -1
                        ' never produce rows here either.
                        For Each li As Integer In lobjcompresssor.CompressorStage.Keys
                            If Not li = -2 Then
                                If Not li = -1 Then
                                    If lobjcompresssor.CompressorStage(li).CoolingSystemName = lstr Then
                                        lblnFound = False
                                        ' When there is no base cooling system, the first pass
                                        ' added nothing. Every matching proposed stage is then
                                        ' treated as new and gets a row here.
                                        If Not BaseEquip Is Nothing Then
                                            ' The match test mirrors the first pass (same name,
                                            ' same stage key, same cooling system). This keeps a
                                            ' stage present in both models from appearing twice.
                                            Dim lobjCompBase As BaseEquipment = mobjControllerTunnel.ModelBase.Equipments.Find(lobjcompresssor.Name)
                                            If TypeOf (lobjCompBase) Is Compressor Then
                                                Dim lobjcompresssorBase As Compressor = DirectCast(lobjCompBase, Compressor)
                                                If lobjcompresssorBase.CompressorStage.ContainsKey(li) Then
                                                    If lobjcompresssorBase.CompressorStage(li).CoolingSystemName = lstr Then
                                                        lblnFound = True
                                                    End If
                                                End If
                                            End If
                                        End If
                                        ' Only unmatched stages reach this point. Their rows
                                        ' follow the rows from the base pass under the same total.
                                        If lblnFound = False Then
                                            objYearNode = New MeasureLineNode("Heat load")
                                            lobjLineNode.Nodes.Add(objYearNode)
                                            objYearNode.Topic = lobjcompresssor.Name & ResourcesUtil.GetString(3117, LanguageSelection.CurrentLanguage) & CStr(li) & ")"
                                            objYearNode.TopicLinked = True
                                            objYearNode.Unit = lobjUnit
                                            objYearNode.UnitsList = lstrUnitList
                                            objYearNode.DecimalPrecision = 1
                                            ' The base side is marked absent, and the proposed
                                            ' value is the proposed stage's QAirAverageLoad.
                                            objYearNode.Base = New HeatLoad(Decimal.MaxValue)
                                            objYearNode.Proposed = New HeatLoad(lobjcompresssor.CompressorStage(li).QAirAverageLoad)
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
            End If
            'Total line
            lobjLineNode = New MeasureLineNode("Heat load")
            ' The aftercooler total is built like the intercooler total. Its rows come first from
            ' compressor aftercooler stages, then from CentralizedAftercooler equipment.
            lobjSolutionLineNode.Nodes.Add(lobjLineNode)
            lobjLineNode.Topic = ResourcesUtil.GetString(988, LanguageSelection.CurrentLanguage)
            lobjLineNode.Unit = lobjUnit
            lobjLineNode.UnitsList = lstrUnitList
            lobjLineNode.DecimalPrecision = 1
            If Not BaseEquip Is Nothing Then
                ' The total is the base cooling system's EnergyAvailableInAftercooler;
                ' Decimal.MaxValue is used if there is no base system.
                lobjLineNode.Base = New HeatLoad(BaseEquip.EnergyAvailableInAftercooler)
            Else
                lobjLineNode.Base = New HeatLoad(Decimal.MaxValue)
            End If

            If Not ProposedEquip Is Nothing Then
                lobjLineNode.Proposed = New HeatLoad(ProposedEquip.EnergyAvailableInAftercooler)
            Else
                lobjLineNode.Proposed = New HeatLoad(Decimal.MaxValue)
            End If
            ' Base pass for compressor aftercoolers. Only the AFTERCOOLER_INDEX stage is examined,
            ' so each compressor gives at most one row, labelled with the compressor name alone.
            If Not BaseEquip Is Nothing Then
                For Each lobjEquipment As BaseEquipment In mobjControllerTunnel.ModelBase.Equipments
                    If TypeOf (lobjEquipment) Is Compressor Then
                        Dim lobjcompresssor As Compressor = DirectCast(lobjEquipment, Compressor)
                        Dim lblnFound As Boolean = False
                        ' AndAlso short-circuits, so the stage's CoolingSystemName is read only
                        ' after ContainsKey has confirmed that the key exists.
                        If lobjcompresssor.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) AndAlso lobjcompresssor.CompressorStage(AFTERCOOLER_INDEX).CoolingSystemName = lstr Then
                            objYearNode = New MeasureLineNode("Heat load")
                            lobjLineNode.Nodes.Add(objYearNode)
                            objYearNode.Topic = lobjcompresssor.Name
                            objYearNode.TopicLinked = True
                            objYearNode.Unit = lobjUnit
                            objYearNode.UnitsList = lstrUnitList
                            objYearNode.DecimalPrecision = 1
                            If lobjcompresssor.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then
                                objYearNode.Base = New HeatLoad(lobjcompresssor.CompressorStage(AFTERCOOLER_INDEX).QAirAverageLoad)
                            Else
                                objYearNode.Base = New HeatLoad(Decimal.MaxValue)
                            End If
                            If Not ProposedEquip Is Nothing Then
                                ' This is the same name lookup as for intercoolers. The proposed
                                ' value is set only when the proposed compressor's aftercooler
                                ' stage is also wired to lstr.
                                Dim lobjCompProposed As BaseEquipment = mobjControllerTunnel.ModelProposed.Equipments.Find(lobjcompresssor.Name)
                                If TypeOf (lobjCompProposed) Is Compressor Then
                                    Dim lobjcompresssorProposed As Compressor = DirectCast(lobjCompProposed, Compressor)
                                    If lobjcompresssorProposed.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) AndAlso lobjcompresssorProposed.CompressorStage(AFTERCOOLER_INDEX).CoolingSystemName = lstr Then
                                        If lobjcompresssorProposed.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then
                                            objYearNode.Proposed = New HeatLoad(lobjcompresssorProposed.CompressorStage(AFTERCOOLER_INDEX).QAirAverageLoad)
                                        Else
                                            objYearNode.Proposed = New HeatLoad(Decimal.MaxValue)
                                        End If
                                        lblnFound = True
                                    End If
                                End If
                            End If
                            ' If the proposed counterpart is missing, is not a compressor, or is
                            ' wired elsewhere, the proposed side stays Decimal.MaxValue.
                            If lblnFound = False Then
                                objYearNode.Proposed = New HeatLoad(Decimal.MaxValue)
                            End If
                        End If
                    End If
                Next
            End If
            ' Proposed pass for compressor aftercoolers. It adds a row only when no same-named
            ' base compressor has its aftercooler stage wired to lstr.
            If Not ProposedEquip Is Nothing Then
                For Each lobjEquipment As BaseEquipment In mobjControllerTunnel.ModelProposed.Equipments
                    If TypeOf (lobjEquipment) Is Compressor Then
                        Dim lobjcompresssor As Compressor = DirectCast(lobjEquipment, Compressor)
                        Dim lblnFound As Boolean = False
                        ' This is the same existence and wiring test used for the base pass, now
                        ' applied to the proposed compressor.
                        If lobjcompresssor.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) AndAlso lobjcompresssor.CompressorStage(AFTERCOOLER_INDEX).CoolingSystemName = lstr Then
                            ' A same-named base compressor whose aftercooler stage is wired to
                            ' lstr counts as a match, and then no row is added here.
                            Dim lobjCompBase As BaseEquipment = mobjControllerTunnel.ModelBase.Equipments.Find(lobjcompresssor.Name)
                            If TypeOf (lobjCompBase) Is Compressor Then
                                Dim lobjcompresssorBase As Compressor = DirectCast(lobjCompBase, Compressor)
                                If lobjcompresssorBase.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) AndAlso lobjcompresssorBase.CompressorStage(AFTERCOOLER_INDEX).CoolingSystemName = lstr Then
                                    lblnFound = True
                                End If
                            End If
                            If lblnFound = False Then
                                objYearNode = New MeasureLineNode("Heat load")
                                lobjLineNode.Nodes.Add(objYearNode)
                                objYearNode.Topic = lobjcompresssor.Name
                                objYearNode.TopicLinked = True
                                objYearNode.Unit = lobjUnit
                                objYearNode.UnitsList = lstrUnitList
                                objYearNode.DecimalPrecision = 1
                                ' The base side is marked absent; the proposed value is the
                                ' aftercooler stage's QAirAverageLoad when that key exists.
                                objYearNode.Base = New HeatLoad(Decimal.MaxValue)
                                If lobjcompresssor.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then
                                    objYearNode.Proposed = New HeatLoad(lobjcompresssor.CompressorStage(AFTERCOOLER_INDEX).QAirAverageLoad)
                                Else
                                    objYearNode.Proposed = New HeatLoad(Decimal.MaxValue)
                                End If
                            End If
                        End If
                    End If
                Next
            End If
            ' CentralizedAftercooler units wired to lstr are listed under the same aftercooler
            ' total, after the compressor rows. Their value is EnergyAvailableInAir rather than a
            ' stage load.
            If Not BaseEquip Is Nothing Then
                'CentralizedAftercooler
                For Each lobjEquipment As BaseEquipment In mobjControllerTunnel.ModelBase.Equipments
                    If TypeOf (lobjEquipment) Is CentralizedAftercooler Then
                        Dim lobjColled As CentralizedAftercooler = DirectCast(lobjEquipment, CentralizedAftercooler)
                        Dim lblnFound As Boolean = False
                        ' For these units, the cooling system name is stored on the equipment
                        ' itself rather than on a compressor stage, so no stage key is involved.
                        If lobjColled.CoolingSystemName = lstr Then
                            objYearNode = New MeasureLineNode("Heat load")
                            lobjLineNode.Nodes.Add(objYearNode)
                            objYearNode.Topic = lobjColled.Name
                            objYearNode.TopicLinked = True
                            objYearNode.Unit = lobjUnit
                            objYearNode.UnitsList = lstrUnitList
                            objYearNode.DecimalPrecision = 1
                            ' The base value is the unit's own EnergyAvailableInAir from the base
                            ' model.
                            objYearNode.Base = New HeatLoad(lobjColled.EnergyAvailableInAir)
                            If Not ProposedEquip Is Nothing Then
                                ' The counterpart is found by name, and it must be a
                                ' CentralizedAftercooler that is also wired to lstr in the
                                ' proposed model.
                                Dim lobjEqProposed As BaseEquipment = mobjControllerTunnel.ModelProposed.Equipments.Find(lobjColled.Name)
                                If TypeOf (lobjEqProposed) Is CentralizedAftercooler Then
                                    Dim lobjCenColledProposed As CentralizedAftercooler = DirectCast(lobjEqProposed, CentralizedAftercooler)
                                    If lobjCenColledProposed.CoolingSystemName = lstr Then
                                        objYearNode.Proposed = New HeatLoad(lobjCenColledProposed.EnergyAvailableInAir)
                                        lblnFound = True
                                    End If
                                End If
                            End If
                            ' If there is no matching proposed unit, the proposed side is marked
                            ' absent with Decimal.MaxValue.
                            If lblnFound = False Then
                                objYearNode.Proposed = New HeatLoad(Decimal.MaxValue)
                            End If
                        End If
                    End If
                Next
            End If
            ' Proposed pass for centralized aftercoolers. It adds rows only for units that have no
            ' same-named base counterpart wired to lstr.
            If Not ProposedEquip Is Nothing Then
                'CentralizedAftercooler
                For Each lobjEquipment As BaseEquipment In mobjControllerTunnel.ModelProposed.Equipments
                    If TypeOf (lobjEquipment) Is CentralizedAftercooler Then
                        Dim lobjColled As CentralizedAftercooler = DirectCast(lobjEquipment, CentralizedAftercooler)
                        Dim lblnFound As Boolean = False
                        If lobjColled.CoolingSystemName = lstr Then
                            ' A base unit with the same name, the same type and the same cooling
                            ' system counts as already listed.
                            Dim lobjEqBase As BaseEquipment = mobjControllerTunnel.ModelBase.Equipments.Find(lobjColled.Name)
                            If TypeOf (lobjEqBase) Is CentralizedAftercooler Then
                                Dim lobjCenColledBase As CentralizedAftercooler = DirectCast(lobjEqBase, CentralizedAftercooler)
                                If lobjCenColledBase.CoolingSystemName = lstr Then
                                    lblnFound = True
                                End If
                            End If
                            If lblnFound = False Then
                                objYearNode = New MeasureLineNode("Heat load")
                                lobjLineNode.Nodes.Add(objYearNode)
                                objYearNode.Topic = lobjColled.Name
                                objYearNode.TopicLinked = True
                                objYearNode.Unit = lobjUnit
                                objYearNode.UnitsList = lstrUnitList
                                objYearNode.DecimalPrecision = 1
                                ' The base side is marked absent; the proposed value is the unit's
                                ' EnergyAvailableInAir.
                                objYearNode.Base = New HeatLoad(Decimal.MaxValue)
                                objYearNode.Proposed = New HeatLoad(lobjColled.EnergyAvailableInAir)
                            End If
                        End If
                    End If
                Next
            End If
            'Total line
            lobjLineNode = New MeasureLineNode("Heat load")
            ' Oil cooler total. Its rows come from compressors whose OILCOOLER_INDEX stage is
            ' wired to lstr.
            lobjSolutionLineNode.Nodes.Add(lobjLineNode)
            lobjLineNode.Topic = ResourcesUtil.GetString(2062, LanguageSelection.CurrentLanguage)
            lobjLineNode.Unit = lobjUnit
            lobjLineNode.UnitsList = lstrUnitList
            lobjLineNode.DecimalPrecision = 1
            If Not BaseEquip Is Nothing Then
                ' The total is the base cooling system's EnergyAvailableInOilcooler;
                ' Decimal.MaxValue is used if there is no base system.
                lobjLineNode.Base = New HeatLoad(BaseEquip.EnergyAvailableInOilcooler)
            Else
                lobjLineNode.Base = New HeatLoad(Decimal.MaxValue)
            End If

            If Not ProposedEquip Is Nothing Then
                lobjLineNode.Proposed = New HeatLoad(ProposedEquip.EnergyAvailableInOilcooler)
            Else
                lobjLineNode.Proposed = New HeatLoad(Decimal.MaxValue)
            End If
            ' Base pass for oil coolers. The stage key only decides whether the compressor is
            ' listed, while the value comes from CompressorResults.EnergyAvailableInOil, not from
            ' the stage.
            If Not BaseEquip Is Nothing Then
                For Each lobjEquipment As BaseEquipment In mobjControllerTunnel.ModelBase.Equipments
                    If TypeOf (lobjEquipment) Is Compressor Then
                        Dim lobjcompresssor As Compressor = DirectCast(lobjEquipment, Compressor)
                        Dim lblnFound As Boolean = False
                        ' The nested Ifs do what AndAlso does in the aftercooler passes: the stage
                        ' is read only after ContainsKey has confirmed the key.
                        If lobjcompresssor.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                            If lobjcompresssor.CompressorStage(OILCOOLER_INDEX).CoolingSystemName = lstr Then
                                objYearNode = New MeasureLineNode("Heat load")
                                lobjLineNode.Nodes.Add(objYearNode)
                                objYearNode.Topic = lobjcompresssor.Name
                                objYearNode.TopicLinked = True
                                objYearNode.Unit = lobjUnit
                                objYearNode.UnitsList = lstrUnitList
                                objYearNode.DecimalPrecision = 1
                                ' The base value is the compressor's result-level
                                ' EnergyAvailableInOil.
                                objYearNode.Base = New HeatLoad(lobjcompresssor.CompressorResults.EnergyAvailableInOil)
                                If Not ProposedEquip Is Nothing Then
                                    ' The proposed value is taken only when the same-named
                                    ' proposed compressor's oil cooler stage is also wired to
                                    ' lstr.
                                    Dim lobjCompProposed As BaseEquipment = mobjControllerTunnel.ModelProposed.Equipments.Find(lobjcompresssor.Name)
                                    If TypeOf (lobjCompProposed) Is Compressor Then
                                        Dim lobjcompresssorProposed As Compressor = DirectCast(lobjCompProposed, Compressor)
                                        If lobjcompresssorProposed.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                                            If lobjcompresssorProposed.CompressorStage(OILCOOLER_INDEX).CoolingSystemName = lstr Then
                                                objYearNode.Proposed = New HeatLoad(lobjcompresssorProposed.CompressorResults.EnergyAvailableInOil)
                                                lblnFound = True
                                            End If
                                        End If
                                    End If
                                End If
                                ' If any check fails, the proposed side is marked absent with
                                ' Decimal.MaxValue.
                                If lblnFound = False Then
                                    objYearNode.Proposed = New HeatLoad(Decimal.MaxValue)
                                End If
                            End If
                        End If
                    End If
                Next
            End If
            ' Proposed pass for oil coolers. It mirrors the earlier proposed passes, so
            ' compressors already listed by the base pass are not repeated.
            If Not ProposedEquip Is Nothing Then
                For Each lobjEquipment As BaseEquipment In mobjControllerTunnel.ModelProposed.Equipments
                    If TypeOf (lobjEquipment) Is Compressor Then
                        Dim lobjcompresssor As Compressor = DirectCast(lobjEquipment, Compressor)
                        Dim lblnFound As Boolean = False
                        If lobjcompresssor.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                            If lobjcompresssor.CompressorStage(OILCOOLER_INDEX).CoolingSystemName = lstr Then
                                ' A same-named base compressor whose oil cooler stage is wired to
                                ' lstr counts as a match and suppresses the row.
                                Dim lobjCompBase As BaseEquipment = mobjControllerTunnel.ModelBase.Equipments.Find(lobjcompresssor.Name)
                                If TypeOf (lobjCompBase) Is Compressor Then
                                    Dim lobjcompresssorBase As Compressor = DirectCast(lobjCompBase, Compressor)
                                    If lobjcompresssorBase.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                                        If lobjcompresssorBase.CompressorStage(OILCOOLER_INDEX).CoolingSystemName = lstr Then
                                            lblnFound = True
                                        End If
                                    End If
                                End If
                                ' Rows added here have the base side marked absent and the
                                ' proposed compressor's EnergyAvailableInOil as the proposed
                                ' value.
                                If lblnFound = False Then
                                    objYearNode = New MeasureLineNode("Heat load")
                                    lobjLineNode.Nodes.Add(objYearNode)
                                    objYearNode.Topic = lobjcompresssor.Name
                                    objYearNode.TopicLinked = True
                                    objYearNode.Unit = lobjUnit
                                    objYearNode.UnitsList = lstrUnitList
                                    objYearNode.DecimalPrecision = 1
                                    objYearNode.Base = New HeatLoad(Decimal.MaxValue)
                                    objYearNode.Proposed = New HeatLoad(lobjcompresssor.CompressorResults.EnergyAvailableInOil)
                                End If
                            End If
                        End If
                    End If
                Next
            End If
            ' The root is returned even when both cooling systems are Nothing. In that case the
            ' equipment passes do not run, and the root and its three totals hold only
            ' Decimal.MaxValue.
            Return lobjSolutionLineNode
        End Function

#End Region

#End Region

#End Region

    End Class

End Namespace
