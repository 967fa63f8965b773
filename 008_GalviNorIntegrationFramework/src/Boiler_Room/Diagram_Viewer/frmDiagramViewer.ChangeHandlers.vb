' Event handlers for the boiler diagram form that react when the user picks a deaerator or
' feedwater link, toggles the economiser checkbox, or changes a measurement unit. Every handler
' first checks mboolIsLoading and leaves at once if it is set; handlers set it themselves around
' programmatic control writes so those writes do not re-enter them. The showBase flag chooses
' whether an edit goes to the base boiler or the proposed boiler, and both modes read the same
' cboBase and txtBase controls. Most handlers end in BaseEquipmentChanged, which validates,
' recalculates, notifies the controller and refreshes the diagram, while unit handlers first
' record the chosen unit in the controller's UnitManager under an equipment type and a numeric
' slot.
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.Boiler_Room.Blowdown_System
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Combustion
Imports GalviNor.Util
Imports GalviNor.Util.Form
Imports GalviNor.Units.Pressure
Imports GalviNor.Units.Temperature
Imports GalviNor.Units.DeltaTemperature
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System.BoilerRoom
Imports AirSteam
Imports AirSteam.Units


Namespace Boiler_Room.Diagram_Viewer
Partial Public Class frmDiagramViewer
    Inherits System.Windows.Forms.Form
    Implements IForm, IMultiLangualForm

