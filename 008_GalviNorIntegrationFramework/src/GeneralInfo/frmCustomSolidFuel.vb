' Edits one solid fuel in a dialog: the user enters its composition (carbon, hydrogen, oxygen,
' nitrogen, sulphur, ash) on either a dry or a wet basis, plus water, density, cost and name, and
' can override the heating values and CO2 ratio. The edited object lives in _Fuel. The Load
' handler fills the combos and attaches handlers, then RefreshProperties writes _Fuel into the
' controls and ValidateFuel parses the controls back into _Fuel. ValidateTotal checks that the
' composition sums to 100 within half a point and enables OK. The shared mboolIsLoading flag stops
' the form's own text and selection writes from re-entering these handlers.
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Util

Namespace GeneralInfo
''' <summary>
''' CustomFuel exposes the edited fuel; once OK has set DialogResult it holds whatever ValidateFuel
''' last parsed from the controls, which may be a new object if a model fuel was picked.
''' </summary>
Public Class frmCustomSolidFuel
#Region " LANGUAGE STRINGS "

    ''' <summary>
    ''' Each constant is a key passed to ResourcesUtil.GetString in UpdateLabels; the numbers are
    ''' table keys, not display values.
    ''' </summary>
    Private Const STR_WATER As Integer = 934
    Private Const STR_OK As Integer = 3604
    Private Const STR_CANCEL As Integer = 3605
    Private Const STR_MODEL_FUEL As Integer = 6101
    Private Const STR_NAME As Integer = 6102
    Private Const STR_PROPERTIES As Integer = 6104
    Private Const STR_TOTAL As Integer = 6128
    Private Const STR_DENSITY As Integer = 6129
    Private Const STR_USER_DEFINED As Integer = 6130
    Private Const STR_HIGHER_HEATING_VALUE As Integer = 6131
    Private Const STR_LOWER_HEATING_VALUE As Integer = 6132
    Private Const STR_CARBON_EMISSION As Integer = 6133
    Private Const STR_CATEGORY As Integer = 6148
    Private Const STR_LIQUID_OR_SOLID_FUEL_EDITOR As Integer = 6300

    'Fuel Properties
    Private Const STR_COST As Integer = 6301
    Private Const STR_ULTIMATE_ANALYSIS_BY_WEIGHT As Integer = 6302
    Private Const STR_CARBON As Integer = 6303
    Private Const STR_HYDROGEN As Integer = 6304
    Private Const STR_OXYGEN As Integer = 6305
    Private Const STR_NITROGEN As Integer = 6306
    Private Const STR_SULFUR As Integer = 6307
    Private Const STR_ASH As Integer = 6308
#End Region
#Region " DATA MEMBERS "

    ''' <summary>
    ''' The fuel being edited. It is set by the constructor or the CustomFuel setter, replaced by a
    ''' new SolidFuel when a model fuel is picked, and replaced by a blank SolidFuel in
    ''' ClearAllValues. Only RefreshProperties and InitializeComboPrototypes test it for Nothing
    ''' before using it.
    ''' </summary>
    Protected _Fuel As ISolidFuel = Nothing
    Protected currentIndex As Integer = -1
    ''' <summary>
    ''' Reset to True at the start of each ValidateFuel pass and cleared by any failed parse or
    ''' out-of-range total during that pass; CalculateDryValues can clear it too. It decides whether
    ''' the wet boxes are rewritten after a dry entry.
    ''' </summary>
    Protected mboolIsValid As Boolean = True
    ''' <summary>
    ''' Re-entrancy guard. While True, FuelChanged, the radio, category, prototype and unit handlers
    ''' all return at once, so text and selection changes made by code do not start another
    ''' validation. UpdateWetValues works the other way round and only writes while it is True.
    ''' </summary>
    Protected mboolIsLoading As Boolean = False

    ''' <summary>
    ''' The two limits bound the composition totals, not heating values. A sum is rejected only when
    ''' strictly outside them, so 99.5 and 100.5 pass while 99.4 and 100.6 turn the total label red.
    ''' </summary>
    Private Const HHV_UPPER_LIMIT As Decimal = 100.5D
    Private Const HHV_LOWER_LIMIT As Decimal = 99.5D
#End Region
#Region " Properties "

    Public Property CustomFuel() As SolidFuel
        Get
            ' CType throws InvalidCastException if _Fuel holds an ISolidFuel that is not a
            ' SolidFuel.
            Return CType(_Fuel, SolidFuel)
        End Get
        Set(ByVal value As SolidFuel)
            ' Assigning a fuel here does not touch the controls; they show it only after
            ' RefreshProperties runs, which the Load handler does.
            _Fuel = value
        End Set
    End Property
#End Region
#Region " Constructor "

    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New(ByVal CustomFuelTypes As ISolidFuel,
                   Optional ByVal ColorTheme As Form.ColorThemeType = Form.ColorThemeType.Standard)

        ' This call is required by the Windows Form Designer.
        Call Form.DefaultBehavior.DefaultBehavior.InitializeForm(Me)

        InitializeComponent()
        ' ValidateFuel writes into this same object, until a model-fuel pick or ClearAllValues
        ' swaps in a new instance.
        _Fuel = CustomFuelTypes

        ' Set Labels
        UpdateLabels()
        ' The colour theme is applied after the labels are filled, while still in the constructor
        ' and before the Load handler runs.
        ChangeRender(ColorTheme)
    End Sub
