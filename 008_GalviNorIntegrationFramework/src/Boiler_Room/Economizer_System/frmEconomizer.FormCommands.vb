' Validates the base and proposed economizer, wires the form's controls to their handlers,
' forwards toolbar and context-menu commands to the controller by form Name, and redraws the
' result line nodes. The mboolIsLoading flag is shared state: ValidateForm and
' LineNode_UnitChanged set it around their work, and both validation methods check it on entry and
' return at once while it is set. AddEventHandlers and RemoveEventHandlers must stay paired, or a
' handler can end up attached twice or left attached. CalculateActualResults caches its last node
' set in mstructResults and redraws only when the new set differs from it.
Imports System.ComponentModel
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Util.Form
Imports GalviNor.Integration.Framework.BaseFramework.Record
Imports GalviNor.Integration.LanguageResources

Namespace Boiler_Room.Economizer_System

    Partial Public Class frmEconomizer
        Inherits Form
        Implements IBoilerForm, IBoilerForm(Of Economizer), IBoilerLinkForm, IEconomizerLinkForm, IForm, IMultiLangualForm, IHelpForm

#Region " Window Form Designer generated code "

#End Region

#Region " Privates fields "
        ''' <summary>
        ''' Tracks whether frmEconomizer_Enter has called SuspendLayout while the tab was hidden and
        ''' not yet resumed. It keeps repeated Enter events from stacking further suspensions.
        ''' </summary>
        Private mboolEnterLayoutSuspended As Boolean = False

#Region " Delegates "

#End Region

#Region " Constants "

#End Region

#End Region

