' Implements the economizer editor form's event handling for a base case and a proposed case, each
' held in its own economizer object (mobjBaseEconomizer, mobjProposedEconomizer). User edits, link
' list changes and heat exchanger dialog results are written into these objects, then passed on
' through ObjectUpdated, ConnectorLinkUpdated or EconomizerLinkUpdated, followed by validation.
' The shared mboolIsLoading flag is set while controls are filled or refreshed, so change events
' fired during that work return early instead of re-entering the handlers. Localized captions,
' help keywords and theme colors are set here too. Most other work is delegated to mobjController.
Option Strict Off
Option Explicit On
Imports System.Windows.Forms
Imports GalviNor.Util
Imports GalviNor.Units
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger.NTU
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.LanguageResources.Constants
Imports GalviNor.Integration.LanguageResources.Constants.Equipment_definition

Namespace Boiler_Room.Economizer_System
Partial Public Class frmEconomizer
    Inherits System.Windows.Forms.Form
    Implements IBoilerForm, IBoilerForm(Of Economizer), IBoilerLinkForm, IEconomizerLinkForm, IForm, IMultiLangualForm, IHelpForm

#Region " Implements IMultilingual "
    ''' <summary>
    ''' Rebuilds every caption on the form from the resource strings of the current language. The
    ''' title uses the base economizer's name, falls back to the proposed one, and stays empty if
    ''' neither exists.
    ''' </summary>
    Private Sub UpdateFormLabels() Implements IMultiLangualForm.UpdateFormLabels
        'Update title bar
        Dim EquipmentName As String = ""
        If mobjBaseEconomizer IsNot Nothing Then
            EquipmentName = mobjBaseEconomizer.Name
        ElseIf mobjProposedEconomizer IsNot Nothing Then
            EquipmentName = mobjProposedEconomizer.Name
        End If
        ' For example, with no economizer loaded the title is the localized economizer text
        ' followed by " - " and nothing after it.
        UcEquipmentBar1.Title = ResourcesUtil.GetString(STR_ECONOMIZER) + " - " + EquipmentName
        'Update Ribbon button
        cmdAddBaseEconomizer.Text = ResourcesUtil.GetString(STR_ADD_ECONOMIZER)
        ' Both add buttons share one caption. Which case gets a new economizer depends only on the
        ' handler wired to each button.
        cmdAddProposedEconomizer.Text = ResourcesUtil.GetString(STR_ADD_ECONOMIZER)
        'Update form controls
        UcCollapsiblePanel2.HeaderTitle = ResourcesUtil.GetString(STR_CONNECTION)
        ' In the connection panel, column 2 is the base case and column 3 is the proposed case.
        UcCollapsiblePanel2.HeaderCol2 = ResourcesUtil.GetString(STR_BASE_CASE)
        UcCollapsiblePanel2.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED_CASE)
        Label15.Text = ResourcesUtil.GetString(STR_BOILER_CONNECT_TO_CONDENSING_ECONOMIZER)
        Label4.Text = ResourcesUtil.GetString(STR_ECONOMIZER_ASSOCIATE_TO_CONDENSING_ECONOMIZER)

        UcCollapsiblePanel4.HeaderTitle = ResourcesUtil.GetString(STR_HEAT_RECOVERY_INFORMATION)
        UcCollapsiblePanel4.HeaderCol2 = ResourcesUtil.GetString(STR_BASE_CASE)
        UcCollapsiblePanel4.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED_CASE)
        Label36.Text = ResourcesUtil.GetString(STR_STREAM_NAME)
        Label6.Text = ResourcesUtil.GetString(STR_DEFINE_HX_TO_BE_REUSE)
        cmdHxDefinition.Text = ResourcesUtil.GetString(STR_HX_TYPE)

        UcCollapsiblePanel1.HeaderTitle = ResourcesUtil.GetString(STR_HEAT_RECOVERY_POTENTIAL)
        ' The two result panels use four columns: unit, base, proposed and difference.
        UcCollapsiblePanel1.HeaderCol1 = ResourcesUtil.GetString(STR_UNIT)
        UcCollapsiblePanel1.HeaderCol2 = ResourcesUtil.GetString(STR_BASE)
        UcCollapsiblePanel1.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED)
        UcCollapsiblePanel1.HeaderCol4 = ResourcesUtil.GetString(STR_DIFFERENCE)

        UcCollapsiblePanel6.HeaderTitle = ResourcesUtil.GetString(STR_HEAT_RECOVERY)
        UcCollapsiblePanel6.HeaderCol1 = ResourcesUtil.GetString(STR_UNIT)
        UcCollapsiblePanel6.HeaderCol2 = ResourcesUtil.GetString(STR_BASE)
        UcCollapsiblePanel6.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED)
        UcCollapsiblePanel6.HeaderCol4 = ResourcesUtil.GetString(STR_DIFFERENCE)

        UcCollapsiblePanel3.HeaderTitle = ResourcesUtil.GetString(STR_ECONOMIZER_INFORMATIONS)
        lblXEconomizerType.Text = ResourcesUtil.GetString(STR_ECONOMIZER_TYPE)
        lblXApproachTemperature.Text = ResourcesUtil.GetString(STR_ECONOMIZER_APPROACH_TEMPERATURE)
        lblXHasLoop.Text = ResourcesUtil.GetString(STR_ECONOMIZER_EXCHANGER_LOOP)
        lblXExchangerDeltaTemperature.Text = ResourcesUtil.GetString(STR_ECONOMIZER_EXCHANGER_DELTA_TEMPERATURE)
        lblXFluegasUsed.Text = ResourcesUtil.GetString(STR_FLUEGAS_USED)

    End Sub
#End Region
#Region " Implements IHelp "
    ''' <summary>
    ''' Points the HelpProvider at the controller's help file and gives each panel a topic keyword
    ''' for F1 help. The same keyword is stored in the Tag of the matching help button, so pressing
    ''' the button can open the same topic.
    ''' </summary>
    Private Sub UpdateHelpInfo() Implements IHelpForm.UpdateHelpInfo
        'Initialize helpProvider
        HelpProvider1.HelpNamespace = mobjController.HelpFilePath

        'Associate controls
        'Panel Boilers Connected To This Condensing Economizer
        HelpProvider1.SetHelpNavigator(Me.PanelBoilersConnectedToThisCondensingEconomizer, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.PanelBoilersConnectedToThisCondensingEconomizer, ResourcesUtil.GetString(STR_HELP_BOILER_CONNECT_TO_CONDENSING_ECONOMIZER))
        cmdHelpBoilerConnectedToCondensingEconomizer.Tag = ResourcesUtil.GetString(STR_HELP_BOILER_CONNECT_TO_CONDENSING_ECONOMIZER)
        'Panel Economizers Associated With This Condensing Economizer
        HelpProvider1.SetHelpNavigator(Me.PanelEconomizersAssociatedWithThisCondensingEconomizer, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.PanelEconomizersAssociatedWithThisCondensingEconomizer, ResourcesUtil.GetString(STR_HELP_ECONOMIZER_ASSOCIATE_TO_CONDENSING_ECONOMIZER))
        cmdHelpEconomizerAssociatedWithThisCondensingEconomizer.Tag = ResourcesUtil.GetString(STR_HELP_ECONOMIZER_ASSOCIATE_TO_CONDENSING_ECONOMIZER)
        'StreamName
        HelpProvider1.SetHelpNavigator(Me.UcBaseStreamLink, HelpNavigator.Topic)
        ' Both stream link controls open the same stream name topic.
        HelpProvider1.SetHelpKeyword(Me.UcBaseStreamLink, ResourcesUtil.GetString(STR_HELP_STREAM_NAME))
        HelpProvider1.SetHelpNavigator(Me.UcProposedStreamLink, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.UcProposedStreamLink, ResourcesUtil.GetString(STR_HELP_STREAM_NAME))
        cmdHelpStreamName.Tag = ResourcesUtil.GetString(STR_HELP_STREAM_NAME)

        'PanelUseBaseCaseHeatExchanger
        HelpProvider1.SetHelpNavigator(Me.PanelUseBaseCaseHeatExchanger, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.PanelUseBaseCaseHeatExchanger, ResourcesUtil.GetString(STR_HELP_DEFINE_HX_TO_BE_REUSE))
        cmdHelpUseBaseCase.Tag = ResourcesUtil.GetString(STR_HELP_DEFINE_HX_TO_BE_REUSE)

        'Heat recovery potential
        CType(UcCollapsiblePanel1, Control).Tag = ResourcesUtil.GetString(STR_HELP_ECONOMIZER_HEAT_RECOVERY_POTENTIAL)
        'Heat recovery
        CType(UcCollapsiblePanel6, Control).Tag = ResourcesUtil.GetString(STR_HELP_ECONOMIZER_HEAT_RECOVERY)
    End Sub
