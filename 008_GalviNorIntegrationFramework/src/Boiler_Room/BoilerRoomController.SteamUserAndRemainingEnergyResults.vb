' Builds result trees that compare a base boiler room with a proposed one. They cover steam used
' for soot blowing, atomization and other steam users, and the heat still available from flue gas,
' blowdown and flash steam. Apart from GenerateRemainingEnergyAvailable, each generator puts
' whole-room totals from mobjBoilerRoomProject on a root MeasureLineNode and then adds one child
' per boiler. Base boilers are walked first and paired by name with a proposed boiler, then
' proposed boilers whose name is absent from the base are appended, and a side with no matching
' boiler receives -1. GenerateRemainingEnergyAvailable nests the flue gas, blowdown and flash
' steam trees under its own totals.
Option Strict Off
Option Explicit On

Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.DataHandler
Imports System.Drawing.Printing
Imports System.Text
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System.Waterheater
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System.Flash_Condenser
Imports GalviNor.Integration.Framework.Boiler_Room.Economizer
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.Mill
Imports GalviNor.Integration.Framework.BaseFramework.Exceptions
Imports GalviNor.Units
Imports GalviNor.Combustion.Fuel

Namespace Boiler_Room
	Partial Public Class BoilerRoomController
		Inherits AUtilityController 
		Implements IHRToBoilerTunnel, IDeaeratorFormController, IEconomizerFormController, IBoilerFormController, IWaterheaterFormController, IFlashCondenserFormController

#Region "BoilerRoom measurable lines generator"

