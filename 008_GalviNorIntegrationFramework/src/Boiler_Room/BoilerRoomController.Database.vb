' Builds the boiler-room results tree that compares a base scenario with a proposed one, using one
' MeasureLineNode per measured quantity. Each generator creates a top-level row holding the
' whole-room Base and Proposed values. It then adds one child row per feedwater stream or per
' boiler, covering the names from both scenarios: base names come first in base order, then names
' found only in the proposed scenario. Where a name exists on only one side, the other side's
' value is set to a -1 quantity of the row's own unit type. Units come from mobjUnitManager, keyed
' by the BOILERROOMRESULTS equipment type and the row's result enum, and that enum is also stored
' in Tag.
Imports GalviNor.Integration.Framework.Heating_And_Cooling_Zone
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.BoilersCollection
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Combustion


Namespace Boiler_Room
    Partial Public Class BoilerRoomController
        Inherits BaseFramework.Controller.AUtilityController
        Implements Boiler_Room.IHRToBoilerTunnel
        Implements IDeaeratorFormController
        Implements IEconomizerFormController
        Implements IBoilerFormController
        Implements IWaterheaterFormController
        Implements IFlashCondenserFormController

#Region "Load measure bloc"

#Region "Feed water"

        ''' <summary>
        ''' Feedwater total flow, looked up by stream name. In every call in this region, False goes
        ''' with BaseBoilerroom and the base stream names, and True goes with ProposedBoilerroom and
        ''' the proposed names.
        ''' </summary>
        Public Function GenerateFeedWater_TotalFlowRate() As Framework.BaseFramework.CustomControl.MeasureLineNode
            ' Flow rows show one decimal place, and the same constant is applied to the parent and
            ' to every child, so the total and the per-stream values round alike.
            Const DECIMAL_PRECISION As Integer = 1
            Dim node As BaseFramework.CustomControl.MeasureLineNode
            ' The children repeat this parent's Unit, UnitsList and Tag, so a change to any of
            ' those here must be mirrored in both loops below.
            Dim feedwaterNode As New BaseFramework.CustomControl.MeasureLineNode("Mass flow") With {
                 .Topic = ResourcesUtil.GetString(STR_TOTAL_FLOW_RATE),
                 .Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILERROOMRESULTS, Boilerroom_System.enumBoilerResults.FeedwaterTotalFlowRate),
                 .DecimalPrecision = DECIMAL_PRECISION,
                 .UnitsList = Units.MassFlow.Unit.BaseUnit.Grouping(1),
                 .Tag = Boilerroom_System.enumBoilerResults.FeedwaterTotalFlowRate,
                 .Base = mobjBoilerRoomProject.BaseBoilerroom.FeedWaterTotalFlowRate(False),
                 .Proposed = mobjBoilerRoomProject.ProposedBoilerroom.FeedWaterTotalFlowRate(True)}
            ' The first pass gives every base stream a row. Example: base streams A,B and proposed
            ' streams B,C give row A with a base value and Proposed -1, then row B with both
            ' values; the second pass adds row C.
            For Each streamName As String In HeatRecoveryTunnel.GenerateFeedwaterStreamNames(False)
                node = New BaseFramework.CustomControl.MeasureLineNode("Mass flow")
                feedwaterNode.Nodes.Add(node)
                node.Topic = streamName
                node.TopicLinked = True
                node.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILERROOMRESULTS, Boilerroom_System.enumBoilerResults.FeedwaterTotalFlowRate)
                node.DecimalPrecision = DECIMAL_PRECISION
                node.UnitsList = Units.MassFlow.Unit.BaseUnit.Grouping(1)
                node.Tag = Boilerroom_System.enumBoilerResults.FeedwaterTotalFlowRate
                node.Base = mobjBoilerRoomProject.BaseBoilerroom.FeedWaterTotalFlowRate(streamName, False)
                ' The proposed value is read for this name only when the proposed scenario lists
                ' it. Otherwise ProposedBoilerroom is never asked for that name.
                If (HeatRecoveryTunnel.GenerateFeedwaterStreamNames(True).Contains(streamName)) Then
                    node.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.FeedWaterTotalFlowRate(streamName, True)
                Else
                    ' A -1 flow marks the side that has no stream of this name: here the proposed
                    ' side, and in the second pass the base side.
                    node.Proposed = New Units.MassFlow(-1)
                End If

            Next
            ' The second pass appends only proposed-only streams, so a stream present in both
            ' scenarios is never listed twice.
            For Each streamName As String In HeatRecoveryTunnel.GenerateFeedwaterStreamNames(True)
                If (Not HeatRecoveryTunnel.GenerateFeedwaterStreamNames(False).Contains(streamName)) Then
                    node = New BaseFramework.CustomControl.MeasureLineNode("Mass flow")
                    feedwaterNode.Nodes.Add(node)
                    node.Topic = streamName
                    node.TopicLinked = True
                    node.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILERROOMRESULTS, Boilerroom_System.enumBoilerResults.FeedwaterTotalFlowRate)
                    node.DecimalPrecision = DECIMAL_PRECISION
                    node.UnitsList = Units.MassFlow.Unit.BaseUnit.Grouping(1)
                    node.Tag = Boilerroom_System.enumBoilerResults.FeedwaterTotalFlowRate
                    ' No base stream carries this name, so Base is set to -1 as a MassFlow.
                    node.Base = New Units.MassFlow(-1)
                    node.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.FeedWaterTotalFlowRate(streamName, True)
                End If
            Next
            ' The returned tree is the parent plus one child per distinct stream name across both
            ' scenarios.
            Return feedwaterNode
        End Function

        ''' <summary>
        ''' Make-up flow per stream. Unlike the total-flow rows, each name is resolved to a
        ''' FeedwaterStream object through GetFeedwaterStream, and that object, not the name, is
        ''' passed to FeedWaterMakeupFlow.
        ''' </summary>
        Public Function GenerateFeedWater_MakeUpFlowRate() _
            As Framework.BaseFramework.CustomControl.MeasureLineNode
            Const DECIMAL_PRECISION As Integer = 1
            Dim node As BaseFramework.CustomControl.MeasureLineNode
            Dim feedwaterNode As New BaseFramework.CustomControl.MeasureLineNode("Mass flow")
            ' One variable holds the base stream object and then the proposed one within each
            ' iteration, which makes the order of the reads below matter.
            Dim feedWaterStream As Framework.HeatExchange.Stream.BoilerStreams.FeedwaterStream = Nothing
            feedwaterNode.Topic = ResourcesUtil.GetString(STR_MAKEUP_FLOW_RATE)
            feedwaterNode.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILERROOMRESULTS,
                     Boilerroom_System.enumBoilerResults.FeedwaterMakeupflowrate)
            feedwaterNode.DecimalPrecision = DECIMAL_PRECISION
            feedwaterNode.UnitsList = Units.MassFlow.Unit.BaseUnit.Grouping(1)
            feedwaterNode.Tag = Boilerroom_System.enumBoilerResults.FeedwaterMakeupflowrate
            feedwaterNode.Base = mobjBoilerRoomProject.BaseBoilerroom.FeedWaterMakeupFlow(False)
            feedwaterNode.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.FeedWaterMakeupFlow(True)
            For Each streamName As String In HeatRecoveryTunnel.GenerateFeedwaterStreamNames(False)
                feedWaterStream = HeatRecoveryTunnel.GetFeedwaterStream(streamName, False)
                ' A base name whose stream lookup returns Nothing gets no row, so the child count
                ' can be lower than the number of base names.
                If (feedWaterStream IsNot Nothing) Then
                    node = New BaseFramework.CustomControl.MeasureLineNode("Mass flow")
                    feedwaterNode.Nodes.Add(node)
                    ' Topic comes from the resolved stream's Name rather than from the loop's
                    ' streamName, whereas the other loops in this region use streamName.
                    node.Topic = feedWaterStream.Name
                    node.TopicLinked = True
                    node.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILERROOMRESULTS,
                                Boilerroom_System.enumBoilerResults.FeedwaterMakeupflowrate)
                    node.DecimalPrecision = DECIMAL_PRECISION
                    node.UnitsList = Units.MassFlow.Unit.BaseUnit.Grouping(1)
                    node.Tag = Boilerroom_System.enumBoilerResults.FeedwaterMakeupflowrate
                    ' The base value has to be read before the next line overwrites
                    ' feedWaterStream with the proposed lookup. Swapping the two lines would
                    ' compute the base make-up flow from the proposed stream.
                    node.Base = mobjBoilerRoomProject.BaseBoilerroom.FeedWaterMakeupFlow(feedWaterStream, False)
                    feedWaterStream = HeatRecoveryTunnel.GetFeedwaterStream(streamName, True)
                    ' Whether the proposed side has this stream is decided by the lookup returning
                    ' Nothing, not by a Contains check on the proposed names as in the total-flow
                    ' method.
                    If (feedWaterStream Is Nothing) Then
                        node.Proposed = New Units.MassFlow(-1)
                    Else
                        node.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.FeedWaterMakeupFlow(
                                           feedWaterStream, True)
                    End If
                End If
            Next
            ' A proposed-only row needs both tests: the name must resolve to a stream in the
            ' proposed scenario, and it must be absent from the base names, because base names
            ' were already listed in the first pass.
            For Each streamName As String In HeatRecoveryTunnel.GenerateFeedwaterStreamNames(True)
                feedWaterStream = HeatRecoveryTunnel.GetFeedwaterStream(streamName, True)
                If (feedWaterStream IsNot Nothing) Then
                    If (Not HeatRecoveryTunnel.GenerateFeedwaterStreamNames(False).Contains(streamName)) Then
                        node = New BaseFramework.CustomControl.MeasureLineNode("Mass flow")
                        feedwaterNode.Nodes.Add(node)
                        node.Topic = streamName
                        node.TopicLinked = True
                        node.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILERROOMRESULTS,
                                    Boilerroom_System.enumBoilerResults.FeedwaterMakeupflowrate)
                        node.DecimalPrecision = DECIMAL_PRECISION
                        node.UnitsList = Units.MassFlow.Unit.BaseUnit.Grouping(1)
                        node.Tag = Boilerroom_System.enumBoilerResults.FeedwaterMakeupflowrate
                        ' The stream exists only in the proposed scenario, so the base side gets
                        ' -1.
                        node.Base = New Units.MassFlow(-1)
                        node.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.FeedWaterMakeupFlow(feedWaterStream,
                                                                                                     True)
                    End If
                End If
            Next
            ' Children cover only names that resolved to a stream on the side that supplied them.
            Return feedwaterNode
        End Function

        ''' <summary>
        ''' Condensate return follows the make-up pattern, except that the base and proposed streams
        ''' sit in separate variables. The base object therefore survives the proposed lookup.
        ''' </summary>
        Public Function GenerateFeedWater_CondReturnFlowRate _
            () As Framework.BaseFramework.CustomControl.MeasureLineNode
            Const DECIMAL_PRECISION As Integer = 1
            Dim node As BaseFramework.CustomControl.MeasureLineNode
            Dim feedwaterNode As New BaseFramework.CustomControl.MeasureLineNode("Mass flow")
            Dim feedWaterStream As Framework.HeatExchange.Stream.BoilerStreams.FeedwaterStream = Nothing
            Dim mainFeedWaterStream As Framework.HeatExchange.Stream.BoilerStreams.FeedwaterStream = Nothing
            feedwaterNode.Topic = ResourcesUtil.GetString(STR_CONDENSATE_RETURN_FLOW_RATE)
            feedwaterNode.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILERROOMRESULTS,
                     Boilerroom_System.enumBoilerResults.FeedwaterCondensateReturnFlowrate)
            feedwaterNode.DecimalPrecision = DECIMAL_PRECISION
            feedwaterNode.UnitsList = Units.MassFlow.Unit.BaseUnit.Grouping(1)
            feedwaterNode.Tag = Boilerroom_System.enumBoilerResults.FeedwaterCondensateReturnFlowrate
            feedwaterNode.Base = mobjBoilerRoomProject.BaseBoilerroom.FeedWaterCondensateFlow(False)
            feedwaterNode.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.FeedWaterCondensateFlow(True)
            For Each streamName As String In HeatRecoveryTunnel.GenerateFeedwaterStreamNames(False)
                ' In this loop mainFeedWaterStream holds the base stream, and feedWaterStream is
                ' used only for the proposed lookup of the same name.
                mainFeedWaterStream = HeatRecoveryTunnel.GetFeedwaterStream(streamName, False)
                If (mainFeedWaterStream IsNot Nothing) Then
                    node = New BaseFramework.CustomControl.MeasureLineNode("Mass flow")
                    feedwaterNode.Nodes.Add(node)
                    node.Topic = streamName
                    node.TopicLinked = True
                    node.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILERROOMRESULTS,
                                Boilerroom_System.enumBoilerResults.FeedwaterCondensateReturnFlowrate)
                    node.DecimalPrecision = DECIMAL_PRECISION
                    node.UnitsList = Units.MassFlow.Unit.BaseUnit.Grouping(1)
                    node.Tag = Boilerroom_System.enumBoilerResults.FeedwaterCondensateReturnFlowrate
                    node.Base = mobjBoilerRoomProject.BaseBoilerroom.FeedWaterCondensateFlow(mainFeedWaterStream, False)
                    feedWaterStream = HeatRecoveryTunnel.GetFeedwaterStream(streamName, True)
                    ' If the proposed scenario has no stream of this name, the proposed condensate
                    ' flow is -1.
                    If (feedWaterStream Is Nothing) Then
                        node.Proposed = New Units.MassFlow(-1)
                    Else
                        node.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.FeedWaterCondensateFlow(
                                           feedWaterStream, True)
                    End If
                End If
            Next
            For Each streamName As String In HeatRecoveryTunnel.GenerateFeedwaterStreamNames(True)
                ' Here mainFeedWaterStream is reused for the proposed stream. A proposed name that
                ' resolves to Nothing gets no row, even when it is absent from the base.
                mainFeedWaterStream = HeatRecoveryTunnel.GetFeedwaterStream(streamName, True)
                If (mainFeedWaterStream IsNot Nothing) Then
                    If (Not HeatRecoveryTunnel.GenerateFeedwaterStreamNames(False).Contains(streamName)) Then
                        node = New BaseFramework.CustomControl.MeasureLineNode("Mass flow")
                        feedwaterNode.Nodes.Add(node)
                        node.Topic = streamName
                        node.TopicLinked = True
                        node.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILERROOMRESULTS,
                                    Boilerroom_System.enumBoilerResults.FeedwaterCondensateReturnFlowrate)
                        node.DecimalPrecision = DECIMAL_PRECISION
                        node.UnitsList = Units.MassFlow.Unit.BaseUnit.Grouping(1)
                        node.Tag = Boilerroom_System.enumBoilerResults.FeedwaterCondensateReturnFlowrate
                        node.Base = New Units.MassFlow(-1)
                        node.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.FeedWaterCondensateFlow(
                                            mainFeedWaterStream, True)
                    End If
                End If
            Next
            Return feedwaterNode
        End Function

        ''' <summary>
        ''' Feedwater heat recovery uses the same name-based pattern as the total flow, but with
        ''' HeatLoad quantities.
        ''' </summary>
        Public Function GenerateFeedWater_HeatRecovery() _
            As Framework.BaseFramework.CustomControl.MeasureLineNode
            ' Heat loads show no decimals and take their unit choices from HeatLoad grouping 2,
            ' while the flow and temperature rows use grouping 1 of their own unit types.
            Const DECIMAL_PRECISION As Integer = 0
            Dim node As BaseFramework.CustomControl.MeasureLineNode
            Dim feedwaterNode As New BaseFramework.CustomControl.MeasureLineNode("Heat load")
            feedwaterNode.Topic = ResourcesUtil.GetString(STR_HEAT_RECOVERY)
            feedwaterNode.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILERROOMRESULTS, Boilerroom_System.enumBoilerResults.FeedwaterHeatRecovery)
            feedwaterNode.DecimalPrecision = DECIMAL_PRECISION
            feedwaterNode.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(2)
            feedwaterNode.Tag = Boilerroom_System.enumBoilerResults.FeedwaterHeatRecovery
            feedwaterNode.Base = mobjBoilerRoomProject.BaseBoilerroom.FeedWaterHeatRecovery(False)
            feedwaterNode.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.FeedWaterHeatRecovery(True)
            For Each streamName As String In HeatRecoveryTunnel.GenerateFeedwaterStreamNames(False)
                node = New BaseFramework.CustomControl.MeasureLineNode("Heat load")
                feedwaterNode.Nodes.Add(node)
                node.Topic = streamName
                node.TopicLinked = True
                node.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILERROOMRESULTS, Boilerroom_System.enumBoilerResults.FeedwaterHeatRecovery)
                node.DecimalPrecision = DECIMAL_PRECISION
                node.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(2)
                node.Tag = Boilerroom_System.enumBoilerResults.FeedwaterHeatRecovery
                node.Base = mobjBoilerRoomProject.BaseBoilerroom.FeedWaterHeatRecovery(streamName, False)
                ' As in the total-flow rows, Contains on the proposed names decides whether the
                ' proposed heat recovery is read or set to -1.
                If (HeatRecoveryTunnel.GenerateFeedwaterStreamNames(True).Contains(streamName)) Then
                    node.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.FeedWaterHeatRecovery(streamName, True)
                Else
                    node.Proposed = New Units.HeatLoad(-1)

                End If
            Next
            ' Proposed-only streams are appended after all base streams, keeping base order first.
            For Each streamName As String In HeatRecoveryTunnel.GenerateFeedwaterStreamNames(True)
                If (Not HeatRecoveryTunnel.GenerateFeedwaterStreamNames(False).Contains(streamName)) Then
                    node = New BaseFramework.CustomControl.MeasureLineNode("Heat load")
                    feedwaterNode.Nodes.Add(node)
                    node.Topic = streamName
                    node.TopicLinked = True
                    node.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILERROOMRESULTS, Boilerroom_System.enumBoilerResults.FeedwaterHeatRecovery)
                    ' The -1 is built as a HeatLoad, matching the row's quantity type; every -1 in
                    ' this region uses the row's own unit type.
                    node.Base = New Units.HeatLoad(-1)
                    node.DecimalPrecision = DECIMAL_PRECISION
                    node.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(2)
                    node.Tag = Boilerroom_System.enumBoilerResults.FeedwaterHeatRecovery
                    node.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.FeedWaterHeatRecovery(streamName, True)
                End If
            Next
            Return feedwaterNode
        End Function

        ''' <summary>
        ''' Final feedwater temperature per stream, again covering the stream names of both
        ''' scenarios; a missing side gets a -1 Temperature.
        ''' </summary>
        Public Function GenerateFeedWater_FinalTemperature() _
            As Framework.BaseFramework.CustomControl.MeasureLineNode
            ' Temperatures show one decimal place, with units taken from Temperature grouping 1.
            Const DECIMAL_PRECISION As Integer = 1
            Dim node As BaseFramework.CustomControl.MeasureLineNode
            Dim feedwaterNode As New BaseFramework.CustomControl.MeasureLineNode("Temperature")
            feedwaterNode.Topic = ResourcesUtil.GetString(STR_FINAL_TEMP)
            feedwaterNode.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILERROOMRESULTS, Boilerroom_System.enumBoilerResults.FeedwaterFinalTemperature)
            feedwaterNode.DecimalPrecision = DECIMAL_PRECISION
            feedwaterNode.UnitsList = Units.Temperature.Unit.BaseUnit.Grouping(1)
            feedwaterNode.Tag = Boilerroom_System.enumBoilerResults.FeedwaterFinalTemperature
            feedwaterNode.Base = mobjBoilerRoomProject.BaseBoilerroom.FeedWaterFinalTemperature(False)
            feedwaterNode.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.FeedWaterFinalTemperature(True)
            For Each streamName As String In HeatRecoveryTunnel.GenerateFeedwaterStreamNames(False)
                node = New BaseFramework.CustomControl.MeasureLineNode("Temperature")
                feedwaterNode.Nodes.Add(node)
                node.Topic = streamName
                node.TopicLinked = True
                node.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILERROOMRESULTS, Boilerroom_System.enumBoilerResults.FeedwaterFinalTemperature)
                node.DecimalPrecision = DECIMAL_PRECISION
                node.UnitsList = Units.Temperature.Unit.BaseUnit.Grouping(1)
                node.Tag = Boilerroom_System.enumBoilerResults.FeedwaterFinalTemperature
                node.Base = mobjBoilerRoomProject.BaseBoilerroom.FeedWaterFinalTemperature(streamName, False)
                ' The proposed temperature is read only for names that the proposed scenario also
                ' lists.
                If (HeatRecoveryTunnel.GenerateFeedwaterStreamNames(True).Contains(streamName)) Then
                    node.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.FeedWaterFinalTemperature(streamName, True)
                Else
                    node.Proposed = New Units.Temperature(-1)

                End If
            Next
            ' Streams that exist only in the proposed scenario get Base -1 and their proposed
            ' temperature.
            For Each streamName As String In HeatRecoveryTunnel.GenerateFeedwaterStreamNames(True)
                If (Not HeatRecoveryTunnel.GenerateFeedwaterStreamNames(False).Contains(streamName)) Then
                    node = New BaseFramework.CustomControl.MeasureLineNode("Temperature")
                    feedwaterNode.Nodes.Add(node)
                    node.Topic = streamName
                    node.TopicLinked = True
                    node.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILERROOMRESULTS, Boilerroom_System.enumBoilerResults.FeedwaterFinalTemperature)
                    node.DecimalPrecision = DECIMAL_PRECISION
                    node.UnitsList = Units.Temperature.Unit.BaseUnit.Grouping(1)
                    node.Tag = Boilerroom_System.enumBoilerResults.FeedwaterFinalTemperature
                    node.Base = New Units.Temperature(-1)
                    node.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.FeedWaterFinalTemperature(streamName, True)
                End If
            Next
            Return feedwaterNode
        End Function

