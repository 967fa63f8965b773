' Edits one desuperheater side by side for a base case and a proposed case, each with its own
' model, form-held equipment object and set of controls. The model setters wire events and call
' RefreshBaseEquipment or RefreshProposedEquipment, which reload the equipment by the form's Name,
' recalculate and validate it, and fill the controls through RefreshForm and the list refreshers.
' User edits go the other way: SomethingChanged reads the text boxes into the held object through
' ValidateEquipment and hands a new Desuperheater to the controller's UpdateEquipment. Two pairs
' of flags keep these directions apart: the IsDisplaying flags mute change events while the form
' writes its own controls, and the SomethingChanging flags stop a refresh from reloading a side
' while an edit on it is being pushed. Result panels are rebuilt only while the tab is visible;
' otherwise mboolMustBeRefresh is set.
Imports Constants = GalviNor.Util.Constants
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.UnitsHelper
Imports GalviNor.Units
Imports GalviNor.Util


Namespace Refrigeration
Public Class frmDesuperheater
    Inherits BaseFramework.View.AUtilityEquipmentForm
    Implements IRefrigerationForm


#Region "Properties"


    ''' <summary>
    ''' Shadows the base form's ModelBase so that assigning a model also wires events and fills the
    ''' form. The order matters: the field must be stored before RefreshBaseEquipment, because that
    ''' method looks up the equipment in mobjModelBase by the form's Name.
    ''' </summary>
    Public Shadows Property ModelBase As Model.AUtilityModel
        Get
            Return mobjModelBase
        End Get
        Set(value As Model.AUtilityModel)
            ' Stored first; AddEventHandlers and RefreshBaseEquipment below both read this field.
            mobjModelBase = value
            AddEventHandlers()
            ' Reloads the base desuperheater from the new model, recalculates and validates it,
            ' and fills the base column before the final RefreshForm updates the shared parts of
            ' the form.
            RefreshBaseEquipment()
            RefreshForm()
        End Set
    End Property
    ''' <summary>
    ''' Same pattern as ModelBase, for the proposed side: store the model, wire events, reload the
    ''' proposed equipment, then redraw.
    ''' </summary>
    Public Shadows Property ModelProposed As Model.AUtilityModel
        Get
            Return mobjModelProposed
        End Get
        Set(value As Model.AUtilityModel)
            mobjModelProposed = value
            AddEventHandlers()
            ' Reads mobjModelProposed, so it must come after the assignment above.
            RefreshProposedEquipment()
            RefreshForm()
        End Set
    End Property
    Public Overrides Property EquipmentBase() As BaseEquipment
        Get
            Return mobjBaseEquip
        End Get
        Set(ByVal value As BaseEquipment)
            ' The value is narrowed to Desuperheater, so passing any other BaseEquipment subtype
            ' raises an InvalidCastException; Nothing passes through and clears the base side.
            mobjBaseEquip = CType(value, Desuperheater)
        End Set
    End Property
    Public Overrides Property EquipmentProposed() As BaseEquipment
        Get
            Return mobjProposedEquip
        End Get
        Set(ByVal value As BaseEquipment)
            ' Same narrowing as EquipmentBase; a non-desuperheater object fails the cast.
            mobjProposedEquip = CType(value, Desuperheater)
        End Set
    End Property

#End Region

#Region "Methods"


    ''' <summary>
    ''' Initialize our units combobox
    ''' </summary>
    Private Sub InitializeCboUnits()
        ' Fills the minimum temperature approach unit combobox with the delta-temperature units;
        ' slot 1 is the same one RefreshForm reads from the UnitManager and DeltaTHXUnitChanged
        ' writes back to.
        FeedUnitsToComboBox(UcCoolDeltaTHX.ComboBox1, DeltaTemperature.Unit.BaseUnit, 1, Nothing)
    End Sub
    ''' <summary>
    ''' We inject a context menu inside our desuperheater tab button.
    ''' </summary>
    Private Sub Init()
        'Inserting context menu in our desuperheater tab button
        Dim cms As New System.Windows.Forms.ContextMenuStrip

        ' The two items are added in this order so that the index-based names and Click handlers
        ' below line up: item 0 is rename and item 1 is delete.
        cms.Items.Add(GetString(STR_RENAME))
        cms.Items.Add(GetString(STR_DELETE))
        cms.Items(0).Name = "cmdRename"
        cms.Items(1).Name = "cmdDelete"

        ' Replaces any context menu the form already had; the inherited Rename and Delete handlers
        ' are attached right after.
        Me.ContextMenuStrip = cms
        AddHandler cms.Items(0).Click, AddressOf Rename
        AddHandler cms.Items(1).Click, AddressOf Delete
    End Sub

#Region "IRefrigerationForm Implementation"

    ''' <summary>
    ''' Writes model values into the controls for both cases. Each side is skipped while an edit on
    ''' that side is in progress, so text the user is typing is not overwritten by the value being
    ''' pushed.
    ''' </summary>
    Public Overrides Sub RefreshForm()
        Dim baseUnit As AUnit
        ' The unit chosen for slot 1 of the desuperheater type is shared by both columns, so base
        ' and proposed values are always shown in the same unit.
        baseUnit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DESUPERHEATER, 1)
        UcCoolDeltaTHX.ComboBox1.SelectedItem = baseUnit

        ' Raised while the base controls are written so that SomethingChanged and
        ' DeltaTHXUnitChanged ignore the change events these writes fire.
        mboolIsDisplayingInBase = True
        If Not mobjBaseEquip Is Nothing Then
            If Not mboolSomethingChangingInBase Then
                ' Form text and bar title are written here and again in the proposed block, so
                ' when both sides exist the proposed name is what finally shows.
                Me.Text = GetString(STR_DESUPERHEATER_CONDENSER) & " (" & mobjBaseEquip.Name & ")"
                UcEquipmentBar1.Title = (GetString(STR_DESUPERHEATER) & " - " & mobjBaseEquip.Name)
                ' The stored delta is converted to the selected unit and rounded to the precision
                ' defined for the minimum temperature approach field.
                tbBaseDeltaTHX.Text = FormatNumber(mobjBaseEquip.DeltaTHX.Value(CType(baseUnit, DeltaTemperature.Unit)), Desuperheater.GetDecimalPrecision(enumDesuperheater.MinimumTemperatureApproach), Nothing)
                ' The refrigerant comes from the room, looked up by this form's Name; when the
                ' room reports none, the literal "n/a" is shown instead of an empty box.
                If (IsNullOrEmptyString(RefrigerationController.Parse(mobjController).BaseRoom.RefrigerantUsed(Me.Name))) Then
                    tbBaseRefrigerantUsed.Text = "n/a"
                Else
                    tbBaseRefrigerantUsed.Text = Parser.RefrigerantToString(RefrigerationController.Parse(mobjController).BaseRoom.RefrigerantUsed(Me.Name))
                End If
            End If
        End If
        mboolIsDisplayingInBase = False


        ' Same muting for the proposed column while its controls are written.
        mboolIsDisplayingInProposed = True
        If Not mobjProposedEquip Is Nothing Then
            If Not mboolSomethingChangingInProposed Then
                Me.Text = GetString(STR_DESUPERHEATER_CONDENSER) & " (" & mobjProposedEquip.Name & ")"
                UcEquipmentBar1.Title = (GetString(STR_DESUPERHEATER) & " - " & mobjProposedEquip.Name)
                tbProposedDeltaTHX.Text = FormatNumber(mobjProposedEquip.DeltaTHX.Value(CType(baseUnit, DeltaTemperature.Unit)), Desuperheater.GetDecimalPrecision(enumDesuperheater.MinimumTemperatureApproach), Nothing)
                ' The reuse checkbox mirrors UseNTUMethod; SomethingChanged copies it back into
                ' the equipment when the user toggles it.
                cbDefineHxToBeReuse.Checked = mobjProposedEquip.UseNTUMethod
                If (IsNullOrEmptyString(RefrigerationController.Parse(mobjController).ProposedRoom.RefrigerantUsed(Me.Name))) Then
                    tbProposedRefrigerantUsed.Text = "n/a"
                Else
                    tbProposedRefrigerantUsed.Text = Parser.RefrigerantToString(RefrigerationController.Parse(mobjController).ProposedRoom.RefrigerantUsed(Me.Name))
                End If
            End If
        End If
        mboolIsDisplayingInProposed = False

        ' Labels, help keys, copy combobox and colors are refreshed on every call, even when both
        ' sides are missing or mid-edit.
        UpdateFormLabels()
        UpdateHelpInfo()
        ' Each copy direction is offered only for the sides that currently hold equipment.
        UcEquipmentBar1.UpdateCopyCombobox(Not mobjBaseEquip Is Nothing, Not mobjProposedEquip Is Nothing)
        GalviNor.Util.Form.ColorTheme.RefreshControlBackColor(Me, mobjController.MainController.ColorTheme)

    End Sub
    ''' <summary>
    ''' Syncs the base column with the base model. The lookup by Name tells creation from deletion:
    ''' form object missing and model entry present means the equipment was just created, so
    ''' controls are enabled; the reverse means it was deleted, so controls are cleared and
    ''' disabled.
    ''' </summary>
    Public Overrides Sub RefreshBaseEquipment()
        Dim objBackup As BaseEquipment = Nothing
        Dim strEquipName As String

        strEquipName = Me.Name

        ' Skipped while SomethingChanged is pushing a base edit, so a refresh raised by that push
        ' does not replace the object the user is editing.
        If Not mboolSomethingChangingInBase Then

            objBackup = mobjModelBase.GetEquipment(strEquipName)
            If mobjBaseEquip Is Nothing And Not objBackup Is Nothing Then
                'At this point we just create the equipment
                Me.SetControlsEnableStatus(True, False)
            ElseIf Not mobjBaseEquip Is Nothing And objBackup Is Nothing Then
                'At this point we just delete the equipment
                Me.InitializeControls(False)
                ' InitializeControls runs before the disable, so the base column is left empty and
                ' greyed out.
                Me.SetControlsEnableStatus(False, False)
            End If
            If Not objBackup Is Nothing Then
                ' The form keeps its own Desuperheater built from the model's entry; edits go into
                ' this object and reach the model only through UpdateEquipment.
                mobjBaseEquip = New Desuperheater(objBackup)
            Else
                mobjBaseEquip = Nothing
            End If

            ' The form, stream links and both association lists are redrawn only after
            ' mobjBaseEquip holds the new state, because each of them reads it.
            RefreshForm()
            RefreshStreamList(False)
            RefreshBaseCompressorsList()
            RefreshBaseDesuperheaterList()
        End If

        ' Recalculation and validation run even during an edit, so results and error coloring
        ' follow every change the user makes.
        If Not mobjBaseEquip Is Nothing Then
            ' Results are recalculated by the room model through the controller's base model and
            ' stored on the form object for display.
            mobjBaseEquip.DesuperheaterResults = CType(mobjController.ModelBase.Room.CalculateEquipment(strEquipName, BaseEquipmentType.DESUPERHEATER), DesuperheaterResults)

            Dim stkValidationItem As Stack(Of ValidationItem)
            stkValidationItem = mobjController.ModelBase.Room.ValidateEquipment(strEquipName, GetString(STR_BASE_SMALL), Nothing)
            ' Colors the base delta text box from the validation stack; the stack is restored
            ' afterwards so AddErrorLog receives every item.
            Me.UpdateInvalidTextbox(stkValidationItem, False)
            mobjController.AddErrorLog(stkValidationItem)
        End If

        ' These three calls run whether or not the reload above happened; the two result refreshes
        ' defer themselves while the tab is hidden.
        RefreshPotentialResults()
        RefreshHeatRecoveryResults()
        UpdateControlsStatus()

    End Sub
    ''' <summary>
    ''' Proposed counterpart of RefreshBaseEquipment, with the same creation and deletion detection
    ''' and the same skip while a proposed edit is being pushed.
    ''' </summary>
    Public Overrides Sub RefreshProposedEquipment()
        Dim strEquipName As String = Me.Name
        Dim objBackup As BaseEquipment = Nothing

        If Not mboolSomethingChangingInProposed Then
            objBackup = mobjModelProposed.GetEquipment(strEquipName)
            If mobjProposedEquip Is Nothing And Not objBackup Is Nothing Then
                'At this point we just create the equipment
                Me.SetControlsEnableStatus(True, True)
            ElseIf Not mobjProposedEquip Is Nothing And objBackup Is Nothing Then
                'At this point we just delete the equipment
                Me.InitializeControls(True)
                Me.SetControlsEnableStatus(False, True)
            End If
            If Not objBackup Is Nothing Then
                ' A fresh Desuperheater from the model entry replaces the held one; a missing
                ' entry leaves the proposed side Nothing.
                mobjProposedEquip = New Desuperheater(objBackup)
            Else
                mobjProposedEquip = Nothing
            End If

            Me.RefreshForm()
            RefreshStreamList(True)
            RefreshProposedCompressorsList()
            RefreshProposedDesuperheaterList()
        End If

        If Not mobjProposedEquip Is Nothing Then
            ' Recalculated through the controller's proposed model, kept apart from the base one.
            mobjProposedEquip.DesuperheaterResults = CType(mobjController.ModelProposed.Room.CalculateEquipment(strEquipName, BaseEquipmentType.DESUPERHEATER), DesuperheaterResults)

            Dim stkValidationItem As Stack(Of ValidationItem)
            stkValidationItem = mobjController.ModelProposed.Room.ValidateEquipment(strEquipName, GetString(STR_PROPOSED_SMALL), Nothing)
            ' True selects the proposed text box for error coloring.
            Me.UpdateInvalidTextbox(stkValidationItem, True)
            mobjController.AddErrorLog(stkValidationItem)
        End If

        RefreshPotentialResults()
        RefreshHeatRecoveryResults()
        UpdateControlsStatus()

    End Sub
    ''' <summary>
    ''' Builds the base compressor checklist. Every refrigeration compressor in the room is listed;
    ''' those missing from the controller's available list are disabled, and an available one is
    ''' checked when its DesuperheaterName equals this equipment's name. Example: room has C1, C2,
    ''' C3, available is C1 and C2, and only C1 names this desuperheater; the list shows all three,
    ''' checks C1 and disables C3.
    ''' </summary>
    Public Sub RefreshBaseCompressorsList()
        ' Muted during the rebuild so item check events from filling the list are not handled as
        ' user changes.
        mboolIsDisplayingInBase = True

        If Not Me.mobjBaseEquip Is Nothing Then

            Dim archItems As New List(Of String)
            Dim archCheck As New List(Of String)
            Dim archDisabled As New List(Of String)
            Dim availableComp As New List(Of String)

            ' False asks the controller for base-case availability.
            availableComp = RefrigerationController.Parse(mobjController).GenerateAvailableCompressorsFor(mobjBaseEquip.Name, mobjBaseEquip.EquipmentType, False)
            archItems = Me.mobjModelBase.Room.GetEquipmentNames(BaseEquipmentType.COMPRESSORREFRIGERATION)


            For Each strItem As String In archItems
                If Not availableComp.Contains(strItem) Then
                    archDisabled.Add(strItem)
                Else
                    ' Only available names are looked up; a disabled compressor is never checked
                    ' here, even if it names this desuperheater.
                    Dim tmpCond As BaseEquipment = Me.mobjModelBase.Equipments.Find(strItem)
                    If TypeOf tmpCond Is Compressor Then
                        Dim tmpComp As Compressor = CType(tmpCond, Compressor)
                        If Not tmpComp Is Nothing Then
                            If tmpComp.DesuperheaterName = Me.mobjBaseEquip.Name Then
                                archCheck.Add(strItem)
                            End If
                        End If
                    End If
                End If
            Next

            ' All items are assigned before the checked and disabled sets, which are subsets of
            ' it.
            Me.ucBaseCompressorList.AllItems = archItems
            Me.ucBaseCompressorList.CheckedItems = archCheck
            Me.ucBaseCompressorList.DisabledItems = archDisabled
        End If

        mboolIsDisplayingInBase = False
    End Sub

    ''' <summary>
    ''' Proposed counterpart of RefreshBaseCompressorsList, using the proposed model and proposed
    ''' availability.
    ''' </summary>
    Public Sub RefreshProposedCompressorsList()
        mboolIsDisplayingInProposed = True

        If Not Me.mobjProposedEquip Is Nothing Then

            Dim archItems As New List(Of String)
            Dim archCheck As New List(Of String)
            Dim archDisabled As New List(Of String)
            Dim availableComp As New List(Of String)
            availableComp = RefrigerationController.Parse(mobjController).GenerateAvailableCompressorsFor(mobjProposedEquip.Name, mobjProposedEquip.EquipmentType, True)
            archItems = Me.mobjModelProposed.Room.GetEquipmentNames(BaseEquipmentType.COMPRESSORREFRIGERATION)


            For Each strItem As String In archItems
                If Not availableComp.Contains(strItem) Then
                    archDisabled.Add(strItem)
                Else
                    Dim tmpCompr As Compressor = Nothing
                    Dim tmpObj As BaseEquipment = Me.mobjModelProposed.Equipments.Find(strItem)
                    ' An entry that is not a Compressor leaves tmpCompr Nothing, so it stays
                    ' listed and enabled but unchecked.
                    If TypeOf tmpObj Is Compressor Then tmpCompr = CType(tmpObj, Compressor)
                    If Not tmpCompr Is Nothing Then
                        If tmpCompr.DesuperheaterName = Me.mobjProposedEquip.Name Then
                            archCheck.Add(strItem)
                        End If
                    End If
                End If
            Next

            Me.ucProposedCompressorList.AllItems = archItems
            Me.ucProposedCompressorList.CheckedItems = archCheck
            Me.ucProposedCompressorList.DisabledItems = archDisabled
        End If

        mboolIsDisplayingInProposed = False
    End Sub

    ''' <summary>
    ''' Builds the base checklist of other desuperheaters. An available desuperheater is checked
    ''' when its CondenserName equals this equipment's name; unavailable ones are disabled, the same
    ''' way as in the compressor list.
    ''' </summary>
    Public Sub RefreshBaseDesuperheaterList()
        mboolIsDisplayingInBase = True

        If Not Me.mobjBaseEquip Is Nothing Then

            Dim archItems As New List(Of String)
            Dim archCheck As New List(Of String)
            Dim archDisabled As New List(Of String)
            Dim availableDesup As New List(Of String)

            availableDesup = RefrigerationController.Parse(mobjController).GenerateAvailableDesuperheatersFor(mobjBaseEquip.Name, mobjBaseEquip.EquipmentType, False)
            archItems = Me.mobjModelBase.Room.GetEquipmentNames(BaseEquipmentType.DESUPERHEATER)
            'We manually remove the desuperheater and not the condenser because there is no condenser.
            If (archItems.Contains(Me.mobjBaseEquip.Name)) Then archItems.Remove(Me.mobjBaseEquip.Name)

            ' Example: room has D1 (this form), D2 and D3, D2 is available with CondenserName D1
            ' and D3 is not available; after removing D1 the list shows D2 checked and D3
            ' disabled.
            For Each strItem As String In archItems
                If Not availableDesup.Contains(strItem) Then
                    archDisabled.Add(strItem)
                Else
                    Dim tmpCond As BaseEquipment = Me.mobjModelBase.Equipments.Find(strItem)
                    If TypeOf tmpCond Is Desuperheater Then
                        Dim tmpdesup As Desuperheater = CType(tmpCond, Desuperheater)
                        If Not tmpdesup Is Nothing Then
                            If tmpdesup.CondenserName = Me.mobjBaseEquip.Name Then
                                archCheck.Add(strItem)
                            End If
                        End If
                    End If
                End If
            Next

            Me.ucBaseDesuperheatersList.AllItems = archItems
            Me.ucBaseDesuperheatersList.CheckedItems = archCheck
            Me.ucBaseDesuperheatersList.DisabledItems = archDisabled
        End If

        mboolIsDisplayingInBase = False
    End Sub

    ''' <summary>
    ''' Proposed counterpart of RefreshBaseDesuperheaterList.
    ''' </summary>
    Public Sub RefreshProposedDesuperheaterList()
        mboolIsDisplayingInProposed = True

        If Not Me.mobjProposedEquip Is Nothing Then

            Dim archItems As New List(Of String)
            Dim archCheck As New List(Of String)
            Dim archDisabled As New List(Of String)
            Dim availableDesup As New List(Of String)
            ' True asks for availability within the proposed case.
            availableDesup = RefrigerationController.Parse(mobjController).GenerateAvailableDesuperheatersFor(mobjProposedEquip.Name, mobjProposedEquip.EquipmentType, True)
            archItems = Me.mobjModelProposed.Room.GetEquipmentNames(BaseEquipmentType.DESUPERHEATER)
            'We manually remove the desuperheater and not the condenser because there is no condenser.
            If (archItems.Contains(Me.mobjProposedEquip.Name)) Then archItems.Remove(Me.mobjProposedEquip.Name)

            For Each strItem As String In archItems
                If Not availableDesup.Contains(strItem) Then
                    archDisabled.Add(strItem)
                Else
                    Dim tmpCond As BaseEquipment = Me.mobjModelProposed.Equipments.Find(strItem)
                    If TypeOf tmpCond Is Desuperheater Then
                        Dim tmpdesup As Desuperheater = CType(tmpCond, Desuperheater)
                        If Not tmpdesup Is Nothing Then
                            If tmpdesup.CondenserName = Me.mobjProposedEquip.Name Then
                                archCheck.Add(strItem)
                            End If
                        End If
                    End If
                End If
            Next

            Me.ucProposedDesuperheatersList.AllItems = archItems
            Me.ucProposedDesuperheatersList.CheckedItems = archCheck
            Me.ucProposedDesuperheatersList.DisabledItems = archDisabled
        End If

        mboolIsDisplayingInProposed = False
    End Sub

    ''' <summary>
    ''' Fills one stream link control with the heat recovery streams of the chosen case and selects
    ''' the equipment's current stream; nothing happens while that side has no equipment.
    ''' </summary>
    Private Sub RefreshStreamList(ByVal IsProposed As Boolean)
        If Not IsProposed Then
            If mobjBaseEquip Is Nothing Then Exit Sub
            UcBaseStreamLink.StreamsList = Me.mobjController.GenerateHeatRecoveryStreamsNames(False)
            UcBaseStreamLink.StreamName = mobjBaseEquip.StreamName
        Else
            If mobjProposedEquip Is Nothing Then Exit Sub
            UcProposedStreamLink.StreamsList = Me.mobjController.GenerateHeatRecoveryStreamsNames(True)
            UcProposedStreamLink.StreamName = mobjProposedEquip.StreamName
        End If
    End Sub
    ''' <summary>
    ''' Turns one column's inputs on or off. The displaying flag is raised around the changes so any
    ''' events they fire are not treated as edits; values are not touched here.
    ''' </summary>
    Public Overrides Sub SetControlsEnableStatus(ByVal IsEnabled As Boolean, _
                                                    ByVal IsProposed As Boolean)
        'We don't update control's value with an empty equipment
        'here. Because if change of status, we will update in
        'RefreshEquipment
        If Not IsProposed Then
            mboolIsDisplayingInBase = True

            ucBaseCompressorList.Enabled = IsEnabled
            ucBaseDesuperheatersList.Enabled = IsEnabled
            tbBaseDeltaTHX.Enabled = IsEnabled
            tbBaseRefrigerantUsed.Enabled = IsEnabled
            UcBaseStreamLink.Enabled = IsEnabled

            mboolIsDisplayingInBase = False
        Else
            mboolIsDisplayingInProposed = True

            ucProposedCompressorList.Enabled = IsEnabled
            ucProposedDesuperheatersList.Enabled = IsEnabled
            tbProposedDeltaTHX.Enabled = IsEnabled
            tbProposedRefrigerantUsed.Enabled = IsEnabled
            UcProposedStreamLink.Enabled = IsEnabled
            ' The reuse checkbox and the exchanger definition button exist only in the proposed
            ' column.
            cbDefineHxToBeReuse.Enabled = IsEnabled
            cmdHxDefinition.Enabled = IsEnabled

            mboolIsDisplayingInProposed = False
        End If
    End Sub
    ''' <summary>
    ''' Empties one column's lists and text boxes under the displaying flag, so clearing does not
    ''' push empty values into the equipment through SomethingChanged.
    ''' </summary>
    Public Overrides Sub InitializeControls(ByVal IsProposed As Boolean)
        Dim strEmpty As String = ""

        If Not IsProposed Then
            mboolIsDisplayingInBase = True

            ucBaseCompressorList.AllItems = New List(Of String)
            ucBaseDesuperheatersList.AllItems = New List(Of String)
            tbBaseDeltaTHX.Text = strEmpty
            tbBaseRefrigerantUsed.Text = strEmpty

            mboolIsDisplayingInBase = False
        Else
            mboolIsDisplayingInProposed = True

            ucProposedCompressorList.AllItems = New List(Of String)
            ucProposedDesuperheatersList.AllItems = New List(Of String)
            tbProposedDeltaTHX.Text = strEmpty
            tbProposedRefrigerantUsed.Text = strEmpty
            cbDefineHxToBeReuse.Checked = False

            mboolIsDisplayingInProposed = False
        End If
    End Sub
    ''' <summary>
    ''' Sets visibility and enabling that depend on the data. The delta text box is shown only when
    ''' the equipment marks that field visible. For the proposed side, the exchanger definition
    ''' button needs UseNTUMethod on and a base equipment; the reuse checkbox and the button both
    ''' need stream names on both sides. Example: NTU on, base present, both streams named enables
    ''' both controls; an empty base stream disables both.
    ''' </summary>
    Public Overrides Sub UpdateControlsStatus()
        If Not mobjBaseEquip Is Nothing Then
            Me.tbBaseDeltaTHX.Visible = mobjBaseEquip.IsFieldVisible(enumDesuperheater.MinimumTemperatureApproach)
        End If

        If Not mobjProposedEquip Is Nothing Then
            Me.tbProposedDeltaTHX.Visible = mobjProposedEquip.IsFieldVisible(enumDesuperheater.MinimumTemperatureApproach)
            If mobjProposedEquip.UseNTUMethod And Not mobjBaseEquip Is Nothing Then
                cmdHxDefinition.Enabled = True
            Else
                cmdHxDefinition.Enabled = False
            End If

            If (mobjBaseEquip Is Nothing OrElse IsNullOrEmptyString(mobjBaseEquip.StreamName)) Or IsNullOrEmptyString(mobjProposedEquip.StreamName) Then
                Me.cbDefineHxToBeReuse.Enabled = False
                Me.cmdHxDefinition.Enabled = False
            Else
                ' This branch enables only the checkbox; the button keeps whatever the NTU test
                ' above set.
                Me.cbDefineHxToBeReuse.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads every caption from the language resources, so switching language only needs this
    ''' method to be called again.
    ''' </summary>
    Public Overrides Sub UpdateFormLabels()

        UcCollapsiblePanel2.HeaderTitle = GetString(STR_CONNECTION)
        UcCollapsiblePanel2.HeaderCol2 = GetString(STR_BASE_CASE)
        UcCollapsiblePanel2.HeaderCol3 = GetString(STR_PROPOSED_CASE)

        Label15.Text = GetString(STR_COMPRESSOR_ASSOCIATED_TO_THIS_DESUPERHEATER)
        Label16.Text = GetString(STR_DESUPERHEATERS_ASSOCIATED_TO_THIS_DESUPERHEATER)

        UcCollapsiblePanel4.HeaderTitle = GetString(STR_DESUPERHEATER_INFORMATION)
        UcCollapsiblePanel4.HeaderCol1 = GetString(STR_UNIT)
        UcCollapsiblePanel4.HeaderCol2 = GetString(STR_BASE_CASE)
        UcCollapsiblePanel4.HeaderCol3 = GetString(STR_PROPOSED_CASE)
        Label36.Text = GetString(STR_MINIMUM_TEMP_APPROCH_IN_DESUPERHEATER_TMIN)
        Label7.Text = GetString(STR_REFRIGERANT)

        UcCollapsiblePanel1.HeaderTitle = GetString(STR_HEAT_RECOVERY_INFORMATION)
        UcCollapsiblePanel1.HeaderCol2 = GetString(STR_BASE_CASE)
        UcCollapsiblePanel1.HeaderCol3 = GetString(STR_PROPOSED_CASE)
        Label3.Text = GetString(STR_STREAM_NAME)
        Label6.Text = GetString(STR_DEFINE_HX_TO_BE_REUSE)
        cmdHxDefinition.Text = GetString(STR_HX_TYPE)

        PanelHeatRecoveryPotential.HeaderTitle = GetString(STR_HEAT_RECOVERY_POTENTIAL)
        PanelHeatRecoveryPotential.HeaderCol1 = GetString(STR_UNIT)
        PanelHeatRecoveryPotential.HeaderCol2 = GetString(STR_BASE)
        PanelHeatRecoveryPotential.HeaderCol3 = GetString(STR_PROPOSED)
        PanelHeatRecoveryPotential.HeaderCol4 = GetString(STR_DIFFERENCE)


        PanelHeatRecovery.HeaderTitle = GetString(STR_HEAT_RECOVERY)
        PanelHeatRecovery.HeaderCol1 = GetString(STR_UNIT)
        PanelHeatRecovery.HeaderCol2 = GetString(STR_BASE)
        PanelHeatRecovery.HeaderCol3 = GetString(STR_PROPOSED)
        PanelHeatRecovery.HeaderCol4 = GetString(STR_DIFFERENCE)
    End Sub

    ''' <summary>
    ''' Points the help provider at the main help file and gives each info panel a topic keyword.
    ''' The same key is stored in the Tag of the matching help picture box, where ShowHelp reads it
    ''' on click.
    ''' </summary>
    Public Overrides Sub UpdateHelpInfo()
        HelpProvider1.HelpNamespace = mobjController.MainController.GetHelpFilePath
        ' cmdHelpCompressorAssociatedToDesup
        HelpProvider1.SetHelpNavigator(Panel11, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Panel11, GetString(STR_HELP_COMPRESSOR_ASSOCIATED_TO_THIS_DESUPERHEATER))
        Me.cmdHelpCompressorAssociatedToDesup.Tag = GetString(STR_HELP_COMPRESSOR_ASSOCIATED_TO_THIS_DESUPERHEATER)

        ' cmdHelpDesupAssociatedDesup
        HelpProvider1.SetHelpNavigator(Panel13, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Panel13, GetString(STR_HELP_DESUPERHEATERS_ASSOCIATED_TO_THIS_DESUPERHEATER))
        Me.cmdHelpDesupAssociatedDesup.Tag = GetString(STR_HELP_DESUPERHEATERS_ASSOCIATED_TO_THIS_DESUPERHEATER)

        ' cmdHelpDTmin
        HelpProvider1.SetHelpNavigator(Panel6, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Panel6, GetString(STR_HELP_MINIMUM_TEMP_APPROCH_IN_DESUPERHEATER_TMIN))
        Me.cmdHelpDTmin.Tag = GetString(STR_HELP_MINIMUM_TEMP_APPROCH_IN_DESUPERHEATER_TMIN)

        ' cmdHelpRefrigerant
        HelpProvider1.SetHelpNavigator(Panel8, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Panel8, GetString(STR_HELP_REFRIGERANT))
        Me.cmdHelpRefrigerant.Tag = GetString(STR_HELP_REFRIGERANT)

        ' cmdHelpStreamName
        HelpProvider1.SetHelpNavigator(Panel10, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Panel10, GetString(STR_HELP_STREAM_NAME))
        Me.cmdHelpStreamName.Tag = GetString(STR_HELP_STREAM_NAME)

        ' cmdHelpDefineHxToBeReuse
        HelpProvider1.SetHelpNavigator(Panel18, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Panel18, GetString(STR_HELP_DEFINE_HX_TO_BE_REUSE))
        Me.cmdHelpDefineHxToBeReuse.Tag = GetString(STR_HELP_DEFINE_HX_TO_BE_REUSE)

        ' The result panels get their help key only in Tag, which ShowHelp reads when the sender
        ' is a collapsible panel.
        PanelHeatRecoveryPotential.Tag = GetString(STR_HELP_DESUPERHEATER_HEAT_RECOVERY_POTENTIAL)

        PanelHeatRecovery.Tag = GetString(STR_HELP_DESUPERHEATER_HEAT_RECOVERY)

    End Sub
    ''' <summary>
    ''' The base class renders first; the flow panel and equipment bar are then themed explicitly
    ''' with the same theme.
    ''' </summary>
    Public Overloads Sub ChangeRender(ByVal ColorTheme As GalviNor.Util.Form.ColorThemeType)
        MyBase.ChangeRender(ColorTheme)
        GalviNor.Util.Form.ColorTheme.ApplyThemeTo(FlowLayoutPanel2, ColorTheme)
        GalviNor.Util.Form.ColorTheme.ApplyThemeTo(UcEquipmentBar1, ColorTheme)
    End Sub
#End Region

    ''' <summary>
    ''' Refreshes both result panels, but only when the base side has equipment.
    ''' </summary>
    Private Sub RefreshBaseSavingPourcentage()
        If mobjBaseEquip Is Nothing Then Exit Sub
        RefreshPotentialResults()
        RefreshHeatRecoveryResults()
    End Sub

    ''' <summary>
    ''' Proposed counterpart; skips the refresh while no proposed equipment exists.
    ''' </summary>
    Private Sub RefreshProposedSavingPourcentage()
        If mobjProposedEquip Is Nothing Then Exit Sub
        RefreshPotentialResults()
        RefreshHeatRecoveryResults()
    End Sub
    ''' <summary>
    ''' Rebuilds the heat recovery potential lines. While the tab is hidden only mboolMustBeRefresh
    ''' is set and nothing is calculated, so the work is postponed until the tab is visible again.
    ''' </summary>
    Public Overrides Sub RefreshPotentialResults()
        If Not mobjController.IsEquipmentTabVisibile(Me.Name) Then
            mboolMustBeRefresh = True
            Exit Sub
        End If

        ' Results for both sides are recalculated first because the result lines are built from
        ' the current equipment results.
        If Not Me.mobjBaseEquip Is Nothing Then
            mobjBaseEquip.DesuperheaterResults = CType(mobjController.ModelBase.Room.CalculateEquipment(Me.Name, BaseEquipmentType.DESUPERHEATER), DesuperheaterResults)
        End If
        If Not Me.mobjProposedEquip Is Nothing Then
            mobjProposedEquip.DesuperheaterResults = CType(mobjController.ModelProposed.Room.CalculateEquipment(Me.Name, BaseEquipmentType.DESUPERHEATER), DesuperheaterResults)
        End If

        ' Each id passed to BuildLine is the same one the matching unit handler below stores in
        ' the UnitManager, so a unit chosen on a line is kept in its own slot.
        LineRefrigerantInitialTemperature.Node = mobjController.ResultsBuilder.BuildLine(20, Me.Name)
        LineCondensingTemperature.Node = mobjController.ResultsBuilder.BuildLine(21, Me.Name)
        LineEnergyAvailableSuperheat.Node = mobjController.ResultsBuilder.BuildLine(22, Me.Name)
        LineEnergyAvailableCondensation.Node = mobjController.ResultsBuilder.BuildLine(23, Me.Name)
        LineRefrigerantFlowRate.Node = mobjController.ResultsBuilder.BuildLine(24, Me.Name)
        ' Cleared only after every line has been rebuilt.
        mboolMustBeRefresh = False
    End Sub
    ''' <summary>
    ''' Rebuilds the heat recovery lines, with the same deferral while the tab is hidden and the
    ''' same recalculation of both sides first.
    ''' </summary>
    Public Overrides Sub RefreshHeatRecoveryResults()
        If Not mobjController.IsEquipmentTabVisibile(Me.Name) Then
            mboolMustBeRefresh = True
            Exit Sub
        End If
        If Not Me.mobjBaseEquip Is Nothing Then
            mobjBaseEquip.DesuperheaterResults = CType(mobjController.ModelBase.Room.CalculateEquipment(Me.Name, BaseEquipmentType.DESUPERHEATER), DesuperheaterResults)
        End If
        If Not Me.mobjProposedEquip Is Nothing Then
            mobjProposedEquip.DesuperheaterResults = CType(mobjController.ModelProposed.Room.CalculateEquipment(Me.Name, BaseEquipmentType.DESUPERHEATER), DesuperheaterResults)
        End If
        LineHeatRecovered.Node = mobjController.ResultsBuilder.BuildLine(40, Me.Name)
        LineRefrigerantInletTemperature.Node = mobjController.ResultsBuilder.BuildLine(41, Me.Name)
        LineRefrigerantOutletTemperature.Node = mobjController.ResultsBuilder.BuildLine(42, Me.Name)
        LineCondensingFlowRateInDesuperheater.Node = mobjController.ResultsBuilder.BuildLine(43, Me.Name)
        LineRemainingEnergyAvailableSuperheat.Node = mobjController.ResultsBuilder.BuildLine(44, Me.Name)
        LineRemainingEnergyAvailableCondensation.Node = mobjController.ResultsBuilder.BuildLine(45, Me.Name)
        ' The stream line is produced by the refrigeration controller for this desuperheater, not
        ' by the results builder.
        LineStream.Node = RefrigerationController.Parse(mobjController).GenerateStreamLine(Me.Name, BaseEquipmentType.DESUPERHEATER)
        LineLMTDInDesuperheater.Node = mobjController.ResultsBuilder.BuildLine(50, Me.Name)
        mboolMustBeRefresh = False
    End Sub
    ''' <summary>
    ''' Handles edits from any input control. The control's Tag, compared case-insensitively with
    ''' "base" or "proposed", picks the side, and the edit is ignored while the form itself is
    ''' writing that side. For an edit, the text box is read into the held equipment and a new
    ''' Desuperheater built from it is sent to the controller.
    ''' </summary>
    Public Overrides Sub SomethingChanged(ByVal sender As Object, _
                                    ByVal e As System.EventArgs)
        ' Senders that are not controls cannot carry a side tag, so they are ignored.
        If Not TypeOf sender Is Control Then Exit Sub

        If CType(sender, Control).Tag.ToString.ToLower = "base" Then
            If Not mboolIsDisplayingInBase Then
                ' Kept raised during the push so RefreshBaseEquipment skips reloading while the
                ' update is under way.
                mboolSomethingChangingInBase = True
                ValidateEquipment(False)
                ' The True flag asks UpdateEquipment to also act on mobjModelBase.
                mobjController.UpdateEquipment(New Desuperheater(mobjBaseEquip, True), mobjModelBase, True)
                mboolSomethingChangingInBase = False
            End If
        ElseIf CType(sender, Control).Tag.ToString.ToLower = "proposed" Then
            If Not mboolIsDisplayingInProposed Then
                mboolSomethingChangingInProposed = True
                ValidateEquipment(True)
                ' Only the proposed side carries the reuse choice, so the checkbox is copied into
                ' UseNTUMethod before the update is sent.
                mobjProposedEquip.UseNTUMethod = cbDefineHxToBeReuse.Checked
                mobjController.UpdateEquipment(New Desuperheater(mobjProposedEquip, True), mobjModelProposed, True)
                mboolSomethingChangingInProposed = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Colors a delta text box red when the stack holds an error for this equipment's minimum
    ''' temperature approach. The stack is emptied into a temporary one and pushed back, reversing
    ''' twice, so the caller gets it back in its original order: pushed A, B, C with C on top is
    ''' popped C, B, A, then pushed back as A, B, C.
    ''' </summary>
    Private Sub UpdateInvalidTextbox(ByVal ErrorStack As Stack(Of ValidationItem), ByVal IsProposed As Boolean)
        Dim stkTmp As New Stack(Of ValidationItem)
        Dim errItem As New ValidationItem

        If Not IsProposed Then
            ' Reset to the valid color first, so a field fixed since the last validation loses its
            ' error color.
            tbBaseDeltaTHX.ForeColor = Constants.VALID_FORECOLOR

            While ErrorStack.Count > 0
                errItem = ErrorStack.Pop
                stkTmp.Push(errItem)
                ' An item belongs to this form when its name equals the form's Name followed by
                ' resource string 900, compared case-insensitively.
                If errItem.Name.ToLower = (Me.Name & GetString(900)).ToLower Then
                    Select Case errItem.PropertyID
                        Case enumDesuperheater.MinimumTemperatureApproach
                            tbBaseDeltaTHX.ForeColor = Constants.INVALID_FORECOLOR
                    End Select
                End If
            End While
            While stkTmp.Count > 0
                ErrorStack.Push(stkTmp.Pop)
            End While
        Else
            tbProposedDeltaTHX.ForeColor = Constants.VALID_FORECOLOR

            While ErrorStack.Count > 0
                errItem = ErrorStack.Pop
                stkTmp.Push(errItem)
                ' Proposed items are matched with resource string 901 instead.
                If errItem.Name.ToLower = (Me.Name & GetString(901)).ToLower Then
                    Select Case errItem.PropertyID
                        Case enumDesuperheater.MinimumTemperatureApproach
                            tbProposedDeltaTHX.ForeColor = Constants.INVALID_FORECOLOR
                    End Select
                End If
            End While
            While stkTmp.Count > 0
                ErrorStack.Push(stkTmp.Pop)
            End While

        End If
    End Sub
    ''' <summary>
    ''' Reads the delta text box of one side into that equipment's DeltaTHX, using the unit selected
    ''' in the shared combobox and falling back to Celsius when none is selected.
    ''' </summary>
    Public Overrides Function ValidateEquipment(ByVal IsProposed As Boolean) As Boolean
        'Validations
        Dim boolPass As Boolean
        Dim decTmp As Decimal = Decimal.MaxValue
        Dim currUnit As AUnit
        currUnit = CType(UcCoolDeltaTHX.ComboBox1.SelectedItem, AUnit)
        If currUnit Is Nothing Then currUnit = DeltaTemperature.Unit.Celsius

        If Not IsProposed Then
            ' Decimal.TryParse uses the current culture. Text that does not parse stores
            ' Decimal.MaxValue, while text such as "5" stores 5 in the selected unit.
            If Not Decimal.TryParse(tbBaseDeltaTHX.Text, decTmp) Then
                mobjBaseEquip.DeltaTHX = New DeltaTemperature(Decimal.MaxValue)
            Else
                mobjBaseEquip.DeltaTHX = New DeltaTemperature(decTmp, CType(currUnit, DeltaTemperature.Unit))
            End If

        Else
            If Not Decimal.TryParse(tbProposedDeltaTHX.Text, decTmp) Then
                mobjProposedEquip.DeltaTHX = New DeltaTemperature(Decimal.MaxValue)
            Else
                mobjProposedEquip.DeltaTHX = New DeltaTemperature(decTmp, CType(currUnit, DeltaTemperature.Unit))
            End If
        End If

        Return boolPass
    End Function
    ''' <summary>
    ''' Receives the calculator edited in the exchanger definition dialog. A new NTUCalculator is
    ''' built from it for the proposed equipment, then the proposed side is pushed to the
    ''' controller. Nothing happens if either the calculator or the proposed equipment is missing.
    ''' </summary>
    Private Sub NTUCalculatorChanged(ByVal NTUCalculator As Framework.HeatExchange.HeatExchanger.NTU.NTUCalculator)
        If NTUCalculator Is Nothing Then Exit Sub

        If mobjProposedEquip Is Nothing Then Exit Sub
        mobjProposedEquip.NTUCalculator = New Framework.HeatExchange.HeatExchanger.NTU.NTUCalculator(NTUCalculator)
        mobjController.UpdateEquipment(New Desuperheater(mobjProposedEquip, True), mobjModelProposed, True)

    End Sub

    ''' <summary>
    ''' Handles a new unit choice for the minimum temperature approach. The choice is saved in
    ''' UnitManager slot 1, each side's stored delta is converted to that unit and pushed back to
    ''' the controller, and RefreshForm shows both values again in the new unit.
    ''' </summary>
    Private Sub DeltaTHXUnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Ignored while either side is being displayed, because RefreshForm sets the combobox
        ' selection itself.
        If mboolIsDisplayingInBase Then Exit Sub
        If mboolIsDisplayingInProposed Then Exit Sub
        Dim u As AUnit = CType(UcCoolDeltaTHX.ComboBox1.SelectedItem, AUnit)
        ' Falls back to the base unit when nothing is selected.
        If u Is Nothing Then u = DeltaTemperature.Unit.BaseUnit
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DESUPERHEATER, 1, u)

        If Not mobjBaseEquip Is Nothing Then
            ' The value is read in the new unit and rebuilt with that unit, so the equipment keeps
            ' the same temperature difference, now tied to the chosen unit.
            mobjBaseEquip.DeltaTHX = New DeltaTemperature(mobjBaseEquip.DeltaTHX.Value(CType(u, DeltaTemperature.Unit)), CType(u, DeltaTemperature.Unit))
            mobjController.UpdateEquipment(New Desuperheater(mobjBaseEquip, True), mobjModelBase, True)
        End If
        If Not mobjProposedEquip Is Nothing Then
            mobjProposedEquip.DeltaTHX = New DeltaTemperature(mobjProposedEquip.DeltaTHX.Value(CType(u, DeltaTemperature.Unit)), CType(u, DeltaTemperature.Unit))
            mobjController.UpdateEquipment(New Desuperheater(mobjProposedEquip, True), mobjModelProposed, True)
        End If

        RefreshForm()

    End Sub
    ''' <summary>
    ''' Line unit handlers only store the choice in the UnitManager slot whose id matches the
    ''' BuildLine call for that line; the Tag argument is not used.
    ''' </summary>
    Private Sub RefrigerantInitialTemperatureUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DESUPERHEATER, 20, Unit)
    End Sub
    Private Sub CondensingTemperatureUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DESUPERHEATER, 21, Unit)
    End Sub
    Private Sub EnergyAvailableSuperheatUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DESUPERHEATER, 22, Unit)
    End Sub
    Private Sub EnergyAvailableCondensationUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DESUPERHEATER, 23, Unit)
    End Sub
    Private Sub RefrigerantFlowRateUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DESUPERHEATER, 24, Unit)
    End Sub
    ''' <summary>
    ''' Ids 40 to 45 and 50 match the lines built in RefreshHeatRecoveryResults.
    ''' </summary>
    Private Sub HeatRecoveredUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DESUPERHEATER, 40, Unit)
    End Sub
    Private Sub RefrigerantInletTemperatureUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DESUPERHEATER, 41, Unit)
    End Sub


    Private Sub RefrigerantOutletTemperatureUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DESUPERHEATER, 42, Unit)
    End Sub
    Private Sub CondensingFlowRateInDesuperheaterUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DESUPERHEATER, 43, Unit)
    End Sub
    Private Sub RemainingEnergyAvailableSuperheatUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DESUPERHEATER, 44, Unit)
    End Sub

    Private Sub RemainingEnergyAvailableCondensationUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DESUPERHEATER, 45, Unit)
    End Sub

    Private Sub ProcessStreamInletTemperatureUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DESUPERHEATER, 46, Unit)
    End Sub

    Private Sub ProcessStreamOutletTemperatureUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DESUPERHEATER, 47, Unit)
    End Sub

    Private Sub TmaxProcessStreamUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DESUPERHEATER, 48, Unit)
    End Sub

    Private Sub ProcessStreamFlowrateUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DESUPERHEATER, 49, Unit)
    End Sub
    Private Sub LMTDInDesuperheaterUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DESUPERHEATER, 50, Unit)
    End Sub
    ''' <summary>
    ''' Links or unlinks a base compressor with this desuperheater through the refrigeration
    ''' controller, then refreshes both result panels because the association changes the calculated
    ''' results.
    ''' </summary>
    Private Sub BaseCompressorCheckedChanged(ByVal ItemName As String, ByVal isChecked As Boolean)

        RefrigerationController.Parse(mobjController).CompressorLinkChanged(ItemName, Me.mobjBaseEquip.Name, isChecked, False)
        RefreshPotentialResults()
        RefreshHeatRecoveryResults()
    End Sub
    ''' <summary>
    ''' Same as the base handler, but True sends the link change to the proposed case.
    ''' </summary>
    Private Sub ProposedCompressorCheckedChanged(ByVal ItemName As String, ByVal isChecked As Boolean)

        RefrigerationController.Parse(mobjController).CompressorLinkChanged(ItemName, Me.mobjProposedEquip.Name, isChecked, True)
        RefreshPotentialResults()
        RefreshHeatRecoveryResults()
    End Sub

    ''' <summary>
    ''' Links or unlinks another base desuperheater with this one, then refreshes both result
    ''' panels.
    ''' </summary>
    Private Sub BaseDesuperheaterCheckedChanged(ByVal ItemName As String, ByVal isChecked As Boolean)

        RefrigerationController.Parse(mobjController).DesuperheaterLinkChanged(ItemName, Me.mobjBaseEquip.Name, isChecked, False)
        RefreshPotentialResults()
        RefreshHeatRecoveryResults()
    End Sub
    ''' <summary>
    ''' Proposed counterpart; the final True selects the proposed case in the controller.
    ''' </summary>
    Private Sub ProposedDesuperheaterCheckedChanged(ByVal ItemName As String, ByVal isChecked As Boolean)

        RefrigerationController.Parse(mobjController).DesuperheaterLinkChanged(ItemName, Me.mobjProposedEquip.Name, isChecked, True)
        RefreshPotentialResults()
        RefreshHeatRecoveryResults()
    End Sub
    ''' <summary>
    ''' A click on the entry equal to resource string 902 creates a new stream; any other name opens
    ''' that stream.
    ''' </summary>
    Private Sub Stream_HyperLinkClick(ByVal StreamName As String)
        Select Case StreamName
            Case GetString(902)
                mobjController.NewStream()
            Case Else
                mobjController.ShowStream(StreamName, False)
        End Select
    End Sub
    ''' <summary>
    ''' Opens the equipment with the given name through the controller.
    ''' </summary>
    Private Sub ShowEquipment(ByVal Name As String)
        mobjController.ShowEquipment(Name)
    End Sub

    ''' <summary>
    ''' Opens the exchanger definition dialog for the proposed equipment's NTU calculator.
    ''' NTUCalculatorChanged is attached before ShowDialog so changes made in the dialog reach the
    ''' model; the dialog is disposed once it closes.
    ''' </summary>
    Private Sub ShowHxDefinition(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mobjProposedEquip Is Nothing Then Exit Sub
        Dim frm As frmHxDefinition = New frmHxDefinition(mobjProposedEquip.NTUCalculator)
        AddHandler frm.NTUCalculatorChanged, AddressOf NTUCalculatorChanged
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Opens the help topic stored in the sender's Tag. Only help picture boxes and collapsible
    ''' panels are handled, matching the Tags set in UpdateHelpInfo; any other sender or a missing
    ''' or empty Tag shows nothing.
    ''' </summary>
    Public Overrides Sub ShowHelp(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim strHelpTag, strHelpFile As String
        strHelpTag = "" : strHelpFile = ""

        If TypeOf sender Is PictureBox Then

            Dim cmdSender As PictureBox = CType(sender, PictureBox)
            If cmdSender.Tag Is Nothing Then Exit Sub
            strHelpTag = cmdSender.Tag.ToString
        ElseIf TypeOf sender Is CustomControl.ucCollapsiblePanel Then
            Dim sendr As CustomControl.ucCollapsiblePanel = CType(sender, CustomControl.ucCollapsiblePanel)
            If sendr.Tag Is Nothing Then Exit Sub
            strHelpTag = sendr.Tag.ToString

        End If


        If IsNullOrEmptyString(strHelpTag) Then Exit Sub

        ' The path is read again on each click rather than taken from HelpProvider1.
        strHelpFile = mobjController.MainController.GetHelpFilePath

        ' Shows the stored key as a help topic.
        Help.ShowHelp(Me, strHelpFile, HelpNavigator.Topic, strHelpTag)
    End Sub
    ''' <summary>
    ''' Copies this equipment from the base case to the proposed case through the controller.
    ''' </summary>
    Private Sub CopyBaseToProposed_Click()
        mobjController.CopyEquipmentBaseToProposed(Me.Name, False)
    End Sub
    ''' <summary>
    ''' Copies this equipment from the proposed case back to the base case.
    ''' </summary>
    Private Sub CopyProposedToBase_Click()
        mobjController.CopyEquipmentProposedToBase(Me.Name, False)
    End Sub

    ''' <summary>
    ''' Model change notifications re-run the full base refresh, which skips reloading while a base
    ''' edit is being pushed.
    ''' </summary>
    Private Sub OnBaseEquipmentChanged(ByVal sender As Object, ByVal e As Framework.BaseFramework.Model.EquipmentChangedEventArgs)

        RefreshBaseEquipment()

    End Sub

    ''' <summary>
    ''' Proposed counterpart; it also skips the reload while mboolSomethingChangingInProposed is
    ''' set.
    ''' </summary>
    Private Sub OnProposedEquipmentChanged(ByVal sender As Object, ByVal e As Framework.BaseFramework.Model.EquipmentChangedEventArgs)

        RefreshProposedEquipment()

    End Sub


#End Region


End Class
End Namespace
