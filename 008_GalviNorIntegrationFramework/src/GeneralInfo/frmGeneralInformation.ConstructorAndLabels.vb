' Builds and localizes the plant general-information dialog, which edits a cloned copy of the
' controller's GeneralInformations on a project tab and an energy-source tab. The constructor
' connects the custom-fuel update event and applies the colour theme. It then takes the clone and
' fills labels, help keywords and unit combos before choosing the starting tab. UpdateFormLabels
' and UpdateHelpInfo pull captions, accessible names and help keywords from the language
' resources, so calling them again re-labels the open form. RefreshForm reloads the premade and
' custom fuel lists, and marks only the custom pass as loading.
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.Control
Imports GalviNor.Units



Namespace GeneralInfo
Partial Public Class frmGeneralInformation
    Inherits System.Windows.Forms.Form
    Implements IHelpForm
    Implements IMultiLangualForm

    '  ***************************************************************
    '  *
    '  *  Region for properties
    '  *
    '  ***************************************************************

#Region " Properties "

    ''' <summary>
    ''' Exposes the working copy the form edits, which the constructor takes as a clone of the
    ''' controller's object. Assigning a value replaces only this field, not the controller's
    ''' object.
    ''' </summary>
    Public Property GeneralInformations As GeneralInformations
        Get
            Return mobjGeneralInformations
        End Get
        Set(ByVal value As GeneralInformations)
            mobjGeneralInformations = value
        End Set
    End Property

#End Region

    '  *************************************************************************
    ' *
    ' *  Methods for Frame
    ' *
    '  *************************************************************************

#Region "Custom Control"

#End Region

    ''' <summary>
    ''' TabIndex is an Integer, so its default of Nothing becomes 0 and the form opens on the first
    ''' tab. A value equal to or beyond the page count is ignored, and the designer's selection
    ''' stays.
    ''' </summary>
    Public Sub New(
            ByVal Controller As Framework.BaseFramework.BaseMainController,
            Optional ByVal TabIndex As Integer = Nothing,
            Optional ByVal ColorTheme As Util.Form.ColorThemeType = Util.Form.ColorThemeType.VB2005Theme)
        MyBase.New()
        ' Runs before InitializeComponent, so the shared default behaviour is applied to the bare
        ' form before the designer adds its controls.
        Util.Form.DefaultBehavior.DefaultBehavior.InitializeForm(Me)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The handler is attached before the controller and data are set, so CustomFuel_Updated is
        ' connected before any fuel data is loaded into the form.
        AddHandler CustomFuelUpdated, AddressOf CustomFuel_Updated
        ChangeRender(ColorTheme)
        ' Add any initialization after the InitializeComponent() call.
        mobjController = Controller
        ' Edits go to the object Clone returns instead of the controller's own instance.
        mobjGeneralInformations = mobjController.GeneralInformations.Clone() 'clone the source object
        marrCustomControls = New List(Of CustomControls)

        ' These calls come after InitializeComponent because they write into controls and the help
        ' provider that the designer creates.
        UpdateFormLabels()
        UpdateHelpInfo()
        InitializeComboUnits()
        InitializeWaterUnits()
        If TabIndex < TabControl1.TabPages.Count Then
            TabControl1.SelectedIndex = TabIndex
        End If

        Util.UtilModule.AdjustDropDownWidth(cboLocation)

    End Sub

