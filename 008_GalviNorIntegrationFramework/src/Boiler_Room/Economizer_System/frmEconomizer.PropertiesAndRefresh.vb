' Shows a base and a proposed economizer side by side on one form, loads their values into the
' controls and validates them. The Base and Proposed setters store clones and enable or disable
' the matching side; RefreshBase and RefreshProposed then copy the economizer's values into the
' controls. mboolIsLoading is shared by every method here as a busy flag: the refresh methods and
' ValidateBase do nothing while it is set, and each routine that writes to controls raises it
' first and clears it afterwards. RefreshForm runs both refreshes and validations with
' mboolRefreshCalculations cleared, so CalculateActualResults runs once at its end rather than
' once per side.
#Region "Imports"
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units

#End Region

Namespace Boiler_Room.Economizer_System
Partial Public Class frmEconomizer
    Inherits System.Windows.Forms.Form
    Implements IBoilerForm, IBoilerForm(Of Economizer), IBoilerLinkForm, IEconomizerLinkForm,
        BaseFramework.View.IForm, BaseFramework.View.IMultiLangualForm, BaseFramework.View.IHelpForm

#Region "Controls"

#End Region

#Region "Membres"
    ''' <summary>
    ''' Position of the base economizer in the controller's non-proposed economizer list, used by
    ''' ReloadObject; it must be set to a valid position before ReloadObject is called, since -1 is
    ''' only the unset default.
    ''' </summary>
    Protected mintBaseBoilerRoomIndex As Integer = -1
    Protected mintProposedBoilerRoomIndex As Integer = -1

    ''' <summary>
    ''' Starts True so that, during the constructor's RefreshForm call, RefreshBase, RefreshProposed
    ''' and ValidateBase return at once; the constructor clears it after that call.
    ''' </summary>
    Protected mboolIsLoading As Boolean = True
    Private mintBoilersChecked As Integer = -1 ' Used for unchecked
    Private mintProposedBoilersChecked As Integer = -1 ' Used for unchecked
    ''' <summary>
    ''' Cleared by RefreshForm so that RefreshBase and RefreshProposed skip their own
    ''' CalculateActualResults call while RefreshForm is refreshing both sides.
    ''' </summary>
    Private mboolRefreshCalculations As Boolean = True
    Private mboolInactivePanelBase As Boolean = False
    Private mboolInactivePanelProposed As Boolean = False
    Private mboolIsPrintable As Boolean = True

#End Region

#Region "Propreties"

    Public Event ValidationError As EventHandler(Of ValidationArgs) Implements IBoilerForm.ValidationError

    Public Property BaseRoomIndex As Integer Implements Boiler_Room.Boilerroom_System.IBoilerForm.BaseRoomIndex
        Get
            Return mintBaseBoilerRoomIndex
        End Get
        Set(value As Integer)
            mintBaseBoilerRoomIndex = value
        End Set
    End Property

    Public Property ProposedRoomIndex As Integer Implements Boiler_Room.Boilerroom_System.IBoilerForm.ProposedRoomIndex
        Get
            Return mintProposedBoilerRoomIndex
        End Get
        Set(value As Integer)
            mintProposedBoilerRoomIndex = value
        End Set
    End Property

    ''' <summary>
    ''' ValidateBase runs first and recomputes the economizer's IsValid, raising ValidationError as
    ''' a side effect; while loading it returns early, so the IsValid left by the last validation is
    ''' returned. With no economizer the result is False.
    ''' </summary>
    Public ReadOnly Property IsBaseValid As Boolean Implements Boiler_Room.Boilerroom_System.IBoilerForm.IsBaseValid
        Get
            Call ValidateBase()

            If mobjBaseEconomizer Is Nothing Then

                Return False
            Else
                Return mobjBaseEconomizer.IsValid
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as IsBaseValid, applied to the proposed side through ValidateProposed.
    ''' </summary>
    Public ReadOnly Property IsProposedValid As Boolean Implements Boiler_Room.Boilerroom_System.IBoilerForm.IsProposedValid
        Get
            Call ValidateProposed()

            If mobjProposedEconomizer Is Nothing Then

                Return False
            Else
                Return mobjProposedEconomizer.IsValid
            End If
        End Get
    End Property

    ''' <summary>
    ''' The setter doesn't refresh the displayed values; RefreshBase has to run afterwards for the
    ''' controls to show the new economizer.
    ''' </summary>
    Public Property Base As Economizer Implements IBoilerForm(Of Economizer).Base
        Get
            Return mobjBaseEconomizer
        End Get
        Set(value As Economizer)
            If value Is Nothing Then
                ' ResetControls and SetEnabledStatus each end by clearing mboolIsLoading whatever
                ' it was before, so the caller's value is saved here and put back afterwards.
                Dim oldstate = mboolIsLoading
                mobjBaseEconomizer = value 'Sets to nothing
                Call ResetControls(False)
                Call SetEnabledStatus(False, False)
                mboolIsLoading = oldstate
            Else
                Dim oldState = mboolIsLoading
                ' Stores the result of Clone() instead of the passed instance, cast to the field's
                ' IEconomizer type.
                mobjBaseEconomizer = DirectCast(value.Clone(), IEconomizer)
                Call SetEnabledStatus(True, False)
                mboolIsLoading = oldState
            End If
        End Set
    End Property

    Public Property Proposed As Economizer Implements IBoilerForm(Of Economizer).Proposed
        Get
            Return mobjProposedEconomizer
        End Get
        Set(value As Economizer)
            If value Is Nothing Then
                ' Same save and restore of the loading flag as in the Base setter, because
                ' ResetControls and SetEnabledStatus clear it.
                Dim oldstate = mboolIsLoading
                mobjProposedEconomizer = value 'Sets to nothing
                Call ResetControls(True)
                Call SetEnabledStatus(False, True)
                mboolIsLoading = oldstate
            Else
                Dim oldstate = mboolIsLoading
                mobjProposedEconomizer = DirectCast(value.Clone(), IEconomizer)
                Call SetEnabledStatus(True, True)
                mboolIsLoading = oldstate
            End If
        End Set
    End Property

    Public Property IsLoading As Boolean Implements IBoilerForm(Of Economizer).IsLoading
        Get
            Return mboolIsLoading
        End Get
        Set(value As Boolean)
            mboolIsLoading = value
        End Set
    End Property

    Public ReadOnly Property IsPrintable As Boolean Implements Boiler_Room.Boilerroom_System.IBoilerForm.IsPrintable
        Get
            Return mboolIsPrintable
        End Get
    End Property


#End Region

#Region "Constructors"

    ''' <summary>
    ''' With mboolIsLoading set, the RefreshForm call below only updates labels and help, calculates
    ''' results and updates the copy combo; the per-side refreshes and ValidateBase return early.
    ''' </summary>
    Public Sub New(Controller As IEconomizerFormController)

        Call Util.Form.DefaultBehavior.DefaultBehavior.InitializeForm(Me)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The controller has to be stored before InitializeCboUnits, which reads its UnitManager.
        mobjController = Controller
        Call InitializeContextMenu()
        Call InitializeCboEconomizerType()

        Call InitializeCboUnits()

        mobjHighlightManager = New Util.Form.HighlightManager()

        ' Add any initialization after the InitializeComponent() call.
        mboolIsLoading = True

        mobjBaseEconomizer = Nothing
        mobjProposedEconomizer = Nothing

        mintBoilersChecked = 0
        mintProposedBoilersChecked = 0

        ' With no controller, the form falls back to the Control color theme.
        If mobjController IsNot Nothing Then
            Call ChangeRender(mobjController.ColorTheme)
        Else
            Call ChangeRender(UTIL.Form.ColorThemeType.Control)
        End If


        Call RefreshForm()
        mboolIsLoading = False
    End Sub


    ''' <summary>
    ''' Both combos get the same two texts in the same order, IndirectContact first and
    ''' DirectContact second. The refresh methods select an item by the text from
    ''' EconomizerTypeToString, so those texts have to match what is added here.
    ''' </summary>
    Private Sub InitializeCboEconomizerType()

        cboBaseEconomizerType.Items.Clear()
        cboBaseEconomizerType.Items.Add(GalviNor.Integration.Framework.Boiler_Room.Economizer_System.DirectEconomizer.EconomizerTypeToString(enumEconomizerType.IndirectContact))
        cboBaseEconomizerType.Items.Add(GalviNor.Integration.Framework.Boiler_Room.Economizer_System.DirectEconomizer.EconomizerTypeToString(enumEconomizerType.DirectContact))

        cboProposedEconomizerType.Items.Clear()
        cboProposedEconomizerType.Items.Add(GalviNor.Integration.Framework.Boiler_Room.Economizer_System.DirectEconomizer.EconomizerTypeToString(enumEconomizerType.IndirectContact))
        cboProposedEconomizerType.Items.Add(GalviNor.Integration.Framework.Boiler_Room.Economizer_System.DirectEconomizer.EconomizerTypeToString(enumEconomizerType.DirectContact))

    End Sub


    ''' <summary>
    ''' The unit ids passed to GetUnitFor are the same ones RefreshBase and RefreshProposed use to
    ''' convert approach and exchanger delta temperatures, so the default unit offered here matches
    ''' the unit the values are shown in.
    ''' </summary>
    Private Sub InitializeCboUnits()

        BaseFramework.UnitsHelper.FeedUnitsToComboBox(Me.ucCoolApproachTemperature.ComboBox1, Units.Temperature.Unit.BaseUnit, 1,
                                          mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.ECONOMIZER, 13))

        BaseFramework.UnitsHelper.FeedUnitsToComboBox(Me.UcCoolExchangerDeltaTemperature.ComboBox1, Units.DeltaTemperature.Unit.BaseUnit, 1,
                                          mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.ECONOMIZER, 14))

    End Sub

#End Region

#Region "Refresh"

    ''' <summary>
    ''' Does nothing unless the form's tab is visible. Each side is refreshed before it is
    ''' validated, so validation reads the freshly loaded controls.
    ''' </summary>
    Public Sub RefreshForm() Implements BaseFramework.View.IForm.RefreshForm

        If Not mobjController.IsTabbedDocumentVisible(Me.Name) Then Return

        mboolRefreshCalculations = False

        Call UpdateFormLabels()
        Call UpdateHelpInfo()
        Call RefreshBase()
        Call ValidateBase()
        Call RefreshProposed()
        Call ValidateProposed()

        ' Turned back on before the single CalculateActualResults call, so later direct calls to
        ' RefreshBase or RefreshProposed calculate again.
        mboolRefreshCalculations = True
        'Need to calculate actual
        Call CalculateActualResults()

        ' Tells the equipment bar which sides currently have an economizer, for its copy choices.
        Me.UcEquipmentBar1.UpdateCopyCombobox(mobjBaseEconomizer IsNot Nothing, mobjProposedEconomizer IsNot Nothing)

    End Sub

    ''' <summary>
    ''' Returns if the tab is hidden or another update is already running. Otherwise it raises the
    ''' loading flag itself, so the control writes below happen with the flag set.
    ''' </summary>
    Public Sub RefreshBase() Implements Boiler_Room.Boilerroom_System.IBoilerForm.RefreshBase

        If Not mobjController.IsTabbedDocumentVisible(Me.Name) Then Return


        If mboolIsLoading Then Return
        mboolIsLoading = True

        If mobjBaseEconomizer IsNot Nothing Then
            Me.Text = mobjBaseEconomizer.Name
            ' Looks up the base side's heat recovery stream by the economizer's stream name; the
            ' False argument selects the base side.
            mobjBaseProcessStream = mobjController.GetHeatRecoveryStream(mobjBaseEconomizer.StreamName, False)

            cboBaseEconomizerType.SelectedItem = DirectEconomizer.EconomizerTypeToString(mobjBaseEconomizer.EconomizerType)

            ' Flue gas used is shown with one decimal.
            txtBaseFluegasUsed.Text = Util.FormatNumber(mobjBaseEconomizer.FluegasUsed, 1)

            ' Only direct-contact economizers have a loop, an approach temperature and an
            ' exchanger delta. The cast relies on EconomizerType agreeing with the object's actual
            ' type.
            If mobjBaseEconomizer.EconomizerType = enumEconomizerType.DirectContact Then
                Dim DirectEconomizer = DirectCast(mobjBaseEconomizer, IDirectEconomizer)
                ' When the unit manager has no unit for this id, the value is shown in the base
                ' unit.
                Dim deltaUnit As DeltaTemperature.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.ECONOMIZER, 14)
                If deltaUnit Is Nothing Then deltaUnit = DeltaTemperature.Unit.BaseUnit

                Dim tempUnit As Temperature.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.ECONOMIZER, 13)
                If tempUnit Is Nothing Then tempUnit = Temperature.Unit.BaseUnit


                ' The exchanger delta field is editable only when the economizer has a loop;
                ' without one it is emptied. With a loop, the delta is converted to deltaUnit and
                ' shown with no decimals.
                txtBaseExchangerDeltaTemperature.Enabled = DirectEconomizer.HasLoop
                If DirectEconomizer.HasLoop Then
                    txtBaseExchangerDeltaTemperature.Text = Util.FormatNumber(DirectEconomizer.DeltaExchanger.Value(deltaUnit), 0)
                Else

                    txtBaseExchangerDeltaTemperature.Text = ""
                End If

                txtBaseApproachTemperature.Enabled = True
                txtBaseApproachTemperature.Text = Util.FormatNumber(DirectEconomizer.ApproachTemperature.Value(tempUnit), 0)
                chkBaseHasLoop.Enabled = True
                chkBaseHasLoop.Checked = DirectEconomizer.HasLoop
            Else
                txtBaseExchangerDeltaTemperature.Enabled = False
                txtBaseExchangerDeltaTemperature.Text = ""
                txtBaseApproachTemperature.Enabled = False
                txtBaseApproachTemperature.Text = ""
                chkBaseHasLoop.Enabled = False
                chkBaseHasLoop.Checked = False

            End If
        End If

        ' Skipped when RefreshForm is the caller, since RefreshForm calculates once at its end.
        If mboolRefreshCalculations Then Call CalculateActualResults()
        Call RefreshStreamList(False)

        ' The flag is cleared before the status updates. Both sides are updated because the
        ' proposed side's controls depend on the base economizer and its stream name.
        mboolIsLoading = False
        Call UpdateControlsStatus(False)
        Call UpdateControlsStatus(True)
        Call UTIL.Form.ColorTheme.RefreshControlBackColor(Me, mobjController.ColorTheme())

    End Sub


    ''' <summary>
    ''' Mirrors RefreshBase for the proposed side. It also sets the HX reuse checkbox from
    ''' UseNTUMethod, and it passes True to the stream lookups to select the proposed streams.
    ''' </summary>
    Public Sub RefreshProposed() Implements Boiler_Room.Boilerroom_System.IBoilerForm.RefreshProposed

        If Not mobjController.IsTabbedDocumentVisible(Me.Name) Then Return

        If mboolIsLoading Then Return
        mboolIsLoading = True

        If mobjProposedEconomizer IsNot Nothing Then
            Me.Text = mobjProposedEconomizer.Name
            mobjProposedProcessStream = mobjController.GetHeatRecoveryStream(mobjProposedEconomizer.StreamName, True)
            CbDefineHxToBeReuse.Checked = mobjProposedEconomizer.UseNTUMethod

            cboProposedEconomizerType.SelectedItem = DirectEconomizer.EconomizerTypeToString(mobjProposedEconomizer.EconomizerType)
            txtProposedFluegasUsed.Text = Util.FormatNumber(mobjProposedEconomizer.FluegasUsed, 1)

            If mobjProposedEconomizer.EconomizerType = enumEconomizerType.DirectContact Then
                Dim DirectEconomizer = DirectCast(mobjProposedEconomizer, IDirectEconomizer)
                Dim deltaUnit As DeltaTemperature.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.ECONOMIZER, 14)
                If deltaUnit Is Nothing Then deltaUnit = DeltaTemperature.Unit.BaseUnit

                Dim tempUnit As Temperature.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.ECONOMIZER, 13)
                If tempUnit Is Nothing Then tempUnit = Temperature.Unit.BaseUnit

                txtProposedExchangerDeltaTemperature.Enabled = DirectEconomizer.HasLoop
                If DirectEconomizer.HasLoop Then
                    txtProposedExchangerDeltaTemperature.Text = Util.FormatNumber(DirectEconomizer.DeltaExchanger.Value(deltaUnit), 0)
                Else
                    txtProposedExchangerDeltaTemperature.Text = ""
                End If

                txtProposedApproachTemperature.Enabled = True
                txtProposedApproachTemperature.Text = Util.FormatNumber(DirectEconomizer.ApproachTemperature.Value(tempUnit), 0)
                chkProposedHasLoop.Checked = DirectEconomizer.HasLoop
                chkProposedHasLoop.Enabled = True
            Else
                txtProposedExchangerDeltaTemperature.Enabled = False
                txtProposedExchangerDeltaTemperature.Text = ""
                txtProposedApproachTemperature.Enabled = False
                txtProposedApproachTemperature.Text = ""
                chkProposedHasLoop.Enabled = False
                chkProposedHasLoop.Checked = False

            End If

        End If

        ' As in RefreshBase, skipped during RefreshForm.
        If mboolRefreshCalculations Then Call CalculateActualResults()
        Call RefreshStreamList(True)

        mboolIsLoading = False
        Call UpdateControlsStatus(False)
        Call UpdateControlsStatus(True)
        Call UTIL.Form.ColorTheme.RefreshControlBackColor(Me, mobjController.ColorTheme())

    End Sub


#End Region

#Region "Refresh user controls"

    ''' <summary>
    ''' Fills the stream link control with the controller's heat recovery stream names for the
    ''' chosen side, then sets the economizer's current stream name. It does nothing when that side
    ''' has no economizer.
    ''' </summary>
    Private Sub RefreshStreamList(blnIsProposed As Boolean)

        If Not blnIsProposed Then
            If mobjBaseEconomizer Is Nothing Then Return

            UcBaseStreamLink.StreamsList = mobjController.GenerateHeatRecoveryStreamsNames(False)
            UcBaseStreamLink.StreamName = mobjBaseEconomizer.StreamName
        Else
            If mobjProposedEconomizer Is Nothing Then Return

            UcProposedStreamLink.StreamsList = mobjController.GenerateHeatRecoveryStreamsNames(True)
            UcProposedStreamLink.StreamName = mobjProposedEconomizer.StreamName
        End If
    End Sub

