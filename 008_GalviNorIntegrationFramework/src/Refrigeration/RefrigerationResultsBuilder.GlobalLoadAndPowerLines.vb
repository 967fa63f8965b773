' Builds the global summary rows that compare a base and a proposed RefrigerationModel for the
' results screen. Each function returns one parent line node: Base and Proposed hold the room
' totals, and except for the condenser load there are child rows for single pieces of equipment.
' Equipment is paired by Name. A first pass walks the base equipment and looks up its counterpart,
' and a later pass adds rows only for proposed equipment whose name the base lacks. Where one side
' has no match, that side holds Decimal.MaxValue. Quantities are read in a default unit from
' mobjUnitManager for RESULTS_SUMMARY, so parent and child rows start in one unit.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.BaseFramework.Assistants
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.Utilities
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Util
Imports GalviNor.Units
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.Refrigeration.Model
Imports GalviNor.Integration.Framework.Refrigeration.Utilities
Imports System.Text
Imports GalviNor.Integration.Framework.BaseFramework.Exceptions
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Util.StringTranslator
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Physics.Functions

Namespace Refrigeration
Partial Public Class RefrigerationResultsBuilder
    Inherits AResultsBuilder

    ''' <summary>
    ''' Returns a cooling load node: the parent compares the room totals and the children list each
    ''' Compressor. Children come in base order first, then proposed-only compressors in proposed
    ''' order. For example, base {C1, C2} and proposed {C2, C3} give rows C1 (Proposed is MaxValue),
    ''' C2 (both values) and C3 (Base is MaxValue).
    ''' </summary>
    Private Function BuildGlobal_CoolingLoadList(ByRef ModelBase As RefrigerationModel, ByRef ModelProposed As RefrigerationModel) As AbstractLineNode
        ' Each value below is read with Value(DefaultUnitCoolingLoad) and rewrapped in that unit,
        ' so every row starts in the same unit; UnitsCoolingLoad is the shared unit list set on
        ' every row.
        Dim DefaultUnitCoolingLoad As CoolingLoad.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.RESULTS_SUMMARY, 1)
        Dim UnitsCoolingLoad As List(Of AUnit) = UnitUtil.GetUnitsList(CoolingLoad.Unit.BaseUnit, 4)

        Dim NodeEqui As MeasureLineNode
        ' The parent row takes each room's own Cooling_Load, not a sum of the child rows, so it
        ' holds the room figure even when children are unmatched on one side.
        Dim MainNodeCoolingLoad As New MeasureLineNode("Cooling load") With {.Topic = ResourcesUtil.GetString(2037), .Base = New CoolingLoad(DirectCast(ModelBase.Room, RefrigerationRoom).Cooling_Load.Value(DefaultUnitCoolingLoad), DefaultUnitCoolingLoad), .BaseLinked = False, .Proposed = New CoolingLoad(DirectCast(ModelProposed.Room, RefrigerationRoom).Cooling_Load.Value(DefaultUnitCoolingLoad), DefaultUnitCoolingLoad), .ProposedLinked = False, .DifferenceVisible = True, .UnitsList = UnitsCoolingLoad, .DecimalPrecision = 1, .Unit = DefaultUnitCoolingLoad}


        ' First pass: one child per base Compressor; equipment of other types gets no row here.
        For Each equi As BaseEquipment In ModelBase.Equipments
            If TypeOf equi Is Compressor Then
                Dim Compressor = DirectCast(equi, Compressor)

                NodeEqui = New MeasureLineNode("Cooling load")
                MainNodeCoolingLoad.Nodes.Add(NodeEqui)
                NodeEqui.Topic = Compressor.Name
                NodeEqui.TopicLinked = True
                NodeEqui.Base = New CoolingLoad(Compressor.Cooling_Load.Value(DefaultUnitCoolingLoad), DefaultUnitCoolingLoad)
                NodeEqui.BaseLinked = False
                NodeEqui.UnitsList = UnitsCoolingLoad
                NodeEqui.DecimalPrecision = 1
                NodeEqui.Unit = DefaultUnitCoolingLoad
                ' Stays False unless the proposed lookup below succeeds; it selects the MaxValue
                ' branch afterwards.
                Dim CompressorFinded As Boolean = False
                ' Equipment is paired across the two cases by Name. If the proposed item with this
                ' name is not a Compressor, the row keeps the missing marker.
                If ModelProposed.Equipments.Contains(Compressor.Name) AndAlso TypeOf ModelProposed.Equipments.Find(Compressor.Name) Is Compressor Then
                    Dim CompressorPropose = DirectCast(ModelProposed.Equipments.Find(Compressor.Name), Compressor)
                    NodeEqui.Proposed = New CoolingLoad(CompressorPropose.Cooling_Load.Value(DefaultUnitCoolingLoad), DefaultUnitCoolingLoad)
                    NodeEqui.ProposedLinked = False
                    NodeEqui.DifferenceVisible = True
                    CompressorFinded = True
                End If
                ' No proposed compressor with this name: the proposed side gets Decimal.MaxValue,
                ' so Proposed is never left unset on a child row.
                If CompressorFinded = False Then
                    NodeEqui.Proposed = New CoolingLoad(Decimal.MaxValue)
                    NodeEqui.ProposedLinked = False
                    NodeEqui.DifferenceVisible = True
                End If
            End If
        Next

        ' Second pass: a proposed compressor gets a row only when its name is not found among the
        ' base equipment, so names already seen in the base model are not added twice.
        For Each equi As BaseEquipment In ModelProposed.Equipments
            If TypeOf equi Is Compressor Then
                Dim CompressorPropose = DirectCast(equi, Compressor)
                If (ModelBase.Equipments.Contains(CompressorPropose.Name) = False) Then

                    NodeEqui = New MeasureLineNode("Cooling load")
                    MainNodeCoolingLoad.Nodes.Add(NodeEqui)
                    NodeEqui.Topic = CompressorPropose.Name
                    NodeEqui.TopicLinked = True
                    ' On a proposed-only row the base side holds Decimal.MaxValue, mirroring the
                    ' first pass.
                    NodeEqui.Base = New CoolingLoad(Decimal.MaxValue)
                    NodeEqui.BaseLinked = False
                    NodeEqui.Proposed = New CoolingLoad(CompressorPropose.Cooling_Load.Value(DefaultUnitCoolingLoad), DefaultUnitCoolingLoad)
                    NodeEqui.ProposedLinked = False
                    NodeEqui.DifferenceVisible = True
                    NodeEqui.UnitsList = UnitsCoolingLoad
                    NodeEqui.DecimalPrecision = 1
                    NodeEqui.Unit = DefaultUnitCoolingLoad

                End If
            End If
        Next
        ' The parent owns all child rows; if neither model has a Compressor, only the room-level
        ' row is returned.
        Return MainNodeCoolingLoad
    End Function

    ''' <summary>
    ''' Builds the COP comparison as preformatted text. The parent holds each room's SystemCOP and
    ''' the children hold each Compressor's SystemCOPWithSaving, all with two decimals and no unit
    ''' shown. The pairing is the same as in the cooling load list.
    ''' </summary>
    Private Function BuildGlobal_COPList(ByRef ModelBase As RefrigerationModel, ByRef ModelProposed As RefrigerationModel) As AbstractLineNode
        Dim NodeCOP As New StringLineNode
        Dim MainNodeCOP As New StringLineNode
        MainNodeCOP.Topic = "COP"
        MainNodeCOP.Unit = ""
        MainNodeCOP.UnitVisible = False

        ' The raw decimals are kept so the difference can be computed from numbers before they
        ' become strings.
        Dim CopBase As Decimal = DirectCast(ModelBase.Room, RefrigerationRoom).SystemCOP
        Dim CopProposed As Decimal = DirectCast(ModelProposed.Room, RefrigerationRoom).SystemCOP
        MainNodeCOP.Base = UtilModule.FormatNumber(CopBase, 2)
        MainNodeCOP.BaseLinked = False
        MainNodeCOP.Proposed = UtilModule.FormatNumber(CopProposed, 2)
        MainNodeCOP.ProposedLinked = False
        ' StringLineNode takes text, so the difference is built here by FormatDifferenceResults
        ' from the two decimals.
        MainNodeCOP.Difference = UtilModule.FormatDifferenceResults(CopBase, CopProposed, 2)
        MainNodeCOP.DifferenceVisible = True
        MainNodeCOP.DecimalPrecision = 2

        For Each equi As BaseEquipment In ModelBase.Equipments
            If TypeOf equi Is Compressor Then
                Dim Compressor = DirectCast(equi, Compressor)

                NodeCOP = New StringLineNode
                MainNodeCOP.Nodes.Add(NodeCOP)
                NodeCOP.Topic = Compressor.Name
                NodeCOP.TopicLinked = True
                NodeCOP.Unit = ""
                NodeCOP.UnitVisible = False
                ' CopBase is reused for each compressor. It must be set before the lookup because
                ' the difference below reads it.
                CopBase = Compressor.SystemCOPWithSaving
                NodeCOP.Base = UtilModule.FormatNumber(CopBase, 2)
                NodeCOP.BaseLinked = False
                NodeCOP.DecimalPrecision = 2
                Dim CompressorFinded As Boolean = False
                ' A match needs both the same name and the Compressor type; otherwise the MaxValue
                ' branch below runs.
                If ModelProposed.Equipments.Contains(Compressor.Name) AndAlso TypeOf ModelProposed.Equipments.Find(Compressor.Name) Is Compressor Then
                    Dim CompressorPropose = DirectCast(ModelProposed.Equipments.Find(Compressor.Name), Compressor)
                    CopProposed = CompressorPropose.SystemCOPWithSaving
                    NodeCOP.Proposed = UtilModule.FormatNumber(CopProposed, 2)
                    NodeCOP.ProposedLinked = False
                    NodeCOP.Difference = UtilModule.FormatDifferenceResults(CopBase, CopProposed, 2)
                    NodeCOP.DifferenceVisible = True
                    CompressorFinded = True
                End If
                If CompressorFinded = False Then
                    ' Missing proposed compressor: both Proposed and Difference become the
                    ' formatted Decimal.MaxValue; no difference is computed.
                    NodeCOP.Proposed = UtilModule.FormatNumber(Decimal.MaxValue, 2)
                    NodeCOP.ProposedLinked = False
                    NodeCOP.Difference = UtilModule.FormatNumber(Decimal.MaxValue, 2)
                    NodeCOP.DifferenceVisible = True
                End If
            End If
        Next

        For Each equi As BaseEquipment In ModelProposed.Equipments
            If TypeOf equi Is Compressor Then
                Dim CompressorPropose = DirectCast(equi, Compressor)
                ' Only the name is checked against the base model, as in the second pass of the
                ' cooling load list.
                If (ModelBase.Equipments.Contains(CompressorPropose.Name) = False) Then

                    NodeCOP = New StringLineNode
                    MainNodeCOP.Nodes.Add(NodeCOP)
                    NodeCOP.Topic = CompressorPropose.Name
                    NodeCOP.TopicLinked = True
                    NodeCOP.Unit = ""
                    NodeCOP.UnitVisible = False
                    ' Base and Difference both carry the formatted Decimal.MaxValue, because there
                    ' is no base COP to compare against.
                    NodeCOP.Base = UtilModule.FormatNumber(Decimal.MaxValue, 2)
                    NodeCOP.BaseLinked = False
                    NodeCOP.Proposed = UtilModule.FormatNumber(CompressorPropose.SystemCOPWithSaving, 2)
                    NodeCOP.ProposedLinked = False
                    NodeCOP.Difference = UtilModule.FormatNumber(Decimal.MaxValue, 2)
                    NodeCOP.DifferenceVisible = True
                    NodeCOP.DecimalPrecision = 2

                End If
            End If
        Next
        ' If neither model has a Compressor, only the room-level COP row is returned.
        Return MainNodeCOP
    End Function

    ''' <summary>
    ''' Builds a single condenser heat load row from each room's CondenserLoad, with no
    ''' per-equipment children, in the default HeatLoad unit for the results summary.
    ''' </summary>
    Private Function BuildGlobal_MainCondenserLoadList(ByRef ModelBase As RefrigerationModel, ByRef ModelProposed As RefrigerationModel) As AbstractLineNode
        Dim DefaultUnitHeatLoad As HeatLoad.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.RESULTS_SUMMARY, 3)
        Dim UnitsHeadLoad As List(Of AUnit) = UnitUtil.GetUnitsList(HeatLoad.Unit.BaseUnit, 2)
        Dim MainNodeCondenserHeatLoad As New MeasureLineNode("Heat load") With {.Topic = ResourcesUtil.GetString(2038), .Unit = DefaultUnitHeatLoad, .Base = New HeatLoad(DirectCast(ModelBase.Room, RefrigerationRoom).CondenserLoad.Value(DefaultUnitHeatLoad), DefaultUnitHeatLoad), .BaseLinked = False, .Proposed = New HeatLoad(DirectCast(ModelProposed.Room, RefrigerationRoom).CondenserLoad.Value(DefaultUnitHeatLoad), DefaultUnitHeatLoad), .ProposedLinked = False, .DifferenceVisible = True, .UnitsList = UnitsHeadLoad, .DecimalPrecision = 1}
        Return MainNodeCondenserHeatLoad
    End Function

    ''' <summary>
    ''' Builds the shaft power comparison. The parent holds each room's
    ''' PowerUsageExcludingMotorEfficiency. Four passes then add children: two for Compressor rows
    ''' from CompressorPowerUsageWithSaving and two for Supercharger rows from
    ''' PowerUsageWithoutMotorEfficiency. So all compressor rows precede all supercharger rows,
    ''' whatever the order of the equipment lists.
    ''' </summary>
    Private Function BuildGlobal_PowerUsageAtCompressorShaft(ByRef ModelBase As RefrigerationModel, ByRef ModelProposed As RefrigerationModel) As AbstractLineNode
        Dim DefaultUnitElectricPower As ElectricPower.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.RESULTS_SUMMARY, 5)
        Dim UnitsElectricPower As List(Of AUnit) = UnitUtil.GetUnitsList(ElectricPower.Unit.BaseUnit, 2)

        Dim NodeEqui As MeasureLineNode
        Dim MainNodeAtCompressorShaft As New MeasureLineNode("Electric power") With {.Topic = ResourcesUtil.GetString(2039), .Unit = DefaultUnitElectricPower, .Base = New ElectricPower(DirectCast(ModelBase.Room, RefrigerationRoom).PowerUsageExcludingMotorEfficiency.Value(DefaultUnitElectricPower), DefaultUnitElectricPower), .BaseLinked = False, .Proposed = New ElectricPower(DirectCast(ModelProposed.Room, RefrigerationRoom).PowerUsageExcludingMotorEfficiency.Value(DefaultUnitElectricPower), DefaultUnitElectricPower), .ProposedLinked = False, .DifferenceVisible = True, .UnitsList = UnitsElectricPower, .DecimalPrecision = 1}

        For Each equi As BaseEquipment In ModelBase.Equipments
            If TypeOf equi Is Compressor Then
                Dim Compressor = DirectCast(equi, Compressor)

                NodeEqui = New MeasureLineNode("Electric power")
                MainNodeAtCompressorShaft.Nodes.Add(NodeEqui)
                NodeEqui.Topic = Compressor.Name
                NodeEqui.TopicLinked = True
                NodeEqui.Unit = DefaultUnitElectricPower
                NodeEqui.Base = New ElectricPower(Compressor.CompressorPowerUsageWithSaving.Value(DefaultUnitElectricPower), DefaultUnitElectricPower)
                NodeEqui.BaseLinked = False
                NodeEqui.UnitsList = UnitsElectricPower
                NodeEqui.DecimalPrecision = 1
                Dim CompressorFinded As Boolean = False
                ' Same name-and-type match as in the other lists. A proposed item of another type
                ' with this name leaves Proposed at MaxValue.
                If ModelProposed.Equipments.Contains(Compressor.Name) AndAlso TypeOf ModelProposed.Equipments.Find(Compressor.Name) Is Compressor Then
                    Dim CompressorPropose = DirectCast(ModelProposed.Equipments.Find(Compressor.Name), Compressor)
                    NodeEqui.Proposed = New ElectricPower(CompressorPropose.CompressorPowerUsageWithSaving.Value(DefaultUnitElectricPower), DefaultUnitElectricPower)

                    NodeEqui.ProposedLinked = False
                    NodeEqui.DifferenceVisible = True
                    CompressorFinded = True
                End If
                If CompressorFinded = False Then
                    NodeEqui.Proposed = New ElectricPower(Decimal.MaxValue, DefaultUnitElectricPower)
                    NodeEqui.ProposedLinked = False
                    NodeEqui.DifferenceVisible = True
                End If
            End If
        Next

        For Each equi As BaseEquipment In ModelProposed.Equipments
            If TypeOf equi Is Compressor Then
                Dim CompressorPropose = DirectCast(equi, Compressor)
                ' Proposed-only compressors are found by name alone; they get Decimal.MaxValue on
                ' the base side.
                If (ModelBase.Equipments.Contains(CompressorPropose.Name) = False) Then

                    NodeEqui = New MeasureLineNode("Electric power")
                    MainNodeAtCompressorShaft.Nodes.Add(NodeEqui)
                    NodeEqui.Topic = CompressorPropose.Name
                    NodeEqui.TopicLinked = True
                    NodeEqui.Unit = DefaultUnitElectricPower
                    NodeEqui.Base = New ElectricPower(Decimal.MaxValue, DefaultUnitElectricPower)
                    NodeEqui.BaseLinked = False
                    NodeEqui.Proposed = New ElectricPower(CompressorPropose.CompressorPowerUsageWithSaving.Value(DefaultUnitElectricPower), DefaultUnitElectricPower)
                    NodeEqui.ProposedLinked = False
                    NodeEqui.DifferenceVisible = True
                    NodeEqui.UnitsList = UnitsElectricPower
                    NodeEqui.DecimalPrecision = 1

                End If
            End If
        Next

        ' Third pass: the same pairing rules as the compressor passes, applied to Supercharger
        ' equipment and its power figure.
        For Each equi As BaseEquipment In ModelBase.Equipments
            If TypeOf equi Is Supercharger Then
                Dim Supercharger = DirectCast(equi, Supercharger)

                NodeEqui = New MeasureLineNode("Electric power")
                MainNodeAtCompressorShaft.Nodes.Add(NodeEqui)
                NodeEqui.Topic = Supercharger.Name
                NodeEqui.TopicLinked = True
                NodeEqui.Unit = DefaultUnitElectricPower
                NodeEqui.Base = New ElectricPower(Supercharger.PowerUsageWithoutMotorEfficiency.Value(DefaultUnitElectricPower), DefaultUnitElectricPower)
                NodeEqui.BaseLinked = False
                NodeEqui.UnitsList = UnitsElectricPower
                NodeEqui.DecimalPrecision = 1
                ' Here the flag tracks whether a matching proposed Supercharger was found.
                Dim CompressorFinded As Boolean = False
                ' The name lookup covers all proposed equipment. A proposed item of another type
                ' with the same name as this Supercharger leaves the missing marker.
                If ModelProposed.Equipments.Contains(Supercharger.Name) AndAlso TypeOf ModelProposed.Equipments.Find(Supercharger.Name) Is Supercharger Then
                    Dim CompressorPropose = DirectCast(ModelProposed.Equipments.Find(Supercharger.Name), Supercharger)
                    NodeEqui.Proposed = New ElectricPower(CompressorPropose.PowerUsageWithoutMotorEfficiency.Value(DefaultUnitElectricPower), DefaultUnitElectricPower)

                    NodeEqui.ProposedLinked = False
                    NodeEqui.DifferenceVisible = True
                    CompressorFinded = True
                End If
                ' No proposed Supercharger of this name: the proposed side gets Decimal.MaxValue
                ' in the default unit.
                If CompressorFinded = False Then
                    NodeEqui.Proposed = New ElectricPower(Decimal.MaxValue, DefaultUnitElectricPower)
                    NodeEqui.ProposedLinked = False
                    NodeEqui.DifferenceVisible = True
                End If
            End If
        Next

        ' Fourth pass: proposed superchargers whose name the base model lacks, with
        ' Decimal.MaxValue on the base side.
        For Each equi As BaseEquipment In ModelProposed.Equipments
            If TypeOf equi Is Supercharger Then
                Dim SuperChargerPropose = DirectCast(equi, Supercharger)
                If (ModelBase.Equipments.Contains(SuperChargerPropose.Name) = False) Then

                    NodeEqui = New MeasureLineNode("Electric power")
                    MainNodeAtCompressorShaft.Nodes.Add(NodeEqui)
                    NodeEqui.Topic = SuperChargerPropose.Name
                    NodeEqui.TopicLinked = True
                    NodeEqui.Unit = DefaultUnitElectricPower
                    NodeEqui.Base = New ElectricPower(Decimal.MaxValue, DefaultUnitElectricPower)
                    NodeEqui.BaseLinked = False
                    NodeEqui.Proposed = New ElectricPower(SuperChargerPropose.PowerUsageWithoutMotorEfficiency.Value(DefaultUnitElectricPower), DefaultUnitElectricPower)
                    NodeEqui.ProposedLinked = False
                    NodeEqui.DifferenceVisible = True
                    NodeEqui.UnitsList = UnitsElectricPower
                    NodeEqui.DecimalPrecision = 1

                End If
            End If
        Next

        ' The returned parent holds compressor rows followed by supercharger rows. Within each
        ' group, base rows come first, then proposed-only rows.
        Return MainNodeAtCompressorShaft
    End Function

End Class
End Namespace