#Region "View.Ifom"

    ''' <summary>
    ''' Both tab captions are set by index, so the tab control must have at least two pages. The
    ''' fuel check boxes show the names as stored on Fuels, while the electricity label passes its
    ''' name through GetString.
    ''' </summary>
    Private Sub UpdateFormLabels() Implements IMultiLangualForm.UpdateFormLabels
        ' Set title
        Me.Text = GetString(STR_PLANT_INFORMATION)
        TabControl1.TabPages(0).Text = GetString(STR_PROJECT_INFORMATION)
        TabControl1.TabPages(1).Text = GetString(STR_ENERGY_SOURCE)

        lblXProjectName.Text = GetString(STR_PROJECT_NAME)
        lblXPreparedBy.Text = GetString(STR_PREPARED_BY)
        lblXPreparedFor.Text = GetString(STR_PREPARED_FOR)

        lblXLocation.Text = GetString(STR_PLANT_LOCATION)
        lblXIndustrialSector.Text = GetString(STR_INDUSTRIAL_SECTOR)
        lblXMainActivity.Text = GetString(STR_MAIN_ACTIVITY)

        FuelGroup.Text = GetString(STR_ENERGY_SOURCE)
        lblXCostPerUnit.Text = GetString(STR_COST)
        lblXUnit.Text = GetString(STR_UNIT)
        lblXHHV.Text = GetString(STR_LBL_HIGHER_HEATING_VALUE)
        lblXLHV.Text = GetString(STR_LBL_LOWER_HEATING_VALUE)

        lblXEnergyCost.Text = GetString(STR_ENERGY_COST)

        Label3.Text = GetString(Fuels.Electricity.Name)
        chkNaturalGasCost.Text = Fuels.NaturalGas.Name
        chkOil2Cost.Text = Fuels.Oil2.Name
        chkOil2LowSulphurCost.Text = Fuels.Oil2LowSulphur.Name
        chkOil6Cost.Text = Fuels.Oil6.Name
        chkOil6LowSulphurCost.Text = Fuels.Oil6LowSulphur.Name
        lblXUserDefinedFuels.Text = GetString(STR_USER_DEFINED_FUEL)
        ' The fuel combo's default entry uses the localized new-fuel text, so it follows the
        ' language like the other captions.
        UcCoolComboboxFuel.DefaultValue = GetString(STR_NEW_FUEL)
        cmdOK.Text = GetString(STR_OK)

        'add accessibleName
        Me.AccessibleName = GetString(STR_PLANT_INFORMATION)
        TabControl1.TabPages(0).AccessibleName = GetString(STR_PROJECT_INFORMATION)
        TabControl1.TabPages(1).AccessibleName = GetString(STR_ENERGY_SOURCE)

        lblXProjectName.AccessibleName = GetString(STR_PROJECT_NAME)
        lblXPreparedBy.AccessibleName = GetString(STR_PREPARED_BY)
        lblXPreparedFor.AccessibleName = GetString(STR_PREPARED_FOR)

        lblXLocation.AccessibleName = GetString(STR_PLANT_LOCATION)
        lblXIndustrialSector.AccessibleName = GetString(STR_INDUSTRIAL_SECTOR)
        lblXMainActivity.AccessibleName = GetString(STR_MAIN_ACTIVITY)

        FuelGroup.AccessibleName = GetString(STR_ENERGY_SOURCE)
        lblXCostPerUnit.AccessibleName = GetString(STR_COST)
        lblXUnit.AccessibleName = GetString(STR_UNIT)
        lblXHHV.AccessibleName = GetString(STR_LBL_HIGHER_HEATING_VALUE)
        lblXLHV.AccessibleName = GetString(STR_LBL_LOWER_HEATING_VALUE)

        lblXEnergyCost.AccessibleName = GetString(STR_ENERGY_COST)

        Label3.AccessibleName = Fuels.Electricity.Name
        chkNaturalGasCost.AccessibleName = Fuels.NaturalGas.Name
        chkOil2Cost.AccessibleName = Fuels.Oil2.Name
        chkOil2LowSulphurCost.AccessibleName = Fuels.Oil2LowSulphur.Name
        chkOil6Cost.AccessibleName = Fuels.Oil6.Name
        chkOil6LowSulphurCost.AccessibleName = Fuels.Oil6LowSulphur.Name
        lblXUserDefinedFuels.AccessibleName = GetString(STR_USER_DEFINED_FUEL)
        cmdOK.AccessibleName = GetString(STR_OK)
    End Sub

    ''' <summary>
    ''' Each project-information input gets a Topic navigator with its own keyword. Help for a
    ''' focused control then opens that topic in the help file named by STR_HELP_FILE.
    ''' </summary>
    Private Sub UpdateHelpInfo() Implements IHelpForm.UpdateHelpInfo
        HelpProvider1.HelpNamespace = GetString(BaseFramework.STR_HELP_FILE)

        '#Data Information Tab Page
        HelpProvider1.SetHelpNavigator(txtProjectName, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(txtProjectName, GetString(STR_HELP_PROJECT_NAME))

        HelpProvider1.SetHelpNavigator(txtPreparedFor, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(txtPreparedFor, GetString(STR_HELP_PREPARED_FOR))

        HelpProvider1.SetHelpNavigator(txtPreparedBy, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(txtPreparedBy, GetString(STR_HELP_PREPARED_BY))

        HelpProvider1.SetHelpNavigator(cboLocation, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(cboLocation, GetString(STR_HELP_LOCATION))

        HelpProvider1.SetHelpNavigator(txtIndustrialSector, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(txtIndustrialSector, GetString(STR_HELP_INDUSTRIAL_SECTOR))

        HelpProvider1.SetHelpNavigator(txtMainActivity, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(txtMainActivity, GetString(STR_HELP_MAIN_ACTIVITY))
    End Sub

    ''' <summary>
    ''' Premade fuels refresh with mboolIsLoading left unchanged. The flag is True only while custom
    ''' fuels are rebuilt, so code that checks it can treat that pass as loading.
    ''' </summary>
    Private Sub RefreshForm() Implements IForm.RefreshForm
        RefreshPremadeFuels()
        mboolIsLoading = True
        RefreshCustomFuels()
        mboolIsLoading = False
    End Sub

#End Region

    '  *************************************************************************
    ' *
    ' *  Events
    ' *
    '  *************************************************************************

#Region "Events"

#End Region

End Class

End Namespace