#Region " Methods "
        ''' <summary>
        ''' Resets the proposed economizer's IsValid to True, then clears it again if neither
        ''' proposed list has a checked item. Both the error pushed here and whatever
        ''' ValidateEquipment adds go onto the same stack, and ValidationError is raised with that
        ''' stack in every case, even when nothing was pushed.
        ''' </summary>
        Public Function ValidateProposed(Optional ValidationItems As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem) Implements IBoilerForm.ValidateProposed

            ' While loading, the argument is returned as passed, so a caller that gave Nothing
            ' gets Nothing back.
            If mboolIsLoading Then Return ValidationItems

            If ValidationItems Is Nothing Then ValidationItems = New Stack(Of ValidationItem)

            ' With no proposed economizer the stack is left untouched, but the event below still
            ' fires.
            If mobjProposedEconomizer IsNot Nothing Then
                mobjProposedEconomizer.IsValid = True

                ' And evaluates both counts. The error needs both to be zero: one checked
                ' connector and zero checked economizers gives no error.
                If ProposedConnectors.CheckedItems.Count.Equals(0) _
                   And ProposedEconomizers.CheckedItems.Count.Equals(0) Then

                    ' The item name is the economizer's Name followed by the localized proposed
                    ' suffix, so the message points to the proposed side.
                    ValidationItems.Push(New ValidationItem(mobjProposedEconomizer.Name & ResourcesUtil.GetString(STR_PROPOSED_SMALL),
                                                           ResourcesUtil.GetString(STR_BAD_CONNECTION),
                                                           enumSeverity.Errors,
                                                           -1,
                                                           BaseEquipmentType.ECONOMIZER))
                    mobjProposedEconomizer.IsValid = False
                End If
                ' ValidateEquipment receives the same stack, and its return value replaces the
                ' local reference that is raised and returned below.
                ValidationItems = mobjProposedEconomizer.ValidateEquipment(STR_PROPOSED_SMALL, ValidationItems)
            End If

            RaiseEvent ValidationError(Me, New ValidationArgs(ValidationItems))

            Return ValidationItems
        End Function

        ''' <summary>
        ''' Runs the base and proposed checks on one shared stack. Only a call made with no stack
        ''' counts as the outer call, and only that call adds the summary items and raises the
        ''' update events.
        ''' </summary>
        Public Function ValidateForm(Optional ValidationItems As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem) Implements IBoilerForm.ValidateForm

            If mboolIsLoading Then Return ValidationItems

            ' Marks this call as the outermost one. A call from ValidateProposed-style chaining
            ' that passes a stack skips the final event block.
            Dim boolIsInputNull As Boolean = False

            If ValidationItems Is Nothing Then
                boolIsInputNull = True
                ValidationItems = New Stack(Of ValidationItem)
            End If

            ValidateBase(ValidationItems)
            ' The return value is discarded, so this relies on the stack being filled in place.
            ValidateProposed(ValidationItems)

            If boolIsInputNull Then
                ' While the flag is set, any re-entrant call to ValidateForm or ValidateProposed
                ' made by the event handlers returns at once, so validation cannot recurse.
                mboolIsLoading = True

                ' These name-only items with type NONE are pushed last, so they sit on top of the
                ' stack and are popped first.
                If mobjBaseEconomizer IsNot Nothing Then ValidationItems.Push(New ValidationItem(Name & ResourcesUtil.GetString(STR_BASE_SMALL), BaseEquipmentType.NONE))
                If mobjProposedEconomizer IsNot Nothing Then ValidationItems.Push(New ValidationItem(Name & ResourcesUtil.GetString(STR_PROPOSED_SMALL), BaseEquipmentType.NONE))

                RaiseEvent ValidationError(Me, New ValidationArgs(ValidationItems))

                ' The base side passes False and the proposed side passes True, each with its own
                ' boiler-room index, so subscribers can tell the two apart.
                If mobjBaseEconomizer IsNot Nothing Then RaiseEvent ObjectUpdated(Me, New UpdateEquipmentArg(Of Economizer)(mintBaseBoilerRoomIndex, mobjBaseEconomizer, False))
                If mobjProposedEconomizer IsNot Nothing Then RaiseEvent ObjectUpdated(Me, New UpdateEquipmentArg(Of Economizer)(mintProposedBoilerRoomIndex, mobjProposedEconomizer, True))

                mboolIsLoading = False
            End If
            Return ValidationItems
        End Function
        ''' <summary>
        ''' Event raise by an object that is subscribed to this form.
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub AddEventHandlers() Implements IForm.AddEventHandlers
            ' Enter also reaches frmEconomizer_Enter through its Handles clause, so both handlers
            ' run on each Enter.
            AddHandler Enter, AddressOf Form_Enter
            AddHandler LineStreamInfo.LinkClicked, AddressOf Stream_HyperLinkClick

            AddHandler cmdHxDefinition.Click, AddressOf ShowHxDefinition

            ' Update form when equipment checkbox is clicked
            AddHandler BaseConnectors.StatusChanged, AddressOf BoilerList_StatusChanged
            ' Base and proposed lists share the same handlers, so the handlers must work out the
            ' side from the sender.
            AddHandler BaseEconomizers.StatusChanged, AddressOf mEconomizerListForm_StatusChanged
            AddHandler UcBaseStreamLink.ShowStreamClicked, AddressOf Stream_HyperLinkClick

            ' On Link Clicked
            AddHandler BaseConnectors.LinkClicked, AddressOf ShowEquipment
            AddHandler BaseEconomizers.LinkClicked, AddressOf ShowEquipment

            AddHandler cmdAddBaseEconomizer.Click, AddressOf AddBaseEconomizer

            AddHandler txtBaseApproachTemperature.Validating, AddressOf BaseEquipmentChanged 'This event might be redundant. 
            AddHandler txtBaseExchangerDeltaTemperature.Validating, AddressOf BaseEquipmentChanged 'This event might be redundant. 
            AddHandler chkBaseHasLoop.Click, AddressOf BaseCboEquipmentChanged
            AddHandler cboBaseEconomizerType.SelectedValueChanged, AddressOf BaseCboEquipmentChanged
            ' The three base text boxes share one KeyPress handler, and their Validating events
            ' share BaseEquipmentChanged.
            AddHandler txtBaseApproachTemperature.KeyPress, AddressOf BaseKey_Pressed
            AddHandler txtBaseExchangerDeltaTemperature.KeyPress, AddressOf BaseKey_Pressed
            AddHandler txtBaseFluegasUsed.Validating, AddressOf BaseEquipmentChanged
            AddHandler txtBaseFluegasUsed.KeyPress, AddressOf BaseKey_Pressed
            ' Update form when equipment checkbox is clicked
            AddHandler ProposedConnectors.StatusChanged, AddressOf BoilerList_StatusChanged
            AddHandler ProposedEconomizers.StatusChanged, AddressOf mEconomizerListForm_StatusChanged
            AddHandler UcProposedStreamLink.ShowStreamClicked, AddressOf Stream_HyperLinkClick

            ' On Link Clicked
            AddHandler ProposedConnectors.LinkClicked, AddressOf ShowEquipment
            AddHandler ProposedEconomizers.LinkClicked, AddressOf ShowEquipment
            ' Toggling this checkbox goes through the same path as editing a proposed text field.
            AddHandler cbDefineHxToBeReuse.CheckedChanged, AddressOf ProposedEquipmentChanged
            ' Add proposed
            AddHandler cmdAddProposedEconomizer.Click, AddressOf AddProposedEconomizer

            AddHandler txtProposedApproachTemperature.Validating, AddressOf ProposedEquipmentChanged 'This event might be redundant. 
            AddHandler txtProposedExchangerDeltaTemperature.Validating, AddressOf ProposedEquipmentChanged 'This event might be redundant. 
            AddHandler chkProposedHasLoop.Click, AddressOf ProposedCboEquipmentChanged
            AddHandler cboProposedEconomizerType.SelectedValueChanged, AddressOf ProposedCboEquipmentChanged
            AddHandler txtProposedApproachTemperature.KeyPress, AddressOf ProposedKey_Pressed
            AddHandler txtProposedExchangerDeltaTemperature.KeyPress, AddressOf ProposedKey_Pressed
            AddHandler txtProposedFluegasUsed.Validating, AddressOf ProposedEquipmentChanged
            AddHandler txtProposedFluegasUsed.KeyPress, AddressOf ProposedKey_Pressed

            ' Show help on mouse enter
            AddHandler cmdHelpBoilerConnectedToCondensingEconomizer.MouseEnter, AddressOf ShowHandCursor
            AddHandler cmdHelpEconomizerAssociatedWithThisCondensingEconomizer.MouseEnter, AddressOf ShowHandCursor
            AddHandler cmdHelpStreamName.MouseEnter, AddressOf ShowHandCursor
            AddHandler cmdHelpUseBaseCase.MouseEnter, AddressOf ShowHandCursor
            AddHandler cmdHelpBoilerConnectedToCondensingEconomizer.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpEconomizerAssociatedWithThisCondensingEconomizer.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpStreamName.MouseLeave, AddressOf ShowDefaultCursor
            AddHandler cmdHelpUseBaseCase.MouseLeave, AddressOf ShowDefaultCursor
            ' The four help buttons and the two collapsible panels all funnel into ShowHelp.
            AddHandler cmdHelpBoilerConnectedToCondensingEconomizer.Click, AddressOf ShowHelp
            AddHandler cmdHelpEconomizerAssociatedWithThisCondensingEconomizer.Click, AddressOf ShowHelp
            AddHandler cmdHelpStreamName.Click, AddressOf ShowHelp
            AddHandler cmdHelpUseBaseCase.Click, AddressOf ShowHelp
            AddHandler UcCollapsiblePanel1.Show_Help, AddressOf ShowHelp
            AddHandler UcCollapsiblePanel6.Show_Help, AddressOf ShowHelp

            ' Toolbar commands go to parameterless private methods that forward to the controller
            ' using this form's Name.
            AddHandler UcEquipmentBar1.CopyBaseToProposed, AddressOf CopyBaseToProposed
            AddHandler UcEquipmentBar1.CopyProposedToBase, AddressOf CopyProposedToBase
            AddHandler UcEquipmentBar1.Delete, AddressOf Delete
            AddHandler UcEquipmentBar1.Print, AddressOf Print
            AddHandler UcEquipmentBar1.ShowPdfReport, AddressOf PrintPDF

            ' Events to detect Line Node unit changed
            AddHandler LineEnergyAvailableInFluegasAboveDewpoint.UnitChanged, AddressOf LineNode_UnitChanged
            ' All ten line nodes share one handler, which gets told apart only by the Tag passed
            ' with the event.
            AddHandler LineFinalFlueGasTemperature.UnitChanged, AddressOf LineNode_UnitChanged
            AddHandler LineFlueGasFlowRate.UnitChanged, AddressOf LineNode_UnitChanged
            AddHandler LineFluegasInletTemperature.UnitChanged, AddressOf LineNode_UnitChanged
            AddHandler LineFlueGasWaterDewpoint.UnitChanged, AddressOf LineNode_UnitChanged
            AddHandler LineHeatRecoveredAboveDewpoint.UnitChanged, AddressOf LineNode_UnitChanged
            AddHandler LineHeatRecoveryBelowDewpoint.UnitChanged, AddressOf LineNode_UnitChanged
            AddHandler LineRemainingHeat.UnitChanged, AddressOf LineNode_UnitChanged
            AddHandler LineStreamInfo.UnitChanged, AddressOf LineNode_UnitChanged
            AddHandler LineTotalEnergyAvailableFluegas.UnitChanged, AddressOf LineNode_UnitChanged

            ' add all controls to HighLight to Help manager
            mobjHighlightManager.AddControlsToHighlight(New Control() {
                PanelBoilersConnectedToThisCondensingEconomizer,
                PanelEconomizersAssociatedWithThisCondensingEconomizer,
                PanelStreamName,
                PanelUseBaseCaseHeatExchanger
                })
        End Sub
        ''' <summary>
        ''' Event unsubscribe from this form.
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub RemoveEventHandlers() Implements IForm.RemoveEventHandlers
            ' Each RemoveHandler here must match an AddHandler above with the same event and
            ' method; otherwise a later AddEventHandlers call would attach the handler a second
            ' time.
            RemoveHandler Enter, AddressOf Form_Enter
            RemoveHandler LineStreamInfo.LinkClicked, AddressOf Stream_HyperLinkClick

            RemoveHandler cmdHxDefinition.Click, AddressOf ShowHxDefinition
            ' Update form when equipment checkbox is clicked
            RemoveHandler BaseConnectors.StatusChanged, AddressOf BoilerList_StatusChanged
            RemoveHandler BaseEconomizers.StatusChanged, AddressOf mEconomizerListForm_StatusChanged

            RemoveHandler UcBaseStreamLink.ShowStreamClicked, AddressOf Stream_HyperLinkClick

            ' On Link Clicked
            RemoveHandler BaseConnectors.LinkClicked, AddressOf ShowEquipment
            RemoveHandler BaseEconomizers.LinkClicked, AddressOf ShowEquipment

            RemoveHandler cmdAddBaseEconomizer.Click, AddressOf AddBaseEconomizer

            RemoveHandler txtBaseApproachTemperature.Validating, AddressOf BaseEquipmentChanged
            RemoveHandler txtBaseExchangerDeltaTemperature.Validating, AddressOf BaseEquipmentChanged
            RemoveHandler chkBaseHasLoop.Click, AddressOf BaseCboEquipmentChanged
            RemoveHandler cboBaseEconomizerType.SelectedValueChanged, AddressOf BaseCboEquipmentChanged
            RemoveHandler txtBaseApproachTemperature.KeyPress, AddressOf BaseKey_Pressed
            RemoveHandler txtBaseExchangerDeltaTemperature.KeyPress, AddressOf BaseKey_Pressed
            RemoveHandler txtBaseFluegasUsed.Validating, AddressOf BaseEquipmentChanged
            RemoveHandler txtBaseFluegasUsed.KeyPress, AddressOf BaseKey_Pressed

            ' Update form when equipment checkbox is clicked
            RemoveHandler ProposedConnectors.StatusChanged, AddressOf BoilerList_StatusChanged
            RemoveHandler ProposedEconomizers.StatusChanged, AddressOf mEconomizerListForm_StatusChanged
            RemoveHandler UcProposedStreamLink.ShowStreamClicked, AddressOf Stream_HyperLinkClick

            ' On Link Clicked
            RemoveHandler ProposedConnectors.LinkClicked, AddressOf ShowEquipment
            RemoveHandler ProposedEconomizers.LinkClicked, AddressOf ShowEquipment
            RemoveHandler cbDefineHxToBeReuse.CheckedChanged, AddressOf ProposedEquipmentChanged

            ' Add proposed
            RemoveHandler cmdAddProposedEconomizer.Click, AddressOf AddProposedEconomizer

            RemoveHandler txtProposedApproachTemperature.Validating, AddressOf ProposedEquipmentChanged
            RemoveHandler txtProposedExchangerDeltaTemperature.Validating, AddressOf ProposedEquipmentChanged
            RemoveHandler chkProposedHasLoop.Click, AddressOf ProposedCboEquipmentChanged
            RemoveHandler cboProposedEconomizerType.SelectedValueChanged, AddressOf ProposedCboEquipmentChanged
            RemoveHandler txtProposedApproachTemperature.KeyPress, AddressOf ProposedKey_Pressed
            RemoveHandler txtProposedExchangerDeltaTemperature.KeyPress, AddressOf ProposedKey_Pressed
            RemoveHandler txtProposedFluegasUsed.Validating, AddressOf ProposedEquipmentChanged
            RemoveHandler txtProposedFluegasUsed.KeyPress, AddressOf ProposedKey_Pressed

            ' Show help on mouse enter
            RemoveHandler cmdHelpBoilerConnectedToCondensingEconomizer.MouseEnter, AddressOf ShowHandCursor
            RemoveHandler cmdHelpEconomizerAssociatedWithThisCondensingEconomizer.MouseEnter, AddressOf ShowHandCursor
            RemoveHandler cmdHelpStreamName.MouseEnter, AddressOf ShowHandCursor
            RemoveHandler cmdHelpUseBaseCase.MouseEnter, AddressOf ShowHandCursor
            RemoveHandler cmdHelpBoilerConnectedToCondensingEconomizer.MouseLeave, AddressOf ShowDefaultCursor
            RemoveHandler cmdHelpEconomizerAssociatedWithThisCondensingEconomizer.MouseLeave, AddressOf ShowDefaultCursor
            RemoveHandler cmdHelpStreamName.MouseLeave, AddressOf ShowDefaultCursor
            RemoveHandler cmdHelpUseBaseCase.MouseLeave, AddressOf ShowDefaultCursor
            RemoveHandler cmdHelpBoilerConnectedToCondensingEconomizer.Click, AddressOf ShowHelp
            RemoveHandler cmdHelpEconomizerAssociatedWithThisCondensingEconomizer.Click, AddressOf ShowHelp
            RemoveHandler cmdHelpStreamName.Click, AddressOf ShowHelp
            RemoveHandler cmdHelpUseBaseCase.Click, AddressOf ShowHelp
            RemoveHandler UcCollapsiblePanel1.Show_Help, AddressOf ShowHelp
            RemoveHandler UcCollapsiblePanel6.Show_Help, AddressOf ShowHelp
            ' Toolbar handlers are removed in the same order they were added.
            RemoveHandler UcEquipmentBar1.CopyBaseToProposed, AddressOf CopyBaseToProposed
            RemoveHandler UcEquipmentBar1.CopyProposedToBase, AddressOf CopyProposedToBase
            RemoveHandler UcEquipmentBar1.Delete, AddressOf Delete
            RemoveHandler UcEquipmentBar1.Print, AddressOf Print
            RemoveHandler UcEquipmentBar1.ShowPdfReport, AddressOf PrintPDF

            ' Events to detect Line Node unit changed
            RemoveHandler LineEnergyAvailableInFluegasAboveDewpoint.UnitChanged, AddressOf LineNode_UnitChanged
            RemoveHandler LineFinalFlueGasTemperature.UnitChanged, AddressOf LineNode_UnitChanged
            RemoveHandler LineFlueGasFlowRate.UnitChanged, AddressOf LineNode_UnitChanged
            RemoveHandler LineFluegasInletTemperature.UnitChanged, AddressOf LineNode_UnitChanged
            RemoveHandler LineFlueGasWaterDewpoint.UnitChanged, AddressOf LineNode_UnitChanged
            RemoveHandler LineHeatRecoveredAboveDewpoint.UnitChanged, AddressOf LineNode_UnitChanged
            RemoveHandler LineHeatRecoveryBelowDewpoint.UnitChanged, AddressOf LineNode_UnitChanged
            RemoveHandler LineRemainingHeat.UnitChanged, AddressOf LineNode_UnitChanged
            RemoveHandler LineStreamInfo.UnitChanged, AddressOf LineNode_UnitChanged
            RemoveHandler LineTotalEnergyAvailableFluegas.UnitChanged, AddressOf LineNode_UnitChanged

        End Sub
        ''' <summary>
        ''' Handle Line Node unit changed
        ''' </summary>
        ''' <param name="Unit"></param>
        ''' <param name="Tag"></param>
        ''' <remarks></remarks>
        Private Sub LineNode_UnitChanged(ByVal Unit As Units.AUnit, ByVal Tag As Integer)
            ' And evaluates both operands, and the update runs only when a controller exists and
            ' Tag is zero or more. For example, a Tag of -1 changes nothing.
            If mobjController IsNot Nothing And Tag >= 0 Then
                ' Raising the loading flag makes any validation triggered during the unit update
                ' return early.
                mboolIsLoading = True
                ' Tag is passed as the index together with the economizer equipment type, so the
                ' unit is stored per node.
                mobjController.UnitManager.SetUnitFor(BaseEquipmentType.ECONOMIZER, Tag, Unit)
                mboolIsLoading = False
            End If
        End Sub


        ''' <summary>
        ''' Copy the current base in the proposed
        ''' </summary>
        ''' <remarks>
        ''' Copy the current base in the proposed and set all flag as it is not a new 
        ''' proposed
        ''' </remarks>
        Private Sub CopyBaseToProposed()
            ' The copy is done by the controller under this form's Name. The copy combo is then
            ' refreshed from whether the base and proposed fields are set at that moment.
            mobjController.CopyEquipmentBaseToProposed(Name, False)
            UcEquipmentBar1.UpdateCopyCombobox(mobjBaseEconomizer IsNot Nothing, mobjProposedEconomizer IsNot Nothing)
        End Sub
        ''' <summary>
        ''' Copy the proposed into the current base
        ''' </summary>
        ''' <remarks>
        ''' Copy the proposed into the base and set all flag to TRUE all currently existing
        ''' base
        ''' </remarks>
        Private Sub CopyProposedToBase()
            ' Mirrors CopyBaseToProposed in the other direction, then refreshes the copy combo the
            ' same way.
            mobjController.CopyEquipmentProposedtoBase(Name, False)
            UcEquipmentBar1.UpdateCopyCombobox(mobjBaseEconomizer IsNot Nothing, mobjProposedEconomizer IsNot Nothing)
        End Sub
        ''' <summary>
        ''' Delete the form
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub Delete()
            ' Also reached from the context menu's second item, set up in InitializeContextMenu.
            mobjController.Delete(Name)
        End Sub
        ''' <summary>
        ''' Print the current form.
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub Print()
            ' The controller prints the form identified by Name.
            mobjController.Print(Name)
        End Sub
        ''' <summary>
        ''' Print with mygraph
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub PrintPDF()
            ' Like Print, but uses the controller's PDF path.
            mobjController.PrintPDF(Name)
        End Sub
        ''' <summary>
        ''' Initialize context menu
        ''' </summary>
        ''' <remarks>
        ''' Create the context menu with Rename and Delete item
        ''' the context menu is set to the ContectMenuStrip Form's
        ''' properties.
        ''' </remarks>
        Private Sub InitializeContextMenu()
            ' The items are addressed by position, 0 then 1, in the order they are added. Adding
            ' or reordering items shifts the names and handlers below.
            Dim lobjContextStrip As New ContextMenuStrip

            lobjContextStrip.Items.Add(ResourcesUtil.GetString(STR_RENAME))
            lobjContextStrip.Items.Add(ResourcesUtil.GetString(STR_DELETE))

            lobjContextStrip.Items(0).Name = "cmdRename"
            lobjContextStrip.Items(1).Name = "cmdDelete"

            ContextMenuStrip = lobjContextStrip

            ' Rename and Delete take no parameters. Visual Basic's relaxed delegate conversion
            ' lets them handle Click anyway.
            AddHandler lobjContextStrip.Items(0).Click, AddressOf Rename
            AddHandler lobjContextStrip.Items(1).Click, AddressOf Delete
        End Sub
        Private Sub Form_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
            ' Forwards Enter to OnGotFocus, so GotFocus subscribers are notified when the form is
            ' entered.
            Me.OnGotFocus(e)
        End Sub

        ''' <summary>
        ''' Enter can also fire when focus returns from a message box while the tab is hidden. In
        ''' that case layout is suspended once. When the tab is visible, the flag is cleared, layout
        ''' is resumed and the form is refreshed.
        ''' </summary>
        Private Sub frmEconomizer_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Enter
            ' Need to check that the form is visible using the
            ' controller because the get focused may be return by
            ' a message box or another control (exception)
            If Not mobjController.IsTabbedDocumentVisible(Me.Name) Then
                If Not mboolEnterLayoutSuspended Then
                    SuspendLayout()
                    mboolEnterLayoutSuspended = True
                End If
            Else
                mboolEnterLayoutSuspended = False
                ResumeLayout()
                RefreshForm()
            End If
        End Sub
        Private Sub Form_Closed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
            ' Tells the controller which form closed, by Name.
            mobjController.FormClosed(Name)
        End Sub

        ''' <summary>
        ''' Calculate actual
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub CalculateActualResults()
            ' A side counts as linked when at least one connector or economizer is checked. For
            ' example, 0 connectors and 2 economizers gives True.
            Dim lboolBaseLinked As Boolean = (Not BaseConnectors.CheckedItems.Count.Equals(0)) _
                Or (Not BaseEconomizers.CheckedItems.Count.Equals(0))

            Dim lboolProposedLinked As Boolean = (Not ProposedConnectors.CheckedItems.Count.Equals(0)) _
                Or (Not ProposedEconomizers.CheckedItems.Count.Equals(0))

            If lboolBaseLinked Then
                ' The controller confirms the link only when the lists show something checked.
                ' With both lists empty the flag stays False and the controller is not asked.
                lboolBaseLinked = mobjController.IsEconomizerLinkedToConnector(mobjBaseEconomizer, False)
            End If

            If lboolProposedLinked Then
                lboolProposedLinked = mobjController.IsEconomizerLinkedToConnector(mobjProposedEconomizer, True)
            End If

            ' Both sides are always calculated. The last argument selects base (False) or proposed
            ' (True).
            Dim lobjBase As structEconomizerActualResults = mobjController.EconomizerCalculateActualResults(mobjBaseEconomizer, mobjBaseProcessStream, lboolBaseLinked, False)
            Dim lobjProposed As structEconomizerActualResults = mobjController.EconomizerCalculateActualResults(mobjProposedEconomizer, mobjProposedProcessStream, lboolProposedLinked, True)

            ' The line nodes are built from both result sets and the unit manager, so the
            ' comparison below covers the values as built with it.
            Dim lobjResults As structEconomizerLineNodes = New structEconomizerLineNodes(lobjBase, lobjProposed, mobjController.UnitManager)

            ' If the new node set equals the cached one, the method returns before any cursor
            ' change or redraw.
            If mstructResults.Equals(lobjResults) Then Return

            ' The wait cursor covers the node assignments and is restored before the cache is
            ' updated.
            Cursor = Cursors.WaitCursor

            'Result Tab
            LineFluegasInletTemperature.Node = lobjResults.FluegasInletTemperature
            LineFlueGasFlowRate.Node = lobjResults.FlueGasFlowRate
            LineFlueGasWaterDewpoint.Node = lobjResults.FlueGasWaterDewpoint
            LineEnergyAvailableInFluegasAboveDewpoint.Node = lobjResults.EnergyAvailableInFluegasAboveDewpoint
            LineTotalEnergyAvailableFluegas.Node = lobjResults.TotalEnergyAvailableFluegas
            LineStreamInfo.Node = lobjResults.StreamInfo
            LineHeatRecoveredAboveDewpoint.Node = lobjResults.HeatRecoveredAboveDewpoint
            LineHeatRecoveryBelowDewpoint.Node = lobjResults.HeatRecoveryBelowDewpoint
            LineFinalFlueGasTemperature.Node = lobjResults.FinalFlueGasTemperature
            LineRemainingHeat.Node = lobjResults.RemainingHeat

            Cursor = Cursors.Default

            ' The cache is updated only after every node has been assigned, so the next call
            ' compares against what is on screen.
            mstructResults = lobjResults

        End Sub

#End Region

    End Class

End Namespace
