' Builds one row of controls per custom fuel inside FuelGroup and keeps the shared Fuels store in
' step with what the user does on those rows. AddCustomFuel creates a CustomControls set, fills it
' with cost, heating values, energy cost and CO2, attaches handlers and places it by ordinal
' position scaled to screen DPI, then appends it to marrCustomControls. Each handler reads the row
' position from the sender's Tag, indexes marrCustomControls with it and uses the row's FuelsIndex
' Guid to look the fuel up in Fuels. While controls are filled in code, mboolIsLoading is set so
' the checkbox and combo handlers return early. Edit handlers work on a clone, and only on OK do
' they write back to Fuels, redraw the row and raise CustomFuelUpdated; CustomFuel_Updated pushes
' a changed fuel into every mix that contains it, recursively.
Option Strict On
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Util

Namespace GeneralInfo
Partial Public Class frmGeneralInformation
    Inherits System.Windows.Forms.Form
    Implements BaseFramework.View.IMultiLangualForm, BaseFramework.View.IHelpForm

#Region " Events "
    ''' <summary>
    ''' Lets a caller that invokes an edit handler directly learn whether the dialog was cancelled:
    ''' the handler sets Cancel when the dialog does not return OK and e is of this type.
    ''' </summary>
    Private Class CancellableEventArg
        Inherits EventArgs
        ''' <summary>
        ''' Starts False and is only ever set to True, by the edit handlers on cancel.
        ''' </summary>
        Public Property Cancel As Boolean = False
    End Class

#Region " CustomFuelUpdated "
#End Region

#End Region

#Region " Components "

    Private Partial Structure CustomControls
        Implements IDisposable


    End Structure

#End Region

#Region " Methods "

#Region " Custom Fuel Events "
    ''' <summary>
    ''' OrdinalPosition picks the vertical slot: each control's top is its base top plus
    ''' OrdinalPosition times the scaled row pitch, so position 0 lines up with cmdCustom and each
    ''' later position sits one pitch lower.
    ''' </summary>
    Private Sub AddCustomFuel(ByVal CustomFuel As IFuel, _
                              ByVal OrdinalPosition As Integer)
        ' Checked is set below after the CheckedChanged handler is attached, so this flag keeps
        ' CustomFuelChecked from writing back to the fuel during setup; it is reset to False at
        ' the end, not restored.
        mboolIsLoading = True

        Dim objGraphics As Graphics = Me.CreateGraphics()
        ' Layout constants are in 96-DPI pixels, so for example 144 DPI gives a scale of 1.5 and
        ' every offset and position below is multiplied by it.
        Dim fltScale As Single = objGraphics.DpiX / 96
        objGraphics.Dispose()
        ' A fuel counts as solid here only by a positive density in g/cm3, whatever interface it
        ' implements; zero density means not solid.
        Dim booIsSolid As Boolean = (CustomFuel.Density.Value(Density.Unit.GramsPerCubicCentimeter) > 0)
        ' DirectCast throws InvalidCastException if the fuel does not implement INameID.
        Dim objCustomControl As New CustomControls( _
             DirectCast(CustomFuel, INameID).Name, booIsSolid, fltScale _
         )

        ' Fuel cost
        Dim objCurrentUnit As EnergyCost.EnergyUnit = EnergyCost.SymbolToUnit(CustomFuel.Cost.CurrentUnitSymbol)
        ' Heating values are shown in the units currently chosen in the form-level HHV and LHV
        ' combos, not in units stored on the fuel.
        Dim objHHVUnit As LatentHeat.Unit = DirectCast(Me.cboHHVUnit.ComboBox1.SelectedItem, LatentHeat.Unit)
        Dim objLHVUnit As LatentHeat.Unit = DirectCast(Me.cboLHVUnit.ComboBox1.SelectedItem, LatentHeat.Unit)
        ' CO2 is always shown in kg per GJ, in this method and in the edit handlers.
        Dim objCO2Unit As Co2Ratio.Co2RatioUnit = Co2Ratio.Co2RatioUnit.KiloPerGigaJoule

        ' The cost column uses the fuel's own current cost unit while lblEnergy below always shows
        ' the same cost converted to dollars per GJ, so the two can differ for the same fuel.
        objCustomControl.lblCost.Text = FormatNumber(CustomFuel.Cost.Value(objCurrentUnit), 2)
        ' SelectedItem is set before the SelectedIndexChanged handler is attached, so this does
        ' not reach CustomFuelCboChanged.
        objCustomControl.cboUnits.ComboBox1.SelectedItem = objCurrentUnit.Symbol
        objCustomControl.lblHHV.Text = FormatNumber(CustomFuel.HHV.Value(objHHVUnit), 0)
        objCustomControl.lblLHV.Text = FormatNumber(CustomFuel.LHV.Value(objLHVUnit), 0)
        objCustomControl.lblEnergy.Text = FormatNumber(CustomFuel.Cost.Value(EnergyCost.EnergyUnit.DollarPerGigaJoule), 2)
        objCustomControl.lblCO2.Text = FormatNumber(CustomFuel.CO2.Value(objCO2Unit), 2)

        ' Addhandlers
        AddHandler objCustomControl.chk.CheckedChanged, AddressOf CustomFuelChecked
        ' Only the first matching interface gets a handler; a fuel that is none of the three
        ' leaves the edit button with no click handler.
        If TypeOf CustomFuel Is ISolidFuel Then
            AddHandler objCustomControl.cmdEdit.Click, AddressOf CustomSolidFuelEdit
        ElseIf TypeOf CustomFuel Is IGasFuel Then
            AddHandler objCustomControl.cmdEdit.Click, AddressOf CustomGasFuelEdit
        ElseIf TypeOf CustomFuel Is IMixFuel Then
            AddHandler objCustomControl.cmdEdit.Click, AddressOf CustomMixFuelEdit
        End If

        AddHandler objCustomControl.cmdDelete.Click, AddressOf CustomFuelDelete
        AddHandler objCustomControl.cboUnits.ComboBox1.SelectedIndexChanged, AddressOf CustomFuelCboChanged

        ' Addcontrols
        FuelGroup.Controls.Add(objCustomControl.chk)
        ' All controls are children of FuelGroup, so the locations below are relative to that
        ' group, not to the form.
        FuelGroup.Controls.Add(objCustomControl.cmdEdit)
        FuelGroup.Controls.Add(objCustomControl.cmdDelete)
        FuelGroup.Controls.Add(objCustomControl.lblCost)
        FuelGroup.Controls.Add(objCustomControl.cboUnits)
        FuelGroup.Controls.Add(objCustomControl.lblHHV)
        FuelGroup.Controls.Add(objCustomControl.lblLHV)
        FuelGroup.Controls.Add(objCustomControl.lblEnergy)
        FuelGroup.Controls.Add(objCustomControl.lblCO2)

        ' Setting location
        Dim icmdTop As Integer = Me.cmdCustom.Location.Y
        ' Buttons and the checkbox share cmdCustom's top (the checkbox one scaled pixel higher)
        ' and labels sit three scaled pixels lower; CInt rounds half to even, so with cmdCustom at
        ' 40 and scale 1.5, icmdEditTop is 38 and icmdCostTop is 44.
        Dim icmdEditTop As Integer = CInt(icmdTop - (1 * fltScale))
        Dim icmdCostTop As Integer = CInt(icmdTop + (3 * fltScale))
        Dim vintYPosUnit As Integer = CInt(MARGINVERTICALDISTANCE * fltScale)
        Dim objLocation As Point

        ' The checkbox uses the edit-top value, not icmdTop, hence its one-pixel lift over the
        ' buttons.
        objLocation = New Point(CInt(CHKCUSTOMPOSITION * fltScale), icmdEditTop + (OrdinalPosition * vintYPosUnit))
        objCustomControl.chk.Location = objLocation
        ' CheckedChanged fires here but returns early because of the loading flag, so
        ' EnableCustomControls is not run for this row from this method.
        objCustomControl.chk.Checked = CustomFuel.Selected

        objLocation = New Point(CInt(CMDCUSTOMPOSITION * fltScale), icmdTop + (OrdinalPosition * vintYPosUnit))
        objCustomControl.cmdEdit.Location = objLocation

        objLocation = New Point(CInt(CMDDELETECUSTOMPOSITION * fltScale), icmdTop + (OrdinalPosition * vintYPosUnit))
        objCustomControl.cmdDelete.Location = objLocation

        objLocation = New Point(CInt(TXTCUSTOMCOSTPOSITION * fltScale), icmdCostTop + (OrdinalPosition * vintYPosUnit))
        objCustomControl.lblCost.Location = objLocation

        objLocation = New Point(CInt(LBLXCUSTOMCOSTPOSITION * fltScale), icmdTop + (OrdinalPosition * vintYPosUnit))
        objCustomControl.cboUnits.Location = objLocation

        objLocation = New Point(CInt(TXTCUSTOMHHVPOSITION * fltScale), icmdCostTop + (OrdinalPosition * vintYPosUnit))
        objCustomControl.lblHHV.Location = objLocation

        objLocation = New Point(CInt(LBLCUSTOMLHVPOSITION * fltScale), icmdCostTop + (OrdinalPosition * vintYPosUnit))
        objCustomControl.lblLHV.Location = objLocation

        objLocation = New Point(CInt(LBLCUSTOMENERGYPOSITION * fltScale), icmdCostTop + (OrdinalPosition * vintYPosUnit))
        objCustomControl.lblEnergy.Location = objLocation

        objLocation = New Point(CInt(LBLCUSTOMCO2POSITION * fltScale), icmdCostTop + (OrdinalPosition * vintYPosUnit))
        objCustomControl.lblCO2.Location = objLocation

        ' FuelsIndex must be set before Add: CustomControls is a structure, so the collection
        ' stores a copy and later changes to this local's own fields would not reach it.
        objCustomControl.FuelsIndex = CustomFuel.ID
        marrCustomControls.Add(objCustomControl)

        ' IndexOf finds the row just appended, normally the last position; ChangeIndex receives
        ' that position, which the handlers expect to find back in each control's Tag.
        Dim intOrdinalPosition As Integer = marrCustomControls.IndexOf(objCustomControl)
        objCustomControl.ChangeIndex(intOrdinalPosition)

        mboolIsLoading = False
    End Sub
