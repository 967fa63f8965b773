' Edits one subcooler side by side in a base case and a proposed case. Each user edit is parsed by
' ValidateEquipment into DeltaTemperature and Temperature values, and a copy of the equipment is
' pushed to the controller through UpdateEquipment. The matching OnBaseEquipmentChanged or
' OnProposedEquipmentChanged handler then reloads the equipment, recalculates it, validates it and
' recolours invalid boxes. Two pairs of flags coordinate this: the displaying flags make change
' handlers return early while the form writes its own controls, and the changing flags stop
' refreshes from overwriting fields during an edit. Units picked in the combos and result lines
' are stored in the controller's UnitManager by numeric slot.
Imports Constants = GalviNor.Util.Constants
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger.NTU
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Util.Form
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl

Namespace Refrigeration
''' <summary>
''' Base and proposed state are held in parallel; every routine taking IsProposed works on the
''' proposed controls and model when True and on the base ones otherwise.
''' </summary>
Public Class frmSubcooler
    Inherits AUtilityEquipmentForm
    Implements IRefrigerationForm

#Region "Properties"

    ''' <summary>
    ''' The getter returns the base subcooler. The setter casts with CType, so assigning a
    ''' BaseEquipment that is not a Subcooler raises an InvalidCastException, while Nothing passes
    ''' through and clears the base side.
    ''' </summary>
    Public Overrides Property EquipmentBase() As BaseEquipment
        Get
            Return mobjBaseEquip
        End Get
        Set(ByVal value As BaseEquipment)
            mobjBaseEquip = CType(value, Subcooler)
        End Set
    End Property

    ''' <summary>
    ''' Same contract as EquipmentBase, applied to the proposed subcooler.
    ''' </summary>
    Public Overrides Property EquipmentProposed() As BaseEquipment
        Get
            Return mobjProposedEquip
        End Get
        Set(ByVal value As BaseEquipment)
            mobjProposedEquip = CType(value, Subcooler)
        End Set
    End Property

#End Region

#Region "Init form"

    ''' <summary>
    ''' Both unit combos are shared by the base and proposed columns. The ΔT combo gets
    ''' temperature-difference units and the assumed final refrigerant temperature combo gets
    ''' absolute temperature units, each list built from its base unit.
    ''' </summary>
    Private Sub InitializeCboUnits()
        UnitsHelper.FeedUnitsToComboBox(UcCoolDeltaTHX.ComboBox1, DeltaTemperature.Unit.BaseUnit, 1, Nothing)
        UnitsHelper.FeedUnitsToComboBox(UcCoolAssumedFinalRefrigerantTemp.ComboBox1, Temperature.Unit.BaseUnit, 1, Nothing)
    End Sub

#End Region

    ''' <summary>
    ''' Builds the form's right-click menu. Items are looked up by index right after being added, so
    ''' Rename must stay first and Delete second for the names and handlers to land on the right
    ''' entries.
    ''' </summary>
    Private Sub Init()
        Dim cms As ContextMenuStrip = New ContextMenuStrip()
        cms.Items.Add(ResourcesUtil.GetString(STR_RENAME, CType(0, LanguageSelection)))
        cms.Items.Add(ResourcesUtil.GetString(STR_DELETE, CType(0, LanguageSelection)))
        cms.Items(0).Name = "cmdRename"
        cms.Items(1).Name = "cmdDelete"
        Me.ContextMenuStrip = cms
        AddHandler cms.Items(0).Click, AddressOf Rename
        AddHandler cms.Items(1).Click, AddressOf Delete
    End Sub

