' Handles economizer and feed-water events from child forms, refreshes the equipment forms,
' validates the base and proposed boiler rooms, and keeps the connection lists on each form in
' step with the project. An economizer update replaces the stored economizer at the event's index
' in the base or proposed boiler room and validates that room. If anything changed, it refreshes
' the other forms, the connected stream and the results summary. Every method reads shared state:
' the project (mobjBoilerRoomProject), the form table (marrForms), the two stored boiler-room hash
' codes and the main controller's error log. Change detection depends on SetBoilerRoomHashCode
' having recorded a hash before HasBoilerRoomChanged compares against it, and each list update
' keeps the form's IsLoading flag True while lists are reassigned.
#Region "Includes"

Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.Boiler_Room.WaterHeater_System
Imports GalviNor.Integration.Framework.Boiler_Room.Economizer_System
Imports GalviNor.Integration.Framework.Boiler_Room.Blowdown_System
Imports GalviNor.Integration.Framework.Boiler_Room.FlashCondenser_System
Imports GalviNor.Integration.LanguageResources

Imports GalviNor.Util.Collections

#End Region

#Region "class Header"

Namespace Boiler_Room
    Public Partial Class BoilerRoomController
        Inherits AUtilityController
        Implements IHRToBoilerTunnel
        Implements IDeaeratorFormController
        Implements IEconomizerFormController
        Implements IBoilerFormController
        Implements IWaterheaterFormController
        Implements IFlashCondenserFormController

#Region "Event Handlers"

#Region "Economizer"
        ''' <summary>
        ''' Replaces the economizer at e.Index in the boiler room picked by e.IsProposed, but only
        ''' when the stored object does not report Equals to e.Value. The new object is built from
        ''' e.Value cast to IEconomizer, with True as the second constructor argument. When either
        ''' the replacement happened or the boiler-room hash differs from the last recorded one, it
        ''' runs the full refresh chain. An index of -1 or a closing controller ends the handler
        ''' before any project state is touched.
        ''' </summary>
        Private Sub EconomizerChildform_ObjectUpdated(ByVal sender As Object, ByVal e As UpdateEquipmentArg(Of Economizer))

            ' Set only when the stored economizer is replaced. The check below ORs it with the
            ' hash comparison, so a hash change alone is also enough to trigger the refresh.
            Dim blnEquipmentModified As Boolean = False

            'If this economizer wasn't created yet,
            If e.Index = -1 Then Return

            ' Returns before any project change or form refresh while the controller is shutting
            ' down.
            If Me.IsClosing Then Return

            UpdateCombustionAir(e.IsProposed)

            ' The proposed and base branches are identical apart from which boiler room's
            ' Economizers collection is compared, replaced and validated.
            If e.IsProposed Then
                'Check if the economizer connected to (from the combustion air form) has changed (If the returned connection is the same, we don't have to do anything)
                If Not mobjBoilerRoomProject.ProposedBoilerroom.Economizers(e.Index).Equals(e.Value) Then
                    blnEquipmentModified = True
                    'Update this index with a reference to the object in the parent buildings boilers array
                    If e.Value.EconomizerType = enumEconomizerType.IndirectContact Then
                        ' Only IndirectContact produces an Economizer. Any other EconomizerType
                        ' value falls to the Else and produces a DirectEconomizer, so a new type
                        ' added to the enum would become a DirectEconomizer here.
                        mobjBoilerRoomProject.ProposedBoilerroom.Economizers(e.Index) = New Economizer_System.Economizer(CType(e.Value, Economizer_System.IEconomizer), True)
                    Else
                        mobjBoilerRoomProject.ProposedBoilerroom.Economizers(e.Index) = New Economizer_System.DirectEconomizer(CType(e.Value, Economizer_System.IEconomizer), True)
                    End If
                    ' Validates only the proposed room, because that is the room whose collection
                    ' just changed. The validation items go straight to the main controller's
                    ' error log.
                    ValidateBoilerRoom(True)
                End If
            Else
                'Check if the boiler connected to (from the combustion air form) has changed (If the returned connection is the same, we don't have to do anything)
                If Not mobjBoilerRoomProject.BaseBoilerroom.Economizers(e.Index).Equals(e.Value) Then
                    blnEquipmentModified = True
                    'Update this index with a reference to the object in the parent buildings boilers array

                    If e.Value.EconomizerType = enumEconomizerType.IndirectContact Then
                        mobjBoilerRoomProject.BaseBoilerroom.Economizers(e.Index) = New Economizer_System.Economizer(CType(e.Value, Economizer_System.IEconomizer), True)
                    Else
                        mobjBoilerRoomProject.BaseBoilerroom.Economizers(e.Index) = New Economizer_System.DirectEconomizer(CType(e.Value, Economizer_System.IEconomizer), True)
                    End If

                    ' Validates only the base room after its economizer slot was replaced.
                    ValidateBoilerRoom(False)
                End If
            End If

            ' Or does not short-circuit, so HasBoilerRoomChanged is evaluated even when the flag
            ' is already True. The steps inside run in a fixed order: economizer lists, combustion
            ' air, the stream named by the economizer, every registered form, and then the results
            ' summary, which also revalidates both cases.
            If blnEquipmentModified Or HasBoilerRoomChanged(e.IsProposed) Then

                'Refresh any other economizer forms (making sure that these units exist)
                EconomizerListChanged(e.IsProposed, e.Value.Name)

                'Refresh any other boiler forms
                'REFRESH COMBUSTION AIR!
                UpdateCombustionAir(e.IsProposed)

                'Update any connected streams
                Me.RaiseUpdateStream(e.Value.StreamName, e.IsProposed)

                'Refresh all forms
                RefreshAllEquipments(e.IsProposed)

                'Need to update the results table
                RefreshResultsSummary()
            End If

        End Sub
