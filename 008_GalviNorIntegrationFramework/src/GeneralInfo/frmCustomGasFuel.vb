' Dialog that edits a gaseous fuel: its name, an optional prototype to start from, the volume
' percentage of each of 23 gas components, and its density, higher and lower heating values, CO2
' ratio and cost, each shown in a unit picked from a combo box. The constructor works on a clone
' of the given fuel, fills the combo boxes, attaches the handlers and then fills every box from
' the fuel through RefreshValues. Each edit goes to Property_TextChanged, which parses the boxes
' back into the fuel and calls RefreshTotal. RefreshTotal checks that the composition sums to
' about 100, recomputes the calculated values and enables or disables OK. The shared flag
' mboolIsLoading keeps handlers from writing back while the code itself is filling controls, and
' the caller reads the result through CustomFuel.
Imports GalviNor.Combustion
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util


Namespace GeneralInfo
Public Class frmCustomGasFuel
    ''' <summary>
    ''' The fuel being edited, which every handler reads and writes. Prototype_SelectedIndexChanged
    ''' replaces it with a new object, so a reference taken before a prototype change no longer
    ''' points at the edited fuel.
    ''' </summary>
    Private _Fuel As Fuel.IGasFuel = Nothing
    ''' <summary>
    ''' Guard that is True while code is filling controls. Property_TextChanged and the prototype
    ''' and unit handlers return at once while it is set, so programmatic writes to boxes are not
    ''' parsed back into _Fuel and do not recurse. Each method that raises it lowers it again before
    ''' calling Property_TextChanged, which would otherwise return without doing anything.
    ''' </summary>
    Private mboolIsLoading As Boolean = False
    Private Const PRECISION_PROP As Integer = 1
    ''' <summary>
    ''' Gives the caller the fuel as it was last edited. After a prototype change this is a
    ''' different object from the one passed to the constructor. The setter replaces the fuel
    ''' without refreshing any control.
    ''' </summary>
    Public Property CustomFuel As Fuel.GasFuel
        Get
            Return _Fuel
        End Get
        Set(ByVal value As GalviNor.Combustion.Fuel.GasFuel)
            _Fuel = value
        End Set
    End Property
    ''' <summary>
    ''' Order matters here. Controls must exist before the position list, the prototype list and the
    ''' unit boxes are filled. The unit boxes take their selection from _Fuel, so the clone is taken
    ''' first. Handlers are attached after the prototype box is set to its none entry, so that first
    ''' selection calls no handler. RefreshValues runs last, under the loading guard, to fill every
    ''' box from the fuel in the units just selected.
    ''' </summary>
    Public Sub New(ByVal CustomFuel As Fuel.IGasFuel, Optional ByVal ColorTheme As GalviNor.Util.Form.ColorThemeType = GalviNor.Util.Form.ColorThemeType.Light)

        InitializeComponent()
        InitializePositionList()
        InitializePrototypeComboBox()
        ' Edits go to the object that Clone returns, and the caller sees them only through
        ' CustomFuel.
        Me._Fuel = CustomFuel.Clone

        InitializeUnitsComboBoxes()

        ' This is set before AddEventHandlers, so this write does not yet reach
        ' txtName_TextChanged.
        Me.txtName.Text = _Fuel.Name
        AddEventHandlers()
        ChangeRender(ColorTheme)
        RefreshValues()
    End Sub

    ''' <summary>
    ''' Lists the none entry first, then each prototype name in the order GeneratePrototypeNameList
    ''' gives. RefreshValues matches entries by their text, so it must use the same resource lookup
    ''' for the none caption. Setting SelectedItem here triggers no handler, because the constructor
    ''' has not attached any yet.
    ''' </summary>
    Private Sub InitializePrototypeComboBox()
        cboPrototype.Items.Clear()
        cboPrototype.Items.Add(ResourcesUtil.GetString(BaseFramework.NONE_CAPTION))
        For Each NameString As String In Fuel.GasFuel.GeneratePrototypeNameList
            cboPrototype.Items.Add(NameString)
        Next
        cboPrototype.SelectedItem = ResourcesUtil.GetString(BaseFramework.NONE_CAPTION)
        UtilModule.AdjustDropDownWidth(cboPrototype)
    End Sub
    ''' <summary>
    ''' Preselects in each unit box the unit that the fuel's stored value uses, so the numbers
    ''' RefreshValues shows keep their stored unit. When there is no fuel, or a lookup finds no
    ''' unit, the box falls back to the base density and heat units, to kilograms per kilogram for
    ''' CO2, and to dollars per gigajoule for cost. The same fallbacks are repeated wherever a unit
    ''' box's selection is read.
    ''' </summary>
    Private Sub InitializeUnitsComboBoxes()
        Dim DensityUnitSelected As Units.Density.Unit = Nothing
        Dim HHVUnitSelected As Units.LatentHeat.Unit = Nothing
        Dim LHVUnitSelected As Units.LatentHeat.Unit = Nothing
        Dim CarbonUnitSelected As Units.Co2Ratio.Co2RatioUnit = Nothing
        Dim CostUnitSelected As Units.EnergyCost.EnergyUnit = Nothing

        If _Fuel IsNot Nothing Then
            DensityUnitSelected = Units.UnitUtil.SymbolToUnit(_Fuel.Density.CurrentUnitSymbol, Units.Density.Unit.BaseUnit)
            HHVUnitSelected = Units.UnitUtil.SymbolToUnit(_Fuel.HHV.CurrentUnitSymbol, Units.LatentHeat.Unit.BaseUnit)
            LHVUnitSelected = Units.UnitUtil.SymbolToUnit(_Fuel.LHV.CurrentUnitSymbol, Units.LatentHeat.Unit.BaseUnit)
            CarbonUnitSelected = Units.Co2Ratio.SymbolToUnit(_Fuel.CO2.CurrentUnitSymbol)
            CostUnitSelected = Units.EnergyCost.SymbolToUnit(_Fuel.Cost.CurrentUnitSymbol)
        End If

        ' The defaults apply per box, so one unrecognised symbol resets only its own box.
        If DensityUnitSelected Is Nothing Then DensityUnitSelected = Units.Density.Unit.BaseUnit
        If HHVUnitSelected Is Nothing Then HHVUnitSelected = Units.LatentHeat.Unit.BaseUnit
        If LHVUnitSelected Is Nothing Then LHVUnitSelected = Units.LatentHeat.Unit.BaseUnit
        If CarbonUnitSelected Is Nothing Then CarbonUnitSelected = Units.Co2Ratio.Co2RatioUnit.KilogramPerKilogram
        If CostUnitSelected Is Nothing Then CostUnitSelected = Units.EnergyCost.EnergyUnit.DollarPerGigaJoule

        BaseFramework.UnitsHelper.FeedUnitsToComboBox(cboDensityUnit.ComboBox1, Units.Density.Unit.BaseUnit, 1, DensityUnitSelected)
        BaseFramework.UnitsHelper.FeedUnitsToComboBox(cboHHVUnit.ComboBox1, Units.LatentHeat.Unit.BaseUnit, 1, HHVUnitSelected)
        BaseFramework.UnitsHelper.FeedUnitsToComboBox(cboLHVUnit.ComboBox1, Units.LatentHeat.Unit.BaseUnit, 1, LHVUnitSelected)
        Units.Co2Ratio.FeedUnitsToComboBox(cboCO2Unit.ComboBox1, 1, CarbonUnitSelected)
        Units.EnergyCost.FeedUnitsToComboBox(cboCost.ComboBox1, 1, CostUnitSelected, True)
    End Sub
    ''' <summary>
    ''' Attaches every handler in one place, after construction has filled the controls. All
    ''' composition boxes share Property_TextChanged, as do the density, HHV, LHV and cost boxes, so
    ''' any edit reparses the whole form. The numeric boxes share Key_Pressed. The check boxes use
    ''' Click rather than CheckedChanged, so RefreshValues can set Checked without calling their
    ''' handlers.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler cboPrototype.SelectedIndexChanged, AddressOf Prototype_SelectedIndexChanged
        AddHandler txtName.TextChanged, AddressOf txtName_TextChanged

        AddHandler txtCH4.TextChanged, AddressOf Property_TextChanged
        AddHandler txtC2H2.TextChanged, AddressOf Property_TextChanged
        AddHandler txtC2H4.TextChanged, AddressOf Property_TextChanged
        AddHandler txtC2H6.TextChanged, AddressOf Property_TextChanged
        AddHandler txtC3H6.TextChanged, AddressOf Property_TextChanged
        AddHandler txtC3H8.TextChanged, AddressOf Property_TextChanged
        AddHandler txtC4H8.TextChanged, AddressOf Property_TextChanged
        AddHandler txtC4H10.TextChanged, AddressOf Property_TextChanged
        AddHandler txtC5H12.TextChanged, AddressOf Property_TextChanged
        AddHandler txtC6H6.TextChanged, AddressOf Property_TextChanged
        AddHandler txtC6H14.TextChanged, AddressOf Property_TextChanged
        AddHandler txtC7H8.TextChanged, AddressOf Property_TextChanged
        AddHandler txtC8H10.TextChanged, AddressOf Property_TextChanged
        AddHandler txtC10H8.TextChanged, AddressOf Property_TextChanged

        AddHandler txtN2.TextChanged, AddressOf Property_TextChanged
        AddHandler txtNH3.TextChanged, AddressOf Property_TextChanged
        AddHandler txtCO.TextChanged, AddressOf Property_TextChanged
        AddHandler txtCO2.TextChanged, AddressOf Property_TextChanged
        AddHandler txtSO2.TextChanged, AddressOf Property_TextChanged
        AddHandler txtH2.TextChanged, AddressOf Property_TextChanged
        AddHandler txtH2S.TextChanged, AddressOf Property_TextChanged
        AddHandler txtH2O.TextChanged, AddressOf Property_TextChanged
        AddHandler txtO2.TextChanged, AddressOf Property_TextChanged
        AddHandler txtCarbon.TextChanged, AddressOf Property_TextChanged

        AddHandler txtCH4.KeyPress, AddressOf Key_Pressed
        AddHandler txtC2H2.KeyPress, AddressOf Key_Pressed
        AddHandler txtC2H4.KeyPress, AddressOf Key_Pressed
        AddHandler txtC2H6.KeyPress, AddressOf Key_Pressed
        AddHandler txtC3H6.KeyPress, AddressOf Key_Pressed
        AddHandler txtC3H8.KeyPress, AddressOf Key_Pressed
        AddHandler txtC4H8.KeyPress, AddressOf Key_Pressed
        AddHandler txtC4H10.KeyPress, AddressOf Key_Pressed
        AddHandler txtC5H12.KeyPress, AddressOf Key_Pressed
        AddHandler txtC6H6.KeyPress, AddressOf Key_Pressed
        AddHandler txtC6H14.KeyPress, AddressOf Key_Pressed
        AddHandler txtC7H8.KeyPress, AddressOf Key_Pressed
        AddHandler txtC8H10.KeyPress, AddressOf Key_Pressed
        AddHandler txtC10H8.KeyPress, AddressOf Key_Pressed
        AddHandler txtN2.KeyPress, AddressOf Key_Pressed
        AddHandler txtNH3.KeyPress, AddressOf Key_Pressed
        AddHandler txtCO.KeyPress, AddressOf Key_Pressed
        AddHandler txtCO2.KeyPress, AddressOf Key_Pressed
        AddHandler txtSO2.KeyPress, AddressOf Key_Pressed
        AddHandler txtH2.KeyPress, AddressOf Key_Pressed
        AddHandler txtH2S.KeyPress, AddressOf Key_Pressed
        AddHandler txtH2O.KeyPress, AddressOf Key_Pressed
        AddHandler txtO2.KeyPress, AddressOf Key_Pressed
        AddHandler txtCarbon.KeyPress, AddressOf Key_Pressed

        AddHandler txtCost.KeyPress, AddressOf Key_Pressed
        AddHandler txtHHV.KeyPress, AddressOf Key_Pressed
        AddHandler txtLHV.KeyPress, AddressOf Key_Pressed
        AddHandler txtCO2.KeyPress, AddressOf Key_Pressed
        AddHandler txtDensity.KeyPress, AddressOf Key_Pressed

        ' Each unit control is a composite whose inner ComboBox1 raises the event. Each of these
        ' handlers converts the value shown before the whole form is reparsed.
        AddHandler cboDensityUnit.ComboBox1.SelectedValueChanged, AddressOf DensityUnitChanged
        AddHandler cboHHVUnit.ComboBox1.SelectedValueChanged, AddressOf HHV_UnitChanged
        AddHandler cboLHVUnit.ComboBox1.SelectedValueChanged, AddressOf LHV_UnitChanged
        AddHandler cboCO2Unit.ComboBox1.SelectedValueChanged, AddressOf CO2_UnitChanged
        AddHandler cboCost.ComboBox1.SelectedValueChanged, AddressOf Cost_UnitChanged

        AddHandler txtCost.TextChanged, AddressOf Property_TextChanged
        AddHandler txtDensity.TextChanged, AddressOf Property_TextChanged
        AddHandler txtHHV.TextChanged, AddressOf Property_TextChanged
        AddHandler txtLHV.TextChanged, AddressOf Property_TextChanged

        ' Each check box handler enables or disables its box, then reparses, so the fuel's custom
        ' flag follows the check box at once.
        AddHandler chkCustomDensity.Click, AddressOf CheckBoxDensity_Changed
        AddHandler chkCustomHHV.Click, AddressOf CheckBoxHHV_Changed
        AddHandler chkCustomLHV.Click, AddressOf CheckBoxLHV_Changed
        AddHandler chkCustomCarbon.Click, AddressOf chkCarbon_Changed

        ' Both radio buttons share Order_Selected, which works out the wanted order from which
        ' button is checked.
        AddHandler radioOrderHydrocarbon.Click, AddressOf Order_Selected
        AddHandler radioOrderAlphabetical.Click, AddressOf Order_Selected

        AddHandler cmdOK.Click, AddressOf cmdOK_Click
        AddHandler cmdCancel.Click, AddressOf cmdCancel_Click
    End Sub

    ''' <summary>
    ''' Enter, the first character of CrLf (a carriage return), is swallowed and commits the box
    ''' through Property_TextChanged. It then moves focus forward in tab order, wrapping to the
    ''' first control after the last one. Any other character that UtilModule.IsValidDigit rejects
    ''' is discarded and never reaches the box text. Text pasted in raises no KeyPress, and
    ''' Property_TextChanged keeps the old value of any box it cannot parse.
    ''' </summary>
    Private Sub Key_Pressed(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If e.KeyChar = ControlChars.CrLf.Chars(0) Then
            e.Handled = True
            Property_TextChanged(sender, e)
            If TypeOf sender Is Control Then
                Dim c As Control = CType(sender, Control)
                ' Arguments: move forward, stop only at tab stops, include nested controls, and
                ' wrap around at the end.
                SelectNextControl(c, True, True, True, True)
            End If
        ElseIf Not UtilModule.IsValidDigit(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

#Region "CheckBoxes changed"

    ''' <summary>
    ''' Only Enabled changes here and the box text stays the same, so no TextChanged fires. The
    ''' explicit reparse below is what updates HasCustomDensity.
    ''' </summary>
    Private Sub CheckBoxDensity_Changed(ByVal sender As Object, ByVal e As EventArgs)
        txtDensity.Enabled = chkCustomDensity.Checked

        Property_TextChanged(sender, e)
    End Sub
    Private Sub CheckBoxHHV_Changed(ByVal sender As Object, ByVal e As EventArgs)
        ' The guard is raised only around the Enabled change. The reparse that follows runs with
        ' the guard lowered.
        mboolIsLoading = True
        txtHHV.Enabled = chkCustomHHV.Checked
        mboolIsLoading = False

        Property_TextChanged(sender, e)
    End Sub
    Private Sub chkCarbon_Changed(ByVal sender As Object, ByVal e As EventArgs)
        mboolIsLoading = True
        txtCarbon.Enabled = chkCustomCarbon.Checked
        mboolIsLoading = False

        Property_TextChanged(sender, e)
    End Sub
    Private Sub CheckBoxLHV_Changed(ByVal sender As Object, ByVal e As EventArgs)
        mboolIsLoading = True
        txtLHV.Enabled = chkCustomLHV.Checked
        mboolIsLoading = False

        Property_TextChanged(sender, e)
    End Sub

#End Region

    ''' <summary>
    ''' Copies the name into the fuel before reparsing. This runs even while mboolIsLoading is set,
    ''' so a name that Prototype_SelectedIndexChanged writes under the guard still reaches
    ''' _Fuel.Name. RefreshTotal then keeps OK disabled while the name is empty.
    ''' </summary>
    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        _Fuel.Name = txtName.Text

        Property_TextChanged(sender, e)
    End Sub
    ''' <summary>
    ''' Rebuilds the fuel from every box. A composition box that parses as a decimal replaces its
    ''' component. A box that does not parse, such as an empty one, leaves the component at its
    ''' previous value; for example, clearing the CH4 box keeps the last CH4 percentage until a
    ''' number is typed. The custom density, HHV and LHV flags follow their check boxes, and their
    ''' values are replaced only when their box parses, in the unit now selected. The method ends
    ''' with RefreshTotal.
    ''' </summary>
    Private Sub Property_TextChanged(ByVal sender As Object, ByVal e As EventArgs)


        If mboolIsLoading Then Return


        ' One parse buffer serves every box. TryParse overwrites it on every call, and it is only
        ' read after a successful parse.
        Dim DecimalEntered As Decimal = 0.0

        Dim GasPropNew As Fuel.FuelGasProperties
        ' The changes are made on this local set of components and assigned back to the fuel in
        ' one step below.
        GasPropNew = _Fuel.GasProperties

        Dim DensityUnitSelect As Units.Density.Unit
        Dim HHVUnitSelect As Units.LatentHeat.Unit
        Dim LHVUnitSelect As Units.LatentHeat.Unit
        Dim CarbonUnitSelect As Units.Co2Ratio.Co2RatioUnit
        Dim CostUnitSelect As Units.EnergyCost.EnergyUnit

        ' Units are resolved once here, so every value below is built in the units currently
        ' shown. The CO2 and cost selections go through SymbolToUnit first, and every unit falls
        ' back to the same default the constructor uses.
        DensityUnitSelect = cboDensityUnit.ComboBox1.SelectedItem
        If DensityUnitSelect Is Nothing Then DensityUnitSelect = Units.Density.Unit.BaseUnit
        HHVUnitSelect = cboHHVUnit.ComboBox1.SelectedItem
        If HHVUnitSelect Is Nothing Then HHVUnitSelect = Units.LatentHeat.Unit.BaseUnit
        LHVUnitSelect = cboLHVUnit.ComboBox1.SelectedItem
        If LHVUnitSelect Is Nothing Then LHVUnitSelect = Units.LatentHeat.Unit.BaseUnit
        CarbonUnitSelect = Units.Co2Ratio.SymbolToUnit(cboCO2Unit.ComboBox1.SelectedItem)
        If CarbonUnitSelect Is Nothing Then CarbonUnitSelect = Units.Co2Ratio.Co2RatioUnit.KilogramPerKilogram
        CostUnitSelect = Units.EnergyCost.SymbolToUnit(cboCost.ComboBox1.SelectedItem)
        If CostUnitSelect Is Nothing Then CostUnitSelect = Units.EnergyCost.EnergyUnit.DollarPerGigaJoule

        If Decimal.TryParse(txtCH4.Text, DecimalEntered) Then
            GasPropNew.CH4 = DecimalEntered
        End If
        If Decimal.TryParse(txtC2H2.Text, DecimalEntered) Then
            GasPropNew.C2H2 = DecimalEntered
        End If
        If Decimal.TryParse(txtC2H4.Text, DecimalEntered) Then
            GasPropNew.C2H4 = DecimalEntered
        End If
        If Decimal.TryParse(txtC2H6.Text, DecimalEntered) Then
            GasPropNew.C2H6 = DecimalEntered
        End If
        If Decimal.TryParse(txtC3H6.Text, DecimalEntered) Then
            GasPropNew.C3H6 = DecimalEntered
        End If
        If Decimal.TryParse(txtC3H8.Text, DecimalEntered) Then
            GasPropNew.C3H8 = DecimalEntered
        End If
        If Decimal.TryParse(txtC4H8.Text, DecimalEntered) Then
            GasPropNew.C4H8 = DecimalEntered
        End If
        If Decimal.TryParse(txtC4H10.Text, DecimalEntered) Then
            GasPropNew.C4H10 = DecimalEntered
        End If
        If Decimal.TryParse(txtC5H12.Text, DecimalEntered) Then
            GasPropNew.C5H12 = DecimalEntered
        End If
        If Decimal.TryParse(txtC6H6.Text, DecimalEntered) Then
            GasPropNew.C6H6 = DecimalEntered
        End If
        If Decimal.TryParse(txtC6H14.Text, DecimalEntered) Then
            GasPropNew.C6H14 = DecimalEntered
        End If
        If Decimal.TryParse(txtC7H8.Text, DecimalEntered) Then
            GasPropNew.C7H8 = DecimalEntered
        End If
        If Decimal.TryParse(txtC8H10.Text, DecimalEntered) Then
            GasPropNew.C8H10 = DecimalEntered
        End If
        If Decimal.TryParse(txtC10H8.Text, DecimalEntered) Then
            GasPropNew.C10H8 = DecimalEntered
        End If
        If Decimal.TryParse(txtN2.Text, DecimalEntered) Then
            GasPropNew.N2 = DecimalEntered
        End If
        If Decimal.TryParse(txtNH3.Text, DecimalEntered) Then
            GasPropNew.NH3 = DecimalEntered
        End If
        If Decimal.TryParse(txtCO.Text, DecimalEntered) Then
            GasPropNew.CO = DecimalEntered
        End If
        If Decimal.TryParse(txtCO2.Text, DecimalEntered) Then
            GasPropNew.CO2 = DecimalEntered
        End If
        If Decimal.TryParse(txtSO2.Text, DecimalEntered) Then
            GasPropNew.SO2 = DecimalEntered
        End If
        If Decimal.TryParse(txtH2.Text, DecimalEntered) Then
            GasPropNew.H2 = DecimalEntered
        End If
        If Decimal.TryParse(txtH2S.Text, DecimalEntered) Then
            GasPropNew.H2S = DecimalEntered
        End If
        If Decimal.TryParse(txtH2O.Text, DecimalEntered) Then
            ' The water vapour box maps to the H2Ov component.
            GasPropNew.H2Ov = DecimalEntered
        End If
        If Decimal.TryParse(txtO2.Text, DecimalEntered) Then
            GasPropNew.O2 = DecimalEntered
        End If

        ' Assigning the set back is what makes the parsed composition part of the fuel.
        _Fuel.GasProperties = GasPropNew

        ' The flag follows the check box even when the box does not parse. In that case the
        ' previous density stays stored while being marked as custom.
        If chkCustomDensity.Checked Then

            _Fuel.HasCustomDensity = True
            If Decimal.TryParse(txtDensity.Text, DecimalEntered) Then
                _Fuel.Density = New Units.Density(DecimalEntered, DensityUnitSelect)
            End If
        Else
            _Fuel.HasCustomDensity = False

        End If
        If chkCustomHHV.Checked Then
            _Fuel.HasCustomHHV = True
            If Decimal.TryParse(txtHHV.Text, DecimalEntered) Then
                _Fuel.HHV = New Units.LatentHeat(DecimalEntered, HHVUnitSelect)
            End If
        Else
            _Fuel.HasCustomHHV = False

        End If
        If chkCustomLHV.Checked Then
            _Fuel.HasCustomLHV = True
            If Decimal.TryParse(txtLHV.Text, DecimalEntered) Then
                _Fuel.LHV = New Units.LatentHeat(DecimalEntered, LHVUnitSelect)
            End If
        Else
            _Fuel.HasCustomLHV = False

        End If

        ' A typed carbon value becomes a ratio tied to a heating value. That is the fuel's HHV
        ' when HasCustomHHV is set, otherwise the HHV the fuel calculates. An unparsable carbon
        ' box leaves the stored ratio as it was.
        If chkCustomCarbon.Checked Then
            _Fuel.HasCustomCO2 = False
            If Decimal.TryParse(txtCarbon.Text, DecimalEntered) Then
                If _Fuel.HasCustomHHV Then
                    _Fuel.CO2 = New Units.Co2Ratio(DecimalEntered, _Fuel.HHV, CarbonUnitSelect)
                Else
                    _Fuel.CO2 = New Units.Co2Ratio(DecimalEntered, _Fuel.CalculateHHV, CarbonUnitSelect)
                End If
            End If
        Else
            _Fuel.HasCustomCO2 = True
        End If

        ' When the fuel's HHV and density are both valid numbers, they are passed in along with
        ' the cost and its unit. Otherwise the cost is built from the number and unit alone. An
        ' unparsable cost box leaves the previous cost.
        If Decimal.TryParse(txtCost.Text, DecimalEntered) Then
            If Units.UnitUtil.AreValidNumbers(_Fuel.HHV, _Fuel.Density) Then
                _Fuel.Cost = New Units.EnergyCost(DecimalEntered, _Fuel.HHV, CostUnitSelect, _Fuel.Density)
            Else
                _Fuel.Cost = New Units.EnergyCost(DecimalEntered, CostUnitSelect)
            End If
        End If
        ' RefreshTotal runs on every reparse, so the OK button and the calculated labels follow
        ' the latest composition.
        RefreshTotal()

    End Sub