#Region " CustomFuelChecked "
    ''' <summary>
    ''' Unchecking or checking updates Selected on the stored fuel, but only when the row holds a
    ''' non-empty Guid and the fuel is still found; the row's controls are enabled or disabled in
    ''' either case.
    ''' </summary>
    Private Sub CustomFuelChecked(ByVal sender As Object, _
                                  ByVal e As EventArgs)
        If mboolIsLoading Then Return

        Dim chkCheckBox As CheckBox = DirectCast(sender, CheckBox)
        Dim intIndex As Integer = CInt(chkCheckBox.Tag)
        Dim objFuelID As Guid = Me.marrCustomControls(intIndex).FuelsIndex

        If Not objFuelID.Equals(Guid.Empty) Then
            Dim objFuel As IFuel = Fuels.GetCustomFuel(objFuelID)

            If Not objFuel Is Nothing Then
                objFuel.Selected = chkCheckBox.Checked
            End If
        End If

        ' The checkbox and delete button are left out of EnableCustomControls, so an unchecked row
        ' can still be re-checked or deleted.
        EnableCustomControls(intIndex, chkCheckBox.Checked)
    End Sub

    ''' <summary>
    ''' Index is a position in marrCustomControls, the same value the handlers read from a control's
    ''' Tag.
    ''' </summary>
    Private Sub EnableCustomControls(ByVal Index As Integer, ByVal Value As Boolean)
        Me.marrCustomControls(Index).cboUnits.Enabled = Value
        Me.marrCustomControls(Index).cmdEdit.Enabled = Value
        Me.marrCustomControls(Index).lblEnergy.Enabled = Value
        Me.marrCustomControls(Index).lblHHV.Enabled = Value
        Me.marrCustomControls(Index).lblLHV.Enabled = Value
        Me.marrCustomControls(Index).lblCost.Enabled = Value
        Me.marrCustomControls(Index).lblCO2.Enabled = Value
    End Sub
#End Region
#Region " CustomFuelEdit "
    ''' <summary>
    ''' The dialog receives a clone, so cancelling leaves the stored fuel untouched; on OK the
    ''' dialog's fuel replaces it in Fuels.
    ''' </summary>
    Private Sub CustomSolidFuelEdit(ByVal sender As Object, _
                                    ByVal e As EventArgs)

        ' Open the appropriate window
        Dim cmdButton As Button = DirectCast(sender, Button)
        Dim vintIndex As Integer = CInt(cmdButton.Tag)
        Dim vobjFuelID As Guid = Me.marrCustomControls(vintIndex).FuelsIndex
        Dim vobjFuel As IFuel = Fuels.GetCustomFuel(vobjFuelID)

        ' Does nothing if the Guid no longer resolves or the stored fuel is not solid.
        If Not vobjFuel Is Nothing AndAlso TypeOf vobjFuel Is ISolidFuel Then

            Using vobjForm As New frmCustomSolidFuel(DirectCast(vobjFuel.Clone(), ISolidFuel), Me.mobjController.ColorTheme)

                If DialogResult.OK = vobjForm.ShowDialog Then
                    ' Updating values
                    vobjFuel = vobjForm.CustomFuel

                    With Me.marrCustomControls(vintIndex)
                        ' Setting Checked and SelectedItem below would otherwise run
                        ' CustomFuelChecked and CustomFuelCboChanged, which write to the stored
                        ' fuel before AddUpdateCustom replaces it.
                        Me.mboolIsLoading = True
                        Dim objEnergyUnit As Units.EnergyCost.EnergyUnit = EnergyCost.SymbolToUnit(vobjForm.CustomFuel.Cost.CurrentUnitSymbol)

                        ' An unknown cost unit symbol falls back to the base unit so the cost
                        ' label and combo still get a value.
                        If objEnergyUnit Is Nothing Then
                            objEnergyUnit = EnergyCost.GetBaseUnit
                        End If
                        Dim objCO2Unit As Units.Co2Ratio.Co2RatioUnit = Units.Co2Ratio.Co2RatioUnit.KiloPerGigaJoule
                        .chk.Checked = vobjForm.CustomFuel.Selected
                        .cmdEdit.Text = vobjForm.CustomFuel.Name
                        .lblCost.Text = FormatNumber(vobjForm.CustomFuel.Cost.Value(objEnergyUnit), 2)
                        ' Heating values here go through UnitUtil.FormatNumber on the quantity
                        ' itself rather than through the form-level HHV and LHV units used by
                        ' AddCustomFuel.
                        .lblHHV.Text = UnitUtil.FormatNumber(vobjForm.CustomFuel.HHV, 0)
                        .lblLHV.Text = UnitUtil.FormatNumber(vobjForm.CustomFuel.LHV, 0)
                        .lblCO2.Text = FormatNumber(vobjForm.CustomFuel.CO2.Value(objCO2Unit), 2)
                        .cboUnits.ComboBox1.SelectedItem = objEnergyUnit.Symbol
                        .lblEnergy.Text = FormatNumber(vobjForm.CustomFuel.Cost.Value(EnergyCost.EnergyUnit.DollarPerGigaJoule), 2)
                        Me.mboolIsLoading = False
                    End With

                    ' The store is updated before the event is raised, so listeners see the new
                    ' fuel in Fuels.
                    Fuels.AddUpdateCustom(vobjFuel)
                    RaiseEvent CustomFuelUpdated(vobjFuel)
                Else
                    ' Canceling
                    If TypeOf e Is CancellableEventArg Then DirectCast(e, CancellableEventArg).Cancel = True
                End If

                ' Runs on both OK and cancel.
                RefreshCustomFuels()
                vobjForm.Dispose()
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Same flow as CustomSolidFuelEdit, for gas fuels with frmCustomGasFuel.
    ''' </summary>
    Private Sub CustomGasFuelEdit(ByVal sender As Object, _
                                    ByVal e As EventArgs)

        ' Open the appropriate window
        Dim cmdButton As Button = DirectCast(sender, Button)
        Dim vintIndex As Integer = CInt(cmdButton.Tag)
        Dim vobjFuelID As Guid = Me.marrCustomControls(vintIndex).FuelsIndex
        Dim vobjFuel As IFuel = Fuels.GetCustomFuel(vobjFuelID)

        ' Does nothing if the fuel is missing or not a gas fuel.
        If Not vobjFuel Is Nothing AndAlso TypeOf vobjFuel Is IGasFuel Then

            Using vobjForm As New frmCustomGasFuel(DirectCast(vobjFuel.Clone(), IGasFuel), Me.mobjController.ColorTheme)

                If DialogResult.OK = vobjForm.ShowDialog Then
                    ' Updating values
                    vobjFuel = vobjForm.CustomFuel
                    With Me.marrCustomControls(vintIndex)
                        Me.mboolIsLoading = True
                        Dim objEnergyUnit As Units.EnergyCost.EnergyUnit = EnergyCost.SymbolToUnit(vobjForm.CustomFuel.Cost.CurrentUnitSymbol)

                        If objEnergyUnit Is Nothing Then
                            objEnergyUnit = EnergyCost.GetBaseUnit
                        End If
                        Dim objCO2Unit As Units.Co2Ratio.Co2RatioUnit = Units.Co2Ratio.Co2RatioUnit.KiloPerGigaJoule
                        .chk.Checked = vobjForm.CustomFuel.Selected
                        .cmdEdit.Text = vobjForm.CustomFuel.Name
                        .lblCost.Text = FormatNumber(vobjForm.CustomFuel.Cost.Value(objEnergyUnit), 2)
                        .lblHHV.Text = UnitUtil.FormatNumber(vobjForm.CustomFuel.HHV, 0)
                        .lblLHV.Text = UnitUtil.FormatNumber(vobjForm.CustomFuel.LHV, 0)
                        .lblCO2.Text = FormatNumber(vobjForm.CustomFuel.CO2.Value(objCO2Unit), 2)
                        .cboUnits.ComboBox1.SelectedItem = objEnergyUnit.Symbol
                        .lblEnergy.Text = FormatNumber(vobjForm.CustomFuel.Cost.Value(EnergyCost.EnergyUnit.DollarPerGigaJoule), 2)
                        Me.mboolIsLoading = False
                    End With

                    Fuels.AddUpdateCustom(vobjFuel)
                    RaiseEvent CustomFuelUpdated(vobjFuel)
                Else
                    ' Canceling
                    If TypeOf e Is CancellableEventArg Then DirectCast(e, CancellableEventArg).Cancel = True
                End If

                RefreshCustomFuels()
                vobjForm.Dispose()
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Same flow as the solid and gas editors, except that a stored fuel that is not an IMixFuel
    ''' throws instead of being skipped.
    ''' </summary>
    Private Sub CustomMixFuelEdit(ByVal sender As Object, _
                                ByVal e As EventArgs)

        ' Open the appropriate window
        Dim cmdButton As Button = DirectCast(sender, Button)
        Dim vintIndex As Integer = CInt(cmdButton.Tag)
        Dim vobjFuelID As Guid = Me.marrCustomControls(vintIndex).FuelsIndex
        Dim vobjMixFuelClone As IMixFuel = Nothing
        Dim vobjFuel As IFuel = Fuels.GetCustomFuel(vobjFuelID)

        If Not vobjFuel Is Nothing Then
            If TypeOf vobjFuel Is IMixFuel Then
                vobjMixFuelClone = DirectCast(vobjFuel.Clone(), IMixFuel)
            Else
                ' Raised before any dialog opens, so nothing in Fuels or the row has changed.
                Throw New InvalidOperationException("MixedFuel by flow are nto implemented yet")
            End If

            Using vobjForm As New frmCustomMixFuel(vobjMixFuelClone, Me.mobjController.ColorTheme)
                If DialogResult.OK = vobjForm.ShowDialog Then
                    ' Updating values
                    If TypeOf vobjForm.CustomFuel Is IMixFuel Then
                        vobjFuel = vobjForm.CustomFuel
                    Else
                        ' The dialog has closed with OK at this point, but nothing has been
                        ' written back yet, so the stored fuel and row stay as before.
                        Throw New InvalidOperationException("MixedFuel by flow are nto implemented yet")
                    End If

                    With Me.marrCustomControls(vintIndex)
                        Me.mboolIsLoading = True
                        Dim objEnergyUnit As Units.EnergyCost.EnergyUnit = EnergyCost.SymbolToUnit(vobjForm.CustomFuel.Cost.CurrentUnitSymbol)

                        If objEnergyUnit Is Nothing Then
                            objEnergyUnit = EnergyCost.GetBaseUnit
                        End If
                        Dim objCO2Unit As Units.Co2Ratio.Co2RatioUnit = Units.Co2Ratio.Co2RatioUnit.KiloPerGigaJoule
                        .chk.Checked = vobjForm.CustomFuel.Selected
                        .cmdEdit.Text = vobjForm.CustomFuel.Name
                        .lblCost.Text = FormatNumber(vobjForm.CustomFuel.Cost.Value(objEnergyUnit), 2)
                        .lblHHV.Text = UnitUtil.FormatNumber(vobjForm.CustomFuel.HHV, 0)
                        .lblLHV.Text = UnitUtil.FormatNumber(vobjForm.CustomFuel.LHV, 0)
                        .lblCO2.Text = FormatNumber(vobjForm.CustomFuel.CO2.Value(objCO2Unit), 2)
                        .cboUnits.ComboBox1.SelectedItem = objEnergyUnit.Symbol
                        .lblEnergy.Text = FormatNumber(vobjForm.CustomFuel.Cost.Value(EnergyCost.EnergyUnit.DollarPerGigaJoule), 2)
                        Me.mboolIsLoading = False
                    End With

                    Fuels.AddUpdateCustom(vobjFuel)
                    RaiseEvent CustomFuelUpdated(vobjFuel)
                Else
                    ' Canceling
                    If TypeOf e Is CancellableEventArg Then DirectCast(e, CancellableEventArg).Cancel = True
                End If

                RefreshCustomFuels()
                vobjForm.Dispose()
            End Using
        End If
    End Sub
    ''' <summary>
    ''' For each custom mix other than Fuel itself that contains Fuel by name, replaces that
    ''' component, then recurses with the mix so mixes containing it are updated too. For example,
    ''' editing Gas1 updates mix M1 holding Gas1, then the call for M1 updates M2 holding M1, and it
    ''' stops once no mix contains the last one.
    ''' </summary>
    Private Sub CustomFuel_Updated(ByVal Fuel As IFuel)
        For Each objFuel As IFuel In Fuels.Custom
            If TypeOf objFuel Is IMixedFuelPercentage Then
                Dim _MixedFuel As IMixedFuelPercentage = DirectCast(objFuel, MixedFuelPercentage)

                ' Comparing names keeps a mix from being updated with itself; matching is by name
                ' throughout, not by ID.
                If _MixedFuel.Name <> Fuel.Name Then
                    If DirectCast(_MixedFuel, IMixFuel).Contains(Fuel.Name) Then
                        _MixedFuel.AddUpdateFuel(Fuel, -1)
                        CustomFuel_Updated(objFuel)
                    End If
                End If
            ElseIf TypeOf objFuel Is IMixedFuelFlow Then
                Dim _MixedFuel As IMixedFuelFlow = DirectCast(objFuel, MixedFuelFlow)
                If _MixedFuel.Name <> Fuel.Name Then
                    If DirectCast(_MixedFuel, IMixFuel).Contains(Fuel.Name) Then
                        _MixedFuel.AddUpdateFuel(Fuel, Nothing)
                        CustomFuel_Updated(objFuel)
                    End If
                End If
            End If
        Next
    End Sub
