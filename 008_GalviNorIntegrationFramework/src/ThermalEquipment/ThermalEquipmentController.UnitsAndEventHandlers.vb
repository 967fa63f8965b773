' This partial controller class resolves starting temperatures of furnace streams for the furnace
' tunnel interface, forwards unit choices to mobjUnitManager, and handles events from the
' equipment child forms. Most handlers pick the base or proposed model from an IsProposed flag,
' write the changed equipment into mobjModelBase or mobjModelProposed, and then recalculate,
' verify or refresh. Open forms are reached through marrForms, which is keyed by equipment name,
' and each form is cast to its concrete type once its EquipmentType has been checked. The
' economizer link handlers rewrite the EconomizerName and NextEconomizer links on the model
' objects first, and only then rebuild the checklists and views of every open economizer form.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.Boiler_Room
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace
Imports GalviNor.Integration.Framework.ThermalEquipment.Indirect_Furnace
Imports GalviNor.Integration.Framework.ThermalEquipment.Direct_Dryer
Imports GalviNor.Integration.Framework.ThermalEquipment.Indirect_Dryer
Imports GalviNor.Integration.Framework.ThermalEquipment.Economizer
Imports GalviNor.Units
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util.UtilModule
Namespace ThermalEquipment
    Partial Public Class ThermalEquipmentController
        Inherits AComplexUtilityController

        Implements IHRToFurnaceTunnel

        ''' <summary>
        ''' The equipment name is taken from the stream name, and the model is chosen by IsProposed.
        ''' Temperature.Null is returned when that equipment is missing or is not an IDirectFurnace.
        ''' The stream kind comes only from the name's suffix.
        ''' </summary>
        Private Function GetStreamInitialTemperature(ByVal Name As String, ByVal IsProposed As Boolean) As Temperature Implements IHRToFurnaceTunnel.GetStreamInitialTemperature

            Dim mstrEquipmentName As String = ExtractEquipmentNameFromStreamName(Name)
            Dim baseEquipmentBase As IEquipment = Nothing
            Dim objEquip As IDirectFurnace = Nothing
            If (IsProposed) Then
                baseEquipmentBase = mobjModelProposed.GetEquipment(mstrEquipmentName)
            Else : baseEquipmentBase = mobjModelBase.GetEquipment(mstrEquipmentName)
            End If
            If baseEquipmentBase Is Nothing Then Return Temperature.Null
            If TypeOf baseEquipmentBase Is IDirectFurnace Then
                objEquip = DirectCast(baseEquipmentBase, IDirectFurnace)
            Else : Return Temperature.Null
            End If

            ' Suffixes are compared with resource strings in the current language, so a stream
            ' name built in another language matches no branch and ends at Temperature.Null.
            If Name.EndsWith(ResourcesUtil.GetString(STR_STREAM_OTHER_AIR, LanguageSelection.Current)) Then
                Return objEquip.AirInjectionTemperature.Clone
            ElseIf Name.EndsWith(ResourcesUtil.GetString(STR_STREAM_COMBUSTION_AIR, LanguageSelection.Current)) Then
                ' Only the first burner's oxidizer temperature is used, so a fossil-fuel furnace
                ' needs at least one burner. A furnace that is not using fossil fuels has no
                ' combustion-air temperature here.
                If objEquip.IsUsingFossilFuels Then
                    Return objEquip.Burners(0).OxidizerTemperature.Clone
                Else : Return Temperature.Null
                End If
            ElseIf Name.EndsWith(ResourcesUtil.GetString(STR_STREAM_LOAD, LanguageSelection.Current)) Then
                ' For the load stream, the starting temperature is the furnace's own inlet
                ' temperature.
                Return objEquip.TemperatureIn.Clone
            End If

            ' A recognised furnace whose stream name matches none of the three suffixes also
            ' yields Null.
            Return Temperature.Null

        End Function

        ''' <summary>
        ''' Each open direct furnace form reloads its fuel list. Forms of every other equipment type
        ''' are passed over.
        ''' </summary>
        Private Sub MainController_GeneralInformationChanged()
            For Each elem As Equipmentform In marrForms.Values
                Dim objDirectFurnaceForm As frmDirectFurnace
                If (elem.EquipmentType = BaseEquipmentType.DIRECTFURNANCE) Then
                    objDirectFurnaceForm = DirectCast(elem.BoilerForm, frmDirectFurnace)
                    objDirectFurnaceForm.ReloadFuels()
                End If
            Next
        End Sub

        ''' <summary>
        ''' Returns True as soon as either the base room or the proposed room holds any equipment. A
        ''' model or room that is Nothing counts as empty, so with no models loaded the result is
        ''' False.
        ''' </summary>
        Function ContainAtLeastOneThermalEquipment() As Boolean
            If Me.mobjModelBase IsNot Nothing Then
                If Me.mobjModelBase.Room IsNot Nothing Then
                    If Me.mobjModelBase.Room.Equipments.Count > 0 Then Return True
                End If
            End If
            If Me.mobjModelProposed IsNot Nothing Then
                If Me.mobjModelProposed.Room IsNot Nothing Then
                    If Me.mobjModelProposed.Room.Equipments.Count > 0 Then Return True
                End If
            End If
            Return False
        End Function

        ''' <summary>
        ''' Builds the thermal equipment results through AddThermalEquipmentResults, passing False.
        ''' </summary>
        Private Sub ShowResultsSummary_Click(ByVal sender As Object, ByVal e As System.EventArgs)
            AddThermalEquipmentResults(False)

        End Sub

        ''' <summary>
        ''' The unit accessors store and read units in mobjUnitManager under a key made of the
        ''' equipment type and the field enum, so a unit set for one type never answers a lookup for
        ''' another.
        ''' </summary>
        Function GetDirectFurnaceUnits(ByVal Field As enumDirectFurnace) As AMeasure.Unit
            Return mobjUnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Field)
        End Function

        Sub SetDirectFurnaceUnits(ByVal Field As enumDirectFurnace, ByVal Value As AMeasure.Unit)
            mobjUnitManager.SetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Field, Value)
        End Sub

        Function GetThermalEquipmentResultsUnits(ByVal Field As enumThermalEquipmentResults) As AMeasure.Unit
            Return mobjUnitManager.GetUnitFor(BaseEquipmentType.THERMAL_EQUIPMENT, Field)
        End Function

        Sub SetThermalEquipmentResultsUnits(ByVal Field As enumThermalEquipmentResults, ByVal Value As AMeasure.Unit)
            mobjUnitManager.SetUnitFor(BaseEquipmentType.THERMAL_EQUIPMENT, Field, Value)
        End Sub

        Function GetDirectDryerUnits(ByVal Field As Direct_Dryer.enumDirectDryer) As AMeasure.Unit
            Return Nothing
        End Function

        Sub SetDirectDryerUnits(ByVal Field As Direct_Dryer.enumDirectDryer, ByVal Value As AMeasure.Unit)
            mobjUnitManager.SetUnitFor(BaseEquipmentType.DIRECTDRYER, Field, Value)
        End Sub

        Function GetIndirectDryerUnits(ByVal Field As Indirect_Dryer.enumIndirectDryer) As AMeasure.Unit
            Return Nothing
        End Function

        Sub SetIndirecDryerUnits(ByVal Field As Indirect_Dryer.enumIndirectDryer, ByVal Value As AMeasure.Unit)
            mobjUnitManager.SetUnitFor(BaseEquipmentType.INDIRECTDRYER, Field, Value)
        End Sub

        Function GetIndirectFurnaceUnits(ByVal Field As Indirect_Furnace.enumIndirectFurnace) As AMeasure.Unit
            Return Nothing
        End Function
        Sub SetIndirectFurnaceUnits(ByVal Field As Indirect_Furnace.enumIndirectFurnace, ByVal Value As AMeasure.Unit)
            mobjUnitManager.SetUnitFor(BaseEquipmentType.INDIRECTFURNACE, Field, Value)
        End Sub

        ''' <summary>
        ''' An Index of -1 means the form has nothing to commit. Otherwise the economizer replaces
        ''' its copy in the chosen model, and the main controller refreshes which BOILER equipment
        ''' is disabled.
        ''' </summary>
        Private Sub Economizer_UpdateObject(ByVal sender As Object, ByVal e As UpdateEquipmentArg(Of FurnaceEconomizer))

            If e.Index > -1 Then
                If e.IsProposed Then
                    mobjModelProposed.UpdateEquipment(e.Value)
                Else
                    mobjModelBase.UpdateEquipment(e.Value)
                End If
                MainController.RefreshDisabledEquipment(BaseEquipmentType.BOILER)
            End If
        End Sub

        ''' <summary>
        ''' Relinks direct furnaces to the economizer named in e.EquipmentName. The first pass
        ''' unlinks every furnace that points to it, the second links the furnaces in NamesList, and
        ''' the last rebuilds every economizer form's furnace checklist on the same side. Example:
        ''' if F1 and F2 point to E1 and NamesList is {F2, F3}, F1 ends up unlinked while F2 and F3
        ''' point to E1.
        ''' </summary>
        Private Sub EconomizerChildForm_FurnaceLinkUpdated(ByVal sender As Object, ByVal e As LinkUpdatedArg)
            ' Nothing is relinked or refreshed while the controller is closing.
            If IsClosing Then Exit Sub
            Dim objDirectFurnace As IDirectFurnace
            Dim objEconomizerForm As frmEconomizer
            Dim listFurnaces As IList(Of BaseEquipment)
            If e.IsProposed Then
                listFurnaces = Me.mobjModelProposed.Equipments.Filter(AddressOf DirectFurnace.IsFilter)
            Else
                listFurnaces = Me.mobjModelBase.Equipments.Filter(AddressOf DirectFurnace.IsFilter)
            End If
            ' Clearing every existing link before applying NamesList is what lets a furnace left
            ' out of the new list lose its link.
            For Each objDirectFurnace In listFurnaces
                If objDirectFurnace.EconomizerName.Equals(e.EquipmentName) Then
                    objDirectFurnace.EconomizerName = ""

                End If
            Next
            If (e.NamesList IsNot Nothing) Then
                For Each elem As String In e.NamesList
                    ' The lookup runs only over the filtered direct furnaces, so a name in
                    ' NamesList that is not a direct furnace on this side is ignored.
                    objDirectFurnace = CollectionSearching.Find(Of BaseEquipment)(listFurnaces, elem)
                    If objDirectFurnace IsNot Nothing Then
                        objDirectFurnace.EconomizerName = e.EquipmentName
                        ' Only furnaces that have an open form are redrawn, and only on the side
                        ' the event came from.
                        If marrForms.ContainsKey(elem) Then
                            If e.IsProposed Then
                                DirectCast(marrForms(elem).form, frmDirectFurnace).RefreshProposed()
                            Else
                                DirectCast(marrForms(elem).form, frmDirectFurnace).RefreshBase()
                            End If

                        End If
                    End If
                Next
            End If
            ' Every open economizer form is rebuilt, not just the one that changed, because
            ' linking a furnace to one economizer changes which furnaces the others can offer.
            For Each elem As Equipmentform In marrForms.Values
                If elem.EquipmentType = BaseEquipmentType.FURNACEECONOMIZER Then
                    objEconomizerForm = DirectCast(elem.BoilerForm, frmEconomizer)
                    Dim vFurnaces As IList(Of BaseEquipment)
                    Dim chkControl As CustomControl.CheckableEquipments
                    If e.IsProposed Then
                        vFurnaces = Me.mobjModelProposed.Equipments.Filter(AddressOf DirectFurnace.IsFilter)
                        chkControl = objEconomizerForm.ProposedFurnaces
                    Else
                        vFurnaces = Me.mobjModelBase.Equipments.Filter(AddressOf DirectFurnace.IsFilter)
                        chkControl = objEconomizerForm.BaseFurnaces
                    End If
                    ' AllItems is cleared before it is reassigned. Both lists are then recomputed
                    ' from the model with the NoEconomizer and EconomizerName filters, keyed on
                    ' the form's Name.
                    chkControl.AllItems.Clear()
                    chkControl.AllItems = DirectFurnace.NameList(vFurnaces, enumNameFilterType.NoEconomizer, objEconomizerForm.Name)
                    chkControl.CheckedItems = DirectFurnace.NameList(vFurnaces, enumNameFilterType.EconomizerName, objEconomizerForm.Name)
                End If
            Next

        End Sub

        ''' <summary>
        ''' A missing name is filled in from e.Equipment, and a missing equipment is looked up by
        ''' name in the base model. If there is still no name, every economizer form reloads its
        ''' base side. Otherwise only the matching open economizer form gets its Base replaced or
        ''' cleared.
        ''' </summary>
        Private Sub EconomizerChildForm_BaseEquipmentChanged(ByVal sender As Object, ByVal e As Model.EquipmentChangedEventArgs)
            Dim ecoForm As New Equipmentform
            Dim EquipmentName As String = e.EquipmentName
            If IsNullOrEmptyString(EquipmentName) And e.Equipment IsNot Nothing Then
                EquipmentName = e.Equipment.Name
            End If
            If e.Equipment Is Nothing And Not IsNullOrEmptyString(EquipmentName) Then
                ' If the base model has no equipment of that name, e.Equipment stays Nothing, and
                ' only a Removed change can still affect the form.
                e.Equipment = mobjModelBase.GetEquipment(EquipmentName)
            End If

            If IsNullOrEmptyString(EquipmentName) Then
                For Each elem As Equipmentform In marrForms.Values
                    If TypeOf elem.BoilerForm Is frmEconomizer Then
                        elem.BoilerForm.ReloadObject(False)
                    End If
                Next
                Exit Sub
            End If

            If marrForms.ContainsKey(EquipmentName) Then
                ecoForm = DirectCast(marrForms.Item(EquipmentName), Equipmentform)
                If ecoForm.EquipmentType = BaseEquipmentType.FURNACEECONOMIZER Then
                    Dim boilerForm As frmEconomizer = DirectCast(ecoForm.BoilerForm, frmEconomizer)
                    If e.Equipment IsNot Nothing Then
                        ' Added, Renamed and Updated all reduce to replacing the form's base
                        ' object with the current model object.
                        If (e.Change = Model.EquipmentChanged.Added Or e.Change = Model.EquipmentChanged.Renamed Or e.Change = Model.EquipmentChanged.Updated) Then
                            boilerForm.Base = DirectCast(e.Equipment, FurnaceEconomizer)
                        End If
                    End If
                    ' Removed is checked apart from the e.Equipment test, so the base side is
                    ' cleared even when the event still carries the removed object.
                    If e.Change = Model.EquipmentChanged.Removed Then
                        boilerForm.Base = Nothing

                    End If
                End If
            End If

        End Sub

        ''' <summary>
        ''' Mirrors the base handler but reads from mobjModelProposed, reloads forms with True and
        ''' sets or clears the Proposed side.
        ''' </summary>
        Private Sub EconomizerChildForm_ProposedEquipmentchanged(ByVal sender As Object, ByVal e As Model.EquipmentChangedEventArgs)
            Dim ecoForm As New Equipmentform
            Dim EquipmentName As String = e.EquipmentName
            If IsNullOrEmptyString(EquipmentName) And e.Equipment IsNot Nothing Then
                EquipmentName = e.Equipment.Name
            End If

            If e.Equipment Is Nothing And Not IsNullOrEmptyString(EquipmentName) Then
                e.Equipment = mobjModelProposed.GetEquipment(EquipmentName)
            End If
            If IsNullOrEmptyString(EquipmentName) Then
                For Each elem As Equipmentform In marrForms.Values
                    If TypeOf elem.BoilerForm Is frmEconomizer Then elem.BoilerForm.ReloadObject(True)
                Next
                Exit Sub
            End If
            If marrForms.ContainsKey(EquipmentName) Then
                ecoForm = DirectCast(marrForms.Item(EquipmentName), Equipmentform)
                If ecoForm.EquipmentType = BaseEquipmentType.FURNACEECONOMIZER Then
                    Dim boilerForm As frmEconomizer = DirectCast(ecoForm.BoilerForm, frmEconomizer)

                    If e.Equipment IsNot Nothing Then
                        If (e.Change = Model.EquipmentChanged.Added Or e.Change = Model.EquipmentChanged.Renamed Or e.Change = Model.EquipmentChanged.Updated) Then
                            boilerForm.Proposed = DirectCast(e.Equipment, FurnaceEconomizer)
                        End If
                    End If
                    If e.Change = Model.EquipmentChanged.Removed Then
                        boilerForm.Proposed = Nothing
                    End If
                End If
            End If
        End Sub