#Region "Refresh Form"
    ''' <summary>
    ''' Repaints both columns from the form's current equipment objects. Unit slots 1 and 2 are the
    ''' same slots that DeltaTHXUnitChanged and AssumedFinalRefrigerantTempUnitChanged write, so
    ''' values appear in the unit the user last chose. When both cases exist the proposed block runs
    ''' second, so the window title and equipment bar end up showing the proposed name.
    ''' </summary>
    Public Overrides Sub RefreshForm()
        Dim oUnitBase As AUnit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.SUBCOOLER, 1)
        Dim oUnittbAssumedFinalRefrigerantTemp As AUnit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.SUBCOOLER, 2)

        ' While this flag is set, DeltaTHXUnitChanged, AssumedFinalRefrigerantTempUnitChanged and
        ' the base branch of SomethingChanged return early, so filling the controls here does not
        ' loop back into a model update.
        mboolIsDisplayingInBase = True
        If mobjBaseEquip IsNot Nothing Then
            mobjBaseEquip.SubcoolerResults = mobjController.ModelBase.Room.CalculateEquipment(Me.Name, BaseEquipmentType.SUBCOOLER)
            ' Skipped while the user's base edit is being pushed through SomethingChanged, so the
            ' text being typed is not replaced by the reformatted stored value.
            If Not mboolSomethingChangingInBase Then
                tbBaseAssumedFinalRefrigerantTemp.Visible = True
                Me.Text = ResourcesUtil.GetString(STR_SUBCOOLER, CType(0, LanguageSelection)) & " (" & mobjBaseEquip.Name & ")"
                UcEquipmentBar1.Title = ResourcesUtil.GetString(STR_SUBCOOLER, CType(0, LanguageSelection)) & " - " & mobjBaseEquip.Name

                UcCoolDeltaTHX.ComboBox1.SelectedItem = oUnitBase
                UcCoolAssumedFinalRefrigerantTemp.ComboBox1.SelectedItem = oUnittbAssumedFinalRefrigerantTemp

                ' Each value is converted into its slot unit and rounded to the precision
                ' Subcooler declares for that field.
                tbBaseDeltaTHX.Text = UtilModule.FormatNumber(mobjBaseEquip.DeltaTHX.Value(oUnitBase), Subcooler.GetDecimalPrecision(enumSubcooler.MinimumTemperatureApproach), Nothing)
                tbBaseAssumedFinalRefrigerantTemp.Text = UtilModule.FormatNumber(mobjBaseEquip.AssumeFinalRefrigerantTemperature.Value(oUnittbAssumedFinalRefrigerantTemp), Subcooler.GetDecimalPrecision(enumSubcooler.AssumedFinalRefrigerantTemperature), Nothing)
                Dim Room As RefrigerationRoom = RefrigerationRoom.Parse(mobjModelBase.Room)
                ' An empty or missing refrigerant name for this equipment shows the literal "n/a"
                ' rather than an empty box.
                If UtilModule.IsNullOrEmptyString(Room.RefrigerantUsed(Me.Name)) Then
                    tbBaseRefrigerantUsed.Text = "n/a"
                Else
                    tbBaseRefrigerantUsed.Text = BaseFramework.Parser.RefrigerantToString(RefrigerationRoom.Parse(mobjModelBase.Room).RefrigerantUsed(Me.Name))
                End If
            End If
            UcCoolDeltaTHX.ComboBox1.SelectedItem = mobjBaseEquip.DeltaTHX.CurrentUnitSymbol
            UcCoolAssumedFinalRefrigerantTemp.ComboBox1.SelectedItem = mobjBaseEquip.AssumeFinalRefrigerantTemperature.CurrentUnitSymbol
        End If

        mboolIsDisplayingInBase = False

        mboolIsDisplayingInProposed = True

        If mobjProposedEquip IsNot Nothing Then
            mobjProposedEquip.SubcoolerResults = mobjController.ModelProposed.Room.CalculateEquipment(Me.Name, BaseEquipmentType.SUBCOOLER)
            ' Same guard as the base column, tied to the proposed edit flag.
            If Not mboolSomethingChangingInProposed Then
                tbProposedAssumedFinalRefrigerantTemp.Visible = True
                Me.Text = ResourcesUtil.GetString(STR_SUBCOOLER, CType(0, LanguageSelection)) & " (" & mobjProposedEquip.Name & ")"
                UcEquipmentBar1.Title = ResourcesUtil.GetString(STR_SUBCOOLER, CType(0, LanguageSelection)) & " - " & mobjProposedEquip.Name

                UcCoolDeltaTHX.ComboBox1.SelectedItem = oUnitBase
                UcCoolAssumedFinalRefrigerantTemp.ComboBox1.SelectedItem = oUnittbAssumedFinalRefrigerantTemp

                tbProposedDeltaTHX.Text = UtilModule.FormatNumber(mobjProposedEquip.DeltaTHX.Value(oUnitBase), Subcooler.GetDecimalPrecision(enumSubcooler.MinimumTemperatureApproach), Nothing)
                tbProposedAssumedFinalRefrigerantTemp.Text = UtilModule.FormatNumber(mobjProposedEquip.AssumeFinalRefrigerantTemperature.Value(oUnittbAssumedFinalRefrigerantTemp), Subcooler.GetDecimalPrecision(enumSubcooler.AssumedFinalRefrigerantTemperature), Nothing)
                ' SomethingChanged copies this checkbox back into UseNTUMethod on proposed edits;
                ' the displaying flag set above makes that handler ignore this programmatic write.
                cbDefineHxToBeReuse.Checked = mobjProposedEquip.UseNTUMethod

                Dim Room As RefrigerationRoom = RefrigerationRoom.Parse(mobjModelProposed.Room)
                If UtilModule.IsNullOrEmptyString(Room.RefrigerantUsed(Me.Name)) Then
                    tbProposedRefrigerantUsed.Text = "n/a"
                Else
                    tbProposedRefrigerantUsed.Text = BaseFramework.Parser.RefrigerantToString(RefrigerationRoom.Parse(mobjModelProposed.Room).RefrigerantUsed(Me.Name))
                End If
            End If
        End If
        mboolIsDisplayingInProposed = False
        UpdateFormLabels()
        UpdateHelpInfo()
        ' Passes which of the two cases currently exist to the equipment bar's copy selector.
        UcEquipmentBar1.UpdateCopyCombobox(mobjBaseEquip IsNot Nothing, mobjProposedEquip IsNot Nothing)
        ColorTheme.RefreshControlBackColor(Me, mobjController.MainController.ColorTheme)
    End Sub

    ''' <summary>
    ''' Reloads the base subcooler from the base model after a change. The reload and full repaint
    ''' are skipped during the user's own base edit, but recalculation, validation and error logging
    ''' run in either case.
    ''' </summary>
    Public Overrides Sub RefreshBaseEquipment()
        Dim myStream As BaseFramework.BaseEquipment
        Dim ErrorStack As Stack(Of ValidationItem)
        Dim strName As String = Me.Name

        If Not mboolSomethingChangingInBase Then
            'check if it is enabled
            myStream = mobjModelBase.GetEquipment(strName)
            ' Detects the equipment appearing in or vanishing from the base model since the last
            ' refresh. Appearing enables the base column; vanishing blanks it and then disables
            ' it.
            If mobjBaseEquip Is Nothing And myStream IsNot Nothing Then
                SetControlsEnableStatus(True, False)
            ElseIf mobjBaseEquip IsNot Nothing And myStream Is Nothing Then
                InitializeControls(False)
                SetControlsEnableStatus(False, False)
            End If

            If myStream IsNot Nothing Then
                ' The form keeps its own Subcooler object built from the model's equipment, not
                ' the model's instance itself.
                mobjBaseEquip = New Subcooler(myStream)
            Else
                mobjBaseEquip = Nothing
            End If

            ' RefreshForm repaints both columns, not only the base one.
            RefreshForm()

            RefreshStreamList(False)
            RefreshBaseCompressorsList()
        End If

        ' Runs even while an edit is in progress, so invalid-field colours and the error log
        ' follow the user's input as it changes.
        If mobjBaseEquip IsNot Nothing Then
            mobjBaseEquip.SubcoolerResults = mobjController.ModelBase.Room.CalculateEquipment(strName, BaseEquipmentType.SUBCOOLER)
            ErrorStack = mobjController.ModelBase.Room.ValidateEquipment(strName,
                                                                         ResourcesUtil.GetString(STR_BASE_SMALL, CType(0, LanguageSelection)),
                                                                         Nothing)
            ' UpdateInvalidTextbox returns the stack in its original order, so the same items then
            ' reach the error log.
            UpdateInvalidTextbox(ErrorStack, False)
            mobjController.AddErrorLog(ErrorStack)
        End If
        'Refresh results
        RefreshPotentialResults()
        RefreshHeatRecoveryResults()

        RefreshHeatRecoveryResults()
        UpdateControlsStatus()
    End Sub

    ''' <summary>
    ''' Proposed counterpart of RefreshBaseEquipment, reading from the proposed model and writing to
    ''' the proposed controls.
    ''' </summary>
    Public Overrides Sub RefreshProposedEquipment()
        Dim myStream As BaseFramework.BaseEquipment
        Dim ErrorStack As Stack(Of ValidationItem)
        Dim strName As String = Me.Name
        If Not mboolSomethingChangingInProposed Then


            'check if it is enabled
            myStream = mobjModelProposed.GetEquipment(strName)
            ' Same appear/vanish transitions as the base side, applied to the proposed column.
            If mobjProposedEquip Is Nothing And myStream IsNot Nothing Then
                SetControlsEnableStatus(True, True)
            ElseIf mobjProposedEquip IsNot Nothing And myStream Is Nothing Then
                InitializeControls(True)
                SetControlsEnableStatus(False, True)
            End If

            If myStream IsNot Nothing Then
                mobjProposedEquip = New Subcooler(myStream)
            Else
                mobjProposedEquip = Nothing
            End If

            ' As in the base refresh, this repaints both columns.
            RefreshForm()
            RefreshStreamList(True)
            RefreshProposedCompressorsList()
        End If

        If mobjProposedEquip IsNot Nothing Then
            mobjProposedEquip.SubcoolerResults = mobjController.ModelProposed.Room.CalculateEquipment(strName, BaseEquipmentType.SUBCOOLER)
            ErrorStack = mobjController.ModelProposed.Room.ValidateEquipment(strName,
                                                                       ResourcesUtil.GetString(STR_PROPOSED_SMALL, CType(0, LanguageSelection)),
                                                                       Nothing)
            UpdateInvalidTextbox(ErrorStack, True)
            mobjController.AddErrorLog(ErrorStack)
        End If
        'Refresh results
        RefreshPotentialResults()
        RefreshHeatRecoveryResults()

        RefreshHeatRecoveryResults()
        UpdateControlsStatus()
    End Sub


    ''' <summary>
    ''' Fills the base compressor checklist. Every refrigeration compressor in the base room is
    ''' listed. Names the controller does not offer as available for this subcooler are disabled,
    ''' and available compressors whose SubcoolerName matches this subcooler are checked. For
    ''' example, with compressors C1, C2 and C3, where C1 and C2 are available and only C2 is linked
    ''' here, all three are listed, C2 is checked and C3 is disabled.
    ''' </summary>
    Public Sub RefreshBaseCompressorsList()
        ' Held for the whole rebuild, like the other display routines, so handlers that test it
        ' return early.
        mboolIsDisplayingInBase = True

        If mobjBaseEquip IsNot Nothing Then
            Dim CompressorNames As List(Of String) = New List(Of String)
            Dim CheckedItemsNames As List(Of String) = New List(Of String)
            Dim DisabledItemsNames As List(Of String) = New List(Of String)
            Dim AvailableCompressors As List(Of String) = New List(Of String)
            AvailableCompressors = RefrigerationController.Parse(mobjController).GenerateAvailableCompressorsFor(mobjBaseEquip.Name, mobjBaseEquip.EquipmentType, False)
            CompressorNames = mobjModelBase.Room.GetEquipmentNames(BaseEquipmentType.COMPRESSORREFRIGERATION)

            For Each myKey As String In CompressorNames
                ' A disabled compressor is never checked, even if its SubcoolerName points to this
                ' subcooler.
                If Not AvailableCompressors.Contains(myKey) Then
                    DisabledItemsNames.Add(myKey)
                Else
                    ' Find may return Nothing or a non-compressor; TypeOf is False for both, so
                    ' the cast below only runs on a real Compressor.
                    Dim myEquipment As BaseEquipment = mobjModelBase.Equipments.Find(myKey)
                    If TypeOf myEquipment Is Compressor Then
                        Dim myEquipmentCast As Compressor = CType(myEquipment, Compressor)
                        If myEquipmentCast IsNot Nothing Then
                            If myEquipmentCast.SubcoolerName = mobjBaseEquip.Name Then
                                CheckedItemsNames.Add(myKey)
                            End If
                        End If
                    End If
                End If
            Next
            ucBaseCompressorsList.AllItems = CompressorNames
            ucBaseCompressorsList.CheckedItems = CheckedItemsNames
            ucBaseCompressorsList.DisabledItems = DisabledItemsNames

        End If
        mboolIsDisplayingInBase = False

    End Sub

    ''' <summary>
    ''' Proposed counterpart, with the same listing, disabling and checking rules applied against
    ''' the proposed model.
    ''' </summary>
    Public Sub RefreshProposedCompressorsList()
        mboolIsDisplayingInProposed = True

        If mobjProposedEquip IsNot Nothing Then
            Dim CompressorNames As List(Of String) = New List(Of String)
            Dim CheckedItemsNames As List(Of String) = New List(Of String)
            Dim DisabledItemsNames As List(Of String) = New List(Of String)
            Dim AvailableCompressors As List(Of String) = New List(Of String)

            AvailableCompressors = RefrigerationController.Parse(mobjController).GenerateAvailableCompressorsFor(mobjProposedEquip.Name, mobjProposedEquip.EquipmentType, True)
            CompressorNames = mobjModelProposed.Room.GetEquipmentNames(BaseEquipmentType.COMPRESSORREFRIGERATION)

            For Each myKey As String In CompressorNames
                If Not AvailableCompressors.Contains(myKey) Then
                    DisabledItemsNames.Add(myKey)
                Else
                    Dim myEquipment As BaseEquipment = mobjModelProposed.Equipments.Find(myKey)
                    Dim myEquipmentCast As Compressor = Nothing
                    If TypeOf myEquipment Is Compressor Then
                        myEquipmentCast = CType(myEquipment, Compressor)
                    End If

                    If myEquipmentCast IsNot Nothing Then
                        If myEquipmentCast.SubcoolerName = mobjProposedEquip.Name Then
                            CheckedItemsNames.Add(myKey)
                        End If
                    End If
                End If
            Next

            ucProposedCompressorsList.AllItems = CompressorNames
            ucProposedCompressorsList.CheckedItems = CheckedItemsNames
            ucProposedCompressorsList.DisabledItems = DisabledItemsNames
        End If
        mboolIsDisplayingInProposed = False
    End Sub

    ''' <summary>
    ''' Leaves a column's link control unchanged when that case has no subcooler. Otherwise it lists
    ''' the heat recovery streams of that case and selects the stream the subcooler is linked to.
    ''' </summary>
    Private Sub RefreshStreamList(ByVal IsProposed As Boolean)
        'Update streams list

        If Not IsProposed Then
            If mobjBaseEquip Is Nothing Then Exit Sub
            UcBaseStreamLink.StreamsList = mobjController.GenerateHeatRecoveryStreamsNames(False)
            UcBaseStreamLink.StreamName = mobjBaseEquip.StreamName
        Else
            If mobjProposedEquip Is Nothing Then Exit Sub
            UcProposedStreamLink.StreamsList = mobjController.GenerateHeatRecoveryStreamsNames(True)
            UcProposedStreamLink.StreamName = mobjProposedEquip.StreamName
        End If
    End Sub
