' Builds result lines comparing a base scenario with a proposed scenario for heat-recovery,
' feedwater, make-up and condensate-return streams. BuildLine takes an equipment name and a field
' number, looks the equipment up in both models through the controller tunnel, and picks a
' stream-specific builder from the equipment's runtime type. That builder maps the field to one
' quantity and returns a line node carrying the base value, the proposed value, a display unit, a
' list of selectable units and a precision. A side whose equipment is missing still gets a value,
' usually a measure holding Decimal.MaxValue, so every line has both columns filled. The tunnel is
' the single shared state: it supplies both models and the annual cost calculation, and nothing is
' built without it.
#Region "Imports"
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery.Tunnel
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.Stream.BoilerStreams
Imports GalviNor.Integration.Framework.HeatExchange.Stream.FurnaceStreams
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Util.UtilModule
#End Region

Namespace HeatExchange.HeatRecovery
    ''' <summary>
    ''' Turns a requested equipment name and field into one comparison line; the inherited
    ''' mobjUnitManager supplies the preferred unit for each quantity.
    ''' </summary>
    Public Class HeatRecoveryResultsBuilder
        Inherits AResultsBuilder

#Region "Delegates"
        ''' <summary>
        ''' Signature for a routine that turns a heat-recovery stream into an annual cost as a
        ''' Decimal; the stream is passed ByRef.
        ''' </summary>
        Public Delegate Function HotUtilityAnnualCostDelegate(ByRef Stream As HeatExchange.Stream.HeatRecoveryStream) As System.Decimal