#Region "Link updated"
        ''' <summary>
        ''' The economizers named in NamesList become those whose NextEconomizer is e.EquipmentName.
        ''' Example: with A pointing to X, e.EquipmentName X and NamesList {B}, A is cleared, B is
        ''' set to X, and any other economizer keeps its link. Every economizer then goes back to
        ''' its open form, and the remaining forms update their lists.
        ''' </summary>
        Private Sub EconomizerChildForm_EconomizerLinkUpdated(ByVal sender As Object, ByVal e As LinkUpdatedArg)
            If IsClosing Then Exit Sub
            Dim FurEconomizer As IFurnaceEconomizer
            Dim boilerForm As frmEconomizer
            Dim listFurnaceEco As List(Of BaseEquipment)
            If e.IsProposed Then
                listFurnaceEco = Me.mobjModelProposed.Equipments.Filter(AddressOf FurnaceEconomizer.IsFilter)
            Else
                listFurnaceEco = Me.mobjModelBase.Equipments.Filter(AddressOf FurnaceEconomizer.IsFilter)
            End If

            ' NamesList must not be Nothing here, because Contains is called on it for every
            ' economizer on the side.
            For Each FurEconomizer In listFurnaceEco
                ' The clear comes before the set, so an economizer that is still in NamesList ends
                ' up linked again and not left empty.
                If FurEconomizer.NextEconomizer.Equals(e.EquipmentName) Then
                    FurEconomizer.NextEconomizer = ""
                End If

                If e.NamesList.Contains(FurEconomizer.Name) Then
                    FurEconomizer.NextEconomizer = e.EquipmentName
                End If

                If marrForms.ContainsKey(FurEconomizer.Name) Then
                    boilerForm = DirectCast(DirectCast(marrForms(FurEconomizer.Name), Equipmentform).BoilerForm, frmEconomizer)
                    If e.IsProposed Then
                        ' The form receives a new FurnaceEconomizer built from the model object
                        ' with True and not the model object itself, and then redraws the proposed
                        ' side.
                        boilerForm.Proposed = New FurnaceEconomizer(FurEconomizer, True)
                        boilerForm.RefreshProposed()
                    Else
                        boilerForm.Base = New FurnaceEconomizer(FurEconomizer, True)
                        boilerForm.RefreshBase()
                    End If
                End If
            Next
            ' After the links change, the other economizer forms rebuild their furnace and
            ' economizer choices.
            EconomizerListChanged(e.IsProposed)
        End Sub
        ''' <summary>
        ''' For each economizer form that has an object on the chosen side, the furnace list and the
        ''' economizer list are rebuilt and that side is redrawn. The form whose object is named
        ''' EconomizerName is skipped, and so are forms with no BoilerForm or with nothing loaded on
        ''' that side.
        ''' </summary>
        Private Sub EconomizerListChanged(ByVal IsProposed As Boolean, Optional ByVal EconomizerName As String = "")
            Dim EconomizerForm As frmEconomizer = Nothing
            For Each element As Equipmentform In marrForms.Values
                If element.BoilerForm IsNot Nothing Then
                    If element.EquipmentType = BaseEquipmentType.FURNACEECONOMIZER Then
                        If Not IsProposed Then
                            EconomizerForm = DirectCast(element.BoilerForm, frmEconomizer)
                            If EconomizerForm.Base IsNot Nothing AndAlso EconomizerForm.Base.Name <> EconomizerName Then
                                UpdateFurnaceList(DirectCast(element.BoilerForm, frmEconomizer), IsProposed)
                                UpdateEconomizerList(DirectCast(element.BoilerForm, frmEconomizer), IsProposed)
                                EconomizerForm.RefreshBase()
                            End If
                        Else
                            EconomizerForm = DirectCast(element.BoilerForm, frmEconomizer)
                            If EconomizerForm.Proposed IsNot Nothing AndAlso EconomizerForm.Proposed.Name <> EconomizerName Then
                                UpdateFurnaceList(DirectCast(element.BoilerForm, frmEconomizer), IsProposed)
                                UpdateEconomizerList(DirectCast(element.BoilerForm, frmEconomizer), IsProposed)
                                EconomizerForm.RefreshProposed()
                            End If
                        End If
                    End If
                End If
            Next

        End Sub

        ''' <summary>
        ''' Rebuilds only the furnace list of each economizer form that has an object on the chosen
        ''' side. The economizer lists and the views are left as they are.
        ''' </summary>
        Private Sub FurnaceListChanged(ByVal IsProposed As Boolean, Optional ByVal DirectFurnaceName As String = "")
            Dim EconomizerForm As frmEconomizer = Nothing
            For Each element As Equipmentform In marrForms.Values
                If element.EquipmentType = BaseEquipmentType.FURNACEECONOMIZER Then
                    If Not IsProposed Then
                        EconomizerForm = DirectCast(element.BoilerForm, frmEconomizer)
                        If EconomizerForm.Base IsNot Nothing Then
                            UpdateFurnaceList(EconomizerForm, False)
                        End If
                    Else
                        EconomizerForm = DirectCast(element.BoilerForm, frmEconomizer)
                        If EconomizerForm.Proposed IsNot Nothing Then
                            UpdateFurnaceList(EconomizerForm, True)
                        End If
                    End If
                End If
            Next

        End Sub
