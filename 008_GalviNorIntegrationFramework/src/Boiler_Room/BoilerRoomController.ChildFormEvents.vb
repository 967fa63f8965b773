' Applies equipment edits from child forms to either the base or the proposed boiler room in
' mobjBoilerRoomProject, chosen by IsProposed. UpdateEquipment finds an item's position by name
' and passes it to a per-type ObjectUpdated handler. Each handler does nothing when the stored
' item already equals the incoming one. Otherwise it stores a new object built from the edit, then
' revalidates, recalculates the linked heat-recovery streams and deaerators, and refreshes the
' open forms and the results summary. Cache resets and the per-scenario boiler-room hash codes
' decide when dependent results must be rebuilt.
Imports GalviNor.Units.Temp
Imports GalviNor.Util
Imports GalviNor.Utilities

Namespace Boiler_Room
    Partial Public Class BoilerRoomController
        Inherits BaseFramework.Controller.AUtilityController
        Implements IHRToBoilerTunnel, _
            IDeaeratorFormController, _
            IEconomizerFormController, _
            IBoilerFormController, _
            IWaterheaterFormController, _
            IFlashCondenserFormController

        ''' <summary>
        ''' Looks up the edited item by name in the selected scenario's list for its type and calls
        ''' that type's handler with Me as sender, but only when the name is found. For example, a
        ''' boiler named B2 at position 1 of the proposed list goes to BoilerChildForm_ObjectUpdated
        ''' with Index 1 and IsProposed True. A null argument returns at once, and equipment types
        ''' not listed here pass through the Select and do nothing.
        ''' </summary>
        Public Overrides Sub UpdateEquipment(ByVal Equipment As BaseFramework.BaseEquipment, ByVal IsProposed As Boolean, Optional ByVal CheckIfEqual As Boolean = True)
            If Equipment Is Nothing Then Return
            ' The project is indexed by the Boolean flag, so True selects the proposed boiler room
            ' and False selects the base one.
            Dim brData As Boilerroom_System.Boilerroom = mobjBoilerRoomProject(IsProposed)
            Dim equipmentIndex As Integer = -1
            Select Case Equipment.EquipmentType
                Case BaseFramework.BaseEquipmentType.BOILER
                    equipmentIndex = brData.Boilers.IndexOf(Equipment.Name)
                    ' The argument is built before the index check, but it is only passed on when
                    ' the name was found, so handlers never receive -1 from this method.
                    Dim arg As New Boilerroom_System.UpdateEquipmentArg(Of Boiler_System.Boiler)(equipmentIndex, Equipment, IsProposed)
                    If Not equipmentIndex.Equals(-1) Then
                        BoilerChildForm_ObjectUpdated(Me, arg)
                    End If
                Case BaseFramework.BaseEquipmentType.DEAERATOR
                    equipmentIndex = brData.Deaerators.IndexOf(Equipment.Name)
                    Dim arg As New Boilerroom_System.UpdateEquipmentArg(Of Deaerator_System.Deaerator)(equipmentIndex, Equipment, IsProposed)
                    If Not equipmentIndex.Equals(-1) Then
                        DeaeratorChildForm_ObjectUpdated(Me, arg)
                    End If
                Case BaseFramework.BaseEquipmentType.BLOWDOWN
                    equipmentIndex = brData.Blowdowns.IndexOf(Equipment.Name)
                    Dim arg As New Boilerroom_System.UpdateEquipmentArg(Of Blowdown_System.Blowdown)(equipmentIndex, Equipment, IsProposed)
                    If Not equipmentIndex.Equals(-1) Then
                        BlowdownChildForm_ObjectUpdated(Me, arg)
                    End If
                Case BaseFramework.BaseEquipmentType.ECONOMIZER
                    equipmentIndex = brData.Economizers.IndexOf(Equipment.Name)
                    Dim arg As New Boilerroom_System.UpdateEquipmentArg(Of Economizer_System.Economizer)(equipmentIndex, Equipment, IsProposed)
                    If Not equipmentIndex.Equals(-1) Then
                        EconomizerChildform_ObjectUpdated(Me, arg)
                    End If
                Case BaseFramework.BaseEquipmentType.FLASHCONDENSER
                    equipmentIndex = brData.FlashCondensers.IndexOf(Equipment.Name)
                    Dim arg As New Boilerroom_System.UpdateEquipmentArg(Of FlashCondenser_System.FlashCondenser)(equipmentIndex, Equipment, IsProposed)
                    If Not equipmentIndex.Equals(-1) Then
                        FlashCondenserChildForm_ObjectUpdated(Me, arg)
                    End If
                Case BaseFramework.BaseEquipmentType.WATERHEATER
                    equipmentIndex = brData.WaterHeaters.IndexOf(Equipment.Name)
                    Dim arg As New Boilerroom_System.UpdateEquipmentArg(Of WaterHeater_System.WaterHeater)(equipmentIndex, Equipment, IsProposed)
                    If Not equipmentIndex.Equals(-1) Then
                        WaterheaterChildform_ObjectUpdated(Me, arg)
                    End If
            End Select
        End Sub

        ''' <summary>
        ''' Replaces the scenario's decimal cache with a new empty instance rather than clearing it,
        ''' and leaves the other scenario's cache alone. The boiler room's own caches are reset only
        ''' when the project holds a boiler room for that scenario.
        ''' </summary>
        Public Sub ResetCache(ByVal IsProposed As Boolean)
            If IsProposed Then
                marrProposedDecimalCache = New BaseFramework.CachedValue(Of Decimal)()
            Else
                marrBaseDecimalCache = New BaseFramework.CachedValue(Of Decimal)()
            End If
            If Not mobjBoilerRoomProject(IsProposed) Is Nothing Then
                mobjBoilerRoomProject(IsProposed).ResetAllCache()
            End If
        End Sub

        ''' <summary>
        ''' Shared by the boiler and water heater form interfaces. It clears both scenarios and also
        ''' replaces the cache of actual boiler results, so every cached boiler figure is
        ''' recalculated on next use.
        ''' </summary>
        Public Sub ResetBoilerResultCache() Implements IBoilerFormController.ResetBoilerResultCache, Boiler_Room.IWaterheaterFormController.ResetBoilerResultCache
            ResetCache(False)
            ResetCache(True)
            mobjCalculBoilerCache = New BaseFramework.CachedValue(Of structBoilerActualResults)()
        End Sub

        ''' <summary>
        ''' Rebuilds which boilers point to a blowdown. Every boiler in the scenario that names this
        ''' blowdown is cleared first, and then each boiler in NamesList is linked again. Because of
        ''' this order, a boiler dropped from the list loses its link, and a null NamesList unlinks
        ''' the blowdown from all boilers.
        ''' </summary>
        Private Sub BlowdownChildForm_BoilerLinkUpdated(ByVal sender As Object, ByVal e As GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System.LinkUpdatedArg)
            If IsClosing Then Exit Sub
            ResetCache(e.IsProposed)
            Dim boilerData As GalviNor.Integration.Framework.Boiler_Room.Boiler_System.IBoiler
            If Not e.IsProposed Then
                For Each boilerData In mobjBoilerRoomProject.BaseBoilerroom.Boilers
                    If boilerData.BlowdownName.Equals(e.EquipmentName) Then
                        boilerData.BlowdownName = ""
                    End If
                Next
                If Not e.NamesList Is Nothing Then
                    For Each strBoilerName As String In e.NamesList
                        ' A name missing from the boiler list is skipped for the data, but an open
                        ' form with that name is still updated below.
                        boilerData = mobjBoilerRoomProject.BaseBoilerroom.Boilers.Find(strBoilerName)
                        If Not boilerData Is Nothing Then boilerData.BlowdownName = e.EquipmentName
                        ' Forms are keyed by equipment name. The entry is cast to frmBoiler
                        ' without a type check, so any name in NamesList that has an open form
                        ' must belong to a boiler form.
                        If marrForms.ContainsKey(strBoilerName) Then
                            CType(marrForms(strBoilerName).form, Boiler_System.frmBoiler).Base.BlowdownName = e.EquipmentName
                            CType(marrForms(strBoilerName).form, Boiler_System.frmBoiler).RefreshBase()
                        End If
                    Next
                End If
            Else
                For Each boilerData In mobjBoilerRoomProject.ProposedBoilerroom.Boilers
                    If boilerData.BlowdownName.Equals(e.EquipmentName) Then
                        boilerData.BlowdownName = ""
                    End If
                Next
                If Not e.NamesList Is Nothing Then
                    For Each strBoilerName As String In e.NamesList
                        boilerData = mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Find(strBoilerName)
                        If Not boilerData Is Nothing Then boilerData.BlowdownName = e.EquipmentName
                        If marrForms.ContainsKey(strBoilerName) Then
                            CType(marrForms(strBoilerName).form, Boiler_System.frmBoiler).Proposed.BlowdownName = e.EquipmentName
                            CType(marrForms(strBoilerName).form, Boiler_System.frmBoiler).RefreshProposed()
                        End If
                    Next
                End If
            End If
            ' After relinking, every open blowdown form reloads its boiler list for this scenario,
            ' so each form shows the new ownership.
            For Each Form As Equipmentform In marrForms.Values
                If Not Form.BoilerForm Is Nothing Then
                    If TypeOf Form.BoilerForm Is GalviNor.Integration.Framework.Boiler_Room.Blowdown_System.frmBlowdown Then
                        Dim frmBlowD As Blowdown_System.frmBlowdown = CType(Form.BoilerForm, Blowdown_System.frmBlowdown)
                        UpdateBoilerList(frmBlowD, e.IsProposed)
                    End If
                End If
            Next
        End Sub

        ''' <summary>
        ''' Stores an edited blowdown and recalculates everything that was linked to it. The early
        ''' exits cover an unknown index, a closing controller and an edit that changes nothing.
        ''' OldFlashName and OldUsedBy are read from the incoming value before any of it is
        ''' modified.
        ''' </summary>
        Private Sub BlowdownChildForm_ObjectUpdated(ByVal sender As Object, ByVal e As GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System.UpdateEquipmentArg(Of GalviNor.Integration.Framework.Boiler_Room.Blowdown_System.Blowdown))
            If e.Index = -1 Then Return
            If IsClosing Then Exit Sub
            Dim _Boilerroom As Boilerroom_System.Boilerroom = Nothing
            Dim OldFlashName As String = e.Value.BlowdownLiquid.StreamName
            Dim OldUsedBy As String = e.Value.UsedBy
            'temporary holders
            Dim strDeaeratorName As String = ""
            If e.IsProposed Then
                _Boilerroom = mobjBoilerRoomProject.ProposedBoilerroom
            Else
                _Boilerroom = mobjBoilerRoomProject.BaseBoilerroom
            End If
            ' When nothing changed, the method stops here, so no stream divisions are removed and
            ' no refresh cascade starts.
            If _Boilerroom.Blowdowns.Item(e.Index).Equals(e.Value) Then
                Exit Sub
            End If
            'remove previous link
            If Not Util.UtilModule.IsNullOrEmptyString(e.Value.BlowdownFlash.StreamName) And Not (e.Value.FlashUtilisation = Boilerroom_System.enumFlashUtilisation.OtherHeatRecovery) Then
                ' Stream divisions are removed using the incoming item's names. The flash division
                ' stays when flash goes to other heat recovery, and the liquid division stays when
                ' its energy is recovered.
                _MainController.RemoveDivisionFrom(e.Value.BlowdownFlash.Name, e.Value.BlowdownFlash.StreamName, e.IsProposed)
            End If
            If Not Util.UtilModule.IsNullOrEmptyString(e.Value.BlowdownLiquid.StreamName) And Not e.Value.IsLiquidEnergyRecovered Then
                _MainController.RemoveDivisionFrom(e.Value.BlowdownLiquid.Name, e.Value.BlowdownLiquid.StreamName, e.IsProposed)
            End If
            ' If the edit has no liquid stream name, the stored blowdown's name is used instead,
            ' so the stream it fed before the edit is still refreshed at the end.
            If OldFlashName = "" Then
                OldFlashName = _Boilerroom.Blowdowns(e.Index).BlowdownLiquid.StreamName
            End If
            ' If the edit changes UsedBy, the deaerator stored before the edit is kept, so its feed
            ' water stream is recalculated after losing this blowdown. Otherwise strDeaeratorName
            ' is emptied and only OldUsedBy is refreshed.
            strDeaeratorName = _Boilerroom.Blowdowns(e.Index).UsedBy
            If Not strDeaeratorName.Equals(OldUsedBy) Then
                ' Example: stored D1 and incoming D2 leaves strDeaeratorName as D1 and OldUsedBy
                ' as D2, so both deaerators are refreshed. Stored D1 and incoming empty sets
                ' OldUsedBy to D1 as well.
                If Util.UtilModule.IsNullOrEmptyString(OldUsedBy) Then OldUsedBy = strDeaeratorName
            Else
                strDeaeratorName = ""
            End If
            ' When liquid energy is not recovered, the liquid stream name is cleared before the
            ' copy is stored, so the stored blowdown never keeps that link.
            If Not e.Value.IsLiquidEnergyRecovered Then e.Value.BlowdownLiquid.StreamName = ""
            If Not _Boilerroom.Blowdowns.Item(e.Index).Equals(e.Value) Then
                ' The blowdown is stored as a new object built from the edit, and the boiler room
                ' is validated only when the stored item actually changed.
                _Boilerroom.Blowdowns(e.Index) = New Blowdown_System.Blowdown(e.Value, True)
                ValidateBoilerRoom(e.IsProposed)
            End If
            ' Combustion air and deaerators are recalculated for the scenario whether or not the
            ' store happened above.
            UpdateCombustionAir(e.IsProposed)
            UpdateDeaerator(e.IsProposed)
            ' The feed water stream of the deaerator held in OldUsedBy is recalculated when that
            ' deaerator exists and has a feed water name.
            If Not Util.UtilModule.IsNullOrEmptyString(OldUsedBy) Then
                Dim indexDeaerator As Integer = _Boilerroom.Deaerators.IndexOf(OldUsedBy)
                If indexDeaerator > -1 Then
                    Dim FwTotalName As String = _Boilerroom.Deaerators(indexDeaerator).FeedWaterName
                    If Not FwTotalName = "" Then UpdateHeatRecoveryStream(FwTotalName, e.IsProposed)
                End If
            End If
            ' The second deaerator, left in strDeaeratorName only when UsedBy changed, gets the
            ' same feed water refresh.
            If Not Util.UtilModule.IsNullOrEmptyString(strDeaeratorName) Then
                Dim indexDeaerator As Integer = _Boilerroom.Deaerators.IndexOf(strDeaeratorName)
                If indexDeaerator > -1 Then
                    Dim FwTotalName As String = _Boilerroom.Deaerators(indexDeaerator).FeedWaterName
                    If Not FwTotalName = "" Then UpdateHeatRecoveryStream(FwTotalName, e.IsProposed)
                End If
            End If
            If Not e.Value.IsLiquidEnergyRecovered Then e.Value.BlowdownLiquid.StreamName = ""
            ' Both the current flash stream and the remembered old stream are announced, so
            ' streams that gained or lost this blowdown both update before the summary and forms
            ' refresh.
            RaiseUpdateStream(e.Value.BlowdownFlash.StreamName, e.IsProposed)
            RaiseUpdateStream(OldFlashName, e.IsProposed)
            RefreshResultsSummary()
            RefreshAllEquipments(e.IsProposed)
        End Sub

        ''' <summary>
        ''' Validation errors from child forms go to the main controller's error log, except while
        ''' the controller is closing.
        ''' </summary>
        Private Sub ChildForm_ValidationError(ByVal sender As Object, ByVal e As Boilerroom_System.ValidationArgs)
            If mboolIsClosing Then Return
            _MainController.AddErrorLog(e.Items)
        End Sub

        ''' <summary>
        ''' Serves both the heat-recovery link interface and the boiler form. It clears the
        ''' scenario's caches first so that the boiler list change and the stream recalculation work
        ''' from fresh values.
        ''' </summary>
        Public Sub BoilerChildForm_LinkUpdated(ByVal LinkName As String, ByVal IsProposed As Boolean) Implements IHRToBoilerTunnel.LinkUpdated, IBoilerFormController.BoilerChildForm_LinkUpdated
            ResetCache(IsProposed)
            BoilerListChanged(IsProposed, "")
            UpdateHeatRecoveryStream(LinkName, IsProposed)
        End Sub

        ''' <summary>
        ''' Handles a water heater edit. Both scenario branches do the same work: when the stored
        ''' item differs, they store a new object built from the edit, reset the boiler room
        ''' calculation and copy its combustion data to the same index if combustion is used.
        ''' </summary>
        Private Sub WaterheaterChildform_ObjectUpdated(ByVal sender As Object, ByVal e As GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System.UpdateEquipmentArg(Of GalviNor.Integration.Framework.Boiler_Room.WaterHeater_System.WaterHeater))
            Dim changed As Boolean = False
            If e.Index = -1 Then Return
            If IsClosing Then Exit Sub
            Dim Boilerroom As Boilerroom_System.Boilerroom = Nothing
            If e.IsProposed Then
                Boilerroom = mobjBoilerRoomProject.ProposedBoilerroom
            Else
                Boilerroom = mobjBoilerRoomProject.BaseBoilerroom
            End If
            If e.IsProposed Then
                If Not Boilerroom.WaterHeaters.Item(e.Index).Equals(e.Value) Then
                    changed = True
                    Boilerroom.WaterHeaters(e.Index) = New WaterHeater_System.WaterHeater(e.Value)
                    Boilerroom.ResetCalcul()
                    If e.Value.IsUsingCombustion Then
                        Dim args = New Boilerroom_System.UpdateEquipmentArg(Of BoilerCombustion_System.BoilerCombustion)(e.Index, e.Value.Combustion, e.IsProposed)
                        WaterheaterChildformCombustion_ObjectUpdated(sender, args)
                    End If
                End If
            Else
                If Not Boilerroom.WaterHeaters.Item(e.Index).Equals(e.Value) Then
                    changed = True
                    Boilerroom.WaterHeaters(e.Index) = New WaterHeater_System.WaterHeater(e.Value)
                    Boilerroom.ResetCalcul()
                    If e.Value.IsUsingCombustion Then
                        Dim args = New Boilerroom_System.UpdateEquipmentArg(Of BoilerCombustion_System.BoilerCombustion)(e.Index, e.Value.Combustion, e.IsProposed)
                        WaterheaterChildformCombustion_ObjectUpdated(sender, args)
                    End If
                End If
            End If
            ' Because Or does not short-circuit, HasBoilerRoomChanged is evaluated even when
            ' changed is already True. Either condition triggers validation, a form refresh, a
            ' boiler list change notice and a summary refresh.
            If changed Or HasBoilerRoomChanged(e.IsProposed) Then
                ValidateBoilerRoom(e.IsProposed)
                RefreshAllEquipments(e.IsProposed)
                BoilerListChanged(e.IsProposed, e.Value.Name)
                RefreshResultsSummary()
            End If
            ' The hash code is recorded on every call, after any refresh, so the next
            ' HasBoilerRoomChanged check compares against this state.
            SetBoilerRoomHashCode(e.IsProposed)
        End Sub

        ''' <summary>
        ''' Handles a boiler edit. It works out which deaerator and feed water stream the boiler was
        ''' linked to, handles the primary boiler role in the proposed scenario, stores the edit and
        ''' then recalculates the linked streams.
        ''' </summary>
        Private Sub BoilerChildForm_ObjectUpdated(ByVal sender As Object, ByVal e As GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System.UpdateEquipmentArg(Of GalviNor.Integration.Framework.Boiler_Room.Boiler_System.Boiler))
            Dim changed As Boolean = False
            If e.Index = -1 Then Return
            If IsClosing Then Exit Sub
            Dim Boilerroom As Boilerroom_System.Boilerroom = Nothing
            If e.IsProposed Then
                Boilerroom = mobjBoilerRoomProject.ProposedBoilerroom
            Else
                Boilerroom = mobjBoilerRoomProject.BaseBoilerroom
            End If
            Dim tempDeaeratorName As String = e.Value.DeaeratorName
            Dim tempFeedWaterName As String = e.Value.FeedWaterName
            Dim tempOldDeaeratorName As String = ""
            Dim tempOldFeedWaterName As String = ""
            ' Without a deaerator in place, the incoming deaerator name is ignored.
            If Not e.Value.HasDeaeratorInPlace Then
                tempDeaeratorName = ""
            End If
            If e.IsProposed Then
                If Not Boilerroom.Boilers.Item(e.Index).Equals(e.Value) Then
                    changed = True
                    tempOldDeaeratorName = Boilerroom.Boilers(e.Index).DeaeratorName
                    tempOldFeedWaterName = Boilerroom.Boilers(e.Index).FeedWaterName
                    ' When the deaerator name changes, the old deaerator is kept for recalculation
                    ' only if the stored boiler had one in place. Example: stored D1 in place,
                    ' incoming D2, gives tempDeaeratorName D1.
                    If Not tempDeaeratorName.Equals(tempOldDeaeratorName) Then
                        If Boilerroom.Boilers(e.Index).HasDeaeratorInPlace Then
                            tempDeaeratorName = tempOldDeaeratorName
                        Else
                            tempDeaeratorName = ""
                        End If
                    End If
                    ' The feed water rule is the reverse. A changed feed water name keeps the old
                    ' one only when the stored boiler had no deaerator in place, otherwise it is
                    ' emptied.
                    If Not tempFeedWaterName.Equals(tempOldFeedWaterName) Then
                        If Not Boilerroom.Boilers(e.Index).HasDeaeratorInPlace Then
                            tempFeedWaterName = tempOldFeedWaterName
                        Else
                            tempFeedWaterName = ""
                        End If
                    End If

                    ' Only the proposed scenario has a primary boiler. If another boiler held the
                    ' role, its special production is reset in the data and in its open form, and
                    ' then this boiler becomes primary with CalculateMainBoilerModifiedProduction
                    ' as its production calculation.
                    If e.Value.IsSpecialCase Then
                        If Not mobjBoilerRoomProject.PrimaryBoilerName.Equals(e.Value.Name) Then
                            Dim oldBoiler As Boiler_System.IBoiler = Boilerroom.Boilers.Find(mobjBoilerRoomProject.PrimaryBoilerName)
                            If oldBoiler IsNot Nothing Then
                                oldBoiler.ResetSpecialCaseBoilerProduction()
                            End If
                            ' The form is looked up directly by the primary boiler's name and then
                            ' checked for the frmBoiler type before ResetPrimaryBoiler is called.
                            Dim oldForm As Equipmentform = CType(marrForms(mobjBoilerRoomProject.PrimaryBoilerName), Equipmentform)
                            If Not oldForm.Equals(Nothing) Then
                                If TypeOf oldForm.Form Is Boiler_System.frmBoiler Then
                                    CType(oldForm.Form, Boiler_System.frmBoiler).ResetPrimaryBoiler()
                                End If
                            End If
                        End If
                        mobjBoilerRoomProject.PrimaryBoilerName = e.Value.Name
                        e.Value.SetSpecialCaseBoilerProduction(AddressOf CalculateMainBoilerModifiedProduction)
                    Else
                        ' A boiler that stops being a special case gives up the primary role only
                        ' if it held it, losing its production delegate as well.
                        If mobjBoilerRoomProject.PrimaryBoilerName.Equals(e.Value.Name) Then
                            mobjBoilerRoomProject.PrimaryBoilerName = ""
                            e.Value.SetSpecialCaseBoilerProduction(Nothing)
                            e.Value.IsSpecialCase = False
                        End If
                    End If
                    ' The boiler is stored after the special-case changes, so the stored object
                    ' includes them.
                    Boilerroom.Boilers(e.Index) = New Boiler_System.Boiler(e.Value, True)
                    Boilerroom.ResetCalcul()
                    If e.Value.IsUsingCombustion Then
                        Dim args = New Boilerroom_System.UpdateEquipmentArg(Of BoilerCombustion_System.BoilerCombustion)(e.Index, e.Value.Combustion, e.IsProposed)
                        ' Combustion data goes through CombustionAirChildForm_ObjectUpdated, which
                        ' also sets the scenario's stored hash code to 0 before copying.
                        CombustionAirChildForm_ObjectUpdated(sender, args)
                    End If
                End If
            Else
                If Not Boilerroom.Boilers.Item(e.Index).Equals(e.Value) Then
                    changed = True
                    tempOldDeaeratorName = Boilerroom.Boilers(e.Index).DeaeratorName
                    tempOldFeedWaterName = Boilerroom.Boilers(e.Index).FeedWaterName
                    If Not tempDeaeratorName.Equals(tempOldDeaeratorName) Then
                        If Boilerroom.Boilers(e.Index).HasDeaeratorInPlace Then
                            tempDeaeratorName = tempOldDeaeratorName
                        Else
                            tempDeaeratorName = ""
                        End If
                    End If
                    If Not tempFeedWaterName.Equals(tempOldFeedWaterName) Then
                        If Not Boilerroom.Boilers(e.Index).HasDeaeratorInPlace Then
                            tempFeedWaterName = tempOldFeedWaterName
                        Else
                            tempFeedWaterName = ""
                        End If
                    End If

                    ' In the base scenario a boiler is never stored as a special case, so the flag
                    ' is forced off before the copy.
                    If e.Value.IsSpecialCase Then
                        e.Value.IsSpecialCase = False
                    End If
                    Boilerroom.Boilers(e.Index) = New Boiler_System.Boiler(e.Value, True)
                    Boilerroom.ResetCalcul()
                    If e.Value.IsUsingCombustion Then
                        Dim args = New Boilerroom_System.UpdateEquipmentArg(Of BoilerCombustion_System.BoilerCombustion)(e.Index, e.Value.Combustion, e.IsProposed)
                        CombustionAirChildForm_ObjectUpdated(sender, args)
                    End If
                End If
            End If
            If changed Or HasBoilerRoomChanged(e.IsProposed) Then
                'ensure boiler remains connected to Heat Recoveries (after updating the Heat Recoveries)
                UpdateHeatRecoveryStream(StreamInRelationWith(e.Value.Name, BaseFramework.BaseEquipmentType.BOILER, e.IsProposed), e.IsProposed)
                ' The economizer linked to this boiler also has its related stream recalculated.
                If Not Util.UtilModule.IsNullOrEmptyString(e.Value.EconomizerName) Then
                    UpdateHeatRecoveryStream(StreamInRelationWith(e.Value.EconomizerName, BaseFramework.BaseEquipmentType.ECONOMIZER, e.IsProposed), e.IsProposed)
                End If
                ' When the deaerator exists, its feed water name replaces tempFeedWaterName, so
                ' the stream refreshed next belongs to that deaerator, and deaerators are
                ' recalculated.
                If Not Util.UtilModule.IsNullOrEmptyString(tempDeaeratorName) Then
                    Dim indexDeaerator = Boilerroom.Deaerators.IndexOf(tempDeaeratorName)
                    If indexDeaerator > -1 Then
                        tempFeedWaterName = Boilerroom.Deaerators(indexDeaerator).FeedWaterName
                        UpdateDeaerator(e.IsProposed)
                    End If
                End If

                If Not Util.UtilModule.IsNullOrEmptyString(tempFeedWaterName) Then
                    If Not tempFeedWaterName = "" Then
                        UpdateHeatRecoveryStream(tempFeedWaterName, e.IsProposed)
                    End If
                End If
                ' Validation and refreshes run after the stream updates, so forms and the summary
                ' show the recalculated values.
                ValidateBoilerRoom(e.IsProposed)
                RefreshAllEquipments(e.IsProposed)
                BoilerListChanged(e.IsProposed, e.Value.Name)
                RefreshResultsSummary()
                'ensure boiler remains connected to Heat Recoveries (after updating the Heat Recoveries)
                UpdateHeatRecoveryStream(StreamInRelationWith(e.Value.Name, BaseFramework.BaseEquipmentType.BOILER, e.IsProposed), e.IsProposed)
            End If
            ' As with water heaters, the hash code is recorded every time, even when nothing was
            ' refreshed.
            SetBoilerRoomHashCode(e.IsProposed)
        End Sub

        ''' <summary>
        ''' Stores a clone of the combustion data on the water heater at the given index, so later
        ''' changes to the form's object are not shared. A null value or a negative index is
        ''' ignored, and unlike the boiler version it does not touch the hash code.
        ''' </summary>
        Private Sub WaterheaterChildformCombustion_ObjectUpdated(ByVal sneder As Object, ByVal e As GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System.UpdateEquipmentArg(Of GalviNor.Integration.Framework.Boiler_Room.BoilerCombustion_System.BoilerCombustion))
            If e.Value Is Nothing Then
                Exit Sub
            End If
            If e.Index <= -1 Then
                Exit Sub
            End If
            If e.IsProposed Then
                mobjBoilerRoomProject.ProposedBoilerroom.WaterHeaters(e.Index).Combustion = CType(e.Value.Clone, BoilerCombustion_System.BoilerCombustion)
            Else
                mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters(e.Index).Combustion = CType(e.Value.Clone, BoilerCombustion_System.BoilerCombustion)
            End If
        End Sub

        ''' <summary>
        ''' Stores a clone of the combustion data on the boiler at the given index. The scenario's
        ''' stored hash code is set to 0 first, so it no longer holds the value recorded by
        ''' SetBoilerRoomHashCode. A null value or index -1 is ignored.
        ''' </summary>
        Private Sub CombustionAirChildForm_ObjectUpdated(ByVal sender As Object, ByVal e As GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System.UpdateEquipmentArg(Of GalviNor.Integration.Framework.Boiler_Room.BoilerCombustion_System.BoilerCombustion))
            If e.Value Is Nothing Then
                Exit Sub
            End If
            If e.Index = -1 Then
                Exit Sub
            End If
            If e.IsProposed Then
                mintProposedBoilerRoomHashCode = 0
                mobjBoilerRoomProject.ProposedBoilerroom.Boilers(e.Index).Combustion = CType(e.Value.Clone, BoilerCombustion_System.BoilerCombustion)
            Else
                mintBaseBoilerRoomHashCode = 0
                mobjBoilerRoomProject.BaseBoilerroom.Boilers(e.Index).Combustion = CType(e.Value.Clone, BoilerCombustion_System.BoilerCombustion)
            End If
        End Sub

    End Class


End Namespace
