' Computes a production-weighted average steam cost across a room's boilers, cached per side, and
' copies equipment in two ways: duplicating a boiler or water heater inside the base room under a
' unique "copy" name, and copying base equipment into the proposed room. Both copy paths change
' the shared mobjBoilerRoomProject first. They then renumber names and refresh any open form,
' which marrForms keys by equipment name. Last, they raise tree events and ask the main controller
' to rebuild heat recovery streams. New or replaced equipment must be in the list before
' UpdateNames runs and before any form or loader looks it up by name.
#Region "Imports"

Imports System.IO
Imports System.Xml.Serialization
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.Boiler_Room.Blowdown_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.Boiler_Room.Economizer_System
Imports GalviNor.Integration.Framework.Boiler_Room.FlashCondenser_System
Imports GalviNor.Integration.Framework.Boiler_Room.WaterHeater_System
Imports GalviNor.Integration.Framework.Cogeneration
Imports GalviNor.Integration.Framework.Letdown_System
Imports GalviNor.Util
Imports GalviNor.Units
Imports GalviNor.Integration.LanguageResources

#End Region ' Imports

Namespace Boiler_Room
	Partial Public Class BoilerRoomController
		Inherits AUtilityController
		Implements IHRToBoilerTunnel, IDeaeratorFormController, IEconomizerFormController, IBoilerFormController, IWaterheaterFormController, IFlashCondenserFormController

#Region "Function"


#Region "Boiler System"
		''' <summary>
		''' Return the calculated cost average per ton of boilers steam produced
		''' </summary>
		''' <param name="IsProposed">true if you want to propose value</param>
		''' <returns>CostPerMetricTon</returns>
		''' <remarks></remarks>
		Public Function BoilerSteamCostPerTon(ByVal IsProposed As Boolean) As MassCost
			' Any exception is passed to ExceptionAppend and turned into MassCost(-1), the same
			' sentinel used for invalid input, so callers never see the exception itself.
			Try
				' All three start at -1 to mean "not yet valid". On the first boiler, the
				' IsValidNumber checks reset the two accumulators to zero.
				' SteamCostProdProductPerTon sums cost times production, TotalSteamProd holds only
				' the current boiler's production, and CostPerMetricTon sums total production,
				' which becomes the denominator.
				Dim SteamCostProdProductPerTon As Decimal = -1
				Dim TotalSteamProd As Decimal = -1
				Dim CostPerMetricTon As Decimal = -1

				Dim Room = mobjBoilerRoomProject(IsProposed)


				' The cache key XORs the general-information hash, the heat recovery model hash
				' and the room hash. A change to any of them normally gives a new key, so an older
				' cached value is not reused.
				Dim key As Integer = _MainController.GeneralInformations.GetHashCode()
				key = key Xor HeatRecoveryTunnel.GetHeatRecoveryModelHashCode(IsProposed)

				If IsProposed Then
					key = key Xor Room.GetHashCode(False)
					Dim value As Decimal = marrProposedDecimalCache.GetValue("BoilerSteamCostPerTon", "BoilerRoom", key)
					' A cached value of zero counts as a miss, so a real zero cost is recomputed
					' on every call.
					If Not value = 0 Then Return New MassCost(value, MassCost.Unit.DollarPerMetricTon)
				Else
					key = key Xor Room.GetHashCode(False)
					Dim value As Decimal = marrBaseDecimalCache.GetValue("BoilerSteamCostPerTon", "BoilerRoom", key)
					If Not value = 0 Then Return New MassCost(value, MassCost.Unit.DollarPerMetricTon)
				End If


				For Each bl In Room.Boilers
					' A single invalid boiler ends the calculation at once with -1, and nothing is
					' cached.
					If Not bl.IsValid Then
						Return New MassCost(-1)
					End If
					If Not Util.UtilModule.IsValidNumber(SteamCostProdProductPerTon) Then SteamCostProdProductPerTon = New Decimal
					TotalSteamProd = Room.BoilerSteamNetProduction(bl, IsProposed).Value(SteamProduction.Unit.MetricTonPerHour)

					' Example: boiler A makes 10 t/h at 30 $/t and boiler B makes 5 t/h at 36 $/t.
					' The numerator becomes 300 + 180 = 480, the denominator 10 + 5 = 15, and the
					' result is 32 $/t.
					SteamCostProdProductPerTon += BoilerNetSteamCostPerTon(bl, IsProposed).Value(MassCost.Unit.DollarPerMetricTon) * TotalSteamProd

					If Not Util.UtilModule.IsValidNumber(CostPerMetricTon) Then CostPerMetricTon = New Decimal
					CostPerMetricTon += TotalSteamProd

				Next
				' The quotient is computed and cached only when the numerator is a valid number
				' and the summed production is a usable denominator. Otherwise the method falls
				' through to -1.
				If Util.UtilModule.IsValidNumber(SteamCostProdProductPerTon) And Util.UtilModule.IsValidDenominator(CostPerMetricTon) Then
					If IsProposed Then
						marrProposedDecimalCache.SetValue("BoilerSteamCostPerTon", "BoilerRoom", key, SteamCostProdProductPerTon / CostPerMetricTon)
					Else
						marrBaseDecimalCache.SetValue("BoilerSteamCostPerTon", "BoilerRoom", key, SteamCostProdProductPerTon / CostPerMetricTon)
					End If
					Return New MassCost(SteamCostProdProductPerTon / CostPerMetricTon, MassCost.Unit.DollarPerMetricTon)
				End If
				Return New MassCost(-1)
			Catch ex As Exception
				ExceptionAppend(ex)
				Return New MassCost(-1)
			End Try
		End Function