#End Region
#Region "Enable/Disable/Initialize controls"


    ''' <summary>
    ''' Only the proposed column has the HX reuse checkbox and the HX definition button, so those
    ''' two are toggled only when IsProposed is True. UpdateControlsStatus can later disable them
    ''' again based on both cases.
    ''' </summary>
    Public Overloads Overrides Sub SetControlsEnableStatus(ByVal IsEnabled As Boolean, ByVal IsProposed As Boolean)
        If Not IsProposed Then
            mboolIsDisplayingInBase = True
            ucBaseCompressorsList.Enabled = IsEnabled
            tbBaseDeltaTHX.Enabled = IsEnabled
            tbBaseRefrigerantUsed.Enabled = IsEnabled
            UcBaseStreamLink.Enabled = IsEnabled
            tbBaseAssumedFinalRefrigerantTemp.Enabled = IsEnabled
            mboolIsDisplayingInBase = False
        Else
            mboolIsDisplayingInProposed = True

            ucProposedCompressorsList.Enabled = IsEnabled
            tbProposedDeltaTHX.Enabled = IsEnabled
            tbProposedRefrigerantUsed.Enabled = IsEnabled
            UcProposedStreamLink.Enabled = IsEnabled
            tbProposedAssumedFinalRefrigerantTemp.Enabled = IsEnabled
            cbDefineHxToBeReuse.Enabled = IsEnabled
            cmdHxDefinition.Enabled = IsEnabled
            mboolIsDisplayingInProposed = False
        End If
    End Sub

    ''' <summary>
    ''' Blanks one column after its equipment leaves the model: an empty compressor list, empty text
    ''' boxes and, for the proposed side, an unchecked HX reuse box. The displaying flag makes
    ''' SomethingChanged ignore change events these writes raise.
    ''' </summary>
    Public Overrides Sub InitializeControls(ByVal IsProposed As Boolean)
        Dim AZERO As String = ""
        If Not IsProposed Then
            mboolIsDisplayingInBase = True
            ucBaseCompressorsList.AllItems = New List(Of String)
            tbBaseDeltaTHX.Text = AZERO
            tbBaseRefrigerantUsed.Text = AZERO
            tbBaseAssumedFinalRefrigerantTemp.Text = AZERO
            mboolIsDisplayingInBase = False
        Else
            mboolIsDisplayingInProposed = True
            ucProposedCompressorsList.AllItems = New List(Of String)
            tbProposedDeltaTHX.Text = AZERO
            tbProposedRefrigerantUsed.Text = AZERO
            tbProposedAssumedFinalRefrigerantTemp.Text = AZERO
            cbDefineHxToBeReuse.Checked = False
            mboolIsDisplayingInProposed = False
        End If
    End Sub

    ''' <summary>
    ''' Applies the rules that depend on both cases. Each ΔT box follows IsFieldVisible for its own
    ''' case. The HX definition button needs the proposed side to use the NTU method and a base
    ''' subcooler to exist. Both the button and the reuse checkbox are then disabled when the base
    ''' subcooler is missing or either case has no linked stream. For example, NTU on with both
    ''' streams named enables both controls, while NTU on with an empty proposed stream disables
    ''' both.
    ''' </summary>
    Public Overrides Sub UpdateControlsStatus()
        If mobjBaseEquip IsNot Nothing Then
            tbBaseDeltaTHX.Visible = mobjBaseEquip.IsFieldVisible(enumSubcooler.MinimumTemperatureApproach)
        End If
        If mobjProposedEquip IsNot Nothing Then
            tbProposedDeltaTHX.Visible = mobjProposedEquip.IsFieldVisible(enumSubcooler.MinimumTemperatureApproach)
            If mobjProposedEquip.UseNTUMethod And mobjBaseEquip IsNot Nothing Then
                cmdHxDefinition.Enabled = True
            Else
                cmdHxDefinition.Enabled = False
            End If

            ' OrElse in the first operand ensures mobjBaseEquip.StreamName is never read when the
            ' base subcooler is missing.
            If (mobjBaseEquip Is Nothing OrElse UtilModule.IsNullOrEmptyString(mobjBaseEquip.StreamName)) Or UtilModule.IsNullOrEmptyString(mobjProposedEquip.StreamName) Then
                cbDefineHxToBeReuse.Enabled = False
                cmdHxDefinition.Enabled = False
            Else
                cbDefineHxToBeReuse.Enabled = True
            End If
        End If

    End Sub

