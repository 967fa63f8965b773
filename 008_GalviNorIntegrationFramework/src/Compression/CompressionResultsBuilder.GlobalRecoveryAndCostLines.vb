' Builds four result-summary branches that set a base model beside a proposed model for a
' compression room: heat recovery, remaining energy available, yearly electricity cost and
' electricity CO2 emissions. Each builder reads both models through mobjControllerTunnel and makes
' a parent line from the CompressionRoom totals. It then adds child lines for the equipment,
' pairing base and proposed items by name. A first pass walks the base equipment, and a second
' pass adds items found only in the proposed model, so base items are always listed first; the
' side with no match is filled with Decimal.MaxValue. Display units come from mobjUnitManager and
' UnitUtil, and each builder returns its finished parent node to the caller.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery
Imports GalviNor.Integration.Framework.ModelHelper
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Units
Imports GalviNor.Util

Namespace Compression
    '''-----------------------------------------------------------------------------
    ''' Project	 : GalviNor.Integration.Framework.Compression
    ''' Class	 : CompressionResultsBuilder
    ''' 
    ''' #Region "Documentation"
    ''' <summary>
    ''' Compression RESULT TREE BUILDER
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' #End Region 'Documentation
    ''' -----------------------------------------------------------------------------
    Partial Public Class CompressionResultsBuilder
        Inherits AResultsBuilder