#Region "Steam Production Uses"

		''' <summary>
		''' Returns a two-level tree for soot blowing steam, with room totals on the root and one
		''' boiler per child. Example: base boilers B1, B2 and proposed boilers B2, B3 give children
		''' B1 (proposed -1), B2 (both values) and B3 (base -1), in that order.
		''' </summary>
		Public Function GenerateSoothBlowingConsumption() As MeasureLineNode
			' Decimal precision shared by the root and every child line of this tree.
			Dim i As Integer = 2
			Dim rootNode As MeasureLineNode
			Dim lineNode As MeasureLineNode = Nothing
			Dim boiler As Boiler_System.IBoiler = Nothing
			Dim unit As AUnit = Nothing
			rootNode = New MeasureLineNode("Steam production")

			rootNode.Topic = ResourcesUtil.GetString(STR_STEAM_USERS_SOOTHBLOWING)
			rootNode.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, Boilerroom_System.enumBoilerResults.SteamUsersSoothBlowing)
			rootNode.DecimalPrecision = i
			' The child lines below use the same unit grouping, so the root and its rows offer one
			' set of units.
			rootNode.UnitsList = GalviNor.Units.SteamProduction.Unit.BaseUnit.Grouping(1)
			rootNode.Tag = Boilerroom_System.enumBoilerResults.SteamUsersSoothBlowing
			' Root values come from the whole-room methods, not from summing the children built
			' below.
			rootNode.Base = mobjBoilerRoomProject.BaseBoilerroom.SteamUsersSoothblowingConsumption()
			rootNode.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.SteamUsersSoothblowingConsumption()
			'------------------------------------------------------------------
			'# Steam Users
			'-----------------------
			For Each boiler In Me.mobjBoilerRoomProject.BaseBoilerroom.Boilers
				' Children set no Unit. Their constructor gets the metric ton per hour denotation
				' instead, while the root takes its unit from mobjUnitManager.
				unit = GalviNor.Units.SteamProduction.Unit.MetricTonPerHour
				lineNode = New MeasureLineNode(unit.Denotation)
				lineNode.Topic = boiler.Name
				lineNode.TopicLinked = True
				lineNode.DecimalPrecision = i
				lineNode.UnitsList = GalviNor.Units.SteamProduction.Unit.BaseUnit.Grouping(1)
				lineNode.Tag = Boilerroom_System.enumBoilerResults.SteamUsersSoothBlowing
				' The base value must be read here, before the loop variable is replaced by the
				' proposed match below.
				lineNode.Base = Me.mobjBoilerRoomProject.BaseBoilerroom.BoilerSoothBlowingConsumption(boiler)
				'Search for a proposed boiler with a name similar to base:
				boiler = Me.mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Find(boiler.Name)
				' Reassigning the loop variable to the Find result does not disturb the For Each,
				' which advances through the collection's enumerator. Nothing means no proposed
				' boiler carries this name.
				If boiler Is Nothing Then
					' The proposed column of a base boiler without a proposed namesake gets -1.
					lineNode.Proposed = New GalviNor.Units.SteamProduction(-1)
				Else
					lineNode.Proposed = Me.mobjBoilerRoomProject.ProposedBoilerroom.BoilerSoothBlowingConsumption(boiler)
				End If

				rootNode.Nodes.Add(lineNode)
			Next
			'------------------------------------------------------------------
			'# Steam Users
			'-----------------------
			For Each boiler In Me.mobjBoilerRoomProject.ProposedBoilerroom.Boilers
				' Only proposed boilers whose name is missing from the base are added here,
				' because the rest were already paired in the first loop. Each name therefore
				' yields one row as long as names are unique within each room.
				If Not mobjBoilerRoomProject.BaseBoilerroom.Boilers.Contains(boiler.Name) Then
					unit = GalviNor.Units.SteamProduction.Unit.MetricTonPerHour
					lineNode = New MeasureLineNode(unit.Denotation)
					lineNode.Topic = boiler.Name
					lineNode.TopicLinked = True
					lineNode.DecimalPrecision = i
					lineNode.UnitsList = GalviNor.Units.SteamProduction.Unit.BaseUnit.Grouping(1)
					lineNode.Tag = Boilerroom_System.enumBoilerResults.SteamUsersSoothBlowing
					' This mirrors the unmatched case above: the base column gets -1 because no
					' base boiler has this name.
					lineNode.Base = New GalviNor.Units.SteamProduction(-1)
					lineNode.Proposed = Me.mobjBoilerRoomProject.ProposedBoilerroom.BoilerSoothBlowingConsumption(boiler)
					rootNode.Nodes.Add(lineNode)
				End If
			Next
			Return rootNode
		End Function
		''' <summary>
		''' Same shape as the soot blowing tree, but each boiler's atomization steam is computed
		''' from that boiler's fuel flow. The fuel flow must therefore be fetched for the right side
		''' before each consumption call.
		''' </summary>
		Public Function GenerateAtomizationConsumption() As MeasureLineNode
			Dim i As Integer = 2
			Dim rootNode As MeasureLineNode
			Dim lineNode As MeasureLineNode = Nothing
			Dim boiler As Boiler_System.IBoiler = Nothing
			Dim unit As AUnit = Nothing
			Dim fuelFlow As MassFlow
			rootNode = New MeasureLineNode("Steam production")

			rootNode.Topic = ResourcesUtil.GetString(STR_STEAM_USERS_ATOMIZATION)
			rootNode.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, Boilerroom_System.enumBoilerResults.SteamUsersAtomization)
			rootNode.DecimalPrecision = i
			rootNode.UnitsList = GalviNor.Units.SteamProduction.Unit.BaseUnit.Grouping(1)
			rootNode.Tag = Boilerroom_System.enumBoilerResults.SteamUsersAtomization
			' Base calls pass False and proposed calls pass True, here and in every per-boiler
			' fuel flow call below. Keep that pairing when adding calls.
			rootNode.Base = mobjBoilerRoomProject.BaseBoilerroom.SteamUSersAtomizationConsumption(False)
			rootNode.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.SteamUSersAtomizationConsumption(True)
			'------------------------------------------------------------------
			'# Steam Users
			'-----------------------
			For Each boiler In Me.mobjBoilerRoomProject.BaseBoilerroom.Boilers
				unit = GalviNor.Units.SteamProduction.Unit.MetricTonPerHour
				lineNode = New MeasureLineNode(unit.Denotation)
				lineNode.Topic = boiler.Name
				lineNode.TopicLinked = True
				lineNode.DecimalPrecision = i
				lineNode.UnitsList = GalviNor.Units.SteamProduction.Unit.BaseUnit.Grouping(1)
				lineNode.Tag = Boilerroom_System.enumBoilerResults.SteamUsersAtomization
				' fuelFlow is shared by the base and proposed steps, so it is fetched again for
				' the proposed boiler before the proposed consumption is computed.
				fuelFlow = Me.mobjBoilerRoomProject.BaseBoilerroom.BoilerFuelFlow(boiler, False)
				lineNode.Base = Me.mobjBoilerRoomProject.BaseBoilerroom.BoilerAtomizationConsumption(boiler, fuelFlow)
				'Search for a proposed boiler with a name similar to base:
				boiler = Me.mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Find(boiler.Name)
				If boiler Is Nothing Then
					lineNode.Proposed = New GalviNor.Units.SteamProduction(-1)
				Else
					' Uses the proposed boiler found by name, so this fuel flow belongs to the
					' proposed room.
					fuelFlow = Me.mobjBoilerRoomProject.ProposedBoilerroom.BoilerFuelFlow(boiler, True)
					lineNode.Proposed = Me.mobjBoilerRoomProject.ProposedBoilerroom.BoilerAtomizationConsumption(boiler, fuelFlow)
				End If

				rootNode.Nodes.Add(lineNode)
			Next
			'------------------------------------------------------------------
			'# Steam Users
			'-----------------------
			For Each boiler In Me.mobjBoilerRoomProject.ProposedBoilerroom.Boilers
				If Not mobjBoilerRoomProject.BaseBoilerroom.Boilers.Contains(boiler.Name) Then
					unit = GalviNor.Units.SteamProduction.Unit.MetricTonPerHour
					lineNode = New MeasureLineNode(unit.Denotation)
					lineNode.Topic = boiler.Name
					lineNode.TopicLinked = True
					lineNode.DecimalPrecision = i
					lineNode.UnitsList = GalviNor.Units.SteamProduction.Unit.BaseUnit.Grouping(1)
					lineNode.Tag = Boilerroom_System.enumBoilerResults.SteamUsersAtomization
					lineNode.Base = New GalviNor.Units.SteamProduction(-1)
					' A proposed-only boiler gets only a proposed fuel flow, since there is no
					' base boiler to compute one from.
					fuelFlow = Me.mobjBoilerRoomProject.ProposedBoilerroom.BoilerFuelFlow(boiler, True)
					lineNode.Proposed = Me.mobjBoilerRoomProject.ProposedBoilerroom.BoilerAtomizationConsumption(boiler, fuelFlow)
					rootNode.Nodes.Add(lineNode)
				End If
			Next
			Return rootNode
		End Function
		''' <summary>
		''' Builds the other-steam-users tree with the same name pairing of base and proposed
		''' boilers as the soot blowing tree. Here the per-boiler method takes only the boiler.
		''' </summary>
		Public Function GenerateOtherSteamUsersConsumption() As MeasureLineNode
			Dim i As Integer = 2
			Dim rootNode As MeasureLineNode
			Dim lineNode As MeasureLineNode = Nothing
			Dim boiler As Boiler_System.IBoiler = Nothing
			Dim unit As AUnit = Nothing
			rootNode = New MeasureLineNode("Steam production")

			rootNode.Topic = ResourcesUtil.GetString(STR_STEAM_USERS_OTHER_USERS)
			rootNode.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, Boilerroom_System.enumBoilerResults.SteamUsersOtherSteamUsers)
			rootNode.DecimalPrecision = i
			rootNode.UnitsList = GalviNor.Units.SteamProduction.Unit.BaseUnit.Grouping(1)
			rootNode.Tag = Boilerroom_System.enumBoilerResults.SteamUsersOtherSteamUsers
			rootNode.Base = mobjBoilerRoomProject.BaseBoilerroom.SteamUsersOtherSteamUsersConsumption()
			rootNode.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.SteamUsersOtherSteamUsersConsumption()
			'------------------------------------------------------------------
			'# Steam Users
			'-----------------------
			For Each boiler In Me.mobjBoilerRoomProject.BaseBoilerroom.Boilers
				unit = GalviNor.Units.SteamProduction.Unit.MetricTonPerHour
				lineNode = New MeasureLineNode(unit.Denotation)
				lineNode.Topic = boiler.Name
				lineNode.TopicLinked = True
				lineNode.DecimalPrecision = i
				lineNode.UnitsList = GalviNor.Units.SteamProduction.Unit.BaseUnit.Grouping(1)
				lineNode.Tag = Boilerroom_System.enumBoilerResults.SteamUsersOtherSteamUsers
				lineNode.Base = Me.mobjBoilerRoomProject.BaseBoilerroom.BoilerOtherSteamUsersConsumption(boiler)
				'Search for a proposed boiler with a name similar to base:
				boiler = Me.mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Find(boiler.Name)
				' A base boiler with no proposed namesake shows -1 in the proposed column.
				If boiler Is Nothing Then
					lineNode.Proposed = New GalviNor.Units.SteamProduction(-1)
				Else
					lineNode.Proposed = Me.mobjBoilerRoomProject.ProposedBoilerroom.BoilerOtherSteamUsersConsumption(boiler)
				End If

				rootNode.Nodes.Add(lineNode)
			Next
			'------------------------------------------------------------------
			'# Steam Users
			'-----------------------
			For Each boiler In Me.mobjBoilerRoomProject.ProposedBoilerroom.Boilers
				' Appends proposed boilers with no base namesake after all base rows, with -1 as
				' their base value.
				If Not mobjBoilerRoomProject.BaseBoilerroom.Boilers.Contains(boiler.Name) Then
					unit = GalviNor.Units.SteamProduction.Unit.MetricTonPerHour
					lineNode = New MeasureLineNode(unit.Denotation)
					lineNode.Topic = boiler.Name
					lineNode.DecimalPrecision = i
					lineNode.TopicLinked = True
					lineNode.UnitsList = GalviNor.Units.SteamProduction.Unit.BaseUnit.Grouping(1)
					lineNode.Tag = Boilerroom_System.enumBoilerResults.SteamUsersOtherSteamUsers
					lineNode.Base = New GalviNor.Units.SteamProduction(-1)
					lineNode.Proposed = Me.mobjBoilerRoomProject.ProposedBoilerroom.BoilerOtherSteamUsersConsumption(boiler)
					rootNode.Nodes.Add(lineNode)
				End If
			Next
			Return rootNode
		End Function
