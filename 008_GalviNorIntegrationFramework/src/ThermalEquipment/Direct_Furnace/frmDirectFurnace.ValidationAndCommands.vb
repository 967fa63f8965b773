' Partial form code that validates a direct furnace's base and proposed variants and marks invalid
' inputs in red, plus its keyboard, help and command handlers. ValidateBase and ValidateProposed
' fill one shared stack of validation items from the room model and the furnace itself, refresh
' child controls by collection count, and then give each section painter its own copy of the
' stack. The section painters empty whatever stack they receive, so CloneValidationItems must
' produce those copies. The additional-material and by-products dialogs edit clones, call back
' into validation while open, and on OK replace the form's furnace references, raise UpdateObject
' and refresh both sides.
Imports GalviNor.Util

Namespace ThermalEquipment.Direct_Furnace
Partial Public Class frmDirectFurnace
    Inherits System.Windows.Forms.Form
    Implements Boiler_Room.Boilerroom_System.IBoilerForm(Of DirectFurnace)
    Implements BaseFramework.View.IForm
    Implements BaseFramework.View.IMultiLangualForm
    Implements BaseFramework.View.IHelpForm
    ''' <summary>
    ''' Fills the stack for the base furnace and returns it. A caller may pass an existing stack so
    ''' items accumulate; Nothing starts an empty one. When no base furnace is loaded, nothing is
    ''' validated, but ValidationError is still raised with the stack as it was passed in, or empty.
    ''' </summary>
    Public Function ValidateBase(Optional ByVal ValidationItems As Stack(Of BaseFramework.ValidationItem) = Nothing) As Stack(Of BaseFramework.ValidationItem) Implements Boiler_Room.Boilerroom_System.IBoilerForm.ValidateBase
        If (ValidationItems Is Nothing) Then
            ValidationItems = New Stack(Of BaseFramework.ValidationItem)
        End If
        ' Room-level report checks run before the furnace's own equipment checks. Both get
        ' resource string 900 as their label and the same stack, so items from both end up
        ' together.
        If (Not mobjBaseDirectFurnace Is Nothing) Then
            ValidationItems = DirectCast(mobjController.ModelBase.Room, ThermalEquipment.ThermalEquipment_Room.ThermalEquipmentRoom).ValidateFurnaceReportValues(mobjBaseDirectFurnace, GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(900, GalviNor.Integration.LanguageResources.LanguageSelection.Default), ValidationItems)
            ValidationItems = DirectCast(mobjBaseDirectFurnace, BaseFramework.IValidateEquipment).ValidateEquipment(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(900, GalviNor.Integration.LanguageResources.LanguageSelection.Default), ValidationItems)
            ' Child controls are refreshed only up to the number of items in each collection.
            ' Three burners, ten cooling circuits and ten openings is the most that gets
            ' refreshed; for example, 2 burners refreshes UcFossilFuel1 and UcFossilFuel2 only.
            If mobjBaseDirectFurnace.Burners.Count > 0 Then UcFossilFuel1.RefreshValidationBase()
            If mobjBaseDirectFurnace.Burners.Count > 1 Then UcFossilFuel2.RefreshValidationBase()
            If mobjBaseDirectFurnace.Burners.Count > 2 Then UcFossilFuel3.RefreshValidationBase()
            '----------------------------------------
            If mobjBaseDirectFurnace.CoolingCircuits.Count > 0 Then UcCoolingCircuit1.RefreshValidationBase()
            If mobjBaseDirectFurnace.CoolingCircuits.Count > 1 Then UcCoolingCircuit2.RefreshValidationBase()
            If mobjBaseDirectFurnace.CoolingCircuits.Count > 2 Then UcCoolingCircuit3.RefreshValidationBase()
            If mobjBaseDirectFurnace.CoolingCircuits.Count > 3 Then UcCoolingCircuit4.RefreshValidationBase()
            If mobjBaseDirectFurnace.CoolingCircuits.Count > 4 Then UcCoolingCircuit5.RefreshValidationBase()
            If mobjBaseDirectFurnace.CoolingCircuits.Count > 5 Then UcCoolingCircuit6.RefreshValidationBase()
            If mobjBaseDirectFurnace.CoolingCircuits.Count > 6 Then UcCoolingCircuit7.RefreshValidationBase()
            If mobjBaseDirectFurnace.CoolingCircuits.Count > 7 Then UcCoolingCircuit8.RefreshValidationBase()
            If mobjBaseDirectFurnace.CoolingCircuits.Count > 8 Then UcCoolingCircuit9.RefreshValidationBase()
            If mobjBaseDirectFurnace.CoolingCircuits.Count > 9 Then UcCoolingCircuit10.RefreshValidationBase()
            '-----------------------------------------------
            If (mobjBaseDirectFurnace.Openings.Count > 0) Then UcOpening1.RefreshValidationBase()
            If (mobjBaseDirectFurnace.Openings.Count > 1) Then UcOpening2.RefreshValidationBase()
            If (mobjBaseDirectFurnace.Openings.Count > 2) Then UcOpening3.RefreshValidationBase()
            If (mobjBaseDirectFurnace.Openings.Count > 3) Then UcOpening4.RefreshValidationBase()
            If (mobjBaseDirectFurnace.Openings.Count > 4) Then UcOpening5.RefreshValidationBase()
            If (mobjBaseDirectFurnace.Openings.Count > 5) Then UcOpening6.RefreshValidationBase()
            If (mobjBaseDirectFurnace.Openings.Count > 6) Then UcOpening7.RefreshValidationBase()
            If (mobjBaseDirectFurnace.Openings.Count > 7) Then UcOpening8.RefreshValidationBase()
            If (mobjBaseDirectFurnace.Openings.Count > 8) Then UcOpening9.RefreshValidationBase()
            If (mobjBaseDirectFurnace.Openings.Count > 9) Then UcOpening10.RefreshValidationBase()

            ' Each painter pops its stack until empty, so each gets a fresh copy. Passing
            ' ValidationItems directly would leave the first painter with everything and the rest
            ' with nothing, and would return an empty stack. False selects the base text boxes.
            RefreshValidationAirInjection(CloneValidationItems(ValidationItems), False)
            RefreshValidationO2Injection(CloneValidationItems(ValidationItems), False)
            RefreshValidationOtherEnergysources(CloneValidationItems(ValidationItems), False)
            RefreshValidationElectricity(CloneValidationItems(ValidationItems), False)
            RefreshValidationSteam(CloneValidationItems(ValidationItems), False)
            RefreshValidationWalls(CloneValidationItems(ValidationItems), False)
            RefreshValidationLoad(CloneValidationItems(ValidationItems), False)
            RefreshValidationGeneralInformation(CloneValidationItems(ValidationItems), False)
            RefreshValidationFluegases(CloneValidationItems(ValidationItems), False)
            RefreshValidationBurners(CloneValidationItems(ValidationItems), False)
        End If
        ' Raised after all painting, with the complete stack, so listeners see the same items the
        ' caller receives.
        RaiseEvent ValidationError(Me, New Boiler_Room.Boilerroom_System.ValidationArgs(ValidationItems))
        Return ValidationItems
    End Function
    ''' <summary>
    ''' Runs base then proposed on one stack, so the result holds both sides' items. ValidationError
    ''' is raised twice, and the second time it carries the combined stack.
    ''' </summary>
    Public Function ValidateForm(Optional ByVal ValidationItems As Stack(Of BaseFramework.ValidationItem) = Nothing) As Stack(Of BaseFramework.ValidationItem) Implements Boiler_Room.Boilerroom_System.IBoilerForm.ValidateForm
        ValidationItems = ValidateBase(ValidationItems)
        ValidationItems = ValidateProposed(ValidationItems)
        Return ValidationItems
    End Function
    ''' <summary>
    ''' Mirror of ValidateBase for the proposed furnace. It uses the proposed model's room, resource
    ''' string 901 as the label, RefreshValidationProposed on child controls and True for the
    ''' painters.
    ''' </summary>
    Public Function ValidateProposed(Optional ByVal ValidationItems As Stack(Of BaseFramework.ValidationItem) = Nothing) As Stack(Of BaseFramework.ValidationItem) Implements Boiler_Room.Boilerroom_System.IBoilerForm.ValidateProposed
        If (ValidationItems Is Nothing) Then
            ValidationItems = New Stack(Of BaseFramework.ValidationItem)
        End If
        If (Not mobjProposedDirectFurnace Is Nothing) Then
            ValidationItems = DirectCast(mobjController.ModelProposed.Room, ThermalEquipment.ThermalEquipment_Room.ThermalEquipmentRoom).ValidateFurnaceReportValues(mobjProposedDirectFurnace, GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(901, GalviNor.Integration.LanguageResources.LanguageSelection.Default), ValidationItems)
            ValidationItems = DirectCast(mobjProposedDirectFurnace, BaseFramework.IValidateEquipment).ValidateEquipment(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(901, GalviNor.Integration.LanguageResources.LanguageSelection.Default), ValidationItems)
            If mobjProposedDirectFurnace.Burners.Count > 0 Then UcFossilFuel1.RefreshValidationProposed()
            If mobjProposedDirectFurnace.Burners.Count > 1 Then UcFossilFuel2.RefreshValidationProposed()
            If mobjProposedDirectFurnace.Burners.Count > 2 Then UcFossilFuel3.RefreshValidationProposed()
            '----------------------------------------------------------------------
            If (mobjProposedDirectFurnace.CoolingCircuits.Count > 0) Then UcCoolingCircuit1.RefreshValidationProposed()
            If (mobjProposedDirectFurnace.CoolingCircuits.Count > 1) Then UcCoolingCircuit2.RefreshValidationProposed()
            If (mobjProposedDirectFurnace.CoolingCircuits.Count > 2) Then UcCoolingCircuit3.RefreshValidationProposed()
            If (mobjProposedDirectFurnace.CoolingCircuits.Count > 3) Then UcCoolingCircuit4.RefreshValidationProposed()
            If (mobjProposedDirectFurnace.CoolingCircuits.Count > 4) Then UcCoolingCircuit5.RefreshValidationProposed()
            If (mobjProposedDirectFurnace.CoolingCircuits.Count > 5) Then UcCoolingCircuit6.RefreshValidationProposed()
            If (mobjProposedDirectFurnace.CoolingCircuits.Count > 6) Then UcCoolingCircuit7.RefreshValidationProposed()
            If (mobjProposedDirectFurnace.CoolingCircuits.Count > 7) Then UcCoolingCircuit8.RefreshValidationProposed()
            If (mobjProposedDirectFurnace.CoolingCircuits.Count > 8) Then UcCoolingCircuit9.RefreshValidationProposed()
            If (mobjProposedDirectFurnace.CoolingCircuits.Count > 9) Then UcCoolingCircuit10.RefreshValidationProposed()
            '----------------------------------------------------------------------
            If (mobjProposedDirectFurnace.Openings.Count > 0) Then UcOpening1.RefreshValidationProposed()
            If (mobjProposedDirectFurnace.Openings.Count > 1) Then UcOpening2.RefreshValidationProposed()
            If (mobjProposedDirectFurnace.Openings.Count > 2) Then UcOpening3.RefreshValidationProposed()
            If (mobjProposedDirectFurnace.Openings.Count > 3) Then UcOpening4.RefreshValidationProposed()
            If (mobjProposedDirectFurnace.Openings.Count > 4) Then UcOpening5.RefreshValidationProposed()
            If (mobjProposedDirectFurnace.Openings.Count > 5) Then UcOpening6.RefreshValidationProposed()
            If (mobjProposedDirectFurnace.Openings.Count > 6) Then UcOpening7.RefreshValidationProposed()
            If (mobjProposedDirectFurnace.Openings.Count > 7) Then UcOpening8.RefreshValidationProposed()
            If (mobjProposedDirectFurnace.Openings.Count > 8) Then UcOpening9.RefreshValidationProposed()
            If (mobjProposedDirectFurnace.Openings.Count > 9) Then UcOpening10.RefreshValidationProposed()
            '----------------------------------------------------------------------

            RefreshValidationAirInjection(CloneValidationItems(ValidationItems), True)
            RefreshValidationO2Injection(CloneValidationItems(ValidationItems), True)
            RefreshValidationOtherEnergysources(CloneValidationItems(ValidationItems), True)
            RefreshValidationElectricity(CloneValidationItems(ValidationItems), True)
            RefreshValidationSteam(CloneValidationItems(ValidationItems), True)
            RefreshValidationWalls(CloneValidationItems(ValidationItems), True)
            RefreshValidationLoad(CloneValidationItems(ValidationItems), True)
            RefreshValidationGeneralInformation(CloneValidationItems(ValidationItems), True)
            RefreshValidationFluegases(CloneValidationItems(ValidationItems), True)
            RefreshValidationBurners(CloneValidationItems(ValidationItems), True)

        End If
        RaiseEvent ValidationError(Me, New Boiler_Room.Boilerroom_System.ValidationArgs(ValidationItems))
        Return ValidationItems
    End Function
    Public Sub ShowFuelInfo()
        ' Does nothing before a controller is attached; otherwise asks the main controller to show
        ' general information with argument 1.
        If (Not mobjController Is Nothing) Then mobjController.MainController.ShowGeneralInformations(1)
    End Sub
    ''' <summary>
    ''' Enter commits the base edit at once through BaseEquipmentChanged and then moves focus to the
    ''' next tab stop, wrapping and searching nested controls. Any other key rejected by
    ''' IsValidDigit is swallowed by setting Handled, so it never reaches the text box.
    ''' </summary>
    Private Sub BaseKey_Pressed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If (e.KeyChar = Chr(13)) Then
            e.Handled = True
            BaseEquipmentChanged(sender, e)
            If (TypeOf (sender) Is System.Windows.Forms.Control) Then
                Dim c As Control = DirectCast(sender, System.Windows.Forms.Control)
                ' Runs only when the sender is a Control; otherwise the edit is still committed
                ' but focus stays where it is.
                Me.SelectNextControl(c, True, True, True, True)
            End If
        ElseIf Not IsValidDigit(e.KeyChar) Then

            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same key handling as BaseKey_Pressed, but Enter commits through ProposedEquipmentChanged.
    ''' </summary>
    Private Sub ProposedKey_Pressed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If (e.KeyChar = Chr(13)) Then
            e.Handled = True
            ProposedEquipmentChanged(sender, e)
            If (TypeOf (sender) Is System.Windows.Forms.Control) Then
                Dim c As Control = DirectCast(sender, System.Windows.Forms.Control)
                Me.SelectNextControl(c, True, True, True, True)
            End If
        ElseIf Not IsValidDigit(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub
    Private Sub CopyBaseToProposed()
        ' The form's Name is the key the controller uses to find this equipment; False is passed
        ' through unchanged.
        mobjController.CopyEquipmentBaseToProposed(Me.Name, False)
    End Sub

    Private Sub CopyProposedToBase()
        mobjController.CopyEquipmentProposedToBase(Me.Name, False)
    End Sub
    Private Sub Rename(ByVal sender As Object, ByVal e As System.EventArgs)
        mobjController.Rename(Me.Name)
    End Sub

    ''' <summary>
    ''' Event-handler signature, so it can be wired to menu or button events; the parameterless
    ''' overload below does the same for direct calls.
    ''' </summary>
    Private Sub Delete(ByVal sender As Object, ByVal e As System.EventArgs)
        mobjController.Delete(Me.Name)
    End Sub
    Private Sub Delete()
        mobjController.Delete(Me.Name)
    End Sub

    Private Sub Print()
        mobjController.PrintEquipmentReport(Me.Name)
    End Sub
    Private Sub PrintPDF()
        mobjController.ShowEquipmentPdfReport(Me.Name)
    End Sub

    ''' <summary>
    ''' Prefers the base furnace's name, falls back to the proposed one, and returns an empty string
    ''' when neither is loaded.
    ''' </summary>
    Private Function GetFurnaceName() As String
        If (Not mobjBaseDirectFurnace Is Nothing) Then
            Return mobjBaseDirectFurnace.Name
        ElseIf (Not mobjProposedDirectFurnace Is Nothing) Then
            Return mobjProposedDirectFurnace.Name
        End If
        Return ""
    End Function
    Private Sub ShowHandCursor(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = System.Windows.Forms.Cursors.Hand()
    End Sub
    Private Sub ShowDefaultCursor(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = System.Windows.Forms.Cursors.Default()
    End Sub
    ''' <summary>
    ''' The help topic comes from the sender's Tag. Only PictureBox and ucCollapsiblePanel senders
    ''' are read; any other sender, a Nothing Tag or an empty Tag ends without opening help.
    ''' </summary>
    Private Sub ShowHelp(ByVal sender As Object, ByVal e As System.EventArgs) Implements BaseFramework.View.IHelpForm.ShowHelp
        Dim mstrResult As String = ""
        Dim mstrHelpFile As String = ""
        If (TypeOf sender Is System.Windows.Forms.PictureBox) Then
            Dim mobjControl As PictureBox = DirectCast(sender, System.Windows.Forms.PictureBox)
            If (mobjControl.Tag Is Nothing) Then Exit Sub
            mstrResult = mobjControl.Tag.ToString()
        ElseIf (TypeOf sender Is BaseFramework.CustomControl.ucCollapsiblePanel) Then
            Dim mobjControl As BaseFramework.CustomControl.ucCollapsiblePanel = DirectCast(sender, BaseFramework.CustomControl.ucCollapsiblePanel)
            If (mobjControl.Tag Is Nothing) Then Exit Sub
            mstrResult = mobjControl.Tag.ToString()
        End If

        If (IsNullOrEmptyString(mstrResult)) Then Exit Sub
        mstrHelpFile = mobjController.HelpFilePath
        ' Opens the controller's help file at the topic named by the Tag string.
        Help.ShowHelp(Me, mstrHelpFile, HelpNavigator.Topic, mstrResult)
    End Sub

    ''' <summary>
    ''' The dialog gets clones, so Cancel leaves this form's furnaces untouched. While the dialog is
    ''' open, its RefreshingValidation event routes back into this form's validation.
    ''' </summary>
    Private Sub ShowAdditionalMaterial()
        Dim mobjForm As New frmAdditionalMaterial(Me.mobjController)
        If (Not mobjBaseDirectFurnace Is Nothing) Then mobjForm.Base = DirectCast(mobjBaseDirectFurnace.Clone(), Direct_Furnace.IDirectFurnace)
        If (Not mobjProposedDirectFurnace Is Nothing) Then mobjForm.Proposed = DirectCast(mobjProposedDirectFurnace.Clone(), Direct_Furnace.IDirectFurnace)
        AddHandler mobjForm.RefreshingValidation, AddressOf AdditionalForm_RefreshingValidation
        ' On OK both references are replaced by the dialog's objects, and each side is replaced
        ' even if it came back Nothing.
        If (DialogResult.OK.Equals(mobjForm.ShowDialog())) Then
            mobjBaseDirectFurnace = mobjForm.Base
            Dim mUpdateArg As Boiler_Room.Boilerroom_System.UpdateEquipmentArg(Of GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace.DirectFurnace)
            ' An update is published only for a non-null furnace with a room index of 0 or more;
            ' -1 skips it. The trailing False marks the base side.
            If ((Not mobjBaseDirectFurnace Is Nothing) And mintBaseRoomIndex > -1) Then
                mUpdateArg = New Boiler_Room.Boilerroom_System.UpdateEquipmentArg(Of GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace.DirectFurnace)(mintBaseRoomIndex, DirectCast(mobjBaseDirectFurnace, GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace.DirectFurnace), False)
                RaiseEvent UpdateObject(Me, mUpdateArg)
            End If
            '------------------------------------------------------------------
            mobjProposedDirectFurnace = mobjForm.Proposed
            If ((Not mobjProposedDirectFurnace Is Nothing) And mintProposedRoomIndex > -1) Then
                ' True marks this update as the proposed side.
                mUpdateArg = New Boiler_Room.Boilerroom_System.UpdateEquipmentArg(Of GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace.DirectFurnace)(mintProposedRoomIndex, DirectCast(mobjProposedDirectFurnace, GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace.DirectFurnace), True)
                RaiseEvent UpdateObject(Me, mUpdateArg)
            End If
            '---------------------------------------------------------------
            RefreshBase()
            RefreshProposed()
        End If
        ' The handler is detached and the dialog disposed whether or not the user pressed OK, so a
        ' closed dialog cannot keep calling back.
        RemoveHandler mobjForm.RefreshingValidation, AddressOf AdditionalForm_RefreshingValidation
        mobjForm.Dispose()
    End Sub
    ''' <summary>
    ''' Routes the dialog's request to the matching side. The returned stack is discarded; the
    ''' useful effects are the repainted fields and the ValidationError event.
    ''' </summary>
    Private Sub AdditionalForm_RefreshingValidation(ByVal sender As Object, ByVal e As ValidationStackEventArgs)
        If (e.IsProposed) Then
            ValidateProposed(e.ValidationItems)
        Else
            ValidateBase(e.ValidationItems)
        End If
    End Sub
    ''' <summary>
    ''' Same clone, edit, replace and publish sequence as ShowAdditionalMaterial, for the
    ''' by-products dialog.
    ''' </summary>
    Private Sub ShowByProducts()
        Dim mobjForm As New frmByProducts(Me.mobjController)
        If (Not mobjBaseDirectFurnace Is Nothing) Then mobjForm.Base = DirectCast(mobjBaseDirectFurnace.Clone(), Direct_Furnace.IDirectFurnace)
        If (Not mobjProposedDirectFurnace Is Nothing) Then mobjForm.Proposed = DirectCast(mobjProposedDirectFurnace.Clone(), Direct_Furnace.IDirectFurnace)
        AddHandler mobjForm.RefreshingValidation, AddressOf AdditionalForm_RefreshingValidation
        If (DialogResult.OK.Equals(mobjForm.ShowDialog())) Then
            mobjBaseDirectFurnace = mobjForm.Base
            Dim mUpdateArg As Boiler_Room.Boilerroom_System.UpdateEquipmentArg(Of GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace.DirectFurnace)
            If ((Not mobjBaseDirectFurnace Is Nothing) And mintBaseRoomIndex > -1) Then
                mUpdateArg = New Boiler_Room.Boilerroom_System.UpdateEquipmentArg(Of GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace.DirectFurnace)(mintBaseRoomIndex, DirectCast(mobjBaseDirectFurnace, GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace.DirectFurnace), False)
                RaiseEvent UpdateObject(Me, mUpdateArg)
            End If
            '------------------------------------------------------------------
            mobjProposedDirectFurnace = mobjForm.Proposed
            If ((Not mobjProposedDirectFurnace Is Nothing) And mintProposedRoomIndex > -1) Then
                mUpdateArg = New Boiler_Room.Boilerroom_System.UpdateEquipmentArg(Of GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace.DirectFurnace)(mintProposedRoomIndex, DirectCast(mobjProposedDirectFurnace, GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace.DirectFurnace), True)
                RaiseEvent UpdateObject(Me, mUpdateArg)
            End If
            '---------------------------------------------------------------
            RefreshBase()
            RefreshProposed()
        End If
        RemoveHandler mobjForm.RefreshingValidation, AddressOf AdditionalForm_RefreshingValidation
        mobjForm.Dispose()
    End Sub

    ''' <summary>
    ''' Returns a new stack with the same items in the same order, and leaves ErrorStack as it was.
    ''' The items themselves are shared, not copied. A Nothing ErrorStack throws on the first Count.
    ''' </summary>
    Protected Friend Shared Function CloneValidationItems(ByVal ErrorStack As Stack(Of BaseFramework.ValidationItem)) As System.Collections.Generic.Stack(Of GalviNor.Integration.Framework.BaseFramework.ValidationItem)
        Dim mStack As New Stack(Of GalviNor.Integration.Framework.BaseFramework.ValidationItem)
        Dim mStackBuffer As New Stack(Of GalviNor.Integration.Framework.BaseFramework.ValidationItem)
        Dim mError As GalviNor.Integration.Framework.BaseFramework.ValidationItem = Nothing
        ' Draining reverses the order. Pushed A, B, C gives top C, so popping C, B, A leaves the
        ' buffer with A on top.
        While (ErrorStack.Count > 0)
            mError = ErrorStack.Pop()
            mStackBuffer.Push(mError)
        End While

        ' Popping the buffer yields A, B, C. Pushing each into both stacks rebuilds the original
        ' with C on top and gives the copy the same order.
        While (mStackBuffer.Count > 0)
            mError = mStackBuffer.Pop()
            mStack.Push(mError)
            ErrorStack.Push(mError)
        End While
        Return mStack
    End Function
    '-----------------------------------------PREHEATING-----------------------------------------------
    Private Sub OnCombustionAirPreheatingClick(ByVal sender As System.Object, ByVal e As BaseFramework.BaseProposedEventArgs)
        ' Forwards sender and args unchanged; the base/proposed choice happens in
        ' ShowCombustionAirPreheating.
        ShowCombustionAirPreheating(sender, e)
    End Sub
    Private Sub OnFurnaceLoadPreheatingClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The button that was clicked decides the side, base False and proposed True. A click from
        ' any other sender does nothing.
        If (sender.Equals(cmdBaseFurnaceLoadPreheating)) Then
            ShowLoadPreheating(False)
        ElseIf (sender.Equals(cmdProposedFurnaceLoadPreheating)) Then
            ShowLoadPreheating(True)
        End If
    End Sub
    Private Sub OnOtherAirPreheatingClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Same side selection as OnFurnaceLoadPreheatingClick, by the base or proposed other-air
        ' button.
        If (sender.Equals(cmdBaseOtherAirPreheating)) Then
            ShowOtherairPreheating(False)
        ElseIf (sender.Equals(cmdProposedOtherAirPreheating)) Then
            ShowOtherairPreheating(True)
        End If
    End Sub
#Region "Validation"
    ''' <summary>
    ''' Resets the side's fields to the valid colour first, so a field fixed since the last run
    ''' loses its red. It then consumes the whole stack and marks only fields whose PropertyID
    ''' matches. Items from other sections are popped and ignored, and the stack is empty on return.
    ''' </summary>
    Private Sub RefreshValidationAirInjection(ByVal ErrorStack As Stack(Of BaseFramework.ValidationItem), ByVal IsProposed As Boolean)
        Dim mValidationItem As BaseFramework.ValidationItem = Nothing
        If (IsProposed) Then
            txtProposedAirInjectionTemperature.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
            txtProposedAirInjectionFlowrate.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
            txtProposedAirInjectionAbsoluteHumidity.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
            ' The loop runs until the stack is empty. With no items, every field stays at the
            ' valid colour.
            While ErrorStack.Count > 0
                mValidationItem = ErrorStack.Pop()
                Select Case mValidationItem.PropertyID
                    Case enumDirectFurnace.AirInjectionTemperature
                        txtProposedAirInjectionTemperature.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.AirInjectionFlowrate
                        txtProposedAirInjectionFlowrate.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.AirInjectionAbsoluteHumidity
                        txtProposedAirInjectionAbsoluteHumidity.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                End Select
            End While
        Else
            txtBaseAirInjectionTemperature.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
            txtBaseAirInjectionFlowrate.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
            txtBaseAirInjectionAbsoluteHumidity.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
            While ErrorStack.Count > 0
                mValidationItem = ErrorStack.Pop()
                Select Case mValidationItem.PropertyID
                    Case enumDirectFurnace.AirInjectionTemperature
                        txtBaseAirInjectionTemperature.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.AirInjectionFlowrate
                        txtBaseAirInjectionFlowrate.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.AirInjectionAbsoluteHumidity
                        txtBaseAirInjectionAbsoluteHumidity.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                End Select
            End While
        End If
    End Sub
    ''' <summary>
    ''' Same reset-then-mark pattern for the three oxygen-injection fields.
    ''' </summary>
    Private Sub RefreshValidationO2Injection(ByVal ErrorStack As Stack(Of BaseFramework.ValidationItem), ByVal IsProposed As Boolean)
        Dim mValidationItem As BaseFramework.ValidationItem = Nothing
        If (IsProposed) Then
            txtProposedO2injectionPurity.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
            txtProposedO2injectionTemperature.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
            txtProposedO2injectionFlowrate.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
            While ErrorStack.Count > 0
                mValidationItem = ErrorStack.Pop()
                Select Case mValidationItem.PropertyID
                    Case enumDirectFurnace.O2InjectionPurity
                        txtProposedO2injectionPurity.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.O2InjectionTemperature
                        txtProposedO2injectionTemperature.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.O2InjectionFlowrate
                        txtProposedO2injectionFlowrate.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                End Select
            End While
        Else
            txtBaseO2InjectionPurity.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
            txtBaseO2InjectionTemperature.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
            txtBaseO2InjectionFlowrate.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
            While ErrorStack.Count > 0
                mValidationItem = ErrorStack.Pop()
                Select Case mValidationItem.PropertyID
                    Case enumDirectFurnace.O2InjectionPurity
                        txtBaseO2InjectionPurity.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.O2InjectionTemperature
                        txtBaseO2InjectionTemperature.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.O2InjectionFlowrate
                        txtBaseO2InjectionFlowrate.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                End Select
            End While
        End If
    End Sub
    ''' <summary>
    ''' Only one field is involved, so any OtherEnergySource item turns it red regardless of how
    ''' many such items there are.
    ''' </summary>
    Private Sub RefreshValidationOtherEnergysources(ByVal ErrorStack As Stack(Of BaseFramework.ValidationItem), ByVal IsProposed As Boolean)
        Dim mValidationItem As BaseFramework.ValidationItem = Nothing
        If (IsProposed) Then
            txtProposedOtherEnergy.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
            While ErrorStack.Count > 0
                mValidationItem = ErrorStack.Pop()
                Select Case mValidationItem.PropertyID
                    Case enumDirectFurnace.OtherEnergySource, enumDirectFurnace.OtherEnergySource
                        txtProposedOtherEnergy.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                End Select
            End While
        Else
            txtBaseOtherEnergy.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
            While ErrorStack.Count > 0
                mValidationItem = ErrorStack.Pop()
                Select Case mValidationItem.PropertyID
                    Case enumDirectFurnace.OtherEnergySource, enumDirectFurnace.OtherEnergySource
                        txtBaseOtherEnergy.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                End Select
            End While
        End If
    End Sub
    ''' <summary>
    ''' Same reset-then-mark pattern for rated power and its percentage.
    ''' </summary>
    Private Sub RefreshValidationElectricity(ByVal ErrorStack As Stack(Of BaseFramework.ValidationItem), ByVal IsProposed As Boolean)
        Dim mValidationItem As BaseFramework.ValidationItem = Nothing
        If (IsProposed) Then
            txtProposedElectricRatedPower.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
            txtProposedElectricRatedPowerPercentage.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
            While ErrorStack.Count > 0
                mValidationItem = ErrorStack.Pop()
                Select Case mValidationItem.PropertyID
                    Case enumDirectFurnace.ElectricRatedPower
                        txtProposedElectricRatedPower.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.ElectricRatedPowerPercentage
                        txtProposedElectricRatedPowerPercentage.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                End Select
            End While
        Else
            txtBaseElectricRatedPower.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
            txtBaseElectricRatedPowerPercentage.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
            While ErrorStack.Count > 0
                mValidationItem = ErrorStack.Pop()
                Select Case mValidationItem.PropertyID
                    Case enumDirectFurnace.ElectricRatedPower
                        txtBaseElectricRatedPower.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.ElectricRatedPowerPercentage
                        txtBaseElectricRatedPowerPercentage.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                End Select
            End While
        End If
    End Sub
#End Region
End Class
 'GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace
End Namespace