#Region "Build Results"


        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Build the heat recovery results
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        ''' -----------------------------------------------------------------------------
        Private Function BuildGlobal_HeatRecoveryLine() As AbstractLineNode
            'BUILD RESULT: HEAT RECOVERY
            'Get Names and Units
            Dim msHeatRecovery As HeatLoad.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.RESULTS_SUMMARY, 6)
            ' The unit shown comes from the unit manager's results-summary settings, while the
            ' list offered for switching is built from HeatLoad's base unit; the parent and every
            ' child share these same two objects.
            Dim msHeatRecovery_Units As List(Of AUnit) = UnitUtil.GetUnitsList(HeatLoad.Unit.BaseUnit, 2)

            ' ML1 is the parent that is returned; ML1_Sub is reused for every child, and each
            ' child is added to ML1.Nodes before its fields are filled, so the order of the adds
            ' fixes the display order.
            Dim ML1, ML1_Sub As MeasureLineNode
            ' Reset for each base item; it stays False unless a proposed item with the same name
            ' and the same results interface is found.
            Dim bExists_ProposedEquipment As Boolean = False

            'Base values
            ML1 = New MeasureLineNode("Heat load")
            ML1.Topic = ResourcesUtil.GetString(ResourcesString.ResultsSummary_Topic_Compression_HeatRecovery)
            ML1.Unit = msHeatRecovery
            ML1.UnitsList = msHeatRecovery_Units
            ML1.DecimalPrecision = 1
            ' Both rooms are cast with CType to CompressionRoom, so each model's Room must be a
            ' CompressionRoom or the cast throws InvalidCastException.
            ML1.Base = New HeatLoad(CType(Me.mobjControllerTunnel.ModelBase.Room, CompressionRoom).HeatRecovery)
            ML1.Proposed = New HeatLoad(CType(Me.mobjControllerTunnel.ModelProposed.Room, CompressionRoom).HeatRecovery)
            ML1.DifferenceVisible = True

            'Base Heat recovery equipment values
            For Each oBaseEquipment As BaseEquipment In mobjControllerTunnel.ModelBase.Equipments
                ' Membership is decided by the IHeatRecoveryEquipmentResults interface rather than
                ' by one concrete class, so any equipment type implementing it gets a child line.
                If TypeOf oBaseEquipment Is IHeatRecoveryEquipmentResults Then
                    Dim oHeatRecoveryEquipment As IHeatRecoveryEquipmentResults = oBaseEquipment
                    ' Cleared again for every base item so a match found for an earlier item
                    ' cannot carry over to this one.
                    bExists_ProposedEquipment = False

                    ' Every qualifying base item gets its own child, whether or not the proposed
                    ' model holds it.
                    ML1_Sub = New MeasureLineNode("Heat load")
                    ML1.Nodes.Add(ML1_Sub)
                    ML1_Sub.Topic = oBaseEquipment.Name
                    ML1_Sub.TopicLinked = True
                    ML1_Sub.Unit = msHeatRecovery
                    ML1_Sub.UnitsList = msHeatRecovery_Units
                    ML1_Sub.DecimalPrecision = 1
                    ML1_Sub.Base = New HeatLoad(oHeatRecoveryEquipment.HeatRecovery)
                    ' Pairing is by name only. A proposed item with the same name that lacks the
                    ' interface falls through to the Decimal.MaxValue branch below. Example: base
                    ' has A and B and proposed has only A, so child A gets both values and child B
                    ' gets Decimal.MaxValue as its proposed value.
                    If mobjControllerTunnel.ModelProposed.Equipments.Contains(oBaseEquipment.Name) Then
                        Dim oProposedEquipment As BaseEquipment = mobjControllerTunnel.ModelProposed.Equipments.Find(oBaseEquipment.Name)

                        If TypeOf oProposedEquipment Is IHeatRecoveryEquipmentResults Then
                            Dim oProposedHeatRecoveryEquipment As IHeatRecoveryEquipmentResults = CType(oProposedEquipment, IHeatRecoveryEquipmentResults)
                            ML1_Sub.Proposed = New HeatLoad(oProposedHeatRecoveryEquipment.HeatRecovery)
                            bExists_ProposedEquipment = True

                        End If
                    End If
                    ' Runs when there is no proposed item of that name, or when that item is not
                    ' heat-recovery equipment.
                    If Not bExists_ProposedEquipment Then
                        ML1_Sub.Proposed = New HeatLoad(Decimal.MaxValue)
                    End If
                    ML1_Sub.DifferenceVisible = True
                End If
            Next
            'If Proposed has More equipments 
            For Each oProposedEquipment As BaseEquipment In mobjControllerTunnel.ModelProposed.Equipments
                ' The second pass skips any name already present in the base list, so an item
                ' found in both models is not added twice.
                If TypeOf oProposedEquipment Is IHeatRecoveryEquipmentResults Then
                    Dim oProposedHeatRecoveryEquipment As IHeatRecoveryEquipmentResults = oProposedEquipment
                    Dim bExists_BaseEquipment As Boolean = False
                    ' Continuing the example, if proposed also holds C, then C is absent from the
                    ' base list, so a child C is added with Decimal.MaxValue as its base value;
                    ' the final order is A, B, C.
                    If Not mobjControllerTunnel.ModelBase.Equipments.Contains(oProposedEquipment.Name) Then

                        ML1_Sub = New MeasureLineNode("Heat load")
                        ML1.Nodes.Add(ML1_Sub)
                        ML1_Sub.Topic = oProposedEquipment.Name
                        ML1_Sub.TopicLinked = True
                        ML1_Sub.Unit = msHeatRecovery
                        ML1_Sub.UnitsList = msHeatRecovery_Units
                        ML1_Sub.DecimalPrecision = 1
                        ML1_Sub.Base = New HeatLoad(Decimal.MaxValue)
                        ML1_Sub.Proposed = New HeatLoad(oProposedHeatRecoveryEquipment.HeatRecovery)
                        ML1_Sub.DifferenceVisible = True

                    End If
                End If
            Next
            ' With no heat-recovery equipment in either model, the parent holds only the room
            ' totals and has no children.
            Return ML1
        End Function
        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Build the  Remaining energy available Global results
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        ''' -----------------------------------------------------------------------------
        Private Function BuildGlobal_RemainingEnergyAvailableLine() As AbstractLineNode
            'BUILD RESULT: Remaining energy available
            'Get Names and Units
            Dim msEnergyAvailable As HeatLoad.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.RESULTS_SUMMARY, 7)
            ' Same unit scheme as the heat-recovery line, but the displayed unit is read from a
            ' different results-summary setting.
            Dim msEnergyAvailable_Units As List(Of AUnit) = UnitUtil.GetUnitsList(HeatLoad.Unit.BaseUnit, 2)

            Dim ML1, ML1_Sub As MeasureLineNode
            Dim bExists_ProposedEquipment As Boolean = False

            'Base values
            ML1 = New MeasureLineNode("Heat load")
            ML1.Topic = ResourcesUtil.GetString(ResourcesString.ResultsSummary_Topic_RemainingEnergyAvailable)
            ML1.Unit = msEnergyAvailable
            ML1.UnitsList = msEnergyAvailable_Units
            ML1.DecimalPrecision = 1
            ' The parent takes each room's RemainingEnergyAvailable; the children below come first
            ' from cooling systems and then from compressor stages.
            ML1.Base = New HeatLoad(CType(Me.mobjControllerTunnel.ModelBase.Room, CompressionRoom).RemainingEnergyAvailable)
            ML1.Proposed = New HeatLoad(CType(Me.mobjControllerTunnel.ModelProposed.Room, CompressionRoom).RemainingEnergyAvailable)
            ML1.DifferenceVisible = True

            'Base cooling system values
            For Each oBaseEquipment As BaseEquipment In mobjControllerTunnel.ModelBase.Equipments
                ' In this part, only CoolingSystem items get a child, and each one reports
                ' EnergyRemaining.
                If TypeOf oBaseEquipment Is CoolingSystem Then
                    Dim ocoolingSystem As CoolingSystem = CType(oBaseEquipment, CoolingSystem)

                    bExists_ProposedEquipment = False
                    ML1_Sub = New MeasureLineNode("Heat load")
                    ML1.Nodes.Add(ML1_Sub)
                    ML1_Sub.Topic = ocoolingSystem.Name
                    ML1_Sub.TopicLinked = True
                    ML1_Sub.Unit = msEnergyAvailable
                    ML1_Sub.UnitsList = msEnergyAvailable_Units
                    ML1_Sub.DecimalPrecision = 1
                    ML1_Sub.Base = New HeatLoad(ocoolingSystem.EnergyRemaining)
                    ' Name match plus type check, as in the heat-recovery line; a missing or
                    ' differently typed proposed item leaves the proposed value as
                    ' Decimal.MaxValue.
                    If mobjControllerTunnel.ModelProposed.Equipments.Contains(ocoolingSystem.Name) Then
                        Dim oProposedEquipment As BaseEquipment = mobjControllerTunnel.ModelProposed.Equipments.Find(ocoolingSystem.Name)

                        If TypeOf oProposedEquipment Is CoolingSystem Then
                            Dim oProposedcoolingSystem As CoolingSystem = CType(oProposedEquipment, CoolingSystem)
                            ML1_Sub.Proposed = New HeatLoad(oProposedcoolingSystem.EnergyRemaining)
                            bExists_ProposedEquipment = True

                        End If
                    End If

                    If Not bExists_ProposedEquipment Then
                        ML1_Sub.Proposed = New HeatLoad(Decimal.MaxValue)
                    End If

                    ML1_Sub.DifferenceVisible = True

                End If
            Next
            'If Proposed has More equipments 
            For Each oProposedEquipment As BaseEquipment In mobjControllerTunnel.ModelProposed.Equipments
                If TypeOf oProposedEquipment Is CoolingSystem Then
                    Dim oProposedCoolingSystem As CoolingSystem = CType(oProposedEquipment, CoolingSystem)

                    Dim bExists_BaseEquipment As Boolean = False
                    ' Adds cooling systems that exist only in the proposed model, with
                    ' Decimal.MaxValue as the base value.
                    If Not mobjControllerTunnel.ModelBase.Equipments.Contains(oProposedEquipment.Name) Then
                        ML1_Sub = New MeasureLineNode("Heat load")
                        ML1.Nodes.Add(ML1_Sub)
                        ML1_Sub.Topic = oProposedEquipment.Name
                        ML1_Sub.TopicLinked = True
                        ML1_Sub.Unit = msEnergyAvailable
                        ML1_Sub.UnitsList = msEnergyAvailable_Units
                        ML1_Sub.DecimalPrecision = 1
                        ML1_Sub.Base = New HeatLoad(Decimal.MaxValue)
                        ML1_Sub.Proposed = New HeatLoad(oProposedCoolingSystem.EnergyRemaining)
                        ML1_Sub.DifferenceVisible = True
                    End If

                End If
            Next
            '------------------------------------------------------------------------------------------------------------------------
            'STAGE LINE NODE 
            For Each oBaseEquipment As BaseEquipment In mobjControllerTunnel.ModelBase.Equipments
                If TypeOf oBaseEquipment Is Compressor Then
                    Dim compressor As Compressor = CType(oBaseEquipment, Compressor)
                    For Each index As Integer In compressor.CompressorStage.Keys

                        Dim QairExchanged As HeatLoad
                        Dim QairExchangedProposed As HeatLoad
                        ' Reset for every stage, not for every compressor, because each stage is
                        ' matched on its own.
                        bExists_ProposedEquipment = False

                        ML1_Sub = New MeasureLineNode("Heat load")
                        ML1.Nodes.Add(ML1_Sub)
                        ML1_Sub.Topic = compressor.CompressorResults.CompressorStage(index).Name
                        ML1_Sub.TopicLinked = True
                        ML1_Sub.Unit = msEnergyAvailable
                        ML1_Sub.UnitsList = msEnergyAvailable_Units
                        ML1_Sub.DecimalPrecision = 1
                        'Get the air exchanged with stage only if stage is without cooling system 
                        If index.Equals(-2) Then
                            QairExchanged = New HeatLoad(compressor.CompressorResults.EnergyAvailableInOil)
                        Else
                            QairExchanged = New HeatLoad(compressor.CompressorResults.CompressorStage(index).QAirAverageLoad)
                        End If
                        ' A stage with a non-empty CoolingSystemName shows Decimal.MaxValue
                        ' instead of QairExchanged. Example: if stage 1 names cooling system CS1,
                        ' its base value is Decimal.MaxValue; if stage 2 has an empty name, its
                        ' base value is its QAirAverageLoad.
                        If UtilModule.IsNullOrEmptyString(compressor.CompressorResults.CompressorStage(index).CoolingSystemName) Then
                            ML1_Sub.Base = New HeatLoad(QairExchanged)
                        Else
                            ML1_Sub.Base = New HeatLoad(Decimal.MaxValue)
                        End If
                        ' Find is called without a Contains check. If it yields no compressor, the
                        ' TypeOf test below is False and the proposed value falls to
                        ' Decimal.MaxValue.
                        Dim proposedEquipment As BaseEquipment = mobjControllerTunnel.ModelProposed.Equipments.Find(compressor.Name)
                        If TypeOf proposedEquipment Is Compressor Then
                            Dim proposedCompressor As Compressor = CType(proposedEquipment, Compressor)

                            ' The same stage key must also exist in the proposed compressor's
                            ' results.
                            If proposedCompressor.CompressorResults.CompressorStage.Keys.Contains(index) Then
                                'Get the air exchanged with stage only if stage is without cooling system 
                                If index.Equals(-2) Then
                                    QairExchangedProposed = New HeatLoad(proposedCompressor.CompressorResults.EnergyAvailableInOil)
                                Else
                                    QairExchangedProposed = New HeatLoad(proposedCompressor.CompressorResults.CompressorStage(index).QAirAverageLoad)
                                End If
                                ' The proposed value is set only when the proposed stage also has
                                ' no cooling-system name; a proposed stage tied to a cooling
                                ' system leaves the flag False, so the value becomes
                                ' Decimal.MaxValue.
                                If UtilModule.IsNullOrEmptyString(proposedCompressor.CompressorResults.CompressorStage(index).CoolingSystemName) Then
                                    ML1_Sub.Proposed = New HeatLoad(QairExchangedProposed)
                                    bExists_ProposedEquipment = True
                                End If
                            End If
                        End If
                        ' This covers three cases: no proposed compressor of that name, the stage
                        ' key is missing, or the stage is tied to a cooling system.
                        If Not bExists_ProposedEquipment Then
                            ML1_Sub.Proposed = New HeatLoad(Decimal.MaxValue)
                        End If
                        ML1_Sub.DifferenceVisible = True
                    Next
                End If
            Next
            'STAGE LINE NODE 
            For Each oProposedEquipment As BaseEquipment In mobjControllerTunnel.ModelProposed.Equipments
                ' The second stage pass adds stages found only in the proposed model, because the
                ' base model either has no compressor of that name or its compressor's results
                ' lack that stage key.
                If TypeOf oProposedEquipment Is Compressor Then
                    Dim proposedCompressor As Compressor = CType(oProposedEquipment, Compressor)
                    For Each index As Integer In proposedCompressor.CompressorStage.Keys

                        Dim bExists_BaseEquipment As Boolean = False
                        ' Looked up by the proposed compressor's name; a base item of another type
                        ' counts as absent.
                        Dim baseEquipment As BaseEquipment = mobjControllerTunnel.ModelBase.Equipments.Find(proposedCompressor.Name)
                        If TypeOf baseEquipment Is Compressor Then
                            Dim baseCompressor As Compressor = CType(baseEquipment, Compressor)
                            If baseCompressor.CompressorResults.CompressorStage.ContainsKey(index) Then
                                ' A stage present on both sides was already emitted by the base
                                ' pass, so it is skipped here.
                                bExists_BaseEquipment = True
                            End If
                        End If
                        If Not bExists_BaseEquipment Then
                            Dim QairExchangedProposed As HeatLoad
                            ML1_Sub = New MeasureLineNode("Heat load")
                            ML1.Nodes.Add(ML1_Sub)
                            ML1_Sub.Topic = proposedCompressor.CompressorResults.CompressorStage(index).Name
                            ML1_Sub.TopicLinked = True
                            ML1_Sub.Unit = msEnergyAvailable
                            ML1_Sub.UnitsList = msEnergyAvailable_Units
                            ML1_Sub.DecimalPrecision = 1
                            'Get the air exchanged with stage only if stage is without cooling system 
                            ML1_Sub.Base = New HeatLoad(Decimal.MaxValue)
                            ' Same value choice as in the base pass: key -2 reads the energy
                            ' available in oil, and every other key reads the stage's average air
                            ' load.
                            If index.Equals(-2) Then
                                QairExchangedProposed = New HeatLoad(proposedCompressor.CompressorResults.EnergyAvailableInOil)
                            Else
                                QairExchangedProposed = New HeatLoad(proposedCompressor.CompressorResults.CompressorStage(index).QAirAverageLoad)
                            End If
                            ' A proposed-only stage tied to a cooling system shows
                            ' Decimal.MaxValue on both sides.
                            If UtilModule.IsNullOrEmptyString(proposedCompressor.CompressorResults.CompressorStage(index).CoolingSystemName) Then
                                ML1_Sub.Proposed = New HeatLoad(QairExchangedProposed)
                            Else
                                ML1_Sub.Proposed = New HeatLoad(Decimal.MaxValue)
                            End If
                            ML1_Sub.DifferenceVisible = True
                        End If
                    Next
                End If
            Next


            ' The returned parent lists room totals, then cooling systems (base first, then
            ' proposed-only), then compressor stages in the same order.
            Return ML1
        End Function
        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Build the Electricity Cost Global results
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        ''' -----------------------------------------------------------------------------
        Private Function BuildGlobal_ElectricityCostLine() As AbstractLineNode
            'BUILD RESULT: ELECTRICITY COST
            'Get Names and Units

            Dim ML1, ML1_Sub As StringLineNode
            ' Cleared for every base compressor inside the loop below.
            Dim bExists_ProposedEquipment As Boolean = False

            'Base values
            ML1 = New StringLineNode
            ML1.Topic = ResourcesUtil.GetString(ResourcesString.ResultsSummary_Topic_Compression_ElectricityCost)
            ' StringLineNode holds text, so the unit is the localized dollar string and every
            ' value below is formatted before it is stored.
            ML1.Unit = ResourcesUtil.GetString(ResourcesString.ResultsSummary_Unit_Dollar)
            ' The room cost, in dollars a year, is shown with 0 decimals.
            ML1.Base = UtilModule.FormatNumber(CType(mobjControllerTunnel.ModelBase.Room, CompressionRoom).ElectricityCost(), 0, Nothing)
            ML1.Proposed = UtilModule.FormatNumber(CType(mobjControllerTunnel.ModelProposed.Room, CompressionRoom).ElectricityCost(), 0, Nothing)
            ' The difference is computed by FormatDifferenceResults from the raw room costs rather
            ' than from the formatted strings above, again with 0 decimals.
            ML1.Difference = UtilModule.FormatDifferenceResults(CType(mobjControllerTunnel.ModelBase.Room, CompressionRoom).ElectricityCost(), CType(mobjControllerTunnel.ModelProposed.Room, CompressionRoom).ElectricityCost(), 0)

            ML1.DifferenceVisible = True

            'Base compressor values
            For Each oBaseEquipment As BaseEquipment In mobjControllerTunnel.ModelBase.Equipments
                ' Only compressors contribute cost children; other equipment is ignored in this
                ' line.
                If TypeOf oBaseEquipment Is Compressor Then
                    Dim oCompressor As Compressor = CType(oBaseEquipment, Compressor)
                    bExists_ProposedEquipment = False

                    ML1_Sub = New StringLineNode
                    ML1.Nodes.Add(ML1_Sub)
                    ML1_Sub.Topic = oCompressor.Name
                    ML1_Sub.TopicLinked = True
                    ML1_Sub.Unit = ResourcesUtil.GetString(ResourcesString.ResultsSummary_Unit_Dollar)
                    ' Each compressor's cost comes from CompressorResults.ElectricityCost and uses
                    ' 0 decimals, like the room total.
                    ML1_Sub.Base = UtilModule.FormatNumber(oCompressor.CompressorResults.ElectricityCost, 0, Nothing)
                    If mobjControllerTunnel.ModelProposed.Equipments.Contains(oCompressor.Name) Then
                        Dim oProposedEquipment As BaseEquipment = mobjControllerTunnel.ModelProposed.Equipments.Find(oCompressor.Name)

                        If TypeOf oProposedEquipment Is Compressor Then
                            Dim oProposedcompressor As Compressor = CType(oProposedEquipment, Compressor)
                            ML1_Sub.Proposed = UtilModule.FormatNumber(oProposedcompressor.CompressorResults.ElectricityCost, 0, Nothing)
                            ' Difference is filled only when both a base and a proposed compressor
                            ' of that name exist.
                            ML1_Sub.Difference = UtilModule.FormatDifferenceResults(oCompressor.CompressorResults.ElectricityCost, oProposedcompressor.CompressorResults.ElectricityCost, 0)
                            bExists_ProposedEquipment = True

                        End If
                    End If

                    If Not bExists_ProposedEquipment Then
                        ' With no matching proposed compressor, Proposed and Difference are both
                        ' Decimal.MaxValue formatted with 1 decimal, unlike the 0 decimals used
                        ' for real costs.
                        ML1_Sub.Proposed = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
                        ML1_Sub.Difference = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
                    End If

                    ML1_Sub.DifferenceVisible = True

                End If
            Next
            'If Proposed has More equipments 
            For Each oProposedEquipment As BaseEquipment In mobjControllerTunnel.ModelProposed.Equipments
                If TypeOf oProposedEquipment Is Compressor Then
                    Dim oProposedCompressor As Compressor = CType(oProposedEquipment, Compressor)

                    Dim bExists_BaseEquipment As Boolean = False
                    ' Adds compressors found only in the proposed model; the name check keeps
                    ' shared compressors from being listed twice.
                    If Not mobjControllerTunnel.ModelBase.Equipments.Contains(oProposedEquipment.Name) Then
                        ML1_Sub = New StringLineNode
                        ML1.Nodes.Add(ML1_Sub)
                        ML1_Sub.Topic = oProposedEquipment.Name
                        ML1_Sub.TopicLinked = True
                        ML1_Sub.Unit = ResourcesUtil.GetString(ResourcesString.ResultsSummary_Unit_Dollar)
                        ' For a proposed-only compressor, the base value and the difference use
                        ' the same Decimal.MaxValue text as the missing proposed side above.
                        ML1_Sub.Base = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
                        ML1_Sub.Proposed = UtilModule.FormatNumber(oProposedCompressor.CompressorResults.ElectricityCost, 0, Nothing)
                        ML1_Sub.Difference = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
                        ML1_Sub.DifferenceVisible = True
                    End If

                End If
            Next
            ' Returns the parent, whose children are base compressors first and proposed-only
            ' compressors after them.
            Return ML1
        End Function
        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Build the Electricity CO2 emissions Global Results
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        ''' -----------------------------------------------------------------------------
        Private Function BuildGlobal_ElectricityCO2Emissions() As AbstractLineNode
            'BUILD RESULT: ELECTRICITY CO2 EMISSIONS
            'Get Names and Units
            Dim msElectricityCo2Emissions As MassFlow.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.RESULTS_SUMMARY, 9)
            ' The emissions unit list is built from MassFlow's base unit, and the displayed unit
            ' comes from another results-summary setting.
            Dim msElectricityCo2Emissions_Units As List(Of AUnit) = UnitUtil.GetUnitsList(MassFlow.Unit.BaseUnit, 7)

            Dim ML1, ML1_Sub As MeasureLineNode
            Dim bExists_ProposedEquipment As Boolean = False

            'Base values
            ML1 = New MeasureLineNode("Mass flow")
            ML1.Topic = ResourcesUtil.GetString(ResourcesString.ResultsSummary_Topic_Compression_ElectricityCO2Emissions)
            ML1.Unit = msElectricityCo2Emissions
            ML1.UnitsList = msElectricityCo2Emissions_Units
            ML1.DecimalPrecision = 1
            ' The room emissions, and the compressor emissions below, are wrapped with
            ' MassFlow.Unit.KiloPerYear, so the raw numbers are tagged as kilograms per year.
            ML1.Base = New MassFlow(CType(Me.mobjControllerTunnel.ModelBase.Room, CompressionRoom).ElectricityCO2Emissions, MassFlow.Unit.KiloPerYear)
            ML1.Proposed = New MassFlow(CType(Me.mobjControllerTunnel.ModelProposed.Room, CompressionRoom).ElectricityCO2Emissions, MassFlow.Unit.KiloPerYear)
            ML1.DifferenceVisible = True

            'Base compressor values
            For Each oBaseEquipment As BaseEquipment In mobjControllerTunnel.ModelBase.Equipments
                ' Only compressors contribute emission children, which mirrors the electricity
                ' cost line.
                If TypeOf oBaseEquipment Is Compressor Then
                    Dim oCompressor As Compressor = CType(oBaseEquipment, Compressor)
                    bExists_ProposedEquipment = False

                    ML1_Sub = New MeasureLineNode("Mass flow")
                    ML1.Nodes.Add(ML1_Sub)
                    ML1_Sub.Topic = oBaseEquipment.Name
                    ML1_Sub.TopicLinked = True
                    ML1_Sub.Unit = msElectricityCo2Emissions
                    ML1_Sub.UnitsList = msElectricityCo2Emissions_Units
                    ML1_Sub.DecimalPrecision = 1
                    ML1_Sub.Base = New MassFlow(oCompressor.CompressorResults.ElectricityCO2Emissions, MassFlow.Unit.KiloPerYear)
                    ' Pairing is by name and type, as in the other lines; without a match, the
                    ' proposed value stays unset until the check below.
                    If mobjControllerTunnel.ModelProposed.Equipments.Contains(oCompressor.Name) Then
                        Dim oProposedEquipment As BaseEquipment = mobjControllerTunnel.ModelProposed.Equipments.Find(oCompressor.Name)

                        If TypeOf oProposedEquipment Is Compressor Then
                            Dim oProposedcompressor As Compressor = CType(oProposedEquipment, Compressor)
                            ML1_Sub.Proposed = New MassFlow(oProposedcompressor.CompressorResults.ElectricityCO2Emissions, MassFlow.Unit.KiloPerYear)
                            bExists_ProposedEquipment = True
                        End If
                    End If

                    If Not bExists_ProposedEquipment Then
                        ' The missing-side MassFlow is built from Decimal.MaxValue with no unit
                        ' argument, unlike the real values, which are given KiloPerYear.
                        ML1_Sub.Proposed = New MassFlow(Decimal.MaxValue)
                    End If

                    ML1_Sub.DifferenceVisible = True

                End If
            Next
            'If Proposed has More equipments 
            For Each oProposedEquipment As BaseEquipment In mobjControllerTunnel.ModelProposed.Equipments
                If TypeOf oProposedEquipment Is Compressor Then
                    Dim oProposedcompressor As Compressor = CType(oProposedEquipment, Compressor)

                    Dim bExists_BaseEquipment As Boolean = False
                    ' Adds compressors that exist only in the proposed model, with
                    ' Decimal.MaxValue as the base value.
                    If Not mobjControllerTunnel.ModelBase.Equipments.Contains(oProposedEquipment.Name) Then

                        ML1_Sub = New MeasureLineNode("Mass flow")
                        ML1.Nodes.Add(ML1_Sub)
                        ML1_Sub.Topic = oProposedEquipment.Name
                        ML1_Sub.TopicLinked = True
                        ML1_Sub.Unit = msElectricityCo2Emissions
                        ML1_Sub.UnitsList = msElectricityCo2Emissions_Units
                        ML1_Sub.DecimalPrecision = 1
                        ML1_Sub.Base = New MassFlow(Decimal.MaxValue)
                        ML1_Sub.Proposed = New MassFlow(oProposedcompressor.CompressorResults.ElectricityCO2Emissions, MassFlow.Unit.KiloPerYear)
                        ML1_Sub.DifferenceVisible = True

                    End If

                End If
            Next
            ' Returns the emissions parent, which has room totals and one child for each
            ' compressor name found in either model.
            Return ML1
        End Function

#End Region 'Build Results

    End Class

End Namespace
