' Builds two trees of display line nodes that set base and proposed direct furnace loss results
' side by side, ready for a comparison view. For each quantity the constructor asks the controller
' for a display unit, wraps the base and proposed values in a MeasureLineNode with a localized
' label, and nests it under its parent total. One tree, rooted at TotalLossesFromFlueGases, holds
' the CO, H2 and flue-gas heat losses. The other, rooted at TotalLosses, holds openings, radiation
' and cooling circuits, where per-item lists may differ in length between base and proposed.
' Equals compares both roots, so it depends on the constructor having run first.
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.LanguageResources

Namespace ThermalEquipment.Direct_Furnace
    <CLSCompliant(True)>
    Public Structure structDirectFurnaceFluegasesLineNodes

        ''' <summary>
        ''' Root of the flue-gas tree; it stays Nothing in a default-initialized structure, which
        ''' Equals then treats as unequal.
        ''' </summary>
        Public TotalLossesFromFlueGases As AbstractLineNode
        ''' <summary>
        ''' Root of the overall losses tree, holding the openings, radiation and cooling-circuit
        ''' subtrees in that order.
        ''' </summary>
        Public TotalLosses As AbstractLineNode

        ''' <summary>
        ''' These constants are keys passed to ResourcesUtil.GetString, so changing a value changes
        ''' which localized text is looked up.
        ''' </summary>
        Public Const STR_TOTAL_LOSSES As String = "Total losses"
        Public Const STR_TOTAL_LOSSES_FROM_FLUEGASES As String = "Total losses from flue gases"
        Public Const STR_LOSSES_FROM_CO As String = "Losses from CO"
        Public Const STR_LOSSES_FROM_H2 As String = "Losses from H2"
        Public Const STR_HEAT_LOSSES_FROM_FLUEGASES As String = "Losses from flue gases heat"
        Public Const STR_TOTAL_LOSSES_OPENINGS As String = "Total losses from openings"
        ''' <summary>
        ''' The item number is appended after the "#" key's lookup, so the third opening is labelled
        ''' with the looked-up text followed by 3.
        ''' </summary>
        Public Const STR_LOSSES_OPENING As String = "Losses opening #"
        Public Const STR_RADIATION_LOSSES As String = "Losses radiation"
        Public Const STR_TOTAL_COOLING_CIRCUIT_LOSSES As String = "Cooling circuit losses"
        Public Const STR_COOLING_CIRCUIT_LOSSES As String = "Losses cooling circuit #"

        <CLSCompliant(False)>
        Public Sub New(BaseResults As structDirectFurnaceLossesResults, ProposedResults As structDirectFurnaceLossesResults, Controller As ThermalEquipmentController)
            ' mlncLossesFromCO is reused for the H2 and flue-gas heat children too; each node is
            ' added to its parent before the variable is reassigned, so the earlier children
            ' remain in the tree.
            Dim mlncTotalLossesFromFluegases As MeasureLineNode, mlncLossesRadiation As MeasureLineNode, mlncTotalColdCircuitLosses As MeasureLineNode, mlncLossesFromCO As MeasureLineNode, mlncLossesOpening As MeasureLineNode
            Dim mlncLossesCoolingCircuits As MeasureLineNode, mlncLosses As MeasureLineNode, mlncTotalLosses As MeasureLineNode
            Dim CountMax As Integer = 0, iCount As Integer = 0
            Dim ThUnit As Units.AMeasure.Unit

            'TOTAL LOSSES FROM FLUE GASES
            ThUnit = Controller.GetDirectFurnaceUnits(enumDirectFurnace.TotalLossesFromFlueGases)
            mlncTotalLossesFromFluegases = New MeasureLineNode(ResourcesUtil.GetString(STR_TOTAL_LOSSES_FROM_FLUEGASES), ThUnit, BaseResults.TotalLossesFromFlueGases, ProposedResults.TotalLossesFromFlueGases, , "Heat load")
            mlncTotalLossesFromFluegases.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(2)
            ' Each top-level and summary node gets a fixed numeric Tag; the per-item opening and
            ' cooling-circuit nodes get neither a Tag nor a UnitsList.
            mlncTotalLossesFromFluegases.Tag = 119

            'LOSSES FROM CO
            ThUnit = Controller.GetDirectFurnaceUnits(enumDirectFurnace.LossesFromCO)
            mlncLossesFromCO = New MeasureLineNode(ResourcesUtil.GetString(STR_LOSSES_FROM_CO), ThUnit, BaseResults.LossesFromCO, ProposedResults.LossesFromCO, , "Heat load")
            mlncLossesFromCO.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(2)
            mlncLossesFromCO.Tag = 120
            ' Children must be attached before the parent is stored into the field at the end of
            ' this block.
            mlncTotalLossesFromFluegases.AddChild(mlncLossesFromCO)

            'LOSSES FROM H2
            ThUnit = Controller.GetDirectFurnaceUnits(enumDirectFurnace.LossesFromH2)
            mlncLossesFromCO = New MeasureLineNode(ResourcesUtil.GetString(STR_LOSSES_FROM_H2), ThUnit, BaseResults.LossesFromH2, ProposedResults.LossesFromH2, , "Heat load")
            mlncLossesFromCO.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(2)
            mlncLossesFromCO.Tag = 121
            mlncTotalLossesFromFluegases.AddChild(mlncLossesFromCO)

            'HEAT LOSSES FROM FLUE GASES
            ThUnit = Controller.GetDirectFurnaceUnits(enumDirectFurnace.HeatLossesFromFlueGases)
            mlncLossesFromCO = New MeasureLineNode(ResourcesUtil.GetString(STR_HEAT_LOSSES_FROM_FLUEGASES), ThUnit, BaseResults.HeatLossesFromFlueGases, ProposedResults.HeatLossesFromFlueGases, , "Heat load")
            mlncLossesFromCO.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(2)
            mlncLossesFromCO.Tag = 122
            mlncTotalLossesFromFluegases.AddChild(mlncLossesFromCO)

            ' Stored only after all three children are attached, so the field refers to the
            ' finished subtree.
            Me.TotalLossesFromFlueGases = mlncTotalLossesFromFluegases

            'TOTAL LOSSES
            ThUnit = Controller.GetDirectFurnaceUnits(enumDirectFurnace.TotalLosses)
            ' Created first but filled last: the openings, radiation and cooling subtrees are
            ' attached to it in turn, and it is stored at the end of the constructor.
            mlncTotalLosses = New MeasureLineNode(ResourcesUtil.GetString(STR_TOTAL_LOSSES), ThUnit, BaseResults.TotalLosses, ProposedResults.TotalLosses, , "Heat load")
            mlncTotalLosses.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(2)
            mlncTotalLosses.Tag = 129

            'LOSSES FROM OPENING
            ThUnit = Controller.GetDirectFurnaceUnits(enumDirectFurnace.TotalLossesOpenings)
            ' Parent for the per-opening nodes; it is attached to TotalLosses only after the loop
            ' below has added every child.
            mlncLosses = New MeasureLineNode(ResourcesUtil.GetString(STR_TOTAL_LOSSES_OPENINGS), ThUnit, BaseResults.TotalLossesOpenings, ProposedResults.TotalLossesOpenings, , "Heat load")
            mlncLosses.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(2)
            mlncLosses.Tag = 123

            ThUnit = Controller.GetDirectFurnaceUnits(enumDirectFurnace.LosseOpening)
            'BASE & PROPOSED MIX
            CountMax = Math.Max(BaseResults.LosseOpening.Count, ProposedResults.LosseOpening.Count)
            For iCount = 0 To CountMax - 1
                ' Every index below CountMax lies inside at least one list, so one of the three
                ' branches always assigns the node before it is added.
                If iCount < BaseResults.LosseOpening.Count And iCount < ProposedResults.LosseOpening.Count Then
                    mlncLossesOpening = New MeasureLineNode(ResourcesUtil.GetString(STR_LOSSES_OPENING) & (iCount + 1), ThUnit, BaseResults.LosseOpening(iCount), ProposedResults.LosseOpening(iCount), , "Heat load")
                    'BASE ONLY
                ElseIf iCount < BaseResults.LosseOpening.Count Then
                    ' The proposed side has no item at this index, so a HeatLoad of
                    ' Decimal.MaxValue in kilowatts fills that slot.
                    mlncLossesOpening = New MeasureLineNode(ResourcesUtil.GetString(STR_LOSSES_OPENING) & (iCount + 1), ThUnit, BaseResults.LosseOpening(iCount), New Units.HeatLoad(Decimal.MaxValue, Units.HeatLoad.Unit.KiloWatt), , "Heat load")
                    'PROPOSED ONLY
                ElseIf iCount < ProposedResults.LosseOpening.Count Then
                    mlncLossesOpening = New MeasureLineNode(ResourcesUtil.GetString(STR_LOSSES_OPENING) & (iCount + 1), ThUnit, New Units.HeatLoad(Decimal.MaxValue, Units.HeatLoad.Unit.KiloWatt), ProposedResults.LosseOpening(iCount), , "Heat load")
                End If
                ' Children are added in index order, so the child at position i matches base and
                ' proposed item i.
                mlncLosses.AddChild(mlncLossesOpening)
            Next
            mlncTotalLosses.AddChild(mlncLosses)

            ' Radiation is a single value rather than a list, so it becomes one child of
            ' TotalLosses, placed after the openings subtree.
            ThUnit = Controller.GetDirectFurnaceUnits(enumDirectFurnace.TotalRadiationLosses)
            mlncLossesRadiation = New MeasureLineNode(ResourcesUtil.GetString(STR_RADIATION_LOSSES), ThUnit, BaseResults.TotalRadiationLosses, ProposedResults.TotalRadiationLosses, , "Heat load")
            mlncLossesRadiation.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(2)
            mlncLossesRadiation.Tag = 125
            mlncTotalLosses.AddChild(mlncLossesRadiation)

            'LOSSES COLD CIRCUITS
            ThUnit = Controller.GetDirectFurnaceUnits(enumDirectFurnace.TotalCoolingCircuitLosses)
            ' Parent for the per-circuit nodes, built the same way as the openings parent.
            mlncTotalColdCircuitLosses = New MeasureLineNode(ResourcesUtil.GetString(STR_TOTAL_COOLING_CIRCUIT_LOSSES), ThUnit, BaseResults.TotalCoolingCircuitLosses, ProposedResults.TotalCoolingCircuitLosses, , "Heat load")
            mlncTotalColdCircuitLosses.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(2)
            mlncTotalColdCircuitLosses.Tag = 126


            ThUnit = Controller.GetDirectFurnaceUnits(enumDirectFurnace.LossesCoolingCircuits)
            'BASE & PROPOSED MIX
            CountMax = Math.Max(BaseResults.LossesCoolingCircuits.Count, ProposedResults.LossesCoolingCircuits.Count)
            For iCount = 0 To CountMax - 1
                If iCount < BaseResults.LossesCoolingCircuits.Count And iCount < ProposedResults.LossesCoolingCircuits.Count Then
                    mlncLossesCoolingCircuits = New MeasureLineNode(ResourcesUtil.GetString(STR_COOLING_CIRCUIT_LOSSES) & (iCount + 1), ThUnit, BaseResults.LossesCoolingCircuits(iCount), ProposedResults.LossesCoolingCircuits(iCount), , "Heat load")
                    'BASE ONLY
                ElseIf iCount < BaseResults.LossesCoolingCircuits.Count Then
                    mlncLossesCoolingCircuits = New MeasureLineNode(ResourcesUtil.GetString(STR_COOLING_CIRCUIT_LOSSES) & (iCount + 1), ThUnit, BaseResults.LossesCoolingCircuits(iCount), New Units.HeatLoad(Decimal.MaxValue, Units.HeatLoad.Unit.KiloWatt), , "Heat load")
                    'PROPOSED ONLY
                ElseIf iCount < ProposedResults.LossesCoolingCircuits.Count Then
                    mlncLossesCoolingCircuits = New MeasureLineNode(ResourcesUtil.GetString(STR_COOLING_CIRCUIT_LOSSES) & (iCount + 1), ThUnit, New Units.HeatLoad(Decimal.MaxValue, Units.HeatLoad.Unit.KiloWatt), ProposedResults.LossesCoolingCircuits(iCount), , "Heat load")
                End If
                mlncTotalColdCircuitLosses.AddChild(mlncLossesCoolingCircuits)
            Next
            ' Attached last, so the children of TotalLosses are, in order, openings, radiation and
            ' cooling circuits.
            mlncTotalLosses.AddChild(mlncTotalColdCircuitLosses)

            Me.TotalLosses = mlncTotalLosses
        End Sub
        ''' <summary>
        ''' Delegates to AbstractLineNode.Equals on each root. It returns False whenever this
        ''' instance's root is Nothing, even if the other instance's root is Nothing too, so only
        ''' constructed instances can compare equal.
        ''' </summary>
        Public Function Equals(Value As structDirectFurnaceFluegasesLineNodes) As Boolean
            If Me.TotalLossesFromFlueGases Is Nothing OrElse Not Me.TotalLossesFromFlueGases.Equals(Value.TotalLossesFromFlueGases) Then Return False
            If Me.TotalLosses Is Nothing OrElse Not Me.TotalLosses.Equals(Value.TotalLosses) Then Return False
            Return True
        End Function
    End Structure

End Namespace
