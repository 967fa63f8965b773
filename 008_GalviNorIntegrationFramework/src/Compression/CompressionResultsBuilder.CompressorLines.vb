' Builds the compressor rows of a results tree that compares an optional base Compressor with an
' optional proposed one; each function returns one line node for a single quantity. A Nothing
' compressor is never dereferenced: its side of the line is filled with Decimal.MaxValue, or with
' HeatLoad.Null for proposed-only stage rows in the air heat-load tree. The air heat-load and
' cooling-water flow functions also add child lines per stage. They walk the base stages first,
' then only the proposed stages the base lacks, so a stage number on either side gives one
' numbered child. Display units come from mobjUnitManager and topics from ResourcesUtil; the
' functions keep no state between calls and can run in any order.
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl

Namespace Compression
    Partial Public Class CompressionResultsBuilder
        Inherits BaseFramework.Controller.AResultsBuilder

#Region " BuildCompressor procedures "

        ''' <summary>
        ''' Returns the air heat-load line with one child per stage. Children are added in this
        ''' order: base stages, then the base AFTERCOOLER_INDEX entry, then proposed-only stages.
        ''' Example: base stages {1, 2} and proposed stages {1, 3} give children 1 (both values), 2
        ''' (proposed MaxValue) and 3 (base Null). The ByRef arguments are only read, never
        ''' reassigned.
        ''' </summary>
        Private Function BuildCompressor_EnergyAvailableInAirLine(ByRef BaseEquip As Compressor, ByRef ProposedEquip As Compressor _
                                                            ) As AbstractLineNode
            ' The display unit is looked up for the compressed-air equipment type by its numeric
            ' key. The same unit object is shared by the parent line and every child line.
            Dim HeatloadUnit As Units.HeatLoad.Unit = CType(mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, 84), Units.HeatLoad.Unit)
            Dim heatloadunitslist As List(Of Units.AUnit) = Units.UnitUtil.GetUnitsList(Units.HeatLoad.Unit.BaseUnit, 2)
            Dim mesline, mesupperline As MeasureLineNode
            Dim headneedfound As Boolean = False

            mesupperline = New MeasureLineNode("Heat load")

            mesupperline.Topic = Integration.LanguageResources.ResourcesUtil.GetString(3078)

            mesupperline.Unit = HeatloadUnit
            ' The parent line shows the compressor-level EnergyAvailableInAir total. It is not a
            ' sum of the children built below.
            If Not BaseEquip Is Nothing Then
                mesupperline.Base = New Units.HeatLoad(BaseEquip.CompressorResults.EnergyAvailableInAir)
            Else
                mesupperline.Base = New Units.HeatLoad(Decimal.MaxValue)
            End If
            If Not ProposedEquip Is Nothing Then
                mesupperline.Proposed = New Units.HeatLoad(ProposedEquip.CompressorResults.EnergyAvailableInAir)
            Else
                mesupperline.Proposed = New Units.HeatLoad(Decimal.MaxValue)
            End If
            mesupperline.DifferenceVisible = True
            mesupperline.UnitsList = heatloadunitslist
            mesupperline.DecimalPrecision = 1

            ' The numbered-stage pass is driven by the base keys, so any stage present in the base
            ' is listed here whether or not the proposed compressor has it.
            If Not BaseEquip Is Nothing Then
                For Each StageNb As Integer In BaseEquip.CompressorStage.Keys
                    ' Keys -2 and -1 get no numbered stage line in this pass.
                    If StageNb = -2 Or StageNb = -1 Then
                        Continue For
                    End If
                    mesline = New MeasureLineNode("Heat load")
                    mesupperline.Nodes.Add(mesline)
                    mesline.Topic = Integration.LanguageResources.ResourcesUtil.GetString(3081) & StageNb
                    mesline.Unit = HeatloadUnit
                    ' The key comes from CompressorStage, but the value is read from
                    ' CompressorResults.CompressorStage with that same key. Both dictionaries must
                    ' therefore hold the stage.
                    mesline.Base = New Units.HeatLoad(BaseEquip.CompressorResults.CompressorStage(StageNb).QAirAverageLoad)
                    ' The proposed value defaults to MaxValue and is overwritten only when the
                    ' proposed compressor has the same stage key.
                    mesline.Proposed = New Units.HeatLoad(Decimal.MaxValue)
                    If Not ProposedEquip Is Nothing Then
                        If ProposedEquip.CompressorStage.ContainsKey(StageNb) Then
                            mesline.Proposed = New Units.HeatLoad(ProposedEquip.CompressorResults.CompressorStage(StageNb).QAirAverageLoad)
                        End If
                    End If
                    mesline.DifferenceVisible = True
                    mesline.UnitsList = heatloadunitslist
                    mesline.DecimalPrecision = 1
                Next
                ' The AFTERCOOLER_INDEX entry gets its own child after the numbered stages. Its
                ' topic number is the base NbOfStage count, not a dictionary key.
                If BaseEquip.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then
                    mesline = New MeasureLineNode("Heat load")
                    mesupperline.Nodes.Add(mesline)
                    mesline.Topic = Integration.LanguageResources.ResourcesUtil.GetString(3081) & BaseEquip.NbOfStage
                    mesline.Unit = HeatloadUnit
                    mesline.Base = New Units.HeatLoad(BaseEquip.CompressorResults.CompressorStage(AFTERCOOLER_INDEX).QAirAverageLoad)
                    mesline.Proposed = New Units.HeatLoad(Decimal.MaxValue)
                    If Not ProposedEquip Is Nothing Then
                        If ProposedEquip.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then
                            mesline.Proposed = New Units.HeatLoad(ProposedEquip.CompressorResults.CompressorStage(AFTERCOOLER_INDEX).QAirAverageLoad)
                        End If
                    End If
                    mesline.DifferenceVisible = True
                    mesline.UnitsList = heatloadunitslist
                    mesline.DecimalPrecision = 1
                End If
            End If

            ' The second pass adds only stages that the base pass did not list. With no base
            ' compressor, every proposed stage except -2 and -1 is listed.
            If Not ProposedEquip Is Nothing Then
                For Each StageNb As Integer In ProposedEquip.CompressorStage.Keys
                    If StageNb = -2 Or StageNb = -1 Then
                        Continue For
                    End If
                    ' Skipping stages the base already has keeps one child per stage number.
                    ' Without this check, a shared stage would appear twice.
                    If Not BaseEquip Is Nothing Then
                        If (BaseEquip.CompressorStage.ContainsKey(StageNb)) Then
                            Continue For
                        End If
                    End If
                    mesline = New MeasureLineNode("Heat load")
                    mesupperline.Nodes.Add(mesline)
                    mesline.Unit = HeatloadUnit
                    mesline.Topic = Integration.LanguageResources.ResourcesUtil.GetString(3081) & StageNb
                    ' Proposed-only stage rows get HeatLoad.Null as their base, unlike the
                    ' MaxValue used for missing values elsewhere in this method.
                    mesline.Base = Units.HeatLoad.Null
                    mesline.Proposed = New Units.HeatLoad(ProposedEquip.CompressorResults.CompressorStage(StageNb).QAirAverageLoad)
                    mesline.DifferenceVisible = True
                    mesline.UnitsList = heatloadunitslist
                    mesline.DecimalPrecision = 1
                Next
                ' The proposed aftercooler child is built here only when there is no base. When a
                ' base exists, the aftercooler child above already carries the proposed value, or
                ' MaxValue if only the base has one.
                If BaseEquip Is Nothing Then
                    If ProposedEquip.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then
                        mesline = New MeasureLineNode("Heat load")
                        mesupperline.Nodes.Add(mesline)
                        mesline.Topic = Integration.LanguageResources.ResourcesUtil.GetString(3081) & ProposedEquip.NbOfStage
                        mesline.Unit = HeatloadUnit
                        mesline.Proposed = New Units.HeatLoad(ProposedEquip.CompressorResults.CompressorStage(AFTERCOOLER_INDEX).QAirAverageLoad)
                        mesline.Base = New Units.HeatLoad(Decimal.MaxValue)
                        mesline.DifferenceVisible = True
                        mesline.UnitsList = heatloadunitslist
                        mesline.DecimalPrecision = 1
                    End If
                End If
            End If

            ' The returned parent owns all children through its Nodes collection.
            Return mesupperline
        End Function
        ''' <summary>
        ''' Returns the cooling-water flow line. Children are added in this order: numbered stages,
        ''' the AFTERCOOLER_INDEX line, then an OILCOOLER_INDEX line. Unlike the heat-load tree,
        ''' stage keys here come from CompressorResults.CompressorStage on both sides.
        ''' </summary>
        Private Function BuildCompressor_CoolingWaterAirFlowRateLine(ByRef BaseEquip As Compressor, ByRef ProposedEquip As Compressor _
                            ) As AbstractLineNode
            ' The unit is fetched by a different numeric key from the heat-load lines. The
            ' units-list argument 5 is passed as given.
            Dim massflowunit As Units.MassFlow.Unit = CType(mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, 85), Units.MassFlow.Unit)
            Dim massflowunitlist As List(Of Units.AUnit) = Units.UnitUtil.GetUnitsList(Units.MassFlow.Unit.BaseUnit, 5)
            Dim mesline, mesupperline As MeasureLineNode

            mesupperline = New MeasureLineNode("Mass flow")

            mesupperline.Topic = Integration.LanguageResources.ResourcesUtil.GetString(3090)
            mesupperline.Unit = massflowunit
            If Not BaseEquip Is Nothing Then
                mesupperline.Base = New Units.MassFlow(BaseEquip.CompressorResults.CoolingWaterAirFlowRate)
            Else
                mesupperline.Base = New Units.MassFlow(Decimal.MaxValue)
            End If
            If Not ProposedEquip Is Nothing Then
                mesupperline.Proposed = New Units.MassFlow(ProposedEquip.CompressorResults.CoolingWaterAirFlowRate)
            Else
                mesupperline.Proposed = New Units.MassFlow(Decimal.MaxValue)
            End If
            mesupperline.UnitsList = massflowunitlist
            mesupperline.DecimalPrecision = 1

            ' First pass: one child per base stage, with the proposed value filled in when the
            ' proposed compressor has the same key.
            If Not BaseEquip Is Nothing Then
                For Each StageNb As Integer In BaseEquip.CompressorResults.CompressorStage.Keys
                    ' The flag is reset for each stage. It ends up True only when the proposed
                    ' compressor supplies this stage.
                    Dim hasbaseandproposed As Boolean = False
                    If StageNb = -2 Or StageNb = -1 Then
                        Continue For
                    End If
                    mesline = New MeasureLineNode("Mass flow")
                    mesupperline.Nodes.Add(mesline)
                    ' The topic is two resource strings followed by the stage number, e.g. stage 2
                    ' ends in "2".
                    mesline.Topic = Integration.LanguageResources.ResourcesUtil.GetString(987) &
                                    Integration.LanguageResources.ResourcesUtil.GetString(3001) &
                                    StageNb
                    mesline.TopicLinked = False
                    mesline.Unit = massflowunit
                    mesline.Base = New Units.MassFlow(BaseEquip.CompressorResults.CompressorStage(StageNb).CoolingWaterAirFlowRate)
                    mesline.UnitsList = massflowunitlist
                    mesline.DecimalPrecision = 1
                    If Not ProposedEquip Is Nothing Then
                        If ProposedEquip.CompressorResults.CompressorStage.ContainsKey(StageNb) Then
                            mesline.Proposed = New Units.MassFlow(ProposedEquip.CompressorResults.CompressorStage(StageNb).CoolingWaterAirFlowRate)
                            hasbaseandproposed = True
                        End If
                    End If
                    ' Covers both a missing proposed compressor and a proposed compressor without
                    ' this stage.
                    If Not hasbaseandproposed Then
                        mesline.Proposed = New Units.MassFlow(Decimal.MaxValue)
                    End If
                Next
            End If

            ' Second pass: proposed stages with no base counterpart, with MaxValue as the base.
            ' Stages the base has were already listed in the first pass.
            If Not ProposedEquip Is Nothing Then
                For Each StageNb As Integer In ProposedEquip.CompressorResults.CompressorStage.Keys
                    Dim hasbaseandproposed As Boolean = False
                    If StageNb = -2 Or StageNb = -1 Then
                        Continue For
                    End If
                    If Not BaseEquip Is Nothing Then
                        If BaseEquip.CompressorResults.CompressorStage.ContainsKey(StageNb) Then
                            hasbaseandproposed = True
                        End If
                    End If
                    If Not hasbaseandproposed Then
                        mesline = New MeasureLineNode("Mass flow")
                        mesupperline.Nodes.Add(mesline)
                        mesline.Topic = Integration.LanguageResources.ResourcesUtil.GetString(987) &
                                        Integration.LanguageResources.ResourcesUtil.GetString(3001) &
                                        StageNb
                        mesline.TopicLinked = False
                        mesline.Unit = massflowunit
                        mesline.Base = New Units.MassFlow(Decimal.MaxValue)
                        mesline.Proposed = New Units.MassFlow(ProposedEquip.CompressorResults.CompressorStage(StageNb).CoolingWaterAirFlowRate)
                        mesline.UnitsList = massflowunitlist
                        mesline.DecimalPrecision = 1
                    End If
                Next
            End If

            ' When a base exists, the aftercooler child is always added, even if neither
            ' compressor has an AFTERCOOLER_INDEX entry. In that case both sides hold MaxValue.
            If Not BaseEquip Is Nothing Then
                Dim bisheaderpresent As Boolean = False
                mesline = New MeasureLineNode("Mass flow")
                mesupperline.Nodes.Add(mesline)
                mesline.Topic = Integration.LanguageResources.ResourcesUtil.GetString(988)
                mesline.TopicLinked = False
                mesline.Unit = massflowunit
                mesline.UnitsList = massflowunitlist
                mesline.DecimalPrecision = 1
                If BaseEquip.CompressorResults.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then
                    mesline.Base = New Units.MassFlow(BaseEquip.CompressorResults.CompressorStage(AFTERCOOLER_INDEX).CoolingWaterAirFlowRate)
                Else
                    mesline.Base = New Units.MassFlow(Decimal.MaxValue)
                End If
                If Not ProposedEquip Is Nothing Then
                    ' The proposed -1 value is used whenever the proposed compressor has its own
                    ' -1 entry. Otherwise it shows Decimal.MaxValue.
                    If ProposedEquip.CompressorResults.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then
                        mesline.Proposed = New Units.MassFlow(ProposedEquip.CompressorResults.CompressorStage(AFTERCOOLER_INDEX).CoolingWaterAirFlowRate)
                    Else
                        mesline.Proposed = New Units.MassFlow(Decimal.MaxValue)
                    End If
                    ' Marks that the proposed side was handled above, so the fallback below only
                    ' applies when there is no proposed compressor.
                    bisheaderpresent = True
                End If
                If Not bisheaderpresent Then
                    mesline.Proposed = New Units.MassFlow(Decimal.MaxValue)
                End If
            End If

            ' This block adds the aftercooler child only when there is no base. Together with the
            ' block above, exactly one aftercooler child exists whenever either compressor is
            ' given.
            If Not ProposedEquip Is Nothing Then
                Dim bisheaderpresent As Boolean = False
                If Not BaseEquip Is Nothing Then
                    bisheaderpresent = True
                End If
                If Not bisheaderpresent Then
                    mesline = New MeasureLineNode("Mass flow")
                    mesupperline.Nodes.Add(mesline)
                    mesline.Topic = Integration.LanguageResources.ResourcesUtil.GetString(988)
                    mesline.TopicLinked = False
                    mesline.Unit = massflowunit
                    mesline.UnitsList = massflowunitlist
                    mesline.DecimalPrecision = 1
                    ' The base side is MaxValue because this branch runs only with a Nothing base.
                    mesline.Base = New Units.MassFlow(Decimal.MaxValue)
                    If ProposedEquip.CompressorResults.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then
                        mesline.Proposed = New Units.MassFlow(ProposedEquip.CompressorResults.CompressorStage(AFTERCOOLER_INDEX).CoolingWaterAirFlowRate)
                    Else
                        mesline.Proposed = New Units.MassFlow(Decimal.MaxValue)
                    End If
                End If
            End If
            ' The oil-cooler child, unlike the aftercooler, is added only when a compressor
            ' actually holds an OILCOOLER_INDEX entry.
            If Not BaseEquip Is Nothing Then
                Dim hasbaseandproposed As Boolean = False
                If BaseEquip.CompressorResults.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                    mesline = New MeasureLineNode("Mass flow")
                    mesupperline.Nodes.Add(mesline)
                    mesline.Topic = Integration.LanguageResources.ResourcesUtil.GetString(2062)
                    mesline.TopicLinked = False
                    mesline.Unit = massflowunit
                    mesline.UnitsList = massflowunitlist
                    mesline.DecimalPrecision = 1
                    mesline.Base = New Units.MassFlow(BaseEquip.CompressorResults.CompressorStage(OILCOOLER_INDEX).CoolingWaterAirFlowRate)
                    If Not ProposedEquip Is Nothing Then
                        If ProposedEquip.CompressorResults.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                            mesline.Proposed = New Units.MassFlow(ProposedEquip.CompressorResults.CompressorStage(OILCOOLER_INDEX).CoolingWaterAirFlowRate)
                            hasbaseandproposed = True
                        End If

                    End If
                    ' The proposed side falls back to MaxValue when there is no proposed
                    ' compressor or it has no oil-cooler entry.
                    If Not hasbaseandproposed Then mesline.Proposed = New Units.MassFlow(Decimal.MaxValue)
                End If
            End If
            ' A proposed-only oil-cooler child is added when the base is missing or lacks the
            ' entry. AndAlso keeps the base dictionary from being read when the base is Nothing.
            If Not ProposedEquip Is Nothing Then
                Dim hasbaseandproposed As Boolean = False
                If ProposedEquip.CompressorResults.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                    If Not BaseEquip Is Nothing AndAlso BaseEquip.CompressorResults.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                        hasbaseandproposed = True
                    End If
                    If Not hasbaseandproposed Then
                        mesline = New MeasureLineNode("Mass flow")
                        mesupperline.Nodes.Add(mesline)
                        mesline.Topic = Integration.LanguageResources.ResourcesUtil.GetString(2062)
                        mesline.TopicLinked = False
                        mesline.Unit = massflowunit
                        mesline.UnitsList = massflowunitlist
                        mesline.DecimalPrecision = 1
                        mesline.Base = New Units.MassFlow(Decimal.MaxValue)
                        mesline.Proposed = New Units.MassFlow(ProposedEquip.CompressorResults.CompressorStage(OILCOOLER_INDEX).CoolingWaterAirFlowRate)
                    End If
                End If
            End If

            ' If both compressors are Nothing, the parent still returns with MaxValue on both
            ' sides and no children.
            Return mesupperline
        End Function

        ''' <summary>
        ''' Returns a single oil heat-load line with no children. Both sides come from
        ''' EnergyAvailableInOil, and BaseLinked and ProposedLinked are turned off.
        ''' </summary>
        Private Function BuildCompressor_EnergyAvailableInOilLine(ByVal BaseEquip As Compressor, ByVal ProposedEquip As Compressor _
                                                            ) As AbstractLineNode
            ' The unit key differs from the air heat-load line, but the units list is built the
            ' same way.
            Dim HeatloadUnit As Units.HeatLoad.Unit = CType(mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, 82), Units.HeatLoad.Unit)
            Dim heatloadunitslist As List(Of Units.AUnit) = Units.UnitUtil.GetUnitsList(Units.HeatLoad.Unit.BaseUnit, 2)
            Dim mesupperline As MeasureLineNode

            mesupperline = New MeasureLineNode("Heat load")

            mesupperline.Topic = Integration.LanguageResources.ResourcesUtil.GetString(3079)

            mesupperline.Unit = HeatloadUnit
            If Not BaseEquip Is Nothing Then
                mesupperline.Base = New Units.HeatLoad(BaseEquip.CompressorResults.EnergyAvailableInOil)
            Else
                mesupperline.Base = New Units.HeatLoad(Decimal.MaxValue)
            End If
            mesupperline.BaseLinked = False
            If Not ProposedEquip Is Nothing Then
                mesupperline.Proposed = New Units.HeatLoad(ProposedEquip.CompressorResults.EnergyAvailableInOil)
            Else
                mesupperline.Proposed = New Units.HeatLoad(Decimal.MaxValue)
            End If
            mesupperline.ProposedLinked = False
            mesupperline.DifferenceVisible = True
            mesupperline.UnitsList = heatloadunitslist
            mesupperline.DecimalPrecision = 1

            Return mesupperline
        End Function
        ''' <summary>
        ''' Returns a text line rather than a measure line. Numbers are formatted here, so the line
        ''' carries strings, and Difference must be filled in explicitly instead of being derived.
        ''' </summary>
        Private Function BuildCompressor_ElectricityCostLine(ByVal BaseEquip As Compressor, ByVal ProposedEquip As Compressor _
                            ) As AbstractLineNode

            Dim mesline, mesupperline As New StringLineNode
            mesupperline.Topic = Integration.LanguageResources.ResourcesUtil.GetString(2041)
            ' The unit text is a fixed resource string, not a unit from mobjUnitManager, so this
            ' line offers no unit switching.
            mesupperline.Unit = Integration.LanguageResources.ResourcesUtil.GetString(109)
            If Not BaseEquip Is Nothing Then
                ' ElectricityCost, in dollars a year, is formatted with no decimals.
                mesupperline.Base = Util.UtilModule.FormatNumber(BaseEquip.CompressorResults.ElectricityCost,
                                                                 0)
            Else
                ' A missing base is formatted from MaxValue with one decimal, whereas real costs
                ' use zero decimals.
                mesupperline.Base = Util.UtilModule.FormatNumber(Decimal.MaxValue, 1)
            End If
            mesupperline.BaseLinked = False
            If Not ProposedEquip Is Nothing Then
                mesupperline.Proposed = Util.UtilModule.FormatNumber(ProposedEquip.CompressorResults.ElectricityCost,
                                                                     0)
            Else
                mesupperline.Proposed = Util.UtilModule.FormatNumber(Decimal.MaxValue, 1)
            End If

            ' The difference is computed only when both compressors exist. FormatDifferenceResults
            ' takes the raw base and proposed costs and zero decimals.
            If Not BaseEquip Is Nothing And Not ProposedEquip Is Nothing Then
                mesupperline.Difference = Util.UtilModule.FormatDifferenceResults(BaseEquip.CompressorResults.ElectricityCost,
                                                                                  ProposedEquip.CompressorResults.ElectricityCost,
                                                                                  0)
            Else
                ' With either compressor missing, Difference also holds MaxValue formatted with
                ' one decimal.
                mesupperline.Difference = Util.UtilModule.FormatNumber(Decimal.MaxValue, 1)
            End If
            mesupperline.ProposedLinked = False
            mesupperline.DifferenceVisible = True
            ' Zero precision matches the zero decimals used to format the real cost strings.
            mesupperline.DecimalPrecision = 0


            Return mesupperline
        End Function
        ''' <summary>
        ''' Returns the CO2 emissions line from electricity as a mass-flow measure with no children.
        ''' </summary>
        Private Function BuildCompressor_ElectricityCO2EmissionsLine(ByVal BaseEquip As Compressor, ByVal ProposedEquip As Compressor _
                            ) As AbstractLineNode

            Dim massflowunit As Units.MassFlow.Unit = CType(mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, 87), Units.MassFlow.Unit)
            Dim massflowunitlist As List(Of Units.AUnit) = Units.UnitUtil.GetUnitsList(Units.MassFlow.Unit.BaseUnit, 7)


            Dim mesupperline As New MeasureLineNode("Mass flow")

            mesupperline.Topic = Integration.LanguageResources.ResourcesUtil.GetString(14184)

            mesupperline.Unit = massflowunit
            If Not BaseEquip Is Nothing Then
                ' The emissions value is passed with an explicit KiloPerYear unit, while the
                ' displayed unit comes from mobjUnitManager and can differ.
                mesupperline.Base = New Units.MassFlow(BaseEquip.CompressorResults.ElectricityCO2Emissions, Units.MassFlow.Unit.KiloPerYear)
            Else
                ' The missing side uses the single-argument constructor, so, unlike real values,
                ' it is not tagged KiloPerYear.
                mesupperline.Base = New Units.MassFlow(Decimal.MaxValue)
            End If
            mesupperline.BaseLinked = False
            If Not ProposedEquip Is Nothing Then
                mesupperline.Proposed = New Units.MassFlow(ProposedEquip.CompressorResults.ElectricityCO2Emissions, Units.MassFlow.Unit.KiloPerYear)
            Else
                mesupperline.Proposed = New Units.MassFlow(Decimal.MaxValue)
            End If
            mesupperline.ProposedLinked = False
            mesupperline.DifferenceVisible = True
            mesupperline.UnitsList = massflowunitlist
            mesupperline.DecimalPrecision = 1

            Return mesupperline
        End Function

        ''' <summary>
        ''' Returns the oil flow line as a liquid volumetric flow, with no children.
        ''' </summary>
        Private Function BuildCompressor_OilFlowRateLine(ByVal BaseEquip As Compressor, ByVal ProposedEquip As Compressor _
                                                            ) As AbstractLineNode

            ' The unit is cast to AbstractVolumeFlow.Unit, while the units list is built from
            ' VolumeFlowLiquid's base unit.
            Dim VolumeFlowUnit As Units.AbstractVolumeFlow.Unit = CType(mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, 83), Units.AbstractVolumeFlow.Unit)
            Dim VolumeFlowUnitList As List(Of Units.AUnit) = Units.UnitUtil.GetUnitsList(Units.VolumeFlowLiquid.Unit.BaseUnit, 1)


            Dim mesupperline As New MeasureLineNode("Volumetric flow (liquid)")

            mesupperline.Topic = Integration.LanguageResources.ResourcesUtil.GetString(2405)

            mesupperline.Unit = VolumeFlowUnit
            If Not BaseEquip Is Nothing Then
                mesupperline.Base = New Units.VolumeFlowLiquid(BaseEquip.CompressorResults.OilFlowRate)
            Else
                ' A missing side needs both a flow and a density, and MaxValue is used for both.
                ' Real sides pass OilFlowRate to the single-argument constructor.
                mesupperline.Base = New Units.VolumeFlowLiquid(Decimal.MaxValue, New Units.Density(Decimal.MaxValue))
            End If
            mesupperline.BaseLinked = False
            If Not ProposedEquip Is Nothing Then
                mesupperline.Proposed = New Units.VolumeFlowLiquid(ProposedEquip.CompressorResults.OilFlowRate)
            Else
                mesupperline.Proposed = New Units.VolumeFlowLiquid(Decimal.MaxValue, New Units.Density(Decimal.MaxValue))
            End If

            mesupperline.ProposedLinked = False
            mesupperline.DifferenceVisible = True
            mesupperline.UnitsList = VolumeFlowUnitList
            ' One decimal, the same precision as the other measure lines in this file.
            mesupperline.DecimalPrecision = 1

            Return mesupperline
        End Function


#End Region 'BuildCompressor procedures

    End Class
End Namespace
