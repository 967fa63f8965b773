' Wires the general-information form's controls to handlers that keep project details, utility
' costs, fuel units and custom fuels in step with the shared Fuels collection and
' mobjGeneralInformations. IForm_AddEventHandlers and IForm_RemoveEventHandlers attach and detach
' one matching set of handlers. Every value and unit handler first checks mboolIsLoading. The unit
' handlers also set that flag while they rewrite costs or text boxes, so their own edits do not
' re-enter other handlers. New custom fuels are added to Fuels, shown through RefreshCustomFuels
' and opened for editing, then removed again if that edit is cancelled.
#Region " Imports "
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.BaseFramework.Messages
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util.Form.DefaultBehavior
Imports GalviNor.Units
Imports System.Text
Imports GalviNor.Util

#End Region


Namespace GeneralInfo
Partial Public Class frmGeneralInformation
    Inherits System.Windows.Forms.Form
    Implements IMultiLangualForm, IHelpForm
#Region " Event "
#End Region
#Region " Constants "

    ' New custom fuel

#End Region
#Region " Local variables "

#End Region
#Region " Controls "

#End Region
#Region " Form handler "

    'Add or remove all the form eventhandlers in this region
    Private Sub IForm_AddEventHandlers() Implements BaseFramework.View.IForm.AddEventHandlers
        ' Each AddHandler here has a matching RemoveHandler in IForm_RemoveEventHandlers.
        ' Attaching a delegate twice makes it run twice per event, so keep the two lists identical
        ' when adding or removing a control.
        AddHandler UcCoolComboboxFuel.ComboBox1.SelectedValueChanged, AddressOf NewCustomFuelSelection
        AddHandler cmdOK.Click, AddressOf cmdOK_Click

        ' The numeric cost boxes use Validating, so txt_Changed runs when focus leaves the box
        ' rather than on every keystroke. It receives the CancelEventArgs through its EventArgs
        ' parameter and never sets Cancel.
        AddHandler txtElectricityCost.Validating, AddressOf txt_Changed
        AddHandler txtElectricityCO2.Validating, AddressOf txt_Changed
        ' The water unit goes through chkChanged rather than txt_Changed, so besides validating it
        ' also calls RefreshPremadeFuels.
        AddHandler cboWaterUnit.SelectedValueChanged, AddressOf chkChanged


        AddHandler txtNaturalGasCost.Validating, AddressOf txt_Changed
        AddHandler txtOil2Cost.Validating, AddressOf txt_Changed
        AddHandler txtOil2LowSulphurCost.Validating, AddressOf txt_Changed
        AddHandler txtOil6Cost.Validating, AddressOf txt_Changed
        AddHandler txtOil6LowSulphurCost.Validating, AddressOf txt_Changed

        ' These fields use TextChanged, so validation runs again on every keystroke.
        AddHandler txtWaterCost.TextChanged, AddressOf txt_Changed
        AddHandler txtProjectName.TextChanged, AddressOf txt_Changed
        AddHandler txtPreparedBy.TextChanged, AddressOf txt_Changed
        AddHandler txtPreparedFor.TextChanged, AddressOf txt_Changed
        AddHandler txtMainActivity.TextChanged, AddressOf txt_Changed
        ' The location combo uses chkChanged, so editing its text also refreshes the premade
        ' fuels.
        AddHandler cboLocation.TextChanged, AddressOf chkChanged
        AddHandler txtIndustrialSector.TextChanged, AddressOf txt_Changed

        AddHandler chkNaturalGasCost.CheckedChanged, AddressOf chkChanged
        AddHandler chkOil2Cost.CheckedChanged, AddressOf chkChanged
        AddHandler chkOil6Cost.CheckedChanged, AddressOf chkChanged
        AddHandler chkOil2LowSulphurCost.CheckedChanged, AddressOf chkChanged
        AddHandler chkOil6LowSulphurCost.CheckedChanged, AddressOf chkChanged

        ' The unit selectors are user controls, so their handlers hook the inner ComboBox1 rather
        ' than the control itself.
        AddHandler ucElectricityCostUnit.ComboBox1.SelectedValueChanged, AddressOf ElectricityCost_UnitChanged
        AddHandler cboElectricityCO2Unit.ComboBox1.SelectedValueChanged, AddressOf ElectricityCO2_UnitChanged

        AddHandler cboHHVUnit.ComboBox1.SelectedValueChanged, AddressOf HHV_UnitChanged
        AddHandler cboLHVUnit.ComboBox1.SelectedValueChanged, AddressOf LHV_UnitChanged

        AddHandler ucNaturalGasUnit.ComboBox1.SelectedValueChanged, AddressOf NaturalGasCost_UnitChanged
        AddHandler ucOil2Unit.ComboBox1.SelectedValueChanged, AddressOf Oil2Cost_Unitchanged
        AddHandler ucOil2LowSulphurUnit.ComboBox1.SelectedValueChanged, AddressOf Oil2LowCost_Unitchanged
        AddHandler ucOil6Unit.ComboBox1.SelectedValueChanged, AddressOf Oil6Cost_Unitchanged
        AddHandler ucOil6LowSulphurUnit.ComboBox1.SelectedValueChanged, AddressOf Oil6LowCost_Unitchanged

        ' Mouse-wheel handling for the location combo is delegated to the shared DefaultBehavior
        ' handler.
        AddHandler cboLocation.MouseWheel, AddressOf DefaultBehavior.Combobox_MouseWheel


    End Sub

    'Add or remove all the form eventhandlers in this region
    Private Sub IForm_RemoveEventHandlers() Implements BaseFramework.View.IForm.RemoveEventHandlers
        ' Mirrors the list above; RemoveHandler on a delegate that was never attached has no
        ' effect.
        RemoveHandler UcCoolComboboxFuel.ComboBox1.SelectedValueChanged, AddressOf NewCustomFuelSelection
        RemoveHandler cmdOK.Click, AddressOf cmdOK_Click


        RemoveHandler txtElectricityCost.Validating, AddressOf txt_Changed
        RemoveHandler txtElectricityCO2.Validating, AddressOf txt_Changed
        RemoveHandler cboWaterUnit.SelectedValueChanged, AddressOf chkChanged


        RemoveHandler txtNaturalGasCost.Validating, AddressOf txt_Changed
        RemoveHandler txtOil2Cost.Validating, AddressOf txt_Changed
        RemoveHandler txtOil2LowSulphurCost.Validating, AddressOf txt_Changed
        RemoveHandler txtOil6Cost.Validating, AddressOf txt_Changed
        RemoveHandler txtOil6LowSulphurCost.Validating, AddressOf txt_Changed

        RemoveHandler txtWaterCost.TextChanged, AddressOf txt_Changed
        RemoveHandler txtProjectName.TextChanged, AddressOf txt_Changed
        RemoveHandler txtPreparedBy.TextChanged, AddressOf txt_Changed
        RemoveHandler txtPreparedFor.TextChanged, AddressOf txt_Changed
        RemoveHandler txtMainActivity.TextChanged, AddressOf txt_Changed
        RemoveHandler cboLocation.TextChanged, AddressOf chkChanged
        RemoveHandler txtIndustrialSector.TextChanged, AddressOf txt_Changed

        RemoveHandler chkNaturalGasCost.CheckedChanged, AddressOf chkChanged
        RemoveHandler chkOil2Cost.CheckedChanged, AddressOf chkChanged
        RemoveHandler chkOil6Cost.CheckedChanged, AddressOf chkChanged
        RemoveHandler chkOil2LowSulphurCost.CheckedChanged, AddressOf chkChanged
        RemoveHandler chkOil6LowSulphurCost.CheckedChanged, AddressOf chkChanged

        RemoveHandler ucElectricityCostUnit.ComboBox1.SelectedValueChanged, AddressOf ElectricityCost_UnitChanged
        RemoveHandler cboElectricityCO2Unit.ComboBox1.SelectedValueChanged, AddressOf ElectricityCO2_UnitChanged

        RemoveHandler cboHHVUnit.ComboBox1.SelectedValueChanged, AddressOf HHV_UnitChanged
        RemoveHandler cboLHVUnit.ComboBox1.SelectedValueChanged, AddressOf LHV_UnitChanged

        RemoveHandler ucNaturalGasUnit.ComboBox1.SelectedValueChanged, AddressOf NaturalGasCost_UnitChanged
        RemoveHandler ucOil2Unit.ComboBox1.SelectedValueChanged, AddressOf Oil2Cost_Unitchanged
        RemoveHandler ucOil2LowSulphurUnit.ComboBox1.SelectedValueChanged, AddressOf Oil2LowCost_Unitchanged
        RemoveHandler ucOil6Unit.ComboBox1.SelectedValueChanged, AddressOf Oil6Cost_Unitchanged
        RemoveHandler ucOil6LowSulphurUnit.ComboBox1.SelectedValueChanged, AddressOf Oil6LowCost_Unitchanged

        RemoveHandler cboLocation.MouseWheel, AddressOf DefaultBehavior.Combobox_MouseWheel


    End Sub