#End Region

#Region "Handling Direct Furnace"
        ''' <summary>
        ''' Clears the cache for the furnace's name before its copy in the model is replaced. It
        ''' then verifies the combustion air, load and other air streams for that side.
        ''' </summary>
        Private Sub DirectFurnace_UpdateObject(ByVal sender As Object, ByVal e As UpdateEquipmentArg(Of DirectFurnace))
            If e.Index > -1 Then
                ResetCache(e.Value.Name)
                If e.IsProposed Then
                    mobjModelProposed.UpdateEquipment(e.Value)
                Else
                    mobjModelBase.UpdateEquipment(e.Value)
                End If
                If Not e.Value Is Nothing Then
                    VerifyFurnaceCombustionAirStream(e.Value, e.IsProposed)
                    VerifyFurnaceLoadStream(e.Value, e.IsProposed)
                    VerifyFurnaceOtherAirstream(e.Value, e.IsProposed)
                End If
                ' The cached flag is compared with a fresh count of both rooms, and the main
                ' controller is told only when the answer flips. Example: the first equipment
                ' added to two empty rooms turns False into True and triggers one refresh, while
                ' later updates trigger none.
                If Not (mboolContainsAtLeastOneThermalEquipment = ContainAtLeastOneThermalEquipment()) Then
                    mboolContainsAtLeastOneThermalEquipment = ContainAtLeastOneThermalEquipment()
                    MainController.RefreshDisabledEquipment(BaseEquipmentType.THERMAL_EQUIPMENT)
                End If

            End If
        End Sub