#End Region
#Region "Feed Water"
        ''' <summary>
        ''' Forwards validation items raised by the feed water form to the main controller's error
        ''' log unchanged. Nothing is logged once the controller is closing.
        ''' </summary>
        Private Sub FeedWaterChildform_ValidationError(ByVal ValidationItems As System.Collections.Generic.Stack(Of GalviNor.Integration.Framework.BaseFramework.ValidationItem))
            If Me.IsClosing = True Then
                Return
            End If

            Me._MainController.AddErrorLog(ValidationItems)
        End Sub
#End Region

#Region "CombustionAir"

#End Region

#End Region

#Region "Updates the controller and forms"
        Public Sub UpdateCombustionAir(ByVal IsProposed As Boolean)

        End Sub
        ''' <summary>
        ''' Clears the controller's cache for this case and the project's cache, then calls
        ''' UpdateForm with each deaerator object in the chosen boiler room. The cache resets come
        ''' first so the forms refresh against freshly built instances.
        ''' </summary>
        Public Sub UpdateDeaerator(ByVal IsProposed As Boolean)

            'Reset cache
            Me.ResetCache(IsProposed)

            'Reset the cache so that new instances of any deaerator will be created the next time the project starts
            Me.mobjBoilerRoomProject.ResetCache()


            'Refresh all forms
            If IsProposed Then
                ' Each deaerator is passed as the equipment object, which selects the object
                ' overload of UpdateForm rather than the name overload used by
                ' RefreshAllEquipments.
                For Each Deaerator As IDeaerator In Me.mobjBoilerRoomProject.ProposedBoilerroom.Deaerators
                    UpdateForm(Deaerator, IsProposed)
                Next
            Else
                For Each Deaerator As IDeaerator In Me.mobjBoilerRoomProject.BaseBoilerroom.Deaerators
                    UpdateForm(Deaerator, IsProposed)
                Next
            End If

        End Sub
        ''' <summary>
        ''' Follows the same order as UpdateDeaerator: reset both caches, then refresh the form of
        ''' each boiler in the chosen case's Boilers collection.
        ''' </summary>
        Public Sub UpdateBoiler(ByVal IsProposed As Boolean)

            'Reset cache
            Me.ResetCache(IsProposed)

            'Reset the cache so that new instances of any deaerator will be created the next time the project starts
            Me.mobjBoilerRoomProject.ResetCache()


            'Refresh all forms
            If IsProposed Then
                For Each Boiler As IBoiler In Me.mobjBoilerRoomProject.ProposedBoilerroom.Boilers
                    UpdateForm(Boiler, IsProposed)
                Next
            Else
                For Each Boiler As IBoiler In Me.mobjBoilerRoomProject.BaseBoilerroom.Boilers
                    UpdateForm(Boiler, IsProposed)
                Next
            End If

        End Sub

#End Region

#Region "Public Functions"

        ''' <summary>
        ''' Recaculates the results in the summary form
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub RefreshResultsSummary()
            'Need to update the results table
            Dim objEquipmentflitched As Equipmentform
            ' Searches the registered forms for the first frmBoilerResults. If none is open, the
            ' loop ends without validating or refreshing anything.
            For Each objEquipmentform As Equipmentform In Me.marrForms.Values
                objEquipmentflitched = CType(objEquipmentform, Equipmentform)

                ' On a match it runs ValidateAll with no stack, which builds a fresh stack and
                ' logs it. It then hands the form the current project before asking it to rebuild
                ' its tree list, so the list reflects the latest validation.
                If TypeOf objEquipmentflitched.Form Is frmBoilerResults Then
                    Dim objResultsForm As frmBoilerResults = CType(objEquipmentflitched.Form, frmBoilerResults)
                    'Also validate everything
                    Me.ValidateAll()
                    'Provide form with a reference to this project
                    objResultsForm.Project = Me.mobjBoilerRoomProject
                    objResultsForm.RefreshTreeListView()
                    ' Stops after the first results form, so at most one results form is refreshed
                    ' per call.
                    Exit For
                End If
            Next
        End Sub

#End Region

#Region "Private Functions"

#Region "Refresh Forms"
        ''' <summary>
        ''' Refreshes every registered form by its key in marrForms, using the same case flag for
        ''' all of them.
        ''' </summary>
        Private Sub RefreshAllEquipments(ByVal IsProposed As Boolean)
            For Each strFormName As String In Me.marrForms.Keys
                UpdateForm(strFormName, IsProposed)
            Next
        End Sub
#End Region

#Region "HasChanged/Set Hash Code"
        ''' <summary>
        ''' Starts each call with a new stack, so only this validation run's items reach the error
        ''' log. The project is indexed by IsProposed to pick the boiler room whose
        ''' ValidateBoilerroom runs, and the same flag is passed on to it.
        ''' </summary>
        Private Sub ValidateBoilerRoom(ByVal IsProposed As Boolean)
            Dim ValidationStack As New Stack(Of ValidationItem)
            Me.mobjBoilerRoomProject(IsProposed).ValidateBoilerroom(ValidationStack, IsProposed)
            Me._MainController.AddErrorLog(ValidationStack)
        End Sub
        ''' <summary>
        ''' Reports True when the chosen boiler room's current GetHashCode(False) differs from the
        ''' value SetBoilerRoomHashCode last stored for that case. For example, a stored 1234
        ''' against a current 5678 returns True, while equal values return False. Nothing is stored
        ''' here, so repeated calls keep comparing against the same snapshot until
        ''' SetBoilerRoomHashCode runs again.
        ''' </summary>
        Private Function HasBoilerRoomChanged(ByVal IsProposed As Boolean) As Boolean
            Dim intHash As Integer = 0

            If IsProposed Then
                intHash = mobjBoilerRoomProject.ProposedBoilerroom.GetHashCode(False)
                Return Not (Me.mintProposedBoilerRoomHashCode = intHash)
            Else
                intHash = mobjBoilerRoomProject.BaseBoilerroom.GetHashCode(False)
                Return Not (mintBaseBoilerRoomHashCode = intHash)
            End If
        End Function
        ''' <summary>
        ''' Records the current hash of one case's boiler room as the reference for later
        ''' HasBoilerRoomChanged calls. Base and proposed are kept in separate fields, so setting
        ''' one leaves the other's snapshot as it was.
        ''' </summary>
        Private Sub SetBoilerRoomHashCode(ByVal IsProposed As Boolean)
            If IsProposed Then
                Me.mintProposedBoilerRoomHashCode = mobjBoilerRoomProject.ProposedBoilerroom.GetHashCode(False)
            Else
                Me.mintBaseBoilerRoomHashCode = Me.mobjBoilerRoomProject.BaseBoilerroom.GetHashCode(False)
            End If
        End Sub