#End Region
#Region " Implements IForm "
    ''' <summary>
    ''' Forwards the form's Name to the controller, which performs the rename.
    ''' </summary>
    Private Sub Rename(ByVal sender As Object, ByVal e As System.EventArgs)
        mobjController.Rename(Me.Name)
    End Sub
    ''' <summary>
    ''' Once the controller removes the equipment, results are recalculated so the displayed values
    ''' reflect the removal.
    ''' </summary>
    Private Sub Delete(ByVal sender As Object, ByVal e As System.EventArgs)
        mobjController.Delete(Me.Name)
        CalculateActualResults()
    End Sub
    ''' <summary>
    ''' Sets the form colors, themes the flow panel and the equipment bar directly, then refreshes
    ''' the back color of the remaining controls for the chosen theme.
    ''' </summary>
    Public Sub ChangeRender(ByVal ColorTheme As Util.Form.ColorThemeType)
        Me.BackColor = GalviNor.Util.Form.ColorTheme.WindowColor(ColorTheme)
        Me.ForeColor = Util.Form.ColorTheme.ForeColor(ColorTheme)

        GalviNor.Util.Form.ColorTheme.ApplyThemeTo(Me.FlowLayoutPanel3, ColorTheme)
        GalviNor.Util.Form.ColorTheme.ApplyThemeTo(Me.UcEquipmentBar1, ColorTheme)
        GalviNor.Util.Form.ColorTheme.RefreshControlBackColor(CType(Me, Control), ColorTheme)
    End Sub
#End Region
#Region " Implements IEquipmentForm "
    ''' <summary>
    ''' After an economizer is added, the form is validated again so its content matches the new
    ''' state.
    ''' </summary>
    Private Sub AddBaseEconomizer(ByVal sender As Object, ByVal e As System.EventArgs)
        AddNextEconomizer(False)
        ValidateForm(Nothing)
    End Sub
    Private Sub AddProposedEconomizer(ByVal sender As Object, ByVal e As System.EventArgs)
        AddNextEconomizer(True)
        ValidateForm(Nothing)
    End Sub
    ''' <summary>
    ''' Does nothing until at least one economizer exists and has a non-empty name. Otherwise it
    ''' asks the controller to add the next economizer, passing the form name, the form and the case
    ''' flag.
    ''' </summary>
    Private Sub AddNextEconomizer(ByVal IsProposed As Boolean)
        'Check if the object has already been initialize
        Dim EquipmentName As String = ""
        If mobjBaseEconomizer IsNot Nothing Then
            EquipmentName = mobjBaseEconomizer.Name
        ElseIf mobjProposedEconomizer IsNot Nothing Then
            EquipmentName = mobjProposedEconomizer.Name
        End If
        If EquipmentName = "" Then Exit Sub
        'Add Next Equipment
        mobjController.AddNextEconomizer(Me.Name, Me, IsProposed)
    End Sub
    ''' <summary>
    ''' With mboolIsLoading set, change handlers ignore the events raised while handlers are
    ''' attached and validation fills the controls. SuspendLayout defers layout until everything is
    ''' filled.
    ''' </summary>
    Private Sub frmEconomizer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SuspendLayout()
        mboolIsLoading = True
        AddEventHandlers()
        'Validate form content
        ValidateForm(Nothing)
        mboolIsLoading = False
        ResumeLayout()
    End Sub
#End Region
#Region " Implements IBoilerLinkForm "
    ''' <summary>
    ''' Recounts the checked items in both cases, notifies listeners for each case that has an
    ''' economizer, then validates and refreshes the form.
    ''' </summary>
    Private Sub BoilerList_StatusChanged()
        'Retrieve base list connections
        Dim list As List(Of String)
        list = BaseConnectors.CheckedItems
        ' When CheckedItems returns Nothing the count is 0. Otherwise boilers and economizers are
        ' added together; for example, 2 checked boilers and 1 checked economizer give 3.
        If list Is Nothing Then
            mintBoilersChecked = 0
        Else
            mintBoilersChecked = BaseConnectors.CheckedItems.Count + BaseEconomizers.CheckedItems.Count
        End If
        'Retrieve proposed list connections
        Dim proposedList As List(Of String)
        proposedList = ProposedConnectors.CheckedItems
        If proposedList Is Nothing Then
            mintProposedBoilersChecked = 0
        Else
            mintProposedBoilersChecked = ProposedConnectors.CheckedItems.Count + ProposedEconomizers.CheckedItems.Count
        End If

        'Update link
        If mobjBaseEconomizer IsNot Nothing Then
            ' The argument carries the checked connector names, the economizer name, and False to
            ' mark the base case.
            Dim base As New LinkUpdatedArg(list, mobjBaseEconomizer.Name, False)
            RaiseEvent ConnectorLinkUpdated(Me, base)
            Dim objBase As New UpdateEquipmentArg(Of Economizer)(mintBaseBoilerRoomIndex, mobjBaseEconomizer, False)
            RaiseEvent ObjectUpdated(Me, objBase)

        End If
        ' Same notification for the proposed case, flagged True. Each case is only reported when
        ' its economizer object exists.
        If mobjProposedEconomizer IsNot Nothing Then
            Dim proposed As New LinkUpdatedArg(proposedList, mobjProposedEconomizer.Name, True)
            RaiseEvent ConnectorLinkUpdated(Me, proposed)
            Dim objProposed As New UpdateEquipmentArg(Of Economizer)(mintProposedBoilerRoomIndex, mobjProposedEconomizer, True)
            RaiseEvent ObjectUpdated(Me, objProposed)
        End If

        ValidateForm(Nothing)
        ' Of the two link handlers, only this one also calls RefreshForm after validating.
        RefreshForm()
    End Sub
#End Region
#Region " Implements IEconomizerLinkForm "
    ''' <summary>
    ''' Economizer-list counterpart of the boiler link handler. It sends the checked economizer
    ''' names through EconomizerLinkUpdated and updates the same shared counters.
    ''' </summary>
    Private Sub mEconomizerListForm_StatusChanged()
        'Retrieve list connections
        Dim list As List(Of String)
        'Retrieve base list connections
        list = BaseEconomizers.CheckedItems
        ' The counter again sums boilers and economizers, so both link handlers leave
        ' mintBoilersChecked in the same form.
        If list Is Nothing Then
            mintBoilersChecked = 0
        Else
            mintBoilersChecked = BaseConnectors.CheckedItems.Count + BaseEconomizers.CheckedItems.Count
        End If
        'Retrieve proposed list connections
        Dim proposedList As List(Of String)
        proposedList = ProposedEconomizers.CheckedItems
        If proposedList Is Nothing Then
            mintProposedBoilersChecked = 0
        Else
            mintProposedBoilersChecked = ProposedConnectors.CheckedItems.Count + ProposedEconomizers.CheckedItems.Count
        End If
        'Update link
        If mobjBaseEconomizer IsNot Nothing Then
            Dim base As New LinkUpdatedArg(list, mobjBaseEconomizer.Name, False)
            RaiseEvent EconomizerLinkUpdated(Me, base)
            Dim objBase As New UpdateEquipmentArg(Of Economizer)(mintBaseBoilerRoomIndex, mobjBaseEconomizer, False)
            RaiseEvent ObjectUpdated(Me, objBase)
        End If
        If mobjProposedEconomizer IsNot Nothing Then
            Dim proposed As New LinkUpdatedArg(proposedList, mobjProposedEconomizer.Name, True)
            RaiseEvent EconomizerLinkUpdated(Me, proposed)
            Dim objProposed As New UpdateEquipmentArg(Of Economizer)(mintProposedBoilerRoomIndex, mobjProposedEconomizer, True)
            RaiseEvent ObjectUpdated(Me, objProposed)
        End If

        ValidateForm(Nothing)
    End Sub
#End Region
#Region " KeyPressHandling "
    ''' <summary>
    ''' Return commits the base value and moves focus to the next control. Any other key is
    ''' discarded unless IsValidDigit accepts it.
    ''' </summary>
    Private Sub BaseKey_Pressed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ChrW(Keys.Return) Then
            e.Handled = True
            BaseEquipmentChanged(sender, e)
            ' Moves forward among tab stops, including nested controls, and wraps around at the
            ' end.
            If TypeOf sender Is Control Then SelectNextControl(CType(sender, Control), True, True, True, True)
        ElseIf Not IsValidDigit(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Proposed-case version of the key filter, committing through ProposedEquipmentChanged.
    ''' </summary>
    Private Sub ProposedKey_Pressed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ChrW(Keys.Return) Then
            e.Handled = True
            ProposedEquipmentChanged(sender, e)
            If TypeOf sender Is Control Then SelectNextControl(CType(sender, Control), True, True, True, True)
        ElseIf Not IsValidDigit(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub
#End Region
#Region " Equipment Changed "
    ''' <summary>
    ''' Combo box changes are ignored while loading. Otherwise the base inputs are applied and the
    ''' whole base side is redrawn.
    ''' </summary>
    Private Sub BaseCboEquipmentChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub
        BaseEquipmentChanged(sender, e)
        RefreshBase()
    End Sub
    Private Sub ProposedCboEquipmentChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub
        ProposedEquipmentChanged(sender, e)
        RefreshProposed()
    End Sub
    ''' <summary>
    ''' Reads every base input into mobjBaseEconomizer, raises ObjectUpdated and recalculates the
    ''' base results. Text that fails to parse is stored as 0.
    ''' </summary>
    Private Sub BaseEquipmentChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading OrElse mobjBaseEconomizer Is Nothing Then Exit Sub
        'Base heat exchanger parameters
        Dim EconomizerType As enumEconomizerType
        Dim NewValue As Decimal
        Dim BaseTemperatureUnit As Temperature.Unit
        Dim BaseDeltaTemperatureUnit As DeltaTemperature.Unit
        EconomizerType = DirectEconomizer.ParseEconomizerType(cboBaseEconomizerType.SelectedItem)
        ' For example, "12.5" stores 12.5, while "abc" or an empty box stores 0.
        If Decimal.TryParse(txtBaseFluegasUsed.Text, NewValue) Then mobjBaseEconomizer.FluegasUsed = NewValue Else mobjBaseEconomizer.FluegasUsed = 0D
        ' The object is only rebuilt when the type combo itself raised the event and the selected
        ' type differs from the current one.
        If sender Is cboBaseEconomizerType Then
            If Not mobjBaseEconomizer.EconomizerType.Equals(EconomizerType) Then
                If EconomizerType = enumEconomizerType.DirectContact Then
                    ' The base object is replaced by an instance of the class for the new type,
                    ' built from the current object. All later steps work on the replacement.
                    mobjBaseEconomizer = New DirectEconomizer(mobjBaseEconomizer, True)
                Else
                    mobjBaseEconomizer = New Economizer(mobjBaseEconomizer, True)
                End If
                'Update Base Objects using new classes - Does not update the results yet
                mboolIsLoading = True
                RefreshBase()
                mboolIsLoading = False
            End If
        End If

        ' Approach temperature, loop and exchanger delta apply only to direct-contact economizers.
        If EconomizerType = enumEconomizerType.DirectContact Then
            ' Interface view of the same base object, used to reach the direct-contact members.
            Dim DirectEconomizer As IDirectEconomizer = mobjBaseEconomizer
            ' Acts only when the loop box raised the event and the box and the model are not both
            ' on. Checked=True with HasLoop=False enters and resets the delta; an unchecked box
            ' enters but changes nothing here.
            If sender Is chkBaseHasLoop AndAlso Not (chkBaseHasLoop.Checked And DirectEconomizer.HasLoop) Then
                If chkBaseHasLoop.Checked Then
                    DirectEconomizer.HasLoop = True
                    DirectEconomizer.ResetExchangerDeltaTemperature()
                    'Update Base Objects using new classes - Does not update the results yet
                    mboolIsLoading = True
                    RefreshBase()
                    mboolIsLoading = False
                End If
            End If
            'To simplify the use of Units conversion, I separate basetemperature unit from the textbox value
            If ucCoolApproachTemperature.ComboBox1.SelectedItem Is Nothing Then
                BaseTemperatureUnit = Temperature.Unit.BaseUnit
            Else
                BaseTemperatureUnit = CType(ucCoolApproachTemperature.ComboBox1.SelectedItem, Temperature.Unit)
            End If
            If UcCoolExchangerDeltaTemperature.ComboBox1.SelectedItem Is Nothing Then
                BaseDeltaTemperatureUnit = DeltaTemperature.Unit.BaseUnit
            Else
                BaseDeltaTemperatureUnit = CType(UcCoolExchangerDeltaTemperature.ComboBox1.SelectedItem, DeltaTemperature.Unit)
            End If

            'Cooler
            If Decimal.TryParse(txtBaseApproachTemperature.Text, NewValue) Then
                ' For example, "5" with a selected unit becomes Temperature(5, unit); text that
                ' fails to parse gives 0 in that unit.
                DirectEconomizer.ApproachTemperature = New Temperature(NewValue, BaseTemperatureUnit)
            Else
                DirectEconomizer.ApproachTemperature = New Temperature(0D, BaseTemperatureUnit)
            End If
            ' The loop flag always follows the checkbox. DeltaExchanger is written only while the
            ' loop is on, so unchecking leaves the previous delta in the object.
            DirectEconomizer.HasLoop = chkBaseHasLoop.Checked
            If DirectEconomizer.HasLoop Then
                If Decimal.TryParse(txtBaseExchangerDeltaTemperature.Text, NewValue) Then
                    DirectEconomizer.DeltaExchanger = New DeltaTemperature(NewValue, BaseDeltaTemperatureUnit)
                Else
                    DirectEconomizer.DeltaExchanger = New DeltaTemperature(0D, BaseDeltaTemperatureUnit)
                End If
            End If
        End If

        ' ObjectUpdated is raised with the original sender. The loading flag stays set through
        ' listeners and validation so any control events they trigger return early.
        If Not mobjBaseEconomizer Is Nothing Then
            Dim objBase As New UpdateEquipmentArg(Of Economizer)(mintBaseBoilerRoomIndex, mobjBaseEconomizer, False)
            mboolIsLoading = True
            RaiseEvent ObjectUpdated(sender, objBase)
            'Calculate results
            ValidateBase(Nothing)
            mboolIsLoading = False
        End If

        ' Control states are refreshed for both flag values after any base edit.
        UpdateControlsStatus(False)
        UpdateControlsStatus(True)
    End Sub
    ''' <summary>
    ''' Mirrors BaseEquipmentChanged for the proposed economizer and also stores the NTU reuse
    ''' choice.
    ''' </summary>
    Private Sub ProposedEquipmentChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading OrElse mobjProposedEconomizer Is Nothing Then Exit Sub
        'Proposed heat exchanger parameters
        Dim EconomizerType As enumEconomizerType
        Dim NewValue As Decimal
        Dim ProposedTemperatureUnit As Temperature.Unit
        Dim ProposedDeltaTemperatureUnit As DeltaTemperature.Unit
        EconomizerType = DirectEconomizer.ParseEconomizerType(cboProposedEconomizerType.SelectedItem)
        If Decimal.TryParse(txtProposedFluegasUsed.Text, NewValue) Then mobjProposedEconomizer.FluegasUsed = NewValue Else mobjProposedEconomizer.FluegasUsed = 0D
        If sender Is cboProposedEconomizerType Then
            If Not mobjProposedEconomizer.EconomizerType.Equals(EconomizerType) Then
                If EconomizerType = enumEconomizerType.DirectContact Then
                    mobjProposedEconomizer = New DirectEconomizer(mobjProposedEconomizer, True)
                Else
                    mobjProposedEconomizer = New Economizer(mobjProposedEconomizer, True)
                End If
                'Update Proposed Objects using new classes - Does not update the results yet
                mboolIsLoading = True
                RefreshProposed()
                mboolIsLoading = False
            End If
        End If

        If EconomizerType = enumEconomizerType.DirectContact Then
            Dim DirectEconomizer As IDirectEconomizer = mobjProposedEconomizer
            If sender Is chkProposedHasLoop AndAlso Not (chkProposedHasLoop.Checked And DirectEconomizer.HasLoop) Then
                If chkProposedHasLoop.Checked Then
                    DirectEconomizer.HasLoop = True
                    DirectEconomizer.ResetExchangerDeltaTemperature()
                    'Update Proposed Objects using new classes - Does not update the results yet
                    mboolIsLoading = True
                    RefreshProposed()
                    mboolIsLoading = False
                End If
            End If
            'To simplify the use of Units conversion, I separate basetemperature unit from the textbox value
            If ucCoolApproachTemperature.ComboBox1.SelectedItem Is Nothing Then
                ProposedTemperatureUnit = Temperature.Unit.BaseUnit
            Else
                ProposedTemperatureUnit = CType(ucCoolApproachTemperature.ComboBox1.SelectedItem, Temperature.Unit)
            End If
            If UcCoolExchangerDeltaTemperature.ComboBox1.SelectedItem Is Nothing Then
                ProposedDeltaTemperatureUnit = DeltaTemperature.Unit.BaseUnit
            Else
                ProposedDeltaTemperatureUnit = CType(UcCoolExchangerDeltaTemperature.ComboBox1.SelectedItem, DeltaTemperature.Unit)
            End If

            'Cooler
            If Decimal.TryParse(txtProposedApproachTemperature.Text, NewValue) Then
                DirectEconomizer.ApproachTemperature = New Temperature(NewValue, ProposedTemperatureUnit)
            Else
                DirectEconomizer.ApproachTemperature = New Temperature(0D, ProposedTemperatureUnit)
            End If
            DirectEconomizer.HasLoop = chkProposedHasLoop.Checked
            If DirectEconomizer.HasLoop Then
                If Decimal.TryParse(txtProposedExchangerDeltaTemperature.Text, NewValue) Then
                    DirectEconomizer.DeltaExchanger = New DeltaTemperature(NewValue, ProposedDeltaTemperatureUnit)
                Else
                    DirectEconomizer.DeltaExchanger = New DeltaTemperature(0D, ProposedDeltaTemperatureUnit)
                End If
            End If
        End If
        ' The reuse checkbox sets UseNTUMethod on every proposed edit; the base economizer has no
        ' such step.
        mobjProposedEconomizer.UseNTUMethod = cbDefineHxToBeReuse.Checked
        If Not mobjProposedEconomizer Is Nothing Then
            Dim objProposed As New UpdateEquipmentArg(Of Economizer)(mintProposedBoilerRoomIndex, mobjProposedEconomizer, True)
            mboolIsLoading = True
            RaiseEvent ObjectUpdated(sender, objProposed)
            'Calculate results
            ValidateProposed(Nothing)
            mboolIsLoading = False
        End If

        UpdateControlsStatus(False)
        UpdateControlsStatus(True)
    End Sub
#End Region

#Region " Show Stream Link "
    ''' <summary>
    ''' A stream name equal to resource string 902 creates a new heat recovery stream. Any other
    ''' name opens that existing stream through the controller.
    ''' </summary>
    Private Sub Stream_HyperLinkClick(ByVal StreamName As String)
        Select Case StreamName
            Case ResourcesUtil.GetString(902)
                mobjController.AddNewHeatRecoveryStream()
            Case Else
                mobjController.ShowHeatRecovery(StreamName, False)
        End Select
    End Sub
    ''' <summary>
    ''' Asks the controller to show the equipment with the given name.
    ''' </summary>
    Private Sub ShowEquipment(ByVal Name As String)
        mobjController.ShowEquipment(Name)
    End Sub
#End Region
#Region " Heat Exchanger definition "
    ''' <summary>
    ''' Opens the heat exchanger dialog modally on the proposed economizer's NTU calculator. The
    ''' change handler is attached only while the dialog is open, then detached before the dialog is
    ''' disposed.
    ''' </summary>
    Private Sub ShowHxDefinition(ByVal sender As Object, ByVal e As System.EventArgs)
        If mobjProposedEconomizer Is Nothing Then Exit Sub
        Dim frmHx As New frmHxDefinition(mobjProposedEconomizer.NTUCalculator)
        AddHandler frmHx.NTUCalculatorChanged, AddressOf NTUCalculatorChanged
        frmHx.ShowDialog()
        RemoveHandler frmHx.NTUCalculatorChanged, AddressOf NTUCalculatorChanged
        frmHx.Dispose()
    End Sub
    Private Sub NTUCalculatorChanged(ByVal NTUCalculator As NTUCalculator)
        ' Calls that pass no calculator, or arrive when there is no proposed economizer, are
        ' ignored.
        If NTUCalculator Is Nothing Then Exit Sub
        If mobjProposedEconomizer Is Nothing Then Exit Sub
        ' Stores a new calculator constructed from the one received. It then raises ObjectUpdated
        ' under the loading flag; unlike the edit handlers, it does not call ValidateProposed
        ' here.
        mobjProposedEconomizer.NTUCalculator = New NTUCalculator(NTUCalculator)
        mboolIsLoading = True
        Dim objProposed As New UpdateEquipmentArg(Of Economizer)(mintProposedBoilerRoomIndex, mobjProposedEconomizer, True)
        RaiseEvent ObjectUpdated(Me, objProposed)
        mboolIsLoading = False
    End Sub
#End Region
End Class
End Namespace