#End Region

#Region "Controls"

    ''' <summary>
    ''' Raises the loading flag and clears it at the end regardless of its earlier value. Disabling
    ''' also disables the direct-contact fields. Enabling leaves those fields alone, because the
    ''' refresh methods enable them by economizer type.
    ''' </summary>
    Private Sub SetEnabledStatus(blnIsEnabled As Boolean, isProposed As Boolean)
        mboolIsLoading = True

        If Not isProposed Then
            BaseConnectors.Enabled = blnIsEnabled
            BaseEconomizers.Enabled = blnIsEnabled
            UcBaseStreamLink.Enabled = blnIsEnabled
            cboBaseEconomizerType.Enabled = blnIsEnabled
            txtBaseFluegasUsed.Enabled = blnIsEnabled
            If Not cboBaseEconomizerType.Enabled Then
                txtBaseApproachTemperature.Enabled = False
                txtBaseExchangerDeltaTemperature.Enabled = False
                chkBaseHasLoop.Enabled = False
            End If
            Me.cmdAddBaseEconomizer.Enabled = blnIsEnabled

        Else
            ProposedConnectors.Enabled = blnIsEnabled
            ProposedEconomizers.Enabled = blnIsEnabled
            UcProposedStreamLink.Enabled = blnIsEnabled
            ' Enabling the proposed side also enables the HX reuse checkbox and the HX definition
            ' button; UpdateControlsStatus can turn them off again based on the two economizers.
            CbDefineHxToBeReuse.Enabled = blnIsEnabled


            txtProposedFluegasUsed.Enabled = blnIsEnabled

            Me.cmdHxDefinition.Enabled = blnIsEnabled

            cboProposedEconomizerType.Enabled = blnIsEnabled
            If Not cboProposedEconomizerType.Enabled Then
                txtProposedApproachTemperature.Enabled = False
                txtProposedExchangerDeltaTemperature.Enabled = False
                chkProposedHasLoop.Enabled = False
            End If

            Me.cmdAddProposedEconomizer.Enabled = blnIsEnabled

        End If
        mboolIsLoading = False

    End Sub

    ''' <summary>
    ''' Empties the connector and economizer lists for one side by giving them new empty lists. The
    ''' proposed side also unchecks HX reuse.
    ''' </summary>
    Private Sub ResetControls(IsProposed As Boolean)

        mboolIsLoading = True
        If Not IsProposed Then
            Me.BaseConnectors.AllItems = New List(Of String)
            Me.BaseEconomizers.AllItems = New List(Of String)
        Else
            Me.ProposedConnectors.AllItems = New List(Of String)
            Me.ProposedEconomizers.AllItems = New List(Of String)
            CbDefineHxToBeReuse.Checked = False

        End If
        mboolIsLoading = False

    End Sub

    ''' <summary>
    ''' Only the proposed branch does anything. The HX definition button needs UseNTUMethod and a
    ''' base economizer, and the HX reuse controls need stream names on both sides. For example, a
    ''' base stream name that is empty disables both the checkbox and the button, even when
    ''' UseNTUMethod is set.
    ''' </summary>
    Private Sub UpdateControlsStatus(isProposed As Boolean)
        If Not isProposed Then

        Else
            If mobjProposedEconomizer Is Nothing Then Exit Sub
            If mobjProposedEconomizer.UseNTUMethod And mobjBaseEconomizer IsNot Nothing Then
                cmdHxDefinition.Enabled = True
            Else
                cmdHxDefinition.Enabled = False
            End If


            ' OrElse stops before StreamName is read when there is no base economizer.
            If (mobjBaseEconomizer Is Nothing OrElse Util.IsNullOrEmptyString(mobjBaseEconomizer.StreamName)) Or Util.IsNullOrEmptyString(mobjProposedEconomizer.StreamName) Then
                CbDefineHxToBeReuse.Enabled = False
                cmdHxDefinition.Enabled = False
            Else
                CbDefineHxToBeReuse.Enabled = True
            End If

        End If

    End Sub

    Private Function NewEconomizer() As BaseFramework.CustomControl.StructInput

        Return mobjController.AddNewEconomizer

    End Function

    ''' <summary>
    ''' Replaces the field with the controller's instance as is, without the Clone used by the
    ''' setters, then refreshes that side. The refresh does nothing while the loading flag is set or
    ''' the tab is hidden.
    ''' </summary>
    Public Sub ReloadObject(IsProposed As Boolean) Implements Boiler_Room.Boilerroom_System.IBoilerForm.ReloadObject
        If Not IsProposed Then

            mobjBaseEconomizer = DirectCast(mobjController.Economizers(False)(mintBaseBoilerRoomIndex), IEconomizer)
            Call RefreshBase()

        Else
            mobjProposedEconomizer = DirectCast(mobjController.Economizers(True)(mintProposedBoilerRoomIndex), IEconomizer)
            Call RefreshProposed()

        End If
    End Sub