#End Region

#Region "Validate"
        ''' <summary>
        ''' Validates every equipment item in the base room and then the proposed room. Within each
        ''' room the order is boilers, blowdowns, economizers, flash condensers, water heaters.
        ''' Items are labelled with the English resource string for base or proposed. Items that do
        ''' not implement IValidateEquipment are skipped. Each ValidateEquipment call returns the
        ''' stack, which is reassigned, so items accumulate in one stack and a later push sits above
        ''' earlier ones.
        ''' </summary>
        Public Overrides Function ValidateAll(Optional ByVal ErrorStack As System.Collections.Generic.Stack(Of GalviNor.Integration.Framework.BaseFramework.ValidationItem) = Nothing) As System.Collections.Generic.Stack(Of GalviNor.Integration.Framework.BaseFramework.ValidationItem)
            Dim blnCreateLog As Boolean

            ' Without a project there is nothing to validate: an empty new stack is returned, a
            ' caller's stack is ignored, and nothing is logged.
            If Me.mobjBoilerRoomProject Is Nothing Then
                Return New Stack(Of ValidationItem)
            End If

            blnCreateLog = False

            ' A missing stack means this call owns the result, so it creates the stack and also
            ' writes it to the error log at the end. A caller-supplied stack is filled and
            ' returned but not logged.
            If ErrorStack Is Nothing Then
                ErrorStack = New Stack(Of ValidationItem)
                blnCreateLog = True
            End If

            ' A boiler room that is Nothing is skipped entirely rather than treated as an error.
            If Not Me.mobjBoilerRoomProject.BaseBoilerroom Is Nothing Then
                'Validate Boilers
                For Each eqpTemp As BaseEquipment In Me.mobjBoilerRoomProject.BaseBoilerroom.Boilers
                    If TypeOf eqpTemp Is IValidateEquipment Then
                        Dim eqAccess As IValidateEquipment = CType(eqpTemp, IValidateEquipment)
                        ' The case label comes from ResourcesUtil with LanguageSelection.English
                        ' fixed, so it is the same whatever language the interface is using.
                        ErrorStack = eqAccess.ValidateEquipment(ResourcesUtil.GetString(STR_BASE_SMALL, LanguageSelection.English), ErrorStack)
                    End If
                Next
                'Validate Blowdowns
                For Each eqpTemp As BaseEquipment In Me.mobjBoilerRoomProject.BaseBoilerroom.Blowdowns
                    If TypeOf eqpTemp Is IValidateEquipment Then
                        Dim eqAccess As IValidateEquipment = CType(eqpTemp, IValidateEquipment)
                        ErrorStack = eqAccess.ValidateEquipment(ResourcesUtil.GetString(STR_BASE_SMALL, LanguageSelection.English), ErrorStack)
                    End If
                Next
                'Validate Economizer
                For Each eqpTemp As BaseEquipment In Me.mobjBoilerRoomProject.BaseBoilerroom.Economizers
                    If TypeOf eqpTemp Is IValidateEquipment Then
                        Dim eqAccess As IValidateEquipment = CType(eqpTemp, IValidateEquipment)
                        ErrorStack = eqAccess.ValidateEquipment(ResourcesUtil.GetString(STR_BASE_SMALL, LanguageSelection.English), ErrorStack)
                    End If
                Next
                'Validate Flash Condenser
                For Each eqpTemp As BaseEquipment In Me.mobjBoilerRoomProject.BaseBoilerroom.FlashCondensers
                    If TypeOf eqpTemp Is IValidateEquipment Then
                        Dim eqAccess As IValidateEquipment = CType(eqpTemp, IValidateEquipment)
                        ErrorStack = eqAccess.ValidateEquipment(ResourcesUtil.GetString(STR_BASE_SMALL, LanguageSelection.English), ErrorStack)
                    End If
                Next
                'Validate Water Heater
                For Each eqpTemp As BaseEquipment In Me.mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters
                    If TypeOf eqpTemp Is IValidateEquipment Then
                        Dim eqAccess As IValidateEquipment = CType(eqpTemp, IValidateEquipment)
                        ErrorStack = eqAccess.ValidateEquipment(ResourcesUtil.GetString(STR_BASE_SMALL, LanguageSelection.English), ErrorStack)
                    End If
                Next
            End If

            ' The proposed room goes through the same five collections, labelled with the proposed
            ' resource string, and is likewise skipped when Nothing.
            If Not Me.mobjBoilerRoomProject.ProposedBoilerroom Is Nothing Then
                'Validate Boilers
                For Each eqpTemp As BaseEquipment In Me.mobjBoilerRoomProject.ProposedBoilerroom.Boilers
                    If TypeOf eqpTemp Is IValidateEquipment Then
                        Dim eqAccess As IValidateEquipment = CType(eqpTemp, IValidateEquipment)
                        ErrorStack = eqAccess.ValidateEquipment(ResourcesUtil.GetString(STR_PROPOSED_SMALL, LanguageSelection.English), ErrorStack)
                    End If
                Next
                'Validate Blowdowns
                For Each eqpTemp As BaseEquipment In Me.mobjBoilerRoomProject.ProposedBoilerroom.Blowdowns
                    If TypeOf eqpTemp Is IValidateEquipment Then
                        Dim eqAccess As IValidateEquipment = CType(eqpTemp, IValidateEquipment)
                        ErrorStack = eqAccess.ValidateEquipment(ResourcesUtil.GetString(STR_PROPOSED_SMALL, LanguageSelection.English), ErrorStack)
                    End If
                Next
                'Validate Economizer
                For Each eqpTemp As BaseEquipment In Me.mobjBoilerRoomProject.ProposedBoilerroom.Economizers
                    If TypeOf eqpTemp Is IValidateEquipment Then
                        Dim eqAccess As IValidateEquipment = CType(eqpTemp, IValidateEquipment)
                        ErrorStack = eqAccess.ValidateEquipment(ResourcesUtil.GetString(STR_PROPOSED_SMALL, LanguageSelection.English), ErrorStack)
                    End If
                Next
                'Validate Flash Condenser
                For Each eqpTemp As BaseEquipment In Me.mobjBoilerRoomProject.ProposedBoilerroom.FlashCondensers
                    If TypeOf eqpTemp Is IValidateEquipment Then
                        Dim eqAccess As IValidateEquipment = CType(eqpTemp, IValidateEquipment)
                        ErrorStack = eqAccess.ValidateEquipment(ResourcesUtil.GetString(STR_PROPOSED_SMALL, LanguageSelection.English), ErrorStack)
                    End If
                Next
                'Validate Water Heater
                For Each eqpTemp As BaseEquipment In Me.mobjBoilerRoomProject.ProposedBoilerroom.WaterHeaters
                    If TypeOf eqpTemp Is IValidateEquipment Then
                        Dim eqAccess As IValidateEquipment = CType(eqpTemp, IValidateEquipment)
                        ErrorStack = eqAccess.ValidateEquipment(ResourcesUtil.GetString(STR_PROPOSED_SMALL, LanguageSelection.English), ErrorStack)
                    End If
                Next
            End If

            ' Only a stack created by this call is logged, so a caller passing its own stack
            ' avoids double-logging.
            If blnCreateLog Then Me._MainController.AddErrorLog(ErrorStack)

            Return ErrorStack
        End Function
