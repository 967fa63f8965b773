' Builds the compression results comparison lines, each a MeasureLineNode that pairs a base value
' with a proposed value. Two cooling-system lines read heat recovery and bypass flow from a pair
' of CoolingSystem objects. A side takes Decimal.MaxValue when its object is Nothing or when
' mobjControllerTunnel.CanShowHeatRecoveryResults returns False. BuildResultSummaryResult maps an
' enumResultsSummary field to a global builder. The global builders read both models from
' mobjControllerTunnel, take each parent value from the model's CompressionRoom, and add one child
' row per compressor, matched across the two models by name.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units

Namespace Compression
	Partial Public Class CompressionResultsBuilder
		Inherits AResultsBuilder

#Region " MEMBERS "
#Region " PRIVATE "

#End Region 'PRIVATE

#End Region 'MEMBERS

#Region " FUNCTIONS "

#Region " PRIVATE "


#Region "UVAC"

		''' <summary>
		''' Compares heat recovered by the base and proposed cooling systems. Either argument may be
		''' Nothing. That side then takes Decimal.MaxValue, as it also does when
		''' CanShowHeatRecoveryResults returns False for the equipment name.
		''' </summary>
		Private Function BuildCoolingSystem_HeatRecoveredLine(BaseEquip As CoolingSystem, ProposedEquip As CoolingSystem) As AbstractLineNode
			' The display unit comes from the unit manager keyed on the cooling system type. The
			' list of selectable units is built separately from the HeatLoad base unit.
			Dim ut As Units.HeatLoad.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.COOLINGSYSTEM, 60)
			Dim lst As List(Of Units.AUnit) = Units.UnitUtil.GetUnitsList(Units.HeatLoad.Unit.BaseUnit, 2)

			Dim prntN As New MeasureLineNode("Heat load")
			prntN.Topic = ResourcesUtil.GetString(1803)
			prntN.Unit = ut

			' The Nothing test comes first, so AndAlso skips reading Name on a missing system.
			' Swapping the operands would throw when BaseEquip is Nothing.
			If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name, BaseEquipmentType.COOLINGSYSTEM) Then
				prntN.Base = New Units.HeatLoad(BaseEquip.HeatRecovery)
			Else
				prntN.Base = New Units.HeatLoad(Decimal.MaxValue)
			End If
			prntN.BaseLinked = False

			' The proposed check passes an extra True argument, so the base and proposed sides can
			' be gated differently even when both systems share a name.
			If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name, BaseEquipmentType.COOLINGSYSTEM, True) Then
				prntN.Proposed = New Units.HeatLoad(ProposedEquip.HeatRecovery)
			Else
				prntN.Proposed = New Units.HeatLoad(Decimal.MaxValue)
			End If
			prntN.ProposedLinked = False
			prntN.DifferenceVisible = True
			prntN.UnitsList = lst
			prntN.DecimalPrecision = 1

			Return prntN
		End Function

		''' <summary>
		''' Follows the heat recovered pattern but reads FlowByPass as a MassFlow. The gate is still
		''' CanShowHeatRecoveryResults, so this line's values fall back to Decimal.MaxValue under
		''' the same conditions as the heat recovered line.
		''' </summary>
		Private Function BuildCoolingSystem_BypassFlowRateLine(BaseEquip As CoolingSystem, ProposedEquip As CoolingSystem) As AbstractLineNode
			Dim ut As Units.MassFlow.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.COOLINGSYSTEM, 71)
			Dim lst As List(Of Units.AUnit) = Units.UnitUtil.GetUnitsList(Units.MassFlow.Unit.BaseUnit, 5)

			Dim prntN As New MeasureLineNode("Mass flow")
			prntN.Topic = ResourcesUtil.GetString(3510)
			prntN.Unit = ut

			If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name, BaseEquipmentType.COOLINGSYSTEM) Then
				prntN.Base = New Units.MassFlow(BaseEquip.FlowByPass)
			Else
				prntN.Base = New Units.MassFlow(Decimal.MaxValue)
			End If
			prntN.BaseLinked = False

			If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name, BaseEquipmentType.COOLINGSYSTEM, True) Then
				prntN.Proposed = New Units.MassFlow(ProposedEquip.FlowByPass)
			Else
				prntN.Proposed = New Units.MassFlow(Decimal.MaxValue)
			End If
			prntN.ProposedLinked = False
			prntN.DifferenceVisible = True
			prntN.UnitsList = lst
			prntN.DecimalPrecision = 1

			Return prntN
		End Function
