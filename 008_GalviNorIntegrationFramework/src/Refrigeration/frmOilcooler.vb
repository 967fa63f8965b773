Imports GalviNor.Combustion
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.BaseFramework.Constants
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.BaseFramework.Services
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger.NTU
Imports GalviNor.Integration.Framework.Refrigeration
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Util.Collections
Imports GalviNor.Util.Form
Imports GalviNor.Util.MathUtil
Imports GalviNor.Util.Beans

Namespace Refrigeration
Partial Public Class frmOilcooler
    Inherits AUtilityEquipmentForm
    Implements IRefrigerationForm

#Region "Properties"
    ''' <summary>
    ''' Return the base model
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shadows Property ModelBase() As AUtilityModel
        Get
            Return mobjModelBase
        End Get
        Set(ByVal value As AUtilityModel)
            ' The model is stored before RefreshBaseEquipment, which looks the equipment up in it
            ' by this form's name.
            mobjModelBase = value
            ' When we set the model, we should check if we need to set the
            ' controls visible.
            AddEventHandlers()
            RefreshBaseEquipment()
            RefreshForm()
        End Set
    End Property

    ''' <summary>
    ''' Return the proposed model
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ModelProposed() As AUtilityModel
        Get
            Return mobjModelProposed
        End Get
        Set(ByVal value As AUtilityModel)
            ' Same order as the base setter: store, then look up and refresh.
            mobjModelProposed = value
            ' When we set the model, we should check if we need to set the
            ' controls visible.
            AddEventHandlers()
            RefreshProposedEquipment()
            RefreshForm()
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the base equipment for this form.
    ''' </summary>
    ''' <value>The base equipment to edit in this form.</value>
    ''' <returns>The base equipment being edited or viewed in this form.</returns>
    Public Overrides Property EquipmentBase() As BaseEquipment
        Get
            Return Me.mobjBaseEquip
        End Get
        Set(ByVal value As BaseEquipment)
            ' CType throws InvalidCastException for equipment that is not an Oilcooler; Nothing is
            ' accepted.
            mobjBaseEquip = CType(value, Oilcooler)
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the proposed equipment for this form.
    ''' </summary>
    ''' <value>The propose equipment to edit in this form.</value>
    ''' <returns>The proposed equipment being edited or viewed in this form.</returns>
    Public Overrides Property EquipmentProposed() As BaseEquipment
        Get
            Return Me.mobjProposedEquip
        End Get
        Set(ByVal value As BaseEquipment)
            mobjProposedEquip = CType(value, Oilcooler)
        End Set
    End Property
#End Region

