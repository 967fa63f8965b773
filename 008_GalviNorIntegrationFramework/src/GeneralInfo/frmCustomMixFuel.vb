' Modal editor for a fuel blend held as an IMixFuel, edited either as percentages by weight or as
' per-fuel flows. The constructor fills the unit and category combos and builds one row of
' controls per MixList entry through AddFuel. It refreshes every displayed value, and only then
' wires the event handlers, so those programmatic fills are not treated as user edits. User edits
' from row text boxes and the property panel go straight into mobjCustomMixFuel, after which
' RefreshPercentInformations redraws totals, computed values and the OK button state. The shared
' mboolIsLoading flag stops handlers from reacting to text and selection changes the form makes
' itself, and each row's controls carry their row index in Tag.
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Util.Form

Namespace GeneralInfo
''' <summary>
''' Edits are written into the object held in mobjCustomMixFuel as they happen. cmdCancel_Click only
''' sets DialogResult, so nothing here restores earlier values. Mix_TypeChanged can also swap that
''' object for a newly built one, so the caller should read CustomFuel afterwards rather than keep
''' using the constructor argument.
''' </summary>
Public Class frmCustomMixFuel

    ''' <summary>
    ''' Reentrancy guard shared by every handler. Code that writes into controls sets it first so
    ''' the resulting TextChanged or SelectedValueChanged events return early. Each method that sets
    ''' it must clear it again, because Txt_TextChanged and RefreshValues do nothing while it is
    ''' True.
    ''' </summary>
    Private mboolIsLoading As Boolean = False
    ''' <summary>
    ''' Current mix being edited; at run time it is tested against IMixedFuelPercentage and
    ''' IMixedFuelFlow to pick which branch of most methods runs.
    ''' </summary>
    Private mobjCustomMixFuel As IMixFuel = Nothing
    ''' <summary>
    ''' One entry per displayed fuel row. A row's position in this list is the value stored in the
    ''' Tag of its text box, unit combo and remove button. RemoveFuel rebuilds the whole list so
    ''' those Tags keep matching positions.
    ''' </summary>
    Private marrCustomFuelControls As New List(Of structMixControls)
    ''' <summary>
    ''' RefreshValues and RefreshPercentInformations both return immediately while this is False;
    ''' the constructor sets it True.
    ''' </summary>
    Private mboolIsPercentage As Boolean = True
    ''' <summary>
    ''' AddFuel applies this theme to each new row's remove button and unit box; ChangeRender
    ''' applies it to the form.
    ''' </summary>
    Private mColorTheme As ColorThemeType

    Private Const PERCENT_WIDTH As Integer = 45
    Private Const FLOW_WIDTH As Integer = 61
    Private Const MAX_DIGITS As Integer = 2
    ''' <summary>
    ''' Rows are stacked from this y in steps of MARGINVERTICALDISTANCE: row 0 at 46, row 1 at 72,
    ''' row 2 at 98.
    ''' </summary>
    Private Const STARTING_POSITION_Y As Integer = 46
    Private Const LBLNAME_POSITION_LEFT As Integer = 8
    Private Const GROUP_WIDTH As Integer = 530

    ''' <summary>
    ''' Left positions and widths for a row's unit box, value box and remove button; percent rows
    ''' and flow rows use different pairs so the wider flow unit combo fits.
    ''' </summary>
    Private Const CMDREMOVE_POSITION_LEFT As Integer = 445
    Private Const TXTFLOW_POSITION_LEFT As Integer = 379
    Private Const TXTPERCENT_POSITION_LEFT As Integer = 395
    Private Const LBLPERCENT_POSITION_LEFT As Integer = 345
    Private Const LBLFLOW_POSITION_LEFT As Integer = 314

    Private Const TXTPERCENT_WIDTH As Integer = 40
    Private Const CMDREMOVE_WIDTH As Integer = 80
    Private Const TXTFLOW_WIDTH As Integer = 60

    Private Const MARGINVERTICALDISTANCE As Integer = 26

    ''' <summary>
    ''' Resource ids passed to ResourcesUtil.GetString for localized captions; the mix-type combo
    ''' compares its selected text against the strings for STR_PERCENTAGE_BY_WEIGHT and STR_FLOW, so
    ''' those two must stay distinct.
    ''' </summary>
    Private Const STR_OK As Integer = 3604
    Private Const STR_CANCEL As Integer = 3605
    Private Const STR_ADD As Integer = 7220
    Private Const STR_REMOVE As Integer = 7221
    Private Const STR_NAME As Integer = 6102
    Private Const STR_PROPERTIES As Integer = 6104
    Private Const STR_TOTAL As Integer = 6128
    Private Const STR_USER_DEFINED As Integer = 6130
    Private Const STR_HIGHER_HEATING_VALUE As Integer = 6131
    Private Const STR_LOWER_HEATING_VALUE As Integer = 6132
    Private Const STR_CARBON_EMISSION As Integer = 6133
    Private Const STR_COST As Integer = 6301
    Private Const STR_PERCENTAGE_BY_WEIGHT As Integer = 6200
    Private Const STR_FLOW As Integer = 6201
    Private Const STR_MIXED_FUEL_EDITOR As Integer = 6202
    Private Const STR_MIX_COMPOSITION As Integer = 6203
    Private Const STR_PREDEFINED_FUELS As Integer = 6204
    Private Const STR_USER_DEFINED_FUELS As Integer = 6205
    Private Const STR_DENSITY As Integer = 6129

