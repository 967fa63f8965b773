' Handles the events that child equipment forms raise in the boiler room controller: flash
' condenser and deaerator edits, deaerator-to-boiler links, economizer connector links, and
' economizer-to-economizer links. Each handler picks the base or the proposed boiler room of
' mobjBoilerRoomProject from the event's IsProposed flag and writes the change into that model
' first. It then refreshes only the open forms, which marrForms holds keyed by equipment name, and
' then runs the cascading recalculations (combustion air, deaerator, boiler, heat recovery
' streams, results summary). Link handlers first clear the link on every element that points at
' the equipment, then set it on the listed names, so the list replaces the old links rather than
' adding to them. Most handlers return at once while IsClosing is set.
Option Explicit On

Imports GalviNor.Util
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller

Namespace Boiler_Room
	Partial Public Class BoilerRoomController
		Inherits AUtilityController
		Implements IHRToBoilerTunnel, IDeaeratorFormController, IEconomizerFormController,
		IBoilerFormController, IWaterheaterFormController, IFlashCondenserFormController

#Region "Private static fields"

#End Region

#Region " Handlers definition and delegate following standards "

#End Region

#Region "Event Handlers for children"


		''' <summary>
		''' Replaces the stored flash condenser at e.Index when it differs from e.Value, refreshes
		''' the boiler form of its deaerator, and revalidates. It then updates the feed water stream
		''' of the deaerator it was linked to, and runs the recalculations when anything changed.
		''' </summary>
		Private Sub FlashCondenserChildForm_ObjectUpdated(ByVal sender As Object, ByVal e As Boilerroom_System.UpdateEquipmentArg(Of FlashCondenser_System.FlashCondenser))
			Dim blnHasFormChanged As Boolean = False
			Dim strDeaeratorNameAlt As String
			Dim strDeaeratorNameBase As String
			Dim strDeaeratorName As String = ""
			' An index of -1 means the event names no stored item, so nothing is compared or
			' written.
			If (e.Index = -1) Then Return
			If IsClosing Then Return

			' If the stored item equals e.Value, this new deaerator name is the one whose feed
			' water stream gets updated below.
			strDeaeratorNameBase = e.Value.DeaeratorName
			strDeaeratorName = strDeaeratorNameBase
			If (e.IsProposed) Then
				If Not mobjBoilerRoomProject.ProposedBoilerroom.FlashCondensers.Item(e.Index).Equals(e.Value) Then

					blnHasFormChanged = True

					strDeaeratorNameAlt = mobjBoilerRoomProject.ProposedBoilerroom.FlashCondensers(e.Index).DeaeratorName
					' Chooses which deaerator's stream to update. For a stored "D1" and new "D2",
					' or a new empty name, it keeps the old "D1". For stored "D1" and new "D1" it
					' becomes empty, and the stream update below is skipped.
					If UtilModule.IsNullOrEmptyString(strDeaeratorName) Or Not strDeaeratorNameAlt.Equals(strDeaeratorName) Then
						'Keep the Name value
						strDeaeratorName = strDeaeratorNameAlt
					Else
						'Erase the value since the other name will be replaced by blank.
						strDeaeratorName = ""
					End If

					' The model receives a newly constructed FlashCondenser built from e.Value,
					' not the event's object itself.
					mobjBoilerRoomProject.ProposedBoilerroom.FlashCondensers.Item(e.Index) = New FlashCondenser_System.FlashCondenser(DirectCast(e.Value, FlashCondenser_System.FlashCondenser), True)

					If Not UtilModule.IsNullOrEmptyString(e.Value.DeaeratorName) Then
						' Only a deaerator whose form is open is refreshed; the model change
						' stands either way.
						If marrForms.ContainsKey(e.Value.DeaeratorName) Then
							CType(marrForms.Item(e.Value.DeaeratorName), Equipmentform).BoilerForm.RefreshForm()
						End If
					End If

					ValidateBoilerRoom(True)
				End If
			Else
				' Base-side twin of the proposed branch above, with the same naming rule and a
				' base validation.
				If Not mobjBoilerRoomProject.BaseBoilerroom.FlashCondensers.Item(e.Index).Equals(e.Value) Then

					blnHasFormChanged = True

					strDeaeratorNameAlt = mobjBoilerRoomProject.BaseBoilerroom.FlashCondensers(e.Index).DeaeratorName
					If UtilModule.IsNullOrEmptyString(strDeaeratorName) Or Not strDeaeratorNameAlt.Equals(strDeaeratorName) Then
						'Keep the Name value
						strDeaeratorName = strDeaeratorNameAlt
					Else
						'Erase the value since the other name will be replaced by blank.
						strDeaeratorName = ""
					End If

					mobjBoilerRoomProject.BaseBoilerroom.FlashCondensers.Item(e.Index) = New FlashCondenser_System.FlashCondenser(DirectCast(e.Value, FlashCondenser_System.FlashCondenser), True)

					If Not UtilModule.IsNullOrEmptyString(e.Value.DeaeratorName) Then
						If marrForms.ContainsKey(e.Value.DeaeratorName) Then
							CType(marrForms.Item(e.Value.DeaeratorName), Equipmentform).BoilerForm.RefreshForm()
						End If
					End If

					ValidateBoilerRoom(False)
				End If
			End If

			' The name is resolved in the same room as the edit; an unknown deaerator name
			' (IndexOf gives -1) or one with no feed water stream skips the update.
			If Not UtilModule.IsNullOrEmptyString(strDeaeratorName) Then
				Dim brMaster As Boilerroom_System.Boilerroom = Nothing
				If (e.IsProposed) Then
					brMaster = mobjBoilerRoomProject.ProposedBoilerroom
				Else
					brMaster = mobjBoilerRoomProject.BaseBoilerroom
				End If
				Dim index As Integer = brMaster.Deaerators.IndexOf(strDeaeratorName)
				If index > -1 Then
					Dim strDeaeratorFeedWaterNameAlt As String = brMaster.Deaerators(index).FeedWaterName
					If Not UtilModule.IsNullOrEmptyString(strDeaeratorFeedWaterNameAlt) Then
						UpdateHeatRecoveryStream(strDeaeratorFeedWaterNameAlt, e.IsProposed)
					End If
				End If

			End If

			' Recalculation also runs when this item is unchanged but the room as a whole reports
			' changes.
			If blnHasFormChanged Or HasBoilerRoomChanged(e.IsProposed) Then
				UpdateCombustionAir(e.IsProposed)
				' Only flash sent to the deaerator changes deaerator and boiler results, so only
				' that setting triggers their update.
				If e.Value.FlashUtilisation = Boilerroom_System.enumFlashUtilisation.SentToDeaerator Then
					UpdateDeaerator(e.IsProposed)
					UpdateBoiler(e.IsProposed)
				ElseIf e.Value.FlashUtilisation = Boilerroom_System.enumFlashUtilisation.OtherHeatRecovery Then
				End If
				' The flash stream itself is re-raised for every flash utilisation setting.
				RaiseUpdateStream(e.Value.FlashStreamName, e.IsProposed)

				RefreshResultsSummary()
			End If
		End Sub

#End Region

#Region " Child form handling functions handlers "

		''' <summary>
		''' e.EquipmentName is the deaerator, and e.NamesList holds the boilers that should now feed
		''' it. Boiler links are rewritten in the chosen room, then open boiler forms reload and the
		''' deaerator's boiler list change is raised.
		''' </summary>
		Private Sub DeaeratorChildForm_BoilerLinkUpdated(ByVal sender As Object, ByVal e As Boilerroom_System.LinkUpdatedArg)
			If IsClosing Then Return
			Dim Source As Boiler_System.IBoiler

			If e.IsProposed Then
				For Each Source In mobjBoilerRoomProject.ProposedBoilerroom.Boilers
					' Clearing first makes the list authoritative. For example, with B1 and B2
					' linked and NamesList {B2, B3}, B1 ends unlinked and B2 and B3 end linked.
					If Source.DeaeratorName.Equals(e.EquipmentName) Then
						Source.DeaeratorName = ""
					End If
				Next
				' A Nothing list leaves every boiler unlinked from this deaerator.
				If Not e.NamesList Is Nothing Then
					For Each Name As String In e.NamesList
						' Names not found among the boilers are skipped in the model, but an open
						' form of that name is still reloaded.
						Source = mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Find(Name)
						If Source IsNot Nothing Then
							Source.DeaeratorName = e.EquipmentName
							Source.HasDeaeratorInPlace = True
						End If

						If marrForms.ContainsKey(Name) Then
							DirectCast(marrForms(Name).form, Boiler_System.frmBoiler).ReloadObject(True)
						End If
					Next
				End If
				'refresh proposed is done in the below handler for the system connections
				For Each formname As String In marrForms.Keys
					' Every open boiler form reloads, not only the listed ones, so boilers
					' unlinked by the clearing pass also show the change.
					If TypeOf marrForms(formname).form Is Boiler_System.frmBoiler Then
						Dim boilerform As Boiler_System.frmBoiler = DirectCast(marrForms(formname).form, Boiler_System.frmBoiler)
						boilerform.ReloadObject(e.IsProposed)
					End If
				Next

				DeaeratorBoilerListChange(e.IsProposed)


			Else
				' Same clear-then-set sequence as the proposed branch, applied to the base boiler
				' room.
				For Each Source In mobjBoilerRoomProject.BaseBoilerroom.Boilers
					If Source.DeaeratorName.Equals(e.EquipmentName) Then
						Source.DeaeratorName = ""
					End If
				Next
				If Not e.NamesList Is Nothing Then
					For Each Name As String In e.NamesList
						Source = mobjBoilerRoomProject.BaseBoilerroom.Boilers.Find(Name)
						If Source IsNot Nothing Then
							Source.DeaeratorName = e.EquipmentName
							Source.HasDeaeratorInPlace = True
						End If

						If marrForms.ContainsKey(Name) Then
							DirectCast(marrForms(Name).form, Boiler_System.frmBoiler).ReloadObject(False)
						End If
					Next
				End If
				'refresh base is done in the below handler for the system connections
				For Each formname As String In marrForms.Keys
					If TypeOf marrForms(formname).form Is Boiler_System.frmBoiler Then
						Dim boilerform As Boiler_System.frmBoiler = DirectCast(marrForms(formname).form, Boiler_System.frmBoiler)
						boilerform.ReloadObject(e.IsProposed)
					End If
				Next


				DeaeratorBoilerListChange(e.IsProposed)

			End If

		End Sub

		''' <summary>
		''' A feed water link change is handled as a change of the whole deaerator list for that
		''' side.
		''' </summary>
		Public Sub Deaerator_FeedWaterLinkUpdated(ByVal IsProposed As Boolean) Implements Boiler_Room.IDeaeratorFormController.Deaerator_FeedWaterLinkUpdated
			DeaeratorListChanged(IsProposed)
		End Sub

		''' <summary>
		''' Stores the edited deaerator, pushes a clone of it into each open boiler form linked to
		''' it by name, refreshes those forms, and then recalculates combustion air, boilers, the
		''' related heat recovery stream and all equipment.
		''' </summary>
		Private Sub DeaeratorChildForm_ObjectUpdated(ByVal sender As Object, ByVal e As Boilerroom_System.UpdateEquipmentArg(Of Deaerator_System.Deaerator))
			Dim blnHasFormChanged As Boolean = False
			If (e.Index = -1) Or (e.Value Is Nothing) Then Return
			If IsClosing Then Return

			' Collects boiler forms so that each is refreshed once, after all model updates are
			' done.
			Dim frmList As New List(Of Boiler_System.frmBoiler)

			If (e.IsProposed) Then
				'propose update
				If Not mobjBoilerRoomProject.ProposedBoilerroom.Deaerators.Item(e.Index).Equals(e.Value) Then

					blnHasFormChanged = True

					mobjBoilerRoomProject.ProposedBoilerroom.Deaerators.Item(e.Index) =
						New Deaerator_System.Deaerator(DirectCast(e.Value, Deaerator_System.Deaerator), True)
					ValidateBoilerRoom(True)

					'Need to refresh the boilers 
					For Each boiler As Boiler_System.IBoiler In mobjBoilerRoomProject.ProposedBoilerroom.Boilers
						' Boilers are matched to the deaerator by its name.
						If boiler.DeaeratorName.Equals(e.Value.Name) Then
							If marrForms.ContainsKey(boiler.Name) Then
								Dim frmBoiler As Boiler_System.frmBoiler = CType(DirectCast(marrForms.Item(boiler.Name), Equipmentform).Form, Boiler_System.frmBoiler)
								frmBoiler.Proposed.DeaeratorName = e.Value.Name
								' Each form gets its own clone, not the object just stored in the
								' model.
								frmBoiler.ProposedDeaerator = DirectCast(e.Value.Clone, Deaerator_System.Deaerator)
								If (Not frmList.Contains(frmBoiler)) Then frmList.Add(frmBoiler)
							End If
						End If
					Next

				End If
			Else
				'Base update
				If Not mobjBoilerRoomProject.BaseBoilerroom.Deaerators.Item(e.Index).Equals(e.Value) Then

					blnHasFormChanged = True

					mobjBoilerRoomProject.BaseBoilerroom.Deaerators.Item(e.Index) =
						New Deaerator_System.Deaerator(DirectCast(e.Value, Deaerator_System.Deaerator), True)
					ValidateBoilerRoom(False)

					'Need to refresh the boilers 
					For Each boiler As Boiler_System.IBoiler In mobjBoilerRoomProject.BaseBoilerroom.Boilers
						If boiler.DeaeratorName.Equals(e.Value.Name) Then
							If marrForms.ContainsKey(boiler.Name) Then
								' The base branch also refreshes the form's base side and the
								' diagram viewer for each linked boiler, which the proposed branch
								' does not do.
								Dim frmBoiler As Boiler_System.frmBoiler = CType(DirectCast(marrForms.Item(boiler.Name), Equipmentform).BoilerForm, Boiler_System.frmBoiler)
								frmBoiler.Base.DeaeratorName = e.Value.Name
								frmBoiler.BaseDeaerator = DirectCast(e.Value.Clone(), Deaerator_System.Deaerator)
								frmBoiler.RefreshBase()
								If DiagramViewerForm IsNot Nothing Then
									DiagramViewerForm.RefreshBase()
								End If
								If (Not frmList.Contains(frmBoiler)) Then frmList.Add(frmBoiler)
							End If
						End If
					Next

				End If
			End If
			' Runs after both branches, so forms redraw against the updated model.
			For Each frm As Boiler_System.frmBoiler In frmList
				frm.RefreshForm()
			Next

			If blnHasFormChanged Or HasBoilerRoomChanged(e.IsProposed) Then
				' The project cache is reset before the recalculations that follow.
				mobjBoilerRoomProject.ResetCache()
				UpdateCombustionAir(e.IsProposed)
				UpdateBoiler(e.IsProposed)
				'--------------------------------------------------------------

				RefreshResultsSummary()

				'This will call the code to propagate the feedwater temp
				UpdateHeatRecoveryStream(StreamInRelationWith(e.Value.Name, BaseFramework.BaseEquipmentType.DEAERATOR, e.IsProposed), e.IsProposed)
				'This propagate the material and feedwater temperature for boiler efficiencies and stack calculations
				RefreshAllEquipments(e.IsProposed)

			End If

		End Sub

#End Region

#Region " Economizer studies functions "

		''' <summary>
		''' Links the economizer called Name to the economizer returned by AddNewEconomizer, on the
		''' base and/or proposed side as that result's flags say; both sides can run. Each side
		''' cascades the link, re-raises the stream of Name, refreshes frm's economizer list, and
		''' validates the target's form.
		''' </summary>
		Public Sub AddNextEconomizer(ByVal Name As String, ByVal frm As Boilerroom_System.IBoilerForm, ByVal IsProposed As Boolean) Implements Boiler_Room.IEconomizerFormController.AddNextEconomizer
			' An empty name means there is nothing to link.
			If Name = String.Empty Then Return

			Dim objCheck As New CustomControl.StructInput
			objCheck = Nothing
			Dim list As New List(Of String)

			'Check If the Name from schema diagram is really a new
			objCheck = Me.AddNewEconomizer()
			' An empty name in AddNewEconomizer's result ends the call before anything is linked
			' or refreshed.
			If objCheck.Name = String.Empty Then Return


			' This single-name list is passed as the link list, so Name becomes linked to
			' objCheck.Name by the handler below.
			list.Add(Name)

			If Not objCheck.Equals(Nothing) Then

				Dim BoilerForm As Boilerroom_System.IBoilerForm = Nothing

				'Not proposed update
				If (objCheck.IsBase) Then

					If marrForms.Contains(objCheck.Name) Then
						BoilerForm = CType(marrForms(objCheck.Name), Equipmentform).BoilerForm
					End If

					'Cascading update to all connector that are connected to this boiler
					Dim linkArgs As New Boilerroom_System.LinkUpdatedArg(list, objCheck.Name, False)
					' Reuses the link handler so that model updates and form refreshes follow the
					' same clear-then-set path as a form-raised link change.
					EconomizerChildForm_EconomizerLinkUpdated(Me, linkArgs)

					RaiseUpdateStream(Name, False)

					If Not frm Is Nothing Then
						' frm must be an economizer form here, because of this cast.
						UpdateEconomizerList(DirectCast(frm, Economizer_System.frmEconomizer), False)
						frm.RefreshBase()
					End If

					If Not BoilerForm Is Nothing Then
						' The target's base validation result is routed through the shared
						' validation error handler, as if the child form had raised it.
						Dim stkValidation = BoilerForm.ValidateBase(Nothing)
						Dim objValidation = New Boilerroom_System.ValidationArgs(stkValidation)
						ChildForm_ValidationError(Me, objValidation)
					End If

				End If

				'Proposed update
				If (objCheck.IsProposed) Then
					If marrForms.Contains(objCheck.Name) Then
						BoilerForm = CType(marrForms(objCheck.Name), Equipmentform).BoilerForm
					End If

					'Cascading update to all connector that are connected to this boiler
					Dim linkArgs As New Boilerroom_System.LinkUpdatedArg(list, objCheck.Name, True)
					EconomizerChildForm_EconomizerLinkUpdated(Me, linkArgs)

					RaiseUpdateStream(Name, True)

					If Not frm Is Nothing Then
						UpdateEconomizerList(DirectCast(frm, Economizer_System.frmEconomizer), True)
						frm.RefreshProposed()
					End If

					If Not BoilerForm Is Nothing Then
						Dim stkValidation = BoilerForm.ValidateProposed(Nothing)
						Dim objValidation = New Boilerroom_System.ValidationArgs(stkValidation)
						ChildForm_ValidationError(Me, objValidation)
					End If
				End If
			End If
			' frm is refreshed whenever the call gets past the name checks, even if neither side
			' flag was set.
			If frm IsNot Nothing Then
				frm.RefreshForm()
			End If
		End Sub

		''' <summary>
		''' In BoilerRoom, an economizer Connector is connected to boiler or waterheater
		''' In a Boiler or WaterHeater form, determines which Connectors are connected to
		''' Fills all ConnectorList of Boilers and WaterHeaters in the Boiler_Room.
		''' </summary>
		''' <param name="sender"></param>
		''' <param name="e"></param>
		''' <remarks></remarks>
		Private Sub EconomizerChildForm_ConnectorLinkUpdated(ByVal sender As Object, ByVal e As Boilerroom_System.LinkUpdatedArg)
			If IsClosing Then Return

			' The cache for the chosen side is reset before any links are rewritten.
			ResetCache(e.IsProposed)

			Dim objSystemElement As Boilerroom_System.IEconomizerConnector
			Dim objForm As Economizer_System.frmEconomizer
			Dim objBoilers As Boiler_System.Boilers
			Dim objWaterHeaters As WaterHeater_System.WaterHeaters

			If e.IsProposed = False Then
				' The boiler room is reached through the main controller's boiler controller here.
				objBoilers = _MainController.BoilerController.mobjBoilerRoomProject.BaseBoilerroom.Boilers
				objWaterHeaters = _MainController.BoilerController.mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters
			Else
				objBoilers = _MainController.BoilerController.mobjBoilerRoomProject.ProposedBoilerroom.Boilers
				objWaterHeaters = _MainController.BoilerController.mobjBoilerRoomProject.ProposedBoilerroom.WaterHeaters
			End If

			'Fill economizerName Property all ConnectorsLists of boilers
			For Each objSystemElement In objBoilers
				' Clearing every boiler and water heater that points at this economizer makes
				' e.NamesList the complete new set of its connectors.
				If objSystemElement.EconomizerName.Equals(e.EquipmentName) Then
					objSystemElement.EconomizerName = ""
				End If
			Next
			'Fill economizerName Property all ConnectorsLists of waterheaters
			For Each objSystemElement In objWaterHeaters
				If objSystemElement.EconomizerName.Equals(e.EquipmentName) Then
					objSystemElement.EconomizerName = ""
				End If
			Next

			If Not e.NamesList Is Nothing Then
				'Pick all economizerconnector that are in e.NamesList
				For Each strName As String In e.NamesList
					' Boilers are searched before water heaters, so a name found among the boilers
					' is never looked up among the water heaters.
					objSystemElement = objBoilers.Find(strName)
					If objSystemElement Is Nothing Then objSystemElement = objWaterHeaters.Find(strName)
					If objSystemElement IsNot Nothing Then
						'Change economizerName Property in connector 
						objSystemElement.EconomizerName = e.EquipmentName
						'Change economizerName Property of connector in boiler or waterheater form
						If marrForms.ContainsKey(strName) Then
							' Only the side that changed is refreshed in the open form.
							If TypeOf marrForms(strName).form Is Boiler_System.frmBoiler Then
								If e.IsProposed Then
									DirectCast(marrForms(strName).form, Boiler_System.frmBoiler).RefreshProposed()
								Else
									DirectCast(marrForms(strName).form, Boiler_System.frmBoiler).RefreshBase()
								End If
							ElseIf TypeOf marrForms(strName).form Is WaterHeater_System.frmWaterHeater Then
								If e.IsProposed Then
									DirectCast(marrForms(strName).form, WaterHeater_System.frmWaterHeater).RefreshProposed()
								Else
									DirectCast(marrForms(strName).form, WaterHeater_System.frmWaterHeater).RefreshBase()
								End If
							End If
						End If
					End If
				Next
			End If

			' Every open economizer form, not just the sender, rebuilds both connector lists from
			' the updated model, so every economizer's choices reflect the new links.
			For Each objEquipmentForm As Equipmentform In marrForms.Values
				If objEquipmentForm.EquipmentType = BaseFramework.BaseEquipmentType.ECONOMIZER Then
					objForm = DirectCast(objEquipmentForm.BoilerForm, Economizer_System.frmEconomizer)
					If e.IsProposed Then
						objForm.ProposedConnectors.AllItems = GenerateEconomizerConnectorNameList(BaseFramework.enumNameFilterType.NoEconomizer, objForm.Name, True)
						objForm.ProposedConnectors.CheckedItems = GenerateEconomizerConnectorNameList(BaseFramework.enumNameFilterType.EconomizerName, objForm.Name, True)
					Else
						objForm.BaseConnectors.AllItems = GenerateEconomizerConnectorNameList(BaseFramework.enumNameFilterType.NoEconomizer, objForm.Name, False)
						objForm.BaseConnectors.CheckedItems = GenerateEconomizerConnectorNameList(BaseFramework.enumNameFilterType.EconomizerName, objForm.Name, False)
					End If
				End If
			Next
		End Sub


		''' <summary>
		''' Builds connector names for the chosen side, boiler names first and then water heater
		''' names, each taken from the collection's NameList for the filter and economizer. Any
		''' filter other than EconomizerName or NoEconomizer, a missing project, or a missing room
		''' gives an empty list.
		''' </summary>
		Public Function GenerateEconomizerConnectorNameList(ByVal Filter As BaseFramework.enumNameFilterType, ByVal EconomizerName As String, ByVal isProposed As Boolean) As List(Of String)
			Dim listEconomizerConnectorNames As New List(Of String)

			' For example, any filter besides these two returns the empty list at once.
			If (Filter <> BaseFramework.enumNameFilterType.EconomizerName) And (Filter <> BaseFramework.enumNameFilterType.NoEconomizer) Then Return listEconomizerConnectorNames

			Dim objBoilerConnectors As Boiler_System.Boilers = Nothing
			Dim objWaterHeatersConnectors As WaterHeater_System.WaterHeaters = Nothing
			If Not (mobjBoilerRoomProject Is Nothing) Then
				If (isProposed) Then
					If Not (mobjBoilerRoomProject.ProposedBoilerroom Is Nothing) Then
						objBoilerConnectors = mobjBoilerRoomProject.ProposedBoilerroom.Boilers
						objWaterHeatersConnectors = mobjBoilerRoomProject.ProposedBoilerroom.WaterHeaters
					End If
				Else
					If Not (mobjBoilerRoomProject.BaseBoilerroom Is Nothing) Then
						objBoilerConnectors = mobjBoilerRoomProject.BaseBoilerroom.Boilers
						objWaterHeatersConnectors = mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters
					End If
				End If
			End If

			If Not objBoilerConnectors Is Nothing Then
				listEconomizerConnectorNames.AddRange(objBoilerConnectors.NameList(Filter, EconomizerName))
			End If

			If Not objWaterHeatersConnectors Is Nothing Then
				listEconomizerConnectorNames.AddRange(objWaterHeatersConnectors.NameList(Filter, EconomizerName))
			End If

			Return listEconomizerConnectorNames
		End Function

		''' <summary>
		''' Rewrites economizer-to-economizer links in the chosen room: each economizer that points
		''' at e.EquipmentName is cleared, then each one named in e.NamesList is pointed at it. Open
		''' economizer forms then get a clone and refresh. e.NamesList is read without a Nothing
		''' check, so callers pass a list.
		''' </summary>
		Private Sub EconomizerChildForm_EconomizerLinkUpdated(ByVal sender As Object, ByVal e As Boilerroom_System.LinkUpdatedArg)
			If IsClosing Then Return

			Dim objSystemElement As Economizer_System.IEconomizer
			Dim objForm As Economizer_System.frmEconomizer
			Dim objEconomizers As Economizer_System.Economizers

			If e.IsProposed = False Then
				objEconomizers = mobjBoilerRoomProject.BaseBoilerroom.Economizers
			Else
				objEconomizers = mobjBoilerRoomProject.ProposedBoilerroom.Economizers
			End If

			For Each objSystemElement In objEconomizers
				If objSystemElement.EconomizerName.Equals(e.EquipmentName) Then
					objSystemElement.EconomizerName = ""
				End If

				' Runs after the clear on the same element, so a listed economizer that was
				' already linked keeps its link.
				If e.NamesList.Contains(objSystemElement.Name) Then
					objSystemElement.EconomizerName = e.EquipmentName
				End If

				' Every open economizer form is reloaded, whether or not its link changed.
				If marrForms.ContainsKey(objSystemElement.Name) Then
					objForm = DirectCast(DirectCast(marrForms(objSystemElement.Name), Equipmentform).BoilerForm, Economizer_System.frmEconomizer)
					If e.IsProposed Then
						'Apply only the name change in the proposed (When the forms receive this change it also apply this update to the forms)
						objForm.Proposed = DirectCast(objSystemElement.Clone, Economizer_System.Economizer)
						objForm.RefreshProposed()
					Else
						'Apply only the name change in the base (When the forms receive this change it also apply this update to the forms)

						objForm.Base = DirectCast(objSystemElement.Clone, Economizer_System.Economizer)
						objForm.RefreshBase()
					End If
				End If
			Next
			' Raised once after all economizers are processed.
			EconomizerListChanged(e.IsProposed, "")

		End Sub


#End Region

	End Class
End Namespace