#Region " Components Related Events "

    ''' <summary>
    ''' Central refresh reached from almost every handler in this region. It holds mboolIsLoading
    ''' True for the whole run so that control writes made during validation do not start other
    ''' handlers. It clears the flag only around BoilerForm.RefreshProposed, so any handler of this
    ''' form reached during that call is not skipped by the guard.
    ''' </summary>
    Private Sub BaseEquipmentChanged(sender As Object, e As EventArgs)
        If mboolIsLoading Then Return
        ' With neither boiler loaded there is nothing to validate or draw, so the cursor, flag and
        ' diagram are left untouched.
        If mobjBaseBoiler Is Nothing And mobjProposedBoiler Is Nothing Then Exit Sub
        mboolIsLoading = True
        Cursor = Cursors.WaitCursor
        ' Base mode: the False argument passed to each Validate method below selects the base side
        ' of the data.
        If showBase And Not mobjBaseBoiler Is Nothing Then
            ' Sections are validated in a fixed order (feedwater, deaerator, general description,
            ' combustion air) before the base connection, so the connection check sees the
            ' validated values.
            ValidateFeedwaterInformation(sender, False)
            ValidateDeaeratorInformation(False)
            ValidateGeneralDescription(False)
            ValidateCombustionAir(False)
            ValidateBaseConnection(sender, e)
            mboolIsLoading = False
            BoilerForm.RefreshProposed()
            mboolIsLoading = True
            ' Only a change of deaerator or feedwater link is passed on: subscribers get the base
            ' deaerator with its index, and the controller gets the selected name with False for
            ' the base side.
            If sender Is cboBaseDeaeratorName Or sender Is cboBaseFeedWaterName Then
                RaiseEvent DeaeratorUpdated(sender, New UpdateEquipmentArg(Of Deaerator)(mintBaseDeaeratorIndex, mobjBaseDeaerator, False))
                If sender Is cboBaseDeaeratorName Then
                    mobjController.BoilerChildForm_LinkUpdated(cboBaseDeaeratorName.SelectedItem, False)
                Else
                    mobjController.BoilerChildForm_LinkUpdated(cboBaseFeedWaterName.SelectedItem, False)
                End If
            End If

            ' Results are recomputed after validation and the link notifications, so they use the
            ' updated inputs.
            CalculateActualResults()
        End If

        ' Proposed mode reuses the base-named controls, so the sender is still compared with
        ' cboBaseDeaeratorName and cboBaseFeedWaterName, and True selects the proposed side.
        If Not showBase And Not mobjProposedBoiler Is Nothing Then

            ValidateFeedwaterInformation(sender, True)
            ValidateDeaeratorInformation(True)
            ValidateGeneralDescription(True)
            ValidateCombustionAir(True)
            ValidateProposedConnection(sender, e)

            If sender Is cboBaseDeaeratorName Or sender Is cboBaseFeedWaterName Then
                RaiseEvent DeaeratorUpdated(sender, New UpdateEquipmentArg(Of Deaerator)(mintProposedDeaeratorIndex, mobjProposedDeaerator, True))
                If sender Is cboBaseDeaeratorName Then
                    mobjController.BoilerChildForm_LinkUpdated(cboBaseDeaeratorName.SelectedItem, True)
                Else
                    mobjController.BoilerChildForm_LinkUpdated(cboBaseFeedWaterName.SelectedItem, True)
                End If
            End If
            CalculateActualResults()
            ' The boiler form is told of the proposed change only after the results have been
            ' recalculated.
            BoilerForm.ProposedChanged(sender)
        End If
        ' After either branch the flag and cursor are restored before the refresh calls.
        ' UpdateControlsStatus receives True when the proposed side is shown.
        mboolIsLoading = False
        Cursor = Cursors.Default
        UpdateControlsStatus(Not showBase)
        RefreshBase()
        BoilerForm.UpdateDiagram()
        ' Theme colours are reapplied last, after all the refresh calls above.
        ColorTheme.RefreshControlBackColor(Me, mobjController.ColorTheme)
    End Sub

    ''' <summary>
    ''' Applies the deaerator combo selection to whichever boiler is shown. If the selection equals
    ''' resource string 903 or 902, the boiler is marked as having no deaerator and its name is
    ''' cleared. Otherwise the deaerator data is reloaded only when the selected name differs from
    ''' the loaded deaerator's name. BaseEquipmentChanged runs in every case except an empty
    ''' selection.
    ''' </summary>
    Private Sub BaseCboDeaeratorChanged(sender As Object, e As EventArgs)
        If mboolIsLoading Then Return
        If cboBaseDeaeratorName.SelectedItem Is Nothing Then Exit Sub
        If showBase Then
            If cboBaseDeaeratorName.SelectedItem = ResourcesUtil.GetString(903, LanguageSelection.Primary) Or
               cboBaseDeaeratorName.SelectedItem = ResourcesUtil.GetString(902, LanguageSelection.Primary) Then
                mobjBaseBoiler.HasDeaeratorInPlace = False
                mobjBaseBoiler.DeaeratorName = ""
            Else
                ' OrElse keeps Name from being read when no deaerator is loaded yet; reselecting
                ' the name already loaded skips the reload.
                If mobjBaseDeaerator Is Nothing OrElse mobjBaseDeaerator.Name <> cboBaseDeaeratorName.SelectedItem Then
                    mobjBaseBoiler.DeaeratorName = cboBaseDeaeratorName.SelectedItem
                    mobjBaseBoiler.HasDeaeratorInPlace = True
                    ' The flag is held during the reload so that controls filled by
                    ' ReloadBaseDeaeratorInfo do not start their own change handlers.
                    mboolIsLoading = True
                    ReloadBaseDeaeratorInfo()
                    mboolIsLoading = False
                End If
            End If
        Else
            If cboBaseDeaeratorName.SelectedItem = ResourcesUtil.GetString(903, LanguageSelection.Primary) Or
               cboBaseDeaeratorName.SelectedItem = ResourcesUtil.GetString(902, LanguageSelection.Primary) Then
                mobjProposedBoiler.HasDeaeratorInPlace = False
                mobjProposedBoiler.DeaeratorName = ""
            Else
                ' Same rule as the base branch, applied to the proposed boiler and its deaerator.
                If mobjProposedDeaerator Is Nothing OrElse mobjProposedDeaerator.Name <> cboBaseDeaeratorName.SelectedItem Then
                    mobjProposedBoiler.DeaeratorName = cboBaseDeaeratorName.SelectedItem
                    mobjProposedBoiler.HasDeaeratorInPlace = True
                    mboolIsLoading = True
                    ReloadProposedDeaeratorInfo()
                    mboolIsLoading = False
                End If
            End If
        End If
        ' Runs even when the name did not change, so validation and results are refreshed on every
        ' non-empty selection.
        BaseEquipmentChanged(sender, e)
        RefreshBase()
    End Sub

    ''' <summary>
    ''' Feedwater counterpart of BaseCboDeaeratorChanged. The same two resource strings clear the
    ''' boiler's FeedWaterName, and a different name triggers a reload of that side's feedwater
    ''' data. Unlike the deaerator case, there is no in-place flag to set. An empty combo selection
    ''' ends the handler before BaseEquipmentChanged runs.
    ''' </summary>
    Private Sub BaseCboEquipmentChanged(sender As Object, e As EventArgs)
        If mboolIsLoading Then Return
        If cboBaseFeedWaterName.SelectedItem Is Nothing Then Exit Sub
        If showBase Then
            If cboBaseFeedWaterName.SelectedItem = ResourcesUtil.GetString(903, LanguageSelection.Primary) Or
                   cboBaseFeedWaterName.SelectedItem = ResourcesUtil.GetString(902, LanguageSelection.Primary) Then
                mobjBaseBoiler.FeedWaterName = ""
            Else
                ' Reload happens only when no feedwater is loaded or its name differs from the
                ' selection.
                If mobjBaseFeedwater Is Nothing OrElse mobjBaseFeedwater.Name <> cboBaseFeedWaterName.SelectedItem Then
                    mobjBaseBoiler.FeedWaterName = cboBaseFeedWaterName.SelectedItem
                    ReloadBaseFeedwaterInformation()
                End If
            End If
        Else
            If cboBaseFeedWaterName.SelectedItem = ResourcesUtil.GetString(903, LanguageSelection.Primary) Or
                   cboBaseFeedWaterName.SelectedItem = ResourcesUtil.GetString(902, LanguageSelection.Primary) Then
                mobjProposedBoiler.FeedWaterName = ""
            Else
                If mobjProposedFeedwater Is Nothing OrElse mobjProposedFeedwater.Name <> cboBaseFeedWaterName.SelectedItem Then
                    mobjProposedBoiler.FeedWaterName = cboBaseFeedWaterName.SelectedItem
                    ReloadProposedFeedwaterInformation()
                End If
            End If
        End If
        BaseEquipmentChanged(sender, e)
        RefreshBase()
    End Sub

    ''' <summary>
    ''' Copies the economiser checkbox into the shown boiler's Combustion.IsUsingLoadPreheater, then
    ''' rewrites the flue gas final temperature box in the unit chosen in its combo. The value comes
    ''' from the first matching source: economiser air preheating flue gas temperature if air
    ''' preheating is on, else boiler feedwater final temperature if the load preheater is on, else
    ''' the combustion flue gas final temperature. Example: with air preheating off and the box
    ''' checked, the feedwater final temperature is shown. This only happens for a boiler that uses
    ''' combustion.
    ''' </summary>
    Private Sub BaseChkEconomiserEquipmentChanged(sender As Object, e As EventArgs)
        If mboolIsLoading Then Return
        If showBase Then
            If Not mobjBaseBoiler Is Nothing AndAlso mobjBaseBoiler.IsUsingCombustion Then
                ' The flag keeps the text box write below from triggering the temperature box's
                ' own handler.
                mboolIsLoading = True
                Dim boolSet As Boolean = False

                ' Set before the branch so the load-preheater test below sees the new checkbox
                ' state.
                mobjBaseBoiler.Combustion.IsUsingLoadPreheater = chkBaseEconomizerInstalled.Checked
                Dim objUnit = DirectCast(ucCoolFlueGasFinalTemperatureUnit.ComboBox1.SelectedItem, Temperature.Unit)
                ' An empty unit combo falls back to the temperature base unit.
                If objUnit Is Nothing Then objUnit = Temperature.Unit.BaseUnit

                If mobjBaseBoiler.Combustion.IsUsingEconomizerAirPreheating Then
                    If UnitUtil.IsValidNumber(mobjBaseBoiler.Combustion.EconomizerAirPreheatingFluegasTemperature) Then
                        txtBaseFlueGasFinalTemperature.Text = UtilModule.FormatNumber(mobjBaseBoiler.Combustion.EconomizerAirPreheatingFluegasTemperature.Value(objUnit), 1, Nothing)
                        boolSet = True
                    End If

                Else
                    If mobjBaseBoiler.Combustion.IsUsingLoadPreheater Then
                        If UnitUtil.IsValidNumber(mobjBaseBoiler.BoilerFeedWaterFinalTemperature) Then
                            txtBaseFlueGasFinalTemperature.Text = UtilModule.FormatNumber(mobjBaseBoiler.BoilerFeedWaterFinalTemperature.Value(objUnit), 1, Nothing)
                            boolSet = True
                        End If

                    Else
                        If UnitUtil.IsValidNumber(mobjBaseBoiler.Combustion.FlueGasFinalTemperature) Then
                            txtBaseFlueGasFinalTemperature.Text = UtilModule.FormatNumber(mobjBaseBoiler.Combustion.FlueGasFinalTemperature.Value(objUnit), 1, Nothing)
                            boolSet = True
                        End If

                    End If
                End If
                ' When the chosen source is not a valid number, Decimal.MaxValue is formatted into
                ' the box instead of leaving the previous text.
                If Not boolSet Then
                    txtBaseFlueGasFinalTemperature.Text = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
                End If
                mboolIsLoading = False
            End If
        Else
            If Not mobjProposedBoiler Is Nothing AndAlso mobjProposedBoiler.IsUsingCombustion Then
                mboolIsLoading = True
                Dim boolSet As Boolean = False

                ' Same logic for the proposed boiler, still using the base-named checkbox and text
                ' box.
                mobjProposedBoiler.Combustion.IsUsingLoadPreheater = chkBaseEconomizerInstalled.Checked
                Dim objUnit = DirectCast(ucCoolFlueGasFinalTemperatureUnit.ComboBox1.SelectedItem, Temperature.Unit)
                If objUnit Is Nothing Then objUnit = Temperature.Unit.BaseUnit

                If mobjProposedBoiler.Combustion.IsUsingEconomizerAirPreheating Then
                    If UnitUtil.IsValidNumber(mobjProposedBoiler.Combustion.EconomizerAirPreheatingFluegasTemperature) Then
                        txtBaseFlueGasFinalTemperature.Text = UtilModule.FormatNumber(mobjProposedBoiler.Combustion.EconomizerAirPreheatingFluegasTemperature.Value(objUnit), 1, Nothing)
                        boolSet = True
                    End If

                Else
                    If mobjProposedBoiler.Combustion.IsUsingLoadPreheater Then
                        If UnitUtil.IsValidNumber(mobjProposedBoiler.BoilerFeedWaterFinalTemperature) Then
                            txtBaseFlueGasFinalTemperature.Text = UtilModule.FormatNumber(mobjProposedBoiler.BoilerFeedWaterFinalTemperature.Value(objUnit), 1, Nothing)
                            boolSet = True
                        End If

                    Else
                        If UnitUtil.IsValidNumber(mobjProposedBoiler.Combustion.FlueGasFinalTemperature) Then
                            txtBaseFlueGasFinalTemperature.Text = UtilModule.FormatNumber(mobjProposedBoiler.Combustion.FlueGasFinalTemperature.Value(objUnit), 1, Nothing)
                            boolSet = True
                        End If

                    End If
                End If
                If Not boolSet Then
                    txtBaseFlueGasFinalTemperature.Text = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
                End If
                mboolIsLoading = False
            End If
        End If

        ' After the form is reset, the change is sent through the feedwater handler. That handler
        ' returns early if the feedwater combo has no selection, and then no recalculation follows
        ' the checkbox change.
        resetForm()
        BaseCboEquipmentChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Records the process steam reduction unit in boiler slot 37 and re-expresses the proposed
    ''' boiler's value in it. An empty combo falls back to metric tons per hour. Only the proposed
    ''' boiler is updated, because this quantity is read from it alone.
    ''' </summary>
    Private Sub ProcessSteamReduction_UnitChanged(sender As Object, e As EventArgs)
        If mboolIsLoading Then Return
        mboolIsLoading = True
        Dim objUnit = DirectCast(ucCoolProcessSteamReduction.ComboBox1.SelectedItem, SteamProduction.Unit)
        If objUnit Is Nothing Then objUnit = SteamProduction.Unit.MetricTonPerHour

        ' The flag is held only around SetUnitFor, so the unit manager update does not re-enter
        ' this handler.
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.BOILER, 37, objUnit)
        mboolIsLoading = False
        If Not mobjProposedBoiler Is Nothing Then
            ' The current value is read in the new unit and stored as a new SteamProduction in
            ' that unit with the same enthalpy. The physical amount stays the same and only its
            ' number and unit change.
            mobjProposedBoiler.ProcessSteamReduction = New SteamProduction(mobjProposedBoiler.ProcessSteamReduction.Value(objUnit), mobjProposedBoiler.ProcessSteamReduction.Enthalpie(), objUnit)

            mboolIsLoading = True
            ' The text box is rewritten inside the guard so its change handler does not treat the
            ' reformatted number as a user edit.
            txtProposedProcessSteamReduction.Text = UtilModule.FormatNumber(mobjProposedBoiler.ProcessSteamReduction.Value(objUnit), 1, Nothing)
            mboolIsLoading = False
            RefreshForm()
        End If
        RefreshForm()
        BaseEquipmentChanged(sender, e)
    End Sub


    ''' <summary>
    ''' Same pattern as the steam reduction handler, for base boiler capacity: unit in boiler slot
    ''' 1, value re-expressed in the new unit, text box rewritten inside the guard.
    ''' </summary>
    Private Sub Capacity_UnitChanged(sender As Object, e As EventArgs)
        If mboolIsLoading Then Return
        mboolIsLoading = True
        Dim objUnit = DirectCast(UcCoolBoilerCapacityUnit.ComboBox1.SelectedItem, SteamProduction.Unit)
        If objUnit Is Nothing Then objUnit = SteamProduction.Unit.MetricTonPerHour

        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.BOILER, 1, objUnit)
        mboolIsLoading = False
        If Not mobjBaseBoiler Is Nothing Then

            mobjBaseBoiler.Capacity = New SteamProduction(mobjBaseBoiler.Capacity.Value(objUnit), mobjBaseBoiler.Capacity.Enthalpie(), objUnit)

            mboolIsLoading = True
            txtBaseBoilerCapacity.Text = UtilModule.FormatNumber(mobjBaseBoiler.Capacity.Value(objUnit), 1, Nothing)
            mboolIsLoading = False
            RefreshForm()
        End If
        RefreshForm()
        BaseEquipmentChanged(sender, e)
    End Sub


    ''' <summary>
    ''' Same pattern for base steam produced, using boiler slot 2. Inside the branch it refreshes
    ''' only the base side before the full form refresh.
    ''' </summary>
    Private Sub Production_UnitChanged(sender As Object, e As EventArgs)
        If mboolIsLoading Then Return
        mboolIsLoading = True
        Dim objUnit = DirectCast(ucCoolSteamProductionUnit.ComboBox1.SelectedItem, SteamProduction.Unit)
        If objUnit Is Nothing Then objUnit = SteamProduction.Unit.MetricTonPerHour

        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.BOILER, 2, objUnit)
        mboolIsLoading = False
        If Not mobjBaseBoiler Is Nothing Then

            mobjBaseBoiler.SteamProduced = New SteamProduction(mobjBaseBoiler.SteamProduced.Value(objUnit), mobjBaseBoiler.SteamProduced.Enthalpie(), objUnit)

            mboolIsLoading = True
            txtBaseSteamProduced.Text = UtilModule.FormatNumber(mobjBaseBoiler.SteamProduced.Value(objUnit), 1, Nothing)
            mboolIsLoading = False
            RefreshBase()
        End If
        RefreshForm()
        BaseEquipmentChanged(sender, e)
    End Sub

    ''' <summary>
    ''' The excess air value is converted on the base boiler by ConvertExcessAir rather than through
    ''' the unit manager, then the form and equipment are refreshed.
    ''' </summary>
    Private Sub cboExcessAir_UnitChanged(sender As Object, e As EventArgs)
        If mboolIsLoading Then Return
        mboolIsLoading = True
        ConvertExcessAir(mobjBaseBoiler)
        mboolIsLoading = False
        RefreshForm()
        BaseEquipmentChanged(sender, e)
    End Sub


    ''' <summary>
    ''' The CO type combo item is parsed to a unit and the controller converts the base boiler's CO
    ''' value. Unlike its neighbours, this handler does not set mboolIsLoading around the
    ''' conversion.
    ''' </summary>
    Private Sub cboCO_UnitChanged(sender As Object, e As EventArgs)
        If mboolIsLoading Then Return

        Dim objUnit = CombustionUtil.ParseCombustionAirCO(cboCOType.ComboBox1.SelectedItem)
        mobjController.BoilerConvertCO(mobjBaseBoiler, objUnit)
        RefreshForm()
        BaseEquipmentChanged(sender, e)
    End Sub

    ''' <summary>
    ''' The following unit handlers only record the new unit and let RefreshForm redraw the values.
    ''' This one uses boiler slot 12 and is not limited to one side.
    ''' </summary>
    Private Sub FluegasFinalTemperature_UnitChanged(sender As Object, e As EventArgs)
        If mboolIsLoading Then Return
        mboolIsLoading = True
        Dim objUnit = DirectCast(ucCoolFlueGasFinalTemperatureUnit.ComboBox1.SelectedItem, Temperature.Unit)
        If objUnit Is Nothing Then objUnit = Temperature.Unit.BaseUnit

        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.BOILER, 12, objUnit)
        mboolIsLoading = False
        RefreshForm()
        BaseEquipmentChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Operating pressure unit goes to boiler slot 3, falling back to gauge kilopascals when the
    ''' combo is empty.
    ''' </summary>
    Private Sub OperatingPressure_UnitChanged(sender As Object, e As EventArgs)
        If mboolIsLoading Then Return
        mboolIsLoading = True
        Dim objUnit = DirectCast(ucCoolOperatingPressureUnit.ComboBox1.SelectedItem, Pressure.Unit)
        If objUnit Is Nothing Then objUnit = Pressure.Unit.KiloPascalG

        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.BOILER, 3, objUnit)
        mboolIsLoading = False
        RefreshForm()
        BaseEquipmentChanged(sender, e)

    End Sub

    ''' <summary>
    ''' Superheat is a temperature difference, so it uses the DeltaTemperature unit type and boiler
    ''' slot 4.
    ''' </summary>
    Private Sub Superheat_UnitChanged(sender As Object, e As EventArgs)
        If mboolIsLoading Then Return
        mboolIsLoading = True
        Dim objUnit = DirectCast(ucCoolSuperheatUnit.ComboBox1.SelectedItem, DeltaTemperature.Unit)
        If objUnit Is Nothing Then objUnit = DeltaTemperature.Unit.BaseUnit

        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.BOILER, 4, objUnit)
        mboolIsLoading = False
        RefreshForm()
        BaseEquipmentChanged(sender, e)

    End Sub

    ''' <summary>
    ''' Saturation temperature unit goes to boiler slot 30. The refresh, equipment update and an
    ''' extra results calculation run only when a base boiler exists.
    ''' </summary>
    Private Sub SaturationTemperature_UnitChanged(sender As Object, e As EventArgs)
        If mboolIsLoading Then Return
        mboolIsLoading = True
        Dim objUnit = DirectCast(ucCoolSaturationTemperatureUnit.ComboBox1.SelectedItem, Temperature.Unit)
        If objUnit Is Nothing Then objUnit = Temperature.Unit.BaseUnit

        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.BOILER, 30, objUnit)
        mboolIsLoading = False
        If Not mobjBaseBoiler Is Nothing Then
            RefreshForm()
            BaseEquipmentChanged(sender, e)
            CalculateActualResults()
        End If

    End Sub

    ''' <summary>
    ''' Deaerator operating temperature unit is stored under the DEAERATOR equipment type, slot 0,
    ''' not under the boiler.
    ''' </summary>
    Private Sub DeaeratorTemperature_UnitChanged(sender As Object, e As EventArgs)
        If mboolIsLoading Then Return
        mboolIsLoading = True
        Dim objUnit = DirectCast(ucCoolDeaeratorOperatingTemperatureUnit.ComboBox1.SelectedItem, Temperature.Unit)
        If objUnit Is Nothing Then objUnit = Temperature.Unit.BaseUnit

        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DEAERATOR, 0, objUnit)
        mboolIsLoading = False
        RefreshForm()
        BaseEquipmentChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Deaerator pressure unit goes to deaerator slot 1. If the user picks absolute kilopascals or
    ''' psi, the gauge form is stored instead: choosing psi records psiG.
    ''' </summary>
    Private Sub DeaeratorPressure_UnitChanged(sender As Object, e As EventArgs)
        If mboolIsLoading Then Return
        mboolIsLoading = True
        Dim objUnit = DirectCast(ucCoolDeaeratorOperatingPressureUnit.ComboBox1.SelectedItem, Pressure.Unit)
        If objUnit Is Nothing Then objUnit = Pressure.Unit.Baseunit
        If objUnit Is Pressure.Unit.KiloPascal Then
            objUnit = Pressure.Unit.KiloPascalG
        End If
        If objUnit Is Pressure.Unit.psi Then
            objUnit = Pressure.Unit.psiG
        End If

        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DEAERATOR, 1, objUnit)
        mboolIsLoading = False
        RefreshForm()
        BaseEquipmentChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Condensate return temperature unit goes to boiler slot 40.
    ''' </summary>
    Private Sub CondensateReturnTemperature_UnitChanged(sender As Object, e As EventArgs)
        If mboolIsLoading Then Return
        mboolIsLoading = True
        Dim objUnit = DirectCast(ucCoolCondensateReturnTemperature.ComboBox1.SelectedItem, Temperature.Unit)
        If objUnit Is Nothing Then objUnit = Temperature.Unit.BaseUnit

        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.BOILER, 40, objUnit)
        mboolIsLoading = False
        RefreshForm()
        BaseEquipmentChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Combustion air initial temperature unit goes to boiler slot 6.
    ''' </summary>
    Private Sub CombustionAirInitialTemperature_UnitChanged(sender As Object, e As EventArgs)
        If mboolIsLoading Then Return
        mboolIsLoading = True
        Dim objUnit = DirectCast(ucCoolCombustionAirInitialTemperatureUnit.ComboBox1.SelectedItem, Temperature.Unit)
        If objUnit Is Nothing Then objUnit = Temperature.Unit.BaseUnit

        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.BOILER, 6, objUnit)
        mboolIsLoading = False
        RefreshForm()
        BaseEquipmentChanged(sender, e)
    End Sub


    ''' <summary>
    ''' Combustion air humidity unit goes to boiler slot 14, with the humidity base unit as
    ''' fallback.
    ''' </summary>
    Private Sub Humidity_Unitchanged(sender As Object, e As EventArgs)
        If mboolIsLoading Then Return
        mboolIsLoading = True
        Dim objUnit = DirectCast(ucCoolCombustionAirHumidityUnit.ComboBox1.SelectedItem, Humidity.Unit)
        If objUnit Is Nothing Then objUnit = Humidity.Unit.BaseUnit

        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.BOILER, 14, objUnit)
        mboolIsLoading = False
        RefreshForm()
        BaseEquipmentChanged(sender, e)

    End Sub

    ''' <summary>
    ''' Makeup water initial temperature unit goes to boiler slot 39.
    ''' </summary>
    Private Sub MakeupWaterInitialTemperature_UnitChanged(sender As Object, e As EventArgs)
        If mboolIsLoading Then Return
        mboolIsLoading = True
        Dim objUnit = DirectCast(ucCoolMakeupWaterInitialTemperature.ComboBox1.SelectedItem, Temperature.Unit)
        If objUnit Is Nothing Then objUnit = Temperature.Unit.BaseUnit

        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.BOILER, 39, objUnit)
        mboolIsLoading = False
        RefreshForm()
        BaseEquipmentChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Flue gas temperature before the air heater goes to boiler slot 34. Unlike the other unit
    ''' handlers, it refreshes only the base side, only when a base boiler exists, and does not call
    ''' BaseEquipmentChanged.
    ''' </summary>
    Private Sub FlueGasTemperatureBeforeAirHeater_UnitChanged(sender As Object, e As EventArgs)
        If mboolIsLoading Then Return
        mboolIsLoading = True
        Dim objUnit = DirectCast(ucCoolFlueGasTemperatureBeforeAirHeaterUnit.ComboBox1.SelectedItem, Temperature.Unit)
        If objUnit Is Nothing Then objUnit = Temperature.Unit.BaseUnit

        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.BOILER, 34, objUnit)
        mboolIsLoading = False
        If Not mobjBaseBoiler Is Nothing Then
            RefreshBase()
        End If
    End Sub


#End Region


End Class
End Namespace
