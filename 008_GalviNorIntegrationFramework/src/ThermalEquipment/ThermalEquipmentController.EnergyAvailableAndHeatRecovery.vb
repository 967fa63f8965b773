' Builds the "total energy available" result tree, which compares a base thermal equipment model
' with a proposed one. It also holds the layout helpers for that comparison: placeholder result
' rows, refreshing of open equipment forms, localized stream names, and calls passed through to
' the main controller for heat recovery streams. GenerateEnergyAvailableResults reads both rooms
' from mobjModelBase and mobjModelProposed. It takes per-furnace loss-evaluation and
' charge-balance tables keyed by furnace name and turns them into four category rows, each with
' one child row per furnace. The form helpers depend on marrForms, which maps equipment names to
' open forms, and on FormClosed removing entries when a form closes.
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace
Imports GalviNor.Units

Namespace ThermalEquipment
    Partial Public Class ThermalEquipmentController
        Inherits BaseFramework.Controller.AComplexUtilityController
        Implements IHRToFurnaceTunnel


#Region " Fields"

#End Region

#Region " Methods "

#Region " Results "


        ''' <summary>
        ''' Returns one parent node with four children, added in this order: flue gases (tag 8),
        ''' product (9), by-product (10) and cooling circuit (11). The loss-evaluation tables feed
        ''' the flue gas and cooling circuit rows, and the charge tables feed the product and
        ''' by-product rows. Each category row shows the room-level result, and the parent shows the
        ''' sum of the valid category results. Per-furnace rows are nested under each category for
        ''' display but are never added into any total.
        ''' </summary>
        Public Function GenerateEnergyAvailableResults(HashTableChargeBase As Hashtable, HashtableChargeProposed As Hashtable, HashTableEnergyBase As Hashtable, HashtableEnergyProposed As Hashtable, HashtableLossesEvaluationBase As Hashtable, HashTableLossesEvaluationProposed As Hashtable) As BaseFramework.CustomControl.AbstractLineNode

            ' Every node built here uses one decimal place, so changing this value changes the
            ' precision of the whole tree at once.
            Dim DefaultPrecision As Integer = 1

            Dim EnergyMeasure As BaseFramework.CustomControl.MeasureLineNode
            Dim EnergyProduct As BaseFramework.CustomControl.MeasureLineNode
            Dim EnergyByProduct As BaseFramework.CustomControl.MeasureLineNode
            Dim EnergyCoolingCircuit As BaseFramework.CustomControl.MeasureLineNode
            Dim EnergyNode As BaseFramework.CustomControl.MeasureLineNode

            Dim EnergyMeasureLineNode As BaseFramework.CustomControl.MeasureLineNode

            ' Scratch values reused for every category and furnace; each block overwrites them
            ' before they are read.
            Dim arrHeatLoadLossesBase, arrHeatLoadLossesProposed As HeatLoad
            ' In VB each variable in this declaration gets its own New instance, so base and
            ' proposed totals accumulate separately. Both start at 0 kW, so the total shows zero
            ' when no category result is valid.
            Dim arrTotalEnergyFluegasBase, arrTotalEnergyFluegasProposed As New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            Dim objBase As ThermalEquipment_Room.ThermalEquipmentRoom
            Dim objProposed As ThermalEquipment_Room.ThermalEquipmentRoom
            Dim Filter As BaseFramework.BaseEquipment
            Dim DEquipment As IDirectFurnace
            Dim PEquipment As BaseFramework.BaseEquipment
            Dim pDEquipment As IDirectFurnace = Nothing
            Dim bDEquipment As IDirectFurnace = Nothing

            'Base and proposed

            EnergyMeasureLineNode = New BaseFramework.CustomControl.MeasureLineNode("Heat load")

            ' CType throws if either model's Room is not a ThermalEquipmentRoom, so both models
            ' must hold thermal equipment rooms before this runs.
            objBase = CType(mobjModelBase.Room, ThermalEquipment_Room.ThermalEquipmentRoom)
            objProposed = CType(mobjModelProposed.Room, ThermalEquipment_Room.ThermalEquipmentRoom)

            'Heat load

            EnergyMeasureLineNode.Topic = LanguageResources.ResourcesUtil.GetString(STR_TOTAL_ENERGY_AVAILABLE, LanguageResources.LanguageSelection.Current)
            EnergyMeasureLineNode.Unit = GetThermalEquipmentResultsUnits(Direct_Furnace.enumThermalEquipmentResults.EnergyAvailableTotal)
            EnergyMeasureLineNode.DecimalPrecision = DefaultPrecision
            EnergyMeasureLineNode.Unit = GetThermalEquipmentResultsUnits(Direct_Furnace.enumThermalEquipmentResults.EnergyAvailableTotal)
            EnergyMeasureLineNode.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(1)
            ' The total row carries tag 7; the category rows carry 8 to 11, and each per-furnace
            ' row repeats the tag of the category it sits under.
            EnergyMeasureLineNode.Tag = 7
            ' Summary rows keep TopicLinked False; only the per-furnace rows, whose Topic is an
            ' equipment name, set it True.
            EnergyMeasureLineNode.TopicLinked = False

            'Heat load

            EnergyMeasure = New BaseFramework.CustomControl.MeasureLineNode("Heat load")
            EnergyMeasureLineNode.Nodes.Add(EnergyMeasure)
            EnergyMeasure.DecimalPrecision = DefaultPrecision
            EnergyMeasure.Topic = LanguageResources.ResourcesUtil.GetString(STR_ENERGY_AVAILABLE_IN_FLUEGASES, LanguageResources.LanguageSelection.Current)
            EnergyMeasure.Unit = GetThermalEquipmentResultsUnits(Direct_Furnace.enumThermalEquipmentResults.EnergyAvailableFlueGases)
            EnergyMeasure.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(1)

            ' Room-level flue gas energy comes from the loss-evaluation tables, not from the
            ' charge tables.
            arrHeatLoadLossesBase = objBase.CalculateTotalEnergyAvailableInFluegas(HashtableLossesEvaluationBase)
            arrHeatLoadLossesProposed = objProposed.CalculateTotalEnergyAvailableInFluegas(HashTableLossesEvaluationProposed)

            ' Only results that pass IsValidNumber enter the totals, but the row below still shows
            ' the raw result either way. Example: base flue gas 120 kW, an invalid product value,
            ' by-product 30 kW and cooling circuit 50 kW give a base total of 120 + 30 + 50 = 200
            ' kW. The product row still displays its invalid value.
            If UnitUtil.IsValidNumber(arrHeatLoadLossesBase) Then arrTotalEnergyFluegasBase = arrTotalEnergyFluegasBase.Add(arrHeatLoadLossesBase)
            If UnitUtil.IsValidNumber(arrHeatLoadLossesProposed) Then arrTotalEnergyFluegasProposed = arrTotalEnergyFluegasProposed.Add(arrHeatLoadLossesProposed)
            EnergyMeasure.Base = arrHeatLoadLossesBase
            EnergyMeasure.Proposed = arrHeatLoadLossesProposed
            EnergyMeasure.Tag = 8
            EnergyMeasure.TopicLinked = False

            'Product Transfer To The Load
            EnergyProduct = New BaseFramework.CustomControl.MeasureLineNode("Heat load")
            EnergyMeasureLineNode.Nodes.Add(EnergyProduct)
            EnergyProduct.DecimalPrecision = DefaultPrecision
            EnergyProduct.Topic = LanguageResources.ResourcesUtil.GetString(STR_ENERGY_AVAILABLE_IN_PRODUCT, LanguageResources.LanguageSelection.Current)
            EnergyProduct.Unit = GetThermalEquipmentResultsUnits(Direct_Furnace.enumThermalEquipmentResults.EnergyAvailableProduct)
            EnergyProduct.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(1)

            ' Product energy is taken from the charge-material balance tables for each side.
            arrHeatLoadLossesBase = objBase.CalculateTotalEnergyAvailableInProduct(HashTableChargeBase)
            arrHeatLoadLossesProposed = objProposed.CalculateTotalEnergyAvailableInProduct(HashtableChargeProposed)

            If UnitUtil.IsValidNumber(arrHeatLoadLossesBase) Then arrTotalEnergyFluegasBase = arrTotalEnergyFluegasBase.Add(arrHeatLoadLossesBase)
            If UnitUtil.IsValidNumber(arrHeatLoadLossesProposed) Then arrTotalEnergyFluegasProposed = arrTotalEnergyFluegasProposed.Add(arrHeatLoadLossesProposed)

            EnergyProduct.Base = arrHeatLoadLossesBase
            EnergyProduct.Proposed = arrHeatLoadLossesProposed
            EnergyProduct.Tag = 9
            EnergyProduct.TopicLinked = False

            'Product Transfer Stage To Another Load
            EnergyByProduct = New BaseFramework.CustomControl.MeasureLineNode("Heat load")


            'Energy Node
            EnergyMeasureLineNode.Nodes.Add(EnergyByProduct)
            EnergyByProduct.DecimalPrecision = DefaultPrecision
            EnergyByProduct.Topic = LanguageResources.ResourcesUtil.GetString(STR_ENERGY_AVAILABLE_IN_BY_PRODUCT, LanguageResources.LanguageSelection.Current)
            EnergyByProduct.Unit = GetThermalEquipmentResultsUnits(Direct_Furnace.enumThermalEquipmentResults.EnergyAvailableByProduct)
            EnergyByProduct.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(1)

            'Breakdown

            arrHeatLoadLossesBase = objBase.CalculateTotalenergyAvailableInByProduct(HashTableChargeBase)
            arrHeatLoadLossesProposed = objProposed.CalculateTotalenergyAvailableInByProduct(HashtableChargeProposed)


            'Energy
            If UnitUtil.IsValidNumber(arrHeatLoadLossesBase) Then arrTotalEnergyFluegasBase = arrTotalEnergyFluegasBase.Add(arrHeatLoadLossesBase)
            If UnitUtil.IsValidNumber(arrHeatLoadLossesProposed) Then arrTotalEnergyFluegasProposed = arrTotalEnergyFluegasProposed.Add(arrHeatLoadLossesProposed)

            EnergyByProduct.Base = arrHeatLoadLossesBase
            EnergyByProduct.Proposed = arrHeatLoadLossesProposed
            EnergyByProduct.Tag = 10
            EnergyByProduct.TopicLinked = False

            'Energy available in the cooling circuit
            EnergyCoolingCircuit = New BaseFramework.CustomControl.MeasureLineNode("Heat load")

            'Energy Node
            EnergyMeasureLineNode.Nodes.Add(EnergyCoolingCircuit)
            EnergyCoolingCircuit.DecimalPrecision = DefaultPrecision
            EnergyCoolingCircuit.Topic = LanguageResources.ResourcesUtil.GetString(STR_ENERGY_AVAIALBLE_IN_COOLING_CIRCUIT, LanguageResources.LanguageSelection.Current)
            EnergyCoolingCircuit.Unit = GetThermalEquipmentResultsUnits(Direct_Furnace.enumThermalEquipmentResults.EnergyAvailableCoolingCircuit)
            EnergyCoolingCircuit.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(1)

            'Breakdown
            arrHeatLoadLossesBase = objBase.CalculateTotalEnergyAvailableInCoolingCircuit(HashtableLossesEvaluationBase)
            arrHeatLoadLossesProposed = objProposed.CalculateTotalEnergyAvailableInCoolingCircuit(HashTableLossesEvaluationProposed)


            If UnitUtil.IsValidNumber(arrHeatLoadLossesBase) Then arrTotalEnergyFluegasBase = arrTotalEnergyFluegasBase.Add(arrHeatLoadLossesBase)
            If UnitUtil.IsValidNumber(arrHeatLoadLossesProposed) Then arrTotalEnergyFluegasProposed = arrTotalEnergyFluegasProposed.Add(arrHeatLoadLossesProposed)

            EnergyCoolingCircuit.Base = arrHeatLoadLossesBase
            EnergyCoolingCircuit.Proposed = arrHeatLoadLossesProposed
            EnergyCoolingCircuit.Tag = 11
            EnergyCoolingCircuit.TopicLinked = False

            ' First pass over the base furnaces selected by DirectFurnace.IsFilter. Each one gets
            ' one row under every category. Base lookups are not guarded, so the base tables must
            ' contain an entry for every base furnace name. Proposed lookups are guarded with
            ' Contains.
            For Each Filter In objBase.Equipments.Filter(AddressOf Direct_Furnace.DirectFurnace.IsFilter)
                DEquipment = CType(Filter, IDirectFurnace)

                'Heat load

                EnergyNode = New BaseFramework.CustomControl.MeasureLineNode("Heat load")
                EnergyNode.Topic = DEquipment.Name
                EnergyNode.DecimalPrecision = DefaultPrecision
                EnergyNode.Unit = GetThermalEquipmentResultsUnits(Direct_Furnace.enumThermalEquipmentResults.EnergyAvailableFlueGases)
                EnergyNode.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(1)
                EnergyNode.Tag = 8
                EnergyNode.TopicLinked = True

                'Breakdown

                arrHeatLoadLossesBase = ThermalEquipment_Room.ThermalEquipmentRoom.CalculateDirectFurnaceEnergyAvailableInFluegas(CType(HashtableLossesEvaluationBase(DEquipment.Name), FurnaceLossesEvaluation))
                ' A furnace present in base but absent from the proposed tables gets
                ' HeatLoad(Decimal.MaxValue) as its proposed value instead of a calculated one.
                If HashTableLossesEvaluationProposed.Contains(DEquipment.Name) Then
                    arrHeatLoadLossesProposed = ThermalEquipment_Room.ThermalEquipmentRoom.CalculateDirectFurnaceEnergyAvailableInFluegas(CType(HashTableLossesEvaluationProposed(DEquipment.Name), FurnaceLossesEvaluation))
                Else
                    arrHeatLoadLossesProposed = New HeatLoad(Decimal.MaxValue)
                End If

                ' These per-furnace values go straight to the row without the IsValidNumber check
                ' used for the category totals.
                EnergyNode.Base = arrHeatLoadLossesBase
                EnergyNode.Proposed = arrHeatLoadLossesProposed

                ' Nested under the flue gas category row. The category row's own value still comes
                ' only from the room-level calculation above.
                EnergyMeasure.Nodes.Add(EnergyNode)


                'Product Transfer To The Load

                'Heat load
                EnergyNode = New BaseFramework.CustomControl.MeasureLineNode("Heat load")
                EnergyNode.Topic = DEquipment.Name
                EnergyNode.DecimalPrecision = DefaultPrecision
                EnergyNode.Unit = GetThermalEquipmentResultsUnits(Direct_Furnace.enumThermalEquipmentResults.EnergyAvailableProduct)
                EnergyNode.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(1)
                EnergyNode.Tag = 9
                EnergyNode.TopicLinked = True

                'Breakdown
                arrHeatLoadLossesBase = ThermalEquipment_Room.ThermalEquipmentRoom.CalculateDirectFurnaceEnergyAvailableInProduct(CType(HashTableChargeBase(DEquipment.Name), FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial))

                ' Same guard as the flue gas row, but checked against the charge table rather than
                ' the loss-evaluation table, because a furnace can be present in one table and
                ' missing from the other.
                If HashtableChargeProposed.Contains(DEquipment.Name) Then
                    arrHeatLoadLossesProposed = ThermalEquipment_Room.ThermalEquipmentRoom.CalculateDirectFurnaceEnergyAvailableInProduct(CType(HashtableChargeProposed(DEquipment.Name), FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial))
                Else
                    arrHeatLoadLossesProposed = New HeatLoad(Decimal.MaxValue)
                End If

                EnergyNode.Base = arrHeatLoadLossesBase
                EnergyNode.Proposed = arrHeatLoadLossesProposed

                EnergyProduct.Nodes.Add(EnergyNode)


                'Product Transfer Stage To Another Load

                'Energy Node
                EnergyNode = New BaseFramework.CustomControl.MeasureLineNode("Heat load")
                EnergyNode.Topic = DEquipment.Name
                EnergyNode.DecimalPrecision = DefaultPrecision
                EnergyNode.Unit = GetThermalEquipmentResultsUnits(Direct_Furnace.enumThermalEquipmentResults.EnergyAvailableByProduct)
                EnergyNode.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(1)
                EnergyNode.Tag = 10
                EnergyNode.TopicLinked = True

                'Breakdown
                arrHeatLoadLossesBase = ThermalEquipment_Room.ThermalEquipmentRoom.CalculateDirectFurnaceEnergyAvailableInByProduct(CType(HashTableChargeBase(DEquipment.Name), FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial))
                If HashtableChargeProposed.Contains(DEquipment.Name) Then
                    arrHeatLoadLossesProposed = ThermalEquipment_Room.ThermalEquipmentRoom.CalculateDirectFurnaceEnergyAvailableInByProduct(CType(HashtableChargeProposed(DEquipment.Name), FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial))
                Else
                    arrHeatLoadLossesProposed = New HeatLoad(Decimal.MaxValue)
                End If

                EnergyNode.Base = arrHeatLoadLossesBase
                EnergyNode.Proposed = arrHeatLoadLossesProposed

                EnergyByProduct.Nodes.Add(EnergyNode)

                'Energy available in cooling circuit
                'Energy Node
                EnergyNode = New BaseFramework.CustomControl.MeasureLineNode("Heat load")
                EnergyNode.Topic = DEquipment.Name
                EnergyNode.DecimalPrecision = DefaultPrecision
                EnergyNode.Unit = GetThermalEquipmentResultsUnits(Direct_Furnace.enumThermalEquipmentResults.EnergyAvailableCoolingCircuit)
                EnergyNode.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(1)
                EnergyNode.Tag = 11
                EnergyNode.TopicLinked = True

                'Breakdown
                arrHeatLoadLossesBase = ThermalEquipment_Room.ThermalEquipmentRoom.CalculateDirectFurnaceEnergyAvailableInCoolingcircuit(CType(HashtableLossesEvaluationBase(DEquipment.Name), FurnaceLossesEvaluation))

                If HashTableLossesEvaluationProposed.Contains(DEquipment.Name) Then
                    arrHeatLoadLossesProposed = ThermalEquipment_Room.ThermalEquipmentRoom.CalculateDirectFurnaceEnergyAvailableInCoolingcircuit(CType(HashTableLossesEvaluationProposed(DEquipment.Name), FurnaceLossesEvaluation))
                Else
                    arrHeatLoadLossesProposed = New HeatLoad(Decimal.MaxValue)
                End If


                EnergyNode.Base = arrHeatLoadLossesBase
                EnergyNode.Proposed = arrHeatLoadLossesProposed

                EnergyCoolingCircuit.Nodes.Add(EnergyNode)

            Next

            ' Second pass over the proposed furnaces. Only furnaces whose name is absent from the
            ' base equipment get rows here, so a furnace present in both models appears once, from
            ' the first pass. Proposed lookups here are unguarded, so the proposed tables must
            ' contain every such name.
            For Each PEquipment In objProposed.Equipments.Filter(AddressOf Direct_Furnace.DirectFurnace.IsFilter)

                DEquipment = CType(PEquipment, IDirectFurnace)

                'Equipment missing in base model
                If Not objBase.Equipments.Contains(DEquipment.Name) Then
                    EnergyNode = New BaseFramework.CustomControl.MeasureLineNode("Heat load")
                    EnergyNode.Topic = DEquipment.Name
                    EnergyNode.DecimalPrecision = DefaultPrecision
                    EnergyNode.Unit = GetThermalEquipmentResultsUnits(Direct_Furnace.enumThermalEquipmentResults.EnergyAvailableFlueGases)
                    EnergyNode.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(1)
                    EnergyNode.Tag = 8
                    EnergyNode.TopicLinked = True

                    ' Base side has no furnace of this name, so it gets
                    ' HeatLoad(Decimal.MaxValue), mirroring the missing-proposed case in the first
                    ' pass.
                    arrHeatLoadLossesBase = New HeatLoad(Decimal.MaxValue)
                    arrHeatLoadLossesProposed = ThermalEquipment_Room.ThermalEquipmentRoom.CalculateDirectFurnaceEnergyAvailableInFluegas(CType(HashTableLossesEvaluationProposed(DEquipment.Name), FurnaceLossesEvaluation))

                    EnergyNode.Base = arrHeatLoadLossesBase
                    EnergyNode.Proposed = arrHeatLoadLossesProposed

                    ' Rows for proposed-only furnaces are appended after all base-pass rows, so
                    ' within each category they always come after the furnaces found in base.
                    EnergyMeasure.Nodes.Add(EnergyNode)


                    'Product Transfer To The Load
                    EnergyNode = New BaseFramework.CustomControl.MeasureLineNode("Heat load")
                    EnergyNode.Topic = DEquipment.Name
                    EnergyNode.DecimalPrecision = DefaultPrecision
                    EnergyNode.Unit = GetThermalEquipmentResultsUnits(Direct_Furnace.enumThermalEquipmentResults.EnergyAvailableProduct)
                    EnergyNode.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(1)
                    EnergyNode.Tag = 9
                    EnergyNode.TopicLinked = True

                    arrHeatLoadLossesBase = New HeatLoad(Decimal.MaxValue)
                    ' Product energy for a proposed-only furnace must have an entry in the
                    ' proposed charge table.
                    arrHeatLoadLossesProposed = ThermalEquipment_Room.ThermalEquipmentRoom.CalculateDirectFurnaceEnergyAvailableInProduct(CType(HashtableChargeProposed(DEquipment.Name), FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial))
                    EnergyNode.Base = arrHeatLoadLossesBase
                    EnergyNode.Proposed = arrHeatLoadLossesProposed

                    EnergyProduct.Nodes.Add(EnergyNode)


                    'Product Transfer Stage To Another Load
                    EnergyNode = New BaseFramework.CustomControl.MeasureLineNode("Heat load")
                    EnergyNode.Topic = DEquipment.Name
                    EnergyNode.DecimalPrecision = DefaultPrecision
                    EnergyNode.Unit = GetThermalEquipmentResultsUnits(Direct_Furnace.enumThermalEquipmentResults.EnergyAvailableByProduct)
                    EnergyNode.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(1)
                    EnergyNode.Tag = 10
                    EnergyNode.TopicLinked = True

                    arrHeatLoadLossesBase = New HeatLoad(Decimal.MaxValue)
                    ' By-product energy uses the same proposed charge entry as the product row
                    ' above.
                    arrHeatLoadLossesProposed = ThermalEquipment_Room.ThermalEquipmentRoom.CalculateDirectFurnaceEnergyAvailableInByProduct(CType(HashtableChargeProposed(DEquipment.Name), FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial))

                    EnergyNode.Base = arrHeatLoadLossesBase
                    EnergyNode.Proposed = arrHeatLoadLossesProposed

                    EnergyByProduct.Nodes.Add(EnergyNode)


                    'Energy available in cooling circuit

                    'Energy Node
                    EnergyNode = New BaseFramework.CustomControl.MeasureLineNode("Heat load")
                    EnergyNode.Topic = DEquipment.Name
                    EnergyNode.DecimalPrecision = DefaultPrecision
                    EnergyNode.Unit = GetThermalEquipmentResultsUnits(Direct_Furnace.enumThermalEquipmentResults.EnergyAvailableCoolingCircuit)
                    EnergyNode.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(1)
                    EnergyNode.Tag = 11
                    EnergyNode.TopicLinked = True

                    arrHeatLoadLossesBase = New HeatLoad(Decimal.MaxValue)
                    ' Cooling circuit energy must find this furnace in the proposed
                    ' loss-evaluation table.
                    arrHeatLoadLossesProposed = ThermalEquipment_Room.ThermalEquipmentRoom.CalculateDirectFurnaceEnergyAvailableInCoolingcircuit(CType(HashTableLossesEvaluationProposed(DEquipment.Name), FurnaceLossesEvaluation))

                    EnergyNode.Base = arrHeatLoadLossesBase
                    EnergyNode.Proposed = arrHeatLoadLossesProposed

                    EnergyCoolingCircuit.Nodes.Add(EnergyNode)

                End If
            Next


            'Total energy available
            EnergyMeasureLineNode.Base = arrTotalEnergyFluegasBase
            EnergyMeasureLineNode.Proposed = arrTotalEnergyFluegasProposed

            Return EnergyMeasureLineNode
        End Function


        ''' <summary>
        ''' Returns a fixed row labelled as disabled, with unit kW, three dash strings and 0;
        ''' nothing is calculated.
        ''' </summary>
        Public Function GenerateHeatRecoveredResults() As AbstractLineNode
            Return New StringLineNode("Heat recovered (disabled)", "kW", "-", "-", "-", 0)

        End Function


        ''' <summary>
        ''' Same fixed disabled row pattern as the heat recovered result, with nothing calculated.
        ''' </summary>
        Public Function GenerateEnergyRequiredForProcessingResults() As AbstractLineNode
            Return New StringLineNode("Energy required for processing (disabled)", "kW", "-", "-", "-", 0)

        End Function

#End Region

#Region " Layout "

        ''' <summary>
        ''' Called when an equipment form closes, so that UpdateForm no longer targets it. Exits
        ''' quietly if marrForms was never created, and does nothing if the name is not registered.
        ''' </summary>
        Public Sub FormClosed(Name As String)
            If marrForms Is Nothing Then
                Exit Sub
            ElseIf marrForms.Contains(Name) Then
                marrForms.Remove(Name)
            End If

        End Sub

        ''' <summary>
        ''' The stream name is the furnace name followed by a localized suffix, so the same furnace
        ''' yields distinct load, combustion air and other air names. The suffix follows the current
        ''' language, so a name made under one language differs from one made under another.
        ''' </summary>
        Public Shared Function GenerateLoadPreheatingName(FurnaceName As String) As String

            Return FurnaceName & LanguageResources.ResourcesUtil.GetString(STR_STREAM_LOAD, LanguageResources.LanguageSelection.Current)

        End Function
        ''' <summary>
        ''' Same pattern as the load name, with the combustion air suffix.
        ''' </summary>
        Public Shared Function GenerateCombustionAirPreheatingName(FurnaceName As String) As String
            Return FurnaceName & LanguageResources.ResourcesUtil.GetString(STR_STREAM_COMBUSTION_AIR, LanguageResources.LanguageSelection.Current)

        End Function
        ''' <summary>
        ''' Same pattern, with the other-air suffix.
        ''' </summary>
        Public Shared Function GenerateOtherAirPreheatingName(FurnaceName As String) As String
            Return FurnaceName & LanguageResources.ResourcesUtil.GetString(STR_STREAM_OTHER_AIR, LanguageResources.LanguageSelection.Current)

        End Function

        ''' <summary>
        ''' Resolves the name in the proposed or base model, as IsProposed selects, then delegates
        ''' to the overload. Names not found in that model are ignored.
        ''' </summary>
        Private Sub UpdateForm(EquipmentName As String, IsProposed As Boolean)
            Dim Equipment As BaseFramework.IEquipment = Nothing

            If IsProposed Then
                Equipment = mobjModelProposed.GetEquipment(EquipmentName)
            Else
                Equipment = mobjModelBase.GetEquipment(EquipmentName)
            End If
            If Equipment IsNot Nothing Then UpdateForm(Equipment, IsProposed)
        End Sub
        ''' <summary>
        ''' Refreshes an open form so it shows the current equipment object. IsProposed decides
        ''' whether the form's Proposed or Base side is replaced and refreshed; the other side is
        ''' left unchanged.
        ''' </summary>
        Private Sub UpdateForm(Equipment As BaseFramework.IEquipment, IsProposed As Boolean)


            If Equipment Is Nothing Then Exit Sub

            ' Only equipment that has a form registered under its name in marrForms is refreshed.
            If marrForms.ContainsKey(Equipment.Name) Then
                Dim form As Boiler_Room.Equipmentform = marrForms.Item(Equipment.Name)
                ' Only direct furnaces and furnace economizers are handled; any other equipment
                ' type falls through the Select without effect.
                Select Case Equipment.EquipmentType
                    Case BaseFramework.BaseEquipmentType.DIRECTFURNANCE
                        Dim FurnaceForm As Direct_Furnace.frmDirectFurnace
                        ' The hosted BoilerForm is cast to the furnace form; this relies on direct
                        ' furnaces having been registered with that form type.
                        FurnaceForm = CType(form.BoilerForm, Direct_Furnace.frmDirectFurnace)
                        If IsProposed Then
                            FurnaceForm.Proposed = CType(Equipment, Direct_Furnace.DirectFurnace)
                            FurnaceForm.RefreshProposed()
                        Else
                            FurnaceForm.Base = CType(Equipment, Direct_Furnace.DirectFurnace)
                            FurnaceForm.RefreshBase()
                        End If

                    Case BaseFramework.BaseEquipmentType.FURNACEECONOMIZER


                        Dim FurnaceEconomizerForm As Economizer.frmEconomizer

                        ' Economizer forms are hosted in the same Equipmentform wrapper, and are
                        ' cast the same way.
                        FurnaceEconomizerForm = CType(form.BoilerForm, Economizer.frmEconomizer)
                        If IsProposed Then
                            FurnaceEconomizerForm.Proposed = CType(Equipment, Economizer.FurnaceEconomizer)
                            FurnaceEconomizerForm.RefreshProposed()
                        Else
                            FurnaceEconomizerForm.Base = CType(Equipment, Economizer.FurnaceEconomizer)
                            FurnaceEconomizerForm.RefreshBase()
                        End If

                End Select


            End If

        End Sub
        'Heat export Transfer to Furnace tunnel ==============================================

        Public Function GetHeatRecoveryStream(Name As String, IsProposed As Boolean) As HeatExchange.Stream.HeatRecoveryStream Implements IHRToFurnaceTunnel.GetHeatRecoveryStream
            ' Returns Nothing when no main controller is attached, so callers must handle a
            ' Nothing stream.
            If _MainController Is Nothing Then
                Return Nothing
            End If
            Return _MainController.GetHeatRecoveryStream(Name, IsProposed)
        End Function


        ''' <summary>
        ''' Creation is handled entirely by the main controller; this call needs _MainController to
        ''' be set, since it is not checked here.
        ''' </summary>
        Public Sub AddNewHeatRecoveryStream() Implements IHRToFurnaceTunnel.AddNewHeatRecoveryStream
            _MainController.CreateNewHeatRecoveryStream()
        End Sub


        ''' <summary>
        ''' Display is handled entirely by the main controller for the stream with this name; this
        ''' call needs _MainController to be set.
        ''' </summary>
        Public Sub ShowHeatRecovery(Name As String) Implements IHRToFurnaceTunnel.ShowHeatRecovery
            _MainController.ShowHeatRecoveryStream(Name)
        End Sub

#End Region


#End Region

    End Class
End Namespace