#Region "Methods"
    ''' <summary>
    ''' Initialises the combobox unit.
    ''' </summary>
    Private Sub InitializeCboUnits()
        UnitsHelper.FeedUnitsToComboBox(UcCoolDeltaTHX.ComboBox1, DeltaTemperature.Unit.BaseUnit, 1, Nothing)
    End Sub

    ''' <summary>
    ''' Initialize the context menu.
    ''' </summary>
    Private Sub Init()
        Dim Menu As New ContextMenuStrip
        Menu.Items.Add(ResourcesUtil.GetString(STR_RENAME))
        Menu.Items.Add(ResourcesUtil.GetString(STR_DELETE))
        ' Handlers below are wired by index, so Rename must stay first and Delete second.
        Menu.Items.Item(0).Name = "cmdRename"
        Menu.Items.Item(1).Name = "cmdDelete"

        Me.ContextMenuStrip = Menu

        'handlers
        AddHandler Menu.Items(0).Click, AddressOf Me.Rename
        AddHandler Menu.Items(1).Click, AddressOf Me.Delete
    End Sub

    ''' <summary>
    ''' Refresh this form.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub RefreshForm()

        ' Filling the unit combobox
        Dim U As AUnit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.OILCOOLERREFRIGERATION, 1)
        ' The unit is selected before the text boxes are filled, since both ∆Tmin values are
        ' formatted in it.
        UcCoolDeltaTHX.ComboBox1.SelectedItem = U
        'Filling values for the base case.
        'Setting the variable to indicate we are displaying the
        'base model information.
        mboolIsDisplayingInBase = True
        ' The display flag makes SomethingChanged ignore the change events raised when this method
        ' writes tbBaseDeltaTHX. Loading the form therefore does not send the value back to the
        ' model.
        If Not mobjBaseEquip Is Nothing Then
            mobjBaseEquip.OilcoolerResults = mobjController.ModelBase.Room.CalculateEquipment(Me.Name, BaseEquipmentType.OILCOOLERREFRIGERATION)
            'Set the information that we are not currently performing a calculation and changing
            'the cooling fluid temperature on the base model.
            If Not mboolSomethingChangingInBase Then
                'Setting the title to have the right name.
                Me.Text = ResourcesUtil.GetString(STR_OIL_COOLER) + " (" + mobjBaseEquip.Name + ")"
                'I also update the name of the title bar and the name of the listbox
                UcEquipmentBar1.Title = GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_OIL_COOLER) + " - " + mobjBaseEquip.Name

                ' Skipped when the refresh comes from the user's own edit of the base case, so the
                ' box being typed into is not reformatted mid-entry.
                tbBaseDeltaTHX.Text = UtilModule.FormatNumber(mobjBaseEquip.DeltaTHX.Value(U), Oilcooler.GetDecimalPrecision(enumOilcooler.MinimumTemperatureApproach), Nothing)

            End If 'not mboolSomethingChangingInBase()
        End If 'Not mobjBaseCooler Is Nothing
        mboolIsDisplayingInBase = False


        'Doing nearly the same thing for the proposed system. We could
        'use a common routine, but we would have to create a class or pass
        'tags, and it makes everything far more complicated.
        mboolIsDisplayingInProposed = True
        If Not mobjProposedEquip Is Nothing Then
            mobjProposedEquip.OilcoolerResults = mobjController.ModelProposed.Room.CalculateEquipment(Me.Name, BaseEquipmentType.OILCOOLERREFRIGERATION)
            ' When both cases exist, the title and the equipment bar end up with the proposed
            ' name, because this block runs after the base one.
            If Not mboolSomethingChangingInProposed Then
                'Setting the title to have the right name.
                Me.Text = ResourcesUtil.GetString(STR_OIL_COOLER) + " (" + mobjProposedEquip.Name + ")"
                'I also update the name of the title bar and the name of the listbox
                UcEquipmentBar1.Title = GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_OIL_COOLER) + " - " + mobjProposedEquip.Name
                tbProposedDeltaTHX.Text = UtilModule.FormatNumber(mobjProposedEquip.DeltaTHX.Value(U), Oilcooler.GetDecimalPrecision(enumOilcooler.MinimumTemperatureApproach), Nothing)

                ' Written under the proposed display flag, so loading UseNTUMethod into the
                ' checkbox does not run SomethingChanged and write it back.
                cbDefineHxToBeReuse.Checked = mobjProposedEquip.UseNTUMethod

            End If 'Not mboolSomethingChangedInProposed()
        End If 'Not mobjProposedOilCooler Is Nonthing
        mboolIsDisplayingInProposed = False

        UpdateFormLabels()
        UpdateHelpInfo()

        ' The copy choices follow which cases have an oil cooler.
        UcEquipmentBar1.UpdateCopyCombobox(mobjBaseEquip IsNot Nothing, mobjProposedEquip IsNot Nothing)

        'Refresh back color after potential refresh operation
        ColorTheme.RefreshControlBackColor(CType(Me, Control), mobjController.MainController.ColorTheme)
    End Sub

    ''' <summary>
    ''' Refresh the base equipment with data stored in model.
    ''' </summary>
    Public Overrides Sub RefreshBaseEquipment()
        Dim strName As String = Me.Name
        Dim objBaseEquip As BaseEquipment

        'Setting the string with the name of the base oil cooler.
        '--------------------------------------------------------------------------------------------
        If Not mboolSomethingChangingInBase Then
            'Getting the base cooler.
            objBaseEquip = mobjModelBase.GetEquipment(strName)
            'first check if an equipment has been added or deleted. We must take the necessary
            'actions here according to those changes.
            If mobjBaseEquip Is Nothing And Not objBaseEquip Is Nothing Then
                'new heat recovery unit
                SetControlsEnableStatus(True, False)
            ElseIf Not mobjBaseEquip Is Nothing And objBaseEquip Is Nothing Then
                'removed oilcooler
                InitializeControls(False)
                ' InitializeControls runs while mobjBaseEquip still refers to the removed cooler.
                ' Its display flag keeps the clearing from reaching SomethingChanged.
                SetControlsEnableStatus(False, False)
            End If
            'We should have a base oil cooler. We need to update our base oil cooler and we may need to create it.
            If Not objBaseEquip Is Nothing Then
                ' A new Oilcooler is built from the model's equipment on each refresh. The form
                ' edits this instance, and changes made on it reach the model through
                ' UpdateEquipment.
                mobjBaseEquip = New Oilcooler(objBaseEquip)
            Else
                mobjBaseEquip = Nothing
            End If
            RefreshForm()

            RefreshStreamList(False)
            RefreshBaseCompressorsList()
        End If 'Not mboolIsDisplayingInBase
        ' Results and validation run even during the user's own edit, so the invalid colour stays
        ' current while typing.
        If Not mobjBaseEquip Is Nothing Then
            mobjBaseEquip.OilcoolerResults = mobjController.ModelBase.Room.CalculateEquipment(strName, BaseEquipmentType.OILCOOLERREFRIGERATION)
            'Validate on refresh equipment
            'Send numbers to model, and carry out validation tests
            Dim objValidation As Stack(Of ValidationItem) = mobjController.ModelBase.Room.ValidateEquipment(strName, ResourcesUtil.GetString(STR_BASE_SMALL), Nothing)
            ' UpdateInvalidTextbox sets the forecolor of any invalid textboxes
            UpdateInvalidTextbox(objValidation, False)
            ' UpdateInvalidTextbox has restored the stack to its original order before it is
            ' logged.
            Me.mobjController.AddErrorLog(objValidation)
        End If

        RefreshPotentialResults()
        RefreshHeatRecoveryResults()
        UpdateControlsStatus()

    End Sub

    ''' <summary>
    ''' Refresh the proposed equipment based on proposed model.
    ''' </summary>
    Public Overrides Sub RefreshProposedEquipment()
        Dim strName As String = Me.Name
        Dim objProposedEquip As BaseEquipment


        'Setting the string with the name of the proposed oil cooler.
        '--------------------------------------------------------------------------------------------
        If Not mboolSomethingChangingInProposed Then
            'Getting the proposed cooler.
            objProposedEquip = mobjModelProposed.GetEquipment(strName)
            'first check if an equipment has been added or deleted. We must take the necessary
            'actions here according to those changes.
            If mobjProposedEquip Is Nothing And Not objProposedEquip Is Nothing Then
                'new heat recovery unit
                SetControlsEnableStatus(True, True)
            ElseIf Not mobjProposedEquip Is Nothing And objProposedEquip Is Nothing Then
                'removed oilcooler
                InitializeControls(True)
                SetControlsEnableStatus(False, True)
            End If
            'We should have a proposed oil cooler.
            If Not objProposedEquip Is Nothing Then
                mobjProposedEquip = New Oilcooler(objProposedEquip)
            Else
                mobjProposedEquip = Nothing
            End If
            RefreshForm()

            RefreshStreamList(True)

            RefreshProposedCompressorsList()
        End If 'Not mboolSomethingChangingInProposed
        If Not mobjProposedEquip Is Nothing Then
            mobjProposedEquip.OilcoolerResults = mobjController.ModelProposed.Room.CalculateEquipment(strName, BaseEquipmentType.OILCOOLERREFRIGERATION)
            'Validate on refresh equipment
            'Send numbers to model, and carry out validation tests
            Dim objValidation As Stack(Of ValidationItem) = mobjController.ModelProposed.Room.ValidateEquipment(strName, ResourcesUtil.GetString(STR_PROPOSED_SMALL), Nothing)
            'UpdateInvalidTextbox sets the forecolor of textboxes with invalid values 
            UpdateInvalidTextbox(objValidation, True)
            Me.mobjController.AddErrorLog(objValidation)
        End If

        RefreshPotentialResults()
        RefreshHeatRecoveryResults()
        ' UpdateControlsStatus runs last, so its rules for the Hx checkbox and button replace the
        ' blanket values set by SetControlsEnableStatus earlier in this method. When the proposed
        ' cooler was removed, it skips that block and the disabled state stays.
        UpdateControlsStatus()

    End Sub

    ''' <summary>
    ''' Refresh the checklist box for the base equipment
    ''' </summary>
    Public Sub RefreshBaseCompressorsList()
        ' The display flag makes SomethingChanged and DeltaTHXUnitChanged ignore events raised
        ' while the list is refilled. With no base cooler, the list keeps its previous contents.
        mboolIsDisplayingInBase = True
        If Not mobjBaseEquip Is Nothing Then
            Dim ColAllBaseEquipments As New List(Of String)
            Dim ColInitialCheckedItems As New List(Of String)
            Dim ColInitialDisabledItems As New List(Of String)
            Dim ColItemsTemp As New List(Of String)

            ' Compressors not offered by GenerateAvailableCompressorsFor are shown disabled and
            ' never checked. An offered one is checked only when its OilCoolerName equals this
            ' cooler's name.
            ColItemsTemp = RefrigerationController.Parse(mobjController).GenerateAvailableCompressorsFor(mobjBaseEquip.Name, mobjBaseEquip.EquipmentType, False)
            ColAllBaseEquipments = mobjModelBase.Room.GetEquipmentNames(BaseEquipmentType.COMPRESSORREFRIGERATION)
            For Each Name As String In ColAllBaseEquipments
                If Not ColItemsTemp.Contains(Name) Then
                    ColInitialDisabledItems.Add(Name)
                Else
                    Dim objEquipment As BaseEquipment = mobjModelBase.Equipments.Find(Name)
                    If TypeOf objEquipment Is Compressor Then
                        Dim objCompressor As Compressor = CType(objEquipment, Compressor)
                        If objCompressor IsNot Nothing Then
                            If objCompressor.OilCoolerName = mobjBaseEquip.Name Then
                                ColInitialCheckedItems.Add(Name)
                            End If
                        End If
                    End If
                End If
            Next

            ucBaseCompressorsList.AllItems = ColAllBaseEquipments
            ucBaseCompressorsList.CheckedItems = ColInitialCheckedItems
            ucBaseCompressorsList.DisabledItems = ColInitialDisabledItems

        End If
        mboolIsDisplayingInBase = False
    End Sub

    ''' <summary>
    ''' Refresh the proposed equipment.
    ''' </summary>
    Public Sub RefreshProposedCompressorsList()
        mboolIsDisplayingInProposed = True
        If Not mobjProposedEquip Is Nothing Then
            Dim ColAllProposedEquipments As New List(Of String)
            Dim ColInitialCheckedItems As New List(Of String)
            Dim ColInitialDisabledItems As New List(Of String)
            Dim ColItemsTemp As New List(Of String)

            ' Same rules as the base list, with True asking for the proposed case.
            ColItemsTemp = RefrigerationController.Parse(mobjController).GenerateAvailableCompressorsFor(mobjProposedEquip.Name, mobjProposedEquip.EquipmentType, True)
            ColAllProposedEquipments = mobjModelProposed.Room.GetEquipmentNames(BaseEquipmentType.COMPRESSORREFRIGERATION)
            For Each Name As String In ColAllProposedEquipments
                If Not ColItemsTemp.Contains(Name) Then
                    ColInitialDisabledItems.Add(Name)
                Else
                    Dim objEquipment As BaseEquipment = mobjModelProposed.Equipments.Find(Name)
                    Dim objCompressor As Compressor = Nothing
                    If TypeOf objEquipment Is Compressor Then
                        objCompressor = CType(objEquipment, Compressor)
                    End If
                    If Not objCompressor Is Nothing Then
                        If objCompressor.OilCoolerName = mobjProposedEquip.Name Then
                            ColInitialCheckedItems.Add(Name)
                        End If
                    End If
                End If
            Next
            ucProposedCompressorsList.AllItems = ColAllProposedEquipments
            ucProposedCompressorsList.CheckedItems = ColInitialCheckedItems
            ucProposedCompressorsList.DisabledItems = ColInitialDisabledItems
        End If
        mboolIsDisplayingInProposed = False
    End Sub

    ''' <summary>
    ''' Refresh the stream list.
    ''' </summary>
    ''' <param name="IsProposed"></param>
    Private Sub RefreshStreamList(ByVal IsProposed As Boolean)
        ' Nothing is loaded for a case without an oil cooler, and the link keeps its previous
        ' list.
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

    ''' <summary>
    ''' SetControlsEnableStatus
    ''' </summary>
    ''' <param name="IsEnabled">A value indicating if the controls are enabled.</param>
    ''' <remarks></remarks>
    Public Overrides Sub SetControlsEnableStatus(ByVal IsEnabled As Boolean, ByVal IsProposed As Boolean)
        ' Enabling is done under the display flag of the case being changed. For the proposed
        ' case, the Hx checkbox and button follow IsEnabled here, but UpdateControlsStatus may
        ' narrow them afterwards.
        If IsProposed = False Then
            mboolIsDisplayingInBase = True

            ucBaseCompressorsList.Enabled = IsEnabled

            tbBaseDeltaTHX.Enabled = IsEnabled
            UcBaseStreamLink.Enabled = IsEnabled

            mboolIsDisplayingInBase = False
        Else
            mboolIsDisplayingInProposed = True

            ucProposedCompressorsList.Enabled = IsEnabled

            tbProposedDeltaTHX.Enabled = IsEnabled
            UcProposedStreamLink.Enabled = IsEnabled

            cbDefineHxToBeReuse.Enabled = IsEnabled
            cmdHxDefinition.Enabled = IsEnabled

            mboolIsDisplayingInProposed = False
        End If

    End Sub

    ''' <summary>
    ''' Initialize controls
    ''' </summary>
    ''' <param name="IsProposed"></param>
    Public Overrides Sub InitializeControls(ByVal IsProposed As Boolean)
        ' Clears the compressor list, the ∆Tmin text and, for the proposed case, the Hx checkbox.
        ' The stream links keep their values.
        Dim strNothing As String = ""
        If IsProposed = False Then
            mboolIsDisplayingInBase = True
            ucBaseCompressorsList.AllItems = New List(Of String)
            tbBaseDeltaTHX.Text = strNothing
            mboolIsDisplayingInBase = False
        Else
            mboolIsDisplayingInProposed = True
            ucProposedCompressorsList.AllItems = New List(Of String)
            tbProposedDeltaTHX.Text = strNothing
            ' mobjProposedEquip still refers to the removed cooler here. The display flag keeps
            ' SomethingChanged from writing the cleared checkbox back to it.
            cbDefineHxToBeReuse.Checked = False
            mboolIsDisplayingInProposed = False
        End If
    End Sub

    ''' <summary>
    ''' Update control status
    ''' </summary>
    ''' <remarks>
    ''' Some control status depending on others equipment information.
    ''' </remarks>
    Public Overrides Sub UpdateControlsStatus()
        If Not mobjBaseEquip Is Nothing Then
            tbBaseDeltaTHX.Visible = mobjBaseEquip.IsFieldVisible(enumOilcooler.MinimumTemperatureApproach)
        End If

        If Not mobjProposedEquip Is Nothing Then
            tbProposedDeltaTHX.Visible = mobjProposedEquip.IsFieldVisible(enumOilcooler.MinimumTemperatureApproach)
            'Define Hx to be reuse button is enabled only in proposed oil cooler use NTU calculation option
            If mobjProposedEquip.UseNTUMethod And Not mobjBaseEquip Is Nothing Then
                cmdHxDefinition.Enabled = True
            Else
                cmdHxDefinition.Enabled = False
            End If
            'Define Hx to be reuse checkbox is enabled only when a stream
            'is defined in base and proposed mode.
            If (mobjBaseEquip Is Nothing OrElse UtilModule.IsNullOrEmptyString(mobjBaseEquip.StreamName)) Or UtilModule.IsNullOrEmptyString(mobjProposedEquip.StreamName) Then
                cbDefineHxToBeReuse.Enabled = False
                cmdHxDefinition.Enabled = False
            Else
                cbDefineHxToBeReuse.Enabled = True
            End If
        End If


    End Sub

    ''' <summary>
    ''' Update form label.
    ''' </summary>
    Public Overrides Sub UpdateFormLabels()
        ' Runs on every RefreshForm, so the labels follow the current language resources.
        UcCollapsiblePanel2.HeaderTitle = ResourcesUtil.GetString(STR_CONNECTION)
        UcCollapsiblePanel2.HeaderCol2 = ResourcesUtil.GetString(STR_BASE_CASE)
        UcCollapsiblePanel2.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED_CASE)

        Label9.Text = ResourcesUtil.GetString(STR_COMPRESSOR_ASSOCIATED_TO_THIS_OILCOOLER) ' Compressor(s) Associated To This Oilcooler


        UcCollapsiblePanel4.HeaderTitle = ResourcesUtil.GetString(STR_OIL_COOLER_INFORMATION)
        UcCollapsiblePanel4.HeaderCol1 = ResourcesUtil.GetString(STR_UNIT)
        UcCollapsiblePanel4.HeaderCol2 = ResourcesUtil.GetString(STR_BASE_CASE)
        UcCollapsiblePanel4.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED_CASE)
        Label14.Text = ResourcesUtil.GetString(STR_MINIMUM_TEMP_APPROCH_IN_OIL_COOLER_TMIN)


        UcCollapsiblePanel1.HeaderTitle = ResourcesUtil.GetString(STR_HEAT_RECOVERY_INFORMATION)
        UcCollapsiblePanel1.HeaderCol2 = ResourcesUtil.GetString(STR_BASE_CASE)
        UcCollapsiblePanel1.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED_CASE)
        Label21.Text = ResourcesUtil.GetString(STR_STREAM_NAME) '  Stream name	
        Label3.Text = ResourcesUtil.GetString(STR_DEFINE_HX_TO_BE_REUSE) '  Hx definition	
        cmdHxDefinition.Text = ResourcesUtil.GetString(STR_HX_TYPE)


        PanelHeatRecoveryPotential.HeaderTitle = ResourcesUtil.GetString(STR_HEAT_RECOVERY_POTENTIAL)
        PanelHeatRecoveryPotential.HeaderCol1 = ResourcesUtil.GetString(STR_UNIT)
        PanelHeatRecoveryPotential.HeaderCol2 = ResourcesUtil.GetString(STR_BASE)
        PanelHeatRecoveryPotential.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED)
        PanelHeatRecoveryPotential.HeaderCol4 = ResourcesUtil.GetString(STR_DIFFERENCE)

        PanelHeatRecovery.HeaderTitle = ResourcesUtil.GetString(STR_HEAT_RECOVERY)
        PanelHeatRecovery.HeaderCol1 = ResourcesUtil.GetString(STR_UNIT)
        PanelHeatRecovery.HeaderCol2 = ResourcesUtil.GetString(STR_BASE)
        PanelHeatRecovery.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED)
        PanelHeatRecovery.HeaderCol4 = ResourcesUtil.GetString(STR_DIFFERENCE)
    End Sub

    ''' <summary>
    ''' Update form help
    ''' </summary>
    Public Overrides Sub UpdateHelpInfo()
        ' The help provider gives F1 help per panel. The same keywords are copied to the Tag of
        ' each help picture box for ShowHelp.
        Me.HelpProvider1.HelpNamespace = Me.mobjController.MainController.GetHelpFilePath()
        Me.HelpProvider1.SetHelpNavigator(Panel11, HelpNavigator.Topic)
        Me.HelpProvider1.SetHelpKeyword(Panel11, ResourcesUtil.GetString(STR_HELP_COMPRESSOR_ASSOCIATED_TO_THIS_OILCOOLER))
        Me.cmdHelpCompressorAssociatedToOilcooler.Tag = ResourcesUtil.GetString(STR_HELP_COMPRESSOR_ASSOCIATED_TO_THIS_OILCOOLER)

        Me.HelpProvider1.SetHelpNavigator(Panel6, HelpNavigator.Topic)
        Me.HelpProvider1.SetHelpKeyword(Panel6, ResourcesUtil.GetString(STR_HELP_MINIMUM_TEMP_APPROCH_IN_OIL_COOLER_TMIN))
        Me.cmdHelpDTmin.Tag = ResourcesUtil.GetString(STR_HELP_MINIMUM_TEMP_APPROCH_IN_OIL_COOLER_TMIN)

        Me.HelpProvider1.SetHelpNavigator(Panel10, HelpNavigator.Topic)
        Me.HelpProvider1.SetHelpKeyword(Panel10, ResourcesUtil.GetString(STR_HELP_STREAM_NAME))
        Me.cmdHelpStreamName.Tag = ResourcesUtil.GetString(STR_HELP_STREAM_NAME)

        Me.HelpProvider1.SetHelpNavigator(Panel18, HelpNavigator.Topic)
        Me.HelpProvider1.SetHelpKeyword(Panel18, ResourcesUtil.GetString(STR_HELP_DEFINE_HX_TO_BE_REUSE))
        Me.cmdHelpDefineHxToBeReuse.Tag = ResourcesUtil.GetString(STR_HELP_DEFINE_HX_TO_BE_REUSE)

        ' Read by the ucCollapsiblePanel branch of ShowHelp.
        PanelHeatRecoveryPotential.Tag = ResourcesUtil.GetString(STR_HELP_OILCOOLER_HEAT_RECOVERY_POTENTIAL)
        PanelHeatRecovery.Tag = ResourcesUtil.GetString(STR_HELP_OILCOOLER_HEAT_RECOVERY)

    End Sub


    ''' <summary>
    ''' Changes the render and the style of the equipment form.
    ''' </summary>
    ''' <param name="ColorTheme">The color theme to be used</param>
    Public Overloads Sub ChangeRender(ByVal ColorTheme As ColorThemeType)
        ' The base class renders first, and then the two top containers get the theme explicitly.
        MyBase.ChangeRender(ColorTheme)
        GalviNor.Util.Form.ColorTheme.ApplyThemeTo(FlowLayoutPanel2, ColorTheme)
        GalviNor.Util.Form.ColorTheme.ApplyThemeTo(UcEquipmentBar1, ColorTheme)
    End Sub

    ''' <summary>
    ''' Refresh base savings in potential results section and also in heat recovery section.
    ''' </summary>
    Private Sub RefreshBaseSavingPourcentage()
        ' Either method recalculates and redraws both cases; the only difference is which cooler
        ' must exist.
        If Not mobjBaseEquip Is Nothing Then
            RefreshPotentialResults()
            RefreshHeatRecoveryResults()
        End If
    End Sub

    ''' <summary>
    ''' Refresh proposed savings in potential results section and also in heat recovery section.
    ''' </summary>
    Private Sub RefreshProposedSavingPourcentage()
        If Not mobjProposedEquip Is Nothing Then
            RefreshPotentialResults()
            RefreshHeatRecoveryResults()
        End If
    End Sub

    ''' <summary>
    ''' Refresh the potential results in this form.
    ''' </summary>
    Public Overrides Sub RefreshPotentialResults()
        'First, since the values on this form are not static,
        'we must check if we are currently viewing this form.
        If mobjController.IsEquipmentTabVisibile(Me.Name) = False Then
            'Then this form is currently not visible and we should
            'note to update the information when we do view it.
            mboolMustBeRefresh = True
        Else
            'Calculate the model and store it so we can access the
            'information to display.

            'BaseModel Calculation of the oilcooler

            'Refreshing the base calcul.
            If Not mobjBaseEquip Is Nothing Then
                ' Reached only while the tab is visible; a hidden tab only sets
                ' mboolMustBeRefresh. That flag is shared with RefreshHeatRecoveryResults, and
                ' either method clears it once it has run visibly.
                mobjBaseEquip.OilcoolerResults = mobjController.ModelBase.Room.CalculateEquipment(Me.Name, BaseEquipmentType.OILCOOLERREFRIGERATION)
            End If


            'Proposed Model Calculation of the oilcooler

            'Refreshing the proposed calcul.
            If Not mobjProposedEquip Is Nothing Then
                mobjProposedEquip.OilcoolerResults = mobjController.ModelProposed.Room.CalculateEquipment(Me.Name, BaseEquipmentType.OILCOOLERREFRIGERATION)
            End If

            'Refreshing the base calcul.
            If Not mobjBaseEquip Is Nothing Then
                mobjBaseEquip.OilcoolerResults = mobjController.ModelBase.Room.CalculateEquipment(Me.Name, BaseEquipmentType.OILCOOLERREFRIGERATION)

            End If

            'Refreshing the proposed calcul.
            If Not mobjProposedEquip Is Nothing Then
                mobjProposedEquip.OilcoolerResults = mobjController.ModelProposed.Room.CalculateEquipment(Me.Name, BaseEquipmentType.OILCOOLERREFRIGERATION)

            End If
            'We can now get the information from the controller and enter the
            'refreshed information into the form.
            LineOilInitialTemperature.Node = mobjController.ResultsBuilder.BuildLine(20, Me.Name)
            ' The numbers passed to BuildLine (20 to 23 here, 40 to 45 and 51 below) are the slots
            ' the unit handlers store with SetUnitFor. Changing one means changing its handler
            ' too.
            LineOilReturnTemperature.Node = mobjController.ResultsBuilder.BuildLine(21, Me.Name)
            LineEnergyAvailableCoolingOil.Node = mobjController.ResultsBuilder.BuildLine(22, Me.Name)
            LineOilFlowRate.Node = mobjController.ResultsBuilder.BuildLine(23, Me.Name)

            'This form is updated, so we don't need to refresh it.
            mboolMustBeRefresh = False
        End If
    End Sub

    ''' <summary>
    ''' Refresh the heat recovery results in potential results
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub RefreshHeatRecoveryResults()
        'First, since the values on this form are not static,
        'we must check if we are currently viewing this form.
        If mobjController.IsEquipmentTabVisibile(Me.Name) = False Then
            'Then this form is currently not visible and we should
            'note to update the information when we do view it.
            mboolMustBeRefresh = True
        Else
            'Calculate the model and store it so we can access the
            'information to display.

            'base
            If Not mobjBaseEquip Is Nothing Then
                mobjBaseEquip.OilcoolerResults = mobjController.ModelBase.Room.CalculateEquipment(Me.Name, BaseEquipmentType.OILCOOLERREFRIGERATION)
            End If

            'proposed
            If Not mobjProposedEquip Is Nothing Then
                mobjProposedEquip.OilcoolerResults = mobjController.ModelProposed.Room.CalculateEquipment(Me.Name, BaseEquipmentType.OILCOOLERREFRIGERATION)
            End If

            'We can now get the information from the controller and enter the
            'refreshed information into the form.

            LineHeatRecovered.Node = mobjController.ResultsBuilder.BuildLine(40, Me.Name)
            LineOilInletTemperature.Node = mobjController.ResultsBuilder.BuildLine(41, Me.Name)
            LineOilOutletTemperature.Node = mobjController.ResultsBuilder.BuildLine(42, Me.Name)
            LineOilReturnTemperatureHR.Node = mobjController.ResultsBuilder.BuildLine(43, Me.Name)
            LineRemainingEnergyAvailableCoolingOil.Node = mobjController.ResultsBuilder.BuildLine(44, Me.Name)
            LineOilFlowRateHR.Node = mobjController.ResultsBuilder.BuildLine(45, Me.Name)
            ' The stream line comes from RefrigerationController, not ResultsBuilder.
            LineStream.Node = RefrigerationController.Parse(mobjController).GenerateStreamLine(Me.Name, BaseEquipmentType.OILCOOLERREFRIGERATION)

            LineLMTDInOilCooler.Node = mobjController.ResultsBuilder.BuildLine(51, Me.Name)

            'This form is updated, so we don't need to refresh it.
            mboolMustBeRefresh = False
        End If
    End Sub

    ''' <summary>
    ''' Treat the change event for any control changed in the form.
    ''' </summary>
    ''' <param name="sender">The control that changed.</param>
    ''' <param name="e">The arguments of the event changed.</param>
    ''' <remarks></remarks>
    Public Overrides Sub SomethingChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        'This function should only update the data in the model. The model should
        'take care of everything else.

        'We have two separate values to change. The first one
        'represents the base data, the other represents the 
        'proposed system. We therefore need to have two separate
        'routines for the assignement.
        If TypeOf sender Is Control Then
            'Which implicates either the base oilcooler or the proposed oilcooler.

            If CType(sender, Control).Tag = "base" Then
                'We then change the information on the base oilcooler.
                'Only do something if we are not currently updating the
                'form with new data.
                If Not mboolIsDisplayingInBase Then
                    ' While this flag is set, RefreshBaseEquipment keeps the current mobjBaseEquip
                    ' and skips RefreshForm and the list refills, and RefreshForm leaves
                    ' tbBaseDeltaTHX alone. A refresh raised by this update therefore does not
                    ' overwrite the text being typed. There is no Try/Finally, so if
                    ' ValidateEquipment or UpdateEquipment throws, the flag stays True.
                    mboolSomethingChangingInBase = True

                    ValidateEquipment(False)
                    mobjController.UpdateEquipment(New Oilcooler(mobjBaseEquip, True), mobjModelBase, True)
                    mboolSomethingChangingInBase = False
                End If
            ElseIf CType(sender, Control).Tag = "proposed" Then
                'We then change the information on the proposed oilcooler.

                'Only do something if we are not currently updating the
                'form with new data.
                If Not mboolIsDisplayingInProposed Then
                    ' Same guard for the proposed side, which also covers the Hx checkbox since it
                    ' is tagged "proposed".
                    mboolSomethingChangingInProposed = True

                    ' Any control tagged "proposed", text box or checkbox, writes both DeltaTHX
                    ' and UseNTUMethod before the update.
                    ValidateEquipment(True)

                    'Updating use NTU method checkbox.
                    mobjProposedEquip.UseNTUMethod = cbDefineHxToBeReuse.Checked

                    mobjController.UpdateEquipment(New Oilcooler(mobjProposedEquip, True), mobjModelProposed, True)
                    mboolSomethingChangingInProposed = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Get error stack and update the controls with error.
    ''' </summary>
    ''' <param name="ErrorStack">A stack containing the invalid equipement.</param>
    ''' <param name="IsProposed">A value indicating if we are updating the proposed equipment.</param>
    Private Sub UpdateInvalidTextbox(ByVal ErrorStack As Stack(Of ValidationItem), ByVal IsProposed As Boolean)
        ' The error stack is emptied into a second stack and then pushed back, so the caller gets
        ' it in its original order. Top A, B, C becomes C, B, A here and A, B, C again after the
        ' second loop. The same stack goes to AddErrorLog afterwards, so both loops must stay.
        Dim RevertedErrorStack As New Stack(Of ValidationItem)
        Dim item As ValidationItem = Nothing
        If Not IsProposed Then
            ' Reset to the valid colour first, so a value that now passes loses its invalid
            ' colour.
            tbBaseDeltaTHX.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
            While ErrorStack.Count > 0
                item = ErrorStack.Pop
                RevertedErrorStack.Push(item)
                ' Only items whose name equals this form's name followed by resource string 900,
                ' ignoring case, can mark the text box. The proposed branch uses resource string
                ' 901 the same way.
                If item.Name.ToLower = (Me.Name + ResourcesUtil.GetString(900)).ToLower() Then

                    Select Case item.PropertyID

                        Case enumOilcooler.MinimumTemperatureApproach
                            tbBaseDeltaTHX.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR

                    End Select
                End If
            End While

            'Push items back to original stack
            While RevertedErrorStack.Count > 0
                ErrorStack.Push(RevertedErrorStack.Pop)
            End While

        Else
            tbProposedDeltaTHX.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
            While ErrorStack.Count > 0
                item = ErrorStack.Pop
                RevertedErrorStack.Push(item)
                If item.Name.ToLower = (Me.Name + ResourcesUtil.GetString(901)).ToLower() Then

                    Select Case item.PropertyID

                        Case enumOilcooler.MinimumTemperatureApproach
                            tbProposedDeltaTHX.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR

                    End Select
                End If
            End While

            'Push items back to original stack
            While RevertedErrorStack.Count > 0
                ErrorStack.Push(RevertedErrorStack.Pop)
            End While
        End If


    End Sub

    ''' <summary>
    ''' Parses the ∆Tmin text box of one case into that case's DeltaTHX. No return value is
    ''' assigned, so the function always returns False. The cooler of the chosen case must not be
    ''' Nothing.
    ''' </summary>
    Public Overrides Function ValidateEquipment(ByVal IsProposed As Boolean) As Boolean
        'Push the units on to the stack
        Dim udDouble As Decimal = Decimal.MaxValue

        ' Falls back to Celsius when nothing is selected, whereas DeltaTHXUnitChanged falls back
        ' to DeltaTemperature.Unit.BaseUnit.
        Dim objSelectedUnit As AUnit = Me.UcCoolDeltaTHX.ComboBox1.SelectedItem
        If objSelectedUnit Is Nothing Then
            objSelectedUnit = DeltaTemperature.Unit.[Celsius]
        End If

        If IsProposed = False Then

            ' Decimal.TryParse uses the current culture, so the decimal separator typed must match
            ' the machine's regional settings. Text that fails to parse, including an empty box,
            ' stores Decimal.MaxValue built without a unit instead of raising an error.
            If Not Decimal.TryParse(tbBaseDeltaTHX.Text, udDouble) Then
                'Then the value is empty or nothing. 
                mobjBaseEquip.DeltaTHX = New DeltaTemperature(Decimal.MaxValue)
            Else
                ' The number is taken to be in the unit selected in UcCoolDeltaTHX. Typing 5 with
                ' a Fahrenheit unit selected stores 5 tagged with that unit, not 5 Celsius.
                mobjBaseEquip.DeltaTHX = New DeltaTemperature(udDouble, objSelectedUnit)
            End If
        Else
            If Not Decimal.TryParse(tbProposedDeltaTHX.Text, udDouble) Then
                'Then the value is empty or nothing. 
                mobjProposedEquip.DeltaTHX = New DeltaTemperature(Decimal.MaxValue)
            Else
                mobjProposedEquip.DeltaTHX = New DeltaTemperature(udDouble, objSelectedUnit)
            End If
        End If
    End Function

    ''' <summary>
    ''' Update the NTU calculator
    ''' </summary>
    ''' <param name="NTUCalculator"></param>
    Private Sub NTUCalculatorChanged(ByVal NTUCalculator As NTUCalculator)
        ' A Nothing calculator or a missing proposed cooler is ignored.
        If NTUCalculator Is Nothing Then Exit Sub
        If mobjProposedEquip Is Nothing Then Exit Sub


        ' Stores a new NTUCalculator built from the one received, then pushes the proposed cooler
        ' to the model.
        mobjProposedEquip.NTUCalculator = New NTUCalculator(NTUCalculator)

        mobjController.UpdateEquipment(New Oilcooler(mobjProposedEquip, True), mobjModelProposed, True)
    End Sub

    ''' <summary>
    ''' Treat the unit change event for the DeltaTemperature control.
    ''' </summary>
    ''' <param name="sender">The control that changed.</param>
    ''' <param name="e">The arguments of the unit changed.</param>
    ''' <remarks></remarks>
    Private Sub DeltaTHXUnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Ignored while the form writes its own controls, so loading does not store a unit or push
        ' updates.
        If mboolIsDisplayingInBase Then Exit Sub
        If mboolIsDisplayingInProposed Then Exit Sub
        'We will also fetch the different units for the form.
        Dim U As AUnit = Me.UcCoolDeltaTHX.ComboBox1.SelectedItem
        ' Slot 1 is the one RefreshForm reads with GetUnitFor to format both ∆Tmin boxes. Each
        ' existing DeltaTHX is then re-stored as its value read in U, tagged with U. If Value(U)
        ' gives 9, the new object holds 9 in U.
        If U Is Nothing Then
            U = DeltaTemperature.Unit.BaseUnit
        End If

        'Then we will change the information in the user data.
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.OILCOOLERREFRIGERATION, 1, U)

        'Then we will update the automatic calculation for the
        'base oilcooler and for the proposed oilcooler if necessary.
        'Base
        If Not mobjBaseEquip Is Nothing Then
            'Then we should change the numbers on the screen.
            mobjBaseEquip.DeltaTHX = New DeltaTemperature(mobjBaseEquip.DeltaTHX.Value(U), U)

            'Update
            mobjController.UpdateEquipment(New Oilcooler(mobjBaseEquip, True), mobjModelBase, True)
        End If

        'Proposed
        If Not mobjProposedEquip Is Nothing Then
            'Then we should change the numbers on the screen.
            mobjProposedEquip.DeltaTHX = New DeltaTemperature(mobjProposedEquip.DeltaTHX.Value(U), U)

            'Update
            mobjController.UpdateEquipment(New Oilcooler(mobjProposedEquip, True), mobjModelProposed, True)
        End If

        ' Reformats both ∆Tmin boxes in the new unit.
        RefreshForm()
    End Sub

