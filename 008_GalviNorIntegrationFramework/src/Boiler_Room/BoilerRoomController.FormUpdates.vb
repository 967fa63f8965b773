' Keeps the boiler room's equipment and its open equipment forms in step with heat recovery
' streams and with each other, for the base and proposed cases separately. When a stream is
' removed, renamed or updated, OnHeatRecoveryStreamUpdated rewrites the stream names held by
' boilers, deaerators, economizers, flash condensers and blowdowns. It then resets the cached room
' hash and calls RefreshAllEquipments and RefreshResultsSummary. UpdateForm by name finds the
' equipment's type and passes it to a typed overload that loads it into its open form. Boiler
' forms updated through the IBoiler overload refresh at most once per stored room hash, tracked
' per case in a set of form names that StoreBoilerRoomHashcode clears whenever the hash changes.
Imports System.Collections.Generic
Imports System.Runtime.CompilerServices
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.Boiler_Room.Blowdown_System
Imports GalviNor.Integration.Framework.Boiler_Room.BoilerCombustion_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.Boiler_Room.Economizer_System
Imports GalviNor.Integration.Framework.Boiler_Room.FlashCondenser_System
Imports GalviNor.Integration.Framework.Boiler_Room.WaterHeater_System
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger.NTU
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger

Namespace Boiler_Room
Partial Public Class BoilerRoomController
    Inherits AUtilityController
    Implements IHRToBoilerTunnel
    Implements IDeaeratorFormController
    Implements IEconomizerFormController
    Implements IBoilerFormController
    Implements IWaterheaterFormController
    Implements IFlashCondenserFormController


    ''' <summary>
    ''' Name is the stream's previous name and Stream its current state, or Nothing when it was
    ''' removed. Removal clears each reference to Name, an unchanged name rebinds links from the
    ''' stream's exchanger list, and a rename replaces Name with Stream.Name. For example, renaming
    ''' "HR1" to "HR2" turns each boiler feed water, deaerator feed water, economizer, flash
    ''' condenser and blowdown reference of "HR1" into "HR2".
    ''' </summary>
    Public Overrides Sub OnHeatRecoveryStreamUpdated(Name As String, Stream As HeatExchange.Stream.HeatRecoveryStream, IsProposed As Boolean)
        ' Room(IsProposed) selects the base or proposed room; with no room there is nothing to
        ' relink, and no refresh happens either.
        Dim boilerroom As Boilerroom_System.Boilerroom = Me.Project.Room(IsProposed)
        If boilerroom Is Nothing Then
            Return
        End If
        If Stream Is Nothing Then
            For Each _boiler As Boiler_System.IBoiler In boilerroom.Boilers
                ' Boiler and deaerator FeedWaterName must not be Nothing, since the instance
                ' Equals call is made on it; the = comparisons used for stream names below treat
                ' Nothing like an empty string.
                If (_boiler.FeedWaterName.Equals(Name)) Then
                    _boiler.FeedWaterName = ""
                End If
            Next
            For Each _deaerator As Deaerator_System.IDeaerator In boilerroom.Deaerators
                If (_deaerator.FeedWaterName.Equals(Name)) Then
                    _deaerator.FeedWaterName = ""
                End If
            Next
            For Each _economizer As Economizer_System.IEconomizer In boilerroom.Economizers
                If (_economizer.StreamName = Name) Then
                    _economizer.StreamName = ""
                End If
            Next
            For Each _flash As FlashCondenser_System.IFlashCondenser In boilerroom.FlashCondensers
                If (_flash.StreamName = Name) Then
                    _flash.StreamName = ""
                End If
            Next
            ' A blowdown holds two stream links, one for its flash part and one for its liquid
            ' part, and each is matched and cleared on its own.
            For Each _blowdown As Blowdown_System.IBlowdown In boilerroom.Blowdowns
                If (_blowdown.BlowdownFlash.StreamName = Name) Then
                    _blowdown.BlowdownFlash.StreamName = ""
                End If
                If (_blowdown.BlowdownLiquid.StreamName = Name) Then
                    _blowdown.BlowdownLiquid.StreamName = ""
                End If
            Next
        Else
            ' Same name means the stream changed without a rename. Feed water links are left alone
            ' here. Economizer, flash condenser and blowdown links to the stream are first
            ' cleared, and the loop over Stream.Exchangers then writes the name back into each
            ' listed equipment that implements INTUEquipment, so links the stream no longer lists
            ' stay cleared.
            If (Name = Stream.Name) Then
                For Each _economizer As Economizer_System.IEconomizer In boilerroom.Economizers
                    If (_economizer.StreamName = Stream.Name) Then
                        _economizer.StreamName = ""
                    End If
                Next
                'update FlashCondenser that use this stream
                For Each _flash As FlashCondenser_System.IFlashCondenser In boilerroom.FlashCondensers
                    If (_flash.StreamName = Name) Then
                        _flash.StreamName = ""
                    End If
                Next
                'update blowdown
                For Each _blowdown As Blowdown_System.IBlowdown In boilerroom.Blowdowns
                    If (_blowdown.BlowdownFlash.StreamName = Name) Then
                        _blowdown.BlowdownFlash.StreamName = ""
                    End If
                    If (_blowdown.BlowdownLiquid.StreamName = Name) Then
                        _blowdown.BlowdownLiquid.StreamName = ""
                    End If
                Next
                'Check if some equipments use this stream and update their stream name
                Dim equip As BaseFramework.BaseEquipment = Nothing
                For Each exchanger As AHRExchanger In Stream.Exchangers
                    ' Only exchangers of type EquipmentExchanger name a piece of equipment; that
                    ' name is looked up in the same case, and equipment that is missing or not
                    ' INTUEquipment is skipped.
                    If TypeOf exchanger Is EquipmentExchanger Then
                        Dim eqEx As EquipmentExchanger = CType(exchanger, EquipmentExchanger)
                        equip = GetEquipment(eqEx.Name, IsProposed)
                        If (equip IsNot Nothing) Then
                            If TypeOf equip Is HeatExchange.HeatExchanger.NTU.INTUEquipment Then
                                CType(equip, INTUEquipment).StreamName = Stream.Name
                            End If
                        End If
                    End If
                Next exchanger
            Else
                ' Rename: each reference to the old name, feed water included, takes the new name,
                ' so the links survive the rename.
                For Each _boiler As Boiler_System.IBoiler In boilerroom.Boilers
                    If (_boiler.FeedWaterName.Equals(Name)) Then
                        _boiler.FeedWaterName = Stream.Name
                    End If
                Next
                For Each _deaerator As Deaerator_System.IDeaerator In boilerroom.Deaerators
                    If (_deaerator.FeedWaterName.Equals(Name)) Then
                        _deaerator.FeedWaterName = Stream.Name
                    End If
                Next
                For Each _economizer As Economizer_System.IEconomizer In boilerroom.Economizers
                    If (_economizer.StreamName = Name) Then
                        _economizer.StreamName = Stream.Name
                    End If
                Next
                For Each _flash As FlashCondenser_System.IFlashCondenser In boilerroom.FlashCondensers
                    If (_flash.StreamName = Name) Then
                        _flash.StreamName = Stream.Name
                    End If
                Next
                For Each _blowdown As Blowdown_System.IBlowdown In boilerroom.Blowdowns
                    If (_blowdown.BlowdownFlash.StreamName = Name) Then
                        _blowdown.BlowdownFlash.StreamName = Stream.Name
                    End If
                    If (_blowdown.BlowdownLiquid.StreamName = Name) Then
                        _blowdown.BlowdownLiquid.StreamName = Stream.Name
                    End If
                Next
            End If
        End If
        ' Resetting the hash to -1 makes the next boiler form update in this case clear the
        ' refreshed set, so each boiler form reloads on its next update after the relinking.
        ResetBoilerRoomHashcode(IsProposed)
        RefreshAllEquipments(IsProposed)
        RefreshResultsSummary()
    End Sub

    ''' <summary>
    ''' After this, StoreBoilerRoomHashcode treats any room hash other than -1 as a change; for
    ''' example, a room hash of 1234 differs from -1 and clears that case's refreshed set.
    ''' </summary>
    Private Sub ResetBoilerRoomHashcode(IsProposed As Boolean)
        If IsProposed Then
            mintProposedBoilerRoomHashCode = -1
        Else
            mintBaseBoilerRoomHashCode = -1
        End If
    End Sub

    ''' <summary>
    ''' NonSerialized, so after deserialization these sets are Nothing until RefreshedBoilerForms
    ''' creates them; one set per case keeps base and proposed refresh tracking apart.
    ''' </summary>
    <NonSerialized> Private mhsProposedRefreshedBoilerForms As HashSet(Of String)
    <NonSerialized> Private mhsBaseRefreshedBoilerForms As HashSet(Of String)

    ''' <summary>
    ''' Names of the boiler forms refreshed since the case's room hash was last stored.
    ''' </summary>
    Private Function RefreshedBoilerForms(IsProposed As Boolean) As HashSet(Of String)
        ' Both sets are created together, whichever case is asked for, so the other case's set is
        ' ready too.
        If mhsProposedRefreshedBoilerForms Is Nothing Then
            mhsProposedRefreshedBoilerForms = New HashSet(Of String)
        End If
        If mhsBaseRefreshedBoilerForms Is Nothing Then
            mhsBaseRefreshedBoilerForms = New HashSet(Of String)
        End If
        If IsProposed Then
            Return mhsProposedRefreshedBoilerForms
        End If
        Return mhsBaseRefreshedBoilerForms
    End Function

    ''' <summary>
    ''' Stores RoomHash for the case; when it differs from the stored one, every boiler form of
    ''' that case refreshes again on its next update.
    ''' </summary>
    Private Sub StoreBoilerRoomHashcode(IsProposed As Boolean, RoomHash As Integer)
        ' Example: with 42 stored and the set holding "B1", storing 42 again keeps "B1" and B1
        ' stays skipped, while storing 57 empties the set and records 57, so B1 refreshes on its
        ' next update.
        If IsProposed Then
            If Not RoomHash.Equals(mintProposedBoilerRoomHashCode) Then
                RefreshedBoilerForms(True).Clear()
                mintProposedBoilerRoomHashCode = RoomHash
            End If
        Else
            If Not RoomHash.Equals(mintBaseBoilerRoomHashCode) Then
                RefreshedBoilerForms(False).Clear()
                mintBaseBoilerRoomHashCode = RoomHash
            End If
        End If
    End Sub

    ''' <summary>
    ''' True when any of Names matches the boiler's blowdown, deaerator or economizer name, or its
    ''' feed water name when no deaerator is in place; an empty list gives False. Because And does
    ''' not short-circuit, FeedWaterName.Equals runs even with a deaerator in place, so all four
    ''' names must be non-Nothing.
    ''' </summary>
    Private Shared Function IsLinkedToBoiler(Boiler As Boiler_System.IBoiler, Names As List(Of String)) As Boolean
        For Each name As String In Names
            If Boiler.BlowdownName.Equals(name) Then
                Return True
            End If
            If Boiler.DeaeratorName.Equals(name) Then
                Return True
            End If
            If Boiler.EconomizerName.Equals(name) Then
                Return True
            End If
            If Not Boiler.HasDeaeratorInPlace And Boiler.FeedWaterName.Equals(name) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Routes a name to the typed overload for its equipment type in the chosen case, and does
    ''' nothing unless a form for that name is open. BOILER goes to the IBoiler overload with its
    ''' refresh-once rule; a name that Find cannot resolve reaches the overload as Nothing and is
    ''' ignored there, and a type outside these six cases is ignored here.
    ''' </summary>
    Private Sub UpdateForm(EquipmentName As String, IsProposed As Boolean)
        Dim refBoilerroom As Boilerroom_System.Boilerroom = Nothing
        ' The rooms come straight from mobjBoilerRoomProject, and the chosen room must exist,
        ' since FindEquipmentType is called on it without a check.
        If IsProposed Then
            refBoilerroom = Me.mobjBoilerRoomProject.ProposedBoilerroom
        Else
            refBoilerroom = Me.mobjBoilerRoomProject.BaseBoilerroom
        End If

        Dim eqType As BaseEquipmentType = refBoilerroom.FindEquipmentType(EquipmentName)
        If marrForms.ContainsKey(EquipmentName) Then
            Select Case eqType
                Case BaseEquipmentType.BLOWDOWN
                    Dim blowdown As Blowdown_System.IBlowdown = refBoilerroom.Blowdowns.Find(EquipmentName)
                    UpdateForm(blowdown, IsProposed)
                    Exit Select
                Case BaseEquipmentType.BOILER
                    Dim boiler As Boiler_System.IBoiler = refBoilerroom.Boilers.Find(EquipmentName)
                    UpdateForm(boiler, IsProposed)
                    Exit Select
                Case BaseEquipmentType.DEAERATOR
                    Dim deaerator As Deaerator_System.IDeaerator = refBoilerroom.Deaerators.Find(EquipmentName)
                    UpdateForm(deaerator, IsProposed)
                    Exit Select
                Case BaseEquipmentType.ECONOMIZER
                    Dim economizer As Economizer_System.IEconomizer = refBoilerroom.Economizers.Find(EquipmentName)
                    UpdateForm(economizer, IsProposed)
                    Exit Select
                Case BaseEquipmentType.FLASHCONDENSER
                    Dim flash As FlashCondenser_System.IFlashCondenser = refBoilerroom.FlashCondensers.Find(EquipmentName)
                    UpdateForm(flash, IsProposed)
                    Exit Select
                Case BaseEquipmentType.WATERHEATER
                    Dim water As WaterHeater_System.IWaterHeater = refBoilerroom.WaterHeaters.Find(EquipmentName)
                    UpdateForm(water, IsProposed)
                    Exit Select
            End Select
        End If
    End Sub