#End Region
#Region "Fields"
        ''' <summary>
        ''' Source of both models (ModelBase, ModelProposed) and of CalculateHotUtilityAnnualCost;
        ''' when it is Nothing, BuildLine and GetEquipmentType return Nothing before anything is
        ''' read from it.
        ''' </summary>
        Private mobjControllerTunnel As IHRResultsBuilderToControllerTunnel
#End Region
#Region "Constructors"
        ''' <summary>
        ''' The unit manager goes to the base class, which exposes it as mobjUnitManager for every
        ''' builder below; the tunnel is kept for the lifetime of the builder.
        ''' </summary>
        Public Sub New(ByVal UnitManager As AUnitManager, ByVal ControllerTunnel As IHRResultsBuilderToControllerTunnel)
            MyBase.New(UnitManager)
            mobjControllerTunnel = ControllerTunnel
        End Sub
#End Region
#Region "Override Functions"
        ''' <summary>
        ''' Dispatches on the exact runtime type of the named equipment and returns Nothing for an
        ''' unknown name, an unhandled type or a field the chosen builder does not cover.
        ''' </summary>
        Public Overrides Function BuildLine(ByVal Field As Integer, Optional ByVal EquipmentName As String = "") As AbstractLineNode
            If mobjControllerTunnel Is Nothing Then Return Nothing

            ' Either lookup may return Nothing when the equipment exists in only one scenario; the
            ' builders treat a Nothing side as absent rather than failing.
            Dim lobjEquipmentBase As BaseEquipment = mobjControllerTunnel.ModelBase.GetEquipment(EquipmentName)
            Dim lobjEquipmentProposed As BaseEquipment = mobjControllerTunnel.ModelProposed.GetEquipment(EquipmentName)
            ' The type comes from whichever model holds the equipment, so equipment added only in
            ' the proposed scenario still resolves.
            Dim lenmMiscUnitFields As System.Type = GetEquipmentType(EquipmentName)
            If lenmMiscUnitFields Is Nothing Then Return Nothing

            ' Type.Equals compares exact types, so a derived class matches only if it is listed
            ' here by its own name; that is why the four air and load stream types each get a
            ' branch even though they share one builder.
            If lenmMiscUnitFields.Equals(GetType(FeedwaterStream)) Then
                ' Field arrives as a plain Integer and is reinterpreted as the enum of the chosen
                ' builder, so the caller must number fields by that enum.
                Return BuildFeedwaterStreamResult(CType([Field], enumFeedwaterStream), lobjEquipmentBase, lobjEquipmentProposed)

            ElseIf lenmMiscUnitFields.Equals(GetType(MakeUpStream)) Then
                ' Make-up streams reuse the feedwater field numbering, so the caller passes
                ' enumFeedwaterStream values here too.
                Return BuildMakeUpStreamResult(CType([Field], enumFeedwaterStream), lobjEquipmentBase, lobjEquipmentProposed)

            ElseIf lenmMiscUnitFields.Equals(GetType(CondensateReturnStream)) Then
                ' Condensate return streams likewise read Field as an enumFeedwaterStream value.
                Return BuildCondensateReturnStreamResult(CType([Field], enumFeedwaterStream), lobjEquipmentBase, lobjEquipmentProposed)

            ElseIf lenmMiscUnitFields.Equals(GetType(CombustionAirStream)) Then
                ' Combustion air, furnace load, other air and plain heat-recovery streams all
                ' produce the same four lines through BuildHeatRecoveryStreamResult.
                Return BuildHeatRecoveryStreamResult(CType([Field], enumHeatRecoveryStream), lobjEquipmentBase, lobjEquipmentProposed)

            ElseIf lenmMiscUnitFields.Equals(GetType(FurnaceLoadStream)) Then
                Return BuildHeatRecoveryStreamResult(CType([Field], enumHeatRecoveryStream), lobjEquipmentBase, lobjEquipmentProposed)

            ElseIf lenmMiscUnitFields.Equals(GetType(OtherAirStream)) Then
                Return BuildHeatRecoveryStreamResult(CType([Field], enumHeatRecoveryStream), lobjEquipmentBase, lobjEquipmentProposed)

            ElseIf lenmMiscUnitFields.Equals(GetType(HeatRecoveryStream)) Then
                Return BuildHeatRecoveryStreamResult(CType([Field], enumHeatRecoveryStream), lobjEquipmentBase, lobjEquipmentProposed)
            End If

            Return Nothing

        End Function

        ''' <summary>
        ''' Resolves the runtime type by searching the base model first and falling back to the
        ''' proposed model; for example, a stream present only in the proposed model returns that
        ''' object's type.
        ''' </summary>
        Private Function GetEquipmentType(ByVal Name As String) As System.Type
            'When the controller tunnel is nothing
            If mobjControllerTunnel Is Nothing Then Return Nothing


            Dim Obj As BaseEquipment = mobjControllerTunnel.ModelBase.GetEquipment(Name)
            ' Fallback lookup, reached only when the base model has no equipment with this name.
            If Obj Is Nothing Then Obj = mobjControllerTunnel.ModelProposed.GetEquipment(Name)

            ' Neither model knows the name, so BuildLine will return Nothing.
            If Obj Is Nothing Then Return Nothing

            Return Obj.GetType
        End Function
        ''' <summary>
        ''' Selects one of four heat-recovery quantities; the parameters are typed Object so
        ''' BuildLine can pass either side, including Nothing, and they are converted to
        ''' HeatRecoveryStream when handed to the specific builder.
        ''' </summary>
        Private Function BuildHeatRecoveryStreamResult(ByVal Field As enumHeatRecoveryStream,
                                      ByRef ObjectBase As Object,
                                      ByRef ObjectProposed As Object) As AbstractLineNode

            ' The combined condition passes when either side is a HeatRecoveryStream or Nothing,
            ' so a comparison with one missing side still produces a line.
            If (TypeOf ObjectBase Is HeatRecoveryStream Or ObjectBase Is Nothing) Or (TypeOf ObjectProposed Is HeatRecoveryStream Or ObjectProposed Is Nothing) Then

                ' Any field value not listed here ends at the Return Nothing below.
                Select Case [Field]
                    Case enumHeatRecoveryStream.FlowRate
                        Return BuildStream_FlowRate(ObjectBase, ObjectProposed)
                    Case enumHeatRecoveryStream.TotalHeatRecovery
                        Return BuildStream_HeatRecovered(ObjectBase, ObjectProposed)
                    Case enumHeatRecoveryStream.HotUtility
                        Return BuildStream_HotUtilityUsage(ObjectBase, ObjectProposed)
                    Case enumHeatRecoveryStream.HotProutAnnualCost
                        Return BuildStream_HotUtilityAnnualCost(ObjectBase, ObjectProposed)
                    Case enumHeatRecoveryStream.HeatRecoveryFromCondensate
                End Select
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' Mass flow line: both sides read FlowRate, and a missing side becomes a MassFlow of
        ''' Decimal.MaxValue, shown with no decimal places.
        ''' </summary>
        Private Function BuildStream_FlowRate(ByVal BaseEquip As HeatRecoveryStream,
                              ByVal ProposedEquip As HeatRecoveryStream) As AbstractLineNode

            ' The preferred unit comes from the unit manager for the heat-recovery stream
            ' equipment type; the second argument picks which quantity of that type.
            Dim lobjUnit = DirectCast(Me.mobjUnitManager.GetUnitFor(BaseEquipmentType.HEAT_RECOVERY_STREAM,
                                                     3), MassFlow.Unit)
            ' The list of units the user can switch between is derived from the mass flow base
            ' unit.
            Dim lobjUnitList = DirectCast(UnitUtil.GetUnitsList(MassFlow.Unit.BaseUnit,
                                                     5), System.Collections.Generic.List(Of AUnit))

            Dim lbnAux = New MeasureLineNode("Mass flow")
            With lbnAux
                .Topic = ResourcesUtil.GetString(5130)
                .Unit = lobjUnit
                ' Base and proposed are filled independently, so one missing stream does not stop
                ' the other side from showing its real value.
                If BaseEquip IsNot Nothing Then .Base = BaseEquip.FlowRate Else .Base = New MassFlow(Decimal.MaxValue)
                ' Both sides are marked unlinked, as are all the lines built here.
                .BaseLinked = False
                If ProposedEquip IsNot Nothing Then .Proposed = ProposedEquip.FlowRate Else .Proposed = New MassFlow(Decimal.MaxValue)
                .ProposedLinked = False
                .DifferenceVisible = True
                .UnitsList = lobjUnitList
                .DecimalPrecision = 0
            End With
            Return lbnAux
        End Function
        ''' <summary>
        ''' Heat recovered line: reads HeatRecovered from each side, falls back to a HeatLoad of
        ''' Decimal.MaxValue, and shows one decimal place.
        ''' </summary>
        Private Function BuildStream_HeatRecovered(ByVal BaseEquip As HeatRecoveryStream,
                                  ByVal ProposedEquip As HeatRecoveryStream) As AbstractLineNode

            Dim lobjUnit = DirectCast(Me.mobjUnitManager.GetUnitFor(BaseEquipmentType.HEAT_RECOVERY_STREAM,
                                                      102), HeatLoad.Unit)
            Dim lobjUnitList = DirectCast(UnitUtil.GetUnitsList(HeatLoad.Unit.BaseUnit,
                                                     2), System.Collections.Generic.List(Of AUnit))

            Dim lbnAux = New MeasureLineNode("Heat load")
            With lbnAux
                .Topic = ResourcesUtil.GetString(1803)
                .Unit = lobjUnit
                ' Only the side whose stream exists reads HeatRecovered; the other gets the
                ' Decimal.MaxValue heat load.
                If BaseEquip IsNot Nothing Then .Base = BaseEquip.HeatRecovered Else .Base = New HeatLoad(Decimal.MaxValue)
                .BaseLinked = False
                If ProposedEquip IsNot Nothing Then .Proposed = ProposedEquip.HeatRecovered Else .Proposed = New HeatLoad(Decimal.MaxValue)
                .ProposedLinked = False
                .DifferenceVisible = True
                .UnitsList = lobjUnitList
                .DecimalPrecision = 1
            End With
            Return lbnAux

        End Function
        ''' <summary>
        ''' Hot utility line: same layout as the heat recovered line but reads HotUtilityUsage and
        ''' asks the unit manager for a different heat-load unit entry.
        ''' </summary>
        Private Function BuildStream_HotUtilityUsage(ByVal BaseEquip As HeatRecoveryStream,
                                    ByVal ProposedEquip As HeatRecoveryStream) As AbstractLineNode
            Dim lobjUnit = DirectCast(Me.mobjUnitManager.GetUnitFor(BaseEquipmentType.HEAT_RECOVERY_STREAM,
                                                      104), HeatLoad.Unit)
            Dim lobjUnitList = DirectCast(UnitUtil.GetUnitsList(HeatLoad.Unit.BaseUnit,
                                                     2), System.Collections.Generic.List(Of AUnit))
            Dim lbnAux = New MeasureLineNode("Heat load")
            With lbnAux
                .Topic = ResourcesUtil.GetString(5107)
                .Unit = lobjUnit
                If BaseEquip IsNot Nothing Then .Base = BaseEquip.HotUtilityUsage Else .Base = New HeatLoad(Decimal.MaxValue)
                .BaseLinked = False
                If ProposedEquip IsNot Nothing Then .Proposed = ProposedEquip.HotUtilityUsage Else .Proposed = New HeatLoad(Decimal.MaxValue)
                .ProposedLinked = False
                .DifferenceVisible = True
                .UnitsList = lobjUnitList
                .DecimalPrecision = 1
            End With
            Return lbnAux
        End Function
        ''' <summary>
        ''' Annual cost line: unlike the measure lines, values are computed through the tunnel and
        ''' stored as formatted strings, so unit choice and conversion do not apply here.
        ''' </summary>
        Private Function BuildStream_HotUtilityAnnualCost(ByVal BaseEquip As HeatRecoveryStream,
                                          ByVal ProposedEquip As HeatRecoveryStream) As AbstractLineNode

            ' lbnStrAux, not this node, is the one that gets filled and returned.
            Dim lbnAux = New StringLineNode
            ' Both calculated values start at Decimal.MaxValue and are replaced only when the
            ' matching stream exists.
            Dim BaseCalculatedValue As Decimal = Decimal.MaxValue
            Dim ProposedCalculatedValue As Decimal = Decimal.MaxValue
            Dim lbnStrAux = New StringLineNode
            With lbnStrAux
                .Topic = ResourcesUtil.GetString(5108)
                ' The unit is a plain text label from the resources, not a unit object.
                .Unit = ResourcesUtil.GetString(109)

                ' BuildLine has already returned when the tunnel is Nothing, so on that path only
                ' a missing stream reaches the Else branch; And evaluates both operands, which has
                ' no side effect here.
                If BaseEquip IsNot Nothing And mobjControllerTunnel IsNot Nothing Then
                    BaseCalculatedValue = mobjControllerTunnel.CalculateHotUtilityAnnualCost(BaseEquip)
                    ' The computed cost is shown with no decimals; for example, 12345.67 is shown
                    ' as 12,346 or similar, depending on the culture's grouping.
                    .Base = FormatNumber(BaseCalculatedValue, 0, Nothing)
                Else
                    ' A missing side shows Decimal.MaxValue formatted with one decimal place
                    ' instead of a cost.
                    .Base = FormatNumber(Decimal.MaxValue, 1, Nothing)
                End If
                .BaseLinked = False

                If ProposedEquip IsNot Nothing And mobjControllerTunnel IsNot Nothing Then
                    ProposedCalculatedValue = mobjControllerTunnel.CalculateHotUtilityAnnualCost(ProposedEquip)
                    .Proposed = FormatNumber(ProposedCalculatedValue, 0, Nothing)
                Else
                    .Proposed = FormatNumber(Decimal.MaxValue, 1, Nothing)
                End If
                ' The difference needs both costs; FormatDifferenceResults gets the two raw
                ' Decimals and formats the result with zero decimals.
                If (BaseEquip IsNot Nothing And ProposedEquip IsNot Nothing) Then
                    .Difference = FormatDifferenceResults(BaseCalculatedValue, ProposedCalculatedValue, 0)
                Else
                    .Difference = FormatNumber(Decimal.MaxValue, 1, Nothing)
                End If
                .ProposedLinked = False
                .DifferenceVisible = True
                .DecimalPrecision = 0
            End With
            Return lbnStrAux
        End Function


#Region "Feedwater Streams"

        ''' <summary>
        ''' Selects one of four feedwater quantities under the same either-side-or-Nothing rule as
        ''' the heat-recovery selector.
        ''' </summary>
        Private Function BuildFeedwaterStreamResult(ByVal Field As enumFeedwaterStream,
                                      ByRef ObjectBase As Object,
                                      ByRef ObjectProposed As Object) As AbstractLineNode

            ' Either side may be Nothing; the specific builders handle the missing side
            ' themselves.
            If (TypeOf ObjectBase Is FeedwaterStream Or ObjectBase Is Nothing) Or (TypeOf ObjectProposed Is FeedwaterStream Or ObjectProposed Is Nothing) Then
                Select Case [Field]
                    Case enumFeedwaterStream.FlowRate
                        Return BuildFeedwater_Flow(ObjectBase, ObjectProposed)
                    Case enumFeedwaterStream.FinalTemperature
                        Return BuildFeedwater_Tout(ObjectBase, ObjectProposed)
                    Case enumFeedwaterStream.TotalHeatRecovery
                        Return BuildFeedwater_HeatRecovered(ObjectBase, ObjectProposed)
                    Case enumFeedwaterStream.EnergyRequiredToReach100C
                        Return BuildFeedwater_EnergyRequiredToReach100C(ObjectBase, ObjectProposed)
                End Select
            End If
            Return Nothing
        End Function
        ''' <summary>
        ''' Energy to reach 100 C line: reads EnergyRequiredToReach100Celsius from each stream and
        ''' shows it with no decimals in the heat-load unit.
        ''' </summary>
        Private Function BuildFeedwater_EnergyRequiredToReach100C(ByVal BaseEquip As FeedwaterStream,
                                      ByVal ProposedEquip As FeedwaterStream) As AbstractLineNode
            Dim lobjUnit = DirectCast(Me.mobjUnitManager.GetUnitFor(BaseEquipmentType.HEAT_RECOVERY_STREAM,
                                                     102), HeatLoad.Unit)
            Dim lobjUnitList = DirectCast(UnitUtil.GetUnitsList(HeatLoad.Unit.BaseUnit,
                                                    2), System.Collections.Generic.List(Of AUnit))

            Dim lbnAux = New MeasureLineNode("Heat load")
            With lbnAux
                .Topic = ResourcesUtil.GetString(1709)
                .Unit = lobjUnit
                If BaseEquip IsNot Nothing Then .Base = BaseEquip.EnergyRequiredToReach100Celsius Else .Base = New HeatLoad(Decimal.MaxValue)
                .BaseLinked = False
                If ProposedEquip IsNot Nothing Then .Proposed = ProposedEquip.EnergyRequiredToReach100Celsius Else .Proposed = New HeatLoad(Decimal.MaxValue)
                .ProposedLinked = False
                .DifferenceVisible = True
                .UnitsList = lobjUnitList
                .DecimalPrecision = 0
            End With
            Return lbnAux
        End Function
        ''' <summary>
        ''' Feedwater flow line: mass flow with one decimal, against zero for the heat-recovery
        ''' stream flow line.
        ''' </summary>
        Private Function BuildFeedwater_Flow(ByVal BaseEquip As FeedwaterStream,
                                  ByVal ProposedEquip As FeedwaterStream) As AbstractLineNode

            Dim lobjUnit = DirectCast(Me.mobjUnitManager.GetUnitFor(BaseEquipmentType.HEAT_RECOVERY_STREAM,
                                                     3), MassFlow.Unit)

            Dim lobjUnitList = DirectCast(UnitUtil.GetUnitsList(MassFlow.Unit.BaseUnit,
                                                     5), System.Collections.Generic.List(Of AUnit))

            ' The constructor label says heat load although the values are MassFlow; only Topic,
            ' set next, gives the line its displayed name.
            Dim lbnAux = New MeasureLineNode("Heat load")
            With lbnAux
                .Topic = ResourcesUtil.GetString(1713)
                .Unit = lobjUnit
                If BaseEquip IsNot Nothing Then .Base = BaseEquip.FlowRate Else .Base = New MassFlow(Decimal.MaxValue)
                .BaseLinked = False
                If ProposedEquip IsNot Nothing Then .Proposed = ProposedEquip.FlowRate Else .Proposed = New MassFlow(Decimal.MaxValue)
                .ProposedLinked = False
                .DifferenceVisible = True
                .UnitsList = lobjUnitList
                .DecimalPrecision = 1
            End With
            Return lbnAux
        End Function
        ''' <summary>
        ''' Total heat recovered in the feedwater loop depends on other streams, so each side is
        ''' given a lookup into its own model.
        ''' </summary>
        Private Function BuildFeedwater_HeatRecovered(ByVal BaseEquip As FeedwaterStream,
                                      ByVal ProposedEquip As FeedwaterStream) As AbstractLineNode
            Dim lobjUnit = DirectCast(Me.mobjUnitManager.GetUnitFor(BaseEquipmentType.HEAT_RECOVERY_STREAM,
                                                     102), HeatLoad.Unit)
            Dim lobjUnitList = DirectCast(UnitUtil.GetUnitsList(HeatLoad.Unit.BaseUnit,
                                                    2), System.Collections.Generic.List(Of AUnit))

            Dim lbnAux = New MeasureLineNode("Heat load")
            With lbnAux
                .Topic = ResourcesUtil.GetString(5105)
                .Unit = lobjUnit
                ' The base side gets ModelBase's GetHeatRecoveryStream as a delegate so the total
                ' is summed over base-scenario streams; this needs ModelBase to be a
                ' HeatRecoveryModel for the DirectCast to succeed.
                If BaseEquip IsNot Nothing Then .Base = BaseEquip.TotalHeatRecoveredInFeedwaterLoop(AddressOf DirectCast(mobjControllerTunnel.ModelBase, HeatRecoveryModel).GetHeatRecoveryStream) Else .Base = New HeatLoad(Decimal.MaxValue)
                .BaseLinked = False
                ' The proposed side must use ModelProposed's lookup, otherwise the proposed total
                ' would be computed from base-scenario streams.
                If ProposedEquip IsNot Nothing Then .Proposed = ProposedEquip.TotalHeatRecoveredInFeedwaterLoop(AddressOf DirectCast(mobjControllerTunnel.ModelProposed, HeatRecoveryModel).GetHeatRecoveryStream) Else .Proposed = New HeatLoad(Decimal.MaxValue)
                .ProposedLinked = False
                .DifferenceVisible = True
                .UnitsList = lobjUnitList
                .DecimalPrecision = 0
            End With
            Return lbnAux
        End Function
        ''' <summary>
        ''' Final temperature line: reads FinalTemperature, falls back to a Temperature of
        ''' Decimal.MaxValue, and shows one decimal.
        ''' </summary>
        Private Function BuildFeedwater_Tout(ByVal BaseEquip As FeedwaterStream,
                                  ByVal ProposedEquip As FeedwaterStream) As AbstractLineNode
            ' Temperature uses its own unit entry and unit list, separate from the heat-load and
            ' flow quantities.
            Dim lobjUnit = DirectCast(Me.mobjUnitManager.GetUnitFor(BaseEquipmentType.HEAT_RECOVERY_STREAM,
                                                     1), Temperature.Unit)

            Dim lobjUnitList = DirectCast(UnitUtil.GetUnitsList(Temperature.Unit.BaseUnit,
                                                    1), System.Collections.Generic.List(Of AUnit))

            Dim lbnAux = New MeasureLineNode("Heat load")
            With lbnAux
                .Topic = ResourcesUtil.GetString(1708)
                .Unit = lobjUnit
                If BaseEquip IsNot Nothing Then .Base = BaseEquip.FinalTemperature Else .Base = New Temperature(Decimal.MaxValue)
                .BaseLinked = False
                If ProposedEquip IsNot Nothing Then .Proposed = ProposedEquip.FinalTemperature Else .Proposed = New Temperature(Decimal.MaxValue)
                .ProposedLinked = False
                .DifferenceVisible = True
                .UnitsList = lobjUnitList
                .DecimalPrecision = 1
            End With
            Return lbnAux
        End Function

#End Region
#Region "Make Up Stream Streams"
        ''' <summary>
        ''' Make-up streams offer only the flow rate field; any other feedwater field number returns
        ''' Nothing.
        ''' </summary>
        Private Function BuildMakeUpStreamResult(ByVal Field As enumFeedwaterStream,
                                      ByRef ObjectBase As Object,
                                      ByRef ObjectProposed As Object) As AbstractLineNode
            If (TypeOf ObjectBase Is MakeUpStream Or ObjectBase Is Nothing) Or (TypeOf ObjectProposed Is MakeUpStream Or ObjectProposed Is Nothing) Then
                Select Case [Field]
                    Case enumFeedwaterStream.FlowRate
                        Return BuildMakeUp_Flow(ObjectBase, ObjectProposed)
                End Select
            End If
            Return Nothing
        End Function
        ''' <summary>
        ''' Make-up flow line: same layout as the feedwater flow line but with its own topic text.
        ''' </summary>
        Private Function BuildMakeUp_Flow(ByVal BaseEquip As MakeUpStream,
                                  ByVal ProposedEquip As MakeUpStream) As AbstractLineNode

            Dim lobjUnit = DirectCast(Me.mobjUnitManager.GetUnitFor(BaseEquipmentType.HEAT_RECOVERY_STREAM,
                                                     3), MassFlow.Unit)
            Dim lobjUnitList = DirectCast(UnitUtil.GetUnitsList(MassFlow.Unit.BaseUnit,
                                                     5), System.Collections.Generic.List(Of AUnit))

            Dim lbnAux = New MeasureLineNode("Mass flow")
            With lbnAux
                .Topic = ResourcesUtil.GetString(1411)
                .Unit = lobjUnit
                ' A missing make-up stream on either side becomes a MassFlow of Decimal.MaxValue.
                If BaseEquip IsNot Nothing Then .Base = BaseEquip.FlowRate Else .Base = New MassFlow(Decimal.MaxValue)
                .BaseLinked = False
                If ProposedEquip IsNot Nothing Then .Proposed = ProposedEquip.FlowRate Else .Proposed = New MassFlow(Decimal.MaxValue)
                .ProposedLinked = False
                .DifferenceVisible = True
                .UnitsList = lobjUnitList
                .DecimalPrecision = 1
            End With
            Return lbnAux
        End Function