#Region "Results builder related methods"


    ''' <summary>
    ''' Each handler stores the unit chosen on one result line under the slot number of that line's
    ''' BuildLine call. The Tag argument is ignored.
    ''' </summary>
    Private Sub OilInitialTemperatureUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.OILCOOLERREFRIGERATION, 20, Unit)
    End Sub

    Private Sub OilReturnTemperatureUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.OILCOOLERREFRIGERATION, 21, Unit)
    End Sub

    Private Sub EnergyAvailableCoolingOilUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.OILCOOLERREFRIGERATION, 22, Unit)
    End Sub

    Private Sub OilFlowRateUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.OILCOOLERREFRIGERATION, 23, Unit)
    End Sub

    Private Sub HeatRecoveredUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.OILCOOLERREFRIGERATION, 40, Unit)
    End Sub

    Private Sub OilInletTemperatureUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.OILCOOLERREFRIGERATION, 41, Unit)
    End Sub

    Private Sub OilOutletTemperatureUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.OILCOOLERREFRIGERATION, 42, Unit)
    End Sub

    Private Sub OilReturnTemperatureHRUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.OILCOOLERREFRIGERATION, 43, Unit)
    End Sub

    Private Sub RemainingEnergyAvailableCoolingOilUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.OILCOOLERREFRIGERATION, 44, Unit)
    End Sub

    Private Sub OilFlowRateHRUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.OILCOOLERREFRIGERATION, 45, Unit)
    End Sub

    Private Sub ProcessStreamInletTemperatureUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.OILCOOLERREFRIGERATION, 47, Unit)
    End Sub

    Private Sub ProcessStreamOutletTemperatureUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.OILCOOLERREFRIGERATION, 48, Unit)
    End Sub

    Private Sub ProcessStreamFlowRateUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.OILCOOLERREFRIGERATION, 50, Unit)
    End Sub

    ''' <summary>
    ''' Tmax uses slot 49 and the flow rate uses 50, out of handler order.
    ''' </summary>
    Private Sub TmaxProcessStreamUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.OILCOOLERREFRIGERATION, 49, Unit)
    End Sub

    Private Sub LMTDInOilCoolerUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.OILCOOLERREFRIGERATION, 51, Unit)
    End Sub

#End Region

    Private Sub BaseCompressorCheckedChanged(ByVal ItemName As String, ByVal IsChecked As Boolean)
        Dim result As Integer = -1
        If IsChecked Then
            ' Only one warning is shown per check. The base handler tests compressor type first,
            ' while the proposed handler tests oil cooling first.
            If Not RefrigerationController.Parse(mobjController).IsCompressorTypeValid(ItemName, False) Then
                result = RefrigerationController.Parse(mobjController).ShowCompressorTypeWarningBoxForOilcooler(ItemName, False)
            ElseIf Not RefrigerationController.Parse(mobjController).IsOilcoolingTypeValid(ItemName, False) Then
                result = RefrigerationController.Parse(mobjController).ShowOilCoolingWarningBoxForOilcooler(ItemName, False)
            End If
        End If

        ' A warning box answer of 0 turns the check into an uncheck; -1 means no warning was
        ' shown. CompressorLinkChanged is called in every case, so a declined check is sent as an
        ' unlink.
        If result = 0 Then IsChecked = False

        RefrigerationController.Parse(mobjController).CompressorLinkChanged(ItemName, Me.mobjBaseEquip.Name, IsChecked, False)
        RefreshPotentialResults()
        RefreshHeatRecoveryResults()
    End Sub

    Private Sub ProposedCompressorCheckedChanged(ByVal ItemName As String, ByVal IsChecked As Boolean)
        Dim result As Integer = -1
        If IsChecked Then
            ' Same as the base handler, with the two tests in the other order.
            If Not RefrigerationController.Parse(mobjController).IsOilcoolingTypeValid(ItemName, True) Then
                result = RefrigerationController.Parse(mobjController).ShowOilCoolingWarningBoxForOilcooler(ItemName, True)
            ElseIf Not RefrigerationController.Parse(mobjController).IsCompressorTypeValid(ItemName, True) Then
                result = RefrigerationController.Parse(mobjController).ShowCompressorTypeWarningBoxForOilcooler(ItemName, True)
            End If
        End If

        If result = 0 Then IsChecked = False


        RefrigerationController.Parse(mobjController).CompressorLinkChanged(ItemName, Me.mobjProposedEquip.Name, IsChecked, True)
        RefreshPotentialResults()
        RefreshHeatRecoveryResults()
    End Sub

    'Stream link
    Private Sub Stream_HyperLinkClick(ByVal StreamName As String)
        Select Case StreamName
            ' The entry equal to resource string 902 creates a new stream, and any other text
            ' opens the stream of that name. A stream named exactly like that entry therefore
            ' cannot be opened from here.
            Case ResourcesUtil.GetString(902)
                mobjController.NewStream()
            Case Else
                mobjController.ShowStream(StreamName, False)
        End Select
    End Sub

    ''' <summary>
    ''' Shows equipment. For the edit menu.
    ''' </summary>
    ''' <param name="Name">The given name to be shown in the forms.</param>
    ''' <remarks>
    ''' Maybe we should change the name of that function.
    ''' </remarks>
    Private Sub ShowEquipment(ByVal Name As String)
        mobjController.ShowEquipment(Name)
    End Sub

    ''' <summary>
    ''' Show the Hx definition window 
    ''' </summary>
    ''' <param name="sender">The control raising the event</param>
    ''' <param name="e">The event arguments</param>
    Private Sub ShowHxDefinition(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not mobjProposedEquip Is Nothing Then
            'Hx Definition form. 
            Dim frm As New frmHxDefinition(mobjProposedEquip.NTUCalculator)
            ' The handler is attached before ShowDialog, so changes made in the dialog reach
            ' NTUCalculatorChanged while it is open. A new dialog and handler are created on each
            ' click.
            AddHandler frm.NTUCalculatorChanged, AddressOf NTUCalculatorChanged
            frm.ShowDialog()
            frm.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Show documentation
    ''' </summary>
    ''' <param name="sender">The control raising the event.</param>
    ''' <param name="e">The arguments of the event.</param>
    Public Overrides Sub ShowHelp(ByVal sender As Object, ByVal e As EventArgs)
        Dim strTag As String = ""
        Dim HelpFilePath As String = ""

        ' The help keyword comes from the sender's Tag, set in UpdateHelpInfo on the help picture
        ' boxes and the two result panels. A sender of any other type, or an empty Tag, shows
        ' nothing.
        If TypeOf sender Is PictureBox Then
            Dim ctrl As PictureBox = CType(sender, PictureBox)

            If Not ctrl.Tag Is Nothing Then
                strTag = ctrl.Tag.ToString
            Else
                Exit Sub
            End If
        ElseIf TypeOf sender Is ucCollapsiblePanel Then
            Dim ctrl As ucCollapsiblePanel = CType(sender, ucCollapsiblePanel)
            If Not ctrl.Tag Is Nothing Then
                strTag = ctrl.Tag.ToString
            Else
                Exit Sub
            End If
        End If

        'HelpNamespace
        If UtilModule.IsNullOrEmptyString(strTag) Then Exit Sub
        HelpFilePath = mobjController.MainController.GetHelpFilePath()

        Help.ShowHelp(CType(Me, Control), HelpFilePath, HelpNavigator.Topic, strTag)
    End Sub

#End Region

#Region "Event Handlers"
    ''' <summary>
    ''' Copy the base equipment to the proposed model.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CopyBaseToProposed_Click()
        mobjController.CopyEquipmentBaseToProposed(Me.Name, False)
    End Sub

    Private Sub CopyProposedToBase_Click()
        mobjController.CopyEquipmentProposedToBase(Me.Name, False)
    End Sub

    Private Sub OnBaseEquipmentChanged(ByVal sender As Object, ByVal e As EquipmentChangedEventArgs)
        ' The event arguments are not used; any change reloads the whole base side.
        RefreshBaseEquipment()
    End Sub

    Private Sub OnProposedEquipmentChanged(ByVal sender As Object, ByVal e As EquipmentChangedEventArgs)
        RefreshProposedEquipment()
    End Sub

#End Region

End Class
End Namespace
