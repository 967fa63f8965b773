' Builds two global rows of the refrigeration results comparison: electric power and electricity
' cost. Each row is one room-level line with a child line for every compressor and supercharger.
' Both functions take the same path. They read the room totals from each model's
' RefrigerationRoom, then make four passes over the equipment lists in this order: base
' compressors, proposed-only compressors, base superchargers and proposed-only superchargers.
' Equipment is paired across the base and proposed models by name, and a side with no counterpart
' gets -1 in place of a value. The power builder fills MeasureLineNode values in one unit taken
' from the unit manager, while the cost builder fills StringLineNode text formatted by UtilModule.
Imports System.Windows.Forms
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.Refrigeration.RefrigerationModel

Namespace Refrigeration

    Partial Public Class RefrigerationResultsBuilder
        Inherits AResultsBuilder

#Region " Methods "

        ''' <summary>
        ''' Returns the room's electric power line with one child per compressor and supercharger,
        ''' reading power with motor efficiency included. The room uses
        ''' PowerUsageIncludingMotorEfficiency, compressors use MotorPowerUsageWithSaving and
        ''' superchargers use PowerUsageWithMotorEfficiency. Example: the base holds compressors A
        ''' and B plus supercharger S, and the proposed holds compressors A and C. The children come
        ''' out as A (both sides), B (proposed -1), C (base -1) and S (proposed -1), in that order.
        ''' </summary>
        Private Function BuildGlobal_PowerUsageIncludingMotorEff(ByRef ModelBase As RefrigerationModel,
                                   ByRef ModelProposed As RefrigerationModel) As AbstractLineNode

            ' One display unit is chosen up front and shared by every line. Each Value(unit) call
            ' converts into it, and each new ElectricPower is tagged with the same unit, so base
            ' and proposed stay comparable row by row.
            Dim unit As GalviNor.Units.ElectricPower.Unit = CType(Me.mobjUnitManager.GetUnitFor(BaseEquipmentType.RESULTS_SUMMARY, 4), GalviNor.Units.ElectricPower.Unit)

            ' The same list of selectable units, built from the ElectricPower base unit, is handed
            ' to the room line and to every child.
            Dim units As List(Of AUnit) = UnitUtil.GetUnitsList(ElectricPower.Unit.BaseUnit, 2)

            Dim pCompressorLineNode, pRefrigerationRoomLineNode As MeasureLineNode

            pRefrigerationRoomLineNode = New MeasureLineNode("Electric power")

            ' The text given to the constructor stays, while the visible topic is replaced with a
            ' localized resource string.
            pRefrigerationRoomLineNode.Topic = LanguageResources.ResourcesUtil.GetString(2040)

            pRefrigerationRoomLineNode.Unit = unit
            ' Each model is expected to carry a RefrigerationRoom; DirectCast throws
            ' InvalidCastException if Room holds some other type.
            pRefrigerationRoomLineNode.Base = New GalviNor.Units.ElectricPower(DirectCast(ModelBase.Room, RefrigerationRoom).PowerUsageIncludingMotorEfficiency.Value(unit), unit)
            ' Base and Proposed linked flags are set False on every line this file builds, room
            ' and child alike.
            pRefrigerationRoomLineNode.BaseLinked = False

            pRefrigerationRoomLineNode.Proposed = New GalviNor.Units.ElectricPower(DirectCast(ModelProposed.Room, RefrigerationRoom).PowerUsageIncludingMotorEfficiency.Value(unit), unit)
            pRefrigerationRoomLineNode.ProposedLinked = False

            ' Unlike the cost builder, no Difference value is assigned on MeasureLineNode lines;
            ' only its visibility is switched on.
            pRefrigerationRoomLineNode.DifferenceVisible = True

            pRefrigerationRoomLineNode.UnitsList = units
            pRefrigerationRoomLineNode.DecimalPrecision = 1

            ' First pass: one child per base compressor, added whether or not the proposed model
            ' has it. Equipment that is neither a Compressor nor a Supercharger gets no row in
            ' either builder.
            For Each pEquipmentBase As BaseEquipment In ModelBase.Equipments

                '*****************************************************************************************
                '*                                   Begin Compressors                                       *
                '*****************************************************************************************
                If TypeOf (pEquipmentBase) Is Compressor Then

                    Dim pCompressorBase As Compressor = pEquipmentBase

                    pCompressorLineNode = New MeasureLineNode("Electric power")

                    pRefrigerationRoomLineNode.Nodes.Add(pCompressorLineNode)

                    pCompressorLineNode.Topic = pCompressorBase.Name
                    ' Children show the equipment name as topic, and TopicLinked is the only flag
                    ' set True on them.
                    pCompressorLineNode.TopicLinked = True

                    pCompressorLineNode.Unit = unit
                    pCompressorLineNode.Base = New GalviNor.Units.ElectricPower(pCompressorBase.MotorPowerUsageWithSaving.Value(unit), unit)
                    pCompressorLineNode.BaseLinked = False
                    pCompressorLineNode.UnitsList = units
                    pCompressorLineNode.DecimalPrecision = 1

                    ' Records whether a proposed entry with the same name and the Compressor type
                    ' was found; while it stays False, the next block writes the -1 marker.
                    Dim pSuperchargerProposedFound As Boolean = False

                    ' A name match counts only if the proposed equipment with this name is also a
                    ' Compressor; otherwise the proposed side is marked missing below.
                    If ModelProposed.Equipments.Contains(pCompressorBase.Name) AndAlso TypeOf ModelProposed.Equipments.Find(pCompressorBase.Name) Is Compressor Then

                        ' Find is called again after the Contains and type test, so this CType
                        ' conversion matches the type just checked.
                        Dim pCompressorProposed As Compressor = CType(ModelProposed.Equipments.Find(pCompressorBase.Name), Compressor)

                        pCompressorLineNode.Proposed = New GalviNor.Units.ElectricPower(pCompressorProposed.MotorPowerUsageWithSaving.Value(unit), unit)
                        pCompressorLineNode.ProposedLinked = False
                        pCompressorLineNode.DifferenceVisible = True

                        pSuperchargerProposedFound = True

                    End If

                    If pSuperchargerProposedFound = False Then

                        ' -1 marks a value absent from the proposed model; the row still gets a
                        ' visible difference like a paired row.
                        pCompressorLineNode.Proposed = New GalviNor.Units.ElectricPower(-1, unit)
                        pCompressorLineNode.ProposedLinked = False
                        pCompressorLineNode.DifferenceVisible = True

                    End If

                End If

            Next

            ' Second pass: proposed compressors whose name is absent from the base model get a row
            ' with base -1.
            For Each pEquipmentProposed As BaseEquipment In ModelProposed.Equipments

                '*****************************************************************************************
                '*                               Begin Compressors Proposed                                  *
                '*****************************************************************************************
                If TypeOf (pEquipmentProposed) Is Compressor Then

                    Dim pCompressorProposed As Compressor = pEquipmentProposed

                    ' The test is on name only. A proposed compressor whose name belongs to any
                    ' base equipment is skipped here, and it was paired in the first pass only if
                    ' that base equipment is also a Compressor.
                    If Not ModelBase.Equipments.Contains(pCompressorProposed.Name) Then

                        pCompressorLineNode = New MeasureLineNode("Electric power")

                        pRefrigerationRoomLineNode.Nodes.Add(pCompressorLineNode)

                        pCompressorLineNode.Topic = pCompressorProposed.Name
                        pCompressorLineNode.TopicLinked = True

                        pCompressorLineNode.Unit = unit
                        pCompressorLineNode.Base = New GalviNor.Units.ElectricPower(-1, unit)
                        pCompressorLineNode.BaseLinked = False
                        pCompressorLineNode.Proposed = New GalviNor.Units.ElectricPower(pCompressorProposed.MotorPowerUsageWithSaving.Value(unit), unit)
                        pCompressorLineNode.ProposedLinked = False
                        pCompressorLineNode.DifferenceVisible = True
                        pCompressorLineNode.UnitsList = units
                        pCompressorLineNode.DecimalPrecision = 1

                    End If

                End If

            Next

            ' The third and fourth passes repeat the two compressor passes for superchargers, so
            ' supercharger rows always follow all compressor rows.
            For Each pEquipmentBase As BaseEquipment In ModelBase.Equipments

                '*****************************************************************************************
                '*                                   Begin Superchargers                                       *
                '*****************************************************************************************
                If TypeOf (pEquipmentBase) Is Supercharger Then

                    Dim pSuperchargerBase As Supercharger = pEquipmentBase

                    pCompressorLineNode = New MeasureLineNode("Electric power")

                    pRefrigerationRoomLineNode.Nodes.Add(pCompressorLineNode)

                    pCompressorLineNode.Topic = pSuperchargerBase.Name
                    pCompressorLineNode.TopicLinked = True

                    pCompressorLineNode.Unit = unit
                    pCompressorLineNode.Base = New GalviNor.Units.ElectricPower(pSuperchargerBase.PowerUsageWithMotorEfficiency.Value(unit), unit)
                    pCompressorLineNode.BaseLinked = False
                    pCompressorLineNode.UnitsList = units
                    pCompressorLineNode.DecimalPrecision = 1

                    Dim pSuperchargerProposedFound As Boolean = False

                    ' As with compressors, a name match counts only if it is also a Supercharger.
                    If ModelProposed.Equipments.Contains(pSuperchargerBase.Name) AndAlso TypeOf ModelProposed.Equipments.Find(pSuperchargerBase.Name) Is Supercharger Then

                        Dim pSuperchargerProposed As Supercharger = CType(ModelProposed.Equipments.Find(pSuperchargerBase.Name), Supercharger)

                        pCompressorLineNode.Proposed = New GalviNor.Units.ElectricPower(pSuperchargerProposed.PowerUsageWithMotorEfficiency.Value(unit), unit)
                        pCompressorLineNode.ProposedLinked = False
                        pCompressorLineNode.DifferenceVisible = True

                        pSuperchargerProposedFound = True

                    End If

                    ' Same -1 marker as for compressors, used when no Supercharger of that name
                    ' exists in the proposed model.
                    If pSuperchargerProposedFound = False Then

                        pCompressorLineNode.Proposed = New GalviNor.Units.ElectricPower(-1, unit)
                        pCompressorLineNode.ProposedLinked = False
                        pCompressorLineNode.DifferenceVisible = True

                    End If

                End If

            Next

            ' Fourth pass: proposed superchargers with no base counterpart get a row with base -1.
            For Each pEquipmentPorposed As BaseEquipment In ModelProposed.Equipments

                '*****************************************************************************************
                '*                               Begin Superchargers Proposed                                *
                '*****************************************************************************************
                If TypeOf (pEquipmentPorposed) Is Supercharger Then

                    Dim pSuperchargerProposed As Supercharger = pEquipmentPorposed

                    ' Again a name-only test, so a proposed supercharger sharing a name with any
                    ' base equipment gets no row of its own here.
                    If Not ModelBase.Equipments.Contains(pSuperchargerProposed.Name) Then

                        pCompressorLineNode = New MeasureLineNode("Electric power")

                        pRefrigerationRoomLineNode.Nodes.Add(pCompressorLineNode)

                        pCompressorLineNode.Topic = pSuperchargerProposed.Name
                        pCompressorLineNode.TopicLinked = True

                        pCompressorLineNode.Unit = unit
                        pCompressorLineNode.Base = New GalviNor.Units.ElectricPower(-1, unit)
                        pCompressorLineNode.BaseLinked = False
                        pCompressorLineNode.Proposed = New GalviNor.Units.ElectricPower(pSuperchargerProposed.PowerUsageWithMotorEfficiency.Value(unit), unit)
                        pCompressorLineNode.ProposedLinked = False
                        pCompressorLineNode.DifferenceVisible = True
                        pCompressorLineNode.UnitsList = units
                        pCompressorLineNode.DecimalPrecision = 1

                    End If

                End If

            Next

            ' The children are in pass order: base compressors, proposed-only compressors, base
            ' superchargers, then proposed-only superchargers.
            Return pRefrigerationRoomLineNode

        End Function

        ''' <summary>
        ''' Builds the same room-and-equipment tree as the power line, but for Decimal
        ''' ElectricityCost values stored as formatted text in StringLineNode fields, with an
        ''' explicit Difference string on each line. A row missing a side gets FormatNumber(-1) for
        ''' that side and for the difference, so FormatDifferenceResults is called only when both
        ''' values exist.
        ''' </summary>
        Private Function BuildGlobal_ElectricityCostList(ByRef ModelBase As RefrigerationModel,
                                                         ByRef ModelProposed As RefrigerationModel) As AbstractLineNode

            ' With As New, VB gives each variable its own new StringLineNode. The room line keeps
            ' its instance, while pCompressorLineNode is reassigned in each pass before use.
            Dim pCompressorLineNode, pRefrigerationRoomLineNode As New StringLineNode

            pRefrigerationRoomLineNode.Topic = LanguageResources.ResourcesUtil.GetString(2041)
            ' Every line in this tree, room and child, takes its unit label from the same resource
            ' string.
            pRefrigerationRoomLineNode.Unit = LanguageResources.ResourcesUtil.GetString(109)

            ' These two locals hold the room totals only until the room line is formatted. The
            ' loops below reuse them for each equipment's cost, which leaves the room line
            ' unchanged because its strings are already built.
            Dim dblElectricityCostBase As Decimal = DirectCast(ModelBase.Room, RefrigerationRoom).ElectricityCost
            Dim dblElectricityCostProposed As Decimal = DirectCast(ModelProposed.Room, RefrigerationRoom).ElectricityCost

            pRefrigerationRoomLineNode.Base = UtilModule.FormatNumber(dblElectricityCostBase)
            pRefrigerationRoomLineNode.BaseLinked = False

            pRefrigerationRoomLineNode.Proposed = UtilModule.FormatNumber(dblElectricityCostProposed)
            pRefrigerationRoomLineNode.ProposedLinked = False

            ' The difference is worked out from the two raw Decimals, not from the strings above,
            ' so it does not depend on the text FormatNumber produced.
            pRefrigerationRoomLineNode.Difference = UtilModule.FormatDifferenceResults(dblElectricityCostBase, dblElectricityCostProposed)
            pRefrigerationRoomLineNode.DifferenceVisible = True

            ' First pass: each base compressor gets a row, and its cost goes into the shared base
            ' local so the pairing block can pass it to FormatDifferenceResults.
            For Each pEquipmentBase As BaseEquipment In ModelBase.Equipments

                '*****************************************************************************************
                '*                                   Begin Compressors                                       *
                '*****************************************************************************************
                If TypeOf (pEquipmentBase) Is Compressor Then

                    Dim pCompressorBase As Compressor = pEquipmentBase

                    pCompressorLineNode = New StringLineNode

                    pRefrigerationRoomLineNode.Nodes.Add(pCompressorLineNode)

                    pCompressorLineNode.Topic = pCompressorBase.Name
                    pCompressorLineNode.TopicLinked = True

                    pCompressorLineNode.Unit = LanguageResources.ResourcesUtil.GetString(109)

                    ' A compressor's ElectricityCost is a yearly amount, like the proposed side's,
                    ' so the difference compares like with like.
                    dblElectricityCostBase = pCompressorBase.ElectricityCost

                    pCompressorLineNode.Base = UtilModule.FormatNumber(dblElectricityCostBase)
                    pCompressorLineNode.BaseLinked = False

                    Dim pCompressorProposedFound As Boolean = False

                    ' Pairing needs both the same name and the Compressor type in the proposed
                    ' model; a same-named entry of another type falls through to the -1 branch.
                    If ModelProposed.Equipments.Contains(pCompressorBase.Name) AndAlso TypeOf ModelProposed.Equipments.Find(pCompressorBase.Name) Is Compressor Then

                        Dim pCompressorProposed As Compressor = CType(ModelProposed.Equipments.Find(pCompressorBase.Name), Compressor)

                        ' The proposed cost is kept in the shared local only to feed
                        ' FormatDifferenceResults two lines below.
                        dblElectricityCostProposed = pCompressorProposed.ElectricityCost

                        pCompressorLineNode.Proposed = UtilModule.FormatNumber(dblElectricityCostProposed)
                        pCompressorLineNode.ProposedLinked = False
                        pCompressorLineNode.Difference = UtilModule.FormatDifferenceResults(dblElectricityCostBase, dblElectricityCostProposed)
                        pCompressorLineNode.DifferenceVisible = True

                        pCompressorProposedFound = True

                    End If

                    If pCompressorProposedFound = False Then

                        ' Missing proposed side: Proposed and Difference both become
                        ' FormatNumber(-1) text in place of a computed difference.
                        pCompressorLineNode.Proposed = UtilModule.FormatNumber(-1)
                        pCompressorLineNode.ProposedLinked = False
                        pCompressorLineNode.Difference = UtilModule.FormatNumber(-1)
                        pCompressorLineNode.DifferenceVisible = True

                    End If

                End If

            Next

            '********************************************************************
            '*                   Begin Compressors Proposed                     *
            '********************************************************************

            For Each pEquipmentProposed As BaseEquipment In ModelProposed.Equipments
                ' Second pass: proposed compressors with no base equipment of the same name,
                ' checked by name only, get a row whose base and difference are FormatNumber(-1).
                If TypeOf (pEquipmentProposed) Is Compressor Then

                    Dim pCompressorProposed As Compressor = pEquipmentProposed

                    If Not ModelBase.Equipments.Contains(pCompressorProposed.Name) Then

                        pCompressorLineNode = New StringLineNode

                        pRefrigerationRoomLineNode.Nodes.Add(pCompressorLineNode)

                        pCompressorLineNode.Topic = pCompressorProposed.Name
                        pCompressorLineNode.TopicLinked = True

                        pCompressorLineNode.Unit = LanguageResources.ResourcesUtil.GetString(109)

                        pCompressorLineNode.Base = UtilModule.FormatNumber(-1)
                        pCompressorLineNode.BaseLinked = False

                        ' The proposed cost is formatted straight from the property with no local,
                        ' since no difference is computed for this row.
                        pCompressorLineNode.Proposed = UtilModule.FormatNumber(pCompressorProposed.ElectricityCost)
                        pCompressorLineNode.ProposedLinked = False

                        pCompressorLineNode.Difference = UtilModule.FormatNumber(-1)
                        pCompressorLineNode.DifferenceVisible = True

                    End If

                End If

            Next

            ' Third pass: base superchargers, built like base compressors and appended after every
            ' compressor row.
            For Each pEquipmentBase As BaseEquipment In ModelBase.Equipments

                '*****************************************************************************************
                '*                                   Begin Superchargers                                       *
                '*****************************************************************************************
                If TypeOf (pEquipmentBase) Is Supercharger Then

                    Dim pSuperchargerBase As Supercharger = pEquipmentBase

                    pCompressorLineNode = New StringLineNode

                    pRefrigerationRoomLineNode.Nodes.Add(pCompressorLineNode)

                    pCompressorLineNode.Topic = pSuperchargerBase.Name
                    pCompressorLineNode.TopicLinked = True

                    pCompressorLineNode.Unit = LanguageResources.ResourcesUtil.GetString(109)

                    ' The shared base local is overwritten again, so the pairing block compares
                    ' this supercharger's own cost.
                    dblElectricityCostBase = pSuperchargerBase.ElectricityCost

                    pCompressorLineNode.Base = UtilModule.FormatNumber(dblElectricityCostBase)
                    pCompressorLineNode.BaseLinked = False

                    Dim pSuperchargerProposedFound As Boolean = False

                    ' As with compressors, a name match counts only if it is also a Supercharger.
                    If ModelProposed.Equipments.Contains(pSuperchargerBase.Name) AndAlso TypeOf ModelProposed.Equipments.Find(pSuperchargerBase.Name) Is Supercharger Then

                        Dim pSuperchargerProposed As Supercharger = CType(ModelProposed.Equipments.Find(pSuperchargerBase.Name), Supercharger)

                        dblElectricityCostProposed = pSuperchargerProposed.ElectricityCost

                        pCompressorLineNode.Proposed = UtilModule.FormatNumber(dblElectricityCostProposed)
                        pCompressorLineNode.ProposedLinked = False
                        pCompressorLineNode.Difference = UtilModule.FormatDifferenceResults(dblElectricityCostBase, dblElectricityCostProposed)
                        pCompressorLineNode.DifferenceVisible = True

                        pSuperchargerProposedFound = True

                    End If

                    If pSuperchargerProposedFound = False Then

                        ' Missing proposed supercharger: -1 text for Proposed and Difference, the
                        ' same as the compressor case.
                        pCompressorLineNode.Proposed = UtilModule.FormatNumber(-1)
                        pCompressorLineNode.ProposedLinked = False
                        pCompressorLineNode.Difference = UtilModule.FormatNumber(-1)
                        pCompressorLineNode.DifferenceVisible = True

                    End If

                End If

            Next

            ' Fourth pass: proposed-only superchargers, chosen by name only against all base
            ' equipment.
            For Each pEquipmentPorposed As BaseEquipment In ModelProposed.Equipments

                '*****************************************************************************************
                '*                               Begin Superchargers Proposed                                *
                '*****************************************************************************************
                If TypeOf (pEquipmentPorposed) Is Supercharger Then

                    Dim pSuperchargerProposed As Supercharger = pEquipmentPorposed

                    If Not ModelBase.Equipments.Contains(pSuperchargerProposed.Name) Then

                        pCompressorLineNode = New StringLineNode

                        pRefrigerationRoomLineNode.Nodes.Add(pCompressorLineNode)

                        pCompressorLineNode.Topic = pSuperchargerProposed.Name
                        pCompressorLineNode.TopicLinked = True

                        pCompressorLineNode.Unit = LanguageResources.ResourcesUtil.GetString(109)

                        ' No base supercharger of this name exists, so the base side and the
                        ' difference below both show FormatNumber(-1).
                        pCompressorLineNode.Base = UtilModule.FormatNumber(-1)
                        pCompressorLineNode.BaseLinked = False

                        pCompressorLineNode.Proposed = UtilModule.FormatNumber(pSuperchargerProposed.ElectricityCost)
                        pCompressorLineNode.ProposedLinked = False

                        pCompressorLineNode.Difference = UtilModule.FormatNumber(-1)
                        pCompressorLineNode.DifferenceVisible = True

                    End If

                End If

            Next

            ' The passes run in the same order as in the power builder, so for the same two models
            ' both global lines list their equipment rows in matching sequence.
            Return pRefrigerationRoomLineNode

        End Function


#End Region

    End Class

End Namespace