#End Region

#Region "Direct Dryer"
        ''' <summary>
        ''' After the dryer is stored, the room on the same side is recalculated so its totals
        ''' include the change. That side's Room must therefore be set.
        ''' </summary>
        Private Sub DirectDryer_ObjectUpdated(ByVal sender As Object, ByVal e As UpdateEquipmentArg(Of Direct_Dryer.DirectDryer))
            If e.Index > -1 Then
                If e.IsProposed Then
                    mobjModelProposed.UpdateEquipment(e.Value)
                    mobjModelProposed.Room.CalculateRoom()
                Else
                    mobjModelBase.UpdateEquipment(e.Value)
                    mobjModelBase.Room.CalculateRoom()
                End If

            End If
        End Sub

#End Region

#Region "Indirect Dryer"
        ''' <summary>
        ''' Takes index, value and side as plain parameters and not as an event argument, but
        ''' follows the same store-then-recalculate order as the direct dryer.
        ''' </summary>
        Private Sub IndirectDryer_ObjectUpdated(ByVal Index As Integer, ByVal Value As Indirect_Dryer.IndirectDryer, ByVal IsProposed As Boolean)
            If Index > -1 Then
                If IsProposed Then
                    mobjModelProposed.UpdateEquipment(Value)
                    mobjModelProposed.Room.CalculateRoom()
                Else
                    mobjModelBase.UpdateEquipment(Value)
                    mobjModelBase.Room.CalculateRoom()
                End If

            End If
        End Sub