#Region "unitChanged"

    ''' <summary>
    ''' Replaces the fuel with a new one built from the chosen prototype, or with an empty
    ''' composition when nothing matches. Its cost, selection state and ID carry over. The guard
    ''' stops this handler from running while RefreshValues sets the prototype box itself.
    ''' </summary>
    Private Sub Prototype_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsLoading Then Return

        ' These are captured before _Fuel is replaced, so the new object can be given them
        ' afterwards.
        Dim KeepCost As New Units.EnergyCost(_Fuel.Cost)
        Dim KeepSelected As Boolean = _Fuel.Selected
        Dim Id As Guid = _Fuel.ID

        Dim Prototype As Fuel.IGasFuel = Fuel.GasFuel.SearchPrototypes(cboPrototype.SelectedItem)
        If Prototype IsNot Nothing Then
            ' The name box is overwritten only when it is empty or still holds a prototype name,
            ' so a name the user typed is kept. The guard blocks the reparse, but
            ' txtName_TextChanged still copies the prototype's name into _Fuel.Name, which the
            ' constructor call below passes on. For example, a typed name stays as it is, while a
            ' name equal to a listed prototype name becomes the newly chosen prototype's name.
            If IsNullOrEmptyString(Me.txtName.Text) Or Fuel.GasFuel.GeneratePrototypeNameList.Contains(Me.txtName.Text) Then
                mboolIsLoading = True
                txtName.Text = Prototype.Name
                mboolIsLoading = False
            End If
            _Fuel = New Fuel.GasFuel(Prototype, _Fuel.Name)
            ' The prototype link is what lets RefreshValues select this prototype in the box again
            ' later.
            _Fuel.PrototypeID = Prototype.ID
            RefreshValues()
        Else
            ' When no prototype matches the selected text, the fuel restarts from an empty
            ' composition and keeps only its name. Guid.Empty marks it as having no prototype.
            _Fuel = New Fuel.GasFuel(Nothing, _Fuel.Name)
            _Fuel.GasProperties = New Fuel.FuelGasProperties
            _Fuel.PrototypeID = Guid.Empty
            RefreshValues()
        End If

        _Fuel.Cost = KeepCost ' Fait doublon avec RefreshValue
        _Fuel.Selected = KeepSelected
        ' The edited fuel keeps its identity even though _Fuel is now a new object.
        _Fuel.ID = Id

    End Sub

    ''' <summary>
    ''' Copies the fuel into every control under the loading guard, so none of the writes are parsed
    ''' back. The prototype box shows the prototype's name only when PrototypeID is set and is still
    ''' found among the prototypes; otherwise it shows the none entry. Values use the units already
    ''' selected: composition to 1 decimal, density to 3, HHV and LHV to 0, and CO2 and cost to 2.
    ''' The check boxes and enabled states follow the fuel's custom flags.
    ''' </summary>
    Private Sub RefreshValues()
        mboolIsLoading = True

        ' A prototype ID that is no longer among the prototypes falls back to the none entry, the
        ' same as having no prototype.
        If Not _Fuel.PrototypeID.Equals(Guid.Empty) Then
            If Fuel.GasFuel.ContainsKey(_Fuel.PrototypeID) Then
                cboPrototype.SelectedItem = Fuel.GasFuel.GetPrototype(_Fuel.PrototypeID).Name
            Else
                cboPrototype.SelectedItem = ResourcesUtil.GetString(BaseFramework.NONE_CAPTION)
            End If
        Else
            cboPrototype.SelectedItem = ResourcesUtil.GetString(BaseFramework.NONE_CAPTION)
        End If

        Dim DensityUnitSelect As Units.Density.Unit = cboDensityUnit.ComboBox1.SelectedItem
        If DensityUnitSelect Is Nothing Then DensityUnitSelect = Units.Density.Unit.BaseUnit
        Dim HHVUnitSelect As Units.LatentHeat.Unit = cboHHVUnit.ComboBox1.SelectedItem
        If HHVUnitSelect Is Nothing Then HHVUnitSelect = Units.LatentHeat.Unit.BaseUnit
        Dim LHVUnitSelect As Units.LatentHeat.Unit = cboLHVUnit.ComboBox1.SelectedItem
        If LHVUnitSelect Is Nothing Then LHVUnitSelect = Units.LatentHeat.Unit.BaseUnit
        Dim CarbonUnitSelect As Units.Co2Ratio.Co2RatioUnit = Units.Co2Ratio.SymbolToUnit(cboCO2Unit.ComboBox1.SelectedItem)
        If CarbonUnitSelect Is Nothing Then CarbonUnitSelect = Units.Co2Ratio.Co2RatioUnit.KilogramPerKilogram
        Dim CostUnitSelect As Units.EnergyCost.EnergyUnit = Units.EnergyCost.SymbolToUnit(cboCost.ComboBox1.SelectedItem)
        If CostUnitSelect Is Nothing Then CostUnitSelect = Units.EnergyCost.EnergyUnit.DollarPerGigaJoule

        txtCH4.Text = UtilModule.FormatNumber(_Fuel.GasProperties.CH4, 1)
        txtC2H2.Text = UtilModule.FormatNumber(_Fuel.GasProperties.C2H2, 1)
        txtC2H4.Text = UtilModule.FormatNumber(_Fuel.GasProperties.C2H4, 1)
        txtC2H6.Text = UtilModule.FormatNumber(_Fuel.GasProperties.C2H6, 1)
        txtC3H6.Text = UtilModule.FormatNumber(_Fuel.GasProperties.C3H6, 1)
        txtC3H8.Text = UtilModule.FormatNumber(_Fuel.GasProperties.C3H8, 1)
        txtC4H8.Text = UtilModule.FormatNumber(_Fuel.GasProperties.C4H8, 1)
        txtC4H10.Text = UtilModule.FormatNumber(_Fuel.GasProperties.C4H10, 1)
        txtC5H12.Text = UtilModule.FormatNumber(_Fuel.GasProperties.C5H12, 1)
        txtC6H6.Text = UtilModule.FormatNumber(_Fuel.GasProperties.C6H6, 1)
        txtC6H14.Text = UtilModule.FormatNumber(_Fuel.GasProperties.C6H14, 1)
        txtC7H8.Text = UtilModule.FormatNumber(_Fuel.GasProperties.C7H8, 1)
        txtC8H10.Text = UtilModule.FormatNumber(_Fuel.GasProperties.C8H10, 1)
        txtC10H8.Text = UtilModule.FormatNumber(_Fuel.GasProperties.C10H8, 1)

        txtN2.Text = UtilModule.FormatNumber(_Fuel.GasProperties.N2, 1)
        txtNH3.Text = UtilModule.FormatNumber(_Fuel.GasProperties.NH3, 1)
        txtCO.Text = UtilModule.FormatNumber(_Fuel.GasProperties.CO, 1)
        txtCO2.Text = UtilModule.FormatNumber(_Fuel.GasProperties.CO2, 1)
        txtSO2.Text = UtilModule.FormatNumber(_Fuel.GasProperties.SO2, 1)
        txtH2.Text = UtilModule.FormatNumber(_Fuel.GasProperties.H2, 1)
        txtH2S.Text = UtilModule.FormatNumber(_Fuel.GasProperties.H2S, 1)
        txtH2O.Text = UtilModule.FormatNumber(_Fuel.GasProperties.H2Ov, 1)
        txtO2.Text = UtilModule.FormatNumber(_Fuel.GasProperties.O2, 1)

        ' Writes the resolved unit back, which selects the base unit when the box had no
        ' selection, before the density is shown in it.
        cboDensityUnit.ComboBox1.SelectedItem = DensityUnitSelect
        txtDensity.Text = UtilModule.FormatNumber(_Fuel.Density.Value(DensityUnitSelect), 3)
        txtHHV.Text = UtilModule.FormatNumber(_Fuel.HHV.Value(HHVUnitSelect), 0)
        txtLHV.Text = UtilModule.FormatNumber(_Fuel.LHV.Value(LHVUnitSelect), 0)
        txtCarbon.Text = UtilModule.FormatNumber(_Fuel.CO2.Value(CarbonUnitSelect), 2)
        txtCost.Text = UtilModule.FormatNumber(_Fuel.Cost.Value(CostUnitSelect), 2)

        ' Setting Checked raises no Click, so the check box handlers stay silent here. Enabled
        ' follows Checked just as it does in those handlers.
        chkCustomHHV.Checked = _Fuel.HasCustomHHV
        txtHHV.Enabled = chkCustomHHV.Checked
        chkCustomLHV.Checked = _Fuel.HasCustomLHV
        txtLHV.Enabled = chkCustomLHV.Checked
        chkCustomCarbon.Checked = _Fuel.HasCustomCO2
        txtCarbon.Enabled = _Fuel.HasCustomCO2

        chkCustomDensity.Checked = _Fuel.HasCustomDensity
        txtDensity.Enabled = _Fuel.HasCustomDensity

        ' This is called while the guard is still up, so the boxes RefreshTotal rewrites do not
        ' start a reparse.
        RefreshTotal()

        mboolIsLoading = False

    End Sub

    ''' <summary>
    ''' Reads the number in the box as being in the unit the fuel's density was stored in, converts
    ''' it to the newly selected unit, shows it to 3 decimals and stores it. For example, if density
    ''' was stored in unit A and the box shows 1.250, choosing unit B rebuilds 1.250 A, takes its
    ''' value in B, and writes that to both the box and the fuel. With the guard lowered,
    ''' Property_TextChanged then reparses the whole form in the new unit.
    ''' </summary>
    Private Sub DensityUnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsLoading Then Return
        mboolIsLoading = True

        Dim DensityUnit As Units.Density.Unit = cboDensityUnit.ComboBox1.SelectedItem
        Dim DecimalEntered As Decimal = 0.0
        If Decimal.TryParse(txtDensity.Text, DecimalEntered) Then
            Dim Density As New Units.Density(DecimalEntered, CType(Units.UnitUtil.SymbolToUnit(_Fuel.Density.CurrentUnitSymbol, Units.Density.Unit.BaseUnit), Units.Density.Unit))
            ' Rebuilding the density in the target unit makes the stored value carry the new unit
            ' symbol, so the next unit change converts from it.
            Density = New Units.Density(Density.Value(DensityUnit), DensityUnit)
            txtDensity.Text = UtilModule.FormatNumber(Density.Value(DensityUnit), 3)
            _Fuel.Density = New Units.Density(Density)
        End If

        mboolIsLoading = False
        Property_TextChanged(sender, e)

    End Sub
    ''' <summary>
    ''' The stored HHV is re-expressed in the new unit. The box is rewritten in it, custom or
    ''' calculated, as is the calculated label, with no decimals.
    ''' </summary>
    Private Sub HHV_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsLoading Then Return
        mboolIsLoading = True

        Dim HHVUnit As Units.LatentHeat.Unit = cboHHVUnit.ComboBox1.SelectedItem
        If HHVUnit Is Nothing Then HHVUnit = Units.LatentHeat.Unit.BaseUnit
        ' Only a custom HHV is stored again in the new unit. A calculated HHV is rebuilt in the
        ' new unit by RefreshTotal during the reparse at the end, as long as the total is in
        ' range.
        If chkCustomHHV.Checked Then
            _Fuel.HHV = New Units.LatentHeat(_Fuel.HHV.Value(HHVUnit), HHVUnit)
        End If
        txtHHV.Text = UtilModule.FormatNumber(_Fuel.HHV.Value(HHVUnit), 0)
        lblHHVCalculated.Text = UtilModule.FormatNumber(_Fuel.GasProperties.CalculateHHV.Value(HHVUnit), 0)

        mboolIsLoading = False
        Property_TextChanged(sender, e)

    End Sub
    ''' <summary>
    ''' Works like HHV_UnitChanged for the lower heating value: it re-expresses a custom LHV and
    ''' rewrites both the box and the calculated label with no decimals.
    ''' </summary>
    Private Sub LHV_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsLoading Then Return
        mboolIsLoading = True
        Dim LHVUnit As Units.LatentHeat.Unit = cboLHVUnit.ComboBox1.SelectedItem
        If LHVUnit Is Nothing Then LHVUnit = Units.LatentHeat.Unit.BaseUnit
        ' A calculated LHV is left for RefreshTotal to rebuild during the reparse below.
        If chkCustomLHV.Checked Then
            _Fuel.LHV = New Units.LatentHeat(_Fuel.LHV.Value(LHVUnit), LHVUnit)
        End If
        txtLHV.Text = UtilModule.FormatNumber(_Fuel.LHV.Value(LHVUnit), 0)
        lblLHVCalculated.Text = UtilModule.FormatNumber(_Fuel.GasProperties.CalculateLHV.Value(LHVUnit), 0)

        mboolIsLoading = False
        Property_TextChanged(sender, e)
    End Sub
    ''' <summary>
    ''' Computes the ratio from the composition against the fuel's current HHV. A custom ratio is
    ''' re-expressed in the new unit and shown. Otherwise the computed ratio is shown. The
    ''' calculated label always shows the computed ratio to 2 decimals.
    ''' </summary>
    Private Sub CO2_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsLoading Then Return
        mboolIsLoading = True

        Dim CarbonUnitSelect As Units.Co2Ratio.Co2RatioUnit = Units.Co2Ratio.SymbolToUnit(cboCO2Unit.ComboBox1.SelectedItem)
        If CarbonUnitSelect Is Nothing Then CarbonUnitSelect = Units.Co2Ratio.Co2RatioUnit.KilogramPerKilogram
        ' The computed ratio depends on the stored HHV, so it changes whenever the HHV changes,
        ' even with the same composition.
        Dim CO2 As Units.Co2Ratio = _Fuel.GasProperties.ToBasicFuelProperties.CalculateCO2Ratio(_Fuel.HHV)

        If chkCustomCarbon.Checked Then
            _Fuel.CO2 = New Units.Co2Ratio(_Fuel.CO2.Value(CarbonUnitSelect), _Fuel.HHV, CarbonUnitSelect)
            txtCarbon.Text = UtilModule.FormatNumber(_Fuel.CO2.Value(CarbonUnitSelect), 2)
        Else
            txtCarbon.Text = UtilModule.FormatNumber(CO2.Value(CarbonUnitSelect), 2)
        End If

        lblCarbonEmission.Text = UtilModule.FormatNumber(CO2.Value(CarbonUnitSelect), 2)

        mboolIsLoading = False
        Property_TextChanged(sender, e)

    End Sub
    ''' <summary>
    ''' Only rewrites the box in the new unit. The reparse at the end reads that number in the new
    ''' unit, so the stored cost keeps the same amount, to the two decimals shown.
    ''' </summary>
    Private Sub Cost_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsLoading Then Return
        mboolIsLoading = True
        Dim CostUnitSelect As Units.EnergyCost.EnergyUnit = Units.EnergyCost.SymbolToUnit(cboCost.ComboBox1.SelectedItem)
        If CostUnitSelect Is Nothing Then CostUnitSelect = Units.EnergyCost.EnergyUnit.DollarPerGigaJoule

        txtCost.Text = UtilModule.FormatNumber(_Fuel.Cost.Value(CostUnitSelect), 2)

        mboolIsLoading = False
        Property_TextChanged(sender, e)

    End Sub