#End Region 'UVAC

		''' <summary>
		''' Dispatches one summary field to its global builder. Returns Nothing when both arguments
		''' are non-null objects other than CompressionModel, and for any field not listed in the
		''' Select Case.
		''' </summary>
		Private Function BuildResultSummaryResult(Field As enumResultsSummary, ByRef ObjectBase As Object, ByRef ObjectProposed As Object) As AbstractLineNode
			' Each side passes when it is a CompressionModel or Nothing, and the early exit needs
			' both sides to fail. For example, a CompressionModel base with some other proposed
			' object still reaches the Select Case. Or and And evaluate every operand here, which
			' does no harm because TypeOf and Is Nothing cannot throw.
			If (TypeOf (ObjectBase) Is CompressionModel Or ObjectBase Is Nothing) = False And (TypeOf (ObjectProposed) Is CompressionModel Or ObjectProposed Is Nothing) = False Then Return Nothing

			' The builders read the models from mobjControllerTunnel, not from ObjectBase or
			' ObjectProposed, so the arguments only affect the guard above.
			Select Case Field
				Case enumResultsSummary.AirDeliveryCFM
					Return BuildGlobal_AirDeliveryCFMLine()
				Case enumResultsSummary.AveragePowerUsage
					Return BuildGlobal_AveragePowerUsageLine()
				Case enumResultsSummary.EnergyAvailableInAir
					Return BuildGlobal_EnergyAvailableInAirLine()
				Case enumResultsSummary.EnergyAvailableInOil
					Return BuildGlobal_EnergyAvailableInOilLine()
				Case enumResultsSummary.HeatRecovered
					Return BuildGlobal_HeatRecoveryLine()
				Case enumResultsSummary.RemainingEnergyAvailable
					Return BuildGlobal_RemainingEnergyAvailableLine()
				Case enumResultsSummary.ElectricityCost
					Return BuildGlobal_ElectricityCostLine()
				Case enumResultsSummary.ElectricityCO2emissions
					Return BuildGlobal_ElectricityCO2Emissions()
			End Select

			Return Nothing
		End Function

		''' <summary>
		''' The parent row holds each room's total air delivery, and the children hold
		''' per-compressor averages. Base compressors come first, in base order, followed by
		''' compressors that exist only in the proposed model.
		''' </summary>
		Private Function BuildGlobal_AirDeliveryCFMLine() As AbstractLineNode
			Dim dt As Units.AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.RESULTS_SUMMARY, 2)
			Dim lst As List(Of Units.AUnit) = Units.UnitUtil.GetUnitsList(Units.VolumeFlowGas.Unit.BaseUnit, 2)

			Dim prntN As MeasureLineNode
			Dim chN As MeasureLineNode

			Dim bFind As Boolean = False

			prntN = New MeasureLineNode("Volumetric flow (gas)")
			prntN.Topic = ResourcesUtil.GetString(3076)
			prntN.Unit = dt
			prntN.UnitsList = lst
			prntN.DecimalPrecision = 1
			' The parent value is read from the CompressionRoom, not summed from the child rows
			' added below.
			prntN.Base = New Units.VolumeFlowGas(CType(mobjControllerTunnel.ModelBase.Room, CompressionRoom).AirDeliveryCFM)
			prntN.Proposed = New Units.VolumeFlowGas(CType(mobjControllerTunnel.ModelProposed.Room, CompressionRoom).AirDeliveryCFM)
			prntN.DifferenceVisible = True

			For Each objEq As BaseEquipment In mobjControllerTunnel.ModelBase.Equipments
				If TypeOf (objEq) Is Compressor Then

					Dim c As Compressor = CType(objEq, Compressor)
					Dim bPropFind As Boolean = False
					chN = New MeasureLineNode("Volumetric flow (gas)")

					' The child is added to the parent before its fields are set. It is the same
					' object, so the assignments that follow still apply to the attached row.
					prntN.Nodes.Add(chN)
					chN.Topic = c.Name
					chN.TopicLinked = True
					chN.Unit = dt
					chN.UnitsList = lst
					chN.DecimalPrecision = 1
					chN.Base = New Units.VolumeFlowGas(c.CompressorResults.AverageAirDeliveryCFM)

					' Matching is by equipment name. A proposed item with the same name but a
					' different type leaves bPropFind False, so the proposed side falls back to
					' Decimal.MaxValue.
					If mobjControllerTunnel.ModelProposed.Equipments.Contains(c.Name) Then
						Dim p As BaseEquipment = mobjControllerTunnel.ModelProposed.Equipments.Find(c.Name)

						If TypeOf (p) Is Compressor Then
							Dim pc As Compressor = CType(p, Compressor)
							chN.Proposed = New Units.VolumeFlowGas(pc.CompressorResults.AverageAirDeliveryCFM)
							bPropFind = True
						End If
					End If

					If bPropFind = False Then
						' The fallback VolumeFlowGas sets its value, density, molecular weight and
						' final argument all to Decimal.MaxValue. Real readings use the
						' one-argument form instead.
						chN.Proposed = New Units.VolumeFlowGas(Decimal.MaxValue, New Units.Density(Decimal.MaxValue), New Units.MolecularWeight(Decimal.MaxValue), Decimal.MaxValue)
					End If
					chN.DifferenceVisible = True
				End If
			Next

			' The second pass adds rows only for proposed compressors whose name is absent from
			' the base model. A compressor present in both models therefore gets its single row
			' from the first pass. A proposed compressor whose name belongs to non-compressor base
			' equipment is skipped by both passes.
			For Each objEq As BaseEquipment In mobjControllerTunnel.ModelProposed.Equipments
				If TypeOf (objEq) Is Compressor Then
					Dim c As Compressor = CType(objEq, Compressor)
					Dim bBaseFind As Boolean = False
					If mobjControllerTunnel.ModelBase.Equipments.Contains(c.Name) = False Then
						chN = New MeasureLineNode("Volumetric flow (gas)")
						prntN.Nodes.Add(chN)
						chN.Topic = c.Name
						chN.TopicLinked = True
						chN.Unit = dt
						chN.UnitsList = lst
						chN.DecimalPrecision = 1
						' The base side of a proposed-only compressor takes the same four-part
						' Decimal.MaxValue fallback as a missing proposed side above.
						chN.Base = New Units.VolumeFlowGas(Decimal.MaxValue, New Units.Density(Decimal.MaxValue), New Units.MolecularWeight(Decimal.MaxValue), Decimal.MaxValue)
						chN.Proposed = New Units.VolumeFlowGas(c.CompressorResults.AverageAirDeliveryCFM)
						chN.DifferenceVisible = True
					End If
				End If
			Next
			Return prntN
		End Function



		''' <summary>
		''' Uses the same two-pass layout as the air delivery line, for electric power. The parent
		''' shows each room's AveragePowerUsage, and the children show each compressor's
		''' AverageMotorPowerUsage.
		''' </summary>
		Private Function BuildGlobal_AveragePowerUsageLine() As AbstractLineNode
			Dim ut As Units.ElectricPower.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.RESULTS_SUMMARY, 3)
			Dim lst As List(Of Units.AUnit) = Units.UnitUtil.GetUnitsList(Units.ElectricPower.Unit.BaseUnit, 2)

			Dim prntN As MeasureLineNode
			Dim chN As MeasureLineNode

			Dim bFind As Boolean = False

			prntN = New MeasureLineNode("Electric power")
			prntN.Topic = ResourcesUtil.GetString(3077)
			prntN.Unit = ut
			prntN.UnitsList = lst
			prntN.DecimalPrecision = 1
			prntN.Base = New Units.ElectricPower(CType(mobjControllerTunnel.ModelBase.Room, CompressionRoom).AveragePowerUsage)
			prntN.Proposed = New Units.ElectricPower(CType(mobjControllerTunnel.ModelProposed.Room, CompressionRoom).AveragePowerUsage)
			prntN.DifferenceVisible = True

			For Each objEq As BaseEquipment In mobjControllerTunnel.ModelBase.Equipments
				If TypeOf (objEq) Is Compressor Then

					Dim c As Compressor = CType(objEq, Compressor)
					Dim bPropFind As Boolean = False
					chN = New MeasureLineNode("Cooling load")

					prntN.Nodes.Add(chN)
					chN.Topic = c.Name
					chN.TopicLinked = True
					chN.Unit = ut
					chN.UnitsList = lst
					chN.DecimalPrecision = 1
					chN.Base = New Units.ElectricPower(c.CompressorResults.AverageMotorPowerUsage)

					If mobjControllerTunnel.ModelProposed.Equipments.Contains(c.Name) Then
						Dim p As BaseEquipment = mobjControllerTunnel.ModelProposed.Equipments.Find(c.Name)

						If TypeOf (p) Is Compressor Then
							Dim pc As Compressor = CType(p, Compressor)
							chN.Proposed = New Units.ElectricPower(pc.CompressorResults.AverageMotorPowerUsage)
							bPropFind = True
						End If
					End If

					' No proposed compressor has this name, so the proposed side is
					' Decimal.MaxValue, built with the single-argument ElectricPower constructor.
					If bPropFind = False Then
						chN.Proposed = New Units.ElectricPower(Decimal.MaxValue)
					End If
					chN.DifferenceVisible = True
				End If
			Next

			For Each objEq As BaseEquipment In mobjControllerTunnel.ModelProposed.Equipments
				If TypeOf (objEq) Is Compressor Then
					Dim c As Compressor = CType(objEq, Compressor)
					Dim bBaseFind As Boolean = False
					' Only proposed compressors missing from the base model reach this branch, so
					' no compressor name is listed twice under the parent.
					If mobjControllerTunnel.ModelBase.Equipments.Contains(c.Name) = False Then
						chN = New MeasureLineNode("Cooling load")
						prntN.Nodes.Add(chN)
						chN.Topic = c.Name
						chN.TopicLinked = True
						chN.Unit = ut
						chN.UnitsList = lst
						chN.DecimalPrecision = 1
						chN.Base = New Units.ElectricPower(Decimal.MaxValue)
						chN.Proposed = New Units.ElectricPower(c.CompressorResults.AverageMotorPowerUsage)
						chN.DifferenceVisible = True
					End If
				End If
			Next
			Return prntN
		End Function

		''' <summary>
		''' Shows heat available in air, per room and per compressor, using the two-pass layout. The
		''' rooms are fetched up front into rBase and rProposed rather than cast inline.
		''' </summary>
		Private Function BuildGlobal_EnergyAvailableInAirLine() As AbstractLineNode
			Dim ut As Units.HeatLoad.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.RESULTS_SUMMARY, 4)
			Dim lst As List(Of Units.AUnit) = Units.UnitUtil.GetUnitsList(Units.HeatLoad.Unit.BaseUnit, 2)

			Dim prntN As MeasureLineNode
			Dim chN As MeasureLineNode

			Dim bFind As Boolean = False
			Dim rBase As CompressionRoom = Nothing
			Dim rProposed As CompressionRoom = Nothing
			' Each room is fetched only when its model exists. Otherwise the variable stays
			' Nothing.
			If mobjControllerTunnel.ModelBase IsNot Nothing Then rBase = CType(mobjControllerTunnel.ModelBase.Room, CompressionRoom)
			If mobjControllerTunnel.ModelProposed IsNot Nothing Then rProposed = CType(mobjControllerTunnel.ModelProposed.Room, CompressionRoom)

			prntN = New MeasureLineNode("Cooling load")
			prntN.Topic = ResourcesUtil.GetString(3078)
			prntN.Unit = ut
			prntN.UnitsList = lst
			prntN.DecimalPrecision = 1
			prntN.Base = New Units.HeatLoad(rBase.EnergyAvailableInAir)
			prntN.Proposed = New Units.HeatLoad(rProposed.EnergyAvailableInAir)
			prntN.DifferenceVisible = True

			For Each objEq As BaseEquipment In mobjControllerTunnel.ModelBase.Equipments
				If TypeOf (objEq) Is Compressor Then

					Dim c As Compressor = CType(objEq, Compressor)
					Dim bPropFind As Boolean = False
					chN = New MeasureLineNode("Heat load")

					prntN.Nodes.Add(chN)
					chN.Topic = c.Name
					chN.TopicLinked = True
					chN.Unit = ut
					chN.UnitsList = lst
					chN.DecimalPrecision = 1
					chN.Base = New Units.HeatLoad(c.CompressorResults.EnergyAvailableInAir)

					' As in the other global lines, a proposed match needs both the same name and
					' the Compressor type.
					If mobjControllerTunnel.ModelProposed.Equipments.Contains(c.Name) Then
						Dim p As BaseEquipment = mobjControllerTunnel.ModelProposed.Equipments.Find(c.Name)

						If TypeOf (p) Is Compressor Then
							Dim pc As Compressor = CType(p, Compressor)
							chN.Proposed = New Units.HeatLoad(pc.CompressorResults.EnergyAvailableInAir)
							bPropFind = True
						End If
					End If

					' The missing proposed side here is built as a HeatLoad, like every other
					' value on this line.
					If (bPropFind = False) Then
						chN.Proposed = New Units.HeatLoad(Decimal.MaxValue)
					End If
					chN.DifferenceVisible = True
				End If
			Next

			For Each objEq As BaseEquipment In mobjControllerTunnel.ModelProposed.Equipments
				If TypeOf (objEq) Is Compressor Then
					Dim c As Compressor = CType(objEq, Compressor)
					Dim bBaseFind As Boolean = False
					' Adds a row with a Decimal.MaxValue base for each compressor found only in
					' the proposed model.
					If mobjControllerTunnel.ModelBase.Equipments.Contains(c.Name) = False Then
						chN = New MeasureLineNode("Heat load")
						prntN.Nodes.Add(chN)
						chN.Topic = c.Name
						chN.TopicLinked = True
						chN.Unit = ut
						chN.UnitsList = lst
						chN.DecimalPrecision = 1
						chN.Base = New Units.HeatLoad(Decimal.MaxValue)
						chN.Proposed = New Units.HeatLoad(c.CompressorResults.EnergyAvailableInAir)
						chN.DifferenceVisible = True
					End If
				End If
			Next

			Return prntN
		End Function

		''' <summary>
		''' Shows heat available in oil, laid out like the air line, but with zero decimal places on
		''' the parent and every child where the air line uses one.
		''' </summary>
		Private Function BuildGlobal_EnergyAvailableInOilLine() As AbstractLineNode
			Dim ut As Units.HeatLoad.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.RESULTS_SUMMARY, 5)
			Dim lst As List(Of Units.AUnit) = Units.UnitUtil.GetUnitsList(Units.HeatLoad.Unit.BaseUnit, 2)

			Dim prntN As MeasureLineNode
			Dim chN As MeasureLineNode

			Dim bFind As Boolean = False

			prntN = New MeasureLineNode("Heat load")
			prntN.Topic = ResourcesUtil.GetString(3079)
			prntN.Unit = ut
			prntN.UnitsList = lst
			prntN.DecimalPrecision = 0
			' The parent values come from each model's CompressionRoom, independent of the
			' per-compressor rows.
			prntN.Base = New Units.HeatLoad(CType(mobjControllerTunnel.ModelBase.Room, CompressionRoom).EnergyAvailableInOil)
			prntN.Proposed = New Units.HeatLoad(CType(mobjControllerTunnel.ModelProposed.Room, CompressionRoom).EnergyAvailableInOil)
			prntN.DifferenceVisible = True

			For Each objEq As BaseEquipment In mobjControllerTunnel.ModelBase.Equipments
				If TypeOf (objEq) Is Compressor Then

					Dim c As Compressor = CType(objEq, Compressor)
					Dim bPropFind As Boolean = False
					chN = New MeasureLineNode("Heat load")

					prntN.Nodes.Add(chN)
					chN.Topic = c.Name
					chN.TopicLinked = True
					chN.Unit = ut
					chN.UnitsList = lst
					chN.DecimalPrecision = 0
					chN.Base = New Units.HeatLoad(c.CompressorResults.EnergyAvailableInOil)

					If mobjControllerTunnel.ModelProposed.Equipments.Contains(c.Name) Then
						Dim p As BaseEquipment = mobjControllerTunnel.ModelProposed.Equipments.Find(c.Name)

						If TypeOf (p) Is Compressor Then
							Dim pc As Compressor = CType(p, Compressor)
							chN.Proposed = New Units.HeatLoad(pc.CompressorResults.EnergyAvailableInOil)
							bPropFind = True
						End If
					End If

					' A missing or non-compressor proposed match leaves the proposed side at
					' Decimal.MaxValue.
					If bPropFind = False Then
						chN.Proposed = New Units.HeatLoad(Decimal.MaxValue)
					End If
					chN.DifferenceVisible = True
				End If
			Next

			For Each objEq As BaseEquipment In mobjControllerTunnel.ModelProposed.Equipments
				If TypeOf (objEq) Is Compressor Then
					Dim c As Compressor = CType(objEq, Compressor)
					Dim bBaseFind As Boolean = False
					' Proposed-only compressors are appended after all base compressors, keeping
					' the row order the same as in the other global lines.
					If mobjControllerTunnel.ModelBase.Equipments.Contains(c.Name) = False Then
						chN = New MeasureLineNode("Heat load")
						prntN.Nodes.Add(chN)
						chN.Topic = c.Name
						chN.TopicLinked = True
						chN.Unit = ut
						chN.UnitsList = lst
						chN.DecimalPrecision = 0
						chN.Base = New Units.HeatLoad(Decimal.MaxValue)
						chN.Proposed = New Units.HeatLoad(c.CompressorResults.EnergyAvailableInOil)
						chN.DifferenceVisible = True
					End If
				End If
			Next
			Return prntN
		End Function

#End Region 'PRIVATE

#End Region 'FUNCTIONS

	End Class

End Namespace
