' Manages the two parallel sides of the deaerator form, base and proposed. Each side has its own
' deaerator object, combo boxes and text boxes. Combo changes go through ValidateCombobox, which
' writes the choice into the matching deaerator. For the estimation method it also calls
' BaseEstimation or ProposedEstimation to enable the dependent inputs, and
' RecalculateAllowedOrifice keeps the orifice list strictly below the vent diametre. Changes to
' the checked boiler lists raise link and update events, then refresh the result lines through the
' controller. Validation runs base then proposed into one shared stack, colouring invalid text
' boxes and raising ValidationError for each side that has a deaerator.
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Util
Imports Constants = GalviNor.Util.Constants

Namespace Boiler_Room.Deaerator_System
Partial Public Class frmDeaerator
    Inherits System.Windows.Forms.Form
    Implements IBoilerForm, IBoilerForm(Of Deaerator), IBoilerLinkForm, IForm, IMultiLangualForm, IHelpForm

#Region " Members "

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Finds the changed combo by comparing sender against each combo of the chosen side, then
    ''' writes the parsed selection into that side's deaerator. A Nothing sender returns at once,
    ''' before any state is touched.
    ''' </summary>
    Private Sub ValidateCombobox(ByVal sender As Object, ByVal IsProposed As Boolean)
        If sender Is Nothing Then Exit Sub

        ' Left at its default unless the special feedwater entry was chosen and NewFeedWater
        ' filled it in. The block at the end of the method reads it.
        Dim objFeedwater As New StructInput

        If Not IsProposed Then
            If sender.Equals(cboBaseFeedWaterName) Then
                Select Case cboBaseFeedWaterName.SelectedItem
                    ' The entry fetched as resource string 902 is not stored as a name. Choosing
                    ' it clears the stored name and the combo selection, then calls NewFeedWater,
                    ' whose result is applied at the end of this method.
                    Case ResourcesUtil.GetString(902, LanguageSelection.Default)
                        mobjBaseDeaerator.FeedWaterName = ""
                        ' The clear is wrapped in mboolIsLoading so that code consulting the flag
                        ' can tell this programmatic change from a user pick.
                        mboolIsLoading = True
                        cboBaseFeedWaterName.SelectedItem = Nothing
                        mboolIsLoading = False
                        objFeedwater = Me.NewFeedWater(False)
                    Case Else
                        ' An empty or missing selection is stored as an empty string, so
                        ' FeedWaterName is never set to Nothing here.
                        If IsNullOrEmptyString(CStr(cboBaseFeedWaterName.SelectedItem)) Then
                            mobjBaseDeaerator.FeedWaterName = ""
                        Else
                            mobjBaseDeaerator.FeedWaterName = CStr(cboBaseFeedWaterName.SelectedItem)
                        End If
                End Select
            ElseIf sender.Equals(cboBaseEstimation) Then
                ' Control states are adjusted before the method is stored. In the Orifice case
                ' this step also refills the vent and orifice lists.
                BaseEstimation(CStr(cboBaseEstimation.SelectedItem))
                mobjBaseDeaerator.VentEstimationMethod = ParseVentFlowEstimation(CStr(cboBaseEstimation.SelectedItem))
            ElseIf sender.Equals(cboBaseVentDiametre) Then
                mobjBaseDeaerator.VentDiametre = ParseOrificeDiametre(CStr(cboBaseVentDiametre.SelectedItem))
                ' The orifice list depends on the vent size only while the Orifice method is
                ' selected, so under other methods a vent change leaves it as it is.
                If cboBaseEstimation.SelectedItem = VentFlowEstimationToString(VentFlowEstimation.Orifice) Then
                    Me.RecalculateAllowedOrifice(False)
                End If
            ElseIf sender.Equals(cboBaseOrificeDiametre) Then
                ' Vent and orifice sizes share the DeaeratorOrificeDiametre scale and the same
                ' parser, which is what lets RecalculateAllowedOrifice compare them directly.
                mobjBaseDeaerator.OrificeDiametre = ParseOrificeDiametre(CStr(cboBaseOrificeDiametre.SelectedItem))
            End If
        Else
            ' Mirrors the base branch above, using the proposed combos and mobjProposedDeaerator.
            If sender.Equals(cboProposedFeedWaterName) Then
                Select Case cboProposedFeedWaterName.SelectedItem
                    Case ResourcesUtil.GetString(902, LanguageSelection.Default)
                        mobjProposedDeaerator.FeedWaterName = ""
                        mboolIsLoading = True
                        cboProposedFeedWaterName.SelectedItem = Nothing
                        mboolIsLoading = False
                        objFeedwater = Me.NewFeedWater(True)
                    Case Else
                        If IsNullOrEmptyString(CStr(cboProposedFeedWaterName.SelectedItem)) Then
                            mobjProposedDeaerator.FeedWaterName = ""
                        Else
                            mobjProposedDeaerator.FeedWaterName = CStr(cboProposedFeedWaterName.SelectedItem)
                        End If
                End Select
            ElseIf sender.Equals(cboProposedEstimation) Then
                ProposedEstimation(CStr(cboProposedEstimation.SelectedItem))
                mobjProposedDeaerator.VentEstimationMethod = ParseVentFlowEstimation(CStr(cboProposedEstimation.SelectedItem))
            ElseIf sender.Equals(cboProposedVentDiametre) Then
                mobjProposedDeaerator.VentDiametre = ParseOrificeDiametre(CStr(cboProposedVentDiametre.SelectedItem))
                If cboProposedEstimation.SelectedItem = VentFlowEstimationToString(VentFlowEstimation.Orifice) Then
                    Me.RecalculateAllowedOrifice(True)
                End If
            ElseIf sender.Equals(cboProposedOrificeDiametre) Then
                mobjProposedDeaerator.OrificeDiametre = ParseOrificeDiametre(CStr(cboProposedOrificeDiametre.SelectedItem))
            End If
        End If

        ' The two flags are tested independently. One returned stream can therefore be named on
        ' both sides and have its link pushed to the controller once per side. A side whose
        ' deaerator is Nothing is skipped.
        If Not objFeedwater.Equals(Nothing) Then
            If objFeedwater.IsBase Then
                If mobjBaseDeaerator IsNot Nothing Then
                    mobjBaseDeaerator.FeedWaterName = objFeedwater.Name
                    mobjController.UpdateHeatRecoveryStream(objFeedwater.Name, False)
                End If
            End If
            If objFeedwater.IsProposed Then
                If mobjProposedDeaerator IsNot Nothing Then
                    mobjProposedDeaerator.FeedWaterName = objFeedwater.Name
                    mobjController.UpdateHeatRecoveryStream(objFeedwater.Name, True)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enables only the inputs the chosen vent estimation method needs. None, Open and Orifice
    ''' clear the specific value, and SpecificValue keeps the existing text editable. HalfKilo and
    ''' TwoKilo write a fixed 0.5 or 2.0 and lock the box. A value matching no method changes
    ''' nothing.
    ''' </summary>
    Private Sub BaseEstimation(ByVal value As String)
        Select Case value
            Case VentFlowEstimationToString(VentFlowEstimation.None)
                cboBaseVentDiametre.Enabled = False
                txtBaseVentLength.Enabled = False
                cboBaseOrificeDiametre.Enabled = False
                txtBaseSpecificValue.Enabled = False
                txtBaseSpecificValue.Text = ""
            Case VentFlowEstimationToString(VentFlowEstimation.Open)
                cboBaseVentDiametre.Enabled = True
                txtBaseVentLength.Enabled = True
                cboBaseOrificeDiametre.Enabled = False
                txtBaseSpecificValue.Enabled = False
                txtBaseSpecificValue.Text = ""
            Case VentFlowEstimationToString(VentFlowEstimation.Orifice)
                cboBaseVentDiametre.Enabled = True
                txtBaseVentLength.Enabled = True
                cboBaseOrificeDiametre.Enabled = True
                txtBaseSpecificValue.Enabled = False
                txtBaseSpecificValue.Text = ""
                ' UnQuart is the lower bound of the orifice list built by
                ' RecalculateAllowedOrifice. A vent of UnQuart would leave no orifice strictly
                ' below it in that list, so it is replaced by UnDemi before the vent list is
                ' refilled.
                Dim objDiametre As DeaeratorOrificeDiametre = ParseOrificeDiametre(CStr(cboBaseVentDiametre.SelectedItem))
                If objDiametre = DeaeratorOrificeDiametre.UnQuart Then
                    objDiametre = DeaeratorOrificeDiametre.UnDemi
                End If
                ' The vent list is refilled from TroisHuit to Dix before the orifice
                ' recalculation, because that recalculation reads the vent combo's new selection.
                FeedOrificeDiametre(cboBaseVentDiametre, DeaeratorOrificeDiametre.TroisHuit, DeaeratorOrificeDiametre.Dix, objDiametre)
                Me.RecalculateAllowedOrifice(False)
            Case VentFlowEstimationToString(VentFlowEstimation.SpecificValue)
                cboBaseVentDiametre.Enabled = False
                txtBaseVentLength.Enabled = False
                cboBaseOrificeDiametre.Enabled = False
                txtBaseSpecificValue.Enabled = True
            Case VentFlowEstimationToString(VentFlowEstimation.HalfKilo)
                cboBaseVentDiametre.Enabled = False
                txtBaseVentLength.Enabled = False
                cboBaseOrificeDiametre.Enabled = False
                txtBaseSpecificValue.Enabled = False
                txtBaseSpecificValue.Text = "0.5"
            Case VentFlowEstimationToString(VentFlowEstimation.TwoKilo)
                cboBaseVentDiametre.Enabled = False
                txtBaseVentLength.Enabled = False
                cboBaseOrificeDiametre.Enabled = False
                txtBaseSpecificValue.Enabled = False
                txtBaseSpecificValue.Text = "2.0"
        End Select
    End Sub
    ''' <summary>
    ''' Proposed counterpart of BaseEstimation with the same enabling rules. Each case also stores
    ''' the chosen method on the proposed deaerator. The case is picked from the combo's current
    ''' selection.
    ''' </summary>
    Private Sub ProposedEstimation(ByVal value As String)
        Select Case cboProposedEstimation.SelectedItem
            Case VentFlowEstimationToString(VentFlowEstimation.None)
                If mobjProposedDeaerator IsNot Nothing Then
                    mobjProposedDeaerator.VentEstimationMethod = VentFlowEstimation.None
                End If
                cboProposedVentDiametre.Enabled = False
                txtProposedVentLength.Enabled = False
                cboProposedOrificeDiametre.Enabled = False
                txtProposedSpecificValue.Enabled = False
                txtProposedSpecificValue.Text = ""
            Case VentFlowEstimationToString(VentFlowEstimation.Open)
                mobjProposedDeaerator.VentEstimationMethod = VentFlowEstimation.Open
                cboProposedVentDiametre.Enabled = True
                txtProposedVentLength.Enabled = True
                cboProposedOrificeDiametre.Enabled = False
                txtProposedSpecificValue.Enabled = False
                txtProposedSpecificValue.Text = ""
            Case VentFlowEstimationToString(VentFlowEstimation.Orifice)
                mobjProposedDeaerator.VentEstimationMethod = VentFlowEstimation.Orifice
                cboProposedVentDiametre.Enabled = True
                txtProposedVentLength.Enabled = True
                cboProposedOrificeDiametre.Enabled = True
                txtProposedSpecificValue.Enabled = False
                txtProposedSpecificValue.Text = ""
                ' As on the base side, an UnQuart vent is raised to UnDemi so the orifice list
                ' built next has at least its lower bound below the vent.
                Dim objDiametre As DeaeratorOrificeDiametre = ParseOrificeDiametre(CStr(cboProposedVentDiametre.SelectedItem))
                If objDiametre = DeaeratorOrificeDiametre.UnQuart Then
                    objDiametre = DeaeratorOrificeDiametre.UnDemi
                End If
                FeedOrificeDiametre(cboProposedVentDiametre, DeaeratorOrificeDiametre.TroisHuit, DeaeratorOrificeDiametre.Dix, objDiametre)
                RecalculateAllowedOrifice(True)
            Case VentFlowEstimationToString(VentFlowEstimation.SpecificValue)
                mobjProposedDeaerator.VentEstimationMethod = VentFlowEstimation.SpecificValue
                cboProposedVentDiametre.Enabled = False
                txtProposedVentLength.Enabled = False
                cboProposedOrificeDiametre.Enabled = False
                txtProposedSpecificValue.Enabled = True
            Case VentFlowEstimationToString(VentFlowEstimation.HalfKilo)
                mobjProposedDeaerator.VentEstimationMethod = VentFlowEstimation.HalfKilo
                cboProposedVentDiametre.Enabled = False
                txtProposedVentLength.Enabled = False
                cboProposedOrificeDiametre.Enabled = False
                txtProposedSpecificValue.Enabled = False
                txtProposedSpecificValue.Text = "0.5"
            Case VentFlowEstimationToString(VentFlowEstimation.TwoKilo)
                mobjProposedDeaerator.VentEstimationMethod = VentFlowEstimation.TwoKilo
                cboProposedVentDiametre.Enabled = False
                txtProposedVentLength.Enabled = False
                cboProposedOrificeDiametre.Enabled = False
                txtProposedSpecificValue.Enabled = False
                txtProposedSpecificValue.Text = "2.0"
        End Select
    End Sub
    ''' <summary>
    ''' Keeps the orifice strictly smaller than the vent on the requested side. It parses both
    ''' combos, clamps the orifice, then refills the orifice combo with only the sizes below the
    ''' vent.
    ''' </summary>
    Private Sub RecalculateAllowedOrifice(ByVal isProposed As Boolean)
        Dim objVentDiametre, objOrificeDiametre As DeaeratorOrificeDiametre
        If isProposed Then
            objVentDiametre = ParseOrificeDiametre(CStr(cboProposedVentDiametre.SelectedItem))
            objOrificeDiametre = ParseOrificeDiametre(CStr(cboProposedOrificeDiametre.SelectedItem))
        Else
            objVentDiametre = ParseOrificeDiametre(CStr(cboBaseVentDiametre.SelectedItem))
            objOrificeDiametre = ParseOrificeDiametre(CStr(cboBaseOrificeDiametre.SelectedItem))
        End If
        ' Example on the enum's integer values: a vent of 5 with an orifice of 5 or 6 gives an
        ' orifice of 4. The list then runs from UnQuart up to member 4, with 4 selected. An
        ' orifice already below the vent is kept unchanged.
        If objOrificeDiametre >= objVentDiametre Then
            objOrificeDiametre = CType((CInt(objVentDiametre) - 1), DeaeratorOrificeDiametre)
        End If
        If isProposed Then
            ' The upper bound is always vent minus one, matching the clamp above, so the selected
            ' value lies inside the range whenever the orifice is at least UnQuart.
            FeedOrificeDiametre(cboProposedOrificeDiametre, DeaeratorOrificeDiametre.UnQuart, CType((CInt(objVentDiametre) - 1), DeaeratorOrificeDiametre), objOrificeDiametre)
        Else
            FeedOrificeDiametre(cboBaseOrificeDiametre, DeaeratorOrificeDiametre.UnQuart, CType((CInt(objVentDiametre) - 1), DeaeratorOrificeDiametre), objOrificeDiametre)
        End If
    End Sub
    ''' <summary>
    ''' Pushes one side's checked boilers as the link of the named deaerator on the other side,
    ''' through BoilerLinkUpdated.
    ''' </summary>
    Private Sub CopyCheckedBoilerListToBaseProposed(ByVal SourceIsProposed As Boolean, ByVal DeaeratorName As String)
        Dim objBoilerList As List(Of String)
        If SourceIsProposed Then
            objBoilerList = ProposedBoilers.CheckedItems
        Else
            objBoilerList = BaseBoilers.CheckedItems
        End If
        ' The third argument marks the side receiving the link, here the opposite of the source.
        ' The StatusChanged handlers pass their own side instead.
        Dim e As New LinkUpdatedArg(objBoilerList, DeaeratorName, Not SourceIsProposed)
        RaiseEvent BoilerLinkUpdated(Me, e)
    End Sub
    ''' <summary>
    ''' Runs when the proposed boiler list changes. It counts the checked boilers, announces the new
    ''' link, and reports the deaerator as updated. It then recomputes the result lines.
    ''' </summary>
    Private Sub ProposedBoilerListForm_StatusChanged()
        Dim objNewChecked As List(Of String) = ProposedBoilers.CheckedItems
        If objNewChecked Is Nothing Then
            ' A list of Nothing counts as zero. mintBoilersChecked is shared with the base
            ' handler, so it holds the count of whichever list changed last.
            mintBoilersChecked = 0
        Else
            mintBoilersChecked = objNewChecked.Count
        End If
        If mobjProposedDeaerator IsNot Nothing Then
            Dim e As New LinkUpdatedArg(objNewChecked, mobjProposedDeaerator.Name, True)
            RaiseEvent BoilerLinkUpdated(Me, e)
        End If

        ' mboolIsLoading stays True across the ObjectUpdated event and the recalculation, and is
        ' dropped only after both finish.
        mboolIsLoading = True

        If mobjProposedDeaerator IsNot Nothing Then
            Dim objArg As New UpdateEquipmentArg(Of Deaerator)(mintProposedBoilerRoomIndex, CType(mobjProposedDeaerator, Deaerator), True)
            RaiseEvent ObjectUpdated(Me, objArg)
        End If
        CalculateActualResults()
        mboolIsLoading = False
    End Sub
    ''' <summary>
    ''' Base counterpart of the proposed handler, using BaseBoilers, mobjBaseDeaerator and the base
    ''' room index.
    ''' </summary>
    Private Sub BaseBoilerListForm_StatusChanged()
        Dim objNewChecked As List(Of String) = BaseBoilers.CheckedItems
        If objNewChecked Is Nothing Then
            mintBoilersChecked = 0
        Else
            mintBoilersChecked = objNewChecked.Count
        End If
        If mobjBaseDeaerator IsNot Nothing Then
            Dim e As New LinkUpdatedArg(objNewChecked, mobjBaseDeaerator.Name, False)
            RaiseEvent BoilerLinkUpdated(Me, e)
        End If

        mboolIsLoading = True

        If mobjBaseDeaerator IsNot Nothing Then
            Dim objArg As New UpdateEquipmentArg(Of Deaerator)(mintBaseBoilerRoomIndex, CType(mobjBaseDeaerator, Deaerator), False)
            RaiseEvent ObjectUpdated(Me, objArg)
        End If
        CalculateActualResults()
        mboolIsLoading = False
    End Sub
    ''' <summary>
    ''' Gathers both deaerator names, substituting an empty string for a missing deaerator. It hands
    ''' them to the controller's AddNewFeedWater and returns the record that describes the new
    ''' stream.
    ''' </summary>
    Private Function NewFeedWater(ByVal IsProposed As Boolean) As StructInput
        Dim strBase As String = ""
        If mobjBaseDeaerator IsNot Nothing Then
            strBase = mobjBaseDeaerator.Name
        End If
        Dim strProposed As String = ""
        If mobjProposedDeaerator IsNot Nothing Then
            strProposed = mobjProposedDeaerator.Name
        End If
        Dim strLinkedTo As String = ""
        If IsProposed Then
            strLinkedTo = mobjController.BoilerName(mintProposedBoilerRoomIndex, IsProposed)
        Else
            strLinkedTo = mobjController.BoilerName(mintBaseBoilerRoomIndex, IsProposed)
        End If
        ' DirectCast throws InvalidCastException if the controller does not implement
        ' ICanAddNewFeedwater.
        Return DirectCast(mobjController, ICanAddNewFeedwater).AddNewFeedWater(strBase, strProposed)
    End Function
    ''' <summary>
    ''' Re-reads one side's deaerator from the controller by its boiler room index, then refreshes
    ''' that side's controls.
    ''' </summary>
    Public Sub ReloadObject(ByVal IsProposed As Boolean) Implements Boiler_Room.Boilerroom_System.IBoilerForm.ReloadObject
        If Not IsProposed Then
            ' An index of -1 or below means the side has no deaerator, so the reference is cleared
            ' instead of looked up.
            If mintBaseBoilerRoomIndex > -1 Then
                mobjBaseDeaerator = mobjController(False)(mintBaseBoilerRoomIndex)
            Else
                mobjBaseDeaerator = Nothing
            End If

            ' Controls are reset only when no deaerator was found, before the refresh runs.
            If mobjBaseDeaerator Is Nothing Then
                Me.ResetControls(False)
            End If
            RefreshBase()
        Else
            If mintProposedBoilerRoomIndex > -1 Then
                mobjProposedDeaerator = mobjController(True)(mintProposedBoilerRoomIndex)
            Else
                mobjProposedDeaerator = Nothing
            End If

            If mobjProposedDeaerator Is Nothing Then
                Me.ResetControls(True)
            End If
            RefreshProposed()
        End If
    End Sub
    ''' <summary>
    ''' Colours the operating temperature box of one side by scanning the error stack without losing
    ''' it. Items are popped into a holding stack, and matching ones turn the box to the invalid
    ''' colour. All items are then poured back.
    ''' </summary>
    Private Sub UpdateInvalidTextbox(ByVal ErrorStack As Stack(Of ValidationItem), ByVal IsProposed As Boolean)
        Dim objProcessedStack As New Stack(Of ValidationItem)
        Dim objValidationItem As New ValidationItem
        If Not IsProposed Then
            ' The box is reset to the valid colour first, so an error fixed since the last run no
            ' longer shows as invalid.
            txtBaseOperatingTemperature.ForeColor = Constants.VALID_FORECOLOR

            While ErrorStack.Count > 0
                objValidationItem = CType(ErrorStack.Pop, ValidationItem)
                objProcessedStack.Push(objValidationItem)
                ' An item applies only when its Name is the form name plus this side's suffix,
                ' which is the same suffix ValidateBase passes to ValidateEquipment.
                If objValidationItem.Name = Me.Name & ResourcesUtil.GetString(STR_BASE_SMALL, LanguageSelection.Default) Then
                    Select Case objValidationItem.PropertyID
                        Case enumDeaerator.OperatingTemperature
                            txtBaseOperatingTemperature.ForeColor = Constants.INVALID_FORECOLOR

                    End Select
                End If
            End While
            ' Popping twice restores the original order. With A on top of B, the holding stack
            ' ends with B on top, and pouring back puts A on top again.
            While objProcessedStack.Count > 0
                ErrorStack.Push(objProcessedStack.Pop)
            End While
        Else
            txtProposedOperatingTemperature.ForeColor = Constants.VALID_FORECOLOR

            While ErrorStack.Count > 0
                objValidationItem = CType(ErrorStack.Pop, ValidationItem)
                objProcessedStack.Push(objValidationItem)
                If objValidationItem.Name = Me.Name & ResourcesUtil.GetString(STR_PROPOSED_SMALL, LanguageSelection.Default) Then
                    Select Case objValidationItem.PropertyID
                        Case enumDeaerator.OperatingTemperature
                            txtProposedOperatingTemperature.ForeColor = Constants.INVALID_FORECOLOR

                    End Select
                End If
            End While
            While objProcessedStack.Count > 0
                ErrorStack.Push(objProcessedStack.Pop)
            End While
        End If
    End Sub
    ''' <summary>
    ''' Validates base then proposed into one stack, so the proposed errors end up on top. A missing
    ''' stack is created first.
    ''' </summary>
    Public Function ValidateForm(Optional ByVal ValidationItems As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem) Implements Boiler_Room.Boilerroom_System.IBoilerForm.ValidateForm
        If ValidationItems Is Nothing Then ValidationItems = New Stack(Of ValidationItem)

        ValidationItems = ValidateBase(ValidationItems)

        ValidationItems = ValidateProposed(ValidationItems)

        Return ValidationItems
    End Function
    ''' <summary>
    ''' Validates the Deaerator with the supplied properties. Usually called when the form is about to close.
    ''' </summary>
    ''' <remarks></remarks>
    Public Function ValidateBase(Optional ByVal ValidationItems As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem) Implements Boiler_Room.Boilerroom_System.IBoilerForm.ValidateBase
        ' A side without a deaerator returns the stack untouched and raises no ValidationError.
        If ValidationItems Is Nothing Then ValidationItems = New Stack(Of ValidationItem)
        If mobjBaseDeaerator Is Nothing Then Return ValidationItems

        ' The side suffix passed here becomes part of each item's Name, which UpdateInvalidTextbox
        ' matches against.
        ValidationItems = DirectCast(mobjBaseDeaerator, IValidateEquipment).ValidateEquipment(ResourcesUtil.GetString(STR_BASE_SMALL, LanguageSelection.Default), ValidationItems)

        ' The text box colours are updated before ValidationError is raised, so listeners see the
        ' form already marked.
        UpdateInvalidTextbox(ValidationItems, False)
        'If this method is called from a parent form, you need to update the ValidateItems in the ValidateForm function.
        RaiseEvent ValidationError(Me, New ValidationArgs(ValidationItems))

        Return ValidationItems
    End Function

    Public Function ValidateProposed(Optional ByVal ValidationItems As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem) Implements Boiler_Room.Boilerroom_System.IBoilerForm.ValidateProposed
        If ValidationItems Is Nothing Then ValidationItems = New Stack(Of ValidationItem)
        If mobjProposedDeaerator Is Nothing Then Return ValidationItems

        ' Same steps as ValidateBase, using the proposed suffix and deaerator.
        ValidationItems = DirectCast(mobjProposedDeaerator, IValidateEquipment).ValidateEquipment(ResourcesUtil.GetString(STR_PROPOSED_SMALL, LanguageSelection.Default), ValidationItems)

        UpdateInvalidTextbox(ValidationItems, True)
        'If this method is called from a parent form, you need to update the ValidateItems in the ValidateForm function.
        RaiseEvent ValidationError(Me, New ValidationArgs(ValidationItems))

        Return ValidationItems
    End Function

    ''' <summary>
    ''' Asks the controller for both sides' results on every call and rebuilds the four result
    ''' lines. It skips the controls entirely when the combined result equals the last one shown.
    ''' </summary>
    Private Sub CalculateActualResults()
        If mobjController Is Nothing Then Exit Sub

        ' Each side's calculation is told whether any boiler is checked on that side,
        ' independently of mintBoilersChecked.
        Dim objBaseBoilerChecked As Boolean = BaseBoilers.CheckedItems.Count > 0
        Dim objProposedBoilerChecked As Boolean = ProposedBoilers.CheckedItems.Count > 0

        Dim objBaseResult As structDeaeratorActualResults = mobjController.DeaeratorCalculateActualResults(mobjBaseDeaerator, objBaseBoilerChecked, False)
        Dim objProposedResult As structDeaeratorActualResults = mobjController.DeaeratorCalculateActualResults(mobjProposedDeaerator, objProposedBoilerChecked, True)

        Dim objStruct As New structDeaeratorLineNode(objBaseResult, objProposedResult, mobjController.UnitManager)

        ' mstructResults caches the last displayed struct, so an unchanged result costs no control
        ' updates or cursor change.
        If mstructResults.Equals(objStruct) Then
            Exit Sub
        End If

        ' The wait cursor covers only the four node assignments and is restored right after them.
        Me.Cursor = Cursors.WaitCursor

        ucLineSteamUsed.Node = objStruct.SteamUsed
        ucLineOutletFlow.Node = objStruct.OutletFlow
        ucLineInletTemperature.Node = objStruct.InletTemperature
        ucLineSteamToAtmosphere.Node = objStruct.SteamToAtmosphere
        Me.Cursor = Cursors.Default

        ' The cache is stored only after the controls have been updated.
        mstructResults = objStruct
    End Sub
    ''' <summary>
    ''' Opens the stream named in the feedwater combo of the side whose button was clicked. The base
    ''' side returns early when its combo text is empty.
    ''' </summary>
    Private Sub ShowFeedwater(ByVal sender As Object, ByVal e As EventArgs)
        If sender.Equals(cmdBaseShowFeedWater) Then
            If IsNullOrEmptyString(cboBaseFeedWaterName.Text) Then Exit Sub
            mobjController.ShowHeatRecoveryStream(cboBaseFeedWaterName.Text)
        ElseIf sender.Equals(cmdProposedShowFeedWater) Then
            mobjController.ShowHeatRecoveryStream(cboProposedFeedWaterName.Text)
        End If
    End Sub
    ''' <summary>
    ''' Passes the boiler name straight to the controller, which opens that equipment.
    ''' </summary>
    Private Sub ShowBoiler(ByVal Name As String)
        mobjController.ShowEquipment(Name)
    End Sub


#End Region

End Class
End Namespace