#End Region
#Region " Helper Methods "

    Private Sub UpdateLabels()
        ' Fills every caption and AccessibleName from the resource table. It runs once, from the
        ' constructor, so the texts follow the language active when the form is built.
        Me.Text = ResourcesUtil.GetString(STR_LIQUID_OR_SOLID_FUEL_EDITOR)
        lblPrototype.Text = ResourcesUtil.GetString(STR_MODEL_FUEL)
        lblXName.Text = ResourcesUtil.GetString(STR_NAME)
        lblXCost.Text = ResourcesUtil.GetString(STR_COST)
        lblXDensity.Text = ResourcesUtil.GetString(STR_DENSITY)
        lblXCategory.Text = ResourcesUtil.GetString(STR_CATEGORY)

        GroupBox1.Text = ResourcesUtil.GetString(STR_ULTIMATE_ANALYSIS_BY_WEIGHT)
        lblXCarbon.Text = ResourcesUtil.GetString(STR_CARBON)
        lblXHydrogen.Text = ResourcesUtil.GetString(STR_HYDROGEN)
        lblXOxygen.Text = ResourcesUtil.GetString(STR_OXYGEN)
        lblXNitrogen.Text = ResourcesUtil.GetString(STR_NITROGEN)
        lblXSulphur.Text = ResourcesUtil.GetString(STR_SULFUR)
        lblXAsh.Text = ResourcesUtil.GetString(STR_ASH)
        lblXWater.Text = ResourcesUtil.GetString(STR_WATER)
        lblXTotal.Text = ResourcesUtil.GetString(STR_TOTAL)

        GroupBox2.Text = ResourcesUtil.GetString(STR_PROPERTIES)
        lblXFuelHHV.Text = ResourcesUtil.GetString(STR_HIGHER_HEATING_VALUE)
        lblXFuelLHV.Text = ResourcesUtil.GetString(STR_LOWER_HEATING_VALUE)

        cmdOK.Text = ResourcesUtil.GetString(STR_OK)
        cmdCancel.Text = ResourcesUtil.GetString(STR_CANCEL)

        CheckBoxHHVCustomValue.Text = ResourcesUtil.GetString(STR_USER_DEFINED)
        CheckBoxLHVCustomValue.Text = ResourcesUtil.GetString(STR_USER_DEFINED)
        chkCO2CustomValue.Text = ResourcesUtil.GetString(STR_USER_DEFINED)
        lblXCarbonEmission.Text = ResourcesUtil.GetString(STR_CARBON_EMISSION)

        Me.AccessibleName = ResourcesUtil.GetString(STR_LIQUID_OR_SOLID_FUEL_EDITOR)
        cboPrototype.AccessibleName = ResourcesUtil.GetString(STR_MODEL_FUEL)
        txtName.AccessibleName = ResourcesUtil.GetString(STR_NAME)
        txtCost.AccessibleName = ResourcesUtil.GetString(STR_COST)

        txtDryCarbon.AccessibleName = ResourcesUtil.GetString(STR_CARBON)
        txtDryHydrogen.AccessibleName = ResourcesUtil.GetString(STR_HYDROGEN)
        txtDryOxygen.AccessibleName = ResourcesUtil.GetString(STR_OXYGEN)
        txtDryNitrogen.AccessibleName = ResourcesUtil.GetString(STR_NITROGEN)
        txtDrySulphur.AccessibleName = ResourcesUtil.GetString(STR_SULFUR)
        txtDryAsh.AccessibleName = ResourcesUtil.GetString(STR_ASH)
        txtWater.AccessibleName = ResourcesUtil.GetString(STR_WATER)
        txtDensity.AccessibleName = ResourcesUtil.GetString(STR_DENSITY)
        txtHHV.AccessibleName = ResourcesUtil.GetString(STR_HIGHER_HEATING_VALUE)
        txtLHV.AccessibleName = ResourcesUtil.GetString(STR_LOWER_HEATING_VALUE)
        txtCO2.AccessibleName = ResourcesUtil.GetString(STR_CARBON_EMISSION)

        CheckBoxHHVCustomValue.AccessibleName = ResourcesUtil.GetString(STR_USER_DEFINED)
        CheckBoxLHVCustomValue.AccessibleName = ResourcesUtil.GetString(STR_USER_DEFINED)
        chkCO2CustomValue.AccessibleName = ResourcesUtil.GetString(STR_USER_DEFINED)

        cmdOK.AccessibleName = ResourcesUtil.GetString(STR_OK)
        cmdCancel.AccessibleName = ResourcesUtil.GetString(STR_CANCEL)
    End Sub

    ''' <summary>
    ''' Determines which type of textbox the sender came from.
    ''' </summary>
    ''' <param name="sender">The control which invoked this call.</param>
    ''' <returns>Wet if the entered value was for wet, Dry if the entered value was for dry
    ''' or None if the sender was not from the wet or the dry list</returns>
    Private Function IsSenderWetOrDry(ByVal sender As Object) As WetDryOrNone
        ' Validate the input
        If (sender Is Nothing) Then
            ' A Nothing sender, as when RefreshProperties is called with no control, counts as
            ' neither basis, so every box is refreshed.
            Return WetDryOrNone.None
        End If

        ' Compare the sender
        If (sender Is txtDryAsh) Then
            Return WetDryOrNone.Dry
        ElseIf sender Is txtDryCarbon Then
            Return WetDryOrNone.Dry
        ElseIf sender Is txtDryHydrogen Then
            Return WetDryOrNone.Dry
        ElseIf sender Is txtDryOxygen Then
            Return WetDryOrNone.Dry
        ElseIf sender Is txtDryNitrogen Then
            Return WetDryOrNone.Dry
        ElseIf sender Is txtDrySulphur Then
            Return WetDryOrNone.Dry

        ElseIf sender Is txtWetAsh Then
            Return WetDryOrNone.Wet
        ElseIf sender Is txtWetCarbon Then
            Return WetDryOrNone.Wet
        ElseIf sender Is txtWetHydrogen Then
            Return WetDryOrNone.Wet
        ElseIf sender Is txtWetOxygen Then
            Return WetDryOrNone.Wet
        ElseIf sender Is txtWetNitrogen Then
            Return WetDryOrNone.Wet
        ElseIf sender Is txtWetSulphur Then
            Return WetDryOrNone.Wet

        Else
            Return WetDryOrNone.None
        End If
    End Function

    ''' <summary>
    ''' Refreshes all the properties for the fuel
    ''' </summary>
    Private Sub RefreshProperties(ByVal sender As Object, ByVal e As EventArgs)
        ' Returns before touching mboolIsLoading when there is no fuel. Otherwise the flag stays
        ' True until the last line, so the many Text, SelectedItem and Checked writes below do not
        ' fire FuelChanged or the combo handlers.
        If (_Fuel Is Nothing) Then Exit Sub
        mboolIsLoading = True

        'Retrieve current unit and check if it is valid
        Dim lSel As Units.Co2Ratio.Co2RatioUnit
        Dim lHHVunit As Units.LatentHeat.Unit
        Dim lLHVunit As Units.LatentHeat.Unit
        Dim lCurrencyUnit As Units.EnergyCost.EnergyUnit

        ' The CO2 combo holds unit symbols as strings and is mapped through SymbolToUnit, whereas
        ' the HHV and LHV combos hold unit objects that are cast directly. An unknown symbol falls
        ' back to kg per kg.
        lSel = Units.Co2Ratio.SymbolToUnit(CStr(cboCO2Unit.ComboBox1.SelectedItem))

        If (lSel Is Nothing) Then
            lSel = Units.Co2Ratio.Co2RatioUnit.KilogramPerKilogram
        End If

        ' CType gives Nothing when nothing is selected, so the base unit is used; an item of
        ' another type would throw.
        lHHVunit = CType(cboHHVUnit.ComboBox1.SelectedItem, Units.LatentHeat.Unit)
        If (lHHVunit Is Nothing) Then lHHVunit = Units.LatentHeat.Unit.BaseUnit
        lLHVunit = CType(cboLHVUnit.ComboBox1.SelectedItem, Units.LatentHeat.Unit)
        If (lLHVunit Is Nothing) Then lLHVunit = Units.LatentHeat.Unit.BaseUnit
        ' The currency unit comes from the symbol stored with the fuel's cost, not from the combo;
        ' the combo is then set to match it further down.
        lCurrencyUnit = Units.EnergyCost.SymbolToUnit(_Fuel.Cost.CurrentUnitSymbol)
        If (lCurrencyUnit Is Nothing) Then lCurrencyUnit = Units.EnergyCost.GetBaseUnit

        Dim lProperty As FuelProperties
        lProperty = _Fuel.Properties
        lProperty.CleanUpInvalidValues()
        Dim lWetTotal As Decimal
        Dim lWater As Decimal
        Dim lUnit As Units.Density.Unit
        Dim lEmission As Units.Co2Ratio
        Dim lIsValid As Boolean

        ' An empty PrototypeID means no model fuel. Setting SelectedItem here raises the prototype
        ' and category selection events, but their handlers return because mboolIsLoading is True.
        If (_Fuel.PrototypeID.Equals(Guid.Empty)) Then

            cboPrototype.SelectedItem = ResourcesUtil.GetString(NONE_CAPTION)

        Else
            Dim lPrototype As ISolidFuel
            lPrototype = Nothing

            ' If the ID is not a known prototype, the none entry is selected and the category
            ' combo is left as it was.
            If (SolidFuel.ContainsKey(_Fuel.PrototypeID)) Then
                lPrototype = CType(SolidFuel.GetPrototype(_Fuel.PrototypeID), ISolidFuel)
            End If

            If (lPrototype IsNot Nothing) Then
                cboPrototype.SelectedItem = lPrototype.Name
                cboCategory.SelectedItem = lPrototype.Category
            Else ' If it doesn't exist, then select the default entry
                cboPrototype.SelectedItem = ResourcesUtil.GetString(NONE_CAPTION)
            End If
        End If

        ' The stored properties are treated as wet-basis percentages: they go straight into the
        ' wet boxes, and each dry box is derived through ConvertWetToDry with this wet total and
        ' the water content.
        lWetTotal = lProperty.TotalWet()
        lWater = lProperty.Water

        ' Enabled the values that are associated with SEC or HUMIDE
        If (_Fuel.IsDryBase) Then
            ' Update SEC
            txtDryCarbon.Enabled = True
            txtDryHydrogen.Enabled = True
            txtDryOxygen.Enabled = True
            txtDryNitrogen.Enabled = True
            txtDrySulphur.Enabled = True
            txtDryAsh.Enabled = True

            ' Update HUMIDE
            RadioSec.Checked = True
            RadioHumide.Checked = False

            ' This is important for refreshing purposes; if simply loading fuel, or if this particular fuel box is being modified.
            If (IsSenderWetOrDry(sender) <> WetDryOrNone.Dry And Not sender Is txtWater) Then
                ' Carbon
                txtDryCarbon.Text = FormatNumber(FuelProperties.ConvertWetToDry(lProperty.Carbon, lWetTotal, lWater), 2)

                ' Hydrogen
                txtDryHydrogen.Text = FormatNumber(FuelProperties.ConvertWetToDry(lProperty.Hydrogen, lWetTotal, lWater), 2)

                ' Oxygen
                txtDryOxygen.Text = FormatNumber(FuelProperties.ConvertWetToDry(lProperty.Oxygen, lWetTotal, lWater), 2)

                ' Nitrogen
                txtDryNitrogen.Text = FormatNumber(FuelProperties.ConvertWetToDry(lProperty.Nitrogen, lWetTotal, lWater), 2)

                ' Sulphur
                txtDrySulphur.Text = FormatNumber(FuelProperties.ConvertWetToDry(lProperty.Sulphur, lWetTotal, lWater), 2)

                ' Ash
                txtDryAsh.Text = FormatNumber(FuelProperties.ConvertWetToDry(lProperty.Ash, lWetTotal, lWater), 2)
            End If

            ' Wet values are always derived here unless a wet box sent the call. This includes a
            ' txtWater edit, so the wet boxes follow the new water content.
            If (IsSenderWetOrDry(sender) <> WetDryOrNone.Wet) Then
                ' This is important for refreshing purposes; if simply loading fuel, or if this particular fuel box is being modified.

                ' Carbon
                txtWetCarbon.Text = FormatNumber(lProperty.Carbon, 2)

                ' Hydrogen
                txtWetHydrogen.Text = FormatNumber(lProperty.Hydrogen, 2)

                ' Oxygen
                txtWetOxygen.Text = FormatNumber(lProperty.Oxygen, 2)

                ' Nitrogen
                txtWetNitrogen.Text = FormatNumber(lProperty.Nitrogen, 2)

                ' Sulphur
                txtWetSulphur.Text = FormatNumber(lProperty.Sulphur, 2)

                ' Ash
                txtWetAsh.Text = FormatNumber(lProperty.Ash, 2)
            End If

            ' Water
            If (sender IsNot txtWater) Then
                ' Skipped when water itself is being edited, for the same reason as the
                ' composition boxes.
                txtWater.Text = FormatNumber(lProperty.Water, 2)
            End If

            ' Disable the wet values
            txtWetCarbon.Enabled = False
            txtWetHydrogen.Enabled = False
            txtWetOxygen.Enabled = False
            txtWetNitrogen.Enabled = False
            txtWetSulphur.Enabled = False
            txtWetAsh.Enabled = False

        Else
            ' Update HUMIDE
            txtWetCarbon.Enabled = True
            txtWetHydrogen.Enabled = True
            txtWetOxygen.Enabled = True
            txtWetNitrogen.Enabled = True
            txtWetSulphur.Enabled = True
            txtWetAsh.Enabled = True

            ' Update SEC
            RadioSec.Checked = False
            RadioHumide.Checked = True

            ' This is important for refreshing purposes; if simply loading fuel, or if this particular fuel box is being modified.
            If (IsSenderWetOrDry(sender) <> WetDryOrNone.Wet And Not sender Is txtWater) Then
                ' Carbon
                txtWetCarbon.Text = FormatNumber(lProperty.Carbon, 2)

                ' Hydrogen
                txtWetHydrogen.Text = FormatNumber(lProperty.Hydrogen, 2)

                ' Oxygen
                txtWetOxygen.Text = FormatNumber(lProperty.Oxygen, 2)

                ' Nitrogen
                txtWetNitrogen.Text = FormatNumber(lProperty.Nitrogen, 2)

                ' Sulphur
                txtWetSulphur.Text = FormatNumber(lProperty.Sulphur, 2)

                ' Ash
                txtWetAsh.Text = FormatNumber(lProperty.Ash, 2)
            End If

            ' Water
            If (sender IsNot txtWater) Then
                txtWater.Text = FormatNumber(lProperty.Water, 2)
            End If

            ' Dry values are refreshed unless a dry box sent the call, which only happens when
            ' ValidateFuel forwards a dry entry here.
            If (IsSenderWetOrDry(sender) <> WetDryOrNone.Dry) Then
                ' This is important for refreshing purposes; if simply loading fuel, or if this particular fuel box is being modified.

                ' Carbon
                txtDryCarbon.Text = FormatNumber(FuelProperties.ConvertWetToDry(lProperty.Carbon, lWetTotal, lWater), 2)

                ' Hydrogen
                txtDryHydrogen.Text = FormatNumber(FuelProperties.ConvertWetToDry(lProperty.Hydrogen, lWetTotal, lWater), 2)

                ' Oxygen
                txtDryOxygen.Text = FormatNumber(FuelProperties.ConvertWetToDry(lProperty.Oxygen, lWetTotal, lWater), 2)

                ' Nitrogen
                txtDryNitrogen.Text = FormatNumber(FuelProperties.ConvertWetToDry(lProperty.Nitrogen, lWetTotal, lWater), 2)

                ' Sulphur
                txtDrySulphur.Text = FormatNumber(FuelProperties.ConvertWetToDry(lProperty.Sulphur, lWetTotal, lWater), 2)

                ' Ash
                txtDryAsh.Text = FormatNumber(FuelProperties.ConvertWetToDry(lProperty.Ash, lWetTotal, lWater), 2)
            End If

            ' Disable the dry values
            txtDryCarbon.Enabled = False
            txtDryHydrogen.Enabled = False
            txtDryOxygen.Enabled = False
            txtDryNitrogen.Enabled = False
            txtDrySulphur.Enabled = False
            txtDryAsh.Enabled = False

        End If

        ' This raises cboCost's SelectedIndexChanged, which returns at once while mboolIsLoading
        ' is True.
        cboCost.ComboBox1.SelectedItem = lCurrencyUnit

        txtName.Text = _Fuel.Name
        txtCost.Text = FormatNumber(_Fuel.Cost.Value(lCurrencyUnit), 2)
        ' The density unit is the one stored with the fuel; an unknown symbol falls back to the
        ' base unit.
        lUnit = CType(Units.UnitUtil.SymbolToUnit(_Fuel.Density.CurrentUnitSymbol, Units.Density.Unit.BaseUnit), Units.Density.Unit)
        ' Values above 1 get the unit's DecimalPrecisionBonus decimals and values of 1 or less get
        ' three more, so a small density such as 0.85 is not shown rounded to 1 or 0.
        If (_Fuel.Density.Value(lUnit) > 1D) Then
            txtDensity.Text = FormatNumber(_Fuel.Density.Value(lUnit), lUnit.DecimalPrecisionBonus)
        Else
            txtDensity.Text = FormatNumber(_Fuel.Density.Value(lUnit), lUnit.DecimalPrecisionBonus + 3)
        End If

        cboDensity.ComboBox1.SelectedItem = lUnit
        ' Both HHV labels show the value calculated from the composition; txtHHV below shows
        ' _Fuel.HHV, which is the user's figure when HasCustomHHV is set.
        lblHHV.Text = FormatNumber(_Fuel.Properties.CalculateHHV.Value(lHHVunit), 0)
        lblHHVCalculated.Text = FormatNumber(_Fuel.Properties.CalculateHHV.Value(lHHVunit), 0)
        lblLHV.Text = FormatNumber(lProperty.CalculateLHV.Value(lLHVunit), 0)
        lblLHVCalculated.Text = FormatNumber(_Fuel.Properties.CalculateLHV.Value(lLHVunit), 0)
        ' Each override box is editable only while its user-defined check box is ticked; setting
        ' Checked here does not raise Click, so FuelChanged is not called.
        txtHHV.Enabled = _Fuel.HasCustomHHV
        CheckBoxHHVCustomValue.Checked = _Fuel.HasCustomHHV
        txtHHV.Text = FormatNumber(_Fuel.HHV.Value(lHHVunit), 0)

        txtLHV.Enabled = _Fuel.HasCustomLHV
        CheckBoxLHVCustomValue.Checked = _Fuel.HasCustomLHV
        txtLHV.Text = FormatNumber(_Fuel.LHV.Value(lLHVunit), 0)

        txtCO2.Enabled = _Fuel.HasCustomCO2
        chkCO2CustomValue.Checked = _Fuel.HasCustomCO2

        ' Conversion coef for kg CO2/kg fuel
        lEmission = _Fuel.Properties.CalculateCO2Ratio(_Fuel.HHV)

        ' Adjust the default value to the current unit selected
        If (_Fuel.HasCustomCO2) Then
            ' A custom CO2 value is shown in the selected unit; otherwise the box shows the ratio
            ' calculated from the composition.
            txtCO2.Text = FormatNumber(_Fuel.CO2.Value(lSel), 2)
        Else
            'calculate the value with the current HHV
            txtCO2.Text = FormatNumber(lEmission.Value(lSel), 2)
        End If

        ' default automatic
        lblCarbonEmission.Text = FormatNumber(lEmission.Value(lSel), 2)

        ' Validate the fuel
        lIsValid = ValidateTotal()

        ' Disable the OK button if the fuel is invalid
        cmdOK.Enabled = lIsValid

        ' Cleared only here, so an exception above would leave every guarded handler disabled.
        mboolIsLoading = False
    End Sub
    ''' <summary>
    ''' Converts Prop in place with ConvertToDry, so callers must pass a copy they no longer need;
    ''' ValidateFuel passes a clone. It writes the dry boxes and the dry total while the caller
    ''' holds mboolIsLoading True. The total is shown to one decimal, so 99.96 displays as 100.0
    ''' while the range test still sees 99.96.
    ''' </summary>
    Private Sub CalculateDryValues(ByVal Prop As FuelProperties)
        Dim lWetTotal As Decimal
        Dim lDryTotal As Decimal

        ' Get the sum wet
        lWetTotal = Prop.TotalWet()

        ' Convert properties to dry
        Prop.ConvertToDry()

        ' Write the values
        txtDryAsh.Text = FormatNumber(Prop.Ash, 2)
        txtDryCarbon.Text = FormatNumber(Prop.Carbon, 2)
        txtDryHydrogen.Text = FormatNumber(Prop.Hydrogen, 2)
        txtDryNitrogen.Text = FormatNumber(Prop.Nitrogen, 2)
        txtDryOxygen.Text = FormatNumber(Prop.Oxygen, 2)
        txtDrySulphur.Text = FormatNumber(Prop.Sulphur, 2)

        ' Get the sum dry
        lDryTotal = Prop.TotalDry()

        ' Write the sum in the label
        lblTotalDry.Text = FormatNumber(lDryTotal, 1)

        ' Change the color
        If (lDryTotal > HHV_UPPER_LIMIT Or lDryTotal < HHV_LOWER_LIMIT) Then
            ' An out-of-range dry sum invalidates the current ValidateFuel pass as well as
            ' colouring the label.
            lblTotalDry.ForeColor = Color.Red
            mboolIsValid = False
        Else
            lblTotalDry.ForeColor = Color.Black
        End If
    End Sub
    Private Sub UpdateWetValues(ByVal Properties As FuelProperties)
        ' Writes only while the caller has set mboolIsLoading, so calling it at any other time
        ' does nothing; ValidateFuel sets the flag around the call.
        If Not mboolIsLoading Then Exit Sub
        ' Carbon
        txtWetCarbon.Text = FormatNumber(Properties.Carbon, 2)

        ' Hydrogen
        txtWetHydrogen.Text = FormatNumber(Properties.Hydrogen, 2)

        ' Oxygen
        txtWetOxygen.Text = FormatNumber(Properties.Oxygen, 2)

        ' Nitrogen
        txtWetNitrogen.Text = FormatNumber(Properties.Nitrogen, 2)

        ' Sulphur
        txtWetSulphur.Text = FormatNumber(Properties.Sulphur, 2)

        ' Ash
        txtWetAsh.Text = FormatNumber(Properties.Ash, 2)
    End Sub
    Private Function DryFormat(ByVal WetValue As Decimal, ByVal DryTotal As Decimal) As String
        ' The zero check avoids dividing a Decimal by zero. Otherwise it returns the share of
        ' DryTotal as a percentage, e.g. 45 of 90 gives "50.00".
        If (DryTotal = 0) Then Return "0.00"
        Return FormatNumber(WetValue / DryTotal * 100, 2)
    End Function

#End Region
#Region " Event Methods "

    Private Sub frmCustomFuels_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The flag is True while the combos are filled, and the handlers are attached only after
        ' that, so filling the combos starts no validation.
        mboolIsLoading = True
        ' set Combobox Unit 
        InitializeComboUnits()
        'combo items for Category
        InitializeComboCategory()
        'combo items for Prototype list
        InitializeComboPrototypes()
        'Add Density unit combo items
        InitializeComboDensityUnit()
        ' Add Event handlers
        AddEventHandlers()
        ' Show Values
        mboolIsLoading = False
        'set category 
        If Not IsNullOrEmptyString(_Fuel.Category) Then
            ' The flag is already False and the handlers are attached, so this selection runs
            ' cboCategory_SelectedValueChanged and rebuilds the model-fuel list for the category.
            ' That handler sets the flag itself, so the prototype handler does not load a fuel.
            cboCategory.SelectedItem = _Fuel.Category
        Else
            ' Resource 6149 is the category caption used when the fuel has none; the same key is
            ' used when deciding whether to rename on a model-fuel pick.
            cboCategory.SelectedItem = ResourcesUtil.GetString(6149)
        End If
        ' The order matters: RefreshProperties writes the fuel into the boxes first, then
        ' ValidateFuel parses them back, recomputes HHV, LHV and cost, and sets the OK button. In
        ' the other order ValidateFuel would parse boxes that are still empty.
        RefreshProperties(sender, e)
        ValidateFuel(sender, e)
    End Sub


    Private Sub InitializeComboUnits()
        Dim lCurrencyUnit As Units.EnergyCost.EnergyUnit
        ' Each unit combo is filled and preselected with the unit symbol stored on the matching
        ' fuel quantity; cost, latent heat and CO2 use different feeding helpers.
        lCurrencyUnit = Units.EnergyCost.SymbolToUnit(_Fuel.Cost.CurrentUnitSymbol)

        Units.EnergyCost.FeedUnitsToComboBox(cboCost.ComboBox1, 1, lCurrencyUnit, True)

        'HHV Unit 
        Dim lHHVOrignalUnit As Units.LatentHeat.Unit
        ' An unrecognised HHV or LHV symbol falls back to the latent-heat base unit.
        lHHVOrignalUnit = CType(Units.UnitUtil.SymbolToUnit(_Fuel.HHV.CurrentUnitSymbol, GalviNor.Units.LatentHeat.Unit.BaseUnit), Units.LatentHeat.Unit)
        UnitsHelper.FeedUnitsToComboBox(cboHHVUnit.ComboBox1, Units.LatentHeat.Unit.BaseUnit, 0, lHHVOrignalUnit)

        'LHV Unit 
        Dim lLHVOrignalUnit As Units.LatentHeat.Unit
        lLHVOrignalUnit = CType(Units.UnitUtil.SymbolToUnit(_Fuel.LHV.CurrentUnitSymbol, Units.LatentHeat.Unit.BaseUnit), Units.LatentHeat.Unit)
        UnitsHelper.FeedUnitsToComboBox(cboLHVUnit.ComboBox1, Units.LatentHeat.Unit.BaseUnit, 0, lLHVOrignalUnit)

        'CO2 Unit
        Dim lCO2OrignalUnit As Units.Co2Ratio.Co2RatioUnit
        lCO2OrignalUnit = Units.Co2Ratio.SymbolToUnit(_Fuel.CO2.CurrentUnitSymbol)

        Units.Co2Ratio.FeedUnitsToComboBox(cboCO2Unit.ComboBox1, 0, lCO2OrignalUnit)
    End Sub

    ''' <summary>
    ''' Method that adds the Fuel Values to the comboBox control.
    ''' </summary>
    ''' <remarks>ComboBox Items are LANG DEPENDENT.</remarks>
    Private Sub InitializeComboPrototypes()
        'Clear Items in the comboBox
        cboPrototype.Items.Clear()

        'Add the default entry
        cboPrototype.Items.Add(ResourcesUtil.GetString(NONE_CAPTION))

        ' Without a fuel every prototype name is listed; with one, only the names returned for its
        ' category.
        If (_Fuel Is Nothing) Then ' No fuel is selected, then all prototypes should be shown
            'Add Prototypes into the comboBox
            For Each lName As String In SolidFuel.GeneratePrototypeNameList()
                cboPrototype.Items.Add(lName)
            Next

            cboPrototype.SelectedItem = ResourcesUtil.GetString(NONE_CAPTION)
        Else ' Fuel is selected, show them
            'Add Prototypes into the comboBox
            For Each lName As String In SolidFuel.GenerateSolidCategoryPrototypeList(_Fuel.Category)
                cboPrototype.Items.Add(lName)
            Next

            If (Not IsNullOrEmptyString(_Fuel.Category)) Then
                ' The prototype combo is preselected with the fuel's category string; the none
                ' entry is used when the category is blank.
                cboPrototype.SelectedItem = _Fuel.Category
            Else
                cboPrototype.SelectedItem = ResourcesUtil.GetString(NONE_CAPTION)
            End If
        End If

        'Adjust the width of the comboBox according to the logest prototype name
        AdjustDropDownWidth(cboPrototype)
    End Sub


    Private Sub InitializeComboDensityUnit()
        ' Nothing is passed as the starting unit, and kg per cubic metre is selected here;
        ' RefreshProperties later switches the combo to the unit stored with the fuel.
        UnitsHelper.FeedUnitsToComboBox(cboDensity.ComboBox1, Units.Density.Unit.BaseUnit, 0, Nothing)
        cboDensity.ComboBox1.SelectedItem = Units.Density.Unit.KiloPerCubicMeter
    End Sub

    ''' <summary>
    ''' Validates if the fuel is OK or not, changes highlight, add changes to the fuel property, and validates the total.
    ''' </summary>
    ''' <param name="sender">The control which invoked this call.</param>
    Private Sub ValidateFuel(ByVal sender As Object, ByVal e As EventArgs)
        ' Runs on nearly every edit. It parses the boxes into a fresh FuelProperties, stores HHV,
        ' LHV, CO2, name, density and cost on _Fuel, shows totals and the other basis, stores the
        ' composition, then sets OK and the calculated labels. mboolIsValid collects every failure
        ' in this pass.
        mboolIsValid = True
        Dim lModFuel As FuelProperties
        Dim lTemp As Decimal
        lTemp = 0
        ' Decimal.TryParse writes 0 into its target when parsing fails, so a bad box counts as 0
        ' in the total as well as turning red.
        lModFuel = FuelProperties.Reset()

        'Retrive current Fuel unit (base unit in kg/m3)
        Dim lUnit As Units.AUnit = CType(cboDensity.ComboBox1.SelectedItem, Units.AUnit)
        If (lUnit Is Nothing) Then lUnit = Units.Density.Unit.BaseUnit
        Dim lCurrencyUnit As Units.EnergyCost.EnergyUnit
        lCurrencyUnit = Units.EnergyCost.SymbolToUnit(CStr(cboCost.ComboBox1.SelectedItem))
        If (lCurrencyUnit Is Nothing) Then lCurrencyUnit = Units.EnergyCost.GetBaseUnit
        Dim lHHVunit As Units.LatentHeat.Unit
        lHHVunit = CType(cboHHVUnit.ComboBox1.SelectedItem, Units.LatentHeat.Unit)
        If (lHHVunit Is Nothing) Then lHHVunit = GalviNor.Units.LatentHeat.Unit.BaseUnit
        Dim lLHVunit As Units.LatentHeat.Unit
        lLHVunit = CType(cboLHVUnit.ComboBox1.SelectedItem, Units.LatentHeat.Unit)
        If (lLHVunit Is Nothing) Then lLHVunit = GalviNor.Units.LatentHeat.Unit.BaseUnit
        Dim lCO2Unit As Units.Co2Ratio.Co2RatioUnit
        lCO2Unit = Units.Co2Ratio.SymbolToUnit(CStr(cboCO2Unit.ComboBox1.SelectedItem))
        ' Each unit falls back to a base unit when its combo has no usable selection.
        If (lCO2Unit Is Nothing) Then lCO2Unit = Units.Co2Ratio.Co2RatioUnit.KilogramPerKilogram

        'Compute the automatic emission factor
        ' Validate fuel
        Dim lProperty As FuelProperties = _Fuel.Properties
        ' Taken from the properties and HHV as they stand on entry, before this call stores new
        ' ones. It is recalculated from the new ones before lblCarbonEmission is written at the end.
        Dim lEmission As Units.Co2Ratio = lProperty.CalculateCO2Ratio(_Fuel.HHV)
        ' Classified once and reused in the basis choice, the display choice and the final
        ' refresh.
        Dim lWetOrDry As WetDryOrNone = IsSenderWetOrDry(sender)

        ' The first validation to do is water
        If (Not Decimal.TryParse(txtWater.Text, lModFuel.Water)) Then
            txtWater.ForeColor = Color.Red
            mboolIsValid = False
        Else
            txtWater.ForeColor = Color.Black
        End If

        ' Sec or humide?
        If (RadioSec.Checked Or lWetOrDry = WetDryOrNone.Dry) Then
            ' Dry
            ' Set it as a dry base value
            _Fuel.IsDryBase = True

            ' Carbon
            If Not Decimal.TryParse(txtDryCarbon.Text, lModFuel.Carbon) Then
                txtDryCarbon.ForeColor = Color.Red
                mboolIsValid = False
            Else
                txtDryCarbon.ForeColor = Color.Black
            End If

            ' Hydrogen
            If Not Decimal.TryParse(txtDryHydrogen.Text, lModFuel.Hydrogen) Then
                txtDryHydrogen.ForeColor = Color.Red
                mboolIsValid = False
            Else
                txtDryHydrogen.ForeColor = Color.Black
            End If

            ' Oxygen
            If Not Decimal.TryParse(txtDryOxygen.Text, lModFuel.Oxygen) Then
                txtDryOxygen.ForeColor = Color.Red
                mboolIsValid = False
            Else
                txtDryOxygen.ForeColor = Color.Black
            End If

            ' Nitrogen
            If Not Decimal.TryParse(txtDryNitrogen.Text, lModFuel.Nitrogen) Then
                txtDryNitrogen.ForeColor = Color.Red
                mboolIsValid = False
            Else
                txtDryNitrogen.ForeColor = Color.Black
            End If

            ' Sulphur
            If Not Decimal.TryParse(txtDrySulphur.Text, lModFuel.Sulphur) Then
                txtDrySulphur.ForeColor = Color.Red
                mboolIsValid = False
            Else
                txtDrySulphur.ForeColor = Color.Black
            End If

            ' Ash
            If Not Decimal.TryParse(txtDryAsh.Text, lModFuel.Ash) Then
                txtDryAsh.ForeColor = Color.Red
                mboolIsValid = False
            Else
                txtDryAsh.ForeColor = Color.Black
            End If
        Else
            ' Humide
            ' Set it as a wet base value
            _Fuel.IsDryBase = False

            ' Carbon
            If Not Decimal.TryParse(txtWetCarbon.Text, lModFuel.Carbon) Then
                txtWetCarbon.ForeColor = Color.Red
                mboolIsValid = False
            Else
                txtWetCarbon.ForeColor = Color.Black
            End If

            ' Hydrogen
            If Not Decimal.TryParse(txtWetHydrogen.Text, lModFuel.Hydrogen) Then
                txtWetHydrogen.ForeColor = Color.Red
                mboolIsValid = False
            Else
                txtWetHydrogen.ForeColor = Color.Black
            End If

            ' Oxygen
            If Not Decimal.TryParse(txtWetOxygen.Text, lModFuel.Oxygen) Then
                txtWetOxygen.ForeColor = Color.Red
                mboolIsValid = False
            Else
                txtWetOxygen.ForeColor = Color.Black
            End If

            ' Nitrogen
            If Not Decimal.TryParse(txtWetNitrogen.Text, lModFuel.Nitrogen) Then
                txtWetNitrogen.ForeColor = Color.Red
                mboolIsValid = False
            Else
                txtWetNitrogen.ForeColor = Color.Black
            End If

            ' Sulphur
            If Not Decimal.TryParse(txtWetSulphur.Text, lModFuel.Sulphur) Then
                txtWetSulphur.ForeColor = Color.Red
                mboolIsValid = False
            Else
                txtWetSulphur.ForeColor = Color.Black
            End If

            ' Ash
            If Not Decimal.TryParse(txtWetAsh.Text, lModFuel.Ash) Then
                txtWetAsh.ForeColor = Color.Red
                mboolIsValid = False
            Else
                txtWetAsh.ForeColor = Color.Black
            End If
        End If

        ' HHV
        txtHHV.Enabled = CheckBoxHHVCustomValue.Checked

        If CheckBoxHHVCustomValue.Checked Then
            _Fuel.HasCustomHHV = True
            ' Fetch latent heat value
            If Not Decimal.TryParse(txtHHV.Text, lTemp) Then
                txtHHV.ForeColor = Color.Red
                mboolIsValid = False
                ' recalculate value
                _Fuel.HHV = _Fuel.CalculateHHV()
            Else
                ' value is in the selected unit
                _Fuel.HHV = New Units.LatentHeat(lTemp, lHHVunit)
                txtHHV.ForeColor = Color.Black
            End If
        Else
            _Fuel.HasCustomHHV = False
            ' Recalculate the value
            _Fuel.HHV = _Fuel.CalculateHHV()
        End If

        ' LHV
        txtLHV.Enabled = CheckBoxLHVCustomValue.Checked

        If (CheckBoxLHVCustomValue.Checked) Then
            _Fuel.HasCustomLHV = True
            ' Validate LHV
            If Not Decimal.TryParse(txtLHV.Text, lTemp) Then
                txtLHV.ForeColor = Color.Red
                mboolIsValid = False
                'Recalculate the fuel
                _Fuel.LHV = _Fuel.CalculateLHV()

            Else
                ' value is in the selected unit
                _Fuel.LHV = New Units.LatentHeat(lTemp, lLHVunit)

                txtLHV.ForeColor = Color.Black
            End If
        Else
            _Fuel.HasCustomLHV = False
            ' Recalculate the fuel
            _Fuel.LHV = _Fuel.CalculateLHV()
        End If

        ' CO2 emission
        txtCO2.Enabled = chkCO2CustomValue.Checked

        ' CO2 takes the HHV chosen above. On a parse failure HasCustomCO2 and the stored CO2 are
        ' left as they were.
        If chkCO2CustomValue.Checked Then

            ' Validate CO2 
            If Not Decimal.TryParse(txtCO2.Text, lTemp) Then
                txtCO2.ForeColor = Color.Red
                mboolIsValid = False
            Else
                _Fuel.HasCustomCO2 = True
                _Fuel.CO2 = New Units.Co2Ratio(lTemp, _Fuel.HHV, lCO2Unit)
                txtCO2.ForeColor = Color.Black
            End If

        Else
            _Fuel.HasCustomCO2 = False
        End If

        ' Validate Name
        _Fuel.Name = txtName.Text

        ' Validate Density
        If Not Decimal.TryParse(txtDensity.Text, lTemp) Then
            txtDensity.ForeColor = Color.Red
            mboolIsValid = False
        Else
            ' Density is stored in the unit selected in the density combo; on failure the previous
            ' density stays.
            _Fuel.Density = New Units.Density(lTemp, lUnit)

            txtDensity.ForeColor = Color.Black
        End If

        ' Validate Cost
        If Not Decimal.TryParse(txtCost.Text, lTemp) Then
            txtCost.ForeColor = Color.Red
            mboolIsValid = False
        Else
            txtCost.ForeColor = Color.Black

            ' Density is passed to the cost only when it is a valid number above 0 in the selected
            ' unit; otherwise the cost is built with Nothing for density.
            If Units.UnitUtil.IsValidNumber(_Fuel.Density) And _Fuel.Density.Value(lUnit) > 0 Then
                _Fuel.Cost = New Units.EnergyCost(lTemp, _Fuel.HHV, lCurrencyUnit, _Fuel.Density)
            Else
                _Fuel.Cost = New Units.EnergyCost(lTemp, _Fuel.HHV, lCurrencyUnit, Nothing)
            End If
        End If

        ' Update the HHV and LHV textbox
        If (Not CheckBoxHHVCustomValue.Checked) Then
            mboolIsLoading = True
            txtHHV.Text = FormatNumber(_Fuel.HHV.Value(lHHVunit), 0)
            mboolIsLoading = False
        End If

        If (Not CheckBoxLHVCustomValue.Checked) Then
            mboolIsLoading = True
            txtLHV.Text = FormatNumber(_Fuel.LHV.Value(lLHVunit), 0)
            mboolIsLoading = False
        End If

        ' Update UI base on entered value
        If (RadioSec.Checked Or lWetOrDry = WetDryOrNone.Dry) Then
            ' Get total
            lTemp = lModFuel.TotalDry()

            ' Write the sum in the label
            lblTotalDry.Text = FormatNumber(lTemp, 1)

            ' Change the color
            If (lTemp > HHV_UPPER_LIMIT Or lTemp < HHV_LOWER_LIMIT) Then
                lblTotalDry.ForeColor = Color.Red
                mboolIsValid = False
            Else
                lblTotalDry.ForeColor = Color.Black
            End If

            ' lModFuel is converted in place, so the composition stored on _Fuel below is on a wet
            ' basis.
            lModFuel.ConvertToWet()
            ' Only update the textbox if it's valid
            If (mboolIsValid) Then
                mboolIsLoading = True
                ' Update the wet values
                UpdateWetValues(lModFuel)

                mboolIsLoading = False
            End If
        Else
            ' Get total
            mboolIsLoading = True
            ' A clone is passed because CalculateDryValues converts its argument to dry, while
            ' lModFuel must stay wet to be stored.
            Dim lDryUI As FuelProperties = CType(lModFuel.Clone(), FuelProperties)
            CalculateDryValues(lDryUI)

            lTemp = lModFuel.TotalWet

            ' Write the sum in the label
            lblTotalWet.Text = FormatNumber(lTemp, 1)

            ' Change the color
            If (lTemp > HHV_UPPER_LIMIT Or lTemp < HHV_LOWER_LIMIT) Then
                lblTotalWet.ForeColor = Color.Red
                mboolIsValid = False
            Else
                lblTotalWet.ForeColor = Color.Black
            End If

            mboolIsLoading = False
        End If

        ' Update the fuel according to the changes
        _Fuel.Properties = lModFuel

        ' Validate the fuel
        If (Not IsNullOrEmptyString(_Fuel.Name)) Then
            ' ValidateTotal also returns False for a blank name; the check here skips its label
            ' and text updates in that case.
            cmdOK.Enabled = ValidateTotal()
        Else
            cmdOK.Enabled = False
        End If

        ' After a dry entry, RefreshProperties redraws the wet boxes, water and labels but leaves
        ' the dry box being typed in untouched; after a wet entry CalculateDryValues has already
        ' redrawn the dry side.
        If (lWetOrDry = WetDryOrNone.Dry) Then
            ' Refresh the propertices
            RefreshProperties(sender, e)
        End If

        ' The prototype ID is updated only when the selected name resolves to a fuel; otherwise
        ' the previous ID is kept.
        Dim lTag As IFuel = SolidFuel.SearchFuel(CStr(cboPrototype.SelectedItem))
        If (lTag IsNot Nothing) Then
            _Fuel.PrototypeID = lTag.ID
        End If

        ' Update the LHV and HHV values
        lblHHVCalculated.Text = FormatNumber(lModFuel.CalculateHHV().Value(lHHVunit), 0)
        lblLHVCalculated.Text = FormatNumber(lModFuel.CalculateLHV().Value(lLHVunit), 0)

        'Update Emission Factor
        lEmission = lModFuel.CalculateCO2Ratio(_Fuel.HHV)
        lblCarbonEmission.Text = FormatNumber(lEmission.Value(lCO2Unit), 2)
    End Sub

    ''' <summary>
    ''' When the humide radio button is clicked
    ''' </summary>
    Private Sub RadioHumide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Each radio handler sets the basis before refreshing, so RefreshProperties enables the
        ' matching boxes and redraws the other side from the stored wet values; ValidateFuel then
        ' parses them back.
        If mboolIsLoading Then Exit Sub
        _Fuel.IsDryBase = False
        RefreshProperties(sender, e)
        ValidateFuel(sender, e)
    End Sub

    ''' <summary>
    ''' Set SEC to ON
    ''' </summary>
    Private Sub RadioSec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub
        _Fuel.IsDryBase = True
        RefreshProperties(sender, e)
        ValidateFuel(sender, e)
    End Sub

    Private Sub FuelChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Shared by TextChanged, Validated, the check boxes' Click and the Enter key, so
        ' programmatic writes are filtered here by the flag.
        If mboolIsLoading Then Exit Sub
        ValidateFuel(sender, e)
    End Sub

    Private Sub txtName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        If mboolIsLoading Then Exit Sub
        ' Cancelling keeps focus in an empty name box.
        If txtName.Text = "" Then
            e.Cancel = True
        Else
            ' Therefore, refresh property values
            mboolIsLoading = True
            ValidateFuel(sender, e)
            mboolIsLoading = False
        End If
    End Sub

    Private Sub cboDensityUnit_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsLoading Then Exit Sub
        ' Set here and left for RefreshProperties to clear at its end.
        mboolIsLoading = True
        'Get Current Unit
        Dim lUnit As Units.Density.Unit
        lUnit = CType(cboDensity.ComboBox1.SelectedItem, Units.Density.Unit)
        If (lUnit Is Nothing) Then lUnit = Units.Density.Unit.BaseUnit

        'New Unit
        _Fuel.Density = New Units.Density(_Fuel.Density.Value(lUnit), lUnit)
        ' Rounding to one decimal first means 0.96 counts as 1 and gets DecimalPrecisionBonus + 1
        ' decimals, while 0.94 gets DecimalPrecisionBonus + 3.
        If Math.Round(_Fuel.Density.Value(lUnit), 1) >= 1 Then
            txtDensity.Text = FormatNumber(_Fuel.Density.Value(lUnit), lUnit.DecimalPrecisionBonus + 1)
        Else
            txtDensity.Text = FormatNumber(_Fuel.Density.Value(lUnit), lUnit.DecimalPrecisionBonus + 3)
        End If

        ' ValidateFuel re-parses the box just rewritten in the new unit, then RefreshProperties
        ' reformats everything with the stored unit.
        ValidateFuel(sender, e)
        RefreshProperties(sender, e)
    End Sub


    ''' <summary>
    ''' Initialize the items in the comboBox.
    ''' </summary>
    Private Sub InitializeComboCategory()
        ' Categories are loaded once; the selected category is set later by the Load handler.
        cboCategory.Items.AddRange(
            SolidFuel.GenerateSolidCategoryNames().ToArray())
    End Sub

    ''' <summary>
    ''' Reloads and changes the possibilities of model fuels based on the selected category.
    ''' </summary>
    Private Sub cboCategory_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub
        ' The flag stops cboPrototype_SelectedValueChanged from loading or clearing a fuel while
        ' the list is being emptied and refilled.
        mboolIsLoading = True
        ' Clear all items in the combobox
        cboPrototype.Items.Clear()

        ' First add the default entry
        cboPrototype.Items.Add(
            ResourcesUtil.GetString(NONE_CAPTION))

        ' A category outside the list, or none, goes to GenerateSolidCategoryPrototypeList as
        ' whatever string the cast gives.
        Dim lPrototypes As IEnumerable(Of String) = _
            SolidFuel.GenerateSolidCategoryPrototypeList(CType(cboCategory.SelectedItem, String))

        ' Add the new items
        cboPrototype.Items.AddRange(
            lPrototypes.ToArray())

        ' Set the value of the new fuel
        If (lPrototypes.Contains(_Fuel.Category)) Then
            cboPrototype.SelectedItem = _Fuel.Category
        Else

            'Select the default entry
            cboPrototype.SelectedItem = ResourcesUtil.GetString(NONE_CAPTION)
        End If
        mboolIsLoading = False
    End Sub

    ''' <summary>
    ''' Reloads the information as soon as there is a modification to the selected model fuel.
    ''' </summary>
    Private Sub cboPrototype_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsLoading Then Exit Sub

        Dim lUnit As Units.Density.Unit
        lUnit = CType(cboDensity.ComboBox1.SelectedItem, Units.Density.Unit)
        If (lUnit Is Nothing) Then lUnit = Units.Density.Unit.BaseUnit

        'Load only if the type has actually changed
        Dim lType As ISolidFuel = SolidFuel.SearchFuel(CType(cboPrototype.SelectedItem, String))

        'If the prototype selected doesn't exist in the database, clear all values
        If lType Is Nothing Then
            ' ClearAllValues blanks the name, so the ValidateTotal call below returns False and OK
            ' stays disabled.
            ClearAllValues()

            mboolIsLoading = False
            cmdOK.Enabled = ValidateTotal()
        Else ' Otherwise fill fields with prototype values
            ' Store previous values
            Dim prevCost As Units.EnergyCost = CType(_Fuel.Cost.Clone(), Units.EnergyCost)
            Dim prevSelected As Boolean = _Fuel.Selected
            Dim prevID As Guid = _Fuel.ID
            ' The name is replaced with the model's name only when the box is empty or holds a
            ' name from the list for resource 6149; a name the user typed is kept.
            If IsNullOrEmptyString(txtName.Text) Or SolidFuel.GenerateSolidCategoryPrototypeList(ResourcesUtil.GetString(6149)).Contains(txtName.Text) Then
                mboolIsLoading = True
                txtName.Text = lType.Name
                mboolIsLoading = False
            End If

            ' From here _Fuel is a new object, so the fuel passed to the constructor no longer
            ' receives edits and CustomFuel returns this one.
            _Fuel = New SolidFuel(lType, txtName.Text)
            _Fuel.Cost = prevCost
            _Fuel.Selected = prevSelected
            _Fuel.ID = prevID

            If (lType Is Nothing) Then
                _Fuel.PrototypeID = Guid.Empty
            Else
                _Fuel.PrototypeID = lType.ID
            End If


            ' this is to update the current values in the dialog
            Dim lProperty As FuelProperties = _Fuel.Properties

            _Fuel.Properties = lProperty

            ' Cost update
            _Fuel.Cost.Density = CType(_Fuel.Density.Clone(), Units.Density)

            ' Refresh properties
            RefreshProperties(sender, e)
            ValidateFuel(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Called once from the Load handler; AddHandler does not skip duplicates, so a second call
    ''' would run every handler twice per event.
    ''' </summary>
    Private Sub AddEventHandlers()

        ' The next block of code is for retrieving different values when the numbers have been
        ' changed.

        ' TEXTBOX
        ' DRY
        AddHandler txtDryCarbon.TextChanged, AddressOf FuelChanged
        AddHandler txtDryHydrogen.TextChanged, AddressOf FuelChanged
        AddHandler txtDryOxygen.TextChanged, AddressOf FuelChanged
        AddHandler txtDryNitrogen.TextChanged, AddressOf FuelChanged
        AddHandler txtDrySulphur.TextChanged, AddressOf FuelChanged
        AddHandler txtDryAsh.TextChanged, AddressOf FuelChanged

        ' WET
        AddHandler txtWetCarbon.TextChanged, AddressOf FuelChanged
        AddHandler txtWetHydrogen.TextChanged, AddressOf FuelChanged
        AddHandler txtWetOxygen.TextChanged, AddressOf FuelChanged
        AddHandler txtWetNitrogen.TextChanged, AddressOf FuelChanged
        AddHandler txtWetSulphur.TextChanged, AddressOf FuelChanged
        AddHandler txtWetAsh.TextChanged, AddressOf FuelChanged

        ' TEXTBOX NORMAL METHOD
        ' DRY
        AddHandler txtDryCarbon.KeyPress, AddressOf Key_Pressed
        AddHandler txtDryHydrogen.KeyPress, AddressOf Key_Pressed
        AddHandler txtDryOxygen.KeyPress, AddressOf Key_Pressed
        AddHandler txtDryNitrogen.KeyPress, AddressOf Key_Pressed
        AddHandler txtDrySulphur.KeyPress, AddressOf Key_Pressed
        AddHandler txtDryAsh.KeyPress, AddressOf Key_Pressed

        ' WET
        AddHandler txtWetCarbon.KeyPress, AddressOf Key_Pressed
        AddHandler txtWetHydrogen.KeyPress, AddressOf Key_Pressed
        AddHandler txtWetOxygen.KeyPress, AddressOf Key_Pressed
        AddHandler txtWetNitrogen.KeyPress, AddressOf Key_Pressed
        AddHandler txtWetSulphur.KeyPress, AddressOf Key_Pressed
        AddHandler txtWetAsh.KeyPress, AddressOf Key_Pressed

        AddHandler txtDensity.KeyPress, AddressOf Key_Pressed
        AddHandler txtCost.KeyPress, AddressOf Key_Pressed
        AddHandler txtCO2.KeyPress, AddressOf Key_Pressed
        AddHandler txtHHV.KeyPress, AddressOf Key_Pressed
        AddHandler txtLHV.KeyPress, AddressOf Key_Pressed
        AddHandler txtWater.KeyPress, AddressOf Key_Pressed

        ' Click, unlike CheckedChanged, is not raised when RefreshProperties sets Checked, so
        ' code-driven changes of basis start no validation.
        AddHandler RadioHumide.Click, AddressOf RadioHumide_Click
        AddHandler RadioSec.Click, AddressOf RadioSec_Click

        ' TEXT CHANGE METHOD
        ' CHANGE TO THE TEXT ONLY AND DOESN'T INCLUDE OTHER THINGS
        AddHandler txtWater.TextChanged, AddressOf FuelChanged
        ' Validated runs FuelChanged once more when focus leaves the box, after the per-keystroke
        ' TextChanged passes.
        AddHandler txtWater.Validated, AddressOf FuelChanged

        ' FOR ALL OTHER VALUES, USE THE ENTIRE SELVALS METHOD
        AddHandler txtDensity.TextChanged, AddressOf FuelChanged
        AddHandler txtHHV.TextChanged, AddressOf FuelChanged
        AddHandler txtLHV.TextChanged, AddressOf FuelChanged
        AddHandler txtCO2.TextChanged, AddressOf FuelChanged
        AddHandler txtCost.TextChanged, AddressOf FuelChanged

        AddHandler txtDensity.Validated, AddressOf FuelChanged
        AddHandler txtHHV.Validated, AddressOf FuelChanged
        AddHandler txtLHV.Validated, AddressOf FuelChanged
        AddHandler txtCO2.Validated, AddressOf FuelChanged
        AddHandler txtCost.Validated, AddressOf FuelChanged

        'ADD CHECKBOX
        AddHandler CheckBoxHHVCustomValue.Click, AddressOf FuelChanged
        AddHandler CheckBoxLHVCustomValue.Click, AddressOf FuelChanged
        AddHandler chkCO2CustomValue.Click, AddressOf FuelChanged
        'Add Prototype name change
        AddHandler cboPrototype.SelectedValueChanged, AddressOf cboPrototype_SelectedValueChanged
        'Add change fuel category
        AddHandler cboCategory.SelectedValueChanged, AddressOf cboCategory_SelectedValueChanged

        ' Add unit changed event
        AddHandler cboDensity.ComboBox1.SelectedValueChanged, AddressOf cboDensityUnit_SelectedValueChanged

        'Add TEXT CHANGE
        AddHandler txtName.Validating, AddressOf txtName_Validating
        AddHandler txtName.TextChanged, AddressOf FuelChanged
        AddHandler cmdOK.Click, AddressOf cmdOK_Click


        ' The heating-value, CO2 and cost unit combos react to SelectedIndexChanged and return at
        ' once while code is loading.
        AddHandler cboHHVUnit.ComboBox1.SelectedIndexChanged, AddressOf cboHHV_UnitChanged
        AddHandler cboLHVUnit.ComboBox1.SelectedIndexChanged, AddressOf cboLHV_UnitChanged
        AddHandler cboCO2Unit.ComboBox1.SelectedIndexChanged, AddressOf cboCO2_UnitChanged
        AddHandler cboCost.ComboBox1.SelectedIndexChanged, AddressOf cboCost_UnitChanged
    End Sub

    Private Sub Key_Pressed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Enter is swallowed to stop the system beep, validates, and then moves focus forward
        ' through tab stops, wrapping at the end. Any other key that IsValidDigit rejects is
        ' dropped before it reaches the box.
        If (e.KeyChar = ControlChars.Cr) Then

            ' Prevent from a 'ding' where we press enter
            e.Handled = True

            ' If a key is pressed, do normal methods.
            FuelChanged(sender, e)

            If TypeOf sender Is System.Windows.Forms.Control Then
                ' Move to the next control when enter is pressed
                Dim ctrl As System.Windows.Forms.Control = CType(sender, System.Windows.Forms.Control)
                Me.SelectNextControl(ctrl, True, True, True, True)
            End If

        ElseIf Not IsValidDigit(e.KeyChar) Then
            ' Return
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Event when OK is clicked, hide the window.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Setting DialogResult closes the form when it was opened with ShowDialog.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Event when Cancel is clicked, cancel the window.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Setting DialogResult here closes the dialog with Cancel when it was opened with
        ' ShowDialog.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub


    Private Sub cboHHV_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsLoading Then Exit Sub
        ' Only a custom HHV box is rewritten here, under the flag; RefreshProperties below redraws
        ' the rest in the new unit.
        mboolIsLoading = True

        Dim lOriginal As Units.LatentHeat.Unit
        lOriginal = CType(cboHHVUnit.ComboBox1.SelectedItem, Units.LatentHeat.Unit)
        If (lOriginal Is Nothing) Then lOriginal = Units.LatentHeat.Unit.BaseUnit

        ' A custom HHV is re-expressed in the new unit with the same physical value; otherwise the
        ' calculated value is stored in that unit.
        If _Fuel.HasCustomHHV Then
            _Fuel.HHV = New Units.LatentHeat(_Fuel.HHV.Value(lOriginal), lOriginal)
            txtHHV.Text = FormatNumber(_Fuel.HHV.Value(lOriginal), 0)
        Else
            _Fuel.HHV =
                New Units.LatentHeat(_Fuel.CalculateHHV().Value(lOriginal),
                                     lOriginal)
        End If

        mboolIsLoading = False
        RefreshProperties(sender, e)
    End Sub

    Private Sub cboLHV_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsLoading Then Exit Sub
        ' The LHV unit handler follows the HHV one, using the LHV combo and HasCustomLHV.
        mboolIsLoading = True

        Dim lOriginal As Units.LatentHeat.Unit
        lOriginal = CType(cboLHVUnit.ComboBox1.SelectedItem, Units.LatentHeat.Unit)
        If (lOriginal Is Nothing) Then lOriginal = Units.LatentHeat.Unit.BaseUnit

        If _Fuel.HasCustomLHV Then
            _Fuel.LHV = New Units.LatentHeat(_Fuel.LHV.Value(lOriginal), lOriginal)
            txtLHV.Text = FormatNumber(_Fuel.LHV.Value(lOriginal), 0)
        Else
            _Fuel.LHV =
                New Units.LatentHeat(_Fuel.CalculateLHV().Value(lOriginal),
                                     lOriginal)
        End If

        mboolIsLoading = False
        RefreshProperties(sender, e)
    End Sub

    Private Sub cboCO2_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsLoading Then Exit Sub
        mboolIsLoading = True

        Dim lOriginal As Units.Co2Ratio.Co2RatioUnit
        ' The CO2 combo holds symbol strings; an unknown one falls back to the Co2Ratio base unit.
        lOriginal = Units.Co2Ratio.SymbolToUnit(CType(cboCO2Unit.ComboBox1.SelectedItem, String))
        If (lOriginal Is Nothing) Then lOriginal = Units.Co2Ratio.GetBaseUnit

        ' Which HHV goes with the CO2 value depends on the HHV custom flag: the stored HHV when it
        ' is set, the calculated one otherwise.
        If _Fuel.HasCustomHHV Then
            _Fuel.CO2 =
                New Units.Co2Ratio(_Fuel.CO2.Value(lOriginal),
                                   _Fuel.HHV, lOriginal)
        Else
            _Fuel.CO2 =
                New Units.Co2Ratio(_Fuel.CO2.Value(lOriginal),
                                   _Fuel.CalculateHHV(), lOriginal)
        End If

        mboolIsLoading = False
        RefreshProperties(sender, e)
    End Sub

    Private Sub cboCost_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsLoading Then Exit Sub
        mboolIsLoading = True

        Dim lOriginal As Units.EnergyCost.EnergyUnit
        lOriginal =
            Units.EnergyCost.SymbolToUnit(
                CType(cboCost.ComboBox1.SelectedItem, String))
        ' The fallback here is dollars per gigajoule, whereas RefreshProperties and ValidateFuel
        ' fall back to EnergyCost.GetBaseUnit.
        If (lOriginal Is Nothing) Then lOriginal = Units.EnergyCost.EnergyUnit.DollarPerGigaJoule

        ' Three cases: with valid density and HHV and a density of at least 0 both are used; with
        ' only a valid HHV density is dropped; otherwise the cost is rebuilt with
        ' OneGigaJoulePerKilo as its heating value.
        If Units.UnitUtil.IsValidNumber(_Fuel.Density) And Units.UnitUtil.IsValidNumber(_Fuel.HHV) And _Fuel.Density.Value(Units.Density.Unit.KiloPerCubicMeter) >= 0 Then
            _Fuel.Cost =
                New Units.EnergyCost(_Fuel.Cost.Value(lOriginal), _Fuel.HHV, lOriginal, _Fuel.Density)

        ElseIf Units.UnitUtil.IsValidNumber(_Fuel.HHV) Then
            _Fuel.Cost =
                New Units.EnergyCost(_Fuel.Cost.Value(lOriginal), _Fuel.HHV, lOriginal, Nothing)
        Else
            _Fuel.Cost =
                New Units.EnergyCost(_Fuel.Cost.Value(lOriginal), Units.LatentHeat.OneGigaJoulePerKilo, lOriginal, Nothing)
        End If

        mboolIsLoading = False
        RefreshProperties(sender, e)
    End Sub

    Private Function ValidateTotal() As Boolean
        Dim lTotalDry As Decimal
        Dim lTotalWet As Decimal
        Dim lIsValid As Boolean
        Dim lProperty As FuelProperties = _Fuel.Properties

        lTotalWet = lProperty.TotalWet()
        ' The dry check adds water to the dry sum taken from the stored properties: for example 90
        ' plus 10 water gives 100 and passes.
        lTotalDry = lProperty.TotalDry() + lProperty.Water

        Dim lUnit As Units.LatentHeat.Unit
        lUnit = CType(cboHHVUnit.ComboBox1.SelectedItem, Units.LatentHeat.Unit)

        If (lUnit Is Nothing) Then lUnit = GalviNor.Units.LatentHeat.Unit.BaseUnit

        Dim lUnitLHV As Units.LatentHeat.Unit
        lUnitLHV = CType(cboLHVUnit.ComboBox1.SelectedItem, Units.LatentHeat.Unit)
        If (lUnitLHV Is Nothing) Then lUnitLHV = GalviNor.Units.LatentHeat.Unit.BaseUnit

        Dim lUnitCo2 As Units.Co2Ratio.Co2RatioUnit
        lUnitCo2 = Units.Co2Ratio.SymbolToUnit(CStr(cboCO2Unit.ComboBox1.SelectedItem))
        If (lUnitCo2 Is Nothing) Then lUnitCo2 = Units.Co2Ratio.Co2RatioUnit.KilogramPerKilogram

        ' Computed from the stored composition and current HHV, and written to the label even when
        ' the custom CO2 box is ticked.
        Dim lEmission As Units.Co2Ratio = _Fuel.Properties.CalculateCO2Ratio(_Fuel.HHV)

        ' A blank or whitespace-only name returns False at once, before any total label is
        ' recoloured.
        If String.IsNullOrWhiteSpace(txtName.Text) Then Return False

        ' Default value
        lIsValid = True

        If (_Fuel.IsDryBase) Then
            ' Change the color
            If (lTotalDry > HHV_UPPER_LIMIT Or lTotalDry < HHV_LOWER_LIMIT) Then
                lblTotalDry.ForeColor = Color.Red
                lIsValid = False
            Else
                lblTotalDry.ForeColor = Color.Black
            End If
        Else
            ' Write the sum in the label
            lblTotalWet.Text = FormatNumber(lTotalWet, 1)

            ' Change the color
            If (lTotalWet > HHV_UPPER_LIMIT Or lTotalWet < HHV_LOWER_LIMIT) Then
                lblTotalWet.ForeColor = Color.Red
                lIsValid = False
            Else
                lblTotalWet.ForeColor = Color.Black
            End If
        End If

        ' Write the HHV value
        lblHHV.Text = FormatNumber(lProperty.CalculateHHV().Value(lUnit), 0)

        'Write the LHV value
        lblLHV.Text = FormatNumber(lProperty.CalculateLHV().Value(lUnitLHV), 0)

        'write the CO2 emission
        lblCarbonEmission.Text = FormatNumber(lEmission.Value(lUnitCo2), 2)

        ' Set the calculated values
        If (Not CheckBoxHHVCustomValue.Checked) Then
            ' Non-custom boxes are rewritten under the flag so their TextChanged does not call
            ' ValidateFuel again.
            mboolIsLoading = True
            txtHHV.Text = FormatNumber(lProperty.CalculateHHV().Value(lUnit), 0)
            mboolIsLoading = False
        End If

        If (Not CheckBoxLHVCustomValue.Checked) Then
            mboolIsLoading = True
            txtLHV.Text = FormatNumber(lProperty.CalculateLHV().Value(lUnitLHV), 0)
            mboolIsLoading = False
        End If

        Return lIsValid
    End Function
    Private Sub ChangeRender(ByVal ColorTheme As Form.ColorThemeType)
        ' The window colour is set first, then the theme helper is applied to the form.
        Me.BackColor = Form.ColorTheme.WindowColor(ColorTheme)
        Form.ColorTheme.ApplyThemeTo(Me, ColorTheme)
    End Sub
#End Region
    Private Sub ClearAllValues()
        ' Unlike a model-fuel pick, this replaces _Fuel with a blank SolidFuel without carrying
        ' over its ID, cost or Selected state.
        mboolIsLoading = True
        _Fuel = New SolidFuel

        ' Enabled the values that are associated with SEC or HUMIDE
        ' Update SEC
        txtDryCarbon.Enabled = True
        txtDryHydrogen.Enabled = True
        txtDryOxygen.Enabled = True
        txtDryNitrogen.Enabled = True
        txtDrySulphur.Enabled = True
        txtDryAsh.Enabled = True

        ' Update HUMIDE
        RadioSec.Checked = True
        RadioHumide.Checked = False

        'Set Values
        Dim lProperty As FuelProperties = FuelProperties.Reset()

        txtName.Text = ""
        txtDryCarbon.Text = FormatNumber(lProperty.Carbon, 2)
        txtDryHydrogen.Text = FormatNumber(lProperty.Hydrogen, 2)
        txtDryOxygen.Text = FormatNumber(lProperty.Oxygen, 2)
        txtDryNitrogen.Text = FormatNumber(lProperty.Nitrogen, 2)
        txtDrySulphur.Text = FormatNumber(lProperty.Sulphur, 2)
        txtDryAsh.Text = FormatNumber(lProperty.Ash, 2)
        txtWetCarbon.Text = FormatNumber(lProperty.Carbon, 2)
        txtWetHydrogen.Text = FormatNumber(lProperty.Hydrogen, 2)
        txtWetOxygen.Text = FormatNumber(lProperty.Oxygen, 2)
        txtWetNitrogen.Text = FormatNumber(lProperty.Nitrogen, 2)
        txtWetSulphur.Text = FormatNumber(lProperty.Sulphur, 2)
        txtWetAsh.Text = FormatNumber(lProperty.Ash, 2)
        txtWater.Text = FormatNumber(lProperty.Water, 2)

        ' These boxes are left empty, so the next ValidateFuel fails to parse them, marks them red
        ' and keeps OK disabled until they are filled in.
        txtDensity.Text = ""
        txtCost.Text = ""
        txtHHV.Text = ""
        txtLHV.Text = ""
        txtCO2.Text = ""

        lblHHVCalculated.Text = ""
        lblLHVCalculated.Text = ""
        lblCarbonEmission.Text = ""

        mboolIsLoading = False
    End Sub

End Class
End Namespace