#End Region

#Region "Updates Labels"
    ''' <summary>
    ''' Reloads every panel header and label caption from the resource strings; RefreshForm calls
    ''' this on each repaint.
    ''' </summary>
    Public Overrides Sub UpdateFormLabels()
        UcCollapsiblePanel2.HeaderTitle = ResourcesUtil.GetString(STR_CONNECTION, CType(0, LanguageSelection))
        UcCollapsiblePanel2.HeaderCol2 = ResourcesUtil.GetString(STR_BASE_CASE, CType(0, LanguageSelection))
        UcCollapsiblePanel2.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED_CASE, CType(0, LanguageSelection))
        Label20.Text = ResourcesUtil.GetString(STR_COMPRESSOR_ASSOCIATED_TO_THIS_SUBCOOLER, CType(0, LanguageSelection))

        UcCollapsiblePanel4.HeaderTitle = ResourcesUtil.GetString(STR_SUBCOOLER_INFORMATION, CType(0, LanguageSelection))
        UcCollapsiblePanel4.HeaderCol1 = ResourcesUtil.GetString(STR_UNIT, CType(0, LanguageSelection))
        UcCollapsiblePanel4.HeaderCol2 = ResourcesUtil.GetString(STR_BASE_CASE, CType(0, LanguageSelection))
        UcCollapsiblePanel4.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED_CASE, CType(0, LanguageSelection))
        Label25.Text = ResourcesUtil.GetString(STR_MINIMUM_TEMP_APPROCH_IN_SUBCOOLER_TMIN, CType(0, LanguageSelection))
        Label7.Text = ResourcesUtil.GetString(STR_REFRIGERANT, CType(0, LanguageSelection))

        UcCollapsiblePanel1.HeaderTitle = ResourcesUtil.GetString(STR_HEAT_RECOVERY_INFORMATION, CType(0, LanguageSelection))
        UcCollapsiblePanel1.HeaderCol2 = ResourcesUtil.GetString(STR_BASE_CASE, CType(0, LanguageSelection))
        UcCollapsiblePanel1.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED_CASE, CType(0, LanguageSelection))
        Label30.Text = ResourcesUtil.GetString(STR_STREAM_NAME, CType(0, LanguageSelection))
        Label2.Text = ResourcesUtil.GetString(STR_DEFINE_HX_TO_BE_REUSE, CType(0, LanguageSelection))
        cmdHxDefinition.Text = ResourcesUtil.GetString(STR_HX_TYPE, CType(0, LanguageSelection))

        PanelHeatRecoveryPotential.HeaderTitle = ResourcesUtil.GetString(STR_HEAT_RECOVERY_POTENTIAL, CType(0, LanguageSelection))
        PanelHeatRecoveryPotential.HeaderCol1 = ResourcesUtil.GetString(STR_UNIT, CType(0, LanguageSelection))
        PanelHeatRecoveryPotential.HeaderCol2 = ResourcesUtil.GetString(STR_BASE, CType(0, LanguageSelection))
        PanelHeatRecoveryPotential.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED, CType(0, LanguageSelection))
        PanelHeatRecoveryPotential.HeaderCol4 = ResourcesUtil.GetString(STR_DIFFERENCE, CType(0, LanguageSelection))
        Label15.Text = ResourcesUtil.GetString(STR_ASSUMED_FINAL_REFRIGERANT_TEMP, CType(0, LanguageSelection))

        PanelHeatRecovery.HeaderTitle = ResourcesUtil.GetString(STR_HEAT_RECOVERY, CType(0, LanguageSelection))
        PanelHeatRecovery.HeaderCol1 = ResourcesUtil.GetString(STR_UNIT, CType(0, LanguageSelection))
        PanelHeatRecovery.HeaderCol2 = ResourcesUtil.GetString(STR_BASE, CType(0, LanguageSelection))
        PanelHeatRecovery.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED, CType(0, LanguageSelection))
        PanelHeatRecovery.HeaderCol4 = ResourcesUtil.GetString(STR_DIFFERENCE, CType(0, LanguageSelection))
    End Sub
    ''' <summary>
    ''' Points the HelpProvider at the current help file and gives each panel a topic keyword. The
    ''' same keywords are stored in the Tag of the help icons and result panels, which is where
    ''' ShowHelp reads them.
    ''' </summary>
    Public Overrides Sub UpdateHelpInfo()

        HelpProvider1.HelpNamespace = mobjController.MainController.GetHelpFilePath()

        HelpProvider1.SetHelpNavigator(Panel11, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Panel11, ResourcesUtil.GetString(STR_HELP_COMPRESSOR_ASSOCIATED_TO_THIS_SUBCOOLER, CType(0, LanguageSelection)))
        cmdHelpCompressorAssociatedToSubcooler.Tag = ResourcesUtil.GetString(STR_HELP_COMPRESSOR_ASSOCIATED_TO_THIS_SUBCOOLER, CType(0, LanguageSelection))

        HelpProvider1.SetHelpNavigator(Panel12, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Panel12, ResourcesUtil.GetString(STR_HELP_MINIMUM_TEMP_APPROCH_IN_SUBCOOLER_TMIN, CType(0, LanguageSelection)))
        cmdHelpDTmin.Tag = ResourcesUtil.GetString(STR_HELP_MINIMUM_TEMP_APPROCH_IN_SUBCOOLER_TMIN, CType(0, LanguageSelection))

        HelpProvider1.SetHelpNavigator(Panel14, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Panel14, ResourcesUtil.GetString(STR_HELP_REFRIGERANT, CType(0, LanguageSelection)))
        cmdHelpRefrigerant.Tag = ResourcesUtil.GetString(STR_HELP_REFRIGERANT, CType(0, LanguageSelection))

        HelpProvider1.SetHelpNavigator(Panel13, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Panel13, ResourcesUtil.GetString(STR_HELP_STREAM_NAME, CType(0, LanguageSelection)))
        cmdHelpStreamName.Tag = ResourcesUtil.GetString(STR_HELP_STREAM_NAME, CType(0, LanguageSelection))

        HelpProvider1.SetHelpNavigator(Panel9, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Panel9, ResourcesUtil.GetString(STR_HELP_DEFINE_HX_TO_BE_REUSE, CType(0, LanguageSelection)))
        cmdHelpDefineHxToBeReuse.Tag = ResourcesUtil.GetString(STR_HELP_DEFINE_HX_TO_BE_REUSE, CType(0, LanguageSelection))

        HelpProvider1.SetHelpNavigator(Panel18, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Panel18, ResourcesUtil.GetString(STR_HELP_ASSUMED_FINAL_REFRIGERANT_TEMP, CType(0, LanguageSelection)))

        PanelHeatRecoveryPotential.Tag = ResourcesUtil.GetString(STR_HELP_SUBCOOLER_HEAT_RECOVERY_POTENTIAL, CType(0, LanguageSelection))
        PanelHeatRecovery.Tag = ResourcesUtil.GetString(STR_HELP_SUBCOOLER_HEAT_RECOVERY, CType(0, LanguageSelection))


    End Sub
#End Region

#Region "Rendering"
    ''' <summary>
    ''' Applies the base theme first, then themes the main flow layout and the equipment bar
    ''' explicitly.
    ''' </summary>
    Public Overloads Sub ChangeRender(ByVal ColorTheme As ColorThemeType)
        MyBase.ChangeRender(ColorTheme)

        GalviNor.Util.Form.ColorTheme.ApplyThemeTo(FlowLayoutPanel3, ColorTheme)
        GalviNor.Util.Form.ColorTheme.ApplyThemeTo(UcEquipmentBar1, ColorTheme)
    End Sub
#End Region

#Region "Refresh results"


    ''' <summary>
    ''' Builds the heat recovery potential lines. When this equipment's tab is hidden, it only sets
    ''' mboolMustBeRefresh and returns, deferring the work. Otherwise it recalculates whichever
    ''' cases exist and rebuilds each line from the results builder by numeric ID and this form's
    ''' name. Each ID matches the UnitManager slot written by the corresponding unit-change handler
    ''' below, for example ID 20 and slot 20.
    ''' </summary>
    Public Overrides Sub RefreshPotentialResults()
        If Not mobjController.IsEquipmentTabVisibile(Me.Name) Then
            mboolMustBeRefresh = True
            Exit Sub
        End If

        If mobjBaseEquip IsNot Nothing Then
            mobjBaseEquip.SubcoolerResults = mobjController.ModelBase.Room.CalculateEquipment(Me.Name, BaseEquipmentType.SUBCOOLER)
        End If

        If mobjProposedEquip IsNot Nothing Then
            mobjProposedEquip.SubcoolerResults = mobjController.ModelProposed.Room.CalculateEquipment(Me.Name, BaseEquipmentType.SUBCOOLER)
        End If
        'Refrigerant initial temperature
        LineRefrigerantInitialTemperature.Node = mobjController.ResultsBuilder.BuildLine(20, Me.Name)
        'energie subcooling
        LineEnergyAvailableSubcooling.Node = mobjController.ResultsBuilder.BuildLine(21, Me.Name)
        'refrigerant flowrate with max subcooling
        LineRefrigerantFlowrateWithMaxSubcooling.Node = mobjController.ResultsBuilder.BuildLine(22, Me.Name)
        'T max process stream
        LineTmaxProcessStream.Node = mobjController.ResultsBuilder.BuildLine(24, Me.Name)
        'Compressor power usage reduction
        LineCompressorPowerUsageReduction.Node = mobjController.ResultsBuilder.BuildLine(23, Me.Name)

        ' Cleared only after a complete rebuild, so a refresh skipped while the tab was hidden
        ' keeps the flag set.
        mboolMustBeRefresh = False
    End Sub

    ''' <summary>
    ''' Same deferral and recalculation as RefreshPotentialResults, applied to the heat recovery
    ''' lines. The stream line comes from the refrigeration controller rather than the results
    ''' builder.
    ''' </summary>
    Public Overrides Sub RefreshHeatRecoveryResults()
        If Not mobjController.IsEquipmentTabVisibile(Me.Name) Then
            mboolMustBeRefresh = True
            Exit Sub
        End If


        If mobjBaseEquip IsNot Nothing Then
            mobjBaseEquip.SubcoolerResults = mobjController.ModelBase.Room.CalculateEquipment(Me.Name, BaseEquipmentType.SUBCOOLER)
        End If

        If mobjProposedEquip IsNot Nothing Then
            mobjProposedEquip.SubcoolerResults = mobjController.ModelProposed.Room.CalculateEquipment(Me.Name, BaseEquipmentType.SUBCOOLER)
        End If
        'Heat recovered
        LineHeatRecovered.Node = mobjController.ResultsBuilder.BuildLine(40, Me.Name)
        'compressor power usage reduction kw
        LineCompressorPowerUsageReductionKW.Node = mobjController.ResultsBuilder.BuildLine(42, Me.Name)
        'compressor power usage reduction %
        LineCompressorPowerUsageReductionPourc.Node = mobjController.ResultsBuilder.BuildLine(41, Me.Name)
        'Refrigerant inlet temperature
        LineRefrigerantInletTemperature.Node = mobjController.ResultsBuilder.BuildLine(43, Me.Name)
        'Refrigerant outlet temperature
        LineRefrigerantOutletTemperature.Node = mobjController.ResultsBuilder.BuildLine(44, Me.Name)
        'Refrigerant flow rate 
        LineRefrigerantFlowRate.Node = mobjController.ResultsBuilder.BuildLine(45, Me.Name)
        'Flashed refrigerant without subcooling
        LineFlashedRefrigerantWithoutSubcooling.Node = mobjController.ResultsBuilder.BuildLine(51, Me.Name)
        'Flashed refrigerant with subcooling
        LineFlashedRefrigerantWithSubcooling.Node = mobjController.ResultsBuilder.BuildLine(52, Me.Name)
        'stream
        LineStream.Node = RefrigerationController.Parse(mobjController).GenerateStreamLine(Me.Name, BaseEquipmentType.SUBCOOLER)
        'LMTD in subcooler 
        LineLMTDInSubcooler.Node = mobjController.ResultsBuilder.BuildLine(53, Me.Name)

        ' Cleared only once every heat recovery line has been rebuilt.
        mboolMustBeRefresh = False
    End Sub

#End Region

#Region "events"

    ''' <summary>
    ''' Routes an edit by the sending control's Tag, "base" or "proposed"; other senders and tags
    ''' are ignored. The displaying flag drops events raised while the form fills its own controls.
    ''' The changing flag is held across ValidateEquipment and UpdateEquipment, so any refresh
    ''' reached in between leaves the edited fields alone. The controller receives a new Subcooler
    ''' built from the form's object, not the object itself.
    ''' </summary>
    Public Overrides Sub SomethingChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf sender Is Control Then
            Select Case DirectCast(sender, Control).Tag
                Case "base"
                    If mboolIsDisplayingInBase Then Exit Select
                    mboolSomethingChangingInBase = True
                    ValidateEquipment(False)
                    mobjController.UpdateEquipment(New Subcooler(mobjBaseEquip, True), mobjModelBase, True)
                    mboolSomethingChangingInBase = False
                Case "proposed"
                    If mboolIsDisplayingInProposed Then Exit Select
                    mboolSomethingChangingInProposed = True
                    ValidateEquipment(True)
                    ' Only the proposed case carries the HX reuse choice, which is read from the
                    ' checkbox on every proposed edit.
                    mobjProposedEquip.UseNTUMethod = cbDefineHxToBeReuse.Checked
                    mobjController.UpdateEquipment(New Subcooler(mobjProposedEquip, True), mobjModelProposed, True)
                    mboolSomethingChangingInProposed = False
            End Select
        End If
    End Sub

