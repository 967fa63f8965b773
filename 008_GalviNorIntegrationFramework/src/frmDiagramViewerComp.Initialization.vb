' A form that shows a compressor's base case or proposed case, fills its input controls and keeps
' them in step with the base and proposed models. The constructor builds its own Compressor
' objects from the ones it is given and applies the controller's color theme. It then loads the
' fixed choice lists and unit combos, enables or blanks the inputs, draws the case and selects a
' radio button. The form's Name is the key RefreshBaseEquipment uses to look up the base equipment
' again. That method validates the equipment, logs errors through the controller, redraws, and
' then asks the owning compressor form to refresh.
Option Strict Off
Option Explicit On
Imports GalviNor.Util.Form
Imports GalviNor.Util.Form.DefaultBehavior
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework.Room
Imports GalviNor.Util

Partial Public Class frmDiagramViewerComp
    Inherits System.Windows.Forms.Form
    Implements IForm, IMultiLangualForm

    ''' <summary>
    ''' RefreshBaseEquipment calls this form's RefreshBaseEquipment at its end with no null check,
    ''' so it must be set before that method runs.
    ''' </summary>
    Private mobjFormCompressor As Compression.frmCompressor = Nothing 'To send back the modification chart and cooler
    ''' <summary>
    ''' Set True only while InitializeControls resets the inputs, and set back to False at the end
    ''' of that reset.
    ''' </summary>
    Private mboolIsDisplayingInBase As Boolean = False
    Private mboolIsDisplayingInProposed As Boolean = False
    Private mboolSomethingChangingInBase As Boolean = False
    Private mboolSomethingChangingInProposed As Boolean = False

    'showBase = True --> Base
    'showBase = False --> Proposed
    Private showBase As Boolean = True
    Private selectedCooler As Integer = 0
    Private compressorStageList As List(Of Compression.CompressorStage) = New List(Of Compression.CompressorStage)()
    Private compressorCleList As List(Of Integer) = New List(Of Integer)()

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="Controller"></param>
    ''' <param name="formCompressor"></param>
    ''' <param name="ModelBase"></param>
    ''' <param name="ModelProposed"></param>
    ''' <param name="EquipBase"></param>
    ''' <param name="EquipProposed"></param>
    ''' <remarks>
    ''' Since the CurrentLanguage of GalviNor.Integration.LanguageResources.ResourcesUtil is set ONLY when certain events happens, the
    ''' language was not correct. This is important to correct this problem since we could not modify the design each time.
    ''' </remarks>
    Public Sub New(ByRef Controller As Compression.CompressionController, ByRef formCompressor As Compression.frmCompressor, ByVal ModelBase As Compression.CompressionModel, ByVal ModelProposed As Compression.CompressionModel, ByVal EquipBase As Compression.Compressor, ByVal EquipProposed As Compression.Compressor)
        'Construction du formulaire
        '--------------------------
        Dim currentForm As System.Windows.Forms.Form = Me
        ' Runs before InitializeComponent, so whatever it sets on the form is in place before the
        ' designer creates the controls.
        InitializeForm(currentForm)

        InitializeComponent()
        ' The controller and both models are kept as given; RefreshBaseEquipment later reads
        ' mobjModelBase and the controller through these fields.
        mobjCompressionController = Controller
        mobjFormCompressor = formCompressor
        mobjModelBase = ModelBase
        mobjModelProposed = ModelProposed
        mobjHighlightManager = New HighlightManager()

        If (Not EquipBase Is Nothing) Then
            ' A new Compressor is built from each given one, passing True; the later null checks
            ' and radio button choices test these fields rather than the parameters.
            mobjBaseEquip = New Compression.Compressor(EquipBase, True)
        End If
        If (Not EquipProposed Is Nothing) Then
            mobjProposedEquip = New Compression.Compressor(EquipProposed, True)
        End If

        ' With no controller, ChangeRender receives Nothing instead of a color theme.
        If (Not mobjCompressionController Is Nothing) Then
            ChangeRender(mobjCompressionController.ColorTheme())
        Else
            ChangeRender(Nothing)
        End If

        ' Fills the combo item lists before any reset or refresh selects from them.
        Init()

        InitializeCboUnits()

        'Initialiser le titre avec le nom d'equipement
        If Not EquipBase Is Nothing Then
            ' When both cases exist, the base name wins; an empty Name would make the base lookup
            ' find nothing.
            Me.Name = EquipBase.Name
        ElseIf Not EquipProposed Is Nothing Then
            Me.Name = EquipProposed.Name
        End If

        'Modifier les controles
        If showBase Then
            If EquipBase Is Nothing Then
                ' With no base equipment, the inputs are blanked and then disabled.
                InitializeControls()
                SetControlsEnableStatus(False)
            Else
                SetControlsEnableStatus(True)
            End If
        Else
            If EquipProposed Is Nothing Then
                InitializeControls()
                SetControlsEnableStatus(False)
            Else
                SetControlsEnableStatus(True)
            End If
        End If

        'Dessiner 
        If showBase Then
            ' Because showBase is True here, construction always runs RefreshBaseEquipment, which
            ' needs mobjModelBase and mobjFormCompressor to be set.
            RefreshBaseEquipment()
        Else
            RefreshProposedEquipment()
        End If

        ' Hides every icon on the equipment bar.
        UcEquipmentBar1.ShowCopyIcon = False
        UcEquipmentBar1.ShowDeleteIcon = False
        UcEquipmentBar1.ShowDiagramIcon = False
        UcEquipmentBar1.ShowPdfIcon = False
        UcEquipmentBar1.ShowPrintIcon = False
        UcEquipmentBar1.ShowSeparator = False

        ' Radio labels come from the language resources; a case with no equipment gets a disabled
        ' radio button.
        rbShowBase.Text = ResourcesUtil.GetString(STR_BASE_CASE)
        If mobjBaseEquip Is Nothing Then
            rbShowBase.Enabled = False
        End If

        rbShowProposed.Text = ResourcesUtil.GetString(STR_PROPOSED_CASE)
        If mobjProposedEquip Is Nothing Then
            rbShowProposed.Enabled = False
        End If

        ' The base case is selected when its compressor exists, otherwise the proposed one; for
        ' example, EquipBase Nothing with EquipProposed given checks rbShowProposed and sets
        ' showBase to False.
        If Not mobjBaseEquip Is Nothing Then
            rbShowBase.Checked = True
            showBase = True
        Else
            rbShowProposed.Checked = True
            showBase = False
        End If
    End Sub

    ''' <summary>
    ''' Initialize all the unit combos of the full form.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeCboUnits()
        'BASE CASE (Data Input)

        'Ambiant Air Temperature
        UnitsHelper.FeedUnitsToComboBox(UcCoolAmbientAirTemperature.ComboBox1, Units.Temperature.Unit.BaseUnit, 1, Nothing)
        'Compressor  Discharge Temperature
        UnitsHelper.FeedUnitsToComboBox(UcCoolCompressorDischargeTemperature.ComboBox1, Units.Temperature.Unit.BaseUnit, 1, Nothing)

        'Oil Return Temperature
        UnitsHelper.FeedUnitsToComboBox(UcCoolOilReturnTemperature.ComboBox1, Units.Temperature.Unit.BaseUnit, 1, Nothing)
        'Discharge Temperature After Intercoolers
        UnitsHelper.FeedUnitsToComboBox(UcCoolTemperatureAfterIntercoolers.ComboBox1, Units.Temperature.Unit.BaseUnit, 1, Nothing)
        'Discharge Temperature After Aftercooler
        UnitsHelper.FeedUnitsToComboBox(UcCoolTemperatureAfterAftercooler.ComboBox1, Units.Temperature.Unit.BaseUnit, 1, Nothing)

        'Motor Size
        UnitsHelper.FeedUnitsToComboBox(UcCoolMotorSize.ComboBox1, Units.ElectricPower.Unit.BaseUnit, 2, Nothing)

        'Initial Pressure
        UnitsHelper.FeedUnitsToComboBox(UcCoolInitialPressure.ComboBox1, Units.Pressure.Unit.Baseunit, 4, Nothing)
        'Discharge Pressure
        UnitsHelper.FeedUnitsToComboBox(UcCoolDischargePressure.ComboBox1, Units.Pressure.Unit.Baseunit, 4, Nothing)
        'Pressure Drop In Intercooler
        UnitsHelper.FeedUnitsToComboBox(UcCoolPressureDropInIntercooler.ComboBox1, Units.PressureDrop.Unit.Baseunit, 0, Nothing)
        'Pressure Drop In Inletfilter
        UnitsHelper.FeedUnitsToComboBox(UcCoolPressureDropInletFilter.ComboBox1, Units.PressureDrop.Unit.Baseunit, 0, Nothing)

        'Compressor Capacity
        UnitsHelper.FeedUnitsToComboBox(UcCoolCompressorCapacity.ComboBox1, Units.VolumeFlowGas.Unit.BaseUnit, 3, Nothing)

        'Air mollar weight
        UnitsHelper.FeedUnitsToComboBox(UcCoolMolarWeight.ComboBox1, Units.MolecularWeight.Unit.BaseUnit, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Empties every input and KPI box and clears every selection; it is called when the shown case
    ''' has no equipment.
    ''' </summary>
    Public Sub InitializeControls() _


        Dim t As String = ""

        ' The flag stays True for the whole reset and is set back to False at its end.
        mboolIsDisplayingInBase = True

        'BASE : Données d'entrée
        cboBaseCompressorType.SelectedIndex = -1
        ' The stage count is reset to 1, not left blank.
        cboBaseNbStages.Value = 1
        rbBaseAir.Checked = False
        rbBaseOtherGas.Checked = False
        tbBaseMolecularWeight.Text = t
        tbBaseSpecificHeatRatio.Text = t
        ' SelectedIndex -1 leaves the combo with no item selected.
        cboBaseCalculationMethod.SelectedIndex = -1

        'Usage du compresseur
        tbBaseCompressorCapacity.Text = t

        'Efficacite des moteurs
        tbBaseMotorSize.Text = t
        tbBaseMotorEfficiency.Text = t

        'Fonctionnement
        cboBaseModulationStrategy.SelectedIndex = -1
        tbBasePolytropicEfficiency.Text = t
        tbBaseOperatingHours.Text = t
        tbBaseAmbiantAirTemperature.Text = t
        tbBaseInitialPressure.Text = t
        tbBaseDischargePressure.Text = t
        tbBasePercentageTimeStop.Text = t

        'Temperature de sortie des refroidisseurs
        tbBaseCompressorDischargeTemperature.Text = t

        'Charge moyenne
        tbBaseAverageLoad.Text = t

        'Fuites d'air
        tbBaseAverageAirLeakPerc.Text = t

        'Perte de charge du refroidisseur et des filtres
        tbBasePressureDropInIntercooler.Text = t
        tbBasePressureDropInletFilter.Text = t

        'Temperature de sortie des refroidisseurs
        tbBaseTemperatureAfterIntercoolers.Text = t
        tbBaseTemperatureAfterAftercooler.Text = t

        'Pertes mecaniques
        tbBaseMechanicalLosses.Text = t
        tbBaseOilReturnTemperature.Text = t

        'Compressibility factor
        tbBaseCompressibilityFactor.Text = t

        'Comparatif KPI
        tbProposedUnregulatedGasUsage.Text = t
        ' The proposed KPI boxes and the based-on-base check box are cleared in the same pass as
        ' the base inputs.
        tbProposedUnregulatedGasUsageReduction.Text = t
        tbProposedRegulatedGasUsageReduction.Text = t
        tbProposedAirLeakReduction.Text = t
        cbProposedBasedOnBaseCase.Checked = False

        mboolIsDisplayingInBase = False
    End Sub

    ''' <summary>
    ''' Rebuilds the type, modulation strategy and calculation method lists from enum values; the
    ''' insertion order fixes each value's index, so Reciprocating is index 2 and OnOff is index 1.
    ''' </summary>
    Private Sub Init()

        cboBaseCompressorType.Items.Clear()
        cboBaseCompressorType.Items.Add(CompressorTypeToString(Parser.CompressorType.ScrewOilFree))
        cboBaseCompressorType.Items.Add(CompressorTypeToString(Parser.CompressorType.ScrewOilInjected))
        cboBaseCompressorType.Items.Add(CompressorTypeToString(Parser.CompressorType.Reciprocating))
        cboBaseCompressorType.Items.Add(CompressorTypeToString(Parser.CompressorType.Centrifugal))
        ' Called after the items are added, so the width fits the translated texts.
        AdjustDropDownWidth(cboBaseCompressorType)

        cboBaseModulationStrategy.Items.Clear()
        cboBaseModulationStrategy.Items.Add(ModulationStrategyToString(Parser.ModulationStrategy.LoadUnload))
        cboBaseModulationStrategy.Items.Add(ModulationStrategyToString(Parser.ModulationStrategy.OnOff))
        AdjustDropDownWidth(cboBaseModulationStrategy)

        cboBaseCalculationMethod.Items.Clear()
        cboBaseCalculationMethod.Items.Add(CalculationMethodToString(Parser.CalculationMethod.EstimationBasedOnMotorSize))
        cboBaseCalculationMethod.Items.Add(CalculationMethodToString(Parser.CalculationMethod.BasedOnCompressorCapacity))
        AdjustDropDownWidth(cboBaseCalculationMethod)

        ' A context menu with a single copy item named cmdCopy, whose click goes to MenuItem_Copy;
        ' each call to Init adds another handler to the new menu.
        Dim myCm As New ContextMenuStrip
        myCm.Items.Add(ResourcesUtil.GetString(STR_COPY))
        myCm.Items(0).Name = "cmdCopy"

        Me.ContextMenuStrip = myCm
        AddHandler myCm.Items(0).Click, AddressOf Me.MenuItem_Copy

    End Sub

    ''' <summary>
    ''' Reloads the base compressor from the base model by the form's Name, validates it, then
    ''' redraws the form and the owning compressor form.
    ''' </summary>
    Public Sub RefreshBaseEquipment()

        ' Layout stays suspended until ResumeLayout, so the control updates below are applied
        ' together.
        Me.SuspendLayout()

        Dim equipName As String = Me.Name
        ' The lookup key is the form's Name, which the constructor sets from the equipment name.
        Dim equip As BaseEquipment = mobjModelBase.GetEquipment(equipName)

        ' Handles only transitions: equipment that appears enables the controls, and equipment
        ' that disappears blanks and disables them; otherwise the status is left as it is.
        If mobjBaseEquip Is Nothing And Not equip Is Nothing Then
            SetControlsEnableStatus(True)
        ElseIf Not mobjBaseEquip Is Nothing And equip Is Nothing Then
            InitializeControls()
            SetControlsEnableStatus(False)
        End If

        If Not equip Is Nothing Then
            ' Replaces the constructor's compressor with one built from the model's current
            ' equipment; if the lookup finds nothing, the previous compressor is kept.
            mobjBaseEquip = New Compression.Compressor(equip)
        End If

        'Intervertir le formulaire de refresh et de mise a jour pour que le refresh contienne le refreshErrorLog qui doit se passer en premier
        If Not mobjBaseEquip Is Nothing Then
            ' Validates through the base model's room under the base-case label; the result is a
            ' stack of validation items.
            Dim validationItemSmall As Stack(Of ValidationItem) = mobjModelBase.Room.ValidateEquipment(mobjBaseEquip.Name, ResourcesUtil.GetString(STR_BASE_SMALL), Nothing)
            If showBase Then
                ' Textboxes are marked invalid only while the base case is shown, but the
                ' controller's error log always receives the base errors.
                UpdateInvalidTextbox(validationItemSmall, False)
            End If
            ' Needs a non-null controller whenever base equipment exists.
            mobjCompressionController.AddErrorLog(validationItemSmall)

            If Not (mobjProposedEquip Is Nothing) AndAlso mobjProposedEquip.IsCalculBasedOnBaseCase Then
            End If

        End If

        ' Runs after validation, so the redraw and the control status reflect the updated
        ' compressor and error log.
        RefreshForm()
        RefreshResults()
        UpdateControlsStatus()

        ' Layout resumes before the owning compressor form is asked to refresh its base equipment.
        Me.ResumeLayout()

        'marche seulement si le equip est en mode editing
        mobjFormCompressor.RefreshBaseEquipment()
    End Sub

End Class