#End Region

#Region "Validations"

    ''' <summary>
    ''' While loading, it returns the caller's stack untouched, which may be Nothing, and raises no
    ''' event. Otherwise it resets IsValid, adds its own checks and the equipment's checks to the
    ''' same stack, and raises ValidationError even when there is no economizer.
    ''' </summary>
    Public Function ValidateBase(Optional ValidationItems As Stack(Of BaseFramework.ValidationItem) = Nothing) As Stack(Of BaseFramework.ValidationItem) Implements Boiler_Room.Boilerroom_System.IBoilerForm.ValidateBase
        If mboolIsLoading Then Return ValidationItems

        ' A caller can pass a stack so that items from several validations pile up in one
        ' collection.
        If ValidationItems Is Nothing Then ValidationItems = New Stack(Of BaseFramework.ValidationItem)

        If mobjBaseEconomizer IsNot Nothing Then
            mobjBaseEconomizer.IsValid = True

            ' An error is raised only when neither list has a checked item. For example, zero
            ' connectors and zero economizers checked gives the error, while one checked connector
            ' avoids it.
            If BaseConnectors.CheckedItems.Count.Equals(0) And BaseEconomizers.CheckedItems.Count.Equals(0) Then
                ValidationItems.Push(New ValidationItem(mobjBaseEconomizer.Name + ResourcesUtil.GetString(STR_BASE_SMALL), ResourcesUtil.GetString(STR_BAD_CONNECTION),
                                 BaseFramework.enumSeverity.Errors, -1, BaseFramework.BaseEquipmentType.ECONOMIZER))
                mobjBaseEconomizer.IsValid = False
            End If

            ' The equipment's own checks take the same stack and return it, labelled with the
            ' base-side text.
            ValidationItems = DirectCast(mobjBaseEconomizer, BaseFramework.IValidateEquipment).ValidateEquipment(ResourcesUtil.GetString(STR_BASE_SMALL), ValidationItems)
        End If

        ' The event carries the whole stack, including any items the caller passed in.
        RaiseEvent ValidationError(Me, New ValidationArgs(ValidationItems))

        Return ValidationItems
    End Function

#End Region

End Class
End Namespace