#End Region

#Region "Invalid values"
    ''' <summary>
    ''' Colours the two editable boxes of one column. Both are first reset to valid. Then any
    ''' validation item whose name equals this form's name plus a case suffix string, compared
    ''' case-insensitively, marks a box invalid: PropertyID 1 is the ΔT box and 2 is the assumed
    ''' final refrigerant temperature box. Other IDs and names are ignored.
    ''' </summary>
    Private Sub UpdateInvalidTextbox(ByVal ErrorStack As Stack(Of ValidationItem), ByVal IsProposed As Boolean)
        Dim TmpStack As New Stack(Of ValidationItem)
        'Create temporary variables
        Dim validationItem As ValidationItem = Nothing

        'Set all forecolor to valid
        If Not IsProposed Then
            tbBaseDeltaTHX.ForeColor = Constants.VALID_FORECOLOR
            tbBaseAssumedFinalRefrigerantTemp.ForeColor = Constants.VALID_FORECOLOR
            'Search all name
            With validationItem
                ' Pops every item to inspect it and parks it on TmpStack, then pops TmpStack back
                ' to restore the original order. With A on top of A, B, C, TmpStack ends with C on
                ' top, and pushing back C, B, A leaves A on top again, so the caller can still log
                ' the same stack.
                While ErrorStack.Count > 0
                    validationItem = ErrorStack.Pop
                    TmpStack.Push(validationItem)
                    If (validationItem.Name.ToLower = (Me.Name & ResourcesUtil.GetString(900, CType(0, LanguageSelection))).ToLower) Then
                        Select Case validationItem.PropertyID
                            Case 1
                                tbBaseDeltaTHX.ForeColor = Constants.INVALID_FORECOLOR
                            Case 2
                                tbBaseAssumedFinalRefrigerantTemp.ForeColor = Constants.INVALID_FORECOLOR
                        End Select
                    End If
                End While
                While TmpStack.Count > 0
                    ErrorStack.Push(TmpStack.Pop)
                End While
            End With
        Else
            tbProposedDeltaTHX.ForeColor = Constants.VALID_FORECOLOR
            tbProposedAssumedFinalRefrigerantTemp.ForeColor = Constants.VALID_FORECOLOR
            'Search all name
            With validationItem
                While ErrorStack.Count > 0
                    validationItem = ErrorStack.Pop
                    TmpStack.Push(validationItem)
                    ' The proposed side matches a different suffix string, so base and proposed
                    ' items for the same form do not colour each other's boxes.
                    If (validationItem.Name.ToLower = (Me.Name & ResourcesUtil.GetString(901, CType(0, LanguageSelection))).ToLower) Then
                        Select Case validationItem.PropertyID
                            Case 1
                                tbProposedDeltaTHX.ForeColor = Constants.INVALID_FORECOLOR
                            Case 2
                                tbProposedAssumedFinalRefrigerantTemp.ForeColor = Constants.INVALID_FORECOLOR
                        End Select
                    End If
                End While
                While TmpStack.Count > 0
                    ErrorStack.Push(TmpStack.Pop)
                End While
            End With
        End If
    End Sub