#End Region

#Region "Indirect Furnace"
        ''' <summary>
        ''' Stores the indirect furnace in the chosen model and then recalculates that side's room,
        ''' skipping an Index of -1.
        ''' </summary>
        Private Sub IndirectFurnace_ObjectUpdated(ByVal Index As Integer, ByVal Value As Indirect_Furnace.IndirectFurnace, ByVal IsProposed As Boolean)
            If Index > -1 Then
                If IsProposed Then
                    mobjModelProposed.UpdateEquipment(Value)
                    mobjModelProposed.Room.CalculateRoom()
                Else
                    mobjModelBase.UpdateEquipment(Value)
                    mobjModelBase.Room.CalculateRoom()
                End If

            End If
        End Sub
#End Region

        ''' <summary>
        ''' Validation items go to the main controller's error log, except while the controller is
        ''' closing.
        ''' </summary>
        Private Sub ThermalEquipmentController_ValidationError(ByVal sender As Object, ByVal e As ValidationArgs)
            If mboolIsClosing Then Exit Sub
            Me.MainController.AddErrorLog(e.Items)
        End Sub


#Region "Thermal equipment Results"
        ''' <summary>
        ''' Detaches the focus handler and this handler itself from a results form as it is
        ''' disposed, so this handler runs once per form. Senders that are not frmFurnaceResults are
        ''' left untouched.
        ''' </summary>
        Private Sub ThermalEquipmentController_Disposed(ByVal sender As Object, ByVal e As System.EventArgs)
            If TypeOf sender Is frmFurnaceResults Then
                With DirectCast(sender, frmFurnaceResults)
                    RemoveHandler .GotFocus, AddressOf ThermalEquipmentController_FormGotFocus
                    RemoveHandler .Disposed, AddressOf ThermalEquipmentController_Disposed

                End With
            End If
        End Sub
        ''' <summary>
        ''' The main controller is told which form is focused and whether it can print. The sender
        ''' must be both a Form and an IBoilerForm, or the casts throw.
        ''' </summary>
        Private Sub ThermalEquipmentController_FormGotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
            MainController.FocusFormChanged(DirectCast(sender, Form), DirectCast(sender, IBoilerForm).IsPrintable)
        End Sub


        Private Sub ThermalEquipmentController_StreamUpdated(ByVal StreamName As String, ByVal IsProposed As Boolean)

        End Sub
#End Region
    End Class
End Namespace