#End Region

#Region "Combustion Air"

        ''' <summary>
        ''' Combustion-air group. The parent row carries the whole-room combustion-air heat recovery
        ''' as a HeatLoad, and each of its four children is a complete sub-tree returned by its own
        ''' generator, attached in this order: flow rate, heat recovery, hot utility, final
        ''' temperature.
        ''' </summary>
        Public Function GenerateCombustionAir() _
            As Framework.BaseFramework.CustomControl.MeasureLineNode
            Const DECIMAL_PRECISION As Integer = 0
            Dim combustionNode As BaseFramework.CustomControl.MeasureLineNode
            ' Typed as the abstract line node so it can hold whatever each generator returns
            ' before that node is attached.
            Dim node As BaseFramework.CustomControl.AbstractLineNode
            combustionNode = New BaseFramework.CustomControl.MeasureLineNode("Heat load")
            combustionNode.Topic = ResourcesUtil.GetString(STR_COMBUSTION_AIR_SMALL)
            combustionNode.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILERROOMRESULTS, Boilerroom_System.enumBoilerResults.CombustionAir)
            combustionNode.DecimalPrecision = DECIMAL_PRECISION
            combustionNode.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(2)
            combustionNode.Tag = Boilerroom_System.enumBoilerResults.CombustionAir
            ' The parent's Base and Proposed use the same False/True convention as every other
            ' row.
            combustionNode.Base = mobjBoilerRoomProject.BaseBoilerroom.CombustionAirHeatRecovery(False)
            combustionNode.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.CombustionAirHeatRecovery(True)


            node = New BaseFramework.CustomControl.MeasureLineNode("Mass flow")
            node = GenerateCombustionAir_Flowrate()
            ' Children are attached in call order, and that order is the order the tree presents
            ' them.
            combustionNode.Nodes.Add(node)

            node = New BaseFramework.CustomControl.MeasureLineNode("Heat load")
            node = GenerateCombustionAir_HeatRecovery()
            combustionNode.Nodes.Add(node)

            node = New BaseFramework.CustomControl.MeasureLineNode("Heat load")
            node = GenerateCombustionAir_HotUtility()
            combustionNode.Nodes.Add(node)

            node = New BaseFramework.CustomControl.MeasureLineNode("Temperature")
            node = GenerateCombustionAir_FinalTemperature()
            combustionNode.Nodes.Add(node)

            Return combustionNode
        End Function

        ''' <summary>
        ''' Combustion-air flow rows are per boiler rather than per feedwater stream. Base boilers
        ''' come first, then proposed boilers whose Name is not in the base, with boilers matched by
        ''' Name.
        ''' </summary>
        Public Function GenerateCombustionAir_Flowrate _
            () As Framework.BaseFramework.CustomControl.MeasureLineNode
            Const DECIMAL_PRECISION As Integer = 0
            Dim node As BaseFramework.CustomControl.MeasureLineNode
            Dim combustionNode As BaseFramework.CustomControl.MeasureLineNode
            ' Holds the proposed boiler that has the current base boiler's name, or Nothing when
            ' the proposed room has no such boiler.
            Dim proposedBoiler As Framework.Boiler_Room.Boiler_System.IBoiler = Nothing
            combustionNode = New BaseFramework.CustomControl.MeasureLineNode("Mass flow")
            combustionNode.Topic = ResourcesUtil.GetString(STR_FLOW_RATE)
            combustionNode.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILERROOMRESULTS,
                     Boilerroom_System.enumBoilerResults.CombustionAirFlowRate)
            combustionNode.DecimalPrecision = DECIMAL_PRECISION
            combustionNode.UnitsList = Units.MassFlow.Unit.BaseUnit.Grouping(1)
            combustionNode.Tag = Boilerroom_System.enumBoilerResults.CombustionAirFlowRate
            ' The whole-room rows use the humid combustion-air flow on each side.
            combustionNode.Base = mobjBoilerRoomProject.BaseBoilerroom.CombustionAirHumidFlow(False)
            combustionNode.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.CombustionAirHumidFlow(True)
            For Each baseBoiler As Boiler_System.Boiler In mobjBoilerRoomProject.BaseBoilerroom.Boilers
                node = New BaseFramework.CustomControl.MeasureLineNode("Mass flow")
                combustionNode.Nodes.Add(node)
                node.Topic = baseBoiler.Name
                node.TopicLinked = True
                node.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILERROOMRESULTS,
                             Boilerroom_System.enumBoilerResults.CombustionAirFlowRate)
                node.DecimalPrecision = DECIMAL_PRECISION
                node.UnitsList = Units.MassFlow.Unit.BaseUnit.Grouping(1)
                node.Tag = Boilerroom_System.enumBoilerResults.CombustionAirFlowRate

                ' A boiler with electric fuel gets -1 instead of a computed combustion-air flow,
                ' and the test is made separately for each side.
                If Fuel.Fuels.IsFuelElectric(baseBoiler.Fuel) Then
                    node.Base = New Units.MassFlow(-1)
                Else
                    node.Base = mobjBoilerRoomProject.BaseBoilerroom.CombustionAirHumidFlow(
                                   baseBoiler,
                                   False)
                End If
                ' Boilers are paired across scenarios by name. Example: base B1,B2 and proposed
                ' B2,B3 give row B1 with Proposed -1, then row B2 with both values, and the second
                ' loop adds B3 with Base -1.
                proposedBoiler = mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Find(baseBoiler.Name)

                ' When no proposed boiler shares the name, the proposed side is -1 regardless of
                ' fuel.
                If proposedBoiler Is Nothing Then
                    node.Proposed = New Units.MassFlow(-1)

                Else
                    ' The proposed boiler's own fuel is checked. A boiler that is non-electric in
                    ' the base but electric in the proposed room therefore shows a base flow and
                    ' Proposed -1.
                    If Fuel.Fuels.IsFuelElectric(proposedBoiler.Fuel) Then
                        node.Proposed = New Units.MassFlow(-1)
                    Else
                        node.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.CombustionAirHumidFlow(
                                           proposedBoiler,
                                           True)
                    End If
                End If
            Next
            ' The second loop adds proposed boilers whose names are missing from the base, tested
            ' with Contains on the name; a boiler present in both rooms was already listed by the
            ' first loop.
            For Each addedBoiler As Boiler_System.Boiler In mobjBoilerRoomProject.ProposedBoilerroom.Boilers
                If Not mobjBoilerRoomProject.BaseBoilerroom.Boilers.Contains(addedBoiler.Name) Then


                    node = New BaseFramework.CustomControl.MeasureLineNode("Mass flow")
                    combustionNode.Nodes.Add(node)
                    node.Topic = addedBoiler.Name
                    node.TopicLinked = True
                    node.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILERROOMRESULTS,
                                    Boilerroom_System.enumBoilerResults.CombustionAirFlowRate)
                    node.DecimalPrecision = DECIMAL_PRECISION
                    node.UnitsList = Units.MassFlow.Unit.BaseUnit.Grouping(1)
                    node.Tag = Boilerroom_System.enumBoilerResults.CombustionAirFlowRate
                    ' There is no base counterpart, so Base is -1, while Proposed still depends on
                    ' the fuel check.
                    node.Base = New Units.MassFlow(-1)
                    If Fuel.Fuels.IsFuelElectric(addedBoiler.Fuel) Then
                        node.Proposed = New Units.MassFlow(-1)
                    Else
                        node.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.CombustionAirHumidFlow(
                                           addedBoiler, True)
                    End If
                End If
            Next
            ' The returned tree holds the whole-room row plus one child per distinct boiler name
            ' across both rooms.
            Return combustionNode
        End Function

#End Region

#End Region

    End Class
End Namespace