#End Region

#Region "Validate"
    ''' <summary>
    ''' Reads both text boxes of one column into the form's subcooler. Units come from the shared
    ''' combos and fall back to Celsius when nothing is selected. Text that Decimal.TryParse rejects
    ''' under the current culture, such as an empty box, is stored as -1 through the single-argument
    ''' constructor instead of a number in the chosen unit.
    ''' </summary>
    Public Overrides Function ValidateEquipment(ByVal IsProposed As Boolean) As Boolean
        Dim Value As Decimal = -1
        Dim deltaTHXUnit As AUnit = CType(UcCoolDeltaTHX.ComboBox1.SelectedItem, AUnit)
        Dim assumeFinalRefrigerantTempUnit As AUnit = CType(UcCoolAssumedFinalRefrigerantTemp.ComboBox1.SelectedItem, AUnit)

        'Sets default units if not set
        If deltaTHXUnit Is Nothing Then
            deltaTHXUnit = DeltaTemperature.Unit.Celsius
        End If
        If assumeFinalRefrigerantTempUnit Is Nothing Then
            assumeFinalRefrigerantTempUnit = Temperature.Unit.Celsius
        End If

        If Not IsProposed Then

            If Not Decimal.TryParse(tbBaseDeltaTHX.Text, Value) Then
                mobjBaseEquip.DeltaTHX = New DeltaTemperature(-1)
            Else
                mobjBaseEquip.DeltaTHX = New DeltaTemperature(Value, deltaTHXUnit)
            End If
            If Not Decimal.TryParse(tbBaseAssumedFinalRefrigerantTemp.Text, Value) Then
                mobjBaseEquip.AssumeFinalRefrigerantTemperature = New Temperature(-1)
            Else
                mobjBaseEquip.AssumeFinalRefrigerantTemperature = New Temperature(Value, assumeFinalRefrigerantTempUnit)
            End If

        Else

            If Not Decimal.TryParse(tbProposedDeltaTHX.Text, Value) Then
                mobjProposedEquip.DeltaTHX = New DeltaTemperature(-1)
            Else
                mobjProposedEquip.DeltaTHX = New DeltaTemperature(Value, deltaTHXUnit)
            End If
            If Not Decimal.TryParse(tbProposedAssumedFinalRefrigerantTemp.Text, Value) Then
                mobjProposedEquip.AssumeFinalRefrigerantTemperature = New Temperature(-1)
            Else
                mobjProposedEquip.AssumeFinalRefrigerantTemperature = New Temperature(Value, assumeFinalRefrigerantTempUnit)
            End If
        End If
    End Function