#End Region

#Region "buttons"
    ''' <summary>
    ''' Sets the result before closing, so a caller using ShowDialog gets OK back.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' For a form shown with ShowDialog, setting DialogResult to anything other than None closes
    ''' the dialog with that result.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

#End Region

    ''' <summary>
    ''' Shows the composition total. When the total is out of range, it disables OK, blanks the
    ''' calculated labels and leaves the fuel's properties untouched. When the total is in range, it
    ''' recomputes density, HHV, LHV and the CO2 ratio. Each custom value whose box parses is stored
    ''' from the box. A custom value whose box does not parse falls back to the calculated value. A
    ''' value that is not custom is stored as calculated and its box is rewritten.
    ''' </summary>
    Private Sub RefreshTotal()
        Dim Total As Decimal = _Fuel.GasProperties.CalculateTotalPercentage
        lblTotal.Text = UtilModule.FormatNumber(Total, 1)

        ' Both ends are excluded: a total of 99.5 is rejected, 99.6 and 100.4 are accepted, and
        ' 100.5 is rejected.
        If Total <= MIN_TOTAL_VALUE Or Total >= MAX_TOTAL_VALUE Then
            ' In this branch nothing in _Fuel changes. Density, the heating values and CO2 keep
            ' their last stored values.
            lblTotal.ForeColor = Drawing.Color.Red
            cmdOK.Enabled = False
            lblDensityCalculated.Text = "---"
            lblHHVCalculated.Text = "---"
            lblLHVCalculated.Text = "---"
            lblCarbonEmission.Text = "---"
        Else
            lblTotal.ForeColor = Drawing.Color.Black
            cmdOK.Enabled = True

            Dim BProp As Fuel.FuelProperties = _Fuel.GasProperties.ToBasicFuelProperties
            Dim DensityUnitSelect As Units.Density.Unit = cboDensityUnit.ComboBox1.SelectedItem
            If DensityUnitSelect Is Nothing Then DensityUnitSelect = Units.Density.Unit.BaseUnit
            Dim HHVUnitSelect As Units.LatentHeat.Unit = cboHHVUnit.ComboBox1.SelectedItem
            If HHVUnitSelect Is Nothing Then HHVUnitSelect = Units.LatentHeat.Unit.BaseUnit
            Dim LHVUnitSelect As Units.LatentHeat.Unit = cboLHVUnit.ComboBox1.SelectedItem
            If LHVUnitSelect Is Nothing Then LHVUnitSelect = Units.LatentHeat.Unit.BaseUnit
            Dim CarbonUnitSelect As Units.Co2Ratio.Co2RatioUnit = Units.Co2Ratio.SymbolToUnit(cboCO2Unit.ComboBox1.SelectedItem)
            If CarbonUnitSelect Is Nothing Then CarbonUnitSelect = Units.Co2Ratio.Co2RatioUnit.KilogramPerKilogram

            ' The calculated labels always show the calculated figures, whatever the user-defined
            ' boxes hold.
            lblDensityCalculated.Text = UtilModule.FormatNumber(_Fuel.CalculateDensity.Value(DensityUnitSelect), 3)
            lblHHVCalculated.Text = UtilModule.FormatNumber(_Fuel.GasProperties.CalculateHHV.Value(HHVUnitSelect), 0)
            lblLHVCalculated.Text = UtilModule.FormatNumber(_Fuel.GasProperties.CalculateLHV.Value(LHVUnitSelect), 0)

            If DensityUnitSelect Is Nothing Then DensityUnitSelect = Units.Density.Unit.BaseUnit
            ' customdensity is the parse buffer for density, HHV, LHV and carbon alike.
            Dim customdensity As Decimal = Decimal.MaxValue
            ' Each custom flag is reassigned from its check box here, on every refresh, whatever
            ' Property_TextChanged set before.
            _Fuel.HasCustomDensity = chkCustomDensity.Checked
            If chkCustomDensity.Checked Then
                If Decimal.TryParse(txtDensity.Text, customdensity) Then
                    _Fuel.Density = New Units.Density(customdensity, DensityUnitSelect)
                Else
                    _Fuel.Density = New Units.Density(_Fuel.GasProperties.CalculateDensity.Value(DensityUnitSelect), DensityUnitSelect)
                End If
            Else
                ' The density is not custom, so the box is rewritten to show the calculated
                ' density.
                _Fuel.Density = New Units.Density(_Fuel.GasProperties.CalculateDensity.Value(DensityUnitSelect), DensityUnitSelect)
                txtDensity.Text = UtilModule.FormatNumber(_Fuel.Density.Value(DensityUnitSelect), 3)
            End If

            ' HHV is settled before the CO2 ratio below, because that ratio is calculated against
            ' the HHV stored here.
            _Fuel.HasCustomHHV = chkCustomHHV.Checked
            If chkCustomHHV.Checked Then
                If Decimal.TryParse(txtHHV.Text, customdensity) Then
                    _Fuel.HHV = New Units.LatentHeat(customdensity, HHVUnitSelect)
                Else
                    _Fuel.HHV = New Units.LatentHeat(_Fuel.GasProperties.CalculateHHV.Value(HHVUnitSelect), HHVUnitSelect)
                End If
            Else
                _Fuel.HHV = New Units.LatentHeat(_Fuel.GasProperties.CalculateHHV.Value(HHVUnitSelect), HHVUnitSelect)
                txtHHV.Text = UtilModule.FormatNumber(_Fuel.GasProperties.CalculateHHV.Value(HHVUnitSelect), 0)
            End If
            _Fuel.HasCustomLHV = chkCustomLHV.Checked
            If chkCustomLHV.Checked Then
                If Decimal.TryParse(txtLHV.Text, customdensity) Then
                    _Fuel.LHV = New Units.LatentHeat(customdensity, LHVUnitSelect)
                Else
                    _Fuel.LHV = New Units.LatentHeat(_Fuel.GasProperties.CalculateLHV.Value(LHVUnitSelect), LHVUnitSelect)
                End If
            Else
                _Fuel.LHV = New Units.LatentHeat(_Fuel.GasProperties.CalculateLHV.Value(LHVUnitSelect), LHVUnitSelect)
                txtLHV.Text = UtilModule.FormatNumber(_Fuel.GasProperties.CalculateLHV.Value(LHVUnitSelect), 0)
            End If
            ' The CO2 flag is also taken straight from its check box, independent of the value
            ' Property_TextChanged assigned.
            _Fuel.HasCustomCO2 = chkCustomCarbon.Checked
            ' Uses the HHV just stored, custom or calculated, so a custom HHV changes the computed
            ' ratio.
            Dim CO2 As Units.Co2Ratio = _Fuel.GasProperties.ToBasicFuelProperties.CalculateCO2Ratio(_Fuel.HHV)

            If chkCustomCarbon.Checked Then
                If Decimal.TryParse(txtCarbon.Text, customdensity) Then
                    _Fuel.CO2 = New Units.Co2Ratio(customdensity, _Fuel.HHV, CarbonUnitSelect)
                Else
                    _Fuel.CO2 = New Units.Co2Ratio(CO2.Value(CarbonUnitSelect), _Fuel.HHV, CarbonUnitSelect)
                End If
            Else
                _Fuel.CO2 = New Units.Co2Ratio(CO2.Value(CarbonUnitSelect), _Fuel.HHV, CarbonUnitSelect)
                txtCarbon.Text = UtilModule.FormatNumber(CO2.Value(CarbonUnitSelect), 2)
            End If
            lblCarbonEmission.Text = UtilModule.FormatNumber(CO2.Value(CarbonUnitSelect), 2)
        End If

        ' An empty name disables OK even when the total is in range.
        If IsNullOrEmptyString(_Fuel.Name) Then
            cmdOK.Enabled = False
        End If

        ' The labels are reloaded from resources on every refresh, not only once at startup.
        UpdateFormLabels()
    End Sub
    ''' <summary>
    ''' Sets every caption and accessible name from resource strings looked up by the STR_ keys. The
    ''' four user-defined check boxes share one caption, but each gets its own accessible name by
    ''' joining that caption with its property's name.
    ''' </summary>
    Private Sub UpdateFormLabels()
        Text = ResourcesUtil.GetString(STR_GASEOUS_FUEL_EDITOR)
        lblPrototype.Text = ResourcesUtil.GetString(STR_MODEL_FUEL)
        lblXName.Text = ResourcesUtil.GetString(STR_NAME)
        lblXCost.Text = ResourcesUtil.GetString(STR_COST)

        cmdOK.Text = ResourcesUtil.GetString(STR_OK)
        cmdCancel.Text = ResourcesUtil.GetString(STR_CANCEL)

        GroupBox1.Text = ResourcesUtil.GetString(STR_COMPOSITION_BY_VOLUME)
        lblXCH4.Text = ResourcesUtil.GetString(STR_METHANE)
        lblXC2H2.Text = ResourcesUtil.GetString(STR_ACETYLENE)
        lblXC2H4.Text = ResourcesUtil.GetString(STR_ETHYLENE)
        lblXC2H6.Text = ResourcesUtil.GetString(STR_ETHANE)
        lblXC3H6.Text = ResourcesUtil.GetString(STR_PROPYLENE)
        lblXC3H8.Text = ResourcesUtil.GetString(STR_PROPANE)
        lblXC4H8.Text = ResourcesUtil.GetString(STR_BUTYLENE)
        lblXC4H10.Text = ResourcesUtil.GetString(STR_BUTANE)
        lblXC5H12.Text = ResourcesUtil.GetString(STR_PENTANE)
        lblXC6H6.Text = ResourcesUtil.GetString(STR_BENZENE)
        lblXC6H14.Text = ResourcesUtil.GetString(STR_HEXANE)
        lblXC7H8.Text = ResourcesUtil.GetString(STR_TOLUENE)
        lblXC8H10.Text = ResourcesUtil.GetString(STR_XYLENE)
        lblXC10H8.Text = ResourcesUtil.GetString(STR_NAPHTHALENE)
        lblXN2.Text = ResourcesUtil.GetString(STR_NITROGEN)
        lblXNH3.Text = ResourcesUtil.GetString(STR_AMMONIA)
        lblXCO.Text = ResourcesUtil.GetString(STR_CARBON_MONOXIDE)
        lblXCO2.Text = ResourcesUtil.GetString(STR_CARBON_DIOXIDE)
        lblXSO2.Text = ResourcesUtil.GetString(STR_SULPHUR_DIOXIDE)
        lblXH2.Text = ResourcesUtil.GetString(STR_HYDROGEN)
        lblXH2S.Text = ResourcesUtil.GetString(STR_HYDROGEN_SULPHIDE)
        lblXH2O.Text = ResourcesUtil.GetString(STR_WATER_VAPOR)
        lblXO2.Text = ResourcesUtil.GetString(STR_OXYGEN)
        lblXTotal.Text = ResourcesUtil.GetString(STR_TOTAL)

        GroupBox2.Text = ResourcesUtil.GetString(STR_PROPERTIES)
        lblXDensityCalculated.Text = ResourcesUtil.GetString(STR_DENSITY)
        chkCustomDensity.Text = ResourcesUtil.GetString(STR_USER_DEFINED)
        lblXHHVCalculated.Text = ResourcesUtil.GetString(STR_HIGHER_HEATING_VALUE)
        chkCustomHHV.Text = ResourcesUtil.GetString(STR_USER_DEFINED)
        lblXLHVCalculated.Text = ResourcesUtil.GetString(STR_LOWER_HEATING_VALUE)
        chkCustomLHV.Text = ResourcesUtil.GetString(STR_USER_DEFINED)
        lblXCarbonEmission.Text = ResourcesUtil.GetString(STR_CARBON_EMISSION)
        chkCustomCarbon.Text = ResourcesUtil.GetString(STR_USER_DEFINED)

        radioOrderAlphabetical.Text = ResourcesUtil.GetString(STR_ALPHABETICAL_ORDER)
        radioOrderHydrocarbon.Text = ResourcesUtil.GetString(STR_HYDROCARBON_ORDER)

        Me.AccessibleName = ResourcesUtil.GetString(STR_GASEOUS_FUEL_EDITOR)
        cboPrototype.AccessibleName = ResourcesUtil.GetString(STR_MODEL_FUEL)
        txtName.AccessibleName = ResourcesUtil.GetString(STR_NAME)
        cmdOK.AccessibleName = ResourcesUtil.GetString(STR_OK)
        cmdCancel.AccessibleName = ResourcesUtil.GetString(STR_CANCEL)
        txtCH4.AccessibleName = ResourcesUtil.GetString(STR_METHANE)
        txtC2H2.AccessibleName = ResourcesUtil.GetString(STR_ACETYLENE)
        txtC2H4.AccessibleName = ResourcesUtil.GetString(STR_ETHYLENE)
        txtC2H6.AccessibleName = ResourcesUtil.GetString(STR_ETHANE)
        txtC3H6.AccessibleName = ResourcesUtil.GetString(STR_PROPYLENE)
        txtC3H8.AccessibleName = ResourcesUtil.GetString(STR_PROPANE)
        txtC4H8.AccessibleName = ResourcesUtil.GetString(STR_BUTYLENE)
        txtC4H10.AccessibleName = ResourcesUtil.GetString(STR_BUTANE)
        txtC5H12.AccessibleName = ResourcesUtil.GetString(STR_PENTANE)
        txtC6H6.AccessibleName = ResourcesUtil.GetString(STR_BENZENE)
        txtC6H14.AccessibleName = ResourcesUtil.GetString(STR_HEXANE)
        txtC7H8.AccessibleName = ResourcesUtil.GetString(STR_TOLUENE)
        txtC8H10.AccessibleName = ResourcesUtil.GetString(STR_XYLENE)
        txtC10H8.AccessibleName = ResourcesUtil.GetString(STR_NAPHTHALENE)
        txtN2.AccessibleName = ResourcesUtil.GetString(STR_NITROGEN)
        txtNH3.AccessibleName = ResourcesUtil.GetString(STR_AMMONIA)
        txtCO.AccessibleName = ResourcesUtil.GetString(STR_CARBON_MONOXIDE)
        txtCO2.AccessibleName = ResourcesUtil.GetString(STR_CARBON_DIOXIDE)
        txtSO2.AccessibleName = ResourcesUtil.GetString(STR_SULPHUR_DIOXIDE)
        txtH2.AccessibleName = ResourcesUtil.GetString(STR_HYDROGEN)
        txtH2S.AccessibleName = ResourcesUtil.GetString(STR_HYDROGEN_SULPHIDE)
        txtH2O.AccessibleName = ResourcesUtil.GetString(STR_WATER_VAPOR)
        txtO2.AccessibleName = ResourcesUtil.GetString(STR_OXYGEN)
        lblTotal.AccessibleName = ResourcesUtil.GetString(STR_TOTAL)
        GroupBox2.AccessibleName = ResourcesUtil.GetString(STR_PROPERTIES)
        txtDensity.AccessibleName = ResourcesUtil.GetString(STR_DENSITY)
        chkCustomDensity.AccessibleName = ResourcesUtil.GetString(STR_USER_DEFINED) & " " & ResourcesUtil.GetString(STR_DENSITY)
        txtHHV.AccessibleName = ResourcesUtil.GetString(STR_HIGHER_HEATING_VALUE)
        chkCustomHHV.AccessibleName = ResourcesUtil.GetString(STR_USER_DEFINED) & " " & ResourcesUtil.GetString(STR_HIGHER_HEATING_VALUE)
        txtLHV.AccessibleName = ResourcesUtil.GetString(STR_LOWER_HEATING_VALUE)
        chkCustomLHV.AccessibleName = ResourcesUtil.GetString(STR_USER_DEFINED) & " " & ResourcesUtil.GetString(STR_LOWER_HEATING_VALUE)
        txtCarbon.AccessibleName = ResourcesUtil.GetString(STR_CARBON_EMISSION)
        chkCustomCarbon.AccessibleName = ResourcesUtil.GetString(STR_USER_DEFINED) & " " & ResourcesUtil.GetString(STR_CARBON_EMISSION)

    End Sub

    ''' <summary>
    ''' Sets the form's background colour from the theme, then applies the theme to the form through
    ''' the shared helper.
    ''' </summary>
    Private Sub ChangeRender(ByVal ColorTheme As GalviNor.Util.Form.ColorThemeType)
        Me.BackColor = GalviNor.Util.Form.ColorTheme.WindowColor(ColorTheme)
        GalviNor.Util.Form.ColorTheme.ApplyThemeTo(Me, ColorTheme)

    End Sub

#Region "reordering"
    ''' <summary>
    ''' Locations of one composition row, its box and its label. The four-integer constructor takes
    ''' the box's X and Y first and then the label's, which is the reverse of the order the fields
    ''' are declared in.
    ''' </summary>
    Private Structure lbltxtcoord
        Public lblposition As Point
        Public txtposition As Point

        Public Sub New(ByVal txt As Point, ByVal lbl As Point)
            Me.txtposition = txt
            Me.lblposition = lbl
        End Sub
        Public Sub New(ByVal txtX As Integer, ByVal txtY As Integer, ByVal lblX As Integer, ByVal lblY As Integer)
            Me.txtposition = New Point(txtX, txtY)
            Me.lblposition = New Point(lblX, lblY)
        End Sub

    End Structure
    ''' <summary>
    ''' The slot table that ReorderComponents indexes. It is filled once, by InitializePositionList,
    ''' during construction.
    ''' </summary>
    Private PositionList As New List(Of lbltxtcoord)

    <Flags()> _
    Private Enum enumPositionOrder
        Alphabetical = 1
        Hydrocarbon_Inorganic = 2

    End Enum
    ''' <summary>
    ''' Starts at the hydrocarbon order, so the first choice of alphabetical order moves the
    ''' components and choosing hydrocarbon order does nothing.
    ''' </summary>
    Private menumCurrentOrder As enumPositionOrder = enumPositionOrder.Hydrocarbon_Inorganic

    ''' <summary>
    ''' Builds 23 row slots, one per composition component. Slots 0 to 11 form a left column with
    ''' boxes at X 144 and labels at X 10. Slots 12 to 22 form a right column with boxes at X 357
    ''' and labels at X 205. Rows start at Y 23 and step by 26, and each label sits 3 lower than its
    ''' box. For example, slot 13 puts the box at (357, 49) and its label at (205, 52).
    ''' ReorderComponents indexes this list directly, so its length and order must stay as they are.
    ''' </summary>
    Private Sub InitializePositionList()
        PositionList = New List(Of lbltxtcoord)
        PositionList.Add(New lbltxtcoord(144, 23, 10, 26)) '0
        PositionList.Add(New lbltxtcoord(144, 49, 10, 52)) '1
        PositionList.Add(New lbltxtcoord(144, 75, 10, 78)) '2
        PositionList.Add(New lbltxtcoord(144, 101, 10, 104)) '3
        PositionList.Add(New lbltxtcoord(144, 127, 10, 130)) '4
        PositionList.Add(New lbltxtcoord(144, 153, 10, 156)) '5
        PositionList.Add(New lbltxtcoord(144, 179, 10, 182)) '6
        PositionList.Add(New lbltxtcoord(144, 205, 10, 208)) '7
        PositionList.Add(New lbltxtcoord(144, 231, 10, 234)) '8
        PositionList.Add(New lbltxtcoord(144, 257, 10, 260)) '9
        PositionList.Add(New lbltxtcoord(144, 283, 10, 286)) '10
        PositionList.Add(New lbltxtcoord(144, 309, 10, 312)) '11
        PositionList.Add(New lbltxtcoord(357, 23, 205, 26)) '12 
        PositionList.Add(New lbltxtcoord(357, 49, 205, 52)) '13
        PositionList.Add(New lbltxtcoord(357, 75, 205, 78)) '14
        PositionList.Add(New lbltxtcoord(357, 101, 205, 104)) '15
        PositionList.Add(New lbltxtcoord(357, 127, 205, 130)) '16
        PositionList.Add(New lbltxtcoord(357, 153, 205, 156)) '17
        PositionList.Add(New lbltxtcoord(357, 179, 205, 182)) '18
        PositionList.Add(New lbltxtcoord(357, 205, 205, 208)) '19
        PositionList.Add(New lbltxtcoord(357, 231, 205, 234)) '20
        PositionList.Add(New lbltxtcoord(357, 257, 205, 260)) '21
        PositionList.Add(New lbltxtcoord(357, 283, 205, 286)) '22

    End Sub

    ''' <summary>
    ''' Moves components only when the checked button differs from the recorded order, so clicking
    ''' the button that is already selected does nothing.
    ''' </summary>
    Private Sub Order_Selected(ByVal sender As Object, ByVal e As EventArgs)
        If radioOrderHydrocarbon.Checked And menumCurrentOrder = enumPositionOrder.Alphabetical Then
            ReorderComponents(enumPositionOrder.Hydrocarbon_Inorganic)
        ElseIf radioOrderAlphabetical.Checked And menumCurrentOrder = enumPositionOrder.Hydrocarbon_Inorganic Then
            ReorderComponents(enumPositionOrder.Alphabetical)
        End If
    End Sub
    ''' <summary>
    ''' Moves each component's box and label together to one slot. The alphabetical request has
    ''' separate English and French slot tables. Any other case, including an alphabetical request
    ''' under another language, uses slots 0 to 22 in order and records the hydrocarbon order. For
    ''' example, CH4 goes to slot 12, the top of the right column, in both alphabetical tables, and
    ''' to slot 0 in the hydrocarbon one.
    ''' </summary>
    Private Sub ReorderComponents(ByVal Order As enumPositionOrder)
        ' Suspends layout so the 46 moves take effect in a single layout pass at ResumeLayout.
        Me.SuspendLayout()
        If Order = enumPositionOrder.Alphabetical And ResourcesUtil.GetLanguage = LanguageSelection.English Then
            txtCH4.Location = PositionList(12).txtposition : lblXCH4.Location = PositionList(12).lblposition
            txtC2H2.Location = PositionList(0).txtposition : lblXC2H2.Location = PositionList(0).lblposition
            txtC2H4.Location = PositionList(8).txtposition : lblXC2H4.Location = PositionList(8).lblposition
            txtC2H6.Location = PositionList(7).txtposition : lblXC2H6.Location = PositionList(7).lblposition
            txtC3H6.Location = PositionList(18).txtposition : lblXC3H6.Location = PositionList(18).lblposition
            txtC3H8.Location = PositionList(17).txtposition : lblXC3H8.Location = PositionList(17).lblposition
            txtC4H8.Location = PositionList(4).txtposition : lblXC4H8.Location = PositionList(4).lblposition
            txtC4H10.Location = PositionList(3).txtposition : lblXC4H10.Location = PositionList(3).lblposition
            txtC5H12.Location = PositionList(16).txtposition : lblXC5H12.Location = PositionList(16).lblposition
            txtC6H6.Location = PositionList(2).txtposition : lblXC6H6.Location = PositionList(2).lblposition
            txtC6H14.Location = PositionList(9).txtposition : lblXC6H14.Location = PositionList(9).lblposition
            txtC7H8.Location = PositionList(20).txtposition : lblXC7H8.Location = PositionList(20).lblposition
            txtC8H10.Location = PositionList(22).txtposition : lblXC8H10.Location = PositionList(22).lblposition
            txtC10H8.Location = PositionList(13).txtposition : lblXC10H8.Location = PositionList(13).lblposition
            txtN2.Location = PositionList(14).txtposition : lblXN2.Location = PositionList(14).lblposition
            txtNH3.Location = PositionList(1).txtposition : lblXNH3.Location = PositionList(1).lblposition
            txtCO.Location = PositionList(6).txtposition : lblXCO.Location = PositionList(6).lblposition
            txtCO2.Location = PositionList(5).txtposition : lblXCO2.Location = PositionList(5).lblposition
            txtSO2.Location = PositionList(19).txtposition : lblXSO2.Location = PositionList(19).lblposition
            txtH2.Location = PositionList(10).txtposition : lblXH2.Location = PositionList(10).lblposition
            txtH2S.Location = PositionList(11).txtposition : lblXH2S.Location = PositionList(11).lblposition
            txtH2O.Location = PositionList(21).txtposition : lblXH2O.Location = PositionList(21).lblposition
            txtO2.Location = PositionList(15).txtposition : lblXO2.Location = PositionList(15).lblposition

            menumCurrentOrder = enumPositionOrder.Alphabetical
        ElseIf Order = enumPositionOrder.Alphabetical And ResourcesUtil.GetLanguage = LanguageSelection.French Then

            txtCH4.Location = PositionList(12).txtposition : lblXCH4.Location = PositionList(12).lblposition
            txtC2H2.Location = PositionList(0).txtposition : lblXC2H2.Location = PositionList(0).lblposition
            txtC2H4.Location = PositionList(9).txtposition : lblXC2H4.Location = PositionList(9).lblposition
            txtC2H6.Location = PositionList(8).txtposition : lblXC2H6.Location = PositionList(8).lblposition
            txtC3H6.Location = PositionList(18).txtposition : lblXC3H6.Location = PositionList(18).lblposition
            txtC3H8.Location = PositionList(17).txtposition : lblXC3H8.Location = PositionList(17).lblposition
            txtC4H8.Location = PositionList(5).txtposition : lblXC4H8.Location = PositionList(5).lblposition
            txtC4H10.Location = PositionList(4).txtposition : lblXC4H10.Location = PositionList(4).lblposition
            txtC5H12.Location = PositionList(16).txtposition : lblXC5H12.Location = PositionList(16).lblposition
            txtC6H6.Location = PositionList(3).txtposition : lblXC6H6.Location = PositionList(3).lblposition
            txtC6H14.Location = PositionList(10).txtposition : lblXC6H14.Location = PositionList(10).lblposition
            txtC7H8.Location = PositionList(20).txtposition : lblXC7H8.Location = PositionList(20).lblposition
            txtC8H10.Location = PositionList(22).txtposition : lblXC8H10.Location = PositionList(22).lblposition
            txtC10H8.Location = PositionList(14).txtposition : lblXC10H8.Location = PositionList(14).lblposition
            txtN2.Location = PositionList(2).txtposition : lblXN2.Location = PositionList(2).lblposition
            txtNH3.Location = PositionList(1).txtposition : lblXNH3.Location = PositionList(1).lblposition
            txtCO.Location = PositionList(13).txtposition : lblXCO.Location = PositionList(13).lblposition
            txtCO2.Location = PositionList(6).txtposition : lblXCO2.Location = PositionList(6).lblposition
            txtSO2.Location = PositionList(7).txtposition : lblXSO2.Location = PositionList(7).lblposition
            txtH2.Location = PositionList(11).txtposition : lblXH2.Location = PositionList(11).lblposition
            txtH2S.Location = PositionList(19).txtposition : lblXH2S.Location = PositionList(19).lblposition
            txtH2O.Location = PositionList(21).txtposition : lblXH2O.Location = PositionList(21).lblposition
            txtO2.Location = PositionList(15).txtposition : lblXO2.Location = PositionList(15).lblposition
            menumCurrentOrder = enumPositionOrder.Alphabetical
        Else

            txtCH4.Location = PositionList(0).txtposition : lblXCH4.Location = PositionList(0).lblposition
            txtC2H2.Location = PositionList(1).txtposition : lblXC2H2.Location = PositionList(1).lblposition
            txtC2H4.Location = PositionList(2).txtposition : lblXC2H4.Location = PositionList(2).lblposition
            txtC2H6.Location = PositionList(3).txtposition : lblXC2H6.Location = PositionList(3).lblposition
            txtC3H6.Location = PositionList(4).txtposition : lblXC3H6.Location = PositionList(4).lblposition
            txtC3H8.Location = PositionList(5).txtposition : lblXC3H8.Location = PositionList(5).lblposition
            txtC4H8.Location = PositionList(6).txtposition : lblXC4H8.Location = PositionList(6).lblposition
            txtC4H10.Location = PositionList(7).txtposition : lblXC4H10.Location = PositionList(7).lblposition
            txtC5H12.Location = PositionList(8).txtposition : lblXC5H12.Location = PositionList(8).lblposition
            txtC6H6.Location = PositionList(9).txtposition : lblXC6H6.Location = PositionList(9).lblposition
            txtC6H14.Location = PositionList(10).txtposition : lblXC6H14.Location = PositionList(10).lblposition
            txtC7H8.Location = PositionList(11).txtposition : lblXC7H8.Location = PositionList(11).lblposition
            txtC8H10.Location = PositionList(12).txtposition : lblXC8H10.Location = PositionList(12).lblposition
            txtC10H8.Location = PositionList(13).txtposition : lblXC10H8.Location = PositionList(13).lblposition
            txtN2.Location = PositionList(14).txtposition : lblXN2.Location = PositionList(14).lblposition
            txtNH3.Location = PositionList(15).txtposition : lblXNH3.Location = PositionList(15).lblposition
            txtCO.Location = PositionList(16).txtposition : lblXCO.Location = PositionList(16).lblposition
            txtCO2.Location = PositionList(17).txtposition : lblXCO2.Location = PositionList(17).lblposition
            txtSO2.Location = PositionList(18).txtposition : lblXSO2.Location = PositionList(18).lblposition
            txtH2.Location = PositionList(19).txtposition : lblXH2.Location = PositionList(19).lblposition
            txtH2S.Location = PositionList(20).txtposition : lblXH2S.Location = PositionList(20).lblposition
            txtH2O.Location = PositionList(21).txtposition : lblXH2O.Location = PositionList(21).lblposition
            txtO2.Location = PositionList(22).txtposition : lblXO2.Location = PositionList(22).lblposition
            menumCurrentOrder = enumPositionOrder.Hydrocarbon_Inorganic
        End If
        ' Passing True performs the layout that was held back, immediately.
        Me.ResumeLayout(True)

    End Sub