#Region "Public Properties"

    ''' <summary>
    ''' Read by the caller after the dialog closes. The instance returned can differ from the one
    ''' passed to the constructor if the user changed the mix composition type.
    ''' </summary>
    Public Property CustomFuel() As IMixFuel
        Get
            Return Me.mobjCustomMixFuel
        End Get
        Set(ByVal value As IMixFuel)
            Me.mobjCustomMixFuel = value
        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Throws InvalidOperationException when customFuel is not an IMixFuel, which includes Nothing,
    ''' since TypeOf on Nothing is False. The order below matters: values and rows are filled before
    ''' AddEventHandlers runs, so none of those fills reach the edit handlers.
    ''' </summary>
    Public Sub New(ByVal customFuel As IMixFuel, Optional ByVal colorTheme As ColorThemeType = ColorThemeType.Light)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        UpdateFormLabels()
        ' At this point mobjCustomMixFuel is still Nothing, so the unit combos get their default
        ' units and the mix-type combo gets no selection. The call is repeated once the fuel is
        ' known.
        InitializeComboBoxes()

        ' Add any initialization after the InitializeComponent() call.
        If TypeOf customFuel Is IMixFuel Then
            mobjCustomMixFuel = customFuel
            ' Second pass now that the fuel is set: each unit combo preselects the unit its stored
            ' quantity uses, and the mix-type combo selects the matching kind.
            InitializeComboBoxes()
            mboolIsPercentage = True
            Me.txtName.Text = mobjCustomMixFuel.Name
            If TypeOf customFuel Is IMixedFuelPercentage Then
                ' Handlers are not attached yet, so selecting the mix type here does not run
                ' Mix_TypeChanged.
                Me.UcCoolMixType.ComboBox1.SelectedItem = ResourcesUtil.GetString(STR_PERCENTAGE_BY_WEIGHT)
            Else
                Me.UcCoolMixType.ComboBox1.SelectedItem = ResourcesUtil.GetString(STR_FLOW)
            End If

            ' No rows exist yet, so RefreshValueCustomFuels loops over an empty list and only the
            ' property panel and totals are drawn.
            RefreshValues()
        Else
            Throw New InvalidOperationException("Mixed fuel by flow are not implemented yet")
        End If

        ' Fills the fuel picker before rows are built; the ignore list comes from MixList, not
        ' from the rows, so it already excludes fuels in the mix.
        UpdateAvailablePercentFuelList()

        If TypeOf Me.mobjCustomMixFuel Is IMixedFuelPercentage Then
            ' The loop index is both the row's vertical slot and the MixList position, so row i
            ' sits at y = 46 + 26 * i.
            For i As Integer = 0 To DirectCast(mobjCustomMixFuel, IMixedFuelPercentage).MixList.Count - 1
                AddFuel(DirectCast(mobjCustomMixFuel, IMixedFuelPercentage).MixList(i), i)
            Next
        ElseIf TypeOf Me.mobjCustomMixFuel Is IMixedFuelFlow Then
            For i As Integer = 0 To DirectCast(mobjCustomMixFuel, IMixedFuelFlow).MixList.Count - 1
                AddFuel(DirectCast(mobjCustomMixFuel, IMixedFuelFlow).MixList(i), i)
            Next
        End If

        ' Runs again now that rows exist, so each row gets its final layout and its value
        ' formatted with two decimals.
        RefreshValues()
        ' Attached last so that only user actions from here on write back into the fuel.
        AddEventHandlers()
        Me.mColorTheme = colorTheme
        Me.ChangeRender(colorTheme)

    End Sub

#End Region

#Region "Initialization"

    ''' <summary>
    ''' Fills the mix-type, category and five unit combos. With no fuel set, each unit combo uses
    ''' the hard-coded default chosen above; with a fuel, the unit is recovered from the symbol of
    ''' the stored quantity so the combo opens on the unit the value is held in.
    ''' </summary>
    Private Sub InitializeComboBoxes()

        InitializeMixTypeCombobox()
        Me.InitializeComboCategory()
        ' Selects the resource string with id 6149; UpdateAvailablePercentFuelList compares the
        ' category selection with this same string and, on a match, lists fuels without a category
        ' filter.
        Me.cboCategory.ComboBox1.SelectedItem = ResourcesUtil.GetString(6149)

        Dim unitCostSymbol As EnergyCost.EnergyUnit = EnergyCost.EnergyUnit.DollarPerGigaJoule
        Dim unitDensistySymbol As Density.Unit = Density.Unit.KiloPerCubicMeter
        Dim unitHHVSymbol As LatentHeat.Unit = LatentHeat.Unit.KiloJouleKilo
        Dim unitLHVSymbol As LatentHeat.Unit = LatentHeat.Unit.KiloJouleKilo
        Dim unitCO2Symbol As Co2Ratio.Co2RatioUnit = Co2Ratio.Co2RatioUnit.KilogramPerKilogram

        If Me.mobjCustomMixFuel IsNot Nothing Then
            unitCostSymbol = EnergyCost.SymbolToUnit(Me.mobjCustomMixFuel.Cost.CurrentUnitSymbol)
            unitDensistySymbol = UnitUtil.SymbolToUnit(Me.mobjCustomMixFuel.Density.CurrentUnitSymbol, Density.Unit.BaseUnit)
            unitHHVSymbol = UnitUtil.SymbolToUnit(Me.mobjCustomMixFuel.HHV.CurrentUnitSymbol, LatentHeat.Unit.BaseUnit)
            unitLHVSymbol = UnitUtil.SymbolToUnit(Me.mobjCustomMixFuel.LHV.CurrentUnitSymbol, LatentHeat.Unit.BaseUnit)
            unitCO2Symbol = Co2Ratio.SymbolToUnit(Me.mobjCustomMixFuel.CO2.CurrentUnitSymbol)
        End If

        ' Cost and CO2 combos are fed by their own quantity types, while density and heating
        ' values go through UnitsHelper. This is why the handlers read cost and CO2 units back as
        ' symbol strings but the others as unit objects.
        EnergyCost.FeedUnitsToComboBox(Me.UcCoolCost.ComboBox1, 0,
                                       unitCostSymbol, True)
        UnitsHelper.FeedUnitsToComboBox(Me.UcCoolDensity.ComboBox1, Density.Unit.BaseUnit,,
                                        unitDensistySymbol)

        UnitsHelper.FeedUnitsToComboBox(Me.UcCoolHHV.ComboBox1, LatentHeat.Unit.BaseUnit,,
                                        unitHHVSymbol)
        UnitsHelper.FeedUnitsToComboBox(Me.UcCoolLHV.ComboBox1, LatentHeat.Unit.BaseUnit,,
                                        unitLHVSymbol)

        Co2Ratio.FeedUnitsToComboBox(Me.UcCoolCo2.ComboBox1, , unitCO2Symbol)

    End Sub

    ''' <summary>
    ''' Replaces the items with the solid fuel category names and selects the first.
    ''' InitializeComboBoxes then overrides that selection, and no handler is attached yet when it
    ''' runs from the constructor.
    ''' </summary>
    Private Sub InitializeComboCategory()

        Me.cboCategory.ComboBox1.Items.Clear()
        Me.cboCategory.ComboBox1.Items.AddRange(SolidFuel.GenerateSolidCategoryNames.ToArray)
        Me.cboCategory.ComboBox1.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Offers exactly two choices. When the fuel is neither kind, or is still Nothing, no item is
    ''' selected.
    ''' </summary>
    Private Sub InitializeMixTypeCombobox()

        Me.UcCoolMixType.ComboBox1.Items.Clear()
        Me.UcCoolMixType.ComboBox1.Items.Add(ResourcesUtil.GetString(STR_PERCENTAGE_BY_WEIGHT))
        Me.UcCoolMixType.ComboBox1.Items.Add(ResourcesUtil.GetString(STR_FLOW))

        If Me.mobjCustomMixFuel IsNot Nothing Then
            If TypeOf Me.mobjCustomMixFuel Is IMixedFuelPercentage Then
                Me.UcCoolMixType.ComboBox1.SelectedItem = ResourcesUtil.GetString(STR_PERCENTAGE_BY_WEIGHT)
            ElseIf TypeOf Me.mobjCustomMixFuel Is IMixedFuelFlow Then
                Me.UcCoolMixType.ComboBox1.SelectedItem = ResourcesUtil.GetString(STR_FLOW)
            End If
        End If

        ' Left editable so the user can switch composition type, which Mix_TypeChanged handles by
        ' building a new mix object.
        Me.UcCoolMixType.ReadOnly = False

    End Sub

#End Region

#Region "AddEventHandlers"

    ''' <summary>
    ''' Called once, at the end of the constructor. Per-row handlers are attached in AddFuel
    ''' instead, and each rebuild of rows attaches them again.
    ''' </summary>
    Private Sub AddEventHandlers()

        ' The name box and the five user-defined checkboxes go through Txt_TextChanged, which
        ' stores the panel into the fuel and then redraws totals and the OK state.
        AddHandler Me.txtName.TextChanged, AddressOf Txt_TextChanged
        AddHandler Me.CheckBoxHHVCustomValue.Click, AddressOf Txt_TextChanged
        AddHandler Me.CheckBoxLHVCustomValue.Click, AddressOf Txt_TextChanged
        AddHandler Me.chkHasCustomCost.Click, AddressOf Txt_TextChanged
        AddHandler Me.chkCustomCO2.Click, AddressOf Txt_TextChanged
        AddHandler Me.chkHasCustomDensity.Click, AddressOf Txt_TextChanged

        ' Value boxes go to TxtPercent_TextChanged alone, which stores the typed value but skips
        ' RefreshPercentInformations. That method rewrites these same text boxes, so calling it on
        ' every keystroke would reformat the text being typed.
        AddHandler Me.txtHHV.TextChanged, AddressOf TxtPercent_TextChanged
        AddHandler Me.txtLHV.TextChanged, AddressOf TxtPercent_TextChanged
        AddHandler Me.txtCustomCO2.TextChanged, AddressOf TxtPercent_TextChanged
        AddHandler Me.txtCost.TextChanged, AddressOf TxtPercent_TextChanged
        AddHandler Me.txtDensity.TextChanged, AddressOf TxtPercent_TextChanged
        ' Pressing Enter in these boxes commits the value and moves focus; other keys are filtered
        ' by Key_Pressed.
        AddHandler Me.txtHHV.KeyPress, AddressOf Key_Pressed
        AddHandler Me.txtLHV.KeyPress, AddressOf Key_Pressed
        AddHandler Me.txtCustomCO2.KeyPress, AddressOf Key_Pressed
        AddHandler Me.txtCost.KeyPress, AddressOf Key_Pressed
        AddHandler Me.txtDensity.KeyPress, AddressOf Key_Pressed

        ' Each unit change redraws its quantity in the new unit; the composition-type change may
        ' replace the whole mix object.
        AddHandler Me.UcCoolCost.ComboBox1.SelectedValueChanged, AddressOf Cost_UnitChanged
        AddHandler Me.UcCoolHHV.ComboBox1.SelectedValueChanged, AddressOf HHV_UnitChanged
        AddHandler Me.UcCoolLHV.ComboBox1.SelectedValueChanged, AddressOf LHV_UnitChanged
        AddHandler Me.UcCoolCo2.ComboBox1.SelectedValueChanged, AddressOf CO2_UnitChanged
        AddHandler Me.UcCoolDensity.ComboBox1.SelectedValueChanged, AddressOf Density_UnitChanged
        AddHandler Me.UcCoolMixType.ComboBox1.SelectedValueChanged, AddressOf Mix_TypeChanged

        AddHandler Me.cmdOK.Click, AddressOf cmdOK_Click
        AddHandler Me.cmdCancel.Click, AddressOf cmdCancel_Click
        AddHandler Me.cmdAddFuel.Click, AddressOf AddFuel_Click

        ' A new category rebuilds the list of fuels that can be added.
        AddHandler Me.cboCategory.ComboBox1.SelectedValueChanged, AddressOf Category_ValueChanged

    End Sub

    ''' <summary>
    ''' Enter is consumed rather than passed to the text box and runs the full Txt_TextChanged path,
    ''' so the panel and totals refresh. Focus then moves to the next tab stop, wrapping at the end.
    ''' Any other key that IsValidDigit rejects is swallowed, so it never reaches the text.
    ''' </summary>
    Private Sub Key_Pressed(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = ChrW(Keys.Return) Then
            e.Handled = True
            Txt_TextChanged(sender, e)
            If TypeOf sender Is Control Then
                Dim aCntrl As Control = DirectCast(sender, Control)
                SelectNextControl(aCntrl, True, True, True, True)
            End If
        ElseIf Not IsValidDigit(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Redraws rows, then the panel and totals, with mboolIsLoading held so the text written to
    ''' controls does not feed back into the fuel. It does nothing if a refresh or handler is
    ''' already in progress.
    ''' </summary>
    Private Sub RefreshValues()
        If Me.mboolIsLoading Then Return
        If Not mboolIsPercentage Then Return
        Me.mboolIsLoading = True
        RefreshValueCustomFuels()
        RefreshPercentInformations()
        Me.mboolIsLoading = False
    End Sub

#Region "Refresh Value Fuel Preparation"

    ''' <summary>
    ''' Matches each row to its MixList entry by the fuel name shown in lblName. A row whose name is
    ''' no longer in the list (index -1) is left as it is. Percent rows get a fixed read-only "%"
    ''' box; flow rows get an editable unit combo preselected with the entry's stored unit. In both
    ''' cases the value is shown with two decimals, so 12.345 appears as 12.35.
    ''' </summary>
    Private Sub RefreshValueCustomFuels()
        Dim myIndex As New Integer
        myIndex = -1
        Dim mymixpercent As IMixedFuelPercentage
        If TypeOf mobjCustomMixFuel Is IMixedFuelPercentage Then
            mymixpercent = DirectCast(mobjCustomMixFuel, IMixedFuelPercentage)
            For Each oMix In marrCustomFuelControls
                myIndex = mymixpercent.MixList.IndexOf(oMix.lblName.Text)
                If myIndex > -1 And myIndex < mymixpercent.MixList.Count Then
                    'convert to percent if needed
                    RemoveHandler oMix.ucCoolUnit.ComboBox1.SelectedValueChanged, AddressOf Flow_UnitChanged
                    oMix.ucCoolUnit.ComboBox1.Items.Clear()
                    oMix.ucCoolUnit.DefaultValue = "%"
                    oMix.ucCoolUnit.ReadOnly = True

                    oMix.ucCoolUnit.Width = TXTPERCENT_WIDTH
                    oMix.ucCoolUnit.Left = LBLPERCENT_POSITION_LEFT
                    oMix.txtPercentage.Width = TXTPERCENT_WIDTH
                    oMix.txtPercentage.Left = TXTPERCENT_POSITION_LEFT
                    oMix.cmdRemove.Left = CMDREMOVE_POSITION_LEFT
                    oMix.cmdRemove.Width = CMDREMOVE_WIDTH

                    oMix.txtPercentage.Text = FormatNumber(mymixpercent.MixList(myIndex).Percentage, 2)
                End If
            Next
        ElseIf TypeOf mobjCustomMixFuel Is IMixedFuelFlow Then
            Dim mymixflow As IMixedFuelFlow = DirectCast(mobjCustomMixFuel, IMixedFuelFlow)
            For Each oMix In marrCustomFuelControls
                myIndex = mymixflow.MixList.IndexOf(oMix.lblName.Text)
                If myIndex > -1 And myIndex < mymixflow.MixList.Count Then
                    'validate Unit.
                    Dim myFlowUnit As AbstractVolumeFlow.Unit = UnitUtil.SymbolToUnit(mymixflow.MixList(myIndex).Flow.CurrentUnitSymbol,
                                                                                      AbstractVolumeFlow.Unit.BaseUnit)
                    ' When the stored unit symbol resolves to no unit, KiloPerSecond is used for
                    ' both the combo selection and the displayed value.
                    If myFlowUnit Is Nothing Then myFlowUnit = AbstractVolumeFlow.Unit.KiloPerSecond
                    'convert to preferable unit and show it.
                    oMix.ucCoolUnit.ReadOnly = False

                    oMix.ucCoolUnit.Width = TXTFLOW_WIDTH
                    oMix.ucCoolUnit.Left = LBLFLOW_POSITION_LEFT
                    oMix.txtPercentage.Width = TXTFLOW_WIDTH
                    oMix.txtPercentage.Left = TXTFLOW_POSITION_LEFT
                    oMix.cmdRemove.Left = CMDREMOVE_POSITION_LEFT

                    ' The handler is removed around the fill so that filling and preselecting
                    ' units does not run Flow_UnitChanged. It is then added back once, which also
                    ' avoids attaching it twice to a row created by the flow AddFuel.
                    RemoveHandler oMix.ucCoolUnit.ComboBox1.SelectedValueChanged, AddressOf Flow_UnitChanged
                    UnitsHelper.FeedUnitsToComboBox(oMix.ucCoolUnit.ComboBox1, AbstractVolumeFlow.Unit.BaseUnit,,
                                                    myFlowUnit)
                    AddHandler oMix.ucCoolUnit.ComboBox1.SelectedValueChanged, AddressOf Flow_UnitChanged

                    ' Shown in the stored unit, so the number and the unit selected just above
                    ' agree.
                    oMix.txtPercentage.Text = FormatNumber(mymixflow.MixList(myIndex).Flow.Value(myFlowUnit), 2)
                End If
            Next
        End If

    End Sub

#End Region

#Region "Handler"

    ''' <summary>
    ''' The combo's Tag is the row index set in AddFuel, and the row's AllFuelIndex leads to the
    ''' MixList entry. The row text is redrawn in the newly chosen unit, then the flow is stored
    ''' again in that unit with the same quantity, so a later parse of the text reads it in the
    ''' right unit. The flag keeps the text change from being parsed back while the entry is being
    ''' updated.
    ''' </summary>
    Private Sub Flow_UnitChanged(sender As Object, e As EventArgs)
        If mboolIsLoading Then Return
        If Not TypeOf (sender) Is ComboBox Then Return
        If Not TypeOf (mobjCustomMixFuel) Is IMixedFuelFlow Then Return
        mboolIsLoading = True
        Dim cbo As ComboBox = DirectCast(sender, ComboBox)
        Dim myindex As Integer = CInt(cbo.Tag)
        Dim mymix As IMixedFuelFlow = DirectCast(mobjCustomMixFuel, IMixedFuelFlow)
        Dim myFlowUnit As AbstractVolumeFlow.Unit = DirectCast(cbo.SelectedItem, AbstractVolumeFlow.Unit)
        Dim myflow As AbstractVolumeFlow = mymix.MixList(marrCustomFuelControls(myindex).AllFuelIndex).Flow
        marrCustomFuelControls(myindex).txtPercentage.Text = FormatNumber(myflow.Value(myFlowUnit), 2)
        myflow.UpdateProperties(myflow.Value(myFlowUnit), myFlowUnit)
        mboolIsLoading = False
    End Sub

    ''' <summary>
    ''' Full refresh path: stores every panel field into the fuel, then redraws totals, computed
    ''' labels and the OK button. The unit-change handlers call it after clearing mboolIsLoading,
    ''' because it returns at once while the flag is set.
    ''' </summary>
    Private Sub Txt_TextChanged(sender As Object, e As EventArgs)
        If mboolIsLoading Then Return
        TxtPercent_TextChanged(sender, e)
        RefreshPercentInformations()

    End Sub

    ''' <summary>
    ''' Unlike the HHV and LHV handlers, a custom cost is not rebuilt here. The text is redrawn in
    ''' the new unit and then reparsed by Txt_TextChanged as a value in that unit, which stores the
    ''' same quantity again.
    ''' </summary>
    Private Sub Cost_UnitChanged(sender As Object, e As EventArgs)
        If mboolIsLoading Then Return
        mboolIsLoading = True
        Dim myUnit As EnergyCost.EnergyUnit = EnergyCost.SymbolToUnit(CStr(Me.UcCoolCost.ComboBox1.SelectedItem))
        ' Falls back to DollarPerGigaJoule when the selected symbol resolves to no unit.
        If myUnit Is Nothing Then myUnit = EnergyCost.EnergyUnit.DollarPerGigaJoule

        Me.txtCost.Text = FormatNumber(mobjCustomMixFuel.Cost.Value(myUnit), 2)
        Me.lblCost.Text = FormatNumber(mobjCustomMixFuel.CalculateCost.Value(myUnit), 2)
        mboolIsLoading = False
        Txt_TextChanged(sender, e)
    End Sub

    Private Sub HHV_UnitChanged(sender As Object, e As EventArgs)
        If mboolIsLoading Then Return
        mboolIsLoading = True
        ' Heating-value combos hold unit objects and are cast directly; cost and CO2 combos hold
        ' symbols and need SymbolToUnit.
        Dim myUnit As LatentHeat.Unit = DirectCast(Me.UcCoolHHV.ComboBox1.SelectedItem, LatentHeat.Unit)
        If myUnit Is Nothing Then myUnit = LatentHeat.Unit.BaseUnit

        ' With a custom HHV, the stored value is rebuilt in the new unit, keeping the same
        ' quantity. The text is redrawn in either case. Heating values are shown with no decimals.
        If Me.CheckBoxHHVCustomValue.Checked Then
            Me.mobjCustomMixFuel.HHV = New LatentHeat(Me.mobjCustomMixFuel.HHV.Value(myUnit), myUnit)
        End If
        Me.txtHHV.Text = FormatNumber(Me.mobjCustomMixFuel.HHV.Value(myUnit), 0)
        Me.lbHHV.Text = FormatNumber(Me.mobjCustomMixFuel.CalculateHHV.Value(myUnit), 0)
        mboolIsLoading = False
        Txt_TextChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Same steps as HHV_UnitChanged, applied to the lower heating value and its computed label.
    ''' </summary>
    Private Sub LHV_UnitChanged(sender As Object, e As EventArgs)
        If mboolIsLoading Then Return
        mboolIsLoading = True
        Dim myUnit As LatentHeat.Unit = DirectCast(Me.UcCoolLHV.ComboBox1.SelectedItem, LatentHeat.Unit)
        If myUnit Is Nothing Then myUnit = LatentHeat.Unit.BaseUnit

        If Me.CheckBoxLHVCustomValue.Checked Then
            Me.mobjCustomMixFuel.LHV = New LatentHeat(Me.mobjCustomMixFuel.LHV.Value(myUnit), myUnit)
        End If
        Me.txtLHV.Text = FormatNumber(Me.mobjCustomMixFuel.LHV.Value(myUnit), 0)
        Me.lblLHV.Text = FormatNumber(Me.mobjCustomMixFuel.CalculateLHV.Value(myUnit), 0)
        mboolIsLoading = False
        Txt_TextChanged(sender, e)
    End Sub

    ''' <summary>
    ''' The computed CO2 is fetched once and used for both the label and, when no custom value is
    ''' set, the text box. A custom CO2 is rebuilt in the new unit with the fuel's current HHV
    ''' passed into the new Co2Ratio.
    ''' </summary>
    Private Sub CO2_UnitChanged(sender As Object, e As EventArgs)
        If mboolIsLoading Then Return
        mboolIsLoading = True

        Dim mySelectedUnit As Co2Ratio.Co2RatioUnit = Co2Ratio.SymbolToUnit(CStr(Me.UcCoolCo2.ComboBox1.SelectedItem))
        If mySelectedUnit Is Nothing Then mySelectedUnit = Co2Ratio.Co2RatioUnit.KilogramPerKilogram
        Dim myCO2 As Co2Ratio = mobjCustomMixFuel.CalculateCO2Emissions
        If Me.chkCustomCO2.Checked Then
            mobjCustomMixFuel.CO2 = New Co2Ratio(Me.mobjCustomMixFuel.CO2.Value(mySelectedUnit), mobjCustomMixFuel.HHV, mySelectedUnit)
            Me.txtCustomCO2.Text = FormatNumber(Me.mobjCustomMixFuel.CO2.Value(mySelectedUnit), 2)
        Else
            Me.txtCustomCO2.Text = FormatNumber(myCO2.Value(mySelectedUnit), 2)
        End If

        Me.lblCarbonEmission.Text = FormatNumber(myCO2.Value(mySelectedUnit), 2)
        mboolIsLoading = False
        Txt_TextChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Decimals here are DecimalPrecisionBonus + 1, one more than RefreshPercentInformations uses.
    ''' For a bonus of 1 this handler shows two decimals and the next full refresh shows one. A
    ''' custom density is not rebuilt; Txt_TextChanged reparses the redrawn text in the new unit.
    ''' </summary>
    Private Sub Density_UnitChanged(sender As Object, e As EventArgs)
        If mboolIsLoading Then Return
        mboolIsLoading = True

        Dim mySelectedUnit As Density.Unit = DirectCast(Me.UcCoolDensity.ComboBox1.SelectedItem, Density.Unit)
        If mySelectedUnit Is Nothing Then mySelectedUnit = Density.Unit.KiloPerCubicMeter
        Dim myDensity As Decimal = 0
        If Me.chkHasCustomDensity.Checked Then
            Me.txtDensity.Text = FormatNumber(Me.mobjCustomMixFuel.Density.Value(mySelectedUnit), mySelectedUnit.DecimalPrecisionBonus + 1)
        Else
            Me.txtDensity.Text = FormatNumber(Me.mobjCustomMixFuel.CalculateDensity.Value(mySelectedUnit), mySelectedUnit.DecimalPrecisionBonus + 1)
        End If
        Me.lblDensity.Text = FormatNumber(Me.mobjCustomMixFuel.CalculateDensity.Value(mySelectedUnit), mySelectedUnit.DecimalPrecisionBonus + 1)
        mboolIsLoading = False
        Txt_TextChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Switching composition type builds a new mix of the other kind from the current one and
    ''' replaces mobjCustomMixFuel. Rows are not rebuilt: RefreshValues re-lays each existing row
    ''' out for the new kind, matching rows by fuel name. The flag is cleared before RefreshValues,
    ''' since that method returns while it is set.
    ''' </summary>
    Private Sub Mix_TypeChanged(sender As Object, e As EventArgs)
        If mboolIsLoading Then Return
        mboolIsLoading = True
        'if the current composition change...
        'new instance of fuel must be created
        If Me.UcCoolMixType.ComboBox1.SelectedItem = ResourcesUtil.GetString(STR_FLOW) _
            And Not TypeOf Me.mobjCustomMixFuel Is IMixedFuelFlow Then
            mobjCustomMixFuel = New MixedFuelFlow(DirectCast(mobjCustomMixFuel, IMixedFuelPercentage))
            mboolIsLoading = False
            RefreshValues()
        ElseIf Me.UcCoolMixType.ComboBox1.SelectedItem = ResourcesUtil.GetString(STR_PERCENTAGE_BY_WEIGHT) _
            And Not TypeOf Me.mobjCustomMixFuel Is IMixedFuelPercentage Then
            mobjCustomMixFuel = New MixedFuelPercentage(DirectCast(mobjCustomMixFuel, IMixedFuelFlow))
            mboolIsLoading = False
            RefreshValues()
        End If

        ' Also covers the case where the selection already matches the current kind and nothing is
        ' rebuilt.
        mboolIsLoading = False
    End Sub

    ''' <summary>
    ''' Rebuilt from scratch; the previous selection is kept if that fuel is still offered.
    ''' </summary>
    Private Sub Category_ValueChanged(sender As Object, e As EventArgs)
        UpdateAvailablePercentFuelList()
    End Sub

    ''' <summary>
    ''' Stores the whole property panel into the fuel. For each of HHV, LHV, CO2, density and cost,
    ''' the checkbox enables the text box and sets the matching HasCustom flag. Text that parses is
    ''' stored in the selected unit and shown black. Text that does not parse turns red and the
    ''' computed value is stored instead, leaving the text as typed. Without a custom value, the
    ''' computed value is stored and written into the text box. HHV is handled before CO2 and cost,
    ''' and density before cost, because those later values are built from the fuel's HHV and
    ''' density.
    ''' </summary>
    Private Sub TxtPercent_TextChanged(sender As Object, e As EventArgs)
        If mboolIsLoading Then Return
        mboolIsLoading = True
        Dim value As Decimal = 0
        Dim myIndex As Integer = -1

        ' Each unit falls back to a fixed default when its combo resolves to no unit, so the parse
        ' below always has a unit.
        Dim mySelectedCostUnit As EnergyCost.EnergyUnit = EnergyCost.SymbolToUnit(CStr(Me.UcCoolCost.ComboBox1.SelectedItem))
        If mySelectedCostUnit Is Nothing Then mySelectedCostUnit = EnergyCost.EnergyUnit.DollarPerGigaJoule

        Dim mySelectedHHVUnit As LatentHeat.Unit = DirectCast(Me.UcCoolHHV.ComboBox1.SelectedItem, LatentHeat.Unit)
        If mySelectedHHVUnit Is Nothing Then mySelectedHHVUnit = LatentHeat.Unit.KiloJouleKilo

        Dim mySelectedLHVUnit As LatentHeat.Unit = DirectCast(Me.UcCoolLHV.ComboBox1.SelectedItem, LatentHeat.Unit)
        If mySelectedLHVUnit Is Nothing Then mySelectedLHVUnit = LatentHeat.Unit.KiloJouleKilo

        Dim mySelectedDensityUnit As Density.Unit = DirectCast(Me.UcCoolDensity.ComboBox1.SelectedItem, Density.Unit)
        If mySelectedDensityUnit Is Nothing Then mySelectedDensityUnit = Density.Unit.KiloPerCubicMeter

        Dim mySelectedCO2Unit As Co2Ratio.Co2RatioUnit = Co2Ratio.SymbolToUnit(CStr(Me.UcCoolCo2.ComboBox1.SelectedItem))
        If mySelectedCO2Unit Is Nothing Then mySelectedCO2Unit = Co2Ratio.Co2RatioUnit.KilogramPerKilogram

        Me.txtHHV.Enabled = Me.CheckBoxHHVCustomValue.Checked
        If Me.CheckBoxHHVCustomValue.Checked Then
            Me.mobjCustomMixFuel.HasCustomHHV = True
            ' Decimal.TryParse uses the current culture, so the group and decimal separators
            ' written by FormatNumber parse back. For example "abc" fails: the box turns red and
            ' HHV reverts to CalculateHHV.
            If Not Decimal.TryParse(Me.txtHHV.Text, value) Then
                Me.txtHHV.ForeColor = Color.Red
                Me.mobjCustomMixFuel.HHV = Me.mobjCustomMixFuel.CalculateHHV
            Else
                Me.mobjCustomMixFuel.HHV = New LatentHeat(value, mySelectedHHVUnit)
                Me.txtHHV.ForeColor = Color.Black
            End If
        Else
            Me.mobjCustomMixFuel.HasCustomHHV = False
            Me.mobjCustomMixFuel.HHV = Me.mobjCustomMixFuel.CalculateHHV
            Me.txtHHV.Text = FormatNumber(Me.mobjCustomMixFuel.HHV.Value(mySelectedHHVUnit), 0)
        End If

        Me.txtLHV.Enabled = Me.CheckBoxLHVCustomValue.Checked
        If Me.CheckBoxLHVCustomValue.Checked Then
            Me.mobjCustomMixFuel.HasCustomLHV = True
            If Not Decimal.TryParse(Me.txtLHV.Text, value) Then
                Me.txtLHV.ForeColor = Color.Red
                Me.mobjCustomMixFuel.LHV = Me.mobjCustomMixFuel.CalculateLHV
            Else
                Me.mobjCustomMixFuel.LHV = New LatentHeat(value, mySelectedLHVUnit)
                Me.txtLHV.ForeColor = Color.Black
            End If
        Else
            Me.mobjCustomMixFuel.HasCustomLHV = False
            Me.mobjCustomMixFuel.LHV = Me.mobjCustomMixFuel.CalculateLHV
            Me.txtLHV.Text = FormatNumber(Me.mobjCustomMixFuel.LHV.Value(mySelectedLHVUnit), 0)
        End If

        Me.txtCustomCO2.Enabled = Me.chkCustomCO2.Checked
        Me.mobjCustomMixFuel.HasCustomCO2 = Me.chkCustomCO2.Checked

        If Me.chkCustomCO2.Checked Then
            If Not Decimal.TryParse(Me.txtCustomCO2.Text, value) Then
                Me.txtCustomCO2.ForeColor = Color.Red
                ' The fallback for unparseable CO2 text comes from the fuel's Properties with the
                ' HHV just stored, not from CalculateCO2Emissions.
                Me.mobjCustomMixFuel.CO2 = Me.mobjCustomMixFuel.Properties.CalculateCO2Ratio(Me.mobjCustomMixFuel.HHV)
            Else
                Me.mobjCustomMixFuel.CO2 = New Co2Ratio(value, Me.mobjCustomMixFuel.HHV, mySelectedCO2Unit)
                Me.txtCustomCO2.ForeColor = Color.Black
            End If
        Else
            Me.txtCustomCO2.Text = FormatNumber(Me.mobjCustomMixFuel.CalculateCO2Emissions.Value(mySelectedCO2Unit), 2)
        End If

        Me.txtDensity.Enabled = chkHasCustomDensity.Checked
        Me.mobjCustomMixFuel.HasCustomDensity = chkHasCustomDensity.Checked
        If Me.chkHasCustomDensity.Checked Then
            If Not Decimal.TryParse(Me.txtDensity.Text, value) Then
                Me.txtDensity.ForeColor = Color.Red
                Me.mobjCustomMixFuel.Density = Me.mobjCustomMixFuel.CalculateDensity()
            Else
                Me.txtDensity.ForeColor = Color.Black
                Me.mobjCustomMixFuel.Density = New Density(value, mySelectedDensityUnit)
            End If
        Else
            Me.txtDensity.Text = FormatNumber(Me.mobjCustomMixFuel.CalculateDensity.Value(mySelectedDensityUnit), mySelectedDensityUnit.DecimalPrecisionBonus + 1)
        End If
        ' The computed cost label is redrawn here, after HHV and density were stored and before
        ' the custom cost is handled.
        Me.lblCost.Text = FormatNumber(Me.mobjCustomMixFuel.CalculateCost.Value(mySelectedCostUnit), 2)
        Me.txtCost.Enabled = chkHasCustomCost.Checked
        Me.mobjCustomMixFuel.HasCustomCost = chkHasCustomCost.Checked
        If Me.chkHasCustomCost.Checked Then
            If Not Decimal.TryParse(Me.txtCost.Text, value) Then
                Me.txtCost.ForeColor = Color.Red
                Me.mobjCustomMixFuel.Cost = Me.mobjCustomMixFuel.CalculateCost
            Else
                Me.txtCost.ForeColor = Color.Black
                ' When both HHV and density are valid numbers they are passed into the new
                ' EnergyCost with the typed value. Otherwise the cost holds only the value and
                ' unit.
                If UnitUtil.AreValidNumbers(Me.mobjCustomMixFuel.HHV, Me.mobjCustomMixFuel.Density) Then
                    Me.mobjCustomMixFuel.Cost = New EnergyCost(value, Me.mobjCustomMixFuel.HHV, mySelectedCostUnit, Me.mobjCustomMixFuel.Density)
                Else
                    Me.mobjCustomMixFuel.Cost = New EnergyCost(value, mySelectedCostUnit)
                End If
            End If
        Else
            Me.txtCost.Text = FormatNumber(Me.mobjCustomMixFuel.CalculateCost.Value(mySelectedCostUnit), 2)
        End If
        ' The name is copied on every call, so the empty-name test at the end of
        ' RefreshPercentInformations sees the latest text.
        Me.mobjCustomMixFuel.Name = Me.txtName.Text

        mboolIsLoading = False
    End Sub

    ''' <summary>
    ''' Brings the checkboxes and enabled states in line with the fuel's HasCustom flags, then
    ''' computes the total and redraws all derived values. Setting Checked here does not raise the
    ''' Click events the checkboxes are wired to. When reached from Txt_TextChanged or a row edit,
    ''' mboolIsLoading is False, so each text box written below raises TxtPercent_TextChanged, which
    ''' reads the panel back into the fuel.
    ''' </summary>
    Private Sub RefreshPercentInformations()
        If Not mboolIsPercentage Then Exit Sub
        Me.CheckBoxHHVCustomValue.Checked = Me.mobjCustomMixFuel.HasCustomHHV
        Me.CheckBoxLHVCustomValue.Checked = Me.mobjCustomMixFuel.HasCustomLHV
        Me.chkCustomCO2.Checked = Me.mobjCustomMixFuel.HasCustomCO2
        Me.chkHasCustomCost.Checked = Me.mobjCustomMixFuel.HasCustomCost
        Me.chkHasCustomDensity.Checked = Me.mobjCustomMixFuel.HasCustomDensity

        Me.txtDensity.Enabled = Me.mobjCustomMixFuel.HasCustomDensity
        Me.txtHHV.Enabled = Me.mobjCustomMixFuel.HasCustomHHV
        Me.txtLHV.Enabled = Me.mobjCustomMixFuel.HasCustomLHV
        Me.txtCustomCO2.Enabled = Me.mobjCustomMixFuel.HasCustomCO2
        Me.txtCost.Enabled = Me.mobjCustomMixFuel.HasCustomCost
        Me.txtDensity.Enabled = Me.mobjCustomMixFuel.HasCustomDensity

        Dim total As Decimal = 0

        ' The total is the sum of percentages for a percentage mix, or the total flow labelled in
        ' KiloPerSecond for a flow mix. When the fuel is neither kind the total stays 0.
        If TypeOf Me.mobjCustomMixFuel Is IMixedFuelPercentage Then
            total = DirectCast(Me.mobjCustomMixFuel, IMixedFuelPercentage).MixList.CalculateTotalPercent
            Me.UcCoolTotal.DefaultValue = "%"
        ElseIf TypeOf Me.mobjCustomMixFuel Is IMixedFuelFlow Then
            total = DirectCast(Me.mobjCustomMixFuel, IMixedFuelFlow).MixList.CalculateTotalFlow
            Me.UcCoolTotal.DefaultValue = AbstractVolumeFlow.Unit.KiloPerSecond.Symbol
        End If

        ' One decimal only: entries of 60 and 39.95 give 99.95, shown as 100.0, while the range
        ' test below uses the unrounded total.
        Me.lblTotal.Text = FormatNumber(total, 1)

        ' The total must lie strictly between MIN_TOTAL and MAX_TOTAL. Outside that range the
        ' computed labels show dashes and OK is disabled, so an unbalanced mix cannot be accepted.
        If total <= Me.mobjCustomMixFuel.MIN_TOTAL _
            Or total >= Me.mobjCustomMixFuel.MAX_TOTAL Then
            'do not allow automatic refresh
            Me.lblTotal.ForeColor = Color.Red

            Me.lbHHV.Text = "---"
            Me.lblLHV.Text = "---"
            If Not Me.CheckBoxHHVCustomValue.Checked Then
                ' The flag is held while blanking, so the cleared text does not run
                ' TxtPercent_TextChanged. That handler would write the computed value straight
                ' back into a non-custom box. Custom boxes keep their text, and the CO2, cost and
                ' density boxes are not cleared.
                mboolIsLoading = True
                Me.txtHHV.Text = ""
                mboolIsLoading = False
            End If
            If Not Me.CheckBoxLHVCustomValue.Checked Then
                mboolIsLoading = True
                Me.txtLHV.Text = ""
                mboolIsLoading = False
            End If
            Me.lblCarbonEmission.Text = "---"
            Me.cmdOK.Enabled = False
        Else
            Me.lblTotal.ForeColor = Color.Black
            Dim mySelectedCostUnit As EnergyCost.EnergyUnit = EnergyCost.SymbolToUnit(CStr(Me.UcCoolCost.ComboBox1.SelectedItem))
            If mySelectedCostUnit Is Nothing Then mySelectedCostUnit = EnergyCost.EnergyUnit.DollarPerGigaJoule

            Dim mySelectedHHVUnit As LatentHeat.Unit = DirectCast(Me.UcCoolHHV.ComboBox1.SelectedItem, LatentHeat.Unit)
            If mySelectedHHVUnit Is Nothing Then mySelectedHHVUnit = LatentHeat.Unit.KiloJouleKilo

            Dim mySelectedLHVUnit As LatentHeat.Unit = DirectCast(Me.UcCoolLHV.ComboBox1.SelectedItem, LatentHeat.Unit)
            If mySelectedLHVUnit Is Nothing Then mySelectedLHVUnit = LatentHeat.Unit.KiloJouleKilo
            Dim mySelectedDensityUnit As Density.Unit = DirectCast(Me.UcCoolDensity.ComboBox1.SelectedItem, Density.Unit)
            If mySelectedDensityUnit Is Nothing Then mySelectedDensityUnit = Density.Unit.KiloPerCubicMeter

            Dim mySelectedCO2Unit As Co2Ratio.Co2RatioUnit = Co2Ratio.SymbolToUnit(CStr(Me.UcCoolCo2.ComboBox1.SelectedItem))
            If mySelectedCO2Unit Is Nothing Then mySelectedCO2Unit = Co2Ratio.Co2RatioUnit.KilogramPerKilogram

            ' Labels always show the computed values. Each text box shows the stored custom value
            ' when its HasCustom flag is set, otherwise the computed one, so the two match unless
            ' the user overrides.
            Me.lbHHV.Text = FormatNumber(Me.mobjCustomMixFuel.CalculateHHV.Value(mySelectedHHVUnit), 0)
            Me.lblLHV.Text = FormatNumber(Me.mobjCustomMixFuel.CalculateLHV.Value(mySelectedLHVUnit), 0)

            If Me.mobjCustomMixFuel.HasCustomHHV Then
                Me.txtHHV.Text = FormatNumber(Me.mobjCustomMixFuel.HHV.Value(mySelectedHHVUnit), 0)
            Else
                Me.txtHHV.Text = FormatNumber(Me.mobjCustomMixFuel.CalculateHHV.Value(mySelectedHHVUnit), 0)
            End If
            If Me.mobjCustomMixFuel.HasCustomLHV Then
                Me.txtLHV.Text = FormatNumber(Me.mobjCustomMixFuel.LHV.Value(mySelectedLHVUnit), 0)
            Else
                Me.txtLHV.Text = FormatNumber(Me.mobjCustomMixFuel.CalculateLHV.Value(mySelectedLHVUnit), 0)
            End If

            Me.lblCarbonEmission.Text = FormatNumber(Me.mobjCustomMixFuel.CalculateCO2Emissions.Value(mySelectedCO2Unit), 2)
            If Me.mobjCustomMixFuel.HasCustomCO2 Then
                Me.txtCustomCO2.Text = FormatNumber(Me.mobjCustomMixFuel.CO2.Value(mySelectedCO2Unit), 2)
            Else
                Me.txtCustomCO2.Text = FormatNumber(Me.mobjCustomMixFuel.CalculateCO2Emissions.Value(mySelectedCO2Unit), 2)
            End If

            Me.lblCost.Text = FormatNumber(Me.mobjCustomMixFuel.CalculateCost.Value(mySelectedCostUnit), 2)
            If Me.mobjCustomMixFuel.HasCustomCost Then
                Me.txtCost.Text = FormatNumber(Me.mobjCustomMixFuel.Cost.Value(mySelectedCostUnit), 2)
            Else
                Me.txtCost.Text = FormatNumber(Me.mobjCustomMixFuel.CalculateCost.Value(mySelectedCostUnit), 2)
            End If

            ' Density uses DecimalPrecisionBonus decimals here, while Density_UnitChanged uses one
            ' more.
            Me.lblDensity.Text = FormatNumber(Me.mobjCustomMixFuel.CalculateDensity.Value(mySelectedDensityUnit),
                                              mySelectedDensityUnit.DecimalPrecisionBonus)
            If Me.mobjCustomMixFuel.HasCustomDensity Then
                Me.txtDensity.Text = FormatNumber(Me.mobjCustomMixFuel.Density.Value(mySelectedDensityUnit),
                                                  mySelectedDensityUnit.DecimalPrecisionBonus)
            Else
                Me.txtDensity.Text = FormatNumber(Me.mobjCustomMixFuel.CalculateDensity.Value(mySelectedDensityUnit),
                                                  mySelectedDensityUnit.DecimalPrecisionBonus)
            End If
            Me.cmdOK.Enabled = True
        End If

        ' An empty name disables OK even when the total is in range.
        If IsNullOrEmptyString(mobjCustomMixFuel.Name) Then
            Me.cmdOK.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the fuel picker. Offered fuels are all fuels, or those of the selected category,
    ''' minus an ignore list: the names from GenerateIgnoreFuelList for this mix, the mix's own name
    ''' so it cannot contain itself, and every fuel already in MixList. The earlier selection is
    ''' restored if still offered, otherwise the first item is selected, and with no items the
    ''' button text is blanked.
    ''' </summary>
    Private Sub UpdateAvailablePercentFuelList()
        Dim strSelected As String = ""
        If Me.cboAvailableFuels.ComboBox1.SelectedIndex > -1 Then
            ' A stale SelectedIndex past the item count, or any exception while reading the
            ' selection, drops the selection instead of carrying it over.
            Try
                If Not Me.cboAvailableFuels.ComboBox1.SelectedIndex < Me.cboAvailableFuels.ComboBox1.Items.Count Then
                    Me.cboAvailableFuels.ComboBox1.SelectedIndex = -1
                    Me.cboAvailableFuels.ComboBox1.SelectedItem = Nothing
                Else
                    If Not Me.cboAvailableFuels.ComboBox1.SelectedItem Is Nothing Then
                        strSelected = CStr(Me.cboAvailableFuels.ComboBox1.SelectedItem)
                    End If
                End If
            Catch
                Me.cboAvailableFuels.ComboBox1.SelectedIndex = -1
                Me.cboAvailableFuels.ComboBox1.SelectedItem = Nothing
            End Try
        End If

        Dim listIgnore As List(Of String) = Fuels.GenerateIgnoreFuelList(mobjCustomMixFuel.Name, Fuels.Custom)
        listIgnore.Add(mobjCustomMixFuel.Name)

        If TypeOf Me.mobjCustomMixFuel Is IMixedFuelPercentage Then
            For Each mix As FuelMixPercentProperties In DirectCast(Me.mobjCustomMixFuel, IMixedFuelPercentage).MixList
                listIgnore.Add(mix.Fuel.Name)
            Next
        ElseIf TypeOf Me.mobjCustomMixFuel Is IMixedFuelFlow Then
            For Each mix As FuelMixFlowProperties In DirectCast(Me.mobjCustomMixFuel, IMixedFuelFlow).MixList
                listIgnore.Add(mix.Fuel.Name)
            Next
        End If

        Me.cboAvailableFuels.ComboBox1.Items.Clear()
        Dim availableFuels As IEnumerable(Of String)
        ' With no category selected, or the category equal to the string selected in
        ' InitializeComboBoxes, the list is not filtered by category.
        If Me.cboCategory.ComboBox1.SelectedItem Is Nothing _
            OrElse Me.cboCategory.ComboBox1.SelectedItem = ResourcesUtil.GetString(6149) Then
            availableFuels = Fuels.GenerateAllFuelsNameList(False)
        Else
            availableFuels = Fuels.GenerateAllFuelsNameList(CStr(Me.cboCategory.ComboBox1.SelectedItem), False)
        End If

        For Each strfuel As String In availableFuels
            If Not listIgnore.Contains(strfuel) Then
                Me.cboAvailableFuels.ComboBox1.Items.Add(strfuel)
            End If
        Next

        If Not IsNullOrEmptyString(strSelected) And Me.cboAvailableFuels.ComboBox1.Items.Contains(strSelected) Then
            Me.cboAvailableFuels.ComboBox1.SelectedItem = strSelected
        ElseIf Me.cboAvailableFuels.ComboBox1.Items.Count > 0 Then
            Me.cboAvailableFuels.ComboBox1.SelectedIndex = 0
        Else
            Me.cboAvailableFuels.Button1.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Removes rows from last to first so each RemoveAt leaves the indexes still to be visited
    ''' unchanged.
    ''' </summary>
    Private Sub RemoveAllMixControls()

        Me.SuspendLayout()

        For I As Integer = marrCustomFuelControls.Count - 1 To 0 Step -1
            RemoveMixControl(I)
        Next

        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Removes the MixList entry behind row ControlIndex, tears down every row from last to first,
    ''' then rebuilds rows from MixList. Row slots, Tags and AllFuelIndex become 0..n-1 again. For
    ''' example, removing row 1 of three leaves two rows at y 46 and 72 with Tags 0 and 1. The
    ''' removed fuel is offered again by the picker afterwards.
    ''' </summary>
    Private Sub RemoveFuel(ControlIndex As Integer)
        Me.SuspendLayout()

        For I As Integer = marrCustomFuelControls.Count - 1 To 0 Step -1

            If I = ControlIndex Then
                If TypeOf Me.mobjCustomMixFuel Is IMixedFuelPercentage Then
                    ' The entry to remove is found through the row's AllFuelIndex, not the row
                    ' index itself.
                    DirectCast(mobjCustomMixFuel, IMixedFuelPercentage).MixList.RemoveAt(marrCustomFuelControls(I).AllFuelIndex)
                ElseIf TypeOf Me.mobjCustomMixFuel Is IMixedFuelFlow Then
                    DirectCast(mobjCustomMixFuel, IMixedFuelFlow).MixList.RemoveAt(marrCustomFuelControls(I).AllFuelIndex)
                End If
            End If
            RemoveMixControl(I)
        Next

        If TypeOf Me.mobjCustomMixFuel Is IMixedFuelPercentage Then
            Dim myMix As IMixedFuelPercentage = DirectCast(mobjCustomMixFuel, IMixedFuelPercentage)
            For i As Integer = 0 To myMix.MixList.Count - 1
                AddFuel(myMix.MixList(i), i)
            Next
        ElseIf TypeOf Me.mobjCustomMixFuel Is IMixedFuelFlow Then
            Dim myMix As IMixedFuelFlow = DirectCast(mobjCustomMixFuel, IMixedFuelFlow)
            For i As Integer = 0 To myMix.MixList.Count - 1
                AddFuel(myMix.MixList(i), i)
            Next
        End If
        ' Redraws the rebuilt rows and the totals, which now exclude the removed fuel.
        RefreshValues()
        UpdateAvailablePercentFuelList()

        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' An out-of-range index is ignored. Handlers are detached and the four controls are taken out
    ''' of the group before disposal, then the entry is removed, which shifts every later entry down
    ''' by one.
    ''' </summary>
    Private Sub RemoveMixControl(ControlIndex As Integer)
        If marrCustomFuelControls.Count <= ControlIndex Then Exit Sub
        Dim fuelCtrl As structMixControls = marrCustomFuelControls(ControlIndex)
        RemoveHandler fuelCtrl.txtPercentage.TextChanged, AddressOf CustomFuelTxt_TextChanged
        RemoveHandler fuelCtrl.cmdRemove.Click, AddressOf Fuel_Remove
        Me.GroupCustomFuels.Controls.Remove(fuelCtrl.lblName)
        Me.GroupCustomFuels.Controls.Remove(fuelCtrl.ucCoolUnit)
        Me.GroupCustomFuels.Controls.Remove(fuelCtrl.txtPercentage)
        Me.GroupCustomFuels.Controls.Remove(fuelCtrl.cmdRemove)
        fuelCtrl.Dispose()
        marrCustomFuelControls.RemoveAt(ControlIndex)
    End Sub

#End Region

#Region "Add a Fuel mix"
    ''' <summary>
    ''' Builds one row for a percentage entry at slot OrdinalPosition and returns its index in
    ''' marrCustomFuelControls. The row's value is tied to the MixList entry whose fuel name
    ''' matches; if none matches, AllFuelIndex stays -1 and CustomFuelTxtPercent_TextChanged ignores
    ''' edits to that row.
    ''' </summary>
    Private Function AddFuel(FuelProperty As FuelMixPercentProperties,
                             OrdinalPosition As Integer) As Integer
        Me.SuspendLayout()
        Dim FuelCtrl As New structMixControls(FuelProperty.Fuel.Name)

        Dim pt As New Point()
        AddHandler FuelCtrl.txtPercentage.TextChanged, AddressOf CustomFuelTxt_TextChanged
        AddHandler FuelCtrl.cmdRemove.Click, AddressOf Fuel_Remove

        Me.GroupCustomFuels.Controls.Add(FuelCtrl.lblName)
        Me.GroupCustomFuels.Controls.Add(FuelCtrl.ucCoolUnit)
        Me.GroupCustomFuels.Controls.Add(FuelCtrl.txtPercentage)
        Me.GroupCustomFuels.Controls.Add(FuelCtrl.cmdRemove)

        ' y = 46 + 26 * ordinal; for ordinal 2 the label sits at 98.
        pt = New Point(LBLNAME_POSITION_LEFT, STARTING_POSITION_Y + (OrdinalPosition * MARGINVERTICALDISTANCE))

        FuelCtrl.lblName.Location = pt
        FuelCtrl.lblName.Anchor = AnchorStyles.Left Or AnchorStyles.Top

        pt = New Point(LBLPERCENT_POSITION_LEFT, STARTING_POSITION_Y + OrdinalPosition * MARGINVERTICALDISTANCE)
        FuelCtrl.ucCoolUnit.Location = pt
        FuelCtrl.ucCoolUnit.ReadOnly = True
        FuelCtrl.ucCoolUnit.Button.Text = "%"
        FuelCtrl.ucCoolUnit.Width = PERCENT_WIDTH
        FuelCtrl.ucCoolUnit.Anchor = AnchorStyles.Top Or AnchorStyles.Right

        ' The value box is placed at 47 + 26 * ordinal, one pixel below the label and unit box.
        pt = New Point(TXTPERCENT_POSITION_LEFT, 47 + OrdinalPosition * MARGINVERTICALDISTANCE)
        FuelCtrl.txtPercentage.Location = pt
        FuelCtrl.txtPercentage.Width = TXTPERCENT_WIDTH
        FuelCtrl.txtPercentage.Anchor = AnchorStyles.Top Or AnchorStyles.Right

        ' The remove button's y is 45 + ordinal * 26, which is 97 for
        ' ordinal 2.
        pt = New Point(CMDREMOVE_POSITION_LEFT, 45 + OrdinalPosition * MARGINVERTICALDISTANCE)
        FuelCtrl.cmdRemove.Location = pt
        FuelCtrl.cmdRemove.Width = CMDREMOVE_WIDTH
        FuelCtrl.cmdRemove.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        FuelCtrl.cmdRemove.Text = ResourcesUtil.GetString(STR_REMOVE)

        ColorTheme.ApplyThemeTo(FuelCtrl.cmdRemove, mColorTheme)
        ColorTheme.ApplyThemeTo(FuelCtrl.ucCoolUnit, mColorTheme)

        ' The matching entry is found by scanning for the fuel name, and its percentage is shown
        ' with one decimal until RefreshValueCustomFuels redraws it with two.
        Dim fuelCtrlTagIndex As Integer = -1
        FuelCtrl.AllFuelIndex = -1
        If TypeOf mobjCustomMixFuel Is IMixedFuelPercentage Then
            Dim mixcoll As IMixedFuelPercentage = DirectCast(mobjCustomMixFuel, IMixedFuelPercentage)
            For Each oMix In mixcoll.MixList
                If oMix.Fuel.Name.Equals(FuelProperty.Fuel.Name) Then
                    FuelCtrl.AllFuelIndex = mixcoll.MixList.IndexOf(oMix.Fuel.Name)
                    FuelCtrl.txtPercentage.Text = FormatNumber(oMix.Percentage, 1)
                    Exit For
                End If
            Next
        End If

        ' pt still holds the remove button position, so the group grows to 35 below the row just
        ' placed, e.g. 97 + 35 = 132 for ordinal 2.
        Me.GroupCustomFuels.Height = pt.Y + 35
        marrCustomFuelControls.Add(FuelCtrl)
        ' The row's list index is written into the Tags that Flow_UnitChanged, Fuel_Remove and
        ' CustomFuelTxtPercent_TextChanged read back to find the row.
        fuelCtrlTagIndex = marrCustomFuelControls.IndexOf(FuelCtrl)
        FuelCtrl.txtPercentage.Tag = fuelCtrlTagIndex
        FuelCtrl.ucCoolUnit.ComboBox1.Tag = fuelCtrlTagIndex
        FuelCtrl.cmdRemove.Tag = fuelCtrlTagIndex
        marrCustomFuelControls(fuelCtrlTagIndex) = FuelCtrl
        Me.ResumeLayout(False)
        Return fuelCtrlTagIndex
    End Function

    ''' <summary>
    ''' Flow counterpart of the percentage AddFuel. The unit combo is editable and preselects the
    ''' entry's stored flow unit, falling back to KiloPerSecond. The value is shown in that unit
    ''' with one decimal. AllFuelIndex is looked up only when the mix is a flow mix.
    ''' </summary>
    Private Function AddFuel(FuelProperty As FuelMixFlowProperties,
                             OrdinalPosition As Integer) As Integer
        Me.SuspendLayout()
        Dim FuelCtrl As New structMixControls(FuelProperty.Fuel.Name)
        Dim myFlowUnit As AbstractVolumeFlow.Unit = UnitUtil.SymbolToUnit(FuelProperty.Flow.CurrentUnitSymbol,
                                                                          AbstractVolumeFlow.Unit.BaseUnit)
        If myFlowUnit Is Nothing Then myFlowUnit = AbstractVolumeFlow.Unit.KiloPerSecond

        Dim pt As New Point()
        AddHandler FuelCtrl.txtPercentage.TextChanged, AddressOf CustomFuelTxt_TextChanged
        AddHandler FuelCtrl.cmdRemove.Click, AddressOf Fuel_Remove
        Me.GroupCustomFuels.Controls.Add(FuelCtrl.lblName)
        Me.GroupCustomFuels.Controls.Add(FuelCtrl.ucCoolUnit)
        Me.GroupCustomFuels.Controls.Add(FuelCtrl.txtPercentage)
        Me.GroupCustomFuels.Controls.Add(FuelCtrl.cmdRemove)

        pt = New Point(LBLNAME_POSITION_LEFT, STARTING_POSITION_Y + OrdinalPosition * MARGINVERTICALDISTANCE)

        FuelCtrl.lblName.Location = pt
        FuelCtrl.lblName.Anchor = AnchorStyles.Left Or AnchorStyles.Top

        pt = New Point(LBLFLOW_POSITION_LEFT, STARTING_POSITION_Y + OrdinalPosition * MARGINVERTICALDISTANCE)
        FuelCtrl.ucCoolUnit.Location = pt
        FuelCtrl.ucCoolUnit.ReadOnly = False
        FuelCtrl.ucCoolUnit.Width = FLOW_WIDTH
        UnitsHelper.FeedUnitsToComboBox(FuelCtrl.ucCoolUnit.ComboBox1, AbstractVolumeFlow.Unit.BaseUnit,,
                                        myFlowUnit)
        FuelCtrl.ucCoolUnit.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        ' Attached after the combo is filled, so filling and preselecting the unit does not run
        ' Flow_UnitChanged.
        AddHandler FuelCtrl.ucCoolUnit.ComboBox1.SelectedValueChanged, AddressOf Flow_UnitChanged

        pt = New Point(TXTFLOW_POSITION_LEFT, 47 + OrdinalPosition * MARGINVERTICALDISTANCE)
        FuelCtrl.txtPercentage.Location = pt
        FuelCtrl.txtPercentage.Width = TXTFLOW_WIDTH
        FuelCtrl.txtPercentage.Text = FormatNumber(FuelProperty.Flow.Value(myFlowUnit), 1)
        FuelCtrl.txtPercentage.Anchor = AnchorStyles.Top Or AnchorStyles.Right

        pt = New Point(CMDREMOVE_POSITION_LEFT, 45 + OrdinalPosition * MARGINVERTICALDISTANCE)
        FuelCtrl.cmdRemove.Location = pt
        FuelCtrl.cmdRemove.Width = CMDREMOVE_WIDTH
        FuelCtrl.cmdRemove.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        FuelCtrl.cmdRemove.Text = ResourcesUtil.GetString(STR_REMOVE)

        ColorTheme.ApplyThemeTo(FuelCtrl.cmdRemove, mColorTheme)
        ColorTheme.ApplyThemeTo(FuelCtrl.ucCoolUnit, mColorTheme)

        Dim fuelCtrlTagIndex As Integer = -1
        FuelCtrl.AllFuelIndex = -1
        If TypeOf mobjCustomMixFuel Is IMixedFuelFlow Then
            Dim mixcoll As IMixedFuelFlow = DirectCast(mobjCustomMixFuel, IMixedFuelFlow)
            For Each oMix In mixcoll.MixList
                If oMix.Fuel.Name.Equals(FuelProperty.Fuel.Name) Then
                    FuelCtrl.AllFuelIndex = mixcoll.MixList.IndexOf(oMix.Fuel.Name)
                    Exit For
                End If
            Next
        End If

        Me.GroupCustomFuels.Height = pt.Y + 35
        marrCustomFuelControls.Add(FuelCtrl)
        fuelCtrlTagIndex = marrCustomFuelControls.IndexOf(FuelCtrl)
        FuelCtrl.txtPercentage.Tag = fuelCtrlTagIndex
        FuelCtrl.ucCoolUnit.ComboBox1.Tag = fuelCtrlTagIndex
        FuelCtrl.cmdRemove.Tag = fuelCtrlTagIndex
        marrCustomFuelControls(fuelCtrlTagIndex) = FuelCtrl
        Me.ResumeLayout(False)
        Return fuelCtrlTagIndex
    End Function

#End Region

#Region "Fuel Remove"

    ''' <summary>
    ''' The button's Tag is its row index from AddFuel; the click is ignored while a refresh is
    ''' running.
    ''' </summary>
    Private Sub Fuel_Remove(sender As Object, e As EventArgs)
        If mboolIsLoading Then Exit Sub
        If TypeOf (sender) Is Button Then
            Dim myButton As Button
            myButton = DirectCast(sender, Button)

            RemoveFuel(CInt(myButton.Tag))
        End If
    End Sub

#End Region

#Region "Control Handler"

    Private Sub CustomFuelTxt_TextChanged(sender As Object, e As EventArgs)
        If mboolIsLoading Then Exit Sub
        CustomFuelTxtPercent_TextChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Parses the row's text and stores it in the matching MixList entry. For a percentage mix it
    ''' sets Percentage; for a flow mix it builds a new VolumeFlowLiquid from the value, the fuel's
    ''' density and the unit selected in the row's combo. Text that does not parse, or a row without
    ''' an entry, leaves the mix unchanged, but totals are still redrawn.
    ''' </summary>
    Private Sub CustomFuelTxtPercent_TextChanged(sender As Object, e As EventArgs)
        If mboolIsLoading Then Exit Sub
        Dim txt As TextBox = DirectCast(sender, TextBox)
        Dim cntrlIndex As Integer = -1
        Dim allFuelIndex As Integer = -1
        Dim value As Decimal = 0
        If txt.Tag IsNot Nothing Then cntrlIndex = CInt(txt.Tag)
        If cntrlIndex > -1 Then allFuelIndex = marrCustomFuelControls(cntrlIndex).AllFuelIndex

        If allFuelIndex > -1 Then
            If Decimal.TryParse(txt.Text, value) Then
                'refresh inside ICustomMix
                If TypeOf Me.mobjCustomMixFuel Is IMixedFuelPercentage Then
                    Dim myMix As IMixedFuelPercentage = DirectCast(mobjCustomMixFuel, IMixedFuelPercentage)
                    Dim myFuel As FuelMixPercentProperties = myMix.MixList(allFuelIndex)
                    myFuel.Percentage = value

                    ' The entry is assigned back into MixList, at its index and again at the index
                    ' found by name, so the change reaches the list whether MixList hands out the
                    ' entry itself or a copy.
                    myMix.MixList(allFuelIndex) = myFuel
                    allFuelIndex = myMix.MixList.IndexOf(myFuel.Fuel.Name)
                    If allFuelIndex > -1 Then myMix.MixList(allFuelIndex) = myFuel
                ElseIf TypeOf Me.mobjCustomMixFuel Is IMixedFuelFlow Then
                    Dim myFlowUnit As AbstractVolumeFlow.Unit = DirectCast(marrCustomFuelControls(cntrlIndex).ucCoolUnit.ComboBox1.SelectedItem,
                                                                           AbstractVolumeFlow.Unit)
                    Dim myMix As IMixedFuelFlow = DirectCast(mobjCustomMixFuel, IMixedFuelFlow)
                    Dim myFuel As FuelMixFlowProperties = myMix.MixList(allFuelIndex)
                    myFuel.Flow = New VolumeFlowLiquid(value, myFuel.Fuel.Density, myFlowUnit)

                    myMix.MixList(allFuelIndex) = myFuel
                    allFuelIndex = myMix.MixList.IndexOf(myFuel.Fuel.Name)
                    If allFuelIndex > -1 Then myMix.MixList(allFuelIndex) = myFuel
                End If
            End If
        End If
        'refresh other
        RefreshPercentInformations()

    End Sub

#End Region

#Region "Form Control"

    ''' <summary>
    ''' OK is only enabled when the total is in range and the name is not empty, as decided in
    ''' RefreshPercentInformations.
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs)
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Adds the picked fuel to the mix and gives it a row. The picker may hold fuel objects or
    ''' names; a name is resolved with Fuels.SearchFuel, and if no fuel is found nothing is added.
    ''' The new row's text box gets focus so the amount can be typed at once, and the picker is
    ''' rebuilt so the fuel is no longer offered.
    ''' </summary>
    Private Sub AddFuel_Click(sender As Object, e As EventArgs)
        If mboolIsLoading Then Exit Sub

        If Me.cboAvailableFuels.ComboBox1.SelectedItem = Nothing Then Exit Sub

        Dim indexFuel As Integer = -1
        Dim fuel As IFuel = Nothing

        If TypeOf Me.cboAvailableFuels.ComboBox1.SelectedItem Is IFuel Then
            fuel = DirectCast(Me.cboAvailableFuels.ComboBox1.SelectedItem, IFuel)
        ElseIf TypeOf Me.cboAvailableFuels.ComboBox1.SelectedItem Is String Then
            fuel = Fuels.SearchFuel(Me.cboAvailableFuels.ComboBox1.SelectedItem)
        End If

        If Not fuel Is Nothing Then

            If TypeOf Me.mobjCustomMixFuel Is IMixedFuelPercentage Then
                'Add a fuel to current mix !
                Dim mixcoll As IMixedFuelPercentage = DirectCast(mobjCustomMixFuel, IMixedFuelPercentage)

                ' A new percentage entry starts at 0, so the total does not change until the user
                ' types a share.
                Dim fuelProperty As New FuelMixPercentProperties(fuel, 0D)
                mixcoll.MixList.Add(fuelProperty)
                indexFuel = mixcoll.MixList.IndexOf(fuelProperty.Fuel.Name)

                If Not indexFuel > -1 Then
                    mixcoll.MixList.Add(fuelProperty)
                    indexFuel = mixcoll.MixList.IndexOf(fuelProperty.Fuel.Name)
                End If

                If indexFuel > -1 Then
                    Dim cntrlIndex As Integer = AddFuel(mixcoll.MixList(indexFuel), indexFuel)
                    If cntrlIndex > -1 Then
                        marrCustomFuelControls(cntrlIndex).txtPercentage.Focus()
                    End If
                End If

            ElseIf TypeOf Me.mobjCustomMixFuel Is IMixedFuelFlow Then
                Dim mixcoll As IMixedFuelFlow = DirectCast(mobjCustomMixFuel, IMixedFuelFlow)
                ' A new flow entry starts at zero KiloPerSecond, using the fuel's density. It is
                ' added only when no entry with that fuel name exists yet.
                Dim fuelProperty As New FuelMixFlowProperties(fuel, New VolumeFlowLiquid(0D, fuel.Density, AbstractVolumeFlow.Unit.KiloPerSecond))

                indexFuel = mixcoll.MixList.IndexOf(fuelProperty.Fuel.Name)

                If Not indexFuel > -1 Then
                    mixcoll.MixList.Add(fuelProperty)
                    indexFuel = mixcoll.MixList.IndexOf(fuelProperty.Fuel.Name)
                End If

                If indexFuel > -1 Then
                    ' The row goes into the slot equal to the entry's MixList position, which
                    ' keeps row order and list order the same.
                    Dim cntrlIndex As Integer = AddFuel(mixcoll.MixList(indexFuel), indexFuel)
                    If cntrlIndex > -1 Then
                        marrCustomFuelControls(cntrlIndex).txtPercentage.Focus()
                    End If
                End If
            End If
        End If
        UpdateAvailablePercentFuelList()
    End Sub

    ''' <summary>
    ''' Localized captions and accessible names. The three user-defined checkboxes for HHV, LHV and
    ''' CO2 get accessible names that join the user-defined caption with the property caption, since
    ''' their visible text is identical.
    ''' </summary>
    Private Sub UpdateFormLabels()
        Me.Text = ResourcesUtil.GetString(STR_MIXED_FUEL_EDITOR)
        Me.lblXName.Text = ResourcesUtil.GetString(STR_NAME)
        Me.lblXMixType.Text = ResourcesUtil.GetString(STR_MIX_COMPOSITION)
        Me.lblXCost.Text = ResourcesUtil.GetString(STR_COST)

        Me.cmdOK.Text = ResourcesUtil.GetString(STR_OK)
        Me.cmdCancel.Text = ResourcesUtil.GetString(STR_CANCEL)
        Me.cmdAddFuel.Text = ResourcesUtil.GetString(STR_ADD)
        Me.GroupCustomFuels.Text = ResourcesUtil.GetString(STR_USER_DEFINED_FUELS)
        Me.lblXDensity.Text = ResourcesUtil.GetString(STR_DENSITY)
        Me.GroupResults.Text = ResourcesUtil.GetString(STR_PROPERTIES)
        Me.lblXTotal.Text = ResourcesUtil.GetString(STR_TOTAL)
        Me.lblXHHV.Text = ResourcesUtil.GetString(STR_HIGHER_HEATING_VALUE)
        Me.lblXLHV.Text = ResourcesUtil.GetString(STR_LOWER_HEATING_VALUE)
        Me.lblXCarbonEmission.Text = ResourcesUtil.GetString(STR_CARBON_EMISSION)
        Me.CheckBoxHHVCustomValue.Text = ResourcesUtil.GetString(STR_USER_DEFINED)
        Me.CheckBoxLHVCustomValue.Text = ResourcesUtil.GetString(STR_USER_DEFINED)
        Me.chkCustomCO2.Text = ResourcesUtil.GetString(STR_USER_DEFINED)
        Me.chkHasCustomCost.Text = ResourcesUtil.GetString(STR_USER_DEFINED)
        Me.chkHasCustomDensity.Text = ResourcesUtil.GetString(STR_USER_DEFINED)

        Me.AccessibleName = ResourcesUtil.GetString(STR_MIXED_FUEL_EDITOR)
        Me.txtName.AccessibleName = ResourcesUtil.GetString(STR_NAME)
        Me.UcCoolMixType.AccessibleName = ResourcesUtil.GetString(STR_MIX_COMPOSITION)
        Me.cmdOK.AccessibleName = ResourcesUtil.GetString(STR_OK)
        Me.cmdCancel.AccessibleName = ResourcesUtil.GetString(STR_CANCEL)
        Me.GroupCustomFuels.AccessibleName = ResourcesUtil.GetString(STR_USER_DEFINED_FUELS)
        Me.GroupResults.AccessibleName = ResourcesUtil.GetString(STR_PROPERTIES)
        Me.txtHHV.AccessibleName = ResourcesUtil.GetString(STR_HIGHER_HEATING_VALUE)
        Me.txtLHV.AccessibleName = ResourcesUtil.GetString(STR_LOWER_HEATING_VALUE)
        Me.txtCustomCO2.AccessibleName = ResourcesUtil.GetString(STR_CARBON_EMISSION)
        Me.CheckBoxHHVCustomValue.AccessibleName = ResourcesUtil.GetString(STR_USER_DEFINED) + " " + ResourcesUtil.GetString(STR_HIGHER_HEATING_VALUE)
        Me.CheckBoxLHVCustomValue.AccessibleName = ResourcesUtil.GetString(STR_USER_DEFINED) + " " + ResourcesUtil.GetString(STR_LOWER_HEATING_VALUE)
        Me.chkCustomCO2.AccessibleName = ResourcesUtil.GetString(STR_USER_DEFINED) + " " + ResourcesUtil.GetString(STR_CARBON_EMISSION)

    End Sub

#End Region


    ''' <summary>
    ''' Sets the window background from the theme, applies the theme to the form, then applies it
    ''' again directly to cboAvailableFuels.
    ''' </summary>
    Private Sub ChangeRender(ByVal themeType As ColorThemeType)
        Me.BackColor = ColorTheme.WindowColor(themeType)
        ColorTheme.ApplyThemeTo(Me, themeType)
        ColorTheme.ApplyThemeTo(Me.cboAvailableFuels, themeType)
    End Sub
End Class
End Namespace
