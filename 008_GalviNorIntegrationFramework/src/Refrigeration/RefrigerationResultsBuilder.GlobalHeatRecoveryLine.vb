' Builds the heat-recovery branch of the refrigeration results summary tree, comparing a base
' model with a proposed model. A root node holds the room energy of both designs. Four pairs of
' loops then add one child line for each Desuperheater, Oilcooler, Subcooler and Supercharger. In
' each pair, the first loop walks the base equipment and pairs every item with a same-named
' proposed item of the same type. The second loop walks the proposed equipment and adds only those
' names that are absent from the base model. A side with no counterpart is filled with
' Decimal.MaxValue, and every value is converted to one unit fetched at the start.
#Region "Imports"

Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.PinchEquipmentsEvent
Imports GalviNor.Units
Imports GalviNor.Units.Measure
Imports GalviNor.Integration.LanguageResources

#End Region 'Imports

Namespace Refrigeration
    Partial Public Class RefrigerationResultsBuilder
        Inherits AResultsBuilder

#Region "Utility function"

#Region "Results summary tree"

#Region "Energy result summary"

        ''' <summary>
        ''' Neither model argument is reassigned here despite ByRef; both are only read. Children
        ''' come out grouped by type in the order Desuperheater, Oilcooler, Subcooler, Supercharger.
        ''' Within each group, base-order lines come first, followed by lines that exist only in the
        ''' proposed model.
        ''' </summary>
        Private Function BuildGlobal_HeatRecoveryList(ByRef ModelBase As RefrigerationModel, ByRef ModelProposed As RefrigerationModel) As AbstractLineNode

            ' One line variable is reused by all eight loops; each iteration assigns a new node
            ' before touching it.
            Dim baseLine As MeasureLineNode
            Dim proposedLine As MeasureLineNode
            ' Shared across all loops, so it is reset to False before every base-side match check.
            Dim exist As Boolean
            ' Every HeatLoad in this tree is read through this single unit, so the root, base and
            ' proposed values are directly comparable.
            Dim unit = CType(Me.mobjUnitManager.GetUnitFor(BaseEquipmentType.RESULTS_SUMMARY, 6), HeatLoad.Unit)
            ' The same list instance is handed to the root and to every child line.
            Dim unitList = CType(UnitUtil.GetUnitsList(HeatLoad.Unit.BaseUnit, 2), List(Of AUnit))

            'create root node
            Dim baseNode As MeasureLineNode = New MeasureLineNode("Heat load")
            ' The displayed topic comes from the language resources for the current language,
            ' while the constructor text stays a fixed string.
            baseNode.Topic = ResourcesUtil.GetString(1803, LanguageSelection.Current)
            ' Both rooms are cast with CType, which throws InvalidCastException if a model's Room
            ' is not a RefrigerationRoom.
            baseNode.Base = New HeatLoad(CType(ModelBase.Room, RefrigerationRoom).Energy.Value(unit), unit)
            baseNode.BaseLinked = False
            baseNode.Proposed = New HeatLoad(CType(ModelProposed.Room, RefrigerationRoom).Energy.Value(unit), unit)
            baseNode.ProposedLinked = False
            baseNode.DifferenceVisible = True
            baseNode.UnitsList = unitList
            baseNode.DecimalPrecision = 1
            baseNode.Unit = unit

            ' Base-side Desuperheater pass, which produces one line per base item whether or not
            ' the proposed model has it.
            For Each objEquipment As BaseEquipment In ModelBase.Equipments
                If TypeOf objEquipment Is Desuperheater Then
                    Dim obj = CType(objEquipment, Desuperheater)
                    baseLine = New MeasureLineNode("Heat load")
                    ' The node is attached before its properties are filled in; because it is an
                    ' object reference, the later assignments still reach the node held by the
                    ' tree.
                    baseNode.Nodes.Add(baseLine)
                    baseLine.Topic = obj.Name
                    ' Child topics are marked as linked, whereas the root only receives a resource
                    ' string for its topic.
                    baseLine.TopicLinked = True
                    baseLine.Base = New HeatLoad(obj.HeatRecovery.Value(unit), unit)
                    baseLine.BaseLinked = False
                    baseLine.UnitsList = unitList
                    baseLine.DecimalPrecision = 1
                    baseLine.Unit = unit

                    ' Without this reset, a match found for an earlier item would suppress the
                    ' missing-side fill for this one.
                    exist = False
                    ' Equipment is matched across designs by name. A proposed item with this name
                    ' that is not a Desuperheater leaves the proposed side undefined, as in the
                    ' other three groups.
                    If ModelProposed.Equipments.Contains(obj.Name) AndAlso TypeOf ModelProposed.Equipments.Find(obj.Name) Is Desuperheater Then
                        ' Find is called a second time here; the condition above has already
                        ' guaranteed that the result is a Desuperheater, so the cast cannot fail.
                        Dim objProposed = CType(ModelProposed.Equipments.Find(obj.Name), Desuperheater)
                        baseLine.Proposed = New HeatLoad(objProposed.HeatRecovery.Value(unit), unit)
                        baseLine.ProposedLinked = False
                        baseLine.DifferenceVisible = True
                        exist = True
                    End If

                    ' Example: base holds A, B and C, and proposed holds B, C and D. This pass
                    ' then adds A, B and C, and only A receives Decimal.MaxValue as its proposed
                    ' value. D is added by the next loop.
                    If Not exist Then
                        baseLine.Proposed = New HeatLoad(Decimal.MaxValue, unit)
                        baseLine.ProposedLinked = False
                        baseLine.DifferenceVisible = True
                    End If
                End If
            Next

            ' Proposed-only Desuperheater pass; it must run after the base pass so that
            ' proposed-only lines follow the paired ones within this group.
            For Each objEquipmentProposed As BaseEquipment In ModelProposed.Equipments
                If TypeOf objEquipmentProposed Is Desuperheater Then
                    Dim objProposed = CType(objEquipmentProposed, Desuperheater)
                    ' This test checks the name alone, regardless of type. A proposed
                    ' Desuperheater whose name belongs to a base item of any other type therefore
                    ' gets no line in this pass.
                    If ModelBase.Equipments.Contains(objProposed.Name) = False Then
                        baseLine = New MeasureLineNode("Heat load")
                        baseNode.Nodes.Add(baseLine)
                        baseLine.Topic = objProposed.Name
                        baseLine.TopicLinked = True
                        ' Decimal.MaxValue fills the base side because this name has no base item.
                        baseLine.Base = New HeatLoad(Decimal.MaxValue, unit)
                        baseLine.BaseLinked = False
                        baseLine.Proposed = New HeatLoad(objProposed.HeatRecovery.Value(unit), unit)
                        baseLine.ProposedLinked = False
                        baseLine.DifferenceVisible = True
                        ' Display settings are assigned at the end here, but the result matches
                        ' the base-side pass, where they are set before the match check.
                        baseLine.UnitsList = unitList
                        baseLine.DecimalPrecision = 1
                        baseLine.Unit = unit
                    End If
                End If
            Next

            ' Oilcooler group, built with the same pairing rules as the Desuperheater group: base
            ' pass first, missing proposed side filled with Decimal.MaxValue.
            For Each objEquipment As BaseEquipment In ModelBase.Equipments
                If TypeOf objEquipment Is Oilcooler Then
                    Dim obj = CType(objEquipment, Oilcooler)
                    baseLine = New MeasureLineNode("Heat load")
                    baseNode.Nodes.Add(baseLine)
                    baseLine.Topic = obj.Name
                    baseLine.TopicLinked = True
                    baseLine.Base = New HeatLoad(obj.HeatRecovery.Value(unit), unit)
                    baseLine.BaseLinked = False
                    baseLine.UnitsList = unitList
                    baseLine.DecimalPrecision = 1
                    baseLine.Unit = unit

                    exist = False
                    ' The match requires both the name and the Oilcooler type; a same-named item
                    ' of another type counts as missing.
                    If ModelProposed.Equipments.Contains(obj.Name) AndAlso TypeOf ModelProposed.Equipments.Find(obj.Name) Is Oilcooler Then
                        Dim objProposed = CType(ModelProposed.Equipments.Find(obj.Name), Oilcooler)
                        baseLine.Proposed = New HeatLoad(objProposed.HeatRecovery.Value(unit), unit)
                        baseLine.ProposedLinked = False
                        baseLine.DifferenceVisible = True
                        exist = True
                    End If

                    If Not exist Then
                        baseLine.Proposed = New HeatLoad(Decimal.MaxValue, unit)
                        baseLine.ProposedLinked = False
                        baseLine.DifferenceVisible = True
                    End If
                End If
            Next

            ' Proposed-only Oilcooler pass; as above, any base item with the same name, whatever
            ' its type, keeps this item out.
            For Each objEquipmentProposed As BaseEquipment In ModelProposed.Equipments
                If TypeOf objEquipmentProposed Is Oilcooler Then
                    Dim objProposed = CType(objEquipmentProposed, Oilcooler)
                    If ModelBase.Equipments.Contains(objProposed.Name) = False Then
                        baseLine = New MeasureLineNode("Heat load")
                        baseNode.Nodes.Add(baseLine)
                        baseLine.Topic = objProposed.Name
                        baseLine.TopicLinked = True
                        baseLine.Base = New HeatLoad(Decimal.MaxValue, unit)
                        baseLine.BaseLinked = False
                        baseLine.Proposed = New HeatLoad(objProposed.HeatRecovery.Value(unit), unit)
                        baseLine.ProposedLinked = False
                        baseLine.DifferenceVisible = True
                        baseLine.UnitsList = unitList
                        baseLine.DecimalPrecision = 1
                        baseLine.Unit = unit
                    End If
                End If
            Next

            ' Subcooler group, using the same base-then-proposed pairing as the groups before it.
            For Each objEquipment As BaseEquipment In ModelBase.Equipments
                If TypeOf objEquipment Is Subcooler Then
                    Dim obj = CType(objEquipment, Subcooler)
                    baseLine = New MeasureLineNode("Heat load")
                    baseNode.Nodes.Add(baseLine)
                    baseLine.Topic = obj.Name
                    baseLine.TopicLinked = True
                    baseLine.Base = New HeatLoad(obj.HeatRecovery.Value(unit), unit)
                    baseLine.BaseLinked = False
                    baseLine.UnitsList = unitList
                    baseLine.DecimalPrecision = 1
                    baseLine.Unit = unit

                    exist = False
                    ' The proposed item must carry the same name and also be a Subcooler for its
                    ' heat recovery to be shown beside the base value.
                    If ModelProposed.Equipments.Contains(obj.Name) AndAlso TypeOf ModelProposed.Equipments.Find(obj.Name) Is Subcooler Then
                        Dim objProposed = CType(ModelProposed.Equipments.Find(obj.Name), Subcooler)
                        baseLine.Proposed = New HeatLoad(objProposed.HeatRecovery.Value(unit), unit)
                        baseLine.ProposedLinked = False
                        baseLine.DifferenceVisible = True
                        exist = True
                    End If

                    If Not exist Then
                        baseLine.Proposed = New HeatLoad(Decimal.MaxValue, unit)
                        baseLine.ProposedLinked = False
                        baseLine.DifferenceVisible = True
                    End If
                End If
            Next

            ' Proposed-only Subcooler pass; lines added here always have Decimal.MaxValue on the
            ' base side.
            For Each objEquipmentProposed As BaseEquipment In ModelProposed.Equipments
                If TypeOf objEquipmentProposed Is Subcooler Then
                    Dim objProposed = CType(objEquipmentProposed, Subcooler)
                    If ModelBase.Equipments.Contains(objProposed.Name) = False Then
                        baseLine = New MeasureLineNode("Heat load")
                        baseNode.Nodes.Add(baseLine)
                        baseLine.Topic = objProposed.Name
                        baseLine.TopicLinked = True
                        baseLine.Base = New HeatLoad(Decimal.MaxValue, unit)
                        baseLine.BaseLinked = False
                        baseLine.Proposed = New HeatLoad(objProposed.HeatRecovery.Value(unit), unit)
                        baseLine.ProposedLinked = False
                        baseLine.DifferenceVisible = True
                        baseLine.UnitsList = unitList
                        baseLine.DecimalPrecision = 1
                        baseLine.Unit = unit
                    End If
                End If
            Next

            ' Supercharger group, the last one added, so its lines end the child list.
            For Each objEquipment As BaseEquipment In ModelBase.Equipments
                If TypeOf objEquipment Is Supercharger Then
                    Dim obj = CType(objEquipment, Supercharger)
                    baseLine = New MeasureLineNode("Heat load")
                    baseNode.Nodes.Add(baseLine)
                    baseLine.Topic = obj.Name
                    baseLine.TopicLinked = True
                    baseLine.Base = New HeatLoad(obj.HeatRecovery.Value(unit), unit)
                    baseLine.BaseLinked = False
                    baseLine.UnitsList = unitList
                    baseLine.DecimalPrecision = 1
                    baseLine.Unit = unit

                    exist = False
                    ' Same name-and-type match as the other groups; otherwise the proposed side is
                    ' filled with Decimal.MaxValue below.
                    If ModelProposed.Equipments.Contains(obj.Name) AndAlso TypeOf ModelProposed.Equipments.Find(obj.Name) Is Supercharger Then
                        Dim objProposed = CType(ModelProposed.Equipments.Find(obj.Name), Supercharger)
                        baseLine.Proposed = New HeatLoad(objProposed.HeatRecovery.Value(unit), unit)
                        baseLine.ProposedLinked = False
                        baseLine.DifferenceVisible = True
                        exist = True
                    End If

                    If Not exist Then
                        baseLine.Proposed = New HeatLoad(Decimal.MaxValue, unit)
                        baseLine.ProposedLinked = False
                        baseLine.DifferenceVisible = True
                    End If
                End If
            Next

            ' Here the loop variable holds a proposed item even though it is named obj; its value
            ' goes to the Proposed side.
            For Each objEquipment As BaseEquipment In ModelProposed.Equipments
                If TypeOf objEquipment Is Supercharger Then
                    Dim obj = CType(objEquipment, Supercharger)
                    ' The name check runs against the base model's full equipment list, not just
                    ' its Superchargers.
                    If ModelBase.Equipments.Contains(obj.Name) = False Then
                        baseLine = New MeasureLineNode("Heat load")
                        baseNode.Nodes.Add(baseLine)
                        baseLine.Topic = obj.Name
                        baseLine.TopicLinked = True
                        baseLine.Base = New HeatLoad(Decimal.MaxValue, unit)
                        baseLine.BaseLinked = False
                        baseLine.Proposed = New HeatLoad(obj.HeatRecovery.Value(unit), unit)
                        baseLine.ProposedLinked = False
                        baseLine.DifferenceVisible = True
                        baseLine.UnitsList = unitList
                        baseLine.DecimalPrecision = 1
                        baseLine.Unit = unit
                    End If
                End If
            Next

            ' If neither model has any of the four equipment types, the root is returned with no
            ' children but still carries both room energies.
            Return baseNode
        End Function

#End Region 'Energy result summary

#End Region '/Results summary tree

#End Region '/utility function

    End Class
End Namespace