#End Region

        ''' <summary>
        ''' Sends the main controller's error log a stack holding one ValidationItem that carries
        ''' only the equipment name and BaseEquipmentType.NONE. How that entry is treated is decided
        ''' by AddErrorLog.
        ''' </summary>
        Private Sub RemoveErrorLog(ByVal EquipmentName As String)
            Dim msgError As New Stack(Of ValidationItem)
            msgError.Push(New ValidationItem(EquipmentName, BaseEquipmentType.NONE))
            Me._MainController.AddErrorLog(msgError)
        End Sub
#Region "Update Forms With List Changes"
        ''' <summary>
        ''' Resets the project cache, then updates the boiler-related lists on each open form that
        ''' has a BoilerForm, except the form named IgnoreName. The dispatch goes by EquipmentType
        ''' to the UpdateBoilerList overload for boiler, blowdown, deaerator or economizer forms.
        ''' Forms of any other type are passed over.
        ''' </summary>
        Private Sub BoilerListChanged(ByVal IsProposedCase As Boolean, Optional ByVal IgnoreName As String = "")
            'Reset the cache so that new instances of any boiler will be created the next time the project starts
            Me.mobjBoilerRoomProject.ResetCache()
            For Each objEquipmentform As Equipmentform In Me.marrForms.Values
                Dim objEquipmentflitched As Equipmentform = CType(objEquipmentform, Equipmentform)
                If Not objEquipmentflitched.BoilerForm Is Nothing Then
                    ' The match is on the form's Name, so the form that started the change can be
                    ' left out of its own refresh.
                    If Not objEquipmentflitched.Form.Name.Equals(IgnoreName) Then
                        Select Case objEquipmentflitched.EquipmentType
                            Case BaseEquipmentType.BOILER
                                Me.UpdateBoilerList(CType(objEquipmentflitched.BoilerForm, frmBoiler), IsProposedCase)
                            Case BaseEquipmentType.BLOWDOWN
                                Me.UpdateBoilerList(CType(objEquipmentflitched.BoilerForm, frmBlowdown), IsProposedCase)
                            Case BaseEquipmentType.DEAERATOR
                                Me.UpdateBoilerList(CType(objEquipmentflitched.BoilerForm, frmDeaerator), IsProposedCase)
                            Case BaseEquipmentType.ECONOMIZER
                                Me.UpdateBoilerList(CType(objEquipmentflitched.BoilerForm, frmEconomizer), IsProposedCase)
                        End Select
                    End If
                End If
            Next
        End Sub

        'Economizer
        Private Sub UpdateBoilerList(ByVal frm As frmEconomizer, ByVal IsProposed As Boolean)
            ' Rebuilds one case's connector lists: AllItems from the NoEconomizer name filter and
            ' CheckedItems from the EconomizerName filter for this form's name. IsLoading stays
            ' True while the lists are replaced and is set back to False before the case-specific
            ' refresh, which therefore runs with loading off.
            If IsProposed = False Then
                'Set loading parameter
                frm.IsLoading = True

                'Set Base Profile
                frm.BaseConnectors.AllItems.Clear()
                ' AllItems is cleared and then replaced with a freshly generated list. The final
                ' False or True argument selects the base or proposed boiler room.
                frm.BaseConnectors.AllItems = GenerateEconomizerConnectorNameList(enumNameFilterType.NoEconomizer, frm.Name, False)

                frm.BaseConnectors.CheckedItems = GenerateEconomizerConnectorNameList(enumNameFilterType.EconomizerName, frm.Name, False)

                'Set loading parameter
                frm.IsLoading = False

                'refresh the form
                frm.RefreshBase()
            Else
                'Set loading parameter
                frm.IsLoading = True

                'Set Base Profile
                frm.ProposedConnectors.AllItems.Clear()
                frm.ProposedConnectors.AllItems = GenerateEconomizerConnectorNameList(enumNameFilterType.NoEconomizer, frm.Name, True)


                'Set Proposed Profile
                frm.ProposedConnectors.CheckedItems = GenerateEconomizerConnectorNameList(enumNameFilterType.EconomizerName, frm.Name, True)


                'Set loading parameter
                frm.IsLoading = False

                'refresh the form
                frm.RefreshProposed()

            End If
        End Sub
        'Deaerator
        Private Sub UpdateBoilerList(ByVal frm As frmDeaerator, ByVal IsProposed As Boolean) Implements IDeaeratorFormController.UpdateBoilerList
            ' Sets three boiler lists for one case: all boilers, the boilers checked for this
            ' deaerator (DeaeratorName filter), and the disabled ones (DisabledDeaerator filter),
            ' each keyed by the form's name. In the base case AllItems is the unfiltered NameList.
            ' In the proposed case it uses the NoDeaerator filter.
            If IsProposed = False Then
                'Set loading parameter
                frm.IsLoading = True

                'Set Base Profile - Boilers
                frm.BaseBoilers.AllItems.Clear()
                frm.BaseBoilers.AllItems = Me.mobjBoilerRoomProject.BaseBoilerroom.Boilers.NameList()
                frm.BaseBoilers.CheckedItems = Me.mobjBoilerRoomProject.BaseBoilerroom.Boilers.NameList(enumNameFilterType.DeaeratorName, frm.Name)
                frm.BaseBoilers.DisabledItems = Me.mobjBoilerRoomProject.BaseBoilerroom.Boilers.NameList(enumNameFilterType.DisabledDeaerator, frm.Name)

                'Set loading parameter
                frm.IsLoading = False

                'refresh the form
                frm.RefreshBase()
            Else
                'Set loading parameter
                frm.IsLoading = True

                'Set Proposed Profile - Generators/Water Heaters
                frm.ProposedBoilers.AllItems.Clear()
                ' The proposed AllItems is filtered with NoDeaerator and this form's name, unlike
                ' the unfiltered base list.
                frm.ProposedBoilers.AllItems = Me.mobjBoilerRoomProject.ProposedBoilerroom.Boilers.NameList(enumNameFilterType.NoDeaerator, frm.Name)
                frm.ProposedBoilers.CheckedItems = Me.mobjBoilerRoomProject.ProposedBoilerroom.Boilers.NameList(enumNameFilterType.DeaeratorName, frm.Name)
                frm.ProposedBoilers.DisabledItems = Me.mobjBoilerRoomProject.ProposedBoilerroom.Boilers.NameList(enumNameFilterType.DisabledDeaerator, frm.Name)

                'Set loading parameter
                frm.IsLoading = False

                'refresh the form
                frm.RefreshProposed()

            End If
        End Sub
        'Blowdown
        Private Sub UpdateBoilerList(ByVal frm As frmBlowdown, ByVal IsProposed As Boolean)
            ' Fills the same three lists as the deaerator version, but uses the blowdown filters.
            ' DisabledItems is assigned before CheckedItems, and both cases take every boiler name
            ' for AllItems.
            If IsProposed = False Then
                'Set loading parameter
                frm.IsLoading = True


                'Set Base Profile - Boilers
                frm.BaseBoilers.AllItems.Clear()
                frm.BaseBoilers.AllItems = Me.mobjBoilerRoomProject.BaseBoilerroom.Boilers.NameList()
                frm.BaseBoilers.DisabledItems = Me.mobjBoilerRoomProject.BaseBoilerroom.Boilers.NameList(enumNameFilterType.DisabledBlowdown, frm.Name)
                frm.BaseBoilers.CheckedItems = Me.mobjBoilerRoomProject.BaseBoilerroom.Boilers.NameList(enumNameFilterType.BlowdownName, frm.Name)

                'Set loading parameter
                frm.IsLoading = False

                'refresh the form
                frm.RefreshBase()
            Else
                'Set loading parameter
                frm.IsLoading = True

                'Set Proposed Profile - Generators/Water Heaters
                frm.ProposedBoilers.AllItems.Clear()
                frm.ProposedBoilers.AllItems = Me.mobjBoilerRoomProject.ProposedBoilerroom.Boilers.NameList()
                frm.ProposedBoilers.DisabledItems = Me.mobjBoilerRoomProject.ProposedBoilerroom.Boilers.NameList(enumNameFilterType.DisabledBlowdown, frm.Name)
                frm.ProposedBoilers.CheckedItems = Me.mobjBoilerRoomProject.ProposedBoilerroom.Boilers.NameList(enumNameFilterType.BlowdownName, frm.Name)

                'Set loading parameter
                frm.IsLoading = False

                'refresh the form
                frm.RefreshProposed()

            End If
        End Sub
        'Boiler
        Private Sub UpdateBoilerList(ByVal frm As frmBoiler, ByVal IsProposed As Boolean)
            ' Does not touch any lists. Unless this form belongs to the project's primary boiler,
            ' it clears IsSpecialCase on the equipment object for the chosen case. Nothing happens
            ' when that object is Nothing.
            If IsProposed Then
                If Not frm.Name.Equals(Me.mobjBoilerRoomProject.PrimaryBoilerName) Then
                    If Not frm.Proposed Is Nothing Then
                        frm.Proposed.IsSpecialCase = False
                    End If
                End If
            Else
                If Not frm.Name.Equals(Me.mobjBoilerRoomProject.PrimaryBoilerName) Then
                    If Not frm.Base Is Nothing Then
                        frm.Base.IsSpecialCase = False
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Refreshes the boiler lists on every open deaerator form for one case. Unlike
        ''' BoilerListChanged, it neither resets the project cache nor skips any form.
        ''' </summary>
        Private Sub DeaeratorBoilerListChange(ByVal IsProposed As Boolean)
            For Each objEquipmentform As Equipmentform In Me.marrForms.Values
                Dim objEquipmentflitched As Equipmentform = CType(objEquipmentform, Equipmentform)
                If Not objEquipmentflitched.BoilerForm Is Nothing Then
                    If objEquipmentflitched.EquipmentType = BaseEquipmentType.DEAERATOR Then
                        Dim deaeratorForm As frmDeaerator = CType(objEquipmentflitched.BoilerForm, frmDeaerator)
                        Me.UpdateBoilerList(CType(deaeratorForm, frmDeaerator), IsProposed)
                    End If
                End If
            Next
        End Sub

        ''' <summary>
        ''' Resets the project cache, then reacts by form type: boiler forms just refresh, while
        ''' flash condenser and blowdown forms first get new deaerator name lists. The other
        ''' equipment types are left alone.
        ''' </summary>
        Private Sub DeaeratorListChanged(ByVal IsProposed As Boolean)
            'Reset the cache so that new instances of any boiler will be created the next time the project starts
            Me.mobjBoilerRoomProject.ResetCache()
            For Each objEquipmentform As Equipmentform In Me.marrForms.Values
                Dim objEquipmentflitched As Equipmentform = CType(objEquipmentform, Equipmentform)
                If Not objEquipmentflitched.BoilerForm Is Nothing Then
                    Select Case objEquipmentflitched.EquipmentType
                        Case BaseEquipmentType.BOILER
                            objEquipmentflitched.BoilerForm.RefreshForm()
                        Case BaseEquipmentType.FLASHCONDENSER
                            ' IsLoading is raised around the list assignment and cleared before
                            ' RefreshForm, so the refresh runs with loading off.
                            objEquipmentflitched.BoilerForm.IsLoading = True
                            Me.UpdateDeaeratorList(CType(objEquipmentflitched.BoilerForm, GalviNor.Integration.Framework.Boiler_Room.FlashCondenser_System.frmFlashCondenser), IsProposed)
                            objEquipmentflitched.BoilerForm.IsLoading = False
                            objEquipmentflitched.BoilerForm.RefreshForm()
                        Case BaseEquipmentType.BLOWDOWN
                            objEquipmentflitched.BoilerForm.IsLoading = True
                            Me.UpdateDeaeratorList(CType(objEquipmentflitched.BoilerForm, GalviNor.Integration.Framework.Boiler_Room.Blowdown_System.frmBlowdown), IsProposed)
                            objEquipmentflitched.BoilerForm.IsLoading = False
                            objEquipmentflitched.BoilerForm.RefreshForm()
                    End Select
                End If
            Next
        End Sub
        ''' <summary>
        ''' Replaces only the requested case's deaerator name list with every deaerator name in that
        ''' boiler room. The other case's list keeps its previous contents.
        ''' </summary>
        Private Sub UpdateDeaeratorList(ByVal frm As frmBlowdown, ByVal IsProposed As Boolean)
            If IsProposed = False Then
                frm.BaseDeaeratorNames = Me.mobjBoilerRoomProject.BaseBoilerroom.Deaerators.NameList()
            Else
                frm.ProposedDeaeratorNames = Me.mobjBoilerRoomProject.ProposedBoilerroom.Deaerators.NameList()
            End If
        End Sub
        ''' <summary>
        ''' Does the same for flash condenser forms: it fills only the chosen case's deaerator name
        ''' list from that boiler room's deaerators.
        ''' </summary>
        Private Sub UpdateDeaeratorList(ByVal frm As frmFlashCondenser, ByVal IsProposed As Boolean)
            If IsProposed = False Then
                frm.BaseDeaeratorNames = Me.mobjBoilerRoomProject.BaseBoilerroom.Deaerators.NameList()
            Else
                frm.ProposedDeaeratorNames = Me.mobjBoilerRoomProject.ProposedBoilerroom.Deaerators.NameList()
            End If
        End Sub
#End Region

#End Region

    End Class
End Namespace
#End Region
