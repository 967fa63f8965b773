' Holds the state of the flash-condenser form and moves data from its base and proposed
' FlashCondenser objects into the form's controls. The Base and Proposed setters store a new
' FlashCondenser built from the value passed in, then enable or clear the matching side.
' ReloadObject fetches the object the controller holds at the stored boiler-room index.
' RefreshForm drives RefreshBase and RefreshProposed, which set display units, write values,
' validate, recalculate results and update control status. mboolIsLoading is set True around the
' blocks that write to controls and is readable through IsLoading, while mboolIsUpdating lets a
' caller skip the value-writing part of a refresh. Validation of each side goes through
' ValidateEquipment, marks invalid text boxes and raises ValidationError.
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Util.Form
Imports GalviNor.Util.Logging
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.LanguageResources

Namespace Boiler_Room.FlashCondenser_System
Partial Public Class frmFlashCondenser
    Inherits System.Windows.Forms.Form
    Implements IBoilerForm
    Implements IBoilerForm(Of FlashCondenser)
    Implements BaseFramework.View.IForm
    Implements BaseFramework.View.IMultiLangualForm
    Implements BaseFramework.View.IHelpForm

#Region "members"
    ''' <summary>
    ''' Starts at -1 until a caller sets BaseRoomIndex; ReloadObject passes it as the index into the
    ''' controller's base (False) collection.
    ''' </summary>
    Private mintBaseBoilerRoomIndex As Integer = -1
    ''' <summary>
    ''' Starts at -1 until a caller sets ProposedRoomIndex; ReloadObject passes it as the index into
    ''' the controller's proposed (True) collection.
    ''' </summary>
    Private mintProposedBoilerRoomIndex As Integer = -1

    ''' <summary>
    ''' True while the form itself writes to its controls (constructor, refreshes, SetEnabledStatus,
    ''' ResetControls); callers read or set it through IsLoading.
    ''' </summary>
    Private mboolIsLoading As Boolean = False
    ''' <summary>
    ''' When True, RefreshBase and RefreshProposed skip the block that writes units, values and
    ''' selections. The estimation combo, validation, title, calculation and status updates still
    ''' run.
    ''' </summary>
    Private mboolIsUpdating As Boolean = False

    ''' <summary>
    ''' Stream names per side; assigning through BaseStreamNames or ProposedStreamNames rebuilds the
    ''' matching stream combo only for OtherHeatRecovery utilisation.
    ''' </summary>
    Private marrBaseStreamNames As New List(Of String)
    Private marrProposedStreamNames As New List(Of String)

    ''' <summary>
    ''' Starts True and is returned unchanged by IsPrintable.
    ''' </summary>
    Private mboolIsPrintable As Boolean = True
#End Region

#Region "Controls"
#End Region

#Region "Properties"

#Region "IBoilerForm"

    ''' <summary>
    ''' Index of the base boiler room
    ''' </summary>
    ''' <value>index of the base boiler room</value>
    ''' <returns>index of the base boiler room</returns>
    ''' <remarks>
    ''' </remarks>
    Public Property BaseRoomIndex As Integer Implements IBoilerForm.BaseRoomIndex
        Get
            Return mintBaseBoilerRoomIndex
        End Get
        Set(value As Integer)
            ' Setting the index does not reload anything; call ReloadObject afterwards to fetch
            ' the object at the new index.
            mintBaseBoilerRoomIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Index of the proposed boiler room
    ''' </summary>
    ''' <value>index of the proposed boiler room</value>
    ''' <returns>index of the proposed boiler room</returns>
    ''' <remarks>
    ''' </remarks>
    Public Property ProposedRoomIndex As Integer Implements IBoilerForm.ProposedRoomIndex
        Get
            Return mintProposedBoilerRoomIndex
        End Get
        Set(value As Integer)
            ' Like BaseRoomIndex, this only stores the index; ReloadObject(True) is what uses it.
            mintProposedBoilerRoomIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Indicates if the base object is valid
    ''' </summary>
    ''' <returns>true if base object exists and is valid, false otherwise</returns>
    ''' <remarks>
    ''' </remarks>
    ReadOnly Property IsBaseValid As Boolean Implements IBoilerForm.IsBaseValid
        Get
            ' Reading this property runs validation as a side effect, so every read re-marks
            ' invalid text boxes and raises ValidationError before the validity test.
            ValidateBase()
            Return mobjBaseFlashCondenser IsNot Nothing AndAlso mobjBaseFlashCondenser.IsValid
        End Get
    End Property

    ''' <summary>
    ''' Indicates if the proposed object is valid
    ''' </summary>
    ''' <returns>true if proposed object exists and is valid, false otherwise</returns>
    ''' <remarks>
    ''' </remarks>
    ReadOnly Property IsProposedValid As Boolean Implements IBoilerForm.IsProposedValid
        Get
            ' Same side effect as IsBaseValid: each read validates the proposed object and raises
            ' ValidationError.
            ValidateProposed()
            Return mobjProposedFlashCondenser IsNot Nothing AndAlso mobjProposedFlashCondenser.IsValid
        End Get
    End Property

#End Region

#Region "IBoilerForm(Of FlashCondenser)"
    Public Property Base As FlashCondenser Implements IBoilerForm(Of FlashCondenser).Base
        Get
            ' DirectCast passes Nothing through, so the getter returns Nothing when no base object
            ' is set.
            Return DirectCast(mobjBaseFlashCondenser, FlashCondenser)
        End Get
        Set(ByVal value As FlashCondenser)
            ' Nothing clears the base side: the field is emptied, its controls are blanked and
            ' then disabled.
            If (value Is Nothing) Then
                ' ResetControls and SetEnabledStatus both end by setting mboolIsLoading False, so
                ' the caller's value is saved here and put back afterwards.
                Dim oldLoading As Boolean = mboolIsLoading
                mobjBaseFlashCondenser = value
                ResetControls(False)
                SetEnabledStatus(False, False)
                mboolIsLoading = oldLoading
            Else
                Dim oldLoading As Boolean = mboolIsLoading
                ' Stores a new FlashCondenser constructed from value (second argument True), not
                ' the reference passed in. Controls are enabled, but no values are written until a
                ' refresh runs.
                mobjBaseFlashCondenser = New FlashCondenser(value, True)
                SetEnabledStatus(True, False)
                mboolIsLoading = oldLoading
            End If
        End Set
    End Property

    ''' <summary>
    ''' Proposed flashcondenser object
    ''' </summary>
    ''' <value>proposed flashcondenser object</value>
    ''' <returns>proposed flashcondenser object</returns>
    ''' <remarks>
    ''' </remarks>
    Public Property Proposed As FlashCondenser Implements IBoilerForm(Of FlashCondenser).Proposed
        Get
            Return DirectCast(mobjProposedFlashCondenser, FlashCondenser)
        End Get
        Set(ByVal value As FlashCondenser)
            ' Mirrors the Base setter for the proposed side, including the save and restore of
            ' mboolIsLoading around ResetControls and SetEnabledStatus.
            If (value Is Nothing) Then
                Dim oldLoading As Boolean = mboolIsLoading
                mobjProposedFlashCondenser = value
                ResetControls(True)
                SetEnabledStatus(False, True)
                mboolIsLoading = oldLoading
            Else
                Dim oldLoading As Boolean = mboolIsLoading
                mobjProposedFlashCondenser = New FlashCondenser(value, True)
                SetEnabledStatus(True, True)
                mboolIsLoading = oldLoading
            End If
        End Set
    End Property
#End Region

#Region "IForm"
    ''' <summary>
    ''' A caller that sets this True keeps it only until the next refresh, reset or enable step,
    ''' each of which sets the flag False when it finishes.
    ''' </summary>
    Public Property IsLoading As Boolean Implements Boiler_Room.Boilerroom_System.IBoilerForm.IsLoading
        Get
            Return Me.mboolIsLoading
        End Get
        Set(value As Boolean)
            Me.mboolIsLoading = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Replacing the list rebuilds the base destination combo only when a base object exists and
    ''' its flash is sent to a deaerator; otherwise the list is only stored.
    ''' </summary>
    Public Property BaseDeaeratorNames As List(Of String)
        Get
            Return marrBaseDeaeratorNames
        End Get
        Set(value As List(Of String))
            marrBaseDeaeratorNames = value
            If mobjBaseFlashCondenser Is Nothing Then Return
            If mobjBaseFlashCondenser.FlashUtilisation = enumFlashUtilisation.SentToDeaerator Then InitializeComboBaseDeaerators()
        End Set
    End Property

    ''' <summary>
    ''' Same rule as BaseDeaeratorNames, checked against the proposed object.
    ''' </summary>
    Public Property ProposedDeaeratorNames As List(Of String)
        Get
            Return marrProposedDeaeratorNames
        End Get
        Set(value As List(Of String))
            marrProposedDeaeratorNames = value
            If mobjProposedFlashCondenser Is Nothing Then Return
            If mobjProposedFlashCondenser.FlashUtilisation = enumFlashUtilisation.SentToDeaerator Then InitializeComboProposedDeaerators()
        End Set
    End Property

    ''' <summary>
    ''' The combo is rebuilt only when a base object exists and its utilisation is
    ''' OtherHeatRecovery.
    ''' </summary>
    Public Property BaseStreamNames As List(Of String)
        Get
            Return marrBaseStreamNames
        End Get
        Set(value As List(Of String))
            marrBaseStreamNames = value
            If mobjBaseFlashCondenser Is Nothing Then Return
            If mobjBaseFlashCondenser.FlashUtilisation = enumFlashUtilisation.OtherHeatRecovery Then InitializeComboBaseStreams()
        End Set
    End Property

    ''' <summary>
    ''' Same rule as BaseStreamNames, checked against the proposed object.
    ''' </summary>
    Public Property ProposedStreamNames As List(Of String)
        Get
            Return marrProposedStreamNames
        End Get
        Set(value As List(Of String))
            marrProposedStreamNames = value
            If mobjProposedFlashCondenser Is Nothing Then Return
            If mobjProposedFlashCondenser.FlashUtilisation = enumFlashUtilisation.OtherHeatRecovery Then InitializeComboProposedStreams()
        End Set
    End Property

    Public ReadOnly Property IsPrintable As Boolean Implements Boiler_Room.Boilerroom_System.IBoilerForm.IsPrintable
        Get
            Return mboolIsPrintable
        End Get
    End Property
#End Region

#Region "Constructor"
    ''' <summary>
    ''' InitializeComponent creates the controls, so every step after it can touch them. The
    ''' controller is stored before ChangeRender reads its colour theme, and a Nothing controller
    ''' falls back to the normal theme.
    ''' </summary>
    Public Sub New(ByVal Controller As IFlashCondenserFormController)

        GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.InitializeForm(Me)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        mobjController = Controller
        InitializeContextMenu()

        mobjHighlightManager = New HighlightManager

        If mobjController IsNot Nothing Then
            ChangeRender(mobjController.ColorTheme)
        Else
            ChangeRender(ColorThemeType.COLOR_NORMAL)
        End If

        ' The loading flag stays True while both objects are cleared and the two combos are
        ' filled. It is cleared only as the last step.
        mboolIsLoading = True
        mintBaseBoilerRoomIndex = -1
        mobjBaseFlashCondenser = Nothing
        mobjProposedFlashCondenser = Nothing

        ' The deaerator lists start empty rather than Nothing, so their getters return an empty
        ' list before any names are assigned.
        marrBaseDeaeratorNames = New List(Of String)
        marrProposedDeaeratorNames = New List(Of String)

        InitializeCboFlashUtilisation()
        initializeCboFlashEstimation()

        Me.UcCollapsiblePanel6.ShowHelp = True
        mboolIsLoading = False

    End Sub
#End Region

#Region "public functions"

    ''' <summary>
    ''' Replaces one side's object with the one the controller holds at the stored index: the
    ''' controller is indexed first by IsProposed, then by room index. The object is then refreshed
    ''' and validated. Unlike the Base and Proposed setters, the controller's object is stored
    ''' directly and no new FlashCondenser is built.
    ''' </summary>
    Public Sub ReloadObject(ByVal IsProposed As Boolean) Implements Boiler_Room.Boilerroom_System.IBoilerForm.ReloadObject
        If Not IsProposed Then
            mobjBaseFlashCondenser = mobjController(False)(Me.mintBaseBoilerRoomIndex)
            RefreshBase()
            ValidateBase()
        Else
            mobjProposedFlashCondenser = mobjController(True)(Me.mintProposedBoilerRoomIndex)
            RefreshProposed()
            ValidateProposed()
        End If
    End Sub

    ''' <summary>
    ''' Refresh the content of this form
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RefreshForm() Implements BaseFramework.View.IForm.RefreshForm
        ' Does nothing while the form's tabbed document is hidden. RefreshBase and RefreshProposed
        ' carry the same guard, so a hidden form keeps its old values until a later refresh.
        If Not mobjController.IsTabbedDocumentVisible(Me.Name) Then Exit Sub
        UpdateFormLabels()
        UpdateHelpInfo()
        RefreshBase()
        RefreshProposed()
        ' After both sides are refreshed, the equipment bar is told which sides currently have an
        ' object.
        Me.UcEquipmentBar1.UpdateCopyCombobox(mobjBaseFlashCondenser IsNot Nothing, mobjProposedFlashCondenser IsNot Nothing)

    End Sub

    ''' <summary>
    ''' Refresh base controls
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RefreshBase() Implements Boiler_Room.Boilerroom_System.IBoilerForm.RefreshBase
        Dim liquidflowunit As AbstractVolumeFlow.Unit
        Dim flashflowunit As SteamProduction.Unit

        If Not mobjController.IsTabbedDocumentVisible(Me.Name) Then Exit Sub

        ' Set before any control is written. It is set False again near the end, before the status
        ' updates.
        mboolIsLoading = True

        If mobjBaseFlashCondenser IsNot Nothing Then

            ' The estimation combo and validation are updated even when mboolIsUpdating is True.
            Me.cboBaseFlashEstimation.SelectedItem = BoilerRoomStringFunctions.FlashEstimationToString(mobjBaseFlashCondenser.EstimationMethod)

            '' Update Validations
            ValidateBase()

            '' Update Title
            Me.Text = mobjBaseFlashCondenser.Name

            '' These are set by tab.update()
            If Not mboolIsUpdating Then

                ' The display temperature unit comes from the unit manager for flash condensers
                ' under key 1. When none is configured, it falls back to the temperature base
                ' unit.
                Dim defaultTempUnit As AUnit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.FLASHCONDENSER, 1)

                If defaultTempUnit Is Nothing Then defaultTempUnit = GalviNor.Units.Temperature.Unit.BaseUnit
                ' The unit combo is written only when its selection differs from the wanted unit,
                ' which avoids a redundant write.
                If Not UcCoolLiquidTemperatureBeforeFlash.ComboBox1.SelectedItem.Equals(defaultTempUnit) Then

                    mboolIsLoading = True

                    UcCoolLiquidTemperatureBeforeFlash.ComboBox1.SelectedItem = defaultTempUnit

                    mboolIsLoading = False

                End If
                ' The temperature text is formatted with two decimals.
                txtBaseCondensateTemperature.Text = UnitUtil.FormatNumber(DirectCast(mobjBaseFlashCondenser.TemperatureBeforeFlash, AMeasure), 2, Nothing)

                ' The flash flow unit uses key 3 and falls back to kilograms per second when the
                ' unit manager returns Nothing.
                flashflowunit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.FLASHCONDENSER, 3)
                If (flashflowunit Is Nothing) Then flashflowunit = GalviNor.Units.SteamProduction.Unit.KiloPerSecond

                If Not UcCoolFlashFlowrate.ComboBox1.SelectedItem.Equals(flashflowunit) Then

                    mboolIsLoading = True
                    UcCoolFlashFlowrate.ComboBox1.SelectedItem = flashflowunit
                    mboolIsLoading = False

                End If

                ' The liquid flow unit uses key 9 and likewise falls back to kilograms per second.
                liquidflowunit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.FLASHCONDENSER, 9)
                If (liquidflowunit Is Nothing) Then liquidflowunit = GalviNor.Units.AbstractVolumeFlow.Unit.KiloPerSecond

                If Not UcCoolLiquidFlowrate.ComboBox1.SelectedItem.Equals(liquidflowunit) Then

                    mboolIsLoading = True
                    UcCoolLiquidFlowrate.ComboBox1.SelectedItem = liquidflowunit
                    mboolIsLoading = False

                End If

                ' Only the flow that the estimation method uses is shown as a value. SteamFlowRate
                ' shows the steam flow in the flash unit; TemperatureDifference shows the liquid
                ' flow in the liquid unit. The other box gets the formatted Decimal.MaxValue with
                ' one decimal. Any other method leaves both boxes as they were.
                Select Case mobjBaseFlashCondenser.EstimationMethod
                    Case enumEstimationMethod.SteamFlowRate

                        txtBaseFlashFlow.Text = Util.UtilModule.FormatNumber(mobjBaseFlashCondenser.SteamFlow.Value(flashflowunit), 2, Nothing)
                        txtBaseLiquidFlow.Text = Util.UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)

                    Case enumEstimationMethod.TemperatureDifference

                        ' CType reads LiquidFlow as an AbstractVolumeFlow so it can be read in
                        ' liquidflowunit; CType throws if the object is not convertible to that
                        ' type.
                        txtBaseLiquidFlow.Text = Util.UtilModule.FormatNumber(CType(mobjBaseFlashCondenser.LiquidFlow, AbstractVolumeFlow).Value(liquidflowunit), 2, Nothing)
                        txtBaseFlashFlow.Text = Util.UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)

                End Select

                ' The utilisation combo is selected by the display string of the enum value, so
                ' that string must match an item in the combo.
                cboBaseFlashUtilisation.SelectedItem = BoilerRoomStringFunctions.FlashUtilisationToString(mobjBaseFlashCondenser.FlashUtilisation)

                ' For a deaerator destination, an empty name is defaulted to the first combo item:
                ' a blank name with items D1 and D2 becomes D1, and with an empty combo it stays
                ' blank. Any other utilisation clears both the stored name and the selection.
                If mobjBaseFlashCondenser.FlashUtilisation = enumFlashUtilisation.SentToDeaerator Then

                    If mobjBaseFlashCondenser.DeaeratorName = "" And cboBaseDestination.Items.Count > 0 Then

                        mobjBaseFlashCondenser.DeaeratorName = CStr(cboBaseDestination.Items(0))

                    End If

                Else

                    mobjBaseFlashCondenser.DeaeratorName = ""
                    cboBaseDestination.SelectedItem = Nothing

                End If

                ' Runs after both branches and writes the defaulted, kept or cleared name back
                ' into the destination combo.
                cboBaseDestination.SelectedItem = mobjBaseFlashCondenser.DeaeratorName

            End If
        End If

        ' Results are recalculated even when the base object is Nothing or the value-writing block
        ' was skipped.
        CalculateActualResults()

        '' Update stream List before assigning item
        RefreshStreamList(False)

        '' Unlockpanel according to controls 
        UpdateControlsStatus(False)

        '' Update controls 
        mboolIsLoading = False

        ' Both sides' status is updated after the loading flag is cleared, so refreshing one side
        ' also updates the other side's panels.
        UpdateControlsStatus(False)

        UpdateControlsStatus(True)

        ' Theme back colours are applied again after all enabled states have changed.
        GalviNor.Util.Form.ColorTheme.RefreshControlBackColor(Me, mobjController.ColorTheme)

    End Sub

    ''' <summary>
    ''' Refresh proposed controls
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RefreshProposed() Implements Boiler_Room.Boilerroom_System.IBoilerForm.RefreshProposed
        Dim liquidflowunit As AMeasure.Unit
        Dim flashflowunit As SteamProduction.Unit
        Dim defaultTempUnit As AUnit

        If Not mobjController.IsTabbedDocumentVisible(Me.Name) Then Exit Sub

        mboolIsLoading = True

        If mobjProposedFlashCondenser IsNot Nothing Then

            Me.cboProposedFlashEstimation.SelectedItem = BoilerRoomStringFunctions.FlashEstimationToString(mobjProposedFlashCondenser.EstimationMethod)

            '' Update Validations
            ValidateProposed()

            '' Update Title
            Me.Text = mobjProposedFlashCondenser.Name

            '' These are set by tab.update()
            If Not mboolIsUpdating Then

                ' Uses the same unit combos and unit keys as RefreshBase, so the base and proposed
                ' values are shown in one shared set of units.
                defaultTempUnit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.FLASHCONDENSER, 1)

                If defaultTempUnit Is Nothing Then defaultTempUnit = GalviNor.Units.Temperature.Unit.BaseUnit
                If Not UcCoolLiquidTemperatureBeforeFlash.ComboBox1.SelectedItem.Equals(defaultTempUnit) Then
                    mboolIsLoading = True
                    UcCoolLiquidTemperatureBeforeFlash.ComboBox1.SelectedItem = defaultTempUnit
                    mboolIsLoading = False
                End If

                flashflowunit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.FLASHCONDENSER, 3)
                If (flashflowunit Is Nothing) Then flashflowunit = GalviNor.Units.SteamProduction.Unit.KiloPerSecond
                If Not UcCoolFlashFlowrate.ComboBox1.SelectedItem.Equals(flashflowunit) Then
                    mboolIsLoading = True
                    UcCoolFlashFlowrate.ComboBox1.SelectedItem = flashflowunit
                    mboolIsLoading = False
                End If

                liquidflowunit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.FLASHCONDENSER, 9)
                If (liquidflowunit Is Nothing) Then liquidflowunit = GalviNor.Units.AbstractVolumeFlow.Unit.KiloPerSecond
                If Not UcCoolLiquidFlowrate.ComboBox1.SelectedItem.Equals(liquidflowunit) Then
                    mboolIsLoading = True
                    UcCoolLiquidFlowrate.ComboBox1.SelectedItem = liquidflowunit
                    mboolIsLoading = False
                End If

                ' The temperature is written after the unit checks, with two decimals.
                txtProposedCondensateTemperature.Text = UnitUtil.FormatNumber(DirectCast(mobjProposedFlashCondenser.TemperatureBeforeFlash, AMeasure), 2, Nothing)

                ' The same method-driven choice as the base side: one flow box shows a value and
                ' the other gets the formatted Decimal.MaxValue.
                Select Case mobjProposedFlashCondenser.EstimationMethod
                    Case enumEstimationMethod.SteamFlowRate

                        txtProposedFlashFlow.Text = UtilModule.FormatNumber(mobjProposedFlashCondenser.SteamFlow.Value(flashflowunit), 2, Nothing)
                        txtProposedLiquidFlow.Text = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)

                    Case enumEstimationMethod.TemperatureDifference

                        txtProposedLiquidFlow.Text = UtilModule.FormatNumber(CType(mobjProposedFlashCondenser.LiquidFlow, AbstractVolumeFlow).Value(liquidflowunit), 2, Nothing)
                        txtProposedFlashFlow.Text = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)

                End Select

                cboProposedFlashUtilisation.SelectedItem = BoilerRoomStringFunctions.FlashUtilisationToString(mobjProposedFlashCondenser.FlashUtilisation)

                ' Same deaerator defaulting as the base side: an empty name takes the first
                ' destination item when there is one, and other utilisations clear the name.
                If mobjProposedFlashCondenser.FlashUtilisation = enumFlashUtilisation.SentToDeaerator Then

                    If mobjProposedFlashCondenser.DeaeratorName = "" And cboProposedDestination.Items.Count > 0 Then

                        mobjProposedFlashCondenser.DeaeratorName = CStr(cboProposedDestination.Items(0))

                    End If

                Else

                    mobjProposedFlashCondenser.DeaeratorName = ""
                    cboProposedDestination.SelectedItem = Nothing

                End If

                cboProposedDestination.SelectedItem = mobjProposedFlashCondenser.DeaeratorName
                ' Only the proposed side has this checkbox; it mirrors the object's UseNTUMethod
                ' flag.
                Me.cbDefineHxToBeReuse.Checked = mobjProposedFlashCondenser.UseNTUMethod

            End If

        End If

        ' As on the base side, results are recalculated whether or not a proposed object exists.
        CalculateActualResults()

        '' Update stream List before assigning item
        RefreshStreamList(True)

        '' Unlockpanel according to controls
        UpdateControlsStatus(True)

        '' Update controls 
        mboolIsLoading = False

        ' Both sides' status is updated again once loading is cleared.
        UpdateControlsStatus(False)

        UpdateControlsStatus(True)

        ' The theme colours are applied last, over the whole form.
        GalviNor.Util.Form.ColorTheme.RefreshControlBackColor(Me, mobjController.ColorTheme)

    End Sub

    ''' <summary>
    ''' Loads the stream-link control's list from the controller before setting the selected name,
    ''' so the name is matched against the current list. Returns early when that side has no object.
    ''' </summary>
    Private Sub RefreshStreamList(ByVal IsProposed As Boolean)

        If Not IsProposed Then

            If mobjBaseFlashCondenser Is Nothing Then Exit Sub

            ' The list comes from GenerateHeatRecoveryStreamsNames(False), not from the
            ' marrBaseStreamNames field.
            UcBaseStreamLink.StreamsList = mobjController.GenerateHeatRecoveryStreamsNames(False)
            UcBaseStreamLink.StreamName = mobjBaseFlashCondenser.StreamName

        Else

            If mobjProposedFlashCondenser Is Nothing Then Exit Sub

            ' The proposed list is generated by the controller with True, then the proposed
            ' object's stream name is applied.
            UcProposedStreamLink.StreamsList = mobjController.GenerateHeatRecoveryStreamsNames(True)
            UcProposedStreamLink.StreamName = mobjProposedFlashCondenser.StreamName

        End If

    End Sub

    ''' <summary>
    ''' Set Controls enabled status
    ''' </summary>
    ''' <param name="IsEnabled">True to enable controls, false to disable it</param>
    ''' <remarks></remarks>
    Private Sub SetEnabledStatus(ByVal IsEnabled As Boolean, ByVal IsProposed As Boolean)

        ' The flag is raised while Enabled flags change and set False at the end whatever it was
        ' before; callers that need the old value must save and restore it, as the Base and
        ' Proposed setters do.
        mboolIsLoading = True

        If Not IsProposed Then

            Me.txtBaseCondensateTemperature.Enabled = IsEnabled
            Me.txtBaseLiquidFlow.Enabled = IsEnabled
            Me.txtBaseFlashFlow.Enabled = IsEnabled
            Me.cboBaseFlashUtilisation.Enabled = IsEnabled
            Me.cboBaseFlashEstimation.Enabled = IsEnabled
            Me.cboBaseDestination.Enabled = IsEnabled
            Me.cboBaseFlashUtilisation.Enabled = IsEnabled
            Me.cboBaseFlashEstimation.Enabled = IsEnabled
            Me.cboBaseDestination.Enabled = IsEnabled
            ' The base stream-link control follows the same enabled state as the text boxes and
            ' combos.
            UcBaseStreamLink.Enabled = IsEnabled
            Me.txtBaseCondensateTemperature.Enabled = IsEnabled
            Me.txtBaseLiquidFlow.Enabled = IsEnabled
            Me.txtBaseFlashFlow.Enabled = IsEnabled

        Else

            Me.txtProposedCondensateTemperature.Enabled = IsEnabled
            Me.txtProposedLiquidFlow.Enabled = IsEnabled
            Me.txtProposedFlashFlow.Enabled = IsEnabled
            Me.cboProposedFlashUtilisation.Enabled = IsEnabled
            Me.cboProposedFlashEstimation.Enabled = IsEnabled
            Me.cboProposedDestination.Enabled = IsEnabled
            Me.cboProposedFlashUtilisation.Enabled = IsEnabled
            Me.cboProposedFlashEstimation.Enabled = IsEnabled
            Me.cboProposedDestination.Enabled = IsEnabled
            UcProposedStreamLink.Enabled = IsEnabled
            Me.txtProposedCondensateTemperature.Enabled = IsEnabled
            Me.txtProposedLiquidFlow.Enabled = IsEnabled
            Me.txtProposedFlashFlow.Enabled = IsEnabled
            ' The proposed side also toggles the NTU checkbox and the HX definition button.
            Me.cbDefineHxToBeReuse.Enabled = IsEnabled
            Me.cmdHxDefinition.Enabled = IsEnabled

        End If

        mboolIsLoading = False

    End Sub

    ''' <summary>
    ''' Blanks the text boxes and clears combo selections with SelectedIndex -1 under the loading
    ''' flag. Only controls change; the FlashCondenser objects are not touched.
    ''' </summary>
    Private Sub ResetControls(ByVal IsProposed As Boolean)

        Dim schar As String = ""

        mboolIsLoading = True

        If Not IsProposed Then

            Me.txtBaseCondensateTemperature.Text = schar
            Me.txtBaseLiquidFlow.Text = schar
            Me.txtBaseFlashFlow.Text = schar
            Me.cboBaseFlashUtilisation.SelectedIndex = -1
            Me.cboBaseFlashEstimation.SelectedIndex = -1
            Me.cboBaseDestination.SelectedIndex = -1
            Me.cboBaseFlashUtilisation.SelectedIndex = -1
            Me.cboBaseFlashEstimation.SelectedIndex = -1
            Me.cboBaseDestination.SelectedIndex = -1
            Me.txtBaseCondensateTemperature.Text = schar
            Me.txtBaseLiquidFlow.Text = schar
            Me.txtBaseFlashFlow.Text = schar

        Else

            Me.txtProposedCondensateTemperature.Text = schar
            Me.txtProposedLiquidFlow.Text = schar
            Me.txtProposedFlashFlow.Text = schar
            Me.cboProposedFlashUtilisation.SelectedIndex = -1
            Me.cboProposedFlashEstimation.SelectedIndex = -1
            Me.cboProposedDestination.SelectedIndex = -1
            Me.cboProposedFlashUtilisation.SelectedIndex = -1
            Me.cboProposedFlashEstimation.SelectedIndex = -1
            Me.cboProposedDestination.SelectedIndex = -1
            Me.txtProposedCondensateTemperature.Text = schar
            Me.txtProposedLiquidFlow.Text = schar
            Me.txtProposedFlashFlow.Text = schar
            ' The proposed reset also unchecks the NTU checkbox.
            Me.cbDefineHxToBeReuse.Checked = False

        End If
        ' Cleared unconditionally; the Base and Proposed setters put the caller's value back
        ' afterwards.
        mboolIsLoading = False

    End Sub

    ''' <summary>
    ''' Apply Winform look and feel according to colortheme
    ''' </summary>
    ''' <param name="ColorTheme">Color theme to be applied</param>
    ''' <remarks></remarks>
    Public Sub ChangeRender(ByVal ColorTheme As ColorThemeType)
        ' The form's own colours are set from the theme first, then the layout panel and equipment
        ' bar get the theme, and RefreshControlBackColor runs last over the whole form.
        Me.BackColor = GalviNor.Util.Form.ColorTheme.WindowColor(ColorTheme)
        Me.ForeColor = GalviNor.Util.Form.ColorTheme.ForeColor(ColorTheme)
        GalviNor.Util.Form.ColorTheme.ApplyThemeTo(FlowLayoutPanel3, ColorTheme)
        GalviNor.Util.Form.ColorTheme.ApplyThemeTo(UcEquipmentBar1, ColorTheme)
        GalviNor.Util.Form.ColorTheme.RefreshControlBackColor(Me, ColorTheme)

    End Sub

    ''' <summary>
    ''' Base items are pushed first and proposed items after, onto one stack, so proposed items pop
    ''' first. Each side raises its own ValidationError with the stack as it stands at that point.
    ''' For example, if base validation leaves 2 items and proposed adds 1, the first event carries
    ''' 2 items and the second 3.
    ''' </summary>
    Public Function ValidateForm(Optional ByVal ValidationErrors As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem) Implements Boiler_Room.Boilerroom_System.IBoilerForm.ValidateForm

        ' A new stack is created when the caller supplies none, so the result is never Nothing.
        If ValidationErrors Is Nothing Then ValidationErrors = New Stack(Of ValidationItem)
        ValidationErrors = ValidateBase(ValidationErrors)
        ValidationErrors = ValidateProposed(ValidationErrors)
        Return ValidationErrors

    End Function

    Public Function ValidateBase(Optional ByVal ValidationItems As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem) Implements Boiler_Room.Boilerroom_System.IBoilerForm.ValidateBase

        If ValidationItems Is Nothing Then ValidationItems = New Stack(Of ValidationItem)
        ' With no base object the stack is returned unchanged, no text boxes are marked and no
        ' event is raised.
        If mobjBaseFlashCondenser Is Nothing Then Return ValidationItems
        ' ValidateEquipment receives the localized base label together with the stack, and its
        ' returned stack is the one used from here on.
        ValidationItems = mobjBaseFlashCondenser.ValidateEquipment(ResourcesUtil.GetString(STR_BASE_SMALL, LanguageSelection.Current), ValidationItems)
        ' Text boxes are marked from the whole stack, which may also hold items passed in by the
        ' caller.
        UpdateInvalidTextbox(ValidationItems, False)
        RaiseEvent ValidationError(Me, New ValidationArgs(ValidationItems))
        Return ValidationItems

    End Function

    Public Function ValidateProposed(Optional ByVal ValidationItems As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem) Implements Boiler_Room.Boilerroom_System.IBoilerForm.ValidateProposed

        If ValidationItems Is Nothing Then ValidationItems = New Stack(Of ValidationItem)
        ' With no proposed object the stack is returned unchanged and no event is raised.
        If mobjProposedFlashCondenser Is Nothing Then Return ValidationItems
        ' The proposed side passes its own localized label to ValidateEquipment and marks the
        ' proposed text boxes from the returned stack.
        ValidationItems = mobjProposedFlashCondenser.ValidateEquipment(ResourcesUtil.GetString(STR_PROPOSED_SMALL, LanguageSelection.Current), ValidationItems)
        UpdateInvalidTextbox(ValidationItems, True)
        RaiseEvent ValidationError(Me, New ValidationArgs(ValidationItems))
        Return ValidationItems

    End Function

#End Region


End Class
End Namespace