#Region "Update Equipments Form"

    ''' <summary>
    ''' The form is found by the equipment's name, given the equipment for the selected case and
    ''' refreshed for that side only, with IsLoading held True for the duration. The form stored in
    ''' marrForms must be a frmWaterHeater, since BoilerForm is converted to that type.
    ''' </summary>
    Private Sub UpdateForm(EquipmentUpdate As WaterHeater_System.IWaterHeater, IsProposed As Boolean)
        If EquipmentUpdate Is Nothing Then
            Return
        End If
        If marrForms.ContainsKey(EquipmentUpdate.Name) Then
            Dim eqForm As Equipmentform = marrForms(EquipmentUpdate.Name)
            Dim boilerForm As WaterHeater_System.frmWaterHeater = eqForm.BoilerForm
            boilerForm.IsLoading = True
            If IsProposed Then
                boilerForm.Proposed = EquipmentUpdate
                boilerForm.RefreshProposed()
            Else
                boilerForm.Base = EquipmentUpdate
                boilerForm.RefreshBase()
            End If
            boilerForm.IsLoading = False
        End If
    End Sub


    ''' <summary>
    ''' Loads a blowdown into its open form for the chosen case as the water heater overload does,
    ''' and requires the stored form to be a frmBlowdown.
    ''' </summary>
    Private Sub UpdateForm(EquipmentUpdate As Blowdown_System.IBlowdown, IsProposed As Boolean)
        If EquipmentUpdate Is Nothing Then
            Return
        End If
        If marrForms.ContainsKey(EquipmentUpdate.Name) Then
            Dim eqForm As Equipmentform = marrForms(EquipmentUpdate.Name)
            Dim boilerForm As Blowdown_System.frmBlowdown = eqForm.BoilerForm
            boilerForm.IsLoading = True
            If IsProposed Then
                boilerForm.Proposed = EquipmentUpdate
                boilerForm.RefreshProposed()
            Else
                boilerForm.Base = EquipmentUpdate
                boilerForm.RefreshBase()
            End If
            boilerForm.IsLoading = False
        End If
    End Sub

    ''' <summary>
    ''' Combustion equipment is named through INameID, and its form is a frmBoiler like the IBoiler
    ''' overload's. Here the form reloads on every call, without the room hash check or ResetCache.
    ''' Because IsLoading stays True during the refresh, an IBoiler update reaching the same form
    ''' meanwhile returns early.
    ''' </summary>
    Private Sub UpdateForm(EquipmentUpdate As BoilerCombustion_System.IBoilerCombustion, IsProposed As Boolean)
        If EquipmentUpdate Is Nothing Then
            Return
        End If
        If marrForms.ContainsKey(CType(EquipmentUpdate, INameID).Name) Then
            Dim eqForm As Equipmentform = marrForms(CType(EquipmentUpdate, INameID).Name)
            Dim boilerForm As Boiler_System.frmBoiler = eqForm.BoilerForm
            boilerForm.IsLoading = True
            If IsProposed Then
                boilerForm.Proposed = EquipmentUpdate
                boilerForm.RefreshProposed()
            Else
                boilerForm.Base = EquipmentUpdate
                boilerForm.RefreshBase()
            End If
            boilerForm.IsLoading = False
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other overloads, this one skips when the form is already loading and refreshes a
    ''' boiler form only once per stored room hash of its case.
    ''' </summary>
    Private Sub UpdateForm(EquipmentUpdate As IBoiler, IsProposed As Boolean)
        If EquipmentUpdate Is Nothing Then
            Return
        End If
        If marrForms.ContainsKey(EquipmentUpdate.Name) Then
            Dim eqForm As Equipmentform = marrForms(EquipmentUpdate.Name)
            Dim boilerForm As frmBoiler = eqForm.BoilerForm
            ' A refresh already under way for this form, such as one started by the combustion
            ' overload, ends the call before any hash work.
            If boilerForm.IsLoading Then
                Return
            End If

            If IsProposed Then
                ' The cached hash covers the whole room; each boiler form refreshes once per
                ' stored hash, until the room changes or ResetBoilerRoomHashcode sets it to -1.
                StoreBoilerRoomHashcode(True, mobjBoilerRoomProject.ProposedBoilerroom.GetHashCode(False))
                ' The store just above clears the set when the room hash has moved, so a change
                ' anywhere in the room brings this form past this check.
                If Not RefreshedBoilerForms(True).Contains(EquipmentUpdate.Name) Then
                    boilerForm.Proposed = EquipmentUpdate
                    boilerForm.ResetCache()
                    If Not boilerForm.IsLoading Then
                        boilerForm.RefreshProposed()
                    End If
                    ' Storing again after the refresh records any hash change the refresh itself
                    ' made. If it changed, the set is cleared before this name is added, so other
                    ' boiler forms refresh next time while this one counts as done. Example: 42
                    ' before and 60 after the refresh leaves 60 stored and the set holding only
                    ' this name.
                    StoreBoilerRoomHashcode(True, mobjBoilerRoomProject.ProposedBoilerroom.GetHashCode(False))
                    RefreshedBoilerForms(True).Add(EquipmentUpdate.Name)
                End If
            Else
                StoreBoilerRoomHashcode(False, mobjBoilerRoomProject.BaseBoilerroom.GetHashCode(False))
                If Not RefreshedBoilerForms(False).Contains(EquipmentUpdate.Name) Then
                    ' The base side gets a new Boiler built from the equipment with True, whereas
                    ' the proposed side is given the instance itself.
                    boilerForm.Base = New Boiler(EquipmentUpdate, True)
                    boilerForm.ResetCache()
                    If Not boilerForm.IsLoading Then
                        boilerForm.RefreshBase()
                    End If
                    StoreBoilerRoomHashcode(False, mobjBoilerRoomProject.BaseBoilerroom.GetHashCode(False))
                    RefreshedBoilerForms(False).Add(EquipmentUpdate.Name)
                End If
            End If
            ' Reached on every path past the early return, although this overload never sets
            ' IsLoading to True itself.
            boilerForm.IsLoading = False
        End If
    End Sub

    Private Sub UpdateForm(EquipmentUpdate As IDeaerator, IsProposed As Boolean)
        If EquipmentUpdate Is Nothing Then
            Return
        End If
        If marrForms.ContainsKey(EquipmentUpdate.Name) Then
            Dim eqForm As Equipmentform = marrForms(EquipmentUpdate.Name)
            Dim boilerForm As frmDeaerator = eqForm.BoilerForm
            ' Deaerator forms reload on every call; only boiler forms going through the IBoiler
            ' overload are limited by the room hash.
            boilerForm.IsLoading = True
            If IsProposed Then
                boilerForm.Proposed = EquipmentUpdate
                boilerForm.RefreshProposed()
                ' Storing a new room hash here makes every boiler form for the proposed case
                ' refresh on its next update.
                StoreBoilerRoomHashcode(True, mobjBoilerRoomProject.ProposedBoilerroom.GetHashCode(False))
            Else
                boilerForm.Base = EquipmentUpdate
                boilerForm.RefreshBase()
                ' Same for the base case: a new base room hash makes every boiler form refresh
                ' on its next update.
                StoreBoilerRoomHashcode(False, mobjBoilerRoomProject.BaseBoilerroom.GetHashCode(False))
            End If
            boilerForm.IsLoading = False
        End If
    End Sub

    ''' <summary>
    ''' Economizer forms reload on every call for the chosen case, and the stored form must be a
    ''' frmEconomizer.
    ''' </summary>
    Private Sub UpdateForm(EquipmentUpdate As IEconomizer, IsProposed As Boolean)
        If EquipmentUpdate Is Nothing Then
            Return
        End If
        If marrForms.ContainsKey(EquipmentUpdate.Name) Then
            Dim eqForm As Equipmentform = marrForms(EquipmentUpdate.Name)
            Dim boilerForm As frmEconomizer = eqForm.BoilerForm
            boilerForm.IsLoading = True
            If IsProposed Then
                boilerForm.Proposed = EquipmentUpdate
                boilerForm.RefreshProposed()
            Else
                boilerForm.Base = EquipmentUpdate
                boilerForm.RefreshBase()
            End If
            boilerForm.IsLoading = False
            boilerForm.IsLoading = False
        End If
    End Sub

    ''' <summary>
    ''' Flash condenser forms follow the same load-and-refresh pattern, and the stored form must be
    ''' a frmFlashCondenser.
    ''' </summary>
    Private Sub UpdateForm(EquipmentUpdate As IFlashCondenser, IsProposed As Boolean)
        If EquipmentUpdate Is Nothing Then
            Return
        End If
        If marrForms.ContainsKey(EquipmentUpdate.Name) Then
            Dim eqForm As Equipmentform = marrForms(EquipmentUpdate.Name)
            Dim boilerForm As frmFlashCondenser = eqForm.BoilerForm
            boilerForm.IsLoading = True
            If IsProposed Then
                boilerForm.Proposed = EquipmentUpdate
                boilerForm.RefreshProposed()
            Else
                boilerForm.Base = EquipmentUpdate
                boilerForm.RefreshBase()
            End If
            boilerForm.IsLoading = False
        End If
    End Sub

#End Region

End Class
End Namespace