#End Region ' Boiler System


#End Region

#Region "Sub"
		''' <summary>
		''' Only boilers and water heaters are handled; any other equipment type matches no case and
		''' nothing happens. The copy is always added to the base room, next to its source.
		''' </summary>
		Public Overrides Sub CopyAsNewEquipment(equipmentName As String) Implements Boiler_Room.IGenericFormController.CopyAsNewEquipment
			Dim eType = mobjBoilerRoomProject.BaseBoilerroom.FindEquipmentType(equipmentName)
			Select Case eType
				Case BaseFramework.BaseEquipmentType.BOILER
					Dim bl_idx As Integer = mobjBoilerRoomProject.BaseBoilerroom.Boilers.IndexOf(equipmentName)
					If bl_idx > -1 Then
						Dim bl As Boiler = mobjBoilerRoomProject.BaseBoilerroom.Boilers(bl_idx)
						' The copy gets a fresh GUID so it is distinct from its source. Its links
						' to deaerator, blowdown, economizer and feedwater are set explicitly from
						' the source boiler.
						Dim new_bl As New Boiler(bl, False)
						Dim newName As String = GetNewBoilerName(equipmentName)
						new_bl.GUID = Guid.NewGuid()
						new_bl.Name = newName
						new_bl.DeaeratorName = bl.DeaeratorName
						new_bl.BlowdownName = bl.BlowdownName
						new_bl.EconomizerName = bl.EconomizerName
						new_bl.FeedWaterName = bl.FeedWaterName
						' The boiler is added before UpdateNames and LoadBoiler, because
						' LoadBoiler finds it by the new name.
						mobjBoilerRoomProject.BaseBoilerroom.Boilers.Add(new_bl)
						mobjBoilerRoomProject.BaseBoilerroom.UpdateNames()
						BoilerListChanged(False, "")
						LoadBoiler(newName, False, True)
						RaiseControllerTreeChanged()
						RaiseNewEquipmentCreated(newName)
						' Heat recovery streams are rebuilt for the base side only, matching where
						' the copy was placed.
						_MainController.UpdateHeatRecoveryStream("", False)
					End If
				Case BaseFramework.BaseEquipmentType.WATERHEATER
					Dim wt_idx As Integer = mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters.IndexOf(equipmentName)
					If wt_idx > -1 Then
						Dim wt As WaterHeater = mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters(wt_idx)
						Dim new_wt As New WaterHeater(wt)
						Dim newName As String = GetNewWaterHeaterName(equipmentName)
						new_wt.GUID = Guid.NewGuid()
						new_wt.Name = newName
						new_wt.EconomizerName = wt.EconomizerName
						' The three temperatures are assigned from Clone calls instead of the
						' source's own objects.
						new_wt.MakeupWaterTemperature = wt.MakeupWaterTemperature.Clone
						new_wt.CombustionairTemperature = wt.CombustionairTemperature.Clone
						new_wt.AmbiantTemperature = wt.AmbiantTemperature.Clone
						' As with boilers, the heater is added and names updated before
						' LoadWaterHeater looks it up by name.
						mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters.Add(new_wt)
						mobjBoilerRoomProject.BaseBoilerroom.UpdateNames()
						LoadWaterHeater(newName, False, True)
						RaiseControllerTreeChanged()
						RaiseNewEquipmentCreated(newName)
						_MainController.UpdateHeatRecoveryStream("", False)
					End If
			End Select
		End Sub
		Private Function GetNewBoilerName(currentName As String) As String
			' Names are collected from both the base and proposed rooms, so the copy's name
			' clashes with neither side.
			Dim MyBoiler As New List(Of String)
			For Each lp In mobjBoilerRoomProject.BaseBoilerroom.Boilers
				MyBoiler.Add(lp.Name)
			Next
			For Each lp In mobjBoilerRoomProject.ProposedBoilerroom.Boilers
				If Not MyBoiler.Contains(lp.Name) Then MyBoiler.Add(lp.Name)
			Next

			Dim newName As String = currentName & String.Format(" - {0}", ResourcesUtil.GetString(ResourcesUtil.STR_COPY))
			' Example: copying "B1" first tries "B1 - " plus the copy text. If that is taken, idx
			' is raised to 2 before its first use, so the next tries are "(2)", "(3)" and so on
			' until a free name is found. "{0:0}" formats idx with no decimals.
			If MyBoiler.Contains(newName) Then
				Dim idx As Integer = 1
				Dim sub_name As String = currentName & " - " & ResourcesUtil.GetString(ResourcesUtil.STR_COPY) & "({0:0})"
				While MyBoiler.Contains(newName)
					idx += 1
					newName = String.Format(sub_name, idx)
				End While
			End If
			Return newName
		End Function
		Private Function GetNewWaterHeaterName(currentName As String) As String
			' Works the same way as GetNewBoilerName, but over the water heater lists of both
			' rooms.
			Dim MyWaterheater As New List(Of String)
			For Each lp In mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters
				MyWaterheater.Add(lp.Name)
			Next
			For Each lp In mobjBoilerRoomProject.ProposedBoilerroom.WaterHeaters
				If Not MyWaterheater.Contains(lp.Name) Then MyWaterheater.Add(lp.Name)
			Next

			Dim newName As String = currentName & String.Format(" - {0}", ResourcesUtil.GetString(ResourcesUtil.STR_COPY))
			' The first numbered candidate is "(2)", because idx is incremented before formatting.
			If MyWaterheater.Contains(newName) Then
				Dim idx As Integer = 1
				Dim sub_name As String = currentName & " - " & ResourcesUtil.GetString(ResourcesUtil.STR_COPY) & "({0:0})"
				While MyWaterheater.Contains(newName)
					idx += 1
					newName = String.Format(sub_name, idx)
				End While
			End If
			Return newName
		End Function
		''' <summary>
		''' Copy the equipment from the Base to the Proposed side
		''' </summary>
		''' <param name="EquipmentName">The name of the equipment</param>
		''' <remarks></remarks>
		Public Overrides Sub CopyEquipmentBaseToProposed(ByVal EquipmentName As String, ByVal isBulkCopying As Boolean) Implements Boiler_Room.IGenericFormController.CopyEquipmentBaseToProposed
			' baseIdx stays -1 only if the type lookup matches no case. Each handled case sets it
			' from the base room, so the equipment must exist there.
			Dim baseIdx As Integer = -1
			Dim proposedIdx As Integer
			Dim baseStreams As HeatExchange.Stream.HeatRecoveryStream = Nothing
			Dim Eq_type = mobjBoilerRoomProject.BaseBoilerroom.FindEquipmentType(EquipmentName)
			Select Case Eq_type
				Case BaseFramework.BaseEquipmentType.BOILER
					baseIdx = mobjBoilerRoomProject.BaseBoilerroom.Boilers.IndexOf(EquipmentName)

					' An existing proposed entry with the same name is replaced in place;
					' otherwise the copy is appended. The True argument is passed to the copy
					' constructor for every base-to-proposed copy of this kind.
					If mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Contains(EquipmentName) Then
						mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Replace(EquipmentName, New Boiler(mobjBoilerRoomProject.BaseBoilerroom.Boilers(baseIdx), True))
						' When the replaced boiler is the primary, the new proposed instance is
						' flagged as the special case again. It also gets
						' CalculateMainBoilerModifiedProduction as its production delegate once
						' more.
						If mobjBoilerRoomProject.PrimaryBoilerName = EquipmentName Then
							Dim prp_id = mobjBoilerRoomProject.ProposedBoilerroom.Boilers.IndexOf(EquipmentName)
							mobjBoilerRoomProject.ProposedBoilerroom.Boilers(prp_id).IsSpecialCase = True
							mobjBoilerRoomProject.ProposedBoilerroom.Boilers(prp_id).SetSpecialCaseBoilerProduction(New IBoiler.SpecialCaseBoilerProduction(AddressOf CalculateMainBoilerModifiedProduction))
						End If
						' The boiler's heat recovery stream is found on the base side by resource
						' string 906 plus the equipment name. It is wrapped in a new
						' HeatRecoveryStream and then applied to the proposed side.
						baseStreams = _MainController.GetHeatRecoveryStream(ResourcesUtil.GetString(906) & EquipmentName, False)
						If baseStreams IsNot Nothing Then
							baseStreams = New HeatExchange.Stream.HeatRecoveryStream(baseStreams)
							UpdateHeatRecoveryStream(baseStreams, True)
						End If
					Else
						mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Add(New Boiler(mobjBoilerRoomProject.BaseBoilerroom.Boilers(baseIdx), True))
						baseIdx = mobjBoilerRoomProject.BaseBoilerroom.Boilers.IndexOf(EquipmentName)
						baseStreams = _MainController.GetHeatRecoveryStream(ResourcesUtil.GetString(906) & EquipmentName, False)
						If baseStreams IsNot Nothing Then
							baseStreams = New HeatExchange.Stream.HeatRecoveryStream(baseStreams)
							UpdateHeatRecoveryStream(baseStreams, True)
						End If
					End If
					proposedIdx = mobjBoilerRoomProject.ProposedBoilerroom.Boilers.IndexOf(EquipmentName)
					If baseIdx > -1 Then
						' When this boiler is the only one in the proposed room, it becomes the
						' primary boiler with the special-case production delegate. And evaluates
						' both conditions.
						If mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Count = 1 And proposedIdx > -1 Then
							mobjBoilerRoomProject.ProposedBoilerroom.Boilers(proposedIdx).IsSpecialCase = True
							mobjBoilerRoomProject.ProposedBoilerroom.Boilers(proposedIdx).SetSpecialCaseBoilerProduction(New IBoiler.SpecialCaseBoilerProduction(AddressOf CalculateMainBoilerModifiedProduction))
							mobjBoilerRoomProject.PrimaryBoilerName = EquipmentName
						End If
					End If
					' An open form keeps an index and an object reference for the proposed side.
					' Replacing or adding the boiler leaves these stale, so both are reassigned.
					' ResetCalcul runs before RefreshProposed so the form shows recomputed values.
					If marrForms.ContainsKey(EquipmentName) Then
						Dim frm = CType(marrForms.Item(EquipmentName), Equipmentform)
						Dim b_form = CType(frm.BoilerForm, frmBoiler)
						b_form.ProposedRoomIndex = proposedIdx
						b_form.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.Boilers(proposedIdx)
						mobjBoilerRoomProject.ProposedBoilerroom.ResetCalcul()
						b_form.RefreshProposed()
					End If
					' The proposed-side boiler list is refreshed whether or not a form is open.
					BoilerListChanged(True, "")
				Case BaseFramework.BaseEquipmentType.BLOWDOWN
					baseIdx = mobjBoilerRoomProject.BaseBoilerroom.Blowdowns.IndexOf(EquipmentName)
					If mobjBoilerRoomProject.ProposedBoilerroom.Blowdowns.Contains(EquipmentName) Then
						mobjBoilerRoomProject.ProposedBoilerroom.Blowdowns.Replace(EquipmentName, New Blowdown(mobjBoilerRoomProject.BaseBoilerroom.Blowdowns(baseIdx), True))
					Else
						mobjBoilerRoomProject.ProposedBoilerroom.Blowdowns.Add(New Blowdown(mobjBoilerRoomProject.BaseBoilerroom.Blowdowns(baseIdx), True))
					End If
					If marrForms.ContainsKey(EquipmentName) Then
						Dim frm = CType(marrForms.Item(EquipmentName), Equipmentform)
						Dim b_form = CType(frm.BoilerForm, frmBlowdown)
						' Besides the index and object, the blowdown form also gets the current
						' proposed deaerator names.
						b_form.ProposedRoomIndex = mobjBoilerRoomProject.ProposedBoilerroom.Blowdowns.IndexOf(EquipmentName)
						b_form.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.Blowdowns(b_form.ProposedRoomIndex)
						b_form.ProposedDeaeratorNames = mobjBoilerRoomProject.ProposedBoilerroom.Deaerators.NameList
						b_form.RefreshProposed()
					End If
				Case BaseFramework.BaseEquipmentType.DEAERATOR
					baseIdx = mobjBoilerRoomProject.BaseBoilerroom.Deaerators.IndexOf(EquipmentName)
					If mobjBoilerRoomProject.ProposedBoilerroom.Deaerators.Contains(EquipmentName) Then
						mobjBoilerRoomProject.ProposedBoilerroom.Deaerators.Replace(EquipmentName, New Deaerator(mobjBoilerRoomProject.BaseBoilerroom.Deaerators(baseIdx), True))
					Else
						mobjBoilerRoomProject.ProposedBoilerroom.Deaerators.Add(New Deaerator(mobjBoilerRoomProject.BaseBoilerroom.Deaerators(baseIdx), True))
					End If
					If marrForms.ContainsKey(EquipmentName) Then
						Dim frm = CType(marrForms.Item(EquipmentName), Equipmentform)
						Dim b_form = CType(frm.BoilerForm, frmDeaerator)
						b_form.ProposedRoomIndex = mobjBoilerRoomProject.ProposedBoilerroom.Deaerators.IndexOf(EquipmentName)
						b_form.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.Deaerators(b_form.ProposedRoomIndex)
						' The boiler list is refreshed and caches are reset first. The proposed
						' feedwater stream, if one is named and found, is then reapplied to the
						' proposed side, and the form is refreshed a second time to show the
						' result.
						DeaeratorBoilerListChange(True)
						b_form.RefreshProposed()
						mobjBoilerRoomProject.ProposedBoilerroom.ResetAllCache()
						Dim feedWaterName = b_form.Proposed.FeedWaterName
						If feedWaterName <> "" Then
							Dim feedWaterStream = _MainController.GetHeatRecoveryStream(feedWaterName, True)
							If feedWaterStream IsNot Nothing Then
								UpdateHeatRecoveryStream(feedWaterStream, True)
							End If
						End If
						b_form.RefreshProposed()
					End If
					DeaeratorListChanged(True)
				Case BaseFramework.BaseEquipmentType.ECONOMIZER
					baseIdx = mobjBoilerRoomProject.BaseBoilerroom.Economizers.IndexOf(EquipmentName)
					If mobjBoilerRoomProject.ProposedBoilerroom.Economizers.Contains(EquipmentName) Then
						' Economizers are copied with Clone instead of a copy constructor, both
						' when replacing and when adding.
						mobjBoilerRoomProject.ProposedBoilerroom.Economizers.Replace(EquipmentName, mobjBoilerRoomProject.BaseBoilerroom.Economizers(baseIdx).Clone())
					Else
						mobjBoilerRoomProject.ProposedBoilerroom.Economizers.Add(mobjBoilerRoomProject.BaseBoilerroom.Economizers(baseIdx).Clone())
					End If
					If marrForms.ContainsKey(EquipmentName) Then
						Dim frm = CType(marrForms.Item(EquipmentName), Equipmentform)
						Dim eco_form = CType(frm.BoilerForm, frmEconomizer)
						eco_form.ProposedRoomIndex = mobjBoilerRoomProject.ProposedBoilerroom.Economizers.IndexOf(EquipmentName)
						eco_form.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.Economizers(eco_form.ProposedRoomIndex)
						UpdateEconomizerList(eco_form, True)
						eco_form.RefreshProposed()
					End If
				' Feedwater gets no copy step of its own; only the common refresh at the end of
				' the method runs.
				Case BaseFramework.BaseEquipmentType.FEEDWATER
				Case BaseFramework.BaseEquipmentType.FLASHCONDENSER
					baseIdx = mobjBoilerRoomProject.BaseBoilerroom.FlashCondensers.IndexOf(EquipmentName)
					If mobjBoilerRoomProject.ProposedBoilerroom.FlashCondensers.Contains(EquipmentName) Then
						mobjBoilerRoomProject.ProposedBoilerroom.FlashCondensers.Replace(EquipmentName, New FlashCondenser(mobjBoilerRoomProject.BaseBoilerroom.FlashCondensers(baseIdx), True))
					Else
						mobjBoilerRoomProject.ProposedBoilerroom.FlashCondensers.Add(New FlashCondenser(mobjBoilerRoomProject.BaseBoilerroom.FlashCondensers(baseIdx), True))
					End If
					If marrForms.ContainsKey(EquipmentName) Then
						Dim frm = CType(marrForms.Item(EquipmentName), Equipmentform)
						Dim b_form = CType(frm.BoilerForm, frmFlashCondenser)
						b_form.ProposedRoomIndex = mobjBoilerRoomProject.ProposedBoilerroom.FlashCondensers.IndexOf(EquipmentName)
						b_form.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.FlashCondensers(b_form.ProposedRoomIndex)
						' The copied deaerator link is kept only if that deaerator exists in the
						' proposed room, and then the form validates it. Otherwise the link is
						' cleared, so it never points at missing proposed equipment.
						b_form.ProposedDeaeratorNames = GenerateDeaeratorNameList(True)
						If b_form.ProposedDeaeratorNames.Contains(b_form.Proposed.DeaeratorName) Then
							b_form.ValidateProposed(Nothing)
						Else
							b_form.Proposed.DeaeratorName = ""
						End If
						b_form.RefreshProposed()
					End If
				Case BaseFramework.BaseEquipmentType.WATERHEATER
					baseIdx = mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters.IndexOf(EquipmentName)
					If mobjBoilerRoomProject.ProposedBoilerroom.WaterHeaters.Contains(EquipmentName) Then
						' Water heaters use the single-argument copy constructor, the same one
						' CopyAsNewEquipment uses.
						mobjBoilerRoomProject.ProposedBoilerroom.WaterHeaters.Replace(EquipmentName, New WaterHeater(mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters(baseIdx)))
					Else
						mobjBoilerRoomProject.ProposedBoilerroom.WaterHeaters.Add(New WaterHeater(mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters(baseIdx)))
					End If
					If marrForms.ContainsKey(EquipmentName) Then
						Dim frm = CType(marrForms.Item(EquipmentName), Equipmentform)
						Dim b_form = CType(frm.BoilerForm, frmWaterHeater)
						b_form.ProposedRoomIndex = mobjBoilerRoomProject.ProposedBoilerroom.WaterHeaters.IndexOf(EquipmentName)
						b_form.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.WaterHeaters(b_form.ProposedRoomIndex)
						' Proposed calculations are reset before the refresh so the form shows
						' values for the new heater.
						mobjBoilerRoomProject.ProposedBoilerroom.ResetCalcul()
						b_form.RefreshProposed()
					End If
			End Select
			' This common tail runs for every equipment type, including ones no case handled. It
			' refreshes all proposed forms, clears caches, renumbers names, raises the tree event,
			' refreshes the summary and rebuilds proposed heat recovery streams.
			RefreshAllForms(True)
			mobjBoilerRoomProject.ProposedBoilerroom.ResetAllCache()
			mobjBoilerRoomProject.ProposedBoilerroom.UpdateNames()
			RaiseControllerTreeChanged()
			RefreshResultsSummary()
			_MainController.UpdateHeatRecoveryStream("", True)
		End Sub


#End Region

	End Class
End Namespace