#End Region

    ''' <summary>
    ''' Bounds on the composition total. RefreshTotal accepts only totals strictly between them.
    ''' </summary>
    Private Const MIN_TOTAL_VALUE As Decimal = 99.5D
    Private Const MAX_TOTAL_VALUE As Decimal = 100.5D

    ''' <summary>
    ''' Resource keys passed to ResourcesUtil.GetString for captions and accessible names.
    ''' </summary>
    Private Const STR_OK As Integer = 3604
    Private Const STR_CANCEL As Integer = 3605
    Private Const STR_COST As Integer = 6301

    Private Const STR_GASEOUS_FUEL_EDITOR As Integer = 6100
    Private Const STR_MODEL_FUEL As Integer = 6101
    Private Const STR_NAME As Integer = 6102
    Private Const STR_COMPOSITION_BY_VOLUME As Integer = 6103
    Private Const STR_PROPERTIES As Integer = 6104
    Private Const STR_METHANE As Integer = 6105
    Private Const STR_ACETYLENE As Integer = 6106
    Private Const STR_ETHYLENE As Integer = 6107

    Private Const STR_ETHANE As Integer = 6108
    Private Const STR_PROPYLENE As Integer = 6109
    Private Const STR_PROPANE As Integer = 6110
    Private Const STR_BUTYLENE As Integer = 6111
    Private Const STR_BUTANE As Integer = 6112
    Private Const STR_PENTANE As Integer = 6113
    Private Const STR_BENZENE As Integer = 6114
    Private Const STR_HEXANE As Integer = 6115
    Private Const STR_TOLUENE As Integer = 6116
    Private Const STR_XYLENE As Integer = 6117
    Private Const STR_NAPHTHALENE As Integer = 6118
    Private Const STR_NITROGEN As Integer = 6119
    Private Const STR_AMMONIA As Integer = 6120
    Private Const STR_CARBON_MONOXIDE As Integer = 6121
    Private Const STR_CARBON_DIOXIDE As Integer = 6122
    Private Const STR_SULPHUR_DIOXIDE As Integer = 6123
    Private Const STR_HYDROGEN As Integer = 6124
    Private Const STR_HYDROGEN_SULPHIDE As Integer = 6125
    Private Const STR_WATER_VAPOR As Integer = 6126
    Private Const STR_OXYGEN As Integer = 6127
    Private Const STR_TOTAL As Integer = 6128
    Private Const STR_DENSITY As Integer = 6129
    Private Const STR_USER_DEFINED As Integer = 6130
    Private Const STR_HIGHER_HEATING_VALUE As Integer = 6131
    Private Const STR_LOWER_HEATING_VALUE As Integer = 6132
    Private Const STR_CARBON_EMISSION As Integer = 6133

    Private Const STR_ALPHABETICAL_ORDER As Integer = 12058
    Private Const STR_HYDROCARBON_ORDER As Integer = 12059
End Class
End Namespace