#End Region

#Region "Change Units"

    ''' <summary>
    ''' Callback from frmHxDefinition. A null calculator or a missing proposed subcooler is ignored.
    ''' Otherwise the form stores a new NTUCalculator built from the one received and pushes a copy
    ''' of the proposed subcooler to the controller, since only the proposed case holds an HX
    ''' definition.
    ''' </summary>
    Private Sub NTUCalculatorChanged(ByVal NTUCalculator As NTUCalculator)
        If NTUCalculator Is Nothing Then
            Exit Sub
        End If

        If mobjProposedEquip Is Nothing Then Exit Sub
        mobjProposedEquip.NTUCalculator = New NTUCalculator(NTUCalculator)
        mobjController.UpdateEquipment(New Subcooler(mobjProposedEquip, True), mobjModelProposed, True)
    End Sub

    ''' <summary>
    ''' Runs when the user picks a new ΔT unit, and returns during form-driven updates. With nothing
    ''' selected it defaults to the base unit. It saves the choice in unit slot 1, which RefreshForm
    ''' reads, re-expresses each existing case's value in the new unit and pushes it to the model,
    ''' then repaints. For example, a difference of 10 °C becomes 18 if the new unit is a Fahrenheit
    ''' degree difference.
    ''' </summary>
    Private Sub DeltaTHXUnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsDisplayingInBase Then Exit Sub
        If mboolIsDisplayingInProposed Then Exit Sub

        Dim oUnit As AUnit = CType(UcCoolDeltaTHX.ComboBox1.SelectedItem, AUnit)
        'Sets default units if not set
        If oUnit Is Nothing Then
            oUnit = DeltaTemperature.Unit.BaseUnit
        End If
        'Updates the Unit Manager
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUBCOOLER, 1, oUnit)

        'Update the equimpent value
        If mobjBaseEquip IsNot Nothing Then
            mobjBaseEquip.DeltaTHX = New DeltaTemperature(mobjBaseEquip.DeltaTHX.Value(oUnit), oUnit)
            mobjController.UpdateEquipment(New Subcooler(mobjBaseEquip, True), mobjModelBase, True)
        End If
        If mobjProposedEquip IsNot Nothing Then
            mobjProposedEquip.DeltaTHX = New DeltaTemperature(mobjProposedEquip.DeltaTHX.Value(oUnit), oUnit)
            mobjController.UpdateEquipment(New Subcooler(mobjProposedEquip, True), mobjModelProposed, True)
        End If
        RefreshForm()

    End Sub

    ''' <summary>
    ''' Same sequence for the assumed final refrigerant temperature, using slot 2. Here the absolute
    ''' temperature is converted, so 20 °C read in Fahrenheit would be stored as 68.
    ''' </summary>
    Private Sub AssumedFinalRefrigerantTempUnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsDisplayingInBase Then Exit Sub
        If mboolIsDisplayingInProposed Then Exit Sub

        Dim oUnit As AUnit = CType(UcCoolAssumedFinalRefrigerantTemp.ComboBox1.SelectedItem, AUnit)
        'Sets default units if not set
        If oUnit Is Nothing Then
            oUnit = Temperature.Unit.BaseUnit
        End If
        'Updates the Unit Manager
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUBCOOLER, 2, oUnit)

        'Update the equimpent value
        If mobjBaseEquip IsNot Nothing Then
            mobjBaseEquip.AssumeFinalRefrigerantTemperature = New Temperature(mobjBaseEquip.AssumeFinalRefrigerantTemperature.Value(oUnit), oUnit)
            mobjController.UpdateEquipment(New Subcooler(mobjBaseEquip, True), mobjModelBase, True)
        End If
        If mobjProposedEquip IsNot Nothing Then
            mobjProposedEquip.AssumeFinalRefrigerantTemperature = New Temperature(mobjProposedEquip.AssumeFinalRefrigerantTemperature.Value(oUnit), oUnit)
            mobjController.UpdateEquipment(New Subcooler(mobjProposedEquip, True), mobjModelProposed, True)
        End If
        RefreshForm()
    End Sub

    ''' <summary>
    ''' The result-line unit handlers only record the user's choice in a UnitManager slot; nothing
    ''' is rebuilt here. Slots 20 to 24, 40 to 45 and 51 to 53 use the same numbers as the result
    ''' IDs in the two result-refresh routines.
    ''' </summary>
    Private Sub RefrigerantInitialTemperatureUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUBCOOLER, 20, Unit)
    End Sub
    Private Sub EnergyAvailableSubcoolingUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUBCOOLER, 21, Unit)
    End Sub
    Private Sub RefrigerantFlowrateWithMaxSubcoolingUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUBCOOLER, 22, Unit)
    End Sub
    Private Sub CompressorPowerUsageReductionUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUBCOOLER, 23, Unit)
    End Sub
    Private Sub TmaxProcessStreamHRPUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUBCOOLER, 24, Unit)
    End Sub
    Private Sub HeatRecoveredUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUBCOOLER, 40, Unit)
    End Sub
    Private Sub CompressorPowerUsageReductionPourcUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUBCOOLER, 41, Unit)
    End Sub
    Private Sub CompressorPowerUsageReductionKWUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUBCOOLER, 42, Unit)
    End Sub
    Private Sub RefrigerantInletTemperatureUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUBCOOLER, 43, Unit)
    End Sub
    Private Sub RefrigerantOutletTemperatureUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUBCOOLER, 44, Unit)
    End Sub
    Private Sub RefrigerantFlowrateUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUBCOOLER, 45, Unit)
    End Sub
    Private Sub ProcessStreamInletTemperatureUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUBCOOLER, 47, Unit)
    End Sub

    Private Sub ProcessStreamOutletTemperatureUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUBCOOLER, 48, Unit)
    End Sub
    Private Sub ProcessStreamFlowrateUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUBCOOLER, 50, Unit)
    End Sub
    Private Sub TmaxProcessStreamHRUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUBCOOLER, 49, Unit)
    End Sub
    Private Sub FlashedRefrigerantWithoutSubcoolingUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUBCOOLER, 51, Unit)
    End Sub
    Private Sub FlashedRefrigerantWithSubcoolingUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUBCOOLER, 52, Unit)
    End Sub

    Private Sub LMTDInSubcoolerUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUBCOOLER, 53, Unit)
    End Sub