#End Region

#Region "Heat Loads"

		''' <summary>
		''' Root of the heat-load results, with its own totals taken from RemainingEnergyAvailable
		''' on each room. Its three children are complete sub-trees, each with its own totals and
		''' per-boiler rows.
		''' </summary>
		Public Function GenerateRemainingEnergyAvailable() As MeasureLineNode
			' Heat-load values are shown with no decimals, unlike the two decimals used for steam
			' users.
			Dim i As Integer = 0
			Dim childNode As MeasureLineNode
			Dim rootNode As New MeasureLineNode("Heat load")
			rootNode.Topic = ResourcesUtil.GetString(STR_REMAINING_ENERGY_AVAILABLE)
			rootNode.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 27)
			rootNode.DecimalPrecision = i
			' Heat-load trees offer grouping 2 of the heat load units, while the steam trees use
			' grouping 1 of steam production.
			rootNode.UnitsList = GalviNor.Units.HeatLoad.Unit.BaseUnit.Grouping(2)
			rootNode.Tag = Boilerroom_System.enumBoilerResults.RemainingEnergyAvailable
			rootNode.Base = mobjBoilerRoomProject.BaseBoilerroom.RemainingEnergyAvailable(False)
			rootNode.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.RemainingEnergyAvailable(True)
			' Children are added in a fixed order: flue gas, blowdown, then flash steam.
			childNode = GenerateRemainingEnergyAvailable_FlueGasCooledTo20()
			rootNode.Nodes.Add(childNode)
			childNode = GenerateRemainingEnergyAvailable_BlowdownCooledTo20()
			rootNode.Nodes.Add(childNode)
			childNode = GenerateRemainingEnergyAvailable_FlashSteam()
			rootNode.Nodes.Add(childNode)
			Return rootNode
		End Function

		''' <summary>
		''' Builds the flue gas tree, with room totals at the root and one row per boiler: base
		''' boilers first, proposed-only boilers after.
		''' </summary>
		Public Function GenerateRemainingEnergyAvailable_FlueGasCooledTo20() As MeasureLineNode
			Dim i As Integer = 0
			Dim lineNode As MeasureLineNode
			Dim rootNode As New MeasureLineNode("Heat load")
			Dim boiler As Boiler_System.IBoiler = Nothing

			' The temperature text is appended to the resource string rather than being part of
			' it.
			rootNode.Topic = ResourcesUtil.GetString(STR_FLUE_GAS_COOLED_TO) & "20°C)"
			rootNode.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 28)
			rootNode.DecimalPrecision = i
			rootNode.UnitsList = GalviNor.Units.HeatLoad.Unit.BaseUnit.Grouping(2)
			rootNode.Tag = Boilerroom_System.enumBoilerResults.RemainingEnergyAvailableFluegas
			rootNode.Base = mobjBoilerRoomProject.BaseBoilerroom.RemainingEnergy_FlueGasCooledTo20(False)
			rootNode.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.RemainingEnergy_FlueGasCooledTo20(True)
			For Each boiler In Me.mobjBoilerRoomProject.BaseBoilerroom.Boilers
				lineNode = New MeasureLineNode("Heat load")
				rootNode.Nodes.Add(lineNode)

				lineNode.Topic = boiler.Name
				lineNode.TopicLinked = True
				' Rows request the same unit number as the root of this tree, so each row and its
				' total share one unit.
				lineNode.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 28)
				lineNode.DecimalPrecision = i
				lineNode.UnitsList = GalviNor.Units.HeatLoad.Unit.BaseUnit.Grouping(2)
				lineNode.Tag = Boilerroom_System.enumBoilerResults.RemainingEnergyAvailableFluegas
				' A boiler whose fuel is electric gets -1 instead of a flue gas calculation. The
				' test is repeated for the matched proposed boiler, since it may use a different
				' fuel.
				If Fuels.IsFuelElectric(boiler.Fuel) Then
					lineNode.Base = New GalviNor.Units.HeatLoad(-1)
				Else
					lineNode.Base = Me.mobjBoilerRoomProject.BaseBoilerroom.RemainingEnergy_FlueGasCooledTo20(boiler, False)
				End If

				'Search for a proposed boiler with a name similar to base:
				boiler = Me.mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Find(boiler.Name)
				' With no proposed boiler of this name, the proposed column gets -1 whatever the
				' base fuel is.
				If boiler Is Nothing Then
					lineNode.Proposed = New GalviNor.Units.HeatLoad(-1)
				Else
					If Fuels.IsFuelElectric(boiler.Fuel) Then
						lineNode.Proposed = New GalviNor.Units.HeatLoad(-1)

					Else
						lineNode.Proposed = Me.mobjBoilerRoomProject.ProposedBoilerroom.RemainingEnergy_FlueGasCooledTo20(boiler, True)
					End If
				End If
			Next
			For Each boiler In Me.mobjBoilerRoomProject.ProposedBoilerroom.Boilers
				' For proposed-only boilers the base is always -1, and the proposed value is also
				' -1 when the fuel is electric, so such a row can carry -1 on both sides.
				If Not mobjBoilerRoomProject.BaseBoilerroom.Boilers.Contains(boiler.Name) Then
					lineNode = New MeasureLineNode("Heat load")
					rootNode.Nodes.Add(lineNode)

					lineNode.Topic = boiler.Name
					lineNode.TopicLinked = True
					lineNode.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 28)
					lineNode.DecimalPrecision = i
					lineNode.UnitsList = GalviNor.Units.HeatLoad.Unit.BaseUnit.Grouping(2)
					lineNode.Tag = Boilerroom_System.enumBoilerResults.RemainingEnergyAvailableFluegas
					lineNode.Base = New GalviNor.Units.HeatLoad(-1)
					If Fuels.IsFuelElectric(boiler.Fuel) Then

						lineNode.Proposed = New GalviNor.Units.HeatLoad(-1)
					Else
						lineNode.Proposed = Me.mobjBoilerRoomProject.ProposedBoilerroom.RemainingEnergy_FlueGasCooledTo20(boiler, True)
					End If

				End If
			Next
			' Rows appear in the order base boilers, then proposed-only boilers.
			Return rootNode
		End Function

		''' <summary>
		''' Builds the blowdown tree in the same way as the flue gas tree, except that no fuel test
		''' is made. Electric boilers are passed to the blowdown calculation like any other.
		''' </summary>
		Public Function GenerateRemainingEnergyAvailable_BlowdownCooledTo20() As MeasureLineNode
			Dim i As Integer = 0
			Dim lineNode As MeasureLineNode
			Dim rootNode As New MeasureLineNode("Heat load")
			Dim boiler As Boiler_System.IBoiler = Nothing

			' Unlike the flue gas topic, no temperature text is appended here.
			rootNode.Topic = ResourcesUtil.GetString(STR_BLOWDOWN_COOLED_TO)
			rootNode.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 29)
			rootNode.DecimalPrecision = i
			rootNode.UnitsList = GalviNor.Units.HeatLoad.Unit.BaseUnit.Grouping(2)
			rootNode.Tag = Boilerroom_System.enumBoilerResults.RemainingEnergyAvailableBlowdown
			' The base and proposed totals use the same False and True flags as the per-boiler
			' calls below.
			rootNode.Base = mobjBoilerRoomProject.BaseBoilerroom.RemainingEnergy_BlowdownCooledTo20(False)
			rootNode.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.RemainingEnergy_BlowdownCooledTo20(True)
			For Each boiler In Me.mobjBoilerRoomProject.BaseBoilerroom.Boilers
				lineNode = New MeasureLineNode("Heat load")
				rootNode.Nodes.Add(lineNode)

				lineNode.Topic = boiler.Name
				lineNode.TopicLinked = True
				lineNode.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 29)
				lineNode.DecimalPrecision = i
				lineNode.UnitsList = GalviNor.Units.HeatLoad.Unit.BaseUnit.Grouping(2)
				lineNode.Tag = Boilerroom_System.enumBoilerResults.RemainingEnergyAvailableBlowdown
				' The base value is read before the loop variable is swapped for the proposed
				' namesake.
				lineNode.Base = Me.mobjBoilerRoomProject.BaseBoilerroom.RemainingEnergy_BlowdownCooledTo20(boiler, False)
				'Search for a proposed boiler with a name similar to base:
				boiler = Me.mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Find(boiler.Name)
				' The proposed column gets -1 when no proposed boiler shares the base boiler's
				' name.
				If boiler Is Nothing Then
					lineNode.Proposed = New GalviNor.Units.HeatLoad(-1)
				Else
					lineNode.Proposed = Me.mobjBoilerRoomProject.ProposedBoilerroom.RemainingEnergy_BlowdownCooledTo20(boiler, True)
				End If

			Next
			For Each boiler In Me.mobjBoilerRoomProject.ProposedBoilerroom.Boilers
				' Uses the same name test as the earlier trees, so proposed boilers already paired
				' above are not listed twice.
				If Not mobjBoilerRoomProject.BaseBoilerroom.Boilers.Contains(boiler.Name) Then
					lineNode = New MeasureLineNode("Heat load")
					rootNode.Nodes.Add(lineNode)

					lineNode.Topic = boiler.Name
					lineNode.TopicLinked = True
					lineNode.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 29)
					lineNode.DecimalPrecision = i
					lineNode.UnitsList = GalviNor.Units.HeatLoad.Unit.BaseUnit.Grouping(2)
					lineNode.Tag = Boilerroom_System.enumBoilerResults.RemainingEnergyAvailableBlowdown
					lineNode.Base = New GalviNor.Units.HeatLoad(-1)
					lineNode.Proposed = Me.mobjBoilerRoomProject.ProposedBoilerroom.RemainingEnergy_BlowdownCooledTo20(boiler, True)
				End If
			Next
			' GenerateRemainingEnergyAvailable nests this tree as its second child.
			Return rootNode
		End Function
#End Region

#End Region

	End Class

End Namespace
