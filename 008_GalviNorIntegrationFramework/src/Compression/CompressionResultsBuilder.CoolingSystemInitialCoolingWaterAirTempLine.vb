' Builds one results-tree row that compares a cooling system's initial cooling water/air
' temperature without HR between the base and proposed models. The returned root line holds the
' system's own values. It gets three child lines in fixed order: intercooler, aftercooler and oil
' cooler, each with the system-level value for that cooler type. Under each child, matching
' equipment is listed in two passes. The first walks the base model and pairs each item with the
' same-named proposed item; the second walks the proposed model and adds only items that found no
' base partner. Direct heat recovery on a side replaces that side's cooler-level and item values
' with Decimal.MaxValue or a default-constructed Temperature, but leaves the root line alone.
Option Strict On

Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.LanguageResources

Namespace Compression
    Partial Public Class CompressionResultsBuilder
        Inherits AResultsBuilder

#Region " Class variables "

#End Region

#Region " Methods "

#Region " Cooling system "

        ''' <summary>
        ''' Builds the line for the 'Initial cooling water/air temperature (without HR)'
        ''' </summary>
        ''' <param name="BaseEquip">The base cooling equipement</param>
        ''' <param name="ProposedEquip">The proposed cooling system</param>
        ''' <returns>The resulting graphic node</returns>
        ''' <remarks></remarks>
        Private Function BuildCoolingSystem_InitialCoolingWaterAirTempWithoutHRLine(ByRef BaseEquip As CoolingSystem, ByRef ProposedEquip As CoolingSystem) As AbstractLineNode
            ' The display unit comes from the unit manager's setting for the cooling system's
            ' initial cooling water/air temperature. This one unit is given to every node the
            ' method creates, so all rows of the tree show the same unit.
            Dim objTempUnit As Temperature.Unit = CType(Me.mobjUnitManager.GetUnitFor(BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.HRP_InitialCoolingWaterAirTemperature), Temperature.Unit)
            ' Choices for the unit picker, built from the Temperature base unit; the same list
            ' variable is assigned to every node below.
            Dim objTempUnits As List(Of AUnit) = UnitUtil.GetUnitsList(Temperature.Unit.BaseUnit, 1).ToList()
            ' objPartOfLine is reused for each cooler-type child and Subpart for each equipment
            ' row. Sections attach rows to whatever objPartOfLine holds at that moment, so the
            ' order of the sections decides which child each row lands under.
            Dim objLine, objPartOfLine, Subpart As MeasureLineNode

            'Create the main line 
            objLine = New MeasureLineNode("Temperature")
            'General attributes
            Dim blnBaseHR As Boolean = False
            ' Both flags stay False when their side's equipment is Nothing, so the HR branches
            ' below only take effect for existing equipment flagged as direct heat recovery.
            Dim blnProposedHR As Boolean = False
            ' This name is the key for finding compressor stages and centralized aftercoolers that
            ' belong to this system in both models; it stays empty when neither side exists.
            Dim strCollingSystemName As String = ""
            If Not BaseEquip Is Nothing Then strCollingSystemName = BaseEquip.Name
            ' Assigned after the base name, so the proposed name wins. Example: base system "CS-A"
            ' and proposed "CS-B" give "CS-B", and base stages tied to "CS-A" are then not listed.
            If Not ProposedEquip Is Nothing Then strCollingSystemName = ProposedEquip.Name
            objLine.Topic = ResourcesUtil.GetString(3095)
            objLine.Unit = objTempUnit
            objLine.UnitsList = objTempUnits
            ' Every node in this tree uses one decimal place.
            objLine.DecimalPrecision = 1
            ' The root line shows the system's value even when HR is set; only the cooler-type
            ' children and their rows read the HR flags. A missing side gets Decimal.MaxValue
            ' instead of a reading.
            If BaseEquip Is Nothing = False Then
                objLine.Base = New Temperature(BaseEquip.InitialCoolingWaterAirTemperatureWithoutHR)
                ' Read here, before any child is built, because every later section depends on it.
                blnBaseHR = BaseEquip.IsDirectHeatRecovery
            Else : objLine.Base = New Temperature(Decimal.MaxValue)
            End If
            If ProposedEquip Is Nothing = False Then
                objLine.Proposed = New Temperature(ProposedEquip.InitialCoolingWaterAirTemperatureWithoutHR)
                blnProposedHR = ProposedEquip.IsDirectHeatRecovery
            Else : objLine.Proposed = New Temperature(Decimal.MaxValue)
            End If

            'ISINTERCOOL
            objPartOfLine = New MeasureLineNode("Temperature")
            ' The child is attached before it is filled; the intercooler stage rows built below
            ' are added to this same node.
            objLine.Nodes.Add(objPartOfLine)
            objPartOfLine.Topic = ResourcesUtil.GetString(987)
            objPartOfLine.Unit = objTempUnit
            objPartOfLine.UnitsList = objTempUnits
            objPartOfLine.DecimalPrecision = 1
            ' VB's And evaluates both operands, but the second is a plain Boolean, so a Nothing
            ' BaseEquip still reaches the Else branch without being dereferenced. Example: base
            ' exists with IsDirectHeatRecovery True, so Base becomes Decimal.MaxValue.
            If Not BaseEquip Is Nothing And blnBaseHR = False Then
                objPartOfLine.Base = New Temperature(BaseEquip.InitialCoolingWaterAirTemperatureWithoutHRInIntercooler)
            Else : objPartOfLine.Base = New Temperature(Decimal.MaxValue)
            End If
            ' Same rule for the proposed side: a missing system or direct HR gives
            ' Decimal.MaxValue.
            If Not ProposedEquip Is Nothing And blnProposedHR = False Then
                objPartOfLine.Proposed = New Temperature(ProposedEquip.InitialCoolingWaterAirTemperatureWithoutHRInIntercooler)
            Else : objPartOfLine.Proposed = New Temperature(Decimal.MaxValue)
            End If

            ''''''''''''''''''''''''''''''''''''''''
            'The stages of the Compressor if COOL = cooling system
            ''''''''''''''''''''''''''''''''''''''''
            'The Base
            If Not BaseEquip Is Nothing Then
                ' First pass. Every base compressor stage tied to this cooling system gets a row.
                ' Its proposed counterpart, meaning the same compressor name, the same stage key
                ' and the same cooling system name, fills the Proposed column when it exists.
                For Each objEquip As BaseEquipment In mobjControllerTunnel.ModelBase.Equipments
                    If TypeOf objEquip Is Compressor Then
                        Dim objComp As Compressor = CType(objEquip, Compressor)
                        ' Each stage key is one candidate row, so a compressor can add several
                        ' rows here.
                        For Each i As Integer In objComp.CompressorStage.Keys
                            ' Reset for every stage so a match on one stage does not carry over to
                            ' the next.
                            Dim blnFound As Boolean = False
                            ' Keys -2 and -1 are left out of the intercooler list; every other key
                            ' is treated as a numbered stage.
                            If i <> -2 And i <> -1 Then
                                If objComp.CompressorStage(i).CoolingSystemName = strCollingSystemName Then
                                    Subpart = New MeasureLineNode("Temperature")
                                    objPartOfLine.Nodes.Add(Subpart)
                                    ' Example: compressor "C1" with stage key 3 gives "C1", then
                                    ' resource text 3117, then "3)".
                                    Subpart.Topic = objComp.Name & ResourcesUtil.GetString(3117) & CType(i, String) & ")"
                                    Subpart.TopicLinked = True
                                    Subpart.Unit = objTempUnit
                                    Subpart.UnitsList = objTempUnits
                                    Subpart.DecimalPrecision = 1
                                    ' Under base HR the row gets a default-constructed Temperature
                                    ' instead of the stage's ToutCoolingStage.
                                    If blnBaseHR = True Then
                                        Subpart.Base = New Temperature()
                                    Else : Subpart.Base = New Temperature(objComp.CompressorStage(i).ToutCoolingStage)
                                    End If

                                    If Not ProposedEquip Is Nothing Then
                                        ' Lookup is by compressor name. If nothing is found,
                                        ' TypeOf on Nothing is False, so the proposed side is
                                        ' simply treated as absent.
                                        Dim objProposedEquipParent As BaseEquipment = mobjControllerTunnel.ModelProposed.Equipments.Find(objComp.Name)
                                        If TypeOf objProposedEquipParent Is Compressor Then
                                            Dim objComp2 As Compressor = CType(objProposedEquipParent, Compressor)
                                            ' Stage keys must match exactly: base stage 2 only
                                            ' pairs with proposed stage 2, even if other proposed
                                            ' stages use the same cooling system.
                                            If objComp2.CompressorStage.ContainsKey(i) Then
                                                If objComp2.CompressorStage(i).CoolingSystemName = strCollingSystemName Then
                                                    If blnProposedHR = True Then
                                                        Subpart.Proposed = New Temperature()
                                                    Else : Subpart.Proposed = New Temperature(objComp2.CompressorStage(i).ToutCoolingStage)
                                                    End If
                                                    ' Only decides the fallback below; the proposed pass
                                                    ' repeats the match test on its own and does not
                                                    ' read this flag.
                                                    blnFound = True
                                                End If
                                            End If
                                        End If
                                    End If

                                    ' Base-only stage: the Proposed column gets a
                                    ' default-constructed Temperature.
                                    If blnFound = False Then
                                        Subpart.Proposed = New Temperature()
                                    End If

                                End If
                            End If
                        Next
                    End If
                Next
            End If

            'The Proposed
            If Not ProposedEquip Is Nothing Then
                ' Second pass, the mirror of the first: a proposed stage on this system gets a row
                ' only if no base compressor with the same name has the same key on the same
                ' system. Example: proposed C1 stage 1 paired in the first pass is skipped;
                ' proposed C2 stage 1 with no base C2 is added.
                For Each objEquip As BaseEquipment In mobjControllerTunnel.ModelProposed.Equipments
                    If TypeOf objEquip Is Compressor Then
                        Dim objComp As Compressor = CType(objEquip, Compressor)
                        For Each i As Integer In objComp.CompressorStage.Keys
                            If i <> -2 And i <> -1 Then
                                If objComp.CompressorStage(i).CoolingSystemName = strCollingSystemName Then
                                    ' Starts False, so a missing base system counts as no
                                    ' counterpart and every matching proposed stage is listed.
                                    Dim blnBaseEquipFound As Boolean = False
                                    If Not BaseEquip Is Nothing Then
                                        Dim objBaseEquipParent As BaseEquipment = mobjControllerTunnel.ModelBase.Equipments.Find(objComp.Name)
                                        If TypeOf objBaseEquipParent Is Compressor Then
                                            Dim objComp2 As Compressor = CType(objBaseEquipParent, Compressor)
                                            If objComp2.CompressorStage.ContainsKey(i) Then
                                                If objComp2.CompressorStage(i).CoolingSystemName = strCollingSystemName Then
                                                    blnBaseEquipFound = True
                                                End If
                                            End If
                                        End If
                                    End If
                                    ' Proposed-only rows are appended after all base-driven rows,
                                    ' with a default-constructed Base.
                                    If blnBaseEquipFound = False Then
                                        Subpart = New MeasureLineNode("Temperature")
                                        objPartOfLine.Nodes.Add(Subpart)
                                        Subpart.Topic = objComp.Name & ResourcesUtil.GetString(3117) & CType(i, String) & ")"
                                        Subpart.TopicLinked = True
                                        Subpart.Unit = objTempUnit
                                        Subpart.UnitsList = objTempUnits
                                        Subpart.DecimalPrecision = 1
                                        Subpart.Base = New Temperature()
                                        ' Under proposed HR the value becomes a default
                                        ' Temperature, as in the first pass.
                                        If blnProposedHR = True Then
                                            Subpart.Proposed = New Temperature()
                                        Else : Subpart.Proposed = New Temperature(objComp.CompressorStage(i).ToutCoolingStage)
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
            End If

            ''''''''''''''''''''''''''''''''''''''''
            'The Compressor if AFTERCOOL
            ''''''''''''''''''''''''''''''''''''''''
            objPartOfLine = New MeasureLineNode("Temperature")
            ' From here objPartOfLine is the aftercooler child. Both the compressor aftercooler
            ' rows and the centralized aftercooler rows below attach to it, so those sections must
            ' run before it is reassigned for the oil cooler.
            objLine.Nodes.Add(objPartOfLine)
            objPartOfLine.Topic = ResourcesUtil.GetString(988)
            objPartOfLine.Unit = objTempUnit
            objPartOfLine.UnitsList = objTempUnits
            objPartOfLine.DecimalPrecision = 1
            ' Same absent-or-HR rule as the intercooler child, using the system's aftercooler
            ' value.
            If Not BaseEquip Is Nothing And blnBaseHR = False Then
                objPartOfLine.Base = New Temperature(BaseEquip.InitialCoolingWaterAirTemperatureWithoutHRInAftercooler)
            Else : objPartOfLine.Base = New Temperature(Decimal.MaxValue)
            End If
            If Not ProposedEquip Is Nothing And blnProposedHR = False Then
                objPartOfLine.Proposed = New Temperature(ProposedEquip.InitialCoolingWaterAirTemperatureWithoutHRInAftercooler)
            Else : objPartOfLine.Proposed = New Temperature(Decimal.MaxValue)
            End If

            'The Base
            If Not BaseEquip Is Nothing Then
                ' Each base compressor adds at most one row here: its AFTERCOOLER_INDEX stage, and
                ' only when that stage is on this cooling system.
                For Each objEquip As BaseEquipment In mobjControllerTunnel.ModelBase.Equipments
                    If TypeOf objEquip Is Compressor Then
                        Dim objComp As Compressor = CType(objEquip, Compressor)
                        ' Declared per compressor, so one compressor's match does not affect the
                        ' next compressor.
                        Dim blnFound As Boolean = False
                        ' AndAlso keeps the stage from being indexed when the compressor has no
                        ' AFTERCOOLER_INDEX entry.
                        If objComp.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) AndAlso objComp.CompressorStage(AFTERCOOLER_INDEX).CoolingSystemName = strCollingSystemName Then
                            Subpart = New MeasureLineNode("Temperature")
                            objPartOfLine.Nodes.Add(Subpart)
                            ' Rows in this section carry the compressor name only, with no stage
                            ' number, since there is a single aftercooler stage per compressor.
                            Subpart.Topic = objComp.Name
                            Subpart.TopicLinked = True
                            Subpart.Unit = objTempUnit
                            Subpart.UnitsList = objTempUnits
                            Subpart.DecimalPrecision = 1
                            ' ContainsKey is already true inside this branch, so only the HR flag
                            ' chooses between the stage value and a default Temperature.
                            If objComp.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) And blnBaseHR = False Then
                                Subpart.Base = New Temperature(objComp.CompressorStage(AFTERCOOLER_INDEX).ToutCoolingStage)
                            Else : Subpart.Base = New Temperature()
                            End If

                            If Not ProposedEquip Is Nothing Then
                                ' Pairs by compressor name, as in the intercooler pass; a missing
                                ' or non-compressor result leaves blnFound False.
                                Dim objProposedEquipParent As BaseEquipment = mobjControllerTunnel.ModelProposed.Equipments.Find(objComp.Name)
                                If TypeOf objProposedEquipParent Is Compressor Then
                                    Dim objComp2 As Compressor = CType(objProposedEquipParent, Compressor)
                                    If objComp2.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) AndAlso objComp2.CompressorStage(AFTERCOOLER_INDEX).CoolingSystemName = strCollingSystemName Then
                                        ' The key test repeats the one above, so again only the
                                        ' proposed HR flag decides the value.
                                        If objComp2.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) And (blnProposedHR = False) Then
                                            Subpart.Proposed = New Temperature(objComp2.CompressorStage(AFTERCOOLER_INDEX).ToutCoolingStage)
                                        Else : Subpart.Proposed = New Temperature()
                                        End If
                                        blnFound = True
                                    End If
                                End If
                            End If

                            ' No proposed aftercooler stage on this system: the Proposed column
                            ' gets a default Temperature.
                            If blnFound = False Then
                                Subpart.Proposed = New Temperature()
                            End If

                        End If
                    End If
                Next
            End If

            'The Proposed
            If Not ProposedEquip Is Nothing Then
                ' Mirror pass: proposed compressors whose aftercooler stage is on this system but
                ' that have no base counterpart get a row with a default Base.
                For Each objEquip As BaseEquipment In mobjControllerTunnel.ModelProposed.Equipments
                    If TypeOf objEquip Is Compressor Then
                        Dim objComp As Compressor = CType(objEquip, Compressor)
                        If objComp.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) AndAlso objComp.CompressorStage(AFTERCOOLER_INDEX).CoolingSystemName = strCollingSystemName Then
                            Dim blnBaseEquipFound As Boolean = False
                            ' Find runs even when BaseEquip is Nothing; the AndAlso on the next
                            ' line then ignores its result, so the row is added.
                            Dim objBaseEquipParent As BaseEquipment = mobjControllerTunnel.ModelBase.Equipments.Find(objComp.Name)
                            If Not BaseEquip Is Nothing AndAlso TypeOf objBaseEquipParent Is Compressor Then
                                Dim objComp2 As Compressor = CType(objBaseEquipParent, Compressor)
                                If objComp2.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) AndAlso objComp2.CompressorStage(AFTERCOOLER_INDEX).CoolingSystemName = strCollingSystemName Then
                                    blnBaseEquipFound = True
                                End If
                            End If
                            If blnBaseEquipFound = False Then
                                Subpart = New MeasureLineNode("Temperature")
                                objPartOfLine.Nodes.Add(Subpart)
                                Subpart.Topic = objComp.Name
                                Subpart.TopicLinked = True
                                Subpart.Unit = objTempUnit
                                Subpart.UnitsList = objTempUnits
                                Subpart.DecimalPrecision = 1
                                Subpart.Base = New Temperature()
                                ' ContainsKey holds here as well; the HR flag alone picks the
                                ' value.
                                If objComp.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) And (blnProposedHR = False) Then
                                    Subpart.Proposed = New Temperature(objComp.CompressorStage(AFTERCOOLER_INDEX).ToutCoolingStage)
                                Else : Subpart.Proposed = New Temperature()
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            ''''''''''''''''''''''''''''''''''''''''
            'The centralized aftercoolers if AFTERCOOL
            ''''''''''''''''''''''''''''''''''''''''
            'The Base 
            If Not BaseEquip Is Nothing Then
                ' Centralized aftercoolers are separate equipment, not compressor stages. Each
                ' one's own CoolingSystemName and ToutCoolingWaterAir are used, and pairing is by
                ' equipment name, still under the aftercooler child.
                For Each objEquip As BaseEquipment In mobjControllerTunnel.ModelBase.Equipments
                    If TypeOf objEquip Is CentralizedAftercooler Then
                        Dim objAfter As CentralizedAftercooler = CType(objEquip, CentralizedAftercooler)
                        ' Reset for each aftercooler so pairing results do not leak between items.
                        Dim blnFound As Boolean = False
                        If objAfter.CoolingSystemName = strCollingSystemName Then
                            Subpart = New MeasureLineNode("Temperature")
                            objPartOfLine.Nodes.Add(Subpart)
                            Subpart.Topic = objAfter.Name
                            Subpart.TopicLinked = True
                            Subpart.Unit = objTempUnit
                            Subpart.UnitsList = objTempUnits
                            Subpart.DecimalPrecision = 1
                            ' Base HR gives a default Temperature in place of ToutCoolingWaterAir.
                            If blnBaseHR = True Then
                                Subpart.Base = New Temperature()
                            Else : Subpart.Base = New Temperature(objAfter.ToutCoolingWaterAir)
                            End If
                            If Not ProposedEquip Is Nothing Then
                                ' Same-named proposed equipment must also be a
                                ' CentralizedAftercooler; any other type, or Nothing, counts as no
                                ' counterpart.
                                Dim objProposedEquipParent As BaseEquipment = mobjControllerTunnel.ModelProposed.Equipments.Find(objAfter.Name)
                                If TypeOf objProposedEquipParent Is CentralizedAftercooler Then
                                    Dim objAfter2 As CentralizedAftercooler = CType(objProposedEquipParent, CentralizedAftercooler)
                                    ' The proposed aftercooler must feed the same cooling system;
                                    ' a same-named one on another system leaves this row's
                                    ' Proposed at default.
                                    If objAfter2.CoolingSystemName = strCollingSystemName Then
                                        If blnProposedHR = True Then
                                            Subpart.Proposed = New Temperature()
                                        Else : Subpart.Proposed = New Temperature(objAfter2.ToutCoolingWaterAir)
                                        End If
                                        blnFound = True
                                    End If
                                End If
                            End If

                            ' Base-only aftercooler: the Proposed column gets a default
                            ' Temperature.
                            If blnFound = False Then
                                Subpart.Proposed = New Temperature()
                            End If

                        End If
                    End If
                Next
            End If

            'The Proposed
            If Not ProposedEquip Is Nothing Then
                ' Mirror pass adding proposed centralized aftercoolers on this system that have no
                ' same-named base aftercooler on the same system.
                For Each objEquip As BaseEquipment In mobjControllerTunnel.ModelProposed.Equipments
                    If TypeOf objEquip Is CentralizedAftercooler Then
                        Dim objAfter As CentralizedAftercooler = CType(objEquip, CentralizedAftercooler)
                        If objAfter.CoolingSystemName = strCollingSystemName Then
                            Dim blnBaseEquipFound As Boolean = False
                            ' Pairing test: same name, CentralizedAftercooler type and same
                            ' cooling system name in the base model.
                            Dim objBaseEquipParent As BaseEquipment = mobjControllerTunnel.ModelBase.Equipments.Find(objAfter.Name)
                            If TypeOf objBaseEquipParent Is CentralizedAftercooler Then
                                Dim objAfter2 As CentralizedAftercooler = CType(objBaseEquipParent, CentralizedAftercooler)
                                If objAfter2.CoolingSystemName = strCollingSystemName Then
                                    blnBaseEquipFound = True
                                End If
                            End If
                            If blnBaseEquipFound = False Then
                                Subpart = New MeasureLineNode("Temperature")
                                objPartOfLine.Nodes.Add(Subpart)
                                Subpart.Topic = objAfter.Name
                                Subpart.TopicLinked = True
                                Subpart.Unit = objTempUnit
                                Subpart.UnitsList = objTempUnits
                                Subpart.DecimalPrecision = 1
                                Subpart.Base = New Temperature()
                                ' Proposed HR gives a default Temperature in place of
                                ' ToutCoolingWaterAir.
                                If blnProposedHR = True Then
                                    Subpart.Proposed = New Temperature()
                                Else : Subpart.Proposed = New Temperature(objAfter.ToutCoolingWaterAir)
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            'INLETOIL Compressor model
            objPartOfLine = New MeasureLineNode("Temperature")
            ' From here objPartOfLine is the oil cooler child, the last child added to the root.
            objLine.Nodes.Add(objPartOfLine)
            objPartOfLine.Topic = ResourcesUtil.GetString(2062)
            objPartOfLine.Unit = objTempUnit
            objPartOfLine.UnitsList = objTempUnits
            objPartOfLine.DecimalPrecision = 1
            ' Same absent-or-HR rule, using the system's oil cooler value.
            If Not BaseEquip Is Nothing And blnBaseHR = False Then
                objPartOfLine.Base = New Temperature(BaseEquip.InitialCoolingWaterAirTemperatureWithoutHRInOilcooler)
            Else : objPartOfLine.Base = New Temperature(Decimal.MaxValue)
            End If
            If Not ProposedEquip Is Nothing And blnProposedHR = False Then
                objPartOfLine.Proposed = New Temperature(ProposedEquip.InitialCoolingWaterAirTemperatureWithoutHRInOilcooler)
            Else : objPartOfLine.Proposed = New Temperature(Decimal.MaxValue)
            End If
            ''''''''''''''''''''''''''''''''''''''''
            'The Compressor if INLETOIL
            ''''''''''''''''''''''''''''''''''''''''
            'The Base
            If Not BaseEquip Is Nothing Then
                ' Base compressors whose OILCOOLER_INDEX stage is on this system; the nested Ifs
                ' make sure the stage is indexed only after ContainsKey succeeds.
                For Each objEquip As BaseEquipment In mobjControllerTunnel.ModelBase.Equipments
                    If TypeOf objEquip Is Compressor Then
                        Dim objComp As Compressor = CType(objEquip, Compressor)
                        ' Declared per compressor so the fallback below judges each compressor
                        ' separately.
                        Dim blnFound As Boolean = False
                        If objComp.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                            If objComp.CompressorStage(OILCOOLER_INDEX).CoolingSystemName = strCollingSystemName Then
                                Subpart = New MeasureLineNode("Temperature")
                                objPartOfLine.Nodes.Add(Subpart)
                                Subpart.Topic = objComp.Name
                                Subpart.TopicLinked = True
                                Subpart.Unit = objTempUnit
                                Subpart.UnitsList = objTempUnits
                                Subpart.DecimalPrecision = 1
                                ' Base HR gives a default Temperature in place of the oil cooler
                                ' stage's ToutCoolingStage.
                                If blnBaseHR = True Then
                                    Subpart.Base = New Temperature()
                                Else : Subpart.Base = New Temperature(objComp.CompressorStage(OILCOOLER_INDEX).ToutCoolingStage)
                                End If

                                If Not ProposedEquip Is Nothing Then
                                    ' Pairs by compressor name, then checks that the proposed
                                    ' compressor has the same oil cooler key on the same cooling
                                    ' system.
                                    Dim objProposedEquipParent As BaseEquipment = mobjControllerTunnel.ModelProposed.Equipments.Find(objComp.Name)
                                    If TypeOf objProposedEquipParent Is Compressor Then
                                        Dim objComp2 As Compressor = CType(objProposedEquipParent, Compressor)
                                        If objComp2.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                                            If objComp2.CompressorStage(OILCOOLER_INDEX).CoolingSystemName = strCollingSystemName Then
                                                If blnProposedHR = True Then
                                                    Subpart.Proposed = New Temperature()
                                                Else : Subpart.Proposed = New Temperature(objComp2.CompressorStage(OILCOOLER_INDEX).ToutCoolingStage)
                                                End If
                                                blnFound = True
                                            End If
                                        End If
                                    End If
                                End If

                                ' No matching proposed oil cooler stage: the Proposed column gets
                                ' a default Temperature.
                                If blnFound = False Then
                                    Subpart.Proposed = New Temperature()
                                End If

                            End If
                        End If
                    End If
                Next
            End If

            'The Proposed
            If Not ProposedEquip Is Nothing Then
                ' Mirror pass adding proposed compressors whose oil cooler stage is on this system
                ' but that have no matching base compressor stage.
                For Each objEquip As BaseEquipment In mobjControllerTunnel.ModelProposed.Equipments
                    If TypeOf objEquip Is Compressor Then
                        Dim objComp As Compressor = CType(objEquip, Compressor)
                        If objComp.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                            If objComp.CompressorStage(OILCOOLER_INDEX).CoolingSystemName = strCollingSystemName Then
                                Dim blnBaseEquipFound As Boolean = False
                                ' Pairing test: same compressor name, same OILCOOLER_INDEX key and
                                ' same cooling system name in the base model.
                                Dim objBaseEquipParent As BaseEquipment = mobjControllerTunnel.ModelBase.Equipments.Find(objComp.Name)
                                If TypeOf objBaseEquipParent Is Compressor Then
                                    Dim objComp2 As Compressor = CType(objBaseEquipParent, Compressor)
                                    If objComp2.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                                        If objComp2.CompressorStage(OILCOOLER_INDEX).CoolingSystemName = strCollingSystemName Then
                                            blnBaseEquipFound = True
                                        End If
                                    End If
                                End If
                                ' Unpaired proposed compressor: it gets a row with a default Base,
                                ' placed after the base-driven oil cooler rows.
                                If blnBaseEquipFound = False Then
                                    Subpart = New MeasureLineNode("Temperature")
                                    objPartOfLine.Nodes.Add(Subpart)
                                    Subpart.Topic = objComp.Name
                                    Subpart.TopicLinked = True
                                    Subpart.Unit = objTempUnit
                                    Subpart.UnitsList = objTempUnits
                                    Subpart.DecimalPrecision = 1
                                    Subpart.Base = New Temperature()
                                    If blnProposedHR = True Then
                                        Subpart.Proposed = New Temperature()
                                    Else : Subpart.Proposed = New Temperature(objComp.CompressorStage(OILCOOLER_INDEX).ToutCoolingStage)
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            ' The root always holds exactly three children, intercooler, aftercooler and oil
            ' cooler in that order, and any of them may have no equipment rows.
            Return objLine
        End Function

#End Region

#End Region

    End Class
End Namespace