#End Region
#Region "Condensate Return Stream"
        ''' <summary>
        ''' Condensate return streams answer only TotalHeatRecovery, which is mapped to the heat
        ''' carried back in the condensate.
        ''' </summary>
        Private Function BuildCondensateReturnStreamResult(ByVal Field As enumFeedwaterStream,
                                      ByRef ObjectBase As Object,
                                      ByRef ObjectProposed As Object) As AbstractLineNode
            If (TypeOf ObjectBase Is CondensateReturnStream Or ObjectBase Is Nothing) Or (TypeOf ObjectProposed Is CondensateReturnStream Or ObjectProposed Is Nothing) Then
                Select Case [Field]
                    Case enumFeedwaterStream.TotalHeatRecovery
                        Return BuildCondensateReturn_HeatInCondensateReturn(ObjectBase, ObjectProposed)
                End Select
            End If
            Return Nothing
        End Function
        ''' <summary>
        ''' Heat in condensate return line: like the feedwater loop total, each side queries its own
        ''' model's streams through a delegate.
        ''' </summary>
        Private Function BuildCondensateReturn_HeatInCondensateReturn(ByVal BaseEquip As CondensateReturnStream,
                                      ByVal ProposedEquip As CondensateReturnStream) As AbstractLineNode
            Dim lobjUnit = DirectCast(Me.mobjUnitManager.GetUnitFor(BaseEquipmentType.HEAT_RECOVERY_STREAM,
                                                     102), HeatLoad.Unit)
            Dim lobjUnitList = DirectCast(UnitUtil.GetUnitsList(HeatLoad.Unit.BaseUnit,
                                                     2), System.Collections.Generic.List(Of AUnit))

            Dim lbnAux = New MeasureLineNode("Heat load")
            With lbnAux
                .Topic = ResourcesUtil.GetString(1714)
                .Unit = lobjUnit
                ' Unlike the other builders, a missing side here becomes HeatLoad.Null() rather
                ' than a Decimal.MaxValue heat load.
                If BaseEquip IsNot Nothing Then .Base = BaseEquip.HeatInCondensateReturn(AddressOf DirectCast(mobjControllerTunnel.ModelBase, HeatRecoveryModel).GetHeatRecoveryStream) Else .Base = HeatLoad.Null()
                .BaseLinked = False
                ' The proposed side pairs with ModelProposed, for the same reason as in the
                ' feedwater loop total.
                If ProposedEquip IsNot Nothing Then .Proposed = ProposedEquip.HeatInCondensateReturn(AddressOf DirectCast(mobjControllerTunnel.ModelProposed, HeatRecoveryModel).GetHeatRecoveryStream) Else .Proposed = HeatLoad.Null
                .ProposedLinked = False
                .DifferenceVisible = True
                .UnitsList = lobjUnitList
                .DecimalPrecision = 0
            End With
            Return lbnAux
        End Function

#End Region

#End Region

    End Class
End Namespace