#End Region
#Region " CustomFuelDelete "
    ''' <summary>
    ''' The Guid is read before the row is removed, since the row and its FuelsIndex are gone
    ''' afterwards.
    ''' </summary>
    Private Sub CustomFuelDelete(ByVal sender As Object, _
                                 ByVal e As EventArgs)
        Dim cmdButton As Button = DirectCast(sender, Button)

        ' Delete from setup!
        Dim intIndex As Integer = CInt(cmdButton.Tag)
        Dim objFuelID As Guid = Me.marrCustomControls(intIndex).FuelsIndex
        RemoveCustomControl(Me.marrCustomControls(intIndex))

        ' Rows after this one move down one position in marrCustomControls, so Tags holding their
        ' former positions no longer match the list.
        Me.marrCustomControls.RemoveAt(intIndex)

        ' The fuel leaves the store only after its controls are gone, and RefreshCustomFuels then
        ' runs against the updated store.
        Fuels.RemoveCustomFuel(objFuelID)
        RefreshCustomFuels()
    End Sub
#End Region
#Region " CustomFuelTextChanged "
    ''' <summary>
    ''' Parses the label text as a cost in the row's selected unit and rebuilds the fuel's
    ''' EnergyCost from it with the fuel's HHV and density; text that does not parse leaves the fuel
    ''' and labels unchanged.
    ''' </summary>
    Private Sub CustomFuelTextChanged(ByVal lblCost As Label)
        If mboolIsLoading Then Return

        Dim intIndex As Integer = CInt(lblCost.Tag)
        Dim objFuelID As Guid = Me.marrCustomControls(intIndex).FuelsIndex
        ' TryParse overwrites the initial value, so it is never used; parsing follows the current
        ' culture.
        Dim fltValue As Decimal = -1
        If Decimal.TryParse(lblCost.Text, fltValue) Then
            Dim objCurrentUnit As Units.EnergyCost.EnergyUnit = EnergyCost.SymbolToUnit(CStr(Me.marrCustomControls(intIndex).cboUnits.ComboBox1.SelectedItem))
            If objCurrentUnit Is Nothing Then
                objCurrentUnit = EnergyCost.GetBaseUnit
            End If

            Dim objFuel As IFuel = Fuels.GetCustomFuel(objFuelID)

            If Not objFuel Is Nothing Then

                ' A new EnergyCost is built rather than changing the value, since converting to
                ' dollars per GJ needs the HHV and density alongside the unit.
                objFuel.Cost = New EnergyCost(fltValue, objFuel.HHV, objCurrentUnit, objFuel.Density)

                Dim objEnergyCost As Decimal = objFuel.Cost.Value(EnergyCost.EnergyUnit.DollarPerGigaJoule)

                ' When the converted cost is zero or below, the raw cost text is copied into the
                ' energy column instead, e.g. "0" stays "0".
                If objEnergyCost > 0 Then
                    Me.marrCustomControls(intIndex).lblEnergy.Text = FormatNumber(objEnergyCost, 2)
                Else
                    Me.marrCustomControls(intIndex).lblEnergy.Text = lblCost.Text
                End If
            End If


        End If

    End Sub
#End Region
#Region " CustomFuelCboChanged "
    ''' <summary>
    ''' Switching the unit keeps the underlying cost and only re-expresses it: the current cost is
    ''' read in the new unit, then stored again tagged with that unit, so lblCost shows the same
    ''' amount in the new unit.
    ''' </summary>
    Private Sub CustomFuelCboChanged(ByVal sender As Object, _
                                     ByVal e As EventArgs)
        If mboolIsLoading Then Return

        Dim cboCombobox As ComboBox = DirectCast(sender, ComboBox)
        Dim intIndex As Integer = CInt(cboCombobox.Tag)
        Dim objFuelID As Guid = Me.marrCustomControls(intIndex).FuelsIndex
        Dim fltValue As Decimal = -1

        ' The unit comes from the row's own combo in marrCustomControls, found through the
        ' sender's Tag.
        Dim objCurrentUnit As Units.EnergyCost.EnergyUnit = EnergyCost.SymbolToUnit(CStr(Me.marrCustomControls(intIndex).cboUnits.ComboBox1.SelectedItem))
        If objCurrentUnit Is Nothing Then
            objCurrentUnit = EnergyCost.GetBaseUnit
        End If

        Dim objFuel As IFuel = Fuels.GetCustomFuel(objFuelID)

        If Not objFuel Is Nothing Then

            ' HHV and density are passed along so the new EnergyCost can still convert to dollars
            ' per GJ.
            objFuel.Cost = New EnergyCost(objFuel.Cost.Value(objCurrentUnit), objFuel.HHV, objCurrentUnit, objFuel.Density)

            Me.marrCustomControls(intIndex).lblCost.Text = FormatNumber(objFuel.Cost.Value(objCurrentUnit), 2)
            Dim objEnergyCost As Decimal = objFuel.Cost.Value(EnergyCost.EnergyUnit.DollarPerGigaJoule)

            ' If the converted cost is not positive the energy label keeps its previous text.
            If objEnergyCost > 0 Then
                Me.marrCustomControls(intIndex).lblEnergy.Text = FormatNumber(objEnergyCost, 2)
            End If

        End If


    End Sub
#End Region

#End Region
#End Region

    ''' <summary>
    ''' Only the form's background color follows the theme here; child controls are not touched.
    ''' </summary>
    Private Sub ChangeRender(ByVal ColorTheme As Util.Form.ColorThemeType)
        Me.BackColor = Util.Form.ColorTheme.WindowColor(ColorTheme)
    End Sub

    Private Sub ShowHelp(ByVal sender As Object, ByVal e As EventArgs) Implements BaseFramework.View.IHelpForm.ShowHelp
    End Sub
End Class
End Namespace