#End Region

#Region "Check list"

    ''' <summary>
    ''' Forwards a base checklist tick or untick to the refrigeration controller with this
    ''' subcooler's name, then rebuilds both result panels. A base subcooler must exist, because its
    ''' Name is read directly.
    ''' </summary>
    Private Sub BaseCompressorCheckedChanged(ByVal ItemName As String, ByVal isChecked As Boolean)
        RefrigerationController.Parse(mobjController).CompressorLinkChanged(ItemName, mobjBaseEquip.Name, isChecked, False)
        RefreshPotentialResults()
        RefreshHeatRecoveryResults()
    End Sub

    ''' <summary>
    ''' Proposed counterpart of BaseCompressorCheckedChanged; a proposed subcooler must exist for
    ''' the same reason.
    ''' </summary>
    Private Sub ProposedCompressorCheckedChanged(ByVal ItemName As String, ByVal isChecked As Boolean)
        RefrigerationController.Parse(mobjController).CompressorLinkChanged(ItemName, mobjProposedEquip.Name, isChecked, True)
        RefreshPotentialResults()
        RefreshHeatRecoveryResults()

        RefreshHeatRecoveryResults()
    End Sub

#End Region

#Region "Links"

    ''' <summary>
    ''' A stream link whose text equals resource string 902 starts a new stream; any other text
    ''' opens the stream of that name.
    ''' </summary>
    Private Sub Stream_HyperLinkClick(ByVal StreamName As String)
        Select Case StreamName
            Case ResourcesUtil.GetString(902, CType(0, LanguageSelection))
                mobjController.NewStream()
            Case Else
                mobjController.ShowStream(StreamName, False)
        End Select
    End Sub

#End Region

#Region "Show Equipment"

    ''' <summary>
    ''' Opens another equipment's form by name through the controller.
    ''' </summary>
    Private Sub ShowEquipment(ByVal Name As String)
        mobjController.ShowEquipment(Name)
    End Sub

    ''' <summary>
    ''' Opens the HX definition dialog modally on the proposed subcooler's NTUCalculator. Changes
    ''' come back only through the NTUCalculatorChanged event, and the dialog is disposed once
    ''' ShowDialog returns.
    ''' </summary>
    Private Sub ShowHxDefinition(ByVal sender As Object, ByVal e As System.EventArgs)
        If mobjProposedEquip Is Nothing Then Exit Sub
        Dim myForm As frmHxDefinition = New frmHxDefinition(mobjProposedEquip.NTUCalculator)

        AddHandler myForm.NTUCalculatorChanged, AddressOf NTUCalculatorChanged
        myForm.ShowDialog()
        myForm.Dispose()
    End Sub

#End Region

#Region "Show help events"

    ''' <summary>
    ''' Resolves a help topic from the Tag of the clicked help icon or collapsible panel, values
    ''' that UpdateHelpInfo sets. A null Tag, an empty topic or any other sender type does nothing;
    ''' otherwise the help file opens at that topic.
    ''' </summary>
    Public Overrides Sub ShowHelp(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim HelpSection As String = ""
        Dim HelpString As String = ""
        If TypeOf sender Is PictureBox Then
            Dim SenderCast As PictureBox = CType(sender, PictureBox)
            If SenderCast.Tag Is Nothing Then
                Exit Sub
            Else
                HelpSection = SenderCast.Tag.ToString
            End If
        ElseIf TypeOf sender Is ucCollapsiblePanel Then
            Dim SenderCast As ucCollapsiblePanel = CType(sender, ucCollapsiblePanel)
            If SenderCast.Tag Is Nothing Then
                Exit Sub
            Else
                HelpSection = SenderCast.Tag.ToString
            End If
        End If

        If UtilModule.IsNullOrEmptyString(HelpSection) Then
            Exit Sub
        End If
        HelpString = mobjController.MainController.GetHelpFilePath()

        Help.ShowHelp(Me, HelpString, HelpNavigator.Topic, HelpSection)
    End Sub

#End Region

#Region "Copy button"

    ''' <summary>
    ''' Copy actions are delegated to the controller, with this form's name as the equipment key.
    ''' </summary>
    Private Sub CopyBaseToProposed_Click()
        mobjController.CopyEquipmentBaseToProposed(Me.Name, False)
    End Sub

    Private Sub CopyProposedToBase_Click()
        mobjController.CopyEquipmentProposedToBase(Me.Name, False)
    End Sub

#End Region

    ''' <summary>
    ''' Model-change events route to the full refresh for the matching case, which is how the form
    ''' picks up its own pushed edits and copies made by the controller.
    ''' </summary>
    Private Sub OnBaseEquipmentChanged(ByVal sender As Object, ByVal e As EquipmentChangedEventArgs)
        RefreshBaseEquipment()
    End Sub

    Private Sub OnProposedEquipmentChanged(ByVal sender As Object, ByVal e As EquipmentChangedEventArgs)
        RefreshProposedEquipment()
    End Sub

End Class
End Namespace