#End Region
#Region " Control Events "


    ''' <summary>
    ''' Any change will SET the main activity Record
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txt_Changed(sender As Object, e As System.EventArgs)

        ' mboolIsLoading is true while a unit handler rewrites fields, so those programmatic
        ' changes skip validation.
        If mboolIsLoading Then Exit Sub

        ValidateGeneralInformations()

    End Sub

    ''' <summary>
    ''' Same as txt_Changed, but also refreshes the premade fuels, because these controls affect
    ''' which fuels or costs apply.
    ''' </summary>
    Private Sub chkChanged(sender As Object, e As System.EventArgs)

        If mboolIsLoading Then Exit Sub

        ValidateGeneralInformations()
        RefreshPremadeFuels()

    End Sub

    ''' <summary>
    ''' Electricity Cost unit changed.(Body routine)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ElectricityCost_UnitChanged(sender As Object, e As System.EventArgs)
        If mboolIsLoading Then Exit Sub

        ' The flag stays set during the conversion so any control events raised meanwhile return
        ' early.
        mboolIsLoading = True
        ' SymbolToUnit maps the displayed symbol back to a unit; when it yields Nothing, dollars
        ' per kilowatt-hour is used.
        Dim lobjItem As GalviNor.Units.EnergyCost.EnergyUnit = GalviNor.Units.EnergyCost.SymbolToUnit(ucElectricityCostUnit.ComboBox1.SelectedItem)
        ''Implementing new check for handling Null Unit
        If lobjItem Is Nothing Then lobjItem = EnergyCost.EnergyUnit.DollarPerKiloWattHour
        With Fuels.Electricity
            ' Value(lobjItem) gives the current cost expressed in the newly chosen unit;
            ' rebuilding with that number, the same HHV and the new unit keeps the amount and
            ' changes only the unit it is held in. The electricity cost text box is not rewritten
            ' here.
            .Cost = New GalviNor.Units.EnergyCost(.Cost.Value(lobjItem), .Cost.HHV, lobjItem)
        End With
        mboolIsLoading = False

        ' Called after the flag is cleared.
        RefreshPremadeFuels()
    End Sub

    Private Sub ElectricityCO2_UnitChanged(sender As Object, e As System.EventArgs)
        If mboolIsLoading Then Exit Sub

        mboolIsLoading = True
        Dim lobjItem As GalviNor.Units.Co2Ratio.Co2RatioUnit = GalviNor.Units.Co2Ratio.SymbolToUnit(cboElectricityCO2Unit.ComboBox1.SelectedItem)
        ''Implementing new check for handling Null Unit
        If lobjItem Is Nothing Then lobjItem = GalviNor.Units.Co2Ratio.Co2RatioUnit.GramPerKiloWattHour

        With Fuels.Electricity
            ' The ratio is rebuilt with LatentHeat.OneGigaJoulePerKilo as its heat value instead
            ' of carrying over one from the existing ratio.
            .CO2 = New GalviNor.Units.Co2Ratio(.CO2.Value(lobjItem), LatentHeat.OneGigaJoulePerKilo, lobjItem)
        End With

        mboolIsLoading = False

        RefreshPremadeFuels()

    End Sub

    Private Sub HHV_UnitChanged(sender As Object, e As EventArgs)
        If mboolIsLoading Then Exit Sub

        mboolIsLoading = True
        ' SelectedItem is assigned directly as a LatentHeat.Unit, with no symbol lookup as in the
        ' cost handlers.
        Dim lobjItem As LatentHeat.Unit = cboHHVUnit.ComboBox1.SelectedItem
        ''Implementing new check for handling Null Unit
        If lobjItem Is Nothing Then lobjItem = LatentHeat.Unit.KiloJouleKilo
        ' Only the unit choice is stored; no heating value is converted here.
        mobjGeneralInformations.HHVUnit = lobjItem


        mboolIsLoading = False

        ' Validation runs once the flag is cleared so the new unit is seen by
        ' ValidateGeneralInformations.
        ValidateGeneralInformations()
    End Sub

    Private Sub LHV_UnitChanged(sender As Object, e As EventArgs)
        If mboolIsLoading Then Exit Sub

        mboolIsLoading = True
        Dim lobjItem As LatentHeat.Unit = cboLHVUnit.ComboBox1.SelectedItem
        ''Implementing new check for handling Null Unit
        If lobjItem Is Nothing Then lobjItem = LatentHeat.Unit.KiloJouleKilo
        mobjGeneralInformations.LHVUnit = lobjItem


        mboolIsLoading = False

        ValidateGeneralInformations()
    End Sub

    Private Sub NaturalGasCost_UnitChanged(sender As Object, e As System.EventArgs)
        If mboolIsLoading Then Exit Sub

        mboolIsLoading = True
        ' Unlike electricity, an unresolved symbol falls back to EnergyCost.GetBaseUnit.
        Dim lobjItem As GalviNor.Units.EnergyCost.EnergyUnit = GalviNor.Units.EnergyCost.SymbolToUnit(ucNaturalGasUnit.ComboBox1.SelectedItem)
        ''Implementing new check for handling Null Unit
        If lobjItem Is Nothing Then lobjItem = EnergyCost.GetBaseUnit

        With Fuels.NaturalGas
            ' Same conversion as electricity, but the fuel's Density is also passed to the new
            ' EnergyCost.
            .Cost = New GalviNor.Units.EnergyCost(.Cost.Value(lobjItem), .Cost.HHV, lobjItem, .Density)
        End With

        ' The text box is rewritten with the converted amount at two decimals, for example 3.14159
        ' shows as "3.14". It is written before the flag is cleared. This handler neither
        ' validates nor refreshes premade fuels.
        txtNaturalGasCost.Text = FormatNumber(Fuels.NaturalGas.Cost.Value(lobjItem), 2)
        mboolIsLoading = False

    End Sub

    Private Sub Oil2Cost_Unitchanged(sender As Object, e As System.EventArgs)
        If mboolIsLoading Then Exit Sub

        mboolIsLoading = True
        Dim lobjItem As GalviNor.Units.EnergyCost.EnergyUnit = GalviNor.Units.EnergyCost.SymbolToUnit(ucOil2Unit.ComboBox1.SelectedItem)
        ''Implementing new check for handling Null Unit
        If lobjItem Is Nothing Then lobjItem = EnergyCost.GetBaseUnit

        ' Same conversion and text rewrite as natural gas, applied to Oil2; the three handlers
        ' below repeat it for the other oils.
        With Fuels.Oil2
            .Cost = New GalviNor.Units.EnergyCost(.Cost.Value(lobjItem), .Cost.HHV, lobjItem, .Density)
        End With

        txtOil2Cost.Text = FormatNumber(Fuels.Oil2.Cost.Value(lobjItem), 2)
        mboolIsLoading = False

    End Sub

    Private Sub Oil2LowCost_Unitchanged(sender As Object, e As System.EventArgs)
        If mboolIsLoading Then Exit Sub

        mboolIsLoading = True
        Dim lobjItem As GalviNor.Units.EnergyCost.EnergyUnit = GalviNor.Units.EnergyCost.SymbolToUnit(ucOil2LowSulphurUnit.ComboBox1.SelectedItem)
        ''Implementing new check for handling Null Unit
        If lobjItem Is Nothing Then lobjItem = EnergyCost.GetBaseUnit

        With Fuels.Oil2LowSulphur
            .Cost = New GalviNor.Units.EnergyCost(.Cost.Value(lobjItem), .Cost.HHV, lobjItem, .Density)
        End With

        txtOil2LowSulphurCost.Text = FormatNumber(Fuels.Oil2LowSulphur.Cost.Value(lobjItem), 2)
        mboolIsLoading = False

    End Sub

    Private Sub Oil6Cost_Unitchanged(sender As Object, e As System.EventArgs)
        If mboolIsLoading Then Exit Sub

        mboolIsLoading = True
        Dim lobjItem As GalviNor.Units.EnergyCost.EnergyUnit = GalviNor.Units.EnergyCost.SymbolToUnit(ucOil6Unit.ComboBox1.SelectedItem)
        ''Implementing new check for handling Null Unit
        If lobjItem Is Nothing Then lobjItem = EnergyCost.GetBaseUnit

        With Fuels.Oil6
            .Cost = New GalviNor.Units.EnergyCost(.Cost.Value(lobjItem), .Cost.HHV, lobjItem, .Density)
        End With

        txtOil6Cost.Text = FormatNumber(Fuels.Oil6.Cost.Value(lobjItem), 2)
        mboolIsLoading = False

    End Sub

    Private Sub Oil6LowCost_Unitchanged(sender As Object, e As System.EventArgs)
        If mboolIsLoading Then Exit Sub

        mboolIsLoading = True
        Dim lobjItem As GalviNor.Units.EnergyCost.EnergyUnit = GalviNor.Units.EnergyCost.SymbolToUnit(ucOil6LowSulphurUnit.ComboBox1.SelectedItem)
        ''Implementing new check for handling Null Unit
        If lobjItem Is Nothing Then lobjItem = EnergyCost.GetBaseUnit

        With Fuels.Oil6LowSulphur
            .Cost = New GalviNor.Units.EnergyCost(.Cost.Value(lobjItem), .Cost.HHV, lobjItem, .Density)
        End With


        txtOil6LowSulphurCost.Text = FormatNumber(Fuels.Oil6LowSulphur.Cost.Value(lobjItem), 2)
        mboolIsLoading = False

    End Sub

    Private Sub InitializeNewCustomFuelcombobox()
        ' Clearing first keeps repeated calls from duplicating entries. NewCustomFuelSelection
        ' compares against these same resource strings, so the keys must match in both places.
        UcCoolComboboxFuel.ComboBox1.Items.Clear()
        UcCoolComboboxFuel.ComboBox1.Items.Add(ResourcesUtil.GetString(STR_NEW_FUEL_SOLID))
        UcCoolComboboxFuel.ComboBox1.Items.Add(ResourcesUtil.GetString(STR_NEW_FUEL_GAS))
        UcCoolComboboxFuel.ComboBox1.Items.Add(ResourcesUtil.GetString(STR_NEW_FUEL_MIX))
    End Sub

    Private Sub NewCustomFuelSelection(ByVal sender As Object, ByVal e As EventArgs)
        Dim lobjSelectedItem = UcCoolComboboxFuel.ComboBox1.SelectedItem
        ' The choice is identified by its localized text. A selection matching none of the three
        ' does nothing, but the button caption is still reset below.
        If lobjSelectedItem = ResourcesUtil.GetString(STR_NEW_FUEL_SOLID) Then
            AddNewCustomSolidFuel_Click(sender, e)
        ElseIf lobjSelectedItem = ResourcesUtil.GetString(STR_NEW_FUEL_GAS) Then
            AddNewCustomGasFuel_Click(sender, e)
        ElseIf lobjSelectedItem = ResourcesUtil.GetString(STR_NEW_FUEL_MIX) Then
            AddNewCustomFuelMix_Click(sender, e)
        End If


        ' Restores the "new fuel" caption after any selection.
        UcCoolComboboxFuel.Button.Text = ResourcesUtil.GetString(STR_NEW_FUEL)
    End Sub

    Private Sub AddNewCustomGasFuel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The fuel is marked Selected and given a fresh Guid before it is added, since that ID is
        ' how its row is found below.
        Dim lobjNewFuel As New GasFuel()
        lobjNewFuel.Selected = True
        lobjNewFuel.ID = Guid.NewGuid
        Fuels.AddUpdateCustom(lobjNewFuel)
        ' RefreshCustomFuels is expected to rebuild marrCustomControls so that it includes the new
        ' fuel; the loop then searches it linearly by FuelsIndex.
        RefreshCustomFuels()

        ' -1 means no row was found; in that case the fuel stays in Fuels without the edit step.
        Dim intIndex As Integer = -1
        Dim lobjFuelID As Guid = lobjNewFuel.ID
        For i As Integer = 0 To marrCustomControls.Count - 1
            If lobjFuelID.Equals(marrCustomControls(i).FuelsIndex) Then
                intIndex = i
                Exit For
            End If
        Next

        If intIndex > -1 Then
            ' The edit handler receives a CancellableEventArg. If it sets Cancel, the new fuel is
            ' removed and the list rebuilt again, so an abandoned fuel does not remain.
            Dim e2 As New CancellableEventArg()
            CustomGasFuelEdit(marrCustomControls(intIndex).cmdEdit, e2)

            If e2.Cancel Then
                Fuels.RemoveCustomFuel(lobjNewFuel.ID)
                RefreshCustomFuels()
            End If
        End If

    End Sub

    Private Sub AddNewCustomSolidFuel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Same add, locate, edit and cancel sequence as the gas fuel, using a SolidFuel and the
        ' solid-fuel editor.
        Dim lobjNewFuel As New SolidFuel()
        lobjNewFuel.ID = Guid.NewGuid
        lobjNewFuel.Selected = True
        Fuels.AddUpdateCustom(lobjNewFuel)
        RefreshCustomFuels()

        Dim intIndex As Integer = -1
        Dim lobjFuelID As Guid = lobjNewFuel.ID
        For i As Integer = 0 To marrCustomControls.Count - 1
            If lobjFuelID.Equals(marrCustomControls(i).FuelsIndex) Then
                intIndex = i
                Exit For
            End If
        Next

        If intIndex > -1 Then
            Dim e2 As New CancellableEventArg()
            CustomSolidFuelEdit(marrCustomControls(intIndex).cmdEdit, e2)

            If e2.Cancel Then
                Fuels.RemoveCustomFuel(lobjNewFuel.ID)
                RefreshCustomFuels()
            End If
        End If
    End Sub

    Private Sub AddNewCustomFuelMix_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim lobjNewFuel As New MixedFuelPercentage()
        ' Picks the lowest free "mix N" name starting at 1. For example, with "mix 1" and "mix 2"
        ' present it yields "mix 3"; with only "mix 2" present it yields "mix 1".
        Dim i = 1
        While Fuels.Contains("mix " & i.ToString)
            i += 1
        End While
        lobjNewFuel.ID = Guid.NewGuid
        lobjNewFuel.Selected = True
        lobjNewFuel.Name = "mix " & i.ToString
        Fuels.AddUpdateCustom(lobjNewFuel)

        RefreshCustomFuels()

        Dim intIndex As Integer = -1
        Dim lobjFuelID As Guid = lobjNewFuel.ID
        For i2 As Integer = 0 To marrCustomControls.Count - 1
            ' The Guid is compared with = here rather than Equals as in the other two add
            ' routines; both compare by value.
            If lobjFuelID = marrCustomControls(i2).FuelsIndex Then
                intIndex = i2
                Exit For
            End If
        Next


        If intIndex > -1 Then

            Dim e2 As New CancellableEventArg()
            ' The new mix follows the same edit and cancel sequence as the gas and solid fuels.
            CustomMixFuelEdit(marrCustomControls(intIndex).cmdEdit, e2)

            If e2.Cancel Then
                Fuels.RemoveCustomFuel(lobjNewFuel.ID)
                RefreshCustomFuels()
            End If
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Setting DialogResult closes the form when it is shown modally. FuelListUpdated is then
        ' raised so listeners can pick up fuel changes.
        DialogResult = System.Windows.Forms.DialogResult.OK
        RaiseEvent FuelListUpdated()
    End Sub

    Private Sub txtMainActivity_Enter(sender As Object, e As System.EventArgs) Handles txtMainActivity.Enter
        ' While the main activity box has focus, pressing Enter does not trigger cmdOK.
        AcceptButton = Nothing
    End Sub

    Private Sub txtMainActivity_Leave(sender As Object, e As System.EventArgs) Handles txtMainActivity.Leave
        ' The OK button becomes the default button again when focus leaves the box.
        AcceptButton = Me.cmdOK
    End Sub
#End Region
End Class

End Namespace
