' Builds result tree rows that compare a base and a proposed cooling system's cooling water
' temperatures with heat recovery. The inlet builder makes a top row for the whole system and
' three child rows for intercooler, aftercooler and oil cooler inlet water. When a side is not
' direct heat recovery, it hangs one row per matching compressor stage under each child.
' Compressor rows are gathered in two passes: the first walks the base model's compressors and
' looks up a same-named compressor in the proposed model, and the second walks the proposed model
' and adds rows only for stages without a base match. The outlet builder makes a single row with
' no children.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.ModelResultsSelection

Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.CustomExcel
Imports GalviNor.Integration.Framework.Utilities.Color
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework.Equipment



Namespace Compression

    Partial Public Class CompressionResultsBuilder
        Inherits Global.GalviNor.Integration.Framework.BaseFramework.Controller.AResultsBuilder

#Region "Class Variables"

#End Region
#Region "Function Build Line Nodes"
        ''' <summary>
        ''' Both arguments are passed ByRef but neither is reassigned here, and either may be
        ''' Nothing; every read from a side sits behind its own null check. The returned row's Base
        ''' and Proposed hold the system's inlet temperature, and every row beneath it uses the same
        ''' unit, unit list and one-decimal precision.
        ''' </summary>
        Private Function BuildCoolingSystem_InletCoolingWaterTemperatureWithHRLine(ByRef BaseEquip As CoolingSystem, ByRef ProposedEquip As CoolingSystem) As AbstractLineNode
            ' The display unit comes from the unit manager's setting for cooling system
            ' heat-recovery inlet temperature, and the unit list is built once from the
            ' temperature base unit, then shared by every row of this tree.
            Dim TemperatureUnit As Temperature.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.HR_InletCoolingWaterAirTemperature)
            Dim TemperatureUnitList As List(Of AUnit) = UnitUtil.GetUnitsList(Temperature.Unit.BaseUnit, 1)
            Dim tdnLineNode As MeasureLineNode = New MeasureLineNode("Temperature")
            ' This name matches compressor stages to this cooling system in both models. When both
            ' sides exist, the proposed name overwrites the base name. So with base "CS1" and
            ' proposed "CS2", stages in the base model are also matched against "CS2".
            Dim strCoolingSystemName As String = ""
            If Not BaseEquip Is Nothing Then
                strCoolingSystemName = BaseEquip.Name
            End If
            If Not ProposedEquip Is Nothing Then
                strCoolingSystemName = ProposedEquip.Name
            End If
            ' Topic texts are read from the language resources for the currently selected
            ' language, so labels follow that selection at the moment the tree is built.
            tdnLineNode.Topic = GetString(LanguageResources.ResourcesString.DESCRIPTION_COOLING_INLETWATERTEMP_WITHHR, LanguageResources.LanguageSelection.Selected)
            tdnLineNode.Unit = TemperatureUnit
            tdnLineNode.UnitsList = TemperatureUnitList
            tdnLineNode.DecimalPrecision = 1
            ' Base and Proposed are always filled: a side with no cooling system gets
            ' Decimal.MaxValue, so neither value is left unset.
            If Not BaseEquip Is Nothing Then
                tdnLineNode.Base = New Temperature(BaseEquip.InletCoolingWaterTemperatureWithHR)
            Else
                tdnLineNode.Base = New Temperature(Decimal.MaxValue)
            End If

            If Not ProposedEquip Is Nothing Then
                tdnLineNode.Proposed = New Temperature(ProposedEquip.InletCoolingWaterTemperatureWithHR)
            Else
                tdnLineNode.Proposed = New Temperature(Decimal.MaxValue)
            End If
            ' The first child row is intercooler inlet water, and the two loops that follow attach
            ' their per-stage rows beneath it.
            Dim tdnChildLineNode As MeasureLineNode = New MeasureLineNode("Temperature")
            tdnLineNode.Nodes.Add(tdnChildLineNode)
            tdnChildLineNode.Topic = GetString(LanguageResources.ResourcesString.DESCRIPTION_COOLING_INLETWATERTEMP_IN_INTERCOOLER_WITHHR, LanguageResources.LanguageSelection.Selected)
            tdnChildLineNode.Unit = TemperatureUnit
            tdnChildLineNode.UnitsList = TemperatureUnitList
            tdnChildLineNode.DecimalPrecision = 1
            If Not BaseEquip Is Nothing Then
                tdnChildLineNode.Base = New Temperature(BaseEquip.InletCoolingWaterTemperatureInIntercoolerWithHR)
            Else
                tdnChildLineNode.Base = New Temperature(Decimal.MaxValue)
            End If

            If Not ProposedEquip Is Nothing Then
                tdnChildLineNode.Proposed = New Temperature(ProposedEquip.InletCoolingWaterTemperatureInIntercoolerWithHR)
            Else
                tdnChildLineNode.Proposed = New Temperature(Decimal.MaxValue)
            End If

            ' The base pass for intercooler stages runs only when a base system exists and is not
            ' direct heat recovery. Each base compressor stage on this cooling system gets a row,
            ' with its proposed value looked up by compressor name and stage key.
            If Not BaseEquip Is Nothing Then
                If BaseEquip.IsDirectHeatRecovery = False Then
                    For Each objBaseEquipment As BaseEquipment In mobjControllerTunnel.ModelBase.Equipments
                        If TypeOf objBaseEquipment Is Compressor Then
                            Dim objCompressor As Compressor = objBaseEquipment
                            ' boolFoundFound is reset for every stage key, so one stage's proposed
                            ' match does not carry into the next.
                            For Each intCompStageKey As Integer In objCompressor.CompressorStage.Keys
                                Dim boolFoundFound As Boolean = False
                                ' Keys -2 and -1 are excluded, so only the remaining keys are
                                ' treated as intercooler stages here. The plain And evaluates both
                                ' comparisons, which is harmless for these integer tests.
                                If intCompStageKey <> -2 And intCompStageKey <> -1 Then
                                    If objCompressor.CompressorStage(intCompStageKey).CoolingSystemName = strCoolingSystemName Then
                                        Dim tdnCompStageLineNode As MeasureLineNode = New MeasureLineNode("Temperature")
                                        tdnChildLineNode.Nodes.Add(tdnCompStageLineNode)
                                        ' The label joins the compressor name, a localized text,
                                        ' the stage key and a closing parenthesis. For compressor
                                        ' "C1" and key 2, the result is "C1", then the text, then
                                        ' "2", then ")" run together.
                                        tdnCompStageLineNode.Topic = objCompressor.Name & GetString(LanguageResources.ResourcesString.DESCRIPTION_COMPRESSORSTAGE_INTERCOOLERTOUT, LanguageResources.LanguageSelection.Selected) & CType(intCompStageKey, String) & ")"
                                        ' TopicLinked is set only on compressor-level rows; the
                                        ' system row and the three cooler rows leave it at its
                                        ' default.
                                        tdnCompStageLineNode.TopicLinked = True
                                        tdnCompStageLineNode.Unit = TemperatureUnit
                                        tdnCompStageLineNode.UnitsList = TemperatureUnitList
                                        tdnCompStageLineNode.DecimalPrecision = 1
                                        ' The base value is this stage's cooling outlet
                                        ' temperature, read from the base compressor.
                                        tdnCompStageLineNode.Base = New Temperature(objCompressor.CompressorStage(intCompStageKey).ToutCoolingStage)
                                        If Not ProposedEquip Is Nothing Then
                                            Dim objProposedEquipment As BaseEquipment
                                            ' The proposed compressor is found by the base
                                            ' compressor's name. Its value is taken when it has
                                            ' the same stage key, without checking which cooling
                                            ' system that proposed stage is on.
                                            objProposedEquipment = mobjControllerTunnel.ModelProposed.Equipments.Find(objCompressor.Name)
                                            If TypeOf objProposedEquipment Is Compressor Then
                                                Dim objProposedCompressor As Compressor = objProposedEquipment
                                                If objProposedCompressor.CompressorStage.ContainsKey(intCompStageKey) Then
                                                    tdnCompStageLineNode.Proposed = New Temperature(objProposedCompressor.CompressorStage(intCompStageKey).ToutCoolingStage)
                                                    boolFoundFound = True
                                                End If
                                            End If
                                        End If
                                        ' This is reached when there is no proposed system, no
                                        ' proposed compressor of this name, or no such key in it;
                                        ' the row then shows Decimal.MaxValue for proposed.
                                        If boolFoundFound = False Then
                                            tdnCompStageLineNode.Proposed = New Temperature(Decimal.MaxValue)
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    Next
                End If
            End If
            ' The proposed pass adds rows only for proposed stages on this cooling system that
            ' have no base match. Example: base "C1" has stages 1 and 2 on this system and
            ' proposed "C1" has stages 1, 2 and 3. The base pass made rows 1 and 2, and this pass
            ' adds row 3 alone, with Base set to Decimal.MaxValue.
            If Not ProposedEquip Is Nothing Then
                If ProposedEquip.IsDirectHeatRecovery = False Then
                    For Each objProposedEquip As BaseEquipment In mobjControllerTunnel.ModelProposed.Equipments
                        If TypeOf objProposedEquip Is Compressor Then
                            Dim objProposedCompressor As Compressor = objProposedEquip
                            ' The key filter is the same as in the base pass: keys -2 and -1 are
                            ' not treated as intercooler stages.
                            For Each intCompStageKey As Integer In objProposedCompressor.CompressorStage.Keys
                                Dim boolFoundFound As Boolean = False
                                If intCompStageKey <> -2 And intCompStageKey <> -1 Then
                                    If objProposedCompressor.CompressorStage(intCompStageKey).CoolingSystemName = strCoolingSystemName Then
                                        ' With no base system there is nothing to compare against,
                                        ' so boolFoundFound stays False and every matching
                                        ' proposed stage gets its own row.
                                        If Not BaseEquip Is Nothing Then
                                            Dim objBaseEquipment As BaseEquipment
                                            objBaseEquipment = mobjControllerTunnel.ModelBase.Equipments.Find(objProposedCompressor.Name)
                                            If TypeOf objBaseEquipment Is Compressor Then
                                                Dim objBaseCompressor As Compressor = objBaseEquipment
                                                ' A stage is skipped when the base compressor of the
                                                ' same name has the same key on this same cooling
                                                ' system, as the first pass has already shown it.
                                                If objBaseCompressor.CompressorStage.ContainsKey(intCompStageKey) AndAlso objBaseCompressor.CompressorStage(intCompStageKey).CoolingSystemName = strCoolingSystemName Then
                                                    boolFoundFound = True
                                                End If
                                            End If
                                        End If
                                        ' A row is made only when no base match was found. Its
                                        ' label is built exactly as in the base pass, so rows from
                                        ' both passes read alike.
                                        If boolFoundFound = False Then
                                            Dim tdnCompStageLineNode As MeasureLineNode = New MeasureLineNode("Temperature")
                                            tdnChildLineNode.Nodes.Add(tdnCompStageLineNode)
                                            tdnCompStageLineNode.Topic = objProposedCompressor.Name & GetString(LanguageResources.ResourcesString.DESCRIPTION_COMPRESSORSTAGE_INTERCOOLERTOUT, LanguageResources.LanguageSelection.Selected) & CType(intCompStageKey, String) & ")"
                                            tdnCompStageLineNode.TopicLinked = True
                                            tdnCompStageLineNode.Unit = TemperatureUnit
                                            tdnCompStageLineNode.UnitsList = TemperatureUnitList
                                            tdnCompStageLineNode.DecimalPrecision = 1
                                            ' Rows from this pass always carry Decimal.MaxValue as
                                            ' Base and show only the proposed stage's cooling
                                            ' outlet temperature.
                                            tdnCompStageLineNode.Base = New Temperature(Decimal.MaxValue)
                                            tdnCompStageLineNode.Proposed = New Temperature(objProposedCompressor.CompressorStage(intCompStageKey).ToutCoolingStage)
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    Next
                End If
            End If
            ' The second child row is aftercooler inlet water, filled like the intercooler row.
            ' Reassigning tdnChildLineNode makes the loops below attach their rows to this new row
            ' instead of the intercooler row.
            tdnChildLineNode = New MeasureLineNode("Temperature")
            tdnLineNode.Nodes.Add(tdnChildLineNode)
            tdnChildLineNode.Topic = GetString(LanguageResources.ResourcesString.DESCRIPTION_COOLING_INLETWATERTEMP_IN_AFTERCOOLER_WITHHR, LanguageResources.LanguageSelection.Selected)
            tdnChildLineNode.Unit = TemperatureUnit
            tdnChildLineNode.UnitsList = TemperatureUnitList
            tdnChildLineNode.DecimalPrecision = 1
            If Not BaseEquip Is Nothing Then
                tdnChildLineNode.Base = New Temperature(BaseEquip.InletCoolingWaterTemperatureInAftercoolerWithHR)
            Else
                tdnChildLineNode.Base = New Temperature(Decimal.MaxValue)
            End If

            If Not ProposedEquip Is Nothing Then
                tdnChildLineNode.Proposed = New Temperature(ProposedEquip.InletCoolingWaterTemperatureInAftercoolerWithHR)
            Else
                tdnChildLineNode.Proposed = New Temperature(Decimal.MaxValue)
            End If
            ' In the base pass for aftercoolers, each base compressor whose stage at
            ' AFTERCOOLER_INDEX is on this cooling system gets one row. The row is labelled with
            ' the compressor name alone, since a compressor has only one stage under that key.
            If Not BaseEquip Is Nothing Then
                If BaseEquip.IsDirectHeatRecovery = False Then
                    For Each objBaseEquipment As BaseEquipment In mobjControllerTunnel.ModelBase.Equipments
                        If TypeOf objBaseEquipment Is Compressor Then
                            Dim objCompressor As Compressor = objBaseEquipment
                            Dim boolFoundFound As Boolean = False
                            If objCompressor.CompressorStage(AFTERCOOLER_INDEX).CoolingSystemName = strCoolingSystemName Then
                                Dim tdnCompStageLineNode As MeasureLineNode = New MeasureLineNode("Temperature")
                                tdnChildLineNode.Nodes.Add(tdnCompStageLineNode)
                                tdnCompStageLineNode.Topic = objCompressor.Name
                                tdnCompStageLineNode.TopicLinked = True
                                tdnCompStageLineNode.Unit = TemperatureUnit
                                tdnCompStageLineNode.UnitsList = TemperatureUnitList
                                tdnCompStageLineNode.DecimalPrecision = 1
                                ' The base value is the aftercooler stage's cooling outlet
                                ' temperature, or Decimal.MaxValue when the key is absent.
                                If objCompressor.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then
                                    tdnCompStageLineNode.Base = New Temperature(objCompressor.CompressorStage(AFTERCOOLER_INDEX).ToutCoolingStage)
                                Else
                                    tdnCompStageLineNode.Base = New Temperature(Decimal.MaxValue)
                                End If

                                ' The proposed lookup runs only when a proposed system exists;
                                ' otherwise boolFoundFound stays False and proposed falls back to
                                ' Decimal.MaxValue below.
                                If Not ProposedEquip Is Nothing Then
                                    Dim objProposedEquipment As BaseEquipment
                                    objProposedEquipment = mobjControllerTunnel.ModelProposed.Equipments.Find(objCompressor.Name)
                                    If TypeOf objProposedEquipment Is Compressor Then
                                        Dim objProposedCompressor As Compressor = objProposedEquipment
                                        ' Unlike the intercooler pass, the proposed value is used
                                        ' here only when the proposed compressor's aftercooler
                                        ' stage is on this same cooling system.
                                        If objProposedCompressor.CompressorStage(AFTERCOOLER_INDEX).CoolingSystemName = strCoolingSystemName Then

                                            If objProposedCompressor.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then
                                                tdnCompStageLineNode.Proposed = New Temperature(objProposedCompressor.CompressorStage(AFTERCOOLER_INDEX).ToutCoolingStage)
                                            Else
                                                tdnCompStageLineNode.Proposed = New Temperature(Decimal.MaxValue)
                                            End If
                                            boolFoundFound = True
                                        End If
                                    End If
                                End If
                                ' This covers three cases: no proposed system, no same-named
                                ' proposed compressor, or a proposed aftercooler on another
                                ' cooling system.
                                If boolFoundFound = False Then
                                    tdnCompStageLineNode.Proposed = New Temperature(Decimal.MaxValue)
                                End If
                            End If
                        End If
                    Next
                End If
            End If
            ' In the proposed pass for aftercoolers, a proposed compressor whose aftercooler is on
            ' this system gets a new row. The exception is when the same-named base compressor
            ' also has its aftercooler on this system.
            If Not ProposedEquip Is Nothing Then
                If ProposedEquip.IsDirectHeatRecovery = False Then
                    For Each objProposedEquip As BaseEquipment In mobjControllerTunnel.ModelProposed.Equipments
                        If TypeOf objProposedEquip Is Compressor Then
                            Dim objProposedCompressor As Compressor = objProposedEquip
                            Dim boolFoundFound As Boolean = False
                            If objProposedCompressor.CompressorStage(AFTERCOOLER_INDEX).CoolingSystemName = strCoolingSystemName Then
                                Dim objBaseEquipment As BaseEquipment
                                objBaseEquipment = mobjControllerTunnel.ModelBase.Equipments.Find(objProposedCompressor.Name)
                                If TypeOf objBaseEquipment Is Compressor Then
                                    Dim objCompressor As Compressor = objBaseEquipment
                                    If objCompressor.CompressorStage(AFTERCOOLER_INDEX).CoolingSystemName = strCoolingSystemName Then
                                        boolFoundFound = True
                                    End If
                                End If
                                If boolFoundFound = False Then
                                    Dim tdnCompStageLineNode As MeasureLineNode = New MeasureLineNode("Temperature")
                                    tdnChildLineNode.Nodes.Add(tdnCompStageLineNode)
                                    tdnCompStageLineNode.Topic = objProposedCompressor.Name
                                    tdnCompStageLineNode.TopicLinked = True
                                    tdnCompStageLineNode.Unit = TemperatureUnit
                                    tdnCompStageLineNode.UnitsList = TemperatureUnitList
                                    tdnCompStageLineNode.DecimalPrecision = 1
                                    ' Base is fixed at Decimal.MaxValue. Proposed is the
                                    ' aftercooler stage's outlet temperature, or Decimal.MaxValue
                                    ' if the key is missing.
                                    tdnCompStageLineNode.Base = New Temperature(Decimal.MaxValue)
                                    If objProposedCompressor.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then
                                        tdnCompStageLineNode.Proposed = New Temperature(objProposedCompressor.CompressorStage(AFTERCOOLER_INDEX).ToutCoolingStage)
                                    Else
                                        tdnCompStageLineNode.Proposed = New Temperature(Decimal.MaxValue)
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            End If
            ' The third child row is oil cooler inlet water, filled the same way. The two loops
            ' below attach their compressor rows to it.
            tdnChildLineNode = New MeasureLineNode("Temperature")
            tdnLineNode.Nodes.Add(tdnChildLineNode)
            tdnChildLineNode.Topic = GetString(LanguageResources.ResourcesString.DESCRIPTION_COOLING_INLETWATERTEMP_IN_OILCOOLER_WITHHR, LanguageResources.LanguageSelection.Selected)
            tdnChildLineNode.Unit = TemperatureUnit
            tdnChildLineNode.UnitsList = TemperatureUnitList
            tdnChildLineNode.DecimalPrecision = 1
            If Not BaseEquip Is Nothing Then
                tdnChildLineNode.Base = New Temperature(BaseEquip.InletCoolingWaterTemperatureInOilcoolerWithHR)
            Else
                tdnChildLineNode.Base = New Temperature(Decimal.MaxValue)
            End If

            If Not ProposedEquip Is Nothing Then
                tdnChildLineNode.Proposed = New Temperature(ProposedEquip.InletCoolingWaterTemperatureInOilcoolerWithHR)
            Else
                tdnChildLineNode.Proposed = New Temperature(Decimal.MaxValue)
            End If
            ' In the base pass for oil coolers, ContainsKey is tested before the stage at
            ' OILCOOLER_INDEX is read, so compressors without that key are passed over. Each
            ' compressor whose oil cooler is on this system gets a row labelled with its name.
            If Not BaseEquip Is Nothing Then
                If BaseEquip.IsDirectHeatRecovery = False Then
                    For Each objBaseEquipment As BaseEquipment In mobjControllerTunnel.ModelBase.Equipments
                        If TypeOf objBaseEquipment Is Compressor Then
                            Dim objCompressor As Compressor = objBaseEquipment
                            Dim boolFoundFound As Boolean = False
                            If objCompressor.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                                If objCompressor.CompressorStage(OILCOOLER_INDEX).CoolingSystemName = strCoolingSystemName Then
                                    Dim tdnCompStageLineNode As MeasureLineNode = New MeasureLineNode("Temperature")
                                    tdnChildLineNode.Nodes.Add(tdnCompStageLineNode)
                                    tdnCompStageLineNode.Topic = objCompressor.Name
                                    tdnCompStageLineNode.TopicLinked = True
                                    tdnCompStageLineNode.Unit = TemperatureUnit
                                    tdnCompStageLineNode.UnitsList = TemperatureUnitList
                                    tdnCompStageLineNode.DecimalPrecision = 1
                                    tdnCompStageLineNode.Base = New Temperature(objCompressor.CompressorStage(OILCOOLER_INDEX).ToutCoolingStage)
                                    If Not ProposedEquip Is Nothing Then
                                        Dim objProposedEquipment As BaseEquipment
                                        objProposedEquipment = mobjControllerTunnel.ModelProposed.Equipments.Find(objCompressor.Name)
                                        If TypeOf objProposedEquipment Is Compressor Then
                                            Dim objProposedCompressor As Compressor = objProposedEquipment
                                            If objProposedCompressor.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                                                ' The proposed value requires the same-named
                                                ' proposed compressor to have an oil cooler stage on
                                                ' this same cooling system; otherwise the row keeps
                                                ' Decimal.MaxValue for proposed.
                                                If objProposedCompressor.CompressorStage(OILCOOLER_INDEX).CoolingSystemName = strCoolingSystemName Then
                                                    tdnCompStageLineNode.Proposed = New Temperature(objProposedCompressor.CompressorStage(OILCOOLER_INDEX).ToutCoolingStage)
                                                    boolFoundFound = True
                                                End If
                                            End If
                                        End If
                                    End If
                                    ' This covers four cases: no proposed system, no same-named
                                    ' proposed compressor, no oil cooler key in it, or an oil
                                    ' cooler on another system.
                                    If boolFoundFound = False Then
                                        tdnCompStageLineNode.Proposed = New Temperature(Decimal.MaxValue)
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            End If
            ' The proposed pass for oil coolers adds a row for each proposed compressor whose oil
            ' cooler is on this system. The exception is when the same-named base compressor also
            ' has an oil cooler stage on this system.
            If Not ProposedEquip Is Nothing Then
                If ProposedEquip.IsDirectHeatRecovery = False Then
                    For Each objProposedEquip As BaseEquipment In mobjControllerTunnel.ModelProposed.Equipments
                        If TypeOf objProposedEquip Is Compressor Then
                            Dim objProposedCompressor As Compressor = objProposedEquip
                            Dim boolFoundFound As Boolean = False
                            If objProposedCompressor.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                                If objProposedCompressor.CompressorStage(OILCOOLER_INDEX).CoolingSystemName = strCoolingSystemName Then
                                    Dim objBaseEquipment As BaseEquipment
                                    objBaseEquipment = mobjControllerTunnel.ModelBase.Equipments.Find(objProposedCompressor.Name)
                                    If TypeOf objBaseEquipment Is Compressor Then
                                        Dim objCompressor As Compressor = objBaseEquipment
                                        ' Both the key and the cooling system name must match for
                                        ' the base compressor to count as a duplicate; a base oil
                                        ' cooler on another system does not suppress the row.
                                        If objCompressor.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                                            If objCompressor.CompressorStage(OILCOOLER_INDEX).CoolingSystemName = strCoolingSystemName Then
                                                boolFoundFound = True
                                            End If
                                        End If
                                    End If
                                    ' Example: base "C1" has its oil cooler on another system and
                                    ' proposed "C1" has it on this one. The base pass made no row,
                                    ' so this pass adds "C1" with Base set to Decimal.MaxValue and
                                    ' the proposed outlet temperature.
                                    If boolFoundFound = False Then
                                        Dim tdnCompStageLineNode As MeasureLineNode = New MeasureLineNode("Temperature")
                                        tdnChildLineNode.Nodes.Add(tdnCompStageLineNode)
                                        tdnCompStageLineNode.Topic = objProposedCompressor.Name
                                        tdnCompStageLineNode.TopicLinked = True
                                        tdnCompStageLineNode.Unit = TemperatureUnit
                                        tdnCompStageLineNode.UnitsList = TemperatureUnitList
                                        tdnCompStageLineNode.DecimalPrecision = 1
                                        tdnCompStageLineNode.Base = New Temperature(Decimal.MaxValue)
                                        tdnCompStageLineNode.Proposed = New Temperature(objProposedCompressor.CompressorStage(OILCOOLER_INDEX).ToutCoolingStage)
                                    End If

                                End If
                            End If
                        End If
                    Next
                End If
            End If
            ' The caller gets the top row with its three child rows, each possibly holding
            ' per-compressor rows. When every present side is direct heat recovery, the three
            ' children have no rows below them.
            Return tdnLineNode
        End Function
        ''' <summary>
        ''' This is the outlet counterpart of the inlet builder. It makes one row with the system's
        ''' outlet temperature with heat recovery, using the unit setting for heat-recovery outlet
        ''' temperature, and adds no child rows.
        ''' </summary>
        Private Function BuildCoolingSystem_OutletCoolingWaterTemperatureWithHRLine(ByRef BaseEquip As CoolingSystem, ByRef ProposedEquip As CoolingSystem) As AbstractLineNode
            Dim TemperatureUnit As Temperature.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.HR_OutletCoolingWaterAirTemperature)
            Dim TemperatureUnitList As List(Of AUnit) = UnitUtil.GetUnitsList(Temperature.Unit.BaseUnit, 1)
            Dim tdnLineNode As MeasureLineNode = New MeasureLineNode("Temperature")
            Dim strCoolingSystemName As String = ""
            If Not BaseEquip Is Nothing Then
                strCoolingSystemName = BaseEquip.Name
            End If
            If Not ProposedEquip Is Nothing Then
                strCoolingSystemName = ProposedEquip.Name
            End If
            tdnLineNode.Topic = GetString(LanguageResources.ResourcesString.DESCRIPTION_COOLING_OUTLETWATERTEMP_WITHHR, LanguageResources.LanguageSelection.Selected)
            tdnLineNode.Unit = TemperatureUnit
            tdnLineNode.UnitsList = TemperatureUnitList
            tdnLineNode.DecimalPrecision = 1
            ' The null handling matches the inlet row: a side with no cooling system gets
            ' Decimal.MaxValue.
            If Not BaseEquip Is Nothing Then
                tdnLineNode.Base = New Temperature(BaseEquip.OutletCoolingWaterTemperatureWithHR)
            Else
                tdnLineNode.Base = New Temperature(Decimal.MaxValue)
            End If

            If Not ProposedEquip Is Nothing Then
                tdnLineNode.Proposed = New Temperature(ProposedEquip.OutletCoolingWaterTemperatureWithHR)
            Else
                tdnLineNode.Proposed = New Temperature(Decimal.MaxValue)
            End If
            ' The row is returned as a leaf, since nothing in this method adds child nodes.
            Return tdnLineNode
        End Function


#End Region    'Function Build Line Nodes


    End Class
End Namespace
